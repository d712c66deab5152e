' Removes an article root, its variants and the rows that refer to them: price lists, supply
' conditions, discounts, lots, barcodes, account/article links, artmaga and artkit rows, and the
' artvar and artroot history, always scoped by company code. Each method builds SQL text from the
' company and root codes and runs it through Execute against the DBAZI database on the caller's
' connection. Before rows that carry an account code are deleted, their distinct accounts are read
' and UpdateTimeStampConto is called once for each, so every read must come before its delete. The
' methods that reach rows through artico by ar_codroot only match while those artico rows still
' exist, so they must run before CancellaAllArticoli removes them. Most methods turn failures into
' an NTSException, while CancellaAllArticoli reports them through its return value and strError.
Option Strict Off
Option Explicit On


Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common

Partial Public Class CLDMGARTV
	Inherits CLD__BASE
	
    ''' <summary>
    ''' With strPrevar "N", only rows whose article code equals strArtvCodroot are touched; with "1"
    ''' or "S", rows are chosen through the artico rows of the root. For each of listini, perprov
    ''' and sconti, the accounts are read first and the rows deleted second, because the read needs
    ''' the very rows the delete removes. Returns True once every statement has run; any error is
    ''' rethrown as NTSException.
    ''' </summary>
    Public Overridable Function CancellaAllListini(ByVal strDitta As String, ByVal strArtvCodroot As String, ByVal strPrevar As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim rsData As Data.DataSet
        Dim Counter As Integer
        Dim sSQL As String = ""
        rsData = Nothing
        Try
            'PER OGNI LISTINO NEL QUALE E' UTILIZZATO L'ARTICOLO/VARIANTE
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Select Case strPrevar

                Case "N"
                    ' Only accounts above zero on rows with a single-space lc_codcas are picked
                    ' up, and DISTINCT refreshes each account once: three price rows on account
                    ' 100 and one on account 200 give two UpdateTimeStampConto calls.
                    sSQL = "SELECT DISTINCT lc_conto FROM listini " &
                                "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                "AND lc_codart = " & CStrSQL(strArtvCodroot) & " " &
                                "AND lc_codcas = ' ' AND lc_conto > 0 " &
                         "ORDER BY lc_conto"
                    ' loggo l'update fatto con il risultato della query
                    rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "LISTINI", Nothing, dbConn)
                    ' Runs zero times when no row matched. The DELETE built after it has no
                    ' lc_codcas or lc_conto filter, so it removes every listini row of the
                    ' article, including rows whose accounts were not refreshed here.
                    For Counter = 0 To rsData.Tables("LISTINI").Rows.Count - 1
                        UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("LISTINI").Rows(Counter)!lc_conto), dbConn)
                    Next Counter
                    'CREO L'ISTRUZIONE SQL
                    sSQL = "DELETE FROM listini WHERE listini.codditt = " & CStrSQL(strDitta) & _
                       " AND listini.lc_codart = " & CStrSQL(strArtvCodroot)

                    'LANCIO COMANDO PER DELETE
                    Call Execute(sSQL, DBTIPO.DBAZI, dbConn)

                    'Cancellazione condizioni di fornitura
                    sSQL = "SELECT DISTINCT per_conto FROM perprov " & _
                                "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                "AND per_codart = " & CStrSQL(strArtvCodroot) & " " & _
                                "AND per_conto > 0 " & _
                            "ORDER BY per_conto"
                    ' loggo l'update fatto con il risultato della query
                    rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "PERPROV", Nothing, dbConn)
                    ' Same read-then-delete pattern for perprov. Accounts above zero are collected
                    ' from rows of this exact article code, and the delete that follows removes
                    ' every perprov row of the article whatever its account.
                    For Counter = 0 To rsData.Tables("PERPROV").Rows.Count - 1
                        UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("PERPROV").Rows(Counter)!per_conto), dbConn)
                    Next Counter
                    'CREO L'ISTRUZIONE SQL
                    sSQL = "DELETE FROM perprov WHERE perprov.codditt = " & CStrSQL(strDitta) & _
                       " AND perprov.per_codart = " & CStrSQL(strArtvCodroot)

                    'LANCIO COMANDO PER DELETE
                    Call Execute(sSQL, DBTIPO.DBAZI, dbConn)

                    'Cancellazione sconti
                    sSQL = "SELECT DISTINCT so_conto FROM sconti " & _
                                "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                "AND so_codart = " & CStrSQL(strArtvCodroot) & " " & _
                                "AND so_clscar = 0 AND so_conto > 0 " & _
                            "ORDER BY so_conto"
                    ' loggo l'update fatto con il risultato della query
                    rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "SCONTI", Nothing, dbConn)
                    ' In sconti, only rows with so_clscar = 0 feed the account refresh, while the
                    ' following delete keys only on company and so_codart.
                    For Counter = 0 To rsData.Tables("SCONTI").Rows.Count - 1
                        UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("SCONTI").Rows(Counter)!so_conto), dbConn)
                    Next Counter
                    'CREO L'ISTRUZIONE SQL
                    sSQL = "DELETE FROM sconti WHERE sconti.codditt = " & CStrSQL(strDitta) & _
                       " AND sconti.so_codart = " & CStrSQL(strArtvCodroot)

                    'LANCIO COMANDO PER DELETE
                    Call Execute(sSQL, DBTIPO.DBAZI, dbConn)

                ' Taken for every strPrevar other than "N". The article filter is appended only
                ' for "1" and "S", and each table repeats the same subquery in its SELECT and its
                ' DELETE so that refreshed accounts and deleted rows concern the same article set.
                Case Else
                    ' Base query without an article filter; the Select Case below appends the
                    ' filter for the chosen mode.
                    sSQL = "SELECT DISTINCT lc_conto FROM listini " &
                                "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                "AND lc_codcas = ' ' AND lc_conto > 0"
                    Select Case strPrevar
                        ' "1" matches codes equal to ar_codroot concatenated with ar_codvar1 by
                        ' the database, for each artico row under the root. These are codes built
                        ' from the root and the first variant only, not the stored ar_codart.
                        Case "1"
                            'CANCELLARE TUTTI GLI ARTICOLI FIGLIO DELL'ARTICOLO ROOT CORRENTE
                            sSQL &= " AND lc_codart IN " &
                                     "(SELECT DISTINCT ar_codroot + ar_codvar1 FROM artico " &
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                         "AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                        ' "S" matches the stored ar_codart of every artico row whose ar_codroot is
                        ' the given root.
                        Case "S"
                            'CANCELLARE LO STESSO ARTICO SUL QUALE E' EFFETTUATO IL MOVIMENTO
                            sSQL &= " AND lc_codart IN " &
                                     "(SELECT ar_codart FROM artico " &
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                         "AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                    End Select
                    ' Appended after the optional filter because ORDER BY has to close the
                    ' statement.
                    sSQL &= " ORDER BY lc_conto"
                    ' loggo l'update fatto con il risultato della query
                    rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "LISTINI", Nothing, dbConn)
                    For Counter = 0 To rsData.Tables("LISTINI").Rows.Count - 1
                        ' Each account is converted with NTSCInt before being passed, together
                        ' with the company and connection, to UpdateTimeStampConto.
                        UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("LISTINI").Rows(Counter)!lc_conto), dbConn)
                    Next Counter
                    'CREO L'ISTRUZIONE SQL
                    Select Case strPrevar
                        ' Must keep the same subquery as the "1" filter of the SELECT above;
                        ' otherwise the accounts refreshed and the rows deleted would refer to
                        ' different articles.
                        Case "1"
                            'CANCELLARE TUTTI GLI ARTICOLI FIGLIO DELL'ARTICOLO ROOT CORRENTE
                            sSQL = "DELETE FROM listini " &
                                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                      "AND lc_codart IN (SELECT DISTINCT ar_codroot + ar_codvar1 FROM artico " &
                                                         "WHERE codditt = " & CStrSQL(strDitta) &
                                                           " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                        ' Mirrors the "S" filter of the SELECT, matching by stored ar_codart.
                        Case "S"
                            'CANCELLARE LO STESSO ARTICO SUL QUALE E' EFFETTUATO IL MOVIMENTO
                            sSQL = "DELETE FROM listini " &
                                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                    "AND lc_codart IN (SELECT ar_codart FROM artico " &
                                                       "WHERE codditt = " & CStrSQL(strDitta) &
                                                         " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                    End Select
                    'LANCIO COMANDO PER DELETE
                    Call Execute(sSQL, DBTIPO.DBAZI, dbConn)

                    'Cancellazione condizioni di fornitura
                    sSQL = "SELECT DISTINCT per_conto FROM perprov " &
                                "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                "AND per_conto > 0"
                    ' perprov repeats the listini steps: read the accounts above zero through the
                    ' same mode filter, refresh each one, then delete.
                    Select Case strPrevar
                        Case "1"
                            'CANCELLARE TUTTI GLI ARTICOLI FIGLIO DELL'ARTICOLO ROOT CORRENTE
                            sSQL &= " AND per_codart IN " &
                                     "(SELECT DISTINCT ar_codroot + ar_codvar1 FROM artico " &
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                         "AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                        Case "S"
                            'CANCELLARE LO STESSO ARTICO SUL QUALE E' EFFETTUATO IL MOVIMENTO
                            sSQL &= " AND per_codart IN " &
                                     "(SELECT ar_codart FROM artico " &
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                         "AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                    End Select
                    ' Appended only after the mode filter, for the same reason as in listini.
                    sSQL &= " ORDER BY per_conto"
                    ' loggo l'update fatto con il risultato della query
                    rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "PERPROV", Nothing, dbConn)
                    For Counter = 0 To rsData.Tables("PERPROV").Rows.Count - 1
                        ' Refresh happens while the perprov rows still exist; the delete built
                        ' below removes them.
                        UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("PERPROV").Rows(Counter)!per_conto), dbConn)
                    Next Counter
                    'CREO L'ISTRUZIONE SQL
                    Select Case strPrevar
                        ' Same concatenated-code subquery as the "1" SELECT filter, so the delete
                        ' covers exactly the rows whose accounts were read.
                        Case "1"
                            'CANCELLARE TUTTI GLI ARTICOLI FIGLIO DELL'ARTICOLO ROOT CORRENTE
                            sSQL = "DELETE FROM perprov " &
                                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                      "AND per_codart IN (SELECT DISTINCT ar_codroot + ar_codvar1 FROM artico " &
                                                         "WHERE codditt = " & CStrSQL(strDitta) &
                                                           " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                        Case "S"
                            'CANCELLARE LO STESSO ARTICO SUL QUALE E' EFFETTUATO IL MOVIMENTO
                            sSQL = "DELETE FROM perprov " &
                                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                    "AND per_codart IN (SELECT ar_codart FROM artico " &
                                                       "WHERE codditt = " & CStrSQL(strDitta) &
                                                         " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                    End Select
                    'LANCIO COMANDO PER DELETE
                    Call Execute(sSQL, DBTIPO.DBAZI, dbConn)

                    'Cancellazione sconti
                    sSQL = "SELECT DISTINCT so_conto FROM sconti " &
                                "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                "AND so_clscar = 0 AND so_conto > 0"
                    ' For sconti, so_clscar = 0 limits only the account read; the "1" and "S"
                    ' deletes below do not test so_clscar, so rows with another so_clscar are
                    ' removed without their accounts being refreshed.
                    Select Case strPrevar
                        Case "1"
                            'CANCELLARE TUTTI GLI ARTICOLI FIGLIO DELL'ARTICOLO ROOT CORRENTE
                            sSQL &= " AND so_codart IN " &
                                     "(SELECT DISTINCT ar_codroot + ar_codvar1 FROM artico " &
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                         "AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                        Case "S"
                            'CANCELLARE LO STESSO ARTICO SUL QUALE E' EFFETTUATO IL MOVIMENTO
                            sSQL &= " AND so_codart IN " &
                                     "(SELECT ar_codart FROM artico " &
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                         "AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                    End Select
                    ' Closes the sconti account query after the optional filter.
                    sSQL &= " ORDER BY so_conto"
                    ' loggo l'update fatto con il risultato della query
                    rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "SCONTI", Nothing, dbConn)
                    For Counter = 0 To rsData.Tables("SCONTI").Rows.Count - 1
                        ' One call per distinct discount account, made before the discount rows
                        ' are deleted.
                        UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("SCONTI").Rows(Counter)!so_conto), dbConn)
                    Next Counter
                    'CREO L'ISTRUZIONE SQL
                    Select Case strPrevar
                        ' Same concatenated-code subquery as the "1" SELECT filter for sconti.
                        Case "1"
                            'CANCELLARE TUTTI GLI ARTICOLI FIGLIO DELL'ARTICOLO ROOT CORRENTE
                            sSQL = "DELETE FROM sconti " &
                                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                      "AND so_codart IN (SELECT DISTINCT ar_codroot + ar_codvar1 FROM artico " &
                                                         "WHERE codditt = " & CStrSQL(strDitta) &
                                                           " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                        ' Stored-code subquery, matching the "S" SELECT filter for sconti.
                        Case "S"
                            'CANCELLARE LO STESSO ARTICO SUL QUALE E' EFFETTUATO IL MOVIMENTO
                            sSQL = "DELETE FROM sconti " &
                                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                                      "AND so_codart IN (SELECT ar_codart FROM artico " &
                                                        "WHERE codditt = " & CStrSQL(strDitta) &
                                                          " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
                    End Select
                    'LANCIO COMANDO PER DELETE
                    Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
            End Select

            ' Reached only when every read, refresh and delete ran without raising.
            Return True

        Catch ex As Exception

            ' sSQL still holds the statement built most recently, so GestError receives the SQL
            ' text of the step that failed, or of the read whose accounts were being refreshed.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Deletes every article row under the root, one variant at a time, and then the root row
    ''' itself. Failures come back as False instead of being thrown. strError describes the failure:
    ''' a variant delete that is refused or does not remove exactly one row, or the error message.
    ''' </summary>
    Public Overridable Function CancellaAllArticoli(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim rsData As Data.DataSet
        Dim Counter As Integer
        Dim sSQL As String = ""
        ' Receives the value Execute returns for the artico variant delete, which is checked
        ' against 1 below.
        Dim intExecute As Integer
        rsData = Nothing
        Try
            'PER OGNI ARTICO IL QUALE FINISCE NELLA NUOVA GERARCHIA
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            sSQL = "SELECT ar_codart, ar_codvar1, ar_codvar2, ar_codvar3 " &
                    "FROM artico WHERE codditt = " & CStrSQL(strDitta) & " " &
                    "AND ar_codroot = " & CStrSQL(strArtvCodroot) & " " &
                    "ORDER BY codditt, ar_codart"
            ' loggo l'update fatto con il risultato della query
            rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "ARTICO", Nothing, dbConn)
            ' Articles are handled in ar_codart order. A failure on one of them returns at once,
            ' leaving later articles and the root row in place.
            For Counter = 0 To rsData.Tables("ARTICO").Rows.Count - 1
                ''''''''''''''''''''''''' ''''''''''''''''''''''''''''''''
                'ELIMINAZIONE DELL'ARTICOLO
                '''''''''''''''''''''''''' ''''''''''''''''''''''''''''''''
                ' PULIZIA LOTTI PROPRIETA'
                sSQL = "DELETE FROM lotcpro WHERE codditt = " & CStrSQL(strDitta) & " AND lp_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                ' The auxiliary deletes are keyed on ar_codart and their row counts are ignored,
                ' so an article with no lots, barcodes or links passes through with no effect.
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' PULIZIA LOTTI DEFINITORI
                sSQL = "DELETE FROM lotcdef WHERE codditt = " & CStrSQL(strDitta) & " AND ld_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' PULIZIA FILE DI APPOGGIO STORICI
                ' PER DATE CESSATE
                sSQL = "DELETE artpro WHERE codditt = " & CStrSQL(strDitta) & " AND ap_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' PULIZIA FILE DI APPOGGIO ARTICOLI MODIFICATI
                sSQL = "DELETE artprox WHERE codditt = " & CStrSQL(strDitta) & " AND apx_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' PULIZIA FILE DI APPOGGIO BAR CODE
                sSQL = "DELETE barcode WHERE codditt = " & CStrSQL(strDitta) & " AND bc_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                ' Barcodes of the article are removed here, before the artico row itself.
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' PULIZIA FILE DI APPOGGIO COLLEGAMENTO CODICONTO/ARTICOLO
                sSQL = "DELETE codarfo WHERE codditt = " & CStrSQL(strDitta) & " AND caf_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                ' codarfo rows are deleted here too, so the CancellaAllCodarfo account refresh
                ' only finds them if it runs first.
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' PULIZIA FILE DI APPOGGIO ARTICOLI DI VALORE
                sSQL = "DELETE artval WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(rsData.Tables("ARTICO").Rows(Counter)!ar_codart)
                Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
                ' CANCELLAZIONE DELL'ARTICOLO => SOLO DELLA VARIANTE PERCHE' SE MOVIMENTATA NO!!!
                Try
                    ' The artico row is removed by root plus all three variant codes, each taken
                    ' through NTSCStr, and not by ar_codart.
                    sSQL = "DELETE artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codroot = " & CStrSQL(strArtvCodroot) &
                            " AND ar_codvar1 = " & CStrSQL(NTSCStr(rsData.Tables("ARTICO").Rows(Counter)!ar_codvar1)) &
                            " AND ar_codvar2 = " & CStrSQL(NTSCStr(rsData.Tables("ARTICO").Rows(Counter)!ar_codvar2)) &
                            " AND ar_codvar3 = " & CStrSQL(NTSCStr(rsData.Tables("ARTICO").Rows(Counter)!ar_codvar3))
                    ' The result is kept so that exactly one removed artico row can be required
                    ' below.
                    intExecute = Execute(sSQL, DBTIPO.DBAZI, dbConn)
                Catch ex As Exception
                    ' Any exception from this delete is reported with the message that the article
                    ' has movements and cannot be deleted, and the method returns False. The
                    ' auxiliary rows already deleted for this and earlier articles are not
                    ' restored by this method.
                    strError = "L'articolo: '|" & NTSCStr(rsData.Tables("ARTICO").Rows(Counter)!ar_codart) & "|' è movimentato,"
                    strError &= vbNewLine & "pertanto non può essere cancellato."
                    Return False
                End Try
                ' Zero rows or more than one row removed gives the same message and False. More
                ' than one row is possible when several artico rows under the root share the three
                ' variant codes.
                If intExecute <> 1 Then
                    strError = "L'articolo: '|" & NTSCStr(rsData.Tables("ARTICO").Rows(Counter)!ar_codart) & "|' è movimentato,"
                    strError &= vbNewLine & "pertanto non può essere cancellato."
                    Return False
                End If
            Next Counter
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'CREO L'ISTRUZIONE SQL
            sSQL = "DELETE artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtvCodroot)
            ' Deletes the root row last, by ar_codart equal to the root code. Its row count is not
            ' checked, so a missing root row still ends with True.
            Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception

            ' Errors outside the variant delete, such as in the initial read or an auxiliary
            ' delete, are returned as the exception message instead of being thrown.
            strError = ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes every artvar row of the root for the company. Returns True or throws NTSException,
    ''' never False.
    ''' </summary>
    Public Overridable Function CancellaAllArtvar(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim sSQL As String = ""
        Try
            '''''''''''''''''''''''''''''''''''''
            'PULIZIA DEI DATI STORICI => ARTVAR
            '''''''''''''''''''''''''''''''''''''
            sSQL = "DELETE artvar WHERE codditt = " & CStrSQL(strDitta) & " AND arv_codroot = " & CStrSQL(strArtvCodroot)
            ' Runs whether or not any artvar row exists; an empty match still returns True.
            Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Deletes the artroot rows keyed on arr_codroot. Like CancellaAllArtvar, it returns True or
    ''' throws.
    ''' </summary>
    Public Overridable Function CancellaAllArtroot(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim sSQL As String = ""
        Try
            '''''''''''''''''''''''''''''''''''''
            'PULIZIA DEI DATI STORICI => ARTROOT
            '''''''''''''''''''''''''''''''''''''
            sSQL = "DELETE artroot WHERE codditt = " & CStrSQL(strDitta) & " AND arr_codroot = " & CStrSQL(strArtvCodroot)
            Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Refreshes the timestamp of every account linked in codarfo to an article under the root,
    ''' then deletes those links. Both statements reach the articles through artico by ar_codroot,
    ''' so the artico rows must still exist when it runs.
    ''' </summary>
    Public Overridable Function CancellaAllCodarfo(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim rsData As Data.DataSet
        Dim Counter As Integer
        Dim sSQL As String = ""
        rsData = Nothing
        ' The IN subquery joins codarfo to artico to get the link codes of the root's articles.
        ' That gives the same article set as the DELETE's plain artico subquery, narrowed to codes
        ' that have a codarfo row.
        Try
            'Cancellazione condizioni di fornitura
            sSQL = "SELECT DISTINCT caf_conto FROM codarfo " &
                    "WHERE codditt = " & CStrSQL(strDitta) & " " &
                    "AND caf_codart IN (SELECT caf_codart " &
                                        " FROM codarfo" &
                                        " INNER JOIN artico ON codarfo.codditt = artico.codditt AND codarfo.caf_codart = ar_codart" &
                                        " WHERE codarfo.codditt = " & CStrSQL(strDitta) & " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ") " &
                    "AND caf_conto > 0 " &
                    "ORDER BY caf_conto"
            ' loggo l'update fatto con il risultato della query
            rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "CODARFO", Nothing, dbConn)
            For Counter = 0 To rsData.Tables("CODARFO").Rows.Count - 1
                ' Runs before the delete because the account values are read from the codarfo rows
                ' being removed.
                UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("CODARFO").Rows(Counter)!caf_conto), dbConn)
            Next Counter

            ' No caf_conto filter here, so links on account zero or below are removed too, though
            ' they triggered no refresh.
            sSQL = "DELETE FROM codarfo" &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND caf_codart IN (SELECT ar_codart FROM artico" &
                    " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
            Call Execute(sSQL, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Removes artmaga rows of each article under the root in a single statement; nothing is read
    ''' or refreshed first.
    ''' </summary>
    Public Overridable Function CancellaAllArtmaga(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean

        Dim sSql As String = ""
        Try
            ' Articles are matched through artico by ar_codroot, so this needs the artico rows
            ' still present.
            sSql = "DELETE FROM artmaga" &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND am_codart IN (SELECT ar_codart FROM artico" &
                    " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
            Call Execute(sSql, DBTIPO.DBAZI, dbConn)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError, "", False))

        End Try
    End Function
    ''' <summary>
    ''' Removes artkit rows keyed on ak_codart for every article under the root, in a single
    ''' statement and with no account refresh.
    ''' </summary>
    Public Overridable Function CancellaAllKit(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "DELETE FROM artkit" &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND ak_codart IN (SELECT ar_codart FROM artico" &
                    " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
            Call Execute(sSQL, DBTIPO.DBAZI, dbConn)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Refreshes account timestamps only and deletes nothing. It reads price rows with lc_codart
    ''' exactly equal to strArtvCodroot, a single-space lc_codcas and an account above zero, then
    ''' calls UpdateTimeStampConto once per distinct account.
    ''' </summary>
    Public Overridable Function AggiornaListini(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef strError As String, ByVal dbConn As DbConnection) As Boolean
        Dim rsData As Data.DataSet
        Dim Counter As Integer
        Dim sSQL As String = ""
        rsData = Nothing
        Try
            'PER OGNI LISTINO NEL QUALE E' UTILIZZATO L'ARTICOLO/VARIANTE
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            sSQL = "SELECT DISTINCT lc_conto FROM listini " &
                        "WHERE codditt = " & CStrSQL(strDitta) & " " &
                        "AND lc_codart = " & CStrSQL(strArtvCodroot) & " " &
                        "AND lc_codcas = ' ' AND lc_conto > 0 " &
                    "ORDER BY lc_conto"
            ' loggo l'update fatto con il risultato della query
            rsData = OpenRecordset(sSQL, DBTIPO.DBAZI, "LISTINI", Nothing, dbConn)
            For Counter = 0 To rsData.Tables("LISTINI").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(rsData.Tables("LISTINI").Rows(Counter)!lc_conto), dbConn)
            Next Counter
            ' True even when no price row matched, because the loop then runs zero times.
            Return True

        Catch ex As Exception

            ' The error is wrapped with the account query text held in sSQL.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
