' Reads and prepares the data the main menu and login flow need: company modules, the default and
' the description of a company, the menu tree filtered by operator rights and language, the
' database version and validity, and the companies an operator may open. Most methods build a SQL
' string, run it through OpenRecordset or Execute on either the company database (DBAZI) or the
' procedure database (DBPRC), and return a DataTable, DataSet or scalar. When oApp.bDSShared is
' set, some lookups read cached tables in oApp.DSShared instead of querying. IsDbValid and
' GetVerDB also write shared state on oApp (DTTNvarchar, DbAp.SQLUnicode) that other code reads
' later. Errors are wrapped in NTSException through GestError, except in IsDbValid.
Partial Public Class CLD__MENU
    Inherits CLD__BASE

    Public strCampiArtico As String = ""
    Public strFiltriArtico As String = ""

    Public strCampiAnagra As String = ""
    ''' <summary>
    ''' Returns the TABINSG rows and, when bTestAnazmod is true and no shared dataset is in use,
    ''' first tops up anazmod for each company whose row count is not 180.
    ''' </summary>
    Public Function LegModuli(ByVal bTestAnazmod As Boolean) As DataTable
        Dim strSQL As String = ""
        Dim dtb As New DataTable
        Dim dtbAnazmod As New DataTable
        Try

            If (bTestAnazmod And Not oApp.bDSShared) Then

                strSQL = "SELECT count(*) as nrec, codditt FROM anazmod GROUP BY codditt"
                dtbAnazmod = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                Dim dtrow As DataRow
                For Each dtrow In dtbAnazmod.Rows
                    ' For a company with a different count, every module row from 1 to 60 is
                    ' copied twice, once with module number plus 100 and once plus 200, both set
                    ' to 'N' (not enabled). For example, module 7 yields rows 107 and 207.
                    If NTSCInt(dtrow("nrec")) <> 180 Then
                        strSQL = "INSERT INTO anazmod(codditt, am_modulo, am_abilit) SELECT codditt, am_modulo + 100, 'N' FROM anazmod WHERE am_modulo >= 1 AND am_modulo <= 60 AND codditt = " & CStrSQL(dtrow("codditt").ToString)
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                        strSQL = "INSERT INTO anazmod(codditt, am_modulo, am_abilit) SELECT codditt, am_modulo + 200, 'N' FROM anazmod WHERE am_modulo >= 1 AND am_modulo <= 60 AND codditt = " & CStrSQL(dtrow("codditt").ToString)
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    End If
                Next
            End If
            If oApp.bDSShared Then
                If oApp.DSShared.Tables.Contains("TABINSG") Then
                    ' Copy returns a detached table, so callers can change the result without
                    ' touching the shared cache. If the cache has no TABINSG table, the code falls
                    ' through to the database query.
                    dtb = oApp.DSShared.Tables("TABINSG").Copy
                    Return dtb
                End If
            End If
            strSQL = "SELECT * FROM tabinsg WHERE tb_codinsg = 1"
            dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABINSG", Nothing, Nothing).Tables(0)
            Return dtb
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' Runs on every exit, including the early return from the cache and the error path.
            dtbAnazmod.Clear()
        End Try


    End Function

    ''' <summary>
    ''' Reads the column default declared for codditt on TABANAZ and returns it with parentheses and
    ''' single quotes removed, or "" when no default is found.
    ''' </summary>
    Public Overridable Function GetDefCodditt() As String
        Dim strSQL As String = ""
        Dim strRet As String = ""
        Dim dtb As New DataTable
        Try
            If oApp.Db.Tipo = "SQLServer" Then
                strSQL = "SELECT syscolumns.name As Name, OBJECT_NAME(syscolumns.cdefault) As ObjectName FROM syscolumns LEFT JOIN systypes ON syscolumns.xtype = systypes.xtype WHERE id = OBJECT_ID('TABANAZ') AND syscolumns.name = 'codditt' "
                dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dtb.Rows.Count > 0 Then
                    strSQL = "sp_helptext '" & dtb.Rows(0)("ObjectName").ToString & "'"
                    dtb.Clear()
                    dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                    If dtb.Rows.Count > 0 Then
                        ' For example, a definition of ('ABC') becomes ABC. Every parenthesis and
                        ' quote in the text is stripped, not only the outer ones.
                        strRet = dtb.Rows(0).Item(0).ToString.Replace("(", "").Replace(")", "").Replace("'", "")
                        dtb.Clear()
                    End If
                End If
            Else
                dtb = OpenRecordset("PRAGMA table_info(TABANAZ)", CLE__APP.DBTIPO.DBAZI, Nothing)
                Dim r() As DataRow
                r = dtb.Select("name = 'codditt'")
                If r.Length > 0 Then
                    strRet = r(0).Item("dflt_value").ToString.Replace("(", "").Replace(")", "").Replace("'", "")
                End If
            End If
            Return strRet
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the two company name parts joined by a single space, or "" when the code does not
    ''' exist. For example, "ROSSI" and "SPA" give "ROSSI SPA".
    ''' </summary>
    Public Function GetDescrDitta(ByVal strDitta As String) As String
        Dim strSQL As String = ""
        Dim dts As New DataSet
        Dim strRet As String = ""
        Try
            ' The cache is used only when sharing is on and it holds TABANAZ. Otherwise the
            ' database is queried.
            If oApp.bDSShared And oApp.DSShared.Tables.Contains("TABANAZ") Then

                Dim Rows() As DataRow = oApp.DSShared.Tables("TABANAZ").Select("codditt = " & CStrSQL(strDitta))

                If Rows.Length > 0 Then
                    strRet = Rows(0)("tb_azrags1").ToString & " " & Rows(0)("tb_azrags2").ToString
                End If
            Else
                'TABANAZ
                strSQL = "SELECT tb_azrags1, tb_azrags2 FROM tabanaz WHERE codditt = " & CStrSQL(strDitta)
                dts = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ", Nothing, Nothing)
                If dts.Tables("TABANAZ").Rows.Count > 0 Then
                    strRet = dts.Tables("TABANAZ").Rows(0)("tb_azrags1").ToString & " " & dts.Tables("TABANAZ").Rows(0)("tb_azrags2").ToString
                End If
                dts.Tables.Clear()
                dts.Dispose()
            End If


            Return strRet
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Builds the menu rows the operator may see, translated when the operator has a language code,
    ''' and ordered by MnLiv1, MnLiv2, MnLiv3.
    ''' </summary>
    Public Function LegMenu(ByVal Operatore As String, ByVal strModuliTabinsg As String) As DataTable
        Dim strSQL As String = ""
        Dim dta As New DataTable
        Dim nLingua As Integer = 0

        Try

            strSQL = "SELECT * FROM operat WHERE OpNome = " & CStrSQL(Operatore)
            dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "OPERAT", Nothing, Nothing).Tables(0)
            If dta.Rows.Count > 0 Then
                ' The language code comes from the operator record. An unknown operator keeps 0,
                ' which selects the untranslated query.
                nLingua = NTSCInt(dta.Rows(0)("OpCodling"))
            End If

            'Elimina i record vecchi nella recents
            strSQL = "DELETE FROM recents WHERE rt_ultagg < " & CDataSQL(DateTime.Now.AddMonths(-2))
            ' Purging recents happens on every menu load, before the menu itself is read.
            Execute(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Con nLingua = 0, vuol dire che viene richiesta la lingua di sviluppatamente, quello che e' nella MENUPOP
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If nLingua = 0 Then
                strSQL = "SELECT MnLivello, MnLiv1, MnLiv2, MnLiv3, MnDescr, MnProgr, MnParam, Mncodstringa, " _
                        & "Mncaption, Mnnomtabella" _
                        & " FROM MENUPOP "
            Else
                ' isnull gives the translated description when a MENULIN row matches and falls
                ' back to MnDescr otherwise. This query returns one more column (MnlDescr) than
                ' the plain one.
                strSQL = "SELECT MnLivello, MnLiv1, MnLiv2, MnLiv3, isnull(MnlDescr, MnDescr) as MnDescr, MnProgr, MnParam, MnlDescr, Mncodstringa, " _
                        & "Mncaption, Mnnomtabella " _
                        & " FROM MENUPOP " _
                        & "LEFT JOIN MENULIN ON MENUPOP.MnLiv3 = MENULIN.MnlLiv3 AND " _
                        & " MENUPOP.MnLiv2 = MENULIN.MnlLiv2 AND " _
                        & "MENUPOP.MnLiv1 = MENULIN.MnlLiv1 AND " _
                        & " MENUPOP.MnLivello = MENULIN.MnlLivello AND " _
                        & " MENULIN.MnlCodling = " & nLingua & " "
            End If
            If IsWebApp() Then
                strSQL = strSQL & " WHERE mnlungdescr IN (3, 4, 5) " 'In webapp cerco solo ClickOnce e Web
            Else
                strSQL = strSQL & " WHERE mnlungdescr IN (0, 2, 4, 5) " 'In winapp cerco solo Testuali e Windows
            End If

            ' Each of the three bracketed groups keeps a program unless it is listed for that
            ' scope and the listing does not enable it: company modules (ACCMODULI), the
            ' operator's group (ACCOPER) and the single operator (ACCOPEU). A program absent from
            ' a table passes that group.
            strSQL = strSQL _
                   & " AND MnProgr <> '.' " _
                   & " AND not(Mnprogr IS NULL) " _
                   & " AND Len(Mnprogr) <> 0" _
                   & " AND  (" _
                   & "      Mnprogr NOT IN (SELECT mnmd_nomprog FROM ACCMODULI) " _
                   & "  OR  " _
                   & "     Mnprogr IN (SELECT mnmd_nomprog FROM ACCMODULI WHERE SUBSTRING(" & CStrSQL(strModuliTabinsg) & ", CASE WHEN mnmd_modulo > 200 THEN mnmd_modulo - 80 ELSE CASE WHEN mnmd_modulo > 100 AND mnmd_modulo < 200 THEN mnmd_modulo - 40 ELSE mnmd_modulo END END , 1) = 'S')" _
                   & " ) " _
                   & "AND  (" _
                   & "      Mnprogr NOT IN (SELECT mnop_nomprog FROM ACCOPER INNER JOIN OPERAT ON ACCOPER.mnop_gruppo = OPERAT.opgruppo WHERE OPERAT.Opnome = " & CStrSQL(Operatore) & ") " _
                   & "  OR  " _
                   & "    Mnprogr IN (SELECT mnop_nomprog FROM ACCOPER INNER JOIN OPERAT ON ACCOPER.mnop_gruppo = OPERAT.opgruppo WHERE OPERAT.Opnome = " & CStrSQL(Operatore) & " AND mnop_abilit = 'S')" _
                   & " ) " _
                   & "AND  (" _
                   & "      Mnprogr NOT IN (SELECT mnou_nomprog FROM ACCOPEU WHERE ACCOPEU.mnou_opnome = " & CStrSQL(Operatore) & ") " _
                   & "  OR  " _
                   & "    Mnprogr IN (SELECT mnou_nomprog FROM ACCOPEU WHERE ACCOPEU.mnou_opnome = " & CStrSQL(Operatore) & " AND mnou_abilit = 'S')" _
                   & " )"

            If nLingua <> 0 Then
                ' Keeps menu rows that have a translation in this language as well as rows with no
                ' MENULIN match, so untranslated entries are not lost.
                strSQL = strSQL & " AND (MnlCodling = " & nLingua & " OR MnlCodling IS NULL) "
            End If

            strSQL = strSQL & " ORDER BY MnLiv1, MnLiv2, MnLiv3"

            dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "MENUPOP", Nothing, Nothing).Tables(0)


            If IsBis() Then

                If nLingua = 0 Then
                    ' Rows.Add fills columns by position, so the two calls differ only by the
                    ' extra DBNull for MnlDescr, matching the column count of each query.
                    dta.Rows.Add(2, "31", "21", "00", "Gestione File", "BN__GESF", "FRM__GESF", "N", "", "")
                Else
                    dta.Rows.Add(2, "31", "21", "00", "Gestione File", "BN__GESF", "FRM__GESF", DBNull.Value, "N", "", "")
                End If
                ' Marks the added row as unchanged, so the table looks as if it had been loaded
                ' that way.
                dta.AcceptChanges()

            End If

            Return dta

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Tests that a known table can be read (valprop on DBPRC or tabciva on DBAZI), returning False
    ''' only when the error message contains "Invalid object name". For the company database it also
    ''' rebuilds oApp.DTTNvarchar, a table/column list gathered from both databases.
    ''' </summary>
    Public Function IsDbValid(ByVal bArcproc As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            If bArcproc Then

                strSQL = "SELECT top 1 * FROM valprop"
                dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            Else
                strSQL = "SELECT top 1 * FROM tabciva"
                dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            If Not bArcproc Then

                ' Key and columns are removed before reloading, so the table can take a new
                ' schema.
                oApp.DTTNvarchar.Clear()
                oApp.DTTNvarchar.PrimaryKey = Nothing
                oApp.DTTNvarchar.Columns.Clear()

                Try
                    strSQL = "SELECT distinct sys.tables.name as tabella, sys.columns.name as colonna " _
                           & " FROM sys.columns inner join sys.tables on " _
                           & "sys.columns.object_id = sys.tables.object_id " _
                           & " WHERE sys.columns.system_type_id = 231" _
                           & " and sys.tables.name <> 'dtproperties'"
                    ' Replaces the DTTNvarchar object itself. If this query fails the cleared
                    ' table stays in place and the error is ignored.
                    oApp.DTTNvarchar = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                Catch
                End Try

                Try
                    Dim dtbt As New DataTable
                    ' The same catalog query, run on DBPRC. Its rows are appended with ImportRow,
                    ' which only fills columns that the target table already has.
                    dtbt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)
                    For Each row As DataRow In dtbt.Rows
                        oApp.DTTNvarchar.ImportRow(row)
                    Next
                    dtbt.Clear()
                    oApp.DTTNvarchar.AcceptChanges()
                Catch
                End Try


                Try
                    ' Sets a composite key on table plus column. If the columns are missing or the
                    ' pairs are not unique, the key is not set and the error is ignored.
                    Dim PrimaryKeyColumns(1) As DataColumn
                    PrimaryKeyColumns(0) = oApp.DTTNvarchar.Columns("tabella")
                    PrimaryKeyColumns(1) = oApp.DTTNvarchar.Columns("colonna")
                    oApp.DTTNvarchar.PrimaryKey = PrimaryKeyColumns
                    oApp.DTTNvarchar.AcceptChanges()
                Catch

                End Try

                ' When no query supplied a schema, the two columns are added so later lookups
                ' still find them, even with no rows.
                If oApp.DTTNvarchar.Columns.Count = 0 Then

                    oApp.DTTNvarchar.Columns.Add("tabella", GetType(String))
                    oApp.DTTNvarchar.Columns.Add("colonna", GetType(String))
                    oApp.DTTNvarchar.AcceptChanges()

                End If
            End If

            Return True

        Catch ex As Exception
            If ex.Message.ToString.IndexOf("Invalid object name") > -1 Then
                Return False
            Else
                ' Errors other than a missing object are rethrown as they are, without the
                ' NTSException wrapping used elsewhere.
                Throw ex
            End If
        Finally
            ' Clearing in Finally runs after the return value is decided and does not change it.
            dt.Clear()
        End Try
    End Function

    Public Function GetVerDB(ByVal bArcproc As Boolean) As Integer
        Try
            ' Same as the two-argument form, with the minor number discarded.
            Return GetVerDB(bArcproc, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the major release number for software 'Business' and puts the minor number in
    ''' lMinor. Both are 0 when no row is found.
    ''' </summary>
    Public Function GetVerDB(ByVal bArcproc As Boolean, ByRef lMinor As Integer) As Integer
        Dim strSQL As String = ""
        Dim lMajor As Integer = 0
        Dim dta As New DataTable
        Try

            Dim xnewHook As Object = Nothing

            Dim xArgs As New ArrayList(New Object() {bArcproc, lMinor})
            ' A custom class may replace this method. When it does, its result and its updated
            ' second argument are returned, and the query and the Unicode check are skipped.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, xArgs, xnewHook) Then
                lMinor = NTSCInt(xArgs(1))
                Return NTSCInt(xnewHook)
            End If

            lMinor = 0
            strSQL = "SELECT rel_maior, rel_minor FROM release WHERE rel_sw = 'Business'"
            ' bArcproc chooses which database's release table is read.
            dta = OpenRecordset(strSQL, IIf(bArcproc, CLE__APP.DBTIPO.DBPRC, CLE__APP.DBTIPO.DBAZI), Nothing)
            If dta.Rows.Count > 0 Then
                lMajor = NTSCInt(dta.Rows(0)("rel_maior"))
                lMinor = NTSCInt(dta.Rows(0)("rel_minor"))
            End If

            dta.Clear()

            'Account database Format Unicode
            Try
                ' Only for DBPRC: SQLUnicode is first reset to False and set to True only when
                ' rel_pers reports a length of 60. Any error is ignored and leaves the flag False.
                If bArcproc Then
                    oApp.DbAp.SQLUnicode = False
                    strSQL = "SELECT syscolumns.* FROM (sysobjects INNER JOIN syscolumns ON sysobjects.id = syscolumns.id) LEFT JOIN syscomments ON syscolumns.cdefault = syscomments.id WHERE sysobjects.name = 'release' AND syscolumns.name = 'rel_pers'"
                    dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)
                    If dta.Rows.Count > 0 Then
                        If NTSCInt(dta.Rows(0)("length")) = 60 Then
                            oApp.DbAp.SQLUnicode = True
                        End If
                    End If
                End If
            Catch
            End Try

            Return lMajor

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when rel_dbpers is exactly "S". A missing row or any other value gives
    ''' False.
    ''' </summary>
    Public Function GetPersDB(ByVal bArcproc As Boolean) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT rel_dbpers FROM release WHERE rel_sw = 'Business'"
            Dim dta As DataTable = OpenRecordset(strSQL, IIf(bArcproc, CLE__APP.DBTIPO.DBPRC, CLE__APP.DBTIPO.DBAZI), Nothing)
            If dta.Rows.Count > 0 Then
                Return NTSCStr(dta.Rows(0)("rel_dbpers")) = "S"
            End If
            Return False 'Non specificato considero non personalizzato

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Replaces the caller's table through ByRef with the dalconf rows. The starting Clear needs
    ''' dttIn to be non-Nothing, or the call throws and the error is wrapped.
    ''' </summary>
    Public Function GetDalConf(ByRef dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            dttIn.Clear()

            strSQL = "SELECT dl_nome, dl_nometab, dl_perditta, dl_prefisso, " _
                   & "dl_campichiave, dl_tipocampichiave, dl_descampo, dl_db FROM dalconf"

            dttIn = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Replaces the caller's table with ordertbl rows in ot_order order. Overridable, so a derived
    ''' class can supply another ordering.
    ''' </summary>
    Public Overridable Function GetOrderTbl(ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT ot_order, ot_nometab, ot_perditta FROM ordertbl ORDER BY ot_order"
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the aziende row for the given code, or an empty table when it does not exist or the
    ''' operator is explicitly denied it in accazi ('N').
    ''' </summary>
    Public Function LegDbParam(ByVal strNomeDB As String, ByVal strOperat As String) As DataTable
        Dim strSQL As String = ""
        Dim dta As New DataTable
        Try
            strSQL = "SELECT * FROM aziende WHERE azCodaz = " & CStrSQL(strNomeDB) & " AND " _
                   & "AzCodaz NOT IN (SELECT opaz_codazi FROM accazi WHERE opaz_opnome = " _
                   & CStrSQL(strOperat) & " AND opaz_abilit = 'N')"

            dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "AZIENDE", Nothing, Nothing).Tables(0)

            Return dta

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Checks the operator and password, then returns the companies the operator may open, each
    ''' stamped with the operator's default company. On a failed check it returns a DataSet whose
    ''' first table is empty.
    ''' </summary>
    Public Function LeggiAziendeOperatore(ByVal strOperatore As String, ByVal strPwd As String) As DataSet
        Dim strSQL As String = ""
        Dim dts As DataSet = New DataSet
        Dim strDittaDef As String = ""
        Try
            strSQL = "SELECT * FROM operat WHERE OpNome = " & CStrSQL(strOperatore)

            If Not strPwd = "" Then
                strSQL = strSQL & " AND OpPasswd = " & CStrSQL(strPwd)
            Else
                ' An empty password matches only operators whose stored password is NULL or empty.
                strSQL = strSQL & " AND (OpPasswd IS NULL or OpPasswd = '')"
            End If

            dts = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "AZIENDE", Nothing, Nothing)

            If dts.Tables(0).Rows.Count = 0 Then
                dts.Tables(0).Clear()
                Return dts
            Else
                strDittaDef = dts.Tables("AZIENDE").Rows(0)("OpAzienda").ToString.Trim
                'Rimuove come default quella autorizzata
                strSQL = "SELECT aziende.*, '' as AzDefault FROM aziende WHERE AzSubdatatype <> '(Nessuno)' AND " _
                       & "AzCodaz NOT IN (SELECT opaz_codazi FROM accazi WHERE opaz_opnome = " _
                       & CStrSQL(strOperatore) & " AND opaz_abilit = 'N')"
                dts = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "AZIENDE", Nothing, Nothing)

                ' Every row gets the same value, the trimmed OpAzienda of the operator, whether or
                ' not that company appears in the list.
                For i As Integer = 0 To dts.Tables("AZIENDE").Rows.Count - 1
                    dts.Tables("AZIENDE").Rows(i)("AzDefault") = strDittaDef
                Next
                Return dts
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns strDitta when it exists in tabanaz. Otherwise it returns the lowest codditt, or ""
    ''' when the table is empty.
    ''' </summary>
    Public Function DittaEsistente(ByVal strDitta As String) As String
        Dim strSQL As String = ""
        Dim dta As New DataTable
        Dim strRet As String = ""
        Try
            strSQL = "SELECT codditt FROM tabanaz WHERE codditt = " & CStrSQL(strDitta)
            dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ", Nothing, Nothing).Tables(0)
            If dta.Rows.Count = 0 Then
                dta.Clear()

                strSQL = "SELECT TOP 1 codditt FROM tabanaz ORDER BY codditt"
                dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ", Nothing, Nothing).Tables(0)
                If dta.Rows.Count = 0 Then
                    'Non c'è nessuna ditta
                    strRet = ""
                Else
                    strRet = dta.Rows(0)("codditt").ToString
                    dta.Dispose()
                End If
            Else
                strRet = strDitta
                dta.Dispose()
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

        Return strRet
    End Function

    ''' <summary>
    ''' Returns the menu description of a program, translated into the user's language when a
    ''' MENULIN row exists. BN__HELP is answered from the translation call without querying.
    ''' </summary>
    Public Function GetDescrProgr(ByVal strServer As String, ByVal strCalsse As String) As String
        Dim strSQL As String = ""
        Dim dta As New DataTable
        Dim strRet As String = ""
        Dim nLivello As Integer = 0

        Try

            If strServer = "BN__HELP" Then
                Return oApp.Tr(Me, 129705787541159294, "Guida")
            End If

            ' At most two passes: the first also filters on mnparam when strCalsse is given, and
            ' the second searches by program only. When strCalsse is empty, both passes run the
            ' same query.
            Do
                strSQL = "SELECT * FROM menupop WHERE mnprogr = " & CStrSQL(strServer)
                If nLivello = 0 Then
                    If strCalsse <> "" Then
                        strSQL = strSQL & " AND mnparam = " & CStrSQL(strCalsse)
                    End If
                End If
                dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

                If dta.Rows.Count > 0 Then
                    strRet = dta.Rows(0)("mndescr").ToString

                    If oApp.User.Lingua <> 0 Then
                        ' Menu levels are concatenated without quoting, so the row's level values
                        ' are used as numeric literals.
                        strSQL = "SELECT mnldescr FROM menulin WHERE mnllivello = " & dta.Rows(0)("mnlivello").ToString _
                               & " AND mnlliv1 = " & dta.Rows(0)("mnliv1").ToString _
                               & " AND mnlliv2 = " & dta.Rows(0)("mnliv2").ToString _
                               & " AND mnlliv3 = " & dta.Rows(0)("mnliv3").ToString _
                               & " AND mnlcodling = " & oApp.User.Lingua.ToString

                        dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)
                        ' When no translation exists, the MENUPOP description found above is kept.
                        If dta.Rows.Count > 0 Then
                            strRet = dta.Rows(0)("mnldescr").ToString
                        End If
                    End If
                End If

                'Se l'ho trovato oppure sono già alla seconda volta che cerco per solo programma 
                '(senza progr. e parametro), esco
                If strRet <> "" Then Exit Do
                If nLivello <> 0 Then Exit Do
                nLivello = 1
            Loop

            Return strRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        Finally
            ' Runs on every exit, including the early return for BN__HELP.
            dta.Clear()
        End Try
    End Function

    Public Function CheckOperatore(ByVal strOp As String, ByVal strPwd As String, ByRef strDb As String, ByRef strGruppo As String, ByRef nLingua As Integer, ByRef strUserDb As String, ByRef strPwdDb As String, ByRef nCodGruppo As Integer) As Integer
        Dim strApp As String = ""

        Try
            ' Calls the overload with an extra argument whose returned value is not passed back to
            ' the caller.
            Return CheckOperatore(strOp, strPwd, strDb, strGruppo, nLingua, strUserDb, strPwdDb, nCodGruppo, strApp)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
