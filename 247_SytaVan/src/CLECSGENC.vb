' Generates programmed-maintenance calls for matricole. RitornaElencoMatricole loads the NNMATRICS
' rows through the CLDCSGENC data layer and attaches to each row the maintenance activities found
' for it. It keeps only the rows whose date or counter schedule falls due and leaves the table in
' dsShared. Elabora then walks dsShared and either simulates or really creates calls, activities,
' price lines and spare parts, optionally merging consecutive rows of one account and destination
' into one call and skipping rows that clash with existing calls. RitornaElencoMatricole must run
' first; the column-change handlers it attaches keep bHasChanges up to date.
Imports SytaVan.CLN__STD
Imports System.Data.Common

Public Class CLECSGENC
    Inherits CLE__BASE

    ' **---------------------------------------------------------------------
    ' Dichiarazione delle variabili e costanti della classe
    ' **---------------------------------------------------------------------
    Public oCldGenc As CLDCSGENC
    ''' <summary>
    ''' Second entity, built in Init from BECSGCHI and initialised with the same oApp, script engine
    ''' and oCleComm; Init returns False when its Init fails. No other method of this class reads
    ''' it.
    ''' </summary>
    Public oCleGchi As CLECSGCHI
    ''' <summary>
    ''' Passed unchanged to Elabora10, Elabora14 and CheckEsistenzaTTATTPREVC; no code in this class
    ''' assigns it, so a caller has to set it before Elabora or those calls receive 0.
    ''' </summary>
    Public lIInstid As Integer
    ''' <summary>
    ''' True only while the Elabora row loop runs: it is set just before the loop and cleared right
    ''' after it on the normal path.
    ''' </summary>
    Public bInElaborazione As Boolean
    ''' <summary>
    ''' Recomputed by every Elabora from the TipiChiamateControllate setting. While it is False,
    ''' both ControllaTipoChiamata checks that test it return True at once, so no clash search
    ''' reaches the data layer.
    ''' </summary>
    Public bControllaTipoChiamata As Boolean
    ''' <summary>
    ''' Filled only when the setting lists specific call types separated by ';'. Each entry is
    ''' converted to an integer and compared with the requested call type, so entries must be
    ''' numeric.
    ''' </summary>
    Public strTipiChiamateControllate() As String
    ''' <summary>
    ''' Reset and reloaded at the start of every Elabora, passed to the data-layer clash query, and,
    ''' when set, makes Elabora skip a row that clashes. RitornaElencoMatricole also reads it,
    ''' getting whatever the previous Elabora left (False before the first run).
    ''' </summary>
    Public bTestAncheAttivita As Boolean = False
    ''' <summary>
    ''' When set, a clashing existing call dated on or after the row's date becomes the row's new
    ''' xx_datascad and clears xx_controlla; the row is skipped for this run all the same.
    ''' </summary>
    Public bTestAncheData As Boolean = False
    ''' <summary>
    ''' Shadowed by the parameter of the same name in RitornaElencoMatricole and Elabora, so those
    ''' methods never read this field; it is kept only as a public value for callers.
    ''' </summary>
    Public bAnaExtSuMatric As Boolean
    ''' <summary>
    ''' Taken from tb_contrfidochi = 'S' of TABPECS record 1 at the start of Elabora; if that record
    ''' is not found the previous value stays. When True, every really created call runs
    ''' CheckFidoInsol for its account.
    ''' </summary>
    Public bContrFidoInsolChiam As Boolean
    Public bCostoManDaTabcope As Boolean = False ' Proprietà che inidica se il COSTO OPERATORE STD è tirato fuori dalla TABPEVE
    Public nOpincTEMP As Integer = 0
    ''' <summary>
    ''' Code of the call whose activity was created last on the real path; kept so the
    ''' missing-operator log line in InserisciAttprevcd_CalcolaPrezzo can name the call.
    ''' </summary>
    Public lCodiceChiamataInserita As Integer = 0
    ''' <summary>
    ''' These three filter strings are shadowed by the parameters of the same names in
    ''' RitornaElencoMatricole and Elabora; the methods shown pass the parameters, not these fields,
    ''' to the data layer.
    ''' </summary>
    Public strWhereFiarSQL As String
    Public strFxaxWhereSQL As String
    Public strWhereFian As String
    ' Proprietà per memorizzare laprima chiamata generata nell'elaborazione corrente
    Public lPrimaChiamataElaborazione As Integer = 0
    ''' <summary>
    ''' Holds the NNMATRICS listing built by RitornaElencoMatricole and read by Elabora and
    ''' Ripristina. It is replaced only after a successful, non-empty load; an empty result or a
    ''' failed read leaves the previous DataSet in place.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Cleared at the end of a load and by Ripristina, set by MatricsAfterColUpdate on any real
    ''' value change. Because the handlers stay on dsShared, the row edits Elabora itself makes
    ''' (xx_controlla, xx_datascad) also set it.
    ''' </summary>
    Public bHasChanges As Boolean = False
    ''' <summary>
    ''' Moduli_P and the other private *_P fields below are assigned only by their initializers in
    ''' this class, so each read-only property returns that initial value.
    ''' </summary>
    Private Moduli_P As Integer = 4096
    Public ReadOnly Property Moduli As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Private ModuliExt_P As Integer = 0
    Public ReadOnly Property ModuliExt As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Private ModuliSup_P As Integer = 0
    Public ReadOnly Property ModuliSup As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Private ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliSupExt As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Private ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtn As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Private ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    ' **---------------------------------------------------------------------
    ' Attivazione dell'Entity 
    ' **---------------------------------------------------------------------
    Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, _
         ByRef oCleLbmenu As Object, _
         ByVal strTabella As String, _
         ByVal bRemoting As Boolean, _
         ByVal strRemoteServer As String, _
         ByVal strRemotePort As String) _
         As Boolean

        ' -------------------------------------------
        ' Viene inizializzata l'entity
        ' che attiva anche gestisce il control-break
        ' -------------------------------------------
        If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDCSGENC"
        ' strNomeDal is replaced just above only while it still holds the generic base name, so a
        ' DAL name chosen earlier is kept; the change is made before MyBase.Init runs.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' ----------------------------------------
        ' Viene istanziato il control-break interno
        ' ----------------------------------------
        oCldGenc = Me.ocldbase
        ' oCldGenc is the same object as ocldbase, so the data layer is the one the base class
        ' created; the assignment needs it to be a CLDCSGENC. It then receives oApp.
        oCldGenc.Init(Me.oApp) ' le condividono

        Dim ErrMess As String = ""
        Dim oEnt As Object = Nothing
        ' NTSIstanziaDll loads the BECSGCHI entity by name; on failure ErrMess carries the reason
        ' into an NTSException, which Init does not catch.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECSGENC", "BECSGCHI", oEnt, ErrMess) Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" + vbCrLf + "|" + ErrMess + "|"))
        End If
        oCleGchi = oEnt
        ' By this point the base entity and the data layer are already set up, so a False here
        ' leaves a partly initialised entity and the caller must treat the whole Init as failed.
        Dim bRes As Boolean = oCleGchi.Init(oApp, oScript, oCleComm)
        If Not bRes Then Return False

        ' -------------------------------------------
        ' Restituisce
        ' -------------------------------------------
        Return True
    End Function

    ''' <summary>
    ''' La procedura instanzia una Entity
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali

        Try

            Dim ErrMess As String = ""
            Dim oEnt As Object = Nothing
            ' Creates a fresh NTSCondCommerciali from the BN__STD library; Elabora_CaricaRicambi
            ' and InserisciAttprevcd_CalcolaPrezzo take a new one for each line they price.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECSGENC", "BN__STD.NTSCondCommerciali", oEnt, ErrMess) Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" + vbCrLf + "|" + ErrMess + "|"))
            End If

            IstanziaNTSCondCommerciali = oEnt

        Catch ex As Exception
            ' Error pattern used throughout this class: when GestErrorCallThrow is True the error
            ' is rethrown as NTSException built by GestError, otherwise it is raised as a remote
            ' event with an empty event name and the method returns its failure value, here
            ' Nothing.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Return Nothing
            End If
        End Try

    End Function

    'carica anagrafica esterna
    Overridable Function GetAnaext(ByRef ds As DataSet) As Boolean
        ' Fills ds through the data layer for the current company; the True result only means that
        ' no exception occurred.
        Try
            'carica tabella esterna
            oCldGenc.GetAnaext(strDittaCorrente, ds)
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the generation list in dsShared in four passes: load matricole, attach maintenance
    ''' activities (one extra row per extra activity), decide per row whether a call is due by
    ''' counter ('C') or by date (any other strTipoElab), then drop rows not due and add contract
    ''' data. Returns False on an empty or failed read.
    ''' </summary>
    Overridable Function RitornaElencoMatricole(ByVal strTipoElab As String, ByVal stredOpinc As String, ByVal bckDtrilascio As Boolean, _
                                                ByVal stredDadtrilascio As String, ByVal stredAdtrilascio As String, _
                                                ByVal bckDatman1 As Boolean, ByVal stredDadatman1 As String, ByVal stredAdatman1 As String, _
                                                ByVal bckDatman2 As Boolean, ByVal stredDadatman2 As String, ByVal stredAdatman2 As String, _
                                                ByVal bckSelcodart As Boolean, ByVal strWhereFiarSQL As String, _
                                                ByVal bckSelestensioni As Boolean, ByVal strFxaxWhereSQL As String, _
                                                ByVal bckSelAnagra As Boolean, ByVal strWhereFian As String, _
                                                ByVal bopManutenzione3 As Boolean, ByVal stredDadata As String, ByVal stredAdata As String, _
                                                ByVal bAnaExtSuMatric As Boolean, _
                                                ByVal bopDtpartenza0 As Boolean, ByVal bopDtpartenza1 As Boolean, ByVal bopDtpartenza2 As Boolean, _
                                                ByVal bopManutenzione0 As Boolean, ByVal bopManutenzione1 As Boolean, ByVal bopManutenzione2 As Boolean, _
                                                ByVal stredCodtaco As String, _
                                                ByVal stredDatascad As String, ByVal stredCodtacog As String, ByVal bopGenChiam1 As Boolean, _
                                                ByVal stredCodtchi As String, ByVal stredLastCodtchi As String, ByVal bUsaDtUlChiam As Boolean, _
                                                ByVal bContUsaScadOrig As Boolean, ByVal stredDatains As String) As Boolean

        ' A new DataSet for every load; only after the load proves non-empty does it become
        ' dsShared.
        Dim dsElencoMatricole As New DataSet

        Dim strNnTAB As String
        Dim lLoopMan3 As Integer
        Dim strDtRilascio As String
        Dim strData As String = ""
        Dim strDatadiMan3 As String = ""
        Dim oRows As DataRow = Nothing
        Dim oRowsDate As DataRow = Nothing
        Dim oDS As DataSet = Nothing
        Dim lConta As Integer = 0
        Dim bEscPer As Boolean = False
        Dim msg As String = ""
        Dim msg2 As String = ""
        Dim dttDateRiferimento As New DataTable
        Dim decLastCont As Decimal = 0
        Dim decStrdCont As Decimal = 0
        Dim decNumGgGeneraz As Decimal = 0
        Dim decLoop As Decimal = 0
        Dim i As Integer

        Try
            ' A last-call type of '0' means none was chosen, so the last-call date lookup of the
            ' date pass falls back to the call type being generated.
            If stredLastCodtchi = "0" Then
                stredLastCodtchi = stredCodtchi
            End If
            ' ---------------------
            ' Lettura elenco matricole
            ' ---------------------
            If oCldGenc.GetMatrics(strDittaCorrente, stredOpinc, _
                                   bckDtrilascio, stredDadtrilascio, stredAdtrilascio, _
                                   bckDatman1, stredDadatman1, stredAdatman1, _
                                   bckDatman2, stredDadatman2, stredAdatman2, _
                                   bckSelcodart, strWhereFiarSQL, bckSelestensioni, strFxaxWhereSQL, bckSelAnagra, strWhereFian, _
                                   bopManutenzione3, stredDadata, stredAdata, _
                                   bAnaExtSuMatric, _
                                   bopDtpartenza0, bopDtpartenza1, bopDtpartenza2, _
                                   dsElencoMatricole) = False Then
                ' A failed read from the data layer returns at once; nothing has been changed yet
                ' and dsShared still holds the previous listing.
                Return False
            End If

            ' No matricole: the user is warned and False is returned before dsShared is replaced,
            ' so a later Elabora would still work on the previous listing.
            If dsElencoMatricole.Tables("NNMATRICS").Rows.Count = 0 Then
                ' ---------------------
                ' Avvisa - NON SONO STATE TROVATE MATRICOLE CON I DATI RICHIESTI
                ' ---------------------
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130494568360600276, "Attenzione!" & vbCrLf & _
                                                  "Non sono state trovate matricole con i dati richiesti.")))
                Return False
            End If
            ' From here on dsShared is this listing, even if a later step returns False before the
            ' handlers are attached.
            dsShared = dsElencoMatricole

            ' ---------------------
            'ciclo su tutte le matricole trovate per individuare gli ultimi consumi
            ' ---------------------
            For i = 0 To dsShared.Tables("NNMATRICS").Rows.Count - 1 'dsElenco
                oRows = dsShared.Tables("NNMATRICS").Rows(i)
                ' The lookups below fill oDS.TABELLA with programmed-maintenance rows (mp_codtaco,
                ' mp_period, mp_nanni, mp_tempstd, article, matricola, account). oDS is declared
                ' outside the loop, so each lookup replaces what an earlier one left and the
                ' activity loop reads the last result.
                If bopManutenzione0 Then
                    ' ------------------------------
                    'cerca se è presente la manut.programmata del componente relativa all'articolo
                    ' ------------------------------
                    oCldGenc.Elabora(strDittaCorrente, CLN__STD.NTSCStr(oRows.Item("rl_codart")), stredCodtaco, oDS, strTipoElab)
                    ' Falls back from the article to its ar_sotgru only when the article lookup
                    ' returned nothing and the row has a non-zero ar_sotgru.
                    If oDS.Tables("TABELLA").Rows.Count = 0 Then
                        'cerca se è presente la manut.programmata del gruppo-sottogruppo relativa all'articolo
                        If Not CLN__STD.NTSCInt(oRows.Item("ar_sotgru")) = 0 Then
                            oCldGenc.Elabora2(strDittaCorrente, CLN__STD.NTSCStr(oRows.Item("ar_sotgru")), stredCodtaco, oDS, strTipoElab)

                        End If
                    End If
                End If

                ' Three-step cascade, each step tried only when the previous one left TABELLA
                ' empty; the last step again needs a non-zero ar_sotgru.
                If bopManutenzione1 Then
                    'cerca se è presente la manut.programmata  del sottogruppo, gruppo e componente relativa 
                    'agli intestatari dell'articolo presente in anagrafica installazioni
                    oCldGenc.Elabora3(strDittaCorrente, oRows, stredCodtaco, oDS, strTipoElab)
                    If oDS.Tables("TABELLA").Rows.Count = 0 Then
                        'cerca se è presente  manut.programmata del sottogruppo e gruppo relativa 
                        'agli intestatari dell'articolo presente in anagrafica installazioni
                        oCldGenc.Elabora4(strDittaCorrente, oRows, stredCodtaco, oDS, strTipoElab)
                        If oDS.Tables("TABELLA").Rows.Count = 0 Then
                            If Not CLN__STD.NTSCInt(oRows.Item("ar_sotgru")) = 0 Then
                                oCldGenc.Elabora5(strDittaCorrente, oRows, stredCodtaco, oDS, strTipoElab)
                            End If
                        End If
                    End If
                End If

                ' Runs after the other modes, so when several flags are set this matricola-level
                ' lookup supplies the activities.
                If bopManutenzione2 Then
                    'cerca se è presente la manut.programmata per la matricola
                    oCldGenc.Elabora6(strDittaCorrente, oRows, stredCodtaco, oDS, strTipoElab)
                End If

                '***************** MANUTENZIONE 3 ****************************************
                '-----------------------------------------------------------------------
                'Non riprende ultima lettura di contatore ma inserisce le chiamate di
                'manutenzione dall'ultima chiamata inserita per quell'attività fino a
                'data di fine elaborazione genera la chiamata per l'ultimo periodo raggiunto
                Dim bCreaRiga As Boolean = False
                ' Mode 3 does not use the lookups: it empties TABELLA and inserts one synthetic
                ' activity, marks the row due and dates it with stredDatascad or today. Because
                ' xx_datascad is then past 01/01/1900, the date pass skips this row, and its
                ' xx_genera 'S' keeps it in the final list.
                If bopManutenzione3 Then

                    If stredDatascad = "" Then
                        oRows.Item("xx_datascad") = CLN__STD.NTSCDate(System.DateTime.Now.ToShortDateString)
                    Else
                        oRows.Item("xx_datascad") = CLN__STD.NTSCDate(stredDatascad)
                    End If

                    strDatadiMan3 = stredDatascad

                    oRows.Item("xx_genera") = "S"
                    If bopGenChiam1 Then
                        oRows.Item("xx_codatt") = CLN__STD.NTSCInt(stredCodtacog)
                    End If
                    bCreaRiga = True
                    'aggiorna dataset
                    If oDS Is Nothing Then
                        ' Builds TABELLA with the same column set the lookups return, for the case
                        ' where no lookup has produced oDS yet.
                        oDS = New DataSet
                        oDS.Tables.Add("TABELLA")
                        oDS.Tables("TABELLA").Columns.Add("mp_codtaco", GetType(System.Int32))
                        oDS.Tables("TABELLA").Columns.Add("mp_period", GetType(System.String))
                        oDS.Tables("TABELLA").Columns.Add("mp_nanni", GetType(System.Int32))
                        oDS.Tables("TABELLA").Columns.Add("mp_tempstd", GetType(System.Decimal))
                        oDS.Tables("TABELLA").Columns.Add("mp_codart", GetType(System.String))
                        oDS.Tables("TABELLA").Columns.Add("mp_matric", GetType(System.String))
                        oDS.Tables("TABELLA").Columns.Add("mp_conto", GetType(System.Int32))
                    End If
                    'svuota tabella
                    oDS.Tables("TABELLA").Clear()
                    oRowsDate = dsShared.Tables("NNMATRICS").Rows(i)
                    ' Values follow the column order declared above: activity stredCodtacog,
                    ' period 'S', nanni 1, standard time 0, then article, matricola and account of
                    ' the current row.
                    oDS.Tables("TABELLA").Rows.Add(New Object() {CLN__STD.NTSCInt(stredCodtacog), "S", 1, 0.0, CLN__STD.NTSCStr(oRowsDate("rl_codart")), _
                                    CLN__STD.NTSCStr(oRowsDate("rl_matric")), CLN__STD.NTSCInt(oRowsDate("rl_conto"))})
                    oRowsDate = Nothing
                    oDS.AcceptChanges()

                End If

                ' One pass per activity found for this matricola: the first accepted activity
                ' fills the matricola's own row, each further one appends a copy of that row
                ' carrying its own activity.
                For lLoopMan3 = 0 To oDS.Tables("TABELLA").Rows.Count - 1
                    ' ******************Cerca data manut.programmata fino a data di fine elaborazione *******************
                    If strTipoElab = "D" Then
                        ' Only in 'D' mode the period must be one of A, M, S, Q, T, B with a
                        ' non-zero mp_nanni; otherwise the user is warned and the GoTo lands on
                        ' the Next of this inner loop, so only this activity is dropped, not the
                        ' whole matricola.
                        With oDS.Tables("TABELLA").Rows(lLoopMan3)
                            If ((CLN__STD.NTSCInt(.Item("mp_nanni")) = 0) Or _
                            (CLN__STD.NTSCStr(.Item("mp_period")) <> "A" And _
                             CLN__STD.NTSCStr(.Item("mp_period")) <> "M" And _
                             CLN__STD.NTSCStr(.Item("mp_period")) <> "S" And _
                             CLN__STD.NTSCStr(.Item("mp_period")) <> "Q" And _
                             CLN__STD.NTSCStr(.Item("mp_period")) <> "T" And _
                             CLN__STD.NTSCStr(.Item("mp_period")) <> "B")) Then
                                msg = " La manutenzione programmata relativa all'articolo '" & CLN__STD.NTSCStr(.Item("mp_codart")) & _
                                "', matricola '" & CLN__STD.NTSCStr(.Item("mp_matric")) & _
                                "', conto '" & CLN__STD.NTSCStr(.Item("mp_conto")) & _
                                "', attività '" & CLN__STD.NTSCStr(.Item("mp_codtaco")) & _
                                "' possiede una periodicità non valida. Generazione chiamata non effettuata."

                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130566427486325864, msg)))
                                GoTo Saltamatrica
                            End If
                        End With
                    Else
                    End If
                    msg2 = ""
                    ' Reads the TABTACO description of the activity into msg2, which becomes
                    ' xx_destaco on the row that receives this activity.
                    Call oCldGenc.ValCodiceDb(CLN__STD.NTSCInt(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_codtaco")).ToString, strDittaCorrente, "TABTACO", "N", msg2, Nothing)

                    ' xx_codtaco is still 0 only for the first activity accepted for this
                    ' matricola. Example: valid activities 10, 20 and 30 leave the original row
                    ' with 10 and append two copies with 20 and 30.
                    If CLN__STD.NTSCInt(oRows("xx_codtaco")) = 0 Then
                        oRows.Item("xx_codtaco") = CLN__STD.NTSCInt(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_codtaco"))
                        oRows.Item("xx_destaco") = msg2
                        oRows.Item("xx_period") = CLN__STD.NTSCStr(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_period"))
                        oRows.Item("xx_nanni") = CLN__STD.NTSCInt(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_nanni"))
                        oRows.Item("xx_tempstd") = CLN__STD.NTSCDec(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_tempstd"))
                    Else
                        ' The new row copies every column of the original, including its xx_
                        ' values, and then gets this activity's code, description, period, nanni
                        ' and standard time; the original keeps the first activity.
                        dsShared.Tables("NNMATRICS").Rows.Add(dsShared.Tables("NNMATRICS").NewRow())
                        For Each col As DataColumn In dsShared.Tables("NNMATRICS").Columns
                            dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item(col.ColumnName) = _
                                oRows.Item(col.ColumnName)
                        Next col

                        dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item("xx_codtaco") = _
                            CLN__STD.NTSCInt(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_codtaco"))
                        dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item("xx_destaco") = msg2
                        dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item("xx_period") = _
                            CLN__STD.NTSCStr(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_period"))
                        dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item("xx_nanni") = _
                            CLN__STD.NTSCInt(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_nanni"))
                        dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item("xx_tempstd") = _
                            CLN__STD.NTSCDec(oDS.Tables("TABELLA").Rows(lLoopMan3).Item("mp_tempstd"))
                    End If

Saltamatrica:
                Next lLoopMan3
                ' Commits this matricola's edits, so a later Ripristina on one of these rows does
                ' not undo the activity assignment.
                dsShared.Tables("NNMATRICS").AcceptChanges()
            Next i  'dsElenco

            '------------------------------
            'Rimuove le righe che non hanno la manut. programmata del componente appena dichiarata
            Dim DelRows() As DataRow = dsShared.Tables("NNMATRICS").Select("xx_codtaco = 0")
            ' Rows whose xx_codtaco is still 0 got no valid activity (nothing found, or every
            ' period rejected) and are deleted; the AcceptChanges below removes them from the
            ' table.
            For Each dRow As DataRow In DelRows
                dRow.Delete()
            Next
            dsShared.Tables("NNMATRICS").AcceptChanges()


            '------Nel caso in cui la comparazione sia per contatore --------------
            If strTipoElab = "C" Then
                ' Counter mode: a row is due when the latest counter reading passes the last
                ' billed reading by the row's xx_nanni step. Rows with a failed or empty reading
                ' keep xx_genera unset and are dropped at the end unless mode 3 already marked
                ' them.
                For Each dRows As DataRow In dsShared.Tables("NNMATRICS").Rows
                    If Not oCldGenc.GetUltimaLetturaContatore(strDittaCorrente, CLN__STD.NTSCStr(dRows("rl_codart")), CLN__STD.NTSCStr(dRows("rl_matric")), dttDateRiferimento) Then
                        GoTo SaltoMatrica
                    End If
                    ' The compared counter column is chosen by appending the row's xx_period to
                    ' 'mc_cont', so in this mode xx_period selects the counter rather than a time
                    ' unit.
                    If dttDateRiferimento.Rows.Count = 0 Then
                        GoTo SaltoMatrica
                    End If
                    'Cerca ultimo contatore letto
                    decLastCont = CLN__STD.NTSCDec(dttDateRiferimento.Rows(0).Item("mc_cont" & dRows("xx_period").ToString()))

                    '    Cerca ultimo contatore fatturato e copia in variabile decLastCont
                    '    se il contatore del consuntivo è inferiore a quello fatturato
                    If Not oCldGenc.GetLetturaContatoreFatturato(strDittaCorrente, CLN__STD.NTSCStr(dRows("rl_codart")), CLN__STD.NTSCStr(dRows("rl_matric")), _
                                                                   CLN__STD.NTSCInt(stredCodtchi), dttDateRiferimento) Then
                        GoTo SaltoMatrica
                    End If

                    ' No billed reading of type stredCodtchi: the user is warned and the billed
                    ' value is taken as 0, so the decision rests on the latest reading alone.
                    If dttDateRiferimento.Rows.Count = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130566423809683823, "Attenzione: per l'articolo '|" & CLN__STD.NTSCStr(dRows("rl_codart")) & _
                                                          "|', matricola '|" & CLN__STD.NTSCStr(dRows("rl_matric")) & _
                                                          "|', conto '|" & CLN__STD.NTSCStr(dRows("rl_conto")) & "|'" & vbCrLf & _
                                                        "non è stata trovata nessuna chiamata 'Chiusa con successo' con tipo chiamata '|" & stredCodtchi & _
                                                          "|' con contestuale rilevazione dei contatori." & vbCrLf + vbCrLf + _
                                                        "Si procederà assumento che il contatore iniziale abbia valore 0")))
                        decStrdCont = 0
                    Else
                        decStrdCont = CLN__STD.NTSCDec(dttDateRiferimento.Rows(0).Item("mc_cont" & dRows("xx_period").ToString()))
                    End If
                    ' dttDateRiferimento is shared by both reads of every row and is emptied once
                    ' both values have been taken.
                    dttDateRiferimento.Clear()
                    ' In this mode xx_nanni acts as the counter step used below.
                    decNumGgGeneraz = CLN__STD.NTSCDec(dRows("xx_nanni"))

                    '    Cerca se contatore ultimo fatturato supera lo standard di generazione e in caso affermativo effettua
                    '    la generazione della chiamata
                    If decLastCont < decStrdCont Then
                        ' The latest reading is raised to at least the billed one, so a latest
                        ' reading below the billed value can never make the row due.
                        decLastCont = decStrdCont
                    End If

                    ' bContUsaScadOrig aligns the threshold to multiples of the step; otherwise
                    ' the threshold is simply billed reading plus step.
                    If bContUsaScadOrig Then
                        decLoop = 0
                        ' decLoop climbs from 0 in steps of xx_nanni to the first multiple
                        ' strictly above the billed reading. With billed 2500 and step 1000 it
                        ' stops at 3000; with billed exactly 3000 it goes on to 4000. Rows whose
                        ' xx_nanni is not greater than zero are skipped, and the date-mode period
                        ' check does not run in counter mode.
                        If decNumGgGeneraz <= 0 Then GoTo SaltoMatrica
                        Do While decLoop <= decStrdCont
                            decLoop = decLoop + decNumGgGeneraz
                        Loop
                        decStrdCont = decLoop

                        ' Continuing the example in the comment above: billed 2500, step 1000,
                        ' threshold 3000; a latest reading of 3200 marks the row, 2900 does not,
                        ' and exactly 3000 does not either since the test is strict.
                        If decLastCont > decStrdCont Then
                            dRows("xx_genera") = "S"
                        End If
                    Else
                        ' Example: billed 2500, step 1000; a latest reading of 3600 marks the row,
                        ' 3400 or exactly 3500 does not.
                        If decLastCont > decStrdCont + decNumGgGeneraz Then
                            dRows("xx_genera") = "S"
                        End If
                    End If

                    ' Due rows, including those mode 3 marked earlier, get xx_controlla 'S' so
                    ' Elabora checks them for clashes, and take stredDatascad, or stredDatains
                    ' when it is empty, as their call date.
                    If CLN__STD.NTSCStr(dRows("xx_genera")) = "S" Then
                        dRows("xx_controlla") = "S"
                        dRows("xx_datascad") = IIf(stredDatascad <> "", stredDatascad, stredDatains).ToString
                        ' The last-call date here is looked up with stredCodtchi, while the date
                        ' pass uses stredLastCodtchi; a failed read aborts the whole method before
                        ' rows are deleted and before the handlers are attached.
                        If Not oCldGenc.GetNnmatrdate(strDittaCorrente, CLN__STD.NTSCStr(dRows("rl_codart")), CLN__STD.NTSCStr(dRows("rl_matric")), CLN__STD.NTSCInt(stredCodtchi), strData) Then
                            Return False
                        End If
                        dRows("xx_dtlastchia") = strData
                        dRows.AcceptChanges()
                    End If
SaltoMatrica:
                Next

                '------Nel caso in cui la comparazione sia per data --------------
            Else
                ' Date mode: the While condition rereads Rows.Count, so rows appended during this
                ' pass are visited too; each of them already has xx_datascad set and is passed
                ' over by the first test.
                i = 0
                Do While i < dsShared.Tables("NNMATRICS").Rows.Count
                    oRows = dsShared.Tables("NNMATRICS").Rows(i)
                    ' oRowsDate keeps the matricola's own row while oRows may move to an appended
                    ' copy inside the period walk; oRows is set back to it after every step.
                    oRowsDate = oRows
                    '----Se tra le matricole esistono già chiamate assegnate questa non viene analizzata -------------
                    If CLN__STD.NTSCDate(oRows.Item("xx_datascad")) > _
                    CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Then
                        ' A row already dated after 01/01/1900, such as a mode-3 row, is left as
                        ' it is; every other row is marked for the clash check in Elabora.
                        GoTo saltoaprossimamatrica
                    Else
                        oRows.Item("xx_controlla") = "S"
                    End If
                    strNnTAB = ""

                    ' Reads the date of the last call of type stredLastCodtchi for this article
                    ' and matricola; it is stored in xx_dtlastchia and, with bUsaDtUlChiam,
                    ' becomes the start of the walk.
                    If Not oCldGenc.GetNnmatrdate(strDittaCorrente, CLN__STD.NTSCStr(oRows.Item("rl_codart")), CLN__STD.NTSCStr(oRows.Item("rl_matric")), _
                                                CLN__STD.NTSCInt(stredLastCodtchi), strData) Then
                        ' A failed read returns False at once, with the list only partly prepared
                        ' and no handlers attached.
                        Return False
                    End If
                    oRows.Item("xx_dtlastchia") = strData

                    'Cerca ultima chiamata generata in base alla data di fine installazione invece che alla data massima
                    '-----------------------------------------------------------------
                    If bUsaDtUlChiam = True And Not strData = "" Then
                        ' The last call gives the start only when bUsaDtUlChiam is set and a date
                        ' was found; otherwise the bopDtpartenza flags decide.
                        strNnTAB = strData
                    End If

                    ' Each flag chooses a start date with rl_dtrilascio as fallback (flag 0 uses
                    ' rl_dtrilascio only); when the needed dates are empty the matricola is
                    ' skipped. If several flags are set, the later block overwrites strNnTAB.
                    If strNnTAB = "" Then
                        ' bopDtpartenza0 = True: Indica che la partenza va presa nella data di rilascio 
                        If bopDtpartenza0 Then
                            If Not CLN__STD.NTSCStr(oRows.Item("rl_dtrilascio")) = "" Then
                                strNnTAB = oRows.Item("rl_dtrilascio")
                            Else
                                GoTo proseguiterrore 'Salta alla matricola successiva
                            End If
                        End If
                        ' bopDtpartenza1 = True: Indica che la partenza va presa nella data dell'ultima manutenzione primaria
                        If bopDtpartenza1 Then
                            If Not CLN__STD.NTSCStr(oRows.Item("rl_datman1")) = "" Then
                                strNnTAB = CLN__STD.NTSCStr(oRows.Item("rl_datman1"))
                            ElseIf Not CLN__STD.NTSCStr(oRows.Item("rl_dtrilascio")) = "" Then
                                strNnTAB = CLN__STD.NTSCStr(oRows.Item("rl_dtrilascio"))
                            Else
                                GoTo proseguiterrore 'Salta alla matricola successiva
                            End If
                        End If
                        ' bopDtpartenza2 = True: Indica che la partenza va presa nella data dell'ultima manutenzione secondaria
                        If bopDtpartenza2 Then
                            If Not CLN__STD.NTSCStr(oRows.Item("rl_datman2")) = "" Then
                                strNnTAB = CLN__STD.NTSCStr(oRows.Item("rl_datman2"))
                            ElseIf Not CLN__STD.NTSCStr(oRows.Item("rl_dtrilascio")) = "" Then
                                strNnTAB = CLN__STD.NTSCStr(oRows.Item("rl_dtrilascio"))
                            Else
                                GoTo proseguiterrore 'Salta alla matricola successiva
                            End If
                        End If
                    End If

                    'Ricostruisce tutti i periodi in base all'ultima data di manutenzione
                    strDtRilascio = strNnTAB
                    If bTestAncheAttivita Then oRows.Item("xx_controlla") = "S"

                    ' Walks forward from the start date one period at a time; the start itself is
                    ' never scheduled. Example: start in month 1, period 'M', nanni 3, window
                    ' months 3 to 12: dates in months 4, 7 and 10 are scheduled, month 13 is past
                    ' the window and ends the walk.
                    bEscPer = False
                    Do While Not bEscPer
                        ' A start already after stredAdata schedules nothing for this row.
                        If CLN__STD.NTSCDate(strDtRilascio) > CDate(CLN__STD.IntSetDate(stredAdata)) Then Exit Do
                        Dim strmess As String = ""
                        ' Periods A, M and S advance by years, months and days; Q, T, B or an
                        ' empty period end the walk for this row without scheduling anything.
                        Select Case CLN__STD.NTSCStr(oRows.Item("xx_period"))
                            Case "A" : strmess = "yyyy"
                            Case "M" : strmess = "m"
                            Case "S" : strmess = "d"
                            Case "", "Q", "T", "B"
                                Exit Do
                        End Select

                        ' DateAdd takes the interval string chosen above and the row's xx_nanni as
                        ' the number of units to add.
                        strDtRilascio = CLN__STD.NTSCStr(DateAdd(strmess, CLN__STD.NTSCInt(oRows.Item("xx_nanni")), CLN__STD.NTSCDate(strDtRilascio)))
                        'Se la chiamata generata viene trovata all'interno del periodo stadard di ricostruzione
                        'genera la chiamata
                        If CLN__STD.NTSCDate(strDtRilascio) >= CLN__STD.NTSCDate(stredDadata) And _
                        CLN__STD.NTSCDate(strDtRilascio) <= CLN__STD.NTSCDate(stredAdata) Then
                            ' The first due date is written onto the matricola's own row; each
                            ' later one appends a copy of that row with its own date, and oRows
                            ' moves to the copy so the mark below lands on it.
                            If CLN__STD.NTSCDate(oRows.Item("xx_datascad")) = _
                            CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Then
                                oRows.Item("xx_datascad") = strDtRilascio 'Data della vecchia chiamata
                            Else
                                dsShared.Tables("NNMATRICS").Rows.Add(dsShared.Tables("NNMATRICS").NewRow())
                                For Each col As DataColumn In dsShared.Tables("NNMATRICS").Columns
                                    dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item(col.ColumnName) = oRows.Item(col.ColumnName)

                                Next
                                dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1).Item("xx_datascad") = strDtRilascio
                                oRows = dsShared.Tables("NNMATRICS").Rows(dsShared.Tables("NNMATRICS").Rows.Count - 1)
                            End If
                        End If


                        'Se la chiamata generata viene trovata all'interno del periodo stadard di ricostruzione
                        'genera la chiamata
                        If CLN__STD.NTSCDate(strDtRilascio) >= CLN__STD.NTSCDate(stredDadata) And _
                        CLN__STD.NTSCDate(strDtRilascio) <= CLN__STD.NTSCDate(stredAdata) Then
                            ' Marks whichever row received this date; rows never marked are
                            ' deleted after the pass.
                            oRows.Item("xx_genera") = "S"
                        End If
                        ' Back to the matricola's own row, so the next step's copy is taken from
                        ' it and not from the previous copy.
                        oRows = oRowsDate

                        ' With bopManutenzione3 the walk stops after its first step.
                        If bopManutenzione3 Then
                            GoTo proseguiterrore
                        End If
                        ' Ends the walk once the date has passed stredAdata.
                        If CDate(CLN__STD.IntSetDate(stredAdata)) < CLN__STD.NTSCDate(strDtRilascio) Then
                            bEscPer = True
                        End If
                    Loop
' Both labels end the current row. i advances only here, so every jump above must land on these
' labels or the same row would be processed again.
proseguiterrore:
saltoaprossimamatrica:
                    i += 1
                Loop
            End If

            'Visual 24.1.1 - Attivare tasto RICARICA anche quando il raggruppamento è per data
            Dim strFrSql As String
            ' Every row not marked 'S' by mode 3, the counter test or the date walk is removed,
            ' whichever mode ran.
            strFrSql = "xx_genera <> 'S'"
            '----------rimuove le righe escluse perchè già associate a chiamate---------------
            Dim deleterows() As DataRow = dsShared.Tables("NNMATRICS").Select( _
                                    strFrSql)
            For Each dRows As DataRow In deleterows
                dRows.Delete()
            Next
            'Visual 24.1.1
            dsShared.Tables("NNMATRICS").AcceptChanges() 'Sposta il delete delle chiamate già associate qui

            '-----------Azzera lo stato di modifica e colleganti eventi-------------
            For Each oRows In dsShared.Tables("NNMATRICS").Rows
                ' GetContratto completes each remaining row with contract data; a failure returns
                ' False before the handlers are attached.
                If Not oCldGenc.GetContratto(strDittaCorrente, oRows) Then
                    Return False
                End If
            Next
            ' Visual 23.2
            dsShared.Tables("NNMATRICS").AcceptChanges()
            ' Handlers are attached only after the final AcceptChanges, so the edits made while
            ' building the list neither set bHasChanges nor raise GRIAGG events. Later edits,
            ' including those Elabora makes, go through MatricsBeforeColUpdate and
            ' MatricsAfterColUpdate.
            AddHandler dsShared.Tables("NNMATRICS").ColumnChanging, New System.Data.DataColumnChangeEventHandler(AddressOf MatricsBeforeColUpdate)
            AddHandler dsShared.Tables("NNMATRICS").ColumnChanged, New System.Data.DataColumnChangeEventHandler(AddressOf MatricsAfterColUpdate)
            bHasChanges = False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Short form without the activity-confirmation and spare-parts flags, both passed as False. If
    ''' an error is raised as an event rather than rethrown, the function returns its default False.
    ''' </summary>
    Overridable Function Elabora(ByVal bckGeneraChiamate As Boolean, _
                                 ByVal stredCodtchi As String, _
                                 ByVal stredOpinc As String, _
                                 ByVal bckDtrilascio As Boolean, _
                                 ByVal stredDadtrilascio As String, _
                                 ByVal stredAdtrilascio As String, _
                                 ByVal bckDatman1 As Boolean, _
                                 ByVal stredDadatman1 As String, _
                                 ByVal stredAdatman1 As String, _
                                 ByVal bckDatman2 As Boolean, _
                                 ByVal stredDadatman2 As String, _
                                 ByVal stredAdatman2 As String, _
                                 ByVal bckSelcodart As Boolean, _
                                 ByVal strWhereFiarSQL As String, _
                                 ByVal bckSelestensioni As Boolean, _
                                 ByVal strFxaxWhereSQL As String, _
                                 ByVal bckSelAnagra As Boolean, _
                                 ByVal strWhereFian As String, _
                                 ByVal bopManutenzione3 As Boolean, _
                                 ByVal stredDadata As String, _
                                 ByVal stredAdata As String, _
                                 ByVal bAnaExtSuMatric As Boolean, _
                                 ByVal bopDtpartenza0 As Boolean, _
                                 ByVal bopDtpartenza1 As Boolean, _
                                 ByVal bopDtpartenza2 As Boolean, _
                                 ByVal bopGenChiam0 As Boolean, _
                                 ByVal bopGenChiam1 As Boolean, _
                                 ByVal bopManutenzione0 As Boolean, _
                                 ByVal stredCodtaco As String, _
                                 ByVal bopManutenzione1 As Boolean, _
                                 ByVal bopManutenzione2 As Boolean, _
                                 ByVal stredDatascad As String, _
                                 ByVal stredCodtacog As String, _
                                 ByVal bckRaggruppa As Boolean, _
                                 ByVal strlbXxCodtchi As String, _
                                 ByVal stredOggetto As String, _
                                 ByVal stredCodperv As String, _
                                 ByVal stredDatains As String, _
                                 ByVal stredOpresp As String, _
                                 ByVal stredOpric As String, _
                                 ByRef lCount As Integer) As Boolean

        Try
            Return Elabora(bckGeneraChiamate, _
                           stredCodtchi, _
                           stredOpinc, _
                           bckDtrilascio, _
                           stredDadtrilascio, _
                           stredAdtrilascio, _
                           bckDatman1, _
                           stredDadatman1, _
                           stredAdatman1, _
                           bckDatman2, _
                           stredDadatman2, _
                           stredAdatman2, _
                           bckSelcodart, _
                           strWhereFiarSQL, _
                           bckSelestensioni, _
                           strFxaxWhereSQL, _
                           bckSelAnagra, _
                           strWhereFian, _
                           bopManutenzione3, _
                           stredDadata, _
                           stredAdata, _
                           bAnaExtSuMatric, _
                           bopDtpartenza0, _
                           bopDtpartenza1, _
                           bopDtpartenza2, _
                           bopGenChiam0, _
                           bopGenChiam1, _
                           bopManutenzione0, _
                           stredCodtaco, _
                           bopManutenzione1, _
                           bopManutenzione2, _
                           stredDatascad, _
                           stredCodtacog, _
                           bckRaggruppa, _
                           strlbXxCodtchi, _
                           stredOggetto, _
                           stredCodperv, _
                           stredDatains, _
                           stredOpresp, _
                           stredOpric, _
                           lCount, _
                           False, _
                           False)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function

    ''' <summary>
    ''' Runs the generation over dsShared. With bckGeneraChiamate False it asks for confirmation,
    ''' draws real numbers and creates calls, activities, price lines and parts through the data
    ''' layer; with True it only simulates, numbering calls 1, 2, 3 locally and calling Elabora10.
    ''' lCount returns how many calls were created or simulated.
    ''' </summary>
    Overridable Function Elabora(ByVal bckGeneraChiamate As Boolean, _
                                 ByVal stredCodtchi As String, _
                                 ByVal stredOpinc As String, _
                                 ByVal bckDtrilascio As Boolean, _
                                 ByVal stredDadtrilascio As String, _
                                 ByVal stredAdtrilascio As String, _
                                 ByVal bckDatman1 As Boolean, _
                                 ByVal stredDadatman1 As String, _
                                 ByVal stredAdatman1 As String, _
                                 ByVal bckDatman2 As Boolean, _
                                 ByVal stredDadatman2 As String, _
                                 ByVal stredAdatman2 As String, _
                                 ByVal bckSelcodart As Boolean, _
                                 ByVal strWhereFiarSQL As String, _
                                 ByVal bckSelestensioni As Boolean, _
                                 ByVal strFxaxWhereSQL As String, _
                                 ByVal bckSelAnagra As Boolean, _
                                 ByVal strWhereFian As String, _
                                 ByVal bopManutenzione3 As Boolean, _
                                 ByVal stredDadata As String, _
                                 ByVal stredAdata As String, _
                                 ByVal bAnaExtSuMatric As Boolean, _
                                 ByVal bopDtpartenza0 As Boolean, _
                                 ByVal bopDtpartenza1 As Boolean, _
                                 ByVal bopDtpartenza2 As Boolean, _
                                 ByVal bopGenChiam0 As Boolean, _
                                 ByVal bopGenChiam1 As Boolean, _
                                 ByVal bopManutenzione0 As Boolean, _
                                 ByVal stredCodtaco As String, _
                                 ByVal bopManutenzione1 As Boolean, _
                                 ByVal bopManutenzione2 As Boolean, _
                                 ByVal stredDatascad As String, _
                                 ByVal stredCodtacog As String, _
                                 ByVal bckRaggruppa As Boolean, _
                                 ByVal strlbXxCodtchi As String, _
                                 ByVal stredOggetto As String, _
                                 ByVal stredCodperv As String, _
                                 ByVal stredDatains As String, _
                                 ByVal stredOpresp As String, _
                                 ByVal stredOpric As String, _
                                 ByRef lCount As Integer, _
                                 ByVal bAttprevConferm As Boolean, _
                                 ByVal bRicambi As Boolean) As Boolean
        ' Register of the calls really created in this run (code, account, destination, article,
        ' activity, date), searched when grouping. It is filled only on the real path and emptied
        ' in Finally.
        Dim dttElencochia As New DataTable
        Dim dttRicambi As New DataTable
        Dim lChiamataInserita As Integer = 0
        Dim msg As String
        Try

            Dim CustomClassParams As Collections.ArrayList
            Dim CustomClassResult As Object = Nothing

            'custom code function
            CustomClassParams = New Collections.ArrayList(New Object() {bckGeneraChiamate, stredCodtchi, stredOpinc, bckDtrilascio, stredDadtrilascio, stredAdtrilascio, _
                                 bckDatman1, stredDadatman1, stredAdatman1, _
                                 bckDatman2, stredDadatman2, stredAdatman2, _
                                 bckSelcodart, strWhereFiarSQL, bckSelestensioni, strFxaxWhereSQL, bckSelAnagra, strWhereFian, _
                                 bopManutenzione3, stredDadata, stredAdata, _
                                 bAnaExtSuMatric, _
                                 bopDtpartenza0, bopDtpartenza1, bopDtpartenza2, _
                                 bopGenChiam0, bopGenChiam1, _
                                 bopManutenzione0, stredCodtaco, bopManutenzione1, bopManutenzione2, _
                                 stredDatascad, stredCodtacog, bckRaggruppa, strlbXxCodtchi, stredOggetto, stredCodperv, _
                                 stredDatains, stredOpresp, stredOpric, lCount, bAttprevConferm})

            ' A custom implementation can replace the whole method. lCount sits at index 40 of the
            ' parameter list, so a parameter added before it shifts that index; bRicambi is not
            ' passed to the custom code.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), CustomClassParams, CustomClassResult) Then
                lCount = CustomClassParams(40)
                Return CustomClassResult
            End If

            Dim dttTABPECS As New DataTable

            ' TABPECS record 1 decides whether the fido and insoluti check runs for created calls;
            ' if the record is not found the previous value of bContrFidoInsolChiam is kept.
            If oCldGenc.ValCodiceDb("1", _
                                    strDittaCorrente, _
                                    "TABPECS", "N", _
                                    "", _
                                    dttTABPECS) AndAlso dttTABPECS IsNot Nothing Then
                bContrFidoInsolChiam = (NTSCStr(dttTABPECS.Rows(0)("tb_contrfidochi")) = "S")
            End If

            Dim response As NTSEventArgs = Nothing
            Dim strData As String = ""
            dttElencochia.Columns.Add("codchia", GetType(System.Int32))
            dttElencochia.Columns.Add("conto", GetType(System.Int32))
            dttElencochia.Columns.Add("coddest", GetType(System.Int32))
            dttElencochia.Columns.Add("codart", GetType(System.String))
            dttElencochia.Columns.Add("codtaco", GetType(System.Int32))
            dttElencochia.Columns.Add("dtoperaz", GetType(System.DateTime))
            dttElencochia.AcceptChanges()


            '----Conferma la generazione delle chiamate di manutenzione preventiva--------
            If Not bckGeneraChiamate Then
                ' Confirmation is asked only on the real path; any answer other than 'YES' returns
                ' False before the log is started.
                msg = "Confermare la generazione automatica delle chiamate per manutenzione programmata?"
                response = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129488257258373781, msg))
                ThrowRemoteEvent(response)
                If Not response.RetValue = "YES" Then
                    Return False
                End If
            End If

            '-------------------------------

            bControllaTipoChiamata = False
            ' The three clash flags are reset first, so a blank TipiChiamateControllate setting
            ' disables the clash check for this run.
            bTestAncheAttivita = False
            bTestAncheData = False

            Dim str As String = oCldGenc.GetSettingBus("BSCSGENC", "OPZIONI", ".", "TipiChiamateControllate", "*", " ", "*")
            If Not Trim(str) = "" Then
                ' '*' controls every call type and passes '-1' to the activity setting lookup. A
                ' list such as '3;7' controls the run only when stredCodtchi equals one entry as
                ' an integer (7 matches, 5 does not), with '0' passed instead. A non-numeric entry
                ' or call type raises an exception.
                If str = "*" Then
                    bControllaTipoChiamata = True
                    bTestAncheAttivita = CType(oCldGenc.GetSettingBus("BSCSGENC", "OPZIONI", ".", "TipiChiamateControllateAncheAttivita", "-1", " ", "-1"), System.Boolean)
                Else
                    strTipiChiamateControllate = Split(str, ";")
                    For i As Integer = LBound(strTipiChiamateControllate) To UBound(strTipiChiamateControllate)
                        If CType(stredCodtchi, System.Int32) = CType(strTipiChiamateControllate(i), System.Int32) Then
                            bControllaTipoChiamata = True
                            Exit For
                        End If
                    Next i
                    bTestAncheAttivita = CType(oCldGenc.GetSettingBus("BSCSGENC", "OPZIONI", ".", "TipiChiamateControllateAncheAttivita", "0", " ", "0"), System.Boolean)
                End If
                ' The date flag is read whenever the setting is not blank, for both the '*' and
                ' the list form.
                bTestAncheData = CType(oCldGenc.GetSettingBus("BSCSGENC", "OPZIONI", ".", "TipiChiamateControllateDataRilevataComePartenza", "0", " ", "0"), System.Boolean)

            End If

            ' Inizia registrazione operazioni su log
            If Not Me.LogStart("BNCSGENC", "Manutenzione programmata") Then
                ' Without a started log nothing is generated; LogStop is not called on this path.
                Elabora = False
                Exit Function
            End If

            bInElaborazione = True

            ' Registra variabile
            Dim dsElenco As DataSet
            ' Works on the listing left by RitornaElencoMatricole; without a prior load dsShared
            ' is Nothing and the loop raises an error handled by the Catch.
            dsElenco = dsShared 'Prende quello caricato dalla procedura di carica a video
            Dim dsLead As DataSet = Nothing
            ' Visual 23.2
            Dim strTipoChiam = ""
            ' If both flags are set, bopGenChiam1 wins and the type is 'A'.
            If bopGenChiam0 Then strTipoChiam = "D"
            If bopGenChiam1 Then strTipoChiam = "A"
            ' Esegue le elaborazioni
            Dim lrlContoRif As Integer = 0
            Dim lrlCoddestRif As Integer = 0
            lCount = 0
            lPrimaChiamataElaborazione = 0
            Dim rows() As DataRow
            Dim row As DataRow = Nothing
            Dim lCodchia As Integer
            Dim lCodatt As Integer
            Dim lMotipork As String
            Dim lCodLead As Integer
            Dim lContoLead As Integer
            Dim lCoddestLead As Integer
            Dim lIncaRass As Integer

            ' Visual 23.2
            Dim Inserito As Boolean
            ' Visual 29
            Dim bExists As Boolean

            Dim intCodiceChiamata As Integer

            ' Rows are taken in table order. Grouping compares a row only with the last inserted
            ' one (lrlContoRif, lrlCoddestRif), so only consecutive rows of the same account and
            ' destination can share a call.
            For Each row In dsElenco.Tables("NNMATRICS").Rows
                bExists = False

                ' Group match: a row identical in article, activity and date to a call already
                ' created in this run reuses its code and jumps to PrendiDatiCollettore; otherwise
                ' bExists is set and the row gets a new call like an ungrouped one. In simulation
                ' dttElencochia stays empty, so a match always ends in bExists.
                If bckRaggruppa And CLN__STD.NTSCInt(row("RL_CONTO")) = lrlContoRif And _
                   CLN__STD.NTSCInt(row("RL_CODDEST")) = lrlCoddestRif Then

                    ' In simulation the counter advances here; if the lookup then finds nothing,
                    ' lCodchia is set back to the last inserted code and advanced again below, so
                    ' simulated numbering stays continuous.
                    If bckGeneraChiamate Then lCodchia += 1

                    ' CStrSQL and CDataSQL format the article and date literals of the filter;
                    ' sorting by codchia makes rows(0) the lowest matching code.
                    rows = dttElencochia.Select("conto = " & lrlContoRif & " AND coddest = " & lrlCoddestRif & " AND codart = " & CLN__STD.CStrSQL(NTSCStr(row.Item("rl_codart"))) & _
                                                " AND codtaco = " & NTSCStr(row.Item("xx_codtaco")) & " AND dtoperaz = " & CLN__STD.CDataSQL(NTSCDate(row.Item("xx_datascad"))), "codchia")
                    If rows.Length = 0 Then
                        ' Same account and destination but nothing identical: a new call follows,
                        ' and lCodchia is overwritten below.
                        lCodchia = lChiamataInserita
                        bExists = True
                    Else
                        lCodchia = CLN__STD.NTSCInt(rows(0)("codchia"))
                        GoTo PrendiDatiCollettore
                    End If
                End If


                ' Real numbers come from counter 'C3', read with LegNuma and then updated with
                ' AggNuma; simulated numbers continue the local lCodchia.
                If Not bckGeneraChiamate Then
                    lCodchia = oCldGenc.LegNuma(strDittaCorrente, "C3", " ", 0, True)
                    lCodchia = oCldGenc.AggNuma(strDittaCorrente, "C3", " ", 0, lCodchia, True, True, "", Nothing)
                Else
                    lCodchia += 1
                End If


                lChiamataInserita = lCodchia
                ' Only the first code of the run is recorded; ControllaTipoChiamata uses it to
                ' ignore calls created by this run.
                If lPrimaChiamataElaborazione = 0 Then lPrimaChiamataElaborazione = lChiamataInserita

                ' A non-zero rl_incarass is passed on with lMotipork 'S'; otherwise 0 with 'N'.
                If NTSCInt(row("rl_incarass")) <> 0 Then
                    lIncaRass = CLN__STD.NTSCInt(row("rl_incarass"))
                    lMotipork = "S"
                Else
                    lIncaRass = 0
                    lMotipork = "N"
                End If

                ' Elabora7 fills dsLead.LEADS; only its first row supplies lead code, account and
                ' destination, all 0 when there is none.
                oCldGenc.Elabora7(strDittaCorrente, row, dsLead)
                If dsLead.Tables("LEADS").Rows.Count <> 0 Then

                    lCodLead = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_codlead"))
                    lContoLead = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto"))
                    lCoddestLead = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_coddest"))
                Else
                    lCodLead = 0
                    lContoLead = 0
                    lCoddestLead = 0
                End If

                'Crea la chiamata sull'eventuale data base specificato dalla parte generica solo se
                'opzione della Generazione chiamate effettiva è attivata
                If Not bckGeneraChiamate Then
                    'caso elaborazione generazione effettiva
                    strData = CLN__STD.NTSCDate(row.Item("xx_datascad")).ToShortDateString
                    ' Reset so that the message names the clashing call found for this row only.
                    intCodiceChiamata = 0
                    ' Only rows marked xx_controlla 'S' are checked. On a clash
                    ' ControllaTipoChiamata returns False and gives back the existing call's code
                    ' in intCodiceChiamata and its date in strData.
                    If CLN__STD.NTSCStr(row.Item("xx_controlla")) = "S" AndAlso _
                       Not ControllaTipoChiamata(stredCodtchi, CLN__STD.NTSCInt(row("rl_conto")), CLN__STD.NTSCStr(row("rl_codart")), _
                                                 CLN__STD.NTSCStr(row("rl_matric")), CLN__STD.NTSCStr(row("xx_codtaco")), strData, intCodiceChiamata) Then

                        msg = " Esiste già una chiamata (cod. " & intCodiceChiamata.ToString & ") di tipo '" & stredCodtchi & "' - " & strlbXxCodtchi & ", per l'articolo '" & CLN__STD.NTSCStr(row("rl_codart")) & _
                                        "', matricola '" & CLN__STD.NTSCStr(row("rl_matric")) & _
                                        "', conto '" & CLN__STD.NTSCStr(NTSCInt(row("rl_conto"))) & _
                                        "', attività '" & CLN__STD.NTSCStr(row("xx_codtaco")) & _
                                        "'. Generazione chiamata non effettuata."

                        ' With bTestAncheData, an existing call dated on or after the row's date
                        ' becomes the row's new xx_datascad and the row is no longer marked; these
                        ' writes pass through the column-change handlers.
                        If bTestAncheData Then
                            If CLN__STD.NTSCDate(strData) >= CLN__STD.NTSCDate(row("xx_datascad")) Then
                                row("xx_datascad") = strData
                                msg = msg + " La data " + CLN__STD.NTSCDate(row("xx_datascad")).ToShortDateString + " di tale chiamata verrà presa come data di partenza per la generazione."
                                row("xx_controlla") = "N"
                            End If
                        End If
                        ' Scrive informazione su log

                        LogWrite(msg, True)

                        ' When the shown ControllaTipoChiamata answers, a False result needs
                        ' bControllaTipoChiamata True, so a clashing row is then always skipped:
                        ' no call, activity or further data is created and Inserito stays False.
                        If bTestAncheData Then GoTo scrivisuvistat

                        If bTestAncheAttivita Then GoTo scrivisuvistat

                        If bControllaTipoChiamata Then GoTo scrivisuvistat

                    Else
                        row("xx_controlla") = "N"
                    End If

                    ' Registered before creation so later grouped rows with the same account,
                    ' destination, article, activity and date can reuse lCodchia.
                    dttElencochia.Rows.Add(New Object() {lCodchia, _
                                                  CLN__STD.NTSCInt(row("RL_CONTO")), CLN__STD.NTSCInt(row("RL_CODDEST")), CLN__STD.NTSCStr(row("rl_codart")), CLN__STD.NTSCInt(row("xx_codtaco")), _
                                                  CLN__STD.NTSCDate(row("xx_datascad"))})


                    ' Elabora8 writes the call with the lead data, call type, object, date,
                    ' operators and the incaricato values computed above.
                    oCldGenc.Elabora8(strDittaCorrente, row, lCodchia, lCodLead, lContoLead, lCoddestLead, stredOggetto, _
                                             strTipoChiam, lIncaRass, stredCodperv, stredCodtchi, _
                                             stredDatains, stredOpresp, lMotipork, CLN__STD.NTSCDate(row("xx_datascad")).ToShortDateString, stredOpric)


                    lCount = lCount + 1
                    Inserito = True
' Target of the grouped-reuse jump; on the real path Elabora9 runs for this row with the current
' lCodchia, whether new or reused.
PrendiDatiCollettore:
                    If Not bckGeneraChiamate Then oCldGenc.Elabora9(strDittaCorrente, row, lCodchia)
                End If

                'Simulazione della generazione
                If (Not (bckRaggruppa And CLN__STD.NTSCInt(row("RL_CONTO")) = lrlContoRif And _
                   CLN__STD.NTSCInt(row("RL_CODDEST")) = lrlCoddestRif) Or bExists) And bckGeneraChiamate Then

                    oCldGenc.Elabora10(strDittaCorrente, row, lIInstid, lCodchia, lCodLead, stredOggetto, lIncaRass, strTipoChiam, stredCodtchi)
                    If bckGeneraChiamate Then
                        lCount = lCount + 1
                        Inserito = True
                    End If
                    msg = " Simulata generazione della chiamata nr. " & lCodchia & " con data scadenza " & CLN__STD.NTSCDate(row("xx_datascad")).ToShortDateString
                    If bopGenChiam1 Then msg &= " e relativa attività."
                    LogWrite(msg, True)
                End If

                ' A grouped row reusing an existing call goes to Elabora11, which fills
                ' dsLead.NNCHIMAT; on the real path Elabora12 receives the Records value of its
                ' first row. Every other row is logged, credit-checked and may get an activity.
                If bckRaggruppa And CLN__STD.NTSCInt(row("RL_CONTO")) = lrlContoRif And _
                   CLN__STD.NTSCInt(row("RL_CODDEST")) = lrlCoddestRif And Not bExists Then

                    oCldGenc.Elabora11(strDittaCorrente, lCodchia, dsLead)
                    If Not bckGeneraChiamate Then
                        oCldGenc.Elabora12(strDittaCorrente, lCodchia, NTSCStr(dsLead.Tables("NNCHIMAT").Rows(0)("Records")))
                    End If
                Else
                    'Crea attività per l'installato passato solo in caso di elaborazione generazione effettiva
                    If Not bckGeneraChiamate Then
                        LogWrite(" Generata chiamata nr. " & lCodchia & " con data scadenza " & CLN__STD.NTSCDate(row("xx_datascad")).ToShortDateString & _
                                                ", per l'articolo '" & CLN__STD.NTSCStr(row("rl_codart")) & _
                                                "', matricola '" & CLN__STD.NTSCStr(row("rl_matric")) & _
                                                "', conto '" & NTSCInt(row("rl_conto")) & _
                                                "', attività '" & NTSCInt(row("xx_codtaco")) & "'.", True)

                        ' The result of CheckFidoInsol is not used; its messages reach the log
                        ' through GestisciEventiEntityDcst.
                        If bContrFidoInsolChiam Then
                            CheckFidoInsol(CLN__STD.NTSCInt(row("rl_conto")))
                        End If
                    End If

                    ' Activities are created only with bopGenChiam1; counter 'C4' gives the real
                    ' activity number.
                    If bopGenChiam1 Then

                        If Not bckGeneraChiamate Then
                            lCodatt = oCldGenc.LegNuma(strDittaCorrente, "C4", " ", 0, True)
                            lCodatt = oCldGenc.AggNuma(strDittaCorrente, "C4", " ", 0, lCodatt, True, True, "", Nothing)
                        End If


                        ' Outside mode 3 the activity code is copied from xx_codtaco; mode 3
                        ' already set xx_codatt from stredCodtacog when the list was built.
                        If Not bopManutenzione3 Then
                            row.Item("xx_codatt") = CLN__STD.NTSCInt(row.Item("xx_codtaco"))
                        End If

                        If Not bckGeneraChiamate Then
                            ' Elabora13 creates the activity with bAttprevConferm. The following
                            ' steps must keep this order: nOpincTEMP and lCodiceChiamataInserita
                            ' are set before InserisciAttprevcd, which reads them through
                            ' InserisciAttprevcd_CalcolaPrezzo.
                            oCldGenc.Elabora13(strDittaCorrente, lCodatt, lCodLead, lCodchia, CLN__STD.NTSCDate(row("xx_datascad")).ToShortDateString, stredOggetto, CLN__STD.NTSCInt(row.Item("xx_codatt")), row, stredCodtchi, bAttprevConferm)

                            'Segna il contratto del contacopie utilizzato nell'attività                        
                            nOpincTEMP = oCldGenc.PrelevaCodcopeDaOrganig(strDittaCorrente, CLN__STD.NTSCInt(row.Item("rl_incarass")))

                            LogWrite(" Generata attività nr. " & lCodatt & " relativa alla chiamata nr. " & lCodchia, True)

                            lCodiceChiamataInserita = lCodchia

                            ' Price lines use the row's standard time xx_tempstd.
                            InserisciAttprevcd(lCodatt, lCodLead, stredCodtchi, NTSCDec(row("xx_tempstd")))

                            ' dttRicambi is reused across rows; Elabora_CaricaRicambi clears it
                            ' first, so InserisciRicambi receives only this activity's parts.
                            If bRicambi Then
                                Elabora_CaricaRicambi(lCodchia, CLN__STD.NTSCInt(row("RL_CONTO")), lCodatt, CLN__STD.NTSCStr(row("rl_codart")), lCodLead, CLN__STD.NTSCInt(row("xx_codatt")), stredCodtchi, dttRicambi, CLN__STD.NTSCInt(row("rl_coddest")))

                                oCldGenc.InserisciRicambi(strDittaCorrente, dttRicambi)
                            End If

                        End If
                        ' Runs on both the real and the simulated path, with lIInstid and the
                        ' row's xx_codatt.
                        oCldGenc.Elabora14(strDittaCorrente, CLN__STD.NTSCDate(row("xx_datascad")).ToShortDateString, CLN__STD.NTSCInt(row("xx_codatt")), lIInstid, lCodchia)
                    End If
                End If
scrivisuvistat:
                ' Only an inserted call updates the grouping reference; skipped rows leave the
                ' previous account and destination in place for the next comparison.
                If Inserito Then
                    lrlContoRif = CLN__STD.NTSCInt(row("RL_CONTO"))
                    lrlCoddestRif = CLN__STD.NTSCInt(row("RL_CODDEST"))
                End If
                Inserito = False
            Next

            bInElaborazione = False

            ' Termina registrazione log
            Me.LogStop()
            Return True
        Catch ex As Exception
            Me.LogStop()
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        Finally
            ' Empties the run's call register on every exit, including after a rethrown error.
            dttElencochia.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Cerca ricambi da associare alla chiamata ed all'attività.
    ''' </summary>
    ''' <param name="lCodchia"></param>
    ''' <param name="lConto"></param>
    ''' <param name="lCodatt"></param>
    ''' <param name="strCodart"></param>
    ''' <param name="lCodlead"></param>
    ''' <param name="nCodtaco"></param>
    ''' <param name="stredCodtchi"></param>
    ''' <param name="dttRicambi"></param>
    ''' <param name="lCoddest"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function Elabora_CaricaRicambi(ByVal lCodchia As Integer, _
                                       ByVal lConto As Integer, _
                                       ByVal lCodatt As Integer, _
                                       ByVal strCodart As String, _
                                       ByVal lCodlead As Integer, _
                                       ByVal nCodtaco As Integer, _
                                       ByVal stredCodtchi As String, _
                                       ByRef dttRicambi As DataTable, _
                                       ByVal lCoddest As Integer) As Boolean


        Dim dttTaco As New DataTable

        Dim dttArtico As New DataTable

        Dim dttAnagra As New DataTable

        Dim lCodricam As Integer

        Dim dttAgcontrop As New DataTable

        Dim lAgcontrop = 0

        Dim dttConscaric As New DataTable

        Dim dttCauscaric As New DataTable

        Dim strDescr As String = ""

        Dim dttTabcove As New DataTable

        Dim lConscaric As Integer = 0

        Dim lCauscaric As Integer = 0

        Dim lMagscaric As Integer = 0

        Dim lControp As Integer = 0

        Dim dttTabConto As New DataTable

        Try
            ' Cleared on every call; the structure is loaded from NNRICAMBI, with database
            ' defaults, only while the table has no columns. RI_QUANTFA, read for the price
            ' lookups, is never assigned in this method.
            dttRicambi.Clear()
            If dttRicambi.Columns.Count = 0 Then
                oCldGenc.GetTableStructure("NNRICAMBI", False, dttRicambi, Nothing)
                oCldGenc.SetTableDefaultValueFromDB("NNRICAMBI", dttRicambi.DataSet)
            End If

            'ricerca ricambi standard
            oCldGenc.GetRicambi(strDittaCorrente, nCodtaco, strCodart, dttTaco)
            ' No standard spare parts for this activity and article: nothing is added and True is
            ' returned.
            If dttTaco.Rows.Count = 0 Then Return True

            'legge controprtita in agenti
            If oCldGenc.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", "", dttAgcontrop) AndAlso dttAgcontrop IsNot Nothing Then lControp = NTSCInt(dttAgcontrop.Rows(0).Item("tb_vcontro"))
            ' tb_vcontro of TABPEVE record 1 is the last-resort counterpart chosen further below.
            dttAgcontrop.Clear()

            ' tb_conscaric of TABPECS record 1 is passed to LeggiContoScarico, which supplies the
            ' causale and warehouse written on every part.
            If oCldGenc.ValCodiceDb("1", strDittaCorrente, "TABPECS", "N", "", dttConscaric) AndAlso dttConscaric IsNot Nothing Then lConscaric = NTSCInt(dttConscaric.Rows(0).Item("tb_conscaric"))
            dttConscaric.Clear()

            If oCldGenc.LeggiContoScarico(strDittaCorrente, lConscaric, dttConscaric) Then
                lCauscaric = NTSCInt(dttConscaric.Rows(0).Item("tb_tcaumag"))
                lMagscaric = NTSCInt(dttConscaric.Rows(0).Item("tb_tmagazz"))
            End If

            ' The account's record supplies an_listino and an_clascon for both price lookups.
            oCldGenc.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGRA", "N", "", dttAnagra)

            For Each oRows As DataRow In dttTaco.Rows
                'carica dati articolo
                If Not oCldGenc.ValCodiceDb(NTSCStr(oRows("nnm_codart")), strDittaCorrente, "ARTICO", "S", strDescr, dttArtico) Then GoTo prossimo
                ' Filters in order: kits, blocked articles, ar_tipoopz other than ' ' or 'O'
                ' (skipped without a log line) and articles with a non-zero ar_codtagl; each skip
                ' jumps to the next part.
                If Not NTSCStr(dttArtico.Rows(0).Item("ar_tipokit")) = " " Then
                    LogWrite(oApp.Tr(Me, 130555920896193191, "Ricambio |" & CLN__STD.NTSCStr(oRows("nnm_codart")) & _
                                                      "| non inserito. Non possono essere inseriti ricambi di tipo KIT"), True)
                    GoTo prossimo
                ElseIf NTSCStr(dttArtico.Rows(0).Item("ar_blocco")) = "S" Then
                    LogWrite(oApp.Tr(Me, 130555920879152918, "Ricambio |" & CLN__STD.NTSCStr(oRows("nnm_codart")) & _
                                                      "| non inserito. Articolo bloccato"), True)
                    GoTo prossimo
                ElseIf Not NTSCStr(dttArtico.Rows(0).Item("ar_tipoopz")) = " " And Not NTSCStr(dttArtico.Rows(0).Item("ar_tipoopz")) = "O" Then
                    GoTo prossimo
                ElseIf Not NTSCInt(dttArtico.Rows(0).Item("ar_codtagl")) = 0 Then
                    LogWrite(oApp.Tr(Me, 130555921309520516, "Ricambio |" & CLN__STD.NTSCStr(oRows("nnm_codart")) & _
                                                  "| non inserito. Non possono essere inseriti articoli TCO"), True)
                    GoTo prossimo
                End If


                ' The row is appended before the remaining checks; later failures delete it, and
                ' AcceptChanges at the end removes deleted rows.
                dttRicambi.Rows.Add(dttRicambi.NewRow)


                With dttRicambi.Rows(dttRicambi.Rows.Count - 1)
                    ' Each part draws its own number from counter 'C2'.
                    lCodricam = oCldGenc.LegNuma(strDittaCorrente, "C2", " ", 0, True)
                    lCodricam = oCldGenc.AggNuma(strDittaCorrente, "C2", " ", 0, lCodricam, True, True, "", Nothing)

                    ' Visual 24.1.1
                    .Item("ri_codrica") = lCodricam
                    ' Visual 24.1.1
                    .Item("codditt") = strDittaCorrente

                    .Item("ri_codlead") = lCodlead
                    .Item("ri_codchia") = lCodchia
                    .Item("ri_motipork") = "#"
                    .Item("ri_codattp") = lCodatt
                    ' Visual 23.2                    
                    oCldGenc.GetDefaultValueTipoAddebRicambi(strDittaCorrente, stredCodtchi, dttCauscaric)
                    ' The default charge type for the call type is written only when one is found.
                    If dttCauscaric.Rows.Count > 0 Then
                        .Item("ri_tipoadde") = NTSCStr(dttCauscaric.Rows(0)("tb_tipoadderi"))
                    End If
                    dttCauscaric.Clear()

                    ' A part whose article has no ar_unmis is deleted unless the part code is 'D'
                    ' or 'M'.
                    If Trim(CLN__STD.NTSCStr(dttArtico.Rows(0).Item("ar_unmis"))) = "" And Not (NTSCStr(oRows("nnm_codart")) = "D" Or NTSCStr(oRows("nnm_codart")) = "M") Then
                        dttRicambi.Rows(dttRicambi.Rows.Count - 1).Delete()
                        GoTo prossimo
                    End If


                    ' ar_umdapr picks the unit: 'P' main unit, 'S' ar_unmis2, 'C' ar_confez2, 'Q'
                    ' ar_um4, each falling back to ar_unmis when empty; any other value leaves
                    ' RI_UNMIS as it was.
                    Select Case UCase(NTSCStr(dttArtico.Rows(0).Item("ar_umdapr")))
                        Case "P"

                            .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_unmis")
                            .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_unmis")

                        Case "S"
                            If Not Trim(NTSCStr(dttArtico.Rows(0).Item("ar_unmis2"))) = "" Then

                                .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_unmis2")
                                .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_unmis2")
                            Else

                                .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_unmis")
                                .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_unmis")
                            End If
                        Case "C"
                            If Not Trim(NTSCStr(dttArtico.Rows(0).Item("ar_confez2"))) = "" Then

                                .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_confez2")
                                .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_confez2")
                            Else

                                .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_unmis")
                                .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_unmis")
                            End If
                        Case "Q"
                            If Not Trim(NTSCStr(dttArtico.Rows(0).Item("ar_um4"))) = "" Then

                                .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_um4")
                                .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_um4")
                            Else

                                .Item("RI_UNMIS") = dttArtico.Rows(0).Item("ar_unmis")
                                .Item("RI_UNMISFA") = dttArtico.Rows(0).Item("ar_unmis")
                            End If
                    End Select

                    .Item("ri_codart") = NTSCStr(dttArtico.Rows(0).Item("ar_codart"))
                    .Item("ri_descr") = strDescr


                    If NTSCStr(dttArtico.Rows(0).Item("ar_desint")) = "" Then
                        .Item("RI_DESINT") = " "
                    Else
                        .Item("RI_DESINT") = NTSCStr(dttArtico.Rows(0).Item("ar_desint"))
                    End If

                    ' DESCRI
                    If Not NTSCStr(dttArtico.Rows(0).Item("ar_note")) = "" Then
                        .Item("ri_note") = NTSCStr(dttArtico.Rows(0).Item("ar_note"))
                    End If

                    .Item("RI_CODIVA") = NTSCStr(dttArtico.Rows(0).Item("ar_codiva"))

                    ' The account's an_agcontrop offsets the article counterpart; if this lookup
                    ' fails, the value from an earlier part of the same account is kept.
                    If oCldGenc.ValCodiceDb(NTSCStr(lConto), strDittaCorrente, "ANAGRA", "N", "", dttTabConto) AndAlso _
                       dttTabConto IsNot Nothing AndAlso dttTabConto.Rows.Count > 0 Then
                        lAgcontrop = NTSCInt(dttTabConto.Rows(0).Item("an_agcontrop"))
                    End If

                    ' Counterpart priority, each candidate checked in TABCOVE: article plus
                    ' account offset, article alone, TABPEVE default, else 0. Example: ar_controp
                    ' 10 and an_agcontrop 2 try 12, then 10, then tb_vcontro.
                    If NTSCInt(dttArtico.Rows(0).Item("ar_controp")) + lAgcontrop > 0 AndAlso _
                       oCldGenc.ValCodiceDb(NTSCStr(CLN__STD.NTSCInt(dttArtico.Rows(0).Item("ar_controp")) + lAgcontrop), strDittaCorrente, "TABCOVE", "N", "", Nothing) Then
                        .Item("RI_CONTROP") = NTSCInt(dttArtico.Rows(0).Item("ar_controp")) + lAgcontrop
                    ElseIf NTSCInt(dttArtico.Rows(0).Item("ar_controp")) > 0 AndAlso _
                       oCldGenc.ValCodiceDb(NTSCStr(NTSCInt(dttArtico.Rows(0).Item("ar_controp"))), strDittaCorrente, "TABCOVE", "N", "", Nothing) Then
                        .Item("RI_CONTROP") = NTSCInt(dttArtico.Rows(0).Item("ar_controp"))
                    ElseIf lControp > 0 AndAlso _
                       oCldGenc.ValCodiceDb(NTSCStr(lControp), strDittaCorrente, "TABCOVE", "N", "", Nothing) Then
                        .Item("RI_CONTROP") = lControp
                    Else
                        .Item("RI_CONTROP") = 0
                    End If
                    .Item("ri_causale") = lCauscaric
                    .Item("ri_codmaga") = lMagscaric

                    If Not NTSCStr(dttArtico.Rows(0).Item("ar_famprod")).Trim = "" Then
                        .Item("ri_codcfam") = dttArtico.Rows(0).Item("ar_famprod")
                    End If

                    ' RI_CONTOCA takes tb_concova of the TABCOVE entry for ar_contros when that
                    ' code is non-zero and found.
                    If (Not NTSCInt(dttArtico.Rows(0).Item("ar_contros")) = 0) And oCldGenc.ValCodiceDb(NTSCStr(dttArtico.Rows(0).Item("ar_contros")), _
                                                                                    strDittaCorrente, _
                                                                                    "TABCOVE", "N", "", dttTabcove) Then
                        .Item("RI_CONTOCA") = dttTabcove.Rows(0).Item("tb_concova")
                    End If

                    ' First lookup: price and discounts with the account's list, classes, unit,
                    ' phase and quantity, written to RI_PREZZOFA and RI_SCONTFA1 to RI_SCONTFA6.
                    Dim nTCTemp As NTSCondCommerciali = IstanziaNTSCondCommerciali()
                    nTCTemp.bCalcolaPrezzo = True
                    nTCTemp.bCalcolaSconti = True
                    With nTCTemp

                        .Input.strDitta = strDittaCorrente
                        .Input.strCodart = NTSCStr(dttArtico.Rows(0).Item("ar_codart"))
                        .Input.lConto = lConto
                        .Input.lDestdiv = lCoddest
                        .Input.nListino = NTSCInt(dttAnagra.Rows(0).Item("an_listino"))
                        .Input.strUnmis = NTSCStr(dttRicambi.Rows(dttRicambi.Rows.Count - 1).Item("RI_UNMIS"))
                        .Input.nFase = NTSCInt(IIf(NTSCStr(dttArtico.Rows(0).Item("ar_gesfasi")) = "N", 0, NTSCStr(dttArtico.Rows(0).Item("ar_ultfase"))))
                        .Input.strTipoval = "P"
                        .Input.bConspromo = True
                        .Input.dtDatdoc = Now
                        .Input.nClscan = CLN__STD.NTSCInt(dttAnagra.Rows(0).Item("an_clascon"))
                        .Input.nClscar = CLN__STD.NTSCInt(dttArtico.Rows(0).Item("ar_clascon"))
                        .Input.dQuant = CLN__STD.NTSCDec(dttRicambi.Rows(dttRicambi.Rows.Count - 1).Item("RI_QUANTFA"))

                    End With
                    ' CercaCondCommerciali is reached through oCleComm cast to CLELBMENU, and the
                    ' cast fails if oCleComm is another type.
                    CType(oCleComm, CLELBMENU).CercaCondCommerciali(nTCTemp)
                    .Item("RI_PREZZOFA") = nTCTemp.OutputPrezzo.dPrezzo
                    .Item("RI_SCONTFA1") = nTCTemp.OutputSconti.dSconto1
                    .Item("RI_SCONTFA2") = nTCTemp.OutputSconti.dsconto2
                    .Item("RI_SCONTFA3") = nTCTemp.OutputSconti.dsconto3
                    .Item("RI_SCONTFA4") = nTCTemp.OutputSconti.dsconto4
                    .Item("RI_SCONTFA5") = nTCTemp.OutputSconti.dsconto5
                    .Item("RI_SCONTFA6") = nTCTemp.OutputSconti.dsconto6

                    ' Second lookup on the same object after SvuotaDati: price only, list 0 and
                    ' value type 'G', written to RI_PREZZO.
                    nTCTemp.SvuotaDati()
                    nTCTemp.bCalcolaPrezzo = True
                    With nTCTemp

                        .Input.strDitta = strDittaCorrente
                        .Input.strCodart = NTSCStr(dttArtico.Rows(0).Item("ar_codart"))
                        .Input.lConto = lConto
                        .Input.lDestdiv = lCoddest
                        .Input.nListino = 0
                        .Input.strUnmis = NTSCStr(dttRicambi.Rows(dttRicambi.Rows.Count - 1).Item("RI_UNMIS"))
                        .Input.nFase = NTSCInt(IIf(NTSCStr(dttArtico.Rows(0).Item("ar_gesfasi")) = "N", 0, NTSCStr(dttArtico.Rows(0).Item("ar_ultfase"))))
                        .Input.strTipoval = "G"
                        .Input.bConspromo = True
                        .Input.dtDatdoc = Now
                        .Input.nClscan = CLN__STD.NTSCInt(dttAnagra.Rows(0).Item("an_clascon"))
                        .Input.nClscar = CLN__STD.NTSCInt(dttArtico.Rows(0).Item("ar_clascon"))
                        .Input.dQuant = CLN__STD.NTSCDec(dttRicambi.Rows(dttRicambi.Rows.Count - 1).Item("RI_QUANTFA"))

                    End With
                    CType(oCleComm, CLELBMENU).CercaCondCommerciali(nTCTemp)
                    .Item("RI_PREZZO") = nTCTemp.OutputPrezzo.dPrezzo

                    'legge codice di contropartita generico
                    If (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0 Then
                        ' Set only when the company value from ModuliSupDittaDitt has bit 128 set.
                        .Item("ri_contropco") = CLN__STD.NTSCStr(dttArtico.Rows(0).Item("ar_contros"))
                    End If

                    ' A part missing VAT code, counterpart, causale or warehouse is logged and
                    ' deleted; all four must be non-zero.
                    If NTSCInt(.Item("ri_codiva")) = 0 Or NTSCInt(.Item("ri_controp")) = 0 Or NTSCInt(.Item("ri_causale")) = 0 Or NTSCInt(.Item("ri_codmaga")) = 0 Then
                        LogWrite(oApp.Tr(Me, 130555919897830942, "Ricambio |" & NTSCStr(oRows("nnm_codart")) & _
                                              "| non inserito. Mancano informazioni relative CODICE IVA o CONTROPARTIA o CAUSALE DI MAGAZZINO o CODICE MAGAZZINO"), True)
                        dttRicambi.Rows(dttRicambi.Rows.Count - 1).Delete()
                    End If
                End With
prossimo:
            Next


            ' Removes the deleted rows and marks the rest unchanged before the caller hands the
            ' table to InserisciRicambi.
            dttRicambi.AcceptChanges()

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

    ''' <summary>
    ''' Runs the BECGDCST fido and insoluti check for one account at today's date, with no form and
    ''' with messages on. Returns False for account 0 or when Esegui fails, True when the entity's
    ''' Init fails.
    ''' </summary>
    Overridable Function CheckFidoInsol(ByVal lConto As Integer) As Boolean
        Dim isFidoCliSuperato As Boolean = False

        Dim nEscomp As Integer
        Dim oEnt As Object = Nothing
        Dim control As CLECGDCST = Nothing

        Dim Parametri As New CLE__DCST

        Dim ErrMess As String = ""

        Dim dt As DataTable = New DataTable

        Try

            ' Controlla che sia passato un conto, se non lo è esce dalla funzione
            If lConto = 0 Then
                Return False
            End If

            nEscomp = oCldGenc.GetEscomp(strDittaCorrente)

            With Parametri
                .lConto = lConto
                .nEscomp = nEscomp
                .strData = CLN__STD.NTSCDate(Now).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
                .bOpendoc = False
                ' isFidoCliSuperato is never changed, so bBlocca is always False.
                .bBlocca = isFidoCliSuperato
                .bVisForm = False
                .bVismess = True
            End With

            ErrMess = ""

            ' A new BECGDCST instance is created on each call, so once for every real call Elabora
            ' creates with the check active.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECSGENC", "BECGDCST", oEnt, ErrMess) Then
                Throw New NTSException(oApp.Tr(Me, 130559538916273285, "ERRORE in fase di creazione Entity:" + vbCrLf + "|" + ErrMess + "|"))
            End If

            control = oEnt

            ' Messages raised by the check go to GestisciEventiEntityDcst and end up in the
            ' generation log.
            AddHandler control.RemoteEvent, AddressOf Me.GestisciEventiEntityDcst

            If Not control.Init(oApp, oScript, oCleComm) Then
                Return True
            Else
                control.oDcst = Parametri
                If (Not control.Esegui(strDittaCorrente)) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

    ''' <summary>
    ''' Writes each message from the check entity to the log with a leading space, the indent used
    ''' by the other per-row log lines of Elabora.
    ''' </summary>
    Overridable Sub GestisciEventiEntityDcst(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            LogWrite(" " + e.Message, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to the data layer with the current company and lIInstid.
    ''' </summary>
    Overridable Function CheckEsistenzaTTATTPREVC() As Boolean
        Try
            Return oCldGenc.CheckEsistenzaTTATTPREVC(strDittaCorrente, lIInstid)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

    ''' <summary>
    ''' Check by call type only: True when checking is disabled or no NNCHIAM row is returned for
    ''' the type, False when one exists or after a reported error.
    ''' </summary>
    Overridable Function ControllaTipoChiamata(ByVal stredCodtchi As String) As Boolean
        Dim dsControlla As DataSet = Nothing
        If Not bControllaTipoChiamata Then
            Return True
        End If

        Try
            oCldGenc.ControllaTipoChiamata(strDittaCorrente, stredCodtchi, dsControlla)
            If dsControlla.Tables("NNCHIAM").Rows.Count > 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' After the custom hook, forwards with a literal 0 for lCodchia, so the clashing call's code
    ''' is discarded while strData still comes back. Returns the default False after a reported
    ''' error.
    ''' </summary>
    Overridable Function ControllaTipoChiamata(ByVal stredCodtchi As String, ByVal nLead As Integer, ByVal strCodart As String, ByVal strMatricola As String, ByVal nCodAtt As String, ByRef strData As String) As Boolean
        Try
            Dim CustomClassParams As Collections.ArrayList
            Dim CustomClassResult As Object = Nothing

            'custom code function
            CustomClassParams = New Collections.ArrayList(New Object() {stredCodtchi, nLead, strCodart, strMatricola, nCodAtt, strData})

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), CustomClassParams, CustomClassResult) Then
                strData = CLN__STD.NTSCStr(CustomClassParams(5))
                Return CustomClassResult
            End If

            Return ControllaTipoChiamata(stredCodtchi, nLead, strCodart, strMatricola, nCodAtt, strData, 0)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

    ''' <summary>
    ''' Clash check used by Elabora. Only the first NNCHIAM row returned for type, lead account,
    ''' article, matricola and, with bTestAncheAttivita, activity is examined; it clashes only if
    ''' dated and coded below lPrimaChiamataElaborazione. Example: first code of the run 500, an
    ''' existing 480 clashes, 503 does not; with the field at 0 nothing clashes.
    ''' </summary>
    Overridable Function ControllaTipoChiamata(ByVal stredCodtchi As String, ByVal nLead As Integer, ByVal strCodart As String, ByVal strMatricola As String, ByVal nCodAtt As String, ByRef strData As String, ByRef lCodchia As Integer) As Boolean
        Dim dsControlla As DataSet = Nothing
        Try
            Dim CustomClassParams As Collections.ArrayList
            Dim CustomClassResult As Object = Nothing

            'custom code function
            CustomClassParams = New Collections.ArrayList(New Object() {stredCodtchi, nLead, strCodart, strMatricola, nCodAtt, strData, lCodchia})

            ' Custom code may answer instead; its updated strData and lCodchia are copied back
            ' from indexes 5 and 6.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), CustomClassParams, CustomClassResult) Then
                strData = CLN__STD.NTSCStr(CustomClassParams(5))
                lCodchia = CLN__STD.NTSCInt(CustomClassParams(6))
                Return CustomClassResult
            End If

            If Not bControllaTipoChiamata Then
                Return True
            End If

            oCldGenc.ControllaTipoChiamata(strDittaCorrente, _
                                         stredCodtchi, _
                                         nLead, _
                                         strCodart, _
                                         strMatricola, _
                                         bTestAncheAttivita, _
                                         nCodAtt, _
                                        dsControlla)
            With dsControlla
                If .Tables("NNCHIAM").Rows.Count > 0 Then
                    Dim row As DataRow = .Tables("NNCHIAM").Rows(0)
                    ' A found call without a date is not treated as a clash.
                    If CLN__STD.NTSCStr(row("xx_data")) = "" Then
                        Return True
                    End If
                    If CLN__STD.NTSCInt(row("xx_codchia")) >= lPrimaChiamataElaborazione Then
                        Return True
                    End If
                    ' strData receives the clashing call's date as a string and lCodchia its code;
                    ' Elabora uses both in its message and in the date move.
                    strData = CLN__STD.NTSCStr(CLN__STD.NTSCDate(row("xx_data")))
                    lCodchia = CLN__STD.NTSCInt(row("xx_codchia"))
                    Return False
                Else
                    Return True
                End If
            End With
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Forwards with a standard operator time of 0.
    ''' </summary>
    Overridable Function InserisciAttprevcd(ByVal lProgressivo As Integer, _
                                            ByVal lCodicelead As Integer, _
                                            ByVal stredCodtchi As String) As Boolean
        Try
            Return InserisciAttprevcd(lProgressivo, lCodicelead, stredCodtchi, 0)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function
    ''' <summary>
    ''' Creates the price lines of a real activity from the TABTCHI entry of the call type. Each of
    ''' the eleven fixed lines pairs a charge-type column with an article column and a type letter;
    ''' prices use the lead's list, account and destination. Without a TABTCHI row nothing is
    ''' inserted and True is still returned.
    ''' </summary>
    Overridable Function InserisciAttprevcd(ByVal lProgressivo As Integer, _
                                            ByVal lCodicelead As Integer, _
                                            ByVal stredCodtchi As String, _
                                            ByVal dTempoOperatStd As Decimal) As Boolean
        Dim dsTabaext As DataSet = Nothing
        Dim dsLead As DataSet = Nothing
        Dim irow As DataRow
        Dim strstandard As String = ""
        Dim nConto As Integer
        Dim nDestdiv As Integer
        Dim nListinoLead As Integer
        Try
            oCldGenc.InserisciAttprevcd(strDittaCorrente, stredCodtchi, dsTabaext)
            If dsTabaext.Tables("TABTCHI").Rows.Count > 0 Then
                nListinoLead = 0
                oCldGenc.InserisciAttprevcd2(strDittaCorrente, lCodicelead, dsLead)
                ' Without a LEADS row, list, account and destination stay 0.
                If dsLead.Tables("LEADS").Rows.Count > 0 Then
                    nListinoLead = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("LE_LISTINO"))
                    nConto = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto"))
                    nDestdiv = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_coddest")) ' non si usa per leads punta a destdiv Attenzione
                End If

                irow = dsTabaext.Tables("TABTCHI").Rows(0)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddeo")), CLN__STD.NTSCStr(irow.Item("tb_codarto")), 1, "O", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddek")), CLN__STD.NTSCStr(irow.Item("tb_codartk")), 2, "K", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddec")), CLN__STD.NTSCStr(irow.Item("tb_codartc")), 3, "C", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddev")), CLN__STD.NTSCStr(irow.Item("tb_codartv")), 4, "V", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddeh")), CLN__STD.NTSCStr(irow.Item("tb_codarth")), 5, "H", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddep")), CLN__STD.NTSCStr(irow.Item("tb_codartp")), 6, "P", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddet")), CLN__STD.NTSCStr(irow.Item("tb_codartt")), 7, "T", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddef")), CLN__STD.NTSCStr(irow.Item("tb_codartf")), 8, "F", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddeb")), CLN__STD.NTSCStr(irow.Item("tb_codartb")), 9, "B", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoaddea")), CLN__STD.NTSCStr(irow.Item("tb_codarta")), 10, "A", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                InserisciAttprevcd_CalcolaPrezzo(CLN__STD.NTSCStr(irow.Item("tb_tipoadded")), CLN__STD.NTSCStr(irow.Item("tb_codartd")), 11, "D", nConto, nListinoLead, lProgressivo, dTempoOperatStd, nDestdiv)
                irow = Nothing
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prices and inserts one activity line; a charge type '.' means no line. An article of ' '
    ''' still inserts the line but with zero prices. The first lookup gives dPrezzo without a list;
    ''' for types 'P' and 'Q' a second lookup with the lead's list gives dPrezzoL.
    ''' </summary>
    Overridable Sub InserisciAttprevcd_CalcolaPrezzo(ByVal strTipo As String, _
                                                     ByVal strCodart As String, _
                                                     ByVal lRiga As Integer, _
                                                     ByVal strTipoIn As String, _
                                                     ByVal lConto As Integer, _
                                                     ByVal nListinoLead As Integer, _
                                                     ByVal lProgressivo As Integer, _
                                                     ByVal dTempoOperatStd As Decimal, _
                                                     ByVal lCoddest As Integer)
        Dim dPrezzo As Decimal = 0
        Dim dPrezzoL As Decimal = 0
        Dim dsTmp As DataSet = Nothing
        Dim nFase As Integer = 0
        Try
            If strTipo <> "." Then
                If strCodart <> " " Then
                    oCldGenc.InserisciAttprevcd3(strDittaCorrente, strCodart, dsTmp)
                    If dsTmp.Tables("ARTICO").Rows.Count > 0 Then
                        ' Phase is 0 when ar_gesfasi is 'N', else ar_ultfase; it also stays 0 when
                        ' the article is not found.
                        nFase = CLN__STD.NTSCInt(IIf(CLN__STD.NTSCStr(dsTmp.Tables("ARTICO").Rows(0).Item("ar_gesfasi")) = "N", 0, CLN__STD.NTSCInt(dsTmp.Tables("ARTICO").Rows(0).Item("ar_ultfase"))))
                    End If
                    Dim nTCTemp As NTSCondCommerciali = IstanziaNTSCondCommerciali()
                    nTCTemp.bCalcolaPrezzo = True
                    With nTCTemp
                        .Input.strDitta = strDittaCorrente
                        .Input.strCodart = strCodart
                        .Input.lConto = lConto
                        .Input.lDestdiv = lCoddest
                        .Input.nFase = nFase
                        .Input.strTipoval = "P"
                        .Input.bConspromo = True
                        .Input.dtDatdoc = Now
                    End With
                    CType(oCleComm, CLELBMENU).CercaCondCommerciali(nTCTemp)
                    dPrezzo = nTCTemp.OutputPrezzo.dPrezzo
                    If strTipo = "P" Or strTipo = "Q" Then 'Cerca il prezzo di listino solo se il tipo è prezzo
                        nTCTemp.SvuotaDati()
                        With nTCTemp
                            .Input.strDitta = strDittaCorrente
                            .Input.strCodart = strCodart
                            .Input.lConto = lConto
                            .Input.lDestdiv = lCoddest
                            .Input.nListino = nListinoLead
                            .Input.nFase = nFase
                            .Input.strTipoval = "P"
                            .Input.bConspromo = True
                            .Input.dtDatdoc = Now
                        End With
                        CType(oCleComm, CLELBMENU).CercaCondCommerciali(nTCTemp)
                        dPrezzoL = nTCTemp.OutputPrezzo.dPrezzo
                    End If
                End If
                If lRiga = 1 Then
                    oCldGenc.InserisciAttprevcd4(strDittaCorrente, lProgressivo, strCodart, dPrezzo, strTipo, dPrezzoL, lRiga, strTipoIn, nOpincTEMP, bCostoManDaTabcope, dTempoOperatStd)
                    ' Se il flag in TABPEVE concerne il costo standard dell'operatore è ON e e l'operatore incaricato
                    ' non è associato  ad alcun operaio scrive msg sul log stato
                    If bCostoManDaTabcope AndAlso nOpincTEMP = 0 Then
                        LogWrite(" Per l'attività nr." & lProgressivo.ToString & ", relativa alla chiamata nr." & lCodiceChiamataInserita.ToString & ", l'operatore incaricato non è associato ad alcun operaio.", True)
                    End If
                Else
                    oCldGenc.InserisciAttprevcd4(strDittaCorrente, lProgressivo, strCodart, dPrezzo, strTipo, dPrezzoL, lRiga, strTipoIn)
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Sub

    ' ********************************************************************************
    ' Routines associate agli eventi sul control (massaggio utile agli sviluppatori)
    '
    ' AttachEventsToControl				Visual 4.1.2
    '
    Public ReadOnly Property MatricsRecordIsChanged() As Boolean
        Get
            ' True after a real user edit since the last load or Ripristina.
            Return bHasChanges
        End Get
    End Property

    ''' <summary>
    ''' ColumnChanging handler for NNMATRICS. An unchanged value is only recorded in strPrevCelValue
    ''' as 'COLUMN;' so the after handler can skip it; a changed value is validated by
    ''' CheckCellaShort and then passed to a BeforeColUpdate_&lt;column&gt; method if the runtime
    ''' type defines one.
    ''' </summary>
    Overridable Sub MatricsBeforeColUpdate(ByVal sender As Object, _
                                    ByVal e As DataColumnChangeEventArgs)
        Dim appoggio As String = ""
        Dim oMethInfo As System.Reflection.MethodInfo
        Dim nomemetodo As String
        Try
            'Carico la previus cell vlaue che mi serve per sapere
            'se c'è stata una variazione
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            ' A failed check throws with the text CheckCellaShort returned; when errors are raised
            ' as events instead of rethrown, the handler returns normally and the change goes
            ' ahead.
            If Not CheckCellaShort(e, appoggio) Then Throw New NTSException(appoggio)
            nomemetodo = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod by name finds only public methods, on the runtime type, and is
            ' case-sensitive; a hook must be named with the lower-case column, e.g.
            ' BeforeColUpdate_xx_datascad, so derived classes can add one.
            oMethInfo = Me.GetType.GetMethod(nomemetodo)
            If Not oMethInfo Is Nothing Then
                oMethInfo.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged handler. A column recorded as unchanged is removed from strPrevCelValue and
    ''' ignored; otherwise bHasChanges is set, a GRIAGG event with 'table§column' is raised, the row
    ''' edit is ended and AfterColUpdate_&lt;column&gt; is called if defined.
    ''' </summary>
    Overridable Sub MatricsAfterColUpdate(ByVal sender As Object, _
                                    ByVal e As DataColumnChangeEventArgs)
        Dim oMethInfo As System.Reflection.MethodInfo
        Dim nomemetodo As String
        Try
            'Carico la previus cell vlaue che mi serve per sapere
            'se c'è stata una variazione
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
                ' Removes only the first occurrence, name plus ';', so each Before entry pairs
                ' with one After call.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bHasChanges = True
            'Dice al componente 3d di abilitare il bottone di salva
            'e il bottone associato al subform per il salvataggio
            'del record principale del filtro (testata del filtro)
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            'Solo se l'utente variasse il campo aggiorna tutto nella testata
            e.Row.EndEdit()
            e.Row.EndEdit()


            nomemetodo = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            oMethInfo = Me.GetType.GetMethod(nomemetodo)
            If Not oMethInfo Is Nothing Then
                oMethInfo.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Sub

    Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' nRow indexes the rows matching strFilter, not the whole table. RejectChanges
            ' restores that row's values at the last AcceptChanges, and bHasChanges is cleared for
            ' the whole listing; the empty Catch returns the default False.
            dsShared.Tables("NNMATRICS").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception

        End Try
    End Function

    Overridable Function GetTabAext(ByVal strDitta As String, _
                                    ByVal strTipoConto As String, _
                                    ByRef dsTabaext As DataSet) As Boolean
        Try
            ' Uses the company passed in, not strDittaCorrente.
            Return oCldGenc.GetTabAext(strDitta, strTipoConto, dsTabaext)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

End Class
