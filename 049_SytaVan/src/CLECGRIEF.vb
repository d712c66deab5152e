' Groups the open instalments of the current company's client or supplier accounts into single new
' instalments, posting one registration per group that reverses the original instalments and opens
' a replacement partita. The class inherits its plumbing from CLE__BASN and sends its lookups,
' settings and posting through oCldRief, the CLDCGRIEF data layer obtained in Init. LeggiDatiDitta
' must run first: it fills dttAnaz, strDittaCorrente, nEscompCorr, lContoEffetti and the default
' causal, which ValidaEsComp, the edXxx_Validated checks and TestPreElabora then read. Elabora
' validates through TestPreElabora and, if asked, removes earlier effects through CancellaRB. It
' then extracts and filters the groups, builds PRINOT and SCADEN rows per group and hands them to
' CreaRegistrazione. Finally it counts the TTSTRIEF rows written under lIITTStrief and writes an
' activity log entry.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLIENTE_APP
Imports SytaVan.CLN__LANG
Imports SytaVan.CLN__LANG.LNG__COSTANTI
Imports SytaVan.CLE__STRUTTURE
Imports SytaVan.CLN_SECURITY.SECURITY__COSTANTI
Imports SytaVan.CLN__MODULI.MOD__COSTANTI
Imports SytaVan.CLN__ERRORI.ERR__COSTANTI

''' <summary>
''' State lives in public fields between calls, so one instance must serve LeggiDatiDitta, the
''' validations and Elabora for the same company in turn.
''' </summary>
Public Class CLECGRIEF
    Inherits CLE__BASN


    ''' <summary>
    ''' Module flags returned unchanged by the read-only properties below; nothing in this class
    ''' assigns them after their declaration, so each property reports its declared value.
    ''' </summary>
    Private Moduli_P As Integer = 1
    Private ModuliExt_P As Integer = 1024

    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0

    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Data layer used for lookups, settings and posting; it is Nothing until Init has run.
    ''' </summary>
    Public oCldRief As CLDCGRIEF

    Public strActLog As String = ""
    Public strActLogProg As String = ""
    Public strActLogNomOggLog As String = ""
    Public strActLogDesLog As String = ""

    ''' <summary>
    ''' True only while Elabora runs: it is set before validation and reset in Elabora's Finally
    ''' block.
    ''' </summary>
    Public bElabInCorso As Boolean = False
    ''' <summary>
    ''' Company master row loaded by LeggiDatiDitta; later methods read Rows(0) directly, so
    ''' LeggiDatiDitta must have loaded it first.
    ''' </summary>
    Public dttAnaz As New DataTable
    ''' <summary>
    ''' Exercise row filled by ValidaEsComp for a positive exercise number; TestPreElabora reads its
    ''' start and end dates to bound the registration date.
    ''' </summary>
    Public dttEscomp As New DataTable

    ''' <summary>
    ''' Exercise in use: seeded from tb_escomp by LeggiDatiDitta, replaced by ValidaEsComp on
    ''' success, and written into every prima nota line and the activity log of Elabora.
    ''' </summary>
    Public nEscompCorr As Integer = 0
    ''' <summary>
    ''' bGestRid and bGestMav choose the description prefix for payment type 1 (RID instead of TR)
    ''' and type 4 (MAV instead of Cont.) in the lines Elabora builds.
    ''' </summary>
    Public bGestRid As Boolean = False
    Public bGestMav As Boolean = False
    ''' <summary>
    ''' Passed to every instalment query and, when True, makes the new instalment keep strTipPaga
    ''' whatever the sign of the group total.
    ''' </summary>
    Public bStornaSoloStessoTipo As Boolean = False


    ''' <summary>
    ''' Effects account resolved by LeggiDatiDitta from the TABPECG setup; zero blocks
    ''' TestPreElabora, and CancellaRB only deletes registrations whose instalments sit on this
    ''' account.
    ''' </summary>
    Public lContoEffetti As Integer = 0
    ''' <summary>
    ''' Instance key under which Elabora clears, fills and counts rows of the TTSTRIEF work table.
    ''' </summary>
    Public lIITTStrief As Integer

    ''' <summary>
    ''' Reset at the start of Elabora and set to True when Elabora writes a blocked-client line to
    ''' the log.
    ''' </summary>
    Public bVisualizzaLOG As Boolean = False

    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Switches the default data layer name to BDCGRIEF before calling the base Init, so the base
    ''' class builds the data layer this class then uses as CLDCGRIEF; the base result is not
    ''' checked and True is returned.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCGRIEF"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' ocldBase is created by the base Init, so this assignment has to follow it; oCldRief then
        ' needs its own Init with the application object.
        oCldRief = ocldBase
        oCldRief.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Loads the company context for strDitta and returns the grouping causal through nCausale. It
    ''' fails with a message when no account of the company is managed by due dates or when the
    ''' company is a professional one. Otherwise it records the current exercise and reads the
    ''' general accounting setup row with code 1 for the causal and the effects account.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String, ByRef nCausale As Integer) As Boolean
        Dim dttRif As New DataTable
        Dim ex As Exception
        Try
            ' The result replaces dttAnaz for every later call in this class.
            oCldRief.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnaz)
            ' Set before the remaining checks, so strDittaCorrente already points to the new
            ' company even when this method then returns False.
            strDittaCorrente = strDitta
            'Controllo se conto scad
            If oCldRief.CheckContiScad(strDittaCorrente) = False Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128237064524866164, "Il programma non può essere utilizzato in quanto per la ditta selezionata nessun conto è gestito a SCADENZE!")))
                Return False
            End If
            If dttAnaz.Rows(0)("tb_azprofes").ToString = "S" Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255265091538000, "Il programma non può essere utilizzato con ditte di tipo PROFESSIONISTA!")))
                Return False
            End If
            nEscompCorr = NTSCInt(dttAnaz.Rows(0)("tb_escomp"))
            oCldRief.ValCodiceDb("1", strDittaCorrente, "TABPECG", "N", "", dttRif)
            If dttRif.Rows.Count > 0 Then
                nCausale = NTSCInt(dttRif.Rows(0)("tb_cauraggef"))
                ' The effects account is resolved from the setup's control account and account
                ' values through the data layer rather than read from the row.
                lContoEffetti = oCldRief.TrovaContoDaContrEConto(strDittaCorrente, NTSCInt(dttRif.Rows(0)("tb_contreff")), NTSCInt(dttRif.Rows(0)("tb_coneff")))
            Else
                ' With no setup row both outputs fall back to zero, which later makes
                ' TestPreElabora reject the run for the missing effects account.
                nCausale = 0
                lContoEffetti = 0
            End If
            dttRif.Clear()
            Return True
        Catch ex
            ' Error handling used by every method here: when GestErrorCallThrow asks for it the
            ' error is rethrown as NTSException, otherwise it is raised as a remote event and the
            ' method returns False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that nEscomp may be used as the working exercise and, on success, stores it in
    ''' nEscompCorr. The lower bound is the previous exercise tb_escompp, or the current one when no
    ''' previous is set. The exercise must exist in TABESCO and must be either the current exercise
    ''' or the previous one while the company has tb_azdoppes set to S.
    ''' </summary>
    Public Overridable Function ValidaEsComp(ByVal nEscomp As Integer, _
                                        ByRef strDesEscomp As String) As Boolean
        Dim nEscompProp As Integer = 0
        Dim ex As Exception
        Try
            nEscompProp = NTSCInt(dttAnaz.Rows(0)("tb_escompp"))
            If nEscompProp = 0 Then nEscompProp = NTSCInt(dttAnaz.Rows(0)("tb_escomp"))
            ' Example with current 5 and previous 4: 3 fails here, 6 passes here but fails below
            ' as neither current nor previous, 5 passes, and 4 passes only when tb_azdoppes is S.
            If nEscomp < nEscompProp Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 127972718860156250, _
                "L'esercizio contabile |" & nEscomp.ToString & "| non può essere minore dell'esercizio |" & CStr(nEscompProp) & "|")))
                Return False
            End If
            ' The lookup runs only for a positive value; for zero, dttEscomp keeps whatever it
            ' held before.
            If nEscomp > 0 Then
                If oCldRief.ValCodiceDb(nEscomp.ToString, strDittaCorrente, "TABESCO", "N", strDesEscomp, dttEscomp) = False Then
                    ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 127972619762343750, "Esercizio contabile |" & nEscomp.ToString & "| inesistente")))
                    Return False
                End If
            End If
            If nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                ' And binds tighter than Or, so this rejects when nEscomp is not the previous
                ' exercise, or when it is the previous one while tb_azdoppes is not S.
                If nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escompp")) Or nEscomp = NTSCInt(dttAnaz.Rows(0)("tb_escompp")) And dttAnaz.Rows(0)("tb_azdoppes").ToString <> "S" Then
                    ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255904401840000, _
                    "Esercizio contabile |" & nEscomp.ToString & _
                    "| diverso dall'esercizio 'Corrente' o 'Precedente' indicato in anagrafica ditta (oppure l'esercizio è uguale all'esercizio precedente ma lo status non è 'doppio esercizio')")))
                    Return False
                End If
            End If
            nEscompCorr = nEscomp
            Return True
        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            ' Exit Function leaves the Boolean result at its default, False.
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Validates a causal code for the grouping, returning its description in strDescr or a
    ''' translated reason in strErr. Zero is accepted with an empty description. Otherwise the
    ''' causal must exist in TABCAUC for the company's chart of accounts, carry no chart or the
    ''' company's chart, have no VAT register type and have movement type X or Q. The rules are
    ''' checked in that order, so the first failing one supplies the message.
    ''' </summary>
    Public Overridable Function edCausale_Validated(ByVal nCod As Integer, ByRef strDescr As String, _
                                             ByRef strErr As String) As Boolean
        Dim dttTestVal As New DataTable
        Dim ex As Exception
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If
            ' The company's chart tb_azcodpcon is passed to the lookup, and the causal's own
            ' tb_codpcon is compared with it below.
            If Not oCldRief.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABCAUC", "N", strDescr, dttTestVal, dttAnaz.Rows(0)("tb_azcodpcon").ToString, "", "") Then
                strErr = oApp.Tr(Me, 128832189665832000, "Causale contabile non corretta")
                ' The work table is cleared on every return path that reached the lookup.
                dttTestVal.Clear()
                Return False
            ElseIf dttAnaz.Rows(0)("tb_azcodpcon").ToString <> NTSCStr(dttTestVal.Rows(0)("tb_codpcon")) And _
                NTSCStr(dttTestVal.Rows(0)("tb_codpcon")).Trim <> "" Then
                ' A blank tb_codpcon on the causal is accepted; only a non-blank, different chart
                ' is rejected.
                strErr = oApp.Tr(Me, 128244696884870574, "La causale è associata ad un piano dei conti diverso da quello utilizzato dalla ditta")
                dttTestVal.Clear()
                Return False
            ElseIf NTSCStr(dttTestVal.Rows(0)("tb_tipreg")).Trim <> "" Then
                strErr = oApp.Tr(Me, 128832189721992000, "Causale IVA non ammessa")
                dttTestVal.Clear()
                Return False
            ElseIf NTSCStr(dttTestVal.Rows(0)("tb_tipmov")).Trim.ToUpper <> "X" And NTSCStr(dttTestVal.Rows(0)("tb_tipmov")).Trim.ToUpper <> "Q" Then
                strErr = oApp.Tr(Me, 128244697821589324, "Causale non di tipo Saldo scadenze o di tipo Inc. fatt. esig. differita")
                dttTestVal.Clear()
                Return False
            End If
            dttTestVal.Clear()
            Return True
        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Validates an account code for the range fields: 0 and 999999999 are accepted with an empty
    ''' description. Any other code must exist in ANAGRA, must not be flagged in an_flci, and must
    ''' be managed both by partite and by scadenze.
    ''' </summary>
    Public Overridable Function edConto_Validated(ByVal nCod As Integer, ByRef strDescr As String, _
                                           ByRef strErr As String) As Boolean
        Dim dttTestVal As New DataTable
        Dim ex As Exception
        Try
            If nCod = 0 Or nCod = 999999999 Then
                strDescr = ""
                Return True
            End If
            If Not oCldRief.ValCodiceDb(nCod.ToString, strDittaCorrente, "ANAGRA", "N", strDescr, dttTestVal) Then
                strErr = oApp.Tr(Me, 128244706737526824, "codice conto non corretto")
                dttTestVal.Clear()
                Return False
            ElseIf NTSCStr(dttTestVal.Rows(0)("an_flci")).ToUpper.Trim <> "" Then
                strErr = oApp.Tr(Me, 128244893703922061, "Il Conto non deve essere gestito in contabilità analitica")
                dttTestVal.Clear()
                Return False
            ElseIf NTSCStr(dttTestVal.Rows(0)("an_partite")).ToUpper = "N" Or NTSCStr(dttTestVal.Rows(0)("an_scaden")).ToUpper = "N" Then
                strErr = oApp.Tr(Me, 128244706763464324, "Il Conto deve essere gestito a partite e scadenze")
                dttTestVal.Clear()
                Return False
            End If
            dttTestVal.Clear()
            Return True
        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Exit Function

        End Try
    End Function

    ''' <summary>
    ''' Payment code check for the range fields: 0 and 999 pass with an empty description, and any
    ''' other code only has to exist in TABPAGA.
    ''' </summary>
    Public Overridable Function edCodpaga_Validated(ByVal nCodpaga As Integer, ByRef strDespaga As String, _
                                             ByRef strErr As String) As Boolean
        Dim dttTestVal As New DataTable
        Dim ex As Exception
        Try
            If nCodpaga = 0 Or nCodpaga = 999 Then
                strDespaga = ""
                Return True
            End If
            If Not oCldRief.ValCodiceDb(nCodpaga.ToString, strDittaCorrente, "TABPAGA", "N", strDespaga, dttTestVal) Then
                strErr = oApp.Tr(Me, 128008679680102192, "Codice pagamento non corretto")
                dttTestVal.Clear()
                Return False
            End If
            dttTestVal.Clear()
            Return True
        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Runs every precondition of Elabora as one ElseIf chain, so only the first failing check
    ''' raises its message before False is returned. ValidaEsComp runs before the date range test
    ''' because it refreshes dttEscomp, whose start and end dates bound strDatreg. Range checks
    ''' accept equal bounds, so a single account, payment code or day is valid. When the application
    ''' manages accounting locks, the user must also be allowed to insert registrations with
    ''' nCausale.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal nCausale As Integer, ByVal strDatreg As String, _
                                              ByVal strDatregRB As String, _
                                              ByVal lNumpar As Integer, ByVal strAlfpar As String, _
                                              ByVal lContoDa As Integer, ByVal lContoA As Integer, _
                                              ByVal nPagaDa As Integer, ByVal nPagaA As Integer, _
                                              ByVal strDatscadDa As String, ByVal strDatscadA As String) As Boolean
        Dim dttAccLock As DataTable
        Dim strErr As String = ""
        Dim ex As Exception
        dttAccLock = New DataTable
        Try
            ' nEscompCorr comes from LeggiDatiDitta or from the last successful ValidaEsComp, not
            ' from a parameter.
            If nEscompCorr = 0 Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255902337648000, "Esercizio contabile obbligatorio")))
                Return False
            ElseIf ValidaEsComp(nEscompCorr, "") = False Then
                Return False
            ElseIf nCausale = 0 Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128244702030026824, "Causale obbligatoria")))
                Return False
            ElseIf edCausale_Validated(nCausale, "", strErr) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", strErr))
                Return False
            ElseIf NTSCDate(strDatreg) < NTSCDate(dttEscomp.Rows(0)("tb_dtineser")) Or NTSCDate(strDatreg) > NTSCDate(dttEscomp.Rows(0)("tb_dtfieser")) Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255914504456000, "La data registrazione non rientra tra la data di inizio/fine dell'esercizio contabile")))
                Return False
            ElseIf NTSCDate(strDatregRB) < NTSCDate(dttAnaz.Rows(0)("tb_dtullg")) Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255914544236000, "La data di inizio cancellazione RB non può essere minore della data ultima stampa libro giornale")))
                Return False
            ElseIf lNumpar < 1 Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255914569196000, "Il primo numero documento da attribuire deve essere maggiore di 0")))
                Return False
            ElseIf lContoDa > lContoA Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255915464324000, "Il codice conto DA deve essere inferiore al codice conto A")))
                Return False
            ElseIf nPagaDa > nPagaA Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128244702284870574, "Il codice pagamento DA deve essere inferiore al codice pagamento A")))
                Return False
            ElseIf NTSCDate(strDatscadDa) > NTSCDate(strDatscadA) Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255921788984000, "La data scadenza iniziale non può essere superiore alla data scadenza finale")))
                Return False
            ElseIf dttAnaz.Rows(0)("tb_azprofes").ToString = "S" Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128244737151120574, "Impossibile operare con ditta professionista")))
                Return False
            ElseIf lContoEffetti = 0 Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128255938108340000, "Non è stato possibile ottenere il conto 'effetti attivi' da personalizzazione contabilità generale")))
                Return False
            Else
                If oApp.oGvar.bGestAccconf Then
                    ' Lock rules are loaded into dttAccLock for the company and then checked for
                    ' an INS operation with the causal; the table is cleared in Finally.
                    oCleComm.AccconfGetBlocchi(strDittaCorrente, "1", dttAccLock)
                    If oCleComm.AccconfCheck(dttAccLock, "INS", strDittaCorrente, "1", "", 0, 0, 0, nCausale) = False Then
                        ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 129543506273583985, "Utente non abilitato ad inserire registrazioni con causale |'" + nCausale.ToString + "'|")))
                        Return False
                    End If
                End If
                Return True
            End If

        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Exit Function
        Finally
            dttAccLock.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Performs the grouping for the current company and returns True only when the final TTSTRIEF
    ''' count for lIITTStrief is positive. lNumpar is ByRef: each extracted group consumes one
    ''' number, and groups skipped before posting give theirs back. On return it holds the number
    ''' after the last one consumed. Groups with fewer than two instalments or an absolute total
    ''' below dImpmin are skipped. bAbicabScaden also merges groups by bank coordinates, and
    ''' bDatScad groups by due date instead of by the whole strDatscadDa to strDatscadA window.
    ''' </summary>
    Public Overridable Function Elabora(ByVal nCausale As Integer, ByVal strDatreg As String, _
                                        ByVal strDatregRB As String, ByRef lNumpar As Integer, _
                                        ByVal strAlfpar As String, ByVal lContoDa As Integer, _
                                        ByVal lContoA As Integer, ByVal nPagaDa As Integer, _
                                        ByVal nPagaA As Integer, ByVal dImpmin As Decimal, _
                                        ByVal bRBTratte As Boolean, ByVal bAbicabScaden As Boolean, _
                                        ByVal bAltrepartite As Boolean, ByVal strTipoConto As String, _
                                        ByVal strTipPaga As String, ByVal strDatscadDa As String, _
                                        ByVal strDatscadA As String, ByVal bDatScad As Boolean, _
                                        ByVal strPnInt As String, _
                                        ByVal strDescauc As String) As Boolean
        Dim dttScaden As New DataTable
        Dim dttTmpSca As New DataTable
        Dim strDatscadXIF As String = ""
        Dim strDatscadCODIF As String = ""
        Dim lNREC As Integer = 0
        Dim dTotImp As Decimal = 0
        Dim dTotImpVal As Decimal = 0
        Dim lRigaScade As Integer = 0
        Dim strActLogtmp As String = ""
        Dim ds As New DataSet
        Dim PNoteTable As DataTable = Nothing
        Dim ScadeTable As DataTable = Nothing
        Dim dttBanCli As New DataTable
        Dim strActLogDesLog As String = ""
        Dim indexDtScad As Integer = 0
        Dim bAnagCliTutte As Boolean = False
        ' Short date pattern of the current culture with a two-digit year, used in the posted
        ' descriptions; a pattern dd/MM/yyyy becomes dd/MM/yy.
        Dim strFormatDataCod As String = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        strFormatDataCod = strFormatDataCod.Replace("yyyy", "yy")
        Dim lNumPar1 As Integer = 0
        Dim lNumregDopp As Integer = 0
        Dim nCodstpgRB As Integer = 0
        Dim nCodstpgRD As Integer = 0

        ' Sequence type read from the business settings with RCUR as default. The Select below
        ' turns it into the one-character code written to sc_tiposeqrid: FIRST gives P, RCUR gives
        ' R, FINAL gives U, OOFF gives a space, and anything else gives R.
        Dim strStTipoSeqRID As String = oCldRief.GetSettingBus("OPZIONI", ".", ".", "Tipo_scadenza_RID", "RCUR", " ", "RCUR").ToUpper
        Dim dttTestEx As New DataTable
        Dim oGrp As New CLEGROUPBY
        Dim dttMyRowScad As DataRow() = Nothing
        Dim strDescrTmp As String = ""
        Dim dttTmpCont As New DataTable
        Dim drKey As DataRow
        Dim ex As Exception
        Try
            bVisualizzaLOG = False

            'verifico e correggo eventualmente strStTipoSeqRID sulla base del DM
            Select Case strStTipoSeqRID
                Case ("FIRST") : strStTipoSeqRID = "P"
                Case ("RCUR") : strStTipoSeqRID = "R"
                Case ("FINAL") : strStTipoSeqRID = "U"
                Case ("OOFF") : strStTipoSeqRID = " "
                Case Else : strStTipoSeqRID = "R"
            End Select

            '---------------------------------------------------------
            'ABILITA REGISTRAZIONE ATTIVITà INIZIATA
            'Per far apparire subito a video la prima marquee
            bElabInCorso = True
            '------------------------------------


            lNumPar1 = lNumpar

            ' lNumpar still holds the caller's starting value here; lNumPar1 keeps that value for
            ' the activity log because the loop below moves lNumpar.
            If TestPreElabora(nCausale, strDatreg, strDatregRB, lNumpar, strAlfpar, lContoDa, lContoA, nPagaDa, nPagaA, _
                              strDatscadDa, strDatscadA) = False Then
                Return False
            End If

            'Svuoto della tabella TTSTRIEF
            oCldRief.ResetTblInstId("TTSTRIEF", False, lIITTStrief)


            ' By now this instance's TTSTRIEF rows have been cleared, so the final count sees only
            ' this run. The two payment status codes read here go to the new instalments: the RB
            ' code for positive client or negative supplier totals, the RD code otherwise.
            If oCldRief.GetCodstpgRBeRD(strDittaCorrente, nCodstpgRB, nCodstpgRD) = False Then
                Return False
            End If

            'Cancellazione di effetti eventualmente già creati del conto degli effetti 
            'dalla data strDatscadDa alla data strDatscadA
            'usare bAltrepartite per le partite a credito

            If bRBTratte = True Then
                ' Runs before the extraction below, so GetScadenzeDaRaggr reads the instalments as
                ' they stand after these registrations are removed; a failure stops Elabora.
                If CancellaRB(strDatregRB, lContoDa, lContoA, nPagaDa, nPagaA, bAltrepartite, strPnInt, strTipoConto, strTipPaga, strDatscadDa, strDatscadA) = False Then

                    Return False
                End If
            End If

            'Estraggo i dati Dell'anagrafica Ditta
            If (Me.ModuliSupDittaDitt(strDittaCorrente) And 2048) <> 0 Then
                ' This read happens only when the company's module flags have the 2048 bit set;
                ' dttScaden is borrowed for the extension record and cleared right after, and
                ' bAnagCliTutte is False only when ac_gestefcc is S.
                oCldRief.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dttScaden)
                bAnagCliTutte = IIf(dttScaden.Rows(0)("ac_gestefcc").ToString = "S", False, True)
                dttScaden.Clear()
            End If

            'Scadenze da raggruppare
            If oCldRief.GetScadenzeDaRaggr(strDittaCorrente, dttScaden, lContoDa, lContoA, strTipoConto, _
                                           strDatscadDa, strDatscadA, strTipPaga, strPnInt, nPagaDa, nPagaA, _
                                           bStornaSoloStessoTipo, bDatScad, bAbicabScaden, bAltrepartite, strDatreg, bAnagCliTutte, strAlfpar) = False Then
                ' Each row of dttScaden carries a record count NREC and an amount Importo, which
                ' the loop below tests together with the key columns.
                Return False
            End If

            ' The blocked-client filter runs only when something was extracted.
            If dttScaden.Rows.Count > 0 Then
                'Se è settata l'opzione della gestione insoluti, visualizza le scadenze di clienti/Fornitori bloccati

                If CBool(oCldRief.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "SegnalaCreazDocumCliFornBloccati", "0", " ", "0")) = True Then
                    ' Optional check: each distinct sc_conto is looked up in ANAGRA. When the
                    ' account type is not S and an_blocco is B, a log line is written and all the
                    ' account's rows are removed from dttScaden before grouping.
                    oGrp = New CLEGROUPBY
                    dttTestEx.Clear()

                    If oGrp.NTSGroupBy(dttScaden, dttTestEx, "sc_conto", , "sc_conto") = True Then
                        If dttTestEx.Rows.Count > 0 Then
                            For lRigaScade = 0 To dttTestEx.Rows.Count - 1
                                ' dttTmpCont is reused for every lookup and disposed in Finally.
                                If oCldRief.ValCodiceDb(NTSCStr(dttTestEx.Rows(lRigaScade)("sc_conto")), strDittaCorrente, "ANAGRA", "N", "", dttTmpCont) Then
                                    drKey = dttTmpCont.Rows(0)
                                    If NTSCStr(drKey("an_tipo")) <> "S" And NTSCStr(drKey("an_blocco")) = "B" Then
                                        strDescrTmp = "    . Cliente: " & NTSCStr(drKey("an_conto")) & IIf(NTSCStr(drKey("an_descr1")).Trim <> "", " - ", "").ToString & NTSCStr(drKey("an_descr1")).Trim & " NON considerato in quanto con 'Blocco Fisso'" & vbCrLf
                                        LogWrite(strDescrTmp, True)
                                        bVisualizzaLOG = True

                                        ' drKey is reused as the loop variable once the filter is
                                        ' built; Delete marks the rows and AcceptChanges drops
                                        ' them, leaving dttTestEx and the outer index unaffected.
                                        dttMyRowScad = dttScaden.Select("sc_conto = " & CStr(NTSCInt(drKey("an_conto"))))
                                        For Each drKey In dttMyRowScad
                                            drKey.Delete()
                                        Next
                                        dttScaden.AcceptChanges()
                                    End If
                                End If

                            Next
                        End If
                    End If
                End If
            End If
            'Verifica se ci sono scadenze da raggruppare
            If dttScaden.Rows.Count = 0 Then
                ' Reached when extraction found nothing or when every candidate belonged to a
                ' blocked client.
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128832189779088000, _
                "Non esistono scadenze da trattare con queste caratteristiche.")))
                Return False
            End If
            ' With bank coordinates taken from the instalments, rows are merged into one when they
            ' share account, currency, exchange rate, ABI, CAB, CUP, CIG, sc_riferimpa and, with
            ' bDatScad, the due date.
            If bAbicabScaden = True Then
                'Accorpamento righe
                If oGrp.NTSGroupBy(dttScaden, dttTestEx, "COUNT(sc_conto) as NRK, sc_conto, sc_codvalu, sc_cambio, sc_abi, sc_cab, sc_cup, sc_cig, sc_riferimpa" + IIf(bDatScad, ", sc_datsca", "").ToString, , "sc_conto, sc_codvalu, sc_cambio, sc_abi, sc_cab, sc_cup, sc_cig, sc_riferimpa" + IIf(bDatScad, ", sc_datsca", "").ToString) = False Then Return False

                ' Only keys with more than one row need merging. For Each keeps enumerating the
                ' array captured here, so reusing dttMyRowScad for the matching rows inside the
                ' loop does not change which keys are visited.
                dttMyRowScad = dttTestEx.Select("NRK > 1")
                For Each drKey In dttMyRowScad
                    Dim strFiltroDatsca As String = ""
                    If bDatScad Then strFiltroDatsca = " AND sc_datsca = " & CDataSQL(drKey("sc_datsca").ToString)
                    ' Dates, the exchange rate and strings go into the filter text through
                    ' CDataSQL, CDblSQL and CStrSQL; numeric codes are inserted as plain text.
                    dttMyRowScad = dttScaden.Select("sc_conto = " & drKey("sc_conto").ToString & _
                                              " AND sc_codvalu = " & drKey("sc_codvalu").ToString & _
                                              " AND sc_cambio = " & CDblSQL(NTSCDec(drKey("sc_cambio"))) & _
                                              " AND sc_abi = " & drKey("sc_abi").ToString & _
                                              " AND sc_cab = " & drKey("sc_cab").ToString & strFiltroDatsca & _
                                              " AND sc_cup = " & CStrSQL(drKey("sc_cup")) & _
                                              " AND sc_cig = " & CStrSQL(drKey("sc_cig")) & _
                                              " AND sc_riferimpa = " & CStrSQL(drKey("sc_riferimpa")))
                    ' Walks backwards, folding every later match into the first. Amounts add up,
                    ' and the row becomes A if any merged row is A. Empty bank data is taken from
                    ' the last matching row that has it. Example: three matches with Importo 100,
                    ' 50 and 30 leave one row of 180.
                    For lRigaScade = dttMyRowScad.Length - 1 To 1 Step -1
                        dttMyRowScad(0)("Importo") = NTSCDec(dttMyRowScad(0)("Importo")) + NTSCDec(dttMyRowScad(lRigaScade)("Importo"))
                        dttMyRowScad(0)("Impval") = NTSCDec(dttMyRowScad(0)("Impval")) + NTSCDec(dttMyRowScad(lRigaScade)("Impval"))
                        If NTSCStr(dttMyRowScad(lRigaScade)("darave")) = "A" Then dttMyRowScad(0)("darave") = "A"
                        If NTSCStr(dttMyRowScad(0)("sc_numcc1")).Trim = "" Then
                            dttMyRowScad(0)("sc_numcc1") = dttMyRowScad(lRigaScade)("sc_numcc1")
                            dttMyRowScad(0)("sc_cin") = dttMyRowScad(lRigaScade)("sc_cin")
                            dttMyRowScad(0)("sc_prefiban") = dttMyRowScad(lRigaScade)("sc_prefiban")
                            dttMyRowScad(0)("sc_iban") = dttMyRowScad(lRigaScade)("sc_iban")
                            dttMyRowScad(0)("sc_swift") = dttMyRowScad(lRigaScade)("sc_swift")
                        End If
                        dttMyRowScad(lRigaScade).Delete()
                    Next lRigaScade
                Next
                ' Commits the deletions so the loop below sees only the surviving rows.
                dttScaden.AcceptChanges()
            End If

            ' The default -1 makes CBool True, so the warning is raised unless the setting is 0;
            ' it is only a message, and processing continues.
            If CBool(oCldRief.GetSettingBus("BSCGINSO", "OPZIONI", ".", "RiapriPartiteRagg", "-1", " ", "-1")) Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 130438364752649373, "ATTENZIONE: con settata l'opzione del programma 'Gestione insoluti'" & vbCrLf & _
                                   "BSCGINSO/OPZIONI/RiapriPartiteRagg = -1" & vbCrLf & _
                                   "tra le scadenze da raggruppare non devono esserci scadenze raggruppate," & vbCrLf & _
                                   "diversamente l'opzione di registro non può operare correttamente.")))
            End If
            ' PRINOT and SCADEN are built once from the database structure with its default
            ' values, then cleared and refilled for each group.
            If oCldRief.GetPrinotScadenStructure(ds) = False Then
                Return False
            End If
            oCldRief.SetTableDefaultValueFromDB("PRINOT", ds)
            oCldRief.SetTableDefaultValueFromDB("SCADEN", ds)
            PNoteTable = ds.Tables("PRINOT")
            ScadeTable = ds.Tables("SCADEN")
            For indexDtScad = 0 To dttScaden.Rows.Count - 1
                'Faccio svolgere il raggruppamento su selezione data scadenza se il flag è spuntato, per il codice conto selezionato

                If bDatScad Then
                    ' These are the from and to dates passed to GetScadenzeFromConto; the to date
                    ' also becomes the new due date and the date shown in the descriptions.
                    strDatscadXIF = NTSCDate(dttScaden.Rows(indexDtScad)("sc_datsca")).ToShortDateString
                    strDatscadCODIF = NTSCDate(dttScaden.Rows(indexDtScad)("sc_datsca")).ToShortDateString
                Else
                    strDatscadXIF = strDatscadDa
                    strDatscadCODIF = strDatscadA
                End If
                lNREC = NTSCInt(dttScaden.Rows(indexDtScad)("NREC"))
                ' A single instalment would not be grouped. With bAltrepartite and bDatScad, the
                ' count of credit notes that can offset it is added, but only for a debit row of a
                ' client or a credit row of another account type. Example: NREC 1 plus one note
                ' gives 2, and the group goes ahead.
                If lNREC < 2 And bAltrepartite And bDatScad Then
                    'Aggiungo al nrec l'eventuale nota di credito
                    If (dttScaden.Rows(indexDtScad)("darave").ToString = "D" And strTipoConto = "C") Or (dttScaden.Rows(indexDtScad)("darave").ToString = "A" And strTipoConto <> "C") Then
                        lNREC += oCldRief.GetNRECNoteCredDaStorn(strDittaCorrente, NTSCInt(dttScaden.Rows(indexDtScad)("sc_conto")), strTipoConto, strDatscadDa, strDatscadA, strTipPaga, strPnInt, nPagaDa, nPagaA, bStornaSoloStessoTipo, strDatreg, strAlfpar)
                    End If
                End If
                ' Example: Importo -40 with dImpmin 50 is skipped because the absolute value is
                ' compared. The decrement cancels the increment at salto, so the next group reuses
                ' the number.
                If lNREC < 2 Or Math.Abs(NTSCDec(dttScaden.Rows(indexDtScad)("Importo"))) < dImpmin Then
                    lNumpar = lNumpar - 1
                ElseIf oCldRief.GetScadenzeFromConto(strDittaCorrente, dttTmpSca, NTSCInt(dttScaden.Rows(indexDtScad)("sc_conto")), NTSCInt(dttScaden.Rows(indexDtScad)("sc_codvalu")), _
                                              NTSCDec(dttScaden.Rows(indexDtScad)("sc_cambio")), strTipoConto, strDatscadXIF, strDatscadCODIF, strTipPaga, _
                                              strPnInt, nPagaDa, nPagaA, bStornaSoloStessoTipo, bAbicabScaden, bAltrepartite, NTSCInt(dttScaden.Rows(indexDtScad)("sc_abi")), NTSCInt(dttScaden.Rows(indexDtScad)("sc_cab")), strDatreg, strDatscadDa, strDatscadA, _
                                              strAlfpar, NTSCStr(dttScaden.Rows(indexDtScad)("sc_cup")), NTSCStr(dttScaden.Rows(indexDtScad)("sc_cig")), NTSCStr(dttScaden.Rows(indexDtScad)("sc_riferimpa"))) = False Then
                    ' No detail instalments could be read for the group, so it is skipped the same
                    ' way.
                    lNumpar = lNumpar - 1
                Else
                    ' One registration number serves every prima nota line and the new instalment
                    ' of this group.
                    lNumregDopp = oCldRief.LegAggRegcDitt(strDittaCorrente, strDatreg)
                    lRigaScade = 0
                    dTotImp = 0
                    dTotImpVal = 0
                    PNoteTable.Clear()
                    ScadeTable.Clear()
                    strActLogtmp = "Part./rate:"
                    ' Each original instalment gets a reversing line numbered from 1 in read
                    ' order. Amounts are negated and the side is swapped, so an A instalment goes
                    ' to dare and any other to avere. Totals are rounded at each step with the
                    ' precision returned by TrovaNdec(0).
                    For lRigaScade = 0 To dttTmpSca.Rows.Count - 1
                        dTotImp = ArrDbl(dTotImp + NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_importo")), oCldRief.TrovaNdec(0))
                        dTotImpVal = ArrDbl(dTotImpVal + NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_impval")), oCldRief.TrovaNdec(0))
                        PNoteTable.Rows.Add(PNoteTable.NewRow)
                        With PNoteTable.Rows(PNoteTable.Rows.Count - 1)
                            .Item("codditt") = strDittaCorrente
                            .Item("pn_datreg") = NTSCDate(strDatreg)
                            .Item("pn_numreg") = lNumregDopp
                            .Item("pn_riga") = lRigaScade + 1
                            .Item("pn_conto") = NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_conto"))
                            .Item("pn_causale") = nCausale
                            .Item("pn_descauc") = strDescauc
                            .Item("pn_dtcomplaf") = NTSCDate(IntSetDate("01/01/1900"))
                            .Item("pn_partite") = "S"
                            .Item("pn_importo") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_importo")) * -1
                            .Item("pn_impval") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_impval")) * -1
                            If dttTmpSca.Rows(lRigaScade)("sc_darave").ToString = "A" Then
                                .Item("pn_darave") = "D"
                                .Item("pn_dare") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_importoda"))
                                .Item("pn_avere") = 0
                                .Item("pn_dareval") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_impvalda"))
                                .Item("pn_avereval") = 0
                            Else
                                .Item("pn_darave") = "A"
                                .Item("pn_dare") = 0
                                .Item("pn_avere") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_importoda"))
                                .Item("pn_dareval") = 0
                                .Item("pn_avereval") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_impvalda"))
                            End If
                            .Item("pn_datdoc") = NTSCDate(strDatreg)
                            .Item("pn_alfdoc") = strAlfpar
                            .Item("pn_numdoc") = lNumpar
                            .Item("pn_annpar") = NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_annpar"))
                            .Item("pn_alfpar") = dttTmpSca.Rows(lRigaScade)("sc_alfpar").ToString
                            .Item("pn_numpar") = NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_numpar"))
                            ' The payment type of each instalment picks the description prefix;
                            ' bGestRid and bGestMav switch types 1 and 4, and a type outside 1 to
                            ' 5 leaves the description empty.
                            Select Case NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_tippaga"))
                                Case 1
                                    If bGestRid = True Then
                                        .Item("pn_descr") = "RID al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                    Else
                                        .Item("pn_descr") = "TR al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                    End If

                                Case 2
                                    .Item("pn_descr") = "RB al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                Case 3
                                    .Item("pn_descr") = "RD al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                Case 4
                                    If bGestMav = True Then
                                        .Item("pn_descr") = "MAV al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                    Else
                                        .Item("pn_descr") = "Cont. al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                    End If
                                Case 5
                                    .Item("pn_descr") = "Bon. al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod)
                                Case Else
                                    .Item("pn_descr") = ""
                            End Select
                            .Item("pn_scadenz") = "S"
                            .Item("pn_escomp") = nEscompCorr
                            .Item("pn_controp") = NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_controp"))
                            .Item("pn_codvalu") = NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_codvalu"))
                            .Item("pn_cambio") = NTSCDec(dttTmpSca.Rows(lRigaScade)("sc_cambio"))
                            .Item("pn_integr") = strPnInt
                            .Item("pn_dtcomiva") = NTSCDate(strDatreg)
                            .Item("pn_dtvaluta") = NTSCDate(strDatreg)
                            .Item("pn_datini") = NTSCDate(strDatreg)
                            .Item("pn_datfin") = NTSCDate(strDatreg)
                            .Item("pn_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                            .Item("pn_opnome") = oApp.User.Nome
                        End With
                        'Valorizza la variabile che riporta le partite all'interno della descrizione della causale
                        strActLogtmp &= NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_numpar")).ToString
                        ' Builds the partita list used by the closing line and the new instalment.
                        ' For example, partita 15 series B instalment 2 adds "15/B N.2,", while a
                        ' single-space series adds just "15 N.2,".
                        If dttTmpSca.Rows(lRigaScade)("sc_alfpar").ToString <> " " Then strActLogtmp &= "/" & dttTmpSca.Rows(lRigaScade)("sc_alfpar").ToString
                        strActLogtmp &= " N." & NTSCInt(dttTmpSca.Rows(lRigaScade)("sc_numrata")).ToString & ","
                    Next lRigaScade
                    ' AcceptChanges marks the reversal lines unchanged; they stay in the table for
                    ' CreaRegistrazione.
                    PNoteTable.AcceptChanges()
                    ' A zero total produces no closing line and no new instalment, yet the
                    ' reversal lines are still passed to CreaRegistrazione below.
                    If Not dTotImp = 0 Then
                        PNoteTable.Rows.Add(PNoteTable.NewRow)
                        With PNoteTable.Rows(PNoteTable.Rows.Count - 1)
                            .Item("codditt") = strDittaCorrente
                            .Item("pn_datreg") = NTSCDate(strDatreg)
                            .Item("pn_numreg") = lNumregDopp
                            ' After the For loop lRigaScade equals the instalment count, so this
                            ' line is numbered count+1 and index lRigaScade-1 is the last
                            ' instalment. With 3 instalments the lines are 1 to 3, this one is 4,
                            ' and account, currency and rate are copied from index 2.
                            .Item("pn_riga") = lRigaScade + 1
                            .Item("pn_conto") = NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_conto"))
                            .Item("pn_causale") = nCausale
                            .Item("pn_descauc") = strDescauc
                            .Item("pn_dtcomplaf") = NTSCDate(IntSetDate("01/01/1900"))
                            .Item("pn_partite") = "S"
                            .Item("pn_importo") = dTotImp
                            .Item("pn_impval") = dTotImpVal
                            ' The total is non-zero here, so both branches put a positive total in
                            ' dare as D and a negative one in avere as A; the currency amount is
                            ' written as an absolute value in each case.
                            If strTipoConto = "C" Then
                                If dTotImp >= 0 Then
                                    .Item("pn_darave") = "D"
                                    .Item("pn_dare") = dTotImp
                                    .Item("pn_avere") = 0
                                    .Item("pn_dareval") = Math.Abs(dTotImpVal)
                                    .Item("pn_avereval") = 0
                                Else
                                    .Item("pn_darave") = "A"
                                    .Item("pn_dare") = 0
                                    .Item("pn_avere") = Math.Abs(dTotImp)
                                    .Item("pn_dareval") = 0
                                    .Item("pn_avereval") = Math.Abs(dTotImpVal)
                                End If
                            Else
                                If dTotImp <= 0 Then
                                    .Item("pn_darave") = "A"
                                    .Item("pn_dare") = 0
                                    .Item("pn_avere") = Math.Abs(dTotImp)
                                    .Item("pn_dareval") = 0
                                    .Item("pn_avereval") = Math.Abs(dTotImpVal)
                                Else
                                    .Item("pn_darave") = "D"
                                    .Item("pn_dare") = dTotImp
                                    .Item("pn_avere") = 0
                                    .Item("pn_dareval") = Math.Abs(dTotImpVal)
                                    .Item("pn_avereval") = 0
                                End If
                            End If
                            .Item("pn_datdoc") = NTSCDate(strDatreg)
                            .Item("pn_alfdoc") = strAlfpar
                            .Item("pn_numdoc") = lNumpar
                            ' The new partita is keyed by the registration year, strAlfpar and the
                            ' current lNumpar, and the document number reuses lNumpar.
                            .Item("pn_annpar") = NTSCDate(strDatreg).Year
                            .Item("pn_alfpar") = strAlfpar
                            .Item("pn_numpar") = lNumpar
                            Select Case NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_tippaga"))
                                Case 1
                                    If bGestRid = True Then
                                        ' Left keeps the description within 255 characters however
                                        ' long the partita list grows.
                                        .Item("pn_descr") = Left("RID al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)
                                    Else
                                        .Item("pn_descr") = Left("TR al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)

                                    End If

                                Case 2
                                    .Item("pn_descr") = Left("RB al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)
                                Case 3
                                    .Item("pn_descr") = Left("RD al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)
                                Case 4
                                    If bGestMav = True Then
                                        .Item("pn_descr") = Left("MAV al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)
                                    Else
                                        .Item("pn_descr") = Left("Cont al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)
                                    End If
                                Case 5
                                    .Item("pn_descr") = Left("Bon. al " & NTSCDate(strDatscadCODIF).ToString(strFormatDataCod) & ": " & strActLogtmp, 255)
                                Case Else
                                    .Item("pn_descr") = ""
                            End Select
                            .Item("pn_scadenz") = "S"
                            .Item("pn_escomp") = nEscompCorr
                            .Item("pn_controp") = 0
                            .Item("pn_codvalu") = NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_codvalu"))
                            .Item("pn_cambio") = NTSCDec(dttTmpSca.Rows(lRigaScade - 1)("sc_cambio"))
                            .Item("pn_integr") = strPnInt
                            .Item("pn_dtcomiva") = NTSCDate(strDatreg)
                            .Item("pn_dtvaluta") = NTSCDate(strDatreg)
                            .Item("pn_datini") = NTSCDate(strDatreg)
                            .Item("pn_datfin") = NTSCDate(strDatreg)
                            .Item("pn_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                            .Item("pn_opnome") = oApp.User.Nome
                        End With

                        ' If that partita already exists for the account, a warning is raised and
                        ' GoTo salto skips both the new instalment and CreaRegistrazione; the
                        ' number is still consumed by the increment at salto.
                        If oCldRief.CheckPartita(strDittaCorrente, NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_conto")), NTSCDate(strDatreg).Year, strAlfpar, lNumpar) Then
                            ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 130452394660680785, "ATTENZIONE: per il conto |" & dttTmpSca.Rows(lRigaScade - 1)("sc_conto").ToString & "| la partita anno/serie/numero |" & NTSCDate(strDatreg).Year & "/" & strAlfpar & "/" & lNumpar.ToString & "| risulta essere già utilizzata." & vbCrLf & "La registrazione del raggruppamento non verrà eseguita.")))
                            GoTo salto
                        Else
                            ' The account master supplies the bank and agent codes, and also the
                            ' bank coordinates when they are not taken from the instalments.
                            oCldRief.ValCodiceDb(dttTmpSca.Rows(lRigaScade - 1)("sc_conto").ToString, strDittaCorrente, "ANAGRA", "N", "", dttBanCli)

                            ScadeTable.Rows.Add(ScadeTable.NewRow)
                            With ScadeTable.Rows(ScadeTable.Rows.Count - 1)
                                .Item("codditt") = strDittaCorrente
                                .Item("sc_conto") = NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_conto"))
                                .Item("sc_annpar") = NTSCDate(strDatreg).Year
                                .Item("sc_alfpar") = strAlfpar
                                .Item("sc_numpar") = lNumpar
                                ' The group becomes a single instalment number 1 due on
                                ' strDatscadCODIF. It carries the signed total in sc_importo and
                                ' its absolute value in sc_importoda, sc_impvalda and sc_impfat.
                                .Item("sc_numrata") = 1
                                .Item("sc_datsca") = NTSCDate(strDatscadCODIF)
                                .Item("sc_causale") = nCausale
                                .Item("sc_descr") = Left(strActLogtmp, 255)
                                If strTipoConto = "C" Then
                                    If dTotImp >= 0 Then
                                        .Item("sc_darave") = "D"
                                    Else
                                        .Item("sc_darave") = "A"
                                    End If
                                Else
                                    If dTotImp <= 0 Then
                                        .Item("sc_darave") = "A"
                                    Else
                                        .Item("sc_darave") = "D"
                                    End If
                                End If
                                .Item("sc_salcon") = " "
                                .Item("sc_importo") = dTotImp
                                .Item("sc_importoda") = Math.Abs(dTotImp)
                                .Item("sc_impval") = dTotImpVal
                                .Item("sc_impvalda") = Math.Abs(dTotImpVal)
                                .Item("sc_impfat") = Math.Abs(dTotImp)
                                .Item("sc_datdoc") = NTSCDate(strDatreg)
                                .Item("sc_alfdoc") = strAlfpar
                                .Item("sc_numdoc") = lNumpar
                                ' The new payment type keeps strTipPaga for a positive client
                                ' total, a negative supplier total or bStornaSoloStessoTipo;
                                ' otherwise it becomes 3. Example: a client total of -120 with
                                ' bStornaSoloStessoTipo False gets type 3.
                                .Item("sc_tippaga") = NTSCInt(IIf((dTotImp > 0 And strTipoConto = "C") Or (dTotImp < 0 And strTipoConto = "F") Or bStornaSoloStessoTipo, strTipPaga, 3))
                                .Item("sc_codvalu") = NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_codvalu"))
                                .Item("sc_codbanc") = NTSCInt(dttBanCli.Rows(0)("an_codbanc"))
                                .Item("sc_codcage") = NTSCInt(dttBanCli.Rows(0)("an_agente"))
                                ' Without bAbicabScaden the coordinates come from the account
                                ' master. With it they come from the last instalment, and empty
                                ' account or IBAN values are stored as DBNull.
                                If Not bAbicabScaden Then
                                    .Item("sc_abi") = NTSCInt(dttBanCli.Rows(0)("an_abi"))
                                    .Item("sc_cab") = NTSCInt(dttBanCli.Rows(0)("an_cab"))
                                    .Item("sc_swift") = NTSCStr(dttBanCli.Rows(0)("an_swift"))
                                    .Item("sc_numcc") = NTSCStr(dttBanCli.Rows(0)("an_rifriba"))
                                    .Item("sc_cin") = NTSCStr(dttBanCli.Rows(0)("an_cin"))
                                    .Item("sc_prefiban") = NTSCStr(dttBanCli.Rows(0)("an_prefiban"))
                                    .Item("sc_iban") = NTSCStr(dttBanCli.Rows(0)("an_iban"))
                                    .Item("sc_banc1") = dttBanCli.Rows(0)("an_banc1").ToString
                                    .Item("sc_banc2") = dttBanCli.Rows(0)("an_banc2").ToString
                                Else
                                    .Item("sc_abi") = NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_abi"))
                                    .Item("sc_cab") = NTSCInt(dttTmpSca.Rows(lRigaScade - 1)("sc_cab"))
                                    .Item("sc_swift") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_swift"))
                                    If NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_numcc")) = "" Then
                                        .Item("sc_numcc") = System.DBNull.Value
                                        .Item("sc_cin") = System.DBNull.Value
                                        .Item("sc_prefiban") = System.DBNull.Value
                                    Else
                                        .Item("sc_numcc") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_numcc"))
                                        .Item("sc_cin") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_cin"))
                                        .Item("sc_prefiban") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_prefiban"))
                                    End If
                                    If NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_iban")) = "" Then
                                        .Item("sc_iban") = System.DBNull.Value
                                    Else
                                        .Item("sc_iban") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_iban"))
                                    End If
                                    .Item("sc_banc1") = dttTmpSca.Rows(lRigaScade - 1)("sc_banc1").ToString
                                    .Item("sc_banc2") = dttTmpSca.Rows(lRigaScade - 1)("sc_banc2").ToString
                                End If
                                .Item("sc_tiporid") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_tiporid"))
                                .Item("sc_tiposeqrid") = strStTipoSeqRID
                                ' An empty mandate date is stored as DBNull rather than converted.
                                If NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_dtmandrid")) = "" Then
                                    .Item("sc_dtmandrid") = System.DBNull.Value
                                Else
                                    .Item("sc_dtmandrid") = NTSCDate(dttTmpSca.Rows(lRigaScade - 1)("sc_dtmandrid"))
                                End If
                                .Item("sc_idmandrid") = NTSCStr(dttTmpSca.Rows(lRigaScade - 1)("sc_idmandrid"))
                                .Item("sc_cambio") = NTSCDec(dttTmpSca.Rows(lRigaScade - 1)("sc_cambio"))
                                ' The instalment starts open: not settled, with no settlement date
                                ' and settlement row 0.
                                .Item("sc_flsaldato") = "N"
                                .Item("sc_dtsaldato") = System.DBNull.Value
                                .Item("sc_rgsaldato") = 0
                                .Item("sc_datreg") = NTSCDate(strDatreg)
                                .Item("sc_numreg") = lNumregDopp
                                .Item("sc_integr") = strPnInt
                                .Item("sc_ultagg") = NTSCDate(IntSetDate("01/01/1900"))
                                .Item("sc_opnome") = oApp.User.Nome
                                ' The expected payment date and the original due date both start
                                ' equal to the new due date.
                                .Item("sc_dtprevip") = .Item("sc_datsca")
                                .Item("sc_datscadorig") = .Item("sc_datsca")
                                .Item("sc_codpaga") = 0
                                ' The status code follows the same sign rule as the payment type
                                ' but ignores bStornaSoloStessoTipo: the RB code for positive
                                ' client or negative supplier totals, the RD code otherwise.
                                .Item("sc_codstpg") = NTSCInt(IIf((dTotImp > 0 And strTipoConto = "C") Or (dTotImp < 0 And strTipoConto = "F"), nCodstpgRB, nCodstpgRD))
                                .Item("sc_cup") = dttTmpSca.Rows(lRigaScade - 1)("sc_cup").ToString
                                .Item("sc_cig") = dttTmpSca.Rows(lRigaScade - 1)("sc_cig").ToString
                                .Item("sc_riferimpa") = dttTmpSca.Rows(lRigaScade - 1)("sc_riferimpa").ToString
                            End With
                        End If
                    End If
                    ' Hands the reversal lines, the closing line, the new instalment and the
                    ' originals in dttTmpSca to the data layer under the TTSTRIEF instance key
                    ' lIITTStrief.
                    oCldRief.CreaRegistrazione(strDittaCorrente, PNoteTable, ScadeTable, dttTmpSca, lIITTStrief)
                End If
salto:
                ' This is the common exit of every group, including the skip paths: the work
                ' tables are emptied and lNumpar advances by one.
                dttTmpSca.Clear()
                PNoteTable.Clear()
                ScadeTable.Clear()
                lNumpar = lNumpar + 1
            Next indexDtScad
            dttScaden.Clear()

            'Legge i dati inseriti nella tabella intermedia TTSTRIEF
            lNREC = oCldRief.GetNrecFromTTstrief(strDittaCorrente, lIITTStrief)

            ' The count of TTSTRIEF rows for lIITTStrief decides the result: zero means no group
            ' was registered, even if groups were extracted.
            If lNREC = 0 Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, oApp.Tr(Me, 128256089808354000, _
                "Non esistono scadenze da trattare con queste caratteristiche.")))
                Return False
            End If
            '--------------------------------------------------------
            If lNREC > 0 Then
                ' The activity log text lists the parameters of the run, with lNumPar1 as the
                ' first partita number.
                strActLogDesLog = _
                "Raggruppamento scadenze effetti attivi relativi alla ditta '" & _
                strDittaCorrente & "' con i seguenti dati impostati:" & vbCrLf & vbCrLf & " - esercizio di competenza:            '" & nEscompCorr.ToString & vbCrLf & " - data di registrazione:              '" & strDatreg & "'" & vbCrLf & _
                " - causale:                            '" & nCausale.ToString & "'" & vbCrLf & " - importo minimo RB da emettere:      '" & dImpmin.ToString & "'" & vbCrLf & _
                " - primo numero partita da attribuire: '" & _
                (lNumPar1).ToString & IIf(Trim(strAlfpar) <> "", "/" & strAlfpar, "").ToString & "'" & vbCrLf
                If Not bAbicabScaden Then strActLogDesLog &= " - usando ABI/CAB riportati in anagrafica clienti" & vbCrLf
                If bAbicabScaden Then strActLogDesLog &= " - usando ABI/CAB riportati sulle scadenze" & vbCrLf
                If bRBTratte Then strActLogDesLog &= " - anche R.B. o RIBA/Tratte già emesse e non presentate dalla data: '" & strDatregRB & "'" & vbCrLf
                Select Case strTipoConto
                    Case "C"
                        strActLogDesLog &= " - dal cliente:                        '" & lContoDa.ToString & "' " & vbCrLf & " - al cliente:                         '" & lContoA.ToString & "' " & vbCrLf
                    Case "F"
                        strActLogDesLog &= " - dal fornitore:                      '" & lContoDa.ToString & "' " & vbCrLf & " - al fornitore:                       '" & lContoA.ToString & "' " & vbCrLf
                End Select
                strActLogDesLog &= " - dal codice pagamento:               '" & nPagaDa.ToString & "' " & vbCrLf & " - al codice pagamento:                '" & nPagaA.ToString & "' " & vbCrLf & " - dalla scadenza del:                 '" & _
                strDatscadDa & "'" & vbCrLf & " - alla scadenza del:                  '" & strDatscadA & "'" & vbCrLf
                ' Labels for strTipPaga follow codes 1 to 5; any other value adds no line.
                Select Case NTSCInt(strTipPaga)
                    Case 1
                        strActLogDesLog &= " - tipo pagamento:                     'Tratta'"
                    Case 2
                        strActLogDesLog &= " - tipo pagamento:                     'R.B. o RIBA'"
                    Case 3
                        strActLogDesLog &= " - tipo pagamento:                     'Rimessa diretta'"
                    Case 4
                        strActLogDesLog &= " - tipo pagamento:                     'Contanti'"
                    Case 5
                        strActLogDesLog &= " - tipo pagamento:                     'Accredito bancario'"
                End Select
                If bAltrepartite Then strActLogDesLog &= vbCrLf & " - considerando anche Note di Accredito e altre partite a debito (RD)"

                If bDatScad Then
                    strActLogDesLog &= vbCrLf & " - raggruppando le fatture a parità di data scadenza"
                End If

                ' Writes the summary under program code BSCGRIEF for the current company.
                oCldRief.ScriviActLog(strDittaCorrente, "BSCGRIEF", "BSCGRIEF", "", "", "M", "E", strActLogDesLog, False)

            End If
            '------------------------------------------------------------------------

            Return True
        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Exit Function
        Finally
            ' Runs on every exit, so bElabInCorso is False again even after a validation failure
            ' or an exception.
            bElabInCorso = False
            dttTmpCont.Clear()
            dttTmpCont.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Removes earlier effect registrations on the effects account that match the selection, before
    ''' new groups are built. Registrations with more than one candidate instalment are left alone.
    ''' Each remaining one is deleted only if TestPreCancellaRegistrazione passes; a refused check
    ''' just logs its message. A failed deletion stops the method with False.
    ''' </summary>
    Public Overridable Function CancellaRB(ByVal strDatregRB As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, _
                                         ByVal nPagaDa As Integer, ByVal nPagaA As Integer, ByVal bAltrepartite As Boolean, _
                                         ByVal strPnInt As String, _
                                         ByVal strTipoConto As String, _
                                         ByVal strTipPaga As String, ByVal strDatscadDa As String, ByVal strDatscadA As String) As Boolean
        Dim RBTable As New DataTable
        Dim dttMyRowScad As DataRow() = Nothing
        Dim dttMyRowScadPartita As DataRow() = Nothing
        Dim lRigaScade As Integer = 0
        Dim lCountScad As Integer = 0
        Dim oGrp As New CLEGROUPBY
        Dim dttTestEx As New DataTable
        Dim strActLogTMP As String = ""
        Dim bPreCanc As Boolean
        Dim ex As Exception
        Try
            If oCldRief.GetScadenRBDaCanc(strDittaCorrente, RBTable, lContoDa, lContoA, lContoEffetti, strTipoConto, strDatscadDa, strDatscadA, strTipPaga, _
                                           strPnInt, nPagaDa, nPagaA, strDatregRB, bAltrepartite, bStornaSoloStessoTipo) = False Then
                Return False
            End If
            ' No candidates counts as success.
            If RBTable.Rows.Count() = 0 Then
                Return True
            End If
            'Esclusione delle registrazioni con più di una scadenza
            oGrp.NTSGroupBy(RBTable, dttTestEx, "sc_datreg, sc_numreg, count(sc_datreg) as nrec", , "sc_datreg, sc_numreg")
            ' Counts rows per datreg and numreg pair and deletes from RBTable every row of a pair
            ' counted more than once, so only registrations with a single instalment remain.
            ' Example: a registration with two effect instalments is kept out of the cancellation
            ' entirely.
            dttMyRowScad = dttTestEx.Select("nrec > 1")
            For lRigaScade = 0 To dttMyRowScad.Length - 1
                dttMyRowScadPartita = RBTable.Select("sc_datreg = " & CDataSQL(dttMyRowScad(lRigaScade)("sc_datreg").ToString) & " AND sc_numreg = " & dttMyRowScad(lRigaScade)("sc_numreg").ToString)
                For lCountScad = 0 To dttMyRowScadPartita.Length - 1
                    dttMyRowScadPartita(lCountScad).Delete()
                Next lCountScad
            Next lRigaScade
            RBTable.AcceptChanges()
            dttTestEx.Clear()

            ' Only rows on the effects account are processed, sorted by partita and instalment so
            ' the deletions follow that order.
            dttMyRowScad = RBTable.Select("sc_conto = " & lContoEffetti.ToString, _
            "sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata")

            For lRigaScade = 0 To dttMyRowScad.Length - 1
                bPreCanc = oCleComm.TestPreCancellaRegistrazione(strDittaCorrente, dttMyRowScad(lRigaScade)("sc_datreg").ToString, _
                NTSCInt(dttMyRowScad(lRigaScade)("sc_numreg")), strPnInt, True, strActLogTMP)

                ' A refused check is not an error: the registration stays, and its message goes to
                ' the log.
                If Not bPreCanc Then 'TEST VALIDAZIONE PRIMA DELLA CANCELLAZIONE DELLA SINGOLA REGISTRAZIONE
                    'registra eventuale messaggio di avviso nel log
                    If strActLogTMP <> "" Then
                        LogWrite(strActLogTMP, True)
                    End If
                Else
                    ' A failed deletion returns False at once, and Elabora then stops before
                    ' extracting.
                    If oCleComm.CancellaRegistrazione(strDittaCorrente, dttMyRowScad(lRigaScade)("sc_datreg").ToString, NTSCInt(dttMyRowScad(lRigaScade)("sc_numreg")), strPnInt) = False Then
                        Return False
                    End If
                End If
            Next lRigaScade
            RBTable.Clear()
            Return True
        Catch ex
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me)))
            Exit Function
        End Try
    End Function
End Class
