' Handles the first two start-up events of a delivery-document form that works through oCleBoll
' and three bound tables. Load hides every grid column not in a fixed list and stops there when
' bPreload is set. Otherwise it builds an empty DataSet with TESTA, TESTAC and CORPO tables, binds
' it, puts the form in state 0 and restores saved toolbar options for the current company.
' ActivatedFirst runs afterwards: it proposes document type, year and series from settings, then
' reads oCallParams to create, open or import into a document by calling the same toolbar click
' handlers a user would press. Both handlers pass exceptions to GestError and always restore the
' default cursor in Finally.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
	Inherits FRM__CHIL

#Region " Variables "

#End Region

#Region " Automation "

#Region " Controls Declarations "

#End Region

	Public Overridable Sub FRMVEBOLL_T_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try
			' The minimize button is removed only when the form is shown modally.
			If Me.Modal Then
				Me.MinimizeBox = False
			End If

			'Nome statico colonna della grid Righe
			Dim gcGrvRighe As NTSGridColumn
			' A column named in the list keeps the visibility it already has, and any other column
			' is hidden. This runs before the bPreload exit, so preloaded forms are also affected.
			For Each gcGrvRighe In Me.grvRighe.Columns
				Select Case gcGrvRighe.Name
					Case "ec_riga", "ec_codart", "ec_descr", "ec_unmis", "ec_colli", "ec_ump", _
						 "ec_quant", "ec_prezzo", "ec_scont1", "ec_scont2", "ec_stasino", _
						 "ec_valore", "ec_note", "ec_oranno", "ec_orserie", "ec_ornum", "ec_orriga", _
						 "ec_salcon", "ec_npanno", "ec_npserie", "ec_npnum", "ec_npriga", "ec_npsalcon"
						'Non faccio niente
					Case Else
						CType(gcGrvRighe, NTSGridColumn).Visible = False 'La visibilità c'è solo durante il disegno
				End Select
			Next

			' When preloading, everything below is skipped, but the Finally block still resets the
			' cursor.
			If bPreload Then Exit Sub

			Me.Cursor = Cursors.WaitCursor

			' Combos are filled here so that ActivatedFirst can later pick a document type among
			' cbTipoDoc values.
			CaricaCombo()
			InitControls()

			'Visualizzo la parte iniziale della funzione
			tsBoll.SelectedTabPageIndex = 0

			'Collego al DataSource i vari componenti
			NTSFormClearDataBinding(Me)
			' Old bindings are cleared before a new DataSet is created. TESTA feeds dcBoll, TESTAC
			' feeds dcBollc, and CORPO feeds the rows grid through dcBollRighe.
			dsBoll = New DataSet
			dsBoll.Tables.Add("TESTA")
			dsBoll.Tables.Add("TESTAC")
			dsBoll.Tables.Add("CORPO")
			dcBoll.DataSource = dsBoll.Tables("TESTA")
			dcBollc.DataSource = dsBoll.Tables("TESTAC")
			dsBoll.AcceptChanges()
			dcBollRighe.DataSource = dsBoll.Tables("CORPO")
			SetStato(0, False) 'Stato 0

			' lettura ordine delle righe
			Dim sOrdina As String = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "RECENT", ".", "RecordOrdinaModo", "0", " ", "0")
			' A stored "1", "2" or "3" sorts rows by article code, description or commessa. Any
			' other value, including the default "0", sorts by row number. Each case presses the
			' button and calls its handler with Nothing for both sender and args.
			Select Case sOrdina
				Case "1"	: tlbOrdinaRigheCodiceArticolo.Down = True : tlbOrdinaRigheCodiceArticolo_ItemClick(Nothing, Nothing)
				Case "2"	: tlbOrdinaRigheDescrizione.Down = True : tlbOrdinaRigheDescrizione_ItemClick(Nothing, Nothing)
				Case "3"	: tlbOrdinaRigheCommessa.Down = True : tlbOrdinaRigheCommessa_ItemClick(Nothing, Nothing)
				Case Else	: tlbOrdinaRigheRiga.Down = True : tlbOrdinaRigheRiga_ItemClick(Nothing, Nothing)
			End Select

			edEt_datapag.Enabled = False
			' The setting strings are assigned to Boolean Checked through VB conversion, so the
			' default "0" gives False.
			tlbStampaEtichetteFinale.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "ReportStampaEtiFin", "0", " ", "0")
			tlbStampaEtichetteSovrac.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "ReportStampaEtiSov", "0", " ", "0")
			tlbRiapriDopoSalva.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "RiapriDopoSalva", "0", " ", "0")
			tlbSalvanuovo.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "Salvanuovo", "0", " ", "0")

			' Only bit value 4 of the company modules decides bModSupRme. When it is clear, both
			' items are hidden and their shortcuts are removed so the keys no longer fire them.
			oCleBoll.bModSupRme = ((oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 4) <> 0)
			If Not oCleBoll.bModSupRme Then
				tlbSiub.Visible = False : tlbSiub.ItemShortcut = Nothing
				tlbGiub.Visible = False : tlbGiub.ItemShortcut = Nothing
			End If

			GctlTipoDoc = "" : GctlSetRoules()

			' Called after its Checked state was restored, so the handler works with the saved
			' value.
			tlbSalvanuovo_ItemClick(tlbSalvanuovo, Nothing)
		Catch ex As Exception
			Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			Me.Cursor = Cursors.Default
		End Try

	End Sub

	Public Overridable Sub FRMVEBOLL_T_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
		Try
			Me.Cursor = Cursors.WaitCursor

			' If company data cannot be read, nothing is proposed and oCallParams is ignored.
			If Not LeggiDatiDitta() Then Exit Sub

			'Propongo cbTipoDoc
			cbTipoDoc.SelectedValue = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastTipoDoc", " ", " ", "A")
			' A saved type not present among the combo values leaves SelectedIndex at -1, so the
			' first entry is chosen instead.
			If cbTipoDoc.SelectedIndex = -1 Then cbTipoDoc.SelectedIndex = 0

			edAnnoDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastAnnoDoc", DateTime.Now.Year.ToString, " ", DateTime.Now.Year.ToString)

			' PadLeft(1) guarantees at least one character, so an empty saved series becomes a
			' single space.
			edSerieDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastSerieDoc", " ", " ", " ").PadLeft(1)
			' Raised explicitly so the type-change logic runs with the proposed year and series
			' already set.
			cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)

			'Apertura in Inserimento Nuovo da Tipo Movimento
			If Not oCallParams Is Nothing Then

				' Select Case True runs only the first true branch: strParam wins over dPar1,
				' which wins over ctlPar1.
				Select Case True
					Case oCallParams.strParam <> ""
						' Element 0 selects the action and the remaining ';'-separated elements
						' are positional, as listed beside each case.
						Dim aCallParams() As String = oCallParams.strParam.Split(";"c)

						Select Case aCallParams(0)
							Case "NUOV"			'Nuova nX=TipoDoc;nX=Serie;nX=Conto;nX=TipoBF;nX=Commessa;nX=Magazzino;nX=CodicePagamento;sX=Riferimento

								' Type "U" is looked up and selected as "T". If no combo row has
								' that cod, the method leaves without creating anything.
								If tlbNuovo.Visible And tlbNuovo.Enabled Then
									'Verifica che il documento esista
									If cbTipoDoc.DataSource.Select("cod = '" & IIf(aCallParams(1) = "U", "T", aCallParams(1)).ToString & "'").Length = 0 Then
										Exit Sub
									Else
										cbTipoDoc.SelectedValue = IIf(aCallParams(1) = "U", "T", aCallParams(1)).ToString
									End If

									If cbTipoDoc.SelectedIndex = -1 Then
										cbTipoDoc.SelectedIndex = 0
									Else
										edSerieDoc.Text = aCallParams(2)

										tlbNuovo_ItemClick(tlbNuovo, Nothing)
										' An empty dttET after tlbNuovo means no header was
										' created, so the fields are left untouched.
										If oCleBoll.dttET.Rows.Count = 0 Then Exit Sub 'Esco

										edEt_conto.Text = NTSCInt(aCallParams(3)).ToString
										edEt_tipobf.Text = NTSCInt(aCallParams(4)).ToString
										edEt_commeca.Text = NTSCInt(aCallParams(5)).ToString
										edEt_codpaga.Text = NTSCInt(aCallParams(7)).ToString
										edEt_riferim.Text = aCallParams(8)
										oApp.MsgBoxErr("Messaggio per programmatore: caricare/proporre righe documento da motrans ...")
									End If

								End If

							' Same checks as NUOV, but element 2 is the year and only the account
							' is filled in afterwards.
							Case "NUOD"			'Nuova nX=TipoDoc;nX=Anno;nX=Conto

								If tlbNuovo.Visible And tlbNuovo.Enabled Then
									'Verifica che il documento esista
									If cbTipoDoc.DataSource.Select("cod = '" & IIf(aCallParams(1) = "U", "T", aCallParams(1)).ToString & "'").Length = 0 Then
										Exit Sub
									Else
										cbTipoDoc.SelectedValue = IIf(aCallParams(1) = "U", "T", aCallParams(1)).ToString
									End If

									If cbTipoDoc.SelectedIndex = -1 Then
										cbTipoDoc.SelectedIndex = 0
									Else
										edAnnoDoc.Text = NTSCInt(aCallParams(2)).ToString
										tlbNuovo_ItemClick(tlbNuovo, Nothing)
										If oCleBoll.dttET.Rows.Count = 0 Then Exit Sub 'Esco

										If bPreload Then edEt_caustra.Text = "0"
										edEt_conto.NTSTextDB = NTSCInt(aCallParams(3)).ToString
									End If

								End If

							Case "EVAD"		'Edit Avanzato nX=TipoDoc;nX=Anno;nX=Serie
								' Unlike NUOV and NUOD, the values go straight into the controls
								' without checking toolbar state or that the type exists.
								cbTipoDoc.SelectedValue = aCallParams(1) : edAnnoDoc.Text = aCallParams(2) : edSerieDoc.Text = aCallParams(3)
								tlbNuovo_ItemClick(tlbNuovo, Nothing)

								' Stops unless a header exists and a document number was assigned.
								If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 OrElse NTSCInt(edNumDoc.Text) = 0 Then Exit Sub

								' Row 0 of the passed table supplies the account before its rows
								' are imported as "R" through ImportaOrdini.
								Dim dtZoom As DataTable = oCallParams.ctlPar1
								edEt_conto.NTSTextDB = NTSCStr(dtZoom.Rows(0).Item("xx_conto"))

								oCleBoll.ImportaOrdini("R", dtZoom)

								bChiudiRitornoStato0 = True

							Case "EVNO"
								cbTipoDoc.SelectedValue = aCallParams(1) : edAnnoDoc.Text = aCallParams(2) : edSerieDoc.Text = aCallParams(3)
								tlbNuovo_ItemClick(tlbNuovo, Nothing)

								If oCleBoll.dttET.Rows.Count = 0 Then Exit Sub

								Dim dtZoom As DataTable = oCallParams.ctlPar1
								edEt_conto.NTSTextDB = NTSCStr(dtZoom.Rows(0).Item("tm_conto"))

								oCleBoll.ImportaNote(dtZoom)

								bChiudiRitornoStato0 = True

								' Each dttEC row whose five key fields (tipo, anno, serie, numero,
								' riga) match no selected row is deleted. AcceptChanges then
								' commits those deletions.
								If Not oCallParams.ctlPar2 Is Nothing Then
									Dim dtrZoom() As DataRow = oCallParams.ctlPar2
									'esclusione dall'elenco dei record non selezionati
									For Each dRow As DataRow In oCleBoll.dttEC.Rows
										Dim bFound As Boolean = False
										For Each dRowFromZoomRighe As DataRow In dtrZoom
											If CStrSQL(dRowFromZoomRighe("mm_tipork")) = CStrSQL(dRow("ec_nptipo")) AndAlso _
												NTSCInt(dRowFromZoomRighe("mm_anno")) = NTSCInt(dRow("ec_npanno")) AndAlso _
												CStrSQL(dRowFromZoomRighe("mm_serie")) = CStrSQL(dRow("ec_npserie")) AndAlso _
												NTSCInt(dRowFromZoomRighe("mm_numdoc")) = NTSCInt(dRow("ec_npnum")) AndAlso _
												NTSCInt(dRowFromZoomRighe("mm_riga")) = NTSCInt(dRow("ec_npriga")) Then
												bFound = True
												Exit For
											End If
										Next
										If Not bFound Then
											dRow.Delete()
										End If
									Next
									oCleBoll.dttEC.AcceptChanges()
								End If

							' Any other first element opens an existing document whose number is
							' element 4, provided Apri is visible and enabled.
							Case Else			'Apertura nX=TipoDoc;nX=Anno;nX=Serie;nX=Numero

								If tlbApri.Visible And tlbApri.Enabled Then
									'Verifica che il documento esista
									If cbTipoDoc.DataSource.Select("cod = '" & IIf(aCallParams(1) = "U", "T", aCallParams(1)).ToString & "'").Length = 0 Then
										Exit Sub
									Else
										cbTipoDoc.SelectedValue = IIf(aCallParams(1) = "U", "T", aCallParams(1)).ToString
									End If

									If cbTipoDoc.SelectedIndex = -1 Then
										cbTipoDoc.SelectedIndex = 0
									Else
										edAnnoDoc.Text = NTSCInt(aCallParams(2)).ToString
										edSerieDoc.Text = aCallParams(3)
										edNumDoc.Text = NTSCInt(aCallParams(4)).ToString
										tlbApri_ItemClick(tlbApri, Nothing)
									End If

								End If

						End Select

					' A nonzero dPar1 only stores a proposed account, and no document is opened
					' here.
					Case oCallParams.dPar1 <> 0 : lContoProposto = NTSCInt(oCallParams.dPar1)
					' ctlPar1 is a list of documents and strPar5 holds the tipo;anno;serie;numero
					' of the one to show first. The match is on text, so "12" and "012" differ.
					Case Not oCallParams.ctlPar1 Is Nothing
						bNoResetDttOpens = True
						dttOpens = oCallParams.ctlPar1
						Dim aParams() As String = oCallParams.strPar5.Split(";"c)

						Dim bCorrente As Boolean = False
						For lIndex As Integer = 0 To dttOpens.Rows.Count - 1

							If CStr(aParams(0)) = CStr(dttOpens.Rows(lIndex).Item("tm_tipork").ToString) And _
									 CStr(aParams(1)) = CStr(dttOpens.Rows(lIndex).Item("tm_anno").ToString) And _
									 CStr(aParams(2)) = CStr(dttOpens.Rows(lIndex).Item("tm_serie").ToString) And _
									 CStr(aParams(3)) = CStr(dttOpens.Rows(lIndex).Item("tm_numdoc").ToString) Then

								cbTipoDoc.SelectedValue = dttOpens.Rows(lIndex).Item("tm_tipork").ToString
								edAnnoDoc.Text = dttOpens.Rows(lIndex).Item("tm_anno").ToString
								edSerieDoc.Text = dttOpens.Rows(lIndex).Item("tm_serie").ToString
								edNumDoc.Text = dttOpens.Rows(lIndex).Item("tm_numdoc").ToString
								tlbApri_ItemClick(tlbApri, Nothing)
								bCorrente = True
								Exit For
							End If
						Next

						' When no row matches, the first document of the list is opened instead.
						If Not bCorrente Then
							cbTipoDoc.SelectedValue = dttOpens.Rows(0).Item("tm_tipork").ToString
							edAnnoDoc.Text = dttOpens.Rows(0).Item("tm_anno").ToString
							edSerieDoc.Text = dttOpens.Rows(0).Item("tm_serie").ToString
							edNumDoc.Text = dttOpens.Rows(0).Item("tm_numdoc").ToString
							tlbApri_ItemClick(tlbApri, Nothing)
						End If

				End Select
			End If

		Catch ex As Exception
			Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			Me.Cursor = Cursors.Default
		End Try

	End Sub

#End Region

End Class
