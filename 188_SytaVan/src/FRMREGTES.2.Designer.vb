Partial Class FRMREGTES
    Inherits FRM__CHIL

#Region "Codice generato da Progettazione Windows Form"
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREGTES))
        Me.grGtes = New SytaVan.NTSGrid
        Me.grvGtes = New SytaVan.NTSGridView
        Me.ret_codtes = New SytaVan.NTSGridColumn
        Me.ret_destes = New SytaVan.NTSGridColumn
        Me.ret_barcode = New SytaVan.NTSGridColumn
        Me.ret_intest = New SytaVan.NTSGridColumn
        Me.ret_codrett = New SytaVan.NTSGridColumn
        Me.xx_codrett = New SytaVan.NTSGridColumn
        Me.ret_dtscad = New SytaVan.NTSGridColumn
        Me.ret_tescoll = New SytaVan.NTSGridColumn
        Me.xx_tescoll = New SytaVan.NTSGridColumn
        Me.xx_prepagata = New SytaVan.NTSGridColumn
        Me.pnPulsanti = New SytaVan.NTSPanel
        Me.cmdDuplica = New SytaVan.NTSButton
        Me.ckMostraTutti = New SytaVan.NTSCheckBox
        Me.cmdCancellaPromo = New SytaVan.NTSButton
        Me.cmdRipristinaPromo = New SytaVan.NTSButton
        Me.cmdSalvaPromo = New SytaVan.NTSButton
        Me.cmdCancella = New SytaVan.NTSButton
        Me.cmdNuovo = New SytaVan.NTSButton
        Me.cmdZoom = New SytaVan.NTSButton
        Me.cmdRipristina = New SytaVan.NTSButton
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdSalva = New SytaVan.NTSButton
        Me.pnDett = New SytaVan.NTSPanel
        Me.cmdCreaTipt = New SytaVan.NTSButton
        Me.fmNote = New SytaVan.NTSGroupBox
        Me.edRet_note = New SytaVan.NTSMemoBox
        Me.edRet_dtscad = New SytaVan.NTSTextBoxData
        Me.edRet_dtiniz = New SytaVan.NTSTextBoxData
        Me.edRet_coddest = New SytaVan.NTSTextBoxNum
        Me.edRet_tescoll = New SytaVan.NTSTextBoxNum
        Me.edRet_codrett = New SytaVan.NTSTextBoxNum
        Me.edRet_codtes = New SytaVan.NTSTextBoxNum
        Me.edRet_barcode = New SytaVan.NTSTextBoxStr
        Me.lbRet_barcode = New SytaVan.NTSLabel
        Me.lbXx_coddest = New SytaVan.NTSLabel
        Me.edRet_intest = New SytaVan.NTSTextBoxStr
        Me.lbXx_tescoll = New SytaVan.NTSLabel
        Me.lbRet_intest = New SytaVan.NTSLabel
        Me.lbRet_coddest = New SytaVan.NTSLabel
        Me.lbXx_codrett = New SytaVan.NTSLabel
        Me.lbRet_tescoll = New SytaVan.NTSLabel
        Me.edRet_destes = New SytaVan.NTSTextBoxStr
        Me.lbRet_codrett = New SytaVan.NTSLabel
        Me.lbRet_destes = New SytaVan.NTSLabel
        Me.lbRet_dtiniz = New SytaVan.NTSLabel
        Me.lbRet_dtscad = New SytaVan.NTSLabel
        Me.lbRet_codtes = New SytaVan.NTSLabel
        Me.fmPromozioni = New SytaVan.NTSGroupBox
        Me.grLink = New SytaVan.NTSGrid
        Me.grvLink = New SytaVan.NTSGridView
        Me.rel_codrepr = New SytaVan.NTSGridColumn
        Me.xx_desrepr = New SytaVan.NTSGridColumn
        Me.rel_abilitato = New SytaVan.NTSGridColumn
        Me.rel_prior = New SytaVan.NTSGridColumn
        Me.xx_tipopr = New SytaVan.NTSGridColumn
        Me.xx_datini = New SytaVan.NTSGridColumn
        Me.xx_datfin = New SytaVan.NTSGridColumn
        Me.xx_fllun = New SytaVan.NTSGridColumn
        Me.xx_flmar = New SytaVan.NTSGridColumn
        Me.xx_flmer = New SytaVan.NTSGridColumn
        Me.xx_flgio = New SytaVan.NTSGridColumn
        Me.xx_flven = New SytaVan.NTSGridColumn
        Me.xx_flsab = New SytaVan.NTSGridColumn
        Me.xx_fldom = New SytaVan.NTSGridColumn
        Me.xx_valmin = New SytaVan.NTSGridColumn
        Me.xx_qtaric = New SytaVan.NTSGridColumn
        Me.xx_valric = New SytaVan.NTSGridColumn
        Me.xx_ptiacc = New SytaVan.NTSGridColumn
        Me.xx_artomg = New SytaVan.NTSGridColumn
        Me.xx_artqta = New SytaVan.NTSGridColumn
        Me.xx_lsaromg = New SytaVan.NTSGridColumn
        Me.xx_fltutti = New SytaVan.NTSGridColumn
        Me.xx_codart = New SytaVan.NTSGridColumn
        Me.xx_codlsar = New SytaVan.NTSGridColumn
        Me.xx_gruppo = New SytaVan.NTSGridColumn
        Me.xx_sotgru = New SytaVan.NTSGridColumn
        Me.xx_codcfam = New SytaVan.NTSGridColumn
        Me.xx_note = New SytaVan.NTSGridColumn
        Me.xx_orini = New SytaVan.NTSGridColumn
        Me.xx_orfin = New SytaVan.NTSGridColumn
        Me.xx_codrere = New SytaVan.NTSGridColumn
        Me.xx_sconto = New SytaVan.NTSGridColumn
        Me.xx_scontv = New SytaVan.NTSGridColumn
        Me.xx_codlist = New SytaVan.NTSGridColumn
        Me.xx_quantm = New SytaVan.NTSGridColumn
        Me.xx_quantn = New SytaVan.NTSGridColumn
        Me.xx_npromo = New SytaVan.NTSGridColumn
        Me.xx_nprdoc = New SytaVan.NTSGridColumn
        Me.xx_nprclie = New SytaVan.NTSGridColumn
        Me.xx_flnosconti = New SytaVan.NTSGridColumn
        Me.xx_flscontsup = New SytaVan.NTSGridColumn
        Me.xx_codstab = New SytaVan.NTSGridColumn
        Me.xx_scont1 = New SytaVan.NTSGridColumn
        Me.xx_scont2 = New SytaVan.NTSGridColumn
        Me.xx_scont3 = New SytaVan.NTSGridColumn
        Me.xx_scont4 = New SytaVan.NTSGridColumn
        Me.xx_scont5 = New SytaVan.NTSGridColumn
        Me.xx_scont6 = New SytaVan.NTSGridColumn
        Me.xx_valomg = New SytaVan.NTSGridColumn
        Me.pnTessere = New SytaVan.NTSPanel
        Me.fmCondDiff = New SytaVan.NTSGroupBox
        Me.edRet_destgruppo = New SytaVan.NTSTextBoxNum
        Me.edRet_contogruppo = New SytaVan.NTSTextBoxNum
        Me.lbXx_destgruppo = New SytaVan.NTSLabel
        Me.lbXx_contogruppo = New SytaVan.NTSLabel
        Me.lbDestGruppo = New SytaVan.NTSLabel
        Me.lbContoGruppo = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grGtes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvGtes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPulsanti.SuspendLayout()
        CType(Me.ckMostraTutti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDett, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDett.SuspendLayout()
        CType(Me.fmNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmNote.SuspendLayout()
        CType(Me.edRet_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_dtscad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_dtiniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_tescoll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_codrett.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_codtes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_barcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_intest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_destes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPromozioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPromozioni.SuspendLayout()
        CType(Me.grLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTessere, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTessere.SuspendLayout()
        CType(Me.fmCondDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCondDiff.SuspendLayout()
        CType(Me.edRet_destgruppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRet_contogruppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grGtes
        '
        Me.grGtes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grGtes.EmbeddedNavigator.Name = ""
        Me.grGtes.Location = New System.Drawing.Point(0, 0)
        Me.grGtes.MainView = Me.grvGtes
        Me.grGtes.Name = "grGtes"
        Me.grGtes.Size = New System.Drawing.Size(252, 321)
        Me.grGtes.TabIndex = 5
        Me.grGtes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGtes})
        '
        'grvGtes
        '
        Me.grvGtes.ActiveFilterEnabled = False
        Me.grvGtes.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ret_codtes, Me.ret_destes, Me.ret_barcode, Me.ret_intest, Me.ret_codrett, Me.xx_codrett, Me.ret_dtscad, Me.ret_tescoll, Me.xx_tescoll, Me.xx_prepagata})
        Me.grvGtes.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvGtes.Enabled = False
        Me.grvGtes.GridControl = Me.grGtes
        Me.grvGtes.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvGtes.MinRowHeight = 14
        Me.grvGtes.Name = "grvGtes"
        Me.grvGtes.NTSAllowDelete = True
        Me.grvGtes.NTSAllowInsert = True
        Me.grvGtes.NTSAllowUpdate = True
        Me.grvGtes.NTSMenuContext = Nothing
        Me.grvGtes.OptionsBehavior.Editable = False
        Me.grvGtes.OptionsCustomization.AllowRowSizing = True
        Me.grvGtes.OptionsFilter.AllowFilterEditor = False
        Me.grvGtes.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvGtes.OptionsNavigation.UseTabKey = False
        Me.grvGtes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvGtes.OptionsView.ColumnAutoWidth = False
        Me.grvGtes.OptionsView.EnableAppearanceEvenRow = True
        Me.grvGtes.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvGtes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvGtes.OptionsView.ShowGroupPanel = False
        Me.grvGtes.RowHeight = 16
        '
        'ret_codtes
        '
        Me.ret_codtes.AppearanceCell.Options.UseBackColor = True
        Me.ret_codtes.AppearanceCell.Options.UseTextOptions = True
        Me.ret_codtes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_codtes.Caption = "Codice"
        Me.ret_codtes.Enabled = True
        Me.ret_codtes.FieldName = "ret_codtes"
        Me.ret_codtes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_codtes.Name = "ret_codtes"
        Me.ret_codtes.NTSRepositoryComboBox = Nothing
        Me.ret_codtes.NTSRepositoryItemCheck = Nothing
        Me.ret_codtes.NTSRepositoryItemMemo = Nothing
        Me.ret_codtes.NTSRepositoryItemText = Nothing
        Me.ret_codtes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_codtes.OptionsFilter.AllowFilter = False
        Me.ret_codtes.Visible = True
        Me.ret_codtes.VisibleIndex = 0
        Me.ret_codtes.Width = 69
        '
        'ret_destes
        '
        Me.ret_destes.AppearanceCell.Options.UseBackColor = True
        Me.ret_destes.AppearanceCell.Options.UseTextOptions = True
        Me.ret_destes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_destes.Caption = "Descrizione"
        Me.ret_destes.Enabled = True
        Me.ret_destes.FieldName = "ret_destes"
        Me.ret_destes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_destes.Name = "ret_destes"
        Me.ret_destes.NTSRepositoryComboBox = Nothing
        Me.ret_destes.NTSRepositoryItemCheck = Nothing
        Me.ret_destes.NTSRepositoryItemMemo = Nothing
        Me.ret_destes.NTSRepositoryItemText = Nothing
        Me.ret_destes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_destes.OptionsFilter.AllowFilter = False
        Me.ret_destes.Visible = True
        Me.ret_destes.VisibleIndex = 1
        Me.ret_destes.Width = 70
        '
        'ret_barcode
        '
        Me.ret_barcode.AppearanceCell.Options.UseBackColor = True
        Me.ret_barcode.AppearanceCell.Options.UseTextOptions = True
        Me.ret_barcode.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_barcode.Caption = "Barcode"
        Me.ret_barcode.Enabled = True
        Me.ret_barcode.FieldName = "ret_barcode"
        Me.ret_barcode.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_barcode.Name = "ret_barcode"
        Me.ret_barcode.NTSRepositoryComboBox = Nothing
        Me.ret_barcode.NTSRepositoryItemCheck = Nothing
        Me.ret_barcode.NTSRepositoryItemMemo = Nothing
        Me.ret_barcode.NTSRepositoryItemText = Nothing
        Me.ret_barcode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_barcode.OptionsFilter.AllowFilter = False
        Me.ret_barcode.Width = 167
        '
        'ret_intest
        '
        Me.ret_intest.AppearanceCell.Options.UseBackColor = True
        Me.ret_intest.AppearanceCell.Options.UseTextOptions = True
        Me.ret_intest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_intest.Caption = "Intestatario"
        Me.ret_intest.Enabled = True
        Me.ret_intest.FieldName = "ret_intest"
        Me.ret_intest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_intest.Name = "ret_intest"
        Me.ret_intest.NTSRepositoryComboBox = Nothing
        Me.ret_intest.NTSRepositoryItemCheck = Nothing
        Me.ret_intest.NTSRepositoryItemMemo = Nothing
        Me.ret_intest.NTSRepositoryItemText = Nothing
        Me.ret_intest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_intest.OptionsFilter.AllowFilter = False
        Me.ret_intest.Width = 182
        '
        'ret_codrett
        '
        Me.ret_codrett.AppearanceCell.Options.UseBackColor = True
        Me.ret_codrett.AppearanceCell.Options.UseTextOptions = True
        Me.ret_codrett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_codrett.Caption = "Tipo tessera"
        Me.ret_codrett.Enabled = True
        Me.ret_codrett.FieldName = "ret_codrett"
        Me.ret_codrett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_codrett.Name = "ret_codrett"
        Me.ret_codrett.NTSRepositoryComboBox = Nothing
        Me.ret_codrett.NTSRepositoryItemCheck = Nothing
        Me.ret_codrett.NTSRepositoryItemMemo = Nothing
        Me.ret_codrett.NTSRepositoryItemText = Nothing
        Me.ret_codrett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_codrett.OptionsFilter.AllowFilter = False
        Me.ret_codrett.Width = 70
        '
        'xx_codrett
        '
        Me.xx_codrett.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrett.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codrett.Caption = "Descr. tipo tessera"
        Me.xx_codrett.Enabled = True
        Me.xx_codrett.FieldName = "xx_codrett"
        Me.xx_codrett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codrett.Name = "xx_codrett"
        Me.xx_codrett.NTSRepositoryComboBox = Nothing
        Me.xx_codrett.NTSRepositoryItemCheck = Nothing
        Me.xx_codrett.NTSRepositoryItemMemo = Nothing
        Me.xx_codrett.NTSRepositoryItemText = Nothing
        Me.xx_codrett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codrett.OptionsFilter.AllowFilter = False
        '
        'ret_dtscad
        '
        Me.ret_dtscad.AppearanceCell.Options.UseBackColor = True
        Me.ret_dtscad.AppearanceCell.Options.UseTextOptions = True
        Me.ret_dtscad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_dtscad.Caption = "Data Scadenza"
        Me.ret_dtscad.Enabled = True
        Me.ret_dtscad.FieldName = "ret_dtscad"
        Me.ret_dtscad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_dtscad.Name = "ret_dtscad"
        Me.ret_dtscad.NTSRepositoryComboBox = Nothing
        Me.ret_dtscad.NTSRepositoryItemCheck = Nothing
        Me.ret_dtscad.NTSRepositoryItemMemo = Nothing
        Me.ret_dtscad.NTSRepositoryItemText = Nothing
        Me.ret_dtscad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_dtscad.OptionsFilter.AllowFilter = False
        Me.ret_dtscad.Width = 70
        '
        'ret_tescoll
        '
        Me.ret_tescoll.AppearanceCell.Options.UseBackColor = True
        Me.ret_tescoll.AppearanceCell.Options.UseTextOptions = True
        Me.ret_tescoll.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ret_tescoll.Caption = "Tessera accumulo punti"
        Me.ret_tescoll.Enabled = True
        Me.ret_tescoll.FieldName = "ret_tescoll"
        Me.ret_tescoll.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ret_tescoll.Name = "ret_tescoll"
        Me.ret_tescoll.NTSRepositoryComboBox = Nothing
        Me.ret_tescoll.NTSRepositoryItemCheck = Nothing
        Me.ret_tescoll.NTSRepositoryItemMemo = Nothing
        Me.ret_tescoll.NTSRepositoryItemText = Nothing
        Me.ret_tescoll.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ret_tescoll.OptionsFilter.AllowFilter = False
        '
        'xx_tescoll
        '
        Me.xx_tescoll.AppearanceCell.Options.UseBackColor = True
        Me.xx_tescoll.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tescoll.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tescoll.Caption = "Descr. tess. accumulo punti"
        Me.xx_tescoll.Enabled = True
        Me.xx_tescoll.FieldName = "xx_tescoll"
        Me.xx_tescoll.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tescoll.Name = "xx_tescoll"
        Me.xx_tescoll.NTSRepositoryComboBox = Nothing
        Me.xx_tescoll.NTSRepositoryItemCheck = Nothing
        Me.xx_tescoll.NTSRepositoryItemMemo = Nothing
        Me.xx_tescoll.NTSRepositoryItemText = Nothing
        Me.xx_tescoll.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tescoll.OptionsFilter.AllowFilter = False
        '
        'xx_prepagata
        '
        Me.xx_prepagata.AppearanceCell.Options.UseBackColor = True
        Me.xx_prepagata.AppearanceCell.Options.UseTextOptions = True
        Me.xx_prepagata.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_prepagata.Caption = "Prepagata"
        Me.xx_prepagata.Enabled = True
        Me.xx_prepagata.FieldName = "xx_prepagata"
        Me.xx_prepagata.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_prepagata.Name = "xx_prepagata"
        Me.xx_prepagata.NTSRepositoryComboBox = Nothing
        Me.xx_prepagata.NTSRepositoryItemCheck = Nothing
        Me.xx_prepagata.NTSRepositoryItemMemo = Nothing
        Me.xx_prepagata.NTSRepositoryItemText = Nothing
        Me.xx_prepagata.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_prepagata.OptionsFilter.AllowFilter = False
        '
        'pnPulsanti
        '
        Me.pnPulsanti.AllowDrop = True
        Me.pnPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPulsanti.Appearance.Options.UseBackColor = True
        Me.pnPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPulsanti.Controls.Add(Me.cmdDuplica)
        Me.pnPulsanti.Controls.Add(Me.ckMostraTutti)
        Me.pnPulsanti.Controls.Add(Me.cmdCancellaPromo)
        Me.pnPulsanti.Controls.Add(Me.cmdRipristinaPromo)
        Me.pnPulsanti.Controls.Add(Me.cmdSalvaPromo)
        Me.pnPulsanti.Controls.Add(Me.cmdCancella)
        Me.pnPulsanti.Controls.Add(Me.cmdNuovo)
        Me.pnPulsanti.Controls.Add(Me.cmdZoom)
        Me.pnPulsanti.Controls.Add(Me.cmdRipristina)
        Me.pnPulsanti.Controls.Add(Me.cmdEsci)
        Me.pnPulsanti.Controls.Add(Me.cmdSalva)
        Me.pnPulsanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPulsanti.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnPulsanti.Location = New System.Drawing.Point(0, 0)
        Me.pnPulsanti.Name = "pnPulsanti"
        Me.pnPulsanti.NTSActiveTrasparency = True
        Me.pnPulsanti.Size = New System.Drawing.Size(774, 56)
        Me.pnPulsanti.TabIndex = 604
        Me.pnPulsanti.Text = "NtsPanel1"
        '
        'cmdDuplica
        '
        Me.cmdDuplica.AllowFocus = False
        Me.cmdDuplica.Appearance.Options.UseTextOptions = True
        Me.cmdDuplica.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDuplica.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdDuplica.Image = CType(resources.GetObject("cmdDuplica.Image"), System.Drawing.Image)
        Me.cmdDuplica.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDuplica.ImagePath = ""
        Me.cmdDuplica.ImageText = "Duplica"
        Me.cmdDuplica.Location = New System.Drawing.Point(554, 3)
        Me.cmdDuplica.Name = "cmdDuplica"
        Me.cmdDuplica.NTSContextMenu = Nothing
        Me.cmdDuplica.Size = New System.Drawing.Size(60, 50)
        Me.cmdDuplica.TabIndex = 20
        Me.cmdDuplica.TabStop = False
        Me.cmdDuplica.Text = "Duplica"
        '
        'ckMostraTutti
        '
        Me.ckMostraTutti.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.ckMostraTutti.Location = New System.Drawing.Point(618, 16)
        Me.ckMostraTutti.Name = "ckMostraTutti"
        Me.ckMostraTutti.NTSCheckValue = "S"
        Me.ckMostraTutti.NTSUnCheckValue = "N"
        Me.ckMostraTutti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMostraTutti.Properties.Appearance.Options.UseBackColor = True
        Me.ckMostraTutti.Properties.AutoHeight = False
        Me.ckMostraTutti.Properties.Caption = "Mostra Tutti"
        Me.ckMostraTutti.Size = New System.Drawing.Size(85, 25)
        Me.ckMostraTutti.TabIndex = 19
        '
        'cmdCancellaPromo
        '
        Me.cmdCancellaPromo.AllowFocus = False
        Me.cmdCancellaPromo.Appearance.Options.UseTextOptions = True
        Me.cmdCancellaPromo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancellaPromo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCancellaPromo.Image = CType(resources.GetObject("cmdCancellaPromo.Image"), System.Drawing.Image)
        Me.cmdCancellaPromo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancellaPromo.ImagePath = ""
        Me.cmdCancellaPromo.ImageText = "Cancella Pr."
        Me.cmdCancellaPromo.Location = New System.Drawing.Point(469, 3)
        Me.cmdCancellaPromo.Name = "cmdCancellaPromo"
        Me.cmdCancellaPromo.NTSContextMenu = Nothing
        Me.cmdCancellaPromo.Size = New System.Drawing.Size(60, 50)
        Me.cmdCancellaPromo.TabIndex = 18
        Me.cmdCancellaPromo.TabStop = False
        Me.cmdCancellaPromo.Text = "Cancella Promo"
        '
        'cmdRipristinaPromo
        '
        Me.cmdRipristinaPromo.AllowFocus = False
        Me.cmdRipristinaPromo.Appearance.Options.UseTextOptions = True
        Me.cmdRipristinaPromo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRipristinaPromo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdRipristinaPromo.Image = CType(resources.GetObject("cmdRipristinaPromo.Image"), System.Drawing.Image)
        Me.cmdRipristinaPromo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRipristinaPromo.ImagePath = ""
        Me.cmdRipristinaPromo.ImageText = "Riprist. Pr."
        Me.cmdRipristinaPromo.Location = New System.Drawing.Point(406, 3)
        Me.cmdRipristinaPromo.Name = "cmdRipristinaPromo"
        Me.cmdRipristinaPromo.NTSContextMenu = Nothing
        Me.cmdRipristinaPromo.Size = New System.Drawing.Size(60, 50)
        Me.cmdRipristinaPromo.TabIndex = 17
        Me.cmdRipristinaPromo.TabStop = False
        Me.cmdRipristinaPromo.Text = "Ripristina Promo"
        '
        'cmdSalvaPromo
        '
        Me.cmdSalvaPromo.AllowFocus = False
        Me.cmdSalvaPromo.Appearance.Options.UseTextOptions = True
        Me.cmdSalvaPromo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalvaPromo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSalvaPromo.Image = CType(resources.GetObject("cmdSalvaPromo.Image"), System.Drawing.Image)
        Me.cmdSalvaPromo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalvaPromo.ImagePath = ""
        Me.cmdSalvaPromo.ImageText = "Salva Pr."
        Me.cmdSalvaPromo.Location = New System.Drawing.Point(343, 3)
        Me.cmdSalvaPromo.Name = "cmdSalvaPromo"
        Me.cmdSalvaPromo.NTSContextMenu = Nothing
        Me.cmdSalvaPromo.Size = New System.Drawing.Size(60, 50)
        Me.cmdSalvaPromo.TabIndex = 16
        Me.cmdSalvaPromo.TabStop = False
        Me.cmdSalvaPromo.Text = "Salva Promo"
        '
        'cmdCancella
        '
        Me.cmdCancella.AllowFocus = False
        Me.cmdCancella.Appearance.Options.UseTextOptions = True
        Me.cmdCancella.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancella.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancella.ImagePath = ""
        Me.cmdCancella.ImageText = "Cancella"
        Me.cmdCancella.Location = New System.Drawing.Point(192, 3)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.NTSContextMenu = Nothing
        Me.cmdCancella.Size = New System.Drawing.Size(60, 50)
        Me.cmdCancella.TabIndex = 15
        Me.cmdCancella.TabStop = False
        Me.cmdCancella.Text = "Cancella"
        '
        'cmdNuovo
        '
        Me.cmdNuovo.AllowFocus = False
        Me.cmdNuovo.Appearance.Options.UseTextOptions = True
        Me.cmdNuovo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNuovo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdNuovo.Image = CType(resources.GetObject("cmdNuovo.Image"), System.Drawing.Image)
        Me.cmdNuovo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNuovo.ImagePath = ""
        Me.cmdNuovo.ImageText = "Nuovo"
        Me.cmdNuovo.Location = New System.Drawing.Point(3, 3)
        Me.cmdNuovo.Name = "cmdNuovo"
        Me.cmdNuovo.NTSContextMenu = Nothing
        Me.cmdNuovo.Size = New System.Drawing.Size(60, 50)
        Me.cmdNuovo.TabIndex = 14
        Me.cmdNuovo.TabStop = False
        Me.cmdNuovo.Text = "Nuovo"
        '
        'cmdZoom
        '
        Me.cmdZoom.AllowFocus = False
        Me.cmdZoom.Appearance.Options.UseTextOptions = True
        Me.cmdZoom.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdZoom.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdZoom.Image = CType(resources.GetObject("cmdZoom.Image"), System.Drawing.Image)
        Me.cmdZoom.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdZoom.ImagePath = ""
        Me.cmdZoom.ImageText = "Zoom"
        Me.cmdZoom.Location = New System.Drawing.Point(255, 3)
        Me.cmdZoom.Name = "cmdZoom"
        Me.cmdZoom.NTSContextMenu = Nothing
        Me.cmdZoom.Size = New System.Drawing.Size(60, 50)
        Me.cmdZoom.TabIndex = 13
        Me.cmdZoom.TabStop = False
        Me.cmdZoom.Text = "Zoom"
        '
        'cmdRipristina
        '
        Me.cmdRipristina.AllowFocus = False
        Me.cmdRipristina.Appearance.Options.UseTextOptions = True
        Me.cmdRipristina.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRipristina.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdRipristina.Image = CType(resources.GetObject("cmdRipristina.Image"), System.Drawing.Image)
        Me.cmdRipristina.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRipristina.ImagePath = ""
        Me.cmdRipristina.ImageText = "Ripristina"
        Me.cmdRipristina.Location = New System.Drawing.Point(129, 3)
        Me.cmdRipristina.Name = "cmdRipristina"
        Me.cmdRipristina.NTSContextMenu = Nothing
        Me.cmdRipristina.Size = New System.Drawing.Size(60, 50)
        Me.cmdRipristina.TabIndex = 12
        Me.cmdRipristina.TabStop = False
        Me.cmdRipristina.Text = "Ripristina"
        '
        'cmdEsci
        '
        Me.cmdEsci.AllowFocus = False
        Me.cmdEsci.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(708, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(60, 50)
        Me.cmdEsci.TabIndex = 11
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'cmdSalva
        '
        Me.cmdSalva.AllowFocus = False
        Me.cmdSalva.Appearance.Options.UseTextOptions = True
        Me.cmdSalva.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalva.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalva.ImagePath = ""
        Me.cmdSalva.ImageText = "Salva"
        Me.cmdSalva.Location = New System.Drawing.Point(66, 3)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.NTSContextMenu = Nothing
        Me.cmdSalva.Size = New System.Drawing.Size(60, 50)
        Me.cmdSalva.TabIndex = 10
        Me.cmdSalva.TabStop = False
        Me.cmdSalva.Text = "Salva"
        '
        'pnDett
        '
        Me.pnDett.AllowDrop = True
        Me.pnDett.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDett.Appearance.Options.UseBackColor = True
        Me.pnDett.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnDett.Controls.Add(Me.fmCondDiff)
        Me.pnDett.Controls.Add(Me.cmdCreaTipt)
        Me.pnDett.Controls.Add(Me.fmNote)
        Me.pnDett.Controls.Add(Me.edRet_dtscad)
        Me.pnDett.Controls.Add(Me.edRet_dtiniz)
        Me.pnDett.Controls.Add(Me.edRet_coddest)
        Me.pnDett.Controls.Add(Me.edRet_tescoll)
        Me.pnDett.Controls.Add(Me.edRet_codrett)
        Me.pnDett.Controls.Add(Me.edRet_codtes)
        Me.pnDett.Controls.Add(Me.edRet_barcode)
        Me.pnDett.Controls.Add(Me.lbRet_barcode)
        Me.pnDett.Controls.Add(Me.lbXx_coddest)
        Me.pnDett.Controls.Add(Me.edRet_intest)
        Me.pnDett.Controls.Add(Me.lbXx_tescoll)
        Me.pnDett.Controls.Add(Me.lbRet_intest)
        Me.pnDett.Controls.Add(Me.lbRet_coddest)
        Me.pnDett.Controls.Add(Me.lbXx_codrett)
        Me.pnDett.Controls.Add(Me.lbRet_tescoll)
        Me.pnDett.Controls.Add(Me.edRet_destes)
        Me.pnDett.Controls.Add(Me.lbRet_codrett)
        Me.pnDett.Controls.Add(Me.lbRet_destes)
        Me.pnDett.Controls.Add(Me.lbRet_dtiniz)
        Me.pnDett.Controls.Add(Me.lbRet_dtscad)
        Me.pnDett.Controls.Add(Me.lbRet_codtes)
        Me.pnDett.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnDett.Location = New System.Drawing.Point(252, 0)
        Me.pnDett.Name = "pnDett"
        Me.pnDett.NTSActiveTrasparency = True
        Me.pnDett.Size = New System.Drawing.Size(522, 321)
        Me.pnDett.TabIndex = 605
        Me.pnDett.Text = "NtsPanel1"
        '
        'cmdCreaTipt
        '
        Me.cmdCreaTipt.ImagePath = ""
        Me.cmdCreaTipt.ImageText = ""
        Me.cmdCreaTipt.Location = New System.Drawing.Point(446, 74)
        Me.cmdCreaTipt.Name = "cmdCreaTipt"
        Me.cmdCreaTipt.NTSContextMenu = Nothing
        Me.cmdCreaTipt.Size = New System.Drawing.Size(70, 26)
        Me.cmdCreaTipt.TabIndex = 7
        Me.cmdCreaTipt.Text = "Crea Tipo"
        '
        'fmNote
        '
        Me.fmNote.AllowDrop = True
        Me.fmNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.fmNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmNote.Appearance.Options.UseBackColor = True
        Me.fmNote.Controls.Add(Me.edRet_note)
        Me.fmNote.Location = New System.Drawing.Point(0, 244)
        Me.fmNote.Name = "fmNote"
        Me.fmNote.Size = New System.Drawing.Size(522, 77)
        Me.fmNote.TabIndex = 6
        Me.fmNote.Text = "Note"
        '
        'edRet_note
        '
        Me.edRet_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edRet_note.Location = New System.Drawing.Point(2, 20)
        Me.edRet_note.Name = "edRet_note"
        Me.edRet_note.NTSDbField = ""
        Me.edRet_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_note.Size = New System.Drawing.Size(518, 55)
        Me.edRet_note.TabIndex = 5
        '
        'edRet_dtscad
        '
        Me.edRet_dtscad.EditValue = "01/01/1900"
        Me.edRet_dtscad.Location = New System.Drawing.Point(210, 101)
        Me.edRet_dtscad.Name = "edRet_dtscad"
        Me.edRet_dtscad.NTSDbField = ""
        Me.edRet_dtscad.NTSForzaVisZoom = False
        Me.edRet_dtscad.NTSOldValue = ""
        Me.edRet_dtscad.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_dtscad.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_dtscad.Properties.AutoHeight = False
        Me.edRet_dtscad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_dtscad.Properties.MaxLength = 65536
        Me.edRet_dtscad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_dtscad.Size = New System.Drawing.Size(80, 20)
        Me.edRet_dtscad.TabIndex = 4
        '
        'edRet_dtiniz
        '
        Me.edRet_dtiniz.EditValue = "01/01/1900"
        Me.edRet_dtiniz.Location = New System.Drawing.Point(100, 101)
        Me.edRet_dtiniz.Name = "edRet_dtiniz"
        Me.edRet_dtiniz.NTSDbField = ""
        Me.edRet_dtiniz.NTSForzaVisZoom = False
        Me.edRet_dtiniz.NTSOldValue = ""
        Me.edRet_dtiniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_dtiniz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_dtiniz.Properties.AutoHeight = False
        Me.edRet_dtiniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_dtiniz.Properties.MaxLength = 65536
        Me.edRet_dtiniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_dtiniz.Size = New System.Drawing.Size(80, 20)
        Me.edRet_dtiniz.TabIndex = 4
        '
        'edRet_coddest
        '
        Me.edRet_coddest.EditValue = "0"
        Me.edRet_coddest.Location = New System.Drawing.Point(100, 149)
        Me.edRet_coddest.Name = "edRet_coddest"
        Me.edRet_coddest.NTSDbField = ""
        Me.edRet_coddest.NTSFormat = "0"
        Me.edRet_coddest.NTSForzaVisZoom = False
        Me.edRet_coddest.NTSOldValue = ""
        Me.edRet_coddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edRet_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRet_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_coddest.Properties.AutoHeight = False
        Me.edRet_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_coddest.Properties.MaxLength = 65536
        Me.edRet_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_coddest.Size = New System.Drawing.Size(80, 20)
        Me.edRet_coddest.TabIndex = 3
        '
        'edRet_tescoll
        '
        Me.edRet_tescoll.EditValue = "0"
        Me.edRet_tescoll.Location = New System.Drawing.Point(100, 125)
        Me.edRet_tescoll.Name = "edRet_tescoll"
        Me.edRet_tescoll.NTSDbField = ""
        Me.edRet_tescoll.NTSFormat = "0"
        Me.edRet_tescoll.NTSForzaVisZoom = False
        Me.edRet_tescoll.NTSOldValue = ""
        Me.edRet_tescoll.Properties.Appearance.Options.UseTextOptions = True
        Me.edRet_tescoll.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRet_tescoll.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_tescoll.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_tescoll.Properties.AutoHeight = False
        Me.edRet_tescoll.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_tescoll.Properties.MaxLength = 65536
        Me.edRet_tescoll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_tescoll.Size = New System.Drawing.Size(80, 20)
        Me.edRet_tescoll.TabIndex = 3
        '
        'edRet_codrett
        '
        Me.edRet_codrett.EditValue = "0"
        Me.edRet_codrett.Location = New System.Drawing.Point(100, 77)
        Me.edRet_codrett.Name = "edRet_codrett"
        Me.edRet_codrett.NTSDbField = ""
        Me.edRet_codrett.NTSFormat = "0"
        Me.edRet_codrett.NTSForzaVisZoom = False
        Me.edRet_codrett.NTSOldValue = ""
        Me.edRet_codrett.Properties.Appearance.Options.UseTextOptions = True
        Me.edRet_codrett.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRet_codrett.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_codrett.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_codrett.Properties.AutoHeight = False
        Me.edRet_codrett.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_codrett.Properties.MaxLength = 65536
        Me.edRet_codrett.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_codrett.Size = New System.Drawing.Size(80, 20)
        Me.edRet_codrett.TabIndex = 3
        '
        'edRet_codtes
        '
        Me.edRet_codtes.EditValue = "0"
        Me.edRet_codtes.Enabled = False
        Me.edRet_codtes.Location = New System.Drawing.Point(100, 5)
        Me.edRet_codtes.Name = "edRet_codtes"
        Me.edRet_codtes.NTSDbField = ""
        Me.edRet_codtes.NTSFormat = "0"
        Me.edRet_codtes.NTSForzaVisZoom = False
        Me.edRet_codtes.NTSOldValue = ""
        Me.edRet_codtes.Properties.Appearance.Options.UseTextOptions = True
        Me.edRet_codtes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRet_codtes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_codtes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_codtes.Properties.AutoHeight = False
        Me.edRet_codtes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_codtes.Properties.MaxLength = 65536
        Me.edRet_codtes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_codtes.Size = New System.Drawing.Size(80, 20)
        Me.edRet_codtes.TabIndex = 3
        '
        'edRet_barcode
        '
        Me.edRet_barcode.EditValue = ""
        Me.edRet_barcode.Location = New System.Drawing.Point(100, 53)
        Me.edRet_barcode.Name = "edRet_barcode"
        Me.edRet_barcode.NTSDbField = ""
        Me.edRet_barcode.NTSForzaVisZoom = False
        Me.edRet_barcode.NTSOldValue = ""
        Me.edRet_barcode.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_barcode.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_barcode.Properties.AutoHeight = False
        Me.edRet_barcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_barcode.Properties.MaxLength = 65536
        Me.edRet_barcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_barcode.Size = New System.Drawing.Size(146, 20)
        Me.edRet_barcode.TabIndex = 2
        '
        'lbRet_barcode
        '
        Me.lbRet_barcode.AutoSize = True
        Me.lbRet_barcode.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_barcode.Location = New System.Drawing.Point(6, 56)
        Me.lbRet_barcode.Name = "lbRet_barcode"
        Me.lbRet_barcode.NTSDbField = ""
        Me.lbRet_barcode.Size = New System.Drawing.Size(46, 13)
        Me.lbRet_barcode.TabIndex = 0
        Me.lbRet_barcode.Text = "Barcode"
        Me.lbRet_barcode.Tooltip = ""
        Me.lbRet_barcode.UseMnemonic = False
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(186, 149)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(330, 20)
        Me.lbXx_coddest.TabIndex = 0
        Me.lbXx_coddest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'edRet_intest
        '
        Me.edRet_intest.EditValue = ""
        Me.edRet_intest.Location = New System.Drawing.Point(100, 29)
        Me.edRet_intest.Name = "edRet_intest"
        Me.edRet_intest.NTSDbField = ""
        Me.edRet_intest.NTSForzaVisZoom = False
        Me.edRet_intest.NTSOldValue = ""
        Me.edRet_intest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_intest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_intest.Properties.AutoHeight = False
        Me.edRet_intest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_intest.Properties.MaxLength = 65536
        Me.edRet_intest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_intest.Size = New System.Drawing.Size(416, 20)
        Me.edRet_intest.TabIndex = 2
        '
        'lbXx_tescoll
        '
        Me.lbXx_tescoll.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tescoll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tescoll.Location = New System.Drawing.Point(186, 125)
        Me.lbXx_tescoll.Name = "lbXx_tescoll"
        Me.lbXx_tescoll.NTSDbField = ""
        Me.lbXx_tescoll.Size = New System.Drawing.Size(330, 20)
        Me.lbXx_tescoll.TabIndex = 0
        Me.lbXx_tescoll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_tescoll.Tooltip = ""
        Me.lbXx_tescoll.UseMnemonic = False
        '
        'lbRet_intest
        '
        Me.lbRet_intest.AutoSize = True
        Me.lbRet_intest.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_intest.Location = New System.Drawing.Point(6, 32)
        Me.lbRet_intest.Name = "lbRet_intest"
        Me.lbRet_intest.NTSDbField = ""
        Me.lbRet_intest.Size = New System.Drawing.Size(64, 13)
        Me.lbRet_intest.TabIndex = 0
        Me.lbRet_intest.Text = "Intestatario"
        Me.lbRet_intest.Tooltip = ""
        Me.lbRet_intest.UseMnemonic = False
        '
        'lbRet_coddest
        '
        Me.lbRet_coddest.AutoSize = True
        Me.lbRet_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_coddest.Location = New System.Drawing.Point(6, 153)
        Me.lbRet_coddest.Name = "lbRet_coddest"
        Me.lbRet_coddest.NTSDbField = ""
        Me.lbRet_coddest.Size = New System.Drawing.Size(68, 13)
        Me.lbRet_coddest.TabIndex = 0
        Me.lbRet_coddest.Text = "Destinazione"
        Me.lbRet_coddest.Tooltip = ""
        Me.lbRet_coddest.UseMnemonic = False
        '
        'lbXx_codrett
        '
        Me.lbXx_codrett.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codrett.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codrett.Location = New System.Drawing.Point(186, 77)
        Me.lbXx_codrett.Name = "lbXx_codrett"
        Me.lbXx_codrett.NTSDbField = ""
        Me.lbXx_codrett.Size = New System.Drawing.Size(254, 20)
        Me.lbXx_codrett.TabIndex = 0
        Me.lbXx_codrett.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codrett.Tooltip = ""
        Me.lbXx_codrett.UseMnemonic = False
        '
        'lbRet_tescoll
        '
        Me.lbRet_tescoll.AutoSize = True
        Me.lbRet_tescoll.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_tescoll.Location = New System.Drawing.Point(6, 129)
        Me.lbRet_tescoll.Name = "lbRet_tescoll"
        Me.lbRet_tescoll.NTSDbField = ""
        Me.lbRet_tescoll.Size = New System.Drawing.Size(93, 13)
        Me.lbRet_tescoll.TabIndex = 0
        Me.lbRet_tescoll.Text = "Accumula punti su"
        Me.lbRet_tescoll.Tooltip = ""
        Me.lbRet_tescoll.UseMnemonic = False
        '
        'edRet_destes
        '
        Me.edRet_destes.EditValue = ""
        Me.edRet_destes.Location = New System.Drawing.Point(250, 5)
        Me.edRet_destes.Name = "edRet_destes"
        Me.edRet_destes.NTSDbField = ""
        Me.edRet_destes.NTSForzaVisZoom = False
        Me.edRet_destes.NTSOldValue = ""
        Me.edRet_destes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_destes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_destes.Properties.AutoHeight = False
        Me.edRet_destes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_destes.Properties.MaxLength = 65536
        Me.edRet_destes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_destes.Size = New System.Drawing.Size(266, 20)
        Me.edRet_destes.TabIndex = 2
        '
        'lbRet_codrett
        '
        Me.lbRet_codrett.AutoSize = True
        Me.lbRet_codrett.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_codrett.Location = New System.Drawing.Point(6, 81)
        Me.lbRet_codrett.Name = "lbRet_codrett"
        Me.lbRet_codrett.NTSDbField = ""
        Me.lbRet_codrett.Size = New System.Drawing.Size(66, 13)
        Me.lbRet_codrett.TabIndex = 0
        Me.lbRet_codrett.Text = "Tipo tessera"
        Me.lbRet_codrett.Tooltip = ""
        Me.lbRet_codrett.UseMnemonic = False
        '
        'lbRet_destes
        '
        Me.lbRet_destes.AutoSize = True
        Me.lbRet_destes.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_destes.Location = New System.Drawing.Point(183, 8)
        Me.lbRet_destes.Name = "lbRet_destes"
        Me.lbRet_destes.NTSDbField = ""
        Me.lbRet_destes.Size = New System.Drawing.Size(61, 13)
        Me.lbRet_destes.TabIndex = 0
        Me.lbRet_destes.Text = "Descrizione"
        Me.lbRet_destes.Tooltip = ""
        Me.lbRet_destes.UseMnemonic = False
        '
        'lbRet_dtiniz
        '
        Me.lbRet_dtiniz.AutoSize = True
        Me.lbRet_dtiniz.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_dtiniz.Location = New System.Drawing.Point(6, 104)
        Me.lbRet_dtiniz.Name = "lbRet_dtiniz"
        Me.lbRet_dtiniz.NTSDbField = ""
        Me.lbRet_dtiniz.Size = New System.Drawing.Size(58, 13)
        Me.lbRet_dtiniz.TabIndex = 0
        Me.lbRet_dtiniz.Text = "Validità dal"
        Me.lbRet_dtiniz.Tooltip = ""
        Me.lbRet_dtiniz.UseMnemonic = False
        '
        'lbRet_dtscad
        '
        Me.lbRet_dtscad.AutoSize = True
        Me.lbRet_dtscad.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_dtscad.Location = New System.Drawing.Point(189, 104)
        Me.lbRet_dtscad.Name = "lbRet_dtscad"
        Me.lbRet_dtscad.NTSDbField = ""
        Me.lbRet_dtscad.Size = New System.Drawing.Size(15, 13)
        Me.lbRet_dtscad.TabIndex = 0
        Me.lbRet_dtscad.Text = "al"
        Me.lbRet_dtscad.Tooltip = ""
        Me.lbRet_dtscad.UseMnemonic = False
        '
        'lbRet_codtes
        '
        Me.lbRet_codtes.AutoSize = True
        Me.lbRet_codtes.BackColor = System.Drawing.Color.Transparent
        Me.lbRet_codtes.Location = New System.Drawing.Point(6, 8)
        Me.lbRet_codtes.Name = "lbRet_codtes"
        Me.lbRet_codtes.NTSDbField = ""
        Me.lbRet_codtes.Size = New System.Drawing.Size(39, 13)
        Me.lbRet_codtes.TabIndex = 0
        Me.lbRet_codtes.Text = "Codice"
        Me.lbRet_codtes.Tooltip = ""
        Me.lbRet_codtes.UseMnemonic = False
        '
        'fmPromozioni
        '
        Me.fmPromozioni.AllowDrop = True
        Me.fmPromozioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPromozioni.Appearance.Options.UseBackColor = True
        Me.fmPromozioni.Controls.Add(Me.grLink)
        Me.fmPromozioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmPromozioni.Location = New System.Drawing.Point(0, 377)
        Me.fmPromozioni.Name = "fmPromozioni"
        Me.fmPromozioni.Size = New System.Drawing.Size(774, 114)
        Me.fmPromozioni.TabIndex = 606
        Me.fmPromozioni.Text = "Promozioni"
        '
        'grLink
        '
        Me.grLink.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLink.EmbeddedNavigator.Name = ""
        Me.grLink.Location = New System.Drawing.Point(2, 20)
        Me.grLink.MainView = Me.grvLink
        Me.grLink.Name = "grLink"
        Me.grLink.Size = New System.Drawing.Size(770, 92)
        Me.grLink.TabIndex = 3
        Me.grLink.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLink})
        '
        'grvLink
        '
        Me.grvLink.ActiveFilterEnabled = False
        Me.grvLink.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.rel_codrepr, Me.xx_desrepr, Me.rel_abilitato, Me.rel_prior, Me.xx_tipopr, Me.xx_datini, Me.xx_datfin, Me.xx_fllun, Me.xx_flmar, Me.xx_flmer, Me.xx_flgio, Me.xx_flven, Me.xx_flsab, Me.xx_fldom, Me.xx_valmin, Me.xx_qtaric, Me.xx_valric, Me.xx_ptiacc, Me.xx_artomg, Me.xx_artqta, Me.xx_lsaromg, Me.xx_fltutti, Me.xx_codart, Me.xx_codlsar, Me.xx_gruppo, Me.xx_sotgru, Me.xx_codcfam, Me.xx_note, Me.xx_orini, Me.xx_orfin, Me.xx_codrere, Me.xx_sconto, Me.xx_scontv, Me.xx_codlist, Me.xx_quantm, Me.xx_quantn, Me.xx_npromo, Me.xx_nprdoc, Me.xx_nprclie, Me.xx_flnosconti, Me.xx_flscontsup, Me.xx_codstab, Me.xx_scont1, Me.xx_scont2, Me.xx_scont3, Me.xx_scont4, Me.xx_scont5, Me.xx_scont6, Me.xx_valomg})
        Me.grvLink.Enabled = False
        Me.grvLink.GridControl = Me.grLink
        Me.grvLink.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvLink.MinRowHeight = 14
        Me.grvLink.Name = "grvLink"
        Me.grvLink.NTSAllowDelete = True
        Me.grvLink.NTSAllowInsert = True
        Me.grvLink.NTSAllowUpdate = True
        Me.grvLink.NTSMenuContext = Nothing
        Me.grvLink.OptionsBehavior.Editable = False
        Me.grvLink.OptionsCustomization.AllowRowSizing = True
        Me.grvLink.OptionsFilter.AllowFilterEditor = False
        Me.grvLink.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLink.OptionsNavigation.UseTabKey = False
        Me.grvLink.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLink.OptionsView.ColumnAutoWidth = False
        Me.grvLink.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLink.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLink.OptionsView.ShowGroupPanel = False
        Me.grvLink.RowHeight = 14
        '
        'rel_codrepr
        '
        Me.rel_codrepr.AppearanceCell.Options.UseBackColor = True
        Me.rel_codrepr.AppearanceCell.Options.UseTextOptions = True
        Me.rel_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rel_codrepr.Caption = "Promozione"
        Me.rel_codrepr.Enabled = True
        Me.rel_codrepr.FieldName = "rel_codrepr"
        Me.rel_codrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rel_codrepr.Name = "rel_codrepr"
        Me.rel_codrepr.NTSRepositoryComboBox = Nothing
        Me.rel_codrepr.NTSRepositoryItemCheck = Nothing
        Me.rel_codrepr.NTSRepositoryItemMemo = Nothing
        Me.rel_codrepr.NTSRepositoryItemText = Nothing
        Me.rel_codrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rel_codrepr.OptionsFilter.AllowFilter = False
        Me.rel_codrepr.Visible = True
        Me.rel_codrepr.VisibleIndex = 0
        '
        'xx_desrepr
        '
        Me.xx_desrepr.AppearanceCell.Options.UseBackColor = True
        Me.xx_desrepr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desrepr.Caption = "Descr."
        Me.xx_desrepr.Enabled = False
        Me.xx_desrepr.FieldName = "xx_desrepr"
        Me.xx_desrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desrepr.Name = "xx_desrepr"
        Me.xx_desrepr.NTSRepositoryComboBox = Nothing
        Me.xx_desrepr.NTSRepositoryItemCheck = Nothing
        Me.xx_desrepr.NTSRepositoryItemMemo = Nothing
        Me.xx_desrepr.NTSRepositoryItemText = Nothing
        Me.xx_desrepr.OptionsColumn.AllowEdit = False
        Me.xx_desrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desrepr.OptionsColumn.ReadOnly = True
        Me.xx_desrepr.OptionsFilter.AllowFilter = False
        Me.xx_desrepr.Visible = True
        Me.xx_desrepr.VisibleIndex = 1
        '
        'rel_abilitato
        '
        Me.rel_abilitato.AppearanceCell.Options.UseBackColor = True
        Me.rel_abilitato.AppearanceCell.Options.UseTextOptions = True
        Me.rel_abilitato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rel_abilitato.Caption = "Abilitato"
        Me.rel_abilitato.Enabled = True
        Me.rel_abilitato.FieldName = "rel_abilitato"
        Me.rel_abilitato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rel_abilitato.Name = "rel_abilitato"
        Me.rel_abilitato.NTSRepositoryComboBox = Nothing
        Me.rel_abilitato.NTSRepositoryItemCheck = Nothing
        Me.rel_abilitato.NTSRepositoryItemMemo = Nothing
        Me.rel_abilitato.NTSRepositoryItemText = Nothing
        Me.rel_abilitato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rel_abilitato.OptionsFilter.AllowFilter = False
        Me.rel_abilitato.Visible = True
        Me.rel_abilitato.VisibleIndex = 2
        '
        'rel_prior
        '
        Me.rel_prior.AppearanceCell.Options.UseBackColor = True
        Me.rel_prior.AppearanceCell.Options.UseTextOptions = True
        Me.rel_prior.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rel_prior.Caption = "Prior."
        Me.rel_prior.Enabled = True
        Me.rel_prior.FieldName = "rel_prior"
        Me.rel_prior.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rel_prior.Name = "rel_prior"
        Me.rel_prior.NTSRepositoryComboBox = Nothing
        Me.rel_prior.NTSRepositoryItemCheck = Nothing
        Me.rel_prior.NTSRepositoryItemMemo = Nothing
        Me.rel_prior.NTSRepositoryItemText = Nothing
        Me.rel_prior.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rel_prior.OptionsFilter.AllowFilter = False
        Me.rel_prior.Visible = True
        Me.rel_prior.VisibleIndex = 3
        '
        'xx_tipopr
        '
        Me.xx_tipopr.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipopr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipopr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipopr.Caption = "Tipo Promozione"
        Me.xx_tipopr.Enabled = False
        Me.xx_tipopr.FieldName = "xx_tipopr"
        Me.xx_tipopr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipopr.Name = "xx_tipopr"
        Me.xx_tipopr.NTSRepositoryComboBox = Nothing
        Me.xx_tipopr.NTSRepositoryItemCheck = Nothing
        Me.xx_tipopr.NTSRepositoryItemMemo = Nothing
        Me.xx_tipopr.NTSRepositoryItemText = Nothing
        Me.xx_tipopr.OptionsColumn.AllowEdit = False
        Me.xx_tipopr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipopr.OptionsColumn.ReadOnly = True
        Me.xx_tipopr.OptionsFilter.AllowFilter = False
        Me.xx_tipopr.Visible = True
        Me.xx_tipopr.VisibleIndex = 4
        '
        'xx_datini
        '
        Me.xx_datini.AppearanceCell.Options.UseBackColor = True
        Me.xx_datini.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datini.Caption = "Data Inizio"
        Me.xx_datini.Enabled = False
        Me.xx_datini.FieldName = "xx_datini"
        Me.xx_datini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datini.Name = "xx_datini"
        Me.xx_datini.NTSRepositoryComboBox = Nothing
        Me.xx_datini.NTSRepositoryItemCheck = Nothing
        Me.xx_datini.NTSRepositoryItemMemo = Nothing
        Me.xx_datini.NTSRepositoryItemText = Nothing
        Me.xx_datini.OptionsColumn.AllowEdit = False
        Me.xx_datini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datini.OptionsColumn.ReadOnly = True
        Me.xx_datini.OptionsFilter.AllowFilter = False
        '
        'xx_datfin
        '
        Me.xx_datfin.AppearanceCell.Options.UseBackColor = True
        Me.xx_datfin.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datfin.Caption = "Data Fine"
        Me.xx_datfin.Enabled = False
        Me.xx_datfin.FieldName = "xx_datfin"
        Me.xx_datfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datfin.Name = "xx_datfin"
        Me.xx_datfin.NTSRepositoryComboBox = Nothing
        Me.xx_datfin.NTSRepositoryItemCheck = Nothing
        Me.xx_datfin.NTSRepositoryItemMemo = Nothing
        Me.xx_datfin.NTSRepositoryItemText = Nothing
        Me.xx_datfin.OptionsColumn.AllowEdit = False
        Me.xx_datfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datfin.OptionsColumn.ReadOnly = True
        Me.xx_datfin.OptionsFilter.AllowFilter = False
        '
        'xx_fllun
        '
        Me.xx_fllun.AppearanceCell.Options.UseBackColor = True
        Me.xx_fllun.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fllun.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_fllun.Caption = "Lunedì"
        Me.xx_fllun.Enabled = False
        Me.xx_fllun.FieldName = "xx_fllun"
        Me.xx_fllun.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fllun.Name = "xx_fllun"
        Me.xx_fllun.NTSRepositoryComboBox = Nothing
        Me.xx_fllun.NTSRepositoryItemCheck = Nothing
        Me.xx_fllun.NTSRepositoryItemMemo = Nothing
        Me.xx_fllun.NTSRepositoryItemText = Nothing
        Me.xx_fllun.OptionsColumn.AllowEdit = False
        Me.xx_fllun.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_fllun.OptionsColumn.ReadOnly = True
        Me.xx_fllun.OptionsFilter.AllowFilter = False
        '
        'xx_flmar
        '
        Me.xx_flmar.AppearanceCell.Options.UseBackColor = True
        Me.xx_flmar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flmar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flmar.Caption = "Martedì"
        Me.xx_flmar.Enabled = False
        Me.xx_flmar.FieldName = "xx_flmar"
        Me.xx_flmar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flmar.Name = "xx_flmar"
        Me.xx_flmar.NTSRepositoryComboBox = Nothing
        Me.xx_flmar.NTSRepositoryItemCheck = Nothing
        Me.xx_flmar.NTSRepositoryItemMemo = Nothing
        Me.xx_flmar.NTSRepositoryItemText = Nothing
        Me.xx_flmar.OptionsColumn.AllowEdit = False
        Me.xx_flmar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flmar.OptionsColumn.ReadOnly = True
        Me.xx_flmar.OptionsFilter.AllowFilter = False
        '
        'xx_flmer
        '
        Me.xx_flmer.AppearanceCell.Options.UseBackColor = True
        Me.xx_flmer.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flmer.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flmer.Caption = "Mercoledì"
        Me.xx_flmer.Enabled = False
        Me.xx_flmer.FieldName = "xx_flmer"
        Me.xx_flmer.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flmer.Name = "xx_flmer"
        Me.xx_flmer.NTSRepositoryComboBox = Nothing
        Me.xx_flmer.NTSRepositoryItemCheck = Nothing
        Me.xx_flmer.NTSRepositoryItemMemo = Nothing
        Me.xx_flmer.NTSRepositoryItemText = Nothing
        Me.xx_flmer.OptionsColumn.AllowEdit = False
        Me.xx_flmer.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flmer.OptionsColumn.ReadOnly = True
        Me.xx_flmer.OptionsFilter.AllowFilter = False
        '
        'xx_flgio
        '
        Me.xx_flgio.AppearanceCell.Options.UseBackColor = True
        Me.xx_flgio.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flgio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flgio.Caption = "Giovedì"
        Me.xx_flgio.Enabled = False
        Me.xx_flgio.FieldName = "xx_flgio"
        Me.xx_flgio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flgio.Name = "xx_flgio"
        Me.xx_flgio.NTSRepositoryComboBox = Nothing
        Me.xx_flgio.NTSRepositoryItemCheck = Nothing
        Me.xx_flgio.NTSRepositoryItemMemo = Nothing
        Me.xx_flgio.NTSRepositoryItemText = Nothing
        Me.xx_flgio.OptionsColumn.AllowEdit = False
        Me.xx_flgio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flgio.OptionsColumn.ReadOnly = True
        Me.xx_flgio.OptionsFilter.AllowFilter = False
        '
        'xx_flven
        '
        Me.xx_flven.AppearanceCell.Options.UseBackColor = True
        Me.xx_flven.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flven.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flven.Caption = "Venerdì"
        Me.xx_flven.Enabled = False
        Me.xx_flven.FieldName = "xx_flven"
        Me.xx_flven.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flven.Name = "xx_flven"
        Me.xx_flven.NTSRepositoryComboBox = Nothing
        Me.xx_flven.NTSRepositoryItemCheck = Nothing
        Me.xx_flven.NTSRepositoryItemMemo = Nothing
        Me.xx_flven.NTSRepositoryItemText = Nothing
        Me.xx_flven.OptionsColumn.AllowEdit = False
        Me.xx_flven.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flven.OptionsColumn.ReadOnly = True
        Me.xx_flven.OptionsFilter.AllowFilter = False
        '
        'xx_flsab
        '
        Me.xx_flsab.AppearanceCell.Options.UseBackColor = True
        Me.xx_flsab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flsab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flsab.Caption = "Sabato"
        Me.xx_flsab.Enabled = False
        Me.xx_flsab.FieldName = "xx_flsab"
        Me.xx_flsab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flsab.Name = "xx_flsab"
        Me.xx_flsab.NTSRepositoryComboBox = Nothing
        Me.xx_flsab.NTSRepositoryItemCheck = Nothing
        Me.xx_flsab.NTSRepositoryItemMemo = Nothing
        Me.xx_flsab.NTSRepositoryItemText = Nothing
        Me.xx_flsab.OptionsColumn.AllowEdit = False
        Me.xx_flsab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flsab.OptionsColumn.ReadOnly = True
        Me.xx_flsab.OptionsFilter.AllowFilter = False
        '
        'xx_fldom
        '
        Me.xx_fldom.AppearanceCell.Options.UseBackColor = True
        Me.xx_fldom.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fldom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_fldom.Caption = "Domenica"
        Me.xx_fldom.Enabled = False
        Me.xx_fldom.FieldName = "xx_fldom"
        Me.xx_fldom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fldom.Name = "xx_fldom"
        Me.xx_fldom.NTSRepositoryComboBox = Nothing
        Me.xx_fldom.NTSRepositoryItemCheck = Nothing
        Me.xx_fldom.NTSRepositoryItemMemo = Nothing
        Me.xx_fldom.NTSRepositoryItemText = Nothing
        Me.xx_fldom.OptionsColumn.AllowEdit = False
        Me.xx_fldom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_fldom.OptionsColumn.ReadOnly = True
        Me.xx_fldom.OptionsFilter.AllowFilter = False
        '
        'xx_valmin
        '
        Me.xx_valmin.AppearanceCell.Options.UseBackColor = True
        Me.xx_valmin.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valmin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_valmin.Caption = "Valore Minimo"
        Me.xx_valmin.Enabled = False
        Me.xx_valmin.FieldName = "xx_valmin"
        Me.xx_valmin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valmin.Name = "xx_valmin"
        Me.xx_valmin.NTSRepositoryComboBox = Nothing
        Me.xx_valmin.NTSRepositoryItemCheck = Nothing
        Me.xx_valmin.NTSRepositoryItemMemo = Nothing
        Me.xx_valmin.NTSRepositoryItemText = Nothing
        Me.xx_valmin.OptionsColumn.AllowEdit = False
        Me.xx_valmin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_valmin.OptionsColumn.ReadOnly = True
        Me.xx_valmin.OptionsFilter.AllowFilter = False
        '
        'xx_qtaric
        '
        Me.xx_qtaric.AppearanceCell.Options.UseBackColor = True
        Me.xx_qtaric.AppearanceCell.Options.UseTextOptions = True
        Me.xx_qtaric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_qtaric.Caption = "Quantità Acc. Punti"
        Me.xx_qtaric.Enabled = False
        Me.xx_qtaric.FieldName = "xx_qtaric"
        Me.xx_qtaric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_qtaric.Name = "xx_qtaric"
        Me.xx_qtaric.NTSRepositoryComboBox = Nothing
        Me.xx_qtaric.NTSRepositoryItemCheck = Nothing
        Me.xx_qtaric.NTSRepositoryItemMemo = Nothing
        Me.xx_qtaric.NTSRepositoryItemText = Nothing
        Me.xx_qtaric.OptionsColumn.AllowEdit = False
        Me.xx_qtaric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_qtaric.OptionsColumn.ReadOnly = True
        Me.xx_qtaric.OptionsFilter.AllowFilter = False
        '
        'xx_valric
        '
        Me.xx_valric.AppearanceCell.Options.UseBackColor = True
        Me.xx_valric.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_valric.Caption = "Valore Acc. Punti"
        Me.xx_valric.Enabled = False
        Me.xx_valric.FieldName = "xx_valric"
        Me.xx_valric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valric.Name = "xx_valric"
        Me.xx_valric.NTSRepositoryComboBox = Nothing
        Me.xx_valric.NTSRepositoryItemCheck = Nothing
        Me.xx_valric.NTSRepositoryItemMemo = Nothing
        Me.xx_valric.NTSRepositoryItemText = Nothing
        Me.xx_valric.OptionsColumn.AllowEdit = False
        Me.xx_valric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_valric.OptionsColumn.ReadOnly = True
        Me.xx_valric.OptionsFilter.AllowFilter = False
        '
        'xx_ptiacc
        '
        Me.xx_ptiacc.AppearanceCell.Options.UseBackColor = True
        Me.xx_ptiacc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ptiacc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ptiacc.Caption = "Punti Acc."
        Me.xx_ptiacc.Enabled = False
        Me.xx_ptiacc.FieldName = "xx_ptiacc"
        Me.xx_ptiacc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ptiacc.Name = "xx_ptiacc"
        Me.xx_ptiacc.NTSRepositoryComboBox = Nothing
        Me.xx_ptiacc.NTSRepositoryItemCheck = Nothing
        Me.xx_ptiacc.NTSRepositoryItemMemo = Nothing
        Me.xx_ptiacc.NTSRepositoryItemText = Nothing
        Me.xx_ptiacc.OptionsColumn.AllowEdit = False
        Me.xx_ptiacc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ptiacc.OptionsColumn.ReadOnly = True
        Me.xx_ptiacc.OptionsFilter.AllowFilter = False
        '
        'xx_artomg
        '
        Me.xx_artomg.AppearanceCell.Options.UseBackColor = True
        Me.xx_artomg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_artomg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_artomg.Caption = "Articolo Omaggio"
        Me.xx_artomg.Enabled = False
        Me.xx_artomg.FieldName = "xx_artomg"
        Me.xx_artomg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_artomg.Name = "xx_artomg"
        Me.xx_artomg.NTSRepositoryComboBox = Nothing
        Me.xx_artomg.NTSRepositoryItemCheck = Nothing
        Me.xx_artomg.NTSRepositoryItemMemo = Nothing
        Me.xx_artomg.NTSRepositoryItemText = Nothing
        Me.xx_artomg.OptionsColumn.AllowEdit = False
        Me.xx_artomg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_artomg.OptionsColumn.ReadOnly = True
        Me.xx_artomg.OptionsFilter.AllowFilter = False
        '
        'xx_artqta
        '
        Me.xx_artqta.AppearanceCell.Options.UseBackColor = True
        Me.xx_artqta.AppearanceCell.Options.UseTextOptions = True
        Me.xx_artqta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_artqta.Caption = "Qta Art. Omaggio"
        Me.xx_artqta.Enabled = False
        Me.xx_artqta.FieldName = "xx_artqta"
        Me.xx_artqta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_artqta.Name = "xx_artqta"
        Me.xx_artqta.NTSRepositoryComboBox = Nothing
        Me.xx_artqta.NTSRepositoryItemCheck = Nothing
        Me.xx_artqta.NTSRepositoryItemMemo = Nothing
        Me.xx_artqta.NTSRepositoryItemText = Nothing
        Me.xx_artqta.OptionsColumn.AllowEdit = False
        Me.xx_artqta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_artqta.OptionsColumn.ReadOnly = True
        Me.xx_artqta.OptionsFilter.AllowFilter = False
        '
        'xx_lsaromg
        '
        Me.xx_lsaromg.AppearanceCell.Options.UseBackColor = True
        Me.xx_lsaromg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_lsaromg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_lsaromg.Caption = "Lista Art. Omaggio"
        Me.xx_lsaromg.Enabled = False
        Me.xx_lsaromg.FieldName = "xx_lsaromg"
        Me.xx_lsaromg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_lsaromg.Name = "xx_lsaromg"
        Me.xx_lsaromg.NTSRepositoryComboBox = Nothing
        Me.xx_lsaromg.NTSRepositoryItemCheck = Nothing
        Me.xx_lsaromg.NTSRepositoryItemMemo = Nothing
        Me.xx_lsaromg.NTSRepositoryItemText = Nothing
        Me.xx_lsaromg.OptionsColumn.AllowEdit = False
        Me.xx_lsaromg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_lsaromg.OptionsColumn.ReadOnly = True
        Me.xx_lsaromg.OptionsFilter.AllowFilter = False
        '
        'xx_fltutti
        '
        Me.xx_fltutti.AppearanceCell.Options.UseBackColor = True
        Me.xx_fltutti.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fltutti.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_fltutti.Caption = "Applica a Tutti"
        Me.xx_fltutti.Enabled = False
        Me.xx_fltutti.FieldName = "xx_fltutti"
        Me.xx_fltutti.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fltutti.Name = "xx_fltutti"
        Me.xx_fltutti.NTSRepositoryComboBox = Nothing
        Me.xx_fltutti.NTSRepositoryItemCheck = Nothing
        Me.xx_fltutti.NTSRepositoryItemMemo = Nothing
        Me.xx_fltutti.NTSRepositoryItemText = Nothing
        Me.xx_fltutti.OptionsColumn.AllowEdit = False
        Me.xx_fltutti.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_fltutti.OptionsColumn.ReadOnly = True
        Me.xx_fltutti.OptionsFilter.AllowFilter = False
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codart.Caption = "Applica su Articolo"
        Me.xx_codart.Enabled = False
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.NTSRepositoryComboBox = Nothing
        Me.xx_codart.NTSRepositoryItemCheck = Nothing
        Me.xx_codart.NTSRepositoryItemMemo = Nothing
        Me.xx_codart.NTSRepositoryItemText = Nothing
        Me.xx_codart.OptionsColumn.AllowEdit = False
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsColumn.ReadOnly = True
        Me.xx_codart.OptionsFilter.AllowFilter = False
        '
        'xx_codlsar
        '
        Me.xx_codlsar.AppearanceCell.Options.UseBackColor = True
        Me.xx_codlsar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codlsar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codlsar.Caption = "Applica a Lista"
        Me.xx_codlsar.Enabled = False
        Me.xx_codlsar.FieldName = "xx_codlsar"
        Me.xx_codlsar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codlsar.Name = "xx_codlsar"
        Me.xx_codlsar.NTSRepositoryComboBox = Nothing
        Me.xx_codlsar.NTSRepositoryItemCheck = Nothing
        Me.xx_codlsar.NTSRepositoryItemMemo = Nothing
        Me.xx_codlsar.NTSRepositoryItemText = Nothing
        Me.xx_codlsar.OptionsColumn.AllowEdit = False
        Me.xx_codlsar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codlsar.OptionsColumn.ReadOnly = True
        Me.xx_codlsar.OptionsFilter.AllowFilter = False
        '
        'xx_gruppo
        '
        Me.xx_gruppo.AppearanceCell.Options.UseBackColor = True
        Me.xx_gruppo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_gruppo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_gruppo.Caption = "Applica a Gruppo"
        Me.xx_gruppo.Enabled = False
        Me.xx_gruppo.FieldName = "xx_gruppo"
        Me.xx_gruppo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_gruppo.Name = "xx_gruppo"
        Me.xx_gruppo.NTSRepositoryComboBox = Nothing
        Me.xx_gruppo.NTSRepositoryItemCheck = Nothing
        Me.xx_gruppo.NTSRepositoryItemMemo = Nothing
        Me.xx_gruppo.NTSRepositoryItemText = Nothing
        Me.xx_gruppo.OptionsColumn.AllowEdit = False
        Me.xx_gruppo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_gruppo.OptionsColumn.ReadOnly = True
        Me.xx_gruppo.OptionsFilter.AllowFilter = False
        '
        'xx_sotgru
        '
        Me.xx_sotgru.AppearanceCell.Options.UseBackColor = True
        Me.xx_sotgru.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sotgru.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sotgru.Caption = "Applica a Sot. Gruppo"
        Me.xx_sotgru.Enabled = False
        Me.xx_sotgru.FieldName = "xx_sotgru"
        Me.xx_sotgru.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sotgru.Name = "xx_sotgru"
        Me.xx_sotgru.NTSRepositoryComboBox = Nothing
        Me.xx_sotgru.NTSRepositoryItemCheck = Nothing
        Me.xx_sotgru.NTSRepositoryItemMemo = Nothing
        Me.xx_sotgru.NTSRepositoryItemText = Nothing
        Me.xx_sotgru.OptionsColumn.AllowEdit = False
        Me.xx_sotgru.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sotgru.OptionsColumn.ReadOnly = True
        Me.xx_sotgru.OptionsFilter.AllowFilter = False
        '
        'xx_codcfam
        '
        Me.xx_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codcfam.Caption = "Applica a Famiglia"
        Me.xx_codcfam.Enabled = False
        Me.xx_codcfam.FieldName = "xx_codcfam"
        Me.xx_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcfam.Name = "xx_codcfam"
        Me.xx_codcfam.NTSRepositoryComboBox = Nothing
        Me.xx_codcfam.NTSRepositoryItemCheck = Nothing
        Me.xx_codcfam.NTSRepositoryItemMemo = Nothing
        Me.xx_codcfam.NTSRepositoryItemText = Nothing
        Me.xx_codcfam.OptionsColumn.AllowEdit = False
        Me.xx_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcfam.OptionsColumn.ReadOnly = True
        Me.xx_codcfam.OptionsFilter.AllowFilter = False
        '
        'xx_note
        '
        Me.xx_note.AppearanceCell.Options.UseBackColor = True
        Me.xx_note.AppearanceCell.Options.UseTextOptions = True
        Me.xx_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_note.Caption = "Note"
        Me.xx_note.Enabled = False
        Me.xx_note.FieldName = "xx_note"
        Me.xx_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_note.Name = "xx_note"
        Me.xx_note.NTSRepositoryComboBox = Nothing
        Me.xx_note.NTSRepositoryItemCheck = Nothing
        Me.xx_note.NTSRepositoryItemMemo = Nothing
        Me.xx_note.NTSRepositoryItemText = Nothing
        Me.xx_note.OptionsColumn.AllowEdit = False
        Me.xx_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_note.OptionsColumn.ReadOnly = True
        Me.xx_note.OptionsFilter.AllowFilter = False
        '
        'xx_orini
        '
        Me.xx_orini.AppearanceCell.Options.UseBackColor = True
        Me.xx_orini.AppearanceCell.Options.UseTextOptions = True
        Me.xx_orini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_orini.Caption = "Ora Inizio"
        Me.xx_orini.Enabled = False
        Me.xx_orini.FieldName = "xx_orini"
        Me.xx_orini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_orini.Name = "xx_orini"
        Me.xx_orini.NTSRepositoryComboBox = Nothing
        Me.xx_orini.NTSRepositoryItemCheck = Nothing
        Me.xx_orini.NTSRepositoryItemMemo = Nothing
        Me.xx_orini.NTSRepositoryItemText = Nothing
        Me.xx_orini.OptionsColumn.AllowEdit = False
        Me.xx_orini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_orini.OptionsColumn.ReadOnly = True
        Me.xx_orini.OptionsFilter.AllowFilter = False
        '
        'xx_orfin
        '
        Me.xx_orfin.AppearanceCell.Options.UseBackColor = True
        Me.xx_orfin.AppearanceCell.Options.UseTextOptions = True
        Me.xx_orfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_orfin.Caption = "Ora Fine"
        Me.xx_orfin.Enabled = False
        Me.xx_orfin.FieldName = "xx_orfin"
        Me.xx_orfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_orfin.Name = "xx_orfin"
        Me.xx_orfin.NTSRepositoryComboBox = Nothing
        Me.xx_orfin.NTSRepositoryItemCheck = Nothing
        Me.xx_orfin.NTSRepositoryItemMemo = Nothing
        Me.xx_orfin.NTSRepositoryItemText = Nothing
        Me.xx_orfin.OptionsColumn.AllowEdit = False
        Me.xx_orfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_orfin.OptionsColumn.ReadOnly = True
        Me.xx_orfin.OptionsFilter.AllowFilter = False
        '
        'xx_codrere
        '
        Me.xx_codrere.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrere.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrere.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codrere.Caption = "Reparto"
        Me.xx_codrere.Enabled = False
        Me.xx_codrere.FieldName = "xx_codrere"
        Me.xx_codrere.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codrere.Name = "xx_codrere"
        Me.xx_codrere.NTSRepositoryComboBox = Nothing
        Me.xx_codrere.NTSRepositoryItemCheck = Nothing
        Me.xx_codrere.NTSRepositoryItemMemo = Nothing
        Me.xx_codrere.NTSRepositoryItemText = Nothing
        Me.xx_codrere.OptionsColumn.AllowEdit = False
        Me.xx_codrere.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codrere.OptionsColumn.ReadOnly = True
        Me.xx_codrere.OptionsFilter.AllowFilter = False
        '
        'xx_sconto
        '
        Me.xx_sconto.AppearanceCell.Options.UseBackColor = True
        Me.xx_sconto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sconto.Caption = "Sconto %"
        Me.xx_sconto.Enabled = False
        Me.xx_sconto.FieldName = "xx_sconto"
        Me.xx_sconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sconto.Name = "xx_sconto"
        Me.xx_sconto.NTSRepositoryComboBox = Nothing
        Me.xx_sconto.NTSRepositoryItemCheck = Nothing
        Me.xx_sconto.NTSRepositoryItemMemo = Nothing
        Me.xx_sconto.NTSRepositoryItemText = Nothing
        Me.xx_sconto.OptionsColumn.AllowEdit = False
        Me.xx_sconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sconto.OptionsColumn.ReadOnly = True
        Me.xx_sconto.OptionsFilter.AllowFilter = False
        '
        'xx_scontv
        '
        Me.xx_scontv.AppearanceCell.Options.UseBackColor = True
        Me.xx_scontv.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scontv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scontv.Caption = "Sconto a Valore"
        Me.xx_scontv.Enabled = False
        Me.xx_scontv.FieldName = "xx_scontv"
        Me.xx_scontv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scontv.Name = "xx_scontv"
        Me.xx_scontv.NTSRepositoryComboBox = Nothing
        Me.xx_scontv.NTSRepositoryItemCheck = Nothing
        Me.xx_scontv.NTSRepositoryItemMemo = Nothing
        Me.xx_scontv.NTSRepositoryItemText = Nothing
        Me.xx_scontv.OptionsColumn.AllowEdit = False
        Me.xx_scontv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scontv.OptionsColumn.ReadOnly = True
        Me.xx_scontv.OptionsFilter.AllowFilter = False
        '
        'xx_codlist
        '
        Me.xx_codlist.AppearanceCell.Options.UseBackColor = True
        Me.xx_codlist.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codlist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codlist.Caption = "Lista Omaggi"
        Me.xx_codlist.Enabled = False
        Me.xx_codlist.FieldName = "xx_codlist"
        Me.xx_codlist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codlist.Name = "xx_codlist"
        Me.xx_codlist.NTSRepositoryComboBox = Nothing
        Me.xx_codlist.NTSRepositoryItemCheck = Nothing
        Me.xx_codlist.NTSRepositoryItemMemo = Nothing
        Me.xx_codlist.NTSRepositoryItemText = Nothing
        Me.xx_codlist.OptionsColumn.AllowEdit = False
        Me.xx_codlist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codlist.OptionsColumn.ReadOnly = True
        Me.xx_codlist.OptionsFilter.AllowFilter = False
        '
        'xx_quantm
        '
        Me.xx_quantm.AppearanceCell.Options.UseBackColor = True
        Me.xx_quantm.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quantm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quantm.Caption = "Quantità M"
        Me.xx_quantm.Enabled = False
        Me.xx_quantm.FieldName = "xx_quantm"
        Me.xx_quantm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quantm.Name = "xx_quantm"
        Me.xx_quantm.NTSRepositoryComboBox = Nothing
        Me.xx_quantm.NTSRepositoryItemCheck = Nothing
        Me.xx_quantm.NTSRepositoryItemMemo = Nothing
        Me.xx_quantm.NTSRepositoryItemText = Nothing
        Me.xx_quantm.OptionsColumn.AllowEdit = False
        Me.xx_quantm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quantm.OptionsColumn.ReadOnly = True
        Me.xx_quantm.OptionsFilter.AllowFilter = False
        '
        'xx_quantn
        '
        Me.xx_quantn.AppearanceCell.Options.UseBackColor = True
        Me.xx_quantn.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quantn.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quantn.Caption = "Quantità N"
        Me.xx_quantn.Enabled = False
        Me.xx_quantn.FieldName = "xx_quantn"
        Me.xx_quantn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quantn.Name = "xx_quantn"
        Me.xx_quantn.NTSRepositoryComboBox = Nothing
        Me.xx_quantn.NTSRepositoryItemCheck = Nothing
        Me.xx_quantn.NTSRepositoryItemMemo = Nothing
        Me.xx_quantn.NTSRepositoryItemText = Nothing
        Me.xx_quantn.OptionsColumn.AllowEdit = False
        Me.xx_quantn.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quantn.OptionsColumn.ReadOnly = True
        Me.xx_quantn.OptionsFilter.AllowFilter = False
        '
        'xx_npromo
        '
        Me.xx_npromo.AppearanceCell.Options.UseBackColor = True
        Me.xx_npromo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_npromo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_npromo.Caption = "Max Promozione"
        Me.xx_npromo.Enabled = False
        Me.xx_npromo.FieldName = "xx_npromo"
        Me.xx_npromo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_npromo.Name = "xx_npromo"
        Me.xx_npromo.NTSRepositoryComboBox = Nothing
        Me.xx_npromo.NTSRepositoryItemCheck = Nothing
        Me.xx_npromo.NTSRepositoryItemMemo = Nothing
        Me.xx_npromo.NTSRepositoryItemText = Nothing
        Me.xx_npromo.OptionsColumn.AllowEdit = False
        Me.xx_npromo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_npromo.OptionsColumn.ReadOnly = True
        Me.xx_npromo.OptionsFilter.AllowFilter = False
        '
        'xx_nprdoc
        '
        Me.xx_nprdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_nprdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nprdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_nprdoc.Caption = "Max per Docum."
        Me.xx_nprdoc.Enabled = False
        Me.xx_nprdoc.FieldName = "xx_nprdoc"
        Me.xx_nprdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nprdoc.Name = "xx_nprdoc"
        Me.xx_nprdoc.NTSRepositoryComboBox = Nothing
        Me.xx_nprdoc.NTSRepositoryItemCheck = Nothing
        Me.xx_nprdoc.NTSRepositoryItemMemo = Nothing
        Me.xx_nprdoc.NTSRepositoryItemText = Nothing
        Me.xx_nprdoc.OptionsColumn.AllowEdit = False
        Me.xx_nprdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_nprdoc.OptionsColumn.ReadOnly = True
        Me.xx_nprdoc.OptionsFilter.AllowFilter = False
        '
        'xx_nprclie
        '
        Me.xx_nprclie.AppearanceCell.Options.UseBackColor = True
        Me.xx_nprclie.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nprclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_nprclie.Caption = "Max per Cliente"
        Me.xx_nprclie.Enabled = False
        Me.xx_nprclie.FieldName = "xx_nprclie"
        Me.xx_nprclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nprclie.Name = "xx_nprclie"
        Me.xx_nprclie.NTSRepositoryComboBox = Nothing
        Me.xx_nprclie.NTSRepositoryItemCheck = Nothing
        Me.xx_nprclie.NTSRepositoryItemMemo = Nothing
        Me.xx_nprclie.NTSRepositoryItemText = Nothing
        Me.xx_nprclie.OptionsColumn.AllowEdit = False
        Me.xx_nprclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_nprclie.OptionsColumn.ReadOnly = True
        Me.xx_nprclie.OptionsFilter.AllowFilter = False
        '
        'xx_flnosconti
        '
        Me.xx_flnosconti.AppearanceCell.Options.UseBackColor = True
        Me.xx_flnosconti.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flnosconti.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flnosconti.Caption = "Annulla Sconti"
        Me.xx_flnosconti.Enabled = False
        Me.xx_flnosconti.FieldName = "xx_flnosconti"
        Me.xx_flnosconti.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flnosconti.Name = "xx_flnosconti"
        Me.xx_flnosconti.NTSRepositoryComboBox = Nothing
        Me.xx_flnosconti.NTSRepositoryItemCheck = Nothing
        Me.xx_flnosconti.NTSRepositoryItemMemo = Nothing
        Me.xx_flnosconti.NTSRepositoryItemText = Nothing
        Me.xx_flnosconti.OptionsColumn.AllowEdit = False
        Me.xx_flnosconti.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flnosconti.OptionsColumn.ReadOnly = True
        Me.xx_flnosconti.OptionsFilter.AllowFilter = False
        '
        'xx_flscontsup
        '
        Me.xx_flscontsup.AppearanceCell.Options.UseBackColor = True
        Me.xx_flscontsup.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flscontsup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flscontsup.Caption = "Annulla sconti se qta superiore"
        Me.xx_flscontsup.Enabled = False
        Me.xx_flscontsup.FieldName = "xx_flscontsup"
        Me.xx_flscontsup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flscontsup.Name = "xx_flscontsup"
        Me.xx_flscontsup.NTSRepositoryComboBox = Nothing
        Me.xx_flscontsup.NTSRepositoryItemCheck = Nothing
        Me.xx_flscontsup.NTSRepositoryItemMemo = Nothing
        Me.xx_flscontsup.NTSRepositoryItemText = Nothing
        Me.xx_flscontsup.OptionsColumn.AllowEdit = False
        Me.xx_flscontsup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flscontsup.OptionsColumn.ReadOnly = True
        Me.xx_flscontsup.OptionsFilter.AllowFilter = False
        '
        'xx_codstab
        '
        Me.xx_codstab.AppearanceCell.Options.UseBackColor = True
        Me.xx_codstab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codstab.Caption = "Stabilimento"
        Me.xx_codstab.Enabled = False
        Me.xx_codstab.FieldName = "xx_codstab"
        Me.xx_codstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codstab.Name = "xx_codstab"
        Me.xx_codstab.NTSRepositoryComboBox = Nothing
        Me.xx_codstab.NTSRepositoryItemCheck = Nothing
        Me.xx_codstab.NTSRepositoryItemMemo = Nothing
        Me.xx_codstab.NTSRepositoryItemText = Nothing
        Me.xx_codstab.OptionsColumn.AllowEdit = False
        Me.xx_codstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codstab.OptionsColumn.ReadOnly = True
        Me.xx_codstab.OptionsFilter.AllowFilter = False
        '
        'xx_scont1
        '
        Me.xx_scont1.AppearanceCell.Options.UseBackColor = True
        Me.xx_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scont1.Caption = "Sconto 1"
        Me.xx_scont1.Enabled = False
        Me.xx_scont1.FieldName = "xx_scont1"
        Me.xx_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scont1.Name = "xx_scont1"
        Me.xx_scont1.NTSRepositoryComboBox = Nothing
        Me.xx_scont1.NTSRepositoryItemCheck = Nothing
        Me.xx_scont1.NTSRepositoryItemMemo = Nothing
        Me.xx_scont1.NTSRepositoryItemText = Nothing
        Me.xx_scont1.OptionsColumn.AllowEdit = False
        Me.xx_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scont1.OptionsColumn.ReadOnly = True
        Me.xx_scont1.OptionsFilter.AllowFilter = False
        '
        'xx_scont2
        '
        Me.xx_scont2.AppearanceCell.Options.UseBackColor = True
        Me.xx_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scont2.Caption = "Sconto 2"
        Me.xx_scont2.Enabled = False
        Me.xx_scont2.FieldName = "xx_scont2"
        Me.xx_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scont2.Name = "xx_scont2"
        Me.xx_scont2.NTSRepositoryComboBox = Nothing
        Me.xx_scont2.NTSRepositoryItemCheck = Nothing
        Me.xx_scont2.NTSRepositoryItemMemo = Nothing
        Me.xx_scont2.NTSRepositoryItemText = Nothing
        Me.xx_scont2.OptionsColumn.AllowEdit = False
        Me.xx_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scont2.OptionsColumn.ReadOnly = True
        Me.xx_scont2.OptionsFilter.AllowFilter = False
        '
        'xx_scont3
        '
        Me.xx_scont3.AppearanceCell.Options.UseBackColor = True
        Me.xx_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scont3.Caption = "Sconto 3"
        Me.xx_scont3.Enabled = False
        Me.xx_scont3.FieldName = "xx_scont3"
        Me.xx_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scont3.Name = "xx_scont3"
        Me.xx_scont3.NTSRepositoryComboBox = Nothing
        Me.xx_scont3.NTSRepositoryItemCheck = Nothing
        Me.xx_scont3.NTSRepositoryItemMemo = Nothing
        Me.xx_scont3.NTSRepositoryItemText = Nothing
        Me.xx_scont3.OptionsColumn.AllowEdit = False
        Me.xx_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scont3.OptionsColumn.ReadOnly = True
        Me.xx_scont3.OptionsFilter.AllowFilter = False
        '
        'xx_scont4
        '
        Me.xx_scont4.AppearanceCell.Options.UseBackColor = True
        Me.xx_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scont4.Caption = "Sconto 4"
        Me.xx_scont4.Enabled = False
        Me.xx_scont4.FieldName = "xx_scont4"
        Me.xx_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scont4.Name = "xx_scont4"
        Me.xx_scont4.NTSRepositoryComboBox = Nothing
        Me.xx_scont4.NTSRepositoryItemCheck = Nothing
        Me.xx_scont4.NTSRepositoryItemMemo = Nothing
        Me.xx_scont4.NTSRepositoryItemText = Nothing
        Me.xx_scont4.OptionsColumn.AllowEdit = False
        Me.xx_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scont4.OptionsColumn.ReadOnly = True
        Me.xx_scont4.OptionsFilter.AllowFilter = False
        '
        'xx_scont5
        '
        Me.xx_scont5.AppearanceCell.Options.UseBackColor = True
        Me.xx_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scont5.Caption = "Sconto 5"
        Me.xx_scont5.Enabled = False
        Me.xx_scont5.FieldName = "xx_scont5"
        Me.xx_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scont5.Name = "xx_scont5"
        Me.xx_scont5.NTSRepositoryComboBox = Nothing
        Me.xx_scont5.NTSRepositoryItemCheck = Nothing
        Me.xx_scont5.NTSRepositoryItemMemo = Nothing
        Me.xx_scont5.NTSRepositoryItemText = Nothing
        Me.xx_scont5.OptionsColumn.AllowEdit = False
        Me.xx_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scont5.OptionsColumn.ReadOnly = True
        Me.xx_scont5.OptionsFilter.AllowFilter = False
        '
        'xx_scont6
        '
        Me.xx_scont6.AppearanceCell.Options.UseBackColor = True
        Me.xx_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_scont6.Caption = "Sconto 6"
        Me.xx_scont6.Enabled = False
        Me.xx_scont6.FieldName = "xx_scont6"
        Me.xx_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scont6.Name = "xx_scont6"
        Me.xx_scont6.NTSRepositoryComboBox = Nothing
        Me.xx_scont6.NTSRepositoryItemCheck = Nothing
        Me.xx_scont6.NTSRepositoryItemMemo = Nothing
        Me.xx_scont6.NTSRepositoryItemText = Nothing
        Me.xx_scont6.OptionsColumn.AllowEdit = False
        Me.xx_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scont6.OptionsColumn.ReadOnly = True
        Me.xx_scont6.OptionsFilter.AllowFilter = False
        '
        'xx_valomg
        '
        Me.xx_valomg.AppearanceCell.Options.UseBackColor = True
        Me.xx_valomg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valomg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_valomg.Caption = "Prezzo Omaggio"
        Me.xx_valomg.Enabled = False
        Me.xx_valomg.FieldName = "xx_valomg"
        Me.xx_valomg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valomg.Name = "xx_valomg"
        Me.xx_valomg.NTSRepositoryComboBox = Nothing
        Me.xx_valomg.NTSRepositoryItemCheck = Nothing
        Me.xx_valomg.NTSRepositoryItemMemo = Nothing
        Me.xx_valomg.NTSRepositoryItemText = Nothing
        Me.xx_valomg.OptionsColumn.AllowEdit = False
        Me.xx_valomg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_valomg.OptionsColumn.ReadOnly = True
        Me.xx_valomg.OptionsFilter.AllowFilter = False
        '
        'pnTessere
        '
        Me.pnTessere.AllowDrop = True
        Me.pnTessere.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTessere.Appearance.Options.UseBackColor = True
        Me.pnTessere.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTessere.Controls.Add(Me.grGtes)
        Me.pnTessere.Controls.Add(Me.pnDett)
        Me.pnTessere.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTessere.Location = New System.Drawing.Point(0, 56)
        Me.pnTessere.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTessere.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTessere.Name = "pnTessere"
        Me.pnTessere.NTSActiveTrasparency = True
        Me.pnTessere.Size = New System.Drawing.Size(774, 321)
        Me.pnTessere.TabIndex = 607
        Me.pnTessere.Text = "NtsPanel1"
        '
        'fmCondDiff
        '
        Me.fmCondDiff.AllowDrop = True
        Me.fmCondDiff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmCondDiff.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCondDiff.Appearance.Options.UseBackColor = True
        Me.fmCondDiff.Controls.Add(Me.edRet_destgruppo)
        Me.fmCondDiff.Controls.Add(Me.edRet_contogruppo)
        Me.fmCondDiff.Controls.Add(Me.lbXx_destgruppo)
        Me.fmCondDiff.Controls.Add(Me.lbXx_contogruppo)
        Me.fmCondDiff.Controls.Add(Me.lbDestGruppo)
        Me.fmCondDiff.Controls.Add(Me.lbContoGruppo)
        Me.fmCondDiff.Location = New System.Drawing.Point(0, 173)
        Me.fmCondDiff.Name = "fmCondDiff"
        Me.fmCondDiff.Size = New System.Drawing.Size(522, 72)
        Me.fmCondDiff.TabIndex = 8
        Me.fmCondDiff.Text = "Accumula condizioni differite su:"
        '
        'edRet_destgruppo
        '
        Me.edRet_destgruppo.EditValue = "0"
        Me.edRet_destgruppo.Location = New System.Drawing.Point(100, 47)
        Me.edRet_destgruppo.Name = "edRet_destgruppo"
        Me.edRet_destgruppo.NTSDbField = ""
        Me.edRet_destgruppo.NTSFormat = "0"
        Me.edRet_destgruppo.NTSForzaVisZoom = False
        Me.edRet_destgruppo.NTSOldValue = ""
        Me.edRet_destgruppo.Properties.Appearance.Options.UseTextOptions = True
        Me.edRet_destgruppo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRet_destgruppo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_destgruppo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_destgruppo.Properties.AutoHeight = False
        Me.edRet_destgruppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_destgruppo.Properties.MaxLength = 65536
        Me.edRet_destgruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_destgruppo.Size = New System.Drawing.Size(80, 20)
        Me.edRet_destgruppo.TabIndex = 8
        '
        'edRet_contogruppo
        '
        Me.edRet_contogruppo.EditValue = "0"
        Me.edRet_contogruppo.Location = New System.Drawing.Point(100, 23)
        Me.edRet_contogruppo.Name = "edRet_contogruppo"
        Me.edRet_contogruppo.NTSDbField = ""
        Me.edRet_contogruppo.NTSFormat = "0"
        Me.edRet_contogruppo.NTSForzaVisZoom = False
        Me.edRet_contogruppo.NTSOldValue = ""
        Me.edRet_contogruppo.Properties.Appearance.Options.UseTextOptions = True
        Me.edRet_contogruppo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRet_contogruppo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRet_contogruppo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRet_contogruppo.Properties.AutoHeight = False
        Me.edRet_contogruppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRet_contogruppo.Properties.MaxLength = 65536
        Me.edRet_contogruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRet_contogruppo.Size = New System.Drawing.Size(80, 20)
        Me.edRet_contogruppo.TabIndex = 9
        '
        'lbXx_destgruppo
        '
        Me.lbXx_destgruppo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_destgruppo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_destgruppo.Location = New System.Drawing.Point(186, 47)
        Me.lbXx_destgruppo.Name = "lbXx_destgruppo"
        Me.lbXx_destgruppo.NTSDbField = ""
        Me.lbXx_destgruppo.Size = New System.Drawing.Size(330, 20)
        Me.lbXx_destgruppo.TabIndex = 7
        Me.lbXx_destgruppo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_destgruppo.Tooltip = ""
        Me.lbXx_destgruppo.UseMnemonic = False
        '
        'lbXx_contogruppo
        '
        Me.lbXx_contogruppo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_contogruppo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_contogruppo.Location = New System.Drawing.Point(186, 23)
        Me.lbXx_contogruppo.Name = "lbXx_contogruppo"
        Me.lbXx_contogruppo.NTSDbField = ""
        Me.lbXx_contogruppo.Size = New System.Drawing.Size(330, 20)
        Me.lbXx_contogruppo.TabIndex = 4
        Me.lbXx_contogruppo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_contogruppo.Tooltip = ""
        Me.lbXx_contogruppo.UseMnemonic = False
        '
        'lbDestGruppo
        '
        Me.lbDestGruppo.AutoSize = True
        Me.lbDestGruppo.BackColor = System.Drawing.Color.Transparent
        Me.lbDestGruppo.Location = New System.Drawing.Point(6, 51)
        Me.lbDestGruppo.Name = "lbDestGruppo"
        Me.lbDestGruppo.NTSDbField = ""
        Me.lbDestGruppo.Size = New System.Drawing.Size(68, 13)
        Me.lbDestGruppo.TabIndex = 5
        Me.lbDestGruppo.Text = "Destinazione"
        Me.lbDestGruppo.Tooltip = ""
        Me.lbDestGruppo.UseMnemonic = False
        '
        'lbContoGruppo
        '
        Me.lbContoGruppo.AutoSize = True
        Me.lbContoGruppo.BackColor = System.Drawing.Color.Transparent
        Me.lbContoGruppo.Location = New System.Drawing.Point(6, 27)
        Me.lbContoGruppo.Name = "lbContoGruppo"
        Me.lbContoGruppo.NTSDbField = ""
        Me.lbContoGruppo.Size = New System.Drawing.Size(36, 13)
        Me.lbContoGruppo.TabIndex = 6
        Me.lbContoGruppo.Text = "Conto"
        Me.lbContoGruppo.Tooltip = ""
        Me.lbContoGruppo.UseMnemonic = False
        '
        'FRMREGTES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(774, 491)
        Me.Controls.Add(Me.fmPromozioni)
        Me.Controls.Add(Me.pnTessere)
        Me.Controls.Add(Me.pnPulsanti)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMREGTES"
        Me.NTSLastControlFocussed = Me.grGtes
        Me.Text = "GESTIONE TESSERE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grGtes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvGtes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPulsanti.ResumeLayout(False)
        Me.pnPulsanti.PerformLayout()
        CType(Me.ckMostraTutti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDett, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDett.ResumeLayout(False)
        Me.pnDett.PerformLayout()
        CType(Me.fmNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmNote.ResumeLayout(False)
        CType(Me.edRet_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_dtscad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_dtiniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_tescoll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_codrett.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_codtes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_barcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_intest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_destes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPromozioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPromozioni.ResumeLayout(False)
        CType(Me.grLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTessere, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTessere.ResumeLayout(False)
        CType(Me.fmCondDiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCondDiff.ResumeLayout(False)
        Me.fmCondDiff.PerformLayout()
        CType(Me.edRet_destgruppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRet_contogruppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
