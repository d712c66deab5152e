' Keeps the database side of a service call (NNCHIAM) in step: it splits planned-activity codes
' shared by several consumed-activity rows, looks up a customer contract and its renewals at a
' given date, and saves a call with its child tables. SalvaChiamata opens its own connection and
' transaction, runs the Aggiorna* helpers, deletes the stored call when editing, re-inserts the
' call and each child table found in the DataSet, refreshes the serial-number data, and commits.
' Every method builds its SQL by string concatenation and, on any exception, throws an
' NTSException built by CLN__STD.GestError, passing the SQL text where the method tracks it.
Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    ''' <summary>
    ''' For one call key, finds each planned-activity code used by two or more attconsc rows and
    ''' gives every such row but the first its own copy of the attprevc header and attprevcd details
    ''' under a newly numbered code. If code 12 is used by three rows, two new codes are made and
    ''' two rows, with their attconscd details, are moved to them. Returns True when done, including
    ''' when nothing is shared.
    ''' </summary>
    Public Overridable Function CorreggiMultiEvasioneAttivitaPreviste(ByVal strDitta As String, ByVal lCodChia As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            ' HAVING COUNT > 1 keeps only shared codes, and ac_codattp > 0 leaves out rows with no
            ' planned activity: for codes 12, 12, 12, 15, 0, 0 only 12 comes back.
            strSQL = "SELECT ac_codattp FROM attconsc " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     "   AND ac_codchia = " & lCodChia & _
                     "   AND ac_codattp > 0 " & _
                     " GROUP BY ac_codattp " & _
                     " HAVING COUNT(ac_codattp) > 1"

            Dim dtb As DataTable = OpenRecordset(strSQL)

            For Each dRow As DataRow In dtb.Rows

                strSQL = "SELECT * FROM attprevc " & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         "   AND ap_codattp = " & CLN__STD.NTSCInt(dRow("ac_codattp"))
                ' The first header row read here is the template for every copy; only its
                ' ap_codattp is changed before each insert.
                Dim dtbAttprevc As DataTable = OpenRecordset(strSQL)

                ' The column list is built once from the ap_ columns and reused, so each copy
                ' differs only in its VALUES part.
                Dim strInsAttPrevC As String = "INSERT INTO attprevc " & GetQueryInsertField(dtbAttprevc, "ap_")

                strSQL = "SELECT * FROM attprevcd " & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         "   AND apd_codattp = " & CLN__STD.NTSCInt(dRow("ac_codattp"))
                Dim dtbAttPrevCd As DataTable = OpenRecordset(strSQL)

                Dim strInsAttPrevCd As String = "INSERT INTO attprevcd " & GetQueryInsertField(dtbAttPrevCd, "apd_")

                strSQL = "SELECT * FROM attconsc " & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         "   AND ac_codchia = " & lCodChia & _
                         "   AND ac_codattp = " & CLN__STD.NTSCInt(dRow("ac_codattp"))
                Dim dtbAttcons As DataTable = OpenRecordset(strSQL)

                ' Starting at 1 leaves the first row returned on the original code; rows 1 to
                ' Count-1 each get a fresh code. A code with two rows makes one copy.
                For i As Integer = 1 To dtbAttcons.Rows.Count - 1

                    Dim lNewAttep As Integer = LegNuma(strDitta, "C4", " ", 0, True)
                    ' The code written into the copies is the value AggNuma returns for numbering
                    ' series "C4", not the one LegNuma read.
                    lNewAttep = AggNuma(strDitta, "C4", " ", 0, lNewAttep, True, True, "")
                    dtbAttprevc.Rows(0)("ap_codattp") = lNewAttep
                    Dim strInsVal As String = GetQueryInsertValue(dtbAttprevc, dtbAttprevc.Rows(0), "ap_")
                    Execute(strInsAttPrevC & " VALUES " & strInsVal)

                    ' All detail rows are rewritten in memory with the latest code on each pass,
                    ' so every copy gets the full set of attprevcd details.
                    For Each row As DataRow In dtbAttPrevCd.Rows
                        row("apd_codattp") = lNewAttep
                        strInsVal = GetQueryInsertValue(dtbAttPrevCd, row, "apd_")
                        Execute(strInsAttPrevCd & " VALUES " & strInsVal)
                    Next

                    ' The row is picked by its own key ac_codattc, so only this consumed row moves
                    ' to the new code; the next statement moves its attconscd details the same way
                    ' so header and details agree.
                    strSQL = "UPDATE attconsc" & _
                             " SET ac_codattp = " & lNewAttep & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             "   AND ac_codattc = " & CLN__STD.NTSCInt(dtbAttcons.Rows(i)("ac_codattc"))
                    Execute(strSQL)

                    strSQL = "UPDATE attconscd" & _
                             " SET acd_codattp = " & lNewAttep & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             "   AND acd_codattc = " & CLN__STD.NTSCInt(dtbAttcons.Rows(i)("ac_codattc"))
                    Execute(strSQL)

                Next
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Fills dttOut with at most one row: a customer contract (nnc_clifor 'C') for the given
    ''' account, joined to a renewal whose validity period includes strDatchia. Both bounds are
    ''' inclusive, so for a renewal running 01/01 to 31/12 the date 31/12 still matches. Returns
    ''' True even when no row is found, so callers must check the row count.
    ''' </summary>
    Public Overridable Function GetContratto(ByVal strDitta As String, _
                                            ByVal lCodContr As Integer, _
                                            ByVal lConto As Integer, _
                                            ByVal strDatchia As String, _
                                            ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' TOP 1 has no ORDER BY, so if several renewals cover the date, the database decides
            ' which one is returned.
            strSQL = "SELECT TOP 1 nnc_status, nnr_statusp, nnr_datadec, nnr_datascad, nnc_assbloc, nnc_datdisd" & _
                     " FROM nncontras" & _
                     " INNER JOIN nnrinnovi" & _
                     " ON nncontras.codditt = nnrinnovi.codditt " & _
                     " AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr" & _
                     " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nncontras.nnc_numcontr = " & lCodContr & _
                     " AND nncontras.nnc_conto = " & lConto & _
                     " AND nnrinnovi.nnr_datadec <= " & CLN__STD.CDataSQL(strDatchia) & _
                     " AND nnrinnovi.nnr_datascad >= " & CLN__STD.CDataSQL(strDatchia) & _
                     " AND nncontras.nnc_clifor = 'C'"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Looks for a renewal with status 'C' that starts strictly after strDatchia, so one starting
    ''' on that very day is not found. Only the status and block fields are returned, not the
    ''' renewal dates.
    ''' </summary>
    Public Overridable Function GetRinnovoContratto(ByVal strDitta As String, _
                                                    ByVal lCodContr As Integer, _
                                                    ByVal lConto As Integer, _
                                                    ByVal strDatchia As String, _
                                                    ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 nnc_status, nnr_statusp, nnc_assbloc, nnc_datdisd" & _
                     " FROM nncontras" & _
                     " INNER JOIN nnrinnovi" & _
                     " ON nncontras.codditt = nnrinnovi.codditt " & _
                     " AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr" & _
                     " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nncontras.nnc_numcontr = " & lCodContr & _
                     " AND nncontras.nnc_conto = " & lConto & _
                     " AND nnrinnovi.nnr_datadec > " & CLN__STD.CDataSQL(strDatchia) & _
                     " AND nnrinnovi.nnr_statusp = 'C'" & _
                     " AND nncontras.nnc_clifor = 'C'"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Unlike the lookup above, it compares the expiry date: any 'C' renewal still running after
    ''' strDatchia qualifies, including one already in force on that date, and its dates are
    ''' returned.
    ''' </summary>
    Public Overridable Function GetRinnovoSuccessivo(ByVal strDitta As String, _
                                                    ByVal lCodContr As Integer, _
                                                    ByVal lConto As Integer, _
                                                    ByVal strDatchia As String, _
                                                    ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 nnc_status, nnr_statusp, nnr_datadec, nnr_datascad, " & _
                        " nnc_assbloc, nnc_datdisd" & _
                        " FROM nncontras" & _
                        " INNER JOIN nnrinnovi" & _
                        " ON nncontras.codditt = nnrinnovi.codditt " & _
                        " AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr" & _
                        " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND nncontras.nnc_numcontr = " & lCodContr & _
                        " AND nncontras.nnc_conto = " & lConto & _
                        " AND nnrinnovi.nnr_datascad > " & CLN__STD.CDataSQL(strDatchia) & _
                        " AND nnrinnovi.nnr_statusp = 'C'" & _
                        " AND nncontras.nnc_clifor = 'C'"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Saves the whole call by deleting the stored one when editing and inserting every table
    ''' again, all in one transaction on a new connection. A failing helper makes it roll back,
    ''' close the connection and return False; strErr is handed only to AggiornaPriana. Exceptions
    ''' are rethrown after rollback.
    ''' </summary>
    Public Overridable Function SalvaChiamata(ByVal strState As String, _
                                               ByRef ds As DataSet, _
                                               ByVal lModuliDittaDitt As Integer, _
                                               ByVal lModuliSupDittaDitt As Integer, _
                                               ByRef strErr As String, _
                                               ByVal strTmp As String) As Boolean

        Dim strSQL As String = ""

        Dim dbConn As Common.DbConnection = Nothing

        Dim strUltAggOrig As String = ""
        Dim dtUltAgg As Date = Nothing

        Try

            ' Kept so the Catch can put back the last-update time, which is overwritten below
            ' before anything is written.
            dtUltAgg = CLN__STD.NTSCDate(ds.Tables("NNCHIAM").Rows(0)("op_ultagg"))

            ' STACCO UNA NUOVA CONNESSIONE
            dbConn = ApriDB()

            ' APRO LE TRANSAZIONI
            ApriTrans(dbConn)

            ' CONTROLLO SE IL NUMERO MATRICOLA E' CAMBIATO --> ELIMINO RECORD PRECEDENTE
            If ds.Tables("NNCHIAM").Rows(0).RowState = DataRowState.Added Then
                ' A new call passes its current article, serial and call type. An existing call
                ' passes the Original row version, so the serial-number entry that is cleared is
                ' the one the call had before this edit. The same helper runs again with False
                ' after the inserts.
                AggiornaNnmatrdate(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("codditt")), CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_codart")), CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_matric1")), CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0)("op_codtchi")), dbConn, True)
            Else
                AggiornaNnmatrdate(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("codditt")), CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("op_codart", DataRowVersion.Original)), CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("op_matric1", DataRowVersion.Original)), CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_codtchi", DataRowVersion.Original)), dbConn, True)
            End If

            ' Operator and timestamp are stamped on the call here, and the loop below copies the
            ' very same values onto each PRIANA2 row so they match.
            ds.Tables("NNCHIAM").Rows(0)("op_opnome") = oApp.User.Nome


            ds.Tables("NNCHIAM").Rows(0)("op_ultagg") = Date.Now

            If ds.Tables.Contains("PRIANA2") Then
                For k As Integer = 0 To ds.Tables("PRIANA2").Rows.Count - 1
                    With ds.Tables("PRIANA2").Rows(k)
                        .Item("pa2_ultagg") = ds.Tables("NNCHIAM").Rows(0)("op_ultagg")
                        .Item("pa2_opnome") = ds.Tables("NNCHIAM").Rows(0)("op_opnome")
                    End With
                Next
            End If


            ' Each failure branch checks IsInTrans before rolling back, then closes the
            ' connection, leaving no transaction or connection open.
            If Not AggiornaPriana(ds, dbConn, lModuliDittaDitt, strErr) Then
                If IsInTrans Then AnnullaTrans()
                dbConn.Close()
                Return False
            End If

            If Not AggiornaPriana2(ds, dbConn, lModuliSupDittaDitt) Then
                If IsInTrans Then AnnullaTrans()
                dbConn.Close()
                Return False
            End If

            If Not AggiornaLavmano(ds, dbConn) Then
                If IsInTrans Then AnnullaTrans()
                dbConn.Close()
                Return False
            End If

            'in modifica cancello tutto quanto
            If strState <> "I" Then
                ' When editing, the stored rows are removed before being inserted again from the
                ' DataSet; with state "I" nothing is deleted.
                If Not (DeleteChiamata(strState, ds, dbConn)) Then
                    If IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If
            End If

            'costruisce le chiamate di aggiornamento
            Dim strInsert As String = "INSERT INTO nnchiam "
            Dim strValue As String = ""

            Dim strLogAttivo As String

            Dim lAffRows As Integer
            Dim i As Integer

            ' Both the column list and the values come from the single NNCHIAM row, so row 0 must
            ' hold the whole call.
            strInsert = strInsert & GetQueryInsertField(ds.Tables("NNCHIAM"), "op_")
            strValue = GetQueryInsertValue(ds.Tables("NNCHIAM"), ds.Tables("NNCHIAM").Rows(0), "op_")
            lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)

            If strState <> "I" Then

                'leggo dalla configurazione se devo scrivere l'actlog
                strLogAttivo = GetSettingBus("BSCSGCHI", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
                ' A blank setting means not configured, so the database option decides: "-1" logs
                ' every change, "0" does not. CBool turns "-1" into True and "0" into False. A
                ' value it cannot convert raises an exception, which rolls the save back.
                If strLogAttivo = " " Then
                    'leggo dalle opzioni del DB
                    If oApp.ScriviActlogD Then
                        'tutti
                        strLogAttivo = "-1"
                    Else
                        'solo aperti
                        strLogAttivo = "0"
                    End If
                End If

                If CBool(strLogAttivo) Then
                    ' The log records the full insert statement of the edited call; a logging
                    ' failure cancels the whole save.
                    If Not ScriviActLog(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString, "BSCSGCHI", "nnchiam", "nnchiam", "", "M", "D", strInsert & " VALUES " & strValue, False) Then
                        If IsInTrans Then AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If
                End If
            End If

            ' ATTPREVCD is read with no Contains check of its own, so the DataSet must carry it
            ' whenever ATTPREVC is present.
            If ds.Tables.Contains("ATTPREVC") Then

                strInsert = "INSERT INTO attprevc "
                strInsert = strInsert & GetQueryInsertField(ds.Tables("ATTPREVC"), "ap_")

                For i = 0 To ds.Tables("ATTPREVC").Rows.Count - 1
                    strValue = GetQueryInsertValue(ds.Tables("ATTPREVC"), ds.Tables("ATTPREVC").Rows(i), "ap_")
                    lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)
                Next

                strInsert = "INSERT INTO attprevcd "
                strInsert = strInsert & GetQueryInsertField(ds.Tables("ATTPREVCD"), "apd_")

                For i = 0 To ds.Tables("ATTPREVCD").Rows.Count - 1
                    strValue = GetQueryInsertValue(ds.Tables("ATTPREVCD"), ds.Tables("ATTPREVCD").Rows(i), "apd_")
                    lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)
                Next
            End If

            ' Likewise ATTCONSCD must be present whenever ATTCONSC is.
            If ds.Tables.Contains("ATTCONSC") Then

                strInsert = "INSERT INTO attconsc "
                strInsert = strInsert & GetQueryInsertField(ds.Tables("ATTCONSC"), "ac_")

                For i = 0 To ds.Tables("ATTCONSC").Rows.Count - 1
                    strValue = GetQueryInsertValue(ds.Tables("ATTCONSC"), ds.Tables("ATTCONSC").Rows(i), "ac_")
                    lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)
                Next

                strInsert = "INSERT INTO attconscd "
                strInsert = strInsert & GetQueryInsertField(ds.Tables("ATTCONSCD"), "acd_")

                For i = 0 To ds.Tables("ATTCONSCD").Rows.Count - 1
                    strValue = GetQueryInsertValue(ds.Tables("ATTCONSCD"), ds.Tables("ATTCONSCD").Rows(i), "acd_")
                    lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)
                Next
            End If

            ' Spare-part and serial tables are optional; when one is missing, nothing of that kind
            ' is inserted.
            If ds.Tables.Contains("NNRICAMBI") Then
                strInsert = "INSERT INTO nnricambi "
                strInsert = strInsert & GetQueryInsertField(ds.Tables("NNRICAMBI"), "ri_")

                For i = 0 To ds.Tables("NNRICAMBI").Rows.Count - 1
                    strValue = GetQueryInsertValue(ds.Tables("NNRICAMBI"), ds.Tables("NNRICAMBI").Rows(i), "ri_")
                    lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)
                Next
            End If

            If ds.Tables.Contains("NNCHIMAT") Then
                strInsert = "INSERT INTO nnchimat "
                strInsert = strInsert & GetQueryInsertField(ds.Tables("NNCHIMAT"), "cm_")

                For i = 0 To ds.Tables("NNCHIMAT").Rows.Count - 1
                    strValue = GetQueryInsertValue(ds.Tables("NNCHIMAT"), ds.Tables("NNCHIMAT").Rows(i), "cm_")
                    lAffRows = Execute(strInsert & " VALUES " & strValue, , dbConn)
                Next
            End If

            ' Dopo aver salvato i dati aggiorno la nnmatrdate della matricola
            With ds.Tables("NNCHIAM").Rows(0)
                ' Runs after every insert so the serial-number dates reflect the call as now
                ' saved, using its current values rather than the Original ones.
                AggiornaNnmatrdate(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCStr(.Item("op_codart")), CLN__STD.NTSCStr(.Item("op_matric1")), CLN__STD.NTSCInt(.Item("op_codtchi")), dbConn, False)
            End With

            ' AGGIORNO LA NNMATRICS CON LE ULTIME INFORMAZIONI ACCEDUTE E SALVATE
            AggiornaNNMATRICS(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString, ds, dbConn)

            ' Commits only after every step has succeeded. AcceptChanges then marks all rows
            ' Unchanged, so a later save treats the call as existing, and its Original values
            ' match what was just written.
            ChiudiTrans()

            dbConn.Close()
            ds.AcceptChanges()

            Return True

        Catch ex As Exception
            ' The connection is closed only if still open. Only op_ultagg is restored; the
            ' operator name and the PRIANA2 stamps keep the values set during this attempt.
            If IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
            ' SE C'E' STATO UN ERRORE RIMETTO LA VECCHIA DATA ULTIMA AGGIORNAMENTO
            ds.Tables("NNCHIAM").Rows(0)("op_ultagg") = dtUltAgg
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

End Class
