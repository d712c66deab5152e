Partial Class FRMVEBOLL
  Inherits FRM__CHIL

  Private Sub InitializeComponentPart11()
    'xx_codcesp
    Me.xx_codcesp.AppearanceCell.Options.UseBackColor = True
    Me.xx_codcesp.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codcesp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_codcesp.Caption = "Descr. cespite"
    Me.xx_codcesp.Enabled = False
    Me.xx_codcesp.FieldName = "xx_codcesp"
    Me.xx_codcesp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codcesp.Name = "xx_codcesp"
    Me.xx_codcesp.OptionsColumn.AllowEdit = False
    Me.xx_codcesp.OptionsColumn.ReadOnly = True
    '
    'ec_codcamc
    '
    Me.ec_codcamc.AppearanceCell.Options.UseBackColor = True
    Me.ec_codcamc.AppearanceCell.Options.UseTextOptions = True
    Me.ec_codcamc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_codcamc.Caption = "Causale mov. cespite"
    Me.ec_codcamc.Enabled = True
    Me.ec_codcamc.FieldName = "ec_codcamc"
    Me.ec_codcamc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_codcamc.Name = "ec_codcamc"
    '
    'xx_codcamc
    '
    Me.xx_codcamc.AppearanceCell.Options.UseBackColor = True
    Me.xx_codcamc.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codcamc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_codcamc.Caption = "Descr. caus. mov. cespite"
    Me.xx_codcamc.Enabled = False
    Me.xx_codcamc.FieldName = "xx_codcamc"
    Me.xx_codcamc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codcamc.Name = "xx_codcamc"
    Me.xx_codcamc.OptionsColumn.AllowEdit = False
    Me.xx_codcamc.OptionsColumn.ReadOnly = True
    '
    'ec_inarqtadis
    '
    Me.ec_inarqtadis.AppearanceCell.Options.UseBackColor = True
    Me.ec_inarqtadis.AppearanceCell.Options.UseTextOptions = True
    Me.ec_inarqtadis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_inarqtadis.Caption = "N. arr. qta disimp."
    Me.ec_inarqtadis.Enabled = False
    Me.ec_inarqtadis.FieldName = "ec_inarqtadis"
    Me.ec_inarqtadis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_inarqtadis.Name = "ec_inarqtadis"
    Me.ec_inarqtadis.OptionsColumn.AllowEdit = False
    Me.ec_inarqtadis.OptionsColumn.ReadOnly = True
    '
    'ec_inarcoldis
    '
    Me.ec_inarcoldis.AppearanceCell.Options.UseBackColor = True
    Me.ec_inarcoldis.AppearanceCell.Options.UseTextOptions = True
    Me.ec_inarcoldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_inarcoldis.Caption = "N. arr. colli disimp."
    Me.ec_inarcoldis.Enabled = False
    Me.ec_inarcoldis.FieldName = "ec_inarcoldis"
    Me.ec_inarcoldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_inarcoldis.Name = "ec_inarcoldis"
    Me.ec_inarcoldis.OptionsColumn.AllowEdit = False
    Me.ec_inarcoldis.OptionsColumn.ReadOnly = True
    '
    'ec_inarvaldis
    '
    Me.ec_inarvaldis.AppearanceCell.Options.UseBackColor = True
    Me.ec_inarvaldis.AppearanceCell.Options.UseTextOptions = True
    Me.ec_inarvaldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_inarvaldis.Caption = "N. arr. val. disimp."
    Me.ec_inarvaldis.Enabled = False
    Me.ec_inarvaldis.FieldName = "ec_inarvaldis"
    Me.ec_inarvaldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_inarvaldis.Name = "ec_inarvaldis"
    Me.ec_inarvaldis.OptionsColumn.AllowEdit = False
    Me.ec_inarvaldis.OptionsColumn.ReadOnly = True
    '
    'ec_inarcoleva
    '
    Me.ec_inarcoleva.AppearanceCell.Options.UseBackColor = True
    Me.ec_inarcoleva.AppearanceCell.Options.UseTextOptions = True
    Me.ec_inarcoleva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_inarcoleva.Caption = "N. arr. colli evasi"
    Me.ec_inarcoleva.Enabled = False
    Me.ec_inarcoleva.FieldName = "ec_inarcoleva"
    Me.ec_inarcoleva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_inarcoleva.Name = "ec_inarcoleva"
    Me.ec_inarcoleva.OptionsColumn.AllowEdit = False
    Me.ec_inarcoleva.OptionsColumn.ReadOnly = True
    '
    'ec_inarquaeva
    '
    Me.ec_inarquaeva.AppearanceCell.Options.UseBackColor = True
    Me.ec_inarquaeva.AppearanceCell.Options.UseTextOptions = True
    Me.ec_inarquaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_inarquaeva.Caption = "N. arr. qta evasa"
    Me.ec_inarquaeva.Enabled = False
    Me.ec_inarquaeva.FieldName = "ec_inarquaeva"
    Me.ec_inarquaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_inarquaeva.Name = "ec_inarquaeva"
    Me.ec_inarquaeva.OptionsColumn.AllowEdit = False
    Me.ec_inarquaeva.OptionsColumn.ReadOnly = True
    '
    'ec_inarflevas
    '
    Me.ec_inarflevas.AppearanceCell.Options.UseBackColor = True
    Me.ec_inarflevas.AppearanceCell.Options.UseTextOptions = True
    Me.ec_inarflevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_inarflevas.Caption = "N. arr. evasa"
    Me.ec_inarflevas.Enabled = True
    Me.ec_inarflevas.FieldName = "ec_inarflevas"
    Me.ec_inarflevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_inarflevas.Name = "ec_inarflevas"
    '
    'ec_elabmes
    '
    Me.ec_elabmes.AppearanceCell.Options.UseBackColor = True
    Me.ec_elabmes.AppearanceCell.Options.UseTextOptions = True
    Me.ec_elabmes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_elabmes.Caption = "Data Elab. MF"
    Me.ec_elabmes.Enabled = False
    Me.ec_elabmes.FieldName = "ec_elabmes"
    Me.ec_elabmes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_elabmes.Name = "ec_elabmes"
    Me.ec_elabmes.OptionsColumn.AllowEdit = False
    Me.ec_elabmes.OptionsColumn.ReadOnly = True
    Me.ec_elabmes.Visible = True
    Me.ec_elabmes.VisibleIndex = 62
    '
    'ec_errormes
    '
    Me.ec_errormes.AppearanceCell.Options.UseBackColor = True
    Me.ec_errormes.AppearanceCell.Options.UseTextOptions = True
    Me.ec_errormes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_errormes.Caption = "Err. Comunicazione MF"
    Me.ec_errormes.Enabled = False
    Me.ec_errormes.FieldName = "ec_errormes"
    Me.ec_errormes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_errormes.Name = "ec_errormes"
    Me.ec_errormes.OptionsColumn.AllowEdit = False
    Me.ec_errormes.OptionsColumn.ReadOnly = True
    Me.ec_errormes.Visible = True
    Me.ec_errormes.VisibleIndex = 63
    '
    'xxo_conaicodimb
    '
    Me.xxo_conaicodimb.AppearanceCell.Options.UseBackColor = True
    Me.xxo_conaicodimb.AppearanceCell.Options.UseTextOptions = True
    Me.xxo_conaicodimb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xxo_conaicodimb.Caption = "Cod. imballaggio CONAI"
    Me.xxo_conaicodimb.Enabled = False
    Me.xxo_conaicodimb.FieldName = "xxo_conaicodimb"
    Me.xxo_conaicodimb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xxo_conaicodimb.Name = "xxo_conaicodimb"
    Me.xxo_conaicodimb.OptionsColumn.AllowEdit = False
    Me.xxo_conaicodimb.OptionsColumn.ReadOnly = True
    Me.xxo_conaicodimb.Visible = True
    Me.xxo_conaicodimb.VisibleIndex = 64
    '
    'ec_codutcn
    '
    Me.ec_codutcn.AppearanceCell.Options.UseBackColor = True
    Me.ec_codutcn.AppearanceCell.Options.UseTextOptions = True
    Me.ec_codutcn.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_codutcn.Caption = "Tipo utilizzo CONAI"
    Me.ec_codutcn.Enabled = True
    Me.ec_codutcn.FieldName = "ec_codutcn"
    Me.ec_codutcn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_codutcn.Name = "ec_codutcn"
    Me.ec_codutcn.Visible = True
    Me.ec_codutcn.VisibleIndex = 65
    '
    'xxo_codutcn
    '
    Me.xxo_codutcn.AppearanceCell.Options.UseBackColor = True
    Me.xxo_codutcn.AppearanceCell.Options.UseTextOptions = True
    Me.xxo_codutcn.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xxo_codutcn.Caption = "Descr. tipo utilizzo CONAI"
    Me.xxo_codutcn.Enabled = False
    Me.xxo_codutcn.FieldName = "xxo_codutcn"
    Me.xxo_codutcn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xxo_codutcn.Name = "xxo_codutcn"
    Me.xxo_codutcn.OptionsColumn.AllowEdit = False
    Me.xxo_codutcn.OptionsColumn.ReadOnly = True
    Me.xxo_codutcn.Visible = True
    Me.xxo_codutcn.VisibleIndex = 66
    '
    'ec_ydeacd
    '
    Me.ec_ydeacd.AppearanceCell.Options.UseBackColor = True
    Me.ec_ydeacd.AppearanceCell.Options.UseTextOptions = True
    Me.ec_ydeacd.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_ydeacd.Caption = "N° documento Ydea"
    Me.ec_ydeacd.Enabled = False
    Me.ec_ydeacd.FieldName = "ec_ydeacd"
    Me.ec_ydeacd.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_ydeacd.Name = "ec_ydeacd"
    Me.ec_ydeacd.OptionsColumn.AllowEdit = False
    Me.ec_ydeacd.OptionsColumn.ReadOnly = True
    Me.ec_ydeacd.Visible = True
    Me.ec_ydeacd.VisibleIndex = 67
    '
    'fmBarcodeIn
    '
    Me.fmBarcodeIn.AllowDrop = True
    Me.fmBarcodeIn.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmBarcodeIn.Appearance.Options.UseBackColor = True
    Me.fmBarcodeIn.Controls.Add(Me.lbBarcodeIn)
    Me.fmBarcodeIn.Controls.Add(Me.edBarcodeIn)
    Me.fmBarcodeIn.Dock = System.Windows.Forms.DockStyle.Top
    Me.fmBarcodeIn.Location = New System.Drawing.Point(0, 5)
    Me.fmBarcodeIn.Name = "fmBarcodeIn"
    Me.fmBarcodeIn.ShowCaption = False
    Me.fmBarcodeIn.Size = New System.Drawing.Size(405, 28)
    Me.fmBarcodeIn.Visible = False
    '
    'lbBarcodeIn
    '
    Me.lbBarcodeIn.BackColor = System.Drawing.Color.Transparent
    Me.lbBarcodeIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.lbBarcodeIn.Location = New System.Drawing.Point(4, 4)
    Me.lbBarcodeIn.Name = "lbBarcodeIn"
    Me.lbBarcodeIn.NTSBordeStyle = NTSLabel.NTSBorderStyle.Formfields
    Me.lbBarcodeIn.Size = New System.Drawing.Size(72, 20)
    Me.lbBarcodeIn.Text = "BARCODE"
    Me.lbBarcodeIn.UseMnemonic = False
    '
    'edBarcodeIn
    '
    Me.edBarcodeIn.EditValue = " "
    Me.edBarcodeIn.Location = New System.Drawing.Point(80, 4)
    Me.edBarcodeIn.Name = "edBarcodeIn"
    Me.edBarcodeIn.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edBarcodeIn.Properties.Appearance.Options.UseBackColor = True
    Me.edBarcodeIn.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edBarcodeIn.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edBarcodeIn.Properties.AutoHeight = False
    Me.edBarcodeIn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edBarcodeIn.Properties.MaxLength = 65536
    Me.edBarcodeIn.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edBarcodeIn.Size = New System.Drawing.Size(318, 20)
    '
    'fmGrigliaTop
    '
    Me.fmGrigliaTop.AllowDrop = True
    Me.fmGrigliaTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.fmGrigliaTop.Location = New System.Drawing.Point(0, 0)
    Me.fmGrigliaTop.Name = "fmGrigliaTop"
    Me.fmGrigliaTop.ShowCaption = False
    Me.fmGrigliaTop.Size = New System.Drawing.Size(405, 5)
    '
    'pnTCO
    '
    Me.pnTCO.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTCO.Appearance.Options.UseBackColor = True
    Me.pnTCO.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTCO.Controls.Add(Me.grTco)
    Me.pnTCO.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnTCO.Location = New System.Drawing.Point(0, 239)
    Me.pnTCO.Name = "pnTCO"
    Me.pnTCO.Size = New System.Drawing.Size(405, 125)
    '
    'grTco
    '
    Me.grTco.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grTco.Location = New System.Drawing.Point(0, 0)
    Me.grTco.MainView = Me.grvTco
    Me.grTco.Name = "grTco"
    Me.grTco.NTSNoRidimensionamentoUltimaColonna = False
    Me.grTco.Size = New System.Drawing.Size(405, 125)
    Me.grTco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTco})
    '
    'grvTco
    '
    Me.grvTco.ActiveFilterEnabled = False
    Me.grvTco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_quant01, Me.ec_quant02, Me.ec_quant03, Me.ec_quant04, Me.ec_quant05, Me.ec_quant06, Me.ec_quant07, Me.ec_quant08, Me.ec_quant09, Me.ec_quant10, Me.ec_quant11, Me.ec_quant12, Me.ec_quant13, Me.ec_quant14, Me.ec_quant15, Me.ec_quant16, Me.ec_quant17, Me.ec_quant18, Me.ec_quant19, Me.ec_quant20, Me.ec_quant21, Me.ec_quant22, Me.ec_quant23, Me.ec_quant24})
    Me.grvTco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
    Me.grvTco.Enabled = True
    Me.grvTco.GridControl = Me.grTco
    Me.grvTco.Name = "grvTco"
    Me.grvTco.OptionsCustomization.AllowRowSizing = True
    Me.grvTco.OptionsFilter.AllowFilterEditor = False
    Me.grvTco.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvTco.OptionsNavigation.UseTabKey = False
    Me.grvTco.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvTco.OptionsView.ColumnAutoWidth = False
    Me.grvTco.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvTco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvTco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvTco.OptionsView.ShowGroupPanel = False
    '
    'ec_quant01
    '
    Me.ec_quant01.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant01.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant01.Caption = "QTA1"
    Me.ec_quant01.Enabled = True
    Me.ec_quant01.FieldName = "ec_quant01"
    Me.ec_quant01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant01.Name = "ec_quant01"
    Me.ec_quant01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant01.OptionsFilter.AllowFilter = False
    Me.ec_quant01.Visible = True
    Me.ec_quant01.VisibleIndex = 0
    '
    'ec_quant02
    '
    Me.ec_quant02.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant02.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant02.Caption = "QTA2"
    Me.ec_quant02.Enabled = True
    Me.ec_quant02.FieldName = "ec_quant02"
    Me.ec_quant02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant02.Name = "ec_quant02"
    Me.ec_quant02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant02.OptionsFilter.AllowFilter = False
    Me.ec_quant02.Visible = True
    Me.ec_quant02.VisibleIndex = 1
    '
    'ec_quant03
    '
    Me.ec_quant03.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant03.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant03.Caption = "QTA3"
    Me.ec_quant03.Enabled = True
    Me.ec_quant03.FieldName = "ec_quant03"
    Me.ec_quant03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant03.Name = "ec_quant03"
    Me.ec_quant03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant03.OptionsFilter.AllowFilter = False
    Me.ec_quant03.Visible = True
    Me.ec_quant03.VisibleIndex = 2
    '
    'ec_quant04
    '
    Me.ec_quant04.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant04.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant04.Caption = "QTA4"
    Me.ec_quant04.Enabled = True
    Me.ec_quant04.FieldName = "ec_quant04"
    Me.ec_quant04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant04.Name = "ec_quant04"
    Me.ec_quant04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant04.OptionsFilter.AllowFilter = False
    Me.ec_quant04.Visible = True
    Me.ec_quant04.VisibleIndex = 3
    '
    'ec_quant05
    '
    Me.ec_quant05.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant05.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant05.Caption = "QTA5"
    Me.ec_quant05.Enabled = True
    Me.ec_quant05.FieldName = "ec_quant05"
    Me.ec_quant05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant05.Name = "ec_quant05"
    Me.ec_quant05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant05.OptionsFilter.AllowFilter = False
    Me.ec_quant05.Visible = True
    Me.ec_quant05.VisibleIndex = 4
    '
    'ec_quant06
    '
    Me.ec_quant06.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant06.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant06.Caption = "QTA6"
    Me.ec_quant06.Enabled = True
    Me.ec_quant06.FieldName = "ec_quant06"
    Me.ec_quant06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant06.Name = "ec_quant06"
    Me.ec_quant06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant06.OptionsFilter.AllowFilter = False
    Me.ec_quant06.Visible = True
    Me.ec_quant06.VisibleIndex = 5
    '
    'ec_quant07
    '
    Me.ec_quant07.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant07.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant07.Caption = "QTA7"
    Me.ec_quant07.Enabled = True
    Me.ec_quant07.FieldName = "ec_quant07"
    Me.ec_quant07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant07.Name = "ec_quant07"
    Me.ec_quant07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant07.OptionsFilter.AllowFilter = False
    Me.ec_quant07.Visible = True
    Me.ec_quant07.VisibleIndex = 6
    '
    'ec_quant08
    '
    Me.ec_quant08.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant08.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant08.Caption = "QTA8"
    Me.ec_quant08.Enabled = True
    Me.ec_quant08.FieldName = "ec_quant08"
    Me.ec_quant08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant08.Name = "ec_quant08"
    Me.ec_quant08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant08.OptionsFilter.AllowFilter = False
    Me.ec_quant08.Visible = True
    Me.ec_quant08.VisibleIndex = 7
    '
    'ec_quant09
    '
    Me.ec_quant09.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant09.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant09.Caption = "QTA9"
    Me.ec_quant09.Enabled = True
    Me.ec_quant09.FieldName = "ec_quant09"
    Me.ec_quant09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant09.Name = "ec_quant09"
    Me.ec_quant09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant09.OptionsFilter.AllowFilter = False
    Me.ec_quant09.Visible = True
    Me.ec_quant09.VisibleIndex = 8
    '
    'ec_quant10
    '
    Me.ec_quant10.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant10.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant10.Caption = "QTA10"
    Me.ec_quant10.Enabled = True
    Me.ec_quant10.FieldName = "ec_quant10"
    Me.ec_quant10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant10.Name = "ec_quant10"
    Me.ec_quant10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant10.OptionsFilter.AllowFilter = False
    Me.ec_quant10.Visible = True
    Me.ec_quant10.VisibleIndex = 9
    '
    'ec_quant11
    '
    Me.ec_quant11.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant11.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant11.Caption = "QTA11"
    Me.ec_quant11.Enabled = True
    Me.ec_quant11.FieldName = "ec_quant11"
    Me.ec_quant11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant11.Name = "ec_quant11"
    Me.ec_quant11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant11.OptionsFilter.AllowFilter = False
    Me.ec_quant11.Visible = True
    Me.ec_quant11.VisibleIndex = 10
    '
    'ec_quant12
    '
    Me.ec_quant12.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant12.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant12.Caption = "QTA12"
    Me.ec_quant12.Enabled = True
    Me.ec_quant12.FieldName = "ec_quant12"
    Me.ec_quant12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant12.Name = "ec_quant12"
    Me.ec_quant12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant12.OptionsFilter.AllowFilter = False
    Me.ec_quant12.Visible = True
    Me.ec_quant12.VisibleIndex = 11
    '
    'ec_quant13
    '
    Me.ec_quant13.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant13.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant13.Caption = "QTA13"
    Me.ec_quant13.Enabled = True
    Me.ec_quant13.FieldName = "ec_quant13"
    Me.ec_quant13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant13.Name = "ec_quant13"
    Me.ec_quant13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant13.OptionsFilter.AllowFilter = False
    Me.ec_quant13.Visible = True
    Me.ec_quant13.VisibleIndex = 12
    '
    'ec_quant14
    '
    Me.ec_quant14.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant14.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant14.Caption = "QTA14"
    Me.ec_quant14.Enabled = True
    Me.ec_quant14.FieldName = "ec_quant14"
    Me.ec_quant14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant14.Name = "ec_quant14"
    Me.ec_quant14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant14.OptionsFilter.AllowFilter = False
    Me.ec_quant14.Visible = True
    Me.ec_quant14.VisibleIndex = 13
    '
    'ec_quant15
    '
    Me.ec_quant15.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant15.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant15.Caption = "QTA15"
    Me.ec_quant15.Enabled = True
    Me.ec_quant15.FieldName = "ec_quant15"
    Me.ec_quant15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant15.Name = "ec_quant15"
    Me.ec_quant15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant15.OptionsFilter.AllowFilter = False
    Me.ec_quant15.Visible = True
    Me.ec_quant15.VisibleIndex = 14
    '
    'ec_quant16
    '
    Me.ec_quant16.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant16.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant16.Caption = "QTA16"
    Me.ec_quant16.Enabled = True
    Me.ec_quant16.FieldName = "ec_quant16"
    Me.ec_quant16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant16.Name = "ec_quant16"
    Me.ec_quant16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant16.OptionsFilter.AllowFilter = False
    Me.ec_quant16.Visible = True
    Me.ec_quant16.VisibleIndex = 15
    '
    'ec_quant17
    '
    Me.ec_quant17.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant17.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant17.Caption = "QTA17"
    Me.ec_quant17.Enabled = True
    Me.ec_quant17.FieldName = "ec_quant17"
    Me.ec_quant17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant17.Name = "ec_quant17"
    Me.ec_quant17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant17.OptionsFilter.AllowFilter = False
    Me.ec_quant17.Visible = True
    Me.ec_quant17.VisibleIndex = 16
    '
    'ec_quant18
    '
    Me.ec_quant18.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant18.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant18.Caption = "QTA18"
    Me.ec_quant18.Enabled = True
    Me.ec_quant18.FieldName = "ec_quant18"
    Me.ec_quant18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant18.Name = "ec_quant18"
    Me.ec_quant18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant18.OptionsFilter.AllowFilter = False
    Me.ec_quant18.Visible = True
    Me.ec_quant18.VisibleIndex = 17
    '
    'ec_quant19
    '
    Me.ec_quant19.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant19.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant19.Caption = "QTA19"
    Me.ec_quant19.Enabled = True
    Me.ec_quant19.FieldName = "ec_quant19"
    Me.ec_quant19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant19.Name = "ec_quant19"
    Me.ec_quant19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant19.OptionsFilter.AllowFilter = False
    Me.ec_quant19.Visible = True
    Me.ec_quant19.VisibleIndex = 18
    '
    'ec_quant20
    '
    Me.ec_quant20.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant20.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant20.Caption = "QTA20"
    Me.ec_quant20.Enabled = True
    Me.ec_quant20.FieldName = "ec_quant20"
    Me.ec_quant20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant20.Name = "ec_quant20"
    Me.ec_quant20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant20.OptionsFilter.AllowFilter = False
    Me.ec_quant20.Visible = True
    Me.ec_quant20.VisibleIndex = 19
    '
    'ec_quant21
    '
    Me.ec_quant21.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant21.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant21.Caption = "QTA21"
    Me.ec_quant21.Enabled = True
    Me.ec_quant21.FieldName = "ec_quant21"
    Me.ec_quant21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant21.Name = "ec_quant21"
    Me.ec_quant21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant21.OptionsFilter.AllowFilter = False
    Me.ec_quant21.Visible = True
    Me.ec_quant21.VisibleIndex = 20
    '
    'ec_quant22
    '
    Me.ec_quant22.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant22.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant22.Caption = "QTA22"
    Me.ec_quant22.Enabled = True
    Me.ec_quant22.FieldName = "ec_quant22"
    Me.ec_quant22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant22.Name = "ec_quant22"
    Me.ec_quant22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant22.OptionsFilter.AllowFilter = False
    Me.ec_quant22.Visible = True
    Me.ec_quant22.VisibleIndex = 21
    '
    'ec_quant23
    '
    Me.ec_quant23.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant23.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant23.Caption = "QTA23"
    Me.ec_quant23.Enabled = True
    Me.ec_quant23.FieldName = "ec_quant23"
    Me.ec_quant23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant23.Name = "ec_quant23"
    Me.ec_quant23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant23.OptionsFilter.AllowFilter = False
    Me.ec_quant23.Visible = True
    Me.ec_quant23.VisibleIndex = 22
    '
    'ec_quant24
    '
    Me.ec_quant24.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant24.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ec_quant24.Caption = "QTA24"
    Me.ec_quant24.Enabled = True
    Me.ec_quant24.FieldName = "ec_quant24"
    Me.ec_quant24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant24.Name = "ec_quant24"
    Me.ec_quant24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant24.OptionsFilter.AllowFilter = False
    Me.ec_quant24.Visible = True
    Me.ec_quant24.VisibleIndex = 23
    '
    'pnCorpoRight
    '
    Me.pnCorpoRight.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnCorpoRight.Appearance.Options.UseBackColor = True
    Me.pnCorpoRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnCorpoRight.Controls.Add(Me.fmCorpoInfoArti)
    Me.pnCorpoRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnCorpoRight.Location = New System.Drawing.Point(405, 0)
    Me.pnCorpoRight.Name = "pnCorpoRight"
    Me.pnCorpoRight.Size = New System.Drawing.Size(193, 364)
    '
    'fmCorpoInfoArti
    '
    Me.fmCorpoInfoArti.AllowDrop = True
    Me.fmCorpoInfoArti.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmCorpoInfoArti.Appearance.Options.UseBackColor = True
    Me.fmCorpoInfoArti.Controls.Add(Me.lbNomecol2)
    Me.fmCorpoInfoArti.Controls.Add(Me.edFormulacol2)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbNomecol1)
    Me.fmCorpoInfoArti.Controls.Add(Me.edFormulacol1)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbInarr)
    Me.fmCorpoInfoArti.Controls.Add(Me.edInarr)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbEsistenza)
    Me.fmCorpoInfoArti.Controls.Add(Me.edEsistenza)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbPreList)
    Me.fmCorpoInfoArti.Controls.Add(Me.NtsLabel7)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbDispon)
    Me.fmCorpoInfoArti.Controls.Add(Me.NtsLabel5)
    Me.fmCorpoInfoArti.Controls.Add(Me.edDispon)
    Me.fmCorpoInfoArti.Controls.Add(Me.NtsLabel4)
    Me.fmCorpoInfoArti.Controls.Add(Me.edDispNetta)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbOrdinImpegn)
    Me.fmCorpoInfoArti.Controls.Add(Me.edPreList)
    Me.fmCorpoInfoArti.Controls.Add(Me.edOrdinato)
    Me.fmCorpoInfoArti.Controls.Add(Me.edUltCost)
    Me.fmCorpoInfoArti.Controls.Add(Me.edImpegnato)
    Me.fmCorpoInfoArti.Controls.Add(Me.edSconto)
    Me.fmCorpoInfoArti.Controls.Add(Me.lbSconto)
    Me.fmCorpoInfoArti.Dock = System.Windows.Forms.DockStyle.Top
    Me.fmCorpoInfoArti.Location = New System.Drawing.Point(0, 0)
    Me.fmCorpoInfoArti.Name = "fmCorpoInfoArti"
    Me.fmCorpoInfoArti.Size = New System.Drawing.Size(193, 288)
    Me.fmCorpoInfoArti.Text = "INFO ARTICOLO"
    '
    'lbNomecol2
    '
    Me.lbNomecol2.BackColor = System.Drawing.Color.Transparent
    Me.lbNomecol2.Location = New System.Drawing.Point(4, 264)
    Me.lbNomecol2.Name = "lbNomecol2"
    Me.lbNomecol2.NTSBordeStyle = NTSLabel.NTSBorderStyle.Formfields
    Me.lbNomecol2.Size = New System.Drawing.Size(72, 20)
    Me.lbNomecol2.Text = "C.calc.1"
    Me.lbNomecol2.UseMnemonic = False
    '
    'edFormulacol2
    '
    Me.edFormulacol2.EditValue = "0"
    Me.edFormulacol2.Enabled = False
    Me.edFormulacol2.Location = New System.Drawing.Point(80, 264)

  End Sub

End Class
