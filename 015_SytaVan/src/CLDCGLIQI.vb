Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCGLIQI
    Inherits CLD__BASE

#Region " Metodi Public "

    '******************************************************************************
    'Metodo: GetPeriodicita
    'Return: True/False di conferma della riuscita della query
    'Arg: Ditta e anno di cui prendere la periodicità
    'Scopo: Metodo che legge se la gestione delle liquidazioni è mensile o trimestale
    'Ritorna: la periodicità, le gestioni sono: 
    'M = gestione mensile 
    'T = gestione trimestrale 
    '******************************************************************************
    Overridable Function GetPeriodicita(ByVal strDitta As String, ByVal nAnno As Integer, ByRef strMentri As String) As Boolean
        Dim strSQL As String = ""
        Dim dtr As New DataTable
        Try
            ' Stays "M" when the year has no activity rows or when its activities use different
            ' periodicities, because only a single distinct value overrides it.
            strMentri = "M" ' es. default mensile
            strSQL = "SELECT tb_atmentri FROM tabatti " _
            & "WHERE codditt = " & CStrSQL(strDitta) _
            & " AND tb_anno = " & nAnno.ToString _
            & " GROUP BY tb_atmentri "

            dtr = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            ' GROUP BY returns one row per distinct tb_atmentri, so exactly one row means every
            ' activity of the year shares the same periodicity.
            If dtr.Rows.Count = 1 Then
                strMentri = NTSCStr(dtr.Rows(0)("tb_atmentri"))
            End If
            dtr.Clear()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: LiquiSuRegriep
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta anno e periodicità
    'Scopo: Metodo che ritorna se la liquidazione è da fare a livello mensile(per aliquota) o trimestrale senza aliquota se c'è piu di un tipo di regimre iva
    ' nella stessa periodicità
    '******************************************************************************
    Overridable Function LiquiSuRegriep(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentri As String) As Boolean
        Dim strSQL As String = ""
        Dim dtr As New DataTable
        Try
            ' Keeps only register types that occur on more than one register of activities with
            ' this periodicity in the year. For example, two 'V' registers give one row and True,
            ' while one 'V' and one 'A' give no rows and False.
            strSQL = "SELECT COUNT(tb_utipreg) as NREG FROM tabduri " _
            & "INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno " _
            & "WHERE tabduri.codditt = " & CStrSQL(strDitta) _
            & " AND tabduri.tb_anno = " & nAnno.ToString _
            & " AND tb_atmentri = " & CStrSQL(strMentri) & " GROUP BY tb_utipreg HAVING COUNT(tb_utipreg) > 1"

            dtr = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            ' Any returned row means at least one register type is repeated within the
            ' periodicity.
            If dtr.Rows.Count > 0 Then
                dtr.Clear()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: GetFirstNumregTabduri
    'Return: True 
    'Arg: Ditta anno e tipo registro 
    'Scopo: Metodo che ritorna il primo numero di registro di un determinato anno / tipo registro iva
    '******************************************************************************
    Overridable Function GetFirstNumregTabduri(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strTipreg As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            ' Sorting by tb_unumreg ascending puts the lowest register number in the first row.
            ' The table may be empty, and the method still returns True, so callers must check the
            ' row count.
            strSQL = "SELECT * FROM tabduri WHERE codditt = " & CStrSQL(strDitta) _
            & " And tb_anno = " & nAnno.ToString _
            & " AND tb_utipreg = " & CStrSQL(strTipreg) & " ORDER BY tb_unumreg ASC "
            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: TTIncsospHasRecord
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta, ID abbinato e acquisti o vendite
    'Scopo: Metodo che ritorna se la query sulla tab ttincsosp per un determinato periodo trova qualcosa
    '******************************************************************************
    Overridable Function TTIncsospHasRecord(ByVal strDitta As String, ByVal lIITTIncsosp As Integer, ByVal bAcquisti As Boolean) As Boolean
        Try
            ' This overload passes bIvaCassa = False, so it only matches rows with ti_numregor <>
            ' 0.
            Return TTIncsospHasRecord(strDitta, lIITTIncsosp, bAcquisti, False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    Overridable Function TTIncsospHasRecord(ByVal strDitta As String, ByVal lIITTIncsosp As Integer, ByVal bAcquisti As Boolean, ByVal bIvaCassa As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim dtTemp As New DataTable
        Try
            Dim objReturn As Object = Nothing
            ' Parameters are listed in signature order for the custom function. When it handles
            ' the call, its result is returned and the query below never runs.
            Dim cParArr As ArrayList = New ArrayList(New Object() {strDitta, lIITTIncsosp, bAcquisti, bIvaCassa})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, cParArr, objReturn) Then
                Return CBool(objReturn)
            End If
            ' bAcquisti True matches only purchase registers ('A'), and False matches every other
            ' register type. bIvaCassa True matches rows with ti_numregor = 0, and False matches
            ' rows with ti_numregor <> 0.
            strSQL = "SELECT * FROM TTINCSOSP WHERE ti_tregiva " & IIf(bAcquisti, "= 'A'", "<> 'A'").ToString _
            & " AND instid = " & lIITTIncsosp.ToString _
            & " And codditt = " & CStrSQL(strDitta) _
            & " AND ti_numregor " & IIf(bIvaCassa, " = ", " <> ").ToString & " 0"

            dtTemp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dtTemp.Rows.Count > 0 Then   'qua limito a 0
                dtTemp.Clear()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: TTProventHasRecord
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta e chiave abbinata
    'Scopo: Metodo che ritorna se la query sulla tab TTPROVENT di informazioni aggiuntive di imponibile e aliquote di versamento
    '******************************************************************************
    Overridable Function TTProventHasRecord(ByVal strDitta As String, ByVal lIITTProvent As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dtTemp As New DataTable
        Try
            ' An aggregate without GROUP BY always yields one row, so the answer depends on TOT,
            ' not on the row count.
            strSQL = "SELECT sum(tt_coeff) as TOT FROM TTPROVENT WHERE instid = " & lIITTProvent.ToString _
            & " AND codditt = " & CStrSQL(strDitta)
            dtTemp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dtTemp.Rows.Count > 0 Then
                ' Coefficients that cancel out, such as +50 and -50, give a sum of 0 and count as
                ' no record.
                If NTSCDec(dtTemp.Rows(0)("TOT")) <> 0 Then   ' la somma deve essere diversa da 0
                    dtTemp.Clear()
                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: RegriepHasRecord
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta e chiave abbinata
    'Scopo: Metodo che ritorna se la query sui regriep aveva imponibile imposta non totalmente indetraibile al netto della detraibilità
    '******************************************************************************
    Overridable Function RegriepHasRecord(ByVal strDitta As String, ByVal strlIIregriep As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' strlIIregriep must be a comma-separated list of at least one numeric instid because
            ' it is placed inside IN ( ). Only rows with ti_imponpe <> 0 are counted, and the
            ' result has one row per register type.
            strSQL = "SELECT ti_tregiva, count(ti_tregiva) as NREC FROM REGRIEP  WHERE ti_imponpe <> 0 AND codditt = " & CStrSQL(strDitta) _
            & " AND instid IN (" & strlIIregriep & ") GROUP BY ti_tregiva"
            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dttOut.Rows.Count > 0 Then
                Return True
            Else

                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    '******************************************************************************
    'Metodo: TTLiqusatHasRecord
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta chiave abbinata e anno
    'Scopo: Metodo che ritorna se la query sulla tab TTLIQUSAT ha record 
    '******************************************************************************
    Overridable Function TTLiqusatHasRecord(ByVal strDitta As String, ByVal lIITtliqusat As Integer, ByVal nAnno As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dtTemp As New DataTable
        Try
            ' COUNT always returns one row, so zero matching rows still produce a row with TOT =
            ' 0.
            strSQL = "SELECT count(lu_tipo) as TOT FROM ttliqusat WHERE lu_anno = " & nAnno.ToString _
            & " AND instid = " & lIITtliqusat.ToString _
            & " AND codditt = " & CStrSQL(strDitta)
            dtTemp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dtTemp.Rows.Count > 0 Then          ' il count di un record deve essere diverso da 0
                If NTSCDec(dtTemp.Rows(0)("TOT")) <> 0 Then
                    dtTemp.Clear()

                    Return True

                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    '******************************************************************************
    'Metodo: AggiornaNumerazionePagine
    'Return: True aggiornato almeno un record / False nessun record aggiornato
    'Arg: codice ditta e lista selezionata come stampata( totale o con limiti di registri ) del tipo regitro (report per regitro)
    ' oppure con dati riepilogativi R nel caso in cui la scelta td stampa sia con dati riepilogativi
    'Scopo: Metodo che aggiorna il n. delle pagine stampate in totale o per registro nelle tabelle copiando il valore delle pagine di stampa
    '******************************************************************************
    Overridable Function AggiornaNumerazionePagine(ByVal strDitta As String, ByVal strWhereprintreport As String, ByVal nAnno As Integer, ByVal nRegwhereprintreport As Integer, ByVal lnPagineStampate As Integer) As Boolean
        Dim strSQL As String = ""
        Dim nRecAgg As Integer = 0
        Try
            'controllo se il tipo di stampa è di report per registro oppure un report con sommario 
            If strWhereprintreport <> "R" And strWhereprintreport <> "G" Then
                strSQL = "UPDATE tabduri SET tb_unumpag = " & lnPagineStampate _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " And tb_anno = " & nAnno.ToString _
                & " AND tb_utipreg = " & CStrSQL(strWhereprintreport) & " AND tb_unumreg = " & nRegwhereprintreport
            Else
                'la table anaziva non ha il campo anno di elaborazione dei registri
                ' infatti anaziva si comporta come una vera a propria anagrafica in questo caso, ma il programma può considerare
                'la possibilità di utilizzare piu registri nell'anno e dovra attingere a tabduri per tabduri per sapere a
                'quale registro iva fa riferimento l'anno in uso, tabduri serve anche per il titolo di default valido per tutto l'anno
                'se si vuole variare solo quella parte si deve cambiare il modello utilizzato che è memorizzato nella anziva
                strSQL = "UPDATE anaziva SET ai_pgulrir = " & lnPagineStampate _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " And ai_aanno = " & nAnno.ToString
            End If
            nRecAgg = Me.Execute(strSQL, DBTIPO.DBAZI)

            ' When no row matches, the company timestamp below is not touched and False tells the
            ' caller nothing was updated.
            If nRecAgg = 0 Then
                Return False
            End If

            'aggiorno lo stato della ditta
            strSQL = "UPDATE tabanaz SET tb_azultagg = GETDATE() WHERE codditt = " & CStrSQL(strDitta)
            Me.Execute(strSQL, DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: MovivaHasRecord
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta,data inizio/fine registrazioni,se registrazioni avvenute in altro sistema contabile dell'anno, anno
    'Scopo: Metodo che ritorna se la query sulla tab ci sono le registrazioni da elaborare per la stampa
    '******************************************************************************
    Overridable Function MovivaHasRecord(ByVal strDitta As String, ByVal strDatRegIni As String, ByVal strDatRegFin As String, ByVal strPnint As String, ByVal nAnno As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dtMovIva As New DataTable

        Try
            ' Only whether at least one row exists is used.
            strSQL = "SELECT moviva.codditt, moviva.mi_datreg, moviva.mi_numreg, moviva.mi_contocf, moviva.mi_annpar, " _
            & " moviva.mi_alfpar, moviva.mi_numpar, moviva.mi_codiva, moviva.mi_aliqiva, moviva.mi_indetr,  moviva.mi_tregiva, moviva.mi_nregiva, moviva.mi_tipoivaed, moviva.mi_imponib, moviva.mi_importo, " _
            & " moviva.mi_dtcomiva, moviva.mi_datreg3, moviva.mi_riga, moviva.mi_iedrigaregr, moviva.mi_numdoc, " _
            & " moviva.mi_alfdoc, moviva.mi_datdoc, moviva.mi_numpro, moviva.mi_causale, moviva.mi_darave, " _
            & " moviva.mi_ieddatregr, moviva.mi_iednumregr, tabcauc.tb_tipmov, tabciva.* " _
            & "FROM ((moviva INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc) " _
            & " INNER JOIN TABDURI ON moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg AND moviva.codditt = tabduri.codditt) " _
            & "LEFT JOIN tabciva ON moviva.mi_codiva = tabciva.tb_codciva " _
            & "WHERE (mi_tregiva = 'V' OR mi_tregiva = 'C' OR mi_tregiva = 'A') " _
            & "AND ((mi_dtcomiva  BETWEEN " & CDataSQL(strDatRegIni) & " AND " & CDataSQL(strDatRegFin) & ") " _
            & "OR (mi_datreg3 BETWEEN " & CDataSQL(strDatRegIni) & " AND " & CDataSQL(strDatRegFin) & ")) " _
            & "AND mi_integr = " & CStrSQL(strPnint) & " AND tabduri.tb_ucodatti > 0 " _
            & EscludiRegIvaVendite() & " " _
            & "AND tabduri.tb_anno = " & nAnno & " " _
            & "AND moviva.codditt = " & CStrSQL(strDitta) & " ORDER BY mi_datreg, mi_numreg, mi_riga"

            dtMovIva = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dtMovIva.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            ' The table is cleared on both the return and the exception path.
            dtMovIva.Clear()
        End Try
    End Function

    '******************************************************************************
    'Metodo: CalcolaLiqIvaAggdef
    'Return: True/False
    'Arg: codice ditta, mentr, nMese liquidazione, bool capogruppo, periodo elaborazione, anno di elaborazione, mentri input, tipo liquidazione, tipo tpliqui
    ' stredDatregfin = data fine periodo elaborato
    'Scopo: Metodo che aggiorna lo stato di una liquidazione iva
    '******************************************************************************
    Overridable Function CalcolaLiqIvaAggdef(ByVal strDitta As String, ByVal strMentr As String, ByVal nMese As Integer, ByVal bCapogruppo As Boolean, ByVal nPeriodoElab As Integer, ByVal nAnnoElab As Integer, ByVal strMentriinput As String, ByVal strTpliqi As String, ByVal bTipoTpliqui As Boolean, ByVal stredDatregfin As String) As Boolean
        Dim strSQL As String = ""
        Dim cnDittaOrigine As DbConnection = Nothing
        Try
            ' Every update in this method shares one connection and transaction, so a failure in
            ' either branch rolls back before the exception is rethrown.
            cnDittaOrigine = Me.ApriDB(DBTIPO.DBAZI)
            Me.ApriTrans(cnDittaOrigine)
            'controllo se il contabile esegue la capogruppo naz a parte
            If Not (bCapogruppo) Then
                'aggiorno tabanaz solo per liquidazione mensile o trimestrale
                If strMentriinput = "M" Or strMentriinput = "T" Then
                    strSQL = "UPDATE tabanaz SET"
                    Select Case strMentriinput
                        Case "M"
                            ' For monthly settlements with strTpliqi "D" and bTipoTpliqui, the
                            ' stored date is the end of the following month. For example, a period
                            ' ending 30/04 is recorded as 31/05.
                            If strTpliqi = "D" And bTipoTpliqui Then
                                strSQL = strSQL & " tb_dtulliq = " & CDataSQL(FineMese((DateAdd("M", 1, stredDatregfin).ToString)))
                            Else
                                strSQL = strSQL & " tb_dtulliq = " & CDataSQL(stredDatregfin)
                            End If

                        ' Quarterly settlements write a separate column, so the monthly last date
                        ' is kept.
                        Case "T"
                            strSQL = strSQL & " tb_dtulliqtri = " & CDataSQL(stredDatregfin)
                    End Select

                    strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta)
                    Me.Execute(strSQL, DBTIPO.DBAZI, cnDittaOrigine)
                End If
            Else
                'sto elaborando la domanda di capogruppo naz
                ' metto su tablipe lo stato di definitivo della domanda relativa al periodo in corso di elaborazione ma solo per la dichiarazione oggetto di elaborazione
                strSQL = "UPDATE tablipe SET tb_prodef = 'D'" _
                & " WHERE tb_lipeanno = " & nAnnoElab _
                & " AND tb_lipemese = " & nPeriodoElab _
                & " AND tb_lpmentri = " & CStrSQL(strMentr) _
                & " AND tb_lipecodatti = -1 AND codditt = " & CStrSQL(strDitta)
                Me.Execute(strSQL, DBTIPO.DBAZI, cnDittaOrigine)
            End If

            ' Commit before closing the connection. The TABANAZ cache date is refreshed afterwards
            ' even in the capogruppo branch, where tabanaz itself is not updated.
            Me.ChiudiTrans()
            cnDittaOrigine.Close()

            Me.DBCacheAggDBCacheDate("TABANAZ")

            Return True
        Catch ex As Exception
            ' The transaction may not be open yet if ApriDB failed, so rollback is attempted only
            ' when one is active.
            If Me.IsInTrans Then
                Me.AnnullaTrans()
            End If
            If Not cnDittaOrigine Is Nothing Then cnDittaOrigine.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: RicalcolaProrata
    'Return: True
    'Arg: ditta, data inizio e fine periodo, anno di competenza, codice attività, bool aggiornare tabatti,
    ' integrazione, stato prova/definitivo, anno in corso
    'Scopo: Metodo che ricalcola la percentuale di prorata come rapporto tra l'imponibile delle vendite
    ' esenti per prorata (tb_espror) e l'imponibile del volume d'affari (tb_volaff) e, se richiesto e non in prova,
    ' aggiorna tabatti.tb_aliqesen dell'anno successivo.
    ' dNewaliqesen è l'output della percentuale di prorata.
    ' dTotivaindesProv è il totale dell'iva indetraibile dei periodi dell'anno.
    '******************************************************************************
    Overridable Function RicalcolaProrata(ByVal strDitta As String, ByVal strDatini As String, ByVal strDatfin As String, ByVal nEscomp As Integer, ByVal nCodatti As Integer, ByVal bAggTabatti As Boolean, ByVal strPnint As String, ByVal strProdef As String, ByVal nAnno As Integer, ByRef dNewaliqesen As Decimal, ByRef dTotivaindesProv As Decimal) As Boolean
        Dim dImpvendPart As Decimal = 0
        Dim dImpvend As Decimal = 0
        Dim dtTemp As New DataTable
        Dim strSQL As String = ""
        Try

            'impon esente per prorata
            strSQL = "SELECT sum(mi_imponib) as impon FROM ((tabciva INNER JOIN moviva ON tabciva.tb_codciva = moviva.mi_codiva) " _
            & "INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto) " _
            & "INNER JOIN TABDURI ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg " _
            & "WHERE moviva.codditt = " & CStrSQL(strDitta) _
            & " AND mi_dtcomiva BETWEEN " & CDataSQL(strDatini) & " AND " & CDataSQL(strDatfin) _
             & " AND mi_integr = " & CStrSQL(strPnint) _
            & " AND tabduri.tb_anno = " & nEscomp _
            & " AND mi_tregiva IN ('V', 'C') AND (tb_espror = 'S') AND tabduri.tb_ucodatti = " & nCodatti & " AND mi_tipoivaed <> 'P' AND mi_tipoivaed <> 'N'" & EscludiRegIvaVendite()
            dtTemp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dtTemp.Rows.Count > 0 Then
                ' SUM returns NULL when nothing matches, so the value stays 0.
                If Not dtTemp.Rows(0)("impon").Equals(DBNull.Value) Then

                    ' Both sums are negated, so the signs cancel in the ratio below. The negation
                    ' only matters for the magnitude of the values.
                    dImpvend = NTSCDec(dtTemp.Rows(0)("impon")) * -1

                End If
            End If
            dtTemp.Clear()
            dtTemp.Dispose()

            'impon volume d'affari
            strSQL = "SELECT sum(mi_imponib) as impon FROM ((tabciva INNER JOIN moviva ON tabciva.tb_codciva = moviva.mi_codiva) " _
            & "INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto) " _
            & "INNER JOIN TABDURI ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg " _
            & "WHERE moviva.codditt = " & CStrSQL(strDitta) _
            & " AND mi_dtcomiva BETWEEN " & CDataSQL(strDatini) & " AND " & CDataSQL(strDatfin) _
             & " AND mi_integr = " & CStrSQL(strPnint) _
            & " AND tabduri.tb_anno = " & nEscomp _
            & " AND mi_tregiva IN ('V', 'C') AND (tb_volaff = 'S') AND tabduri.tb_ucodatti = " & nCodatti & " AND mi_tipoivaed <> 'P' AND mi_tipoivaed <> 'N'" & EscludiRegIvaVendite()
            dtTemp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dtTemp.Rows.Count > 0 Then
                If Not dtTemp.Rows(0)("impon").Equals(DBNull.Value) Then
                    dImpvendPart = NTSCDec(dtTemp.Rows(0)("impon")) * -1
                End If
            End If
            dtTemp.Clear()
            dtTemp.Dispose()

            ' Turnover of zero gives a percentage of 0 instead of a division by zero. For example,
            ' exempt 30,000 over turnover 120,000 gives 25.
            If dImpvendPart <> 0 Then
                dNewaliqesen = ArrDbl((dImpvend / dImpvendPart) * 100, 0)
            Else
                dNewaliqesen = 0
            End If

            dTotivaindesProv = 0
            ' tb_lipemese < 13 keeps only the periods of the year. Rows with periodicity 'A' and
            ' other activities are left out.
            strSQL = "SELECT sum(tb_totivaindes) as TOTIMP FROM tablipe WHERE codditt = " & CStrSQL(strDitta) _
            & " AND tb_lipemese < 13 AND tb_lpmentri <> 'A' AND tb_lipecodatti = " & nCodatti _
            & " AND tb_lipeanno = " & nEscomp
            dtTemp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dtTemp.Rows.Count > 0 Then
                If Not dtTemp.Rows(0)("TOTIMP").Equals(DBNull.Value) Then
                    dTotivaindesProv = NTSCDec(dtTemp.Rows(0)("TOTIMP"))
                End If
            End If
            dtTemp.Clear()
            dtTemp.Dispose()

            'aggiorno la tabatti dell'anno successivo quindi +1
            If bAggTabatti And strProdef <> "P" Then
                strSQL = "UPDATE tabatti SET tb_aliqesen = " & CDblSQL(dNewaliqesen) _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " AND tb_prorata <> 'N' AND tb_codatti = " & nCodatti _
                & " AND tb_anno = " & (nAnno + 1)
                Me.Execute(strSQL, DBTIPO.DBAZI)
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dtTemp.Clear()
            dtTemp.Dispose()
        End Try
    End Function

    '******************************************************************************
    'Metodo: GetDATIFromAbi
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: numero abi
    'Scopo: Metodo che ritorna se ci sono dati da analizare in questa maschera
    '******************************************************************************
    Overridable Function GetDATIFromAbi(ByVal lAbiAbi As Integer, ByRef strAbiBanc As String) As Boolean
        Dim strSQL As String = ""
        Dim dtrAbi As New DataTable

        Try
            strAbiBanc = ""
            ' ABI data lives in the PCON database, not the company database. strAbiBanc stays
            ' empty when the code is not found.
            strSQL = "SELECT AbiBanc FROM ABI WHERE AbiAbi = " & lAbiAbi
            dtrAbi = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dtrAbi.Rows.Count = 0 Then
                Return False
            Else
                strAbiBanc = NTSCStr(dtrAbi.Rows(0)("AbiBanc"))
                Return True
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dtrAbi.Clear()
            dtrAbi.Dispose()
        End Try
    End Function

    '******************************************************************************
    'Metodo: GetDATIFromAbicab
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Codice Abi e Codice cab
    'Scopo: Metodo che ritorna se ci sono dati da analizare in questa maschera
    '******************************************************************************
    Overridable Function GetDATIFromAbicab(ByVal AbcAbi As Integer, ByVal AbcCab As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            ' dttTmp is assigned even when empty, so callers get a table in both cases.
            strSQL = "SELECT * FROM ABICAB WHERE AbcAbi = " & AbcAbi & " AND AbcCab = " & AbcCab
            dttTmp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTmp.Rows.Count = 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '******************************************************************************
    'Metodo: GetDATIFromAnaditacQ1
    'Return: True trovato almeno un record / False nessun record trovato
    'Arg: Ditta
    'Scopo: Metodo che ritorna se ci sono dati da analizare in questa maschera
    '******************************************************************************
    Overridable Function GetDATIFromAnaditacQ1(ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' dttTmp holds the anaditac row for the company and is returned even when empty.
            strSQL = "SELECT ac_gesived, ac_flintbol FROM anaditac WHERE codditt = " & CStrSQL(strDitta)
            dttTmp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    Overridable Function GetDATIFromAnazivaQ1(ByVal strDitta As String, ByVal strMentriinput As String, ByVal nAnno As Integer, ByVal strDatIniLiqui As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' "A" lists every company whose trimmed group-leader code equals strDitta and whose
            ' group membership covers strDatIniLiqui. A null start or end date leaves that side
            ' open.
            If strMentriinput = "A" Then

                strSQL = "SELECT codditt FROM anaziva WHERE LTRIM(RTRIM(ai_codditcg)) = " & CStrSQL(strDitta) _
                       & " AND ai_aanno = " & nAnno _
                       & " AND (ai_dtinivgr is null OR ai_dtinivgr <= " & CDataSQL(strDatIniLiqui) & ")" _
                       & " AND (ai_dtfiivgr is null OR ai_dtfiivgr >= " & CDataSQL(strDatIniLiqui) & ")"

            Else
                ' Restricted to companies with an activity of the requested periodicity. GROUP BY
                ' removes the duplicates created when one company has several matching tabatti
                ' rows.
                strSQL = "SELECT anaziva.codditt FROM anaziva INNER JOIN tabatti ON anaziva.codditt = tabatti.codditt AND anaziva.ai_aanno = tabatti.tb_anno " _
                      & "WHERE LTRIM(RTRIM(ai_codditcg)) = " & CStrSQL(strDitta) _
                      & " AND ai_aanno = " & nAnno _
                      & " AND tb_atmentri = " & CStrSQL(strMentriinput) _
                      & " AND (ai_dtinivgr is null OR ai_dtinivgr <= " & CDataSQL(strDatIniLiqui) & ")" _
                      & " AND (ai_dtfiivgr is null OR ai_dtfiivgr >= " & CDataSQL(strDatIniLiqui) & ") GROUP BY anaziva.codditt"
            End If
            dttTmp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

#End Region

End Class
