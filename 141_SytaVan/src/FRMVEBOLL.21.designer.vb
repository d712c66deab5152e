Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL
    Private Sub InitializeComponentPart9()
        '
        'xxo_coddivi
        '
        Me.xxo_coddivi.FieldName = "xxo_coddivi"
        Me.xxo_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_coddivi.Name = "xxo_coddivi"
        Me.xxo_coddivi.OptionsColumn.AllowEdit = False
        Me.xxo_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_coddivi.OptionsColumn.ReadOnly = True
        Me.xxo_coddivi.OptionsFilter.AllowFilter = False
        '
        'ec_cvtipo
        '
        Me.ec_cvtipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvtipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvtipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_cvtipo.Caption = "C/vis. tipo"
        Me.ec_cvtipo.Enabled = False
        Me.ec_cvtipo.FieldName = "ec_cvtipo"
        Me.ec_cvtipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvtipo.Name = "ec_cvtipo"
        Me.ec_cvtipo.OptionsColumn.AllowEdit = False
        Me.ec_cvtipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvtipo.OptionsColumn.ReadOnly = True
        Me.ec_cvtipo.OptionsFilter.AllowFilter = False
        '
        'ec_cvanno
        '
        Me.ec_cvanno.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvanno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_cvanno.Caption = "C/vis. anno"
        Me.ec_cvanno.Enabled = False
        Me.ec_cvanno.FieldName = "ec_cvanno"
        Me.ec_cvanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvanno.Name = "ec_cvanno"
        Me.ec_cvanno.OptionsColumn.AllowEdit = False
        Me.ec_cvanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvanno.OptionsColumn.ReadOnly = True
        Me.ec_cvanno.OptionsFilter.AllowFilter = False
        '
        'ec_cvserie
        '
        Me.ec_cvserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_cvserie.Caption = "C/Vis. serie"
        Me.ec_cvserie.Enabled = False
        Me.ec_cvserie.FieldName = "ec_cvserie"
        Me.ec_cvserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvserie.Name = "ec_cvserie"
        Me.ec_cvserie.OptionsColumn.AllowEdit = False
        Me.ec_cvserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvserie.OptionsColumn.ReadOnly = True
        Me.ec_cvserie.OptionsFilter.AllowFilter = False
        '
        'ec_cvnum
        '
        Me.ec_cvnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_cvnum.Caption = "C/Vis. num."
        Me.ec_cvnum.Enabled = False
        Me.ec_cvnum.FieldName = "ec_cvnum"
        Me.ec_cvnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvnum.Name = "ec_cvnum"
        Me.ec_cvnum.OptionsColumn.AllowEdit = False
        Me.ec_cvnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvnum.OptionsColumn.ReadOnly = True
        Me.ec_cvnum.OptionsFilter.AllowFilter = False
        '
        'ec_cvriga
        '
        Me.ec_cvriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_cvriga.Caption = "C/Vis. riga"
        Me.ec_cvriga.Enabled = False
        Me.ec_cvriga.FieldName = "ec_cvriga"
        Me.ec_cvriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvriga.Name = "ec_cvriga"
        Me.ec_cvriga.OptionsColumn.AllowEdit = False
        Me.ec_cvriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvriga.OptionsColumn.ReadOnly = True
        Me.ec_cvriga.OptionsFilter.AllowFilter = False
        '
        'xxo_codalt
        '
        Me.xxo_codalt.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codalt.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codalt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codalt.Caption = "Cod. art. alternativo"
        Me.xxo_codalt.Enabled = False
        Me.xxo_codalt.FieldName = "xxo_codalt"
        Me.xxo_codalt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codalt.Name = "xxo_codalt"
        Me.xxo_codalt.OptionsColumn.AllowEdit = False
        Me.xxo_codalt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codalt.OptionsColumn.ReadOnly = True
        Me.xxo_codalt.OptionsFilter.AllowFilter = False
        '
        'ec_flprzmod
        '
        Me.ec_flprzmod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprzmod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprzmod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprzmod.Caption = "Prezzo modificato"
        Me.ec_flprzmod.Enabled = False
        Me.ec_flprzmod.FieldName = "ec_flprzmod"
        Me.ec_flprzmod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprzmod.Name = "ec_flprzmod"
        Me.ec_flprzmod.OptionsColumn.AllowEdit = False
        Me.ec_flprzmod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprzmod.OptionsColumn.ReadOnly = True
        Me.ec_flprzmod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc1mod
        '
        Me.ec_flsc1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc1mod.Caption = "Sconto 1 modificato"
        Me.ec_flsc1mod.Enabled = False
        Me.ec_flsc1mod.FieldName = "ec_flsc1mod"
        Me.ec_flsc1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc1mod.Name = "ec_flsc1mod"
        Me.ec_flsc1mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc1mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc2mod
        '
        Me.ec_flsc2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc2mod.Caption = "Sconto 2 modificato"
        Me.ec_flsc2mod.Enabled = False
        Me.ec_flsc2mod.FieldName = "ec_flsc2mod"
        Me.ec_flsc2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc2mod.Name = "ec_flsc2mod"
        Me.ec_flsc2mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc2mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc2mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc3mod
        '
        Me.ec_flsc3mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc3mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc3mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc3mod.Caption = "Sconto 3 modificato"
        Me.ec_flsc3mod.Enabled = False
        Me.ec_flsc3mod.FieldName = "ec_flsc3mod"
        Me.ec_flsc3mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc3mod.Name = "ec_flsc3mod"
        Me.ec_flsc3mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc3mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc3mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc3mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc4mod
        '
        Me.ec_flsc4mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc4mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc4mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc4mod.Caption = "Sconto 4 modificato"
        Me.ec_flsc4mod.Enabled = False
        Me.ec_flsc4mod.FieldName = "ec_flsc4mod"
        Me.ec_flsc4mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc4mod.Name = "ec_flsc4mod"
        Me.ec_flsc4mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc4mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc4mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc4mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc5mod
        '
        Me.ec_flsc5mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc5mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc5mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc5mod.Caption = "Sconto 5 modificato"
        Me.ec_flsc5mod.Enabled = False
        Me.ec_flsc5mod.FieldName = "ec_flsc5mod"
        Me.ec_flsc5mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc5mod.Name = "ec_flsc5mod"
        Me.ec_flsc5mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc5mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc5mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc5mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc6mod
        '
        Me.ec_flsc6mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc6mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc6mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc6mod.Caption = "Sconto 6 modificato"
        Me.ec_flsc6mod.Enabled = False
        Me.ec_flsc6mod.FieldName = "ec_flsc6mod"
        Me.ec_flsc6mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc6mod.Name = "ec_flsc6mod"
        Me.ec_flsc6mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc6mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc6mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc6mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov1mod
        '
        Me.ec_flprov1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov1mod.Caption = "Provv. Agente 1 Mod."
        Me.ec_flprov1mod.Enabled = False
        Me.ec_flprov1mod.FieldName = "ec_flprov1mod"
        Me.ec_flprov1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov1mod.Name = "ec_flprov1mod"
        Me.ec_flprov1mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov1mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov2mod
        '
        Me.ec_flprov2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov2mod.Caption = "Provv. Agente 2 Mod."
        Me.ec_flprov2mod.Enabled = False
        Me.ec_flprov2mod.FieldName = "ec_flprov2mod"
        Me.ec_flprov2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov2mod.Name = "ec_flprov2mod"
        Me.ec_flprov2mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov2mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov2mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov3mod
        '
        Me.ec_flprov3mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov3mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov3mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov3mod.Caption = "Provv. Agente 3 Mod."
        Me.ec_flprov3mod.Enabled = False
        Me.ec_flprov3mod.FieldName = "ec_flprov3mod"
        Me.ec_flprov3mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov3mod.Name = "ec_flprov3mod"
        Me.ec_flprov3mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov3mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov3mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov3mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov4mod
        '
        Me.ec_flprov4mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov4mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov4mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov4mod.Caption = "Provv. Agente 4 Mod."
        Me.ec_flprov4mod.Enabled = False
        Me.ec_flprov4mod.FieldName = "ec_flprov4mod"
        Me.ec_flprov4mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov4mod.Name = "ec_flprov4mod"
        Me.ec_flprov4mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov4mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov4mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov4mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov5mod
        '
        Me.ec_flprov5mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov5mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov5mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov5mod.Caption = "Provv. Agente 5 Mod."
        Me.ec_flprov5mod.Enabled = False
        Me.ec_flprov5mod.FieldName = "ec_flprov5mod"
        Me.ec_flprov5mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov5mod.Name = "ec_flprov5mod"
        Me.ec_flprov5mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov5mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov5mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov5mod.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr1
        '
        Me.ec_codrepr1.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr1.Caption = "Codice promozione 1"
        Me.ec_codrepr1.Enabled = False
        Me.ec_codrepr1.FieldName = "ec_codrepr1"
        Me.ec_codrepr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr1.Name = "ec_codrepr1"
        Me.ec_codrepr1.OptionsColumn.AllowEdit = False
        Me.ec_codrepr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr1.OptionsColumn.ReadOnly = True
        Me.ec_codrepr1.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr2
        '
        Me.ec_codrepr2.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr2.Caption = "Codice promozione 2"
        Me.ec_codrepr2.Enabled = False
        Me.ec_codrepr2.FieldName = "ec_codrepr2"
        Me.ec_codrepr2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr2.Name = "ec_codrepr2"
        Me.ec_codrepr2.OptionsColumn.AllowEdit = False
        Me.ec_codrepr2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr2.OptionsColumn.ReadOnly = True
        Me.ec_codrepr2.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr3
        '
        Me.ec_codrepr3.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr3.Caption = "Codice promozione 3"
        Me.ec_codrepr3.Enabled = False
        Me.ec_codrepr3.FieldName = "ec_codrepr3"
        Me.ec_codrepr3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr3.Name = "ec_codrepr3"
        Me.ec_codrepr3.OptionsColumn.AllowEdit = False
        Me.ec_codrepr3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr3.OptionsColumn.ReadOnly = True
        Me.ec_codrepr3.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr4
        '
        Me.ec_codrepr4.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr4.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr4.Caption = "Codice promozione 4"
        Me.ec_codrepr4.Enabled = False
        Me.ec_codrepr4.FieldName = "ec_codrepr4"
        Me.ec_codrepr4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr4.Name = "ec_codrepr4"
        Me.ec_codrepr4.OptionsColumn.AllowEdit = False
        Me.ec_codrepr4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr4.OptionsColumn.ReadOnly = True
        Me.ec_codrepr4.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr5
        '
        Me.ec_codrepr5.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr5.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr5.Caption = "Codice promozione 5"
        Me.ec_codrepr5.Enabled = False
        Me.ec_codrepr5.FieldName = "ec_codrepr5"
        Me.ec_codrepr5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr5.Name = "ec_codrepr5"
        Me.ec_codrepr5.OptionsColumn.AllowEdit = False
        Me.ec_codrepr5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr5.OptionsColumn.ReadOnly = True
        Me.ec_codrepr5.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr6
        '
        Me.ec_codrepr6.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr6.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr6.Caption = "Codice promozione 6"
        Me.ec_codrepr6.Enabled = False
        Me.ec_codrepr6.FieldName = "ec_codrepr6"
        Me.ec_codrepr6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr6.Name = "ec_codrepr6"
        Me.ec_codrepr6.OptionsColumn.AllowEdit = False
        Me.ec_codrepr6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr6.OptionsColumn.ReadOnly = True
        Me.ec_codrepr6.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr1out
        '
        Me.ec_codrepr1out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr1out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr1out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr1out.Caption = "1° promozione applicata"
        Me.ec_codrepr1out.Enabled = False
        Me.ec_codrepr1out.FieldName = "ec_codrepr1out"
        Me.ec_codrepr1out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr1out.Name = "ec_codrepr1out"
        Me.ec_codrepr1out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr1out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr1out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr1out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr2out
        '
        Me.ec_codrepr2out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr2out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr2out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr2out.Caption = "2° promozione applicata"
        Me.ec_codrepr2out.Enabled = False
        Me.ec_codrepr2out.FieldName = "ec_codrepr2out"
        Me.ec_codrepr2out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr2out.Name = "ec_codrepr2out"
        Me.ec_codrepr2out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr2out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr2out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr2out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr3out
        '
        Me.ec_codrepr3out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr3out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr3out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr3out.Caption = "3° promozione applicata"
        Me.ec_codrepr3out.Enabled = False
        Me.ec_codrepr3out.FieldName = "ec_codrepr3out"
        Me.ec_codrepr3out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr3out.Name = "ec_codrepr3out"
        Me.ec_codrepr3out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr3out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr3out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr3out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr4out
        '
        Me.ec_codrepr4out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr4out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr4out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr4out.Caption = "4° promozione applicata"
        Me.ec_codrepr4out.Enabled = False
        Me.ec_codrepr4out.FieldName = "ec_codrepr4out"
        Me.ec_codrepr4out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr4out.Name = "ec_codrepr4out"
        Me.ec_codrepr4out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr4out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr4out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr4out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr5out
        '
        Me.ec_codrepr5out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr5out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr5out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr5out.Caption = "5° promozione applicata"
        Me.ec_codrepr5out.Enabled = False
        Me.ec_codrepr5out.FieldName = "ec_codrepr5out"
        Me.ec_codrepr5out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr5out.Name = "ec_codrepr5out"
        Me.ec_codrepr5out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr5out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr5out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr5out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr6out
        '
        Me.ec_codrepr6out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr6out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr6out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codrepr6out.Caption = "6° promozione applicata"
        Me.ec_codrepr6out.Enabled = False
        Me.ec_codrepr6out.FieldName = "ec_codrepr6out"
        Me.ec_codrepr6out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr6out.Name = "ec_codrepr6out"
        Me.ec_codrepr6out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr6out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codrepr6out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr6out.OptionsFilter.AllowFilter = False
        '
        'ec_tiporiga
        '
        Me.ec_tiporiga.AppearanceCell.Options.UseBackColor = True
        Me.ec_tiporiga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_tiporiga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_tiporiga.Caption = "Tipo riga"
        Me.ec_tiporiga.Enabled = False
        Me.ec_tiporiga.FieldName = "ec_tiporiga"
        Me.ec_tiporiga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_tiporiga.Name = "ec_tiporiga"
        Me.ec_tiporiga.OptionsColumn.AllowEdit = False
        Me.ec_tiporiga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_tiporiga.OptionsColumn.ReadOnly = True
        Me.ec_tiporiga.OptionsFilter.AllowFilter = False
        '
        'ec_scpercdiff
        '
        Me.ec_scpercdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_scpercdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scpercdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scpercdiff.Caption = "Valore sconto % differito"
        Me.ec_scpercdiff.Enabled = False
        Me.ec_scpercdiff.FieldName = "ec_scpercdiff"
        Me.ec_scpercdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scpercdiff.Name = "ec_scpercdiff"
        Me.ec_scpercdiff.OptionsColumn.AllowEdit = False
        Me.ec_scpercdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scpercdiff.OptionsColumn.ReadOnly = True
        Me.ec_scpercdiff.OptionsFilter.AllowFilter = False
        '
        'ec_scvaldiff
        '
        Me.ec_scvaldiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_scvaldiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scvaldiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scvaldiff.Caption = "Ripartizione sconto a valore differito"
        Me.ec_scvaldiff.Enabled = False
        Me.ec_scvaldiff.FieldName = "ec_scvaldiff"
        Me.ec_scvaldiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scvaldiff.Name = "ec_scvaldiff"
        Me.ec_scvaldiff.OptionsColumn.AllowEdit = False
        Me.ec_scvaldiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scvaldiff.OptionsColumn.ReadOnly = True
        Me.ec_scvaldiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov1percdiff
        '
        Me.ec_prov1percdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov1percdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov1percdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov1percdiff.Caption = "Valore provv. % differita (agente 1)"
        Me.ec_prov1percdiff.Enabled = False
        Me.ec_prov1percdiff.FieldName = "ec_prov1percdiff"
        Me.ec_prov1percdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov1percdiff.Name = "ec_prov1percdiff"
        Me.ec_prov1percdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov1percdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov1percdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov1percdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov1valdiff
        '
        Me.ec_prov1valdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov1valdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov1valdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov1valdiff.Caption = "Rip. provv. a valore differita (agente 1)"
        Me.ec_prov1valdiff.Enabled = False
        Me.ec_prov1valdiff.FieldName = "ec_prov1valdiff"
        Me.ec_prov1valdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov1valdiff.Name = "ec_prov1valdiff"
        Me.ec_prov1valdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov1valdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov1valdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov1valdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov2percdiff
        '
        Me.ec_prov2percdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov2percdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov2percdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov2percdiff.Caption = "Valore provv. % differita (agente 2)"
        Me.ec_prov2percdiff.Enabled = False
        Me.ec_prov2percdiff.FieldName = "ec_prov2percdiff"
        Me.ec_prov2percdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov2percdiff.Name = "ec_prov2percdiff"
        Me.ec_prov2percdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov2percdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov2percdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov2percdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov2valdiff
        '
        Me.ec_prov2valdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov2valdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov2valdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov2valdiff.Caption = "Rip. provv. a valore differita (agente 2)"
        Me.ec_prov2valdiff.Enabled = False
        Me.ec_prov2valdiff.FieldName = "ec_prov2valdiff"
        Me.ec_prov2valdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov2valdiff.Name = "ec_prov2valdiff"
        Me.ec_prov2valdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov2valdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov2valdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov2valdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov3percdiff
        '
        Me.ec_prov3percdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov3percdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov3percdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov3percdiff.Caption = "Valore provv. % differita (agente 3)"
        Me.ec_prov3percdiff.Enabled = False
        Me.ec_prov3percdiff.FieldName = "ec_prov3percdiff"
        Me.ec_prov3percdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov3percdiff.Name = "ec_prov3percdiff"
        Me.ec_prov3percdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov3percdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov3percdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov3percdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov3valdiff
        '
        Me.ec_prov3valdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov3valdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov3valdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov3valdiff.Caption = "Rip. provv. a valore differita (agente 3)"
        Me.ec_prov3valdiff.Enabled = False
        Me.ec_prov3valdiff.FieldName = "ec_prov3valdiff"
        Me.ec_prov3valdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov3valdiff.Name = "ec_prov3valdiff"
        Me.ec_prov3valdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov3valdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov3valdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov3valdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov4percdiff
        '
        Me.ec_prov4percdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov4percdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov4percdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov4percdiff.Caption = "Valore provv. % differita (agente 4)"
        Me.ec_prov4percdiff.Enabled = False
        Me.ec_prov4percdiff.FieldName = "ec_prov4percdiff"
        Me.ec_prov4percdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov4percdiff.Name = "ec_prov4percdiff"
        Me.ec_prov4percdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov4percdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prov4percdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov4percdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov4valdiff
        '
        Me.ec_prov4valdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov4valdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov4valdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prov4valdiff.Caption = "Rip. provv. a valore differita (agente 4)"
        Me.ec_prov4valdiff.Enabled = False
        Me.ec_prov4valdiff.FieldName = "ec_prov4valdiff"
        Me.ec_prov4valdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov4valdiff.Name = "ec_prov4valdiff"
    End Sub
End Class
