Partial Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL


  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla mediante l'editor del codice.
  Private Sub InitializeComponentPart5()
    Me.tm_codpaga.OptionsColumn.AllowEdit = False
    Me.tm_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_codpaga.OptionsColumn.ReadOnly = True
    Me.tm_codpaga.OptionsFilter.AllowFilter = False
    Me.tm_codpaga.Visible = True
    Me.tm_codpaga.VisibleIndex = 17

    Me.xx_codpaga.AppearanceCell.Options.UseBackColor = True
    Me.xx_codpaga.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_codpaga.Caption = "Descr. pagam."
    Me.xx_codpaga.Enabled = False
    Me.xx_codpaga.FieldName = "xx_codpaga"
    Me.xx_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codpaga.Name = "xx_codpaga"
    Me.xx_codpaga.OptionsColumn.AllowEdit = False
    Me.xx_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.xx_codpaga.OptionsColumn.ReadOnly = True
    Me.xx_codpaga.OptionsFilter.AllowFilter = False
    Me.xx_codpaga.Visible = True
    Me.xx_codpaga.VisibleIndex = 18

    Me.tm_riferim.AppearanceCell.Options.UseBackColor = True
    Me.tm_riferim.AppearanceCell.Options.UseTextOptions = True
    Me.tm_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_riferim.Caption = "Riferimenti"
    Me.tm_riferim.Enabled = False
    Me.tm_riferim.FieldName = "tm_riferim"
    Me.tm_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_riferim.Name = "tm_riferim"
    Me.tm_riferim.OptionsColumn.AllowEdit = False
    Me.tm_riferim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_riferim.OptionsColumn.ReadOnly = True
    Me.tm_riferim.OptionsFilter.AllowFilter = False
    Me.tm_riferim.Visible = True
    Me.tm_riferim.VisibleIndex = 19

    Me.tm_annpar.AppearanceCell.Options.UseBackColor = True
    Me.tm_annpar.AppearanceCell.Options.UseTextOptions = True
    Me.tm_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_annpar.Caption = "Anno P."
    Me.tm_annpar.Enabled = False
    Me.tm_annpar.FieldName = "tm_annpar"
    Me.tm_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_annpar.Name = "tm_annpar"
    Me.tm_annpar.OptionsColumn.AllowEdit = False
    Me.tm_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_annpar.OptionsColumn.ReadOnly = True
    Me.tm_annpar.OptionsFilter.AllowFilter = False
    Me.tm_annpar.Visible = True
    Me.tm_annpar.VisibleIndex = 20

    Me.tm_alfpar.AppearanceCell.Options.UseBackColor = True
    Me.tm_alfpar.AppearanceCell.Options.UseTextOptions = True
    Me.tm_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_alfpar.Caption = "Serie P."
    Me.tm_alfpar.Enabled = False
    Me.tm_alfpar.FieldName = "tm_alfpar"
    Me.tm_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_alfpar.Name = "tm_alfpar"
    Me.tm_alfpar.OptionsColumn.AllowEdit = False
    Me.tm_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_alfpar.OptionsColumn.ReadOnly = True
    Me.tm_alfpar.OptionsFilter.AllowFilter = False
    Me.tm_alfpar.Visible = True
    Me.tm_alfpar.VisibleIndex = 21

    Me.tm_numpar.AppearanceCell.Options.UseBackColor = True
    Me.tm_numpar.AppearanceCell.Options.UseTextOptions = True
    Me.tm_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_numpar.Caption = "Numero P."
    Me.tm_numpar.Enabled = False
    Me.tm_numpar.FieldName = "tm_numpar"
    Me.tm_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_numpar.Name = "tm_numpar"
    Me.tm_numpar.OptionsColumn.AllowEdit = False
    Me.tm_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_numpar.OptionsColumn.ReadOnly = True
    Me.tm_numpar.OptionsFilter.AllowFilter = False
    Me.tm_numpar.Visible = True
    Me.tm_numpar.VisibleIndex = 22

    Me.tm_datpar.AppearanceCell.Options.UseBackColor = True
    Me.tm_datpar.AppearanceCell.Options.UseTextOptions = True
    Me.tm_datpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_datpar.Caption = "Data P."
    Me.tm_datpar.Enabled = False
    Me.tm_datpar.FieldName = "tm_datpar"
    Me.tm_datpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_datpar.Name = "tm_datpar"
    Me.tm_datpar.OptionsColumn.AllowEdit = False
    Me.tm_datpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_datpar.OptionsColumn.ReadOnly = True
    Me.tm_datpar.OptionsFilter.AllowFilter = False
    Me.tm_datpar.Visible = True
    Me.tm_datpar.VisibleIndex = 23

    Me.tm_tipobf.AppearanceCell.Options.UseBackColor = True
    Me.tm_tipobf.AppearanceCell.Options.UseTextOptions = True
    Me.tm_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_tipobf.Caption = "Tipo B/f"
    Me.tm_tipobf.Enabled = False
    Me.tm_tipobf.FieldName = "tm_tipobf"
    Me.tm_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_tipobf.Name = "tm_tipobf"
    Me.tm_tipobf.OptionsColumn.AllowEdit = False
    Me.tm_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_tipobf.OptionsColumn.ReadOnly = True
    Me.tm_tipobf.OptionsFilter.AllowFilter = False
    Me.tm_tipobf.Visible = True
    Me.tm_tipobf.VisibleIndex = 24

    Me.xx_tipobf.AppearanceCell.Options.UseBackColor = True
    Me.xx_tipobf.AppearanceCell.Options.UseTextOptions = True
    Me.xx_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_tipobf.Caption = "Descr. tipo B/f"
    Me.xx_tipobf.Enabled = False
    Me.xx_tipobf.FieldName = "xx_tipobf"
    Me.xx_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_tipobf.Name = "xx_tipobf"
    Me.xx_tipobf.OptionsColumn.AllowEdit = False
    Me.xx_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.xx_tipobf.OptionsColumn.ReadOnly = True
    Me.xx_tipobf.OptionsFilter.AllowFilter = False
    Me.xx_tipobf.Visible = True
    Me.xx_tipobf.VisibleIndex = 25

    Me.tm_flfatt.AppearanceCell.Options.UseBackColor = True
    Me.tm_flfatt.AppearanceCell.Options.UseTextOptions = True
    Me.tm_flfatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_flfatt.Caption = "Fatturato"
    Me.tm_flfatt.Enabled = False
    Me.tm_flfatt.FieldName = "tm_flfatt"
    Me.tm_flfatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_flfatt.Name = "tm_flfatt"
    Me.tm_flfatt.OptionsColumn.AllowEdit = False
    Me.tm_flfatt.OptionsColumn.ReadOnly = True

    Me.tm_numdocex.AppearanceCell.Options.UseBackColor = True
    Me.tm_numdocex.AppearanceCell.Options.UseTextOptions = True
    Me.tm_numdocex.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_numdocex.Caption = "N° doc. esteso"
    Me.tm_numdocex.Enabled = False
    Me.tm_numdocex.FieldName = "tm_numdocex"
    Me.tm_numdocex.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_numdocex.Name = "tm_numdocex"
    Me.tm_numdocex.OptionsColumn.AllowEdit = False
    Me.tm_numdocex.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tm_numdocex.OptionsColumn.ReadOnly = True
    Me.tm_numdocex.OptionsFilter.AllowFilter = False
    Me.tm_numdocex.Visible = True
    Me.tm_numdocex.VisibleIndex = 26

    Me.xx_festatus.AppearanceCell.Options.UseBackColor = True
    Me.xx_festatus.AppearanceCell.Options.UseTextOptions = True
    Me.xx_festatus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_festatus.Caption = "Status FE"
    Me.xx_festatus.Enabled = False
    Me.xx_festatus.FieldName = "xx_festatus"
    Me.xx_festatus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_festatus.Name = "xx_festatus"
    Me.xx_festatus.OptionsColumn.AllowEdit = False
    Me.xx_festatus.OptionsColumn.ReadOnly = True
    Me.xx_festatus.Visible = True
    Me.xx_festatus.VisibleIndex = 27

    Me.tm_numprot.AppearanceCell.Options.UseBackColor = True
    Me.tm_numprot.AppearanceCell.Options.UseTextOptions = True
    Me.tm_numprot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_numprot.Caption = "Numero protocollo"
    Me.tm_numprot.Enabled = False
    Me.tm_numprot.FieldName = "tm_numprot"
    Me.tm_numprot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_numprot.Name = "tm_numprot"
    Me.tm_numprot.OptionsColumn.AllowEdit = False
    Me.tm_numprot.OptionsColumn.ReadOnly = True
    Me.tm_numprot.Visible = True
    Me.tm_numprot.VisibleIndex = 28

    Me.tm_alfpro.AppearanceCell.Options.UseBackColor = True
    Me.tm_alfpro.AppearanceCell.Options.UseTextOptions = True
    Me.tm_alfpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_alfpro.Caption = "Serie protocollo"
    Me.tm_alfpro.Enabled = False
    Me.tm_alfpro.FieldName = "tm_alfpro"
    Me.tm_alfpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_alfpro.Name = "tm_alfpro"
    Me.tm_alfpro.OptionsColumn.AllowEdit = False
    Me.tm_alfpro.OptionsColumn.ReadOnly = True
    Me.tm_alfpro.Visible = True
    Me.tm_alfpro.VisibleIndex = 29

    Me.xx_mgastato.AppearanceCell.Options.UseBackColor = True
    Me.xx_mgastato.AppearanceCell.Options.UseTextOptions = True
    Me.xx_mgastato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_mgastato.Caption = "Status Invio a Mag. Aut."
    Me.xx_mgastato.Enabled = False
    Me.xx_mgastato.FieldName = "xx_mgastato"
    Me.xx_mgastato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_mgastato.Name = "xx_mgastato"
    Me.xx_mgastato.OptionsColumn.AllowEdit = False
    Me.xx_mgastato.OptionsColumn.ReadOnly = True
    Me.xx_mgastato.Visible = True
    Me.xx_mgastato.VisibleIndex = 30

    Me.tm_magaz.AppearanceCell.Options.UseBackColor = True
    Me.tm_magaz.AppearanceCell.Options.UseTextOptions = True
    Me.tm_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_magaz.Caption = "Mag. 1"
    Me.tm_magaz.Enabled = False
    Me.tm_magaz.FieldName = "tm_magaz"
    Me.tm_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_magaz.Name = "tm_magaz"
    Me.tm_magaz.OptionsColumn.AllowEdit = False
    Me.tm_magaz.OptionsColumn.ReadOnly = True
    Me.tm_magaz.Visible = True
    Me.tm_magaz.VisibleIndex = 31

    Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
    Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
    Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_magaz.Caption = "Descr. Mag. 1"
    Me.xx_magaz.Enabled = False
    Me.xx_magaz.FieldName = "xx_magaz"
    Me.xx_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_magaz.Name = "xx_magaz"
    Me.xx_magaz.OptionsColumn.AllowEdit = False
    Me.xx_magaz.OptionsColumn.ReadOnly = True
    Me.xx_magaz.Visible = True
    Me.xx_magaz.VisibleIndex = 32

    Me.tm_magaz2.AppearanceCell.Options.UseBackColor = True
    Me.tm_magaz2.AppearanceCell.Options.UseTextOptions = True
    Me.tm_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_magaz2.Caption = "Mag. 2"
    Me.tm_magaz2.Enabled = False
    Me.tm_magaz2.FieldName = "tm_magaz2"
    Me.tm_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_magaz2.Name = "tm_magaz2"
    Me.tm_magaz2.OptionsColumn.AllowEdit = False
    Me.tm_magaz2.OptionsColumn.ReadOnly = True
    Me.tm_magaz2.Visible = True
    Me.tm_magaz2.VisibleIndex = 33

    Me.xx_magaz2.AppearanceCell.Options.UseBackColor = True
    Me.xx_magaz2.AppearanceCell.Options.UseTextOptions = True
    Me.xx_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_magaz2.Caption = "Descr. Mag. 2"
    Me.xx_magaz2.Enabled = False
    Me.xx_magaz2.FieldName = "xx_magaz2"
    Me.xx_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_magaz2.Name = "xx_magaz2"
    Me.xx_magaz2.OptionsColumn.AllowEdit = False
    Me.xx_magaz2.OptionsColumn.ReadOnly = True
    Me.xx_magaz2.Visible = True
    Me.xx_magaz2.VisibleIndex = 34

    Me.tm_ydeanumdoc.AppearanceCell.Options.UseBackColor = True
    Me.tm_ydeanumdoc.AppearanceCell.Options.UseTextOptions = True
    Me.tm_ydeanumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.tm_ydeanumdoc.Caption = "N° documento Ydea"
    Me.tm_ydeanumdoc.Enabled = False
    Me.tm_ydeanumdoc.FieldName = "tm_ydeanumdoc"
    Me.tm_ydeanumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tm_ydeanumdoc.Name = "tm_ydeanumdoc"
    Me.tm_ydeanumdoc.OptionsColumn.AllowEdit = False
    Me.tm_ydeanumdoc.OptionsColumn.ReadOnly = True
    Me.tm_ydeanumdoc.Visible = True
    Me.tm_ydeanumdoc.VisibleIndex = 35

    ' 
    ' fmFiltriHome
    ' 
    Me.fmFiltriHome.AllowDrop = True
    Me.fmFiltriHome.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmFiltriHome.Appearance.Options.UseBackColor = True
    Me.fmFiltriHome.Controls.Add(Me.edNumDocEsteso)
    Me.fmFiltriHome.Controls.Add(Me.lbNumDocEsteso)
    Me.fmFiltriHome.Controls.Add(Me.cmdRipristinaFiltri)
    Me.fmFiltriHome.Controls.Add(Me.cmdDesAll)
    Me.fmFiltriHome.Controls.Add(Me.NtsLabel6)
    Me.fmFiltriHome.Controls.Add(Me.edDataDa)
    Me.fmFiltriHome.Controls.Add(Me.cmdSelAll)
    Me.fmFiltriHome.Controls.Add(Me.edArticolo)
    Me.fmFiltriHome.Controls.Add(Me.edRiferim)
    Me.fmFiltriHome.Controls.Add(Me.lbDesArtico)
    Me.fmFiltriHome.Controls.Add(Me.lbRiferim)
    Me.fmFiltriHome.Controls.Add(Me.lbDesConto)
    Me.fmFiltriHome.Controls.Add(Me.lbDadata)
    Me.fmFiltriHome.Controls.Add(Me.lbDaTipobf)
    Me.fmFiltriHome.Controls.Add(Me.lbDesTipoBf)
    Me.fmFiltriHome.Controls.Add(Me.edTipobf)
    Me.fmFiltriHome.Controls.Add(Me.edConto)
    Me.fmFiltriHome.Controls.Add(Me.edNumpar)
    Me.fmFiltriHome.Controls.Add(Me.edDataA)
    Me.fmFiltriHome.Controls.Add(Me.lbDaconto)
    Me.fmFiltriHome.Controls.Add(Me.lbNumpar)
    Me.fmFiltriHome.Dock = System.Windows.Forms.DockStyle.Top
    Me.fmFiltriHome.Location = New System.Drawing.Point(0, 0)
    Me.fmFiltriHome.Name = "fmFiltriHome"
    Me.fmFiltriHome.Size = New System.Drawing.Size(676, 152)
    Me.fmFiltriHome.Text = "FILTRI PRINCIPALI"
    ' 
    ' edNumDocEsteso
    ' 
    Me.edNumDocEsteso.Location = New System.Drawing.Point(400, 96)
    Me.edNumDocEsteso.Name = "edNumDocEsteso"
    Me.edNumDocEsteso.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edNumDocEsteso.Properties.Appearance.Options.UseBackColor = True
    Me.edNumDocEsteso.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edNumDocEsteso.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edNumDocEsteso.Properties.AutoHeight = False
    Me.edNumDocEsteso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edNumDocEsteso.Properties.MaxLength = 65536
    Me.edNumDocEsteso.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edNumDocEsteso.Size = New System.Drawing.Size(80, 20)
    ' 
    ' lbNumDocEsteso
    ' 
    Me.lbNumDocEsteso.BackColor = System.Drawing.Color.Transparent
    Me.lbNumDocEsteso.Location = New System.Drawing.Point(304, 96)
    Me.lbNumDocEsteso.Name = "lbNumDocEsteso"
    Me.lbNumDocEsteso.NTSBordeStyle = NTSLabel.NTSBorderStyle.SolText
    Me.lbNumDocEsteso.Size = New System.Drawing.Size(92, 20)
    Me.lbNumDocEsteso.Text = "N° doc. esteso"
    Me.lbNumDocEsteso.UseMnemonic = False
    ' 
    ' cmdRipristinaFiltri
    ' 
    Me.cmdRipristinaFiltri.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdRipristinaFiltri.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.cmdRipristinaFiltri.Location = New System.Drawing.Point(264, 120)
    Me.cmdRipristinaFiltri.Name = "cmdRipristinaFiltri"
    Me.cmdRipristinaFiltri.Size = New System.Drawing.Size(120, 26)
    Me.cmdRipristinaFiltri.Text = "Ripristina filtri"
    ' 
    ' pnDocumento
    ' 
    Me.pnDocumento.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnDocumento.Controls.Add(Me.tsBoll)
    Me.pnDocumento.Location = New System.Drawing.Point(4, 84)
    Me.pnDocumento.Name = "pnDocumento"
    Me.pnDocumento.Size = New System.Drawing.Size(600, 392)
    ' 
    ' tsBoll
    ' 
    Me.tsBoll.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tsBoll.Location = New System.Drawing.Point(0, 0)
    Me.tsBoll.Name = "tsBoll"
    Me.tsBoll.SelectedTabPage = Me.TabPage2
    Me.tsBoll.Size = New System.Drawing.Size(600, 392)
    Me.tsBoll.TabIndex = 45
    Me.tsBoll.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.tpContratti})
    ' 
    ' TabPage2
    ' 
    Me.TabPage2.AllowDrop = True
    Me.TabPage2.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0F)
    Me.TabPage2.Appearance.Header.Options.UseFont = True
    Me.TabPage2.Controls.Add(Me.pnGriglia)
    Me.TabPage2.Controls.Add(Me.pnTCO)
    Me.TabPage2.Controls.Add(Me.pnCorpoRight)
    Me.TabPage2.Enable = True
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Size = New System.Drawing.Size(598, 364)
    Me.TabPage2.Text = "&2 - Corpo"
    ' 
    ' pnGriglia
    ' 
    Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnGriglia.Appearance.Options.UseBackColor = True
    Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnGriglia.Controls.Add(Me.grRighe)
    Me.pnGriglia.Controls.Add(Me.fmBarcodeIn)
    Me.pnGriglia.Controls.Add(Me.fmGrigliaTop)
    Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnGriglia.Location = New System.Drawing.Point(0, 0)
    Me.pnGriglia.Name = "pnGriglia"
    Me.pnGriglia.Size = New System.Drawing.Size(405, 239)
    ' 
    ' grRighe
    ' 
    Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grRighe.Location = New System.Drawing.Point(0, 33)
    Me.grRighe.MainView = Me.grvRighe
    Me.grRighe.Name = "grRighe"
    Me.grRighe.NTSNoRidimensionamentoUltimaColonna = False
    Me.grRighe.Size = New System.Drawing.Size(405, 206)
    Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
    ' 
    ' grvRighe
    ' 
    Me.grvRighe.ActiveFilterEnabled = False
    Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.ec_riga, Me.ec_matric, Me.ec_codart, Me.ec_descr, Me.ec_desint, Me.ec_unmis, Me.ec_colli, Me.ec_ump, Me.ec_quant, Me.ec_preziva, Me.ec_prezvalc, Me.ec_prezzo, Me.ec_scont1, Me.ec_scont2, Me.ec_scont3, Me.ec_scont4, Me.ec_scont5, Me.ec_scont6, Me.ec_scontp, Me.ec_causale, Me.xxo_causale, Me.ec_magaz, Me.xxo_magaz, Me.ec_codagen, Me.xxo_desagen, Me.ec_flprov1val, Me.ec_provv, Me.ec_vprovv, Me.ec_codagen2, Me.xxo_desagen2, Me.ec_flprov2val, Me.ec_provv2, Me.ec_vprovv2, Me.ec_codagen3, Me.xxo_desagen3, Me.ec_flprov3val, Me.ec_provv3, Me.ec_vprovv3, Me.ec_codagen4, Me.xxo_desagen4, Me.ec_flprov4val, Me.ec_provv4, Me.ec_vprovv4, Me.ec_codagen5, Me.xxo_desagen5, Me.ec_flprov5val, Me.ec_provv5, Me.ec_vprovv5, Me.ec_controp, Me.xxo_controp, Me.ec_codiva, Me.xxo_codiva, Me.ec_stasino, Me.ec_codcfam, Me.xxo_codcfam, Me.ec_commeca, Me.xxo_commeca, Me.ec_subcommeca, Me.xxo_subcommeca, Me.ec_ivmid, Me.xxo_lottox, Me.ec_codcena, Me.xxo_codcena, Me.ec_note, Me.ec_causale2, Me.xxo_causale2, Me.ec_magaz2, Me.xxo_magaz2, Me.ec_valore, Me.ec_contocontr, Me.xxo_contocon, Me.ec_codclie, Me.xxo_codclie, Me.ec_misura1, Me.ec_misura2, Me.ec_misura3, Me.xxo_codarfo, Me.ec_perqta, Me.ec_flkit, Me.ec_ktriga, Me.ec_umprz, Me.ec_fase, Me.xxo_fase, Me.ec_pmtaskid, Me.xxo_pmtaskid, Me.xxo_pmqtares, Me.xxo_pmqtarim, Me.xxo_pmvalres, Me.xxo_pmvalrim, Me.ec_pmsalcon, Me.xxo_pmqtadisda, Me.xxo_pmvaldisda, Me.xxo_darave, Me.ec_ubicaz, Me.xxo_codtagl, Me.ec_flprznet, Me.ec_codtpro, Me.xxo_codtpro, Me.ec_datini, Me.ec_datfin, Me.ec_ortipo, Me.ec_oranno, Me.ec_orserie, Me.ec_ornum, Me.ec_orriga, Me.ec_salcon, Me.ec_commen, Me.ec_codnomc, Me.ec_massakg, Me.ec_massaum2, Me.ec_valstat, Me.ec_proorig, Me.ec_percvst, Me.ec_prtipo, Me.ec_pranno, Me.ec_prserie, Me.ec_prnum, Me.ec_prriga, Me.ec_cltipo, Me.ec_clanno, Me.ec_clserie, Me.ec_clnum, Me.ec_clriga, Me.ec_nptipo, Me.ec_npanno, Me.ec_npserie, Me.ec_npnum, Me.ec_npriga, Me.ec_npqtadis, Me.ec_npcoldis, Me.ec_npvaldis, Me.ec_npsalcon, Me.ec_nprcoleva, Me.ec_nprquaeva, Me.ec_nprflevas, Me.ec_nprvalore, Me.xxo_vallordo, Me.ec_actipo, Me.ec_acanno, Me.ec_acserie, Me.ec_acnum, Me.ec_accodiva, Me.ec_cctipo, Me.ec_ccanno, Me.ec_ccserie, Me.ec_ccnum, Me.ec_ccriga, Me.xxo_valrigaic, Me.ec_flcom, Me.ec_flelab, Me.ec_valorev, Me.ec_coddivi, Me.xxo_coddivi, Me.ec_cvtipo, Me.ec_cvanno, Me.ec_cvserie, Me.ec_cvnum, Me.ec_cvriga, Me.xxo_codalt, Me.ec_flprzmod, Me.ec_flsc1mod, Me.ec_flsc2mod, Me.ec_flsc3mod, Me.ec_flsc4mod, Me.ec_flsc5mod, Me.ec_flsc6mod, Me.ec_flprov1mod, Me.ec_flprov2mod, Me.ec_flprov3mod, Me.ec_flprov4mod, Me.ec_flprov5mod, Me.ec_codrepr1, Me.ec_codrepr2, Me.ec_codrepr3, Me.ec_codrepr4, Me.ec_codrepr5, Me.ec_codrepr6, Me.ec_codrepr1out, Me.ec_codrepr2out, Me.ec_codrepr3out, Me.ec_codrepr4out, Me.ec_codrepr5out, Me.ec_codrepr6out, Me.ec_tiporiga, Me.ec_scpercdiff, Me.ec_scvaldiff, Me.ec_prov1percdiff, Me.ec_prov1valdiff, Me.ec_prov2percdiff, Me.ec_prov2valdiff, Me.ec_prov3percdiff, Me.ec_prov3valdiff, Me.ec_prov4percdiff, Me.ec_prov4valdiff, Me.ec_prov5percdiff, Me.ec_prov5valdiff, Me.xxo_valoreiva, Me.xxo_percricarico, Me.xxo_percmargine, Me.xxo_marginevalore, Me.ec_commeca2, Me.xxo_commeca2, Me.ec_subcommeca2, Me.xxo_subcommeca2, Me.ec_ubicaz2, Me.ec_disbas, Me.ec_disbasvers, Me.ec_ciclo, Me.ec_ciclovers, Me.ec_revdis, Me.xxo_prznet, Me.xxo_valorelav, Me.ec_mgainvia, Me.ec_dtvaldb, Me.xxo_art62, Me.ec_scontv, Me.ec_costorel, Me.ec_costoreldt, Me.ec_codarfo, Me.ec_descalcprz, Me.ec_descalcscn, Me.ec_descalcprv, Me.ec_codappa, Me.xx_desappa, Me.ec_ipcltipo, Me.ec_ipclanno, Me.ec_ipclserie, Me.ec_ipclnum, Me.ec_ipclriga, Me.ec_imponiboss, Me.ec_iosspaeorig, Me.ec_aliqoss, Me.ec_paeorigv, Me.ec_lottof, Me.ec_sublottof, Me.ec_statusmes, Me.ec_trattato, Me.ec_qtaorig, Me.ec_magorig, Me.ec_tiporkcar, Me.ec_annocar, Me.ec_seriecar, Me.ec_numcar, Me.ec_rigacar, Me.ec_codcesp, Me.xx_codcesp, Me.ec_codcamc, Me.xx_codcamc, Me.ec_inarqtadis, Me.ec_inarcoldis, Me.ec_inarvaldis, Me.ec_inarcoleva, Me.ec_inarquaeva, Me.ec_inarflevas, Me.ec_elabmes, Me.ec_errormes, Me.xxo_conaicodimb, Me.ec_codutcn, Me.xxo_codutcn, Me.ec_ydeacd})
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
    Me.grvRighe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
    Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvRighe.OptionsView.ShowGroupPanel = False

    Me.xx_sel.AppearanceCell.Options.UseBackColor = True
    Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
    Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_sel.Caption = "Sel."
    Me.xx_sel.Enabled = True
    Me.xx_sel.FieldName = "xx_sel"
    Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_sel.Name = "xx_sel"
    Me.xx_sel.OptionsColumn.AllowEdit = False
    Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.xx_sel.Visible = True
    Me.xx_sel.VisibleIndex = 50

    Me.ec_riga.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.ec_riga.AppearanceCell.Options.UseBackColor = True
    Me.ec_riga.AppearanceCell.Options.UseTextOptions = True
    Me.ec_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_riga.Caption = "Riga"
    Me.ec_riga.Enabled = False
    Me.ec_riga.FieldName = "ec_riga"
    Me.ec_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_riga.Name = "ec_riga"
    Me.ec_riga.OptionsColumn.AllowEdit = False
    Me.ec_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_riga.OptionsColumn.ReadOnly = True
    Me.ec_riga.OptionsFilter.AllowFilter = False
    Me.ec_riga.Visible = True
    Me.ec_riga.VisibleIndex = 0
    Me.ec_riga.Width = 32

    Me.ec_matric.AppearanceCell.Options.UseBackColor = True
    Me.ec_matric.AppearanceCell.Options.UseTextOptions = True
    Me.ec_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_matric.Caption = "Barcode"
    Me.ec_matric.Enabled = True
    Me.ec_matric.FieldName = "ec_matric"
    Me.ec_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_matric.Name = "ec_matric"
    Me.ec_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_matric.OptionsFilter.AllowFilter = False
    Me.ec_matric.Width = 73

    Me.ec_codart.AppearanceCell.Options.UseBackColor = True
    Me.ec_codart.AppearanceCell.Options.UseTextOptions = True
    Me.ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_codart.Caption = "Cod. Art."
    Me.ec_codart.Enabled = True
    Me.ec_codart.FieldName = "ec_codart"
    Me.ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_codart.Name = "ec_codart"
    Me.ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_codart.OptionsFilter.AllowFilter = False
    Me.ec_codart.Visible = True
    Me.ec_codart.VisibleIndex = 1
    Me.ec_codart.Width = 64

    Me.ec_descr.AppearanceCell.Options.UseBackColor = True
    Me.ec_descr.AppearanceCell.Options.UseTextOptions = True
    Me.ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_descr.Caption = "Descrizione"
    Me.ec_descr.Enabled = True
    Me.ec_descr.FieldName = "ec_descr"
    Me.ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_descr.Name = "ec_descr"
    Me.ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_descr.OptionsFilter.AllowFilter = False
    Me.ec_descr.Visible = True
    Me.ec_descr.VisibleIndex = 2
    Me.ec_descr.Width = 139

    Me.ec_desint.AppearanceCell.Options.UseBackColor = True
    Me.ec_desint.AppearanceCell.Options.UseTextOptions = True
    Me.ec_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_desint.Caption = "Descr.interna"
    Me.ec_desint.Enabled = True
    Me.ec_desint.FieldName = "ec_desint"
    Me.ec_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_desint.Name = "ec_desint"
    Me.ec_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_desint.OptionsFilter.AllowFilter = False
    Me.ec_desint.Width = 126

    Me.ec_unmis.AppearanceCell.Options.UseBackColor = True
    Me.ec_unmis.AppearanceCell.Options.UseTextOptions = True
    Me.ec_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_unmis.Caption = "U.M."
    Me.ec_unmis.Enabled = True
    Me.ec_unmis.FieldName = "ec_unmis"
    Me.ec_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_unmis.Name = "ec_unmis"
    Me.ec_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_unmis.OptionsFilter.AllowFilter = False
    Me.ec_unmis.Visible = True
    Me.ec_unmis.VisibleIndex = 3
    Me.ec_unmis.Width = 39

    Me.ec_colli.AppearanceCell.Options.UseBackColor = True
    Me.ec_colli.AppearanceCell.Options.UseTextOptions = True
    Me.ec_colli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_colli.Caption = "Colli"
    Me.ec_colli.Enabled = True
    Me.ec_colli.FieldName = "ec_colli"
    Me.ec_colli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_colli.Name = "ec_colli"
    Me.ec_colli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_colli.OptionsFilter.AllowFilter = False
    Me.ec_colli.Visible = True
    Me.ec_colli.VisibleIndex = 4
    Me.ec_colli.Width = 54

    Me.ec_ump.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.ec_ump.AppearanceCell.Options.UseBackColor = True
    Me.ec_ump.AppearanceCell.Options.UseTextOptions = True
    Me.ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_ump.Caption = "UMP"
    Me.ec_ump.Enabled = False
    Me.ec_ump.FieldName = "ec_ump"
    Me.ec_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_ump.Name = "ec_ump"
    Me.ec_ump.OptionsColumn.AllowEdit = False
    Me.ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_ump.OptionsColumn.ReadOnly = True
    Me.ec_ump.OptionsFilter.AllowFilter = False
    Me.ec_ump.Visible = True
    Me.ec_ump.VisibleIndex = 5

    Me.ec_quant.AppearanceCell.Options.UseBackColor = True
    Me.ec_quant.AppearanceCell.Options.UseTextOptions = True
    Me.ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_quant.Caption = "Q.tà"
    Me.ec_quant.Enabled = True
    Me.ec_quant.FieldName = "ec_quant"
    Me.ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_quant.Name = "ec_quant"
    Me.ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_quant.OptionsFilter.AllowFilter = False
    Me.ec_quant.Visible = True
    Me.ec_quant.VisibleIndex = 6

    Me.ec_preziva.AppearanceCell.Options.UseBackColor = True
    Me.ec_preziva.AppearanceCell.Options.UseTextOptions = True
    Me.ec_preziva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_preziva.Caption = "Prezzo IVA inc."
    Me.ec_preziva.Enabled = True
    Me.ec_preziva.FieldName = "ec_preziva"
    Me.ec_preziva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_preziva.Name = "ec_preziva"
    Me.ec_preziva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_preziva.OptionsFilter.AllowFilter = False

    Me.ec_prezvalc.AppearanceCell.Options.UseBackColor = True
    Me.ec_prezvalc.AppearanceCell.Options.UseTextOptions = True
    Me.ec_prezvalc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_prezvalc.Caption = "Prezzo valuta"
    Me.ec_prezvalc.Enabled = True
    Me.ec_prezvalc.FieldName = "ec_prezvalc"
    Me.ec_prezvalc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_prezvalc.Name = "ec_prezvalc"
    Me.ec_prezvalc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_prezvalc.OptionsFilter.AllowFilter = False

    Me.ec_prezzo.AppearanceCell.Options.UseBackColor = True
    Me.ec_prezzo.AppearanceCell.Options.UseTextOptions = True
    Me.ec_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_prezzo.Caption = "Prezzo"
    Me.ec_prezzo.Enabled = True
    Me.ec_prezzo.FieldName = "ec_prezzo"
    Me.ec_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ec_prezzo.Name = "ec_prezzo"
    Me.ec_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.ec_prezzo.OptionsFilter.AllowFilter = False
    Me.ec_prezzo.Visible = True
    Me.ec_prezzo.VisibleIndex = 7

    Me.ec_scont1.AppearanceCell.Options.UseBackColor = True
    Me.ec_scont1.AppearanceCell.Options.UseTextOptions = True
    Me.ec_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.ec_scont1.Caption = "Sconto 1"
    Me.ec_scont1.Enabled = True
    Me.ec_scont1.FieldName = "ec_scont1"
    Me.ec_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
  End Sub
End Class
