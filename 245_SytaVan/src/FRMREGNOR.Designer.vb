Partial Class FRMREGNOR
    Inherits SytaVan.FRM__CHIL

#Region "Codice generato dalla Windows Form Designer"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents cmdElabora As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents grvAsso As SytaVan.NTSGridView
    Public WithEvents grAsso As SytaVan.NTSGrid
    Public WithEvents lbDesNegozio As SytaVan.NTSLabel
    Public WithEvents edNegozio As SytaVan.NTSTextBoxNum
    Public WithEvents lbNegozio As SytaVan.NTSLabel
    Public WithEvents cmdArticoli As SytaVan.NTSButton
    Public WithEvents cbTipo As SytaVan.NTSComboBox
    Public WithEvents lbTipoElab As SytaVan.NTSLabel
    Public WithEvents cmdCerca As SytaVan.NTSButton
    Public WithEvents cmdDeseleziona As SytaVan.NTSButton
    Public WithEvents cmdSeleziona As SytaVan.NTSButton
    Public WithEvents cbRiordina As SytaVan.NTSComboBox
    Public WithEvents lbRiordina As SytaVan.NTSLabel
    Public WithEvents xx_sel As SytaVan.NTSGridColumn
    Public WithEvents xx_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_fase As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_esist As SytaVan.NTSGridColumn
    Public WithEvents xx_prenot As SytaVan.NTSGridColumn
    Public WithEvents xx_ordin As SytaVan.NTSGridColumn
    Public WithEvents xx_impeg As SytaVan.NTSGridColumn
    Public WithEvents xx_daord As SytaVan.NTSGridColumn
    Public WithEvents xx_forn As SytaVan.NTSGridColumn
    Public WithEvents xx_desmaga As SytaVan.NTSGridColumn
    Public WithEvents xx_desforn As SytaVan.NTSGridColumn
    Public WithEvents xx_stab As SytaVan.NTSGridColumn
    Public WithEvents xx_desstab As SytaVan.NTSGridColumn
    Public WithEvents xx_taglia As SytaVan.NTSGridColumn
    Public WithEvents xx_desart As SytaVan.NTSGridColumn
    Public WithEvents lbRiordinaPer As SytaVan.NTSLabel
    Public WithEvents ck0Negativi As SytaVan.NTSCheckBox
    Public WithEvents ckLotto As SytaVan.NTSCheckBox
    Public WithEvents opDisponib As SytaVan.NTSRadioButton
    Public WithEvents opEsistenza As SytaVan.NTSRadioButton
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents lbAllaData As SytaVan.NTSLabel
    Public WithEvents lbDaData As SytaVan.NTSLabel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREGNOR))
        Me.pnAll = New SytaVan.NTSPanel
        Me.pnFill = New SytaVan.NTSPanel
        Me.grAsso = New SytaVan.NTSGrid
        Me.grvAsso = New SytaVan.NTSGridView
        Me.xx_sel = New SytaVan.NTSGridColumn
        Me.xx_codart = New SytaVan.NTSGridColumn
        Me.xx_desart = New SytaVan.NTSGridColumn
        Me.xx_taglia = New SytaVan.NTSGridColumn
        Me.xx_fase = New SytaVan.NTSGridColumn
        Me.xx_magaz = New SytaVan.NTSGridColumn
        Me.xx_desmaga = New SytaVan.NTSGridColumn
        Me.xx_stab = New SytaVan.NTSGridColumn
        Me.xx_desstab = New SytaVan.NTSGridColumn
        Me.xx_daord = New SytaVan.NTSGridColumn
        Me.xx_esist = New SytaVan.NTSGridColumn
        Me.xx_prenot = New SytaVan.NTSGridColumn
        Me.xx_ordin = New SytaVan.NTSGridColumn
        Me.xx_impeg = New SytaVan.NTSGridColumn
        Me.xx_forn = New SytaVan.NTSGridColumn
        Me.xx_desforn = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.cmdDeseleziona = New SytaVan.NTSButton
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.cmdElabora = New SytaVan.NTSButton
        Me.cmdEsci = New SytaVan.NTSButton
        Me.pnTop = New SytaVan.NTSPanel
        Me.cbRiordina = New SytaVan.NTSComboBox
        Me.lbRiordina = New SytaVan.NTSLabel
        Me.cbTipo = New SytaVan.NTSComboBox
        Me.lbTipoElab = New SytaVan.NTSLabel
        Me.cmdCerca = New SytaVan.NTSButton
        Me.cmdArticoli = New SytaVan.NTSButton
        Me.lbDesNegozio = New SytaVan.NTSLabel
        Me.edNegozio = New SytaVan.NTSTextBoxNum
        Me.lbNegozio = New SytaVan.NTSLabel
        Me.lbRiordinaPer = New SytaVan.NTSLabel
        Me.ck0Negativi = New SytaVan.NTSCheckBox
        Me.ckLotto = New SytaVan.NTSCheckBox
        Me.opDisponib = New SytaVan.NTSRadioButton
        Me.opEsistenza = New SytaVan.NTSRadioButton
        Me.edAData = New SytaVan.NTSTextBoxData
        Me.edDaData = New SytaVan.NTSTextBoxData
        Me.lbAllaData = New SytaVan.NTSLabel
        Me.lbDaData = New SytaVan.NTSLabel
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.grAsso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAsso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.cbRiordina.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNegozio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ck0Negativi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckLotto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDisponib.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opEsistenza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.pnFill)
        Me.pnAll.Controls.Add(Me.pnBottom)
        Me.pnAll.Controls.Add(Me.pnTop)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(772, 526)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.grAsso)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 98)
        Me.pnFill.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFill.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(772, 362)
        Me.pnFill.TabIndex = 1
        Me.pnFill.Text = "NtsPanel2"
        '
        'grAsso
        '
        Me.grAsso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grAsso.EmbeddedNavigator.Name = ""
        Me.grAsso.Location = New System.Drawing.Point(0, 0)
        Me.grAsso.MainView = Me.grvAsso
        Me.grAsso.Name = "grAsso"
        Me.grAsso.Size = New System.Drawing.Size(772, 362)
        Me.grAsso.TabIndex = 0
        Me.grAsso.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAsso})
        '
        'grvAsso
        '
        Me.grvAsso.ActiveFilterEnabled = False
        Me.grvAsso.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.xx_codart, Me.xx_desart, Me.xx_taglia, Me.xx_fase, Me.xx_magaz, Me.xx_desmaga, Me.xx_stab, Me.xx_desstab, Me.xx_daord, Me.xx_esist, Me.xx_prenot, Me.xx_ordin, Me.xx_impeg, Me.xx_forn, Me.xx_desforn})
        Me.grvAsso.Enabled = True
        Me.grvAsso.GridControl = Me.grAsso
        Me.grvAsso.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAsso.MinRowHeight = 14
        Me.grvAsso.Name = "grvAsso"
        Me.grvAsso.NTSAllowDelete = True
        Me.grvAsso.NTSAllowInsert = True
        Me.grvAsso.NTSAllowUpdate = True
        Me.grvAsso.NTSMenuContext = Nothing
        Me.grvAsso.OptionsCustomization.AllowRowSizing = True
        Me.grvAsso.OptionsFilter.AllowFilterEditor = False
        Me.grvAsso.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAsso.OptionsNavigation.UseTabKey = False
        Me.grvAsso.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAsso.OptionsView.ColumnAutoWidth = False
        Me.grvAsso.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvAsso.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAsso.OptionsView.ShowGroupPanel = False
        Me.grvAsso.RowHeight = 14
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sel.Caption = "Seleziona"
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codart.Caption = "Articolo"
        Me.xx_codart.Enabled = False
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.NTSRepositoryComboBox = Nothing
        Me.xx_codart.NTSRepositoryItemCheck = Nothing
        Me.xx_codart.NTSRepositoryItemMemo = Nothing
        Me.xx_codart.NTSRepositoryItemText = Nothing
        Me.xx_codart.OptionsColumn.AllowEdit = False
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codart.OptionsColumn.ReadOnly = True
        Me.xx_codart.OptionsFilter.AllowFilter = False
        Me.xx_codart.Visible = True
        Me.xx_codart.VisibleIndex = 1
        '
        'xx_desart
        '
        Me.xx_desart.AppearanceCell.Options.UseBackColor = True
        Me.xx_desart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desart.Caption = "Descr. Articolo"
        Me.xx_desart.Enabled = False
        Me.xx_desart.FieldName = "xx_desart"
        Me.xx_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desart.Name = "xx_desart"
        Me.xx_desart.NTSRepositoryComboBox = Nothing
        Me.xx_desart.NTSRepositoryItemCheck = Nothing
        Me.xx_desart.NTSRepositoryItemMemo = Nothing
        Me.xx_desart.NTSRepositoryItemText = Nothing
        Me.xx_desart.OptionsColumn.AllowEdit = False
        Me.xx_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_desart.OptionsColumn.ReadOnly = True
        Me.xx_desart.OptionsFilter.AllowFilter = False
        Me.xx_desart.Visible = True
        Me.xx_desart.VisibleIndex = 2
        '
        'xx_taglia
        '
        Me.xx_taglia.AppearanceCell.Options.UseBackColor = True
        Me.xx_taglia.AppearanceCell.Options.UseTextOptions = True
        Me.xx_taglia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_taglia.Caption = "Taglia"
        Me.xx_taglia.Enabled = False
        Me.xx_taglia.FieldName = "xx_taglia"
        Me.xx_taglia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_taglia.Name = "xx_taglia"
        Me.xx_taglia.NTSRepositoryComboBox = Nothing
        Me.xx_taglia.NTSRepositoryItemCheck = Nothing
        Me.xx_taglia.NTSRepositoryItemMemo = Nothing
        Me.xx_taglia.NTSRepositoryItemText = Nothing
        Me.xx_taglia.OptionsColumn.AllowEdit = False
        Me.xx_taglia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_taglia.OptionsColumn.ReadOnly = True
        Me.xx_taglia.OptionsFilter.AllowFilter = False
        Me.xx_taglia.Visible = True
        Me.xx_taglia.VisibleIndex = 3
        '
        'xx_fase
        '
        Me.xx_fase.AppearanceCell.Options.UseBackColor = True
        Me.xx_fase.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_fase.Caption = "Fase"
        Me.xx_fase.Enabled = False
        Me.xx_fase.FieldName = "xx_fase"
        Me.xx_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fase.Name = "xx_fase"
        Me.xx_fase.NTSRepositoryComboBox = Nothing
        Me.xx_fase.NTSRepositoryItemCheck = Nothing
        Me.xx_fase.NTSRepositoryItemMemo = Nothing
        Me.xx_fase.NTSRepositoryItemText = Nothing
        Me.xx_fase.OptionsColumn.AllowEdit = False
        Me.xx_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_fase.OptionsColumn.ReadOnly = True
        Me.xx_fase.OptionsFilter.AllowFilter = False
        '
        'xx_magaz
        '
        Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magaz.Caption = "Magazzino"
        Me.xx_magaz.Enabled = False
        Me.xx_magaz.FieldName = "xx_magaz"
        Me.xx_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magaz.Name = "xx_magaz"
        Me.xx_magaz.NTSRepositoryComboBox = Nothing
        Me.xx_magaz.NTSRepositoryItemCheck = Nothing
        Me.xx_magaz.NTSRepositoryItemMemo = Nothing
        Me.xx_magaz.NTSRepositoryItemText = Nothing
        Me.xx_magaz.OptionsColumn.AllowEdit = False
        Me.xx_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_magaz.OptionsColumn.ReadOnly = True
        Me.xx_magaz.OptionsFilter.AllowFilter = False
        '
        'xx_desmaga
        '
        Me.xx_desmaga.AppearanceCell.Options.UseBackColor = True
        Me.xx_desmaga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desmaga.Caption = "Descr. magazzino"
        Me.xx_desmaga.Enabled = False
        Me.xx_desmaga.FieldName = "xx_desmaga"
        Me.xx_desmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desmaga.Name = "xx_desmaga"
        Me.xx_desmaga.NTSRepositoryComboBox = Nothing
        Me.xx_desmaga.NTSRepositoryItemCheck = Nothing
        Me.xx_desmaga.NTSRepositoryItemMemo = Nothing
        Me.xx_desmaga.NTSRepositoryItemText = Nothing
        Me.xx_desmaga.OptionsColumn.AllowEdit = False
        Me.xx_desmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_desmaga.OptionsColumn.ReadOnly = True
        Me.xx_desmaga.OptionsFilter.AllowFilter = False
        '
        'xx_stab
        '
        Me.xx_stab.AppearanceCell.Options.UseBackColor = True
        Me.xx_stab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_stab.Caption = "Negozio"
        Me.xx_stab.Enabled = False
        Me.xx_stab.FieldName = "xx_stab"
        Me.xx_stab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stab.Name = "xx_stab"
        Me.xx_stab.NTSRepositoryComboBox = Nothing
        Me.xx_stab.NTSRepositoryItemCheck = Nothing
        Me.xx_stab.NTSRepositoryItemMemo = Nothing
        Me.xx_stab.NTSRepositoryItemText = Nothing
        Me.xx_stab.OptionsColumn.AllowEdit = False
        Me.xx_stab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_stab.OptionsColumn.ReadOnly = True
        Me.xx_stab.OptionsFilter.AllowFilter = False
        Me.xx_stab.Visible = True
        Me.xx_stab.VisibleIndex = 4
        '
        'xx_desstab
        '
        Me.xx_desstab.AppearanceCell.Options.UseBackColor = True
        Me.xx_desstab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desstab.Caption = "Descr. negozio"
        Me.xx_desstab.Enabled = False
        Me.xx_desstab.FieldName = "xx_desstab"
        Me.xx_desstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desstab.Name = "xx_desstab"
        Me.xx_desstab.NTSRepositoryComboBox = Nothing
        Me.xx_desstab.NTSRepositoryItemCheck = Nothing
        Me.xx_desstab.NTSRepositoryItemMemo = Nothing
        Me.xx_desstab.NTSRepositoryItemText = Nothing
        Me.xx_desstab.OptionsColumn.AllowEdit = False
        Me.xx_desstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_desstab.OptionsColumn.ReadOnly = True
        Me.xx_desstab.OptionsFilter.AllowFilter = False
        Me.xx_desstab.Visible = True
        Me.xx_desstab.VisibleIndex = 5
        '
        'xx_daord
        '
        Me.xx_daord.AppearanceCell.Options.UseBackColor = True
        Me.xx_daord.AppearanceCell.Options.UseTextOptions = True
        Me.xx_daord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_daord.Caption = "Da ordinare"
        Me.xx_daord.Enabled = True
        Me.xx_daord.FieldName = "xx_daord"
        Me.xx_daord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_daord.Name = "xx_daord"
        Me.xx_daord.NTSRepositoryComboBox = Nothing
        Me.xx_daord.NTSRepositoryItemCheck = Nothing
        Me.xx_daord.NTSRepositoryItemMemo = Nothing
        Me.xx_daord.NTSRepositoryItemText = Nothing
        Me.xx_daord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_daord.OptionsFilter.AllowFilter = False
        Me.xx_daord.Visible = True
        Me.xx_daord.VisibleIndex = 6
        '
        'xx_esist
        '
        Me.xx_esist.AppearanceCell.Options.UseBackColor = True
        Me.xx_esist.AppearanceCell.Options.UseTextOptions = True
        Me.xx_esist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_esist.Caption = "Esistenza"
        Me.xx_esist.Enabled = False
        Me.xx_esist.FieldName = "xx_esist"
        Me.xx_esist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_esist.Name = "xx_esist"
        Me.xx_esist.NTSRepositoryComboBox = Nothing
        Me.xx_esist.NTSRepositoryItemCheck = Nothing
        Me.xx_esist.NTSRepositoryItemMemo = Nothing
        Me.xx_esist.NTSRepositoryItemText = Nothing
        Me.xx_esist.OptionsColumn.AllowEdit = False
        Me.xx_esist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_esist.OptionsColumn.ReadOnly = True
        Me.xx_esist.OptionsFilter.AllowFilter = False
        Me.xx_esist.Visible = True
        Me.xx_esist.VisibleIndex = 7
        '
        'xx_prenot
        '
        Me.xx_prenot.AppearanceCell.Options.UseBackColor = True
        Me.xx_prenot.AppearanceCell.Options.UseTextOptions = True
        Me.xx_prenot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_prenot.Caption = "Prenotato"
        Me.xx_prenot.Enabled = False
        Me.xx_prenot.FieldName = "xx_prenot"
        Me.xx_prenot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_prenot.Name = "xx_prenot"
        Me.xx_prenot.NTSRepositoryComboBox = Nothing
        Me.xx_prenot.NTSRepositoryItemCheck = Nothing
        Me.xx_prenot.NTSRepositoryItemMemo = Nothing
        Me.xx_prenot.NTSRepositoryItemText = Nothing
        Me.xx_prenot.OptionsColumn.AllowEdit = False
        Me.xx_prenot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_prenot.OptionsColumn.ReadOnly = True
        Me.xx_prenot.OptionsFilter.AllowFilter = False
        Me.xx_prenot.Visible = True
        Me.xx_prenot.VisibleIndex = 8
        '
        'xx_ordin
        '
        Me.xx_ordin.AppearanceCell.Options.UseBackColor = True
        Me.xx_ordin.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ordin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ordin.Caption = "Ordinato"
        Me.xx_ordin.Enabled = False
        Me.xx_ordin.FieldName = "xx_ordin"
        Me.xx_ordin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ordin.Name = "xx_ordin"
        Me.xx_ordin.NTSRepositoryComboBox = Nothing
        Me.xx_ordin.NTSRepositoryItemCheck = Nothing
        Me.xx_ordin.NTSRepositoryItemMemo = Nothing
        Me.xx_ordin.NTSRepositoryItemText = Nothing
        Me.xx_ordin.OptionsColumn.AllowEdit = False
        Me.xx_ordin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_ordin.OptionsColumn.ReadOnly = True
        Me.xx_ordin.OptionsFilter.AllowFilter = False
        Me.xx_ordin.Visible = True
        Me.xx_ordin.VisibleIndex = 9
        '
        'xx_impeg
        '
        Me.xx_impeg.AppearanceCell.Options.UseBackColor = True
        Me.xx_impeg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_impeg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_impeg.Caption = "Impegnato"
        Me.xx_impeg.Enabled = False
        Me.xx_impeg.FieldName = "xx_impeg"
        Me.xx_impeg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_impeg.Name = "xx_impeg"
        Me.xx_impeg.NTSRepositoryComboBox = Nothing
        Me.xx_impeg.NTSRepositoryItemCheck = Nothing
        Me.xx_impeg.NTSRepositoryItemMemo = Nothing
        Me.xx_impeg.NTSRepositoryItemText = Nothing
        Me.xx_impeg.OptionsColumn.AllowEdit = False
        Me.xx_impeg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_impeg.OptionsColumn.ReadOnly = True
        Me.xx_impeg.OptionsFilter.AllowFilter = False
        Me.xx_impeg.Visible = True
        Me.xx_impeg.VisibleIndex = 10
        '
        'xx_forn
        '
        Me.xx_forn.AppearanceCell.Options.UseBackColor = True
        Me.xx_forn.AppearanceCell.Options.UseTextOptions = True
        Me.xx_forn.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_forn.Caption = "Fornitore"
        Me.xx_forn.Enabled = False
        Me.xx_forn.FieldName = "xx_forn"
        Me.xx_forn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_forn.Name = "xx_forn"
        Me.xx_forn.NTSRepositoryComboBox = Nothing
        Me.xx_forn.NTSRepositoryItemCheck = Nothing
        Me.xx_forn.NTSRepositoryItemMemo = Nothing
        Me.xx_forn.NTSRepositoryItemText = Nothing
        Me.xx_forn.OptionsColumn.AllowEdit = False
        Me.xx_forn.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_forn.OptionsColumn.ReadOnly = True
        Me.xx_forn.OptionsFilter.AllowFilter = False
        Me.xx_forn.Visible = True
        Me.xx_forn.VisibleIndex = 11
        '
        'xx_desforn
        '
        Me.xx_desforn.AppearanceCell.Options.UseBackColor = True
        Me.xx_desforn.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desforn.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desforn.Caption = "Descr. Fornitore"
        Me.xx_desforn.Enabled = False
        Me.xx_desforn.FieldName = "xx_desforn"
        Me.xx_desforn.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desforn.Name = "xx_desforn"
        Me.xx_desforn.NTSRepositoryComboBox = Nothing
        Me.xx_desforn.NTSRepositoryItemCheck = Nothing
        Me.xx_desforn.NTSRepositoryItemMemo = Nothing
        Me.xx_desforn.NTSRepositoryItemText = Nothing
        Me.xx_desforn.OptionsColumn.AllowEdit = False
        Me.xx_desforn.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_desforn.OptionsColumn.ReadOnly = True
        Me.xx_desforn.OptionsFilter.AllowFilter = False
        Me.xx_desforn.Visible = True
        Me.xx_desforn.VisibleIndex = 12
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdDeseleziona)
        Me.pnBottom.Controls.Add(Me.cmdSeleziona)
        Me.pnBottom.Controls.Add(Me.cmdElabora)
        Me.pnBottom.Controls.Add(Me.cmdEsci)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 460)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(772, 66)
        Me.pnBottom.TabIndex = 1
        Me.pnBottom.Text = "NtsPanel3"
        '
        'cmdDeseleziona
        '
        Me.cmdDeseleziona.AllowFocus = False
        Me.cmdDeseleziona.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDeseleziona.Appearance.Options.UseTextOptions = True
        Me.cmdDeseleziona.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDeseleziona.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdDeseleziona.Image = CType(resources.GetObject("cmdDeseleziona.Image"), System.Drawing.Image)
        Me.cmdDeseleziona.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDeseleziona.ImageText = "Deseleziona tutti"
        Me.cmdDeseleziona.Location = New System.Drawing.Point(390, 3)
        Me.cmdDeseleziona.Name = "cmdDeseleziona"
        Me.cmdDeseleziona.Size = New System.Drawing.Size(85, 60)
        Me.cmdDeseleziona.TabIndex = 6
        Me.cmdDeseleziona.TabStop = False
        Me.cmdDeseleziona.Text = "Desel. tutti"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.AllowFocus = False
        Me.cmdSeleziona.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSeleziona.Appearance.Options.UseTextOptions = True
        Me.cmdSeleziona.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSeleziona.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSeleziona.Image = CType(resources.GetObject("cmdSeleziona.Image"), System.Drawing.Image)
        Me.cmdSeleziona.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSeleziona.ImageText = "Seleziona tutti"
        Me.cmdSeleziona.Location = New System.Drawing.Point(299, 3)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(85, 60)
        Me.cmdSeleziona.TabIndex = 5
        Me.cmdSeleziona.TabStop = False
        Me.cmdSeleziona.Text = "Seleziona tutti"
        '
        'cmdElabora
        '
        Me.cmdElabora.AllowFocus = False
        Me.cmdElabora.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdElabora.Appearance.Options.UseTextOptions = True
        Me.cmdElabora.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdElabora.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdElabora.Image = CType(resources.GetObject("cmdElabora.Image"), System.Drawing.Image)
        Me.cmdElabora.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdElabora.ImageText = "Genera"
        Me.cmdElabora.Location = New System.Drawing.Point(689, 3)
        Me.cmdElabora.Name = "cmdElabora"
        Me.cmdElabora.Size = New System.Drawing.Size(80, 60)
        Me.cmdElabora.TabIndex = 4
        Me.cmdElabora.TabStop = False
        Me.cmdElabora.Text = "Genera"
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
        Me.cmdEsci.Size = New System.Drawing.Size(80, 60)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbRiordinaPer)
        Me.pnTop.Controls.Add(Me.ck0Negativi)
        Me.pnTop.Controls.Add(Me.ckLotto)
        Me.pnTop.Controls.Add(Me.opDisponib)
        Me.pnTop.Controls.Add(Me.opEsistenza)
        Me.pnTop.Controls.Add(Me.edAData)
        Me.pnTop.Controls.Add(Me.edDaData)
        Me.pnTop.Controls.Add(Me.lbAllaData)
        Me.pnTop.Controls.Add(Me.lbDaData)
        Me.pnTop.Controls.Add(Me.cbRiordina)
        Me.pnTop.Controls.Add(Me.lbRiordina)
        Me.pnTop.Controls.Add(Me.cbTipo)
        Me.pnTop.Controls.Add(Me.lbTipoElab)
        Me.pnTop.Controls.Add(Me.cmdCerca)
        Me.pnTop.Controls.Add(Me.cmdArticoli)
        Me.pnTop.Controls.Add(Me.lbDesNegozio)
        Me.pnTop.Controls.Add(Me.edNegozio)
        Me.pnTop.Controls.Add(Me.lbNegozio)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(772, 98)
        Me.pnTop.TabIndex = 0
        Me.pnTop.Text = "NtsPanel1"
        '
        'cbRiordina
        '
        Me.cbRiordina.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbRiordina.DataSource = Nothing
        Me.cbRiordina.DisplayMember = ""
        Me.cbRiordina.Location = New System.Drawing.Point(396, 5)
        Me.cbRiordina.Name = "cbRiordina"
        Me.cbRiordina.NTSDbField = ""
        Me.cbRiordina.Properties.AutoHeight = False
        Me.cbRiordina.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbRiordina.Properties.DropDownRows = 30
        Me.cbRiordina.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbRiordina.SelectedValue = ""
        Me.cbRiordina.Size = New System.Drawing.Size(201, 26)
        Me.cbRiordina.TabIndex = 12
        Me.cbRiordina.ValueMember = ""
        '
        'lbRiordina
        '
        Me.lbRiordina.AutoSize = True
        Me.lbRiordina.BackColor = System.Drawing.Color.Transparent
        Me.lbRiordina.Location = New System.Drawing.Point(341, 11)
        Me.lbRiordina.Name = "lbRiordina"
        Me.lbRiordina.NTSDbField = ""
        Me.lbRiordina.Size = New System.Drawing.Size(46, 13)
        Me.lbRiordina.TabIndex = 11
        Me.lbRiordina.Text = "Riordina"
        Me.lbRiordina.Tooltip = ""
        Me.lbRiordina.UseMnemonic = False
        '
        'cbTipo
        '
        Me.cbTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipo.DataSource = Nothing
        Me.cbTipo.DisplayMember = ""
        Me.cbTipo.Location = New System.Drawing.Point(137, 36)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.NTSDbField = ""
        Me.cbTipo.Properties.AutoHeight = False
        Me.cbTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipo.Properties.DropDownRows = 30
        Me.cbTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipo.SelectedValue = ""
        Me.cbTipo.Size = New System.Drawing.Size(198, 26)
        Me.cbTipo.TabIndex = 6
        Me.cbTipo.ValueMember = ""
        '
        'lbTipoElab
        '
        Me.lbTipoElab.AutoSize = True
        Me.lbTipoElab.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoElab.Location = New System.Drawing.Point(11, 42)
        Me.lbTipoElab.Name = "lbTipoElab"
        Me.lbTipoElab.NTSDbField = ""
        Me.lbTipoElab.Size = New System.Drawing.Size(115, 13)
        Me.lbTipoElab.TabIndex = 5
        Me.lbTipoElab.Text = "Riassortimento in base"
        Me.lbTipoElab.Tooltip = ""
        Me.lbTipoElab.UseMnemonic = False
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
        Me.cmdCerca.Location = New System.Drawing.Point(689, 4)
        Me.cmdCerca.Name = "cmdCerca"
        Me.cmdCerca.Size = New System.Drawing.Size(80, 60)
        Me.cmdCerca.TabIndex = 4
        Me.cmdCerca.Text = "Cerca"
        '
        'cmdArticoli
        '
        Me.cmdArticoli.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArticoli.Appearance.Options.UseTextOptions = True
        Me.cmdArticoli.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdArticoli.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdArticoli.Image = CType(resources.GetObject("cmdArticoli.Image"), System.Drawing.Image)
        Me.cmdArticoli.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdArticoli.ImageText = "Articoli"
        Me.cmdArticoli.Location = New System.Drawing.Point(603, 4)
        Me.cmdArticoli.Name = "cmdArticoli"
        Me.cmdArticoli.Size = New System.Drawing.Size(80, 60)
        Me.cmdArticoli.TabIndex = 3
        Me.cmdArticoli.Text = "Articoli"
        '
        'lbDesNegozio
        '
        Me.lbDesNegozio.BackColor = System.Drawing.Color.Transparent
        Me.lbDesNegozio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesNegozio.Location = New System.Drawing.Point(137, 5)
        Me.lbDesNegozio.Name = "lbDesNegozio"
        Me.lbDesNegozio.NTSDbField = ""
        Me.lbDesNegozio.Size = New System.Drawing.Size(198, 26)
        Me.lbDesNegozio.TabIndex = 2
        Me.lbDesNegozio.Text = "Tutti"
        Me.lbDesNegozio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesNegozio.Tooltip = ""
        Me.lbDesNegozio.UseMnemonic = False
        '
        'edNegozio
        '
        Me.edNegozio.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNegozio.EditValue = "0"
        Me.edNegozio.Location = New System.Drawing.Point(63, 5)
        Me.edNegozio.Name = "edNegozio"
        Me.edNegozio.NTSDbField = ""
        Me.edNegozio.NTSFormat = "0"
        Me.edNegozio.NTSForzaVisZoom = False
        Me.edNegozio.NTSOldValue = ""
        Me.edNegozio.Properties.Appearance.Options.UseTextOptions = True
        Me.edNegozio.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNegozio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNegozio.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNegozio.Properties.AutoHeight = False
        Me.edNegozio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNegozio.Properties.MaxLength = 65536
        Me.edNegozio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNegozio.Size = New System.Drawing.Size(68, 26)
        Me.edNegozio.TabIndex = 1
        '
        'lbNegozio
        '
        Me.lbNegozio.AutoSize = True
        Me.lbNegozio.BackColor = System.Drawing.Color.Transparent
        Me.lbNegozio.Location = New System.Drawing.Point(12, 12)
        Me.lbNegozio.Name = "lbNegozio"
        Me.lbNegozio.NTSDbField = ""
        Me.lbNegozio.Size = New System.Drawing.Size(45, 13)
        Me.lbNegozio.TabIndex = 0
        Me.lbNegozio.Text = "Negozio"
        Me.lbNegozio.Tooltip = ""
        Me.lbNegozio.UseMnemonic = False
        '
        'lbRiordinaPer
        '
        Me.lbRiordinaPer.AutoSize = True
        Me.lbRiordinaPer.BackColor = System.Drawing.Color.Transparent
        Me.lbRiordinaPer.Location = New System.Drawing.Point(11, 72)
        Me.lbRiordinaPer.Name = "lbRiordinaPer"
        Me.lbRiordinaPer.NTSDbField = ""
        Me.lbRiordinaPer.Size = New System.Drawing.Size(65, 13)
        Me.lbRiordinaPer.TabIndex = 16
        Me.lbRiordinaPer.Text = "Riordina per"
        Me.lbRiordinaPer.Tooltip = ""
        Me.lbRiordinaPer.UseMnemonic = False
        '
        'ck0Negativi
        '
        Me.ck0Negativi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ck0Negativi.Location = New System.Drawing.Point(465, 70)
        Me.ck0Negativi.Name = "ck0Negativi"
        Me.ck0Negativi.NTSCheckValue = "S"
        Me.ck0Negativi.NTSUnCheckValue = "N"
        Me.ck0Negativi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ck0Negativi.Properties.Appearance.Options.UseBackColor = True
        Me.ck0Negativi.Properties.Caption = "Considera a 0 movimenti negativi"
        Me.ck0Negativi.Size = New System.Drawing.Size(186, 19)
        Me.ck0Negativi.TabIndex = 22
        '
        'ckLotto
        '
        Me.ckLotto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckLotto.Location = New System.Drawing.Point(273, 70)
        Me.ckLotto.Name = "ckLotto"
        Me.ckLotto.NTSCheckValue = "S"
        Me.ckLotto.NTSUnCheckValue = "N"
        Me.ckLotto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLotto.Properties.Appearance.Options.UseBackColor = True
        Me.ckLotto.Properties.Caption = "Riassortimento a lotto di riordino"
        Me.ckLotto.Size = New System.Drawing.Size(186, 19)
        Me.ckLotto.TabIndex = 23
        '
        'opDisponib
        '
        Me.opDisponib.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDisponib.Location = New System.Drawing.Point(163, 70)
        Me.opDisponib.Name = "opDisponib"
        Me.opDisponib.NTSCheckValue = "S"
        Me.opDisponib.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDisponib.Properties.Appearance.Options.UseBackColor = True
        Me.opDisponib.Properties.Caption = "Disponibilità"
        Me.opDisponib.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opDisponib.Size = New System.Drawing.Size(86, 19)
        Me.opDisponib.TabIndex = 20
        '
        'opEsistenza
        '
        Me.opEsistenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.opEsistenza.EditValue = True
        Me.opEsistenza.Location = New System.Drawing.Point(82, 70)
        Me.opEsistenza.Name = "opEsistenza"
        Me.opEsistenza.NTSCheckValue = "S"
        Me.opEsistenza.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opEsistenza.Properties.Appearance.Options.UseBackColor = True
        Me.opEsistenza.Properties.Caption = "Esistenza"
        Me.opEsistenza.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opEsistenza.Size = New System.Drawing.Size(75, 19)
        Me.opEsistenza.TabIndex = 21
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "29/12/2011"
        Me.edAData.Location = New System.Drawing.Point(167, 66)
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
        Me.edAData.Size = New System.Drawing.Size(100, 26)
        Me.edAData.TabIndex = 19
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "22/12/2011"
        Me.edDaData.Location = New System.Drawing.Point(39, 66)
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
        Me.edDaData.Size = New System.Drawing.Size(100, 26)
        Me.edDaData.TabIndex = 18
        '
        'lbAllaData
        '
        Me.lbAllaData.AutoSize = True
        Me.lbAllaData.BackColor = System.Drawing.Color.Transparent
        Me.lbAllaData.Location = New System.Drawing.Point(145, 72)
        Me.lbAllaData.Name = "lbAllaData"
        Me.lbAllaData.NTSDbField = ""
        Me.lbAllaData.Size = New System.Drawing.Size(15, 13)
        Me.lbAllaData.TabIndex = 17
        Me.lbAllaData.Text = "al"
        Me.lbAllaData.Tooltip = ""
        Me.lbAllaData.UseMnemonic = False
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(11, 73)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(22, 13)
        Me.lbDaData.TabIndex = 15
        Me.lbDaData.Text = "Dal"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'FRMREGNOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(772, 526)
        Me.Controls.Add(Me.pnAll)
        Me.Name = "FRMREGNOR"
        Me.Text = "CREAZIONE RICHIESTE DI RIASSORTIMENTO"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.grAsso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvAsso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.cbRiordina.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNegozio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ck0Negativi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckLotto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDisponib.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opEsistenza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
