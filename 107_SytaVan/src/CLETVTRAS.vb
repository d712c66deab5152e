' Exports company data to a handheld terminal. It checks the company setup, initializes the
' document and supplier-order entities, writes a load file section by section and then launches an
' external transfer command. Init must run first: it picks the data layer and binds oCldTras,
' which every other method uses. Apri stores the customer master code in lCodmast. InitExtBoll
' sets oCleBoll. CaricaTerminalePocketPC reads both, so it depends on those two calls having
' succeeded. Every method handles errors the same way: GestErrorCallThrow decides whether the
' error is rethrown as NTSException or raised as a remote event.
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.StringWriter
Imports System.Text

Imports SytaVan.CLN__STD

Imports SytaVan.CLDTVTRAS
Imports SytaVan.CLEVEBOLL
Imports SytaVan.CLEORGSOR

Partial Public Class CLETVTRAS
    Inherits CLE__BASN

    ''' <summary>
    ''' Typed view of the base data object, assigned in Init right after MyBase.Init; all database
    ''' lookups here go through it.
    ''' </summary>
    Public oCldTras As CLDTVTRAS

    Public lIITTMoPernp As Integer
    Public lIIGefadi As Integer
    ''' <summary>
    ''' Customer master code found by Apri; zero means none was found. CaricaTerminalePocketPC
    ''' passes it on to the customer-related section writers.
    ''' </summary>
    Public lCodmast As Integer


    ' Boll.Scarichi/Sfus
    Public oCleBoll As CLEVEBOLL

    'Gestione Ordini Fornitori
    Public oCleGsor As CLEORGSOR

    'gestione carico terminale
    Public strPath As String = ""
    Public strFileExt As String = ""
    Public strDir As String = ""

    ''' <summary>
    ''' Copied into oCleBoll at the start of CaricaTerminalePocketPC, so changing it later has no
    ''' effect on a load already running.
    ''' </summary>
    Public bDeterminaBolliSuOperazEsenti As Boolean

    Public bRilevaAgente2DaAnagrafica As Boolean

    Public bPrezzoNegResiAncheSuDDTeFatt As Boolean = False

    ' IMPOSTA SE IL LOTTO E' ALFANUMERICO
    Public bLottoAlfaSePresente As Boolean
    Public lLottoFittizio As Integer

    ' Imposta il codice cliente per i nuovi clienti
    Public lCodClientePerNuoviClienti As Integer = 0

    Public nCodPagamentoPerNuoviClienti As Integer = 0

    Public dttAnacli As New DataTable
    ''' <summary>
    ''' Output file of the terminal load, opened by CaricaTerminalePocketPC and shared with the
    ''' section writers, which receive no writer argument; it is closed on every exit path of that
    ''' method.
    ''' </summary>
    Public lw1 As System.IO.StreamWriter    'il file dei dati verso il terminale

    Public bEsportaScontiGenerici As Boolean = False
#Region " Impostazione Moduli collegati "

    ''' <summary>
    ''' The shown code only sets these backing values here and reads them through the read-only
    ''' properties below, so each property returns its initial value.
    ''' </summary>
    Private Moduli_P As Integer = 65536
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Replaces the default data-layer name before calling MyBase.Init, because the base
    ''' initialization runs with whatever strNomeDal holds at that moment. Any other name already
    ''' set by a caller is kept. Returns True whenever no exception escapes.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDTVTRAS"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' ocldBase exists only after MyBase.Init, so this assignment cannot be moved above the
        ' base call.
        oCldTras = ocldBase

        ' The data object is initialized with the application object that MyBase.Init stored in
        ' oApp.
        oCldTras.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Loads the NTSCondCommerciali class by name from BN__STD through NTSIstanziaDll and returns
    ''' the created instance. A load failure is turned into an NTSException, which the Catch block
    ''' handles. When the error is not rethrown, the function ends without a Return and yields
    ''' Nothing, so callers must check the result.
    ''' </summary>
    Public Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali
        Dim strErrore As String = ""
        Dim oTmp As Object = Nothing
        Try

            'Creazione dell'istanza della classe NTSCondCommerciali dalla DLL
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BETVTRAS", "BN__STD" & "." & "NTSCondCommerciali", oTmp, strErrore, False, "", "") = False Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Else
                Return oTmp
            End If

        Catch ex As Exception
            ' The same pattern appears in every method: either rethrow the formatted error, or
            ' raise it as an event with an empty type and fall through to the default return value
            ' (False or Nothing).
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Two company checks must both pass before any export: the chart of accounts must have a
    ''' customer master, and its structure flag must be "S". Each failure raises a message event and
    ''' returns False. The first check also refreshes lCodmast.
    ''' </summary>
    Public Overridable Function Apri() As Boolean
        Dim dtrAzie As New DataTable
        Dim strTpcon As String = ""
        Dim dstConti As DataSet = Nothing
        Try
            ' The company record supplies the chart-of-accounts code, which then keys both the
            ' master lookup and the structure lookup. dtrAzie is reused for the second lookup.
            If oCldTras.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", _
                                    "S", "", dtrAzie, "", "", "") = True Then
                strTpcon = NTSCStr(dtrAzie.Rows(0)("tb_azcodpcon"))
            End If

            ' Reset before the lookup so that a value from an earlier call cannot survive a chart
            ' with no masters.
            lCodmast = 0
            oCldTras.ApriGetTabmast(strDittaCorrente, strTpcon, dstConti)
            ' Only the first TABMAST row returned is used. With several masters, whichever row the
            ' data layer returns first becomes lCodmast.
            If dstConti.Tables("TABMAST").Rows.Count > 0 Then
                lCodmast = NTSCInt(dstConti.Tables("TABMAST").Rows(0)("tb_codmast"))
            End If
            If lCodmast = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895553443185902, _
                        "Nessum mastro clienti rilevato sul piano dei conti '|" & strTpcon & "|'. Impossibile proseguire.")))

                Return False
            End If

            Dim strStrut As String = ""
            If oCldTras.ValCodiceDb(strTpcon, strDittaCorrente, "TABPCON", _
                                    "S", "", dtrAzie, "", "", "") = True Then
                strStrut = NTSCStr(dtrAzie.Rows(0)("tb_struttura"))
            End If
            ' If the TABPCON lookup fails, strStrut keeps its initial value, which is not "S", so
            ' the method also stops there.
            If strStrut <> "S" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895553466316378, _
                        "La struttura del piano dei conti della ditta corrente non è di tipologia CCCMMSSSS. Impossibile proseguire.")))

                Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Prepares the document entity used during the load. Both personalization tables must have a
    ''' record with key "1". Then BEVEBOLL is loaded, its events are hooked, and Init, InitExt,
    ''' ApriDoc and ResetVar are called in that order. Any check or init failure returns False,
    ''' leaving oCleBoll either unset or only partly initialized.
    ''' </summary>
    Public Overridable Function InitExtBoll() As Boolean
        Dim Tabmast As New DataSet
        Dim errore As String = ""
        Dim oTmp As Object = Nothing

        Try
            ''''
            ' Verifica che sia impostato il quid delle tabelle personalizzazione
            ''''
            If oCldTras.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", _
                                        "", Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895477110823217, _
                        "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))

                Return False
            End If

            If oCldTras.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", _
                                       "", Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895477212812022, _
                        "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))

                Return False
            End If

            ''''
            ' Istanziazione entity
            ''''
            errore = ""
            oTmp = Nothing
            ' NTSIstanziaDll returns the new object through oTmp; it is reset just before the call
            ' so a failed load cannot leave an older instance in place.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BETVTRAS", "BEVEBOLL", oTmp, errore, False, "", "") = False Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, _
                        "ERRORE in fase di creazione Entity:" & vbCrLf & _
                        "|" & errore & "|"))
            Else
                oCleBoll = oTmp
            End If

            ' Aggancio eventi
            AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
            ' Inizializzazione entity
            If oCleBoll.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then Return False
            ' Lancia l'inizializzazione delle variabili per la dll Generazione Movimenti
            If CType(oCleBoll, CLEMGDOCU).InitExt() = False Then Return False
            ' Opens the document context for the current company with type "B". The return value
            ' is not checked, and ResetVar then clears per-document state before the first use.
            oCleBoll.ApriDoc(strDittaCorrente, True, "B", 0, " ", 0, Tabmast)
            oCleBoll.ResetVar()

            ' The CRM flags are forced off on the shared entity after initialization, so nothing
            ' set during Init can leave them on.
            CType(oCleBoll, CLEMGDOCU).bModuloCRM = False
            CType(oCleBoll, CLEMGDOCU).bIsCRMUser = False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Routes events from the document entity. An empty event type with a message is logged as an
    ''' error, and MSG_INFO is logged as information; either kind with an empty message is dropped.
    ''' Every other type is forwarded unchanged, so the same NTSEventArgs object goes to the
    ''' listener, and any RetValue set there is visible to the entity that raised it.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            If e.TipoEvento = "" Then
                If e.Message <> "" Then
                    LogWrite(oApp.Tr(Me, 128843572533598000, "ERROR: ") & e.Message, True)
                End If
            ElseIf e.TipoEvento = "MSG_INFO" Then
                If e.Message <> "" Then
                    LogWrite(oApp.Tr(Me, 128843573247444000, "INFO: ") & e.Message, True)
                End If
            Else
                ' Propaga l'evento
                ThrowRemoteEvent(e)
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same preconditions as InitExtBoll for the supplier-order entity BEORGSOR. Unlike the
    ''' document entity, no document is opened and no ResetVar is called; only Init and InitExt must
    ''' succeed.
    ''' </summary>
    Public Overridable Function InitExtGsor() As Boolean
        Dim errore As String = ""
        Dim oTmp As Object = Nothing

        Try
            ''''
            ' Verifica che sia impostato il quid delle tabelle personalizzazione
            ''''
            If oCldTras.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", _
                                        "", Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101093750, _
                        "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))

                Return False
            End If

            If oCldTras.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", _
                                       "", Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101250000, _
                        "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))

                Return False
            End If

            ''''
            ' Istanziazione entity
            ''''
            errore = ""
            oTmp = Nothing
            ' The loaded object is assigned to oCleGsor, typed CLEORGSOR. If the object is of an
            ' incompatible type, the assignment throws and the Catch block handles it.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BETVTRAS", "BEORGSOR", oTmp, errore, False, "", "") = False Then
                Throw New NTSException(oApp.Tr(Me, 128895477321672967, _
                        "ERRORE in fase di creazione Entity:" & vbCrLf & _
                        "|" & errore & "|"))
            Else
                oCleGsor = oTmp
            End If

            AddHandler oCleGsor.RemoteEvent, AddressOf GestisciEventiEntityGsor
            ' Inizializzazione entity
            If oCleGsor.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then
                Return False
            End If
            ' Lancia l'inizializzazione delle variabili per la dll Generazione Ordini Fornitori
            If oCleGsor.InitExt() = False Then
                Return False
            End If

            CType(oCleGsor, CLEMGDOCU).bModuloCRM = False
            CType(oCleGsor, CLEMGDOCU).bIsCRMUser = False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Forwards every event from the supplier-order entity, errors and info included, without
    ''' logging them locally as the document handler does.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityGsor(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Propaga l'evento
            ThrowRemoteEvent(e)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the terminal load file and starts the transfer. After user confirmation and a
    ''' settings read, the export flags are derived and checked. Then agent, carrier and general
    ''' variables are prepared, the file name is chosen and opened, and the sections are written in
    ''' a fixed order. Any step that returns False ends the method with False, and the Finally block
    ''' still closes lw1.
    ''' </summary>
    Public Overridable Function CaricaTerminalePocketPC(ByVal bopPvCePPC As Boolean, ByVal bckClie As Boolean, ByVal bckArti As Boolean, _
    ByVal bckList As Boolean, ByVal bckScontiClienteClasArt As Boolean, ByVal bckPaga As Boolean, ByVal bckTab As Boolean, _
    ByVal bckGiac As Boolean, ByVal bckPartire As Boolean, ByVal bckTuttiClienti As Boolean, ByVal stredDatElabPPC As String, _
    ByVal stredCodagenPPC As String, ByVal stredCodvettPPC As String, ByVal stredCodmagaPPC As String, ByVal stredNumeroPPC As String, _
    ByVal stredDataPPC As String, ByVal stredCausalePPC As String, ByVal bckBarcode As Boolean) As Boolean

        Dim bckExeDaRaiz As Boolean = False
        Dim bckClienti As Boolean = False
        Dim bckArticoli As Boolean = False
        Dim bckListino As Boolean = False
        Dim bckPagamenti As Boolean = False
        Dim bckTabelle As Boolean = False
        Dim bckGiacenze As Boolean = False
        Dim bckAncheInviati As Boolean = False
        Dim bckPalmare As Boolean = False
        Dim bckScontiCliClasArt As Boolean = False
        Dim bckTuttiCli As Boolean = False
        Dim bckcarc As Decimal
        Dim bckimpc As Decimal
        Dim bckqtac As Decimal
        Dim intnt2 As Integer = 0
        Dim lRiga As Integer
        Dim lAltroDato As Integer
        Dim lVersioneDato As Integer
        Dim lVersioneCerman As Integer
        Dim lUltima As Integer
        Dim nVettagen As Integer = 0
        Dim lPrgrite As Integer
        Dim lRigaCerman As Integer
        Dim lDatEstratto As Integer = 0
        Dim strDatEla As String = ""
        Dim strCodazi As String = ""
        Dim strPercorso As String = ""
        Dim strDirTrasf As String = ""
        Dim strCodmaga As String = ""
        Dim strCodart As String = ""
        Dim strCodListini As String = ""
        Dim strRagSoc1 As String = ""
        Dim strTipoEsportazione As String = ""
        Dim strTipoInvio As String = ""
        Dim strCodAgen As String = ""
        Dim strDatValiStr As String = ""
        Dim strNomeFile As String = ""
        Dim dtrTabmast As New DataTable
        Dim dstTmp1 As DataSet = Nothing
        Dim strResp As NTSEventArgs = Nothing
        Try

            ' Configura settaggio boll.scarichi
            CType(oCleBoll, CLEMGDOCU).bDeterminaBolliSuOperazEsenti = bDeterminaBolliSuOperazEsenti

            'Chiede conferma
            strResp = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128890951807797437, _
                                                            "Procedere con l'operazione di carico dei dati sul terminale?"))
            ' The UI answers by setting RetValue on the same event object; any answer other than
            ' "YES", including no listener at all, cancels the load.
            ThrowRemoteEvent(strResp)
            If strResp.RetValue <> "YES" Then
                Return False
            End If

            'Inizializza ragione sociale
            If oCldTras.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", _
                                "S", "", dtrTabmast, "", "", "") = True Then
                strCodazi = NTSCStr(dtrTabmast.Rows(0)("tb_azrags1"))
                strRagSoc1 = NTSCStr(dtrTabmast.Rows(0)("tb_azrags2"))
            End If

            ' The customer master code from Apri is carried into the customer, destination,
            ' discount and MVBARINV section writers through this local.
            lAltroDato = lCodmast

            'Legge le impostazioni per il carico sul terminale
            If LeggiRegistroCaricaTerminale(strPercorso, lVersioneCerman, strDatValiStr, strDirTrasf, bckExeDaRaiz) = False Then
                Return False
            End If

            bckPalmare = bopPvCePPC

            If bckClie = True Then             'CLIENTI
                bckClienti = True
            End If

            If bckArti = True Then             'ARTICOLI
                bckArticoli = True
            End If

            If bckList = True Then             'LISTINO
                bckListino = True
            End If

            If bckScontiClienteClasArt = True Then
                bckScontiCliClasArt = True
            End If

            If bckPaga = True Then             'PAGAMENTI
                bckPagamenti = True
            End If

            If bckTab = True Then             'TABELLE
                bckTabelle = True
            End If

            ' Stock is exported only for a non-palm target; for example, bckGiac True with
            ' bopPvCePPC True leaves bckGiacenze False.
            If bckGiac = True And bckPalmare = False Then              'GIACENZE
                bckGiacenze = True
            End If

            If bckPartire = True Then
                bckAncheInviati = True
            End If

            If bckTuttiClienti = True Then    'TUTTI I CLIENTI
                bckTuttiCli = True
            End If

            ' The discount and "also sent" flags are not part of this test. A request with only
            ' those options set still stops here with "Nessun dato da esportare."
            If bckClienti = False And bckArticoli = False And bckListino = False And _
            bckBarcode = False And bckPagamenti = False And bckTabelle = False And bckGiacenze = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890952462172437, "Nessun dato da esportare.")))
                Return False
            End If

            strDatEla = stredDatElabPPC

            'CARICAMENTO AGENTE E VETTORE
            If InizializzaVettoreAgente(stredCodagenPPC, intnt2, stredCodvettPPC, nVettagen) = False Then
                Return False
            End If

            'CARICAMENTO VARIABILI GENERICHE
            If InizializzaVariabili(lDatEstratto, strCodmaga, lPrgrite, lRigaCerman, bckPalmare, _
            stredCodmagaPPC, bckGiacenze, stredNumeroPPC, stredDataPPC, stredCausalePPC) = False Then
                Return False
            End If

            ' Progress events carry their text in the event type after the "PROGRCARI:" prefix,
            ' with an empty message.
            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:Verifica file da generare in corso...", ""))

            If ApriFileCarica(strTipoEsportazione, nVettagen, strNomeFile, strDatValiStr) = False Then
                Return False
            End If

            ' Append is False, so an existing file with that name is overwritten. Encoding.Default
            ' writes in the system's ANSI code page.
            lw1 = New System.IO.StreamWriter(strNomeFile, False, System.Text.Encoding.Default)

            ''''''''''''''''''''''''''''' CRIAZIONE SEZIONE ANACLI """"""""""""""""""""""""""""
            If ScriviSezioneANACLI(bckClienti, lVersioneDato, lRiga, lAltroDato, bckTuttiCli, intnt2, nVettagen, lVersioneCerman) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' CRIAZIONE SEZIONE TABDEST """"""""""""""""""""""""""""
            If ScriviSezioneTABDEST(bckClienti, lVersioneDato, lRiga, lAltroDato, bckTuttiCli, intnt2, nVettagen) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' CRIAZIONE SEZIONE ANAGRAFICA ARTICOLI """"""""""""""""""""""""""""

            If ScriviSezioneCERANA(bckArticoli, lVersioneDato, lRiga, strCodart, bckScontiCliClasArt) = False Then
                Return False
            End If


            ''''''''''''''''''''''''''''' creazione sezione LISTNAME """"""""""""""""""""""""""""
            If ScriviSezioneLISTNAME(bckListino, lVersioneDato, lRiga) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' creazione sezione LISTINI """"""""""""""""""""""""""""
            If ScriviSezioneLISTINI(bckListino, lVersioneDato, lRiga, strDatEla, strCodart, bckqtac, bckimpc) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' creazione sezione CODBARRE """"""""""""""""""""""""""""
            If ScriviSezioneMGBARANA(bckBarcode, lVersioneDato, lRiga, strCodart) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' creazione sezione SCONTI """"""""""""""""""""""""""""
            If ScriviSezioneSCONTO(bckScontiCliClasArt, lVersioneDato, lRiga, lAltroDato, bckTuttiCli, intnt2, nVettagen, strDatEla) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' creazione sezione TABPAG """"""""""""""""""""""""""""
            If ScriviSezioneTABPAG(bckPagamenti, lVersioneDato, lRiga) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' creazione sezione MVBARINV """"""""""""""""""""""""""""
            If ScriviSezione(bckAncheInviati, lVersioneDato, lRiga, lAltroDato, bckTuttiCli, intnt2, nVettagen, strTipoInvio, strDatEla) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' CRIAZIONE SEZIONE TABELLE """"""""""""""""""""""""""""
            If ScriviSezioneTABELLE(bckTabelle, lVersioneDato, lRiga, lDatEstratto, bckPalmare) = False Then
                Return False
            End If

            ''''''''''''''''''''''''''''' CREAZIONE SEZIONE GIACENZE """"""""""""""""""""""""""""
            If ScriviSezioneCERMOV(bckGiacenze, lVersioneDato, lRiga, lDatEstratto, strCodart, bckcarc, nVettagen, lRigaCerman, strCodmaga, lPrgrite, strCodListini) = False Then
                Return False
            End If

            ' The file is flushed and closed before the transfer command starts, so the external
            ' program reads a complete file.
            lw1.Flush()
            lw1.Close()

            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427728258754, "Trasferimento file su terminale in corso..."), ""))

            ' Shell runs the configured command without waiting (Wait is False), so the completion
            ' message below can appear while the transfer is still running. A blank command skips
            ' the transfer step but still reports success.
            If strDirTrasf.Trim <> "" Then
                If bckExeDaRaiz = True Then
                    Shell(strDirTrasf, AppWinStyle.Hide, False, -1)
                Else
                    Shell(strDirTrasf, AppWinStyle.NormalFocus, False, -1)
                End If
            End If

            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128890970543734937, "Esportazione dei dati al terminale completata.")))

            Return True

        Catch ex As Exception
            ' On an exception, the data written so far is flushed to disk before the error is
            ' reported.
            If Not (lw1 Is Nothing) Then
                lw1.Flush()
                lw1.Close()
            End If
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Also runs on every early Return False after the file is opened; StreamWriter.Close
            ' can be called again after the Catch block has closed it.
            If Not (lw1 Is Nothing) Then
                lw1.Close()
            End If
        End Try

    End Function

End Class
