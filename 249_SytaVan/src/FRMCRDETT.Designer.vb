Partial Class FRMCRDETT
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
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCRDETT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbApriAttivita = New SytaVan.NTSBarButtonItem
        Me.tlbApriCollegato = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grCrac = New SytaVan.NTSGrid
        Me.grvCrac = New SytaVan.NTSGridView
        Me.ca_dataes = New SytaVan.NTSGridColumn
        Me.xx_oraes = New SytaVan.NTSGridColumn
        Me.ca_codtaco = New SytaVan.NTSGridColumn
        Me.tb_destaco = New SytaVan.NTSGridColumn
        Me.ca_oggetto = New SytaVan.NTSGridColumn
        Me.ca_codlead = New SytaVan.NTSGridColumn
        Me.xx_lead = New SytaVan.NTSGridColumn
        Me.ca_organig = New SytaVan.NTSGridColumn
        Me.xx_organig = New SytaVan.NTSGridColumn
        Me.ca_note = New SytaVan.NTSGridColumn
        Me.ca_luogo = New SytaVan.NTSGridColumn
        Me.ca_codoppo = New SytaVan.NTSGridColumn
        Me.xx_codoppo = New SytaVan.NTSGridColumn
        Me.ca_tdanno = New SytaVan.NTSGridColumn
        Me.ca_tdserie = New SytaVan.NTSGridColumn
        Me.ca_tdnumord = New SytaVan.NTSGridColumn
        Me.ca_tdvers = New SytaVan.NTSGridColumn
        Me.ca_opnomeinc = New SytaVan.NTSGridColumn
        Me.ca_persona = New SytaVan.NTSGridColumn
        Me.ca_altrep = New SytaVan.NTSGridColumn
        Me.ca_codcrac = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grCrac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCrac, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbGuida, Me.tlbApriAttivita, Me.tlbApriCollegato})
        Me.NtsBarManager1.MaxItemId = 20
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAttivita), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriCollegato), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbApriAttivita
        '
        Me.tlbApriAttivita.Caption = "Apri Attività"
        Me.tlbApriAttivita.Glyph = CType(resources.GetObject("tlbApriAttivita.Glyph"), System.Drawing.Image)
        Me.tlbApriAttivita.GlyphPath = ""
        Me.tlbApriAttivita.Id = 18
        Me.tlbApriAttivita.Name = "tlbApriAttivita"
        Me.tlbApriAttivita.Visible = True
        '
        'tlbApriCollegato
        '
        Me.tlbApriCollegato.Caption = "Apri Offerta\Opportunità\Email"
        Me.tlbApriCollegato.Glyph = CType(resources.GetObject("tlbApriCollegato.Glyph"), System.Drawing.Image)
        Me.tlbApriCollegato.GlyphPath = ""
        Me.tlbApriCollegato.Id = 19
        Me.tlbApriCollegato.Name = "tlbApriCollegato"
        Me.tlbApriCollegato.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Aiuto"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 17
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grCrac
        '
        Me.grCrac.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCrac.EmbeddedNavigator.Name = ""
        Me.grCrac.Location = New System.Drawing.Point(0, 30)
        Me.grCrac.MainView = Me.grvCrac
        Me.grCrac.Name = "grCrac"
        Me.grCrac.Size = New System.Drawing.Size(613, 302)
        Me.grCrac.TabIndex = 4
        Me.grCrac.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCrac})
        '
        'grvCrac
        '
        Me.grvCrac.ActiveFilterEnabled = False
        Me.grvCrac.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ca_dataes, Me.xx_oraes, Me.ca_codtaco, Me.tb_destaco, Me.ca_oggetto, Me.ca_codlead, Me.xx_lead, Me.ca_organig, Me.xx_organig, Me.ca_note, Me.ca_luogo, Me.ca_codoppo, Me.xx_codoppo, Me.ca_tdanno, Me.ca_tdserie, Me.ca_tdnumord, Me.ca_tdvers, Me.ca_opnomeinc, Me.ca_persona, Me.ca_altrep, Me.ca_codcrac})
        Me.grvCrac.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCrac.Enabled = True
        Me.grvCrac.GridControl = Me.grCrac
        Me.grvCrac.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCrac.MinRowHeight = 14
        Me.grvCrac.Name = "grvCrac"
        Me.grvCrac.NTSAllowDelete = True
        Me.grvCrac.NTSAllowInsert = True
        Me.grvCrac.NTSAllowUpdate = True
        Me.grvCrac.NTSMenuContext = Nothing
        Me.grvCrac.OptionsCustomization.AllowRowSizing = True
        Me.grvCrac.OptionsFilter.AllowFilterEditor = False
        Me.grvCrac.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCrac.OptionsNavigation.UseTabKey = False
        Me.grvCrac.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCrac.OptionsView.ColumnAutoWidth = False
        Me.grvCrac.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCrac.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCrac.OptionsView.ShowGroupPanel = False
        Me.grvCrac.RowHeight = 14
        '
        'ca_dataes
        '
        Me.ca_dataes.AppearanceCell.Options.UseBackColor = True
        Me.ca_dataes.AppearanceCell.Options.UseTextOptions = True
        Me.ca_dataes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_dataes.Caption = "Data"
        Me.ca_dataes.Enabled = True
        Me.ca_dataes.FieldName = "ca_dataes"
        Me.ca_dataes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_dataes.Name = "ca_dataes"
        Me.ca_dataes.NTSRepositoryComboBox = Nothing
        Me.ca_dataes.NTSRepositoryItemCheck = Nothing
        Me.ca_dataes.NTSRepositoryItemMemo = Nothing
        Me.ca_dataes.NTSRepositoryItemText = Nothing
        Me.ca_dataes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_dataes.OptionsFilter.AllowFilter = False
        Me.ca_dataes.Visible = True
        Me.ca_dataes.VisibleIndex = 0
        '
        'xx_oraes
        '
        Me.xx_oraes.AppearanceCell.Options.UseBackColor = True
        Me.xx_oraes.AppearanceCell.Options.UseTextOptions = True
        Me.xx_oraes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_oraes.Caption = "Ora"
        Me.xx_oraes.Enabled = True
        Me.xx_oraes.FieldName = "xx_oraes"
        Me.xx_oraes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_oraes.Name = "xx_oraes"
        Me.xx_oraes.NTSRepositoryComboBox = Nothing
        Me.xx_oraes.NTSRepositoryItemCheck = Nothing
        Me.xx_oraes.NTSRepositoryItemMemo = Nothing
        Me.xx_oraes.NTSRepositoryItemText = Nothing
        Me.xx_oraes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_oraes.OptionsFilter.AllowFilter = False
        Me.xx_oraes.Visible = True
        Me.xx_oraes.VisibleIndex = 1
        '
        'ca_codtaco
        '
        Me.ca_codtaco.AppearanceCell.Options.UseBackColor = True
        Me.ca_codtaco.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codtaco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_codtaco.Caption = "Tipo Attività"
        Me.ca_codtaco.Enabled = True
        Me.ca_codtaco.FieldName = "ca_codtaco"
        Me.ca_codtaco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codtaco.Name = "ca_codtaco"
        Me.ca_codtaco.NTSRepositoryComboBox = Nothing
        Me.ca_codtaco.NTSRepositoryItemCheck = Nothing
        Me.ca_codtaco.NTSRepositoryItemMemo = Nothing
        Me.ca_codtaco.NTSRepositoryItemText = Nothing
        Me.ca_codtaco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_codtaco.OptionsFilter.AllowFilter = False
        Me.ca_codtaco.Visible = True
        Me.ca_codtaco.VisibleIndex = 2
        '
        'tb_destaco
        '
        Me.tb_destaco.AppearanceCell.Options.UseBackColor = True
        Me.tb_destaco.AppearanceCell.Options.UseTextOptions = True
        Me.tb_destaco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_destaco.Caption = "Descr. Tipo Attività"
        Me.tb_destaco.Enabled = True
        Me.tb_destaco.FieldName = "tb_destaco"
        Me.tb_destaco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_destaco.Name = "tb_destaco"
        Me.tb_destaco.NTSRepositoryComboBox = Nothing
        Me.tb_destaco.NTSRepositoryItemCheck = Nothing
        Me.tb_destaco.NTSRepositoryItemMemo = Nothing
        Me.tb_destaco.NTSRepositoryItemText = Nothing
        Me.tb_destaco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_destaco.OptionsFilter.AllowFilter = False
        Me.tb_destaco.Visible = True
        Me.tb_destaco.VisibleIndex = 3
        '
        'ca_oggetto
        '
        Me.ca_oggetto.AppearanceCell.Options.UseBackColor = True
        Me.ca_oggetto.AppearanceCell.Options.UseTextOptions = True
        Me.ca_oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_oggetto.Caption = "Oggetto"
        Me.ca_oggetto.Enabled = True
        Me.ca_oggetto.FieldName = "ca_oggetto"
        Me.ca_oggetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_oggetto.Name = "ca_oggetto"
        Me.ca_oggetto.NTSRepositoryComboBox = Nothing
        Me.ca_oggetto.NTSRepositoryItemCheck = Nothing
        Me.ca_oggetto.NTSRepositoryItemMemo = Nothing
        Me.ca_oggetto.NTSRepositoryItemText = Nothing
        Me.ca_oggetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_oggetto.OptionsFilter.AllowFilter = False
        Me.ca_oggetto.Visible = True
        Me.ca_oggetto.VisibleIndex = 4
        '
        'ca_codlead
        '
        Me.ca_codlead.AppearanceCell.Options.UseBackColor = True
        Me.ca_codlead.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codlead.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_codlead.Caption = "Lead"
        Me.ca_codlead.Enabled = True
        Me.ca_codlead.FieldName = "ca_codlead"
        Me.ca_codlead.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codlead.Name = "ca_codlead"
        Me.ca_codlead.NTSRepositoryComboBox = Nothing
        Me.ca_codlead.NTSRepositoryItemCheck = Nothing
        Me.ca_codlead.NTSRepositoryItemMemo = Nothing
        Me.ca_codlead.NTSRepositoryItemText = Nothing
        Me.ca_codlead.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_codlead.OptionsFilter.AllowFilter = False
        Me.ca_codlead.Visible = True
        Me.ca_codlead.VisibleIndex = 5
        '
        'xx_lead
        '
        Me.xx_lead.AppearanceCell.Options.UseBackColor = True
        Me.xx_lead.AppearanceCell.Options.UseTextOptions = True
        Me.xx_lead.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_lead.Caption = "Descr. Lead"
        Me.xx_lead.Enabled = True
        Me.xx_lead.FieldName = "xx_lead"
        Me.xx_lead.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_lead.Name = "xx_lead"
        Me.xx_lead.NTSRepositoryComboBox = Nothing
        Me.xx_lead.NTSRepositoryItemCheck = Nothing
        Me.xx_lead.NTSRepositoryItemMemo = Nothing
        Me.xx_lead.NTSRepositoryItemText = Nothing
        Me.xx_lead.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_lead.OptionsFilter.AllowFilter = False
        Me.xx_lead.Visible = True
        Me.xx_lead.VisibleIndex = 6
        '
        'ca_organig
        '
        Me.ca_organig.AppearanceCell.Options.UseBackColor = True
        Me.ca_organig.AppearanceCell.Options.UseTextOptions = True
        Me.ca_organig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_organig.Caption = "Referente"
        Me.ca_organig.Enabled = True
        Me.ca_organig.FieldName = "ca_organig"
        Me.ca_organig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_organig.Name = "ca_organig"
        Me.ca_organig.NTSRepositoryComboBox = Nothing
        Me.ca_organig.NTSRepositoryItemCheck = Nothing
        Me.ca_organig.NTSRepositoryItemMemo = Nothing
        Me.ca_organig.NTSRepositoryItemText = Nothing
        Me.ca_organig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_organig.OptionsFilter.AllowFilter = False
        Me.ca_organig.Visible = True
        Me.ca_organig.VisibleIndex = 7
        '
        'xx_organig
        '
        Me.xx_organig.AppearanceCell.Options.UseBackColor = True
        Me.xx_organig.AppearanceCell.Options.UseTextOptions = True
        Me.xx_organig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_organig.Caption = "Descr. Referente"
        Me.xx_organig.Enabled = True
        Me.xx_organig.FieldName = "xx_organig"
        Me.xx_organig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_organig.Name = "xx_organig"
        Me.xx_organig.NTSRepositoryComboBox = Nothing
        Me.xx_organig.NTSRepositoryItemCheck = Nothing
        Me.xx_organig.NTSRepositoryItemMemo = Nothing
        Me.xx_organig.NTSRepositoryItemText = Nothing
        Me.xx_organig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_organig.OptionsFilter.AllowFilter = False
        Me.xx_organig.Visible = True
        Me.xx_organig.VisibleIndex = 8
        '
        'ca_note
        '
        Me.ca_note.AppearanceCell.Options.UseBackColor = True
        Me.ca_note.AppearanceCell.Options.UseTextOptions = True
        Me.ca_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_note.Caption = "Note"
        Me.ca_note.Enabled = True
        Me.ca_note.FieldName = "ca_note"
        Me.ca_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_note.Name = "ca_note"
        Me.ca_note.NTSRepositoryComboBox = Nothing
        Me.ca_note.NTSRepositoryItemCheck = Nothing
        Me.ca_note.NTSRepositoryItemMemo = Nothing
        Me.ca_note.NTSRepositoryItemText = Nothing
        Me.ca_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_note.OptionsFilter.AllowFilter = False
        Me.ca_note.Visible = True
        Me.ca_note.VisibleIndex = 9
        '
        'ca_luogo
        '
        Me.ca_luogo.AppearanceCell.Options.UseBackColor = True
        Me.ca_luogo.AppearanceCell.Options.UseTextOptions = True
        Me.ca_luogo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_luogo.Caption = "Luogo"
        Me.ca_luogo.Enabled = True
        Me.ca_luogo.FieldName = "ca_luogo"
        Me.ca_luogo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_luogo.Name = "ca_luogo"
        Me.ca_luogo.NTSRepositoryComboBox = Nothing
        Me.ca_luogo.NTSRepositoryItemCheck = Nothing
        Me.ca_luogo.NTSRepositoryItemMemo = Nothing
        Me.ca_luogo.NTSRepositoryItemText = Nothing
        Me.ca_luogo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_luogo.OptionsFilter.AllowFilter = False
        Me.ca_luogo.Visible = True
        Me.ca_luogo.VisibleIndex = 10
        '
        'ca_codoppo
        '
        Me.ca_codoppo.AppearanceCell.Options.UseBackColor = True
        Me.ca_codoppo.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codoppo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_codoppo.Caption = "Opportunità"
        Me.ca_codoppo.Enabled = True
        Me.ca_codoppo.FieldName = "ca_codoppo"
        Me.ca_codoppo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codoppo.Name = "ca_codoppo"
        Me.ca_codoppo.NTSRepositoryComboBox = Nothing
        Me.ca_codoppo.NTSRepositoryItemCheck = Nothing
        Me.ca_codoppo.NTSRepositoryItemMemo = Nothing
        Me.ca_codoppo.NTSRepositoryItemText = Nothing
        Me.ca_codoppo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_codoppo.OptionsFilter.AllowFilter = False
        Me.ca_codoppo.Visible = True
        Me.ca_codoppo.VisibleIndex = 11
        '
        'xx_codoppo
        '
        Me.xx_codoppo.AppearanceCell.Options.UseBackColor = True
        Me.xx_codoppo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codoppo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codoppo.Caption = "Descr. Opportunità"
        Me.xx_codoppo.Enabled = True
        Me.xx_codoppo.FieldName = "xx_codoppo"
        Me.xx_codoppo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codoppo.Name = "xx_codoppo"
        Me.xx_codoppo.NTSRepositoryComboBox = Nothing
        Me.xx_codoppo.NTSRepositoryItemCheck = Nothing
        Me.xx_codoppo.NTSRepositoryItemMemo = Nothing
        Me.xx_codoppo.NTSRepositoryItemText = Nothing
        Me.xx_codoppo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codoppo.OptionsFilter.AllowFilter = False
        Me.xx_codoppo.Visible = True
        Me.xx_codoppo.VisibleIndex = 12
        '
        'ca_tdanno
        '
        Me.ca_tdanno.AppearanceCell.Options.UseBackColor = True
        Me.ca_tdanno.AppearanceCell.Options.UseTextOptions = True
        Me.ca_tdanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_tdanno.Caption = "Anno Offerta"
        Me.ca_tdanno.Enabled = True
        Me.ca_tdanno.FieldName = "ca_tdanno"
        Me.ca_tdanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_tdanno.Name = "ca_tdanno"
        Me.ca_tdanno.NTSRepositoryComboBox = Nothing
        Me.ca_tdanno.NTSRepositoryItemCheck = Nothing
        Me.ca_tdanno.NTSRepositoryItemMemo = Nothing
        Me.ca_tdanno.NTSRepositoryItemText = Nothing
        Me.ca_tdanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_tdanno.OptionsFilter.AllowFilter = False
        Me.ca_tdanno.Visible = True
        Me.ca_tdanno.VisibleIndex = 13
        '
        'ca_tdserie
        '
        Me.ca_tdserie.AppearanceCell.Options.UseBackColor = True
        Me.ca_tdserie.AppearanceCell.Options.UseTextOptions = True
        Me.ca_tdserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_tdserie.Caption = "Serie Offerta"
        Me.ca_tdserie.Enabled = True
        Me.ca_tdserie.FieldName = "ca_tdserie"
        Me.ca_tdserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_tdserie.Name = "ca_tdserie"
        Me.ca_tdserie.NTSRepositoryComboBox = Nothing
        Me.ca_tdserie.NTSRepositoryItemCheck = Nothing
        Me.ca_tdserie.NTSRepositoryItemMemo = Nothing
        Me.ca_tdserie.NTSRepositoryItemText = Nothing
        Me.ca_tdserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_tdserie.OptionsFilter.AllowFilter = False
        Me.ca_tdserie.Visible = True
        Me.ca_tdserie.VisibleIndex = 14
        '
        'ca_tdnumord
        '
        Me.ca_tdnumord.AppearanceCell.Options.UseBackColor = True
        Me.ca_tdnumord.AppearanceCell.Options.UseTextOptions = True
        Me.ca_tdnumord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_tdnumord.Caption = "Numero Offerta"
        Me.ca_tdnumord.Enabled = True
        Me.ca_tdnumord.FieldName = "ca_tdnumord"
        Me.ca_tdnumord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_tdnumord.Name = "ca_tdnumord"
        Me.ca_tdnumord.NTSRepositoryComboBox = Nothing
        Me.ca_tdnumord.NTSRepositoryItemCheck = Nothing
        Me.ca_tdnumord.NTSRepositoryItemMemo = Nothing
        Me.ca_tdnumord.NTSRepositoryItemText = Nothing
        Me.ca_tdnumord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_tdnumord.OptionsFilter.AllowFilter = False
        Me.ca_tdnumord.Visible = True
        Me.ca_tdnumord.VisibleIndex = 15
        '
        'ca_tdvers
        '
        Me.ca_tdvers.AppearanceCell.Options.UseBackColor = True
        Me.ca_tdvers.AppearanceCell.Options.UseTextOptions = True
        Me.ca_tdvers.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_tdvers.Caption = "Versione Offerta"
        Me.ca_tdvers.Enabled = True
        Me.ca_tdvers.FieldName = "ca_tdvers"
        Me.ca_tdvers.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_tdvers.Name = "ca_tdvers"
        Me.ca_tdvers.NTSRepositoryComboBox = Nothing
        Me.ca_tdvers.NTSRepositoryItemCheck = Nothing
        Me.ca_tdvers.NTSRepositoryItemMemo = Nothing
        Me.ca_tdvers.NTSRepositoryItemText = Nothing
        Me.ca_tdvers.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_tdvers.OptionsFilter.AllowFilter = False
        Me.ca_tdvers.Visible = True
        Me.ca_tdvers.VisibleIndex = 16
        '
        'ca_opnomeinc
        '
        Me.ca_opnomeinc.AppearanceCell.Options.UseBackColor = True
        Me.ca_opnomeinc.AppearanceCell.Options.UseTextOptions = True
        Me.ca_opnomeinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_opnomeinc.Caption = "Proprietario"
        Me.ca_opnomeinc.Enabled = True
        Me.ca_opnomeinc.FieldName = "ca_opnomeinc"
        Me.ca_opnomeinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_opnomeinc.Name = "ca_opnomeinc"
        Me.ca_opnomeinc.NTSRepositoryComboBox = Nothing
        Me.ca_opnomeinc.NTSRepositoryItemCheck = Nothing
        Me.ca_opnomeinc.NTSRepositoryItemMemo = Nothing
        Me.ca_opnomeinc.NTSRepositoryItemText = Nothing
        Me.ca_opnomeinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_opnomeinc.OptionsFilter.AllowFilter = False
        Me.ca_opnomeinc.Visible = True
        Me.ca_opnomeinc.VisibleIndex = 17
        '
        'ca_persona
        '
        Me.ca_persona.AppearanceCell.Options.UseBackColor = True
        Me.ca_persona.AppearanceCell.Options.UseTextOptions = True
        Me.ca_persona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_persona.Caption = "Persona del Lead"
        Me.ca_persona.Enabled = True
        Me.ca_persona.FieldName = "ca_persona"
        Me.ca_persona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_persona.Name = "ca_persona"
        Me.ca_persona.NTSRepositoryComboBox = Nothing
        Me.ca_persona.NTSRepositoryItemCheck = Nothing
        Me.ca_persona.NTSRepositoryItemMemo = Nothing
        Me.ca_persona.NTSRepositoryItemText = Nothing
        Me.ca_persona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_persona.OptionsFilter.AllowFilter = False
        Me.ca_persona.Visible = True
        Me.ca_persona.VisibleIndex = 18
        '
        'ca_altrep
        '
        Me.ca_altrep.AppearanceCell.Options.UseBackColor = True
        Me.ca_altrep.AppearanceCell.Options.UseTextOptions = True
        Me.ca_altrep.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_altrep.Caption = "Altre Persone Coinvolte"
        Me.ca_altrep.Enabled = True
        Me.ca_altrep.FieldName = "ca_altrep"
        Me.ca_altrep.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_altrep.Name = "ca_altrep"
        Me.ca_altrep.NTSRepositoryComboBox = Nothing
        Me.ca_altrep.NTSRepositoryItemCheck = Nothing
        Me.ca_altrep.NTSRepositoryItemMemo = Nothing
        Me.ca_altrep.NTSRepositoryItemText = Nothing
        Me.ca_altrep.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_altrep.OptionsFilter.AllowFilter = False
        Me.ca_altrep.Visible = True
        Me.ca_altrep.VisibleIndex = 19
        '
        'ca_codcrac
        '
        Me.ca_codcrac.AppearanceCell.Options.UseBackColor = True
        Me.ca_codcrac.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codcrac.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_codcrac.Caption = "Codice Attività"
        Me.ca_codcrac.Enabled = True
        Me.ca_codcrac.FieldName = "ca_codcrac"
        Me.ca_codcrac.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codcrac.Name = "ca_codcrac"
        Me.ca_codcrac.NTSRepositoryComboBox = Nothing
        Me.ca_codcrac.NTSRepositoryItemCheck = Nothing
        Me.ca_codcrac.NTSRepositoryItemMemo = Nothing
        Me.ca_codcrac.NTSRepositoryItemText = Nothing
        Me.ca_codcrac.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ca_codcrac.OptionsFilter.AllowFilter = False
        '
        'FRMCRDETT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(613, 332)
        Me.Controls.Add(Me.grCrac)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCRDETT"
        Me.Text = "DETTAGLIO ATTIVITÀ"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grCrac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCrac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents grCrac As SytaVan.NTSGrid
    Public WithEvents grvCrac As SytaVan.NTSGridView
    Public WithEvents ca_organig As SytaVan.NTSGridColumn
    Public WithEvents ca_luogo As SytaVan.NTSGridColumn
    Public WithEvents ca_note As SytaVan.NTSGridColumn
    Public WithEvents ca_codoppo As SytaVan.NTSGridColumn
    Public WithEvents xx_codoppo As SytaVan.NTSGridColumn
    Public WithEvents ca_opnomeinc As SytaVan.NTSGridColumn
    Public WithEvents ca_dataes As SytaVan.NTSGridColumn
    Public WithEvents xx_oraes As SytaVan.NTSGridColumn
    Public WithEvents ca_persona As SytaVan.NTSGridColumn
    Public WithEvents ca_altrep As SytaVan.NTSGridColumn
    Public WithEvents ca_tdanno As SytaVan.NTSGridColumn
    Public WithEvents ca_tdserie As SytaVan.NTSGridColumn
    Public WithEvents ca_tdnumord As SytaVan.NTSGridColumn
    Public WithEvents ca_tdvers As SytaVan.NTSGridColumn
    Public WithEvents ca_codlead As SytaVan.NTSGridColumn
    Public WithEvents ca_codtaco As SytaVan.NTSGridColumn
    Public WithEvents ca_codcrac As SytaVan.NTSgridColumn
    Public WithEvents tb_destaco As SytaVan.NTSGridColumn
    Public WithEvents ca_oggetto As SytaVan.NTSGridColumn
    Public WithEvents GridColumn1_915_19 As SytaVan.NTSGridColumn
    Public WithEvents xx_lead As SytaVan.NTSGridColumn
    Public WithEvents xx_organig As SytaVan.NTSGridColumn
    Public WithEvents tlbApriAttivita As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApriCollegato As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
End Class
