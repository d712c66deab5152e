' Toolbar handlers for an order form, all working on the shared dataset dsGsor and the entity
' oCleGsor. Most of them first call RecordSalva on the current grid position so that pending row
' edits are saved before the action. The linked-operations handler moves the current line's
' ATTIVIT and ASSRIS rows into a temporary merged table. It edits them in the modal FRMORTTAT
' form, then copies the surviving rows back and recalculates the line. The other handlers open the
' bill of materials child program with a command string, import rows from a terminal file
' (optionally after running an external command), or open the article zoom and write the chosen
' code into the grid cell.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU

Partial Public Class FRMORGSOR_T
	Inherits FRM__CHIL


#Region " Toolbar Events "

    ''' <summary>
    ''' Works only when et_tipork is "H" and the focused grid row has an article code. Each rejected
    ''' case shows a message and exits.
    ''' </summary>
    Public Overridable Sub tlbLavCollegate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLavCollegate.ItemClick

        Dim dsAttLavor As DataSet
        Dim drAss As DataRow()
        Dim drAtt As DataRow()
        Dim drapp As DataRow()
        Dim frmAttivita As FRMORTTAT


        Dim i As Integer
        Dim j As Integer
        Dim strErr As String

        frmAttivita = Nothing
        dsAttLavor = New DataSet
        i = 0
        j = 0
        drAss = Nothing
        drapp = Nothing
        drAtt = Nothing

        Try

            ' The form is created before the checks. Every early Exit Sub still passes through
            ' Finally, which disposes it, restores the cursor and clears dtrHT.
            frmAttivita = NTSNewFormModal("FRMORTTAT")

            ' Reads Rows(0) of the header table, so a header row must already exist.
            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString.ToUpper <> "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128586969528593750, "Funzione disponibile solo per 'Ordini di produzione'"))
                Exit Sub
            End If

            ValidaLastControl()

            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134518192000, "Posizionarsi prima su una riga di griglia"))
                Exit Sub
            End If

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134624498000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Sub
            End If

            If grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134636822000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Sub
            End If


            Cursor = Cursors.WaitCursor

            ' Points the entity at the current row while the dialog is open; Finally resets it to
            ' Nothing.
            oCleGsor.dtrHT = grvRighe.NTSGetCurrentDataRow()

            ' Committing first makes the later Delete calls mark rows as Deleted, and gives the
            ' Catch block's RejectChanges a baseline to return to.
            dsGsor.Tables("ATTIVIT").AcceptChanges()
            dsGsor.Tables("ASSRIS").AcceptChanges()

            ' Clone copies only the ATTIVIT schema. The loop then appends every ASSRIS column
            ' except codditt and ts, keeping type and default, so one row holds both operation and
            ' resource data.
            dsAttLavor.Tables.Add((dsGsor.Tables("ATTIVIT").Clone))

            ' carica le colonne rimanenti di consuntivo (non comprese in avanzamento)        
            For i = 0 To dsGsor.Tables("ASSRIS").Columns.Count - 1
                If dsGsor.Tables("ASSRIS").Columns(i).ColumnName.ToLower <> "codditt" And _
                    dsGsor.Tables("ASSRIS").Columns(i).ColumnName.ToLower <> "ts" Then
                    dsAttLavor.Tables("ATTIVIT").Columns.Add(dsGsor.Tables("ASSRIS").Columns(i).ColumnName, dsGsor.Tables("ASSRIS").Columns(i).DataType)
                    dsAttLavor.Tables("ATTIVIT").Columns(dsGsor.Tables("ASSRIS").Columns(i).ColumnName).DefaultValue = dsGsor.Tables("ASSRIS").Columns(i).DefaultValue
                End If
            Next i

            ' riempie direttoreLavori con dati di avanzamento e consuntivo
            drAtt = dsGsor.Tables("ATTIVIT").Select("at_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")), "at_fase")
            For i = 0 To drAtt.Length - 1
                dsAttLavor.Tables("ATTIVIT").ImportRow(drAtt(i))
                ' Finds the copy just imported, by line and phase, so the ASSRIS values are
                ' written onto the temporary row rather than the original.
                drapp = dsAttLavor.Tables("ATTIVIT").Select("at_riga = " & drAtt(i).Item("at_riga").ToString & " AND at_fase = " & drAtt(i).Item("at_fase").ToString)

                ' Only the first matching resource row is merged; it is then deleted, like the
                ' operation row below, because both are re-imported from the edited copy after the
                ' dialog.
                drAss = dsGsor.Tables("ASSRIS").Select("as_riga = " & drapp(0).Item("at_riga").ToString & " AND as_fase = " & drapp(0).Item("at_fase").ToString)
                If drAss.Length > 0 Then
                    For j = 0 To dsGsor.Tables("ASSRIS").Columns.Count - 1
                        If dsGsor.Tables("ASSRIS").Columns(j).ColumnName.ToLower <> "codditt" And _
                            dsGsor.Tables("ASSRIS").Columns(j).ColumnName.ToLower <> "ts" Then
                            drapp(0).Item(dsGsor.Tables("ASSRIS").Columns(j).ColumnName) = drAss(0).Item(dsGsor.Tables("ASSRIS").Columns(j).ColumnName)
                        End If
                    Next
                    drAss(0).Delete()
                End If
                drAtt(i).Delete()

            Next

            ' Commits the deletions, physically removing the moved rows from dsGsor.
            dsGsor.Tables("ATTIVIT").AcceptChanges()
            dsGsor.Tables("ASSRIS").AcceptChanges()

            ' Rows enter the dialog as Unchanged, so only what the dialog adds, edits or deletes
            ' shows a different state afterwards.
            dsAttLavor.Tables("ATTIVIT").AcceptChanges()

            ' The dialog shares this form's entity and receives the merged dataset.
            frmAttivita.oCleGsor = oCleGsor
            frmAttivita.InitEntity(oMenu, Nothing, dsAttLavor)
            frmAttivita.ShowDialog()

            grvRighe.Focus()

            'Copia le operazioni nuove su Operazioni home 
            Dim drLav As DataRow() = New DataRow(dsAttLavor.Tables("ATTIVIT").Rows.Count - 1) {}
            dsAttLavor.Tables("ATTIVIT").Rows.CopyTo(drLav, 0)
            For i = 0 To drLav.Length - 1
                If drLav(i).RowState <> DataRowState.Deleted Then
                    ' Rows with at_riga 0 or below are discarded. The others return to ATTIVIT,
                    ' and to ASSRIS too when as_codcent is non-zero. ImportRow keeps only the
                    ' columns each target table shares by name.
                    If NTSCInt(drLav(i).Item("at_riga")) > 0 Then
                        dsGsor.Tables("ATTIVIT").ImportRow(drLav(i))
                        If NTSCInt(drLav(i).Item("as_codcent")) <> 0 Then dsGsor.Tables("ASSRIS").ImportRow(drLav(i))
                    Else
                        drLav(i).Delete()
                    End If
                End If
            Next

            dsAttLavor.Tables.Clear()

            'OPERAZIONI AVANZATE
            dsGsor.Tables("ATTIVIT").AcceptChanges()
            dsGsor.Tables("ASSRIS").AcceptChanges()

            ' Flags the header as changed so the document is treated as modified.
            oCleGsor.bHasChangesET = True

            ' Recomputes the line's production values and row values from the operations just
            ' written back.
            oCleGsor.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow())
            oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow())
            ' Only a row that these recalculations left modified is saved again. The
            ' project-management fields are adjusted first, and the user is warned when PM mode is
            ' on and the row has a task id.
            If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
                If oCleGsor.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_pmtaskid")) > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776134690712000, _
                    "ATTENZIONE:" & vbCrLf & _
                    "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & _
                    "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
                End If

                oCleGsor.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)
                If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub
            End If

            AbilitaDisabilitaRigaNum()

        Catch ex As Exception
            ' Rolls both tables back to their last AcceptChanges before the error is logged and
            ' shown.
            dsGsor.Tables("ATTIVIT").RejectChanges()
            dsGsor.Tables("ASSRIS").RejectChanges()
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If frmAttivita IsNot Nothing Then frmAttivita.Dispose()
            frmAttivita = Nothing
            Cursor = Cursors.Default
            oCleGsor.dtrHT = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Opens the bill of materials for the focused article. It sends "APRI;" when a bill exists;
    ''' when none exists and the user confirms, it sends "NUOV;" to create one.
    ''' </summary>
    Public Overridable Sub tlbApriDB_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDB.ItemClick

        Dim strErr As String = ""
        Try

            If Not RigaConArticoloOk(False) Then
                Exit Sub
            End If

            If oMenu.ValCodiceDb(grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString, DittaCorrente, "DISTBAS", "S", "", Nothing, "", "", "") Then
                ' The command is the article code padded or cut to CodartMaxLen, the document date
                ' as dd/MM/yyyy, and the job number zero-padded to nine digits (42 becomes
                ' "000000042"), followed by a fixed zero field.
                strErr = "APRI;" & _
                         grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen) _
                         & "," & NTSCDate(oCleGsor.dttET.Rows(0).Item("et_datdoc")).ToString("dd/MM/yyyy") _
                         & "," & Strings.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_commeca")).ToString.PadLeft(9, "0"c), 9) _
                         & ",000000000"
            Else
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130954191811948062, _
                                            "Non esiste la distinta base per l'articolo selezionato." & vbCrLf & _
                                            "Creare una nuova distinta?")) = DialogResult.Yes Then
                    strErr = "NUOV;" & grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
                Else
                    Exit Sub
                End If
            End If

            ' strErr is reused here as the parameter string passed to the child program.
            oMenu.RunChild("BSDBDIBA", "CLSDBDIBA", oApp.Tr(Me, 128557642245856788, "Distinta Base"), DittaCorrente, "", "", Nothing, strErr, True, True)

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Not allowed on orders with et_tipork "H". It saves the current row, checks the terminal
    ''' settings, optionally lets the user pick the file, and optionally runs the acquisition
    ''' command. It then imports the file and shows the log when asked or when entries were logged.
    ''' </summary>
    Public Overridable Sub tlbSelezDaTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezDaTerm.ItemClick

        Dim iPos As Integer = 0
        Dim strFileDir As String = ""
        Dim strFileName As String = ""

        Try

            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128571282388281250, "Funzionalità non disponibile sugli 'Ordini di produzione'."))
                Exit Sub
            End If

            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub

            Cursor = Cursors.WaitCursor

            If Not oCleGsor.TerminaleLeggiCheck("BSORGSOR") Then Exit Sub

            ' Splits the configured terminal file into directory and name, which are used below
            ' for the dialog's start folder and default name.
            oCleGsor.SeparatePathAndFileName(oCleGsor.strTermFileName, strFileDir, strFileName)

            ' A name starting with "?" means the user is asked for the file. Mid drops the marker,
            ' so "?ordini.txt" is proposed as "ordini.txt".
            If Strings.Left(strFileName, 1) = "?" Then
                Dim opfDlg As New NTSOpenFileDialog

                opfDlg.Multiselect = False
                opfDlg.ShowHelp = False
                opfDlg.Title = oApp.Tr(Me, 128571256152187500, "File da acquisire")
                opfDlg.DefaultExt = "TXT"
                opfDlg.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                opfDlg.InitialDirectory = strFileDir
                opfDlg.FileName = Mid(strFileName, 2)
                opfDlg.oMenu = oMenu

                If opfDlg.ShowDialog() <> DialogResult.OK Then
                    opfDlg.Dispose()
                    Exit Sub
                End If

                ' An empty dialog result keeps the configured file name.
                If opfDlg.FileName <> "" Then oCleGsor.strTermFileName = opfDlg.FileName

                opfDlg.Dispose()
                opfDlg = Nothing

            End If


            If oCleGsor.bTermExecute Then
                Try
                    ' The old file is removed before the command runs, so a leftover file from an
                    ' earlier run is not imported. File.Delete does not fail when the file is
                    ' already missing.
                    IO.File.Delete(oCleGsor.strTermFileName)
                Catch ex As Exception
                    oApp.MsgBoxErr(oApp.Tr(Me, 128571303239218750, _
                    "Impossibile cancellare il file '|" & oCleGsor.strTermFileName & "|' prima della acquisizione. Errore: ") _
                        & Chr(13) & Chr(10) & ex.Message)
                    Exit Sub
                End Try

                If oCleGsor.strTermCommand.Trim <> "" Then
                    Try
                        ' UseShellExecute lets the command be any shell-openable target.
                        ' WaitForExit blocks until it ends, so the file is complete before it is
                        ' read.
                        Using proc As New System.Diagnostics.Process()

                        If oCleGsor.bTermSilent Then
                            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                        End If

                        proc.StartInfo.FileName = oCleGsor.strTermCommand
                        proc.StartInfo.UseShellExecute = True
                        proc.Start()
                        proc.WaitForExit()
                        End Using
                    Catch ex As Exception
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571304353281250, _
                        "Errore durante l'esecuzione della Shell '|" & oCleGsor.strTermCommand & "|'. Errore: ") _
                            & Chr(13) & Chr(10) & ex.Message)
                        Exit Sub
                    End Try

                End If

            End If

            ' Set again because the file dialog may have run in between.
            Cursor = Cursors.WaitCursor

            If Not oCleGsor.TerminaleLeggiImportaFile(False) Then Exit Sub

            ' Moves to the last grid row after the import.
            grvRighe.NTSMoveLastRow()

            If oCleGsor.bTermShowLogErr Or oCleGsor.nCountLog <> 0 Then
                NTSProcessStart("notepad", oCleGsor.LogFileName)
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Requires the focus to be on the article column of the grid. The zoom opens on the text being
    ''' edited, filtered by the header's warehouse, price list, account and article type "A".
    ''' </summary>
    Public Overridable Sub tlbSelezArtAcc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtAcc.ItemClick

        Dim strErr As String
        Dim oPatb As New CLE__PATB
        Dim drArr As DataRow() = Nothing

        Try

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134529892000, "Posizionarsi prima su una riga di griglia nella colonna 'codice articolo'"))
                Exit Sub
            End If
            If CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedColumn.Name <> "ec_codart" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134783106000, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Exit Sub
            End If

            NTSZOOM.strIn = NTSCStr(CType(grvRighe, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue)

            oPatb.nMagaz = NTSCInt(CType(edEt_magaz, DevExpress.XtraEditors.TextEdit).Text)
            oPatb.nListino = NTSCInt(CType(edEt_listino, DevExpress.XtraEditors.TextEdit).Text)
            oPatb.lContoCF = oCleGsor.lContoCF
            oPatb.strTipoArticolo = "A"

            If CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedRowHandle < 0 Then
                drArr = dsGsor.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                drArr = dsGsor.Tables("CORPO").Select("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "ec_riga DESC")
            End If
            If drArr.Length > 0 Then
                oPatb.strCodartAcc = NTSCStr(drArr(0).Item("ec_codart"))
            End If
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPatb)
            ' The cell is written only when the zoom returned a different code.
            If NTSZOOM.strIn <> NTSCStr(CType(grvRighe, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same zoom as the previous handler but with article type "S". It validates through
    ''' RigaConArticoloOk(True) and passes the current line's own article instead of the previous
    ''' line's.
    ''' </summary>
    Public Overridable Sub tlbSelezArtSucc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtSucc.ItemClick

        Dim strErr As String
        Dim oPatb As New CLE__PATB
        Dim drArr As DataRow() = Nothing

        Try

            If Not RigaConArticoloOk(True) Then
                Exit Sub
            End If

            NTSZOOM.strIn = NTSCStr(CType(grvRighe, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue)

            oPatb.nMagaz = NTSCInt(CType(edEt_magaz, DevExpress.XtraEditors.TextEdit).Text)
            oPatb.nListino = NTSCInt(CType(edEt_listino, DevExpress.XtraEditors.TextEdit).Text)
            oPatb.lContoCF = oCleGsor.lContoCF
            oPatb.strTipoArticolo = "S" ' semilavorato

            If CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedRowHandle < 0 Then
                drArr = dsGsor.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                ' On an existing row the filter matches the focused line itself.
                drArr = dsGsor.Tables("CORPO").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "ec_riga DESC")
            End If
            If drArr.Length > 0 Then
                oPatb.strCodartAcc = NTSCStr(drArr(0).Item("ec_codart"))
            End If

            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPatb)
            If NTSZOOM.strIn <> NTSCStr(CType(grvRighe, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region


End Class
