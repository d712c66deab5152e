Partial Class FRMRMMOVI
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMMOVI))
        '
        'xx_barcode
        '
        Me.xx_barcode.Name = "xx_barcode"
        Me.xx_barcode.NTSRepositoryComboBox = Nothing
        Me.xx_barcode.NTSRepositoryItemCheck = Nothing
        Me.xx_barcode.NTSRepositoryItemMemo = Nothing
        Me.xx_barcode.NTSRepositoryItemText = Nothing
        Me.xx_barcode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_barcode.OptionsFilter.AllowFilter = False
        Me.xx_barcode.Visible = True
        Me.xx_barcode.VisibleIndex = 4
        Me.xx_barcode.Width = 60
        '
        'xx_lotto
        '
        Me.xx_lotto.AppearanceCell.Options.UseBackColor = True
        Me.xx_lotto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_lotto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_lotto.Caption = "Lotto"
        Me.xx_lotto.Enabled = True
        Me.xx_lotto.FieldName = "xx_lotto"
        Me.xx_lotto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_lotto.Name = "xx_lotto"
        Me.xx_lotto.NTSRepositoryComboBox = Nothing
        Me.xx_lotto.NTSRepositoryItemCheck = Nothing
        Me.xx_lotto.NTSRepositoryItemMemo = Nothing
        Me.xx_lotto.NTSRepositoryItemText = Nothing
        Me.xx_lotto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_lotto.OptionsFilter.AllowFilter = False
        Me.xx_lotto.Visible = True
        Me.xx_lotto.VisibleIndex = 2
        Me.xx_lotto.Width = 60
        '
        'xx_comm
        '
        Me.xx_comm.AppearanceCell.Options.UseBackColor = True
        Me.xx_comm.AppearanceCell.Options.UseTextOptions = True
        Me.xx_comm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_comm.Caption = "Comm."
        Me.xx_comm.Enabled = True
        Me.xx_comm.FieldName = "xx_comm"
        Me.xx_comm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_comm.Name = "xx_comm"
        Me.xx_comm.NTSRepositoryComboBox = Nothing
        Me.xx_comm.NTSRepositoryItemCheck = Nothing
        Me.xx_comm.NTSRepositoryItemMemo = Nothing
        Me.xx_comm.NTSRepositoryItemText = Nothing
        Me.xx_comm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_comm.OptionsFilter.AllowFilter = False
        Me.xx_comm.Visible = True
        Me.xx_comm.VisibleIndex = 3
        Me.xx_comm.Width = 60
        '
        'xx_quant
        '
        Me.xx_quant.AppearanceCell.Options.UseBackColor = True
        Me.xx_quant.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quant.Caption = "Qtà"
        Me.xx_quant.Enabled = True
        Me.xx_quant.FieldName = "xx_quant"
        Me.xx_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quant.Name = "xx_quant"
        Me.xx_quant.NTSRepositoryComboBox = Nothing
        Me.xx_quant.NTSRepositoryItemCheck = Nothing
        Me.xx_quant.NTSRepositoryItemMemo = Nothing
        Me.xx_quant.NTSRepositoryItemText = Nothing
        Me.xx_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quant.OptionsFilter.AllowFilter = False
        Me.xx_quant.Visible = True
        Me.xx_quant.VisibleIndex = 5
        Me.xx_quant.Width = 60
        '
        'cmdGiuInfo
        '
        Me.cmdGiuInfo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdGiuInfo.Image = CType(resources.GetObject("cmdGiuInfo.Image"), System.Drawing.Image)
        Me.cmdGiuInfo.ImageText = ""
        Me.cmdGiuInfo.Location = New System.Drawing.Point(107, 227)
        Me.cmdGiuInfo.Name = "cmdGiuInfo"
        Me.cmdGiuInfo.Size = New System.Drawing.Size(40, 40)
        Me.cmdGiuInfo.TabIndex = 9
        '
        'cmdAnnullaInfo
        '
        Me.cmdAnnullaInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnullaInfo.Appearance.Options.UseTextOptions = True
        Me.cmdAnnullaInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdAnnullaInfo.Image = CType(resources.GetObject("cmdAnnullaInfo.Image"), System.Drawing.Image)
        Me.cmdAnnullaInfo.ImageText = ""
        Me.cmdAnnullaInfo.Location = New System.Drawing.Point(3, 227)
        Me.cmdAnnullaInfo.Name = "cmdAnnullaInfo"
        Me.cmdAnnullaInfo.Size = New System.Drawing.Size(58, 40)
        Me.cmdAnnullaInfo.TabIndex = 4
        '
        'pnStrum
        '
        Me.pnStrum.AllowDrop = True
        Me.pnStrum.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnStrum.Appearance.Options.UseBackColor = True
        Me.pnStrum.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnStrum.Controls.Add(Me.cmdCancRiga)
        Me.pnStrum.Controls.Add(Me.cmdIndstrum)
        Me.pnStrum.Controls.Add(Me.cmdSpezza)
        Me.pnStrum.Controls.Add(Me.cmdCancTutto)
        Me.pnStrum.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnStrum.Location = New System.Drawing.Point(246, 679)
        Me.pnStrum.Name = "pnStrum"
        Me.pnStrum.NTSActiveTrasparency = True
        Me.pnStrum.Size = New System.Drawing.Size(240, 47)
        Me.pnStrum.TabIndex = 28
        Me.pnStrum.Text = "Informazioni"
        Me.pnStrum.Visible = False
        '
        'cmdCancRiga
        '
        Me.cmdCancRiga.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancRiga.Appearance.Options.UseTextOptions = True
        Me.cmdCancRiga.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdCancRiga.ImageText = ""
        Me.cmdCancRiga.Location = New System.Drawing.Point(125, 4)
        Me.cmdCancRiga.Name = "cmdCancRiga"
        Me.cmdCancRiga.Size = New System.Drawing.Size(55, 40)
        Me.cmdCancRiga.TabIndex = 13
        Me.cmdCancRiga.Text = "Cancella Riga"
        '
        'cmdIndstrum
        '
        Me.cmdIndstrum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdIndstrum.Appearance.Options.UseTextOptions = True
        Me.cmdIndstrum.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdIndstrum.Image = CType(resources.GetObject("cmdIndstrum.Image"), System.Drawing.Image)
        Me.cmdIndstrum.ImageText = ""
        Me.cmdIndstrum.Location = New System.Drawing.Point(3, 4)
        Me.cmdIndstrum.Name = "cmdIndstrum"
        Me.cmdIndstrum.Size = New System.Drawing.Size(60, 40)
        Me.cmdIndstrum.TabIndex = 10
        '
        'cmdSpezza
        '
        Me.cmdSpezza.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSpezza.Appearance.Options.UseTextOptions = True
        Me.cmdSpezza.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdSpezza.ImageText = ""
        Me.cmdSpezza.Location = New System.Drawing.Point(68, 4)
        Me.cmdSpezza.Name = "cmdSpezza"
        Me.cmdSpezza.Size = New System.Drawing.Size(55, 40)
        Me.cmdSpezza.TabIndex = 12
        Me.cmdSpezza.Text = "Spezza Riga"
        '
        'cmdCancTutto
        '
        Me.cmdCancTutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancTutto.Appearance.Options.UseTextOptions = True
        Me.cmdCancTutto.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdCancTutto.ImageText = ""
        Me.cmdCancTutto.Location = New System.Drawing.Point(182, 4)
        Me.cmdCancTutto.Name = "cmdCancTutto"
        Me.cmdCancTutto.Size = New System.Drawing.Size(55, 40)
        Me.cmdCancTutto.TabIndex = 11
        Me.cmdCancTutto.Text = "Cancella Tutto"
        '
        'ckPrelColl
        '
        Me.ckPrelColl.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckPrelColl.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrelColl.Location = New System.Drawing.Point(3, 2)
        Me.ckPrelColl.Name = "ckPrelColl"
        Me.ckPrelColl.NTSCheckValue = "S"
        Me.ckPrelColl.NTSUnCheckValue = "N"
        Me.ckPrelColl.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrelColl.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPrelColl.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrelColl.Properties.Appearance.Options.UseFont = True
        Me.ckPrelColl.Properties.Caption = "Preleva e colloca automatico"
        Me.ckPrelColl.Size = New System.Drawing.Size(234, 24)
        Me.ckPrelColl.TabIndex = 0
        '
        'ckCollvel
        '
        Me.ckCollvel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckCollvel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCollvel.Location = New System.Drawing.Point(3, 32)
        Me.ckCollvel.Name = "ckCollvel"
        Me.ckCollvel.NTSCheckValue = "S"
        Me.ckCollvel.NTSUnCheckValue = "N"
        Me.ckCollvel.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCollvel.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckCollvel.Properties.Appearance.Options.UseBackColor = True
        Me.ckCollvel.Properties.Appearance.Options.UseFont = True
        Me.ckCollvel.Properties.Caption = "Colloca righe selezionate"
        Me.ckCollvel.Size = New System.Drawing.Size(199, 24)
        Me.ckCollvel.TabIndex = 1
        '
        'ckBestfit
        '
        Me.ckBestfit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckBestfit.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckBestfit.EditValue = True
        Me.ckBestfit.Location = New System.Drawing.Point(3, 62)
        Me.ckBestfit.Name = "ckBestfit"
        Me.ckBestfit.NTSCheckValue = "S"
        Me.ckBestfit.NTSUnCheckValue = "N"
        Me.ckBestfit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckBestfit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckBestfit.Properties.Appearance.Options.UseBackColor = True
        Me.ckBestfit.Properties.Appearance.Options.UseFont = True
        Me.ckBestfit.Properties.Caption = "Dimensione automatica col."
        Me.ckBestfit.Size = New System.Drawing.Size(223, 24)
        Me.ckBestfit.TabIndex = 7
        '
        'ckCommecaa
        '
        Me.ckCommecaa.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckCommecaa.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCommecaa.Location = New System.Drawing.Point(3, 92)
        Me.ckCommecaa.Name = "ckCommecaa"
        Me.ckCommecaa.NTSCheckValue = "S"
        Me.ckCommecaa.NTSUnCheckValue = "N"
        Me.ckCommecaa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCommecaa.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckCommecaa.Properties.Appearance.Options.UseBackColor = True
        Me.ckCommecaa.Properties.Appearance.Options.UseFont = True
        Me.ckCommecaa.Properties.Caption = "Chiedi commessa destinaz."
        Me.ckCommecaa.Size = New System.Drawing.Size(212, 24)
        Me.ckCommecaa.TabIndex = 8
        '
        'cmdCompleta
        '
        Me.cmdCompleta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCompleta.Appearance.Options.UseTextOptions = True
        Me.cmdCompleta.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdCompleta.ImageText = ""
        Me.cmdCompleta.Location = New System.Drawing.Point(172, 181)
        Me.cmdCompleta.Name = "cmdCompleta"
        Me.cmdCompleta.Size = New System.Drawing.Size(65, 40)
        Me.cmdCompleta.TabIndex = 6
        Me.cmdCompleta.Text = "Completa"
        '
        'pnPiede
        '
        Me.pnPiede.AllowDrop = True
        Me.pnPiede.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiede.Appearance.Options.UseBackColor = True
        Me.pnPiede.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiede.Controls.Add(Me.edBarcode)
        Me.pnPiede.Controls.Add(Me.cmdCompleta)
        Me.pnPiede.Controls.Add(Me.ckCommecaa)
        Me.pnPiede.Controls.Add(Me.ckBestfit)
        Me.pnPiede.Controls.Add(Me.ckCollvel)
        Me.pnPiede.Controls.Add(Me.ckPrelColl)
        Me.pnPiede.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiede.Location = New System.Drawing.Point(492, 45)
        Me.pnPiede.Name = "pnPiede"
        Me.pnPiede.NTSActiveTrasparency = True
        Me.pnPiede.Size = New System.Drawing.Size(240, 224)
        Me.pnPiede.TabIndex = 24
        Me.pnPiede.Text = "Piede"
        '
        'edBarcode
        '
        Me.edBarcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.edBarcode.Appearance.Options.UseTextOptions = True
        Me.edBarcode.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.edBarcode.ImageText = ""
        Me.edBarcode.Location = New System.Drawing.Point(3, 181)
        Me.edBarcode.Name = "edBarcode"
        Me.edBarcode.Size = New System.Drawing.Size(65, 40)
        Me.edBarcode.TabIndex = 9
        Me.edBarcode.Text = "Memorizza Barcode"
        '
        'pnAbba
        '
        Me.pnAbba.AllowDrop = True
        Me.pnAbba.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAbba.Appearance.Options.UseBackColor = True
        Me.pnAbba.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAbba.Controls.Add(Me.lbAbba)
        Me.pnAbba.Controls.Add(Me.grAbba)
        Me.pnAbba.Controls.Add(Me.cmdIndAbbassa)
        Me.pnAbba.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAbba.Location = New System.Drawing.Point(738, 272)
        Me.pnAbba.Name = "pnAbba"
        Me.pnAbba.NTSActiveTrasparency = True
        Me.pnAbba.Size = New System.Drawing.Size(240, 270)
        Me.pnAbba.TabIndex = 29
        Me.pnAbba.Text = "Informazioni"
        Me.pnAbba.Visible = False
        '
        'lbAbba
        '
        Me.lbAbba.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAbba.BackColor = System.Drawing.Color.Transparent
        Me.lbAbba.Location = New System.Drawing.Point(3, 1)
        Me.lbAbba.Name = "lbAbba"
        Me.lbAbba.NTSDbField = ""
        Me.lbAbba.Size = New System.Drawing.Size(234, 22)
        Me.lbAbba.TabIndex = 12
        Me.lbAbba.Text = "Sono necessari i seguenti abbassamenti:"
        Me.lbAbba.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAbba.Tooltip = ""
        Me.lbAbba.UseMnemonic = False
        '
        'grAbba
        '
        Me.grAbba.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grAbba.EmbeddedNavigator.Name = ""
        Me.grAbba.Location = New System.Drawing.Point(4, 26)
        Me.grAbba.MainView = Me.grvAbba
        Me.grAbba.Name = "grAbba"
        Me.grAbba.Size = New System.Drawing.Size(233, 200)
        Me.grAbba.TabIndex = 11
        Me.grAbba.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAbba})
        '
        'grvAbba
        '
        Me.grvAbba.ActiveFilterEnabled = False
        Me.grvAbba.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mm_codart, Me.xx_descrabba, Me.mm_lotto, Me.mm_fase, Me.xx_ubica, Me.xx_quantabba})
        Me.grvAbba.Enabled = False
        Me.grvAbba.GridControl = Me.grAbba
        Me.grvAbba.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAbba.MinRowHeight = 14
        Me.grvAbba.Name = "grvAbba"
        Me.grvAbba.NTSAllowDelete = True
        Me.grvAbba.NTSAllowInsert = True
        Me.grvAbba.NTSAllowUpdate = True
        Me.grvAbba.NTSMenuContext = Nothing
        Me.grvAbba.OptionsBehavior.Editable = False
        Me.grvAbba.OptionsCustomization.AllowRowSizing = True
        Me.grvAbba.OptionsFilter.AllowFilterEditor = False
        Me.grvAbba.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAbba.OptionsNavigation.UseTabKey = False
        Me.grvAbba.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAbba.OptionsView.ColumnAutoWidth = False
        Me.grvAbba.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        Me.grvAbba.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAbba.OptionsView.ShowGroupPanel = False
        Me.grvAbba.RowHeight = 14
        Me.grvAbba.OptionsView.ShowIndicator = False
        '
        'mm_codart
        '
        Me.mm_codart.AppearanceCell.Options.UseBackColor = True
        Me.mm_codart.AppearanceCell.Options.UseTextOptions = True
        Me.mm_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mm_codart.Caption = "Articolo"
        Me.mm_codart.Enabled = True
        Me.mm_codart.FieldName = "mm_codart"
        Me.mm_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_codart.Name = "mm_codart"
        Me.mm_codart.NTSRepositoryComboBox = Nothing
        Me.mm_codart.NTSRepositoryItemCheck = Nothing
        Me.mm_codart.NTSRepositoryItemMemo = Nothing
        Me.mm_codart.NTSRepositoryItemText = Nothing
        Me.mm_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_codart.OptionsFilter.AllowFilter = False
        Me.mm_codart.Visible = True
        Me.mm_codart.VisibleIndex = 0
        '
        'xx_descrabba
        '
        Me.xx_descrabba.AppearanceCell.Options.UseBackColor = True
        Me.xx_descrabba.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descrabba.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descrabba.Caption = "Descr. articolo"
        Me.xx_descrabba.Enabled = True
        Me.xx_descrabba.FieldName = "xx_descrabba"
        Me.xx_descrabba.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descrabba.Name = "xx_descrabba"
        Me.xx_descrabba.NTSRepositoryComboBox = Nothing
        Me.xx_descrabba.NTSRepositoryItemCheck = Nothing
        Me.xx_descrabba.NTSRepositoryItemMemo = Nothing
        Me.xx_descrabba.NTSRepositoryItemText = Nothing
        Me.xx_descrabba.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descrabba.OptionsFilter.AllowFilter = False
        Me.xx_descrabba.Visible = True
        Me.xx_descrabba.VisibleIndex = 1
        '
        'mm_lotto
        '
        Me.mm_lotto.AppearanceCell.Options.UseBackColor = True
        Me.mm_lotto.AppearanceCell.Options.UseTextOptions = True
        Me.mm_lotto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mm_lotto.Caption = "Lotto"
        Me.mm_lotto.Enabled = True
        Me.mm_lotto.FieldName = "mm_lotto"
        Me.mm_lotto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_lotto.Name = "mm_lotto"
        Me.mm_lotto.NTSRepositoryComboBox = Nothing
        Me.mm_lotto.NTSRepositoryItemCheck = Nothing
        Me.mm_lotto.NTSRepositoryItemMemo = Nothing
        Me.mm_lotto.NTSRepositoryItemText = Nothing
        Me.mm_lotto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_lotto.OptionsFilter.AllowFilter = False
        '
        'mm_fase
        '
        Me.mm_fase.AppearanceCell.Options.UseBackColor = True
        Me.mm_fase.AppearanceCell.Options.UseTextOptions = True
        Me.mm_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mm_fase.Caption = "Fase"
        Me.mm_fase.Enabled = True
        Me.mm_fase.FieldName = "mm_fase"
        Me.mm_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_fase.Name = "mm_fase"
        Me.mm_fase.NTSRepositoryComboBox = Nothing
        Me.mm_fase.NTSRepositoryItemCheck = Nothing
        Me.mm_fase.NTSRepositoryItemMemo = Nothing
        Me.mm_fase.NTSRepositoryItemText = Nothing
        Me.mm_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_fase.OptionsFilter.AllowFilter = False
        '
        'xx_ubica
        '
        Me.xx_ubica.AppearanceCell.Options.UseBackColor = True
        Me.xx_ubica.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ubica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ubica.Caption = "Ubicazione"
        Me.xx_ubica.Enabled = True
        Me.xx_ubica.FieldName = "xx_ubica"
        Me.xx_ubica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ubica.Name = "xx_ubica"
        Me.xx_ubica.NTSRepositoryComboBox = Nothing
        Me.xx_ubica.NTSRepositoryItemCheck = Nothing
        Me.xx_ubica.NTSRepositoryItemMemo = Nothing
        Me.xx_ubica.NTSRepositoryItemText = Nothing
        Me.xx_ubica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ubica.OptionsFilter.AllowFilter = False
        Me.xx_ubica.Visible = True
        Me.xx_ubica.VisibleIndex = 2
        '
        'xx_quantabba
        '
        Me.xx_quantabba.AppearanceCell.Options.UseBackColor = True
        Me.xx_quantabba.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quantabba.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quantabba.Caption = "Quantità"
        Me.xx_quantabba.Enabled = True
        Me.xx_quantabba.FieldName = "xx_quantabba"
        Me.xx_quantabba.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quantabba.Name = "xx_quantabba"
        Me.xx_quantabba.NTSRepositoryComboBox = Nothing
        Me.xx_quantabba.NTSRepositoryItemCheck = Nothing
        Me.xx_quantabba.NTSRepositoryItemMemo = Nothing
        Me.xx_quantabba.NTSRepositoryItemText = Nothing
        Me.xx_quantabba.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quantabba.OptionsFilter.AllowFilter = False
        Me.xx_quantabba.Visible = True
        Me.xx_quantabba.VisibleIndex = 3
        '
        'cmdIndAbbassa
        '
        Me.cmdIndAbbassa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdIndAbbassa.Appearance.Options.UseTextOptions = True
        Me.cmdIndAbbassa.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdIndAbbassa.Image = CType(resources.GetObject("cmdIndAbbassa.Image"), System.Drawing.Image)
        Me.cmdIndAbbassa.ImageText = ""
        Me.cmdIndAbbassa.Location = New System.Drawing.Point(3, 227)
        Me.cmdIndAbbassa.Name = "cmdIndAbbassa"
        Me.cmdIndAbbassa.Size = New System.Drawing.Size(60, 40)
        Me.cmdIndAbbassa.TabIndex = 10
        '
        'FRMRMMOVI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1021, 732)
        Me.Controls.Add(Me.pnAbba)
        Me.Controls.Add(Me.pnStrum)
        Me.Controls.Add(Me.pnInformazioni)
        Me.Controls.Add(Me.pnFunz)
        Me.Controls.Add(Me.pnInfo)
        Me.Controls.Add(Me.pnMovi)
        Me.Controls.Add(Me.pnApri)
        Me.Controls.Add(Me.pnUbicaz)
        Me.Controls.Add(Me.pnQta)
        Me.Controls.Add(Me.pnMatr)
        Me.Controls.Add(Me.pnComm)
        Me.Controls.Add(Me.pnLotto)
        Me.Controls.Add(Me.pnTagl)
        Me.Controls.Add(Me.pnFase)
        Me.Controls.Add(Me.pnPiede)
        Me.Controls.Add(Me.pnUbic)
        Me.Controls.Add(Me.pnInizio)
        Me.Controls.Add(Me.pnMenu)
        Me.Name = "FRMRMMOVI"
        Me.Text = "GESTIONE STOCCAGGIO E MOV. INTERNA"
        CType(Me.pnMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMenu.ResumeLayout(False)
        CType(Me.pnInizio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInizio.ResumeLayout(False)
        Me.pnInizio.PerformLayout()
        CType(Me.ckMaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDestin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDestin.ResumeLayout(False)
        CType(Me.edMagaDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMagaDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPart.ResumeLayout(False)
        CType(Me.edUbicaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMagapar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMagaPar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnUbic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnUbic.ResumeLayout(False)
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArtico.ResumeLayout(False)
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grMovi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMovi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFunz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFunz.ResumeLayout(False)
        CType(Me.pnFase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFase.ResumeLayout(False)
        CType(Me.cbFase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnComm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnComm.ResumeLayout(False)
        CType(Me.edComm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLotto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLotto.ResumeLayout(False)
        CType(Me.edLotto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMatr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMatr.ResumeLayout(False)
        CType(Me.edMatr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTagl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTagl.ResumeLayout(False)
        CType(Me.cbTagl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnQta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnQta.ResumeLayout(False)
        CType(Me.edQta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnUbicaz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnUbicaz.ResumeLayout(False)
        CType(Me.edUbic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnApri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnApri.ResumeLayout(False)
        CType(Me.pnMenuApri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMenuApri.ResumeLayout(False)
        CType(Me.grApri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvApri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMovi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMovi.ResumeLayout(False)
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfo.ResumeLayout(False)
        CType(Me.pnInformazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInformazioni.ResumeLayout(False)
        Me.pnInformazioni.PerformLayout()
        CType(Me.ckInfoComm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckInfoLotto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnStrum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnStrum.ResumeLayout(False)
        CType(Me.ckPrelColl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCollvel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckBestfit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCommecaa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPiede, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiede.ResumeLayout(False)
        Me.pnPiede.PerformLayout()
        CType(Me.pnAbba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAbba.ResumeLayout(False)
        CType(Me.grAbba, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvAbba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
