Partial Class FRMREAPRC
    Inherits FRM__CHIL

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

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREAPRC))
        Me.pnAll = New SytaVan.NTSPanel
        Me.grZoom = New SytaVan.NTSGrid
        Me.grvZoom = New SytaVan.NTSGridView
        Me.xx_datapertura = New SytaVan.NTSGridColumn
        Me.xx_orapertura = New SytaVan.NTSGridColumn
        Me.cc_dachiu = New SytaVan.NTSGridColumn
        Me.cc_orachiu = New SytaVan.NTSGridColumn
        Me.cc_opnome = New SytaVan.NTSGridColumn
        Me.cc_codrepc = New SytaVan.NTSGridColumn
        Me.cc_totfattim = New SytaVan.NTSGridColumn
        Me.cc_totfatricfi = New SytaVan.NTSGridColumn
        Me.cc_totcorr = New SytaVan.NTSGridColumn
        Me.cc_totricfis = New SytaVan.NTSGridColumn
        Me.cc_totnotaccr = New SytaVan.NTSGridColumn
        Me.pnFiltri = New SytaVan.NTSPanel
        Me.NtsLabel1 = New SytaVan.NTSLabel
        Me.ckOperatCorr = New SytaVan.NTSCheckBox
        Me.ckQuestoPc = New SytaVan.NTSCheckBox
        Me.edAData = New SytaVan.NTSTextBoxData
        Me.edDaData = New SytaVan.NTSTextBoxData
        Me.lbDaData = New SytaVan.NTSLabel
        Me.lbAData = New SytaVan.NTSLabel
        Me.cmdCerca = New SytaVan.NTSButton
        Me.pnBottom = New SytaVan.NTSPanel
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdDx = New SytaVan.NTSButton
        Me.cmdGiu = New SytaVan.NTSButton
        Me.cmdSu = New SytaVan.NTSButton
        Me.cmdSx = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.ckOperatCorr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckQuestoPc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.grZoom)
        Me.pnAll.Controls.Add(Me.pnFiltri)
        Me.pnAll.Controls.Add(Me.pnBottom)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.Size = New System.Drawing.Size(579, 393)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'grZoom
        '
        Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grZoom.EmbeddedNavigator.Name = ""
        Me.grZoom.Location = New System.Drawing.Point(0, 74)
        Me.grZoom.MainView = Me.grvZoom
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(579, 252)
        Me.grZoom.TabIndex = 11
        Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
        '
        'grvZoom
        '
        Me.grvZoom.ActiveFilterEnabled = False
        '
        'xx_datapertura
        '
        Me.xx_datapertura.AppearanceCell.Options.UseBackColor = True
        Me.xx_datapertura.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datapertura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_datapertura.Caption = "Data apertura"
        Me.xx_datapertura.Enabled = True
        Me.xx_datapertura.FieldName = "xx_datapertura"
        Me.xx_datapertura.Name = "xx_datapertura"
        Me.xx_datapertura.NTSRepositoryComboBox = Nothing
        Me.xx_datapertura.NTSRepositoryItemCheck = Nothing
        Me.xx_datapertura.NTSRepositoryItemMemo = Nothing
        Me.xx_datapertura.NTSRepositoryItemText = Nothing
        Me.xx_datapertura.Visible = True
        Me.xx_datapertura.VisibleIndex = 9
        '
        'xx_orapertura
        '
        Me.xx_orapertura.AppearanceCell.Options.UseBackColor = True
        Me.xx_orapertura.AppearanceCell.Options.UseTextOptions = True
        Me.xx_orapertura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_orapertura.Caption = "Ora apertura"
        Me.xx_orapertura.Enabled = True
        Me.xx_orapertura.FieldName = "xx_orapertura"
        Me.xx_orapertura.Name = "xx_orapertura"
        Me.xx_orapertura.NTSRepositoryComboBox = Nothing
        Me.xx_orapertura.NTSRepositoryItemCheck = Nothing
        Me.xx_orapertura.NTSRepositoryItemMemo = Nothing
        Me.xx_orapertura.NTSRepositoryItemText = Nothing
        Me.xx_orapertura.Visible = True
        Me.xx_orapertura.VisibleIndex = 10
        Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cc_dachiu, Me.cc_orachiu, Me.cc_opnome, Me.cc_codrepc, Me.cc_totfattim, Me.cc_totfatricfi, Me.cc_totcorr, Me.cc_totricfis, Me.cc_totnotaccr, Me.xx_datapertura, Me.xx_orapertura})
        Me.grvZoom.Enabled = False
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.NTSAllowDelete = True
        Me.grvZoom.NTSAllowInsert = True
        Me.grvZoom.NTSAllowUpdate = True
        Me.grvZoom.NTSMenuContext = Nothing
        Me.grvZoom.OptionsBehavior.Editable = False
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsFilter.AllowFilterEditor = False
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        Me.grvZoom.RowHeight = 30
        '
        'cc_dachiu
        '
        Me.cc_dachiu.AppearanceCell.Options.UseBackColor = True
        Me.cc_dachiu.AppearanceCell.Options.UseTextOptions = True
        Me.cc_dachiu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_dachiu.Caption = "Data"
        Me.cc_dachiu.Enabled = True
        Me.cc_dachiu.FieldName = "cc_dachiu"
        Me.cc_dachiu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_dachiu.Name = "cc_dachiu"
        Me.cc_dachiu.NTSRepositoryComboBox = Nothing
        Me.cc_dachiu.NTSRepositoryItemCheck = Nothing
        Me.cc_dachiu.NTSRepositoryItemMemo = Nothing
        Me.cc_dachiu.NTSRepositoryItemText = Nothing
        Me.cc_dachiu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_dachiu.OptionsFilter.AllowFilter = False
        Me.cc_dachiu.Visible = True
        Me.cc_dachiu.VisibleIndex = 0
        '
        'cc_orachiu
        '
        Me.cc_orachiu.AppearanceCell.Options.UseBackColor = True
        Me.cc_orachiu.AppearanceCell.Options.UseTextOptions = True
        Me.cc_orachiu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_orachiu.Caption = "Ora"
        Me.cc_orachiu.Enabled = True
        Me.cc_orachiu.FieldName = "cc_orachiu"
        Me.cc_orachiu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_orachiu.Name = "cc_orachiu"
        Me.cc_orachiu.NTSRepositoryComboBox = Nothing
        Me.cc_orachiu.NTSRepositoryItemCheck = Nothing
        Me.cc_orachiu.NTSRepositoryItemMemo = Nothing
        Me.cc_orachiu.NTSRepositoryItemText = Nothing
        Me.cc_orachiu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_orachiu.OptionsFilter.AllowFilter = False
        Me.cc_orachiu.Visible = True
        Me.cc_orachiu.VisibleIndex = 1
        '
        'cc_opnome
        '
        Me.cc_opnome.AppearanceCell.Options.UseBackColor = True
        Me.cc_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.cc_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_opnome.Caption = "Operatore"
        Me.cc_opnome.Enabled = True
        Me.cc_opnome.FieldName = "cc_opnome"
        Me.cc_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_opnome.Name = "cc_opnome"
        Me.cc_opnome.NTSRepositoryComboBox = Nothing
        Me.cc_opnome.NTSRepositoryItemCheck = Nothing
        Me.cc_opnome.NTSRepositoryItemMemo = Nothing
        Me.cc_opnome.NTSRepositoryItemText = Nothing
        Me.cc_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_opnome.OptionsFilter.AllowFilter = False
        Me.cc_opnome.Visible = True
        Me.cc_opnome.VisibleIndex = 2
        '
        'cc_codrepc
        '
        Me.cc_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.cc_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.cc_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_codrepc.Caption = "Postazione"
        Me.cc_codrepc.Enabled = True
        Me.cc_codrepc.FieldName = "cc_codrepc"
        Me.cc_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_codrepc.Name = "cc_codrepc"
        Me.cc_codrepc.NTSRepositoryComboBox = Nothing
        Me.cc_codrepc.NTSRepositoryItemCheck = Nothing
        Me.cc_codrepc.NTSRepositoryItemMemo = Nothing
        Me.cc_codrepc.NTSRepositoryItemText = Nothing
        Me.cc_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_codrepc.OptionsFilter.AllowFilter = False
        Me.cc_codrepc.Visible = True
        Me.cc_codrepc.VisibleIndex = 3
        '
        'cc_totfattim
        '
        Me.cc_totfattim.AppearanceCell.Options.UseBackColor = True
        Me.cc_totfattim.AppearanceCell.Options.UseTextOptions = True
        Me.cc_totfattim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_totfattim.Caption = "Tot. fatt. imm."
        Me.cc_totfattim.Enabled = True
        Me.cc_totfattim.FieldName = "cc_totfattim"
        Me.cc_totfattim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_totfattim.Name = "cc_totfattim"
        Me.cc_totfattim.NTSRepositoryComboBox = Nothing
        Me.cc_totfattim.NTSRepositoryItemCheck = Nothing
        Me.cc_totfattim.NTSRepositoryItemMemo = Nothing
        Me.cc_totfattim.NTSRepositoryItemText = Nothing
        Me.cc_totfattim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_totfattim.OptionsFilter.AllowFilter = False
        Me.cc_totfattim.Visible = True
        Me.cc_totfattim.VisibleIndex = 4
        '
        'cc_totfatricfi
        '
        Me.cc_totfatricfi.AppearanceCell.Options.UseBackColor = True
        Me.cc_totfatricfi.AppearanceCell.Options.UseTextOptions = True
        Me.cc_totfatricfi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_totfatricfi.Caption = "Tot. fatt. ric. fisc."
        Me.cc_totfatricfi.Enabled = True
        Me.cc_totfatricfi.FieldName = "cc_totfatricfi"
        Me.cc_totfatricfi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_totfatricfi.Name = "cc_totfatricfi"
        Me.cc_totfatricfi.NTSRepositoryComboBox = Nothing
        Me.cc_totfatricfi.NTSRepositoryItemCheck = Nothing
        Me.cc_totfatricfi.NTSRepositoryItemMemo = Nothing
        Me.cc_totfatricfi.NTSRepositoryItemText = Nothing
        Me.cc_totfatricfi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_totfatricfi.OptionsFilter.AllowFilter = False
        Me.cc_totfatricfi.Visible = True
        Me.cc_totfatricfi.VisibleIndex = 5
        '
        'cc_totcorr
        '
        Me.cc_totcorr.AppearanceCell.Options.UseBackColor = True
        Me.cc_totcorr.AppearanceCell.Options.UseTextOptions = True
        Me.cc_totcorr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_totcorr.Caption = "Tot. corr."
        Me.cc_totcorr.Enabled = True
        Me.cc_totcorr.FieldName = "cc_totcorr"
        Me.cc_totcorr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_totcorr.Name = "cc_totcorr"
        Me.cc_totcorr.NTSRepositoryComboBox = Nothing
        Me.cc_totcorr.NTSRepositoryItemCheck = Nothing
        Me.cc_totcorr.NTSRepositoryItemMemo = Nothing
        Me.cc_totcorr.NTSRepositoryItemText = Nothing
        Me.cc_totcorr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_totcorr.OptionsFilter.AllowFilter = False
        Me.cc_totcorr.Visible = True
        Me.cc_totcorr.VisibleIndex = 6
        '
        'cc_totricfis
        '
        Me.cc_totricfis.AppearanceCell.Options.UseBackColor = True
        Me.cc_totricfis.AppearanceCell.Options.UseTextOptions = True
        Me.cc_totricfis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_totricfis.Caption = "Tot. ric. fisc."
        Me.cc_totricfis.Enabled = True
        Me.cc_totricfis.FieldName = "cc_totricfis"
        Me.cc_totricfis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_totricfis.Name = "cc_totricfis"
        Me.cc_totricfis.NTSRepositoryComboBox = Nothing
        Me.cc_totricfis.NTSRepositoryItemCheck = Nothing
        Me.cc_totricfis.NTSRepositoryItemMemo = Nothing
        Me.cc_totricfis.NTSRepositoryItemText = Nothing
        Me.cc_totricfis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_totricfis.OptionsFilter.AllowFilter = False
        Me.cc_totricfis.Visible = True
        Me.cc_totricfis.VisibleIndex = 7
        '
        'cc_totnotaccr
        '
        Me.cc_totnotaccr.AppearanceCell.Options.UseBackColor = True
        Me.cc_totnotaccr.AppearanceCell.Options.UseTextOptions = True
        Me.cc_totnotaccr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_totnotaccr.Caption = "Tot. note accr."
        Me.cc_totnotaccr.Enabled = True
        Me.cc_totnotaccr.FieldName = "cc_totnotaccr"
        Me.cc_totnotaccr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_totnotaccr.Name = "cc_totnotaccr"
        Me.cc_totnotaccr.NTSRepositoryComboBox = Nothing
        Me.cc_totnotaccr.NTSRepositoryItemCheck = Nothing
        Me.cc_totnotaccr.NTSRepositoryItemMemo = Nothing
        Me.cc_totnotaccr.NTSRepositoryItemText = Nothing
        Me.cc_totnotaccr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cc_totnotaccr.OptionsFilter.AllowFilter = False
        Me.cc_totnotaccr.Visible = True
        Me.cc_totnotaccr.VisibleIndex = 8
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.NtsLabel1)
        Me.pnFiltri.Controls.Add(Me.ckOperatCorr)
        Me.pnFiltri.Controls.Add(Me.ckQuestoPc)
        Me.pnFiltri.Controls.Add(Me.edAData)
        Me.pnFiltri.Controls.Add(Me.edDaData)
        Me.pnFiltri.Controls.Add(Me.lbDaData)
        Me.pnFiltri.Controls.Add(Me.lbAData)
        Me.pnFiltri.Controls.Add(Me.cmdCerca)
        Me.pnFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.Size = New System.Drawing.Size(579, 74)
        Me.pnFiltri.TabIndex = 10
        Me.pnFiltri.Text = "NtsPanel1"
        '
        'NtsLabel1
        '
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(20, 47)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(52, 13)
        Me.NtsLabel1.TabIndex = 35
        Me.NtsLabel1.Text = "Generati:"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'ckOperatCorr
        '
        Me.ckOperatCorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOperatCorr.Location = New System.Drawing.Point(78, 39)
        Me.ckOperatCorr.Name = "ckOperatCorr"
        Me.ckOperatCorr.NTSCheckValue = "S"
        Me.ckOperatCorr.NTSUnCheckValue = "N"
        Me.ckOperatCorr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOperatCorr.Properties.Appearance.Options.UseBackColor = True
        Me.ckOperatCorr.Properties.AutoHeight = False
        Me.ckOperatCorr.Properties.Caption = "dall'operatore corrente"
        Me.ckOperatCorr.Size = New System.Drawing.Size(138, 28)
        Me.ckOperatCorr.TabIndex = 34
        '
        'ckQuestoPc
        '
        Me.ckQuestoPc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckQuestoPc.EditValue = True
        Me.ckQuestoPc.Location = New System.Drawing.Point(226, 39)
        Me.ckQuestoPc.Name = "ckQuestoPc"
        Me.ckQuestoPc.NTSCheckValue = "S"
        Me.ckQuestoPc.NTSUnCheckValue = "N"
        Me.ckQuestoPc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckQuestoPc.Properties.Appearance.Options.UseBackColor = True
        Me.ckQuestoPc.Properties.AutoHeight = False
        Me.ckQuestoPc.Properties.Caption = "con questo PC"
        Me.ckQuestoPc.Size = New System.Drawing.Size(97, 28)
        Me.ckQuestoPc.TabIndex = 33
        Me.ckQuestoPc.Visible = False
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(226, 7)
        Me.edAData.Name = "edAData"
        Me.edAData.NTSDbField = ""
        Me.edAData.NTSForzaVisZoom = False
        Me.edAData.NTSOldValue = ""
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(91, 28)
        Me.edAData.TabIndex = 32
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(81, 7)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.NTSDbField = ""
        Me.edDaData.NTSForzaVisZoom = False
        Me.edDaData.NTSOldValue = ""
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(95, 28)
        Me.edDaData.TabIndex = 31
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(21, 14)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(45, 13)
        Me.lbDaData.TabIndex = 25
        Me.lbDaData.Text = "Da data"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'lbAData
        '
        Me.lbAData.AutoSize = True
        Me.lbAData.BackColor = System.Drawing.Color.Transparent
        Me.lbAData.Location = New System.Drawing.Point(182, 14)
        Me.lbAData.Name = "lbAData"
        Me.lbAData.NTSDbField = ""
        Me.lbAData.Size = New System.Drawing.Size(38, 13)
        Me.lbAData.TabIndex = 24
        Me.lbAData.Text = "a data"
        Me.lbAData.Tooltip = ""
        Me.lbAData.UseMnemonic = False
        '
        'cmdCerca
        '
        Me.cmdCerca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCerca.Appearance.Options.UseTextOptions = True
        Me.cmdCerca.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCerca.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCerca.Image = CType(resources.GetObject("cmdCerca.Image"), System.Drawing.Image)
        Me.cmdCerca.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCerca.ImageText = "Cerca"
        Me.cmdCerca.Location = New System.Drawing.Point(475, 7)
        Me.cmdCerca.Name = "cmdCerca"
        Me.cmdCerca.Size = New System.Drawing.Size(101, 60)
        Me.cmdCerca.TabIndex = 21
        Me.cmdCerca.Text = "Cerca"
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdEsci)
        Me.pnBottom.Controls.Add(Me.cmdDx)
        Me.pnBottom.Controls.Add(Me.cmdGiu)
        Me.pnBottom.Controls.Add(Me.cmdSu)
        Me.pnBottom.Controls.Add(Me.cmdSx)
        Me.pnBottom.Controls.Add(Me.cmdOk)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 326)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(579, 67)
        Me.pnBottom.TabIndex = 9
        Me.pnBottom.Text = "NtsPanel1"
        '
        'cmdEsci
        '
        Me.cmdEsci.AllowFocus = False
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(3, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(101, 60)
        Me.cmdEsci.TabIndex = 9
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'cmdDx
        '
        Me.cmdDx.AllowFocus = False
        Me.cmdDx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDx.Image = CType(resources.GetObject("cmdDx.Image"), System.Drawing.Image)
        Me.cmdDx.ImageText = ""
        Me.cmdDx.Location = New System.Drawing.Point(364, 3)
        Me.cmdDx.Name = "cmdDx"
        Me.cmdDx.Size = New System.Drawing.Size(70, 60)
        Me.cmdDx.TabIndex = 8
        Me.cmdDx.TabStop = False
        '
        'cmdGiu
        '
        Me.cmdGiu.AllowFocus = False
        Me.cmdGiu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdGiu.Image = CType(resources.GetObject("cmdGiu.Image"), System.Drawing.Image)
        Me.cmdGiu.ImageText = ""
        Me.cmdGiu.Location = New System.Drawing.Point(291, 3)
        Me.cmdGiu.Name = "cmdGiu"
        Me.cmdGiu.Size = New System.Drawing.Size(70, 60)
        Me.cmdGiu.TabIndex = 7
        Me.cmdGiu.TabStop = False
        '
        'cmdSu
        '
        Me.cmdSu.AllowFocus = False
        Me.cmdSu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSu.Image = CType(resources.GetObject("cmdSu.Image"), System.Drawing.Image)
        Me.cmdSu.ImageText = ""
        Me.cmdSu.Location = New System.Drawing.Point(218, 3)
        Me.cmdSu.Name = "cmdSu"
        Me.cmdSu.Size = New System.Drawing.Size(70, 60)
        Me.cmdSu.TabIndex = 6
        Me.cmdSu.TabStop = False
        '
        'cmdSx
        '
        Me.cmdSx.AllowFocus = False
        Me.cmdSx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSx.Image = CType(resources.GetObject("cmdSx.Image"), System.Drawing.Image)
        Me.cmdSx.ImageText = ""
        Me.cmdSx.Location = New System.Drawing.Point(145, 3)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.Size = New System.Drawing.Size(70, 60)
        Me.cmdSx.TabIndex = 5
        Me.cmdSx.TabStop = False
        '
        'cmdOk
        '
        Me.cmdOk.AllowFocus = False
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Appearance.Options.UseTextOptions = True
        Me.cmdOk.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.ImageText = "Apri"
        Me.cmdOk.Location = New System.Drawing.Point(475, 3)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(101, 60)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.TabStop = False
        Me.cmdOk.Text = "Apri"
        '
        'FRMREAPRC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(579, 393)
        Me.Controls.Add(Me.pnAll)
        Me.Name = "FRMREAPRC"
        Me.Text = "APRI"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        Me.pnFiltri.PerformLayout()
        CType(Me.ckOperatCorr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckQuestoPc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents pnFiltri As SytaVan.NTSPanel
    Public WithEvents lbDaData As SytaVan.NTSLabel
    Public WithEvents lbAData As SytaVan.NTSLabel
    Public WithEvents cmdCerca As SytaVan.NTSButton
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents grZoom As SytaVan.NTSGrid
    Public WithEvents grvZoom As SytaVan.NTSGridView
    Public WithEvents cc_dachiu As SytaVan.NTSGridColumn
    Public WithEvents cc_orachiu As SytaVan.NTSGridColumn
    Public WithEvents cc_opnome As SytaVan.NTSGridColumn
    Public WithEvents cc_codrepc As SytaVan.NTSGridColumn
    Public WithEvents cc_totfattim As SytaVan.NTSGridColumn
    Public WithEvents cc_totricfis As SytaVan.NTSGridColumn
    Public WithEvents cc_totnotaccr As SytaVan.NTSGridColumn
    Public WithEvents cc_totcorr As SytaVan.NTSGridColumn
    Public WithEvents cc_totfatricfi As SytaVan.NTSGridColumn
    Public WithEvents ckQuestoPc As SytaVan.NTSCheckBox
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents ckOperatCorr As SytaVan.NTSCheckBox
    Public WithEvents xx_datapertura As SytaVan.NTSGridColumn
    Public WithEvents xx_orapertura As SytaVan.NTSGridColumn
End Class
