Partial Class FRMCSDET3
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents grDett As NTSGrid
    Public WithEvents grvDett As NTSGridView
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents ri_codart As SytaVan.NTSGridColumn
    Public WithEvents ri_desint As SytaVan.NTSGridColumn
    Public WithEvents ri_note As SytaVan.NTSGridColumn
    Public WithEvents ri_unmis As SytaVan.NTSGridColumn
    Public WithEvents ri_quant As SytaVan.NTSGridColumn
    Public WithEvents ri_prezzo As SytaVan.NTSGridColumn
    Public WithEvents ri_valore As SytaVan.NTSGridColumn
    Public WithEvents ri_tipoadde As SytaVan.NTSGridColumn
    Public WithEvents ri_unmisfa As SytaVan.NTSGridColumn
    Public WithEvents ri_quantfa As SytaVan.NTSGridColumn
    Public WithEvents ri_prezzofa As SytaVan.NTSGridColumn
    Public WithEvents xx_valore As SytaVan.NTSGridColumn
    Public WithEvents ri_codiva As SytaVan.NTSGridColumn
    Public WithEvents tb_desciva As SytaVan.NTSGridColumn
    Public WithEvents ri_controp As SytaVan.NTSGridColumn
    Public WithEvents ri_causale As SytaVan.NTSGridColumn
    Public WithEvents tb_descaum As SytaVan.NTSGridColumn
    Public WithEvents ri_codmaga As SytaVan.NTSGridColumn
    Public WithEvents tb_desmaga As SytaVan.NTSGridColumn
    Public WithEvents ri_conferm As SytaVan.NTSGridColumn
    Public WithEvents ri_genimp As SytaVan.NTSGridColumn
    Public WithEvents ri_matric As SytaVan.NTSGridColumn
    Public WithEvents ri_codcena As SytaVan.NTSGridColumn
    Public WithEvents tb_descena As SytaVan.NTSGridColumn
    Public WithEvents ri_contoca As SytaVan.NTSGridColumn
    Public WithEvents ri_codcfam As SytaVan.NTSGridColumn
    Public WithEvents tb_descfam As SytaVan.NTSGridColumn
    Public WithEvents ri_fatturato As SytaVan.NTSGridColumn
    Public WithEvents ri_scamat As SytaVan.NTSGridColumn
    Public WithEvents ri_commeca As SytaVan.NTSGridColumn
    Public WithEvents co_descr1 As SytaVan.NTSGridColumn
    Public WithEvents ri_motipork As SytaVan.NTSGridColumn
    Public WithEvents ri_moanno As SytaVan.NTSGridColumn
    Public WithEvents ri_moserie As SytaVan.NTSGridColumn
    Public WithEvents ri_monumord As SytaVan.NTSGridColumn
    Public WithEvents ri_moriga As SytaVan.NTSGridColumn
    Public WithEvents xx_tiposcar As SytaVan.NTSGridColumn
    Public WithEvents ri_mmtipork As SytaVan.NTSGridColumn
    Public WithEvents ri_mmanno As SytaVan.NTSGridColumn
    Public WithEvents ri_mmserie As SytaVan.NTSGridColumn
    Public WithEvents ri_descr As SytaVan.NTSGridColumn
    Public WithEvents tb_descove As SytaVan.NTSGridColumn
    Public WithEvents xx_tipoimp As SytaVan.NTSGridColumn
    Public WithEvents ac_descr1 As SytaVan.NTSGridColumn
    Public WithEvents ri_mmnumdoc As SytaVan.NTSGridColumn
    Public WithEvents ri_mmriga As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSDET3))
        Me.grDett = New SytaVan.NTSGrid
        Me.grvDett = New SytaVan.NTSGridView
        Me.ri_codart = New SytaVan.NTSGridColumn
        Me.ri_descr = New SytaVan.NTSGridColumn
        Me.ri_desint = New SytaVan.NTSGridColumn
        Me.ri_note = New SytaVan.NTSGridColumn
        Me.ri_unmis = New SytaVan.NTSGridColumn
        Me.ri_quant = New SytaVan.NTSGridColumn
        Me.ri_prezzo = New SytaVan.NTSGridColumn
        Me.ri_valore = New SytaVan.NTSGridColumn
        Me.ri_tipoadde = New SytaVan.NTSGridColumn
        Me.ri_unmisfa = New SytaVan.NTSGridColumn
        Me.ri_quantfa = New SytaVan.NTSGridColumn
        Me.ri_prezzofa = New SytaVan.NTSGridColumn
        Me.xx_valore = New SytaVan.NTSGridColumn
        Me.ri_codiva = New SytaVan.NTSGridColumn
        Me.tb_desciva = New SytaVan.NTSGridColumn
        Me.ri_controp = New SytaVan.NTSGridColumn
        Me.tb_descove = New SytaVan.NTSGridColumn
        Me.ri_causale = New SytaVan.NTSGridColumn
        Me.tb_descaum = New SytaVan.NTSGridColumn
        Me.ri_codmaga = New SytaVan.NTSGridColumn
        Me.tb_desmaga = New SytaVan.NTSGridColumn
        Me.ri_conferm = New SytaVan.NTSGridColumn
        Me.ri_genimp = New SytaVan.NTSGridColumn
        Me.ri_matric = New SytaVan.NTSGridColumn
        Me.ri_codcena = New SytaVan.NTSGridColumn
        Me.tb_descena = New SytaVan.NTSGridColumn
        Me.ri_contoca = New SytaVan.NTSGridColumn
        Me.ac_descr1 = New SytaVan.NTSGridColumn
        Me.ri_codcfam = New SytaVan.NTSGridColumn
        Me.tb_descfam = New SytaVan.NTSGridColumn
        Me.ri_fatturato = New SytaVan.NTSGridColumn
        Me.ri_scamat = New SytaVan.NTSGridColumn
        Me.ri_commeca = New SytaVan.NTSGridColumn
        Me.co_descr1 = New SytaVan.NTSGridColumn
        Me.xx_tipoimp = New SytaVan.NTSGridColumn
        Me.ri_motipork = New SytaVan.NTSGridColumn
        Me.ri_moanno = New SytaVan.NTSGridColumn
        Me.ri_moserie = New SytaVan.NTSGridColumn
        Me.ri_monumord = New SytaVan.NTSGridColumn
        Me.ri_moriga = New SytaVan.NTSGridColumn
        Me.xx_tiposcar = New SytaVan.NTSGridColumn
        Me.ri_mmtipork = New SytaVan.NTSGridColumn
        Me.ri_mmanno = New SytaVan.NTSGridColumn
        Me.ri_mmserie = New SytaVan.NTSGridColumn
        Me.ri_mmnumdoc = New SytaVan.NTSGridColumn
        Me.ri_mmriga = New SytaVan.NTSGridColumn
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Image = CType(resources.GetObject("frmPopup.Appearance.Image"), System.Drawing.Image)
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(77, 21)
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'grDett
        '
        Me.grDett.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDett.EmbeddedNavigator.Name = ""
        Me.grDett.Location = New System.Drawing.Point(0, 30)
        Me.grDett.MainView = Me.grvDett
        Me.grDett.Name = "grDett"
        Me.grDett.Size = New System.Drawing.Size(667, 336)
        Me.grDett.TabIndex = 0
        Me.grDett.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDett})
        '
        'grvDett
        '
        Me.grvDett.ActiveFilterEnabled = False
        Me.grvDett.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ri_codart, Me.ri_descr, Me.ri_desint, Me.ri_note, Me.ri_unmis, Me.ri_quant, Me.ri_prezzo, Me.ri_valore, Me.ri_tipoadde, Me.ri_unmisfa, Me.ri_quantfa, Me.ri_prezzofa, Me.xx_valore, Me.ri_codiva, Me.tb_desciva, Me.ri_controp, Me.tb_descove, Me.ri_causale, Me.tb_descaum, Me.ri_codmaga, Me.tb_desmaga, Me.ri_conferm, Me.ri_genimp, Me.ri_matric, Me.ri_codcena, Me.tb_descena, Me.ri_contoca, Me.ac_descr1, Me.ri_codcfam, Me.tb_descfam, Me.ri_fatturato, Me.ri_scamat, Me.ri_commeca, Me.co_descr1, Me.xx_tipoimp, Me.ri_motipork, Me.ri_moanno, Me.ri_moserie, Me.ri_monumord, Me.ri_moriga, Me.xx_tiposcar, Me.ri_mmtipork, Me.ri_mmanno, Me.ri_mmserie, Me.ri_mmnumdoc, Me.ri_mmriga})
        Me.grvDett.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvDett.Enabled = True
        Me.grvDett.GridControl = Me.grDett
        Me.grvDett.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDett.MinRowHeight = 14
        Me.grvDett.Name = "grvDett"
        Me.grvDett.NTSAllowDelete = True
        Me.grvDett.NTSAllowInsert = True
        Me.grvDett.NTSAllowUpdate = True
        Me.grvDett.NTSMenuContext = Nothing
        Me.grvDett.OptionsCustomization.AllowRowSizing = True
        Me.grvDett.OptionsFilter.AllowFilterEditor = False
        Me.grvDett.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDett.OptionsNavigation.UseTabKey = False
        Me.grvDett.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDett.OptionsView.ColumnAutoWidth = False
        Me.grvDett.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDett.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDett.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDett.OptionsView.ShowGroupPanel = False
        Me.grvDett.RowHeight = 16
        '
        'ri_codart
        '
        Me.ri_codart.AppearanceCell.Options.UseBackColor = True
        Me.ri_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codart.Caption = "Articolo"
        Me.ri_codart.Enabled = True
        Me.ri_codart.FieldName = "ri_codart"
        Me.ri_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codart.Name = "ri_codart"
        Me.ri_codart.NTSRepositoryComboBox = Nothing
        Me.ri_codart.NTSRepositoryItemCheck = Nothing
        Me.ri_codart.NTSRepositoryItemMemo = Nothing
        Me.ri_codart.NTSRepositoryItemText = Nothing
        Me.ri_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_codart.OptionsFilter.AllowFilter = False
        Me.ri_codart.Visible = True
        Me.ri_codart.VisibleIndex = 0
        '
        'ri_descr
        '
        Me.ri_descr.AppearanceCell.Options.UseBackColor = True
        Me.ri_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ri_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_descr.Caption = "Descr. articolo"
        Me.ri_descr.Enabled = True
        Me.ri_descr.FieldName = "ri_descr"
        Me.ri_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_descr.Name = "ri_descr"
        Me.ri_descr.NTSRepositoryComboBox = Nothing
        Me.ri_descr.NTSRepositoryItemCheck = Nothing
        Me.ri_descr.NTSRepositoryItemMemo = Nothing
        Me.ri_descr.NTSRepositoryItemText = Nothing
        Me.ri_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_descr.OptionsFilter.AllowFilter = False
        Me.ri_descr.Visible = True
        Me.ri_descr.VisibleIndex = 1
        '
        'ri_desint
        '
        Me.ri_desint.AppearanceCell.Options.UseBackColor = True
        Me.ri_desint.AppearanceCell.Options.UseTextOptions = True
        Me.ri_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_desint.Caption = "Descrizione 2"
        Me.ri_desint.Enabled = True
        Me.ri_desint.FieldName = "ri_desint"
        Me.ri_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_desint.Name = "ri_desint"
        Me.ri_desint.NTSRepositoryComboBox = Nothing
        Me.ri_desint.NTSRepositoryItemCheck = Nothing
        Me.ri_desint.NTSRepositoryItemMemo = Nothing
        Me.ri_desint.NTSRepositoryItemText = Nothing
        Me.ri_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_desint.OptionsFilter.AllowFilter = False
        Me.ri_desint.Visible = True
        Me.ri_desint.VisibleIndex = 2
        '
        'ri_note
        '
        Me.ri_note.AppearanceCell.Options.UseBackColor = True
        Me.ri_note.AppearanceCell.Options.UseTextOptions = True
        Me.ri_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_note.Caption = "Note"
        Me.ri_note.Enabled = True
        Me.ri_note.FieldName = "ri_note"
        Me.ri_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_note.Name = "ri_note"
        Me.ri_note.NTSRepositoryComboBox = Nothing
        Me.ri_note.NTSRepositoryItemCheck = Nothing
        Me.ri_note.NTSRepositoryItemMemo = Nothing
        Me.ri_note.NTSRepositoryItemText = Nothing
        Me.ri_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_note.OptionsFilter.AllowFilter = False
        Me.ri_note.Visible = True
        Me.ri_note.VisibleIndex = 3
        '
        'ri_unmis
        '
        Me.ri_unmis.AppearanceCell.Options.UseBackColor = True
        Me.ri_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.ri_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_unmis.Caption = "U.M."
        Me.ri_unmis.Enabled = True
        Me.ri_unmis.FieldName = "ri_unmis"
        Me.ri_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_unmis.Name = "ri_unmis"
        Me.ri_unmis.NTSRepositoryComboBox = Nothing
        Me.ri_unmis.NTSRepositoryItemCheck = Nothing
        Me.ri_unmis.NTSRepositoryItemMemo = Nothing
        Me.ri_unmis.NTSRepositoryItemText = Nothing
        Me.ri_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_unmis.OptionsFilter.AllowFilter = False
        Me.ri_unmis.Visible = True
        Me.ri_unmis.VisibleIndex = 4
        '
        'ri_quant
        '
        Me.ri_quant.AppearanceCell.Options.UseBackColor = True
        Me.ri_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ri_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_quant.Caption = "Quantità"
        Me.ri_quant.Enabled = True
        Me.ri_quant.FieldName = "ri_quant"
        Me.ri_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_quant.Name = "ri_quant"
        Me.ri_quant.NTSRepositoryComboBox = Nothing
        Me.ri_quant.NTSRepositoryItemCheck = Nothing
        Me.ri_quant.NTSRepositoryItemMemo = Nothing
        Me.ri_quant.NTSRepositoryItemText = Nothing
        Me.ri_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_quant.OptionsFilter.AllowFilter = False
        Me.ri_quant.Visible = True
        Me.ri_quant.VisibleIndex = 5
        '
        'ri_prezzo
        '
        Me.ri_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.ri_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.ri_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_prezzo.Caption = "Costo un."
        Me.ri_prezzo.Enabled = True
        Me.ri_prezzo.FieldName = "ri_prezzo"
        Me.ri_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_prezzo.Name = "ri_prezzo"
        Me.ri_prezzo.NTSRepositoryComboBox = Nothing
        Me.ri_prezzo.NTSRepositoryItemCheck = Nothing
        Me.ri_prezzo.NTSRepositoryItemMemo = Nothing
        Me.ri_prezzo.NTSRepositoryItemText = Nothing
        Me.ri_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_prezzo.OptionsFilter.AllowFilter = False
        Me.ri_prezzo.Visible = True
        Me.ri_prezzo.VisibleIndex = 6
        '
        'ri_valore
        '
        Me.ri_valore.AppearanceCell.Options.UseBackColor = True
        Me.ri_valore.AppearanceCell.Options.UseTextOptions = True
        Me.ri_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_valore.Caption = "Valore"
        Me.ri_valore.Enabled = True
        Me.ri_valore.FieldName = "ri_valore"
        Me.ri_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_valore.Name = "ri_valore"
        Me.ri_valore.NTSRepositoryComboBox = Nothing
        Me.ri_valore.NTSRepositoryItemCheck = Nothing
        Me.ri_valore.NTSRepositoryItemMemo = Nothing
        Me.ri_valore.NTSRepositoryItemText = Nothing
        Me.ri_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_valore.OptionsFilter.AllowFilter = False
        Me.ri_valore.Visible = True
        Me.ri_valore.VisibleIndex = 7
        '
        'ri_tipoadde
        '
        Me.ri_tipoadde.AppearanceCell.Options.UseBackColor = True
        Me.ri_tipoadde.AppearanceCell.Options.UseTextOptions = True
        Me.ri_tipoadde.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_tipoadde.Caption = "Tipo addebito"
        Me.ri_tipoadde.Enabled = True
        Me.ri_tipoadde.FieldName = "ri_tipoadde"
        Me.ri_tipoadde.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_tipoadde.Name = "ri_tipoadde"
        Me.ri_tipoadde.NTSRepositoryComboBox = Nothing
        Me.ri_tipoadde.NTSRepositoryItemCheck = Nothing
        Me.ri_tipoadde.NTSRepositoryItemMemo = Nothing
        Me.ri_tipoadde.NTSRepositoryItemText = Nothing
        Me.ri_tipoadde.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_tipoadde.OptionsFilter.AllowFilter = False
        Me.ri_tipoadde.Visible = True
        Me.ri_tipoadde.VisibleIndex = 8
        '
        'ri_unmisfa
        '
        Me.ri_unmisfa.AppearanceCell.Options.UseBackColor = True
        Me.ri_unmisfa.AppearanceCell.Options.UseTextOptions = True
        Me.ri_unmisfa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_unmisfa.Caption = "U.M. fatt."
        Me.ri_unmisfa.Enabled = True
        Me.ri_unmisfa.FieldName = "ri_unmisfa"
        Me.ri_unmisfa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_unmisfa.Name = "ri_unmisfa"
        Me.ri_unmisfa.NTSRepositoryComboBox = Nothing
        Me.ri_unmisfa.NTSRepositoryItemCheck = Nothing
        Me.ri_unmisfa.NTSRepositoryItemMemo = Nothing
        Me.ri_unmisfa.NTSRepositoryItemText = Nothing
        Me.ri_unmisfa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_unmisfa.OptionsFilter.AllowFilter = False
        Me.ri_unmisfa.Visible = True
        Me.ri_unmisfa.VisibleIndex = 9
        '
        'ri_quantfa
        '
        Me.ri_quantfa.AppearanceCell.Options.UseBackColor = True
        Me.ri_quantfa.AppearanceCell.Options.UseTextOptions = True
        Me.ri_quantfa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_quantfa.Caption = "Qtà fatt."
        Me.ri_quantfa.Enabled = True
        Me.ri_quantfa.FieldName = "ri_quantfa"
        Me.ri_quantfa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_quantfa.Name = "ri_quantfa"
        Me.ri_quantfa.NTSRepositoryComboBox = Nothing
        Me.ri_quantfa.NTSRepositoryItemCheck = Nothing
        Me.ri_quantfa.NTSRepositoryItemMemo = Nothing
        Me.ri_quantfa.NTSRepositoryItemText = Nothing
        Me.ri_quantfa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_quantfa.OptionsFilter.AllowFilter = False
        Me.ri_quantfa.Visible = True
        Me.ri_quantfa.VisibleIndex = 10
        '
        'ri_prezzofa
        '
        Me.ri_prezzofa.AppearanceCell.Options.UseBackColor = True
        Me.ri_prezzofa.AppearanceCell.Options.UseTextOptions = True
        Me.ri_prezzofa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_prezzofa.Caption = "Prezzo fatt."
        Me.ri_prezzofa.Enabled = True
        Me.ri_prezzofa.FieldName = "ri_prezzofa"
        Me.ri_prezzofa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_prezzofa.Name = "ri_prezzofa"
        Me.ri_prezzofa.NTSRepositoryComboBox = Nothing
        Me.ri_prezzofa.NTSRepositoryItemCheck = Nothing
        Me.ri_prezzofa.NTSRepositoryItemMemo = Nothing
        Me.ri_prezzofa.NTSRepositoryItemText = Nothing
        Me.ri_prezzofa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_prezzofa.OptionsFilter.AllowFilter = False
        Me.ri_prezzofa.Visible = True
        Me.ri_prezzofa.VisibleIndex = 11
        '
        'xx_valore
        '
        Me.xx_valore.AppearanceCell.Options.UseBackColor = True
        Me.xx_valore.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_valore.Caption = "Valore fatt."
        Me.xx_valore.Enabled = True
        Me.xx_valore.FieldName = "xx_valore"
        Me.xx_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valore.Name = "xx_valore"
        Me.xx_valore.NTSRepositoryComboBox = Nothing
        Me.xx_valore.NTSRepositoryItemCheck = Nothing
        Me.xx_valore.NTSRepositoryItemMemo = Nothing
        Me.xx_valore.NTSRepositoryItemText = Nothing
        Me.xx_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_valore.OptionsFilter.AllowFilter = False
        Me.xx_valore.Visible = True
        Me.xx_valore.VisibleIndex = 12
        '
        'ri_codiva
        '
        Me.ri_codiva.AppearanceCell.Options.UseBackColor = True
        Me.ri_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codiva.Caption = "Codice Iva"
        Me.ri_codiva.Enabled = True
        Me.ri_codiva.FieldName = "ri_codiva"
        Me.ri_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codiva.Name = "ri_codiva"
        Me.ri_codiva.NTSRepositoryComboBox = Nothing
        Me.ri_codiva.NTSRepositoryItemCheck = Nothing
        Me.ri_codiva.NTSRepositoryItemMemo = Nothing
        Me.ri_codiva.NTSRepositoryItemText = Nothing
        Me.ri_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_codiva.OptionsFilter.AllowFilter = False
        Me.ri_codiva.Visible = True
        Me.ri_codiva.VisibleIndex = 13
        '
        'tb_desciva
        '
        Me.tb_desciva.AppearanceCell.Options.UseBackColor = True
        Me.tb_desciva.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desciva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desciva.Caption = "Descr. Iva"
        Me.tb_desciva.Enabled = True
        Me.tb_desciva.FieldName = "tb_desciva"
        Me.tb_desciva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desciva.Name = "tb_desciva"
        Me.tb_desciva.NTSRepositoryComboBox = Nothing
        Me.tb_desciva.NTSRepositoryItemCheck = Nothing
        Me.tb_desciva.NTSRepositoryItemMemo = Nothing
        Me.tb_desciva.NTSRepositoryItemText = Nothing
        Me.tb_desciva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desciva.OptionsFilter.AllowFilter = False
        Me.tb_desciva.Visible = True
        Me.tb_desciva.VisibleIndex = 14
        '
        'ri_controp
        '
        Me.ri_controp.AppearanceCell.Options.UseBackColor = True
        Me.ri_controp.AppearanceCell.Options.UseTextOptions = True
        Me.ri_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_controp.Caption = "Contropartita"
        Me.ri_controp.Enabled = True
        Me.ri_controp.FieldName = "ri_controp"
        Me.ri_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_controp.Name = "ri_controp"
        Me.ri_controp.NTSRepositoryComboBox = Nothing
        Me.ri_controp.NTSRepositoryItemCheck = Nothing
        Me.ri_controp.NTSRepositoryItemMemo = Nothing
        Me.ri_controp.NTSRepositoryItemText = Nothing
        Me.ri_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_controp.OptionsFilter.AllowFilter = False
        Me.ri_controp.Visible = True
        Me.ri_controp.VisibleIndex = 15
        '
        'tb_descove
        '
        Me.tb_descove.AppearanceCell.Options.UseBackColor = True
        Me.tb_descove.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descove.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descove.Caption = "Descr. contropartita"
        Me.tb_descove.Enabled = True
        Me.tb_descove.FieldName = "tb_descove"
        Me.tb_descove.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descove.Name = "tb_descove"
        Me.tb_descove.NTSRepositoryComboBox = Nothing
        Me.tb_descove.NTSRepositoryItemCheck = Nothing
        Me.tb_descove.NTSRepositoryItemMemo = Nothing
        Me.tb_descove.NTSRepositoryItemText = Nothing
        Me.tb_descove.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_descove.OptionsFilter.AllowFilter = False
        Me.tb_descove.Visible = True
        Me.tb_descove.VisibleIndex = 16
        '
        'ri_causale
        '
        Me.ri_causale.AppearanceCell.Options.UseBackColor = True
        Me.ri_causale.AppearanceCell.Options.UseTextOptions = True
        Me.ri_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_causale.Caption = "Causale"
        Me.ri_causale.Enabled = True
        Me.ri_causale.FieldName = "ri_causale"
        Me.ri_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_causale.Name = "ri_causale"
        Me.ri_causale.NTSRepositoryComboBox = Nothing
        Me.ri_causale.NTSRepositoryItemCheck = Nothing
        Me.ri_causale.NTSRepositoryItemMemo = Nothing
        Me.ri_causale.NTSRepositoryItemText = Nothing
        Me.ri_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_causale.OptionsFilter.AllowFilter = False
        Me.ri_causale.Visible = True
        Me.ri_causale.VisibleIndex = 17
        '
        'tb_descaum
        '
        Me.tb_descaum.AppearanceCell.Options.UseBackColor = True
        Me.tb_descaum.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descaum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descaum.Caption = "Descr. causale"
        Me.tb_descaum.Enabled = True
        Me.tb_descaum.FieldName = "tb_descaum"
        Me.tb_descaum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descaum.Name = "tb_descaum"
        Me.tb_descaum.NTSRepositoryComboBox = Nothing
        Me.tb_descaum.NTSRepositoryItemCheck = Nothing
        Me.tb_descaum.NTSRepositoryItemMemo = Nothing
        Me.tb_descaum.NTSRepositoryItemText = Nothing
        Me.tb_descaum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_descaum.OptionsFilter.AllowFilter = False
        Me.tb_descaum.Visible = True
        Me.tb_descaum.VisibleIndex = 18
        '
        'ri_codmaga
        '
        Me.ri_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.ri_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codmaga.Caption = "Magazzino"
        Me.ri_codmaga.Enabled = True
        Me.ri_codmaga.FieldName = "ri_codmaga"
        Me.ri_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codmaga.Name = "ri_codmaga"
        Me.ri_codmaga.NTSRepositoryComboBox = Nothing
        Me.ri_codmaga.NTSRepositoryItemCheck = Nothing
        Me.ri_codmaga.NTSRepositoryItemMemo = Nothing
        Me.ri_codmaga.NTSRepositoryItemText = Nothing
        Me.ri_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_codmaga.OptionsFilter.AllowFilter = False
        Me.ri_codmaga.Visible = True
        Me.ri_codmaga.VisibleIndex = 19
        '
        'tb_desmaga
        '
        Me.tb_desmaga.AppearanceCell.Options.UseBackColor = True
        Me.tb_desmaga.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desmaga.Caption = "Descr. magazzino"
        Me.tb_desmaga.Enabled = True
        Me.tb_desmaga.FieldName = "tb_desmaga"
        Me.tb_desmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desmaga.Name = "tb_desmaga"
        Me.tb_desmaga.NTSRepositoryComboBox = Nothing
        Me.tb_desmaga.NTSRepositoryItemCheck = Nothing
        Me.tb_desmaga.NTSRepositoryItemMemo = Nothing
        Me.tb_desmaga.NTSRepositoryItemText = Nothing
        Me.tb_desmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desmaga.OptionsFilter.AllowFilter = False
        Me.tb_desmaga.Visible = True
        Me.tb_desmaga.VisibleIndex = 20
        '
        'ri_conferm
        '
        Me.ri_conferm.AppearanceCell.Options.UseBackColor = True
        Me.ri_conferm.AppearanceCell.Options.UseTextOptions = True
        Me.ri_conferm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_conferm.Caption = "Offerta"
        Me.ri_conferm.Enabled = True
        Me.ri_conferm.FieldName = "ri_conferm"
        Me.ri_conferm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_conferm.Name = "ri_conferm"
        Me.ri_conferm.NTSRepositoryComboBox = Nothing
        Me.ri_conferm.NTSRepositoryItemCheck = Nothing
        Me.ri_conferm.NTSRepositoryItemMemo = Nothing
        Me.ri_conferm.NTSRepositoryItemText = Nothing
        Me.ri_conferm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_conferm.OptionsFilter.AllowFilter = False
        Me.ri_conferm.Visible = True
        Me.ri_conferm.VisibleIndex = 21
        '
        'ri_genimp
        '
        Me.ri_genimp.AppearanceCell.Options.UseBackColor = True
        Me.ri_genimp.AppearanceCell.Options.UseTextOptions = True
        Me.ri_genimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_genimp.Caption = "Generato impegno"
        Me.ri_genimp.Enabled = True
        Me.ri_genimp.FieldName = "ri_genimp"
        Me.ri_genimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_genimp.Name = "ri_genimp"
        Me.ri_genimp.NTSRepositoryComboBox = Nothing
        Me.ri_genimp.NTSRepositoryItemCheck = Nothing
        Me.ri_genimp.NTSRepositoryItemMemo = Nothing
        Me.ri_genimp.NTSRepositoryItemText = Nothing
        Me.ri_genimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_genimp.OptionsFilter.AllowFilter = False
        Me.ri_genimp.Visible = True
        Me.ri_genimp.VisibleIndex = 22
        '
        'ri_matric
        '
        Me.ri_matric.AppearanceCell.Options.UseBackColor = True
        Me.ri_matric.AppearanceCell.Options.UseTextOptions = True
        Me.ri_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_matric.Caption = "Matricola"
        Me.ri_matric.Enabled = True
        Me.ri_matric.FieldName = "ri_matric"
        Me.ri_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_matric.Name = "ri_matric"
        Me.ri_matric.NTSRepositoryComboBox = Nothing
        Me.ri_matric.NTSRepositoryItemCheck = Nothing
        Me.ri_matric.NTSRepositoryItemMemo = Nothing
        Me.ri_matric.NTSRepositoryItemText = Nothing
        Me.ri_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_matric.OptionsFilter.AllowFilter = False
        Me.ri_matric.Visible = True
        Me.ri_matric.VisibleIndex = 23
        '
        'ri_codcena
        '
        Me.ri_codcena.AppearanceCell.Options.UseBackColor = True
        Me.ri_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codcena.Caption = "Centro CA"
        Me.ri_codcena.Enabled = True
        Me.ri_codcena.FieldName = "ri_codcena"
        Me.ri_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codcena.Name = "ri_codcena"
        Me.ri_codcena.NTSRepositoryComboBox = Nothing
        Me.ri_codcena.NTSRepositoryItemCheck = Nothing
        Me.ri_codcena.NTSRepositoryItemMemo = Nothing
        Me.ri_codcena.NTSRepositoryItemText = Nothing
        Me.ri_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_codcena.OptionsFilter.AllowFilter = False
        Me.ri_codcena.Visible = True
        Me.ri_codcena.VisibleIndex = 24
        '
        'tb_descena
        '
        Me.tb_descena.AppearanceCell.Options.UseBackColor = True
        Me.tb_descena.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descena.Caption = "Descr. centro CA"
        Me.tb_descena.Enabled = True
        Me.tb_descena.FieldName = "tb_descena"
        Me.tb_descena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descena.Name = "tb_descena"
        Me.tb_descena.NTSRepositoryComboBox = Nothing
        Me.tb_descena.NTSRepositoryItemCheck = Nothing
        Me.tb_descena.NTSRepositoryItemMemo = Nothing
        Me.tb_descena.NTSRepositoryItemText = Nothing
        Me.tb_descena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_descena.OptionsFilter.AllowFilter = False
        Me.tb_descena.Visible = True
        Me.tb_descena.VisibleIndex = 25
        '
        'ri_contoca
        '
        Me.ri_contoca.AppearanceCell.Options.UseBackColor = True
        Me.ri_contoca.AppearanceCell.Options.UseTextOptions = True
        Me.ri_contoca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_contoca.Caption = "Conto CA"
        Me.ri_contoca.Enabled = True
        Me.ri_contoca.FieldName = "ri_contoca"
        Me.ri_contoca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_contoca.Name = "ri_contoca"
        Me.ri_contoca.NTSRepositoryComboBox = Nothing
        Me.ri_contoca.NTSRepositoryItemCheck = Nothing
        Me.ri_contoca.NTSRepositoryItemMemo = Nothing
        Me.ri_contoca.NTSRepositoryItemText = Nothing
        Me.ri_contoca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_contoca.OptionsFilter.AllowFilter = False
        Me.ri_contoca.Visible = True
        Me.ri_contoca.VisibleIndex = 26
        '
        'ac_descr1
        '
        Me.ac_descr1.AppearanceCell.Options.UseBackColor = True
        Me.ac_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.ac_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_descr1.Caption = "Descr. conto CA"
        Me.ac_descr1.Enabled = True
        Me.ac_descr1.FieldName = "ac_descr1"
        Me.ac_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_descr1.Name = "ac_descr1"
        Me.ac_descr1.NTSRepositoryComboBox = Nothing
        Me.ac_descr1.NTSRepositoryItemCheck = Nothing
        Me.ac_descr1.NTSRepositoryItemMemo = Nothing
        Me.ac_descr1.NTSRepositoryItemText = Nothing
        Me.ac_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ac_descr1.OptionsFilter.AllowFilter = False
        Me.ac_descr1.Visible = True
        Me.ac_descr1.VisibleIndex = 27
        '
        'ri_codcfam
        '
        Me.ri_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.ri_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codcfam.Caption = "Linea/famiglia"
        Me.ri_codcfam.Enabled = True
        Me.ri_codcfam.FieldName = "ri_codcfam"
        Me.ri_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codcfam.Name = "ri_codcfam"
        Me.ri_codcfam.NTSRepositoryComboBox = Nothing
        Me.ri_codcfam.NTSRepositoryItemCheck = Nothing
        Me.ri_codcfam.NTSRepositoryItemMemo = Nothing
        Me.ri_codcfam.NTSRepositoryItemText = Nothing
        Me.ri_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_codcfam.OptionsFilter.AllowFilter = False
        Me.ri_codcfam.Visible = True
        Me.ri_codcfam.VisibleIndex = 28
        '
        'tb_descfam
        '
        Me.tb_descfam.AppearanceCell.Options.UseBackColor = True
        Me.tb_descfam.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descfam.Caption = "Descr. linea/famiglia"
        Me.tb_descfam.Enabled = True
        Me.tb_descfam.FieldName = "tb_descfam"
        Me.tb_descfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descfam.Name = "tb_descfam"
        Me.tb_descfam.NTSRepositoryComboBox = Nothing
        Me.tb_descfam.NTSRepositoryItemCheck = Nothing
        Me.tb_descfam.NTSRepositoryItemMemo = Nothing
        Me.tb_descfam.NTSRepositoryItemText = Nothing
        Me.tb_descfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_descfam.OptionsFilter.AllowFilter = False
        Me.tb_descfam.Visible = True
        Me.tb_descfam.VisibleIndex = 29
        '
        'ri_fatturato
        '
        Me.ri_fatturato.AppearanceCell.Options.UseBackColor = True
        Me.ri_fatturato.AppearanceCell.Options.UseTextOptions = True
        Me.ri_fatturato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_fatturato.Caption = "Fatturato"
        Me.ri_fatturato.Enabled = True
        Me.ri_fatturato.FieldName = "ri_fatturato"
        Me.ri_fatturato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_fatturato.Name = "ri_fatturato"
        Me.ri_fatturato.NTSRepositoryComboBox = Nothing
        Me.ri_fatturato.NTSRepositoryItemCheck = Nothing
        Me.ri_fatturato.NTSRepositoryItemMemo = Nothing
        Me.ri_fatturato.NTSRepositoryItemText = Nothing
        Me.ri_fatturato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_fatturato.OptionsFilter.AllowFilter = False
        Me.ri_fatturato.Visible = True
        Me.ri_fatturato.VisibleIndex = 30
        '
        'ri_scamat
        '
        Me.ri_scamat.AppearanceCell.Options.UseBackColor = True
        Me.ri_scamat.AppearanceCell.Options.UseTextOptions = True
        Me.ri_scamat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_scamat.Caption = "Scaricato"
        Me.ri_scamat.Enabled = True
        Me.ri_scamat.FieldName = "ri_scamat"
        Me.ri_scamat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_scamat.Name = "ri_scamat"
        Me.ri_scamat.NTSRepositoryComboBox = Nothing
        Me.ri_scamat.NTSRepositoryItemCheck = Nothing
        Me.ri_scamat.NTSRepositoryItemMemo = Nothing
        Me.ri_scamat.NTSRepositoryItemText = Nothing
        Me.ri_scamat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_scamat.OptionsFilter.AllowFilter = False
        Me.ri_scamat.Visible = True
        Me.ri_scamat.VisibleIndex = 31
        '
        'ri_commeca
        '
        Me.ri_commeca.AppearanceCell.Options.UseBackColor = True
        Me.ri_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.ri_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_commeca.Caption = "Commessa"
        Me.ri_commeca.Enabled = True
        Me.ri_commeca.FieldName = "ri_commeca"
        Me.ri_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_commeca.Name = "ri_commeca"
        Me.ri_commeca.NTSRepositoryComboBox = Nothing
        Me.ri_commeca.NTSRepositoryItemCheck = Nothing
        Me.ri_commeca.NTSRepositoryItemMemo = Nothing
        Me.ri_commeca.NTSRepositoryItemText = Nothing
        Me.ri_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_commeca.OptionsFilter.AllowFilter = False
        Me.ri_commeca.Visible = True
        Me.ri_commeca.VisibleIndex = 32
        '
        'co_descr1
        '
        Me.co_descr1.AppearanceCell.Options.UseBackColor = True
        Me.co_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.co_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.co_descr1.Caption = "Descr. commessa"
        Me.co_descr1.Enabled = True
        Me.co_descr1.FieldName = "co_descr1"
        Me.co_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.co_descr1.Name = "co_descr1"
        Me.co_descr1.NTSRepositoryComboBox = Nothing
        Me.co_descr1.NTSRepositoryItemCheck = Nothing
        Me.co_descr1.NTSRepositoryItemMemo = Nothing
        Me.co_descr1.NTSRepositoryItemText = Nothing
        Me.co_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.co_descr1.OptionsFilter.AllowFilter = False
        Me.co_descr1.Visible = True
        Me.co_descr1.VisibleIndex = 33
        '
        'xx_tipoimp
        '
        Me.xx_tipoimp.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipoimp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipoimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipoimp.Caption = "Tipo impegno"
        Me.xx_tipoimp.Enabled = True
        Me.xx_tipoimp.FieldName = "xx_tipoimp"
        Me.xx_tipoimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipoimp.Name = "xx_tipoimp"
        Me.xx_tipoimp.NTSRepositoryComboBox = Nothing
        Me.xx_tipoimp.NTSRepositoryItemCheck = Nothing
        Me.xx_tipoimp.NTSRepositoryItemMemo = Nothing
        Me.xx_tipoimp.NTSRepositoryItemText = Nothing
        Me.xx_tipoimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_tipoimp.OptionsFilter.AllowFilter = False
        Me.xx_tipoimp.Visible = True
        Me.xx_tipoimp.VisibleIndex = 34
        '
        'ri_motipork
        '
        Me.ri_motipork.AppearanceCell.Options.UseBackColor = True
        Me.ri_motipork.AppearanceCell.Options.UseTextOptions = True
        Me.ri_motipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_motipork.Caption = "ri_motipork"
        Me.ri_motipork.Enabled = True
        Me.ri_motipork.FieldName = "ri_motipork"
        Me.ri_motipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_motipork.Name = "ri_motipork"
        Me.ri_motipork.NTSRepositoryComboBox = Nothing
        Me.ri_motipork.NTSRepositoryItemCheck = Nothing
        Me.ri_motipork.NTSRepositoryItemMemo = Nothing
        Me.ri_motipork.NTSRepositoryItemText = Nothing
        Me.ri_motipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_motipork.OptionsFilter.AllowFilter = False
        Me.ri_motipork.Visible = True
        Me.ri_motipork.VisibleIndex = 35
        '
        'ri_moanno
        '
        Me.ri_moanno.AppearanceCell.Options.UseBackColor = True
        Me.ri_moanno.AppearanceCell.Options.UseTextOptions = True
        Me.ri_moanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_moanno.Caption = "Anno impegno"
        Me.ri_moanno.Enabled = True
        Me.ri_moanno.FieldName = "ri_moanno"
        Me.ri_moanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_moanno.Name = "ri_moanno"
        Me.ri_moanno.NTSRepositoryComboBox = Nothing
        Me.ri_moanno.NTSRepositoryItemCheck = Nothing
        Me.ri_moanno.NTSRepositoryItemMemo = Nothing
        Me.ri_moanno.NTSRepositoryItemText = Nothing
        Me.ri_moanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_moanno.OptionsFilter.AllowFilter = False
        Me.ri_moanno.Visible = True
        Me.ri_moanno.VisibleIndex = 36
        '
        'ri_moserie
        '
        Me.ri_moserie.AppearanceCell.Options.UseBackColor = True
        Me.ri_moserie.AppearanceCell.Options.UseTextOptions = True
        Me.ri_moserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_moserie.Caption = "Serie impegno"
        Me.ri_moserie.Enabled = True
        Me.ri_moserie.FieldName = "ri_moserie"
        Me.ri_moserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_moserie.Name = "ri_moserie"
        Me.ri_moserie.NTSRepositoryComboBox = Nothing
        Me.ri_moserie.NTSRepositoryItemCheck = Nothing
        Me.ri_moserie.NTSRepositoryItemMemo = Nothing
        Me.ri_moserie.NTSRepositoryItemText = Nothing
        Me.ri_moserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_moserie.OptionsFilter.AllowFilter = False
        Me.ri_moserie.Visible = True
        Me.ri_moserie.VisibleIndex = 37
        '
        'ri_monumord
        '
        Me.ri_monumord.AppearanceCell.Options.UseBackColor = True
        Me.ri_monumord.AppearanceCell.Options.UseTextOptions = True
        Me.ri_monumord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_monumord.Caption = "Numero impegno"
        Me.ri_monumord.Enabled = True
        Me.ri_monumord.FieldName = "ri_monumord"
        Me.ri_monumord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_monumord.Name = "ri_monumord"
        Me.ri_monumord.NTSRepositoryComboBox = Nothing
        Me.ri_monumord.NTSRepositoryItemCheck = Nothing
        Me.ri_monumord.NTSRepositoryItemMemo = Nothing
        Me.ri_monumord.NTSRepositoryItemText = Nothing
        Me.ri_monumord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_monumord.OptionsFilter.AllowFilter = False
        Me.ri_monumord.Visible = True
        Me.ri_monumord.VisibleIndex = 38
        '
        'ri_moriga
        '
        Me.ri_moriga.AppearanceCell.Options.UseBackColor = True
        Me.ri_moriga.AppearanceCell.Options.UseTextOptions = True
        Me.ri_moriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_moriga.Caption = "Riga impegno"
        Me.ri_moriga.Enabled = True
        Me.ri_moriga.FieldName = "ri_moriga"
        Me.ri_moriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_moriga.Name = "ri_moriga"
        Me.ri_moriga.NTSRepositoryComboBox = Nothing
        Me.ri_moriga.NTSRepositoryItemCheck = Nothing
        Me.ri_moriga.NTSRepositoryItemMemo = Nothing
        Me.ri_moriga.NTSRepositoryItemText = Nothing
        Me.ri_moriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_moriga.OptionsFilter.AllowFilter = False
        Me.ri_moriga.Visible = True
        Me.ri_moriga.VisibleIndex = 39
        '
        'xx_tiposcar
        '
        Me.xx_tiposcar.AppearanceCell.Options.UseBackColor = True
        Me.xx_tiposcar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tiposcar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tiposcar.Caption = "Tipo scarico"
        Me.xx_tiposcar.Enabled = True
        Me.xx_tiposcar.FieldName = "xx_tiposcar"
        Me.xx_tiposcar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tiposcar.Name = "xx_tiposcar"
        Me.xx_tiposcar.NTSRepositoryComboBox = Nothing
        Me.xx_tiposcar.NTSRepositoryItemCheck = Nothing
        Me.xx_tiposcar.NTSRepositoryItemMemo = Nothing
        Me.xx_tiposcar.NTSRepositoryItemText = Nothing
        Me.xx_tiposcar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_tiposcar.OptionsFilter.AllowFilter = False
        Me.xx_tiposcar.Visible = True
        Me.xx_tiposcar.VisibleIndex = 40
        '
        'ri_mmtipork
        '
        Me.ri_mmtipork.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmtipork.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmtipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmtipork.Caption = "ri_mmtipork"
        Me.ri_mmtipork.Enabled = True
        Me.ri_mmtipork.FieldName = "ri_mmtipork"
        Me.ri_mmtipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmtipork.Name = "ri_mmtipork"
        Me.ri_mmtipork.NTSRepositoryComboBox = Nothing
        Me.ri_mmtipork.NTSRepositoryItemCheck = Nothing
        Me.ri_mmtipork.NTSRepositoryItemMemo = Nothing
        Me.ri_mmtipork.NTSRepositoryItemText = Nothing
        Me.ri_mmtipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_mmtipork.OptionsFilter.AllowFilter = False
        Me.ri_mmtipork.Visible = True
        Me.ri_mmtipork.VisibleIndex = 41
        '
        'ri_mmanno
        '
        Me.ri_mmanno.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmanno.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmanno.Caption = "Anno scarico"
        Me.ri_mmanno.Enabled = True
        Me.ri_mmanno.FieldName = "ri_mmanno"
        Me.ri_mmanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmanno.Name = "ri_mmanno"
        Me.ri_mmanno.NTSRepositoryComboBox = Nothing
        Me.ri_mmanno.NTSRepositoryItemCheck = Nothing
        Me.ri_mmanno.NTSRepositoryItemMemo = Nothing
        Me.ri_mmanno.NTSRepositoryItemText = Nothing
        Me.ri_mmanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_mmanno.OptionsFilter.AllowFilter = False
        Me.ri_mmanno.Visible = True
        Me.ri_mmanno.VisibleIndex = 42
        '
        'ri_mmserie
        '
        Me.ri_mmserie.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmserie.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmserie.Caption = "Serie scarico"
        Me.ri_mmserie.Enabled = True
        Me.ri_mmserie.FieldName = "ri_mmserie"
        Me.ri_mmserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmserie.Name = "ri_mmserie"
        Me.ri_mmserie.NTSRepositoryComboBox = Nothing
        Me.ri_mmserie.NTSRepositoryItemCheck = Nothing
        Me.ri_mmserie.NTSRepositoryItemMemo = Nothing
        Me.ri_mmserie.NTSRepositoryItemText = Nothing
        Me.ri_mmserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_mmserie.OptionsFilter.AllowFilter = False
        Me.ri_mmserie.Visible = True
        Me.ri_mmserie.VisibleIndex = 43
        '
        'ri_mmnumdoc
        '
        Me.ri_mmnumdoc.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmnumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmnumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmnumdoc.Caption = "Numero scarico"
        Me.ri_mmnumdoc.Enabled = True
        Me.ri_mmnumdoc.FieldName = "ri_mmnumdoc"
        Me.ri_mmnumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmnumdoc.Name = "ri_mmnumdoc"
        Me.ri_mmnumdoc.NTSRepositoryComboBox = Nothing
        Me.ri_mmnumdoc.NTSRepositoryItemCheck = Nothing
        Me.ri_mmnumdoc.NTSRepositoryItemMemo = Nothing
        Me.ri_mmnumdoc.NTSRepositoryItemText = Nothing
        Me.ri_mmnumdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_mmnumdoc.OptionsFilter.AllowFilter = False
        Me.ri_mmnumdoc.Visible = True
        Me.ri_mmnumdoc.VisibleIndex = 44
        '
        'ri_mmriga
        '
        Me.ri_mmriga.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmriga.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmriga.Caption = "Riga scarico"
        Me.ri_mmriga.Enabled = True
        Me.ri_mmriga.FieldName = "ri_mmriga"
        Me.ri_mmriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmriga.Name = "ri_mmriga"
        Me.ri_mmriga.NTSRepositoryComboBox = Nothing
        Me.ri_mmriga.NTSRepositoryItemCheck = Nothing
        Me.ri_mmriga.NTSRepositoryItemMemo = Nothing
        Me.ri_mmriga.NTSRepositoryItemText = Nothing
        Me.ri_mmriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ri_mmriga.OptionsFilter.AllowFilter = False
        Me.ri_mmriga.Visible = True
        Me.ri_mmriga.VisibleIndex = 45
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti})
        Me.NtsBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = False
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 14
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 9
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'FRMCSDET3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(667, 366)
        Me.Controls.Add(Me.grDett)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCSDET3"
        Me.NTSLastControlFocussed = Me.grDett
        Me.Text = "DETTAGLIO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
