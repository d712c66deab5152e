Partial Class FRMRMMOVI
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMMOVI))
        Me.pnMenu = New SytaVan.NTSPanel
        Me.cmdPiede = New SytaVan.NTSButton
        Me.cmdTestata = New SytaVan.NTSButton
        Me.cmdColloca = New SytaVan.NTSButton
        Me.cmdPrelievo = New SytaVan.NTSButton
        Me.pnInizio = New SytaVan.NTSPanel
        Me.ckMaga = New SytaVan.NTSCheckBox
        Me.cmdApri = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdSospendi = New SytaVan.NTSButton
        Me.fmDestin = New SytaVan.NTSGroupBox
        Me.lbMagadest = New SytaVan.NTSLabel
        Me.edMagaDest = New SytaVan.NTSTextBoxNum
        Me.cbMagaDest = New SytaVan.NTSComboBox
        Me.fmPart = New SytaVan.NTSGroupBox
        Me.cmdCancUbicaz = New SytaVan.NTSButton
        Me.edUbicaz = New SytaVan.NTSTextBoxStr
        Me.lbMagapar = New SytaVan.NTSLabel
        Me.edMagapar = New SytaVan.NTSTextBoxNum
        Me.lbUbicaz = New SytaVan.NTSLabel
        Me.cbMagaPar = New SytaVan.NTSComboBox
        Me.pnUbic = New SytaVan.NTSPanel
        Me.pnArtico = New SytaVan.NTSPanel
        Me.edArtico = New SytaVan.NTSTextBoxStr
        Me.lbArtico = New SytaVan.NTSLabel
        Me.grMovi = New SytaVan.NTSGrid
        Me.grvMovi = New SytaVan.NTSGridView
        Me.mu_idpall = New SytaVan.NTSGridColumn
        Me.mu_codart = New SytaVan.NTSGridColumn
        Me.xx_desart = New SytaVan.NTSGridColumn
        Me.mu_fase = New SytaVan.NTSGridColumn
        Me.mu_tctaglia = New SytaVan.NTSGridColumn
        Me.xx_lottox = New SytaVan.NTSGridColumn
        Me.mu_commecap = New SytaVan.NTSGridColumn
        Me.mu_matric = New SytaVan.NTSGridColumn
        Me.xx_ump = New SytaVan.NTSGridColumn
        Me.mu_quant = New SytaVan.NTSGridColumn
        Me.mu_magaz1 = New SytaVan.NTSGridColumn
        Me.mu_ubicazp = New SytaVan.NTSGridColumn
        Me.mu_magaz2 = New SytaVan.NTSGridColumn
        Me.mu_ubicaza = New SytaVan.NTSGridColumn
        Me.xx_ubic = New SytaVan.NTSGridColumn
        Me.xx_ubicst = New SytaVan.NTSGridColumn
        Me.mu_commecaa = New SytaVan.NTSGridColumn
        Me.xx_status = New SytaVan.NTSGridColumn
        Me.lbNoColloca = New SytaVan.NTSLabel
        Me.pnFunz = New SytaVan.NTSPanel
        Me.cmdStock = New SytaVan.NTSButton
        Me.cmdMovi = New SytaVan.NTSButton
        Me.cmdInfo = New SytaVan.NTSButton
        Me.cmdStrum = New SytaVan.NTSButton
        Me.pnFase = New SytaVan.NTSPanel
        Me.cmdFaseok = New SytaVan.NTSButton
        Me.cbFase = New SytaVan.NTSComboBox
        Me.cmdFase = New SytaVan.NTSButton
        Me.lbFase = New SytaVan.NTSLabel
        Me.pnComm = New SytaVan.NTSPanel
        Me.edComm = New SytaVan.NTSTextBoxNum
        Me.cmdComm = New SytaVan.NTSButton
        Me.lbComm = New SytaVan.NTSLabel
        Me.pnLotto = New SytaVan.NTSPanel
        Me.edLotto = New SytaVan.NTSTextBoxStr
        Me.cmdLotto = New SytaVan.NTSButton
        Me.lbLotto = New SytaVan.NTSLabel
        Me.pnMatr = New SytaVan.NTSPanel
        Me.edMatr = New SytaVan.NTSTextBoxStr
        Me.cmdMatr = New SytaVan.NTSButton
        Me.lbMatr = New SytaVan.NTSLabel
        Me.pnTagl = New SytaVan.NTSPanel
        Me.cmdTaglok = New SytaVan.NTSButton
        Me.cbTagl = New SytaVan.NTSComboBox
        Me.cmdTagl = New SytaVan.NTSButton
        Me.lbTagl = New SytaVan.NTSLabel
        Me.pnQta = New SytaVan.NTSPanel
        Me.edQta = New SytaVan.NTSTextBoxNum
        Me.cbUm = New SytaVan.NTSComboBox
        Me.cmdQta = New SytaVan.NTSButton
        Me.lbQta = New SytaVan.NTSLabel
        Me.pnUbicaz = New SytaVan.NTSPanel
        Me.cmdGiub = New SytaVan.NTSButton
        Me.cmdSiub = New SytaVan.NTSButton
        Me.edUbic = New SytaVan.NTSTextBoxStr
        Me.cmdUbicaz = New SytaVan.NTSButton
        Me.lbUbic = New SytaVan.NTSLabel
        Me.pnApri = New SytaVan.NTSPanel
        Me.pnMenuApri = New SytaVan.NTSPanel
        Me.cmdConfermaApri = New SytaVan.NTSButton
        Me.cmdAnnullaApri = New SytaVan.NTSButton
        Me.cmdGiuApri = New SytaVan.NTSButton
        Me.cmdSuApri = New SytaVan.NTSButton
        Me.grApri = New SytaVan.NTSGrid
        Me.grvApri = New SytaVan.NTSGridView
        Me.xx_opnome = New SytaVan.NTSGridColumn
        Me.xx_datmov = New SytaVan.NTSGridColumn
        Me.pnMovi = New SytaVan.NTSPanel
        Me.cmdDxMovi = New SytaVan.NTSButton
        Me.cmdSxMovi = New SytaVan.NTSButton
        Me.cmdIndmovi = New SytaVan.NTSButton
        Me.cmdGiuMovi = New SytaVan.NTSButton
        Me.cmdSuMovi = New SytaVan.NTSButton
        Me.pnInfo = New SytaVan.NTSPanel
        Me.cmdEticArti = New SytaVan.NTSButton
        Me.cmdDettArtico = New SytaVan.NTSButton
        Me.cmdStampaUdC = New SytaVan.NTSButton
        Me.cmdIndinfo = New SytaVan.NTSButton
        Me.cmdEsistenza = New SytaVan.NTSButton
        Me.cmdBarcode = New SytaVan.NTSButton
        Me.cmdEsisubic = New SytaVan.NTSButton
        Me.pnInformazioni = New SytaVan.NTSPanel
        Me.lbNComm = New SytaVan.NTSLabel
        Me.lbNLotto = New SytaVan.NTSLabel
        Me.ckInfoComm = New SytaVan.NTSCheckBox
        Me.ckInfoLotto = New SytaVan.NTSCheckBox
        Me.lbBarcode = New SytaVan.NTSLabel
        Me.lbUbiart = New SytaVan.NTSLabel
        Me.lbEsiart = New SytaVan.NTSLabel
        Me.lbArticolo = New SytaVan.NTSLabel
        Me.cmdDxInfo = New SytaVan.NTSButton
        Me.cmdSxInfo = New SytaVan.NTSButton
        Me.cmdSuInfo = New SytaVan.NTSButton
        Me.grInfo = New SytaVan.NTSGrid
        Me.grvInfo = New SytaVan.NTSGridView
        Me.xx_maga = New SytaVan.NTSGridColumn
        Me.xx_ubicaz = New SytaVan.NTSGridColumn
        Me.xx_barcode = New SytaVan.NTSGridColumn
        Me.xx_lotto = New SytaVan.NTSGridColumn
        Me.xx_comm = New SytaVan.NTSGridColumn
        Me.xx_quant = New SytaVan.NTSGridColumn
        Me.cmdGiuInfo = New SytaVan.NTSButton
        Me.cmdAnnullaInfo = New SytaVan.NTSButton
        Me.pnStrum = New SytaVan.NTSPanel
        Me.cmdCancRiga = New SytaVan.NTSButton
        Me.cmdIndstrum = New SytaVan.NTSButton
        Me.cmdSpezza = New SytaVan.NTSButton
        Me.cmdCancTutto = New SytaVan.NTSButton
        Me.ckPrelColl = New SytaVan.NTSCheckBox
        Me.ckCollvel = New SytaVan.NTSCheckBox
        Me.ckBestfit = New SytaVan.NTSCheckBox
        Me.ckCommecaa = New SytaVan.NTSCheckBox
        Me.cmdCompleta = New SytaVan.NTSButton
        Me.pnPiede = New SytaVan.NTSPanel
        Me.edBarcode = New SytaVan.NTSButton
        Me.pnAbba = New SytaVan.NTSPanel
        Me.lbAbba = New SytaVan.NTSLabel
        Me.grAbba = New SytaVan.NTSGrid
        Me.grvAbba = New SytaVan.NTSGridView
        Me.mm_codart = New SytaVan.NTSGridColumn
        Me.xx_descrabba = New SytaVan.NTSGridColumn
        Me.mm_lotto = New SytaVan.NTSGridColumn
        Me.mm_fase = New SytaVan.NTSGridColumn
        Me.xx_ubica = New SytaVan.NTSGridColumn
        Me.xx_quantabba = New SytaVan.NTSGridColumn
        Me.cmdIndAbbassa = New SytaVan.NTSButton
        CType(Me.pnMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMenu.SuspendLayout()
        CType(Me.pnInizio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInizio.SuspendLayout()
        CType(Me.ckMaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDestin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDestin.SuspendLayout()
        CType(Me.edMagaDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMagaDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPart.SuspendLayout()
        CType(Me.edUbicaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMagapar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMagaPar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnUbic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnUbic.SuspendLayout()
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArtico.SuspendLayout()
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grMovi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMovi, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.grApri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvApri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMovi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMovi.SuspendLayout()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfo.SuspendLayout()
        CType(Me.pnInformazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInformazioni.SuspendLayout()
        CType(Me.ckInfoComm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckInfoLotto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnStrum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnStrum.SuspendLayout()
        CType(Me.ckPrelColl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCollvel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckBestfit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCommecaa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPiede, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPiede.SuspendLayout()
        CType(Me.pnAbba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAbba.SuspendLayout()
        CType(Me.grAbba, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAbba, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnMenu
        '
        Me.pnMenu.AllowDrop = True
        Me.pnMenu.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMenu.Appearance.Options.UseBackColor = True
        Me.pnMenu.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMenu.Controls.Add(Me.cmdPiede)
        Me.pnMenu.Controls.Add(Me.cmdTestata)
        Me.pnMenu.Controls.Add(Me.cmdColloca)
        Me.pnMenu.Controls.Add(Me.cmdPrelievo)
        Me.pnMenu.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMenu.Location = New System.Drawing.Point(0, 0)
        Me.pnMenu.Name = "pnMenu"
        Me.pnMenu.NTSActiveTrasparency = True
        Me.pnMenu.Size = New System.Drawing.Size(240, 46)
        Me.pnMenu.TabIndex = 21
        Me.pnMenu.Text = "Inizio"
        '
        'cmdPiede
        '
        Me.cmdPiede.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdPiede.ImageText = ""
        Me.cmdPiede.Location = New System.Drawing.Point(181, 3)
        Me.cmdPiede.Name = "cmdPiede"
        Me.cmdPiede.Size = New System.Drawing.Size(55, 40)
        Me.cmdPiede.TabIndex = 1
        Me.cmdPiede.Text = "Opzioni"
        '
        'cmdTestata
        '
        Me.cmdTestata.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdTestata.Enabled = False
        Me.cmdTestata.ImageText = ""
        Me.cmdTestata.Location = New System.Drawing.Point(4, 3)
        Me.cmdTestata.Name = "cmdTestata"
        Me.cmdTestata.Size = New System.Drawing.Size(55, 40)
        Me.cmdTestata.TabIndex = 0
        Me.cmdTestata.Text = "Testata"
        '
        'cmdColloca
        '
        Me.cmdColloca.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdColloca.ImageText = ""
        Me.cmdColloca.Location = New System.Drawing.Point(122, 3)
        Me.cmdColloca.Name = "cmdColloca"
        Me.cmdColloca.Size = New System.Drawing.Size(55, 40)
        Me.cmdColloca.TabIndex = 3
        Me.cmdColloca.Text = "Colloca"
        '
        'cmdPrelievo
        '
        Me.cmdPrelievo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdPrelievo.ImageText = ""
        Me.cmdPrelievo.Location = New System.Drawing.Point(63, 3)
        Me.cmdPrelievo.Name = "cmdPrelievo"
        Me.cmdPrelievo.Size = New System.Drawing.Size(55, 40)
        Me.cmdPrelievo.TabIndex = 2
        Me.cmdPrelievo.Text = "Prelievo"
        '
        'pnInizio
        '
        Me.pnInizio.AllowDrop = True
        Me.pnInizio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInizio.Appearance.Options.UseBackColor = True
        Me.pnInizio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInizio.Controls.Add(Me.ckMaga)
        Me.pnInizio.Controls.Add(Me.cmdApri)
        Me.pnInizio.Controls.Add(Me.cmdAnnulla)
        Me.pnInizio.Controls.Add(Me.cmdSospendi)
        Me.pnInizio.Controls.Add(Me.fmDestin)
        Me.pnInizio.Controls.Add(Me.fmPart)
        Me.pnInizio.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInizio.Location = New System.Drawing.Point(0, 45)
        Me.pnInizio.Name = "pnInizio"
        Me.pnInizio.NTSActiveTrasparency = True
        Me.pnInizio.Size = New System.Drawing.Size(240, 224)
        Me.pnInizio.TabIndex = 22
        Me.pnInizio.Text = "Inizio"
        '
        'ckMaga
        '
        Me.ckMaga.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ckMaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckMaga.EditValue = True
        Me.ckMaga.Location = New System.Drawing.Point(50, 152)
        Me.ckMaga.Name = "ckMaga"
        Me.ckMaga.NTSCheckValue = "S"
        Me.ckMaga.NTSUnCheckValue = "N"
        Me.ckMaga.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMaga.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckMaga.Properties.Appearance.Options.UseBackColor = True
        Me.ckMaga.Properties.Appearance.Options.UseFont = True
        Me.ckMaga.Properties.Caption = "Carica magazzini"
        Me.ckMaga.Size = New System.Drawing.Size(148, 24)
        Me.ckMaga.TabIndex = 5
        '
        'cmdApri
        '
        Me.cmdApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApri.Appearance.Options.UseTextOptions = True
        Me.cmdApri.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdApri.ImageText = ""
        Me.cmdApri.Location = New System.Drawing.Point(176, 181)
        Me.cmdApri.Name = "cmdApri"
        Me.cmdApri.Size = New System.Drawing.Size(60, 40)
        Me.cmdApri.TabIndex = 4
        Me.cmdApri.Text = "Apri docu. altri oper."
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(90, 181)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(60, 40)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "Cancella ed esci"
        '
        'cmdSospendi
        '
        Me.cmdSospendi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSospendi.Appearance.Options.UseTextOptions = True
        Me.cmdSospendi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdSospendi.ImageText = ""
        Me.cmdSospendi.Location = New System.Drawing.Point(4, 181)
        Me.cmdSospendi.Name = "cmdSospendi"
        Me.cmdSospendi.Size = New System.Drawing.Size(60, 40)
        Me.cmdSospendi.TabIndex = 2
        Me.cmdSospendi.Text = "Sospendi ed esci"
        '
        'fmDestin
        '
        Me.fmDestin.AllowDrop = True
        Me.fmDestin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmDestin.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDestin.Appearance.Options.UseBackColor = True
        Me.fmDestin.Controls.Add(Me.lbMagadest)
        Me.fmDestin.Controls.Add(Me.edMagaDest)
        Me.fmDestin.Controls.Add(Me.cbMagaDest)
        Me.fmDestin.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDestin.Location = New System.Drawing.Point(4, 92)
        Me.fmDestin.Name = "fmDestin"
        Me.fmDestin.Size = New System.Drawing.Size(232, 58)
        Me.fmDestin.TabIndex = 1
        Me.fmDestin.Text = "Magazzino Destinazione:"
        '
        'lbMagadest
        '
        Me.lbMagadest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbMagadest.BackColor = System.Drawing.Color.Transparent
        Me.lbMagadest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMagadest.Location = New System.Drawing.Point(73, 26)
        Me.lbMagadest.Name = "lbMagadest"
        Me.lbMagadest.NTSDbField = ""
        Me.lbMagadest.Size = New System.Drawing.Size(154, 26)
        Me.lbMagadest.TabIndex = 5
        Me.lbMagadest.Tooltip = ""
        Me.lbMagadest.UseMnemonic = False
        '
        'edMagaDest
        '
        Me.edMagaDest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagaDest.EditValue = "0"
        Me.edMagaDest.Location = New System.Drawing.Point(6, 26)
        Me.edMagaDest.Name = "edMagaDest"
        Me.edMagaDest.NTSDbField = ""
        Me.edMagaDest.NTSFormat = "0"
        Me.edMagaDest.NTSForzaVisZoom = False
        Me.edMagaDest.NTSOldValue = ""
        Me.edMagaDest.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edMagaDest.Properties.Appearance.Options.UseFont = True
        Me.edMagaDest.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagaDest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagaDest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagaDest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagaDest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMagaDest.Properties.MaxLength = 65536
        Me.edMagaDest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagaDest.Size = New System.Drawing.Size(49, 26)
        Me.edMagaDest.TabIndex = 4
        '
        'cbMagaDest
        '
        Me.cbMagaDest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMagaDest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMagaDest.DataSource = Nothing
        Me.cbMagaDest.DisplayMember = ""
        Me.cbMagaDest.Location = New System.Drawing.Point(6, 26)
        Me.cbMagaDest.Name = "cbMagaDest"
        Me.cbMagaDest.NTSDbField = ""
        Me.cbMagaDest.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMagaDest.Properties.Appearance.Options.UseFont = True
        Me.cbMagaDest.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMagaDest.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cbMagaDest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMagaDest.Properties.DropDownRows = 2
        Me.cbMagaDest.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbMagaDest.SelectedValue = ""
        Me.cbMagaDest.Size = New System.Drawing.Size(221, 26)
        Me.cbMagaDest.TabIndex = 1
        Me.cbMagaDest.ValueMember = ""
        '
        'fmPart
        '
        Me.fmPart.AllowDrop = True
        Me.fmPart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmPart.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPart.Appearance.Options.UseBackColor = True
        Me.fmPart.Controls.Add(Me.cmdCancUbicaz)
        Me.fmPart.Controls.Add(Me.edUbicaz)
        Me.fmPart.Controls.Add(Me.lbMagapar)
        Me.fmPart.Controls.Add(Me.edMagapar)
        Me.fmPart.Controls.Add(Me.lbUbicaz)
        Me.fmPart.Controls.Add(Me.cbMagaPar)
        Me.fmPart.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPart.Location = New System.Drawing.Point(4, 3)
        Me.fmPart.Name = "fmPart"
        Me.fmPart.Size = New System.Drawing.Size(232, 87)
        Me.fmPart.TabIndex = 0
        Me.fmPart.Text = "Magazzino Partenza:"
        '
        'cmdCancUbicaz
        '
        Me.cmdCancUbicaz.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdCancUbicaz.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancUbicaz.Appearance.Options.UseFont = True
        Me.cmdCancUbicaz.Image = CType(resources.GetObject("cmdCancUbicaz.Image"), System.Drawing.Image)
        Me.cmdCancUbicaz.ImageText = ""
        Me.cmdCancUbicaz.Location = New System.Drawing.Point(200, 54)
        Me.cmdCancUbicaz.Name = "cmdCancUbicaz"
        Me.cmdCancUbicaz.Size = New System.Drawing.Size(28, 28)
        Me.cmdCancUbicaz.TabIndex = 6
        '
        'edUbicaz
        '
        Me.edUbicaz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edUbicaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUbicaz.Location = New System.Drawing.Point(73, 55)
        Me.edUbicaz.Name = "edUbicaz"
        Me.edUbicaz.NTSDbField = ""
        Me.edUbicaz.NTSForzaVisZoom = False
        Me.edUbicaz.NTSOldValue = ""
        Me.edUbicaz.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edUbicaz.Properties.Appearance.Options.UseFont = True
        Me.edUbicaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUbicaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUbicaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edUbicaz.Properties.MaxLength = 65536
        Me.edUbicaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUbicaz.Size = New System.Drawing.Size(122, 26)
        Me.edUbicaz.TabIndex = 5
        '
        'lbMagapar
        '
        Me.lbMagapar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbMagapar.BackColor = System.Drawing.Color.Transparent
        Me.lbMagapar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMagapar.Location = New System.Drawing.Point(73, 23)
        Me.lbMagapar.Name = "lbMagapar"
        Me.lbMagapar.NTSDbField = ""
        Me.lbMagapar.Size = New System.Drawing.Size(154, 26)
        Me.lbMagapar.TabIndex = 4
        Me.lbMagapar.Tooltip = ""
        Me.lbMagapar.UseMnemonic = False
        '
        'edMagapar
        '
        Me.edMagapar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagapar.EditValue = "0"
        Me.edMagapar.Location = New System.Drawing.Point(6, 23)
        Me.edMagapar.Name = "edMagapar"
        Me.edMagapar.NTSDbField = ""
        Me.edMagapar.NTSFormat = "0"
        Me.edMagapar.NTSForzaVisZoom = False
        Me.edMagapar.NTSOldValue = ""
        Me.edMagapar.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edMagapar.Properties.Appearance.Options.UseFont = True
        Me.edMagapar.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagapar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagapar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagapar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagapar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMagapar.Properties.MaxLength = 65536
        Me.edMagapar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagapar.Size = New System.Drawing.Size(49, 26)
        Me.edMagapar.TabIndex = 3
        '
        'lbUbicaz
        '
        Me.lbUbicaz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbUbicaz.BackColor = System.Drawing.Color.Transparent
        Me.lbUbicaz.Location = New System.Drawing.Point(5, 52)
        Me.lbUbicaz.Name = "lbUbicaz"
        Me.lbUbicaz.NTSDbField = ""
        Me.lbUbicaz.Size = New System.Drawing.Size(224, 33)
        Me.lbUbicaz.TabIndex = 1
        Me.lbUbicaz.Text = "Ubicazione:"
        Me.lbUbicaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbUbicaz.Tooltip = ""
        Me.lbUbicaz.UseMnemonic = False
        '
        'cbMagaPar
        '
        Me.cbMagaPar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMagaPar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMagaPar.DataSource = Nothing
        Me.cbMagaPar.DisplayMember = ""
        Me.cbMagaPar.Location = New System.Drawing.Point(6, 23)
        Me.cbMagaPar.Name = "cbMagaPar"
        Me.cbMagaPar.NTSDbField = ""
        Me.cbMagaPar.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMagaPar.Properties.Appearance.Options.UseFont = True
        Me.cbMagaPar.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMagaPar.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cbMagaPar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMagaPar.Properties.DropDownRows = 8
        Me.cbMagaPar.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbMagaPar.SelectedValue = ""
        Me.cbMagaPar.Size = New System.Drawing.Size(221, 26)
        Me.cbMagaPar.TabIndex = 0
        Me.cbMagaPar.ValueMember = ""
        '
        'pnUbic
        '
        Me.pnUbic.AllowDrop = True
        Me.pnUbic.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnUbic.Appearance.Options.UseBackColor = True
        Me.pnUbic.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnUbic.Controls.Add(Me.pnArtico)
        Me.pnUbic.Controls.Add(Me.grMovi)
        Me.pnUbic.Controls.Add(Me.lbNoColloca)
        Me.pnUbic.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnUbic.Location = New System.Drawing.Point(246, 45)
        Me.pnUbic.Name = "pnUbic"
        Me.pnUbic.NTSActiveTrasparency = True
        Me.pnUbic.Size = New System.Drawing.Size(240, 224)
        Me.pnUbic.TabIndex = 23
        Me.pnUbic.Text = "Prelievo"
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
        Me.edArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.edArtico.Location = New System.Drawing.Point(59, 3)
        Me.edArtico.Name = "edArtico"
        Me.edArtico.NTSDbField = ""
        Me.edArtico.NTSForzaVisZoom = False
        Me.edArtico.NTSOldValue = ""
        Me.edArtico.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edArtico.Properties.Appearance.Options.UseFont = True
        Me.edArtico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArtico.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArtico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.lbArtico.Text = "Articolo"
        Me.lbArtico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbArtico.Tooltip = ""
        Me.lbArtico.UseMnemonic = False
        '
        'grMovi
        '
        Me.grMovi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grMovi.EmbeddedNavigator.Name = ""
        Me.grMovi.Location = New System.Drawing.Point(3, 33)
        Me.grMovi.MainView = Me.grvMovi
        Me.grMovi.Name = "grMovi"
        Me.grMovi.Size = New System.Drawing.Size(234, 143)
        Me.grMovi.TabIndex = 0
        Me.grMovi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMovi})
        '
        'grvMovi
        '
        Me.grvMovi.ActiveFilterEnabled = False
        Me.grvMovi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mu_idpall, Me.mu_codart, Me.xx_desart, Me.mu_fase, Me.mu_tctaglia, Me.xx_lottox, Me.mu_commecap, Me.mu_matric, Me.xx_ump, Me.mu_quant, Me.mu_magaz1, Me.mu_ubicazp, Me.mu_magaz2, Me.mu_ubicaza, Me.xx_ubic, Me.xx_ubicst, Me.mu_commecaa, Me.xx_status})
        Me.grvMovi.Enabled = False
        Me.grvMovi.GridControl = Me.grMovi
        Me.grvMovi.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvMovi.MinRowHeight = 14
        Me.grvMovi.Name = "grvMovi"
        Me.grvMovi.NTSAllowDelete = True
        Me.grvMovi.NTSAllowInsert = True
        Me.grvMovi.NTSAllowUpdate = True
        Me.grvMovi.NTSMenuContext = Nothing
        Me.grvMovi.OptionsBehavior.Editable = False
        Me.grvMovi.OptionsCustomization.AllowRowSizing = True
        Me.grvMovi.OptionsFilter.AllowFilterEditor = False
        Me.grvMovi.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvMovi.OptionsNavigation.UseTabKey = False
        Me.grvMovi.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvMovi.OptionsView.ColumnAutoWidth = False
        Me.grvMovi.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvMovi.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvMovi.OptionsView.ShowGroupPanel = False
        Me.grvMovi.RowHeight = 14
        Me.grvMovi.OptionsView.ShowIndicator = False
        '
        'mu_idpall
        '
        Me.mu_idpall.AppearanceCell.Options.UseBackColor = True
        Me.mu_idpall.AppearanceCell.Options.UseTextOptions = True
        Me.mu_idpall.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mu_idpall.Caption = "UdC"
        Me.mu_idpall.Enabled = True
        Me.mu_idpall.FieldName = "mu_idpall"
        Me.mu_idpall.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mu_idpall.Name = "mu_idpall"
        Me.mu_idpall.NTSRepositoryComboBox = Nothing
        Me.mu_idpall.NTSRepositoryItemCheck = Nothing
        Me.mu_idpall.NTSRepositoryItemMemo = Nothing
        Me.mu_idpall.NTSRepositoryItemText = Nothing
        Me.mu_idpall.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mu_idpall.OptionsFilter.AllowFilter = False
        Me.mu_idpall.Visible = True
        Me.mu_idpall.VisibleIndex = 0
        Me.mu_idpall.Width = 37
        '
        'mu_codart
        '
        Me.mu_codart.AppearanceCell.Options.UseBackColor = True
        Me.mu_codart.AppearanceCell.Options.UseTextOptions = True
        Me.mu_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mu_codart.Caption = "Art."
        Me.mu_codart.Enabled = True
        Me.mu_codart.FieldName = "mu_codart"
        Me.mu_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mu_codart.Name = "mu_codart"
        Me.mu_codart.NTSRepositoryComboBox = Nothing
        Me.mu_codart.NTSRepositoryItemCheck = Nothing
        Me.mu_codart.NTSRepositoryItemMemo = Nothing
        Me.mu_codart.NTSRepositoryItemText = Nothing
        Me.mu_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mu_codart.OptionsFilter.AllowFilter = False
        Me.mu_codart.Visible = True
        Me.mu_codart.VisibleIndex = 1
        Me.mu_codart.Width = 37
        '
        'xx_desart
        '
        Me.xx_desart.AppearanceCell.Options.UseBackColor = True
        Me.xx_desart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        'mu_fase
        '
        Me.mu_fase.AppearanceCell.Options.UseBackColor = True
        Me.mu_fase.AppearanceCell.Options.UseTextOptions = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
