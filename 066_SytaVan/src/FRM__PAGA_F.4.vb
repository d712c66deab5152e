' Edits payment-term records held in the TABPAGA table of dsPaga, bound to the controls through
' dcPaga, with oClePaga doing the loading, adding, duplicating, saving and restoring. On Load the
' combos and control parameters are set up first, then the data is opened and bound, and call
' parameters can ask for a new record or a starting code. Each toolbar action that leaves the
' current record calls Salva first and stops if it returns False. Delete and restore share one
' pattern for the last remaining row: unbind the controls, act on the data, start a new record,
' then rebind.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class FRM__PAGA_F
	Inherits FRM__CHIL

#Region " Metodi generati da GEST_CTRL "

	''' <summary>
	''' Wraps all setup between the two InitControlsBeginEndInit calls; any error is logged through
	''' GestError and the closing call still runs, because the outer Try catches it.
	''' </summary>
	Public Overridable Sub InitControls()

		Dim res As Integer

		InitControlsBeginEndInit(Me, False)

		Try
			' The inner Try swallows any error while assigning glyph paths: a failure skips the
			' remaining glyphs, but tooltips and field parameters are still set.
			Try
				tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
				tlbDuplica.GlyphPath = oApp.ChildImageDir & "\duplica.gif"
				tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
				tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
				tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
				tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
				tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
				tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
				tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
				tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
				tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
				tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
				tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
				tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
				tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
			Catch ex As Exception
			End Try
			tlbMain.NTSSetToolTip()

			' The code and contropartita fields use the table-linked NTSSetParamTabe variant,
			' while the other editors use plain NTSSetParam.
			edTb_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023476167713, "Codice pagamento"), 215)
			edTb_despaga.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476323886, "Descrizione pagamento"), 50, False)
			edTb_datafdec.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476480059, "Data fissa di scadenza"), True)
			edTb_numrate.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476636232, "Numero delle rate"), "0", 2, 0, 60)
			edTb_gioiniz.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476792405, "Prima rata"), "0", 3, 0, 999)
			edTb_gioiniz2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476948578, "Seconda rata"), "0", 3, 0, 999)
			edTb_gioperi.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477104751, "Periodicità"), "0", 3, 0, 999)
			' Sconto pagamento is the only numeric field here whose lower value is negative
			' (-100).
			edTb_scopaga.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477260924, "Sconto pagamento"), "0.00", 5, -100, 100)
			' Spese incasso takes its format from oApp.FormatImporti and the six quote fields
			' below take theirs from oApp.FormatSconti, so their display follows application
			' settings.
			edTb_speinca.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477417097, "Spese incasso"), oApp.FormatImporti, 13, 0, 9999999999999D)
			edTb_concassp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023477573270, "Contropartita vendite/acquisti"), 127)
			edTb_mesees1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477729443, "Primo mese escluso"), "0", 2, 0, 12)
			edTb_mesees2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477885616, "Secondo mese escluso"), "0", 2, 0, 12)
			edTb_giofiss.NTSSetParam(oMenu, oApp.Tr(Me, 128230023478041789, "Giorno fisso"), "0", 2, 0, 31)
			' Combo boxes get only a caption here; Load calls CaricaCombo before InitControls.
			cbTb_ggcalend.NTSSetParam(oApp.Tr(Me, 129985769231602268, "data scadenza massima (art. 62/2012)"))
			ckTb_shiftm.NTSSetParam(oMenu, oApp.Tr(Me, 128230023478197962, "Sposta rate successive"), "S", "N")
			ckTb_flcondp.NTSSetParam(oMenu, oApp.Tr(Me, 128230023478354135, "Condizioni particolari"), "S", "N")
			cbTb_prirata.NTSSetParam(oApp.Tr(Me, 128230023478666481, "Eccezione prima rata"))
			cbTb_decpaga.NTSSetParam(oApp.Tr(Me, 128230023478822654, "Tipo scadenza"))
			cbTb_tippaga.NTSSetParam(oApp.Tr(Me, 128230023478978827, "Tipo pagamento"))
			cbTb_tipp_6.NTSSetParam(oApp.Tr(Me, 128230023479135000, "Tipo rata 6"))
			cbTb_tipp_5.NTSSetParam(oApp.Tr(Me, 128230023479291173, "Tipo rata 5"))
			cbTb_tipp_4.NTSSetParam(oApp.Tr(Me, 128230023479447346, "Tipo rata 4"))
			cbTb_tipp_3.NTSSetParam(oApp.Tr(Me, 128230023479603519, "Tipo rata 3"))
			cbTb_tipp_2.NTSSetParam(oApp.Tr(Me, 128230023479759692, "Tipo rata 2"))
			cbTb_tipp_1.NTSSetParam(oApp.Tr(Me, 128230023479915865, "Tipo rata 1"))
			cbTb_base_6.NTSSetParam(oApp.Tr(Me, 128230023480072038, "Base quota rata 6"))
			cbTb_base_5.NTSSetParam(oApp.Tr(Me, 128230023480228211, "Base quota rata 5"))
			cbTb_base_4.NTSSetParam(oApp.Tr(Me, 128230023480384384, "Base quota rata 4"))
			cbTb_base_3.NTSSetParam(oApp.Tr(Me, 128230023480540557, "Base quota rata 3"))
			cbTb_base_2.NTSSetParam(oApp.Tr(Me, 128230023480696730, "Base quota rata 2"))
			cbTb_base_1.NTSSetParam(oApp.Tr(Me, 128230023480852903, "Base quota rata 1"))
			' The six installment descriptions pass True as the last argument, where edTb_despaga
			' passes False.
			edTb_desp_6.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481009076, "Descriz. rata 6"), 30, True)
			edTb_desp_5.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481165249, "Descriz. rata 5"), 30, True)
			edTb_desp_4.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481321422, "Descriz. rata 4"), 30, True)
			edTb_desp_3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481477595, "Descriz. rata 3"), 30, True)
			edTb_desp_2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481633768, "Descriz. rata 2"), 30, True)
			edTb_desp_1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481789941, "Descriz. rata 1"), 30, True)
			edTb_giorni_6.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481946114, "Giorni rata 6"), "0", 3, 0, 999)
			edTb_giorni_5.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482102287, "Giorni rata 5"), "0", 3, 0, 999)
			edTb_giorni_4.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482258460, "Giorni rata 4"), "0", 3, 0, 999)
			edTb_giorni_3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482414633, "Giorni rata 3"), "0", 3, 0, 999)
			edTb_giorni_2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482570806, "Giorni rata 2"), "0", 3, 0, 999)
			edTb_giorni_1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482726979, "Giorni rata 1"), "0", 3, 0, 999)
			edTb_quota_6.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482883152, "Quota rata 6"), oApp.FormatSconti, 6, 0, 100)
			edTb_quota_5.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483039325, "Quota rata 5"), oApp.FormatSconti, 6, 0, 100)
			edTb_quota_4.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483195498, "Quota rata 4"), oApp.FormatSconti, 6, 0, 100)
			edTb_quota_3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483351671, "Quota rata 3"), oApp.FormatSconti, 6, 0, 100)
			edTb_quota_2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483507844, "Quota rata 2"), oApp.FormatSconti, 6, 0, 100)
			edTb_quota_1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483664017, "Quota rata 1"), oApp.FormatSconti, 6, 0, 100)
			' Zoom stays visible on the description field and hidden on the code field;
			' tlbZoom_ItemClick has its own branch for when the description is focused.
			CType(edTb_despaga, NTSTextBox).NTSSetParamZoom("")
			CType(edTb_despaga, NTSTextBox).NTSForzaVisZoom = True
			CType(edTb_concassp, NTSTextBox).NTSForzaVisZoom = True
			CType(edTb_codpaga, NTSTextBox).NTSForzaVisZoom = False
			' Code and description are both marked as required fields.
			CType(edTb_codpaga, NTSTextBox).NTSSetRichiesto()
			CType(edTb_despaga, NTSTextBox).NTSSetRichiesto()
			' The script hook runs last, after every default above has been applied.
			NTSScriptExec("InitControls", Me, Nothing)
		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

		InitControlsBeginEndInit(Me, True)

	End Sub


#End Region

#Region " Metodi generati da GEST_FORM "


	''' <summary>
	''' The order matters: combos and control parameters are set before the data is opened and
	''' bound, and the dependent-control handlers run only once the first record is current.
	''' </summary>
	Public Overridable Sub FRM__PAGA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim i As Integer
		Try
			CaricaCombo()
			InitControls()

			' If opening fails the form closes; Close still raises FormClosing, which calls Salva.
			If Not oClePaga.Apri(DittaCorrente, dsPaga) Then Me.Close() : Return

			dcPaga.DataSource = dsPaga.Tables("TABPAGA")
			' Accepting changes right after binding makes the loaded rows start as unchanged.
			dsPaga.AcceptChanges()

			' The code can only be typed for a new record; existing records keep it locked.
			If dsPaga.Tables("TABPAGA").Rows.Count > 0 Then edTb_codpaga.Enabled = False

			Bindcontrols()

			GctlSetRoules()

			' With an empty table a new record is started at once, so the form always has a row to
			' bind to.
			If dsPaga.Tables("TABPAGA").Rows.Count = 0 Then
				tlbNuovo_ItemClick(tlbNuovo, Nothing)
			End If

			dcPaga.ResetBindings(False)
			dcPaga.MoveFirst()

			' Both handlers are called with Nothing arguments to bring dependent controls in line
			' with the first record's values.
			ckTb_flcondp_CheckedChanged(ckTb_flcondp, Nothing)
			cbTb_decpaga_SelectedValueChanged(cbTb_decpaga, Nothing)

			If Not oCallParams Is Nothing Then
				' A "NUOV;" prefix asks for a new record; if the only row is already an Added one,
				' such as the row created at 126, no second record is made.
				If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
					If dsPaga.Tables("TABPAGA").Rows.Count = 1 And dsPaga.Tables("TABPAGA").Rows(0).RowState = DataRowState.Added Then
						Exit Sub
					Else
						tlbNuovo_ItemClick(Me, Nothing)
					End If
				Else
					' Otherwise the text from position 6 is a code to show: for "ABCD;7", Mid
					' gives "7". A linear scan of dcPaga then moves to the first matching row, and
					' the position stays put if none matches.
					If Not Microsoft.VisualBasic.Mid(oCallParams.strParam, 6) = "" Then
						For i = 0 To dcPaga.List.Count - 1
							If CType(dcPaga.Item(i), DataRowView)("tb_codpaga").ToString = Microsoft.VisualBasic.Mid(oCallParams.strParam, 6) Then
								dcPaga.Position = i
								Exit For
							End If
						Next
					End If
				End If
			End If
		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


	''' <summary>
	''' A failed or refused save cancels the close, so pending edits keep the form open.
	''' </summary>
	Public Overridable Sub FRM__PAGA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Try

			If Not Salva() Then e.Cancel = True

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


	Public Overridable Sub FRM__PAGA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		Try
			' Errors while disposing the binding source and dataset are ignored.
			dcPaga.Dispose()
			dsPaga.Dispose()
		Catch ex As Exception
		End Try

	End Sub


#End Region

#Region " Metodi generati da GEST_MNTB "

	''' <summary>
	''' Saves pending work first, asks oClePaga for a new row, then moves to the last position where
	''' that row is expected. It unlocks the code field and applies default values.
	''' </summary>
	Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

		Try

			If Not Salva() Then Exit Sub

			oClePaga.Nuovo()

			dcPaga.MoveLast()
			edTb_codpaga.Enabled = True
			edTb_codpaga.Focus()

			GctlApplicaDefaultValue(False)

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


	''' <summary>
	''' Duplicates the current record under a code chosen in the FRM__DUAR dialog, which shares this
	''' form's oClePaga.
	''' </summary>
	Public Overridable Sub tlbDuplica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick

		Dim oForm As FRM__DUAR = Nothing
		Dim strCodOld As String = ""

		Try

			If Not Salva() Then Exit Sub

			' A code of "0" or an empty code means no valid record is current.
			If CType(edTb_codpaga, NTSTextBox).Text = "0" Or CType(edTb_codpaga, NTSTextBox).Text = "" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 130723482390952496, "Posizionarsi su un record valido"))
				Exit Sub
			End If

			' The old code is captured before the dialog opens, because the duplicate is built
			' from it afterwards.
			strCodOld = CType(edTb_codpaga, NTSTextBox).Text
			oForm = NTSNewFormModal("FRM__DUAR")
			oForm.Init(oMenu, Nothing, DittaCorrente, Nothing)
			oForm.oClePaga = oClePaga
			oForm.ShowDialog()

			' Cancelling the dialog or leaving its code empty ends the action without changes.
			If oForm.bOk = False Or oForm.strCodDupl = "" Then
				Exit Sub
			End If

			If Not oClePaga.Duplica(oForm.strCodDupl, strCodOld, oForm.bLing) Then
				Exit Sub
			End If

			dcPaga.MoveLast()
		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		Finally
			' The dialog is disposed in Finally, so it is released on success, early exit or
			' error.
			If Not oForm Is Nothing Then oForm.Dispose()
			oForm = Nothing
		End Try

	End Sub


	Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

		Try

			' Salva reports its own outcome; the result only decides whether to stop here.
			If Not Salva() Then Exit Sub

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


	Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

		Dim bFlagRemoveAll As Boolean = False
		Dim result As DialogResult

		Try

			' The code text is converted with NTSCInt before the deletability check; if the check
			' fails, nothing is asked or removed.
			If Not oClePaga.IsCodpagaDeletable(CLN__STD.NTSCInt(CType(edTb_codpaga, NTSTextBox).Text)) Then Exit Sub

			result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952085312500, "Cancellare la forma di pagamento?"))
			Select Case result
			Case Windows.Forms.DialogResult.No
				Exit Sub
			Case Windows.Forms.DialogResult.Yes
				' Cancello la registrazione dal datasource. L'effettivo inserimento della data di
				' cancellazione viene effettuato nell'evento che invoca Salva.
				If dsPaga.Tables("TABPAGA").Rows.Count = 1 Then
					bFlagRemoveAll = True
					NTSFormClearDataBinding(Me)
				End If

				' Rimuove il record dalla lista
				dcPaga.RemoveAt(dcPaga.Position)

				' Salva, indicando che è una cancellazione - questo fa in modo che non chiediama il confirm
				' se salvare o meno
				oClePaga.Salva(True)

				' After deleting the last row a fresh record is started and bindings are restored;
				' otherwise the code stays locked on the record that becomes current.
				If bFlagRemoveAll Then
					tlbNuovo_ItemClick(tlbNuovo, Nothing)
					NTSFormAddDataBinding(dcPaga, Me)
					bFlagRemoveAll = False
					edTb_codpaga.Enabled = True
				Else
					edTb_codpaga.Enabled = False
				End If
			End Select
		Catch ex As Exception
			' If an error happens after bindings were cleared, they are put back so the form stays
			' usable.
			If bFlagRemoveAll Then NTSFormAddDataBinding(dcPaga, Me)
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


	''' <summary>
	''' Passing Nothing as sender restores without asking for confirmation.
	''' </summary>
	Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

		Dim bFlagRemoveAll As Boolean = False
		Dim result As DialogResult

		Try

			' Pushes the value being edited into the data before the restore decision.
			ValidaLastControl()

			If sender IsNot Nothing Then
				result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952835468750, "Ripristinare le modifiche apportate al pagamento?"))
			Else
				result = Windows.Forms.DialogResult.Yes
			End If

			Select Case result
			Case Windows.Forms.DialogResult.No
				Exit Sub
			Case Windows.Forms.DialogResult.Yes
				' An unsaved new record that is the only row gets the same unbind, new record and
				' rebind treatment as a deletion of the last row.
				If dsPaga.Tables("TABPAGA").Rows.Count = 1 And dsPaga.Tables("TABPAGA").Rows(0).RowState = DataRowState.Added Then
					bFlagRemoveAll = True
					NTSFormClearDataBinding(Me)
				End If

				' Restore works on the current position within the current filter of dcPaga.
				oClePaga.Ripristina(dcPaga.Position, dcPaga.Filter)

				If bFlagRemoveAll Then
					tlbNuovo_ItemClick(tlbNuovo, Nothing)
					NTSFormAddDataBinding(dcPaga, Me)
					bFlagRemoveAll = False
					edTb_codpaga.Enabled = True
				Else
					edTb_codpaga.Enabled = False
				End If
			End Select

		Catch ex As Exception
			If bFlagRemoveAll Then NTSFormAddDataBinding(dcPaga, Me)
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


	Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

		Dim i As Integer = 0
		Try

			' With the description focused, zoom searches payment records starting from the
			' current code; any other field gets the standard zoom.
			If CType(edTb_despaga, NTSTextBox).Focused Then

				Dim oZoom As New CLE__PATB
				ValidaLastControl()

				' Searching is refused while the record has unsaved changes, since moving away
				' would leave them pending.
				If oClePaga.RecordIsChanged Then
					oApp.MsgBoxErr(oApp.Tr(Me, 127791222149531250, "Salvare o ripristinare le modifiche prima di selezionare una nuova forma di pagamento"))
					Exit Sub
				End If

				NTSZOOM.strIn = CType(edTb_codpaga, NTSTextBox).Text
				NTSZOOM.ZoomStrIn("ZOOMTABPAGA", DittaCorrente, oZoom)

				' The form moves only when the zoom returns a different code; an unmatched code
				' leaves the position unchanged.
				If Not NTSZOOM.strIn = CType(edTb_codpaga, NTSTextBox).Text Then
					For i = 0 To dcPaga.List.Count - 1
						If CType(dcPaga.Item(i), DataRowView)("tb_codpaga").ToString = NTSZOOM.strIn Then
							dcPaga.Position = i
							Exit For
						End If
					Next
				End If

			Else
				NTSCallStandardZoom()
			End If

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub

	Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

		' Help sends an F1 keystroke with SendWait, so whatever has focus handles it.
		System.Windows.Forms.SendKeys.SendWait("{F1}")

	End Sub

	Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

		Try

			' Close raises FormClosing, which calls Salva again after this first call.
			If Not Salva() Then Exit Sub
			Me.Close()

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub


#End Region

End Class
