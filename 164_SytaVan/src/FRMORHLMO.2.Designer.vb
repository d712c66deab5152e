Partial Class FRMORHLMO
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
    Private Sub InitializeComponent()
    pnBottom = New SytaVan.NTSPanel
    Me.lbAppro = New SytaVan.NTSLabel
    Me.lbCommeca = New SytaVan.NTSLabel
    Me.ckNoFigliKit = New SytaVan.NTSCheckBox
    Me.ckArticolo = New SytaVan.NTSCheckBox
    Me.ckAppro = New SytaVan.NTSCheckBox
    Me.ckCommeca = New SytaVan.NTSCheckBox
    Me.ckConfermato = New SytaVan.NTSCheckBox
    Me.edAppro = New SytaVan.NTSTextBoxNum
    Me.edCommeca = New SytaVan.NTSTextBoxNum
    pnButton = New SytaVan.NTSPanel
    Me.cmdApriOrdine = New SytaVan.NTSButton
    Me.cmdNavigazione = New SytaVan.NTSButton
    Me.cmdRipristina = New SytaVan.NTSButton
    Me.cmdRicerca = New SytaVan.NTSButton
    Me.cmdDeseleziona = New SytaVan.NTSButton
    Me.cmdConferma = New SytaVan.NTSButton
    Me.cmdAnnulla = New SytaVan.NTSButton
    Me.cmdSeleziona = New SytaVan.NTSButton
    pnGrid = New SytaVan.NTSPanel
    Me.grHlmo = New SytaVan.NTSGrid
    Me.grvHlmo = New SytaVan.NTSGridView
    Me.xx_seleziona = New SytaVan.NTSGridColumn
    Me.xx_quadaeva = New SytaVan.NTSGridColumn
    Me.xx_flevasdaeva = New SytaVan.NTSGridColumn
    Me.xx_conto = New SytaVan.NTSGridColumn
    Me.xx_desconto = New SytaVan.NTSGridColumn
    Me.mo_codart = New SytaVan.NTSGridColumn
    Me.mo_descr = New SytaVan.NTSGridColumn
    Me.mo_magaz = New SytaVan.NTSGridColumn
    Me.xx_magaz = New SytaVan.NTSGridColumn
    Me.mo_fase = New SytaVan.NTSGridColumn
    Me.mo_tipork = New SytaVan.NTSGridColumn
    Me.mo_anno = New SytaVan.NTSGridColumn
    Me.mo_serie = New SytaVan.NTSGridColumn
    Me.mo_numord = New SytaVan.NTSGridColumn
    Me.mo_riga = New SytaVan.NTSGridColumn
    Me.xx_datord = New SytaVan.NTSGridColumn
    Me.mo_datcons = New SytaVan.NTSGridColumn
    Me.mo_quant = New SytaVan.NTSGridColumn
    Me.mo_quapre = New SytaVan.NTSGridColumn
    Me.mo_quaeva = New SytaVan.NTSGridColumn
    Me.xx_qtares = New SytaVan.NTSGridColumn
    Me.mo_valore = New SytaVan.NTSGridColumn
    Me.xx_annpar = New SytaVan.NTSGridColumn
    Me.xx_alfpar = New SytaVan.NTSGridColumn
    Me.xx_numpar = New SytaVan.NTSGridColumn
    Me.xx_riferim = New SytaVan.NTSGridColumn
    Me.mo_note = New SytaVan.NTSGridColumn
    Me.mo_prezzo = New SytaVan.NTSGridColumn
    Me.mo_scont1 = New SytaVan.NTSGridColumn
    Me.mo_scont2 = New SytaVan.NTSGridColumn
    Me.mo_scont3 = New SytaVan.NTSGridColumn
    Me.mo_scont4 = New SytaVan.NTSGridColumn
    Me.mo_scont5 = New SytaVan.NTSGridColumn
    Me.mo_scont6 = New SytaVan.NTSGridColumn
    Me.xx_prezzonetto = New SytaVan.NTSGridColumn
    Me.mo_commeca = New SytaVan.NTSGridColumn
    Me.mo_subcommeca = New SytaVan.NTSGridColumn
    Me.xx_commeca = New SytaVan.NTSGridColumn
    Me.xx_articopadre = New SytaVan.NTSGridColumn
    Me.xx_desarticopadre = New SytaVan.NTSGridColumn
    Me.xx_agente = New SytaVan.NTSGridColumn
    Me.xx_desagente = New SytaVan.NTSGridColumn
    Me.xx_codappr = New SytaVan.NTSGridColumn
    Me.xx_desappr = New SytaVan.NTSGridColumn
    Me.mo_desint = New SytaVan.NTSGridColumn
    Me.xx_codalt = New SytaVan.NTSGridColumn
    Me.mo_quant01 = New SytaVan.NTSGridColumn
    Me.mo_quant02 = New SytaVan.NTSGridColumn
    Me.mo_quant03 = New SytaVan.NTSGridColumn
    Me.mo_quant04 = New SytaVan.NTSGridColumn
    Me.mo_quant05 = New SytaVan.NTSGridColumn
    Me.mo_quant06 = New SytaVan.NTSGridColumn
    Me.mo_quant07 = New SytaVan.NTSGridColumn
    Me.mo_quant08 = New SytaVan.NTSGridColumn
    Me.mo_quant09 = New SytaVan.NTSGridColumn
    Me.mo_quant10 = New SytaVan.NTSGridColumn
    Me.mo_quant11 = New SytaVan.NTSGridColumn
    Me.mo_quant12 = New SytaVan.NTSGridColumn
    Me.mo_quant13 = New SytaVan.NTSGridColumn
    Me.mo_quant14 = New SytaVan.NTSGridColumn
    Me.mo_quant15 = New SytaVan.NTSGridColumn
    Me.mo_quant16 = New SytaVan.NTSGridColumn
    Me.mo_quant17 = New SytaVan.NTSGridColumn
    Me.mo_quant18 = New SytaVan.NTSGridColumn
    Me.mo_quant19 = New SytaVan.NTSGridColumn
    Me.mo_quant20 = New SytaVan.NTSGridColumn
    Me.mo_quant21 = New SytaVan.NTSGridColumn
    Me.mo_quant22 = New SytaVan.NTSGridColumn
    Me.mo_quant23 = New SytaVan.NTSGridColumn
    Me.mo_quant24 = New SytaVan.NTSGridColumn
    Me.mo_quaeva01 = New SytaVan.NTSGridColumn
    Me.mo_quaeva02 = New SytaVan.NTSGridColumn
    Me.mo_quaeva03 = New SytaVan.NTSGridColumn
    Me.mo_quaeva04 = New SytaVan.NTSGridColumn
    Me.mo_quaeva05 = New SytaVan.NTSGridColumn
    Me.mo_quaeva06 = New SytaVan.NTSGridColumn
    Me.mo_quaeva07 = New SytaVan.NTSGridColumn
    Me.mo_quaeva08 = New SytaVan.NTSGridColumn
    Me.mo_quaeva09 = New SytaVan.NTSGridColumn
    Me.mo_quaeva10 = New SytaVan.NTSGridColumn
    Me.mo_quaeva11 = New SytaVan.NTSGridColumn
    Me.mo_quaeva12 = New SytaVan.NTSGridColumn
    Me.mo_quaeva13 = New SytaVan.NTSGridColumn
    Me.mo_quaeva14 = New SytaVan.NTSGridColumn
    Me.mo_quaeva15 = New SytaVan.NTSGridColumn
    Me.mo_quaeva16 = New SytaVan.NTSGridColumn
    Me.mo_quaeva17 = New SytaVan.NTSGridColumn
    Me.mo_quaeva18 = New SytaVan.NTSGridColumn
    Me.mo_quaeva19 = New SytaVan.NTSGridColumn
    Me.mo_quaeva20 = New SytaVan.NTSGridColumn
    Me.mo_quaeva21 = New SytaVan.NTSGridColumn
    Me.mo_quaeva22 = New SytaVan.NTSGridColumn
    Me.mo_quaeva23 = New SytaVan.NTSGridColumn
    Me.mo_quaeva24 = New SytaVan.NTSGridColumn
    Me.mo_quapre01 = New SytaVan.NTSGridColumn
    Me.mo_quapre02 = New SytaVan.NTSGridColumn
    Me.mo_quapre03 = New SytaVan.NTSGridColumn
    Me.mo_quapre04 = New SytaVan.NTSGridColumn
    Me.mo_quapre05 = New SytaVan.NTSGridColumn
    Me.mo_quapre06 = New SytaVan.NTSGridColumn
    Me.mo_quapre07 = New SytaVan.NTSGridColumn
    Me.mo_quapre08 = New SytaVan.NTSGridColumn
    Me.mo_quapre09 = New SytaVan.NTSGridColumn
    Me.mo_quapre10 = New SytaVan.NTSGridColumn
    Me.mo_quapre11 = New SytaVan.NTSGridColumn
    Me.mo_quapre12 = New SytaVan.NTSGridColumn
    Me.mo_quapre13 = New SytaVan.NTSGridColumn
    Me.mo_quapre14 = New SytaVan.NTSGridColumn
    Me.mo_quapre15 = New SytaVan.NTSGridColumn
    Me.mo_quapre16 = New SytaVan.NTSGridColumn
    Me.mo_quapre17 = New SytaVan.NTSGridColumn
    Me.mo_quapre18 = New SytaVan.NTSGridColumn
    Me.mo_quapre19 = New SytaVan.NTSGridColumn
    Me.mo_quapre20 = New SytaVan.NTSGridColumn
    Me.mo_quapre21 = New SytaVan.NTSGridColumn
    Me.mo_quapre22 = New SytaVan.NTSGridColumn
    Me.mo_quapre23 = New SytaVan.NTSGridColumn
    Me.mo_quapre24 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva01 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva02 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva03 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva04 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva05 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva06 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva07 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva08 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva09 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva10 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva11 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva12 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva13 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva14 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva15 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva16 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva17 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva18 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva19 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva20 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva21 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva22 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva23 = New SytaVan.NTSGridColumn
    Me.xx_quadaeva24 = New SytaVan.NTSGridColumn
    Me.NtsGridView1 = New SytaVan.NTSGridView
    Me.frmEstremiDoc = New SytaVan.NTSGroupBox
    Me.edSerie = New SytaVan.NTSTextBoxStr
    Me.edAnno = New SytaVan.NTSTextBoxNum
    Me.cbTipoRk = New SytaVan.NTSComboBox
    Me.lbSerie = New SytaVan.NTSLabel
    Me.lbAnno = New SytaVan.NTSLabel
    Me.lbTipoRk = New SytaVan.NTSLabel
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnBottom.SuspendLayout()
    CType(Me.ckNoFigliKit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckArticolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckAppro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckCommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckConfermato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edAppro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edCommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnButton, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnButton.SuspendLayout()
    CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnGrid.SuspendLayout()
    CType(Me.grHlmo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvHlmo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.frmEstremiDoc, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.frmEstremiDoc.SuspendLayout()
    CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTipoRk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
    'pnBottom
    '
    Me.pnBottom.AllowDrop = True
    Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnBottom.Appearance.Options.UseBackColor = True
    Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnBottom.Controls.Add(Me.lbAppro)
    Me.pnBottom.Controls.Add(Me.lbCommeca)
    Me.pnBottom.Controls.Add(Me.ckNoFigliKit)
    Me.pnBottom.Controls.Add(Me.ckArticolo)
    Me.pnBottom.Controls.Add(Me.ckAppro)
    Me.pnBottom.Controls.Add(Me.ckCommeca)
    Me.pnBottom.Controls.Add(Me.ckConfermato)
    Me.pnBottom.Controls.Add(Me.edAppro)
    Me.pnBottom.Controls.Add(Me.edCommeca)
    Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnBottom.Location = New System.Drawing.Point(0, 253)
    Me.pnBottom.Name = "pnBottom"
    Me.pnBottom.NTSActiveTrasparency = True
    Me.pnBottom.Size = New System.Drawing.Size(711, 63)
    Me.pnBottom.TabIndex = 1
    Me.pnBottom.Text = "NtsPanel1"
    '
    'lbAppro
    '
    Me.lbAppro.BackColor = System.Drawing.Color.Transparent
    Me.lbAppro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbAppro.Location = New System.Drawing.Point(265, 32)
    Me.lbAppro.Name = "lbAppro"
    Me.lbAppro.NTSDbField = ""
    Me.lbAppro.Size = New System.Drawing.Size(232, 20)
    Me.lbAppro.TabIndex = 18
    Me.lbAppro.Tooltip = ""
    Me.lbAppro.UseMnemonic = False
    '
    'lbCommeca
    '
    Me.lbCommeca.BackColor = System.Drawing.Color.Transparent
    Me.lbCommeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbCommeca.Location = New System.Drawing.Point(265, 6)
    Me.lbCommeca.Name = "lbCommeca"
    Me.lbCommeca.NTSDbField = ""
    Me.lbCommeca.Size = New System.Drawing.Size(232, 20)
    Me.lbCommeca.TabIndex = 17
    Me.lbCommeca.Tooltip = ""
    Me.lbCommeca.UseMnemonic = False
    '
    'ckNoFigliKit
    '
    Me.ckNoFigliKit.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckNoFigliKit.Location = New System.Drawing.Point(504, 33)
    Me.ckNoFigliKit.Name = "ckNoFigliKit"
    Me.ckNoFigliKit.NTSCheckValue = "S"
    Me.ckNoFigliKit.NTSUnCheckValue = "N"
    Me.ckNoFigliKit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckNoFigliKit.Properties.Appearance.Options.UseBackColor = True
    Me.ckNoFigliKit.Properties.AutoHeight = False
    Me.ckNoFigliKit.Properties.Caption = "&Nascondi i figli delle righe kit"
    Me.ckNoFigliKit.Size = New System.Drawing.Size(199, 19)
    Me.ckNoFigliKit.TabIndex = 14
    '
    'ckArticolo
    '
    Me.ckArticolo.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckArticolo.Location = New System.Drawing.Point(504, 7)
    Me.ckArticolo.Name = "ckArticolo"
    Me.ckArticolo.NTSCheckValue = "S"
    Me.ckArticolo.NTSUnCheckValue = "N"
    Me.ckArticolo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckArticolo.Properties.Appearance.Options.UseBackColor = True
    Me.ckArticolo.Properties.AutoHeight = False
    Me.ckArticolo.Properties.Caption = "&Filtro articolo"
    Me.ckArticolo.Size = New System.Drawing.Size(91, 19)
    Me.ckArticolo.TabIndex = 14
    '
    'ckAppro
    '
    Me.ckAppro.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckAppro.Location = New System.Drawing.Point(12, 33)
    Me.ckAppro.Name = "ckAppro"
    Me.ckAppro.NTSCheckValue = "S"
    Me.ckAppro.NTSUnCheckValue = "N"
    Me.ckAppro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckAppro.Properties.Appearance.Options.UseBackColor = True
    Me.ckAppro.Properties.AutoHeight = False
    Me.ckAppro.Properties.Caption = "Filtro &Approvvigionatore"
    Me.ckAppro.Size = New System.Drawing.Size(145, 19)
    Me.ckAppro.TabIndex = 16
    '
    'ckCommeca
    '
    Me.ckCommeca.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckCommeca.Location = New System.Drawing.Point(12, 7)
    Me.ckCommeca.Name = "ckCommeca"
    Me.ckCommeca.NTSCheckValue = "S"
    Me.ckCommeca.NTSUnCheckValue = "N"
    Me.ckCommeca.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckCommeca.Properties.Appearance.Options.UseBackColor = True
    Me.ckCommeca.Properties.AutoHeight = False
    Me.ckCommeca.Properties.Caption = "Filtro &Commessa"
    Me.ckCommeca.Size = New System.Drawing.Size(105, 19)
    Me.ckCommeca.TabIndex = 15
    '
    'ckConfermato
    '
    Me.ckConfermato.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckConfermato.Location = New System.Drawing.Point(602, 7)
    Me.ckConfermato.Name = "ckConfermato"
    Me.ckConfermato.NTSCheckValue = "S"
    Me.ckConfermato.NTSUnCheckValue = "N"
    Me.ckConfermato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckConfermato.Properties.Appearance.Options.UseBackColor = True
    Me.ckConfermato.Properties.AutoHeight = False
    Me.ckConfermato.Properties.Caption = "Solo righe conf."
    Me.ckConfermato.Size = New System.Drawing.Size(105, 19)
    Me.ckConfermato.TabIndex = 0
    '
    'edAppro
    '
    Me.edAppro.Cursor = System.Windows.Forms.Cursors.Default
    Me.edAppro.EditValue = "0"
    Me.edAppro.Location = New System.Drawing.Point(162, 32)
    Me.edAppro.Name = "edAppro"
    Me.edAppro.NTSDbField = ""
    Me.edAppro.NTSFormat = "0"
    Me.edAppro.NTSForzaVisZoom = False
    Me.edAppro.NTSOldValue = ""
    Me.edAppro.Properties.Appearance.Options.UseTextOptions = True
    Me.edAppro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edAppro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edAppro.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edAppro.Properties.AutoHeight = False
    Me.edAppro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edAppro.Properties.MaxLength = 65536
    Me.edAppro.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edAppro.Size = New System.Drawing.Size(100, 20)
    Me.edAppro.TabIndex = 2
    '
    'edCommeca
    '
    Me.edCommeca.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCommeca.EditValue = "0"
    Me.edCommeca.Location = New System.Drawing.Point(162, 6)
    Me.edCommeca.Name = "edCommeca"
    Me.edCommeca.NTSDbField = ""
    Me.edCommeca.NTSFormat = "0"
    Me.edCommeca.NTSForzaVisZoom = False
    Me.edCommeca.NTSOldValue = ""
    Me.edCommeca.Properties.Appearance.Options.UseTextOptions = True
    Me.edCommeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edCommeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCommeca.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCommeca.Properties.AutoHeight = False
    Me.edCommeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCommeca.Properties.MaxLength = 65536
    Me.edCommeca.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCommeca.Size = New System.Drawing.Size(100, 20)
    Me.edCommeca.TabIndex = 1
    '
    'pnButton
    '
    Me.pnButton.AllowDrop = True
    Me.pnButton.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnButton.Appearance.Options.UseBackColor = True
    Me.pnButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnButton.Controls.Add(Me.cmdApriOrdine)
    Me.pnButton.Controls.Add(Me.cmdNavigazione)
    Me.pnButton.Controls.Add(Me.cmdRipristina)
    Me.pnButton.Controls.Add(Me.cmdRicerca)
    Me.pnButton.Controls.Add(Me.cmdDeseleziona)
    Me.pnButton.Controls.Add(Me.cmdConferma)
    Me.pnButton.Controls.Add(Me.cmdAnnulla)
    Me.pnButton.Controls.Add(Me.cmdSeleziona)
    Me.pnButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnButton.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnButton.Location = New System.Drawing.Point(598, 0)
    Me.pnButton.Name = "pnButton"
    Me.pnButton.NTSActiveTrasparency = True
    Me.pnButton.Size = New System.Drawing.Size(113, 253)
    Me.pnButton.TabIndex = 2
    Me.pnButton.Text = "NtsPanel1"
    '
    'cmdApriOrdine
    '
    Me.cmdApriOrdine.ImagePath = ""
    Me.cmdApriOrdine.ImageText = ""
    Me.cmdApriOrdine.Location = New System.Drawing.Point(6, 225)
    Me.cmdApriOrdine.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
    Me.cmdApriOrdine.Name = "cmdApriOrdine"
    Me.cmdApriOrdine.NTSContextMenu = Nothing
    Me.cmdApriOrdine.Size = New System.Drawing.Size(98, 26)
    Me.cmdApriOrdine.TabIndex = 18
    Me.cmdApriOrdine.Text = "Apri &Ordine"
    '
    'cmdNavigazione
    '
    Me.cmdNavigazione.ImagePath = ""
    Me.cmdNavigazione.ImageText = ""
    Me.cmdNavigazione.Location = New System.Drawing.Point(6, 186)
    Me.cmdNavigazione.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
    Me.cmdNavigazione.Name = "cmdNavigazione"
    Me.cmdNavigazione.NTSContextMenu = Nothing
    Me.cmdNavigazione.Size = New System.Drawing.Size(98, 26)
    Me.cmdNavigazione.TabIndex = 16
    Me.cmdNavigazione.Text = "Navigazione MRP"
    '
    'cmdRipristina
    '
    Me.cmdRipristina.ImagePath = ""
    Me.cmdRipristina.ImageText = ""
    Me.cmdRipristina.Location = New System.Drawing.Point(6, 158)
    Me.cmdRipristina.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
    Me.cmdRipristina.Name = "cmdRipristina"
    Me.cmdRipristina.NTSContextMenu = Nothing
    Me.cmdRipristina.Size = New System.Drawing.Size(98, 26)
    Me.cmdRipristina.TabIndex = 15
    Me.cmdRipristina.Text = "Ripristina"
    '
    'cmdRicerca
    '
    Me.cmdRicerca.ImagePath = ""
    Me.cmdRicerca.ImageText = ""
    Me.cmdRicerca.Location = New System.Drawing.Point(6, 10)
    Me.cmdRicerca.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
    Me.cmdRicerca.Name = "cmdRicerca"
    Me.cmdRicerca.NTSContextMenu = Nothing
    Me.cmdRicerca.Size = New System.Drawing.Size(98, 26)
    Me.cmdRicerca.TabIndex = 13
    Me.cmdRicerca.Text = "&Ricerca"
    '
    'cmdDeseleziona
    '
    Me.cmdDeseleziona.ImagePath = ""
    Me.cmdDeseleziona.ImageText = ""
    Me.cmdDeseleziona.Location = New System.Drawing.Point(6, 124)
    Me.cmdDeseleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
    Me.cmdDeseleziona.Name = "cmdDeseleziona"
    Me.cmdDeseleziona.NTSContextMenu = Nothing
    Me.cmdDeseleziona.Size = New System.Drawing.Size(98, 26)
    Me.cmdDeseleziona.TabIndex = 12
    Me.cmdDeseleziona.Text = "&Deseleziona tutto"
    '
    'cmdConferma
    '
    Me.cmdConferma.ImagePath = ""
    Me.cmdConferma.ImageText = ""
    Me.cmdConferma.Location = New System.Drawing.Point(6, 62)
    Me.cmdConferma.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
    Me.cmdConferma.Name = "cmdConferma"
    Me.cmdConferma.NTSContextMenu = Nothing
    Me.cmdConferma.Size = New System.Drawing.Size(98, 26)
    Me.cmdConferma.TabIndex = 11
    Me.cmdConferma.Text = "&Conferma (F9)"
    '
    'cmdAnnulla
    '
    Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdAnnulla.ImagePath = ""
    Me.cmdAnnulla.ImageText = ""
    Me.cmdAnnulla.Location = New System.Drawing.Point(6, 36)
    Me.cmdAnnulla.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
    Me.cmdAnnulla.Name = "cmdAnnulla"
    Me.cmdAnnulla.NTSContextMenu = Nothing
    Me.cmdAnnulla.Size = New System.Drawing.Size(98, 26)
    Me.cmdAnnulla.TabIndex = 9
    Me.cmdAnnulla.Text = "&Annulla"
    '
    'cmdSeleziona
    '
    Me.cmdSeleziona.ImagePath = ""
    Me.cmdSeleziona.ImageText = ""
    Me.cmdSeleziona.Location = New System.Drawing.Point(6, 98)
    Me.cmdSeleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
    Me.cmdSeleziona.Name = "cmdSeleziona"
    Me.cmdSeleziona.NTSContextMenu = Nothing
    Me.cmdSeleziona.Size = New System.Drawing.Size(98, 26)
    Me.cmdSeleziona.TabIndex = 8
    Me.cmdSeleziona.Text = "&Seleziona tutto"
    '
    'pnGrid
    '
    Me.pnGrid.AllowDrop = True
    Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnGrid.Appearance.Options.UseBackColor = True
    Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnGrid.Controls.Add(Me.grHlmo)
    Me.pnGrid.Controls.Add(Me.frmEstremiDoc)
    Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnGrid.Location = New System.Drawing.Point(0, 0)
    Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnGrid.Name = "pnGrid"
    Me.pnGrid.NTSActiveTrasparency = True
    Me.pnGrid.Size = New System.Drawing.Size(598, 253)
    Me.pnGrid.TabIndex = 3
    Me.pnGrid.Text = "NtsPanel1"
    '
    'grHlmo
    '
    Me.grHlmo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grHlmo.EmbeddedNavigator.Name = ""
    Me.grHlmo.Location = New System.Drawing.Point(0, 0)
    Me.grHlmo.MainView = Me.grvHlmo
    Me.grHlmo.Name = "grHlmo"
    Me.grHlmo.Size = New System.Drawing.Size(598, 209)
    Me.grHlmo.TabIndex = 0
    Me.grHlmo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvHlmo, Me.NtsGridView1})
    '
    'grvHlmo
    '
    Me.grvHlmo.ActiveFilterEnabled = False
    Me.grvHlmo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_seleziona, Me.xx_quadaeva, Me.xx_flevasdaeva, Me.xx_conto, Me.xx_desconto, Me.mo_codart, Me.mo_descr, Me.mo_magaz, Me.xx_magaz, Me.mo_fase, Me.mo_tipork, Me.mo_anno, Me.mo_serie, Me.mo_numord, Me.mo_riga, Me.xx_datord, Me.mo_datcons, Me.mo_quant, Me.mo_quapre, Me.mo_quaeva, Me.xx_qtares, Me.mo_valore, Me.xx_annpar, Me.xx_alfpar, Me.xx_numpar, Me.xx_riferim, Me.mo_note, Me.mo_prezzo, Me.mo_scont1, Me.mo_scont2, Me.mo_scont3, Me.mo_scont4, Me.mo_scont5, Me.mo_scont6, Me.xx_prezzonetto, Me.mo_commeca, Me.mo_subcommeca, Me.xx_commeca, Me.xx_articopadre, Me.xx_desarticopadre, Me.xx_agente, Me.xx_desagente, Me.xx_codappr, Me.xx_desappr, Me.mo_desint, Me.xx_codalt, Me.mo_quant01, Me.mo_quant02, Me.mo_quant03, Me.mo_quant04, Me.mo_quant05, Me.mo_quant06, Me.mo_quant07, Me.mo_quant08, Me.mo_quant09, Me.mo_quant10, Me.mo_quant11, Me.mo_quant12, Me.mo_quant13, Me.mo_quant14, Me.mo_quant15, Me.mo_quant16, Me.mo_quant17, Me.mo_quant18, Me.mo_quant19, Me.mo_quant20, Me.mo_quant21, Me.mo_quant22, Me.mo_quant23, Me.mo_quant24, Me.mo_quaeva01, Me.mo_quaeva02, Me.mo_quaeva03, Me.mo_quaeva04, Me.mo_quaeva05, Me.mo_quaeva06, Me.mo_quaeva07, Me.mo_quaeva08, Me.mo_quaeva09, Me.mo_quaeva10, Me.mo_quaeva11, Me.mo_quaeva12, Me.mo_quaeva13, Me.mo_quaeva14, Me.mo_quaeva15, Me.mo_quaeva16, Me.mo_quaeva17, Me.mo_quaeva18, Me.mo_quaeva19, Me.mo_quaeva20, Me.mo_quaeva21, Me.mo_quaeva22, Me.mo_quaeva23, Me.mo_quaeva24, Me.mo_quapre01, Me.mo_quapre02, Me.mo_quapre03, Me.mo_quapre04, Me.mo_quapre05, Me.mo_quapre06, Me.mo_quapre07, Me.mo_quapre08, Me.mo_quapre09, Me.mo_quapre10, Me.mo_quapre11, Me.mo_quapre12, Me.mo_quapre13, Me.mo_quapre14, Me.mo_quapre15, Me.mo_quapre16, Me.mo_quapre17, Me.mo_quapre18, Me.mo_quapre19, Me.mo_quapre20, Me.mo_quapre21, Me.mo_quapre22, Me.mo_quapre23, Me.mo_quapre24, Me.xx_quadaeva01, Me.xx_quadaeva02, Me.xx_quadaeva03, Me.xx_quadaeva04, Me.xx_quadaeva05, Me.xx_quadaeva06, Me.xx_quadaeva07, Me.xx_quadaeva08, Me.xx_quadaeva09, Me.xx_quadaeva10, Me.xx_quadaeva11, Me.xx_quadaeva12, Me.xx_quadaeva13, Me.xx_quadaeva14, Me.xx_quadaeva15, Me.xx_quadaeva16, Me.xx_quadaeva17, Me.xx_quadaeva18, Me.xx_quadaeva19, Me.xx_quadaeva20, Me.xx_quadaeva21, Me.xx_quadaeva22, Me.xx_quadaeva23, Me.xx_quadaeva24})
    Me.grvHlmo.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
    Me.grvHlmo.Enabled = True
    Me.grvHlmo.GridControl = Me.grHlmo
    Me.grvHlmo.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvHlmo.MinRowHeight = 14
    Me.grvHlmo.Name = "grvHlmo"
    Me.grvHlmo.NTSAllowDelete = True
    Me.grvHlmo.NTSAllowInsert = True
    Me.grvHlmo.NTSAllowUpdate = True
    Me.grvHlmo.NTSMenuContext = Nothing
    Me.grvHlmo.OptionsCustomization.AllowRowSizing = True
    Me.grvHlmo.OptionsFilter.AllowFilterEditor = False
    Me.grvHlmo.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvHlmo.OptionsNavigation.UseTabKey = False
    Me.grvHlmo.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvHlmo.OptionsView.ColumnAutoWidth = False
    Me.grvHlmo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvHlmo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvHlmo.OptionsView.ShowGroupPanel = False
    Me.grvHlmo.RowHeight = 14
    '
    'xx_seleziona
    '
    Me.xx_seleziona.AppearanceCell.Options.UseBackColor = True
    Me.xx_seleziona.AppearanceCell.Options.UseTextOptions = True
    Me.xx_seleziona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_seleziona.Caption = "Seleziona"
    Me.xx_seleziona.Enabled = True
    Me.xx_seleziona.FieldName = "xx_seleziona"
    Me.xx_seleziona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_seleziona.Name = "xx_seleziona"
    Me.xx_seleziona.NTSRepositoryComboBox = Nothing
    Me.xx_seleziona.NTSRepositoryItemCheck = Nothing
    Me.xx_seleziona.NTSRepositoryItemMemo = Nothing
    Me.xx_seleziona.NTSRepositoryItemText = Nothing
    Me.xx_seleziona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_seleziona.OptionsFilter.AllowFilter = False
    Me.xx_seleziona.Visible = True
    Me.xx_seleziona.VisibleIndex = 0
    '
    'xx_quadaeva
    '
    Me.xx_quadaeva.AppearanceCell.Options.UseBackColor = True
    Me.xx_quadaeva.AppearanceCell.Options.UseTextOptions = True
    Me.xx_quadaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_quadaeva.Caption = "Qta da evadere"
    Me.xx_quadaeva.Enabled = True
    Me.xx_quadaeva.FieldName = "xx_quadaeva"
    Me.xx_quadaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_quadaeva.Name = "xx_quadaeva"
    Me.xx_quadaeva.NTSRepositoryComboBox = Nothing
    Me.xx_quadaeva.NTSRepositoryItemCheck = Nothing
    Me.xx_quadaeva.NTSRepositoryItemMemo = Nothing
    Me.xx_quadaeva.NTSRepositoryItemText = Nothing
    Me.xx_quadaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_quadaeva.OptionsFilter.AllowFilter = False
    Me.xx_quadaeva.Visible = True
    Me.xx_quadaeva.VisibleIndex = 1
    '
    'xx_flevasdaeva
    '
    Me.xx_flevasdaeva.AppearanceCell.Options.UseBackColor = True
    Me.xx_flevasdaeva.AppearanceCell.Options.UseTextOptions = True
    Me.xx_flevasdaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_flevasdaeva.Caption = "Evaso C/S"
    Me.xx_flevasdaeva.Enabled = True
    Me.xx_flevasdaeva.FieldName = "xx_flevasdaeva"
    Me.xx_flevasdaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_flevasdaeva.Name = "xx_flevasdaeva"
    Me.xx_flevasdaeva.NTSRepositoryComboBox = Nothing
    Me.xx_flevasdaeva.NTSRepositoryItemCheck = Nothing
    Me.xx_flevasdaeva.NTSRepositoryItemMemo = Nothing
    Me.xx_flevasdaeva.NTSRepositoryItemText = Nothing
    Me.xx_flevasdaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_flevasdaeva.OptionsFilter.AllowFilter = False
    Me.xx_flevasdaeva.Visible = True
    Me.xx_flevasdaeva.VisibleIndex = 2
    '
    'xx_conto
    '
    Me.xx_conto.AppearanceCell.Options.UseBackColor = True
    Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
    Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_conto.Caption = "Conto"
    Me.xx_conto.Enabled = False
    Me.xx_conto.FieldName = "xx_conto"
    Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_conto.Name = "xx_conto"
    Me.xx_conto.NTSRepositoryComboBox = Nothing
    Me.xx_conto.NTSRepositoryItemCheck = Nothing
    Me.xx_conto.NTSRepositoryItemMemo = Nothing
    Me.xx_conto.NTSRepositoryItemText = Nothing
    Me.xx_conto.OptionsColumn.AllowEdit = False
    Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_conto.OptionsColumn.ReadOnly = True
    Me.xx_conto.OptionsFilter.AllowFilter = False
    Me.xx_conto.Visible = True
    Me.xx_conto.VisibleIndex = 3
    '
    'xx_desconto
    '
    Me.xx_desconto.AppearanceCell.Options.UseBackColor = True
    Me.xx_desconto.AppearanceCell.Options.UseTextOptions = True
    Me.xx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.xx_desconto.Caption = "Descr. Conto"
    Me.xx_desconto.Enabled = False
    Me.xx_desconto.FieldName = "xx_desconto"
    Me.xx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_desconto.Name = "xx_desconto"
    Me.xx_desconto.NTSRepositoryComboBox = Nothing
    Me.xx_desconto.NTSRepositoryItemCheck = Nothing
    Me.xx_desconto.NTSRepositoryItemMemo = Nothing
    Me.xx_desconto.NTSRepositoryItemText = Nothing
    Me.xx_desconto.OptionsColumn.AllowEdit = False
    Me.xx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_desconto.OptionsColumn.ReadOnly = True
    Me.xx_desconto.OptionsFilter.AllowFilter = False
    Me.xx_desconto.Visible = True
    Me.xx_desconto.VisibleIndex = 4
    '
    'mo_codart
    '
    Me.mo_codart.AppearanceCell.Options.UseBackColor = True
    Me.mo_codart.AppearanceCell.Options.UseTextOptions = True
    Me.mo_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mo_codart.Caption = "Articolo"
    Me.mo_codart.Enabled = False
    Me.mo_codart.FieldName = "mo_codart"
    Me.mo_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_codart.Name = "mo_codart"
    Me.mo_codart.NTSRepositoryComboBox = Nothing
    Me.mo_codart.NTSRepositoryItemCheck = Nothing
    Me.mo_codart.NTSRepositoryItemMemo = Nothing
    Me.mo_codart.NTSRepositoryItemText = Nothing
    Me.mo_codart.OptionsColumn.AllowEdit = False
    Me.mo_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_codart.OptionsColumn.ReadOnly = True
    Me.mo_codart.OptionsFilter.AllowFilter = False
    Me.mo_codart.Visible = True
    Me.mo_codart.VisibleIndex = 5
    '
    'mo_descr
    '
    Me.mo_descr.AppearanceCell.Options.UseBackColor = True
    Me.mo_descr.AppearanceCell.Options.UseTextOptions = True
    Me.mo_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mo_descr.Caption = "Descr. Articolo"
    Me.mo_descr.Enabled = False
    Me.mo_descr.FieldName = "mo_descr"
    Me.mo_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_descr.Name = "mo_descr"
    Me.mo_descr.NTSRepositoryComboBox = Nothing
    Me.mo_descr.NTSRepositoryItemCheck = Nothing
    Me.mo_descr.NTSRepositoryItemMemo = Nothing
    Me.mo_descr.NTSRepositoryItemText = Nothing
    Me.mo_descr.OptionsColumn.AllowEdit = False
    Me.mo_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_descr.OptionsColumn.ReadOnly = True
    Me.mo_descr.OptionsFilter.AllowFilter = False
    Me.mo_descr.Visible = True
    '
    Call InitializeComponentPart2()
    Call InitializeComponentPart3()
    Call InitializeComponentPart4()
    Call InitializeComponentPart5()
    Call InitializeComponentPart6()
    End Sub
#End Region
End Class
