' Data access for picking: it writes one ttstco row per parcel of a pick document, reads and moves
' rows between packages (UdC), cancels a pick, and reads or updates package headers. Every method
' builds its SQL by string concatenation with the CStrSQL/CDblSQL/CDataSQL helpers and runs it
' through Execute or OpenRecordset. On any error the method wraps it in an NTSException through
' GestError, passing the last SQL text it built. Sposta and Cancella open their own connection
' with ApriDB and wrap their steps in ApriTrans/ChiudiTrans, rolling back in the Catch. The other
' writers run each statement on its own without a transaction.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLISSN
Imports System.Data.SqlClient
Partial Public Class CLDRMPICK
    Inherits CLD__BASE

    '/// <summary>
    '/// DA UTILIZZARE PER CREARE DELLE TTSTCO PER I COLLI 
    '/// (PER EVENTUALI COLLI IN SOVRACCOLLO FUTURI)
    '/// </summary>
    Public Overridable Function InserisciTTSTCO_SovraccolloSoloPacco(ByVal strDitta As String, _
                                                                     ByVal lInstId As Integer, _
                                                                     ByVal i As Integer, _
                                                                     ByVal dColli As Decimal, _
                                                     ByVal strPacco As String, _
                                                     ByVal dttDati As DataTable, _
                                                     ByVal dttDocu As DataTable, _
                                                     ByVal dtrRow As DataRow) As Boolean
        ' Kept outside the Try so the Catch can hand the statement that failed to GestError.
        Dim sSQL As String = ""
        Try

            Dim lMax As Integer
            ' Number of ttstco rows to write. With dColli = 0 the loop never runs and the function
            ' still returns True.
            lMax = CLN__STD.NTSCInt(dColli)

            '/// STO INSERENDO LE TTSTCO PER I COLLI SUCCESSIVI AL PRIMO
            Dim k As Integer = 1
            ' Writes one row per parcel. For dColli = 3, k takes 1, 2 and 3, giving three rows
            ' with tmt_numcollo 1..3, each with tmt_totcolli 3.
            While k <= lMax

                ' dtrRow supplies the pick document key (tp_mxanno, tp_mxserie, tp_mxnumdoc) and
                ' tp_peso. dttDocu and dttDati must each hold at least one row, because only
                ' Rows(0) is read.
                With dtrRow
                    ' INSERT ... SELECT takes carrier and port descriptions from tabvett/tabport
                    ' through LEFT JOINs, so a missing carrier or port gives null, not a lost row.
                    ' If no testprb row matches the key, nothing is inserted and no error is
                    ' raised. xx_descr2 longer than 50 characters is cut to its first 50 (PadLeft
                    ' does not pad a longer string). tmt_desvet2 receives the package code.
                    sSQL = "INSERT INTO ttstco (codditt, instid, " & _
                            "tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, " & _
                            " tmt_numcollo, " & _
                            "tmt_conto, tmt_datdoc, tmt_totcolli, tmt_descr1, " & _
                            "tmt_descr2, tmt_indir, " & _
                            " tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, " & _
                            "tmt_desporto, tmt_peso, " & _
                            " tmt_totdoc, tmt_tippaga, tmt_stpeso) " & _
                            "SELECT " & _
                            CStrSQL(strDitta) & ", " & lInstId & ", " & _
                            CStrSQL("W") & ", " & _
                            NTSCInt(.Item("tp_mxanno")) & ", " & _
                            CStrSQL(.Item("tp_mxserie")) & ", " & _
                            NTSCInt(.Item("tp_mxnumdoc")) & ", " & _
                            k & ", " & _
                           NTSCInt(dttDocu.Rows(0).Item("tm_conto")) & ", " & _
                           CDataSQL(NTSCDate(dttDocu.Rows(0).Item("tm_datdoc"))) & ", " & _
                           CDblSQL(dColli) & ", " & _
                           CStrSQL(dttDati.Rows(0).Item("xx_descr1")) & ", " & _
                           CStrSQL(IIf(NTSCStr(dttDati.Rows(0).Item("xx_descr2")).Length > 50, NTSCStr(dttDati.Rows(0).Item("xx_descr2")).PadLeft(50).Substring(0, 50), dttDati.Rows(0).Item("xx_descr2"))) & ", " & _
                           CStrSQL(dttDati.Rows(0).Item("xx_indir")) & ", " & _
                           CStrSQL(dttDati.Rows(0).Item("xx_cap")) & ", " & _
                           CStrSQL(dttDati.Rows(0).Item("xx_citta")) & ", " & _
                           CStrSQL(dttDati.Rows(0).Item("xx_prov")) & ", tb_desvett, " & _
                           CStrSQL(strPacco) & ", tb_desport, " & _
                           CDblSQL(NTSCDec(.Item("tp_peso"))) & ", 0, 0, " & _
                           CStrSQL("N") & _
                           " FROM (testprb LEFT JOIN tabvett ON testprb.codditt = tabvett.codditt AND " & _
                           " testprb.tm_vettor = tabvett.tb_codvett)  " & _
                           "LEFT JOIN tabport ON testprb.codditt = tabport.codditt AND " & _
                           " testprb.tm_porto = tabport.tb_codport  " & _
                           "WHERE testprb.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & _
                           CStrSQL("W") & " AND tm_anno = " & _
                           NTSCInt(.Item("tp_mxanno")) & " AND tm_serie = " & _
                           CStrSQL(.Item("tp_mxserie")) & " AND tm_numdoc = " & _
                           NTSCInt(.Item("tp_mxnumdoc"))
                    ' Runs without a transaction on the default connection, so an error at k = 2
                    ' leaves the row for k = 1 in place.
                    Me.Execute(sSQL)
                End With

                k = k + 1
            End While
            Return True
        Catch ex As Exception
            ' Wraps the failure with the SQL being built or run at the time.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// RESTITUISCE L'ELENCO DEI PRODOTTI DI UN PACCO/UdC
    '/// (DAI MOVIMENTI PICKING SEMPLIFICATO)
    '/// </summary>
    Public Overridable Function CaricaPacco(ByVal strDitta As String, _
                                            ByVal lNum As Integer, _
                                            ByVal strPacco As String, _
                                            ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try

            ' Every product column gets an alias that embeds lNum, so lNum = 2 yields xx_p2codart,
            ' xx_p2quant and so on. mp_idpick, mp_rigapick, mp_riga and mp_idpall keep their own
            ' names; these are the keys Sposta needs. Only rows with mp_quantriscr > 0 are
            ' returned, so rows zeroed by Cancella's soft branch drop out. ar_descr is null when
            ' the article is missing, because of the LEFT JOIN.
            sSQL = "SELECT mp_codart AS xx_p" & lNum & "codart, mp_unmis AS xx_p" & lNum & "unmis, mp_colli AS xx_p" & lNum & "colli, " & _
                    "mp_quant AS xx_p" & lNum & "quant, mp_matric AS xx_p" & lNum & "matric, mp_colliriscr AS xx_p" & lNum & "colliriscr, " & _
                    " mp_quantriscr AS xx_p" & lNum & "quantriscr, mp_codalflot AS xx_p" & lNum & "lotto, mp_ump AS xx_p" & lNum & "ump, mp_fase AS xx_p" & lNum & "fase, mp_ubicaz AS xx_p" & lNum & "ubicaz, mp_commeca AS xx_p" & lNum & "commeca, mp_tctaglia AS xx_p" & lNum & "tctaglia , " & _
                    "ar_descr AS xx_p" & lNum & "descr, " & _
                    "mp_idpick, mp_rigapick, mp_riga, mp_idpall " & _
                    " FROM movpic " & _
                    " LEFT JOIN artico ON artico.codditt = movpic.codditt AND ar_codart = mp_codart " & _
                    " WHERE movpic.codditt = " & CStrSQL(strDitta) & _
                    "   AND mp_idpall = " & CStrSQL(strPacco) & _
                    "   AND mp_quantriscr > 0 "
            ' The result replaces dttOut. A package with no qualifying rows yields an empty table.
            dttOut = Me.OpenRecordset(sSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// SPOSTA UNA RIGA DEL PICK. LIST SUL PACCO/UdC INSERITO PER DESTINAZIONE
    '/// (POTREBBE ESSERE UN VI__MOVPIC)
    '/// </summary>
    Public Overridable Function Sposta(ByVal strDitta As String, _
                                       ByVal lIdPick As Integer, _
                                       ByVal lRigaPick As Integer, _
                                       ByVal lRiga As Integer, _
                                       ByVal lMax As Integer, _
                                       ByVal strPaccoDest As String) As Boolean

        ' Starts as Nothing so the Catch can tell whether a connection was opened before the
        ' failure.
        Dim cnLocal As DbConnection = Nothing
        Dim dttOK As DataTable
        Dim sSQL As String = ""
        Try
            '/// CARICO IL PALLET E LA RIGA PALLET DEL PRELIEVO
            sSQL = "SELECT mp_idpall, mp_rigapall FROM movpic " & _
                    "WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND mp_idpick = " & lIdPick & _
                    " AND mp_rigapick = " & lRigaPick & _
                    " AND mp_riga = " & lRiga
            ' Reads the source package and its row, keyed by pick id, pick row and row. This read
            ' runs before the private connection and transaction exist.
            dttOK = Me.OpenRecordset(sSQL)
            ' Both updates run on this connection inside one transaction, so the mpallet and
            ' movpic rows move together or not at all.
            cnLocal = Me.ApriDB
            ' If the SELECT found no row, Rows(0) below throws after this point, and the Catch
            ' rolls back.
            Me.ApriTrans(cnLocal)
            '/// AGGIORNO LA RIGA DEL PACCO SE NON L'HO GIà FATTO SU UN ALTRO PRELIEVO
            sSQL = "UPDATE mpallet SET mp_idpall = " & CStrSQL(strPaccoDest) & _
                        ", mp_riga = " & lMax & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND mp_idpall = " & CStrSQL(dttOK.Rows(0).Item("mp_idpall")) & _
                        " AND mp_riga = " & NTSCInt(dttOK.Rows(0).Item("mp_rigapall"))
            ' Renumbers the package row under the destination package to lMax, the row number the
            ' caller supplies. If another pick already moved it, no row matches and nothing
            ' changes.
            Me.Execute(sSQL, , cnLocal)
            '/// AGGIORNO LA RIGA DEL PACCO 
            sSQL = "UPDATE movpic SET mp_idpall = " & CStrSQL(strPaccoDest) & _
                        ", mp_rigapall = " & lMax & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND mp_idpick = " & lIdPick & _
                        " AND mp_rigapick = " & lRigaPick & _
                        " AND mp_riga = " & lRiga
            ' Points the pick row at the destination package and the same row lMax, keeping movpic
            ' and mpallet consistent.
            Me.Execute(sSQL, , cnLocal)
            ' Commits before closing. Closing first would end the connection with the transaction
            ' still open.
            Me.ChiudiTrans()
            cnLocal.Close()
            Return True
        Catch ex As Exception
            ' Rolls back only when a transaction was actually started, since the failure may come
            ' before ApriTrans.
            If Me.IsInTrans Then
                Me.AnnullaTrans()
            End If
            If cnLocal IsNot Nothing Then cnLocal.Close()
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// RESTITUISCE I DATI DEL PACCO/UdC
    '/// </summary>
    Public Overridable Function PaccoFittizioVuoto(ByVal strDitta As String, _
                                          ByVal lIdPall As Integer, _
                                          ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            ' The integer id is passed through CStrSQL, so it is compared as a quoted literal. The
            ' result holds all mpallet columns for that package, or no rows if none exist.
            sSQL = "SELECT mpallet.* FROM mpallet WHERE mp_idpall = " & CStrSQL(lIdPall) & _
                    " AND codditt = " & CStrSQL(strDitta)
            dttOut = Me.OpenRecordset(sSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// ELIMINA SPECIFICO PACCO/UdC
    '/// </summary>
    Public Overridable Function EliminaPaccoPicking(ByVal strDitta As String, _
                                                    ByVal lIdPall As Integer) As Boolean
        Dim sSQL As String = ""
        Try
            ' Removes the package header first, then its rows. The two deletes are not in a
            ' transaction, so a failure on the second leaves the rows without a header.
            sSQL = "DELETE FROM tpallet WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND tp_idpall = " & CStrSQL(lIdPall)
            Me.Execute(sSQL)
            sSQL = "DELETE FROM mpallet WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND mp_idpall = " & CStrSQL(lIdPall)
            Me.Execute(sSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// DA CHIUDERE LE NOTE PRELIEVO A FINE CICLO
    '/// </summary>
    Public Overridable Function NotePrelievoSenzaFlagChiusa(ByVal strDitta As String, _
                                                            ByVal lIdPick As Integer, _
                                                            ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            ' Returns the testpic rows of the pick still marked tp_flchiusa = "N". Picks
            ' soft-cancelled by Cancella are set to "S" and so are excluded.
            sSQL = "SELECT testpic.* FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND tp_idpick = " & lIdPick & _
                   " AND tp_flchiusa = " & CStrSQL("N")
            dttOut = Me.OpenRecordset(sSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// CANCELLA LA NOTA PRELIEVO IN CORSO
    '/// </summary>
    Public Overridable Function Cancella(ByVal strDitta As String, _
                                         ByVal lIdPIck As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dttOK As DataTable
        Dim cnLocal As DbConnection = Nothing
        Dim i As Integer
        Dim strTipoCanc As String
        Dim bNoCancella As Boolean

        Try

            ' Chooses between a soft cancel (flags and zeroed quantities) and a physical delete.
            ' The default passed when the setting is missing is "0".
            bNoCancella = CBool(Me.GetSettingBus("BSRMPICK", "OPZIONI", ".", "RipristinaNoCancella", "0", ".", "0"))

            ' Every step below runs on this connection inside one transaction, so a failure
            ' restores the whole pick.
            cnLocal = Me.ApriDB()
            Me.ApriTrans(cnLocal)

            '/// CARICO IL PRELIEVO PER CUI VOGLIO CANCELLARE LA NOTA
            sSQL = "SELECT testpic.* FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND tp_idpick = " & lIdPIck
            ' One testpic row per document in the pick. Each row's tp_mx* fields give the testprb
            ' key to reset.
            dttOK = Me.OpenRecordset(sSQL, , cnLocal)

            If bNoCancella Then
                strTipoCanc = "T"

            Else

                ' Only the physical-delete branch releases the documents, setting tm_vistato to
                ' this value.
                strTipoCanc = "N"

                '/// AGGIORNO IL FLAG "VISTATO" DELLE NOTE PRESENTI NELL'ORDINE 
                '/// E LE PORTO A "NO"
                For i = 0 To dttOK.Rows.Count - 1

                    ' Frees the document from the pick: tm_idpick back to 0, tm_ultagg stamped
                    ' with the current time. It uses the same transaction connection.
                    sSQL = "UPDATE testprb SET tm_vistato = " & CStrSQL(strTipoCanc) & _
                           ", tm_idpick = 0, tm_ultagg = " & CDataOraSQL(Now) & _
                           " WHERE codditt = " & CStrSQL(strDitta) & _
                           " AND tm_tipork = " & CStrSQL(dttOK.Rows(i).Item("tp_mxtipork")) & _
                           " AND tm_anno = " & NTSCInt(dttOK.Rows(i).Item("tp_mxanno")) & _
                           " AND tm_serie = " & _
                            CStrSQL(dttOK.Rows(i).Item("tp_mxserie")) & _
                           " AND tm_numdoc = " & NTSCInt(dttOK.Rows(i).Item("tp_mxnumdoc"))
                    Me.Execute(sSQL, , cnLocal)
                Next

            End If

            '/// CARICO GLI UdC DEL PRELIEVO PER CANCELLARLI
            sSQL = "SELECT DISTINCT mp_idpall FROM movpic " & _
                   "WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND mp_idpick = " & lIdPIck
            ' DISTINCT gives one row per package, so each package is deleted once.
            dttOK = Me.OpenRecordset(sSQL, , cnLocal)

            '/// CANCELLO GLI UdC
            For i = 0 To dttOK.Rows.Count - 1

                ' Also removes the package whose id is the negated pick id; for pick 15 that is
                ' "-15". If the pick has no movpic rows, this loop never runs and that package
                ' stays.
                sSQL = "DELETE FROM tpallet WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND (tp_idpall = " & CStrSQL(dttOK.Rows(i).Item("mp_idpall")) & _
                       "   OR tp_idpall = " & CStrSQL(0 - lIdPIck) & ")"
                Me.Execute(sSQL, , cnLocal)
                ' Same two ids as the tpallet delete, so each header and its rows go together.
                sSQL = "DELETE FROM mpallet WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND (mp_idpall = " & CStrSQL(dttOK.Rows(i).Item("mp_idpall")) & _
                       "   OR mp_idpall = " & CStrSQL(0 - lIdPIck) & ")"
                Me.Execute(sSQL, , cnLocal)

            Next

            ' The physical branch drops tabpick, testpic and movpic outright. The Else keeps them
            ' but marks them closed.
            If Not bNoCancella Then
                '/// CANCELLO LA TESTATA DEL PRELIEVO
                sSQL = "DELETE FROM tabpick WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND tb_codpick = " & lIdPIck
                ' The pick header in tabpick is keyed by tb_codpick, not tp_idpick.
                Me.Execute(sSQL, , cnLocal)
                sSQL = "DELETE FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND tp_idpick = " & lIdPIck
                Me.Execute(sSQL, , cnLocal)
                '/// CANCELLO LE ROW DEL PRELIEVO
                sSQL = "DELETE FROM movpic WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND mp_idpick = " & lIdPIck
                Me.Execute(sSQL, , cnLocal)
            Else
                '/// "CANCELLO" LA TESTATA DEL PRELIEVO
                sSQL = "UPDATE tabpick SET tb_despick = ' ', tb_chiuso = 'G' " & _
                       " WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND tb_codpick = " & lIdPIck
                Me.Execute(sSQL, , cnLocal)
                ' tp_flchiusa = "S" hides the pick from NotePrelievoSenzaFlagChiusa.
                sSQL = "UPDATE testpic SET tp_aspetto = ' ', tp_flchiusa = 'S'" & _
                       " WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND tp_idpick = " & lIdPIck
                Me.Execute(sSQL, , cnLocal)
                '/// "CANCELLO" LE ROW DEL PRELIEVO
                sSQL = "UPDATE movpic SET mp_colliriscr = 0, mp_quantriscr = 0, mp_ubicaz = ' '" & _
                       " WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND mp_idpick = " & lIdPIck
                ' Zeroing the residual parcels and quantity hides these rows from CaricaPacco,
                ' which needs mp_quantriscr > 0.
                Me.Execute(sSQL, , cnLocal)
            End If


            ' Commits all updates and deletes of either branch at once.
            Me.ChiudiTrans()
            cnLocal.Close()
            Return True
        Catch ex As Exception
            ' Rolls back everything done on cnLocal, including the testprb resets, before the
            ' connection is closed and the error rethrown.
            If Me.IsInTrans Then
                Me.AnnullaTrans()
            End If
            If cnLocal IsNot Nothing Then cnLocal.Close()
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// AGGIORNA LA DESCRIZIONE DI UN DATO PACCO/UdC
    '/// </summary>
    Public Overridable Function AggiornaDescrUdC(ByVal strDitta As String, _
                                                ByVal strPacco As String, _
                                                ByVal strDescr As String) As Boolean
        Dim sSQL As String = ""
        Try

            ' Matches by package code. An unknown code updates no rows and still returns True.
            sSQL = "UPDATE tpallet SET tp_despall = " & CStrSQL(strDescr) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND tp_idpall = " & CStrSQL(strPacco)
            Me.Execute(sSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// AGGIORNA IL NUMERO UdC
    '/// </summary>
    Public Overridable Function AggiornaNumeroUdC(ByVal strDitta As String, _
                                                  ByVal strPacco As String, _
                                                  ByVal lNum As Integer) As Boolean
        Dim sSQL As String = ""
        Try

            ' Stores the package number in tp_codcvuo, which CaricaDescrNumeroUdC reads back
            ' together with tp_despall.
            sSQL = "UPDATE tpallet SET tp_codcvuo = " & NTSCInt(lNum) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND tp_idpall = " & CStrSQL(strPacco)
            Me.Execute(sSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '/// <summary>
    '/// CARICA DESCRIZIONE E NUMERO UdC DEL PACCO/UdC
    '/// </summary>
    Public Overridable Function CaricaDescrNumeroUdC(ByVal strDitta As String, _
                                                     ByVal strPacco As String, _
                                                     ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            ' Returns at most the rows matching the package code. An empty table means no tpallet
            ' header exists.
            sSQL = "SELECT tp_codcvuo, tp_despall FROM tpallet " & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND tp_idpall = " & CStrSQL(strPacco)
            dttOut = Me.OpenRecordset(sSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '<summary>
    'Ricerca la miglior ubicazione in cui depositare l'articolo in posizione
    '</summary>
    Public Overridable Function AssociaUbicazioneMigliore(ByVal strDitta As String, _
                                                            ByVal lMaga As Integer, _
                                                            ByVal strArt As String, _
                                                            ByVal lLotto As Integer, _
                                                            ByVal lFase As Integer, _
                                                            ByRef dttUbicaz As DataTable) As Boolean
        Try
            ' Forwards to the fuller overload, passing empty strings and zeros for its extra four
            ' arguments, and returns its result.
            Return AssociaUbicazioneMigliore(strDitta, lMaga, strArt, lLotto, lFase, dttUbicaz, "", 0, "", 0)
        Catch ex As Exception
            ' An empty SQL text is passed because no statement is built here.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
