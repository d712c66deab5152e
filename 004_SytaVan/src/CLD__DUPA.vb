Imports System.Data.SqlClient

Public Class CLD__DUPA
    Inherits CLD__BASE

#Region "Public properties"
    Public pic() As Byte

#End Region

#Region "CLD__BASE overriding"
    ''' <summary>
    ''' Leggo il recordset della tabella
    ''' </summary>
    Public Overrides Function LeggiTabellaSemplice(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dsOut As DataSet) As Boolean
        ' Declared outside the Try so the Catch can hand the statement being run to GestError; it
        ' stays empty when the table is delegated to the base class.
        Dim strSQL As String = ""

        Try
            ' Only AZIENDE gets custom handling here; every other table name is passed to the base
            ' implementation unchanged.
            Select Case strNomeTabella
                Case "AZIENDE"
                    ' The subquery lists the company codes that accazi marks with opaz_abilit =
                    ' 'N' for the logged-in user name, and NOT IN removes just those. A company
                    ' with no accazi row for the user, or with any other flag value, stays in the
                    ' result. Rows come back sorted by AzCodaz.
                    strSQL = "SELECT * FROM " & strNomeTabella & " WHERE AzCodaz NOT IN (SELECT opaz_codazi FROM accazi WHERE opaz_opnome = " & CStrSQL(oApp.User.Nome) & " AND opaz_abilit = 'N') ORDER BY AzCodaz"
                    ' Read through the company database type DBAZI; the returned DataSet replaces
                    ' whatever dsOut held, with its table named like strNomeTabella.
                    dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strNomeTabella, Nothing, Nothing)
                Case Else
                    ' The base result is returned directly, so the Return True below is reached
                    ' only by the AZIENDE branch.
                    Return MyBase.LeggiTabellaSemplice(strDitta, strNomeTabella, dsOut)
            End Select

            Return True
        Catch ex As Exception
            ' Any failure, including one raised by the base call, is rethrown as NTSException
            ' carrying the SQL text built so far.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Gestisce le varie tabelle da scrivere -> OK
    ''' </summary>
    Public Overrides Function ScriviTabellaSemplice(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dttTable As DataTable, ByVal strActLogProg As String, ByVal strActLogNomOggLog As String, ByVal strActLogDesLog As String) As Boolean
        ' Rows of one change state at a time; reused for deleted, added and modified rows in that
        ' order.
        Dim dtrRows() As DataRow = Nothing
        Dim i As Integer
        Dim strSQL As String = ""
        Dim strValori As String = ""
        Dim strCampi As String = ""
        ' True only while the delete loop runs, so the Catch knows it may call RejectChanges on
        ' the row that failed; inserts and updates leave it False and their failing rows keep
        ' their pending state.
        Dim bTransInTrans As Boolean = False

        Try
            Select Case strNomeTabella
                Case "AZIENDE"
                    ' Table update manuale
                    bTransInTrans = True
                    ' Per prima cosa faccio le delete in modo da liberare eventuali null di campi
                    ' not null
                    dtrRows = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)
                    ' The key is read from the Original version because a deleted DataRow has no
                    ' Current values and asking for them raises an exception.
                    For i = 0 To dtrRows.Length - 1
                        strSQL = "DELETE FROM " & strNomeTabella & " WHERE AzCodaz = " & CStrSQL(dtrRows(i)("AzCodaz", DataRowVersion.Original).ToString)
                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                        ' AcceptChanges on a deleted row removes it from the DataTable, so the row
                        ' is gone locally as soon as its DELETE has run; if a later statement
                        ' fails, the rows already written are not sent again on a retry.
                        dtrRows(i).AcceptChanges()
                    Next

                    ' Adesso faccio gli insert
                    bTransInTrans = False
                    ' Added rows are fetched only after the deletes, so a new row may reuse a key
                    ' that a deleted row freed in the same save.
                    dtrRows = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)
                    ' The column list is built once for the whole table. strCampi is handed first
                    ' to GetQueryInsertField and then to GetQueryInsertValue and GetQueryUpdate,
                    ' so whatever it holds after this call is what the value and update builders
                    ' receive.
                    strSQL = "INSERT INTO " & strNomeTabella & " " & GetQueryInsertField(dttTable, strCampi, "")
                    For i = 0 To dtrRows.Length - 1
                        strValori = GetQueryInsertValue(dttTable, dtrRows(i), strCampi, "")
                        ' One INSERT per added row, reusing the shared column part and appending
                        ' that row's value list.
                        Me.Execute((strSQL & " VALUES " & strValori), CLE__APP.DBTIPO.DBAZI, Nothing)
                        ' Marks the row Unchanged right after its INSERT so it is not picked up
                        ' again by the ModifiedCurrent select below.
                        dtrRows(i).AcceptChanges()
                    Next

                    ' Adesso faccio gli update
                    dtrRows = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
                    ' The WHERE clause uses the Original AzCodaz, so a row whose code was edited
                    ' still finds its old record; for example a code changed from 001 to 002
                    ' updates the row stored as 001 and writes 002 into it.
                    For i = 0 To dtrRows.Length - 1
                        strSQL = "UPDATE " & strNomeTabella & " SET " & _
                                 GetQueryUpdate(dttTable, dtrRows(i), strCampi, "") & _
                                 " WHERE AzCodaz = " & CStrSQL(dtrRows(i)("AzCodaz", DataRowVersion.Original).ToString)
                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                        dtrRows(i).AcceptChanges()
                    Next
                Case Else
                    ' Tables other than AZIENDE keep the base behaviour, including its own logging
                    ' arguments.
                    Return MyBase.ScriviTabellaSemplice(strDitta, strNomeTabella, dttTable, strActLogProg, strActLogNomOggLog, strActLogDesLog)
            End Select

            Return True
        Catch ex As Exception
            ' Cleanup errors are swallowed so the exception reported to the caller is always the
            ' original one.
            Try
                If bTransInTrans Then
                    ' Restores the deleted row whose DELETE failed, so the DataTable again shows
                    ' it as it was before the save.
                    dtrRows(i).RejectChanges()
                End If
            Catch ex1 As Exception
            End Try
            ' The SQL argument is empty here, so the error report does not include the failing
            ' statement.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function


#End Region

#Region "Public virtual functions"
    ''' <param name="strConnectionString">Stringa di connessione</param>
    ''' <param name="strMod">Moduli attivati (stringa 30 caratteri)</param>
    ''' <param name="strModext">Moduli estesi attivati (stringa 30 caratteri)</param>
    ''' <param name="strDesaz">Descrizione azienda</param>
    Public Overridable Function AggInstAnaz(ByVal strConnectionString As String, _
                                            ByVal strTmp As String, _
                                            ByVal strMod As String, _
                                            ByVal strModext As String, _
                                            ByVal strDesaz As String, _
                                            ByVal bSvuotaTabelle As Boolean, _
                                            ByVal bCreaContropartiteAutomatico As Boolean) As Boolean
        ' Seeds a freshly created company database reached through strConnectionString. Every
        ' statement runs on one private connection inside one transaction: any ExecuteNonQuery
        ' that returns -1 rolls everything back and returns False, any exception rolls back and is
        ' rethrown, and only a full run commits and returns True. strMod and strModext are read
        ' one character per column; strDesaz is cut to 30 characters for the first registry
        ' record.
        Dim strSQL As String = ""
        Dim dbfunctCommand As SqlClient.SqlCommand
        Dim dbPConn As SqlClient.SqlConnection = Nothing
        Dim lRc As Integer = 0
        Dim myTrans As SqlClient.SqlTransaction = Nothing
        ' These two flags record what has actually been opened, so the Catch and Finally only roll
        ' back or close what exists.
        Dim bOpenConn As Boolean = False
        Dim bOpenTrans As Boolean = False

        Try
            ' The connection is independent of the application's own database; only the query
            ' timeout is borrowed from oApp.Db.
            dbPConn = New SqlClient.SqlConnection(strConnectionString)
            dbPConn.Open()
            bOpenConn = True

            ' A single transaction covers the inserts, the optional table clearing and the final
            ' update, so a failure at any step leaves the target database as it was.
            myTrans = dbPConn.BeginTransaction
            bOpenTrans = True

            ' Inserisce lo standard
            strSQL = "INSERT INTO tabinsg (tb_codinsg, tb_opz_1, tb_mod_1, tb_mod_2, tb_mod_3, tb_mod_4, tb_mod_5, tb_mod_6, " & _
                     "tb_mod_7, tb_mod_8, tb_mod_9, tb_mod_10, tb_mod_11, tb_mod_12, tb_mod_13, tb_mod_14, tb_mod_15, " & _
                     "tb_mod2_1, tb_mod2_2, tb_mod2_3, tb_mod2_4, tb_mod2_5, tb_mod2_6, tb_mod2_7, tb_mod2_8, tb_mod2_9, " & _
                     "tb_mod2_10, tb_mod2_11, tb_mod2_12, tb_mod2_13, tb_mod2_14, tb_mod2_15, " & _
                     "tb_mod3_1, tb_mod3_2, tb_mod3_3, tb_mod3_4, tb_mod3_5, tb_mod3_6, tb_mod3_7, tb_mod3_8, tb_mod3_9, " & _
                     "tb_mod3_10, tb_mod3_11, tb_mod3_12, tb_mod3_13, tb_mod3_14, tb_mod3_15, " & _
                     "tb_mod4_1, tb_mod4_2, tb_mod4_3, tb_mod4_4, tb_mod4_5, tb_mod4_6, tb_mod4_7, tb_mod4_8, tb_mod4_9, " & _
                     "tb_mod4_10, tb_mod4_11, tb_mod4_12, tb_mod4_13, tb_mod4_14, tb_mod4_15, " & _
                     "tb_destcorr, tb_destsedel, tb_destdomf, tb_destresan, " & _
                     "tb_annodich, tb_anno770, tb_annopaghe, tb_codditcsc)"
            ' Value order follows the column list: fixed code 1 for tb_codinsg, strTmp for
            ' tb_opz_1, characters 1 to 30 of strMod for tb_mod_1..15 then tb_mod2_1..15,
            ' characters 1 to 30 of strModext for tb_mod3_1..15 then tb_mod4_1..15, four fixed
            ' numbers for the dest columns, the current year three times and a blank for
            ' tb_codditcsc. With strMod = "SN" tb_mod_1 gets S, tb_mod_2 gets N, and positions 3
            ' to 30 get empty strings because Mid returns "" past the end.
            strSQL = strSQL & " VALUES (1, " & CStrSQL(strTmp) & ", " & _
                        CStrSQL(Mid(strMod, 1, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 2, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 3, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 4, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 5, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 6, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 7, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 8, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 9, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 10, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 11, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 12, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 13, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 14, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 15, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 16, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 17, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 18, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 19, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 20, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 21, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 22, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 23, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 24, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 25, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 26, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 27, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 28, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 29, 1)) & ", " & _
                        CStrSQL(Mid(strMod, 30, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 1, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 2, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 3, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 4, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 5, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 6, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 7, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 8, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 9, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 10, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 11, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 12, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 13, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 14, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 15, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 16, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 17, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 18, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 19, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 20, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 21, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 22, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 23, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 24, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 25, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 26, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 27, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 28, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 29, 1)) & ", " & _
                        CStrSQL(Mid(strModext, 30, 1)) & ", " & _
                        "4, 2, 1, 3, " & _
                        Now.Year & ", " & Now.Year & ", " & Now.Year & ", ' ')"

            ' The command is bound to myTrans because SqlClient refuses to run a command on a
            ' connection with an open local transaction unless the command carries that
            ' transaction.
            dbfunctCommand = New SqlCommand(strSQL, dbPConn)
            dbfunctCommand.Transaction = myTrans
            dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
            lRc = dbfunctCommand.ExecuteNonQuery()

            ' A -1 result is treated as failure: the whole transaction is rolled back and False is
            ' returned instead of an exception; the Finally still closes the connection.
            If lRc = -1 Then
                If bOpenTrans Then myTrans.Rollback()
                Return False
            End If

            ' Inserisco i numeratori dell'anagrafica
            If Mid(strModext, 10, 1) = "S" Then
                ' Numerator row of type AG with a blank series; CancellaNumeratori deletes and
                ' copies exactly this type and series when it handles anagen.
                strSQL = " INSERT INTO tabnumg " & _
                         "(tb_numtipog,tb_numserieg,tb_numcodlg,tb_numprogg)" & _
                         " VALUES ('AG', ' ', 0, 1)"

                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()

                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                ' First registry record with code 1: ag_descr1 is the first 30 characters of
                ' strDesaz (Left returns the whole string when shorter), ag_ultagg is the current
                ' moment and ag_opnome the current user name; every other column receives a fixed
                ' default or null.
                strSQL = "INSERT INTO anagen (ag_codanag, ag_descr1, ag_descr2, ag_indir, ag_cap, ag_citta, ag_prov, ag_stato, ag_codfis, " & _
                                "ag_pariva, ag_telef, ag_faxtlx, ag_valuta, ag_codling, ag_ultagg, ag_destin, ag_destpag, ag_note, " & _
                                "ag_note2, ag_email, ag_website, ag_usaem, ag_opnome, ag_webuid, ag_webpwd, " & _
                                "ag_sesso, ag_datnasc, ag_citnasc, ag_pronasc, ag_stanasc, ag_codfisest, ag_cell, " & _
                                "ag_titolo, ag_persfg, ag_profes, ag_condom, ag_tpsogiva, ag_codcomu, ag_destcorr, ag_destsedel, ag_destdomf, " & _
                                "ag_destresan, ag_siglaric, ag_cognome, ag_nome, " & _
                                "ag_codcomn, ag_nazion1, ag_nazion2, ag_intgen, ag_statofed, ag_soggresi, ag_omocodice, ag_estcodiso, " & _
                                "ag_estpariva, ag_codrtac) " & _
                        "VALUES(1, " & CStrSQL(Microsoft.VisualBasic.Left(strDesaz, 30)) & ", " & _
                                "null, null, null, null, " & _
                                "null, null, null, null, null, null, " & _
                                "0, 0, " & CDataSQL(Now()) & ", 0, 0, " & _
                                "null, null, null, null, 'N', " & CStrSQL(oApp.User.Nome) & ", null, null, " & _
                                "'S', null, null, null, null, null, " & _
                                "null, null, 'G', 'N', 'N', " & _
                                "'N', null, 0, 0, 0, 0, " & _
                                "null, null, null, null, " & _
                                "null, null, 'N', null, 'S', " & _
                                "'N', null, null, 0)"

                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()

                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                ' Matching history row for code 1, with as_datini set to the current moment,
                ' as_datfin set to a fixed literal end date and the same 30-character description
                ' as the anagen row.
                strSQL = "INSERT INTO anasto (as_codanag, as_datini, as_datfin, as_descr1, as_descr2, as_indir, as_cap, as_citta, as_prov, as_stato, " & _
                                "as_codfis, as_pariva, as_telef, as_faxtlx, as_valuta, as_codling, as_destin, as_destpag, as_note, as_note2, " & _
                                "as_email, as_website, as_usaem, as_webuid, as_webpwd, " & _
                                "as_sesso, as_datnasc, as_citnasc, as_pronasc, as_stanasc, as_codfisest, as_cell, " & _
                                "as_titolo, as_persfg, as_profes, as_condom, as_tpsogiva, as_codcomu, as_destcorr, as_destsedel, as_destdomf, " & _
                                "as_destresan, as_siglaric, as_cognome, as_nome, " & _
                                "as_codcomn, as_nazion1, as_nazion2, as_intgen, as_statofed, as_soggresi, as_omocodice, as_estcodiso, " & _
                                "as_estpariva, as_codrtac) " & _
                          "VALUES(1, " & CDataSQL(Now) & "," & CDataSQL("31/12/2099") & ", " & _
                                CStrSQL(Microsoft.VisualBasic.Left(strDesaz, 30)) & ", " & _
                                "null, null, null, null, " & _
                                "null, null, null, null, null, null, " & _
                                "0, 0, 0, 0, null, null, null, null, 'N', " & _
                                "null, null, 'S', null, null, null, null, null, " & _
                                "null, null, 'G', 'N', 'N', " & _
                                "'N', null, 0, 0, 0, 0, " & _
                                "null, null, null, null, " & _
                                "null, null, 'N', null, 'S', " & _
                                "'N', null, null, 0)"

                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()

                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If
            End If

            ' A single type row with code 1 and every library and class column left null.
            strSQL = "INSERT INTO tabtipa (tb_codtipa, tb_destipa, tb_dlldialcs, tb_clsdialcs, tb_dllzoom, tb_clszoom, tb_dllgesans, tb_clsgesans, tb_dlldialdoc, tb_clsdialdoc, tb_nomtabcs) "
            strSQL = strSQL & "VALUES (1, 'Tipologia unica', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL)"
            dbfunctCommand = New SqlCommand(strSQL, dbPConn)
            dbfunctCommand.Transaction = myTrans
            dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
            lRc = dbfunctCommand.ExecuteNonQuery()

            If lRc = -1 Then
                If bOpenTrans Then myTrans.Rollback()
                Return False
            End If

            ' Elimino le tabelle in modo che non ci sia un buco con ts fuori sequenza
            If bSvuotaTabelle Then
                ' With bSvuotaTabelle the listed tables are emptied one by one in the order
                ' written, inside the same transaction as the inserts above, so a -1 from any
                ' delete also undoes the seeded tabinsg, tabnumg, anagen, anasto and tabtipa rows.
                strSQL = "DELETE FROM TABPECE"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM TABCOCE"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM TABPECG"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM TABPEPA"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM TABTPCO"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If
                strSQL = "DELETE FROM anpvric"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM vociric"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabcoce"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabcamc"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabcace"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM caucset"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM caucsiv"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabcauc"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabvalu"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabcovp"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabcovg"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabciva"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabrtac"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM anptric"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM mastric"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabtric"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM anagpc"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabstat"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If
                strSQL = "DELETE FROM tabmast"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabclas"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                strSQL = "DELETE FROM tabgruc"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

                ' Last table of the clearing sequence; once it succeeds the method moves on to the
                ' optional parameter update.
                strSQL = "DELETE FROM tabpcon"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()
                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If

            End If
            ' Aggiornamento parametro Contropartita
            If bCreaContropartiteAutomatico Then
                ' Overwrites the blank stored in tb_codditcsc by the initial insert with 'S', on
                ' the same tabinsg row with code 1.
                strSQL = "UPDATE tabinsg SET tb_codditcsc = 'S' WHERE tb_codinsg = 1"
                dbfunctCommand = New SqlCommand(strSQL, dbPConn)
                dbfunctCommand.Transaction = myTrans
                dbfunctCommand.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
                lRc = dbfunctCommand.ExecuteNonQuery()

                If lRc = -1 Then
                    If bOpenTrans Then myTrans.Rollback()
                    Return False
                End If
            End If

            ' After Commit the flag is cleared so the Catch cannot try to roll back a transaction
            ' that is already finished.
            myTrans.Commit()
            bOpenTrans = False

            Return True

        Catch ex As Exception
            ' Rollback happens before wrapping so the partial seeding is undone even though the
            ' exception still reaches the caller, carrying the last statement attempted.
            If bOpenTrans Then myTrans.Rollback()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on every exit, including the early Return False branches, which have already
            ' rolled back.
            If bOpenConn Then dbPConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Carica dell'elenco delle ditte
    ''' </summary>
    Public Overridable Function LeggiDitte(ByVal strConnectionString As String, ByRef dsOut As DataSet) As Boolean

        Try
            ' Lists company code and name from tabanaz in the database named by
            ' strConnectionString; passing False as bAziendaIsCorrente forces the
            ' private-connection path even when that is the current database.
            Return Me.ImportaOpenRecordset("tabanaz", dsOut, False, strConnectionString, "SELECT codditt, tb_azrags1 FROM tabanaz ORDER BY codditt")
        Catch ex As Exception
            ' Unlike the other methods, any failure here is swallowed and reported only as False.
            Return False
        End Try
    End Function

    Public Overridable Function ImportaConnetti(ByVal strConnect As String, ByRef dbImportaConn As SqlClient.SqlConnection) As Boolean

        Try
            ' Apro la connessione col db nella ditta in cui voglio importare
            dbImportaConn = New SqlClient.SqlConnection(strConnect)
            dbImportaConn.Open()

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function CheckConnectionAltroDB(ByVal strAziendaConnectionString As String) As Boolean
        Dim dbimportaconn As SqlConnection = Nothing

        Try
            ' Opens a connection only to prove that the connection string works, then closes it
            ' straight away; a failure surfaces as NTSException.
            If Me.ImportaConnetti(strAziendaConnectionString, dbimportaconn) Then
                dbimportaconn.Close()
                Return True
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function VerificaDatabaseUnicode(ByVal strAziendaConnectionString As String, ByRef ds As DataSet) As Boolean
        ' Asks the catalog for the declared type of RELEASE.rel_dbpers; the caller decides from ds
        ' what the type means. If the table or column does not exist the query still succeeds and
        ' ds holds an empty table.
        Dim strSQL As String = "SELECT data_type FROM INFORMATION_SCHEMA.COLUMNS WHERE table_name = 'RELEASE' AND column_name = 'rel_dbpers'"

        Try
            ds = Me.OpenRecordsetAltroDB(strSQL, "RELEASE", strAziendaConnectionString)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function ImportaOpenRecordset(ByVal strTabella As String, _
                                                     ByRef ds As DataSet, _
                                                     ByVal bAziendaIsCorrente As Boolean, _
                                                     ByVal strAziendaConnectionString As String, _
                                                     ByVal strSQL As String) As Boolean
        Try
            ' With bAziendaIsCorrente the application's own company connection is used and the
            ' connection string is ignored; otherwise a private connection is opened and closed
            ' around the query.
            If bAziendaIsCorrente Then
                ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strTabella, Nothing, Nothing)
            Else
                ds = Me.OpenRecordsetAltroDB(strSQL, strTabella, strAziendaConnectionString)
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' opzione "aziende" -> import solo tabelle comuni
    ''' </summary>
    Public Overridable Function ImportaGetOrderTblTabelleComuni(ByRef ds As DataSet, ByVal bAziendaIsCorrente As Boolean, ByVal strAziendaConnectionString As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' Selects the ordertbl entries with ot_perditta = 'N' and ot_istmp = 'N', minus a
            ' fixed list of tables that are never imported by this option, sorted by ot_order so
            ' the caller processes them in that sequence.
            strSQL = "SELECT ot_order, ot_nometab, ot_descr, ot_sw FROM ordertbl WHERE (ot_perditta = 'N') AND (ot_istmp = 'N') AND (ot_nometab NOT IN ('ordertbl', 'release', 'distrdati', 'tabpcon', 'tabgruc', 'tabclas', 'tabmast', 'tabling', 'tabstat', 'comuni', 'anagpc', 'tabtric', 'mastric', 'anptric', 'tabrtac', 'anagen', 'destgen', 'anasto', 'deststo', 'tabtacq', 'tabciva', 'tabgrua', 'tabstud', 'tabruaz', 'tabinsg', 'tabnumg', 'tabcovg', 'tabcovp', 'tabpaga', 'pagalin', 'tabpecg', 'tabpece', 'tabvalu', 'cambi', 'tabcauc', 'caucsiv', 'caucset', 'tabtpco', 'tablmup', 'tabcace', 'tabcamc', 'tabgrce', 'tabspce', 'tabpuce', 'tabcoce', 'tabmpor', 'tabntra', 'tabrsta', 'tabcaum', 'tabbotr', 'tabenas', 'tabpeve', 'tabpeac', 'tabcaus', 'vociric', 'anpvric', 'tabpepa')) ORDER BY ot_order"
            Return Me.ImportaOpenRecordset("ordertbl", ds, bAziendaIsCorrente, strAziendaConnectionString, strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function ImportaGetOrderTblTutteTabelle(ByRef ds As DataSet, ByVal bAziendaIsCorrente As Boolean, ByVal strAziendaConnectionString As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' Unfiltered list of every ordertbl entry in ot_order sequence, with only the order
            ' and the table name.
            strSQL = "SELECT ot_order, ot_nometab FROM ordertbl ORDER BY ot_order"
            Return Me.ImportaOpenRecordset("ordertbl", ds, bAziendaIsCorrente, strAziendaConnectionString, strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function ImportaDeleteTabella(ByVal strTabella As String, ByVal bAziendaIsCorrente As Boolean, ByVal strAziendaConnectionString As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' Empties the whole table in one statement; no rows are kept even if referenced,
            ' unlike ImportaDeleteTabellaSingoleRighe.
            strSQL = "DELETE FROM " & strTabella

            If bAziendaIsCorrente Then
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Else
                Me.ExecuteAltroDB(strSQL, strAziendaConnectionString)
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function ImportaDeleteTabellaSingoleRighe(ByVal strTabella As String, _
                                                                 ByVal bAziendaIsCorrente As Boolean, _
                                                                 ByVal strAziendaConnectionString As String, _
                                                                 Optional ByVal strSQL As String = "") As Boolean
        ' Deletes rows one at a time by primary key instead of in one statement, so a row that the
        ' server refuses to delete because other data depends on it stays in place while the rest
        ' are removed.
        Dim dsDaCopiare As New DataSet
        Dim dtrKeys() As DataRow = Nothing
        Dim dttKey As DataTable

        Try
            ' The optional argument is a bare condition without WHERE. CancellaNumeratori passes
            ' "tb_numtipog = 'AG' AND tb_numserieg = ' '", giving SELECT * FROM tabnumg WHERE
            ' tb_numtipog = 'AG' AND tb_numserieg = ' '.
            If strSQL = "" Then
                strSQL = " SELECT * FROM " & strTabella
            Else
                strSQL = " SELECT * FROM " & strTabella & " WHERE " & strSQL
            End If

            If Not Me.ImportaOpenRecordset(strTabella, _
                                           dsDaCopiare, _
                                           bAziendaIsCorrente, _
                                           strAziendaConnectionString, _
                                           strSQL) Then
                Return False
            End If

            ' Nothing matched, so there is nothing to delete and the call counts as a success.
            If dsDaCopiare.Tables(strTabella).Rows.Count = 0 Then
                ' Se non c'è nulla non faccio niente ed esco
                Return True
            End If

            dttKey = New DataTable
            ' Reads the column schema with KeyInfo (type 1) so each schema row carries IsKey; the
            ' schema always comes through the connection string.
            Me.ElencoCampiStructDb(strTabella, strAziendaConnectionString, 1, dttKey)
            ' Key columns are computed once and reused for every row.
            If dtrKeys Is Nothing Then dtrKeys = dttKey.Select("IsKey = True")
            ' For each row a key condition is built: Int32 and Int16 keys through CDblSQL, String
            ' keys through CStrSQL and DateTime keys through CDataSQL; key columns of any other
            ' type add nothing to the condition.
            For lRowCounter As Integer = 0 To dsDaCopiare.Tables(strTabella).Rows.Count - 1
                strSQL = ""
                For i As Integer = 0 To dtrKeys.Length - 1
                    Select Case NTSCStr(dtrKeys(i)("DataType"))
                        Case "System.Int32", "System.Int16"
                            strSQL = strSQL & " AND " & NTSCStr(dtrKeys(i)("ColumnName")) & " = " & _
                                            CDblSQL(NTSCStr(dsDaCopiare.Tables(strTabella).Rows(lRowCounter).Item(NTSCStr(dtrKeys(i)("ColumnName")))))
                        Case "System.String"
                            strSQL = strSQL & " AND " & NTSCStr(dtrKeys(i)("ColumnName")) & " = " & _
                                            CStrSQL(NTSCStr(dsDaCopiare.Tables(strTabella).Rows(lRowCounter).Item(NTSCStr(dtrKeys(i)("ColumnName")))))
                        Case "System.DateTime"
                            strSQL = strSQL & " AND " & NTSCStr(dtrKeys(i)("ColumnName")) & " = " & _
                                            CDataSQL(NTSCStr(dsDaCopiare.Tables(strTabella).Rows(lRowCounter).Item(NTSCStr(dtrKeys(i)("ColumnName")))))
                    End Select
                Next

                If Len(strSQL) > 0 Then
                    ' Drops the leading " AND " (five characters): " AND codditt = 'X' AND instid
                    ' = 5" becomes "codditt = 'X' AND instid = 5".
                    strSQL = Mid(strSQL, 6)
                End If

                strSQL = "DELETE FROM " & strTabella & " WHERE " & strSQL

                ' Each delete goes through ImportaDeleteRiga, which runs it on the database of the
                ' connection string and tolerates rows that cannot be removed.
                If Not Me.ImportaDeleteRiga(strTabella, strSQL, strAziendaConnectionString) Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function ImportaDeleteRiga(ByVal strNomeTabella As String, ByVal strSQL As String, ByVal strAziendaConnectionString As String) As Boolean
        Try
            ' bReturnOriginalException is True so a SqlException arrives here unwrapped and its
            ' Number can be read.
            Me.ExecuteAltroDB(strSQL, strAziendaConnectionString, , , True)
            Return True
        Catch ex As Exception
            ' The exception text is searched for "SqlException" before the cast; number 547 makes
            ' the row count as handled and the delete of the other rows continues, anything else
            ' is wrapped and rethrown.
            If InStr(ex.ToString, "SqlException") > 0 Then
                Select Case CType(ex, SqlClient.SqlException).Number
                    Case 547
                        'Item is not deleted because is used somewhere else...
                        Return True
                End Select
            End If
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function OpenRecordsetAltroDB(ByVal strSQL As String, _
                                                     ByVal strTabella As String, _
                                                     ByVal strConnect As String, _
                                                     Optional ByRef dbImportConn As SqlClient.SqlConnection = Nothing, _
                                                     Optional ByRef traDbMy As SqlClient.SqlTransaction = Nothing) As DataSet
        Dim bOpenConn As Boolean = False
        Dim cmd As SqlCommand = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dsTab As New DataSet
        Dim lRow As Integer

        Try
            ' A connection is opened only when the caller passed none; only then is bOpenConn set
            ' and the connection closed in Finally, so a caller-supplied connection stays open.
            If dbImportConn Is Nothing Then
                If Not ImportaConnetti(strConnect, dbImportConn) Then Return New DataSet
                bOpenConn = True
            End If

            cmd = New SqlCommand(strSQL, dbImportConn)
            ' A caller's transaction is attached when given; otherwise the command runs with no
            ' transaction.
            If Not traDbMy Is Nothing Then cmd.Transaction = traDbMy
            cmd.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut
            da = New SqlDataAdapter(cmd)
            da.SelectCommand = cmd
            ' Fill creates the table itself; with a single SELECT that is the only table, and the
            ' line below renames it from its default name to strTabella, for example to "release".
            da.Fill(dsTab)
            dsTab.Tables(dsTab.Tables.Count - 1).TableName = strTabella

            ' Porto a minuscolo tutti i nomi dei campi xchè in access 97 sono case sensitive
            For lRow = 0 To dsTab.Tables(strTabella).Columns.Count - 1
                ' Every column name is lowered, so callers must address columns in lower case: a
                ' column stored as AzCodaz is read back as azcodaz.
                dsTab.Tables(strTabella).Columns(lRow).ColumnName = dsTab.Tables(strTabella).Columns(lRow).ColumnName.ToLower
            Next

            Return dsTab
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            If bOpenConn Then dbImportConn.Close()
        End Try

    End Function

    Public Overridable Function ExecuteAltroDB(ByVal strSQL As String, _
                                               ByVal strConnect As String, _
                                               Optional ByRef dbImportConn As SqlClient.SqlConnection = Nothing, _
                                               Optional ByRef traDbMy As SqlClient.SqlTransaction = Nothing, _
                                               Optional ByVal bReturnOriginalException As Boolean = False) As Integer
        Dim bOpenConn As Boolean = False
        Dim cmd As SqlCommand = Nothing
        Dim lRows As Integer

        Try
            ' Same ownership rule as OpenRecordsetAltroDB: a private connection is opened and
            ' later closed only when none is passed in.
            If dbImportConn Is Nothing Then
                If Not ImportaConnetti(strConnect, dbImportConn) Then Return -1
                bOpenConn = True
            End If

            cmd = New SqlCommand(strSQL, dbImportConn)
            ' Statements built by GetQueryInsertValueAllOLE contain @pic in place of the binary
            ' value; it is bound here from the pic field.
            If InStr(strSQL, "@pic") > 0 Then
                cmd.Parameters.AddWithValue("@pic", pic)
            End If
            ' Transaction choice: the caller's transaction wins; otherwise the base class
            ' transaction traDb is attached when IsInTrans is set; otherwise the command runs
            ' alone.
            If Not (traDbMy Is Nothing) Then
                cmd.Transaction = traDbMy

            Else
                If Me.IsInTrans Then cmd.Transaction = CType(Me.traDb, SqlTransaction)
            End If
            cmd.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut

            ' Returns the affected row count reported by the server.
            lRows = cmd.ExecuteNonQuery
            Return lRows

        Catch ex As Exception
            ' With bReturnOriginalException the exception reaches the caller unwrapped, which is
            ' how CopiaDatiEsegui and ImportaDeleteRiga can inspect SqlException.Number.
            If bReturnOriginalException Then
                Throw ex
            Else
                Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
            End If
        Finally
            If bOpenConn Then dbImportConn.Close()
        End Try

    End Function

    Public Overridable Function ImportaDaAltroDb(ByVal strTabella As String, _
                                                 ByVal bAziendaOrigineIsCorrente As Boolean, _
                                                 ByVal strAziendaOrigineConnectionString As String, _
                                                 ByVal bAziendaDestinazioneIsCorrente As Boolean, _
                                                 ByVal strAziendaDestinazioneConnectionString As String, _
                                                 Optional ByVal strSQL As String = "", _
                                                 Optional ByVal bOverwrite As Boolean = False, _
                                                 Optional ByVal bTutti As Boolean = True) As Boolean
        ' Copies strTabella from a source to a destination database. Both schemas are read,
        ' columns missing on either side are dropped, and identity and ts columns are left out of
        ' the insert list. Without a filter, and with bOverwrite or bTutti, a single INSERT ...
        ' SELECT across databases is tried when both sit on the same server. Otherwise source rows
        ' are read and inserted one by one in a transaction: with bTutti every insert must
        ' succeed, without it a duplicate key is skipped or, with bOverwrite, turned into an
        ' UPDATE.
        Dim bOpenConnectionOutput As Boolean = False
        Dim bRet As Boolean = True
        Dim dtb As SqlConnection = Nothing
        Dim dsTmpTabella As DataSet = Nothing
        Dim dsDaCopiare As DataSet = Nothing
        Dim dtrKeys() As DataRow = Nothing
        Dim dtt As DataTable = Nothing
        Dim dtt1 As DataTable = Nothing
        Dim i As Integer
        Dim strSQLIns As String = ""
        Dim strSQLVal As String = ""
        Dim myTrans As SqlTransaction = Nothing
        Dim bOpenTrans As Boolean = False
        Dim dbimportaconn As SqlConnection
        Dim dbOrigineConn As SqlConnection
        Dim strSQL_CopyTable As String

        Try
            ' Istanzio il dt dei dati da copiare
            Me.ElencoCampiGetStruttura(strTabella, _
                                            dsDaCopiare, bAziendaOrigineIsCorrente, strAziendaOrigineConnectionString)
            Me.ElencoCampiGetStruttura(strTabella, _
                                            dsTmpTabella, bAziendaDestinazioneIsCorrente, strAziendaDestinazioneConnectionString)

            ' Cerco le chiavi della tabella, la rende univoca
            Me.ElencoCampiStructDb(strTabella, strAziendaOrigineConnectionString, 1, dtt)
            ' Both schema tables are read with KeyInfo, so they carry IsKey, IsIdentity,
            ' AllowDBNull and DataTypeName for each column.
            Me.ElencoCampiStructDb(strTabella, strAziendaDestinazioneConnectionString, 1, dtt1)

            ' Ciclo sulle righe
            For Each dtr As DataRow In dtt.Rows
                ' elimino in dtstable1 le colonne non presenti in dtt1
                Dim trovato As Boolean = False
                ' Linear search of the destination schema for the source column name; names must
                ' match exactly.
                For i = 0 To dtt1.Rows.Count - 1
                    If NTSCStr(dtr("ColumnName")) = NTSCStr(dtt1.Rows(i)("ColumnName")) Then
                        trovato = True
                        Exit For
                    End If
                Next

                If Not trovato Then
                    ' A source column absent from the destination is removed both from the data
                    ' table and from the schema list, keeping the two in step.
                    dsDaCopiare.Tables(strTabella).Columns.Remove(NTSCStr(dtr("ColumnName")))
                    dtr.Delete()
                End If
            Next

            ' AcceptChanges drops the deleted schema rows, so dtt now lists only columns that also
            ' exist in the destination.
            dtt.AcceptChanges()
            dsDaCopiare.AcceptChanges()

            ' Ciclo sulle righe
            For Each dtr As DataRow In dtt1.Rows
                ' Elimino in dtstable le colonne non presenti in dtt
                Dim trovato As Boolean = False
                For i = 0 To dtt.Rows.Count - 1
                    If NTSCStr(dtr("ColumnName")) = NTSCStr(dtt.Rows(i)("ColumnName")) Then
                        trovato = True
                        Exit For
                    End If
                Next

                If Not trovato Then
                    dsTmpTabella.Tables(strTabella).Columns.Remove(NTSCStr(dtr("ColumnName")))
                    dtr.Delete()
                End If
            Next

            ' After this second pass dtt and dtt1 describe the same set of columns and
            ' dsTmpTabella holds only those columns.
            dtt1.AcceptChanges()
            dsTmpTabella.AcceptChanges()

            ' Costruisco la struttura delle colonne da copiare
            With dsTmpTabella.Tables(strTabella)
                ' Relies on column i of dsTmpTabella matching schema row i of dtt1: both come from
                ' selecting every column of the same destination table, and the removals above
                ' keep the same order. Identity columns and the ts column (trimmed, any case) are
                ' left out because the destination generates them.
                For i = 0 To .Columns.Count - 1
                    If CBool(dtt1.Rows(i).Item("IsIdentity")) Or Trim(.Columns(i).ColumnName).ToUpper = "TS" Then
                    Else
                        strSQLIns = strSQLIns & .Columns(i).ColumnName & ", "
                        ' Nullable varchar columns are read through a CASE expression that returns
                        ' '' for empty values and the column itself otherwise, aliased back to the
                        ' column name so the row keeps the same field names.
                        If dtt1.Rows(i).Item("DataTypeName").ToString = "varchar" And CBool(dtt1.Rows(i).Item("AllowDBNull")) Then
                            strSQLVal = strSQLVal & "CASE WHEN " & .Columns(i).ColumnName & " = '' and len(" & .Columns(i).ColumnName & " )=0 THEN '' ELSE " & .Columns(i).ColumnName & " END AS " & .Columns(i).ColumnName & ", "
                        ElseIf dtt1.Rows(i).Item("DataTypeName").ToString = "varchar" And CBool(dtt1.Rows(i).Item("AllowDBNull")) = False And (.Columns(i).DefaultValue Is """ """ Or .Columns(i).DefaultValue Is DBNull.Value) Then
                            ' For non-nullable varchar columns that pass the DefaultValue test, an
                            ' empty source value is read as a single space, so '' becomes ' ' in
                            ' the copied row.
                            strSQLVal = strSQLVal & "CASE WHEN " & .Columns(i).ColumnName & " = '' THEN ' ' ELSE " & .Columns(i).ColumnName & " END AS " & .Columns(i).ColumnName & ", "
                        Else
                            strSQLVal = strSQLVal & .Columns(i).ColumnName & ", "
                        End If
                    End If
                Next
            End With

            ' Strips the trailing ", " from both lists: "a, b, " becomes " a, b". At least one
            ' copyable column is needed, since an empty list gives Mid a negative length and
            ' raises an exception.
            strSQLIns = " " & Mid(strSQLIns, 1, Len(strSQLIns) - 2)
            strSQLVal = Mid(strSQLVal, 1, Len(strSQLVal) - 2)

            ' The set-based copy is tried only when no filter was given and either bOverwrite or
            ' bTutti is set.
            If strSQL = "" And (bOverwrite Or bTutti) Then
                ' Any error inside the set-based attempt is swallowed and the method falls back to
                ' the row-by-row copy; the Finally closes both probe connections, each inside its
                ' own Try because either may never have been opened.
                Try
                    strSQL_CopyTable = ""
                    ' Two connections are opened here only to compare their servers and to read
                    ' the source database name.
                    If Me.ImportaConnetti(strAziendaOrigineConnectionString, dbOrigineConn) Then
                        If Me.ImportaConnetti(strAziendaDestinazioneConnectionString, dbimportaconn) Then
                            ' Only when both connections report the same data source (compared in
                            ' lower case) can the destination reach the source by a three-part
                            ' name such as [source].[dbo].[table]; the same column list is used on
                            ' both sides, so the CASE rewrites of strSQLVal do not apply here.
                            If dbimportaconn.DataSource.ToLower = dbOrigineConn.DataSource.ToLower Then
                                strSQL_CopyTable = "INSERT INTO " & strTabella & _
                                                   " (" & strSQLIns & ")" & _
                                                   " SELECT " & strSQLIns & _
                                                   " FROM [" & dbOrigineConn.Database & "].[dbo].[" & strTabella & "]"
                                ' dtb and myTrans are still Nothing, so ExecuteAltroDB opens its
                                ' own connection to the destination and joins the base transaction
                                ' only if one is active; any result other than -1 ends the method
                                ' with True.
                                If Me.ExecuteAltroDB(strSQL_CopyTable, strAziendaDestinazioneConnectionString, dtb, myTrans, False) <> -1 Then
                                    Try
                                        dbimportaconn.Close()
                                        dbimportaconn.Dispose()
                                    Catch
                                    End Try
                                    Try
                                        dbOrigineConn.Close()
                                        dbOrigineConn.Dispose()
                                    Catch
                                    End Try
                                    Return True
                                End If
                            End If
                        End If
                    End If
                Catch
                Finally
                    Try
                        dbimportaconn.Close()
                        dbimportaconn.Dispose()
                    Catch
                    End Try
                    Try
                        dbOrigineConn.Close()
                        dbOrigineConn.Dispose()
                    Catch
                    End Try
                End Try
            End If

            ' Row-by-row path: the select list carries the CASE rewrites, and a non-empty strSQL
            ' is used as the WHERE condition.
            If strSQL = "" Then
                strSQL = " SELECT " & strSQLVal & " FROM " & strTabella
            Else
                strSQL = " SELECT " & strSQLVal & " FROM " & strTabella & " WHERE " & strSQL
            End If

            ' The returned flag is not checked; the call replaces the TOP 1 structure in
            ' dsDaCopiare with the selected source rows.
            Me.ImportaOpenRecordset(strTabella, _
                                    dsDaCopiare, _
                                    bAziendaOrigineIsCorrente, _
                                    strAziendaOrigineConnectionString, _
                                    strSQL)

            ' dtb is opened to the destination connection string even when the destination is the
            ' current database, and is closed in Finally.
            If Not Me.ImportaConnetti(strAziendaDestinazioneConnectionString, dtb) Then
                Return False
            End If
            bOpenConnectionOutput = True

            ' A current destination uses the base transaction opened on dtb; any other
            ' destination, and allole always, uses a local SqlTransaction because allole rows go
            ' through ExecuteAltroDB with the @pic parameter.
            If bAziendaDestinazioneIsCorrente And strTabella <> "allole" Then
                Me.ApriTrans(dtb)
            Else
                myTrans = dtb.BeginTransaction
            End If
            bOpenTrans = True

            ' Ciclo sulle righe
            For lRowCounter As Integer = 0 To dsDaCopiare.Tables(strTabella).Rows.Count - 1
                If strTabella = "allole" Then
                    ' allole rows are formatted by GetQueryInsertValueAllOLE, which also loads the
                    ' row's binary value into pic for the insert just below.
                    strSQLVal = Me.GetQueryInsertValueAllOLE(dsDaCopiare.Tables(strTabella), dsDaCopiare.Tables(strTabella).Rows(lRowCounter), "", "", "", Nothing)
                Else
                    strSQLVal = Me.GetQueryInsertValue(dsDaCopiare.Tables(strTabella), dsDaCopiare.Tables(strTabella).Rows(lRowCounter), "", "")
                End If
                ' Agiungo nella select di inserimento tutte le colonne del record della select
                strSQL = "INSERT INTO " & strTabella & _
                         " (" & strSQLIns & ")" & _
                         " VALUES " & strSQLVal

                ' With bTutti every row is inserted as it is and any failure, duplicates included,
                ' aborts and rolls back the whole copy.
                If bTutti Then
                    If bAziendaDestinazioneIsCorrente And strTabella <> "allole" Then
                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dtb)
                    Else
                        ExecuteAltroDB(strSQL, strAziendaDestinazioneConnectionString, dtb, myTrans, False)
                    End If
                Else

                    ' Without bTutti the insert goes through CopiaDatiEsegui, which returns False
                    ' only for a duplicate key; with no bOverwrite that row is simply left as it
                    ' is in the destination.
                    If Not Me.CopiaDatiEsegui(strSQL, bAziendaDestinazioneIsCorrente, strAziendaDestinazioneConnectionString, dtb, myTrans) Then
                        If bOverwrite Then
                            strSQL = ""
                            ' Key columns come from the destination schema and are computed once.
                            ' With keys codditt (String) and instid (Int32) and values X and 5 the
                            ' condition becomes WHERE codditt = 'X' AND instid = 5, and the row is
                            ' written with an UPDATE instead.
                            If dtrKeys Is Nothing Then dtrKeys = dtt1.Select("IsKey = True")
                            For i = 0 To dtrKeys.Length - 1
                                Select Case NTSCStr(dtrKeys(i)("DataType"))
                                    Case "System.Int32", "System.Int16"
                                        strSQL = strSQL & " AND " & NTSCStr(dtrKeys(i)("ColumnName")) & " = " & _
                                                        CDblSQL(NTSCStr(dsDaCopiare.Tables(strTabella).Rows(lRowCounter).Item(NTSCStr(dtrKeys(i)("ColumnName")))))
                                    Case "System.String"
                                        strSQL = strSQL & " AND " & NTSCStr(dtrKeys(i)("ColumnName")) & " = " & _
                                                        CStrSQL(NTSCStr(dsDaCopiare.Tables(strTabella).Rows(lRowCounter).Item(NTSCStr(dtrKeys(i)("ColumnName")))))
                                    Case "System.DateTime"
                                        strSQL = strSQL & " AND " & NTSCStr(dtrKeys(i)("ColumnName")) & " = " & _
                                                        CDataSQL(NTSCStr(dsDaCopiare.Tables(strTabella).Rows(lRowCounter).Item(NTSCStr(dtrKeys(i)("ColumnName")))))
                                End Select
                            Next
                            If Len(strSQL) > 0 Then
                                strSQL = " WHERE " & Mid(strSQL, 6)
                            End If

                            ' Costruisce query UPDATE
                            strSQL = "UPDATE " & strTabella & " SET " & _
                                      Me.GetQueryUpdate(dsDaCopiare.Tables(strTabella), dsDaCopiare.Tables(strTabella).Rows(lRowCounter), "", "") & _
                                      strSQL
                            If bAziendaDestinazioneIsCorrente And strTabella <> "allole" Then
                                Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dtb)
                            Else
                                ExecuteAltroDB(strSQL, strAziendaDestinazioneConnectionString, dtb, myTrans, False)
                            End If
                        End If
                    End If
                End If

            Next

            ' The commit follows the same split as the transaction opened before the loop.
            If bAziendaDestinazioneIsCorrente And strTabella <> "allole" Then
                Me.ChiudiTrans()
            Else
                myTrans.Commit()
            End If
            ' Cleared so the Catch does not roll back after a successful commit.
            bOpenTrans = False

            Return bRet
        Catch ex As Exception
            ' With a current destination the base transaction is cancelled, otherwise the local
            ' one is rolled back; the exception is then rethrown with the last statement.
            If bOpenTrans Then
                If bAziendaDestinazioneIsCorrente Then
                    Me.AnnullaTrans()
                Else
                    myTrans.Rollback()
                End If
            End If
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' dtb is closed only when it was opened by this method.
            If bOpenConnectionOutput Then dtb.Close()
        End Try

    End Function

    Public Overridable Function GetQueryInsertValueAllOLE(ByRef dttTabella As DataTable, _
                 ByRef dtrRiga As DataRow, _
                 ByVal strPrefissoCampo As String, _
                 ByVal strColonnaCounter As String, _
                 ByVal strAliasPrefissoCampo As String, _
                 ByRef dttFieldAlias As DataTable) As String
        ' Builds the parenthesised VALUES list for one allole row. ts, auto-increment and counter
        ' columns are skipped; instid is written as a number, codditt as a string and ao_ole as
        ' null or the @pic placeholder. Other columns are formatted by type when their name starts
        ' with the alias prefix or with hh_ or qq_, unless dttFieldAlias marks them as not to
        ' copy. With an empty prefix, as ImportaDaAltroDb passes, every remaining column
        ' qualifies.
        Dim strReturn As String = ""
        Dim drNoCopia() As DataRow = Nothing
        Dim bEsci As Boolean = False
        Dim dt As Date

        Try
            ' Se manca lo propongo uguale
            If strAliasPrefissoCampo = "" Then strAliasPrefissoCampo = strPrefissoCampo

            With dttTabella
                For i As Integer = 0 To dttTabella.Columns.Count - 1
                    ' ts is excluded in any case; the destination fills it.
                    If .Columns(i).ColumnName.ToLower = "ts" Then
                        ' Escludo la TS in qq. modo

                    ElseIf .Columns(i).AutoIncrement Then
                        ' Escludo le colonne identity/autoincrement
                    ElseIf .Columns(i).ColumnName.ToString.ToUpper = strColonnaCounter.ToUpper Then
                        ' Eslcudo la colonna che funge da counter del prefisso
                    ElseIf .Columns(i).ColumnName.Length < strAliasPrefissoCampo.Length Then
                        ' Serve a discriminare che non prendo colonne non relative al prefisso
                    ElseIf .Columns(i).ColumnName.ToLower = "instid" Then
                        ' instid is always written through CDblSQL.
                        strReturn = strReturn & CDblSQL(dtrRiga(.Columns(i).ColumnName).ToString) & ", "
                    ElseIf .Columns(i).ColumnName.ToLower = "codditt" Then
                        ' codditt is always written through CStrSQL.
                        strReturn = strReturn & CStrSQL(dtrRiga(.Columns(i).ColumnName).ToString) & ", "
                    ElseIf .Columns(i).ColumnName.ToLower = "ao_ole" Then
                        ' A null binary value is written as null and pic is left untouched.
                        If dtrRiga(.Columns(i).ColumnName) Is System.DBNull.Value Then
                            strReturn += "null, "
                        Else
                            ' The binary value cannot be written into SQL text, so the placeholder
                            ' goes into the list and the bytes are kept in pic for ExecuteAltroDB
                            ' to bind.
                            strReturn += "@pic, "
                            Me.pic = CType(dtrRiga(.Columns(i).ColumnName), Byte())
                        End If
                    ' The prefix test compares the first characters of the column name in lower
                    ' case; with an empty prefix Substring(0, 0) gives "" and the test is true for
                    ' every column.
                    ElseIf .Columns(i).ColumnName.ToLower.Substring(0, strAliasPrefissoCampo.Length).ToLower = strAliasPrefissoCampo.ToLower _
                            Or .Columns(i).ColumnName.ToLower.Substring(0, 3).ToLower = "hh_" _
                            Or .Columns(i).ColumnName.ToLower.Substring(0, 3).ToLower = "qq_" Then

                        bEsci = False
                        If Not dttFieldAlias Is Nothing Then
                            ' The alias table is searched by lower-case column name in its
                            ' datatable column; a match whose database value is blank means the
                            ' value is not copied and the column is left out of the list.
                            drNoCopia = dttFieldAlias.Select("datatable = '" & dttTabella.Columns(i).ColumnName.ToLower & "'")
                            If drNoCopia.Length > 0 Then
                                ' Non devo copiare il valore
                                If drNoCopia(0).Item("database").ToString.ToLower.Trim = "" Then bEsci = True
                            End If
                        End If
                        If Not bEsci Then
                            ' Nullable columns whose value prints as empty are written as null;
                            ' DBNull prints as "", so it ends up here too.
                            If .Columns(i).AllowDBNull And dtrRiga(.Columns(i).ColumnName).ToString = "" Then
                                strReturn = strReturn & "null"
                            Else
                                Select Case .Columns(i).DataType.ToString
                                    Case "System.String"
                                        strReturn = strReturn & CStrSQL(dtrRiga(.Columns(i).ColumnName).ToString)
                                    Case "System.DateTime"
                                        ' For date columns whose name contains ULTAGG, _START,
                                        ' _STOP or DTOR the time is kept when it is not midnight:
                                        ' 10:30:00 goes through CDataOraSQL, 00:00:00 through
                                        ' CDataSQL; every other date column is written as a date
                                        ' only.
                                        If .Columns(i).ColumnName.ToUpper.IndexOf("ULTAGG") > -1 Or _
                                           .Columns(i).ColumnName.ToUpper.IndexOf("_START") > -1 Or _
                                           .Columns(i).ColumnName.ToUpper.IndexOf("_STOP") > -1 Or _
                                           .Columns(i).ColumnName.ToUpper.IndexOf("DTOR") > -1 Then
                                            dt = NTSCDate(NTSCStr(dtrRiga(.Columns(i).ColumnName)))
                                            If dt.Hour <> 0 Or dt.Minute <> 0 Or dt.Second <> 0 Then
                                                strReturn = strReturn & CDataOraSQL(dtrRiga(.Columns(i).ColumnName).ToString)
                                            Else
                                                strReturn = strReturn & CDataSQL(dtrRiga(.Columns(i).ColumnName).ToString)
                                            End If
                                        Else
                                            strReturn = strReturn & CDataSQL(dtrRiga(.Columns(i).ColumnName).ToString)
                                        End If
                                    Case Else
                                        ' Any type other than String and DateTime is written
                                        ' through CDblSQL.
                                        strReturn = strReturn & CDblSQL(dtrRiga(.Columns(i).ColumnName).ToString)
                                End Select
                            End If
                            strReturn = strReturn & ", "

                        End If
                    End If
                Next
            End With

            ' Tolgo la virgola finale ed aggiungo la parentesi chiusa
            If strReturn.Length > 2 Then
                ' Drops the last ", " and wraps the list: "1, 'X', " becomes " ( 1, 'X' ) ". If no
                ' column was added the result stays an empty string.
                strReturn = " ( " & strReturn.Substring(0, strReturn.Length - 2) & " ) "
            End If

            ' Ritorno al chiamante
            Return strReturn

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strReturn, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function ElencoCampiGetStruttura(ByVal strTabella As String, _
                                                        ByRef ds As DataSet, _
                                                        ByVal bAziendaDestinazioneIsCorrente As Boolean, _
                                                        ByVal strAziendaDestinazioneConnectionString As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' TOP 1 is enough here: only the columns matter, and the table holds at most one row.
            strSQL = "SELECT TOP 1 * FROM " & strTabella

            If bAziendaDestinazioneIsCorrente Then
                ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strTabella, Nothing, Nothing)
            Else
                ds = Me.OpenRecordsetAltroDB(strSQL, strTabella, strAziendaDestinazioneConnectionString)
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function ElencoCampiStructDb(ByVal strTabella As String, ByVal strConnect As String, ByVal lTipoReader As Integer, ByRef dttImport As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim cmdCmd As SqlCommand = Nothing
        Dim dbImportConn As SqlConnection = Nothing
        Dim adp As SqlDataAdapter = Nothing
        Dim bOpenConnecion As Boolean = False
        Dim drTable As SqlDataReader

        Try
            ' The full SELECT is executed only to read its schema; no rows are consumed.
            strSQL = "SELECT * FROM " & strTabella
            ' Importa la tabella da struttura del db
            If Not ImportaConnetti(strConnect, dbImportConn) Then Return False
            bOpenConnecion = True

            cmdCmd = New SqlCommand(strSQL, dbImportConn)
            cmdCmd.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut

            If lTipoReader = 1 Then
                ' KeyInfo makes the schema include IsKey and base table details, which the key and
                ' identity checks elsewhere rely on.
                drTable = cmdCmd.ExecuteReader(CommandBehavior.KeyInfo)
            Else
                drTable = cmdCmd.ExecuteReader()
            End If

            ' GetSchemaTable returns one row per column, with ColumnName, DataType, AllowDBNull,
            ' IsKey, IsIdentity and DataTypeName among its fields.
            dttImport = drTable.GetSchemaTable

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Closing the connection in Finally also ends the open reader.
            If bOpenConnecion Then dbImportConn.Close()
        End Try

    End Function

    Public Function GetBusRelease(ByRef dttOut As DataTable, ByVal bAziendaIsCorrente As Boolean, ByVal strAziendaConnectionString As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' Reads the release row whose rel_sw is BUSINESS in any letter case; when the database
            ' is the current one the DataTable comes straight from OpenRecordset, otherwise from
            ' the renamed table of a private query.
            strSQL = "SELECT rel_maior, rel_minor, rel_pers FROM release WHERE UPPER(rel_sw) = 'BUSINESS'"
            If bAziendaIsCorrente Then
                dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Else
                dttOut = OpenRecordsetAltroDB(strSQL, "release", strAziendaConnectionString).Tables("release")
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function


    Public Overridable Function GetValutaConto(ByVal bAziendaIsCorrente As Boolean, ByVal strAziendaConnectionString As String) As String
        Dim strSQL As String = ""
        Dim dttInsg As New DataTable
        Dim strValutaDefault As String

        Try
            ' Used as the result when tabinsg has no rows or holds an unknown code.
            strValutaDefault = "[Indefinita]"

            strSQL = "SELECT tb_opz_1 FROM tabinsg"
            If bAziendaIsCorrente Then
                dttInsg = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Else
                dttInsg = OpenRecordsetAltroDB(strSQL, "tabinsg", strAziendaConnectionString).Tables("tabinsg")
            End If
            If dttInsg.Rows.Count > 0 Then
                ' Only the first row counts. tb_opz_1 is the column AggInstAnaz fills from strTmp:
                ' E gives Euro, L gives Lire italiane, anything else keeps the default.
                Select Case UCase(NTSCStr(dttInsg.Rows(0).Item("tb_opz_1")))
                    Case "E"
                        strValutaDefault = "Euro"
                    Case "L"
                        strValutaDefault = "Lire italiane"
                    Case Else
                        strValutaDefault = "[Indefinita]"
                End Select
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

        Return strValutaDefault

    End Function

    Public Overridable Function CopiaDatiEsegui(ByVal strSQL As String, _
                                                ByVal bAziendaDestinazioneIsCorrente As Boolean, _
                                                ByVal strAziendaDestinazioneConnectionString As String, _
                                                Optional ByRef dbImportConn As SqlClient.SqlConnection = Nothing, _
                                                Optional ByRef traDbMy As SqlClient.SqlTransaction = Nothing) As Boolean
        Try
            ' The destination is always reached through ExecuteAltroDB, whether or not it is the
            ' current database; the original exception is requested so its number can be checked
            ' below.
            Me.ExecuteAltroDB(strSQL, strAziendaDestinazioneConnectionString, dbImportConn, traDbMy, True)
            Return True
        Catch ex As Exception
            ' Only error 2627 turns into False, which ImportaDaAltroDb uses to switch from insert
            ' to update; every other failure is wrapped and rethrown.
            If InStr(ex.ToString, "SqlException") > 0 Then
                Select Case CType(ex, SqlClient.SqlException).Number
                    Case 2627
                        ' Violation of PRIMARY KEY constraint
                        Return False
                End Select
            End If
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function CancellaNumeratori(ByVal strTabella As String, _
                                                   ByVal bAziendaOrigineIsCorrente As Boolean, _
                                                   ByVal strAziendaOrigineConnectionString As String, _
                                                   ByVal bAziendaDestinazioneIsCorrente As Boolean, _
                                                   ByVal strAziendaDestinazioneConnectionString As String, _
                                                   ByVal bOverwrite As Boolean) As Boolean
        Dim strWhere As String = ""

        Try
            ' The anagen table uses the numerator of type AG; any other table uses type SS, both
            ' with a blank series.
            If strTabella = "anagen" Then
                ' Cancello il numeratore dell'anagrafica
                If Not ImportaDeleteTabellaSingoleRighe("tabnumg", _
                                                        bAziendaDestinazioneIsCorrente, _
                                                        strAziendaDestinazioneConnectionString, _
                                                        "tb_numtipog = 'AG' AND tb_numserieg = ' '") Then
                    ' The destination numerator row is removed first so the copy below can insert
                    ' the source value instead of colliding with it.
                    Return False
                End If
            Else
                ' Cancello il numeratore del documento
                If Not ImportaDeleteTabellaSingoleRighe("tabnumg", _
                                                        bAziendaDestinazioneIsCorrente, _
                                                        strAziendaDestinazioneConnectionString, _
                                                        "tb_numtipog = 'SS' AND tb_numserieg = ' '") Then
                    Return False
                End If
            End If

            If strTabella = "anagen" Then
                strWhere = "tb_numtipog = 'AG' AND tb_numserieg = ' '"
            Else
                strWhere = "tb_numtipog = 'SS' AND tb_numserieg = ' '"
            End If

            ' Copio il numeratore della tabella
            If Not ImportaDaAltroDb("tabnumg", _
                                    bAziendaOrigineIsCorrente, _
                                    strAziendaOrigineConnectionString, _
                                    bAziendaDestinazioneIsCorrente, _
                                    strAziendaDestinazioneConnectionString, _
                                    strWhere, _
                                    bOverwrite, _
                                    False) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strWhere, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function RicreaStoredProcedure(ByVal strDbconn As String, ByVal bPrc As Boolean) As Boolean

        Dim cmmCommand As SqlCommand
        Dim dscDataAdapter As SqlDataAdapter
        Dim dtsStoredProcedure As DataSet
        Dim dtsRipristinaStoredProcedure As DataSet
        Dim iRow As Integer
        Dim dbCheckDbConn As SqlConnection = Nothing
        Dim strElencoSP() As String = Nothing
        Dim strSql As String

        dscDataAdapter = Nothing
        cmmCommand = Nothing
        strSql = ""
        iRow = 0

        dtsStoredProcedure = New DataSet
        dtsRipristinaStoredProcedure = New DataSet

        Try
            ' Runs on a private connection; every batch is executed through the single command
            ' created below.
            dbCheckDbConn = New SqlClient.SqlConnection(strDbconn)
            dbCheckDbConn.Open()

            cmmCommand = New SqlClient.SqlCommand("", dbCheckDbConn)

            'carica la tabella con l'elenco delle stored procedure
            dtsStoredProcedure.ReadXml(My.Application.Info.DirectoryPath & "\" & _
                                        IIf(bPrc, "ARCPROC", "PROVA").ToString & ".MODX")
            'verifica se è definito un complemento standard
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & _
                                        IIf(bPrc, "ARCPROC", "PROVA").ToString & ".MODXV") Then
                'carica le stored procedure da sovrascrivere
                dtsRipristinaStoredProcedure.ReadXml(My.Application.Info.DirectoryPath & "\" & _
                                                    IIf(bPrc, "ARCPROC", "PROVA").ToString & ".MODXV")
                ' Script files live in the application directory with base name ARCPROC when bPrc
                ' is set and PROVA otherwise: .MODX holds the base list, and optional .MODXV and
                ' .MODXP hold replacements. For each replacement row, base rows with the same
                ' sp_nome are deleted and the replacement row is imported in their place.
                If dtsRipristinaStoredProcedure.Tables.Contains("STPROC") Then
                    For Each drwSPRipristinare As DataRow In dtsRipristinaStoredProcedure.Tables("STPROC").Rows
                        For Each drwSP As DataRow In dtsStoredProcedure.Tables("STPROC").Select( _
                                                       "sp_nome = '" & drwSPRipristinare("sp_nome").ToString & "'")
                            drwSP.Delete()
                        Next

                        dtsStoredProcedure.Tables("STPROC").ImportRow(drwSPRipristinare)
                    Next
                End If
            End If
            'verifica se è definito un complemento Personalizzato
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & _
                                        IIf(bPrc, "ARCPROC", "PROVA").ToString & ".MODXP") Then
                'carica le stored procedure da sovrascrivere
                dtsRipristinaStoredProcedure.ReadXml(My.Application.Info.DirectoryPath & "\" & _
                                                    IIf(bPrc, "ARCPROC", "PROVA").ToString & ".MODXP")
                ' The same dataset that already read .MODXV reads .MODXP too, so its STPROC table
                ' holds the .MODXV rows followed by the .MODXP rows; both are applied again in
                ' that order and a .MODXP script replaces any earlier one with the same name.
                If dtsRipristinaStoredProcedure.Tables.Contains("STPROC") Then
                    For Each drwSPRipristinare As DataRow In dtsRipristinaStoredProcedure.Tables("STPROC").Rows
                        For Each drwSP As DataRow In dtsStoredProcedure.Tables("STPROC").Select( _
                                                       "sp_nome = '" & drwSPRipristinare("sp_nome").ToString & "'")
                            drwSP.Delete()
                        Next

                        dtsStoredProcedure.Tables("STPROC").ImportRow(drwSPRipristinare)
                    Next
                End If
            End If

            For Each dtrStoredProcedure As DataRow In dtsStoredProcedure.Tables("STPROC").Rows
                ' Each script is cut at its GO separators, because GO is a client batch separator
                ' rather than a T-SQL statement; for example "CREATE ...", a line GO, then "GRANT
                ' ..." become two commands run one after the other.
                strElencoSP = SostituisciGo(dtrStoredProcedure("sp_testo").ToString).Split("¢"c)
                For iRow = 0 To strElencoSP.Length - 1
                    cmmCommand.CommandText = strElencoSP(iRow)
                    ' Empty or blank pieces, such as the text after a final GO, are skipped.
                    If cmmCommand.CommandText.Trim <> "" Then
                        cmmCommand.ExecuteNonQuery()
                    End If

                Next
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            ' Runs on every exit: clears both datasets, disposes the command and closes the
            ' connection if it is still open.
            dtsRipristinaStoredProcedure.Clear()
            dtsStoredProcedure.Clear()

            If Not cmmCommand Is Nothing Then cmmCommand.Dispose()

            If dbCheckDbConn.State = ConnectionState.Open Then dbCheckDbConn.Close()
            dbCheckDbConn.Dispose()
        End Try
    End Function
    Public Overridable Function SostituisciGo(ByVal strIn As String) As String
        ' Trims the script, then replaces a line break followed by GO in any letter case with the
        ' ¢ separator used by the Split in RicreaStoredProcedure; the line break before GO is
        ' consumed, the one after it stays at the start of the next piece.
        Return strIn.Trim().Replace(vbCrLf & "GO", "¢").Replace(vbCrLf & "go", "¢").Replace(vbCrLf & "Go", "¢").Replace(vbCrLf & "gO", "¢")
    End Function
    Public Overridable Function CancellaDB(ByVal strConn As String) As Boolean
        Dim strSql As String = ""
        Dim strConnMaster As String = ""
        Dim strDB As String = ""
        Dim iPosInit As Integer = 0
        Dim iPosFine As Integer = 0
        Dim cmmCommand As SqlCommand = Nothing
        Dim dbCheckDbConn As SqlConnection = Nothing

        Try
            strConnMaster = strConn
            ' The database name is taken from the Database= key, found case-insensitively, and
            ' must be followed by a ";". With "Server=s;Database=Ditta1;User ID=u" the master
            ' string becomes "Server=s;Database=master;User ID=u" and strDB is Ditta1; without a
            ' ";" after the value the search returns -1 and Substring raises an exception.
            iPosInit = strConn.ToUpper.IndexOf("DATABASE=")
            iPosFine = strConn.IndexOf(";", iPosInit + 1)
            strConnMaster = strConn.Substring(0, iPosInit + 9) & "master" & strConn.Substring(iPosFine)
            strDB = strConn.Substring(iPosInit + 9, (iPosFine - iPosInit - 9)).Trim
            ' Doubles any closing bracket so the name stays one identifier inside the [ ] quoting
            ' below.
            strDB = strDB.Replace("]", "]]")
            dbCheckDbConn = New SqlClient.SqlConnection(strConnMaster)
            dbCheckDbConn.Open()
            cmmCommand = New SqlClient.SqlCommand(strSql, dbCheckDbConn)
            ' Single-user mode with ROLLBACK IMMEDIATE ends other sessions and their open
            ' transactions, so the DROP that follows is not blocked by existing connections; the
            ' statements run in this order on the master connection.
            strSql = "ALTER DATABASE [" & strDB & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE "
            cmmCommand.CommandText = strSql
            cmmCommand.ExecuteNonQuery()
            strSql = "ALTER DATABASE [" & strDB & "] SET MULTI_USER "
            cmmCommand.CommandText = strSql
            cmmCommand.ExecuteNonQuery()
            strSql = "DROP DATABASE [" & strDB & "]"
            cmmCommand.CommandText = strSql
            cmmCommand.ExecuteNonQuery()

            cmmCommand.Dispose()
            dbCheckDbConn.Close()
            dbCheckDbConn = Nothing

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            If Not dbCheckDbConn Is Nothing Then
                If dbCheckDbConn.State = ConnectionState.Open Then dbCheckDbConn.Close()
                dbCheckDbConn = Nothing
            End If

        End Try
    End Function
    Public Overridable Function CollegaDB(ByVal strConn As String, ByVal strFileMdf As String, ByVal strFileLdf As String) As Boolean
        Dim strSql As String = ""
        Dim strConnMaster As String = ""
        Dim strDB As String = ""
        Dim iPosInit As Integer = 0
        Dim iPosFine As Integer = 0
        Dim cmmCommand As SqlCommand = Nothing
        Dim dbCheckDbConn As SqlConnection = Nothing

        Try
            strConnMaster = strConn
            iPosInit = strConn.ToUpper.IndexOf("DATABASE=")
            iPosFine = strConn.IndexOf(";", iPosInit + 1)
            strConnMaster = strConn.Substring(0, iPosInit + 9) & "master" & strConn.Substring(iPosFine)
            strDB = strConn.Substring(iPosInit + 9, (iPosFine - iPosInit - 9)).Trim
            dbCheckDbConn = New SqlClient.SqlConnection(strConnMaster)
            ' Attaches the database named in the connection string from the given data file,
            ' adding the log file only when one is given; single quotes are doubled in every N''
            ' literal so each value stays one string.
            strSql = "sp_attach_db N'" & strDB.Replace("'", "''") & "', N'" & Replace(strFileMdf, "'", "''") & "'"
            If strFileLdf.Trim <> "" Then
                strSql = strSql & ", N'" & strFileLdf.Replace("'", "''") & "' "
            End If
            ' The master connection is opened only after the statement text is ready.
            dbCheckDbConn.Open()
            cmmCommand = New SqlClient.SqlCommand(strSql, dbCheckDbConn)
            cmmCommand.ExecuteNonQuery()

            cmmCommand.Dispose()
            dbCheckDbConn.Close()

            dbCheckDbConn = Nothing
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            If dbCheckDbConn IsNot Nothing Then
                If dbCheckDbConn.State = ConnectionState.Open Then dbCheckDbConn.Close()
                dbCheckDbConn = Nothing
            End If
        End Try
    End Function
    Public Overridable Function GetDefaultDataDir(ByVal strConn As String, ByRef strDirOut As String) As Boolean
        Dim strSql As String = ""
        Dim dttInstallSqlServer As New DataTable
        Dim strDBconn As String = ""
        Dim cnnDBconn As SqlConnection = Nothing
        Dim sdaDBconn As SqlDataAdapter = Nothing
        Dim strDirBase() As String = Nothing
        Dim i As Integer = 0

        Try
            strDirOut = ""
            ' The connection string is rebuilt piece by piece, replacing any Database= segment
            ' with Database=master. PadRight(9) lets short or empty segments, such as the one
            ' after a final ";", pass the nine-character test without an exception;
            ' "Server=s;Database=X;" becomes "Server=s;Database=master;;".
            strDirBase = strConn.Split(";"c)
            strConn = ""

            For i = 0 To strDirBase.Length - 1
                If strDirBase(i).PadRight(9).Substring(0, 9).ToUpper = "DATABASE=" Then
                    strConn = strConn & "Database=master;"
                Else
                    strConn = strConn & strDirBase(i) & ";"
                End If
            Next
            cnnDBconn = New SqlClient.SqlConnection(strConn)
            cnnDBconn.Open()
            ' Reads the server's DefaultData setting from its registry through
            ' xp_instance_regread; the value comes back in the data column.
            strSql = _
                "master.dbo.xp_instance_regread N'HKEY_LOCAL_MACHINE', " & _
                "N'Software\Microsoft\MSSQLServer\MSSQLServer', " & _
                "N'DefaultData'"

            sdaDBconn = New SqlClient.SqlDataAdapter(strSql, cnnDBconn)
            sdaDBconn.Fill(dttInstallSqlServer)
            ' When the setting is absent no row comes back, and the folder of master's own data
            ' file is used instead: the path is upper-cased and MASTER.MDF removed, so
            ' C:\Sql\Data\master.mdf gives C:\SQL\DATA\.
            If dttInstallSqlServer.Rows.Count = 0 Then
                strSql = "SELECT * FROM master..sysdatabases WHERE name LIKE 'master'"
                sdaDBconn = New SqlClient.SqlDataAdapter(strSql, cnnDBconn)
                sdaDBconn.Fill(dttInstallSqlServer)

                strDirOut = dttInstallSqlServer.Rows(0)("filename").ToString.ToUpper.Replace("MASTER.MDF", "")
            Else
                strDirOut = NTSCStr(dttInstallSqlServer.Rows(0)("data"))
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            dttInstallSqlServer.Clear()
            If Not sdaDBconn Is Nothing Then
                sdaDBconn.Dispose()
                sdaDBconn = Nothing
            End If
            If Not cnnDBconn Is Nothing Then
                If cnnDBconn.State = ConnectionState.Open Then cnnDBconn.Close()
                cnnDBconn = Nothing
            End If
        End Try
    End Function
    Public Overridable Function CheckPermessiSqlServerUser(ByVal strConn As String) As Boolean
        Dim strSql As String = ""
        Dim strConnMaster As String = ""
        Dim strDB As String = ""
        Dim iPosInit As Integer = 0
        Dim iPosFine As Integer = 0
        Dim cnnDBconn As SqlConnection = Nothing
        Dim sdaDBconn As SqlDataAdapter = Nothing
        Dim dttDBconn As New DataTable

        Try
            strConnMaster = strConn
            ' Same Database= parsing as CancellaDB, with the same need for a ";" after the name.
            iPosInit = strConn.ToUpper.IndexOf("DATABASE=")
            iPosFine = strConn.IndexOf(";", iPosInit + 1)
            strConnMaster = strConn.Substring(0, iPosInit + 9) & "master" & strConn.Substring(iPosFine)
            strDB = strConn.Substring(iPosInit + 9, (iPosFine - iPosInit - 9)).Trim
            cnnDBconn = New SqlClient.SqlConnection(strConnMaster)
            cnnDBconn.Open()

            strSql = "SELECT cmptlevel FROM master.dbo.sysdatabases WHERE name = 'msdb'"
            sdaDBconn = New SqlClient.SqlDataAdapter(strSql, cnnDBconn)
            sdaDBconn.Fill(dttDBconn)
            If dttDBconn.Rows.Count > 0 Then
                If Not dttDBconn.Rows(0)("cmptlevel") Is Nothing Then
                    ' When msdb reports compatibility level 80 the method returns True at once and
                    ' the permission query below is not run.
                    If NTSCInt(dttDBconn.Rows(0)("cmptlevel")) = 80 Then
                        cnnDBconn.Close()
                        Return True
                    End If
                End If
            End If

            dttDBconn.Clear()
            strSql = "SELECT HAS_PERMS_BY_NAME(null, null, 'CREATE ANY DATABASE') AS Permesso"
            ' The adapter is reused by changing its SELECT text, so the second query runs on the
            ' same open connection.
            sdaDBconn.SelectCommand.CommandText = strSql
            sdaDBconn.Fill(dttDBconn)
            If dttDBconn.Rows.Count > 0 Then
                ' A result of 0 from HAS_PERMS_BY_NAME for the server-level CREATE ANY DATABASE
                ' permission gives False; any other value, or no row, gives True.
                If NTSCInt(dttDBconn.Rows(0)("Permesso")) = 0 Then
                    cnnDBconn.Close()
                    Return False
                End If
            End If

            dttDBconn.Clear()
            cnnDBconn.Close()
            cnnDBconn = Nothing
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            If Not cnnDBconn Is Nothing Then
                If cnnDBconn.State = ConnectionState.Open Then cnnDBconn.Close()
                cnnDBconn = Nothing
            End If
        End Try
    End Function
    Public Overridable Function CheckSQLServerDir(ByVal strConn As String, _
                                                  ByVal strDir As String, _
                                                  ByVal strFile As String) As Boolean

        Dim strSql As String = ""
        Dim dttInstallSqlServer As New DataTable
        Dim strDBconn As String = ""
        Dim cnnDBconn As SqlConnection = Nothing
        Dim sdaDBconn As SqlDataAdapter = Nothing
        Dim strDirBase() As String = Nothing
        Dim i As Integer = 0

        Try
            ' Same master rewrite as GetDefaultDataDir, so the check runs against master whichever
            ' database the string names.
            strDirBase = strConn.Split(";"c)
            strConn = ""

            For i = 0 To strDirBase.Length - 1
                If strDirBase(i).PadRight(9).Substring(0, 9).ToUpper = "DATABASE=" Then
                    strConn = strConn & "Database=master;"
                Else
                    strConn = strConn & strDirBase(i) & ";"
                End If
            Next
            cnnDBconn = New SqlClient.SqlConnection(strConn)
            cnnDBconn.Open()
            ' With no file name the directory is checked, with a trailing backslash added when
            ' missing: D:\Dati becomes D:\Dati\.
            If strFile = "" Then
                If Not strDir.EndsWith("\") Then strDir = strDir & "\"
                strSql = "master.dbo.xp_fileexist " & CStrSQL(strDir)
            Else
                strSql = "master.dbo.xp_fileexist " & CStrSQL(strFile)
            End If

            sdaDBconn = New SqlClient.SqlDataAdapter(strSql, cnnDBconn)
            sdaDBconn.Fill(dttInstallSqlServer)
            ' xp_fileexist returns one row; an empty result counts as not found.
            If dttInstallSqlServer.Rows.Count = 0 Then Return False
            If strFile = "" Then
                ' For a directory the second column, which flags a directory, must be 1; for a
                ' file the first column, which flags an existing file, must be 1.
                If NTSCInt(dttInstallSqlServer.Rows(0).Item(1)) <> 1 Then Return False
            Else
                If NTSCInt(dttInstallSqlServer.Rows(0).Item(0)) <> 1 Then Return False
            End If

            dttInstallSqlServer.Clear()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            dttInstallSqlServer.Clear()
            If Not sdaDBconn Is Nothing Then
                sdaDBconn.Dispose()
                sdaDBconn = Nothing
            End If
            If Not cnnDBconn Is Nothing Then
                If cnnDBconn.State = ConnectionState.Open Then cnnDBconn.Close()
                cnnDBconn = Nothing
            End If
        End Try
    End Function

#End Region

End Class
