' Computes cash-basis VAT data for a company from journal entries (prinot), VAT movements (moviva)
' and register tables (tabduri). IvaCassaGetfatture builds one row per customer/supplier item in
' the shared work table ttscaden2 under a reserved instance id, then filters and adjusts those
' rows and returns them with the already-paid share computed from the VAT movements.
' IvaCassaGetFtIvaResidua returns the per-VAT-code totals still present for one item.
' IvaCassaInsertMovivaIncassato uses a row shaped like IvaCassaGetfatture's output (xx_datregft,
' xx_numregft, sc_conto and so on) and a row shaped like IvaCassaGetFtIvaResidua's output (IMP,
' IVA, mi_codiva) to write a 'P' movement. GetDATIFromMovusatQ1 is an independent count query.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLDCGLIQI
	Inherits CLD__BASE
	
	
	
	
	''' <summary>
	''' Ottieni le fatture validi per liquidazione
	''' </summary>
	Public Overridable Function IvaCassaGetfatture(ByVal strDitta As String, ByVal strPnint As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String, ByVal nAnno As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSql As String
		Dim dttAppoggio As DataTable = Nothing
		Dim nRecAff As Integer
		Dim nInstId As Integer
		' Causal codes read from the company tables, then summed into the sc_impabb column of the
		' work table.
		Dim lCausinc As Integer
		Dim lCauspab As Integer
		' Accounts whose postings are subtracted from customer invoices in the effects step; 0
		' means that account is not configured.
		Dim lContoInc As Integer
		Dim lContoPab As Integer
		Dim dtrFt As DataRow
		Dim RowFtIva() As DataRow = Nothing
		Dim dtrFteff As DataRow
		' Column name pasted into the SQL as the effective date when a document date exists; the
		' setting read below can switch it to pn_datreg.
		Dim strDatreg As String
		
		strSql = ""
		nRecAff = 0
		nInstId = 0
		dttAppoggio = New DataTable
		RowFtIva = Nothing
		lCausinc = 0
		lCauspab = 0
		lContoInc = 0
		lContoPab = 0
		strDatreg = "pn_datdoc"
		Try
			'Creo una tabella ponte con le fatture del periodo e i relativi importi
			ValCodiceDb("1", strDitta, "TABPEVE", "N", "", dttAppoggio)
			' When ValCodiceDb returns no row, the code stays 0, and the effects and rebate logic
			' treat 0 as "none".
			If dttAppoggio.Rows.Count > 0 Then lCausinc = NTSCInt(dttAppoggio.Rows(0).Item("tb_caustom"))
			dttAppoggio.Clear()
			ValCodiceDb("1", strDitta, "TABPEAC", "N", "", dttAppoggio)
			If dttAppoggio.Rows.Count > 0 Then lCauspab = NTSCInt(dttAppoggio.Rows(0).Item("tb_caustomac"))
			dttAppoggio.Clear()
			
			dttAppoggio = New DataTable
			ValCodiceDb("1", strDitta, "TABPEPA", "N", "", dttAppoggio)
			If dttAppoggio.Rows.Count > 0 Then lContoInc = NTSCInt(dttAppoggio.Rows(0).Item("tb_vlistin"))
			dttAppoggio.Clear()
			dttAppoggio = New DataTable
			' Only a nonzero code is passed to TrovaContoDaCodcontr, so an unconfigured entry
			' keeps 0 and is left out of the IN list built below.
			If lContoInc <> 0 Then lContoInc = TrovaContoDaCodcontr(strDitta, lContoInc)
			ValCodiceDb("2", strDitta, "TABPEPA", "N", "", dttAppoggio)
			If dttAppoggio.Rows.Count > 0 Then lContoPab = NTSCInt(dttAppoggio.Rows(0).Item("tb_vlistin"))
			dttAppoggio.Clear()
			dttAppoggio = New DataTable
			If lContoPab <> 0 Then lContoPab = TrovaContoDaCodcontr(strDitta, lContoPab)
			' When both codes resolve to the same account, the second is dropped so that account
			' appears only once in the IN list.
			If lContoPab = lContoInc Then lContoPab = 0
			
			If NTSCInt(GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IvaCassaUsaDatreg", "0", " ", "0")) <> 0 Then strDatreg = "pn_datreg"
			
			' Every later statement filters on this instance id so concurrent users of ttscaden2
			' do not see each other's rows; the Finally block releases it.
			nInstId = GetTblInstId("TTSCADEN2", False)
			' Groups journal lines by account and item (annpar/alfpar/numpar) and reuses ttscaden2
			' columns: sc_alfdoc holds an_tipo, sc_impfat the invoice amount from row 1 of 'C'
			' movements, sc_datreg/sc_numreg that invoice's registration, sc_bolli the 'I'
			' amounts, sc_importo/sc_importoda the dare/avere of other lines, sc_impabb the
			' amounts on the two causal codes. The date window runs from 15 months before
			' strDtini, so the 1st of March gives the 1st of December two calendar years earlier,
			' up to strDtfin. HAVING keeps only groups with a nonzero invoice amount and
			' registration number.
			strSql = "INSERT INTO ttscaden2(codditt, instid, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, " & _
				" sc_alfdoc, " & _
				" sc_datdoc, " & _
				" sc_impfat, sc_datreg, sc_numreg, sc_bolli, sc_importo, sc_importoda, " & _
				" sc_impabb) " & _
				"SELECT prinot.codditt, " & nInstId & ", pn_conto, pn_annpar, pn_alfpar, pn_numpar, 0, " & _
				" an_tipo, " & _
				"min(CASE WHEN isnull(pn_datdoc, '') <> '' AND tabcauc.tb_numregi <> 0 THEN " & strDatreg & " ELSE pn_datreg END), " & _
				" SUM(CASE WHEN tabcauc.tb_tipmov = 'C' AND pn_riga = 1 THEN pn_importo ELSE 0 END) as xx_fattura, " & _
				" MAX(CASE WHEN tabcauc.tb_tipmov = 'C' AND pn_riga = 1 THEN pn_datreg ELSE null END) as xx_datregft, " & _
				" MAX(CASE WHEN tabcauc.tb_tipmov = 'C' AND pn_riga = 1 THEN pn_numreg ELSE 0 END) as xx_numregft, " & _
				" SUM(CASE WHEN tabcauc.tb_tipmov = 'I' THEN pn_importo ELSE 0 END) as xx_insolu, " & _
				" SUM(CASE WHEN (tabcauc.tb_tipmov <> 'I' AND tabcauc.tb_tipmov <> 'C') OR (tabcauc.tb_tipmov = 'C' AND pn_riga > 1) THEN pn_dare ELSE 0 END) as xx_incpagdare, " & _
				" SUM(CASE WHEN (tabcauc.tb_tipmov <> 'I' AND tabcauc.tb_tipmov <> 'C') OR (tabcauc.tb_tipmov = 'C' AND pn_riga > 1) THEN pn_avere ELSE 0 END) as xx_incpagavere, " & _
				" SUM(CASE WHEN tabcauc.tb_codcauc IN (" & lCausinc & ", " & lCauspab & ") AND tabcauc.tb_codcauc <> 0 THEN pn_importo ELSE 0 END) as xx_omaggi " & _
				" FROM prinot" & _
				" INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
				" INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto " & _
				" WHERE prinot.codditt = " & CStrSQL(strDitta) & " AND pn_integr = " & CStrSQL(strPnint) & " AND " & _
				"CASE WHEN isnull(pn_datdoc, '') <> '' AND tabcauc.tb_numregi <> 0 THEN " & strDatreg & " ELSE pn_datreg END >= " & CDataSQL(NTSCDate(strDtini).AddMonths(-15)) & " AND " & _
				"CASE WHEN isnull(pn_datdoc, '') <> '' AND tabcauc.tb_numregi <> 0 THEN " & strDatreg & " ELSE pn_datreg END <= " & CDataSQL(strDtfin) & " AND " & _
				"pn_annpar <> 0 AND tabcauc.tb_tipmov IN (' ', 'C', 'I', 'X') AND an_tipo <> 'S' AND an_partite = 'S' " & _
				"GROUP BY prinot.codditt, pn_conto, pn_annpar, pn_alfpar, pn_numpar, an_tipo, an_partite " & _
				" HAVING sum(CASE WHEN tabcauc.tb_tipmov = 'C' AND pn_riga = 1 THEN pn_importo ELSE 0 END) <> 0 " & _
				" AND MAX(CASE WHEN tabcauc.tb_tipmov = 'C' AND pn_riga = 1 THEN pn_numreg ELSE 0 END) <> 0"
			
			nRecAff = Execute(strSql)
			' No qualifying invoices ends the method here with False; the Finally block still
			' releases the instance id.
			If nRecAff = 0 Then Return False
			
			'Escludo le fatture registrate su registri IVA di altre attività
			strSql = "DELETE ttscaden2 " & _
				" FROM ttscaden2 INNER JOIN moviva ON ttscaden2.codditt = moviva.codditt " & _
				" AND ttscaden2.sc_datreg = moviva.mi_datreg AND ttscaden2.sc_numreg = moviva.mi_numreg " & _
				" INNER JOIN tabduri ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva=tabduri.tb_utipreg " & _
				" AND moviva.mi_nregiva=tabduri.tb_unumreg" & _
				" WHERE ttscaden2.codditt = " & CStrSQL(strDitta) & " AND instid = " & nInstId & _
				" AND tb_anno = " & nAnno & " AND tb_ucodatti <> " & nCodatti
			
			' Removes items whose invoice registration has VAT rows on a register of year nAnno
			' that belongs to an activity other than nCodatti.
			nRecAff = Execute(strSql)
			
			'Scalo e sistemo gli abbuoni
			strSql = "UPDATE ttscaden2 SET " & _
				" sc_impfat = CASE WHEN sc_impfat < 0 THEN sc_impfat + sc_impabb ELSE sc_impfat + sc_impabb END, " & _
				" sc_importoda = CASE WHEN sc_impfat < 0 THEN 0 ELSE sc_importoda + sc_impabb END, " & _
				" sc_importo = CASE WHEN sc_impfat >= 0 THEN 0 ELSE sc_importo - sc_impabb END " & _
				" WHERE ttscaden2.codditt = " & CStrSQL(strDitta) & " AND instid = " & nInstId
			strSql = strSql & " AND sc_impfat + sc_impabb <> 0"
			' In SQL the SET expressions read pre-update values, so every CASE tests the original
			' sc_impfat. For example, with impfat 1000, impabb 20, importoda 300 and importo 500,
			' the row becomes 1020, 320 and 0; a negative invoice instead zeroes importoda and
			' lowers importo. Rows where invoice plus rebate is zero are left unchanged.
			nRecAff = Execute(strSql)
			
			'Inizio parte effetti da escludere
			If lContoInc <> 0 Or lContoPab <> 0 Then
				' Picks postings on the effects accounts whose counter-account and item match a
				' customer row ('C' in sc_alfdoc).
				strSql = "SELECT pn_importo, pn_conto, pn_controp, pn_annpar, pn_alfpar, pn_numpar " & _
					" FROM prinot" & _
					" INNER JOIN ttscaden2 ON prinot.codditt = ttscaden2.codditt " & _
					" AND prinot.pn_controp = ttscaden2.sc_conto AND prinot.pn_annpar = ttscaden2.sc_annpar" & _
					" AND prinot.pn_alfpar = ttscaden2.sc_alfpar AND prinot.pn_numpar = ttscaden2.sc_numpar" & _
					" WHERE ttscaden2.codditt = " & CStrSQL(strDitta) & " AND instid = " & nInstId & " AND sc_alfdoc = 'C' AND pn_conto IN ("
				' For example, an incasso account 501 and no second account yield "pn_conto IN
				' (501)".
				If lContoInc <> 0 Then strSql = strSql & lContoInc.ToString
				If lContoPab <> 0 Then
					If lContoInc <> 0 Then strSql = strSql & ","
					strSql = strSql & lContoPab.ToString
				End If
				strSql = strSql & ")"
				dttAppoggio = OpenRecordset(strSql)
				
				For Each dtrFteff In dttAppoggio.Rows
					' Each effect amount is subtracted from both the invoice amount and the avere
					' total of the matching row; several effects on one item subtract
					' cumulatively.
					strSql = "UPDATE ttscaden2 SET " & _
						" sc_impfat = sc_impfat - " & CDblSQL(NTSCDec(dtrFteff.Item("pn_importo"))) & ", " & _
						" sc_importoda = sc_importoda - " & CDblSQL(NTSCDec(dtrFteff.Item("pn_importo"))) & _
						"  " & _
						" WHERE ttscaden2.codditt = " & CStrSQL(strDitta) & " AND instid = " & nInstId & _
						" AND sc_conto = " & dtrFteff.Item("pn_controp").ToString & " AND sc_annpar = " & dtrFteff.Item("pn_annpar").ToString & _
						" AND sc_alfpar = " & CStrSQL(dtrFteff.Item("pn_alfpar")) & " AND sc_numpar = " & dtrFteff.Item("pn_numpar").ToString
					nRecAff = Execute(strSql)
				Next
				
				dttAppoggio.Clear()
				dttAppoggio = New DataTable
			End If
			'Fine parte effetti da escludere
			
			'Leggo le fatture rimaste nella tabella ponte
			strSql = "SELECT codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, " & _
				" sc_alfdoc as an_tipo, 0.0 as xx_incpagmoviva, sc_impfat as xx_fattura, sc_datreg as xx_datregft, sc_numreg as xx_numregft, sc_bolli as xx_insolu, sc_importo as xx_incpagdare, sc_importoda as xx_incpagavere, " & _
				" sc_impabb as xx_abbuoni, " & _
				" sc_datdoc as xx_datdoc" & _
				" FROM ttscaden2 " & _
				" WHERE ttscaden2.codditt = " & CStrSQL(strDitta) & " AND instid = " & nInstId
			
			' The aliases map the reused columns back to their meanings; xx_incpagmoviva starts at
			' 0.0 and is filled by the loop below.
			dttOut = OpenRecordset(strSql)
			If dttOut.Rows.Count = 0 Then Return False
			' Per item, the VAT rows of the invoice registration are split into the invoice total
			' (type other than 'P') and the paid total (type 'P', the kind written by
			' IvaCassaInsertMovivaIncassato); rows with mi_iednumregr set are excluded.
			strSql = "SELECT sc_conto, sc_annpar, sc_alfpar, sc_numpar, " & _
				"sum(CASE WHEN mi_tipoivaed <> 'P' THEN mi_imponib ELSE 0 END + CASE WHEN mi_tipoivaed <> 'P' THEN mi_importo ELSE 0 END) as xx_totimponiebiva, " & _
				" sum(CASE WHEN mi_tipoivaed = 'P' THEN mi_imponib ELSE 0 END + CASE WHEN mi_tipoivaed = 'P' THEN mi_importo ELSE 0 END) as xx_saldato " & _
				" FROM ttscaden2 INNER JOIN moviva ON ttscaden2.codditt = moviva.codditt " & _
				" AND ttscaden2.sc_datreg = moviva.mi_datreg AND ttscaden2.sc_numreg = moviva.mi_numreg " & _
				" WHERE ttscaden2.codditt = " & CStrSQL(strDitta) & " AND instid = " & nInstId & _
				" AND mi_iednumregr = 0 GROUP BY sc_conto, sc_annpar, sc_alfpar, sc_numpar"
			dttAppoggio = OpenRecordset(strSql)
			For Each dtrFt In dttAppoggio.Rows
				' Finds the output row with the same account and item key so the computed paid
				' amount can be written back to it.
				RowFtIva = dttOut.Select("sc_conto = " & dtrFt.Item("sc_conto").ToString & " AND sc_annpar = " & dtrFt.Item("sc_annpar").ToString & _
					" AND sc_alfpar = " & CStrSQL(dtrFt.Item("sc_alfpar")) & " AND sc_numpar = " & dtrFt.Item("sc_numpar").ToString)
				' With rebates, the paid amount is scaled up to the gross invoice. For example,
				' saldato 500, fattura 1020 and abbuoni 20 give 500 / 1000 * 1020 = 510, rounded
				' by ArrDbl to TrovaNdec(0) decimals.
				If NTSCDec(RowFtIva(0).Item("xx_abbuoni")) <> 0 And NTSCDec(RowFtIva(0).Item("xx_fattura")) - NTSCDec(RowFtIva(0).Item("xx_abbuoni")) <> 0 Then dtrFt.Item("xx_saldato") = ArrDbl(NTSCDec(dtrFt.Item("xx_saldato")) / _
					(NTSCDec(RowFtIva(0).Item("xx_fattura")) - NTSCDec(RowFtIva(0).Item("xx_abbuoni"))) * NTSCDec(RowFtIva(0).Item("xx_fattura")), TrovaNdec(0))
				
				' The VAT total is negated before it is compared with the journal invoice amount.
				dtrFt.Item("xx_totimponiebiva") = NTSCDec(dtrFt.Item("xx_totimponiebiva")) * -1
				' When the VAT total differs from the net invoice, the paid amount is rescaled in
				' proportion. For example, saldato 100, total 800 and net invoice 1000 give 125.
				If NTSCDec(RowFtIva(0).Item("xx_fattura")) - NTSCDec(RowFtIva(0).Item("xx_abbuoni")) <> NTSCDec(dtrFt.Item("xx_totimponiebiva")) And NTSCDec(dtrFt.Item("xx_totimponiebiva")) <> 0 Then
					dtrFt.Item("xx_saldato") = ArrDbl(NTSCDec(dtrFt.Item("xx_saldato")) / NTSCDec(dtrFt.Item("xx_totimponiebiva")) * _
						(NTSCDec(RowFtIva(0).Item("xx_fattura")) - NTSCDec(RowFtIva(0).Item("xx_abbuoni"))), TrovaNdec(0))
				End If
				RowFtIva(0).Item("xx_incpagmoviva") = NTSCDec(dtrFt.Item("xx_saldato"))
			Next
			
			' Leaves dttOut with no pending row changes after the in-memory updates.
			dttOut.AcceptChanges()
			
			Return True
			
		Catch Err As Exception
			
			' The exception is rewrapped with the SQL text that was running.
			Throw New NTSException(GestError(Err, Me, strSql, oApp.InfoError))
			
		Finally
			' Runs on success, on the early False returns and on errors, so the instance id is
			' always released.
			ResetTblInstId("TTSCADEN2", False, nInstId)
		End Try
	End Function
	
	
	''' <summary>
	''' legge la fattura e le quote che sono ancora da inserire completamente 
	''' svuotando le rate su ttscaden2
	''' </summary>
	Public Overridable Function IvaCassaGetFtIvaResidua(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strPnint As String, ByVal lContocf As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumnpar As Integer, ByVal strDtfin As String, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
		Dim strSql As String = ""
		Try
			' Sums taxable and VAT per VAT code for one item on registers of activity nCodatti and
			' year nAnno, with competence date up to strDtfin. 'P' rows are included, and since
			' IvaCassaInsertMovivaIncassato writes them with negated amounts, they reduce these
			' sums. HAVING drops codes whose taxable rounds to zero at two decimals.
			strSql = "SELECT sum(mi_imponib) as IMP, sum(mi_importo) as IVA, mi_codiva" & _
				" FROM moviva INNER JOIN tabduri ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva = tabduri.tb_utipreg" & _
				" AND moviva.mi_nregiva = tabduri.tb_unumreg WHERE moviva.codditt = " & CStrSQL(strDitta) & _
				" AND tb_ucodatti = " & nCodatti & _
				" AND mi_contocf = " & lContocf & " AND mi_annpar = " & nAnnpar & " AND mi_alfpar = " & CStrSQL(strAlfpar) & _
				" AND mi_numpar = " & lNumnpar & " AND mi_imponib <> 0 " & _
				" AND mi_dtcomiva <= " & CDataSQL(strDtfin) & _
				" AND tabduri.tb_anno = " & nAnno & EscludiRegIvaVendite() & " GROUP BY mi_codiva HAVING round(sum(mi_imponib), 2) <> 0"
			
			dttTmp = OpenRecordset(strSql)
			
			' dttTmp is still assigned when False is returned, holding an empty result.
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
			
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSql, oApp.InfoError))
		End Try
	End Function
	
	
	''' <summary>
	''' Writes, on the invoice registration, one 'P' VAT row for the dProrata share of one VAT code,
	''' with opposite sign and dare/avere flipped.
	''' </summary>
	Public Overridable Function IvaCassaInsertMovivaIncassato(ByVal strDitta As String, ByVal dtrFt As DataRow, ByVal dtrIva As DataRow, ByVal dProrata As Decimal, ByVal strPnint As String, ByVal strDtfinLiqi As String) As Boolean
		Dim strSql As String = ""
		Dim dttTmp As New DataTable
		' Offset added to the copied row's mi_riga; stays 100 if the registration has no row count
		' result.
		Dim nRiga As Integer = 100
		Dim doOppMoviva As Decimal = 0
		Dim doImponib As Decimal = 0
		Dim doCalcguidat As Decimal = 0
		
		Try
			strSql = "SELECT max(mi_riga) as riga FROM moviva " & _
				" WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
				"mi_datreg = " & CDataSQL(NTSCStr(dtrFt.Item("xx_datregft"))) & " AND " & _
				"mi_numreg = " & NTSCInt(dtrFt.Item("xx_numregft"))
			
			dttTmp = OpenRecordset(strSql)
			If dttTmp.Rows.Count > 0 Then
				' For example, a current maximum of 3 gives an offset of 103, and a maximum of 105
				' gives 106.
				If NTSCInt(dttTmp.Rows(0).Item("riga")) > 100 Then
					nRiga = 1 + NTSCInt(dttTmp.Rows(0).Item("riga"))
				Else
					nRiga = 100 + NTSCInt(dttTmp.Rows(0).Item("riga"))
				End If
			End If
			
			dttTmp.Clear()
			
			doOppMoviva = ArrDbl(NTSCDec(dtrIva.Item("Iva")) * dProrata * -1, TrovaNdec(0))
			doImponib = ArrDbl(NTSCDec(dtrIva.Item("IMP")) * dProrata * -1, TrovaNdec(0))
			
			' Total of the rounded share, used to absorb rounding into the taxable amount. With
			' IMP 10, IVA 10, a prorata of one third and 2 decimals, VAT is -3.33 and the total is
			' -6.67, so the taxable becomes -3.34.
			doCalcguidat = ArrDbl((NTSCDec(dtrIva.Item("IMP")) + NTSCDec(dtrIva.Item("Iva"))) * dProrata * -1, TrovaNdec(0))
			
			If (doOppMoviva + doImponib) <> doCalcguidat Then
				doImponib = doCalcguidat - doOppMoviva
			End If
			
			' Copies one original row (type ' ') of the same item and VAT code, replacing amounts,
			' zeroing the currency fields, setting the dates to strDtfinLiqi and clearing the link
			' fields. If no such row exists, nothing is inserted.
			strSql = "INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, " & _
				"mi_conto, mi_datmast, mi_alfmast, mi_nummast, mi_causale, " & _
				"mi_tregiva, mi_nregiva, mi_datreg3, " & _
				"mi_alfdoc3, " & _
				"mi_numpro, mi_datdoc, mi_alfdoc, mi_numdoc, " & _
				"mi_alfpar, mi_numpar, mi_escomp, " & _
				"mi_contocf, " & _
				"mi_darave, mi_importo, " & _
				"mi_codiva, mi_aliqiva, mi_indetr, " & _
				"mi_imponib, mi_prodef, mi_dtorael, mi_controp, mi_tipacq, mi_codvalu, mi_impval, mi_cambio, " & _
				"mi_imponibval, mi_annpar, mi_integr, mi_dtcomiva, mi_dtcomplaf, " & _
				"mi_ultagg, mi_codagr, mi_flcee, mi_flrsm1, mi_flrsm2, mi_rivend, " & _
				"mi_mista, mi_codforf, mi_topagr, mi_alfpro" & _
				", mi_rigareg, " & _
				"mi_tipoivaed, mi_ieddatregr, mi_iednumregr, mi_iedrigaregr) " & _
				"SELECT TOP 1 " & CStrSQL(strDitta) & ", " & _
				CDataSQL(NTSCStr(dtrFt.Item("xx_datregft"))) & ", " & _
				NTSCInt(dtrFt.Item("xx_numregft")) & _
				", mi_riga + " & nRiga & ", mi_conto, " & _
				"mi_datmast, mi_alfmast, mi_nummast, mi_causale, " & _
				"mi_tregiva, mi_nregiva, " & CDataSQL(strDtfinLiqi) & ", " & _
				"mi_alfdoc3, " & _
				"mi_numpro, mi_datdoc, mi_alfdoc, mi_numdoc, " & _
				"mi_alfpar, mi_numpar, mi_escomp, " & _
				"mi_contocf, " & _
				"CASE WHEN mi_darave = 'D' THEN 'A' ELSE 'D' END, " & CDblSQL(doOppMoviva) & ", " & _
				"mi_codiva, mi_aliqiva, mi_indetr, " & _
				CDblSQL(doImponib) & ", mi_prodef, mi_dtorael, " & _
				"mi_controp, mi_tipacq, 0, 0, 0, 0, mi_annpar, mi_integr, " & CDataSQL(strDtfinLiqi) & ", " & _
				CDataSQL(strDtfinLiqi) & ", " & _
				CDataSQL(strDtfinLiqi) & ", " & _
				"mi_codagr, mi_flcee, mi_flrsm1, mi_flrsm2, mi_rivend, " & _
				"mi_mista, mi_codforf, mi_topagr, mi_alfpro" & _
				", mi_rigareg, " & _
				"'P', null, 0, 0 " & _
				"FROM moviva WHERE codditt = " & CStrSQL(strDitta) & _
				" AND mi_integr = " & CStrSQL(strPnint) & _
				" AND mi_codiva = " & NTSCInt(dtrIva.Item("mi_codiva")) & _
				" AND mi_contocf = " & NTSCInt(dtrFt.Item("sc_conto")) & _
				" AND mi_annpar = " & NTSCInt(dtrFt.Item("sc_annpar")) & _
				" AND mi_alfpar = " & CStrSQL(dtrFt.Item("sc_alfpar")) & _
				" AND mi_numpar = " & NTSCInt(dtrFt.Item("sc_numpar")) & _
				" AND mi_tipoivaed = ' ' "
			
			' The affected row count is not checked, so the method returns True even when nothing
			' was inserted.
			Execute(strSql)
			
			Return True
			
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSql, oApp.InfoError))
		End Try
		
	End Function
	
	
	''' <summary>
	''' Restituisce il numero di movimenti di vendita per il codice indicato
	''' </summary>
	Public Overridable Function GetDATIFromMovusatQ1(ByVal strDitta As String, ByVal nCodusat As Integer) As Integer
		Dim strSql As String = ""
		Dim dttTmp As New DataTable
		
		Try
			' Counts movements of type 'V' for the given code; a missing row or a null count gives
			' 0.
			strSql = "SELECT count(*) as NREC FROM movusat WHERE codditt = " & CStrSQL(strDitta) & _
				" AND mu_codusat = " & nCodusat & " AND mu_tipmov = 'V'"
			dttTmp = OpenRecordset(strSql)
			
			If dttTmp.Rows.Count = 0 Then Return 0
			If dttTmp.Rows(0).Item("NREC").Equals(DBNull.Value) Then Return 0
			
			Return NTSCInt(dttTmp.Rows(0).Item("NREC"))

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSql, oApp.InfoError))
		Finally
			' The local table is cleared and disposed on every path, including after the return
			' value has been read.
			dttTmp.Clear()
			dttTmp.Dispose()
		End Try
	End Function
	
	
End Class
