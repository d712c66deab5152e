' Code-behind for the sales document form: it handles the toolbar commands for new, open, open
' previous or next, save and restore, plus a check on the account field and a rule for enabling
' the row-number column. Each command first calls Salva and stops if it fails, then loads a
' document through oCleBoll and rebinds dsBoll to the controls. dttOpens holds the recent results
' of the last search, and bNoResetDttOpens is raised only while the previous or next document is
' being loaded. bInLoadDoc marks a load in progress and is reset in Finally blocks.
Imports DevExpress.XtraEditors

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL



	Public Overridable Sub edEt_conto_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edEt_conto.ValidatedAndChanged
		Try

			' The change is only flagged while the document tab strip is shown.
			If tsBoll.Visible Then bContoCambiato = True

			' On an existing document, the include-expenses and stamps check boxes are copied from
			' the account's an_spinc and an_bolli flags ("S" checks the box), but only when
			' oCleBoll has bRiportaFlagAddSpeseIncBolli set.
			If Not oCleBoll.bNew Then
				If Not oCleBoll.dttEt_conto Is Nothing AndAlso oCleBoll.dttEt_conto.Rows.Count > 0 Then
					If oCleBoll.bRiportaFlagAddSpeseIncBolli Then
						ckEt_flspinc.Checked = If(NTSCStr(oCleBoll.dttEt_conto.Rows(0)("an_spinc")) = "S", 1, 0)
						ckEt_flboll.Checked = If(NTSCStr(oCleBoll.dttEt_conto.Rows(0)("an_bolli")) = "S", 1, 0)
					End If
				End If
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Returns True when the rule was applied and False only after an exception. ec_riga always
	''' starts disabled, and oCleBoll can also hide it for the current grid row.
	''' </summary>
	Public Overridable Function AbilitaDisabilitaRigaNum() As Boolean
		Dim bColCodBarValored As Boolean = False
		Dim dttTabma As New DataTable

		Try

			ec_riga.Enabled = False
			If oCleBoll.AbilitaDisabilitaRigaNum(grvRighe.NTSGetCurrentDataRow) Then
				Me.GctlSetVisEnab(ec_riga, False)
			End If


			'Non abilitato lavoraz. se DDT tipo deposito interno con a monte un carico di trasferimento
			'Nascondo colonna Num
			If Not ec_riga.Enabled AndAlso oCleBoll.bNew AndAlso
				(NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "B" OrElse
				NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "M") Then

				' For a new document of type B or M, the row warehouse is looked up in TABMAGA and
				' ec_riga is hidden when its tb_flclavo is not blank. ec_magaz2 is checked only if
				' the first warehouse did not already set the flag, and a code of 0 skips the
				' lookup.
				If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")) > 0 _
				 AndAlso oMenu.ValCodiceDb(NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_magaz")), DittaCorrente,
										  "TABMAGA", "N", "", dttTabma, "", "", "") Then
					bColCodBarValored = (NTSCStr(dttTabma.Rows(0)("tb_flclavo")).Trim <> "")
				End If
				If Not bColCodBarValored AndAlso NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz2")) > 0 AndAlso
					oMenu.ValCodiceDb(NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_magaz2")), DittaCorrente,
										  "TABMAGA", "N", "", dttTabma, "", "", "") Then
					bColCodBarValored = (NTSCStr(dttTabma.Rows(0)("tb_flclavo")).Trim <> "")
				End If

				If bColCodBarValored Then Me.GctlSetVisEnab(ec_riga, False)

			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
			Return False
		Finally
			' The lookup table is cleared and disposed even when the lookup fails.
			dttTabma.Clear()
			dttTabma.Dispose()
		End Try
	End Function


	Public Overridable Sub tlbNuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
		Dim lngOldNumdoc As Integer = 0
		Dim strXmlParams As String = ""
		Dim strNumerSetting As String = ""
		Dim dttSediti As New DataTable

		Try

			' Any pending document is saved first. A failed save stops the new document, and a
			' production load requested by the save is created before going on.
			If Not Salva(-1, True) Then Exit Sub
			If bCreaCarProd Then
				CreaCaricoProduzione()
			End If
			If oCleBoll.bRiapriDocSuSalva <> 0 And oCleBoll.nControllaConcorrenzaOggetti <> 0 Then oCleBoll.DocumentLockRemove()
			If oApp.oGvar.bModelliDoc AndAlso ceModd.edModello.TextStr.Trim = "" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 131970447417788470, "Selezionare il modello"))
				ceModd.edModello.Focus()
				Exit Sub
			End If
			' The typed document number is kept only when the home panel is shown or the tab strip
			' is hidden. Otherwise it restarts from 0.
			If pnHome.Visible OrElse Not tsBoll.Visible Then
				lngOldNumdoc = edNumDoc.TextInt
			End If
			SetStato(0, False)

			edSerieDoc.Text = edSerieDoc.Text.ToUpper
			' A blank series is stored as a single space, which is also how the SoloSerie setting
			' below represents a blank series.
			If edSerieDoc.Text = "" Then edSerieDoc.Text = " "

			If oCleBoll.SerieOSS_IOSS_Valida(NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, dttSediti) Then
				Select Case cbTipoDoc.SelectedValue
					' Types B, M, T, Z, W and ")" skip the year/series restriction. Every other
					' type must appear in dttSediti's tb_numtipo, with type N checked as A.
					Case "B", "M", "T", "Z", "W", ")"
					Case Else
						If dttSediti.Rows.Count > 0 Then
							If dttSediti.Select("tb_numtipo = " & CStrSQL(IIf(NTSCStr(cbTipoDoc.SelectedValue) = "N", "A", NTSCStr(cbTipoDoc.SelectedValue)).ToString)).Length = 0 Then

								oApp.MsgBoxInfo(oApp.Tr(Me, 132690214819317946, "Attenzione!" & Chr(13) & Chr(10) & _
								"Anno ('|" & edAnnoDoc.Text & "|') e Serie ('|" & edSerieDoc.Text.ToUpper & "|') indicati possono essere utilizzati solo per i seguenti documenti:" & Chr(13) & Chr(10) & _
								" . '" & oCleBoll.DecodificaTipoDocumento("A") & "'" & Chr(13) & Chr(10) & _
								" . '" & oCleBoll.DecodificaTipoDocumento("C") & "'" & Chr(13) & Chr(10) & _
								" . '" & oCleBoll.DecodificaTipoDocumento("N") & "'"))
								Exit Sub
							End If
						End If
				End Select

				' Types N, C and A on an OSS/IOSS year/series also need tb_ossn7 set in the sales
				' settings row, or creation stops.
				If (NTSCStr(cbTipoDoc.SelectedValue) = "N" OrElse NTSCStr(cbTipoDoc.SelectedValue) = "C" OrElse NTSCStr(cbTipoDoc.SelectedValue) = "A") _
					AndAlso Not oCleBoll.dttPeve Is Nothing AndAlso oCleBoll.dttPeve.Rows.Count > 0 AndAlso NTSCInt(oCleBoll.dttPeve.Rows(0)("tb_ossn7")) = 0 Then

					oApp.MsgBoxInfo(oApp.Tr(Me, 132694518146322478, "Attenzione!" & Chr(13) & Chr(10) & _
					"In 'Personalizzazione Vendite' non è stato indicato il:" & Chr(13) & Chr(10) & _
					" . Codice Iva OSS assolto in altro stato UE" & Chr(13) & Chr(10) & _
					"Non è possibile creare il documento con questi Anno/Serie."))
					Exit Sub

				End If
			End If

			edNumDoc.TextInt = lngOldNumdoc
			ValidaLastControl()

			bNoResetDttOpens = False
			dttOpens.Clear()

			' "?" means no series restriction for this user and document type. An empty setting
			' becomes " " so it matches a blank series. On a mismatch the series is forced and the
			' number reset to 0, so numbering proposes one.
			strXmlParams = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
			If strXmlParams = "" Then strXmlParams = " "
			If strXmlParams <> "?" And strXmlParams.ToUpper <> edSerieDoc.Text Then
				'Ho trovato l'impostazione del fatto che può creare solo documenti di una certa SerieDoc che non corrisponde a quella valorizzata
				oApp.MsgBoxInfo(oApp.Tr(Me, 128776115070010000, "L'utente è abilitato a creare solo documenti di serie '|" & strXmlParams.ToUpper & "|'"))
				edSerieDoc.Text = strXmlParams.ToUpper
				edNumDoc.Text = "0"
			End If

			lngOldNumdoc = NTSCInt(edNumDoc.Text)
			strNumerSetting = oCleBoll.CalcolaTipoProgNuma(cbTipoDoc.SelectedValue)
			' LegNuma gives the next number for the numbering kind, series and year, and 0 means
			' numbering is not active. For example, a result of 15 with edNumDoc at "0" sets it to
			' "15", while a typed 20 is kept.
			lngOldNumdoc = oCleBoll.LegNuma(strNumerSetting, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text))
			If lngOldNumdoc = 0 Then
				oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo documento è necessario attivare la numerazione del documento"))
				Exit Sub
			Else
				If edNumDoc.Text = "0" Then edNumDoc.Text = lngOldNumdoc.ToString
			End If

			If strNumerSetting <> "A" _
			 AndAlso oCleBoll.IsFatturaFigurativa(strNumerSetting, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text) Then
				oApp.MsgBoxErr(oApp.Tr(Me, 130619048182811424, "Attenzione!" & Chr(13) & Chr(10) & "E' possibile creare solo Fatture Immediate Emesse," & Chr(13) & Chr(10) & _
						"quando il Registro Iva è collegato ad un" & Chr(13) & Chr(10) & _
						"Registro Vendite di tipo 'Fattura Figurativa'."))
				Exit Sub
			End If

			' bInLoadDoc stays set until the bindings are rebuilt, and Finally clears it again if
			' an exception happens.
			bInLoadDoc = True
			Cursor = Cursors.WaitCursor

			NTSFormClearDataBinding(Me)


			'Inizio a caricare il dataset dsBoll possibilmente una sola volta
			If dsBoll.Tables.Count < 4 Then
				If Not oCleBoll.ApriDoc(DittaCorrente, True, "B", 0, " ", 0, dsBoll) Then Exit Sub
			End If

			If Not oCleBoll.NuovoDocumento(DittaCorrente, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), ceModd.strModelloCodice) Then Exit Sub
			' AcceptChanges marks the header row just built by NuovoDocumento as unchanged, so
			' only later edits count as changes.
			dsBoll.Tables("TESTA").AcceptChanges()

			dcBoll.DataSource = dsBoll.Tables("TESTA")
			dcBollc.DataSource = dsBoll.Tables("TESTAC")

			Bindcontrols()

			' Attachments left from the previous document are emptied and accepted so they are not
			' saved with the new one.
			If dsBoll.Tables("ALLOLET").Rows.Count > 0 Then
				dsBoll.Tables("ALLOLET").Clear()
				dsBoll.Tables("ALLOLET").AcceptChanges()
			End If
			dcBollRighe.DataSource = dsBoll.Tables("CORPO")
			grRighe.DataSource = dcBollRighe

			bInLoadDoc = False
			SetUnboundFiled(0)


			NumeroPost()
			SetStato(1, False)

			tlbNuovoDocDaPrec.Visible = False
			tlbCancella.Visible = False

			SettaCampiValuta()

			ckEt_scorpo_CheckedChanged(Me, Nothing)

			' The proforma flag is available only for header types A and E. For all other types it
			' is unchecked and disabled.
			If (oCleBoll.dttET.Rows(0)("et_tipork").ToString = "A" OrElse oCleBoll.dttET.Rows(0)("et_tipork").ToString = "E") Then
				Me.GctlSetVisEnab(ckEt_proforma, False)
			Else
				ckEt_proforma.Enabled = False
				ckEt_proforma.Checked = False
			End If

			InizProtocollo()

			tsBoll.SelectedTabPageIndex = 0
			If edEt_conto.Focused Then edEt_conto.AvviaPropostaRecent()

			' When an account is already filled in and the type is not T, focus moves straight to
			' the rows tab.
			If NTSCInt(edEt_conto.Text) > 0 AndAlso cbTipoDoc.SelectedValue <> "T" Then
				tsBoll.SelectedTabPageIndex = 1
				grRighe.Focus()
			End If

			' A proposed account is applied once and then consumed.
			If lContoProposto <> 0 Then
				edEt_conto.NTSTextDB = NTSCStr(lContoProposto)
				lContoProposto = 0
			End If

			If cbTipoDoc.SelectedValue = "T" Then
				Me.GctlSetVisEnab(ec_colli, False)
				Me.GctlSetVisEnab(ec_quant, False)

			End If

			ColoraCampoAbiCab()
			ColoraCampiIVA()

			DisabilitaSpeseTras()
			CaricaWingConto()
			CaricaWingArticolo()
			pnWingBottom.Visible = False

			' Counts rows with ec_flcom 'S' and ec_flelab 'N'.
			lNumRigQualit = oCleBoll.dttEC.Select("ec_flcom = 'S' AND ec_flelab = 'N'").Length

			If oCleBoll.dtoRicalcolaDoc IsNot Nothing Then oCleBoll.dtoRicalcolaDoc = Nothing

			' The last layout is restored from a per-company setting keyed by document type,
			' defaulting to "0".
			liLayout.SelectedValue = NTSCStr(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "liLayout_SelectedValue", "0", NTSCStr(cbTipoDoc.SelectedValue), "0"))

		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			bInLoadDoc = False
			Cursor = Cursors.Default
			dttSediti.Clear()
			dttSediti.Dispose()
		End Try
	End Sub

	Public Overridable Sub tlbApri_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
		Try

			ValidaLastControl()
			' A focused results grid or a number of 0 sends the user to the search. Otherwise the
			' document given by the key fields is opened directly.
			If grSedoc.Focused Or NTSCInt(edNumDoc.Text) = 0 Then
				ApriDocRicerca()
			Else
				Apri()
			End If

			DisabilitaSpeseTras()
			CaricaWingConto()
			CaricaWingArticolo()
			pnWingBottom.Visible = False

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub tlbApriDocPrec_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocPrec.ItemClick
		Dim lRowOpens As Integer = 0
		Dim bTrovato As Boolean = False
		Try


			If Not Salva(-1, False) Then Exit Sub
			MemorizzaRiferimentiUltimoDocumento()

			' The document just saved is found in dttOpens by type, year, series (compared trimmed
			' and case-insensitively) and number. If it is missing, the list is emptied, because
			' the navigation position can no longer be known.
			If dttOpens.Rows.Count > 0 Then
				For lRowOpens = 0 To dttOpens.Rows.Count - 1
					If NTSCStr(dttOpens.Rows(lRowOpens)("tm_tipork")) = strLastTipork And
						NTSCInt(dttOpens.Rows(lRowOpens)("tm_anno")) = nLastAnno And
						NTSCStr(dttOpens.Rows(lRowOpens)("tm_serie")).ToUpper.Trim = strLastSerie.ToUpper.Trim And
						NTSCInt(dttOpens.Rows(lRowOpens)("tm_numdoc")) = lLastNumdoc Then
						bTrovato = True
						Exit For
					End If
				Next

				If Not bTrovato Then
					oApp.MsgBoxErr(oApp.Tr(Me, 129496853554558202, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
					dttOpens.Clear()
					Exit Sub
				Else
					' Steps back one row. On the first row the index stays at 0, so the same
					' document is reopened.
					If (lRowOpens <> 0) Then lRowOpens -= 1
				End If

				' Raised so the key fields set below leave dttOpens intact. Finally lowers it
				' again.
				bNoResetDttOpens = True
				cbTipoDoc.SelectedValue = dttOpens.Rows(lRowOpens)("tm_tipork").ToString
				edAnnoDoc.Text = dttOpens.Rows(lRowOpens)("tm_anno").ToString
				' The year handler is run by hand after the year is set and before series and
				' number are filled in.
				edAnnoDoc_ValidatedAndChanged(Me, Nothing)
				edSerieDoc.Text = dttOpens.Rows(lRowOpens)("tm_serie").ToString
				edNumDoc.Text = dttOpens.Rows(lRowOpens)("tm_numdoc").ToString

				Apri()
			Else
				oApp.MsgBoxErr(oApp.Tr(Me, 129496853585437109, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
				Exit Sub
			End If
			ColoraCampoAbiCab()
			ColoraCampiIVA()
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			bNoResetDttOpens = False
		End Try
	End Sub

	Public Overridable Sub tlbApriDocSucc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocSucc.ItemClick
		Dim lRowOpens As Integer = 0
		Dim bTrovato As Boolean = False

		Try

			If Not Salva(-1, False) Then Exit Sub
			MemorizzaRiferimentiUltimoDocumento()
			If dttOpens.Rows.Count > 0 Then
				For lRowOpens = 0 To dttOpens.Rows.Count - 1
					If NTSCStr(dttOpens.Rows(lRowOpens)("tm_tipork")) = strLastTipork AndAlso
						NTSCInt(dttOpens.Rows(lRowOpens)("tm_anno")) = nLastAnno AndAlso
						NTSCStr(dttOpens.Rows(lRowOpens)("tm_serie")).ToUpper.Trim = strLastSerie.ToUpper.Trim AndAlso
						NTSCInt(dttOpens.Rows(lRowOpens)("tm_numdoc")) = lLastNumdoc Then
						bTrovato = True
						Exit For
					End If
				Next


				If Not bTrovato Then
					oApp.MsgBoxErr(oApp.Tr(Me, 129496847590505468, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
					dttOpens.Clear()
					Exit Sub
				Else
					' Steps forward one row. On the last row the index does not change, so the
					' current document is reopened.
					If lRowOpens <> dttOpens.Rows.Count - 1 Then lRowOpens += 1
				End If
				bNoResetDttOpens = True
				Dim lRigaPre As DataRow = dttOpens.Rows(lRowOpens)
				cbTipoDoc.SelectedValue = dttOpens.Rows(lRowOpens)("tm_tipork").ToString
				edAnnoDoc.Text = dttOpens.Rows(lRowOpens)("tm_anno").ToString
				edSerieDoc.Text = dttOpens.Rows(lRowOpens)("tm_serie").ToString
				edNumDoc.Text = dttOpens.Rows(lRowOpens)("tm_numdoc").ToString
				lRigaPre = Nothing
				Apri()
			Else
				oApp.MsgBoxErr(oApp.Tr(Me, 129496850188542577, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
				Exit Sub
			End If
			ColoraCampoAbiCab()
			ColoraCampiIVA()
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			bNoResetDttOpens = False
		End Try


	End Sub

	Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
		Dim bNuovo As Boolean = False
		Try
			' bNew is read before Salva so the "save and new" choice below depends on whether the
			' document was new before this save.
			bNuovo = oCleBoll.bNew
			If Not Salva(-1, False) Then Exit Sub
			' When the document is not reopened after saving, the interface is restored. Otherwise
			' the proforma flag is locked.
			If Not CheckRiapriDocSuSalva() Then
				RipristinaInterfaccia()
			Else
				ckEt_proforma.Enabled = False
			End If
			If bCreaCarProd Then
				CreaCaricoProduzione()
			Else
				' A production load takes priority over chaining a new document.
				If bNuovo And tlbSalvanuovo.Checked Then tlbNuovo_ItemClick(tlbNuovo, Nothing)
			End If
			If pnHome.Visible Then
				RicercaDoc()
			End If
			If tsBoll.Visible Then DisabilitaSpeseTras()

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Reopening is refused while the form is closing or a production load is pending. It is forced
	''' when bRiapriDocSuSalva is -1, allowed at 1 only if the toolbar option is checked, and
	''' otherwise chosen only when dttOpens holds more than one document. On an exception the result
	''' stays False.
	''' </summary>
	Public Overridable Function CheckRiapriDocSuSalva() As Boolean
		CheckRiapriDocSuSalva = False
		Try
			If bInClosing Then
				Return False
			End If
			If bCreaCarProd Then
				Return False
			Else
				If oCleBoll.bRiapriDocSuSalva = -1 Then
					Return True
				Else
					If oCleBoll.bRiapriDocSuSalva = 1 And tlbRiapriDopoSalva.Checked = True Then
						Return True
					Else
						If Not dttOpens Is Nothing AndAlso dttOpens.Rows.Count > 1 Then
							Return True
						Else
							Return False
						End If
					End If
				End If
			End If


		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
		' Whether the header had changes is captured before RipristinaDocumento discards them.
		Dim bFlAp As Boolean = oCleBoll.bHasChangesET

		Try

			RipristinaDocumento()
			' With previous/next navigation shown and header changes discarded, the document is
			' reopened. Otherwise, with the tab strip hidden and call parameters present, the
			' search is run again.
			If tlbApriDocPrec.Visible AndAlso tlbApriDocSucc.Visible AndAlso bFlAp Then
				Apri()
			ElseIf Not tsBoll.Visible AndAlso Not oCallParams Is Nothing Then
				RicercaDoc()
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try


	End Sub



End Class
