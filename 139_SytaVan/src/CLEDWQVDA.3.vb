' Loads and reshapes the datasets behind a dimensional analysis: the dimension selections, the
' scenario header, the layouts and a further per-analysis table, each read either from the live
' tables or, when bStoricoCaricato is set, from the history tables at strDataoraStoricoCarica.
' History results have their timestamp and operator columns dropped and their table renamed to the
' live name, so the rest of the class handles both sources the same way. FiltriAppo turns a stored
' filter value into a description. It finds the dimension row through RicercaTabdime, which
' searches five shared dimension datasets in a fixed order and returns a one-row copy. Each method
' either rethrows errors as NTSException or raises them as a remote event, depending on
' GestErrorCallThrow.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLDDWQVDA
Imports System.Collections.Generic
Imports System.Linq
Imports SytaVan.VB6STD
Partial Public Class CLEDWQVDA
    Inherits CLE__BASE

    'Ds che verranno passati al QVda FrameWork

    'Serve per sapere su quale dim è stato cliccato il destro

    Public Overridable Function CheckDimensioni() As Boolean
        Dim bReturn As Boolean = False
        Try

            CheckDimensioni = False

            Dim drFound() As DataRow = Nothing
            Dim bAlmenoUnaDim As Boolean = False

            ' At least one dimension must be flagged 'S' in any of the period, customer/supplier,
            ' product or document sets. The four checks are OR-ed, so their order does not matter.
            ' If an error is raised as a remote event rather than rethrown, the function falls
            ' through with its name still set to False.
            drFound = dsPerShared.Tables("TABDIME").Select("xx_perselez = 'S'")
            If drFound.Length > 0 Then bAlmenoUnaDim = True
            drFound = dsCliForShared.Tables("TABDIME").Select("xx_cliselez = 'S'")
            If drFound.Length > 0 Then bAlmenoUnaDim = True
            drFound = dsProShared.Tables("TABDIME").Select("xx_proselez = 'S'")
            If drFound.Length > 0 Then bAlmenoUnaDim = True
            drFound = dsDocuShared.Tables("TABDIME").Select("xx_docselez = 'S'")
            If drFound.Length > 0 Then bAlmenoUnaDim = True

            If bAlmenoUnaDim = False Then
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
    End Function

    Public Overridable Function CaricaUpdateDimensioni() As Boolean
        Dim bReturn As Boolean = False
        Dim ds As DataSet = Nothing
        Try
            'Carica lo storico se ci sono i dati
            If bStoricoCaricato Then
                ' The history read is filtered by the stored timestamp. Dropping ds_dataora and
                ' renaming DWSELSTO to DWSELECT gives the table the same name and columns as the
                ' live read, so the CaricaUpdateTabdime call below works for both branches.
                CType(oCleComm, CLELBMENU).GetDwselsto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)
                ds.Tables("DWSELSTO").Columns.Remove("ds_dataora")
                ds.Tables("DWSELSTO").TableName = "DWSELECT"
                ' AcceptChanges after the column removal and rename leaves the dataset unmodified,
                ' so these adjustments never show up as pending changes.
                ds.AcceptChanges()
            Else
                'carica dallo storico dinamico
                CType(oCleComm, CLELBMENU).GetDwselect(strDittaCorrente, lCoddwim, ds)
            End If

            'aggiorna dsTabDime
            CType(oCleComm, CLELBMENU).CaricaUpdateTabdime(dsTabDimeShared.Tables("TABDIME"), ds.Tables("DWSELECT"))
            bReturn = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    Public Overridable Function GetTabdwimScenario(ByRef ds As DataSet) As Boolean
        Dim bReturn As Boolean = False
        Try
            'GetTabdwim returna anche lo scenario originale a priori di quello utente.
            If bStoricoCaricato Then
                ' In history mode the three audit columns (timestamp, operator, note) are removed
                ' and DWIMSTO is renamed TABDWIM. The caller therefore gets the same shape as the
                ' live GetTabdwim call, which loads the scenario for nTipoScenario.
                CType(oCleComm, CLELBMENU).GetDwimsto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)
                ds.Tables("DWIMSTO").Columns.Remove("tb_dataora") 'solo DWIMSTO
                ds.Tables("DWIMSTO").Columns.Remove("tb_opnome") 'solo DWIMSTO
                ds.Tables("DWIMSTO").Columns.Remove("tb_note1") 'solo DWIMSTO
                ds.Tables("DWIMSTO").TableName = "TABDWIM"
                ds.AcceptChanges()
            Else
                '-- carica un solo scenario a priori il tipo utente ed il tipo originale
                CType(oCleComm, CLELBMENU).GetTabdwim(strDittaCorrente, lCoddwim, nTipoScenario, False, ds)
            End If

            bReturn = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    Public Overridable Function GetDwlayoute(ByRef ds As DataSet) As Boolean
        Dim bReturn As Boolean = False
        Try
            'GetDwlayoute() returna anche quelle di NTSOrig
            If bStoricoCaricato Then
                ' Same rename pattern as above: DWLAYSTO loses dl_dataora and becomes DWLAYOUTE.
                CType(oCleComm, CLELBMENU).GetDwlaysto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)
                ds.Tables("DWLAYSTO").Columns.Remove("dl_dataora") 'solo DWLAYSTO
                ds.Tables("DWLAYSTO").TableName = "DWLAYOUTE"
                ds.AcceptChanges()
            Else
                CType(oCleComm, CLELBMENU).GetDwlayoute(strDittaCorrente, lCoddwim, ds)
            End If

            ' Column defaults are applied from the database before the dataset is published as
            ' dsDwlayouteShared. The company and analysis-code defaults set next then override
            ' those two columns, so rows added later are tied to strDittaCorrente and lCoddwim.
            oCldQvda.SetTableDefaultValueFromDB("DWLAYOUTE", ds)

            dsDwlayouteShared = ds
            dsDwlayouteShared.Tables("DWLAYOUTE").Columns("codditt").DefaultValue = strDittaCorrente
            dsDwlayouteShared.Tables("DWLAYOUTE").Columns("dl_coddwim").DefaultValue = lCoddwim
            ' Clears the pending state so the freshly loaded rows do not count as edits.
            dsDwlayouteShared.Tables("DWLAYOUTE").AcceptChanges()

            bReturn = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    Public Overridable Function GetDwcrus(ByRef ds As DataSet) As Boolean
        Dim bReturn As Boolean = False
        Try
            ' Unlike the other loaders, this one has no history branch: it always reads the live
            ' table.
            CType(oCleComm, CLELBMENU).GetDwcrus(strDittaCorrente, lCoddwim, False, ds)
            oCldQvda.SetTableDefaultValueFromDB("DWCRUS", ds)
            dsDwcrusShared = ds
            ' The column-change handlers are attached to the table of the dataset just loaded, so
            ' edits to dsDwcrusShared reach CrusBeforeColUpdate and CrusAfterColUpdate. They are
            ' attached before the defaults are set and the changes accepted.
            AddHandler dsDwcrusShared.Tables("DWCRUS").ColumnChanging, AddressOf CrusBeforeColUpdate
            AddHandler dsDwcrusShared.Tables("DWCRUS").ColumnChanged, AddressOf CrusAfterColUpdate
            dsDwcrusShared.Tables("DWCRUS").Columns("codditt").DefaultValue = strDittaCorrente
            dsDwcrusShared.Tables("DWCRUS").Columns("dd_coddwim").DefaultValue = lCoddwim
            dsDwcrusShared.Tables("DWCRUS").AcceptChanges()
            ' Resetting the dirty flag after AcceptChanges means only edits made after this load
            ' count as changes.
            bCrusHasChanges = False
            bReturn = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Returns the description for stredValore1 under the dimension lInfiCoddimd, truncated to 255
    ''' characters. It sets strAliasRet to that dimension's alias. The function returns an empty
    ''' string when the dimension is not found, when its display field is a CASE WHEN expression, or
    ''' when an error is reported as an event rather than rethrown. The shared fields strTabellae,
    ''' strFilter1-3 and strTipoCod are overwritten as side effects.
    ''' </summary>
    Public Overridable Function FiltriAppo(ByVal stredValore1 As String, ByRef strAliasRet As String) As String
        FiltriAppo = ""
        Try


            Dim ds As DataSet = Nothing
            Dim strDescrizione As String = ""
            Dim strCampoEcc As String = ""
            Dim lCodDimd As Integer
            Dim punto As Integer
            Dim strAlias As String = ""  'alias (es.: era sottos; ora anagra)
            Dim strSuff As String = ""  'suffisso (es.: sub; oggi sarà cg)
            Dim strTabNome As String = ""  'tabella (es.: tab_sottoscorta)
            Dim strNomCam As String = ""  'nome campo senza tabella (es.: "descr")
            Dim strFieldName As String
            Dim strFieldNamd As String
            Dim dsFiltro As DataSet = Nothing

            Dim bRet As Boolean

            Dim drDbnext() As DataRow

            ' On success, ds holds exactly one TABDIME row whose columns carry tb_ names whichever
            ' source dataset matched. That is why Rows(0) and the tb_ column names are safe to
            ' read here.
            bRet = RicercaTabdime(lInfiCoddimd, ds)
            If bRet Then
                strAlias = NTSCStr(ds.Tables("TABDIME").Rows(0).Item("tb_alias"))
                strFieldName = NTSCStr(ds.Tables("TABDIME").Rows(0).Item("tb_fieldname"))
                strFieldNamd = NTSCStr(ds.Tables("TABDIME").Rows(0).Item("tb_fieldnamd"))
                lCodDimd = NTSCInt(ds.Tables("TABDIME").Rows(0).Item("tb_coddimd"))
            Else
                strAlias = ""
                strFieldName = ""
                strFieldNamd = ""
            End If


            'Caso normale con collegamento
            If strFieldNamd <> "" Then
                'caso standard di gestione del campo da visualizzare
                If strFieldNamd = "anagraCG.an_descr1" Then
                    strFieldNamd = "anagra.an_descr1"
                End If

                ' A standard exception supplies both the table name (strNomCam) and a qualified
                ' field (strCampoEcc). The suffix is the part after its dot.
                If GestisciEccezioniStandardFiltri(lCodDimd, strFieldNamd, strCampoEcc, strNomCam) Then
                    punto = InStr(strCampoEcc, ".")
                    strSuff = Mid$(strCampoEcc, (punto + 1))
                    strTabNome = strNomCam
                Else

                    'gestisce la case nello schema SQL
                    If Left(strFieldNamd, 9).ToUpper = "CASE WHEN" Then
                        strAliasRet = strAlias
                        Return ""
                    End If

                    ' strFieldNamd is expected in table.field form. If the character just before
                    ' the dot converts to a non-zero integer, that digit is dropped from the table
                    ' name. For example, "anagra2.an_descr1" has its dot at position 8; it becomes
                    ' "anagra.an_descr1", and with punto still 8 this gives strSuff "an_descr1"
                    ' and strTabNome "anagra".
                    punto = InStr(strFieldNamd, ".")
                    If NTSCInt(Mid$(strFieldNamd, punto - 1, 1)) <> 0 Then
                        '*** anagraCG
                        strFieldNamd = Mid$(strFieldNamd, 1, (punto - 2)) & Mid$(strFieldNamd, punto)
                        strSuff = Mid$(strFieldNamd, punto)
                        strTabNome = Mid$(strFieldNamd, 1, (punto - 2))
                    Else
                        strSuff = Mid$(strFieldNamd, (punto + 1))
                        strTabNome = Mid$(strFieldNamd, 1, (punto - 1))
                    End If
                End If

                If strFieldName <> "" Then
                    punto = InStr(strFieldName, ".")
                    ' strTabellae receives the table part of the source field name, the text
                    ' before its first dot.
                    strTabellae = Mid$(strFieldName, 1, (punto - 1))
                End If
                strFilter1 = ""
                strFilter2 = ""
                strFilter3 = ""
                ' Only the scenario-progress field gets a filter, set to the current scenario
                ' type. The other two filters stay empty.
                If strFieldName = "dwarehe.dw_sceprogr" Then
                    strFilter1 = NTSCStr(nTipoScenario)
                End If

                '----------------------------------------------
                'DB Next - prop 562
                drDbnext = oApp.DbAp.dttDalconf.Select("dl_nome = " & CStrSQL(strTabNome.ToUpper))
                If drDbnext.Length > 0 Then
                    strTipoCod = NTSCStr(drDbnext(0).Item("dl_tipocampichiave")).Split(";"c)(0)

                ElseIf Left(strTabNome.ToUpper, 3) = "TAB" Then
                    strTipoCod = "N"
                Else
                    strTipoCod = "N"
                End If
                ' Runs after strTipoCod and the three filters are set and before ValCodiceDb below
                ' reads them.
                RidefinisciFiltriAppo()
                '*****************************

                If strTabNome.ToUpper = "DESTDIV" Or strTabNome.ToUpper = "SUBCOMM" Then
                    strDescrizione = ""
                ElseIf strTabNome.ToUpper = "ARTCLAS1" Or strTabNome.ToUpper = "ARTCLAS2" Or
                    strTabNome.ToUpper = "ARTCLAS3" Or strTabNome.ToUpper = "ARTCLAS4" Or strTabNome.ToUpper = "ARTCLAS5" Then

                    'Verifica se ci sono dati storicizzati che popolano la molteplicita
                    'segnala vuoto alla getartclasdescr 
                    If stredValore1.Contains("|") = False Then
                        strDescrizione = oCldQvda.GetArtclasDescr(strDittaCorrente, stredValore1, "", "", "", "")
                    End If

                    'verrino storicizzate max 5 molteplicità
                    Select Case stredValore1.Split("|"c).Length - 2
                        Case 0
                            strDescrizione = oCldQvda.GetArtclasDescr(strDittaCorrente, stredValore1.Split("|"c)(0), stredValore1.Split("|"c)(1), "", "", "")
                        Case 1
                            strDescrizione = oCldQvda.GetArtclasDescr(strDittaCorrente, stredValore1.Split("|"c)(0), stredValore1.Split("|"c)(1), stredValore1.Split("|"c)(2), "", "")
                        Case 2
                            strDescrizione = oCldQvda.GetArtclasDescr(strDittaCorrente, stredValore1.Split("|"c)(0), stredValore1.Split("|"c)(1), stredValore1.Split("|"c)(2), stredValore1.Split("|"c)(3), "")
                        Case 3
                            strDescrizione = oCldQvda.GetArtclasDescr(strDittaCorrente, stredValore1.Split("|"c)(0), stredValore1.Split("|"c)(1), stredValore1.Split("|"c)(2), stredValore1.Split("|"c)(3), stredValore1.Split("|"c)(4))
                    End Select
                Else
                    ' All other tables are resolved by a code lookup on the upper-cased table
                    ' name, using the key type and filters prepared above. The description is
                    ' returned through strDescrizione.
                    oCldQvda.ValCodiceDb(stredValore1, strDittaCorrente, strTabNome.ToUpper, strTipoCod, strDescrizione, Nothing, strFilter1, strFilter2, strFilter3)
                End If
                'caso a valore non storicizzato
            ElseIf bRet AndAlso NTSCStr(ds.Tables("TABDIME").Rows(0).Item("tb_valtipo")).Trim <> "" Then
                'tabdime.valtipo contiene l'elenco dei valori storicizzati es.:
                '101;                  Attrezzature
                '102;                  Autovetture
                '103;                  Attrezzature promozionali
                '101;                  Mobili e Arredi
                '104;                  Spese amministrative
                'occorre convertirlo in : 101;Attrezzature§102;Autovetture§103;Attrezzature promozionali§101;Mobili e Arredi§104;Spese amministrative

                Dim strValtipo As String = NTSCStr(ds.Tables("TABDIME").Rows(0).Item("tb_valtipo"))
                ' Each CRLF becomes a § separator, so every line is one candidate entry.
                strValtipo = strValtipo.Replace(vbCrLf, "§")
                For Each strVal As String In strValtipo.Split(New Char() {"§"c})
                    'su Strvaltipo c'e' (101;Attrezzature)
                    If strVal.IndexOf(";") >= 0 AndAlso stredValore1 = strVal.Substring(0, strVal.IndexOf(";")) Then
                        strDescrizione = strVal.Substring(strVal.IndexOf(";") + 1)
                        Exit For
                    End If
                Next
            End If

            strAliasRet = strAlias
            ' Descriptions are capped at 255 characters. For example, a 300-character text keeps
            ' only its first 255.
            If strDescrizione.Length > 255 Then
                strDescrizione = Left(strDescrizione, 255)
            End If
            Return strDescrizione

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Keeps only the filter row numbered lSelezionato for the current company and analysis, and
    ''' removes every other matching row from DWFILT. Rows of other companies or analyses are
    ''' untouched.
    ''' </summary>
    Public Overridable Function SelezionaFiltro(ByVal lSelezionato As Integer) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim i As Integer
            Dim drDeleteList() As DataRow
            ' The company is quoted through CStrSQL, while the analysis code and the progressive
            ' number are numeric and concatenated directly.
            drDeleteList = dsDwfiltShared.Tables("DWFILT").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND fi_coddwim = " & lCoddwim & " AND fi_progr <> " & lSelezionato)
            For i = 0 To drDeleteList.Length - 1
                ' Rows.Remove takes the rows out of the table at once instead of marking them
                ' Deleted. After AcceptChanges the row states carry no record of the removal, so
                ' bFiltriHasChanges is what marks the filters as changed.
                dsDwfiltShared.Tables("DWFILT").Rows.Remove(drDeleteList(i))
            Next i
            bFiltriHasChanges = True
            dsDwfiltShared.AcceptChanges()
            bReturn = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Looks up a dimension code in the data, period, customer/supplier, product and document sets,
    ''' in that order, and stops at the first source that has it. dsTmp receives a new dataset with
    ''' that source's schema and only the first matching row.
    ''' </summary>
    Public Overridable Function RicercaTabdime(ByVal lCodDimdTmp As Integer, ByRef dsTmp As DataSet) As Boolean
        Dim bReturn As Boolean = False
        Try
            'Cerceremo nei dati utilizzando la chiave della tabella dei legami dwlink
            '(rx_colname e rx_alias)
            Dim drFound() As DataRow = Nothing

            'Cerca tra i dati
            drFound = dsDatiShared.Tables("TABDIME").Select("dat_coddimd = " & lCodDimdTmp)
            If drFound.Length > 0 Then
                ' Clone copies only the schema, so ImportRow adds the one found row, and later
                ' edits to dsTmp do not change the shared dataset's rows. AcceptChanges leaves the
                ' imported row unmodified before the columns are renamed.
                dsTmp = dsDatiShared.Clone()
                dsTmp.Tables("TABDIME").ImportRow(drFound(0))
                dsTmp.AcceptChanges()
                ' The rename call with True is applied to every branch. FiltriAppo relies on this,
                ' reading tb_alias, tb_fieldname, tb_fieldnamd, tb_coddimd and tb_valtipo from the
                ' result whichever source matched.
                RinominaColonneDati(dsTmp, True)
                bReturn = True
                Return bReturn
            End If


            'Cerca nei periodi o date
            drFound = dsPerShared.Tables("TABDIME").Select("per_coddimd = " & lCodDimdTmp)
            If drFound.Length > 0 Then
                dsTmp = dsPerShared.Clone()
                dsTmp.Tables("TABDIME").ImportRow(drFound(0))
                dsTmp.AcceptChanges()
                RinominaColonnePer(dsTmp, True)
                bReturn = True
                Return bReturn
            End If

            'Cerca tra i clienti fornitori
            drFound = dsCliForShared.Tables("TABDIME").Select("cli_coddimd = " & lCodDimdTmp)
            If drFound.Length > 0 Then
                dsTmp = dsCliForShared.Clone()
                dsTmp.Tables("TABDIME").ImportRow(drFound(0))
                dsTmp.AcceptChanges()
                RinominaColonneCliFor(dsTmp, True)
                bReturn = True
                Return bReturn
            End If

            'Cerca tra gli articoli
            drFound = dsProShared.Tables("TABDIME").Select("pro_coddimd = " & lCodDimdTmp)
            If drFound.Length > 0 Then
                dsTmp = dsProShared.Clone()
                dsTmp.Tables("TABDIME").ImportRow(drFound(0))
                dsTmp.AcceptChanges()
                RinominaColonnePro(dsTmp, True)
                bReturn = True
                Return bReturn
            End If

            'cerca Tra i documenti
            drFound = dsDocuShared.Tables("TABDIME").Select("doc_coddimd = " & lCodDimdTmp)
            If drFound.Length > 0 Then
                dsTmp = dsDocuShared.Clone()
                dsTmp.Tables("TABDIME").ImportRow(drFound(0))
                dsTmp.AcceptChanges()
                RinominaColonneDocu(dsTmp, True)
                bReturn = True
                Return bReturn
            End If

            'Non trovato niente
            bReturn = False


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Resolves a name to a dimension code within the current scenario type, then delegates to
    ''' RicercaTabdime. The returned row therefore comes from the source datasets, not from
    ''' dsTabDimeShared.
    ''' </summary>
    Public Overridable Function RicercaTabdimeFromAlias(ByVal strAlias As String, ByRef dsTmp As DataSet) As Boolean
        'Questa procedura di ricerca serve per essere chiamata dall'esterno
        'tipo dalle classi derivate delle voci
        Dim bReturn As Boolean = False
        Try
            '-------------------------------------------
            Dim drFound() As DataRow = Nothing
            Dim lCodDimd As Integer = 0
            '-------------------------------------------

            'Cerca direttamente nella coppia alias della tabella TABDIME
            'Cerca tra i dati
            drFound = dsTabDimeShared.Tables("TABDIME").Select("tb_alias = " & CStrSQL(strAlias) & " AND tb_scenario = " & nTipoScenario)
            If drFound.Length > 0 Then
                lCodDimd = NTSCInt(drFound(0).Item("tb_coddimd"))
                bReturn = RicercaTabdime(lCodDimd, dsTmp)
                Return bReturn
            End If

            'Cerca direttamente nella coppia desdimd della tabella TABDIME
            drFound = dsTabDimeShared.Tables("TABDIME").Select("tb_desdimd = " & CStrSQL(strAlias) & " AND tb_scenario = " & nTipoScenario)
            If drFound.Length > 0 Then
                lCodDimd = NTSCInt(drFound(0).Item("tb_coddimd"))
                bReturn = RicercaTabdime(lCodDimd, dsTmp)
                Return bReturn
            End If

            'Non trovato niente
            bReturn = False

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' The body does nothing besides returning True, and it is declared Overridable so a derived
    ''' class can replace it. On a reported (non-rethrown) error the function name still holds
    ''' False.
    ''' </summary>
    Public Overridable Function RidefinisciSetVarNTSGridColumn() As Boolean

        RidefinisciSetVarNTSGridColumn = False

        Try

            RidefinisciSetVarNTSGridColumn = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same empty pattern as the grid variant: returns True unless an error is reported as an
    ''' event, in which case it returns False.
    ''' </summary>
    Public Overridable Function RidefinisciSetVarNTSPivot() As Boolean

        RidefinisciSetVarNTSPivot = False

        Try


            RidefinisciSetVarNTSPivot = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same empty pattern for the chart: True on normal completion, False when an error is reported
    ''' without being rethrown.
    ''' </summary>
    Public Overridable Function RidefinisciSetVarNTSChart() As Boolean

        RidefinisciSetVarNTSChart = False

        Try


            RidefinisciSetVarNTSChart = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try

    End Function

End Class
