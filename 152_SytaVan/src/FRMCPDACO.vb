''' <summary>
''' A form that edits the header of one configurator held in a CLECPIMCO business object: the
''' insertion type, the box code, and five function codes with their descriptions. Init must run
''' first to set the menu, application and company and to build the controls, and InitEntity then
''' links the business object and initializes it. On Load, InitControls configures the controls and
''' InizializzaCampi copies the business values into them. Each edited field is validated on change,
''' and the old value is restored when it is rejected. OK writes every value back and clears
''' bDacoAnnullato, while Abort or any other close sets it, with the shared flag bControlBox telling
''' the two close routes apart.
''' </summary>
Public Class FRMCPDACO
    Inherits FRM__CHIL

    ' ***** Variabili collegate ai controls
    Public oCleDaco As CLECPIMCO

#Region " Codice generato dalla Progettazione Windows Form "

    ''' <summary>
    ''' Sets oMenu and oApp before InitializeComponent, so the designer code and later methods can
    ''' use them. The company falls back to oApp.Ditta when Ditta is empty, and DittaCorrente is
    ''' later passed to the zoom.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App ' scorciatoia

        ' Serve per le picture dei campi
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' Fixes the designer size as the lower limit, so the user can enlarge the form but never
        ' shrink it below its layout.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    ''' <summary>
    ''' Needs Init to have run first, because the business Init call reads the oApp and oMenu fields
    ''' rather than the Menu argument. The remote event handler is attached before the business
    ''' object is initialized, and the result of that initialization becomes the return value.
    ''' </summary>
    Public Function InitEntity(ByRef Menu As CLE__MENU, ByRef oCleDaco As CLECPIMCO) As Boolean
        ' Collegamento alla businness
        Me.oCleDaco = oCleDaco

        ' Remoting
        bRemoting = Menu.Remoting("BNCPDACO", strRemoteServer, strRemotePort)

        ' Intercetta gli eventi della lista
        AddHandler oCleDaco.RemoteEvent, AddressOf GestisciEventiEntity

        ' Si fa inizializzare la businness
        If oCleDaco.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " Metodi "

    ''' <summary>
    ''' Set to True at the end of Load. cmdOk and cmdAbort set it to False just before Close, so
    ''' FormClosing treats any close while it is still True (for example the window's close box) as
    ''' a cancel.
    ''' </summary>
    Public bControlBox As Boolean

    ''' <summary>
    ''' The Begin/End init calls bracket the setup. The closing call sits outside the Try, so it
    ''' still runs when a control setup throws and GestError has handled the error.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dtTipins As New DataTable

        InitControlsBeginEndInit(Me, False)

        Try

            ' Configurazione del combo tipo insieme
            dtTipins.Columns.Add("cod", GetType(String))
            ' The combo shows the "val" text and stores the "cod" letter. For example, choosing "a
            ' risposte multiple" gives SelectedValue "O", which cmdOk writes to strSe2pTipins.
            dtTipins.Columns.Add("val", GetType(String))
            dtTipins.Rows.Add("A", "a risposte alternative")
            dtTipins.Rows.Add("F", "a risposte facoltative")
            dtTipins.Rows.Add("O", "a risposte multiple")
            dtTipins.AcceptChanges()
            Me.cbTipoins.DataSource = dtTipins
            Me.cbTipoins.ValueMember = "cod"
            Me.cbTipoins.DisplayMember = "val"

            ' NtsTextbox
            edConfiguratore.NTSSetParam(oMenu, oApp.Tr(Me, 129845869866388208, "Cod. Configuratore"), 18, False)           ' Codice configuratore
            cbTipoins.NTSSetParam(oApp.Tr(Me, 129642919560257750, "Tipo insieme"))                                       ' Tipo inserimento caselle
            edCodcas.NTSSetParam(oMenu, oApp.Tr(Me, 129966030137777418, "Cod. Casella"), 18, True)                       ' Codice della casella
            ' The five function-code fields share the same table-based setup. Only their labels
            ' differ here, and the allowed kind of function is enforced later by each
            ' ValidatedAndChanged handler.
            edGencod.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129966030802328143, "Cod. Funzione per generazione codice articolo"), 352) ' Codice funzione generazione codice
            edGendes.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129966030598500063, "Cod. Funzione per generazione descrizione articolo"), 352) ' Codice funzione generazione descrizione
            edIniz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129966030641488338, "Cod. Funzione per inizializazione configurazione"), 352) ' Codice funzione inizializzazione configurazione
            edFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129966030671273483, "Cod. Funzione per validazione finale configurazione"), 352) ' Codice funzione validazione finale configurazione
            edPostcreaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129966030707933628, "Cod. Funzione di post-creazione articolo configurato"), 352) ' Codice funzione creaz articolo
            ' The last-update date field takes its lower and upper bounds from the two NTSCDate
            ' values.
            edDataultagg.NTSSetParam(oMenu, oApp.Tr(Me, 129845870879051152, "Data/ora ultimo aggiornamento"), True, "X", NTSCDate("01/01/1900"), NTSCDate("31/12/2099")) ' Data ora ultimo aggiornamento
            edOperatore.NTSSetParam(oMenu, oApp.Tr(Me, 129845871382062488, "Operatore modificatore"), 20)  ' Operatore che ha eseguito l'ultima modifica


            ' The script hook runs after the standard setup, so a script can override anything
            ' configured above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' InitControls must come before InizializzaCampi, because the combo needs its DataSource
    ''' before SelectedValue can match a code. If anything throws before bControlBox is set, the
    ''' flag keeps its default False, and a later close will not run cmdAbort.
    ''' </summary>
    Public Overridable Sub FRMCPDACO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            InitControls()

            NTSDisableEnterComeTab()

            '
            ' Inizializzazione dei controls specifici
            '
            Call InizializzaCampi()

            bControlBox = True

            ' Si setta regole e ruoli
            GctlSetRoules()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When the form closes by any route other than the two buttons, this handler runs cmdAbort,
    ''' which marks the record as cancelled. cmdAbort clears bControlBox before calling Close again,
    ''' so the nested FormClosing does not recurse.
    ''' </summary>
    Public Overridable Sub FRMCPDACP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If bControlBox = True Then cmdAbort_Click(sender, e)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only a plain F5 opens the zoom; any combination with Ctrl, Alt or Shift is ignored. Handled
    ''' stops the key from being processed further.
    ''' </summary>
    Public Overridable Sub FRMCPDACP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            '
            ' F5 -> Zoom sul controllo attivo
            '
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '
    ' ***** Procedura di inizializzazione dei dati nella maschera
    '
    Public Overridable Sub InizializzaCampi()
        Try
            ' Copies the business values into the controls. Numeric function codes are shown as
            ' text, and each description label is filled only when its code converts to a non-zero
            ' integer, so for a code of 0 the label is left as it was.
            edConfiguratore.Text = oCleDaco.strSe2pCodconf
            lbDesconfiguratore.Text = oCleDaco.strSe2pDescr

            cbTipoins.SelectedValue = oCleDaco.strSe2pTipins
            edCodcas.Text = oCleDaco.strSe2pCodins
            edGencod.Text = NTSCStr(oCleDaco.lSe2pFormgencod)
            If NTSCInt(edGencod.Text) <> 0 Then lbDesgencod.Text = oCleDaco.strSe2pDesformgencod
            edGendes.Text = NTSCStr(oCleDaco.lSe2pFormgendes)
            If NTSCInt(edGendes.Text) <> 0 Then lbDesgendes.Text = oCleDaco.strSe2pDesformgendes
            edIniz.Text = NTSCStr(oCleDaco.lSe2pInizconf)
            If NTSCInt(edIniz.Text) <> 0 Then lbDesiniz.Text = oCleDaco.strSe2pDesinizconf
            edFin.Text = NTSCStr(oCleDaco.lSe2pValconf)
            If NTSCInt(edFin.Text) <> 0 Then lbDesfin.Text = oCleDaco.strSe2pDesvalconf
            edPostcreaz.Text = NTSCStr(oCleDaco.lSe2pPostcreaz)
            If NTSCInt(edPostcreaz.Text) <> 0 Then lbDespostcreaz.Text = oCleDaco.strSe2pDespostcreaz
            edDataultagg.Text = oCleDaco.strSe2pUltagg
            edOperatore.Text = oCleDaco.strSe2pOpnome

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the checks in order: trim, then uniqueness, then allowed characters. A failure at any
    ''' step shows an error and puts back OldEditValue. Blank or whitespace-only input is normalized
    ''' to an empty string and skips both checks.
    ''' </summary>
    Public Overridable Sub edCodcas_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodcas.ValidatedAndChanged
        Dim dRows() As DataRow
        Dim bCaratValido As Boolean
        Dim nA As Integer

        Try

            If edCodcas.Text.Trim() <> "" Then
                edCodcas.Text = edCodcas.Text.Trim()
                ' Si controlla che non ci siano duplicazioni sul codice casella
                dRows = Me.oCleDaco.dsShared.Tables("CASELLX").Select("ca_codcas = " & CStrSQL(edCodcas.Text))
                If dRows.Length > 0 Then
                    oApp.MsgBoxErr("ATTENZIONE" & vbNewLine & "Il 'Cod.Casella' specificato non è univoco all'interno del configuratore.")
                    edCodcas.Text = NTSCStr(edCodcas.OldEditValue)
                Else
                    ' Si controlla che il Cod.Casella contenga solo caratteri alfanumerici
                    bCaratValido = True
                    ' Mid is 1-based, so the loop runs from 1 to the length. The allowed codes are
                    ' 48–57 (digits), 65–90 (upper case), 95 (underscore) and 97–122 (lower case).
                    ' For "AB-1", the "-" at position 3 has code 45, so the loop stops there and
                    ' the code is rejected.
                    For nA = 1 To Len(edCodcas.Text)
                        Select Case Asc(Mid(edCodcas.Text, nA, 1))
                            Case 48 To 57, 65 To 90, 95, 97 To 122
                                ' Caratteri alfanumerici
                            Case Else
                                bCaratValido = False
                                Exit For
                        End Select
                    Next nA
                    If bCaratValido = False Then
                        oApp.MsgBoxErr("ATTENZIONE" & vbNewLine & "Il 'Cod.Casella' può essere composto solo da:" & vbNewLine & "lettere, numeri ed il carattere '_'.")
                        edCodcas.Text = NTSCStr(edCodcas.OldEditValue)
                    End If
                End If
            Else
                edCodcas.Text = ""
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' A code of 0 just clears the description. Otherwise ValidaProcedura fills dtAp, and the code
    ''' is accepted only if it returns True, the table has rows, and the first row's pr_context is
    ''' "1". The description then comes from pr_descr of that row. Each rejection puts back
    ''' OldEditValue; the first one shows no message of its own here.
    ''' </summary>
    Public Overridable Sub edGencod_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edGencod.ValidatedAndChanged
        Dim dtAp As DataTable = New DataTable

        Try

            If NTSCInt(edGencod.Text) = 0 Then
                lbDesgencod.Text = ""
            Else
                ' Controllo codice funzione inserito
                If Not oCleDaco.ValidaProcedura(NTSCInt(edGencod.Text), dtAp) Then
                    edGencod.Text = NTSCStr(edGencod.OldEditValue)
                    Exit Sub
                End If

                If dtAp.Rows.Count = 0 Then
                    oApp.MsgBoxErr("'Cod. Funzione per generazione codice articolo' inesistente.")
                    edGencod.Text = NTSCStr(edGencod.OldEditValue)
                    Exit Sub
                End If

                If NTSCStr(dtAp.Rows(0).Item("pr_context")) <> "1" Then
                    oApp.MsgBoxErr("'Cod. Funzione per generazione codice articolo' non valido.")
                    edGencod.Text = NTSCStr(edGencod.OldEditValue)
                    Exit Sub
                End If

                lbDesgencod.Text = NTSCStr(dtAp.Rows(0).Item("pr_descr"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same checks as the code-generation field, but pr_context must be "2". pr_tipo is
    ''' not checked here either.
    ''' </summary>
    Public Overridable Sub edGendes_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edGendes.ValidatedAndChanged
        Dim dtAp As DataTable = New DataTable

        Try

            If NTSCInt(edGendes.Text) = 0 Then
                lbDesgendes.Text = ""
            Else
                ' Controllo codice funzione inserito
                If Not oCleDaco.ValidaProcedura(NTSCInt(edGendes.Text), dtAp) Then
                    edGendes.Text = NTSCStr(edGendes.OldEditValue)
                    Exit Sub
                End If

                If dtAp.Rows.Count = 0 Then
                    oApp.MsgBoxErr("'Cod. Funzione per generazione descrizione articolo' inesistente.")
                    edGendes.Text = NTSCStr(edGendes.OldEditValue)
                    Exit Sub
                End If

                If NTSCStr(dtAp.Rows(0).Item("pr_context")) <> "2" Then
                    oApp.MsgBoxErr("'Cod. Funzione per generazione descrizione articolo' non valido.")
                    edGendes.Text = NTSCStr(edGendes.OldEditValue)
                    Exit Sub
                End If

                lbDesgendes.Text = NTSCStr(dtAp.Rows(0).Item("pr_descr"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Besides the lookup checks, this field requires pr_context "E" and rejects pr_tipo "E". For
    ''' example, a row with context "E" and type "E" is reported as not valid, while context "E"
    ''' with any other type is accepted.
    ''' </summary>
    Public Overridable Sub edIniz_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edIniz.ValidatedAndChanged
        Dim dtAp As DataTable = New DataTable

        Try

            If NTSCInt(edIniz.Text) = 0 Then
                lbDesiniz.Text = ""
            Else
                ' Controllo codice funzione inserito
                If Not oCleDaco.ValidaProcedura(NTSCInt(edIniz.Text), dtAp) Then
                    edIniz.Text = NTSCStr(edIniz.OldEditValue)
                    Exit Sub
                End If

                If dtAp.Rows.Count = 0 Then
                    oApp.MsgBoxErr("'Cod. Funzione per inizializzazione configurazione' inesistente.")
                    edIniz.Text = NTSCStr(edIniz.OldEditValue)
                    Exit Sub
                End If

                If NTSCStr(dtAp.Rows(0).Item("pr_context")) <> "E" Or NTSCStr(dtAp.Rows(0).Item("pr_tipo")) = "E" Then
                    oApp.MsgBoxErr("'Cod. Funzione per inizializzazione configurazione' non valido.")
                    edIniz.Text = NTSCStr(edIniz.OldEditValue)
                    Exit Sub
                End If

                lbDesiniz.Text = NTSCStr(dtAp.Rows(0).Item("pr_descr"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Requires pr_context "3" and rejects pr_tipo "E", with the same restore-on-failure steps as
    ''' the other function fields.
    ''' </summary>
    Public Overridable Sub edFin_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edFin.ValidatedAndChanged
        Dim dtAp As DataTable = New DataTable

        Try

            If NTSCInt(edFin.Text) = 0 Then
                lbDesfin.Text = ""
            Else
                ' Controllo codice funzione inserito
                If Not oCleDaco.ValidaProcedura(NTSCInt(edFin.Text), dtAp) Then
                    edFin.Text = NTSCStr(edFin.OldEditValue)
                    Exit Sub
                End If

                If dtAp.Rows.Count = 0 Then
                    oApp.MsgBoxErr("'Cod. Funzione per validazione finale configurazione' inesistente.")
                    edFin.Text = NTSCStr(edFin.OldEditValue)
                    Exit Sub
                End If

                If NTSCStr(dtAp.Rows(0).Item("pr_context")) <> "3" Or NTSCStr(dtAp.Rows(0).Item("pr_tipo")) = "E" Then
                    oApp.MsgBoxErr("'Cod. Funzione per validazione finale configurazione' non valido.")
                    edFin.Text = NTSCStr(edFin.OldEditValue)
                    Exit Sub
                End If

                lbDesfin.Text = NTSCStr(dtAp.Rows(0).Item("pr_descr"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Requires pr_context "H" and rejects pr_tipo "E", with the same restore-on-failure steps as
    ''' the other function fields.
    ''' </summary>
    Public Overridable Sub edPostcreaz_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPostcreaz.ValidatedAndChanged
        Dim dtAp As DataTable = New DataTable

        Try

            If NTSCInt(edPostcreaz.Text) = 0 Then
                lbDespostcreaz.Text = ""
            Else
                ' Controllo codice funzione inserito
                If Not oCleDaco.ValidaProcedura(NTSCInt(edPostcreaz.Text), dtAp) Then
                    edPostcreaz.Text = NTSCStr(edPostcreaz.OldEditValue)
                    Exit Sub
                End If

                If dtAp.Rows.Count = 0 Then
                    oApp.MsgBoxErr("'Cod. Funzione di post-creazione articolo configurato' inesistente.")
                    edPostcreaz.Text = NTSCStr(edPostcreaz.OldEditValue)
                    Exit Sub
                End If

                If NTSCStr(dtAp.Rows(0).Item("pr_context")) <> "H" Or NTSCStr(dtAp.Rows(0).Item("pr_tipo")) = "E" Then
                    oApp.MsgBoxErr("'Cod. Funzione di post-creazione articolo configurato' non valido.")
                    edPostcreaz.Text = NTSCStr(edPostcreaz.OldEditValue)
                    Exit Sub
                End If

                lbDespostcreaz.Text = NTSCStr(dtAp.Rows(0).Item("pr_descr"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '
    ' ***** Funzione per il bottone di zoom
    '
    Public Overridable Sub Zoom()
        ' Picks the zoom from the focused field. Each of the five function fields passes an
        ' strTipoSezione equal to the pr_context its validator requires ("1", "2", "E", "3", "H"),
        ' so the lookup offers matching functions. Any other control gets the standard zoom, and
        ' focus returns to the original control afterwards.
        Dim oControlFocused As Windows.Forms.Control
        Dim oControlSave As Windows.Forms.Control = Nothing
        Dim oStrPat As New CLE__PATB

        Try
            oControlFocused = NTSFindControlFocused(Me)
            If oControlFocused Is Nothing Then
                'non viene visualizzato nessuno zoom qualora nessun controllo è attivo
                Exit Sub
            End If
            If edGencod.Focused Then
                'Lancio lo zoom standard/ntspat passandogli la stringa.
                Me.SetFastZoom(edGencod.Text, oStrPat)
                ' The zoom reads the current code from NTSZOOM.strIn and returns the chosen code
                ' in the same property.
                NTSZOOM.strIn = NTSCStr(edGencod.Text)

                'variabile di tipo xml utilizzata per customizzazione
                oStrPat.strTipoSezione = "1"
                ' The two article-generation fields pass strTipo "E", while initialization, final
                ' validation and post-creation pass "F".
                oStrPat.strTipo = "E"
                ' strCodart tells the zoom whether the configurator is new ("NUOVO:") or being
                ' opened ("APRI: "), based on bSe2pNuovo. strCodPdc carries the configurator code.
                If Me.oCleDaco.bSe2pNuovo Then
                    oStrPat.strCodart = "NUOVO:"
                Else
                    oStrPat.strCodart = "APRI: "
                End If
                oStrPat.strCodPdc = edConfiguratore.Text

                NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oStrPat)

                ' The field is written only when the zoom returned a different code, so an
                ' unchanged selection does not touch the text.
                If NTSZOOM.strIn <> edGencod.Text Then
                    edGencod.Text = NTSZOOM.strIn
                End If
            ElseIf edGendes.Focused Then
                Me.SetFastZoom(edGendes.Text, oStrPat)
                NTSZOOM.strIn = NTSCStr(edGendes.Text)

                oStrPat.strTipoSezione = "2"
                oStrPat.strTipo = "E"
                If Me.oCleDaco.bSe2pNuovo Then
                    oStrPat.strCodart = "NUOVO:"
                Else
                    oStrPat.strCodart = "APRI: "
                End If
                oStrPat.strCodPdc = edConfiguratore.Text

                NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oStrPat)

                If NTSZOOM.strIn <> edGendes.Text Then
                    edGendes.Text = NTSZOOM.strIn
                End If
            ElseIf edIniz.Focused Then
                Me.SetFastZoom(edIniz.Text, oStrPat)
                NTSZOOM.strIn = NTSCStr(edIniz.Text)

                oStrPat.strTipoSezione = "E"
                oStrPat.strTipo = "F"
                If Me.oCleDaco.bSe2pNuovo Then
                    oStrPat.strCodart = "NUOVO:"
                Else
                    oStrPat.strCodart = "APRI: "
                End If
                oStrPat.strCodPdc = edConfiguratore.Text

                NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oStrPat)

                If NTSZOOM.strIn <> edIniz.Text Then
                    edIniz.Text = NTSZOOM.strIn
                End If
            ElseIf edFin.Focused Then
                Me.SetFastZoom(edFin.Text, oStrPat)
                NTSZOOM.strIn = NTSCStr(edFin.Text)

                oStrPat.strTipoSezione = "3"
                oStrPat.strTipo = "F"
                If Me.oCleDaco.bSe2pNuovo Then
                    oStrPat.strCodart = "NUOVO:"
                Else
                    oStrPat.strCodart = "APRI: "
                End If
                oStrPat.strCodPdc = edConfiguratore.Text

                NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oStrPat)

                If NTSZOOM.strIn <> edFin.Text Then
                    edFin.Text = NTSZOOM.strIn
                End If

            ElseIf edPostcreaz.Focused Then
                Me.SetFastZoom(edPostcreaz.Text, oStrPat)
                NTSZOOM.strIn = NTSCStr(edPostcreaz.Text)

                oStrPat.strTipoSezione = "H"
                oStrPat.strTipo = "F"
                If Me.oCleDaco.bSe2pNuovo Then
                    oStrPat.strCodart = "NUOVO:"
                Else
                    oStrPat.strCodart = "APRI: "
                End If
                oStrPat.strCodPdc = edConfiguratore.Text

                NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oStrPat)

                If NTSZOOM.strIn <> edPostcreaz.Text Then
                    edPostcreaz.Text = NTSZOOM.strIn
                End If
            Else
                NTSCallStandardZoom()
            End If
            ' Focus goes back to the control that was active before the zoom, whichever branch
            ' ran.
            oControlFocused.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl comes first, so a pending edit in the focused field is validated, and
    ''' possibly reverted, before the values are read. Every field is then copied back, including
    ''' the description labels, so the business object gets the same descriptions the form showed.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try

            ' Si controlla il contenuto dell'ultimo controllo che ha perso il focus
            ValidaLastControl()

            ' Si aggiungono/modificano il dati
            oCleDaco.strSe2pCodconf = edConfiguratore.Text
            oCleDaco.strSe2pDescr = lbDesconfiguratore.Text
            oCleDaco.strSe2pTipins = cbTipoins.SelectedValue
            oCleDaco.strSe2pCodins = edCodcas.Text
            oCleDaco.lSe2pFormgencod = NTSCInt(edGencod.Text)
            oCleDaco.strSe2pDesformgencod = lbDesgencod.Text
            oCleDaco.lSe2pFormgendes = NTSCInt(edGendes.Text)
            oCleDaco.strSe2pDesformgendes = lbDesgendes.Text
            oCleDaco.lSe2pInizconf = NTSCInt(edIniz.Text)
            oCleDaco.strSe2pDesinizconf = lbDesiniz.Text
            oCleDaco.lSe2pValconf = NTSCInt(edFin.Text)
            oCleDaco.strSe2pDesvalconf = lbDesfin.Text
            oCleDaco.lSe2pPostcreaz = NTSCInt(edPostcreaz.Text)
            oCleDaco.strSe2pDespostcreaz = lbDespostcreaz.Text
            oCleDaco.strSe2pUltagg = edDataultagg.Text
            oCleDaco.strSe2pOpnome = edOperatore.Text
            ' False tells the caller that the edits were accepted.
            oCleDaco.bDacoAnnullato = False

            ' Cleared before Close, so FormClosing does not call cmdAbort and overwrite
            ' bDacoAnnullato with True.
            bControlBox = False

            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the edit as cancelled and leaves the business values unchanged. It is reached both
    ''' from the button and from FormClosing, and clearing bControlBox first stops the following
    ''' Close from re-entering it.
    ''' </summary>
    Public Overridable Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
        Try

            oCleDaco.bDacoAnnullato = True

            bControlBox = False

            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
