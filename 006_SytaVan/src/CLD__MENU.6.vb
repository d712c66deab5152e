' Builds the autocomplete result set for a lookup field: from a table name, a company code and the
' typed text, it works out a SQL filter and the key and description columns, queries the company
' database and returns a DataSet through dsOut. GetDataAutocompletamento first maps alias table
' names onto a real table plus a fixed filter, then reads the key and description column names
' from the dttDalconf configuration table, then picks a branch: custom SELECTs for a few tables,
' or the generic eszoom-filtered LeggiTabellaSemplice path for the rest. Every branch ends with
' the key renamed tb_cod, the description renamed tb_desc and an added xx_where column.
' ListaValoriRecentSQL turns a "RECENT:" value list into SQL literals for an IN clause.
Imports System.data
Imports System.data.OleDb
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data.Common


Partial Public Class CLD__MENU
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns False only when no dttDalconf row describes the table. It returns True otherwise,
    ''' including when dl_tipocampichiave holds a ";" (a multi-part key); in that case no query runs
    ''' and dsOut stays Nothing. Any exception is rethrown as NTSException carrying the SQL text
    ''' last built.
    ''' </summary>
    Public Overridable Function GetDataAutocompletamento(ByVal strDitta As String, ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByVal strChild As String, ByRef dsOut As DataSet) As Boolean

        Dim rs As DataTable = Nothing
        Dim rsChil As DataTable = Nothing
        Dim strSQL As String = "", strWHERE As String = "", strSQLWHERE As String = ""
        Dim Rows() As DataRow = Nothing
        Dim strCampoKey As String = "", strCampoDescr As String = "", strCampoOrderBy As String = ""
        Dim strCampoDescr2 As String = "", strCampoSiglaRic As String = "", strCampoIndir As String = ""
        Dim strCampoCitta As String = "", strSQLVis As String = ""
        Dim I As Integer = 0

        ' Both tables are created up front so the Finally block can clear and dispose them even
        ' when an early step throws.
        rs = New DataTable
        rsChil = New DataTable
        Try
            ' dsOut is reset so a caller never gets back a stale DataSet; every branch that runs a
            ' query assigns it again.
            dsOut.Clear()
            dsOut = Nothing

            ' Alias names share the ANAGRA table and differ only in an an_tipo filter. For
            ' example, "ANAGRAC".Substring(6) is "C", giving an_tipo <> 'S'. "ANAGRA" itself has
            ' no suffix, so no case matches and no filter is set.
            If strTabName = "ANAGRAC" Or strTabName = "ANAGRAF" Or strTabName = "ANAGRACF" Or strTabName = "ANAGRAS" Or strTabName = "ANAGRA" Then
                Select Case strTabName.Substring(6)
                    Case "C"
                        strWHERE = "an_tipo <> 'S'"
                    Case "F"
                        strWHERE = "an_tipo <> 'S'"
                    Case "CF"
                        strWHERE = "an_tipo <> 'S'"
                    Case "S"
                        strWHERE = "an_tipo = 'S'"
                End Select
                strTabName = "ANAGRA"
            End If
            ' These aliases select a single an_tipo value instead of excluding 'S'.
            If strTabName = "ANAGRA_CLI" Then
                strWHERE = "an_tipo = 'C'"
                strTabName = "ANAGRA"
            ElseIf strTabName = "ANAGRA_FOR" Then
                strWHERE = "an_tipo = 'F'"
                strTabName = "ANAGRA"
            ElseIf strTabName = "ANAGRA_SOT" Then
                strWHERE = "an_tipo = 'S'"
                strTabName = "ANAGRA"
            End If

            ' Rows are limited to the tb_codpcon stored in tb_azcodpcon for this company in
            ' tabanaz; when no tabanaz row exists, the compared value is the empty string.
            If strTabName = "TABMAST" Or strTabName = "TABCAUC" Then
                strSQL = "SELECT tb_azcodpcon FROM tabanaz WHERE codditt = " & CStrSQL(strDitta)
                rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                Dim strTipoPcon As String = ""
                If rs.Rows.Count > 0 Then
                    strTipoPcon = NTSCStr(rs.Rows(0)("tb_azcodpcon"))
                End If
                rs.Clear()
                rs = New DataTable
                strWHERE = "tb_codpcon = " & CStrSQL(strTipoPcon)
                If strTabName = "TABCAUC" Then
                    ' TABCAUC also accepts rows whose tb_codpcon is a single blank, so the OR is
                    ' bracketed to keep it from escaping the later AND clauses.
                    strWHERE = "(" & strWHERE & " OR tb_codpcon = ' ')"
                End If
            End If

            ' dttDalconf maps a table name to its key column (dl_campichiave), its description
            ' column (dl_descampo) and its key type (dl_tipocampichiave).
            Rows = oApp.DbAp.dttDalconf.Select("dl_nome = '" & strTabName & "'")
            ' Seven-character TAB tables with no entry of their own use the shared "TAB" row, and
            ' their column names are derived from the name. For example, "TABXYZW" gives
            ' tb_codxyzw and tb_desxyzw.
            If Rows.Length = 0 And strTabName.Length = 7 And strTabName.PadRight(3).Substring(0, 3) = "TAB" Then
                Rows = oApp.DbAp.dttDalconf.Select("dl_nome = 'TAB'")
                If Rows.Length > 0 Then
                    strCampoKey = "tb_cod" & strTabName.Substring(3).ToLower
                    strCampoDescr = "tb_des" & strTabName.Substring(3).ToLower
                End If
            ElseIf Rows.Length > 0 Then
                strCampoKey = Rows(0)("dl_campichiave").ToString.ToLower
                strCampoDescr = Rows(0)("dl_descampo").ToString.ToLower
            End If

            ' Without a configuration row the key and description columns are unknown, so the
            ' method stops before building any query.
            If Rows.Length = 0 Then Return False

            ' strCampoOrderBy holds the plain column name; the later rename to tb_desc relies on
            ' it, even after strCampoDescr is swapped for a REPLACE expression below.
            If strTabName = "DISTBAS" Then strCampoDescr = "ar_descr"
            strCampoOrderBy = strCampoDescr
            If strTabName = "ANAGRA" Then
                strCampoDescr2 = "an_descr2" : strCampoSiglaRic = "an_siglaric" : strCampoIndir = "an_indir" : strCampoCitta = "an_citta"
                ' When the typed text has no dot or space, the searched columns are compared with
                ' their dots and spaces removed. For example, "ROSSISRL" then matches "ROSSI
                ' S.R.L.".
                If Not strDescr.Contains(".") And Not strDescr.Contains(" ") Then
                    strCampoDescr = "replace(replace(an_descr1, ' ', ''), '.', '')"
                    strCampoDescr2 = "replace(replace(an_descr2, ' ', ''), '.', '')"
                    strCampoSiglaRic = "replace(replace(an_siglaric, ' ', ''), '.', '')"
                    strCampoIndir = "replace(replace(an_indir, ' ', ''), '.', '')"
                    strCampoCitta = "replace(replace(an_citta, ' ', ''), '.', '')"
                End If
            End If
            If strTabName = "LEADS" Then
                strCampoDescr2 = "le_descr2" : strCampoSiglaRic = "le_siglaric" : strCampoIndir = "le_indir" : strCampoCitta = "le_citta"
                If Not strDescr.Contains(".") And Not strDescr.Contains(" ") Then
                    strCampoDescr = "replace(replace(le_descr1, ' ', ''), '.', '')"
                    strCampoDescr2 = "replace(replace(le_descr2, ' ', ''), '.', '')"
                    strCampoSiglaRic = "replace(replace(le_siglaric, ' ', ''), '.', '')"
                    strCampoIndir = "replace(replace(le_indir, ' ', ''), '.', '')"
                    strCampoCitta = "replace(replace(le_citta, ' ', ''), '.', '')"
                End If
            End If


            ' Only single-column keys are handled; the filters below compare one key column.
            If NTSCStr(Rows(0)("dl_tipocampichiave")).IndexOf(";"c) = -1 Then
                If strDescr <> "" Then
                    ' The global autocomplete mode decides which article columns the typed text is
                    ' matched against. In each case, any filter already built from the table alias
                    ' is joined to it with AND.
                    If oApp.oGvar.nAutocompleteArticoSuCod <> 0 And (strTabName = "ARTICO" Or strTabName = "DISTBAS") Then
                        Select Case oApp.oGvar.nAutocompleteArticoSuCod
                            Case AutocompleteArticoSuCod.Codice
                                strWHERE = strCampoKey & " like " & CStrSQL("%" & strDescr & "%") & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                            Case AutocompleteArticoSuCod.DescrizionePlus
                                strWHERE = "(" & strCampoKey & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoDescr & " like " & CStrSQL("%" & strDescr & "%") & ")" & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                            Case AutocompleteArticoSuCod.DescrizionePlusCodAlterno
                                strWHERE = "(" & strCampoKey & " like " & CStrSQL("%" & strDescr & "%") & " OR ar_codalt like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoDescr & " like " & CStrSQL("%" & strDescr & "%") & ")" & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                            Case AutocompleteArticoSuCod.DescrInt
                                strWHERE = "(" & strCampoDescr & " like " & CStrSQL("%" & strDescr & "%") & " OR ar_desint like " & CStrSQL("%" & strDescr & "%") & ")" & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                        End Select
                    ElseIf oApp.oGvar.nAutocompleteAnagraSuCod <> 0 And (strTabName = "ANAGRA" Or strTabName = "LEADS") Then
                        Select Case oApp.oGvar.nAutocompleteAnagraSuCod
                            Case AutocompleteAnagraSuCod.DescrizionePlusRagioneSociale
                                strWHERE = "(" & strCampoDescr & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoDescr2 & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoSiglaRic & " like " & CStrSQL("%" & strDescr & "%") & ") " & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                            Case AutocompleteAnagraSuCod.DescrizionePlusRagioneSocialeIndirCitta
                                strWHERE = "(" & strCampoDescr & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoDescr2 & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoSiglaRic & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoIndir & " like " & CStrSQL("%" & strDescr & "%") & " OR " & strCampoCitta & " like " & CStrSQL("%" & strDescr & "%") & ") " & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                        End Select
                    Else
                        ' This is the default for all other tables and modes: a contains-match on
                        ' the description column alone.
                        strWHERE = strCampoDescr & " like " & CStrSQL("%" & strDescr & "%") & IIf(strWHERE <> "", " AND ", "").ToString & strWHERE
                    End If
                    ' A "RECENT:" prefix replaces the whole filter, including the alias filter,
                    ' with a key IN list. For example, "RECENT: 'A1', 'B2'" gives key IN (…) built
                    ' from A1 and B2.
                    If strDescr.PadRight(7).Substring(0, 7) = "RECENT:" Then
                        strWHERE = strCampoKey & " IN (" & ListaValoriRecentSQL(strDescr.Substring(7).Trim) & ")"
                    End If
                End If
                ' The columns are aliased cod and des so the common renaming at the end works the
                ' same way as for the other custom branches.
                If strTabName = "ANAGRA" Then
                    strCampoKey = "cod" : strCampoDescr = "des" : strCampoOrderBy = strCampoDescr
                    ' The extra column list is read from settings once and kept in strCampiAnagra.
                    ' A non-blank value gets a leading comma so it can be appended after
                    ' an_descr1.
                    If strCampiAnagra = "" Then
                        strCampiAnagra = GetSettingBus("OPZIONI", ".", ".", "CampiAggiuntiviAnagraAutocompletamento", " ", ".", " ")
                        If strCampiAnagra.Trim <> "" Then strCampiAnagra = "," & strCampiAnagra
                    End If
                    ' The xx_ columns are added only for the two anagra modes, and they match the
                    ' columns the filter searched. Descr_2 exposes an_descr2 under a second name.
                    strSQL = "SELECT an_conto as cod, " & IIf(oApp.oGvar.nAutocompleteAnagraSuCod = AutocompleteAnagraSuCod.DescrizionePlusRagioneSociale, "an_descr2 as Descr_2, an_descr2 as xx_descr2, an_siglaric as xx_siglaric, ", "").ToString
                    strSQL = strSQL & IIf(oApp.oGvar.nAutocompleteAnagraSuCod = AutocompleteAnagraSuCod.DescrizionePlusRagioneSocialeIndirCitta, "an_descr2 as Descr_2, an_descr2 as xx_descr2, an_siglaric as xx_siglaric, an_indir as xx_indir, an_citta as xx_citta,", "").ToString
                    strSQL = strSQL & " an_descr1 as des" & strCampiAnagra & " FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND " & strWHERE & " ORDER BY an_conto"
                    dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAGRA", Nothing, Nothing)
                    dsOut.Tables(0).TableName = strTabName
                    ' The returned xx_ values are stripped of dots and spaces in the same way as
                    ' the REPLACE expressions, so they match the form the filter compared.
                    If Not strDescr.Contains(".") And Not strDescr.Contains(" ") Then
                        If oApp.oGvar.nAutocompleteAnagraSuCod > 0 Then
                            For Each row As DataRow In dsOut.Tables(0).Rows
                                row("xx_descr2") = NTSCStr(row("xx_descr2")).Replace(".", "").Replace(" ", "")
                                row("xx_siglaric") = NTSCStr(row("xx_siglaric")).Replace(".", "").Replace(" ", "")
                                ' Modes above DescrizionePlusRagioneSociale are the ones whose
                                ' SELECT also returned xx_indir and xx_citta.
                                If oApp.oGvar.nAutocompleteAnagraSuCod > AutocompleteAnagraSuCod.DescrizionePlusRagioneSociale Then
                                    row("xx_indir") = NTSCStr(row("xx_indir")).Replace(".", "").Replace(" ", "")
                                    row("xx_citta") = NTSCStr(row("xx_citta")).Replace(".", "").Replace(" ", "")
                                End If
                            Next
                        End If
                    End If
                ElseIf strTabName = "LEADS" Then
                    ' For CRM users the lead filter is further limited by the subquery from
                    ' SubQueryFiltroLeadVis; an empty subquery adds no limit.
                    If IsCrmUser Then
                        strSQLVis = SubQueryFiltroLeadVis(strDitta)
                        If strSQLVis <> "" Then strWHERE = strWHERE & " AND le_codlead IN " & strSQLVis
                    End If
                    strCampoKey = "cod" : strCampoDescr = "des" : strCampoOrderBy = strCampoDescr
                    ' The code joins the lead and destination numbers. For example, lead 1234 with
                    ' destination 2 gives "1234.2", while destination 0 gives just "1234".
                    strSQL = "SELECT cast(le_codlead as varchar(9)) + CASE WHEN le_coddest <> 0 THEN '.' + cast(le_coddest as varchar(9)) ELSE '' END as cod, " & IIf(oApp.oGvar.nAutocompleteAnagraSuCod = AutocompleteAnagraSuCod.DescrizionePlusRagioneSociale, "le_descr2 as Descr_2, le_descr2 as xx_descr2, le_siglaric as xx_siglaric, ", "").ToString
                    strSQL = strSQL & IIf(oApp.oGvar.nAutocompleteAnagraSuCod = AutocompleteAnagraSuCod.DescrizionePlusRagioneSocialeIndirCitta, "le_descr2 as Descr_2, le_descr2 as xx_descr2, le_siglaric as xx_siglaric, le_indir as xx_indir, le_citta as xx_citta,", "").ToString
                    ' Leads flagged with le_servdeleted other than 'N' are always excluded.
                    strSQL = strSQL & " le_descr1 as des FROM leads WHERE codditt = " & CStrSQL(strDitta) & " AND " & strWHERE & " AND le_servdeleted = 'N' "
                    strSQL = strSQL & " ORDER BY le_codlead"
                    dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LEADS", Nothing, Nothing)
                    dsOut.Tables(0).TableName = strTabName
                    If Not strDescr.Contains(".") And Not strDescr.Contains(" ") Then
                        If oApp.oGvar.nAutocompleteAnagraSuCod > 0 Then
                            For Each row As DataRow In dsOut.Tables(0).Rows
                                row("xx_descr2") = NTSCStr(row("xx_descr2")).Replace(".", "").Replace(" ", "")
                                row("xx_siglaric") = NTSCStr(row("xx_siglaric")).Replace(".", "").Replace(" ", "")
                                If oApp.oGvar.nAutocompleteAnagraSuCod > AutocompleteAnagraSuCod.DescrizionePlusRagioneSociale Then
                                    row("xx_indir") = NTSCStr(row("xx_indir")).Replace(".", "").Replace(" ", "")
                                    row("xx_citta") = NTSCStr(row("xx_citta")).Replace(".", "").Replace(" ", "")
                                End If
                            Next
                        End If
                    End If
                ElseIf strTabName = "ARTICO" Or strTabName = "DISTBAS" Then
                    ' The extra article columns are read once and cached, like strCampiAnagra.
                    If strCampiArtico = "" Then
                        strCampiArtico = GetSettingBus("OPZIONI", ".", ".", "CampiAggiuntiviArticoAutocompletamento", " ", ".", " ")
                        If strCampiArtico.Trim <> "" Then strCampiArtico = "," & strCampiArtico
                    End If
                    ' The fixed article filter defaults to rows that have an ar_codroot or whose
                    ' ar_gesvar is not 'S'.
                    If strFiltriArtico = "" Then
                        strFiltriArtico = GetSettingBus("OPZIONI", ".", ".", "FiltriFissiArticoAutocompletamento", "(ISNULL(ar_codroot, ' ') <> ' ' OR ar_gesvar <> 'S')", ".", "(ISNULL(ar_codroot, ' ') <> ' ' OR ar_gesvar <> 'S')")
                        If strFiltriArtico.Trim <> "" Then
                            ' A setting without a leading AND is wrapped as " AND (…)" so it can
                            ' be appended directly to strWHERE.
                            If strFiltriArtico.Trim.StartsWith("AND", StringComparison.CurrentCultureIgnoreCase) = False Then strFiltriArtico = " AND (" & strFiltriArtico & ")"
                        Else
                            ' An empty setting becomes a single space. The cached value is then
                            ' non-empty, so the setting is not read again on the next call, and
                            ' appending it changes nothing.
                            strFiltriArtico = " "
                        End If
                    End If
                    strCampoKey = "cod" : strCampoDescr = "des" : strCampoOrderBy = strCampoDescr
                    ' Only ARTICO gets the fixed filters; DISTBAS rows are instead limited by the
                    ' inner join to articles that have a distbas entry with the same code.
                    If strTabName = "ARTICO" Then strWHERE = strWHERE & strFiltriArtico
                    strSQL = "SELECT ar_codart as cod, " & IIf(oApp.oGvar.nAutocompleteArticoSuCod = AutocompleteArticoSuCod.DescrizionePlusCodAlterno, "ar_codalt as xx_codalt, ", "").ToString
                    strSQL = strSQL & IIf(oApp.oGvar.nAutocompleteArticoSuCod = AutocompleteArticoSuCod.DescrInt, "ar_desint as xx_desint, ", "").ToString
                    ' The filter columns are qualified with artico because the DISTBAS join brings
                    ' a second table that also has codditt.
                    strSQL = strSQL & " ar_descr as des" & strCampiArtico & " FROM artico " & IIf(strTabName = "DISTBAS", "INNER JOIN distbas ON distbas.codditt = artico.codditt AND distbas.db_coddb = artico.ar_codart", "").ToString & " WHERE artico.codditt = " & CStrSQL(strDitta) & " AND " & strWHERE & " ORDER BY ar_codart"
                    dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strTabName, Nothing, Nothing)
                    dsOut.Tables(0).TableName = strTabName
                    dsOut.Tables(0).AcceptChanges()
                ElseIf strTabName = "D7PERCIP" Then
                    strCampoKey = "cod" : strCampoDescr = "des" : strCampoOrderBy = strCampoDescr
                    ' The description comes from anagen when pe_7codanag is set, otherwise from
                    ' anagra. Any "pe_7codperc" text is removed from the filter so the remaining
                    ' condition attaches to the CASE expression.
                    strSQL = "SELECT pe_7codperc as cod, CASE WHEN pe_7codanag <> 0 THEN ag_descr1 ELSE an_descr1 END as des FROM d7percip LEFT JOIN anagen ON d7percip.pe_7codanag = anagen.ag_codanag " & _
                                " LEFT JOIN anagra ON d7percip.codditt = anagra.codditt AND d7percip.pe_7conto = anagra.an_conto " & _
                                " WHERE d7percip.codditt = " & CStrSQL(strDitta) & " AND CASE WHEN pe_7codanag <> 0 THEN ag_descr1 ELSE an_descr1 END " & strWHERE.Replace("pe_7codperc", "") & " ORDER BY pe_7codperc"
                    dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "D7PERCIP", Nothing, Nothing)
                    dsOut.Tables(0).TableName = strTabName
                ElseIf strTabName = "OPERAT" Then
                    strCampoKey = "cod" : strCampoDescr = "des" : strCampoOrderBy = strCampoDescr
                    ' Operators are matched on name or on full description from the typed text
                    ' only; no company or alias filter is applied.
                    strSQL = "SELECT opNome as cod, opDescont + ' ' + opDescont2 as des FROM operat " & _
                                " WHERE opNome LIKE " & CStrSQL("%" & strDescr & "%") & "    OR opDescont + ' ' + opDescont2 LIKE " & _
                                CStrSQL("%" & strDescr & "%") & " ORDER BY opNome"
                    dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "OPERAT", Nothing, Nothing)
                    dsOut.Tables(0).TableName = strTabName
                ElseIf strTabName = "TABCOVE" Then
                    strCampoKey = "cod" : strCampoDescr = "des" : strCampoOrderBy = strCampoDescr
                    ' All rows for the company are loaded first, because the description is
                    ' completed row by row before the typed text is matched.
                    strSQL = "SELECT tb_codcove as cod, tb_descove, CASE WHEN an_descr1 IS NULL THEN '' ELSE an_descr1 END AS des FROM tabcove " & _
                            "LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto " & _
                            "WHERE tabcove.codditt = " & CStrSQL(strDitta)
                    rs = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    ' Each row's description gets the tabcovg description in brackets, looked up
                    ' by the same numeric code. For example, "ROSSI" with "NORD" becomes "ROSSI
                    ' (NORD)", and a null des becomes "(NORD)".
                    For I = 0 To rs.Rows.Count - 1
                        strSQL = "SELECT tb_descovg FROM tabcovg WHERE tb_codcovg = " & NTSCInt(rs.Rows(I)("cod"))
                        rsChil = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                        If rsChil.Rows.Count > 0 Then
                            If Not rsChil.Rows(0)("tb_descovg").Equals(DBNull.Value) Then
                                If rs.Rows(I)("des").Equals(DBNull.Value) Then
                                    rs.Rows(I)("des") = "(" & NTSCStr(rsChil.Rows(0)("tb_descovg")) & ")"
                                Else
                                    rs.Rows(I)("des") = NTSCStr(rs.Rows(I)("des")) & " (" & NTSCStr(rsChil.Rows(0)("tb_descovg")) & ")"
                                End If
                            End If
                        End If
                    Next
                    rs.AcceptChanges()
                    ' The filtering happens in memory on the completed description, using
                    ' DataTable.Select's LIKE.
                    Rows = rs.Select("des LIKE " & CStrSQL("%" & strDescr & "%"))
                    ' A new two-column table is built so only cod and des reach the caller;
                    ' ImportRow copies just the values of columns that exist in both tables.
                    dsOut = New DataSet
                    dsOut.Tables.Add("TABCOVE")
                    dsOut.Tables("TABCOVE").Columns.Add("cod", GetType(System.Int32))
                    dsOut.Tables("TABCOVE").Columns.Add("des", GetType(System.String))
                    dsOut.Tables("TABCOVE").AcceptChanges()
                    For I = 0 To Rows.Length - 1
                        dsOut.Tables("TABCOVE").ImportRow(Rows(I))
                    Next
                    dsOut.Tables("TABCOVE").AcceptChanges()
                Else
                    ' Among matching eszoom rows, the most specific wins. The '*' wildcard sorts
                    ' below letters and digits, so DESC puts a row set for a named company,
                    ' operator or role before the generic one.
                    strSQL = "SELECT TOP 1 * FROM eszoom WHERE es_nome = " & CStrSQL(strTabName) & " " & _
                                " AND (es_ditta = '*' OR es_ditta = " & CStrSQL(strDitta) & ") " & _
                                " AND (es_opnome = '*' OR es_opnome = " & CStrSQL(oApp.User.Nome) & ") " & _
                                " AND (es_ruolo = '*' OR es_ruolo = " & CStrSQL(oApp.User.Gruppo) & ") " & _
                                " ORDER BY es_ditta DESC, es_opnome DESC, es_ruolo DESC, es_escludi ASC"
                    rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    If rs.Rows.Count > 0 Then
                        If NTSCStr(rs.Rows(0)("es_cods")).Trim <> "" Then
                            ' The es_cods list restricts keys: with es_escludi 'N' only those
                            ' codes are shown, with any other value they are hidden.
                            strSQLWHERE = " AND " & strCampoKey & IIf(rs.Rows(0)("es_escludi").ToString = "N", " IN ", " NOT IN ").ToString & "(" & NTSCStr(rs.Rows(0)("es_cods")) & ")"
                        End If
                    End If
                    ' tb_tiporkok is renamed with the xx_hidden prefix so the column-pruning loop
                    ' below keeps it.
                    If strTabName = "TABTPBF" Then
                        LeggiTabellaSemplice(strDitta, strTabName, dsOut, False, strWHERE & strSQLWHERE)
                        dsOut.Tables(strTabName).Columns("tb_tiporkok").ColumnName = "xx_hidden_tb_tiporkok"
                    Else
                        LeggiTabellaSemplice(strDitta, strTabName, dsOut, True, strWHERE & strSQLWHERE)
                    End If
                    ' A column is removed while the table's columns are being enumerated, so the
                    ' For Each is abandoned and restarted each time. The loop ends once a full
                    ' pass removes nothing.
                    Do
                        For Each col As DataColumn In dsOut.Tables(0).Columns
                            If col.ColumnName <> strCampoKey And col.ColumnName <> strCampoOrderBy Then
                                If strTabName = "TABTPBF" Then
                                    If col.ColumnName.StartsWith("xx_hidden") = False Then
                                        dsOut.Tables(0).Columns.Remove(col)
                                        Continue Do
                                    End If
                                Else
                                    dsOut.Tables(0).Columns.Remove(col)
                                    Continue Do
                                End If
                            End If
                        Next
                        Exit Do
                    Loop
                End If
                ' Every branch is renamed to the same tb_cod and tb_desc shape. This needs
                ' strCampoKey and strCampoOrderBy to name existing columns, which is why the
                ' custom branches set them to cod and des.
                dsOut.Tables(strTabName).Columns(strCampoKey).ColumnName = "tb_cod"
                dsOut.Tables(strTabName).Columns(strCampoOrderBy).ColumnName = "tb_desc"
                ' xx_where holds the description without dots and spaces, the same normalised form
                ' used by the search. For example, "S.R.L. ROSSI" becomes "SRLROSSI".
                dsOut.Tables(0).Columns.Add("xx_where")
                For Each row As DataRow In dsOut.Tables(0).Rows
                    row("xx_where") = NTSCStr(row("tb_desc")).Replace(".", "").Replace(" ", "")
                Next
                dsOut.Tables(0).AcceptChanges()
            End If
            ' This point is reached both after a query and when a multi-part key skipped all
            ' queries.
            Return True
        Catch ex As Exception
            ' GestError receives the last SQL string built, which helps locate which of the
            ' several queries failed.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' These run on every path, including when a branch replaced rs with a recordset it
            ' returned.
            rs.Clear() : rs.Dispose()
            rsChil.Clear() : rsChil.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Splits a comma-separated list into SQL literals joined by ", ". Quoted items keep embedded
    ''' commas and turn a doubled quote into one quote. Bare items that parse as invariant-culture
    ''' decimals are emitted as numbers, and all others go through CStrSQL. For example, "'A''B',
    ''' 12, x" gives CStrSQL("A'B"), 12 and CStrSQL("x"). An empty list returns an empty string.
    ''' </summary>
    Private Function ListaValoriRecentSQL(ByVal strLista As String) As String
        Dim valori As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        Dim I As Integer = 0
        While I < strLista.Length
            ' Leading whitespace is skipped, so " 'A'" is still read as a quoted item.
            While I < strLista.Length AndAlso Char.IsWhiteSpace(strLista(I))
                I += 1
            End While
            ' A quoted item is read up to its closing quote. An unterminated quote takes the rest
            ' of the string.
            If I < strLista.Length AndAlso strLista(I) = "'"c Then
                sb.Length = 0
                I += 1
                While I < strLista.Length
                    If strLista(I) = "'"c Then
                        ' A doubled quote inside quotes stands for one literal quote and does not
                        ' end the item.
                        If I + 1 < strLista.Length AndAlso strLista(I + 1) = "'"c Then
                            sb.Append("'"c)
                            I += 2
                            Continue While
                        End If
                        I += 1
                        Exit While
                    End If
                    sb.Append(strLista(I))
                    I += 1
                End While
                valori.Add(CStrSQL(sb.ToString))
                ' Anything after the closing quote and before the next comma is ignored.
                While I < strLista.Length AndAlso strLista(I) <> ","c
                    I += 1
                End While
            Else
                ' An unquoted item runs to the next comma, or to the end of the string for the
                ' last item.
                Dim fine As Integer = strLista.IndexOf(","c, I)
                If fine = -1 Then fine = strLista.Length
                Dim tok As String = strLista.Substring(I, fine - I).Trim
                Dim d As Decimal
                ' Only a sign and a decimal point are allowed, so "-3" and "1.50" become numbers,
                ' while "1,5", "1e3" and "" stay strings.
                If Decimal.TryParse(tok, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, d) Then
                    valori.Add(d.ToString(Globalization.CultureInfo.InvariantCulture))
                Else
                    valori.Add(CStrSQL(tok))
                End If
                I = fine
            End If
            ' This steps past the comma that ended the item; at the end of the string it simply
            ' ends the loop.
            I += 1
        End While
        Return String.Join(", ", valori)
    End Function

End Class
