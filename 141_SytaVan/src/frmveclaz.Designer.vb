Partial Class FRMVECLAZ
      Inherits FRM__CHIL

      'Form reemplaza a Dispose para limpiar la lista de componentes.
      <System.Diagnostics.DebuggerNonUserCode()> _
      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                  components.Dispose()
            End If
            MyBase.Dispose(disposing)
      End Sub


      'Variable requerida por el Diseñador de Windows Forms
      Private components As System.ComponentModel.IContainer

      Public WithEvents pnBottom As NTSPanel
      Public WithEvents lbNumDoc As NTSLabel
      Public WithEvents lbSerie As NTSLabel
      Public WithEvents lbAnno As NTSLabel
      Public WithEvents lbArticolo As NTSLabel
      Public WithEvents lbTipoDoc As NTSLabel
      Public WithEvents pnButton As NTSPanel
      Public WithEvents cmdRicerca As NTSButton
      Public WithEvents cmdDeseleziona As NTSButton
      Public WithEvents cmdConferma As NTSButton
      Public WithEvents cmdAnnulla As NTSButton
      Public WithEvents cmdSeleziona As NTSButton


    Public WithEvents edNumDoc As NTSTextBoxNum
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents edSerie As NTSTextBoxStr
    Public WithEvents cbTipork As NTSComboBox
    Public WithEvents edDesArt As NTSTextBoxStr
    Public WithEvents edCodArt As NTSTextBoxStr
    Public WithEvents mc_inquant As NTSGridColumn
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbDispVariante As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents grZoom As NTSGrid
    Public WithEvents grvZoom As NTSGridView
    Public WithEvents mc_innum As NTSGridColumn
    Public WithEvents mc_inriga As NTSGridColumn
    Public WithEvents mc_indatdoc As NTSGridColumn
    Public WithEvents mc_incodart As NTSGridColumn
    Public WithEvents xx_desart As NTSGridColumn
    Public WithEvents mc_coefcons As NTSGridColumn
    Public WithEvents xx_sel As NTSGridColumn
    Public WithEvents mc_inanno As NTSGridColumn
    Public WithEvents mc_inserie As NTSGridColumn
    Public WithEvents mc_intipo As NTSGridColumn

      Private Sub InitializeComponent()
          Me.components = New System.ComponentModel.Container()
          Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVECLAZ))
          Me.NtsBarManager1 = New SytaVan.NTSBarManager()
          Me.tlbMain = New SytaVan.NTSBar()
          Me.tlbEsci = New SytaVan.NTSBarButtonItem()
          Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
          Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
          Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
          Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
          Me.tlbSalva = New SytaVan.NTSBarButtonItem()
          Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
          Me.tlbDispVariante = New SytaVan.NTSBarButtonItem()
          Me.grZoom = New SytaVan.NTSGrid()
          Me.grvZoom = New SytaVan.NTSGridView()
          Me.xx_sel = New SytaVan.NTSGridColumn()
          Me.mc_intipo = New SytaVan.NTSGridColumn()
          Me.mc_inanno = New SytaVan.NTSGridColumn()
          Me.mc_inserie = New SytaVan.NTSGridColumn()
          Me.mc_innum = New SytaVan.NTSGridColumn()
          Me.mc_inriga = New SytaVan.NTSGridColumn()
          Me.mc_indatdoc = New SytaVan.NTSGridColumn()
          Me.mc_incodart = New SytaVan.NTSGridColumn()
          Me.xx_desart = New SytaVan.NTSGridColumn()
          Me.mc_inquant = New SytaVan.NTSGridColumn()
          Me.mc_coefcons = New SytaVan.NTSGridColumn()
          Me.pnButton = New SytaVan.NTSPanel()
          Me.cmdRicerca = New SytaVan.NTSButton()
          Me.cmdDeseleziona = New SytaVan.NTSButton()
          Me.cmdConferma = New SytaVan.NTSButton()
          Me.cmdAnnulla = New SytaVan.NTSButton()
          Me.cmdSeleziona = New SytaVan.NTSButton()
          Me.pnBottom = New SytaVan.NTSPanel()
          Me.edNumDoc = New SytaVan.NTSTextBoxNum()
          Me.edAnno = New SytaVan.NTSTextBoxNum()
          Me.edSerie = New SytaVan.NTSTextBoxStr()
          Me.cbTipork = New SytaVan.NTSComboBox()
          Me.edDesArt = New SytaVan.NTSTextBoxStr()
          Me.edCodArt = New SytaVan.NTSTextBoxStr()
          Me.lbNumDoc = New SytaVan.NTSLabel()
          Me.lbSerie = New SytaVan.NTSLabel()
          Me.lbAnno = New SytaVan.NTSLabel()
          Me.lbArticolo = New SytaVan.NTSLabel()
          Me.lbTipoDoc = New SytaVan.NTSLabel()
          CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.pnButton, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.pnButton.SuspendLayout()
          CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.pnBottom.SuspendLayout()
          CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.cbTipork.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.edDesArt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.edCodArt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
          Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbEsci, Me.tlbDispVariante})
          Me.NtsBarManager1.MaxItemId = 17
          '
          'tlbMain
          '
          Me.tlbMain.BarName = "tlbMain"
          Me.tlbMain.DockCol = 0
          Me.tlbMain.DockRow = 0
          Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
          Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
          Me.tlbMain.OptionsBar.AllowQuickCustomization = False
          Me.tlbMain.OptionsBar.DisableClose = True
          Me.tlbMain.OptionsBar.DrawDragBorder = False
          Me.tlbMain.OptionsBar.UseWholeRow = True
          Me.tlbMain.Text = "tlbMain"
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
          Me.barDockControlTop.Size = New System.Drawing.Size(684, 31)
          '
          'barDockControlBottom
          '
          Me.barDockControlBottom.CausesValidation = False
          Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
          Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
          Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
          '
          'barDockControlLeft
          '
          Me.barDockControlLeft.CausesValidation = False
          Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
          Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
          Me.barDockControlLeft.Size = New System.Drawing.Size(0, 480)
          '
          'barDockControlRight
          '
          Me.barDockControlRight.CausesValidation = False
          Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
          Me.barDockControlRight.Location = New System.Drawing.Point(684, 31)
          Me.barDockControlRight.Size = New System.Drawing.Size(0, 480)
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
          Me.tlbRipristina.Id = 2
          Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
          Me.tlbRipristina.Name = "tlbRipristina"
          Me.tlbRipristina.Visible = True
          '
          'tlbDispVariante
          '
          Me.tlbDispVariante.Caption = "Visualizza disponibilità variante/magazzino"
          Me.tlbDispVariante.Glyph = CType(resources.GetObject("tlbDispVariante.Glyph"), System.Drawing.Image)
          Me.tlbDispVariante.Id = 13
          Me.tlbDispVariante.Name = "tlbDispVariante"
          Me.tlbDispVariante.Visible = True
          '
          'grZoom
          '
          Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
          Me.grZoom.Location = New System.Drawing.Point(0, 31)
          Me.grZoom.MainView = Me.grvZoom
          Me.grZoom.Name = "grZoom"
          Me.grZoom.Size = New System.Drawing.Size(552, 396)
          Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
          '
          'grvZoom
          '
          Me.grvZoom.ActiveFilterEnabled = False
          Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.mc_intipo, Me.mc_inanno, Me.mc_inserie, Me.mc_innum, Me.mc_inriga, Me.mc_indatdoc, Me.mc_incodart, Me.xx_desart, Me.mc_inquant, Me.mc_coefcons})
          Me.grvZoom.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
          Me.grvZoom.Enabled = True
          Me.grvZoom.GridControl = Me.grZoom
          Me.grvZoom.Name = "grvZoom"
          Me.grvZoom.OptionsCustomization.AllowRowSizing = True
          Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
          Me.grvZoom.OptionsNavigation.UseTabKey = False
          Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
          Me.grvZoom.OptionsView.ColumnAutoWidth = False
          Me.grvZoom.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
          Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
          Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
          Me.grvZoom.OptionsView.ShowGroupPanel = False
          '
          'xx_sel
          '
          Me.xx_sel.AppearanceCell.Options.UseBackColor = True
          Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
          Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.xx_sel.Caption = "Sel."
          Me.xx_sel.Enabled = True
          Me.xx_sel.FieldName = "xx_sel"
          Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.xx_sel.Name = "xx_sel"
          Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.xx_sel.OptionsFilter.AllowFilter = False
          Me.xx_sel.Visible = True
          Me.xx_sel.VisibleIndex = 0
          '
          'mc_intipo
          '
          Me.mc_intipo.AppearanceCell.Options.UseBackColor = True
          Me.mc_intipo.AppearanceCell.Options.UseTextOptions = True
          Me.mc_intipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_intipo.Caption = "Tipo doc."
          Me.mc_intipo.Enabled = False
          Me.mc_intipo.FieldName = "mc_intipo"
          Me.mc_intipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_intipo.Name = "mc_intipo"
          Me.mc_intipo.OptionsColumn.AllowEdit = False
          Me.mc_intipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_intipo.OptionsColumn.ReadOnly = True
          Me.mc_intipo.OptionsFilter.AllowFilter = False
          Me.mc_intipo.Visible = True
          Me.mc_intipo.VisibleIndex = 1
          '
          'mc_inanno
          '
          Me.mc_inanno.AppearanceCell.Options.UseBackColor = True
          Me.mc_inanno.AppearanceCell.Options.UseTextOptions = True
          Me.mc_inanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_inanno.Caption = "Anno"
          Me.mc_inanno.Enabled = False
          Me.mc_inanno.FieldName = "mc_inanno"
          Me.mc_inanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_inanno.Name = "mc_inanno"
          Me.mc_inanno.OptionsColumn.AllowEdit = False
          Me.mc_inanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_inanno.OptionsColumn.ReadOnly = True
          Me.mc_inanno.OptionsFilter.AllowFilter = False
          Me.mc_inanno.Visible = True
          Me.mc_inanno.VisibleIndex = 2
          '
          'mc_inserie
          '
          Me.mc_inserie.AppearanceCell.Options.UseBackColor = True
          Me.mc_inserie.AppearanceCell.Options.UseTextOptions = True
          Me.mc_inserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_inserie.Caption = "Serie"
          Me.mc_inserie.Enabled = False
          Me.mc_inserie.FieldName = "mc_inserie"
          Me.mc_inserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_inserie.Name = "mc_inserie"
          Me.mc_inserie.OptionsColumn.AllowEdit = False
          Me.mc_inserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_inserie.OptionsColumn.ReadOnly = True
          Me.mc_inserie.OptionsFilter.AllowFilter = False
          Me.mc_inserie.Visible = True
          Me.mc_inserie.VisibleIndex = 3
          '
          'mc_innum
          '
          Me.mc_innum.AppearanceCell.Options.UseBackColor = True
          Me.mc_innum.AppearanceCell.Options.UseTextOptions = True
          Me.mc_innum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_innum.Caption = "Num. doc."
          Me.mc_innum.Enabled = False
          Me.mc_innum.FieldName = "mc_innum"
          Me.mc_innum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_innum.Name = "mc_innum"
          Me.mc_innum.OptionsColumn.AllowEdit = False
          Me.mc_innum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_innum.OptionsColumn.ReadOnly = True
          Me.mc_innum.OptionsFilter.AllowFilter = False
          Me.mc_innum.Visible = True
          Me.mc_innum.VisibleIndex = 4
          '
          'mc_inriga
          '
          Me.mc_inriga.AppearanceCell.Options.UseBackColor = True
          Me.mc_inriga.AppearanceCell.Options.UseTextOptions = True
          Me.mc_inriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_inriga.Caption = "Riga"
          Me.mc_inriga.Enabled = False
          Me.mc_inriga.FieldName = "mc_inriga"
          Me.mc_inriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_inriga.Name = "mc_inriga"
          Me.mc_inriga.OptionsColumn.AllowEdit = False
          Me.mc_inriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_inriga.OptionsColumn.ReadOnly = True
          Me.mc_inriga.OptionsFilter.AllowFilter = False
          Me.mc_inriga.Visible = True
          Me.mc_inriga.VisibleIndex = 5
          '
          'mc_indatdoc
          '
          Me.mc_indatdoc.AppearanceCell.Options.UseBackColor = True
          Me.mc_indatdoc.AppearanceCell.Options.UseTextOptions = True
          Me.mc_indatdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_indatdoc.Caption = "Data doc."
          Me.mc_indatdoc.Enabled = False
          Me.mc_indatdoc.FieldName = "mc_indatdoc"
          Me.mc_indatdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_indatdoc.Name = "mc_indatdoc"
          Me.mc_indatdoc.OptionsColumn.AllowEdit = False
          Me.mc_indatdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_indatdoc.OptionsColumn.ReadOnly = True
          Me.mc_indatdoc.OptionsFilter.AllowFilter = False
          Me.mc_indatdoc.Visible = True
          Me.mc_indatdoc.VisibleIndex = 6
          '
          'mc_incodart
          '
          Me.mc_incodart.AppearanceCell.Options.UseBackColor = True
          Me.mc_incodart.AppearanceCell.Options.UseTextOptions = True
          Me.mc_incodart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_incodart.Caption = "Cod. articolo"
          Me.mc_incodart.Enabled = False
          Me.mc_incodart.FieldName = "mc_incodart"
          Me.mc_incodart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_incodart.Name = "mc_incodart"
          Me.mc_incodart.OptionsColumn.AllowEdit = False
          Me.mc_incodart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_incodart.OptionsColumn.ReadOnly = True
          Me.mc_incodart.OptionsFilter.AllowFilter = False
          Me.mc_incodart.Visible = True
          Me.mc_incodart.VisibleIndex = 7
          '
          'xx_desart
          '
          Me.xx_desart.AppearanceCell.Options.UseBackColor = True
          Me.xx_desart.AppearanceCell.Options.UseTextOptions = True
          Me.xx_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.xx_desart.Caption = "Descr. articolo"
          Me.xx_desart.Enabled = False
          Me.xx_desart.FieldName = "xx_desart"
          Me.xx_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.xx_desart.Name = "xx_desart"
          Me.xx_desart.OptionsColumn.AllowEdit = False
          Me.xx_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.xx_desart.OptionsColumn.ReadOnly = True
          Me.xx_desart.OptionsFilter.AllowFilter = False
          Me.xx_desart.Visible = True
          Me.xx_desart.VisibleIndex = 8
          '
          'mc_inquant
          '
          Me.mc_inquant.AppearanceCell.Options.UseBackColor = True
          Me.mc_inquant.AppearanceCell.Options.UseTextOptions = True
          Me.mc_inquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_inquant.Caption = "Quantità"
          Me.mc_inquant.Enabled = False
          Me.mc_inquant.FieldName = "mc_inquant"
          Me.mc_inquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_inquant.Name = "mc_inquant"
          Me.mc_inquant.OptionsColumn.AllowEdit = False
          Me.mc_inquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_inquant.OptionsColumn.ReadOnly = True
          Me.mc_inquant.OptionsFilter.AllowFilter = False
          Me.mc_inquant.Visible = True
          Me.mc_inquant.VisibleIndex = 9
          '
          'mc_coefcons
          '
          Me.mc_coefcons.AppearanceCell.Options.UseBackColor = True
          Me.mc_coefcons.AppearanceCell.Options.UseTextOptions = True
          Me.mc_coefcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
          Me.mc_coefcons.Caption = "Coeff. consumo"
          Me.mc_coefcons.Enabled = False
          Me.mc_coefcons.FieldName = "mc_coefcons"
          Me.mc_coefcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
          Me.mc_coefcons.Name = "mc_coefcons"
          Me.mc_coefcons.OptionsColumn.AllowEdit = False
          Me.mc_coefcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
          Me.mc_coefcons.OptionsColumn.ReadOnly = True
          Me.mc_coefcons.OptionsFilter.AllowFilter = False
          Me.mc_coefcons.Visible = True
          Me.mc_coefcons.VisibleIndex = 10
          '
          'pnButton
          '
          Me.pnButton.Appearance.BackColor = System.Drawing.Color.Transparent
          Me.pnButton.Appearance.Options.UseBackColor = True
          Me.pnButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
          Me.pnButton.Controls.Add(Me.cmdRicerca)
          Me.pnButton.Controls.Add(Me.cmdDeseleziona)
          Me.pnButton.Controls.Add(Me.cmdConferma)
          Me.pnButton.Controls.Add(Me.cmdAnnulla)
          Me.pnButton.Controls.Add(Me.cmdSeleziona)
          Me.pnButton.Dock = System.Windows.Forms.DockStyle.Right
          Me.pnButton.Location = New System.Drawing.Point(552, 31)
          Me.pnButton.Name = "pnButton"
          Me.pnButton.Size = New System.Drawing.Size(132, 480)
          '
          'cmdRicerca
          '
          Me.cmdRicerca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
              Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Me.cmdRicerca.Location = New System.Drawing.Point(4, 4)
          Me.cmdRicerca.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
          Me.cmdRicerca.Name = "cmdRicerca"
          Me.cmdRicerca.Size = New System.Drawing.Size(124, 26)
          Me.cmdRicerca.Text = "&Ricerca"
          '
          'cmdDeseleziona
          '
          Me.cmdDeseleziona.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
              Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Me.cmdDeseleziona.Location = New System.Drawing.Point(4, 148)
          Me.cmdDeseleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
          Me.cmdDeseleziona.Name = "cmdDeseleziona"
          Me.cmdDeseleziona.Size = New System.Drawing.Size(124, 26)
          Me.cmdDeseleziona.Text = "&Deseleziona tutto"
          '
          'cmdConferma
          '
          Me.cmdConferma.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
              Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Me.cmdConferma.Location = New System.Drawing.Point(4, 68)
          Me.cmdConferma.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
          Me.cmdConferma.Name = "cmdConferma"
          Me.cmdConferma.Size = New System.Drawing.Size(124, 26)
          Me.cmdConferma.Text = "&Conferma (F9)"
          '
          'cmdAnnulla
          '
          Me.cmdAnnulla.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
              Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
          Me.cmdAnnulla.Location = New System.Drawing.Point(4, 36)
          Me.cmdAnnulla.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
          Me.cmdAnnulla.Name = "cmdAnnulla"
          Me.cmdAnnulla.Size = New System.Drawing.Size(124, 26)
          Me.cmdAnnulla.Text = "&Annulla"
          '
          'cmdSeleziona
          '
          Me.cmdSeleziona.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
              Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Me.cmdSeleziona.Location = New System.Drawing.Point(4, 116)
          Me.cmdSeleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
          Me.cmdSeleziona.Name = "cmdSeleziona"
          Me.cmdSeleziona.Size = New System.Drawing.Size(124, 26)
          Me.cmdSeleziona.Text = "&Seleziona tutto"
          '
          'pnBottom
          '
          Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
          Me.pnBottom.Appearance.Options.UseBackColor = True
          Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
          Me.pnBottom.Controls.Add(Me.edNumDoc)
          Me.pnBottom.Controls.Add(Me.edAnno)
          Me.pnBottom.Controls.Add(Me.edSerie)
          Me.pnBottom.Controls.Add(Me.cbTipork)
          Me.pnBottom.Controls.Add(Me.edDesArt)
          Me.pnBottom.Controls.Add(Me.edCodArt)
          Me.pnBottom.Controls.Add(Me.lbNumDoc)
          Me.pnBottom.Controls.Add(Me.lbSerie)
          Me.pnBottom.Controls.Add(Me.lbAnno)
          Me.pnBottom.Controls.Add(Me.lbArticolo)
          Me.pnBottom.Controls.Add(Me.lbTipoDoc)
          Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
          Me.pnBottom.Location = New System.Drawing.Point(0, 427)
          Me.pnBottom.Name = "pnBottom"
          Me.pnBottom.Size = New System.Drawing.Size(552, 84)
          '
          'edNumDoc
          '
          Me.edNumDoc.Cursor = System.Windows.Forms.Cursors.Default
          Me.edNumDoc.EditValue = "0"
          Me.edNumDoc.Location = New System.Drawing.Point(336, 52)
          Me.edNumDoc.Name = "edNumDoc"
          Me.edNumDoc.Properties.Appearance.Options.UseTextOptions = True
          Me.edNumDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
          Me.edNumDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
          Me.edNumDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
          Me.edNumDoc.Properties.AutoHeight = False
          Me.edNumDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
          Me.edNumDoc.Properties.MaxLength = 65536
          Me.edNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
          Me.edNumDoc.Size = New System.Drawing.Size(84, 20)
          '
          'edAnno
          '
          Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
          Me.edAnno.EditValue = "0"
          Me.edAnno.Location = New System.Drawing.Point(72, 52)
          Me.edAnno.Name = "edAnno"
          Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
          Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
          Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
          Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
          Me.edAnno.Properties.AutoHeight = False
          Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
          Me.edAnno.Properties.MaxLength = 65536
          Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
          Me.edAnno.Size = New System.Drawing.Size(84, 20)
          '
          'edSerie
          '
          Me.edSerie.Location = New System.Drawing.Point(336, 28)
          Me.edSerie.Name = "edSerie"
          Me.edSerie.Properties.Appearance.BackColor = System.Drawing.Color.White
          Me.edSerie.Properties.Appearance.Options.UseBackColor = True
          Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
          Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
          Me.edSerie.Properties.AutoHeight = False
          Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
          Me.edSerie.Properties.MaxLength = 65536
          Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
          Me.edSerie.Size = New System.Drawing.Size(84, 20)
          '
          'cbTipork
          '
          Me.cbTipork.EditValue = ""
          Me.cbTipork.Location = New System.Drawing.Point(72, 28)
          Me.cbTipork.Name = "cbTipork"
          Me.cbTipork.Properties.AutoHeight = False
          Me.cbTipork.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
          Me.cbTipork.Properties.DropDownRows = 30
          Me.cbTipork.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
          Me.cbTipork.Size = New System.Drawing.Size(192, 20)
          '
          'edDesArt
          '
          Me.edDesArt.Location = New System.Drawing.Point(268, 4)
          Me.edDesArt.Name = "edDesArt"
          Me.edDesArt.Properties.Appearance.BackColor = System.Drawing.Color.White
          Me.edDesArt.Properties.Appearance.Options.UseBackColor = True
          Me.edDesArt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
          Me.edDesArt.Properties.AppearanceDisabled.Options.UseForeColor = True
          Me.edDesArt.Properties.AutoHeight = False
          Me.edDesArt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
          Me.edDesArt.Properties.MaxLength = 65536
          Me.edDesArt.RightToLeft = System.Windows.Forms.RightToLeft.No
          Me.edDesArt.Size = New System.Drawing.Size(276, 20)
          '
          'edCodArt
          '
          Me.edCodArt.Location = New System.Drawing.Point(72, 4)
          Me.edCodArt.Name = "edCodArt"
          Me.edCodArt.Properties.Appearance.BackColor = System.Drawing.Color.White
          Me.edCodArt.Properties.Appearance.Options.UseBackColor = True
          Me.edCodArt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
          Me.edCodArt.Properties.AppearanceDisabled.Options.UseForeColor = True
          Me.edCodArt.Properties.AutoHeight = False
          Me.edCodArt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
          Me.edCodArt.Properties.MaxLength = 65536
          Me.edCodArt.RightToLeft = System.Windows.Forms.RightToLeft.No
          Me.edCodArt.Size = New System.Drawing.Size(192, 20)
          '
          'lbNumDoc
          '
          Me.lbNumDoc.BackColor = System.Drawing.Color.Transparent
          Me.lbNumDoc.Font = New System.Drawing.Font("Tahoma", 8.25!)
          Me.lbNumDoc.Location = New System.Drawing.Point(268, 52)
          Me.lbNumDoc.Name = "lbNumDoc"
          Me.lbNumDoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Solid
          Me.lbNumDoc.Size = New System.Drawing.Size(64, 20)
          Me.lbNumDoc.Text = "Num. doc."
          '
          'lbSerie
          '
          Me.lbSerie.BackColor = System.Drawing.Color.Transparent
          Me.lbSerie.Font = New System.Drawing.Font("Tahoma", 8.25!)
          Me.lbSerie.Location = New System.Drawing.Point(268, 28)
          Me.lbSerie.Name = "lbSerie"
          Me.lbSerie.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Solid
          Me.lbSerie.Size = New System.Drawing.Size(64, 20)
          Me.lbSerie.Text = "Serie"
          '
          'lbAnno
          '
          Me.lbAnno.BackColor = System.Drawing.Color.Transparent
          Me.lbAnno.Font = New System.Drawing.Font("Tahoma", 8.25!)
          Me.lbAnno.Location = New System.Drawing.Point(4, 52)
          Me.lbAnno.Name = "lbAnno"
          Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Solid
          Me.lbAnno.Size = New System.Drawing.Size(64, 20)
          Me.lbAnno.Text = "Anno"
          '
          'lbArticolo
          '
          Me.lbArticolo.BackColor = System.Drawing.Color.Transparent
          Me.lbArticolo.Font = New System.Drawing.Font("Tahoma", 8.25!)
          Me.lbArticolo.Location = New System.Drawing.Point(4, 4)
          Me.lbArticolo.Name = "lbArticolo"
          Me.lbArticolo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Solid
          Me.lbArticolo.Size = New System.Drawing.Size(64, 20)
          Me.lbArticolo.Text = "Articolo"
          '
          'lbTipoDoc
          '
          Me.lbTipoDoc.BackColor = System.Drawing.Color.Transparent
          Me.lbTipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!)
          Me.lbTipoDoc.Location = New System.Drawing.Point(4, 28)
          Me.lbTipoDoc.Name = "lbTipoDoc"
          Me.lbTipoDoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Solid
          Me.lbTipoDoc.Size = New System.Drawing.Size(64, 20)
          Me.lbTipoDoc.Text = "Tipo doc."
          '
          'FRMVECLAZ
          '
          Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
          Me.ClientSize = New System.Drawing.Size(684, 511)
          Me.Controls.Add(Me.grZoom)
          Me.Controls.Add(Me.pnBottom)
          Me.Controls.Add(Me.pnButton)
          Me.Controls.Add(Me.barDockControlLeft)
          Me.Controls.Add(Me.barDockControlRight)
          Me.Controls.Add(Me.barDockControlBottom)
          Me.Controls.Add(Me.barDockControlTop)
          Me.MaximizeBox = False
          Me.MinimizeBox = False
          Me.Name = "FRMVECLAZ"
          Me.Text = "ZOOM CONTO LAVORO"
          CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.pnButton, System.ComponentModel.ISupportInitialize).EndInit()
          Me.pnButton.ResumeLayout(False)
          CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
          Me.pnBottom.ResumeLayout(False)
          CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.cbTipork.Properties, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.edDesArt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.edCodArt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ResumeLayout(False)

    End Sub

End Class
