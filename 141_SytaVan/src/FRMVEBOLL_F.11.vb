Imports System.Data.OleDb
Imports SytaVan.CLDBORDI
Imports SytaVan.CLDDBA
Imports SytaVan.CLDFARMA
Imports SytaVan.CLDICDSDM
Imports SytaVan.CLDMOVMAG
Imports SytaVan.CLDPRODO
Imports SytaVan.CLDBACKOFFICE
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLDDocugen
Imports SytaVan.CLDVEBOLL


Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart9()
        '
        'ec_nprcoleva
        '
        ec_nprcoleva.NTSRepositoryItemText = Nothing
        Me.ec_nprcoleva.OptionsColumn.AllowEdit = False
        Me.ec_nprcoleva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_nprcoleva.OptionsColumn.ReadOnly = True
        Me.ec_nprcoleva.OptionsFilter.AllowFilter = False
        '
        'ec_nprquaeva
        '
        Me.ec_nprquaeva.AppearanceCell.Options.UseBackColor = True
        Me.ec_nprquaeva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_nprquaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_nprquaeva.Caption = "N.Pr.Q.tà evasa"
        Me.ec_nprquaeva.Enabled = False
        Me.ec_nprquaeva.FieldName = "ec_nprquaeva"
        Me.ec_nprquaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_nprquaeva.Name = "ec_nprquaeva"
        ec_nprquaeva.NTSRepositoryComboBox = Nothing
        ec_nprquaeva.NTSRepositoryItemCheck = Nothing
        ec_nprquaeva.NTSRepositoryItemMemo = Nothing
        ec_nprquaeva.NTSRepositoryItemText = Nothing
        Me.ec_nprquaeva.OptionsColumn.AllowEdit = False
        Me.ec_nprquaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_nprquaeva.OptionsColumn.ReadOnly = True
        Me.ec_nprquaeva.OptionsFilter.AllowFilter = False
        '
        'ec_nprflevas
        '
        Me.ec_nprflevas.AppearanceCell.Options.UseBackColor = True
        Me.ec_nprflevas.AppearanceCell.Options.UseTextOptions = True
        Me.ec_nprflevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_nprflevas.Caption = "N.Pr.Evaso"
        Me.ec_nprflevas.Enabled = True
        Me.ec_nprflevas.FieldName = "ec_nprflevas"
        Me.ec_nprflevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_nprflevas.Name = "ec_nprflevas"
        ec_nprflevas.NTSRepositoryComboBox = Nothing
        ec_nprflevas.NTSRepositoryItemCheck = Nothing
        ec_nprflevas.NTSRepositoryItemMemo = Nothing
        ec_nprflevas.NTSRepositoryItemText = Nothing
        Me.ec_nprflevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_nprflevas.OptionsFilter.AllowFilter = False
        '
        'ec_nprvalore
        '
        Me.ec_nprvalore.AppearanceCell.Options.UseBackColor = True
        Me.ec_nprvalore.AppearanceCell.Options.UseTextOptions = True
        Me.ec_nprvalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_nprvalore.Caption = "Valore nota prel."
        Me.ec_nprvalore.Enabled = False
        Me.ec_nprvalore.FieldName = "ec_nprvalore"
        Me.ec_nprvalore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_nprvalore.Name = "ec_nprvalore"
        ec_nprvalore.NTSRepositoryComboBox = Nothing
        ec_nprvalore.NTSRepositoryItemCheck = Nothing
        ec_nprvalore.NTSRepositoryItemMemo = Nothing
        ec_nprvalore.NTSRepositoryItemText = Nothing
        Me.ec_nprvalore.OptionsColumn.AllowEdit = False
        Me.ec_nprvalore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_nprvalore.OptionsColumn.ReadOnly = True
        Me.ec_nprvalore.OptionsFilter.AllowFilter = False
        '
        'xxo_vallordo
        '
        Me.xxo_vallordo.AppearanceCell.Options.UseBackColor = True
        Me.xxo_vallordo.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_vallordo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_vallordo.Caption = "Valore riga lordo"
        Me.xxo_vallordo.CustomizationCaption = "xxo_vallordo"
        Me.xxo_vallordo.Enabled = True
        Me.xxo_vallordo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_vallordo.Name = "xxo_vallordo"
        xxo_vallordo.NTSRepositoryComboBox = Nothing
        xxo_vallordo.NTSRepositoryItemCheck = Nothing
        xxo_vallordo.NTSRepositoryItemMemo = Nothing
        xxo_vallordo.NTSRepositoryItemText = Nothing
        Me.xxo_vallordo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_vallordo.OptionsFilter.AllowFilter = False
        '
        'ec_actipo
        '
        Me.ec_actipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_actipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_actipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_actipo.Caption = "Acconto tipo"
        Me.ec_actipo.Enabled = False
        Me.ec_actipo.FieldName = "ec_actipo"
        Me.ec_actipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_actipo.Name = "ec_actipo"
        ec_actipo.NTSRepositoryComboBox = Nothing
        ec_actipo.NTSRepositoryItemCheck = Nothing
        ec_actipo.NTSRepositoryItemMemo = Nothing
        ec_actipo.NTSRepositoryItemText = Nothing
        Me.ec_actipo.OptionsColumn.AllowEdit = False
        Me.ec_actipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_actipo.OptionsColumn.ReadOnly = True
        Me.ec_actipo.OptionsFilter.AllowFilter = False
        '
        'ec_acanno
        '
        Me.ec_acanno.AppearanceCell.Options.UseBackColor = True
        Me.ec_acanno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_acanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_acanno.Caption = "Acconto anno"
        Me.ec_acanno.Enabled = False
        Me.ec_acanno.FieldName = "ec_acanno"
        Me.ec_acanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_acanno.Name = "ec_acanno"
        ec_acanno.NTSRepositoryComboBox = Nothing
        ec_acanno.NTSRepositoryItemCheck = Nothing
        ec_acanno.NTSRepositoryItemMemo = Nothing
        ec_acanno.NTSRepositoryItemText = Nothing
        Me.ec_acanno.OptionsColumn.AllowEdit = False
        Me.ec_acanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_acanno.OptionsColumn.ReadOnly = True
        Me.ec_acanno.OptionsFilter.AllowFilter = False
        '
        'ec_acserie
        '
        Me.ec_acserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_acserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_acserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_acserie.Caption = "Acconto serie"
        Me.ec_acserie.Enabled = False
        Me.ec_acserie.FieldName = "ec_acserie"
        Me.ec_acserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_acserie.Name = "ec_acserie"
        ec_acserie.NTSRepositoryComboBox = Nothing
        ec_acserie.NTSRepositoryItemCheck = Nothing
        ec_acserie.NTSRepositoryItemMemo = Nothing
        ec_acserie.NTSRepositoryItemText = Nothing
        Me.ec_acserie.OptionsColumn.AllowEdit = False
        Me.ec_acserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_acserie.OptionsColumn.ReadOnly = True
        Me.ec_acserie.OptionsFilter.AllowFilter = False
        '
        'ec_acnum
        '
        Me.ec_acnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_acnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_acnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_acnum.Caption = "Acconto num"
        Me.ec_acnum.Enabled = False
        Me.ec_acnum.FieldName = "ec_acnum"
        Me.ec_acnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_acnum.Name = "ec_acnum"
        ec_acnum.NTSRepositoryComboBox = Nothing
        ec_acnum.NTSRepositoryItemCheck = Nothing
        ec_acnum.NTSRepositoryItemMemo = Nothing
        ec_acnum.NTSRepositoryItemText = Nothing
        Me.ec_acnum.OptionsColumn.AllowEdit = False
        Me.ec_acnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_acnum.OptionsColumn.ReadOnly = True
        Me.ec_acnum.OptionsFilter.AllowFilter = False
        '
        'ec_cctipo
        '
        Me.ec_cctipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_cctipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cctipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cctipo.Caption = "Car.prod. tipo"
        Me.ec_cctipo.Enabled = True
        Me.ec_cctipo.FieldName = "ec_cctipo"
        Me.ec_cctipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cctipo.Name = "ec_cctipo"
        ec_cctipo.NTSRepositoryComboBox = Nothing
        ec_cctipo.NTSRepositoryItemCheck = Nothing
        ec_cctipo.NTSRepositoryItemMemo = Nothing
        ec_cctipo.NTSRepositoryItemText = Nothing
        Me.ec_cctipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cctipo.OptionsFilter.AllowFilter = False
        '
        'ec_ccanno
        '
        Me.ec_ccanno.AppearanceCell.Options.UseBackColor = True
        Me.ec_ccanno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ccanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ccanno.Caption = "Car.prod. anno"
        Me.ec_ccanno.Enabled = True
        Me.ec_ccanno.FieldName = "ec_ccanno"
        Me.ec_ccanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ccanno.Name = "ec_ccanno"
        ec_ccanno.NTSRepositoryComboBox = Nothing
        ec_ccanno.NTSRepositoryItemCheck = Nothing
        ec_ccanno.NTSRepositoryItemMemo = Nothing
        ec_ccanno.NTSRepositoryItemText = Nothing
        Me.ec_ccanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ccanno.OptionsFilter.AllowFilter = False
        '
        'ec_ccserie
        '
        Me.ec_ccserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_ccserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ccserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ccserie.Caption = "Car.prod. serie"
        Me.ec_ccserie.Enabled = True
        Me.ec_ccserie.FieldName = "ec_ccserie"
        Me.ec_ccserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ccserie.Name = "ec_ccserie"
        ec_ccserie.NTSRepositoryComboBox = Nothing
        ec_ccserie.NTSRepositoryItemCheck = Nothing
        ec_ccserie.NTSRepositoryItemMemo = Nothing
        ec_ccserie.NTSRepositoryItemText = Nothing
        Me.ec_ccserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ccserie.OptionsFilter.AllowFilter = False
        '
        'ec_ccnum
        '
        Me.ec_ccnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_ccnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ccnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ccnum.Caption = "Car.prod. num"
        Me.ec_ccnum.Enabled = True
        Me.ec_ccnum.FieldName = "ec_ccnum"
        Me.ec_ccnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ccnum.Name = "ec_ccnum"
        ec_ccnum.NTSRepositoryComboBox = Nothing
        ec_ccnum.NTSRepositoryItemCheck = Nothing
        ec_ccnum.NTSRepositoryItemMemo = Nothing
        ec_ccnum.NTSRepositoryItemText = Nothing
        Me.ec_ccnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ccnum.OptionsFilter.AllowFilter = False
        '
        'ec_ccriga
        '
        Me.ec_ccriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_ccriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ccriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ccriga.Caption = "Car.prod. riga"
        Me.ec_ccriga.Enabled = True
        Me.ec_ccriga.FieldName = "ec_ccriga"
        Me.ec_ccriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ccriga.Name = "ec_ccriga"
        ec_ccriga.NTSRepositoryComboBox = Nothing
        ec_ccriga.NTSRepositoryItemCheck = Nothing
        ec_ccriga.NTSRepositoryItemMemo = Nothing
        ec_ccriga.NTSRepositoryItemText = Nothing
        Me.ec_ccriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ccriga.OptionsFilter.AllowFilter = False
        '
        'xxo_valrigaic
        '
        Me.xxo_valrigaic.AppearanceCell.Options.UseBackColor = True
        Me.xxo_valrigaic.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_valrigaic.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_valrigaic.Caption = "Val. riga Iva comp."
        Me.xxo_valrigaic.Enabled = False
        Me.xxo_valrigaic.FieldName = "xxo_valrigaic"
        Me.xxo_valrigaic.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_valrigaic.Name = "xxo_valrigaic"
        xxo_valrigaic.NTSRepositoryComboBox = Nothing
        xxo_valrigaic.NTSRepositoryItemCheck = Nothing
        xxo_valrigaic.NTSRepositoryItemMemo = Nothing
        xxo_valrigaic.NTSRepositoryItemText = Nothing
        Me.xxo_valrigaic.OptionsColumn.AllowEdit = False
        Me.xxo_valrigaic.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_valrigaic.OptionsColumn.ReadOnly = True
        Me.xxo_valrigaic.OptionsFilter.AllowFilter = False
        '
        'ec_flcom
        '
        Me.ec_flcom.AppearanceCell.Options.UseBackColor = True
        Me.ec_flcom.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flcom.Caption = "Da controllare"
        Me.ec_flcom.Enabled = True
        Me.ec_flcom.FieldName = "ec_flcom"
        Me.ec_flcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flcom.Name = "ec_flcom"
        ec_flcom.NTSRepositoryComboBox = Nothing
        ec_flcom.NTSRepositoryItemCheck = Nothing
        ec_flcom.NTSRepositoryItemMemo = Nothing
        ec_flcom.NTSRepositoryItemText = Nothing
        Me.ec_flcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flcom.OptionsFilter.AllowFilter = False
        '
        'ec_flelab
        '
        Me.ec_flelab.AppearanceCell.Options.UseBackColor = True
        Me.ec_flelab.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flelab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flelab.Caption = "Controllato"
        Me.ec_flelab.Enabled = True
        Me.ec_flelab.FieldName = "ec_flelab"
        Me.ec_flelab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flelab.Name = "ec_flelab"
        ec_flelab.NTSRepositoryComboBox = Nothing
        ec_flelab.NTSRepositoryItemCheck = Nothing
        ec_flelab.NTSRepositoryItemMemo = Nothing
        ec_flelab.NTSRepositoryItemText = Nothing
        Me.ec_flelab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flelab.OptionsFilter.AllowFilter = False
        '
        'ec_valorev
        '
        Me.ec_valorev.AppearanceCell.Options.UseBackColor = True
        Me.ec_valorev.AppearanceCell.Options.UseTextOptions = True
        Me.ec_valorev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_valorev.Caption = "Valore in val."
        Me.ec_valorev.Enabled = False
        Me.ec_valorev.FieldName = "ec_valorev"
        Me.ec_valorev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_valorev.Name = "ec_valorev"
        ec_valorev.NTSRepositoryComboBox = Nothing
        ec_valorev.NTSRepositoryItemCheck = Nothing
        ec_valorev.NTSRepositoryItemMemo = Nothing
        ec_valorev.NTSRepositoryItemText = Nothing
        Me.ec_valorev.OptionsColumn.AllowEdit = False
        Me.ec_valorev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_valorev.OptionsColumn.ReadOnly = True
        Me.ec_valorev.OptionsFilter.AllowFilter = False
        '
        'ec_coddivi
        '
        Me.ec_coddivi.AppearanceCell.Options.UseBackColor = True
        Me.ec_coddivi.AppearanceCell.Options.UseTextOptions = True
        Me.ec_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_coddivi.Caption = "Divisione CA"
        Me.ec_coddivi.Enabled = True
        Me.ec_coddivi.FieldName = "ec_coddivi"
        Me.ec_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_coddivi.Name = "ec_coddivi"
        ec_coddivi.NTSRepositoryComboBox = Nothing
        ec_coddivi.NTSRepositoryItemCheck = Nothing
        ec_coddivi.NTSRepositoryItemMemo = Nothing
        ec_coddivi.NTSRepositoryItemText = Nothing
        Me.ec_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_coddivi.OptionsFilter.AllowFilter = False
        '
        'xxo_coddivi
        '
        Me.xxo_coddivi.AppearanceCell.Options.UseBackColor = True
        Me.xxo_coddivi.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_coddivi.Caption = "Descr. divis. CA"
        Me.xxo_coddivi.Enabled = False
        Me.xxo_coddivi.FieldName = "xxo_coddivi"
        Me.xxo_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_coddivi.Name = "xxo_coddivi"
        xxo_coddivi.NTSRepositoryComboBox = Nothing
        xxo_coddivi.NTSRepositoryItemCheck = Nothing
        xxo_coddivi.NTSRepositoryItemMemo = Nothing
        xxo_coddivi.NTSRepositoryItemText = Nothing
        Me.xxo_coddivi.OptionsColumn.AllowEdit = False
        Me.xxo_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_coddivi.OptionsColumn.ReadOnly = True
        Me.xxo_coddivi.OptionsFilter.AllowFilter = False
        '
        'ec_cvtipo
        '
        Me.ec_cvtipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvtipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvtipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cvtipo.Caption = "C/vis. tipo"
        Me.ec_cvtipo.Enabled = False
        Me.ec_cvtipo.FieldName = "ec_cvtipo"
        Me.ec_cvtipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvtipo.Name = "ec_cvtipo"
        ec_cvtipo.NTSRepositoryComboBox = Nothing
        ec_cvtipo.NTSRepositoryItemCheck = Nothing
        ec_cvtipo.NTSRepositoryItemMemo = Nothing
        ec_cvtipo.NTSRepositoryItemText = Nothing
        Me.ec_cvtipo.OptionsColumn.AllowEdit = False
        Me.ec_cvtipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvtipo.OptionsColumn.ReadOnly = True
        Me.ec_cvtipo.OptionsFilter.AllowFilter = False
        '
        'ec_cvanno
        '
        Me.ec_cvanno.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvanno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cvanno.Caption = "C/vis. anno"
        Me.ec_cvanno.Enabled = False
        Me.ec_cvanno.FieldName = "ec_cvanno"
        Me.ec_cvanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvanno.Name = "ec_cvanno"
        ec_cvanno.NTSRepositoryComboBox = Nothing
        ec_cvanno.NTSRepositoryItemCheck = Nothing
        ec_cvanno.NTSRepositoryItemMemo = Nothing
        ec_cvanno.NTSRepositoryItemText = Nothing
        Me.ec_cvanno.OptionsColumn.AllowEdit = False
        Me.ec_cvanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvanno.OptionsColumn.ReadOnly = True
        Me.ec_cvanno.OptionsFilter.AllowFilter = False
        '
        'ec_cvserie
        '
        Me.ec_cvserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cvserie.Caption = "C/Vis. serie"
        Me.ec_cvserie.Enabled = False
        Me.ec_cvserie.FieldName = "ec_cvserie"
        Me.ec_cvserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvserie.Name = "ec_cvserie"
        ec_cvserie.NTSRepositoryComboBox = Nothing
        ec_cvserie.NTSRepositoryItemCheck = Nothing
        ec_cvserie.NTSRepositoryItemMemo = Nothing
        ec_cvserie.NTSRepositoryItemText = Nothing
        Me.ec_cvserie.OptionsColumn.AllowEdit = False
        Me.ec_cvserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvserie.OptionsColumn.ReadOnly = True
        Me.ec_cvserie.OptionsFilter.AllowFilter = False
        '
        'ec_cvnum
        '
        Me.ec_cvnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cvnum.Caption = "C/Vis. num."
        Me.ec_cvnum.Enabled = False
        Me.ec_cvnum.FieldName = "ec_cvnum"
        Me.ec_cvnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvnum.Name = "ec_cvnum"
        ec_cvnum.NTSRepositoryComboBox = Nothing
        ec_cvnum.NTSRepositoryItemCheck = Nothing
        ec_cvnum.NTSRepositoryItemMemo = Nothing
        ec_cvnum.NTSRepositoryItemText = Nothing
        Me.ec_cvnum.OptionsColumn.AllowEdit = False
        Me.ec_cvnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvnum.OptionsColumn.ReadOnly = True
        Me.ec_cvnum.OptionsFilter.AllowFilter = False
        '
        'ec_cvriga
        '
        Me.ec_cvriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_cvriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cvriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cvriga.Caption = "C/Vis. riga"
        Me.ec_cvriga.Enabled = False
        Me.ec_cvriga.FieldName = "ec_cvriga"
        Me.ec_cvriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cvriga.Name = "ec_cvriga"
        ec_cvriga.NTSRepositoryComboBox = Nothing
        ec_cvriga.NTSRepositoryItemCheck = Nothing
        ec_cvriga.NTSRepositoryItemMemo = Nothing
        ec_cvriga.NTSRepositoryItemText = Nothing
        Me.ec_cvriga.OptionsColumn.AllowEdit = False
        Me.ec_cvriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_cvriga.OptionsColumn.ReadOnly = True
        Me.ec_cvriga.OptionsFilter.AllowFilter = False
        '
        'xxo_codalt
        '
        Me.xxo_codalt.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codalt.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codalt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_codalt.Caption = "Cod. art. alternativo"
        Me.xxo_codalt.Enabled = False
        Me.xxo_codalt.FieldName = "xxo_codalt"
        Me.xxo_codalt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codalt.Name = "xxo_codalt"
        xxo_codalt.NTSRepositoryComboBox = Nothing
        xxo_codalt.NTSRepositoryItemCheck = Nothing
        xxo_codalt.NTSRepositoryItemMemo = Nothing
        xxo_codalt.NTSRepositoryItemText = Nothing
        Me.xxo_codalt.OptionsColumn.AllowEdit = False
        Me.xxo_codalt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codalt.OptionsColumn.ReadOnly = True
        Me.xxo_codalt.OptionsFilter.AllowFilter = False
        '
        'ec_flprzmod
        '
        Me.ec_flprzmod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprzmod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprzmod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprzmod.Caption = "Prezzo modificato"
        Me.ec_flprzmod.Enabled = False
        Me.ec_flprzmod.FieldName = "ec_flprzmod"
        Me.ec_flprzmod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprzmod.Name = "ec_flprzmod"
        ec_flprzmod.NTSRepositoryComboBox = Nothing
        ec_flprzmod.NTSRepositoryItemCheck = Nothing
        ec_flprzmod.NTSRepositoryItemMemo = Nothing
        ec_flprzmod.NTSRepositoryItemText = Nothing
        Me.ec_flprzmod.OptionsColumn.AllowEdit = False
        Me.ec_flprzmod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprzmod.OptionsColumn.ReadOnly = True
        Me.ec_flprzmod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc1mod
        '
        Me.ec_flsc1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc1mod.Caption = "Sconto 1 modificato"
        Me.ec_flsc1mod.Enabled = False
        Me.ec_flsc1mod.FieldName = "ec_flsc1mod"
        Me.ec_flsc1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc1mod.Name = "ec_flsc1mod"
        ec_flsc1mod.NTSRepositoryComboBox = Nothing
        ec_flsc1mod.NTSRepositoryItemCheck = Nothing
        ec_flsc1mod.NTSRepositoryItemMemo = Nothing
        ec_flsc1mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc1mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc1mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc2mod
        '
        Me.ec_flsc2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc2mod.Caption = "Sconto 2 modificato"
        Me.ec_flsc2mod.Enabled = False
        Me.ec_flsc2mod.FieldName = "ec_flsc2mod"
        Me.ec_flsc2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc2mod.Name = "ec_flsc2mod"
        ec_flsc2mod.NTSRepositoryComboBox = Nothing
        ec_flsc2mod.NTSRepositoryItemCheck = Nothing
        ec_flsc2mod.NTSRepositoryItemMemo = Nothing
        ec_flsc2mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc2mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc2mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc2mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc3mod
        '
        Me.ec_flsc3mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc3mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc3mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc3mod.Caption = "Sconto 3 modificato"
        Me.ec_flsc3mod.Enabled = False
        Me.ec_flsc3mod.FieldName = "ec_flsc3mod"
        Me.ec_flsc3mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc3mod.Name = "ec_flsc3mod"
        ec_flsc3mod.NTSRepositoryComboBox = Nothing
        ec_flsc3mod.NTSRepositoryItemCheck = Nothing
        ec_flsc3mod.NTSRepositoryItemMemo = Nothing
        ec_flsc3mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc3mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc3mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc3mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc3mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc4mod
        '
        Me.ec_flsc4mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc4mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc4mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc4mod.Caption = "Sconto 4 modificato"
        Me.ec_flsc4mod.Enabled = False
        Me.ec_flsc4mod.FieldName = "ec_flsc4mod"
        Me.ec_flsc4mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc4mod.Name = "ec_flsc4mod"
        ec_flsc4mod.NTSRepositoryComboBox = Nothing
        ec_flsc4mod.NTSRepositoryItemCheck = Nothing
        ec_flsc4mod.NTSRepositoryItemMemo = Nothing
        ec_flsc4mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc4mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc4mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc4mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc4mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc5mod
        '
        Me.ec_flsc5mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc5mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc5mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc5mod.Caption = "Sconto 5 modificato"
        Me.ec_flsc5mod.Enabled = False
        Me.ec_flsc5mod.FieldName = "ec_flsc5mod"
        Me.ec_flsc5mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc5mod.Name = "ec_flsc5mod"
        ec_flsc5mod.NTSRepositoryComboBox = Nothing
        ec_flsc5mod.NTSRepositoryItemCheck = Nothing
        ec_flsc5mod.NTSRepositoryItemMemo = Nothing
        ec_flsc5mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc5mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc5mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc5mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc5mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc6mod
        '
        Me.ec_flsc6mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc6mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc6mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc6mod.Caption = "Sconto 6 modificato"
        Me.ec_flsc6mod.Enabled = False
        Me.ec_flsc6mod.FieldName = "ec_flsc6mod"
        Me.ec_flsc6mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc6mod.Name = "ec_flsc6mod"
        ec_flsc6mod.NTSRepositoryComboBox = Nothing
        ec_flsc6mod.NTSRepositoryItemCheck = Nothing
        ec_flsc6mod.NTSRepositoryItemMemo = Nothing
        ec_flsc6mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc6mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc6mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc6mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc6mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov1mod
        '
        Me.ec_flprov1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprov1mod.Caption = "Provvigione agente 1 modificata"
        Me.ec_flprov1mod.Enabled = False
        Me.ec_flprov1mod.FieldName = "ec_flprov1mod"
        Me.ec_flprov1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov1mod.Name = "ec_flprov1mod"
        ec_flprov1mod.NTSRepositoryComboBox = Nothing
        ec_flprov1mod.NTSRepositoryItemCheck = Nothing
        ec_flprov1mod.NTSRepositoryItemMemo = Nothing
        ec_flprov1mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov1mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov1mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov2mod
        '
        Me.ec_flprov2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprov2mod.Caption = "Provvigione agente 2 modificata"
        Me.ec_flprov2mod.Enabled = False
        Me.ec_flprov2mod.FieldName = "ec_flprov2mod"
        Me.ec_flprov2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov2mod.Name = "ec_flprov2mod"
        ec_flprov2mod.NTSRepositoryComboBox = Nothing
        ec_flprov2mod.NTSRepositoryItemCheck = Nothing
        ec_flprov2mod.NTSRepositoryItemMemo = Nothing
        ec_flprov2mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov2mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov2mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov2mod.OptionsFilter.AllowFilter = False
        '
        'xxo_valoreiva
        '
        Me.xxo_valoreiva.AppearanceCell.Options.UseBackColor = True
        Me.xxo_valoreiva.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_valoreiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_valoreiva.Caption = "Valore Ivato"
        Me.xxo_valoreiva.Enabled = False
        Me.xxo_valoreiva.FieldName = "xxo_valoreiva"
        Me.xxo_valoreiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_valoreiva.Name = "xxo_valoreiva"
        xxo_valoreiva.NTSRepositoryComboBox = Nothing
        xxo_valoreiva.NTSRepositoryItemCheck = Nothing
        xxo_valoreiva.NTSRepositoryItemMemo = Nothing
        xxo_valoreiva.NTSRepositoryItemText = Nothing
        Me.xxo_valoreiva.OptionsColumn.AllowEdit = False
        Me.xxo_valoreiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    End Sub
End Class
