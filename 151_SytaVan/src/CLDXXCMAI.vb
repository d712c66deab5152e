''' <summary>
''' Reads and writes the database side of a mail client: accounts (emailconf), folder trees
''' (emaildir), folder sharing between operators (emaildac), messages with their recipients and
''' attachments (emails, emaildes, emailall), plus some operator and agenda data. Every method
''' builds its SQL as a string and runs it through the inherited OpenRecordset or Execute. The list
''' loaders append extra conditions through CreaFiltro and CreaFiltroDoc, and store their WHERE
''' clauses in strLastWhere and strLastWhereNoCartelle so that a later LeggiTestoEmail call searches
''' the same list. Most loaders first give a custom class the chance to answer through
''' CheckInvokeCustomFunction. Changes that touch several tables run inside one transaction opened
''' with ApriDB and ApriTrans.
''' </summary>
Public Class CLDXXCMAI
    Inherits CLD__BASE

    '=================================================================================
    '         DICHIARAZIONI VARIABILI PUBBLICHE
    '=================================================================================

    Public strLastWhere As String = "", strLastWhereNoCartelle As String = ""

    '=================================================================================
    '   LECTURE PER EMAIL
    '=================================================================================
    Public Overridable Function CercaIndirizzo(ByVal strDitta As String, ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            ' Returns in dttOut the address and IMAP flag of every account configured for strUser.
            ' A row whose server name is NULL counts as empty through ISNULL, so it is left out.
            strMySQL = "SELECT em_email, em_useimap FROM emailconf " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(strUser) & _
                "   AND ISNULL(em_nomeserv, '') <> ''"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            ' GestError receives the exception, this instance, the SQL built so far and
            ' oApp.InfoError, and its result is wrapped in a new NTSException. Because strMySQL is
            ' declared before the Try, the statement that failed travels with the error. Most
            ' methods below close the same way.
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Fills one DataSet with two tables. EMAILDIR holds the folders of strUser's own accounts.
    ''' EMAILDAC holds the folders that other accounts share with strUser through emaildac. Only
    ''' strUser filters the rows.
    ''' </summary>
    Public Overridable Function CercaCartelle(ByVal strDitta As String, ByVal strUser As String, ByRef dsOut As DataSet) As Boolean
        Dim strMySQL As String = ""
        Try
            '*** FILTRO SULLE CARTELLE A CUI HO ACCESSO CON SEGNALAZIONE
            strMySQL = "SELECT DISTINCT ISNULL(organig.codditt, '') AS codditt, ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_tipo, '' AS xx_Alias" & _
                " FROM emaildir " & _
                " INNER JOIN emailconf ON ed_mailserver = em_email " & _
                " LEFT JOIN organig ON em_user = og_coperat AND em_email = og_email " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(strUser) & _
                " AND ed_mailserver <> ''  AND emaildir.codditt <> ''" '*** PER NON SEGNALARE TUTTE LE CARTELLE DI ALTRI AMBIENTI
            ' The LEFT JOIN to organig gives a company code only when an organig row links this
            ' user to this address; otherwise ISNULL turns it into ''. xx_Alias comes back as an
            ' empty column that the caller can fill.
            dsOut = OpenRecordset(strMySQL, , "EMAILDIR", Nothing)

            ' xx_ordin ranks shared folders by kind. A match on the level-1 name or on ed_tipo
            ' counts, so ed_tipo 'U' gives 2, a level-1 name of 'Bozze' gives 4, and any other
            ' folder gives 6. The join accepts eda_cartella in the stored form, or with '/' or '.'
            ' replaced by '\', so ed_cartella 'INBOX.Clienti' matches eda_cartella
            ' 'INBOX\Clienti'.
            strMySQL = "SELECT DISTINCT emaildac.*, ed_liv1, ed_liv2, ed_liv3, ed_tipo, 'N' AS xx_agg, " & _
                " CASE WHEN ed_liv1 = 'Posta in arrivo' OR ed_tipo = 'A' THEN 1 ELSE " & _
                "   CASE WHEN ed_liv1 = 'Posta in uscita' OR ed_tipo = 'U' THEN 2 ELSE " & _
                "     CASE WHEN ed_liv1 = 'Posta inviata' OR ed_tipo = 'I' THEN 3 ELSE " & _
                "       CASE WHEN ed_liv1 = 'Bozze' OR ed_tipo = 'B' THEN 4 ELSE " & _
                "         CASE WHEN ed_liv1 = 'Cestino' OR ed_tipo = 'C' THEN 5 ELSE 6 END " & _
                "       END " & _
                "     END " & _
                "   END " & _
                " END AS xx_ordin" & _
                " FROM emaildac" & _
                " INNER JOIN emaildir ON eda_mailserver = ed_mailserver " & _
                "                    AND eda_cartella IN (ed_cartella, " & _
                "                                        REPLACE(ed_cartella, '/', '\')," & _
                "                                        REPLACE(ed_cartella, '.', '\'))" & _
                "WHERE eda_operat = " & CLN__STD.CStrSQL(strUser)
            ' The rows are sorted by company and level names, not by xx_ordin, so a caller that
            ' wants the inbox-first order has to sort on xx_ordin itself.
            strMySQL = strMySQL & " ORDER BY emaildac.codditt, ed_liv1, ed_liv2, ed_liv3"
            ' Passing dsOut adds the EMAILDAC table to the DataSet that the first query created,
            ' so the two statements must run in this order.
            OpenRecordset(strMySQL, , "EMAILDAC", dsOut)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Returns the folders under a node of an account's tree. For example, strLiv1 'Posta in
    ''' arrivo' with empty strLiv2 returns every row that has a level-2 name below it. Adding
    ''' strLiv2 'Clienti' with empty strLiv3 returns the level-3 folders under 'Clienti'.
    ''' </summary>
    Public Overridable Function CercaSottocartelle(ByVal strMail As String, ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String) As DataTable
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT DISTINCT ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_tipo " & _
                " FROM emaildir " & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strMail) & _
                "   AND ed_liv1 = " & CLN__STD.CStrSQL(strLiv1)
            ' An empty level means "any child at this depth": IS NOT NULL keeps the rows that go
            ' one level deeper than the last given name. strLiv3 is only read when strLiv2 is
            ' given.
            If strLiv2 = "" Then
                strMySQL = strMySQL & " AND ed_liv2 IS NOT NULL"
            Else
                strMySQL = strMySQL & " AND ed_liv2 = " & CLN__STD.CStrSQL(strLiv2)
                If strLiv3 = "" Then
                    strMySQL = strMySQL & " AND ed_liv3 IS NOT NULL"
                Else
                    strMySQL = strMySQL & " AND ed_liv3 = " & CLN__STD.CStrSQL(strLiv3)
                End If
            End If
            Return OpenRecordset(strMySQL)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Short overload: it passes 0 as lCampagna, so the campaign filter in CreaFiltroDoc then only
    ''' applies to rows whose campaign code is not 0 when strTipoRk is '='.
    ''' </summary>
    Public Overridable Function CaricaEmail(ByVal strDitta As String, ByVal strEmail As String, _
                ByVal strCartella As String, ByVal strFiltroEmail As String, _
                ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
                ByVal bNoCartelle As Boolean, ByVal strTipoRk As String, _
                ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
                ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
                ByVal lChiam As Integer, ByVal lConto As Integer, ByVal lUltimiMesi As Integer, ByRef dsOut As DataSet) As Boolean
        Try

            Return CaricaEmail(strDitta, strEmail, strCartella, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                bNoCartelle, strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, _
                lChiam, lConto, lUltimiMesi, dsOut, 0)

        Catch Err As Exception
            ' This catch hands the error to GestError with the error log file and True, and does
            ' not rethrow. The Function then ends without a Return, so the caller gets False.
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    'carica le email di una cartella (lettura classica)
    Public Overridable Function CaricaEmail(ByVal strDitta As String, ByVal strEmail As String, _
                ByVal strCartella As String, ByVal strFiltroEmail As String, _
                ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
                ByVal bNoCartelle As Boolean, ByVal strTipoRk As String, _
                ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
                ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
                ByVal lChiam As Integer, ByVal lConto As Integer, ByVal lUltimiMesi As Integer, ByRef dsOut As DataSet, ByVal lCampagna As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            ' The array mirrors the parameter list in order, so a custom implementation sees the
            ' same arguments. Index 20 is dsOut.
            Dim args As New ArrayList(New Object() {strDitta, strEmail, strCartella, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                bNoCartelle, strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, lUltimiMesi, _
                dsOut, lCampagna})
            Dim objResult As Object = Nothing
            ' When a custom class handles the call, its answer replaces the standard query. dsOut
            ' is read back from args(20) because the ByRef parameter can only come back through
            ' the list, and objResult becomes the return value.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                dsOut = CType(args(20), DataSet)
                Return CBool(objResult)
            End If

            '*** COSTRUZIONE QUERY DI RICERCA
            strLastWhere = "WHERE em_mailserver = " & CLN__STD.CStrSQL(strEmail)

            ' strLastWhere is a public field: what is built here outlives the call, and
            ' LeggiTestoEmail later reuses it. lUltimiMesi 9999 means no date limit. Any other
            ' value keeps messages sent after the current time minus that many months, so 6 keeps
            ' about the last half year and 0 keeps only messages dated after now.
            If lUltimiMesi <> 9999 Then strLastWhere = strLastWhere & " AND em_dtorsent > " & _
                CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))
            ' With bNoCartelle the folder condition is dropped, so every folder of the account is
            ' listed and strCartella is ignored.
            If Not bNoCartelle Then strLastWhere = strLastWhere & " AND em_cartella = " & CLN__STD.CStrSQL(strCartella)
            ' An empty strDitta leaves the company open, so messages of all companies on that
            ' account come back.
            If strDitta <> "" Then strLastWhere = strLastWhere & " AND emails.codditt = " & _
                CLN__STD.CStrSQL(strDitta)
            ' Both helpers append " AND ..." fragments to strLastWhere by reference. They must run
            ' after the base WHERE exists, because every fragment they add starts with AND.
            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strLastWhere)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, _
                strLastWhere, lCampagna)

            ' xx_a packs the first non-'B' recipient as "address|name", with recipient type taken
            ' in descending order; the loop below splits it apart. xx_nomedest and xx_dest are
            ' placeholders filled by that loop. xx_all is 'S' when at least one attachment with a
            ' NULL ema_cid exists.
            strMySQL = "SELECT emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                " ISNULL(em_nomemitt, em_mitt) AS em_nomemitt, " & _
                "'N' AS eda_readonly, " & _
                " (SELECT TOP 1 emd_dest + '|' + isnull(emd_nomedest, '')" & _
                "            FROM emaildes" & _
                "            WHERE emails.codditt = emaildes.codditt AND emaildes.emd_id = emails.em_id " & _
                " AND emd_tipodes <> 'B'" & _
                "            ORDER BY emd_tipodes DESC) AS xx_a, " & _
                " ' ' as  xx_nomedest, '' as xx_dest, " & _
                " CASE WHEN count(ema_id) > 0 THEN 'S' ELSE 'N' END as xx_all, 'N' AS xx_sel " & _
                " FROM emails " & _
                " LEFT JOIN emailall ON emails.codditt = emailall.codditt AND emails.em_id = emailall.ema_id AND emailall.ema_cid is null "
            ' The FROM clause ends with the emailall join, so the stored WHERE text goes straight
            ' after it.
            strMySQL = strMySQL & strLastWhere
            ' GROUP BY is needed because count(ema_id) is an aggregate over the emailall LEFT
            ' JOIN, which yields one row per attachment. Every plain column of the SELECT must
            ' appear here, so a column added to the SELECT must also be added here and in the
            ' UNION branch below.
            strMySQL = strMySQL & " GROUP BY emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                " ISNULL(em_nomemitt, em_mitt)"

            ' The second branch adds messages from folders of other accounts that strOperat can
            ' open through emaildac. UNION ALL keeps duplicates, so a message that qualifies
            ' through both branches appears twice.
            If bNoCartelle Then
                strMySQL = strMySQL & " UNION ALL SELECT " & _
                " emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                " ISNULL(em_nomemitt, em_mitt) AS em_nomemitt, " & _
                "'N' AS eda_readonly, " & _
                " (SELECT TOP 1 emd_dest + '|' + isnull(emd_nomedest, '')" & _
                "            FROM emaildes" & _
                "            WHERE emails.codditt = emaildes.codditt AND emaildes.emd_id = emails.em_id " & _
                " AND emd_tipodes <> 'B'" & _
                "            ORDER BY emd_tipodes DESC) AS xx_a, " & _
                " ' ' as  xx_nomedest, '' as xx_dest, " & _
                " CASE WHEN count(ema_id) > 0 THEN 'S' ELSE 'N' END as xx_all, 'N' AS xx_sel " & _
                " FROM emails " & _
                " LEFT JOIN emailall ON emails.codditt = emailall.codditt AND emails.em_id = emailall.ema_id AND emailall.ema_cid is null " & _
                " INNER JOIN emaildac ON emails.codditt = emaildac.codditt AND " & _
                                        " em_mailserver = eda_mailserver AND em_cartella = eda_cartella "

                ' The shared branch gets its own WHERE, keyed on the operator instead of the
                ' account, and kept in strLastWhereNoCartelle for LeggiTestoEmail.
                strLastWhereNoCartelle = " WHERE eda_operat = " & CLN__STD.CStrSQL(strOperat)

                If lUltimiMesi <> 9999 Then strLastWhereNoCartelle = strLastWhereNoCartelle & " AND em_dtorsent > " & _
                    CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))
                If strDitta <> "" Then strLastWhereNoCartelle = strLastWhereNoCartelle & " AND emails.codditt = " & _
                    CLN__STD.CStrSQL(strDitta)
                ' The text and document filters are applied a second time because a UNION branch
                ' does not inherit the first branch's WHERE.
                CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strLastWhereNoCartelle)
                CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, _
                    strLastWhereNoCartelle, lCampagna)

                strMySQL = strMySQL & strLastWhereNoCartelle
                strMySQL = strMySQL & " GROUP BY emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                    "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                    "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                    "em_serie, em_numord, em_vers, " & _
                    "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                    "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                    "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                    " ISNULL(em_nomemitt, em_mitt)"
            Else
                ' Clearing the field stops LeggiTestoEmail from adding a shared-folder branch that
                ' belongs to an earlier call.
                strLastWhereNoCartelle = ""
            End If

            ' In a UNION, this ORDER BY sorts the combined rows, newest first.
            strMySQL = strMySQL & " ORDER BY em_dtorsent DESC"

            dsOut = OpenRecordset(strMySQL, , "EMAILS", Nothing)

            Dim lR As Integer, strTmp() As String
            ' The recipient columns are filled client-side. With xx_a "A|Sales", xx_dest becomes
            ' "A" and xx_nomedest becomes "Sales". With "A|", the name part is empty, so
            ' xx_nomedest falls back to "A".
            For lR = 0 To dsOut.Tables("EMAILS").Rows.Count - 1
                With dsOut.Tables("EMAILS").Rows.Item(lR)
                    ' Splitting on the Char '|' gives at least one element, so strTmp(0) is always
                    ' present. Length is checked before reading the name part.
                    strTmp = CLN__STD.NTSCStr(.Item("xx_a")).Split(CType("|", Char))
                    .Item("xx_dest") = strTmp(0).Trim
                    If strTmp.Length > 1 Then .Item("xx_nomedest") = strTmp(1).Trim
                    If CLN__STD.NTSCStr(.Item("xx_nomedest")) = "" Then .Item("xx_nomedest") = CLN__STD.NTSCStr(.Item("xx_dest"))
                End With
            Next

            ' The helper column is removed once it has been unpacked. AcceptChanges clears the row
            ' states set by the loop, so the edited rows do not look modified to later code that
            ' checks for changes.
            dsOut.Tables("EMAILS").Columns.Remove("xx_a")
            dsOut.Tables("EMAILS").AcceptChanges()

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    'carica tutte le email della cartella selezionata (lettura da percorso)
    Public Overridable Function CaricaEmailDaPercorso(ByVal strDitta As String, ByVal strPath As String, _
                ByVal strEmail As String, ByVal strFiltroEmail As String, _
                ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
                ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
                 ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
                 ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, ByVal lUltimiMesi As Integer, ByRef dsOut As DataSet) As Boolean
        Try

            ' Short overload that forwards with lCampagna 0.
            Return CaricaEmailDaPercorso(strDitta, strPath, strEmail, strFiltroEmail, strTipoFiltro, strCod, _
                strOperat, strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, _
                lConto, bNoCartelle, lUltimiMesi, dsOut, 0)

        Catch Err As Exception
            ' Unlike the short CaricaEmail, this wrapper rethrows, so an error in the main
            ' overload reaches the caller.
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    'carica tutte le email della cartella selezionata (lettura da percorso)
    Public Overridable Function CaricaEmailDaPercorso(ByVal strDitta As String, ByVal strPath As String, _
                ByVal strEmail As String, ByVal strFiltroEmail As String, _
                ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
                ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
                ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
                ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, ByVal lUltimiMesi As Integer, ByRef dsOut As DataSet, ByVal lCampagna As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            ' Same hook as in CaricaEmail. Here too the list mirrors the parameters and index 20
            ' is dsOut.
            Dim args As New ArrayList(New Object() {strDitta, strPath, strEmail, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, lUltimiMesi, _
                dsOut, lCampagna})
            Dim objResult As Object = Nothing
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                dsOut = CType(args(20), DataSet)
                Return CBool(objResult)
            End If

            '*** SE NELLA CARTELLA SELEZIONATA SI E' PIU' DI UNO MOSTRO UNA COLONNA CON LA DESCRIZIONE SINTETICA
            '*** DEL DESTINATARIO
            strMySQL = "SELECT DISTINCT * FROM ("

            ' This query computes the recipient columns in SQL instead of in a loop. It takes the
            ' first non-'B' recipient's name, or its address when the name is NULL, and appends ',
            ' ... ' when more than one such recipient exists. With three recipients, xx_nomedest
            ' reads "name, ... ". The attachment flag uses a correlated count, so no GROUP BY is
            ' needed.
            strMySQL = strMySQL & "SELECT emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                "(ISNULL(em_nomemitt, em_mitt)) AS em_nomemitt, " & _
                "'N' AS eda_readonly, " & _
                " (ISNULL((SELECT TOP 1 emd_nomedest FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                            " AND emd_tipodes <> 'B')," & _
                "       (SELECT TOP 1 emd_dest FROM emaildes " & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                " AND emd_tipodes <> 'B'))) + " & _
                " CASE WHEN (SELECT count(emd_id) FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt AND emd_tipodes <> 'B') > 1 THEN " & _
                    " ', ... ' ELSE '' END AS xx_nomedest, " & _
                " (SELECT TOP 1 emd_dest FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                " AND emd_tipodes <> 'B') + CASE WHEN (SELECT count(emd_id) FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt AND emd_tipodes <> 'B') > 1 THEN " & _
                    " ', ... ' ELSE '' END AS xx_dest, " & _
                "CASE WHEN (SELECT count(ema_id) FROM emailall" & _
                "        WHERE ema_id = em_id AND ema_cid IS NULL) > 0" & _
                " THEN 'S'" & _
                " ELSE 'N'" & _
                " END AS xx_all, 'N' AS xx_sel" & _
                " FROM emails "

            ' strLastWhere is rebuilt from scratch and stored for LeggiTestoEmail. Here it starts
            ' with a space, which the concatenation there tolerates.
            strLastWhere = " WHERE em_mailserver = " & CLN__STD.CStrSQL(strEmail)

            If lUltimiMesi <> 9999 Then strLastWhere = strLastWhere & " AND em_dtorsent > " & _
                CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))

            ' strPath is the stored em_cartella value to match. It is skipped when bNoCartelle
            ' lists the whole account.
            If Not bNoCartelle Then strLastWhere = strLastWhere & " AND em_cartella = " & CLN__STD.CStrSQL(strPath)

            If strDitta <> "" Then strLastWhere = strLastWhere & " AND emails.codditt = " & CLN__STD.CStrSQL(strDitta)

            ' The filters are appended after the base conditions, as in CaricaEmail, because each
            ' fragment begins with AND.
            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strLastWhere)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strLastWhere, lCampagna)

            ' The inner SELECT ends at FROM emails, so the WHERE text follows directly.
            strMySQL = strMySQL & strLastWhere

            ' The shared-folder branch repeats the full column list. Both branches must keep the
            ' same columns in the same order, or the UNION fails.
            If bNoCartelle Then
                strMySQL = strMySQL & " UNION ALL SELECT " & _
                "emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                "(ISNULL(em_nomemitt, em_mitt)) AS em_nomemitt, " & _
                "'N' AS eda_readonly, " & _
                " (ISNULL((SELECT TOP 1 emd_nomedest FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                            " AND emd_tipodes <> 'B')," & _
                "       (SELECT TOP 1 emd_dest FROM emaildes " & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                " AND emd_tipodes <> 'B'))) + " & _
                " CASE WHEN (SELECT count(emd_id) FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt AND emd_tipodes <> 'B') > 1 THEN " & _
                    " ', ... ' ELSE '' END AS xx_nomedest, " & _
                " (SELECT TOP 1 emd_dest FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                " AND emd_tipodes <> 'B') + CASE WHEN (SELECT count(emd_id) FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt AND emd_tipodes <> 'B') > 1 THEN " & _
                    " ', ... ' ELSE '' END AS xx_dest, " & _
                "CASE WHEN (SELECT count(ema_id) FROM emailall" & _
                "        WHERE ema_id = em_id AND ema_cid IS NULL) > 0" & _
                " THEN 'S'" & _
                " ELSE 'N'" & _
                " END AS xx_all, 'N' AS xx_sel" & _
                " FROM emails " & _
                " INNER JOIN emaildac ON emails.codditt = emaildac.codditt AND " & _
                                        " em_mailserver = eda_mailserver AND em_cartella = eda_cartella "

                ' Shared rows are selected by operator through the emaildac join and stored for
                ' LeggiTestoEmail.
                strLastWhereNoCartelle = " WHERE eda_operat = " & CLN__STD.CStrSQL(strOperat)
                If lUltimiMesi <> 9999 Then strLastWhereNoCartelle = strLastWhereNoCartelle & " AND em_dtorsent > " & _
                    CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))
                If strDitta <> "" Then strLastWhereNoCartelle = strLastWhereNoCartelle & " AND emails.codditt = " & _
                    CLN__STD.CStrSQL(strDitta)
                CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strLastWhereNoCartelle)
                CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strLastWhereNoCartelle, lCampagna)

                ' This branch is still inside the derived table, which is closed further down.
                strMySQL = strMySQL & strLastWhereNoCartelle
            Else
                ' Cleared so LeggiTestoEmail does not add a stale shared branch.
                strLastWhereNoCartelle = ""
            End If

            ' Wrapping both branches in SELECT DISTINCT * FROM (...) AS tmp merges a message
            ' returned by both branches into one row. The ORDER BY then sorts the merged set,
            ' newest first.
            strMySQL = strMySQL & ") AS tmp ORDER BY em_dtorsent DESC"
            ' The rows come back ready for use; there is no xx_a unpacking here.
            dsOut = OpenRecordset(strMySQL, , "EMAILS", Nothing)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    'carica tutte le email della cartella selezionata (lettura da cerca)
    Public Overridable Function CaricaEmailDaCerca(ByRef dttCart As DataTable, ByVal strFiltroEmail As String, _
                ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
                ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
                 ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
                 ByVal lChiam As Integer, ByVal lConto As Integer, ByVal lUltimiMesi As Integer, ByRef dsOut As DataSet) As Boolean
        Try

            ' Short overload that forwards with lCampagna 0.
            Return CaricaEmailDaCerca(dttCart, strFiltroEmail, strTipoFiltro, strCod, strOperat, strTipoRk, lAnno, strSerie, _
                 lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, lUltimiMesi, dsOut, 0)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    'carica tutte le email della cartella selezionata (lettura da cerca)
    Public Overridable Function CaricaEmailDaCerca(ByRef dttCart As DataTable, ByVal strFiltroEmail As String, _
                ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
                ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
                 ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
                 ByVal lChiam As Integer, ByVal lConto As Integer, ByVal lUltimiMesi As Integer, ByRef dsOut As DataSet, ByVal lCampagna As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            Dim lR As Integer
            Dim strDB As String, strTmp() As String
            ' Index 0 of args is dttCart and index 17 is dsOut; both are copied back when a custom
            ' class handles the call.
            Dim args As New ArrayList(New Object() {dttCart, strFiltroEmail, strTipoFiltro, strCod, strOperat, strTipoRk, _
                lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, lUltimiMesi, dsOut, lCampagna})
            Dim objResult As Object = Nothing
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                dttCart = CType(args(0), DataTable)
                dsOut = CType(args(17), DataSet)
                Return CBool(objResult)
            End If

            '*** COSTRUZIONE QUERY DI RICERCA
            strLastWhere = ""
            ' Each row of dttCart, read through its "email" and "cartella" columns, becomes one
            ' account-and-folder pair, and the pairs are joined with OR. Two rows give WHERE
            ' ((em_mailserver = X AND em_cartella = F1) OR (em_mailserver = Y AND em_cartella =
            ' F2)).
            If dttCart.Rows.Count > 0 Then
                For lR = 0 To dttCart.Rows.Count - 1
                    With dttCart.Rows.Item(lR)
                        If lR = 0 Then
                            strLastWhere = "WHERE ((em_mailserver = " & CLN__STD.CStrSQL(.Item("email")) & _
                                " AND em_cartella = " & CLN__STD.CStrSQL(.Item("cartella")) & ")"
                        Else
                            strLastWhere = strLastWhere & " OR (em_mailserver = " & CLN__STD.CStrSQL(.Item("email")) & _
                                " AND em_cartella = " & CLN__STD.CStrSQL(.Item("cartella")) & ")"
                        End If
                    End With
                Next
                ' The closing parenthesis groups all the OR pairs, so the AND conditions appended
                ' later apply to every pair.
                strLastWhere = strLastWhere & ")"
            Else
                ' With no folders given, the search covers every account of the current user and
                ' every folder shared with them. When the CondividiSottocartelle option is not
                ' "0", "+ '%'" turns the LIKE into a prefix match. Then a share on 'Posta in
                ' arrivo' also covers 'Posta in arrivo\Clienti'.
                strDB = ""
                If GetSettingBus("BSXXCMAI", "OPZIONI", ".", "CondividiSottocartelle", "0", " ", "0") <> "0" Then strDB = "+ '%'"
                ' The user comes from oApp.User.Nome, not from strOperat. Like a plain equality
                ' test, LIKE eda_cartella without the suffix still treats % or _ inside a stored
                ' folder name as wildcards.
                strLastWhere = "WHERE (em_mailserver IN (SELECT em_email FROM emailconf WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & ")" & _
                    "       OR EXISTS (SELECT eda_mailserver FROM emaildac	             			" & _
                    "WHERE eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                    "                    AND eda_mailserver = em_mailserver             			  AND em_cartella LIKE eda_cartella" & strDB & "))"
            End If

            ' The date limit applies to both the explicit folder list and the all-accounts case.
            If lUltimiMesi <> 9999 Then strLastWhere = strLastWhere & " AND em_dtorsent > " & _
                CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))

            ' This method only sets strLastWhere. strLastWhereNoCartelle keeps whatever the last
            ' CaricaEmail or CaricaEmailDaPercorso left there, and LeggiTestoEmail will add that
            ' shared branch too.
            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strLastWhere)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strLastWhere, lCampagna)

            ' Unlike CaricaEmail, this query also joins emaildes, so one message has one row per
            ' recipient and attachment. The GROUP BY collapses them. xx_all only tests count > 0,
            ' so the extra rows do not change it.
            strMySQL = "SELECT emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                " ISNULL(em_nomemitt, em_mitt) AS em_nomemitt, " & _
                "'N' AS eda_readonly, " & _
                 " (SELECT TOP 1 emd_dest + '|' + isnull(emd_nomedest, '')" & _
                "            FROM emaildes" & _
                "            WHERE emails.codditt = emaildes.codditt AND emaildes.emd_id = emails.em_id " & _
                " AND emd_tipodes <> 'B'" & _
                "            ORDER BY emd_tipodes DESC) AS xx_a, " & _
                " ' ' as  xx_nomedest, '' as xx_dest, " & _
                " CASE WHEN count(ema_id) > 0 THEN 'S' ELSE 'N' END as xx_all, 'N' AS xx_sel" & _
                " FROM emails" & _
                " LEFT JOIN emaildes ON emails.codditt = emaildes.codditt AND emaildes.emd_id = emails.em_id " & _
                " AND emd_tipodes <> 'B' " & _
                " LEFT JOIN emailall ON emails.codditt = emailall.codditt AND emails.em_id = emailall.ema_id AND emailall.ema_cid is null "

            ' The WHERE text follows the last join directly.
            strMySQL = strMySQL & strLastWhere

            ' The grouping list must match the plain columns of the SELECT, as in CaricaEmail.
            strMySQL = strMySQL & " GROUP BY emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                " ISNULL(em_nomemitt, em_mitt)"

            ' There is no ORDER BY here, so the row order is whatever the database returns.
            dsOut = OpenRecordset(strMySQL, , "EMAILS", Nothing)

            ' Same unpacking of "address|name" as in CaricaEmail, with the address used when the
            ' name is empty.
            For lR = 0 To dsOut.Tables("EMAILS").Rows.Count - 1
                With dsOut.Tables("EMAILS").Rows.Item(lR)
                    strTmp = CLN__STD.NTSCStr(.Item("xx_a")).Split(CType("|", Char))
                    .Item("xx_dest") = strTmp(0).Trim
                    If strTmp.Length > 1 Then .Item("xx_nomedest") = strTmp(1).Trim
                    If CLN__STD.NTSCStr(.Item("xx_nomedest")) = "" Then .Item("xx_nomedest") = CLN__STD.NTSCStr(.Item("xx_dest"))
                End With
            Next

            ' The helper column is dropped and the row states are reset after filling the
            ' recipient columns.
            dsOut.Tables("EMAILS").Columns.Remove("xx_a")
            dsOut.Tables("EMAILS").AcceptChanges()

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    Public Overridable Function ContaEmailDaLeggere(ByVal strDitta As String, ByVal strPath As String, _
            ByVal strEmail As String, ByVal strFiltroEmail As String, _
            ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
            ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
             ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
             ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, ByRef dttOut As DataTable) As Boolean
        Try

            ' Short overload that forwards with lCampagna 0.
            Return ContaEmailDaLeggere(strDitta, strPath, strEmail, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, dttOut, 0)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Counts the unread messages (em_letta 'N') of one folder, or of the whole account when
    ''' bNoCartelle is set. This count has no date limit. With bNoCartelle, dttOut has two rows, own
    ''' account and shared folders, and the caller must add their xx_count values.
    ''' </summary>
    Public Overridable Function ContaEmailDaLeggere(ByVal strDitta As String, ByVal strPath As String, _
            ByVal strEmail As String, ByVal strFiltroEmail As String, _
            ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
            ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
             ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
             ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, ByRef dttOut As DataTable, ByVal lCampagna As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            Dim args As New ArrayList(New Object() {strDitta, strPath, strEmail, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, dttOut, lCampagna})
            Dim objResult As Object = Nothing
            ' On a custom answer, dttOut comes back from args(19).
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                dttOut = CType(args(19), DataTable)
                Return CBool(objResult)
            End If

            ' The count query is built directly in strMySQL. The filters below are appended to the
            ' same string, so they end up in this first SELECT's WHERE.
            strMySQL = "SELECT count(em_id) AS xx_count FROM emails " & _
                " WHERE em_mailserver = " & CLN__STD.CStrSQL(strEmail) & " AND em_letta = 'N'"
            ' strPath is compared with em_cartella; this is skipped when the whole account is
            ' counted.
            If Not bNoCartelle Then strMySQL = strMySQL & " AND em_cartella = " & CLN__STD.CStrSQL(strPath)
            If strDitta <> "" Then strMySQL = strMySQL & " AND emails.codditt = " & CLN__STD.CStrSQL(strDitta)
            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strMySQL)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strMySQL, lCampagna)

            ' The shared branch needs its own company and filter conditions, because UNION ALL
            ' branches do not share a WHERE. It returns a second count row even when it is zero.
            If bNoCartelle Then
                strMySQL = strMySQL & " UNION ALL SELECT COUNT(em_id) as xx_count FROM emails " & _
                " INNER JOIN emaildac ON emails.codditt = emaildac.codditt AND " & _
                " em_mailserver = eda_mailserver AND em_cartella = eda_cartella " & _
                 " WHERE eda_operat = " & CLN__STD.CStrSQL(strOperat) & " AND em_letta = 'N'"
                If strDitta <> "" Then strMySQL = strMySQL & " AND emails.codditt = " & CLN__STD.CStrSQL(strDitta)
                CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strMySQL)
                CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strMySQL, lCampagna)
            End If

            ' Each SELECT returns exactly one row, because COUNT without GROUP BY always yields
            ' one.
            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    Public Overridable Function ContaTutteEmailDaLeggere(ByVal strFiltroEmail As String, _
            ByVal strTipoFiltro As String, ByVal strCod As String, _
            ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
             ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
             ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, ByRef dttOut As DataTable) As Boolean
        Try

            ' Short overload that forwards with lCampagna 0.
            Return ContaTutteEmailDaLeggere(strFiltroEmail, strTipoFiltro, strCod, _
                strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, dttOut, 0)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns unread counts grouped by company, folder and account for the current user, in two
    ''' blocks. The first block covers the user's own accounts through emailconf. The second covers
    ''' folders shared through emaildac. strOperat and bNoCartelle play no part: the user is always
    ''' oApp.User.Nome, and both blocks are always built.
    ''' </summary>
    Public Overridable Function ContaTutteEmailDaLeggere(ByVal strFiltroEmail As String, _
            ByVal strTipoFiltro As String, ByVal strCod As String, _
            ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
             ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
             ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, ByRef dttOut As DataTable, ByVal lCampagna As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            Dim args As New ArrayList(New Object() {strFiltroEmail, strTipoFiltro, strCod, strTipoRk, lAnno, strSerie, lNum, lVers, _
                lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, dttOut, lCampagna})
            Dim objResult As Object = Nothing
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                ' On a custom answer, dttOut comes back from args(15).
                dttOut = CType(args(15), DataTable)
                Return CBool(objResult)
            End If

            ' Joining emailconf limits the rows to accounts whose em_user is the current user.
            strMySQL = "SELECT count(em_id) AS xx_count" & _
                ", emails.codditt, em_cartella, em_mailserver FROM emails" & _
                " INNER JOIN emailconf ON em_mailserver = em_email " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " AND em_letta = " & CLN__STD.CStrSQL("N")

            ' The filters must be appended before GROUP BY, because they extend the WHERE of this
            ' block.
            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strMySQL)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strMySQL, lCampagna)
            ' The GROUP BY closes the first block, so the UNION below starts a fresh SELECT.
            strMySQL = strMySQL & "GROUP BY emails.codditt, em_cartella, em_mailserver"

            ' The shared block repeats the same column order (count, company, folder, account),
            ' which UNION ALL requires.
            strMySQL = strMySQL & " UNION ALL SELECT COUNT(em_id) as xx_count" & _
                ", emails.codditt, em_cartella, em_mailserver FROM emails" & _
                " INNER JOIN emaildac ON emails.codditt = emaildac.codditt AND " & _
                " em_mailserver = eda_mailserver AND em_cartella = eda_cartella " & _
                 " WHERE eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                 " AND em_letta = " & CLN__STD.CStrSQL("N")

            ' Filters for the second block go into its own WHERE before its GROUP BY.
            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strMySQL)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strMySQL, lCampagna)
            strMySQL = strMySQL & "GROUP BY emails.codditt, em_cartella, em_mailserver"

            ' A folder that is both owned and shared can appear in both blocks, once per block.
            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Loads one message by em_id with the same derived columns as CaricaEmailDaPercorso. It is
    ''' used to check whether a newly stored message falls within the date window. When it is older
    ''' than lUltimiMesi months, dttOut is empty.
    ''' </summary>
    Public Overridable Function ControlloNuoveMail(ByVal lId As Integer, ByVal lUltimiMesi As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            ' The recipient columns follow the same rule as in CaricaEmailDaPercorso: the first
            ' non-'B' recipient's name or address, plus ', ... ' when there are several.
            strMySQL = "SELECT emails.codditt, em_id, em_cartella, em_oggetto, em_idmsgest, em_inrispa, " & _
                "em_tipo, em_tptesto, em_mitt, em_letta, " & _
                "em_prior, em_richric, em_dtorsent, em_dtorrec, em_dtorscad, em_codcrac, em_tipork, em_anno, " & _
                "em_serie, em_numord, em_vers, " & _
                "em_opmitt, em_ogprogr, em_tipomitt, em_charset, em_mailserver, em_idmsgserver, " & _
                "em_indrisp, em_codoppo, em_inoltrrepl, " & _
                "em_meeting, em_contomitt, em_numrata, em_numcontr, em_codchia, em_codcamp, " & _
                "(ISNULL(em_nomemitt, em_mitt)) AS em_nomemitt, 'N' AS eda_readonly, " & _
                "(ISNULL((SELECT TOP 1 emd_nomedest FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                            " AND emd_tipodes <> 'B')," & _
                "        (SELECT TOP 1 emd_dest FROM emaildes " & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                " AND emd_tipodes <> 'B'))) + " & _
                " CASE WHEN (SELECT count(emd_id) FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt AND emd_tipodes <> 'B') > 1 THEN " & _
                    " ', ... ' ELSE '' END AS xx_nomedest, " & _
                " (SELECT TOP 1 emd_dest FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt " & _
                " AND emd_tipodes <> 'B') + CASE WHEN (SELECT count(emd_id) FROM emaildes" & _
                "        WHERE emd_id = em_id AND emails.codditt = emaildes.codditt AND emd_tipodes <> 'B') > 1 THEN " & _
                    " ', ... ' ELSE '' END AS xx_dest, " & _
                "CASE WHEN (SELECT count(ema_id) FROM emailall" & _
                "        WHERE ema_id = em_id AND ema_cid IS NULL) > 0" & _
                " THEN 'S'" & _
                " ELSE 'N'" & _
                " END AS xx_all, 'N' AS xx_sel" & _
                " FROM emails" & _
                " WHERE em_id = " & lId

            ' 9999 disables the date window here as well.
            If lUltimiMesi <> 9999 Then strMySQL = strMySQL & " AND em_dtorsent > " & _
                CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))

            ' The message id selects at most one row, so this ordering has no effect on the
            ' result.
            strMySQL = strMySQL & " ORDER BY em_dtorsent"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    Public Overridable Function ControlloEmailPresenti(ByVal strDitta As String, ByVal strUser As String, _
            ByVal strFolder As String, ByVal strFiltroEmail As String, _
            ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
            ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
             ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
             ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, _
             ByRef dttOut As DataTable, ByVal lUltimiMesi As Integer, Optional ByVal strAgg As String = "01/01/1900") As Boolean
        Try

            ' Short overload that forwards with lCampagna 0. strAgg defaults to 01/01/1900, so
            ' when the caller gives no time, practically every message passes the em_dtorrec test.
            Return ControlloEmailPresenti(strDitta, strUser, strFolder, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, dttOut, _
                lUltimiMesi, strAgg, 0)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns a light column set for the messages received after strAgg. Callers use it to compare
    ''' what is stored with what they show. strUser is compared with em_mailserver, so it must hold
    ''' the account address.
    ''' </summary>
    Public Overridable Function ControlloEmailPresenti(ByVal strDitta As String, ByVal strUser As String, _
            ByVal strFolder As String, ByVal strFiltroEmail As String, _
            ByVal strTipoFiltro As String, ByVal strCod As String, ByVal strOperat As String, _
            ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, _
             ByVal lRata As Integer, ByVal lOppo As Integer, ByVal lAtt As Integer, ByVal lContr As Integer, _
             ByVal lChiam As Integer, ByVal lConto As Integer, ByVal bNoCartelle As Boolean, _
             ByRef dttOut As DataTable, ByVal lUltimiMesi As Integer, ByVal strAgg As String, ByVal lCampagna As Integer) As Boolean

        Dim strMySQL As String = ""
        Try
            Dim args As New ArrayList(New Object() {strDitta, strUser, strFolder, strFiltroEmail, strTipoFiltro, strCod, strOperat, _
                strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, bNoCartelle, dttOut, _
                lUltimiMesi, strAgg, lCampagna})
            Dim objResult As Object = Nothing
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                ' On a custom answer, dttOut comes back from args(19).
                dttOut = CType(args(19), DataTable)
                Return CBool(objResult)
            End If

            ' CDataOraSQL formats strAgg with its time of day, so only messages received after
            ' that exact moment are listed.
            strMySQL = "SELECT em_id, em_letta, em_cartella, em_inoltrrepl, em_meeting, em_tipork, em_serie, " & _
                "em_anno, em_numord, em_vers, em_codchia, em_numcontr, " & _
                "em_numrata, em_contomitt, em_codoppo, em_dtorsent " & _
                " FROM emails WHERE em_mailserver = " & CLN__STD.CStrSQL(strUser) & _
                "AND em_dtorrec > " & CLN__STD.CDataOraSQL(strAgg)

            ' 9999 disables the sent-date window; other values keep the last lUltimiMesi months.
            If lUltimiMesi <> 9999 Then strMySQL = strMySQL & " AND em_dtorsent > " & _
                CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))

            ' For the inbox, whose name is compared upper-cased against what oApp.Tr returns for
            ' "POSTA IN ARROVO", a prefix LIKE is used. So 'Posta in arrivo' also matches 'Posta
            ' in arrivo\Clienti'. Any other folder needs an exact match.
            If Not bNoCartelle Then
                If strFolder.ToUpper = oApp.Tr(Me, 129609144056669747, "POSTA IN ARRIVO").ToUpper Then
                    strMySQL = strMySQL & " AND em_cartella LIKE " & CLN__STD.CStrSQL(strFolder & "%")
                Else
                    strMySQL = strMySQL & " AND em_cartella = " & CLN__STD.CStrSQL(strFolder)
                End If
            End If
            ' The unqualified codditt works here because the first SELECT reads emails alone.
            If strDitta.Trim <> "" Then strMySQL = strMySQL & " AND codditt = " & CLN__STD.CStrSQL(strDitta)

            CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strMySQL)
            CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strMySQL, lCampagna)

            ' The shared branch selects the same columns in the same order and applies its own
            ' time, company and filter conditions.
            If bNoCartelle Then
                strMySQL = strMySQL & "UNION ALL SELECT em_id, em_letta, em_cartella, em_inoltrrepl, em_meeting, em_tipork, em_serie, " & _
                "em_anno, em_numord, em_vers, em_codchia, em_numcontr, " & _
                "em_numrata, em_contomitt, em_codoppo, em_dtorsent FROM emails" & _
                " INNER JOIN emaildac ON emails.codditt = emaildac.codditt AND " & _
                " em_mailserver = eda_mailserver AND em_cartella = eda_cartella " & _
                 " WHERE eda_operat = " & CLN__STD.CStrSQL(strOperat) & _
                 " AND em_dtorrec > " & CLN__STD.CDataOraSQL(strAgg)
                If lUltimiMesi <> 9999 Then strMySQL = strMySQL & " AND em_dtorsent > " & _
                    CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))
                If strDitta <> "" Then strMySQL = strMySQL & " AND emails.codditt = " & CLN__STD.CStrSQL(strDitta)
                CreaFiltro(strTipoFiltro, strFiltroEmail, strCod, strMySQL)
                CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strMySQL, lCampagna)
            End If

            ' In a UNION, this ORDER BY sorts the combined rows, oldest first.
            strMySQL = strMySQL & " ORDER BY em_dtorsent"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Appends one " AND (...)" condition to strSQL by reference, chosen by strTipoFiltro in any
    ''' letter case. Types other than email, lead, conto and operatore leave strSQL unchanged and
    ''' still return True.
    ''' </summary>
    Public Overridable Function CreaFiltro(ByVal strTipoFiltro As String, ByVal strFiltroEmail As String, _
            ByVal strCod As String, ByRef strSQL As String) As Boolean
        Try
            Dim strDoc As String, strLead() As String, strConto() As String

            ' Lower-casing lets the caller pass "Email" or "EMAIL" alike.
            Select Case strTipoFiltro.ToLower
                Case "email"
                    ' strFiltroEmail is spliced into the SQL as-is, so it must already be a SQL
                    ' literal. ComponiFiltroSingolo produces one. Given that literal, a message
                    ' matches when any recipient or the sender is LIKE it. An empty strFiltroEmail
                    ' adds nothing.
                    If strFiltroEmail <> "" Then strSQL = strSQL & " AND (em_id IN " & _
                        "(SELECT DISTINCT emd_id FROM emaildes " & _
                        " WHERE emd_dest LIKE " & strFiltroEmail & _
                            ") OR em_mitt LIKE " & strFiltroEmail & ")"
                ' strCod must be "number|company". Without a '|', strLead(1) is out of range and
                ' the error comes back as NTSException. strFiltroEmail is expected in the "(L1,
                ' L2) OR " form built by ComponiFiltroMultiploLead; its trailing OR joins it to
                ' the lead-number test. So the recipient part reads emd_dest IN (L1, L2) OR
                ' (emd_leaddest = n AND emaildes.codditt = c).
                Case "lead"
                    strLead = strCod.Split("|"c)
                    strSQL = strSQL & " AND (em_id IN (SELECT DISTINCT emd_id FROM emaildes" & _
                        " WHERE "
                    If strFiltroEmail <> "" Then strSQL = strSQL & "emd_dest IN " & strFiltroEmail
                    strSQL = strSQL & " (emd_leaddest = " & CLN__STD.NTSCInt(strLead(0)) & _
                        " AND emaildes.codditt = " & CLN__STD.CStrSQL(strLead(1)) & ")) OR "
                    ' The same address list is reused on the sender side, followed by the
                    ' em_leadmitt test, and the outer condition closes with "))".
                    If strFiltroEmail <> "" Then strSQL = strSQL & " em_mitt IN " & strFiltroEmail
                    strSQL = strSQL & " (em_leadmitt = " & CLN__STD.NTSCInt(strLead(0)) & _
                        " AND emails.codditt = " & CLN__STD.CStrSQL(strLead(1)) & "))"
                ' Same shape as the lead case, for account numbers. strCod is "number|company" and
                ' strFiltroEmail comes from ComponiFiltroMultiploConto. Recipients are tested on
                ' emd_contodest and the sender on em_contomitt.
                Case "conto"
                    strConto = strCod.Split("|"c)
                    strSQL = strSQL & " AND (em_id IN (SELECT DISTINCT emd_id FROM emaildes" & _
                        " WHERE "
                    If strFiltroEmail <> "" Then strSQL = strSQL & "emd_dest IN " & strFiltroEmail
                    strSQL = strSQL & " (emd_contodest = " & CLN__STD.NTSCInt(strConto(0)) & _
                        " AND emaildes.codditt = " & CLN__STD.CStrSQL(strConto(1)) & ")) OR "
                    If strFiltroEmail <> "" Then strSQL = strSQL & " em_mitt IN " & strFiltroEmail
                    strSQL = strSQL & " (em_contomitt = " & CLN__STD.NTSCInt(strConto(0)) & _
                        " AND emails.codditt = " & CLN__STD.CStrSQL(strConto(1)) & "))"
                ' strCod is an operator name. The subquery turns it into the og_progr values of
                ' that operator in organig. A message matches when a recipient or the sender
                ' carries one of those values.
                Case "operatore"
                    strDoc = "(SELECT og_progr FROM organig WHERE og_coperat = " & _
                                                                CLN__STD.CStrSQL(strCod) & ")"
                    strSQL = strSQL & " AND (em_id IN (SELECT DISTINCT emd_id FROM emaildes" & _
                        " WHERE  emd_ogprogr IN " & strDoc & ") OR " & _
                                    " em_ogprogr IN " & strDoc & ")"
            End Select
            ' The method returns True whether or not a condition was added.
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function CreaFiltroDoc(ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, _
      ByVal lNum As Integer, ByVal lVers As Integer, ByVal lRata As Integer, ByVal lOppo As Integer, _
      ByVal lAtt As Integer, ByVal lContr As Integer, ByVal lChiam As Integer, _
      ByVal lConto As Integer, ByRef strSQL As String) As Boolean
        Try
            ' Forwards with lCampagna 0, so the campaign case '=' then keeps every message whose
            ' campaign code is not 0.
            Return CreaFiltroDoc(strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChiam, lConto, strSQL, 0)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Appends document-link conditions to strSQL by reference, chosen by the one-character code
    ''' strTipoRk. A code that no Case lists adds nothing.
    ''' </summary>
    Public Overridable Function CreaFiltroDoc(ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, _
      ByVal lNum As Integer, ByVal lVers As Integer, ByVal lRata As Integer, ByVal lOppo As Integer, _
      ByVal lAtt As Integer, ByVal lContr As Integer, ByVal lChiam As Integer, _
      ByVal lConto As Integer, ByRef strSQL As String, ByVal lCampagna As Integer) As Boolean
        Dim objResult As Object
        Try
            objResult = Nothing
            Dim args As New ArrayList(New Object() {strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, _
                lAtt, lContr, lChiam, lConto, strSQL, lCampagna})
            ' On a custom answer, strSQL is read back from args(11), the only ByRef value here.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                '*** restituisce e esce
                strSQL = CLN__STD.NTSCStr(args(11))
                Return CBool(objResult)
            End If

            '*** FILTRO DOCUMENTI
            Select Case strTipoRk
                ' '-' is the explicit "no document filter" code.
                Case "-" ' Nessuno
                ' For these document types a zero lNum filters on the type alone. Otherwise year,
                ' series and number must also match; for example, lNum 15 adds em_anno, em_serie
                ' and em_numord = 15.
                Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"
                    strSQL = strSQL & " AND em_tipork = " & CLN__STD.CStrSQL(strTipoRk)
                    If lNum <> 0 Then strSQL = strSQL & " AND em_anno = " & lAnno & " AND em_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        " AND em_numord = " & lNum
                ' A second group with the same rule. Its conditions are identical to the group
                ' above.
                Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                    strSQL = strSQL & " AND em_tipork = " & CLN__STD.CStrSQL(strTipoRk)
                    If lNum <> 0 Then strSQL = strSQL & " AND em_anno = " & lAnno & " AND em_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        " AND em_numord = " & lNum
                ' For '!' the guard is lVers, not lNum. A non-zero version adds year, series,
                ' number and version together.
                Case "!" 'Bolla
                    strSQL = strSQL & " AND em_tipork = " & CLN__STD.CStrSQL(strTipoRk)
                    If lVers <> 0 Then strSQL = strSQL & " AND em_anno = " & lAnno & " AND em_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        " AND em_numord = " & lNum & " AND em_vers = " & lVers
                ' For '@' a non-zero lNum adds year, series and number, plus em_numrata compared
                ' with lRata and em_numcontr compared with lConto.
                Case "@" 'Rata
                    strSQL = strSQL & " AND em_tipork = " & CLN__STD.CStrSQL(strTipoRk)
                    If lNum <> 0 Then strSQL = strSQL & " AND em_anno = " & lAnno & " AND em_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        " AND em_numord = " & lNum & " AND em_numrata = " & lRata & _
                        " AND em_numcontr = " & lConto
                ' For '§' only the number in lContr is compared, against em_numcontr.
                Case "§" 'Contratto
                    strSQL = strSQL & " AND em_tipork = " & CLN__STD.CStrSQL(strTipoRk)
                    If lContr <> 0 Then strSQL = strSQL & " AND em_numcontr = " & lContr

                ' For '*', lContr is compared against em_codchia instead.
                Case "*" 'Contratto per chiamate
                    strSQL = strSQL & " AND em_tipork = " & CLN__STD.CStrSQL(strTipoRk)
                    If lContr <> 0 Then strSQL = strSQL & " AND em_codchia = " & lContr

                ' For the activity, opportunity and campaign codes, em_tipork is not tested. A
                ' zero id keeps every message linked to any record of that kind (code <> 0). A
                ' non-zero id keeps only that record.
                Case "^" 'Attivita'
                    If lAtt <> 0 Then
                        strSQL = strSQL & " AND em_codcrac = " & lAtt
                    Else
                        strSQL = strSQL & " AND em_codcrac <> 0"
                    End If
                Case "'" 'Opportunita'
                    If lOppo <> 0 Then
                        strSQL = strSQL & " AND em_codoppo = " & lOppo
                    Else
                        strSQL = strSQL & " AND em_codoppo <> 0"
                    End If
                Case "=" 'Campagna
                    If lCampagna <> 0 Then
                        strSQL = strSQL & " AND em_codcamp = " & lCampagna
                    Else
                        strSQL = strSQL & " AND em_codcamp <> 0"
                    End If
            End Select
            ' Any code outside the listed cases leaves strSQL unchanged.
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sets em_letta to strValue on the message with id lId. The match is on em_id alone.
    ''' </summary>
    Public Overridable Function AggiornaLetta(ByVal strDitta As String, ByVal lId As Integer, ByVal strValue As String) As Boolean
        Dim strMySQL As String = ""
        Try

            strMySQL = "UPDATE emails SET em_letta = " & CLN__STD.CStrSQL(strValue) & _
                " WHERE em_id = " & lId

            Execute(strMySQL)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ' strId = ID del Server
    ' una mail può essere cancellata indipendentemente dalla cartella
    Public Overridable Function CancellaEmail(ByVal strEmail As String, ByVal strId As String, _
        ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Dim objDB As System.Data.Common.DbConnection, strMySQL As String = ""
        Try
            ' The three deletes share one connection and transaction, so a message is never left
            ' half-deleted.
            objDB = ApriDB()
            ApriTrans(objDB)

            ' The LEFT JOIN returns one row per attachment, or a single row with NULL attachment
            ' columns. The caller receives these rows in dttOut to deal with the attachments
            ' themselves. All three keys must match: account, server message id and em_id.
            strMySQL = "SELECT emails.codditt, em_id, ema_riga, ema_folder, ema_nomf FROM emails" & _
                    " LEFT JOIN emailall ON emails.codditt = emailall.codditt AND ema_id = em_id " & _
                    " WHERE em_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                    " AND em_idmsgserver = " & CLN__STD.CStrSQL(strId) & _
                    " AND em_id = " & lId

            dttOut = OpenRecordset(strMySQL, , objDB)

            ' No match means nothing to delete. The transaction is rolled back, the connection
            ' closed and False returned, and dttOut is empty.
            If dttOut.Rows.Count = 0 Then
                AnnullaTrans()
                objDB.Close()
                Return False
            End If

            ' Every row has the same company and em_id, so the first row is enough to build the
            ' deletes.
            With dttOut.Rows.Item(0)

                ' Message, recipient rows and attachment rows are deleted by company and id on
                ' objDB, so they commit or roll back together.
                strMySQL = "DELETE FROM emails WHERE codditt = " & CLN__STD.CStrSQL(.Item("codditt")) & _
                    " AND em_id = " & CLN__STD.NTSCInt(.Item("em_id"))
                Execute(strMySQL, , objDB)
                strMySQL = "DELETE FROM emaildes WHERE codditt = " & CLN__STD.CStrSQL(.Item("codditt")) & _
                    " AND emd_id = " & CLN__STD.NTSCInt(.Item("em_id"))
                Execute(strMySQL, , objDB)
                strMySQL = "DELETE FROM emailall WHERE codditt = " & CLN__STD.CStrSQL(.Item("codditt")) & _
                    " AND ema_id = " & CLN__STD.NTSCInt(.Item("em_id"))
                Execute(strMySQL, , objDB)

            End With

            ' The commit happens only after all three deletes have succeeded.
            ChiudiTrans()
            objDB.Close()
            Return True
        Catch Err As Exception
            ' IsInTrans guards the rollback, so an error raised before ApriTrans completed does
            ' not attempt one.
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

#Region "Operazioni Cartelle"

    ''' <summary>
    ''' Returns the em_id values of the messages whose server message id is strId within company
    ''' strDitta. Several rows come back if the same server id was stored more than once.
    ''' </summary>
    Public Overridable Function TrovaIDDaIDMsgServer(ByVal strId As String, ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""

        Try

            strMySQL = "SELECT em_id FROM emails " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND em_idmsgserver = " & CLN__STD.CStrSQL(strId)

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Looks up a folder row of an account by its position in the tree. strCartella is the leaf
    ''' name, and strL1 and strL2 say how deep it sits. For example, strL1 'Posta in arrivo' with
    ''' strCartella 'Clienti' tests ed_liv1 and ed_liv2. strL2 is only read when strL1 is given.
    ''' </summary>
    Public Overridable Function VerificaCartella(ByVal strEmail As String, ByVal strDitta As String, ByRef dttOut As DataTable, _
        ByVal strCartella As String, Optional ByVal strL1 As String = "", Optional ByVal strL2 As String = "") As Boolean
        Dim strMySQL As String = ""

        Try
            strMySQL = "SELECT DISTINCT ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_imapchecksum, ed_tipo " & _
                "FROM emaildir" & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail)
            If strL1 <> "" Then
                strMySQL = strMySQL & " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1)
                If strL2 <> "" Then
                    strMySQL = strMySQL & " AND ed_liv2 = " & CLN__STD.CStrSQL(strL2)
                    strMySQL = strMySQL & " AND ed_liv3 = " & CLN__STD.CStrSQL(strCartella)
                Else
                    strMySQL = strMySQL & " AND ed_liv2 = " & CLN__STD.CStrSQL(strCartella)
                End If
            Else
                strMySQL = strMySQL & " AND ed_liv1 = " & CLN__STD.CStrSQL(strCartella)
            End If

            dttOut = OpenRecordset(strMySQL)

            Return True


        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Inserts a folder row whose ed_cartella is the backslash-joined path and whose level columns
    ''' hold the parts. For example, strL1 'A', strL2 'B' and strCartella 'C' give ed_cartella
    ''' 'A\B\C' with levels A, B, C. A top-level folder gets NULL in levels 2 and 3.
    ''' </summary>
    Public Overridable Function NuovaCartella(ByVal strEmail As String, ByVal strDitta As String, _
        ByVal strCartella As String, Optional ByVal strL1 As String = "", Optional ByVal strL2 As String = "") As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "INSERT INTO emaildir (codditt, ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3) VALUES (" & _
                    CLN__STD.CStrSQL(strDitta) & ", " & _
                    CLN__STD.CStrSQL(strEmail) & ", "

            If strL1 <> "" Then
                If strL2 <> "" Then
                    strMySQL = strMySQL & CLN__STD.CStrSQL(strL1 & "\" & strL2 & "\" & strCartella) & ", " & _
                        CLN__STD.CStrSQL(strL1) & ", " & _
                        CLN__STD.CStrSQL(strL2) & ", " & _
                        CLN__STD.CStrSQL(strCartella) & ")"
                Else
                    strMySQL = strMySQL & CLN__STD.CStrSQL(strL1 & "\" & strCartella) & ", " & _
                        CLN__STD.CStrSQL(strL1) & ", " & _
                        CLN__STD.CStrSQL(strCartella) & ", NULL)"
                End If
            Else
                strMySQL = strMySQL & CLN__STD.CStrSQL(strCartella) & ", " & _
                    CLN__STD.CStrSQL(strCartella) & ", NULL, NULL)"
            End If

            Execute(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes a folder and everything below it in one transaction. Only strL1 given removes every
    ''' row under that level-1 name; adding strL2 or strL3 narrows the deletion. Before deleting,
    ''' dttOut receives one row per attachment of the affected messages; a message without
    ''' attachments does not appear there because of the INNER JOIN.
    ''' </summary>
    Public Overridable Function CancellaCartella(ByVal strEmail As String, ByVal strDitta As String, ByRef dttOut As DataTable, _
        ByVal strL1 As String, Optional ByVal strL2 As String = "", Optional ByVal strL3 As String = "") As Boolean
        Dim objDB As System.Data.Common.DbConnection, strMySQL As String = "", strW As String = ""
        Try
            objDB = ApriDB()
            ApriTrans(objDB)

            ' strW narrows every statement below in the same way, so the read and the three
            ' deletes affect the same folders.
            If strL2 <> "" Then strW = strW & " AND ed_liv2 = " & CLN__STD.CStrSQL(strL2)
            If strL3 <> "" Then strW = strW & " AND ed_liv3 = " & CLN__STD.CStrSQL(strL3)

            ' The attachment list must be read first: the deletes below remove the message rows it
            ' joins through.
            strMySQL = "SELECT DISTINCT em_mailserver, em_idmsgserver, ema_riga" & _
                " FROM emails " & _
                " INNER JOIN emaildir ON em_cartella = ed_cartella AND em_mailserver = ed_mailserver AND emaildir.codditt = emails.codditt" & _
                " INNER JOIN emailall ON emailall.codditt = emails.codditt AND em_id = ema_id" & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1) & strW

            dttOut = OpenRecordset(strMySQL, , objDB)

            ' The statement order matters. Messages and shares are found by joining emaildir, so
            ' deleting the emaildir rows first would leave those joins nothing to match.
            strMySQL = "DELETE emails FROM emails" & _
                " INNER JOIN emaildir ON em_cartella = ed_cartella AND em_mailserver = ed_mailserver AND emails.codditt = emaildir.codditt " & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1) & strW
            Execute(strMySQL, , objDB)

            ' The sharing rows of the deleted folders are removed as well, matched through
            ' emaildir on account and path.
            strMySQL = "DELETE emaildac FROM emaildac" & _
                " INNER JOIN emaildir ON eda_cartella = ed_cartella AND eda_mailserver = ed_mailserver" & _
                " WHERE eda_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1) & strW
            Execute(strMySQL, , objDB)

            ' The folder rows go last, after the joins above no longer need them.
            strMySQL = "DELETE emaildir FROM emaildir" & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1) & strW
            Execute(strMySQL, , objDB)

            ' The commit happens only after all four statements have run.
            ChiudiTrans()
            objDB.Close()

            Return True

        Catch Err As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Renames one level of an account's folder tree, then rewrites the full path (ed_cartella) of
    ''' every folder in the renamed branch and moves their messages to the new path. Everything runs
    ''' in one transaction. The deepest level given, strL3 then strL2 then strL1, is the one
    ''' renamed.
    ''' </summary>
    Public Overridable Function RinominaCartella(ByVal strEmail As String, ByVal strDitta As String, ByVal strNewName As String, _
        ByVal strL1 As String, Optional ByVal strL2 As String = "", Optional ByVal strL3 As String = "") As Boolean
        Dim objDB As System.Data.Common.DbConnection, strMySQL As String = ""
        Dim dttTemp As DataTable
        Dim strCol As String, strW As String
        Dim lLiv As Integer, strPath As String = ""
        Dim lR As Integer
        Try
            objDB = ApriDB()
            ApriTrans(objDB)


            ' The affected rows and their old paths are read before any update, because the path
            ' updates below locate rows by their old ed_cartella. This read does not filter on
            ' company, while the updates do.
            strMySQL = "SELECT ed_cartella, ed_liv1, ed_liv2, ed_liv3 FROM emaildir WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                    " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1)
            If strL2.Trim <> "" Then strMySQL = strMySQL & " AND ed_liv2 = " & CLN__STD.CStrSQL(strL2)
            If strL3.Trim <> "" Then strMySQL = strMySQL & " AND ed_liv3 = " & CLN__STD.CStrSQL(strL3)

            dttTemp = OpenRecordset(strMySQL, , objDB)

            ' strCol names the column that receives the new name, and strW restricts the update to
            ' the renamed branch. lLiv records the level for the path rebuild below.
            If strL3.Trim <> "" Then
                '*** LIVELLO 3 - AGGIORNO DIRECTORY
                strCol = "ed_liv3 = "
                strW = " AND ed_liv3 = " & CLN__STD.CStrSQL(strL3) & _
                    " AND ed_liv2 = " & CLN__STD.CStrSQL(strL2) & _
                    " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1)
                lLiv = 3
            ElseIf strL2.Trim <> "" Then
                '*** LIVELLO 2 - AGGIORNO DIRECTORY
                strCol = "ed_liv2 = "
                strW = " AND ed_liv2 = " & CLN__STD.CStrSQL(strL2) & _
                    " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1)
                lLiv = 2
            Else
                '*** LIVELLO 1 - AGGIORNO DIRECTORY
                strCol = "ed_liv1 = "
                strW = " AND ed_liv1 = " & CLN__STD.CStrSQL(strL1)
                lLiv = 1
            End If

            ' After this update the level columns already hold the new name. Only ed_cartella and
            ' the messages still carry the old path.
            strMySQL = "UPDATE emaildir SET " & strCol & CLN__STD.CStrSQL(strNewName) & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & strW
            Execute(strMySQL, , objDB)

            ' Each row read earlier gets its new path built from its old level values, with the
            ' renamed level replaced.
            For lR = 0 To dttTemp.Rows.Count - 1
                Select Case lLiv
                    ' Level 1: with old levels 'A','B','C' renamed to 'X', the path becomes
                    ' 'X\B\C'. A row without level 2 becomes just 'X'.
                    Case 1
                        '*** marco il prossimo cambio al livello 2
                        If CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv2")) = "" Then
                            ' 2 3 è nullo
                            strPath = strNewName
                        Else
                            If CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv3")) = "" Then
                                ' 3 è nullo
                                strPath = strNewName & "\" & CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv2"))
                            Else
                                ' nessuno nullo
                                strPath = strNewName & "\" & _
                                    CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv2")) & "\" & _
                                    CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv3"))
                            End If
                        End If
                    ' Level 2: renaming 'B' to 'X' gives 'A\X\C', or 'A\X' when the row has no
                    ' level 3.
                    Case 2
                        If CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv3")) = "" Then
                            ' 3 è nullo
                            strPath = CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv1")) & "\" & _
                                strNewName
                        Else
                            ' 3 non nullo
                            strPath = CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv1")) & "\" & _
                                strNewName & "\" & _
                                CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv3"))
                        End If
                    ' Level 3: the rows read were filtered on ed_liv3 = strL3, so level 3 is
                    ' always filled and the path becomes 'A\B\X'.
                    Case 3
                        If CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv3")) <> "" Then
                            strPath = CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv1")) & "\" & _
                                CLN__STD.NTSCStr(dttTemp.Rows.Item(lR).Item("ed_liv2")) & "\" & _
                                strNewName
                        End If
                End Select
                ' The row is located by its old path, which is why the paths were read before the
                ' level columns changed.
                strMySQL = "UPDATE emaildir SET ed_cartella = " & CLN__STD.CStrSQL(strPath) & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                    " AND ed_cartella = " & CLN__STD.CStrSQL(dttTemp.Rows.Item(lR).Item("ed_cartella"))
                Execute(strMySQL, , objDB)

                ' Messages follow their folder by old path on the same account. This update has no
                ' company condition.
                strMySQL = "UPDATE emails SET em_cartella = " & CLN__STD.CStrSQL(strPath) & _
                    " WHERE em_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                    " AND em_cartella = " & CLN__STD.CStrSQL(dttTemp.Rows.Item(lR).Item("ed_cartella"))
                Execute(strMySQL, , objDB)
            Next


            ChiudiTrans()
            objDB.Close()

            Return True

        Catch Err As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function SpostaEmailCartella(ByVal strEmail As String, ByVal strCartella As String, _
            ByVal strNewDitta As String, ByVal strDitta As String, ByVal lId As Integer) As Boolean
        Try

            ' Forwards with an empty strNewID, so em_idmsgserver is left unchanged.
            Return SpostaEmailCartella(strEmail, strCartella, strNewDitta, strDitta, lId, "")

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Sposta una mail in una nuova cartella
    ''' </summary>
    ''' <remarks>strNewID non va passato perchè il campo idmsgserver non puo essere modificato</remarks>
    Public Overridable Function SpostaEmailCartella(ByVal strEmail As String, ByVal strCartella As String, _
            ByVal strNewDitta As String, ByVal strDitta As String, ByVal lId As Integer, ByVal strNewID As String) As Boolean
        ' An empty strEmail keeps the account, and an empty strNewID keeps em_idmsgserver. When
        ' the company changes, the message, recipient and attachment rows are moved to strNewDitta
        ' in the same transaction.
        Dim objDB As System.Data.Common.DbConnection, strMySQL As String = ""

        Try
            Dim args As New ArrayList(New Object() {strEmail, strCartella, strNewDitta, strDitta, lId, strNewID})
            Dim objResult As Object = Nothing
            ' When a custom class handles the move, no connection or transaction is opened at all.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then Return CBool(objResult)

            objDB = ApriDB()
            ApriTrans(objDB)

            ' The UPDATE is built from the pieces that change; em_cartella is always set.
            strMySQL = "UPDATE emails SET em_cartella = " & CLN__STD.CStrSQL(strCartella)
            If strEmail <> "" Then strMySQL = strMySQL & ", em_mailserver = " & CLN__STD.CStrSQL(strEmail)
            If strNewID <> "" Then strMySQL = strMySQL & ", em_idmsgserver = " & CLN__STD.CStrSQL(strNewID)
            If strNewDitta <> strDitta Then strMySQL = strMySQL & ", codditt = " & CLN__STD.CStrSQL(strNewDitta)
            strMySQL = strMySQL & " WHERE em_id = " & lId
            Execute(strMySQL, , objDB)

            ' Recipients and attachments are found under the old company strDitta, so this step
            ' must use the value before the move.
            If strNewDitta <> strDitta Then
                strMySQL = "UPDATE emaildes SET codditt = " & CLN__STD.CStrSQL(strNewDitta) & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND emd_id = " & lId
                Execute(strMySQL, , objDB)

                strMySQL = "UPDATE emailall SET codditt = " & CLN__STD.CStrSQL(strNewDitta) & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND ema_id = " & lId
                Execute(strMySQL, , objDB)
            End If

            ChiudiTrans()
            objDB.Close()

            Return True
        Catch Err As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the folder rows of an account whose level lLivello (1, 2 or 3) equals strCartella.
    ''' With any other lLivello there is no level condition, and every folder of the account comes
    ''' back.
    ''' </summary>
    Public Overridable Function CercaCartelleFiglio(ByVal strDitta As String, ByVal strEmail As String, ByVal strCartella As String, ByVal lLivello As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""

        Try
            strMySQL = "SELECT DISTINCT ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_imapchecksum, ed_tipo " & _
                " FROM emaildir " & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail)
            Select Case lLivello
                Case 1
                    strMySQL = strMySQL & " AND ed_liv1 = " & CLN__STD.CStrSQL(strCartella)
                Case 2
                    strMySQL = strMySQL & " AND ed_liv2 = " & CLN__STD.CStrSQL(strCartella)
                Case 3
                    strMySQL = strMySQL & " AND ed_liv3 = " & CLN__STD.CStrSQL(strCartella)
            End Select

            dttOut = OpenRecordset(strMySQL)

            Return True


        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Moves one folder row to company strDittaDest with a new path and levels, then points the
    ''' messages of the old path to the new one. The two updates run without a shared transaction.
    ''' </summary>
    Public Overridable Function AggiornaCartelle(ByVal strDittaDest As String, ByVal strDittaPar As String, _
            ByVal strEmail As String, ByVal strCartella As String, _
            ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, _
            ByVal strCartellaOld As String) As Boolean

        Dim strMySQL As String = ""
        Try
            ' The folder row is found by account and old path; the old company plays no part in
            ' this match.
            strMySQL = "UPDATE emaildir SET" & _
                " codditt = " & CLN__STD.CStrSQL(strDittaDest) & _
                ", ed_cartella = " & CLN__STD.CStrSQL(strCartella) & _
                ", ed_liv1 = " & CLN__STD.CStrSQL(strLiv1) & _
                ", ed_liv2 = " & CLN__STD.CStrSQL(strLiv2) & _
                ", ed_liv3 = " & CLN__STD.CStrSQL(strLiv3) & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND ed_cartella = " & CLN__STD.CStrSQL(strCartellaOld)
            Execute(strMySQL, , Nothing)

            ' The messages are found by the old company strDittaPar and the old path, without an
            ' account condition.
            strMySQL = "UPDATE emails SET em_cartella = " & CLN__STD.CStrSQL(strCartella) & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDittaPar) & _
                " AND em_cartella = " & CLN__STD.CStrSQL(strCartellaOld)
            Execute(strMySQL, , Nothing)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

#End Region

#Region "Operazioni senza Imap"

    ''' <summary>
    ''' Returns the accounts of strUser whose address, server name and password are all filled. Both
    ''' NULL and '' count as missing.
    ''' </summary>
    Public Overridable Function ControllaConfigurazione(ByVal strDitta As String, ByVal strUser As String, _
                ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT emailconf.* FROM emailconf " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(strUser) & _
                "   AND (NOT em_email IS NULL AND em_email <> '')" & _
                "   AND (NOT em_nomeserv IS NULL AND em_nomeserv <> '')" & _
                "   AND (NOT em_pwdmail IS NULL AND em_pwdmail <> '')"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Removes strUser's access to folder strDir of the account whose address is passed in
    ''' strOrgUser.
    ''' </summary>
    Public Overridable Function CancellaCondivisa(ByVal strDitta As String, ByVal strOrgUser As String, _
            ByVal strUser As String, ByVal strDir As String) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "DELETE FROM emaildac" & _
                " WHERE eda_mailserver = " & CLN__STD.CStrSQL(strOrgUser) & _
                " AND eda_operat = " & CLN__STD.CStrSQL(strUser) & _
                " AND eda_cartella = " & CLN__STD.CStrSQL(strDir)
            Execute(strMySQL, , Nothing)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))

        End Try
    End Function
    ''' <summary>
    ''' Returns the organig addresses linked to lead lLead in strDitta. ComponiFiltroMultiploLead
    ''' turns them into a filter list.
    ''' </summary>
    Public Overridable Function LeadInOrganig(ByVal strDitta As String, ByVal lLead As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT og_email FROM organig " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND og_codlead = " & lLead

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns the organig addresses linked to account number lConto in strDitta, for
    ''' ComponiFiltroMultiploConto.
    ''' </summary>
    Public Overridable Function ContoInOrganig(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""

        Try

            strMySQL = "SELECT og_email FROM organig " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND og_conto = " & lConto

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the distinct companies in which strUser appears as an operator in organig.
    ''' </summary>
    Public Overridable Function CercaDitte(ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            strMySQL = "SELECT DISTINCT(codditt) FROM organig " & _
                " WHERE og_coperat = " & CLN__STD.CStrSQL(strUser)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds the "(L1, L2) OR " list that CreaFiltro's lead case expects. It takes le_email from
    ''' the first lead row, then each non-blank og_email. With one lead address and one contact
    ''' address the result is "(L1, L2) OR ". dttLead must have at least one row, or reading row 0
    ''' fails.
    ''' </summary>
    Public Overridable Function ComponiFiltroMultiploLead(ByVal dttLead As DataTable, ByVal dttEmail As DataTable, ByRef strOut As String) As Boolean
        Try
            Dim lR As Integer
            If CLN__STD.NTSCStr(dttLead.Rows.Item(0).Item("le_email")).Trim <> "" Then
                ' Each literal is followed by ", ", so the last separator has to be cut off below.
                strOut = strOut & CLN__STD.CStrSQL(dttLead.Rows.Item(0).Item("le_email")) & ", "
            End If
            For lR = 0 To dttEmail.Rows.Count - 1
                If CLN__STD.NTSCStr(dttEmail.Rows.Item(lR).Item("og_email")).Trim <> "" Then
                    strOut = strOut & CLN__STD.CStrSQL(dttEmail.Rows.Item(lR).Item("og_email")) & ", "
                End If
            Next
            ' The check on Length > 1 tells whether anything was appended; Substring then drops
            ' the final ", ". When no address was found, strOut stays as it came in, and
            ' CreaFiltro then filters on the lead number alone.
            If strOut.Length > 1 Then
                strOut = "(" & strOut.Substring(0, strOut.Length - 2) & ") OR "
            Else
                Return True
            End If
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Same as ComponiFiltroMultiploLead for accounts: an_email from the first account row, then
    ''' each non-blank og_email, giving "(L1, L2) OR " for CreaFiltro's conto case.
    ''' </summary>
    Public Overridable Function ComponiFiltroMultiploConto(ByVal dttConto As DataTable, ByVal dttEmail As DataTable, ByRef strOut As String) As Boolean
        Try
            Dim lR As Integer
            If CLN__STD.NTSCStr(dttConto.Rows.Item(0).Item("an_email")).Trim <> "" Then
                strOut = strOut & CLN__STD.CStrSQL(dttConto.Rows.Item(0).Item("an_email")) & ", "
            End If
            For lR = 0 To dttEmail.Rows.Count - 1
                If CLN__STD.NTSCStr(dttEmail.Rows.Item(lR).Item("og_email")).Trim <> "" Then
                    strOut = strOut & CLN__STD.CStrSQL(dttEmail.Rows.Item(lR).Item("og_email")) & ", "
                End If
            Next
            If strOut.Length > 1 Then
                strOut = "(" & strOut.Substring(0, strOut.Length - 2) & ") OR "
            Else
                Return True
            End If
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Wraps the search text in % on both sides and makes it a literal, the form CreaFiltro's
    ''' "email" case splices into its LIKE tests. For example, "acme" matches any address containing
    ''' acme.
    ''' </summary>
    Public Overridable Function ComponiFiltroSingolo(ByVal strFiltro As String, ByRef strOut As String) As Boolean
        Try

            strOut = CLN__STD.CStrSQL("%" & strFiltro & "%")
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns every emailconf row for the address, whichever user it belongs to.
    ''' </summary>
    Public Overridable Function OperatoreDaEmail(ByVal strDitta As String, ByVal strEmail As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""

        Try

            strMySQL = "SELECT emailconf.* FROM emailconf" & _
                " WHERE em_email = " & CLN__STD.CStrSQL(strEmail)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the leads of strDitta whose address equals strEmail exactly.
    ''' </summary>
    Public Overridable Function LeadDaEmail(ByVal strDitta As String, ByVal strEmail As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT leads.* FROM leads " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND le_email = " & CLN__STD.CStrSQL(strEmail)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stores who the sender is: lead, organig row, sender type and operator, on the message lId.
    ''' </summary>
    Public Overridable Function AggiornaDatiMitt(ByVal lLead As Integer, ByVal lProgr As Integer, ByVal strTipo As String, _
            ByVal strOperat As String, ByVal strDitta As String, ByVal lId As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "UPDATE emails SET em_leadmitt = " & lLead & _
                ", em_ogprogr = " & lProgr & ", em_tipomitt = " & CLN__STD.CStrSQL(strTipo) & _
                ", em_opmitt = " & CLN__STD.CStrSQL(strOperat) & _
                " WHERE em_id = " & lId

            Execute(strMySQL, , Nothing)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Applies the same values to every recipient row of message lId, since only emd_id is matched.
    ''' </summary>
    Public Overridable Function AggiornaDatiDest(ByVal lLead As Integer, ByVal lProgr As Integer, ByVal strTipo As String, _
            ByVal strOperat As String, ByVal strDitta As String, ByVal lId As Integer) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "UPDATE emaildes SET emd_leaddest = " & lLead & _
                ", emd_ogprogr = " & lProgr & ", emd_tipodest = " & CLN__STD.CStrSQL(strTipo) & _
                ", emd_opdest = " & CLN__STD.CStrSQL(strOperat) & _
                " WHERE emd_id = " & lId

            Execute(strMySQL, , Nothing)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns all recipient rows of message lId, of every company and recipient type.
    ''' </summary>
    Public Overridable Function DatiDestinatari(ByVal strDitta As String, ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            strMySQL = "SELECT emaildes.* FROM emaildes " & _
                " WHERE emd_id = " & lId

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns up to five upcoming activities for strUser, as creator, assignee or assignee on the
    ''' linked opportunity row. "Upcoming" means a future date, or today at or after dOra. Only
    ''' status 'D' counts, and every row gets colour 'B'.
    ''' </summary>
    Public Overridable Function ListaProssimeAttivit(ByVal strDitta As String, ByVal strUser As String, ByVal dOra As Decimal, _
            ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            ' DISTINCT collapses the duplicates that the cractopp join produces when an activity
            ' has several linked rows. TOP 5 is taken after the ORDER BY, so the five earliest are
            ' kept.
            strMySQL = "SELECT DISTINCT TOP 5 ca_dataprev, ca_oraprev, ca_oggetto AS attivit, 'B' AS colore " & _
                " FROM cract" & _
                " INNER JOIN cractopp ON cap_codcrac = ca_codcrac AND cract.codditt = cractopp.codditt " & _
                " WHERE (ca_opnome = " & CLN__STD.CStrSQL(strUser) & _
                " OR ca_opnomeinc = " & CLN__STD.CStrSQL(strUser) & _
                " OR cap_opcrmincpr = " & CLN__STD.CStrSQL(strUser) & _
                ") AND (ca_dataprev > " & CLN__STD.CDataSQL(Now()) & _
                " OR (ca_dataprev = " & CLN__STD.CDataSQL(Now()) & _
                " AND ca_oraprev >= " & CLN__STD.CDblSQL(dOra) & ")) AND ca_status = 'D'"
            If strDitta <> "" Then strMySQL = strMySQL & " AND cract.codditt = " & CLN__STD.CStrSQL(strDitta)
            strMySQL = strMySQL & " ORDER BY ca_dataprev, ca_oraprev"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the message ids that have an attachment whose file name contains strRicerca. Rows
    ''' with an ema_cid are skipped, so those attachments are not searched.
    ''' </summary>
    Public Overridable Function TrovaAllegati(ByVal strRicerca As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""

        Try
            strMySQL = "SELECT ema_id FROM emailall WHERE ema_nomf LIKE " & _
                CLN__STD.CStrSQL("%" & strRicerca & "%") & " AND ema_cid IS NULL"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Loads the text and text type of the messages whose ids are in column strNomeID of dttIn,
    ''' sorted by id. dttIn must contain at least one row.
    ''' </summary>
    Public Overridable Function LeggiTesto(ByVal dttIn As DataTable, ByVal strNomeID As String, ByRef dttOut As DataTable) As Boolean
        Dim lI As Integer
        Dim strQ As New System.Text.StringBuilder
        Try

            strQ.Append("SELECT em_id, em_tptesto, em_testomsg FROM emails WHERE em_id IN (")
            For lI = 0 To dttIn.Rows.Count - 1
                strQ.Append(CLN__STD.NTSCInt(dttIn.Rows.Item(lI).Item(strNomeID)) & ", ")
            Next
            ' Each id is followed by ", ", so the last two characters are dropped before the list
            ' is closed. With no rows, this cuts into the " (" of the prefix instead, and the
            ' statement is not valid SQL.
            strQ.Remove(strQ.Length - 2, 2)
            strQ.Append(") ORDER BY em_id")

            dttOut = OpenRecordset(strQ.ToString)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strQ.ToString, oApp.InfoError))

        End Try
    End Function

    Public Overridable Function LeggiTestoEmail(ByRef dttOut As DataTable) As Boolean
        Try
            ' Forwards with no date limit (9999), no search words and a throwaway flag.
            Return LeggiTestoEmail(dttOut, 9999, "", False)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Lists the ids of the messages in the list last loaded by CaricaEmail, CaricaEmailDaPercorso
    ''' or CaricaEmailDaCerca, by reusing strLastWhere and strLastWhereNoCartelle. When the table
    ''' has an em_testomsgtxt column, the words of strFields are searched in SQL and bColonnaText
    ''' comes back True. Otherwise the text columns are returned, so the caller can search them
    ''' itself.
    ''' </summary>
    Public Overridable Function LeggiTestoEmail(ByRef dttOut As DataTable, ByVal lUltimiMesi As Integer, ByVal strFields As String, ByRef bColonnaText As Boolean) As Boolean
        Dim strMySQL As String = "", strW As String = ""
        Try
            Dim args As New ArrayList(New Object() {dttOut, lUltimiMesi, strFields, bColonnaText})
            Dim objResult As Object = Nothing
            ' On a custom answer, dttOut and bColonnaText are read back from args(0) and args(3).
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, objResult) Then
                dttOut = CType(args(0), DataTable)
                bColonnaText = CBool(args(3))
                Return CBool(objResult)
            End If

            ' With no earlier list load, there is no WHERE to reuse. The method returns True and
            ' leaves dttOut unchanged.
            If strLastWhere = "" Then Return True

            bColonnaText = False
            Dim strTmp() As String = strFields.Split(" "c)
            ' This probe only checks that em_testomsgtxt can be selected. If the column is missing
            ' the query fails, the inner Catch swallows the error, and bColonnaText stays False.
            strMySQL = "SELECT top 1 em_testomsgtxt FROM emails "
            '*** Possibilità di cercare anche dentro il testo della mail senza permettere errore se non esiste la colonna Text
            Try
                ' The probe rows are not needed, only the fact that the query ran.
                Dim dttTE As DataTable = OpenRecordset(strMySQL)
                dttTE.Clear()
                bColonnaText = True
                ' The words of strFields are split on spaces and combined with OR. "invoice march"
                ' becomes (em_testomsgtxt LIKE '%invoice%' OR em_testomsgtxt LIKE '%march%').
                ' Blank pieces from double spaces are skipped.
                For lIdx As Integer = 0 To strTmp.Length - 1
                    If strTmp(lIdx).Trim <> "" Then
                        strW = strW & "em_testomsgtxt LIKE " & CLN__STD.CStrSQL("%" & strTmp(lIdx) & "%") & " OR "
                    End If
                Next
                ' Substring drops the final " OR ". With only blank words, strW stays empty and no
                ' text condition is added.
                If strW.Length > 0 Then
                    strW = " AND (" & strW.Substring(0, strW.Length - 4) & ")"
                End If
            Catch
                '*** Ignoro perchè non trovo la colonna che guardo se esiste
            End Try

            ' Without the text column, em_tptesto and em_testomsg are returned so the caller can
            ' search the bodies. With it, only em_id is needed.
            strMySQL = "SELECT em_id" & IIf(Not bColonnaText, ", em_tptesto, em_testomsg ", "").ToString & " FROM emails " & strLastWhere
            strMySQL = strMySQL & strW
            If lUltimiMesi <> 9999 Then strMySQL = strMySQL & " AND em_dtorsent > " & _
                CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))

            ' The shared branch is added only when the last list load built one. The same text and
            ' date conditions are repeated for it.
            If strLastWhereNoCartelle.Trim <> "" Then
                strMySQL = strMySQL & " UNION ALL SELECT em_id " & IIf(Not bColonnaText, ", em_tptesto, em_testomsg ", "").ToString & _
                    "FROM emails" & _
                    " INNER JOIN emaildac ON emails.codditt = emaildac.codditt AND " & _
                    " em_mailserver = eda_mailserver AND em_cartella = eda_cartella " & _
                    strLastWhereNoCartelle
                strMySQL = strMySQL & strW
                If lUltimiMesi <> 9999 Then strMySQL = strMySQL & " AND em_dtorsent > " & _
                    CLN__STD.CDataSQL(Now.AddMonths(-lUltimiMesi))
            End If
            ' Both branches return the same columns, and the union is sorted by id.
            strMySQL = strMySQL & " ORDER BY em_id"

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Tells whether the folder is shared and how: dttOut gets the eda_readonly value of one
    ''' sharing row for any operator, or no row when the folder is not shared.
    ''' </summary>
    Public Overridable Function ControllaCondivisione(ByVal strDitta As String, ByVal strEmail As String, ByVal strFolder As String, _
            ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT TOP 1 eda_readonly FROM emaildac " & _
                " WHERE eda_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND eda_cartella = " & CLN__STD.CStrSQL(strFolder)
            If strDitta.Trim <> "" Then strMySQL = strMySQL & " AND codditt = " & CLN__STD.CStrSQL(strDitta)

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns the read-only flag of the current user's share on this folder. No row means the user
    ''' has no share on it.
    ''' </summary>
    Public Overridable Function VerificaPermessiCartella(ByVal strEmail As String, ByVal strDitta As String, _
            ByVal strCartella As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT eda_readonly FROM emaildac " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND eda_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " AND eda_cartella = " & CLN__STD.CStrSQL(strCartella)

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Gives folder strCartella the same shares as folder strPercorso of the same account and
    ''' company, one INSERT per operator. The inserts run one by one without a transaction.
    ''' </summary>
    Public Overridable Function CopiaPermessiCartella(ByVal strEmail As String, ByVal strDitta As String, ByVal strPercorso As String, ByVal strCartella As String) As Boolean
        Dim strMySQL As String = ""
        Dim dttTemp As DataTable
        Dim lR As Integer
        Try
            strMySQL = "SELECT eda_operat, eda_readonly FROM emaildac " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND eda_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND eda_cartella = " & CLN__STD.CStrSQL(strPercorso)
            dttTemp = OpenRecordset(strMySQL)

            ' An operator who already has a share on strCartella gets a second row, or a key error
            ' if the table forbids duplicates.
            For lR = 0 To dttTemp.Rows.Count - 1
                strMySQL = "INSERT INTO emaildac (codditt, eda_mailserver, eda_cartella, eda_operat, eda_readonly) VALUES (" & _
                    CLN__STD.CStrSQL(strDitta) & ", " & _
                    CLN__STD.CStrSQL(strEmail) & ", " & _
                    CLN__STD.CStrSQL(strCartella) & ", " & _
                    CLN__STD.CStrSQL(dttTemp.Rows.Item(lR).Item("eda_operat")) & ", " & _
                    CLN__STD.CStrSQL(dttTemp.Rows.Item(lR).Item("eda_readonly")) & ")"

                Execute(strMySQL, , Nothing)
            Next
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function IDDaSpedire(ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Tells whether strIndir uses IMAP. The current user's configuration of the address is read
    ''' first. When the user has none, any user's row for the same address decides. Only 'S' in
    ''' em_useimap counts as True.
    ''' </summary>
    Public Overridable Function IsImapIndir(ByVal strDitta As String, ByVal strIndir As String) As Boolean
        Dim strMySQL As String = ""
        Dim dttImapIndir As New DataTable
        Try
            strMySQL = "SELECT em_useimap FROM emailconf " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                "   AND em_email = " & CLN__STD.CStrSQL(strIndir)
            dttImapIndir = OpenRecordset(strMySQL)
            ' The fallback reads every configuration of the address, and the first row returned
            ' decides.
            If dttImapIndir.Rows.Count = 0 Then
                strMySQL = "SELECT em_useimap FROM emailconf " & _
                    " WHERE em_email = " & CLN__STD.CStrSQL(strIndir)
                dttImapIndir = OpenRecordset(strMySQL)
            End If

            If dttImapIndir.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(dttImapIndir.Rows.Item(0).Item("em_useimap")) = "S" Then
                Return True
            Else
                Return False
            End If

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        Finally
            ' The table is cleared on every exit path, including after an error.
            dttImapIndir.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Loads a whole message together with the IMAP flag of its account, but only when the account
    ''' belongs to the current user. Otherwise dttOut is empty.
    ''' </summary>
    Public Overridable Function GetMail(ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT emails.*, emailconf.em_useimap " & _
                " FROM emails " & _
                " INNER JOIN emailconf ON emails.em_mailserver = emailconf.em_email " & _
                " WHERE em_id = " & lId.ToString & _
                "   AND em_user = " & CLN__STD.CStrSQL(oApp.User.Nome)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Same as GetMail without the user check. When several users configure the same address, the
    ''' message comes back once per configuration.
    ''' </summary>
    Public Overridable Function GetMailAltriAccount(ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT emails.*, emailconf.em_useimap " & _
                " FROM emails " & _
                " INNER JOIN emailconf ON emails.em_mailserver = emailconf.em_email " & _
                " WHERE em_id = " & lId.ToString

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns every configuration of strMail in dttOut, with the current user's row first through
    ''' the CASE in ORDER BY. The Boolean result is True only when that first row has em_useimap
    ''' 'S'.
    ''' </summary>
    Public Overridable Function IsMailServerImap(ByVal strDitta As String, ByVal strMail As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT * FROM emailconf" & _
                " WHERE em_email = " & CLN__STD.CStrSQL(strMail) & _
                " ORDER BY CASE WHEN em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " THEN 0 ELSE 1 END "

            dttOut = OpenRecordset(strMySQL)

            ' No configuration at all gives False, with dttOut empty.
            If dttOut.Rows.Count > 0 Then
                If CLN__STD.NTSCStr(dttOut.Rows.Item(0).Item("em_useimap")) = "S" Then
                    Return True
                End If
            End If

            Return False

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the folder rows of an account whose full path equals strCartella. An empty table
    ''' means the folder does not exist yet.
    ''' </summary>
    Public Overridable Function VerificaEsistenzaCartelle(ByVal strDitta As String, ByVal strEmail As String, ByRef dttOut As DataTable, ByVal strCartella As String) As Boolean
        Dim strMySQL As String = ""

        Try
            strMySQL = "SELECT DISTINCT ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_imapchecksum, ed_tipo" & _
                " FROM emaildir" & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                 " AND ed_cartella = " & CLN__STD.CStrSQL(strCartella)

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Inserts a top-level folder: the path and the level-1 name are both strCartella, and the
    ''' other levels are left to the table defaults.
    ''' </summary>
    Public Overridable Function CreaCartelle(ByVal strDitta As String, ByVal strEmail As String, ByVal strCartella As String) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "INSERT INTO emaildir (codditt, ed_mailserver, ed_cartella, ed_liv1)" & _
                " VALUES (" & CLN__STD.CStrSQL(strDitta) & _
                        ", " & CLN__STD.CStrSQL(strEmail) & _
                        ", " & CLN__STD.CStrSQL(strCartella) & _
                        ", " & CLN__STD.CStrSQL(strCartella) & ")"

            Execute(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns the path of the account's trash folder, the first row with ed_tipo 'C'. This is the
    ''' same type that CercaCartelle ranks fifth.
    ''' </summary>
    Public Overridable Function CercaCestinoDaAccount(ByVal strEmail As String) As String
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT ed_cartella FROM emaildir " & _
                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                "   AND ed_tipo = 'C'"

            Dim dttTrash As DataTable = OpenRecordset(strMySQL)
            If dttTrash.Rows.Count > 0 Then
                Return CLN__STD.NTSCStr(dttTrash.Rows.Item(0).Item("ed_cartella"))
            End If
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
        ' An account without a trash folder gives an empty string.
        Return ""
    End Function

    ''' <summary>
    ''' Lists account-and-path pairs that can serve as targets: folders of the user's own accounts
    ''' plus folders shared to the user with write access (eda_readonly 'N'). lLivello excludes the
    ''' folders whose name at that level equals strCartella. lLiv keeps the shallow rows: 1 needs
    ''' all three levels empty, 2 needs levels 2 and 3 empty, 3 needs level 3 empty.
    ''' </summary>
    Public Overridable Function ListaCartelle(ByVal strCartella As String, ByVal lLiv As Integer, ByVal lLivello As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT DISTINCT ed_mailserver, ed_cartella" & _
                " FROM emaildir " & _
                " WHERE ed_mailserver IN (SELECT em_email FROM emailconf " & _
                "                         WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & ")"

            ' NULL has to be allowed explicitly, because a NULL level would otherwise fail the <>
            ' test and drop the folder.
            Select Case lLivello
                Case 1
                    strMySQL = strMySQL & " AND (ed_liv1 <> " & CLN__STD.CStrSQL(strCartella) & " OR ed_liv1 IS NULL)"
                Case 2
                    strMySQL = strMySQL & " AND (ed_liv2 <> " & CLN__STD.CStrSQL(strCartella) & " OR ed_liv2 IS NULL)"
                Case 3
                    strMySQL = strMySQL & " AND (ed_liv3 <> " & CLN__STD.CStrSQL(strCartella) & " OR ed_liv3 IS NULL)"
            End Select

            ' An lLiv outside 1 to 3 applies no depth limit.
            Select Case lLiv
                Case 1
                    strMySQL = strMySQL & " AND (ed_liv1 IS NULL OR ed_liv1 = '')" & _
                        " AND (ed_liv2 IS NULL OR ed_liv2 = '')" & _
                        " AND (ed_liv3 IS NULL OR ed_liv3 = '')"
                Case 2
                    strMySQL = strMySQL & " AND (ed_liv2 IS NULL OR ed_liv2 = '')" & _
                        " AND (ed_liv3 IS NULL OR ed_liv3 = '')"
                Case 3
                    strMySQL = strMySQL & " AND (ed_liv3 IS NULL OR ed_liv3 = '')"
            End Select

            '*** += cartelle condivise
            strMySQL = strMySQL & " UNION ALL SELECT DISTINCT ed_mailserver, ed_cartella" & _
                " FROM emaildir " & _
                " INNER JOIN emaildac ON eda_mailserver = ed_mailserver AND eda_cartella = ed_cartella" & _
                " WHERE eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome) & " AND eda_readonly = 'N'"

            ' The shared branch repeats both filters, because the conditions of a UNION ALL branch
            ' do not carry over. A folder that is both owned and shared appears twice.
            Select Case lLivello
                Case 1
                    strMySQL = strMySQL & " AND (ed_liv1 <> " & CLN__STD.CStrSQL(strCartella) & " OR ed_liv1 IS NULL)"
                Case 2
                    strMySQL = strMySQL & " AND (ed_liv2 <> " & CLN__STD.CStrSQL(strCartella) & " OR ed_liv2 IS NULL)"
                Case 3
                    strMySQL = strMySQL & " AND (ed_liv3 <> " & CLN__STD.CStrSQL(strCartella) & " OR ed_liv3 IS NULL)"
            End Select

            Select Case lLiv
                Case 1
                    strMySQL = strMySQL & " AND (ed_liv1 IS NULL OR ed_liv1 = '')" & _
                        " AND (ed_liv2 IS NULL OR ed_liv2 = '')" & _
                        " AND (ed_liv3 IS NULL OR ed_liv3 = '')"
                Case 2
                    strMySQL = strMySQL & " AND (ed_liv2 IS NULL OR ed_liv2 = '')" & _
                        " AND (ed_liv3 IS NULL OR ed_liv3 = '')"
                Case 3
                    strMySQL = strMySQL & " AND (ed_liv3 IS NULL OR ed_liv3 = '')"
            End Select

            ' The pairs come back unsorted.
            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' dttOut tells whether the current user owns strEmail: it gets a row only then. dttOut1 lists
    ''' every account of the current user, for example to offer an alternative.
    ''' </summary>
    Public Overridable Function IndirizzoAltroOperatore(ByVal strDitta As String, ByVal strEmail As String, _
            ByRef dttOut As DataTable, ByRef dttOut1 As DataTable) As Boolean

        Dim strMySQL As String = ""
        Try

            strMySQL = "SELECT emailconf.* FROM emailconf " & _
                " WHERE em_email = " & CLN__STD.CStrSQL(strEmail) & _
                " AND em_user = " & CLN__STD.CStrSQL(oApp.User.Nome)

            dttOut = OpenRecordset(strMySQL)

            strMySQL = "SELECT emailconf.* FROM emailconf" & _
                " WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome)

            dttOut1 = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Fills the two choice lists. dttEmail holds the user's own addresses plus the addresses
    ''' shared with them, with value and code equal. dttDitta holds the matching companies. UNION
    ''' ALL keeps duplicates, so an address or company reached both ways appears twice.
    ''' </summary>
    Public Overridable Function CaricaCombo(ByRef dttEmail As DataTable, ByRef dttDitta As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            strMySQL = "SELECT em_email AS val, em_email AS cod FROM emailconf " & _
                "WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " UNION ALL SELECT DISTINCT eda_mailserver AS val, eda_mailserver AS cod" & _
                " FROM emaildac WHERE eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome)
            dttEmail = OpenRecordset(strMySQL)
            ' Companies come from organig rows that link the user to one of their own addresses,
            ' plus the companies of their shares.
            strMySQL = "SELECT DISTINCT codditt AS val, codditt AS cod FROM organig" & _
                " WHERE og_coperat = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " AND og_email IN (SELECT em_email FROM emailconf" & _
                " WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & ")" & _
                "UNION ALL SELECT DISTINCT codditt AS val, codditt AS cod FROM emaildac" & _
                " WHERE eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome)
            dttDitta = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the signature and address of every account of strUser, one row per account.
    ''' </summary>
    Public Overridable Function CaricaFirma(ByVal strUser As String, ByRef dttFirm As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            strMySQL = "SELECT em_firmamail, em_email FROM emailconf " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(strUser)

            dttFirm = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stores the signature of one account. The strDitta argument holds the account address, since
    ''' it is compared with em_email.
    ''' </summary>
    Public Overridable Function SalvaFirma(ByVal strDitta As String, ByVal strUser As String, ByVal strFirma As String) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "UPDATE emailconf SET em_firmamail = " & CLN__STD.CStrSQL(strFirma) & _
                " WHERE em_email = " & CLN__STD.CStrSQL(strDitta) & _
                "   AND em_user = " & CLN__STD.CStrSQL(strUser)
            Execute(strMySQL, , Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Empties the signature of one account. As in SalvaFirma, strDitta is compared with em_email.
    ''' </summary>
    Public Overridable Function CancellaFirma(ByVal strDitta As String, ByVal strUser As String) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "UPDATE emailconf SET em_firmamail = ''" & _
                " WHERE em_email = " & CLN__STD.CStrSQL(strDitta) & _
                "   AND em_user = " & CLN__STD.CStrSQL(strUser)

            Execute(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns every sharing row of a folder, one per operator.
    ''' </summary>
    Public Overridable Function ListaOperat(ByVal strDitta As String, ByVal strMail As String, ByVal strCartella As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT emaildac.* FROM emaildac " & _
                " WHERE eda_mailserver = " & CLN__STD.CStrSQL(strMail) & _
                " AND eda_cartella = " & CLN__STD.CStrSQL(strCartella)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes the pending changes of dttCond to emaildac by row state: added rows are inserted,
    ''' modified rows updated and deleted rows removed. The statements run one by one without a
    ''' transaction, and the row states are not accepted here.
    ''' </summary>
    Public Overridable Function SalvaCondivisione(ByRef dttCond As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            Dim drrRighe() As DataRow
            Dim drrRiga As DataRow

            ' Insert field and value lists come from GetQueryInsertField and GetQueryInsertValue,
            ' using the eda_ column prefix.
            drrRighe = dttCond.Select("", "", DataViewRowState.Added)

            For Each drrRiga In drrRighe

                strMySQL = "INSERT INTO emaildac " & _
                    GetQueryInsertField(dttCond, "eda_") & _
                    " VALUES " & _
                    GetQueryInsertValue(dttCond, drrRiga, "eda_")

                Execute(strMySQL)

            Next


            ' Modified rows are located by their Original key values (company, account, folder,
            ' operator), so a changed key still updates the right row.
            drrRighe = dttCond.Select("", "", DataViewRowState.ModifiedCurrent)

            For Each drrRiga In drrRighe

                strMySQL = "UPDATE emaildac" & _
                    " SET " & GetQueryUpdate(dttCond, drrRiga, "eda_") & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(drrRiga("codditt", DataRowVersion.Original)) & _
                    " AND eda_mailserver = " & CLN__STD.CStrSQL(drrRiga("eda_mailserver", DataRowVersion.Original)) & _
                    " AND eda_cartella = " & CLN__STD.CStrSQL(drrRiga("eda_cartella", DataRowVersion.Original)) & _
                    " AND eda_operat = " & CLN__STD.CStrSQL(drrRiga("eda_operat", DataRowVersion.Original))

                Execute(strMySQL)

            Next

            ' Deleted rows can only be read through DataRowVersion.Original, which is why the key
            ' is taken from there.
            drrRighe = dttCond.Select("", "", DataViewRowState.Deleted)

            For Each drrRiga In drrRighe

                strMySQL = "DELETE FROM emaildac" & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(drrRiga("codditt", DataRowVersion.Original)) & _
                    " AND eda_mailserver = " & CLN__STD.CStrSQL(drrRiga("eda_mailserver", DataRowVersion.Original)) & _
                    " AND eda_cartella = " & CLN__STD.CStrSQL(drrRiga("eda_cartella", DataRowVersion.Original)) & _
                    " AND eda_operat = " & CLN__STD.CStrSQL(drrRiga("eda_operat", DataRowVersion.Original))

                Execute(strMySQL)

            Next

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

#Region "Agenda"

    Public Overridable Function OperatValido(ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            strMySQL = "SELECT OpNome FROM operat" & _
                " WHERE OpNome = " & CLN__STD.CStrSQL(strUser)

            ' Read through DBTIPO.DBAZI, not the default connection used by the other queries of
            ' this class.
            dttOut = OpenRecordset(strMySQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when strOpnome exists in OPERAT, read through DBTIPO.DBAZI like OperatValido.
    ''' </summary>
    Public Overridable Function CheckOpnome(ByVal strOpnome As String) As Boolean
        Dim dttTemp As New DataTable, strMySQL As String = ""
        Try

            strMySQL = "SELECT OpNome FROM OPERAT" & _
            " WHERE OpNome = " & CLN__STD.CStrSQL(strOpnome)

            dttTemp = OpenRecordset(strMySQL, CLE__APP.DBTIPO.DBAZI)

            If dttTemp.Rows.Count = 0 Then Return False

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        Finally
            ' The table is cleared and disposed on every exit, including the early False return.
            dttTemp.Clear()
            dttTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads into table ACCCRM of dsOut the acccrm rows of strDitta in which the current user
    ''' appears as opcr_alopnome.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT * FROM acccrm" & _
            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
            " AND opcr_alopnome = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
            " ORDER BY codditt, opcr_opnome, opcr_alopnome"

            dsOut = OpenRecordset(strMySQL, , "ACCCRM", Nothing)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the pair (strOpnome, strAlopnome) already exists in acccrm for strDitta.
    ''' </summary>
    Public Overridable Function RecordGiaEsistente(ByVal strDitta As String, ByVal strOpnome As String, ByVal strAlopnome As String) As Boolean
        Dim dttTemp As New DataTable, strMySQL As String = ""
        Try

            strMySQL = "SELECT opcr_opnome FROM acccrm " & _
            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
            " AND opcr_opnome = " & CLN__STD.CStrSQL(strOpnome) & _
            " AND opcr_alopnome = " & CLN__STD.CStrSQL(strAlopnome)

            dttTemp = OpenRecordset(strMySQL)

            If dttTemp.Rows.Count = 0 Then Return False

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        Finally
            dttTemp.Clear()
            dttTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves the pending changes of dttTable to acccrm in a fixed order: deletions, then inserts,
    ''' then updates. Each row is accepted as soon as its statement has run, so after a failure the
    ''' rows already written no longer count as pending. When strActLogProg is not empty, deletions
    ''' and updates are logged through ScriviActLog.
    ''' </summary>
    Public Overridable Function Salva(ByVal strDitta As String, ByRef dttTable As DataTable, ByVal strActLogProg As String, _
        ByVal strActLogNomOggLog As String, ByVal strActLogDesLog As String) As Boolean

        Dim objResult As Boolean = False
        Dim drrTemp() As DataRow
        Dim intLoop As Integer = 0
        Dim strExec As String, strChiave As String = "", strMySQL As String = ""
        Dim strinsert As String
        drrTemp = Nothing
        strExec = ""

        Try

            ' objResult is True only during the deletion phase. If a deletion fails, the catch
            ' restores that row with RejectChanges.
            objResult = True

            '*** CANCELLAZIONE RECORDS
            drrTemp = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)

            ' Deleted rows only expose their Original values, so the key is read with
            ' DataRowVersion.Original.
            For intLoop = 0 To drrTemp.Length - 1
                '*** LOGTRACKING
                If strActLogProg <> "" Then
                    ' The log key is company, operator and other operator. For the description,
                    ' the part after the first comma is used, so with key D,O1,O2 the text reads
                    ' "DELETE: ... (O1,O2)".
                    strChiave = CLN__STD.CStrSQL(strDitta) & "," & _
                        CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_opnome", DataRowVersion.Original)) & "," & _
                        CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_alopnome", DataRowVersion.Original))

                    ScriviActLog(strDitta, strActLogProg, strActLogNomOggLog, "ACCCRM", strChiave, "A", "D", _
                        "DELETE: " & strActLogDesLog & " (" & strChiave.Substring(strChiave.IndexOf(",") + 1) & ")")
                End If
                strExec = "DELETE FROM acccrm" & _
                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND opcr_opnome = " & CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_opnome", DataRowVersion.Original)) & _
                            " AND opcr_alopnome = " & CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_alopnome", DataRowVersion.Original))
                Execute(strExec, , Nothing)
                ' Accepting the deleted row removes it from the table, so a retry does not delete
                ' it again.
                drrTemp(intLoop).AcceptChanges()
            Next
            '**************************************************************************************
            objResult = False
            '*** INSERT
            drrTemp = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)

            ' The INSERT head (table and field list) is built once and reused for every added row.
            strinsert = "INSERT INTO acccrm " & _
                        GetQueryInsertField(dttTable, "opcr_")

            ' Inserts are not logged, and each row is accepted after its INSERT.
            For intLoop = 0 To drrTemp.Length - 1
                strMySQL = GetQueryInsertValue(dttTable, drrTemp(intLoop), "opcr_")
                Execute(strinsert & " VALUES " & strMySQL, , Nothing)
                drrTemp(intLoop).AcceptChanges()
            Next
            '*** UPDATE
            drrTemp = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)

            ' Updates are logged and matched by Original key values, so a change to the operator
            ' columns themselves still finds the stored row.
            For intLoop = 0 To drrTemp.Length - 1

                '*** LOGTRACKING
                If strActLogProg <> "" Then
                    strChiave = CLN__STD.CStrSQL(strDitta) & "," & _
                        CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_opnome", DataRowVersion.Original)) & "," & _
                        CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_alopnome", DataRowVersion.Original))

                    ScriviActLog(strDitta, strActLogProg, strActLogNomOggLog, "acccrm", strChiave, "M", "D", _
                        "UPDATE: " & strActLogDesLog & " (" & strChiave.Substring(strChiave.IndexOf(",") + 1) & ")")
                End If
                strExec = "UPDATE acccrm SET " & _
                                GetQueryUpdate(dttTable, drrTemp(intLoop), "opcr_") & _
                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND opcr_opnome = " & CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_opnome", DataRowVersion.Original)) & _
                            " AND opcr_alopnome = " & CLN__STD.CStrSQL(drrTemp(intLoop)("opcr_alopnome", DataRowVersion.Original))
                Execute(strExec, , Nothing)
                drrTemp(intLoop).AcceptChanges()
            Next

            Return True

        Catch Err As Exception
            Try
                ' The inner Try keeps a failing RejectChanges from hiding the original error.
                ' intLoop still points at the row that failed.
                If objResult = True Then drrTemp(intLoop).RejectChanges()
            Catch
            End Try
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetDataAgenda(ByVal strDitta As String, ByVal strDataStart As String, _
            ByVal strDataEnd As String, ByVal strBusUser As String, _
            ByRef bDaeseguire As Boolean, ByRef bEseguito As Boolean, ByRef bAnnullato As Boolean, _
            ByRef dttOut As DataTable) As Boolean

        Try

            ' Forwards to GetDataAgendaSTD, adding True after strBusUser; the three status flags
            ' and dttOut pass through by reference.
            Return GetDataAgendaSTD(strDitta, strDataStart, strDataEnd, strBusUser, True, _
                    bDaeseguire, bEseguito, bAnnullato, dttOut)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the other operators that the current user has in acccrm for strDitta, excluding the
    ''' user themselves.
    ''' </summary>
    Public Overridable Function GetUserAgenda(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String
        Try
            strMySQL = "SELECT opcr_alopnome AS cod FROM acccrm" & _
            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
            " AND opcr_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
            " AND opcr_alopnome <> " & CLN__STD.CStrSQL(oApp.User.Nome) & _
            " ORDER BY codditt, opcr_opnome, opcr_alopnome"

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

#End Region

#Region "Spamq"

    ''' <summary>
    ''' Returns, in column xx_email, the addresses of the user's own accounts and of the accounts
    ''' shared with them. An address reached both ways appears twice.
    ''' </summary>
    Public Overridable Function Trovaindirizzi(ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT DISTINCT em_email AS xx_email" & _
                " FROM emailconf " & _
                " WHERE em_user = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " UNION ALL SELECT DISTINCT eda_mailserver AS xx_email" & _
                " FROM emaildac " & _
                " WHERE eda_operat = " & CLN__STD.CStrSQL(oApp.User.Nome)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function TrovaEmailDaSpedire(ByVal strCartella As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the recipient rows of message lId in company strDitta.
    ''' </summary>
    Public Overridable Function TrovaDestinatari(ByVal strDitta As String, ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT emaildes.* FROM emaildes" & _
                " WHERE emd_id = " & CLN__STD.NTSCInt(lId) & _
                "   AND codditt = " & CLN__STD.CStrSQL(strDitta)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns all attachment rows of message lId in company strDitta, including those with an
    ''' ema_cid.
    ''' </summary>
    Public Overridable Function TrovaAllegatiInri(ByVal strDitta As String, ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Try
            strMySQL = "SELECT emailall.* FROM emailall" & _
                " WHERE ema_id = " & CLN__STD.NTSCInt(lId) & _
                " AND codditt = " & CLN__STD.CStrSQL(strDitta)

            dttOut = OpenRecordset(strMySQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function

#End Region

#Region "Operazioni Email"

    ''' <summary>
    ''' Finds the inbox messages of an account that meet one rule condition, identified by strCond.
    ''' An unknown code returns False and leaves dttOut unchanged. The emaildes LEFT JOIN gives one
    ''' row per recipient, so a message can appear more than once.
    ''' </summary>
    Public Overridable Function CercaEmailDaApplicareRegola(ByVal strEmail As String, ByVal strCond As String, _
            ByVal strVal As String, ByRef dttOut As DataTable) As Boolean
        Dim strMySQL As String = ""
        Dim strWhere As String = ""
        Try
            Select Case strCond
                ' For a domain rule, any '@' in strVal is removed and one is put back in front, so
                ' "@acme.it" and "acme.it" both become LIKE '%@acme.it'.
                Case "DOM"  '*** NOME DOMINIO
                    strWhere = "em_mitt LIKE " & CLN__STD.CStrSQL("%@" & strVal.Replace("@", ""))
                Case "IND"  '*** INDIRIZZO
                    strWhere = "em_mitt = " & CLN__STD.CStrSQL(strVal)
                ' The recipient cases test emd_dest together with a recipient type, 'C' or 'T'.
                ' They only match through the emaildes join.
                Case "INC"  '*** SE E' IN COPIA
                    strWhere = "emd_dest = " & CLN__STD.CStrSQL(strVal) & "AND emd_tipodes = " & CLN__STD.CStrSQL("C")
                Case "INA"  '*** SE E' IN CONOSCENZA
                    strWhere = "emd_dest = " & CLN__STD.CStrSQL(strVal) & "AND emd_tipodes = " & CLN__STD.CStrSQL("T")
                Case "TOG"  '*** OGGETTO CONTIENE STRINGA
                    strWhere = "em_oggetto LIKE " & CLN__STD.CStrSQL("%" & CLN__STD.NTSCStr(strVal) & "%")
                Case Else
                    Return False
            End Select

            ' Only the folder that oApp.Tr returns for "Posta in arrivo" is searched, so rules
            ' never act on messages already moved elsewhere.
            strMySQL = "SELECT emails.codditt, em_id, em_mailserver FROM emails " & _
                " LEFT JOIN emaildes ON emails.codditt = emaildes.codditt AND em_id = emd_id " & _
                " WHERE em_mailserver = " & CLN__STD.CStrSQL(strEmail) & _
                " AND em_cartella = " & CLN__STD.CStrSQL(oApp.Tr(Me, 129194209139285733, "Posta in arrivo")) & _
                " AND " & strWhere

            dttOut = OpenRecordset(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Applies a rule action to one message row. Only "SPO" (move) is handled; any other action
    ''' returns False. The target folder must exist in emaildir for strEmailSPO, and in strDittaSPO
    ''' when that is given; otherwise nothing changes and the result is False.
    ''' </summary>
    Public Overridable Function ApplicaRegola(ByVal strAzione As String, ByVal strValAzione As String, _
            ByVal strDittaSPO As String, ByVal strEmailSPO As String, ByVal strValoreSPO As String, _
            ByVal dtrEmail As DataRow) As Boolean
        Dim dttTrovato As DataTable
        Dim strMySQL As String = ""
        Dim strWhere As String = ""
        Dim strSet As String = ""

        Try

            Select Case strAzione
                ' The lookup confirms that the target path exists before the message is pointed at
                ' it.
                Case "SPO" '*** SPOSTA IN:
                    strMySQL = "SELECT codditt, ed_cartella FROM emaildir " & _
                                " WHERE ed_mailserver = " & CLN__STD.CStrSQL(strEmailSPO) & _
                                " AND ed_cartella = " & CLN__STD.CStrSQL(strValoreSPO)

                    If strDittaSPO <> "" Then strMySQL = strMySQL & " AND codditt = " & CLN__STD.CStrSQL(strDittaSPO)
                    dttTrovato = OpenRecordset(strMySQL)

                    If dttTrovato.Rows.Count = 0 Then Return False

                    ' When the target company differs from the message's company, the UPDATE only
                    ' applies to a message linked to a document, opportunity, activity, contract
                    ' or call. A message without any link is left where it is, yet the method
                    ' still returns True.
                    If strDittaSPO <> CLN__STD.NTSCStr(dtrEmail("codditt")) Then
                        strWhere = "(em_numord <> 0 OR em_codoppo <> 0 OR em_codcrac <> 0 OR em_numcontr <> 0 OR em_codchia <> 0)"
                    End If
                    strSet = "em_cartella = " & CLN__STD.CStrSQL(strValoreSPO) & _
                            ", em_mailserver = " & CLN__STD.CStrSQL(strEmailSPO) & _
                            ", codditt = " & CLN__STD.CStrSQL(strDittaSPO)

                Case Else
                    Return False
            End Select

            ' Folder, account and company are changed in one statement. Recipient and attachment
            ' rows keep their company here.
            strMySQL = "UPDATE emails SET " & strSet & _
                " WHERE em_id = " & CLN__STD.NTSCInt(dtrEmail("em_id"))

            If strWhere <> "" Then strMySQL = strMySQL & " AND " & strWhere

            Execute(strMySQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strMySQL, oApp.InfoError))
        End Try
    End Function
#End Region
End Class
