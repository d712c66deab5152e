Imports System.ComponentModel

Partial Public Class FRMCRHLFL
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdOk = New SytaVan.NTSButton()
        Me.grFiltri1 = New SytaVan.NTSGrid()
        Me.grvFiltri1 = New SytaVan.NTSGridView()
        Me.xx_nome = New SytaVan.NTSGridColumn()
        Me.xx_valore = New SytaVan.NTSGridColumn()
        Me.cmdLock = New SytaVan.NTSButton()
        Me.ckOttimistico = New SytaVan.NTSCheckBox()
        Me.cmdSelLeads = New SytaVan.NTSButton()
        Me.cbLeadTipo = New SytaVan.NTSComboBox()
        Me.lbTipolead = New SytaVan.NTSLabel()
        Me.edOppLead = New SytaVan.NTSTextBoxNum()
        Me.edCractOpportun = New SytaVan.NTSTextBoxNum()
        Me.lbOppLead = New SytaVan.NTSLabel()
        Me.lbCractOpportun = New SytaVan.NTSLabel()
        Me.tsFiltri = New SytaVan.NTSTabControl()
        Me.NtsTabPage6 = New SytaVan.NTSTabPage()
        Me.pnPersone = New SytaVan.NTSPanel()
        Me.edPersStatus = New SytaVan.NTSTextBoxNum()
        Me.edPersProv = New SytaVan.NTSTextBoxStr()
        Me.edPersCitta = New SytaVan.NTSTextBoxStr()
        Me.edPersCAP = New SytaVan.NTSTextBoxStr()
        Me.edPersFax = New SytaVan.NTSTextBoxStr()
        Me.edPersEmail = New SytaVan.NTSTextBoxStr()
        Me.lbProvincia = New SytaVan.NTSLabel()
        Me.lbCittà = New SytaVan.NTSLabel()
        Me.lbCap = New SytaVan.NTSLabel()
        Me.lbFax = New SytaVan.NTSLabel()
        Me.edPersCellulare = New SytaVan.NTSTextBoxStr()
        Me.lbEmail = New SytaVan.NTSLabel()
        Me.edPersTelefono = New SytaVan.NTSTextBoxStr()
        Me.lbCellulare = New SytaVan.NTSLabel()
        Me.lbTelefono = New SytaVan.NTSLabel()
        Me.edPersReparto = New SytaVan.NTSTextBoxStr()
        Me.lbStatusCommerciale = New SytaVan.NTSLabel()
        Me.edPersDivisione = New SytaVan.NTSTextBoxStr()
        Me.lbReparto = New SytaVan.NTSLabel()
        Me.edPersSede = New SytaVan.NTSTextBoxStr()
        Me.lbDivisione = New SytaVan.NTSLabel()
        Me.edPersCognome = New SytaVan.NTSTextBoxStr()
        Me.lbSede = New SytaVan.NTSLabel()
        Me.lbCognome = New SytaVan.NTSLabel()
        Me.edPersRuolo = New SytaVan.NTSTextBoxStr()
        Me.lbNome = New SytaVan.NTSLabel()
        Me.edPersNome = New SytaVan.NTSTextBoxStr()
        Me.lbRuolo = New SytaVan.NTSLabel()
        Me.NtsTabPage1 = New SytaVan.NTSTabPage()
        Me.pnFiltri1 = New SytaVan.NTSPanel()
        Me.edLeadInlavoraz = New SytaVan.NTSTextBoxStr()
        Me.lbLe_inlavoraz = New SytaVan.NTSLabel()
        Me.edLeadContatto = New SytaVan.NTSTextBoxStr()
        Me.lbContatto = New SytaVan.NTSLabel()
        Me.edLeadOpnome = New SytaVan.NTSTextBoxStr()
        Me.lbLeadOpnome = New SytaVan.NTSLabel()
        Me.lbProv = New SytaVan.NTSLabel()
        Me.edLeadProv = New SytaVan.NTSTextBoxStr()
        Me.edLeadCitta = New SytaVan.NTSTextBoxStr()
        Me.edLeadSiglaric = New SytaVan.NTSTextBoxStr()
        Me.edLeadRagsoc = New SytaVan.NTSTextBoxStr()
        Me.cbLeadPrivacy = New SytaVan.NTSComboBox()
        Me.lbPrivacy = New SytaVan.NTSLabel()
        Me.lbCitta = New SytaVan.NTSLabel()
        Me.lbSiglaric = New SytaVan.NTSLabel()
        Me.lbRagsoc = New SytaVan.NTSLabel()
        Me.lbInteressati = New SytaVan.NTSLabel()
        Me.cbLeadInteressati = New SytaVan.NTSComboBox()
        Me.lbContattati = New SytaVan.NTSLabel()
        Me.cbLeadContattati = New SytaVan.NTSComboBox()
        Me.lbStatus = New SytaVan.NTSLabel()
        Me.cbLeadStatus = New SytaVan.NTSComboBox()
        Me.NtsTabPage3 = New SytaVan.NTSTabPage()
        Me.pnFiltri2 = New SytaVan.NTSPanel()
        Me.fmOppoStatus = New SytaVan.NTSGroupBox()
        Me.ckOppoStatusZ = New SytaVan.NTSCheckBox()
        Me.ckOppoStatusC = New SytaVan.NTSCheckBox()
        Me.ckOppoStatusS = New SytaVan.NTSCheckBox()
        Me.ckOppoStatusO = New SytaVan.NTSCheckBox()
        Me.ckOppoStatusA = New SytaVan.NTSCheckBox()
        Me.ckOppoStatusD = New SytaVan.NTSCheckBox()
        Me.lbOppDataAcreaz = New SytaVan.NTSLabel()
        Me.edOppDataAcreaz = New SytaVan.NTSTextBoxData()
        Me.edOppDataDacreaz = New SytaVan.NTSTextBoxData()
        Me.lbOppDataDacreaz = New SytaVan.NTSLabel()
        Me.lbOppDataA = New SytaVan.NTSLabel()
        Me.edOppDataA = New SytaVan.NTSTextBoxData()
        Me.edOppDataDa = New SytaVan.NTSTextBoxData()
        Me.lbOppDataDa = New SytaVan.NTSLabel()
        Me.edOppOggetto = New SytaVan.NTSTextBoxStr()
        Me.edOppArticolo = New SytaVan.NTSTextBoxStr()
        Me.lbOppOggetto = New SytaVan.NTSLabel()
        Me.lbArticolo = New SytaVan.NTSLabel()
        Me.lbOppConcorrente = New SytaVan.NTSLabel()
        Me.edOppConcorrente = New SytaVan.NTSTextBoxNum()
        Me.NtsTabPage4 = New SytaVan.NTSTabPage()
        Me.pnFiltri3 = New SytaVan.NTSPanel()
        Me.lbCractCampagna = New SytaVan.NTSLabel()
        Me.edCractCampagna = New SytaVan.NTSTextBoxNum()
        Me.cbCractPartecipa = New SytaVan.NTSComboBox()
        Me.lbCractPartecipa = New SytaVan.NTSLabel()
        Me.lbCractDtesecA = New SytaVan.NTSLabel()
        Me.edCractDtesecA = New SytaVan.NTSTextBoxData()
        Me.edCractDtesecDa = New SytaVan.NTSTextBoxData()
        Me.lbCractDtesecDa = New SytaVan.NTSLabel()
        Me.edCractTipatt = New SytaVan.NTSTextBoxNum()
        Me.lbCractDtprevA = New SytaVan.NTSLabel()
        Me.edCractDtprevA = New SytaVan.NTSTextBoxData()
        Me.edCractDtprevDa = New SytaVan.NTSTextBoxData()
        Me.lbCractDtprevDa = New SytaVan.NTSLabel()
        Me.edCractOggetto = New SytaVan.NTSTextBoxStr()
        Me.lbCractOggetto = New SytaVan.NTSLabel()
        Me.lbCractTipatt = New SytaVan.NTSLabel()
        Me.lbCractStatus = New SytaVan.NTSLabel()
        Me.cbCractStatus = New SytaVan.NTSComboBox()
        Me.lbCractLead = New SytaVan.NTSLabel()
        Me.edCractLead = New SytaVan.NTSTextBoxNum()
        Me.NtsTabPage5 = New SytaVan.NTSTabPage()
        Me.pnFiltri4 = New SytaVan.NTSPanel()
        Me.lbOffCampagna = New SytaVan.NTSLabel()
        Me.edOffCampagna = New SytaVan.NTSTextBoxNum()
        Me.cbOffChiuso = New SytaVan.NTSComboBox()
        Me.cbOffRifiutato = New SytaVan.NTSComboBox()
        Me.cbOffAnnullato = New SytaVan.NTSComboBox()
        Me.cbOffRilasciato = New SytaVan.NTSComboBox()
        Me.cbOffConfermato = New SytaVan.NTSComboBox()
        Me.cbOffEvaso = New SytaVan.NTSComboBox()
        Me.lbOffRifiutato = New SytaVan.NTSLabel()
        Me.lbOffAnnullato = New SytaVan.NTSLabel()
        Me.lbOffChiuso = New SytaVan.NTSLabel()
        Me.lbOffRilasciato = New SytaVan.NTSLabel()
        Me.lbOffConfermato = New SytaVan.NTSLabel()
        Me.lbOffEvaso = New SytaVan.NTSLabel()
        Me.lbOffDtscadA = New SytaVan.NTSLabel()
        Me.edOffDtscadA = New SytaVan.NTSTextBoxData()
        Me.edOffDtscadDa = New SytaVan.NTSTextBoxData()
        Me.lbOffDtscadDa = New SytaVan.NTSLabel()
        Me.lbOffDtoffA = New SytaVan.NTSLabel()
        Me.edOffDtoffA = New SytaVan.NTSTextBoxData()
        Me.edOffDtoffDa = New SytaVan.NTSTextBoxData()
        Me.lbOffDtoffDa = New SytaVan.NTSLabel()
        Me.edOffOggetto = New SytaVan.NTSTextBoxStr()
        Me.lbOffOggetto = New SytaVan.NTSLabel()
        Me.lbOffLead = New SytaVan.NTSLabel()
        Me.edOffLead = New SytaVan.NTSTextBoxNum()
        Me.lbOffOpportun = New SytaVan.NTSLabel()
        Me.edOffOpportun = New SytaVan.NTSTextBoxNum()
        Me.NtsTabPage2 = New SytaVan.NTSTabPage()
        Me.pnFiltri5 = New SytaVan.NTSPanel()
        Me.cmdAzzeraFiltri = New SytaVan.NTSButton()
        Me.fmSelezioneDitta = New SytaVan.NTSGroupBox()
        Me.opMultiditta = New SytaVan.NTSRadioButton()
        Me.opCorrente = New SytaVan.NTSRadioButton()
        Me.cmdCaricaFiltri = New SytaVan.NTSButton()
        Me.lbCapogruppo = New SytaVan.NTSLabel()
        Me.lbCampagna = New SytaVan.NTSLabel()
        Me.lbLeadStatusComm = New SytaVan.NTSLabel()
        Me.edLeadCapogruppo = New SytaVan.NTSTextBoxNum()
        Me.edLeadCampagna = New SytaVan.NTSTextBoxNum()
        Me.edLeadStatusComm = New SytaVan.NTSTextBoxNum()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grFiltri1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFiltri1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLeadTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractOpportun.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsFiltri.SuspendLayout()
        Me.NtsTabPage6.SuspendLayout()
        CType(Me.pnPersone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPersone.SuspendLayout()
        CType(Me.edPersStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersCitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersCAP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersCellulare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersTelefono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersReparto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersDivisione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersSede.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersCognome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersRuolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPersNome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pnFiltri1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri1.SuspendLayout()
        CType(Me.edLeadInlavoraz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadContatto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadOpnome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadCitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadSiglaric.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadRagsoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLeadPrivacy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLeadInteressati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLeadContattati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLeadStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage3.SuspendLayout()
        CType(Me.pnFiltri2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri2.SuspendLayout()
        CType(Me.fmOppoStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOppoStatus.SuspendLayout()
        CType(Me.ckOppoStatusZ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOppoStatusC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOppoStatusS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOppoStatusO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOppoStatusA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOppoStatusD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppDataAcreaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppDataDacreaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppDataA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppDataDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppOggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppArticolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOppConcorrente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage4.SuspendLayout()
        CType(Me.pnFiltri3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri3.SuspendLayout()
        CType(Me.edCractCampagna.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCractPartecipa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractDtesecA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractDtesecDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractTipatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractDtprevA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractDtprevDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractOggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCractStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCractLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage5.SuspendLayout()
        CType(Me.pnFiltri4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri4.SuspendLayout()
        CType(Me.edOffCampagna.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOffChiuso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOffRifiutato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOffAnnullato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOffRilasciato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOffConfermato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOffEvaso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffDtscadA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffDtscadDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffDtoffA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffDtoffDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffOggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOffOpportun.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnFiltri5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri5.SuspendLayout()
        CType(Me.fmSelezioneDitta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSelezioneDitta.SuspendLayout()
        CType(Me.opMultiditta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opCorrente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadCapogruppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadCampagna.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLeadStatusComm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(448, 54)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(158, 24)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(448, 26)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(158, 24)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Conferma"
        '
        'grFiltri1
        '
        Me.grFiltri1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grFiltri1.EmbeddedNavigator.Name = ""
        Me.grFiltri1.Location = New System.Drawing.Point(0, 0)
        Me.grFiltri1.MainView = Me.grvFiltri1
        Me.grFiltri1.Name = "grFiltri1"
        Me.grFiltri1.Size = New System.Drawing.Size(428, 278)
        Me.grFiltri1.TabIndex = 6
        Me.grFiltri1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFiltri1})
        '
        'grvFiltri1
        '
        Me.grvFiltri1.ActiveFilterEnabled = False
        Me.grvFiltri1.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvFiltri1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvFiltri1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_nome, Me.xx_valore})
        Me.grvFiltri1.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvFiltri1.Enabled = True
        Me.grvFiltri1.GridControl = Me.grFiltri1
        Me.grvFiltri1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvFiltri1.MinRowHeight = 14
        Me.grvFiltri1.Name = "grvFiltri1"
        Me.grvFiltri1.NTSAllowDelete = True
        Me.grvFiltri1.NTSAllowInsert = True
        Me.grvFiltri1.NTSAllowUpdate = True
        Me.grvFiltri1.NTSMenuContext = Nothing
        Me.grvFiltri1.OptionsCustomization.AllowRowSizing = True
        Me.grvFiltri1.OptionsFilter.AllowFilterEditor = False
        Me.grvFiltri1.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvFiltri1.OptionsNavigation.UseTabKey = False
        Me.grvFiltri1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvFiltri1.OptionsView.ColumnAutoWidth = False
        Me.grvFiltri1.OptionsView.EnableAppearanceEvenRow = True
        Me.grvFiltri1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvFiltri1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvFiltri1.OptionsView.ShowGroupPanel = False
        Me.grvFiltri1.RowHeight = 16
        '
        'xx_nome
        '
        Me.xx_nome.AppearanceCell.Options.UseBackColor = True
        Me.xx_nome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_nome.Caption = "Filtro"
        Me.xx_nome.Enabled = False
        Me.xx_nome.FieldName = "xx_nome"
        Me.xx_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nome.Name = "xx_nome"
        Me.xx_nome.NTSRepositoryComboBox = Nothing
        Me.xx_nome.NTSRepositoryItemCheck = Nothing
        Me.xx_nome.NTSRepositoryItemMemo = Nothing
        Me.xx_nome.NTSRepositoryItemText = Nothing
        Me.xx_nome.OptionsColumn.AllowEdit = False
        Me.xx_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_nome.OptionsColumn.ReadOnly = True
        Me.xx_nome.OptionsFilter.AllowFilter = False
        Me.xx_nome.Visible = True
        Me.xx_nome.VisibleIndex = 0
        Me.xx_nome.Width = 178
        '
        'xx_valore
        '
        Me.xx_valore.AppearanceCell.Options.UseBackColor = True
        Me.xx_valore.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_valore.Caption = "Valore"
        Me.xx_valore.Enabled = True
        Me.xx_valore.FieldName = "xx_valore"
        Me.xx_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valore.Name = "xx_valore"
        Me.xx_valore.NTSRepositoryComboBox = Nothing
        Me.xx_valore.NTSRepositoryItemCheck = Nothing
        Me.xx_valore.NTSRepositoryItemMemo = Nothing
        Me.xx_valore.NTSRepositoryItemText = Nothing
        Me.xx_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_valore.OptionsFilter.AllowFilter = False
        Me.xx_valore.Visible = True
        Me.xx_valore.VisibleIndex = 1
        Me.xx_valore.Width = 300
        '
        'cmdLock
        '
        Me.cmdLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLock.ImageText = ""
        Me.cmdLock.Location = New System.Drawing.Point(317, 284)
        Me.cmdLock.Name = "cmdLock"
        Me.cmdLock.NTSContextMenu = Nothing
        Me.cmdLock.Size = New System.Drawing.Size(111, 20)
        Me.cmdLock.TabIndex = 9
        Me.cmdLock.Text = "Blocca/sblocca filtri"
        '
        'ckOttimistico
        '
        Me.ckOttimistico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckOttimistico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOttimistico.Location = New System.Drawing.Point(448, 165)
        Me.ckOttimistico.Name = "ckOttimistico"
        Me.ckOttimistico.NTSCheckValue = "S"
        Me.ckOttimistico.NTSUnCheckValue = "N"
        Me.ckOttimistico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttimistico.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttimistico.Properties.AutoHeight = False
        Me.ckOttimistico.Properties.Caption = "&Ottimistico"
        Me.ckOttimistico.Size = New System.Drawing.Size(85, 19)
        Me.ckOttimistico.TabIndex = 10
        '
        'cmdSelLeads
        '
        Me.cmdSelLeads.ImageText = ""
        Me.cmdSelLeads.Location = New System.Drawing.Point(314, 280)
        Me.cmdSelLeads.Name = "cmdSelLeads"
        Me.cmdSelLeads.NTSContextMenu = Nothing
        Me.cmdSelLeads.Size = New System.Drawing.Size(111, 22)
        Me.cmdSelLeads.TabIndex = 11
        Me.cmdSelLeads.Text = "&Seleziona leads"
        '
        'cbLeadTipo
        '
        Me.cbLeadTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbLeadTipo.DataSource = Nothing
        Me.cbLeadTipo.DisplayMember = ""
        Me.cbLeadTipo.Location = New System.Drawing.Point(92, 126)
        Me.cbLeadTipo.Name = "cbLeadTipo"
        Me.cbLeadTipo.NTSDbField = ""
        Me.cbLeadTipo.Properties.AutoHeight = False
        Me.cbLeadTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbLeadTipo.Properties.DropDownRows = 30
        Me.cbLeadTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbLeadTipo.SelectedValue = ""
        Me.cbLeadTipo.Size = New System.Drawing.Size(110, 20)
        Me.cbLeadTipo.TabIndex = 12
        Me.cbLeadTipo.ValueMember = ""
        '
        'lbTipolead
        '
        Me.lbTipolead.AutoSize = True
        Me.lbTipolead.BackColor = System.Drawing.Color.Transparent
        Me.lbTipolead.Location = New System.Drawing.Point(5, 129)
        Me.lbTipolead.Name = "lbTipolead"
        Me.lbTipolead.NTSDbField = ""
        Me.lbTipolead.Size = New System.Drawing.Size(52, 13)
        Me.lbTipolead.TabIndex = 13
        Me.lbTipolead.Text = "Visualizza"
        Me.lbTipolead.Tooltip = ""
        Me.lbTipolead.UseMnemonic = False
        '
        'edOppLead
        '
        Me.edOppLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOppLead.EditValue = "0"
        Me.edOppLead.Location = New System.Drawing.Point(159, 56)
        Me.edOppLead.Name = "edOppLead"
        Me.edOppLead.NTSDbField = ""
        Me.edOppLead.NTSFormat = "0"
        Me.edOppLead.NTSForzaVisZoom = False
        Me.edOppLead.NTSOldValue = ""
        Me.edOppLead.Properties.Appearance.Options.UseTextOptions = True
        Me.edOppLead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOppLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOppLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOppLead.Properties.AutoHeight = False
        Me.edOppLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOppLead.Properties.MaxLength = 65536
        Me.edOppLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOppLead.Size = New System.Drawing.Size(94, 20)
        Me.edOppLead.TabIndex = 14
        Me.edOppLead.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOppLead.TextInt = 0
        '
        'edCractOpportun
        '
        Me.edCractOpportun.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCractOpportun.EditValue = "0"
        Me.edCractOpportun.Location = New System.Drawing.Point(92, 110)
        Me.edCractOpportun.Name = "edCractOpportun"
        Me.edCractOpportun.NTSDbField = ""
        Me.edCractOpportun.NTSFormat = "0"
        Me.edCractOpportun.NTSForzaVisZoom = False
        Me.edCractOpportun.NTSOldValue = ""
        Me.edCractOpportun.Properties.Appearance.Options.UseTextOptions = True
        Me.edCractOpportun.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCractOpportun.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCractOpportun.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCractOpportun.Properties.AutoHeight = False
        Me.edCractOpportun.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCractOpportun.Properties.MaxLength = 65536
        Me.edCractOpportun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCractOpportun.Size = New System.Drawing.Size(94, 20)
        Me.edCractOpportun.TabIndex = 15
        Me.edCractOpportun.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edCractOpportun.TextInt = 0
        '
        'lbOppLead
        '
        Me.lbOppLead.AutoSize = True
        Me.lbOppLead.BackColor = System.Drawing.Color.Transparent
        Me.lbOppLead.Location = New System.Drawing.Point(4, 59)
        Me.lbOppLead.Name = "lbOppLead"
        Me.lbOppLead.NTSDbField = ""
        Me.lbOppLead.Size = New System.Drawing.Size(30, 13)
        Me.lbOppLead.TabIndex = 16
        Me.lbOppLead.Text = "Lead"
        Me.lbOppLead.Tooltip = ""
        Me.lbOppLead.UseMnemonic = False
        '
        'lbCractOpportun
        '
        Me.lbCractOpportun.AutoSize = True
        Me.lbCractOpportun.BackColor = System.Drawing.Color.Transparent
        Me.lbCractOpportun.Location = New System.Drawing.Point(5, 113)
        Me.lbCractOpportun.Name = "lbCractOpportun"
        Me.lbCractOpportun.NTSDbField = ""
        Me.lbCractOpportun.Size = New System.Drawing.Size(65, 13)
        Me.lbCractOpportun.TabIndex = 17
        Me.lbCractOpportun.Text = "Opportunità"
        Me.lbCractOpportun.Tooltip = ""
        Me.lbCractOpportun.UseMnemonic = False
        '
        'tsFiltri
        '
        Me.tsFiltri.Location = New System.Drawing.Point(4, 2)
        Me.tsFiltri.Name = "tsFiltri"
        Me.tsFiltri.SelectedTabPage = Me.NtsTabPage1
        Me.tsFiltri.Size = New System.Drawing.Size(437, 336)
        Me.tsFiltri.TabIndex = 18
        Me.tsFiltri.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage3, Me.NtsTabPage4, Me.NtsTabPage5, Me.NtsTabPage6, Me.NtsTabPage2})
        Me.tsFiltri.Text = "NtsTabControl1"
        '
        'NtsTabPage6
        '
        Me.NtsTabPage6.AllowDrop = True
        Me.NtsTabPage6.Controls.Add(Me.pnPersone)
        Me.NtsTabPage6.Enable = True
        Me.NtsTabPage6.Name = "NtsTabPage6"
        Me.NtsTabPage6.Size = New System.Drawing.Size(428, 306)
        Me.NtsTabPage6.Text = "Persone"
        '
        'pnPersone
        '
        Me.pnPersone.AllowDrop = True
        Me.pnPersone.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPersone.Appearance.Options.UseBackColor = True
        Me.pnPersone.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.pnPersone.Controls.Add(Me.edPersStatus)
        Me.pnPersone.Controls.Add(Me.edPersProv)
        Me.pnPersone.Controls.Add(Me.edPersCitta)
        Me.pnPersone.Controls.Add(Me.edPersCAP)
        Me.pnPersone.Controls.Add(Me.edPersFax)
        Me.pnPersone.Controls.Add(Me.edPersEmail)
        Me.pnPersone.Controls.Add(Me.lbProvincia)
        Me.pnPersone.Controls.Add(Me.lbCittà)
        Me.pnPersone.Controls.Add(Me.lbCap)
        Me.pnPersone.Controls.Add(Me.lbFax)
        Me.pnPersone.Controls.Add(Me.edPersCellulare)
        Me.pnPersone.Controls.Add(Me.lbEmail)
        Me.pnPersone.Controls.Add(Me.edPersTelefono)
        Me.pnPersone.Controls.Add(Me.lbCellulare)
        Me.pnPersone.Controls.Add(Me.lbTelefono)
        Me.pnPersone.Controls.Add(Me.edPersReparto)
        Me.pnPersone.Controls.Add(Me.lbStatusCommerciale)
        Me.pnPersone.Controls.Add(Me.edPersDivisione)
        Me.pnPersone.Controls.Add(Me.lbReparto)
        Me.pnPersone.Controls.Add(Me.edPersSede)
        Me.pnPersone.Controls.Add(Me.lbDivisione)
        Me.pnPersone.Controls.Add(Me.edPersCognome)
        Me.pnPersone.Controls.Add(Me.lbSede)
        Me.pnPersone.Controls.Add(Me.lbCognome)
        Me.pnPersone.Controls.Add(Me.edPersRuolo)
        Me.pnPersone.Controls.Add(Me.lbNome)
        Me.pnPersone.Controls.Add(Me.edPersNome)
        Me.pnPersone.Controls.Add(Me.lbRuolo)
        Me.pnPersone.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPersone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPersone.Location = New System.Drawing.Point(0, 0)
        Me.pnPersone.Name = "pnPersone"
        Me.pnPersone.NTSActiveTrasparency = True
        Me.pnPersone.Size = New System.Drawing.Size(428, 306)
        Me.pnPersone.TabIndex = 2
        Me.pnPersone.Text = "NtsPanel1"
        '
        'edPersStatus
        '
        Me.edPersStatus.EditValue = "0"
        Me.edPersStatus.Location = New System.Drawing.Point(83, 152)
        Me.edPersStatus.Name = "edPersStatus"
        Me.edPersStatus.NTSDbField = ""
        Me.edPersStatus.NTSFormat = "0"
        Me.edPersStatus.NTSForzaVisZoom = False
        Me.edPersStatus.NTSOldValue = ""
        Me.edPersStatus.Properties.Appearance.Options.UseTextOptions = True
        Me.edPersStatus.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPersStatus.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersStatus.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersStatus.Properties.AutoHeight = False
        Me.edPersStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersStatus.Properties.MaxLength = 65536
        Me.edPersStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersStatus.Size = New System.Drawing.Size(83, 20)
        Me.edPersStatus.TabIndex = 648
        Me.edPersStatus.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edPersStatus.TextInt = 0
        '
        'edPersProv
        '
        Me.edPersProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersProv.EditValue = ""
        Me.edPersProv.Location = New System.Drawing.Point(382, 272)
        Me.edPersProv.Name = "edPersProv"
        Me.edPersProv.NTSDbField = ""
        Me.edPersProv.NTSForzaVisZoom = False
        Me.edPersProv.NTSOldValue = ""
        Me.edPersProv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersProv.Properties.Appearance.Options.UseBackColor = True
        Me.edPersProv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersProv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersProv.Properties.AutoHeight = False
        Me.edPersProv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersProv.Properties.MaxLength = 65536
        Me.edPersProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersProv.Size = New System.Drawing.Size(36, 20)
        Me.edPersProv.TabIndex = 647
        Me.edPersProv.TextStr = ""
        '
        'edPersCitta
        '
        Me.edPersCitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersCitta.EditValue = ""
        Me.edPersCitta.Location = New System.Drawing.Point(190, 272)
        Me.edPersCitta.Name = "edPersCitta"
        Me.edPersCitta.NTSDbField = ""
        Me.edPersCitta.NTSForzaVisZoom = False
        Me.edPersCitta.NTSOldValue = ""
        Me.edPersCitta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersCitta.Properties.Appearance.Options.UseBackColor = True
        Me.edPersCitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersCitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersCitta.Properties.AutoHeight = False
        Me.edPersCitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersCitta.Properties.MaxLength = 65536
        Me.edPersCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersCitta.Size = New System.Drawing.Size(147, 20)
        Me.edPersCitta.TabIndex = 647
        Me.edPersCitta.TextStr = ""
        '
        'edPersCAP
        '
        Me.edPersCAP.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersCAP.EditValue = ""
        Me.edPersCAP.Location = New System.Drawing.Point(83, 272)
        Me.edPersCAP.Name = "edPersCAP"
        Me.edPersCAP.NTSDbField = ""
        Me.edPersCAP.NTSForzaVisZoom = False
        Me.edPersCAP.NTSOldValue = ""
        Me.edPersCAP.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersCAP.Properties.Appearance.Options.UseBackColor = True
        Me.edPersCAP.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersCAP.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersCAP.Properties.AutoHeight = False
        Me.edPersCAP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersCAP.Properties.MaxLength = 65536
        Me.edPersCAP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersCAP.Size = New System.Drawing.Size(70, 20)
        Me.edPersCAP.TabIndex = 647
        Me.edPersCAP.TextStr = ""
        '
        'edPersFax
        '
        Me.edPersFax.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersFax.EditValue = ""
        Me.edPersFax.Location = New System.Drawing.Point(83, 248)
        Me.edPersFax.Name = "edPersFax"
        Me.edPersFax.NTSDbField = ""
        Me.edPersFax.NTSForzaVisZoom = False
        Me.edPersFax.NTSOldValue = ""
        Me.edPersFax.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersFax.Properties.Appearance.Options.UseBackColor = True
        Me.edPersFax.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersFax.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersFax.Properties.AutoHeight = False
        Me.edPersFax.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersFax.Properties.MaxLength = 65536
        Me.edPersFax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersFax.Size = New System.Drawing.Size(335, 20)
        Me.edPersFax.TabIndex = 647
        Me.edPersFax.TextStr = ""
        '
        'edPersEmail
        '
        Me.edPersEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersEmail.EditValue = ""
        Me.edPersEmail.Location = New System.Drawing.Point(83, 224)
        Me.edPersEmail.Name = "edPersEmail"
        Me.edPersEmail.NTSDbField = ""
        Me.edPersEmail.NTSForzaVisZoom = False
        Me.edPersEmail.NTSOldValue = ""
        Me.edPersEmail.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersEmail.Properties.Appearance.Options.UseBackColor = True
        Me.edPersEmail.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersEmail.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersEmail.Properties.AutoHeight = False
        Me.edPersEmail.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersEmail.Properties.MaxLength = 65536
        Me.edPersEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersEmail.Size = New System.Drawing.Size(335, 20)
        Me.edPersEmail.TabIndex = 647
        Me.edPersEmail.TextStr = ""
        '
        'lbProvincia
        '
        Me.lbProvincia.AutoSize = True
        Me.lbProvincia.BackColor = System.Drawing.Color.Transparent
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
End Class
