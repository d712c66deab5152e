' Values production load document rows and assigns lots to them, working directly on mmtrans and
' related tables through SQL built by string concatenation. ValorizzaCaricoProduzione rebuilds the
' value of one 'T' row from its mmlavce processing lines and from the 'U' rows that point to it
' through mm_prriga. When bTerzista is not set, it then derives the row's unit price from that
' value. CompilaLotti writes lot numbers onto 'T' and 'U' rows and splits a 'U' row into extra
' rows when several lots share the same row key. GetScartoLavcent sums the scrap quantity recorded
' in lavcent for one order phase, and every method rethrows any exception as an NTSException
' carrying the SQL being run.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLI
Imports System.Data.OleDb

Partial Public Class CLDDBAVST
    Inherits CLD__BASE


    ''' <summary>
    ''' The 'T' row value is zeroed first and afterwards only increased, and lce_valore is
    ''' overwritten rather than added to, so repeating the call with unchanged data gives the same
    ''' totals rather than accumulating them. lIIMmtransT selects the instance of the 'T' row,
    ''' lIIMmtransU that of the 'U' rows, and lIITTMmlavceT that of the mmlavce lines.
    ''' </summary>
    Public Overridable Function ValorizzaCaricoProduzione(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
                ByVal lRiga As Integer, ByVal strTipValSemPf As String, ByVal strDitta As String, ByVal bTerzista As Boolean, ByVal bVal As Boolean, ByVal nValuta As Integer, _
                ByVal lIITTMmlavceT As Integer, ByVal lIITTMmlavceU As Integer, ByVal lIIMmtransT As Integer, ByVal lIIMmtransU As Integer, ByRef strErr As String) As Boolean
        Dim strSQL As String = ""
        Dim rec As DataSet = Nothing

        Try

            '' inizializzo il valore di lavorazione
            strSQL = "UPDATE mmtrans SET mm_valore = 0, mm_valorev = 0 " & _
            "WHERE codditt = " & CStrSQL(strDitta) & "  AND instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
            " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga
            ' This reset is needed because every later statement uses mm_valore + x; without it
            ' each run would add onto the previous total.
            Execute(strSQL)

            If bTerzista Then
                ' Values each processing line from the price of the 'T' row it joins: price ×
                ' quantity / perqta, or price × colli when mm_umprz is 'S'. E.g. mm_prezzo 3,
                ' mm_quant 40 and mm_perqta 1 give 120; with 'S' and mm_colli 4 they give 12. For
                ' bTerzista rows the price is therefore an input, and it is left unchanged at the
                ' end.
                strSQL = "UPDATE mmlavce SET lce_valore = " & _
                        "CASE WHEN mm_umprz <> 'S' THEN ROUND((mm_prezzo * CAST(mm_quant AS money) / CAST(mm_perqta AS money)), " & TrovaNdec(0) & ") " & _
                        "ELSE ROUND((mm_prezzo * CAST(mm_colli AS money) / CAST(mm_perqta AS money)), " & TrovaNdec(0) & ") END"
                ' The currency value is computed only when bVal is set, rounded to the decimals of
                ' nValuta; otherwise it is stored as 0, so later sums add nothing in currency.
                If bVal Then
                    strSQL &= ", lce_valorev = " & _
                            "CASE WHEN mm_umprz <> 'S' THEN ROUND((mm_prezvalc * mm_quant / mm_perqta), " & TrovaNdec(nValuta) & ") " & _
                            "ELSE ROUND((mm_prezvalc * mm_colli / mm_perqta), " & TrovaNdec(nValuta) & ") END"
                Else
                    strSQL &= ", lce_valorev = 0"
                End If
                ' The join matches on company and row only; the WHERE clause then narrows mmtrans
                ' to the single 'T' row of this document and mmlavce to the lines of lRiga under
                ' lIITTMmlavceT.
                strSQL &= " FROM mmlavce " & _
                                "INNER JOIN mmtrans ON mmtrans.codditt = mmlavce.codditt AND mmtrans.mm_riga = mmlavce.lce_riga " & _
                                "WHERE mmlavce.codditt = " & CStrSQL(strDitta) & " AND mmtrans.codditt = " & CStrSQL(strDitta) & _
                                " AND mmtrans.instid = " & lIIMmtransT & " AND mmlavce.instid = " & lIITTMmlavceT & " AND mmlavce.lce_riga = " & lRiga & _
                                " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                                " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga
                Execute(strSQL)
            End If

            ' strTipValSemPf chooses which processing costs go into the 'T' row: '1' adds none,
            ' '2' adds lce_valore only when bTerzista is set, and ' ' or '4' add lce_valore plus
            ' lce_valmo whatever bTerzista is.
            Select Case strTipValSemPf

                Case "1" '' valorizzazione consuntiva
                ''      nessuna azione

                Case "2" '' valorizzazione a capocommessa
                    If bTerzista Then
                        ' When bVal is off, the query returns a literal 0 for valorev, so the same
                        ' UPDATE below works in both cases.
                        strSQL = "SELECT sum(lce_valore) as valore, " & NTSCStr(IIf(bVal, "sum(lce_valorev) as valorev", "0 as valorev ")) & _
                                " FROM mmlavce " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND mmlavce.instid = " & lIITTMmlavceT & " AND mmlavce.lce_riga = " & lRiga
                        rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LAVCENT")
                        ' Adds the summed processing value onto the zeroed 'T' row, rounded to a
                        ' fixed 2 decimals.
                        strSQL = "UPDATE mmtrans SET " & _
                                " mm_valore = round(mm_valore + " & CDblSQL(NTSCDec(rec.Tables("LAVCENT").Rows(0).Item("valore"))) & ", 2), " & _
                                " mm_valorev = round(mm_valorev + " & CDblSQL(NTSCDec(rec.Tables("LAVCENT").Rows(0).Item("valorev"))) & ", 2) " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                "  AND mmtrans.instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                                " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga
                        Execute(strSQL)
                    End If


                Case " ", "4" '' valorizzazione generica e 
                    ''      a capocommessa parziale per fase terziste 
                    strSQL = "SELECT sum(lce_valore + lce_valmo) as valore, " & NTSCStr(IIf(bVal, "sum(lce_valorev) as valorev", "0 as valorev ")) & _
                            " FROM mmlavce " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & " AND mmlavce.instid = " & lIITTMmlavceT & " AND mmlavce.lce_riga = " & lRiga
                    'potrei valorizzare anche i materiali dell'operazione ma inserendoli da 
                    'maga potrei inserirli una volta sola considerando la somma dei quantitativi per riga materiale
                    rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LAVCENT")
                    ' Here lce_valmo is included in the added value, while the currency figure
                    ' still sums only lce_valorev.
                    strSQL = "UPDATE mmtrans SET " & _
                            " mm_valore = round(mm_valore + " & CDblSQL(NTSCDec(rec.Tables("LAVCENT").Rows(0).Item("valore"))) & ", 2), " & _
                            " mm_valorev = round(mm_valorev + " & CDblSQL(NTSCDec(rec.Tables("LAVCENT").Rows(0).Item("valorev"))) & ", 2) " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            "  AND mmtrans.instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                            " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga
                    Execute(strSQL)

                Case Else
                    ' An unknown type only fills strErr; execution carries on with the material
                    ' step and the function still returns True, so callers have to look at strErr.
                    strErr = "Tipo di valorizzazione '|" & strTipValSemPf & "|' non gestito."

            End Select

            ' Gathers the value of the 'U' rows of the same document linked to this 'T' row
            ' through mm_prriga; e.g. two 'U' rows worth 50 and 30 add 80.
            strSQL = "SELECT sum(mm_valore) as valore, sum(mm_valorev) as valorev" & _
                    " FROM mmtrans " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & "  AND mmtrans.instid = " & lIIMmtransU & " AND mmtrans.mm_tipork = 'U' AND mmtrans.mm_anno = " & nAnno & _
                    " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_prriga = " & lRiga
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "MOVMAG")
            ' The UPDATE runs only when both sums convert to non-empty strings, so a missing value
            ' or currency total skips the addition entirely.
            If NTSCStr(rec.Tables("MOVMAG").Rows(0).Item("valore")) <> "" And NTSCStr(rec.Tables("MOVMAG").Rows(0).Item("valorev")) <> "" Then
                ' This addition rounds with the unit-price decimals of each currency, unlike the
                ' fixed 2 decimals of the processing step.
                strSQL = "UPDATE mmtrans SET mm_valore = round(mm_valore + " & CDblSQL(NTSCDec(rec.Tables("MOVMAG").Rows(0).Item("valore"))) & ", " & TrovaNdecSuPrzUn(0) & ")" & _
                        ", mm_valorev = round(mm_valorev + " & CDblSQL(NTSCDec(rec.Tables("MOVMAG").Rows(0).Item("valorev"))) & ", " & TrovaNdecSuPrzUn(nValuta) & ") " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        "  AND mmtrans.instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                        " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga
                Execute(strSQL)
            End If

            If Not bTerzista Then
                ' Unit price is value per quantity scaled by the price unit, e.g. 120 / 40 × 1 =
                ' 3. It is derived after the material values above are added, so it matches the
                ' whole value.
                strSQL = "UPDATE mmtrans SET " & _
                        "mm_prezzo = Round((mm_valore / mm_quant) * mm_perqta, 5), " & _
                        " mm_prezvalc = Round((mm_valorev / mm_quant) * mm_perqta, 5)" & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                "  AND mmtrans.instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga & _
                " AND mm_quant <> 0"
                ' The first pass keeps 5 decimals; the next statement rounds them to the
                ' configured unit-price decimals for each currency.
                Execute(strSQL)
                strSQL = "UPDATE mmtrans SET " & _
                        "mm_prezzo = Round(mm_prezzo, " & TrovaNdecSuPrzUn(0) & "), " & _
                        " mm_prezvalc = Round(mm_prezvalc, " & TrovaNdecSuPrzUn(nValuta) & ")" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        "  AND mmtrans.instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                        " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga & _
                        " AND mm_quant <> 0"
                Execute(strSQL)
                ' Rows with zero quantity are excluded from the divisions above and get a zero
                ' price here, so mm_quant = 0 never reaches a division.
                strSQL = "UPDATE mmtrans SET " & _
                        "mm_prezzo = 0, " & _
                        "mm_prezvalc = 0" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        "  AND mmtrans.instid = " & lIIMmtransT & " AND mmtrans.mm_tipork = 'T' AND mmtrans.mm_anno = " & nAnno & _
                        " AND mmtrans.mm_serie = " & CStrSQL(strSerie) & " AND mmtrans.mm_numdoc = " & lNumdoc & " AND mmtrans.mm_riga = " & lRiga & _
                        " AND mm_quant = 0"
                Execute(strSQL)
            End If

            ValorizzaCaricoProduzione = True

        Catch ex As Exception
            ' Any failure, including reading a row from an empty recordset, is rethrown as
            ' NTSException together with the SQL that was running.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' In the TTARTICO tables, ar_codvar1 holds the target mm_riga and ar_maxlotto holds the lot;
    ''' for 'U' rows, ar_scomin holds the quantity assigned to each lot. nIncremContatoreRiga is the
    ''' step between the numbers of newly inserted rows.
    ''' </summary>
    Public Overridable Function CompilaLotti(ByRef dsLottoT As DataSet, ByRef dsLottoU As DataSet, ByVal strDitta As String, ByVal nAnnoU As Integer, ByVal strSerieU As String, _
                                            ByVal lNumdocU As Integer, ByVal nIncremContatoreRiga As Integer) As Boolean
        Dim sSQL As String = ""
        Dim rec As New DataSet
        Dim i As Integer
        Dim nRiga As Integer = 0
        Dim strVari As String = ""

        Try

            'aggiornamento dati MMTRANS per le TERZISTE
            If Not dsLottoT Is Nothing Then
                ' Each 'T' row gets the lot of its matching TTARTICO row; if several TTARTICO rows
                ' target the same row, the last one processed wins.
                For i = 0 To dsLottoT.Tables("TTARTICO").Rows.Count - 1
                    With dsLottoT.Tables("TTARTICO").Rows(i)
                        sSQL = "UPDATE mmtrans SET mm_lotto = " & NTSCStr(NTSCInt(.Item("ar_maxlotto"))) & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND mm_tipork = 'T' AND mm_anno = " & nAnnoU & " AND mm_serie = " & CStrSQL(strSerieU) & " AND mm_numdoc = " & lNumdocU & _
                            " AND mm_riga = " & NTSCStr(NTSCInt(.Item("ar_codvar1")))
                        Execute(sSQL)
                    End With
                Next i
            End If

            'inserimento dei nuovi record di MMTRANS per le USCENTI
            If dsLottoU Is Nothing Then Return True

            ' Sorting by ar_codvar1 puts the lots of the same target row next to each other, which
            ' the group detection through strVari relies on.
            For Each dtr As DataRow In dsLottoU.Tables("TTARTICO").Select("", "ar_codvar1")
                With dtr
                    ' The first row of each group updates the existing 'U' row; later rows of the
                    ' same group fall to the Else branch and become new rows. strVari starts
                    ' empty, so the first row always takes this branch.
                    If strVari = "" Or strVari <> NTSCStr(.Item("ar_codvar1")) Then

                        sSQL = "UPDATE mmtrans SET mm_lotto = " & NTSCStr(NTSCInt(.Item("ar_maxlotto")))
                        ' With more than one lot for the row, the existing row keeps only its own
                        ' lot's quantity and its colli is cleared; the other lots' quantities go
                        ' to the rows inserted below.
                        If dsLottoU.Tables("TTARTICO").Select("ar_codvar1 = " & CStrSQL(.Item("ar_codvar1"))).Length > 1 Then
                            sSQL &= ", mm_colli = 0, mm_quant = " & CDblSQL(NTSCDec(.Item("ar_scomin")))
                        End If
                        sSQL &= " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND mm_tipork = 'U' AND mm_anno = " & nAnnoU & " AND mm_serie = " & CStrSQL(strSerieU) & " AND mm_numdoc = " & lNumdocU & _
                        " AND mm_riga = " & NTSCStr(NTSCInt(.Item("ar_codvar1")))
                        Execute(sSQL)

                        If dsLottoU.Tables("TTARTICO").Select("ar_codvar1 = " & CStrSQL(.Item("ar_codvar1"))).Length > 1 Then
                            ' Reads the highest row number in the whole 'U' document so that new
                            ' rows are numbered after it. It is re-read for each split group, so
                            ' rows already inserted for earlier groups are counted.
                            sSQL = "SELECT max(mm_riga) as riga FROM mmtrans " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND mm_tipork = 'U' AND mm_anno = " & nAnnoU & _
                                " AND mm_serie = " & CStrSQL(strSerieU) & " AND mm_numdoc = " & lNumdocU
                            rec = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
                            If rec.Tables("TMP").Rows.Count > 0 Then nRiga = NTSCInt(rec.Tables("TMP").Rows(0).Item("riga"))
                            rec.Tables.Clear()

                            sSQL = "SELECT * FROM mmtrans " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND mm_tipork = 'U' AND mm_anno = " & nAnnoU & _
                                " AND mm_serie = " & CStrSQL(strSerieU) & " AND mm_numdoc = " & lNumdocU & _
                                " AND mm_riga = " & NTSCStr(NTSCInt(.Item("ar_codvar1")))
                            ' This copy of the row just updated is the template from which every
                            ' further row of the group is made.
                            rec = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "MMTRANS")
                        End If
                    Else
                        ' Example: key 10 with lots of quantity 5, 3 and 2, highest row 30 and
                        ' step 10 leaves 5 on row 10 and adds rows 40 and 50 with 3 and 2.
                        nRiga += nIncremContatoreRiga
                        rec.Tables("MMTRANS").Rows(0).Item("mm_riga") = nRiga
                        rec.Tables("MMTRANS").Rows(0).Item("mm_colli") = 0
                        rec.Tables("MMTRANS").Rows(0).Item("mm_quant") = NTSCDec(.Item("ar_scomin"))
                        rec.Tables("MMTRANS").Rows(0).Item("mm_lotto") = NTSCStr(.Item("ar_maxlotto"))
                        rec.Tables("MMTRANS").Rows(0).Item("mm_salcon") = "C"
                        ' SetAdded is accepted only on an Unchanged row, so the edits are accepted
                        ' first and the row is then marked Added, making ScriviTabellaSemplice
                        ' insert it as a new record. The same DataRow is reused for each further
                        ' lot of the group.
                        rec.Tables("MMTRANS").AcceptChanges()
                        rec.Tables("MMTRANS").Rows(0).SetAdded()
                        ScriviTabellaSemplice(strDitta, "MMTRANS", rec.Tables("MMTRANS"), "N", "", "")
                    End If
                    strVari = NTSCStr(.Item("ar_codvar1"))
                End With
            Next

            CompilaLotti = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Sums lce_qtascart over all lavcent rows of the order phase identified by the lce_or* fields
    ''' of dtrT, and returns 0 when the query yields no row.
    ''' </summary>
    Public Overridable Function GetScartoLavcent(ByVal strDitta As String, ByVal dtrT As DataRow) As Decimal
        Dim strSql As String = ""
        Dim rec As New DataTable
        GetScartoLavcent = 0

        Try
            strSql = "SELECT sum(lce_qtascart) as SCARTO " & _
                                    " FROM lavcent WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND lavcent.lce_ortipo = " & CStrSQL(dtrT.Item("lce_ortipo").ToString) & _
                                    " AND lavcent.lce_oranno = " & NTSCStr(NTSCInt(dtrT.Item("lce_oranno"))) & _
                                    " AND lavcent.lce_orserie = " & CStrSQL(dtrT.Item("lce_orserie").ToString) & _
                                    " AND lavcent.lce_ornum = " & NTSCStr(NTSCInt(dtrT.Item("lce_ornum"))) & _
                                    " AND lavcent.lce_orfase = " & NTSCStr(NTSCInt(dtrT.Item("lce_orfase")))

            rec = OpenRecordset(strSql)
            If rec.Rows.Count > 0 Then
                GetScartoLavcent = NTSCDec(rec.Rows(0).Item("SCARTO"))
            Else
                GetScartoLavcent = 0
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError))
        Finally
            ' Clears whichever table rec holds at that point, whether the query succeeded or
            ' failed.
            rec.Clear()
        End Try
    End Function


End Class
