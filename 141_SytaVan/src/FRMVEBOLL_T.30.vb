' Toolbar handlers for a document-editing form fill or change rows of the grid grvRighe, which is
' bound to the CORPO table of dsBoll. The business logic lives in oCleBoll, which holds the header
' (dttET), the terminal settings and the save and import methods. Rows can be imported from a
' terminal file, deposit documents can be imported, and an item zoom can fill the article code,
' lot or location of the current row. Row notes can be edited, and the number of a row to copy can
' be recorded. Several handlers first call ValidaLastControl and then oCleBoll.RecordSalva so that
' the current row is saved before they act. Every handler sends exceptions to CLN__STD.GestError.
Imports SytaVan.CLN__STD
'=============================================================================================
Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL
    '=============================================================================================
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbSelezDaTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezDaTerm.ItemClick
        ' These receive the folder and file-name parts of oCleBoll.strTermFileName from
        ' SeparatePathAndFileName.
        Dim strFolderPer As String = "", strFileNamePer As String = ""

        Try
            ' Reads row 0 of the header table, so a header row must be loaded; a header with
            ' et_tipork "T" (production loads, per the message) is refused.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128571282388281250, "Funzionalità non disponibile sui 'Carichi da produzione'."))
                Exit Sub
            End If

            ' The last edited control is validated and the row at the binder position is saved
            ' before importing, so new rows are not mixed with an unsaved one; if the save fails
            ' nothing is imported.
            Call ValidaLastControl()
            If Not oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            '
            ' Investigate path
            If Not oCleBoll.TerminaleLeggiCheck("BSVEBOLL") Then
                Exit Sub
            End If

            oCleBoll.SeparatePathAndFileName(oCleBoll.strTermFileName, strFolderPer, strFileNamePer)
            ' A file part starting with "?" means the user chooses the file: for "?dati.txt" the
            ' dialog opens on the configured folder and proposes "dati.txt".
            If Strings.Left(strFileNamePer, 1) = "?" Then
                Dim dlgOpenFile As New NTSOpenFileDialog
                '
                dlgOpenFile.Multiselect = False
                dlgOpenFile.ShowHelp = False
                dlgOpenFile.Title = oApp.Tr(Me, 128571256152187500, "File da acquisire")
                dlgOpenFile.DefaultExt = "TXT"
                dlgOpenFile.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                dlgOpenFile.InitialDirectory = strFolderPer
                dlgOpenFile.FileName = Mid(strFileNamePer, 2)
                '
                dlgOpenFile.oMenu = oMenu
                '
                If dlgOpenFile.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' An empty chosen name leaves the configured terminal file name unchanged.
                If Not (dlgOpenFile.FileName = "") Then
                    oCleBoll.strTermFileName = dlgOpenFile.FileName
                End If
                dlgOpenFile.Dispose()
                dlgOpenFile = Nothing
            End If

            ' With bTermExecute set, the previous file is deleted first, so the file read later
            ' can only be the one the command produces; File.Delete does not throw when the file
            ' is absent, so only a real failure aborts.
            If oCleBoll.bTermExecute Then
                Try
                    System.IO.File.Delete(oCleBoll.strTermFileName)
                Catch ex As Exception
                    oApp.MsgBoxErr(oApp.Tr(Me, 128571303239218750, "Impossibile cancellare il file '|" & oCleBoll.strTermFileName & "|' prima della acquisizione. Errore: ") & vbCrLf & ex.Message)
                    Exit Sub
                End Try
                '
                ' Exec command for acquiring file
                If oCleBoll.strTermCommand.Trim <> "" Then
                    Try
                        Using procRun As New Process

                        If oCleBoll.bTermSilent Then procRun.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

                        procRun.StartInfo.FileName = oCleBoll.strTermCommand
                        ' UseShellExecute lets the command be anything the shell can open, and
                        ' WaitForExit blocks until it ends, so the file is complete before the
                        ' import reads it.
                        procRun.StartInfo.UseShellExecute = True
                        procRun.Start()
                        procRun.WaitForExit()
                        End Using
                        '
                    Catch ex As Exception
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571304353281250, "Errore durante l'esecuzione della Shell '|" & oCleBoll.strTermCommand & "|'. Errore: ") & vbCrLf & ex.Message)
                        Exit Sub
                    End Try
                End If
            End If
            ' Sets the wait cursor again before the import runs.
            Me.Cursor = Cursors.WaitCursor

            ' The terminal file is read and imported here; a False result stops before the grid is
            ' moved or the log is shown.
            If Not oCleBoll.TerminaleLeggiImportaFile(False) Then Exit Sub

            ' After the import, focus moves to the last row of the grid.
            grvRighe.NTSMoveLastRow()
            '
            If oCleBoll.bTermShowLogErr Or Not oCleBoll.nCountLog = 0 Then NTSProcessStart("notepad", oCleBoll.LogFileName)

        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every path, including each Exit Sub inside the Try, so the wait cursor never
            ' stays set.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbSelezArtAcc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtAcc.ItemClick
        Dim objCriteri As New CLE__PATB
        Dim dtrArt() As DataRow = Nothing

        Try
            ' The zoom writes back into the focused cell, so the grid must have focus and the
            ' focused column must be ec_codart.
            If Not Me.grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115963698000, "Posizionarsi prima su una riga di griglia nella colonna 'codice articolo'"))
                Exit Sub
            End If
            '
            If grvRighe.FocusedColumn.Name <> "ec_codart" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116375964000, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Exit Sub
            End If
            '
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            objCriteri.nMagaz = NTSCInt(Me.edEt_magaz.Text)
            objCriteri.nListino = NTSCInt(Me.edEt_listino.Text)
            objCriteri.lContoCF = oCleBoll.lContoCF
            objCriteri.strTipoArticolo = "A"
            ' Sostituito ecitmbol con ec_codart
            If grvRighe.FocusedRowHandle < 0 Then
                dtrArt = dsBoll.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                dtrArt = dsBoll.Tables("CORPO").Select("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString, "ec_riga DESC")
            End If
            ' If no earlier row exists, strCodartAcc stays unset.
            If dtrArt.Length > 0 Then objCriteri.strCodartAcc = NTSCStr(dtrArt(0).Item("ec_codart"))
            '
            NTSZOOM.ZoomStrIn("ZOOMARTICO", Me.DittaCorrente, objCriteri)

            ' The cell is written only when the zoom returned a different code, which avoids an
            ' edit when nothing changed.
            If Not (NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbSelezArtSucc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtSucc.ItemClick
        Dim objCriteri As New CLE__PATB
        Dim dtrArt() As DataRow = Nothing

        Try
            ' RigaConArticoloOk(True) replaces the focus and column checks used by the "A" zoom
            ' above.
            If Not RigaConArticoloOk(True) Then Exit Sub

            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            objCriteri.nMagaz = NTSCInt(Me.edEt_magaz.Text)
            objCriteri.nListino = NTSCInt(Me.edEt_listino.Text)
            objCriteri.lContoCF = oCleBoll.lContoCF
            objCriteri.strTipoArticolo = "S"
            '
            ' Sostituito ecitmbol con ec_codart
            If grvRighe.FocusedRowHandle < 0 Then
                dtrArt = dsBoll.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                ' The filter uses "=" here, so dtrArt(0) is the focused row itself: with the focus
                ' on ec_riga 30, row 30's own ec_codart becomes strCodartAcc.
                dtrArt = dsBoll.Tables("CORPO").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString, "ec_riga DESC")
            End If
            If dtrArt.Length > 0 Then objCriteri.strCodartAcc = NTSCStr(dtrArt(0).Item("ec_codart"))
            NTSZOOM.ZoomStrIn("ZOOMARTICO", Me.DittaCorrente, objCriteri)

            If Not (NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbSelezLottoUbicaz_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezLottoUbicaz.ItemClick
        Dim objCriteri As New CLE__PATB
        Dim dQuant As Decimal = 0

        Try
            ' A lot or location can only be chosen for a row that has an article code.
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776114985406000, "Indicare prima il codice articolo"))
                Exit Sub
            End If
            '
            If grvRighe.NTSGetCurrentDataRow.Item("ec_umprz").ToString = "S" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129055183487316734, "Selezione non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                      "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If
            '
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            ' bLiv2 is set, and dImporto is seeded with the row quantity; the zoom may return
            ' another value in it.
            objCriteri.bLiv2 = True
            objCriteri.dImporto = NTSCDec(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_quant))

            objCriteri.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
            ' The second warehouse is used only when xxo_esist2 is -1 and ec_magaz2 is not zero:
            ' with -1 and 3, nMagaz is 3; with ec_magaz2 0, ec_magaz is used.
            If NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "xxo_esist2")) = -1 AndAlso NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz2)) <> 0 Then
                objCriteri.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz2))
            Else
                objCriteri.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
            End If

            ' nAnno receives ec_fase, and strDatreg receives the document date as a short date
            ' string.
            objCriteri.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
            objCriteri.strDatreg = NTSCDate(Me.edet_datdoc.Text).ToShortDateString

            NTSZOOM.ZoomStrIn("ZOOMANALOTTI", Me.DittaCorrente, objCriteri)
            ' If bFlag1 is not set, the selection was not confirmed and the row is left unchanged.
            If Not objCriteri.bFlag1 Then Exit Sub
            '
            If objCriteri.oParam Is Nothing Then
                If grvRighe.NTSGetCurrentDataRow.Item("xxo_geslotti").ToString = "S" Then
                    grvRighe.NTSGetCurrentDataRow.Item("xxo_lottox") = objCriteri.strOut
                End If
                If oCleBoll.GetMemDttArti(NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))).Rows(0).Item("ar_gesubic").ToString = "S" Then
                    grvRighe.NTSGetCurrentDataRow.Item("ec_ubicaz") = objCriteri.strDescr
                End If
                ' When the zoom returns a positive quantity and the row quantity is still zero,
                ' the unit becomes the row's ec_ump and ec_colli takes that quantity; an existing
                ' quantity is never overwritten.
                If objCriteri.dImporto > 0 Then
                    If NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_quant")) = 0 Then
                        grvRighe.NTSGetCurrentDataRow.Item("ec_unmis") = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_ump"))
                        grvRighe.NTSGetCurrentDataRow.Item("ec_colli") = objCriteri.dImporto
                    End If
                End If
            Else
                ' A DataTable in oParam holds several selections; SpezzaRigheDaZoomLotti splits
                ' the current row according to them.
                oCleBoll.SpezzaRigheDaZoomLotti(CType(objCriteri.oParam, DataTable), grvRighe.NTSGetCurrentDataRow)
                '
            End If
            '
        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbSelezAcconti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezAcconti.ItemClick
        Dim objCriterio As New CLE__PATB
        Dim dtrRig() As DataRow = Nothing, dtbDocum As New DataTable

        Try
            ' Documents whose type combo value is "W" (pick notes, per the message) cannot import
            ' deposits.
            If cbTipoDoc.SelectedValue = "W" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128704550640312500, "Funzione non disponibile su note di prelievo."))
                Exit Sub
            End If
            '
            ' Controllo se il tipo di bolla o fattura che si vuole caricare è giusto. Per COP l’acconto deve poter stare solo sull’origine
            oMenu.ValCodiceDb(NTSCInt(edEt_tipobf.Text).ToString, DittaCorrente, "TABTPBF", "N", "", dtbDocum, "", "", "")
            If dtbDocum.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128704551490625000, "Il codice Tipo Bolla/Fattura inserito non è valido."))
                Exit Sub
            End If
            ' Only a type whose tb_flacconto is "E" settles earlier deposit documents; any other
            ' value blocks the selection.
            If Not dtbDocum.Rows(0).Item("tb_flacconto").ToString = "E" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128704551861875000, "Il codice Tipo Bolla/Fattura non indica che questo documento evade precedenti documenti di acconto; non è possibile selezionarli."))
                Exit Sub
            End If

            ' An invalid header sends focus back to the header tab before anything is saved.
            If Not oCleBoll.OkTestata() Then
                Me.tsBoll.Focus()
                Exit Sub
            End If
            If Not oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Exit Sub
            ' The zoom is filtered by the where clause from GetWhereHltmAcconti, with nTipologia
            ' 2.
            objCriterio.strDescr = oCleBoll.GetWhereHltmAcconti
            objCriterio.nTipologia = 2
            objCriterio.strTipo = ""
            '
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", Me.DittaCorrente, objCriterio)
            '
            If objCriterio.oParam Is Nothing Then Exit Sub
            If CType(objCriterio.oParam, DataTable).Rows.Count = 0 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' bAccontiVerificati is set before ImportaAcconti runs on the selected rows.
            oCleBoll.bAccontiVerificati = True
            If Not oCleBoll.ImportaAcconti(CType(objCriterio.oParam, DataTable)) Then Exit Sub
            ' NTSNuovo("") runs only when the import succeeds.
            grvRighe.NTSNuovo("")

        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
        Dim fMessage As FRM__MSG1

        Try
            ' Notes can only be edited while the ec_note column is visible.
            If Not grvRighe.Columns("ec_note").Visible Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557689742844788, "La colonna 'NOTE' non è visibile; impossibile visualizzarne il contenuto"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557689491840788, "Posizionarsi su una riga contenente un articolo"))
                Exit Sub
            End If
            '
            Call ValidaLastControl()

            fMessage = Nothing
            fMessage = CType(Me.NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
            fMessage.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            ' The modal message form is loaded with the row note and the account from edEt_conto.
            fMessage.edMess.Text = grvRighe.GetFocusedRowCellValue(ec_note).ToString
            fMessage.Text = "NOTE RIGA"
            fMessage.lConto = NTSCInt(edEt_conto.Text)
            fMessage.ShowDialog()
            ' The note is written back only when the user confirms with bOk; otherwise the edit is
            ' discarded.
            If fMessage.bOk Then
                grvRighe.SetFocusedRowCellValue(ec_note, fMessage.edMess.Text)
            End If
            fMessage.Dispose()
            fMessage = Nothing
        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------
    Public Overridable Sub tlbCopiaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCopiaRiga.ItemClick
        Try
            ' Focus must be inside the row grid and on a data row.
            If Not grRighe.ContainsFocus Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183611415758, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If
            '
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183715040006, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If
            Call ValidaLastControl()
            ' The row is saved before its number is recorded, so the recorded number points to a
            ' row that has been saved.
            If Not oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Exit Sub
            ' Only the ec_riga of the row is stored in lRigaCopiata; this handler does not copy
            ' any data.
            lRigaCopiata = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga"))
            '
        Catch ex As Exception
            Dim strMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
'=============================================================================================
'=============================================================================================
