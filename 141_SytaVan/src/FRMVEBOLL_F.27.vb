' Toolbar handlers for the document-entry form: importing rows from a terminal file, choosing
' down-payment documents to settle, editing a row's note, and copying and pasting a body row. Each
' handler checks the form state against the business object oCleBoll, used as CLEMGDOCU, and saves
' the current row with RecordSalva before it changes data. Copy and paste share lRigaCopiata: copy
' stores the ec_riga of the focused row, and paste looks that number up in dttEC and clones the
' row's columns into a new CORPO row. Any exception is passed to CLN__STD.GestError instead of
' reaching the caller.
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Printing
Imports SytaVan.BusinessIntelligence
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils

Partial Public Class FRMVEBOLL_F
	Inherits FRM__CHIL

#Region " Toolbar "

	''' <summary>
	''' Imports rows from a terminal file. It saves the current row and checks the terminal
	''' settings, then optionally asks which file to read. If bTermExecute is set, it deletes the
	''' old file and runs strTermCommand, waiting for it to finish. It then imports the file and
	''' opens the log in Notepad when logging is forced or the import logged anything.
	''' </summary>
	Overridable Sub tlbSelezDaTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
										Handles tlbSelezDaTerm.ItemClick
		Dim nDefDoc As Integer = 0
		Dim strDirExec As String = ""
		Dim strFileExec As String = ""

		Try
			Dim ofdSearch As NTSOpenFileDialog
			Dim exeProcess As Process

			' Documents whose et_tipork is "T" are production loads, and the terminal import is
			' refused for them.
			If CType(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "T" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128571282388281250, "Funzionalità non disponibile sui 'Carichi da produzione'."))
				Exit Sub
			End If

			ValidaLastControl()
			' A row that fails to save stops the import, so imported rows are never appended after
			' an invalid pending row.
			If Not CType(oCleBoll, CLEMGDOCU).RecordSalva(dcBollRighe.Position) Then
				Exit Sub
			End If

			Cursor = Cursors.WaitCursor

			' The terminal settings are checked here, before strTermFileName, bTermExecute and the
			' other terminal fields are used below.
			If Not CType(oCleBoll, CLEMGDOCU).TerminaleLeggiCheck("BSVEBOLL") Then
				Exit Sub
			End If

			CType(oCleBoll, CLEMGDOCU).SeparatePathAndFileName(CType(oCleBoll, CLEMGDOCU).strTermFileName, strDirExec, strFileExec)

			' A file name that starts with "?" means the user is asked for the file. The text
			' after the "?" becomes the proposed name, so "?art.txt" proposes "art.txt" in
			' strDirExec.
			If Strings.Left(strFileExec, 1) = "?" Then
				'Eseguire window di selezione
				ofdSearch = New NTSOpenFileDialog
				ofdSearch.Multiselect = False
				ofdSearch.ShowHelp = False
				ofdSearch.Title = oApp.Tr(Me, 128571256152187500, "File da acquisire")
				ofdSearch.DefaultExt = "TXT"
				ofdSearch.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
				ofdSearch.InitialDirectory = strDirExec
				ofdSearch.FileName = Mid(strFileExec, 2)
				ofdSearch.oMenu = Me.oMenu
				' Cancelling the dialog ends the whole import with nothing read.
				If ofdSearch.ShowDialog() <> DialogResult.OK Then
					ofdSearch.Dispose()
					Exit Sub
				End If
				' An empty choice leaves the configured strTermFileName in place.
				If ofdSearch.FileName <> "" Then
					CType(oCleBoll, CLEMGDOCU).strTermFileName = ofdSearch.FileName
				End If
				ofdSearch.Dispose()
				ofdSearch = Nothing
			End If

			If CType(oCleBoll, CLEMGDOCU).bTermExecute Then
				Try
					' The old file is deleted before the command runs, so the import cannot read
					' data left over from a previous run. File.Delete does not throw when the file
					' is simply absent, so the only failures caught are real I/O errors.
					System.IO.File.Delete(CType(oCleBoll, CLEMGDOCU).strTermFileName)
				Catch exIO As Exception
					oApp.MsgBoxErr(oApp.Tr(Me, 128571303239218750, "Impossibile cancellare il file '|" & CType(oCleBoll, CLEMGDOCU).strTermFileName & "|' prima della acquisizione. Errore: ") & vbCrLf & exIO.Message)
					Exit Sub
				End Try
				' A blank command skips the external step, and the file is read as it is.
				If CType(oCleBoll, CLEMGDOCU).strTermCommand.Trim <> "" Then
					Try
						exeProcess = New Process
						If CType(oCleBoll, CLEMGDOCU).bTermSilent Then
							exeProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
						End If
						exeProcess.StartInfo.FileName = CType(oCleBoll, CLEMGDOCU).strTermCommand
						' Shell execution lets strTermCommand name a batch file or a document as
						' well as an executable. The window is hidden only when bTermSilent is
						' set.
						exeProcess.StartInfo.UseShellExecute = True
						exeProcess.Start()
						' The form blocks until the external program exits, so the file it writes
						' is complete before it is imported.
						exeProcess.WaitForExit()
					Catch exEx As Exception
						oApp.MsgBoxErr(oApp.Tr(Me, 128571304353281250, "Errore durante l'esecuzione della Shell '|" & _
														CType(oCleBoll, CLEMGDOCU).strTermCommand & "|'. Errore: ") & vbCrLf & exEx.Message)
						Exit Sub
					Finally
						If exeProcess IsNot Nothing Then exeProcess.Dispose()
					End Try
				End If
			End If

			Cursor = Cursors.WaitCursor

			' The False argument is passed through unchanged to the import routine. A failed
			' import ends the handler without moving the grid or showing the log.
			If Not CType(oCleBoll, CLEMGDOCU).TerminaleLeggiImportaFile(False) Then
				Exit Sub
			End If

			' Moving to the last row brings the newly appended rows into view.
			grvRighe.NTSMoveLastRow()

			' The log opens either because bTermShowLogErr asks for it or because nCountLog shows
			' the import wrote at least one entry.
			If CType(oCleBoll, CLEMGDOCU).bTermShowLogErr Or (CType(oCleBoll, CLE__BASN).nCountLog <> 0) Then
				NTSProcessStart("notepad", CType(oCleBoll, CLE__BASN).LogFileName)
			End If

		Catch exCP As Exception
			Dim strRitorno As String = CLN__STD.GestError(exCP, Me)
		Finally
			Cursor = Cursors.Default
		End Try
	End Sub


	''' <summary>
	''' Selects earlier down-payment documents and imports them into this document. The document
	''' type must allow settlement, the header must be valid and the current row must save. A zoom
	''' then returns the chosen documents as a DataTable, which ImportaAcconti turns into rows.
	''' </summary>
	Overridable Sub tlbSelezAcconti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
										Handles tlbSelezAcconti.ItemClick

		Dim mCpaArg As New CLE__PATB
		Dim firstDataRow() As DataRow = Nothing
		Dim tbTipoBolla As New DataTable

		Try
			Dim lTipoBolla As Integer

			' Type "W" is a picking note, and down-payment selection is refused on it.
			If cbTipoDoc.SelectedValue = "W" Then ' nota di prelievo
				oApp.MsgBoxErr(oApp.Tr(Me, 128704550640312500, "Funzione non disponibile su note di prelievo."))
				Exit Sub
			End If

			' Verifica il tipo bolla/fattura
			lTipoBolla = CLN__STD.NTSCInt(edEt_tipobf.Text)
			' ValCodiceDb fills tbTipoBolla with the TABTPBF record for the entered code. No rows
			' means the code does not exist.
			oMenu.ValCodiceDb(lTipoBolla.ToString, DittaCorrente, "TABTPBF", "N", "", tbTipoBolla)
			If tbTipoBolla.Rows.Count = 0 Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128704551490625000, "Il codice Tipo Bolla/Fattura inserito non è valido."))
				Exit Sub
			End If

			' Only a document type whose tb_flacconto is "E" settles earlier down-payment
			' documents. Any other value blocks the selection.
			If tbTipoBolla.Rows(0).Item("tb_flacconto").ToString <> "E" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128704551861875000, "Il codice Tipo Bolla/Fattura non indica che questo documento evade precedenti documenti di acconto; non è possibile selezionarli."))
				Exit Sub
			End If

			' An invalid header moves focus back to the header tab so the user can correct it.
			If Not oCleBoll.OkTestata Then
				tsBoll.Focus()
				Exit Sub
			End If

			If Not CType(oCleBoll, CLEMGDOCU).RecordSalva(dcBollRighe.Position) Then
				Exit Sub
			End If

			' The zoom is filtered by the where clause from GetWhereHltmAcconti. nTipologia 2 and
			' an empty strTipo are passed through to ZOOMTESTMAG as they are.
			mCpaArg.strDescr = oCleBoll.GetWhereHltmAcconti
			mCpaArg.nTipologia = 2
			mCpaArg.strTipo = ""

			SytaVan.NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, mCpaArg)

			' The zoom returns its selection in oParam. Nothing or an empty table means the user
			' picked no document, and nothing is imported.
			If mCpaArg.oParam Is Nothing Then
				Exit Sub
			End If

			If CType(mCpaArg.oParam, DataTable).Rows.Count = 0 Then
				Exit Sub
			End If

			Cursor = Cursors.WaitCursor

			' bAccontiVerificati is set before ImportaAcconti runs, so the import sees the checks
			' above as already done.
			CType(oCleBoll, CLEMGDOCU).bAccontiVerificati = True
			If Not oCleBoll.ImportaAcconti(CType(mCpaArg.oParam, DataTable)) Then
				Exit Sub
			End If


			' After a successful import the grid is moved to a new-row position.
			grvRighe.NTSNuovo()

		Catch exCP As Exception
			Dim strRitorno As String = CLN__STD.GestError(exCP, Me)
		Finally
			Cursor = Cursors.Default
		End Try
	End Sub


	''' <summary>
	''' Opens the focused row's ec_note in a modal message form and writes the edited text back only
	''' when the user confirms. The customer or supplier account from edEt_conto is passed to the
	''' form as lConto.
	''' </summary>
	Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
		Try
			' The note is read and written through the grid column, so a hidden column blocks the
			' edit.
			If grvRighe.Columns("ec_note").Visible = False Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128557689742844788, "La colonna 'NOTE' non è visibile; impossibile visualizzarne il contenuto"))
				Exit Sub
			End If

			If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128557689491840788, "Posizionarsi su una riga contenente un articolo"))
				Exit Sub
			End If

			' Pending edits in the last control are committed first, so the note shown is the
			' current value.
			ValidaLastControl()

			Dim frmMess As FRM__MSG1 = Nothing

			frmMess = NTSNewFormModal("FRM__MSG1")
			frmMess.Init(oMenu, Nothing, DittaCorrente, Nothing)

			CType(frmMess.edMess, TextEdit).Text = grvRighe.GetFocusedRowCellValue(ec_note).ToString

			frmMess.Text = "NOTE RIGA"
			frmMess.lConto = CLN__STD.NTSCInt(edEt_conto.Text)

			frmMess.ShowDialog()

			' bOk is false when the user closes the form without confirming, and the original note
			' is then kept.
			If frmMess.bOk Then
				grvRighe.SetFocusedRowCellValue(ec_note, CType(frmMess.edMess, TextEdit).Text)
			End If

			' The modal form is disposed explicitly, because a form shown with ShowDialog is not
			' disposed when it closes.
			frmMess.Dispose()
			frmMess = Nothing


		Catch exCP As Exception
			Dim strRitorno As String = CLN__STD.GestError(exCP, Me)
		End Try
	End Sub


	''' <summary>
	''' Remembers which body row to copy. Only the row number is stored, so a later paste reads the
	''' row's values as they are at paste time, not as they were when copied.
	''' </summary>
	Overridable Sub tlbCopiaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCopiaRiga.ItemClick
		Try
			If grRighe.ContainsFocus = False Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129055183611415758, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
				Exit Sub
			End If

			If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129055183715040006, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
				Exit Sub
			End If

			ValidaLastControl()
			' The row is saved first, so the values a paste later reads from dttEC include the
			' latest edits.
			If Not CType(oCleBoll, CLEMGDOCU).RecordSalva(dcBollRighe.Position) Then
				Exit Sub
			End If

			lRigaCopiata = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))

		Catch exCP As Exception
			Dim strRitorno As String = CLN__STD.GestError(exCP, Me)
		End Try
	End Sub


	''' <summary>
	''' Pastes the copied row as a new body row. It works only for non-production documents after a
	''' copy, with focus on the grid's empty new-row position. It clones the stored row's columns,
	''' copies the 24 quantities in dttECTC when that table exists, and saves the new row.
	''' </summary>
	Overridable Sub tlbIncollaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIncollaRiga.ItemClick
		Dim drProv() As DataRow = Nothing
		Dim i As Integer = 0

		Try
			If CType(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "T" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128557650827742788, "Copia/Incolla di righe di CARICHI DA PRODUZIONE non consentito."))
				Exit Sub
			End If

			' Zero means no copy has been made yet, because the copy handler stores a real ec_riga
			' here.
			If lRigaCopiata = 0 Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129055183823665726, "Utilizzare prima la funzione 'Copia riga'"))
				Exit Sub
			End If

			' Focus must be in the grid and on no data row, which is the grid's new-row position.
			' Pasting onto an existing row is refused.
			If grRighe.ContainsFocus = False Or grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129055183940731430, "Posizionarsi sull'ultima riga della griglia del corpo del documento"))
				Exit Sub
			End If

			' The copied row is found again by its number. If it was deleted after the copy, the
			' search is empty and the paste stops.
			drProv = CType(oCleBoll, CLEMGDOCU).dttEC.Select("ec_riga = " & lRigaCopiata.ToString)
			If drProv.Length = 0 Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129055184034040142, "Impossibile incollare la riga: non è stata trovata la riga n° |" & _
										lRigaCopiata.ToString & "| copiata."))
				Exit Sub
			End If

			' bInIncollaRiga stays true while the row is built and saved, and the Finally block
			' clears it even on errors.
			CType(oCleBoll, CLEMGDOCU).bInIncollaRiga = True

			dsBoll.Tables("CORPO").Rows.Add(dsBoll.Tables("CORPO").NewRow)
			With dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1)
				.Item("codditt") = "."
				.Item("codditt") = DittaCorrente
				' The columns are copied one by one, and ec_riga is not among them. Some columns
				' are assigned twice, which leaves the same value.
				.Item("ec_causale") = drProv(0)("ec_causale")
				.Item("ec_causale2") = drProv(0)("ec_causale2")
				.Item("ec_magaz") = drProv(0)("ec_magaz")
				.Item("ec_magaz2") = drProv(0)("ec_magaz2")
				.Item("ec_codart") = drProv(0)("ec_codart")
				.Item("ec_fase") = drProv(0)("ec_fase")
				.Item("ec_unmis") = drProv(0)("ec_unmis")
				.Item("ec_descr") = drProv(0)("ec_descr")
				.Item("ec_colli") = drProv(0)("ec_colli")
				.Item("ec_quant") = drProv(0)("ec_quant")
				.Item("ec_preziva") = drProv(0)("ec_preziva")
				.Item("ec_prezvalc") = drProv(0)("ec_prezvalc")
				.Item("ec_prezzo") = drProv(0)("ec_prezzo")
				.Item("ec_scont1") = drProv(0)("ec_scont1")
				.Item("ec_scont2") = drProv(0)("ec_scont2")
				.Item("ec_scont3") = drProv(0)("ec_scont3")
				.Item("ec_scont4") = drProv(0)("ec_scont4")
				.Item("ec_scont5") = drProv(0)("ec_scont5")
				.Item("ec_scont6") = drProv(0)("ec_scont6")
				.Item("ec_codiva") = drProv(0)("ec_codiva")
				.Item("ec_commen") = drProv(0)("ec_commen")
				.Item("ec_note") = drProv(0)("ec_note")
				.Item("ec_controp") = drProv(0)("ec_controp")
				.Item("ec_contocontr") = drProv(0)("ec_contocontr")
				.Item("ec_stasino") = drProv(0)("ec_stasino")
				.Item("ec_provv") = drProv(0)("ec_provv")
				.Item("ec_provv2") = drProv(0)("ec_provv2")
				.Item("ec_prelist") = drProv(0)("ec_prelist")
				.Item("ec_codcfam") = drProv(0)("ec_codcfam")
				.Item("ec_commeca") = drProv(0)("ec_commeca")
				.Item("ec_subcommeca") = drProv(0)("ec_subcommeca")
				.Item("ec_codcena") = drProv(0)("ec_codcena")
				.Item("ec_coddivi") = drProv(0)("ec_coddivi")
				.Item("ec_desint") = drProv(0)("ec_desint")
				.Item("ec_codvuo") = drProv(0)("ec_codvuo")
				.Item("ec_lotto") = drProv(0)("ec_lotto")
				.Item("ec_matric") = drProv(0)("ec_matric")
				.Item("ec_ricimp") = drProv(0)("ec_ricimp")
				.Item("ec_misura1") = drProv(0)("ec_misura1")
				.Item("ec_misura2") = drProv(0)("ec_misura2")
				.Item("ec_misura3") = drProv(0)("ec_misura3")
				.Item("ec_umprz") = drProv(0)("ec_umprz")
				.Item("ec_ubicaz") = drProv(0)("ec_ubicaz")
				.Item("ec_codvuo") = drProv(0)("ec_codvuo")
				.Item("ec_codnomc") = drProv(0)("ec_codnomc")
				.Item("ec_massakg") = drProv(0)("ec_massakg")
				.Item("ec_massaum2") = drProv(0)("ec_massaum2")
				.Item("ec_valstat") = drProv(0)("ec_valstat")
				.Item("ec_proorig") = drProv(0)("ec_proorig")
				.Item("ec_percvst") = drProv(0)("ec_percvst")
				.Item("ec_numpac") = drProv(0)("ec_numpac")
				.Item("ec_codclie") = drProv(0)("ec_codclie")
				.Item("ec_ortipo") = drProv(0)("ec_ortipo")
				.Item("ec_oranno") = drProv(0)("ec_oranno")
				.Item("ec_orserie") = drProv(0)("ec_orserie")
				.Item("ec_ornum") = drProv(0)("ec_ornum")
				.Item("ec_orriga") = drProv(0)("ec_orriga")
				.Item("ec_salcon") = drProv(0)("ec_salcon")
				.Item("ec_prtipo") = drProv(0)("ec_prtipo")
				.Item("ec_pranno") = drProv(0)("ec_pranno")
				.Item("ec_prserie") = drProv(0)("ec_prserie")
				.Item("ec_prnum") = drProv(0)("ec_prnum")
				.Item("ec_prriga") = drProv(0)("ec_prriga")
				.Item("ec_cltipo") = drProv(0)("ec_cltipo")
				.Item("ec_clanno") = drProv(0)("ec_clanno")
				.Item("ec_clserie") = drProv(0)("ec_clserie")
				.Item("ec_clnum") = drProv(0)("ec_clnum")
				.Item("ec_clriga") = drProv(0)("ec_clriga")
				.Item("ec_nptipo") = drProv(0)("ec_nptipo")
				.Item("ec_npanno") = drProv(0)("ec_npanno")
				.Item("ec_npserie") = drProv(0)("ec_npserie")
				.Item("ec_npnum") = drProv(0)("ec_npnum")
				.Item("ec_npriga") = drProv(0)("ec_npriga")
				.Item("xxo_npultagg") = drProv(0)("xxo_npultagg")
				.Item("xxo_orultagg") = drProv(0)("xxo_orultagg")
				.Item("ec_ricimp") = drProv(0)("ec_ricimp")
				.Item("ec_qtadisimp") = drProv(0)("ec_qtadisimp")
				.Item("ec_coldisimp") = drProv(0)("ec_coldisimp")
				.Item("ec_valdisimp") = drProv(0)("ec_valdisimp")
				.Item("ec_npqtadis") = drProv(0)("ec_npqtadis")
				.Item("ec_npcoldis") = drProv(0)("ec_npcoldis")
				.Item("ec_npvaldis") = drProv(0)("ec_npvaldis")
				.Item("ec_datini") = drProv(0)("ec_datini")
				.Item("ec_datfin") = drProv(0)("ec_datfin")
			End With

			' Riporta su dttECTC le quantità della riga copiata
			If CType(oCleBoll, CLEMGDOCU).dttECTC IsNot Nothing Then
				' The 24 quantity columns are named with two digits, so i = 7 gives "ec_quant07".
				' They are written into the last row of dttECTC, which this code treats as the row
				' matching the pasted one.
				drProv = CType(oCleBoll, CLEMGDOCU).dttECTC.Select("ec_riga = " & lRigaCopiata.ToString)
				If drProv.Length > 0 Then
					For i = 1 To 24
						CType(oCleBoll, CLEMGDOCU).dttECTC.Rows(CType(oCleBoll, CLEMGDOCU).dttECTC.Rows.Count - 1)("ec_quant" & i.ToString("00")) = _
											drProv(0)("ec_quant" & i.ToString("00"))
					Next
				End If
			End If

			' The new row is the last one in dttEC, so its index is Rows.Count - 1.
			CType(oCleBoll, CLEMGDOCU).RecordSalva(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)

			grvRighe.MoveLast()


		Catch exCP As Exception
			Dim strRitorno As String = CLN__STD.GestError(exCP, Me)
		Finally
			' The flag is cleared here, so any later action on the document runs outside paste
			' mode even if the paste failed.
			CType(oCleBoll, CLEMGDOCU).bInIncollaRiga = False
		End Try

	End Sub

#End Region

End Class
