<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMPMAGCS
#Region "Windows Form Designer generated code "
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
        MyBase.New()

    End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
		End If
		MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
	Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Public WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Public WithEvents grAgcs As SytaVan.NTSGrid
    Public WithEvents grvAgcs As SytaVan.NTSGridView
    Public WithEvents alv_commeca As SytaVan.NTSGridColumn
    Public WithEvents alv_taskid As SytaVan.NTSGridColumn
    Public WithEvents alv_ncampo As SytaVan.NTSGridColumn
    Public WithEvents alv_descamp As SytaVan.NTSGridColumn
    Public WithEvents alv_tipcamp As SytaVan.NTSGridColumn
    Public WithEvents alv_valdouble As SytaVan.NTSGridColumn
    Public WithEvents alv_valdata As SytaVan.NTSGridColumn
    Public WithEvents alv_valtext As SytaVan.NTSGridColumn
    Public WithEvents xx_valore As SytaVan.NTSGridColumn
    Public WithEvents alv_valcombo As SytaVan.NTSGridColumn
    Public WithEvents xx_valcombo As SytaVan.NTSGridColumn
    Public WithEvents alv_desval As SytaVan.NTSGridColumn
    Public WithEvents alv_codttas As SytaVan.NTSGridColumn
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents edCommessa As SytaVan.NTSTextBoxNum
    Public WithEvents lbCommessa As SytaVan.NTSLabel
    Public WithEvents edTask As SytaVan.NTSTextBoxNum
    Public WithEvents lbTask As SytaVan.NTSLabel
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMPMAGCS))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.pnTop = New SytaVan.NTSPanel
        Me.grAgcs = New SytaVan.NTSGrid
        Me.grvAgcs = New SytaVan.NTSGridView
        Me.alv_commeca = New SytaVan.NTSGridColumn
        Me.alv_taskid = New SytaVan.NTSGridColumn
        Me.alv_ncampo = New SytaVan.NTSGridColumn
        Me.alv_descamp = New SytaVan.NTSGridColumn
        Me.alv_tipcamp = New SytaVan.NTSGridColumn
        Me.alv_valdouble = New SytaVan.NTSGridColumn
        Me.alv_valdata = New SytaVan.NTSGridColumn
        Me.alv_valtext = New SytaVan.NTSGridColumn
        Me.xx_valore = New SytaVan.NTSGridColumn
        Me.alv_valcombo = New SytaVan.NTSGridColumn
        Me.xx_valcombo = New SytaVan.NTSGridColumn
        Me.alv_desval = New SytaVan.NTSGridColumn
        Me.alv_codttas = New SytaVan.NTSGridColumn
        Me.lbCommessa = New SytaVan.NTSLabel
        Me.edCommessa = New SytaVan.NTSTextBoxNum
        Me.lbTask = New SytaVan.NTSLabel
        Me.edTask = New SytaVan.NTSTextBoxNum
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.grAgcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAgcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(30, 56)
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbImpostaStampante})
        Me.NtsBarManager1.MaxItemId = 17
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        '
        'barDockControlBottom
        '
        '
        'barDockControlLeft
        '
        '
        'barDockControlRight
        '
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 16
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.edTask)
        Me.pnTop.Controls.Add(Me.lbTask)
        Me.pnTop.Controls.Add(Me.edCommessa)
        Me.pnTop.Controls.Add(Me.lbCommessa)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 26)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(648, 39)
        Me.pnTop.TabIndex = 6
        Me.pnTop.Text = "NtsPanel1"
        '
        'grAgcs
        '
        Me.grAgcs.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grAgcs.EmbeddedNavigator
        '
        Me.grAgcs.EmbeddedNavigator.Name = ""
        Me.grAgcs.Location = New System.Drawing.Point(0, 65)
        Me.grAgcs.MainView = Me.grvAgcs
        Me.grAgcs.Name = "grAgcs"
        Me.grAgcs.Size = New System.Drawing.Size(648, 377)
        Me.grAgcs.TabIndex = 7
        Me.grAgcs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAgcs})
        '
        'grvAgcs
        '
        Me.grvAgcs.ActiveFilterEnabled = False
        Me.grvAgcs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.alv_commeca, Me.alv_taskid, Me.alv_ncampo, Me.alv_descamp, Me.alv_tipcamp, Me.alv_valdouble, Me.alv_valdata, Me.alv_valtext, Me.xx_valore, Me.alv_valcombo, Me.xx_valcombo, Me.alv_desval, Me.alv_codttas})
        Me.grvAgcs.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvAgcs.Enabled = True
        Me.grvAgcs.GridControl = Me.grAgcs
        Me.grvAgcs.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAgcs.Name = "grvAgcs"
        Me.grvAgcs.NTSAllowDelete = True
        Me.grvAgcs.NTSAllowInsert = True
        Me.grvAgcs.NTSAllowUpdate = True
        Me.grvAgcs.NTSMenuContext = Nothing
        Me.grvAgcs.OptionsCustomization.AllowRowSizing = True
        Me.grvAgcs.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAgcs.OptionsNavigation.UseTabKey = False
        Me.grvAgcs.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAgcs.OptionsView.ColumnAutoWidth = False
        Me.grvAgcs.OptionsView.EnableAppearanceEvenRow = True
        Me.grvAgcs.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvAgcs.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAgcs.OptionsView.ShowGroupPanel = False
        Me.grvAgcs.RowHeight = 16
        '
        'alv_commeca
        '
        Me.alv_commeca.AppearanceCell.Options.UseBackColor = True
        Me.alv_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.alv_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_commeca.Caption = "Commessa"
        Me.alv_commeca.Enabled = False
        Me.alv_commeca.FieldName = "alv_commeca"
        Me.alv_commeca.Name = "alv_commeca"
        Me.alv_commeca.NTSRepositoryComboBox = Nothing
        Me.alv_commeca.NTSRepositoryItemCheck = Nothing
        Me.alv_commeca.NTSRepositoryItemMemo = Nothing
        Me.alv_commeca.NTSRepositoryItemText = Nothing
        Me.alv_commeca.OptionsColumn.AllowEdit = False
        Me.alv_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_commeca.OptionsColumn.ReadOnly = True
        Me.alv_commeca.OptionsFilter.AllowFilter = False
        '
        'alv_taskid
        '
        Me.alv_taskid.AppearanceCell.Options.UseBackColor = True
        Me.alv_taskid.AppearanceCell.Options.UseTextOptions = True
        Me.alv_taskid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_taskid.Caption = "Progr. Task"
        Me.alv_taskid.Enabled = False
        Me.alv_taskid.FieldName = "alv_taskid"
        Me.alv_taskid.Name = "alv_taskid"
        Me.alv_taskid.NTSRepositoryComboBox = Nothing
        Me.alv_taskid.NTSRepositoryItemCheck = Nothing
        Me.alv_taskid.NTSRepositoryItemMemo = Nothing
        Me.alv_taskid.NTSRepositoryItemText = Nothing
        Me.alv_taskid.OptionsColumn.AllowEdit = False
        Me.alv_taskid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_taskid.OptionsColumn.ReadOnly = True
        Me.alv_taskid.OptionsFilter.AllowFilter = False
        '
        'alv_ncampo
        '
        Me.alv_ncampo.AppearanceCell.Options.UseBackColor = True
        Me.alv_ncampo.AppearanceCell.Options.UseTextOptions = True
        Me.alv_ncampo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_ncampo.Caption = "Campo"
        Me.alv_ncampo.Enabled = False
        Me.alv_ncampo.FieldName = "alv_ncampo"
        Me.alv_ncampo.Name = "alv_ncampo"
        Me.alv_ncampo.NTSRepositoryComboBox = Nothing
        Me.alv_ncampo.NTSRepositoryItemCheck = Nothing
        Me.alv_ncampo.NTSRepositoryItemMemo = Nothing
        Me.alv_ncampo.NTSRepositoryItemText = Nothing
        Me.alv_ncampo.OptionsColumn.AllowEdit = False
        Me.alv_ncampo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_ncampo.OptionsColumn.ReadOnly = True
        Me.alv_ncampo.OptionsFilter.AllowFilter = False
        '
        'alv_descamp
        '
        Me.alv_descamp.AppearanceCell.Options.UseBackColor = True
        Me.alv_descamp.AppearanceCell.Options.UseTextOptions = True
        Me.alv_descamp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_descamp.Caption = "Descrizione"
        Me.alv_descamp.Enabled = False
        Me.alv_descamp.FieldName = "alv_descamp"
        Me.alv_descamp.Name = "alv_descamp"
        Me.alv_descamp.NTSRepositoryComboBox = Nothing
        Me.alv_descamp.NTSRepositoryItemCheck = Nothing
        Me.alv_descamp.NTSRepositoryItemMemo = Nothing
        Me.alv_descamp.NTSRepositoryItemText = Nothing
        Me.alv_descamp.OptionsColumn.AllowEdit = False
        Me.alv_descamp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_descamp.OptionsColumn.ReadOnly = True
        Me.alv_descamp.OptionsFilter.AllowFilter = False
        Me.alv_descamp.Visible = True
        Me.alv_descamp.VisibleIndex = 0
        '
        'alv_tipcamp
        '
        Me.alv_tipcamp.AppearanceCell.Options.UseBackColor = True
        Me.alv_tipcamp.AppearanceCell.Options.UseTextOptions = True
        Me.alv_tipcamp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_tipcamp.Caption = "Tipo Campo"
        Me.alv_tipcamp.Enabled = False
        Me.alv_tipcamp.FieldName = "alv_tipcamp"
        Me.alv_tipcamp.Name = "alv_tipcamp"
        Me.alv_tipcamp.NTSRepositoryComboBox = Nothing
        Me.alv_tipcamp.NTSRepositoryItemCheck = Nothing
        Me.alv_tipcamp.NTSRepositoryItemMemo = Nothing
        Me.alv_tipcamp.NTSRepositoryItemText = Nothing
        Me.alv_tipcamp.OptionsColumn.AllowEdit = False
        Me.alv_tipcamp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_tipcamp.OptionsColumn.ReadOnly = True
        Me.alv_tipcamp.OptionsFilter.AllowFilter = False
        '
        'alv_valdouble
        '
        Me.alv_valdouble.AppearanceCell.Options.UseBackColor = True
        Me.alv_valdouble.AppearanceCell.Options.UseTextOptions = True
        Me.alv_valdouble.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_valdouble.Caption = "Valore del campo numerico"
        Me.alv_valdouble.Enabled = False
        Me.alv_valdouble.FieldName = "alv_valdouble"
        Me.alv_valdouble.Name = "alv_valdouble"
        Me.alv_valdouble.NTSRepositoryComboBox = Nothing
        Me.alv_valdouble.NTSRepositoryItemCheck = Nothing
        Me.alv_valdouble.NTSRepositoryItemMemo = Nothing
        Me.alv_valdouble.NTSRepositoryItemText = Nothing
        Me.alv_valdouble.OptionsColumn.AllowEdit = False
        Me.alv_valdouble.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_valdouble.OptionsColumn.ReadOnly = True
        Me.alv_valdouble.OptionsFilter.AllowFilter = False
        '
        'alv_valdata
        '
        Me.alv_valdata.AppearanceCell.Options.UseBackColor = True
        Me.alv_valdata.AppearanceCell.Options.UseTextOptions = True
        Me.alv_valdata.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_valdata.Caption = "Valore del campo data"
        Me.alv_valdata.Enabled = False
        Me.alv_valdata.FieldName = "alv_valdata"
        Me.alv_valdata.Name = "alv_valdata"
        Me.alv_valdata.NTSRepositoryComboBox = Nothing
        Me.alv_valdata.NTSRepositoryItemCheck = Nothing
        Me.alv_valdata.NTSRepositoryItemMemo = Nothing
        Me.alv_valdata.NTSRepositoryItemText = Nothing
        Me.alv_valdata.OptionsColumn.AllowEdit = False
        Me.alv_valdata.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_valdata.OptionsColumn.ReadOnly = True
        Me.alv_valdata.OptionsFilter.AllowFilter = False
        '
        'alv_valtext
        '
        Me.alv_valtext.AppearanceCell.Options.UseBackColor = True
        Me.alv_valtext.AppearanceCell.Options.UseTextOptions = True
        Me.alv_valtext.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_valtext.Caption = "Valore del campo stringa"
        Me.alv_valtext.Enabled = False
        Me.alv_valtext.FieldName = "alv_valtext"
        Me.alv_valtext.Name = "alv_valtext"
        Me.alv_valtext.NTSRepositoryComboBox = Nothing
        Me.alv_valtext.NTSRepositoryItemCheck = Nothing
        Me.alv_valtext.NTSRepositoryItemMemo = Nothing
        Me.alv_valtext.NTSRepositoryItemText = Nothing
        Me.alv_valtext.OptionsColumn.AllowEdit = False
        Me.alv_valtext.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_valtext.OptionsColumn.ReadOnly = True
        Me.alv_valtext.OptionsFilter.AllowFilter = False
        '
        'xx_valore
        '
        Me.xx_valore.AppearanceCell.Options.UseBackColor = True
        Me.xx_valore.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_valore.Caption = "Valore"
        Me.xx_valore.Enabled = True
        Me.xx_valore.FieldName = "xx_valore"
        Me.xx_valore.Name = "xx_valore"
        Me.xx_valore.NTSRepositoryComboBox = Nothing
        Me.xx_valore.NTSRepositoryItemCheck = Nothing
        Me.xx_valore.NTSRepositoryItemMemo = Nothing
        Me.xx_valore.NTSRepositoryItemText = Nothing
        Me.xx_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_valore.OptionsFilter.AllowFilter = False
        Me.xx_valore.Visible = True
        Me.xx_valore.VisibleIndex = 1
        '
        'alv_valcombo
        '
        Me.alv_valcombo.AppearanceCell.Options.UseBackColor = True
        Me.alv_valcombo.AppearanceCell.Options.UseTextOptions = True
        Me.alv_valcombo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_valcombo.Caption = "Valore del campo combo"
        Me.alv_valcombo.Enabled = False
        Me.alv_valcombo.FieldName = "alv_valcombo"
        Me.alv_valcombo.Name = "alv_valcombo"
        Me.alv_valcombo.NTSRepositoryComboBox = Nothing
        Me.alv_valcombo.NTSRepositoryItemCheck = Nothing
        Me.alv_valcombo.NTSRepositoryItemMemo = Nothing
        Me.alv_valcombo.NTSRepositoryItemText = Nothing
        Me.alv_valcombo.OptionsColumn.AllowEdit = False
        Me.alv_valcombo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_valcombo.OptionsColumn.ReadOnly = True
        Me.alv_valcombo.OptionsFilter.AllowFilter = False
        '
        'xx_valcombo
        '
        Me.xx_valcombo.AppearanceCell.Options.UseBackColor = True
        Me.xx_valcombo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valcombo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_valcombo.Caption = "Valore combo"
        Me.xx_valcombo.Enabled = True
        Me.xx_valcombo.FieldName = "xx_valcombo"
        Me.xx_valcombo.Name = "xx_valcombo"
        Me.xx_valcombo.NTSRepositoryComboBox = Nothing
        Me.xx_valcombo.NTSRepositoryItemCheck = Nothing
        Me.xx_valcombo.NTSRepositoryItemMemo = Nothing
        Me.xx_valcombo.NTSRepositoryItemText = Nothing
        Me.xx_valcombo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_valcombo.OptionsFilter.AllowFilter = False
        Me.xx_valcombo.Visible = True
        Me.xx_valcombo.VisibleIndex = 2
        '
        'alv_desval
        '
        Me.alv_desval.AppearanceCell.Options.UseBackColor = True
        Me.alv_desval.AppearanceCell.Options.UseTextOptions = True
        Me.alv_desval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_desval.Caption = "Descriz. Valore"
        Me.alv_desval.Enabled = False
        Me.alv_desval.FieldName = "alv_desval"
        Me.alv_desval.Name = "alv_desval"
        Me.alv_desval.NTSRepositoryComboBox = Nothing
        Me.alv_desval.NTSRepositoryItemCheck = Nothing
        Me.alv_desval.NTSRepositoryItemMemo = Nothing
        Me.alv_desval.NTSRepositoryItemText = Nothing
        Me.alv_desval.OptionsColumn.AllowEdit = False
        Me.alv_desval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_desval.OptionsColumn.ReadOnly = True
        Me.alv_desval.OptionsFilter.AllowFilter = False
        '
        'alv_codttas
        '
        Me.alv_codttas.AppearanceCell.Options.UseBackColor = True
        Me.alv_codttas.AppearanceCell.Options.UseTextOptions = True
        Me.alv_codttas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.alv_codttas.Caption = "Tipo Task"
        Me.alv_codttas.Enabled = False
        Me.alv_codttas.FieldName = "alv_codttas"
        Me.alv_codttas.Name = "alv_codttas"
        Me.alv_codttas.NTSRepositoryComboBox = Nothing
        Me.alv_codttas.NTSRepositoryItemCheck = Nothing
        Me.alv_codttas.NTSRepositoryItemMemo = Nothing
        Me.alv_codttas.NTSRepositoryItemText = Nothing
        Me.alv_codttas.OptionsColumn.AllowEdit = False
        Me.alv_codttas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.alv_codttas.OptionsColumn.ReadOnly = True
        Me.alv_codttas.OptionsFilter.AllowFilter = False
        '
        'lbCommessa
        '
        Me.lbCommessa.AutoSize = True
        Me.lbCommessa.BackColor = System.Drawing.Color.Transparent
        Me.lbCommessa.Location = New System.Drawing.Point(12, 13)
        Me.lbCommessa.Name = "lbCommessa"
        Me.lbCommessa.NTSDbField = ""
        Me.lbCommessa.Size = New System.Drawing.Size(84, 13)
        Me.lbCommessa.TabIndex = 0
        Me.lbCommessa.Text = "Cod. Commessa"
        Me.lbCommessa.Tooltip = ""
        Me.lbCommessa.UseMnemonic = False
        '
        'edCommessa
        '
        Me.edCommessa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCommessa.Location = New System.Drawing.Point(107, 10)
        Me.edCommessa.Name = "edCommessa"
        Me.edCommessa.NTSDbField = ""
        Me.edCommessa.NTSFormat = "0"
        Me.edCommessa.NTSForzaVisZoom = False
        Me.edCommessa.NTSOldValue = ""
        Me.edCommessa.Properties.Appearance.Options.UseTextOptions = True
        Me.edCommessa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCommessa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCommessa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCommessa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCommessa.Properties.MaxLength = 65536
        Me.edCommessa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCommessa.Size = New System.Drawing.Size(90, 20)
        Me.edCommessa.TabIndex = 1
        '
        'lbTask
        '
        Me.lbTask.AutoSize = True
        Me.lbTask.BackColor = System.Drawing.Color.Transparent
        Me.lbTask.Location = New System.Drawing.Point(233, 13)
        Me.lbTask.Name = "lbTask"
        Me.lbTask.NTSDbField = ""
        Me.lbTask.Size = New System.Drawing.Size(46, 13)
        Me.lbTask.TabIndex = 2
        Me.lbTask.Text = "Id. Task"
        Me.lbTask.Tooltip = ""
        Me.lbTask.UseMnemonic = False
        '
        'edTask
        '
        Me.edTask.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTask.Location = New System.Drawing.Point(285, 10)
        Me.edTask.Name = "edTask"
        Me.edTask.NTSDbField = ""
        Me.edTask.NTSFormat = "0"
        Me.edTask.NTSForzaVisZoom = False
        Me.edTask.NTSOldValue = ""
        Me.edTask.Properties.Appearance.Options.UseTextOptions = True
        Me.edTask.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTask.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTask.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTask.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTask.Properties.MaxLength = 65536
        Me.edTask.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTask.Size = New System.Drawing.Size(90, 20)
        Me.edTask.TabIndex = 3
        '
        'FRMPMAGCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(648, 442)
        Me.Controls.Add(Me.grAgcs)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMPMAGCS"
        Me.Text = "AGGIORNA CAMPI SPECIALI DEL TASK"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.grAgcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvAgcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region


End Class
