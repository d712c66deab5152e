''' <summary>
''' Business logic for entering one month of daily receipts (corrispettivi) and posting them as
''' accounting (PRINOT) and VAT (MOVIVA) movements through the oCldCorr data layer. LeggiDatiDitta
''' loads the company, and ValidaEsComp and TestEscomp check the fiscal year and the journal print
''' state. Nuovo then builds the shared dataset (DAYS, CASSA, RICAV and the working copies CASSAGG
''' and RICAVGG), fills DAYS through CaricaMese and attaches the column handlers. The
''' edXxx_Validated methods store the causale, the four VAT codes and the cash and revenue accounts
''' in fields that drive both the grid handlers and Salva. Edits in DAYS recompute VAT and totals
''' through reflection-dispatched handlers and CalcolaTotaleRiga, and Salva checks every day in
''' TestPreSalva before writing one registration per non-empty day.
''' </summary>
Public Class CLECGCORR
    Inherits CLE__BASN

    'Dichiarazione delle Proprieta
    Private Moduli_P As Integer = 1 'Prima nuova versione di Programma IVA.
    Private ModuliExt_P As Integer = 1024 'Vedi file SDK "Appendice : Moduli Aree Applicative.doc"
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Typed reference to the data layer, assigned from ocldBase in Init; it is Nothing until Init
    ''' has run, and every lookup, calculation and save in this class goes through it.
    ''' </summary>
    Public oCldCorr As CLDCGCORR 'Riferimento al Database Layer

    ''' <summary>
    ''' Filled by LeggiDatiDitta. Most methods read Rows(0) of this table (fiscal years, double-year
    ''' flag, last printed journal date and number), so LeggiDatiDitta must have succeeded before
    ''' any other call.
    ''' </summary>
    Public dttAnaz As New DataTable             'Tabella TABANAZ aperta su ditta corrente
    ''' <summary>
    ''' Reloaded by TestEscomp with the TABESCO row of the year being checked; its tb_dtineser and
    ''' tb_dtfieser dates bound the registration date of a new entry.
    ''' </summary>
    Public dttTabesco As New DataTable          'Tabella TABESCO
    ''' <summary>
    ''' Replaced by edCausale_Validated only after a causale passes every check. Salva copies
    ''' tb_codcauc and tb_descauc from its row 0 into every PRINOT and MOVIVA row, so a causale must
    ''' be accepted before saving.
    ''' </summary>
    Public dttTabcauc As New DataTable          'Tabella TABCAUC
    ''' <summary>
    ''' One table per VAT slot 1 to 4, each replaced by edIva_Validated. Salva reads code, rate and
    ''' tb_tipacq from row 0 of the table for every slot whose net amount is non-zero on a day.
    ''' </summary>
    Public dttTabciva1 As New DataTable         'Tabella TABCIVA
    Public dttTabciva2 As New DataTable         'Tabella TABCIVA
    Public dttTabciva3 As New DataTable         'Tabella TABCIVA
    Public dttTabciva4 As New DataTable         'Tabella TABCIVA
    Public bNew As Boolean = False              'True se si è entrati in modo di Inserimento
    ''' <summary>
    ''' Also set to True for the whole of Salva and reset in its Finally. While it is True the field
    ''' validators and RecordSalvaCassa/RecordSalvaRicavi return True without checking anything.
    ''' </summary>
    Public bInApri As Boolean = False           'True se si è in fase di Apertura della maschera
    ''' <summary>
    ''' Set by Nuovo to the month-end date of the registration. Testconto and CheckExpireDate
    ''' compare dates with it, and Salva takes the month and year of each posting day from it.
    ''' </summary>
    Public strDatreg As String = ""             'Data registrazione valida
    ''' <summary>
    ''' Nuovo first passes a placeholder to TestEscomp and then stores the number returned by
    ''' LegAggRegcDitt. Salva does not use this field: it requests a fresh number for each posted
    ''' day.
    ''' </summary>
    Public lNumreg As Integer = 0              'Numero registrazione caricata in maschera
    Public strPnint As String = "N"             'Alimentazione tabella PNINT di Contabilità (S/N)
    Public strTipoChiusure As String = ""       'Tipo chiusure (S/N) --> modo attestazione
    ''' <summary>
    ''' Written by ValidaEsComp, TestEscomp and Nuovo; Salva copies it into pn_escomp and mi_escomp
    ''' of every row it builds.
    ''' </summary>
    Public nEscompCorr As Integer = 0          'Esercizio competenza attualmente esaminato
    ''' <summary>
    ''' TestEscomp compares this value, ignoring case, with the answer to the INPUTPWD event before
    ''' allowing an entry on or before the last printed journal position.
    ''' </summary>
    Public strPassw As String = "nts"           'Parola d'ordine
    ''' <summary>
    ''' Points to the very DataSet that Nuovo received ByRef, so the caller and this class work on
    ''' the same tables. Nuovo and Ripristina clear its tables, and edCassaControp_Validated tests
    ''' for Nothing or an empty table list before using it.
    ''' </summary>
    Public dsShared As DataSet = Nothing        'Dataset condiviso fra Days, Cassa, Ricav. Unico riferimento valido!!!
    Public bControllaNumdoc As Boolean = False  'Se True controlla se il Codiva del documento è obbligatorio
    ''' <summary>
    ''' Set by edCausale_Validated from the causale's VAT fields; a result of 0 rejects the causale.
    ''' Salva posts every VAT row and MOVIVA row on this account.
    ''' </summary>
    Public lCurContiva As Integer = 0          'Conto del codice IVA attualmente gestito (parametro OUTPUT della TrovaContoDaContrEConto)
    Public strCodpcon As String = ""            'Piano dei conti associato alla ditta
    ''' <summary>
    ''' Copied from the bScorp argument of Nuovo. It decides, in the AfterColUpdateDays_xx_impN
    ''' handlers, whether the typed amount is gross and must be split into net and VAT, or net with
    ''' VAT added on top.
    ''' </summary>
    Public bScorporo As Boolean = False         'Se True Scorpora
    ''' <summary>
    ''' VAT code of each slot, set by edIva_Validated and passed to Scorporo or CalcolaIva when the
    ''' matching xx_impN column of DAYS changes.
    ''' </summary>
    Public nIva1 As Integer = 0                'Conto IVA Giorno 1
    Public nIva2 As Integer = 0                'Conto IVA Giorno 2
    Public nIva3 As Integer = 0                'Conto IVA Giorno 3
    Public nIva4 As Integer = 0                'Conto IVA Giorno 4
    ''' <summary>
    ''' Accounts set through edCassaControp_Validated (nConto 4 for revenue, 1 to 3 for cash).
    ''' CalcolaTotaleRiga uses lContoCas1 and lContoRic to find the working rows that receive the
    ''' day total and the net total.
    ''' </summary>
    Public lContoRic As Integer = 0           'Conto Ricavo
    Public lContoCas1 As Integer = 0          'Conto Cassa 1
    Public lContoCas2 As Integer = 0          'Conto Cassa 2
    Public lContoCas3 As Integer = 0          'Conto Cassa 3
    ''' <summary>
    ''' Markers of the form COLUMN; written by the Before handlers when the proposed value equals
    ''' the current one, so that the matching After handler skips the GRIAGG event and the
    ''' per-column logic for that column.
    ''' </summary>
    Public strPrevCelValueDays As String = ""
    Public strPrevCelValueCassa As String = ""
    Public strPrevCelValueRicav As String = ""
    ''' <summary>
    ''' Guard set by the AfterColUpdateDays_xx_* methods while they write back into the same DAYS
    ''' row and recompute the total. BeforeColUpdateDays and AfterColUpdateDays return at once while
    ''' it is True, which keeps those writes from re-entering the handlers.
    ''' </summary>
    Public bInValidazDttDays As Boolean = False

    'Dichiarazione di Property
    'Utilizzate da BaseApp per verificare che tutti i programmi aderiscano ai Moduli.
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

    ''' <summary>
    ''' Switches the data-layer name from the generic BD__BASE to BDCGCORR before MyBase.Init is
    ''' called, then takes ocldBase as oCldCorr and initialises it with oApp. The code itself always
    ''' returns True; failures inside surface as exceptions.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        'Personalizza il nome dell'oggetto BehaviorProxy (Es.: BEANACLI.CLEANACLI) a Seconda del Database
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCGCORR"
        End If
        ' strNomeDal has already been adjusted here, so the base initialisation runs with the
        ' module-specific name; ocldBase is read only after this call.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' Late-bound assignment from the base field; from here on the class reaches the data layer
        ' only through oCldCorr.
        oCldCorr = ocldBase 'Variabile tipizzata (in automatico) con nome del package dichiarato in strNomeDal
        oCldCorr.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Loads the company record (TABANAZ) into dttAnaz and the accounting settings (ANADITAC),
    ''' rejecting companies flagged as professionals. It fills strDittaCorrente, strTipoChiusure and
    ''' strCodpcon, which TestEscomp and edCausale_Validated read later. If a lookup returns no row,
    ''' the Rows(0) access raises and the error goes through the catch block, returning False when
    ''' the error is reported as an event.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean

        Dim dttWrk As New DataTable

        Try
            'Apertura tabella TABANAZ per la ditta in uso
            oCldCorr.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnaz)
            ' Assigned before the professional check, so strDittaCorrente already holds the new
            ' company even when the method then returns False.
            strDittaCorrente = strDitta

            ' A tb_azprofes value of S marks a professional company; the method stops with a
            ' message and returns False.
            If dttAnaz.Rows(0)("tb_azprofes").ToString = "S" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128244737151120574, "Impossibile operare con ditta professionista!")))
                LeggiDatiDitta = False
                Exit Function
            End If

            'Apertura Tabella ANADITAC per la ditta in uso
            oCldCorr.ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttWrk)
            ' ac_flgiobol becomes strTipoChiusure. When it is S, TestEscomp always compares
            ' against tb_dtullg/tb_rgullg; otherwise entries outside the current year are compared
            ' against tb_dtullgp/tb_rgullgp.
            strTipoChiusure = dttWrk.Rows(0)("ac_flgiobol").ToString
            ' edCausale_Validated later compares a causale's tb_codpcon with this value, ignoring
            ' case.
            strCodpcon = dttAnaz.Rows(0)("tb_azcodpcon").ToString ' viene aperta alla init, la sua lettura alla scelta della ditta

            ' Only the local ANADITAC table is emptied; dttAnaz stays loaded for the rest of the
            ' session.
            dttWrk.Clear()

            LeggiDatiDitta = True

        Catch Err As Exception
            ' Error path shared by the methods of this class: GestErrorCallThrow decides between
            ' rethrowing as NTSException and raising the message to the UI as an event, in which
            ' case a function returns its default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
                LeggiDatiDitta = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks the fiscal year typed by the user. It may not be below the previous year, or the
    ''' current year when no previous one is recorded, and a positive value must exist in TABESCO,
    ''' whose description comes back in strDesEscomp. On success nEscompCorr is updated. Example:
    ''' tb_escompp 0 and tb_escomp 5 set the lower bound to 5, so 4 is rejected and 6 passes only if
    ''' TABESCO has it.
    ''' </summary>
    Public Overridable Function ValidaEsComp(ByVal nEscomp As Integer, ByRef strDesEscomp As String) As Boolean

        Dim lEscomp As Integer = 0

        Try

            'Controllo sull'esercizio competenza inserito
            lEscomp = NTSCInt(dttAnaz.Rows(0)("tb_escompp"))    'Esercizio precedente
            ' A previous year of 0 means none is recorded, so the current year becomes the lower
            ' bound.
            If lEscomp = 0 Then
                lEscomp = NTSCInt(dttAnaz.Rows(0)("tb_escomp"))
            End If
            If nEscomp < lEscomp Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972718860156250, "L'esercizio contabile |" & nEscomp.ToString & "| non può essere minore dell'esercizio |" & lEscomp & "|")))
                ValidaEsComp = False : Exit Function
            Else

                ' A year of 0 reaches this point only when the lower bound is 0 or less, and then
                ' skips the TABESCO lookup and is accepted.
                If (nEscomp > 0) Then
                    If Not oCldCorr.ValCodiceDb(nEscomp.ToString, strDittaCorrente, "TABESCO", "N", strDesEscomp) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972619762343750, "Esercizio contabile |" & nEscomp.ToString & "| inesistente")))
                        ValidaEsComp = False : Exit Function
                    End If
                End If

            End If

            nEscompCorr = nEscomp
            ValidaEsComp = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validates a registration against the company's year settings and the journal print state,
    ''' asking the UI for a yes/no confirmation or a password through events when needed. strDatreg
    ''' and lNumreg are ByVal parameters that shadow the fields of the same name, so changes made
    ''' here stay local. On success nEscompCorr is set and dttTabesco keeps the TABESCO row of
    ''' nEscomp.
    ''' </summary>
    Public Overridable Function TestEscomp(ByVal nEscomp As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bNewReg As Boolean) As Boolean

        Dim eR As NTSEventArgs
        Dim strConfirm As String = ""

        Try
            'Esercizio contabile inserito
            Select Case dttAnaz.Rows(0)("tb_azdoppes").ToString
                Case "N", "C" 'Una sola scrittura
                    If nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972723219062500, "Possono essere inserite solo registrazioni relative all'esercizio CORRENTE")))
                        TestEscomp = False : Exit Function
                    End If
                Case "S"
                    If nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) And _
                       nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escompp")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972724981875000, "Possono essere inserite solo registrazioni relative all'esercizio CORRENTE o PRECEDENTE ")))
                        TestEscomp = False : Exit Function
                    End If
            End Select

            ' Loads the year's start and end dates; if no row comes back, the Rows(0) reads in the
            ' new-registration branch raise and the catch reports it.
            oCldCorr.ValCodiceDb(nEscomp.ToString, strDittaCorrente, "TABESCO", "N", "", dttTabesco)

            If bNewReg = True Then
                ' Placeholder for a registration that has no number yet. In the journal checks
                ' below, an entry on the last printed date then needs a password only if the
                ' stored last printed number is at least this large.
                lNumreg = 999999999

                'Controlli Data Registrazione
                'Controllo 1: Data non antecendente la data di inizio
                If CDate(strDatreg) < NTSCDate(dttTabesco.Rows(0)("tb_dtineser")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972735662500000, "La data di registrazione non può essere inferiore alla data di inizio esercizio di competenza (|" & _
                                                                                                        IntSetDate(dttTabesco.Rows(0)("tb_dtineser").ToString) & "|)")))
                    dttTabesco.Clear()
                    TestEscomp = False : Exit Function
                End If
                'Controllo 2: Data non successiva a + 6 mesi rispetto alla fine dell'esercizio
                If CDate(strDatreg) > DateAdd("m", 6, NTSCDate(dttTabesco.Rows(0)("tb_dtfieser"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972736322500000, "La data di registrazione non può essere oltre 6 mesi dalla data di fine esercizio di competenza (|" & _
                                                                                                        IntSetDate(dttTabesco.Rows(0)("tb_dtfieser").ToString) & "|)")))
                    dttTabesco.Clear()
                    TestEscomp = False : Exit Function
                End If
                'Controllo 3: Data compresa nell'esercizio
                If CDate(strDatreg) > NTSCDate(dttTabesco.Rows(0)("tb_dtfieser")) Then
                    dttTabesco.Clear()
                    eR = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127972737498906250, "Data non compresa nell'esercizio. Confermi ugualmente ? "))
                    ThrowRemoteEvent(eR)
                    If eR.RetValue = "NO" Then
                        TestEscomp = False : Exit Function
                    End If
                End If

                ' The prompt text depends on whether a new registration is being inserted or an
                ' existing one modified; both lead to the same password check.
                strConfirm = oApp.Tr(Me, 127972740411562500, "Libro giornale stampato fino a data successiva a quella indicata per la nuova registrazione. Digitare Password per forzare l'inserimento:")
            Else
                strConfirm = oApp.Tr(Me, 127972740520468750, "Registrazione già stampata su libro giornale. Digitare Password per forzare modifica:")
            End If

            ' The print-state checks below run only when strPnint is N; with any other value no
            ' password is ever requested.
            If strPnint = "N" Then 'Se Aggiorna la Contabilita 

                ' Chooses which last-printed date/number pair to compare: the
                ' tb_dtullgp/tb_rgullgp pair when strTipoChiusure is not S and the year is not the
                ' current one, otherwise tb_dtullg/tb_rgullg.
                If strTipoChiusure <> "S" And nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then 'Cattiva gestione degli sbilanci

                    ' A password is required when the registration falls on or before what has
                    ' already been printed: an earlier date, or the same date with a number not
                    ' above the last printed one. Example: last printed number 50 on date D; an
                    ' entry on D with number 40 prompts, one with number 51 does not.
                    If NTSCDate(strDatreg) < NTSCDate(dttAnaz.Rows(0)("tb_dtullgp")) Or _
                       (NTSCDate(strDatreg) = NTSCDate(dttAnaz.Rows(0)("tb_dtullgp")) And lNumreg <= NTSCInt(dttAnaz.Rows(0)("tb_rgullgp"))) Then
                        eR = New NTSEventArgs("INPUTPWD", strConfirm)
                        ThrowRemoteEvent(eR)
                        ' The typed answer is compared ignoring case; on mismatch the user gets a
                        ' message and the method returns False.
                        If strPassw.ToUpper <> eR.RetValue.ToUpper Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129544350889970703, "Password non corretta : inserimento non consentito")))
                            TestEscomp = False : Exit Function
                        End If

                    End If

                Else                'Buona Gestione degli Sbilanci

                    ' Same rule as the branch above, measured against tb_dtullg and tb_rgullg.
                    If NTSCDate(strDatreg) < NTSCDate(dttAnaz.Rows(0)("tb_dtullg")) Or _
                       (NTSCDate(strDatreg) = NTSCDate(dttAnaz.Rows(0)("tb_dtullg")) And lNumreg <= NTSCInt(dttAnaz.Rows(0)("tb_rgullg"))) Then

                        eR = New NTSEventArgs("INPUTPWD", strConfirm)
                        ThrowRemoteEvent(eR)
                        If strPassw.ToUpper <> eR.RetValue.ToUpper Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128097825489733662, "Password non corretta : inserimento non consentito")))
                            TestEscomp = False : Exit Function
                        End If

                    End If

                End If

            End If

            nEscompCorr = nEscomp

            TestEscomp = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Appends one DAYS row per day from 1 up to the day of strDatreg, with the day number, the
    ''' translated weekday name and zeroed amounts. Because the row count comes from strDatreg's own
    ''' day, a full month needs the last day of the month, which Nuovo enforces before calling it on
    ''' a freshly created DAYS table.
    ''' </summary>
    Public Overridable Function CaricaMese(ByVal strDatreg As String, ByRef dttDays As DataTable) As Boolean
        Dim dtrTmp As DataRow

        Dim lUltimoGG As Integer = 0
        Dim lIniGG As Integer = 0

        Try

            'Calcola l'ultimo giorno del mese
            lIniGG = NTSCDate(strDatreg).Day
            ' Both counters start from the day of strDatreg; lUltimoGG bounds the loop and lIniGG
            ' counts down to date each row.
            lUltimoGG = NTSCDate(strDatreg).Day

            'Carica Tabella Temporanea con tutti i giorni del mese
            For i As Integer = 1 To lUltimoGG

                'Aggiunge 1 riga per ogni giorno del mese
                dttDays.Rows.Add(dttDays.NewRow)
                'Decrementa la var. d'appoggio per riportarla all'1 del mese
                lIniGG -= 1
                dtrTmp = dttDays.Rows(dttDays.Rows.Count - 1)
                dtrTmp("xx_gg") = i
                ' lIniGG is decremented before use, so row i is dated strDatreg minus (last day −
                ' i) days. Example: strDatreg on day 30 of a month; at i = 1 lIniGG is 29 and the
                ' date is day 1, at i = 30 it is 0 and the date is strDatreg itself. DayOfWeek
                ' gives 0 for Sunday through 6 for Saturday.
                Select Case NTSCInt(DateAdd(DateInterval.Day, lIniGG * -1, NTSCDate(strDatreg)).DayOfWeek)
                    Case 1
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250812363281, "Lunedì")
                    Case 2
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250827031250, "Martedì")
                    Case 3
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250840625000, "Mercoledì")
                    Case 4
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250853808594, "giovedì")
                    Case 5
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250866796875, "Venerdì")
                    Case 6
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250883896484, "Sabato")
                    Case 0
                        dtrTmp("xx_descr") = oApp.Tr(Me, 129029250897167969, "Domenica")
                End Select
                ' Amounts start at 0 so the totals and the per-day checks add plain numbers.
                dtrTmp("xx_totale") = 0
                dtrTmp("xx_imp1") = 0
                dtrTmp("xx_iva1") = 0
                dtrTmp("xx_imp2") = 0
                dtrTmp("xx_iva2") = 0
                dtrTmp("xx_imp3") = 0
                dtrTmp("xx_iva3") = 0
                dtrTmp("xx_imp4") = 0
                dtrTmp("xx_iva4") = 0
                dtrTmp = Nothing

            Next

            ' Marks the generated rows as Unchanged; RecordRipristinaDays relies on this as the
            ' state that RejectChanges goes back to.
            dttDays.AcceptChanges()

            CaricaMese = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sums the whole month in DAYS (grand total, net amounts of the four slots, VAT of the four
    ''' slots) and sends them to the UI as the TOTALI___: event, with the three values joined by |.
    ''' Example: one day with imp1 100 and iva1 22 and another with imp2 50 and iva2 5 yield
    ''' 177|150|27.
    ''' </summary>
    Public Overridable Function CalcolaTotali() As Boolean

        Dim dTotale As Decimal = 0
        Dim dImp As Decimal = 0
        Dim dIva As Decimal = 0
        Dim dtrTmp As DataRow

        Try

            For i As Integer = 0 To dsShared.Tables("DAYS").Rows.Count - 1

                dtrTmp = dsShared.Tables("DAYS").Rows(i)

                dTotale += NTSCDec(dtrTmp("xx_totale"))
                dImp += NTSCDec(dtrTmp("xx_imp1")) + NTSCDec(dtrTmp("xx_imp2")) + NTSCDec(dtrTmp("xx_imp3")) + NTSCDec(dtrTmp("xx_imp4"))
                dIva += NTSCDec(dtrTmp("xx_iva1")) + NTSCDec(dtrTmp("xx_iva2")) + NTSCDec(dtrTmp("xx_iva3")) + NTSCDec(dtrTmp("xx_iva4"))

                dtrTmp = Nothing

            Next

            ThrowRemoteEvent(New NTSEventArgs("TOTALI___:", dTotale.ToString & "|" & dImp.ToString & "|" & dIva.ToString))

            CalcolaTotali = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Recomputes xx_totale of a DAYS row as the four net amounts plus the four VAT amounts,
    ''' mirrors that total into the CASSAGG row of account lContoCas1 and the net sum into the
    ''' RICAVGG row of lContoRic, then resends the month totals. Example: imp1 100, iva1 22, imp2
    ''' 50, iva2 5 give xx_totale 177, a cash amount of 177 and a revenue amount of 150. Its callers
    ''' set bInValidazDttDays, so the write to xx_totale does not re-enter the DAYS handlers.
    ''' </summary>
    Public Overridable Sub CalcolaTotaleRiga(ByVal dtrIn As DataRow)
        Dim dtr() As DataRow = Nothing

        Try

            dtrIn("xx_totale") = NTSCDec(dtrIn("xx_imp1")) + _
                                NTSCDec(dtrIn("xx_iva1")) + _
                                NTSCDec(dtrIn("xx_imp2")) + _
                                NTSCDec(dtrIn("xx_iva2")) + _
                                NTSCDec(dtrIn("xx_imp3")) + _
                                NTSCDec(dtrIn("xx_iva3")) + _
                                NTSCDec(dtrIn("xx_imp4")) + _
                                NTSCDec(dtrIn("xx_iva4"))

            'CASSA : Riporto del totale sulla riga associata al conto di tipo CASSA
            'ATTENZIONE : Se il conto CASSA non appartiene all'elenco dei righi in gestione
            '             dtr non viene valorizzata. Va fatto il controllo (vedi sotto)
            dtr = dsShared.Tables("CASSAGG").Select("xx_cconto = " & lContoCas1.ToString)
            If dtr.Length > 0 Then
                dtr(0)("xx_cimporto") = NTSCDec(dtrIn("xx_totale"))
            End If

            ' Revenue receives only the net amounts, in line with Salva, where the VAT part is
            ' posted on lCurContiva.
            dtr = dsShared.Tables("RICAVGG").Select("xx_rconto = " & lContoRic.ToString)
            If dtr.Length > 0 Then
                dtr(0)("xx_rimporto") = NTSCDec(dtrIn("xx_imp1")) + _
                                        NTSCDec(dtrIn("xx_imp2")) + _
                                        NTSCDec(dtrIn("xx_imp3")) + _
                                        NTSCDec(dtrIn("xx_imp4"))
            End If

            ' Every row recalculation ends by sending the month totals to the UI again.
            CalcolaTotali()

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new month of receipts: checks that strDtreg is a month end, runs TestEscomp as a
    ''' new registration, builds the five tables in dsCorr, publishes dsCorr as dsShared, fills DAYS
    ''' and attaches the column handlers. When a check fails it returns False with the old tables
    ''' already cleared. Because dsCorr is ByRef and becomes dsShared itself, what the caller holds
    ''' and what this class edits are the same tables.
    ''' </summary>
    Public Overridable Function Nuovo(ByVal strDtreg As String, ByVal nEscom As Integer, ByVal bScorp As Boolean, ByRef dsCorr As DataSet) As Boolean

        Dim dttWrk As New DataTable

        Try

            ' Clears the previous session's tables first; when the caller passes back the dataset
            ' of an earlier Nuovo, this is the same object as dsCorr.
            If Not dsShared Is Nothing Then
                dsShared.Tables.Clear()
            End If

            'Test Data Registrazione
            If NTSCDate(strDtreg) <> NTSCDate(FineMese(strDtreg)) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262176708272733, "La data di registrazione deve essere l'ultimo giorno del mese")))
                Nuovo = False : Exit Function
            End If

            nEscompCorr = nEscom
            strDatreg = strDtreg
            ' Placeholder number passed to TestEscomp for a registration that has none yet; it is
            ' replaced right after by LegAggRegcDitt.
            lNumreg = 999999999
            If Not TestEscomp(nEscom, strDatreg, lNumreg, True) Then Nuovo = False : Exit Function

            ' Number supplied by the data layer for the company and date; Salva requests its own
            ' number per day with the same call.
            lNumreg = oCldCorr.LegAggRegcDitt(strDittaCorrente, strDatreg)
            bScorporo = bScorp

            dsCorr.Tables.Clear()

            '--->
            'DAYS
            dsCorr.Tables.Add("DAYS")
            ' DAYS: one row per day with four net/VAT pairs, slot N tied to VAT code nIvaN, plus
            ' their total in xx_totale.
            dsCorr.Tables("DAYS").Columns.Add("xx_gg", GetType(Integer))
            dsCorr.Tables("DAYS").Columns.Add("xx_descr", GetType(String))
            dsCorr.Tables("DAYS").Columns.Add("xx_totale", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_imp1", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_iva1", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_imp2", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_iva2", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_imp3", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_iva3", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_imp4", GetType(Decimal))
            dsCorr.Tables("DAYS").Columns.Add("xx_iva4", GetType(Decimal))

            dsCorr.Tables("DAYS").Columns("xx_gg").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_totale").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_imp1").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_iva1").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_imp2").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_iva2").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_imp3").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_iva3").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_imp4").DefaultValue = 0
            dsCorr.Tables("DAYS").Columns("xx_iva4").DefaultValue = 0

            '--->
            'CASSA
            dsCorr.Tables.Add("CASSA")
            ' CASSA holds the committed cash rows of every day (day, row, account, description,
            ' amount); rows reach it from CASSAGG in TestPreSalva and directly from
            ' edCassaControp_Validated.
            dsCorr.Tables("CASSA").Columns.Add("xx_cgg", GetType(Integer))
            dsCorr.Tables("CASSA").Columns.Add("xx_criga", GetType(Integer))
            dsCorr.Tables("CASSA").Columns.Add("xx_cconto", GetType(Integer))
            dsCorr.Tables("CASSA").Columns.Add("xx_cdescr", GetType(String))
            dsCorr.Tables("CASSA").Columns.Add("xx_cimporto", GetType(Decimal))

            ' A default xx_cgg of 0 is what BeforeColUpdateCassa uses to recognise a row that
            ' still needs its day from OnAddNewCassa; the same holds for xx_rgg in RICAV.
            dsCorr.Tables("CASSA").Columns("xx_cgg").DefaultValue = 0
            dsCorr.Tables("CASSA").Columns("xx_criga").DefaultValue = 0
            dsCorr.Tables("CASSA").Columns("xx_cconto").DefaultValue = 0
            dsCorr.Tables("CASSA").Columns("xx_cimporto").DefaultValue = 0

            '--->
            'RICAV
            dsCorr.Tables.Add("RICAV")
            ' RICAV mirrors CASSA for revenue rows, with the r-prefixed columns.
            dsCorr.Tables("RICAV").Columns.Add("xx_rgg", GetType(Integer))
            dsCorr.Tables("RICAV").Columns.Add("xx_rriga", GetType(Integer))
            dsCorr.Tables("RICAV").Columns.Add("xx_rconto", GetType(Integer))
            dsCorr.Tables("RICAV").Columns.Add("xx_rdescr", GetType(String))
            dsCorr.Tables("RICAV").Columns.Add("xx_rimporto", GetType(Decimal))

            dsCorr.Tables("RICAV").Columns("xx_rgg").DefaultValue = 0
            dsCorr.Tables("RICAV").Columns("xx_rriga").DefaultValue = 0
            dsCorr.Tables("RICAV").Columns("xx_rconto").DefaultValue = 0
            dsCorr.Tables("RICAV").Columns("xx_rimporto").DefaultValue = 0

            ' Only the schemas exist so far, so AcceptChanges leaves no pending rows.
            dsCorr.AcceptChanges()

            '--->
            'CLONAZIONE TABELLE CASSA E RICAV PER IL CASHING E L'UTILIZZO SUCCESSIVO

            dttWrk = dsCorr.Tables("CASSA").Clone
            dttWrk.TableName = "CASSAGG"

            dsCorr.Tables.Add(dttWrk)

            dttWrk = dsCorr.Tables("RICAV").Clone
            dttWrk.TableName = "RICAVGG"

            dsCorr.Tables.Add(dttWrk)

            dsCorr.AcceptChanges()

            ' From here on every method works on dsShared, the same instance as the caller's
            ' dsCorr.
            dsShared = dsCorr

            'Stacca gli eventi row durante il caricamento tabella Giorni
            RemoveHandler dsShared.Tables("DAYS").ColumnChanging, AddressOf Me.BeforeColUpdateDays
            RemoveHandler dsShared.Tables("DAYS").ColumnChanged, AddressOf Me.AfterColUpdateDays
            RemoveHandler dsShared.Tables("CASSAGG").ColumnChanging, AddressOf Me.BeforeColUpdateCassa
            RemoveHandler dsShared.Tables("CASSAGG").ColumnChanged, AddressOf Me.AfterColUpdateCassa
            RemoveHandler dsShared.Tables("RICAVGG").ColumnChanging, AddressOf Me.BeforeColUpdateRicav
            RemoveHandler dsShared.Tables("RICAVGG").ColumnChanged, AddressOf Me.AfterColUpdateRicav


            'Carica la tabella temporanea con tutti i giorni del mese
            If Not CaricaMese(strDatreg, dsCorr.Tables("DAYS")) Then Nuovo = False : Exit Function

            'Ri-aggancia gli eventi Row dopo il caricamento tabella Giorni
            AddHandler dsShared.Tables("DAYS").ColumnChanging, AddressOf Me.BeforeColUpdateDays
            AddHandler dsShared.Tables("DAYS").ColumnChanged, AddressOf Me.AfterColUpdateDays
            AddHandler dsShared.Tables("CASSAGG").ColumnChanging, AddressOf Me.BeforeColUpdateCassa
            AddHandler dsShared.Tables("CASSAGG").ColumnChanged, AddressOf Me.AfterColUpdateCassa
            AddHandler dsShared.Tables("RICAVGG").ColumnChanging, AddressOf Me.BeforeColUpdateRicav
            AddHandler dsShared.Tables("RICAVGG").ColumnChanged, AddressOf Me.AfterColUpdateRicav

            'Riporta lo stato su NEW: si sta caricando una nuova registrazione
            bNew = True

            ' Reached only after TestEscomp, the table build and CaricaMese have all succeeded.
            Nuovo = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the object to its empty state: drops the shared tables, forgets the registration
    ''' date, number and year, the causale, the VAT tables and codes and the accounts, and sets bNew
    ''' to False. dttAnaz and the company settings are kept, so Nuovo can follow without calling
    ''' LeggiDatiDitta again.
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean

        Try
            If Not dsShared Is Nothing Then
                dsShared.Tables.Clear()
            End If

            ' bInApri is reset here and again in Finally, so it ends False even when an error is
            ' reported.
            bInApri = False

            strDatreg = ""
            lNumreg = 0
            nEscompCorr = 0
            ' Clear empties the rows but keeps the table objects, so Salva's Rows(0) reads on them
            ' fail until the matching validator fills them again.
            If Not dttTabcauc Is Nothing Then dttTabcauc.Clear()

            If Not dttTabciva1 Is Nothing Then dttTabciva1.Clear()
            If Not dttTabciva2 Is Nothing Then dttTabciva2.Clear()
            If Not dttTabciva3 Is Nothing Then dttTabciva3.Clear()
            If Not dttTabciva4 Is Nothing Then dttTabciva4.Clear()

            lCurContiva = 0
            nIva1 = 0
            nIva2 = 0
            nIva3 = 0
            nIva4 = 0
            lContoRic = 0
            lContoCas1 = 0
            lContoCas2 = 0
            lContoCas3 = 0

            'Imposta lo stato su OLD: si sta caricando una registrazione salvata in precedenza.
            bNew = False

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInApri = False
        End Try

    End Function

    ''' <summary>
    ''' Final checks before Salva: a non-zero VAT register, a non-zero month total, no VAT without
    ''' net amount, and for each day cash rows adding up to xx_totale and revenue rows adding up to
    ''' the net amounts, all with non-zero accounts; then the activation-key check. Before the
    ''' per-day checks it moves every CASSAGG and RICAVGG row into CASSA and RICAV, so the move has
    ''' already happened when a later check returns False.
    ''' </summary>
    Public Overridable Function TestPreSalva(ByVal nRegiva As Integer) As Boolean

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim dtrTmp() As DataRow = Nothing
        Dim dTotgiorno As Decimal = 0

        Try

            If nRegiva = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127982120810312500, "Il numero del registro IVA deve essere diverso da 0")))
                TestPreSalva = False : Exit Function
            End If

            'Verifica se esiste almeno una registrazione da salvare

            For i = 0 To dsShared.Tables("DAYS").Rows.Count - 1

                ' Sums xx_totale over the month; a result of 0 is reported as nothing to save.
                dTotgiorno += NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_totale"))

            Next

            If dTotgiorno = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262972499246000, "Non c'è nulla da salvare")))
                TestPreSalva = False : Exit Function
            End If

            'GRIGLIA DAYS : Controllo preliminare sugli importi IVA senza imponibili
            For i = 0 To dsShared.Tables("DAYS").Rows.Count - 1

                ' Slots 1 to 4 of every day; the message shows i + 1 as the day because CaricaMese
                ' creates the rows in day order starting at 1.
                For j = 1 To 4
                    If NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_imp" & j.ToString)) = 0 And _
                       NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_iva" & j.ToString)) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129817299957963794, "Attenzione: nel giorno |" & (i + 1).ToString & "| sono stati indicati degli importi IVA senza i relativi imponibili.")))
                        TestPreSalva = False : Exit Function
                    End If
                Next

            Next

            'Ricava le griglie aggiuntive
            dtrTmp = dsShared.Tables("CASSAGG").Select()

            ' ImportRow copies each working row into CASSA with its values, then Delete drops it
            ' from CASSAGG; deleted rows are no longer returned by Select, so a repeated call does
            ' not copy them a second time.
            For i = 0 To dtrTmp.Length - 1
                dsShared.Tables("CASSA").ImportRow(dtrTmp(i))
                dtrTmp(i).Delete()
            Next

            dtrTmp = dsShared.Tables("RICAVGG").Select()

            For i = 0 To dtrTmp.Length - 1
                dsShared.Tables("RICAV").ImportRow(dtrTmp(i))
                dtrTmp(i).Delete()
            Next


            'CONTROLLI GIORNO --> SOMMA IMPORTI CASSA VS RICAVO
            For i = 0 To dsShared.Tables("DAYS").Rows.Count - 1

                'CASSA
                dtrTmp = dsShared.Tables("CASSA").Select("xx_cgg = " & dsShared.Tables("DAYS").Rows(i)("xx_gg").ToString)
                ' Per-day cash check. Example: a day with xx_totale 177 and cash rows of 100 and
                ' 77 passes; rows of 100 and 70 fail with the day number in the message, and so
                ' does any row whose account is 0.
                dTotgiorno = 0
                For j = 0 To dtrTmp.Length - 1
                    If NTSCInt(dtrTmp(j)("xx_cconto")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262902623104000, "Nella griglia della CASSA sono presenti righe con CONTO = 0. Rimuoverle")))
                        TestPreSalva = False : Exit Function
                    End If
                    dTotgiorno += NTSCDec(dtrTmp(j)("xx_cimporto"))
                Next
                If dTotgiorno <> NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_totale")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129544350836689453, "Nel giorno |" & dsShared.Tables("DAYS").Rows(i)("xx_gg").ToString & "| il totale non corrisponde alla somma degli importi indicati nelle righe di cassa")))
                    TestPreSalva = False : Exit Function
                End If

                'RICAVI
                dtrTmp = dsShared.Tables("RICAV").Select("xx_rgg = " & dsShared.Tables("DAYS").Rows(i)("xx_gg").ToString)
                ' Per-day revenue check against imp1 + imp2 + imp3 + imp4, VAT excluded. Example:
                ' imp1 100 and imp2 50 require revenue rows adding up to 150.
                dTotgiorno = 0
                For j = 0 To dtrTmp.Length - 1
                    If NTSCInt(dtrTmp(j)("xx_rconto")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262902179284000, "Nella griglia dei RICAVI sono presenti righe con CONTO = 0. Rimuoverle")))
                        TestPreSalva = False : Exit Function
                    End If
                    dTotgiorno += NTSCDec(dtrTmp(j)("xx_rimporto"))
                Next
                If (dTotgiorno <> NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_imp1")) + NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_imp2")) + _
                                   NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_imp3")) + NTSCDec(dsShared.Tables("DAYS").Rows(i)("xx_imp4"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262831300062000, "Nel giorno |" & dsShared.Tables("DAYS").Rows(i)("xx_gg").ToString & "| il totale degli imponibili non corrisponde alla somma degli importi indicati nelle righe di ricavo")))
                    TestPreSalva = False : Exit Function
                End If

            Next

            'Verifica sulla data scadenza della chiave di registrazione e gestione demo
            If CheckExpireDate() Then
                ' CheckExpireDate returns True when saving must be blocked, the reverse sense of
                ' the other checks.
                TestPreSalva = False : Exit Function
            End If

            TestPreSalva = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes the month to accounting: for each day with a non-zero total or imp1 it builds PRINOT
    ''' rows (cash in Dare, revenue, then one VAT row per non-zero slot) plus matching MOVIVA rows,
    ''' and passes them to CreaRegistrazione under a fresh number. Example day: imp1 100/iva1 22,
    ''' imp2 50/iva2 5, one cash row 177, one revenue row 150 give PRINOT rows 1 Dare 177, 2 Avere
    ''' 150, 3 Avere 22, 4 Avere 5, balancing at 177, and MOVIVA rows tied to rows 3 and 4.
    ''' CreaRegistrazione is called inside the loop, so a failure on a later day comes after earlier
    ''' days were passed on.
    ''' </summary>
    Public Overridable Function Salva(ByVal nRegiva As Integer, ByVal strDescr As String) As Boolean
        Dim i As Integer = 0
        Dim lReg As Integer = 0
        Dim strDatapp As String = ""
        Dim lIstr As Integer = 0
        Dim lMast As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim dsTmp As New DataSet
        Dim dtrFillerIva As DataRow = Nothing
        Dim dttIst As DataTable
        Dim dttMast As DataTable
        Dim dtrIva() As DataRow = Nothing
        Dim dtrConto() As DataRow = Nothing
        Dim dtrTmp As DataRow = Nothing

        Try

            ' bInApri stays True until Finally, so validators triggered while saving return at
            ' once.
            bInApri = True

            'Effettua controlli preliminari sugli importi che non devono trovarsi senza la riga relativa dell'importo e della aliq.
            If Not TestPreSalva(nRegiva) Then Salva = False : Exit Function

            'Carica le strutture delle tabelle di contabilità
            If Not oCldCorr.GetPrinotStructure(dsTmp) Then Salva = False : Exit Function
            ' dsTmp receives the empty PRINOT and MOVIVA structures; the two tables are reused and
            ' cleared for every day.
            dttMast = dsTmp.Tables("PRINOT")
            dttIst = dsTmp.Tables("MOVIVA")

            ' i is 1-based because it becomes the day of the posting date; rows are read with i -
            ' 1. Only days whose xx_totale or xx_imp1 is non-zero produce a registration.
            For i = 1 To dsShared.Tables("DAYS").Rows.Count

                'Caricamento delle righe PRINOT e MOVIVA
                If NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_totale")) <> 0 Or _
                     NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_imp1")) <> 0 Then

                    ' Builds dd/MM/yyyy from the loop day and the month and year of strDatreg,
                    ' then normalises it through IntSetDate and ToShortDateString. Example: day 5
                    ' of month 3 gives "05/03/" followed by the year. The result feeds every date
                    ' field of the day's rows.
                    strDatapp = i.ToString.PadLeft(2, "0"c) & "/" & NTSCDate(strDatreg).Month.ToString.PadLeft(2, "0"c) & "/" & NTSCDate(strDatreg).Year.ToString
                    strDatapp = NTSCDate(IntSetDate(strDatapp)).ToShortDateString

                    'Estrazione delle righe secondo i giorni
                    dtrConto = dsShared.Tables("CASSA").Select("xx_cgg = " & dsShared.Tables("DAYS").Rows(i - 1).Item("xx_gg").ToString & " AND " & _
                                                                        "xx_cconto <> 0 AND " & _
                                                                        "xx_cimporto <> 0")
                    ' Only rows of this day with both a non-zero account and a non-zero amount are
                    ' posted, for cash and for revenue alike.
                    dtrIva = dsShared.Tables("RICAV").Select("xx_rgg = " & dsShared.Tables("DAYS").Rows(i - 1).Item("xx_gg").ToString & " AND " & _
                                                                     "xx_rconto <> 0 AND " & _
                                                                     "xx_rimporto <> 0")

                    dttMast.Clear()
                    dttIst.Clear()

                    lIstr = 0
                    lMast = 0

                    ' A new registration number for each day; lMast numbers the PRINOT rows and
                    ' lIstr the VAT rows inside it, both restarting from 0.
                    lReg = oCldCorr.LegAggRegcDitt(strDittaCorrente, strDatapp)

                    'INIZIO CREAZIONE RIGHE NORMALE

                    For j = 0 To dtrConto.Length - 1

                        ' Cash rows are always Dare, with pn_importo and pn_dare both equal to the
                        ' amount and no counter-account.
                        dttMast.Rows.Add(dttMast.NewRow)                              'Aggiunge una riga
                        dtrFillerIva = dttMast.Rows(dttMast.Rows.Count - 1) 'Crea un DR e la punta in coda alla dt
                        dtrFillerIva("codditt") = strDittaCorrente
                        dtrFillerIva("pn_datreg") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_numreg") = lReg
                        lMast += 1
                        dtrFillerIva("pn_riga") = lMast
                        ' Causale code and description come from dttTabcauc, so
                        ' edCausale_Validated must have accepted a causale before saving.
                        dtrFillerIva("pn_causale") = NTSCInt(dttTabcauc.Rows(0)("tb_codcauc"))
                        dtrFillerIva("pn_descauc") = NTSCStr(dttTabcauc.Rows(0)("tb_descauc"))
                        dtrFillerIva("pn_partite") = "N"
                        dtrFillerIva("pn_scadenz") = "N"
                        dtrFillerIva("pn_conto") = NTSCInt(dtrConto(j)("xx_cconto"))
                        dtrFillerIva("pn_controp") = 0
                        dtrFillerIva("pn_darave") = "D"
                        dtrFillerIva("pn_importo") = NTSCDec(dtrConto(j)("xx_cimporto"))
                        dtrFillerIva("pn_dare") = NTSCDec(dtrConto(j)("xx_cimporto"))
                        dtrFillerIva("pn_avere") = 0
                        dtrFillerIva("pn_impval") = 0
                        dtrFillerIva("pn_dareval") = 0
                        dtrFillerIva("pn_avereval") = 0
                        dtrFillerIva("pn_imponib") = 0
                        dtrFillerIva("pn_imponibval") = 0
                        dtrFillerIva("pn_datdoc") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_alfdoc") = " "
                        dtrFillerIva("pn_numdoc") = 0
                        dtrFillerIva("pn_annpar") = NTSCDate(strDatapp).Year
                        dtrFillerIva("pn_alfpar") = " "
                        dtrFillerIva("pn_numpar") = 0
                        dtrFillerIva("pn_descr") = strDescr
                        dtrFillerIva("pn_escomp") = nEscompCorr
                        dtrFillerIva("pn_fllg") = " "
                        dtrFillerIva("pn_flri") = " "
                        dtrFillerIva("pn_flst") = " "
                        dtrFillerIva("pn_tregiva") = " "
                        dtrFillerIva("pn_nregiva") = 0
                        dtrFillerIva("pn_codiva") = 0
                        dtrFillerIva("pn_aliqiva") = 0
                        dtrFillerIva("pn_contocf") = 0
                        dtrFillerIva("pn_indetr") = 0
                        dtrFillerIva("pn_numpro") = 0
                        dtrFillerIva("pn_tipacq") = " "
                        dtrFillerIva("pn_codvalu") = 0
                        dtrFillerIva("pn_codccos") = 0
                        dtrFillerIva("pn_ultdesc") = " "
                        dtrFillerIva("pn_cambio") = 0
                        ' pn_integr and mi_integr carry strPnint, the same flag that decides in
                        ' TestEscomp whether the journal print checks run.
                        dtrFillerIva("pn_integr") = strPnint
                        dtrFillerIva("pn_dtvaluta") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_datini") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_datfin") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_spunta") = "N"
                        dtrFillerIva("pn_chiusecb") = "N"
                        dtrFillerIva("pn_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                        dtrFillerIva("pn_opnome") = oApp.User.Nome
                        dtrFillerIva("pn_dtcomiva") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_dtcomplaf") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_rigaiva") = 0
                        dtrFillerIva("pn_codagr") = 0
                        dtrFillerIva("pn_flcee") = "M"
                        dtrFillerIva("pn_flrsm1") = "O"
                        dtrFillerIva("pn_flrsm2") = "N"
                        dtrFillerIva("pn_rivend") = "N"
                        dtrFillerIva("pn_mista") = "N"
                        dtrFillerIva("pn_codforf") = 0
                        dtrFillerIva("pn_alfpro") = " "
                        dtrFillerIva = Nothing

                    Next

                    ' Revenue rows. Every revenue and VAT row uses the first cash row of the day
                    ' as counter-account; dtrConto(0) exists whenever xx_totale is non-zero,
                    ' because TestPreSalva requires the cash rows to add up to it with non-zero
                    ' accounts.
                    For j = 0 To dtrIva.Length - 1

                        dttMast.Rows.Add(dttMast.NewRow)                              'Aggiunge una riga
                        dtrFillerIva = dttMast.Rows(dttMast.Rows.Count - 1) 'Crea un DR e la punta in coda alla dt
                        dtrFillerIva("codditt") = strDittaCorrente
                        dtrFillerIva("pn_datreg") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_numreg") = lReg
                        lMast += 1
                        dtrFillerIva("pn_riga") = lMast
                        dtrFillerIva("pn_causale") = NTSCInt(dttTabcauc.Rows(0)("tb_codcauc"))
                        dtrFillerIva("pn_descauc") = NTSCStr(dttTabcauc.Rows(0)("tb_descauc"))
                        dtrFillerIva("pn_partite") = "N"
                        dtrFillerIva("pn_scadenz") = "N"
                        dtrFillerIva("pn_conto") = NTSCInt(dtrIva(j)("xx_rconto"))
                        dtrFillerIva("pn_controp") = NTSCInt(dtrConto(0)("xx_cconto"))

                        ' A positive revenue amount goes to Avere with pn_importo negated; a
                        ' negative one goes to Dare with the sign flipped. Example: 150 gives A,
                        ' importo -150, avere 150; -20 gives D, importo 20, dare 20.
                        If NTSCDec(dtrIva(j)("xx_rimporto")) > 0 Then
                            dtrFillerIva("pn_darave") = "A"
                            dtrFillerIva("pn_importo") = NTSCDec(dtrIva(j)("xx_rimporto")) * -1
                            dtrFillerIva("pn_dare") = 0
                            dtrFillerIva("pn_avere") = NTSCDec(dtrIva(j)("xx_rimporto"))
                        Else
                            dtrFillerIva("pn_darave") = "D"
                            dtrFillerIva("pn_importo") = NTSCDec(dtrIva(j)("xx_rimporto")) * -1
                            dtrFillerIva("pn_dare") = NTSCDec(dtrIva(j)("xx_rimporto")) * -1
                            dtrFillerIva("pn_avere") = 0
                        End If

                        dtrFillerIva("pn_dareval") = 0
                        dtrFillerIva("pn_impval") = 0
                        dtrFillerIva("pn_avereval") = 0
                        dtrFillerIva("pn_imponib") = 0
                        dtrFillerIva("pn_imponibval") = 0
                        dtrFillerIva("pn_datdoc") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_alfdoc") = " "
                        dtrFillerIva("pn_numdoc") = 0
                        dtrFillerIva("pn_annpar") = NTSCDate(strDatapp).Year
                        dtrFillerIva("pn_alfpar") = " "
                        dtrFillerIva("pn_numpar") = 0
                        dtrFillerIva("pn_descr") = strDescr
                        dtrFillerIva("pn_escomp") = nEscompCorr
                        dtrFillerIva("pn_fllg") = " "
                        dtrFillerIva("pn_flri") = " "
                        dtrFillerIva("pn_flst") = " "
                        dtrFillerIva("pn_tregiva") = " "
                        dtrFillerIva("pn_nregiva") = 0
                        dtrFillerIva("pn_codiva") = 0
                        dtrFillerIva("pn_aliqiva") = 0
                        dtrFillerIva("pn_contocf") = 0
                        dtrFillerIva("pn_indetr") = 0
                        dtrFillerIva("pn_numpro") = 0
                        dtrFillerIva("pn_tipacq") = " "
                        dtrFillerIva("pn_codvalu") = 0
                        dtrFillerIva("pn_codccos") = 0
                        dtrFillerIva("pn_ultdesc") = " "
                        dtrFillerIva("pn_cambio") = 0
                        dtrFillerIva("pn_integr") = strPnint
                        dtrFillerIva("pn_dtvaluta") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_datini") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_datfin") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_spunta") = "N"
                        dtrFillerIva("pn_chiusecb") = "N"
                        dtrFillerIva("pn_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                        dtrFillerIva("pn_opnome") = oApp.User.Nome
                        dtrFillerIva("pn_dtcomiva") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_dtcomplaf") = NTSCDate(strDatapp)
                        dtrFillerIva("pn_rigaiva") = 0
                        dtrFillerIva("pn_codagr") = 0
                        dtrFillerIva("pn_flcee") = "M"
                        dtrFillerIva("pn_flrsm1") = "O"
                        dtrFillerIva("pn_flrsm2") = "N"
                        dtrFillerIva("pn_rivend") = "N"
                        dtrFillerIva("pn_mista") = "N"
                        dtrFillerIva("pn_codforf") = 0
                        dtrFillerIva("pn_alfpro") = " "
                        dtrFillerIva = Nothing

                    Next

                    ' One VAT row per slot whose net amount is non-zero; the slot number picks the
                    ' TABCIVA row stored by edIva_Validated for it.
                    For k = 1 To 4

                        If NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_imp" & k.ToString)) <> 0 Then


                            Select Case k  'Individua il Movimento IVA da considerare
                                Case 1
                                    dtrTmp = dttTabciva1.Rows(0)
                                Case 2
                                    dtrTmp = dttTabciva2.Rows(0)
                                Case 3
                                    dtrTmp = dttTabciva3.Rows(0)
                                Case 4
                                    dtrTmp = dttTabciva4.Rows(0)
                            End Select

                            dttMast.Rows.Add(dttMast.NewRow)                              'Aggiunge una riga
                            dtrFillerIva = dttMast.Rows(dttMast.Rows.Count - 1) 'Crea un DR e la punta in coda alla dt
                            dtrFillerIva("codditt") = strDittaCorrente
                            dtrFillerIva("pn_datreg") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_numreg") = lReg
                            ' lIstr counts the VAT rows of the day and becomes pn_rigaiva; lMast
                            ' is the PRINOT row number that the MOVIVA row points to through
                            ' mi_riga.
                            lIstr += 1
                            lMast += 1
                            dtrFillerIva("pn_riga") = lMast
                            dtrFillerIva("pn_causale") = NTSCInt(dttTabcauc.Rows(0)("tb_codcauc"))
                            dtrFillerIva("pn_descauc") = NTSCStr(dttTabcauc.Rows(0)("tb_descauc"))
                            dtrFillerIva("pn_partite") = "N"
                            dtrFillerIva("pn_scadenz") = "N"
                            ' VAT is posted on lCurContiva, the account found from the causale in
                            ' edCausale_Validated.
                            dtrFillerIva("pn_conto") = lCurContiva
                            dtrFillerIva("pn_controp") = NTSCInt(dtrConto(0)("xx_cconto"))
                            ' VAT is always in Avere: pn_avere holds the VAT amount, while
                            ' pn_importo and pn_imponib hold the VAT and the net amount negated.
                            ' Example: slot 1 with 100 net and 22 VAT gives avere 22, importo -22,
                            ' imponib -100.
                            dtrFillerIva("pn_darave") = "A"
                            dtrFillerIva("pn_importo") = NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_iva" & k.ToString)) * -1
                            dtrFillerIva("pn_dare") = 0
                            dtrFillerIva("pn_avere") = NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_iva" & k.ToString))
                            dtrFillerIva("pn_dareval") = 0
                            dtrFillerIva("pn_impval") = 0
                            dtrFillerIva("pn_avereval") = 0
                            dtrFillerIva("pn_imponib") = NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_imp" & k.ToString)) * -1
                            dtrFillerIva("pn_imponibval") = 0
                            dtrFillerIva("pn_datdoc") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_alfdoc") = " "
                            dtrFillerIva("pn_numdoc") = 0
                            dtrFillerIva("pn_annpar") = NTSCDate(strDatapp).Year
                            dtrFillerIva("pn_alfpar") = " "
                            dtrFillerIva("pn_numpar") = 0
                            dtrFillerIva("pn_descr") = strDescr
                            dtrFillerIva("pn_escomp") = nEscompCorr
                            dtrFillerIva("pn_fllg") = " "
                            dtrFillerIva("pn_flri") = " "
                            dtrFillerIva("pn_flst") = " "
                            ' Register type C, the same value edCausale_Validated requires in the
                            ' causale's tb_tipreg.
                            dtrFillerIva("pn_tregiva") = "C"
                            dtrFillerIva("pn_nregiva") = nRegiva
                            dtrFillerIva("pn_codiva") = NTSCInt(dtrTmp("tb_codciva"))
                            dtrFillerIva("pn_aliqiva") = NTSCDec(dtrTmp("tb_aliq"))
                            dtrFillerIva("pn_tipacq") = dtrTmp("tb_tipacq").ToString
                            dtrFillerIva("pn_contocf") = NTSCInt(dtrConto(0)("xx_cconto"))
                            dtrFillerIva("pn_indetr") = 0
                            dtrFillerIva("pn_numpro") = 0
                            dtrFillerIva("pn_codvalu") = 0
                            dtrFillerIva("pn_codccos") = 0
                            dtrFillerIva("pn_ultdesc") = " "
                            dtrFillerIva("pn_cambio") = 0
                            dtrFillerIva("pn_integr") = strPnint
                            dtrFillerIva("pn_dtvaluta") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_datini") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_datfin") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_spunta") = "N"
                            dtrFillerIva("pn_chiusecb") = "N"
                            dtrFillerIva("pn_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                            dtrFillerIva("pn_opnome") = oApp.User.Nome
                            dtrFillerIva("pn_dtcomiva") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_dtcomplaf") = NTSCDate(strDatapp)
                            dtrFillerIva("pn_rigaiva") = lIstr
                            dtrFillerIva("pn_codagr") = 0
                            dtrFillerIva("pn_flcee") = "M"
                            dtrFillerIva("pn_flrsm1") = "O"
                            dtrFillerIva("pn_flrsm2") = "N"
                            dtrFillerIva("pn_rivend") = "N"
                            dtrFillerIva("pn_mista") = "N"
                            dtrFillerIva("pn_codforf") = 0
                            dtrFillerIva("pn_alfpro") = " "
                            dtrFillerIva = Nothing

                            'Move
                            dttIst.Rows.Add(dttIst.NewRow)                              'Crea una riga
                            ' MOVIVA row for the VAT line just added: same date, number, account
                            ' and VAT codes, mi_riga equal to that PRINOT row, and the same
                            ' negated amounts.
                            dtrFillerIva = dttIst.Rows(dttIst.Rows.Count - 1) 'Crea un DR e la punta in coda alla dt
                            dtrFillerIva("codditt") = strDittaCorrente
                            dtrFillerIva("mi_datreg") = NTSCDate(strDatapp)
                            dtrFillerIva("mi_numreg") = lReg
                            dtrFillerIva("mi_riga") = lMast
                            dtrFillerIva("mi_conto") = lCurContiva
                            dtrFillerIva("mi_datmast") = NTSCDate(strDatapp)
                            dtrFillerIva("mi_alfmast") = " "
                            dtrFillerIva("mi_nummast") = lReg
                            dtrFillerIva("mi_causale") = NTSCInt(dttTabcauc.Rows(0)("tb_codcauc"))
                            dtrFillerIva("mi_datreg3") = NTSCDate(strDatapp)
                            dtrFillerIva("mi_tregiva") = "C"
                            dtrFillerIva("mi_nregiva") = nRegiva
                            dtrFillerIva("mi_numpro") = 0
                            dtrFillerIva("mi_alfdoc3") = " "
                            dtrFillerIva("mi_datdoc") = NTSCDate(strDatapp)
                            dtrFillerIva("mi_alfdoc") = " "
                            dtrFillerIva("mi_numdoc") = 0
                            dtrFillerIva("mi_alfpar") = " "
                            dtrFillerIva("mi_annpar") = NTSCDate(strDatapp).Year
                            dtrFillerIva("mi_numpar") = 0
                            dtrFillerIva("mi_escomp") = nEscompCorr
                            dtrFillerIva("mi_contocf") = NTSCInt(dtrConto(0)("xx_cconto"))
                            dtrFillerIva("mi_darave") = "A"
                            dtrFillerIva("mi_importo") = NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_iva" & k.ToString)) * -1
                            dtrFillerIva("mi_codiva") = NTSCInt(dtrTmp("tb_codciva"))
                            dtrFillerIva("mi_aliqiva") = NTSCDec(dtrTmp("tb_aliq"))
                            dtrFillerIva("mi_indetr") = 0
                            dtrFillerIva("mi_imponib") = NTSCDec(dsShared.Tables("DAYS").Rows(i - 1).Item("xx_imp" & k.ToString)) * -1
                            dtrFillerIva("mi_prodef") = "P"
                            dtrFillerIva("mi_controp") = 0
                            dtrFillerIva("mi_tipacq") = dtrTmp("tb_tipacq").ToString
                            dtrFillerIva("mi_codvalu") = 0
                            dtrFillerIva("mi_impval") = 0
                            dtrFillerIva("mi_cambio") = 0
                            dtrFillerIva("mi_imponibval") = 0
                            dtrFillerIva("mi_dtorael") = DBNull.Value
                            dtrFillerIva("mi_integr") = strPnint
                            dtrFillerIva("mi_dtcomiva") = NTSCDate(strDatapp)
                            dtrFillerIva("mi_dtcomplaf") = NTSCDate(strDatapp)
                            dtrFillerIva("mi_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                            dtrFillerIva("mi_codagr") = 0
                            dtrFillerIva("mi_flcee") = "M"
                            dtrFillerIva("mi_flrsm1") = "O"
                            dtrFillerIva("mi_flrsm2") = "N"
                            dtrFillerIva("mi_rivend") = "N"
                            dtrFillerIva("mi_mista") = "N"
                            dtrFillerIva("mi_codforf") = 0
                            dtrFillerIva("mi_alfpro") = " "
                            dtrFillerIva("mi_rigareg") = 0
                            dtrFillerIva("mi_tipoivaed") = " "
                            dtrFillerIva("mi_ieddatregr") = DBNull.Value
                            dtrFillerIva("mi_iednumregr") = 0
                            dtrFillerIva("mi_iedrigaregr") = 0
                            dtrFillerIva = Nothing

                        End If

                        '</MOVE>
                    Next

                    'FINE CREAZIONE RIGHE NORMALE

                    'Salvataggio
                    oCldCorr.CreaRegistrazione(strDittaCorrente, dttMast, dttIst, strPnint, strDatapp)

                End If

            Next

            ' Reached only when every posted day went through CreaRegistrazione without an
            ' exception.
            Salva = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            ' Runs on every exit, including the early returns after TestPreSalva or
            ' GetPrinotStructure.
            bInApri = False
        End Try

    End Function

    ''' <summary>
    ''' Validates the causale typed in the form: it must exist in TABCAUC, be allowed to the user
    ''' when access control is on, use a corrispettivi register (tb_tipreg C), yield a VAT account
    ''' through TrovaContoDaContrEConto and, if it names a chart of accounts, match the company's.
    ''' On success it keeps the causale row in dttTabcauc and returns the causale's cash account in
    ''' lConto. Code 0 clears the description and is accepted without touching the stored causale.
    ''' </summary>
    Public Overridable Function edCausale_Validated(ByVal nCodcaus As Integer, ByRef strDescaus As String, ByRef lConto As Integer) As Boolean
        Dim dttWrk As New DataTable
        Dim dsTmp As New DataSet    'Struttura per il GetPrinotStructure
        Dim dttPrinot As New DataTable

        Try

            ' Skipped while bInApri is set, during opening or saving.
            If bInApri Then Return True

            If nCodcaus = 0 Then
                strDescaus = ""
                edCausale_Validated = True : Exit Function
            End If

            ' dttWrk receives the causale row read by all the checks below.
            If Not oCldCorr.ValCodiceDb(nCodcaus.ToString, strDittaCorrente, "TABCAUC", "N", "", dttWrk) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242298772251431, "Codice causale |'" & nCodcaus.ToString & "'| inesistente")))
                edCausale_Validated = False : Exit Function
            End If

            'Logica di Controllo Accessi
            If oApp.oGvar.bGestAccconf Then
                ' With access control on, the blocks loaded for the company are checked for an INS
                ' permission on this causale; oCleComm must be a CLELBMENU for these casts to
                ' succeed.
                CType(oCleComm, CLELBMENU).AccconfGetBlocchi(strDittaCorrente, "1", dttPrinot)
                If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttPrinot, "INS", strDittaCorrente, "1", "", 0, 0, 0, nCodcaus) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129543506273583985, "Utente non abilitato ad inserire registrazioni con causale |'" & nCodcaus.ToString & "'|")))
                    edCausale_Validated = False : Exit Function
                End If
            End If

            ' Only causali whose VAT register type is C are allowed, matching the register type
            ' Salva writes.
            If dttWrk.Rows(0)("tb_tipreg").ToString <> "C" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242300496580531, "Causale non ammessa: il registro IVA non è di tipo 'Corrispettivi'")))
                edCausale_Validated = False : Exit Function
            End If

            ' Derived from the causale's tb_ccontriva and tb_contiva; a result of 0 rejects the
            ' causale just below.
            lCurContiva = oCldCorr.TrovaContoDaContrEConto(strDittaCorrente, NTSCInt(dttWrk.Rows(0)("tb_ccontriva")), NTSCInt(dttWrk.Rows(0)("tb_contiva")))

            If lCurContiva = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262307139266833, "Causale non ammessa: il codice o la contropartita IVA non hanno restituito nessun codice IVA valido")))
                edCausale_Validated = False : Exit Function
            End If

            'Test sul piano dei conti associato alla causale (se impostato)
            If dttWrk.Rows(0)("tb_codpcon").ToString.Trim <> "" Then
                ' Compared only when the causale's tb_codpcon is not blank; the causale value is
                ' trimmed and both sides are upper-cased.
                If dttWrk.Rows(0)("tb_codpcon").ToString.Trim.ToUpper <> strCodpcon.ToUpper Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127983072465625000, "La causale selezionata è associata ad un piano dei conti diverso da quello utilizzato dalla ditta in uso!")))
                    edCausale_Validated = False : Exit Function
                End If
            End If

            ' lConto is ByRef and receives the cash account that GetCassaFromCaucset finds for the
            ' causale.
            oCldCorr.GetCassaFromCaucset(strDittaCorrente, nCodcaus, lConto)

            ' The row is stored only after every check has passed; Salva reads it for every row it
            ' posts.
            dttTabcauc = dttWrk

            edCausale_Validated = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            ' dttPrinot holds only the access-control blocks and is emptied on every exit path.
            dttPrinot.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Validates the VAT code of slot nIva (1 to 4): it must exist in TABCIVA, whose description
    ''' comes back in strDescr, and have a non-deductible percentage of 0. Errors return in strErr
    ''' instead of an event. On success the code goes to nIvaN and the row to dttTabcivaN; a slot
    ''' outside 1 to 4 passes without storing anything, and code 0 only clears the description,
    ''' leaving the slot's previous code and row in place.
    ''' </summary>
    Public Overridable Function edIva_Validated(ByVal nCod As Integer, ByVal nIva As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        Dim dttWrk As New DataTable

        Try

            ' Skipped while bInApri is set, during opening or saving.
            If bInApri Then Return True

            If nCod = 0 Then
                strDescr = ""
                edIva_Validated = True : Exit Function
            End If

            ' dttWrk is cleared on every rejection, so no half-validated row is kept.
            If Not oCldCorr.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABCIVA", "N", strDescr, dttWrk) Then
                strErr = oApp.Tr(Me, 129544350729013672, "Codice IVA non corretto")
                dttWrk.Clear()
                edIva_Validated = False : Exit Function
            End If

            ' Only fully deductible codes are accepted, consistent with Salva writing pn_indetr
            ' and mi_indetr as 0.
            If NTSCDec(dttWrk.Rows(0)("tb_inded")) <> 0 Then
                strErr = oApp.Tr(Me, 129544350746767578, "Il codice IVA non deve avere una percentuale di indeducibilità diversa da 0")
                dttWrk.Clear()
                edIva_Validated = False : Exit Function
            End If

            'Assegna i dati letti
            Select Case nIva
                ' The whole work table becomes the slot's table; Salva reads its row 0.
                Case 1
                    nIva1 = nCod
                    dttTabciva1 = dttWrk
                Case 2
                    nIva2 = nCod
                    dttTabciva2 = dttWrk
                Case 3
                    nIva3 = nCod
                    dttTabciva3 = dttWrk
                Case 4
                    nIva4 = nCod
                    dttTabciva4 = dttWrk
            End Select

            edIva_Validated = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Sets one of the form's accounts: nConto 1 to 3 are the cash accounts, 4 the revenue account.
    ''' A new account renames the rows that carry the old one in both the committed and the working
    ''' table, or creates rows when there are none; code 0 deletes those rows and resets the
    ''' account. nGG is the day left out when rows are created for every day. Nothing is checked
    ''' during opening, saving or once the shared tables are gone.
    ''' </summary>
    Public Overridable Function edCassaControp_Validated(ByVal lCod As Integer, ByVal nConto As Integer, ByVal nGG As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean
        Dim dttWrk As New DataTable
        Dim dtrTmp() As DataRow = Nothing
        Dim dtrResidente As DataRow = Nothing
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim lOldCod As Integer = 0
        Dim strDet As String = ""

        Try

            ' Skipped while bInApri is set, during opening or saving.
            If bInApri Then
                edCassaControp_Validated = True : Exit Function
            End If

            'Se sono in fase di reset non testa niente
            If dsShared Is Nothing Then
                ' After Ripristina the shared tables are dropped; a validation arriving then is
                ' accepted without further work.
                edCassaControp_Validated = True : Exit Function
            End If

            If dsShared.Tables.Count = 0 Then
                edCassaControp_Validated = True : Exit Function
            End If

            ' Code 0 removes every row of the current account from both tables (for example all
            ' lContoCas1 rows of CASSA and CASSAGG) and then stores 0 as the account.
            If lCod = 0 Then
                strDescr = ""

                Select Case nConto
                    Case 1      'CASSA n.1
                        For j = 0 To 1  '0=CassaResidente/CassaGG 1=CassaGG
                            If j = 0 Then
                                strDet = "CASSA"
                            Else
                                strDet = "CASSAGG"
                            End If
                            dtrTmp = dsShared.Tables(strDet).Select("xx_cconto = " & lContoCas1.ToString)
                            For i = 0 To dtrTmp.Length - 1
                                dtrTmp(i).Delete()
                            Next
                        Next
                        lContoCas1 = lCod

                    Case 2      'CASSA n.2
                        For j = 0 To 1  '0=CassaResidente/CassaGG 1=CassaGG
                            If j = 0 Then
                                strDet = "CASSA"
                            Else
                                strDet = "CASSAGG"
                            End If
                            dtrTmp = dsShared.Tables(strDet).Select("xx_cconto = " & lContoCas2.ToString)
                            For i = 0 To dtrTmp.Length - 1
                                dtrTmp(i).Delete()
                            Next
                        Next
                        lContoCas2 = lCod

                    Case 3      'CASSA n.3
                        For j = 0 To 1  '0=CassaResidente/CassaGG 1=CassaGG
                            If j = 0 Then
                                strDet = "CASSA"
                            Else
                                strDet = "CASSAGG"
                            End If
                            dtrTmp = dsShared.Tables(strDet).Select("xx_cconto = " & lContoCas3.ToString)
                            For i = 0 To dtrTmp.Length - 1
                                dtrTmp(i).Delete()
                            Next
                        Next
                        lContoCas3 = lCod

                    Case 4      'CONTO RICAVI
                        For j = 0 To 1  '0=RicResidente/RicGG 1=RicGG
                            If j = 0 Then
                                strDet = "RICAV"
                            Else
                                strDet = "RICAVGG"
                            End If
                            dtrTmp = dsShared.Tables(strDet).Select("xx_rconto = " & lContoRic.ToString)
                            For i = 0 To dtrTmp.Length - 1
                                dtrTmp(i).Delete()
                            Next
                        Next
                        lContoRic = lCod
                End Select

                ' AcceptChanges turns the Delete calls into actual removals, so RejectChanges
                ' cannot bring the rows back.
                dsShared.AcceptChanges()

                edCassaControp_Validated = True
                Exit Function
            End If

            ' A non-zero code must be a sub-account of the anagra table and then pass Testconto.
            If Not oCldCorr.ValCodiceDb(lCod.ToString, strDittaCorrente, "anagra", "N", strDescr, dttWrk) Then
                strErr = oApp.Tr(Me, 129544350764853515, "Codice sottoconto non corretto")
                dttWrk.Clear()
                edCassaControp_Validated = False : Exit Function
            End If

            If Not Testconto(dttWrk, strErr) Then
                dttWrk.Clear()
                edCassaControp_Validated = False : Exit Function
            End If

            dttWrk.Clear()

            ' Past this point the code is valid; only the rows in dsShared and the account field
            ' remain to be updated.
            Select Case nConto
                Case 1, 2, 3 'CASSA

                    Select Case nConto
                        Case 1      'CASSA n.1
                            lOldCod = lContoCas1
                        Case 2      'CASSA n.2
                            lOldCod = lContoCas2
                        Case 3      'CASSA n.3
                            lOldCod = lContoCas3
                    End Select

                    ' j = 0 handles CASSA, j = 1 CASSAGG. Rows carrying the old account are
                    ' renamed; when there are none, new rows are added: in CASSA one per DAYS row
                    ' except day nGG, in CASSAGG a single row because the loop bound is 0, taking
                    ' its day from DAYS row 0.
                    For j = 0 To 1  '0=CassaResidente/CassaGG 1=CassaGG
                        If j = 0 Then
                            strDet = "CASSA"
                        Else
                            strDet = "CASSAGG"
                        End If
                        dtrTmp = dsShared.Tables(strDet).Select("xx_cconto = " & lOldCod.ToString)
                        If dtrTmp.Length = 0 Then
                            For i = 0 To NTSCInt(IIf(j = 0, dsShared.Tables("DAYS").Rows.Count - 1, 0))
                                ' The day nGG is left out only for CASSA.
                                If nGG = NTSCInt(dsShared.Tables("DAYS").Rows(i).Item("xx_gg")) And j = 0 Then Continue For
                                ' For CASSAGG, xx_cgg is written before xx_cconto, so the column
                                ' handlers find a day already set and do not call OnAddNewCassa.
                                dsShared.Tables(strDet).Rows.Add(dsShared.Tables(strDet).NewRow)
                                dtrResidente = dsShared.Tables(strDet).Rows(dsShared.Tables(strDet).Rows.Count - 1)
                                dtrResidente("xx_cgg") = NTSCInt(dsShared.Tables("DAYS").Rows(i).Item("xx_gg"))
                                dtrResidente("xx_cconto") = lCod
                                dtrResidente("xx_cdescr") = strDescr
                                dtrResidente = Nothing
                            Next
                        Else
                            For i = 0 To dtrTmp.Length - 1
                                dtrTmp(i).Item("xx_cconto") = lCod
                                dtrTmp(i).Item("xx_cdescr") = strDescr
                            Next
                        End If
                    Next

                Case 4 'RICAVI
                    For j = 0 To 1  '0=RicResidente/RicGG 1=RicGG
                        If j = 0 Then
                            strDet = "RICAV"
                        Else
                            strDet = "RICAVGG"
                        End If
                        ' The revenue branch searches by the current lContoRic directly; otherwise
                        ' it follows the cash branch step by step.
                        dtrTmp = dsShared.Tables(strDet).Select("xx_rconto = " & lContoRic.ToString)
                        If dtrTmp.Length = 0 Then
                            For i = 0 To NTSCInt(IIf(j = 0, dsShared.Tables("DAYS").Rows.Count - 1, 0))
                                If nGG = NTSCInt(dsShared.Tables("DAYS").Rows(i).Item("xx_gg")) And j = 0 Then Continue For
                                dsShared.Tables(strDet).Rows.Add(dsShared.Tables(strDet).NewRow)
                                dtrResidente = dsShared.Tables(strDet).Rows(dsShared.Tables(strDet).Rows.Count - 1)
                                dtrResidente("xx_rgg") = NTSCInt(dsShared.Tables("DAYS").Rows(i).Item("xx_gg"))
                                dtrResidente("xx_rconto") = lCod
                                dtrResidente("xx_rdescr") = strDescr
                                dtrResidente = Nothing
                            Next
                        Else
                            For i = 0 To dtrTmp.Length - 1
                                dtrTmp(i).Item("xx_rconto") = lCod
                                dtrTmp(i).Item("xx_rdescr") = strDescr
                            Next
                        End If
                    Next
            End Select

            ' Commits the new or renamed rows as the baseline for later RejectChanges calls.
            dsShared.AcceptChanges()

            ' The account field changes last, after the rows, so the lookups above still found the
            ' old account.
            Select Case nConto
                Case 1      'CASSA n.1
                    lContoCas1 = lCod
                Case 2      'CASSA n.2
                    lContoCas2 = lCod
                Case 3      'CASSA n.3
                    lContoCas3 = lCod
                Case 4      'CONTO RICAVI
                    lContoRic = lCod
            End Select

            edCassaControp_Validated = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Checks a sub-account row read from anagra: it must be of type S, have no an_flci value, not
    ''' be managed with partite (an_partite N) and not have an_tipacq S or X; then strDatreg must
    ''' fall between an_datini and an_datfin, unless an_datfin equals the fixed date built with
    ''' IntSetDate in the condition, which lifts the limit. The reason returns in strErr, and only
    ''' row 0 is read.
    ''' </summary>
    Public Overridable Function Testconto(ByRef dttTmp As DataTable, ByRef strErr As String) As Boolean

        Try

            'Controllo 1: tipo riga
            If dttTmp.Rows(0)("an_tipo").ToString.Trim <> "S" Then
                strErr = oApp.Tr(Me, 128262377814330000, "Il Codice inserito non fa parte dei 'Sottoconti'")
                Testconto = False : Exit Function
            End If

            'Controllo 2: Contabilità analitica
            If dttTmp.Rows(0)("an_flci").ToString.Trim <> "" Then
                strErr = oApp.Tr(Me, 128262360491786000, "Codice sottoconto non corretto perchè gestito in 'Contabilità analitica'")
                Testconto = False : Exit Function
            End If

            'Controllo 3: Partite
            If dttTmp.Rows(0)("an_partite").ToString.Trim <> "N" Then
                strErr = oApp.Tr(Me, 128262363103382000, "Codice sottoconto non corretto perchè gestito a 'Partite'")
                Testconto = False : Exit Function
            End If

            'Controllo 4: Cespiti
            If dttTmp.Rows(0)("an_tipacq").ToString.Trim = "S" Or dttTmp.Rows(0)("an_tipacq").ToString.Trim = "X" Then
                strErr = oApp.Tr(Me, 128262363073898000, "Codice sottoconto non corretto perchè di tipo 'Bene strumentale'")
                Testconto = False : Exit Function
            End If

            'Controllo se il conto è valido per l'esercizio indicato (Su ogni riga non su ogni Voce)
            If (NTSCDate(strDatreg) < NTSCDate(dttTmp.Rows(0)("an_datini")) _
                Or NTSCDate(strDatreg) > NTSCDate(dttTmp.Rows(0)("an_datfin"))) _
                And NTSCDate(dttTmp.Rows(0)("an_datfin")) <> NTSCDate(IntSetDate("01/01/1900")) Then
                ' The date used is the field strDatreg, the month-end date set by Nuovo, not the
                ' day of the single posting.
                strErr = oApp.Tr(Me, 128262363044414000, "Il conto selezionato può essere utilizzato solo nelle registrazioni comprese tra il |" & NTSCDate(dttTmp.Rows(0)("an_datini")).ToShortDateString & "| ed il |" & NTSCDate(dttTmp.Rows(0)("an_datfin")).ToShortDateString & "|")
                Testconto = False : Exit Function
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Accepts a VAT register number only when GetTabduriTabatti finds, for register type C, the
    ''' number and the year nAnno, an activity linked to it that is not marked tb_ftfig S. Zero, no
    ''' link or the flag each produce a message and False; a False from GetTabduriTabatti returns
    ''' False with no message of its own here.
    ''' </summary>
    Public Overridable Function edRegiva1_Validated(ByVal nRegiva As Integer, ByVal nAnno As Integer) As Boolean

        Dim dttAtivaivacf As New DataTable
        Dim bTrovato As Boolean = False

        Try

            If nRegiva = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127982120810312501, "Attenzione: numero reg. IVA obbligatorio")))
                Return False
            End If

            'Verifica che per il Registro/Anno dato inserito nella causale, sia collegato alla tabella
            'delle attività come OWNER.
            If Not oCldCorr.GetTabduriTabatti(strDittaCorrente, "C", nRegiva, nAnno, dttAtivaivacf) Then Return False

            ' Only the first activity row returned is tested for the tb_ftfig flag.
            If dttAtivaivacf.Rows.Count > 0 Then
                If NTSCStr(dttAtivaivacf.Rows(0)("tb_ftfig")) = "S" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130580295726042764, "Attenzione: il registro IVA impostato, per l'anno |" & nAnno & "|, è impostato come 'fattura figurativa' e non può essere utilizzato con questo programma")))
                    Return False
                End If
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128046254673030041, "Attenzione: il registro IVA impostato, per l'anno |" & nAnno.ToString & "|, non è associato a nessuna attività IVA!")))
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Checks one DAYS row, found by index nRow, before it is committed: the CASSAGG rows of its
    ''' day must add up to xx_totale and the RICAVGG rows to the four net amounts. nRow below 0
    ''' means the grid has no row. Both working tables are accepted first, so pending edits and
    ''' deletions there become their baseline before summing.
    ''' </summary>
    Public Overridable Function TestPreSalvaDays(nRow As Integer) As Boolean

        Dim dtrTmp() As DataRow = Nothing
        Dim i As Integer = 0
        Dim dTotDet As Decimal = 0

        Try

            ' A negative index is treated as an empty DAYS grid.
            If nRow < 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129288350936406250, "Inserire almeno una riga nella griglia GIORNI.")))
                TestPreSalvaDays = False : Exit Function
            End If

            'CASSA
            dTotDet = 0
            ' After this AcceptChanges, RecordRipristinaCassa can no longer undo the CASSAGG edits
            ' made so far.
            dsShared.Tables("CASSAGG").AcceptChanges()
            dtrTmp = dsShared.Tables("CASSAGG").Select("xx_cgg = " & dsShared.Tables("DAYS").Rows(nRow)("xx_gg").ToString)
            For i = 0 To dtrTmp.Length - 1
                dTotDet += NTSCDec(dtrTmp(i)("xx_cimporto"))
            Next
            ' Example: xx_totale 122 with cash rows of 100 and 22 passes; with only the row of 100
            ' the user gets the CASSA message.
            If dTotDet <> NTSCDec(dsShared.Tables("DAYS").Rows(nRow)("xx_totale")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262796458628000, "La somma degli importi nella griglia 'CASSA' non corrisponde al totale del giorno")))
                TestPreSalvaDays = False : Exit Function
            End If

            'RICAVI
            dTotDet = 0
            dsShared.Tables("RICAVGG").AcceptChanges()
            dtrTmp = dsShared.Tables("RICAVGG").Select("xx_rgg = " & dsShared.Tables("DAYS").Rows(nRow).Item("xx_gg").ToString)
            For i = 0 To dtrTmp.Length - 1
                dTotDet += NTSCDec(dtrTmp(i).Item("xx_rimporto"))
            Next
            If dTotDet <> (NTSCDec(dsShared.Tables("DAYS").Rows(nRow).Item("xx_imp1")) + _
                           NTSCDec(dsShared.Tables("DAYS").Rows(nRow).Item("xx_imp2")) + _
                           NTSCDec(dsShared.Tables("DAYS").Rows(nRow).Item("xx_imp3")) + _
                           NTSCDec(dsShared.Tables("DAYS").Rows(nRow).Item("xx_imp4"))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262797461084000, "La somma degli importi nella griglia 'RICAVI' non corrisponde alla somma degli imponibili del giorno")))
                TestPreSalvaDays = False : Exit Function
            End If

            TestPreSalvaDays = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Commits the DAYS changes only when TestPreSalvaDays accepts row nRow; otherwise the edits
    ''' stay pending and RecordRipristinaDays can still undo them.
    ''' </summary>
    Public Overridable Function RecordSalvaDays(ByVal nRow As Integer) As Boolean

        Try

            If Not TestPreSalvaDays(nRow) Then RecordSalvaDays = False : Exit Function
            ' AcceptChanges covers the whole DAYS table, not only row nRow.
            dsShared.Tables("DAYS").AcceptChanges()
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Reverts one DAYS row to its last accepted values. nRow indexes the rows returned by
    ''' Select(strFilter), not the table, so it must be a position inside that filtered view. Any
    ''' error, such as an index past the filtered rows, is swallowed and the function returns False.
    ''' </summary>
    Public Overridable Function RecordRipristinaDays(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            ' RejectChanges goes back to the state of the last AcceptChanges, from CaricaMese or
            ' from RecordSalvaDays.
            dsShared.Tables("DAYS").Select(strFilter)(nRow).RejectChanges()

            Return True

        Catch Err As Exception
            'Eccezzione bloccata perchè questa tabella è uguale in tutto il programma
        End Try


    End Function

    ''' <summary>
    ''' Requires a non-zero account on CASSAGG row nRow; here nRow indexes Rows directly, while
    ''' RecordRipristinaCassa indexes the filtered rows.
    ''' </summary>
    Public Overridable Function TestPreSalvaCassa(nRow As Integer) As Boolean

        Try

            If nRow < 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129288350105000000, "Inserire almeno una riga nella griglia CASSA.")))
                TestPreSalvaCassa = False : Exit Function
            End If

            ' A cash row without account cannot be committed; TestPreSalva rejects such rows again
            ' at save time.
            If NTSCInt(dsShared.Tables("CASSAGG").Rows(nRow)("xx_cconto")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262890753056000, "Sottoconto CASSA obbligatorio. Inserirlo prima di salvare")))
                TestPreSalvaCassa = False : Exit Function

            End If

            TestPreSalvaCassa = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Commits all CASSAGG changes once TestPreSalvaCassa accepts row nRow; skipped while bInApri
    ''' is set.
    ''' </summary>
    Public Overridable Function RecordSalvaCassa(ByVal nRow As Integer) As Boolean

        Try

            ' During opening or saving the row is left as it is and reported as accepted.
            If bInApri Then Return True
            If Not TestPreSalvaCassa(nRow) Then RecordSalvaCassa = False : Exit Function
            dsShared.Tables("CASSAGG").AcceptChanges()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reverts one CASSAGG row, indexed inside Select(strFilter), to its last accepted values; any
    ''' error is swallowed and the function returns False.
    ''' </summary>
    Public Overridable Function RecordRipristinaCassa(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsShared.Tables("CASSAGG").Select(strFilter)(nRow).RejectChanges()

            Return True

        Catch Err As Exception

            'Eccezzione bloccata perchè questa tabella è uguale in tutto il programma

        End Try

    End Function

    ''' <summary>
    ''' Commits CASSAGG after a row deletion, so the deleted row is gone for good and no longer
    ''' counted by the working-table sums.
    ''' </summary>
    Public Overridable Function RecordCancellaCassa() As Boolean

        Try
            dsShared.Tables("CASSAGG").AcceptChanges()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Requires a non-zero account on RICAVGG row nRow; nRow below 0 means the grid has no row.
    ''' </summary>
    Public Overridable Function TestPreSalvaRicavi(nRow As Integer) As Boolean

        Try

            If nRow < 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129288350480937500, "Inserire almeno una riga nella griglia RICAVI.")))
                TestPreSalvaRicavi = False : Exit Function
            End If

            ' A revenue row without account cannot be committed; TestPreSalva rejects such rows
            ' again at save time.
            If NTSCInt(dsShared.Tables("RICAVGG").Rows(nRow)("xx_rconto")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128262898806388000, "Sottoconto RICAVI obbligatorio. Inserirlo prima di salvare")))
                TestPreSalvaRicavi = False : Exit Function
            End If

            TestPreSalvaRicavi = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Commits all RICAVGG changes once TestPreSalvaRicavi accepts row nRow; skipped while bInApri
    ''' is set.
    ''' </summary>
    Public Overridable Function RecordSalvaRicavi(ByVal nRow As Integer) As Boolean

        Try


            If bInApri Then Return True
            If Not TestPreSalvaRicavi(nRow) Then RecordSalvaRicavi = False : Exit Function
            dsShared.Tables("RICAVGG").AcceptChanges()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Reverts one RICAVGG row, indexed inside Select(strFilter), to its last accepted values; any
    ''' error is swallowed and the function returns False.
    ''' </summary>
    Public Overridable Function RecordRipristinaRicavi(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsShared.Tables("RICAVGG").Select(strFilter)(nRow).RejectChanges()

            Return True

        Catch Err As Exception
            'Eccezzione bloccata perchè questa tabella è uguale in tutto il programma
        End Try

    End Function

    ''' <summary>
    ''' Commits RICAVGG after a row deletion, so the deleted row is gone for good.
    ''' </summary>
    Public Overridable Function RecordCancellaRicavi() As Boolean

        Try

            dsShared.Tables("RICAVGG").AcceptChanges()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' ColumnChanging handler for DAYS. When the proposed value equals the current one it only
    ''' leaves a COLUMN; marker for AfterColUpdateDays and exits; otherwise it validates the cell
    ''' with CheckCellaShort and then calls a public method named BeforeColUpdateDays_ plus the
    ''' lower-case column name, if the runtime type has one. An exception leaving this handler
    ''' reaches the code that set the value, and the value is not stored.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateDays(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim MI As System.Reflection.MethodInfo
        Dim strMethods As String

        Try

            ' Returns at once while an AfterColUpdateDays_xx_* method is writing into the row.
            If bInValidazDttDays Then Exit Sub

            'Test valore prima dell'uscita della cella e formattazione con LostFocus quando strErr viene valorizzato
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                ' The marker replaces the whole string, so only the last unchanged column is
                ' remembered.
                strPrevCelValueDays = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CheckCellaShort(e, strErr) Then
                ' The text from CheckCellaShort is passed through oApp.Tr and thrown, which blocks
                ' the change.
                Throw New NTSException(oApp.Tr(Me, 129544350596455078, strErr))
            End If

            'Viene controllato se all'interno di se stesso è presente il metodo specifico.
            'Il metodo specifico deve avere il nome COLUMNNAME_BEFORE. Es. CODDITT_BEFORE
            strMethods = "BeforeColUpdateDays_" & e.Column.ColumnName.ToLower
            ' GetMethod on the runtime type finds public methods, including ones added by a
            ' derived class, so a per-column rule needs only a method with the right name and the
            ' (sender, e) signature.
            MI = Me.GetType().GetMethod(strMethods)
            If Not MI Is Nothing Then
                MI.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub 'BeforeColUpdateDays

    ''' <summary>
    ''' ColumnChanged handler for DAYS. A column flagged by the Before handler is unflagged and
    ''' skipped; otherwise the UI receives a GRIAGG event, the row edit is ended, and the public
    ''' method AfterColUpdateDays_ plus the lower-case column name runs when present, for example
    ''' AfterColUpdateDays_xx_imp1 after xx_imp1 changes.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim MI As System.Reflection.MethodInfo
        Dim strMethods As String

        Try

            If bInValidazDttDays Then Exit Sub

            ' Skips the work for a column whose value did not change, as flagged in
            ' BeforeColUpdateDays.
            If strPrevCelValueDays.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValueDays = strPrevCelValueDays.Remove(strPrevCelValueDays.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length - 1)
                Exit Sub
            End If

            ' GRIAGG tells the UI which table and column changed, joined by §.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            'Viene controllato se all'interno di se stesso è presente il metodo specifico.
            'Il metodo specifico deve avere il nome COLUMNNAME_AFTER. Es. CODDITT_AFTER
            strMethods = "AfterColUpdateDays_" & e.Column.ColumnName.ToLower
            MI = Me.GetType().GetMethod(strMethods)
            If Not MI Is Nothing Then
                MI.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub 'AfterColUpdateDays


    ''' <summary>
    ''' Runs after xx_imp1 changes. With bScorporo the typed value is gross: oCldCorr.Scorporo
    ''' splits it into net and VAT for code nIva1 and both are written back; otherwise CalcolaIva
    ''' computes the VAT on the typed net amount. Either way the row total and the month totals are
    ''' recomputed. The guard flag keeps these writes to the same row from running the DAYS handlers
    ''' again and is cleared in Finally even on error.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_imp1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dImporto As Decimal = 0
        Dim dIva As Decimal = 0

        Try

            ' Must be set before any write below, or the write to xx_imp1 would re-enter this
            ' handler.
            bInValidazDttDays = True
            'Valori di ProposedValue e attuale sono diversi

            If bScorporo Then 'Scorporo
                ' Funzione di scorporo PROGI che ricava l'importo scorporato e la relativa quota Iva
                oCldCorr.Scorporo(NTSCDec(e.ProposedValue), nIva1, dImporto, dIva, oCldCorr.TrovaNdec(0))
                ' Overwrites the gross amount just typed with its net part, so the column ends up
                ' holding the net value.
                e.Row("xx_imp1") = dImporto
                e.Row("xx_iva1") = dIva
            Else
                'Calcolo della quota IVA
                e.Row("xx_iva1") = oCldCorr.CalcolaIva(NTSCDec(e.ProposedValue), nIva1, oCldCorr.TrovaNdec(0))
            End If

            CalcolaTotaleRiga(e.Row)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try

    End Sub

    ''' <summary>
    ''' Same as AfterColUpdateDays_xx_imp1 for slot 2, with VAT code nIva2 and columns xx_imp2 and
    ''' xx_iva2.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_imp2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dImporto As Decimal = 0
        Dim dIva As Decimal = 0

        Try

            bInValidazDttDays = True
            'Valori di ProposedValue e attuale sono diversi

            If bScorporo Then 'Scorporo
                ' Funzione di scorporo PROGI che ricava l'importo scorporato e la relativa quota Iva
                oCldCorr.Scorporo(NTSCDec(e.ProposedValue), nIva2, dImporto, dIva, oCldCorr.TrovaNdec(0))
                e.Row("xx_imp2") = dImporto
                e.Row("xx_iva2") = dIva
            Else
                'Calcolo della quota IVA
                e.Row("xx_iva2") = oCldCorr.CalcolaIva(NTSCDec(e.ProposedValue), nIva2, oCldCorr.TrovaNdec(0))
            End If

            CalcolaTotaleRiga(e.Row)


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try

    End Sub

    ''' <summary>
    ''' Same as AfterColUpdateDays_xx_imp1 for slot 3, with VAT code nIva3 and columns xx_imp3 and
    ''' xx_iva3.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_imp3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dImporto As Decimal = 0
        Dim dIva As Decimal = 0

        Try

            bInValidazDttDays = True
            'Valori di ProposedValue e attuale sono diversi

            If bScorporo Then 'Scorporo
                ' Funzione di scorporo PROGI che ricava l'importo scorporato e la relativa quota Iva
                oCldCorr.Scorporo(NTSCDec(e.ProposedValue), nIva3, dImporto, dIva, oCldCorr.TrovaNdec(0))
                e.Row("xx_imp3") = dImporto
                e.Row("xx_iva3") = dIva
            Else
                'Calcolo della quota IVA
                e.Row("xx_iva3") = oCldCorr.CalcolaIva(NTSCDec(e.ProposedValue), nIva3, oCldCorr.TrovaNdec(0))
            End If

            CalcolaTotaleRiga(e.Row)


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try


    End Sub

    ''' <summary>
    ''' Same as AfterColUpdateDays_xx_imp1 for slot 4, with VAT code nIva4 and columns xx_imp4 and
    ''' xx_iva4.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_imp4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dImporto As Decimal = 0
        Dim dIva As Decimal = 0

        Try

            bInValidazDttDays = True
            'Valori di ProposedValue e attuale sono diversi

            If bScorporo Then 'Scorporo
                ' Funzione di scorporo PROGI che ricava l'importo scorporato e la relativa quota Iva
                oCldCorr.Scorporo(NTSCDec(e.ProposedValue), nIva4, dImporto, dIva, oCldCorr.TrovaNdec(0))
                e.Row("xx_imp4") = dImporto
                e.Row("xx_iva4") = dIva
            Else
                'Calcolo della quota IVA
                e.Row("xx_iva4") = oCldCorr.CalcolaIva(NTSCDec(e.ProposedValue), nIva4, oCldCorr.TrovaNdec(0))
            End If

            CalcolaTotaleRiga(e.Row)


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try

    End Sub

    ''' <summary>
    ''' A manual change of the slot 1 VAT amount only refreshes the row total, the mirrored cash and
    ''' revenue amounts and the month totals; the net amount stays as it is.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_iva1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            bInValidazDttDays = True
            CalcolaTotaleRiga(e.Row)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try

    End Sub

    ''' <summary>
    ''' Same as AfterColUpdateDays_xx_iva1 for slot 2.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_iva2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            bInValidazDttDays = True
            CalcolaTotaleRiga(e.Row)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try
    End Sub

    ''' <summary>
    ''' Same as AfterColUpdateDays_xx_iva1 for slot 3.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_iva3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            bInValidazDttDays = True
            CalcolaTotaleRiga(e.Row)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try

    End Sub

    ''' <summary>
    ''' Same as AfterColUpdateDays_xx_iva1 for slot 4.
    ''' </summary>
    Public Overridable Sub AfterColUpdateDays_xx_iva4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            bInValidazDttDays = True
            CalcolaTotaleRiga(e.Row)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        Finally
            bInValidazDttDays = False
        End Try

    End Sub

    ''' <summary>
    ''' Completes a CASSAGG row that has no day yet. The UI answers a GRCORRDAY: event with the
    ''' current day, and 0 raises an error. If the row's amount is still 0 it is prefilled with what
    ''' the day's xx_totale still lacks after the CASSAGG rows already present. Example: day total
    ''' 177 and an existing cash row of 100 give 77 for the new row.
    ''' </summary>
    Public Overridable Sub OnAddNewCassa(sender As Object, e As DataColumnChangeEventArgs)
        Dim nTotale As Decimal = 0
        Dim dtrTmp() As DataRow = Nothing
        Dim evIn As NTSEventArgs
        Dim i As Integer = 0

        Try

            ' The day comes back in RetValue of the same event object.
            evIn = New NTSEventArgs("GRCORRDAY:", "")
            ThrowRemoteEvent(evIn)

            If NTSCInt(evIn.RetValue) = 0 Then
                Throw New NTSException(oApp.Tr(Me, 128262844804220000, "BNCGCORR non ha restituito il numero del giorno per poterlo inserire nella nuova riga di CASSA/RICAVI"))
            End If

            ' Writing xx_cgg runs BeforeColUpdateCassa again for that column; its column test
            ' keeps it from calling this method a second time.
            e.Row("xx_cgg") = NTSCInt(evIn.RetValue)

            'Aggancio tabella Days per la quadratura del totale
            If NTSCDec(e.Row("xx_cimporto")) = 0 Then
                dtrTmp = dsShared.Tables("DAYS").Select("xx_gg = " & NTSCInt(evIn.RetValue).ToString)
                If dtrTmp.Length > 0 Then
                    ' i is still 0 here, so this reads the first matching DAYS row.
                    nTotale = NTSCDec(dtrTmp(i)("xx_totale"))
                    dtrTmp = dsShared.Tables("CASSAGG").Select("xx_cgg = " & NTSCInt(evIn.RetValue).ToString)
                    ' Rows of the day with amount 0, the new one included, do not change the
                    ' result.
                    For i = 0 To dtrTmp.Length - 1
                        nTotale -= NTSCDec(dtrTmp(i)("xx_cimporto"))
                    Next
                    e.Row("xx_cimporto") = nTotale
                End If
            End If
        Catch EX As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(EX, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(EX, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanging handler for CASSAGG with the same scheme as BeforeColUpdateDays, plus one
    ''' step first: a row whose xx_cgg is still 0 gets its day, and possibly a prefilled amount,
    ''' from OnAddNewCassa. It has no re-entry guard like bInValidazDttDays.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateCassa(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim MI As System.Reflection.MethodInfo
        Dim strMethods As String

        Try

            ' Any column change on a row without day, except the day column itself, completes the
            ' row first.
            If NTSCInt(e.Row.Item("xx_cgg")) = 0 And Not e.Column.ColumnName = "xx_cgg" Then
                OnAddNewCassa(sender, e)
            End If

            'Test valore prima dell'uscita della cella e formattazione con LostFocus quando strErr viene valorizzato
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValueCassa = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(oApp.Tr(Me, 129544350562138672, strErr))
            End If

            'Viene controllato se all'interno di se stesso è presente il metodo specifico.
            'Il metodo specifico deve avere il nome COLUMNNAME_BEFORE. Es. CODDITT_BEFORE
            strMethods = "BeforeColUpdateCassa_" & e.Column.ColumnName.ToLower
            MI = Me.GetType().GetMethod(strMethods)
            If Not MI Is Nothing Then
                MI.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub 'BeforeColUpdateCassa

    ''' <summary>
    ''' Validates the proposed cash account against anagra and Testconto. On failure it shows the
    ''' message and sets ProposedValue back to the current account, so the change is cancelled
    ''' without an exception; on success it fills xx_cdescr. A proposed 0 clears the description and
    ''' is accepted.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateCassa_xx_cconto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Dim dttWrk As New DataTable
        Dim strErr As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_cdescr") = ""
                Exit Sub
            End If

            If Not oCldCorr.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "anagra", "N", strDescr, dttWrk) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129544350694853515, "Codice sottoconto non corretto")))
                dttWrk.Clear()
                ' Resetting ProposedValue inside ColumnChanging makes the row keep its previous
                ' account.
                e.ProposedValue = e.Row("xx_cconto")
                Exit Sub
            End If

            If Not Testconto(dttWrk, strErr) Then
                dttWrk.Clear()
                ThrowRemoteEvent(New NTSEventArgs("", strErr))
                e.ProposedValue = e.Row("xx_cconto")
                Exit Sub
            End If

            e.Row("xx_cdescr") = strDescr

            dttWrk.Clear()

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged handler for CASSAGG, with the same marker test, GRIAGG event and per-column
    ''' dispatch as AfterColUpdateDays.
    ''' </summary>
    Public Overridable Sub AfterColUpdateCassa(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim MI As System.Reflection.MethodInfo
        Dim strMethods As String

        Try

            If strPrevCelValueCassa.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValueCassa = strPrevCelValueCassa.Remove(strPrevCelValueCassa.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length - 1)
                Exit Sub
            End If

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            'Viene controllato se all'interno di se stesso è presente il metodo specifico.
            'Il metodo specifico deve avere il nome COLUMNNAME_AFTER. Es. CODDITT_AFTER
            strMethods = "AfterColUpdateCassa_" & e.Column.ColumnName.ToLower
            MI = Me.GetType().GetMethod(strMethods)
            If Not MI Is Nothing Then
                MI.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same as OnAddNewCassa for RICAVGG, except that the target is the sum of the day's four net
    ''' amounts rather than xx_totale. Example: imp1 100 and imp2 50 with an existing revenue row of
    ''' 120 prefill 30.
    ''' </summary>
    Public Overridable Sub OnAddNewRicav(sender As Object, e As DataColumnChangeEventArgs)
        Dim nTotale As Decimal = 0
        Dim dtrTmp() As DataRow = Nothing
        Dim evIn As NTSEventArgs
        Dim i As Integer = 0

        Try

            evIn = New NTSEventArgs("GRCORRDAY:", "")
            ThrowRemoteEvent(evIn)

            If NTSCInt(evIn.RetValue) = 0 Then
                Throw New NTSException(oApp.Tr(Me, 129775879527220205, "BNCGCORR non ha restituito il numero del giorno per poterlo inserire nella nuova riga di CASSA/RICAVI"))
            End If

            e.Row("xx_rgg") = NTSCInt(evIn.RetValue)

            'Aggancio tabella Days per la quadratura del totale
            If NTSCDec(e.Row("xx_rimporto")) = 0 Then
                dtrTmp = dsShared.Tables("DAYS").Select("xx_gg = " & NTSCInt(evIn.RetValue).ToString)
                If dtrTmp.Length > 0 Then
                    ' Net amounts only; the VAT of the day stays out of the revenue target.
                    For i = 1 To 4
                        nTotale += NTSCDec(dtrTmp(0)("xx_imp" & i.ToString))
                    Next
                    dtrTmp = dsShared.Tables("RICAVGG").Select("xx_rgg = " & NTSCInt(evIn.RetValue).ToString)
                    For i = 0 To dtrTmp.Length - 1
                        nTotale -= NTSCDec(dtrTmp(i)("xx_rimporto"))
                    Next
                    e.Row("xx_rimporto") = nTotale
                End If
            End If
        Catch EX As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(EX, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(EX, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanging handler for RICAVGG, with the same scheme as BeforeColUpdateCassa: a row
    ''' whose xx_rgg is 0 is completed by OnAddNewRicav, then the unchanged-value marker,
    ''' CheckCellaShort and the per-column dispatch follow.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateRicav(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim MI As System.Reflection.MethodInfo
        Dim strMethods As String

        Try

            ' Any column change on a row without day, except xx_rgg itself, completes the row
            ' first.
            If NTSCInt(e.Row.Item("xx_rgg")) = 0 And Not e.Column.ColumnName = "xx_rgg" Then
                OnAddNewRicav(sender, e)
            End If

            'Test valore prima dell'uscita della cella e formattazione con LostFocus quando strErr viene valorizzato
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValueRicav = e.Column.ColumnName.ToUpper & ";"
                'Catch dei LostFocus delle celle (fatti per la formattazione o la selezione e p er il refresh della descr. dei valori).
                Exit Sub
            End If

            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(oApp.Tr(Me, 129544350580771484, strErr))
            End If

            'Viene controllato se all'interno di se stesso è presente il metodo specifico.
            'Il metodo specifico deve avere il nome COLUMNNAME_BEFORE. Es. CODDITT_BEFORE
            strMethods = "BeforeColUpdateRicav_" & e.Column.ColumnName.ToLower
            MI = Me.GetType().GetMethod(strMethods)
            If Not MI Is Nothing Then
                MI.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub 'BeforeColUpdateRicav

    ''' <summary>
    ''' Validates the proposed revenue account against anagra and Testconto, with the same outcome
    ''' as BeforeColUpdateCassa_xx_cconto: on failure the change is cancelled by restoring
    ''' ProposedValue, on success xx_rdescr is filled, and 0 clears the description.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateRicav_xx_rconto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Dim dttWrk As New DataTable
        Dim strErr As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_rdescr") = ""
                Exit Sub
            End If

            If Not oCldCorr.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "anagra", "N", strDescr, dttWrk) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129544350712294922, "Codice sottoconto non corretto")))
                dttWrk.Clear()
                ' Restoring ProposedValue makes the row keep its previous account without raising.
                e.ProposedValue = e.Row("xx_rconto")
                Exit Sub
            End If

            If Not Testconto(dttWrk, strErr) Then
                dttWrk.Clear()
                ThrowRemoteEvent(New NTSEventArgs("", strErr))
                e.ProposedValue = e.Row("xx_rconto")
                Exit Sub
            End If

            e.Row("xx_rdescr") = strDescr

            dttWrk.Clear()

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged handler for RICAVGG, with the same marker test, GRIAGG event and per-column
    ''' dispatch as AfterColUpdateDays.
    ''' </summary>
    Public Overridable Sub AfterColUpdateRicav(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim MI As System.Reflection.MethodInfo
        Dim strMethods As String

        Try

            If strPrevCelValueRicav.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValueRicav = strPrevCelValueRicav.Remove(strPrevCelValueRicav.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length - 1)
                Exit Sub
            End If

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            'Viene controllato se all'interno di se stesso è presente il metodo specifico.
            'Il metodo specifico deve avere il nome COLUMNNAME_AFTER. Es. CODDITT_AFTER
            strMethods = "AfterColUpdateRicav_" & e.Column.ColumnName.ToLower
            MI = Me.GetType().GetMethod(strMethods)
            If Not MI Is Nothing Then
                MI.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when saving must be stopped: when strDatreg is later than the activation key's
    ''' expiry date, or when the key is a demo (Demo S) and the data layer reports more than 1200
    ''' PRINOT records. Each case raises its own message first. Example: with a demo key, 1201
    ''' records block and 1200 do not.
    ''' </summary>
    Public Overridable Function CheckExpireDate() As Boolean

        'Variabili
        Dim nRecord As Integer = 0

        Try
            '/*
            '*** Verifica data di scadenza della chiave di attivazione
            '*/
            If NTSCDate(strDatreg) > NTSCDate(oApp.ActKey.DataScad) Then
                ' The comparison uses strDatreg, the month-end date of the registration, for every
                ' day being saved.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129544350405898437, "La data della registrazione, che si cerca di salvare, (|" & NTSCDate(strDatreg).ToShortDateString & "|) è succesiva alla data di scadenza della chiave di attivazione del programma (|" & NTSCDate(oApp.ActKey.DataScad).ToShortDateString & "|)." & vbCrLf & vbCrLf & "Impossibile proseguire.")))
                CheckExpireDate = True : Exit Function
            Else

                '/*
                '*** Verifica che la Demo non irrompa il blocco dei 1200 elementi inseribili
                '*** sulla tabella PRINOT (anche per UNIFORM). (BackOffice)
                '*** La verifica vale per tutti i tipi di upgrade.
                '*/
                If oApp.ActKey.Demo = "S" Then
                    ' Counted only for demo keys; other keys skip the query.
                    nRecord = oCldCorr.GetPrinotNRecord
                    If nRecord > 1200 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128000086982056896, "Questa è una versione dimostrativa del prodotto pertanto non consente di inserire oltre i 1200 movimenti contabili: attualmente sono presenti |" & nRecord & "| movimenti." & vbNewLine & vbNewLine & "Impossibile proseguire.")))
                        CheckExpireDate = True
                        Exit Function
                    End If
                End If

            End If

            CheckExpireDate = False

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", Me.oApp.InfoError)))
            End If
        End Try

    End Function

End Class
