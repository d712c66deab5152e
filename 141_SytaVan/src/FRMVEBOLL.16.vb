' Adapts the document entry form to the current company's configuration. It shows or hides header
' fields, toolbar buttons and row-grid columns, and adds or removes entries in the document-type
' combo list. It then chooses which row-grid layouts to set up and which to drop. All of this work
' happens in the single override ApplicaConfUI, driven by the oApp.ConfUI flags and counts, the
' oCleBoll module flags and a per-company setting read through oMenu. The feature blocks run in a
' fixed order, and some later blocks change controls that earlier blocks already set, so their
' order decides the final state.
#Region "Imports"

Imports SytaVan.CDBNetCL
Imports SytaVan.CLN__STD
Imports SytaVan.CLNBMENU
Imports SytaVan.CLNBMOVMAG
Imports SytaVan.CLNSBDOCU
Imports SytaVan.FUN__NTS
Imports SytaVan.RPTSERVER_Launcher
Imports SytaVan.CLNSBLINK
Imports SytaVan.UTLPCM
Imports DevExpress.XtraPrinting
Imports SytaVan.CLNSBCODW

#End Region

Partial Public Class FRMVEBOLL
	Inherits FRM__CHIL

	''' <summary>
	''' Returns True once configuration is applied, or returns early when there is no menu object or
	''' the grid layout is turned off. If an exception is caught, the error goes to GestErr and the
	''' function falls through to End Function. It therefore returns the default False.
	''' </summary>
	Public Overrides Function ApplicaConfUI() As Boolean

		' Holds the rows found by each document-type lookup; it is reused by several feature
		' blocks below.
		Dim Row() As DataRow = Nothing
		' Holds each configured count (carriers, discounts, destinations, agents, measures) in
		' turn; every block overwrites it.
		Dim nNum As Integer = 0

		Try
			' Settings are read through oMenu, so without it the form keeps its designed state and
			' the call still reports success.
			If Me.oMenu Is Nothing Then
				Return True
			End If

			' Val turns the setting text into a number, and any non-zero value counts as on, with
			' "0" as the default. When it is on, the method hides the bottom panel and returns at
			' once. No other control, combo entry or grid layout is then touched.
			bNoLayoutGrid = (Val(oMenu.GetSettingBusDitt(Me.DittaCorrente, "Bsveboll", "Opzioni", ".", "NoLayoutGrid", "0", " ", "0")) <> 0)
			If bNoLayoutGrid = True Then
				pnWingBottom.Visible = False
				Return True
			End If


			' The previous/next arrows are shown only when at least one of the two modules is
			' active. Their shortcuts are cleared as well, so the keys cannot fire a hidden
			' button.
			If Not (oCleBoll.bModSupRme OrElse oCleBoll.bModLEX) Then
				'togliere le freccette di navigazione tra report
				tlbSiub.Visible = False
				tlbSiub.ItemShortcut = Nothing ' rimuovo lo shortcut
				tlbGiub.Visible = False
				tlbGiub.ItemShortcut = Nothing ' rimuovo lo shortcut
			End If

			' The VAT-code fields for collection expenses are hidden when this global option is
			' set; there is no Else branch, so they are never re-shown here.
			If oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore Then
				lbEt_codivaspeinc.Visible = False
				edEt_codivaspeinc.Visible = False
				lbXx_codivaspeinc.Visible = False
			End If

			' Everything up to the matching End If runs only when this management is enabled. When
			' it is off, controls keep their designed visibility, but the grid-layout section at
			' the end still runs.
			If Not oApp.ConfUI.Gest_Abilitato(Me.DittaCorrente) Then
				'La gestione documentale non è attiva
			Else
				If Not oApp.ConfUI.Gest_NotePrelievo(Me.DittaCorrente) Then
					' Select returns the matching rows; only the first match is deleted, and
					' AcceptChanges commits the deletion so the row leaves the table behind the
					' combo.
					Row = cbTipoDoc.DataSource.Select("cod = 'W'")
					If Row.Length > 0 Then Row(0).Delete() : cbTipoDoc.DataSource.AcceptChanges()

					ConfUiHideCtrl(tlbNotaPrel)
					ConfUiHideCtrl(tlbVisualDettaglioEvasione)
					ConfUiHideCtrl(tlbApriNotaCollegata)
					ConfUiHideCtrl(ec_npanno)
					ConfUiHideCtrl(ec_npcoldis)
					ConfUiHideCtrl(ec_npnum)
					ConfUiHideCtrl(ec_npqtadis)
					ConfUiHideCtrl(ec_nprcoleva)
					ConfUiHideCtrl(ec_nprflevas)
					ConfUiHideCtrl(ec_npriga)
					ConfUiHideCtrl(ec_nprquaeva)
					ConfUiHideCtrl(ec_nprvalore)
					ConfUiHideCtrl(ec_npsalcon)
					ConfUiHideCtrl(ec_npserie)
					ConfUiHideCtrl(ec_nptipo)
					ConfUiHideCtrl(ec_npvaldis)
				Else
					' The entry is added only if it is missing, so repeated calls do not create
					' duplicates. The values are passed as code then description, in the table's
					' column order.
					Row = cbTipoDoc.DataSource.Select("cod = 'W'")
					If Row.Length = 0 Then cbTipoDoc.DataSource.Rows.Add("W", "Nota di prelievo") : cbTipoDoc.DataSource.AcceptChanges()

					ConfUiShowCtrl(tlbNotaPrel, False)
					ConfUiShowCtrl(tlbVisualDettaglioEvasione, True)
					ConfUiShowCtrl(tlbApriNotaCollegata, True)
					ConfUiShowCtrl(ec_npanno, False)
					ConfUiShowCtrl(ec_npcoldis, False)
					ConfUiShowCtrl(ec_npnum, False)
					ConfUiShowCtrl(ec_npqtadis, False)
					ConfUiShowCtrl(ec_nprcoleva, False)
					ConfUiShowCtrl(ec_nprflevas, False)
					ConfUiShowCtrl(ec_npriga, False)
					ConfUiShowCtrl(ec_nprquaeva, False)
					ConfUiShowCtrl(ec_nprvalore, False)
					ConfUiShowCtrl(ec_npsalcon, False)
					ConfUiShowCtrl(ec_npserie, False)
					ConfUiShowCtrl(ec_nptipo, False)
					ConfUiShowCtrl(ec_npvaldis, False)
				End If

				' This block hides or shows the same buttons and columns as the block above.
				' Because it runs second, the final state of those shared controls follows this
				' setting, whatever the previous one decided.
				If Not oApp.ConfUI.Gest_NoteArrivo(Me.DittaCorrente) Then
					Row = cbTipoDoc.DataSource.Select("cod = ')'")
					If Row.Length > 0 Then Row(0).Delete() : cbTipoDoc.DataSource.AcceptChanges()
					ConfUiHideCtrl(tlbNotaPrel)
					ConfUiHideCtrl(tlbVisualDettaglioEvasione)
					ConfUiHideCtrl(tlbApriNotaCollegata)
					ConfUiHideCtrl(ec_npanno)
					ConfUiHideCtrl(ec_npcoldis)
					ConfUiHideCtrl(ec_npnum)
					ConfUiHideCtrl(ec_npqtadis)
					ConfUiHideCtrl(ec_nprcoleva)
					ConfUiHideCtrl(ec_nprflevas)
					ConfUiHideCtrl(ec_npriga)
					ConfUiHideCtrl(ec_nprquaeva)
					ConfUiHideCtrl(ec_nprvalore)
					ConfUiHideCtrl(ec_npsalcon)
					ConfUiHideCtrl(ec_npserie)
					ConfUiHideCtrl(ec_nptipo)
					ConfUiHideCtrl(ec_npvaldis)
				Else
					Row = cbTipoDoc.DataSource.Select("cod = ')'")
					If Row.Length = 0 Then cbTipoDoc.DataSource.Rows.Add(")", "Nota di Arrivo") : cbTipoDoc.DataSource.AcceptChanges()
					ConfUiShowCtrl(tlbNotaPrel, False)
					ConfUiShowCtrl(tlbVisualDettaglioEvasione, True)
					ConfUiShowCtrl(tlbApriNotaCollegata, True)
					ConfUiShowCtrl(ec_npanno, False)
					ConfUiShowCtrl(ec_npcoldis, False)
					ConfUiShowCtrl(ec_npnum, False)
					ConfUiShowCtrl(ec_npqtadis, False)
					ConfUiShowCtrl(ec_nprcoleva, False)
					ConfUiShowCtrl(ec_nprflevas, False)
					ConfUiShowCtrl(ec_npriga, False)
					ConfUiShowCtrl(ec_nprquaeva, False)
					ConfUiShowCtrl(ec_nprvalore, False)
					ConfUiShowCtrl(ec_npsalcon, False)
					ConfUiShowCtrl(ec_npserie, False)
					ConfUiShowCtrl(ec_nptipo, False)
					ConfUiShowCtrl(ec_npvaldis, False)
				End If

				If Not oApp.ConfUI.Gest_Corrispettivi(Me.DittaCorrente) Then
					' Unlike the single-row deletes above, every row with this code is deleted
					' before the changes are committed.
					Dim Row2() As DataRow = cbTipoDoc.DataSource.Select("cod = 'C'")
					For Each xRow As DataRow In Row2
						xRow.Delete()
					Next
					cbTipoDoc.DataSource.AcceptChanges()
				Else
					Row = cbTipoDoc.DataSource.Select("cod = 'C'")
					If Row.Length = 0 Then cbTipoDoc.DataSource.Rows.Add("C", "Corrispettivo emesso")
				End If

				If Not oApp.ConfUI.Gest_RicevuteFiscali(Me.DittaCorrente) Then
					' One filter covers the three codes, so enabling the feature restores all
					' three entries and disabling it removes all of them.
					Dim Row2() As DataRow = cbTipoDoc.DataSource.Select("cod = 'F' OR cod = 'I' OR cod = 'S'")
					For Each xRow As DataRow In Row2
						xRow.Delete()
					Next
					cbTipoDoc.DataSource.AcceptChanges()
				Else
					Row = cbTipoDoc.DataSource.Select("cod = 'F'")
					If Row.Length = 0 Then cbTipoDoc.DataSource.Rows.Add("F", "Ric.Fiscale Emessa")
					Row = cbTipoDoc.DataSource.Select("cod = 'I'")
					If Row.Length = 0 Then cbTipoDoc.DataSource.Rows.Add("I", "Riemissione Ric.Fiscali")
					Row = cbTipoDoc.DataSource.Select("cod = 'S'")
					If Row.Length = 0 Then cbTipoDoc.DataSource.Rows.Add("S", "Fatt.Ric.Fisc. Emessa")
					cbTipoDoc.DataSource.AcceptChanges()
				End If

				If Not oApp.ConfUI.Gest_Lotti(Me.DittaCorrente) Then
					ConfUiHideCtrl(xxo_lottox)
				Else
					ConfUiShowCtrl(xxo_lottox, True)
				End If

				If Not oApp.ConfUI.Gest_Ubicazioni(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_ubicaz)
					ConfUiHideCtrl(ec_ubicaz2)
				Else
					ConfUiShowCtrl(ec_ubicaz, False)
					ConfUiShowCtrl(ec_ubicaz2, False)
				End If

				' This reads the visibility just set by the two blocks above, so it must stay
				' after them. The selection button appears when either lots or locations are
				' shown.
				If Not (ec_ubicaz.Visible OrElse xxo_lottox.Visible) Then
					ConfUiHideCtrl(tlbSelezLottoUbicaz)
				Else
					ConfUiShowCtrl(tlbSelezLottoUbicaz, True)
				End If

				If Not oApp.ConfUI.Gest_Conai(Me.DittaCorrente) Then
					ConfUiHideCtrl(tlbDaDettConai)
					ConfUiHideCtrl(tlbDettConai)
				Else
					ConfUiShowCtrl(tlbDaDettConai, True)
					ConfUiShowCtrl(tlbDettConai, True)
				End If

				If Not oApp.ConfUI.Gest_Intrastat(Me.DittaCorrente) Then
					ConfUiHideCtrl(pnVarie3)
					ConfUiHideCtrl(ec_codnomc)
					ConfUiHideCtrl(ec_massakg)
					ConfUiHideCtrl(ec_massaum2)
					ConfUiHideCtrl(ec_valstat)
					ConfUiHideCtrl(ec_proorig)
					ConfUiHideCtrl(ec_percvst)
				Else
					ConfUiShowCtrl(pnVarie3, True)
					ConfUiShowCtrl(ec_codnomc, True)
					ConfUiShowCtrl(ec_massakg, True)
					ConfUiShowCtrl(ec_massaum2, True)
					ConfUiShowCtrl(ec_valstat, True)
					ConfUiShowCtrl(ec_proorig, True)
					ConfUiShowCtrl(ec_percvst, True)
				End If

				If Not oApp.ConfUI.Gest_ContabilitaAnalitica(Me.DittaCorrente) Then
					ConfUiHideCtrl(fmCa)
					ConfUiHideCtrl(lbEt_codcena)
					ConfUiHideCtrl(edEt_codcena)
					ConfUiHideCtrl(lbXx_codcena)
					ConfUiHideCtrl(lbEt_coddivi)
					ConfUiHideCtrl(edEt_coddivi)
					ConfUiHideCtrl(lbXx_coddivi)
					ConfUiHideCtrl(lbEt_codcli)
					ConfUiHideCtrl(edEt_codcli)
					ConfUiHideCtrl(lbXx_codcli)
					ConfUiHideCtrl(ec_codcena)
					ConfUiHideCtrl(xxo_codcena)
					ConfUiHideCtrl(ec_coddivi)
					ConfUiHideCtrl(xxo_coddivi)
					ConfUiHideCtrl(ec_codclie)
					ConfUiHideCtrl(xxo_codclie)
				Else
					ConfUiShowCtrl(fmCa, True)
					ConfUiShowCtrl(lbEt_codcena, True)
					ConfUiShowCtrl(edEt_codcena, True)
					ConfUiShowCtrl(lbXx_codcena, True)
					ConfUiShowCtrl(lbEt_coddivi, True)
					ConfUiShowCtrl(edEt_coddivi, True)
					ConfUiShowCtrl(lbXx_coddivi, True)
					ConfUiShowCtrl(lbEt_codcli, True)
					ConfUiShowCtrl(edEt_codcli, True)
					ConfUiShowCtrl(lbXx_codcli, True)
					ConfUiShowCtrl(ec_codcena, True)
					ConfUiShowCtrl(xxo_codcena, True)
					ConfUiShowCtrl(ec_coddivi, True)
					ConfUiShowCtrl(xxo_coddivi, True)
					ConfUiShowCtrl(ec_codclie, True)
					ConfUiShowCtrl(xxo_codclie, True)
				End If

				If Not oApp.ConfUI.Gest_Commesse(Me.DittaCorrente) Then
					ConfUiHideCtrl(lbEt_commeca)
					ConfUiHideCtrl(edEt_commeca)
					ConfUiHideCtrl(edEt_subcommeca)
					ConfUiHideCtrl(lbXx_commeca)
					ConfUiHideCtrl(ec_commeca)
					ConfUiHideCtrl(xxo_commeca)
					ConfUiHideCtrl(ec_subcommeca)
					ConfUiHideCtrl(ec_commeca2)
					ConfUiHideCtrl(xxo_commeca2)
					ConfUiHideCtrl(ec_subcommeca2)
					ConfUiHideCtrl(tlbVisDispComm)
					ConfUiHideCtrl(tlbGenNumComm)
				Else
					' The analytic frame is shown here as well, so it ends up visible when either
					' analytic accounting or this feature is enabled. The hide branch of this
					' block does not hide it again.
					ConfUiShowCtrl(fmCa, True)
					ConfUiShowCtrl(lbEt_commeca, True)
					ConfUiShowCtrl(edEt_commeca, True)
					ConfUiShowCtrl(edEt_subcommeca, True)
					ConfUiShowCtrl(lbXx_commeca, True)
					ConfUiShowCtrl(ec_commeca, True)
					ConfUiShowCtrl(xxo_commeca, True)
					ConfUiShowCtrl(ec_subcommeca, True)
					ConfUiShowCtrl(ec_commeca2, True)
					ConfUiShowCtrl(xxo_commeca2, True)
					ConfUiShowCtrl(ec_subcommeca2, True)
					ConfUiShowCtrl(tlbVisDispComm, True)
					ConfUiShowCtrl(tlbGenNumComm, True)
				End If

				If Not oApp.ConfUI.Gest_Matricole(Me.DittaCorrente) Then
					ConfUiHideCtrl(tlbDetMatricole)
				Else
					ConfUiShowCtrl(tlbDetMatricole, True)
				End If

				If Not oApp.ConfUI.Gest_ArticoliKit(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_flkit)
					ConfUiHideCtrl(ec_ktriga)
				Else
					ConfUiShowCtrl(ec_flkit, True)
					ConfUiShowCtrl(ec_ktriga, True)
				End If

				If Not oApp.ConfUI.Gest_ArticoliFase(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_fase)
					ConfUiHideCtrl(xxo_fase)
				Else
					ConfUiShowCtrl(ec_fase, True)
					ConfUiShowCtrl(xxo_fase, True)

					' The phase columns are moved next to the article code and the description.
					' This happens only when the feature is on.
					grvRighe.SetColumnPositionAfter(ec_fase, ec_codart)
					grvRighe.SetColumnPositionAfter(xxo_fase, ec_descr)
				End If

				If Not oApp.ConfUI.Gest_ArticoliAccessori(Me.DittaCorrente) Then
					ConfUiHideCtrl(tlbSelezArtAcc)
					ConfUiHideCtrl(tlbSelezArtSucc)
				Else
					ConfUiShowCtrl(tlbSelezArtAcc, True)
					ConfUiShowCtrl(tlbSelezArtSucc, True)
				End If

				If Not oApp.ConfUI.Gest_ArticoliBarcode(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_matric)
					ConfUiHideCtrl(fmBarcodeIn)
				Else
					ConfUiShowCtrl(ec_matric, False)
					' The barcode panel needs all three conditions: IsBis, an OS type not starting
					' with "WIN", and a non-zero ConfermaRigaBarcode setting. Because And does not
					' short-circuit, the setting is read even when the first tests fail. With no
					' inner Else, the panel otherwise keeps its existing state.
					If IsBis() And Not oApp.SO_TYPE.StartsWith("WIN") And (Val(oMenu.GetSettingBusDitt(Me.DittaCorrente, "Bsveboll", "Opzioni", ".", "ConfermaRigaBarcode", "0", " ", "0")) <> 0) Then
						ConfUiShowCtrl(fmBarcodeIn, True)
					End If
				End If

				' The work-account columns and buttons stay visible if either the active or the
				' passive variant is enabled; they are hidden only when both are off.
				If Not oApp.ConfUI.Gest_ClavAttivo(Me.DittaCorrente) AndAlso Not oApp.ConfUI.Gest_ClavPassivo(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_clanno)
					ConfUiHideCtrl(ec_clnum)
					ConfUiHideCtrl(ec_clriga)
					ConfUiHideCtrl(ec_clserie)
					ConfUiHideCtrl(ec_cltipo)
					ConfUiHideCtrl(tlbBolleCtoLav)
					ConfUiHideCtrl(tlbApriBollaCtoLavcollegata)
				Else
					ConfUiShowCtrl(ec_clanno, False)
					ConfUiShowCtrl(ec_clnum, False)
					ConfUiShowCtrl(ec_clriga, False)
					ConfUiShowCtrl(ec_clserie, False)
					ConfUiShowCtrl(ec_cltipo, False)
					ConfUiShowCtrl(tlbBolleCtoLav, True)
					ConfUiShowCtrl(tlbApriBollaCtoLavcollegata, True)
				End If

				If Not oApp.ConfUI.Gest_CvisPassivo(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_cvanno)
					ConfUiHideCtrl(ec_cvnum)
					ConfUiHideCtrl(ec_cvriga)
					ConfUiHideCtrl(ec_cvserie)
					ConfUiHideCtrl(ec_cvtipo)
					ConfUiHideCtrl(tlbBolleCtoVis)
				Else
					ConfUiShowCtrl(ec_cvanno, False)
					ConfUiShowCtrl(ec_cvnum, False)
					ConfUiShowCtrl(ec_cvriga, False)
					ConfUiShowCtrl(ec_cvserie, False)
					ConfUiShowCtrl(ec_cvtipo, False)
					ConfUiShowCtrl(tlbBolleCtoVis, True)
				End If

				If Not oApp.ConfUI.Gest_OggettiOLE(Me.DittaCorrente) Then
					ConfUiHideCtrl(tlbOggettiAssociati)
					ConfUiHideCtrl(tlbOggettiAssociatiRiga)
				Else
					ConfUiShowCtrl(tlbOggettiAssociati, True)
					ConfUiShowCtrl(tlbOggettiAssociatiRiga, True)
				End If

				If Not oApp.ConfUI.Gest_Valuta(Me.DittaCorrente) Then
					ConfUiHideCtrl(lbEt_valuta)
					ConfUiHideCtrl(edEt_valuta)
					ConfUiHideCtrl(lbXx_valuta)
					ConfUiHideCtrl(edEt_cambio)
				Else
					ConfUiShowCtrl(lbEt_valuta, True)
					ConfUiShowCtrl(edEt_valuta, True)
					ConfUiShowCtrl(lbXx_valuta, True)
					ConfUiShowCtrl(edEt_cambio, True)
				End If

				If Not oApp.ConfUI.Gest_Colli(Me.DittaCorrente) Then
					ConfUiHideCtrl(ec_unmis)
					ConfUiHideCtrl(ec_colli)
					ConfUiHideCtrl(tlbRicalcolaColliQta)
				Else
					ConfUiShowCtrl(ec_unmis, True)
					ConfUiShowCtrl(ec_colli, True)
					ConfUiShowCtrl(tlbRicalcolaColliQta, True)
				End If

				If Not oApp.ConfUI.Gest_DocScorporo(Me.DittaCorrente) Then
					ConfUiHideCtrl(ckEt_scorpo)
				Else
					ConfUiShowCtrl(ckEt_scorpo, True)
				End If

				' Each carrier slot is shown only when the configured count reaches its position.
				' For example, a count of 1 shows the first carrier and hides the second, and a
				' count of 0 hides both.
				nNum = oApp.ConfUI.Num_VettoriDoc(Me.DittaCorrente)
				If nNum < 2 Then
					ConfUiHideCtrl(lbEt_vettor2)
					ConfUiHideCtrl(edEt_vettor2)
					ConfUiHideCtrl(lbXx_vettor2)
				Else
					ConfUiShowCtrl(lbEt_vettor2, True)
					ConfUiShowCtrl(edEt_vettor2, True)
					ConfUiShowCtrl(lbXx_vettor2, True)
				End If
				If nNum < 1 Then
					ConfUiHideCtrl(lbEt_vettor)
					ConfUiHideCtrl(edEt_vettor)
					ConfUiHideCtrl(lbXx_vettor)
				Else
					ConfUiShowCtrl(lbEt_vettor, True)
					ConfUiShowCtrl(edEt_vettor, True)
					ConfUiShowCtrl(lbXx_vettor, True)
				End If

				' The same threshold rule applies to the six row discounts. A count of 3 shows
				' discounts 1 to 3 and hides 4 to 6; a count of 6 or more shows all of them.
				nNum = oApp.ConfUI.Num_ScontiRiga(Me.DittaCorrente)
				If nNum < 6 Then
					ConfUiHideCtrl(ec_scont6)
				Else
					ConfUiShowCtrl(ec_scont6, False)
				End If
				If nNum < 5 Then
					ConfUiHideCtrl(ec_scont5)
				Else
					ConfUiShowCtrl(ec_scont5, False)
				End If
				If nNum < 4 Then
					ConfUiHideCtrl(ec_scont4)
				Else
					ConfUiShowCtrl(ec_scont4, False)
				End If
				If nNum < 3 Then
					ConfUiHideCtrl(ec_scont3)
				Else
					ConfUiShowCtrl(ec_scont3, False)
				End If
				If nNum < 2 Then
					ConfUiHideCtrl(ec_scont2)
				Else
					ConfUiShowCtrl(ec_scont2, True)
				End If
				If nNum < 1 Then
					ConfUiHideCtrl(ec_scont1)
				Else
					ConfUiShowCtrl(ec_scont1, True)
				End If

				' The destination fields follow the same rule: a count of 1 keeps only the first
				' destination, and a count of 2 or more shows both.
				nNum = oApp.ConfUI.Num_DestinazioniDoc(Me.DittaCorrente)
				If nNum < 2 Then
					ConfUiHideCtrl(lbEt_coddest2)
					ConfUiHideCtrl(edEt_coddest2)
					ConfUiHideCtrl(lbXx_coddest2)
				Else
					ConfUiShowCtrl(lbEt_coddest2, True)
					ConfUiShowCtrl(edEt_coddest2, True)
					ConfUiShowCtrl(lbXx_coddest2, True)
				End If
				If nNum < 1 Then
					ConfUiHideCtrl(lbEt_coddest)
					ConfUiHideCtrl(edEt_coddest)
					ConfUiHideCtrl(lbXx_coddest)
				Else
					ConfUiShowCtrl(lbEt_coddest, True)
					ConfUiShowCtrl(edEt_coddest, True)
					ConfUiShowCtrl(lbXx_coddest, True)
				End If

				If Not oApp.ConfUI.Gest_Provvigioni(Me.DittaCorrente) Then
					ConfUiHideCtrl(fmProvvigioni)
					ConfUiHideCtrl(fmProvvigioni2)
					ConfUiHideCtrl(ec_codagen5)
					ConfUiHideCtrl(xxo_desagen5)
					ConfUiHideCtrl(ec_flprov5val)
					ConfUiHideCtrl(ec_flprov5mod)
					ConfUiHideCtrl(ec_provv5)
					ConfUiHideCtrl(ec_vprovv5)
					ConfUiHideCtrl(ec_codagen4)
					ConfUiHideCtrl(xxo_desagen4)
					ConfUiHideCtrl(ec_flprov4val)
					ConfUiHideCtrl(ec_flprov4mod)
					ConfUiHideCtrl(ec_provv4)
					ConfUiHideCtrl(ec_vprovv4)
					ConfUiHideCtrl(ec_codagen3)
					ConfUiHideCtrl(xxo_desagen3)
					ConfUiHideCtrl(ec_flprov3val)
					ConfUiHideCtrl(ec_flprov3mod)
					ConfUiHideCtrl(ec_provv3)
					ConfUiHideCtrl(ec_vprovv3)
					ConfUiHideCtrl(ec_codagen2)
					ConfUiHideCtrl(xxo_desagen2)
					ConfUiHideCtrl(ec_flprov2val)
					ConfUiHideCtrl(ec_flprov2mod)
					ConfUiHideCtrl(ec_provv2)
					ConfUiHideCtrl(ec_vprovv2)
					ConfUiHideCtrl(ec_codagen)
					ConfUiHideCtrl(xxo_desagen)
					ConfUiHideCtrl(ec_flprov1val)
					ConfUiHideCtrl(ec_flprov1mod)
					ConfUiHideCtrl(ec_provv)
					ConfUiHideCtrl(ec_vprovv)
				Else
					' With commissions enabled, the first agent's columns are always shown; only
					' agents 2 to 5 depend on the branch below.
					ConfUiShowCtrl(fmProvvigioni, True)

					ConfUiShowCtrl(ec_codagen, False)
					ConfUiShowCtrl(xxo_desagen, False)
					ConfUiShowCtrl(ec_flprov1val, False)
					ConfUiShowCtrl(ec_flprov1mod, False)
					ConfUiShowCtrl(ec_provv, False)
					ConfUiShowCtrl(ec_vprovv, False)

					' When bMandati is set, agents 2 to 5 are all shown regardless of the
					' configured agent count.
					If bMandati Then
						ConfUiShowCtrl(fmProvvigioni2, True)

						ConfUiShowCtrl(ec_codagen5, False)
						ConfUiShowCtrl(xxo_desagen5, False)
						ConfUiShowCtrl(ec_flprov5val, False)
						ConfUiShowCtrl(ec_flprov5mod, False)
						ConfUiShowCtrl(ec_provv5, False)
						ConfUiShowCtrl(ec_vprovv5, False)
						ConfUiShowCtrl(lbEt_codagen5, True)
						ConfUiShowCtrl(edEt_codagen5, True)
						ConfUiShowCtrl(lbXx_codagen5, True)
						ConfUiShowCtrl(edEt_totprov5, True)

						ConfUiShowCtrl(ec_codagen4, False)
						ConfUiShowCtrl(xxo_desagen4, False)
						ConfUiShowCtrl(ec_flprov4val, False)
						ConfUiShowCtrl(ec_flprov4mod, False)
						ConfUiShowCtrl(ec_provv4, False)
						ConfUiShowCtrl(ec_vprovv4, False)
						ConfUiShowCtrl(lbEt_codagen4, True)
						ConfUiShowCtrl(edEt_codagen4, True)
						ConfUiShowCtrl(lbXx_codagen4, True)
						ConfUiShowCtrl(edEt_totprov4, True)

						ConfUiShowCtrl(ec_codagen3, False)
						ConfUiShowCtrl(xxo_desagen3, False)
						ConfUiShowCtrl(ec_flprov3val, False)
						ConfUiShowCtrl(ec_flprov3mod, False)
						ConfUiShowCtrl(ec_provv3, False)
						ConfUiShowCtrl(ec_vprovv3, False)
						ConfUiShowCtrl(lbEt_codagen3, True)
						ConfUiShowCtrl(edEt_codagen3, True)
						ConfUiShowCtrl(lbXx_codagen3, True)
						ConfUiShowCtrl(edEt_totprov3, True)

						ConfUiShowCtrl(ec_codagen2, False)
						ConfUiShowCtrl(xxo_desagen2, False)
						ConfUiShowCtrl(ec_flprov2val, False)
						ConfUiShowCtrl(ec_flprov2mod, False)
						ConfUiShowCtrl(ec_provv2, False)
						ConfUiShowCtrl(ec_vprovv2, False)
						ConfUiShowCtrl(lbEt_codagen2, True)
						ConfUiShowCtrl(edEt_codagen2, True)
						ConfUiShowCtrl(lbXx_codagen2, True)
						ConfUiShowCtrl(edEt_totprov2, True)
					Else
						' Otherwise the agent count drives agents 2 to 5 with the threshold rule.
						' For example, a count of 3 shows agents 2 and 3, and hides agents 4 and
						' 5, both their grid columns and their header fields.
						nNum = oApp.ConfUI.Num_AgentiDoc(Me.DittaCorrente)
						If nNum < 5 Then
							ConfUiHideCtrl(ec_codagen5)
							ConfUiHideCtrl(xxo_desagen5)
							ConfUiHideCtrl(ec_flprov5val)
							ConfUiHideCtrl(ec_flprov5mod)
							ConfUiHideCtrl(ec_provv5)
							ConfUiHideCtrl(ec_vprovv5)
							ConfUiHideCtrl(lbEt_codagen5)
							ConfUiHideCtrl(edEt_codagen5)
							ConfUiHideCtrl(lbXx_codagen5)
							ConfUiHideCtrl(edEt_totprov5)
						Else
							ConfUiShowCtrl(ec_codagen5, False)
							ConfUiShowCtrl(xxo_desagen5, False)
							ConfUiShowCtrl(ec_flprov5val, False)
							ConfUiShowCtrl(ec_flprov5mod, False)
							ConfUiShowCtrl(ec_provv5, False)
							ConfUiShowCtrl(ec_vprovv5, False)
							ConfUiShowCtrl(lbEt_codagen5, True)
							ConfUiShowCtrl(edEt_codagen5, True)
							ConfUiShowCtrl(lbXx_codagen5, True)
							ConfUiShowCtrl(edEt_totprov5, True)
						End If
						If nNum < 4 Then
							ConfUiHideCtrl(ec_codagen4)
							ConfUiHideCtrl(xxo_desagen4)
							ConfUiHideCtrl(ec_flprov4val)
							ConfUiHideCtrl(ec_flprov4mod)
							ConfUiHideCtrl(ec_provv4)
							ConfUiHideCtrl(ec_vprovv4)
							ConfUiHideCtrl(lbEt_codagen4)
							ConfUiHideCtrl(edEt_codagen4)
							ConfUiHideCtrl(lbXx_codagen4)
							ConfUiHideCtrl(edEt_totprov4)
						Else
							ConfUiShowCtrl(ec_codagen4, False)
							ConfUiShowCtrl(xxo_desagen4, False)
							ConfUiShowCtrl(ec_flprov4val, False)
							ConfUiShowCtrl(ec_flprov4mod, False)
							ConfUiShowCtrl(ec_provv4, False)
							ConfUiShowCtrl(ec_vprovv4, False)
							ConfUiShowCtrl(lbEt_codagen4, True)
							ConfUiShowCtrl(edEt_codagen4, True)
							ConfUiShowCtrl(lbXx_codagen4, True)
							ConfUiShowCtrl(edEt_totprov4, True)
						End If
						If nNum < 3 Then
							ConfUiHideCtrl(ec_codagen3)
							ConfUiHideCtrl(xxo_desagen3)
							ConfUiHideCtrl(ec_flprov3val)
							ConfUiHideCtrl(ec_flprov3mod)
							ConfUiHideCtrl(ec_provv3)
							ConfUiHideCtrl(ec_vprovv3)
							ConfUiHideCtrl(lbEt_codagen3)
							ConfUiHideCtrl(edEt_codagen3)
							ConfUiHideCtrl(lbXx_codagen3)
							ConfUiHideCtrl(edEt_totprov3)
						Else
							ConfUiShowCtrl(ec_codagen3, False)
							ConfUiShowCtrl(xxo_desagen3, False)
							ConfUiShowCtrl(ec_flprov3val, False)
							ConfUiShowCtrl(ec_flprov3mod, False)
							ConfUiShowCtrl(ec_provv3, False)
							ConfUiShowCtrl(ec_vprovv3, False)
							ConfUiShowCtrl(lbEt_codagen3, True)
							ConfUiShowCtrl(edEt_codagen3, True)
							ConfUiShowCtrl(lbXx_codagen3, True)
							ConfUiShowCtrl(edEt_totprov3, True)
						End If
						If nNum < 2 Then
							ConfUiHideCtrl(ec_codagen2)
							ConfUiHideCtrl(xxo_desagen2)
							ConfUiHideCtrl(ec_flprov2val)
							ConfUiHideCtrl(ec_flprov2mod)
							ConfUiHideCtrl(ec_provv2)
							ConfUiHideCtrl(ec_vprovv2)
							ConfUiHideCtrl(lbEt_codagen2)
							ConfUiHideCtrl(edEt_codagen2)
							ConfUiHideCtrl(lbXx_codagen2)
							ConfUiHideCtrl(edEt_totprov2)
						Else
							ConfUiShowCtrl(ec_codagen2, False)
							ConfUiShowCtrl(xxo_desagen2, False)
							ConfUiShowCtrl(ec_flprov2val, False)
							ConfUiShowCtrl(ec_flprov2mod, False)
							ConfUiShowCtrl(ec_provv2, False)
							ConfUiShowCtrl(ec_vprovv2, False)
							ConfUiShowCtrl(lbEt_codagen2, True)
							ConfUiShowCtrl(edEt_codagen2, True)
							ConfUiShowCtrl(lbXx_codagen2, True)
							ConfUiShowCtrl(edEt_totprov2, True)
						End If
					End If
				End If

				' Row measures follow the threshold rule too: a count of 2 shows measures 1 and 2
				' and hides measure 3.
				nNum = oApp.ConfUI.Num_MisureRiga(Me.DittaCorrente)
				If nNum < 3 Then
					ConfUiHideCtrl(ec_misura3)
				Else
					ConfUiShowCtrl(ec_misura3, False)
				End If
				If nNum < 2 Then
					ConfUiHideCtrl(ec_misura2)
				Else
					ConfUiShowCtrl(ec_misura2, False)
				End If
				If nNum < 1 Then
					ConfUiHideCtrl(ec_misura1)
				Else
					ConfUiShowCtrl(ec_misura1, False)
				End If

				' The header label and field are toggled through Visible directly, while the grid
				' columns go through the ConfUi helpers.
				If Not oApp.ConfUI.Gest_Appalti(Me.DittaCorrente) Then
					lbCodappa.Visible = False
					lbXx_desappa.Visible = False
					edEt_codappa.Visible = False
					ConfUiHideCtrl(ec_codappa)
					ConfUiHideCtrl(xx_desappa)
				Else
					lbCodappa.Visible = True
					lbXx_desappa.Visible = True
					edEt_codappa.Visible = True
					ConfUiShowCtrl(ec_codappa, True)
					ConfUiShowCtrl(xx_desappa, True)
				End If

				' The travel-code fields are only hidden here when the module flag is off. Nothing
				' in this method shows them again.
				If Not oCleBoll.bModSup2KSP Then
					lbEt_codviag.Visible = False
					edEt_codviag.Visible = False
				End If
			End If

			' The layout part runs whether or not document management is enabled. Layouts 1, 3, 5
			' and 6 are either set up or removed according to their feature, while layouts 2, 4, 7
			' and 8 are always set up.
			If Not oApp.ConfUI.Gest_Provvigioni(Me.DittaCorrente) Then
				grvRighe.NTSRemoveLayout(1)
			Else
				InitControls_LayoutGriglie(1)
			End If

			InitControls_LayoutGriglie(2)

			If Not oApp.ConfUI.Gest_Commesse(Me.DittaCorrente) Then
				grvRighe.NTSRemoveLayout(3)
			Else
				InitControls_LayoutGriglie(3)
			End If

			InitControls_LayoutGriglie(4)

			If Not oCleBoll.bModPM Then
				grvRighe.NTSRemoveLayout(5)
			Else
				InitControls_LayoutGriglie(5)
			End If

			' This is a bit test on the company modules. For example, a value of 65 gives 65 And
			' 64 = 64, so layout 6 is set up; a value of 63 gives 0, so it is removed.
			If (oCleBoll.lModuliDittaDitt And 64) = 0 Then
				grvRighe.NTSRemoveLayout(6)
			Else
				InitControls_LayoutGriglie(6)
			End If

			InitControls_LayoutGriglie(7)
			InitControls_LayoutGriglie(8)

			Return True

		Catch ex As Exception
			' After the error is reported, execution leaves the Catch and reaches End Function
			' without a Return, so the caller receives False. Any blocks not yet reached stay as
			' they were.
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Function


End Class
