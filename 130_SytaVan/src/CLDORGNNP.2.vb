' Builds SQL text from caller values, runs it through OpenRecordset and returns the result to the
' caller through a ByRef table or data set. GetMovmag reads TTMOPERNP lines for one instance,
' filtered against the header values in a given row, and can append a second, grouped set of lines
' into the same table. GetMatricole, GetMovmagtc and GetDataSenu are single lookups on movmatr,
' TTMOPERNP and TTOLTOMO. Each method returns True when it succeeds. Each wraps any exception in
' an NTSException built by GestError together with the SQL text, so a failure is thrown rather
' than reported through the Boolean result.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDORGNNP
	Inherits CLD__BASE
	
	''' <summary>
	''' Collects the TTMOPERNP lines that share every header value of dtrTestMag, restricted to
	''' instance lIITTMoPernp, into dttTmp. Lines with mn_tcindtagl = 0 are returned one by one.
	''' Lines with any other mn_tcindtagl are added only when bModExtTCO is True, and then one row
	''' per grouped key. strDitta is not read.
	''' </summary>
	Public Overridable Function GetMovmag(ByVal strDitta As String, ByVal dtrTestMag As DataRow, ByVal lIITTMoPernp As Integer, ByVal bModExtTCO As Boolean, ByVal bDtacUnaNotaPerImpegno As Boolean, ByRef dttTmp As DataTable) As Boolean
		Dim strSQL As String = ""
		Dim strSelect As String = ""
		Dim strJoin As String = ""
		Dim strOrder As String = ""
		Dim lElem As Integer
		Dim dtaTable As New DataTable
		Dim strSQLE As String = ""
		Dim strGroupBy As String = ""
		
		Try
			
			With dtrTestMag
				
				' The join to movord supplies mo_coddivi, and the join to testord brings td_cup,
				' td_cig and td_riferimpa into scope for the WHERE clause built below.
				strSelect = "SELECT TTMOPERNP.*,  mo_coddivi " & _
				" FROM TTMOPERNP " & _
				" INNER JOIN movord ON ttmopernp.codditt = movord.codditt " & _
				" AND ttmopernp.mn_tipork = movord.mo_tipork AND ttmopernp.mn_anno = movord.mo_anno " & _
				" AND ttmopernp.mn_serie = movord.mo_serie AND ttmopernp.mn_numord = movord.mo_numord " & _
				" AND ttmopernp.mn_riga = movord.mo_riga " & _
				" INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork " & _
				"AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie " & _
				"AND testord.td_numord = movord.mo_numord "
				
				' Grouped variant of strSelect. Every selected column keeps its TTMOPERNP name,
				' either directly or through an alias, so its rows can be imported into dttTmp.
				' Most columns collapse with Min, but mn_valore and mn_mmquant are summed. For
				' example, two lines of the same key with mn_mmquant 3 and 2 become one row with
				' mn_mmquant 5.
				strSQLE = "SELECT TTMOPERNP.codditt, instid, " & _
				          "Min(TTMOPERNP.mn_conto) as mn_conto, Min(TTMOPERNP.mn_codagen) as mn_codagen, Min(TTMOPERNP.mn_codagen2) as mn_codagen2, " & _
				          "Min(TTMOPERNP.mn_tipobf) as mn_tipobf, Min(TTMOPERNP.mn_codpaga) as mn_codpaga, Min(TTMOPERNP.mn_codese) as mn_codese, " & _
				          "Min(TTMOPERNP.mn_tmscont1) as mn_tmscont1, Min(TTMOPERNP.mn_tmscont2) as mn_tmscont2, Min(TTMOPERNP.mn_scopag) as mn_scopag, " & _
				          "Min(TTMOPERNP.mn_valuta) as mn_valuta, Min(TTMOPERNP.mn_scorpo) as mn_scorpo, Min(TTMOPERNP.mn_datapag) as mn_datapag, " & _
				          "Min(TTMOPERNP.mn_flspinc) as mn_flspinc, Min(TTMOPERNP.mn_flbolli) as mn_flbolli, Min(TTMOPERNP.mn_abi) as mn_abi, " & _
				          "Min(TTMOPERNP.mn_cab) as mn_cab, Min(TTMOPERNP.mn_coddest) as mn_coddest, Min(TTMOPERNP.mn_coddest2) as mn_coddest2, " & _
				          "Min(TTMOPERNP.mn_datord) as mn_datord, Min(TTMOPERNP.mn_descr1) as mn_descr1, Min(TTMOPERNP.mn_tddatcons) as mn_tddatcons, " & _
				          "Min(TTMOPERNP.mn_soloasa) as mn_soloasa, Min(TTMOPERNP.mn_despaga) as mn_despaga, Min(TTMOPERNP.mn_destpbf) as mn_destpbf, " & _
				          "Min(TTMOPERNP.mn_rating) as mn_rating, Min(TTMOPERNP.mn_banc1) as mn_banc1, Min(TTMOPERNP.mn_banc2) as mn_banc2, " & _
				          "Min(TTMOPERNP.mn_tipork) as mn_tipork, mn_anno, mn_serie, mn_numord, " & _
				          "mn_riga, Min(TTMOPERNP.mn_codart) as mn_codart, Min(TTMOPERNP.mn_datcons) as mn_datcons, Min(TTMOPERNP.mn_magaz) as mn_magaz, " & _
				          "Min(TTMOPERNP.mn_magaz2) as mn_magaz2, Min(TTMOPERNP.mn_unmis) as mn_unmis, Min(TTMOPERNP.mn_descr) as mn_descr, " & _
				          "Min(TTMOPERNP.mn_colli) as mn_colli, Min(TTMOPERNP.mn_coleva) as mn_coleva, Min(TTMOPERNP.mn_quant) as mn_quant, " & _
				          "Min(TTMOPERNP.mn_quaeva) as mn_quaeva, Min(TTMOPERNP.mn_flevas) as mn_flevas, Min(TTMOPERNP.mn_colpre) as mn_colpre, " & _
				          "Min(TTMOPERNP.mn_quapre) as mn_quapre, Min(TTMOPERNP.mn_flevapre) as mn_flevapre, Min(TTMOPERNP.mn_prezzo) as mn_prezzo, " & _
				          "Min(TTMOPERNP.mn_scont1) as mn_scont1, Min(TTMOPERNP.mn_scont2) as mn_scont2, Min(TTMOPERNP.mn_scont3) as mn_scont3, " & _
				          "Min(TTMOPERNP.mn_provv) as mn_provv, Min(TTMOPERNP.mn_codiva) as mn_codiva, Min(TTMOPERNP.mn_preziva) as mn_preziva, " & _
				          "Min(TTMOPERNP.mn_prezvalc) as mn_prezvalc, Min(TTMOPERNP.mn_commen) as mn_commen, Min(TTMOPERNP.mn_controp) as mn_controp, " & _
				          "Min(TTMOPERNP.mn_stasino) as mn_stasino, Min(TTMOPERNP.mn_provv2) as mn_provv2, Min(TTMOPERNP.mn_tiporkor) as mn_tiporkor, " & _
				          "Min(TTMOPERNP.mn_annoor) as mn_annoor, Min(TTMOPERNP.mn_serieor) as mn_serieor, Min(TTMOPERNP.mn_numordor) as mn_numordor, " & _
				          "Min(TTMOPERNP.mn_rigaor) as mn_rigaor, Min(TTMOPERNP.mn_prelist) as mn_prelist, Min(TTMOPERNP.mn_codcfam) as mn_codcfam, " & _
				          "Min(TTMOPERNP.mn_commeca) as mn_commeca, Min(TTMOPERNP.mn_subcommeca) as mn_subcommeca, " & _
				          "Sum(TTMOPERNP.mn_valore) as mn_valore, " & _
				          "Min(TTMOPERNP.mn_contocontr) as mn_contocontr, Min(TTMOPERNP.mn_codcena) as mn_codcena, Min(TTMOPERNP.mn_desint) as mn_desint, Min(TTMOPERNP.mn_codvuo) as mn_codvuo, " & _
				          "Min(TTMOPERNP.mn_vprovv) as mn_vprovv, Min(TTMOPERNP.mn_vprovv2) as mn_vprovv2, Min(TTMOPERNP.mn_ump) as mn_ump, " & _
				          "Min(TTMOPERNP.mn_confermato) as mn_confermato, " & _
				          "Min(TTMOPERNP.mn_lotto) as mn_lotto, " & _
				          "Sum(TTMOPERNP.mn_mmquant) as mn_mmquant, Min(TTMOPERNP.mn_mmcolli) as mn_mmcolli, Min(TTMOPERNP.mn_mmflevas) as mn_mmflevas, " & _
				          "Min(TTMOPERNP.mn_mmvalore) as mn_mmvalore, Min(TTMOPERNP.mn_mmvprovv) as mn_mmvprovv, " & _
				          "Min(TTMOPERNP.mn_mmvprovv2) as mn_mmvprovv2, Min(TTMOPERNP.mn_mmqtadisimp) as mn_mmqtadisimp, Min(TTMOPERNP.mn_mmcoldisimp) as mn_mmcoldisimp, " & _
				          "Min(TTMOPERNP.mn_mmvaldisimp) as mn_mmvaldisimp, Min(TTMOPERNP.mn_perqta) as mn_perqta, " & _
				          "Min(TTMOPERNP.mn_pagato) as mn_pagato, Min(TTMOPERNP.mn_pagatov) as mn_pagatov, Min(TTMOPERNP.mn_abbuono) as mn_abbuono, " & _
				          "Min(TTMOPERNP.mn_abbuonov) as mn_abbuonov, Min(TTMOPERNP.mn_speacc) as mn_speacc, Min(TTMOPERNP.mn_speaccv) as mn_speaccv, " & _
				          "Min(TTMOPERNP.mn_speimb) as mn_speimb, Min(TTMOPERNP.mn_speimbv) as mn_speimbv, " & _
				          "Min(TTMOPERNP.mn_cambio) as mn_cambio, " & _
				          "Min(TTMOPERNP.mn_scont4) as mn_scont4, Min(TTMOPERNP.mn_scont5) as mn_scont5, Min(TTMOPERNP.mn_scont6) as mn_scont6, " & _
				          "Min(TTMOPERNP.mn_misura1) as mn_misura1, Min(TTMOPERNP.mn_misura2) as mn_misura2, Min(TTMOPERNP.mn_misura3) as mn_misura3, " & _
				          "Min(TTMOPERNP.mn_mmmisura1) as mn_mmmisura1, Min(TTMOPERNP.mn_mmmisura2) as mn_mmmisura2, Min(TTMOPERNP.mn_mmmisura3) as mn_mmmisura3, " & _
				          "Min(TTMOPERNP.mn_flstat) as mn_flstat, Min(TTMOPERNP.mn_pmtaskid) as mn_pmtaskid, " & _
				          "Min(TTMOPERNP.mn_pmsalcon) as mn_pmsalcon, Min(TTMOPERNP.mn_pmqtadis) as mn_pmqtadis, " & _
				          "Min(TTMOPERNP.mn_pmvaldis) as mn_pmvaldis, Min(TTMOPERNP.mn_mmvalorev) as mn_mmvalorev, " & _
				          "Min(TTMOPERNP.mn_ubicaz) as mn_ubicaz, " & _
				          "Min(TTMOPERNP.mn_fase) as mn_fase, " & _
				          "Min(TTMOPERNP.mn_flkit) as mn_flkit, Min(TTMOPERNP.mn_ktriga) as mn_ktriga, " & _
				          "mn_rigaa, " & _
				          "Min(TTMOPERNP.mn_codtpro) as mn_codtpro, Min(TTMOPERNP.mn_flprznet) as mn_flprznet, Min(TTMOPERNP.mn_umprz) as mn_umprz, " & _
				          "Min(TTMOPERNP.mn_ultagg) as mn_ultagg, " & _
				          "Min(TTMOPERNP.mn_tctaglia) as mn_tctaglia, Min(TTMOPERNP.mn_tcindtagl) as mn_tcindtagl, " & _
				          " Min(mo_coddivi) as mo_coddivi, " & _
				          "Min(TTMOPERNP.mn_scontp) as mn_scontp, Min(TTMOPERNP.mn_scontv) as mn_scontv " & _
				          "FROM TTMOPERNP " & _
				          "INNER JOIN movord ON ttmopernp.codditt = movord.codditt " & _
				          " AND ttmopernp.mn_tipork = movord.mo_tipork AND ttmopernp.mn_anno = movord.mo_anno " & _
				          " AND ttmopernp.mn_serie = movord.mo_serie AND ttmopernp.mn_numord = movord.mo_numord " & _
				          " AND ttmopernp.mn_riga = movord.mo_riga " & _
				          " INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork " & _
				          "AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie " & _
				          "AND testord.td_numord = movord.mo_numord "
				
				' The group key is company, instance, order key, line and mn_rigaa, so
				' mn_tcindtagl is not part of the key. Lines that differ only in that field are
				' merged into one row.
				strGroupBy = " GROUP BY mn_tipork, TTMOPERNP.codditt, instid, mn_anno, mn_serie, mn_numord, mn_riga, mn_rigaa"
				
				' The same WHERE text is shared by both queries. Values passed through NTSCStr are
				' inserted unquoted, while those passed through CStrSQL are quoted. For
				' mn_datapag, an empty value switches the operator from = to IS.
				strJoin = " WHERE mn_conto = " & NTSCStr(.Item("mn_conto")) & _
				          " AND mn_codagen = " & NTSCStr(.Item("mn_codagen")) & _
				          " AND mn_codagen2 = " & NTSCStr(.Item("mn_codagen2")) & _
				          " AND mn_tipobf = " & NTSCStr(.Item("mn_tipobf")) & _
				          " AND mn_codpaga = " & NTSCStr(.Item("mn_codpaga")) & _
				          " AND mn_codese = " & NTSCStr(.Item("mn_codese")) & _
				          " AND mn_tmscont1 = " & NTSCStr(.Item("mn_tmscont1")) & _
				          " AND mn_tmscont2 = " & NTSCStr(.Item("mn_tmscont2")) & _
				          " AND mn_scopag = " & CDblSQL(NTSCDec(.Item("mn_scopag"))) & _
				          " AND mn_valuta = " & NTSCStr(.Item("mn_valuta")) & _
				          " AND mn_scorpo = " & CStrSQL(.Item("mn_scorpo")) & _
				          " AND mn_datapag " & NTSCStr(IIf(NTSCStr(.Item("mn_datapag")) = "", " IS ", " = ")) & CDataSQL(NTSCStr(.Item("mn_datapag"))) & _
				          " AND mn_flspinc = " & CStrSQL(.Item("mn_flspinc")) & _
				          " AND mn_flbolli = " & CStrSQL(.Item("mn_flbolli")) & _
				          " AND mn_magaz2 = " & NTSCStr(.Item("mn_magaz2")) & _
				          " AND mn_coddest = " & NTSCStr(.Item("mn_coddest")) & _
				          " AND mn_coddest2 = " & NTSCStr(.Item("mn_coddest2"))
				
				' A blank or whitespace-only header value is matched as NULL. A non-blank value is
				' compared as given, without trimming. td_cig and td_riferimpa below follow the
				' same rule.
				If NTSCStr(.Item("td_cup")).Trim = "" Then
					strJoin = strJoin & " AND td_cup IS NULL"
				Else
					strJoin = strJoin & " AND td_cup = " & CStrSQL(NTSCStr(.Item("td_cup")))
				End If
				If NTSCStr(.Item("td_cig")).Trim = "" Then
					strJoin = strJoin & " AND td_cig IS NULL"
				Else
					strJoin = strJoin & " AND td_cig = " & CStrSQL(NTSCStr(.Item("td_cig")))
				End If
				If NTSCStr(.Item("td_riferimpa")).Trim = "" Then
					strJoin = strJoin & " AND td_riferimpa IS NULL"
				Else
					strJoin = strJoin & " AND td_riferimpa = " & CStrSQL(NTSCStr(.Item("td_riferimpa")))
				End If
				
				' When True, results are limited to the year, series and number of the order in
				' dtrTestMag instead of every order sharing the header values.
				If bDtacUnaNotaPerImpegno = True Then
					strJoin = strJoin & " AND mn_anno = " & NTSCStr(.Item("mn_anno")) & _
					          " AND mn_serie = " & CStrSQL(.Item("mn_serie")) & _
					          " AND mn_numord = " & NTSCStr(.Item("mn_numord"))
				End If
				
			End With
			
			' With the ScriviRighe0 setting at 0, only lines with a positive mn_mmquant pass, plus
			' lines whose mn_codart is 'D' with zero quantity. Any other setting also admits
			' zero-quantity lines. Negative quantities never pass either way.
			If NTSCDec(GetSettingBus("BSORGNNP", "Opzioni", ".", "ScriviRighe0", "0", " ", "0")) = 0 Then
				strJoin = strJoin & " AND (mn_mmquant > 0 or (mn_codart = 'D' and mn_mmquant = 0)) AND instid = " & lIITTMoPernp & " "
			Else
				strJoin = strJoin & " AND (mn_mmquant >= 0 or (mn_codart = 'D' and mn_mmquant = 0)) AND instid = " & lIITTMoPernp & " "
			End If
			
			' Both queries share this order, so appended grouped rows follow the same key sequence
			' within their own block. They do not interleave with the first block's rows.
			strOrder = " ORDER BY mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_rigaa"
			
			' Only lines with mn_tcindtagl = 0 come from this query. When bModExtTCO is False,
			' lines with any other value are left out entirely.
			strSQL = strSelect & strJoin & " AND mn_tcindtagl = 0" & strOrder
			
			' dttTmp is replaced by the new result, so any table the caller passed in is
			' discarded.
			dttTmp = OpenRecordset(strSQL)
			
			If bModExtTCO = True Then
				' The grouped query reuses strJoin, so both result sets obey the same header,
				' instance and quantity filters.
				strSQLE = strSQLE + strJoin + " AND mn_tcindtagl <> 0" + strGroupBy + strOrder
				dtaTable = OpenRecordset(strSQLE)
				' Each grouped row is copied into dttTmp after the ungrouped rows.
				For lElem = 0 To dtaTable.Rows.Count - 1
					dttTmp.ImportRow(dtaTable.Rows(lElem))
				Next
				' Marks every row, imported ones included, as Unchanged, so none of them reads as
				' a pending insertion.
				dttTmp.AcceptChanges()
			End If
			
			Return True
		Catch ex As Exception
			' strSQL holds the first query's text, and that text is what is passed to GestError.
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
		
	End Function
	
	''' <summary>
	''' Reads the movmatr rows for one document line of company strDitta. The line is identified by
	''' type, year, series, number and line taken from dtrMm. Year, number and line pass through
	''' NTSCInt before being inserted unquoted, while type and series are quoted with CStrSQL. The
	''' result replaces dttTmp.
	''' </summary>
	Public Overridable Function GetMatricole(ByVal strDitta As String, ByVal dtrMm As DataRow, ByRef dttTmp As DataTable) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT movmatr.* " & _
			         "FROM movmatr " & _
			         "WHERE codditt = " & CStrSQL(strDitta) & _
			         " AND mma_tipork = " & CStrSQL(dtrMm.Item("mm_tipork")) & _
			         " AND mma_anno = " & NTSCInt(dtrMm.Item("mm_anno")).ToString() & _
			         " AND mma_serie = " & CStrSQL(dtrMm.Item("mm_serie")) & _
			         " AND mma_numdoc = " & NTSCInt(dtrMm.Item("mm_numdoc")).ToString() & _
			         " AND mma_riga = " & NTSCInt(dtrMm.Item("mm_riga")).ToString()
			
			dttTmp = OpenRecordset(strSQL)
			
			Return True
		Catch ex As Exception
			
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
		
	End Function
	
	
	Overridable Function GetMovmagtc(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strAnno As String, _
	ByVal strSerie As String, ByVal strNumord As String, ByVal strRiga As String, ByVal i As Integer, ByRef dttOut As DataTable) As Boolean
		' **************************************************
		' Estrae da TTMOPERNP gli estremi della ordine
		' selezionato come sotto movimento
		' **************************************************
		Dim strSQL As String = ""
		
		Try
			
			' The returned column is renamed with i zero-padded to two digits, so i = 3 yields
			' mn_mmquant03 and i = 12 yields mn_mmquant12. PadLeft never truncates, so i = 123
			' gives mn_mmquant123. Only lines whose mn_tcindtagl equals i are read. The anno,
			' numord and riga strings are converted with NTSCInt before use.
			strSQL = "SELECT mn_mmquant as mn_mmquant" & i.ToString().PadLeft(2, "0"c) & _
			         " FROM TTMOPERNP" & _
			         " WHERE codditt = " & CStrSQL(strDitta) & _
			         " AND instid = " & lIITTMoPernp & _
			         " AND mn_anno = " & NTSCInt(strAnno).ToString() & _
			         " AND mn_serie = " & CStrSQL(strSerie) & _
			         " AND mn_numord = " & NTSCInt(strNumord).ToString() & _
			         " AND mn_riga = " & NTSCInt(strRiga).ToString() & _
			         " AND mn_tcindtagl = " & i
			
			' dttOut is replaced by the result. It can have zero rows when no line matches the
			' given key and index.
			dttOut = OpenRecordset(strSQL)
			
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
		
	End Function
	''' <summary>
	''' Loads every TTOLTOMO row of company strDitta for instance lSenuInstid, ordered by series and
	''' then order number. The instid term in the ORDER BY has a single value here because of the
	''' WHERE filter.
	''' </summary>
	Overridable Function GetDataSenu(ByVal strDitta As String, ByVal lSenuInstid As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT TTOLTOMO.* FROM TTOLTOMO WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lSenuInstid & " ORDER BY instid, tt_moserie, tt_monumord"
			
			' Uses the OpenRecordset overload that fills a data set, with the table named
			' TTOLTOMO. The data set the caller passed in is replaced.
			ds = OpenRecordset(strSQL, CType(0, DBTIPO), "TTOLTOMO", Nothing)
			
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
		
	End Function
	
End Class
