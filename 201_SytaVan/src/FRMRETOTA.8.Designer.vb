Partial Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETOTA))
        Me.edEt_pagato2v.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato2v.Properties.AutoHeight = False
        Me.edEt_pagato2v.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato2v.Properties.MaxLength = 65536
        Me.edEt_pagato2v.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato2v.Size = New System.Drawing.Size(72, 30)
        Me.edEt_pagato2v.TabIndex = 125
        Me.edEt_pagato2v.Visible = False
        Me.edEt_resto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_resto.EditValue = "0"
        Me.edEt_resto.Location = New System.Drawing.Point(155, 249)
        Me.edEt_resto.Name = "edEt_resto"
        Me.edEt_resto.NTSDbField = ""
        Me.edEt_resto.NTSFormat = "0"
        Me.edEt_resto.NTSForzaVisZoom = False
        Me.edEt_resto.NTSOldValue = ""
        Me.edEt_resto.Properties.AllowFocused = False
        Me.edEt_resto.Properties.Appearance.BackColor = System.Drawing.Color.Gold
        Me.edEt_resto.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_resto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_resto.Properties.Appearance.Options.UseFont = True
        Me.edEt_resto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_resto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_resto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_resto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_resto.Properties.AutoHeight = False
        Me.edEt_resto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.edEt_resto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_resto.Properties.MaxLength = 65536
        Me.edEt_resto.Properties.ReadOnly = True
        Me.edEt_resto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_resto.Size = New System.Drawing.Size(148, 30)
        Me.edEt_resto.TabIndex = 108
        Me.edXx_totiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_totiva.EditValue = "0"
        Me.edXx_totiva.Location = New System.Drawing.Point(155, 68)
        Me.edXx_totiva.Name = "edXx_totiva"
        Me.edXx_totiva.NTSDbField = ""
        Me.edXx_totiva.NTSFormat = "0"
        Me.edXx_totiva.NTSForzaVisZoom = False
        Me.edXx_totiva.NTSOldValue = ""
        Me.edXx_totiva.Properties.Appearance.BackColor = System.Drawing.Color.MistyRose
        Me.edXx_totiva.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edXx_totiva.Properties.Appearance.Options.UseBackColor = True
        Me.edXx_totiva.Properties.Appearance.Options.UseFont = True
        Me.edXx_totiva.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_totiva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_totiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_totiva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_totiva.Properties.AutoHeight = False
        Me.edXx_totiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_totiva.Properties.MaxLength = 65536
        Me.edXx_totiva.Properties.ReadOnly = True
        Me.edXx_totiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_totiva.Size = New System.Drawing.Size(148, 30)
        Me.edXx_totiva.TabIndex = 118
        Me.lbRiga2.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga2.Location = New System.Drawing.Point(152, 134)
        Me.lbRiga2.Name = "lbRiga2"
        Me.lbRiga2.NTSDbField = ""
        Me.lbRiga2.Size = New System.Drawing.Size(155, 1)
        Me.lbRiga2.TabIndex = 101
        Me.lbRiga2.Tooltip = ""
        Me.lbRiga2.UseMnemonic = False
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(7, 12)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSDbField = ""
        Me.lbEt_scopag.Size = New System.Drawing.Size(142, 13)
        Me.lbEt_scopag.TabIndex = 120
        Me.lbEt_scopag.Text = "Sconto pagamento"
        Me.lbEt_scopag.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbEt_scopag.Tooltip = ""
        Me.lbEt_scopag.UseMnemonic = False
        Me.cmdPaga1.AllowFocus = False
        Me.cmdPaga1.Appearance.Options.UseForeColor = True
        Me.cmdPaga1.Appearance.Options.UseTextOptions = True
        Me.cmdPaga1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdPaga1.ImagePath = ""
        Me.cmdPaga1.ImageText = ""
        Me.cmdPaga1.Location = New System.Drawing.Point(7, 206)
        Me.cmdPaga1.Name = "cmdPaga1"
        Me.cmdPaga1.NTSContextMenu = Nothing
        Me.cmdPaga1.Size = New System.Drawing.Size(142, 34)
        Me.cmdPaga1.TabIndex = 112
        Me.cmdPaga1.Text = "Tutto"
        Me.lbTotale.BackColor = System.Drawing.Color.Transparent
        Me.lbTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotale.Location = New System.Drawing.Point(7, 45)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.NTSDbField = ""
        Me.lbTotale.Size = New System.Drawing.Size(142, 13)
        Me.lbTotale.TabIndex = 95
        Me.lbTotale.Text = "Imponibile"
        Me.lbTotale.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbTotale.Tooltip = ""
        Me.lbTotale.UseMnemonic = False
        Me.edxx_totimpon.Cursor = System.Windows.Forms.Cursors.Default
        Me.edxx_totimpon.EditValue = "0"
        Me.edxx_totimpon.Location = New System.Drawing.Point(155, 35)
        Me.edxx_totimpon.Name = "edxx_totimpon"
        Me.edxx_totimpon.NTSDbField = ""
        Me.edxx_totimpon.NTSFormat = "0"
        Me.edxx_totimpon.NTSForzaVisZoom = False
        Me.edxx_totimpon.NTSOldValue = ""
        Me.edxx_totimpon.Properties.AllowFocused = False
        Me.edxx_totimpon.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edxx_totimpon.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edxx_totimpon.Properties.Appearance.Options.UseBackColor = True
        Me.edxx_totimpon.Properties.Appearance.Options.UseFont = True
        Me.edxx_totimpon.Properties.Appearance.Options.UseTextOptions = True
        Me.edxx_totimpon.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edxx_totimpon.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edxx_totimpon.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edxx_totimpon.Properties.AutoHeight = False
        Me.edxx_totimpon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edxx_totimpon.Properties.MaxLength = 65536
        Me.edxx_totimpon.Properties.ReadOnly = True
        Me.edxx_totimpon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edxx_totimpon.Size = New System.Drawing.Size(148, 30)
        Me.edxx_totimpon.TabIndex = 96
        Me.cmdPaga2.AllowFocus = False
        Me.cmdPaga2.Appearance.Options.UseForeColor = True
        Me.cmdPaga2.Appearance.Options.UseTextOptions = True
        Me.cmdPaga2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdPaga2.ImagePath = ""
        Me.cmdPaga2.ImageText = ""
        Me.cmdPaga2.Location = New System.Drawing.Point(7, 170)
        Me.cmdPaga2.Name = "cmdPaga2"
        Me.cmdPaga2.NTSContextMenu = Nothing
        Me.cmdPaga2.Size = New System.Drawing.Size(142, 34)
        Me.cmdPaga2.TabIndex = 111
        Me.cmdPaga2.Text = "Monorata"
        Me.edEt_pagato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato.EditValue = "0"
        Me.edEt_pagato.Location = New System.Drawing.Point(155, 208)
        Me.edEt_pagato.Name = "edEt_pagato"
        Me.edEt_pagato.NTSDbField = ""
        Me.edEt_pagato.NTSFormat = "0"
        Me.edEt_pagato.NTSForzaVisZoom = False
        Me.edEt_pagato.NTSOldValue = ""
        Me.edEt_pagato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_pagato.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato.Properties.Appearance.Options.UseFont = True
        Me.edEt_pagato.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato.Properties.AutoHeight = False
        Me.edEt_pagato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato.Properties.MaxLength = 65536
        Me.edEt_pagato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato.Size = New System.Drawing.Size(148, 30)
        Me.edEt_pagato.TabIndex = 87
        Me.edXx_dapagare.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_dapagare.EditValue = "0"
        Me.edXx_dapagare.Location = New System.Drawing.Point(155, 137)
        Me.edXx_dapagare.Name = "edXx_dapagare"
        Me.edXx_dapagare.NTSDbField = ""
        Me.edXx_dapagare.NTSFormat = "0"
        Me.edXx_dapagare.NTSForzaVisZoom = False
        Me.edXx_dapagare.NTSOldValue = ""
        Me.edXx_dapagare.Properties.AllowFocused = False
        Me.edXx_dapagare.Properties.Appearance.BackColor = System.Drawing.Color.LimeGreen
        Me.edXx_dapagare.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edXx_dapagare.Properties.Appearance.Options.UseBackColor = True
        Me.edXx_dapagare.Properties.Appearance.Options.UseFont = True
        Me.edXx_dapagare.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_dapagare.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_dapagare.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_dapagare.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_dapagare.Properties.AutoHeight = False
        Me.edXx_dapagare.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.edXx_dapagare.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_dapagare.Properties.MaxLength = 65536
        Me.edXx_dapagare.Properties.ReadOnly = True
        Me.edXx_dapagare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_dapagare.Size = New System.Drawing.Size(148, 30)
        Me.edXx_dapagare.TabIndex = 93
        Me.lbAbbuono.BackColor = System.Drawing.Color.Transparent
        Me.lbAbbuono.Location = New System.Drawing.Point(7, 110)
        Me.lbAbbuono.Name = "lbAbbuono"
        Me.lbAbbuono.NTSDbField = ""
        Me.lbAbbuono.Size = New System.Drawing.Size(88, 13)
        Me.lbAbbuono.TabIndex = 89
        Me.lbAbbuono.Text = "Abbuono %"
        Me.lbAbbuono.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbAbbuono.Tooltip = ""
        Me.lbAbbuono.UseMnemonic = False
        Me.cmdConferma.Appearance.Options.UseTextOptions = True
        Me.cmdConferma.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdConferma.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdConferma.Image = CType(resources.GetObject("cmdConferma.Image"), System.Drawing.Image)
        Me.cmdConferma.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdConferma.ImagePath = ""
        Me.cmdConferma.ImageText = "Genera"
        Me.cmdConferma.Location = New System.Drawing.Point(155, 284)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(148, 66)
        Me.cmdConferma.TabIndex = 113
        Me.cmdConferma.Text = "Genera"
        Me.lbDaPagare.BackColor = System.Drawing.Color.Transparent
        Me.lbDaPagare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDaPagare.Location = New System.Drawing.Point(7, 148)
        Me.lbDaPagare.Name = "lbDaPagare"
        Me.lbDaPagare.NTSDbField = ""
        Me.lbDaPagare.Size = New System.Drawing.Size(142, 13)
        Me.lbDaPagare.TabIndex = 92
        Me.lbDaPagare.Text = "Da pagare"
        Me.lbDaPagare.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbDaPagare.Tooltip = ""
        Me.lbDaPagare.UseMnemonic = False
        Me.pnTipoBf.AllowDrop = True
        Me.pnTipoBf.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTipoBf.Appearance.Options.UseBackColor = True
        Me.pnTipoBf.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTipoBf.Controls.Add(Me.edEt_tipobf)
        Me.pnTipoBf.Controls.Add(Me.lbEt_tipobf)
        Me.pnTipoBf.Controls.Add(Me.lbXx_tipobf)
        Me.pnTipoBf.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTipoBf.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTipoBf.Location = New System.Drawing.Point(0, 30)
        Me.pnTipoBf.Name = "pnTipoBf"
        Me.pnTipoBf.NTSActiveTrasparency = True
        Me.pnTipoBf.Size = New System.Drawing.Size(308, 32)
        Me.pnTipoBf.TabIndex = 130
        Me.pnTipoBf.Text = "NtsPanel2"
        Me.edEt_tipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_tipobf.EditValue = "0"
        Me.edEt_tipobf.Location = New System.Drawing.Point(98, 2)
        Me.edEt_tipobf.Name = "edEt_tipobf"
        Me.edEt_tipobf.NTSDbField = ""
        Me.edEt_tipobf.NTSFormat = "0"
        Me.edEt_tipobf.NTSForzaVisZoom = False
        Me.edEt_tipobf.NTSOldValue = ""
        Me.edEt_tipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_tipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_tipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_tipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_tipobf.Properties.AutoHeight = False
        Me.edEt_tipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_tipobf.Properties.MaxLength = 65536
        Me.edEt_tipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_tipobf.Size = New System.Drawing.Size(54, 28)
        Me.edEt_tipobf.TabIndex = 122
        Me.lbEt_tipobf.AutoSize = True
        Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_tipobf.Location = New System.Drawing.Point(5, 10)
        Me.lbEt_tipobf.Name = "lbEt_tipobf"
        Me.lbEt_tipobf.NTSDbField = ""
        Me.lbEt_tipobf.Size = New System.Drawing.Size(78, 13)
        Me.lbEt_tipobf.TabIndex = 123
        Me.lbEt_tipobf.Text = "Tipo bolla\fatt."
        Me.lbEt_tipobf.Tooltip = ""
        Me.lbEt_tipobf.UseMnemonic = False
        Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobf.Location = New System.Drawing.Point(154, 2)
        Me.lbXx_tipobf.Name = "lbXx_tipobf"
        Me.lbXx_tipobf.NTSDbField = ""
        Me.lbXx_tipobf.Size = New System.Drawing.Size(150, 28)
        Me.lbXx_tipobf.TabIndex = 124
        Me.lbXx_tipobf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_tipobf.Tooltip = ""
        Me.lbXx_tipobf.UseMnemonic = False
        Me.pnOperat.AllowDrop = True
        Me.pnOperat.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnOperat.Appearance.Options.UseBackColor = True
        Me.pnOperat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnOperat.Controls.Add(Me.edOperat)
        Me.pnOperat.Controls.Add(Me.lbOperat)
        Me.pnOperat.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnOperat.Location = New System.Drawing.Point(0, 0)
        Me.pnOperat.Name = "pnOperat"
        Me.pnOperat.NTSActiveTrasparency = True
        Me.pnOperat.Size = New System.Drawing.Size(308, 30)
        Me.pnOperat.TabIndex = 129
        Me.edOperat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOperat.EditValue = ""
        Me.edOperat.Location = New System.Drawing.Point(154, 1)
        Me.edOperat.Name = "edOperat"
        Me.edOperat.NTSDbField = ""
        Me.edOperat.NTSForzaVisZoom = False
        Me.edOperat.NTSOldValue = ""
        Me.edOperat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edOperat.Properties.Appearance.Options.UseBackColor = True
        Me.edOperat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOperat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOperat.Properties.AutoHeight = False
        Me.edOperat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOperat.Properties.MaxLength = 65536
        Me.edOperat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOperat.Size = New System.Drawing.Size(150, 28)
        Me.edOperat.TabIndex = 127
        Me.lbOperat.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbOperat.BackColor = System.Drawing.Color.Transparent
        Me.lbOperat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbOperat.Location = New System.Drawing.Point(4, 8)
        Me.lbOperat.Name = "lbOperat"
        Me.lbOperat.NTSDbField = ""
        Me.lbOperat.Size = New System.Drawing.Size(142, 13)
        Me.lbOperat.TabIndex = 128
        Me.lbOperat.Text = "Operatore"
        Me.lbOperat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbOperat.Tooltip = ""
        Me.lbOperat.UseMnemonic = False
        Me.pnTipoDoc.AllowDrop = True
        Me.pnTipoDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTipoDoc.Appearance.Options.UseBackColor = True
        Me.pnTipoDoc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTipoDoc.Controls.Add(Me.opBollaMov)
        Me.pnTipoDoc.Controls.Add(Me.opCorrispettivo)
        Me.pnTipoDoc.Controls.Add(Me.opDDT)
        Me.pnTipoDoc.Controls.Add(Me.opNotaAcc)
        Me.pnTipoDoc.Controls.Add(Me.opImpClie)
        Me.pnTipoDoc.Controls.Add(Me.opFattRicFis)
        Me.pnTipoDoc.Controls.Add(Me.opPreventivo)
        Me.pnTipoDoc.Controls.Add(Me.opFattura)
        Me.pnTipoDoc.Controls.Add(Me.opRicFisc)
        Me.pnTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTipoDoc.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTipoDoc.Location = New System.Drawing.Point(0, 0)
        Me.pnTipoDoc.Name = "pnTipoDoc"
        Me.pnTipoDoc.NTSActiveTrasparency = True
        Me.pnTipoDoc.Size = New System.Drawing.Size(160, 417)
        Me.pnTipoDoc.TabIndex = 121
        Me.pnTipoDoc.Text = "NtsPanel1"
        Me.opBollaMov.Cursor = System.Windows.Forms.Cursors.Default
        Me.opBollaMov.Enabled = False
        Me.opBollaMov.Location = New System.Drawing.Point(3, 233)
        Me.opBollaMov.Name = "opBollaMov"
        Me.opBollaMov.NTSCheckValue = "S"
        Me.opBollaMov.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opBollaMov.Properties.Appearance.Options.UseBackColor = True
        Me.opBollaMov.Properties.Appearance.Options.UseTextOptions = True
        Me.opBollaMov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opBollaMov.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opBollaMov.Properties.AutoHeight = False
        Me.opBollaMov.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opBollaMov.Properties.Caption = "Bolla di movimentazione interna"
        Me.opBollaMov.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opBollaMov.Size = New System.Drawing.Size(150, 40)
        Me.opBollaMov.TabIndex = 17
        Me.opBollaMov.Visible = False
        Me.opCorrispettivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opCorrispettivo.Enabled = False
        Me.opCorrispettivo.Location = New System.Drawing.Point(3, 3)
        Me.opCorrispettivo.Name = "opCorrispettivo"
        Me.opCorrispettivo.NTSCheckValue = "S"
        Me.opCorrispettivo.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opCorrispettivo.Properties.Appearance.Options.UseBackColor = True
        Me.opCorrispettivo.Properties.Appearance.Options.UseTextOptions = True
        Me.opCorrispettivo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opCorrispettivo.Properties.AutoHeight = False
        Me.opCorrispettivo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opCorrispettivo.Properties.Caption = "Corrispettivo"
        Me.opCorrispettivo.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opCorrispettivo.Size = New System.Drawing.Size(150, 40)
        Me.opCorrispettivo.TabIndex = 9
        Me.opCorrispettivo.Visible = False
        Me.opDDT.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDDT.Enabled = False
        Me.opDDT.Location = New System.Drawing.Point(3, 49)
        Me.opDDT.Name = "opDDT"
        Me.opDDT.NTSCheckValue = "S"
        Me.opDDT.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opDDT.Properties.Appearance.Options.UseBackColor = True
        Me.opDDT.Properties.Appearance.Options.UseTextOptions = True
        Me.opDDT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opDDT.Properties.AutoHeight = False
        Me.opDDT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opDDT.Properties.Caption = "D.D.T. emesso"
        Me.opDDT.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDDT.Size = New System.Drawing.Size(150, 40)
        Me.opDDT.TabIndex = 10
        Me.opDDT.Visible = False
        Me.opNotaAcc.Cursor = System.Windows.Forms.Cursors.Default
        Me.opNotaAcc.Enabled = False
        Me.opNotaAcc.Location = New System.Drawing.Point(3, 279)
        Me.opNotaAcc.Name = "opNotaAcc"
        Me.opNotaAcc.NTSCheckValue = "S"
        Me.opNotaAcc.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opNotaAcc.Properties.Appearance.Options.UseBackColor = True
        Me.opNotaAcc.Properties.Appearance.Options.UseTextOptions = True
        Me.opNotaAcc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opNotaAcc.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opNotaAcc.Properties.AutoHeight = False
        Me.opNotaAcc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opNotaAcc.Properties.Caption = "Nota di accredito emessa"
        Me.opNotaAcc.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opNotaAcc.Size = New System.Drawing.Size(150, 40)
        Me.opNotaAcc.TabIndex = 14
        Me.opNotaAcc.Visible = False
        Me.opImpClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.opImpClie.Enabled = False
        Me.opImpClie.Location = New System.Drawing.Point(3, 371)
        Me.opImpClie.Name = "opImpClie"
        Me.opImpClie.NTSCheckValue = "S"
        Me.opImpClie.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opImpClie.Properties.Appearance.Options.UseBackColor = True
        Me.opImpClie.Properties.Appearance.Options.UseTextOptions = True
        Me.opImpClie.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opImpClie.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opImpClie.Properties.AutoHeight = False
        Me.opImpClie.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opImpClie.Properties.Caption = "Impegno cliente"
        Me.opImpClie.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opImpClie.Size = New System.Drawing.Size(150, 40)
        Me.opImpClie.TabIndex = 13
        Me.opImpClie.Visible = False
        Me.opFattRicFis.Cursor = System.Windows.Forms.Cursors.Default
        Me.opFattRicFis.Enabled = False
        Me.opFattRicFis.Location = New System.Drawing.Point(3, 187)
        Me.opFattRicFis.Name = "opFattRicFis"
        Me.opFattRicFis.NTSCheckValue = "S"
        Me.opFattRicFis.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opFattRicFis.Properties.Appearance.Options.UseBackColor = True
        Me.opFattRicFis.Properties.Appearance.Options.UseTextOptions = True
        Me.opFattRicFis.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opFattRicFis.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opFattRicFis.Properties.AutoHeight = False
        Me.opFattRicFis.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opFattRicFis.Properties.Caption = "Fattura ricevuta fiscale emessa"
        Me.opFattRicFis.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opFattRicFis.Size = New System.Drawing.Size(150, 40)
        Me.opFattRicFis.TabIndex = 16
        Me.opFattRicFis.Visible = False
        Me.opPreventivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opPreventivo.Enabled = False
        Me.opPreventivo.Location = New System.Drawing.Point(3, 325)
        Me.opPreventivo.Name = "opPreventivo"
        Me.opPreventivo.NTSCheckValue = "S"
        Me.opPreventivo.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opPreventivo.Properties.Appearance.Options.UseBackColor = True
        Me.opPreventivo.Properties.Appearance.Options.UseTextOptions = True
        Me.opPreventivo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opPreventivo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opPreventivo.Properties.AutoHeight = False
        Me.opPreventivo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opPreventivo.Properties.Caption = "Preventivo"
        Me.opPreventivo.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opPreventivo.Size = New System.Drawing.Size(150, 40)
        Me.opPreventivo.TabIndex = 12
        Me.opPreventivo.Visible = False
        Me.opFattura.Cursor = System.Windows.Forms.Cursors.Default
        Me.opFattura.Enabled = False
        Me.opFattura.Location = New System.Drawing.Point(3, 95)
        Me.opFattura.Name = "opFattura"
        Me.opFattura.NTSCheckValue = "S"
        Me.opFattura.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opFattura.Properties.Appearance.Options.UseBackColor = True
        Me.opFattura.Properties.Appearance.Options.UseTextOptions = True
        Me.opFattura.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opFattura.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opFattura.Properties.AutoHeight = False
        Me.opFattura.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opFattura.Properties.Caption = "Fattura immediata emessa"
        Me.opFattura.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opFattura.Size = New System.Drawing.Size(150, 40)
        Me.opFattura.TabIndex = 11
        Me.opFattura.Visible = False
        Me.opRicFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.opRicFisc.Enabled = False
        Me.opRicFisc.Location = New System.Drawing.Point(3, 141)
        Me.opRicFisc.Name = "opRicFisc"
        Me.opRicFisc.NTSCheckValue = "S"
        Me.opRicFisc.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opRicFisc.Properties.Appearance.Options.UseBackColor = True
        Me.opRicFisc.Properties.Appearance.Options.UseTextOptions = True
        Me.opRicFisc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opRicFisc.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opRicFisc.Properties.AutoHeight = False
        Me.opRicFisc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opRicFisc.Properties.Caption = "Ricevuta fiscale emessa"
        Me.opRicFisc.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opRicFisc.Size = New System.Drawing.Size(150, 40)
        Me.opRicFisc.TabIndex = 15
        Me.opRicFisc.Visible = False
        Me.pnTastiera.AllowDrop = True
        Me.pnTastiera.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTastiera.Appearance.Options.UseBackColor = True
        Me.pnTastiera.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTastiera.Controls.Add(Me.edAccontoOrdine)
        Me.pnTastiera.Controls.Add(Me.lbGeneraAcconto)
        Me.pnTastiera.Controls.Add(Me.ckGenFattFigurativa)
        Me.pnTastiera.Controls.Add(Me.ckAcconto)
        Me.pnTastiera.Controls.Add(Me.cmdTastiera)
        Me.pnTastiera.Controls.Add(Me.cmdC)
        Me.pnTastiera.Controls.Add(Me.cmdScn)
        Me.pnTastiera.Controls.Add(Me.cmdMeno)
        Me.pnTastiera.Controls.Add(Me.cmdOk)
        Me.pnTastiera.Controls.Add(Me.cmd00)
        Me.pnTastiera.Controls.Add(Me.cmdAnnulla)
        Me.pnTastiera.Controls.Add(Me.cmd0)
        Me.pnTastiera.Controls.Add(Me.cmdPunto)
        Me.pnTastiera.Controls.Add(Me.cmd9)
        Me.pnTastiera.Controls.Add(Me.cmd8)
        Me.pnTastiera.Controls.Add(Me.cmd7)
        Me.pnTastiera.Controls.Add(Me.cmd6)
        Me.pnTastiera.Controls.Add(Me.cmd5)
        Me.pnTastiera.Controls.Add(Me.cmd4)
        Me.pnTastiera.Controls.Add(Me.cmd3)
        Me.pnTastiera.Controls.Add(Me.cmd2)
        Me.pnTastiera.Controls.Add(Me.cmd1)
        Me.pnTastiera.Controls.Add(Me.pnBottomDettDoc)
        Me.pnTastiera.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTastiera.Location = New System.Drawing.Point(468, 0)
        Me.pnTastiera.Name = "pnTastiera"
        Me.pnTastiera.NTSActiveTrasparency = True
    End Sub

End Class
