' Reads and deletes saved print settings kept in the REGPROP and REGDIR tables, and builds and
' runs the data queries for a CRM print over leads, opportunities, activities or offers. Settings
' work goes through the DBPRC connection, while company data goes through DBAZI. For a CRM user,
' RiempiTmpTable first fills TTSUBQCRM under a numeric instid, and GetDataGraa then keeps only
' leads matching that instid, so the two must be called in that order with the same number. Errors
' are handled in one of two ways: some methods log through GestError and return the Boolean
' default False, while the others wrap GestError's text in an NTSException and throw it.
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Data-access class for the CRM print; every method is Overridable and works through the query
''' helpers inherited from CLD__BASE.
''' </summary>
Public Class CLDCRSTAM
    Inherits CLD__BASE

    ''' <summary>
    ''' Deletes one saved setting, identified by the strLiv1/strLiv2 pair, from both settings
    ''' tables. Returns True once both deletes have run, even when no rows matched.
    ''' </summary>
    Public Overridable Function CancellaImpostazione(strLiv1 As String, strLiv2 As String) As Boolean

        Dim nRec As Integer = 0
        Dim strSQL As String = ""

        Try

            'Cancello inizialmente i dati dalla tabella REGPROP
            strSQL = "DELETE FROM REGPROP " & _
                "WHERE rp_liv1 = " & CStrSQL(strLiv1) & " AND " & _
                        "rp_liv2 = " & CStrSQL(strLiv2)

            ' nRec receives the affected-row count, but it is not checked, so deleting zero rows
            ' still counts as success.
            nRec = Execute(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            'Cancello successivamente dati dalla tabella REGDIR
            strSQL = "DELETE FROM REGDIR " & _
                "WHERE rd_liv1 = " & CStrSQL(strLiv1) & " AND " & _
                        "rd_liv2 = " & CStrSQL(strLiv2)

            ' The REGDIR delete runs after the REGPROP delete in a separate statement with no
            ' transaction shown here, so if this second delete fails, the properties are already
            ' gone.
            nRec = Execute(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            Return True

        Catch ex As Exception

            ' The error is logged and swallowed, so the function ends without a Return and yields
            ' False.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Tells whether any setting whose second key starts with SAVE_ exists under strLiv1. TOP 1 is
    ''' used because only existence matters.
    ''' </summary>
    Public Overridable Function EsistonoImpostazioni(strLiv1 As String) As Boolean

        Dim strSQL As String = ""
        Dim dttSeim As New DataTable

        Try

            'Verifico se esistono impostazioni salvate al livello dell'utente corrente
            strSQL = "SELECT TOP 1 rd_liv1 FROM REGDIR " & _
                "WHERE rd_liv1 = " & CStrSQL(strLiv1) & " AND " & _
                        "rd_liv2 LIKE 'SAVE_%' " & _
                        "ORDER BY rd_liv1, rd_liv2, rd_liv3"

            dttSeim = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            ' An empty result means no saved setting, so the method returns False; any row means
            ' True.
            If dttSeim.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception

            ' Failures are logged, not thrown, and the function returns False, which callers
            ' cannot tell apart from "no settings".
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            'Rilascio risorse
            dttSeim.Clear()
            dttSeim.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Fills dttSeim with one row per saved BSCRSTAM setting that the current user may use. xx_nome
    ''' gets the rp_liv2 key and xx_titolo gets the stored EDTITOLO value. The caller must pass an
    ''' existing table that does not already have these two columns, because Columns.Add throws on a
    ''' duplicate name.
    ''' </summary>
    Public Overridable Function GetDataImpostazioni(ByRef dttSeim As DataTable) As Boolean

        Dim dttSis As New DataTable
        Dim dttUte As New DataTable
        Dim nRec As Integer = 0
        Dim strSplit() As String
        Dim strSQL As String
        Dim i As Integer = 0
        Dim bValido As Boolean = False

        strSQL = ""

        Try

            'Creo tabella in cui mettere i dati
            dttSeim.Columns.Add("xx_nome", GetType(String))
            ' The column order matters: Rows.Add below passes its values positionally, name first
            ' and title first.
            dttSeim.Columns.Add("xx_titolo", GetType(String))

            'Cerco le impostazioni salvate
            strSQL = "SELECT * FROM REGPROP " & _
                     "WHERE rp_liv1 = 'BSCRSTAM' AND " & _
                            "rp_liv2 LIKE 'SAVE_%' AND " & _
                        "rp_liv3 = '.' AND " & _
                        "rp_idut = ' ' AND " & _
                            "rp_idaz = ' ' AND " & _
                            "rp_idtdoc = ' ' AND " & _
                            "UPPER(rp_nomprop) = 'EDTITOLO' " & _
                        "ORDER BY rp_liv2"

            ' Only system-level entries are read, meaning those with blank user, company and
            ' document type, so each saved setting appears once, ordered by its rp_liv2 key.
            dttSis = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            If dttSis.Rows.Count > 0 Then

                ' For each saved setting, the allowed-operator list is looked up under exactly the
                ' same six keys as the title row.
                For nRec = 0 To dttSis.Rows.Count - 1

                    ' Controllo se l'utente ha effettivamente abilitazioni per la stampa 
                    strSQL = "SELECT rp_valprop FROM REGPROP " & _
                             "WHERE rp_liv1 = " & CStrSQL(dttSis.Rows(nRec)("rp_liv1")) & " AND " & _
                                   "rp_liv2 = " & CStrSQL(dttSis.Rows(nRec)("rp_liv2")) & " AND " & _
                                   "rp_liv3 = " & CStrSQL(dttSis.Rows(nRec)("rp_liv3")) & " AND " & _
                                   "rp_idut = " & CStrSQL(dttSis.Rows(nRec)("rp_idut")) & " AND " & _
                                   "rp_idaz = " & CStrSQL(dttSis.Rows(nRec)("rp_idaz")) & " AND " & _
                                   "rp_idtdoc = " & CStrSQL(dttSis.Rows(nRec)("rp_idtdoc")) & " AND " & _
                                   "UPPER(rp_nomprop) = 'OPERATORIABILITATI' AND " & _
                                   "rp_valprop IS NOT NULL"

                    ' dttUte is replaced on each pass, and only the last table is released in
                    ' Finally.
                    dttUte = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

                    bValido = False

                    ' With no OPERATORIABILITATI row, the setting has no restriction and every
                    ' user may see it.
                    If dttUte.Rows.Count = 0 Then
                        bValido = True
                    Else
                        ' The allowed list is a semicolon-separated string. For example,
                        ' "USER1;USER2" splits into two names that are compared one by one.
                        strSplit = dttUte.Rows(0).Item("rp_valprop").ToString.Split(";"c)

                        For i = 0 To strSplit.Length - 1
                            If strSplit(i).Trim <> "" Then
                                ' Names are compared case-insensitively with UCase against the
                                ' logged-in user's name, and the first match stops the loop.
                                If UCase(strSplit(i)) = UCase(oApp.User.Nome) Then
                                    bValido = True
                                    Exit For
                                End If
                            Else
                                ' A blank element also validates. A stored value of "" splits into
                                ' one empty string, so an empty list admits every user.
                                bValido = True
                            End If

                        Next
                    End If

                    If bValido = True Then
                        ' NTSCStr turns the database values into strings before they are added as
                        ' the name and title columns.
                        dttSeim.Rows.Add(NTSCStr(dttSis.Rows(nRec)("rp_liv2")), NTSCStr(dttSis.Rows(nRec)("rp_valprop")))
                        ' AcceptChanges leaves the added rows in the Unchanged state, so the table
                        ' looks freshly loaded to whoever consumes it.
                        dttSeim.AcceptChanges()
                    End If

                Next

            End If

            Return True

        Catch ex As Exception
            ' Unlike the boolean lookups above, a failure here is thrown as an NTSException built
            ' from GestError, with the last SQL text attached.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally
            ' Both work tables are cleared and disposed even after an exception. The caller's
            ' dttSeim is left untouched.
            dttSis.Clear()
            dttSis.Dispose()
            dttUte.Clear()
            dttUte.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Returns strSQL as it stands after TraduciWhere has processed the incoming filter string,
    ''' starting from an empty string.
    ''' </summary>
    Public Overridable Function GetQueryStampaWord(strFiltriIn As String) As String

        Dim strSQL As String = ""

        Try

            ' Any exception from the translation is rethrown as an NTSException carrying the
            ' partially built strSQL.
            TraduciWhere(strFiltriIn, strSQL)

            Return strSQL

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Checks whether a setting with exactly this strLiv1/strLiv2 pair already exists in REGDIR,
    ''' for example before a new save would overwrite it.
    ''' </summary>
    Public Overridable Function ImpostazioneGiaEsistente(strLiv1 As String, strLiv2 As String) As Boolean

        Dim strSQL As String = ""
        Dim dttSeim As New DataTable

        Try

            'Verifico se esiste gia' l'impostazione indicata
            strSQL = "SELECT rd_liv1 FROM REGDIR " & _
                "WHERE rd_liv1 = " & CStrSQL(strLiv1) & " AND " & _
                        "rd_liv2 = " & CStrSQL(strLiv2) & " " & _
                        "ORDER BY rd_liv1, rd_liv2, rd_liv3"

            ' Any returned row counts as "exists"; the ORDER BY does not change the outcome.
            dttSeim = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, Nothing)

            If dttSeim.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception

            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            'Rilascio risorse
            dttSeim.Clear()
            dttSeim.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Shortcut overload that always applies the lead-visibility filter by passing bModCRM = True.
    ''' </summary>
    Public Overridable Function RiempiTmpTable(strDitta As String, lIITtsubqcrm As Integer,
                                               strTipoStampa As String, strOpinc As String) As Boolean

        Try
            Return RiempiTmpTable(strDitta, lIITtsubqcrm, strTipoStampa, strOpinc, True)
        Catch ex As Exception
            ' The five-argument overload throws NTSException on failure. This catch logs it
            ' instead, so this overload returns False rather than throwing.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Inserts into TTSUBQCRM, under instid lIITtsubqcrm, the distinct account, destination and
    ''' lead triples of the company's leads that pass the optional visibility and assignee filters.
    ''' GetDataGraa later filters on the same instid.
    ''' </summary>
    Public Overridable Function RiempiTmpTable(strDitta As String, lIITtsubqcrm As Integer,
                                               strTipoStampa As String, strOpinc As String, bModCRM As Boolean) As Boolean

        Dim strSQL As String = ""
        Try

            Dim oRet As Object = Nothing
            ' The list holds the arguments in parameter order so that a custom extension receives
            ' them as the method got them.
            Dim listParam As New ArrayList(New Object() {strDitta, lIITtsubqcrm, strTipoStampa, strOpinc, bModCRM})

            ' ** INVOCO LE EVENTUALI ESTENSIONI
            If CheckInvokeCustomFunction(Me.CustomClass, Me,
              System.Reflection.MethodBase.GetCurrentMethod(), listParam, oRet) Then Return oRet

            'Preparo la prima parte della query che inserirà i LIITtsubqcrm necessari al cliente
            strSQL = "INSERT INTO TTSUBQCRM (codditt, instid, sc_conto, sc_coddest, sc_codlead) SELECT DISTINCT " &
                     CStrSQL(strDitta) & ", " & lIITtsubqcrm & ", le_conto, le_coddest, le_codlead " &
                     "FROM leads"

            'Gestione del filtro per Opportunità Incaricato
            If strOpinc.Trim <> "" Then
                ' Joins can only go before the WHERE clause, so the assignee filter is split into
                ' two Select Case blocks on strTipoStampa: this one adds the tables, and the one
                ' below adds the conditions. Type "L" needs no join, because its condition is a
                ' subquery.
                Select Case strTipoStampa
                    Case "O"
                        ' Joining opportun can yield several rows per lead, and SELECT DISTINCT
                        ' collapses them to one insert per lead triple.
                        strSQL &= " INNER JOIN opportun ON leads.codditt = opportun.codditt AND leads.le_codlead = opportun.op_codlead"
                    Case "A"
                        ' For activities, the join goes through cract to cractopp, which holds the
                        ' cap_opcrmincpr column used in the condition below.
                        strSQL &= " INNER JOIN cract ON leads.codditt = cract.codditt AND leads.le_codlead = cract.ca_codlead " &
                                  "INNER JOIN cractopp ON cract.codditt = cractopp.codditt AND cract.ca_codcrac = cractopp.cap_codcrac"
                    Case "T"
                        strSQL &= " INNER JOIN testoff ON leads.codditt = testoff.codditt AND leads.le_codlead = testoff.td_codlead"
                End Select
            End If

            'Aggiungo il filtro per ditta
            strSQL &= " WHERE leads.codditt = " & CStrSQL(strDitta)

            'Aggiungo il filtro per Visibilità LEADS
            If bModCRM Then
                ' With bModCRM set, only leads returned by SubQueryFiltroLeadVis for this company
                ' are kept.
                strSQL &= " AND leads.le_codlead IN " & SubQueryFiltroLeadVis(strDitta)
            End If

            'Aggiungo il filtro per Opportunità incaricato (se richiesto)
            If strOpinc.Trim <> "" Then
                ' A strTipoStampa value other than L, O, A or T adds neither a join nor a
                ' condition, so the assignee filter is ignored for it.
                Select Case strTipoStampa
                    Case "L"
                        ' For leads, the assignee must appear in acclead for that lead with
                        ' opcr_crmvis = 'S'.
                        strSQL &= " AND le_codlead IN (SELECT opcr_codlead FROM acclead WHERE codditt = " & CStrSQL(strDitta) & " AND opcr_opnome = " & CStrSQL(strOpinc) & " AND opcr_crmvis = 'S')"
                    Case "O"
                        strSQL &= " AND op_opnomeinc = " & CStrSQL(strOpinc)
                    Case "A"
                        strSQL &= " AND cap_opcrmincpr = " & CStrSQL(strOpinc)
                    Case "T"
                        strSQL &= " AND td_opnomeinc = " & CStrSQL(strOpinc)
                End Select
            End If

            ' The insert runs on the company database (DBAZI), the same connection GetDataGraa
            ' reads TTSUBQCRM from.
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Checks that strCodice exists in the table named by strTabella (ORGANIG, LEADS or OPPORTUN)
    ''' and, when it does, returns its description in strDescrizione. When no row is found,
    ''' strDescrizione keeps the caller's value.
    ''' </summary>
    Public Overridable Function ValidaCodice(strDitta As String, strTabella As String,
                                             strCodice As String, ByRef strDescrizione As String) As Boolean

        Dim strSQL As String = ""
        Dim dttCod As New DataTable

        Try

            ' The table name is matched in upper case, but the original strTabella text is what
            ' gets concatenated into the FROM clause for ORGANIG and LEADS.
            Select Case UCase(strTabella)
                Case "ORGANIG"
                    ' The code is converted with NTSCInt, so these tables are looked up by numeric
                    ' key. Only organigram rows with og_tipork 'I' qualify.
                    strSQL = "SELECT og_descont, og_descont2 FROM " & strTabella & " WHERE codditt = " & CStrSQL(strDitta) & " AND og_progr = " & NTSCInt(strCodice) & " AND og_tipork = 'I'"
                Case "LEADS"
                    strSQL = "SELECT le_descr1 FROM " & strTabella & " WHERE codditt = " & CStrSQL(strDitta) & " AND le_codlead = " & NTSCInt(strCodice)
                Case "OPPORTUN"
                    strSQL = "SELECT op_oggetto FROM opportun WHERE codditt = " & CStrSQL(strDitta) & " AND op_codoppo = " & NTSCInt(strCodice)
            End Select

            dttCod = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttCod.Rows.Count = 0 Then
                Return False
            End If

            Select Case UCase(strTabella)
                Case "ORGANIG"
                    ' The ORGANIG description joins og_descont and og_descont2 with a space. For
                    ' example, "A" and "B" give "A B".
                    strDescrizione = NTSCStr(dttCod.Rows(0).Item("og_descont")) & " " & NTSCStr(dttCod.Rows(0).Item("og_descont2"))
                Case "LEADS"
                    strDescrizione = NTSCStr(dttCod.Rows(0).Item("le_descr1"))
                Case "OPPORTUN"
                    strDescrizione = NTSCStr(dttCod.Rows(0).Item("op_oggetto"))
            End Select

            Return True

        Catch ex As Exception

            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            'Rilascio risorse
            dttCod.Clear()
            dttCod.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Runs the caller's complete SQL text on the company database and returns the result table
    ''' through dttOut. Failures are thrown as NTSException with the SQL attached.
    ''' </summary>
    Public Overridable Function GetQueryResult(strIn As String, ByRef dttOut As DataTable) As Boolean

        Try
            dttOut = OpenRecordset(strIn, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strIn, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Builds and loads the main print data into table "TABELLA" of ds. nGraaTipoStampa selects the
    ''' source: 0 is leads, 1 opportunities, 2 activities and 3 offers. For leads and opportunities,
    ''' it then fills the description columns that the query leaves blank.
    ''' </summary>
    Public Overridable Function GetDataGraa(strDitta As String, nGraaTipoStampa As Integer, bGraaIsCrmUser As Boolean, strGraaWhere As String, lGraaIITtsubqcrm As Integer, ByRef ds As DataSet) As Boolean

        Dim dttRes As New DataTable
        Dim nRec As Integer = 0
        Dim strSQL As String = ""
        Dim strDesopinc As String = ""

        Try

            ' Ricerco i dati principali della stampa
            Select Case nGraaTipoStampa
                ' Columns that may be NULL after the LEFT JOINs are mapped to 0 or '', so the
                ' NTSCInt and NTSCStr tests in the loop below can skip lookups. The xx_ and xxx_
                ' columns start empty and are filled in row by row later.
                Case 0
                    strSQL = "SELECT leads.*, " &
                             "'' AS xx_opinc, " &
                             "'' AS xx_categ, " &
                             "an_descr1 AS xx_conto, " &
                             "CASE WHEN tabcage.tb_descage IS NULL THEN '' ELSE tabcage.tb_descage END AS xx_codcage, " &
                             "CASE WHEN og_progr IS NULL THEN 0 ELSE og_progr END AS og_progr, " &
                             "og_indir, " &
                             "og_cap, " &
                             "og_citta, " &
                             "og_prov, " &
                             "og_telef, " &
                             "og_fax, " &
                             "og_cell, " &
                             "og_email, " &
                             "CASE WHEN og_conto IS NULL THEN 0 ELSE og_conto END AS og_conto, " &
                             "CASE WHEN og_codruaz IS NULL THEN '' ELSE og_codruaz END AS og_codruaz, " &
                             "'' AS xxx_codruaz, " &
                             "'' AS xxx_conto, " &
                             "CASE WHEN og_codcage IS NULL THEN 0 ELSE og_codcage END AS og_codcage, " &
                             "'' AS xxx_codcage " &
                             "FROM leads " &
                             "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt AND leads.le_categ = tabcate.tb_codcate " &
                             "LEFT JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead " &
                             "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt AND leads.le_agente = tabcage.tb_codcage " &
                             "LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto " &
                             "LEFT JOIN organig ON leads.codditt = organig.codditt AND leads.le_codlead = organig.og_codlead"
                ' Every branch joins leads, or reads from it, because the WHERE clause and the
                ' TTSUBQCRM join below refer to leads columns whatever the print type.
                Case 1
                    strSQL = "SELECT opportun.*, " &
                             "le_descr1, " &
                             "le_telef, " &
                             "le_faxtlx, " &
                             "le_cell, " &
                             "tb_destopp AS xx_codtopp, " &
                             "'' AS xx_opinc " &
                             "FROM opportun " &
                             "LEFT JOIN tabtopp ON opportun.codditt = tabtopp.codditt AND opportun.op_codtopp = tabtopp.tb_codtopp " &
                             "LEFT JOIN leads ON opportun.codditt = leads.codditt AND opportun.op_codlead = leads.le_codlead " &
                             "LEFT JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead"
                ' xx_data takes the planned date for activities with status 'D' and the execution
                ' date otherwise; the ORDER BY for type 2 repeats the same expression.
                Case 2
                    strSQL = "SELECT cract.*, " &
                             "CASE WHEN ca_status = 'D' THEN ca_dataprev ELSE ca_dataes END AS xx_data, " &
                             "tb_destaco AS xx_codtaco, " &
                             "op_oggetto " &
                             "FROM cract " &
                             "LEFT JOIN tabtaco ON cract.codditt = tabtaco.codditt AND cract.ca_codtaco = tabtaco.tb_codtaco " &
                             "LEFT JOIN opportun ON cract.codditt = opportun.codditt AND cract.ca_codoppo = opportun.op_codoppo " &
                             "LEFT JOIN leads ON cract.codditt = leads.codditt AND cract.ca_codlead = leads.le_codlead"
                Case 3
                    strSQL = "SELECT testoff.*, " &
                             "le_descr1, " &
                             "le_descr2 " &
                             "FROM testoff " &
                             "LEFT JOIN leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead"
            End Select

            ' TTSUBQCRM is matched on all four key columns that RiempiTmpTable wrote: company,
            ' lead, account and destination.
            If bGraaIsCrmUser Then
                strSQL &= " LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt AND leads.le_codlead = TTSUBQCRM.sc_codlead AND leads.le_conto = TTSUBQCRM.sc_conto AND leads.le_coddest = TTSUBQCRM.sc_coddest"
            End If

            ' strGraaWhere is pasted straight after the company condition, so it must be empty or
            ' start with a connective such as " AND". For a CRM user, the instid test on the LEFT
            ' JOINed table drops every lead with no matching TTSUBQCRM row, because NULL never
            ' equals the number.
            strSQL &= " WHERE leads.codditt = " & CStrSQL(strDitta) &
                      strGraaWhere &
                      IIf(bGraaIsCrmUser, " AND TTSUBQCRM.instid = " & lGraaIITtsubqcrm, "").ToString


            'Aggiunta dell'ORDER BY ad impedire il riordinamento (e la perdita delle peculiarità)
            'Ogni caso diverso richiede questa personalizzazione (normalmente la query in ingresso 
            'arriva già ordinata)
            Select Case nGraaTipoStampa
                ' The ORDER BY is rebuilt here for each print type, so the rows keep the order
                ' each layout expects.
                Case 0
                    strSQL &= " ORDER BY le_descr1, le_codlead"
                Case 1
                    strSQL &= " ORDER BY op_datopp DESC, op_codoppo"
                Case 2
                    ' Activities are grouped by lead name and code, then sorted by the same
                    ' planned-or-executed date as xx_data.
                    strSQL &= " ORDER BY le_descr1, le_codlead, CASE WHEN ca_status = 'D' THEN ca_dataprev ELSE ca_dataes END"
                Case 3
                    strSQL &= " ORDER BY td_datord, td_serie, td_numord, td_vers"
            End Select

            ' This OpenRecordset overload returns a DataSet whose result table is named "TABELLA",
            ' the name used in all the loops below.
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABELLA", Nothing, Nothing)

            ' Gestione SGS LEADS: Ciclo la tabella principale della stampa per ricercare l'Organigramma, la descrizione 
            ' dell'opportunità incaricato, il contatto etc.....
            Select Case nGraaTipoStampa
                ' Only lead prints (type 0) get per-row lookups for the assignee, contact,
                ' geographic area and agent. Opportunity prints (type 1) get only the assignee;
                ' types 2 and 3 are returned as loaded.
                Case 0

                    ' Each lookup below is a separate query per row, so a print of N leads issues
                    ' up to four extra queries per lead.
                    For nRec = 0 To ds.Tables("TABELLA").Rows.Count - 1
                        ' --> Descrizione Opportunità incaricato
                        If RitornaDesopinc(strDitta, NTSCInt(ds.Tables("TABELLA").Rows(nRec)("le_opinc")), strDesopinc) Then
                            ds.Tables("TABELLA").Rows(nRec)("xx_opinc") = strDesopinc
                        End If

                        ' --> Descrizione Contatto
                        If NTSCInt(ds.Tables("TABELLA").Rows(nRec)("og_conto")) > 0 Then
                            ' The contact name is read from anagra using the organigram's
                            ' og_conto, which the CASE in the main query turns into 0 when it is
                            ' missing.
                            strSQL = "SELECT an_descr1 " &
                                     "FROM anagra " &
                                     "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                                           "an_conto = " & NTSCInt(ds.Tables("TABELLA").Rows(nRec)("og_conto"))

                            dttRes = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                            ' When the account is not found, xxx_conto keeps the empty string set
                            ' by the main query.
                            If dttRes.Rows.Count > 0 Then
                                ds.Tables("TABELLA").Rows(nRec)("xxx_conto") = NTSCStr(dttRes.Rows(0).Item("an_descr1"))
                            End If

                            dttRes.Clear()
                            dttRes.Dispose()

                        End If

                        ' --> Descrizione Area Geografica
                        If NTSCStr(ds.Tables("TABELLA").Rows(nRec)("og_codruaz")).Trim <> "" Then
                            ' The area lookup in tabruaz filters only on the area code, with no
                            ' company condition.
                            strSQL = "SELECT tb_desruaz " &
                                     "FROM tabruaz " &
                                     "WHERE tb_codruaz = " & CStrSQL(NTSCStr(ds.Tables("TABELLA").Rows(nRec)("og_codruaz")))

                            dttRes = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                            If dttRes.Rows.Count > 0 Then
                                ds.Tables("TABELLA").Rows(nRec)("xxx_codruaz") = NTSCStr(dttRes.Rows(0).Item("tb_desruaz"))
                            End If

                            dttRes.Clear()
                            dttRes.Dispose()

                        End If

                        ' --> Descrizione Agente
                        If NTSCInt(ds.Tables("TABELLA").Rows(nRec)("og_codcage")) > 0 Then
                            ' The agent description comes from the organigram's og_codcage;
                            ' xx_codcage already holds the lead's own agent from the join.
                            strSQL = "SELECT tb_descage " &
                                     "FROM tabcage " &
                                     "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                                           "tb_codcage = " & NTSCInt(ds.Tables("TABELLA").Rows(nRec)("og_codcage"))

                            dttRes = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                            If dttRes.Rows.Count > 0 Then
                                ds.Tables("TABELLA").Rows(nRec)("xxx_codcage") = NTSCStr(dttRes.Rows(0).Item("tb_descage"))
                            End If

                            dttRes.Clear()
                            dttRes.Dispose()

                        End If

                    Next

                ' For opportunities, only xx_opinc is filled, from op_opinc, using the same
                ' RitornaDesopinc lookup as for leads.
                Case 1

                    For nRec = 0 To ds.Tables("TABELLA").Rows.Count - 1
                        ' --> Descrizione Opportunità incaricato
                        If RitornaDesopinc(strDitta, NTSCInt(ds.Tables("TABELLA").Rows(nRec)("op_opinc")), strDesopinc) Then
                            ds.Tables("TABELLA").Rows(nRec)("xx_opinc") = strDesopinc
                        End If
                    Next

            End Select

            ' Accept changes sulla tabella principale
            ds.Tables("TABELLA").AcceptChanges()

            ' The AcceptChanges just above marks the filled-in description columns as unchanged,
            ' so the table presents no pending edits to whatever prints it.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally

            ' Rilascio risorse
            dttRes.Clear()
            ' dttRes may already have been disposed inside the loop; clearing and disposing it
            ' again here also covers the case of an exception.
            dttRes.Dispose()


        End Try

    End Function

    ''' <summary>
    ''' Returns in strDesopinc the organigram name for progressive number lOpinc, built as
    ''' og_descont2 followed by og_descont. The method returns False when there is no such entry or
    ''' it has no name.
    ''' </summary>
    Public Overridable Function RitornaDesopinc(strDitta As String, lOpinc As Integer, ByRef strDesopinc As String) As Boolean

        Dim dttOpinc As New DataTable
        Dim strSQL As String = ""

        Try
            ' The output is reset first, so a False result always comes with an empty string.
            strDesopinc = ""

            ' Zero means no assignee, so the lookup is skipped.
            If lOpinc = 0 Then
                Return False
            End If

            ' NULL parts become '' before they are concatenated and trimmed. For example,
            ' og_descont2 NULL with og_descont "B" gives " B", which trims to "B". The WHERE
            ' clause keeps only rows where at least one part is not NULL.
            strSQL = "SELECT LTRIM(RTRIM(CASE WHEN og_descont2 IS NULL THEN '' ELSE og_descont2 END + ' ' + CASE WHEN og_descont IS NULL THEN '' ELSE og_descont END)) AS og_descont " & _
                     "FROM organig " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND og_progr = " & lOpinc & " AND " & _
                           "((og_descont2 IS NOT NULL OR og_descont IS NOT NULL) OR (LTRIM(RTRIM(og_descont2)) <> '' OR LTRIM(RTRIM(og_descont)) <> ''))"

            dttOpinc = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttOpinc.Rows.Count = 0 Then
                Return False
            End If

            ' Only the first matching row is used.
            strDesopinc = NTSCStr(dttOpinc.Rows(0).Item("og_descont"))

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally

            ' Rilascio Risorse
            dttOpinc.Clear()
            dttOpinc.Dispose()


        End Try


    End Function

    ''' <summary>
    ''' Loads the lead lCodlead of the company, together with its account name, category and channel
    ''' descriptions, into dttOut. The method returns False when the lead does not exist.
    ''' </summary>
    Public Overridable Function RitornaDatiLead(strDitta As String, lCodlead As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' LEFT JOINs keep the lead even when its account, category or channel is missing; the
            ' descriptions are then NULL.
            strSQL = "SELECT leads.*, an_descr1, tb_descate, tb_descana " &
                     "FROM leads " &
                     "LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto " &
                     "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt AND leads.le_categ = tabcate.tb_codcate " &
                     "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana " &
                     "WHERE leads.codditt = " & CStrSQL(strDitta) & " AND le_codlead = " & lCodlead

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' dttOut is assigned even when it is empty, so on False the caller still receives an
            ' empty result table.
            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
