Partial Class FRMVEAVEX
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
  Public Overridable Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEAVEX))
    Me.NtsBarManager1 = New SytaVan.NTSBarManager
    Me.tlbMain = New SytaVan.NTSBar
    Me.tlbZoom = New SytaVan.NTSBarButtonItem
    Me.tlbEsci = New SytaVan.NTSBarButtonItem
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
    Me.pnGriglia = New SytaVan.NTSPanel
    Me.grRighe = New SytaVan.NTSGrid
    Me.grvRighe = New SytaVan.NTSGridView
    Me.progr = New SytaVan.NTSGridColumn
    Me.centro = New SytaVan.NTSGridColumn
    Me.fase = New SytaVan.NTSGridColumn
    Me.ope = New SytaVan.NTSGridColumn
    Me.nopresidio = New SytaVan.NTSGridColumn
    Me.attrezz = New SytaVan.NTSGridColumn
    Me.xx_tempoattu = New SytaVan.NTSGridColumn
    Me.tempo100attu = New SytaVan.NTSGridColumn
    Me.xx_tempoatt = New SytaVan.NTSGridColumn
    Me.tempo100att = New SytaVan.NTSGridColumn
    Me.operatt = New SytaVan.NTSGridColumn
    Me.xx_tempou = New SytaVan.NTSGridColumn
    Me.tempo100u = New SytaVan.NTSGridColumn
    Me.xx_tempo = New SytaVan.NTSGridColumn
    Me.tempo100 = New SytaVan.NTSGridColumn
    Me.oper = New SytaVan.NTSGridColumn
    Me.opepagaora = New SytaVan.NTSGridColumn
    Me.prcu = New SytaVan.NTSGridColumn
    Me.prc = New SytaVan.NTSGridColumn
    Me.ripartita = New SytaVan.NTSGridColumn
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
    Me.pnGriglia.Name = "pnGriglia"
    Me.pnGriglia.Size = New System.Drawing.Size(740, 411)
    '
    'grRighe
    '
    Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grRighe.Location = New System.Drawing.Point(0, 0)
    Me.grRighe.MainView = Me.grvRighe
    Me.grRighe.Name = "grRighe"
    Me.grRighe.Size = New System.Drawing.Size(740, 411)
    Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
    '
    'grvRighe
    '
    Me.grvRighe.ActiveFilterEnabled = False
    Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.progr, Me.centro, Me.ope, Me.nopresidio, Me.fase, Me.attrezz, Me.xx_tempoattu, Me.tempo100attu, Me.xx_tempoatt, Me.tempo100att, Me.operatt, Me.xx_tempou, Me.tempo100u, Me.xx_tempo, Me.tempo100, Me.oper, Me.opepagaora, Me.prcu, Me.prc, Me.ripartita})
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
    'progr
    '
    Me.progr.AppearanceCell.Options.UseBackColor = True
    Me.progr.AppearanceCell.Options.UseTextOptions = True
    Me.progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.progr.Caption = "Progr."
    Me.progr.Enabled = False
    Me.progr.FieldName = "progr"
    Me.progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.progr.Name = "progr"
    Me.progr.OptionsColumn.AllowEdit = False
    Me.progr.OptionsColumn.ReadOnly = True
    Me.progr.Visible = True
    Me.progr.VisibleIndex = 0
    '
    'centro
    '
    Me.centro.AppearanceCell.Options.UseBackColor = True
    Me.centro.AppearanceCell.Options.UseTextOptions = True
    Me.centro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.centro.Caption = "Cod. centro"
    Me.centro.Enabled = False
    Me.centro.FieldName = "centro"
    Me.centro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.centro.Name = "centro"
    Me.centro.OptionsColumn.AllowEdit = False
    Me.centro.OptionsColumn.ReadOnly = True
    Me.centro.Visible = True
    Me.centro.VisibleIndex = 1
    '
    'fase
    '
    Me.fase.AppearanceCell.Options.UseBackColor = True
    Me.fase.AppearanceCell.Options.UseTextOptions = True
    Me.fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.fase.Caption = "Fase"
    Me.fase.Enabled = False
    Me.fase.FieldName = "fase"
    Me.fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.fase.Name = "fase"
    Me.fase.OptionsColumn.AllowEdit = False
    Me.fase.OptionsColumn.ReadOnly = True
    Me.fase.Visible = True
    Me.fase.VisibleIndex = 4
    '
    'ope
    '
    Me.ope.AppearanceCell.Options.UseBackColor = True
    Me.ope.AppearanceCell.Options.UseTextOptions = True
    Me.ope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ope.Caption = "Cod. operatore"
    Me.ope.Enabled = False
    Me.ope.FieldName = "ope"
    Me.ope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ope.Name = "ope"
    Me.ope.OptionsColumn.AllowEdit = False
    Me.ope.OptionsColumn.ReadOnly = True
    Me.ope.Visible = True
    Me.ope.VisibleIndex = 2
    '
    'nopresidio
    '
    Me.nopresidio.AppearanceCell.Options.UseBackColor = True
    Me.nopresidio.AppearanceCell.Options.UseTextOptions = True
    Me.nopresidio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nopresidio.Caption = "Non presidiata"
    Me.nopresidio.Enabled = False
    Me.nopresidio.FieldName = "nopresidio"
    Me.nopresidio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nopresidio.Name = "nopresidio"
    Me.nopresidio.OptionsColumn.AllowEdit = False
    Me.nopresidio.OptionsColumn.ReadOnly = True
    Me.nopresidio.Visible = True
    Me.nopresidio.VisibleIndex = 3
    '
    'attrezz
    '
    Me.attrezz.AppearanceCell.Options.UseBackColor = True
    Me.attrezz.AppearanceCell.Options.UseTextOptions = True
    Me.attrezz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.attrezz.Caption = "Attrezz."
    Me.attrezz.Enabled = False
    Me.attrezz.FieldName = "attrezz"
    Me.attrezz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.attrezz.Name = "attrezz"
    Me.attrezz.OptionsColumn.AllowEdit = False
    Me.attrezz.OptionsColumn.ReadOnly = True
    Me.attrezz.Visible = True
    Me.attrezz.VisibleIndex = 5
    '
    'xx_tempoattu
    '
    Me.xx_tempoattu.AppearanceCell.Options.UseBackColor = True
    Me.xx_tempoattu.AppearanceCell.Options.UseTextOptions = True
    Me.xx_tempoattu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_tempoattu.Caption = "T.Attrezz. Uomo"
    Me.xx_tempoattu.Enabled = False
    Me.xx_tempoattu.FieldName = "xx_tempoattu"
    Me.xx_tempoattu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_tempoattu.Name = "xx_tempoattu"
    Me.xx_tempoattu.OptionsColumn.AllowEdit = False
    Me.xx_tempoattu.OptionsColumn.ReadOnly = True
    Me.xx_tempoattu.Visible = True
    Me.xx_tempoattu.VisibleIndex = 6
    '
    'tempo100attu
    '
    Me.tempo100attu.AppearanceCell.Options.UseBackColor = True
    Me.tempo100attu.AppearanceCell.Options.UseTextOptions = True
    Me.tempo100attu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.tempo100attu.Caption = "T.Attrezz. Uomo (base 100)"
    Me.tempo100attu.Enabled = False
    Me.tempo100attu.FieldName = "tempo100attu"
    Me.tempo100attu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tempo100attu.Name = "tempo100attu"
    Me.tempo100attu.OptionsColumn.AllowEdit = False
    Me.tempo100attu.OptionsColumn.ReadOnly = True
    '
    'xx_tempoatt
    '
    Me.xx_tempoatt.AppearanceCell.Options.UseBackColor = True
    Me.xx_tempoatt.AppearanceCell.Options.UseTextOptions = True
    Me.xx_tempoatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_tempoatt.Caption = "T.Attrezz."
    Me.xx_tempoatt.Enabled = False
    Me.xx_tempoatt.FieldName = "xx_tempoatt"
    Me.xx_tempoatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_tempoatt.Name = "xx_tempoatt"
    Me.xx_tempoatt.OptionsColumn.AllowEdit = False
    Me.xx_tempoatt.OptionsColumn.ReadOnly = True
    Me.xx_tempoatt.Visible = True
    Me.xx_tempoatt.VisibleIndex = 7
    '
    'tempo100att
    '
    Me.tempo100att.AppearanceCell.Options.UseBackColor = True
    Me.tempo100att.AppearanceCell.Options.UseTextOptions = True
    Me.tempo100att.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.tempo100att.Caption = "T.Attrezz. (base 100)"
    Me.tempo100att.Enabled = False
    Me.tempo100att.FieldName = "tempo100att"
    Me.tempo100att.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tempo100att.Name = "tempo100att"
    Me.tempo100att.OptionsColumn.AllowEdit = False
    Me.tempo100att.OptionsColumn.ReadOnly = True
    '
    'operatt
    '
    Me.operatt.AppearanceCell.Options.UseBackColor = True
    Me.operatt.AppearanceCell.Options.UseTextOptions = True
    Me.operatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.operatt.Caption = "N.Ope. Attrezz."
    Me.operatt.Enabled = False
    Me.operatt.FieldName = "operatt"
    Me.operatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.operatt.Name = "operatt"
    Me.operatt.OptionsColumn.AllowEdit = False
    Me.operatt.OptionsColumn.ReadOnly = True
    Me.operatt.Visible = True
    Me.operatt.VisibleIndex = 8
    '
    'xx_tempou
    '
    Me.xx_tempou.AppearanceCell.Options.UseBackColor = True
    Me.xx_tempou.AppearanceCell.Options.UseTextOptions = True
    Me.xx_tempou.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_tempou.Caption = "T.Esec. Uomo"
    Me.xx_tempou.Enabled = False
    Me.xx_tempou.FieldName = "xx_tempou"
    Me.xx_tempou.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_tempou.Name = "xx_tempou"
    Me.xx_tempou.OptionsColumn.AllowEdit = False
    Me.xx_tempou.OptionsColumn.ReadOnly = True
    Me.xx_tempou.Visible = True
    Me.xx_tempou.VisibleIndex = 9
    '
    'tempo100u
    '
    Me.tempo100u.AppearanceCell.Options.UseBackColor = True
    Me.tempo100u.AppearanceCell.Options.UseTextOptions = True
    Me.tempo100u.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.tempo100u.Caption = "T.Esec. Uomo (base 100)"
    Me.tempo100u.Enabled = False
    Me.tempo100u.FieldName = "tempo100U"
    Me.tempo100u.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tempo100u.Name = "tempo100u"
    Me.tempo100u.OptionsColumn.AllowEdit = False
    Me.tempo100u.OptionsColumn.ReadOnly = True
    '
    'xx_tempo
    '
    Me.xx_tempo.AppearanceCell.Options.UseBackColor = True
    Me.xx_tempo.AppearanceCell.Options.UseTextOptions = True
    Me.xx_tempo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_tempo.Caption = "T.Esec."
    Me.xx_tempo.Enabled = False
    Me.xx_tempo.FieldName = "xx_tempo"
    Me.xx_tempo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_tempo.Name = "xx_tempo"
    Me.xx_tempo.OptionsColumn.AllowEdit = False
    Me.xx_tempo.OptionsColumn.ReadOnly = True
    Me.xx_tempo.Visible = True
    Me.xx_tempo.VisibleIndex = 10
    '
    'tempo100
    '
    Me.tempo100.AppearanceCell.Options.UseBackColor = True
    Me.tempo100.AppearanceCell.Options.UseTextOptions = True
    Me.tempo100.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.tempo100.Caption = "T.Esec. (base 100)"
    Me.tempo100.Enabled = False
    Me.tempo100.FieldName = "tempo100"
    Me.tempo100.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tempo100.Name = "tempo100"
    Me.tempo100.OptionsColumn.AllowEdit = False
    Me.tempo100.OptionsColumn.ReadOnly = True
    '
    'oper
    '
    Me.oper.AppearanceCell.Options.UseBackColor = True
    Me.oper.AppearanceCell.Options.UseTextOptions = True
    Me.oper.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oper.Caption = "N.Ope. Esec."
    Me.oper.Enabled = False
    Me.oper.FieldName = "oper"
    Me.oper.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oper.Name = "oper"
    Me.oper.OptionsColumn.AllowEdit = False
    Me.oper.OptionsColumn.ReadOnly = True
    Me.oper.Visible = True
    Me.oper.VisibleIndex = 11
    '
    'opepagaora
    '
    Me.opepagaora.AppearanceCell.Options.UseBackColor = True
    Me.opepagaora.AppearanceCell.Options.UseTextOptions = True
    Me.opepagaora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.opepagaora.Caption = "Costo orario ope."
    Me.opepagaora.Enabled = False
    Me.opepagaora.FieldName = "opepagaora"
    Me.opepagaora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.opepagaora.Name = "opepagaora"
    Me.opepagaora.OptionsColumn.AllowEdit = False
    Me.opepagaora.OptionsColumn.ReadOnly = True
    Me.opepagaora.Visible = True
    Me.opepagaora.VisibleIndex = 12
    '
    'prcu
    '
    Me.prcu.AppearanceCell.Options.UseBackColor = True
    Me.prcu.AppearanceCell.Options.UseTextOptions = True
    Me.prcu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.prcu.Caption = "% Rip. Uomo"
    Me.prcu.Enabled = False
    Me.prcu.FieldName = "prcu"
    Me.prcu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.prcu.Name = "prcu"
    Me.prcu.OptionsColumn.AllowEdit = False
    Me.prcu.OptionsColumn.ReadOnly = True
    Me.prcu.Visible = True
    Me.prcu.VisibleIndex = 13
    '
    'prc
    '
    Me.prc.AppearanceCell.Options.UseBackColor = True
    Me.prc.AppearanceCell.Options.UseTextOptions = True
    Me.prc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.prc.Caption = "% Rip. Macchina"
    Me.prc.Enabled = False
    Me.prc.FieldName = "prc"
    Me.prc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.prc.Name = "prc"
    Me.prc.OptionsColumn.AllowEdit = False
    Me.prc.OptionsColumn.ReadOnly = True
    Me.prc.Visible = True
    Me.prc.VisibleIndex = 14
    '
    'ripartita
    '
    Me.ripartita.AppearanceCell.Options.UseBackColor = True
    Me.ripartita.AppearanceCell.Options.UseTextOptions = True
    Me.ripartita.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ripartita.Caption = "Ripartita"
    Me.ripartita.Enabled = False
    Me.ripartita.FieldName = "ripartita"
    Me.ripartita.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ripartita.Name = "ripartita"
    Me.ripartita.OptionsColumn.AllowEdit = False
    Me.ripartita.OptionsColumn.ReadOnly = True
    Me.ripartita.Visible = True
    Me.ripartita.VisibleIndex = 15
    '
    'FRMVEAVEX
    '
    Me.ClientSize = New System.Drawing.Size(740, 442)
    Me.Controls.Add(Me.pnGriglia)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Name = "FRMVEAVEX"
    Me.Text = "LAVORAZIONI ESEGUITE"
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnGriglia.ResumeLayout(False)
    CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
  Public WithEvents pnGriglia As SytaVan.NTSPanel
  Public WithEvents grRighe As SytaVan.NTSGrid
  Public WithEvents grvRighe As SytaVan.NTSGridView
  Public WithEvents progr As SytaVan.NTSGridColumn
  Public WithEvents centro As SytaVan.NTSGridColumn
  Public WithEvents fase As SytaVan.NTSGridColumn
  Public WithEvents ope As SytaVan.NTSGridColumn
  Public WithEvents nopresidio As SytaVan.NTSGridColumn
  Public WithEvents attrezz As SytaVan.NTSGridColumn
  Public WithEvents xx_tempoattu As SytaVan.NTSGridColumn
  Public WithEvents tempo100attu As SytaVan.NTSGridColumn
  Public WithEvents xx_tempoatt As SytaVan.NTSGridColumn
  Public WithEvents tempo100att As SytaVan.NTSGridColumn
  Public WithEvents operatt As SytaVan.NTSGridColumn
  Public WithEvents xx_tempou As SytaVan.NTSGridColumn
  Public WithEvents tempo100u As SytaVan.NTSGridColumn
  Public WithEvents xx_tempo As SytaVan.NTSGridColumn
  Public WithEvents tempo100 As SytaVan.NTSGridColumn
  Public WithEvents oper As SytaVan.NTSGridColumn
  Public WithEvents opepagaora As SytaVan.NTSGridColumn
  Public WithEvents prcu As SytaVan.NTSGridColumn
  Public WithEvents prc As SytaVan.NTSGridColumn
  Public WithEvents ripartita As SytaVan.NTSGridColumn
End Class
