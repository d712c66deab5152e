' Runs the document form's close, keyboard, drag-and-drop, autocomplete and header-field events,
' keeping the on-screen controls in step with the oCleBoll entity and the TESTA and CORPO tables
' of dsBoll. Closing saves user settings through oMenu.SaveSettingBus, then saves or restores any
' open document, which can cancel the close, then releases the entity's handlers and document
' lock. A drop splits a pipe-separated text payload into rows and passes each row to
' oCleBoll.EvadiRigaOrdineDkkons after checking the first row against the document type and
' account. Changing the type, year or series sets edNumDoc back to "0" and clears dttOpens unless
' bNoResetDttOpens is set.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
	Inherits FRM__CHIL

	'flag che mi dice se potermi chiamare durante il caricamento del documento

	'Gestione del doppio tasto F8 che su alcuni PC non funziona con la sola inscrittura all'interno del'evento avvengo quando prema , rilasci e poi prema di nuovo 

	Public Overridable Sub FRMVEBOLL_T_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' The order matters: the ordering setting is saved first, then the open document is saved
		' or restored, and only after that are the PM ids reset and the lock released. A cancelled
		' save exits early, so the lock is kept while the form stays open.
		Try
			' SALVO SETTING RECENTI
			oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "RecordOrdinaModo", NTSCStr(oCleBoll.nOrdrig), " ", "NS.", "...", "...")
			' The save and restore step runs only while tsBoll is visible. If tlbSalva is enabled,
			' the document is saved with Salva(-1, True); otherwise RipristinaDocumento is called.
			' A False result from either sets e.Cancel.
			If tsBoll.Visible = True Then
				If tlbSalva.Enabled Then
					If Salva(-1, True) = False Then
						e.Cancel = True
						Exit Sub
					End If
				Else
					If Not RipristinaDocumento() Then
						e.Cancel = True
						Exit Sub
					End If
				End If
			End If

			' When the year field reads "1900", none of the last type, year, series or toolbar
			' toggles are written.
			If edAnnoDoc.Text <> "1900" Then
				oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastTipoDoc", cbTipoDoc.SelectedValue.ToString, " ", "NS.", "...", "...")
				oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastAnnoDoc", edAnnoDoc.Text, " ", "NS.", "...", "...")
				oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastSerieDoc", edSerieDoc.Text, " ", "NS.", "...", "...")

				' A checked toggle is stored as "-1" and an unchecked one as "0".
				oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "ReportStampaEtiFin", NTSCStr(IIf(tlbStampaEtichetteFinale.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
				oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "ReportStampaEtiSov", NTSCStr(IIf(tlbStampaEtichetteSovrac.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
				oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "Salvanuovo", NTSCStr(IIf(tlbSalvanuovo.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
				oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "RiapriDopoSalva", NTSCStr(IIf(tlbRiapriDopoSalva.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
			End If

			' CHIUDO EVENTUALE PM
			If oCleBoll.bModPM Then
				' The TTPROESEC and TTTASKS instance ids held by oCleBoll are reset only when
				' bModPM is set.
				oMenu.ResetTblInstId("TTPROESEC", False, oCleBoll.lIIttproesebappo)
				oMenu.ResetTblInstId("TTTASKS", False, oCleBoll.lIItttasks)
			End If

			oCleBoll.RemoveHandlerEntity()

			oCleBoll.DocumentLockRemove()

			' The production load runs last, after the lock has been removed.
			If bCreaCarProd Then
				CreaCaricoProduzione()
			End If

		Catch ex As Exception
			Dim sErrore As String
			' An exception anywhere above is logged by GestError and leaves e.Cancel unchanged, so
			' the form still closes.
			sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Cancel the injection of the key F8 that unvalidate the current row (on some computer doesn't work well. Maybe depends on the drivers)
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub FRMVEBOLL_T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim nValPre As Decimal = Nothing

		Try
			Dim nDiff As TimeSpan

			Dim DatTimeNowDtLastCellKeyPres As DateTime = DateTime.Now

			' nDiff is the time since the previous KeyDown on the form. Any key, not only F8,
			' updates dtLastCellKeyPress.
			nDiff = DatTimeNowDtLastCellKeyPres.Subtract(dtLastCellKeyPress)

			' A key that comes less than 50 ms after the previous one clears the F8 shortcut of
			' tlbRipristina for that press; a slower key puts it back. For example, presses at 0
			' ms and 30 ms give 30 < 50, so the shortcut is removed.
			If NTSCDec(nDiff.TotalMilliseconds) < 50 Then
				tlbRipristina.ItemShortcut = Nothing
			Else
				tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.F8)
			End If

			dtLastCellKeyPress = DateTime.Now

			' Evento innescato quando si preme Maiuscolo+Q in un qualsiasi punto del DOCUMENTO, avviene lo scorporo...
			If ((e.KeyCode = Keys.Q) And e.Shift = True And e.Alt = False And e.Control = False) And Not grvRighe.NTSGetCurrentDataRow() Is Nothing And grvRighe.FocusedColumn.Name = "ec_prezzo" _
		 And Me.ec_prezzo.Enabled = True Then
				e.Handled = True
				If oCleBoll.ScorporaPrezzo(grvRighe.NTSGetCurrentDataRow()) Then
					e.SuppressKeyPress = True ' Blocca il click elaborato da Barman
					grvRighe.NTSMoveNextColunn()
				End If
			End If
		Catch ex As Exception
			Dim sErrore As String
			sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub

	''' <summary>
	''' Handle -of the DragEvent)
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub FRMVEBOLL_T_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
		Dim strVal As String = ""
		Dim aStr() As String = Nothing
		Dim aStr1() As String = Nothing
		Dim i As Int32 = 0

		Try
			Try
				' The payload looks like "BNDKKONS:Ordini|K;conto;a;b;c;d;e|...". Element 0 must
				' match that header exactly, or nothing happens.
				strVal = NTSCStr(e.Data.GetData(DataFormats.Text))

				If strVal.Trim = "" Then
					Exit Sub
				End If

				aStr = strVal.Split(New [Char]() {"|"c})

				If aStr(0) <> "BNDKKONS:Ordini" Then
					Exit Sub
				End If

				' The Finally block restores the cursor on every exit, including the Exit Sub
				' calls inside the loop.
				Me.Cursor = Cursors.WaitCursor

				' The kind, document-type and account checks run only for i = 1; later rows are
				' processed on the strength of the first row's checks. Fields 2 to 6 of each row
				' go to EvadiRigaOrdineDkkons after conversion to integer, string, integer,
				' integer and decimal.
				For i = 1 To aStr.Length - 1
					aStr1 = aStr(i).Split(New [Char]() {";"c})
					If i = 1 Then
						' Each kind code accepts only certain document types: R needs A, B, C, F
						' or S; O needs M or L; H needs T; X needs B or Z. Any other code skips
						' the type check.
						Select Case aStr1(0)
							Case "R" 'impegni cliente
								If Not (cbTipoDoc.SelectedValue = "A" Or cbTipoDoc.SelectedValue = "B" Or cbTipoDoc.SelectedValue = "C" Or cbTipoDoc.SelectedValue = "F" Or cbTipoDoc.SelectedValue = "S") Then
									oApp.MsgBoxErr(oApp.Tr(Me, 129684164561060173, "Per evadere degli 'Impegni cliente' è necessario che il tipo documento sia 'DDT emesso o Fattura immediata emessa o Corrispettivo o Ric.Fiscale Emessa o Fatt.Ric.Fisc. Emessa'"))
									Exit Sub
								End If
							Case "O" 'ordine fornitore
								If Not (cbTipoDoc.SelectedValue = "M" Or cbTipoDoc.SelectedValue = "L") Then
									oApp.MsgBoxErr(oApp.Tr(Me, 129684148420877812, "Per evadere degli 'Ordini fornitore' è necessario che il tipo documento sia 'DDT ricevuto o Fattura immediata ricevuta'"))
									Exit Sub
								End If
							Case "H" 'ordine di produzione
								If Not (cbTipoDoc.SelectedValue = "T") Then
									oApp.MsgBoxErr(oApp.Tr(Me, 129684147930936943, "Per evadere degli 'Ordini di produzione' è necessario che il tipo documento sia 'Carico da produzione'"))
									Exit Sub
								End If
							Case "X" 'imp trasferimento
								If Not (cbTipoDoc.SelectedValue = "B" Or cbTipoDoc.SelectedValue = "Z") Then
									oApp.MsgBoxErr(oApp.Tr(Me, 129684157440145655, "Per evadere degli 'Impegni di trasferimento' è necessario che il tipo documento sia 'DDT emesso o Bolla di movim. interna'"))
									Exit Sub
								End If
						End Select

						' When pnCorpo is visible, a document is open and its TESTA et_conto must
						' equal field 1. Otherwise a new document is started and its account is
						' set from field 1.
						If pnCorpo.Visible = True Then
							If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_conto")) <> NTSCInt(aStr1(1)) Then
								oApp.MsgBoxErr(oApp.Tr(Me, 129684160866751675, "L'intestatario del documento e' diverso da quello delle righe da evadere"))
								Exit Sub
							End If
						Else ' nuovo documento
							tlbNuovo_ItemClick(tlbNuovo, Nothing)
							dsBoll.Tables("TESTA").Rows(0).Item("et_conto") = NTSCInt(aStr1(1))
						End If

						' The grid gets focus on ec_codart only when the header passes OkTestata.
						' The rows are processed either way.
						If oCleBoll.OkTestata Then
							tsBoll.SelectedTabPageIndex = 1
							grRighe.Focus()
							Me.grvRighe.FocusedColumn = ec_codart
						End If

					End If

					' Ok elaboro le righe...
					oCleBoll.EvadiRigaOrdineDkkons(aStr1(0), NTSCInt(aStr1(2)), aStr1(3), NTSCInt(aStr1(4)), NTSCInt(aStr1(5)), NTSCDec(aStr1(6)))

				Next

			Catch ex As Exception
				' An exception on any row ends the loop, so the rows after it are not processed.
				Dim sErrore As String
				sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
			End Try
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Gestisce l'evento per trovare i dati dell'anagrafica nell'autocompletamento
	''' </summary>
	''' <param name="strTabName"></param>
	''' <param name="strDescr"></param>
	''' <param name="dsOut"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
		Try
			'reindirizza l'evento
			If Me.edEt_conto.ContainsFocus Or Me.edEt_contfatt.ContainsFocus Then
				If oCleBoll.bDocEmesso Then
					strTabName = "ANAGRA_CLI"
				Else
					strTabName = "ANAGRA_FOR"
				End If
				If oApp.oGvar.bAutoCompleteIgnoraCF Then
					strTabName = "ANAGRACF" 'senza filtri o su privato
				End If
			End If

			Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

		Catch ex As Exception
			' After an exception the function ends without a Return, so it yields False.
			Dim sErrore As String
			sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Function

	Public Overridable Sub cbTipoDoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipoDoc.SelectedIndexChanged
		Dim strSerieObb As String

		Try
			edNumDoc.Text = "0"

			If bNoResetDttOpens = False Then
				dttOpens.Clear()
			End If

			' An index of -1 is forced to 0 so that SelectedValue is not Nothing in the lines that
			' follow.
			If cbTipoDoc.SelectedIndex = -1 Then
				cbTipoDoc.SelectedIndex = 0
			End If

			' "?" is the default returned when no forced series exists for this document type. An
			' empty setting becomes a single space, matching the rule in edAlfdoc_TextChanged that
			' the series is never empty.
			strSerieObb = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")

			If strSerieObb = "" Then
				strSerieObb = " "
			End If

			' A forced series is written in upper case and the field is locked; without one the
			' field stays editable.
			If strSerieObb <> "?" Then
				If strSerieObb.ToUpper <> edSerieDoc.Text Then edSerieDoc.Text = strSerieObb.ToUpper
				edSerieDoc.Enabled = False
			Else
				edSerieDoc.Enabled = True
			End If

			' The control rules are reapplied only when edNumDoc has a field name bound and the
			' type has actually changed.
			If edNumDoc.strNomeCampo <> "" Then
				If GctlTipoDoc <> cbTipoDoc.SelectedValue Then
					GctlTipoDoc = cbTipoDoc.SelectedValue
					GctlSetRoules()
				End If
			End If

			NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue

		Catch ex As Exception
			Dim sErrore As String
			sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edAnnoDoc_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnnoDoc.ValidatedAndChanged
		Try
			' Any year change invalidates the document number and, unless bNoResetDttOpens is set,
			' the cached dttOpens.
			edNumDoc.Text = "0"

			If bNoResetDttOpens = False Then
				dttOpens.Clear()
			End If

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edAlfdoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieDoc.TextChanged
		Try
			' The series is never left empty: "" is replaced with " ", and this handler runs again
			' on that change.
			If edSerieDoc.Text = "" Then
				edSerieDoc.Text = " "
			End If

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edAlfdoc_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieDoc.ValidatedAndChanged
		Dim strVal As String = ""

		Try
			' The text is first put in upper case and then replaced with TestSerieMaxLen's result
			' whenever they differ. Each of these assignments also fires edAlfdoc_TextChanged.
			If edSerieDoc.Text <> edSerieDoc.Text.ToUpper Then
				edSerieDoc.Text = edSerieDoc.Text.ToUpper
			End If

			strVal = TestSerieMaxLen(edSerieDoc.Text, False)

			If strVal <> edSerieDoc.Text Then
				edSerieDoc.Text = strVal
			End If

			edNumDoc.Text = "0"

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edNumDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edNumDoc.KeyDown
		Try
			' Val reads only the leading number, so "12abc" counts as 12 and opens the document. A
			' number of 0 or a disabled tlbApri does nothing.
			If e.KeyCode = Keys.Enter And Val(edNumDoc.Text) > 0 And tlbApri.Enabled Then
				tlbApri_ItemClick(Me, Nothing)
				NTSKeyDownEnterNotEmulateTabNow()
			End If
		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edEt_coddest_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_coddest.NTSZoomGest
	End Sub

	Public Overridable Sub edEt_coddest2_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_coddest2.NTSZoomGest
	End Sub

	Public Overridable Sub edEt_conto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_conto.Validated
		Try
			' Nothing is checked before oCleBoll exists or while a document is loading
			' (bInLoadDoc).
			If oCleBoll Is Nothing Then Exit Sub
			If bInLoadDoc Then Exit Sub

			' The CRM check runs only when the account is non-zero, differs from its previous value
			' and a header row exists.
			If NTSCInt(edEt_conto.Text) <> NTSCInt(edEt_conto.NTSOldValue) And dsBoll.Tables("TESTA").Rows.Count > 0 And NTSCInt(edEt_conto.Text) <> 0 Then
				' ESEGUO IL CONTROLLO MODULO CRM
				If oCleBoll.bModuloCRM And oCleBoll.bIsCRMUser And CLN__STD.NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("xx_tipo")).Trim <> "" Then
					' For xx_tipo "C", access is taken from CercaAccessiCrmDaLead and stored in
					' bAccvis; other types depend on bAmm. When access is denied, the account is
					' reset to "0" and its label is cleared.
					If CLN__STD.NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("xx_tipo")) = "C" Then
						oCleBoll.bAccvis = oMenu.CercaAccessiCrmDaLead(DittaCorrente, oCleBoll.lLead, oCleBoll.bAccmod)
						If oCleBoll.bAccvis = False Then
							oCleBoll.bNonValidare = False
							Me.edEt_conto.Text = "0"
							Me.lbXx_conto.Text = ""

							oApp.MsgBoxErr(oApp.Tr(Me, 128776114797006000, "L'utente |'" & oApp.User.Nome & "'| NON è abilitato alla visualizzazione dei dati relativi al Cliente di questo documento."))
						End If
					Else
						If oCleBoll.bAmm = False Then
							oCleBoll.bNonValidare = False
							Me.edEt_conto.Text = "0"
							Me.lbXx_conto.Text = ""

							oApp.MsgBoxErr(oApp.Tr(Me, 128520466482044000, "L'utente |'" & oApp.User.Nome & "'| NON è abilitato alla visualizzazione dei dati relativi ai fornitori."))
						End If
					End If
				End If
			End If

			If NTSCInt(edEt_conto.Text) = oCleBoll.lConclpriv And (cbTipoDoc.SelectedValue = "C" Or cbTipoDoc.SelectedValue = "F" Or cbTipoDoc.SelectedValue = "I") Then
				ApriAnagraficaPrivata(oCleBoll.bApriAnagraficaPrivata)
			End If

			' The exchange rate is editable only when a currency is set.
			If NTSCInt(edEt_valuta.Text) = 0 Then
				edEt_cambio.Enabled = False
			Else
				GctlSetVisEnab(edEt_cambio, False)
			End If

			' A zero account skips SettaCampiValuta.
			If edEt_conto.TextInt = 0 Then Exit Sub

			SettaCampiValuta()

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edEt_codese_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codese.Validated
	End Sub

	Public Overridable Sub edEt_codpaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codpaga.Validated
		Try
			If oCleBoll Is Nothing Then Exit Sub

			' A payment date is enabled only for a non-zero payment code whose GetTipoPag is 4;
			' every other case disables it.
			If NTSCInt(edEt_codpaga.Text) = 0 Then
				edEt_datapag.Enabled = False
			Else
				If oCleBoll.GetTipoPag(edEt_codpaga.Text) = 4 Then    ' Rimessa diretta
					GctlSetVisEnab(edEt_datapag, False)   ' data pagamento obbligatoria
				Else
					edEt_datapag.Enabled = False
				End If
			End If

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edEt_valuta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_valuta.Validated
		Try
			If oCleBoll Is Nothing Then Exit Sub

			SettaCampiValuta()

		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Modifica manuale del Cambio Valuta
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub edEt_cambio_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_cambio.Leave
		Try
			' The prompt appears only for a non-zero rate that differs from its old value and has
			' a non-zero currency. The rate is then stored under the document date in short-date
			' form.
			If CLN__STD.NTSCDec(edEt_cambio.Text) <> 0 And CLN__STD.NTSCDec(edEt_cambio.Text) <> CLN__STD.NTSCDec(edEt_cambio.NTSOldValue) And CLN__STD.NTSCInt(edEt_valuta.Text) <> 0 Then
				If dsBoll.Tables("CORPO").Rows.Count > 0 Then grvRighe.NTSMoveFirstColunn()
				If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128521436577992000, "Inserire il cambio indicato nella tabella dei CAMBI per la valuta '|" & edEt_valuta.Text & "|'")) = DialogResult.Yes Then
					oCleBoll.AggiornaCambio(CLN__STD.NTSCInt(edEt_valuta.Text), CLN__STD.NTSCDate(edet_datdoc.Text).ToShortDateString, CLN__STD.NTSCDec(edEt_cambio.Text), True)
				End If
			End If
		Catch ex As Exception
			Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub ckEt_scorpo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_scorpo.CheckedChanged
		' Checking the option shows and enables the gross price and disables ec_prezzo, which also
		' turns off the Shift+Q split in FRMVEBOLL_T_KeyDown. Unchecking does the reverse.
		If ckEt_scorpo.Checked Then
			ec_preziva.Visible = True
			xxo_valoreiva.Visible = True
			GctlSetVisEnab(ec_preziva, False)
			ec_prezzo.Enabled = False
		Else
			ec_preziva.Visible = False
			ec_preziva.Enabled = False
			xxo_valoreiva.Visible = False
			GctlSetVisEnab(ec_prezzo, False)
		End If
	End Sub

End Class
