Partial Class FRMMGPEAC_F
    Inherits SytaVan.FRM__CHIL

    'Il componente viene richiesto da Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGPEAC_F))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tabPeac = New SytaVan.NTSTabControl()
        Me.NtsTabPage1 = New SytaVan.NTSTabPage()
        Me.pnPeac1 = New SytaVan.NTSPanel()
        Me.lbXx_caurcfs = New SytaVan.NTSLabel()
        Me.edTb_caurcfs = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcfs = New SytaVan.NTSLabel()
        Me.edTb_adatfinivainc3 = New SytaVan.NTSTextBoxData()
        Me.lbTb_aivainc3 = New SytaVan.NTSLabel()
        Me.lbXx_aivainc3 = New SytaVan.NTSLabel()
        Me.edTb_aivainc3 = New SytaVan.NTSTextBoxNum()
        Me.edTb_adatfinivainc2 = New SytaVan.NTSTextBoxData()
        Me.lbXx_aivainc2 = New SytaVan.NTSLabel()
        Me.edTb_aivainc2 = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aivainc2 = New SytaVan.NTSLabel()
        Me.lbXx_caurcarc = New SytaVan.NTSLabel()
        Me.edTb_caurcarc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcarc = New SytaVan.NTSLabel()
        Me.lbXx_caurcfrc = New SytaVan.NTSLabel()
        Me.edTb_caurcfrc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcfrc = New SytaVan.NTSLabel()
        Me.lbXx_caurcnextrc = New SytaVan.NTSLabel()
        Me.edTb_caurcnextrc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcnextrc = New SytaVan.NTSLabel()
        Me.lbXx_caurcftextrc = New SytaVan.NTSLabel()
        Me.edTb_caurcftextrc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcftextrc = New SytaVan.NTSLabel()
        Me.edTb_aiva15 = New SytaVan.NTSTextBoxNum()
        Me.lbXx_caurcnacee = New SytaVan.NTSLabel()
        Me.edTb_caurcnacee = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcnacee = New SytaVan.NTSLabel()
        Me.lbXx_caurcftcee = New SytaVan.NTSLabel()
        Me.edTb_caurcftcee = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcftcee = New SytaVan.NTSLabel()
        Me.lbXx_aiva15 = New SytaVan.NTSLabel()
        Me.lbTb_aiva15 = New SytaVan.NTSLabel()
        Me.lbXx_aivainc = New SytaVan.NTSLabel()
        Me.edTb_aivainc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aivainc = New SytaVan.NTSLabel()
        Me.lbXx_caustomac = New SytaVan.NTSLabel()
        Me.edTb_caustomac = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caustomac = New SytaVan.NTSLabel()
        Me.lbXx_caupag = New SytaVan.NTSLabel()
        Me.edTb_caupag = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caupag = New SytaVan.NTSLabel()
        Me.lbXx_caurcna = New SytaVan.NTSLabel()
        Me.edTb_caurcna = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcna = New SytaVan.NTSLabel()
        Me.lbXx_caurcft = New SytaVan.NTSLabel()
        Me.edTb_caurcft = New SytaVan.NTSTextBoxNum()
        Me.lbTb_caurcft = New SytaVan.NTSLabel()
        Me.NtsTabPage2 = New SytaVan.NTSTabPage()
        Me.pnPeac2 = New SytaVan.NTSPanel()
        Me.fmScorporo = New SytaVan.NTSGroupBox()
        Me.ckTb_ascorpo = New SytaVan.NTSCheckBox()
        Me.edTb_alistin = New SytaVan.NTSTextBoxNum()
        Me.lbTb_alistin = New SytaVan.NTSLabel()
        Me.lbXx_ccdfconv = New SytaVan.NTSLabel()
        Me.edTb_ccdfconv = New SytaVan.NTSTextBoxNum()
        Me.lbTb_ccdfconv = New SytaVan.NTSLabel()
        Me.lbXx_ccdaconv = New SytaVan.NTSLabel()
        Me.edTb_ccdaconv = New SytaVan.NTSTextBoxNum()
        Me.lbTb_ccdaconv = New SytaVan.NTSLabel()
        Me.lbXx_acaumag = New SytaVan.NTSLabel()
        Me.edTb_acaumag = New SytaVan.NTSTextBoxNum()
        Me.lbTb_acaumag = New SytaVan.NTSLabel()
        Me.lbXx_amagazz = New SytaVan.NTSLabel()
        Me.edTb_amagazz = New SytaVan.NTSTextBoxNum()
        Me.lbTb_amagazz = New SytaVan.NTSLabel()
        Me.lbXx_acontro = New SytaVan.NTSLabel()
        Me.edTb_acontro = New SytaVan.NTSTextBoxNum()
        Me.lbTb_acontro = New SytaVan.NTSLabel()
        Me.lbXx_atipobf = New SytaVan.NTSLabel()
        Me.edTb_atipobf = New SytaVan.NTSTextBoxNum()
        Me.lbTb_atipobf = New SytaVan.NTSLabel()
        Me.NtsTabPage3 = New SytaVan.NTSTabPage()
        Me.pnPeac3 = New SytaVan.NTSPanel()
        Me.lbTb_aconabat = New SytaVan.NTSLabel()
        Me.lbXx_acontimba = New SytaVan.NTSLabel()
        Me.edTb_acontimba = New SytaVan.NTSTextBoxNum()
        Me.lbTb_acontimba = New SytaVan.NTSLabel()
        Me.lbXx_aconriac = New SytaVan.NTSLabel()
        Me.edTb_aconriac = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconriac = New SytaVan.NTSLabel()
        Me.lbXx_aconriin = New SytaVan.NTSLabel()
        Me.edTb_aconriin = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconriin = New SytaVan.NTSLabel()
        Me.lbXx_aconribo = New SytaVan.NTSLabel()
        Me.edTb_aconribo = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconribo = New SytaVan.NTSLabel()
        Me.lbXx_aconomag = New SytaVan.NTSLabel()
        Me.edTb_aconomag = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconomag = New SytaVan.NTSLabel()
        Me.lbXx_aconabpa = New SytaVan.NTSLabel()
        Me.edTb_aconabpa = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconabpa = New SytaVan.NTSLabel()
        Me.lbXx_aconabat = New SytaVan.NTSLabel()
        Me.edTb_aconabat = New SytaVan.NTSTextBoxNum()
        Me.lbXx_aconcas = New SytaVan.NTSLabel()
        Me.edTb_aconcas = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconcas = New SytaVan.NTSLabel()
        Me.lbXx_aconcauz = New SytaVan.NTSLabel()
        Me.edTb_aconcauz = New SytaVan.NTSTextBoxNum()
        Me.lbTb_aconcauz = New SytaVan.NTSLabel()
        Me.NtsTabPage4 = New SytaVan.NTSTabPage()
        Me.NtsPanel1 = New SytaVan.NTSPanel()
        Me.lbXx_tipobfrko = New SytaVan.NTSLabel()
        Me.edTb_tipobfrko = New SytaVan.NTSTextBoxNum()
        Me.lbTb_tipobfrko = New SytaVan.NTSLabel()
        Me.lbXx_tipobfrkm = New SytaVan.NTSLabel()
        Me.edTb_tipobfrkm = New SytaVan.NTSTextBoxNum()
        Me.lbTb_tipobfrkm = New SytaVan.NTSLabel()
        Me.lbXx_tipobfrkl = New SytaVan.NTSLabel()
        Me.edTb_tipobfrkl = New SytaVan.NTSTextBoxNum()
        Me.lbTb_tipobfrkl = New SytaVan.NTSLabel()
        Me.lbXx_tipobfrkj = New SytaVan.NTSLabel()
        Me.edTb_tipobfrkj = New SytaVan.NTSTextBoxNum()
        Me.lbTb_tipobfrkj = New SytaVan.NTSLabel()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPeac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPeac.SuspendLayout()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pnPeac1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeac1.SuspendLayout()
        CType(Me.edTb_caurcfs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_adatfinivainc3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aivainc3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_adatfinivainc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aivainc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcarc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcfrc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcnextrc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcftextrc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aiva15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcnacee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcftcee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aivainc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caustomac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caupag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcna.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_caurcft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnPeac2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeac2.SuspendLayout()
        CType(Me.fmScorporo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmScorporo.SuspendLayout()
        CType(Me.ckTb_ascorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_alistin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_ccdfconv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_ccdaconv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acaumag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_amagazz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_atipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage3.SuspendLayout()
        CType(Me.pnPeac3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeac3.SuspendLayout()
        CType(Me.edTb_acontimba.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconriac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconriin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconribo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconomag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconabpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconabat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconcas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_aconcauz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage4.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.edTb_tipobfrko.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipobfrkm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipobfrkl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipobfrkj.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 5
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tlbGuida, DevExpress.XtraBars.BarItem), True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 0
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 1
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 2
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 3
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 4
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tabPeac
        '
        Me.tabPeac.Location = New System.Drawing.Point(5, 32)
        Me.tabPeac.Name = "tabPeac"
        Me.tabPeac.SelectedTabPage = Me.NtsTabPage1
        Me.tabPeac.Size = New System.Drawing.Size(724, 355)
        Me.tabPeac.TabIndex = 1
        Me.tabPeac.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2, Me.NtsTabPage3, Me.NtsTabPage4})
        Me.tabPeac.Text = "NtsTabControl1"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.NtsTabPage1.Appearance.Header.Options.UseFont = True
        Me.NtsTabPage1.Controls.Add(Me.pnPeac1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(715, 325)
        Me.NtsTabPage1.Text = "Pagina &1"
        '
        'pnPeac1
        '
        Me.pnPeac1.AllowDrop = True
        Me.pnPeac1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPeac1.Appearance.Options.UseBackColor = True
        Me.pnPeac1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcfs)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcfs)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcfs)
        Me.pnPeac1.Controls.Add(Me.edTb_adatfinivainc3)
        Me.pnPeac1.Controls.Add(Me.lbTb_aivainc3)
        Me.pnPeac1.Controls.Add(Me.lbXx_aivainc3)
        Me.pnPeac1.Controls.Add(Me.edTb_aivainc3)
        Me.pnPeac1.Controls.Add(Me.edTb_adatfinivainc2)
        Me.pnPeac1.Controls.Add(Me.lbXx_aivainc2)
        Me.pnPeac1.Controls.Add(Me.edTb_aivainc2)
        Me.pnPeac1.Controls.Add(Me.lbTb_aivainc2)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcarc)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcarc)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcarc)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcfrc)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcfrc)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcfrc)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcnextrc)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcnextrc)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcnextrc)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcftextrc)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcftextrc)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcftextrc)
        Me.pnPeac1.Controls.Add(Me.edTb_aiva15)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcnacee)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcnacee)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcnacee)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcftcee)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcftcee)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcftcee)
        Me.pnPeac1.Controls.Add(Me.lbXx_aiva15)
        Me.pnPeac1.Controls.Add(Me.lbTb_aiva15)
        Me.pnPeac1.Controls.Add(Me.lbXx_aivainc)
        Me.pnPeac1.Controls.Add(Me.edTb_aivainc)
        Me.pnPeac1.Controls.Add(Me.lbTb_aivainc)
        Me.pnPeac1.Controls.Add(Me.lbXx_caustomac)
        Me.pnPeac1.Controls.Add(Me.edTb_caustomac)
        Me.pnPeac1.Controls.Add(Me.lbTb_caustomac)
        Me.pnPeac1.Controls.Add(Me.lbXx_caupag)
        Me.pnPeac1.Controls.Add(Me.edTb_caupag)
        Me.pnPeac1.Controls.Add(Me.lbTb_caupag)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcna)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcna)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcna)
        Me.pnPeac1.Controls.Add(Me.lbXx_caurcft)
        Me.pnPeac1.Controls.Add(Me.edTb_caurcft)
        Me.pnPeac1.Controls.Add(Me.lbTb_caurcft)
        Me.pnPeac1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPeac1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPeac1.Location = New System.Drawing.Point(0, 0)
        Me.pnPeac1.Name = "pnPeac1"
        Me.pnPeac1.NTSActiveTrasparency = True
        Me.pnPeac1.Size = New System.Drawing.Size(715, 325)
        Me.pnPeac1.TabIndex = 0
        Me.pnPeac1.Text = "NtsPanel1"
        '
        'lbXx_caurcfs
        '
        Me.lbXx_caurcfs.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcfs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcfs.Location = New System.Drawing.Point(311, 301)
        Me.lbXx_caurcfs.Name = "lbXx_caurcfs"
        Me.lbXx_caurcfs.NTSDbField = ""
        Me.lbXx_caurcfs.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcfs.TabIndex = 137
        Me.lbXx_caurcfs.Tooltip = ""
        Me.lbXx_caurcfs.UseMnemonic = False
        '
        'edTb_caurcfs
        '
        Me.edTb_caurcfs.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcfs.Location = New System.Drawing.Point(236, 301)
        Me.edTb_caurcfs.Name = "edTb_caurcfs"
        Me.edTb_caurcfs.NTSDbField = ""
        Me.edTb_caurcfs.NTSFormat = "0"
        Me.edTb_caurcfs.NTSForzaVisZoom = False
        Me.edTb_caurcfs.NTSOldValue = ""
        Me.edTb_caurcfs.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcfs.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcfs.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcfs.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcfs.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcfs.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcfs.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcfs.Properties.MaxLength = 65536
        Me.edTb_caurcfs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcfs.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcfs.TabIndex = 135
        '
        'lbTb_caurcfs
        '
        Me.lbTb_caurcfs.AutoSize = True
        Me.lbTb_caurcfs.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcfs.Location = New System.Drawing.Point(13, 304)
        Me.lbTb_caurcfs.Name = "lbTb_caurcfs"
        Me.lbTb_caurcfs.NTSDbField = ""
        Me.lbTb_caurcfs.Size = New System.Drawing.Size(184, 13)
        Me.lbTb_caurcfs.TabIndex = 136
        Me.lbTb_caurcfs.Text = "Causale ricevuta fattura Iva differita"
        Me.lbTb_caurcfs.Tooltip = ""
        Me.lbTb_caurcfs.UseMnemonic = False
        '
        'edTb_adatfinivainc3
        '
        Me.edTb_adatfinivainc3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_adatfinivainc3.EditValue = "01/01/1900"
        Me.edTb_adatfinivainc3.Location = New System.Drawing.Point(622, 126)
        Me.edTb_adatfinivainc3.Name = "edTb_adatfinivainc3"
        Me.edTb_adatfinivainc3.NTSDbField = ""
        Me.edTb_adatfinivainc3.NTSForzaVisZoom = False
        Me.edTb_adatfinivainc3.NTSOldValue = ""
        Me.edTb_adatfinivainc3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_adatfinivainc3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_adatfinivainc3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_adatfinivainc3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_adatfinivainc3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_adatfinivainc3.Properties.MaxLength = 65536
        Me.edTb_adatfinivainc3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_adatfinivainc3.Size = New System.Drawing.Size(90, 20)
        Me.edTb_adatfinivainc3.TabIndex = 134
        '
        'lbTb_aivainc3
        '
        Me.lbTb_aivainc3.AutoSize = True
        Me.lbTb_aivainc3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aivainc3.Location = New System.Drawing.Point(13, 129)
        Me.lbTb_aivainc3.Name = "lbTb_aivainc3"
        Me.lbTb_aivainc3.NTSDbField = ""
        Me.lbTb_aivainc3.Size = New System.Drawing.Size(180, 13)
        Me.lbTb_aivainc3.TabIndex = 133
        Me.lbTb_aivainc3.Text = "Codice Iva spese piede 3 / prima del"
        Me.lbTb_aivainc3.Tooltip = ""
        Me.lbTb_aivainc3.UseMnemonic = False
        '
        'lbXx_aivainc3
        '
        Me.lbXx_aivainc3.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aivainc3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aivainc3.Location = New System.Drawing.Point(311, 126)
        Me.lbXx_aivainc3.Name = "lbXx_aivainc3"
        Me.lbXx_aivainc3.NTSDbField = ""
        Me.lbXx_aivainc3.Size = New System.Drawing.Size(305, 20)
        Me.lbXx_aivainc3.TabIndex = 132
        Me.lbXx_aivainc3.Tooltip = ""
        Me.lbXx_aivainc3.UseMnemonic = False
        '
        'edTb_aivainc3
        '
        Me.edTb_aivainc3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aivainc3.Location = New System.Drawing.Point(236, 126)
        Me.edTb_aivainc3.Name = "edTb_aivainc3"
        Me.edTb_aivainc3.NTSDbField = ""
        Me.edTb_aivainc3.NTSFormat = "0"
        Me.edTb_aivainc3.NTSForzaVisZoom = False
        Me.edTb_aivainc3.NTSOldValue = ""
        Me.edTb_aivainc3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aivainc3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aivainc3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aivainc3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aivainc3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aivainc3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aivainc3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aivainc3.Properties.MaxLength = 65536
        Me.edTb_aivainc3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aivainc3.Size = New System.Drawing.Size(69, 20)
        Me.edTb_aivainc3.TabIndex = 131
        '
        'edTb_adatfinivainc2
        '
        Me.edTb_adatfinivainc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_adatfinivainc2.EditValue = "17/09/2011"
        Me.edTb_adatfinivainc2.Location = New System.Drawing.Point(622, 105)
        Me.edTb_adatfinivainc2.Name = "edTb_adatfinivainc2"
        Me.edTb_adatfinivainc2.NTSDbField = ""
        Me.edTb_adatfinivainc2.NTSForzaVisZoom = False
        Me.edTb_adatfinivainc2.NTSOldValue = ""
        Me.edTb_adatfinivainc2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_adatfinivainc2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_adatfinivainc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_adatfinivainc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_adatfinivainc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_adatfinivainc2.Properties.MaxLength = 65536
        Me.edTb_adatfinivainc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_adatfinivainc2.Size = New System.Drawing.Size(90, 20)
        Me.edTb_adatfinivainc2.TabIndex = 130
        '
        'lbXx_aivainc2
        '
        Me.lbXx_aivainc2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aivainc2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aivainc2.Location = New System.Drawing.Point(311, 105)
        Me.lbXx_aivainc2.Name = "lbXx_aivainc2"
        Me.lbXx_aivainc2.NTSDbField = ""
        Me.lbXx_aivainc2.Size = New System.Drawing.Size(305, 20)
        Me.lbXx_aivainc2.TabIndex = 129
        Me.lbXx_aivainc2.Tooltip = ""
        Me.lbXx_aivainc2.UseMnemonic = False
        '
        'edTb_aivainc2
        '
        Me.edTb_aivainc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aivainc2.Location = New System.Drawing.Point(236, 105)
        Me.edTb_aivainc2.Name = "edTb_aivainc2"
        Me.edTb_aivainc2.NTSDbField = ""
        Me.edTb_aivainc2.NTSFormat = "0"
        Me.edTb_aivainc2.NTSForzaVisZoom = False
        Me.edTb_aivainc2.NTSOldValue = ""
        Me.edTb_aivainc2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aivainc2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aivainc2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aivainc2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aivainc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aivainc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aivainc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aivainc2.Properties.MaxLength = 65536
        Me.edTb_aivainc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aivainc2.Size = New System.Drawing.Size(69, 20)
        Me.edTb_aivainc2.TabIndex = 127
        '
        'lbTb_aivainc2
        '
        Me.lbTb_aivainc2.AutoSize = True
        Me.lbTb_aivainc2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aivainc2.Location = New System.Drawing.Point(13, 108)
        Me.lbTb_aivainc2.Name = "lbTb_aivainc2"
        Me.lbTb_aivainc2.NTSDbField = ""
        Me.lbTb_aivainc2.Size = New System.Drawing.Size(180, 13)
        Me.lbTb_aivainc2.TabIndex = 128
        Me.lbTb_aivainc2.Text = "Codice Iva spese piede 2 / prima del"
        Me.lbTb_aivainc2.Tooltip = ""
        Me.lbTb_aivainc2.UseMnemonic = False
        '
        'lbXx_caurcarc
        '
        Me.lbXx_caurcarc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcarc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcarc.Location = New System.Drawing.Point(311, 279)
        Me.lbXx_caurcarc.Name = "lbXx_caurcarc"
        Me.lbXx_caurcarc.NTSDbField = ""
        Me.lbXx_caurcarc.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcarc.TabIndex = 126
        Me.lbXx_caurcarc.Tooltip = ""
        Me.lbXx_caurcarc.UseMnemonic = False
        '
        'edTb_caurcarc
        '
        Me.edTb_caurcarc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcarc.Location = New System.Drawing.Point(236, 279)
        Me.edTb_caurcarc.Name = "edTb_caurcarc"
        Me.edTb_caurcarc.NTSDbField = ""
        Me.edTb_caurcarc.NTSFormat = "0"
        Me.edTb_caurcarc.NTSForzaVisZoom = False
        Me.edTb_caurcarc.NTSOldValue = ""
        Me.edTb_caurcarc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcarc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcarc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcarc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcarc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcarc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcarc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcarc.Properties.MaxLength = 65536
        Me.edTb_caurcarc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcarc.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcarc.TabIndex = 122
        '
        'lbTb_caurcarc
        '
        Me.lbTb_caurcarc.AutoSize = True
        Me.lbTb_caurcarc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcarc.Location = New System.Drawing.Point(13, 282)
        Me.lbTb_caurcarc.Name = "lbTb_caurcarc"
        Me.lbTb_caurcarc.NTSDbField = ""
        Me.lbTb_caurcarc.Size = New System.Drawing.Size(180, 13)
        Me.lbTb_caurcarc.TabIndex = 125
        Me.lbTb_caurcarc.Text = "Causale ricevuta NA reverse charge"
        Me.lbTb_caurcarc.Tooltip = ""
        Me.lbTb_caurcarc.UseMnemonic = False
        '
        'lbXx_caurcfrc
        '
        Me.lbXx_caurcfrc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcfrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcfrc.Location = New System.Drawing.Point(311, 257)
        Me.lbXx_caurcfrc.Name = "lbXx_caurcfrc"
        Me.lbXx_caurcfrc.NTSDbField = ""
        Me.lbXx_caurcfrc.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcfrc.TabIndex = 124
        Me.lbXx_caurcfrc.Tooltip = ""
        Me.lbXx_caurcfrc.UseMnemonic = False
        '
        'edTb_caurcfrc
        '
        Me.edTb_caurcfrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcfrc.Location = New System.Drawing.Point(236, 257)
        Me.edTb_caurcfrc.Name = "edTb_caurcfrc"
        Me.edTb_caurcfrc.NTSDbField = ""
        Me.edTb_caurcfrc.NTSFormat = "0"
        Me.edTb_caurcfrc.NTSForzaVisZoom = False
        Me.edTb_caurcfrc.NTSOldValue = ""
        Me.edTb_caurcfrc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcfrc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcfrc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcfrc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcfrc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcfrc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcfrc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcfrc.Properties.MaxLength = 65536
        Me.edTb_caurcfrc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcfrc.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcfrc.TabIndex = 121
        '
        'lbTb_caurcfrc
        '
        Me.lbTb_caurcfrc.AutoSize = True
        Me.lbTb_caurcfrc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcfrc.Location = New System.Drawing.Point(13, 260)
        Me.lbTb_caurcfrc.Name = "lbTb_caurcfrc"
        Me.lbTb_caurcfrc.NTSDbField = ""
        Me.lbTb_caurcfrc.Size = New System.Drawing.Size(200, 13)
        Me.lbTb_caurcfrc.TabIndex = 123
        Me.lbTb_caurcfrc.Text = "Causale ricevuta fattura reverse charge"
        Me.lbTb_caurcfrc.Tooltip = ""
        Me.lbTb_caurcfrc.UseMnemonic = False
        '
        'lbXx_caurcnextrc
        '
        Me.lbXx_caurcnextrc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcnextrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcnextrc.Location = New System.Drawing.Point(311, 235)
        Me.lbXx_caurcnextrc.Name = "lbXx_caurcnextrc"
        Me.lbXx_caurcnextrc.NTSDbField = ""
        Me.lbXx_caurcnextrc.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcnextrc.TabIndex = 120
        Me.lbXx_caurcnextrc.Tooltip = ""
        Me.lbXx_caurcnextrc.UseMnemonic = False
        '
        'edTb_caurcnextrc
        '
        Me.edTb_caurcnextrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcnextrc.Location = New System.Drawing.Point(236, 235)
        Me.edTb_caurcnextrc.Name = "edTb_caurcnextrc"
        Me.edTb_caurcnextrc.NTSDbField = ""
        Me.edTb_caurcnextrc.NTSFormat = "0"
        Me.edTb_caurcnextrc.NTSForzaVisZoom = False
        Me.edTb_caurcnextrc.NTSOldValue = ""
        Me.edTb_caurcnextrc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcnextrc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcnextrc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcnextrc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcnextrc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcnextrc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcnextrc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcnextrc.Properties.MaxLength = 65536
        Me.edTb_caurcnextrc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcnextrc.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcnextrc.TabIndex = 116
        '
        'lbTb_caurcnextrc
        '
        Me.lbTb_caurcnextrc.AutoSize = True
        Me.lbTb_caurcnextrc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcnextrc.Location = New System.Drawing.Point(13, 238)
        Me.lbTb_caurcnextrc.Name = "lbTb_caurcnextrc"
        Me.lbTb_caurcnextrc.NTSDbField = ""
        Me.lbTb_caurcnextrc.Size = New System.Drawing.Size(150, 13)
        Me.lbTb_caurcnextrc.TabIndex = 119
        Me.lbTb_caurcnextrc.Text = "Causale ricevuta NA extracee"
        Me.lbTb_caurcnextrc.Tooltip = ""
        Me.lbTb_caurcnextrc.UseMnemonic = False
        '
        'lbXx_caurcftextrc
        '
        Me.lbXx_caurcftextrc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcftextrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcftextrc.Location = New System.Drawing.Point(311, 213)
        Me.lbXx_caurcftextrc.Name = "lbXx_caurcftextrc"
        Me.lbXx_caurcftextrc.NTSDbField = ""
        Me.lbXx_caurcftextrc.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcftextrc.TabIndex = 118
        Me.lbXx_caurcftextrc.Tooltip = ""
        Me.lbXx_caurcftextrc.UseMnemonic = False
        '
        'edTb_caurcftextrc
        '
        Me.edTb_caurcftextrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcftextrc.Location = New System.Drawing.Point(236, 213)
        Me.edTb_caurcftextrc.Name = "edTb_caurcftextrc"
        Me.edTb_caurcftextrc.NTSDbField = ""
        Me.edTb_caurcftextrc.NTSFormat = "0"
        Me.edTb_caurcftextrc.NTSForzaVisZoom = False
        Me.edTb_caurcftextrc.NTSOldValue = ""
        Me.edTb_caurcftextrc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcftextrc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcftextrc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcftextrc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcftextrc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcftextrc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcftextrc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcftextrc.Properties.MaxLength = 65536
        Me.edTb_caurcftextrc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcftextrc.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcftextrc.TabIndex = 115
        '
        'lbTb_caurcftextrc
        '
        Me.lbTb_caurcftextrc.AutoSize = True
        Me.lbTb_caurcftextrc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcftextrc.Location = New System.Drawing.Point(13, 216)
        Me.lbTb_caurcftextrc.Name = "lbTb_caurcftextrc"
        Me.lbTb_caurcftextrc.NTSDbField = ""
        Me.lbTb_caurcftextrc.Size = New System.Drawing.Size(170, 13)
        Me.lbTb_caurcftextrc.TabIndex = 117
        Me.lbTb_caurcftextrc.Text = "Causale ricevuta fattura extracee"
        Me.lbTb_caurcftextrc.Tooltip = ""
        Me.lbTb_caurcftextrc.UseMnemonic = False
        '
        'edTb_aiva15
        '
        Me.edTb_aiva15.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aiva15.Location = New System.Drawing.Point(236, 147)
        Me.edTb_aiva15.Name = "edTb_aiva15"
        Me.edTb_aiva15.NTSDbField = ""
        Me.edTb_aiva15.NTSFormat = "0"
        Me.edTb_aiva15.NTSForzaVisZoom = False
        Me.edTb_aiva15.NTSOldValue = ""
        Me.edTb_aiva15.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aiva15.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aiva15.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aiva15.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aiva15.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aiva15.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aiva15.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aiva15.Properties.MaxLength = 65536
        Me.edTb_aiva15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aiva15.Size = New System.Drawing.Size(69, 20)
        Me.edTb_aiva15.TabIndex = 7
        '
        'lbXx_caurcnacee
        '
        Me.lbXx_caurcnacee.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcnacee.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcnacee.Location = New System.Drawing.Point(311, 191)
        Me.lbXx_caurcnacee.Name = "lbXx_caurcnacee"
        Me.lbXx_caurcnacee.NTSDbField = ""
        Me.lbXx_caurcnacee.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcnacee.TabIndex = 114
        Me.lbXx_caurcnacee.Tooltip = ""
        Me.lbXx_caurcnacee.UseMnemonic = False
        '
        'edTb_caurcnacee
        '
        Me.edTb_caurcnacee.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcnacee.Location = New System.Drawing.Point(236, 191)
        Me.edTb_caurcnacee.Name = "edTb_caurcnacee"
        Me.edTb_caurcnacee.NTSDbField = ""
        Me.edTb_caurcnacee.NTSFormat = "0"
        Me.edTb_caurcnacee.NTSForzaVisZoom = False
        Me.edTb_caurcnacee.NTSOldValue = ""
        Me.edTb_caurcnacee.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcnacee.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcnacee.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcnacee.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcnacee.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcnacee.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcnacee.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcnacee.Properties.MaxLength = 65536
        Me.edTb_caurcnacee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcnacee.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcnacee.TabIndex = 10
        '
        'lbTb_caurcnacee
        '
        Me.lbTb_caurcnacee.AutoSize = True
        Me.lbTb_caurcnacee.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcnacee.Location = New System.Drawing.Point(13, 194)
        Me.lbTb_caurcnacee.Name = "lbTb_caurcnacee"
        Me.lbTb_caurcnacee.NTSDbField = ""
        Me.lbTb_caurcnacee.Size = New System.Drawing.Size(184, 13)
        Me.lbTb_caurcnacee.TabIndex = 112
        Me.lbTb_caurcnacee.Text = "Causale ricevuta NA intracomunitaria"
        Me.lbTb_caurcnacee.Tooltip = ""
        Me.lbTb_caurcnacee.UseMnemonic = False
        '
        'lbXx_caurcftcee
        '
        Me.lbXx_caurcftcee.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcftcee.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcftcee.Location = New System.Drawing.Point(311, 169)
        Me.lbXx_caurcftcee.Name = "lbXx_caurcftcee"
        Me.lbXx_caurcftcee.NTSDbField = ""
        Me.lbXx_caurcftcee.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcftcee.TabIndex = 111
        Me.lbXx_caurcftcee.Tooltip = ""
        Me.lbXx_caurcftcee.UseMnemonic = False
        '
        'edTb_caurcftcee
        '
        Me.edTb_caurcftcee.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_caurcftcee.Location = New System.Drawing.Point(236, 169)
        Me.edTb_caurcftcee.Name = "edTb_caurcftcee"
        Me.edTb_caurcftcee.NTSDbField = ""
        Me.edTb_caurcftcee.NTSFormat = "0"
        Me.edTb_caurcftcee.NTSForzaVisZoom = False
        Me.edTb_caurcftcee.NTSOldValue = ""
        Me.edTb_caurcftcee.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcftcee.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcftcee.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcftcee.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcftcee.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcftcee.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcftcee.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcftcee.Properties.MaxLength = 65536
        Me.edTb_caurcftcee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcftcee.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcftcee.TabIndex = 9
        '
        'lbTb_caurcftcee
        '
        Me.lbTb_caurcftcee.AutoSize = True
        Me.lbTb_caurcftcee.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcftcee.Location = New System.Drawing.Point(13, 172)
        Me.lbTb_caurcftcee.Name = "lbTb_caurcftcee"
        Me.lbTb_caurcftcee.NTSDbField = ""
        Me.lbTb_caurcftcee.Size = New System.Drawing.Size(204, 13)
        Me.lbTb_caurcftcee.TabIndex = 109
        Me.lbTb_caurcftcee.Text = "Causale ricevuta fattura intracomunitaria"
        Me.lbTb_caurcftcee.Tooltip = ""
        Me.lbTb_caurcftcee.UseMnemonic = False
        '
        'lbXx_aiva15
        '
        Me.lbXx_aiva15.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aiva15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aiva15.Location = New System.Drawing.Point(311, 147)
        Me.lbXx_aiva15.Name = "lbXx_aiva15"
        Me.lbXx_aiva15.NTSDbField = ""
        Me.lbXx_aiva15.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_aiva15.TabIndex = 105
        Me.lbXx_aiva15.Tooltip = ""
        Me.lbXx_aiva15.UseMnemonic = False
        '
        'lbTb_aiva15
        '
        Me.lbTb_aiva15.AutoSize = True
        Me.lbTb_aiva15.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aiva15.Location = New System.Drawing.Point(13, 150)
        Me.lbTb_aiva15.Name = "lbTb_aiva15"
        Me.lbTb_aiva15.NTSDbField = ""
        Me.lbTb_aiva15.Size = New System.Drawing.Size(138, 13)
        Me.lbTb_aiva15.TabIndex = 103
        Me.lbTb_aiva15.Text = "Codice IVA Escl. Articolo 15"
        Me.lbTb_aiva15.Tooltip = ""
        Me.lbTb_aiva15.UseMnemonic = False
        '
        'lbXx_aivainc
        '
        Me.lbXx_aivainc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aivainc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aivainc.Location = New System.Drawing.Point(311, 84)
        Me.lbXx_aivainc.Name = "lbXx_aivainc"
        Me.lbXx_aivainc.NTSDbField = ""
        Me.lbXx_aivainc.Size = New System.Drawing.Size(305, 20)
        Me.lbXx_aivainc.TabIndex = 102
        Me.lbXx_aivainc.Tooltip = ""
        Me.lbXx_aivainc.UseMnemonic = False
        '
        'edTb_aivainc
        '
        Me.edTb_aivainc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aivainc.Location = New System.Drawing.Point(236, 84)
        Me.edTb_aivainc.Name = "edTb_aivainc"
        Me.edTb_aivainc.NTSDbField = ""
        Me.edTb_aivainc.NTSFormat = "0"
        Me.edTb_aivainc.NTSForzaVisZoom = False
        Me.edTb_aivainc.NTSOldValue = ""
        Me.edTb_aivainc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aivainc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aivainc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aivainc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aivainc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aivainc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aivainc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aivainc.Properties.MaxLength = 65536
        Me.edTb_aivainc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aivainc.Size = New System.Drawing.Size(69, 20)
        Me.edTb_aivainc.TabIndex = 6
        '
        'lbTb_aivainc
        '
        Me.lbTb_aivainc.AutoSize = True
        Me.lbTb_aivainc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aivainc.Location = New System.Drawing.Point(13, 87)
        Me.lbTb_aivainc.Name = "lbTb_aivainc"
        Me.lbTb_aivainc.NTSDbField = ""
        Me.lbTb_aivainc.Size = New System.Drawing.Size(173, 13)
        Me.lbTb_aivainc.TabIndex = 100
        Me.lbTb_aivainc.Text = "Codice Iva spese piede predefinito"
        Me.lbTb_aivainc.Tooltip = ""
        Me.lbTb_aivainc.UseMnemonic = False
        '
        'lbXx_caustomac
        '
        Me.lbXx_caustomac.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caustomac.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caustomac.Location = New System.Drawing.Point(311, 63)
        Me.lbXx_caustomac.Name = "lbXx_caustomac"
        Me.lbXx_caustomac.NTSDbField = ""
        Me.lbXx_caustomac.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caustomac.TabIndex = 99
        Me.lbXx_caustomac.Tooltip = ""
        Me.lbXx_caustomac.UseMnemonic = False
        '
        'edTb_caustomac
        '
        Me.edTb_caustomac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caustomac.Location = New System.Drawing.Point(236, 63)
        Me.edTb_caustomac.Name = "edTb_caustomac"
        Me.edTb_caustomac.NTSDbField = ""
        Me.edTb_caustomac.NTSFormat = "0"
        Me.edTb_caustomac.NTSForzaVisZoom = False
        Me.edTb_caustomac.NTSOldValue = ""
        Me.edTb_caustomac.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caustomac.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caustomac.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caustomac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caustomac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caustomac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caustomac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caustomac.Properties.MaxLength = 65536
        Me.edTb_caustomac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caustomac.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caustomac.TabIndex = 5
        '
        'lbTb_caustomac
        '
        Me.lbTb_caustomac.AutoSize = True
        Me.lbTb_caustomac.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caustomac.Location = New System.Drawing.Point(13, 66)
        Me.lbTb_caustomac.Name = "lbTb_caustomac"
        Me.lbTb_caustomac.NTSDbField = ""
        Me.lbTb_caustomac.Size = New System.Drawing.Size(119, 13)
        Me.lbTb_caustomac.TabIndex = 97
        Me.lbTb_caustomac.Text = "Causale Storno Omaggi"
        Me.lbTb_caustomac.Tooltip = ""
        Me.lbTb_caustomac.UseMnemonic = False
        '
        'lbXx_caupag
        '
        Me.lbXx_caupag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caupag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caupag.Location = New System.Drawing.Point(311, 42)
        Me.lbXx_caupag.Name = "lbXx_caupag"
        Me.lbXx_caupag.NTSDbField = ""
        Me.lbXx_caupag.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caupag.TabIndex = 96
        Me.lbXx_caupag.Tooltip = ""
        Me.lbXx_caupag.UseMnemonic = False
        '
        'edTb_caupag
        '
        Me.edTb_caupag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caupag.Location = New System.Drawing.Point(236, 42)
        Me.edTb_caupag.Name = "edTb_caupag"
        Me.edTb_caupag.NTSDbField = ""
        Me.edTb_caupag.NTSFormat = "0"
        Me.edTb_caupag.NTSForzaVisZoom = False
        Me.edTb_caupag.NTSOldValue = ""
        Me.edTb_caupag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caupag.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caupag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caupag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caupag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caupag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caupag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caupag.Properties.MaxLength = 65536
        Me.edTb_caupag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caupag.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caupag.TabIndex = 4
        '
        'lbTb_caupag
        '
        Me.lbTb_caupag.AutoSize = True
        Me.lbTb_caupag.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caupag.Location = New System.Drawing.Point(13, 45)
        Me.lbTb_caupag.Name = "lbTb_caupag"
        Me.lbTb_caupag.NTSDbField = ""
        Me.lbTb_caupag.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_caupag.TabIndex = 94
        Me.lbTb_caupag.Text = "Causale Pagamento"
        Me.lbTb_caupag.Tooltip = ""
        Me.lbTb_caupag.UseMnemonic = False
        '
        'lbXx_caurcna
        '
        Me.lbXx_caurcna.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcna.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcna.Location = New System.Drawing.Point(311, 21)
        Me.lbXx_caurcna.Name = "lbXx_caurcna"
        Me.lbXx_caurcna.NTSDbField = ""
        Me.lbXx_caurcna.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcna.TabIndex = 93
        Me.lbXx_caurcna.Tooltip = ""
        Me.lbXx_caurcna.UseMnemonic = False
        '
        'edTb_caurcna
        '
        Me.edTb_caurcna.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcna.Location = New System.Drawing.Point(236, 21)
        Me.edTb_caurcna.Name = "edTb_caurcna"
        Me.edTb_caurcna.NTSDbField = ""
        Me.edTb_caurcna.NTSFormat = "0"
        Me.edTb_caurcna.NTSForzaVisZoom = False
        Me.edTb_caurcna.NTSOldValue = ""
        Me.edTb_caurcna.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcna.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcna.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcna.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcna.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcna.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcna.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcna.Properties.MaxLength = 65536
        Me.edTb_caurcna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcna.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcna.TabIndex = 3
        '
        'lbTb_caurcna
        '
        Me.lbTb_caurcna.AutoSize = True
        Me.lbTb_caurcna.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcna.Location = New System.Drawing.Point(13, 24)
        Me.lbTb_caurcna.Name = "lbTb_caurcna"
        Me.lbTb_caurcna.NTSDbField = ""
        Me.lbTb_caurcna.Size = New System.Drawing.Size(164, 13)
        Me.lbTb_caurcna.TabIndex = 91
        Me.lbTb_caurcna.Text = "Causale Ricevuta Note Accredito"
        Me.lbTb_caurcna.Tooltip = ""
        Me.lbTb_caurcna.UseMnemonic = False
        '
        'lbXx_caurcft
        '
        Me.lbXx_caurcft.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcft.Location = New System.Drawing.Point(311, 0)
        Me.lbXx_caurcft.Name = "lbXx_caurcft"
        Me.lbXx_caurcft.NTSDbField = ""
        Me.lbXx_caurcft.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_caurcft.TabIndex = 90
        Me.lbXx_caurcft.Tooltip = ""
        Me.lbXx_caurcft.UseMnemonic = False
        '
        'edTb_caurcft
        '
        Me.edTb_caurcft.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcft.Location = New System.Drawing.Point(236, 0)
        Me.edTb_caurcft.Name = "edTb_caurcft"
        Me.edTb_caurcft.NTSDbField = ""
        Me.edTb_caurcft.NTSFormat = "0"
        Me.edTb_caurcft.NTSForzaVisZoom = False
        Me.edTb_caurcft.NTSOldValue = ""
        Me.edTb_caurcft.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcft.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcft.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_caurcft.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_caurcft.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_caurcft.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_caurcft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_caurcft.Properties.MaxLength = 65536
        Me.edTb_caurcft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_caurcft.Size = New System.Drawing.Size(69, 20)
        Me.edTb_caurcft.TabIndex = 2
        '
        'lbTb_caurcft
        '
        Me.lbTb_caurcft.AutoSize = True
        Me.lbTb_caurcft.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_caurcft.Location = New System.Drawing.Point(13, 3)
        Me.lbTb_caurcft.Name = "lbTb_caurcft"
        Me.lbTb_caurcft.NTSDbField = ""
        Me.lbTb_caurcft.Size = New System.Drawing.Size(145, 13)
        Me.lbTb_caurcft.TabIndex = 81
        Me.lbTb_caurcft.Text = "Causale Ricevimento Fatture"
        Me.lbTb_caurcft.Tooltip = ""
        Me.lbTb_caurcft.UseMnemonic = False
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pnPeac2)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(715, 325)
        Me.NtsTabPage2.Text = "Pagina &2"
        '
        'pnPeac2
        '
        Me.pnPeac2.AllowDrop = True
        Me.pnPeac2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPeac2.Appearance.Options.UseBackColor = True
        Me.pnPeac2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPeac2.Controls.Add(Me.fmScorporo)
        Me.pnPeac2.Controls.Add(Me.edTb_alistin)
        Me.pnPeac2.Controls.Add(Me.lbTb_alistin)
        Me.pnPeac2.Controls.Add(Me.lbXx_ccdfconv)
        Me.pnPeac2.Controls.Add(Me.edTb_ccdfconv)
        Me.pnPeac2.Controls.Add(Me.lbTb_ccdfconv)
        Me.pnPeac2.Controls.Add(Me.lbXx_ccdaconv)
        Me.pnPeac2.Controls.Add(Me.edTb_ccdaconv)
        Me.pnPeac2.Controls.Add(Me.lbTb_ccdaconv)
        Me.pnPeac2.Controls.Add(Me.lbXx_acaumag)
        Me.pnPeac2.Controls.Add(Me.edTb_acaumag)
        Me.pnPeac2.Controls.Add(Me.lbTb_acaumag)
        Me.pnPeac2.Controls.Add(Me.lbXx_amagazz)
        Me.pnPeac2.Controls.Add(Me.edTb_amagazz)
        Me.pnPeac2.Controls.Add(Me.lbTb_amagazz)
        Me.pnPeac2.Controls.Add(Me.lbXx_acontro)
        Me.pnPeac2.Controls.Add(Me.edTb_acontro)
        Me.pnPeac2.Controls.Add(Me.lbTb_acontro)
        Me.pnPeac2.Controls.Add(Me.lbXx_atipobf)
        Me.pnPeac2.Controls.Add(Me.edTb_atipobf)
        Me.pnPeac2.Controls.Add(Me.lbTb_atipobf)
        Me.pnPeac2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPeac2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPeac2.Location = New System.Drawing.Point(0, 0)
        Me.pnPeac2.Name = "pnPeac2"
        Me.pnPeac2.NTSActiveTrasparency = True
        Me.pnPeac2.Size = New System.Drawing.Size(715, 325)
        Me.pnPeac2.TabIndex = 0
        Me.pnPeac2.Text = "NtsPanel1"
        '
        'fmScorporo
        '
        Me.fmScorporo.AllowDrop = True
        Me.fmScorporo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmScorporo.Appearance.Options.UseBackColor = True
        Me.fmScorporo.Controls.Add(Me.ckTb_ascorpo)
        Me.fmScorporo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fmScorporo.Location = New System.Drawing.Point(526, 149)
        Me.fmScorporo.Name = "fmScorporo"
        Me.fmScorporo.ShowCaption = False
        Me.fmScorporo.Size = New System.Drawing.Size(186, 28)
        Me.fmScorporo.TabIndex = 117
        '
        'ckTb_ascorpo
        '
        Me.ckTb_ascorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTb_ascorpo.Location = New System.Drawing.Point(5, 5)
        Me.ckTb_ascorpo.Name = "ckTb_ascorpo"
        Me.ckTb_ascorpo.NTSCheckValue = "S"
        Me.ckTb_ascorpo.NTSUnCheckValue = "N"
        Me.ckTb_ascorpo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTb_ascorpo.Properties.Appearance.Options.UseBackColor = True
        Me.ckTb_ascorpo.Properties.Caption = "&Scorporo in Testata Bolla"
        Me.ckTb_ascorpo.Size = New System.Drawing.Size(156, 19)
        Me.ckTb_ascorpo.TabIndex = 0
        '
        'edTb_alistin
        '
        Me.edTb_alistin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_alistin.Location = New System.Drawing.Point(236, 135)
        Me.edTb_alistin.Name = "edTb_alistin"
        Me.edTb_alistin.NTSDbField = ""
        Me.edTb_alistin.NTSFormat = "0"
        Me.edTb_alistin.NTSForzaVisZoom = False
        Me.edTb_alistin.NTSOldValue = ""
        Me.edTb_alistin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_alistin.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_alistin.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_alistin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_alistin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_alistin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_alistin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_alistin.Properties.MaxLength = 65536
        Me.edTb_alistin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_alistin.Size = New System.Drawing.Size(69, 20)
        Me.edTb_alistin.TabIndex = 1
        '
        'lbTb_alistin
        '
        Me.lbTb_alistin.AutoSize = True
        Me.lbTb_alistin.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_alistin.Location = New System.Drawing.Point(13, 138)
        Me.lbTb_alistin.Name = "lbTb_alistin"
        Me.lbTb_alistin.NTSDbField = ""
        Me.lbTb_alistin.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_alistin.TabIndex = 113
        Me.lbTb_alistin.Text = "Listino Testata Bolla"
        Me.lbTb_alistin.Tooltip = ""
        Me.lbTb_alistin.UseMnemonic = False
        '
        'lbXx_ccdfconv
        '
        Me.lbXx_ccdfconv.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_ccdfconv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_ccdfconv.Location = New System.Drawing.Point(311, 113)
        Me.lbXx_ccdfconv.Name = "lbXx_ccdfconv"
        Me.lbXx_ccdfconv.NTSDbField = ""
        Me.lbXx_ccdfconv.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_ccdfconv.TabIndex = 111
        Me.lbXx_ccdfconv.Tooltip = ""
        Me.lbXx_ccdfconv.UseMnemonic = False
        '
        'edTb_ccdfconv
        '
        Me.edTb_ccdfconv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_ccdfconv.Location = New System.Drawing.Point(236, 113)
        Me.edTb_ccdfconv.Name = "edTb_ccdfconv"
        Me.edTb_ccdfconv.NTSDbField = ""
        Me.edTb_ccdfconv.NTSFormat = "0"
        Me.edTb_ccdfconv.NTSForzaVisZoom = False
        Me.edTb_ccdfconv.NTSOldValue = ""
        Me.edTb_ccdfconv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_ccdfconv.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_ccdfconv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_ccdfconv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_ccdfconv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_ccdfconv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_ccdfconv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_ccdfconv.Properties.MaxLength = 65536
        Me.edTb_ccdfconv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_ccdfconv.Size = New System.Drawing.Size(69, 20)
        Me.edTb_ccdfconv.TabIndex = 17
        '
        'lbTb_ccdfconv
        '
        Me.lbTb_ccdfconv.AutoSize = True
        Me.lbTb_ccdfconv.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_ccdfconv.Location = New System.Drawing.Point(13, 116)
        Me.lbTb_ccdfconv.Name = "lbTb_ccdfconv"
        Me.lbTb_ccdfconv.NTSDbField = ""
        Me.lbTb_ccdfconv.Size = New System.Drawing.Size(217, 13)
        Me.lbTb_ccdfconv.TabIndex = 110
        Me.lbTb_ccdfconv.Text = "Conto contropartita Ricavi spese accessorie"
        Me.lbTb_ccdfconv.Tooltip = ""
        Me.lbTb_ccdfconv.UseMnemonic = False
        '
        'lbXx_ccdaconv
        '
        Me.lbXx_ccdaconv.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_ccdaconv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_ccdaconv.Location = New System.Drawing.Point(311, 91)
        Me.lbXx_ccdaconv.Name = "lbXx_ccdaconv"
        Me.lbXx_ccdaconv.NTSDbField = ""
        Me.lbXx_ccdaconv.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_ccdaconv.TabIndex = 105
        Me.lbXx_ccdaconv.Tooltip = ""
        Me.lbXx_ccdaconv.UseMnemonic = False
        '
        'edTb_ccdaconv
        '
        Me.edTb_ccdaconv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_ccdaconv.Location = New System.Drawing.Point(236, 91)
        Me.edTb_ccdaconv.Name = "edTb_ccdaconv"
        Me.edTb_ccdaconv.NTSDbField = ""
        Me.edTb_ccdaconv.NTSFormat = "0"
        Me.edTb_ccdaconv.NTSForzaVisZoom = False
        Me.edTb_ccdaconv.NTSOldValue = ""
        Me.edTb_ccdaconv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_ccdaconv.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_ccdaconv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_ccdaconv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_ccdaconv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_ccdaconv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_ccdaconv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_ccdaconv.Properties.MaxLength = 65536
        Me.edTb_ccdaconv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_ccdaconv.Size = New System.Drawing.Size(69, 20)
        Me.edTb_ccdaconv.TabIndex = 1
        '
        'lbTb_ccdaconv
        '
        Me.lbTb_ccdaconv.AutoSize = True
        Me.lbTb_ccdaconv.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_ccdaconv.Location = New System.Drawing.Point(13, 94)
        Me.lbTb_ccdaconv.Name = "lbTb_ccdaconv"
        Me.lbTb_ccdaconv.NTSDbField = ""
        Me.lbTb_ccdaconv.Size = New System.Drawing.Size(198, 13)
        Me.lbTb_ccdaconv.TabIndex = 104
        Me.lbTb_ccdaconv.Text = "Contropartita diff. attive di conversione"
        Me.lbTb_ccdaconv.Tooltip = ""
        Me.lbTb_ccdaconv.UseMnemonic = False
        '
        'lbXx_acaumag
        '
        Me.lbXx_acaumag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acaumag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acaumag.Location = New System.Drawing.Point(311, 69)
        Me.lbXx_acaumag.Name = "lbXx_acaumag"
        Me.lbXx_acaumag.NTSDbField = ""
        Me.lbXx_acaumag.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_acaumag.TabIndex = 102
        Me.lbXx_acaumag.Tooltip = ""
        Me.lbXx_acaumag.UseMnemonic = False
        '
        'edTb_acaumag
        '
        Me.edTb_acaumag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acaumag.Location = New System.Drawing.Point(236, 69)
        Me.edTb_acaumag.Name = "edTb_acaumag"
        Me.edTb_acaumag.NTSDbField = ""
        Me.edTb_acaumag.NTSFormat = "0"
        Me.edTb_acaumag.NTSForzaVisZoom = False
        Me.edTb_acaumag.NTSOldValue = ""
        Me.edTb_acaumag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acaumag.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acaumag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acaumag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acaumag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acaumag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acaumag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acaumag.Properties.MaxLength = 65536
        Me.edTb_acaumag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acaumag.Size = New System.Drawing.Size(69, 20)
        Me.edTb_acaumag.TabIndex = 14
        '
        'lbTb_acaumag
        '
        Me.lbTb_acaumag.AutoSize = True
        Me.lbTb_acaumag.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acaumag.Location = New System.Drawing.Point(13, 72)
        Me.lbTb_acaumag.Name = "lbTb_acaumag"
        Me.lbTb_acaumag.NTSDbField = ""
        Me.lbTb_acaumag.Size = New System.Drawing.Size(174, 13)
        Me.lbTb_acaumag.TabIndex = 101
        Me.lbTb_acaumag.Text = "Causale di Magazzino Testata Bolla"
        Me.lbTb_acaumag.Tooltip = ""
        Me.lbTb_acaumag.UseMnemonic = False
        '
        'lbXx_amagazz
        '
        Me.lbXx_amagazz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_amagazz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_amagazz.Location = New System.Drawing.Point(311, 47)
        Me.lbXx_amagazz.Name = "lbXx_amagazz"
        Me.lbXx_amagazz.NTSDbField = ""
        Me.lbXx_amagazz.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_amagazz.TabIndex = 99
        Me.lbXx_amagazz.Tooltip = ""
        Me.lbXx_amagazz.UseMnemonic = False
        '
        'edTb_amagazz
        '
        Me.edTb_amagazz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_amagazz.Location = New System.Drawing.Point(236, 47)
        Me.edTb_amagazz.Name = "edTb_amagazz"
        Me.edTb_amagazz.NTSDbField = ""
        Me.edTb_amagazz.NTSFormat = "0"
        Me.edTb_amagazz.NTSForzaVisZoom = False
        Me.edTb_amagazz.NTSOldValue = ""
        Me.edTb_amagazz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_amagazz.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_amagazz.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_amagazz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_amagazz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_amagazz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_amagazz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_amagazz.Properties.MaxLength = 65536
        Me.edTb_amagazz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_amagazz.Size = New System.Drawing.Size(69, 20)
        Me.edTb_amagazz.TabIndex = 13
        '
        'lbTb_amagazz
        '
        Me.lbTb_amagazz.AutoSize = True
        Me.lbTb_amagazz.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_amagazz.Location = New System.Drawing.Point(13, 50)
        Me.lbTb_amagazz.Name = "lbTb_amagazz"
        Me.lbTb_amagazz.NTSDbField = ""
        Me.lbTb_amagazz.Size = New System.Drawing.Size(166, 13)
        Me.lbTb_amagazz.TabIndex = 98
        Me.lbTb_amagazz.Text = "Magazzino di Carico Testata Bolla"
        Me.lbTb_amagazz.Tooltip = ""
        Me.lbTb_amagazz.UseMnemonic = False
        '
        'lbXx_acontro
        '
        Me.lbXx_acontro.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontro.Location = New System.Drawing.Point(311, 27)
        Me.lbXx_acontro.Name = "lbXx_acontro"
        Me.lbXx_acontro.NTSDbField = ""
        Me.lbXx_acontro.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_acontro.TabIndex = 96
        Me.lbXx_acontro.Tooltip = ""
        Me.lbXx_acontro.UseMnemonic = False
        '
        'edTb_acontro
        '
        Me.edTb_acontro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontro.Location = New System.Drawing.Point(236, 25)
        Me.edTb_acontro.Name = "edTb_acontro"
        Me.edTb_acontro.NTSDbField = ""
        Me.edTb_acontro.NTSFormat = "0"
        Me.edTb_acontro.NTSForzaVisZoom = False
        Me.edTb_acontro.NTSOldValue = ""
        Me.edTb_acontro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontro.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontro.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontro.Properties.MaxLength = 65536
        Me.edTb_acontro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontro.Size = New System.Drawing.Size(69, 20)
        Me.edTb_acontro.TabIndex = 12
        '
        'lbTb_acontro
        '
        Me.lbTb_acontro.AutoSize = True
        Me.lbTb_acontro.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontro.Location = New System.Drawing.Point(13, 28)
        Me.lbTb_acontro.Name = "lbTb_acontro"
        Me.lbTb_acontro.NTSDbField = ""
        Me.lbTb_acontro.Size = New System.Drawing.Size(137, 13)
        Me.lbTb_acontro.TabIndex = 95
        Me.lbTb_acontro.Text = "Contropartita Testata Bolla"
        Me.lbTb_acontro.Tooltip = ""
        Me.lbTb_acontro.UseMnemonic = False
        '
        'lbXx_atipobf
        '
        Me.lbXx_atipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_atipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_atipobf.Location = New System.Drawing.Point(311, 3)
        Me.lbXx_atipobf.Name = "lbXx_atipobf"
        Me.lbXx_atipobf.NTSDbField = ""
        Me.lbXx_atipobf.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_atipobf.TabIndex = 93
        Me.lbXx_atipobf.Tooltip = ""
        Me.lbXx_atipobf.UseMnemonic = False
        '
        'edTb_atipobf
        '
        Me.edTb_atipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_atipobf.Location = New System.Drawing.Point(236, 3)
        Me.edTb_atipobf.Name = "edTb_atipobf"
        Me.edTb_atipobf.NTSDbField = ""
        Me.edTb_atipobf.NTSFormat = "0"
        Me.edTb_atipobf.NTSForzaVisZoom = False
        Me.edTb_atipobf.NTSOldValue = ""
        Me.edTb_atipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_atipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_atipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_atipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_atipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_atipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_atipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_atipobf.Properties.MaxLength = 65536
        Me.edTb_atipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_atipobf.Size = New System.Drawing.Size(69, 20)
        Me.edTb_atipobf.TabIndex = 11
        '
        'lbTb_atipobf
        '
        Me.lbTb_atipobf.AutoSize = True
        Me.lbTb_atipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_atipobf.Location = New System.Drawing.Point(13, 6)
        Me.lbTb_atipobf.Name = "lbTb_atipobf"
        Me.lbTb_atipobf.NTSDbField = ""
        Me.lbTb_atipobf.Size = New System.Drawing.Size(142, 13)
        Me.lbTb_atipobf.TabIndex = 92
        Me.lbTb_atipobf.Text = "Tipo Bolla/Fattura Test.Bolla"
        Me.lbTb_atipobf.Tooltip = ""
        Me.lbTb_atipobf.UseMnemonic = False
        '
        'NtsTabPage3
        '
        Me.NtsTabPage3.AllowDrop = True
        Me.NtsTabPage3.Controls.Add(Me.pnPeac3)
        Me.NtsTabPage3.Enable = True
        Me.NtsTabPage3.Name = "NtsTabPage3"
        Me.NtsTabPage3.Size = New System.Drawing.Size(715, 325)
        Me.NtsTabPage3.Text = "Pagina &3"
        '
        'pnPeac3
        '
        Me.pnPeac3.AllowDrop = True
        Me.pnPeac3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPeac3.Appearance.Options.UseBackColor = True
        Me.pnPeac3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPeac3.Controls.Add(Me.lbTb_aconabat)
        Me.pnPeac3.Controls.Add(Me.lbXx_acontimba)
        Me.pnPeac3.Controls.Add(Me.edTb_acontimba)
        Me.pnPeac3.Controls.Add(Me.lbTb_acontimba)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconriac)
        Me.pnPeac3.Controls.Add(Me.edTb_aconriac)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconriac)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconriin)
        Me.pnPeac3.Controls.Add(Me.edTb_aconriin)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconriin)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconribo)
        Me.pnPeac3.Controls.Add(Me.edTb_aconribo)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconribo)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconomag)
        Me.pnPeac3.Controls.Add(Me.edTb_aconomag)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconomag)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconabpa)
        Me.pnPeac3.Controls.Add(Me.edTb_aconabpa)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconabpa)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconabat)
        Me.pnPeac3.Controls.Add(Me.edTb_aconabat)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconcas)
        Me.pnPeac3.Controls.Add(Me.edTb_aconcas)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconcas)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconcauz)
        Me.pnPeac3.Controls.Add(Me.edTb_aconcauz)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconcauz)
        Me.pnPeac3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPeac3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPeac3.Location = New System.Drawing.Point(0, 0)
        Me.pnPeac3.Name = "pnPeac3"
        Me.pnPeac3.NTSActiveTrasparency = True
        Me.pnPeac3.Size = New System.Drawing.Size(715, 325)
        Me.pnPeac3.TabIndex = 0
        Me.pnPeac3.Text = "NtsPanel1"
        '
        'lbTb_aconabat
        '
        Me.lbTb_aconabat.AutoSize = True
        Me.lbTb_aconabat.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconabat.Location = New System.Drawing.Point(13, 50)
        Me.lbTb_aconabat.Name = "lbTb_aconabat"
        Me.lbTb_aconabat.NTSDbField = ""
        Me.lbTb_aconabat.Size = New System.Drawing.Size(174, 13)
        Me.lbTb_aconabat.TabIndex = 141
        Me.lbTb_aconabat.Text = "Conto Contropartita Abbuoni Attivi"
        Me.lbTb_aconabat.Tooltip = ""
        Me.lbTb_aconabat.UseMnemonic = False
        '
        'lbXx_acontimba
        '
        Me.lbXx_acontimba.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontimba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontimba.Location = New System.Drawing.Point(338, 179)
        Me.lbXx_acontimba.Name = "lbXx_acontimba"
        Me.lbXx_acontimba.NTSDbField = ""
        Me.lbXx_acontimba.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_acontimba.TabIndex = 140
        Me.lbXx_acontimba.Tooltip = ""
        Me.lbXx_acontimba.UseMnemonic = False
        '
        'edTb_acontimba
        '
        Me.edTb_acontimba.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontimba.Location = New System.Drawing.Point(236, 179)
        Me.edTb_acontimba.Name = "edTb_acontimba"
        Me.edTb_acontimba.NTSDbField = ""
        Me.edTb_acontimba.NTSFormat = "0"
        Me.edTb_acontimba.NTSForzaVisZoom = False
        Me.edTb_acontimba.NTSOldValue = ""
        Me.edTb_acontimba.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontimba.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontimba.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontimba.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontimba.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontimba.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontimba.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontimba.Properties.MaxLength = 65536
        Me.edTb_acontimba.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontimba.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontimba.TabIndex = 123
        '
        'lbTb_acontimba
        '
        Me.lbTb_acontimba.AutoSize = True
        Me.lbTb_acontimba.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontimba.Location = New System.Drawing.Point(13, 182)
        Me.lbTb_acontimba.Name = "lbTb_acontimba"
        Me.lbTb_acontimba.NTSDbField = ""
        Me.lbTb_acontimba.Size = New System.Drawing.Size(169, 13)
        Me.lbTb_acontimba.TabIndex = 139
        Me.lbTb_acontimba.Text = "Conto Contropartita Spese Imballi"
        Me.lbTb_acontimba.Tooltip = ""
        Me.lbTb_acontimba.UseMnemonic = False
        '
        'lbXx_aconriac
        '
        Me.lbXx_aconriac.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconriac.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconriac.Location = New System.Drawing.Point(338, 157)
        Me.lbXx_aconriac.Name = "lbXx_aconriac"
        Me.lbXx_aconriac.NTSDbField = ""
        Me.lbXx_aconriac.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconriac.TabIndex = 138
        Me.lbXx_aconriac.Tooltip = ""
        Me.lbXx_aconriac.UseMnemonic = False
        '
        'edTb_aconriac
        '
        Me.edTb_aconriac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconriac.Location = New System.Drawing.Point(236, 157)
        Me.edTb_aconriac.Name = "edTb_aconriac"
        Me.edTb_aconriac.NTSDbField = ""
        Me.edTb_aconriac.NTSFormat = "0"
        Me.edTb_aconriac.NTSForzaVisZoom = False
        Me.edTb_aconriac.NTSOldValue = ""
        Me.edTb_aconriac.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconriac.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconriac.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconriac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconriac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconriac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconriac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconriac.Properties.MaxLength = 65536
        Me.edTb_aconriac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconriac.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconriac.TabIndex = 122
        '
        'lbTb_aconriac
        '
        Me.lbTb_aconriac.AutoSize = True
        Me.lbTb_aconriac.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconriac.Location = New System.Drawing.Point(13, 160)
        Me.lbTb_aconriac.Name = "lbTb_aconriac"
        Me.lbTb_aconriac.NTSDbField = ""
        Me.lbTb_aconriac.Size = New System.Drawing.Size(221, 13)
        Me.lbTb_aconriac.TabIndex = 137
        Me.lbTb_aconriac.Text = "Conto Contropartita Costo Spese Accessorie"
        Me.lbTb_aconriac.Tooltip = ""
        Me.lbTb_aconriac.UseMnemonic = False
        '
        'lbXx_aconriin
        '
        Me.lbXx_aconriin.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconriin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconriin.Location = New System.Drawing.Point(338, 135)
        Me.lbXx_aconriin.Name = "lbXx_aconriin"
        Me.lbXx_aconriin.NTSDbField = ""
        Me.lbXx_aconriin.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconriin.TabIndex = 136
        Me.lbXx_aconriin.Tooltip = ""
        Me.lbXx_aconriin.UseMnemonic = False
        '
        'edTb_aconriin
        '
        Me.edTb_aconriin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconriin.Location = New System.Drawing.Point(236, 135)
        Me.edTb_aconriin.Name = "edTb_aconriin"
        Me.edTb_aconriin.NTSDbField = ""
        Me.edTb_aconriin.NTSFormat = "0"
        Me.edTb_aconriin.NTSForzaVisZoom = False
        Me.edTb_aconriin.NTSOldValue = ""
        Me.edTb_aconriin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconriin.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconriin.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconriin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconriin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconriin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconriin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconriin.Properties.MaxLength = 65536
        Me.edTb_aconriin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconriin.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconriin.TabIndex = 121
        '
        'lbTb_aconriin
        '
        Me.lbTb_aconriin.AutoSize = True
        Me.lbTb_aconriin.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconriin.Location = New System.Drawing.Point(13, 138)
        Me.lbTb_aconriin.Name = "lbTb_aconriin"
        Me.lbTb_aconriin.NTSDbField = ""
        Me.lbTb_aconriin.Size = New System.Drawing.Size(207, 13)
        Me.lbTb_aconriin.TabIndex = 135
        Me.lbTb_aconriin.Text = "Conto Contropartita Costo Spese Incasso"
        Me.lbTb_aconriin.Tooltip = ""
        Me.lbTb_aconriin.UseMnemonic = False
        '
        'lbXx_aconribo
        '
        Me.lbXx_aconribo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconribo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconribo.Location = New System.Drawing.Point(338, 113)
        Me.lbXx_aconribo.Name = "lbXx_aconribo"
        Me.lbXx_aconribo.NTSDbField = ""
        Me.lbXx_aconribo.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconribo.TabIndex = 134
        Me.lbXx_aconribo.Tooltip = ""
        Me.lbXx_aconribo.UseMnemonic = False
        '
        'edTb_aconribo
        '
        Me.edTb_aconribo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconribo.Location = New System.Drawing.Point(236, 113)
        Me.edTb_aconribo.Name = "edTb_aconribo"
        Me.edTb_aconribo.NTSDbField = ""
        Me.edTb_aconribo.NTSFormat = "0"
        Me.edTb_aconribo.NTSForzaVisZoom = False
        Me.edTb_aconribo.NTSOldValue = ""
        Me.edTb_aconribo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconribo.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconribo.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconribo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconribo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconribo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconribo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconribo.Properties.MaxLength = 65536
        Me.edTb_aconribo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconribo.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconribo.TabIndex = 120
        '
        'lbTb_aconribo
        '
        Me.lbTb_aconribo.AutoSize = True
        Me.lbTb_aconribo.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconribo.Location = New System.Drawing.Point(13, 116)
        Me.lbTb_aconribo.Name = "lbTb_aconribo"
        Me.lbTb_aconribo.NTSDbField = ""
        Me.lbTb_aconribo.Size = New System.Drawing.Size(188, 13)
        Me.lbTb_aconribo.TabIndex = 133
        Me.lbTb_aconribo.Text = "Conto Contropartita Costo Spese Bolli"
        Me.lbTb_aconribo.Tooltip = ""
        Me.lbTb_aconribo.UseMnemonic = False
        '
        'lbXx_aconomag
        '
        Me.lbXx_aconomag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconomag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconomag.Location = New System.Drawing.Point(338, 91)
        Me.lbXx_aconomag.Name = "lbXx_aconomag"
        Me.lbXx_aconomag.NTSDbField = ""
        Me.lbXx_aconomag.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconomag.TabIndex = 132
        Me.lbXx_aconomag.Tooltip = ""
        Me.lbXx_aconomag.UseMnemonic = False
        '
        'edTb_aconomag
        '
        Me.edTb_aconomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconomag.Location = New System.Drawing.Point(236, 91)
        Me.edTb_aconomag.Name = "edTb_aconomag"
        Me.edTb_aconomag.NTSDbField = ""
        Me.edTb_aconomag.NTSFormat = "0"
        Me.edTb_aconomag.NTSForzaVisZoom = False
        Me.edTb_aconomag.NTSOldValue = ""
        Me.edTb_aconomag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconomag.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconomag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconomag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconomag.Properties.MaxLength = 65536
        Me.edTb_aconomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconomag.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconomag.TabIndex = 119
        '
        'lbTb_aconomag
        '
        Me.lbTb_aconomag.AutoSize = True
        Me.lbTb_aconomag.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconomag.Location = New System.Drawing.Point(13, 94)
        Me.lbTb_aconomag.Name = "lbTb_aconomag"
        Me.lbTb_aconomag.NTSDbField = ""
        Me.lbTb_aconomag.Size = New System.Drawing.Size(179, 13)
        Me.lbTb_aconomag.TabIndex = 131
        Me.lbTb_aconomag.Text = "Conto Contropartita Omaggi (ricavi)"
        Me.lbTb_aconomag.Tooltip = ""
        Me.lbTb_aconomag.UseMnemonic = False
        '
        'lbXx_aconabpa
        '
        Me.lbXx_aconabpa.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconabpa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconabpa.Location = New System.Drawing.Point(338, 69)
        Me.lbXx_aconabpa.Name = "lbXx_aconabpa"
        Me.lbXx_aconabpa.NTSDbField = ""
        Me.lbXx_aconabpa.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconabpa.TabIndex = 130
        Me.lbXx_aconabpa.Tooltip = ""
        Me.lbXx_aconabpa.UseMnemonic = False
        '
        'edTb_aconabpa
        '
        Me.edTb_aconabpa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconabpa.Location = New System.Drawing.Point(236, 69)
        Me.edTb_aconabpa.Name = "edTb_aconabpa"
        Me.edTb_aconabpa.NTSDbField = ""
        Me.edTb_aconabpa.NTSFormat = "0"
        Me.edTb_aconabpa.NTSForzaVisZoom = False
        Me.edTb_aconabpa.NTSOldValue = ""
        Me.edTb_aconabpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconabpa.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconabpa.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconabpa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconabpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconabpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconabpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconabpa.Properties.MaxLength = 65536
        Me.edTb_aconabpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconabpa.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconabpa.TabIndex = 118
        '
        'lbTb_aconabpa
        '
        Me.lbTb_aconabpa.AutoSize = True
        Me.lbTb_aconabpa.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconabpa.Location = New System.Drawing.Point(13, 72)
        Me.lbTb_aconabpa.Name = "lbTb_aconabpa"
        Me.lbTb_aconabpa.NTSDbField = ""
        Me.lbTb_aconabpa.Size = New System.Drawing.Size(181, 13)
        Me.lbTb_aconabpa.TabIndex = 129
        Me.lbTb_aconabpa.Text = "Conto Contropartita Abbuoni Passivi"
        Me.lbTb_aconabpa.Tooltip = ""
        Me.lbTb_aconabpa.UseMnemonic = False
        '
        'lbXx_aconabat
        '
        Me.lbXx_aconabat.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconabat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconabat.Location = New System.Drawing.Point(338, 47)
        Me.lbXx_aconabat.Name = "lbXx_aconabat"
        Me.lbXx_aconabat.NTSDbField = ""
        Me.lbXx_aconabat.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconabat.TabIndex = 128
        Me.lbXx_aconabat.Tooltip = ""
        Me.lbXx_aconabat.UseMnemonic = False
        '
        'edTb_aconabat
        '
        Me.edTb_aconabat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconabat.Location = New System.Drawing.Point(236, 47)
        Me.edTb_aconabat.Name = "edTb_aconabat"
        Me.edTb_aconabat.NTSDbField = ""
        Me.edTb_aconabat.NTSFormat = "0"
        Me.edTb_aconabat.NTSForzaVisZoom = False
        Me.edTb_aconabat.NTSOldValue = ""
        Me.edTb_aconabat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconabat.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconabat.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconabat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconabat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconabat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconabat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconabat.Properties.MaxLength = 65536
        Me.edTb_aconabat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconabat.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconabat.TabIndex = 117
        '
        'lbXx_aconcas
        '
        Me.lbXx_aconcas.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconcas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconcas.Location = New System.Drawing.Point(338, 25)
        Me.lbXx_aconcas.Name = "lbXx_aconcas"
        Me.lbXx_aconcas.NTSDbField = ""
        Me.lbXx_aconcas.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconcas.TabIndex = 127
        Me.lbXx_aconcas.Tooltip = ""
        Me.lbXx_aconcas.UseMnemonic = False
        '
        'edTb_aconcas
        '
        Me.edTb_aconcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconcas.Location = New System.Drawing.Point(236, 25)
        Me.edTb_aconcas.Name = "edTb_aconcas"
        Me.edTb_aconcas.NTSDbField = ""
        Me.edTb_aconcas.NTSFormat = "0"
        Me.edTb_aconcas.NTSForzaVisZoom = False
        Me.edTb_aconcas.NTSOldValue = ""
        Me.edTb_aconcas.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconcas.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconcas.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconcas.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconcas.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconcas.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconcas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconcas.Properties.MaxLength = 65536
        Me.edTb_aconcas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconcas.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconcas.TabIndex = 116
        '
        'lbTb_aconcas
        '
        Me.lbTb_aconcas.AutoSize = True
        Me.lbTb_aconcas.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconcas.Location = New System.Drawing.Point(13, 28)
        Me.lbTb_aconcas.Name = "lbTb_aconcas"
        Me.lbTb_aconcas.NTSDbField = ""
        Me.lbTb_aconcas.Size = New System.Drawing.Size(136, 13)
        Me.lbTb_aconcas.TabIndex = 126
        Me.lbTb_aconcas.Text = "Conto Contropartita Cassa"
        Me.lbTb_aconcas.Tooltip = ""
        Me.lbTb_aconcas.UseMnemonic = False
        '
        'lbXx_aconcauz
        '
        Me.lbXx_aconcauz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconcauz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconcauz.Location = New System.Drawing.Point(338, 3)
        Me.lbXx_aconcauz.Name = "lbXx_aconcauz"
        Me.lbXx_aconcauz.NTSDbField = ""
        Me.lbXx_aconcauz.Size = New System.Drawing.Size(374, 20)
        Me.lbXx_aconcauz.TabIndex = 125
        Me.lbXx_aconcauz.Tooltip = ""
        Me.lbXx_aconcauz.UseMnemonic = False
        '
        'edTb_aconcauz
        '
        Me.edTb_aconcauz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconcauz.Location = New System.Drawing.Point(236, 3)
        Me.edTb_aconcauz.Name = "edTb_aconcauz"
        Me.edTb_aconcauz.NTSDbField = ""
        Me.edTb_aconcauz.NTSFormat = "0"
        Me.edTb_aconcauz.NTSForzaVisZoom = False
        Me.edTb_aconcauz.NTSOldValue = ""
        Me.edTb_aconcauz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconcauz.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconcauz.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconcauz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconcauz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconcauz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconcauz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_aconcauz.Properties.MaxLength = 65536
        Me.edTb_aconcauz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconcauz.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconcauz.TabIndex = 115
        '
        'lbTb_aconcauz
        '
        Me.lbTb_aconcauz.AutoSize = True
        Me.lbTb_aconcauz.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconcauz.Location = New System.Drawing.Point(13, 6)
        Me.lbTb_aconcauz.Name = "lbTb_aconcauz"
        Me.lbTb_aconcauz.NTSDbField = ""
        Me.lbTb_aconcauz.Size = New System.Drawing.Size(147, 13)
        Me.lbTb_aconcauz.TabIndex = 124
        Me.lbTb_aconcauz.Text = "Conto Contropartita Cauzioni"
        Me.lbTb_aconcauz.Tooltip = ""
        Me.lbTb_aconcauz.UseMnemonic = False
        '
        'NtsTabPage4
        '
        Me.NtsTabPage4.AllowDrop = True
        Me.NtsTabPage4.Controls.Add(Me.NtsPanel1)
        Me.NtsTabPage4.Enable = True
        Me.NtsTabPage4.Name = "NtsTabPage4"
        Me.NtsTabPage4.Size = New System.Drawing.Size(715, 325)
        Me.NtsTabPage4.Text = "Pagina &4"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.AllowDrop = True
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrko)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrko)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrko)
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrkm)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrkm)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrkm)
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrkl)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrkl)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrkl)
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrkj)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrkj)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrkj)
        Me.NtsPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 3)
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.NTSActiveTrasparency = True
        Me.NtsPanel1.Size = New System.Drawing.Size(712, 332)
        Me.NtsPanel1.TabIndex = 3
        Me.NtsPanel1.Text = "NtsPanel1"
        '
        'lbXx_tipobfrko
        '
        Me.lbXx_tipobfrko.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrko.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrko.Location = New System.Drawing.Point(323, 69)
        Me.lbXx_tipobfrko.Name = "lbXx_tipobfrko"
        Me.lbXx_tipobfrko.NTSDbField = ""
        Me.lbXx_tipobfrko.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrko.TabIndex = 108
        Me.lbXx_tipobfrko.Tooltip = ""
        Me.lbXx_tipobfrko.UseMnemonic = False
        '
        'edTb_tipobfrko
        '
        Me.edTb_tipobfrko.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrko.Location = New System.Drawing.Point(248, 69)
        Me.edTb_tipobfrko.Name = "edTb_tipobfrko"
        Me.edTb_tipobfrko.NTSDbField = ""
        Me.edTb_tipobfrko.NTSFormat = "0"
        Me.edTb_tipobfrko.NTSForzaVisZoom = False
        Me.edTb_tipobfrko.NTSOldValue = ""
        Me.edTb_tipobfrko.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrko.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrko.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrko.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrko.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrko.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrko.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrko.Properties.MaxLength = 65536
        Me.edTb_tipobfrko.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrko.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrko.TabIndex = 25
        '
        'lbTb_tipobfrko
        '
        Me.lbTb_tipobfrko.AutoSize = True
        Me.lbTb_tipobfrko.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrko.Location = New System.Drawing.Point(13, 72)
        Me.lbTb_tipobfrko.Name = "lbTb_tipobfrko"
        Me.lbTb_tipobfrko.NTSDbField = ""
        Me.lbTb_tipobfrko.Size = New System.Drawing.Size(214, 13)
        Me.lbTb_tipobfrko.TabIndex = 104
        Me.lbTb_tipobfrko.Text = "Tipo bolla/fattura per ORD. F./ORD. F. AP."
        Me.lbTb_tipobfrko.Tooltip = ""
        Me.lbTb_tipobfrko.UseMnemonic = False
        '
        'lbXx_tipobfrkm
        '
        Me.lbXx_tipobfrkm.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkm.Location = New System.Drawing.Point(323, 47)
        Me.lbXx_tipobfrkm.Name = "lbXx_tipobfrkm"
        Me.lbXx_tipobfrkm.NTSDbField = ""
        Me.lbXx_tipobfrkm.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkm.TabIndex = 99
        Me.lbXx_tipobfrkm.Tooltip = ""
        Me.lbXx_tipobfrkm.UseMnemonic = False
        '
        'edTb_tipobfrkm
        '
        Me.edTb_tipobfrkm.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrkm.Location = New System.Drawing.Point(248, 47)
        Me.edTb_tipobfrkm.Name = "edTb_tipobfrkm"
        Me.edTb_tipobfrkm.NTSDbField = ""
        Me.edTb_tipobfrkm.NTSFormat = "0"
        Me.edTb_tipobfrkm.NTSForzaVisZoom = False
        Me.edTb_tipobfrkm.NTSOldValue = ""
        Me.edTb_tipobfrkm.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkm.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkm.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkm.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkm.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkm.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkm.Properties.MaxLength = 65536
        Me.edTb_tipobfrkm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkm.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkm.TabIndex = 23
        '
        'lbTb_tipobfrkm
        '
        Me.lbTb_tipobfrkm.AutoSize = True
        Me.lbTb_tipobfrkm.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkm.Location = New System.Drawing.Point(13, 50)
        Me.lbTb_tipobfrkm.Name = "lbTb_tipobfrkm"
        Me.lbTb_tipobfrkm.NTSDbField = ""
        Me.lbTb_tipobfrkm.Size = New System.Drawing.Size(182, 13)
        Me.lbTb_tipobfrkm.TabIndex = 98
        Me.lbTb_tipobfrkm.Text = "Tipo bolla/fattura per DDT RICEVUTI"
        Me.lbTb_tipobfrkm.Tooltip = ""
        Me.lbTb_tipobfrkm.UseMnemonic = False
        '
        'lbXx_tipobfrkl
        '
        Me.lbXx_tipobfrkl.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkl.Location = New System.Drawing.Point(323, 25)
        Me.lbXx_tipobfrkl.Name = "lbXx_tipobfrkl"
        Me.lbXx_tipobfrkl.NTSDbField = ""
        Me.lbXx_tipobfrkl.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkl.TabIndex = 96
        Me.lbXx_tipobfrkl.Tooltip = ""
        Me.lbXx_tipobfrkl.UseMnemonic = False
        '
        'edTb_tipobfrkl
        '
        Me.edTb_tipobfrkl.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrkl.Location = New System.Drawing.Point(248, 25)
        Me.edTb_tipobfrkl.Name = "edTb_tipobfrkl"
        Me.edTb_tipobfrkl.NTSDbField = ""
        Me.edTb_tipobfrkl.NTSFormat = "0"
        Me.edTb_tipobfrkl.NTSForzaVisZoom = False
        Me.edTb_tipobfrkl.NTSOldValue = ""
        Me.edTb_tipobfrkl.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkl.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkl.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkl.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkl.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkl.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkl.Properties.MaxLength = 65536
        Me.edTb_tipobfrkl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkl.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkl.TabIndex = 22
        '
        'lbTb_tipobfrkl
        '
        Me.lbTb_tipobfrkl.AutoSize = True
        Me.lbTb_tipobfrkl.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkl.Location = New System.Drawing.Point(13, 28)
        Me.lbTb_tipobfrkl.Name = "lbTb_tipobfrkl"
        Me.lbTb_tipobfrkl.NTSDbField = ""
        Me.lbTb_tipobfrkl.Size = New System.Drawing.Size(193, 13)
        Me.lbTb_tipobfrkl.TabIndex = 95
        Me.lbTb_tipobfrkl.Text = "Tipo bolla/fattura per FATT. IMM. RIC."
        Me.lbTb_tipobfrkl.Tooltip = ""
        Me.lbTb_tipobfrkl.UseMnemonic = False
        '
        'lbXx_tipobfrkj
        '
        Me.lbXx_tipobfrkj.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkj.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkj.Location = New System.Drawing.Point(323, 3)
        Me.lbXx_tipobfrkj.Name = "lbXx_tipobfrkj"
        Me.lbXx_tipobfrkj.NTSDbField = ""
        Me.lbXx_tipobfrkj.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkj.TabIndex = 93
        Me.lbXx_tipobfrkj.Tooltip = ""
        Me.lbXx_tipobfrkj.UseMnemonic = False
        '
        'edTb_tipobfrkj
        '
        Me.edTb_tipobfrkj.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrkj.Location = New System.Drawing.Point(248, 3)
        Me.edTb_tipobfrkj.Name = "edTb_tipobfrkj"
        Me.edTb_tipobfrkj.NTSDbField = ""
        Me.edTb_tipobfrkj.NTSFormat = "0"
        Me.edTb_tipobfrkj.NTSForzaVisZoom = False
        Me.edTb_tipobfrkj.NTSOldValue = ""
        Me.edTb_tipobfrkj.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkj.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkj.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkj.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkj.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkj.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkj.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkj.Properties.MaxLength = 65536
        Me.edTb_tipobfrkj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkj.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkj.TabIndex = 21
        '
        'lbTb_tipobfrkj
        '
        Me.lbTb_tipobfrkj.AutoSize = True
        Me.lbTb_tipobfrkj.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkj.Location = New System.Drawing.Point(13, 6)
        Me.lbTb_tipobfrkj.Name = "lbTb_tipobfrkj"
        Me.lbTb_tipobfrkj.NTSDbField = ""
        Me.lbTb_tipobfrkj.Size = New System.Drawing.Size(226, 13)
        Me.lbTb_tipobfrkj.TabIndex = 92
        Me.lbTb_tipobfrkj.Text = "Tipo bolla/fattura per NOTE DI ACCRED. RIC."
        Me.lbTb_tipobfrkj.Tooltip = ""
        Me.lbTb_tipobfrkj.UseMnemonic = False
        '
        'FRMMGPEAC_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(735, 390)
        Me.Controls.Add(Me.tabPeac)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.Name = "FRMMGPEAC_F"
        Me.Text = "PERSONALIZZAZIONE ACQUISTI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPeac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPeac.ResumeLayout(False)
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.pnPeac1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac1.ResumeLayout(False)
        Me.pnPeac1.PerformLayout()
        CType(Me.edTb_caurcfs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_adatfinivainc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aivainc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_adatfinivainc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aivainc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcarc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcfrc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcnextrc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcftextrc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aiva15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcnacee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcftcee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aivainc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caustomac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caupag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pnPeac2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac2.ResumeLayout(False)
        Me.pnPeac2.PerformLayout()
        CType(Me.fmScorporo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmScorporo.ResumeLayout(False)
        Me.fmScorporo.PerformLayout()
        CType(Me.ckTb_ascorpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_alistin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_ccdfconv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_ccdaconv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acaumag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_amagazz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_atipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage3.ResumeLayout(False)
        CType(Me.pnPeac3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac3.ResumeLayout(False)
        Me.pnPeac3.PerformLayout()
        CType(Me.edTb_acontimba.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconriac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconriin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconribo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconomag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconabpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconabat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconcas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconcauz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage4.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        Me.NtsPanel1.PerformLayout()
        CType(Me.edTb_tipobfrko.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkj.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
