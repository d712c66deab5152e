Partial Class FRMVEAVME
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents xx_tottempo As NTSGridColumn
    Public WithEvents xx_tempo As NTSGridColumn
    Public WithEvents lcd_day As NTSGridColumn
    Public WithEvents lcd_shiftdescription As NTSGridColumn
    Public WithEvents lcd_shiftstarttime As NTSGridColumn
    Public WithEvents lcd_shiftendtime As NTSGridColumn
    Public WithEvents lcd_eventdate As NTSGridColumn
    Public WithEvents lcd_codmacc As NTSGridColumn
    Public WithEvents xx_codmacc As NTSGridColumn
    Public WithEvents lcd_codcopemes As NTSGridColumn
    Public WithEvents xx_codcope As NTSGridColumn
    Public WithEvents lcd_tipo As NTSGridColumn
    Public WithEvents lcd_totqta As NTSGridColumn
    Public WithEvents lcd_qta As NTSGridColumn

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEAVME))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.grRighe = New SytaVan.NTSGrid()
        Me.grvRighe = New SytaVan.NTSGridView()
        Me.lcd_rigad = New SytaVan.NTSGridColumn()
        Me.xx_tottempo = New SytaVan.NTSGridColumn()
        Me.lcd_tottempo = New SytaVan.NTSGridColumn()
        Me.xx_tempo = New SytaVan.NTSGridColumn()
        Me.lcd_tempo = New SytaVan.NTSGridColumn()
        Me.lcd_day = New SytaVan.NTSGridColumn()
        Me.lcd_shiftdescription = New SytaVan.NTSGridColumn()
        Me.lcd_shiftstarttime = New SytaVan.NTSGridColumn()
        Me.lcd_shiftendtime = New SytaVan.NTSGridColumn()
        Me.lcd_eventdate = New SytaVan.NTSGridColumn()
        Me.lcd_codmacc = New SytaVan.NTSGridColumn()
        Me.xx_codmacc = New SytaVan.NTSGridColumn()
        Me.lcd_qta = New SytaVan.NTSGridColumn()
        Me.xx_codcope = New SytaVan.NTSGridColumn()
        Me.lcd_codcopemes = New SytaVan.NTSGridColumn()
        Me.lcd_totqta = New SytaVan.NTSGridColumn()
        Me.lcd_tipo = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 27
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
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
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(740, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 442)
        Me.barDockControlBottom.Size = New System.Drawing.Size(740, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 411)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(740, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 411)
        '
        'pnGriglia
        '
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grRighe)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 31)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.Size = New System.Drawing.Size(740, 411)
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.NTSNoRidimensionamentoUltimaColonna = False
        Me.grRighe.Size = New System.Drawing.Size(740, 411)
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lcd_rigad, Me.lcd_day, Me.lcd_shiftdescription, Me.lcd_shiftstarttime, Me.lcd_shiftendtime, Me.lcd_eventdate, Me.lcd_codmacc, Me.xx_codmacc, Me.lcd_codcopemes, Me.xx_codcope, Me.lcd_tipo, Me.lcd_totqta, Me.xx_tottempo, Me.lcd_tottempo, Me.lcd_qta, Me.xx_tempo, Me.lcd_tempo})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        '
        'lcd_rigad
        '
        Me.lcd_rigad.AppearanceCell.Options.UseBackColor = True
        Me.lcd_rigad.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_rigad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_rigad.Caption = "Progr."
        Me.lcd_rigad.Enabled = False
        Me.lcd_rigad.FieldName = "lcd_rigad"
        Me.lcd_rigad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_rigad.Name = "lcd_rigad"
        Me.lcd_rigad.OptionsColumn.AllowEdit = False
        Me.lcd_rigad.OptionsColumn.ReadOnly = True
        Me.lcd_rigad.Visible = True
        Me.lcd_rigad.VisibleIndex = 0
        '
        'xx_tottempo
        '
        Me.xx_tottempo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tottempo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tottempo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tottempo.Caption = "Tot. Tempo"
        Me.xx_tottempo.Enabled = False
        Me.xx_tottempo.FieldName = "xx_tottempo"
        Me.xx_tottempo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tottempo.Name = "xx_tottempo"
        Me.xx_tottempo.OptionsColumn.AllowEdit = False
        Me.xx_tottempo.OptionsColumn.ReadOnly = True
        Me.xx_tottempo.Visible = True
        Me.xx_tottempo.VisibleIndex = 12
        '
        'lcd_tottempo
        '
        Me.lcd_tottempo.AppearanceCell.Options.UseBackColor = True
        Me.lcd_tottempo.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_tottempo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_tottempo.Caption = "Tot. Tempo (base 100)"
        Me.lcd_tottempo.Enabled = False
        Me.lcd_tottempo.FieldName = "lcd_tottempo"
        Me.lcd_tottempo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_tottempo.Name = "lcd_tottempo"
        Me.lcd_tottempo.OptionsColumn.AllowEdit = False
        Me.lcd_tottempo.OptionsColumn.ReadOnly = True
        '
        'xx_tempo
        '
        Me.xx_tempo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempo.Caption = "Tempo"
        Me.xx_tempo.Enabled = False
        Me.xx_tempo.FieldName = "xx_tempo"
        Me.xx_tempo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempo.Name = "xx_tempo"
        Me.xx_tempo.OptionsColumn.AllowEdit = False
        Me.xx_tempo.OptionsColumn.ReadOnly = True
        Me.xx_tempo.Visible = True
        Me.xx_tempo.VisibleIndex = 14
        '
        'lcd_tempo
        '
        Me.lcd_tempo.AppearanceCell.Options.UseBackColor = True
        Me.lcd_tempo.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_tempo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_tempo.Caption = "Tempo (base 100)"
        Me.lcd_tempo.Enabled = False
        Me.lcd_tempo.FieldName = "lcd_tempo"
        Me.lcd_tempo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_tempo.Name = "lcd_tempo"
        Me.lcd_tempo.OptionsColumn.AllowEdit = False
        Me.lcd_tempo.OptionsColumn.ReadOnly = True
        '
        'lcd_day
        '
        Me.lcd_day.AppearanceCell.Options.UseBackColor = True
        Me.lcd_day.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_day.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_day.Caption = "Giorno"
        Me.lcd_day.Enabled = False
        Me.lcd_day.FieldName = "lcd_day"
        Me.lcd_day.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_day.Name = "lcd_day"
        Me.lcd_day.OptionsColumn.AllowEdit = False
        Me.lcd_day.OptionsColumn.ReadOnly = True
        Me.lcd_day.Visible = True
        Me.lcd_day.VisibleIndex = 1
        '
        'lcd_shiftdescription
        '
        Me.lcd_shiftdescription.AppearanceCell.Options.UseBackColor = True
        Me.lcd_shiftdescription.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_shiftdescription.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_shiftdescription.Caption = "Descr. Turno"
        Me.lcd_shiftdescription.Enabled = False
        Me.lcd_shiftdescription.FieldName = "lcd_shiftdescription"
        Me.lcd_shiftdescription.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_shiftdescription.Name = "lcd_shiftdescription"
        Me.lcd_shiftdescription.OptionsColumn.AllowEdit = False
        Me.lcd_shiftdescription.OptionsColumn.ReadOnly = True
        Me.lcd_shiftdescription.Visible = True
        Me.lcd_shiftdescription.VisibleIndex = 2
        '
        'lcd_shiftstarttime
        '
        Me.lcd_shiftstarttime.AppearanceCell.Options.UseBackColor = True
        Me.lcd_shiftstarttime.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_shiftstarttime.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_shiftstarttime.Caption = "Inizio turno"
        Me.lcd_shiftstarttime.Enabled = False
        Me.lcd_shiftstarttime.FieldName = "lcd_shiftstarttime"
        Me.lcd_shiftstarttime.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_shiftstarttime.Name = "lcd_shiftstarttime"
        Me.lcd_shiftstarttime.OptionsColumn.AllowEdit = False
        Me.lcd_shiftstarttime.OptionsColumn.ReadOnly = True
        Me.lcd_shiftstarttime.Visible = True
        Me.lcd_shiftstarttime.VisibleIndex = 3
        '
        'lcd_shiftendtime
        '
        Me.lcd_shiftendtime.AppearanceCell.Options.UseBackColor = True
        Me.lcd_shiftendtime.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_shiftendtime.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_shiftendtime.Caption = "Fine turno"
        Me.lcd_shiftendtime.Enabled = False
        Me.lcd_shiftendtime.FieldName = "lcd_shiftendtime"
        Me.lcd_shiftendtime.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_shiftendtime.Name = "lcd_shiftendtime"
        Me.lcd_shiftendtime.OptionsColumn.AllowEdit = False
        Me.lcd_shiftendtime.OptionsColumn.ReadOnly = True
        Me.lcd_shiftendtime.Visible = True
        Me.lcd_shiftendtime.VisibleIndex = 4
        '
        'lcd_eventdate
        '
        Me.lcd_eventdate.AppearanceCell.Options.UseBackColor = True
        Me.lcd_eventdate.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_eventdate.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_eventdate.Caption = "Data/ora stop"
        Me.lcd_eventdate.Enabled = False
        Me.lcd_eventdate.FieldName = "lcd_eventdate"
        Me.lcd_eventdate.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_eventdate.Name = "lcd_eventdate"
        Me.lcd_eventdate.OptionsColumn.AllowEdit = False
        Me.lcd_eventdate.OptionsColumn.ReadOnly = True
        Me.lcd_eventdate.Visible = True
        Me.lcd_eventdate.VisibleIndex = 5
        '
        'lcd_codmacc
        '
        Me.lcd_codmacc.AppearanceCell.Options.UseBackColor = True
        Me.lcd_codmacc.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_codmacc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_codmacc.Caption = "Cod. Macchina"
        Me.lcd_codmacc.Enabled = False
        Me.lcd_codmacc.FieldName = "lcd_codmacc"
        Me.lcd_codmacc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_codmacc.Name = "lcd_codmacc"
        Me.lcd_codmacc.OptionsColumn.AllowEdit = False
        Me.lcd_codmacc.OptionsColumn.ReadOnly = True
        Me.lcd_codmacc.Visible = True
        Me.lcd_codmacc.VisibleIndex = 6
        '
        'xx_codmacc
        '
        Me.xx_codmacc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codmacc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codmacc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codmacc.Caption = "Descr. Macchina"
        Me.xx_codmacc.Enabled = False
        Me.xx_codmacc.FieldName = "xx_codmacc"
        Me.xx_codmacc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codmacc.Name = "xx_codmacc"
        Me.xx_codmacc.OptionsColumn.AllowEdit = False
        Me.xx_codmacc.OptionsColumn.ReadOnly = True
        Me.xx_codmacc.Visible = True
        Me.xx_codmacc.VisibleIndex = 7
        '
        'lcd_qta
        '
        Me.lcd_qta.AppearanceCell.Options.UseBackColor = True
        Me.lcd_qta.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_qta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_qta.Caption = "Q.tà prodotta"
        Me.lcd_qta.Enabled = False
        Me.lcd_qta.FieldName = "lcd_qta"
        Me.lcd_qta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_qta.Name = "lcd_qta"
        Me.lcd_qta.OptionsColumn.AllowEdit = False
        Me.lcd_qta.OptionsColumn.ReadOnly = True
        Me.lcd_qta.Visible = True
        Me.lcd_qta.VisibleIndex = 13
        '
        'xx_codcope
        '
        Me.xx_codcope.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcope.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcope.Caption = "Descr. Operaio"
        Me.xx_codcope.Enabled = False
        Me.xx_codcope.FieldName = "xx_codcope"
        Me.xx_codcope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcope.Name = "xx_codcope"
        Me.xx_codcope.OptionsColumn.AllowEdit = False
        Me.xx_codcope.OptionsColumn.ReadOnly = True
        Me.xx_codcope.Visible = True
        Me.xx_codcope.VisibleIndex = 9
        '
        'lcd_codcopemes
        '
        Me.lcd_codcopemes.AppearanceCell.Options.UseBackColor = True
        Me.lcd_codcopemes.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_codcopemes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_codcopemes.Caption = "Cod. Operaio MES"
        Me.lcd_codcopemes.Enabled = False
        Me.lcd_codcopemes.FieldName = "lcd_codcopemes"
        Me.lcd_codcopemes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_codcopemes.Name = "lcd_codcopemes"
        Me.lcd_codcopemes.OptionsColumn.AllowEdit = False
        Me.lcd_codcopemes.OptionsColumn.ReadOnly = True
        Me.lcd_codcopemes.Visible = True
        Me.lcd_codcopemes.VisibleIndex = 8
        '
        'lcd_totqta
        '
        Me.lcd_totqta.AppearanceCell.Options.UseBackColor = True
        Me.lcd_totqta.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_totqta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_totqta.Caption = "Tot. Q.tà prodotta"
        Me.lcd_totqta.Enabled = False
        Me.lcd_totqta.FieldName = "lcd_totqta"
        Me.lcd_totqta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_totqta.Name = "lcd_totqta"
        Me.lcd_totqta.OptionsColumn.AllowEdit = False
        Me.lcd_totqta.OptionsColumn.ReadOnly = True
        Me.lcd_totqta.Visible = True
        Me.lcd_totqta.VisibleIndex = 11
        '
        'lcd_tipo
        '
        Me.lcd_tipo.AppearanceCell.Options.UseBackColor = True
        Me.lcd_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.lcd_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcd_tipo.Caption = "Tipo tempo"
        Me.lcd_tipo.Enabled = False
        Me.lcd_tipo.FieldName = "lcd_tipo"
        Me.lcd_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lcd_tipo.Name = "lcd_tipo"
        Me.lcd_tipo.OptionsColumn.AllowEdit = False
        Me.lcd_tipo.OptionsColumn.ReadOnly = True
        Me.lcd_tipo.Visible = True
        Me.lcd_tipo.VisibleIndex = 10
        '
        'FRMVEAVME
        '
        Me.ClientSize = New System.Drawing.Size(740, 442)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMVEAVME"
        Me.Text = "LAVORAZIONI ESEGUITE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents pnGriglia As NTSPanel
    Public WithEvents grRighe As NTSGrid
    Public WithEvents grvRighe As NTSGridView
    Public WithEvents lcd_rigad As NTSGridColumn
    Public WithEvents lcd_tottempo As NTSGridColumn
    Public WithEvents lcd_tempo As NTSGridColumn
End Class
