' Adds methods to CLDCGPRIN that write follow-up rows after a prima nota registration and answer
' questions about IVA registrations, all through SQL text sent with OpenRecordset and Execute.
' AggiornaRegProfess_StornoContiSospesi reads the suspended rows of a paid invoice from prinot and
' writes a pair of reversing rows for each one under causale 9998, numbering them with the shared
' counter gnCrighe. AggiornaRegRitenute and AggiornaRegCespiti copy rows from the RITENUT, PAGCOMP
' and MOVCESP tables of a DataSet into the matching database tables; ritenut rows are updated
' first and inserted only when nothing was updated. The three read-only checks query moviva and
' tablipe and report through a Boolean or a ByRef date string. Every method passes any exception
' to GestError together with its last SQL text and rethrows it as NTSException.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE
#Region "Metodi"

    ''' /// <summary>
    ''' Gestione tabella PRINOT
    ''' Aggiorno la registrazione professionisti di storno degli incassi fattura 
    ''' </summary>
    Public Overridable Function AggiornaRegProfess_StornoContiSospesi(ByVal strDitta As String, _
                                        ByRef dtrIncFat As DataRow, ByVal strDatreg As String, _
                                        ByVal lNumreg As Integer, ByVal lStatus As Integer, _
                                        ByVal nEscomp As Integer, ByVal strDescr As String, _
                                        ByVal strDescauc As String, ByVal strPnint As String, _
                                        ByVal nCodCcos As Integer, ByRef dbConn As System.Data.Common.DbConnection) As Boolean

        Dim strSQL As String
        Dim strSQL1 As String
        Dim dblStornoProf As Decimal
        Dim dblStornoAz As Decimal
        Dim dblPercStorno As Decimal
        Dim dttPrinSosp As New DataTable
        Dim dttContSosp As New DataTable
        Dim i As Integer

        Dim dtrRow As DataRow

        Try

            strSQL = ""

            i = 0
            strSQL1 = ""
            dblPercStorno = 0
            dblStornoProf = 0
            dblStornoAz = 0

            ' A status of -1 skips the whole reversal and still reports success, so no prinot
            ' query or insert is run.
            If lStatus = -1 Then Return True

            ' Cerco nelle registrazioni di prova un pnconto con seguente pndatreg, pnnumreg, pnnumrigareg
            strSQL = "SELECT * FROM prinot WHERE codditt = " & _
                CStrSQL(strDitta) & " AND " & _
                "pn_datreg = " & CDataSQL(dtrIncFat("rxp_datregr").ToString) & " AND " & _
                "pn_numreg = " & dtrIncFat("rxp_numregr").ToString & _
                " AND pn_contodef <> 0 "
            ' Selects the rows of the invoice registration named by rxp_datregr and rxp_numregr in
            ' dtrIncFat whose pn_contodef is non-zero; only those rows get reversed, and when
            ' there are none nothing is inserted and True is returned.
            dttPrinSosp = OpenRecordset(strSQL, , dbConn)

            If dttPrinSosp.Rows.Count > 0 Then

                ' Causale 9998 must exist in tabcauc before the inserts below reference it, so it
                ' is created with its giroconto description only when missing; later calls find it
                ' and skip the insert.
                strSQL = "SELECT * FROM tabcauc WHERE tb_codcauc = 9998"
                dttContSosp = OpenRecordset(strSQL, , dbConn)
                If dttContSosp.Rows.Count = 0 Then
                    strSQL = "INSERT INTO tabcauc " & _
                            "(tb_codcauc, tb_descauc) " & _
                            "VALUES (9998, 'Giroconto Costi/ricavi sospesi')"
                    Execute(strSQL, , dbConn)
                End If
                dttContSosp.Clear()

                For i = 0 To dttPrinSosp.Rows.Count - 1

                    dtrRow = dttPrinSosp.Rows(i)

                    ' A row kept on scadenze stops the whole method with an error; rows already
                    ' inserted for earlier suspended rows in this loop are not removed here.
                    If dtrRow("pn_scadenz").ToString = "S" Then
                        Throw New NTSException(oApp.Tr(Me, 128133539301912928, "Gestione professionisti: " & _
                                               "Errore in fase di generazione righe di storno costi/ricavi sospesi. " & _
                                               "Impossibile generare la riga di storno in quanto nella fattura saldata " & _
                                               "(registrazione del |" & NTSCDate(dtrRow("pn_datreg")).ToShortDateString & _
                                               "| numero |" & dtrRow("pn_numreg").ToString & _
                                               "| il conto |" & dtrRow("pn_conto").ToString & "| è gestito a scadenze!"))
                    End If

                    ' Column list shared by both inserts of each row; both VALUES texts below must
                    ' list exactly these columns in this order, so adding a column means editing
                    ' both of them as well.
                    strSQL1 = "INSERT INTO prinot " & _
                                    "(codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, " & _
                                    "pn_causale, pn_partite, pn_darave, pn_importo, pn_dare, " & _
                                    "pn_avere, pn_datdoc, pn_alfdoc, pn_numdoc, pn_annpar, " & _
                                    "pn_alfpar, pn_numpar, pn_descr, pn_scadenz, pn_escomp, " & _
                                    "pn_controp, pn_fllg, pn_flri, pn_flst, pn_contocf, " & _
                                    "pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, pn_indetr, " & _
                                    "pn_numpro, pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, " & _
                                    "pn_impval, pn_dareval, pn_avereval, pn_codccos, pn_ultdesc, " & _
                                    "pn_cambio, pn_integr, pn_dtcomiva, pn_dtvaluta, pn_datini, " & _
                                    "pn_datfin, pn_ultagg, pn_opnome, pn_spunta, pn_chiusecb, " & _
                                    "pn_dtcomplaf, pn_csriga, pn_movincp, pn_movcron, pn_descauc, " & _
                                    "pn_codstsa, pn_codagr, pn_flcee, pn_flrsm1, pn_flrsm2, " & _
                                    "pn_rivend, pn_mista, pn_codforf, pn_topagr, pn_contodef, " & _
                                    "pn_alfpro, " & _
                                    "pn_tipmovr, pn_tipmovc) "

                    ' Share of the invoice that has been paid, applied to every suspended row. For
                    ' example, rxp_totincpag 600 over xx_netto 1000 gives 0.6, so a row of 250 is
                    ' reversed for 150. A zero xx_netto makes the Decimal division throw, and the
                    ' catch below rethrows it as NTSException.
                    dblPercStorno = NTSCDec(dtrIncFat("rxp_totincpag")) / NTSCDec(dtrIncFat("xx_netto"))

                    ' gnCrighe is a class-level counter that numbers pn_riga in the new
                    ' registration; it advances by two per suspended row and continues from the
                    ' value it holds on entry, so starting at 4, two suspended rows get rows 5 to
                    ' 8.
                    gnCrighe = gnCrighe + 1

                    ' First row of the pair posts on the original pn_conto with the side flipped
                    ' (D becomes A and A becomes D), pn_importo and pn_impval negated, and
                    ' dare/avere and their currency columns swapped before scaling. With a share
                    ' of 0.25, a D row with importo 400 and dare 400 gives an A row with importo
                    ' -100, dare 0 and avere 100.
                    strSQL = "VALUES (" & CStrSQL(strDitta) & ", " & CDataSQL(strDatreg) & ", " & lNumreg.ToString & ", " & gnCrighe.ToString & ", " & _
                              dtrRow("pn_conto").ToString & ", 9998, '" & dtrRow("pn_partite").ToString & "', '" & IIf(dtrRow("pn_darave").ToString = "D", "A", "D").ToString & "', " & _
                              CDblSQL(ArrDbl(ArrDbl(NTSCDec(dtrRow("pn_importo")) * dblPercStorno, TrovaNdec(0)) * (-1), TrovaNdec(0)).ToString) & ", " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_avere")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_dare")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & _
                              CDataSQL(dtrRow("pn_datdoc").ToString) & ", " & CStrSQL(dtrRow("pn_alfdoc").ToString) & ", " & dtrRow("pn_numdoc").ToString & ", " & _
                              dtrRow("PN_ANNPAR").ToString & ", " & CStrSQL(dtrRow("PN_ALFPAR").ToString) & ", " & dtrRow("PN_NUMPAR").ToString & ", " & _
                              CStrSQL(IIf(strDescr = "", " ", strDescr).ToString) & ", '" & dtrRow("pn_scadenz").ToString & "', " & nEscomp.ToString & ", " & _
                              dtrRow("pn_conto").ToString & ", '" & dtrRow("pn_fllg").ToString & "', '" & dtrRow("pn_flri").ToString & "', '" & _
                              dtrRow("pn_flst").ToString & "', " & dtrRow("pn_contocf").ToString & _
                              ", ' ', 0, 0, 0, 0, " & dtrRow("pn_numpro").ToString & _
                              ", 0, 0, ' ', " & dtrRow("pn_codvalu").ToString & ", " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_impval")) * dblPercStorno * (-1), TrovaNdec(0)).ToString) & ", " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_avereval")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrRow("PN_DAREVAL")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & _
                              nCodCcos.ToString & ", " & CStrSQL(dtrRow("pn_ultdesc").ToString) & ", " & CDblSQL(dtrRow("pn_cambio").ToString) & ", '" & strPnint & "', " & CDataSQL(dtrRow("pn_dtcomiva").ToString) & ", " & _
                              CDataSQL(dtrRow("pn_dtvaluta").ToString) & ", " & CDataSQL(dtrRow("pn_datini").ToString) & ", " & CDataSQL(dtrRow("pn_datfin").ToString) & ", " & CDataSQL(Date.Now.ToShortDateString) & ", " & _
                              CStrSQL(oApp.User.Nome) & ", 'N', 'N', " & CDataSQL(dtrRow("pn_dtcomplaf").ToString) & ", 0, '0', '0', " & _
                              CStrSQL(strDescauc) & ", " & dtrRow("pn_codstsa").ToString & ", " & _
                              dtrRow("pn_codagr").ToString & ", '" & dtrRow("pn_flcee").ToString & "', '" & dtrRow("pn_flrsm1").ToString & "', '" & dtrRow("pn_flrsm2").ToString & "', '" & _
                              dtrRow("pn_rivend").ToString & "', '" & dtrRow("pn_mista").ToString & "', " & dtrRow("pn_codforf").ToString & ", " & dtrRow("pn_topagr").ToString & ", 0, " & _
                              CStrSQL(dtrRow("pn_alfpro").ToString) & ", 0, 0)"

                    ' The column list and the VALUES text are joined only here, so if the catch
                    ' reports an insert failure, strSQL holds just the VALUES part.
                    Execute(strSQL1 & " " & strSQL, , dbConn)

                    gnCrighe = gnCrighe + 1

                    ' Second row posts the same scaled amounts on pn_contodef with the original
                    ' side and sign, so the 400 example gives a D row with importo 100, dare 100
                    ' and avere 0, balancing the first row. Both rows use causale 9998, pn_controp
                    ' equal to pn_conto, pn_contodef 0, today as pn_ultagg and the current user's
                    ' name, and a blank strDescr is written as one space.
                    strSQL = "VALUES (" & CStrSQL(strDitta) & ", " & CDataSQL(strDatreg) & ", " & lNumreg.ToString & ", " & gnCrighe.ToString & ", " & _
                              dtrRow("pn_contodef").ToString & ", 9998, '" & dtrRow("pn_partite").ToString & "', '" & dtrRow("pn_darave").ToString & "', " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_importo")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_dare")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrRow("PN_AVERE")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & _
                              CDataSQL(dtrRow("pn_datdoc").ToString) & ", " & CStrSQL(dtrRow("pn_alfdoc").ToString) & ", " & dtrRow("pn_numdoc").ToString & ", " & _
                              dtrRow("PN_ANNPAR").ToString & ", " & CStrSQL(dtrRow("PN_ALFPAR").ToString) & ", " & dtrRow("PN_NUMPAR").ToString & ", " & _
                              CStrSQL(IIf(strDescr = "", " ", strDescr).ToString) & ", '" & dtrRow("pn_scadenz").ToString & "', " & nEscomp.ToString & ", " & _
                              dtrRow("pn_conto").ToString & ", '" & dtrRow("pn_fllg").ToString & "', '" & dtrRow("pn_flri").ToString & "', '" & _
                              dtrRow("pn_flst").ToString & "', " & dtrRow("pn_contocf").ToString & _
                              ", ' ', 0, 0, 0, 0, " & dtrRow("pn_numpro").ToString & _
                              ", 0, 0, ' ', " & dtrRow("pn_codvalu").ToString & ", " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_impval")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & _
                              CDblSQL(ArrDbl(NTSCDec(dtrRow("PN_DAREVAL")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrRow("pn_avereval")) * dblPercStorno, TrovaNdec(0)).ToString) & ", " & _
                              nCodCcos.ToString & ", " & CStrSQL(dtrRow("pn_ultdesc").ToString) & ", " & CDblSQL(dtrRow("pn_cambio").ToString) & ", '" & strPnint & "', " & CDataSQL(dtrRow("pn_dtcomiva").ToString) & ", " & _
                              CDataSQL(dtrRow("pn_dtvaluta").ToString) & ", " & CDataSQL(dtrRow("pn_datini").ToString) & ", " & CDataSQL(dtrRow("pn_datfin").ToString) & ", " & CDataSQL(Date.Now.ToShortDateString) & ", " & _
                              CStrSQL(oApp.User.Nome) & ", 'N', 'N', " & CDataSQL(dtrRow("pn_dtcomplaf").ToString) & ", 0, '0', '0', " & _
                              CStrSQL(strDescauc) & ", " & dtrRow("pn_codstsa").ToString & ", " & _
                              dtrRow("pn_codagr").ToString & ", '" & dtrRow("pn_flcee").ToString & "', '" & dtrRow("pn_flrsm1").ToString & "', '" & dtrRow("pn_flrsm2").ToString & "', '" & _
                              dtrRow("pn_rivend").ToString & "', '" & dtrRow("pn_mista").ToString & "', " & dtrRow("pn_codforf").ToString & ", " & dtrRow("pn_topagr").ToString & ", 0, " & _
                              CStrSQL(dtrRow("pn_alfpro").ToString) & ", 0, 0)"

                    Execute(strSQL1 & " " & strSQL, , dbConn)

                    dtrRow = Nothing

                Next
            End If
            ' dttPrinSosp is cleared whether or not any row was found; True is returned once every
            ' selected row has produced its two inserts.
            dttPrinSosp.Clear()

            Return True

        Catch ex As Exception
            ' Every exception, including the scadenze error above, goes to GestError with the last
            ' strSQL text and is rethrown as NTSException, so this method never returns False.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try


    End Function

    ''' /// <summary>
    ''' Aggiornamento righe di ritenut
    ''' </summary>
    Public Overridable Function AggiornaRegRitenute(ByRef ds As DataSet, ByRef dttTprin As DataTable, _
                                             ByVal bRegistrazIva As Boolean, _
                                             ByVal strDitta As String, _
                                             ByVal strDatreg As String, ByVal lNumreg As Integer, _
                                             ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Dim strSQL1 As String = ""
        Dim i, ii, nUpdate As Integer

        Try

            i = 0
            ii = 0
            nUpdate = 0

            ' An empty PRINOT table ends the method at once, so neither RITENUT nor PAGCOMP rows
            ' are written. Otherwise ritenut rows are handled only for an IVA registration whose
            ' first dttTprin row has pn_tipmovr 1 or 3, or when the first PRINOT row with pn_riga
            ' > 0 has pn_tipmovr 1. VB And/Or evaluate every operand, so dttTprin row 0 and such a
            ' PRINOT row must both exist, or the indexing throws and the catch rethrows it.
            If ds.Tables("PRINOT").Rows.Count = 0 Then
                Return True
            End If

            ' Qui 
            ' - Ho già evitato la gestione delle righe di critenut se la registrazione PN è a 
            'scadenze

            If (bRegistrazIva And (NTSCInt(dttTprin.Rows(0)("pn_tipmovr")) = 1 Or NTSCInt(dttTprin.Rows(0)("pn_tipmovr")) = 3)) _
                Or NTSCInt(ds.Tables("PRINOT").Select("pn_riga > 0")(0)("pn_tipmovr")) = 1 Then

                ' Modifico riga della tabella ritenut collegata alla riga Ptofess
                ' Cliente o Fornitore attraverso il codice progressivo presente nelle Causali
                ' di registrazione, che contiene il collegamento a primanota importi a cascata
                ' Quindi cerco il progressivo negli importi a cascata e aggiorno i valori
                ' in modo che dopo l'aggiornamento di Primanota collegato, anche l'eventuale 
                ' registrazione di iva venga aggiornata in "automatico"

                For i = 0 To ds.Tables("RITENUT").Rows.Count - 1

                    'ritenuta di tipo legale
                    strSQL = "UPDATE ritenut SET ritenut.rt_flcont = 'S', " & _
                            "ritenut.rt_ricfatt = 'S', " & _
                            "ritenut.rt_datreg = " & CDataSQL(strDatreg) & ", " & _
                            "ritenut.rt_numreg = " & lNumreg.ToString & ", " & _
                            "ritenut.rt_rigareg = 1, " & _
                            "ritenut.rt_datdoc = " & CDataSQL(NTSCDate(dttTprin.Rows(0)("pn_datdoc"))) & ", " & _
                            "ritenut.rt_alfdoc = " & CStrSQL(dttTprin.Rows(0)("pn_alfdoc").ToString) & ", " & _
                            "ritenut.rt_numdoc = " & dttTprin.Rows(0)("pn_numdoc").ToString & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND rt_progr = " & ds.Tables("RITENUT").Rows(i)("rt_progr").ToString

                    ' Each RITENUT row is matched on rt_progr, marked 'S' in rt_flcont and
                    ' rt_ricfatt, linked to row 1 of registration strDatreg/lNumreg and given the
                    ' document date, alpha and number of the first dttTprin row; the value Execute
                    ' returns decides whether an insert follows.
                    nUpdate = Execute(strSQL, , dbConn)

                    If nUpdate = 0 Then

                        ' When Execute returns 0 for the update, the whole dataset row is inserted
                        ' instead, with the rt_ columns of RITENUT giving both the field list and
                        ' the values.
                        strSQL = "INSERT INTO ritenut " & GetQueryInsertField(ds.Tables("RITENUT"), "rt_", "")

                        strSQL1 = GetQueryInsertValue(ds.Tables("RITENUT"), ds.Tables("RITENUT").Rows(i), "rt_", "")

                        Execute(strSQL & " VALUES " & strSQL1, , dbConn)

                    End If

                Next

            End If

            ' PAGCOMP rows are inserted outside the condition above, so they are written whenever
            ' PRINOT has rows; the column list is built once from the table and reused for every
            ' row.
            strSQL = "INSERT INTO pagcomp " & GetQueryInsertField(ds.Tables("PAGCOMP"), "rtp_", "")

            For ii = 0 To ds.Tables("PAGCOMP").Rows.Count - 1
                strSQL1 = GetQueryInsertValue(ds.Tables("PAGCOMP"), ds.Tables("PAGCOMP").Rows(ii), "rtp_", "")

                Execute(strSQL & " VALUES " & strSQL1, , dbConn)
            Next

            ' With no PAGCOMP rows the loop does nothing and True is still returned; failures
            ' leave through the catch instead of returning False.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try


    End Function


    ''' /// <summary>
    ''' Aggiornamento righe cespiti
    ''' </summary>
    Public Overridable Function AggiornaRegCespiti(ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim strSQL1 As String = ""
        Dim ii As Integer

        Try
            ii = 0

            ' The movcesp column list is built once from the me_ columns of MOVCESP, then one
            ' INSERT is sent per dataset row; an empty table inserts nothing and still returns
            ' True.
            strSQL = "INSERT INTO movcesp " & GetQueryInsertField(ds.Tables("MOVCESP"), "me_", "")

            For ii = 0 To ds.Tables("MOVCESP").Rows.Count - 1
                strSQL1 = GetQueryInsertValue(ds.Tables("MOVCESP"), ds.Tables("MOVCESP").Rows(ii), "me_", "")

                ' Rows are only inserted, never updated, so calling this twice with the same
                ' dataset sends the same inserts again.
                Execute(strSQL & " VALUES " & strSQL1, , dbConn)
            Next

            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try


    End Function

    ''' <summary>
    ''' Determina se la registrazione Iva è già compresa in stampe definitive
    ''' o in periodi di liquidazione già elaborati
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="dttDitta"></param>
    ''' <param name="strDatreg"></param>
    ''' <param name="lNumreg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function IsRegivaSuBollati(ByVal strDitta As String, ByVal dttDitta As DataTable, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttIn As New DataTable
        Dim bRet As Boolean = False

        Try

            ' Matches moviva rows of the registration marked 'D' in mi_prodef, or whose
            ' mi_dtcomiva is on or before tb_dtulliq or tb_dtulliqtri of the first dttDitta row;
            ' the outer parenthesis opened here is closed by one of the two branches below. For
            ' example, an mi_dtcomiva earlier than tb_dtulliq is enough to return True.
            strSQL = "SELECT mi_prodef, mi_dtcomiva, mi_dtcomplaf from MOVIVA where codditt = " & CStrSQL(strDitta) & " AND " & _
                        "mi_datreg = " & CDataSQL(strDatreg) & " AND " & _
                        "mi_numreg = " & lNumreg & " AND" & _
                        " ((mi_prodef = 'D' OR mi_dtcomiva <=" & CDataSQL(dttDitta.Rows(0)("tb_dtulliq").ToString) & " OR mi_dtcomiva <=" & CDataSQL(dttDitta.Rows(0)("tb_dtulliqtri").ToString) & " ) "

            ' tb_dtulplaf takes part only when it differs from 01/01/1900; then rows with
            ' mi_dtcomplaf on or before it also count, and this branch supplies the extra closing
            ' parenthesis for the clause above.
            If NTSCDate(dttDitta.Rows(0)("tb_dtulplaf")) <> NTSCDate(IntSetDate("01/01/1900")) Then
                strSQL = strSQL & " OR (mi_dtcomplaf <=" & CDataSQL(dttDitta.Rows(0)("tb_dtulplaf").ToString) & " )) "
            Else
                strSQL = strSQL & " ) "
            End If

            ' No connection is passed to OpenRecordset here, unlike the update methods; any
            ' matching row makes the result True.
            dttIn = OpenRecordset(strSQL)

            If (dttIn.Rows.Count > 0) Then
                bRet = True
            End If

            dttIn.Clear()

            Return bRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try

    End Function

    ''' <summary>
    ''' Determina se nella registrazione Iva testata è collegata una 
    ''' fattura di acquisto di bene strumentale 
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="strDatreg"></param>
    ''' <param name="lNumreg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function IsFatturaIEDInc(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttIn As New DataTable
        Dim bRet As Boolean = False

        Try

            ' Looks for other moviva rows whose mi_ieddatregr and mi_iednumregr point at this
            ' registration with mi_iedrigaregr 1. Because mi_datreg and mi_numreg must both
            ' differ, a row that shares either the date or the number of strDatreg/lNumreg is left
            ' out, not only the registration itself.
            strSQL = "SELECT mi_datreg FROM moviva WHERE " & _
                     "mi_ieddatregr = " & CDataSQL(strDatreg) & " AND " & _
                     "mi_iednumregr = " & lNumreg.ToString & " AND " & _
                     "mi_iedrigaregr = 1 AND " & _
                     "codditt = " & CStrSQL(strDitta) & " AND " & _
                     "mi_datreg <> " & CDataSQL(strDatreg) & " AND " & _
                     "mi_numreg <> " & lNumreg.ToString

            dttIn = OpenRecordset(strSQL)

            ' One such row is enough for True; with none the result stays False.
            If (dttIn.Rows.Count > 0) Then
                bRet = True
            End If

            dttIn.Clear()

            Return bRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try

    End Function


    ''' <summary>
    ''' torna la data finemese dell'ultima liquidazione f24 scaricata
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="strDtOut"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetUltimaLiquiInF24(ByVal strDitta As String, ByRef strDtOut As String) As Boolean
        Dim strSQL As String = ""
        Dim dttIn As New DataTable

        Try

            ' strDtOut is preset to 01/01/1900, which is what the caller gets back when tablipe
            ' has no matching period; the Boolean result is True whenever no exception occurs.
            strDtOut = IntSetDate("01/01/1900")

            ' Only periods with tb_lipecodatti 0, a month below 13 and a tb_dataliq other than
            ' 01/01/1900 count, ordered by newest year and month first, so row 0 is the latest
            ' such period.
            strSQL = "SELECT tb_lipeanno, tb_lipemese FROM tablipe WHERE codditt = " & CStrSQL(strDitta) & " AND tb_lipecodatti = 0 AND tb_lipemese < 13" & _
                        " AND tb_dataliq <> " & CDataSQL(IntSetDate("01/01/1900")) & " ORDER BY tb_lipeanno DESC, tb_lipemese DESC"

            dttIn = OpenRecordset(strSQL)

            If (dttIn.Rows.Count > 0) Then
                ' The month is padded to two digits to build the first day of that period, which
                ' is passed to FineMese; month 3 of a year builds "01/03/" followed by that year
                ' before the call.
                strDtOut = FineMese(IntSetDate("01/" & dttIn.Rows(0)("tb_lipemese").ToString.PadLeft(2, "0"c) & "/" & dttIn.Rows(0)("tb_lipeanno").ToString))
            End If

            dttIn.Clear()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try

    End Function


#End Region 'Metodi

End Class
