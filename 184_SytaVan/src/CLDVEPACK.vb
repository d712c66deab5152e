' Reads and writes packing data: header rows in TESTPAC and line rows in MOVPAC, plus the
' warehouse documents (testmag/movmag, or testprb/movprb for type "W"), orders (testord/movord),
' accounts, barcodes and translated article texts that feed them. Every reader builds one SQL
' string from its key arguments, runs it through OpenRecordset and hands the result back through a
' ByRef DataTable or DataSet while returning True. Any failure is rethrown as NTSException with
' the SQL text attached. The two writers open their own connection and transaction, run their
' statements and commit, or roll back and close on error. ScriviSuMovPac picks DELETE, INSERT or
' UPDATE from each DataRow's state, so callers are expected to edit a table obtained from
' LeggiTabellaMovPac, CaricaPac or SelezionaMovpac and then pass it back.
Option Strict Off
Option Explicit On

Imports System.Data.Common

''' <summary>
''' Data-access layer with no fields of its own. OpenRecordset, Execute, ApriDB, the transaction
''' calls and the GetQuery* builders are called without qualification. Every method is Overridable,
''' so a derived class can replace single queries.
''' </summary>
Public Class CLDVEPACK
	Inherits CLD__BASE
	
	
#Region " Letture "
	
	''' <summary>
	''' Returns a MOVPAC-shaped table for the caller to fill. The year filter of -1 is there to get
	''' the column layout; rows come back only if stored data carries that year.
	''' </summary>
	Public Overridable Function LeggiTabellaMovPac(ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
      ' The constant empty xx_lottox column gives this table the same extra column that
      ' SelezionaMovpac and CaricaPac fill from analotti.alo_lottox. Rows can then be moved
      ' between these tables without column mismatches.
      strSQL = "SELECT movpac.*, '' as xx_lottox FROM MOVPAC WHERE mp_anno = -1"
      dttOut = OpenRecordset(strSQL)
      ' The name is set explicitly so the table matches the "MOVPAC" name that CaricaPac uses
      ' inside its DataSet.
      dttOut.TableName = "MOVPAC"
      ' xx_selez is added on the client only and is not part of MOVPAC. CaricaPac sets it to "N"
      ' on loaded rows.
      dttOut.Columns.Add("xx_selez")
      LeggiTabellaMovPac = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Adds a TESTPAC table to the DataSet the caller passes in, using the same -1 year filter to
	''' obtain the layout. The DataSet is passed to OpenRecordset so the table lands in the caller's
	''' set rather than in a new one.
	''' </summary>
	Public Overridable Function LeggiTabellaTestPac(ByRef dsOut As DataSet) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT * FROM TESTPAC WHERE tp_anno = -1"
			OpenRecordset(strSQL, , "TESTPAC", dsOut)
			LeggiTabellaTestPac = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Looks up one account by company and account number. The result table is empty when the
	''' account does not exist, and the method still returns True in that case.
	''' </summary>
	Public Overridable Function LeggiDescrizioneConto(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
      strSQL = "SELECT an_descr1 FROM ANAGRA " & _
               "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND an_conto = " & lConto
      dttOut = OpenRecordset(strSQL)
      LeggiDescrizioneConto = True
    Catch Err As Exception
      Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
    End Try
  End Function
  ''' <summary>
  ''' Same key as LeggiDescrizioneConto but returns the address, language and type columns as well.
  ''' Callers test the row count to see whether the account exists.
  ''' </summary>
  Public Overridable Function LeggiDatiConto(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT an_descr1, an_descr2, an_indir, an_cap, an_citta, an_prov, an_codling, an_tipo FROM ANAGRA " & _
               "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND an_conto = " & lConto
      dttOut = OpenRecordset(strSQL)
      LeggiDatiConto = True
    Catch Err As Exception
      Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
    End Try
  End Function
	
	''' <summary>
	''' Reads one document header. Type "W" is read from testprb and every other type from testmag.
	''' Both queries select the same column list, so the caller gets the same table shape either
	''' way.
	''' </summary>
	Public Overridable Function SelezionaDocumento(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			If strTipork = "W" Then
        strSQL = "SELECT codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_totcoll, tm_vettor, tm_conto, " & _
             "tm_coddest2, tm_note, tm_datdoc,tm_peso, tm_coddest, tm_pesonetto, tm_riferim, tm_tipobf, tm_vettor2 " & _
             "FROM testprb WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
             " AND tm_anno = " & lAnno & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & " AND tm_numdoc = " & lNumero
			Else
        strSQL = "SELECT codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_totcoll, tm_vettor, tm_conto, " & _
             "tm_coddest2, tm_note, tm_datdoc,tm_peso, tm_coddest, tm_pesonetto, tm_riferim, tm_tipobf, tm_vettor2 " & _
             "FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
             " AND tm_anno = " & lAnno & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & " AND tm_numdoc = " & lNumero
			End If
			dttOut = OpenRecordset(strSQL)
			SelezionaDocumento = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	Public Overridable Function SelezionaMovmag(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumDoc As Integer, ByVal lNumRiga As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
      ' Type "W" reads movprb. The FROM clause is parenthesised, but it joins the same movmatr,
      ' analotti and movmagtc tables as the movmag branch.
      If strTipork = "W" Then
        strSQL = "SELECT movprb.codditt,movprb. mm_riga, movprb.mm_tipork, movprb.mm_anno, movprb.mm_serie, movprb.mm_numdoc, " & _
                 "mm_codart, mm_unmis, mm_descr, mm_colli, " & _
                 " mm_quant, mma_note, mma_rigaa, mm_note, mm_desint, mma_matric, mma_quant, mm_ump, " & _
                 "mm_misura1, mm_misura2, mm_misura3, mm_lotto, alo_lottox as xx_lottox, " & _
                 " mm_quant01, mm_quant02, mm_quant03, mm_quant04, mm_quant05, mm_quant06, " & _
                 "mm_quant07, mm_quant08, mm_quant09, mm_quant10, mm_quant11, mm_quant12, " & _
                 "mm_quant13, mm_quant14, mm_quant15, mm_quant16, mm_quant17, mm_quant18, " & _
                 "mm_quant19, mm_quant20, mm_quant21, mm_quant22, mm_quant23, mm_quant24 " & _
                 "FROM ((movprb LEFT JOIN movmatr ON movprb.codditt = movmatr.codditt AND movprb.mm_tipork = movmatr.mma_tipork " & _
                 " AND movprb.mm_anno = movmatr.mma_anno AND movprb.mm_serie = movmatr.mma_serie AND movprb.mm_numdoc = movmatr.mma_numdoc " & _
                 "AND movprb.mm_riga = movmatr.mma_riga) " & _
                 "LEFT JOIN analotti ON movprb.codditt = analotti.codditt AND movprb.mm_codart = analotti.alo_codart AND movprb.mm_lotto = analotti.alo_lotto) " & _
                 " LEFT JOIN movmagtc ON movprb.codditt = movmagtc.codditt AND movprb.mm_tipork = movmagtc.mm_tipork AND movprb.mm_anno = movmagtc.mm_anno " & _
                 " AND movprb.mm_serie = movmagtc.mm_serie AND movprb.mm_numdoc = movmagtc.mm_numdoc AND movprb.mm_riga = movmagtc.mm_riga " & _
                 "WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND movprb.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                 " AND movprb.mm_anno = " & lAnno & " AND movprb.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                 " AND movprb.mm_numdoc = " & lNumDoc & " AND mm_codart <> 'D' " & _
                 " AND movprb.mm_riga > " & lNumRiga & " ORDER BY movprb.mm_riga"
      Else
        ' Because all joins are LEFT, a line with no serial, lot or movmagtc match is still
        ' returned, with nulls in those columns. If movmatr holds several rows for one line, that
        ' line is returned once per row.
        strSQL = "SELECT movmag.codditt, movmag.mm_riga, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, " & _
                 "mm_codart, mm_unmis, mm_descr, mm_colli, " & _
                 " mm_quant, mma_note, mma_rigaa, mm_note, mm_desint, mma_matric, mma_quant, mm_ump, " & _
                 "mm_misura1, mm_misura2, mm_misura3, mm_lotto, alo_lottox as xx_lottox, " & _
                 " mm_quant01, mm_quant02, mm_quant03, mm_quant04, mm_quant05, mm_quant06, " & _
                 "mm_quant07, mm_quant08, mm_quant09, mm_quant10, mm_quant11, mm_quant12, " & _
                 "mm_quant13, mm_quant14, mm_quant15, mm_quant16, mm_quant17, mm_quant18, " & _
                 "mm_quant19, mm_quant20, mm_quant21, mm_quant22, mm_quant23, mm_quant24 " & _
                 "FROM movmag LEFT JOIN movmatr ON movmag.codditt = movmatr.codditt AND movmag.mm_tipork = movmatr.mma_tipork " & _
                 " AND movmag.mm_anno = movmatr.mma_anno AND movmag.mm_serie = movmatr.mma_serie AND movmag.mm_numdoc = movmatr.mma_numdoc " & _
                 "AND movmag.mm_riga = movmatr.mma_riga LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto " & _
                 " LEFT JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork AND movmag.mm_anno = movmagtc.mm_anno " & _
                 " AND movmag.mm_serie = movmagtc.mm_serie AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                 "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                 " AND movmag.mm_anno = " & lAnno & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                 " AND movmag.mm_numdoc = " & lNumDoc & " AND mm_codart <> 'D'" & _
                 " AND movmag.mm_riga > " & lNumRiga & " ORDER BY movmag.mm_riga"
      End If
			dttOut = OpenRecordset(strSQL)
			SelezionaMovmag = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Always reads movmag, with no "W" branch. The INNER JOIN to artico drops lines whose article
	''' is missing from artico. The mm_ortipo test keeps only lines whose order type is empty, a
	''' single space or null. Rows are sorted by ar_ubicaz and then by article, not by line number.
	''' </summary>
	Public Overridable Function SelezionaMovmagJoinArtico(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lNumriga As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
      strSQL = "SELECT movmag.codditt,  movmag.mm_riga, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, " & _
               "mm_codart, mm_unmis, mm_descr, mm_colli," & _
               " mm_quant, mma_note, mma_rigaa, mm_note, mm_desint, mma_matric, mma_quant, mm_ump, " & _
               "mm_lotto, alo_lottox as xx_lottox, " & _
               "mm_quant01, mm_quant02, mm_quant03, mm_quant04, mm_quant05, mm_quant06, " & _
               "mm_quant07, mm_quant08, mm_quant09, mm_quant10, mm_quant11, mm_quant12, " & _
               "mm_quant13, mm_quant14, mm_quant15, mm_quant16, mm_quant17, mm_quant18, " & _
               "mm_quant19, mm_quant20, mm_quant21, mm_quant22, mm_quant23, mm_quant24 " & _
               "FROM movmag INNER JOIN artico ON movmag.codditt = artico.codditt AND movmag.mm_codart = artico.ar_codart " & _
               "LEFT JOIN movmatr ON movmag.codditt = movmatr.codditt AND movmag.mm_tipork = movmatr.mma_tipork AND " & _
               "movmag.mm_anno = movmatr.mma_anno AND movmag.mm_serie = movmatr.mma_serie AND movmag.mm_numdoc = " & _
               "movmatr.mma_numdoc AND movmag.mm_riga = movmatr.mma_riga  " & _
               "LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto " & _
               " LEFT JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork AND movmag.mm_anno = movmagtc.mm_anno " & _
               " AND movmag.mm_serie = movmagtc.mm_serie AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
               "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
               " AND movmag.mm_anno = " & lAnno & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND movmag.mm_numdoc = " & lNumdoc & " AND mm_codart <> " & CLN__STD.CStrSQL("D") & " AND movmag.mm_riga > " & lNumriga & _
               " AND (mm_ortipo = " & CLN__STD.CStrSQL("") & " OR mm_ortipo = " & CLN__STD.CStrSQL(" ") & " OR mm_ortipo IS NULL) ORDER BY ar_ubicaz, mm_codart"
			dttOut = OpenRecordset(strSQL)
			SelezionaMovmagJoinArtico = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Counterpart of SelezionaMovmagJoinArtico for lines linked to an order. The INNER JOIN to
	''' movord on the six mm_or* fields keeps only lines whose order line exists. artico is reached
	''' through movord.mo_codart, not through the line's own article.
	''' </summary>
	Public Overridable Function SelezionaMovmagJoinMovord(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lNumriga As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			' The ORDER BY groups lines by the order they come from and, within each order, by
			' ar_ubicaz, article and order line. As a result, line numbers are not in sequence in
			' the result.
			strSQL = "SELECT movmag.codditt, movmag.mm_riga, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, " & _
               "movmag.mm_numdoc, mm_codart, mm_unmis, mm_descr, mm_colli," & _
               " mm_quant, mma_note, mma_rigaa, mm_note, mm_desint, mma_matric, mma_quant, mm_ump, " & _
               "mm_lotto, alo_lottox as xx_lottox, " & _
               "mm_quant01, mm_quant02, mm_quant03, mm_quant04, mm_quant05, mm_quant06, " & _
               "mm_quant07, mm_quant08, mm_quant09, mm_quant10, mm_quant11, mm_quant12, " & _
               "mm_quant13, mm_quant14, mm_quant15, mm_quant16, mm_quant17, mm_quant18, " & _
               "mm_quant19, mm_quant20, mm_quant21, mm_quant22, mm_quant23, mm_quant24 " & _
               "FROM movmag INNER JOIN movord ON movmag.codditt = movord.codditt AND movmag.mm_ortipo = movord.mo_tipork AND movmag.mm_oranno = movord.mo_anno AND movmag.mm_orserie = movord.mo_serie AND movmag.mm_ornum = movord.mo_numord AND movmag.mm_orriga = movord.mo_riga INNER JOIN artico ON movord.codditt = artico.codditt AND movord.mo_codart = artico.ar_codart LEFT JOIN movmatr ON movmag.codditt = movmatr.codditt AND movmag.mm_tipork = movmatr.mma_tipork AND movmag.mm_anno = movmatr.mma_anno AND movmag.mm_serie = movmatr.mma_serie AND movmag.mm_numdoc = movmatr.mma_numdoc AND movmag.mm_riga = movmatr.mma_riga LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto " & _
               " LEFT JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork AND movmag.mm_anno = movmagtc.mm_anno " & _
               " AND movmag.mm_serie = movmagtc.mm_serie AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
               "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
               " AND movmag.mm_anno = " & lAnno & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND movmag.mm_numdoc = " & lNumdoc & " AND mm_codart <> " & CLN__STD.CStrSQL("D") & " AND movmag.mm_riga > " & lNumriga & _
               " ORDER BY mo_tipork, mo_anno, mo_serie, mo_numord, ar_ubicaz, mm_codart, mo_riga"
			dttOut = OpenRecordset(strSQL)
			SelezionaMovmagJoinMovord = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Order header counterpart of SelezionaDocumento. It reads testord with td_ columns and
	''' td_datord in place of the document date.
	''' </summary>
	Public Overridable Function SelezionaOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT codditt, td_tipork, td_anno, td_serie, td_numord, td_totcoll, td_vettor, td_conto, " & _
               "td_coddest2, td_note, td_datord, td_peso, td_coddest, td_pesonetto, td_riferim, td_tipobf, td_vettor2 FROM testord " & _
               "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_tipork = " & CLN__STD.CStrSQL(strTipork) & _
               " AND td_anno = " & lAnno & " AND td_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND td_numord = " & lNumdoc
			dttOut = OpenRecordset(strSQL)
			SelezionaOrdine = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the lines of one order after line lNumriga, in line order, with article code 'D'
	''' excluded. The order's lot is joined to analotti to supply xx_lottox.
	''' </summary>
	Public Overridable Function SelezionaMovord(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lNumriga As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
      strSQL = "SELECT movord.codditt, movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord, " & _
               "movord.mo_riga, mo_codart, mo_unmis, mo_descr, mo_colli, " & _
               "mo_quant, mo_note, mo_ump, mo_lotto, mo_desint, mo_misura1, " & _
               "mo_misura2, mo_misura3, alo_lottox as xx_lottox, mo_quant01, " & _
               "mo_quant02, mo_quant03, mo_quant04, mo_quant05, mo_quant06, " & _
               "mo_quant07, mo_quant08, mo_quant09, mo_quant10, mo_quant11, " & _
               "mo_quant12, mo_quant13, mo_quant14, mo_quant15, mo_quant16, " & _
               "mo_quant17, mo_quant18, mo_quant19, mo_quant20, mo_quant21, " & _
               "mo_quant22, mo_quant23, mo_quant24 " & _
               "FROM movord LEFT JOIN analotti ON movord.codditt = analotti.codditt AND movord.mo_codart = analotti.alo_codart AND movord.mo_lotto = analotti.alo_lotto " & _
               " LEFT JOIN movordtc ON movord.codditt = movordtc.codditt AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno " & _
               " AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord AND movord.mo_riga = movordtc.mo_riga " & _
               "WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipork) & _
               " AND movord.mo_anno = " & lAnno & " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND movord.mo_numord = " & lNumdoc & " AND mo_codart <> " & CLN__STD.CStrSQL("D") & " AND movord.mo_riga > " & lNumriga & _
               " ORDER BY movord.mo_riga"
			dttOut = OpenRecordset(strSQL)
			SelezionaMovord = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the full header row of one packing document by company, year, series and number. An
	''' empty table means that key does not exist.
	''' </summary>
	Public Overridable Function SelezionaPacking(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT * FROM testpac WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tp_anno = " & lAnno & " AND tp_serie = " & CLN__STD.CStrSQL(strSerie) & " AND tp_numdoc = " & lNumdoc
			dttOut = OpenRecordset(strSQL)
			SelezionaPacking = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the packing lines after line lNumriga, excluding article code 'D', with xx_lottox
	''' taken from analotti. Unlike CaricaPac, it neither adds xx_selez nor turns an empty series
	''' into a space.
	''' </summary>
	Public Overridable Function SelezionaMovpac(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lNumriga As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT movpac.*, alo_lottox as xx_lottox FROM movpac LEFT JOIN analotti ON movpac.codditt = analotti.codditt AND movpac.mp_codart = analotti.alo_codart AND movpac.mp_lotto = analotti.alo_lotto " & _
               " WHERE movpac.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND mp_anno = " & lAnno & " AND mp_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND mp_numdoc = " & lNumdoc & " AND mp_codart <> " & CLN__STD.CStrSQL("D") & " AND mp_riga > " & lNumriga & _
               " ORDER BY mp_riga"
			dttOut = OpenRecordset(strSQL)
			SelezionaMovpac = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
#End Region 'letture
	
#Region " Scritture "
	
	''' <summary>
	''' Saves every pending change in dttMovPac within one transaction. The steps run in this order:
	''' deleted rows, then added rows, then modified rows. strDitta is not used; the company comes
	''' from each row's codditt.
	''' </summary>
	Public Overridable Function ScriviSuMovPac(ByVal strDitta As String, ByRef dttMovPac As DataTable) As Boolean
		Dim cnOpened As DbConnection = Nothing
		Dim strMessErr As String = ""
		Dim Query As String = ""
    ' Each array holds the rows of one DataRowState, taken as they were before any statement runs.
    Dim rowsDelete() As DataRow
    Dim rowsInsert() As DataRow
    Dim rowsUpdate() As DataRow
    Dim ntc As Integer
		Try
      cnOpened = ApriDB()
      ApriTrans(cnOpened)

      ' ******** RECORD CANCELLATI ********
      rowsDelete = dttMovPac.Select("", "", DataViewRowState.Deleted)
      ' Under Option Strict Off, Length is treated as a Boolean, so the block is skipped when no
      ' rows have that state.
      If rowsDelete.Length Then
        For ntc = 0 To rowsDelete.Length - 1
          strMessErr = "DELETE FROM MOVPAC "
          Query = "WHERE codditt = " & CLN__STD.CStrSQL(rowsDelete(ntc)("codditt", System.Data.DataRowVersion.Original)) & _
                  " AND mp_anno = " & CLN__STD.NTSCInt(rowsDelete(ntc)("mp_anno", System.Data.DataRowVersion.Original)) & _
                  " AND mp_serie = " & CLN__STD.CStrSQL(rowsDelete(ntc)("mp_serie", System.Data.DataRowVersion.Original)) & _
                  " AND mp_numdoc = " & CLN__STD.NTSCInt(rowsDelete(ntc)("mp_numdoc", System.Data.DataRowVersion.Original)) & _
                  " AND mp_riga = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowsDelete(ntc)("mp_riga", System.Data.DataRowVersion.Original)))
          strMessErr &= Query
          Execute(strMessErr, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
        Next
      End If

      ' ******** NUOVI RECORD ********
      rowsInsert = dttMovPac.Select("", "", DataViewRowState.Added)
      If rowsInsert.Length Then
        For ntc = 0 To rowsInsert.Length - 1
          With rowsInsert(ntc)
            ' Blank mp_numpack is written as a single space and blank mp_codvuo as 0, so the
            ' INSERT never sends an empty value for these columns. The row itself is changed, and
            ' the caller sees the new value.
            If .Item("mp_numpack") Is Nothing Or CLN__STD.NTSCStr(.Item("mp_numpack")) = "" Then .Item("mp_numpack") = " "
            If .Item("mp_codvuo") Is Nothing Or CLN__STD.NTSCStr(.Item("mp_codvuo")) = "" Then .Item("mp_codvuo") = 0
          End With
          ' A row with the same key is deleted first, so the INSERT that follows cannot clash with
          ' a line already stored under that key. A row added with an existing key therefore
          ' replaces the stored line.
          strMessErr = "DELETE FROM MOVPAC " & _
                       " WHERE codditt = " & CLN__STD.CStrSQL(rowsInsert(ntc)("codditt")) & _
                       " AND mp_anno = " & CLN__STD.NTSCInt(rowsInsert(ntc)("mp_anno")) & _
                       "   AND mp_serie = " & CLN__STD.CStrSQL(rowsInsert(ntc)("mp_serie")) & _
                       " AND mp_numdoc = " & CLN__STD.NTSCInt(rowsInsert(ntc)("mp_numdoc")) & _
                       "   AND mp_riga = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowsInsert(ntc)("mp_riga")))
          Execute(strMessErr, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
          ' Column list and values are both built from dttMovPac with the "mp_" prefix. The third
          ' argument, an empty string, appears to leave no column out, so client columns such as
          ' xx_selez or xx_lottox are not part of the list.
          strMessErr = "INSERT INTO MOVPAC " & _
                       GetQueryInsertField(dttMovPac, "mp_", "") & " VALUES " & _
                       GetQueryInsertValue(dttMovPac, rowsInsert(ntc), "mp_", "")
          Execute(strMessErr, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
        Next
      End If

      ' ******** RECORD AGGIORNATI ********
      rowsUpdate = dttMovPac.Select("", "", DataViewRowState.ModifiedCurrent)
      If rowsUpdate.Length Then
        For ntc = 0 To rowsUpdate.Length - 1
          With rowsUpdate(ntc)
            ' Same blank-to-default rule as for added rows, applied before GetQueryUpdate reads
            ' the row.
            If .Item("mp_numpack") Is Nothing Or CLN__STD.NTSCStr(.Item("mp_numpack")) = "" Then .Item("mp_numpack") = " "
            If .Item("mp_codvuo") Is Nothing Or CLN__STD.NTSCStr(.Item("mp_codvuo")) = "" Then .Item("mp_codvuo") = 0
          End With
          strMessErr = "UPDATE MOVPAC SET " & _
                       GetQueryUpdate(dttMovPac, rowsUpdate(ntc), "mp_", "")
          ' The WHERE clause uses current values, so a modified row is matched by the key it has
          ' now.
          Query = " WHERE codditt = " & CLN__STD.CStrSQL(rowsUpdate(ntc)("codditt")) & _
                  " AND mp_anno = " & CLN__STD.NTSCInt(rowsUpdate(ntc)("mp_anno")) & _
                  " AND mp_serie = " & CLN__STD.CStrSQL(rowsUpdate(ntc)("mp_serie")) & _
                  " AND mp_numdoc = " & CLN__STD.NTSCInt(rowsUpdate(ntc)("mp_numdoc")) & _
                  " AND mp_riga = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowsUpdate(ntc)("mp_riga")))
          strMessErr &= Query
          Execute(strMessErr, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
        Next
      End If

      ' Commits only after every DELETE, INSERT and UPDATE has run on the same connection. A
      ' failure in any statement sends control to the Catch block, where the whole batch is rolled
      ' back.
      ChiudiTrans()
			' AcceptChanges clears the Deleted, Added and Modified states, so calling again with
			' the same table writes nothing. It is reached only when every statement ran and the
			' commit succeeded; after a failure the row states stay as they were.
			dttMovPac.AcceptChanges()
      cnOpened.Close()
			ScriviSuMovPac = True
		Catch Err As Exception
      ' Rolls back only when a transaction is still open, then closes the connection if it is
      ' still open. The rethrown error carries strMessErr, which holds the text of the statement
      ' that was running.
      If IsInTrans Then AnnullaTrans()
      If Not cnOpened Is Nothing Then If cnOpened.State = ConnectionState.Open Then cnOpened.Close()
      Throw New NTSException(CLN__STD.GestError(Err, Me, strMessErr, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Applies one operation to the header in Rows(0); other rows are ignored. "A" inserts, "M"
	''' updates and "D" deletes the header together with its MOVPAC lines. Any other code returns
	''' False without running a statement.
	''' </summary>
	Public Overridable Function ScriviSuTestPac(ByRef dttTestPac As DataTable, ByVal strOp As String) As Boolean
		Dim strQuery As String = ""
		Dim strMessErr As String = ""
		Dim cnOpened As DbConnection = Nothing
		Try
      cnOpened = ApriDB()
      ApriTrans(cnOpened)

			With dttTestPac.Rows(0)
				' A blank tp_mmserie is stored as a single space, the same way CaricaPac turns an
				' empty series into " " before searching.
				If CLN__STD.NTSCStr(dttTestPac.Rows(0).Item("tp_mmserie")) = "" Or _
				   dttTestPac.Rows(0).Item("tp_mmserie") Is Nothing _
				Then dttTestPac.Rows(0).Item("tp_mmserie") = " "
			End With
			
			Select Case strOp
				Case "A"
          strQuery = "INSERT INTO TESTPAC " & GetQueryInsertField(dttTestPac, "tp_") & " VALUES " & GetQueryInsertValue(dttTestPac, dttTestPac.Rows(0), "tp_")
          Execute(strQuery, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
				' The WHERE clause uses the four key columns. strMessErr is reused here as the
				' clause buffer, so an error report shows the full statement through strQuery.
				Case "M"
					strQuery = "UPDATE TESTPAC SET " & GetQueryUpdate(dttTestPac, dttTestPac.Rows(0), "tp_")
          strMessErr = " WHERE codditt = " & CLN__STD.CStrSQL(dttTestPac.Rows(0).Item("codditt")) & _
                       " AND tp_anno = " & CLN__STD.NTSCInt(dttTestPac.Rows(0).Item("tp_anno")) & _
                       " AND tp_serie = " & CLN__STD.CStrSQL(dttTestPac.Rows(0).Item("tp_serie")) & _
                       " AND tp_numdoc = " & CLN__STD.NTSCInt(dttTestPac.Rows(0).Item("tp_numdoc"))
          strQuery &= strMessErr
          Execute(strQuery, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
				' The header and its lines are deleted in the same transaction, so either both are
				' removed or neither is. MOVPAC is filtered with the header's tp_ values mapped
				' onto the mp_ key columns.
				Case "D"
          strQuery = "DELETE FROM TESTPAC "
          strMessErr = "WHERE codditt = " & CLN__STD.CStrSQL(dttTestPac.Rows(0).Item("codditt")) & _
                       " AND tp_anno = " & CLN__STD.NTSCInt(dttTestPac.Rows(0).Item("tp_anno")) & _
                       " AND tp_serie = " & CLN__STD.CStrSQL(dttTestPac.Rows(0).Item("tp_serie")) & _
                       " AND tp_numdoc = " & CLN__STD.NTSCInt(dttTestPac.Rows(0).Item("tp_numdoc"))
          strQuery &= strMessErr
          Execute(strQuery, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)

          strQuery = "DELETE FROM MOVPAC "
          strMessErr = "WHERE codditt = " & CLN__STD.CStrSQL(dttTestPac.Rows(0).Item("codditt")) & _
                       " AND mp_anno = " & CLN__STD.NTSCInt(dttTestPac.Rows(0).Item("tp_anno")) & _
                       " AND mp_serie = " & CLN__STD.CStrSQL(dttTestPac.Rows(0).Item("tp_serie")) & _
                       " AND mp_numdoc = " & CLN__STD.NTSCInt(dttTestPac.Rows(0).Item("tp_numdoc"))
          strQuery &= strMessErr
          Execute(strQuery, tipoDb:=CLE__APP.DBTIPO.DBPRC, dbConn:=cnOpened)
				Case Else
          Exit Function
			End Select

      ' The commit happens only after the chosen branch has run. The connection is closed on
      ' success and also in the Catch block.
      ChiudiTrans()
      cnOpened.Close()
      ScriviSuTestPac = True
		Catch Err As Exception
      If IsInTrans Then AnnullaTrans()
      If Not cnOpened Is Nothing Then If cnOpened.State = ConnectionState.Open Then cnOpened.Close()
      Throw New NTSException(CLN__STD.GestError(Err, Me, strQuery, oApp.InfoError))
		End Try
	End Function
	
#End Region 'scritture
	
#Region " Altro "
	
	''' <summary>
	''' Loads one packing document into dsOut: first the lines as table "MOVPAC", then the header as
	''' "TESTPAC" in the same DataSet. An empty series is searched as " "; for example, strSerie =
	''' "" gives mp_serie = ' ' and tp_serie = ' '.
	''' </summary>
	Public Overridable Function CaricaPac(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dsOut As DataSet) As Boolean
		Dim strSQL As String = ""
		Dim n As Integer = 0
		Try
			If strSerie = "" Then strSerie = " "
      strSQL = "SELECT movpac.*, alo_lottox as xx_lottox FROM MOVPAC  LEFT JOIN analotti ON movpac.codditt = analotti.codditt AND movpac.mp_codart = analotti.alo_codart AND movpac.mp_lotto = analotti.alo_lotto " & _
               " WHERE mp_anno = " & lAnno & " AND mp_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND mp_numdoc = " & lNum & " AND MOVPAC.codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " ORDER BY mp_riga"
			' This call returns a new DataSet that replaces whatever the caller passed in. The
			' header query below then adds its table to this new set.
			dsOut = OpenRecordset(strSQL, , "MOVPAC")
			' Adds the client-only selection column and marks every loaded line "N". On an empty
			' result the loop does not run.
			dsOut.Tables("MOVPAC").Columns.Add("xx_selez")
			For n = 0 To dsOut.Tables("MOVPAC").Rows.Count - 1
        dsOut.Tables("MOVPAC").Rows(n).Item("xx_selez") = "N"
      Next
      ' The header is read with the same year, series and number. If no header row exists, the
      ' TESTPAC table is still added, but with no rows.
      strSQL = "SELECT * FROM TESTPAC WHERE tp_anno = " & lAnno & " AND tp_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " AND tp_numdoc = " & lNum & " AND codditt = " & CLN__STD.CStrSQL(strDitta) & ""
      OpenRecordset(strSQL, , "TESTPAC", dsOut)
      CaricaPac = True
    Catch Err As Exception
      Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
    End Try
  End Function
  ''' <summary>
  ''' Reads only tp_ultagg for one header, so the caller can compare the stored value with one it
  ''' read earlier.
  ''' </summary>
  Public Overridable Function LeggiUltAgg(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT tp_ultagg FROM testpac WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tp_anno = " & lAnno & " AND tp_serie = " & CLN__STD.CStrSQL(strSerie) & " AND tp_numdoc = " & lNum
      dttOut = OpenRecordset(strSQL)
      LeggiUltAgg = True
    Catch Err As Exception
      Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
    End Try
  End Function
  ''' <summary>
  ''' Returns bc_code only when the barcode belongs to the given article in the given company. An
  ''' empty table therefore means the code is not known for that article.
  ''' </summary>
  Public Overridable Function LeggiBarcode(ByVal strDitta As String, ByVal strArtico As String, ByVal strBarcode As String, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT bc_code FROM barcode WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND bc_codart = " & CLN__STD.CStrSQL(strArtico) & _
      " AND bc_code = " & CLN__STD.CStrSQL(strBarcode)
			dttOut = OpenRecordset(strSQL)
			LeggiBarcode = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Builds and returns the SQL string without running it. Grouping by the header key, with Max
	''' over the anagra columns, reduces the one-row-per-line join to a single row per packing. The
	''' INNER JOIN to movpac means a packing with no lines yields no row.
	''' </summary>
	Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As String
		Dim strSQL As String = ""
		Try
      strSQL = "SELECT testpac.codditt, testpac.tp_anno, testpac.tp_serie, testpac.tp_numdoc, Max(anagra.an_conto) As xx_conto, Max(anagra.an_descr1) As xx_descr1, Max(anagra.an_usaem) As xx_usaem, Max(anagra.an_email) As xx_email, Max(anagra.an_faxtlx) As xx_faxtlx, 0 as agente " & _
          "FROM (testpac INNER JOIN anagra ON testpac.codditt = anagra.codditt AND testpac.tp_conto = anagra.an_conto) INNER JOIN movpac ON testpac.codditt = movpac.codditt AND testpac.tp_anno = movpac.mp_anno AND testpac.tp_serie = movpac.mp_serie AND testpac.tp_numdoc = movpac.mp_numdoc" & _
          " WHERE movpac.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND movpac.mp_anno = " & lAnno & " AND movpac.mp_serie = " & CLN__STD.CStrSQL(strSerie) & _
          " AND movpac.mp_numdoc = " & lNum & " GROUP BY testpac.codditt, testpac.tp_anno, testpac.tp_serie, testpac.tp_numdoc" & _
          " ORDER BY testpac.codditt, testpac.tp_anno, testpac.tp_serie, testpac.tp_numdoc"
      GetQueryStampaPDF = strSQL
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads an article's description, internal description and notes from ARTVAL for the value of
	''' ax_codvalu given in nTabling. No row means no entry for that value.
	''' </summary>
	Public Overridable Function ArticoloInLingua(ByVal strDitta As String, ByVal strArt As String, ByVal nTabling As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT ax_descr, ax_desint, ax_note FROM ARTVAL WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ax_codart = " & CLN__STD.CStrSQL(strArt) & " AND ax_codvalu = " & nTabling
			dttOut = OpenRecordset(strSQL)
			ArticoloInLingua = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Returns the key columns of the packing if it exists. Callers test the row count.
	''' </summary>
	Public Overridable Function EsistePacking(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT tp_anno, tp_serie, tp_numdoc FROM testpac WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tp_anno = " & lAnno & " AND tp_serie = " & CLN__STD.CStrSQL(strSerie) & " AND tp_numdoc = " & lNumero & " ORDER BY tp_anno, tp_serie, tp_numdoc"
			dttOut = OpenRecordset(strSQL)
			EsistePacking = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Returns td_tipork when the order exists with exactly this type, year, series and number.
	''' Otherwise the table is empty.
	''' </summary>
	Public Overridable Function EsisteOrdine(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Try
			strSQL = "SELECT td_tipork FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_tipork = " & CLN__STD.CStrSQL(strTipo) & " AND td_anno = " & lAnno & " AND td_serie = " & CLN__STD.CStrSQL(strSerie) & " AND td_numord = " & lNumero
			dttOut = OpenRecordset(strSQL)
			EsisteOrdine = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Checks a document header. Some types match a whole group of types: for example, strTipo "D"
	''' finds a document stored as "A", "D", "E" or "N". A type not listed leaves strSQLTipoRk
	''' empty, so any tm_tipork matches.
	''' </summary>
	Public Overridable Function EsisteTestmag(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Dim strSQLTipoRk As String = ""
		Try
			Select Case strTipo
        Case "A", "D", "E", "N"
          strSQLTipoRk = " AND (tm_tipork = " & CLN__STD.CStrSQL("A") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("D") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("E") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("N") & ")"
        Case "B"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("B")
        Case "C"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("C")
        Case "M"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("M")
        Case "Z"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("Z")
        Case "L", "K", "J"
          strSQLTipoRk = " AND (tm_tipork = " & CLN__STD.CStrSQL("L") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("K") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("J") & ")"
        Case "T"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("T")
        Case "U"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("U")
        Case "W"
          strSQLTipoRk = " AND tm_tipork = " & CLN__STD.CStrSQL("W")
        Case "F", "I"
          strSQLTipoRk = " AND (tm_tipork = " & CLN__STD.CStrSQL("I") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("F") & ")"
        Case "S", "P"
          strSQLTipoRk = " AND (tm_tipork = " & CLN__STD.CStrSQL("S") & " " & _
                         " OR tm_tipork = " & CLN__STD.CStrSQL("P") & ")"
      End Select

			' Type "W" is looked up in testprb, as in SelezionaDocumento; all other types use
			' testmag.
			If strTipo = "W" Then
        strSQL = "SELECT tm_tipork FROM testprb WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_numdoc = " & lNumero & " AND tm_anno = " & lAnno & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & strSQLTipoRk
			Else
        strSQL = "SELECT tm_tipork FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_numdoc = " & lNumero & " AND tm_anno = " & lAnno & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & strSQLTipoRk
			End If
			dttOut = OpenRecordset(strSQL)
			EsisteTestmag = True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
  ''' <summary>
  ''' Builds the order search list from optional filters. Each filter is added only when it differs
  ''' from its "no filter" value: empty series, an account range of 0 to 999999999, date ranges of
  ''' 01/01/1900 to 31/12/2099, empty evaso or empty reference. Results come back in table "SEOR".
  ''' </summary>
  Public Overridable Function ZoomSeor(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, _
      ByVal strDataDa As String, ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String, ByVal strEvaso As String, _
      ByVal strRiferim As String, ByVal strDitta As String) As DataSet
    Dim dsOut As New DataSet
    Dim strSQL As String = ""
    Try
      ' anagra is INNER joined, so orders whose account is missing from anagra are not listed.
      ' Destination and job are LEFT joined, leaving xx_destin and xx_commeca null when there is
      ' no match.
      strSQL = "SELECT td_tipork, td_anno, td_serie, td_numord, td_datord, td_conto, an_descr1 as xx_conto, " & _
               "td_datcons, td_totdoc, td_flevas, td_rilasciato, td_confermato, td_coddest, dd_nomdest as xx_destin, " & _
               "td_commeca, co_descr1 as xx_commeca FROM " & _
               "((testord INNER JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto)" & _
               " LEFT JOIN destdiv ON testord.codditt = destdiv.codditt AND testord.td_conto = destdiv.dd_conto AND " & _
               "testord.td_coddest = destdiv.dd_coddest) LEFT JOIN commess ON testord.codditt = commess.codditt AND " & _
               "testord.td_commeca = commess.co_comme WHERE td_tipork = " & CLN__STD.CStrSQL(strTipork) & " AND td_anno = " & nAnno & _
               " AND testord.codditt = " & CLN__STD.CStrSQL(strDitta)
      If Not strSerie = "" Then strSQL &= " AND td_serie = " & CLN__STD.CStrSQL(strSerie)
      ' The range is applied as soon as either bound moves off its default. For example, lContoDa
      ' = 0 and lContoA = 500 adds BETWEEN 0 AND 500.
      If lContoDa <> 0 Or lContoA <> 999999999 Then
        strSQL &= " AND td_conto BETWEEN " & lContoDa.ToString & " AND " & lContoA.ToString
      End If
      ' When either date differs from its default, both dates go into the BETWEEN. The unchanged
      ' end still limits the range to 1900 or 2099.
      If CLN__STD.NTSCDate(strDataDa) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(strDataA) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
        strSQL &= " AND td_datord BETWEEN " & CLN__STD.CDataSQL(strDataDa) & " AND " & CLN__STD.CDataSQL(strDataA)
      End If
      If CLN__STD.NTSCDate(strDatConsDa) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(strDatConsA) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
        strSQL &= " AND td_datcons BETWEEN " & CLN__STD.CDataSQL(strDatConsDa) & " AND " & CLN__STD.CDataSQL(strDatConsA)
      End If
      If Not strEvaso = "" Then
        strSQL &= " AND td_flevas = " & CLN__STD.CStrSQL(strEvaso)
      End If
      If Not strRiferim = "" Then
        ' "*" acts as a wildcard and the text is matched anywhere in td_riferim. For example,
        ' "AB*12" becomes "%AB%12%", and "*AB" becomes "%%AB%", which the Replace reduces to
        ' "%AB%".
        strRiferim = "%" & strRiferim.Replace("*", "%") & "%"
        strSQL &= " AND td_riferim like " & CLN__STD.CStrSQL(strRiferim.Replace("%%", "%"))
      End If
      dsOut = OpenRecordset(strSQL, , "SEOR")
      Return dsOut
    Catch Err As Exception
      ' Unlike the other methods, the error is reported without the SQL text.
      Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
    End Try
  End Function
  ''' <summary>
  ''' Packing search list, built with the same filter rules as ZoomSeor but without order type,
  ''' delivery dates or evaso. Only headers whose account exists in anagra are returned, in table
  ''' "SEPA".
  ''' </summary>
  Public Overridable Function ZoomSepa(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, _
      ByVal strDataDa As String, ByVal strDataA As String, ByVal strEvaso As String, _
      ByVal strRiferim As String, ByVal strDitta As String) As DataSet
    Dim dsOut As New DataSet
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT tp_anno, tp_serie, tp_numdoc, tp_datdoc, tp_conto, an_descr1 as xx_conto, tp_totcoll, tp_peso, tp_pesonetto, tp_note FROM " & _
               "(testpac INNER JOIN anagra ON testpac.codditt = anagra.codditt AND testpac.tp_conto = anagra.an_conto)" & _
               " WHERE tp_anno = " & nAnno & _
               " AND testpac.codditt = " & CLN__STD.CStrSQL(strDitta)
      If Not strSerie = "" Then strSQL &= " AND tp_serie = " & CLN__STD.CStrSQL(strSerie)
      ' Same default-range test as ZoomSeor, applied to tp_conto.
      If lContoDa <> 0 Or lContoA <> 999999999 Then
        strSQL &= " AND tp_conto BETWEEN " & lContoDa.ToString & " AND " & lContoA.ToString
      End If
      If CLN__STD.NTSCDate(strDataDa) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(strDataA) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
        strSQL &= " AND tp_datdoc BETWEEN " & CLN__STD.CDataSQL(strDataDa) & " AND " & CLN__STD.CDataSQL(strDataA)
      End If
      ' Same wildcard handling as ZoomSeor, applied to tp_riferim.
      If Not strRiferim = "" Then
        strRiferim = "%" & strRiferim.Replace("*", "%") & "%"
        strSQL &= " AND tp_riferim like " & CLN__STD.CStrSQL(strRiferim.Replace("%%", "%"))
      End If
      dsOut = OpenRecordset(strSQL, , "SEPA")
      Return dsOut
    Catch Err As Exception
      Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
    End Try
  End Function
#End Region 'altro

End Class
