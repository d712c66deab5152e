' Builds SQL queries over warehouse documents and accounting entries and runs them, returning the
' results through a ByRef DataTable, and forwards the deletion of a registration through a chain
' of overloads. Most members first offer the call to a custom override via
' CheckInvokeCustomFunction; when it handles the call, they copy the ByRef arguments back from the
' parameter list and return its result. Otherwise the SQL is built by concatenation, with CStrSQL
' and CDataSQL quoting strings and dates and numbers inserted as they are, and then run with
' OpenRecordset. Any exception is rethrown as NTSException, carrying the query text when there is
' one.
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDVEPNFA
	Inherits CLD__BASE

#Region " Query "

	''' <summary>
	''' Returns one row per counter-account, cost centre, codcfam, commeca, subcommeca, unit,
	''' tb_testci and ac_codmaca, with summed quantity, home-currency value (valore, from mm_prezzo)
	''' and foreign value (valorev, from mm_prezvalc). For each line, the price times quantity
	''' (mm_colli instead of mm_quant when mm_umprz is 'S') is divided by mm_perqta and reduced by
	''' the six line discounts and mm_scontp. The discount-goods term is subtracted, the result is
	''' rounded to TrovaNdec(0) decimals, and the header discounts are applied before a second
	''' rounding.
	''' </summary>
	Public Overridable Function GetMovmagCA(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strFlscdb As String, _
											ByVal bGestDatecomp As Boolean, ByVal strAccperi As String, ByVal nControp As Integer, ByVal dDtIniz As String, ByVal dDtFin As String, _
											ByRef dttOut As DataTable, ByVal strRaggr As String, ByVal lIdRagg As Integer, ByRef dttTmOrig As DataTable) As Boolean
		Dim strMySql As String = ""
		Dim sFltRagg As String = ""

		'Nella somma dei movimenti, se nella fattura l'iva era scorporata, scorporo l'iva usando l'aliquota presente nel movimento
		'ed altrimenti sottraggo il valore dello sconto merce non scorporando l'iva sia dal prezzo, sia dallo sconto merce.
		Dim STR_SQL_SCONTOV As String
		' Example: tm_scorpo 'S', mm_scontv 12.2 and tb_aliq 22 give 1220 / 122 = 10. ISNULL makes
		' the rate 0 when the LEFT JOIN finds no VAT row, so the value is left unchanged.
		STR_SQL_SCONTOV = "CASE WHEN tm_scorpo = 'S' AND mm_scontv <> 0 " & _
							" THEN (100 * mm_scontv) / (100 + ISNULL(tb_aliq, 0)) " & _
							" ELSE mm_scontv END"

		Try
			Dim oRet As Object = Nothing
			Dim oParam As New ArrayList(New Object() {strDitta, strTipork, nAnno, strSerie, lNumdoc, strFlscdb, bGestDatecomp, strAccperi, nControp, _
													   dDtIniz, dDtFin, dttOut, strRaggr, lIdRagg, dttTmOrig})
			' The indices 11 and 14 must match the positions of dttOut and dttTmOrig in the array
			' above. Otherwise the tables filled by the custom override would not reach the
			' caller.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oRet) Then
				dttOut = CType(oParam(11), DataTable)
				dttTmOrig = CType(oParam(14), DataTable)
				Return CBool(oRet)
			End If

			' For these five document types, movements are found through the invoice reference
			' fields on testmag (tm_tiporkfat, tm_annfat, tm_alffat, tm_numfat). The other branch
			' matches the movements' own document keys instead.
			If strTipork = "K" Or strTipork = "D" Or strTipork = "P" Or strTipork = "£" Or strTipork = "(" Then
				' Worked line example: price 10, quantity 3, perqta 1, mm_scont1 10 and every
				' other discount 0 give 27, and tm_scont1 10 then gives 24.3 before the final
				' round. The INNER JOIN on anagca drops lines whose counter-account has no anagca
				' row. The LEFT JOIN on tabciva keeps lines that have no VAT code.
				strMySql = "SELECT mm_contocontr, mm_codcena, mm_codcfam as codcfam, " & _
					"mm_commeca,  mm_subcommeca as subcommeca, " & _
					" ac_unmis, sum(mm_quant) as quant, tb_testci, " & _
					" sum(CASE WHEN mm_umprz <> 'S' THEN round(round(mm_prezzo * mm_quant / mm_perqta * (100 - mm_scont1) " & _
					"/ 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 " & _
					"* (100 - mm_scontp) / " & _
					"100 - " & STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") " & _
					"* (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " & _
					"ELSE  round(round(mm_prezzo * mm_colli / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) " & _
					"/ 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & _
					STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") " & _
					"* (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " & _
					"END ) as valore, " & _
					" sum(CASE WHEN mm_umprz <> 'S' THEN round(round(mm_prezvalc * mm_quant / mm_perqta * (100 - mm_scont1) / 100 * " & _
					"(100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / " & _
					"100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & _
					STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / " & _
					"100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") ELSE  round(round(mm_prezvalc * mm_colli / mm_perqta * (100 - mm_scont1) / " & _
					"100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / " & _
					"100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / " & _
					"100 - " & STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / " & _
					"100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") END ) as valorev, " & _
					" ac_codmaca " & _
					" from (tabcaum INNER JOIN ((testmag INNER JOIN movmag ON (testmag.codditt = movmag.codditt) AND " & _
					"(testmag.tm_numdoc = movmag.mm_numdoc) AND " & _
					"(testmag.tm_serie = movmag.mm_serie) AND " & _
					"(testmag.tm_anno = movmag.mm_anno) AND " & _
					"(testmag.tm_tipork = movmag.mm_tipork)) INNER JOIN keymag ON " & _
					"(movmag.codditt = keymag.codditt) AND " & _
					"(movmag.mm_riga = keymag.km_riga) AND " & _
					"(movmag.mm_numdoc = keymag.km_numdoc) AND " & _
					"(movmag.mm_serie = keymag.km_serie) AND " & _
					"(movmag.mm_anno = keymag.km_anno) AND " & _
					"(movmag.mm_tipork = keymag.km_tipork)) ON tabcaum.tb_codcaum = keymag.km_causale)  INNER JOIN anagca ON " & _
					"movmag.codditt = anagca.codditt AND movmag.mm_contocontr = anagca.ac_conto " & _
					" LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva "

				' Keeps only lines of the given company with a non-zero cost centre, non-null
				' mm_codcfam and mm_subcommeca, the requested mm_controp, and mm_stasino other
				' than 'X'.
				strMySql &= " WHERE movmag.codditt = " & CStrSQL(strDitta) & _
					" AND not mm_codcfam is null and not mm_subcommeca is null " & _
					"and movmag.mm_codcena <> 0 and movmag.mm_controp = " & nControp & "   AND " & _
					"mm_stasino <> 'X' "
				' The competence-period filter is added only when bGestDatecomp is True, strFlscdb
				' is not "S" and strAccperi is "S" or "D". It then requires mm_datini and
				' mm_datfin to equal the given dates exactly, not to fall within them.
				If bGestDatecomp And strFlscdb <> "S" And (strAccperi = "S" Or strAccperi = "D") Then
					strMySql &= " and mm_datini = " & CDataSQL(dDtIniz) & " AND mm_datfin = " & CDataSQL(dDtFin)
				End If
				' A blank tb_testci on the movement cause excludes the line. The GROUP BY list
				' must hold every non-aggregated column in the SELECT, so adding a selected column
				' means adding it here too.
				strMySql &= " and tabcaum.tb_testci <> ' ' " & _
					"and testmag.tm_tiporkfat = " & CStrSQL(strTipork) & " and testmag.tm_annfat = " & nAnno & " and testmag.tm_alffat = " & _
					CStrSQL(strSerie) & " and testmag.tm_numfat = " & lNumdoc & " group by mm_contocontr, " & _
					"mm_codcena,  mm_codcfam, mm_commeca,  " & _
					"mm_subcommeca, ac_unmis, tb_testci, ac_codmaca  " & _
					"order by mm_codcena,  mm_codcfam, mm_commeca,  " & _
					"mm_subcommeca "
			Else		' comportamento con le causali di carico
				' The selected columns and value formulas are the same as in the first branch, so
				' callers get the same result shape whichever branch runs. Only the join nesting
				' and the document filter differ.
				strMySql = "SELECT mm_contocontr, mm_codcena,  mm_codcfam as codcfam, " & _
					"mm_commeca,  mm_subcommeca as subcommeca, " & _
					" ac_unmis, sum(mm_quant) as quant, tb_testci, " & _
					" sum(CASE WHEN mm_umprz <> 'S' THEN round(round(mm_prezzo * mm_quant / mm_perqta * (100 - mm_scont1) " & _
					"/ 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 " & _
					"* (100 - mm_scontp) / " & _
					"100 - " & STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") " & _
					"* (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " & _
					"ELSE  round(round(mm_prezzo * mm_colli / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) " & _
					"/ 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & _
					STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") " & _
					"* (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " & _
					"END ) as valore, " & _
					" sum(CASE WHEN mm_umprz <> 'S' THEN round(round(mm_prezvalc * mm_quant / mm_perqta * (100 - mm_scont1) / 100 * " & _
					"(100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / " & _
					"100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & _
					STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / " & _
					"100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") ELSE  round(round(mm_prezvalc * mm_colli / mm_perqta * (100 - mm_scont1) / " & _
					"100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / " & _
					"100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / " & _
					"100 - " & STR_SQL_SCONTOV & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / " & _
					"100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") END ) as valorev, " & _
					" ac_codmaca " & _
					" from (((TESTMAG INNER JOIN MOVMAG ON (testmag.codditt = movmag.codditt) AND (testmag.tm_numdoc = movmag.mm_numdoc) AND " & _
					" (testmag.tm_serie = movmag.mm_serie) AND (testmag.tm_anno = movmag.mm_anno) AND " & _
					" (testmag.tm_tipork = movmag.mm_tipork)) " & _
					" INNER JOIN KEYMAG ON (movmag.codditt = keymag.codditt) AND (movmag.mm_riga = keymag.km_riga) " & _
					"AND (movmag.mm_tipork = keymag.km_tipork) AND (movmag.mm_serie = keymag.km_serie) " & _
					"AND (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_numdoc = keymag.km_numdoc)) " & _
					"INNER JOIN TABCAUM ON " & _
					"(keymag.km_causale = tabcaum.tb_codcaum)) inner join ANAGCA ON (movmag.codditt = anagca.codditt) AND " & _
					"(movmag.mm_contocontr = anagca.ac_conto)  " & _
					"LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva "
				' Applies the same row filters as the first branch.
				strMySql &= " WHERE movmag.codditt = " & CStrSQL(strDitta) & _
					" AND not mm_codcfam is null " & _
					"and not mm_subcommeca is null and movmag.mm_codcena <> 0 and movmag.mm_controp = " & nControp & _
					"   AND " & _
					"mm_stasino <> 'X' "
				' Same competence-period condition as in the first branch, with the same
				' exact-date match.
				If bGestDatecomp And strFlscdb <> "S" And (strAccperi = "S" Or strAccperi = "D") Then
					strMySql &= " and mm_datini = " & CDataSQL(dDtIniz) & " AND mm_datfin = " & CDataSQL(dDtFin)
				End If
				' Unlike the first branch, no invoice-reference filter is used here. The document
				' selection is added below.
				strMySql &= " and tabcaum.tb_testci <> ' ' "
				' With strRaggr "N", only the movements of the single document given by type,
				' year, series and number are summed. Any other value sums the movements of a
				' group of documents taken from dttTmOrig.
				If strRaggr = "N" Then
					strMySql &= " and movmag.mm_tipork = " & CStrSQL(strTipork) & " " & _
						" and movmag.mm_anno = " & nAnno & " and movmag.mm_serie = " & CStrSQL(strSerie) & " " & _
						" And movmag.mm_numdoc = " & lNumdoc
				Else
					Dim rRow As DataRow
					' The group is made of the dttTmOrig rows whose xx_dtttm equals lIdRagg. This
					' branch requires dttTmOrig to be set and to hold xx_dtttm, tm_tipork,
					' tm_anno, tm_serie and tm_numdoc.
					For Each rRow In dttTmOrig.Select("xx_dtttm = " & lIdRagg.ToString)
						' Each row adds one bracketed document key followed by " OR ". Two rows
						' give "(key1) OR (key2) OR ", and the trailing separator is removed next.
						sFltRagg &= " (mm_tipork = " & CStrSQL(rRow("tm_tipork")) & " AND mm_anno = " & NTSCInt(rRow("tm_anno")) & " AND mm_serie = " & CStrSQL(rRow("tm_serie")) & " AND mm_numdoc = " & NTSCInt(rRow("tm_numdoc")) & ") OR "
					Next
					' Four characters is the length of " OR ", so after this step the string ends
					' with the last closing bracket.
					If sFltRagg.Length > 0 Then sFltRagg = sFltRagg.Substring(0, sFltRagg.Length - 4)

					strMySql &= " AND (" & sFltRagg & ")"

				End If

				' Grouping and ordering match the first branch.
				strMySql &= " group by mm_contocontr, mm_codcena,  mm_codcfam, mm_commeca,  " & _
					"mm_subcommeca, ac_unmis, tb_testci, ac_codmaca  " & _
					"order by mm_codcena,   mm_codcfam, mm_commeca,  " & _
					"mm_subcommeca "
			End If
			' OpenRecordset runs the query and dttOut receives its result. True is returned only
			' when no exception was raised.
			dttOut = OpenRecordset(strMySql)
			Return True

		Catch ex As Exception
			' GestError receives the query text, so the wrapped error shows the SQL that failed.
			Throw (New NTSException(GestError(ex, Me, strMySql, oApp.InfoError)))
		End Try

	End Function


	''' <summary>
	''' For each line of the given document that points to an advance document (mm_actipo,
	''' mm_acanno, mm_acserie, mm_acnum), returns the line's foreign value together with two
	''' exchange rates. CAMBIONEW is the advance header's rate and CAMBIOOLD is the document
	''' header's rate. The inner joins drop lines without a matching advance header and testmagc
	''' row. Rows are sorted by tm_ccontr_1.
	''' </summary>
	Public Overridable Function GetAccontiPerDifferenzeDiCambio(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
											ByRef dttOut As DataTable) As Boolean
		Dim strMySql As String = ""

		Try
			' testmag is joined twice, so the alias testmagACC keeps the advance header apart from
			' the document's own header.
			strMySql = "SELECT tm_ccontr_1, tm_impcontv_1, mm_valorev, testmagACC.tm_cambio AS CAMBIONEW, " & _
						"testmag.tm_cambio AS CAMBIOOLD " & _
						"FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc) " & _
							  "INNER JOIN testmag as testmagACC ON testmagACC.codditt = movmag.codditt AND testmagACC.tm_tipork = movmag.mm_actipo AND testmagACC.tm_anno = movmag.mm_acanno AND testmagACC.tm_serie = movmag.mm_acserie AND testmagACC.tm_numdoc = movmag.mm_acnum) " & _
						  "INNER JOIN testmagc on testmagACC.codditt = testmagc.codditt AND testmagACC.tm_tipork = testmagc.tm_tipork AND testmagACC.tm_anno = testmagc.tm_anno AND testmagACC.tm_serie = testmagc.tm_serie AND testmagACC.tm_numdoc = testmagc.tm_numdoc " & _
						 "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND testmag.tm_tipork = " & CStrSQL(strTipork) & " AND testmag.tm_anno = " & nAnno & " AND testmag.tm_serie = " & CStrSQL(strSerie) & " AND testmag.tm_numdoc = " & lNumdoc & " " & _
						 "ORDER BY tm_ccontr_1 ASC"
			dttOut = OpenRecordset(strMySql)
			Return True

		Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, strMySql, oApp.InfoError)))
		End Try

	End Function

	''' <summary>
	''' Returns the key, tm_datregef and tm_numregef of the testmag headers whose invoice reference
	''' fields point to the given document. Only headers with tm_fleleff 'S' and a non-zero
	''' tm_numregef are included.
	''' </summary>
	Public Overridable Function GetDdtPerStornoAcconti(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
											ByRef dttOut As DataTable) As Boolean
		Dim strMySql As String = ""

		Try
			strMySql = "SELECT tm_fleleff, tm_datregef, tm_numregef, tm_tipork, tm_anno, tm_serie, tm_numdoc " & _
						" FROM testmag" & _
						" WHERE codditt = " & CStrSQL(strDitta) & _
						" AND tm_tiporkfat = " & CStrSQL(strTipork) & " AND tm_annfat = " & nAnno & _
						" AND tm_alffat = " & CStrSQL(strSerie) & " AND tm_numfat = " & lNumdoc & _
						" AND tm_fleleff = 'S' AND tm_numregef <> 0"

			dttOut = OpenRecordset(strMySql)
			Return True

		Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, strMySql, oApp.InfoError)))
		End Try

    End Function

    ''' <summary>
    ''' Returns pn_numdoc and pn_numpro from the prinot rows that match company, registration date
    ''' and number, VAT register type and VAT register number. More than one row can match, and the
    ''' caller receives them all.
    ''' </summary>
    Public Overridable Function RielabGetNumpro2FromPrinot(ByVal strDitta As String, _
                                                           ByVal strDatreg As String, _
                                                           ByVal lNumreg As Integer, _
                                                           ByVal strTregiva As String, _
                                                           ByVal nRegiva As Integer, _
                                                           ByRef dttOut As DataTable) As Boolean
        Dim strMySql As String = ""

        Try
            strMySql = "SELECT pn_numdoc, pn_numpro " & _
                        " FROM prinot " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND pn_datreg = " & CDataSQL(strDatreg) & _
                        " AND pn_numreg = " & lNumreg & _
                        " AND pn_tregiva = " & CStrSQL(strTregiva) & _
                        " AND pn_nregiva = " & nRegiva
            dttOut = OpenRecordset(strMySql)
            Return True

        Catch ex As Exception
            Throw (New NTSException(GestError(ex, Me, strMySql, oApp.InfoError)))
        End Try

    End Function

	''' <summary>
	''' Shortest form of the deletion chain. It has no custom hook of its own and passes Nothing for
	''' dtrTm and False for bCa2 and the next Boolean. Errors are rewrapped with an empty query
	''' text.
	''' </summary>
	Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, _
													  ByVal strInt As String, _
													  ByVal strDatregf As String, _
													  ByVal lNumregf As Integer, _
													  ByVal strDatregin As String, _
													  ByVal lNumregin As Integer, _
													  ByVal strDatregom As String, _
													  ByVal lNumregom As Integer, _
													  ByVal bGestStanziamenti As Boolean, _
													  ByVal strTipork As String, _
													  ByVal nAnno As Integer, _
													  ByVal strSerie As String, _
													  ByVal lNumdoc As Integer, _
													  ByVal lContOld As Integer, _
													  ByVal nAnnoOld As Integer, _
													  ByVal strSerieOld As String, _
													  ByVal lNumdocOld As Integer, _
													  ByRef dbConn As System.Data.Common.DbConnection) As Boolean
		Try
			Return CancellaRegistrazione(strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
			bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
			strSerieOld, lNumdocOld, dbConn, Nothing, False, False)
		Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError)))
		End Try
	End Function

	''' <summary>
	''' Adds the header row dtrTm and checks for a custom override before delegating with two False
	''' Booleans. Because each overload checks with its own MethodBase, an override can be attached
	''' at any level of the chain.
	''' </summary>
	Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, _
													  ByVal strInt As String, _
													  ByVal strDatregf As String, _
													  ByVal lNumregf As Integer, _
													  ByVal strDatregin As String, _
													  ByVal lNumregin As Integer, _
													  ByVal strDatregom As String, _
													  ByVal lNumregom As Integer, _
													  ByVal bGestStanziamenti As Boolean, _
													  ByVal strTipork As String, _
													  ByVal nAnno As Integer, _
													  ByVal strSerie As String, _
													  ByVal lNumdoc As Integer, _
													  ByVal lContOld As Integer, _
													  ByVal nAnnoOld As Integer, _
													  ByVal strSerieOld As String, _
													  ByVal lNumdocOld As Integer, _
													  ByRef dbConn As System.Data.Common.DbConnection, _
													  ByRef dtrTm As DataRow) As Boolean
		Try
			Dim oRet As Object = Nothing
			Dim oParam As New ArrayList(New Object() {strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
													   bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
													   strSerieOld, lNumdocOld, dbConn, dtrTm})
			' Indices 17 and 18 are the positions of dbConn and dtrTm in oParam. Copying them back
			' lets an override replace the connection or the row seen by the caller.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oRet) Then
				dbConn = CType(oParam(17), System.Data.Common.DbConnection)
				dtrTm = CType(oParam(18), DataRow)
				Return CBool(oRet)
			End If

			Return CancellaRegistrazione(strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
			bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
			strSerieOld, lNumdocOld, dbConn, dtrTm, False, False)
		Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError)))
		End Try
	End Function

	''' <summary>
	''' Adds bCa2, passes it on unchanged and supplies False for the following Boolean.
	''' </summary>
	Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, _
													  ByVal strInt As String, _
													  ByVal strDatregf As String, _
													  ByVal lNumregf As Integer, _
													  ByVal strDatregin As String, _
													  ByVal lNumregin As Integer, _
													  ByVal strDatregom As String, _
													  ByVal lNumregom As Integer, _
													  ByVal bGestStanziamenti As Boolean, _
													  ByVal strTipork As String, _
													  ByVal nAnno As Integer, _
													  ByVal strSerie As String, _
													  ByVal lNumdoc As Integer, _
													  ByVal lContOld As Integer, _
													  ByVal nAnnoOld As Integer, _
													  ByVal strSerieOld As String, _
													  ByVal lNumdocOld As Integer, _
													  ByRef dbConn As System.Data.Common.DbConnection, _
													  ByRef dtrTm As DataRow, _
													  ByVal bCa2 As Boolean) As Boolean
		Try
			Dim oRet As Object = Nothing
			Dim oParam As New ArrayList(New Object() {strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
													   bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
													   strSerieOld, lNumdocOld, dbConn, dtrTm, bCa2})
			' Same write-back of dbConn and dtrTm as in the shorter overload. The indices stay
			' valid because new parameters are appended after them.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oRet) Then
				dbConn = CType(oParam(17), System.Data.Common.DbConnection)
				dtrTm = CType(oParam(18), DataRow)
				Return CBool(oRet)
			End If

			Return CancellaRegistrazione(strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
			bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
			strSerieOld, lNumdocOld, dbConn, dtrTm, bCa2, False)
		Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError)))
		End Try
	End Function

	''' <summary>
	''' Adds bProfes and forwards both Booleans to the overload that takes two more Boolean
	''' arguments, passing False for each.
	''' </summary>
	Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, _
													  ByVal strInt As String, _
													  ByVal strDatregf As String, _
													  ByVal lNumregf As Integer, _
													  ByVal strDatregin As String, _
													  ByVal lNumregin As Integer, _
													  ByVal strDatregom As String, _
													  ByVal lNumregom As Integer, _
													  ByVal bGestStanziamenti As Boolean, _
													  ByVal strTipork As String, _
													  ByVal nAnno As Integer, _
													  ByVal strSerie As String, _
													  ByVal lNumdoc As Integer, _
													  ByVal lContOld As Integer, _
													  ByVal nAnnoOld As Integer, _
													  ByVal strSerieOld As String, _
													  ByVal lNumdocOld As Integer, _
													  ByRef dbConn As System.Data.Common.DbConnection, _
													  ByRef dtrTm As DataRow, _
													  ByVal bCa2 As Boolean, _
													  ByVal bProfes As Boolean) As Boolean
		Try
			Dim oRet As Object = Nothing
			Dim oParam As New ArrayList(New Object() {strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
													   bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
													   strSerieOld, lNumdocOld, dbConn, dtrTm, bCa2, bProfes})
			' The custom override receives bCa2 and bProfes at indices 19 and 20, after dbConn and
			' dtrTm.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oRet) Then
				dbConn = CType(oParam(17), System.Data.Common.DbConnection)
				dtrTm = CType(oParam(18), DataRow)
				Return CBool(oRet)
			End If

			Return CancellaRegistrazione(strDitta, strInt, strDatregf, lNumregf, strDatregin, lNumregin, strDatregom, lNumregom, _
			bGestStanziamenti, strTipork, nAnno, strSerie, lNumdoc, lContOld, nAnnoOld, _
			strSerieOld, lNumdocOld, dbConn, dtrTm, bCa2, bProfes, False, False)
		Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError)))
		End Try
	End Function
#End Region

End Class
