' Collects the filters and target settings for generating new customer commitments (Impegni) from
' existing offers, and hands them back to the caller through public fields. Init wires the menu,
' app and company, and builds the components. InitEntity attaches the CLECRGNIC entity, which
' validates codes and checks that matching offers exist. Load configures the controls and applies
' defaults, and ActivatedFirst then overwrites them with wide date ranges and recently saved
' settings. cmdOk_Click runs the checks, saves the recent settings, copies every value into the
' Soff fields, sets bOk and closes. cmdOk_Click and Zoom use oCleGnic without a null check, so
' InitEntity has to run before the form is confirmed.
#Region " Imports"
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.NTSTIPI_OGGETTO
#End Region

''' <summary>
''' Child form used as a dialog: its result is only the set of public Soff fields, and bOk tells
''' whether they were filled by a confirmed OK.
''' </summary>
Public Class FRMCRSOFF

    Inherits FRM__CHIL

    ''' <summary>
    ''' Set from Init's Param argument.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' True only after cmdOk_Click passes every check; cmdAnnulla sets False, and closing the form
    ''' any other way leaves it at its current value (False unless set earlier).
    ''' </summary>
    Public bOk As Boolean
    ''' <summary>
    ''' Set by InitEntity; until then the code-validation handlers return without doing anything.
    ''' </summary>
    Public oCleGnic As CLECRGNIC
    ''' <summary>
    ''' Set in ActivatedFirst from bit 4 of the company's extended module flags; when True,
    ''' cmdOk_Click requires a TC year in 1900–2099 and a non-zero season.
    ''' </summary>
    Public bModTCO As Boolean = False
    'Output
    Public bSoffSerie As Boolean = False
    ''' <summary>
    ''' Holds " " rather than an empty string when no series was entered, because cmdOk_Click
    ''' replaces "" with a single space.
    ''' </summary>
    Public strSoffSerie As String = ""
    Public nSoffAnnooff As Integer = 0
    Public lSoffNumoff As Integer = 0
    Public nSoffRevisoff As Integer = 0
    Public strSoffDatordini As String = ""
    Public strSoffDatordfin As String = ""
    Public strSoffDatrilaini As String = ""
    Public strSoffDatrilafin As String = ""
    Public nSoffCodlead As Integer = 0
    Public nSoffCodagen As Integer = 0
    Public nSoffCodmast As Integer = 0
    ''' <summary>
    ''' True when opDatiDiOrigine is checked, otherwise False.
    ''' </summary>
    Public bSoffEreditaAnnoSerie As Boolean = False
    Public nSoffNewAnno As Integer = 0
    ''' <summary>
    ''' Despite its prefix this holds the series text, again " " when left blank.
    ''' </summary>
    Public nSoffNewSerie As String = ""
    Public strSoffNewDatord As String = ""
    ''' <summary>
    ''' Stays 0 if neither opValuta0 nor opValuta1 is checked when OK is pressed.
    ''' </summary>
    Public nSoffOptionOut As Integer = 0
    ' 1 = Usa il cambio della proposta dell'Offerta
    ' 2 = Determina il cambio alla data di elaborazione 
    ' 3 = In deroga verrà considerato il cambio più vicino a tale data.
    Public nSoffNewAnnoTC As Integer = 0
    Public nSoffNewStagione As Integer = 0
    Public nSoffNewMagazzino As Integer = 0
    ''' <summary>
    ''' 0 when no job (commessa) was chosen or the entered one failed validation.
    ''' </summary>
    Public lSoffNewCommessa As Integer = 0
    Public lSoffNewNum As Integer = 0

    ''' <summary>
    ''' Always returns True; SharedControls is accepted but not used here.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()
        ' Taken right after InitializeComponent, so the designed size becomes the minimum and the
        ' user can enlarge the form but not shrink it.
        MinimumSize = Size

        Return True
    End Function

    ''' <summary>
    ''' Each call adds another RemoteEvent subscription, so calling it twice makes
    ''' GestisciEventiEntity run twice per event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleGnor As CLECRGNIC)
        oCleGnic = cleGnor
        AddHandler oCleGnic.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

        Try


            ckSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128607823731718750, "Seleziona la serie"), "S", "N")
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128230023057467900, "Serie"), SerieMaxLen, True)
            ' The lower bound 1900 doubles as the "unset" value: ActivatedFirst replaces a 1900
            ' year with the current year.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129720482720951447, "Anno offerta"), "0", 4, 1900, 2099)
            edNumero.NTSSetParam(oMenu, oApp.Tr(Me, 129720482733101478, "Numero offerta"), "0", 9, 0, 999999999)
            edRevis.NTSSetParam(oMenu, oApp.Tr(Me, 129720482747407512, "Revisione offerta"), "0", 9, 0, 999999999)
            edDatordini.NTSSetParam(oMenu, oApp.Tr(Me, 128607823732187500, "Da data Offerta"), False)
            edDatordfin.NTSSetParam(oMenu, oApp.Tr(Me, 129296458007382812, "a data Offerta"), False)
            edDatrilaini.NTSSetParam(oMenu, oApp.Tr(Me, 129296458193769531, "Da data rilascio"), False)
            edDatrilafin.NTSSetParam(oMenu, oApp.Tr(Me, 129296458359287109, "a data rilascio"), False)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129296458617382812, "Lead (0 = tutti)"), 14)
            edCodagen.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129296458826191406, "Agente (0 = tutti)"), 69)
            edCodmast.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129297107065507124, "Mastro nuovi Clienti"), 202)

            opDatiDiOrigine.NTSSetParam(oMenu, oApp.Tr(Me, 128644905938946439, "Utilizza Anno/Serie/Data dell'Offerta di origine"), "S")
            opDatiImpostati.NTSSetParam(oMenu, oApp.Tr(Me, 129297963961269531, "Imposta Anno/Serie/Data sui nuovi Impegni"), "S")
            ' Lower bound is 0, not 1900, because opDatiDiOrigine writes "0" here; the 1900–2099
            ' check in cmdOk_Click only applies when opDatiImpostati is checked.
            edNewAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129297962314082031, "Anno"), "0", 4, 0, 2099)
            edNewSerie.NTSSetParam(oMenu, oApp.Tr(Me, 129308261581519532, "Serie"), SerieMaxLen, True)
            edNewDatord.NTSSetParam(oMenu, oApp.Tr(Me, 129298094545410156, "Data"), False)
            edNewAnnoTc.NTSSetParam(oMenu, oApp.Tr(Me, 129298154625410156, "Anno (TC)"), "0", 4, 0, 2099)
            edNewStagione.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129298154891455078, "Stagione"), 263)
            edNewMagazzino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129308281663681456, "Magazzino"), 200)

            opValuta0.NTSSetParam(oMenu, oApp.Tr(Me, 129310050827462644, "Usa il cambio della proposta dell'Offerta"), "S")
            opValuta1.NTSSetParam(oMenu, oApp.Tr(Me, 129310050983637824, "Determina il cambio alla data di elaborazione."), "S")
            ckDeroga.NTSSetParam(oMenu, oApp.Tr(Me, 129310051268365828, "In deroga verrà considerato il cambio più vicino a tale data."), "S", "N")
            edNewNum.NTSSetParam(oMenu, oApp.Tr(Me, 131012962695558960, "Numero"), "0", 9, 0, 999999999)
            edCommessa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131012962696362137, "Commessa"), 10)

            ' Named zoom used by Zoom when edCodmast has focus.
            edCodmast.NTSSetParamZoom("ZOOMTABMAST")
            ' Runs any script hook registered for InitControls after all controls are configured.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    '-----------------------------------------------------------------------------------------
    Public Overridable Sub FRMCORSOFF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Order matters: controls get their parameters first, then movement rules, then default
        ' values, so defaults are applied to already configured controls.
        Try

            'Inizializzazione delle variabili grafiche
            InitControls()
            'Inizializzazione delle regole di movimento
            GctlSetRoules()
            'Applica i valori di default ai campi dell'oggetto grafico
            GctlApplicaDefaultValue(False)
            ' Disattiva la pressione del tasto invio come avanzamento 
            NTSDisableEnterComeTab()

            ' tasto invio
            Me.AcceptButton = Me.cmdOk

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMCRSOFF_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Try

            ' Runs on first activation, after Load's defaults, so these wide ranges replace any
            ' defaults: 01/01/1900–31/12/2099 selects offers of any date.
            edDatordini.Text = IntSetDate("01/01/1900")
            edDatordfin.Text = IntSetDate("31/12/2099")
            edDatrilaini.Text = IntSetDate("01/01/1900")
            edDatrilafin.Text = IntSetDate("31/12/2099")
            ' Lead and agent 0 mean "all", as the field labels state.
            edCodlead.Text = "0"
            edCodagen.Text = "0"
            If edAnno.Text = "1900" Then edAnno.Text = System.DateTime.Now.Year.ToString

            ' Restores the customer ledger code saved under BSCRSOFF by the last confirmed run; 0
            ' when nothing was saved.
            edCodmast.Text = NTSCInt(oMenu.GetSettingBusDitt(DittaCorrente, "BSCRSOFF", "RECENT", ".", "CodiceMastroCliente", "0", " ", "0")).ToString
            If NTSCInt(edCodmast.Text) <> 0 Then
                ' Runs the validation by hand so the description label is filled for the restored
                ' code.
                edCodmast_ValidatedAndChanged(edCodmast, Nothing)
            End If

            edNewAnno.Text = Now.Year.ToString
            edNewDatord.Text = Now.ToShortDateString

            ' Bitwise test of bit 4: flags 6 give 6 And 4 = 4, so the module is on; flags 3 give 3
            ' And 4 = 0, so the module is off.
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 4) = 0 Then
                bModTCO = False
                edNewAnnoTc.Text = "0"
                edNewStagione.Text = "0"
                edNewAnnoTc.Enabled = False
                edNewStagione.Enabled = False
            Else
                bModTCO = True
                ' Reads the new TC year and season from the Bsorgsor settings.
                edNewAnnoTc.Text = oMenu.GetSettingBus("Bsorgsor", "Recent", ".", "AnnoTCOrdineNuovo", "0", " ", "0")
                edNewStagione.Text = oMenu.GetSettingBus("Bsorgsor", "Recent", ".", "StagioneOrdineNuovo", "0", " ", "0")
                ' If either value is still 0, falls back to the TCO recent values, but only when
                ' the company has AttivaRecentTCO enabled; each field is refilled only if it is
                ' itself 0.
                If NTSCInt(edNewAnnoTc.Text) = 0 Or NTSCInt(edNewStagione.Text) = 0 Then

                    '-- Recupero i dati ditta .... ... 
                    If CBool(oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "Opzioni", ".", "AttivaRecentTCO", "0", " ", "0")) Then
                        If NTSCInt(edNewAnnoTc.Text) = 0 Then
                            edNewAnnoTc.Text = oMenu.GetSettingBus("BSORGSOR", "RECENT", ".", "AnnoTCO", "0", " ", "0")
                        End If
                        If NTSCInt(edNewStagione.Text) = 0 Then
                            edNewStagione.Text = oMenu.GetSettingBus("BSORGSOR", "RECENT", ".", "CodstagTCO", "0", " ", "0")
                        End If
                    End If

                End If
                ' Fills the season description when a non-zero season was restored.
                If NTSCInt(edNewStagione.Text) <> 0 Then
                    edNewStagione_ValidatedAndChanged(edNewStagione, Nothing)
                End If
            End If

            ' Restores the warehouse saved by the last confirmed run and, if non-zero, validates
            ' it to show its description.
            edNewMagazzino.Text = NTSCInt(oMenu.GetSettingBusDitt(DittaCorrente, "BSCRSOFF", "RECENT", ".", "MagazzinoOrdineNuovo", "0", " ", "0")).ToString
            If NTSCInt(edNewMagazzino.Text) <> 0 Then
                edNewMagazzino_ValidatedAndChanged(edNewStagione, Nothing)
            End If

            'verificare le impostazioni in bsorgsor.stp
            'caso in cui è impostato l'automatismo di generazione numero commessa
            'non occorre pertanto inserirlo in fase di generazione
            If CBool(oMenu.GetSettingBus("BSORGSOR", "OPZIONI", ".", "GenNumCommecaAutR", "0", ".", "0")) Then
                lbCommessa.Visible = False
                edCommessa.Visible = False
                lbDesComm.Visible = False
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub FRMCRSOFF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Only a bare F5 opens the zoom; F5 with Ctrl, Alt or Shift is left to other handling.
            If e.KeyCode = System.Windows.Forms.Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Me.Zoom()
                e.Handled = True
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '-----------------------------------------------------------------------------------------
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Set to True before the currency checks, so comparing it with each option's Checked is
        ' just a test of whether that option is checked.
        Dim bStagioneNew As Boolean
        Try

            ValidaLastControl()

            ' A blank series is stored as one space; the same convention is used by
            ' ckSerie_CheckedChanged and opDatiDiOrigine_CheckedChanged.
            If edSerie.Text = "" Then
                edSerie.Text = " "
            End If
            If edNewSerie.Text = "" Then
                edNewSerie.Text = " "
            End If
            ' Each failed check shows a message and leaves with the form open and bOk unchanged;
            ' for example, a start date of 10/05/2024 and an end date of 01/05/2024 stop here.
            If NTSCDate(edDatordini.Text) > NTSCDate(edDatordfin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128607818533437500, "Attenzione!" & vbCrLf & "La data Offerta iniziale non può essere superiore a quella finale."))
                Exit Sub
            End If
            If NTSCDate(edDatrilaini.Text) > NTSCDate(edDatrilafin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129296464675273437, "Attenzione!" & vbCrLf & "La data rilascio iniziale non può essere superiore a quella finale."))
                Exit Sub
            End If

            If NTSCInt(edCodmast.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129297111687356405, "Attenzione!" & vbCrLf & "Indicare un codice mastro cliente valido."))
                Exit Sub
            End If

            ' The year checks only matter when the user sets year, series and date; with origin
            ' data the year field is 0 and is not checked.
            If opDatiImpostati.Checked Then

                If NTSCInt(edNewAnno.Text) < 1900 Or NTSCInt(edNewAnno.Text) > 2099 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129297972949873046, _
                        "Attenzione!" & vbCrLf & "L'anno indicato per la generazione di nuovi Impegni, " & _
                        "deve essere compreso fra 1900 e 2099."))
                    Exit Sub
                End If

                ' Example: year 2024 with date 15/03/2025 differs, so the user is asked; the
                ' default answer is No, which cancels.
                If NTSCInt(edNewAnno.Text) <> NTSCInt(NTSCDate(edNewDatord.Text).Year) Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129298098786396484, _
                        "Attenzione!" & vbCrLf & "L'anno indicato per la generazione di nuovi Impegni, è diverso dalla data impostata." & vbCrLf & _
                        "Procedere ugualmente con la gererazione degli Impegni Clienti dalle Offerte selezionate?")) <> System.Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If
                End If

            End If

            If bModTCO Then

                ' With the module on, a TC year of 0 fails here, so a fallback value of 0 from
                ' ActivatedFirst must be corrected by the user.
                If NTSCInt(edNewAnnoTc.Text) < 1900 Or NTSCInt(edNewAnnoTc.Text) > 2099 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129298156476298828, _
                        "Attenzione!" & vbCrLf & "L'anno (TC) indicato per la generazione di nuovi Impegni, " & _
                        "deve essere compreso fra 1900 e 2099."))
                    Exit Sub
                End If

                If NTSCInt(edNewStagione.Text) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129298156786796875, _
                        "Attenzione!" & vbCrLf & "Indicare una stagione valida per la generazione di nuovi Impegni."))
                    Exit Sub
                End If
            End If
            ' A warehouse is required whether or not the module is on.
            If NTSCInt(edNewMagazzino.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129308282717735602, _
                    "Attenzione!" & vbCrLf & "Indicare un magazzino valido per la generazione di nuovi Impegni."))
                Exit Sub
            End If

            ' And binds tighter than Or, so this is true when exactly one of the two is zero;
            ' number 5 with revision 0 is rejected, and 0/0 or 5/2 pass.
            If NTSCInt(edNumero.Text) <> 0 And NTSCInt(edRevis.Text) = 0 _
            Or NTSCInt(edNumero.Text) = 0 And NTSCInt(edRevis.Text) <> 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129720485097335646, "Attenzione: numero e revisione offerta devono essere entrambi uguali a 0 o entrambi diversi da 0"))
                Exit Sub
            End If

            ' A specific offer number also needs the series selection checked and a non-zero offer
            ' year.
            If NTSCInt(edNumero.Text) <> 0 Then
                If ckSerie.Checked = False Or NTSCInt(edAnno.Text) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129720486739354532, "Attenzione: quando indicato un numero di offerta deve e spuntato anche 'Seleziona la serie' ed indicato l'anno dell'offerta"))
                    Exit Sub
                End If
            End If

            '-- Controllo per intercettare l'assenza di dati validi su cui generare nuovi impegni
            If oCleGnic.CheckEsistenzaDati(ckSerie.Checked, edSerie.Text, edDatordini.Text, edDatordfin.Text, edDatrilaini.Text, edDatrilafin.Text, NTSCInt(edCodlead.Text), NTSCInt(edCodagen.Text)) = False Then
                Exit Sub
            End If

            '----------------------------------------------------
            '------------ Salvo le impostazioni ditta-----------
            '----------------------------------------------------
            oMenu.SaveSettingBusDitt(DittaCorrente, "BSCRSOFF", "RECENT", ".", "CodiceMastroCliente", edCodmast.Text, " ", ".S.", ".S.", ".N.")
            If bModTCO Then
                ' This stores edNewAnnoTc.Text under the AnnoTCOrdineNuovo key of BSCRSOFF, while
                ' ActivatedFirst reads that key from Bsorgsor.
                oMenu.SaveSettingBusDitt(DittaCorrente, "BSCRSOFF", "RECENT", ".", "AnnoTCOrdineNuovo", edNewAnnoTc.Text, " ", ".S.", ".S.", ".N.")
                oMenu.SaveSettingBusDitt(DittaCorrente, "BSCRSOFF", "RECENT", ".", "StagioneOrdineNuovo", edNewStagione.Text, " ", ".S.", ".S.", ".N.")
            End If
            ' Saved whether or not the module is on, and read back by ActivatedFirst under the
            ' same BSCRSOFF key.
            oMenu.SaveSettingBusDitt(DittaCorrente, "BSCRSOFF", "RECENT", ".", "MagazzinoOrdineNuovo", edNewMagazzino.Text, " ", ".S.", ".S.", ".N.")

            ' dati iniziali
            bSoffSerie = ckSerie.Checked
            ' Output values are copied only here, so the public fields keep their initial values
            ' unless OK succeeds.
            strSoffSerie = edSerie.Text
            nSoffAnnooff = NTSCInt(edAnno.Text)
            lSoffNumoff = NTSCInt(edNumero.Text)
            nSoffRevisoff = NTSCInt(edRevis.Text)
            strSoffDatordini = edDatordini.Text
            strSoffDatordfin = edDatordfin.Text
            strSoffDatrilaini = edDatrilaini.Text
            strSoffDatrilafin = edDatrilafin.Text
            nSoffCodlead = NTSCInt(edCodlead.Text)
            nSoffCodagen = NTSCInt(edCodagen.Text)
            nSoffCodmast = NTSCInt(edCodmast.Text)
            ' dati nuovi secondo impostazioni
            If opDatiDiOrigine.Checked Then
                bSoffEreditaAnnoSerie = True
            Else
                bSoffEreditaAnnoSerie = False
            End If
            nSoffNewAnno = NTSCInt(edNewAnno.Text)
            nSoffNewSerie = edNewSerie.Text
            ' TextInt is read directly rather than through NTSCInt; with origin data chosen, the
            ' field is disabled but its text is not cleared.
            lSoffNewNum = edNewNum.TextInt
            strSoffNewDatord = edNewDatord.Text
            nSoffNewAnnoTC = NTSCInt(edNewAnnoTc.Text)
            nSoffNewStagione = NTSCInt(edNewStagione.Text)
            nSoffNewMagazzino = NTSCInt(edNewMagazzino.Text)
            lSoffNewCommessa = edCommessa.TextInt

            bStagioneNew = True
            ' opValuta0 gives 1; otherwise opValuta1 gives 3 with the exception box ticked, else
            ' 2. If neither is checked, nSoffOptionOut keeps its previous value.
            If bStagioneNew = opValuta0.Checked Then
                nSoffOptionOut = 1
            Else
                If bStagioneNew = opValuta1.Checked Then
                    If ckDeroga.Checked Then
                        nSoffOptionOut = 3
                    Else
                        nSoffOptionOut = 2
                    End If
                End If
            End If

            ' Set before Close so the caller reads True once the dialog returns.
            bOk = True

            Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Try

            ' Marks the run as cancelled; the Soff fields are not touched.
            bOk = False

            Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub ckSerie_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckSerie.CheckedChanged

        Try

            ' Checking the box enables the series field and moves focus to it; unchecking it
            ' resets the field to " " and disables it, so an unchecked run always passes a blank
            ' series.
            If ckSerie.Checked Then
                GctlSetVisEnab(edSerie, False)
                edSerie.Focus()
            Else
                edSerie.Text = " "
                edSerie.Enabled = False

            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub opDatiDiOrigine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opDatiDiOrigine.CheckedChanged

        Try

            ' Only the checked state is handled; the partner option's handler re-enables the
            ' fields when it becomes checked. Year 0 and a blank series mean the values come from
            ' the origin offer.
            If opDatiDiOrigine.Checked Then

                edNewAnno.Text = "0"
                edNewSerie.Text = " "
                edNewDatord.Text = Now.ToShortDateString
                edNewAnno.Enabled = False
                edNewSerie.Enabled = False
                edNewDatord.Enabled = False
                edNewNum.Enabled = False
                lbBarra1.Enabled = False
                lbBarra2.Enabled = False

            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub opDatiImpostati_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opDatiImpostati.CheckedChanged

        Try

            ' Re-enables the target fields and resets year and date to today; the series and
            ' number keep whatever text they had.
            If opDatiImpostati.Checked Then

                GctlSetVisEnab(edNewAnno, False)
                GctlSetVisEnab(edNewSerie, False)
                GctlSetVisEnab(edNewDatord, False)
                GctlSetVisEnab(edNewNum, False)
                GctlSetVisEnab(lbBarra1, False)
                GctlSetVisEnab(lbBarra2, False)

                edNewAnno.Text = Now.Year.ToString
                edNewDatord.Text = Now.ToShortDateString

            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub opValuta1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opValuta1.CheckedChanged

        Try

            ' The exception box only makes sense with opValuta1, so leaving that option unticks
            ' and disables it; cmdOk_Click only reads it inside the opValuta1 branch.
            If opValuta1.Checked Then
                GctlSetVisEnab(ckDeroga, False)
            Else
                ckDeroga.Checked = False
                ckDeroga.Enabled = False
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edCodlead_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodlead.ValidatedAndChanged

        Dim strDescr As String = ""

        Try

            ' Does nothing until InitEntity has attached the entity, which covers handler calls
            ' made before then.
            If oCleGnic Is Nothing Then Return

            ' The entity checks the code and returns its description through strDescr; on failure
            ' the previous value is put back, so the field never keeps a rejected code.
            If Not oCleGnic.edCodlead_Validated(NTSCInt(edCodlead.Text), strDescr) Then
                edCodlead.Text = NTSCStr(edCodlead.OldEditValue)
            Else
                lbDescr1.Text = strDescr
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edCodagen_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodagen.ValidatedAndChanged

        Dim strDescr As String = ""

        Try

            If oCleGnic Is Nothing Then Return

            If Not oCleGnic.edCodagen_Validated(NTSCInt(edCodagen.Text), strDescr) Then
                edCodagen.Text = NTSCStr(edCodagen.OldEditValue)
            Else
                lbDesagen.Text = strDescr
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edCodmast_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodmast.ValidatedAndChanged

        Dim strDescr As String = ""

        Try

            ' Also reached from ActivatedFirst for a restored code; if the entity is not attached
            ' yet, the description stays empty.
            If oCleGnic Is Nothing Then Return

            If Not oCleGnic.edCodmast_Validated(NTSCInt(edCodmast.Text), strDescr) Then
                edCodmast.Text = NTSCStr(edCodmast.OldEditValue)
            Else
                lbDesmast.Text = strDescr
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edCodmast_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edCodmast.NTSZoomGest

        Try

            ' Marks the control's own zoom as handled; the ledger zoom is opened by Zoom, which
            ' passes the entity's account code.
            e.ZoomHandled = True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edNewStagione_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edNewStagione.ValidatedAndChanged

        Dim strDescr As String = ""

        Try

            If oCleGnic Is Nothing Then Return

            ' Same pattern as the other code fields: the entity returns the description, and a
            ' rejected season restores the previous value.
            If Not oCleGnic.edNewStagione_Validated(NTSCInt(edNewStagione.Text), strDescr) Then
                edNewStagione.Text = NTSCStr(edNewStagione.OldEditValue)
            Else
                lbNewStagione.Text = strDescr
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edCommessa_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCommessa.ValidatedAndChanged

        Try
            ' 0 means no job: the description is cleared and no lookup is made.
            If edCommessa.TextInt = 0 Then
                lbDesComm.Text = ""
                Exit Sub
            End If
            ' An unknown job shows an error and is reset to 0, so an invalid job never reaches
            ' lSoffNewCommessa.
            If Not oMenu.ValCodiceDb(edCommessa.Text, DittaCorrente, "COMMESS", "N", lbDesComm.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131012964073056091, "Commessa non valida"))
                edCommessa.TextInt = 0
                lbDesComm.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edNewMagazzino_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edNewMagazzino.ValidatedAndChanged

        Dim strDescr As String = ""

        Try

            If oCleGnic Is Nothing Then Return

            ' A rejected warehouse restores the previous value; cmdOk_Click still refuses a value
            ' of 0.
            If Not oCleGnic.edNewMagazzino_Validated(NTSCInt(edNewMagazzino.Text), strDescr) Then
                edNewMagazzino.Text = NTSCStr(edNewMagazzino.OldEditValue)
            Else
                lbNewMagazzino.Text = strDescr
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edSerie_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.ValidatedAndChanged

        Dim strData As String = ""

        Try

            ' TestSerieMaxLen may return adjusted text; it is written back only when it differs
            ' from what was typed.
            strData = TestSerieMaxLen(edSerie.Text, False)
            If strData <> edSerie.Text Then
                edSerie.Text = strData
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub edNewSerie_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edNewSerie.ValidatedAndChanged

        Dim strData As String = ""

        Try

            ' Same adjustment as for the source series, applied to the series of the new
            ' commitments.
            strData = TestSerieMaxLen(edNewSerie.Text, False)
            If strData <> edNewSerie.Text Then
                edNewSerie.Text = strData
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Overridable Sub Zoom()

        Dim oControlFocused As Control = Nothing
        Dim oPATB As New CLE__PATB

        Try

            ' The focused control is kept so focus can be restored after the zoom window closes;
            ' with nothing focused, no zoom is opened.
            oControlFocused = NTSFindControlFocused(Me)
            If oControlFocused Is Nothing Then Exit Sub

            If edCodmast.Focused Then
                ' Limits the ledger zoom to the entity's account code; oCleGnic must be set by
                ' this point.
                oPATB.strCodPdc = oCleGnic.strCodPcon
                SetFastZoom(edCodmast.Text, oPATB)
                NTSZOOM.strIn = edCodmast.Text
                NTSZOOM.ZoomStrIn("ZOOMTABMAST", DittaCorrente, oPATB)
                ' The field is updated only if the zoom returned a different code, so cancelling
                ' the zoom leaves it as it was.
                If NTSZOOM.strIn <> edCodmast.Text Then edCodmast.Text = NTSZOOM.strIn
            Else
                ' Every other control uses the standard zoom.
                NTSCallStandardZoom()
            End If

            oControlFocused.Focus()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


End Class
