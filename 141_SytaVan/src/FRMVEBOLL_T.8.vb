Partial Public Class FRMVEBOLL_T

    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart6()
        Me.edEt_speimbv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speimbv.TabIndex = 61
        Me.pnPiedeSx.AllowDrop = True
        Me.pnPiedeSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeSx.Appearance.Options.UseBackColor = True
        Me.pnPiedeSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeAltro)
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeTrasporto)
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeTotali)
        Me.pnPiedeSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnPiedeSx.Location = New System.Drawing.Point(0, 0)
        Me.pnPiedeSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeSx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeSx.Name = "pnPiedeSx"
        Me.pnPiedeSx.NTSActiveTrasparency = True
        Me.pnPiedeSx.Size = New System.Drawing.Size(152, 600)
        Me.pnPiedeSx.TabIndex = 130
        '
        'cmdPiedeAltro
        '
        Me.cmdPiedeAltro.ImagePath = ""
        Me.cmdPiedeAltro.ImageText = ""
        Me.cmdPiedeAltro.Location = New System.Drawing.Point(9, 77)
        Me.cmdPiedeAltro.Name = "cmdPiedeAltro"
        Me.cmdPiedeAltro.NTSContextMenu = Nothing
        Me.cmdPiedeAltro.Size = New System.Drawing.Size(131, 28)
        Me.cmdPiedeAltro.TabIndex = 121
        Me.cmdPiedeAltro.Text = "Altri dati"
        '
        'cmdPiedeTrasporto
        '
        Me.cmdPiedeTrasporto.ImagePath = ""
        Me.cmdPiedeTrasporto.ImageText = ""
        Me.cmdPiedeTrasporto.Location = New System.Drawing.Point(9, 43)
        Me.cmdPiedeTrasporto.Name = "cmdPiedeTrasporto"
        Me.cmdPiedeTrasporto.NTSContextMenu = Nothing
        Me.cmdPiedeTrasporto.Size = New System.Drawing.Size(131, 28)
        Me.cmdPiedeTrasporto.TabIndex = 120
        Me.cmdPiedeTrasporto.Text = "Trasporto"
        '
        'cmdPiedeTotali
        '
        Me.cmdPiedeTotali.ImagePath = ""
        Me.cmdPiedeTotali.ImageText = ""
        Me.cmdPiedeTotali.Location = New System.Drawing.Point(9, 9)
        Me.cmdPiedeTotali.Name = "cmdPiedeTotali"
        Me.cmdPiedeTotali.NTSContextMenu = Nothing
        Me.cmdPiedeTotali.Size = New System.Drawing.Size(131, 28)
        Me.cmdPiedeTotali.TabIndex = 118
        Me.cmdPiedeTotali.Text = "Totali"
        '
        'TabPage2
        '
        Me.TabPage2.AllowDrop = True
        Me.TabPage2.Controls.Add(Me.pnGriglia)
        Me.TabPage2.Controls.Add(Me.pnTCO)
        Me.TabPage2.Controls.Add(Me.pnCorpo)
        Me.TabPage2.Enable = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(722, 600)
        Me.TabPage2.Text = "&2 - Corpo"
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grRighe)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 43)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSActiveTrasparency = True
        Me.pnGriglia.Size = New System.Drawing.Size(722, 494)
        Me.pnGriglia.TabIndex = 2
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(722, 494)
        Me.grRighe.TabIndex = 1
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.xxo_prznet.AppearanceCell.Options.UseBackColor = True
        Me.xxo_prznet.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_prznet.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_prznet.Caption = "Prezzo netto"
        Me.xxo_prznet.Enabled = False
        Me.xxo_prznet.FieldName = "xxo_prznet"
        Me.xxo_prznet.Name = "xxo_prznet"
        Me.xxo_prznet.NTSRepositoryComboBox = Nothing
        Me.xxo_prznet.NTSRepositoryItemCheck = Nothing
        Me.xxo_prznet.NTSRepositoryItemMemo = Nothing
        Me.xxo_prznet.NTSRepositoryItemText = Nothing
        Me.xxo_prznet.OptionsColumn.AllowEdit = False
        Me.xxo_prznet.OptionsColumn.ReadOnly = True
        Me.xxo_prznet.Visible = True
        Me.xxo_prznet.VisibleIndex = 64
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.ec_riga, Me.ec_matric, Me.ec_codart, Me.ec_descr, Me.ec_desint, Me.ec_unmis, Me.ec_colli, Me.ec_ump, Me.ec_quant, Me.ec_preziva, Me.ec_prezvalc, Me.ec_prezzo, Me.ec_scont1, Me.ec_scont2, Me.ec_scont3, Me.ec_scont4, Me.ec_scont5, Me.ec_scont6, Me.ec_scontp, Me.ec_causale, Me.xxo_causale, Me.ec_magaz, Me.xxo_magaz, Me.ec_ricimp, Me.ec_provv, Me.ec_vprovv, Me.ec_provv2, Me.ec_vprovv2, Me.ec_controp, Me.xxo_controp, Me.ec_codiva, Me.xxo_codiva, Me.ec_stasino, Me.ec_codcfam, Me.xxo_codcfam, Me.ec_commeca, Me.xxo_commeca, Me.ec_subcommeca, Me.xxo_lottox, Me.ec_codcena, Me.xxo_codcena, Me.ec_note, Me.ec_causale2, Me.xxo_causale2, Me.ec_magaz2, Me.xxo_magaz2, Me.ec_valore, Me.ec_contocontr, Me.xxo_contocon, Me.ec_codclie, Me.xxo_codclie, Me.ec_misura1, Me.ec_misura2, Me.ec_misura3, Me.xxo_codarfo, Me.ec_perqta, Me.ec_flkit, Me.ec_ktriga, Me.ec_umprz, Me.ec_fase, Me.xxo_fase, Me.ec_pmtaskid, Me.xxo_pmtaskid, Me.xxo_pmqtares, Me.xxo_pmqtarim, Me.xxo_pmvalres, Me.xxo_pmvalrim, Me.ec_pmsalcon, Me.xxo_pmqtadisda, Me.xxo_pmvaldisda, Me.xxo_darave, Me.ec_ubicaz, Me.xxo_codtagl, Me.ec_flprznet, Me.ec_codtpro, Me.xxo_codtpro, Me.ec_datini, Me.ec_datfin, Me.ec_ortipo, Me.ec_oranno, Me.ec_orserie, Me.ec_ornum, Me.ec_orriga, Me.ec_salcon, Me.ec_commen, Me.ec_codnomc, Me.ec_massakg, Me.ec_massaum2, Me.ec_valstat, Me.ec_proorig, Me.ec_percvst, Me.ec_prtipo, Me.ec_pranno, Me.ec_prserie, Me.ec_prnum, Me.ec_prriga, Me.ec_cltipo, Me.ec_clanno, Me.ec_clserie, Me.ec_clnum, Me.ec_clriga, Me.ec_nptipo, Me.ec_npanno, Me.ec_npserie, Me.ec_npnum, Me.ec_npriga, Me.ec_npqtadis, Me.ec_npcoldis, Me.ec_npvaldis, Me.ec_npsalcon, Me.ec_nprcoleva, Me.ec_nprquaeva, Me.ec_nprflevas, Me.ec_nprvalore, Me.xxo_vallordo, Me.ec_actipo, Me.ec_acanno, Me.ec_acserie, Me.ec_acnum, Me.ec_cctipo, Me.ec_ccanno, Me.ec_ccserie, Me.ec_ccnum, Me.ec_ccriga, Me.xxo_valrigaic, Me.ec_flcom, Me.ec_flelab, Me.ec_valorev, Me.ec_coddivi, Me.xxo_coddivi, Me.ec_cvtipo, Me.ec_cvanno, Me.ec_cvserie, Me.ec_cvnum, Me.ec_cvriga, Me.xxo_codalt, Me.ec_flprzmod, Me.ec_flsc1mod, Me.ec_flsc2mod, Me.ec_flsc3mod, Me.ec_flsc4mod, Me.ec_flsc5mod, Me.ec_flsc6mod, Me.ec_flprov1mod, Me.ec_flprov2mod, Me.ec_codrepr1, Me.ec_codrepr2, Me.ec_codrepr3, Me.ec_codrepr4, Me.ec_codrepr5, Me.ec_codrepr6, Me.ec_codrepr1out, Me.ec_codrepr2out, Me.ec_codrepr3out, Me.ec_codrepr4out, Me.ec_codrepr5out, Me.ec_codrepr6out, Me.ec_tiporiga, Me.ec_scpercdiff, Me.ec_scvaldiff, Me.ec_prov1percdiff, Me.ec_prov1valdiff, Me.ec_prov2percdiff, Me.ec_prov2valdiff, Me.xxo_valoreiva, Me.xxo_percricarico, Me.xxo_percmargine, Me.xxo_marginevalore, Me.xxo_prznet})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.MinRowHeight = 14
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.NTSAllowDelete = True
        Me.grvRighe.NTSAllowInsert = True
        Me.grvRighe.NTSAllowUpdate = True
        Me.grvRighe.NTSMenuContext = Nothing
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        Me.grvRighe.RowHeight = 16
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sel.OptionsFilter.AllowFilter = False
        '
        'ec_riga
        '
        Me.ec_riga.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_riga.AppearanceCell.Options.UseBackColor = True
        Me.ec_riga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_riga.Caption = "Riga"
        Me.ec_riga.Enabled = False
        Me.ec_riga.FieldName = "ec_riga"
        Me.ec_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_riga.Name = "ec_riga"
        Me.ec_riga.NTSRepositoryComboBox = Nothing
        Me.ec_riga.NTSRepositoryItemCheck = Nothing
        Me.ec_riga.NTSRepositoryItemMemo = Nothing
        Me.ec_riga.NTSRepositoryItemText = Nothing
        Me.ec_riga.OptionsColumn.AllowEdit = False
        Me.ec_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_riga.OptionsColumn.ReadOnly = True
        Me.ec_riga.OptionsFilter.AllowFilter = False
        Me.ec_riga.Visible = True
        Me.ec_riga.VisibleIndex = 0
        Me.ec_riga.Width = 32
        '
        'ec_matric
        '
        Me.ec_matric.AppearanceCell.Options.UseBackColor = True
        Me.ec_matric.AppearanceCell.Options.UseTextOptions = True
        Me.ec_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_matric.Caption = "Barcode"
        Me.ec_matric.Enabled = True
        Me.ec_matric.FieldName = "ec_matric"
        Me.ec_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_matric.Name = "ec_matric"
        Me.ec_matric.NTSRepositoryComboBox = Nothing
        Me.ec_matric.NTSRepositoryItemCheck = Nothing
        Me.ec_matric.NTSRepositoryItemMemo = Nothing
        Me.ec_matric.NTSRepositoryItemText = Nothing
        Me.ec_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_matric.OptionsFilter.AllowFilter = False
        Me.ec_matric.Width = 73
        '
        'ec_codart
        '
        Me.ec_codart.AppearanceCell.Options.UseBackColor = True
        Me.ec_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codart.Caption = "Cod. Art."
        Me.ec_codart.Enabled = True
        Me.ec_codart.FieldName = "ec_codart"
        Me.ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codart.Name = "ec_codart"
        Me.ec_codart.NTSRepositoryComboBox = Nothing
        Me.ec_codart.NTSRepositoryItemCheck = Nothing
        Me.ec_codart.NTSRepositoryItemMemo = Nothing
        Me.ec_codart.NTSRepositoryItemText = Nothing
        Me.ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codart.OptionsFilter.AllowFilter = False
        Me.ec_codart.Visible = True
        Me.ec_codart.VisibleIndex = 1
        Me.ec_codart.Width = 64
        '
        'ec_descr
        '
        Me.ec_descr.AppearanceCell.Options.UseBackColor = True
        Me.ec_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_descr.Caption = "Descrizione"
        Me.ec_descr.Enabled = True
        Me.ec_descr.FieldName = "ec_descr"
        Me.ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_descr.Name = "ec_descr"
        Me.ec_descr.NTSRepositoryComboBox = Nothing
        Me.ec_descr.NTSRepositoryItemCheck = Nothing
        Me.ec_descr.NTSRepositoryItemMemo = Nothing
        Me.ec_descr.NTSRepositoryItemText = Nothing
        Me.ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_descr.OptionsFilter.AllowFilter = False
        Me.ec_descr.Visible = True
        Me.ec_descr.VisibleIndex = 2
        Me.ec_descr.Width = 139
        '
        'ec_desint
        '
        Me.ec_desint.AppearanceCell.Options.UseBackColor = True
        Me.ec_desint.AppearanceCell.Options.UseTextOptions = True
        Me.ec_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_desint.Caption = "Descr.interna"
        Me.ec_desint.Enabled = True
        Me.ec_desint.FieldName = "ec_desint"
        Me.ec_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_desint.Name = "ec_desint"
        Me.ec_desint.NTSRepositoryComboBox = Nothing
        Me.ec_desint.NTSRepositoryItemCheck = Nothing
        Me.ec_desint.NTSRepositoryItemMemo = Nothing
        Me.ec_desint.NTSRepositoryItemText = Nothing
        Me.ec_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_desint.OptionsFilter.AllowFilter = False
        Me.ec_desint.Width = 126
        '
        'ec_unmis
        '
        Me.ec_unmis.AppearanceCell.Options.UseBackColor = True
        Me.ec_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.ec_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_unmis.Caption = "U.M."
        Me.ec_unmis.Enabled = True
        Me.ec_unmis.FieldName = "ec_unmis"
        Me.ec_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_unmis.Name = "ec_unmis"
        Me.ec_unmis.NTSRepositoryComboBox = Nothing
        Me.ec_unmis.NTSRepositoryItemCheck = Nothing
        Me.ec_unmis.NTSRepositoryItemMemo = Nothing
        Me.ec_unmis.NTSRepositoryItemText = Nothing
        Me.ec_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_unmis.OptionsFilter.AllowFilter = False
        Me.ec_unmis.Visible = True
        Me.ec_unmis.VisibleIndex = 3
        Me.ec_unmis.Width = 39
        '
        'ec_colli
        '
        Me.ec_colli.AppearanceCell.Options.UseBackColor = True
        Me.ec_colli.AppearanceCell.Options.UseTextOptions = True
        Me.ec_colli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_colli.Caption = "Colli"
        Me.ec_colli.Enabled = True
        Me.ec_colli.FieldName = "ec_colli"
        Me.ec_colli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_colli.Name = "ec_colli"
        Me.ec_colli.NTSRepositoryComboBox = Nothing
        Me.ec_colli.NTSRepositoryItemCheck = Nothing
        Me.ec_colli.NTSRepositoryItemMemo = Nothing
        Me.ec_colli.NTSRepositoryItemText = Nothing
        Me.ec_colli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_colli.OptionsFilter.AllowFilter = False
        Me.ec_colli.Visible = True
        Me.ec_colli.VisibleIndex = 4
        Me.ec_colli.Width = 54
        '
        'ec_ump
        '
        Me.ec_ump.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_ump.AppearanceCell.Options.UseBackColor = True
        Me.ec_ump.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ump.Caption = "UMP"
        Me.ec_ump.Enabled = False
        Me.ec_ump.FieldName = "ec_ump"
        Me.ec_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ump.Name = "ec_ump"
        Me.ec_ump.NTSRepositoryComboBox = Nothing
        Me.ec_ump.NTSRepositoryItemCheck = Nothing
        Me.ec_ump.NTSRepositoryItemMemo = Nothing
        Me.ec_ump.NTSRepositoryItemText = Nothing
        Me.ec_ump.OptionsColumn.AllowEdit = False
        Me.ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ump.OptionsColumn.ReadOnly = True
        Me.ec_ump.OptionsFilter.AllowFilter = False
        Me.ec_ump.Visible = True
        Me.ec_ump.VisibleIndex = 5
        '
        'ec_quant
        '
        Me.ec_quant.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant.Caption = "Q.tà"
        Me.ec_quant.Enabled = True
        Me.ec_quant.FieldName = "ec_quant"
        Me.ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant.Name = "ec_quant"
        Me.ec_quant.NTSRepositoryComboBox = Nothing
        Me.ec_quant.NTSRepositoryItemCheck = Nothing
        Me.ec_quant.NTSRepositoryItemMemo = Nothing
        Me.ec_quant.NTSRepositoryItemText = Nothing
        Me.ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant.OptionsFilter.AllowFilter = False
        Me.ec_quant.Visible = True
        Me.ec_quant.VisibleIndex = 6
        '
        'ec_preziva
        '
        Me.ec_preziva.AppearanceCell.Options.UseBackColor = True
        Me.ec_preziva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_preziva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_preziva.Caption = "Prezzo IVA inc."
        Me.ec_preziva.Enabled = True
        Me.ec_preziva.FieldName = "ec_preziva"
        Me.ec_preziva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_preziva.Name = "ec_preziva"
        Me.ec_preziva.NTSRepositoryComboBox = Nothing
        Me.ec_preziva.NTSRepositoryItemCheck = Nothing
        Me.ec_preziva.NTSRepositoryItemMemo = Nothing
        Me.ec_preziva.NTSRepositoryItemText = Nothing
        Me.ec_preziva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_preziva.OptionsFilter.AllowFilter = False
        '
        'ec_prezvalc
        '
        Me.ec_prezvalc.AppearanceCell.Options.UseBackColor = True
        Me.ec_prezvalc.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prezvalc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prezvalc.Caption = "Prezzo valuta"
        Me.ec_prezvalc.Enabled = True
        Me.ec_prezvalc.FieldName = "ec_prezvalc"
        Me.ec_prezvalc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prezvalc.Name = "ec_prezvalc"
        Me.ec_prezvalc.NTSRepositoryComboBox = Nothing
        Me.ec_prezvalc.NTSRepositoryItemCheck = Nothing
        Me.ec_prezvalc.NTSRepositoryItemMemo = Nothing
        Me.ec_prezvalc.NTSRepositoryItemText = Nothing
        Me.ec_prezvalc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prezvalc.OptionsFilter.AllowFilter = False
        '
        'ec_prezzo
        '
        Me.ec_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.ec_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prezzo.Caption = "Prezzo"
        Me.ec_prezzo.Enabled = True
        Me.ec_prezzo.FieldName = "ec_prezzo"
        Me.ec_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prezzo.Name = "ec_prezzo"
        Me.ec_prezzo.NTSRepositoryComboBox = Nothing
        Me.ec_prezzo.NTSRepositoryItemCheck = Nothing
        Me.ec_prezzo.NTSRepositoryItemMemo = Nothing
        Me.ec_prezzo.NTSRepositoryItemText = Nothing
        Me.ec_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prezzo.OptionsFilter.AllowFilter = False
        Me.ec_prezzo.Visible = True
        Me.ec_prezzo.VisibleIndex = 7
        '
        'ec_scont1
        '
        Me.ec_scont1.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont1.Caption = "Sconto 1"
        Me.ec_scont1.Enabled = True
        Me.ec_scont1.FieldName = "ec_scont1"
        Me.ec_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont1.Name = "ec_scont1"
        Me.ec_scont1.NTSRepositoryComboBox = Nothing
        Me.ec_scont1.NTSRepositoryItemCheck = Nothing
        Me.ec_scont1.NTSRepositoryItemMemo = Nothing
        Me.ec_scont1.NTSRepositoryItemText = Nothing
        Me.ec_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont1.OptionsFilter.AllowFilter = False
        Me.ec_scont1.Visible = True
        Me.ec_scont1.VisibleIndex = 8
        '
        'ec_scont2
        '
        Me.ec_scont2.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont2.Caption = "Sconto 2"
        Me.ec_scont2.Enabled = True
        Me.ec_scont2.FieldName = "ec_scont2"
        Me.ec_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont2.Name = "ec_scont2"
        Me.ec_scont2.NTSRepositoryComboBox = Nothing
        Me.ec_scont2.NTSRepositoryItemCheck = Nothing
        Me.ec_scont2.NTSRepositoryItemMemo = Nothing
        Me.ec_scont2.NTSRepositoryItemText = Nothing
        Me.ec_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont2.OptionsFilter.AllowFilter = False
        Me.ec_scont2.Visible = True
        Me.ec_scont2.VisibleIndex = 9
        '
        'ec_scont3
        '
        Me.ec_scont3.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont3.Caption = "Sconto 3"
        Me.ec_scont3.Enabled = True
        Me.ec_scont3.FieldName = "ec_scont3"
        Me.ec_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont3.Name = "ec_scont3"
        Me.ec_scont3.NTSRepositoryComboBox = Nothing
        Me.ec_scont3.NTSRepositoryItemCheck = Nothing
        Me.ec_scont3.NTSRepositoryItemMemo = Nothing
        Me.ec_scont3.NTSRepositoryItemText = Nothing
        Me.ec_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont3.OptionsFilter.AllowFilter = False
        '
        'ec_scont4
        '
        Me.ec_scont4.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont4.Caption = "Sconto 4"
        Me.ec_scont4.Enabled = True
        Me.ec_scont4.FieldName = "ec_scont4"
        Me.ec_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont4.Name = "ec_scont4"
        Me.ec_scont4.NTSRepositoryComboBox = Nothing
        Me.ec_scont4.NTSRepositoryItemCheck = Nothing
        Me.ec_scont4.NTSRepositoryItemMemo = Nothing
        Me.ec_scont4.NTSRepositoryItemText = Nothing
        Me.ec_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont4.OptionsFilter.AllowFilter = False
        '
        'ec_scont5
        '
        Me.ec_scont5.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont5.Caption = "Sconto 5"
        Me.ec_scont5.Enabled = True
        Me.ec_scont5.FieldName = "ec_scont5"
        Me.ec_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont5.Name = "ec_scont5"
        Me.ec_scont5.NTSRepositoryComboBox = Nothing
        Me.ec_scont5.NTSRepositoryItemCheck = Nothing
        Me.ec_scont5.NTSRepositoryItemMemo = Nothing
        Me.ec_scont5.NTSRepositoryItemText = Nothing
        Me.ec_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont5.OptionsFilter.AllowFilter = False
        '
        'ec_scont6
        '
        Me.ec_scont6.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont6.Caption = "Sconto 6"
        Me.ec_scont6.Enabled = True
        Me.ec_scont6.FieldName = "ec_scont6"
        Me.ec_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont6.Name = "ec_scont6"
        Me.ec_scont6.NTSRepositoryComboBox = Nothing
        Me.ec_scont6.NTSRepositoryItemCheck = Nothing
        Me.ec_scont6.NTSRepositoryItemMemo = Nothing
        Me.ec_scont6.NTSRepositoryItemText = Nothing
        Me.ec_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont6.OptionsFilter.AllowFilter = False
        '
        'ec_scontp
        '
        Me.ec_scontp.AppearanceCell.Options.UseBackColor = True
        Me.ec_scontp.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scontp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scontp.Caption = "Sconto Promozione"
        Me.ec_scontp.Enabled = False
        Me.ec_scontp.FieldName = "ec_scontp"
        Me.ec_scontp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scontp.Name = "ec_scontp"
        Me.ec_scontp.NTSRepositoryComboBox = Nothing
        Me.ec_scontp.NTSRepositoryItemCheck = Nothing
        Me.ec_scontp.NTSRepositoryItemMemo = Nothing
        Me.ec_scontp.NTSRepositoryItemText = Nothing
        Me.ec_scontp.OptionsColumn.AllowEdit = False
        Me.ec_scontp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scontp.OptionsColumn.ReadOnly = True
        Me.ec_scontp.OptionsFilter.AllowFilter = False
        '
        'ec_causale
        '
        Me.ec_causale.AppearanceCell.Options.UseBackColor = True
        Me.ec_causale.AppearanceCell.Options.UseTextOptions = True
        Me.ec_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_causale.Caption = "Causale"
        Me.ec_causale.Enabled = True
        Me.ec_causale.FieldName = "ec_causale"
        Me.ec_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_causale.Name = "ec_causale"
        Me.ec_causale.NTSRepositoryComboBox = Nothing
        Me.ec_causale.NTSRepositoryItemCheck = Nothing
        Me.ec_causale.NTSRepositoryItemMemo = Nothing
        Me.ec_causale.NTSRepositoryItemText = Nothing
        Me.ec_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_causale.OptionsFilter.AllowFilter = False
        Me.ec_causale.Visible = True
        Me.ec_causale.VisibleIndex = 10
        '
        'xxo_causale
        '
        Me.xxo_causale.AppearanceCell.Options.UseBackColor = True
        Me.xxo_causale.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_causale.Caption = "Descr. causale"
        Me.xxo_causale.Enabled = False
        Me.xxo_causale.FieldName = "xxo_causale"
        Me.xxo_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_causale.Name = "xxo_causale"
        Me.xxo_causale.NTSRepositoryComboBox = Nothing
        Me.xxo_causale.NTSRepositoryItemCheck = Nothing
        Me.xxo_causale.NTSRepositoryItemMemo = Nothing
        Me.xxo_causale.NTSRepositoryItemText = Nothing
        Me.xxo_causale.OptionsColumn.AllowEdit = False
        Me.xxo_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_causale.OptionsColumn.ReadOnly = True
        Me.xxo_causale.OptionsFilter.AllowFilter = False
        Me.xxo_causale.Visible = True
        Me.xxo_causale.VisibleIndex = 11
        '
        'ec_magaz
        '
        Me.ec_magaz.AppearanceCell.Options.UseBackColor = True
        Me.ec_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.ec_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_magaz.Caption = "Magazzino"
        Me.ec_magaz.Enabled = True
        Me.ec_magaz.FieldName = "ec_magaz"
        Me.ec_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_magaz.Name = "ec_magaz"
        Me.ec_magaz.NTSRepositoryComboBox = Nothing
        Me.ec_magaz.NTSRepositoryItemCheck = Nothing
        Me.ec_magaz.NTSRepositoryItemMemo = Nothing
        Me.ec_magaz.NTSRepositoryItemText = Nothing
        Me.ec_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_magaz.OptionsFilter.AllowFilter = False
        Me.ec_magaz.Visible = True
        Me.ec_magaz.VisibleIndex = 12
        '
        'xxo_magaz
        '
        Me.xxo_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xxo_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_magaz.Caption = "Descr. magazzino"
        Me.xxo_magaz.Enabled = False
        Me.xxo_magaz.FieldName = "xxo_magaz"
        Me.xxo_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_magaz.Name = "xxo_magaz"
        Me.xxo_magaz.NTSRepositoryComboBox = Nothing
        Me.xxo_magaz.NTSRepositoryItemCheck = Nothing
        Me.xxo_magaz.NTSRepositoryItemMemo = Nothing
        Me.xxo_magaz.NTSRepositoryItemText = Nothing
        Me.xxo_magaz.OptionsColumn.AllowEdit = False
        Me.xxo_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_magaz.OptionsColumn.ReadOnly = True
        Me.xxo_magaz.OptionsFilter.AllowFilter = False
        Me.xxo_magaz.Visible = True
        Me.xxo_magaz.VisibleIndex = 13
        '
        'ec_ricimp
        '
        Me.ec_ricimp.AppearanceCell.Options.UseBackColor = True
        Me.ec_ricimp.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ricimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ricimp.Caption = "Provv. a val."
        Me.ec_ricimp.Enabled = True
        Me.ec_ricimp.FieldName = "ec_ricimp"
        Me.ec_ricimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ricimp.Name = "ec_ricimp"
        Me.ec_ricimp.NTSRepositoryComboBox = Nothing
        Me.ec_ricimp.NTSRepositoryItemCheck = Nothing
        Me.ec_ricimp.NTSRepositoryItemMemo = Nothing
        Me.ec_ricimp.NTSRepositoryItemText = Nothing
        Me.ec_ricimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ricimp.OptionsFilter.AllowFilter = False
        Me.ec_ricimp.UnboundType = DevExpress.Data.UnboundColumnType.[Integer]
        '
        'ec_provv
        '
        Me.ec_provv.AppearanceCell.Options.UseBackColor = True
        Me.ec_provv.AppearanceCell.Options.UseTextOptions = True
        Me.ec_provv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_provv.Caption = "Provv. 1"
        Me.ec_provv.Enabled = True
        Me.ec_provv.FieldName = "ec_provv"
        Me.ec_provv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_provv.Name = "ec_provv"
        Me.ec_provv.NTSRepositoryComboBox = Nothing
        Me.ec_provv.NTSRepositoryItemCheck = Nothing
        Me.ec_provv.NTSRepositoryItemMemo = Nothing
        Me.ec_provv.NTSRepositoryItemText = Nothing
        Me.ec_provv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_provv.OptionsFilter.AllowFilter = False
        Me.ec_provv.Visible = True
    End Sub

End Class
