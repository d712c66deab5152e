' Drives a dialog that collects selection criteria for an activity-progress registration and hands
' them back to the caller through the shared CLEPMAVUT entity. Init stores the menu, application
' and company and builds the form, and InitEntity attaches the entity. Both must run before the
' form loads, because the Load handler reads oCleAvut to choose between the "new" and "open"
' layouts and to prefill fields. On OK the checks matching the mode run, every field is copied
' into the entity and bAnnullato is cleared. In "new" mode the two filter checkboxes are saved to
' the user's recent settings whenever the form closes.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LOGS

Public Class FRMPMSEOM
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity shared with the caller: Load reads its mode flag and defaults from it, and
    ''' cmdOK_Click writes the chosen criteria back into it.
    ''' </summary>
    Public oCleAvut As CLEPMAVUT
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Starts True and is set to False only at the end of a fully validated cmdOK_Click, so closing
    ''' through Cancel, the window box or any check that fails leaves it True for the caller to
    ''' read.
    ''' </summary>
    Public bAnnullato As Boolean = True

    ''' <summary>
    ''' Returns True on every path. InitializeComponent runs only after the menu, application and
    ''' company are stored.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty company argument falls back to the application's current company, so
        ' DittaCorrente is never left unset by this method.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        '----------- Form initialize
        InitializeComponent()
        ' Taken after InitializeComponent so the designed size becomes the smallest size the user
        ' can shrink the window to.
        Me.MinimumSize = Me.Size
        '----------- End form initialize

        Init = True

    End Function

#Region " Dichiarazione e inizializzazione Entity "

    ''' <summary>
    ''' Must be called before the form is shown, since the Load, FormClosing and OK handlers all
    ''' dereference oCleAvut. Each call adds one more RemoteEvent handler, so calling it twice on
    ''' the same entity makes GestisciEventiEntity run twice per event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleAvut As CLEPMAVUT)

        Me.oCleAvut = cleAvut

        'Dichiaro gestore remote event
        AddHandler Me.oCleAvut.RemoteEvent, AddressOf Me.GestisciEventiEntity

    End Sub

#End Region

    ''' <summary>
    ''' Gives each editor and checkbox its label and limits, then leaves the date-range editors
    ''' disabled until their filter checkbox is ticked.
    ''' </summary>
    Public Overridable Sub InitControls()

        Dim Ex As System.Exception
        Dim strErrore As String

        ' The begin/end pair brackets all control setup. The closing call sits after the Try
        ' block, so it still runs when a setup call throws and the error is only logged.
        InitControlsBeginEndInit(Me, False)

        Try

            ckPreventivi.NTSSetParam(oMenu, oApp.Tr(Me, 129609216747390567, "Solo di prev. approvati"), "S", "N")
            ckRilasciati.NTSSetParam(oMenu, oApp.Tr(Me, 129609759794375000, "Solo rilasciate"), "S", "N")

            edAdatafineprogrammata.NTSSetParam(oMenu, oApp.Tr(Me, 129609216747547026, "a data fine programm.:"), True)
            edDadatafineprogrammata.NTSSetParam(oMenu, oApp.Tr(Me, 129609216747859944, "Da data fine programm.:"), True)
            ckDatafineprogrammata.NTSSetParam(oMenu, oApp.Tr(Me, 129609216748172862, "Filtra per data fine programmata"), "S", "N")
            edAdatafineprevista.NTSSetParam(oMenu, oApp.Tr(Me, 129609216748329321, "a data fine prevista:"), True)
            edDadatafineprevista.NTSSetParam(oMenu, oApp.Tr(Me, 129609216748642239, "Da data fine prevista:"), True)
            ckDatafineprevista.NTSSetParam(oMenu, oApp.Tr(Me, 129609216748955157, "Filtra per data fine prevista"), "S", "N")

            edCodcope.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129609216750050370, "Codice operaio"), 125)
            edComme.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129609216750206829, "Codice commessa"), 10)

            edAlfdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129609216750363288, "/"), SerieMaxLen)
            edNumdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129609216750832665, "Numero/Serie documento"), "0")
            edDatregfin.NTSSetParam(oMenu, oApp.Tr(Me, 129609216751145583, "alla registrazione del:"), True)
            edDatregini.NTSSetParam(oMenu, oApp.Tr(Me, 129609216751458501, "Dalla registrazione del:"), True)
            ' The year editor is given the same 1900–2099 bounds that Load uses to decide whether
            ' the entity's year can be shown.
            edEscomp.NTSSetParam(oMenu, oApp.Tr(Me, 129609216751771419, "Eserc. di comp."), "0", 4, 1900, 2099)
            edDatreg.NTSSetParam(oMenu, oApp.Tr(Me, 129609216751927878, "Data registrazione"), True)

            ' Both date-range pairs start disabled; the CheckedChanged handlers of
            ' ckDatafineprevista and ckDatafineprogrammata are what enable and fill them.
            edDadatafineprevista.Enabled = False
            edAdatafineprevista.Enabled = False
            edAdatafineprogrammata.Enabled = False
            edDadatafineprogrammata.Enabled = False

            NTSScriptExec("InitControls", Me, Nothing)

        Catch Ex

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Fills the controls from the entity. The mode flag bSeomNuovo picks one of two layouts, and
    ''' that same flag later decides which checks cmdOK_Click runs and whether FormClosing saves
    ''' settings.
    ''' </summary>
    Public Overridable Sub FRMPMSEOM_Load(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Ex As System.Exception
        Dim strErrore As String

        Try

            InitControls()
            ' Number 0 and a single-space series are the "no document" defaults. cmdOK_Click keeps
            ' an empty series as one space in the same way.
            edNumdoc.Text = "0"
            edAlfdoc.Text = " "

            'altimenti si fa picciare la querystr sul numero documento/serie

            If oCleAvut.nEscomp < 1900 Or oCleAvut.nEscomp > 2099 Then
                edEscomp.Text = NTSCStr(Now.Year)
            Else
                edEscomp.Text = NTSCStr(oCleAvut.nEscomp)
            End If

            edComme.Text = "0"

            ckDatafineprevista.Checked = False
            ckDatafineprogrammata.Checked = False

            edDadatafineprevista.Text = ""
            edAdatafineprevista.Text = ""
            edDadatafineprogrammata.Text = ""
            edAdatafineprogrammata.Text = ""

            ' "Open" mode: the registration date range is preset to the widest span
            ' 01/01/1900–31/12/2099, so CheckIntervalli passes unless the user narrows it badly.
            ' The due-date filters and the activity frame are switched off.
            If Not oCleAvut.bSeomNuovo = True Then  ' La maschera è richiamato dall' ADDWND cicla rapide di apri

                edCodcope.Text = NTSCStr(oCleAvut.nSeomCodcope)
                edDatregini.Text = IntSetDate("01/01/1900")
                edDatregfin.Text = IntSetDate("31/12/2099")
                edDatreg.Text = ""
                ' An operator code of 0 from the entity is handled through GctlSetVisEnab. A
                ' non-zero code is shown locked, so the operator cannot be changed from this form.
                If oCleAvut.nSeomCodcope = 0 Then
                    GctlSetVisEnab(edCodcope, False)
                Else
                    edCodcope.Enabled = False
                End If

                GctlSetVisEnab(edDatregini, False)
                GctlSetVisEnab(edDatregfin, False)
                edDatreg.Enabled = False
                ckDatafineprevista.Enabled = False
                ckDatafineprogrammata.Enabled = False

                fmAttività.Visible = False

            Else

                ' "New" mode: the registration date defaults to today, the range fields are
                ' cleared and disabled, and the activity frame with its two filter checkboxes is
                ' shown.
                edCodcope.Text = NTSCStr(oCleAvut.nSeomCodcope)
                edDatregini.Text = ""
                edDatregfin.Text = ""
                edDatreg.Text = Now.ToShortDateString
                If oCleAvut.nSeomCodcope = 0 Then
                    GctlSetVisEnab(edCodcope, False)
                Else
                    edCodcope.Enabled = False
                End If
                edDatregini.Enabled = False
                edDatregfin.Enabled = False
                GctlSetVisEnab(edDatreg, False)
                GctlSetVisEnab(ckDatafineprevista, False)
                GctlSetVisEnab(ckDatafineprogrammata, False)

                fmAttività.Visible = True

                ' The stored "only released" choice is read back. When nothing is stored, the
                ' default is "S" or "N" according to the entity's bPMSoloTaskRilasciatiOM flag.
                oCleAvut.strApplicafiltrosolorilasciati = oMenu.GetSettingBus("BSPMAVUT", "RECENT", ".", "Applica_Filtro_SoloRilasciati", NTSCStr(IIf(oCleAvut.bPMSoloTaskRilasciatiOM = True, "S", "N")), " ", NTSCStr(IIf(oCleAvut.bPMSoloTaskRilasciatiOM = True, "S", "N")))
                If oCleAvut.strApplicafiltrosolorilasciati = "S" Then
                    ckRilasciati.Checked = True
                Else
                    ckRilasciati.Checked = False
                End If

                ' The "only approved estimates" filter defaults to "S" when no setting is stored.
                oCleAvut.strApplicafiltroprevapprovati = oMenu.GetSettingBus("BSPMAVUT", "RECENT", ".", "Applica_Filtro_PrevAppr", "S", " ", "S")
                If oCleAvut.strApplicafiltroprevapprovati = "S" Then
                    ckPreventivi.Checked = True
                Else
                    ckPreventivi.Checked = False
                End If
            End If


            If Not oCleAvut.bSeomNuovo = True Then
                Me.Text = "Apri registrazione di Avanzamento Attività"
            Else
                Me.Text = "Nuova registrazione di Avanzamento Attività"
            End If

            ' Runs after all defaults and enable states are set.
            GctlSetRoules()

        Catch Ex

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Saves both filter checkboxes only in "new" mode, and on every close, Cancel included. This
    ''' keeps the recent settings in step with what Load reads back under the same keys.
    ''' </summary>
    Public Overridable Sub FRMPMSEOM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim Ex As System.Exception
        Dim strErrore As String

        Try
            If oCleAvut.bSeomNuovo = True Then
                If ckRilasciati.Checked Then
                    oCleAvut.strApplicafiltrosolorilasciati = "S"
                Else
                    oCleAvut.strApplicafiltrosolorilasciati = "N"
                End If
                oMenu.SaveSettingBus("BSPMAVUT", "RECENT", ".", "Applica_Filtro_SoloRilasciati", oCleAvut.strApplicafiltrosolorilasciati, " ", ".S.", ".N.", ".N.")

                If ckPreventivi.Checked Then
                    oCleAvut.strApplicafiltroprevapprovati = "S"
                Else
                    oCleAvut.strApplicafiltroprevapprovati = "N"
                End If
                oMenu.SaveSettingBus("BSPMAVUT", "RECENT", ".", "Applica_Filtro_PrevAppr", oCleAvut.strApplicafiltroprevapprovati, " ", ".S.", ".N.", ".N.")
            End If

        Catch Ex

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Only a bare F5, with no Ctrl, Alt or Shift, opens the zoom. The key is marked handled so it
    ''' is not processed further.
    ''' </summary>
    Public Overridable Sub FRMPMSEOM_KeyDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim oActiveControl As Control

        oActiveControl = Nothing
        Try

            If e.KeyCode = Keys.F5 And e.Control = False And e.Alt = False And e.Shift = False Then
                Zoom()
                e.Handled = True
                Exit Sub
            End If

        Catch Ex As Exception

            Dim strErrore As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

#Region " Dichiarazione costanti "

#End Region

#Region " Dichiarazione Controls "

    ''' <summary>
    ''' Ticking the box fills the range with the full 01/01/1900–31/12/2099 span so CheckIntervalli2
    ''' passes at once. Unticking clears and disables both editors, so the entity later receives
    ''' empty strings for this range.
    ''' </summary>
    Public Overridable Sub ckDatafineprevista_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckDatafineprevista.CheckedChanged

        Try

            If ckDatafineprevista.Checked = True Then
                GctlSetVisEnab(edDadatafineprevista, False)
                edDadatafineprevista.Text = IntSetDate("01/01/1900")
                GctlSetVisEnab(edAdatafineprevista, False)
                edAdatafineprevista.Text = IntSetDate("31/12/2099")
                edDadatafineprevista.Focus()
            Else
                edDadatafineprevista.Enabled = False
                edDadatafineprevista.Text = ""
                edAdatafineprevista.Enabled = False
                edAdatafineprevista.Text = ""
            End If

        Catch Ex As Exception

            Dim strErrore As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Same behaviour as the due-date handler, applied to the programmed end-date range that
    ''' CheckIntervalli3 checks.
    ''' </summary>
    Public Overridable Sub ckDatafineprogrammata_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckDatafineprogrammata.CheckedChanged

        Try

            If ckDatafineprogrammata.Checked = True Then
                GctlSetVisEnab(edDadatafineprogrammata, False)
                edDadatafineprogrammata.Text = IntSetDate("01/01/1900")
                GctlSetVisEnab(edAdatafineprogrammata, False)
                edAdatafineprogrammata.Text = IntSetDate("31/12/2099")
                edDadatafineprogrammata.Focus()
            Else
                edDadatafineprogrammata.Enabled = False
                edDadatafineprogrammata.Text = ""
                edAdatafineprogrammata.Enabled = False
                edAdatafineprogrammata.Text = ""
            End If

        Catch Ex As Exception

            Dim strErrore As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the job number in COMMESS for the current company and shows its description in the
    ''' label. A value of 0 counts as "no job" and just clears the label.
    ''' </summary>
    Public Overridable Sub edComme_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edComme.Validated

        Dim strErrore As String
        Dim dtValCodice As System.Data.DataTable = Nothing
        Dim strDescrizioneCodice As String = ""

        Try

            If NTSCInt(edComme.Text) = 0 Then
                lbXxComme.Text = ""
            Else

                ' On a failed lookup the label is cleared but the typed number is left in place,
                ' and cmdOK_Click copies it into the entity as entered.
                If Not oMenu.ValCodiceDb(edComme.Text, DittaCorrente, "COMMESS", "N", strDescrizioneCodice, dtValCodice, "", "", "") Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 129609011048442277, "Commessa inesistente"))
                    lbXxComme.Text = ""

                Else

                    lbXxComme.Text = strDescrizioneCodice

                End If

            End If

        Catch Ex As Exception

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the operator description label from TABCOPE. cmdOK_Click copies this label text into
    ''' strSeomDesCodCope, so the description sent back is whatever this handler last displayed.
    ''' </summary>
    Public Overridable Sub edCodcope_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodcope.Validated

        Dim strErrore As String
        Dim dtValCodice As System.Data.DataTable = Nothing
        Dim strDescrizioneCodice As String = ""

        Try

            If NTSCInt(edCodcope.Text) = 0 Then
                lbXxCodcope.Text = ""
            Else

                If Not oMenu.ValCodiceDb(edCodcope.Text, DittaCorrente, "TABCOPE", "N", strDescrizioneCodice, dtValCodice, "", "", "") Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 129609196714536666, "Codice operaio inesistente"))
                    lbXxCodcope.Text = ""

                Else

                    lbXxCodcope.Text = strDescrizioneCodice

                End If

            End If

        Catch Ex As Exception

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Passes the series to TestSerieMaxLen and writes the text back only when the result differs,
    ''' so an unchanged value does not retrigger text-change handling.
    ''' </summary>
    Public Overridable Sub edAlfdoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlfdoc.Validated

        Dim strAppo As String = ""

        Try

            'Se trovo una serie di lunghezza maggiore a quella impostata, tronco a destra la serie alla lunghezza massima
            strAppo = TestSerieMaxLen(edAlfdoc.Text, False)
            If Not strAppo = edAlfdoc.Text Then
                edAlfdoc.Text = strAppo
            End If

        Catch Ex As Exception

            Dim strErrore As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs the checks for the current mode, and any failure exits before the entity is touched,
    ''' leaving bAnnullato True. Only when every check passes are all fields copied, bAnnullato
    ''' cleared and the form closed.
    ''' </summary>
    Public Overridable Sub cmdOK_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim Ex As System.Exception
        Dim strErrore As String
        Dim strAppo As String = ""

        Try

            If oCleAvut.bSeomNuovo = True Then
                ' The operator is required only when its editor is enabled; a locked, prefilled
                ' operator skips this check.
                If edCodcope.Enabled = True Then
                    If NTSCInt(edCodcope.Text) = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129609027838011687, "Codice Operaio obbligatorio."))
                        edCodcope.Focus()
                        Exit Sub
                    End If
                End If
                ' In "new" mode each due-date range is checked only when its box is ticked. The
                ' registration date range is not checked here because it is disabled and empty in
                ' this mode.
                If ckDatafineprevista.Checked = True Then
                    If CheckIntervalli2() = False Then
                        Exit Sub
                    End If
                End If
                If ckDatafineprogrammata.Checked = True Then
                    If CheckIntervalli3() = False Then
                        Exit Sub
                    End If
                End If
            Else
                If edCodcope.Enabled = True Then
                    If NTSCInt(edCodcope.Text) = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129609027994554147, "Codice Operaio obbligatorio."))
                        edCodcope.Focus()
                        Exit Sub
                    End If
                End If
                ' In "open" mode the registration date range is always checked.
                If CheckIntervalli() = False Then
                    Exit Sub
                End If
            End If

            ' From here every field is copied, including the ranges of unticked filters. Those
            ' arrive as empty strings, and the b… flags tell the entity whether to use them.
            oCleAvut.strSeomDatreg = edDatreg.Text()
            oCleAvut.nSeomEscomp = NTSCInt(edEscomp.Text)
            oCleAvut.lSeomComme = NTSCInt(edComme.Text)
            oCleAvut.nSeomCodcope = NTSCInt(edCodcope.Text)
            oCleAvut.strSeomDesCodCope = lbXxCodcope.Text

            oCleAvut.strSeomDatregini = edDatregini.Text
            oCleAvut.strSeomDatregfin = edDatregfin.Text


            oCleAvut.lSeomNumdoc = NTSCInt(edNumdoc.Text)
            oCleAvut.strSeomAlfdoc = edAlfdoc.Text

            ' An empty series is stored as a single space, matching the default Load puts in the
            ' editor.
            If oCleAvut.strSeomAlfdoc = "" Then
                oCleAvut.strSeomAlfdoc = " "
            End If


            If ckDatafineprevista.Checked = True Then
                oCleAvut.bSeomDatafineprevista = True
            Else
                oCleAvut.bSeomDatafineprevista = False
            End If
            oCleAvut.strSeomDatfinprevini = edDadatafineprevista.Text
            oCleAvut.strSeomDatfinprevfin = edAdatafineprevista.Text


            If ckDatafineprogrammata.Checked = True Then
                oCleAvut.bSeomDatafineprogrammata = True
            Else
                oCleAvut.bSeomDatafineprogrammata = False
            End If
            oCleAvut.strSeomDatfinprogini = edDadatafineprogrammata.Text
            oCleAvut.strSeomDatfinprogfin = edAdatafineprogrammata.Text


            If ckRilasciati.Checked = True Then
                oCleAvut.bSeomSolorilasciati = True
            Else
                oCleAvut.bSeomSolorilasciati = False
            End If


            If ckPreventivi.Checked = True Then
                oCleAvut.bSeomPrevapprovati = True
            Else
                oCleAvut.bSeomPrevapprovati = False
            End If

            bAnnullato = False

            Me.Close()

        Catch Ex

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' Keeps the control that has focus, runs the standard zoom, then gives focus back to that
    ''' control. With nothing focused it does nothing.
    ''' </summary>
    Public Overridable Sub Zoom()

        Dim ctlControl As Control
        Dim oParam As New CLE__PATB

        Try

            ctlControl = NTSFindControlFocused(Me)

            If ctlControl Is Nothing Then
                Exit Sub
            End If

            NTSCallStandardZoom()

            ctlControl.Focus()
            Exit Sub


        Catch Ex As Exception

            Dim strErrore As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try


    End Sub

    ''' <summary>
    ''' The checks run in order: empty start, then empty end, then start after end. The first
    ''' failure shows a message, resets only the fields involved and returns False. Example: start
    ''' 31/12/2020 and end 01/01/2020 reach the third test, so both fields reset to 01/01/1900 and
    ''' 31/12/2099. If an exception is logged, no Return runs and the function yields False, so OK
    ''' is blocked.
    ''' </summary>
    Public Overridable Function CheckIntervalli() As Boolean

        Dim strErrore As String

        Try

            If (edDatregini.Text = "") Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609109860167004, "La data inserita nel campo 'Dalla registrazione del:' non è valida."))
                edDatregini.Text = IntSetDate("01/01/1900")
                Return False

            ElseIf (edDatregfin.Text = "") Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609109695309136, "La data inserita nel campo 'alla registrazione del:' non è valida."))
                edDatregfin.Text = IntSetDate("31/12/2099")
                Return False

            ElseIf (NTSCDate(edDatregini.Text) > NTSCDate(edDatregfin.Text)) Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609110093036578, "La data di registrazione di partenza non può essere superiore a quella di arrivo."))
                edDatregini.Text = IntSetDate("01/01/1900")
                edDatregfin.Text = IntSetDate("31/12/2099")
                Return False

            Else

                Return True

            End If

        Catch Ex As Exception

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Same three ordered checks and resets as CheckIntervalli, applied to the expected end-date
    ''' range. It is called only when ckDatafineprevista is ticked.
    ''' </summary>
    Public Overridable Function CheckIntervalli2() As Boolean

        Dim strErrore As String

        Try

            If (edDadatafineprevista.Text = "") Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609111341297356, "La data inserita nel campo 'Da data inizio prevista:' non è valida."))
                edDadatafineprevista.Text = IntSetDate("01/01/1900")
                Return False

            ElseIf (edAdatafineprevista.Text = "") Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609111401300051, "La data inserita nel campo 'a data fine prevista:' non è valida."))
                edAdatafineprevista.Text = IntSetDate("31/12/2099")
                Return False

            ElseIf (NTSCDate(edDadatafineprevista.Text) > NTSCDate(edAdatafineprevista.Text)) Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609111426679781, "La 'data fine prevista' di partenza non può essere superiore a quella di arrivo."))
                edDadatafineprevista.Text = IntSetDate("01/01/1900")
                edAdatafineprevista.Text = IntSetDate("31/12/2099")
                Return False

            Else

                Return True

            End If

        Catch Ex As Exception

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Same three ordered checks and resets, applied to the programmed end-date range. It is called
    ''' only when ckDatafineprogrammata is ticked.
    ''' </summary>
    Public Overridable Function CheckIntervalli3() As Boolean

        Dim strErrore As String

        Try

            If (edDadatafineprogrammata.Text = "") Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609113827570906, "La data inserita nel campo 'Da data inizio programmata:' non è valida."))
                edDadatafineprogrammata.Text = IntSetDate("01/01/1900")
                Return False

            ElseIf (edAdatafineprogrammata.Text = "") Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609113860627221, "La data inserita nel campo 'a data fine programmata:' non è valida."))
                edAdatafineprogrammata.Text = IntSetDate("31/12/2099")
                Return False

            ElseIf (NTSCDate(edDadatafineprogrammata.Text) > NTSCDate(edAdatafineprogrammata.Text)) Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129609113887103606, "La 'data fine programmata' di partenza non può essere superiore a quella di arrivo."))
                edDadatafineprogrammata.Text = IntSetDate("01/01/1900")
                edAdatafineprogrammata.Text = IntSetDate("31/12/2099")
                Return False

            Else

                Return True

            End If

        Catch Ex As Exception

            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

#End Region

End Class
