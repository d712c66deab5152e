Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Each function is Overridable, so a derived class can replace a single statement and keep the
''' rest; results come back only through ByRef DataTable or DataSet arguments, never through the
''' Boolean.
''' </summary>
Public Class CLDMGETTE
    Inherits CLD__BASE

    ''' <summary>
    ''' Reads the account (tm_conto) and the document date of the one header that matches company,
    ''' type, year, series and number. If no header matches, the table comes back with zero rows;
    ''' this method does not check for that.
    ''' </summary>
    Public Overridable Function LeggiDatiMagaz(strDitta As String, strDoc As String,
                                          lAnno As Integer, strSerie As String,
                                          lNumDoc As Integer, ByRef dttTmp As DataTable) As Boolean

        ' Declared before Try so the Catch can pass whatever statement text has been built so far
        ' to GestError.
        Dim strSQL As String = ""
        Dim strTestata As String = ""
        Try

            'Leggo i dati dalla tabella TESTPRB o TESTMAG
            If strDoc = "W" Then 'Gestione resi in lavorazione
                ' Type "W" headers are read from testprb and every other type from testmag. Both
                ' tables use the same tm_ column names, so only the table name changes between the
                ' two cases.
                strTestata = "testprb"
            Else
                strTestata = "testmag"
            End If

            strSQL = "SELECT tm_conto, tm_datdoc" _
                   & " FROM " & strTestata _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND tm_tipork = " & CStrSQL(strDoc) _
                   & " AND tm_anno = " & lAnno _
                   & " AND tm_serie = " & CStrSQL(strSerie) _
                   & " AND tm_numdoc = " & lNumDoc
            ' The ByRef dttTmp is replaced by the table OpenRecordset returns, so any table the
            ' caller passed in is not filled but swapped for the new one.
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            ' Every method in the class ends this way: the statement text goes into the exception,
            ' nothing is retried, and the Boolean result is never False.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' The same lookup for orders, reading account and date from testord and matching on td_numord.
    ''' There is no "W" branch here, so every type, "W" included, reads testord.
    ''' </summary>
    Public Overridable Function LeggiDatiOrdini(strDitta As String, strDoc As String,
                                          lAnno As Integer, strSerie As String,
                                          lNumDoc As Integer, ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""
        Try
            'Leggo il cliente e la data dalla tabella TESTORD
            strSQL = "SELECT td_conto, td_datord" _
                   & " FROM testord" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND td_tipork = " & CStrSQL(strDoc) _
                   & " AND td_anno = " & lAnno _
                   & " AND td_serie = " & CStrSQL(strSerie) _
                   & " AND td_numord = " & lNumDoc
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns article rows that share the alias Codart. With bBD_DaCodarfo the row comes from
    ''' codarfo, matched on both strArtico (caf_codarfo) and strArticoli (caf_codart), with
    ''' caf_desnote returned as Barcode. Otherwise the company's artico rows are returned with
    ''' CodTagl, UMP, UMS and UMC, the unit columns that SelezionaBarcodeTCO reads when strUmBC is
    ''' P, S or C.
    ''' </summary>
    Public Overridable Function SelezionaArtico(strDitta As String, bBD_DaCodarfo As Boolean, _
                                                strArtico As String, strArticoli As String, _
                                                strWhereArtico As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            'Lettura del codice articolo
            If bBD_DaCodarfo Then
                'Articoli da codice articolo fornitore
                strSQL = "SELECT caf_codarfo AS Codart, caf_desnote AS Barcode, caf_codart" _
                       & " FROM codarfo" _
                       & " WHERE codditt = " & CStrSQL(strDitta) _
                       & " AND caf_codarfo = " & CStrSQL(strArtico) _
                       & " AND caf_codart = " & CStrSQL(strArticoli)
            Else
                'Articoli da ricerca avanzata
                strSQL = "SELECT ar_codart AS Codart, ar_codtagl AS CodTagl, ar_unmis AS UMP, ar_unmis2 AS UMS, ar_confez2 AS UMC " & _
                         "  FROM artico " & _
                         " WHERE artico.codditt = " & CStrSQL(strDitta)
                ' The base SELECT already ends with the company condition. strSQL is passed to
                ' TraduciWhere together with the search filter text before it runs.
                TraduciWhere(strWhereArtico, strSQL)
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns the articles of list lLista, one row for each distinct pair of article and
    ''' lsa_tctaglia; for example, a list that holds article A with two tctaglia values gives two
    ''' rows for A. The inner join drops list rows whose article has no artico row. Min() over the
    ''' artico columns is there only to satisfy GROUP BY, because each group joins a single article.
    ''' </summary>
    Public Overridable Function SelezionaLista(strDitta As String, lLista As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            'Lettura della lista
            strSQL = "SELECT lsa_codart AS Codart, lsa_tctaglia, Min(ar_codtagl) AS CodTagl, Min(ar_unmis) AS UMP, Min(ar_unmis2) AS UMS, Min(ar_confez2) AS UMC " & _
                      " FROM listsar INNER JOIN artico ON listsar.codditt = artico.codditt AND listsar.lsa_codart = artico.ar_codart " & _
                      "WHERE listsar.codditt = " & CStrSQL(strDitta) & " AND listsar.lsa_codlsar = " & lLista & _
                      " GROUP BY lsa_codart, lsa_tctaglia"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    Public Overridable Function SelezionaMagazzino(strDitta As String, strTipodoc As String, _
                                                   lDaclie As Integer, lAclie As Integer, _
                                                   dtDadata As Date, dtAdata As Date, _
                                                   lDaanno As Integer, lAanno As Integer, _
                                                   strDaserie As String, strAserie As String, _
                                                   lDanumero As Integer, lAnumero As Integer, _
                                                   lDariga As Integer, lAriga As Integer, _
                                                   bDocMagazz As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strDocT As String = ""
        Dim strDocR As String = ""

        Try

            If bDocMagazz Then
                ' Type "W" reads the testprb/movprb pair and every other type reads
                ' testmag/movmag; header and line table always change together.
                If strTipodoc = "W" Then 'Resi in lavorazione
                    strDocT = "testprb"
                    strDocR = "movprb"
                Else
                    strDocT = "testmag"
                    strDocR = "movmag"
                End If
                ' Min(tm_datdoc) and the Min() over artico columns return the single value each
                ' group holds, since a group is one document and one article. The aggregate is
                ' needed only because those columns are not in GROUP BY.
                strSQL = "SELECT mm_codart AS Codart, Min(tm_datdoc) AS Dtdoc, Min(ar_qtacon2) As Qtacon2, Min(ar_unmis) As UMP " & _
                         "FROM " & strDocT & " INNER JOIN " & strDocR & " ON " & strDocT & ".codditt = " & strDocR & ".codditt AND " & strDocT & ".tm_tipork = " & strDocR & ".mm_tipork AND " & strDocT & ".tm_anno = " & strDocR & ".mm_anno AND " & strDocT & ".tm_serie = " & strDocR & ".mm_serie AND " & strDocT & ".tm_numdoc = " & strDocR & ".mm_numdoc " & _
                         "INNER JOIN artico ON " & strDocR & ".codditt = artico.codditt AND " & strDocR & ".mm_codart = artico.ar_codart " & _
                         "WHERE " & strDocR & ".codditt = " & CStrSQL(strDitta) & " AND mm_tipork = " & CStrSQL(strTipodoc) & " AND tm_conto >= " & lDaclie & _
                         " AND tm_conto <= " & lAclie & " AND tm_datdoc >= " & CDataSQL(dtDadata) & " AND tm_datdoc <= " & CDataSQL(dtAdata) & _
                         " AND mm_anno >= " & lDaanno & " AND mm_anno <= " & lAanno & " AND mm_serie >= " & CStrSQL(strDaserie) & " AND mm_serie <= " & CStrSQL(strAserie) & _
                         " AND mm_numdoc >= " & lDanumero & " AND mm_numdoc <= " & lAnumero & " AND mm_riga >= " & lDariga & " AND mm_riga <= " & lAriga & _
                         " AND ar_stainv = " & CStrSQL("S") & _
                         " GROUP BY mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_codart"
            Else
                ' The order branch has the same shape, using td_ and mo_ columns, with mo_numord
                ' in place of mm_numdoc and td_datord as the date that the date range and Dtdoc
                ' use.
                strSQL = "SELECT mo_codart AS Codart, Min(td_datord) AS Dtdoc, Min(ar_qtacon2) As Qtacon2, Min(ar_unmis) As UMP " & _
                         "FROM testord INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_serie = movord.mo_serie AND testord.td_anno = movord.mo_anno AND testord.td_numord = movord.mo_numord INNER JOIN artico ON movord.codditt = artico.codditt AND artico.ar_codart = movord.mo_codart " & _
                         "WHERE movord.codditt = " & CStrSQL(strDitta) & " AND mo_tipork = " & CStrSQL(strTipodoc) & " AND td_conto >= " & lDaclie & _
                         " AND td_conto <= " & lAclie & " AND td_datord >= " & CDataSQL(dtDadata) & " AND td_datord <= " & CDataSQL(dtAdata) & _
                         " AND mo_anno >= " & lDaanno & " AND mo_anno <= " & lAanno & " AND mo_serie >= " & CStrSQL(strDaserie) & " AND mo_serie <= " & CStrSQL(strAserie) & _
                         " AND mo_numord >= " & lDanumero & " AND mo_numord <= " & lAnumero & " AND mo_riga >= " & lDariga & " AND mo_riga <= " & lAriga & _
                         " AND ar_stainv = " & CStrSQL("S") & _
                         " GROUP BY mo_tipork, mo_anno, mo_serie, mo_numord, mo_codart"
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns one row for each matching document or order line, using the same ranges as
    ''' SelezionaMagazzino but with no grouping and no ar_stainv condition. The aliases it sets
    ''' (Tipork, Anno, Serie, Numero, Riga, Dtdoc, Conto, UmQuant, UmColli) are the names that
    ''' SelectMovJoin, ScriviEtichette, InsertTlbTT, InsertAggancioMovmag and SelezionaBarcodeTCO
    ''' read from row i. DataTable column lookup ignores case, so RIGA finds Riga.
    ''' </summary>
    Public Overridable Function SelezionaDaDocMaga(strDitta As String, strTipodoc As String, _
                                                   lDaclie As Integer, lAclie As Integer, _
                                                   dtDadata As Date, dtAdata As Date, _
                                                   lDaanno As Integer, lAanno As Integer, _
                                                   strDaserie As String, strAserie As String, _
                                                   lDanumero As Integer, lAnumero As Integer, _
                                                   lDariga As Integer, lAriga As Integer, _
                                                   bDocMagazz As Boolean, bColli As Boolean, _
                                                   ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strDocT As String = ""
        Dim strDocR As String = ""

        Try

            If bDocMagazz Then
                If strTipodoc = "W" Then 'Resi in lavorazione
                    strDocT = "testprb"
                    strDocR = "movprb"
                Else
                    strDocT = "testmag"
                    strDocR = "movmag"
                End If
                ' bColli chooses mm_colli or mm_quant as the single Quant column, so callers read
                ' Quant either way. UmColli and UmQuant both come back, and SelezionaBarcodeTCO
                ' chooses between them with the same bColli flag.
                strSQL = "SELECT mm_codart AS Codart, " & NTSCStr(IIf(bColli, "mm_colli", "mm_quant")) & " AS Quant, ar_codtagl AS CodTagl, mm_tipork AS Tipork, mm_anno AS Anno, mm_serie AS Serie, mm_numdoc AS Numero, mm_riga AS Riga, tm_datdoc AS Dtdoc, tm_conto AS Conto, ar_qtacon2 As Qtacon2, mm_ump AS UmQuant, mm_unmis AS UmColli, ar_misura1 As Misura1 " & _
                         " FROM " & strDocT & " INNER JOIN (artico INNER JOIN " & strDocR & " ON (" & strDocR & ".codditt = artico.codditt) AND (artico.ar_codart = mm_codart)) ON " & _
                         "(" & strDocT & ".codditt = " & strDocR & ".codditt) AND (tm_tipork = mm_tipork) AND (tm_serie = mm_serie) AND (tm_anno = mm_anno) AND (tm_numdoc = mm_numdoc)" & _
                         " WHERE " & strDocR & ".codditt = " & CStrSQL(strDitta) & " AND mm_tipork = " & CStrSQL(strTipodoc) & " AND tm_conto >= " & lDaclie & " AND tm_conto <= " & lAclie & " AND tm_datdoc >= " & CDataSQL(dtDadata) & " AND tm_datdoc <= " & CDataSQL(dtAdata) & " AND mm_anno >= " & lDaanno & " AND mm_anno <= " & lAanno & " AND mm_serie >= " & CStrSQL(strDaserie) & " AND mm_serie <= " & CStrSQL(strAserie) & " AND mm_numdoc >= " & lDanumero & " AND mm_numdoc <= " & lAnumero & " AND mm_riga >= " & lDariga & " AND mm_riga <= " & lAriga
            Else
                ' The order version of the same select, with mo_colli or mo_quant as Quant and the
                ' td_ header columns aliased to the same names, so later methods read both sources
                ' alike.
                strSQL = "SELECT mo_codart AS Codart, " & NTSCStr(IIf(bColli, "mo_colli", "mo_quant")) & " AS Quant, ar_codtagl AS CodTagl, mo_tipork AS Tipork, mo_anno AS Anno, mo_serie AS Serie, mo_numord AS Numero, mo_riga AS Riga, td_datord AS Dtdoc, td_conto AS Conto, ar_qtacon2 As Qtacon2, mo_ump AS UmQuant, mo_unmis AS UmColli, ar_misura1 As Misura1 " & _
                         " FROM testord INNER JOIN (artico INNER JOIN movord " & _
                         " ON (movord.codditt = artico.codditt) AND (artico.ar_codart = movord.mo_codart)) ON (testord.codditt = movord.codditt) AND (testord.td_tipork = movord.mo_tipork) AND (testord.td_serie = movord.mo_serie) AND (testord.td_anno = movord.mo_anno) AND (testord.td_numord = movord.mo_numord)" & _
                         " WHERE movord.codditt = " & CStrSQL(strDitta) & " AND mo_tipork = " & CStrSQL(strTipodoc) & " AND td_conto >= " & lDaclie & " AND td_conto <= " & lAclie & " AND td_datord >= " & CDataSQL(dtDadata) & " AND td_datord <= " & CDataSQL(dtAdata) & " AND mo_anno >= " & lDaanno & " AND mo_anno <= " & lAanno & " AND mo_serie >= " & CStrSQL(strDaserie) & " AND mo_serie <= " & CStrSQL(strAserie) & " AND mo_numord >= " & lDanumero & " AND mo_numord <= " & lAnumero & " AND mo_riga >= " & lDariga & " AND mo_riga <= " & lAriga
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns every barcode row of one article for the company. When bTipobc is True the rows are
    ''' also limited to type strTipoBc; when it is False, strTipoBc is ignored.
    ''' </summary>
    Public Overridable Function SelectBarcode(strDitta As String, bTipobc As Boolean, _
                                              strTipoBc As String, strCodart As String, _
                                              ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            'Lettura dei barcode dell'articolo
            strSQL = "SELECT * FROM barcode" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND bc_codart = " & CStrSQL(strCodart) & " " & NTSCStr(IIf(bTipobc, " AND bc_tipo = " & CStrSQL(strTipoBc), ""))
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads every TTSTMATR row stored for one article under instance id lIIstMatr, with all
    ''' columns.
    ''' </summary>
    Public Overridable Function SelectTTstmatr(strDitta As String, lIIstMatr As Integer, strCodart As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM ttstmatr" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tt_codart = " & CStrSQL(strCodart) & _
                            " AND instid = " & lIIstMatr
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads ar_gesfasi, ar_ultfase and ar_unmis for article code strCodartList. The WHERE has no
    ''' company condition, so if several companies hold the same code, one row comes back for each.
    ''' </summary>
    Public Overridable Function SelectFasi(strCodartList As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT ar_gesfasi, ar_ultfase, ar_unmis" &
                     " FROM artico" &
                     " WHERE ar_codart = " & CStrSQL(strCodartList)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stores one code as a TTSTMATR row under the instance id. tt_matric gets strBarcode, tt_quant
    ''' starts at 0, the quantity dBarqta goes to tt_qtacar and the unit strBarUM to tt_riferim.
    ''' tt_quant is the column ScriviTabellaTTstMatr later writes back.
    ''' </summary>
    Public Overridable Function InsertBarcodeTTstmatr(strDitta As String, lIIstMatr As Integer, strCodart As String,
                              strBarcode As String, dBarqta As Decimal, strBarUM As String) As Boolean

        Dim strSQL As String = ""
        Try

            strSQL = "INSERT INTO ttstmatr (codditt, tt_codart, instid, tt_matric, tt_quant, tt_qtacar, tt_riferim" & _
                     " ) " & _
                 " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strCodart) & ", " & CStr(lIIstMatr) & _
                           ", " & CStrSQL(strBarcode) & ", 0, " & CDblSQL(dBarqta) & ", " & CStrSQL(strBarUM) & ")"
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns article, tt_matric and tt_quant of the TTSTMATR rows for one article and instance id
    ''' lIIstMatrTmp; tt_matric holds the code that the insert methods wrote.
    ''' </summary>
    Public Overridable Function SelectEtichetteStp(strDitta As String, strCodart As String, _
                                             lIIstMatrTmp As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tt_codart, tt_matric, tt_quant" & _
                           " FROM ttstmatr " & _
                     " WHERE codditt =" & CStrSQL(strDitta) & _
                         " AND tt_codart = " & CStrSQL(strCodart) & _
                         " AND instid = " & lIIstMatrTmp
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes one label row tied to line i of dttOut, which is only read here and must carry the
    ''' SelezionaDaDocMaga aliases. TTSTMATR under lIIstMatr is used only when bUsaTtstmatr is True
    ''' and strOrigine is "M"; every other combination writes TTSTMATS under InstMats.
    ''' </summary>
    Public Overridable Function InsertAggancioMovmag(strDitta As String, lIIstMatr As Integer, InstMats As Integer, _
                                                     lCounter As Integer, i As Integer, strCodart As String, dPrezzo As Decimal, dPrezval As Decimal, _
                                                     strCode As String, strOrigine As String, bUsaTtstmatr As Boolean, _
                                                     dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            If bUsaTtstmatr And strOrigine = "M" Then ' Movimenti di magazzino o di produzione
                ' Mapping: lCounter goes to tt_magaz, strCode to tt_matric, the document date to
                ' tt_aammgg, dPrezzo to tt_prezzo and dPrezval to tt_valore. tt_causale, tt_quant,
                ' tt_carscar, tt_qtacar and tt_valcar are 0 and tt_riferim is NULL. The twenty
                ' columns and twenty values must stay aligned if one is added.
                strSQL = "INSERT INTO TTSTMATR" & _
                      " (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_aammgg, tt_causale, tt_conto," & _
                      " tt_riferim, tt_tipork, tt_anno, tt_serie, tt_numdoc, tt_riga, tt_quant, tt_prezzo," & _
                      " tt_valore, tt_carscar, tt_qtacar, tt_valcar)" & _
                      " VALUES (" & CStrSQL(strDitta) & ", " & lIIstMatr & ", " & CStrSQL(strCodart) & ", " & _
                          lCounter & ", " & CStrSQL(strCode) & ", " & CDataSQL(NTSCStr(dttOut.Rows(i).Item("DtDoc"))) & _
                          ", 0, " & NTSCInt(dttOut.Rows(i).Item("Conto")) & ", NULL, " & CStrSQL(dttOut.Rows(i).Item("Tipork")) & _
                          ", " & NTSCInt(dttOut.Rows(i).Item("Anno")) & ", " & CStrSQL(dttOut.Rows(i).Item("Serie")) & ", " & _
                      NTSCInt(dttOut.Rows(i).Item("Numero")) & ", " & NTSCInt(dttOut.Rows(i).Item("RIGA")) & ", 0, " & _
                      CDblSQL(dPrezzo) & ", " & CDblSQL(dPrezval) & ", 0, 0, 0)"
            Else
                ' TTSTMATS has no document key. Here dPrezzo goes to tt_valore and dPrezval to
                ' tt_valcar, the pair of columns that DatiTermica reads back.
                strSQL = "INSERT INTO TTSTMATS" & _
                         " (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_valore, tt_valcar)" & _
                         " VALUES (" & CStrSQL(strDitta) & ", " & InstMats & ", " & CStrSQL(strCodart) & ", " & _
                             lCounter & ", " & CStrSQL(strCode) & ", " & CDblSQL(dPrezzo) & ", " & _
                             CDblSQL(dPrezval) & ")"
            End If
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Deletes every TTSTMATR row of the article under instance lIIstMatrTmp. If no row matches,
    ''' the statement simply affects nothing.
    ''' </summary>
    Public Overridable Function DeleteTTstmatr(strDitta As String, lIIstMatrTmp As Integer, strCodart As String, i As Integer, dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM ttstmatr " & _
                     " WHERE codditt =" & CStrSQL(strDitta) & _
                     " AND tt_codart = " & CStrSQL(strCodart) & _
                     " AND instid = " & lIIstMatrTmp
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' The same query as SelectBarcode with the arguments in a different order; the rows come back
    ''' in dttTmp2.
    ''' </summary>
    Public Overridable Function SelectBarcodeStp(strDitta As String, _
                                       strCodart As String, strTipoBc As String, _
                                       bTipobc As Boolean, ByRef dttTmp2 As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            'Lettura dei barcode dell'articolo
            strSQL = "SELECT * FROM barcode" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND bc_codart = " & CStrSQL(strCodart) & " " & _
                     NTSCStr(IIf(bTipobc, " AND bc_tipo = " & CStrSQL(strTipoBc) & "", ""))
            dttTmp2 = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads lsa_note for one article in list lLista. The result has zero rows when the article is
    ''' not in the list and one row for each matching list entry otherwise.
    ''' </summary>
    Public Overridable Function NumeroEtichette(strDitta As String, strCodart As String, lLista As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            'Note aggiuntive della lista
            strSQL = "SELECT lsa_note " & _
                     "FROM listsar " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND lsa_codlsar = " & CStr(NTSCInt(lLista)) & " AND lsa_codart = " & CStrSQL(strCodart)
            dttTmp = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' The same statement as SelectFasi, also without a company condition, with the rows returned
    ''' in dttTmp.
    ''' </summary>
    Public Overridable Function DeterminaFasi(strCodartList As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT ar_gesfasi, ar_ultfase, ar_unmis" &
                     " FROM artico" &
                     " WHERE ar_codart = " & CStrSQL(strCodartList)
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' For the line at row i of dttIn, returns its 24 quantity columns as Quant01 to Quant24
    ''' together with every tabtagl column of the article's ar_codtagl. bDocMagazz chooses the order
    ''' tables (movord/movordtc) or the document tables (movmag or movprb joined to movmagtc).
    ''' </summary>
    Public Overridable Function SelectMovJoin(strDitta As String, bDocMagazz As Boolean, dttIn As DataTable, _
                                              i As Integer, ByRef dttOut As DataTable) As Boolean
        Dim lCampo As Integer
        Dim strDocR As String = ""
        Dim strSQL As String = ""

        Try
            If Not bDocMagazz Then
                'Legge i componenti JOIN di un ordine
                strSQL = "SELECT"
                ' Right("0" & n, 2) gives a two-digit suffix: 7 becomes "07", and 12 becomes "012"
                ' cut to "12", so the columns run from mo_quant01 to mo_quant24, and each is
                ' followed by a comma before tabtagl.*.
                For lCampo = 1 To 24
                    strSQL = strSQL & " mo_quant" & Right("0" & CStr(lCampo), 2) & " As Quant" & _
                                      Right("0" & CStr(lCampo), 2) & ","
                Next
                ' The inner joins keep the line only when it has a movordtc row, an artico row and
                ' a tabtagl row for ar_codtagl; if any of these is missing, the result is empty.
                strSQL = strSQL & " tabtagl.* FROM ((movord INNER JOIN movordtc " & _
                                  "ON movord.codditt = movordtc.codditt AND movord.mo_tipork = movordtc.mo_tipork " & _
                                  "AND movord.mo_anno = movordtc.mo_anno AND movord.mo_serie = movordtc.mo_serie AND " & _
                                      "movord.mo_numord = movordtc.mo_numord AND movord.mo_riga = movordtc.mo_riga) " & _
                                      "INNER JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = " & _
                                      "movord.mo_codart) INNER JOIN tabtagl ON tabtagl.codditt = artico.codditt AND " & _
                                      "tabtagl.tb_codtagl = artico.ar_codtagl WHERE movord.codditt = " & CStrSQL(strDitta) & _
                                      " AND movord.mo_tipork = " & CStrSQL(dttIn.Rows(i).Item("Tipork")) & _
                                      " AND movord.mo_anno = " & NTSCInt(dttIn.Rows(i).Item("Anno")) & _
                                      " AND movord.mo_serie = " & CStrSQL(dttIn.Rows(i).Item("Serie")) & _
                                      " AND movord.mo_numord = " & NTSCInt(dttIn.Rows(i).Item("Numero")) & _
                                      " AND movord.mo_riga = " & NTSCInt(dttIn.Rows(i).Item("RIGA")) & _
                                      " AND ("
                ' Adds the sum test: fields 1 to 23 are followed by " +" and field 24 closes with
                ' ") <> 0", which gives AND ( mo_quant01 + ... + mo_quant24) <> 0. A line whose 24
                ' quantities add up to zero returns no row.
                For lCampo = 1 To 24
                    strSQL = strSQL & " mo_quant" & Right("0" & CStr(lCampo), 2) & _
                             NTSCStr(IIf(lCampo <> 24, " +", ") <> 0"))
                Next
            Else
                'Legge i componenti JOIN di un documento
                If NTSCStr(dttIn.Rows(i).Item("Tipork")) = "W" Then 'Resi in lavorazione
                    ' Type "W" lines are read from movprb and every other type from movmag; in
                    ' both cases the quantity side is joined to movmagtc.
                    strDocR = " movprb "
                Else
                    strDocR = " movmag "
                End If
                strSQL = "SELECT"
                For lCampo = 1 To 24
                    strSQL = strSQL & " mm_quant" & Right("0" & CStr(lCampo), 2) & " As Quant" & _
                             Right("0" & CStr(lCampo), 2) & ","
                Next
                ' Same join chain as the order branch, matched on mm_numdoc. The line key is read
                ' from dttIn row i, so that row must carry Tipork, Anno, Serie, Numero and Riga.
                strSQL = strSQL & " tabtagl.* FROM ((" & strDocR & " INNER JOIN movmagtc " & _
                                  "ON " & strDocR & ".codditt = movmagtc.codditt AND " & strDocR & ".mm_tipork = movmagtc.mm_tipork " & _
                                  "AND " & strDocR & ".mm_anno = movmagtc.mm_anno AND " & strDocR & ".mm_serie = movmagtc.mm_serie AND " & _
                                      strDocR & ".mm_numdoc = movmagtc.mm_numdoc AND " & strDocR & ".mm_riga = movmagtc.mm_riga) " & _
                                      "INNER JOIN artico ON artico.codditt = " & strDocR & ".codditt AND artico.ar_codart = " & _
                                      strDocR & ".mm_codart) INNER JOIN tabtagl ON tabtagl.codditt = artico.codditt AND " & _
                                      "tabtagl.tb_codtagl = artico.ar_codtagl WHERE " & strDocR & ".codditt = " & CStrSQL(strDitta) & _
                                      " AND " & strDocR & ".mm_tipork = " & CStrSQL(dttIn.Rows(i).Item("Tipork")) & _
                                      " AND " & strDocR & ".mm_anno = " & NTSCInt(dttIn.Rows(i).Item("Anno")) & _
                                      " AND " & strDocR & ".mm_serie = " & CStrSQL(dttIn.Rows(i).Item("Serie")) & _
                                      " AND " & strDocR & ".mm_numdoc = " & NTSCInt(dttIn.Rows(i).Item("Numero")) & _
                                      " AND " & strDocR & ".mm_riga = " & NTSCInt(dttIn.Rows(i).Item("RIGA")) & _
                                      " AND ("
                ' Same sum test on mm_quant01 to mm_quant24, so a document line whose quantities
                ' add up to zero returns no row.
                For lCampo = 1 To 24
                    strSQL = strSQL & " mm_quant" & Right("0" & CStr(lCampo), 2) & _
                             NTSCStr(IIf(lCampo <> 24, " +", ") <> 0"))
                Next
            End If
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the barcodes of one article for bc_tagl = strDest and unit strUM, limited to type
    ''' strTipoBc only when bTipobc is True. ORDER BY bc_datins DESC puts the most recently inserted
    ''' first, with bc_code breaking ties, so row 0 is the newest.
    ''' </summary>
    Public Overridable Function BarcodeTaglia(strDitta As String, strCodart As String, strTipoBc As String, _
                                              strUM As String, strDest As String, bTipobc As Boolean, _
                                              ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT bc_code FROM barcode WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND bc_codart = " & CStrSQL(strCodart) & _
                             " AND bc_tagl = " & CStrSQL(strDest) & " " & _
                             NTSCStr(IIf(bTipobc, " AND bc_tipo = " & CStrSQL(strTipoBc), "")) & _
                             " AND bc_unmis = " & CStrSQL(strUM) & _
                     "  ORDER BY bc_datins DESC, bc_code"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes one label row for line i of dttIn and entry j of the first row of dttTmp. The tb_dest
    ''' column name is built from j, for example j = 3 reads tb_dest03, which matches the tabtagl.*
    ''' columns that SelectMovJoin returns.
    ''' </summary>
    Public Overridable Function ScriviEtichette(strDitta As String, dttIn As DataTable, dttTmp As DataTable, bUsaTtstMatr As Boolean, _
                                              strCodart As String, lCounter As Integer, strCode As String, dPrezzo As Decimal, _
                                              dPrezval As Decimal, lIIstMatr As Integer, lInstmats As Integer, i As Integer, j As Integer) As Boolean
        Dim strSQL As String = ""
        Try

            If bUsaTtstMatr Then
                ' Like the TTSTMATR insert in InsertAggancioMovmag, but with no strOrigine check,
                ' with tt_riferim holding the tb_dest value instead of NULL, and with tt_fase
                ' added. The four trailing zeros fill tt_carscar, tt_qtacar, tt_valcar and
                ' tt_fase.
                strSQL = "INSERT INTO TTSTMATR" & _
                      " (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_aammgg, tt_causale, tt_conto," & _
                      " tt_riferim, tt_tipork, tt_anno, tt_serie, tt_numdoc, tt_riga, tt_quant, tt_prezzo," & _
                      " tt_valore, tt_carscar, tt_qtacar, tt_valcar, tt_fase)" & _
                      " VALUES (" & CStrSQL(strDitta) & ", " & lIIstMatr & ", " & CStrSQL(strCodart) & ", " & _
                          lCounter & ", " & CStrSQL(strCode) & ", " & CDataSQL(NTSCDate(dttIn.Rows(i).Item("DtDoc"))) & _
                          ", 0, " & NTSCInt(dttIn.Rows(i).Item("Conto")) & ", " & CStrSQL(dttTmp.Rows(0).Item("tb_dest" & Right("0" & CStr(j), 2))) & _
                          ", " & CStrSQL(dttIn.Rows(i).Item("Tipork")) & _
                          ", " & NTSCInt(dttIn.Rows(i).Item("Anno")) & ", " & CStrSQL(dttIn.Rows(i).Item("Serie")) & ", " & _
                      NTSCInt(dttIn.Rows(i).Item("Numero")) & ", " & NTSCInt(dttIn.Rows(i).Item("RIGA")) & ", 0, " & _
                      CDblSQL(dPrezzo) & ", " & CDblSQL(dPrezval) & ", 0, 0, 0, 0)"
            Else
                ' In the TTSTMATS version the tb_dest value goes to tt_destagl, dPrezzo to
                ' tt_valore and dPrezval to tt_valcar, with tt_quant, tt_qtacar and tt_fase set to
                ' 0.
                strSQL = "INSERT INTO TTSTMATS" & _
                             " (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_quant, tt_valore, tt_qtacar, tt_valcar, tt_fase, tt_destagl)" & _
                             " VALUES (" & CStrSQL(strDitta) & ", " & lInstmats & ", " & CStrSQL(strCodart) & ", " & _
                                 lCounter & ", " & CStrSQL(strCode) & ", 0, " & CDblSQL(dPrezzo) & ", " & _
                                  "0, " & CDblSQL(dPrezval) & ", 0, " & CStrSQL(dttTmp.Rows(0).Item("tb_dest" & Right("0" & CStr(j), 2))) & ")"
            End If
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Entry point for the barcode lookup. It first offers the call to a custom implementation
    ''' through CheckInvokeCustomFunction; if none handles it, it runs the overload below with bDaTc
    ''' = False.
    ''' </summary>
    Public Overridable Function SelezionaBarcodeTCO(strDitta As String, dttIn As DataTable, i As Integer, _
                                              strCodart As String, bTipobc As Boolean, _
                                              strOrigine As String, bArticoloTeC As Boolean, _
                                              strTipoBC As String, bColli As Boolean, bModTCO As Boolean, _
                                              strTaglia As String, strUmBC As String, _
                                              ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            Dim oResult As Object = Nothing
            ' The arguments go into the list in declaration order, which puts dttOut at index 12;
            ' the order must match the parameter list that the custom call receives.
            Dim oParams As New ArrayList(New Object() {strDitta, dttIn, i, strCodart, _
                                              bTipobc, strOrigine, bArticoloTeC, _
                                              strTipoBC, bColli, bModTCO, _
                                              strTaglia, strUmBC, dttOut})

            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParams, oResult) Then

                ' Copies element 12 back into the ByRef dttOut, so a table the custom
                ' implementation placed there reaches the caller together with its Boolean result.
                dttOut = CType(oParams(12), DataTable)

                Return CType(oResult, Boolean)

            End If

            ' The trailing False argument selects the 14-parameter overload, so this call does not
            ' recurse into itself.
            Return SelezionaBarcodeTCO(strDitta, dttIn, i, _
                                                  strCodart, bTipobc, _
                                                  strOrigine, bArticoloTeC, _
                                                  strTipoBC, bColli, bModTCO, _
                                                  strTaglia, strUmBC, dttOut, False)

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Builds the bc_code lookup for strCodart from optional conditions and returns the codes
    ''' newest first. strOrigine decides where the unit comes from: "M" uses UMColli or UMQuant of
    ''' dttIn row i according to bColli, and other origins use UMP, UMS or UMC according to strUmBC.
    ''' </summary>
    Public Overridable Function SelezionaBarcodeTCO(strDitta As String, dttIn As DataTable, i As Integer, _
                                              strCodart As String, bTipobc As Boolean, _
                                              strOrigine As String, bArticoloTeC As Boolean, _
                                              strTipoBC As String, bColli As Boolean, bModTCO As Boolean, _
                                              strTaglia As String, strUmBC As String, _
                                              ByRef dttOut As DataTable, bDaTc As Boolean) As Boolean

        Dim strSQL As String = ""

        Try
            ' The strTaglia condition is added only when bModTCO and bArticoloTeC are True, bDaTc
            ' is False and strTaglia is not empty. The type condition depends only on bTipobc. For
            ' origins "L" and "A" a bc_tagl condition can also be added further down.
            strSQL = "SELECT bc_code FROM barcode WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND bc_codart = " & CStrSQL(strCodart) & NTSCStr(IIf(bModTCO AndAlso bArticoloTeC AndAlso Not bDaTc AndAlso strTaglia <> "", " AND bc_tagl = " & CStrSQL(strTaglia), "")) & NTSCStr(IIf(bTipobc, " And bc_tipo = " & CStrSQL(strTipoBC), ""))
            'Unità di misura
            If strOrigine = "M" Then
                If bColli Then
                    strSQL = strSQL & " AND bc_unmis = " & CStrSQL(dttIn.Rows(i).Item("UMColli"))
                Else
                    strSQL = strSQL & " AND bc_unmis = " & CStrSQL(dttIn.Rows(i).Item("UMQuant"))
                End If
            Else
                ' A strUmBC value other than P, S or C adds no unit condition, so barcodes of
                ' every unit of the article match.
                Select Case strUmBC
                    Case "P"
                        strSQL = strSQL & " AND bc_unmis = " & CStrSQL(dttIn.Rows(i).Item("UMP"))
                    Case "S"
                        strSQL = strSQL & " AND bc_unmis = " & CStrSQL(dttIn.Rows(i).Item("UMS"))
                    Case "C"
                        strSQL = strSQL & " AND bc_unmis = " & CStrSQL(dttIn.Rows(i).Item("UMC"))
                End Select
            End If
            ' List origin: when both bModTCO and bArticoloTeC are True, the bc_tagl value is read
            ' from the lsa_tctaglia column that SelezionaLista returns.
            If strOrigine = "L" Then
                If bModTCO And bArticoloTeC Then
                    strSQL = strSQL & " AND bc_tagl = " & CStrSQL(dttIn.Rows(i).Item("lsa_tctaglia"))
                End If
            End If
            ' Only when bDaTc is True, which the entry point above never passes: the bc_tagl value
            ' comes from an xx_tagl column of dttIn, which must exist in that case.
            If strOrigine = "A" And bDaTc Then
                If bModTCO And bArticoloTeC Then
                    strSQL = strSQL & " AND bc_tagl = " & CStrSQL(dttIn.Rows(i).Item("xx_tagl"))
                End If
            End If

            ' Newest insertion date first and then code, so row 0 is the most recent barcode that
            ' matches every condition above.
            strSQL = strSQL & " ORDER BY bc_datins DESC, bc_code"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes one label row like InsertAggancioMovmag, reading the line from dttIn row i. The
    ''' TTSTMATS branch also stores tt_destagl, which is strTaglia when bModTCO is True and an empty
    ''' string otherwise.
    ''' </summary>
    Public Overridable Function InsertTlbTT(strDitta As String, bUsattstMatr As Boolean, strOrigine As String, lIIstMatr As Integer, lIIstMats As Integer, _
                                            strCodart As String, strCode As String, dPrezzo As Decimal, dPrezval As Decimal, dttIn As DataTable, _
                                            i As Integer, bModTCO As Boolean, strTaglia As String, lCounter As Integer) As Boolean
        Dim strSQL As String = ""

        Try

            If bUsattstMatr And strOrigine = "M" Then 'Usa ttstmatr? e Movimenti di magazzino o di produzione
                strSQL = "INSERT INTO TTSTMATR" & _
                      " (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_aammgg, tt_causale, tt_conto," & _
                      " tt_riferim, tt_tipork, tt_anno, tt_serie, tt_numdoc, tt_riga, tt_quant, tt_prezzo," & _
                      " tt_valore, tt_carscar, tt_qtacar, tt_valcar)" & _
                      " VALUES (" & CStrSQL(strDitta) & ", " & lIIstMatr & ", " & CStrSQL(strCodart) & ", " & _
                          lCounter & ", " & CStrSQL(strCode) & ", " & CDataSQL(NTSCStr(dttIn.Rows(i).Item("DtDoc"))) & _
                          ", 0, " & NTSCInt(dttIn.Rows(i).Item("Conto")) & ", NULL, " & CStrSQL(dttIn.Rows(i).Item("Tipork")) & _
                          ", " & NTSCInt(dttIn.Rows(i).Item("Anno")) & ", " & CStrSQL(dttIn.Rows(i).Item("Serie")) & ", " & _
                          NTSCInt(dttIn.Rows(i).Item("Numero")) & ", " & NTSCInt(dttIn.Rows(i).Item("RIGA")) & ", 0, " & _
                          CDblSQL(dPrezzo) & ", " & CDblSQL(dPrezval) & ", 0, 0, 0)"
            Else
                strSQL = "INSERT INTO TTSTMATS (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_valore, tt_valcar, tt_destagl)" & _
                         " VALUES (" & CStrSQL(strDitta) & ", " & lIIstMats & ", " & CStrSQL(strCodart) & ", " & _
                             lCounter & ", " & CStrSQL(strCode) & ", " & CDblSQL(dPrezzo) & ", " & _
                             CDblSQL(dPrezval) & ", " & CStrSQL(IIf(bModTCO, strTaglia, "")) & ")"
            End If
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Inserts a type "C" barcode for the article. dtDatdoc is used as both the insertion date and
    ''' the update date, both time fields are 0, strUmp goes to bc_unmis and dQtaCon2 to bc_quant.
    ''' </summary>
    Public Overridable Function MakeBarcode(strDitta As String, strCodart As String, dtDatdoc As Date, strCode As String, strUmp As String, dQtaCon2 As Decimal) As Boolean
        Dim strSQL As String = ""

        Try
            ' Memorizzazione del barcode
            strSQL = "INSERT INTO barcode" & _
                    " (codditt, bc_codart, bc_datins, bc_code, bc_unmis, bc_quant, bc_orins," & _
                    " bc_datagg, bc_oragg, bc_tipo)" & _
                     " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strCodart) & ", " & CDataSQL(dtDatdoc) & ", " & _
                         CStrSQL(strCode) & ", " & CStrSQL(strUmp) & ", " & CDblSQL(dQtaCon2) & ", 0, " & _
                         CDataSQL(dtDatdoc) & ", 0, " & CStrSQL("C") & ")"
            Execute(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Looks for strCode among all of the company's barcodes, whatever the article. Each returned
    ''' row names an article that already uses the code; an empty table means no barcode row holds
    ''' it.
    ''' </summary>
    Public Overridable Function IsInBarcode(strDitta As String, strCode As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT bc_codart FROM barcode" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND bc_code = " & CStrSQL(strCode)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads back the label rows of one instance, grouped so that identical rows merge into one
    ''' with their count in NREC. For example, three TTSTMATR rows with the same code, article and
    ''' values give one row with NREC 3. The LEFT JOIN keeps rows whose article has no artico entry,
    ''' with a null ar_descr.
    ''' </summary>
    Public Overridable Function DatiTermica(strDitta As String, bUsaTtstmatr As Boolean, strOrigine As String, lIIstMatr As Integer, lIIstMats As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            ' Same table rule as the inserts (bUsaTtstmatr And strOrigine = "M"), so the instance
            ' id passed must be the one those writes used.
            If bUsaTtstmatr And strOrigine = "M" Then ' Movimenti di magazzino o di produzione
                strSQL = "SELECT count(tt_matric) as NREC, tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar" & _
                     " FROM TTSTMATR LEFT JOIN artico" & _
                     " ON TTSTMATR.codditt = artico.codditt AND TTSTMATR.tt_codart = artico.ar_codart" & _
                     " WHERE TTSTMATR.codditt = " & CStrSQL(strDitta) & _
                       " AND instid = " & lIIstMatr & _
                    " GROUP BY tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar"
            Else
                strSQL = "SELECT count(tt_matric) as NREC, tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar" & _
                     " FROM TTSTMATS LEFT JOIN artico" & _
                     " ON TTSTMATS.codditt = artico.codditt AND TTSTMATS.tt_codart = artico.ar_codart" & _
                     " WHERE TTSTMATS.codditt = " & CStrSQL(strDitta) & _
                       " AND instid = " & lIIstMats & _
                    " GROUP BY tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar"
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' A variant that reads TTSTMATR for every origin except "L", not only for "M". It adds year,
    ''' series, number and line to the grouping, so the same code on two document lines gives two
    ''' rows instead of one row with NREC 2.
    ''' </summary>
    Public Overridable Function DatiTermicaPeldatra(strDitta As String, strOrigine As String, bUsaTtstMatr As Boolean, lIIstMatr As Integer, lIIstMats As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            If bUsaTtstMatr And strOrigine <> "L" Then ' Movimenti di magazzino o di produzione
                strSQL = "SELECT count(tt_matric) as NREC, tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar, tt_anno, tt_serie, tt_numdoc, tt_riga" & _
                     " FROM TTSTMATR LEFT JOIN artico" & _
                     " ON TTSTMATR.codditt = artico.codditt AND TTSTMATR.tt_codart = artico.ar_codart" & _
                     " WHERE TTSTMATR.codditt = " & CStrSQL(strDitta) & _
                       " AND instid = " & lIIstMatr & _
                    " GROUP BY tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar, tt_anno, tt_serie, tt_numdoc, tt_riga"
            Else
                strSQL = "SELECT count(tt_matric) as NREC, tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar" & _
                     " FROM TTSTMATS LEFT JOIN artico" & _
                     " ON TTSTMATS.codditt = artico.codditt AND TTSTMATS.tt_codart = artico.ar_codart" & _
                     " WHERE TTSTMATS.codditt = " & CStrSQL(strDitta) & _
                       " AND instid = " & lIIstMats & _
                    " GROUP BY tt_matric, tt_codart, ar_descr, tt_valore, tt_valcar"
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads one article's TTSTMATR rows for an instance into a DataSet table named "TTSTMATR",
    ''' ordered by tt_matric. ScriviTabellaTTstMatr finds the table by that same name, so the two
    ''' names must match.
    ''' </summary>
    Public Overridable Function ApriEtba(strDitta As String, lEtbaIITTBarcode As Integer, strCodart As String, ByRef dsOut As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM ttstmatr WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND instid = " & lEtbaIITTBarcode & _
                             " AND tt_codart= " & CStrSQL(strCodart) & _
                    " ORDER BY tt_matric"
            dsOut = OpenRecordset(strSQL, , "TTSTMATR", Nothing)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes edits to the ApriEtba DataSet back to the database: modified rows update tt_quant and
    ''' deleted rows are removed. Each statement matches on instance, company, article and
    ''' tt_matric, and runs as a separate Execute.
    ''' </summary>
    Public Overridable Function ScriviTabellaTTstMatr(strDitta As String, dsEtba As DataSet, lIIstMatrTmp As Integer) As Boolean

        Dim i As Integer
        Dim strSQL As String = ""
        Dim drDelete() As DataRow
        Dim drChanged() As DataRow

        Try

            ' Select with a row state filter returns only the rows in that state. Rows in any
            ' other state, including added ones, send nothing to the database.
            drChanged = dsEtba.Tables("TTSTMATR").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            drDelete = dsEtba.Tables("TTSTMATR").Select(Nothing, Nothing, DataViewRowState.Deleted)

            ' Aggiornamento della tabella TTSTMATR
            For i = 0 To drChanged.Length - 1
                ' Only tt_quant is written back; edits to other columns stay in the DataSet. The
                ' key values come from each row's current version.
                strSQL = "UPDATE TTSTMATR SET tt_quant = " & CDblSQL(NTSCDec(drChanged(i).Item("tt_quant"))) & _
                                " WHERE instid = " & lIIstMatrTmp & _
                                    " AND codditt = " & CStrSQL(drChanged(i).Item("codditt")) & _
                                    " AND tt_codart = " & CStrSQL(drChanged(i).Item("tt_codart")) & _
                                    " AND tt_matric = " & CStrSQL(drChanged(i).Item("tt_matric"))
                Execute(strSQL)
            Next

            ' Cancellazione delle righe TTSTMATR
            For i = 0 To drDelete.Length - 1
                ' ADO.NET does not allow reading the Current version of a deleted row, so the key
                ' values are read with DataRowVersion.Original.
                strSQL = "DELETE FROM TTSTMATR" & _
                         " WHERE instid = " & lIIstMatrTmp & _
                             " AND codditt = " & CStrSQL(drDelete(i).Item("codditt", DataRowVersion.Original)) & _
                             " AND tt_codart = " & CStrSQL(drDelete(i).Item("tt_codart", DataRowVersion.Original)) & _
                             " AND tt_matric = " & CStrSQL(drDelete(i).Item("tt_matric", DataRowVersion.Original))
                Execute(strSQL)
            Next

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
