' Toolbar handlers for a document form that work on the focused grid row and on the dataset
' dsGsor, shared with the entity oCleGsor. They edit the activities and resource assignments
' linked to a row, open or create the bill of materials for the row's article, import rows from a
' terminal file, and pick an accessory or substitute article through the article zoom. Most
' handlers first save the current row with RecordSalva and stop when the save fails. Errors go to
' GestError, and Finally blocks release dialogs and reset the cursor.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLE__APP
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports System.ComponentModel
Imports DevExpress.Utils

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Moves the focused row's ATTIVIT rows, each merged with its first ASSRIS row, into a separate
    ''' dataset and edits them in a modal dialog. It then imports the returned rows back into both
    ''' tables, revalues the row and saves it again if it changed.
    ''' </summary>
    Public Overridable Sub tlbLavCollegate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLavCollegate.ItemClick
        Dim frmDocLavCorr As FRMORTTAT = Nothing
        Dim dsSelAtt As New DataSet
        Dim nCounter As Integer = 0
        Dim nCounter2 As Integer = 0
        Dim dtrAssrisOld() As DataRow = Nothing
        Dim dtrAttivitOld() As DataRow = Nothing
        Dim dtrSel() As DataRow = Nothing
        Try
            ' The dialog is created before the checks so that the Finally block has one place that
            ' disposes it, even when a check exits early.
            frmDocLavCorr = CType(NTSNewFormModal("FRMORTTAT"), FRMORTTAT)

            ' Only documents whose et_tipork is "H" (in any case) may use this function.
            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString.ToUpper <> "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128586969528593750, "Funzione disponibile solo per 'Ordini di produzione'"))
                Exit Try
            End If

            ' Pushes the pending editor value into the row and saves it, so the activities are
            ' edited against a stored row.
            ValidaLastControl()
            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Try

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134518192000, "Posizionarsi prima su una riga di griglia"))
                Exit Try
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134624498000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Try
            End If
            If grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134636822000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Try
            End If

            Me.Cursor = Cursors.WaitCursor

            ' dtrHT points at the row being edited only while this handler runs, and the Finally
            ' block clears it.
            oCleGsor.dtrHT = grvRighe.NTSGetCurrentDataRow

            ' Committing first means the later Delete calls remove rows outright instead of
            ' leaving them pending, and the Catch block's RejectChanges rolls back to this point.
            dsGsor.Tables("ATTIVIT").AcceptChanges()
            dsGsor.Tables("ASSRIS").AcceptChanges()

            'Costruisco la tabella Attivita's
            dsSelAtt.Tables.Add(dsGsor.Tables("ATTIVIT").Clone)

            ' Every ASSRIS column except codditt and ts is added to the cloned ATTIVIT schema,
            ' with its default value. One working row can then hold an activity together with its
            ' resource assignment.
            For nCounter = 0 To dsGsor.Tables("ASSRIS").Columns.Count - 1
                If dsGsor.Tables("ASSRIS").Columns(nCounter).ColumnName.ToLower <> "codditt" And dsGsor.Tables("ASSRIS").Columns(nCounter).ColumnName.ToLower <> "ts" Then
                    dsSelAtt.Tables("ATTIVIT").Columns.Add(dsGsor.Tables("ASSRIS").Columns(nCounter).ColumnName, dsGsor.Tables("ASSRIS").Columns(nCounter).DataType)
                    dsSelAtt.Tables("ATTIVIT").Columns(dsGsor.Tables("ASSRIS").Columns(nCounter).ColumnName).DefaultValue = dsGsor.Tables("ASSRIS").Columns(nCounter).DefaultValue
                End If
            Next

            ' Takes the focused row's activities ordered by phase. For example, ec_riga 3 gives
            ' the filter "at_riga = 3".
            dtrAttivitOld = dsGsor.Tables("ATTIVIT").Select("at_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "at_fase")
            For nCounter = 0 To dtrAttivitOld.Length - 1
                dsSelAtt.Tables("ATTIVIT").ImportRow(dtrAttivitOld(nCounter))

                ' Finds the copy just imported into the working table, keyed by row and phase, so
                ' the assignment values can be written onto it.
                dtrSel = dsSelAtt.Tables("ATTIVIT").Select("at_riga = " & dtrAttivitOld(nCounter).Item("at_riga").ToString & " AND at_fase = " & dtrAttivitOld(nCounter).Item("at_fase").ToString)
                ' Only the first ASSRIS row with the same row and phase is merged. It is then
                ' deleted, so that after the dialog ASSRIS gets back only what the working table
                ' returns.
                dtrAssrisOld = dsGsor.Tables("ASSRIS").Select("as_riga = " & dtrSel(0).Item("at_riga").ToString & " AND as_fase = " & dtrSel(0).Item("at_fase").ToString)

                If dtrAssrisOld.Length > 0 Then
                    For nCounter2 = 0 To dsGsor.Tables("ASSRIS").Columns.Count - 1
                        If dsGsor.Tables("ASSRIS").Columns(nCounter2).ColumnName.ToLower <> "codditt" And dsGsor.Tables("ASSRIS").Columns(nCounter2).ColumnName.ToLower <> "ts" Then
                            dtrSel(0).Item(dsGsor.Tables("ASSRIS").Columns(nCounter2).ColumnName) = dtrAssrisOld(0).Item(dsGsor.Tables("ASSRIS").Columns(nCounter2).ColumnName)
                        End If
                    Next
                    dtrAssrisOld(0).Delete()
                End If


                ' The original activity is removed, so while the dialog is open this row's
                ' activities exist only in dsSelAtt.
                dtrAttivitOld(nCounter).Delete()
            Next


            dsGsor.Tables("ATTIVIT").AcceptChanges()
            dsGsor.Tables("ASSRIS").AcceptChanges()

            ' Marks the working rows as unchanged, so that inside the dialog only the edits made
            ' there show as changes.
            dsSelAtt.Tables("ATTIVIT").AcceptChanges()

            ' The dialog shares this form's entity and receives the working dataset.
            frmDocLavCorr.oCleGsor = oCleGsor
            frmDocLavCorr.InitEntity(oMenu, Me, dsSelAtt)
            frmDocLavCorr.ShowDialog()

            grvRighe.Focus()

            dtrSel = dsSelAtt.Tables("ATTIVIT").Select()
            ' Copies the dialog's rows back. Rows with at_riga above zero go into ATTIVIT. Those
            ' with a non-zero as_codcent are also imported into ASSRIS, which takes the columns it
            ' shares by name. Rows with at_riga of zero or less are dropped.
            For nCounter = 0 To dtrSel.Length - 1
                If dtrSel(nCounter).RowState <> DataRowState.Deleted Then
                    If NTSCInt(dtrSel(nCounter).Item("at_riga")) > 0 Then

                        dsGsor.Tables("ATTIVIT").ImportRow(dtrSel(nCounter))

                        If NTSCInt(dtrSel(nCounter).Item("as_codcent")) <> 0 Then
                            dsGsor.Tables("ASSRIS").ImportRow(dtrSel(nCounter))
                        End If
                    Else
                        dtrSel(nCounter).Delete()
                    End If
                End If
            Next


            dsSelAtt.Tables.Clear()
            dsGsor.Tables("ATTIVIT").AcceptChanges()
            dsGsor.Tables("ASSRIS").AcceptChanges()

            ' The header is flagged as changed because activity rows were replaced even when the
            ' row fields did not change.
            oCleGsor.bHasChangesET = True

            'Rivalorizzazione del carico da produzione e memorizzazione lalvoro collegato
            oCleGsor.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)

            oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

            ' Rows left unchanged by the revaluation skip the extra save. A PM warning appears
            ' only when bModPM is set and the row has a positive ec_pmtaskid, and
            ' SistemaPMSalconDaQta runs before the save in either case.
            If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
                If oCleGsor.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_pmtaskid")) > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776134690712000, "ATTENZIONE:" & vbCrLf & "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
                End If
                oCleGsor.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)
                If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                    Exit Try
                End If
            End If

            AbilitaDisabilitaRigaNum()

        Catch excErr As Exception
            ' Discards any pending edits to both tables made since their last AcceptChanges.
            dsGsor.Tables("ATTIVIT").RejectChanges()
            dsGsor.Tables("ASSRIS").RejectChanges()
            Dim sTitle As String = GestError(excErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmDocLavCorr Is Nothing Then
                frmDocLavCorr.Dispose()
            End If
            frmDocLavCorr = Nothing
            Me.Cursor = Cursors.Default

            oCleGsor.dtrHT = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the bill of materials program for the focused row's article. When none exists, it
    ''' offers to create one.
    ''' </summary>
    Public Overridable Sub tlbApriDB_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbApriDB.ItemClick

        Dim strPar As String = ""

        Try

            ' Stops when RigaConArticoloOk(False) returns false.
            If Not RigaConArticoloOk(False) Then Exit Sub

            'Controllo che esista la distinta base per l'articolo selezionato
            If oMenu.ValCodiceDb(grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString, _
                                DittaCorrente, "DISTBAS", "S", "", Nothing, "", "", "") Then

                ' Builds the "APRI;" parameter from four parts. The article code is padded or cut
                ' to exactly CodartMaxLen characters, then come the document date as dd/MM/yyyy
                ' and ec_commeca as nine zero-padded digits, then a fixed nine-zero field. For
                ' example, ec_commeca 42 becomes "000000042".
                strPar = "APRI;" & grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.PadRight(SytaVan.CLN__STD.CodartMaxLen).Substring(0, SytaVan.CLN__STD.CodartMaxLen) & "," & _
                         NTSCDate(oCleGsor.dttET.Rows(0).Item("et_datdoc")).ToString("dd/MM/yyyy") & "," & _
                         Strings.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_commeca")).ToString.PadLeft(9, "0"c), 9) & _
                         ",000000000"
            Else
                ' The question defaults to No. Yes sends only "NUOV;" with the padded code, and No
                ' ends the handler without opening anything.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130954191811948062, "Non esiste la distinta base per l'articolo selezionato." & vbCrLf & "Creare una nuova distinta?")) = DialogResult.Yes Then
                    strPar = "NUOV;" & grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.PadRight(SytaVan.CLN__STD.CodartMaxLen).Substring(0, SytaVan.CLN__STD.CodartMaxLen)
                Else
                    Exit Try
                End If
            End If

            oMenu.RunChild("BSDBDIBA", "CLSDBDIBA", oApp.Tr(Me, 128557642245856788, "Distinta Base"), DittaCorrente, "", "", Nothing, strPar, True, True)

        Catch Excp As Exception
            Dim sTitle As String = GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Imports document rows from a terminal file. It can show a layout selection first, ask for
    ''' the file, delete the old file and run an external command that produces a new one, then
    ''' import the file and show the log.
    ''' </summary>
    Public Overridable Sub tlbSelezDaTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezDaTerm.ItemClick
        Dim dttAppoggio As New DataTable
        Dim frmLayout As FRMMGLAYO = Nothing
        Dim clsParGen As New CLE__CLDP
        Dim strTermPath As String = ""
        Dim strTermFile As String = ""

        Try
            ' Here, unlike the linked-activities handler, type "H" documents are refused.
            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128571282388281250, "Funzionalità non disponibile sugli 'Ordini di produzione'."))
                Exit Try
            End If

            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Try

            ' strTermKey is set before the settings are read. The layout dialog appears only when
            ' settings rows exist, and cancelling it ends the import.
            oCleGsor.strTermKey = "Terminale"
            If oCleGsor.GetImpostazioniFile("BSORGSOR", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    frmLayout = CType(NTSNewFormModal("FRMMGLAYO"), FRMMGLAYO)
                    frmLayout.Init(oMenu, clsParGen, DittaCorrente, Nothing)
                    frmLayout.InitEntity(oCleGsor)
                    frmLayout.ShowDialog()

                    If oCleGsor.bLayoAnnullato Then
                        Exit Try
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The file name and the command flags used below are read only after this check
            ' passes.
            If Not oCleGsor.TerminaleLeggiCheck("BSORGSOR") Then Exit Try

            oCleGsor.SeparatePathAndFileName(oCleGsor.strTermFileName, strTermPath, strTermFile)

            ' A file name starting with "?" asks the user for the file. The rest of the name is
            ' proposed in the stored folder, so "?dati.txt" proposes "dati.txt". Only a non-empty
            ' choice replaces the stored name.
            If Strings.Left(strTermFile, 1) = "?" Then
                Dim ofd As New NTSOpenFileDialog()
                ofd.Multiselect = False
                ofd.ShowHelp = False

                ofd.Title = oApp.Tr(Me, 128571256152187500, "File da acquisire")
                ofd.DefaultExt = "TXT"
                ofd.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                ofd.InitialDirectory = strTermPath
                ofd.FileName = Mid(strTermFile, 2)

                ofd.oMenu = oMenu
                ofd.ShowDialog()

                If ofd.FileName <> "" Then
                    oCleGsor.strTermFileName = ofd.FileName
                End If
                ofd.Dispose()
                ofd = Nothing
            End If


            ' With bTermExecute set, the old file is deleted before the command runs, so the
            ' import cannot read a stale file. A failed delete or command shows the error and
            ' returns, though the Finally block still runs.
            If oCleGsor.bTermExecute Then
                Try
                    File.Delete(oCleGsor.strTermFileName)
                Catch excErr As Exception
                    oApp.MsgBoxErr(oApp.Tr(Me, 128571303239218750, "Impossibile cancellare il file '|" & oCleGsor.strTermFileName & "|' prima della acquisizione. Errore: ") & vbCrLf & excErr.Message)
                    Exit Sub
                End Try


                If oCleGsor.strTermCommand.Trim <> "" Then
                    Try
                        ' The command starts through the shell, hidden when bTermSilent is set,
                        ' and the handler waits for it to exit before importing.
                        Using oProc As New System.Diagnostics.Process
                            If oCleGsor.bTermSilent Then
                                oProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                            End If
                            oProc.StartInfo.FileName = oCleGsor.strTermCommand
                            oProc.StartInfo.UseShellExecute = True
                            oProc.Start()
                            oProc.WaitForExit()
                        End Using
                    Catch excErr As Exception
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571304353281250, "Errore durante l'esecuzione della Shell '|" & oCleGsor.strTermCommand & "|'. Errore: ") & vbCrLf & excErr.Message)
                        Exit Sub
                    End Try
                End If
            End If


            Me.Cursor = Cursors.WaitCursor
            If Not oCleGsor.TerminaleLeggiImportaFile(False) Then
                Exit Try
            End If

            ' Focus moves to the last grid row after the import.
            grvRighe.NTSMoveLastRow()

            ' The log opens in Notepad when log display is enabled or when nCountLog is non-zero.
            If oCleGsor.bTermShowLogErr Or oCleGsor.nCountLog <> 0 Then
                NTSProcessStart("notepad", oCleGsor.LogFileName)
            End If

        Catch Excp As Exception
            Dim sTitle As String = GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
            If Not frmLayout Is Nothing Then
                frmLayout.Dispose()
            End If
            frmLayout = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the article zoom with type "A" from the article-code cell. It passes the warehouse,
    ''' price list, account and the code of the nearest earlier row, and writes the chosen code back
    ''' into the cell only if it differs.
    ''' </summary>
    Public Overridable Sub tlbSelezArtAcc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtAcc.ItemClick
        Dim clsParSelArt As New CLE__PATB
        Dim drArrOht() As DataRow = Nothing

        Try

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134529892000, "Posizionarsi prima su una riga di griglia nella colonna 'codice articolo'"))
                Exit Try
            End If
            If grvRighe.FocusedColumn.Name <> "ec_codart" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134783106000, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Exit Try
            End If
            ' strIn is seeded with the cell's current value, and afterwards it is compared against
            ' that value to decide whether to write.
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)

            clsParSelArt.nMagaz = NTSCInt(edEt_magaz.Text)
            clsParSelArt.nListino = NTSCInt(edEt_listino.Text)
            clsParSelArt.lContoCF = oCleGsor.lContoCF

            clsParSelArt.strTipoArticolo = "A"

            'Cerco l'articolo immediatamente precedente
            If grvRighe.FocusedRowHandle < 0 Then
                ' With no valid focused row handle, all rows are sorted by ec_riga descending, so
                ' the first one is the highest. Otherwise the first one is the closest earlier
                ' row: with rows 10, 20 and 30 and the focus on 30, the code of row 20 is used.
                drArrOht = dsGsor.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                drArrOht = dsGsor.Tables("CORPO").Select("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "ec_riga DESC")
            End If

            ' When no earlier row exists, strCodartAcc keeps its default.
            If drArrOht.Length > 0 Then
                clsParSelArt.strCodartAcc = NTSCStr(drArrOht(0).Item("ec_codart"))
            End If

            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, clsParSelArt)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If

        Catch Excp As Exception
            Dim sTitle As String = GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the article zoom with type "S" for a row that passes RigaConArticoloOk(True), passing
    ''' the same warehouse, price list and account as the accessory handler.
    ''' </summary>
    Public Overridable Sub tlbSelezArtSucc_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbSelezArtSucc.ItemClick
        Dim clsParSelArt As New CLE__PATB
        Dim drArrOht() As DataRow = Nothing

        Try
            If Not RigaConArticoloOk(True) Then
                Exit Try
            End If

            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            clsParSelArt.nMagaz = NTSCInt(edEt_magaz.Text)
            clsParSelArt.nListino = NTSCInt(edEt_listino.Text)
            clsParSelArt.lContoCF = oCleGsor.lContoCF

            clsParSelArt.strTipoArticolo = "S"

            If grvRighe.FocusedRowHandle < 0 Then
                drArrOht = dsGsor.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                ' The filter uses equality, so the code passed is the focused row's own article.
                ' With the focus on row 30, row 30 is used.
                drArrOht = dsGsor.Tables("CORPO").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "ec_riga DESC")
            End If

            If drArrOht.Length > 0 Then
                clsParSelArt.strCodartAcc = NTSCStr(drArrOht(0).Item("ec_codart"))
            End If

            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, clsParSelArt)
            ' The zoom result is written back only when it differs from the value being edited.
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If

        Catch Excp As Exception
            Dim sTitle As String = GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
