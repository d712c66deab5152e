Partial Class FRMCSGSCO
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando il Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart2()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode
        Me.lbNnc_datdisd.Size = New System.Drawing.Size(81, 13)
        Me.lbNnc_datdisd.TabIndex = 60
        Me.lbNnc_datdisd.Text = "Data disdetta *"
        Me.lbNnc_datdisd.Tooltip = ""
        Me.lbNnc_datdisd.UseMnemonic = False
        '
        'edNnc_dtmaxd
        '
        Me.edNnc_dtmaxd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_dtmaxd.EditValue = "01/01/1900"
        Me.edNnc_dtmaxd.Location = New System.Drawing.Point(163, 75)
        Me.edNnc_dtmaxd.Name = "edNnc_dtmaxd"
        Me.edNnc_dtmaxd.NTSDbField = ""
        Me.edNnc_dtmaxd.NTSForzaVisZoom = False
        Me.edNnc_dtmaxd.NTSOldValue = ""
        Me.edNnc_dtmaxd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_dtmaxd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_dtmaxd.Properties.AutoHeight = False
        Me.edNnc_dtmaxd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_dtmaxd.Properties.MaxLength = 65536
        Me.edNnc_dtmaxd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_dtmaxd.Size = New System.Drawing.Size(92, 20)
        Me.edNnc_dtmaxd.TabIndex = 52
        '
        'ckNnc_assbloc
        '
        Me.ckNnc_assbloc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_assbloc.Location = New System.Drawing.Point(2, 124)
        Me.ckNnc_assbloc.Name = "ckNnc_assbloc"
        Me.ckNnc_assbloc.NTSCheckValue = "S"
        Me.ckNnc_assbloc.NTSUnCheckValue = "N"
        Me.ckNnc_assbloc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_assbloc.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_assbloc.Properties.AutoHeight = False
        Me.ckNnc_assbloc.Properties.Caption = "Assistenza bloccata dal"
        Me.ckNnc_assbloc.Size = New System.Drawing.Size(155, 19)
        Me.ckNnc_assbloc.TabIndex = 89
        '
        'lbNnc_dtmaxd
        '
        Me.lbNnc_dtmaxd.AutoSize = True
        Me.lbNnc_dtmaxd.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_dtmaxd.Location = New System.Drawing.Point(2, 78)
        Me.lbNnc_dtmaxd.Name = "lbNnc_dtmaxd"
        Me.lbNnc_dtmaxd.NTSDbField = ""
        Me.lbNnc_dtmaxd.Size = New System.Drawing.Size(141, 13)
        Me.lbNnc_dtmaxd.TabIndex = 59
        Me.lbNnc_dtmaxd.Text = "Data massima per recesso *"
        Me.lbNnc_dtmaxd.Tooltip = ""
        Me.lbNnc_dtmaxd.UseMnemonic = False
        '
        'edNnc_datdisd
        '
        Me.edNnc_datdisd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_datdisd.EditValue = "01/01/1900"
        Me.edNnc_datdisd.Location = New System.Drawing.Point(163, 99)
        Me.edNnc_datdisd.Name = "edNnc_datdisd"
        Me.edNnc_datdisd.NTSDbField = ""
        Me.edNnc_datdisd.NTSForzaVisZoom = False
        Me.edNnc_datdisd.NTSOldValue = ""
        Me.edNnc_datdisd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_datdisd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_datdisd.Properties.AutoHeight = False
        Me.edNnc_datdisd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_datdisd.Properties.MaxLength = 65536
        Me.edNnc_datdisd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_datdisd.Size = New System.Drawing.Size(92, 20)
        Me.edNnc_datdisd.TabIndex = 53
        '
        'lbNnc_datascan
        '
        Me.lbNnc_datascan.AutoSize = True
        Me.lbNnc_datascan.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_datascan.Location = New System.Drawing.Point(2, 54)
        Me.lbNnc_datascan.Name = "lbNnc_datascan"
        Me.lbNnc_datascan.NTSDbField = ""
        Me.lbNnc_datascan.Size = New System.Drawing.Size(107, 13)
        Me.lbNnc_datascan.TabIndex = 58
        Me.lbNnc_datascan.Text = "Data scadenza finale"
        Me.lbNnc_datascan.Tooltip = ""
        Me.lbNnc_datascan.UseMnemonic = False
        '
        'edNnc_dtinibl
        '
        Me.edNnc_dtinibl.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_dtinibl.EditValue = "01/01/1900"
        Me.edNnc_dtinibl.Location = New System.Drawing.Point(163, 123)
        Me.edNnc_dtinibl.Name = "edNnc_dtinibl"
        Me.edNnc_dtinibl.NTSDbField = ""
        Me.edNnc_dtinibl.NTSForzaVisZoom = False
        Me.edNnc_dtinibl.NTSOldValue = ""
        Me.edNnc_dtinibl.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_dtinibl.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_dtinibl.Properties.AutoHeight = False
        Me.edNnc_dtinibl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_dtinibl.Properties.MaxLength = 65536
        Me.edNnc_dtinibl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_dtinibl.Size = New System.Drawing.Size(92, 20)
        Me.edNnc_dtinibl.TabIndex = 54
        '
        'lbNnc_datadec1
        '
        Me.lbNnc_datadec1.AutoSize = True
        Me.lbNnc_datadec1.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_datadec1.Location = New System.Drawing.Point(2, 30)
        Me.lbNnc_datadec1.Name = "lbNnc_datadec1"
        Me.lbNnc_datadec1.NTSDbField = ""
        Me.lbNnc_datadec1.Size = New System.Drawing.Size(155, 13)
        Me.lbNnc_datadec1.TabIndex = 57
        Me.lbNnc_datadec1.Text = "Data decorrenza primo periodo"
        Me.lbNnc_datadec1.Tooltip = ""
        Me.lbNnc_datadec1.UseMnemonic = False
        '
        'lbNnc_datastip
        '
        Me.lbNnc_datastip.AutoSize = True
        Me.lbNnc_datastip.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_datastip.Location = New System.Drawing.Point(2, 6)
        Me.lbNnc_datastip.Name = "lbNnc_datastip"
        Me.lbNnc_datastip.NTSDbField = ""
        Me.lbNnc_datastip.Size = New System.Drawing.Size(64, 13)
        Me.lbNnc_datastip.TabIndex = 56
        Me.lbNnc_datastip.Text = "Data stipula"
        Me.lbNnc_datastip.Tooltip = ""
        Me.lbNnc_datastip.UseMnemonic = False
        '
        'fmRinnovi
        '
        Me.fmRinnovi.AllowDrop = True
        Me.fmRinnovi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRinnovi.Appearance.Options.UseBackColor = True
        Me.fmRinnovi.Controls.Add(Me.grRinnovi)
        Me.fmRinnovi.Location = New System.Drawing.Point(473, 244)
        Me.fmRinnovi.Name = "fmRinnovi"
        Me.fmRinnovi.Size = New System.Drawing.Size(262, 183)
        Me.fmRinnovi.TabIndex = 66
        Me.fmRinnovi.Text = "Rinnovi"
        '
        'grRinnovi
        '
        Me.grRinnovi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRinnovi.EmbeddedNavigator.Name = ""
        GridLevelNode1.RelationName = "Level1"
        Me.grRinnovi.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.grRinnovi.Location = New System.Drawing.Point(2, 20)
        Me.grRinnovi.MainView = Me.grvRinnovi
        Me.grRinnovi.Name = "grRinnovi"
        Me.grRinnovi.Size = New System.Drawing.Size(258, 161)
        Me.grRinnovi.TabIndex = 62
        Me.grRinnovi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRinnovi})
        '
        'grvRinnovi
        '
        Me.grvRinnovi.ActiveFilterEnabled = False
        Me.grvRinnovi.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvRinnovi.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvRinnovi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_rinnid, Me.nnr_datadec, Me.nnr_datascad})
        Me.grvRinnovi.Enabled = True
        Me.grvRinnovi.GridControl = Me.grRinnovi
        Me.grvRinnovi.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRinnovi.MinRowHeight = 14
        Me.grvRinnovi.Name = "grvRinnovi"
        Me.grvRinnovi.NTSAllowDelete = True
        Me.grvRinnovi.NTSAllowInsert = True
        Me.grvRinnovi.NTSAllowUpdate = True
        Me.grvRinnovi.NTSMenuContext = Nothing
        Me.grvRinnovi.OptionsCustomization.AllowRowSizing = True
        Me.grvRinnovi.OptionsFilter.AllowFilterEditor = False
        Me.grvRinnovi.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRinnovi.OptionsNavigation.UseTabKey = False
        Me.grvRinnovi.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRinnovi.OptionsView.ColumnAutoWidth = False
        Me.grvRinnovi.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRinnovi.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRinnovi.OptionsView.ShowGroupPanel = False
        Me.grvRinnovi.RowHeight = 14
        '
        'xx_rinnid
        '
        Me.xx_rinnid.AppearanceCell.Options.UseBackColor = True
        Me.xx_rinnid.AppearanceCell.Options.UseTextOptions = True
        Me.xx_rinnid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_rinnid.Caption = "ID"
        Me.xx_rinnid.Enabled = False
        Me.xx_rinnid.FieldName = "xx_rinnid"
        Me.xx_rinnid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_rinnid.Name = "xx_rinnid"
        Me.xx_rinnid.NTSRepositoryComboBox = Nothing
        Me.xx_rinnid.NTSRepositoryItemCheck = Nothing
        Me.xx_rinnid.NTSRepositoryItemMemo = Nothing
        Me.xx_rinnid.NTSRepositoryItemText = Nothing
        Me.xx_rinnid.OptionsColumn.AllowEdit = False
        Me.xx_rinnid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_rinnid.OptionsColumn.ReadOnly = True
        Me.xx_rinnid.OptionsFilter.AllowFilter = False
        Me.xx_rinnid.Visible = True
        Me.xx_rinnid.VisibleIndex = 0
        '
        'nnr_datadec
        '
        Me.nnr_datadec.AppearanceCell.Options.UseBackColor = True
        Me.nnr_datadec.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_datadec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.nnr_datadec.Caption = "Dal"
        Me.nnr_datadec.Enabled = False
        Me.nnr_datadec.FieldName = "nnr_datadec"
        Me.nnr_datadec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_datadec.Name = "nnr_datadec"
        Me.nnr_datadec.NTSRepositoryComboBox = Nothing
        Me.nnr_datadec.NTSRepositoryItemCheck = Nothing
        Me.nnr_datadec.NTSRepositoryItemMemo = Nothing
        Me.nnr_datadec.NTSRepositoryItemText = Nothing
        Me.nnr_datadec.OptionsColumn.AllowEdit = False
        Me.nnr_datadec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_datadec.OptionsColumn.ReadOnly = True
        Me.nnr_datadec.OptionsFilter.AllowFilter = False
        Me.nnr_datadec.Visible = True
        Me.nnr_datadec.VisibleIndex = 1
        '
        'nnr_datascad
        '
        Me.nnr_datascad.AppearanceCell.Options.UseBackColor = True
        Me.nnr_datascad.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_datascad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.nnr_datascad.Caption = "Al"
        Me.nnr_datascad.Enabled = False
        Me.nnr_datascad.FieldName = "nnr_datascad"
        Me.nnr_datascad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_datascad.Name = "nnr_datascad"
        Me.nnr_datascad.NTSRepositoryComboBox = Nothing
        Me.nnr_datascad.NTSRepositoryItemCheck = Nothing
        Me.nnr_datascad.NTSRepositoryItemMemo = Nothing
        Me.nnr_datascad.NTSRepositoryItemText = Nothing
        Me.nnr_datascad.OptionsColumn.AllowEdit = False
        Me.nnr_datascad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_datascad.OptionsColumn.ReadOnly = True
        Me.nnr_datascad.OptionsFilter.AllowFilter = False
        Me.nnr_datascad.Visible = True
        Me.nnr_datascad.VisibleIndex = 2
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.edNnc_conto)
        Me.pnLeft.Controls.Add(Me.ckNnc_tipocon)
        Me.pnLeft.Controls.Add(Me.lbXx_desconto1)
        Me.pnLeft.Controls.Add(Me.lbXx_codnntc)
        Me.pnLeft.Controls.Add(Me.lbXx_coddest)
        Me.pnLeft.Controls.Add(Me.edNnc_opabit)
        Me.pnLeft.Controls.Add(Me.lbXx_opabit)
        Me.pnLeft.Controls.Add(Me.ckNnc_fatratei)
        Me.pnLeft.Controls.Add(Me.lbNnc_opabit)
        Me.pnLeft.Controls.Add(Me.lbNnc_duranni)
        Me.pnLeft.Controls.Add(Me.edNnc_duranni)
        Me.pnLeft.Controls.Add(Me.lbNnc_newcontr)
        Me.pnLeft.Controls.Add(Me.lbNnc_ncontrpr)
        Me.pnLeft.Controls.Add(Me.lbNnc_status)
        Me.pnLeft.Controls.Add(Me.lbNnc_durata)
        Me.pnLeft.Controls.Add(Me.lbNnc_tpdetcan)
        Me.pnLeft.Controls.Add(Me.lbNnc_codnntc)
        Me.pnLeft.Controls.Add(Me.edNnc_newcontr)
        Me.pnLeft.Controls.Add(Me.edNnc_ncontrpr)
        Me.pnLeft.Controls.Add(Me.cbNnc_status)
        Me.pnLeft.Controls.Add(Me.cbNnc_durata)
        Me.pnLeft.Controls.Add(Me.cbNnc_tpdetcan)
        Me.pnLeft.Controls.Add(Me.edNnc_codnntc)
        Me.pnLeft.Controls.Add(Me.edNnc_coddest)
        Me.pnLeft.Controls.Add(Me.lbNnc_conto)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Location = New System.Drawing.Point(0, 3)
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.NTSActiveTrasparency = True
        Me.pnLeft.Size = New System.Drawing.Size(469, 425)
        Me.pnLeft.TabIndex = 64
        Me.pnLeft.Text = "NtsPanel1"
        '
        'edNnc_conto
        '
        Me.edNnc_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_conto.EditValue = "0"
        Me.edNnc_conto.Location = New System.Drawing.Point(93, 9)
        Me.edNnc_conto.Name = "edNnc_conto"
        Me.edNnc_conto.NTSDbField = ""
        Me.edNnc_conto.NTSFormat = "0"
        Me.edNnc_conto.NTSForzaVisZoom = False
        Me.edNnc_conto.NTSOldValue = ""
        Me.edNnc_conto.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_conto.Properties.AutoHeight = False
        Me.edNnc_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_conto.Properties.MaxLength = 65536
        Me.edNnc_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_conto.Size = New System.Drawing.Size(82, 20)
        Me.edNnc_conto.TabIndex = 48
        '
        'ckNnc_tipocon
        '
        Me.ckNnc_tipocon.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_tipocon.Location = New System.Drawing.Point(7, 180)
        Me.ckNnc_tipocon.Name = "ckNnc_tipocon"
        Me.ckNnc_tipocon.NTSCheckValue = "S"
        Me.ckNnc_tipocon.NTSUnCheckValue = "N"
        Me.ckNnc_tipocon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_tipocon.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_tipocon.Properties.AutoHeight = False
        Me.ckNnc_tipocon.Properties.Caption = "Contratto integrativo"
        Me.ckNnc_tipocon.Size = New System.Drawing.Size(136, 19)
        Me.ckNnc_tipocon.TabIndex = 96
        '
        'lbXx_desconto1
        '
        Me.lbXx_desconto1.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_desconto1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_desconto1.Location = New System.Drawing.Point(217, 9)
        Me.lbXx_desconto1.Name = "lbXx_desconto1"
        Me.lbXx_desconto1.NTSDbField = ""
        Me.lbXx_desconto1.Size = New System.Drawing.Size(246, 35)
        Me.lbXx_desconto1.TabIndex = 95
        Me.lbXx_desconto1.Tooltip = ""
        Me.lbXx_desconto1.UseMnemonic = False
        '
        'lbXx_codnntc
        '
        Me.lbXx_codnntc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codnntc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codnntc.Location = New System.Drawing.Point(217, 77)
        Me.lbXx_codnntc.Name = "lbXx_codnntc"
        Me.lbXx_codnntc.NTSDbField = ""
        Me.lbXx_codnntc.Size = New System.Drawing.Size(247, 20)
        Me.lbXx_codnntc.TabIndex = 94
        Me.lbXx_codnntc.Tooltip = ""
        Me.lbXx_codnntc.UseMnemonic = False
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(217, 47)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(246, 20)
        Me.lbXx_coddest.TabIndex = 93
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'edNnc_opabit
        '
        Me.edNnc_opabit.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_opabit.EditValue = "0"
        Me.edNnc_opabit.Location = New System.Drawing.Point(112, 241)
        Me.edNnc_opabit.Name = "edNnc_opabit"
        Me.edNnc_opabit.NTSDbField = ""
        Me.edNnc_opabit.NTSFormat = "0"
        Me.edNnc_opabit.NTSForzaVisZoom = False
        Me.edNnc_opabit.NTSOldValue = ""
        Me.edNnc_opabit.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_opabit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_opabit.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_opabit.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_opabit.Properties.AutoHeight = False
        Me.edNnc_opabit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_opabit.Properties.MaxLength = 65536
        Me.edNnc_opabit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_opabit.Size = New System.Drawing.Size(84, 20)
        Me.edNnc_opabit.TabIndex = 65
        '
        'lbXx_opabit
        '
        Me.lbXx_opabit.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opabit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opabit.Location = New System.Drawing.Point(217, 241)
        Me.lbXx_opabit.Name = "lbXx_opabit"
        Me.lbXx_opabit.NTSDbField = ""
        Me.lbXx_opabit.Size = New System.Drawing.Size(247, 20)
        Me.lbXx_opabit.TabIndex = 86
        Me.lbXx_opabit.Tooltip = ""
        Me.lbXx_opabit.UseMnemonic = False
        '
        'ckNnc_fatratei
        '
        Me.ckNnc_fatratei.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_fatratei.Location = New System.Drawing.Point(7, 200)
        Me.ckNnc_fatratei.Name = "ckNnc_fatratei"
        Me.ckNnc_fatratei.NTSCheckValue = "S"
        Me.ckNnc_fatratei.NTSUnCheckValue = "N"
        Me.ckNnc_fatratei.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_fatratei.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_fatratei.Properties.AutoHeight = False
        Me.ckNnc_fatratei.Properties.Caption = "Fatturazione ratei nel primo periodo fino al 31/12"
        Me.ckNnc_fatratei.Size = New System.Drawing.Size(264, 19)
        Me.ckNnc_fatratei.TabIndex = 92
        '
        'lbNnc_opabit
        '
        Me.lbNnc_opabit.AutoSize = True
        Me.lbNnc_opabit.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_opabit.Location = New System.Drawing.Point(7, 244)
        Me.lbNnc_opabit.Name = "lbNnc_opabit"
        Me.lbNnc_opabit.NTSDbField = ""
        Me.lbNnc_opabit.Size = New System.Drawing.Size(84, 13)
        Me.lbNnc_opabit.TabIndex = 79
        Me.lbNnc_opabit.Text = "Tecnico abituale"
        Me.lbNnc_opabit.Tooltip = ""
        Me.lbNnc_opabit.UseMnemonic = False
        '
        'lbNnc_duranni
        '
        Me.lbNnc_duranni.AutoSize = True
        Me.lbNnc_duranni.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_duranni.Location = New System.Drawing.Point(288, 132)
        Me.lbNnc_duranni.Name = "lbNnc_duranni"
        Me.lbNnc_duranni.NTSDbField = ""
        Me.lbNnc_duranni.Size = New System.Drawing.Size(103, 13)
        Me.lbNnc_duranni.TabIndex = 88
        Me.lbNnc_duranni.Text = "Durata anni/periodo"
        Me.lbNnc_duranni.Tooltip = ""
        Me.lbNnc_duranni.UseMnemonic = False
        '
        'edNnc_duranni
        '
        Me.edNnc_duranni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_duranni.EditValue = "0"
        Me.edNnc_duranni.Location = New System.Drawing.Point(407, 129)
        Me.edNnc_duranni.Name = "edNnc_duranni"
        Me.edNnc_duranni.NTSDbField = ""
        Me.edNnc_duranni.NTSFormat = "0"
        Me.edNnc_duranni.NTSForzaVisZoom = False
        Me.edNnc_duranni.NTSOldValue = ""
        Me.edNnc_duranni.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_duranni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_duranni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_duranni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_duranni.Properties.AutoHeight = False
        Me.edNnc_duranni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_duranni.Properties.MaxLength = 65536
        Me.edNnc_duranni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_duranni.Size = New System.Drawing.Size(57, 20)
        Me.edNnc_duranni.TabIndex = 87
        '
        'lbNnc_newcontr
        '
        Me.lbNnc_newcontr.AutoSize = True
        Me.lbNnc_newcontr.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_newcontr.Location = New System.Drawing.Point(288, 156)
        Me.lbNnc_newcontr.Name = "lbNnc_newcontr"
        Me.lbNnc_newcontr.NTSDbField = ""
        Me.lbNnc_newcontr.Size = New System.Drawing.Size(86, 13)
        Me.lbNnc_newcontr.TabIndex = 72
        Me.lbNnc_newcontr.Text = "Nuovo contratto"
        Me.lbNnc_newcontr.Tooltip = ""
        Me.lbNnc_newcontr.UseMnemonic = False
        '
        'lbNnc_ncontrpr
        '
        Me.lbNnc_ncontrpr.AutoSize = True
        Me.lbNnc_ncontrpr.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_ncontrpr.Location = New System.Drawing.Point(288, 179)
        Me.lbNnc_ncontrpr.Name = "lbNnc_ncontrpr"
        Me.lbNnc_ncontrpr.NTSDbField = ""
        Me.lbNnc_ncontrpr.Size = New System.Drawing.Size(102, 13)
        Me.lbNnc_ncontrpr.TabIndex = 71
        Me.lbNnc_ncontrpr.Text = "Contratto principale"
        Me.lbNnc_ncontrpr.Tooltip = ""
        Me.lbNnc_ncontrpr.UseMnemonic = False
        '
        'lbNnc_status
        '
        Me.lbNnc_status.AutoSize = True
        Me.lbNnc_status.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_status.Location = New System.Drawing.Point(7, 156)
        Me.lbNnc_status.Name = "lbNnc_status"
        Me.lbNnc_status.NTSDbField = ""
        Me.lbNnc_status.Size = New System.Drawing.Size(38, 13)
        Me.lbNnc_status.TabIndex = 69
        Me.lbNnc_status.Text = "Status"
        Me.lbNnc_status.Tooltip = ""
        Me.lbNnc_status.UseMnemonic = False
        '
        'lbNnc_durata
        '
        Me.lbNnc_durata.AutoSize = True
        Me.lbNnc_durata.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_durata.Location = New System.Drawing.Point(7, 132)
        Me.lbNnc_durata.Name = "lbNnc_durata"
        Me.lbNnc_durata.NTSDbField = ""
        Me.lbNnc_durata.Size = New System.Drawing.Size(40, 13)
        Me.lbNnc_durata.TabIndex = 68
        Me.lbNnc_durata.Text = "Durata"
        Me.lbNnc_durata.Tooltip = ""
        Me.lbNnc_durata.UseMnemonic = False
        '
        'lbNnc_tpdetcan
        '
        Me.lbNnc_tpdetcan.AutoSize = True
        Me.lbNnc_tpdetcan.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_tpdetcan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNnc_tpdetcan.Location = New System.Drawing.Point(7, 104)
        Me.lbNnc_tpdetcan.Name = "lbNnc_tpdetcan"
        Me.lbNnc_tpdetcan.NTSDbField = ""
        Me.lbNnc_tpdetcan.Size = New System.Drawing.Size(174, 13)
        Me.lbNnc_tpdetcan.TabIndex = 67
        Me.lbNnc_tpdetcan.Text = "Tipo canone da proporre su rinnovi"
        Me.lbNnc_tpdetcan.Tooltip = ""
        Me.lbNnc_tpdetcan.UseMnemonic = False
        '
        'lbNnc_codnntc
        '
        Me.lbNnc_codnntc.AutoSize = True
        Me.lbNnc_codnntc.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_codnntc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNnc_codnntc.Location = New System.Drawing.Point(7, 80)
        Me.lbNnc_codnntc.Name = "lbNnc_codnntc"
        Me.lbNnc_codnntc.NTSDbField = ""
        Me.lbNnc_codnntc.Size = New System.Drawing.Size(88, 13)
        Me.lbNnc_codnntc.TabIndex = 66
        Me.lbNnc_codnntc.Text = "Tipo contratto"
        Me.lbNnc_codnntc.Tooltip = ""
        Me.lbNnc_codnntc.UseMnemonic = False
        '
        'edNnc_newcontr
        '
        Me.edNnc_newcontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_newcontr.EditValue = "0"
        Me.edNnc_newcontr.Location = New System.Drawing.Point(407, 153)
        Me.edNnc_newcontr.Name = "edNnc_newcontr"
        Me.edNnc_newcontr.NTSDbField = ""
        Me.edNnc_newcontr.NTSFormat = "0"
        Me.edNnc_newcontr.NTSForzaVisZoom = False
        Me.edNnc_newcontr.NTSOldValue = ""
        Me.edNnc_newcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_newcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_newcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_newcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_newcontr.Properties.AutoHeight = False
        Me.edNnc_newcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_newcontr.Properties.MaxLength = 65536
        Me.edNnc_newcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_newcontr.Size = New System.Drawing.Size(57, 20)
        Me.edNnc_newcontr.TabIndex = 58
        '
        'edNnc_ncontrpr
        '
        Me.edNnc_ncontrpr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_ncontrpr.EditValue = "0"
        Me.edNnc_ncontrpr.Location = New System.Drawing.Point(407, 176)
        Me.edNnc_ncontrpr.Name = "edNnc_ncontrpr"
        Me.edNnc_ncontrpr.NTSDbField = ""
        Me.edNnc_ncontrpr.NTSFormat = "0"
        Me.edNnc_ncontrpr.NTSForzaVisZoom = False
        Me.edNnc_ncontrpr.NTSOldValue = ""
        Me.edNnc_ncontrpr.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_ncontrpr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_ncontrpr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_ncontrpr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_ncontrpr.Properties.AutoHeight = False
        Me.edNnc_ncontrpr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_ncontrpr.Properties.MaxLength = 65536
        Me.edNnc_ncontrpr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_ncontrpr.Size = New System.Drawing.Size(57, 20)
        Me.edNnc_ncontrpr.TabIndex = 57
        '
        'cbNnc_status
        '
        Me.cbNnc_status.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNnc_status.DataSource = Nothing
        Me.cbNnc_status.DisplayMember = ""
        Me.cbNnc_status.Location = New System.Drawing.Point(112, 153)
        Me.cbNnc_status.Name = "cbNnc_status"
        Me.cbNnc_status.NTSDbField = ""
        Me.cbNnc_status.Properties.AutoHeight = False
        Me.cbNnc_status.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbNnc_status.Properties.DropDownRows = 30
        Me.cbNnc_status.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbNnc_status.SelectedValue = ""
        Me.cbNnc_status.Size = New System.Drawing.Size(102, 20)
        Me.cbNnc_status.TabIndex = 55
        Me.cbNnc_status.ValueMember = ""
        '
        'cbNnc_durata
        '
        Me.cbNnc_durata.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNnc_durata.DataSource = Nothing
        Me.cbNnc_durata.DisplayMember = ""
        Me.cbNnc_durata.Location = New System.Drawing.Point(112, 129)
        Me.cbNnc_durata.Name = "cbNnc_durata"
        Me.cbNnc_durata.NTSDbField = ""
        Me.cbNnc_durata.Properties.AutoHeight = False
        Me.cbNnc_durata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbNnc_durata.Properties.DropDownRows = 30
        Me.cbNnc_durata.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbNnc_durata.SelectedValue = ""
        Me.cbNnc_durata.Size = New System.Drawing.Size(102, 20)
        Me.cbNnc_durata.TabIndex = 54
        Me.cbNnc_durata.ValueMember = ""
        '
        'cbNnc_tpdetcan
        '
        Me.cbNnc_tpdetcan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNnc_tpdetcan.DataSource = Nothing
        Me.cbNnc_tpdetcan.DisplayMember = ""
        Me.cbNnc_tpdetcan.Location = New System.Drawing.Point(217, 101)
        Me.cbNnc_tpdetcan.Name = "cbNnc_tpdetcan"
        Me.cbNnc_tpdetcan.NTSDbField = ""
        Me.cbNnc_tpdetcan.Properties.AutoHeight = False
        Me.cbNnc_tpdetcan.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbNnc_tpdetcan.Properties.DropDownRows = 30
        Me.cbNnc_tpdetcan.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbNnc_tpdetcan.SelectedValue = ""
        Me.cbNnc_tpdetcan.Size = New System.Drawing.Size(248, 20)
        Me.cbNnc_tpdetcan.TabIndex = 53
        Me.cbNnc_tpdetcan.ValueMember = ""
        '
        'edNnc_codnntc
        '
        Me.edNnc_codnntc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_codnntc.EditValue = "0"
        Me.edNnc_codnntc.Location = New System.Drawing.Point(112, 77)
        Me.edNnc_codnntc.Name = "edNnc_codnntc"
        Me.edNnc_codnntc.NTSDbField = ""
        Me.edNnc_codnntc.NTSFormat = "0"
        Me.edNnc_codnntc.NTSForzaVisZoom = False
        Me.edNnc_codnntc.NTSOldValue = ""
        Me.edNnc_codnntc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_codnntc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_codnntc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_codnntc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_codnntc.Properties.AutoHeight = False
        Me.edNnc_codnntc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_codnntc.Properties.MaxLength = 65536
        Me.edNnc_codnntc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_codnntc.Size = New System.Drawing.Size(64, 20)
        Me.edNnc_codnntc.TabIndex = 52
        '
        'edNnc_coddest
        '
        Me.edNnc_coddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_coddest.EditValue = "0"
        Me.edNnc_coddest.Location = New System.Drawing.Point(177, 9)
        Me.edNnc_coddest.Name = "edNnc_coddest"
        Me.edNnc_coddest.NTSDbField = ""
        Me.edNnc_coddest.NTSFormat = "0"
        Me.edNnc_coddest.NTSForzaVisZoom = False
        Me.edNnc_coddest.NTSOldValue = ""
        Me.edNnc_coddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub

End Class
