' Reads open orders and pick notes with SQL built from strings, then closes them and takes their
' outstanding quantities and values off the stock progress tables. SelezionaTestord,
' SelezionaDatiTestord or SelezionaDatiTestPRB fill a header table in which td_tipork, td_anno,
' td_serie and td_numord identify each document. AggiungiImpegniCollegati can insert linked rows
' after type H headers. The line readers take that header table plus a row index, and
' TransazioneOrdini or TransazionePRB take the same table, the index and the matching line table
' and apply every update in one transaction. CancellaPicking removes a picking id in a transaction
' of its own, and each method rethrows failures as NTSException carrying the last SQL text.
Imports System.Data.OleDb
Imports System.Data.Common

''' <summary>
''' Declares no fields. Calls share state only through the DataTables the caller passes from one
''' method to the next, and each writing method opens and closes its own connection.
''' </summary>
Public Class CLDORCHIU
	Inherits CLD__BASE



  ''' <summary>
  ''' For each header row of type H, finds one movord line whose origin fields point back at that
  ''' header. If one exists, a copy of the header is inserted directly below it with its document
  ''' key replaced by that line's key. Example: rows [H1, X] where H1 is linked to line document Y5
  ''' become [H1, Y5, X]. Always returns True; errors are rethrown instead.
  ''' </summary>
  Public Overridable Function AggiungiImpegniCollegati(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    ' Created before the Try so the Finally block can clear and dispose it even when the loop
    ' never runs.
    Dim dttTmp As DataTable = New DataTable

    Try
      Dim k As Integer

      ' An empty table returns at once without any query, though Finally still runs.
      If dttOut.Rows.Count = 0 Then
        Return True
      End If

      ' Walks from the last row to the first so a row inserted at k + 1 only shifts rows that have
      ' already been visited. A forward loop would reach the inserted copy and process it as a
      ' header.
      For k = dttOut.Rows.Count - 1 To 0 Step -1
        With dttOut.Rows(k)
          If NTSCStr(.Item("td_tipork")) = "H" Then
            ' TOP 1 means at most one row is added per header, even when several lines point at
            ' it.
            strSQL = "SELECT TOP 1 mo_tipork, mo_anno, mo_serie, mo_numord FROM movord WHERE codditt = " & CStrSQL(strDitta) & " AND mo_tiporkor = " & CStrSQL(NTSCStr(.Item("td_tipork"))) & " AND mo_annoor = " & NTSCInt(.Item("td_anno")) & " " & _
                     "AND mo_serieor = " & CStrSQL(NTSCStr(.Item("td_serie"))) & " AND mo_numordor = " & NTSCInt(.Item("td_numord"))

            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count > 0 Then
              ' The new row first takes every column of the header, including the xx_ description
              ' fields, through ItemArray. Only the four key columns are then overwritten, so the
              ' copy shows the original header's account, agent and carrier.
              dttOut.Rows.InsertAt(dttOut.NewRow, k + 1)
              dttOut.Rows(k + 1).ItemArray = dttOut.Rows(k).ItemArray
              ' AcceptChanges after the copy and again after the key edits leaves the table with
              ' no pending row changes when it is returned.
              dttOut.AcceptChanges()
              dttOut.Rows(k + 1).Item("td_tipork") = NTSCStr(dttTmp.Rows(0).Item("mo_tipork"))
              dttOut.Rows(k + 1).Item("td_anno") = NTSCInt(dttTmp.Rows(0).Item("mo_anno"))
              dttOut.Rows(k + 1).Item("td_serie") = NTSCStr(dttTmp.Rows(0).Item("mo_serie"))
              dttOut.Rows(k + 1).Item("td_numord") = NTSCInt(dttTmp.Rows(0).Item("mo_numord"))
              dttOut.AcceptChanges()
            End If

            ' Each lookup table is cleared and disposed inside the loop and replaced by the next
            ' OpenRecordset call. Finally disposes whichever one was assigned last.
            dttTmp.Clear()
            dttTmp.Dispose()
          End If
        End With

      Next k

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    Finally
      dttTmp.Clear()
      dttTmp.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Returns one row per document, either orders (testord/movord, td_/mo_ columns) or pick notes
  ''' (testprb/movprb, tm_/mm_ columns) when bNotaDiPrelievo is True. Both cases are aliased to td_
  ''' column names, so callers handle both alike. Headers are joined to their lines so that
  ''' bParzEvasi can test line quantities, and GROUP BY then folds the lines back into one row per
  ''' document. xx_sel starts at 'N' on every row.
  ''' </summary>
  Public Overridable Function SelezionaTestord(ByVal strDitta As String, _
                                               ByVal bNotaDiPrelievo As Boolean, _
                                               ByVal strWhere As String, _
                                               ByVal lDanumord As Integer, _
                                               ByVal lAnumord As Integer, _
                                               ByVal strDadatord As String, _
                                               ByVal strAdatord As String, _
                                               ByVal strDadatcons As String, _
                                               ByVal dtadatcons As String, _
                                               ByVal lCommecaIni As Integer, _
                                               ByVal lCommecaFin As Integer, _
                                               ByVal lAnno As Integer, _
                                               ByVal strSerie As String, _
                                               ByVal nCodagen As Integer, _
                                               ByVal bParzEvasi As Boolean, _
                                               ByRef dttOut As DataTable) As Boolean

    Dim strSQL As String = ""
    Dim strOrderFile As String
    Dim strMovFile As String
    Dim strTestoFld As String
    Dim strRigaFld As String

    ' These four strings pick the table names and column prefixes used throughout the query.
    strOrderFile = IIf(bNotaDiPrelievo, "testprb", "testord").ToString
    strMovFile = IIf(bNotaDiPrelievo, "movprb", "movord").ToString
    strTestoFld = IIf(bNotaDiPrelievo, "tm_", "td_").ToString
    strRigaFld = IIf(bNotaDiPrelievo, "mm_", "mo_").ToString

    Try
      ' Every non-key header column and every description is wrapped in MIN so it can sit beside
      ' the GROUP BY. strWhere is appended raw after AND only for orders, so it must be a
      ' non-empty valid condition then; pick notes get a fixed tm_tipork = 'W' instead. anagra is
      ' an INNER JOIN, so a header with no matching account is dropped, while the other lookups
      ' are LEFT JOINs that yield null descriptions. An empty strSerie or a zero nCodagen adds no
      ' filter, and bParzEvasi keeps only documents with at least one line whose evaded quantity
      ' is nonzero.
      strSQL = "SELECT 'N' AS xx_sel, " & strTestoFld & "tipork AS td_tipork, " & strTestoFld & "anno AS td_anno, " & strTestoFld & "serie AS td_serie, " & _
               IIf(bNotaDiPrelievo = False, "td_numord", "tm_numdoc").ToString & " AS td_numord, MIN(" & IIf(bNotaDiPrelievo = False, "td_datord", "tm_datdoc").ToString & ") AS td_datord, " & _
               "MIN(" & strTestoFld & "conto) AS td_conto, MIN(an_descr1) AS xx_conto, " & _
               "MIN(" & strTestoFld & "codagen) AS td_codagen, MIN(tb_descage) AS xx_codagen, " & _
               "MIN(" & strTestoFld & "tipobf) AS td_tipobf, MIN(tb_destpbf) AS xx_tipobf, " & _
               "MIN(" & strTestoFld & "coddest) AS td_coddest, MIN(dd_nomdest) AS xx_coddest, " & _
               "MIN(" & strTestoFld & "vettor) AS td_vettor, MIN(tb_desvett) AS xx_vettor," & _
               IIf(bNotaDiPrelievo = False, "0", "MIN(tm_idpick)").ToString & " AS tm_idpick " & _
               "FROM " & strOrderFile & " " & _
               "INNER JOIN " & strMovFile & " " & _
                 "ON " & strOrderFile & ".codditt = " & strMovFile & ".codditt " & _
                "AND " & strOrderFile & "." & strTestoFld & "tipork = " & strMovFile & "." & strRigaFld & "tipork " & _
                "AND " & strOrderFile & "." & strTestoFld & "anno = " & strMovFile & "." & strRigaFld & "anno " & _
                "AND " & strOrderFile & "." & strTestoFld & "serie = " & strMovFile & "." & strRigaFld & "serie " & _
                "AND " & strOrderFile & "." & IIf(bNotaDiPrelievo, "tm_numdoc", "td_numord").ToString & " = " & strMovFile & "." & IIf(bNotaDiPrelievo, "mm_numdoc", "mo_numord").ToString & " " & _
               "INNER JOIN anagra ON " & strOrderFile & ".codditt = anagra.codditt AND " & strOrderFile & "." & strTestoFld & "conto = anagra.an_conto " & _
               "LEFT JOIN tabcage ON " & strOrderFile & ".codditt = tabcage.codditt AND " & strOrderFile & "." & strTestoFld & "codagen = tabcage.tb_codcage " & _
               "LEFT JOIN tabtpbf ON " & strOrderFile & ".codditt = tabtpbf.codditt AND " & strOrderFile & "." & strTestoFld & "tipobf = tabtpbf.tb_codtpbf " & _
               "LEFT JOIN destdiv ON " & strOrderFile & ".codditt = destdiv.codditt AND " & strOrderFile & "." & strTestoFld & "conto = destdiv.dd_conto AND " & _
               strOrderFile & "." & strTestoFld & "coddest = destdiv.dd_coddest " & _
               "LEFT JOIN tabvett ON " & strOrderFile & ".codditt = tabvett.codditt AND " & strOrderFile & "." & strTestoFld & "vettor = tabvett.tb_codvett " & _
               "WHERE " & strOrderFile & ".codditt = " & CStrSQL(strDitta) & " AND " & _
               strTestoFld & "flevas <> " & "'S'" & _
               IIf(bNotaDiPrelievo = True, " AND tm_tipork = 'W'", " AND " & strWhere).ToString & _
               " AND " & strTestoFld & "anno = " & lAnno & _
               IIf(strSerie <> "", (" AND " & strTestoFld & "serie = " & CStrSQL(strSerie)), "").ToString & _
               IIf(nCodagen <> 0, (" AND " & strTestoFld & "codagen = " & nCodagen), "").ToString & _
               IIf(bParzEvasi = True, " AND " & IIf(bNotaDiPrelievo = False, "mo_quaeva", "mm_nprquaeva").ToString & " <> 0", "").ToString
      ' The number range is added only when it differs from the default 0 to 999999999
      ' ("".PadLeft(9, "9"c)). Because of the Or, changing either bound adds the full BETWEEN.
      ' Example: 0 and 999999999 add nothing, while 10 and 999999999 add BETWEEN 10 AND 999999999.
      If lDanumord <> 0 Or lAnumord <> NTSCInt("".PadLeft(9, "9"c)) Then
        strSQL = strSQL & " AND " & IIf(bNotaDiPrelievo = False, "td_numord", "tm_numdoc").ToString & " BETWEEN " & lDanumord & " AND " & lAnumord
      End If
      ' The job range follows the same rule against the same default bounds.
      If lCommecaIni <> 0 Or lCommecaFin <> NTSCInt("".PadLeft(9, "9"c)) Then
        strSQL = strSQL & " AND " & strTestoFld & "commeca BETWEEN " & lCommecaIni & " AND " & lCommecaFin
      End If
      ' The document date range is added only when either bound differs from the default lower and
      ' upper dates, compared after NTSCDate conversion.
      If NTSCDate(strDadatord) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strAdatord) <> NTSCDate(IntSetDate("31/12/2099")) Then
        strSQL = strSQL & " AND " & IIf(bNotaDiPrelievo = False, "td_datord", "tm_datdoc").ToString & " BETWEEN " & CDataSQL(strDadatord) & " AND " & CDataSQL(strAdatord)
      End If
      ' The delivery date filter uses td_datcons, so it is applied only to orders.
      If bNotaDiPrelievo = False Then
        If NTSCDate(strDadatcons) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(dtadatcons) <> NTSCDate(IntSetDate("31/12/2099")) Then
          strSQL = strSQL & " AND td_datcons BETWEEN " & CDataSQL(strDadatcons) & " AND " & CDataSQL(dtadatcons)
        End If
      End If

      ' Grouping on the four key columns gives one result row per document no matter how many
      ' lines matched.
      strSQL = strSQL & " GROUP BY " & strTestoFld & "tipork, " & strTestoFld & "anno, " & strTestoFld & "serie, " & IIf(bNotaDiPrelievo = False, "td_numord", "tm_numdoc").ToString

      dttOut = Me.OpenRecordset(strSQL)

      If dttOut.Rows.Count > 0 Then
        Dim k As Integer
        Dim dtrTmp As DataRow

        ' Type Y headers are removed from the result. The loop runs backwards, and Delete only
        ' marks each row until AcceptChanges below drops the deleted rows, so Rows.Count then
        ' counts only the rows that remain.
        For k = dttOut.Rows.Count - 1 To 0 Step -1
          dtrTmp = dttOut.Rows(k)
          If NTSCStr(dtrTmp("td_tipork")) = "Y" Then
            dtrTmp.Delete()
          End If
          dtrTmp = Nothing
        Next k
      End If

      dttOut.AcceptChanges()

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Returns full testord rows with no grouping and no join to lines. Unlike SelezionaTestord,
  ''' every range is always applied, so the caller must pass real bounds rather than defaults
  ''' meaning no limit. strWhere must be a non-empty condition, and type Y headers are not removed
  ''' here.
  ''' </summary>
  Public Overridable Function SelezionaDatiTestord(ByVal strDitta As String, _
                                                   ByRef dttOut As DataTable, _
                                                   ByVal strWhere As String, _
                                                   ByVal lDanumord As Integer, _
                                                   ByVal lAnumord As Integer, _
                                                   ByVal strDadatord As String, _
                                                   ByVal strAdatord As String, _
                                                   ByVal strDadatcons As String, _
                                                   ByVal dtadatcons As String, _
                                                   ByVal lCommecaIni As Integer, _
                                                   ByVal lCommecaFin As Integer, _
                                                   ByVal lAnno As Integer, _
                                                   ByVal strSerie As String) As Boolean

    Dim strSQL As String = ""

    Try
      strSQL = "SELECT * FROM testord WHERE codditt = " & CStrSQL(strDitta) & _
               " AND td_flevas <> " & CStrSQL("S") & _
               " AND " & strWhere & _
               " AND td_numord BETWEEN " & lDanumord & " AND " & lAnumord & _
               " AND td_datord BETWEEN " & CDataSQL(strDadatord) & " AND " & CDataSQL(strAdatord) & _
               " AND td_datcons BETWEEN " & CDataSQL(strDadatcons) & " AND " & CDataSQL(dtadatcons) & _
               " AND td_commeca BETWEEN " & lCommecaIni & " AND " & lCommecaFin & _
               " AND td_anno = " & lAnno
      ' An empty serie adds no series filter.
      If strSerie <> "" Then
        strSQL = strSQL & " AND td_serie = " & CStrSQL(strSerie)
      End If

      dttOut = Me.OpenRecordset(strSQL)

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Uses header row i of dttTest to check whether that order has at least one line with mo_quapre
  ''' above zero. dttOut ends with zero or one row, so the caller tests Rows.Count rather than the
  ''' return value, which is always True. i must be a valid index, and the row must carry the td_
  ''' key columns.
  ''' </summary>
  Public Overridable Function SelezionaDatiMovord(ByVal strDitta As String, _
                                                  ByRef dttOut As Data.DataTable, _
                                                  ByVal dttTest As DataTable, _
                                                  ByVal i As Integer) As Boolean

    Dim strSQL As String = ""

    Try
      Dim dtrTmp As DataRow

      dtrTmp = dttTest.Rows(i)
      strSQL = "SELECT TOP 1 mo_riga FROM movord " & _
               "WHERE movord.codditt = " & CStrSQL(strDitta) & _
               " AND mo_tipork = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
               " AND mo_anno = " & NTSCInt(dtrTmp.Item("td_anno")) & _
               " AND mo_serie = " & CStrSQL(dtrTmp.Item("td_serie")) & _
               " AND mo_numord = " & NTSCInt(dtrTmp.Item("td_numord")) & _
               " AND mo_quapre > 0"
      dtrTmp = Nothing

      dttOut = Me.OpenRecordset(strSQL)

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Like SelezionaDatiMovord, but it looks for type Y lines whose origin fields (mo_tiporkor,
  ''' mo_annoor, mo_serieor, mo_numordor) point at the header, and not for the header's own lines.
  ''' It still yields at most one row.
  ''' </summary>
  Public Overridable Function SelezionaDatiMovord2(ByVal strDitta As String, _
                                                   ByRef dttOut As Data.DataTable, _
                                                   ByVal dttTest As DataTable, _
                                                   ByVal i As Integer) As Boolean

    Dim strSQL As String = ""

    Try
      Dim dtrTmp As DataRow

      dtrTmp = dttTest.Rows(i)
      strSQL = "SELECT TOP 1 mo_tipork FROM movord " & _
               "WHERE movord.codditt = " & CStrSQL(strDitta) & _
               " AND mo_tipork = " & CStrSQL("Y") & _
               " AND mo_tiporkor = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
               " AND mo_annoor = " & NTSCInt(dtrTmp.Item("td_anno")) & _
               " AND mo_serieor = " & CStrSQL(dtrTmp.Item("td_serie")) & _
               " AND mo_numordor = " & NTSCInt(dtrTmp.Item("td_numord")) & _
               " AND mo_quapre > 0"
      dtrTmp = Nothing

      dttOut = Me.OpenRecordset(strSQL)

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Returns the order's lines still flagged mo_flevas = 'C', with QtaResidua = mo_quant -
  ''' mo_quaeva (quant 10 and evaded 4 give 6). The INNER JOIN on artico drops lines whose article
  ''' has no artico row for the company. ar_gescomm and ar_geslotti are returned for
  ''' TransazioneOrdini, which needs them to build the lotcpro key.
  ''' </summary>
  Public Overridable Function SelezionaDatiMovordJoin(ByVal strDitta As String, _
                                                      ByRef dttOut As Data.DataTable, _
                                                      ByVal dttTest As DataTable, _
                                                      ByVal i As Integer) As Boolean

    Dim strSQL As String = ""

    Try
      strSQL = "SELECT mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_flevas, mo_codart, mo_magaz, mo_magaz2, mo_valore, mo_quant, mo_quaeva, (mo_quant - mo_quaeva) as QtaResidua, mo_fase, mo_commeca, mo_lotto, mo_ubicaz, ar_gescomm, ar_geslotti " & _
               "FROM movord " & _
               "INNER JOIN artico ON movord.mo_codart = artico.ar_codart AND movord.codditt = artico.codditt " & _
               " WHERE movord.codditt = " & CStrSQL(strDitta) & _
               " AND mo_tipork = " & CStrSQL(dttTest.Rows(i).Item("td_tipork")) & _
               " AND mo_anno = " & NTSCInt(dttTest.Rows(i).Item("td_anno")) & _
               " AND mo_serie = " & CStrSQL(dttTest.Rows(i).Item("td_serie")) & _
               " AND mo_numord = " & NTSCInt(dttTest.Rows(i).Item("td_numord")) & _
               " AND mo_flevas = " & CStrSQL("C")

      dttOut = Me.OpenRecordset(strSQL)

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Returns type W pick note headers with every range always applied. Only tm_vistato values 'N'
  ''' or 'S' are kept. Columns keep their testprb names, unlike the td_ aliases produced by
  ''' SelezionaTestord.
  ''' </summary>
  Public Overridable Function SelezionaDatiTestPRB(ByVal strDitta As String, _
                                                   ByRef dttOut As DataTable, _
                                                   ByVal strSerie As String, _
                                                   ByVal lDanumord As Integer, _
                                                   ByVal lAnumord As Integer, _
                                                   ByVal strDadatord As String, _
                                                   ByVal strAdatord As String, _
                                                   ByVal lCommecaIni As Integer, _
                                                   ByVal lCommecaFin As Integer, _
                                                   ByVal lAnno As Integer) As Boolean

    Dim strSQL As String = ""

    Try
      strSQL = "SELECT testprb.* " & _
               " FROM testprb " & _
               "WHERE codditt = " & CStrSQL(strDitta) & _
               "  AND tm_tipork = 'W'" & _
               "  AND tm_anno = " & NTSCInt(lAnno) & _
               "  AND tm_numdoc BETWEEN " & NTSCInt(lDanumord) & " AND " & NTSCInt(lAnumord) & _
               "  AND tm_datdoc BETWEEN " & CDataSQL(strDadatord) & " AND " & CDataSQL(strAdatord) & _
               "  AND tm_commeca BETWEEN " & NTSCInt(lCommecaIni) & " AND " & NTSCInt(lCommecaFin) & _
               "  AND tm_flevas <> 'S' " & _
               "  AND tm_vistato IN ('N', 'S')" 'Aggiunto 12/03/2021

      ' An empty serie adds no series filter.
      If strSerie <> "" Then
        strSQL = strSQL & " AND tm_serie = " & CStrSQL(strSerie)
      End If

      dttOut = Me.OpenRecordset(strSQL)

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Returns the pick note lines still flagged mm_nprflevas = 'C', with QtaResidua = mm_quant -
  ''' mm_nprquaeva. mm_numdoc is matched against td_numord of header row i, which SelezionaTestord
  ''' aliases from tm_numdoc. No artico join is made, so TransazionePRB looks the article flags up
  ''' itself.
  ''' </summary>
  Public Overridable Function SelezionaDatiMovPRB(ByVal strDitta As String, _
                                                  ByRef dttOut As Data.DataTable, _
                                                  ByVal dttTest As DataTable, _
                                                  ByVal i As Integer) As Boolean

    Dim strSQL As String = ""

    Try
      Dim dtrTmp As DataRow

      dtrTmp = dttTest.Rows(i)
      strSQL = "SELECT mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_nprflevas, mm_codart, mm_magaz, mm_nprvalore, mm_quant, mm_nprquaeva, mm_fase, mm_codart, mm_commeca, mm_lotto, mm_ubicaz, " & _
               "(mm_quant - mm_nprquaeva) as QtaResidua " & _
               "FROM movprb " & _
               "WHERE codditt = " & CStrSQL(strDitta) & _
               " AND mm_tipork = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
               " AND mm_anno = " & NTSCInt(dtrTmp.Item("td_anno")) & _
               " AND mm_serie = " & CStrSQL(dtrTmp.Item("td_serie")) & _
               " AND mm_numdoc = " & NTSCInt(dtrTmp.Item("td_numord")) & _
               " AND mm_nprflevas = 'C'"
      dtrTmp = Nothing

      dttOut = Me.OpenRecordset(strSQL)

      Return True

    Catch Err As Exception
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Closes order row i of dttTest inside one transaction. For each line in dttMov it takes the
  ''' residual quantity and value off the ordered and/or committed counters in artpro (per
  ''' warehouse), artprox (no warehouse) and lotcpro (per warehouse, job, lot, phase and location).
  ''' It then marks the line evaded with value 0. Afterwards it marks attivit for OP with a type H
  ''' header, then the header itself, and any failure rolls back every statement.
  ''' </summary>
  Public Overridable Function TransazioneOrdini(ByVal strDitta As String, _
                                                ByVal strOpt As String, _
                                                ByVal i As Integer, _
                                                ByVal dttTest As DataTable, _
                                                ByVal dttMov As DataTable) As Boolean

    Dim strSQL As String = ""
    Dim dbODB As DbConnection = Nothing

    Try
      Dim k As Integer
      Dim dtrTmp As DataRow

      ' The connection opened here is passed to every Execute so that all statements run inside
      ' the transaction started on it.
      dbODB = Me.ApriDB
      Me.ApriTrans(dbODB)

      For k = 0 To dttMov.Rows.Count - 1
        ' And binds tighter than Or, so this reads (OP and line type H) or OF or OFA or IT.
        ' Example: OP with a type Y line skips this block and takes the next one, while IT runs
        ' both blocks, using mo_magaz2 for the ordered counters and mo_magaz for the committed
        ' ones.
        If strOpt = "OP" And NTSCStr(dttMov.Rows(k).Item("mo_tipork")) = "H" Or strOpt = "OF" Or strOpt = "OFA" Or strOpt = "IT" Then
          dtrTmp = dttMov.Rows(k)
          ' Quantities and values come from dttMov as read before the transaction opened and are
          ' not re-read here. Each is converted before it is subtracted.
          strSQL = "UPDATE artpro SET ap_ordin = ap_ordin - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                   ", ap_vordin = ap_vordin - " & CDblSQL(dtrTmp.Item("mo_valore")) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND ap_codart = " & CStrSQL(dtrTmp.Item("mo_codart")) & _
                   " AND ap_magaz = " & NTSCInt(IIf(strOpt = "IT", dtrTmp.Item("mo_magaz2"), dtrTmp.Item("mo_magaz"))) & _
                   " AND ap_fase = " & NTSCInt(dtrTmp.Item("mo_fase"))
          ' artprox has no warehouse column, so the same amounts come off the article and phase
          ' total.
          Execute(strSQL, , dbODB)
          strSQL = "UPDATE artprox SET apx_ordin = apx_ordin - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                   ", apx_vordin = apx_vordin - " & CDblSQL(dtrTmp.Item("mo_valore")) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND apx_codart = " & CStrSQL(dtrTmp.Item("mo_codart")) & _
                   " AND apx_fase = " & NTSCInt(dtrTmp.Item("mo_fase"))
          Execute(strSQL, , dbODB)
          ' Job and lot take part in the key only when the article's ar_gescomm or ar_geslotti is
          ' "S"; otherwise 0 is used. Example: ar_geslotti "N" with mo_lotto 123 matches lp_lotto
          ' = 0.
          strSQL = "UPDATE lotcpro SET lp_ordin = lp_ordin - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                   ", lp_vordin = lp_vordin - " & CDblSQL(dtrTmp.Item("mo_valore")) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND lp_codart = " & CStrSQL(dtrTmp.Item("mo_codart")) & _
                   " AND lp_magaz = " & NTSCInt(IIf(strOpt = "IT", dtrTmp.Item("mo_magaz2"), dtrTmp.Item("mo_magaz"))) & _
                   " AND lp_commeca = " & NTSCInt(IIf(NTSCStr(dtrTmp.Item("ar_gescomm")) = "S", dtrTmp.Item("mo_commeca"), 0)) & _
                   " AND lp_lotto = " & NTSCInt(IIf(NTSCStr(dtrTmp.Item("ar_geslotti")) = "S", dtrTmp.Item("mo_lotto"), 0)) & _
                   " AND lp_fase = " & NTSCInt(dtrTmp.Item("mo_fase")) & _
                   " AND lp_ubicaz = " & CStrSQL(dtrTmp.Item("mo_ubicaz"))
          Execute(strSQL, , dbODB)

          dtrTmp = Nothing
        End If

        ' The committed counters are reduced for OP lines of type Y and for IC, ICA and IT, always
        ' in mo_magaz. A line matching neither condition changes no counters but is still closed
        ' below.
        If strOpt = "OP" And NTSCStr(dttMov.Rows(k).Item("mo_tipork")) = "Y" Or strOpt = "IC" Or strOpt = "ICA" Or strOpt = "IT" Then
          dtrTmp = dttMov.Rows(k)
          strSQL = "UPDATE artpro SET ap_impeg = ap_impeg - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                   ", ap_vimpeg = ap_vimpeg - " & CDblSQL(dtrTmp.Item("mo_valore")) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND ap_codart = " & CStrSQL(dtrTmp.Item("mo_codart")) & _
                   " AND ap_magaz = " & NTSCInt(dtrTmp.Item("mo_magaz")) & _
                   " AND ap_fase = " & NTSCInt(dtrTmp.Item("mo_fase"))
          Execute(strSQL, , dbODB)
          strSQL = "UPDATE artprox SET apx_impeg = apx_impeg - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                   ", apx_vimpeg = apx_vimpeg - " & CDblSQL(dtrTmp.Item("mo_valore")) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND apx_codart = " & CStrSQL(dtrTmp.Item("mo_codart")) & _
                   " AND apx_fase = " & NTSCInt(dtrTmp.Item("mo_fase"))
          Execute(strSQL, , dbODB)
          strSQL = "UPDATE lotcpro SET lp_impeg = lp_impeg - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                   ", lp_vimpeg = lp_vimpeg - " & CDblSQL(dtrTmp.Item("mo_valore")) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND lp_codart = " & CStrSQL(dtrTmp.Item("mo_codart")) & _
                   " AND lp_magaz = " & NTSCInt(dtrTmp.Item("mo_magaz")) & _
                   " AND lp_commeca = " & NTSCInt(IIf(NTSCStr(dtrTmp.Item("ar_gescomm")) = "S", dtrTmp.Item("mo_commeca"), 0)) & _
                   " AND lp_lotto = " & NTSCInt(IIf(NTSCStr(dtrTmp.Item("ar_geslotti")) = "S", dtrTmp.Item("mo_lotto"), 0)) & _
                   " AND lp_fase = " & NTSCInt(dtrTmp.Item("mo_fase")) & _
                   " AND lp_ubicaz = " & CStrSQL(dtrTmp.Item("mo_ubicaz"))
          Execute(strSQL, , dbODB)
          dtrTmp = Nothing
        End If

        ' Runs for every line whatever strOpt is. The document key comes from header row i and the
        ' line number from dttMov, and the line's value is zeroed while it is flagged 'S'.
        dtrTmp = dttTest.Rows(i)
        strSQL = "UPDATE movord SET mo_flevas = " & CStrSQL("S") & _
                 ", mo_valore = 0" & _
                 ", mo_ultagg = " & CDataOraSQL(Now()) & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND mo_tipork = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
                 " AND mo_anno = " & NTSCInt(dtrTmp.Item("td_anno")) & _
                 " AND mo_serie = " & CStrSQL(dtrTmp.Item("td_serie")) & _
                 " AND mo_numord = " & NTSCInt(dtrTmp.Item("td_numord")) & _
                 " AND mo_riga =" & NTSCInt(dttMov.Rows(k).Item("mo_riga"))
        Execute(strSQL, , dbODB)
        dtrTmp = Nothing
      Next k

      ' attivit rows for the document are closed only when OP closes a type H header.
      If strOpt = "OP" And NTSCStr(dttTest.Rows(i).Item("td_tipork")) = "H" Then
        dtrTmp = dttTest.Rows(i)
        strSQL = "UPDATE attivit SET at_flevas = " & CStrSQL("S") & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND at_tipork = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
                 " AND at_anno = " & NTSCInt(dtrTmp.Item("td_anno")) & _
                 " AND at_serie = " & CStrSQL(dtrTmp.Item("td_serie")) & _
                 " AND at_numord = " & NTSCInt(dtrTmp.Item("td_numord"))
        Execute(strSQL, , dbODB)
        dtrTmp = Nothing
      End If

      dtrTmp = dttTest.Rows(i)
      ' The header is marked evaded last, after all its lines, within the same transaction.
      strSQL = "UPDATE testord SET td_flevas = " & CStrSQL("S") & _
               ", td_ultagg = " & CDataOraSQL(Now()) & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND td_tipork = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
               " AND td_anno = " & NTSCInt(dtrTmp.Item("td_anno")) & _
               " AND td_serie = " & CStrSQL(dtrTmp.Item("td_serie")) & _
               " AND td_numord = " & NTSCInt(dtrTmp.Item("td_numord"))
      Execute(strSQL, , dbODB)
      dtrTmp = Nothing

      ' Commits before closing, and True is returned only after a successful commit.
      ChiudiTrans()
      dbODB.Close()

      Return True

    Catch Err As Exception

      ' Rollback runs only when a transaction is open, so a failure inside ApriDB before ApriTrans
      ' just closes the connection and rethrows.
      If IsInTrans = True Then
        AnnullaTrans()
      End If
      If Not dbODB Is Nothing Then dbODB.Close()
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Closes pick note row i of dttTest in one transaction. For each line of dttMov it takes
  ''' QtaResidua and mm_nprvalore off the booked counters (ap_prenot, apx_prenot, lp_prenot and
  ''' their value columns), then flags the line 'S' with value 0. Finally it flags the testprb
  ''' header; dttMov must have the columns returned by SelezionaDatiMovPRB.
  ''' </summary>
  Public Overridable Function TransazionePRB(ByVal strDitta As String, _
                                             ByVal dttTest As DataTable, _
                                             ByVal i As Integer, _
                                             ByVal dttMov As DataTable) As Boolean

    Dim strSQL As String = ""
    ' Refilled by ValCodiceDb for each line and read at Rows(0), so if it holds no row, that read
    ' throws and the Catch rolls everything back.
    Dim dttTmp As New DataTable
    Dim dbODB As DbConnection = Nothing

    Try
      Dim k As Integer
      Dim dtrTmp As DataRow

      dbODB = Me.ApriDB
      Me.ApriTrans(dbODB)

      For k = 0 To dttMov.Rows.Count - 1
        dtrTmp = dttMov.Rows(k)
        strSQL = "UPDATE artpro SET ap_prenot = ap_prenot - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                 ", ap_vprenot = ap_vprenot - " & CDblSQL(dtrTmp.Item("mm_nprvalore")) & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND ap_codart = " & CStrSQL(dtrTmp.Item("mm_codart")) & _
                 " AND ap_magaz = " & NTSCInt(dtrTmp.Item("mm_magaz")) & _
                 " AND ap_fase = " & NTSCInt(dtrTmp.Item("mm_fase"))
        Execute(strSQL, , dbODB)
        strSQL = "UPDATE artprox SET apx_prenot = apx_prenot - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                 ", apx_vprenot = apx_vprenot - " & CDblSQL(dtrTmp.Item("mm_nprvalore")) & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND apx_codart = " & CStrSQL(dtrTmp.Item("mm_codart")) & _
                 " AND apx_fase = " & NTSCInt(dtrTmp.Item("mm_fase"))
        Execute(strSQL, , dbODB)
        ' The article is looked up here because the pick line query has no artico join. Its
        ' ar_gescomm and ar_geslotti decide whether job and lot enter the lotcpro key, otherwise 0
        ' is used, as in TransazioneOrdini.
        Me.ValCodiceDb(NTSCStr(dtrTmp.Item("mm_codart")), strDitta, "ARTICO", "S", , dttTmp)
        strSQL = "UPDATE lotcpro SET lp_prenot = lp_prenot - " & CDblSQL(dtrTmp.Item("QtaResidua")) & _
                 ", lp_vprenot = lp_vprenot - " & CDblSQL(dtrTmp.Item("mm_nprvalore")) & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND lp_codart = " & CStrSQL(dtrTmp.Item("mm_codart")) & _
                 " AND lp_magaz = " & NTSCInt(dtrTmp.Item("mm_magaz")) & _
                 " AND lp_commeca = " & NTSCInt(IIf(NTSCStr(dttTmp.Rows(0).Item("ar_gescomm")) = "S", dtrTmp.Item("mm_commeca"), 0)) & _
                 " AND lp_lotto = " & NTSCInt(IIf(NTSCStr(dttTmp.Rows(0).Item("ar_geslotti")) = "S", dtrTmp.Item("mm_lotto"), 0)) & _
                 " AND lp_fase = " & NTSCInt(dtrTmp.Item("mm_fase")) & _
                 " AND lp_ubicaz = " & CStrSQL(dtrTmp.Item("mm_ubicaz"))
        Execute(strSQL, , dbODB)
        ' The line key comes from header row i, read through its td_ column names, plus mm_riga
        ' from the line.
        strSQL = "UPDATE movprb SET mm_nprflevas = 'S'" & _
                 ", mm_nprvalore = 0, mm_ultagg = " & CDataOraSQL(Now()) & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND mm_tipork = " & CStrSQL(dttTest.Rows(i).Item("td_tipork")) & _
                 " AND mm_anno = " & NTSCInt(dttTest.Rows(i).Item("td_anno")) & _
                 " AND mm_serie = " & CStrSQL(dttTest.Rows(i).Item("td_serie")) & _
                 " AND mm_numdoc = " & NTSCInt(dttTest.Rows(i).Item("td_numord")) & _
                 " AND mm_riga =" & NTSCInt(dtrTmp.Item("mm_riga"))
        Execute(strSQL, , dbODB)
        dtrTmp = Nothing
      Next k

      dtrTmp = dttTest.Rows(i)
      ' The header is flagged last, after every line, inside the same transaction.
      strSQL = "UPDATE testprb SET tm_flevas = 'S', tm_ultagg = " & CDataOraSQL(Now()) & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND tm_tipork = " & CStrSQL(dtrTmp.Item("td_tipork")) & _
               " AND tm_anno = " & NTSCInt(dtrTmp.Item("td_anno")) & _
               " AND tm_serie = " & CStrSQL(dtrTmp.Item("td_serie")) & _
               " AND tm_numdoc = " & NTSCInt(dtrTmp.Item("td_numord"))
      Execute(strSQL, , dbODB)
      dtrTmp = Nothing

      ' Commits and closes, and True follows only a successful commit.
      ChiudiTrans()
      dbODB.Close()

      Return True

    Catch Err As Exception

      ' Same cleanup as TransazioneOrdini: roll back only if a transaction is open, close any
      ' connection that was opened, then rethrow.
      If IsInTrans = True Then
        AnnullaTrans()
      End If
      If Not dbODB Is Nothing Then dbODB.Close()
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

  ''' <summary>
  ''' Removes picking lIdPick from movpic, testpic and tabpick in one transaction, so either all
  ''' three deletes apply or none do. An id with no rows simply deletes nothing and still returns
  ''' True.
  ''' </summary>
  Public Overridable Function CancellaPicking(ByVal strDitta As String, ByVal lIdPick As Integer) As Boolean

    Dim strSQL As String = ""
    Dim dbODB As DbConnection = Nothing

    Try

      'Aggiunta la ditta nelle tre DELETE qui sotto
      dbODB = Me.ApriDB
      Me.ApriTrans(dbODB)

      ' Lines go first, then the header, then the tabpick entry whose tb_codpick holds the same
      ' id.
      strSQL = "DELETE FROM movpic " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND mp_idpick = " & lIdPick
      Me.Execute(strSQL, , dbODB)

      strSQL = "DELETE FROM testpic " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND tp_idpick = " & lIdPick
      Me.Execute(strSQL, , dbODB)

      strSQL = "DELETE FROM tabpick " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND tb_codpick = " & lIdPick
      Me.Execute(strSQL, , dbODB)

      ' Commit, then close the connection.
      Me.ChiudiTrans()
      dbODB.Close()
      Return True

    Catch Err As Exception
      ' Roll back only if a transaction was started, close the connection if it was opened, then
      ' rethrow with the last SQL text.
      If Me.IsInTrans = True Then
        Me.AnnullaTrans()
      End If
      If Not dbODB Is Nothing Then dbODB.Close()
      Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))

    End Try

  End Function

End Class
