Partial Class FRMECDEST
#Region " Campi dichiarati per i controls "
    Public WithEvents grDest As NTSGrid
    Public WithEvents grvDest As NTSGridView
    Public WithEvents dd_contox As NTSGridColumn
    Public WithEvents dd_nomdest As NTSGridColumn
    Public WithEvents dd_nomdest2 As NTSGridColumn
    Public WithEvents pnMain As NTSPanel
    Public WithEvents pnGrid As NTSPanel
    Public WithEvents dd_inddest As NTSGridColumn
    Public WithEvents dd_capdest As NTSGridColumn
    Public WithEvents dd_locdest As NTSGridColumn
    Public WithEvents dd_prodest As NTSGridColumn
    Public WithEvents dd_stato As NTSGridColumn
    Public WithEvents dd_telef As NTSGridColumn
    Public WithEvents dd_faxtlx As NTSGridColumn
    Public WithEvents dd_email As NTSGridColumn
    Public WithEvents dd_codzona As NTSGridColumn
    Public WithEvents dd_note As NTSGridColumn
    Public WithEvents dd_vett As NTSGridColumn
    Public WithEvents dd_impbus As NTSGridColumn
    Public WithEvents dd_dtimp As NTSGridColumn
    Public WithEvents dd_conto As NTSGridColumn
    Public WithEvents codditt As NTSGridColumn
    Public WithEvents dd_coddestx As NTSGridColumn
    Public WithEvents dd_coddest As NTSGridColumn
    Public WithEvents dd_dtins As NTSGridColumn
#End Region

#Region " Controls "
    Public WithEvents pnFiltri As NTSPanel
    Public WithEvents fmDataInserimento As NTSGroupBox
    Public WithEvents edDaData As NTSTextBoxData
    Public WithEvents lbDaData As NTSLabel
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents lbAData As NTSLabel
    Public WithEvents fmTipoRecord As NTSGroupBox
    Public WithEvents opErrato As NTSRadioButton
    Public WithEvents opScartato As NTSRadioButton
    Public WithEvents opImportato As NTSRadioButton
    Public WithEvents opDaImportare As NTSRadioButton
    Public WithEvents cmdCerca As NTSButton
#End Region

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overridable Sub InitializeComponent()
        Me.grDest = New NTSGrid
        Me.grvDest = New NTSGridView
        Me.codditt = New NTSGridColumn
        Me.dd_contox = New NTSGridColumn
        Me.dd_coddestx = New NTSGridColumn
        Me.dd_dtins = New NTSGridColumn
        Me.dd_nomdest = New NTSGridColumn
        Me.dd_nomdest2 = New NTSGridColumn
        Me.dd_inddest = New NTSGridColumn
        Me.dd_capdest = New NTSGridColumn
        Me.dd_locdest = New NTSGridColumn
        Me.dd_prodest = New NTSGridColumn
        Me.dd_stato = New NTSGridColumn
        Me.dd_telef = New NTSGridColumn
        Me.dd_faxtlx = New NTSGridColumn
        Me.dd_email = New NTSGridColumn
        Me.dd_note = New NTSGridColumn
        Me.dd_codzona = New NTSGridColumn
        Me.dd_vett = New NTSGridColumn
        Me.dd_impbus = New NTSGridColumn
        Me.dd_dtimp = New NTSGridColumn
        Me.dd_conto = New NTSGridColumn
        Me.dd_coddest = New NTSGridColumn
        Me.pnMain = New NTSPanel
        Me.pnGrid = New NTSPanel
        Me.pnFiltri = New NTSPanel
        Me.fmDataInserimento = New NTSGroupBox
        Me.edDaData = New NTSTextBoxData
        Me.lbDaData = New NTSLabel
        Me.edAData = New NTSTextBoxData
        Me.lbAData = New NTSLabel
        Me.fmTipoRecord = New NTSGroupBox
        Me.opErrato = New NTSRadioButton
        Me.opScartato = New NTSRadioButton
        Me.opImportato = New NTSRadioButton
        Me.opDaImportare = New NTSRadioButton
        Me.cmdCerca = New NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.fmDataInserimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataInserimento.SuspendLayout()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoRecord.SuspendLayout()
        CType(Me.opErrato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opScartato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImportato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDaImportare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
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
        'grDest
        '
        Me.grDest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDest.EmbeddedNavigator.Name = ""
        Me.grDest.Location = New System.Drawing.Point(0, 0)
        Me.grDest.MainView = Me.grvDest
        Me.grDest.Name = "grDest"
        Me.grDest.Size = New System.Drawing.Size(971, 357)
        Me.grDest.TabIndex = 5
        Me.grDest.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDest})
        '
        'grvDest
        '
        Me.grvDest.ActiveFilterEnabled = False
        Me.grvDest.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.dd_contox, Me.dd_coddestx, Me.dd_dtins, Me.dd_nomdest, Me.dd_nomdest2, Me.dd_inddest, Me.dd_capdest, Me.dd_locdest, Me.dd_prodest, Me.dd_stato, Me.dd_telef, Me.dd_faxtlx, Me.dd_email, Me.dd_note, Me.dd_codzona, Me.dd_vett, Me.dd_impbus, Me.dd_dtimp, Me.dd_conto, Me.dd_coddest})
        Me.grvDest.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvDest.Enabled = True
        Me.grvDest.GridControl = Me.grDest
        Me.grvDest.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDest.MinRowHeight = 14
        Me.grvDest.Name = "grvDest"
        Me.grvDest.NTSAllowDelete = True
        Me.grvDest.NTSAllowInsert = True
        Me.grvDest.NTSAllowUpdate = True
        Me.grvDest.NTSMenuContext = Nothing
        Me.grvDest.OptionsCustomization.AllowRowSizing = True
        Me.grvDest.OptionsFilter.AllowFilterEditor = False
        Me.grvDest.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDest.OptionsNavigation.UseTabKey = False
        Me.grvDest.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDest.OptionsView.ColumnAutoWidth = False
        Me.grvDest.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDest.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDest.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDest.OptionsView.ShowGroupPanel = False
        Me.grvDest.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "Ditta"
        Me.codditt.Enabled = False
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowEdit = False
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsColumn.ReadOnly = True
        Me.codditt.OptionsFilter.AllowFilter = False
        Me.codditt.Visible = True
        Me.codditt.VisibleIndex = 0
        '
        'dd_contox
        '
        Me.dd_contox.AppearanceCell.Options.UseBackColor = True
        Me.dd_contox.AppearanceCell.Options.UseTextOptions = True
        Me.dd_contox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_contox.Caption = "Cod. Cliente App.est."
        Me.dd_contox.Enabled = False
        Me.dd_contox.FieldName = "dd_contox"
        Me.dd_contox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_contox.Name = "dd_contox"
        Me.dd_contox.NTSRepositoryComboBox = Nothing
        Me.dd_contox.NTSRepositoryItemCheck = Nothing
        Me.dd_contox.NTSRepositoryItemMemo = Nothing
        Me.dd_contox.NTSRepositoryItemText = Nothing
        Me.dd_contox.OptionsColumn.AllowEdit = False
        Me.dd_contox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_contox.OptionsColumn.ReadOnly = True
        Me.dd_contox.OptionsFilter.AllowFilter = False
        Me.dd_contox.Visible = True
        Me.dd_contox.VisibleIndex = 1
        Me.dd_contox.Width = 89
        '
        'dd_coddestx
        '
        Me.dd_coddestx.AppearanceCell.Options.UseBackColor = True
        Me.dd_coddestx.AppearanceCell.Options.UseTextOptions = True
        Me.dd_coddestx.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_coddestx.Caption = "Cod. Dest. App.est."
        Me.dd_coddestx.Enabled = False
        Me.dd_coddestx.FieldName = "dd_coddestx"
        Me.dd_coddestx.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_coddestx.Name = "dd_coddestx"
        Me.dd_coddestx.NTSRepositoryComboBox = Nothing
        Me.dd_coddestx.NTSRepositoryItemCheck = Nothing
        Me.dd_coddestx.NTSRepositoryItemMemo = Nothing
        Me.dd_coddestx.NTSRepositoryItemText = Nothing
        Me.dd_coddestx.OptionsColumn.AllowEdit = False
        Me.dd_coddestx.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_coddestx.OptionsColumn.ReadOnly = True
        Me.dd_coddestx.OptionsFilter.AllowFilter = False
        Me.dd_coddestx.Visible = True
        Me.dd_coddestx.VisibleIndex = 2
        Me.dd_coddestx.Width = 71
        '
        'dd_dtins
        '
        Me.dd_dtins.AppearanceCell.Options.UseBackColor = True
        Me.dd_dtins.AppearanceCell.Options.UseTextOptions = True
        Me.dd_dtins.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_dtins.Caption = "Data inserimento"
        Me.dd_dtins.Enabled = False
        Me.dd_dtins.FieldName = "dd_dtins"
        Me.dd_dtins.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_dtins.Name = "dd_dtins"
        Me.dd_dtins.NTSRepositoryComboBox = Nothing
        Me.dd_dtins.NTSRepositoryItemCheck = Nothing
        Me.dd_dtins.NTSRepositoryItemMemo = Nothing
        Me.dd_dtins.NTSRepositoryItemText = Nothing
        Me.dd_dtins.OptionsColumn.AllowEdit = False
        Me.dd_dtins.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_dtins.OptionsColumn.ReadOnly = True
        Me.dd_dtins.OptionsFilter.AllowFilter = False
        Me.dd_dtins.Visible = True
        Me.dd_dtins.VisibleIndex = 3
        '
        'dd_nomdest
        '
        Me.dd_nomdest.AppearanceCell.Options.UseBackColor = True
        Me.dd_nomdest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_nomdest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_nomdest.Caption = "Descr.1"
        Me.dd_nomdest.Enabled = False
        Me.dd_nomdest.FieldName = "dd_nomdest"
        Me.dd_nomdest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_nomdest.Name = "dd_nomdest"
        Me.dd_nomdest.NTSRepositoryComboBox = Nothing
        Me.dd_nomdest.NTSRepositoryItemCheck = Nothing
        Me.dd_nomdest.NTSRepositoryItemMemo = Nothing
        Me.dd_nomdest.NTSRepositoryItemText = Nothing
        Me.dd_nomdest.OptionsColumn.AllowEdit = False
        Me.dd_nomdest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_nomdest.OptionsColumn.ReadOnly = True
        Me.dd_nomdest.OptionsFilter.AllowFilter = False
        Me.dd_nomdest.Visible = True
        Me.dd_nomdest.VisibleIndex = 4
        Me.dd_nomdest.Width = 130
        '
        'dd_nomdest2
        '
        Me.dd_nomdest2.AppearanceCell.Options.UseBackColor = True
        Me.dd_nomdest2.AppearanceCell.Options.UseTextOptions = True
        Me.dd_nomdest2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_nomdest2.Caption = "Descr.2"
        Me.dd_nomdest2.Enabled = False
        Me.dd_nomdest2.FieldName = "dd_nomdest2"
        Me.dd_nomdest2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_nomdest2.Name = "dd_nomdest2"
        Me.dd_nomdest2.NTSRepositoryComboBox = Nothing
        Me.dd_nomdest2.NTSRepositoryItemCheck = Nothing
        Me.dd_nomdest2.NTSRepositoryItemMemo = Nothing
        Me.dd_nomdest2.NTSRepositoryItemText = Nothing
        Me.dd_nomdest2.OptionsColumn.AllowEdit = False
        Me.dd_nomdest2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_nomdest2.OptionsColumn.ReadOnly = True
        Me.dd_nomdest2.OptionsFilter.AllowFilter = False
        Me.dd_nomdest2.Visible = True
        Me.dd_nomdest2.VisibleIndex = 5
        Me.dd_nomdest2.Width = 105
        '
        'dd_inddest
        '
        Me.dd_inddest.AppearanceCell.Options.UseBackColor = True
        Me.dd_inddest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_inddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_inddest.Caption = "Indirizzo"
        Me.dd_inddest.Enabled = False
        Me.dd_inddest.FieldName = "dd_inddest"
        Me.dd_inddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_inddest.Name = "dd_inddest"
        Me.dd_inddest.NTSRepositoryComboBox = Nothing
        Me.dd_inddest.NTSRepositoryItemCheck = Nothing
        Me.dd_inddest.NTSRepositoryItemMemo = Nothing
        Me.dd_inddest.NTSRepositoryItemText = Nothing
        Me.dd_inddest.OptionsColumn.AllowEdit = False
        Me.dd_inddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_inddest.OptionsColumn.ReadOnly = True
        Me.dd_inddest.OptionsFilter.AllowFilter = False
        Me.dd_inddest.Visible = True
        Me.dd_inddest.VisibleIndex = 6
        '
        'dd_capdest
        '
        Me.dd_capdest.AppearanceCell.Options.UseBackColor = True
        Me.dd_capdest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_capdest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_capdest.Caption = "CAP"
        Me.dd_capdest.Enabled = False
        Me.dd_capdest.FieldName = "dd_capdest"
        Me.dd_capdest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_capdest.Name = "dd_capdest"
        Me.dd_capdest.NTSRepositoryComboBox = Nothing
        Me.dd_capdest.NTSRepositoryItemCheck = Nothing
        Me.dd_capdest.NTSRepositoryItemMemo = Nothing
        Me.dd_capdest.NTSRepositoryItemText = Nothing
        Me.dd_capdest.OptionsColumn.AllowEdit = False
        Me.dd_capdest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_capdest.OptionsColumn.ReadOnly = True
        Me.dd_capdest.OptionsFilter.AllowFilter = False
        Me.dd_capdest.Visible = True
        Me.dd_capdest.VisibleIndex = 7
        '
        'dd_locdest
        '
        Me.dd_locdest.AppearanceCell.Options.UseBackColor = True
        Me.dd_locdest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_locdest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_locdest.Caption = "Città"
        Me.dd_locdest.Enabled = False
        Me.dd_locdest.FieldName = "dd_locdest"
        Me.dd_locdest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_locdest.Name = "dd_locdest"
        Me.dd_locdest.NTSRepositoryComboBox = Nothing
        Me.dd_locdest.NTSRepositoryItemCheck = Nothing
        Me.dd_locdest.NTSRepositoryItemMemo = Nothing
        Me.dd_locdest.NTSRepositoryItemText = Nothing
        Me.dd_locdest.OptionsColumn.AllowEdit = False
        Me.dd_locdest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_locdest.OptionsColumn.ReadOnly = True
        Me.dd_locdest.OptionsFilter.AllowFilter = False
        Me.dd_locdest.Visible = True
        Me.dd_locdest.VisibleIndex = 8
        '
        'dd_prodest
        '
        Me.dd_prodest.AppearanceCell.Options.UseBackColor = True
        Me.dd_prodest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_prodest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_prodest.Caption = "Provincia"
        Me.dd_prodest.Enabled = False
        Me.dd_prodest.FieldName = "dd_prodest"
        Me.dd_prodest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_prodest.Name = "dd_prodest"
        Me.dd_prodest.NTSRepositoryComboBox = Nothing
        Me.dd_prodest.NTSRepositoryItemCheck = Nothing
        Me.dd_prodest.NTSRepositoryItemMemo = Nothing
        Me.dd_prodest.NTSRepositoryItemText = Nothing
        Me.dd_prodest.OptionsColumn.AllowEdit = False
        Me.dd_prodest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_prodest.OptionsColumn.ReadOnly = True
        Me.dd_prodest.OptionsFilter.AllowFilter = False
        Me.dd_prodest.Visible = True
        Me.dd_prodest.VisibleIndex = 9
        '
        'dd_stato
        '
        Me.dd_stato.AppearanceCell.Options.UseBackColor = True
        Me.dd_stato.AppearanceCell.Options.UseTextOptions = True
        Me.dd_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_stato.Caption = "Stato"
        Me.dd_stato.Enabled = False
        Me.dd_stato.FieldName = "dd_stato"
        Me.dd_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_stato.Name = "dd_stato"
        Me.dd_stato.NTSRepositoryComboBox = Nothing
        Me.dd_stato.NTSRepositoryItemCheck = Nothing
        Me.dd_stato.NTSRepositoryItemMemo = Nothing
        Me.dd_stato.NTSRepositoryItemText = Nothing
        Me.dd_stato.OptionsColumn.AllowEdit = False
        Me.dd_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_stato.OptionsColumn.ReadOnly = True
        Me.dd_stato.OptionsFilter.AllowFilter = False
        Me.dd_stato.Visible = True
        Me.dd_stato.VisibleIndex = 10
        '
        'dd_telef
        '
        Me.dd_telef.AppearanceCell.Options.UseBackColor = True
        Me.dd_telef.AppearanceCell.Options.UseTextOptions = True
        Me.dd_telef.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_telef.Caption = "Telefono"
        Me.dd_telef.Enabled = False
        Me.dd_telef.FieldName = "dd_telef"
        Me.dd_telef.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_telef.Name = "dd_telef"
        Me.dd_telef.NTSRepositoryComboBox = Nothing
        Me.dd_telef.NTSRepositoryItemCheck = Nothing
        Me.dd_telef.NTSRepositoryItemMemo = Nothing
        Me.dd_telef.NTSRepositoryItemText = Nothing
        Me.dd_telef.OptionsColumn.AllowEdit = False
        Me.dd_telef.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_telef.OptionsColumn.ReadOnly = True
        Me.dd_telef.OptionsFilter.AllowFilter = False
        Me.dd_telef.Visible = True
        Me.dd_telef.VisibleIndex = 11
        '
        'dd_faxtlx
        '
        Me.dd_faxtlx.AppearanceCell.Options.UseBackColor = True
        Me.dd_faxtlx.AppearanceCell.Options.UseTextOptions = True
        Me.dd_faxtlx.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_faxtlx.Caption = "Fax"
        Me.dd_faxtlx.Enabled = False
        Me.dd_faxtlx.FieldName = "dd_faxtlx"
        Me.dd_faxtlx.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_faxtlx.Name = "dd_faxtlx"
        Me.dd_faxtlx.NTSRepositoryComboBox = Nothing
        Me.dd_faxtlx.NTSRepositoryItemCheck = Nothing
        Me.dd_faxtlx.NTSRepositoryItemMemo = Nothing
        Me.dd_faxtlx.NTSRepositoryItemText = Nothing
        Me.dd_faxtlx.OptionsColumn.AllowEdit = False
        Me.dd_faxtlx.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_faxtlx.OptionsColumn.ReadOnly = True
        Me.dd_faxtlx.OptionsFilter.AllowFilter = False
        Me.dd_faxtlx.Visible = True
        Me.dd_faxtlx.VisibleIndex = 12
        '
        'dd_email
        '
        Me.dd_email.AppearanceCell.Options.UseBackColor = True
        Me.dd_email.AppearanceCell.Options.UseTextOptions = True
        Me.dd_email.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_email.Caption = "Email"
        Me.dd_email.Enabled = False
        Me.dd_email.FieldName = "dd_email"
        Me.dd_email.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_email.Name = "dd_email"
        Me.dd_email.NTSRepositoryComboBox = Nothing
        Me.dd_email.NTSRepositoryItemCheck = Nothing
        Me.dd_email.NTSRepositoryItemMemo = Nothing
        Me.dd_email.NTSRepositoryItemText = Nothing
        Me.dd_email.OptionsColumn.AllowEdit = False
        Me.dd_email.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_email.OptionsColumn.ReadOnly = True
        Me.dd_email.OptionsFilter.AllowFilter = False
        Me.dd_email.Visible = True
        Me.dd_email.VisibleIndex = 13
        '
        'dd_note
        '
        Me.dd_note.AppearanceCell.Options.UseBackColor = True
        Me.dd_note.AppearanceCell.Options.UseTextOptions = True
        Me.dd_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_note.Caption = "Note lunghe"
        Me.dd_note.Enabled = False
        Me.dd_note.FieldName = "dd_note"
        Me.dd_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_note.Name = "dd_note"
        Me.dd_note.NTSRepositoryComboBox = Nothing
        Me.dd_note.NTSRepositoryItemCheck = Nothing
        Me.dd_note.NTSRepositoryItemMemo = Nothing
        Me.dd_note.NTSRepositoryItemText = Nothing
        Me.dd_note.OptionsColumn.AllowEdit = False
        Me.dd_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_note.OptionsColumn.ReadOnly = True
        Me.dd_note.OptionsFilter.AllowFilter = False
        Me.dd_note.Visible = True
        Me.dd_note.VisibleIndex = 15
        '
        'dd_codzona
        '
        Me.dd_codzona.AppearanceCell.Options.UseBackColor = True
        Me.dd_codzona.AppearanceCell.Options.UseTextOptions = True
        Me.dd_codzona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_codzona.Caption = "Zona"
        Me.dd_codzona.Enabled = False
        Me.dd_codzona.FieldName = "dd_codzona"
        Me.dd_codzona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_codzona.Name = "dd_codzona"
        Me.dd_codzona.NTSRepositoryComboBox = Nothing
        Me.dd_codzona.NTSRepositoryItemCheck = Nothing
        Me.dd_codzona.NTSRepositoryItemMemo = Nothing
        Me.dd_codzona.NTSRepositoryItemText = Nothing
        Me.dd_codzona.OptionsColumn.AllowEdit = False
        Me.dd_codzona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_codzona.OptionsColumn.ReadOnly = True
        Me.dd_codzona.OptionsFilter.AllowFilter = False
        Me.dd_codzona.Visible = True
        Me.dd_codzona.VisibleIndex = 14
        '
        'dd_vett
        '
        Me.dd_vett.AppearanceCell.Options.UseBackColor = True
        Me.dd_vett.AppearanceCell.Options.UseTextOptions = True
        Me.dd_vett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_vett.Caption = "Vettore"
        Me.dd_vett.Enabled = False
        Me.dd_vett.FieldName = "dd_vett"
        Me.dd_vett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_vett.Name = "dd_vett"
        Me.dd_vett.NTSRepositoryComboBox = Nothing
        Me.dd_vett.NTSRepositoryItemCheck = Nothing
        Me.dd_vett.NTSRepositoryItemMemo = Nothing
        Me.dd_vett.NTSRepositoryItemText = Nothing
        Me.dd_vett.OptionsColumn.AllowEdit = False
        Me.dd_vett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_vett.OptionsColumn.ReadOnly = True
        Me.dd_vett.OptionsFilter.AllowFilter = False
        Me.dd_vett.Visible = True
        Me.dd_vett.VisibleIndex = 16
        '
        'dd_impbus
        '
        Me.dd_impbus.AppearanceCell.Options.UseBackColor = True
        Me.dd_impbus.AppearanceCell.Options.UseTextOptions = True
        Me.dd_impbus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_impbus.Caption = "Importato S/N"
        Me.dd_impbus.Enabled = False
        Me.dd_impbus.FieldName = "dd_impbus"
        Me.dd_impbus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_impbus.Name = "dd_impbus"
        Me.dd_impbus.NTSRepositoryComboBox = Nothing
        Me.dd_impbus.NTSRepositoryItemCheck = Nothing
        Me.dd_impbus.NTSRepositoryItemMemo = Nothing
        Me.dd_impbus.NTSRepositoryItemText = Nothing
        Me.dd_impbus.OptionsColumn.AllowEdit = False
        Me.dd_impbus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_impbus.OptionsColumn.ReadOnly = True
        Me.dd_impbus.OptionsFilter.AllowFilter = False
        Me.dd_impbus.Visible = True
        Me.dd_impbus.VisibleIndex = 17
        '
        'dd_dtimp
        '
        Me.dd_dtimp.AppearanceCell.Options.UseBackColor = True
        Me.dd_dtimp.AppearanceCell.Options.UseTextOptions = True
        Me.dd_dtimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_dtimp.Caption = "Data import"
        Me.dd_dtimp.Enabled = False
        Me.dd_dtimp.FieldName = "dd_dtimp"
        Me.dd_dtimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_dtimp.Name = "dd_dtimp"
        Me.dd_dtimp.NTSRepositoryComboBox = Nothing
        Me.dd_dtimp.NTSRepositoryItemCheck = Nothing
        Me.dd_dtimp.NTSRepositoryItemMemo = Nothing
        Me.dd_dtimp.NTSRepositoryItemText = Nothing
        Me.dd_dtimp.OptionsColumn.AllowEdit = False
        Me.dd_dtimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_dtimp.OptionsColumn.ReadOnly = True
        Me.dd_dtimp.OptionsFilter.AllowFilter = False
        Me.dd_dtimp.Visible = True
        Me.dd_dtimp.VisibleIndex = 18
        '
        'dd_conto
        '
        Me.dd_conto.AppearanceCell.Options.UseBackColor = True
        Me.dd_conto.AppearanceCell.Options.UseTextOptions = True
        Me.dd_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_conto.Caption = "Conto Bus"
        Me.dd_conto.Enabled = False
        Me.dd_conto.FieldName = "dd_conto"
        Me.dd_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_conto.Name = "dd_conto"
        Me.dd_conto.NTSRepositoryComboBox = Nothing
        Me.dd_conto.NTSRepositoryItemCheck = Nothing
        Me.dd_conto.NTSRepositoryItemMemo = Nothing
        Me.dd_conto.NTSRepositoryItemText = Nothing
        Me.dd_conto.OptionsColumn.AllowEdit = False
        Me.dd_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_conto.OptionsColumn.ReadOnly = True
        Me.dd_conto.OptionsFilter.AllowFilter = False
        Me.dd_conto.Visible = True
        Me.dd_conto.VisibleIndex = 19
        '
        'dd_coddest
        '
        Me.dd_coddest.AppearanceCell.Options.UseBackColor = True
        Me.dd_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_coddest.Caption = "Dest. Bus"
        Me.dd_coddest.Enabled = False
        Me.dd_coddest.FieldName = "dd_coddest"
        Me.dd_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_coddest.Name = "dd_coddest"
        Me.dd_coddest.NTSRepositoryComboBox = Nothing
        Me.dd_coddest.NTSRepositoryItemCheck = Nothing
        Me.dd_coddest.NTSRepositoryItemMemo = Nothing
        Me.dd_coddest.NTSRepositoryItemText = Nothing
        Me.dd_coddest.OptionsColumn.AllowEdit = False
        Me.dd_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_coddest.OptionsColumn.ReadOnly = True
        Me.dd_coddest.OptionsFilter.AllowFilter = False
        Me.dd_coddest.Visible = True
        Me.dd_coddest.VisibleIndex = 20
        '
        'pnMain
        '
        Me.pnMain.AllowDrop = True
        Me.pnMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMain.Appearance.Options.UseBackColor = True
        Me.pnMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMain.Controls.Add(Me.pnGrid)
        Me.pnMain.Controls.Add(Me.pnFiltri)
        Me.pnMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMain.Location = New System.Drawing.Point(0, 0)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.NTSActiveTrasparency = True
        Me.pnMain.Size = New System.Drawing.Size(971, 442)
        Me.pnMain.TabIndex = 6
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grDest)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 85)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(971, 357)
        Me.pnGrid.TabIndex = 1
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.fmDataInserimento)
        Me.pnFiltri.Controls.Add(Me.fmTipoRecord)
        Me.pnFiltri.Controls.Add(Me.cmdCerca)
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSActiveTrasparency = True
        Me.pnFiltri.Size = New System.Drawing.Size(971, 85)
        Me.pnFiltri.TabIndex = 9
        '
        'fmDataInserimento
        '
        Me.fmDataInserimento.AllowDrop = True
        Me.fmDataInserimento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataInserimento.Appearance.Options.UseBackColor = True
        Me.fmDataInserimento.Controls.Add(Me.edDaData)
        Me.fmDataInserimento.Controls.Add(Me.lbDaData)
        Me.fmDataInserimento.Controls.Add(Me.edAData)
        Me.fmDataInserimento.Controls.Add(Me.lbAData)
        Me.fmDataInserimento.Location = New System.Drawing.Point(228, 3)
        Me.fmDataInserimento.Name = "fmDataInserimento"
        Me.fmDataInserimento.Size = New System.Drawing.Size(160, 75)
        Me.fmDataInserimento.TabIndex = 13
        Me.fmDataInserimento.Text = "Data inserimento"
        '
        'edDaData
        '
        Me.edDaData.Location = New System.Drawing.Point(39, 23)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.NTSDbField = ""
        Me.edDaData.NTSForzaVisZoom = False
        Me.edDaData.NTSOldValue = ""
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(100, 20)
        Me.edDaData.TabIndex = 2
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(6, 26)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(20, 13)
        Me.lbDaData.TabIndex = 3
        Me.lbDaData.Text = "Da"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'edAData
        '
        Me.edAData.Location = New System.Drawing.Point(39, 47)
        Me.edAData.Name = "edAData"
        Me.edAData.NTSDbField = ""
        Me.edAData.NTSForzaVisZoom = False
        Me.edAData.NTSOldValue = ""
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(100, 20)
        Me.edAData.TabIndex = 4
        '
        'lbAData
        '
        Me.lbAData.AutoSize = True
        Me.lbAData.BackColor = System.Drawing.Color.Transparent
        Me.lbAData.Location = New System.Drawing.Point(6, 51)
        Me.lbAData.Name = "lbAData"
        Me.lbAData.NTSDbField = ""
        Me.lbAData.Size = New System.Drawing.Size(14, 13)
        Me.lbAData.TabIndex = 5
        Me.lbAData.Text = "A"
        Me.lbAData.Tooltip = ""
        Me.lbAData.UseMnemonic = False
        '
        'fmTipoRecord
        '
        Me.fmTipoRecord.AllowDrop = True
        Me.fmTipoRecord.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoRecord.Appearance.Options.UseBackColor = True
        Me.fmTipoRecord.Controls.Add(Me.opErrato)
        Me.fmTipoRecord.Controls.Add(Me.opScartato)
        Me.fmTipoRecord.Controls.Add(Me.opImportato)
        Me.fmTipoRecord.Controls.Add(Me.opDaImportare)
        Me.fmTipoRecord.Location = New System.Drawing.Point(3, 3)
        Me.fmTipoRecord.Name = "fmTipoRecord"
        Me.fmTipoRecord.Size = New System.Drawing.Size(219, 75)
        Me.fmTipoRecord.TabIndex = 11
        Me.fmTipoRecord.Text = "Tipo record"
        '
        'opErrato
        '
        Me.opErrato.Location = New System.Drawing.Point(111, 48)
        Me.opErrato.Name = "opErrato"
        Me.opErrato.NTSCheckValue = "S"
        Me.opErrato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opErrato.Properties.Appearance.Options.UseBackColor = True
        Me.opErrato.Properties.AutoHeight = False
        Me.opErrato.Properties.Caption = "Errato"
        Me.opErrato.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opErrato.Size = New System.Drawing.Size(90, 19)
        Me.opErrato.TabIndex = 8
        '
        'opScartato
        '
        Me.opScartato.Location = New System.Drawing.Point(111, 23)
        Me.opScartato.Name = "opScartato"
        Me.opScartato.NTSCheckValue = "S"
        Me.opScartato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opScartato.Properties.Appearance.Options.UseBackColor = True
        Me.opScartato.Properties.AutoHeight = False
        Me.opScartato.Properties.Caption = "Scartato"
        Me.opScartato.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opScartato.Size = New System.Drawing.Size(90, 19)
        Me.opScartato.TabIndex = 7
        '
        'opImportato
        '
        Me.opImportato.Location = New System.Drawing.Point(5, 48)
        Me.opImportato.Name = "opImportato"
        Me.opImportato.NTSCheckValue = "S"
        Me.opImportato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opImportato.Properties.Appearance.Options.UseBackColor = True
        Me.opImportato.Properties.AutoHeight = False
        Me.opImportato.Properties.Caption = "Importato"
        Me.opImportato.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opImportato.Size = New System.Drawing.Size(91, 19)
        Me.opImportato.TabIndex = 1
        '
        'opDaImportare
        '
        Me.opDaImportare.EditValue = True
        Me.opDaImportare.Location = New System.Drawing.Point(5, 23)
        Me.opDaImportare.Name = "opDaImportare"
        Me.opDaImportare.NTSCheckValue = "S"
        Me.opDaImportare.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDaImportare.Properties.Appearance.Options.UseBackColor = True
        Me.opDaImportare.Properties.AutoHeight = False
        Me.opDaImportare.Properties.Caption = "Da importare"
        Me.opDaImportare.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDaImportare.Size = New System.Drawing.Size(90, 19)
        Me.opDaImportare.TabIndex = 0
        '
        'cmdCerca
        '
        Me.cmdCerca.ImageText = ""
        Me.cmdCerca.Location = New System.Drawing.Point(403, 3)
        Me.cmdCerca.Name = "cmdCerca"
        Me.cmdCerca.NTSContextMenu = Nothing
        Me.cmdCerca.Size = New System.Drawing.Size(75, 23)
        Me.cmdCerca.TabIndex = 12
        Me.cmdCerca.Text = "Cerca"
        '
        'FRMECDEST
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(971, 442)
        Me.Controls.Add(Me.pnMain)
        Me.Name = "FRMECDEST"
        Me.NTSLastControlFocussed = Me.grDest
        Me.Text = "DESTINAZIONI CREATE DA APPLICAZIONE ESTERNA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMain.ResumeLayout(False)
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        CType(Me.fmDataInserimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDataInserimento.ResumeLayout(False)
        Me.fmDataInserimento.PerformLayout()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTipoRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoRecord.ResumeLayout(False)
        Me.fmTipoRecord.PerformLayout()
        CType(Me.opErrato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opScartato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImportato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDaImportare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
