' Toolbar handlers for a print form that lists calls, spare parts, activities, contracts and
' serial numbers. The zoom button looks at which control has focus, opens the matching lookup, and
' writes the chosen code back into that editor. The print and preview buttons both go through
' Stampa with a different destination. Stampa checks the selection, loads the filters and options
' into oCleStaa, and then sets formulas on each report handle that ReportPEInit returns before
' running it. Every handler with a Try passes exceptions to GestError.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCSSTAA
	Inherits FRM__CHIL

	' *******************************************************************************
	' Evento ItemClick della toolbar
	' *******************************************************************************
	Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
		' The focused control is tested in a fixed order, and only the first match runs. So
		' lConto, lCoddest and lanciaZoomPrepag are set at most once per click.
		Dim lanciaZoomPrepag As Boolean
		Dim tbPdc As New DataTable
		Dim lCoddest As Integer
		Dim lConto As Integer
		Dim strQuery As String = ""
		Dim strCod As String = ""
		Dim ctlFocus As Control
		Dim oParPdc As CLE__PATB

		Try
			' If no control on the form supports a zoom, the click does nothing.
			ctlFocus = NTSFindControlForZoom()
			If ctlFocus Is Nothing Then Return
			' A new parameter object is created on each click, so no filter from an earlier zoom
			' carries over.
			oParPdc = New CLE__PATB

			' The seven organigram editors share one pattern: type "I", account 0, the ZOOMORGANIG
			' lookup, and a write-back only when the returned value differs. If the lookup returns
			' its input unchanged, the field is left as it was.
			If edOp_Opricc.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edOp_Opricc.Text, oParPdc)
				NTSZOOM.strIn = edOp_Opricc.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edOp_Opricc.Text Then
					edOp_Opricc.Text = NTSZOOM.strIn
				End If
			ElseIf edOp_Opinc.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edOp_Opinc.Text, oParPdc)
				NTSZOOM.strIn = edOp_Opinc.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edOp_Opinc.Text Then
					edOp_Opinc.Text = NTSZOOM.strIn
				End If
			ElseIf edOp_Opresp.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edOp_Opresp.Text, oParPdc)
				NTSZOOM.strIn = edOp_Opresp.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edOp_Opresp.Text Then
					edOp_Opresp.Text = NTSZOOM.strIn
				End If
			ElseIf edAp_Opinc.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edAp_Opinc.Text, oParPdc)
				NTSZOOM.strIn = edAp_Opinc.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edAp_Opinc.Text Then
					edAp_Opinc.Text = NTSZOOM.strIn
				End If
			ElseIf edAc_Opinc.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edAc_Opinc.Text, oParPdc)
				NTSZOOM.strIn = edAc_Opinc.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edAc_Opinc.Text Then
					edAc_Opinc.Text = NTSZOOM.strIn
				End If
			ElseIf edRl_Incarass.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edRl_Incarass.Text, oParPdc)
				NTSZOOM.strIn = edRl_Incarass.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edRl_Incarass.Text Then
					edRl_Incarass.Text = NTSZOOM.strIn
				End If
			ElseIf edNnc_Opabit.Focused Then
				oParPdc.strTipo = "I"
				oParPdc.lContoCF = 0
				SetFastZoom(edNnc_Opabit.Text, oParPdc)
				NTSZOOM.strIn = edNnc_Opabit.Text
				NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edNnc_Opabit.Text Then
					edNnc_Opabit.Text = NTSZOOM.strIn
				End If

			ElseIf edCoddest.Focused Then
				' The destination lookup is limited to the customer account typed in edConto.
				SetFastZoom(edCoddest.Text, oParPdc)
				NTSZOOM.strIn = edCoddest.Text
				oParPdc.lContoCF = NTSCInt(edConto.Text)
				NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edCoddest.Text Then
					edCoddest.Text = NTSZOOM.strIn
				End If

			ElseIf edOp_Idprepag.Focused Then

				' These reset to 0, so a lead that fails lookup still builds a prepaid query with
				' account 0 and destination 0.
				lConto = 0
				lCoddest = 0

				' When the lead editor is enabled, the lead supplies both the account and the
				' destination. Otherwise the customer account is used and the destination stays 0.
				' A zero lead or a zero customer stops with a message.
				If edCodlead.Enabled Then

					If NTSCInt(edCodlead.Text) = 0 Then
						oApp.MsgBoxErr(oApp.Tr(Me, 130155901500307420, "Indicare un Lead valido prima di passare alla selezione di un ID prepagato."))
						Return
					Else
						' ValCodiceDb fills tbPdc, and only its first row is read.
						If oMenu.ValCodiceDb(NTSCStr(edCodlead.Text), DittaCorrente, "LEADS", "N", "", tbPdc, "", "", "") Then
							lConto = NTSCInt(tbPdc.Rows(0).Item("LE_CONTO"))
							lCoddest = NTSCInt(tbPdc.Rows(0).Item("le_coddest"))
						End If
					End If

				Else
					If NTSCInt(edConto.Text) = 0 Then
						oApp.MsgBoxErr(oApp.Tr(Me, 130155902233465264, "Indicare un Cliente valido prima di passare alla selezione di un ID prepagato."))
						Return
					Else
						lConto = NTSCInt(edConto.Text)
					End If
				End If

				' This branch always passes False as the second argument. The Ap and Ac branches
				' pass lanciaZoomPrepag instead.
				strQuery = oCleStaa.GetQueryPrepag(DittaCorrente, False, lConto, lCoddest)
				oParPdc.strAlfpar = strQuery
				SetFastZoom(edOp_Idprepag.Text, oParPdc)
				NTSZOOM.strIn = edOp_Idprepag.Text
				NTSZOOM.ZoomStrIn("ZOOMTESTATEPREPAGATI", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edOp_Idprepag.Text Then
					edOp_Idprepag.Text = NTSZOOM.strIn
				End If

			ElseIf edAp_Idprepag.Focused Then
				' Unlike the Op branch, a missing lead shows no error here. Lead 0 sets the flag
				' True, and the query is built with account 0 and destination 0.
				lanciaZoomPrepag = False
				If NTSCInt(edCodlead.Text) = 0 Then
					lanciaZoomPrepag = True
				End If
				If Not lanciaZoomPrepag Then
					lConto = 0
					lCoddest = 0
					If oMenu.ValCodiceDb(NTSCStr(edCodlead.Text), DittaCorrente, "LEADS", "N", "", tbPdc, "", "", "") Then
						lConto = NTSCInt(tbPdc.Rows(0).Item("LE_CONTO"))
						lCoddest = NTSCInt(tbPdc.Rows(0).Item("le_coddest"))
					End If
				End If

				strQuery = oCleStaa.GetQueryPrepag(DittaCorrente, lanciaZoomPrepag, lConto, lCoddest)
				oParPdc.strAlfpar = strQuery
				SetFastZoom(edAp_Idprepag.Text, oParPdc)
				NTSZOOM.strIn = edAp_Idprepag.Text
				NTSZOOM.ZoomStrIn("ZOOMTESTATEPREPAGATI", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edAp_Idprepag.Text Then
					edAp_Idprepag.Text = NTSZOOM.strIn
				End If

			ElseIf edAc_Idprepag.Focused Then
				' Same logic as the edAp_Idprepag branch, applied to edAc_Idprepag.
				lanciaZoomPrepag = False
				If NTSCInt(edCodlead.Text) = 0 Then
					lanciaZoomPrepag = True
				End If
				If Not lanciaZoomPrepag Then
					lConto = 0
					lCoddest = 0
					If oMenu.ValCodiceDb(NTSCStr(edCodlead.Text), DittaCorrente, "LEADS", "N", "", tbPdc, "", "", "") Then
						lConto = NTSCInt(tbPdc.Rows(0).Item("LE_CONTO"))
						lCoddest = NTSCInt(tbPdc.Rows(0).Item("le_coddest"))
					End If
				End If

				strQuery = oCleStaa.GetQueryPrepag(DittaCorrente, lanciaZoomPrepag, lConto, lCoddest)
				oParPdc.strAlfpar = strQuery
				SetFastZoom(edAc_Idprepag.Text, oParPdc)
				NTSZOOM.strIn = edAc_Idprepag.Text
				NTSZOOM.ZoomStrIn("ZOOMTESTATEPREPAGATI", DittaCorrente, oParPdc)
				If NTSZOOM.strIn <> edAc_Idprepag.Text Then
					edAc_Idprepag.Text = NTSZOOM.strIn
				End If

			ElseIf edOp_Matric1.Focused Then
				' The serial-number lookup is filtered by the article in edOp_Codart. It is also
				' filtered by the account of the lead, unless the lead text is exactly "0".
				oParPdc.strCodart = edOp_Codart.Text

				oParPdc.lContoCF = 0
				If edCodlead.Text <> "0" Then
					oParPdc.lContoCF = oCleStaa.CercaContoDaLead(DittaCorrente, NTSCInt(edCodlead.Text))
				End If
				' "1=1" gives a valid base condition, so the article filter can be appended with
				' AND. For example, article ABC gives "1=1 AND rl_codart = " followed by
				' CStrSQL("ABC").
				oParPdc.strCodPdc = "1=1"
				If edOp_Codart.Text <> "" Then
					oParPdc.strCodPdc = oParPdc.strCodPdc & " AND rl_codart = " & CStrSQL(edOp_Codart.Text)
				End If

				' This lookup returns its result as a DataSet in oParPdc.oParam rather than in
				' strIn. Nothing means no result, and the method returns.
				NTSZOOM.ZoomStrIn("ZOOMMATRICOLE", "", oParPdc)
				Dim oDSZOOM As DataSet = DirectCast(oParPdc.oParam, DataSet)
				If oDSZOOM Is Nothing Then
					Return
				End If

				' Rows flagged xx_seleziona = 'S' are sorted by rl_codart. Only the first one
				' fills both the article and the serial number.
				Dim rowSel() As DataRow = oDSZOOM.Tables("NNMATRICS").Select("xx_seleziona = 'S'", "rl_codart")
				If rowSel.Length > 0 Then
					edOp_Codart.Text = NTSCStr(rowSel(0)("rl_codart"))
					edOp_Matric1.Text = NTSCStr(rowSel(0)("rl_matric"))
				End If

			ElseIf grFiltri1.ContainsFocus Then

				' A filter row whose name is "." opens no lookup.
				If NTSCStr(grvFiltri1.NTSGetCurrentDataRow("xx_nome")) = "." Then
					Return
				End If
				' The focused column decides whether the "from" value or the "to" value seeds the
				' table lookup for that filter name.
				If grvFiltri1.FocusedColumn.Name = "xx_valoreda" Then
					strCod = NTSCStr(grvFiltri1.NTSGetCurrentDataRow("xx_valoreda"))
					ApriZoomTabella(strCod, NTSCStr(grvFiltri1.NTSGetCurrentDataRow("xx_nome")))
				Else
					strCod = NTSCStr(grvFiltri1.NTSGetCurrentDataRow("xx_valorea"))
					ApriZoomTabella(strCod, NTSCStr(grvFiltri1.NTSGetCurrentDataRow("xx_nome")))
				End If
			Else
				' Any other control falls back to the standard zoom.
				NTSCallStandardZoom()
			End If

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
		Try
			' The tlbStampa button passes destination 1 to Stampa.
			Stampa(1)

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub


	Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
		Try
			' The tlbStampaVideo button passes destination 0.
			Stampa(0)
		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
		Try
			ReportSuGriglia()
		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			' The Finally block resets the cursor and status text even when ReportSuGriglia
			' throws.
			Me.Cursor = Cursors.Default
			lbStatus.Text = oApp.Tr(Me, 128498073391304728, "Pronto.")
		End Try
	End Sub

	Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
		' Help is reached by sending an F1 keystroke rather than by calling a help API.
		SendKeys.Send("{F1}")
	End Sub

	Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
		Me.Close()
	End Sub

	Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
		oMenu.ReportImposta(Me)
	End Sub

	Public Overridable Sub Stampa(ByVal nDestin As Integer)
		' The order matters here. The selection is validated, oCleStaa is fully loaded, data
		' existence is checked, and only then are the reports initialised and run.
		Dim nCont As Integer
		Dim arrCodici As Object
		Dim nRes As Integer = 0
		Dim sReport As String
		Dim sSelezione As String = ""
		Dim strReportId As String, strReportSel As String
		Dim sErrore As String

		Try
			' This commits the value being edited in the last control, so the checks below read
			' what the user just typed.
			ValidaLastControl()

			' If either check returns False, printing stops here.
			If Not CheckSelection() Then
				Return
			End If
			If Not CheckSelectionAnaextmemo() Then
				Return
			End If

			' All thirteen print-type options are passed, plus the lead-filter flag.
			oCleStaa.RiempiTTSUBQCRM(opTipoStampa0.Checked, opTipoStampa1.Checked, opTipoStampa2.Checked, opTipoStampa3.Checked,
									 opTipoStampa4.Checked, opTipoStampa5.Checked, opTipoStampa6.Checked, opTipoStampa7.Checked, opTipoStampa8.Checked, opTipoStampa9.Checked, opTipoStampa10.Checked, opTipoStampa11.Checked, opTipoStampa12.Checked, ckSelFiltriLeads.Checked)

			oCleStaa.strGraaWhere = ComponiWhere()
			oCleStaa.strGraaWhereNnricambi = ComponiWhereNnricambi()
			' Each checked option overwrites the value in turn, so the highest checked index wins.
			' If none is checked, nGraaTipoStampa keeps its previous value.
			If opTipoStampa0.Checked Then oCleStaa.nGraaTipoStampa = 0
			If opTipoStampa1.Checked Then oCleStaa.nGraaTipoStampa = 1
			If opTipoStampa2.Checked Then oCleStaa.nGraaTipoStampa = 2
			If opTipoStampa3.Checked Then oCleStaa.nGraaTipoStampa = 3
			If opTipoStampa4.Checked Then oCleStaa.nGraaTipoStampa = 4
			If opTipoStampa5.Checked Then oCleStaa.nGraaTipoStampa = 5
			If opTipoStampa6.Checked Then oCleStaa.nGraaTipoStampa = 6
			If opTipoStampa7.Checked Then oCleStaa.nGraaTipoStampa = 7
			If opTipoStampa8.Checked Then oCleStaa.nGraaTipoStampa = 8
			If opTipoStampa9.Checked Then oCleStaa.nGraaTipoStampa = 9
			If opTipoStampa10.Checked Then oCleStaa.nGraaTipoStampa = 10
			If opTipoStampa11.Checked Then oCleStaa.nGraaTipoStampa = 11
			If opTipoStampa12.Checked Then oCleStaa.nGraaTipoStampa = 12

			oCleStaa.strGraaTitolo = edTitolo.Text
			oCleStaa.strGraaData = edData.Text

			' The destination flag is True only for print type 10 with ckCoddest ticked. Every
			' other combination leaves it False.
			oCleStaa.bGraaCoddest = False

			If opTipoStampa10.Checked And ckCoddest.Checked Then
				oCleStaa.bGraaCoddest = True
			Else
				oCleStaa.bGraaCoddest = False
			End If

			' This runs only after every oCleStaa setting above has been assigned.
			If Not CheckEsistenzaDati() Then
				Return
			End If

			' Reperisce il report standard
			strReportSel = SelReports()
			strReportId = SelReport()

			' BSCSGCHI is used only for print type 0 with its checkbox ticked. Every other case
			' uses BSCSSTAA.
			If opTipoStampa0.Checked And ckReportBSCSGCHI.Checked Then
				sReport = "BSCSGCHI"
			Else
				sReport = "BSCSSTAA"
			End If

			sSelezione = ComponiFormula()

			' ReportPEInit returns a two-dimensional array of report entries, or Nothing, in which
			' case printing stops.
			arrCodici = oMenu.ReportPEInit(oApp.Ditta, Me, sReport, strReportSel, " ", 0, nDestin, strReportId, False, "Stampa Chiamate/Ricambi/Attività da svolgere/Attività eseguite/Contratti/Matricole", False)
			If arrCodici Is Nothing Then
				Return
			End If
			' Columns start at index 1. In each column, row 0 holds the report handle and row 2
			' holds the base selection formula, which is merged with sSelezione. For example, an
			' upper bound of 2 processes columns 1 and 2.
			For nCont = 1 To UBound(CType(arrCodici, Array), 2)
				nRes = oMenu.PESetSelectionFormula(NTSCInt(CType(arrCodici, Array).GetValue(0, nCont)), CrpeResolveFormula(Me, CType(CType(arrCodici, Array).GetValue(2, nCont), String), sSelezione))
				nRes = oMenu.PESetFormula(NTSCInt(CType(arrCodici, Array).GetValue(0, nCont)), "TITOLO_STAMPA", ConvStrRpt(edTitolo.Text))
				nRes = oMenu.PESetFormula(NTSCInt(CType(arrCodici, Array).GetValue(0, nCont)), "DATA_STAMPA", ConvStrRpt(edData.Text))
				' The operator formula is the user's name prefixed with "Operatore: ", for example
				' "Operatore: " followed by the value of oApp.User.Nome.
				nRes = oMenu.PESetFormula(NTSCInt(CType(arrCodici, Array).GetValue(0, nCont)), "OPNOME", ConvStrRpt("Operatore: " & oApp.User.Nome))
				' Each report is run right after its own formulas are set, inside the same loop
				' pass.
				nRes = oMenu.ReportPEVai(NTSCInt(CType(arrCodici, Array).GetValue(0, nCont)))
			Next
		Catch ex As Exception
			sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			' The cursor and status text are restored whether printing finished, stopped early or
			' failed.
			Me.Cursor = Cursors.Default
			lbStatus.Text = oApp.Tr(Me, 128735523664038000, "Pronto.")
		End Try
	End Sub

End Class
