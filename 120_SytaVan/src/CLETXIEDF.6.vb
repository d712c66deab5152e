' For rows of the PRINOT journal table whose account has an_tipo C, this appends two reversal rows
' that move a derived amount between the account returned as dPN_RifRegCont and the account in
' nContoStornoIvaEsigibilitaDifferita. The partita key is read from fixed positions of the row's
' xx_line text, and oCldIedf supplies the partita totals that the amount is derived from. The
' source row is tagged "P" in xx_tipoivadiff and the generated rows "S", and each S row points
' back to its source through xx_dataivadiff, xx_numivadiff and xx_rigaivadiff. Once the P rows of
' a partita add up to its full total, the current call adjusts its own S rows so the running sum
' of S amounts matches the journal figure.
Imports SytaVan.CLN__STD

Partial Public Class CLETXIEDF
	Inherits CLE__BASE

	''' <summary>
	''' Returns True both when it generates rows and when it skips the row. It returns False only
	''' when an error is reported through ThrowRemoteEvent. The caller's row is changed, because it
	''' is tagged "P" when rows are generated.
	''' </summary>
	Public Overridable Function GeneraStronoIvaEsigDiff(ByRef dtrPrinot As DataRow) As Boolean
		Dim dtrPrinotNew As DataRow
		Dim dtrOldRigaConto() As DataRow
		Dim dtrRigaPerPrinot As DataRow
		Dim dtRicerca As DataTable
		Dim dPN_RifRegCont As Int32
		Dim dIvaEscludiPerPN_RifRegCont As Decimal
		Dim dIvaEsclusaPerPN_RifRegCont As Decimal
		Dim dIvaAddebitiPerPN_RifRegCont As Decimal
		Dim dIvaEsclusaPerPN_RifRegGiornale As Decimal
		Dim dImportoScadenza As Decimal
		Dim dtrColonneTabella, dtrColonneTabella1 As DataColumn
		Dim sSelectOldRigaIva As String
		Dim dImportoIvaEsclusaAddebitata As Decimal
		Dim dSommaRigoControp As Decimal
		Dim dSommaRigoConto As Decimal
		Dim sSelectOldRigaIvaPerControP As String
		Dim sSelectOldRigaIvaPerConto As String
		Dim dDifferenzaImporto As Decimal
		Dim sPN_CODCON As String
		Dim sPN_ANNPAR As String
		Dim sPN_ALFPAR As String
		Dim sPN_NUMPAR As String
		Dim sPN_INTEGR As String
		Dim sPN_FLAG As String
		Dim dtrOldRigaIvaPerControP() As DataRow
		Dim dtrOldRigaIvaPerConto() As DataRow

		Try

			' This is the same DataRow reference, not a copy, so every write through dtrPrinotNew
			' lands on the caller's row.
			dtrPrinotNew = dtrPrinot
			dtRicerca = New DataTable

			'INIZIO DATI CONTABILI----------------------------------------------------------------------------------------------------------
			oCldIedf.ValCodiceDb(dtrPrinot("pn_conto").ToString(), strDittaCorrente, "ANAGRA", "N", "", dtRicerca, "", "", "")
			' Rows(0) assumes the lookup found the account; an empty result throws and ends in the
			' Catch block. The comparison is case-insensitive, and any type other than C returns
			' True with nothing added.
			If dtRicerca.Rows(0).Item("an_tipo").ToString.ToUpper <> "C" Then
				GeneraStronoIvaEsigDiff = True
				Exit Function
			End If

			dIvaEscludiPerPN_RifRegCont = 0
			dPN_RifRegCont = 0
			dIvaEsclusaPerPN_RifRegCont = 0
			dIvaEsclusaPerPN_RifRegGiornale = 0
			dIvaAddebitiPerPN_RifRegCont = 0
			dImportoScadenza = 0
			' xx_line is a fixed-width record that must be at least 234 characters long, since the
			' last field read sits at offset 233. A shorter line makes Substring throw. The six
			' fields are contiguous: 9, 4, 1, 9, 2 and 1 characters starting at offset 208.
			sPN_CODCON = dtrPrinotNew("xx_line").ToString.Substring(208, 9)
			sPN_ANNPAR = dtrPrinotNew("xx_line").ToString.Substring(217, 4)
			sPN_ALFPAR = dtrPrinotNew("xx_line").ToString.Substring(221, 1)
			sPN_NUMPAR = dtrPrinotNew("xx_line").ToString.Substring(222, 9)
			sPN_INTEGR = dtrPrinotNew("xx_line").ToString.Substring(231, 2)
			sPN_FLAG = dtrPrinotNew("xx_line").ToString.Substring(233, 1)
			' Rows with any non-blank text in xx_errore, or a storno account of 0, are passed over
			' and still return True.
			If (Trim(NTSCStr(dtrPrinotNew("xx_errore"))) = "") AndAlso (nContoStornoIvaEsigibilitaDifferita <> 0) Then
				' The five variables after sPN_FLAG are read below as the partita totals. If this
				' call returns False, no rows are generated and the method still returns True.
				If oCldIedf.GetDatiPerStornoIvaEsigibilitaDifferita(NTSCStr(dtrPrinotNew("codditt")), sPN_CODCON, sPN_ANNPAR, sPN_ALFPAR, sPN_NUMPAR, sPN_INTEGR, sPN_FLAG, dIvaEscludiPerPN_RifRegCont, dPN_RifRegCont, dIvaEsclusaPerPN_RifRegCont, dIvaAddebitiPerPN_RifRegCont, dIvaEsclusaPerPN_RifRegGiornale) Then
					dImportoIvaEsclusaAddebitata = 0
					dImportoScadenza = NTSCDec(dtrPrinotNew("pn_importo"))
					' The totals are aligned to the sign of the row amount. With pn_importo -500
					' and dIvaAddebiti 1000, dIvaAddebiti becomes -1000, so the ratio below stays
					' positive.
					If (dImportoScadenza < 0) Then
						dIvaAddebitiPerPN_RifRegCont = -(dIvaAddebitiPerPN_RifRegCont)
					End If
					' The amount is chosen in one of three ways. An exact match with dIvaAddebiti
					' takes dIvaEsclusaPerPN_RifRegCont whole. An exact match with dIvaEscludi
					' takes the journal figure. Anything else is prorated.
					If dIvaAddebitiPerPN_RifRegCont = dImportoScadenza Then
						dImportoIvaEsclusaAddebitata = dIvaEsclusaPerPN_RifRegCont
					Else
						If dIvaEscludiPerPN_RifRegCont = dImportoScadenza Then
							dImportoIvaEsclusaAddebitata = dIvaEsclusaPerPN_RifRegGiornale
						Else
							' Example: pn_importo 500, dIvaAddebiti 1000 and dIvaEsclusa 220 give
							' 500 / 1000 * 220 = 110, which is passed to ArrDbl with 2.
							dImportoIvaEsclusaAddebitata = ArrDbl(((dImportoScadenza / dIvaAddebitiPerPN_RifRegCont) * dIvaEsclusaPerPN_RifRegCont), 2)
						End If
					End If

					' Only xx_dataivadiff is tested, yet all four columns are added together here.
					' The presence of that one column is therefore taken to mean the other three
					' exist as well.
					If Not dsShared.Tables("PRINOT").Columns.Contains("xx_dataivadiff") Then
						dsShared.Tables("PRINOT").Columns.Add("xx_dataivadiff", GetType(DateTime))
						dsShared.Tables("PRINOT").Columns.Add("xx_numivadiff", GetType(Int32))
						dsShared.Tables("PRINOT").Columns.Add("xx_rigaivadiff", GetType(Int32))
						dsShared.Tables("PRINOT").Columns.Add("xx_tipoivadiff", GetType(String))
					End If

					' The summing Select after the two loops finds this row through the "P" tag.
					dtrPrinotNew("xx_tipoivadiff") = "P"
					' Every write in the loop addresses Rows.Count - 1, so nothing may add rows to
					' PRINOT while this loop runs.
					dsShared.Tables("PRINOT").Rows.Add()
					For Each dtrColonneTabella In dsShared.Tables("PRINOT").Columns
						Select Case dtrColonneTabella.ColumnName.ToLower
							Case "xx_tipoivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "S"
							Case "xx_dataivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = dtrPrinotNew("pn_datreg")
							Case "xx_numivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = dtrPrinotNew("pn_numreg")
							Case "xx_rigaivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = dtrPrinotNew("pn_riga")
							Case "pn_riga"
								' The new row takes one more than the highest pn_riga already
								' present in PRINOT for the same pn_datreg and pn_numreg. This
								' keeps the row numbering unique within the registration.
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = (NTSCInt(dsShared.Tables("PRINOT").Select("pn_datreg=" & CDataSQL(NTSCDate(dtrPrinotNew("pn_datreg"))) & " AND pn_numreg=" & NTSCInt(dtrPrinotNew("pn_numreg")), "pn_riga desc")(0)("pn_riga"))) + 1
							' The amount columns are left alone here and set together in the
							' pn_darave case, so their values do not depend on column order.
							Case "pn_importo", "pn_dare", "pn_avere"
							Case "pn_darave"
								' The first row goes on the side opposite the source and carries
								' the negated amount. Example: a source on "A" with an amount of
								' 110 yields "D", pn_importo -110, pn_dare 110 and pn_avere 0.
								If dtrPrinotNew("pn_darave").ToString = "A" Then
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "D"
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = (-(dImportoIvaEsclusaAddebitata))
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = Math.Abs(dImportoIvaEsclusaAddebitata)
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = 0
								Else
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "A"
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = (-(dImportoIvaEsclusaAddebitata))
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = 0
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = Math.Abs(dImportoIvaEsclusaAddebitata)
								End If
							Case "xx_spezzascad"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "N"
							Case "xx_line"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = ""
							Case "xx_flagritenuta"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = " "
							Case "xx_flagnotula"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "N"
							Case "xx_ivadifferita"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "N"
							' Columns whose cases are empty (xx_controp, xx_conto, the document
							' and partita fields, and the pn_ied fields) keep the new row's
							' defaults instead of the source values.
							Case "xx_controp"
							Case "pn_controp"
								' The first row posts on dPN_RifRegCont with the storno account as
								' its counterpart. The second row swaps the two accounts.
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = nContoStornoIvaEsigibilitaDifferita
							Case "pn_conto"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = dPN_RifRegCont
							Case "xx_conto"
							Case "pn_partite", "pn_scadenz"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = "N"
							Case "pn_datdoc", "pn_alfdoc", "pn_alfpar", "pn_numdoc", "pn_numpar"
							Case "pn_ieddatregr", "pn_iednumregr", "pn_iedrigaregr"
							Case Else
								' All remaining columns are copied, including pn_datreg and
								' pn_numreg, so both generated rows belong to the source's
								' registration.
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella.ColumnName) = dtrPrinotNew.Item(dtrColonneTabella.ColumnName)
						End Select
					Next
					' The second row mirrors the first. Together they form a balanced pair across
					' the two accounts.
					dsShared.Tables("PRINOT").Rows.Add()
					For Each dtrColonneTabella1 In dsShared.Tables("PRINOT").Columns
						Select Case dtrColonneTabella1.ColumnName.ToLower
							Case "xx_tipoivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "S"
							Case "xx_dataivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = dtrPrinotNew("pn_datreg")
							Case "xx_numivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = dtrPrinotNew("pn_numreg")
							Case "xx_rigaivadiff"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = dtrPrinotNew("pn_riga")
							Case "pn_riga"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = (NTSCInt(dsShared.Tables("PRINOT").Select("pn_datreg=" & CDataSQL(NTSCDate(dtrPrinotNew("pn_datreg"))) & " AND pn_numreg=" & NTSCInt(dtrPrinotNew("pn_numreg")), "pn_riga desc")(0)("pn_riga"))) + 1
							Case "pn_importo", "pn_dare", "pn_avere"
							Case "pn_darave"
								' This row stays on the source's side with the positive amount.
								' Example: a source on "A" with an amount of 110 yields "A",
								' pn_importo 110, pn_dare 0 and pn_avere 110.
								If dtrPrinotNew("pn_darave").ToString = "A" Then
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "A"
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = dImportoIvaEsclusaAddebitata
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = 0
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = Math.Abs(dImportoIvaEsclusaAddebitata)
								Else
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "D"
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = dImportoIvaEsclusaAddebitata
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = Math.Abs(dImportoIvaEsclusaAddebitata)
									dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = 0
								End If
							Case "xx_spezzascad"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "N"
							Case "xx_line"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = ""
							Case "xx_flagritenuta"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = " "
							Case "xx_flagnotula"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "N"
							Case "xx_ivadifferita"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "N"
							Case "xx_controp"
							Case "pn_controp"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = dPN_RifRegCont
							Case "pn_conto"
								' The accounts are reversed relative to the first row, so the
								' storno account holds the same-side entry.
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = nContoStornoIvaEsigibilitaDifferita
							Case "xx_conto"
							Case "pn_partite", "pn_scadenz"
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = "N"
							Case "pn_datdoc", "pn_alfdoc", "pn_alfpar", "pn_numdoc", "pn_numpar"
							Case "pn_ieddatregr", "pn_iednumregr", "pn_iedrigaregr"
							Case Else
								dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(dtrColonneTabella1.ColumnName) = dtrPrinotNew.Item(dtrColonneTabella1.ColumnName)
						End Select
					Next

					' These totals cover every P row of the partita, including rows tagged by
					' earlier calls, not just the current one.
					dSommaRigoConto = 0
					dSommaRigoControp = 0
					' The filter matches rows on account, year, letter and number of the partita
					' taken from xx_line, restricted to source rows tagged "P".
					For Each dtrRigaPerPrinot In dsShared.Tables("PRINOT").Select("pn_conto=" & NTSCInt(sPN_CODCON) & " AND pn_annpar=" & NTSCInt(sPN_ANNPAR) & " AND pn_alfpar=" & CStrSQL(sPN_ALFPAR) & " AND pn_numpar=" & NTSCInt(sPN_NUMPAR) & " AND pn_integr=" & CStrSQL(sPN_FLAG) & " AND xx_tipoivadiff=" & CStrSQL("P"))
						dSommaRigoConto = dSommaRigoConto + NTSCDec(dtrRigaPerPrinot("pn_importo"))
						sSelectOldRigaIva = "xx_dataivadiff=" & CDataSQL(NTSCDate(dtrRigaPerPrinot("pn_datreg"))) & " AND xx_numivadiff=" & NTSCInt(dtrRigaPerPrinot("pn_numreg")) & " AND xx_rigaivadiff=" & NTSCInt(dtrRigaPerPrinot("pn_riga")) & " AND pn_conto=" & NTSCInt(dPN_RifRegCont) & " AND xx_tipoivadiff=" & CStrSQL("S")
						dtrOldRigaConto = dsShared.Tables("PRINOT").Select(sSelectOldRigaIva)
						' Each P row must already have its S row on dPN_RifRegCont. If one is
						' missing, (0) throws and the Catch block handles it.
						dSommaRigoControp = dSommaRigoControp + NTSCDec(dtrOldRigaConto(0)("pn_importo"))
					Next

					' This holds only when the P amounts add up to the whole nonzero dIvaEscludi,
					' meaning the partita has been fully matched.
					If Math.Abs(dSommaRigoConto) = Math.Abs(dIvaEscludiPerPN_RifRegCont) And dIvaEscludiPerPN_RifRegCont <> 0 Then
						If Math.Abs(dSommaRigoControp) <> Math.Abs(dIvaEsclusaPerPN_RifRegGiornale) And dIvaEsclusaPerPN_RifRegGiornale <> 0 Then
							'******QUANDO IL PN_addebiti = xx_RigoIvaEscludiPerPN_RifRegCont, l'integrazione ha sbagliato il calcolo dell'iva esclusa
							dDifferenzaImporto = 0
							' The correction is the gap in absolute value. Example: an S sum of
							' -110.02 against a journal figure of 110.00 gives 0.02.
							dDifferenzaImporto = Math.Abs(Math.Abs(dSommaRigoControp) - Math.Abs(dIvaEsclusaPerPN_RifRegGiornale))
							' When the accumulated S amounts exceed the journal figure, both S
							' rows of the current source shrink in magnitude by the gap. Otherwise
							' they grow by it.
							If Math.Abs(dSommaRigoControp) > Math.Abs(dIvaEsclusaPerPN_RifRegGiornale) Then
								' This selects the S row on dPN_RifRegCont that was generated for
								' the current source in this call.
								sSelectOldRigaIvaPerControP = "xx_dataivadiff=" & CDataSQL(NTSCDate(dtrPrinotNew("pn_datreg"))) & " AND xx_numivadiff=" & NTSCInt(dtrPrinotNew("pn_numreg")) & " AND xx_rigaivadiff=" & NTSCInt(dtrPrinotNew("pn_riga")) & " AND pn_conto=" & NTSCInt(dPN_RifRegCont) & " AND xx_tipoivadiff=" & CStrSQL("S")
								dtrOldRigaIvaPerControP = dsShared.Tables("PRINOT").Select(sSelectOldRigaIvaPerControP)
								' A positive value is reduced and a negative one raised, so each
								' field moves toward zero. Example: pn_dare 110.02 becomes 110.00,
								' and pn_importo -110.02 becomes -110.00.
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) > 0 Then
									dtrOldRigaIvaPerControP(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) < 0 Then
									dtrOldRigaIvaPerControP(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) > 0 Then
									dtrOldRigaIvaPerControP(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) < 0 Then
									dtrOldRigaIvaPerControP(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) > 0 Then
									dtrOldRigaIvaPerControP(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) < 0 Then
									dtrOldRigaIvaPerControP(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) + dDifferenzaImporto)
								End If
								' The storno-account row gets the same reduction, so the two
								' generated rows still balance each other.
								sSelectOldRigaIvaPerControP = "xx_dataivadiff=" & CDataSQL(NTSCDate(dtrPrinotNew("pn_datreg"))) & " AND xx_numivadiff=" & NTSCInt(dtrPrinotNew("pn_numreg")) & " AND xx_rigaivadiff=" & NTSCInt(dtrPrinotNew("pn_riga")) & " AND pn_conto=" & NTSCInt(nContoStornoIvaEsigibilitaDifferita) & " AND xx_tipoivadiff=" & CStrSQL("S")
								dtrOldRigaIvaPerControP = dsShared.Tables("PRINOT").Select(sSelectOldRigaIvaPerControP)
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) > 0 Then
									dtrOldRigaIvaPerControP(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) < 0 Then
									dtrOldRigaIvaPerControP(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_dare")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) > 0 Then
									dtrOldRigaIvaPerControP(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) < 0 Then
									dtrOldRigaIvaPerControP(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_avere")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) > 0 Then
									dtrOldRigaIvaPerControP(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) < 0 Then
									dtrOldRigaIvaPerControP(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerControP(0)("pn_importo")) + dDifferenzaImporto)
								End If
							Else
								' In this branch the S sum falls short of the journal figure, so
								' the fields are moved away from zero by the gap.
								sSelectOldRigaIvaPerConto = "xx_dataivadiff=" & CDataSQL(NTSCDate(dtrPrinotNew("pn_datreg"))) & " AND xx_numivadiff=" & NTSCInt(dtrPrinotNew("pn_numreg")) & " AND xx_rigaivadiff=" & NTSCInt(dtrPrinotNew("pn_riga")) & " AND pn_conto=" & NTSCInt(dPN_RifRegCont) & " AND xx_tipoivadiff=" & CStrSQL("S")
								dtrOldRigaIvaPerConto = dsShared.Tables("PRINOT").Select(sSelectOldRigaIvaPerConto)
								' Example: with a gap of 0.02, pn_avere 109.98 becomes 110.00, and
								' pn_importo -109.98 becomes -110.00.
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) > 0 Then
									dtrOldRigaIvaPerConto(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) < 0 Then
									dtrOldRigaIvaPerConto(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) > 0 Then
									dtrOldRigaIvaPerConto(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) < 0 Then
									dtrOldRigaIvaPerConto(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) > 0 Then
									dtrOldRigaIvaPerConto(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) < 0 Then
									dtrOldRigaIvaPerConto(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) - dDifferenzaImporto)
								End If
								' The storno-account row is enlarged by the same amount to keep
								' the pair balanced.
								sSelectOldRigaIvaPerConto = "xx_dataivadiff=" & CDataSQL(NTSCDate(dtrPrinotNew("pn_datreg"))) & " AND xx_numivadiff=" & NTSCInt(dtrPrinotNew("pn_numreg")) & " AND xx_rigaivadiff=" & NTSCInt(dtrPrinotNew("pn_riga")) & " AND pn_conto=" & NTSCInt(nContoStornoIvaEsigibilitaDifferita) & " AND xx_tipoivadiff=" & CStrSQL("S")
								dtrOldRigaIvaPerConto = dsShared.Tables("PRINOT").Select(sSelectOldRigaIvaPerConto)
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) > 0 Then
									dtrOldRigaIvaPerConto(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) < 0 Then
									dtrOldRigaIvaPerConto(0)("pn_dare") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_dare")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) > 0 Then
									dtrOldRigaIvaPerConto(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) < 0 Then
									dtrOldRigaIvaPerConto(0)("pn_avere") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_avere")) - dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) > 0 Then
									dtrOldRigaIvaPerConto(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) + dDifferenzaImporto)
								End If
								If NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) < 0 Then
									dtrOldRigaIvaPerConto(0)("pn_importo") = (NTSCDec(dtrOldRigaIvaPerConto(0)("pn_importo")) - dDifferenzaImporto)
								End If
							End If
						End If
					End If
				End If
			End If
			'FINE DATI CONTABILI----------------------------------------------------------------------------------------------------------

			dtrPrinotNew = Nothing
			' Clearing dtrPrinotNew drops only the local reference. The caller's row and the rows
			' added to PRINOT remain.
			GeneraStronoIvaEsigDiff = True

		Catch objEx As Exception
			' GestErrorCallThrow decides whether the error propagates as an NTSException or is
			' raised as a remote event. In the event case the function ends without an assignment
			' and returns False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		Exit Function
	End Function
End Class
