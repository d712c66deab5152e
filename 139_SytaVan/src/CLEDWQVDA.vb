Imports SytaVan.CLN__STD

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE

    '*** E' la classe che gestisce le tabella NumeroQVDA.
    ' Gestisce la TRANSAZIONE
    Public oCldQvda As CLDDWQVDA
    Public bNew As Boolean = False
    Public bModSupDWE As Boolean = False

    'Dataset nel quale e caricata la tabella tabdime...
    'Contiene campi utile per la DWQVDA
    Public dsTabDimeShared As DataSet = Nothing
    Public dsDatiShared As DataSet = Nothing      ' Tabella DATI
    Public dsPerShared As DataSet = Nothing       ' Tabella PER
    Public dsCliForShared As DataSet = Nothing    ' Tabella CLI-FOR
    Public dsProShared As DataSet = Nothing       ' Tabella PROSPECT
    Public dsDocuShared As DataSet = Nothing      ' Tabella DOCUMEN
    Public dsDwfiltShared As DataSet = Nothing
    Public dsDwcamcalShared As DataSet = Nothing
    Public dsDwlayouteShared As DataSet = Nothing
    Public dttTabdwimShared As DataTable = Nothing
    Public dttDwselectShared As DataTable = Nothing
    Public dsDwselvisShared As DataSet = Nothing
    Public dsAggiorna As DataSet = Nothing
    Public dsDwarehe As DataSet = Nothing
    Public dsQvdaShared As DataSet = Nothing


    Public dttDwselectSharedCellDblClick As DataTable = Nothing
    Public listTabdimeBlock As List(Of Integer)
    Public listColumnsStorico As List(Of String)
    Public bDatiHasChanges As Boolean
    Public bPerHasChanges As Boolean                'bHasChanges relativa tabella PER
    Public bCliForHasChanges As Boolean             'bHasChanges relativa tabella CLI-FOR
    Public bProHasChanges As Boolean                'bHasChanges relativa tabella PROSPECT
    Public bDocuHasChanges As Boolean               'bHasChanges relativa tabella DOCUMEN
    Public bFiltriHasChanges As Boolean             'bHasChanges relativa tabella FILTRI
    Public bCalcHasChanges As Boolean               'bHasChanges relativa tabella CALCOLI
    Public bDwselvisHasChanges As Boolean           'bHasChanges relativa tabella DWSELVIS
    Public bAlimHasChanges As Boolean               'bHasChanges relativa tabella ALIMENTAZIONE
    Public bModuloCRM As Boolean
    Public bModuloCI As Boolean
    Public bModuloCG As Boolean
    Public bModuloCGE As Boolean
    Public bTrattaCG As Boolean
    Public bTrattaSC As Boolean
    Public bSsceModuloAS As Boolean
    Public bLikeNonOttimistico As Boolean
    Public bGestAnaext As Boolean
    Public bGestAnaextC As Boolean
    Public bGestAnaextF As Boolean
    Public bGestAnaextA As Boolean
    Public bGestJoinMov As Boolean
    Public bModSupCAE As Boolean
    Public bGestJoinMov2 As Boolean
    Public bExportExcelXLSX As Boolean
    Public bModSupTEN As Boolean

    'TABDWIM
    Public strTipo As String = ""
    Public strCaption As String = ""
    Public strCaptionColumn As String = ""
    Public strFormat As String = ""
    Public strPosColonna As String = ""
    Public strVisible As String = ""
    Public strFormula As String = ""
    Public dttComboColo As DataTable = Nothing
    Public lOrder As Integer
    Public strDesdimd As String
    Public bColori As Boolean
    Public lLastCoddwim As Integer
    Public bCreaQuery As Boolean

    'VARIABILI PUBLIC CARICATE DA TABDWIM E UTILIZZATE DA DWQVDA
    Public stredStatistica As String
    Public nTipoScenario As Integer
    Public lCoddwim As Integer
    Public lCoddwimLast As Integer
    Public lCoddimd As Integer
    Public strTipodimd As String
    Public strSQLH As String
    Public strSQLV As String
    Public dttPar As DataTable
    Public bCellDblClick As Boolean
    Public bDisattivaTotali As Boolean
    Public bDisattivaTotaliColonna As Boolean
    Public bDisattivaTotaliRiga As Boolean
    Public bDisTotGen As Boolean
    Public bColor As Boolean
    Public bDaGest As Boolean
    Public bAllowOperation As Boolean = False ' Serve per vedere se in gestione avanzata è possibile l'inserimento del nuovo documento per NUMERO
    Public strCampiNonPresenti As String

    '-- Generic free cod for design -----------------------------
    Public Const lSOLNONEXTabdwim As Integer = 1000
    Public Const lSOLNONEXStatistica As Integer = 1000
    Public nLastTab As Integer
    Public bAdattaLarghezza As Boolean = False
    Public bUnisciRighe As Boolean = True

    'TABDIME RANGE 1
    Public Const lSOLNONEXTabdwimRange1Da As Integer = 10000 'Da 10000
    Public Const lSOLNONEXTabdwimRange1A As Integer = 20000 'Fino a 19999

    'CROSSTAB
    Public bceCrusSxUp As Boolean = False
    Public bceCrusDxUp As Boolean = False
    Public bceCrusSxDw As Boolean = False
    Public bceCrusDxDw As Boolean = False

    'STORICO
    Public strDataoraStoricoSalva As String = ""
    Public strUtenteStoricoSalva As String = ""
    Public strDataoraStoricoCarica As String = ""
    Public strUtenteStoricoCarica As String = ""
    Public bStoricoCaricato As Boolean
    Public bInCaricamentoStorico As Boolean
    Public bRiporta As Boolean
    Public colDwareheStorico As DataColumn

    'ACCORPAMENTO VALORI ZERO
    Public bEscludiValZero As Boolean

    'TABDIME CUSTOM
    Public bTabdimeCustom As Boolean

    'FISSA DIMENSIONI RIGHE PIVOT
    Public bFissaDimensioniRighePivot As Boolean

    'VISTE ESTESE PIVOT
    Public bVistaEstesa As Boolean

    'CAPTION COLONNE CON DESCRIZIONE DEL CAMPO
    Public bUsaDescrizioneCampiInCaption As Boolean

    'LEGENDA
    Public bLegenda As Boolean = True

    '3D
    Public b3D As Boolean
    Public strViewType As String
    Public bPiePercentuale As Boolean

    'Etichette non sovrapposte o incrinate.
    Public bEtichetteNonSovrapposte As Boolean

    'Grafici
    Public bDisattivaTotaliGeneraliGr As Boolean

    Public dsTabScen As DataSet = Nothing

    '****TABELLA DWQVDA****
    Public strAlimSolofsel As String
    Public strAlimMultid As String
    Public strAlimDwimnote As String
    Public strAlimSelwherem As String
    Public bColonneCalcolate As Boolean
    Public bFileSalva As Boolean
    Public nAggTipoAggiornamento As Integer 'Da Agglanci
    Public lAggNumord As Integer 'Da Agglanci
    Public bAggopStatistica0 As Boolean 'Da Agglanci
    Public bAggopStatistica1 As Boolean 'Da Agglanci
    Public bProponiedNumord As Boolean 'Da Agglanci

    'Gestione Formule proposte nei vari insert e update
    Public nInfiEditmode As Integer
    Public lInfiProgr As Integer
    Public lInfiCoddimd As Integer
    Public strCodpcon As String ' 0=Dati;1=Per;3=Cli-For;4=Prospect
    Public strInfiTipoCampo As String ' Tipo strTabdwim.tb_Tfdtsca nella Tabdwim corrispondente al campo
    Public bNullVisible As Boolean ' Da non nascondere
    Public bSelezionato As Boolean ' Serve solo in casoo di Variabile Timestamp.DEBUG
    'Parametri passati dalla funzione GetDatiCall
    Public strFieldnamd As String 'nome campo reale'
    Public strTabellad As String 'nome vera tabella/Viste '
    Public strNomeZoom As String
    Public strTabellae As String 'nomeTabella + "_bis" usata per le LF in memoria temporanee (Find)
    Public strTipoCod As String ' 'D' = Dimensione;'E'= Evidenza
    Public strFilter1 As String
    Public strFilter2 As String
    Public strFilter3 As String

    '****GESTIONE CRUSCOTTI****
    Public bCruscottiHasChanges As Boolean

    'VARIABILI SCELTE DEL CALCOLO
    Public nCalcEditmode As Integer
    Public lCalcProgr As Integer
    Public strCTRLALT As String

    'DATASET CRUSCOTTI
    Public dsDettShared As DataSet = Nothing
    Public dsDwcrusShared As DataSet
    Public bCrusHasChanges As Boolean = False
    Public lProgrDwcrus As Integer
    Public strAliasDwcrus As String
    Public listFactAlias As List(Of String)

    'PROPRIETA' CHE CA PERMETTONO L'ACCESSO ALLE PROPRIETA' DI CLE DA GCE O DA MENU' MOBILE
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 83886080
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public bEsclHasChanges As Boolean
    Public dsEsclShared As DataSet
    Public strTabname As String = ""
    Private strEsclPrevCelValue As String = ""

    Public ReadOnly Property Moduli As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ' contiene le tabelle e tutti i tablename della LQ/FUNZIONI/ETC.
    ' Metodo richimato nella Init
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Only the base default name is replaced, so a name already set to something else is kept.
        ' The replacement happens before MyBase.Init runs.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDDWQVDA"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' CType throws if the base data object is not a CLDDWQVDA, so oCldQvda is never left as
        ' Nothing after this line.
        oCldQvda = CType(ocldBase, CLDDWQVDA)

        oCldQvda.Init(oApp)

        ' The operator that the option OperatoreAvanzato names (none unless it is set) may insert by number.
        If oApp.User.Nome.ToUpper = ocldBase.GetSettingBus("BSDWQVDA", "OPZIONI", ".", "OperatoreAvanzato", "", " ", "").ToUpper Then
            bAllowOperation = True
        Else
            bAllowOperation = False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads the analysis for strDitta into ds, resets the display variables, applies defaults,
    ''' attaches the column handlers, and leaves the document marked unchanged and not new.
    ''' </summary>
    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean


        Dim bRet As Boolean

        Dim dttDwdime As DataTable = New DataTable


        Try

            bRet = False

            ' La ds recuperato avrà il nome della tabella
            ' QUELLO REALE e non le TABELLE CREATE DALL'UTENTE
            strDittaCorrente = strDitta

            ' On failure, the method returns before the handlers, flags or dsQvdaShared are
            ' touched.
            bRet = oCldQvda.GetDataApri(strDittaCorrente, ds)

            If Not bRet Then Return False

            ' bNew is changed only after this reset. ResetVarQvda therefore sets strAlimSolofsel
            ' from the state before this call: "S" if the previous document was new, otherwise
            ' "N".
            ResetVarQvda()

            'Recupero dei valori di default SETTATI nella gestione tabelle
            oCldQvda.SetTableDefaultValueFromDB(strNomeTabella, ds)

            ' Setta i valori di default lato client (Recupero di cose che non sono nel db))
            SetDefaultValue(ds)

            ' Recupero del dataset
            dsQvdaShared = ds

            '------- Setta gli eventi sulla tabella --------------------------------------
            AddHandler dsQvdaShared.Tables(strNomeTabella).ColumnChanging, New DataColumnChangeEventHandler(AddressOf BeforeColUpdate)
            AddHandler dsQvdaShared.Tables(strNomeTabella).ColumnChanged, New DataColumnChangeEventHandler(AddressOf AfterColUpdate)

            bHasChanges = False
            bNew = False

            Return True

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Prepares a new analysis: loads an empty structure, applies defaults, and leaves one blank
    ''' row marked as changed and new.
    ''' </summary>
    Public Sub Nuovo(ByRef ds As DataSet)

        Dim bRet As Boolean = False


        Try

            'Viene generato il nuovo documento con il riporto alla creazione
            bRet = oCldQvda.GetDataNuovo(strDittaCorrente, ds)

            ' On failure, the method exits with no result, and the flags and dsQvdaShared keep
            ' their previous values.
            If Not bRet Then
                Exit Sub
            End If

            ResetVarQvda()

            'Recupero dei valori di default SETTATI nella gestione tabelle
            oCldQvda.SetTableDefaultValueFromDB(strNomeTabella, ds)

            '--- Setta i valori di default lato client (Recupero di cose che non sono nel db)) ---
            SetDefaultValue(ds)

            ' recupero del dataset
            dsQvdaShared = ds

            '------- Setta gli eventi sulla tabella --------------------------------------
            AddHandler dsQvdaShared.Tables(strNomeTabella).ColumnChanging, New DataColumnChangeEventHandler(AddressOf BeforeColUpdate)
            AddHandler dsQvdaShared.Tables(strNomeTabella).ColumnChanged, New DataColumnChangeEventHandler(AddressOf AfterColUpdate)

            ' Adding a row raises no column events, so bHasChanges is set explicitly below. After
            ' this line the table holds exactly one empty row.
            ds.Tables(strNomeTabella).Rows.Clear()
            ds.Tables(strNomeTabella).Rows.Add(ds.Tables(strNomeTabella).NewRow)

            ' This is the only place shown that sets bNew to True. AggiornaDoc passes bNew on to
            ' the data layer.
            bHasChanges = True
            bNew = True

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
            End If

        End Try

    End Sub

    Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try

            ' nRow indexes the rows that match strFilter, not the whole table. An index out of
            ' range is caught, and the function then returns False, the default for Boolean.
            dsQvdaShared.Tables(strNomeTabella).Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            bNew = False
            Return True

        Catch e As Exception

        End Try

    End Function

    Public Overrides Function TestPreSalva() As Boolean

        Dim arRows As DataRow()
        Dim j As Integer = 0

        Try

            'TEST GENERICI

            arRows = dsQvdaShared.Tables("DWQVDA"). _
            Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For j = 0 To arRows.Length - 1
                If arRows(j).RowState = DataRowState.Added Then


                End If

            Next

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
                Return False
            End If

        End Try

    End Function

    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean

        Dim bRet As Boolean = False

        Try

            ' A delete skips the pre-save checks.
            If Not bDelete Then
                If Not TestPreSalva() Then Return False
            End If

            ' This method writes no rows; it only clears the change flag once the checks pass.
            bHasChanges = False

            Return True

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Sets only the activity-log settings. The dataset passed in is not changed here.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)

        Dim strTEMP As String = "" 'Serve solo per concatenare la strActLog a vuoto

        Try


            'all'apri si setta se attivo o non attivo la gestione del activelog
            'qualora non si sia settata nella gestione delle tabelle il paramentro strActLog
            'verra f settata ALL'apri nella funzione SetDefaultValueapri

            strActLog = ocldBase.GetSettingBus("BSDWQVDA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")

            ' A single space means the table settings give no value. In that case the
            ' application-wide ScriviActlogD decides, and "-1" is used for on. If ScriviActlogD is
            ' false, the space is kept.
            If strActLog = " " Then
                If oApp.ScriviActlogD = True Then
                    strActLog = "-1"
                End If
            End If

            strActLogProg = "BSDWQVDA"
            strActLogNomOggLog = "DWAREHE"

            'settaggio descrizione del log
            strActLogDesLog = oApp.Tr(Me, 128550728330311752, "Analisi Dati Datawarehouse")

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
            End If

        End Try

    End Sub

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strErrore As String = ""

        Try

            ' When the proposed value equals the current one, the column name is recorded with a
            ' trailing ";" (for example "TB_DESDWIM;"). ColumnChanged still fires for that change,
            ' and AfterColUpdate uses the marker to skip it once.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper + ";"
                Exit Sub
            End If

            ' If GestErrorCallThrow is false, the catch below only raises a remote event and the
            ' handler returns normally. In that case the rejected value is still written to the
            ' row.
            If Not CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            Else

                '-- Setta l'evento su GESTDWIQ la trovo con il nome oneColUpdate_"nomecampo" --'
                Dim strMetodo As String = "BeforeColUpdate_" + e.Column.ColumnName.ToLower
                Dim info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMetodo)

                If Not info Is Nothing Then
                    info.Invoke(Me, New Object() {sender, e})
                End If

            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Sub

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try

            ' Only the first matching marker is removed. For example, "TB_A;TB_B;" becomes "TB_A;"
            ' when TB_B changes, and the handler then returns without setting bHasChanges.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If


            bHasChanges = True

            '---------------------------------------------------------------------------
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName))

            e.Row.EndEdit()

            e.Row.EndEdit()

            ' Setta l'evento su GESTDWIQ la trovo con il nome oneColUpdate_"nomecampo" --
            Dim strMetodo As String = "AfterColUpdate_" + e.Column.ColumnName.ToLower
            Dim info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMetodo)

            If Not info Is Nothing Then
                info.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Restores the per-analysis display options, chart options and dashboard-corner options to
    ''' their start values, and releases dsDwarehe.
    ''' </summary>
    Public Overridable Function ResetVarQvda() As Boolean

        Try

            If Not dsDwarehe Is Nothing Then
                ' The dataset is cleared and disposed before the reference is dropped, so its
                ' tables are released here rather than left for later.
                dsDwarehe.Clear()
                dsDwarehe.Dispose()
            End If
            dsDwarehe = Nothing

            dttDwselectSharedCellDblClick = Nothing
            ' Assigning Nothing to an Integer sets it to 0.
            nLastTab = Nothing
            ' IIf returns an Object, so ToString turns the result back into "S" or "N".
            strAlimSolofsel = IIf(bNew, "S", "N").ToString
            strAlimDwimnote = ""
            strAlimMultid = "N"
            strAlimSelwherem = ""

            bDisattivaTotali = False
            bDisattivaTotaliColonna = False
            bDisattivaTotaliRiga = False

            bLegenda = True
            b3D = False
            strViewType = "0"
            bPiePercentuale = False
            bEtichetteNonSovrapposte = False

            ' Of the four corner flags, only the upper-left one starts enabled.
            bceCrusSxUp = True
            bceCrusDxUp = False
            bceCrusSxDw = False
            bceCrusDxDw = False

            ' The graph general totals start disabled, while the legend starts visible.
            bDisattivaTotaliGeneraliGr = True

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

    Public Overridable Function DeleteDoc() As Boolean

        Try

            ' lCoddwim and nTipoScenario must already identify the analysis, because they are the
            ' only keys passed here apart from the company.
            If Not oCldQvda.DeleteDoc(strDittaCorrente, lCoddwim, nTipoScenario, False, Nothing) Then
                Return False
            Else
                Return True
            End If

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
                Return False
            End If

        End Try


    End Function

    ''' <summary>
    ''' The tables are rebuilt in this order, then AggiornamentoDatatable(False) runs, and only then
    ''' are they handed to the data layer in a single call.
    ''' </summary>
    Public Overridable Function AggiornaDoc() As Boolean

        Try

            'Aggiornamento TABDIME
            AggiornaTabdime()

            'Aggiornamento TABDWIM
            AggiornaTabdwim()

            'Aggiornamento DWSELECT
            AggiornaDwselect()

            'Aggiornamento DWFILT
            AggiornaDwfilt()

            'Aggiornamento DWCAMCAL
            AggiornaDwcamcal()

            'Aggiornamento DWSELVIS
            AggiornaDwselvis()

            'Aggiornamento DWCRUS E DWRIGAC
            AggiornadsDwcrus()

            'Aggiornamento DWLAYOUTE
            AggiornadsDwlayoute()

            'Aggiornamento dei datatable non passati in dataset
            ' Necessitano per poter effetturare il decmponi
            AggiornamentoDatatable(False)

            'Accettazione delle modiche
            If Not oCldQvda.AggiornaDoc(strDittaCorrente, lCoddwim, nTipoScenario, bNew, dsAggiorna) Then Return False

            Return True

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
                Return False
            End If

        End Try

    End Function


    ''' <summary>
    ''' Renames the columns of each of the five source datasets and writes their rows into TABDIME,
    ''' one source after another.
    ''' </summary>
    Public Overridable Function AggiornaTabdime() As Boolean

        Dim dsDati As DataSet = Nothing
        Try

            '------------------------------------------------------------------'
            '-------------------AGGIORNAMENTO TABELLA DI DATI------------------'
            '------------------------------------------------------------------'


            'Tabella DATI
            dsDati = dsDatiShared.Copy()
            RinominaColonneDati(dsDati, True)
            SostituisciRigheTabdime(dsDati)


            'Tabella PER
            dsDati = dsPerShared.Copy()
            RinominaColonnePer(dsDati, True)
            SostituisciRigheTabdime(dsDati)

            'Tabella CLI-FOR
            dsDati = dsCliForShared.Copy()
            RinominaColonneCliFor(dsDati, True)
            SostituisciRigheTabdime(dsDati)


            'Tabella PROSPECT
            dsDati = dsProShared.Copy()
            RinominaColonnePro(dsDati, True)
            SostituisciRigheTabdime(dsDati)


            'Tabella DOCUMEN
            dsDati = dsDocuShared.Copy()
            RinominaColonneDocu(dsDati, True)
            SostituisciRigheTabdime(dsDati)


            Return True

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
                Return False
            End If

        End Try

    End Function


    ''' <summary>
    ''' Builds the single TABDWIM header row from the current variables: company, code, description,
    ''' scenario and load options.
    ''' </summary>
    Public Overridable Function AggiornaTabdwim() As Boolean

        Try

            ' The type is reset to a single space on every call, so the row below always carries
            ' that value.
            strTipo = " "
            dttTabdwimShared = Nothing
            oCldQvda.GetTableStructure("TABDWIM", False, dttTabdwimShared, Nothing)
            dttTabdwimShared.Rows.Add(dttTabdwimShared.NewRow)
            ' Rows.Count - 1 is the row added on the previous line.
            With dttTabdwimShared.Rows(dttTabdwimShared.Rows.Count - 1)
                .Item("codditt") = strDittaCorrente
                .Item("tb_coddwim") = lCoddwim
                .Item("tb_desdwim") = stredStatistica
                .Item("tb_dwscenario") = nTipoScenario
                .Item("tb_dwtipo") = strTipo
                .Item("tb_camcalc") = "N"
                .Item("tb_solofsel") = strAlimSolofsel
                .Item("tb_dwimnote") = strAlimDwimnote
                .Item("tb_multid") = strAlimMultid
                .Item("tb_selwherem") = strAlimSelwherem
            End With
            ' AcceptChanges leaves the row Unchanged rather than Added, so a later state-based
            ' selection will not see it as new.
            dttTabdwimShared.AcceptChanges()

            Return True

        Catch e As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, , oApp.InfoError)))
                Return False
            End If

        End Try

    End Function

End Class
