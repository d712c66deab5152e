' Launches the label-printing child BSMGETTE and the price-list lookup FRMMGLIST, passing them a
' semicolon-separated string or a CLE__CLDP object and copying a chosen price back into the
' focused row of grvRighe. It also fills a two-row size grid for the current row from CORPOTC,
' shows stock figures for an article, resolves "#" variables from the TESTA header row, and
' switches the currency-related controls. Most methods read the focused row of grvRighe, the
' tables of dsGsor and row 0 of oCleGsor.dttET. Errors are passed to GestError, so the functions
' then return False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System.Windows.Forms
Imports System.Data
Imports System.io

Partial Public Class FRMORGSOR_T
	Inherits SytaVan.FRM__CHIL

	'***************
	'Variabili form:
	'***************

	Public WithEvents grTco As SytaVan.NTSGrid

	'****************************************************************************************
	Public Function ApriEtichette(ByVal nCome As Integer) As Boolean
		'****************************************************************************************
		Dim drc() As DataRow
		Dim dttValuta As New DataTable
		Dim dttTagl As New DataTable
		Dim bTagl As Boolean
		Dim strNumDoc As String = ""
		Dim strCodice As String = ""
		Dim strValore As String = ""
		Dim i As Integer

		Try
			' nCome = 0 prints labels for the focused row's article only; any other value prints
			' for the whole document, using header row 0 of dttET.
			If nCome = 0 Then
				If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
					strCodice = CStr(grvRighe.NTSGetCurrentDataRow("ec_codart").ToString)
					If strCodice.Trim <> "" Then
						' The code is padded to CodartMaxLen and cut to that length before the
						' lookup, so a short code gets trailing spaces and a long one is
						' truncated.
						strCodice = strCodice.PadRight(CLN__STD.CodartMaxLen).Substring(0, CLN__STD.CodartMaxLen)
						' dttValuta receives the ARTICO row; bTagl becomes True only when
						' ar_codtagl is nonzero and the TABTAGL lookup for that code also
						' succeeds.
						If oMenu.ValCodiceDb(strCodice, DittaCorrente, "ARTICO", "S", "", dttValuta) Then
							If NTSCInt(dttValuta.Rows(0).Item("ar_codtagl")) <> 0 Then
								If oMenu.ValCodiceDb(NTSCStr(dttValuta.Rows(0).Item("ar_codtagl")), DittaCorrente, "TABTAGL", "N", "", dttTagl) Then
									bTagl = True
								End If
							End If
						End If
						If bTagl Then
							'costruzione stringa che mi permetta di passare al BSMGETTE tutte le
							'variabili
							drc = dsGsor.Tables("CORPOTC").Select("codditt = " & CStrSQL(DittaCorrente) & " AND ec_tipork = " & CStrSQL(grvRighe.NTSGetCurrentDataRow("ec_tipork")) & " AND ec_anno = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_anno")) & " AND ec_serie = " & CStrSQL(grvRighe.NTSGetCurrentDataRow("ec_serie")) & " AND ec_numdoc = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_numdoc")) & " AND ec_riga = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_riga")))
							' The string is "ATC;code;" followed by 24 pairs of "size
							' description;quantity;". drc(0) needs a CORPOTC row matching the
							' row's full document key.
							strValore = "ATC;" & strCodice & ";"
							For i = 1 To 24
								' Indexes below 10 get a leading zero, so i = 3 reads tb_dest03
								' and ec_quant03, and i = 12 reads tb_dest12.
								strValore = strValore & NTSCStr(dttTagl.Rows(0).Item("tb_dest" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
								strValore = strValore & NTSCStr(drc(0).Item("ec_quant" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
							Next

							oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 130414428662140856, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strValore, True, True)
						Else
							' Without a size table a label is requested only for a positive
							' quantity, and NTSCInt turns the quantity into an integer.
							If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_quant")) > 0 Then
								Dim nAppo As Integer
								nAppo = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_quant"))
								' PadLeft then Right gives exactly 9 characters: 42 becomes seven
								' spaces plus "42", and a number over 9 digits keeps only its last
								' 9 digits.
								strNumDoc = nAppo.ToString.PadLeft(9)
								strNumDoc = Microsoft.VisualBasic.Right(strNumDoc, 9)
								strValore = "ART;" & strCodice & ";" & strNumDoc & ";"
								oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128776135292156000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strValore, True, True)

							End If
						End If
					End If
				End If
			Else
				Dim nAppo As Integer
				' The document number gets the same 9-character right-aligned format as the
				' quantity in the single-article case.
				nAppo = CLN__STD.NTSCInt(oCleGsor.dttET.Rows(0).Item("et_numdoc"))
				strNumDoc = nAppo.ToString.PadLeft(9)
				strNumDoc = Microsoft.VisualBasic.Right(strNumDoc, 9)
				' The string is "ORD;tipork;anno;serie;numdoc;" plus a last field holding a
				' right-aligned zero in the same 9-character width.
				strValore = "ORD;" & oCleGsor.dttET.Rows(0).Item("et_tipork").ToString & ";" & NTSCInt(oCleGsor.dttET.Rows(0).Item("et_anno")).ToString & ";" & oCleGsor.dttET.Rows(0).Item("et_serie").ToString & ";" & strNumDoc & ";        0;"
				oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128553214063728000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strValore, True, True)
			End If
			' True is returned even when no label was requested, for example on an empty article
			' code or a zero quantity.
			Return True

		Catch fxErr As Exception
			Dim strErr As String
			' After GestError the function reaches its end without a Return and gives the default
			' False.
			strErr = GestError(fxErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try
	End Function

	'****************************************************************************************
	Public Function ApriVisualizzaListini(ByVal nTipoCol As Integer) As Boolean
		'****************************************************************************************
		Dim rwListi As DataRow
		Dim nProg As Integer = 0
		Dim clc As CLE__CLDP = Nothing
		Dim strAppo() As String = Nothing
		Dim strNomVar As String
		Dim strNomeStampe As String

		Try

			' The checks run in this order, and the first one that fails shows its message and
			' returns False.
			If Not grRighe.Focused Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128680972342812500, "Posizionarsi prima su una riga di griglia in una colonna prezzo"))
				Return False

			ElseIf NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128680973032031250, "Inserire prima il codice articolo"))
				Return False

			ElseIf NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
				' An ec_umprz value of "S" marks prices kept in a unit other than the main one,
				' and those rows are refused.
				oApp.MsgBoxErr(oApp.Tr(Me, 129048480725404383, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & "riferiti ad una unità di misura diversa dalla principale."))
				Return False

			ElseIf oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" And oCleGsor.bTerzista = False Then
				' Documents of type "H" are allowed only when bTerzista is True.
				oApp.MsgBoxErr(oApp.Tr(Me, 128776135985532000, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
				Return False

			Else
				' clc carries the inputs to the price-list program and is read back afterwards,
				' with dPar4 holding the price, dPar5 its currency and ctlPar1 the chosen row.
				clc = New CLE__CLDP

				'****************************************************************************************************
				' Per richiamare il programma e passargli dall'applicazione corrente le variabili di selezione
				'****************************************************************************************************

				'Costruisce una classe cle__cldp che gli indica quale programma eseguire, quali il form chiamante, la ditta e quale codice precaricare
				With clc
					.Ditta = DittaCorrente
					.strNomProg = "BNORGSOR"

					' The inputs are the article code, the document date text, the row's phase and
					' the account number from edEt_conto.
					.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
					.strPar2 = edet_datdoc.Text

					.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))

					.dPar3 = NTSCInt(edEt_conto.Text)
					' dPar4 and dPar5 are reset to 0 so that a 0 after the call can be read as no
					' price chosen.
					.dPar4 = 0
					.dPar5 = 0
					.ctlPar1 = Nothing
				End With

				strNomVar = "SytaVan"
				strNomeStampe = "FRMMGLIST"
				' The results are read from clc as soon as this call returns.
				oMenu.RunChild(strNomVar, strNomeStampe, "", DittaCorrente, "", "BNMGDOCU", clc, "", True, True)

				' A zero price is treated the same as no selection and nothing is copied.
				If clc.dPar4 = 0 Then
					Return False

				ElseIf (NTSCInt(edEt_valuta.Text) <> NTSCInt(clc.dPar5)) Then
					' The price is refused when its currency code differs from the document's; for
					' example, price currency 1 with document currency 0 shows this message.
					oApp.MsgBoxErr(oApp.Tr(Me, 129048480855563965, "Non è possibile riportare il prezzo in quanto il prezzo selezionato riporta una valuta (|" & clc.dPar5.ToString & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
					Return False

				Else

					' When ctlPar1 is set it is used as a DataRow, and its lc_codtpro and lc_netto
					' values are copied to the row.
					If Not (clc.ctlPar1 Is Nothing) Then
						rwListi = clc.ctlPar1

						grvRighe.NTSGetCurrentDataRow().Item("ec_codtpro") = rwListi.Item("lc_codtpro")
						grvRighe.NTSGetCurrentDataRow().Item("ec_flprznet") = rwListi.Item("lc_netto")

					End If

					' For a foreign-currency document the price goes to ec_prezvalc; otherwise
					' nTipoCol 0 writes ec_prezzo and any other value writes ec_preziva.
					If (NTSCInt(edEt_valuta.Text) <> 0) Then
						grvRighe.NTSGetCurrentDataRow().Item("ec_prezvalc") = clc.dPar4
					Else
						If nTipoCol = 0 Then
							grvRighe.NTSGetCurrentDataRow().Item("ec_prezzo") = clc.dPar4
						Else
							grvRighe.NTSGetCurrentDataRow().Item("ec_preziva") = clc.dPar4
						End If
					End If

					' After the price is written, focus moves on to the next column.
					grvRighe.NTSMoveNextColunn()

					Return True

				End If

			End If

		Catch fxErr As Exception
			Dim strErr As String
			strErr = GestError(fxErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try
	End Function

	'****************************************************************************************
	Public Function GestisciGrigliaTCO() As Boolean
		'****************************************************************************************
		Dim dttTagl As New DataTable
		Dim nColumnID As Integer = 0
		Dim nNumscad As Integer = 0
		Dim drTco() As DataRow = Nothing

		Try
			' Nothing is done while bInUnload is True.
			If oCleGsor.bInUnload = True Then
				Return True
			End If
			' With bModTCO False the size grid stays hidden whatever row is focused.
			If oCleGsor.bModTCO = False Then
				grTco.Visible = False
				Return True
			End If
			' The grid is hidden when no row is focused, the row has no data, or its xxo_codtagl
			' is 0.
			If grvRighe.FocusedRowHandle < 0 Then
				grTco.Visible = False
			ElseIf grvRighe.NTSGetCurrentDataRow Is Nothing Then
				grTco.Visible = False
			ElseIf NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) = 0 Then
				grTco.Visible = False
			Else
				GctlSetVisEnab(grTco, True)
				oMenu.ValCodiceDb(NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")).ToString, DittaCorrente, "TABTAGL", "N", "", dttTagl)
				If dttTagl.Rows.Count > 0 Then
					For nColumnID = 0 To grvTco.Columns.Count - 1
						' The last two characters of each column name give the size index, so
						' "ec_quant07" maps to tb_dest07; a suffix that converts to 0 leaves that
						' column unchanged.
						nNumscad = NTSCInt(grvTco.Columns(nColumnID).Name.Substring(grvTco.Columns(nColumnID).Name.Length - 2))
						If nNumscad <> 0 Then
							grvTco.Columns(nColumnID).Caption = NTSCStr(dttTagl.Rows(0).Item("tb_dest" & nNumscad.ToString.PadLeft(2, "0"c)))
							' A column whose size description is blank is hidden, so only the
							' sizes defined in TABTAGL are shown.
							If NTSCStr(grvTco.Columns(nColumnID).Caption).Trim = "" Then
								grvTco.Columns(nColumnID).Visible = False
							Else
								GctlSetVisEnab(grvTco.Columns(nColumnID), True)
							End If
						End If
					Next
				End If


				dttTagl.Clear()

				' TEMPTCO is built only once, as an empty copy of the CORPOTC structure, and is
				' bound to grTco through dcGsorTCO.
				If dsGrvTCO.Tables.Count = 0 Then
					'Inizializza virtual DataSet
					dsGrvTCO.Tables.Add(dsGsor.Tables("CORPOTC").Clone)
					dsGrvTCO.Tables(0).TableName = "TEMPTCO"
					dcGsorTCO.DataSource = dsGrvTCO.Tables("TEMPTCO")
					grTco.DataSource = dcGsorTCO
				End If

				' The grid table is emptied on every call so that it shows only the current row.
				dsGrvTCO.Tables("TEMPTCO").Clear()

				' The match is made on ec_riga alone and only the first row found is used.
				drTco = dsGsor.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString)
				If drTco.Length > 0 Then
					dsGrvTCO.Tables("TEMPTCO").ImportRow(drTco(0))
					' The same row is imported twice; in the second copy the 24 quantities are
					' then replaced by the ec_quaeva values, so the grid shows the quantities on
					' row 0 and the ec_quaeva values on row 1.
					dsGrvTCO.Tables("TEMPTCO").ImportRow(drTco(0))
					For nColumnID = 1 To 24
						dsGrvTCO.Tables("TEMPTCO").Rows(1).Item("ec_quant" & nColumnID.ToString("00")) = NTSCDec(dsGrvTCO.Tables("TEMPTCO").Rows(1).Item("ec_quaeva" & nColumnID.ToString("00")))
					Next
				End If

				' AcceptChanges marks both rows as unchanged so the copied values are not treated
				' as edits.
				dsGrvTCO.Tables("TEMPTCO").AcceptChanges()
			End If
			Return True

		Catch fxErr As Exception
			Dim strErr As String
			strErr = GestError(fxErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try
	End Function
	'****************************************************************************************
	Public Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, _
										  ByVal nMagaz As Integer, _
										  ByVal nFase As Integer, _
										  ByVal lCommeca As Integer, _
										  Optional ByVal strGescomm As String = "?" _
										  )
		'****************************************************************************************
		Dim mUnita As Decimal = 999999999
		' Every figure starts at 999999999, and a figure still at that value after the call is
		' shown as 999999999.
		Dim mPeso As Decimal = 999999999
		Dim mOrdinato As Decimal = 999999999
		Dim mImpegnato As Decimal = 999999999
		Dim mUltCost As Decimal = 999999999

		Try

			' The figures are read back from mUnita, mPeso, mUltCost, mOrdinato and mImpegnato
			' after this call.
			oCleGsor.Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, mUnita, mPeso, mUltCost, mOrdinato, mImpegnato, 0, strGescomm)

			' All four fields show 999999999 only when mUnita and mPeso both still hold it;
			' otherwise each field shows its own returned value.
			If (mUnita = 999999999 And mPeso = 999999999) Then
				edDispon.Text = "999999999"
				edDispNetta.Text = "999999999"
				edOrdinato.Text = "999999999"
				edImpegnato.Text = "999999999"
			Else
				edDispon.Text = mUnita.ToString
				edDispNetta.Text = mPeso.ToString
				edOrdinato.Text = mOrdinato.ToString
				edImpegnato.Text = mImpegnato.ToString
			End If

			' The last cost is tested on its own, so it can be shown even when the stock figures
			' show 999999999.
			If mUltCost = 999999999 Then
				edUltCost.Text = "999999999"
			Else
				edUltCost.Text = mUltCost.ToString
			End If

		Catch fxErr As Exception
			Dim strErr As String
			strErr = GestError(fxErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub
	'****************************************************************************************
	Public Overrides Function ResolveField(ByVal strIn As String) As String
		'****************************************************************************************

		Select Case strIn.Substring(0, 1)
			' A leading "#" reads a field from TESTA row 0, and the name is upper-cased first, so
			' "#anno" returns et_anno.
			Case "#"
				Select Case UCase(Mid(strIn, 2))
					Case "TIPORK"
						Return dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString
					Case "ANNO"
						Return dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString
					Case "SERIE"
						Return dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString
					Case "NUMDOC"
						Return dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString
					Case Else
						' An unknown name returns a text in braces naming the variable, with no
						' exception raised.
						Return "{" & "Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
				End Select
			Case Else
				' Any other first character is handed to the base form's ResolveField.
				Return MyBase.ResolveField(strIn)
		End Select
	End Function
	'****************************************************************************************************
	Public Sub SettaCampiValuta()
		'****************************************************************************************************
		'Gestione campi valuta
		'****************************************************************************************************

		If edEt_valuta.Text <> "0" Then
			' Any currency text other than "0" is treated as a foreign-currency document.
			GctlSetVisEnab(edEt_cambio, False)
			GctlSetVisEnab(edEt_speaccv, False)
			GctlSetVisEnab(edEt_speimbv, False)
			GctlSetVisEnab(edEt_pagatov, False)
			GctlSetVisEnab(edEt_abbuonov, False)
			' The currency price column is shown, scorporo is unchecked and disabled, and
			' ec_prezzo is disabled.
			ec_prezvalc.Visible = True
			ckEt_scorpo.Enabled = False
			ckEt_scorpo.Checked = False
			GctlSetVisEnab(lbValuta, True)
			GctlSetVisEnab(lbValuta1, True)
			GctlSetVisEnab(edEt_speaccv, True)
			GctlSetVisEnab(edEt_speimbv, True)
			GctlSetVisEnab(edEt_speincv, True)
			GctlSetVisEnab(edEt_bolliv, True)
			GctlSetVisEnab(edEt_totmercev, True)
			GctlSetVisEnab(edTotSpesev, True)
			GctlSetVisEnab(edTotImponibv, True)
			GctlSetVisEnab(edTotIvav, True)
			GctlSetVisEnab(edEt_totdocv, True)
			GctlSetVisEnab(edEt_totomagv, True)
			GctlSetVisEnab(edTotalev, True)
			GctlSetVisEnab(edEt_pagatov, True)
			GctlSetVisEnab(edEt_abbuonov, True)
			GctlSetVisEnab(edResiduov, True)
			ec_prezzo.Enabled = False

		Else
			' For currency "0" the currency price column, both currency labels and the currency
			' amount fields are hidden.
			edEt_cambio.Enabled = False
			edEt_speaccv.Enabled = False
			edEt_speimbv.Enabled = False
			edEt_pagatov.Enabled = False
			edEt_abbuonov.Enabled = False
			ec_prezvalc.Visible = False
			lbValuta.Visible = False
			lbValuta1.Visible = False
			edEt_speaccv.Visible = False
			edEt_speimbv.Visible = False
			edEt_speincv.Visible = False
			edEt_bolliv.Visible = False
			edEt_totmercev.Visible = False
			edTotSpesev.Visible = False
			edTotImponibv.Visible = False
			edTotIvav.Visible = False
			edEt_totdocv.Visible = False
			edEt_totomagv.Visible = False
			edTotalev.Visible = False
			edEt_pagatov.Visible = False
			edEt_abbuonov.Visible = False
			edResiduov.Visible = False
			GctlSetVisEnab(ec_prezzo, False)

			' With no body rows and scorporo unchecked, edEt_valuta is passed False, except for
			' type "H" documents while bModPM is True.
			If ckEt_scorpo.Checked = False And dsGsor.Tables("CORPO").Rows.Count = 0 Then
				If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" And oCleGsor.bModPM = True Then
				Else
					GctlSetVisEnab(edEt_valuta, False)
				End If
			End If
			' While CORPO has no rows, ckEt_scorpo is passed False.
			If dsGsor.Tables("CORPO").Rows.Count = 0 Then
				GctlSetVisEnab(ckEt_scorpo, False)
			End If

		End If

	End Sub

End Class
