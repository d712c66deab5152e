' Loads, saves and deletes deferred-invoice headers (testmag plus its companion testmagc row)
' together with the list of delivery documents each invoice covers, and answers lookups that the
' invoice screen needs. ApriDocumento fills a DataSet with the TESTMAG, TESTMAGC and ELENCODDT
' tables. Salvadocumento later takes that same DataSet and, in one transaction, deletes the stored
' copy through CancellaDocumento, reserves numbers, reinserts both header rows and relinks the
' delivery documents through SalvaDocumentoAggiornaBoll. Most public overloads fill defaults and
' fall through to the longest one, and most methods first give CheckInvokeCustomFunction a chance
' to replace them. The remaining functions build SQL fragments or read single facts: whether a
' number exists, neighbouring dates, timestamps, payment tiers, quantities and due dates.
Imports System.Math
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Every public function is Overridable, and the longer overloads first offer their call to
''' CheckInvokeCustomFunction with the arguments packed into an ArrayList. When the hook handles the
''' call, its return value comes from objVar, and any ByRef outputs are copied back from the fixed
''' positions of that list. Keep the order of each Params array in step with the method's parameter
''' list.
''' </summary>
Public Class CLDVEFDIN
    Inherits CLD__BASE


    ''' <summary>
    ''' Base SELECT for ApriDocumento, which appends the WHERE clause to it. It returns every
    ''' testmag column plus xx_ description columns taken from the lookup tables. The FROM uses
    ''' Access-style nesting, with one opening parenthesis for each join except the last, so adding
    ''' a join means adding a "(" after FROM as well. Some lookups (tabpaga, tabvalu, tabciva,
    ''' tabcaum, tabntra, tabmpor, tabrsta) join on the code alone without codditt. xx_conto,
    ''' xx_tipo, xx_controp and xx_contfatt start as empty strings so that ApriDocumento can fill
    ''' some of them after the load.
    ''' </summary>
    Public strTestmagApri As String = "SELECT testmag.*, " & _
                                     "tm_dianno as xx_dianno, " & _
                                     "tm_dinumero as xx_dinumero, " & _
                                     "tb_destpbf as xx_tipobf, " & _
                                     "tb_desvalu as xx_valuta, " & _
                                     "tabpaga.tb_despaga as xx_codpaga, " & _
                                     "co_descr1 as xx_commeca, " & _
                                     "tb_descfam as xx_codcfam, " & _
                                     "tb_descena as xx_codcena," & _
                                     "tb_desbanc as xx_codbanc, " & _
                                     "tabvett.tb_desvett as xx_vettor," & _
                                     "tabvett2.tb_desvett as xx_vettor2," & _
                                     "tabmagai.tb_desmaga as xx_magimp, " & _
                                     "tabmaga2.tb_desmaga as xx_magaz2, " & _
                                     "tb_desciva as xx_codese, " & _
                                     "tabmaga.tb_desmaga as xx_magaz, " & _
                                     "tabcage.tb_descage as xx_codagen, " & _
                                     "tabcage2.tb_descage as xx_codagen2, " & _
                                     "tabtpbf.tb_przbol as xx_przbol, " & _
                                     "tabcaum.tb_descaum as xx_causale, " & _
                                     "tabcaum2.tb_descaum as xx_causcap, " & _
                                     "tb_desport as xx_porto, " & _
                                     "tabcaum3.tb_descaum as xx_caustra, " & _
                                     "destdiv.dd_nomdest as xx_coddest, " & _
                                     "destdiv2.dd_nomdest as xx_coddest2, " & _
                                     "tb_desntra as xx_codntra, " & _
                                     "tb_desmpor as xx_codport, " & _
                                     "tb_desrsta as xx_codrsta, " & _
                                     " '' as xx_conto, " & _
                                     "'' as xx_tipo, " & _
                                     "'' as xx_controp, " & _
                                     "'' as xx_contfatt, " & _
                                     "tb_desstag as xx_codstag, " & _
                                     " tabpaga2.tb_despaga as xx_codpaga2 " & _
                                 " FROM ((((((((((((((((((((((((((testmag" & _
                                        " INNER JOIN testmagc ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork AND testmag.tm_anno = testmagc.tm_anno " & _
                                          "AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc) " & _
                                        " LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga) " & _
                                        " LEFT JOIN tabvalu ON testmag.tm_valuta = tabvalu.tb_codvalu) " & _
                                        " LEFT JOIN tabciva ON testmag.tm_codese = tabciva.tb_codciva) " & _
                                        " LEFT JOIN tabcaum AS tabcaum3 ON testmag.tm_caustra = tabcaum3.tb_codcaum) " & _
                                        " LEFT JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf) " & _
                                        " LEFT JOIN commess ON testmag.codditt = commess.codditt AND testmag.tm_commeca = commess.co_comme) " & _
                                        " LEFT JOIN tabcfam ON testmag.codditt = tabcfam.codditt AND testmag.tm_codcfam = tabcfam.tb_codcfam) " & _
                                        " LEFT JOIN tabcena ON testmag.codditt = tabcena.codditt AND testmag.tm_codcena = tabcena.tb_codcena) " & _
                                        " LEFT JOIN tabbanc ON testmag.codditt = tabbanc.codditt AND testmag.tm_codbanc = tabbanc.tb_codbanc) " & _
                                        " LEFT JOIN tabvett ON testmag.codditt = tabvett.codditt AND testmag.tm_vettor = tabvett.tb_codvett) " & _
                                        " LEFT JOIN tabvett as tabvett2 ON testmag.codditt = tabvett2.codditt AND testmag.tm_vettor2 = tabvett2.tb_codvett) " & _
                                        " LEFT JOIN tabcaum ON testmag.tm_causale = tabcaum.tb_codcaum) " & _
                                        " LEFT JOIN tabntra ON testmag.tm_codntra = tabntra.tb_codntra)" & _
                                        " LEFT JOIN tabmpor ON testmag.tm_codport = tabmpor.tb_codmpor)" & _
                                        " LEFT JOIN tabrsta ON testmag.tm_codrsta = tabrsta.tb_codrsta)" & _
                                        " LEFT JOIN tabcaum as tabcaum2 ON testmag.tm_causcap = tabcaum2.tb_codcaum) " & _
                                        " LEFT JOIN tabmaga ON testmag.codditt = tabmaga.codditt AND testmag.tm_magaz = tabmaga.tb_codmaga) " & _
                                        " LEFT JOIN tabmaga as tabmaga2 ON testmag.codditt = tabmaga2.codditt AND testmag.tm_magaz2 = tabmaga2.tb_codmaga) " & _
                                        " LEFT JOIN tabmaga as tabmagai ON testmag.codditt = tabmagai.codditt AND testmag.tm_magimp = tabmagai.tb_codmaga) " & _
                                        " LEFT JOIN tabcage ON testmag.codditt = tabcage.codditt AND testmag.tm_codagen = tabcage.tb_codcage) " & _
                                        " LEFT JOIN tabcage as tabcage2 ON testmag.codditt = tabcage2.codditt AND testmag.tm_codagen2 = tabcage2.tb_codcage) " & _
                                        " LEFT JOIN tabport ON testmag.codditt = tabport.codditt AND testmag.tm_porto = tabport.tb_codport) " & _
                                        " LEFT JOIN tabstag ON testmag.codditt = tabstag.codditt AND testmag.tm_codstag = tabstag.tb_codstag) " & _
                                        " LEFT JOIN destdiv ON testmag.codditt = destdiv.codditt AND testmag.tm_conto = destdiv.dd_conto AND testmag.tm_coddest = destdiv.dd_coddest) " & _
                                        " LEFT JOIN destdiv as destdiv2 ON testmag.codditt = destdiv2.codditt AND testmag.tm_conto = destdiv2.dd_conto AND testmag.tm_coddest2 = destdiv2.dd_coddest) " & _
                                        " LEFT JOIN tabpaga as tabpaga2 ON testmag.tm_codpaga2 = tabpaga2.tb_codpaga "

    ''' <summary>
    ''' Returns True when a header with this company, year, series and number already exists for any
    ''' document type that shares the numbering with strTipoDoc. A D invoice therefore collides with
    ''' an A, E, N or £ document that has the same number. The query opens a DataSet table named
    ''' TEST and only counts its rows.
    ''' </summary>
    Public Overridable Function EsisteDoc(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean

        Dim oReader As DbDataReader
        Dim oDataset As DataSet
        Dim strSQL As String = ""
        EsisteDoc = False

        Dim strSerieCheck As String = ""


        Try

            ' These groups match the type lists in DocConDataAnteriore, and their first letters
            ' (A, L, S) are the numerator types that Salvadocumento and CancellaDocumento derive
            ' from the same invoice types.
            Select Case strTipoDoc
                Case "D", "£"
                    strSerieCheck = "(tm_tipork = 'A' OR tm_tipork = 'D' OR tm_tipork = 'E' OR tm_tipork = 'N' OR tm_tipork = '£')"
                Case "K", "("
                    strSerieCheck = "(tm_tipork = 'L' OR tm_tipork = 'K' OR tm_tipork = 'J' OR tm_tipork = '(')"
                Case "P"
                    strSerieCheck = "(tm_tipork = 'S' OR tm_tipork = 'P')"
            End Select

            ' TOP 1 is enough because only the presence of a row matters, not how many rows match.
            strSQL = "SELECT top 1 tm_numdoc FROM testmag " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND " & strSerieCheck & " AND tm_anno = " & nAnno & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & lNumdoc.ToString

            oDataset = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "TEST")

            If oDataset.Tables("TEST").Rows.Count > 0 Then
                EsisteDoc = True
            End If

            oDataset.Dispose()

        Catch ex As Exception

            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Fills ds with three tables. TESTMAG holds the header with its descriptions, TESTMAGC holds
    ''' the companion row, and ELENCODDT holds the delivery documents whose invoice reference points
    ''' at this document. When bNew is True, the two header tables come back empty but with their
    ''' columns, ready for the caller to add a row. It always returns True, and any failure is
    ''' rethrown as NTSException with the last SQL attached.
    ''' </summary>
    Public Overridable Function ApriDocumento(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Dim dttAnagra As New DataTable
        Dim nConto As Integer

        Try

            strSQL = strTestmagApri

            strSQL = strSQL & " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                              " AND testmag.tm_tipork = " & CStrSQL(strTipoDoc) & _
                              " AND testmag.tm_anno = " & nAnno & _
                              " AND testmag.tm_serie = " & CStrSQL(strSerie)
            ' No stored document has number -1, so a new document gets the full column layout of
            ' the query with zero rows.
            If bNew Then
                strSQL = strSQL & " AND testmag.tm_numdoc = -1"
            Else
                strSQL = strSQL & " AND testmag.tm_numdoc = " & lNumdoc
            End If



            ' This call replaces ds completely. The later OpenRecordset calls pass ds in, which
            ' adds TESTMAGC and ELENCODDT to this same DataSet.
            ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "TESTMAG")

            If ds.Tables("TESTMAG").Rows.Count > 0 Then

                ' The descriptions below are filled only when the header row was found. A zero
                ' code leaves the placeholder empty, and an unknown code leaves it as well,
                ' because the result is copied only if the lookup returns a row.
                If NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_contfatt")) <> 0 Then

                    strSQL = "SELECT an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_contfatt")).ToString
                    dttAnagra = OpenRecordset(strSQL)
                    If dttAnagra.Rows.Count > 0 Then
                        ds.Tables("TESTMAG").Rows(0).Item("xx_contfatt") = NTSCStr(dttAnagra.Rows(0).Item("an_descr1"))
                    End If
                    dttAnagra.Clear()

                End If

                ' The tm_controp code is resolved in two steps: tabcove maps it to an account
                ' (tb_concove), and anagra supplies that account's name.
                If NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_controp")) <> 0 Then

                    strSQL = "SELECT an_descr1 " & _
                        " FROM tabcove" & _
                        " INNER JOIN anagra ON tabcove.codditt = anagra.codditt " & _
                        " AND tabcove.tb_concove = anagra.an_conto " & _
                        " WHERE tabcove.codditt = " & CStrSQL(strDitta) & _
                        " AND tb_codcove = " & NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_controp")).ToString
                    dttAnagra = OpenRecordset(strSQL)
                    If dttAnagra.Rows.Count > 0 Then
                        ds.Tables("TESTMAG").Rows(0).Item("xx_controp") = NTSCStr(dttAnagra.Rows(0).Item("an_descr1"))
                    End If
                    dttAnagra.Clear()

                End If

                ' The description that the base query puts in xx_coddest is the destination name
                ' alone. It is replaced here by the name, address and locality of the destdiv row
                ' matched on the customer account and destination code.
                If NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_coddest")) <> 0 Then

                    With ds.Tables("TESTMAG").Rows(0)
                        strSQL = "SELECT * FROM destdiv" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND dd_conto = " & NTSCInt(.Item("tm_conto")).ToString & _
                        " AND dd_coddest = " & NTSCInt(.Item("tm_coddest")).ToString
                    End With

                    dttAnagra = OpenRecordset(strSQL)
                    If dttAnagra.Rows.Count > 0 Then
                        strSQL = ""
                        With dttAnagra.Rows(0)
                            ' This reuses strSQL as a text buffer. Empty parts are skipped
                            ' together with their separator, so name "NAME", address "" and
                            ' locality "TOWN" give "NAME - TOWN". The column is written only when
                            ' the combined text is not blank.
                            strSQL = NTSCStr(.Item("dd_nomdest")).Trim & _
                                        IIf(NTSCStr(.Item("dd_inddest")).Trim <> "", " - " & NTSCStr(.Item("dd_inddest")).Trim, "").ToString & _
                                        IIf(NTSCStr(.Item("dd_locdest")).Trim <> "", " - " & NTSCStr(.Item("dd_locdest")).Trim, "").ToString
                        End With

                        If strSQL.Trim <> "" Then
                            ds.Tables("TESTMAG").Rows(0).Item("xx_coddest") = strSQL
                        End If

                    End If
                    dttAnagra.Clear()
                    dttAnagra.Dispose()

                End If
                ' Same composition as above for the second destination code, which is written into
                ' xx_coddest2.
                If NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_coddest2")) <> 0 Then

                    With ds.Tables("TESTMAG").Rows(0)
                        strSQL = "SELECT * FROM destdiv" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND dd_conto = " & NTSCInt(.Item("tm_conto")).ToString & _
                        " AND dd_coddest = " & NTSCInt(.Item("tm_coddest2")).ToString
                    End With

                    dttAnagra = OpenRecordset(strSQL)
                    If dttAnagra.Rows.Count > 0 Then
                        strSQL = ""
                        With dttAnagra.Rows(0)
                            strSQL = NTSCStr(.Item("dd_nomdest")).Trim & _
                                        IIf(NTSCStr(.Item("dd_inddest")).Trim <> "", " - " & NTSCStr(.Item("dd_inddest")).Trim, "").ToString & _
                                        IIf(NTSCStr(.Item("dd_locdest")).Trim <> "", " - " & NTSCStr(.Item("dd_locdest")).Trim, "").ToString
                        End With

                        If strSQL.Trim <> "" Then
                            ds.Tables("TESTMAG").Rows(0).Item("xx_coddest2") = strSQL
                        End If

                    End If
                    dttAnagra.Clear()
                    dttAnagra.Dispose()

                End If

            End If




            ' The companion testmagc row uses the same five-part key as the header, and the same
            ' -1 trick applies for a new document.
            strSQL = "SELECT * FROM testmagc" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tm_tipork = " & CStrSQL(strTipoDoc) & _
                     " AND tm_anno = " & nAnno & _
                     " AND tm_serie = " & CStrSQL(strSerie)
            If bNew Then
                strSQL = strSQL & " AND tm_numdoc = -1"
            Else
                strSQL = strSQL & " AND tm_numdoc = " & lNumdoc
            End If


            ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "TESTMAGC", ds)

            ' ELENCODDT selects the documents whose invoice reference (tm_tiporkfat, tm_annfat,
            ' tm_alffat, tm_numfat) equals this document's key. This query uses lNumdoc even when
            ' bNew is True. SalvaDocumentoAggiornaBoll later walks these rows to stamp them as
            ' invoiced, so rows added to or removed from this table decide what the save links.
            strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_totdoc, tm_annpar, tm_alfpar, tm_numpar, tm_datpar, tm_ultagg, tm_valuta, tm_cambio, tm_scopag, " & _
                    " tm_coddest, tm_codagen, tm_conto, tm_bolli, tm_bolliv, tm_speimb, tm_speimbv, " & _
                    " tm_speacc, tm_speaccv, tm_abbuono, tm_abbuonov, tm_totcoll, tm_peso, tm_pesonetto, " & _
                    " tm_pagato, tm_pagatov, tm_totomag, tm_totomagv, tm_speinc, tm_speincv,  " & _
                    " tm_impprov, tm_totprov, tm_totprov2, tm_riferim, tm_pagato2, tm_resto, tm_flspinc, " & _
                    " tm_cup, tm_cig, tm_riferimpa" & _
                    " FROM testmag" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND tm_tiporkfat = " & CStrSQL(strTipoDoc) & _
                    " AND tm_annfat = " & nAnno & _
                    " AND tm_alffat = " & CStrSQL(strSerie) & _
                    " AND tm_numfat = " & lNumdoc & _
                    " ORDER BY tm_serie, tm_numdoc"

            ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "ELENCODDT", ds)

            Return True

        Catch ex As Exception

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            ' dttAnagra may already have been disposed in a destination block. The Finally still
            ' calls Clear on it.
            dttAnagra.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Shortest save overload. It passes False for bCa2 and bConsentiModifFlspinc straight to the
    ''' nine-argument overload, so the hook in the eight-argument overload is not consulted on this
    ''' path.
    ''' </summary>
    Public Overridable Function Salvadocumento(ByRef ds As DataSet, ByVal strState As String, ByVal bProgrCambiato As Boolean, ByVal bAggnumprot As Boolean, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef strError As String) As Boolean

        Try
            Return Salvadocumento(ds, strState, bProgrCambiato, bAggnumprot, bConsentiModifCodPagaSc, bNoUpdateTipobf, strError, False, False)
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Params holds bConsentiModifCodPagaSc at both index 1 and index 5. The hook's outputs are
    ''' read back from index 0 (the DataSet) and index 7 (strError).
    ''' </summary>
    Public Overridable Function Salvadocumento(ByRef ds As DataSet, ByVal strState As String, ByVal bProgrCambiato As Boolean, ByVal bAggnumprot As Boolean, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef strError As String, ByVal bCa2 As Boolean) As Boolean

        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {ds, bConsentiModifCodPagaSc, strState, bProgrCambiato, bAggnumprot, bConsentiModifCodPagaSc, bNoUpdateTipobf, strError, bCa2})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                ds = CType(Params(0), DataSet)
                strError = NTSCStr(Params(7))
                Return CBool(objVar)
            End If

            Return Salvadocumento(ds, strState, bProgrCambiato, bAggnumprot, bConsentiModifCodPagaSc, bNoUpdateTipobf, strError, bCa2, False)

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    Public Overridable Function Salvadocumento(ByRef ds As DataSet, ByVal strState As String, ByVal bProgrCambiato As Boolean, ByVal bAggnumprot As Boolean, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef strError As String, ByVal bCa2 As Boolean, ByVal bConsentiModifFlspinc As Boolean) As Boolean

        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {ds, bConsentiModifCodPagaSc, strState, bProgrCambiato, bAggnumprot, bConsentiModifCodPagaSc, bNoUpdateTipobf, strError, bCa2, bConsentiModifFlspinc})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                ds = CType(Params(0), DataSet)
                strError = NTSCStr(Params(7))
                Return CBool(objVar)
            End If

            Return Salvadocumento(ds, strState, bProgrCambiato, bAggnumprot, bConsentiModifCodPagaSc, bNoUpdateTipobf, strError, bCa2, bConsentiModifFlspinc, False)

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Saves the document in a single transaction. For any strState other than N, it writes an
    ''' activity log entry and deletes the stored copy through CancellaDocumento. For D it stops
    ''' there. Otherwise it reserves the document and protocol numbers, inserts the testmag and
    ''' testmagc rows from ds, and stamps the linked delivery documents. It returns False without
    ''' throwing when a step reports failure or when the document number had to change. In both
    ''' cases the transaction is rolled back and the connection closed. On success it commits and
    ''' calls AcceptChanges on ds.
    ''' </summary>
    Public Overridable Function Salvadocumento(ByRef ds As DataSet, ByVal strState As String, ByVal bProgrCambiato As Boolean, ByVal bAggnumprot As Boolean, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef strError As String, ByVal bCa2 As Boolean, ByVal bConsentiModifFlspinc As Boolean, ByVal bSostituisciCodicePagamento As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim strValues As String = ""
        Dim nRowsAffected As Integer = 0
        Dim strEtichettaAttivitaLog As String = ""
        Dim strListaKeyAttivitaLog As String = ""
        Dim strTipoNumeratore As String = ""
        Dim dbConn As DbConnection = Nothing
        Dim nProg As Integer = 0
        Dim strAlfpro As String = ""
        Dim lIITtkeys As Integer = 0

        Try

            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {ds, bConsentiModifCodPagaSc, strState, bProgrCambiato, bAggnumprot, bConsentiModifCodPagaSc, bNoUpdateTipobf, strError, bCa2, bConsentiModifFlspinc, bSostituisciCodicePagamento})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                ds = CType(Params(0), DataSet)
                strError = NTSCStr(Params(7))
                Return CBool(objVar)
            End If

            ' The label is built before the transaction opens. It reads like "Modifica <type text>
            ' n. 12/B del <date>", with "Cancella" in place of "Modifica" when strState is D. The
            ' "/series" part is added only when the series is not blank.
            If strState <> "N" Then
                Select Case ds.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString.ToUpper
                    Case "D"
                        strEtichettaAttivitaLog = "Fattura differita emessa"
                    Case "K"
                        strEtichettaAttivitaLog = "Fattura differita ricevuta"
                    Case "P"
                        strEtichettaAttivitaLog = "Fattura/ricevuta fiscale differita"
                    Case "£"
                        strEtichettaAttivitaLog = "Nota accred. differita emessa"
                    Case "("
                        strEtichettaAttivitaLog = "Nota accred. differita ricevuta"
                End Select

                strEtichettaAttivitaLog &= " n. " & NTSCStr(ds.Tables("TESTMAG").Rows(0).Item("tm_numdoc").ToString)
                If ds.Tables("TESTMAG").Rows(0).Item("tm_serie").ToString.Trim <> "" Then strEtichettaAttivitaLog &= "/" & ds.Tables("TESTMAG").Rows(0).Item("tm_serie").ToString
                ' The Original row version shows the document date as it was loaded, not a date
                ' edited in this session.
                strEtichettaAttivitaLog &= " del " & NTSCDate(ds.Tables("TESTMAG").Rows(0).Item("tm_datdoc", System.Data.DataRowVersion.Original)).ToShortDateString
                strEtichettaAttivitaLog = IIf(strState = "D", "Cancella", "Modifica").ToString & " " & strEtichettaAttivitaLog

                ' The log key is the five key columns written as a SQL-style list: company and
                ' type quoted, year bare, series quoted, number bare.
                strListaKeyAttivitaLog = "'" & ds.Tables("TESTMAG").Rows(0).Item("codditt").ToString & "', " & _
                    "'" & ds.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString & "', " & _
                    ds.Tables("TESTMAG").Rows(0).Item("tm_anno").ToString & ", " & _
                    "'" & ds.Tables("TESTMAG").Rows(0).Item("tm_serie").ToString & "', " & _
                    ds.Tables("TESTMAG").Rows(0).Item("tm_numdoc").ToString
            End If

            ' The TTKEYS instance id is reserved only for the bCa2 path, and the Finally block
            ' releases it even when the save fails.
            If bCa2 Then
                lIITtkeys = GetTblInstId("TTKEYS", False)
            End If

            ' The log entry is written after the transaction opens. In the D case,
            ' CancellaDocumento, the numbering calls and the inserts all use this dbConn.
            dbConn = Me.ApriDB()
            ApriTrans(dbConn)
            If strEtichettaAttivitaLog <> "" Then
                ScriviActLog(ds.Tables("TESTMAG").Rows(0).Item("codditt").ToString, "BSVEFDIN", "TESTMAG", "TESTMAG", strListaKeyAttivitaLog, IIf(strState = "D", "A", "M").ToString, "D", strEtichettaAttivitaLog)
            End If


            ' Saving anything other than a new document means deleting the stored header first and
            ' inserting it again. CancellaDocumento also clears the invoice link on every delivery
            ' document, and the inserts below relink only those still listed in ELENCODDT.
            If strState <> "N" Then
                With ds.Tables("TESTMAG").Rows(0)
                    If Not CancellaDocumento(.Item("codditt").ToString, .Item("tm_tipork").ToString, NTSCInt(.Item("tm_anno")), .Item("tm_serie").ToString, NTSCInt(.Item("tm_numdoc")), strState, dbConn, bCa2, lIITtkeys, ds) Then
                        If IsInTrans Then AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If
                End With
            End If

            ' Deleting ends after CancellaDocumento. Execution falls through to the commit, and
            ' AcceptChanges on ds follows.
            If strState = "D" Then

            Else

                ' The number is reserved only for a new document whose number was not changed by
                ' hand. The same three-way type mapping as in CancellaDocumento picks the
                ' numerator. Without this step, a new document would be inserted without advancing
                ' the counter.
                If strState = "N" And bProgrCambiato = False Then

                    Select Case ds.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString
                        Case "D", "£"
                            strTipoNumeratore = "A"
                        Case "K", "("
                            strTipoNumeratore = "L"
                        Case "P"
                            strTipoNumeratore = "S"
                    End Select

                    nProg = AggNuma(ds.Tables("TESTMAG").Rows(0).Item("codditt").ToString, strTipoNumeratore, ds.Tables("TESTMAG").Rows(0).Item("tm_serie").ToString, NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_anno").ToString), NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_numdoc").ToString), True, True, strError, dbConn)

                    ' AggNuma returning 0 means it failed and left its reason in strError. The
                    ' reason is raised as NTSException after the rollback.
                    If nProg = 0 Then
                        If IsInTrans Then AnnullaTrans()
                        dbConn.Close()
                        Throw New SytaVan.NTSException(strError)

                    ElseIf nProg <> NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_numdoc").ToString) Or strError <> "" Then
                        ' The requested number was already used, or AggNuma warned. The new number
                        ' is written into the header row and the method returns False with "*N*"
                        ' in front of strError, so the caller can offer the new number and save
                        ' again.
                        If IsInTrans Then AnnullaTrans()
                        strError = "*N*" & strError
                        ds.Tables("TESTMAG").Rows(0).Item("tm_numdoc") = nProg
                        dbConn.Close()
                        Return False
                    End If

                End If

                ' The protocol counter key is "A", then tm_alfpro, then tm_nregiva padded to three
                ' digits. For example, tm_alfpro "" and tm_nregiva 2 give "A 002".
                If bAggnumprot Then
                    strAlfpro = NTSCStr(ds.Tables("TESTMAG").Rows(0).Item("tm_alfpro"))
                    ' An empty tm_alfpro is replaced by a single space so the key keeps a fixed
                    ' layout.
                    If strAlfpro = "" Then strAlfpro = " "
                    nProg = AggNuma(ds.Tables("TESTMAG").Rows(0).Item("codditt").ToString, "P", "A" & strAlfpro & NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_nregiva")).ToString("000"), NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_anno").ToString), NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_numprot")), True, False, strError, dbConn)
                    If nProg = 0 Then
                        If IsInTrans Then AnnullaTrans()
                        dbConn.Close()
                        Throw New SytaVan.NTSException(strError)

                    ElseIf nProg <> NTSCInt(ds.Tables("TESTMAG").Rows(0).Item("tm_numprot")) Then
                        ' A changed protocol number is not a failure. The row gets the new number
                        ' and strError gets a message that carries it between "|" marks, while the
                        ' save continues and can still return True with strError set.
                        ds.Tables("TESTMAG").Rows(0).Item("tm_numprot") = nProg
                        strError = oApp.Tr(Me, 128928328832648230, "Il protocollo acquisti assegnato a questo documento ricevuto è già stato utilizzato da un altro utente; il nuovo numero di protocollo assegnato è |" & nProg.ToString & "|")
                    End If

                End If

                ' The column list and the values are both built from TESTMAG and its first row, so
                ' the insert writes whatever columns that table holds, including ones changed by
                ' the code above.
                strSQL = "INSERT INTO testmag " & Me.GetQueryInsertField(ds.Tables("TESTMAG"), "tm_")
                strValues = Me.GetQueryInsertValue(ds.Tables("TESTMAG"), ds.Tables("TESTMAG").Rows(0), "tm_")

                nRowsAffected = Execute(strSQL & " VALUES " & strValues, , dbConn)
                ' Execute returning -1 is treated as a failed write. The method rolls back, closes
                ' the connection and throws instead of returning False.
                If nRowsAffected = -1 Then
                    If IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Throw New SytaVan.NTSException(oApp.Tr(Me, 127791221369687500, "Si è verificato un errore in fase di scrittura testata Documento: Documento non salvato"))
                End If

                strSQL = "INSERT INTO testmagc " & Me.GetQueryInsertField(ds.Tables("TESTMAGC"), "tm_")
                strValues = Me.GetQueryInsertValue(ds.Tables("TESTMAGC"), ds.Tables("TESTMAGC").Rows(0), "tm_")

                nRowsAffected = Execute(strSQL & " VALUES " & strValues, , dbConn)
                If nRowsAffected = -1 Then
                    If IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Throw New SytaVan.NTSException(oApp.Tr(Me, 128656110249687500, "Si è verificato un errore in fase di scrittura testata Documento - dettaglio contropartite: Documento non salvato"))
                End If

                ' The linked delivery documents are stamped inside the same transaction, so a
                ' failure there also undoes the header inserts and the earlier deletion.
                If Not SalvaDocumentoAggiornaBoll(ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, bCa2, bConsentiModifFlspinc, bSostituisciCodicePagamento) Then
                    If IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

            End If

            ' Commit happens only after every step above has succeeded, and AcceptChanges runs
            ' only after the commit. A failed save therefore leaves the DataSet's pending changes
            ' in place for a retry.
            ChiudiTrans()
            dbConn.Close()

            ds.AcceptChanges()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            If Not dbConn Is Nothing Then If dbConn.State = ConnectionState.Open Then dbConn.Close()

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            ' Errors while releasing the TTKEYS id are swallowed, so they never replace the result
            ' or the exception of the save itself.
            Try
                If bCa2 Then
                    ResetTblInstId("TTKEYS", False, lIITtkeys)
                End If
            Catch

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Defaults both bCa2 and bConsentiModifFlspinc to False and calls the six-argument overload
    ''' directly.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAggiornaBoll(ByRef ds As DataSet, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef dbConn As DbConnection) As Boolean

        Try
            Return SalvaDocumentoAggiornaBoll(ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, False, False)
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Adds bConsentiModifFlspinc as False after the hook check. The hook returns only the DataSet
    ''' and the result.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAggiornaBoll(ByRef ds As DataSet, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef dbConn As DbConnection, ByVal bCa2 As Boolean) As Boolean

        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, bCa2})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                ds = CType(Params(0), DataSet)
                Return CBool(objVar)
            End If

            Return SalvaDocumentoAggiornaBoll(ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, bCa2, False)

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Adds bSostituisciCodicePagamento as False after the hook check.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAggiornaBoll(ByRef ds As DataSet, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef dbConn As DbConnection, ByVal bCa2 As Boolean, ByVal bConsentiModifFlspinc As Boolean) As Boolean

        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, bCa2, bConsentiModifFlspinc})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                ds = CType(Params(0), DataSet)
                Return CBool(objVar)
            End If

            Return SalvaDocumentoAggiornaBoll(ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, bCa2, bConsentiModifFlspinc, False)

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Copies this invoice's key, dates, bank and payment fields onto every delivery document in
    ''' ELENCODDT through dbConn, which must already hold the open transaction. For bCa2 it also
    ''' drops those documents' unregistered priana2 and pria2comp rows. It returns True unless the
    ''' hook says otherwise, and it does not check the row counts of the updates.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAggiornaBoll(ByRef ds As DataSet, ByVal bConsentiModifCodPagaSc As Boolean, ByVal bNoUpdateTipobf As Boolean, ByRef dbConn As DbConnection, ByVal bCa2 As Boolean, ByVal bConsentiModifFlspinc As Boolean, ByVal bSostituisciCodicePagamento As Boolean) As Boolean

        ' The company setting StornaDDTResoForn defaults to "0", which reads as False. When True,
        ' it changes which documents GetWhereDDT offers and which ones keep their tm_tipobf here.
        Dim bNuovonumerazione As Boolean = CBool(GetSettingBus("BSVEFDIN", "OPZIONI", ".", "StornaDDTResoForn", "0", " ", "0"))

        Dim strSQL As String = ""

        Try

            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {ds, bConsentiModifCodPagaSc, bNoUpdateTipobf, dbConn, bCa2, bConsentiModifFlspinc, bSostituisciCodicePagamento})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                ds = CType(Params(0), DataSet)
                Return CBool(objVar)
            End If


            With ds.Tables("TESTMAG").Rows(0)

                ' The With block makes .Item refer to the invoice header, while r is the delivery
                ' document being updated. Both appear in the statement below.
                For Each r As DataRow In ds.Tables("ELENCODDT").Rows

                    ' The link fields tm_flfatt = 'S', tm_tiporkfat, tm_alffat, tm_numfat and
                    ' tm_annfat are the same ones that ApriDocumento's ELENCODDT query and
                    ' CancellaDocumento's unlink match on. Changing one of them means changing all
                    ' three places.
                    strSQL = "UPDATE testmag SET tm_flfatt = 'S', tm_tiporkfat = " & CStrSQL(.Item("tm_tipork")) & ", tm_alffat = " & CStrSQL(.Item("tm_serie")) & "," & _
                        " tm_numfat = " & .Item("tm_numdoc").ToString & ", tm_annfat = " & .Item("tm_anno").ToString & "," & _
                        " tm_datfat = " & CDataSQL(NTSCDate(.Item("tm_datdoc"))) & ", tm_datapag = " & CDataSQL(NTSCDate(.Item("tm_datapag"))) & ", tm_abi = " & .Item("tm_abi").ToString & ", tm_cab = " & .Item("tm_cab").ToString & "," & _
                        " tm_banc1 = " & CStrSQL(.Item("tm_banc1")) & ", tm_banc2 = " & CStrSQL(.Item("tm_banc2")) & ", tm_codbanc = " & .Item("tm_codbanc").ToString & ", tm_codpaga2 = " & CStrSQL(.Item("tm_codpaga2")) & "," & _
                        " tm_ultagg = " & CDataOraSQL(System.DateTime.Now)

                    ' The payment code is numeric and appended unquoted. It is copied only when
                    ' one of the two flags allows overwriting the delivery document's own code.
                    If bConsentiModifCodPagaSc Or bSostituisciCodicePagamento Then strSQL = strSQL & " , tm_codpaga = " & .Item("tm_codpaga").ToString

                    If bConsentiModifFlspinc Then strSQL = strSQL & " , tm_flspinc = " & CStrSQL(.Item("tm_flspinc").ToString)

                    ' The empty Then branch is deliberate. For a K invoice that covers a B
                    ' document with the setting on, the delivery document keeps its tm_tipobf. In
                    ' every other case tm_tipobf is copied unless bNoUpdateTipobf is set.
                    If NTSCStr(ds.Tables("TESTMAG").Rows(0).Item("tm_tipork")).ToUpper = "K" And _
                        NTSCStr(r.Item("tm_tipork")).ToUpper = "B" And _
                        bNuovonumerazione Then
                    Else
                        If bNoUpdateTipobf = False Then
                            strSQL = strSQL & " ,tm_tipobf = " & .Item("tm_tipobf").ToString
                        End If
                    End If

                    ' The WHERE clause uses the company from the header and the other four key
                    ' parts from the delivery row.
                    strSQL = strSQL & " WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND tm_tipork = " & CStrSQL(r.Item("tm_tipork")) & " AND tm_anno = " & r.Item("tm_anno").ToString & " AND tm_serie = " & CStrSQL(r.Item("tm_serie")) & " AND tm_numdoc = " & r.Item("tm_numdoc").ToString

                    Execute(strSQL, , dbConn)

                    ' For bCa2, the rows of each delivery document in priana2 with pa2_numreg = 0
                    ' are removed. CancellaDocumento rewrites such rows through
                    ' ScriviPriana2DaTestmag after the links are cleared.
                    If bCa2 Then

                        ' pria2comp is deleted first because its rows are found through a subquery
                        ' on priana2. Deleting priana2 first would leave this subquery empty and
                        ' the component rows in place.
                        strSQL = "DELETE FROM pria2comp WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND pac_progr IN " & _
                            "(SELECT pa2_progr FROM priana2 WHERE " & _
                            " codditt = " & CStrSQL(.Item("codditt")) & " AND pa2_numreg = 0 " & _
                            " AND (pa2_mmtipork = " & CStrSQL(r.Item("tm_tipork"))

                        ' A delivery document of type T also matches rows stored with type U.
                        If r.Item("tm_tipork").ToString = "T" Then strSQL = strSQL & " OR pa2_mmtipork = 'U' "

                        strSQL = strSQL & ") AND pa2_mmanno = " & r.Item("tm_anno").ToString & _
                                " AND pa2_mmserie = " & CStrSQL(r.Item("tm_serie")) & _
                                " AND pa2_mmnumdoc = " & r.Item("tm_numdoc").ToString & ")"

                        Execute(strSQL, , dbConn)

                        ' Same filter as the subquery above, now applied to priana2 itself.
                        strSQL = "DELETE FROM priana2 WHERE " & _
                            " codditt = " & CStrSQL(.Item("codditt")) & " AND pa2_numreg = 0 " & _
                            " AND (pa2_mmtipork = " & CStrSQL(r.Item("tm_tipork"))

                        If r.Item("tm_tipork").ToString = "T" Then strSQL = strSQL & " OR pa2_mmtipork = 'U' "

                        strSQL = strSQL & ") AND pa2_mmanno = " & r.Item("tm_anno").ToString & _
                                " AND pa2_mmserie = " & CStrSQL(r.Item("tm_serie")) & _
                                " AND pa2_mmnumdoc = " & r.Item("tm_numdoc").ToString

                        Execute(strSQL, , dbConn)
                    End If

                Next

            End With

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sets tm_flagiva_1 to NULL and refreshes tm_ultagg on this header in a transaction of its
    ''' own, separate from the one used by Salvadocumento. It is meant to run after a completed
    ''' save. It calls AcceptChanges on ds when done, and on error it rolls back, closes the
    ''' connection and rethrows.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAggiornaBollAfterAll(ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Try

            dbConn = Me.ApriDB()
            ApriTrans(dbConn)

            With ds.Tables("TESTMAG").Rows(0)

                ' Numeric key parts go through NTSCInt here, while the text parts are quoted with
                ' CStrSQL.
                strSQL = "UPDATE testmag SET tm_flagiva_1 = NULL, tm_ultagg = " & CDataOraSQL(System.DateTime.Now) & " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                    " AND tm_tipork = " & CStrSQL(.Item("tm_tipork")) & _
                    " AND tm_anno = " & NTSCInt(.Item("tm_anno")) & _
                    " AND tm_serie = " & CStrSQL(.Item("tm_serie")) & _
                    " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))

                Execute(strSQL, , dbConn)

            End With

            ChiudiTrans()
            dbConn.Close()

            ds.AcceptChanges()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()

            If Not dbConn Is Nothing Then If dbConn.State = ConnectionState.Open Then dbConn.Close()

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Defaults bCa2 to False, lIITtkeys to 0 and ds to Nothing. Without ds, the protocol number is
    ''' never released.
    ''' </summary>
    Public Overridable Function CancellaDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strState As String, ByRef dbConn As DbConnection) As Boolean

        Try
            Return CancellaDocumento(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, strState, dbConn, False, 0, Nothing)
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Passes Nothing for ds after the hook check, so protocol release is also skipped on this
    ''' path.
    ''' </summary>
    Public Overridable Function CancellaDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strState As String, ByRef dbConn As DbConnection, ByVal bCa2 As Boolean, ByVal lIITtkeys As Integer) As Boolean

        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, strState, dbConn, bCa2, lIITtkeys})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                Return CBool(objVar)
            End If


            Return CancellaDocumento(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, strState, dbConn, bCa2, lIITtkeys, Nothing)
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Runs inside the caller's transaction on dbConn. It clears the invoice link on the covered
    ''' delivery documents, deletes the testmag and testmagc rows, and for strState D or E also
    ''' releases the document number and, when allowed, the protocol number. A False from DelNuma
    ''' rolls back and closes the connection here. A False from ScriviPriana2DaTestmag leaves the
    ''' rollback to the caller, as Salvadocumento does.
    ''' </summary>
    Public Overridable Function CancellaDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strState As String, ByRef dbConn As DbConnection, ByVal bCa2 As Boolean, ByVal lIITtkeys As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim strTipoNumeratore As String = ""

        Dim dttPrira2 As New DataTable

        Try

            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, strState, dbConn, bCa2, lIITtkeys, ds})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                Return CBool(objVar)
            End If

            ' Before the links are cleared, the delivery documents still linked to this invoice
            ' are read, and each is passed to ScriviPriana2DaTestmag with the reserved TTKEYS id.
            If bCa2 Then

                strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc " & _
                            " FROM testmag WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tm_tiporkfat = " & CStrSQL(strTipoDoc) & _
                            " AND tm_annfat = " & nAnno & _
                            " AND tm_alffat = " & CStrSQL(strSerie) & _
                            " AND tm_numfat = " & lNumdoc

                ' The read goes through dbConn, so it runs inside the open transaction.
                dttPrira2 = OpenRecordset(strSQL, , dbConn)

                For Each dr As DataRow In dttPrira2.Rows
                    If Not ScriviPriana2DaTestmag(NTSCStr(strDitta), NTSCStr(dr.Item("tm_tipork").ToString), NTSCInt(dr.Item("tm_anno")), NTSCStr(dr.Item("tm_serie").ToString), NTSCInt(dr.Item("tm_numdoc")), NTSCStr(dr.Item("tm_datdoc")), dbConn, lIITtkeys) Then
                        Return False
                    End If
                Next

                dttPrira2.Clear()

            End If

            ' Only rows still flagged 'S' and pointing at this invoice are reset. Documents linked
            ' to other invoices are untouched. The series is reset to a single space and the dates
            ' to Null.
            strSQL = "UPDATE testmag " & _
                        " SET tm_flfatt = 'N', tm_alffat = ' ', tm_numfat = 0, tm_datfat = Null, tm_annfat = 0, " & _
                        " tm_tiporkfat = ' ', tm_ultagg = " & CDataOraSQL(Now) & _
                        "  WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND tm_flfatt = 'S' AND tm_tiporkfat = " & CStrSQL(strTipoDoc) & _
                        " AND tm_annfat = " & nAnno & _
                        " AND tm_numfat = " & lNumdoc & _
                        " AND tm_alffat = " & CStrSQL(strSerie)


            Execute(strSQL, , dbConn)

            ' Both header tables are deleted by the full five-part key. The header must be
            ' inserted again in the same transaction, or the document is gone.
            strSQL = "DELETE testmag WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND tm_tipork = " & CStrSQL(strTipoDoc) & _
                                " AND tm_anno = " & nAnno & _
                                " AND tm_numdoc = " & lNumdoc & _
                                " AND tm_serie = " & CStrSQL(strSerie)

            Execute(strSQL, , dbConn)

            strSQL = "DELETE testmagc WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND tm_tipork = " & CStrSQL(strTipoDoc) & _
                    " AND tm_anno = " & nAnno & _
                    " AND tm_numdoc = " & lNumdoc & _
                    " AND tm_serie = " & CStrSQL(strSerie)

            Execute(strSQL, , dbConn)

            ' Numbers are given back only for D and E. Other states, such as a plain re-save, keep
            ' the number because the same document is inserted again.
            If strState = "D" Or strState = "E" Then

                ' Types outside the Select keep their own letter as numerator type. For example,
                ' "K" becomes "L", while any unmapped type is passed unchanged.
                strTipoNumeratore = strTipoDoc

                Select Case strTipoNumeratore
                    Case "D", "£"
                        strTipoNumeratore = "A"
                    Case "K", "("
                        strTipoNumeratore = "L"
                    Case "P"
                        strTipoNumeratore = "S"
                End Select

                ' DelNuma gets the document's year, series and number so that the counter can be
                ' released for this number.
                If Not DelNuma(strDitta, strTipoNumeratore, strSerie, nAnno, lNumdoc, dbConn) Then
                    If IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If


                ' ELIMINAZIONE PROTOCOLLO

                If ds IsNot Nothing Then
                    ' The protocol number is released only for K and ( documents that have a
                    ' nonzero tm_numprot and tm_nregiva and whose tm_flcont is "N". The counter
                    ' key is "A", then tm_alfpro as stored, then tm_nregiva padded to three
                    ' digits. Unlike the save path, this does not replace an empty tm_alfpro with
                    ' a space.
                    With ds.Tables("TESTMAG").Rows(0)
                        If (strTipoDoc = "K" Or strTipoDoc = "(") And NTSCInt(.Item("tm_numprot")) <> 0 And NTSCInt(.Item("tm_nregiva")) <> 0 And NTSCStr(.Item("tm_flcont")) = "N" Then
                            If Not DelNuma(ds.Tables("TESTMAG").Rows(0).Item("codditt").ToString, "P", "A" & NTSCStr(.Item("tm_alfpro")) & NTSCInt(.Item("tm_nregiva")).ToString("000"), NTSCInt(.Item("tm_anno")), NTSCInt(.Item("tm_numprot")), dbConn) Then
                                If IsInTrans Then AnnullaTrans()
                                dbConn.Close()
                                Return False
                            End If

                        End If
                    End With
                End If

            End If

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            If Not dbConn Is Nothing Then If dbConn.State = ConnectionState.Open Then dbConn.Close()

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            dttPrira2.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Passes an empty string for the ByRef strAlfpro, so the series letter found is discarded.
    ''' </summary>
    Public Overridable Function GetNregivaPerNumprot(ByVal strDitta As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer

        Try
            Return GetNregivaPerNumprot(strDitta, strSerie, nAnno, "")
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads the tabnuma row of type 'L' for this series and year, which is the numerator letter
    ''' this class passes to AggNuma for K and ( documents. It returns tb_numval and sets strAlfpro
    ''' from tb_alfpro. When no row exists it returns 0 and leaves strAlfpro empty.
    ''' </summary>
    Public Overridable Function GetNregivaPerNumprot(ByVal strDitta As String, ByVal strSerie As String, ByVal nAnno As Integer, ByRef strAlfpro As String) As Integer

        Dim strSQL As String = ""
        Dim dttTest As New DataTable
        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {strDitta, strSerie, nAnno, strAlfpro})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                strAlfpro = NTSCStr(Params(3))
                Return NTSCInt(objVar)
            End If

            strAlfpro = ""

            strSQL = "SELECT tb_numval, tb_alfpro FROM tabnuma WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND tb_numtipo = 'L'" & _
                    " AND tb_numserie = " & CStrSQL(strSerie) & _
                    " AND tb_numcodl = " & nAnno
            dttTest = OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTest.Rows.Count > 0 Then
                strAlfpro = NTSCStr(dttTest.Rows(0).Item("tb_alfpro"))
                Return NTSCInt(dttTest.Rows(0).Item("tb_numval"))
            End If

            Return 0
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            dttTest.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Returns tm_ultagg of the given document, or 01/01/1900 when no row matches. Type W is read
    ''' from testprb instead of testmag.
    ''' </summary>
    Public Overridable Function GetTimeStamp(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As DateTime

        Dim strSQL As String = ""
        Dim dttTest As New DataTable
        Dim dtmTimeStamp As DateTime

        Try

            ' The default is set before the query, so a missing document yields the fixed early
            ' date rather than an exception.
            dtmTimeStamp = NTSCDate(IntSetDate("01/01/1900"))
            strSQL = "SELECT tm_ultagg FROM " & IIf(strTipoDoc = "W", "testprb", "testmag").ToString & " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND tm_tipork = " & CStrSQL(strTipoDoc) & _
                    " AND tm_anno = " & nAnno & _
                    " AND tm_serie = " & CStrSQL(strSerie) & _
                    " AND tm_numdoc = " & lNumdoc
            dttTest = OpenRecordset(strSQL)
            If dttTest.Rows.Count > 0 Then
                dtmTimeStamp = NTSCDate(dttTest.Rows(0).Item("tm_ultagg"))
            End If

            Return dtmTimeStamp

        Catch ex As Exception

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Builds the WHERE fragment that selects the delivery documents this invoice may cover. It
    ''' filters by document type, by account (optionally through the invoicing account), by not yet
    ''' invoiced or invoiced by this same document, by tb_flresocl, and excludes the rows already in
    ''' dttDTT. The fragment names tb_flresocl without a table, so the caller's query must join a
    ''' table that has that column. The fragment has no leading AND.
    ''' </summary>
    Public Overridable Function GetWhereDDT(ByVal strDitta As String, ByVal bDocemesso As Boolean, ByVal strUsaContoFattDoc As String, ByVal lConto As Integer, ByVal bUsaContoFatt As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bIgnoraSegueFatturaSuDocRic As Boolean, ByRef dttDTT As DataTable) As String

        Dim bNuovonumerazione As Boolean = CBool(GetSettingBus("BSVEFDIN", "OPZIONI", ".", "StornaDDTResoForn", "0", " ", "0"))

        Dim strRes As String = ""

        Try

            ' Type £ draws only on M documents and ( only on B documents. For other types, an
            ' issued invoice draws on B or F, and a received one on M or T.
            If strTipoDoc = "£" Then
                strRes = " (tm_tipork = 'M') "
            ElseIf strTipoDoc = "(" Then
                strRes = " (tm_tipork = 'B') "
            Else
                If bDocemesso Then
                    strRes = " (tm_tipork = 'B' OR tm_tipork = 'F') "
                ElseIf strTipoDoc = "K" And bNuovonumerazione Then
                    ' For K with the StornaDDTResoForn setting on, B documents are also offered.
                    ' They must belong to the same account and have tb_flresocl other than 'N'.
                    strRes = " ((tm_tipork = 'M' OR tm_tipork = 'T') OR (tm_tipork = 'B' AND tm_conto = " & lConto & " AND tb_flresocl <> 'N'))"
                Else
                    strRes = " (tm_tipork = 'M' OR tm_tipork = 'T') "
                End If
            End If

            ' For lConto 100 and strUsaContoFattDoc "0", this step adds " AND ((tm_conto = 100) ".
            strRes = strRes & " AND ((tm_conto = " & lConto

            ' With "-1" or "2", a document matches on its own account only when it has no separate
            ' invoicing account (tm_contfatt = 0). It also matches any document whose tm_contfatt
            ' is lConto.
            If strUsaContoFattDoc = "-1" Or strUsaContoFattDoc = "2" Then
                strRes = strRes & " AND tm_contfatt = 0) "
            Else
                strRes = strRes & ") "
            End If

            ' Otherwise, bUsaContoFatt widens the match to documents of every account whose
            ' an_contfatt in anagra is lConto.
            If strUsaContoFattDoc = "-1" Or strUsaContoFattDoc = "2" Then
                strRes = strRes & " OR tm_contfatt = " & lConto
            ElseIf bUsaContoFatt Then
                strRes = strRes & " OR tm_conto IN (SELECT an_conto FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_contfatt = " & lConto & ")"
            End If

            ' Documents already linked to this very invoice stay selectable, so reopening a saved
            ' invoice still finds its own delivery documents.
            strRes = strRes & ") AND (tm_flfatt <> 'S' OR (tm_flfatt = 'S' AND tm_tiporkfat = " & CStrSQL(strTipoDoc) & " AND tm_annfat = " & nAnno & " AND tm_alffat = " & CStrSQL(strSerie) & " AND tm_numfat = " & lNumdoc & "))"

            ' D and £ require tb_flresocl 'S', and P requires 'F'. The remaining types require 'S'
            ' unless bIgnoraSegueFatturaSuDocRic is set.
            If strTipoDoc = "D" Or strTipoDoc = "£" Then
                strRes = strRes & " AND tb_flresocl ='S'"
            ElseIf strTipoDoc = "P" Then
                strRes = strRes & " AND tb_flresocl ='F'"
            Else
                If Not bIgnoraSegueFatturaSuDocRic Then
                    strRes = strRes & " AND tb_flresocl ='S'"
                End If
            End If

            ' Each row of dttDTT becomes one excluded key, so documents already on the invoice are
            ' not offered twice.
            If dttDTT.Rows.Count > 0 Then

                strRes = strRes & " AND NOT ("
                For Each dr As DataRow In dttDTT.Rows
                    strRes = strRes & "(tm_tipork = " & CStrSQL(dr("tm_tipork")) & _
                        " AND tm_anno = " & dr("tm_anno").ToString & _
                        " AND tm_serie = " & CStrSQL(dr("tm_serie")) & _
                        " AND tm_numdoc = " & dr("tm_numdoc").ToString & _
                        ") OR "
                Next

                ' Removes the final " OR " (four characters). With two rows, "(a) OR (b) OR "
                ' becomes "(a) OR (b)" and then gets " )". When dttDTT is empty, no NOT clause is
                ' added.
                strRes = strRes.Substring(0, strRes.Length - 4) & " )"
            End If

            Return strRes

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strRes, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads one header with all testmag columns plus tm_dianno and tm_dinumero from testmagc. The
    ''' inner join finds nothing when the companion row is missing. It always returns True.
    ''' </summary>
    Public Overridable Function GetTestmagDDT(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = " SELECT testmag.*, testmagc.tm_dianno, testmagc.tm_dinumero " & _
                " FROM testmag" & _
                " INNER JOIN testmagc ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork AND testmag.tm_anno = testmagc.tm_anno " & _
                                              "AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc" & _
                " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                " AND testmag.tm_tipork = " & CStrSQL(strTipoDoc) & _
                " AND testmag.tm_anno = " & nAnno & _
                " AND testmag.tm_serie = " & CStrSQL(strSerie) & _
                " AND testmag.tm_numdoc = " & lNumdoc

            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Only returns the SQL text and does not run it. The columns are renamed to the short aliases
    ''' tipork, anno, serie, numero, conto, valuta, scorpo, agente and destin. With the full key in
    ''' the WHERE clause, the ORDER BY has at most one row to sort.
    ''' </summary>
    Public Overridable Function GetQueryStampaPdf(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String

        Dim strSQL As String = ""

        Try

            strSQL = " SELECT tm_tipork as tipork, tm_anno as anno, tm_serie as serie, tm_numdoc as numero, tm_conto as conto, tm_valuta as valuta, tm_scorpo as scorpo, tm_codagen as agente, tm_coddest AS destin" & _
                " FROM testmag " & _
                " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                " AND tm_tipork = " & CStrSQL(strTipoDoc) & _
                " AND tm_anno = " & nAnno & _
                " AND tm_serie = " & CStrSQL(strSerie) & _
                " AND tm_numdoc = " & lNumdoc.ToString & _
                " ORDER BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc "

            Return strSQL

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Passes -1 as the number, which makes the main overload return the date and type of the
    ''' highest-numbered document in the group.
    ''' </summary>
    Public Overridable Function DocConDataAnteriore(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByRef strDatdocOut As String, ByRef strTiporkOut As String) As Boolean

        Try
            Return DocConDataAnteriore(strDitta, strTipork, nAnno, strSerie, strDatdocOut, strTiporkOut, -1, "", "")
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Finds the dates of documents that neighbour a number within the same numbering group, year
    ''' and series. With lNumdoc &lt; 0, it returns True and fills only the first pair from the
    ''' highest-numbered document, or returns False when there is none. Otherwise it always returns
    ''' True, fills strDatdocOut/strTiporkOut from the nearest lower number and
    ''' strDatdocOut1/strTiporkOut1 from the nearest higher number, and leaves a pair empty when no
    ''' such document exists. For example, with numbers 3, 5 and 9 on file and lNumdoc 5, the pairs
    ''' come from 3 and 9.
    ''' </summary>
    Public Overridable Function DocConDataAnteriore(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByRef strDatdocOut As String, ByRef strTiporkOut As String, ByVal lNumdoc As Integer, ByRef strDatdocOut1 As String, ByRef strTiporkOut1 As String) As Boolean

        Dim dtt As New DataTable
        Dim strSQL As String = ""
        Dim strListaTipoDoc As String = ""


        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {strDitta, strTipork, nAnno, strSerie, strDatdocOut, strTiporkOut, lNumdoc, strDatdocOut1, strTiporkOut1})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                strDatdocOut = NTSCStr(Params(4))
                strTiporkOut = NTSCStr(Params(5))

                strDatdocOut1 = NTSCStr(Params(7))
                strTiporkOut1 = NTSCStr(Params(8))

                Return CBool(objVar)
            End If

            strDatdocOut = ""
            strTiporkOut = ""
            strDatdocOut1 = ""
            strTiporkOut1 = ""

            ' Documents that share a counter are compared together, so the neighbours of a D
            ' invoice may be A, E, N or £ documents.
            Select Case strTipork
                Case "A", "D", "E", "N", "£"
                    strListaTipoDoc = "'A', 'D', 'E', 'N', '£'"
                Case "L", "K", "J", "("
                    strListaTipoDoc = "'L', 'K', 'J', '('"
                Case "F", "I"
                    strListaTipoDoc = "'F', 'I'"
                Case "S", "P"
                    strListaTipoDoc = "'S', 'P'"
            End Select

            ' All four outputs are cleared first, so a pair that is not found comes back empty
            ' rather than keeping the caller's old value.
            If lNumdoc < 0 Then

                strSQL = "SELECT TOP 1 tm_datdoc, tm_tipork FROM testmag WHERE" & _
                         " codditt = " & CStrSQL(strDitta) & _
                         " AND tm_tipork IN (" & strListaTipoDoc & ")" & _
                         " AND tm_anno = " & nAnno & _
                         " AND tm_serie = " & CStrSQL(strSerie) & _
                         " ORDER BY tm_numdoc DESC"


                dtt = OpenRecordset(strSQL)
                If dtt.Rows.Count > 0 Then
                    strDatdocOut = NTSCStr(dtt.Rows(0).Item("tm_datdoc"))
                    strTiporkOut = NTSCStr(dtt.Rows(0).Item("tm_tipork"))
                    Return True
                End If

            Else

                ' The lower neighbour is the highest number below lNumdoc. The document with
                ' lNumdoc itself is never picked.
                strSQL = "SELECT TOP 1 tm_datdoc, tm_tipork, tm_numdoc FROM testmag WHERE" & _
                         " codditt = " & CStrSQL(strDitta) & _
                         " AND tm_tipork IN (" & strListaTipoDoc & ")" & _
                         " AND tm_anno = " & nAnno & _
                         " AND tm_serie = " & CStrSQL(strSerie) & _
                         " AND tm_numdoc < " & lNumdoc & _
                         " ORDER BY tm_numdoc DESC"


                dtt = OpenRecordset(strSQL)
                If dtt.Rows.Count > 0 Then
                    strDatdocOut = NTSCStr(dtt.Rows(0).Item("tm_datdoc"))
                    strTiporkOut = NTSCStr(dtt.Rows(0).Item("tm_tipork"))
                End If

                ' The second query is the first one with the comparison and the sort order flipped,
                ' so the texts " AND tm_numdoc < " and " ORDER BY tm_numdoc DESC" must stay exactly
                ' as written above for Replace to find them.
                strSQL = strSQL.Replace(" AND tm_numdoc < ", " AND tm_numdoc > ").Replace(" ORDER BY tm_numdoc DESC", " ORDER BY tm_numdoc ASC")

                dtt = OpenRecordset(strSQL)
                If dtt.Rows.Count > 0 Then
                    strDatdocOut1 = NTSCStr(dtt.Rows(0).Item("tm_datdoc"))
                    strTiporkOut1 = NTSCStr(dtt.Rows(0).Item("tm_tipork"))
                End If

                Return True

            End If


            Return False

        Catch ex As Exception

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            dtt.Clear()
            dtt.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Adds up mm_quant from movmag for each delivery document in dttDTT and returns the grand
    ''' total. It returns 0 when dttDTT is empty. The running sum is kept in the function's own
    ''' name.
    ''' </summary>
    Public Overridable Function CalcolaSommaQtaDTTCollegati(ByVal strDitta As String, ByRef dttDTT As DataTable) As Decimal

        CalcolaSommaQtaDTTCollegati = 0

        Dim dtt As New DataTable
        Dim strSQL As String = ""

        Try

            For i As Integer = 0 To dttDTT.Rows.Count - 1

                With dttDTT.Rows(i)
                    strSQL = "SELECT SUM(mm_quant) AS QUANT FROM movmag" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND mm_tipork = " & CStrSQL(NTSCStr(.Item("tm_tipork"))) & _
                                " AND mm_anno = " & NTSCInt(.Item("tm_anno")) & _
                                " AND mm_serie = " & CStrSQL(NTSCStr(.Item("tm_serie"))) & _
                                " AND mm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                End With

                ' The aggregate query yields one row even when a document has no lines, and that
                ' row's value goes through NTSCDec before it is added.
                dtt = OpenRecordset(strSQL)
                If dtt.Rows.Count > 0 Then
                    CalcolaSommaQtaDTTCollegati += NTSCDec(dtt.Rows(0).Item("QUANT"))
                End If

                dtt.Clear()
                dtt.Dispose()
            Next

            Return CalcolaSommaQtaDTTCollegati

        Catch ex As Exception

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            dtt.Clear()
            dtt.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Lists the distinct rows in tabduri that belong to the VAT registers touched by the given
    ''' registration. A register matches on type, number and the year of the registration date, and
    ''' only lines with a nonzero mi_nregiva count. It always returns True and puts the rows in
    ''' dttOut.
    ''' </summary>
    Public Overridable Function GetTabduri(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT DISTINCT tb_utipreg, tb_udatreg, tb_unureg " & _
                " FROM tabduri" & _
                " INNER JOIN moviva ON tabduri.codditt = moviva.codditt AND tabduri.tb_utipreg = moviva.mi_tregiva AND tabduri.tb_unumreg = moviva.mi_nregiva AND tabduri.tb_anno = year(moviva.mi_datreg)" & _
                " WHERE moviva.codditt = " & CStrSQL(strDitta) & _
                " AND moviva.mi_datreg = " & CDataSQL(strDatreg) & _
                " AND moviva.mi_numreg = " & lNumreg.ToString & _
                " AND moviva.mi_nregiva <> 0"

            ' Keeps only entries at or after the given registration. For registration 10 on a
            ' given date, it keeps any later date, and on the same date any tb_unureg of 10 or
            ' more.
            strSQL &= " AND (tb_udatreg > " & CDataSQL(strDatreg) & " OR (tb_udatreg = " & CDataSQL(strDatreg) & " AND tb_unureg >= " & lNumreg.ToString & "))"

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads the due-date rows in scaden (date, number and settled flag) for one instalment of one
    ''' item on the given account. It always returns True, with the rows, possibly none, in dttOut.
    ''' </summary>
    Public Overridable Function GetScadEffetti(ByVal strDitta As String, ByVal lContoEff As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal nRata As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sc_datreg, sc_numreg, sc_flsaldato FROM scaden" & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND sc_conto = " & lContoEff.ToString & _
                " AND sc_annpar = " & nAnnpar.ToString & _
                " AND sc_alfpar = " & CStrSQL(strAlfpar) & _
                " AND sc_numpar = " & lNumpar.ToString & _
                " AND sc_numrata = " & nRata.ToString

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Passes 0 and False as the starting values of the two extra ByRef outputs, which the caller
    ''' then discards.
    ''' </summary>
    Public Overridable Function RitornaCodicePagamentoPerScaglioni(ByVal strDitta As String, ByVal lConto As Integer, ByVal lImportoIn As Decimal, ByRef lImportoOut As Decimal, ByVal nCodpagaIn As Integer, ByRef nCodpagaOut As Integer, ByRef strDespagaOut As String, ByRef bInferioreAImportoMinimo As Boolean) As Boolean

        Try
            Return RitornaCodicePagamentoPerScaglioni(strDitta, lConto, lImportoIn, lImportoOut, nCodpagaIn, nCodpagaOut, strDespagaOut, bInferioreAImportoMinimo, 0, False)
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Picks the account's payment code for the tier that lImportoIn falls into, using the two
    ''' thresholds an_codpagscagl1 and an_codpagscagl2. Below or at the first threshold it picks
    ''' an_codpaga2, at or above the second it picks an_codpaga3, and in between it picks an_codpag.
    ''' A tier is used only if its code is nonzero and differs from nCodpagaIn. It returns False,
    ''' with the outputs untouched, when the account has no thresholds or no tier applies. For
    ''' example, with thresholds 1000 and 5000, amount 800 gives an_codpaga2, 6000 gives
    ''' an_codpaga3, and 3000 gives an_codpag.
    ''' </summary>
    Public Overridable Function RitornaCodicePagamentoPerScaglioni(ByVal strDitta As String, ByVal lConto As Integer, ByVal lImportoIn As Decimal, ByRef lImportoOut As Decimal, ByVal nCodpagaIn As Integer, ByRef nCodpagaOut As Integer, ByRef strDespagaOut As String, ByRef bInferioreAImportoMinimo As Boolean, ByRef lImportoOut2 As Decimal, ByRef bInferioreAImportoMassimo As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim dttAnagra As New DataTable

        Try
            Dim objVar As Object = Nothing

            Dim Params As New System.Collections.ArrayList(New Object() {strDitta, lConto, lImportoIn, lImportoOut, nCodpagaIn, nCodpagaOut, strDespagaOut, bInferioreAImportoMinimo, lImportoOut2, bInferioreAImportoMassimo})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, Params, objVar) Then
                lImportoOut = NTSCDec(Params(3))
                nCodpagaOut = NTSCInt(Params(5))
                strDespagaOut = NTSCStr(Params(6))
                bInferioreAImportoMinimo = CBool(Params(7))

                lImportoOut2 = NTSCDec(Params(8))
                bInferioreAImportoMassimo = CBool(Params(9))

                Return CBool(objVar)
            End If

            ' The aliases are crossed: Despaga1 describes an_codpaga2, Despaga2 describes
            ' an_codpaga3, and Despaga describes an_codpag. The WHERE clause skips accounts where
            ' both thresholds are zero.
            strSQL = "SELECT an_codpag, an_codpaga2, an_codpaga3, an_codpagscagl1, an_codpagscagl2," & _
                " tabpaga_1.tb_despaga AS Despaga1, tabpaga_2.tb_despaga AS Despaga2, tabpaga_3.tb_despaga AS Despaga " & _
                " FROM anagra" & _
                " LEFT JOIN tabpaga AS tabpaga_1 ON anagra.an_codpaga2 = tabpaga_1.tb_codpaga" & _
                " LEFT JOIN tabpaga AS tabpaga_2 ON anagra.an_codpaga3 = tabpaga_2.tb_codpaga" & _
                " LEFT JOIN tabpaga AS tabpaga_3 ON anagra.an_codpag = tabpaga_3.tb_codpaga" & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND an_conto = " & lConto & _
                " AND (an_codpagscagl1 <> 0 OR an_codpagscagl2 <> 0)"
            dttAnagra = OpenRecordset(strSQL)

            ' No row means the account has no tiered payment, so the caller keeps its own code.
            If dttAnagra.Rows.Count = 0 Then
                Return False
            Else
                With dttAnagra.Rows(0)

                    ' The first tier is checked first, so an amount equal to the first threshold,
                    ' such as 1000, takes an_codpaga2 even though the middle tier also starts at
                    ' that value. Both flags come back True, lImportoOut is the first threshold
                    ' and lImportoOut2 is 0.
                    If NTSCInt(.Item("an_codpaga2")) <> 0 And _
                        NTSCInt(.Item("an_codpaga2")) <> nCodpagaIn And _
                        NTSCDec(.Item("an_codpagscagl1")) <> 0 And _
                        lImportoIn <= NTSCDec(.Item("an_codpagscagl1")) Then

                        nCodpagaOut = NTSCInt(.Item("an_codpaga2"))

                        bInferioreAImportoMinimo = True
                        bInferioreAImportoMassimo = True

                        lImportoOut = NTSCDec(.Item("an_codpagscagl1"))

                        lImportoOut2 = 0

                        strDespagaOut = NTSCStr(.Item("Despaga1"))

                        Return True

                    ElseIf NTSCInt(.Item("an_codpaga3")) <> 0 And _
                        NTSCInt(.Item("an_codpaga3")) <> nCodpagaIn And _
                        NTSCDec(.Item("an_codpagscagl2")) <> 0 And _
                        lImportoIn >= NTSCDec(.Item("an_codpagscagl2")) Then

                        ' High tier: both flags come back False, lImportoOut is the second
                        ' threshold and lImportoOut2 is 0.
                        nCodpagaOut = NTSCInt(.Item("an_codpaga3"))

                        bInferioreAImportoMinimo = False
                        bInferioreAImportoMassimo = False

                        lImportoOut = NTSCDec(.Item("an_codpagscagl2"))

                        lImportoOut2 = 0

                        strDespagaOut = NTSCStr(.Item("Despaga2"))

                        Return True

                    ElseIf NTSCInt(.Item("an_codpag")) <> 0 And _
                        NTSCInt(.Item("an_codpag")) <> nCodpagaIn And _
                        NTSCDec(.Item("an_codpagscagl1")) <> 0 And _
                        lImportoIn >= NTSCDec(.Item("an_codpagscagl1")) And _
                        NTSCDec(.Item("an_codpagscagl2")) <> 0 And _
                        lImportoIn < NTSCDec(.Item("an_codpagscagl2")) Then

                        ' Middle tier: it needs both thresholds to be nonzero. It returns the two
                        ' thresholds as the lower and upper bound, with bInferioreAImportoMinimo
                        ' False and bInferioreAImportoMassimo True.
                        nCodpagaOut = NTSCInt(.Item("an_codpag"))

                        bInferioreAImportoMinimo = False
                        bInferioreAImportoMassimo = True

                        lImportoOut = NTSCDec(.Item("an_codpagscagl1"))
                        lImportoOut2 = NTSCDec(.Item("an_codpagscagl2"))

                        strDespagaOut = NTSCStr(.Item("Despaga"))

                        Return True

                    End If

                End With
            End If

            ' Reached when a row exists but no tier applies, for example because the tier's code
            ' equals nCodpagaIn.
            Return False

        Catch ex As Exception

            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            dttAnagra.Clear()
            dttAnagra.Dispose()

        End Try

    End Function

End Class
