Partial Public Class FRMMGPEAC
    Inherits FRM__CHIL


    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGPEAC))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tabPeac = New SytaVan.NTSTabControl
        Me.NtsTabPage1 = New SytaVan.NTSTabPage
        Me.pnPeac1 = New SytaVan.NTSPanel
        Me.lbXx_caurcfs = New SytaVan.NTSLabel
        Me.edTb_caurcfs = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcfs = New SytaVan.NTSLabel
        Me.edTb_adatfinivainc3 = New SytaVan.NTSTextBoxData
        Me.lbTb_aivainc3 = New SytaVan.NTSLabel
        Me.lbXx_aivainc3 = New SytaVan.NTSLabel
        Me.edTb_aivainc3 = New SytaVan.NTSTextBoxNum
        Me.edTb_adatfinivainc2 = New SytaVan.NTSTextBoxData
        Me.lbXx_aivainc2 = New SytaVan.NTSLabel
        Me.edTb_aivainc2 = New SytaVan.NTSTextBoxNum
        Me.lbTb_aivainc2 = New SytaVan.NTSLabel
        Me.lbXx_caurcarc = New SytaVan.NTSLabel
        Me.edTb_caurcarc = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcarc = New SytaVan.NTSLabel
        Me.lbXx_caurcfrc = New SytaVan.NTSLabel
        Me.edTb_caurcfrc = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcfrc = New SytaVan.NTSLabel
        Me.lbXx_caurcnextrc = New SytaVan.NTSLabel
        Me.edTb_caurcnextrc = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcnextrc = New SytaVan.NTSLabel
        Me.lbXx_caurcftextrc = New SytaVan.NTSLabel
        Me.edTb_caurcftextrc = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcftextrc = New SytaVan.NTSLabel
        Me.edTb_aiva15 = New SytaVan.NTSTextBoxNum
        Me.lbXx_caurcnacee = New SytaVan.NTSLabel
        Me.edTb_caurcnacee = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcnacee = New SytaVan.NTSLabel
        Me.lbXx_caurcftcee = New SytaVan.NTSLabel
        Me.edTb_caurcftcee = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcftcee = New SytaVan.NTSLabel
        Me.lbXx_causcapro = New SytaVan.NTSLabel
        Me.edTb_causcapro = New SytaVan.NTSTextBoxNum
        Me.lbTb_causcapro = New SytaVan.NTSLabel
        Me.lbXx_aiva15 = New SytaVan.NTSLabel
        Me.lbTb_aiva15 = New SytaVan.NTSLabel
        Me.lbXx_aivainc = New SytaVan.NTSLabel
        Me.edTb_aivainc = New SytaVan.NTSTextBoxNum
        Me.lbTb_aivainc = New SytaVan.NTSLabel
        Me.lbXx_caustomac = New SytaVan.NTSLabel
        Me.edTb_caustomac = New SytaVan.NTSTextBoxNum
        Me.lbTb_caustomac = New SytaVan.NTSLabel
        Me.lbXx_caupag = New SytaVan.NTSLabel
        Me.edTb_caupag = New SytaVan.NTSTextBoxNum
        Me.lbTb_caupag = New SytaVan.NTSLabel
        Me.lbXx_caurcna = New SytaVan.NTSLabel
        Me.edTb_caurcna = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcna = New SytaVan.NTSLabel
        Me.lbXx_caurcft = New SytaVan.NTSLabel
        Me.edTb_caurcft = New SytaVan.NTSTextBoxNum
        Me.lbTb_caurcft = New SytaVan.NTSLabel
        Me.NtsTabPage2 = New SytaVan.NTSTabPage
        Me.pnPeac2 = New SytaVan.NTSPanel
        Me.fmScorporo = New SytaVan.NTSGroupBox
        Me.ckTb_ascorpo = New SytaVan.NTSCheckBox
        Me.edTb_listcstd = New SytaVan.NTSTextBoxNum
        Me.lbTb_listcstd = New SytaVan.NTSLabel
        Me.edTb_alistin = New SytaVan.NTSTextBoxNum
        Me.lbTb_alistin = New SytaVan.NTSLabel
        Me.lbXx_ccdfconv = New SytaVan.NTSLabel
        Me.edTb_ccdfconv = New SytaVan.NTSTextBoxNum
        Me.lbTb_ccdfconv = New SytaVan.NTSLabel
        Me.lbXx_ccdaconv = New SytaVan.NTSLabel
        Me.edTb_ccdaconv = New SytaVan.NTSTextBoxNum
        Me.lbTb_ccdaconv = New SytaVan.NTSLabel
        Me.lbXx_acaumag = New SytaVan.NTSLabel
        Me.edTb_acaumag = New SytaVan.NTSTextBoxNum
        Me.lbTb_acaumag = New SytaVan.NTSLabel
        Me.lbXx_amagazz = New SytaVan.NTSLabel
        Me.edTb_amagazz = New SytaVan.NTSTextBoxNum
        Me.lbTb_amagazz = New SytaVan.NTSLabel
        Me.lbXx_acontro = New SytaVan.NTSLabel
        Me.edTb_acontro = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontro = New SytaVan.NTSLabel
        Me.lbXx_atipobf = New SytaVan.NTSLabel
        Me.edTb_atipobf = New SytaVan.NTSTextBoxNum
        Me.lbTb_atipobf = New SytaVan.NTSLabel
        Me.NtsTabPage3 = New SytaVan.NTSTabPage
        Me.pnPeac3 = New SytaVan.NTSPanel
        Me.lbTb_aconabat = New SytaVan.NTSLabel
        Me.lbXx_acontimba = New SytaVan.NTSLabel
        Me.edTb_acontimba = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontimba = New SytaVan.NTSLabel
        Me.lbXx_aconriac = New SytaVan.NTSLabel
        Me.edTb_aconriac = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconriac = New SytaVan.NTSLabel
        Me.lbXx_aconriin = New SytaVan.NTSLabel
        Me.edTb_aconriin = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconriin = New SytaVan.NTSLabel
        Me.lbXx_aconribo = New SytaVan.NTSLabel
        Me.edTb_aconribo = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconribo = New SytaVan.NTSLabel
        Me.lbXx_aconomag = New SytaVan.NTSLabel
        Me.edTb_aconomag = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconomag = New SytaVan.NTSLabel
        Me.lbXx_aconabpa = New SytaVan.NTSLabel
        Me.edTb_aconabpa = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconabpa = New SytaVan.NTSLabel
        Me.lbXx_aconabat = New SytaVan.NTSLabel
        Me.edTb_aconabat = New SytaVan.NTSTextBoxNum
        Me.lbXx_aconcas = New SytaVan.NTSLabel
        Me.edTb_aconcas = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconcas = New SytaVan.NTSLabel
        Me.lbXx_aconcauz = New SytaVan.NTSLabel
        Me.edTb_aconcauz = New SytaVan.NTSTextBoxNum
        Me.lbTb_aconcauz = New SytaVan.NTSLabel
        Me.NtsTabPage4 = New SytaVan.NTSTabPage
        Me.pnPeac4 = New SytaVan.NTSPanel
        Me.lbTb_acontrabat = New SytaVan.NTSLabel
        Me.lbXx_acontrimba = New SytaVan.NTSLabel
        Me.edTb_acontrimba = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrimba = New SytaVan.NTSLabel
        Me.lbXx_acontrriac = New SytaVan.NTSLabel
        Me.edTb_acontrriac = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrriac = New SytaVan.NTSLabel
        Me.lbXx_acontrriin = New SytaVan.NTSLabel
        Me.edTb_acontrriin = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrriin = New SytaVan.NTSLabel
        Me.lbXx_acontrribo = New SytaVan.NTSLabel
        Me.edTb_acontrribo = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrribo = New SytaVan.NTSLabel
        Me.lbXx_acontromag = New SytaVan.NTSLabel
        Me.edTb_acontromag = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontromag = New SytaVan.NTSLabel
        Me.lbXx_acontrabpa = New SytaVan.NTSLabel
        Me.edTb_acontrabpa = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrabpa = New SytaVan.NTSLabel
        Me.lbXx_acontrabat = New SytaVan.NTSLabel
        Me.edTb_acontrabat = New SytaVan.NTSTextBoxNum
        Me.lbXx_acontrcas = New SytaVan.NTSLabel
        Me.edTb_acontrcas = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrcas = New SytaVan.NTSLabel
        Me.lbXx_acontrcauz = New SytaVan.NTSLabel
        Me.edTb_acontrcauz = New SytaVan.NTSTextBoxNum
        Me.lbTb_acontrcauz = New SytaVan.NTSLabel
        Me.NtsTabPage5 = New SytaVan.NTSTabPage
        Me.NtsPanel1 = New SytaVan.NTSPanel
        Me.lbXx_tipobfrko = New SytaVan.NTSLabel
        Me.lbXx_tipobfrkh = New SytaVan.NTSLabel
        Me.edTb_tipobfrkh = New SytaVan.NTSTextBoxNum
        Me.lbTb_tipobfrkh = New SytaVan.NTSLabel
        Me.edTb_tipobfrko = New SytaVan.NTSTextBoxNum
        Me.lbTb_tipobfrko = New SytaVan.NTSLabel
        Me.lbXx_tipobfrkt = New SytaVan.NTSLabel
        Me.edTb_tipobfrkt = New SytaVan.NTSTextBoxNum
        Me.lbTb_tipobfrkt = New SytaVan.NTSLabel
        Me.lbXx_tipobfrkm = New SytaVan.NTSLabel
        Me.edTb_tipobfrkm = New SytaVan.NTSTextBoxNum
        Me.lbTb_tipobfrkm = New SytaVan.NTSLabel
        Me.lbXx_tipobfrkl = New SytaVan.NTSLabel
        Me.edTb_tipobfrkl = New SytaVan.NTSTextBoxNum
        Me.lbTb_tipobfrkl = New SytaVan.NTSLabel
        Me.lbXx_tipobfrkj = New SytaVan.NTSLabel
        Me.edTb_tipobfrkj = New SytaVan.NTSTextBoxNum
        Me.lbTb_tipobfrkj = New SytaVan.NTSLabel
        Me.tlbTipiBF = New SytaVan.NTSBarMenuItem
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
        CType(Me.edTb_causcapro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.edTb_listcstd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.pnPeac4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeac4.SuspendLayout()
        CType(Me.edTb_acontrimba.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrriac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrriin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrribo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontromag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrabpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrabat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrcas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_acontrcauz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage5.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.edTb_tipobfrkh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipobfrko.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipobfrkt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbTipiBF})
        Me.NtsBarManager1.MaxItemId = 7
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 5
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTipiBF)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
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
        Me.tabPeac.Location = New System.Drawing.Point(12, 37)
        Me.tabPeac.Name = "tabPeac"
        Me.tabPeac.SelectedTabPage = Me.NtsTabPage1
        Me.tabPeac.Size = New System.Drawing.Size(724, 403)
        Me.tabPeac.TabIndex = 1
        Me.tabPeac.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2, Me.NtsTabPage3, Me.NtsTabPage4, Me.NtsTabPage5})
        Me.tabPeac.Text = "NtsTabControl1"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Controls.Add(Me.pnPeac1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(715, 373)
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
        Me.pnPeac1.Controls.Add(Me.lbXx_causcapro)
        Me.pnPeac1.Controls.Add(Me.edTb_causcapro)
        Me.pnPeac1.Controls.Add(Me.lbTb_causcapro)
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
        Me.pnPeac1.Location = New System.Drawing.Point(3, 3)
        Me.pnPeac1.Name = "pnPeac1"
        Me.pnPeac1.NTSActiveTrasparency = True
        Me.pnPeac1.Size = New System.Drawing.Size(712, 367)
        Me.pnPeac1.TabIndex = 0
        Me.pnPeac1.Text = "NtsPanel1"
        '
        'lbXx_caurcfs
        '
        Me.lbXx_caurcfs.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcfs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcfs.Location = New System.Drawing.Point(311, 334)
        Me.lbXx_caurcfs.Name = "lbXx_caurcfs"
        Me.lbXx_caurcfs.NTSDbField = ""
        Me.lbXx_caurcfs.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_caurcfs.TabIndex = 137
        Me.lbXx_caurcfs.Tooltip = ""
        Me.lbXx_caurcfs.UseMnemonic = False
        '
        'edTb_caurcfs
        '
        Me.edTb_caurcfs.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcfs.Location = New System.Drawing.Point(236, 334)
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
        Me.lbTb_caurcfs.Location = New System.Drawing.Point(13, 339)
        Me.lbTb_caurcfs.Name = "lbTb_caurcfs"
        Me.lbTb_caurcfs.NTSDbField = ""
        Me.lbTb_caurcfs.Size = New System.Drawing.Size(157, 13)
        Me.lbTb_caurcfs.TabIndex = 136
        Me.lbTb_caurcfs.Text = "Caus.ricev.fattura IVA differita"
        Me.lbTb_caurcfs.Tooltip = ""
        Me.lbTb_caurcfs.UseMnemonic = False
        '
        'edTb_adatfinivainc3
        '
        Me.edTb_adatfinivainc3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_adatfinivainc3.EditValue = "01/01/1900"
        Me.edTb_adatfinivainc3.Location = New System.Drawing.Point(607, 136)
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
        Me.lbTb_aivainc3.Location = New System.Drawing.Point(13, 137)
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
        Me.lbXx_aivainc3.Location = New System.Drawing.Point(311, 136)
        Me.lbXx_aivainc3.Name = "lbXx_aivainc3"
        Me.lbXx_aivainc3.NTSDbField = ""
        Me.lbXx_aivainc3.Size = New System.Drawing.Size(290, 20)
        Me.lbXx_aivainc3.TabIndex = 132
        Me.lbXx_aivainc3.Tooltip = ""
        Me.lbXx_aivainc3.UseMnemonic = False
        '
        'edTb_aivainc3
        '
        Me.edTb_aivainc3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aivainc3.Location = New System.Drawing.Point(236, 136)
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
        Me.edTb_adatfinivainc2.Location = New System.Drawing.Point(607, 113)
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
        Me.lbXx_aivainc2.Location = New System.Drawing.Point(311, 113)
        Me.lbXx_aivainc2.Name = "lbXx_aivainc2"
        Me.lbXx_aivainc2.NTSDbField = ""
        Me.lbXx_aivainc2.Size = New System.Drawing.Size(290, 20)
        Me.lbXx_aivainc2.TabIndex = 129
        Me.lbXx_aivainc2.Tooltip = ""
        Me.lbXx_aivainc2.UseMnemonic = False
        '
        'edTb_aivainc2
        '
        Me.edTb_aivainc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aivainc2.Location = New System.Drawing.Point(236, 113)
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
        Me.lbTb_aivainc2.Location = New System.Drawing.Point(13, 116)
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
        Me.lbXx_caurcarc.Location = New System.Drawing.Point(311, 311)
        Me.lbXx_caurcarc.Name = "lbXx_caurcarc"
        Me.lbXx_caurcarc.NTSDbField = ""
        Me.lbXx_caurcarc.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_caurcarc.TabIndex = 126
        Me.lbXx_caurcarc.Tooltip = ""
        Me.lbXx_caurcarc.UseMnemonic = False
        '
        'edTb_caurcarc
        '
        Me.edTb_caurcarc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcarc.Location = New System.Drawing.Point(236, 311)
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
        Me.lbTb_caurcarc.Location = New System.Drawing.Point(13, 316)
        Me.lbTb_caurcarc.Name = "lbTb_caurcarc"
        Me.lbTb_caurcarc.NTSDbField = ""
        Me.lbTb_caurcarc.Size = New System.Drawing.Size(153, 13)
        Me.lbTb_caurcarc.TabIndex = 125
        Me.lbTb_caurcarc.Text = "Caus.ricev.NA.reverse charge"
        Me.lbTb_caurcarc.Tooltip = ""
        Me.lbTb_caurcarc.UseMnemonic = False
        '
        'lbXx_caurcfrc
        '
        Me.lbXx_caurcfrc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcfrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcfrc.Location = New System.Drawing.Point(311, 289)
        Me.lbXx_caurcfrc.Name = "lbXx_caurcfrc"
        Me.lbXx_caurcfrc.NTSDbField = ""
        Me.lbXx_caurcfrc.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_caurcfrc.TabIndex = 124
        Me.lbXx_caurcfrc.Tooltip = ""
        Me.lbXx_caurcfrc.UseMnemonic = False
        '
        'edTb_caurcfrc
        '
        Me.edTb_caurcfrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcfrc.Location = New System.Drawing.Point(236, 289)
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
        Me.lbTb_caurcfrc.Location = New System.Drawing.Point(13, 292)
        Me.lbTb_caurcfrc.Name = "lbTb_caurcfrc"
        Me.lbTb_caurcfrc.NTSDbField = ""
        Me.lbTb_caurcfrc.Size = New System.Drawing.Size(157, 13)
        Me.lbTb_caurcfrc.TabIndex = 123
        Me.lbTb_caurcfrc.Text = "Caus.ricev.fatt.reverse charge"
        Me.lbTb_caurcfrc.Tooltip = ""
        Me.lbTb_caurcfrc.UseMnemonic = False
        '
        'lbXx_caurcnextrc
        '
        Me.lbXx_caurcnextrc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caurcnextrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caurcnextrc.Location = New System.Drawing.Point(311, 267)
        Me.lbXx_caurcnextrc.Name = "lbXx_caurcnextrc"
        Me.lbXx_caurcnextrc.NTSDbField = ""
        Me.lbXx_caurcnextrc.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_caurcnextrc.TabIndex = 120
        Me.lbXx_caurcnextrc.Tooltip = ""
        Me.lbXx_caurcnextrc.UseMnemonic = False
        '
        'edTb_caurcnextrc
        '
        Me.edTb_caurcnextrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_caurcnextrc.Location = New System.Drawing.Point(236, 267)
        Me.edTb_caurcnextrc.Name = "edTb_caurcnextrc"
        Me.edTb_caurcnextrc.NTSDbField = ""
        Me.edTb_caurcnextrc.NTSFormat = "0"
        Me.edTb_caurcnextrc.NTSForzaVisZoom = False
        Me.edTb_caurcnextrc.NTSOldValue = ""
        Me.edTb_caurcnextrc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_caurcnextrc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_caurcnextrc.Properties.Appearance.Options.UseTextOptions = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
