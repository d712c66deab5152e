' Implements a dialog for choosing the parameters of a new or existing period: year, month or
' quarter, purchases or sales, account, movement type and a from/to code range. The caller sets
' bNew and oCleSdat, calls Init, shows the form, then reads bCancel after it closes. Load fills
' the combo boxes and sets default values. Changing the year or the purchases/sales choice calls
' ImpostaPeriodo, which asks oCleSdat for the filing periodicity and enables only the matching
' period selector. F5 and the zoom event open lookups on the account field.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Data.SqlTypes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CFG
Imports SytaVan.CLN__STR
Imports SytaVan.CLN_ZFX
Imports SytaVan.CLN__SQL
Imports SytaVan.CFGModuli

Partial Public Class FRMICSEDA

    Inherits FRM__CHIL

    ''' <summary>
    ''' Queried by ImpostaPeriodo; when Nothing, the period selectors are left as they are.
    ''' </summary>
    Public oCleSdat As CLEICSDAT
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Chosen by the caller before the form loads; it selects the title, the height and whether the
    ''' account starts at "0".
    ''' </summary>
    Public bNew As Boolean = False
    ''' <summary>
    ''' Starts True and is reset to True on Load; only cmdOk_Click sets it to False, so closing the
    ''' window any other way reads back as cancelled.
    ''' </summary>
    Public bCancel As Boolean = True

    Private Moduli_P As Integer = 262144
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' The six Moduli properties are read-only and just expose the private fields above, which
    ''' nothing in this form changes.
    ''' </summary>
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
    ''' Must run before the form is shown, because InitializeComponent is called here and not in a
    ''' constructor; until then the controls do not exist.
    ''' </summary>
    Public Overridable Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing _
                        ) As Boolean
        ' oApp is taken from the menu, so Menu must not be Nothing.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        DittaCorrente = Ditta
        GctlTipoDoc = ""

        '-----------------------------------
        'inizializzazione dei controlli
        '-----------------------------------
        InitializeComponent()
        '-----------------------------------
        'impostazioni per nuovo stile
        '-----------------------------------
        Me.MinimumSize = Me.Size

        ' Every path that completes returns True.
        Return True
    End Function

    ''' <summary>
    ''' Binds fixed lookup tables to the combo boxes and sets labels and parameters on the editors,
    ''' inside a begin/end-init pair.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim i As Integer
        ' The closing InitControlsBeginEndInit call comes after the Try block, so it still runs if
        ' any setup step throws.
        InitControlsBeginEndInit(CType(Me, System.Windows.Forms.Control), False)
        Try
            'popolo una tabella in memoria
            '(verrà poi eseguito il bind dei valori con identificativo della colonna e testo della colonna)

            ' mesi
            Dim odt As New DataTable
            ' Each lookup table stores its code as a string in "cod", shown through "val"; callers
            ' therefore get "1" to "12" as strings, not numbers.
            odt.Columns.Add("cod", GetType(String))
            odt.Columns.Add("val", GetType(String))
            odt.Rows.Add(New Object() {"1", "Gennaio"})
            odt.Rows.Add(New Object() {"2", "Febbraio"})
            odt.Rows.Add(New Object() {"3", "Marzo"})
            odt.Rows.Add(New Object() {"4", "Aprile"})
            odt.Rows.Add(New Object() {"5", "Maggio"})
            odt.Rows.Add(New Object() {"6", "Giugno"})
            odt.Rows.Add(New Object() {"7", "Luglio"})
            odt.Rows.Add(New Object() {"8", "Agosto"})
            odt.Rows.Add(New Object() {"9", "Settembre"})
            odt.Rows.Add(New Object() {"10", "Ottobre"})
            odt.Rows.Add(New Object() {"11", "Novembre"})
            odt.Rows.Add(New Object() {"12", "Dicembre"})
            ' AcceptChanges marks the hand-built rows as unchanged before binding.
            odt.AcceptChanges()

            cbMese.DataSource = odt
            cbMese.ValueMember = "cod"
            cbMese.DisplayMember = "val"

            '	trimestri
            Dim odtt As New DataTable
            odtt.Columns.Add("cod", GetType(String))
            odtt.Columns.Add("val", GetType(String))
            odtt.Rows.Add(New Object() {"1", "Gennaio-Febb-Marzo"})
            odtt.Rows.Add(New Object() {"2", "Aprile-Maggio-Giugno"})
            odtt.Rows.Add(New Object() {"3", "Luglio-Agosto-Sett."})
            odtt.Rows.Add(New Object() {"4", "Ottobre-Novembre-Dic."})
            odtt.AcceptChanges()

            cbTrimestre.DataSource = odtt
            cbTrimestre.ValueMember = "cod"
            cbTrimestre.DisplayMember = "val"

            ' campi di ricerca su tipo movimento (no filtro, normali o rettifiche)
            Dim ot As New DataTable
            ot.Columns.Add("cod", GetType(String))
            ot.Columns.Add("val", GetType(String))
            ' "X" stands for no filter, "N" for normal movements and "S" for adjustments; Load
            ' selects "X".
            ot.Rows.Add(New Object() {"X", "Entrambi"})
            ot.Rows.Add(New Object() {"N", "Normali"})
            ot.Rows.Add(New Object() {"S", "Rettifiche"})
            ot.AcceptChanges()

            cbTipomov.DataSource = ot
            cbTipomov.ValueMember = "cod"
            cbTipomov.DisplayMember = "val"

            ' anno
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 128328489255534000, "Anno"), "0", 4, 1900, 2099)
            cbTrimestre.NTSSetParam(oApp.Tr(Me, 128328489255690000, "Trimestre"))
            cbMese.NTSSetParam(oApp.Tr(Me, 128328489256314000, "Mese"))

            edConto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128333123988158000, "Conto cliente/fornitore"), 3)

            ' opzioni e controlli generali cambi e nomenclatura
            opAcquisti.NTSSetParam(oMenu, oApp.Tr(Me, 128328489256470000, "Acquisti"), "A")
            opCessioni.NTSSetParam(oMenu, oApp.Tr(Me, 128328489256626000, "Cessioni"), "C")

            cbTipomov.NTSSetParam(oApp.Tr(Me, 129454317114199219, "Tipo movimenti"))
            edNaturaDa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129128781712753907, "Codice nomenclatura DA"), 211)
            edNaturaA.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129128781982197266, "Codice nomenclatura A"), 211)

            ' Runs after all standard setup, so a script sees the controls already configured.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strRit As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(CType(Me, System.Windows.Forms.Control), True)
    End Sub

    ''' <summary>
    ''' The order matters: controls are set up first, then year and mode values, then the Gctl rules
    ''' and defaults are applied last.
    ''' </summary>
    Public Overridable Sub FRMICSEDA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            InitControls()

            ' Defaults the year to the current calendar year, for example 2024 when the form opens
            ' during 2024.
            edAnno.Text = Date.Now.Year.ToString()

            ' A new entry gets a shorter form (210 against 300) and the account set to "0".
            If bNew Then
                Me.Text = oApp.Tr(Me, 128333131753512000, "Nuovo")
                Me.Height = 210

                'imposto il conto a 0
                edConto.Text = "0"
            Else
                Me.Text = oApp.Tr(Me, 128333131650084000, "Apri")
                Me.Height = 300
            End If

            'imposto il filtro su tutti
            cbTipomov.SelectedValue = "X"

            bCancel = True

            GctlSetRoules()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMICSEDA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim cCntrl As Control = Nothing

        Try

            If e.KeyCode = Keys.F5 And e.Control = False And e.Alt = False And e.Shift = False Then
                Zoom()
                e.Handled = True
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the filing periodicity for the chosen year and for purchases or sales, then shows
    ''' it in the frame title and enables only the selector that fits.
    ''' </summary>
    Public Overridable Function ImpostaPeriodo() As Boolean

        Try
            ' Without a data object there is nothing to look up, so the call succeeds and leaves
            ' the UI unchanged.
            If oCleSdat Is Nothing Then Return True
            ' The year text goes through NTSCInt; the mode is "A" when Acquisti is checked,
            ' otherwise "C".
            oCleSdat.TrovaPeriodicità(NTSCInt(CType(edAnno, XtraEditors.TextEdit).Text), IIf(CType(opAcquisti, XtraEditors.CheckEdit).Checked, "A", "C").ToString())

            ' For "N" and "A" both selectors are disabled. "M" hands only cbMese to
            ' GctlSetVisEnab, and "T" hands only cbTrimestre. Any other code leaves the title and
            ' the selectors untouched. Example: "T" gives the TRIMESTRE title and a disabled month
            ' box.
            Select Case oCleSdat.strPeriodicita
                Case "N" ' non soggetto
                    fmPeriodo.Text = oApp.Tr(Me, 129020009801989644, "Periodicità presentazione: NON SOGGETTO")
                    cbTrimestre.Enabled = False
                    cbMese.Enabled = False

                Case "M" ' mensile
                    fmPeriodo.Text = oApp.Tr(Me, 129020009880739644, "Periodicità presentazione: MENSILE")
                    cbTrimestre.Enabled = False
                    GctlSetVisEnab(cbMese, False)

                Case "T" ' trimestrale
                    fmPeriodo.Text = oApp.Tr(Me, 129020009906208394, "Periodicità presentazione: TRIMESTRE")
                    GctlSetVisEnab(cbTrimestre, False)
                    cbMese.Enabled = False

                Case "A" ' annuale
                    fmPeriodo.Text = oApp.Tr(Me, 129020009934958394, "Periodicità presentazione: ANNUALE")
                    cbTrimestre.Enabled = False
                    cbMese.Enabled = False

            End Select
            ' If an exception is raised, GestError reports it and the function falls through,
            ' returning the default False.
            Return True
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' The period is recomputed whenever the purchases/sales choice flips; ImpostaPeriodo reads the
    ''' state of opAcquisti.
    ''' </summary>
    Public Overridable Sub opCessioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opCessioni.CheckedChanged
        Try
            ImpostaPeriodo()
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the period after a validated change to the year.
    ''' </summary>
    Public Overridable Sub edAnno_ValidatedAndChanged(sender As Object, e As System.EventArgs) Handles edAnno.ValidatedAndChanged
        Try
            ImpostaPeriodo()
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdOk_Click(sender As Object, e As System.EventArgs) Handles cmdOk.Click
        Try
            'confermo e chiudo la maschera
            bCancel = False
            Me.Close()
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(sender As Object, e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            'annullo e chiudo la maschera
            Me.Close()
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Called by KeyDown for F5 with no modifier keys. It opens a lookup for whichever control has
    ''' focus, then gives focus back to that control.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim f As Control
        Dim ctrlold As Control = Nothing
        Dim ParamAnag As New CLE__PATB

        '
        ' F9 GESTITA DALL'EVENT MOUSECLICK 
        '      SUL PULSANTE F9 (button.click)
        '

        Try

            f = NTSFindControlFocused(CType(Me, Control))
            ' With no focused control there is nothing to look up.
            If f Is Nothing Then Exit Sub

            If edConto.Focused Then
                SetFastZoom(edConto.Text, ParamAnag)
                ParamAnag.bVisGriglia = True
                ' The account type is "C" when Cessioni is checked and "F" otherwise, and the type
                ' is marked as proposed only in the Cessioni case.
                ParamAnag.strTipo = IIf(opCessioni.Checked = True, "C", "F").ToString()
                ParamAnag.bTipoProposto = CBool(IIf(opCessioni.Checked = True, True, False))

                ' The current text is passed in through NTSZOOM.strIn, and the returned value is
                ' read from the same field.
                NTSZOOM.strIn = edConto.Text
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ParamAnag)

                ' The field is written only when the lookup returned a different code, so an
                ' unchanged selection does not trigger a rewrite.
                If NTSZOOM.strIn <> edConto.Text Then
                    edConto.NTSTextDB = NTSZOOM.strIn
                End If

            Else
                NTSCallStandardZoom()
            End If

            f.Focus()

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the full record form for the account typed in edConto. It uses the customer form when
    ''' Cessioni is checked and the supplier form otherwise.
    ''' </summary>
    Public Overridable Sub edConto_NTSZoomGest(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs) Handles edConto.NTSZoomGest
        '
        ' F9 GESTITA DALL'EVENT MOUSECLICK 
        '      SUL PULSANTE F9 (button.click)
        '
        ' *****************************************
        ' PER I CAMPI CON ZOOM A GRIGLIA IN MASCHERA 
        ' UTILIZZARE QUESTA ROUTINE DI GESTIONE DELL'EVENT  NTSZoomGest
        ' *****************************************
        '
        Dim ParamAnag As New CLE__CZOO
        ' This local hides the form's bNew field. It is False only for an "OPEN" event and True
        ' for every other event type.
        Dim bNew As Boolean = True
        ' The temporary control only carries the account code, through its Text, to OpenChildGest.
        Dim panel As New Control

        Try

            ' The last edited control is validated first, so edConto.Text holds the committed
            ' value before it is read.
            ValidaLastControl()

            If e.TipoEvento = "OPEN" Then
                ' apertura fiche ########################################
                bNew = False

            End If

            panel.Text = edConto.Text
            If CType(opCessioni, XtraEditors.CheckEdit).Checked = True Then
                NTSZOOM.OpenChildGest(panel, "ZOOMANAGRAC", DittaCorrente, bNew, Nothing)
            Else
                NTSZOOM.OpenChildGest(panel, "ZOOMANAGRAF", DittaCorrente, bNew, Nothing)
            End If

            ' Marks the zoom as handled here, then returns focus to the account field.
            e.ZoomHandled = True
            edConto.Focus()
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
