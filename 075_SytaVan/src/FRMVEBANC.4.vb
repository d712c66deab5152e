' Maintains one company's bank table. LeggiDatiDitta picks the company, has oCleBanc load its
' banks into dsBanc, and binds them to dcBanc; the toolbar handlers then move through, add,
' delete, revert, look up and print those rows. The handlers that leave the current record
' (moving, adding, printing, exiting, changing company, opening a sub-form) first call Salva,
' which resolves pending edits and returns False to stop the action. DittaCorrente, dsBanc, dcBanc
' and oCleBanc are shared by every method, so LeggiDatiDitta must run before the rest.
' ColoraCampoAbiCab recolours the ABI and CAB fields after record changes.
#Region "Imports"
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
#End Region

Partial Public Class FRMVEBANC
	Inherits FRM__CHIL

#Region "DataMember"
#End Region

#Region "Procedure Generali"
	''' <summary>
	''' CambioDitta returns the chosen company and fills the two module flags by reference; an empty
	''' company closes the form instead of loading data.
	''' </summary>
	Public Overridable Sub LeggiDatiDitta()
		Dim bModCG As Boolean = False
		Dim bModExtCGE As Boolean = False
		Try
			DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNVEBANC", "", _
					 Moduli, _
					 ModuliExt, _
					 ModuliSup, _
					 ModuliSupExt, _
					 ModuliPtn, _
					 ModuliPtnExt, bModCG, bModExtCGE)
			If DittaCorrente = "" Then
				Me.Close()
				Exit Sub
			End If
			' The change-company button is shown only when both flags come back True.
			If Not bModCG Or Not bModExtCGE Then
				tlbCambioDitta.Visible = False
			Else
				GctlSetVisEnab(tlbCambioDitta, True)
			End If
			oCleBanc.strDittaCorrente = DittaCorrente            'setto la nuova ditta corrente)

			' The masks keep a single bit of the module values, e.g. 5 And 1 = 1 but 4 And 1 = 0,
			' and 1030 And 1024 = 1024.
			oCleBanc.bModCG = (oMenu.ModuliDittaDitt(DittaCorrente) And 1)
			oCleBanc.bModExtCGE = (oMenu.ModuliExtDittaDitt(DittaCorrente) And 1024)

			Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)
			'imposto il tab
			tsBanc.SelectedTabPageIndex = 0

			' If the bank table cannot be opened, the form closes rather than showing an unbound
			' screen.
			If Not oCleBanc.Apri(DittaCorrente, dsBanc) Then
				Me.Close()
				Exit Sub
			End If
			dcBanc.DataSource = dsBanc.Tables("TABBANC")
			' AcceptChanges marks every loaded row Unchanged, so the RowState tests in the delete
			' and revert handlers see them as stored records, not Added ones.
			dsBanc.AcceptChanges()

			' The bank code is editable only while a new record is being entered; existing records
			' keep it locked.
			If dsBanc.Tables("TABBANC").Rows.Count > 0 Then
				edTb_codbanc.Enabled = False
			End If
			Bindcontrols()


			' With no banks yet, a new record is started at once; Salva finds nothing changed here
			' and lets it through.
			If dsBanc.Tables("TABBANC").Rows.Count = 0 Then
				tlbNuovo_ItemClick(tlbNuovo, Nothing)
			End If
			dcBanc.ResetBindings(False)
			dcBanc.MoveFirst()
		Catch ex As Exception
			Dim strMsgErr As String = ""
			strMsgErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub
	''' <summary>
	''' Returns True when nothing changed, the user saved, or the user discarded the edits; returns
	''' False on cancel, failed output checks or a failed save. After an exception the implicit
	''' return value stays False, so callers also stop then.
	''' </summary>
	Public Overridable Function Salva() As Boolean
		Try
			Dim nMyRes As System.Windows.Forms.DialogResult
			' Runs before RecordIsChanged is read, so the check reflects the state after the last
			' control is validated.
			ValidaLastControl()
			If oCleBanc.RecordIsChanged Then
				If Not GctlControllaOutNotEqual() Then
					Salva = False
					Exit Function
				End If
				nMyRes = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128171550313281250, "Salvare le modifiche apportate alla Banca?"))
				If nMyRes = System.Windows.Forms.DialogResult.Cancel Then
					Salva = False
					Exit Function
				End If
				If nMyRes = System.Windows.Forms.DialogResult.Yes Then
					If Not oCleBanc.Salva(False) Then
						Salva = False
						Exit Function
					End If
					If dsBanc.Tables("TABBANC").Rows.Count > 0 Then
						edTb_codbanc.Enabled = False
					End If
				End If
				' Passing Nothing as sender makes the revert handler skip its own confirmation.
				If nMyRes = System.Windows.Forms.DialogResult.No Then
					tlbRipristina_ItemClick(Nothing, Nothing)
				End If
			End If
			Salva = True
		Catch ex As Exception
			Dim strMsgErr As String = ""
			strMsgErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Function
	''' <summary>
	''' nDestin is passed straight to the report engine; the print button passes 1 and the preview
	''' button passes 0. The selection formula limits the report to DittaCorrente's rows.
	''' </summary>
	Public Overridable Sub Stampa(ByVal nDestin As Integer)
		Dim nIndice As Integer = 0
		Dim strSelForm As String = ""
		Try
			strSelForm = "{tabbanc.codditt} = " & CStrSQL(DittaCorrente)
			Dim vetInit As Object = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBANC", "Reports1", " ", 0, nDestin, "BSVEBANC.RPT", False, "Banche")
			If vetInit Is Nothing Then Exit Sub
			' vetInit is a two-dimensional array read by column from 1 up; row 0 holds the report
			' handle and row 2 the formula text given to CrpeResolveFormula.
			For z As Integer = 1 To UBound(vetInit, 2)
				nIndice = oMenu.PESetSelectionFormula(NTSCInt(vetInit.GetValue(0, z)), CrpeResolveFormula(Me, vetInit.GetValue(2, z), strSelForm))
				nIndice = oMenu.ReportPEVai(NTSCInt(vetInit.GetValue(0, z)))
			Next z
		Catch ex As Exception
			Dim strMsgErr As String = ""
			strMsgErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub
#End Region

#Region "Tool Bar"
	''' <summary>
	''' Each navigation button resolves pending edits first, then moves and recolours the ABI/CAB
	''' fields for the newly shown bank.
	''' </summary>
	Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			dcBanc.MoveFirst()
			ColoraCampoAbiCab()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			dcBanc.MovePrevious()
			ColoraCampoAbiCab()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub

	Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			dcBanc.MoveNext()
			ColoraCampoAbiCab()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub

	Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			dcBanc.MoveLast()
			ColoraCampoAbiCab()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	''' <summary>
	''' After oCleBanc.Nuovo the form moves to the last row and unlocks the code field so the new
	''' key can be typed; default values are applied afterwards.
	''' </summary>
	Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			oCleBanc.Nuovo()
			dcBanc.MoveLast()
			edTb_codbanc.Enabled = True
			edTb_codbanc.Focus()
			GctlApplicaDefaultValue(False)
			ColoraCampoAbiCab()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
		Try
			Call Salva()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
		Dim bCancFatto As Boolean = False
		Dim strMessaggio As String = ""
		Try
			' Rows still in Added state skip the pre-delete test, since they have not been saved;
			' any other row must pass TestPreCancella, whose message is shown on refusal.
			If oCleBanc.dsShared.Tables("TABBANC").Rows(dcBanc.Position).RowState <> DataRowState.Added Then
				If Not oCleBanc.TestPreCancella(NTSCInt(edTb_codbanc.Text), strMessaggio) Then
					oApp.MsgBoxInfo(strMessaggio)
					Exit Sub
				End If
			End If
			Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128171550430781250, "Cancellare la Banca?"))
				Case System.Windows.Forms.DialogResult.No
					Exit Sub
				Case System.Windows.Forms.DialogResult.Yes
					' When the last row is deleted, bindings are detached first, a fresh record is
					' created, and the bindings are reattached.
					If dsBanc.Tables("TABBANC").Rows.Count = 1 Then
						bCancFatto = True
						NTSFormClearDataBinding(Me)
					End If
					dcBanc.RemoveAt(dcBanc.Position)
					' Salva(True) is called here without the confirmation prompt used by the
					' form's own Salva.
					oCleBanc.Salva(True)
					If bCancFatto Then
						tlbNuovo_ItemClick(tlbNuovo, Nothing)
						NTSFormAddDataBinding(dcBanc, Me)
						bCancFatto = False
						edTb_codbanc.Enabled = True
					Else
						edTb_codbanc.Enabled = False
					End If
					ColoraCampoAbiCab()
					Exit Sub
			End Select
			' Reached only if the dialog returns neither Yes nor No.
			ColoraCampoAbiCab()

		Catch ex As Exception
			' Reattaches the bindings if the failure happened after they were cleared.
			If bCancFatto Then
				NTSFormAddDataBinding(dcBanc, Me)
			End If
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
		Dim bRepaintFatto As Boolean = False
		Try
			Dim nMyRes As System.Windows.Forms.DialogResult
			' A Nothing sender marks an internal call from Salva, so the prompt is skipped and Yes
			' is assumed.
			If Not IsNothing(sender) Then
				nMyRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128171550517812500, "Ripristinare le modifiche apportate alla Banca?"))
			Else
				nMyRes = System.Windows.Forms.DialogResult.Yes
			End If

			Select Case nMyRes
				Case System.Windows.Forms.DialogResult.No
					Exit Sub
				Case System.Windows.Forms.DialogResult.Yes
					' When the only row is an unsaved new one, the same detach, new record and
					' rebind sequence as in delete is used around the revert.
					If dsBanc.Tables("TABBANC").Rows.Count = 1 And dsBanc.Tables("TABBANC").Rows(0).RowState = DataRowState.Added Then
						bRepaintFatto = True
						NTSFormClearDataBinding(Me)
					End If
					oCleBanc.Ripristina(dcBanc.Position, dcBanc.Filter)
					If bRepaintFatto Then
						tlbNuovo_ItemClick(tlbNuovo, Nothing)
						NTSFormAddDataBinding(dcBanc, Me)
						bRepaintFatto = False
						edTb_codbanc.Enabled = True
					Else
						edTb_codbanc.Enabled = False
					End If
			End Select
			ColoraCampoAbiCab()
		Catch ex As Exception
			If bRepaintFatto Then
				NTSFormAddDataBinding(dcBanc, Me)
			End If
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	''' <summary>
	''' What the zoom does depends on the focused field: the description looks up banks, the account
	''' field looks up accounts, CAB looks up branches, and anything else falls back to the standard
	''' zoom.
	''' </summary>
	Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
		Dim oParamPaten As New CLE__PATB
		Dim oTpCtrl As Control
		Dim lPos As Integer

		oTpCtrl = NTSFindControlForZoom()
		Try
			If edTb_desbanc.Focused Then
				ValidaLastControl()
				' Jumping to another bank is refused while the current one has unsaved edits.
				If oCleBanc.RecordIsChanged Then
					oApp.MsgBoxErr(oApp.Tr(Me, 128777131353619988, "Salvare o Ripristinare le modifiche apportate alla Banca prima di selezionarne una nuova."))
					Exit Sub
				End If
				NTSZOOM.strIn = edTb_codbanc.Text
				NTSZOOM.ZoomStrIn("ZOOMTABBANC", DittaCorrente, oParamPaten)
				If NTSZOOM.strIn <> edTb_codbanc.Text Then
					' Scans the bound list for the first row whose tb_codbanc equals the chosen
					' code; if none matches, the position is unchanged.
					For lPos = 0 To dcBanc.List.Count - 1
						If DirectCast(dcBanc(lPos), DataRowView)("tb_codbanc").ToString = NTSZOOM.strIn Then
							dcBanc.Position = lPos
							Exit For
						End If
					Next
				End If
			ElseIf edTb_conbanc.Focused Then
				Call SetFastZoom(edTb_conbanc.Text, oParamPaten)
				oParamPaten.bTipoProposto = False
				NTSZOOM.strIn = edTb_conbanc.Text
				NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPaten)
				If NTSZOOM.strIn <> edTb_conbanc.Text Then
					edTb_conbanc.NTSTextDB = NTSZOOM.strIn
				End If
			ElseIf edTb_cab.Focused Then
				Call SetFastZoom(edTb_cab.Text, oParamPaten)
				' The ABI text is passed along so the CAB lookup is filtered by it. strIn is
				' cleared first, so an empty result means nothing was picked.
				oParamPaten.strDescr = edTb_abi.Text
				NTSZOOM.strIn = ""
				NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oParamPaten)
				If NTSZOOM.strIn <> "" AndAlso NTSZOOM.strIn <> edTb_cab.Text Then
					edTb_cab.NTSTextDB = NTSZOOM.strIn
				End If
			Else
				NTSCallStandardZoom()
			End If



		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub

	Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
		oMenu.ReportImposta(Me)
	End Sub

	Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			Stampa(1)
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try

	End Sub

	Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			Stampa(0)
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
		' Help is opened by sending F1 to the form.
		SendKeys.SendWait("{F1}")
	End Sub

	Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
		Try
			If Not Salva() Then
				Exit Sub
			End If
			Me.Close()
		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
		Try
			' LeggiDatiDitta may close the form if no company is chosen.
			If Not Salva() Then
				Exit Sub
			End If

			LeggiDatiDitta()

		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	''' <summary>
	''' A field turns Salmon when its code is nonzero and the lookup returns no row or a check flag
	''' of 1; a code that NTSCInt reads as 0 leaves the field transparent.
	''' </summary>
	Public Overridable Sub ColoraCampoAbiCab()
		'ColoraCampoAbiCab

		Dim dtTabella As New DataTable
		Dim strTmp As String
		Try
			If NTSCInt(edTb_abi.Text) = 0 Then
				edTb_abi.BackColor = Color.Transparent
			Else
				strTmp = ""
				Call oMenu.ValCodiceDb(edTb_abi.Text, _
						 DittaCorrente, _
						 "ABI", "N", strTmp, dtTabella, "", "", "")
				If dtTabella.Rows.Count = 0 OrElse NTSCInt(dtTabella.Rows(0)("abiabichk")) = 1 Then
					edTb_abi.BackColor = Color.Salmon
				Else
					edTb_abi.BackColor = Color.Transparent
				End If
			End If

			If NTSCInt(edTb_cab.Text) = 0 Then
				edTb_cab.BackColor = Color.Transparent
			Else
				strTmp = ""
				' The CAB lookup passes the ABI text as an extra key, so the same CAB is checked
				' under the current ABI.
				Call oMenu.ValCodiceDb(edTb_cab.Text, _
						 DittaCorrente, "CAB", "N", strTmp, dtTabella, edTb_abi.Text, "", "")
				If dtTabella.Rows.Count = 0 OrElse NTSCInt(dtTabella.Rows(0)("abcabichk")) = 1 Then
					edTb_cab.BackColor = Color.Salmon
				Else
					edTb_cab.BackColor = Color.Transparent
				End If
			End If

		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try


	End Sub

	''' <summary>
	''' Saves, copies the current bank code into oCleBanc, and opens the conditions form modally on
	''' the same entity. Finally disposes that form even when Init fails and Exit Sub is taken.
	''' </summary>
	Public Overridable Sub tlbCondizioni_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCondizioni.ItemClick
		Dim frmTecoba As FRMTECOBA = Nothing
		Try
			If Not Salva() Then
				Exit Sub
			End If

			oCleBanc.lCodBanc = NTSCInt(edTb_codbanc.Text)
			frmTecoba = NTSNewFormModal("FRMTECOBA")
			If Not frmTecoba.Init(oMenu, , DittaCorrente) Then
				Exit Sub
			End If
			frmTecoba.InitEntity(oCleBanc)
			frmTecoba.ShowDialog(Me)

		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		Finally
			If Not frmTecoba Is Nothing Then
				frmTecoba.Dispose()
			End If
			frmTecoba = Nothing
		End Try
	End Sub

	''' <summary>
	''' Same pattern as the conditions button, with the rates form.
	''' </summary>
	Public Overridable Sub tlbTassi_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTassi.ItemClick
		Dim frmTetass As FRMTETASS = Nothing
		Try
			If Not Salva() Then
				Exit Sub
			End If

			oCleBanc.lCodBanc = NTSCInt(edTb_codbanc.Text)
			frmTetass = NTSNewFormModal("FRMTETASS")
			If Not frmTetass.Init(oMenu, , DittaCorrente) Then
				Exit Sub
			End If

			frmTetass.InitEntity(oCleBanc)
			frmTetass.ShowDialog(Me)

		Catch ex As Exception
			Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		Finally
			If Not frmTetass Is Nothing Then
				frmTetass.Dispose()
			End If
			frmTetass = Nothing
		End Try
	End Sub
#End Region


End Class
