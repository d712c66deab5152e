' Shows, for one warehouse and an optional article, a grid of the sub-locations under a storage
' location, with each cell coloured by its value against two configurable thresholds. Init picks
' the vertical or horizontal layout, creates the CLERMSIUB entity through NTSIstanziaDll and
' initialises it. Load then sets up the controls, reads the settings and, when call parameters are
' given, pre-fills the fields and runs the lookup. Enter in the location field runs
' edUbicaz_KeyDown, which rebuilds the grid columns from the DataTable the entity fills and stores
' the shown location in strUbicaz. The info, drill-down and double-click handlers build a compact
' location code from strUbicaz plus the focused row and column, then reload, open a child form or
' return the code to the caller through oCallParams.strPar3.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLERMSIUB
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLE__MENU

Partial Public Class FRMRMSIUB
	Inherits FRM__CHIL

	''' <summary>
	''' Backing fields of the read-only Moduli* properties below; ModuliSup_P starts at 4 and all
	''' the others at 0, and no code in this class assigns them after initialisation.
	''' </summary>
	Private Moduli_P As Integer = 0
	Private ModuliExt_P As Integer = 0
	Private ModuliSup_P As Integer = 4
	Private ModuliSupExt_P As Integer = 0
	Private ModuliPtn_P As Integer = 0
	Private ModuliPtnExt_P As Integer = 0

	''' <summary>Riferimento all'Entity</summary>
	''' <remarks></remarks>
	Public oCleSiub As CLERMSIUB

	''' <summary>
	''' Parameters received from the caller in Init. Load reads strPar1, strPar2, dPar1 and bPar1
	''' from it, and the double-click and drill-down paths write the chosen location into strPar3
	''' before closing.
	''' </summary>
	Public oCallParams As CLE__CLDP


#Region " Inizializzazioni Maschera - Add Generato"


	''' <summary>
	''' Filled by oCleSiub.SituazioneUbic on each lookup. Column 0 is expected to be the row name
	''' bound to xx_nome, and every further column becomes a grid column. It is disposed when the
	''' form closes.
	''' </summary>
	Public dttSiub As New DataTable


    ''' <summary>
    ''' Colour thresholds for grid cells: a value above dMax is drawn red, one below dMin green, and
    ''' anything in between orange. Load overwrites both defaults with the ColoraRossoDa and
    ''' ColoraVerdeFinoA settings.
    ''' </summary>
    Public dMax As Decimal = 85
	Public dMin As Decimal = 15

	''' <summary>
	''' Fixed width for the generated grid columns, read from DimensioneColonneFissa; 0 means no
	''' fixed width is applied.
	''' </summary>
	Public lDimColonne As Integer
	''' <summary>
	''' Field name of the grid column that last received focus, kept by
	''' grvSiub_FocusedColumnChanged; "xx_nome" means the row-name column.
	''' </summary>
	Public strCol As String
	''' <summary>
	''' Received from the caller's bPar1 and forwarded to the child form opened by cmdInfo; Load
	''' forces it to False when a fixed column width is configured.
	''' </summary>
	Public bBestFit As Boolean
	''' <summary>
	''' Location code of the grid currently shown, saved after each successful lookup and split into
	''' segments of 2, 2, 3, 3 and 2 characters by the drill-down handlers.
	''' </summary>
	Public strUbicaz As String
	''' <summary>
	''' Compact location code built on double-click and handed back through oCallParams.strPar3.
	''' </summary>
	Public strUbicOut As String
	''' <summary>
	''' "V" for the vertical designer layout or "O" for the horizontal one; Init always resolves it
	''' to one of the two.
	''' </summary>
	Public strVersoSchermo As String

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
	''' Init del Programma
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

		'Ripulisco l'elenco della Possibili Gestione dei Documenti
		GctlTipoDoc = ""

		' An empty Ditta argument falls back to the company of the application object.
		If Not (Ditta = "") Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If

		' Checked before the layout is built so that the 2.5 multiplier is in place for the font
		' scaling below. For example, an 8-point font becomes 20 points.
		If IsBis() AndAlso oApp.SO_IS_SMARTPHONE Then
			dMoltiplicatoreInterfaccia = 2.5
		End If

        ' Any stored value other than "V" or "O", including the blank default, falls to Case Else.
        ' There a smartphone gets the horizontal layout, every other device the vertical one, and
        ' the choice is written back to strVersoSchermo.
        strVersoSchermo = oMenu.GetSettingBus("OPZIONI", ".", ".", "LogisticaVersoSchermo", " ", ".", " ")

        Select Case strVersoSchermo
            Case "V" : Me.InitializeComponent()
            Case "O" : Me.InitializeComponentOrizzontale()
            Case Else
                If oApp.SO_IS_SMARTPHONE Then
                    Me.InitializeComponentOrizzontale()
                    strVersoSchermo = "O"
                Else
                    Me.InitializeComponent()
                    strVersoSchermo = "V"
                End If
        End Select

        ' Runs after InitializeComponent* because the controls and the grid appearance must exist
        ' before their fonts can be scaled. The grid row and header fonts are scaled separately,
        ' since they are appearance objects rather than child controls.
        If IsBis() AndAlso oApp.SO_IS_SMARTPHONE Then
            'agrandisci i font allo schermo del palmare
            bTouchModeManual = True
			AdeguaFontSmartphone(Me)
			With grvSiub.Appearance
				.Row.Font = New Font(.Row.Font.FontFamily, .Row.Font.Size * dMoltiplicatoreInterfaccia, .Row.Font.Style)
				.HeaderPanel.Font = New Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * dMoltiplicatoreInterfaccia, .HeaderPanel.Font.Style)
			End With
        End If


		'MINIMUM SIZE: 
		Me.MinimumSize = Me.Size

		' Filled by NTSIstanziaDll with the reason when the entity cannot be created, and shown in
		' the error box.
		Dim strErrore As String = ""

		'=================== ISTANZIO L'ENTITY ==================
		Dim ocleEntity As Object = Nothing
		' When the entity cannot be instantiated, an error is shown and Init returns False before
		' oCleSiub is assigned, so no handler or entity initialisation happens.
		If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
				"BNRMSIUB", _
				"BERMSIUB", _
				ocleEntity, strErrore, False, "", "") Then

			oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
			Return False
		End If
		'========================================================

		'Ri-Dichiaro l'Entity specifico
		oCleSiub = ocleEntity

		'Controllo se l'Entity è attivo anche in Remoto
        bRemoting = Menu.Remoting("BNRMSIUB", strRemoteServer, strRemotePort)

		'Associo l'evento per ricevere particolari Comandi dall'Entity
		AddHandler oCleSiub.RemoteEvent, AddressOf GestisciEventiEntity

		'Inizializzo l'Entity ....
		If Not oCleSiub.Init(oApp, NTSScript, oMenu.oCleComm, "TABANAZ", bRemoting, strRemoteServer, strRemotePort) Then
			' Both the remoting flag and the event handler are set up before this call, so the
			' entity starts with the remote settings and any event it raises during Init already
			' reaches GestisciEventiEntity.
			Return False
		End If

		Return True

	End Function


#End Region

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  Non modificarla
    'nell'editor del codice.
    Public Overridable Sub InitializeComponentOrizzontale()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMSIUB))
        Me.pnMovi = New SytaVan.NTSPanel()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdDx = New SytaVan.NTSButton()
        Me.cmdSx = New SytaVan.NTSButton()
        Me.cmdGiu = New SytaVan.NTSButton()
        Me.cmdSu = New SytaVan.NTSButton()
        Me.grSiub = New SytaVan.NTSGrid()
        Me.grvSiub = New SytaVan.NTSGridView()
        Me.xx_nome = New SytaVan.NTSGridColumn()
        Me.lbMaga = New SytaVan.NTSLabel()
        Me.edMaga = New SytaVan.NTSTextBoxNum()
        Me.lbDescMaga = New SytaVan.NTSLabel()
        Me.cmdInfo = New SytaVan.NTSButton()
        Me.cmdPrec = New SytaVan.NTSButton()
        Me.lbUbic = New SytaVan.NTSLabel()
        Me.edUbicaz = New SytaVan.NTSTextBoxStr()
        Me.pnUbic = New SytaVan.NTSPanel()
        Me.lbArtico = New SytaVan.NTSLabel()
        Me.lbArt = New SytaVan.NTSLabel()
        Me.edArtico = New SytaVan.NTSTextBoxStr()
        Me.cmdCancArt = New SytaVan.NTSButton()
        Me.cmdSucc = New SytaVan.NTSButton()
        Me.pnAll = New SytaVan.NTSPanel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMovi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMovi.SuspendLayout()
        CType(Me.grSiub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSiub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUbicaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnUbic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnUbic.SuspendLayout()
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnMovi
        '
        Me.pnMovi.AllowDrop = True
        Me.pnMovi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMovi.Appearance.Options.UseBackColor = True
        Me.pnMovi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMovi.Controls.Add(Me.cmdEsci)
        Me.pnMovi.Controls.Add(Me.cmdDx)
        Me.pnMovi.Controls.Add(Me.cmdSx)
        Me.pnMovi.Controls.Add(Me.cmdGiu)
        Me.pnMovi.Controls.Add(Me.cmdSu)
        Me.pnMovi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMovi.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnMovi.Location = New System.Drawing.Point(254, 0)
        Me.pnMovi.Name = "pnMovi"
        Me.pnMovi.NTSActiveTrasparency = True
        Me.pnMovi.Size = New System.Drawing.Size(46, 240)
        Me.pnMovi.TabIndex = 6
        Me.pnMovi.Text = "NtsPanel1"
        '
        'cmdEsci
        '
        Me.cmdEsci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(1, 180)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(44, 58)
        Me.cmdEsci.TabIndex = 4
        Me.cmdEsci.Text = "Esci"
        '
        'cmdDx
        '
        Me.cmdDx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdDx.Image = CType(resources.GetObject("cmdDx.Image"), System.Drawing.Image)
        Me.cmdDx.ImagePath = ""
        Me.cmdDx.ImageText = ""
        Me.cmdDx.Location = New System.Drawing.Point(1, 131)
        Me.cmdDx.Name = "cmdDx"
        Me.cmdDx.NTSContextMenu = Nothing
        Me.cmdDx.Size = New System.Drawing.Size(44, 40)
        Me.cmdDx.TabIndex = 3
        '
        'cmdSx
        '
        Me.cmdSx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdSx.Image = CType(resources.GetObject("cmdSx.Image"), System.Drawing.Image)
        Me.cmdSx.ImagePath = ""
        Me.cmdSx.ImageText = ""
        Me.cmdSx.Location = New System.Drawing.Point(1, 90)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.NTSContextMenu = Nothing
        Me.cmdSx.Size = New System.Drawing.Size(44, 40)
        Me.cmdSx.TabIndex = 2
        '
        'cmdGiu
        '
        Me.cmdGiu.Image = CType(resources.GetObject("cmdGiu.Image"), System.Drawing.Image)
        Me.cmdGiu.ImagePath = ""
        Me.cmdGiu.ImageText = ""
        Me.cmdGiu.Location = New System.Drawing.Point(1, 44)
        Me.cmdGiu.Name = "cmdGiu"
        Me.cmdGiu.NTSContextMenu = Nothing
        Me.cmdGiu.Size = New System.Drawing.Size(44, 40)
        Me.cmdGiu.TabIndex = 1
        '
        'cmdSu
        '
        Me.cmdSu.Image = CType(resources.GetObject("cmdSu.Image"), System.Drawing.Image)
        Me.cmdSu.ImagePath = ""
        Me.cmdSu.ImageText = ""
        Me.cmdSu.Location = New System.Drawing.Point(1, 2)
        Me.cmdSu.Name = "cmdSu"
        Me.cmdSu.NTSContextMenu = Nothing
        Me.cmdSu.Size = New System.Drawing.Size(44, 40)
        Me.cmdSu.TabIndex = 0
        '
        'grSiub
        '
        Me.grSiub.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grSiub.EmbeddedNavigator.Name = ""
        Me.grSiub.Location = New System.Drawing.Point(0, 104)
        Me.grSiub.MainView = Me.grvSiub
        Me.grSiub.Name = "grSiub"
        Me.grSiub.Size = New System.Drawing.Size(252, 136)
        Me.grSiub.TabIndex = 8
        Me.grSiub.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSiub})
        '
        'grvSiub
        '
        Me.grvSiub.ActiveFilterEnabled = False
        Me.grvSiub.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_nome})
        Me.grvSiub.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvSiub.Enabled = False
        Me.grvSiub.GridControl = Me.grSiub
        Me.grvSiub.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSiub.MinRowHeight = 14
        Me.grvSiub.Name = "grvSiub"
        Me.grvSiub.NTSAllowDelete = True
        Me.grvSiub.NTSAllowInsert = True
        Me.grvSiub.NTSAllowUpdate = True
        Me.grvSiub.NTSMenuContext = Nothing
        Me.grvSiub.OptionsBehavior.Editable = False
        Me.grvSiub.OptionsCustomization.AllowRowSizing = True
        Me.grvSiub.OptionsFilter.AllowFilterEditor = False
        Me.grvSiub.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSiub.OptionsNavigation.UseTabKey = False
        Me.grvSiub.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSiub.OptionsView.ColumnAutoWidth = False
        Me.grvSiub.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSiub.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSiub.OptionsView.ShowGroupPanel = False
        Me.grvSiub.OptionsView.ShowIndicator = False
        Me.grvSiub.RowHeight = 14
        '
        'xx_nome
        '
        Me.xx_nome.AppearanceCell.Options.UseBackColor = True
        Me.xx_nome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_nome.Enabled = True
        Me.xx_nome.FieldName = "xx_nome"
        Me.xx_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nome.Name = "xx_nome"
        Me.xx_nome.NTSRepositoryComboBox = Nothing
        Me.xx_nome.NTSRepositoryItemCheck = Nothing
        Me.xx_nome.NTSRepositoryItemMemo = Nothing
        Me.xx_nome.NTSRepositoryItemText = Nothing
        Me.xx_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_nome.OptionsFilter.AllowFilter = False
        Me.xx_nome.Visible = True
        Me.xx_nome.VisibleIndex = 0
        Me.xx_nome.Width = 20
        '
        'lbMaga
        '
        Me.lbMaga.AutoSize = True
        Me.lbMaga.BackColor = System.Drawing.Color.Transparent
        Me.lbMaga.Location = New System.Drawing.Point(4, 43)
        Me.lbMaga.Name = "lbMaga"
        Me.lbMaga.NTSDbField = ""
        Me.lbMaga.Size = New System.Drawing.Size(31, 13)
        Me.lbMaga.TabIndex = 9
        Me.lbMaga.Text = "Mag."
        Me.lbMaga.Tooltip = ""
        Me.lbMaga.UseMnemonic = False
        '
        'edMaga
        '
        Me.edMaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMaga.EditValue = "0"
        Me.edMaga.Location = New System.Drawing.Point(34, 36)
        Me.edMaga.Name = "edMaga"
        Me.edMaga.NTSDbField = ""
        Me.edMaga.NTSFormat = "0"
        Me.edMaga.NTSForzaVisZoom = False
        Me.edMaga.NTSOldValue = ""
        Me.edMaga.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edMaga.Properties.Appearance.Options.UseFont = True
        Me.edMaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edMaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMaga.Properties.AutoHeight = False
        Me.edMaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMaga.Properties.MaxLength = 65536
        Me.edMaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMaga.Size = New System.Drawing.Size(48, 26)
        Me.edMaga.TabIndex = 10
        '
        'lbDescMaga
        '
        Me.lbDescMaga.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescMaga.BackColor = System.Drawing.Color.Transparent
        Me.lbDescMaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescMaga.Location = New System.Drawing.Point(84, 36)
        Me.lbDescMaga.Name = "lbDescMaga"
        Me.lbDescMaga.NTSDbField = ""
        Me.lbDescMaga.Size = New System.Drawing.Size(111, 26)
        Me.lbDescMaga.TabIndex = 11
        Me.lbDescMaga.Tooltip = ""
        Me.lbDescMaga.UseMnemonic = False
        '
        'cmdInfo
        '
        Me.cmdInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInfo.Appearance.Options.UseTextOptions = True
        Me.cmdInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdInfo.ImagePath = ""
        Me.cmdInfo.ImageText = ""
        Me.cmdInfo.Location = New System.Drawing.Point(199, 33)
        Me.cmdInfo.Name = "cmdInfo"
        Me.cmdInfo.NTSContextMenu = Nothing
        Me.cmdInfo.Size = New System.Drawing.Size(52, 34)
        Me.cmdInfo.TabIndex = 5
        Me.cmdInfo.Text = "Giacen. ubicaz."
        '
        'cmdPrec
        '
        Me.cmdPrec.Appearance.Options.UseTextOptions = True
        Me.cmdPrec.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdPrec.ImagePath = ""
        Me.cmdPrec.ImageText = ""
        Me.cmdPrec.Location = New System.Drawing.Point(4, 68)
        Me.cmdPrec.Name = "cmdPrec"
        Me.cmdPrec.NTSContextMenu = Nothing
        Me.cmdPrec.Size = New System.Drawing.Size(52, 34)
        Me.cmdPrec.TabIndex = 5
        Me.cmdPrec.Text = "Vai a prec."
        '
        'lbUbic
        '
        Me.lbUbic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbUbic.BackColor = System.Drawing.Color.Transparent
        Me.lbUbic.Location = New System.Drawing.Point(-2, 0)
        Me.lbUbic.Name = "lbUbic"
        Me.lbUbic.NTSDbField = ""
        Me.lbUbic.Size = New System.Drawing.Size(142, 35)
        Me.lbUbic.TabIndex = 4
        Me.lbUbic.Text = "Ubic."
        Me.lbUbic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbUbic.Tooltip = ""
        Me.lbUbic.UseMnemonic = False
        '
        'edUbicaz
        '
        Me.edUbicaz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edUbicaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUbicaz.Location = New System.Drawing.Point(26, 5)
        Me.edUbicaz.Name = "edUbicaz"
        Me.edUbicaz.NTSDbField = ""
        Me.edUbicaz.NTSForzaVisZoom = False
        Me.edUbicaz.NTSOldValue = ""
        Me.edUbicaz.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edUbicaz.Properties.Appearance.Options.UseFont = True
        Me.edUbicaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUbicaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUbicaz.Properties.AutoHeight = False
        Me.edUbicaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUbicaz.Properties.MaxLength = 65536
        Me.edUbicaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUbicaz.Size = New System.Drawing.Size(111, 26)
        Me.edUbicaz.TabIndex = 5
        '
        'pnUbic
        '
        Me.pnUbic.AllowDrop = True
        Me.pnUbic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnUbic.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnUbic.Appearance.Options.UseBackColor = True
        Me.pnUbic.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnUbic.Controls.Add(Me.edUbicaz)
        Me.pnUbic.Controls.Add(Me.lbUbic)
        Me.pnUbic.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnUbic.Location = New System.Drawing.Point(58, 67)
        Me.pnUbic.Name = "pnUbic"
        Me.pnUbic.NTSActiveTrasparency = True
        Me.pnUbic.Size = New System.Drawing.Size(140, 35)
        Me.pnUbic.TabIndex = 16
        Me.pnUbic.Text = "NtsPanel1"
        '
        'lbArtico
        '
        Me.lbArtico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbArtico.BackColor = System.Drawing.Color.Transparent
        Me.lbArtico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbArtico.Location = New System.Drawing.Point(106, 4)
        Me.lbArtico.Name = "lbArtico"
        Me.lbArtico.NTSDbField = ""
        Me.lbArtico.Size = New System.Drawing.Size(112, 25)
        Me.lbArtico.TabIndex = 21
        Me.lbArtico.Tooltip = ""
        Me.lbArtico.UseMnemonic = False
        '
        'lbArt
        '
        Me.lbArt.BackColor = System.Drawing.Color.Transparent
        Me.lbArt.Location = New System.Drawing.Point(4, 2)
        Me.lbArt.Name = "lbArt"
        Me.lbArt.NTSDbField = ""
        Me.lbArt.Size = New System.Drawing.Size(100, 30)
        Me.lbArt.TabIndex = 22
        Me.lbArt.Text = "Art."
        Me.lbArt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbArt.Tooltip = ""
        Me.lbArt.UseMnemonic = False
        '
        'edArtico
        '
        Me.edArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.edArtico.Location = New System.Drawing.Point(34, 4)
        Me.edArtico.Name = "edArtico"
        Me.edArtico.NTSDbField = ""
        Me.edArtico.NTSForzaVisZoom = False
        Me.edArtico.NTSOldValue = ""
        Me.edArtico.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edArtico.Properties.Appearance.Options.UseFont = True
        Me.edArtico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArtico.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArtico.Properties.AutoHeight = False
        Me.edArtico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edArtico.Properties.MaxLength = 65536
        Me.edArtico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edArtico.Size = New System.Drawing.Size(70, 25)
        Me.edArtico.TabIndex = 23
        '
        'cmdCancArt
        '
        Me.cmdCancArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancArt.Appearance.Options.UseTextOptions = True
        Me.cmdCancArt.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdCancArt.Image = CType(resources.GetObject("cmdCancArt.Image"), System.Drawing.Image)
        Me.cmdCancArt.ImagePath = ""
        Me.cmdCancArt.ImageText = ""
        Me.cmdCancArt.Location = New System.Drawing.Point(220, 2)
        Me.cmdCancArt.Name = "cmdCancArt"
        Me.cmdCancArt.NTSContextMenu = Nothing
        Me.cmdCancArt.Size = New System.Drawing.Size(30, 30)
        Me.cmdCancArt.TabIndex = 28
        '
        'cmdSucc
        '
        Me.cmdSucc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSucc.Appearance.Options.UseTextOptions = True
        Me.cmdSucc.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSucc.ImagePath = ""
        Me.cmdSucc.ImageText = ""
        Me.cmdSucc.Location = New System.Drawing.Point(199, 68)
        Me.cmdSucc.Name = "cmdSucc"
        Me.cmdSucc.NTSContextMenu = Nothing
        Me.cmdSucc.Size = New System.Drawing.Size(52, 34)
        Me.cmdSucc.TabIndex = 33
        Me.cmdSucc.Text = "Vai a selez."
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.edArtico)
        Me.pnAll.Controls.Add(Me.cmdSucc)
        Me.pnAll.Controls.Add(Me.grSiub)
        Me.pnAll.Controls.Add(Me.cmdCancArt)
        Me.pnAll.Controls.Add(Me.lbMaga)
        Me.pnAll.Controls.Add(Me.edMaga)
        Me.pnAll.Controls.Add(Me.lbArt)
        Me.pnAll.Controls.Add(Me.lbDescMaga)
        Me.pnAll.Controls.Add(Me.lbArtico)
        Me.pnAll.Controls.Add(Me.cmdInfo)
        Me.pnAll.Controls.Add(Me.pnUbic)
        Me.pnAll.Controls.Add(Me.cmdPrec)
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(254, 240)
        Me.pnAll.TabIndex = 34
        Me.pnAll.Text = "NtsPanel1"
        '
        'FRMRMSIUB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(300, 240)
        Me.Controls.Add(Me.pnAll)
        Me.Controls.Add(Me.pnMovi)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMRMSIUB"
        Me.Text = "SITUAZIONE DIPONIBILITÀ NELLE UBICAZIONI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMovi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMovi.ResumeLayout(False)
        CType(Me.grSiub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSiub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUbicaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnUbic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnUbic.ResumeLayout(False)
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        Me.pnAll.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#Region " Init Controll Inscriptble "
    ''' <summary>
    ''' Applies the runtime settings to the controls built by the designer. The whole body sits
    ''' between the two InitControlsBeginEndInit calls, and any error is passed to GestError so that
    ''' the end call still runs.
    ''' </summary>
    Public Overridable Sub InitControls()

        'Opzionale per bloccare temporanemente il Painr del Controllo 
        'se la Maschera è invisibile
		 InitControlsBeginEndInit(Me, False)

        Try

            '-----------------------------------------------------------
            'GESTIONE ICONE STANDARD

			Try
				' Replaces the designer images with files from ChildImageDir. If any file is
				' missing, the empty Catch keeps the remaining buttons on their resource images.
				cmdSu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
				cmdGiu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
				cmdDx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
				cmdSx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
				cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")

			Catch ex As Exception

			End Try

			'-----------------------------------------------------------
			'IMPOSTO Dei Parametri PER I CONTROLLI

            '-----------------------------------------------------------
            'Nascondi LE Barre delle Griglie .... se bParamView è impost
            'Se Bisogna mostra le barre laterali delle matria
            Dim bParamView As Boolean = oMenu.GetSettingBus("BSRMMENU", _
                                                      "OPZIONI", _
                                                      ".", _
                                                      "MostraBarraSinistraGriglie", _
                                                      "0", " ", "0")

            ' The setting string is converted to Boolean implicitly because Option Strict is Off;
            ' the default "0" hides the row indicator.
            Me.grvSiub.OptionsView.ShowIndicator = bParamView


			'-----------------------------------------------------------
			'Per gestire la LANGUAGE nelle GRIGLIE necessario 
			'inizializzare il Traduttore
            grvSiub.NTSSetParam(oMenu, oApp.Tr(Me, 128858942669109371, "Ubicazioni"))

			' Sets up the fixed row-name column; the columns generated per lookup get their own
			' NTSSetParamSTR call in edUbicaz_KeyDown.
			xx_nome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128859860373570671, "Colonne"), 3, True)

            edArtico.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128883402895691873, "Articolo"), 1, True)
            edMaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128858942683015799, "Magazzino"), 200)
			' Location field limited to 12 characters, the same length as the all-dash code a
			' blank entry is expanded to.
			edUbicaz.NTSSetParam(oMenu, oApp.Tr(Me, 128858942684265815, "Ubicazione"), 12)

            ' On a handheld the zoom display is not forced on the warehouse and article fields.
            If IsPalmare() Then
                'il campo magaz diventa ostico quando lo visualizza soltanto
                edMaga.NTSForzaVisZoom = False
                edArtico.NTSForzaVisZoom = False
            End If

            ' The grid is read-only: rows are only replaced by a new lookup.
            grvSiub.NTSAllowDelete = False
            grvSiub.NTSAllowUpdate = False
            grvSiub.NTSAllowInsert = False

			'********************************************
			Me.NTSScriptExec("InitControls", Me, Nothing)

		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

		'Opzionale per bloccare temporanemente il Painr del Controllo 
		'se la Maschera è invisibile
		 InitControlsBeginEndInit(Me, True)

    End Sub
#End Region

#Region " Gestione EVENTI "
	''' <summary>
	''' The order matters: the controls are set up first, then the entity's InitExt runs, and only
	''' then are the caller's values applied and the settings read. Errors anywhere are routed to
	''' GestError.
	''' </summary>
	Public Overridable Sub FRMRMSIUB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '********************************************
			InitControls()
            '********************************************
			'Inizio dell'elaborazione personalizzata dell'utente
			'in questo modo siamo sicuri d llaver ricaricato il Dictionary...
			oCleSiub.InitExt()

			'Impedisco l'azione di INVIO nelle maschere
			NTSDisableEnterComeTab()

			' The grid font from DimensioneFontGriglia is applied after Init's smartphone scaling,
			' so a non-zero setting replaces those scaled fonts.
			CaratteriGrandi()

			If Not oCallParams Is Nothing Then
				' The article Enter runs while edMaga still shows its designer value "0", so it
				' only moves focus to the warehouse field; the lookup itself runs below once dPar1
				' has filled the warehouse.
				If Not oCallParams.strPar2 = "" Then
					edArtico.Text = oCallParams.strPar2
					edArtico_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
				End If
				If Not oCallParams.strPar1 = "" Then
					edUbicaz.Text = oCallParams.strPar1
				End If
				If Not oCallParams.dPar1 = 0 Then
					edMaga.Text = NTSCStr(oCallParams.dPar1)
				End If
				edUbicaz.Focus()
				' A location without a warehouse parameter is only pre-filled, not looked up.
				If Not (oCallParams.dPar1 = 0) Then
					edUbicaz_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
				End If
				bBestFit = oCallParams.bPar1
			End If

            ' These settings are read after the call-parameter block. A grid built by the lookup
            ' above therefore still uses lDimColonne 0, while the colour thresholds are only read
            ' at paint time and so take effect.
            dMax = NTSCDec(oMenu.GetSettingBus("BSRMSIUB", _
                                            "OPZIONI", _
                                            ".", _
                                            "ColoraRossoDa", "85", "", "85"))
            dMin = NTSCDec(oMenu.GetSettingBus("BSRMSIUB", _
                                            "OPZIONI", _
                                            ".", _
                                            "ColoraVerdeFinoA", "15", "", "15"))

            lDimColonne = NTSCInt(oMenu.GetSettingBus("BSRMSIUB", _
                                         "OPZIONI", _
                                         ".", _
                                         "DimensioneColonneFissa", "0", "", "0"))
            ' A fixed column width cancels the caller's best-fit request.
            If lDimColonne > 0 Then
                bBestFit = False
            End If

			' Presumably applies the form's control rules and then their default values.
			GctlSetRoules()
			GctlApplicaDefaultValue(False)

		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
    End Sub

	Public Overridable Sub FRMRMSIUB_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Try
            ' On a desktop the form is fixed at 640x480 only for the STD and BIGCHAR input modes;
            ' a handheld gets a borderless form covering the primary screen.
            If Not IsPalmare() Then
                If oApp.strInputMode = "STD" Or oApp.strInputMode = "BIGCHAR" Then
                    Me.Height = 480
                    Me.Width = 640
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                    Me.MinimumSize = New Drawing.Size(640, 480)
                End If

			Else
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
				Me.Height = Screen.PrimaryScreen.Bounds.Height
				Me.Width = Screen.PrimaryScreen.Bounds.Width
				Me.Top = 0
				Me.Left = 0
				Me.MinimumSize = New Drawing.Size(100, 100)

			End If

		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
    End Sub

    Public Overridable Sub FRMRMSIUB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Enter while the grid has focus follows the same path as a double-click, returning
            ' the selected location when the form was opened with call parameters.
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If grvSiub.Focused Then
                    grvSiub_DoubleClick(grvSiub, Nothing)
                End If
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub FRMRMSIUB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Failures while disposing the table are ignored so that closing always completes.
            dttSiub.Dispose()
        Catch

        End Try
    End Sub

#End Region

    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the article on Enter; Leave and Load reach it by passing a synthetic Enter key.
    ''' </summary>
    Public Overridable Sub edArtico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edArtico.KeyDown
        Try
            ' The label is reset on every key press, so a red error mark lasts only until the next
            ' key.
            lbArt.BackColor = Color.Transparent
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                ' A blank article clears its description and reloads the grid for the whole
                ' location, provided a warehouse other than "0" is entered.
                If edArtico.Text.Trim = "" Then
                    lbArtico.Text = ""
                    If Not edMaga.Text = "0" Then
                        edUbicaz_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
                    End If
                Else
                    ' When validation fails, the label turns red, the error sound plays and focus
                    ' stays on the article field, so the grid is not reloaded.
                    If Not oCleSiub.VerificaArticolo(edArtico.Text, lbArtico.Text) Then
                        lbArt.BackColor = Color.Red
                        SuonoErrore()
                        edArtico.Focus()
                        Exit Sub
                    End If
                End If
                ' With a valid warehouse the grid is reloaded for the new article; otherwise focus
                ' moves to the warehouse field so that one can be entered first.
                If Not edMaga.Text = "0" Then
                    edUbicaz_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
                Else
                    edMaga.Focus()
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the lookup for the location, warehouse and article and rebuilds the grid from the
    ''' result. Every path that shows a location (article, previous, drill-down, Load) goes through
    ''' here.
    ''' </summary>
    Public Overridable Sub edUbicaz_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edUbicaz.KeyDown
        Dim dsSiub As New BindingSource
        Dim i As Integer
        Try
            lbUbic.BackColor = Color.Transparent
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                ' A blank location becomes 12 dashes, the full length of the five segments
                ' (2+2+3+3+2) read later from strUbicaz.
                If edUbicaz.Text.Trim = "" Then edUbicaz.Text = "".PadRight(12, "-"c)
                ' TrascoUbicaz is checked first, and SituazioneUbic only runs when it succeeds. A
                ' failure in either marks the location label red and leaves the previous grid and
                ' strUbicaz unchanged.
                If Not oCleSiub.TrascoUbicaz(edUbicaz.Text, NTSCInt(edMaga.Text)) Then
                    lbUbic.BackColor = Color.Red
                    SuonoErrore()
                    Exit Sub
                End If
                If Not oCleSiub.SituazioneUbic(DittaCorrente, edArtico.Text, edUbicaz.Text, NTSCInt(edMaga.Text), dttSiub) Then
                    lbUbic.BackColor = Color.Red
                    SuonoErrore()
                    Exit Sub
                End If

                ' Focus moves to column 0 and the grid is unbound before the old generated columns
                ' are removed, so the focused column is never one being deleted and no binding
                ' points at removed fields.
                grvSiub.FocusedColumn = grvSiub.Columns(0)
                grSiub.DataSource = Nothing
                While Not grvSiub.Columns.Count = 1
                    grvSiub.Columns.Remove(grvSiub.Columns(1))
                End While

                ' Starts at 1 because DataTable column 0 is the row name already bound to xx_nome.
                ' Each further column gets a lower-case grid column whose VisibleIndex follows its
                ' position in the table, and an upper-case caption padded with five spaces.
                For i = 1 To dttSiub.Columns.Count - 1
                    dttSiub.Columns(i).ColumnName = dttSiub.Columns(i).ColumnName.ToLower
                    xx_col = New NTSGridColumn
                    xx_col.AppearanceCell.Options.UseBackColor = True
                    xx_col.AppearanceCell.Options.UseTextOptions = True
                    xx_col.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                    xx_col.Enabled = True
                    xx_col.Caption = dttSiub.Columns(i).Caption.ToUpper & "".PadRight(5)
                    xx_col.FieldName = dttSiub.Columns(i).Caption.ToLower
                    xx_col.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
                    xx_col.Name = dttSiub.Columns(i).Caption.ToLower
                    xx_col.EXT = False
                    xx_col.NTSRepositoryComboBox = Nothing
                    xx_col.NTSRepositoryItemCheck = Nothing
                    xx_col.NTSRepositoryItemMemo = Nothing
                    xx_col.NTSRepositoryItemText = Nothing
                    xx_col.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                    xx_col.OptionsFilter.AllowFilter = False
                    xx_col.Visible = True
                    xx_col.VisibleIndex = i
                    xx_col.Width = lDimColonne
                    grvSiub.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {xx_col})
                Next

                ' A second pass applies the translator parameters and, when a fixed width is
                ' configured, sets that width on each generated column.
                For i = 1 To grvSiub.Columns.Count - 1
                    CType(grvSiub.Columns(i), NTSGridColumn).NTSSetParamSTR(oMenu, oApp.Tr(Me, 128859865422476921, "Colonna"), 0, True)
                    If Not lDimColonne = 0 Then CType(grvSiub.Columns(i), NTSGridColumn).Width = lDimColonne
                Next

                ' AcceptChanges marks every row unchanged before binding, and each lookup binds
                ' through a new BindingSource.
                dttSiub.AcceptChanges()
                dsSiub.DataSource = dttSiub
                grSiub.DataSource = dsSiub
                ' strUbicaz is saved only after a successful load, so the prev, info, drill-down
                ' and double-click handlers always work on the location the grid shows.
                strUbicaz = edUbicaz.Text
                grvSiub.BestFitColumns()
                edUbicaz.Focus()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edMaga_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edMaga.KeyDown
        Try
            If Not e.KeyCode = System.Windows.Forms.Keys.Enter Then Exit Sub

            ' Checks the code against TABMAGA and fills the warehouse description label; an
            ' unknown warehouse shows an error and keeps focus on the field.
            If Not oMenu.ValCodiceDb(edMaga.Text, DittaCorrente, "TABMAGA", "N", lbDescMaga.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128858992223889896, "Magazzino inesistente"))
                edMaga.Focus()
                Exit Sub
            End If
            edUbicaz.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the warehouse field runs the same validation as pressing Enter.
    ''' </summary>
    Public Overridable Sub edMaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edMaga.Validated
        Try
            edMaga_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while the location field is blank or when UbicPrec returns False. Otherwise
    ''' strUbicaz, as passed to UbicPrec, is copied to the field and loaded.
    ''' </summary>
    Public Overridable Sub cmdPrec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrec.Click
        Try
            If edUbicaz.Text.Trim = "" Then Exit Sub
            If Not oCleSiub.UbicPrec(strUbicaz) Then Exit Sub
            edUbicaz.Text = strUbicaz
            edUbicaz_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The five Substring calls read segments of 2, 2, 3, 3 and 2 characters, so strUbicaz must
    ''' hold at least 12 characters. Segments made only of dashes are skipped, then the row name and
    ''' the focused column (unless it is xx_nome) are appended and the result is padded with dashes
    ''' or cut to 12 characters.
    ''' </summary>
    Public Overridable Sub cmdInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInfo.Click
        Try
            If grvSiub.RowCount = 0 Then Exit Sub

            ' oCallParams is replaced here, so any later read or write of it in this form,
            ' including strPar3 from a double-click, uses this new object.
            oCallParams = New CLE__CLDP
            oCallParams.bPar1 = bBestFit
            oCallParams.dPar1 = NTSCDec(edMaga.Text)
            oCallParams.strPar1 = ""
            If Not strUbicaz.Substring(0, 2).Trim("-"c) = "" Then oCallParams.strPar1 &= strUbicaz.Substring(0, 2)
            If Not strUbicaz.Substring(2, 2).Trim("-"c) = "" Then oCallParams.strPar1 &= strUbicaz.Substring(2, 2)
            If Not strUbicaz.Substring(4, 3).Trim("-"c) = "" Then oCallParams.strPar1 &= strUbicaz.Substring(4, 3)
            If Not strUbicaz.Substring(7, 3).Trim("-"c) = "" Then oCallParams.strPar1 &= strUbicaz.Substring(7, 3)
            If Not strUbicaz.Substring(10, 2).Trim("-"c) = "" Then oCallParams.strPar1 &= strUbicaz.Substring(10, 2)
            oCallParams.strPar1 &= NTSCStr(grvSiub.NTSGetCurrentDataRow()("xx_nome"))
            If Not strCol = "xx_nome" Then oCallParams.strPar1 &= strCol
            oCallParams.strPar1 = oCallParams.strPar1.PadRight(12, "-"c).Substring(0, 12)

            ' Opens the child form with the warehouse, the best-fit flag and the 12-character
            ' location built above.
            oMenu.RunChild("SytaVan", "FRMRMGIUB", oApp.Tr(Me, 129672000898180561, "Situazione ubicazioni"), _
                           DittaCorrente, "", "BNRMGIUB", oCallParams, "", True, True)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' With rows present, drills into the selected row. Example: strUbicaz "AB----------" and row
    ''' name "03" give "AB03", padded to "AB03--------" and then loaded.
    ''' </summary>
    Public Overridable Sub cmdSucc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSucc.Click
        Try
            ' With an empty grid, the typed location is returned to the caller through strPar3,
            ' and the form closes, only when call parameters exist and the SelezionaUbicDaGiacenza
            ' setting is non-zero.
            If grvSiub.RowCount = 0 Then
                If oCallParams Is Nothing Then Exit Sub
                If Val(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "SelezionaUbicDaGiacenza", "0", "", "0")) = 0 Then Exit Sub
                oCallParams.strPar3 = edUbicaz.Text
                Me.Close()
                Exit Sub
            End If

            edUbicaz.Text = ""
            If Not strUbicaz.Substring(0, 2).Trim("-"c) = "" Then edUbicaz.Text &= strUbicaz.Substring(0, 2)
            If Not strUbicaz.Substring(2, 2).Trim("-"c) = "" Then edUbicaz.Text &= strUbicaz.Substring(2, 2)
            If Not strUbicaz.Substring(4, 3).Trim("-"c) = "" Then edUbicaz.Text &= strUbicaz.Substring(4, 3)
            If Not strUbicaz.Substring(7, 3).Trim("-"c) = "" Then edUbicaz.Text &= strUbicaz.Substring(7, 3)
            If Not strUbicaz.Substring(10, 2).Trim("-"c) = "" Then edUbicaz.Text &= strUbicaz.Substring(10, 2)
            edUbicaz.Text &= NTSCStr(grvSiub.NTSGetCurrentDataRow()("xx_nome"))
            edUbicaz.Text = edUbicaz.Text.PadRight(12, "-"c).Substring(0, 12)
            edUbicaz_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The four arrow buttons move the grid focus for touch use: up and down by row, left and right
    ''' by column.
    ''' </summary>
    Public Overridable Sub cmdSu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSu.Click
        Try
            grvSiub.MovePrev()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdGiu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGiu.Click
        Try
            grvSiub.MoveNext()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSx.Click
        Try
            grvSiub.NTSMovePreviousColunn()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDx.Click
        Try
            grvSiub.NTSMoveNextColunn()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only clears the article and its description; the grid keeps its last result until the next
    ''' lookup.
    ''' </summary>
    Public Overridable Sub cmdCancArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancArt.Click
        Try
            edArtico.Text = ""
            lbArtico.Text = ""
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the field runs the same validation and reload as Enter, so moving off an invalid
    ''' article marks it red and returns focus to it.
    ''' </summary>
    Public Overridable Sub edArtico_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edArtico.Leave
        Try
            edArtico_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.Enter))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvSiub_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvSiub.CustomDrawCell
        Dim dttGiac As New DataTable
        Dim rcCella As Rectangle
        Try
            rcCella = e.Bounds
            ' Cells of the generated columns are painted entirely here. "N.C." is drawn bisque,
            ' blank black, text starting with "MONO" crimson, and anything else by number: with
            ' the defaults 15 and 85, a value of 10 is green, 90 red and 50 orange.
            If Not e.Column.FieldName = "xx_nome" And Not grvSiub.GetRowCellValue(e.RowHandle, e.Column.Name) Is Nothing Then
                If NTSCStr(grvSiub.GetRowCellValue(e.RowHandle, e.Column.FieldName)) = "N.C." Then
                    e.Graphics.FillRectangle(Brushes.Bisque, rcCella)
                ElseIf NTSCStr(grvSiub.GetRowCellValue(e.RowHandle, e.Column.FieldName)).Trim = "" Then
                    e.Graphics.FillRectangle(Brushes.Black, rcCella)
                ElseIf NTSCStr(grvSiub.GetRowCellValue(e.RowHandle, e.Column.FieldName)).PadRight(4).Substring(0, 4) = "MONO" Then
                    e.Graphics.FillRectangle(Brushes.Crimson, rcCella)
                ElseIf NTSCDec(grvSiub.GetRowCellValue(e.RowHandle, e.Column.FieldName)) < dMin Then
                    e.Graphics.FillRectangle(Brushes.LimeGreen, rcCella)
                    e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                ElseIf NTSCDec(grvSiub.GetRowCellValue(e.RowHandle, e.Column.FieldName)) > dMax Then
                    e.Graphics.FillRectangle(Brushes.Red, rcCella)
                    e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                Else
                    e.Graphics.FillRectangle(Brushes.Orange, rcCella)
                    e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
                ' The text rectangle is narrowed by 2 pixels so right-aligned values do not touch
                ' the cell edge, and Handled stops the default drawing.
                rcCella.Width -= 2
                e.Appearance.DrawString(e.Cache, e.DisplayText, rcCella)
                e.Handled = True
            ElseIf e.Column.FieldName = "xx_nome" Then
                ' For the row-name column the entity is queried on every paint of each cell. The
                ' cell is drawn light blue only when the returned table has rows; otherwise the
                ' default drawing is kept.
                If oCleSiub.UbicSupGiacenza(DittaCorrente, NTSCStr(grvSiub.GetRowCellValue(e.RowHandle, e.Column.FieldName)), _
                                            edUbicaz.Text, NTSCInt(edMaga.Text), edArtico.Text, dttGiac) Then
                    If dttGiac.Rows.Count <> 0 Then
                        e.Graphics.FillRectangle(Brushes.LightBlue, rcCella)
                        rcCella.Width -= 2
                        e.Appearance.DrawString(e.Cache, e.DisplayText, rcCella)
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvSiub_FocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvSiub.FocusedColumnChanged
        Try
            If grvSiub.Columns.Count = 0 Then Exit Sub
            If e.FocusedColumn Is Nothing Then Exit Sub
            ' A missing column or field name leaves the previous strCol in place.
            If strCol Is Nothing Then strCol = ""
            If Not e.FocusedColumn.FieldName = "" Then strCol = e.FocusedColumn.FieldName
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvSiub_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvSiub.DoubleClick
        Try
            ' Only acts when the form was opened with call parameters and has rows. Clicking the
            ' row-name column does nothing.
            If oCallParams Is Nothing Then Exit Sub
            If grvSiub Is Nothing Then Exit Sub
            If grvSiub.RowCount = 0 Then Exit Sub

            If Not strCol = "xx_nome" Then
                ' Built like the code in cmdInfo, but it is neither padded nor cut to 12
                ' characters. Example: strUbicaz "AB--C01-----", row "2" and column "c" give
                ' "ABC012c".
                strUbicOut = ""
                If Not strUbicaz.Substring(0, 2).Trim("-"c) = "" Then strUbicOut &= strUbicaz.Substring(0, 2)
                If Not strUbicaz.Substring(2, 2).Trim("-"c) = "" Then strUbicOut &= strUbicaz.Substring(2, 2)
                If Not strUbicaz.Substring(4, 3).Trim("-"c) = "" Then strUbicOut &= strUbicaz.Substring(4, 3)
                If Not strUbicaz.Substring(7, 3).Trim("-"c) = "" Then strUbicOut &= strUbicaz.Substring(7, 3)
                If Not strUbicaz.Substring(10, 2).Trim("-"c) = "" Then strUbicOut &= strUbicaz.Substring(10, 2)
                strUbicOut &= NTSCStr(grvSiub.NTSGetCurrentDataRow()("xx_nome"))
                If Not strCol.Trim("-"c) = "" Then strUbicOut &= strCol
                oCallParams.strPar3 = strUbicOut
                Me.Close()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub SuonoErrore()
        Try
            ' A missing or unplayable sound file is ignored (Mono plays asynchronously, where a missing file is not caught here).
            If System.IO.File.Exists(oApp.ChildImageDir & "\errore.wav") Then My.Computer.Audio.Play(oApp.ChildImageDir & "\errore.wav")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A DimensioneFontGriglia value of 0 keeps the current grid fonts; any other value sets bold
    ''' Tahoma of that point size on the rows and the header.
    ''' </summary>
    Public Overridable Function CaratteriGrandi() As Boolean
        Try
            Dim nDimFont As Integer = NTSCInt(oMenu.GetSettingBus("BSRMMENU", "OPZIONI", ".", "DimensioneFontGriglia", "0", ".", "0"))
            If nDimFont = 0 Then Return True
            grvSiub.Appearance.Row.Font = New Font("Tahoma", nDimFont, FontStyle.Bold)
            grvSiub.Appearance.HeaderPanel.Font = New Font("Tahoma", nDimFont, FontStyle.Bold)
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Walks the control tree recursively and multiplies each font by dMoltiplicatoreInterfaccia.
    ''' Controls whose exact type is NTSPanel or FRMRMSIUB keep their font, but their children are
    ''' still visited.
    ''' </summary>
    Public Overridable Sub AdeguaFontSmartphone(ByVal oControl As System.Windows.Forms.Control)
        Try
            If Not (oControl.GetType Is GetType(NTSPanel) OrElse oControl.GetType Is GetType(FRMRMSIUB)) Then
                oControl.Font = New Font(oControl.Font.FontFamily, oControl.Font.Size * dMoltiplicatoreInterfaccia, oControl.Font.Style)
            End If
            For Each oCtrl As System.Windows.Forms.Control In oControl.Controls
                AdeguaFontSmartphone(oCtrl)
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
