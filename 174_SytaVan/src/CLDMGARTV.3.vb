' Writes the edits held in a DataSet's ARTICO table to the database for one root article code, and
' holds helpers that delete or copy rows tied to an article code. Salva opens one connection and
' transaction and passes that connection to every helper, so all its statements commit or roll
' back together. In Salva, deleted rows trigger a chain of delete helpers. Added rows insert or
' update the artico record, then rewrite each variant row from a second DataSet. Added and
' modified rows then refresh artroot and the variant rows again. Before several deletes, and after
' the price-list copy, the helpers read the distinct account numbers referenced by the affected
' rows and stamp an_ultagg on each matching anagra record.
Imports System.Data

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP

Partial Public Class CLDMGARTV
    Inherits CLD__BASE

    '---------------------------------------------------------------------------------------
    Public Overridable Function Salva(ByVal strDitta As String, _
                                      ByVal strArtvCodroot As String, _
                                      ByVal nNumliv As Integer, _
                                      ByVal strPrevar As String, _
                                      ByRef strError As String, _
                                      ByRef ds As DataSet, _
                                      ByRef dsArtico As DataSet) As Boolean

        ' Stays Nothing until ApriDB returns, so the Catch and Finally blocks can tell whether
        ' there is a connection to close. Every statement in Salva goes through it, so all of them
        ' share the transaction opened by ApriTrans.
        Dim objCmd As System.Data.Common.DbConnection
        Dim strSQL As String = ""
        Dim aRowsArt() As DataRow = Nothing
        Dim nRecord As Integer
        Dim nIndex As Integer
        Dim dsDataSet As DataSet = Nothing
        ' Filled by GetColonneSpecificheArticolo before the connection opens. Later it is the last
        ' argument of the second GetQueryUpdate call on each variant row, which takes its values
        ' from the first ARTICO row.
        Dim dt As New DataTable

        objCmd = Nothing

        Try

            GetColonneSpecificheArticolo(dt)

            ' The transaction must start before the first statement. From here until ChiudiTrans,
            ' every write can still be undone by AnnullaTrans.
            objCmd = ApriDB()
            ApriTrans(objCmd)

            '****************************
            'CANCELLAZIONE DEL FIGLIO
            '****************************
            '-------------
            'ARTVAR
            '-------------
            aRowsArt = ds.Tables("ARTICO").Select(Nothing, Nothing, DataViewRowState.Deleted)
            ' Runs once for each row marked deleted in ARTICO, but no row values are read: each
            ' pass works on strArtvCodroot, so two deleted rows run the same delete chain twice
            ' for the same code. Rows keyed by the article code go first, then the article,
            ' variant and root rows.
            For nRecord = 0 To aRowsArt.Length - 1

                'CANCELLA I LISTINI
                If Not CancellaAllListini(strDitta, strArtvCodroot, strPrevar, strError, objCmd) Then
                    ' Each step in this chain fails the same way: roll back everything done so far
                    ' in the transaction, then return False with whatever strError the helper
                    ' left.
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If

                'CANCELLA I CODARFO
                If Not CancellaAllCodarfo(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If

                'ARTMAGA
                If Not CancellaAllArtmaga(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If

                'CANCELLA IL KIT
                If Not CancellaAllKit(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If

                '-------------
                'ARTICO
                '-------------
                If Not CancellaAllArticoli(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If

                '-------------
                'ARTVAR
                '-------------
                If Not CancellaAllArtvar(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If


                '--------------
                'ARTROOT
                '--------------
                If Not CancellaAllArtroot(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If

            Next


            '----------------------------
            'INSERIMENTO DEL FIGLIO
            '----------------------------
            '---------------
            'ARTICO   
            '---------------
            '
            'SE IL CODICE ESISTE GIA ALLORA E' STATO MODIFICATO IN QUELLO DEL PADRE
            'RESTITUITO ED E' STATO SCOLLEGATO DAL CODICE PADRE

            aRowsArt = ds.Tables("ARTICO").Select(Nothing, Nothing, DataViewRowState.Added)
            ' Each added row goes through the existence check below. The check always looks up
            ' strArtvCodroot under strDitta, whatever codes the row itself holds.
            For nRecord = 0 To aRowsArt.Length - 1

                strSQL = "SELECT artico.ar_codart " & _
                         "FROM artico " & _
                         "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                         "ar_codart = " & CStrSQL(strArtvCodroot)

                ' The read runs on objCmd, so it sees this transaction's own uncommitted changes.
                ' If the first loop just deleted the artico row for this code, the count is 0 and
                ' the row is inserted instead of updated.
                dsDataSet = OpenRecordset(strSQL, , "ARTICO", , objCmd)

                'SE IL RECORD NON ESISTE LO INSERISCE, ALTRIMENTI LO AGGIORNA
                If dsDataSet.Tables("ARTICO").Rows.Count = 0 Then

                    ' Column list and values both come from the ARTICO table's columns with the
                    ' "ar_" prefix, and the values are taken from the current added row.
                    strSQL = "INSERT INTO artico " & _
                             GetQueryInsertField(ds.Tables("ARTICO"), "ar_") & " VALUES " & GetQueryInsertValue(ds.Tables("ARTICO"), aRowsArt(nRecord), "ar_")

                    'INSERISCE I DATI
                    Execute(strSQL, , objCmd)

                Else

                    ' The update's WHERE takes codditt from the row itself, while the existence
                    ' check above used strDitta. The two only match when the row's codditt equals
                    ' strDitta.
                    strSQL = "UPDATE artico SET " & _
                             GetQueryUpdate(ds.Tables("ARTICO"), aRowsArt(nRecord), "ar_") & _
                             " WHERE codditt = " & CStrSQL(aRowsArt(nRecord).Item("codditt").ToString) & " AND ar_codart = " & CStrSQL(strArtvCodroot)

                    Execute(strSQL, , objCmd)

                End If


                'AGGIORNA I LISTINI
                If Not AggiornaListini(strDitta, strArtvCodroot, strError, objCmd) Then
                    ' Any failure while refreshing price lists, commissions or discounts rolls
                    ' back the whole save, including the insert or update just done.
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If


                'AGGIORNA LE PROVVIGIONI
                If Not AggiornaProvvigioni(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If


                'AGGIORNA GLI SCONTI
                If Not AggiornaSconti(strDitta, strArtvCodroot, strError, objCmd) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If


                'PER TUTTE LE VARIANTI DEL FIGLIO
                For nIndex = 0 To dsArtico.Tables("ARTICO").Rows.Count - 1
                    'NEL FIGLIO AL LIVELLO DIVERSO DA ZERO RIAGGIORNA I CAMPI
                    strSQL = "UPDATE artico SET " & _
                             GetQueryUpdate(dsArtico.Tables("ARTICO"), dsArtico.Tables("ARTICO").Rows(nIndex), "ar_") & _
                             " WHERE codditt = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("codditt").ToString) & _
                             " AND ar_codart = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("ar_codart").ToString)
                    Execute(strSQL, , objCmd)

                    'Aggiorna i campi indicati di artico
                    strSQL = "UPDATE artico SET " & _
                             GetQueryUpdate(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", , , dt) & _
                             " WHERE codditt = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("codditt").ToString) & _
                             " AND ar_codart = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("ar_codart").ToString)
                    ' Runs after the variant's own values were written, so these values are the
                    ' ones left in place for the fields this statement sets.
                    Execute(strSQL, , objCmd)
                Next

                'PER DIRE CHE E' STATA MODIFICATA, PER CAPIRE PER CHI E' STATA MODIFICATA
                strSQL = "UPDATE artico SET ar_tipoopz = 'G' WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtvCodroot)
                ' Runs after the variant updates, so this flag on the root code is the last write
                ' for the row.
                Execute(strSQL, , objCmd)

            Next

            '---------------
            'ARTICO  (MODIFICATO O NUOVO)
            '---------------
            'NELLA MODIFICA DEI CAMPI CI FINISCONO ENCHE I RECORD CANCELLATI,
            'MENTRE NELL'INSERIMENTO CI FINISCE SOLO I RECORD INSERITI
            aRowsArt = ds.Tables("ARTICO").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            ' Added rows were already handled by the loop above, so each one passes through the
            ' variant updates a second time here. Modified rows are handled only here.
            For nRecord = 0 To aRowsArt.Length - 1

                'Aggiorna la Descrizione di Artroot
                strSQL = "UPDATE artroot SET arr_descr = " & CStrSQL(aRowsArt(nRecord).Item("ar_descr")) & _
                         " WHERE codditt = " & CStrSQL(strDitta) & " AND arr_codroot = " & CStrSQL(strArtvCodroot)
                ' Takes the description from the current row. With several added or modified rows,
                ' the last one in this loop decides arr_descr.
                Execute(strSQL, , objCmd)

                'AGGIORNA I CAMPI INSERITI TRANNE CERTI CHE NON VOGLIAMO
                strSQL = "UPDATE artico SET " & _
                         GetQueryUpdate(ds.Tables("ARTICO"), aRowsArt(nRecord), "ar_") & _
                         " WHERE codditt = " & CStrSQL(aRowsArt(nRecord).Item("codditt").ToString) & _
                         " AND ar_codart = " & CStrSQL(strArtvCodroot)
                ' Applies the row's values to the artico record of strArtvCodroot, matching
                ' codditt from the row as in the insert loop.
                Execute(strSQL, , objCmd)

                'Aggiorna i campi indicati come obbligatori
                For nIndex = 0 To dsArtico.Tables("ARTICO").Rows.Count - 1
                    'NEL FIGLIO AL LIVELLO DIVERSO DA ZERO RIAGGIORNA I CAMPI
                    strSQL = "UPDATE artico SET " & _
                             GetQueryUpdate(dsArtico.Tables("ARTICO"), dsArtico.Tables("ARTICO").Rows(nIndex), "ar_") & _
                             " WHERE codditt = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("codditt").ToString) & _
                             " AND ar_codart = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("ar_codart").ToString)
                    ' Same pair of updates per variant row as in the insert loop: the variant's
                    ' own values first, then the overlay from the first ARTICO row with dt.
                    Execute(strSQL, , objCmd)

                    'Aggiorna i campi indicati di artico
                    strSQL = "UPDATE artico SET " & _
                             GetQueryUpdate(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", , , dt) & _
                             " WHERE codditt = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("codditt").ToString) & _
                             " AND ar_codart = " & CStrSQL(dsArtico.Tables("ARTICO").Rows(nIndex).Item("ar_codart").ToString)
                    Execute(strSQL, , objCmd)
                Next

                'PER DIRE CHE E' STATA MODIFICATA, PER CAPIRE PER CHI E' STATA MODIFICATA
                strSQL = "UPDATE artico SET ar_tipoopz = 'G' WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtvCodroot)
                ' Set again so modified rows, which skip the insert loop, also get the flag.
                Execute(strSQL, , objCmd)

            Next

            ' Commit comes first, then the connection closes, then AcceptChanges. On any earlier
            ' failure the DataSet keeps its Added, Deleted and Modified states, so the same save
            ' can be run again.
            ChiudiTrans()
            objCmd.Close()

            'ACCETTO TUTTE LE MODIFICHE ALL'INTERNO DELLE TABELLE DEL DATASET
            ds.AcceptChanges()

            Return True

        Catch exc As Exception
            ' Roll back only when a transaction is open; an exception from ApriDB can arrive
            ' before ApriTrans ran.
            If IsInTrans Then AnnullaTrans()
            If objCmd IsNot Nothing AndAlso objCmd.State = ConnectionState.Open Then objCmd.Close()

            ' strSQL holds the last statement built, so the wrapped error shows the statement that
            ' was being prepared or run when the failure happened.
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        Finally
            If objCmd IsNot Nothing AndAlso objCmd.State = ConnectionState.Open Then objCmd.Close()
        End Try

    End Function

    '----------------------------------------------------------------------------------------
    Public Overridable Function AggiornaListini(ByVal strDitta As String, _
                                                ByVal strCodartNew As String, _
                                                ByVal strCodartOld As String) As Boolean
        ' Kept in scope across the Try, so the error report can include the statement that failed.
        Dim strSQL As String = ""
        Dim nRecord As Integer
        Dim dataSet As DataSet = Nothing

        Try

            'INSERISCE I NUOVI LISTINI RIFERITI AL FIGLIO
            'GLI ARTICOLI DERRIVATI AVRANNO SOLO I LISTINI A CAS NULL
            'E NON A CASELLA PROPRIA
            strSQL = "INSERT INTO listini " & _
                     "(codditt, lc_codart, lc_codlavo, lc_conto, lc_codvalu, lc_codtpro, lc_listino, lc_datagg, lc_tipo, lc_prezzo, lc_datscad, lc_daquant, lc_aquant, lc_perqta, lc_unmis, lc_note, lc_netto, lc_fase, lc_ultagg, lc_codcas, lc_coddest) " & _
                     "SELECT codditt, " & CStrSQL(strCodartNew) & ", lc_codlavo, lc_conto, lc_codvalu, lc_codtpro, lc_listino, lc_datagg, lc_tipo, lc_prezzo, lc_datscad, lc_daquant, lc_aquant, lc_perqta, lc_unmis, lc_note, lc_netto, lc_fase, " & CDataOraSQL(Now) & ", ' ', lc_coddest " & _
                     "FROM listini " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND lc_codart = " & CStrSQL(strCodartOld) & " AND lc_codcas = ' ' " & _
                     "ORDER BY codditt, lc_codart, lc_codlavo, lc_conto, lc_coddest, lc_listino, lc_codvalu, lc_codtpro, lc_datagg DESC, lc_daquant, lc_fase"

            ' Copies every price-list row of strCodartOld with an empty casella to strCodartNew.
            ' Each copy gets the new code, a blank lc_codcas and lc_ultagg set to the client clock
            ' (Now). The ORDER BY only affects insertion order, and no connection argument is
            ' passed, so this runs outside any transaction given to other methods.
            Execute(strSQL)

            '********************************
            'AGGIORNA L'ULTAGG DEI CLIENTI DEL LISTINO
            '********************************
            strSQL = "SELECT DISTINCT lc_conto " & _
                     " FROM listini" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND lc_codart = " & CStrSQL(strCodartOld) & _
                     " AND lc_codcas = ' ' AND lc_conto > 0 " & _
                     " ORDER BY lc_conto"

            ' Accounts come from the source code's rows, the same filter as the copy. Rows with
            ' lc_conto of 0 or less are skipped, so they stamp no anagra record.
            dataSet = OpenRecordset(strSQL, , "LISTINI")

            For nRecord = 0 To dataSet.Tables("LISTINI").Rows.Count - 1
                ' One anagra update per distinct account. For accounts 15 and 40, two statements
                ' run.
                UpdateTimeStampConto(strDitta, NTSCInt(dataSet.Tables("LISTINI").Rows(nRecord).Item("lc_conto")))
            Next nRecord

            ' Returns True when all statements succeed; any failure is thrown as NTSException
            ' instead, so callers never see False from here.
            Return True

        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        Finally
            ' Released only if the read ran. If the INSERT failed, dataSet is still Nothing and
            ' nothing is cleared.
            If dataSet IsNot Nothing Then
                dataSet.Clear()
                dataSet.Dispose()
            End If
        End Try

    End Function


    '----------------------------------------------------------------------------------------
    Public Overridable Function UpdateTimeStampConto(ByVal strDitta As String, _
                                                     ByVal lConto As Integer) As Boolean
        ' Kept in scope across the Try so the error report can include it.
        Dim strSQL As String = ""

        Try

            ' Stamps the database server's clock via GETDATE(), unlike AggiornaListini, which
            ' writes the client's Now into lc_ultagg. The account number is joined as a bare
            ' number, for example "an_conto = 42".
            strSQL = "UPDATE anagra SET an_ultagg = GETDATE()" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lConto

            Execute(strSQL)

            ' A zero-row update, when no anagra record has that account, still returns True.
            Return True
        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function



    '----------------------------------------------------------------------------------------
    Public Overridable Function CancellaListini(ByVal strDitta As String, _
                                                ByVal strCodart As String, _
                                                ByVal strPrevar As String, _
                                                ByRef strError As String, _
                                                ByVal dbConn As System.Data.Common.DbConnection) As Boolean

        ' Reused for each of the three reads below.
        Dim strSQL As String = ""
        Dim nRecord As Integer
        Dim dataSet As DataSet = Nothing

        Try

            ' Only "S" triggers any work. Any other value, including an empty string, returns True
            ' with nothing read or deleted.
            If strPrevar = "S" Then

                '********************************
                'AGGIORNA L'ULTAGG DEI CLIENTI DEL LISTINO
                '********************************
                strSQL = "SELECT DISTINCT lc_conto" & _
                         " FROM listini" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & " AND lc_codart = " & CStrSQL(strCodart) & _
                         " AND lc_codcas = ' ' AND lc_conto > 0" & _
                         " ORDER BY lc_conto"

                ' Accounts must be read before the DELETE below, because afterwards the rows
                ' naming them are gone.
                dataSet = OpenRecordset(strSQL, , "LISTINI", , dbConn)

                For nRecord = 0 To dataSet.Tables("LISTINI").Rows.Count - 1
                    UpdateTimeStampConto(strDitta, NTSCInt(dataSet.Tables("LISTINI").Rows(nRecord).Item("lc_conto")), dbConn)
                Next nRecord

                '*** Per le varianti devo cancellare esattamente gli articoli che sono figli e non tutta l'anagrafica
                strSQL = "DELETE FROM listini WHERE listini.codditt = " & CStrSQL(strDitta) & _
                         " AND listini.lc_codart = " & CStrSQL(strCodart)
                ' Deletes every price-list row of the code, while the account read above only
                ' considered rows with an empty lc_codcas. Accounts found only on other casella
                ' rows are removed without being stamped.
                Execute(strSQL, , dbConn)


                '********************************
                'AGGIORNA L'ULTAGG DEI CLIENTI DELLE PROVVIGIONI 
                '********************************
                strSQL = "SELECT DISTINCT per_conto" & _
                         " FROM perprov" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND per_codart = " & CStrSQL(strCodart) & " AND per_conto > 0" & _
                         " ORDER BY per_conto"

                ' Same read-then-delete order for commissions: stamp each distinct account above
                ' 0, then remove all perprov rows of the code.
                dataSet = OpenRecordset(strSQL, , "PERPROV", , dbConn)

                For nRecord = 0 To dataSet.Tables("PERPROV").Rows.Count - 1
                    UpdateTimeStampConto(strDitta, NTSCInt(dataSet.Tables("PERPROV").Rows(nRecord).Item("per_conto")), dbConn)
                Next nRecord

                strSQL = "DELETE FROM perprov WHERE perprov.codditt = " & CStrSQL(strDitta) & _
                         " AND perprov.per_codart = " & CStrSQL(strCodart)
                Execute(strSQL, , dbConn)


                '********************************
                'AGGIORNA L'ULTAGG DEI CLIENTI DELLO SCONTO
                '********************************
                strSQL = "SELECT DISTINCT so_conto" & _
                         " FROM sconti" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND so_codart = " & CStrSQL(strCodart) & " AND so_clscar = 0 AND so_conto > 0" & _
                         " ORDER BY so_conto"

                ' Only discount rows with so_clscar = 0 give accounts to stamp, but the DELETE
                ' that follows removes every sconti row of the code.
                dataSet = OpenRecordset(strSQL, , "SCONTI", , dbConn)

                For nRecord = 0 To dataSet.Tables("SCONTI").Rows.Count - 1
                    UpdateTimeStampConto(strDitta, NTSCInt(dataSet.Tables("SCONTI").Rows(nRecord).Item("so_conto")), dbConn)
                Next nRecord

                strSQL = "DELETE FROM sconti WHERE sconti.codditt = " & CStrSQL(strDitta) & _
                         " AND sconti.so_codart = " & CStrSQL(strCodart)
                Execute(strSQL, , dbConn)

            End If


            ' strError is never assigned here. The method either returns True or throws.
            Return True
        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    '----------------------------------------------------------------------
    Public Overridable Function CancellaArticoli(ByVal strDitta As String, _
                                                    ByVal strCodart As String, _
                                                    ByRef strError As String, _
                                                    ByVal dbConn As System.Data.Common.DbConnection) As Boolean

        ' Holds the row count returned for the artico delete, which decides success.
        Dim strSQL As String = ""
        Dim nResult As Integer

        Try

            '***
            'LA PRIMA DA CANCELLARE
            '***

            'Cancello i dati dei lotti
            strSQL = "DELETE FROM lotcpro WHERE codditt = " & CStrSQL(strDitta) & " AND lp_codart = " & CStrSQL(strCodart)
            ' Lot data goes first, then process data, barcodes, supplier codes and ARTVAL rows.
            ' The artico delete comes last of all.
            Execute(strSQL, , dbConn)

            strSQL = "DELETE FROM lotcdef WHERE codditt = " & CStrSQL(strDitta) & " AND ld_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            'Cancello i dati a processo che possono venire utilizzati come : 
            'fornitore abitre, vero fornitore, produzione interna.
            strSQL = "DELETE artpro WHERE codditt = " & CStrSQL(strDitta) & " AND ap_codart = " & CStrSQL(strCodart)
            ' Each of these deletes may touch zero rows without effect; only the artico delete's
            ' count is checked.
            Execute(strSQL, , dbConn)

            strSQL = "DELETE artprox WHERE codditt = " & CStrSQL(strDitta) & " AND apx_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            'cancella i barcode
            strSQL = "DELETE barcode WHERE codditt = " & CStrSQL(strDitta) & " AND bc_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            strSQL = "DELETE codarfo WHERE codditt = " & CStrSQL(strDitta) & " AND caf_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            'Elimina gli eventuali dati di ARTVAL
            strSQL = "DELETE artval WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            'Elimina i record di artico legati alla variante
            Try
                strSQL = "DELETE artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)
                ' Wrapped in its own Try, so a database failure here is not thrown to the caller.
                ' It becomes the message below and a False result instead.
                nResult = Execute(strSQL, , dbConn)
            Catch exc As Exception
                ' The deletes that already ran on dbConn are not undone here; they go away only if
                ' the caller rolls back its transaction.
                strError = "L'articolo: '|" & NTSCStr(strCodart) & "|' è movimentato," & vbCrLf & "pertanto non può essere cancellato."
                Return False
            End Try

            ' Exactly one artico row must be removed. Zero rows, when the code is not there, or
            ' more than one row also give False with the same message.
            If nResult <> 1 Then
                strError = "L'articolo: '|" & NTSCStr(strCodart) & "|' è movimentato," & vbCrLf & "pertanto non può essere cancellato."
                Return False
            End If

            Return True
        Catch exc As Exception
            ' Failures in the earlier deletes, outside the inner Try, are thrown wrapped instead
            ' of returned as False.
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    '----------------------------------------------------------------------------------------
    Public Overridable Function CancellaCodarfo(ByVal strDitta As String, _
                                                ByVal strCodart As String, _
                                                ByRef strError As String, _
                                                ByVal dbConn As System.Data.Common.DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim nRecord As Integer
        Dim dataSet As DataSet = Nothing

        Try

            '********************************
            'AGGIORNA L'ULTAGG DEI CLIENTI
            '********************************
            strSQL = "SELECT DISTINCT caf_conto" & _
                     " FROM codarfo" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND caf_codart = " & CStrSQL(strCodart) & " AND caf_conto > 0" & _
                     " ORDER BY caf_conto"

            ' The account read runs before the delete, on the same connection, so the accounts of
            ' the rows about to vanish are still there.
            dataSet = OpenRecordset(strSQL, , "CODARFO", , dbConn)

            For nRecord = 0 To dataSet.Tables("CODARFO").Rows.Count - 1
                ' Codes with no caf_conto above 0 stamp nothing, but their rows are still deleted
                ' below.
                UpdateTimeStampConto(strDitta, NTSCInt(dataSet.Tables("CODARFO").Rows(nRecord).Item("caf_conto")), dbConn)
            Next nRecord

            strSQL = "DELETE FROM codarfo WHERE codditt = " & CStrSQL(strDitta) & " AND caf_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            ' Returns True whether or not any rows were deleted, and strError is left untouched.
            Return True
        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    '--------------------------------------------------------------------------------------
    Public Overridable Function CancellaArtmaga(ByVal strDitta As String, _
                                                ByVal strCodart As String, _
                                                ByRef strError As String, _
                                                ByVal dbConn As System.Data.Common.DbConnection) As Boolean

        Dim strSQL As String = ""

        Try

            ' Removes every artmaga row of the code under strDitta; zero rows is not an error.
            strSQL = "DELETE FROM artmaga WHERE codditt = " & CStrSQL(strDitta) & " AND am_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            ' Only True or a thrown NTSException come back, so callers' False checks never trigger
            ' from here.
            Return True
        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    '---------------------------------------------------------------------------------------
    Public Overridable Function CancellaKit(ByVal strDitta As String, _
                                            ByVal strCodart As String, _
                                            ByRef strError As String, _
                                            ByVal dbConn As System.Data.Common.DbConnection) As Boolean

        Dim strSQL As String = ""

        Try

            ' Removes the kit rows keyed by ak_codart under strDitta, on the caller's connection
            ' so they share its transaction.
            strSQL = "DELETE FROM artkit WHERE codditt = " & CStrSQL(strDitta) & " AND ak_codart = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            ' As with CancellaArtmaga, the only outcomes are True or a thrown NTSException.
            Return True
        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
