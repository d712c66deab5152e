' Database routines called by the menu layer, each building SQL text and running it through the
' inherited helpers OpenRecordset and Execute. Most of them wrap any failure in an NTSException
' built by GestError from the exception, the failing SQL and oApp.InfoError. Some routines write:
' they link internet users to the current user, rebuild selection lists, log session events or
' store a GPS position. Others read: statistics from the process database, company registries
' reached over direct SqlClient connections, and order and availability grids for one article
' phase. The methods keep no fields of their own and depend only on the base class and the
' application object oApp.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Partial Public Class CLD__MENU
    Inherits CLD__BASE

#Region "Metodi Standard Aggiunti manualmente"
    ''' <summary>
    ''' Reads the enabled internet users ('I') from the process database, leaving out the names
    ''' listed in a setting. For every user other than the current one, it makes sure an organig row
    ''' exists in each company of tabanaz. It then adds a pair of surelaz rows linking that user and
    ''' the current user in both directions. The per-user work runs in a single transaction on cn.
    ''' It returns True or throws.
    ''' </summary>
    Public Overridable Function SocialCreaNuoveRelazioniInternet() As Boolean
        'CERCO GLI UTENTI ESISTENTI DI TIPO INTERNET E VERIFICO SE VANNO AGGIUNTE LE RELAZIONI
        Dim cn As DbConnection = Nothing
        'CERCO GLI UTENTI ESISTENTI SU ORGANIG PER VERIFICARE SE VANNO AGGIUNTI NUOVI LIVELLI
        Dim dtr As DataTable = New DataTable
        Dim dttOperat As DataTable = New DataTable
        Dim dttTabanaz As DataTable = New DataTable
        Dim i, n, nProgr, nRel As Integer
        Dim strSQL As String = ""
        Dim strUtenteEsclusi As String

        Try

            ' The setting text is pasted as it is into NOT IN, so it has to be a comma-separated
            ' list of quoted names; the default '' leaves out only an empty name.
            strUtenteEsclusi = GetSettingBus("RECENT", ".", ".", "UtentiEsistenti", "''", ".", "''")
            ' A blank setting would produce NOT IN (), which is invalid SQL, so it falls back to
            ' ''.
            If strUtenteEsclusi.Trim.Length = 0 Then strUtenteEsclusi = "''"
            strSQL = "SELECT opNome FROM operat " & _
                        " WHERE opNome NOT IN (" & strUtenteEsclusi & ") AND OpSutipouser = 'I' " & _
                        " AND opAbil = 'S'"
            dttOperat = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC)
            ' With no users to process, no transaction is opened and the method still returns
            ' True.
            If dttOperat.Rows.Count > 0 Then


                strSQL = "SELECT codditt FROM tabanaz"
                dttTabanaz = OpenRecordset(strSQL)
                strSQL = "SELECT tb_codruaz FROM tabruaz " & _
                         " WHERE tb_codruaz = 'PEOP'"
                dtr = OpenRecordset(strSQL)
                ' The role PEOP has to exist before organig rows refer to it. This insert runs
                ' before ApriTrans, outside the transaction opened below.
                If dtr.Rows.Count = 0 Then
                    strSQL = "INSERT INTO tabruaz (tb_codruaz, tb_desruaz) VALUES ('PEOP', 'Utente Social')"
                    Execute(strSQL)
                End If

                ' Every read and write from here on passes cn, so each one sees the rows inserted
                ' earlier in this loop. For example, MAX(sur_relid) takes the previous user's pair
                ' into account.
                cn = ApriDB()
                ApriTrans(cn)

                For i = 0 To dttOperat.Rows.Count - 1
                    ' The current user is skipped, so no organig row or relation to itself is
                    ' created.
                    If CLN__STD.NTSCStr(dttOperat.Rows(i)("opNome")) = oApp.User.Nome Then
                        Continue For
                    End If

                    'CREA UN NUOVO LIVELLO OGNI UTENTE PER OGNI DITTA
                    For n = 0 To dttTabanaz.Rows.Count - 1
                        strSQL = "SELECT og_progr FROM organig " & _
                                 " WHERE og_coperat = " & CStrSQL(dttOperat.Rows(i)("opNome")) & _
                                 " AND codditt = " & CStrSQL(dttTabanaz.Rows(n)("codditt"))
                        dtr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                        If dtr.Rows.Count = 0 Then
                            'SE IL RAPPORTO ORGANIZZATIVO NON E' STATO DEFINITO, LO INSERISCO
                            'CALCOLO IL NUMERO PROGRESSIVO PER IL RAPPORTO ORGANIZZATIVO USANDO LA TABNUME
                            nProgr = LegNuma(CLN__STD.NTSCStr(dttTabanaz.Rows(n)("codditt")), "OG", " ", 0, True, cn)

                            nProgr = AggNuma(CLN__STD.NTSCStr(dttTabanaz.Rows(n)("codditt")), "OG", " ", 0, nProgr, True, True, , cn)

                            strSQL = "INSERT INTO organig (codditt, og_tipork, og_progr, og_codruaz, og_coperat) " & _
                                " VALUES (" & CStrSQL(dttTabanaz.Rows(n)("codditt")) & ", 'I', " & nProgr & ", 'PEOP', " & CStrSQL(dttOperat.Rows(i)("opNome")) & ")"
                            Execute(strSQL, , cn)
                        End If
                    Next

                    'CERCO DI VEDERE SE ESISTE GIA UNA RELAZIONE
                    strSQL = "SELECT sur_relid FROM surelaz " & _
                             " WHERE sur_opnome2 = " & CStrSQL(dttOperat.Rows(i)("opNome")) & _
                             " AND sur_opnome = " & CStrSQL(oApp.User.Nome)
                    ' Only the current-user-to-other direction is checked. If it exists, the user
                    ' is skipped and no reverse row is added.
                    dtr = OpenRecordset(strSQL, , cn)

                    If dtr.Rows.Count <> 0 Then Continue For

                    ' MAX always returns one row, so an empty surelaz reaches the Else branch with
                    ' a NULL, which is converted by NTSCInt. With a maximum of 41, the new pair
                    ' gets ids 42 and 43.
                    strSQL = "SELECT MAX(sur_relid) AS sur_relid FROM surelaz"
                    dtr = OpenRecordset(strSQL, , cn)
                    If dtr.Rows.Count = 0 Then
                        nRel = 1
                    Else
                        nRel = CLN__STD.NTSCInt(dtr.Rows(0)("sur_relid")) + 1
                    End If

                    strSQL = "INSERT INTO surelaz (sur_relid, sur_opnome, sur_opnome2) " & _
                             " VALUES (" & nRel & ", " & CStrSQL(oApp.User.Nome) & ", " & _
                             CStrSQL(dttOperat.Rows(i)("opNome")) & ")"
                    Execute(strSQL, , cn)

                    ' This is the reverse row, using nRel + 1. The two ids are taken together, and
                    ' the next user's MAX read sees both of them.
                    strSQL = "INSERT INTO surelaz (sur_relid, sur_opnome, sur_opnome2) " & _
                             " VALUES (" & nRel + 1 & ", " & CStrSQL(dttOperat.Rows(i)("opNome")) & ", " & _
                             CStrSQL(oApp.User.Nome) & ")"
                    Execute(strSQL, , cn)
                Next
                ' The commit happens only after every user has been processed. An error partway
                ' through therefore rolls back all the organig and surelaz rows.
                ChiudiTrans()
                cn.Close()
            End If
            Return True
        Catch ex As Exception
            ' The rollback runs only if the transaction was opened. The PEOP role inserted earlier
            ' is not part of it.
            If IsInTrans Then AnnullaTrans()
            If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open Then cn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds selection list nLista for company strDitta from the rows of dttIn. For "C" it
    ''' writes tablsel/listsel from the distinct nonzero codes. For "A" it writes tablsar/listsar
    ''' from the distinct article codes, or article and phase pairs. Any other strTipo writes
    ''' nothing and returns True. It returns False only when grouping fails, which happens before
    ''' anything is deleted.
    ''' </summary>
    Public Overridable Function GeneraListaSel(ByVal strDitta As String, _
                                               ByVal strTipo As String, _
                                               ByVal strTitolo As String, _
                                               ByVal nLista As Integer, _
                                               ByVal strCampoCod As String, _
                                               ByVal strCampoFase As String, _
                                               ByVal dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim dttOut As DataTable = New DataTable
        Dim dtrLista As DataRow
        Dim dtrTemp As DataRow
        Dim objGroupBy As CLEGROUPBY = New CLEGROUPBY
        Dim strCampo As String = ""
        Dim i As Integer
        i = 0

        Try

            Select Case strTipo
                Case "C"
                    objGroupBy = New CLEGROUPBY
                    dttOut.Clear()
                    ' Groups dttIn on the code column and keeps only codes different from 0, so
                    ' the column is expected to be numeric.
                    If Not objGroupBy.NTSGroupBy(dttIn, dttOut, strCampoCod, _
                                                 strCampoCod & " <> 0", strCampoCod) Then Return False

                    ' Lines are deleted first, then the header. Running again with the same nLista
                    ' fully replaces the list.
                    strSQL = "DELETE FROM listsel WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND lse_codlsel = " & nLista
                    Execute(strSQL)

                    strSQL = "DELETE FROM tablsel WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND tb_codlsel = " & nLista
                    Execute(strSQL)

                    ' When there are no codes, the old list stays deleted and no empty header is
                    ' created.
                    If dttOut.Rows.Count = 0 Then Return True

                    'inserimento lista
                    strSQL = "INSERT INTO TABLSEL (codditt, tb_codlsel, tb_deslsel, tb_dtcomp, tb_opnomeinc) " & _
                             "VALUES ( " & CStrSQL(strDitta) & ", " & nLista & ", " & _
                             CStrSQL(strTitolo) & ", " & CDataSQL(Date.Now().ToShortDateString) & ", " & _
                             CStrSQL(oApp.User.Nome) & ") "
                    Execute(strSQL)

                    For Each dtrLista In dttOut.Rows
                        ' The code is concatenated without quotes, as a numeric lse_conto.
                        strSQL = " INSERT INTO listsel (codditt, lse_conto, lse_codlsel) " & _
                                 "VALUES (" & CStrSQL(strDitta) & ", " & dtrLista(strCampoCod).ToString & _
                                 ", " & nLista & ")"
                        Execute(strSQL)
                    Next


                Case "A"
                    strCampo = strCampoCod
                    ' When a phase column is given it becomes part of the grouping key, so one
                    ' article with phases 1 and 2 yields two rows.
                    If strCampoFase.Trim <> "" Then strCampo &= ", " & strCampoFase

                    objGroupBy = New CLEGROUPBY
                    dttOut.Clear()
                    If Not objGroupBy.NTSGroupBy(dttIn, dttOut, strCampo, _
                                                 "", strCampo) Then Return False

                    strSQL = "DELETE FROM listsar WHERE codditt = " & CStrSQL(strDitta) & _
                          " AND lsa_codlsar = " & nLista
                    Execute(strSQL)

                    strSQL = "DELETE FROM tablsar WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND tb_codlsar = " & nLista
                    Execute(strSQL)

                    If dttOut.Rows.Count = 0 Then Return True

                    'inserimeto lista
                    strSQL = "INSERT INTO tablsar (codditt, tb_codlsar, tb_deslsar, tb_dtcomp) " & _
                        "VALUES ( " & CStrSQL(strDitta) & ", " & nLista & ", " & _
                        CStrSQL(strTitolo) & ", " & CDataSQL(Date.Now().ToShortDateString) & ") "
                    Execute(strSQL)

                    ' i numbers lsa_riga starting at 1, following the order of the grouped rows.
                    For Each dtrTemp In dttOut.Rows
                        i += 1
                        ' The phase comes from the input row when a phase column was given,
                        ' otherwise from ar_ultfase. INSERT ... SELECT adds nothing for an article
                        ' missing from artico, but i still advances.
                        If strCampoFase <> "" Then
                            strSQL = " INSERT INTO listsar (codditt, lsa_codart, lsa_fase, lsa_codlsar, lsa_riga)" & _
                                     " SELECT codditt, ar_codart, " & dtrTemp(strCampoFase).ToString & _
                                     ", " & nLista & ", " & i.ToString & " FROM artico" & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(dtrTemp(strCampoCod))
                        Else
                            strSQL = " INSERT INTO listsar (codditt, lsa_codart, lsa_fase, lsa_codlsar, lsa_riga)" & _
                                     " SELECT codditt, ar_codart, ar_ultfase, " & _
                                     nLista & ", " & i.ToString & " FROM artico" & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(dtrTemp(strCampoCod))
                        End If
                        Execute(strSQL)
                    Next
            End Select
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Runs on success, on early returns and on errors alike.
            dttOut.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns the database server's clock rather than the local clock. An empty result fails at
    ''' Rows(0) and is rethrown as NTSException.
    ''' </summary>
    Public Overridable Function GetDataAttualeDaSQL() As Date
        Dim strSQL As String = ""
        Dim dttOut As DataTable

        Try
            strSQL = "SELECT getdate() AS curr_date"
            dttOut = OpenRecordset(strSQL)
            Return CLN__STD.NTSCDate(dttOut.Rows(0)("curr_date"))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Writes one session event to sbslog in the process database. Any error is swallowed, so
    ''' logging never interrupts the caller.
    ''' </summary>
    Public Overridable Sub SBSLog(ByVal strEvento As String, ByVal strPrg As String)
        Dim strSQL As String = ""
        Try

            ' Events coming from these three programs are not logged.
            If strPrg = "NTSUIMSGBOX" Or strPrg = "FRM__MENU_X" Or strPrg = "FRMMENU" Then Exit Sub
            ' A single space replaces an empty program name before it is stored in sb_child.
            If strPrg = "" Then strPrg = " "

            'nei primi giorni del mese cancello gli eventi piu vecchi di 3 mesi
            If Date.Now.Day < 4 Then
                ' Runs on every call during days 1 to 3 of the month, not once. Each run deletes
                ' rows older than three months from now.
                strSQL = "DELETE FROM sbslog WHERE sb_ultagg < " & CDataSQL(Date.Now.AddMonths(-3))
                Execute(strSQL, CLE__APP.DBTIPO.DBPRC)
            End If

            strSQL = "INSERT INTO sbslog (sb_porta, sb_idsession, sb_ultagg, " & _
                     "sb_profilo, sb_device, sb_devicename, sb_db, " & _
                     "sb_ditta, sb_user, sb_evento, sb_child, sb_actkey) " & _
                     "VALUES (" & oApp.SBS_PORTA.ToString & ", " & _
                     oApp.SBS_SESSION_ID.ToString & ", getdate(), " & _
                     CStrSQL(oApp.Profilo) & ", " & CStrSQL(oApp.SO_TYPE) & ", " & _
                     CStrSQL(IIf(IsBis(), oApp.SO_NAME, Environment.MachineName & "." & Environment.UserName).ToString) & ", " & _
                     CStrSQL(oApp.Db.Nome) & ", " & CStrSQL(oApp.Db.Ditta) & ", " & _
                     CStrSQL(oApp.User.Nome) & ", " & CStrSQL(strEvento) & ", " & _
                     CStrSQL(strPrg) & ", " & CStrSQL(oApp.ActKey.Matricola) & ")"
            Execute(strSQL, CLE__APP.DBTIPO.DBPRC)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads into ds a table named SBSLOG with the 'C' events after strDtStart. xx_tipo is BUS for
    ''' rows with port 0 and SBC for any other port.
    ''' </summary>
    Public Overridable Function GetSbsLogForStat(ByVal strDtStart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT CASE WHEN sb_porta = 0 THEN 'BUS' ELSE 'SBC' END as xx_tipo, *  " & _
                         "FROM sbslog WHERE sb_ultagg > " & CDataOraSQL(strDtStart) & " " & _
                         "AND sb_evento = 'C'"
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "SBSLOG", ds)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Adds an AZIENDE table to ds with each database's code, description and connection string.
    ''' GetDitteForStat reads these rows one at a time.
    ''' </summary>
    Public Overridable Function GetDbForStat(ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT azcodaz, azdescr, az_adoconnect FROM aziende"
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, "AZIENDE", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' For one AZIENDE row, reads that database's tabanaz through its own SqlClient connection and
    ''' adds the result to ds as DB_ followed by azcodaz. A blank connection string or a host that
    ''' does not answer ping returns True and adds nothing. Any exception is swallowed, and the
    ''' function then returns its default, False.
    ''' </summary>
    Public Overridable Function GetDitteForStat(ByRef dtrT As DataRow, ByRef ds As DataSet) As Boolean
        Dim cn As SqlConnection = New SqlConnection
        Dim da As SqlDataAdapter = New SqlDataAdapter
        Dim strSQL As String = ""
        Dim strServer As String = ""

        Try
            If NTSCStr(dtrT("az_adoconnect")).Trim = "" Then Return True

            strServer = NTSCStr(dtrT("az_adoconnect")).ToUpper
            ' The host is cut at the first ';' or '\'. For example, SRV01\INST becomes SRV01, so
            ' only the machine name is pinged.
            strServer = New SqlConnectionStringBuilder(strServer).DataSource.Trim & ";"
            Dim n As Integer = strServer.IndexOf(";")
            Dim nn As Integer = strServer.IndexOf("\")
            If nn > -1 And nn < n Then n = nn
            strServer = strServer.Substring(0, n).Replace("=", "")
            If Not My.Computer.Network.Ping(strServer) Then
                Return True
            End If

            strSQL = "SELECT codditt, tb_azrags1, tb_azrags2, tb_azpiva, " & _
                         "tb_escomp, tb_azcap, tb_codattx FROM tabanaz"
            ' The original connection string is used here, not the uppercased copy. The 2-second
            ' timeout keeps an unreachable database from stalling the loop for long.
            cn.ConnectionString = NTSCStr(dtrT("az_adoconnect")) & ";Connection Timeout=2"
            cn.Open()
            da.SelectCommand = New SqlClient.SqlCommand
            da.SelectCommand.Connection = cn
            da.SelectCommand.CommandText = strSQL
            da.Fill(ds)

            ' Fill(ds) without a table name fills the table mapped as "Table". Renaming it right
            ' away makes the next call create a new one instead of appending to this company's
            ' rows.
            ds.Tables(ds.Tables.Count - 1).TableName = "DB_" & NTSCStr(dtrT("azcodaz"))

            Return True

        Catch ex As Exception
        Finally
            da.Dispose()
            da = Nothing
            If cn.State = ConnectionState.Open Then cn.Close()
            cn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs arbitrary SQL text. When it starts with SELECT in any case, dttOut receives the rows
    ''' and nRec their count. Otherwise dttOut becomes Nothing and nRec takes the value returned by
    ''' Execute. Leading spaces are not trimmed, so " SELECT" goes through Execute.
    ''' </summary>
    Public Overridable Function SmartArtRunQuery(ByVal strSQL As String, _
                                                 ByRef dttOut As DataTable, _
                                                 ByRef nRec As Integer) As Boolean
        Try

            If Not dttOut Is Nothing Then dttOut.Clear()
            dttOut = New DataTable

            If strSQL.ToUpper.StartsWith("SELECT") Then
                dttOut = OpenRecordset(strSQL)
                nRec = dttOut.Rows.Count
            Else
                dttOut = Nothing
                nRec = Execute(strSQL)
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the ordlist proposals for one article and phase, with readable column names, ordered
    ''' by delivery date. The LEFT JOINs keep proposals whose article, phase, account or warehouse
    ''' has no description row. tabmaga is joined twice, under an alias, for the second warehouse.
    ''' </summary>
    Public Overridable Function GetPropOrd(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' ol_tipork 'o', 'h' and 'y' get their own labels, and every other value is labelled
            ' imp. trasf.
            strSQL = "SELECT CASE ol_tipork when 'o' then 'ord. forn.' when 'h' then 'ord. prod' when 'y' then 'imp. prod.' else 'imp. trasf' end as Tipo, " & _
                     " ol_codart as Articolo, ol_fase as Fase, ar_descr as [Descr. Articolo], af_descr as [Descr. Fase], " & _
                     " ol_unmis as UM, ol_colli as Colli, ol_ump as UMP, ol_quant as Qta, ol_datcons as [Data cons.], " & _
                     " ol_conto as Conto, an_descr1 as [Descr. Conto], ol_magaz as Magaz, tabmaga.tb_desmaga as [Descr. Magaz.], " & _
                     " ol_magaz2 as Magaz_2, tabmaga2.tb_desmaga as [Descr. Magaz. 2], ol_commeca as Commessa, ol_prezzo as Prezzo, " & _
                     " ol_scont1 as [Sc. 1], ol_scont2 as [Sc. 2], ol_scont3 as [Sc. 3], ol_scont4 as [Sc. 4], ol_scont5 as [Sc. 5], ol_scont6 as [Sc. 6] " & _
                     " FROM ordlist LEFT JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart " & _
                     " LEFT JOIN artfasi ON ordlist.codditt = artfasi.codditt AND ordlist.ol_codart = artfasi.af_codart AND ordlist.ol_fase = artfasi.af_fase " & _
                     " LEFT JOIN anagra ON ordlist.codditt = anagra.codditt AND ordlist.ol_conto = anagra.an_conto" & _
                     " LEFT JOIN tabmaga ON ordlist.codditt = tabmaga.codditt AND ordlist.ol_magaz = tabmaga.tb_codmaga" & _
                     " LEFT JOIN tabmaga as tabmaga2 ON ordlist.codditt = tabmaga2.codditt AND ordlist.ol_magaz2 = tabmaga2.tb_codmaga" & _
                     " WHERE ordlist.codditt = " & CStrSQL(strDitta) & _
                     " AND ol_codart = " & CStrSQL(strCodart) & _
                     " AND ol_fase = " & nFase & _
                     " ORDER BY ol_datcons"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per warehouse of the article phase: stock, an overdue total, then stock plus
    ''' the net order movement within 3, 7, 14, 21, 28 and 365 days. Each row's movement counts
    ''' mo_quant times ko_ordin when ko_ordin is nonzero, otherwise times -ko_impeg. For example,
    ''' stock 10, an order of 5 with ko_ordin 1 due in 2 days and a commitment of 3 with ko_impeg 1
    ''' due in 10 days give 15 at 3 and 7 days, and 12 at 14 days.
    ''' </summary>
    Public Overridable Function GetDisponFutura(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strDispon As String = ""

        Try

            ' § is a placeholder for the number of days. It appears both in the dateadd window and
            ' in the column alias, so the 7-day copy is named Dispon 7 gg.
            strDispon = "(SELECT round(isnull(sum (mo_quant * case when ko_ordin <> 0 then ko_ordin " & _
                        "else ko_impeg * -1 end), 0), 3) " & _
                        "FROM keyord " & _
                        "inner join movord on keyord.codditt = movord.codditt " & _
                        "AND keyord.ko_tipork = movord.mo_tipork AND keyord.ko_anno = movord.mo_anno " & _
                        "AND keyord.ko_serie = movord.mo_serie AND keyord.ko_numord = movord.mo_numord " & _
                        "AND keyord.ko_riga = movord.mo_riga " & _
                        "WHERE keyord.codditt = artpro.codditt " & _
                        "AND keyord.ko_codart = artpro.ap_codart " & _
                        "AND keyord.ko_fase = artpro.ap_fase " & _
                        "AND keyord.ko_magaz = artpro.ap_magaz " & _
                        "and ko_datcons >= getdate() " & _
                        "AND ko_datcons < dateadd(day, §, getdate()) " & _
                        "AND (keyord.ko_ordin <> 0 OR keyord.ko_impeg <> 0)) as [Dispon § gg]"

            ' The overdue column turns >= getdate() into < getdate() and sets § to 0, so it covers
            ' deliveries already past. The alias has to be replaced before §, or the alias text
            ' would no longer match. This column is not added to stock.
            strSQL = "SELECT ap_magaz as [Magaz.], tb_desmaga as [Descr. magaz.], round(ap_esist, 3) as Esistenza, " & _
                     strDispon.Replace("ko_datcons >= getdate()", "ko_datcons < getdate()").Replace(" as [Dispon § gg]", " as Scaduto").Replace("§", "0") & ", " & _
                     " round(ap_esist, 3) + " & strDispon.Replace("§", "3") & ", " & _
                     " round(ap_esist, 3) + " & strDispon.Replace("§", "7") & ", " & _
                     " round(ap_esist, 3) + " & strDispon.Replace("§", "14") & ", " & _
                     " round(ap_esist, 3) + " & strDispon.Replace("§", "21") & ", " & _
                     " round(ap_esist, 3) + " & strDispon.Replace("§", "28") & ", " & _
                     " round(ap_esist, 3) + " & strDispon.Replace("§", "365") & " " & _
                     " FROM artpro INNER JOIN tabmaga ON artpro.codditt = tabmaga.codditt " & _
                     "AND artpro.ap_magaz = tabmaga.tb_codmaga WHERE artpro.codditt = " & CStrSQL(strDitta) & _
                     " AND ap_codart = " & CStrSQL(strCodart) & _
                     " AND ap_fase = " & nFase

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stores strPosition in cn_gpscoord for the conness rows of the given PC name. Errors are
    ''' swallowed, and the function then returns its default, False.
    ''' </summary>
    Public Overridable Function IS_UpdateGpsPosition(ByVal strPcName As String, ByVal strPosition As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE conness SET cn_gpscoord = " & CStrSQL(strPosition) & _
                         " WHERE cn_pc = " & CStrSQL(strPcName)
            Execute(strSQL, CLE__APP.DBTIPO.DBPRC)
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' True when REGPROP has at least one OPZIONI property whose name starts with CHILD or ZOOM. In
    ''' LIKE, '_' matches any single character, so 'CHILD_%' needs at least one character after
    ''' CHILD.
    ''' </summary>
    Public Overridable Function VerificaOpzioniPersInterfaccia() As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 * FROM REGPROP " & _
                        " WHERE rp_liv1 = 'OPZIONI' " & _
                        "   AND (rp_nomprop LIKE 'CHILD_%' " & _
                        "     OR rp_nomprop LIKE 'ZOOM%')"
            Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC).Rows.Count > 0

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

#End Region

End Class
