''' <summary>
''' Reads and writes, per company code, the rows of artprom keyed by an apr_codtpro type code, and
''' writes tabtpro type rows whose deletion first clears their artprom rows. Existence checks query
''' for a single matching row. ScriviTabellaTabtpro hands its save to the base
''' ScriviTabellaSemplice. ScriviTabellaArtprom builds its own DELETE, INSERT and UPDATE statements.
''' AggiungiArticoliDettaglioPromozione bulk-inserts rows from artico and then reloads the DataSet
''' through LeggiTabellaArtprom. Every method wraps failures in an NTSException built by GestError,
''' so errors surface as exceptions rather than as a False result.
''' </summary>
Public Class CLDMGPROM
    Inherits CLD__BASE

    ''' <summary>
    ''' Removes every artprom row of the company with the given type code in one statement on the
    ''' company database. It returns True once the statement has run, including when no row matched.
    ''' </summary>
    Public Overridable Function CancellaAllCodtproInArtprom(ByVal strDitta As String, ByVal nCodTpro As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM artprom " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND apr_codtpro = " & CLN__STD.NTSCInt(nCodTpro)
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Tells whether any artprom row of the company uses the type code. TOP 1 is enough because
    ''' only existence matters.
    ''' </summary>
    Public Overridable Function ValidaCodtproInArtprom(ByVal strDitta As String, ByVal nCodTpro As Integer) As Boolean

        Dim lRet As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 apr_codtpro " & _
                     "FROM artprom " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND apr_codtpro = " & nCodTpro

            If Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABTMP", Nothing, Nothing).Tables("TABTMP").Rows.Count > 0 Then
                lRet = True
                ' Jumps to the shared return; when no row is found, lRet keeps its Boolean default
                ' of False.
                GoTo Fine
            End If


Fine:
            Return lRet
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Same existence check as ValidaCodtproInArtprom, narrowed to one article, so True means this
    ''' article is already linked to this type code.
    ''' </summary>
    Public Overridable Function ValidaCodartInArtprom(ByVal strDitta As String, ByVal nCodTpro As Integer, ByVal strCodart As String) As Boolean

        Dim lRet As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 apr_codtpro " & _
                     "FROM artprom " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND apr_codtpro = " & nCodTpro & _
                     " AND apr_codart = " & CLN__STD.CStrSQL(strCodart)

            If Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABTMP", Nothing, Nothing).Tables("TABTMP").Rows.Count > 0 Then
                lRet = True
                GoTo Fine
            End If

Fine:
            Return lRet
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try


    End Function

    ''' <summary>
    ''' For each row deleted in the DataTable, its artprom rows are removed first, and only then are
    ''' all tabtpro changes saved through the base class.
    ''' </summary>
    Public Overridable Function ScriviTabellaTabtpro(ByVal strDitta As String, _
                                                     ByVal strNomeTabella As String, _
                                                     ByRef dttTable As DataTable) As Boolean


        Dim Rows() As DataRow = Nothing
        Dim i As Integer
        Dim lRb As Boolean = False
        Try
            lRb = True
            ' Deleted rows expose only their Original version, so tb_codtpro must be read with
            ' DataRowVersion.Original; reading the current value of a deleted row throws.
            Rows = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)
            For i = 0 To Rows.Length - 1
                Me.CancellaAllCodtproInArtprom(strDitta, CLN__STD.NTSCInt(Rows(i).Item("tb_codtpro", DataRowVersion.Original)))
            Next

            ' lRb is cleared before the base save, so a failure there does not reject a deleted
            ' row; while it is set, the catch restores the deleted row at index i.
            lRb = False
            Return MyBase.ScriviTabellaSemplice(strDitta, strNomeTabella, dttTable, "", "", "")

        Catch ex As Exception
            Try
                ' The inner Try swallows any error from RejectChanges, so the exception that gets
                ' wrapped and rethrown is the one from the save.
                If lRb Then Rows(i).RejectChanges()
            Catch

            End Try

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Saves artprom changes in three passes: deletions, then additions, then modifications. Each
    ''' row is addressed by codditt, apr_codart and apr_codtpro, and AcceptChanges runs after each
    ''' statement. As a result, a row already written is no longer returned by the later state
    ''' filters.
    ''' </summary>
    Public Overridable Function ScriviTabellaArtprom(ByVal strDittaCorrente As String, _
                                                 ByVal strNomeTabella As String, _
                                                 ByRef dttTable As DataTable) As Boolean

        Dim strValue As String = ""
        Dim Rows() As DataRow = Nothing
        Dim i As Integer
        Dim strSQL As String = ""
        Dim strPrefisso As String = "apr_"
        Dim lRb As Boolean = False

        Try

            lRb = True
            ' Deleted rows must supply their key values from DataRowVersion.Original.
            Rows = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)
            For i = 0 To Rows.Length - 1
                strSQL = "DELETE FROM " & strNomeTabella & " " & _
                         "WHERE codditt = " & CLN__STD.CStrSQL(strDittaCorrente) & " " & _
                         "AND apr_codart = " & CLN__STD.CStrSQL(Rows(i).Item("apr_codart", DataRowVersion.Original)) & _
                         " AND apr_codtpro = " & CLN__STD.CStrSQL(Rows(i).Item("apr_codtpro", DataRowVersion.Original))
                Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                ' On a deleted row, AcceptChanges removes it from the DataTable for good.
                Rows(i).AcceptChanges()

            Next

            ' From here on, only deletions are undone in the catch; added or modified rows are
            ' left as they are.
            lRb = False
            Rows = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)
            ' The column list is built once from the table and the apr_ prefix, and each added row
            ' then gets its own VALUES clause appended.
            strSQL = "INSERT INTO " & strNomeTabella & " " & GetQueryInsertField(dttTable, strPrefisso, "")
            For i = 0 To Rows.Length - 1
                strValue = GetQueryInsertValue(dttTable, Rows(i), strPrefisso, "")
                Me.Execute(strSQL & " VALUES " & strValue, CLE__APP.DBTIPO.DBAZI, Nothing)
                Rows(i).AcceptChanges()
            Next

            Rows = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            For i = 0 To Rows.Length - 1
                strSQL = "UPDATE " & strNomeTabella & " SET " & GetQueryUpdate(dttTable, Rows(i), strPrefisso, "")
                ' The key for the WHERE clause is read from the row's current values of apr_codart
                ' and apr_codtpro.
                strSQL = strSQL & " WHERE " & strNomeTabella & ".codditt = " & CLN__STD.CStrSQL(strDittaCorrente) & _
                         " AND " & strNomeTabella & ".apr_codart = " & CLN__STD.CStrSQL(Rows(i).Item("apr_codart")) & _
                         " AND " & strNomeTabella & ".apr_codtpro = " & CLN__STD.CStrSQL(Rows(i).Item("apr_codtpro"))
                Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                Rows(i).AcceptChanges()
            Next

            Return True

        Catch ex As Exception
            Try
                If lRb Then Rows(i).RejectChanges()
            Catch

            End Try
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Loads the artprom rows of one type code into the "artprom" table of ds, sorted by article
    ''' code. The inner join on artico drops rows whose article is not found there. The left join on
    ''' tabdpro leaves xx_desdpro null when apr_coddpro has no match.
    ''' </summary>
    Public Overridable Function LeggiTabellaArtprom(ByVal strDitta As String, _
                                                    ByVal nCodProm As Integer, _
                                                    ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim i As Integer
        Try

            strSQL = "SELECT artprom.*, artico.ar_descr as xx_desart, tabdpro.tb_desdpro as xx_desdpro  " & _
                "FROM artprom   " & _
                "INNER JOIN artico ON artprom.apr_codart = artico.ar_codart AND artico.codditt = artprom.codditt   " & _
                "LEFT JOIN tabdpro ON artprom.apr_coddpro = tabdpro.tb_coddpro AND artprom.codditt = tabdpro.codditt  " & _
                "WHERE artprom.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                "   AND artprom.apr_codtpro = " & nCodProm & _
                " ORDER BY artprom.apr_codart"

            Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "artprom", ds, Nothing)
            With ds.Tables("artprom").Columns
                ' xx_checked is not read from the database; it is added here and set to "N" on
                ' every loaded row.
                .Add(New DataColumn("xx_checked", GetType(String)))
            End With

            If ds.Tables("artprom").Rows.Count > 0 Then
                For i = 0 To ds.Tables("artprom").Rows.Count - 1
                    ds.Tables("artprom").Rows(i)("xx_checked") = "N"
                Next
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try


    End Function

    ''' <summary>
    ''' Inserts every company article from artico that matches the given conditions and is not yet
    ''' linked to nCodProm. Each new row gets apr_coddpro 0, a null note, the current date and time,
    ''' and the current user name. The table is then reloaded.
    ''' </summary>
    Public Overridable Function AggiungiArticoliDettaglioPromozione(ByVal strDittaCorrente As String, _
                                                        ByVal strArticoliSelezionati As String, _
                                                        ByVal nCodProm As Integer, _
                                                        ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "INSERT INTO artprom (codditt, apr_codart, apr_codtpro, apr_coddpro, apr_note, apr_ultagg, apr_opnome) " & _
                     "SELECT " & _
                     CLN__STD.CStrSQL(strDittaCorrente) & ", " & _
                     "ar_codart, " & _
                     nCodProm & ", " & _
                     "0, " & _
                     "NULL, " & _
                     CLN__STD.CDataOraSQL(Date.Now) & ", " & _
                     CLN__STD.CStrSQL(oApp.User.Nome) & " " & _
                     "FROM artico " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDittaCorrente) & _
                     " AND " & Replace(strArticoliSelezionati, "§", " AND ") & " " & _
                     "AND ar_codart NOT IN (SELECT apr_codart FROM artprom " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDittaCorrente) & _
                     " AND apr_codtpro = " & nCodProm & ")"

            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The old table is dropped because LeggiTabellaArtprom adds the xx_checked column
            ' again, which would fail on a table that already has it.
            If Not ds.Tables("artprom") Is Nothing Then ds.Tables.Remove("artprom")

            Return LeggiTabellaArtprom(strDittaCorrente, nCodProm, ds)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

End Class
