' Launches scenario stored procedures and rebuilds rows of the dwarehe warehouse table for one
' company over a date range. The methods take their inputs from the dttPar parameter table through
' LeggidttPar: the company in strDitta, the range from strDadata to strAdata, and the module
' flags. ElaboraSc is the driver: it writes each scenario code into dttPar, asks CheckLancioSc
' whether that scenario should run, and then calls the matching ElaboraScN method. Scenarios 8 and
' 9 delete the company's rows whose dw_datord falls in the range and rebuild them with a single
' INSERT ... SELECT, while scenario 7 only fills in fiscal years on rows that already exist. Each
' method catches any failure and rethrows it as an NTSException carrying the last SQL text it
' built.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CDM
Imports SytaVan.CLDSCGLB


Partial Public Class CLDDWGEND
    Inherits CLD__BASE

#Region "Query 2"
	''' <summary>
	''' Starts stored procedure bussp_bsdwgend_sc7_q2. Arguments are positional and must follow the
	''' procedure's parameter order: date range, order-date type, zero-value gifts flag, company,
	''' then three module flags sent as 'S' or 'N'.
	''' </summary>
	Public Overridable Overloads Function LancioStoreProcedureSc7_Q2(ByRef dttPar As DataTable, _
																	ByVal dsTabScen As DataSet, _
																	ByRef dbConn As System.Data.Common.DbConnection) As Boolean
		
		Dim nNumRecAff As Integer
		Dim strSQL As String = ""
		Dim strSelect As String = ""
		Dim myEx As Exception
		
		Try
			
			' The two dates pass through CDataSQL and the company and flags through CStrSQL, but
			' nTipoDataOrdini and bValore0Omaggi are concatenated exactly as LeggidttPar returns
			' them. Their text must therefore already be a valid literal for the procedure's
			' parameter types. Each IIf turns the flag's truth value into 'S' or 'N', so a True
			' bModuloCRM becomes 'S'.
			strSelect = "bussp_bsdwgend_sc7_q2 " & _
						CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " & _
						CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " & _
						LeggidttPar(dttPar, "nTipoDataOrdini") & ", " & _
						LeggidttPar(dttPar, "bValore0Omaggi") & ", " & _
						CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCRM"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCI"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCS"), "S", "N"))
						
			
			'Aggiorno
			strSQL = strSelect
			' The procedure runs on the caller's connection. Success always returns True and any
			' failure comes back as an NTSException.
			nNumRecAff = Execute(strSQL, , dbConn)
			
			Return True
		Catch myEx
			' strSQL holds the statement that was sent, so the error log shows the exact call that
			' failed.
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
#End Region

#Region "Query 10"
	''' <summary>
	''' Sends bussp_bsdwgend_sc10_q1 the same eight positional arguments in the same order as the
	''' scenario 7 launcher above, on the caller's connection. It returns True on success and
	''' otherwise rethrows as an NTSException that carries the procedure call.
	''' </summary>
	Public Overridable Overloads Function LancioStoreProcedureSc10_Q1(ByRef dttPar As DataTable, _
																	  ByVal dsTabScen As DataSet, _
																	  ByRef dbConn As System.Data.Common.DbConnection) As Boolean
		
		Dim nNumRecAff As Integer
		Dim strSQL As String = ""
		Dim strSelect As String = ""
		Dim myEx As Exception
		
		Try
			
			' The argument list must stay aligned with the procedure's parameter order, because
			' the arguments are matched by position and not by name.
			strSelect = "bussp_bsdwgend_sc10_q1 " & _
						CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " & _
						CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " & _
						LeggidttPar(dttPar, "nTipoDataOrdini") & ", " & _
						LeggidttPar(dttPar, "bValore0Omaggi") & ", " & _
						CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCRM"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCI"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCS"), "S", "N"))
			
			'Aggiorno
			strSQL = strSelect
			nNumRecAff = Execute(strSQL, , dbConn)
			
			Return True
		Catch myEx
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	#End Region

#Region "Query 12"
	''' <summary>
	''' Calls bussp_bsdwgend_sc12_q1 with the same argument layout as the other launchers, except
	''' that the seventh argument comes from bModSupCAE instead of bModuloCI.
	''' </summary>
	Public Overridable Overloads Function LancioStoreProcedureSc12_Q1(ByRef dttPar As DataTable, _
																	  ByVal dsTabScen As DataSet, _
																	  ByRef dbConn As System.Data.Common.DbConnection) As Boolean
		
		Dim nNumRecAff As Integer
		Dim strSQL As String = ""
		Dim strSelect As String = ""
		Dim myEx As Exception
		
		Try
			
			' The seventh argument is 'S' or 'N' depending on bModSupCAE. Any change to the
			' procedure's parameters has to be mirrored here by position.
			strSelect = "bussp_bsdwgend_sc12_q1 " & _
						CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " & _
						CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " & _
						LeggidttPar(dttPar, "nTipoDataOrdini") & ", " & _
						LeggidttPar(dttPar, "bValore0Omaggi") & ", " & _
						CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCRM"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModSupCAE"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCS"), "S", "N"))
						
			
			'Aggiorno
			strSQL = strSelect
			nNumRecAff = Execute(strSQL, , dbConn)
			
			Return True
		Catch myEx
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
#End Region

#Region "Query 13"
	''' <summary>
	''' Uses the same argument layout as the scenario 12 launcher, including bModSupCAE in seventh
	''' place, and sends it to bussp_bsdwgend_sc13_q1 on the caller's connection.
	''' </summary>
	Public Overridable Overloads Function LancioStoreProcedureSc13_Q1(ByRef dttPar As DataTable, _
																	  ByVal dsTabScen As DataSet, _
																	  ByRef dbConn As System.Data.Common.DbConnection) As Boolean
		
		Dim nNumRecAff As Integer
		Dim strSQL As String = ""
		Dim strSelect As String = ""
		Dim myEx As Exception
		
		Try
			
			strSelect = "bussp_bsdwgend_sc13_q1 " & _
						CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " & _
						CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " & _
						LeggidttPar(dttPar, "nTipoDataOrdini") & ", " & _
						LeggidttPar(dttPar, "bValore0Omaggi") & ", " & _
						CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCRM"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModSupCAE"), "S", "N")) & ", " & _
						CStrSQL(IIf(LeggidttPar(dttPar, "bModuloCS"), "S", "N"))
						
			
			'Aggiorno
			strSQL = strSelect
			nNumRecAff = Execute(strSQL, , dbConn)
			
			Return True
		Catch myEx
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
#End Region

#Region "Elabora Scenari"

	''' <summary>
	''' Runs the enabled scenarios in a fixed order: 7, 8, 9, 11, 14. The scenario code is written
	''' into dttPar before each CheckLancioSc call because the check reads it from there. An
	''' exception in one scenario stops all later ones.
	''' </summary>
	Public Overridable Overloads Function ElaboraSc(ByRef dttPar As DataTable, _
													ByVal dsTabScen As DataSet) As Boolean
		
		' Stays empty for the whole method because the steps here build no SQL, so the error
		' handler has no statement to attach.
		Dim strSQL As String = ""
		Dim myEx As Exception
		Try
			
			'Cosa Vendere
			ScrividttPar(dttPar, "strScenarioLancio", "7")
			' The call is made only after strScenarioLancio has been set to "7", so the check sees
			' the scenario about to run. Moving the ScrividttPar call below the check would test
			' the previous scenario's code instead.
			If CheckLancioSc(dttPar, dsTabScen) = True Then
				ElaboraSc7(dttPar, dsTabScen)																					'Elaboro lo scenario 7
			End If
			
			'Vendite Generale
			ScrividttPar(dttPar, "strScenarioLancio", "8")
			If CheckLancioSc(dttPar, dsTabScen) = True Then
				' Scenario 8 deletes and rebuilds its own rows for the range, so running it again
				' for the same range replaces those rows instead of adding duplicates.
				ElaboraSc8(dttPar, dsTabScen)																					'Elaboro lo scenario 8
			End If
			
			'Vendite Valore
			ScrividttPar(dttPar, "strScenarioLancio", "9")
			If CheckLancioSc(dttPar, dsTabScen) = True Then
				' Scenario 9 also deletes and rebuilds its rows for the range, so it can be rerun
				' for the same range in the same way as scenario 8.
				ElaboraSc9(dttPar, dsTabScen)																					'Elaboro lo scenario 9
			End If
			
			'Congiuntura Prodotto
			ScrividttPar(dttPar, "strScenarioLancio", "11")
			If CheckLancioSc(dttPar, dsTabScen) = True Then
				ElaboraSc11(dttPar, dsTabScen)																					'Elaboro lo scenario 11
			End If
			
			' Scenario 14 is the last code written, so when the method ends strScenarioLancio in
			' the ByRef dttPar is left at "14".
			ScrividttPar(dttPar, "strScenarioLancio", "14")
			If CheckLancioSc(dttPar, dsTabScen) = True Then
				ElaboraSc14(dttPar, dsTabScen)																					'Elaboro lo scenario 14
			End If
			
			' Returns True even when CheckLancioSc turned down every scenario, so the result does
			' not show whether any work was done.
			Return True
		Catch myEx
			' strSQL is never assigned in this method, so a failure here logs no statement.
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
		
	End Function
#End Region

#Region "Elaborazione Cosa Vendere"
	''' <summary>
	''' Assigns fiscal years to manually entered scenario 7 rows. The dsTabScen argument is not
	''' read.
	''' </summary>
	Public Overridable Overloads Function ElaboraSc7(ByRef dttPar As DataTable, _
													 ByVal dsTabScen As DataSet) As Boolean
		'19/06/2015 - aggiunto conteggio escomp o "0" se non appartiene
		'a nessun esercizio in tabesco.
		
		Dim strSQL As String = ""
		' Holds the tabesco lookup for the current warehouse row; it is replaced on every pass of
		' the loop.
		Dim dstEsc As DataSet = Nothing
		' Holds the candidate warehouse rows, read once before the loop.
		Dim dstDW As DataSet = Nothing
		Dim nIndice As Integer
		Dim rowDW As DataRow
		
		Dim myEx As Exception
		Try
			
			' Only manually entered scenario 7 rows still at fiscal year 0 are picked, so rows
			' already assigned are skipped and rows left at 0 are retried on every run.
			strSQL = "SELECT dw_progr, dw_datmov FROM dwarehe WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND dw_scenario = 7 AND dw_tipo = 'COA' AND dw_origca = 'M' AND dw_escomp = 0"
			dstDW = OpenRecordset(strSQL, , "DWAREHE")
			'search tabesco
			For nIndice = 0 To dstDW.Tables("DWAREHE").Rows.Count - 1
				rowDW = dstDW.Tables("DWAREHE").Rows(nIndice)
				' The fiscal year is the tabesco row whose start and end dates both include
				' dw_datmov, inclusive at both ends; one query runs per warehouse row.
				strSQL = "SELECT tb_codesco FROM tabesco" & _
						 " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND tb_dtineser <= " & CDataSQL(NTSCStr(rowDW("dw_datmov"))) & " AND tb_dtfieser >= " & CDataSQL(NTSCStr(rowDW("dw_datmov")))
				' When a date falls inside more than one fiscal-year range, only the first
				' returned row is used below. The choice then depends on the order the database
				' returns.
				dstEsc = OpenRecordset(strSQL, , "TABESCO")
				'write escomp
				If dstEsc.Tables("TABESCO").Rows.Count > 0 Then
					' The fiscal year code is put into the statement without quotes, so it is
					' treated as a number.
					strSQL = "UPDATE dwarehe SET dw_escomp = " & NTSCStr(dstEsc.Tables("TABESCO").Rows(0).Item("tb_codesco")) & " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND dw_progr = " & NTSCStr(rowDW("dw_progr"))
					' No connection argument is passed here, unlike the stored-procedure
					' launchers. The row is matched by company and dw_progr, so each UPDATE
					' changes only the row just read.
					Execute(strSQL)
				End If
				' When no fiscal year covers dw_datmov, the row is not updated and keeps dw_escomp
				' = 0.
				rowDW = Nothing
			Next
			
			' Success means every qualifying row was checked; it does not mean every row received
			' a fiscal year.
			Return True
		Catch myEx
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
#End Region

#Region "Elaborazione Vendite Generale"
	''' <summary>
	''' Rebuilds scenario 8 rows of type 'COG' from accounting entries (prinot) whose registration
	''' date falls in the range.
	''' </summary>
	Public Overridable Overloads Function ElaboraSc8(ByRef dttPar As DataTable, _
													 ByVal dsTabScen As DataSet) As Boolean
		
		Dim strSQL As String = ""
		Dim myEx As Exception
		Try
			
			'Cancello le vecchie registrazioni
			strSQL = "DELETE FROM dwarehe WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND dw_scenario = 8 AND dw_datord BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
			Execute(strSQL)
			
			'Creo l'insert
			strSQL = "INSERT INTO dwarehe (" & _
					 "codditt, dw_scenario, dw_tipo, dw_valore, dw_valoreval, dw_valprelist, dw_valordi, " & _
					 "dw_valordival, dw_valfatt, dw_valfattval, dw_conto, dw_datmov, dw_anno, dw_mese, " & _
					 "dw_giorno, dw_numdoc, dw_riga, dw_datini, dw_datfin, dw_sem, dw_quad, dw_trim, dw_settim, " & _
					 "dw_giosett, dw_datord, dw_escomp, dw_integr, dw_darave, dw_datmov2, dw_anno2, dw_mese2, " & _
					 "dw_giorno2, dw_sem2, dw_quad2, dw_trim2, dw_settim2, dw_giosett2)"
			'Creo il select
			strSQL = strSQL & " SELECT " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & _
					 8 & ", " & _
					 "'COG'" & ", " & _
					 "pn_importo" & ", " & _
					 "pn_impval" & ", " & _
					 "CASE WHEN pn_imponib IS NULL THEN 0 " & _
					 "     WHEN pn_tregiva = 'C' OR pn_tregiva = 'V' THEN pn_imponib * -1 " & _
					 "     ELSE pn_imponib END" & ", " & _
					 "pn_dare" & ", " & _
					 "pn_dareval" & ", " & _
					 "pn_avere" & ", " & _
					 "pn_avereval" & ", " & _
					 "pn_conto" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN '1900-01-01' " & _
					 "ELSE pn_datreg END" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1900 " & _
					 "ELSE DATEPART(year, pn_datreg) END" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1 " & _
					 "ELSE DATEPART(month, pn_datreg) END" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1 " & _
					 "ELSE DATEPART(day, pn_datreg) END" & ", " & _
					 "pn_numreg" & ", " & _
					 "pn_riga" & ", " & _
					 "pn_datini" & ", " & _
					 "pn_datfin" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datreg) <= 6 THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datreg) > 6 THEN 2 END" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 1 AND 4 THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 5 AND 8 THEN 2 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 9 AND 12 THEN 3 END" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 1 AND 3 THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 4 AND 6 THEN 2 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 7 AND 9 THEN 3 " & _
					 "     WHEN DATEPART(mm, pn_datreg) BETWEEN 10 AND 12 THEN 4 END" & ", " & _
					 "CASE WHEN pn_datreg IS NULL THEN 1 ELSE DATEPART(wk, pn_datreg) END" & ", "
			' DATEPART(dw) depends on the SQL Server DATEFIRST setting; this mapping holds only
			' when 1 is Sunday. The numeric prefix makes the labels sort Monday to Sunday. A null
			' date is labelled '2- martedì', matching the weekday of the 1900-01-01 fallback date.
			strSQL = strSQL & _
					 "CASE WHEN pn_datreg IS NULL THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 1 THEN '7- domenica' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 2 THEN '1- lunedì' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 3 THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 4 THEN '3- mercoledì' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 5 THEN '4- giovedì' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 6 THEN '5- venerdì' " & _
					 "     WHEN DATEPART(dw, pn_datreg) = 7 THEN '6- sabato' END" & ", " & _
					 "pn_datreg" & ", " & _
					 "pn_escomp" & ", " & _
					 "pn_integr" & ", " & _
					 "pn_darave" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN '1900-01-01' " & _
					 "ELSE pn_datini END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN 1900 " & _
					 "ELSE DATEPART(year, pn_datini) END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN 1 " & _
					 "ELSE DATEPART(month, pn_datini) END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN 1 " & _
					 "ELSE DATEPART(day, pn_datini) END" & ", "
			' Period buckets for the second date set, taken from pn_datini. dw_sem2 splits the
			' year in halves, dw_quad2 in four-month blocks and dw_trim2 in quarters. For a July
			' date: month 7 gives half 2, four-month block 2 (5 to 8) and quarter 3 (7 to 9). A
			' null pn_datini gets 1 in every bucket, matching the 1900-01-01 fallback date.
			strSQL = strSQL & _
					 "CASE WHEN pn_datini IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datini) <= 6 THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datini) > 6 THEN 2 END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 1 AND 4 THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 5 AND 8 THEN 2 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 9 AND 12 THEN 3 END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 1 AND 3 THEN 1 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 4 AND 6 THEN 2 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 7 AND 9 THEN 3 " & _
					 "     WHEN DATEPART(mm, pn_datini) BETWEEN 10 AND 12 THEN 4 END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN 1 ELSE DATEPART(wk, pn_datini) END" & ", " & _
					 "CASE WHEN pn_datini IS NULL THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 1 THEN '7- domenica' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 2 THEN '1- lunedì' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 3 THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 4 THEN '3- mercoledì' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 5 THEN '4- giovedì' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 6 THEN '5- venerdì' " & _
					 "     WHEN DATEPART(dw, pn_datini) = 7 THEN '6- sabato' END"
			
			' The WHERE keeps only entries whose pn_datreg lies in the range, so pn_datreg is
			' never null in the rows inserted. The null branches for pn_datreg cannot match, while
			' those for pn_datini still can. The imponible CASE stores a 'V' entry of 100 as -100
			' and a null as 0.
			strSQL = strSQL & _
					 " FROM prinot " & _
					 "WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
					 " AND pn_datreg BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
					 " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
			
			' Runs after the delete as a separate statement. If it fails, the delete has already
			' been issued, and the exception reports this INSERT text.
			Execute(strSQL)
			
			Return True
		Catch myEx
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
#End Region
	
#Region "Elaborazione Vendite Valore"
	''' <summary>
	''' Rebuilds scenario 9 rows of type 'CS1' from service activity details, using the execution
	''' date as the main date.
	''' </summary>
	Public Overridable Overloads Function ElaboraSc9(ByRef dttPar As DataTable, _
													 ByVal dsTabScen As DataSet) As Boolean
		
		' Always holds the statement being built or run, so a failure logs either the DELETE or
		' the full INSERT ... SELECT.
		Dim strSQL As String = ""
		Dim myEx As Exception
		Try
			
			'Cancello le vecchie registrazioni
			strSQL = "DELETE FROM dwarehe WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND dw_scenario = 9 AND dw_datord BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
			Execute(strSQL)
			
			'Creo l'insert
			strSQL = "INSERT INTO dwarehe (" & _
					 "codditt, dw_scenario, dw_tipo, dw_quant, dw_quantordi, " & _
					 "dw_valore, dw_valordi, dw_conto, dw_datmov, dw_anno, " & _
					 "dw_mese, dw_giorno, dw_numdoc, dw_riga, dw_codart, " & _
					 "dw_sem, dw_quad, dw_trim, dw_settim, dw_giosett, dw_datord, " & _
					 "dw_datmov2, dw_anno2, dw_mese2, dw_giorno2, " & _
					 "dw_sem2, dw_quad2, dw_trim2, dw_settim2, dw_giosett2)"
			'Creo il select
			strSQL = strSQL & " SELECT " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & _
					 9 & ", " & _
					 "'CS1'" & ", " & _
					 "acd_quant" & ", " & _
					 "acd_quantfa" & ", " & _
					 "acd_valore" & ", " & _
					 "acd_valorefa" & ", " & _
					 "op_codlead" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN '1900-01-01' " & _
					 "ELSE ac_dataesec END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1900 " & _
					 "ELSE DATEPART(year, ac_dataesec) END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1 " & _
					 "ELSE DATEPART(month, ac_dataesec) END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1 " & _
					 "ELSE DATEPART(day, ac_dataesec) END" & ", " & _
					 "acd_codattc" & ", " & _
					 "acd_riga" & ", " & _
					 "CASE WHEN op_codart IS NULL THEN 'D' " & _
					 "ELSE op_codart END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) <= 6 THEN 1 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) > 6 THEN 2 END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 1 AND 4 THEN 1 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 5 AND 8 THEN 2 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 9 AND 12 THEN 3 END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 1 AND 3 THEN 1 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 4 AND 6 THEN 2 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 7 AND 9 THEN 3 " & _
					 "     WHEN DATEPART(mm, ac_dataesec) BETWEEN 10 AND 12 THEN 4 END" & ", " & _
					 "CASE WHEN ac_dataesec IS NULL THEN 1 ELSE DATEPART(wk, ac_dataesec) END" & ", "
			' The weekday labels use the same mapping as scenario 8, so they hold only when
			' DATEFIRST makes 1 Sunday. ac_dataesec then fills dw_datord, which ties these rows to
			' the delete range above.
			strSQL = strSQL & _
					 "CASE WHEN ac_dataesec IS NULL THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 1 THEN '7- domenica' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 2 THEN '1- lunedì' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 3 THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 4 THEN '3- mercoledì' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 5 THEN '4- giovedì' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 6 THEN '5- venerdì' " & _
					 "     WHEN DATEPART(dw, ac_dataesec) = 7 THEN '6- sabato' END" & ", " & _
					 "ac_dataesec" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN '1900-01-01' " & _
					 "ELSE op_datchiu END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN 1900 " & _
					 "ELSE DATEPART(year, op_datchiu) END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN 1 " & _
					 "ELSE DATEPART(month, op_datchiu) END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN 1 " & _
					 "ELSE DATEPART(day, op_datchiu) END" & ", "
			' The second date set comes from op_datchiu, the nnchiam row's date, which may be null
			' even inside the range. In that case the buckets fall back to 1 and the date to
			' 1900-01-01. For example, an October op_datchiu gives dw_sem2 2, dw_quad2 3 and
			' dw_trim2 4.
			strSQL = strSQL & _
					 "CASE WHEN op_datchiu IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, op_datchiu) <= 6 THEN 1 " & _
					 "     WHEN DATEPART(mm, op_datchiu) > 6 THEN 2 END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 1 AND 4 THEN 1 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 5 AND 8 THEN 2 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 9 AND 12 THEN 3 END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN 1 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 1 AND 3 THEN 1 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 4 AND 6 THEN 2 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 7 AND 9 THEN 3 " & _
					 "     WHEN DATEPART(mm, op_datchiu) BETWEEN 10 AND 12 THEN 4 END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN 1 ELSE DATEPART(wk, op_datchiu) END" & ", " & _
					 "CASE WHEN op_datchiu IS NULL THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 1 THEN '7- domenica' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 2 THEN '1- lunedì' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 3 THEN '2- martedì' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 4 THEN '3- mercoledì' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 5 THEN '4- giovedì' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 6 THEN '5- venerdì' " & _
					 "     WHEN DATEPART(dw, op_datchiu) = 7 THEN '6- sabato' END"
			
			' Inner joins keep only activity details that have a header, and headers that have an
			' nnchiam row, all within the same company. Other details are left out of scenario 9.
			strSQL = strSQL & _
					 " FROM ((attconscd INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt AND attconscd.acd_codattc = attconsc.ac_codattc) INNER JOIN nnchiam ON attconsc.codditt = nnchiam.codditt AND attconsc.ac_codchia = nnchiam.op_codchia) " & _
					 "WHERE attconsc.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
					 " AND ac_dataesec BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
					 " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
			
			' As in scenario 8, the delete and the insert are two separate statements. If the
			' insert fails, the deleted rows for the range are not rebuilt by this call.
			Execute(strSQL)
			
			' Reached only when both statements succeed. An empty join result still returns True,
			' leaving no scenario 9 rows in the range.
			Return True
		Catch myEx
			Throw New NTSException(GestError(myEx, Me, strSQL, oApp.InfoError))
		End Try
	End Function
#End Region

End Class
