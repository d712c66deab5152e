' Deletes an article and the rows that depend on it for one strDitta in a single transaction, and
' provides read helpers that fill a DataTable from single-table queries. Cancella opens its own
' DBAZI connection and runs a fixed sequence of DELETE and UPDATE statements on it, ending with
' the artico row itself so that dependent data is cleared before the master record. Before it
' deletes listini, sconti, perprov and codarfo rows, it collects the distinct accounts those rows
' reference and stamps an_ultagg on each matching anagra row. The Leggi methods instead run on a
' connection supplied by the caller and return their result through a ByRef DataTable. Every
' method wraps any exception in an NTSException built by GestError, together with the SQL text
' last assigned.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common

Partial Public Class CLDCPCONP
    Inherits CLD__BASE
    '---------------------------------------------------------------------------------------
    ' Routine : Cancellazione Articoli da menu Articoli -Acquisti - Vendite
    '---------------------------------------------------------------------------------------
    Public Overridable Function Cancella(ByVal strDitta As String, ByVal nCodtipa As Integer, ByVal strCodart As String) As Boolean
        ' Every statement below runs on this one connection, which carries the transaction started
        ' by ApriTrans. ChiudiTrans is reached only after the last statement succeeds, and any
        ' exception leads to the catch block. The function's only Return gives True, so a failure
        ' reaches the caller as an NTSException, never as False.
        Dim m_Connection As DbConnection = Nothing
        Dim dtb As DataSet = Nothing
        Dim strSQL As String = ""
        Dim nKey As Integer = 0
        Dim dttTmp As DataSet
        Dim nMax As Integer
        Dim myRow As DataRow
        Dim bHasValue As Boolean

        Try
            m_Connection = ApriDB(DBTIPO.DBAZI)
            ApriTrans(m_Connection)

            ' The first five deletes remove rows for strCodart from compcax, composix, movdis,
            ' cicli and distbas. The last three of these match the code on a *_coddb column
            ' instead of a *_codart column.
            strSQL = " DELETE FROM compcax" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND cca_codart = " & CStrSQL(strCodart)
            ' Each Execute is given m_Connection, the connection the transaction was opened on,
            ' rather than letting the statement use a connection of its own.
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM composix" _
                           & " WHERE codditt = " & CStrSQL(strDitta) _
                           & " AND co_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM movdis" _
                  & " WHERE codditt = " & CStrSQL(strDitta) _
                  & " AND md_coddb = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM cicli" _
                  & " WHERE codditt = " & CStrSQL(strDitta) _
                  & " AND dd_coddb = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM distbas" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND db_coddb = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            ' The distinct lc_conto values must be read before the listini DELETE below. Once that
            ' runs, no rows are left to show which anagra accounts referenced this article. The
            ' lc_conto > 0 condition skips rows that carry no account.
            strSQL = " SELECT DISTINCT lc_conto " _
                   & " FROM listini" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND lc_codart = " & CStrSQL(strCodart) _
                   & " AND lc_codcas = ' ' AND lc_conto > 0 " _
                   & " ORDER BY lc_conto"
            ' OpenRecordset puts the result in a DataSet table named LISTINI, which is why the
            ' rows are read through dtb.Tables("LISTINI"). The same dtb variable is reused under a
            ' new table name for each later query.
            dtb = OpenRecordset(strSQL, DBTIPO.DBAZI, "LISTINI", Nothing, m_Connection)
            nKey = 0
            ' nMax is the index of the last row, so an empty result gives nMax = -1 and the loop
            ' body never runs. With three accounts, nKey takes 0, 1 and 2, and three UPDATE
            ' statements are issued.
            nMax = dtb.Tables("LISTINI").Rows.Count - 1
            While nKey <= nMax
                ' Each account found is stamped with the server's current time in an_ultagg, one
                ' UPDATE per account.
                strSQL = "UPDATE anagra" & _
                         " SET an_ultagg = GETDATE()" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND an_conto = " & NTSCInt(dtb.Tables("LISTINI").Rows(nKey).Item("lc_conto"))
                Execute(strSQL, DBTIPO.DBAZI, m_Connection)
                nKey = nKey + 1
            End While

            ' This uses the same lc_codcas = ' ' filter as the query above, so rows with a
            ' non-blank lc_codcas remain and their accounts are not stamped.
            strSQL = " DELETE FROM listini" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND lc_codart = " & CStrSQL(strCodart) _
                   & " AND lc_codcas = ' '"
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' This follows the same read-then-stamp pattern as listini, restricted to rows with
            ' so_clscar = 0 that carry an account.
            strSQL = " SELECT DISTINCT so_conto " _
                   & " FROM sconti" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND so_codart = " & CStrSQL(strCodart) _
                   & " AND so_clscar = 0 " _
                   & " AND so_conto > 0 " _
                   & " ORDER BY so_conto"
            dtb = OpenRecordset(strSQL, DBTIPO.DBAZI, "SCONTI", Nothing, m_Connection)
            nKey = 0
            nMax = dtb.Tables("SCONTI").Rows.Count - 1
            While nKey <= nMax
                strSQL = "UPDATE anagra" & _
                         " SET an_ultagg = GETDATE()" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND an_conto = " & NTSCInt(dtb.Tables("SCONTI").Rows(nKey).Item("so_conto"))
                Execute(strSQL, DBTIPO.DBAZI, m_Connection)
                nKey = nKey + 1
            End While

            ' This delete has no so_conto condition, so discount rows with so_conto = 0 are
            ' removed as well, even though they produced no anagra update. Rows with a blank
            ' so_codart or a non-zero so_clscar are kept.
            strSQL = " DELETE FROM sconti" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND so_codart = " & CStrSQL(strCodart) _
                   & " AND so_codart <> ' '" _
                   & " AND so_clscar = 0"
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' Unlike the sconti query, this selection has no per_clprar condition. Accounts are
            ' therefore stamped for every perprov row of the article with per_conto > 0, while the
            ' delete below removes only rows with per_clprar = 0.
            strSQL = " SELECT DISTINCT per_conto " _
                  & " FROM perprov" _
                  & " WHERE codditt = " & CStrSQL(strDitta) _
                  & " AND per_codart = " & CStrSQL(strCodart) _
                  & " AND per_conto > 0 " _
                  & " ORDER BY per_conto"
            dtb = OpenRecordset(strSQL, DBTIPO.DBAZI, "PERPROV", Nothing, m_Connection)
            nKey = 0
            nMax = dtb.Tables("PERPROV").Rows.Count - 1
            While nKey <= nMax
                strSQL = "UPDATE anagra" & _
                         " SET an_ultagg = GETDATE()" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND an_conto = " & NTSCInt(dtb.Tables("PERPROV").Rows(nKey).Item("per_conto"))
                Execute(strSQL, DBTIPO.DBAZI, m_Connection)
                nKey = nKey + 1
            End While

            strSQL = " DELETE FROM perprov" _
                  & " WHERE codditt = " & CStrSQL(strDitta) _
                  & " AND per_codart = " & CStrSQL(strCodart) _
                  & " AND per_codart <> ' '" _
                  & " AND per_clprar = 0"
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' Accounts from codarfo are stamped the same way. The delete that follows has no extra
            ' condition, so every codarfo row of the article is removed.
            strSQL = " SELECT DISTINCT caf_conto " _
                 & " FROM codarfo" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND caf_codart = " & CStrSQL(strCodart) _
                 & " AND caf_conto > 0 " _
                 & " ORDER BY caf_conto"
            dtb = OpenRecordset(strSQL, DBTIPO.DBAZI, "CODARFO", Nothing, m_Connection)
            nKey = 0
            nMax = dtb.Tables("CODARFO").Rows.Count - 1
            While nKey <= nMax
                strSQL = "UPDATE anagra" & _
                         " SET an_ultagg = GETDATE()" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND an_conto = " & NTSCInt(dtb.Tables("CODARFO").Rows(nKey).Item("caf_conto"))
                Execute(strSQL, DBTIPO.DBAZI, m_Connection)
                nKey = nKey + 1
            End While

            strSQL = " DELETE FROM codarfo" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND caf_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            ' barcode, artmaga, artkit, artcona and artfasi rows are removed by strDitta and the
            ' article code alone, with no account stamping.
            strSQL = " DELETE FROM barcode" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND bc_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM artmaga" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND am_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM artkit" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND ak_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            strSQL = " DELETE FROM artcona" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND ak_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            strSQL = " DELETE FROM artfasi" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND af_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' tabtipa supplies, for the article type nCodtipa, the name of an additional table
            ' whose rows are keyed by arcs_codart. That name is read from the data and
            ' concatenated into the DELETE statement.
            strSQL = " SELECT tb_nomtabcs" & _
                    " FROM tabtipa" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND tb_codtipa = " & nCodtipa & _
                    " ORDER BY codditt, tb_codtipa"
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, "TABTIPA", Nothing, m_Connection)
            nKey = 0
            ' Each tabtipa row returned for this type is handled in turn, so several names would
            ' produce several DELETE statements. An empty result runs none.
            nMax = dttTmp.Tables("TABTIPA").Rows.Count - 1
            While nKey <= nMax
                myRow = dttTmp.Tables("TABTIPA").Rows(nKey)
                ' Rows whose tb_nomtabcs is DBNull, or blank after Trim, are skipped, so no
                ' statement is run for a type that names no table.
                bHasValue = Not (myRow.Item("tb_nomtabcs") Is System.DBNull.Value)
                If bHasValue Then
                    If Trim(NTSCStr(myRow.Item("tb_nomtabcs"))) <> "" Then
                        strSQL = " DELETE FROM " & NTSCStr(myRow.Item("tb_nomtabcs")) _
                               & " WHERE arcs_codart = " & CStrSQL(strCodart)
                        bHasValue = Not NTSCStr(myRow.Item("tb_nomtabcs")) = ""
                        If bHasValue Then
                            ' codditt is added to the filter only when IsPerDitta(True, name,
                            ' Nothing) returns True for that table. Otherwise the DELETE removes
                            ' every matching arcs_codart row, whatever strDitta is.
                            If IsPerDitta(True, NTSCStr(myRow.Item("tb_nomtabcs")), Nothing) Then
                                strSQL = strSQL & " AND codditt = " & CStrSQL(strDitta)
                            End If
                        End If
                        Execute(strSQL, DBTIPO.DBAZI, m_Connection)
                    End If
                End If
                myRow = Nothing
                nKey = nKey + 1
            End While


            ' valarti, lotcpro and lotcdef rows are matched on strDitta and the article code, each
            ' through its own prefixed column.
            strSQL = " DELETE FROM valarti" _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " AND alv_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            strSQL = " DELETE FROM lotcpro" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND lp_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM lotcdef" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND ld_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' The first artacce delete removes the article's own rows. The second removes rows of
            ' other articles that list it in apa_codartas, and its apa_codart <> condition keeps
            ' the two sets of rows separate.
            strSQL = " DELETE FROM artacce" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND apa_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)
            strSQL = " DELETE FROM artacce" _
                 & " WHERE codditt = " & CStrSQL(strDitta) _
                 & " AND apa_codart <> " & CStrSQL(strCodart) & _
                 " AND apa_codartas = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            strSQL = " DELETE FROM artprom" _
                  & " WHERE codditt = " & CStrSQL(strDitta) _
                  & " AND apr_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' artest rows are kept; only their ae_codart value is set to NULL, so they no longer
            ' hold the deleted article's code.
            strSQL = " UPDATE artest" & _
                          " SET ae_codart = NULL " & _
                          " WHERE codditt = " & CStrSQL(strDitta) & _
                          " AND ae_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' artico is deleted last, after every table above that holds the code has been cleared
            ' within the same transaction.
            strSQL = " DELETE FROM artico" _
                      & " WHERE codditt = " & CStrSQL(strDitta) _
                      & " AND ar_codart = " & CStrSQL(strCodart)
            Execute(strSQL, DBTIPO.DBAZI, m_Connection)

            ' This point is reached only when every statement above completed without an
            ' exception.
            ChiudiTrans()
            m_Connection.Close()
            Return True
        Catch ex As Exception
            ' IsInTrans decides whether AnnullaTrans runs and the connection is closed. When it is
            ' False, neither call is made before the exception is rethrown.
            If IsInTrans Then
                AnnullaTrans()
                m_Connection.Close()
            End If
            ' strSQL still holds the last statement assigned, so GestError receives the statement
            ' that was being built or executed when the exception was raised.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function


    ''' <summary>
    ''' This reads every artico column for strDitta and strCodart into dttTmp, using the caller's
    ''' dbConn instead of opening a connection as Cancella does. It returns True whether or not a
    ''' row matched.
    ''' </summary>
    Public Overridable Function LeggiArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT * " & _
                     " FROM artico" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND ar_codart = " & CStrSQL(strCodart)
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' strCodconf is matched against ac_codart in artconf, and the whole row set is handed back
    ''' through dttTmp.
    ''' </summary>
    Public Overridable Function LeggiArtconf(ByVal strDitta As String, ByVal strCodconf As String, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT * " & _
                     " FROM artconf" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND ac_codart = " & CStrSQL(strCodconf)
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' The nCodling argument is matched against ax_codvalu, alongside ax_codart = strCodconf.
    ''' </summary>
    Public Overridable Function LeggiArtval(ByVal strDitta As String, ByVal strCodconf As String, ByVal nCodling As Integer, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT * " & _
                     " FROM artval" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND ax_codart = " & CStrSQL(strCodconf) & _
                     " AND ax_codvalu = " & nCodling
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' This selects the confproc rows whose pr_codice equals lFprezzo for the given strDitta.
    ''' </summary>
    Public Overridable Function LeggiConfproc(ByVal strDitta As String, ByVal lFprezzo As Integer, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT *" & _
                     " FROM confproc " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND pr_codice = " & lFprezzo
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' caseling rows are filtered on four keys: codditt, cal_codconf, cal_casid and cal_codling.
    ''' All of them must match.
    ''' </summary>
    Public Overridable Function LeggiCaseling(ByVal strDitta As String, ByVal strCodconf As String, ByVal nCasid As Integer, ByVal nLingua As Integer, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT *" & _
                     " FROM caseling " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND cal_codconf = " & CStrSQL(strCodconf) & _
                     " AND cal_casid = " & nCasid & _
                     " AND cal_codling = " & nLingua
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Every ttcompcax reader limits rows by instid as well as codditt. This one also keeps only
    ''' rows with cca_selez = 'S'.
    ''' </summary>
    Public Overridable Function LeggiTTCompcaxSelez(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT *" & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " And cca_selez = 'S'"
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' This returns the ttcompcax rows of one instid whose cca_codcas equals strCodcas, in no
    ''' specified order.
    ''' </summary>
    Public Overridable Function LeggiTTCompcaxCodcas(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal strCodcas As String, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT *" & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " And cca_codcas = " & CStrSQL(strCodcas)
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' This returns every ttcompcax row of one instid for strDitta, optionally sorted by the
    ''' caller.
    ''' </summary>
    Public Overridable Function LeggiTTCompcax(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal strOrderBy As String, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT *" & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " "

            ' strOrderBy is appended verbatim after the trailing space, so it must be a complete
            ' clause such as "ORDER BY cca_livello". An empty string adds nothing and leaves the
            ' row order to the database.
            If strOrderBy <> "" Then
                strSQL = strSQL & strOrderBy
            End If

            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' This returns the rows whose cca_uidpadre equals nUidPadre, sorted by cca_livello, then
    ''' cca_posiz, then cca_casid, so rows sharing one value come back in a repeatable order.
    ''' </summary>
    Public Overridable Function LeggiTTCompcaxPadre(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal nUidPadre As Integer, ByRef dttTmp As DataTable, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT *" & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " And cca_uidpadre = " & nUidPadre & _
                    " ORDER BY cca_livello, cca_posiz, cca_casid"
            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
