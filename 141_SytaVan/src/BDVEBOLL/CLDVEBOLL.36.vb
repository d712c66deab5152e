' Builds SQL queries over the company database (DBTIPO.DBAZI) around the acconti table and the
' testmag, movmag, movsped and TESTSPEDAC documents, returning DataTables through ByRef parameters
' plus a Boolean flag. Every function catches its exceptions, hands them to GestErr and returns
' False, so callers must check the flag before trusting the ByRef output. The first query groups
' movement lines per VAT code and document, subtracts the amounts already recorded in the four
' tm_accodivaN slots and then prunes settled rows in memory. The other functions look up acconti
' rows by invoice, order or delivery keys, or detach and delete the acconti rows of a document on
' the caller's connection.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
  Inherits CLDMGDOCU

  ''' <summary>
  ''' Restituisce gli ACCONTI da questa ex-BollaVe
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="strWhereDaTabellaAcconti"></param>
  ''' <param name="dttOut"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function RitornaDataTableDaTabellaAcconti(ByVal strDitta As String,
                                                       ByVal strWhereDaTabellaAcconti As String,
                                                       ByRef dttOut As DataTable) As Boolean
    ' Set on both the success and the exception path; it is the only value returned.
    Dim blnRet As Boolean
    Dim strSQL As String = "", bValue As Boolean = False
    Dim objRowCursor As DataRow

    Try
      strSQL = "SELECT" &
               " sum(mm_valore)" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva) THEN max(tm_totacceva) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva2) THEN max(tm_totacceva2) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva3) THEN max(tm_totacceva3) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva4) THEN max(tm_totacceva4) ELSE 0 END " &
               " as xx_accresiduo, " &
               " sum(mm_valorev)" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva) THEN max(tm_totaccevav) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva2) THEN max(tm_totaccevav2) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva3) THEN max(tm_totaccevav3) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva4) THEN max(tm_totaccevav4) ELSE 0 END " &
               " as xx_accresiduov, " &
               " 0.0 " &
               " + Case When mm_codiva = max(tm_accodiva) Then max(tm_totacceva) Else 0 End " &
               " + Case When mm_codiva = max(tm_accodiva2) Then max(tm_totacceva2) Else 0 End " &
               " + Case When mm_codiva = max(tm_accodiva3) Then max(tm_totacceva3) Else 0 End " &
               " + Case When mm_codiva = max(tm_accodiva4) Then max(tm_totacceva4) Else 0 End " &
               " As tm_totacceva, " &
               " 0.0 " &
               " + Case When mm_codiva = max(tm_accodiva) Then max(tm_totaccevav) Else 0 End " &
               " + Case When mm_codiva = max(tm_accodiva2) Then max(tm_totaccevav2) Else 0 End " &
               " + Case When mm_codiva = max(tm_accodiva3) Then max(tm_totaccevav3) Else 0 End " &
               " + Case When mm_codiva = max(tm_accodiva4) Then max(tm_totaccevav4) Else 0 End " &
               " As tm_totaccevav, " &
               " mm_codiva," &
               " mm_codiva as tm_codiva_1," &
               " max(tb_desciva) As xx_codiva, max(tm_accodiva) As tm_accodiva, max(tm_accodiva2) As tm_accodiva2, max(tm_accodiva3) As tm_accodiva3, max(tm_accodiva4) As tm_accodiva4, " &
               " max(tm_salacceva) As tm_salacceva, max(tm_salacceva2) As tm_salacceva2, max(tm_salacceva3) As tm_salacceva3, max(tm_salacceva4) As tm_salacceva4, " &
               " max(tm_ritenut) As tm_ritenut, tm_tipork, tm_anno, tm_serie, tm_numdoc, " &
               " max(tm_conto) As tm_conto, max(tm_datdoc) As tm_datdoc, max(tm_totdoc) As tm_totdoc, max(tm_commeca) As tm_commeca, " &
               " max(tm_annpar) As tm_annpar, max(tm_alfpar) As tm_alfpar, max(tm_numpar) As tm_numpar, max(tm_datpar) As tm_datpar, max(tm_riferim) As tm_riferim, max(tm_tipobf) As tm_tipobf, " &
               " max(tm_magaz) As tm_magaz, max(tm_magaz2) As tm_magaz2, max(mm_codiva) As tm_magimp, " &
               " max(tm_coddest) As tm_coddest, max(tm_codpaga) As tm_codpaga, max(tm_vistato) As tm_vistato, " &
               " max(tm_codstag) As tm_codstag, max(tm_annotco) As tm_annotco, " &
               " max(an_descr1) As xx_conto, max(tb_destpbf) As xx_tipobf, max(dd_nomdest) As xx_coddest, " &
               " max(co_descr1) As xx_commeca, max(tb_desstag) As xx_codstag, max(tabmaga.tb_desmaga) As xx_magaz, max(tabmaga_2.tb_desmaga) As xx_magaz2, " &
               " max(tb_desciva) As xx_magimp, max(tb_despaga) As xx_codpaga, 'N' as xx_seleziona, " &
               " max(tm_modellidoc) AS tm_modellidoc, max(md_descr) AS xx_modellidoc, mm_provv " &
               " FROM " & strJoinTestmagMovmag &
               " INNER JOIN tabtpbf On testmag.codditt = tabtpbf.codditt And testmag.tm_tipobf = tabtpbf.tb_codtpbf" &
               " INNER JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva" &
               " LEFT JOIN commess ON testmag.tm_commeca = commess.co_comme And testmag.codditt = commess.codditt " &
               " LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga " &
               " LEFT JOIN destdiv ON testmag.tm_coddest = destdiv.dd_coddest And testmag.tm_contodest = destdiv.dd_conto And testmag.codditt = destdiv.codditt " &
               " LEFT JOIN anagra ON testmag.tm_conto = anagra.an_conto And testmag.codditt = anagra.codditt " &
               " LEFT JOIN tabstag ON testmag.tm_codstag = tabstag.tb_codstag And testmag.codditt = tabstag.codditt " &
               " LEFT JOIN tabmaga ON testmag.codditt = tabmaga.codditt And testmag.tm_magaz = tabmaga.tb_codmaga " &
               " LEFT JOIN tabmaga As tabmaga_2 ON testmag.codditt = tabmaga_2.codditt And testmag.tm_magaz2 = tabmaga_2.tb_codmaga " &
               " LEFT JOIN tabmaga As tabmaga_3 ON testmag.codditt = tabmaga_3.codditt And testmag.tm_magimp = tabmaga_3.tb_codmaga " &
               " LEFT JOIN modellidoc ON modellidoc.codditt = testmag.codditt And md_codice = tm_modellidoc " &
               " WHERE testmag.codditt = " & CStrSQL(strDitta) &
               " AND tb_flacconto = 'S'" &
               " AND " & strWhereDaTabellaAcconti &
               " GROUP BY mm_codiva, tm_tipork, tm_anno, tm_serie, tm_numdoc, mm_provv " &
               " HAVING sum(mm_valore)" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva) THEN max(tm_totacceva) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva2) THEN max(tm_totacceva2) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva3) THEN max(tm_totacceva3) ELSE 0 END" &
               "        - CASE WHEN mm_codiva = max(tm_accodiva4) THEN max(tm_totacceva4) ELSE 0 END > " & If(bValue, "=", "") & " 0"

      ' Sorting by document key, then VAT code, keeps each document's VAT groups together for the
      ' caller.
      strSQL &= " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc, mm_codiva"

      ' dttOut is replaced by the query result, so any table passed in is no longer referenced
      ' through it.
      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      ' Rows deleted in this loop disappear from dttOut once AcceptChanges runs after it.
      For Each objRowCursor In dttOut.Rows
        ' First slot: the row is dropped when its VAT code is the one in tm_accodiva and that slot
        ' is marked settled ("S") or nothing is left to cover.
        If NTSCInt(objRowCursor.Item("mm_codiva")) = NTSCInt(objRowCursor.Item("tm_accodiva")) Then ' doppia condizione
          If NTSCStr(objRowCursor.Item("tm_salacceva")) = "S" OrElse
           NTSCDec(objRowCursor.Item("xx_accresiduo")) = 0 Then
            ' With bValue False, Not bValue is True and the row is deleted at once; only when
            ' bValue is True would a document dated within the last three months be kept.
            If Not bValue OrElse (bValue AndAlso NTSCDate(objRowCursor.Item("tm_datdoc")) < Now.Date.AddMonths(-3)) Then
              objRowCursor.Delete()
              ' A deleted row's values can no longer be read, so skipping the remaining slot
              ' checks avoids touching it again.
              Continue For
            End If
          End If
        End If
        ' Same test for the second slot, using tm_accodiva2 and tm_salacceva2.
        If NTSCInt(objRowCursor.Item("mm_codiva")) = NTSCInt(objRowCursor.Item("tm_accodiva2")) Then ' doppia condizione
          If NTSCStr(objRowCursor.Item("tm_salacceva2")) = "S" OrElse
           NTSCDec(objRowCursor.Item("xx_accresiduo")) = 0 Then
            If Not bValue OrElse (bValue AndAlso NTSCDate(objRowCursor.Item("tm_datdoc")) < Now.Date.AddMonths(-3)) Then
              objRowCursor.Delete()
              Continue For
            End If
          End If
        End If
        ' Same test for the third slot, using tm_accodiva3 and tm_salacceva3.
        If NTSCInt(objRowCursor.Item("mm_codiva")) = NTSCInt(objRowCursor.Item("tm_accodiva3")) Then ' doppia condizione
          If NTSCStr(objRowCursor.Item("tm_salacceva3")) = "S" OrElse
           NTSCDec(objRowCursor.Item("xx_accresiduo")) = 0 Then
            If Not bValue OrElse (bValue AndAlso NTSCDate(objRowCursor.Item("tm_datdoc")) < Now.Date.AddMonths(-3)) Then
              objRowCursor.Delete()
              Continue For
            End If
          End If
        End If
        ' Same test for the fourth slot; being the last check, it needs no Continue For.
        If NTSCInt(objRowCursor.Item("mm_codiva")) = NTSCInt(objRowCursor.Item("tm_accodiva4")) Then ' doppia condizione
          If NTSCStr(objRowCursor.Item("tm_salacceva4")) = "S" OrElse
           NTSCDec(objRowCursor.Item("xx_accresiduo")) = 0 Then
            If Not bValue OrElse (bValue AndAlso NTSCDate(objRowCursor.Item("tm_datdoc")) < Now.Date.AddMonths(-3)) Then
              objRowCursor.Delete()
            End If
          End If
        End If
      Next

      ' Commits the deletions so callers see only the remaining rows, all marked unchanged.
      dttOut.AcceptChanges()

      blnRet = True

    Catch ex As Exception
      ' dttOut may already hold a partly pruned table when this path runs.
      GestErr(ex, Me, "")
      blnRet = False
    End Try

    Return blnRet

  End Function

  ''' <summary>
  ''' Returns the order keys (ac_td*) of the acconti rows whose invoice key matches any row of
  ''' dttIn, read from ec_actipo, ec_acanno, ec_acserie and ec_acnum.
  ''' </summary>
  Public Overridable Function RitornaElencoOrdiniTableDaTabellaAcconti(strDitta As String, ByVal dttIn As DataTable, ByRef dttOut As DataTable) As Boolean
    Dim blnRet As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT ac_tdtipork, ac_tdanno, ac_tdserie, ac_tdnumord" &
               " FROM acconti" &
               " WHERE codditt = " & CStrSQL(strDitta) & " AND ("

      ' Each dttIn row adds one parenthesised key match, joined by OR; two rows give "AND ((...)
      ' OR (...))".
      For intCont As Integer = 0 To dttIn.Rows.Count - 1
        With dttIn.Rows(intCont)
          ' IIf returns Object, hence the ToString before concatenation.
          strSQL &= IIf(intCont > 0, " OR ", "").ToString &
            "(ac_tmtiporkfatt = " & CStrSQL(NTSCStr(.Item("ec_actipo"))) &
            " AND ac_tmannofatt = " & NTSCInt(.Item("ec_acanno")) &
            " AND ac_tmseriefatt = " & CStrSQL(NTSCStr(.Item("ec_acserie"))) &
            " AND ac_tmnumdocfatt = " & NTSCInt(.Item("ec_acnum")) &
            ")"
        End With
      Next

      ' Closes the parenthesis opened after "AND (" so the OR list stays grouped under the company
      ' filter.
      strSQL &= ")"

      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      ' With no rows the table is disposed and False returned, so callers must not use dttOut
      ' then.
      If dttOut.Rows.Count = 0 Then
        dttOut.Clear()
        dttOut.Dispose()
        Return False
      End If

      blnRet = True

    Catch ex As Exception
      GestErr(ex, Me, "")
      blnRet = False
    End Try

    Return blnRet

  End Function

  ''' <summary>
  ''' Detaches the acconti rows from the document in dtrR; only et_tipork "B" and "M" are handled
  ''' and any other type returns True without touching the database.
  ''' </summary>
  Public Overridable Function SvuotaRiferimentiCancellaACCONTI(dtrR As DataRow, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""

    Try
      With dtrR
        If NTSCStr(.Item("et_tipork")) <> "B" AndAlso NTSCStr(.Item("et_tipork")) <> "M" Then Return True

        ' First removes the rows tied to this document that carry neither an order reference
        ' (ac_tdtipork) nor an invoice reference (ac_tmtiporkfatt), both stored as a single blank.
        strSQL = "DELETE FROM acconti WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) &
              " AND ac_conto = " & NTSCInt(.Item("et_conto")) &
              " AND ac_tmtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) &
              " AND ac_tmanno = " & NTSCInt(.Item("et_anno")) &
              " AND ac_tmserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) &
              " AND ac_tmnumdoc = " & NTSCInt(.Item("et_numdoc")) &
              " AND ac_tdtipork = ' ' AND ac_tmtiporkfatt = ' '"

        ' Both statements get the caller's dbConn, so they share whatever transaction the caller
        ' holds on it.
        Execute(strSQL, DBTIPO.DBAZI, dbConn)

        '***nella modalità EB restano i campi ac_tdtipork<>" " e ac_tmtiporkfatt<>" " e devono essere sempre riportati

        strSQL = "UPDATE acconti SET" &
              " ac_tmtipork = ' '" &
              ", ac_tmanno = 0" &
              ", ac_tmserie = ' '" &
              ", ac_tmnumdoc = 0" &
              " WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) &
              " AND ac_conto = " & NTSCInt(.Item("et_conto")) &
              " AND ac_tmtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) &
              " AND ac_tmanno = " & NTSCInt(.Item("et_anno")) &
              " AND ac_tmserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) &
              " AND ac_tmnumdoc = " & NTSCInt(.Item("et_numdoc")) &
              " AND (ac_tdtipork <> ' ' OR ac_tmtiporkfatt <> ' ')"

        ' Rows with an order or invoice reference are kept, and only their document key is reset
        ' to blank and zero. The two WHERE clauses are complementary on those columns, so no row
        ' is both deleted and updated.
        Execute(strSQL, DBTIPO.DBAZI, dbConn)

      End With

      Return True

    Catch ex As Exception
      ' If the UPDATE fails, the DELETE above has already been issued on dbConn.
      GestErr(ex, Me, "")
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Reads the acconti rows whose invoice key equals the document key in dtrIn (tm_tipork, tm_anno,
  ''' tm_serie, tm_numdoc) and which also carry an order year and number above zero.
  ''' </summary>
  Public Overridable Function RitornaRiferimentiImpegnoImportato(strDitta As String, dtrIn As DataRow, ByRef dttOut As DataTable) As Boolean
    Dim blnRet As Boolean
    Dim strSQL As String = ""

    Try
      With dtrIn

        strSQL = "SELECT * FROM acconti" &
                 " WHERE codditt = " & CStrSQL(strDitta) &
                 " AND ac_tmtiporkfatt = " & CStrSQL(NTSCStr(.Item("tm_tipork"))) &
                 " AND ac_tmannofatt = " & NTSCInt(.Item("tm_anno")) &
                 " AND ac_tmseriefatt = " & CStrSQL(NTSCStr(.Item("tm_serie"))) &
                 " AND ac_tmnumdocfatt = " & NTSCInt(.Item("tm_numdoc")) &
                 " AND ac_tdanno > 0" &
                 " AND ac_tdnumord > 0"

        dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

        ' No matching row means the table is disposed and False returned.
        If dttOut.Rows.Count = 0 Then
          dttOut.Clear()
          dttOut.Dispose()
          Return False
        End If

      End With

      blnRet = True

    Catch ex As Exception
      GestErr(ex, Me, "")
      blnRet = False
    End Try

    Return blnRet

  End Function

  ''' <summary>
  ''' Sums ec_valore over the dttEC rows for every invoice linked in acconti to the order in
  ''' dtrAcconti, returning the magnitude in dValore.
  ''' </summary>
  Public Overridable Function RitornaRiferimentiOrdineDaDatiFatturaAcconto(strDitta As String, _
                      dtrAcconti As DataRow, dttEC As DataTable, ByRef dValore As Decimal) As Boolean

    Dim strSQL As String = ""
    Dim tblAcconto As DataTable = New DataTable
    Dim curRow() As DataRow = Nothing, int As Integer = 0

    Try
      ' Reset first, so every False return after this point leaves dValore at zero, except the
      ' exception path, which may leave a partial sum.
      dValore = 0

      '---prendo gli "ORDINI" di partenza e la "FATTURA EVASA" originali
      With dtrAcconti
        strSQL = "SELECT ac_tmtiporkfatt, ac_tmannofatt, ac_tmseriefatt, ac_tmnumdocfatt" & _
                 " FROM acconti" & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND ac_tdtipork = " & CStrSQL(NTSCStr(.Item("ac_tdtipork"))) & _
                 " AND ac_tdanno = " & NTSCInt(.Item("ac_tdanno")) & _
                 " AND ac_tdserie = " & CStrSQL(NTSCStr(.Item("ac_tdserie"))) & _
                 " AND ac_tdnumord = " & NTSCInt(.Item("ac_tdnumord"))

        '---devo cercare di fattura collegata all'ordine
        tblAcconto = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
      End With

      ' An order with no acconti rows returns False; the Finally block still disposes tblAcconto.
      If tblAcconto.Rows.Count = 0 Then Return False

      For intCont As Integer = 0 To tblAcconto.Rows.Count - 1
        With tblAcconto.Rows(intCont)
          ' DataTable.Select filters dttEC in memory on the invoice key read from each acconti
          ' row.
          curRow = dttEC.Select("ec_actipo = " & CStrSQL(NTSCStr(.Item("ac_tmtiporkfatt"))) & _
                                " AND ec_acanno = " & NTSCInt(.Item("ac_tmannofatt")) & _
                                " AND ec_acserie = " & CStrSQL(NTSCStr(.Item("ac_tmseriefatt"))) & _
                                " AND ec_acnum = " & NTSCInt(.Item("ac_tmnumdocfatt")))

          If curRow.Length > 0 Then
            For int = 0 To curRow.Length - 1
              ' Example: two invoices matching ec rows of -30 and -20 sum to -50.
              dValore += NTSCDec(curRow(int).Item("ec_valore"))
            Next
          End If
        End With
      Next

      ' A zero total, including when no ec row matched, counts as not found.
      If dValore = 0 Then Return False

      ' *** i resi sono negativi, il totale deve essere il più possibile vicino all'acconto -----
      If dValore < 0 Then dValore *= -1

      ' From the example above, dValore leaves here as 50.
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False

    Finally
      ' Runs on every return path, including the early ones, releasing the helper table.
      tblAcconto.Clear()
      tblAcconto.Dispose()
      curRow = Nothing
    End Try

  End Function

  ''' <summary>
  ''' Loads the TESTSPEDAC rows whose ta_* key matches the et_* document key in dtrEt; ta_annoac is
  ''' compared with et_anno.
  ''' </summary>
  Public Overridable Function DS_IsAcconto(ByVal strDitta As String, ByVal dtrEt As DataRow, ByRef dttOut As DataTable) As Boolean
    Dim bln As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "" &
        " SELECT * FROM TESTSPEDAC " &
        " where codditt = " & CStrSQL(strDitta) &
        " and ta_tipork = " & CStrSQL(dtrEt("et_tipork")) &
        " and ta_annoac = " & NTSCInt(dtrEt("et_anno")) &
        " and ta_serie = " & CStrSQL(dtrEt("et_serie")) &
        " and ta_numdoc = " & NTSCInt(dtrEt("et_numdoc"))

      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      ' True is returned even when no row matches, so callers test dttOut.Rows.Count to know
      ' whether the document was found.
      bln = True

    Catch ex As Exception
      GestErr(ex, Me, "")

    End Try

    Return bln

  End Function

  ''' <summary>
  ''' Ottiene i riferimenti degli ordini attraverso riferimenti con DDT di acquisto in ingresso
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="dttDs_spedizioni"></param>
  ''' <param name="dttMovmag"></param>
  ''' <param name="dttOut"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function DS_GetriferimOf(ByVal strDitta As String, ByVal dttDs_spedizioni As DataTable, ByVal dttMovmag As DataTable, ByRef dttOut As DataTable) As Boolean
    ' Stays False when the query is skipped or fails, since the Catch does not assign it.
    Dim bln As Boolean
    Dim strSQL As String = ""
    Dim strWHERE As String = ""

    Try
      ' Only rows with a non-zero ec_oranno carry an order reference; each one adds a five-part
      ' key including the line number, followed by " OR ".
      For Each dtrMovmag As DataRow In dttMovmag.Select("ec_oranno <> 0")
        strWHERE &= "(ms_tiporkimp = " & CStrSQL(dtrMovmag("ec_ortipo")) & " and ms_annoimp = " & NTSCInt(dtrMovmag("ec_oranno")) & " and ms_serieimp = " & CStrSQL(dtrMovmag("ec_orserie")) & " and ms_numimp = " & NTSCInt(dtrMovmag("ec_ornum")) & " and ms_rigaimp = " & NTSCInt(dtrMovmag("ec_orriga")) & ") OR "
      Next

      ' Without any referenced row no query runs and dttOut is left as the caller passed it.
      If strWHERE = "" Then Return False
      ' Drops the trailing " OR " (four characters); two keys become " and ((a) OR (b))".
      strWHERE = " and (" & strWHERE.Substring(0, strWHERE.Length - 4) & ")"

      'per prendere gli ordini devo avere un DDT din ingresso riferito ad un ordine
      strSQL = " SELECT DISTINCT testmag.* from " & strJoinTestmagMovmag & _
              " LEFT JOIN MOVSPED ON movsped.codditt = movmag.codditt and ms_tiporkord = mm_ortipo" & _
              " and ms_annoord = mm_oranno  and ms_serieord = mm_orserie and ms_numord = mm_ornum and ms_rigaord = mm_orriga " & _
              " WHERE movsped.codditt = " & CStrSQL(strDitta) & " and ms_tiporkord = 'O' " & strWHERE

      ' The query above joins movement lines to movsped through their order line key, requires
      ' ms_tiporkord = 'O' and movsped.codditt, and matches the ms_*imp key list. Because the
      ' WHERE tests movsped columns, only lines with a movsped match survive the LEFT JOIN.
      ' DISTINCT testmag.* yields one row per header even when several lines match.
      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
      bln = True

    Catch ex As Exception
      GestErr(ex, Me, "")

    End Try

    Return bln

  End Function

End Class
