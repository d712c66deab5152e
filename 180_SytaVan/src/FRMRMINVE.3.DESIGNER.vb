Imports SytaVan.CLN__STD
Partial Class FRMRMINVE
    Inherits FRM__CHIL
#Region "Windows Form Designer generated code "

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante la finestra di modifica del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMINVE))
        Me.pnInizio = New SytaVan.NTSPanel()
        Me.lbTitolo = New SytaVan.NTSLabel()
        Me.cmdApri = New SytaVan.NTSButton()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdNuovo = New SytaVan.NTSButton()
        Me.pnLista = New SytaVan.NTSPanel()
        Me.pnArtico = New SytaVan.NTSPanel()
        Me.edArtico = New SytaVan.NTSTextBoxStr()
        Me.lbArtico = New SytaVan.NTSLabel()
        Me.grInve = New SytaVan.NTSGrid()
        Me.grvInve = New SytaVan.NTSGridView()
        Me.lsa_codart = New SytaVan.NTSGridColumn()
        Me.xx_desart = New SytaVan.NTSGridColumn()
        Me.lsa_note = New SytaVan.NTSGridColumn()
        Me.lsa_fase = New SytaVan.NTSGridColumn()
        Me.lsa_commeca = New SytaVan.NTSGridColumn()
        Me.xx_lottox = New SytaVan.NTSGridColumn()
        Me.lsa_matric = New SytaVan.NTSGridColumn()
        Me.xx_ump = New SytaVan.NTSGridColumn()
        Me.lsa_esist = New SytaVan.NTSGridColumn()
        Me.lsa_ubicaz = New SytaVan.NTSGridColumn()
        Me.lsa_tctaglia = New SytaVan.NTSGridColumn()
        Me.lsa_barcode = New SytaVan.NTSGridColumn()
        Me.lbNoColloca = New SytaVan.NTSLabel()
        Me.pnFunz = New SytaVan.NTSPanel()
        Me.cmdOpz = New SytaVan.NTSButton()
        Me.cmdInve = New SytaVan.NTSButton()
        Me.cmdDettArtico = New SytaVan.NTSButton()
        Me.cmdStrum = New SytaVan.NTSButton()
        Me.pnFase = New SytaVan.NTSPanel()
        Me.cmdFaseok = New SytaVan.NTSButton()
        Me.cbFase = New SytaVan.NTSComboBox()
        Me.cmdFase = New SytaVan.NTSButton()
        Me.lbFase = New SytaVan.NTSLabel()
        Me.pnComm = New SytaVan.NTSPanel()
        Me.edComm = New SytaVan.NTSTextBoxNum()
        Me.cmdComm = New SytaVan.NTSButton()
        Me.lbComm = New SytaVan.NTSLabel()
        Me.pnLotto = New SytaVan.NTSPanel()
        Me.edLotto = New SytaVan.NTSTextBoxStr()
        Me.cmdLotto = New SytaVan.NTSButton()
        Me.lbLotto = New SytaVan.NTSLabel()
        Me.pnMatr = New SytaVan.NTSPanel()
        Me.edMatr = New SytaVan.NTSTextBoxStr()
        Me.cmdMatr = New SytaVan.NTSButton()
        Me.lbMatr = New SytaVan.NTSLabel()
        Me.pnTagl = New SytaVan.NTSPanel()
        Me.cmdTaglok = New SytaVan.NTSButton()
        Me.cbTagl = New SytaVan.NTSComboBox()
        Me.cmdTagl = New SytaVan.NTSButton()
        Me.lbTagl = New SytaVan.NTSLabel()
        Me.pnQta = New SytaVan.NTSPanel()
        Me.edQta = New SytaVan.NTSTextBoxNum()
        Me.cbUm = New SytaVan.NTSComboBox()
        Me.cmdQta = New SytaVan.NTSButton()
        Me.lbQta = New SytaVan.NTSLabel()
        Me.pnUbicaz = New SytaVan.NTSPanel()
        Me.edUbic = New SytaVan.NTSTextBoxStr()
        Me.cmdUbicaz = New SytaVan.NTSButton()
        Me.lbUbic = New SytaVan.NTSLabel()
        Me.pnApri = New SytaVan.NTSPanel()
        Me.pnMenuApri = New SytaVan.NTSPanel()
        Me.lbOperatori = New SytaVan.NTSLabel()
        Me.ckAltriOp = New SytaVan.NTSCheckBox()
        Me.cmdDxApri = New SytaVan.NTSButton()
        Me.cmdConfermaApri = New SytaVan.NTSButton()
        Me.cmdSxApri = New SytaVan.NTSButton()
        Me.cmdAnnullaApri = New SytaVan.NTSButton()
        Me.cmdGiuApri = New SytaVan.NTSButton()
        Me.cmdSuApri = New SytaVan.NTSButton()
        Me.grApri = New SytaVan.NTSGrid()
        Me.grvApri = New SytaVan.NTSGridView()
        Me.tb_codlsar = New SytaVan.NTSGridColumn()
        Me.tb_deslsar = New SytaVan.NTSGridColumn()
        Me.tb_dtcomp = New SytaVan.NTSGridColumn()
        Me.tb_opnomest = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn1 = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn2 = New SytaVan.NTSGridColumn()
        Me.pnInve = New SytaVan.NTSPanel()
        Me.cmdDxInve = New SytaVan.NTSButton()
        Me.cmdSxInve = New SytaVan.NTSButton()
        Me.cmdIndinve = New SytaVan.NTSButton()
        Me.cmdGiuInve = New SytaVan.NTSButton()
        Me.cmdSuInve = New SytaVan.NTSButton()
        Me.cmdFullScreen = New SytaVan.NTSButton()
        Me.cmdEticArti = New SytaVan.NTSButton()
        Me.cmdIndinfo = New SytaVan.NTSButton()
        Me.cmdEsistenza = New SytaVan.NTSButton()
        Me.cmdBarcode = New SytaVan.NTSButton()
        Me.cmdEsisubic = New SytaVan.NTSButton()
        Me.pnInformazioni = New SytaVan.NTSPanel()
        Me.lbDettaglioArtico = New SytaVan.NTSLabel()
        Me.lbBarcode = New SytaVan.NTSLabel()
        Me.lbUbicart = New SytaVan.NTSLabel()
        Me.lbEsistArt = New SytaVan.NTSLabel()
        Me.cmdInfoArticolo = New SytaVan.NTSButton()
        Me.lbInfo = New SytaVan.NTSLabel()
        Me.lbInfoArt = New SytaVan.NTSLabel()
        Me.pnDettArt = New SytaVan.NTSPanel()
        Me.pnImgArti = New SytaVan.NTSPanel()
        Me.imArtico = New SytaVan.NTSPictureBox()
        Me.lbDesart = New SytaVan.NTSLabel()
        Me.lbDispoNetta = New SytaVan.NTSLabel()
        Me.lbDispo = New SytaVan.NTSLabel()
        Me.lbEsist = New SytaVan.NTSLabel()
        Me.edArtiDett = New SytaVan.NTSTextBoxStr()
        Me.cmdDxInfo = New SytaVan.NTSButton()
        Me.cmdSxInfo = New SytaVan.NTSButton()
        Me.cmdSuInfo = New SytaVan.NTSButton()
        Me.grInfo = New SytaVan.NTSGrid()
        Me.grvInfo = New SytaVan.NTSGridView()
        Me.xx_maga = New SytaVan.NTSGridColumn()
        Me.xx_ubicaz = New SytaVan.NTSGridColumn()
        Me.xx_barcode = New SytaVan.NTSGridColumn()
        Me.xx_quant = New SytaVan.NTSGridColumn()
        Me.cmdGiuInfo = New SytaVan.NTSButton()
        Me.cmdAnnullaInfo = New SytaVan.NTSButton()
        Me.pnStrum = New SytaVan.NTSPanel()
        Me.cmdCancRiga = New SytaVan.NTSButton()
        Me.cmdIndstrum = New SytaVan.NTSButton()
        Me.cmdSpezza = New SytaVan.NTSButton()
        Me.cmdCancTutto = New SytaVan.NTSButton()
        Me.ckBestfit = New SytaVan.NTSCheckBox()
        Me.cmdCompleta = New SytaVan.NTSButton()
        Me.pnOpz = New SytaVan.NTSPanel()
        Me.ckGenera = New SytaVan.NTSCheckBox()
        Me.ckChiediQta = New SytaVan.NTSCheckBox()
        Me.cmdIndOpz = New SytaVan.NTSButton()
        Me.cmdCancella = New SytaVan.NTSButton()
        Me.cmdSospendi = New SytaVan.NTSButton()
        Me.ckAggiungi = New SytaVan.NTSCheckBox()
        Me.edBarcode = New SytaVan.NTSButton()
        Me.pnNuovo = New SytaVan.NTSPanel()
        Me.cmdCancTitolo = New SytaVan.NTSButton()
        Me.lbMagaz = New SytaVan.NTSLabel()
        Me.lbMaga = New SytaVan.NTSLabel()
        Me.edMaga = New SytaVan.NTSTextBoxNum()
        Me.cbMaga = New SytaVan.NTSComboBox()
        Me.ckMaga = New SytaVan.NTSCheckBox()
        Me.lbTitoloLista = New SytaVan.NTSLabel()
        Me.edTitoloLista = New SytaVan.NTSTextBoxStr()
        Me.pnMenuNuovo = New SytaVan.NTSPanel()
        Me.cmdConfermaNuovo = New SytaVan.NTSButton()
        Me.cmdAnnullaNuovo = New SytaVan.NTSButton()
        Me.SolnonexGridColumn1 = New SytaVan.NTSGridColumn()
        Me.SolnonexGridColumn2 = New SytaVan.NTSGridColumn()
        Me.pnGrigliaDett = New SytaVan.NTSPanel()
        Me.pnImage = New SytaVan.NTSPanel()
        Me.imFullScreen = New SytaVan.NTSPictureBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInizio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInizio.SuspendLayout()
        CType(Me.pnLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLista.SuspendLayout()
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArtico.SuspendLayout()
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grInve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvInve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFunz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFunz.SuspendLayout()
        CType(Me.pnFase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFase.SuspendLayout()
        CType(Me.cbFase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnComm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnComm.SuspendLayout()
        CType(Me.edComm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLotto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLotto.SuspendLayout()
        CType(Me.edLotto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMatr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMatr.SuspendLayout()
        CType(Me.edMatr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTagl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTagl.SuspendLayout()
        CType(Me.cbTagl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnQta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnQta.SuspendLayout()
        CType(Me.edQta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnUbicaz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnUbicaz.SuspendLayout()
        CType(Me.edUbic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnApri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnApri.SuspendLayout()
        CType(Me.pnMenuApri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMenuApri.SuspendLayout()
        CType(Me.ckAltriOp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grApri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvApri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInve.SuspendLayout()
        CType(Me.pnInformazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInformazioni.SuspendLayout()
        CType(Me.pnDettArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDettArt.SuspendLayout()
        CType(Me.pnImgArti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImgArti.SuspendLayout()
        CType(Me.imArtico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edArtiDett.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnStrum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnStrum.SuspendLayout()
        CType(Me.ckBestfit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnOpz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnOpz.SuspendLayout()
        CType(Me.ckGenera.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckChiediQta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggiungi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnNuovo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNuovo.SuspendLayout()
        CType(Me.edMaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTitoloLista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMenuNuovo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMenuNuovo.SuspendLayout()
        CType(Me.pnGrigliaDett, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrigliaDett.SuspendLayout()
        CType(Me.pnImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImage.SuspendLayout()
        CType(Me.imFullScreen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnInizio
        '
        Me.pnInizio.AllowDrop = True
        Me.pnInizio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInizio.Appearance.Options.UseBackColor = True
        Me.pnInizio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInizio.Controls.Add(Me.lbTitolo)
        Me.pnInizio.Controls.Add(Me.cmdApri)
        Me.pnInizio.Controls.Add(Me.cmdEsci)
        Me.pnInizio.Controls.Add(Me.cmdNuovo)
        Me.pnInizio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnInizio.Location = New System.Drawing.Point(0, 0)
        Me.pnInizio.Name = "pnInizio"
        Me.pnInizio.NTSActiveTrasparency = True
        Me.pnInizio.Size = New System.Drawing.Size(240, 270)
        Me.pnInizio.TabIndex = 22
        Me.pnInizio.Text = "Inizio"
        '
        'lbTitolo
        '
        Me.lbTitolo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbTitolo.AutoSize = True
        Me.lbTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lbTitolo.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitolo.Location = New System.Drawing.Point(55, 16)
        Me.lbTitolo.Name = "lbTitolo"
        Me.lbTitolo.NTSDbField = ""
        Me.lbTitolo.Size = New System.Drawing.Size(129, 50)
        Me.lbTitolo.TabIndex = 5
        Me.lbTitolo.Text = "Inventario" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "su Palmare"
        Me.lbTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTitolo.Tooltip = ""
        Me.lbTitolo.UseMnemonic = False
        '
        'cmdApri
        '
        Me.cmdApri.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdApri.Appearance.Options.UseTextOptions = True
        Me.cmdApri.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdApri.Image = CType(resources.GetObject("cmdApri.Image"), System.Drawing.Image)
        Me.cmdApri.ImagePath = ""
        Me.cmdApri.ImageText = ""
        Me.cmdApri.Location = New System.Drawing.Point(147, 92)
        Me.cmdApri.Name = "cmdApri"
        Me.cmdApri.NTSContextMenu = Nothing
        Me.cmdApri.Size = New System.Drawing.Size(80, 40)
        Me.cmdApri.TabIndex = 4
        Me.cmdApri.Text = "Apri "
        '
        'cmdEsci
        '
        Me.cmdEsci.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(80, 216)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(80, 40)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.Text = "Esci"
        '
        'cmdNuovo
        '
        Me.cmdNuovo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdNuovo.Appearance.Options.UseTextOptions = True
        Me.cmdNuovo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdNuovo.Image = CType(resources.GetObject("cmdNuovo.Image"), System.Drawing.Image)
        Me.cmdNuovo.ImagePath = ""
        Me.cmdNuovo.ImageText = ""
        Me.cmdNuovo.Location = New System.Drawing.Point(23, 92)
        Me.cmdNuovo.Name = "cmdNuovo"
        Me.cmdNuovo.NTSContextMenu = Nothing
        Me.cmdNuovo.Size = New System.Drawing.Size(80, 40)
        Me.cmdNuovo.TabIndex = 2
        Me.cmdNuovo.Text = "Nuovo"
        '
        'pnLista
        '
        Me.pnLista.AllowDrop = True
        Me.pnLista.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLista.Appearance.Options.UseBackColor = True
        Me.pnLista.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLista.Controls.Add(Me.pnArtico)
        Me.pnLista.Controls.Add(Me.grInve)
        Me.pnLista.Controls.Add(Me.lbNoColloca)
        Me.pnLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLista.Location = New System.Drawing.Point(492, 0)
        Me.pnLista.Name = "pnLista"
        Me.pnLista.NTSActiveTrasparency = True
        Me.pnLista.Size = New System.Drawing.Size(240, 270)
        Me.pnLista.TabIndex = 23
        Me.pnLista.Text = "Prelievo"
        '
        'pnArtico
        '
        Me.pnArtico.AllowDrop = True
        Me.pnArtico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnArtico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnArtico.Appearance.Options.UseBackColor = True
        Me.pnArtico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArtico.Controls.Add(Me.edArtico)
        Me.pnArtico.Controls.Add(Me.lbArtico)
        Me.pnArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnArtico.Location = New System.Drawing.Point(0, 0)
        Me.pnArtico.Name = "pnArtico"
        Me.pnArtico.NTSActiveTrasparency = True
        Me.pnArtico.Size = New System.Drawing.Size(240, 32)
        Me.pnArtico.TabIndex = 25
        Me.pnArtico.Text = "pnPrelart"
        '
        'edArtico
        '
        Me.edArtico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edArtico.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edArtico.Location = New System.Drawing.Point(59, 3)
        Me.edArtico.Name = "edArtico"
        Me.edArtico.NTSDbField = ""
        Me.edArtico.NTSForzaVisZoom = False
        Me.edArtico.NTSOldValue = ""
        Me.edArtico.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edArtico.Properties.Appearance.Options.UseFont = True
        Me.edArtico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArtico.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArtico.Properties.AutoHeight = False
        Me.edArtico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edArtico.Properties.MaxLength = 65536
        Me.edArtico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edArtico.Size = New System.Drawing.Size(178, 26)
        Me.edArtico.TabIndex = 6
        '
        'lbArtico
        '
        Me.lbArtico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbArtico.BackColor = System.Drawing.Color.Transparent
        Me.lbArtico.Location = New System.Drawing.Point(0, 0)
        Me.lbArtico.Name = "lbArtico"
        Me.lbArtico.NTSDbField = ""
        Me.lbArtico.Size = New System.Drawing.Size(240, 32)
        Me.lbArtico.TabIndex = 6
        Me.lbArtico.Text = "Art./UdC"
        Me.lbArtico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbArtico.Tooltip = ""
        Me.lbArtico.UseMnemonic = False
        '
        'grInve
        '
        Me.grInve.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grInve.EmbeddedNavigator.Name = ""
        Me.grInve.Location = New System.Drawing.Point(3, 33)
        Me.grInve.MainView = Me.grvInve
        Me.grInve.Name = "grInve"
        Me.grInve.Size = New System.Drawing.Size(234, 189)
        Me.grInve.TabIndex = 0
        Me.grInve.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvInve})
        '
        'grvInve
        '
        Me.grvInve.ActiveFilterEnabled = False
        Me.grvInve.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lsa_codart, Me.xx_desart, Me.lsa_note, Me.lsa_fase, Me.lsa_commeca, Me.xx_lottox, Me.lsa_matric, Me.xx_ump, Me.lsa_esist, Me.lsa_ubicaz, Me.lsa_tctaglia, Me.lsa_barcode})
        Me.grvInve.Enabled = False
        Me.grvInve.GridControl = Me.grInve
        Me.grvInve.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvInve.MinRowHeight = 14
        Me.grvInve.Name = "grvInve"
        Me.grvInve.NTSAllowDelete = True
        Me.grvInve.NTSAllowInsert = True
        Me.grvInve.NTSAllowUpdate = True
        Me.grvInve.NTSMenuContext = Nothing
        Me.grvInve.OptionsBehavior.Editable = False
        Me.grvInve.OptionsCustomization.AllowRowSizing = True
        Me.grvInve.OptionsFilter.AllowFilterEditor = False
        Me.grvInve.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvInve.OptionsNavigation.UseTabKey = False
        Me.grvInve.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvInve.OptionsView.ColumnAutoWidth = False
        Me.grvInve.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvInve.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvInve.OptionsView.ShowGroupPanel = False
        Me.grvInve.OptionsView.ShowIndicator = False
        Me.grvInve.RowHeight = 14
        '
        'lsa_codart
        '
        Me.lsa_codart.AppearanceCell.Options.UseBackColor = True
        Me.lsa_codart.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_codart.Caption = "Art."
        Me.lsa_codart.Enabled = True
        Me.lsa_codart.FieldName = "lsa_codart"
        Me.lsa_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_codart.Name = "lsa_codart"
        Me.lsa_codart.NTSRepositoryComboBox = Nothing
        Me.lsa_codart.NTSRepositoryItemCheck = Nothing
        Me.lsa_codart.NTSRepositoryItemMemo = Nothing
        Me.lsa_codart.NTSRepositoryItemText = Nothing
        Me.lsa_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_codart.OptionsFilter.AllowFilter = False
        Me.lsa_codart.Visible = True
        Me.lsa_codart.VisibleIndex = 0
        Me.lsa_codart.Width = 37
        '
        'xx_desart
        '
        Me.xx_desart.AppearanceCell.Options.UseBackColor = True
        Me.xx_desart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desart.Caption = "Descr."
        Me.xx_desart.Enabled = False
        Me.xx_desart.FieldName = "xx_desart"
        Me.xx_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desart.Name = "xx_desart"
        Me.xx_desart.NTSRepositoryComboBox = Nothing
        Me.xx_desart.NTSRepositoryItemCheck = Nothing
        Me.xx_desart.NTSRepositoryItemMemo = Nothing
        Me.xx_desart.NTSRepositoryItemText = Nothing
        Me.xx_desart.OptionsColumn.AllowEdit = False
        Me.xx_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desart.OptionsColumn.ReadOnly = True
        Me.xx_desart.OptionsFilter.AllowFilter = False
        Me.xx_desart.Visible = True
        Me.xx_desart.VisibleIndex = 2
        Me.xx_desart.Width = 35
        '
        'lsa_note
        '
        Me.lsa_note.AppearanceCell.Options.UseBackColor = True
        Me.lsa_note.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_note.Caption = "Note"
        Me.lsa_note.Enabled = True
        Me.lsa_note.FieldName = "lsa_note"
        Me.lsa_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_note.Name = "lsa_note"
        Me.lsa_note.NTSRepositoryComboBox = Nothing
        Me.lsa_note.NTSRepositoryItemCheck = Nothing
        Me.lsa_note.NTSRepositoryItemMemo = Nothing
        Me.lsa_note.NTSRepositoryItemText = Nothing
        Me.lsa_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_note.OptionsFilter.AllowFilter = False
        Me.lsa_note.Visible = True
        Me.lsa_note.VisibleIndex = 1
        Me.lsa_note.Width = 37
        '
        'lsa_fase
        '
        Me.lsa_fase.AppearanceCell.Options.UseBackColor = True
        Me.lsa_fase.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_fase.Caption = "Fase"
        Me.lsa_fase.Enabled = True
        Me.lsa_fase.FieldName = "lsa_fase"
        Me.lsa_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_fase.Name = "lsa_fase"
        Me.lsa_fase.NTSRepositoryComboBox = Nothing
        Me.lsa_fase.NTSRepositoryItemCheck = Nothing
        Me.lsa_fase.NTSRepositoryItemMemo = Nothing
        Me.lsa_fase.NTSRepositoryItemText = Nothing
        Me.lsa_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_fase.OptionsFilter.AllowFilter = False
        Me.lsa_fase.Visible = True
        Me.lsa_fase.VisibleIndex = 3
        Me.lsa_fase.Width = 35
        '
        'lsa_commeca
        '
        Me.lsa_commeca.AppearanceCell.Options.UseBackColor = True
        Me.lsa_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_commeca.Caption = "Comm"
        Me.lsa_commeca.Enabled = True
        Me.lsa_commeca.FieldName = "lsa_commeca"
        Me.lsa_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_commeca.Name = "lsa_commeca"
        Me.lsa_commeca.NTSRepositoryComboBox = Nothing
        Me.lsa_commeca.NTSRepositoryItemCheck = Nothing
        Me.lsa_commeca.NTSRepositoryItemMemo = Nothing
        Me.lsa_commeca.NTSRepositoryItemText = Nothing
        Me.lsa_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_commeca.OptionsFilter.AllowFilter = False
        Me.lsa_commeca.Visible = True
        Me.lsa_commeca.VisibleIndex = 4
        Me.lsa_commeca.Width = 35
        '
        'xx_lottox
        '
        Me.xx_lottox.AppearanceCell.Options.UseBackColor = True
        Me.xx_lottox.AppearanceCell.Options.UseTextOptions = True
        Me.xx_lottox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_lottox.Caption = "Lotto"
        Me.xx_lottox.Enabled = True
        Me.xx_lottox.FieldName = "xx_lottox"
        Me.xx_lottox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_lottox.Name = "xx_lottox"
        Me.xx_lottox.NTSRepositoryComboBox = Nothing
        Me.xx_lottox.NTSRepositoryItemCheck = Nothing
        Me.xx_lottox.NTSRepositoryItemMemo = Nothing
        Me.xx_lottox.NTSRepositoryItemText = Nothing
        Me.xx_lottox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_lottox.OptionsFilter.AllowFilter = False
        Me.xx_lottox.Visible = True
        Me.xx_lottox.VisibleIndex = 5
        Me.xx_lottox.Width = 35
        '
        'lsa_matric
        '
        Me.lsa_matric.AppearanceCell.Options.UseBackColor = True
        Me.lsa_matric.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_matric.Caption = "Matric"
        Me.lsa_matric.Enabled = True
        Me.lsa_matric.FieldName = "lsa_matric"
        Me.lsa_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_matric.Name = "lsa_matric"
        Me.lsa_matric.NTSRepositoryComboBox = Nothing
        Me.lsa_matric.NTSRepositoryItemCheck = Nothing
        Me.lsa_matric.NTSRepositoryItemMemo = Nothing
        Me.lsa_matric.NTSRepositoryItemText = Nothing
        Me.lsa_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_matric.OptionsFilter.AllowFilter = False
        Me.lsa_matric.Visible = True
        Me.lsa_matric.VisibleIndex = 6
        Me.lsa_matric.Width = 35
        '
        'xx_ump
        '
        Me.xx_ump.AppearanceCell.Options.UseBackColor = True
        Me.xx_ump.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ump.Caption = "UMP"
        Me.xx_ump.Enabled = False
        Me.xx_ump.FieldName = "xx_ump"
        Me.xx_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ump.Name = "xx_ump"
        Me.xx_ump.NTSRepositoryComboBox = Nothing
        Me.xx_ump.NTSRepositoryItemCheck = Nothing
        Me.xx_ump.NTSRepositoryItemMemo = Nothing
        Me.xx_ump.NTSRepositoryItemText = Nothing
        Me.xx_ump.OptionsColumn.AllowEdit = False
        Me.xx_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ump.OptionsColumn.ReadOnly = True
        Me.xx_ump.OptionsFilter.AllowFilter = False
        Me.xx_ump.Visible = True
        Me.xx_ump.VisibleIndex = 7
        Me.xx_ump.Width = 35
        '
        'lsa_esist
        '
        Me.lsa_esist.AppearanceCell.Options.UseBackColor = True
        Me.lsa_esist.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_esist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_esist.Caption = "Qta"
        Me.lsa_esist.Enabled = True
        Me.lsa_esist.FieldName = "lsa_esist"
        Me.lsa_esist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_esist.Name = "lsa_esist"
        Me.lsa_esist.NTSRepositoryComboBox = Nothing
        Me.lsa_esist.NTSRepositoryItemCheck = Nothing
        Me.lsa_esist.NTSRepositoryItemMemo = Nothing
        Me.lsa_esist.NTSRepositoryItemText = Nothing
        Me.lsa_esist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_esist.OptionsFilter.AllowFilter = False
        Me.lsa_esist.Visible = True
        Me.lsa_esist.VisibleIndex = 9
        Me.lsa_esist.Width = 35
        '
        'lsa_ubicaz
        '
        Me.lsa_ubicaz.AppearanceCell.Options.UseBackColor = True
        Me.lsa_ubicaz.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_ubicaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_ubicaz.Caption = "Ubic."
        Me.lsa_ubicaz.Enabled = True
        Me.lsa_ubicaz.FieldName = "lsa_ubicaz"
        Me.lsa_ubicaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_ubicaz.Name = "lsa_ubicaz"
        Me.lsa_ubicaz.NTSRepositoryComboBox = Nothing
        Me.lsa_ubicaz.NTSRepositoryItemCheck = Nothing
        Me.lsa_ubicaz.NTSRepositoryItemMemo = Nothing
        Me.lsa_ubicaz.NTSRepositoryItemText = Nothing
        Me.lsa_ubicaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_ubicaz.OptionsFilter.AllowFilter = False
        Me.lsa_ubicaz.Visible = True
        Me.lsa_ubicaz.VisibleIndex = 10
        Me.lsa_ubicaz.Width = 35
        '
        'lsa_tctaglia
        '
        Me.lsa_tctaglia.AppearanceCell.Options.UseBackColor = True
        Me.lsa_tctaglia.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_tctaglia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_tctaglia.Caption = "Taglia"
        Me.lsa_tctaglia.Enabled = True
        Me.lsa_tctaglia.FieldName = "lsa_tctaglia"
        Me.lsa_tctaglia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_tctaglia.Name = "lsa_tctaglia"
        Me.lsa_tctaglia.NTSRepositoryComboBox = Nothing
        Me.lsa_tctaglia.NTSRepositoryItemCheck = Nothing
        Me.lsa_tctaglia.NTSRepositoryItemMemo = Nothing
        Me.lsa_tctaglia.NTSRepositoryItemText = Nothing
        Me.lsa_tctaglia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_tctaglia.OptionsFilter.AllowFilter = False
        Me.lsa_tctaglia.Visible = True
        Me.lsa_tctaglia.VisibleIndex = 8
        Me.lsa_tctaglia.Width = 35
        '
        'lsa_barcode
        '
        Me.lsa_barcode.AppearanceCell.Options.UseBackColor = True
        Me.lsa_barcode.AppearanceCell.Options.UseTextOptions = True
        Me.lsa_barcode.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lsa_barcode.Caption = "BC"
        Me.lsa_barcode.Enabled = True
        Me.lsa_barcode.FieldName = "lsa_barcode"
        Me.lsa_barcode.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lsa_barcode.Name = "lsa_barcode"
        Me.lsa_barcode.NTSRepositoryComboBox = Nothing
        Me.lsa_barcode.NTSRepositoryItemCheck = Nothing
        Me.lsa_barcode.NTSRepositoryItemMemo = Nothing
        Me.lsa_barcode.NTSRepositoryItemText = Nothing
        Me.lsa_barcode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lsa_barcode.OptionsFilter.AllowFilter = False
        Me.lsa_barcode.Visible = True
        Me.lsa_barcode.VisibleIndex = 11
        Me.lsa_barcode.Width = 35
        '
        'lbNoColloca
        '
        Me.lbNoColloca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNoColloca.BackColor = System.Drawing.Color.Transparent
        Me.lbNoColloca.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNoColloca.Location = New System.Drawing.Point(0, -1)
        Me.lbNoColloca.Name = "lbNoColloca"
        Me.lbNoColloca.NTSDbField = ""
        Me.lbNoColloca.Size = New System.Drawing.Size(240, 32)
        Me.lbNoColloca.TabIndex = 7
        Me.lbNoColloca.Text = "Tutte le righe sono già state collocate"
        Me.lbNoColloca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbNoColloca.Tooltip = ""
        Me.lbNoColloca.UseMnemonic = False
        '
        'pnFunz
        '
        Me.pnFunz.AllowDrop = True
        Me.pnFunz.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFunz.Appearance.Options.UseBackColor = True
        Me.pnFunz.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFunz.Controls.Add(Me.cmdOpz)
        Me.pnFunz.Controls.Add(Me.cmdInve)
        Me.pnFunz.Controls.Add(Me.cmdDettArtico)
        Me.pnFunz.Controls.Add(Me.cmdStrum)
        Me.pnFunz.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFunz.Location = New System.Drawing.Point(246, 524)
        Me.pnFunz.Name = "pnFunz"
        Me.pnFunz.NTSActiveTrasparency = True
        Me.pnFunz.Size = New System.Drawing.Size(240, 46)
        Me.pnFunz.TabIndex = 22
        Me.pnFunz.Text = "Menu"
        '
        'cmdOpz
        '
        Me.cmdOpz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOpz.Appearance.Options.UseTextOptions = True
        Me.cmdOpz.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdOpz.Image = CType(resources.GetObject("cmdOpz.Image"), System.Drawing.Image)
        Me.cmdOpz.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cmdOpz.ImagePath = ""
        Me.cmdOpz.ImageText = ""
        Me.cmdOpz.Location = New System.Drawing.Point(182, 3)
        Me.cmdOpz.Name = "cmdOpz"
        Me.cmdOpz.NTSContextMenu = Nothing
        Me.cmdOpz.Size = New System.Drawing.Size(55, 40)
        Me.cmdOpz.TabIndex = 15
        '
        'cmdInve
        '
        Me.cmdInve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdInve.Appearance.Options.UseTextOptions = True
        Me.cmdInve.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdInve.ImagePath = ""
        Me.cmdInve.ImageText = ""
        Me.cmdInve.Location = New System.Drawing.Point(3, 3)
        Me.cmdInve.Name = "cmdInve"
        Me.cmdInve.NTSContextMenu = Nothing
        Me.cmdInve.Size = New System.Drawing.Size(55, 40)
        Me.cmdInve.TabIndex = 0
        Me.cmdInve.Text = "Cursore Griglia"
        '
        'cmdDettArtico
        '
        Me.cmdDettArtico.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDettArtico.Appearance.Options.UseTextOptions = True
        Me.cmdDettArtico.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdDettArtico.ImagePath = ""
        Me.cmdDettArtico.ImageText = ""
        Me.cmdDettArtico.Location = New System.Drawing.Point(123, 3)
        Me.cmdDettArtico.Name = "cmdDettArtico"
        Me.cmdDettArtico.NTSContextMenu = Nothing
        Me.cmdDettArtico.Size = New System.Drawing.Size(55, 40)
        Me.cmdDettArtico.TabIndex = 14
        Me.cmdDettArtico.Text = "Dettaglio articolo"
        '
        'cmdStrum
        '
        Me.cmdStrum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdStrum.ImagePath = ""
        Me.cmdStrum.ImageText = ""
        Me.cmdStrum.Location = New System.Drawing.Point(62, 3)
        Me.cmdStrum.Name = "cmdStrum"
        Me.cmdStrum.NTSContextMenu = Nothing
        Me.cmdStrum.Size = New System.Drawing.Size(55, 40)
        Me.cmdStrum.TabIndex = 2
        Me.cmdStrum.Text = "Strum."
        '
        'pnFase
        '
        Me.pnFase.AllowDrop = True
        Me.pnFase.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFase.Appearance.Options.UseBackColor = True
        Me.pnFase.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFase.Controls.Add(Me.cmdFaseok)
        Me.pnFase.Controls.Add(Me.cbFase)
        Me.pnFase.Controls.Add(Me.cmdFase)
        Me.pnFase.Controls.Add(Me.lbFase)
        Me.pnFase.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFase.Location = New System.Drawing.Point(246, 273)
        Me.pnFase.Name = "pnFase"
        Me.pnFase.NTSActiveTrasparency = True
        Me.pnFase.Size = New System.Drawing.Size(240, 32)
        Me.pnFase.TabIndex = 26
        Me.pnFase.Text = "SolnonexPanel2"
        Me.pnFase.Visible = False
        '
        'cmdFaseok
        '
        Me.cmdFaseok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFaseok.ImagePath = ""
        Me.cmdFaseok.ImageText = ""
        Me.cmdFaseok.Location = New System.Drawing.Point(196, 1)
        Me.cmdFaseok.Name = "cmdFaseok"
        Me.cmdFaseok.NTSContextMenu = Nothing
        Me.cmdFaseok.Size = New System.Drawing.Size(43, 30)
        Me.cmdFaseok.TabIndex = 8
        Me.cmdFaseok.Text = "Ok"
        '
        'cbFase
        '
        Me.cbFase.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbFase.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbFase.DataSource = Nothing
        Me.cbFase.DisplayMember = ""
        Me.cbFase.Location = New System.Drawing.Point(93, 3)
        Me.cbFase.Name = "cbFase"
        Me.cbFase.NTSDbField = ""
        Me.cbFase.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFase.Properties.Appearance.Options.UseFont = True
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()

    End Sub
#End Region
End Class
