' Business logic for entering dual-accounting cost-accounting registrations. Init binds the
' CLDCXPRIA data layer. LeggiDatiDitta loads and checks the company setup, and stores dttDitta,
' strDittaCorrente, dttTabpecx and bModPM. CheckCausale and TestEscomp_Esercizio later read
' dttDitta, and TestEscomp_Datreg reads dttTabesco, so those tables must already hold their row.
' Each method catches its own exceptions and either rethrows them as NTSException or raises them
' as a remote event; in the second case the function falls through and returns False.
Imports System
Imports SytaVan.CLN__STD
Imports System.Data
Imports System.Data.OleDb

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

#Region " Variabili e proprietà "

    ''' <summary>
    ''' Backing values for the read-only Moduli* properties below; ModuliSup_P is the only one that
    ''' starts nonzero.
    ''' </summary>
    Private Moduli_P As Integer = 0 '(Dim per moduli)
    Private ModuliExt_P As Integer = 0 '(Dim per moduli)
    Private ModuliSup_P As Integer = 128 '(Dim per moduli)
    Private ModuliSupExt_P As Integer = 0 '(Dim per moduli)
    Private ModuliPtn_P As Integer = 0 '(Dim per moduli)
    Private ModuliPtnExt_P As Integer = 0 '(Dim per moduli)

    ''' <summary>
    ''' Set by Init from ocldBase; it stays Nothing until Init has run, and every later method
    ''' relies on it.
    ''' </summary>
    Public oCldPria As CLDCXPRIA

    Public strActLog As String = ""
    Public strActLogProg As String = ""
    Public strActLogNomOggLog As String = ""
    Public strActLogDesLog As String = ""

    Public bHasChanges As Boolean

    ''' <summary>
    ''' ResetVars empties this DataSet's tables but keeps the DataSet object itself.
    ''' </summary>
    Public dsShared As DataSet

    Public strPnint As String = "N" 'inserimento variazione prime note x conto analitico

    ''' <summary>
    ''' Replaced by LeggiDatiDitta with the company row; Rows(0) is read by CheckCausale and
    ''' TestEscomp_Esercizio.
    ''' </summary>
    Public dttDitta As New DataTable

    ''' <summary>
    ''' Must hold the fiscal-year row before TestEscomp or TestEscomp_Datreg runs, since both read
    ''' Rows(0); an empty table raises an exception that the error handler reports.
    ''' </summary>
    Public dttTabesco As New DataTable

    Public dttCaca As New DataTable
    ''' <summary>
    ''' Evaluated once, when the object is created, so it holds the date of construction rather than
    ''' the date of use.
    ''' </summary>
    Public strDatregNewRow As String = Date.Now.ToShortDateString
    Public nCodcacaNewRow As Integer = 0
    ''' <summary>
    ''' Cleared again by ResetVars.
    ''' </summary>
    Public bInOnAddNewRow As Boolean = False

    ''' <summary>
    ''' Filled by LeggiDatiDitta; if it comes back empty, the company load fails.
    ''' </summary>
    Public dttTabpecx As New DataTable

    Public strChiamante As String = ""

    ' *******************************************
    ' variabili valorizzati prima di richiamare la maschera
    ' causali contabili
    Public lNumregCG As Integer = 0
    Public nRigaCg As Integer = 0
    Public lContoCg As Integer = 0
    Public strDaraveCG As String = ""
    ''' <summary>
    ''' A Decimal assigned Nothing holds 0.
    ''' </summary>
    Public dImportoCG As Decimal = Nothing
    Public dImpvalCG As Decimal = Nothing
    Public nValutaCG As Integer = 0
    Public dCambioCG As Decimal = Nothing
    Public nEscompCG As Integer = 0
    Public strDatiniCG As String = ""
    Public strDatfinCG As String = ""
    Public strDatdocCG As String = ""
    Public lNumdocCG As Integer = 0
    Public strAlfdocCG As String = ""
    Public bModPM As Boolean = False 'Verifica se in ditta scelta è attivo MODSH
    ''' <summary>
    ''' Passed to ResetTblInstId by ResetVars so the TTPROESEC instance can be reset when the object
    ''' is used again.
    ''' </summary>
    Public lIITtproesebappo As Integer = 0 'InstNr di TTPROESEC (x reset qdo si richiama piu' volte lo stesso oggetto)
    ''' <summary>
    ''' Passed to ResetTblInstId by ResetVars for the TTTASKS instance.
    ''' </summary>
    Public lIItttasks As Integer = 0 'InstNr di TTTASK (gestione duplicazione)

    ' variabili per la GESTIONI TASKS (TTTASKS)
    Public dQtadispassD As Decimal 'Da
    Public dValdispassD As Decimal 'Da
    Public dQtadispassA As Decimal 'A
    Public dValdispassA As Decimal 'A

    Public bPMSoloTaskRilasciatiCA As Boolean ' Verifica se in MODIZI è attivo PMTRA
    Public bPMControllaBaseCost As Boolean ' Verifica se in MODIZI è attivo PMZBC

    Public bInSalvarigaPM As Boolean = False

    Public bNonValidare As Boolean = False

    Public bInSistemaCampiPM As Boolean = False

    ''' <summary>
    ''' Plain read-only views of the backing fields above.
    ''' </summary>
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
    ''' The DAL name is switched to BDCXPRIA before MyBase.Init runs, because afterwards ocldBase is
    ''' cast to CLDCXPRIA. The result of MyBase.Init is ignored, so the function returns True unless
    ''' an exception is thrown.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, _
                                   ByRef oScriptEngine As INT__SCRIPT, _
                                   ByRef oCleLbmenu As Object, _
                                   ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, _
                                   ByVal strRemoteServer As String, _
                                   ByVal strRemotePort As String) As Boolean

        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCXPRIA"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        oCldPria = CType(ocldBase, CLDCXPRIA)
        oCldPria.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Validates that the company can use dual-accounting cost accounting and loads its tables,
    ''' stopping at the first failed check. dttOut receives the company row and dttTabpeca receives
    ''' the customisation row.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String, _
                                               ByRef dttOut As DataTable, _
                                               ByRef dttTabpeca As DataTable) As Boolean
        Dim nSoc As String
        Dim x As Exception
        Dim dttNameDataTmp As New DataTable

        Try

            ' On failure it returns False without a message of its own.
            If Not ocldBase.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttOut) Then
                LeggiDatiDitta = False
                Exit Function
            Else
                nSoc = NTSCStr(dttOut.Rows(0)("tb_azcodpcca"))

                ' A company with no cost-accounting chart of accounts is rejected before any
                ' shared state is changed.
                If nSoc.Trim.Length = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129198540972227422, _
                                "Nessun PDC di CA è associato con la ditta corrente. Per poter procedere impostare PDC.")))

                    LeggiDatiDitta = False
                    Exit Function
                End If
            End If

            ' dttDitta and strDittaCorrente are only replaced once the chart-of-accounts check has
            ' passed.
            dttDitta = dttOut
            strDittaCorrente = strDitta

            ' The row count below decides the outcome, not the return value of this lookup.
            If Not oCldPria.ValCodiceDb("1", strDitta, "TABPECA", "N", "", dttTabpeca) Then

            End If
            If dttTabpeca.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129234167937363282, _
                            "ATTENZIONE: Non è stata compilata la tabella 'Personalizzazione Contabilità analitica DUPLICE CONTABILE'.")))
                LeggiDatiDitta = False
                Exit Function
            End If

            ' The second table is read through GetTabpecx for this company; having no rows aborts
            ' the load.
            oCldPria.GetTabpecx(strDitta, dttTabpecx)

            If dttTabpecx.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129246110699930938, _
"ATTENZIONE: Non è stata compilata la tabella 'Personalizzazione Contabilità analitica DUPLICE CONTABILE' per la ditta '|" + strDitta + "|'.")))
                LeggiDatiDitta = False
                Exit Function
            End If

            ' If this lookup fails or returns no rows, the month-spreading check is skipped and
            ' loading continues.
            If ocldBase.ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttNameDataTmp) Then
                If dttNameDataTmp.Rows.Count > 0 Then
                    If NTSCStr(dttNameDataTmp.Rows(0)("ac_gprincomp")).ToUpper <> "S" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129241121356552734, _
"ATTENZIONE: in anagrafica ditta -> dati aggiuntivi contabilità non è selezionato 'Ripartisci costi/ricavi su mese'.")))
                        LeggiDatiDitta = False
                        Exit Function
                    End If
                End If
            End If

            '-------------------------
            ' verifica se in ditta è attivo MODSH documenti
            '-------------------------
            If ModuliDittaDitt(strDitta) And &H20000 Then
                ' bModPM is True when ModuliDittaDitt has bit &H20000 set. For example, &H20001
                ' And &H20000 gives &H20000, which is nonzero and therefore True.
                bModPM = True
            Else
                bModPM = False
            End If

            Return True

        Catch x
            ' Chooses between rethrowing and raising a remote event; in the event case the
            ' function returns False by default.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(x, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(x, Me, , oApp.InfoError)))
            End If
        Finally
            ' Runs on every exit, including early returns and errors.
            dttNameDataTmp.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Checks that a causal code is valid for this company and returns its description through
    ''' strDesCausale. dttDitta must already be loaded by LeggiDatiDitta.
    ''' </summary>
    Public Overridable Function CheckCausale(ByVal nCausale As Integer, _
                                             ByRef strDesCausale As String) As Boolean
        Dim dttTabtcs As New DataTable
        Dim x As Exception

        Try

            ' Cleared first, so any failure leaves the description empty.
            strDesCausale = ""

            ' A zero code fails silently, without a message.
            If nCausale = 0 Then
                Return False
            End If

            If Not oCldPria.ValCodiceDb(nCausale.ToString, strDittaCorrente, "TABCACA", "N", strDesCausale, dttTabtcs) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127982986562031250, _
"Causale |" + nCausale.ToString + "| inesistente")))
                Return False
            End If

            ' Only causals whose tb_pdoppia is "E" (any case) are accepted.
            If dttTabtcs.Rows(0)("tb_pdoppia").ToString.ToUpper <> "E" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129229042012207031, _
"Sono ammesse solo causali contabili che movimentano sia il DARE che l'AVERE (Causale selezionata |" + _
 nCausale.ToString + "|)")))
                Return False
            End If

            ' A causal with a blank chart of accounts is accepted for any company. Otherwise the
            ' causal's code is trimmed and uppercased, the company's is only uppercased, and the
            ' two are compared.
            If dttTabtcs.Rows(0)("tb_codpcca").ToString.Trim <> "" Then
                If dttTabtcs.Rows(0)("tb_codpcca").ToString.Trim.ToUpper <> dttDitta.Rows(0)("tb_azcodpcca").ToString.ToUpper Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127983072465625000, _
"La causale selezionata |" + nCausale.ToString + "| è associata ad un piano dei conti diverso da quello utilizzato dalla ditta in uso!")))
                    Return False
                End If
            End If


            Return True

        Catch x
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(x, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(x, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Prepares the object for reuse. It empties the shared DataSet, clears both flags and resets
    ''' the two temporary-table instances.
    ''' </summary>
    Public Overridable Function ResetVars() As Boolean
        Dim x As Exception

        Try

            If Not dsShared Is Nothing Then

                dsShared.Tables.Clear()

            End If

            bHasChanges = False
            bInOnAddNewRow = False
            oCldPria.ResetTblInstId("TTPROESEC", False, lIITtproesebappo)
            oCldPria.ResetTblInstId("TTTASKS", False, lIItttasks)

            Return True

        Catch x
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(x, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(x, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks the competence year against the company row. Example with tb_escomp 2023: if
    ''' tb_azdoppes is not "S", 2022 is rejected. If tb_azdoppes is "S" and tb_escompp is 2022, then
    ''' 2022 passes and 2021 is rejected.
    ''' </summary>
    Public Overridable Function TestEscomp_Esercizio(ByVal nEscomp As Integer) As Boolean
        Dim x As Exception

        Try

            ' In dual-year mode this check is skipped, and the prior-year check below applies
            ' instead.
            If nEscomp < NTSCInt(dttDitta.Rows(0)("tb_escomp")) And _
            dttDitta.Rows(0)("tb_azdoppes").ToString <> "S" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129017136929732000, _
"E' possibile inserire registrazioni solo con esercizio di competenza uguale " + _
 "o superiore a quello corrente in quanto in anagrafica ditta lo status " + _
 "non è impostato su 'doppio esercizio'.")))
                Return False
            End If

            ' The prior-year limit only applies when tb_escomp is nonzero.
            If dttDitta.Rows(0)("tb_azdoppes").ToString = "S" And _
                NTSCInt(dttDitta.Rows(0)("tb_escomp")) <> 0 Then
                ' cioè siamo in 2 esercizio ed è gia' nPreced stato caricato
                If nEscomp < NTSCInt(dttDitta.Rows(0)("tb_escompp")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129017139857075750, _
"E' possibile inserire registrazioni solo con esercizio di competenza uguale o superiore " + _
 "a quello corrente o, se in doppio esercizio, uguale a quello precedente!")))
                    Return False
                End If
            End If

            ' A year later than the current one passes only if the AccettaEsercizioSuperiore
            ' setting converts to True; its default is "0", which converts to False.
            If nEscomp > NTSCInt(dttDitta.Rows(0)("tb_escomp")) Then

                If CType(oCldPria.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "AccettaEsercizioSuperiore", "0", " ", "0"), Boolean) = True Then
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972723219062500, _
"Possono essere inserite/modificate/cancellate solo registrazioni " + _
"relative all'esercizio CORRENTE  (o PRECEDENTE se l'azienda è in regime di 'doppio esercizio')")))
                    Return False
                End If

            End If

            Return True

        Catch x
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(x, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(x, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks a registration date against dttTabesco Rows(0) in a fixed order: cost accounting
    ''' disabled, then before the year start, then more than six months after the year end, then a
    ''' confirmation prompt for a date between the year end and that limit. Example with a year end
    ''' of 31/12/2023: DateAdd gives 30/06/2024, so 15/03/2024 triggers the prompt and 15/08/2024 is
    ''' rejected.
    ''' </summary>
    Public Overridable Function TestEscomp_Datreg(ByVal strDatreg As String) As Boolean
        Dim x As Exception
        Dim msgId As String = ""
        Dim e As NTSEventArgs

        Try

            ' Only an exact "N" blocks; any other value continues.
            If NTSCStr(dttTabesco.Rows(0)("tb_gestcadp")) = "N" Then

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129219299971230469, _
"In anagrafica ditta, per l'esercizio contabile selezionato, è stato impostato che la 'Contabilità Analitica duplice contabile' non deve essere gestita.")))
                Return False
            End If

            If NTSCDate(strDatreg) < NTSCDate(dttTabesco.Rows(0)("tb_dtineser")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972735662500000, _
"La data di registrazione non può essere inferiore alla data di inizio esercizio di competenza " + _
"(|" + IntSetDate(dttTabesco.Rows(0)("tb_dtineser").ToString) + "|)")))
                Return False
            End If

            If NTSCDate(strDatreg) > DateAdd("m", 6, NTSCDate(dttTabesco.Rows(0)("tb_dtfieser"))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972736322500000, _
"La data di registrazione non può essere oltre 6 mesi dalla data di fine esercizio di competenza " + _
"(|" + IntSetDate(dttTabesco.Rows(0)("tb_dtfieser").ToString) + "|)")))
                Return False
            End If

            ' Reached only by dates no later than six months after the year end, so the user can
            ' still accept them.
            If NTSCDate(strDatreg) > NTSCDate(dttTabesco.Rows(0)("tb_dtfieser")) Then
                e = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127972737498906250, _
 "Data non compresa nell'esercizio. Confermi ugualmente ? "))
                ThrowRemoteEvent(e)
                ' Only an answer of "NO" rejects the date; any other RetValue accepts it.
                If e.RetValue = "NO" Then
                    Return False
                End If
            End If

            Return True

        Catch x
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(x, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(x, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs both checks only for a new registration; for an existing one it returns True without
    ''' checking anything.
    ''' </summary>
    Public Overridable Function TestEscomp(ByVal strDatreg As String, ByVal bNewReg As Boolean) As Boolean
        Dim x As Exception
        Dim nEscomp As Integer

        Try
            If bNewReg = True Then
                ' The competence year is taken from the fiscal-year row, not from the caller.
                nEscomp = NTSCInt(dttTabesco.Rows(0)("tb_codesco"))
                If TestEscomp_Esercizio(nEscomp) = False Then
                    Return False
                End If
            End If

            ' The date check runs only after the year check has passed.
            If bNewReg = True Then
                If TestEscomp_Datreg(strDatreg) = False Then
                    Return False
                End If
            End If

            Return True

        Catch x
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(x, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(x, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

End Class
