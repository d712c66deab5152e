' Manages the body rows and configurable buttons of a document-entry form. Configured buttons go
' on three panels, and a single click handler runs each one's action: adding articles, generating
' a document, gift articles and cash-drawer or keyboard commands. SalvaCondizioniFinali sends each
' qualifying body row, one at a time, to a dynamically created entity that saves its prices,
' discounts and commissions. The button table in oCleGsre.dttConfPulsanti is shared by setup and
' click handling. It must be loaded before buttons are shown or clicked.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASE
Imports SytaVan.CLEREGSRE

Partial Public Class FRMREGSRE
	Inherits FRM__CHIL
	'
	'

	Public Overridable Function SalvaCondizioniFinali() As Boolean
		Dim oEntVA As CLEVECOPA
		Dim dttVA As New DataTable
		Dim strErrore As String
		'qui memorizzo le condizioni particolari dell'ultima riga...
		Dim drrProva As DataRow, drrElenco() As DataRow
		Dim i As Integer
		Dim dPrezzo As Decimal
		Dim lCodLavo As Integer

		Try
			strErrore = "" : oEntVA = Nothing
			i = 0 : lCodLavo = 0 : drrElenco = Nothing : dPrezzo = 0
			' NTSIstanziaDll creates the entity by library and class name into oEntVA, and on
			' failure fills strErrore, which is shown before returning False.
			If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNREGSRE", "BEVECOPA", oEntVA, strErrore, False, "", "") Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776114517034000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
				Return False
			End If

			With oEntVA
				' Routes the entity's events to the form. The Finally block removes the handler on
				' every exit, including the early Returns below.
				AddHandler .RemoteEvent, AddressOf GestisciEventiEntity

				If Not .Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False

				'ALCUNI CLIENTI USANO QUESTA PROCE IN MANIERA ABBONDANTE, VOGLIONO ELIMINARE LA DOMANDA....
				If oMenu.GetSettingBus("BSREGSRE", "OPZIONI", ".", "Conf_salv_cond_part", "S", " ", "S").ToUpper = "S" Then
					' The question is asked only when the Conf_salv_cond_part setting is "S", its
					' default. Answering No returns True, so skipping counts as success for the
					' caller.
					If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbCrLf & _
																					 "(prezzi, sconti, provvigioni)" & vbCrLf & _
																					 "su tutte le righe del documento?")) = DialogResult.No Then
						Return True
					End If
				End If

				'creo la tabella per la futura Init della Venc di apertura norm
				dttVA.Columns.Add("conto", GetType(Integer))
				' These columns define the one-row table handed to the entity through InitEx.
				' Header and row values are copied into it for each processed row.
				dttVA.Columns.Add("coddest", GetType(Integer))
				dttVA.Columns.Add("valuta", GetType(Integer)) 'non rilev nel reg ma sull'ent rientro al sist x il tassochan
				dttVA.Columns.Add("agente", GetType(Integer))
				dttVA.Columns.Add("agente2", GetType(Integer))
				dttVA.Columns.Add("datdoc", GetType(String))
				dttVA.Columns.Add("codart", GetType(String))
				dttVA.Columns.Add("fase", GetType(Integer))
				dttVA.Columns.Add("quant", GetType(Decimal))
				dttVA.Columns.Add("prezzo", GetType(Decimal))
				dttVA.Columns.Add("prezvalc", GetType(Decimal))
				dttVA.Columns.Add("prznet", GetType(String))
				dttVA.Columns.Add("perqta", GetType(Integer))
				dttVA.Columns.Add("ump", GetType(String))
				dttVA.Columns.Add("scont1", GetType(Decimal))
				dttVA.Columns.Add("scont2", GetType(Decimal))
				dttVA.Columns.Add("scont3", GetType(Decimal))
				dttVA.Columns.Add("scont4", GetType(Decimal))
				dttVA.Columns.Add("scont5", GetType(Decimal))
				dttVA.Columns.Add("scont6", GetType(Decimal))
				dttVA.Columns.Add("provv", GetType(Decimal))
				dttVA.Columns.Add("provv2", GetType(Decimal))
				dttVA.Columns.Add("codlavo", GetType(Integer)) 'questa esiste solo in reg
				dttVA.Columns.Add("codtpro", GetType(Integer))

				' Each body row whose ec_umprz is "N" triggers its own entity run. The table is
				' cleared first, so InitEx always receives exactly one row and earlier rows never
				' carry over.
				For Each drrProva In oCleGsre.dttEc.Rows
					If NTSCStr(drrProva("ec_umprz")).Trim = "N" Then
						'ho trovato una riga per cui salvo, potrebbero essercene altre, in quel caso ciclero tutte finche lo sono
						dttVA.Clear() : dttVA.AcceptChanges()
						' With header et_scorpo = "S" the row's ec_preziva is used, otherwise
						' ec_prezzo. For example, ec_prezzo 10 and ec_preziva 12.2 with et_scorpo
						' "S" gives 12.2.
						If NTSCStr(oCleGsre.dttEt.Rows(0)("et_scorpo")) = "S" Then
							dPrezzo = NTSCDec(drrProva("ec_preziva"))
						Else
							dPrezzo = NTSCDec(drrProva("ec_prezzo"))
						End If
						dttVA.Rows.Add(dttVA.NewRow)
						With dttVA.Rows(0)
							' Customer, destination, agents and date come from the first header
							' row, so they are identical for every row processed. valuta and
							' prezvalc are fixed at 0, and codlavo stays 0 because lCodLavo is
							' never changed here.
							.Item("conto") = NTSCInt(oCleGsre.dttEt.Rows(0)("et_conto"))
							.Item("coddest") = NTSCInt(oCleGsre.dttEt.Rows(0)("et_coddest"))
							.Item("valuta") = 0
							.Item("agente") = NTSCInt(oCleGsre.dttEt.Rows(0)("et_codagen"))
							.Item("agente2") = NTSCInt(oCleGsre.dttEt.Rows(0)("et_codagen2"))
							' The date is stored as a short date string in the current culture,
							' matching the String column.
							.Item("datdoc") = NTSCDate(oCleGsre.dttEt.Rows(0)("et_datcom")).ToShortDateString
							.Item("codart") = NTSCStr(drrProva("ec_codart"))
							.Item("fase") = NTSCInt(drrProva("ec_fase"))
							.Item("quant") = NTSCDec(drrProva("ec_quant"))
							.Item("prezzo") = dPrezzo
							.Item("prezvalc") = 0
							.Item("prznet") = NTSCStr(drrProva("ec_flprznet"))
							.Item("perqta") = NTSCInt(drrProva("ec_perqta"))
							.Item("ump") = NTSCStr(drrProva("ec_ump"))
							.Item("scont1") = NTSCDec(drrProva("ec_scont1"))
							.Item("scont2") = NTSCDec(drrProva("ec_scont2"))
							.Item("scont3") = NTSCDec(drrProva("ec_scont3"))
							.Item("scont4") = NTSCDec(drrProva("ec_scont4"))
							.Item("scont5") = NTSCDec(drrProva("ec_scont5"))
							.Item("scont6") = NTSCDec(drrProva("ec_scont6"))
							.Item("provv") = NTSCDec(drrProva("ec_provv"))
							.Item("provv2") = NTSCDec(drrProva("ec_provv2"))
							.Item("codlavo") = lCodLavo
							.Item("codtpro") = NTSCInt(drrProva("ec_codtpro"))
						End With
						dttVA.AcceptChanges()

						.InitEx(dttVA)
						' Setting nNoMsgConfermaAggCond to 1 before Elabora applies to each row's
						' run.
						.nNoMsgConfermaAggCond = 1
						.Elabora()
					End If
				Next
			End With

			' Reached only after every row is processed. On an exception the Catch logs through
			' GestError and the function ends with the default False.
			Return True

		Catch ex As Exception
			strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			' oEntVA is still Nothing when creation failed, so the handler is removed only if it
			' could have been added.
			If Not oEntVA Is Nothing Then
				RemoveHandler oEntVA.RemoteEvent, AddressOf GestisciEventiEntity
			End If
		End Try
	End Function
	'
	Public Overridable Sub SetRowState()
		Try
			' With no current row, the grid goes through GctlSetVisEnab(False). A row whose
			' ec_tiporiga is not "N" leaves the grid enabled only while the focused column is
			' ec_tctaglia.
			If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
				' Se non si tratta di riga normale, imponi gestione del carrello disabilitando 
				' tutti i controlli tranne il codice di taglia
				If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_tiporiga")) <> "N" Then
					If NTSCStr(grvRighe.FocusedColumn.Name) = "ec_tctaglia" Then
						grvRighe.Enabled = True
					Else
						grvRighe.Enabled = False
					End If
				Else
					GctlSetVisEnab(grvRighe, False)
				End If
			Else
				GctlSetVisEnab(grvRighe, False)
			End If
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub CaricaConfigurazionePulsanti()
		Try
			' Order matters. The configuration is loaded, then applied (which makes panels
			' visible), then clipped buttons are hidden; NascondiPulsantiTagliati returns at once
			' on a panel that is still invisible.
			oCleGsre.CaricaConfigurazionePulsanti()
			ApplicaConfigurazionePulsanti()
			NascondiPulsantiTagliati(Me.pnBar2)
			NascondiPulsantiTagliati(Me.pnBar1)
			' Sets the sibling z-order of the two bars, which in WinForms also decides docking
			' order.
			Me.pnBar2.Parent.Controls.SetChildIndex(Me.pnBar2, 1)
			Me.pnBar1.Parent.Controls.SetChildIndex(Me.pnBar1, 2)
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub ApplicaConfigurazionePulsanti()
		Dim pnPannello As NTSPanel
		Dim btpPuls As NTSButton
		Dim drrPuls As DataRow
		Dim strPann As String
		Dim strFunz As String
		Dim conTemp As Control
		pnPannello = Nothing
		Try
			' Each configuration row names a panel code (A = pnFunc, B = pnBar1, C = pnBar2) and a
			' button matched by its Tag. Rows with any other panel code are skipped.
			For Each drrPuls In oCleGsre.dttConfPulsanti.Rows
				strPann = NTSCStr(drrPuls("rb_pannello"))
				If strPann = "A" Then pnPannello = Me.pnFunc
				If strPann = "B" Then pnPannello = Me.pnBar1
				If strPann = "C" Then pnPannello = Me.pnBar2
				If strPann <> "A" AndAlso strPann <> "B" AndAlso strPann <> "C" Then Continue For
				For Each btpPuls In pnPannello.Controls
					If NTSCStr(drrPuls("rb_bottone")) <> NTSCStr(btpPuls.Tag) Then Continue For
					strFunz = NTSCStr(drrPuls("rb_funzione"))
					' Function "T" is shown only if a control named pnKeyb exists. Function "K" is
					' shown only if GetRegistratoreCassa returns at least one row in
					' dttRegistratore.
					If strFunz = "T" Then
						If NTSFindControlByName(Me, "pnKeyb") Is Nothing Then Continue For
					ElseIf strFunz = "K" Then
						oCleGsre.GetRegistratoreCassa()
						If oCleGsre.dttRegistratore.Rows.Count = 0 Then Continue For
					End If
					' Every shown button gets the shared cmdButton_Click, which finds its action
					' again from the same table.
					AddHandler btpPuls.Click, AddressOf cmdButton_Click
					'
					pnPannello.Visible = True
					btpPuls.Visible = True
					btpPuls.Text = NTSCStr(drrPuls("rb_testo"))
					' The image is looked up first under the SetImagesDir path. If no file exists
					' there, it falls back to ChildImageDir joined with a backslash.
					If System.IO.File.Exists(oCleGsre.SetImagesDir() & NTSCStr(drrPuls("rb_img"))) Then
						btpPuls.ImagePath = oCleGsre.SetImagesDir() & NTSCStr(drrPuls("rb_img"))
					Else
						btpPuls.ImagePath = oApp.ChildImageDir & "\" & NTSCStr(drrPuls("rb_img"))
					End If
					If NTSCStr(drrPuls("rb_pannello")) = "A" Then
						' When IsBis is true, each NTSButton in pnBottom is hidden once a panel A
						' button is shown.
						If IsBis() Then 'PUTTANATA PER CHI USA BIS INVECE DI BUS...
							For Each conTemp In Me.pnBottom.Controls
								If conTemp.GetType Is GetType(NTSButton) Then conTemp.Visible = False
							Next
						End If

						' On panel A, a button with an image moves its caption into ImageText. A
						' button without an image wraps its text instead.
						If Not btpPuls.Image Is Nothing Then
							btpPuls.ImageText = btpPuls.Text
						Else
							btpPuls.Appearance.TextOptions.WordWrap = WordWrap.Wrap
							btpPuls.Appearance.TextOptions.VAlignment = VertAlignment.Default
							btpPuls.Appearance.TextOptions.VAlignment = VertAlignment.Default
						End If
					End If
				Next
			Next
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub NascondiPulsantiTagliati(ByVal pnBar As NTSPanel)
		Try	'tralasciamo il resto...
			' An invisible panel is left untouched.
			If Not pnBar.Visible Then Return
			Dim btCtrlTemp As NTSButton
			For Each btCtrlTemp In pnBar.Controls
				' Buttons with neither text nor image keep their current visibility.
				If btCtrlTemp.Text = "" AndAlso btCtrlTemp.Image Is Nothing Then Continue For
				' A button stays visible only if its bottom edge fits inside the panel. For
				' example, Top 80 and Height 40 in a 100-high panel gives 120 > 100, so it is
				' hidden.
				btCtrlTemp.Visible = btCtrlTemp.Top + btCtrlTemp.Height <= pnBar.Height
			Next
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub cmdButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim cmdButton As NTSButton
		Dim drrPuls() As DataRow
		Dim drrPulsTemp As DataRow
		cmdButton = CType(sender, NTSButton)

		Try
			' The button's configuration row is found from its parent panel Tag and its own Tag,
			' so panel Tags must hold the A/B/C codes. If nothing matches, indexing (0) throws and
			' the Catch logs it.
			drrPuls = oCleGsre.dttConfPulsanti.Select("rb_pannello = " & CStrSQL(cmdButton.Parent.Tag) & _
													 " AND rb_bottone = " & CStrSQL(cmdButton.Tag))
			drrPulsTemp = drrPuls(0)
			' "A" adds article rb_valstr1 with quantity rb_valnum1. "G" passes the document type
			' and two codes. "O" toggles the gift mode named by rb_valstr1. Any other code does
			' nothing.
			Select Case NTSCStr(drrPulsTemp("rb_funzione"))
				Case "A" : AggiungiArticolo(NTSCStr(drrPulsTemp("rb_valstr1")), NTSCDec(drrPulsTemp("rb_valnum1")))
				Case "G" : GeneraDocumento(NTSCStr(drrPulsTemp("rb_valstr1")), NTSCInt(drrPulsTemp("rb_valnum1")), NTSCInt(drrPulsTemp("rb_valnum2")))
				Case "C" : cmdAnnulla_Click(sender, e)
				Case "I" : cmdDettaglio_Click(sender, e)
				Case "R" : cmdReso_Click(sender, e)
				Case "D" : cmdDifetto_Click(sender, e)
				Case "O" : ArticoloOmaggio(cmdButton, NTSCStr(drrPulsTemp("rb_valstr1")))
				Case "K" : cmdApriCassetto_Click(sender, e)
				Case "S" : cmdSubtotale_Click(sender, e)
				Case "T" : cmdTastiera_Click(sender, e)
			End Select
			drrPulsTemp = Nothing
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub AggiungiArticolo(ByVal strCodart As String, ByVal dQuant As Decimal)
		Try
			' Promotions are recalculated after every addition. The body position then moves to
			' the last row.
			oCleGsre.AggiungiArticolo(strCodart, dQuant)
			oCleGsre.CalcolaPromozioni()
			dcCorpo.Position = dcCorpo.Count - 1
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub GeneraDocumento(ByVal strTipoRk As String, ByVal lCodtpbf As Integer, ByVal lCodpaga As Integer)
		Dim dtt As DataTable = Nothing
		Try
			Dim drr As DataRow
			Dim blnTrovato As Boolean
			'
			If oCleGsre.strTipo <> "C" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 130668266174675868, "Funzione disponibile solo sulle comande."))
				Exit Sub
			End If
			'
			If oCleGsre.bNoAperturaCassa Then
				oApp.MsgBoxErr(oApp.Tr(Me, 130668266618621078, "Apertura di cassa non effettuata."))
				Exit Sub
			End If
			'
			If oCleGsre.LeggiPers("RetailDocAbilitati", dtt) Then
				blnTrovato = False
				For Each drr In dtt.Rows
					If NTSCStr(drr("val")) = strTipoRk Then
						blnTrovato = True
						Exit For
					End If
				Next
				If Not blnTrovato Then
					oApp.MsgBoxErr(oApp.Tr(Me, 130668276515829023, "Non si dispongono delle autorizzazioni necessarie per salvare il documento selezionato."))
					Exit Sub
				End If
			End If
			'
			Dim strstrTrovato As Boolean = False
			' Generation stops if TestPreAperturaTotali fails or sets strstrTrovato to True.
			If Not TestPreAperturaTotali(0, strstrTrovato) Then Exit Sub
			If strstrTrovato Then Exit Sub
			'
			Dim drrEt As DataRow
			'
			If oCleGsre.VerificaPraticaDiReso() Then
				oApp.MsgBoxErr(oApp.Tr(Me, 130822159208703047, "Funzione non disponibile nelle pratiche di reso"))
				Exit Sub
			End If

			'toglie eventuale reso 
			If oCleGsre.dsShared.Tables("REPRATRESI").Rows.Count > 0 Then oCleGsre.dsShared.Tables("REPRATRESI").Rows(0).Delete()
			drrEt = oCleGsre.dttEt.Rows(0)
			' The whole amount due is put on the single payment code lCodpaga, with the second
			' payment cleared to zero.
			drrEt("et_tipork") = strTipoRk
			drrEt("et_tipobf") = lCodtpbf
			drrEt("et_codpaga2") = 0
			drrEt("et_codpaga") = lCodpaga
			drrEt("et_pagato") = drrEt("xx_dapagare")
			drrEt("et_pagato2") = 0
			drrEt = Nothing
			'
			Me.Cursor = Cursors.WaitCursor
			' On failed generation the method exits, and the Finally still restores the cursor.
			If Not oCleGsre.GeneraDocumento(False) Then Exit Sub
			Dim bStamposc As Boolean, bStampoScontrino As Boolean, bStampoPostit As Boolean
			' DecidiStampeDaGenerazioneVeloce sets the three ByRef flags that decide the register
			' file and which prints follow the new comanda.
			oCleGsre.DecidiStampeDaGenerazioneVeloce(bStamposc, bStampoScontrino, bStampoPostit)
			oCleGsre.FileRegcassa(bStamposc, False)
			NuovaComandaStampaVecchioDocumento(bStampoScontrino, bStampoPostit)
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	'
	Public Overridable Sub ArticoloOmaggio(ByVal cmdButton As NTSButton, ByVal strStasino As String)
		Try
			If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
				' A current row is saved before the mode changes. If saving fails nothing else
				' happens, and on success a new empty row is started.
				If Not oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow()) Then Exit Sub
				grvRighe.NTSNuovo("")
			End If
			' Pressing the active gift code again switches it off. A different code first switches
			' off the current one and then activates the new one.
			If oCleGsre.strOmaggio <> strStasino Then
				DisattivaOmaggio()
				AttivaOmaggio(cmdButton, strStasino)
			Else
				DisattivaOmaggio()
			End If
			' Focus returns to the article code so entry can continue.
			edCodart.Focus()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub pnBar1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnBar1.SizeChanged
		Try
			' Re-checking on every resize lets clipped buttons reappear when the panel grows.
			NascondiPulsantiTagliati(Me.pnBar1)
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
	Public Overridable Sub pnBar2_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnBar2.SizeChanged
		Try
			' Same re-check for the second bar.
			NascondiPulsantiTagliati(Me.pnBar2)
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	'
End Class
