' Builds the selection dialog that opens an existing budget or creates a new one, writing the
' user's choices onto the CLETEBUVE entity passed in through InitEntity. The caller runs Init,
' then InitEntity, and then the form's Load and first activation fill the controls. The controls
' start from hard defaults and are then overwritten with values saved at the last close under the
' BSTEBUVE/RECENT settings. The flag oCleBuve.bSebvNew picks the mode: it decides which panels
' show, which settings keys are read and saved, which checks CheckSelection applies and whether
' CheckEsistenzaDati requires the budget to exist or not. The entity is marked cancelled on load,
' and only cmdOk_Click clears that mark, after every check passes.
Imports SytaVan.CLN__STD

Partial Public Class FRMTESEBV
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity this dialog fills; it must be set through InitEntity before the form loads, because
    ''' Load, ActivatedFirst, FormClosing and the checks all read it.
    ''' </summary>
    Public oCleBuve As CLETEBUVE
    ''' <summary>
    ''' Caller's parameters, stored by Init and otherwise untouched in this class.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' True while ActivatedFirst sets the controls, so the CheckedChanged and SelectedValueChanged
    ''' handlers it sets off do not move the focus; it is reset in a Finally block, so an error
    ''' during loading cannot leave it stuck.
    ''' </summary>
    Public bOnLoading As Boolean = False

    ''' <summary>
    ''' Links the form to the menu and the application and picks the company, then builds the
    ''' designer controls; in the shown code it returns True on every path that does not throw.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'creazione i dati del frame a partire dai dati passati
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument means "use the application's current company".
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Fixes the designed size as the minimum, so the user can enlarge the dialog but never
        ' shrink it below its layout.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    ''' <summary>
    ''' Sets captions, ranges and lookup tables on every control and binds the type and month combos
    ''' to small in-memory tables; errors are logged through GestError and do not reach the caller.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dttTipo As New DataTable()
        Dim dttMeseIni As New DataTable()
        Dim dttMeseFin As New DataTable()

        ' The call with False here is paired with the call with True after the Try block, so the
        ' closing call still runs when any setup step throws.
        InitControlsBeginEndInit(Me, False)
        Try
            cbTipo.NTSSetParam(oApp.Tr(Me, 129548626466260286, "Tipo"))
            ' The year accepts four digits within 1900–2099; weeks accept two digits within 1–54,
            ' because a year counted from 1 January with Sunday-start weeks can reach a 54th week.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129550455866505147, "Anno"), "0", 4, 1900, 2099)
            ' Each check box is given "S" and "N" as its checked and unchecked values.
            ckNuovoMagaz.NTSSetParam(oMenu, oApp.Tr(Me, 129748952758487185, "Codice magazzino"), "S", "N")
            ckNuovoCodage.NTSSetParam(oMenu, oApp.Tr(Me, 129748952910729359, "Codice agente"), "S", "N")
            ckNuovoCodcfam.NTSSetParam(oMenu, oApp.Tr(Me, 129748953040724585, "Codice famiglia"), "S", "N")
            ckNuovoConto.NTSSetParam(oMenu, oApp.Tr(Me, 129748953198494315, "Numero conto"), "S", "N")
            ckNuovoCodgmer.NTSSetParam(oMenu, oApp.Tr(Me, 129748953628051825, "Codice gruppo merceologico"), "S", "N")
            edSettimIni.NTSSetParam(oMenu, oApp.Tr(Me, 129748955341271907, "Da settimana"), "0", 2, 1, 54)
            edSettimFin.NTSSetParam(oMenu, oApp.Tr(Me, 129748956597443189, "a settimana"), "0", 2, 1, 54)
            cbMeseIni.NTSSetParam(oApp.Tr(Me, 129748956836973871, "Da mese"))
            cbMeseFin.NTSSetParam(oApp.Tr(Me, 129748957035643609, "a mese"))
            ckMagaz.NTSSetParam(oMenu, oApp.Tr(Me, 129748960788414663, "Codice magazzino"), "S", "N")
            ckCodage.NTSSetParam(oMenu, oApp.Tr(Me, 129748960814802395, "Codice agente"), "S", "N")
            ckCodcfam.NTSSetParam(oMenu, oApp.Tr(Me, 129748960841541703, "Codice famiglia"), "S", "N")
            ckConto.NTSSetParam(oMenu, oApp.Tr(Me, 129748960860517041, "Numero conto"), "S", "N")
            ckCodgmer.NTSSetParam(oMenu, oApp.Tr(Me, 129748960881914347, "Codice gruppo merceologico"), "S", "N")
            ' Each range field is bound to a lookup table by number; the start and end field of
            ' one filter use the same table.
            edMagazIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748961235091971, "Da magazzino"), 200)
            edMagazFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748961400313159, "a magazzino"), 200)
            edCodageIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748961540474791, "Da agente"), 69)
            edCodageFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748961698771885, "ad agente"), 69)
            edCodcfamIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748961896435725, "Da famiglia"), 99, True)
            edCodcfamFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748962005258263, "a famiglia"), 99, True)
            edContoIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748962140175553, "Da conto"), 3)
            edContoFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748962347351477, "a conto"), 3)
            edCodgmerIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748962464035645, "Da gruppo merceologico"), 173)
            edCodgmerFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129748962632040143, "a gruppo merceologico"), 173)

            ' The type combo stores "M" or "S" as its value; every other method tests
            ' cbTipo.SelectedValue against these two codes.
            dttTipo.Columns.Add("cod", GetType(String))
            dttTipo.Columns.Add("val", GetType(String))
            dttTipo.Rows.Add(New Object() {"M", "Mensile"})
            dttTipo.Rows.Add(New Object() {"S", "Settimanale"})
            dttTipo.AcceptChanges()
            cbTipo.DataSource = dttTipo
            cbTipo.ValueMember = "cod"
            cbTipo.DisplayMember = "val"

            ' The start and end month combos each get their own table: WinForms combos bound to
            ' one shared DataTable share one binding position, so picking a month in one would
            ' move the other.
            dttMeseIni.Columns.Add("cod", GetType(String))
            dttMeseIni.Columns.Add("val", GetType(String))
            dttMeseIni.Rows.Add(New Object() {"1", "Gennaio"})
            dttMeseIni.Rows.Add(New Object() {"2", "Febbraio"})
            dttMeseIni.Rows.Add(New Object() {"3", "Marzo"})
            dttMeseIni.Rows.Add(New Object() {"4", "Aprile"})
            dttMeseIni.Rows.Add(New Object() {"5", "Maggio"})
            dttMeseIni.Rows.Add(New Object() {"6", "Giugno"})
            dttMeseIni.Rows.Add(New Object() {"7", "Luglio"})
            dttMeseIni.Rows.Add(New Object() {"8", "Agosto"})
            dttMeseIni.Rows.Add(New Object() {"9", "Settembre"})
            dttMeseIni.Rows.Add(New Object() {"10", "Ottobre"})
            dttMeseIni.Rows.Add(New Object() {"11", "Novembre"})
            dttMeseIni.Rows.Add(New Object() {"12", "Dicembre"})
            dttMeseIni.AcceptChanges()
            cbMeseIni.DataSource = dttMeseIni
            cbMeseIni.ValueMember = "cod"
            cbMeseIni.DisplayMember = "val"

            dttMeseFin.Columns.Add("cod", GetType(String))
            dttMeseFin.Columns.Add("val", GetType(String))
            dttMeseFin.Rows.Add(New Object() {"1", "Gennaio"})
            dttMeseFin.Rows.Add(New Object() {"2", "Febbraio"})
            dttMeseFin.Rows.Add(New Object() {"3", "Marzo"})
            dttMeseFin.Rows.Add(New Object() {"4", "Aprile"})
            dttMeseFin.Rows.Add(New Object() {"5", "Maggio"})
            dttMeseFin.Rows.Add(New Object() {"6", "Giugno"})
            dttMeseFin.Rows.Add(New Object() {"7", "Luglio"})
            dttMeseFin.Rows.Add(New Object() {"8", "Agosto"})
            dttMeseFin.Rows.Add(New Object() {"9", "Settembre"})
            dttMeseFin.Rows.Add(New Object() {"10", "Ottobre"})
            dttMeseFin.Rows.Add(New Object() {"11", "Novembre"})
            dttMeseFin.Rows.Add(New Object() {"12", "Dicembre"})
            dttMeseFin.AcceptChanges()
            cbMeseFin.DataSource = dttMeseFin
            cbMeseFin.ValueMember = "cod"
            cbMeseFin.DisplayMember = "val"

            ' Script hook run after the standard setup, so scripted changes to the controls
            ' override the defaults above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Stores the entity and subscribes GestisciEventiEntity to its RemoteEvent; each call adds one
    ''' more handler.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleBuve As CLETEBUVE)
        oCleBuve = cleBuve
        AddHandler oCleBuve.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Runs on the first activation, after Load: it sets hard defaults, then overwrites them with
    ''' the settings saved by FormClosing for the current mode, and at the end applies the chosen
    ''' type to the panels.
    ''' </summary>
    Public Overridable Sub FRMTESEBV_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Dim bTipo As Boolean = False
        Dim strTipo As String
        Try
            ' Set first, so that every value set below fires its change handlers without taking
            ' the focus.
            bOnLoading = True
            ' Defaults: monthly, current year, weeks 1–53 and months 1–12; the branches below may
            ' replace them.
            cbTipo.SelectedValue = "M"
            edAnno.Text = Now.Year.ToString
            edSettimIni.Text = "1"
            edSettimFin.Text = "53"
            cbMeseIni.SelectedValue = "1"
            cbMeseFin.SelectedValue = "12"

            ' Open mode restores the full filter set and hides the reference frame; new mode
            ' restores only the year, the type and the five reference check boxes.
            Select Case oCleBuve.bSebvNew
                Case False
                    fmRiferimenti.Visible = False
                    ' OpenTipo is saved as "-1" or "0"; CBool("-1") is True, which picks "M", and
                    ' "0" picks "S".
                    bTipo = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenTipo", "-1", " ", "-1"))
                    cbTipo.SelectedValue = IIf(bTipo, "M", "S").ToString
                    ' The year is restored before the week range, because the default end week
                    ' below is worked out from edAnno.Text.
                    edAnno.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenAnno", Now.Year.ToString, " ", Now.Year.ToString)
                    cbMeseIni.SelectedValue = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaMese", "1", " ", "1")
                    cbMeseFin.SelectedValue = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "AMese", "12", " ", "12")
                    edSettimIni.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaSettimana", "1", " ", "1")
                    ' The default end week is the week number of 31 December of the restored year,
                    ' counted with weeks that start on Sunday and week 1 holding 1 January; it is
                    ' used only when nothing is saved.
                    edSettimFin.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "ASettimana", DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString, " ", DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString)
                    edMagazIni.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaMagazzino", "1", " ", "1")
                    ' Numeric range defaults cover the whole field: 1 to "9999" here, "999999999"
                    ' for accounts and "99" for merchandise groups.
                    edMagazFin.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "AMagazzino", "".PadLeft(4, "9"c), " ", "".PadLeft(4, "9"c))
                    edCodageIni.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaAgente", "1", " ", "1")
                    edCodageFin.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "AAgente", "".PadLeft(4, "9"c), " ", "".PadLeft(4, "9"c))
                    ' The family code is text, so its default range runs from four spaces to
                    ' "zzzz" and is compared as strings in CheckSelection.
                    edCodcfamIni.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaFamiglia", "".PadLeft(4), " ", "".PadLeft(4))
                    edCodcfamFin.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "AFamiglia", "".PadLeft(4, "z"c), " ", "".PadLeft(4, "z"c))
                    edContoIni.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaConto", "1", " ", "1")
                    edContoFin.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "AConto", "".PadLeft(9, "9"c), " ", "".PadLeft(9, "9"c))
                    edCodgmerIni.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "DaGrMerc", "1", " ", "1")
                    edCodgmerFin.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "AGrMerc", "".PadLeft(2, "9"c), " ", "".PadLeft(2, "9"c))
                    ' Filter check boxes are saved as "1" or "0", and CBool turns these into True
                    ' or False.
                    ckMagaz.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroMagazzino", "0", " ", "0"))
                    ckCodage.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroAgente", "0", " ", "0"))
                    ckCodcfam.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroFamiglia", "0", " ", "0"))
                    ckConto.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroConto", "0", " ", "0"))
                    ckCodgmer.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroGrMerceologico", "0", " ", "0"))
                    ' Shrinks the form to end 50 pixels below the filter frame, since the open
                    ' mode shows nothing below it.
                    Me.Height = fmFiltri.Height + fmFiltri.Top + 50
                Case True
                    edAnno.Text = oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewAnno", Now.Year.ToString, " ", Now.Year.ToString)
                    ckNuovoMagaz.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroMagazzino", "0", " ", "0"))
                    ckNuovoCodage.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroAgente", "0", " ", "0"))
                    ckNuovoCodcfam.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroFamiglia", "0", " ", "0"))
                    ckNuovoConto.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroConto", "0", " ", "0"))
                    ckNuovoCodgmer.Checked = CBool(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroGrMerceologico", "0", " ", "0"))
                    ' NewTipo is saved as "True" or "False"; it is lowered and matched, and any
                    ' other text keeps the "M" set at the top.
                    strTipo = NTSCStr(oMenu.GetSettingBus("BSTEBUVE", "RECENT", ".", "NewTipo", "True", " ", "True")).ToLower
                    Select Case strTipo
                        Case "true"
                            cbTipo.SelectedValue = "M"
                        Case "false"
                            cbTipo.SelectedValue = "S"
                    End Select
                    ' In new mode the open-mode filter boxes are not restored, so their handlers
                    ' are run by hand to bring their range fields into line with the unchecked
                    ' state.
                    ckMagaz_CheckedChanged(Me, Nothing)
                    ckCodage_CheckedChanged(Me, Nothing)
                    ckCodcfam_CheckedChanged(Me, Nothing)
                    ckConto_CheckedChanged(Me, Nothing)
                    ckCodgmer_CheckedChanged(Me, Nothing)
                    ' Fixed height for the new-mode layout.
                    Me.Height = 183
            End Select

            ' Called by hand so the panels follow the final type even when setting SelectedValue
            ' raised no change; it also resets the range of the type not chosen, so only the
            ' active type's restored range stays.
            cbTipo_SelectedValueChanged(Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bOnLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds the controls, marks the entity as cancelled and applies the control rules; the
    ''' cancelled mark stays unless cmdOk_Click passes all its checks.
    ''' </summary>
    Public Overridable Sub FRMTESEBV_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InitControls()
            ' Closing through Annulla or the window's close box leaves this True, so the caller
            ' can tell that nothing was confirmed.
            oCleBuve.bSebvAnnullato = True
            GctlSetRoules()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' F5 opens a lookup for the focused field; with Ctrl, Alt or Shift held the key is left to
    ''' other handlers.
    ''' </summary>
    Public Overridable Sub FRMTESEBV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' And is used here without short-circuit, which changes nothing since every operand is
            ' a plain Boolean.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the selection on every close, confirmed or cancelled, under the Open* or New* keys
    ''' that ActivatedFirst reads back for the same mode.
    ''' </summary>
    Public Overridable Sub FRMTESEBV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The open-mode keys store the whole filter set; the new-mode keys store only the
            ' year, the type and the reference check boxes.
            If Not oCleBuve.bSebvNew Then
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenAnno", edAnno.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaMese", cbMeseIni.SelectedValue, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "AMese", cbMeseFin.SelectedValue, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaSettimana", edSettimIni.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "ASettimana", edSettimFin.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaMagazzino", edMagazIni.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "AMagazzino", edMagazFin.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaAgente", edCodageIni.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "AAgente", edCodageFin.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaFamiglia", edCodcfamIni.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "AFamiglia", edCodcfamFin.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaConto", edContoIni.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "AConto", edContoFin.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "DaGrMerc", edCodgmerIni.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "AGrMerc", edCodgmerFin.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroMagazzino", IIf(ckMagaz.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroAgente", IIf(ckCodage.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroFamiglia", IIf(ckCodcfam.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroConto", IIf(ckConto.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenFiltroGrMerceologico", IIf(ckCodgmer.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                ' Saved as "-1" or "0" to match the CBool read in ActivatedFirst.
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "OpenTipo", IIf(cbTipo.SelectedValue = "M", "-1", "0").ToString, " ", "NS.", "...", "...")
            Else
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewAnno", edAnno.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroMagazzino", IIf(ckNuovoMagaz.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroAgente", IIf(ckNuovoCodage.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroFamiglia", IIf(ckNuovoCodcfam.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroConto", IIf(ckNuovoConto.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewFiltroGrMerceologico", IIf(ckNuovoCodgmer.Checked, "1", "0").ToString, " ", "NS.", "...", "...")
                ' Saved as "True" or "False" to match the lowercase match in ActivatedFirst.
                oMenu.SaveSettingBus("BSTEBUVE", "RECENT", ".", "NewTipo", IIf(cbTipo.SelectedValue = "M", "True", "False").ToString, " ", "NS.", "...", "...")
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' In weekly mode a new year moves the end week to that year's last week, because the count can
    ''' differ between years (53 or 54).
    ''' </summary>
    Public Overridable Sub edAnno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnno.Validated
        Try
            ' Example: if 1 January is a Saturday, week 1 holds that day alone; in a common year
            ' 31 December then falls in week 53, and in a leap year it falls in week 54.
            If cbTipo.SelectedValue = "S" Then edSettimFin.Text = DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' In weekly mode, a start week beyond the last week of the chosen year is clamped to that last
    ''' week and the user is told.
    ''' </summary>
    Public Overridable Sub edSettimIni_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSettimIni.Validated
        Try
            If cbTipo.SelectedValue = "S" Then
                ' The last week is the week number of 31 December of edAnno's year, counted the
                ' same way as in ActivatedFirst.
                If NTSCInt(edSettimIni.Text) > NTSCInt(DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) Then
                    edSettimIni.Text = DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129749006597519989, "Attenzione!" & vbCrLf & "Il valore della settimana iniale non può essere superiore a |" & DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString & "|."))
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same clamp as edSettimIni_Validated, applied to the end week.
    ''' </summary>
    Public Overridable Sub edSettimFin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSettimFin.Validated
        Try
            If cbTipo.SelectedValue = "S" Then
                If NTSCInt(edSettimFin.Text) > NTSCInt(DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) Then
                    edSettimFin.Text = DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129749007791755299, "Attenzione!" & vbCrLf & "Il valore della settimana finale non può essere superiore a |" & DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString & "|."))
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the panel for the chosen type and resets the range of the other, so only the visible
    ''' range carries a restriction.
    ''' </summary>
    Public Overridable Sub cbTipo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo.SelectedValueChanged
        Try
            Select Case cbTipo.SelectedValue
                Case "M"
                    ' Going monthly sets the hidden week range to the whole year: week 1 to the
                    ' week holding 31 December.
                    edSettimIni.Text = "1"
                    edSettimFin.Text = DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString
                    fmSettimanale.Visible = False
                    GctlSetVisEnab(fmMensile, True)
                    ' The focus moves only when the user changes the type, not while
                    ' ActivatedFirst is loading.
                    If Not bOnLoading Then cbMeseIni.Focus()
                Case "S"
                    ' Going weekly sets the hidden month range to the whole year.
                    cbMeseIni.SelectedValue = "1"
                    cbMeseFin.SelectedValue = "12"
                    fmMensile.Visible = False
                    GctlSetVisEnab(fmSettimanale, True)
                    If Not bOnLoading Then edSettimIni.Focus()
            End Select
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A checked box makes the warehouse range editable and focuses it; an unchecked box disables
    ''' the range and resets it to 1–9999, so the values copied in cmdOk_Click cover everything.
    ''' </summary>
    Public Overridable Sub ckMagaz_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckMagaz.CheckedChanged
        Try
            If ckMagaz.Checked Then
                GctlSetVisEnab(lbMagaz, False)
                GctlSetVisEnab(edMagazIni, False)
                GctlSetVisEnab(edMagazFin, False)
                If Not bOnLoading Then edMagazIni.Focus()
            Else
                lbMagaz.Enabled = False
                edMagazIni.Text = "1"
                edMagazFin.Text = "".PadLeft(4, "9"c)
                edMagazIni.Enabled = False
                edMagazFin.Enabled = False
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the agent range, with a full range of 1–9999.
    ''' </summary>
    Public Overridable Sub ckCodage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCodage.CheckedChanged
        Try
            If ckCodage.Checked Then
                GctlSetVisEnab(lbCodage, False)
                GctlSetVisEnab(edCodageIni, False)
                GctlSetVisEnab(edCodageFin, False)
                If Not bOnLoading Then edCodageIni.Focus()
            Else
                lbCodage.Enabled = False
                edCodageIni.Text = "1"
                edCodageFin.Text = "".PadLeft(4, "9"c)
                edCodageIni.Enabled = False
                edCodageFin.Enabled = False
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the family range; being text, it resets to four spaces through "zzzz".
    ''' </summary>
    Public Overridable Sub ckCodcfam_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCodcfam.CheckedChanged
        Try
            If ckCodcfam.Checked Then
                GctlSetVisEnab(lbCodcfam, False)
                GctlSetVisEnab(edCodcfamIni, False)
                GctlSetVisEnab(edCodcfamFin, False)
                If Not bOnLoading Then edCodcfamIni.Focus()
            Else
                lbCodcfam.Enabled = False
                ' Four spaces sort before any family code made of letters or digits, and "zzzz"
                ' sorts after them, so this range takes in all of them.
                edCodcfamIni.Text = "".PadLeft(4)
                edCodcfamFin.Text = "".PadLeft(4, "z"c)
                edCodcfamIni.Enabled = False
                edCodcfamFin.Enabled = False
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the account range, with a full range of 1–999999999.
    ''' </summary>
    Public Overridable Sub ckConto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckConto.CheckedChanged
        Try
            If ckConto.Checked Then
                GctlSetVisEnab(lbConto, False)
                GctlSetVisEnab(edContoIni, False)
                GctlSetVisEnab(edContoFin, False)
                If Not bOnLoading Then edContoIni.Focus()
            Else
                lbConto.Enabled = False
                edContoIni.Text = "1"
                edContoFin.Text = "".PadLeft(9, "9"c)
                edContoIni.Enabled = False
                edContoFin.Enabled = False
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the merchandise group range, with a full range of 1–99.
    ''' </summary>
    Public Overridable Sub ckCodgmer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCodgmer.CheckedChanged
        Try
            If ckCodgmer.Checked Then
                GctlSetVisEnab(lbCodgmer, False)
                GctlSetVisEnab(edCodgmerIni, False)
                GctlSetVisEnab(edCodgmerFin, False)
                If Not bOnLoading Then edCodgmerIni.Focus()
            Else
                lbCodgmer.Enabled = False
                edCodgmerIni.Text = "1"
                edCodgmerFin.Text = "".PadLeft(2, "9"c)
                edCodgmerIni.Enabled = False
                edCodgmerFin.Enabled = False
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms the dialog: it checks the inputs, copies them onto the entity, checks whether the
    ''' budget exists and only then clears the cancelled mark and closes.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' Commits any value still being edited, so the checks below see what the user typed.
            ValidaLastControl()
            If Not CheckSelection() Then Return

            ' Type and year are copied in both modes; the rest depends on the mode.
            oCleBuve.strSebvTipo = cbTipo.SelectedValue
            oCleBuve.nSebvAnno = NTSCInt(edAnno.Text)
            ' Open mode copies months, weeks, the five filter flags and every range; ranges whose
            ' box is unchecked still hold their full defaults.
            If Not oCleBuve.bSebvNew Then
                oCleBuve.nSebvMeseIni = NTSCInt(cbMeseIni.SelectedValue)
                oCleBuve.nSebvMeseFin = NTSCInt(cbMeseFin.SelectedValue)
                oCleBuve.nSebvSettimIni = NTSCInt(edSettimIni.Text)
                oCleBuve.nSebvSettimFin = NTSCInt(edSettimFin.Text)
                oCleBuve.bSebvMagaz = ckMagaz.Checked
                oCleBuve.bSebvCodage = ckCodage.Checked
                oCleBuve.bSebvCodcfam = ckCodcfam.Checked
                oCleBuve.bSebvConto = ckConto.Checked
                oCleBuve.bSebvCodgmer = ckCodgmer.Checked
                oCleBuve.nSebvMagazIni = NTSCInt(edMagazIni.Text)
                oCleBuve.nSebvMagazFin = NTSCInt(edMagazFin.Text)
                oCleBuve.nSebvCodageIni = NTSCInt(edCodageIni.Text)
                oCleBuve.nSebvCodageFin = NTSCInt(edCodageFin.Text)
                oCleBuve.strSebvCodcfamIni = edCodcfamIni.Text
                oCleBuve.strSebvCodcfamFin = edCodcfamFin.Text
                oCleBuve.lSebvContoIni = NTSCInt(edContoIni.Text)
                oCleBuve.lSebvContoFin = NTSCInt(edContoFin.Text)
                oCleBuve.nSebvCodgmerIni = NTSCInt(edCodgmerIni.Text)
                oCleBuve.nSebvCodgmerFin = NTSCInt(edCodgmerFin.Text)
            Else
                ' New mode copies only the reference flags from the ckNuovo boxes, into the same
                ' entity flags that open mode uses.
                oCleBuve.bSebvMagaz = ckNuovoMagaz.Checked
                oCleBuve.bSebvCodage = ckNuovoCodage.Checked
                oCleBuve.bSebvCodcfam = ckNuovoCodcfam.Checked
                oCleBuve.bSebvConto = ckNuovoConto.Checked
                oCleBuve.bSebvCodgmer = ckNuovoCodgmer.Checked
            End If

            ' The entity is filled before this check, because the existence test takes no
            ' arguments and so must read the selection from the entity.
            If Not CheckEsistenzaDati() Then Return

            ' Reached only when every check passed; from here the caller sees the dialog as
            ' confirmed.
            oCleBuve.bSebvAnnullato = False
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the entity, so bSebvAnnullato stays True from Load; FormClosing
    ''' still saves the settings.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the entity whether a budget matches the current selection: open mode needs one to
    ''' exist, new mode needs none; it shows a message and returns False otherwise, and also returns
    ''' False on error.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati() As Boolean
        Dim bEsiste As Boolean = False
        Try
            bEsiste = oCleBuve.EsisteBUDVEN()
            ' Example: in new mode with a budget already matching, bEsiste is True, so the
            ' "already exists" message shows and the dialog stays open.
            Select Case oCleBuve.bSebvNew
                Case False
                    If Not bEsiste Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749148011008832, "Attenzione!" & vbCrLf & "Budget inesistente con le caratteristiche richieste."))
                        Return False
                    End If
                Case True
                    If bEsiste Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749146685284098, "Attenzione!" & vbCrLf & "Budget già esistente con queste caratteristiche."))
                        Return False
                    End If
            End Select
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the selection in order and stops at the first failure: it shows a message, resets the
    ''' fields at fault to their full range, focuses the field and returns False; True means every
    ''' check passed.
    ''' </summary>
    Public Overridable Function CheckSelection() As Boolean
        ' Last week number of the chosen year, counted the same way as elsewhere (31 December,
        ' Sunday-start weeks, week 1 holding 1 January).
        Dim nUltimaSettim As Integer = NTSCInt(DatePart(DateInterval.WeekOfYear, NTSCDate(IntSetDate("31/12/" & edAnno.Text)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        Try
            ValidaLastControl()
            If Not oCleBuve.bSebvNew Then
                ' Open mode needs at least one of the five filters checked before any range is
                ' checked.
                If Not ckMagaz.Checked And Not ckCodage.Checked And Not ckCodcfam.Checked And Not ckConto.Checked And Not ckCodgmer.Checked Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129749823148212382, "Attenzione!" & vbCrLf & "Selezionare almeno un filtro."))
                    ckMagaz.Focus()
                    Return False
                End If

                ' Only the range of the active type is checked; the other was reset to the whole
                ' year by cbTipo_SelectedValueChanged.
                Select Case cbTipo.SelectedValue
                    Case "M"
                        ' Month codes are compared as integers, not strings; example: start 10 and
                        ' end 3 gives 10 > 3, so both go back to 1–12.
                        If NTSCInt(cbMeseIni.SelectedValue) > NTSCInt(cbMeseFin.SelectedValue) Then
                            cbMeseIni.SelectedValue = "1"
                            cbMeseFin.SelectedValue = "12"
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129749017372269849, "Attenzione!" & vbCrLf & "Il mese iniziale non può essere superiore a quello finale."))
                            cbMeseIni.Focus()
                            Return False
                        End If
                    Case "S"
                        ' Each week bound is checked against the year's last week before the two
                        ' bounds are compared with each other, so the comparison below sees
                        ' in-range values.
                        If NTSCInt(edSettimIni.Text) > nUltimaSettim Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129749888573661981, "Attenzione!" & vbCrLf & "La settimana iniziale non può essere superiore a |" & nUltimaSettim.ToString & "|."))
                            edSettimIni.Text = "1"
                            edSettimIni.Focus()
                            Return False
                        End If
                        If NTSCInt(edSettimFin.Text) > nUltimaSettim Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129749889048875706, "Attenzione!" & vbCrLf & "La settimana finale non può essere superiore a |" & nUltimaSettim.ToString & "|."))
                            edSettimFin.Text = nUltimaSettim.ToString
                            edSettimFin.Focus()
                            Return False
                        End If
                        ' Example: weeks 40 to 12 fail; the range goes back to 1 through the last
                        ' week.
                        If NTSCInt(edSettimIni.Text) > NTSCInt(edSettimFin.Text) Then
                            edSettimIni.Text = "1"
                            edSettimFin.Text = nUltimaSettim.ToString
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129749018823681193, "Attenzione!" & vbCrLf & "La settimana iniziale non può essere superiore a quella finale."))
                            edSettimIni.Focus()
                            Return False
                        End If
                End Select

                ' Each checked numeric filter is checked in the same three steps: nonzero start,
                ' nonzero end, start not past end.
                If ckMagaz.Checked Then
                    ' A zero start is reset to 1, and a zero end to the all-nines maximum.
                    If NTSCInt(edMagazIni.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749862634437652, "Attenzione!" & vbCrLf & "Il magazzino iniziale non può essere zero."))
                        edMagazIni.Text = "1"
                        edMagazIni.Focus()
                        Return False
                    End If
                    If NTSCInt(edMagazFin.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749862818458390, "Attenzione!" & vbCrLf & "Il magazzino finale non può essere zero."))
                        edMagazFin.Text = "".PadLeft(4, "9"c)
                        edMagazFin.Focus()
                        Return False
                    End If
                    ' Example: warehouses 20 to 5 fail; the range goes back to 1–9999.
                    If NTSCInt(edMagazIni.Text) > NTSCInt(edMagazFin.Text) Then
                        edMagazIni.Text = "1"
                        edMagazFin.Text = "".PadLeft(4, "9"c)
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749020231872313, "Attenzione!" & vbCrLf & "Il magazzino iniziale non può essere superiore a quello finale."))
                        edMagazIni.Focus()
                        Return False
                    End If
                End If

                If ckCodage.Checked Then
                    If NTSCInt(edCodageIni.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749863238367092, "Attenzione!" & vbCrLf & "L'agente iniziale non può essere zero."))
                        edCodageIni.Text = "1"
                        edCodageIni.Focus()
                        Return False
                    End If
                    If NTSCInt(edCodageFin.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749863427300128, "Attenzione!" & vbCrLf & "L'agente finale non può essere zero."))
                        edCodageFin.Text = "".PadLeft(4, "9"c)
                        edCodageFin.Focus()
                        Return False
                    End If
                    If NTSCInt(edCodageIni.Text) > NTSCInt(edCodageFin.Text) Then
                        edCodageIni.Text = "1"
                        edCodageFin.Text = "".PadLeft(4, "9"c)
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749021002115983, "Attenzione!" & vbCrLf & "L'agente iniziale non può essere superiore a quello finale."))
                        edCodageIni.Focus()
                        Return False
                    End If
                End If

                ' The family range is text: empty bounds are first filled with the full-range
                ' values, then the bounds are compared as strings.
                If ckCodcfam.Checked Then
                    If edCodcfamIni.Text = "" Then edCodcfamIni.Text = "".PadLeft(4)
                    If edCodcfamFin.Text = "" Then edCodcfamFin.Text = "".PadLeft(4, "z"c)
                    ' A string comparison, not a numeric one: "B" is greater than "AZZZ", because
                    ' the first characters decide.
                    If edCodcfamIni.Text > edCodcfamFin.Text Then
                        edCodcfamIni.Text = "".PadLeft(4)
                        edCodcfamFin.Text = "".PadLeft(4, "z"c)
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749038055045492, "Attenzione!" & vbCrLf & "La famiglia iniziale non può essere superiore a quella finale."))
                        edCodcfamIni.Focus()
                        Return False
                    End If
                End If

                ' Same three-step check as the warehouse filter, with 999999999 as the end
                ' default.
                If ckConto.Checked Then
                    If NTSCInt(edContoIni.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749864609249810, "Attenzione!" & vbCrLf & "Il conto iniziale non può essere zero."))
                        edContoIni.Text = "1"
                        edContoIni.Focus()
                        Return False
                    End If
                    If NTSCInt(edContoFin.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749864873078300, "Attenzione!" & vbCrLf & "Il conto finale non può essere zero."))
                        edContoFin.Text = "".PadLeft(9, "9"c)
                        edContoFin.Focus()
                        Return False
                    End If
                    If NTSCInt(edContoIni.Text) > NTSCInt(edContoFin.Text) Then
                        edContoIni.Text = "1"
                        edContoFin.Text = "".PadLeft(9, "9"c)
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749038596794810, "Attenzione!" & vbCrLf & "Il conto iniziale non può essere superiore a quello finale."))
                        edContoIni.Focus()
                        Return False
                    End If
                End If

                ' Same three-step check, with 99 as the end default.
                If ckCodgmer.Checked Then
                    If NTSCInt(edCodgmerIni.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749865216167646, "Attenzione!" & vbCrLf & "Il gruppo merceologico iniziale non può essere zero."))
                        edCodgmerIni.Text = "1"
                        edCodgmerIni.Focus()
                        Return False
                    End If
                    If NTSCInt(edCodgmerFin.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749865364347164, "Attenzione!" & vbCrLf & "Il gruppo merceologico finale non può essere zero."))
                        edCodgmerFin.Text = "".PadLeft(2, "9"c)
                        edCodgmerFin.Focus()
                        Return False
                    End If
                    If NTSCInt(edCodgmerIni.Text) > NTSCInt(edCodgmerFin.Text) Then
                        edCodgmerIni.Text = "1"
                        edCodgmerFin.Text = "".PadLeft(2, "9"c)
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129749039121053222, "Attenzione!" & vbCrLf & "Il gruppo merceologico iniziale non può essere superiore a quello finale."))
                        edCodgmerIni.Focus()
                        Return False
                    End If
                End If

                If Not ckMagaz.Checked And Not ckCodage.Checked And Not ckCodcfam.Checked And Not ckConto.Checked And Not ckCodgmer.Checked Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129749041450058668, "Attenzione!" & vbCrLf & "Selezionare almeno un filtro."))
                    ckMagaz.Focus()
                    Return False
                End If
            Else
                ' New mode checks only that at least one reference filter is chosen; no range
                ' check applies.
                If Not ckNuovoMagaz.Checked And Not ckNuovoCodage.Checked And Not ckNuovoCodcfam.Checked And Not ckNuovoConto.Checked And Not ckNuovoCodgmer.Checked Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129749074769160338, "Attenzione!" & vbCrLf & "Selezionare almeno un filtro di riferimento."))
                    ckNuovoMagaz.Focus()
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens a lookup for the focused field and writes the chosen value back into it.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim oParam As New CLE__PATB
        Try
            ' The two account fields use a lookup of their own; every other field falls through to
            ' the standard lookup.
            If edContoIni.Focused Then
                SetFastZoom(edContoIni.Text, oParam)
                NTSZOOM.strIn = edContoIni.Text
                oParam.bVisGriglia = True
                ' Parameters for the account lookup: grid shown, type "C" set in strTipo, and
                ' bTipoProposto set to True.
                oParam.strTipo = "C"
                oParam.bTipoProposto = True
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParam)
                ' The text is written back only when the lookup returned a different value, so its
                ' change events do not fire when nothing changed.
                If NTSZOOM.strIn <> edContoIni.Text Then edContoIni.Text = NTSZOOM.strIn
            ElseIf edContoFin.Focused Then
                SetFastZoom(edContoFin.Text, oParam)
                NTSZOOM.strIn = edContoFin.Text
                oParam.bVisGriglia = True
                oParam.strTipo = "C"
                oParam.bTipoProposto = True
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParam)
                If NTSZOOM.strIn <> edContoFin.Text Then edContoFin.Text = NTSZOOM.strIn
            Else
                ' Fields without a lookup of their own go to the standard lookup.
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
