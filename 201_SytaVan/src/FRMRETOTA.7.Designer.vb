Partial Class FRMRETOTA
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETOTA))
        Me.lbPr_indir.Size = New System.Drawing.Size(47, 13)
        Me.lbPr_indir.TabIndex = 151
        Me.lbPr_indir.Text = "Indirizzo"
        Me.lbPr_indir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_indir.Tooltip = ""
        Me.lbPr_indir.UseMnemonic = False
        Me.lbPr_pariva.AutoSize = True
        Me.lbPr_pariva.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_pariva.Location = New System.Drawing.Point(6, 139)
        Me.lbPr_pariva.Name = "lbPr_pariva"
        Me.lbPr_pariva.NTSDbField = ""
        Me.lbPr_pariva.Size = New System.Drawing.Size(59, 13)
        Me.lbPr_pariva.TabIndex = 151
        Me.lbPr_pariva.Text = "Partita IVA"
        Me.lbPr_pariva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_pariva.Tooltip = ""
        Me.lbPr_pariva.UseMnemonic = False
        Me.lbPr_codfis.AutoSize = True
        Me.lbPr_codfis.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_codfis.Location = New System.Drawing.Point(6, 111)
        Me.lbPr_codfis.Name = "lbPr_codfis"
        Me.lbPr_codfis.NTSDbField = ""
        Me.lbPr_codfis.Size = New System.Drawing.Size(74, 13)
        Me.lbPr_codfis.TabIndex = 151
        Me.lbPr_codfis.Text = "Codice Fiscale"
        Me.lbPr_codfis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_codfis.Tooltip = ""
        Me.lbPr_codfis.UseMnemonic = False
        Me.lbPr_ragsoc.AutoSize = True
        Me.lbPr_ragsoc.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_ragsoc.Location = New System.Drawing.Point(6, 83)
        Me.lbPr_ragsoc.Name = "lbPr_ragsoc"
        Me.lbPr_ragsoc.NTSDbField = ""
        Me.lbPr_ragsoc.Size = New System.Drawing.Size(81, 13)
        Me.lbPr_ragsoc.TabIndex = 151
        Me.lbPr_ragsoc.Text = "Ragione sociale"
        Me.lbPr_ragsoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_ragsoc.Tooltip = ""
        Me.lbPr_ragsoc.UseMnemonic = False
        Me.lbPr_nome.AutoSize = True
        Me.lbPr_nome.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_nome.Location = New System.Drawing.Point(6, 55)
        Me.lbPr_nome.Name = "lbPr_nome"
        Me.lbPr_nome.NTSDbField = ""
        Me.lbPr_nome.Size = New System.Drawing.Size(34, 13)
        Me.lbPr_nome.TabIndex = 151
        Me.lbPr_nome.Text = "Nome"
        Me.lbPr_nome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_nome.Tooltip = ""
        Me.lbPr_nome.UseMnemonic = False
        Me.lbPr_cognome.AutoSize = True
        Me.lbPr_cognome.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_cognome.Location = New System.Drawing.Point(6, 29)
        Me.lbPr_cognome.Name = "lbPr_cognome"
        Me.lbPr_cognome.NTSDbField = ""
        Me.lbPr_cognome.Size = New System.Drawing.Size(52, 13)
        Me.lbPr_cognome.TabIndex = 150
        Me.lbPr_cognome.Text = "Cognome"
        Me.lbPr_cognome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_cognome.Tooltip = ""
        Me.lbPr_cognome.UseMnemonic = False
        Me.edPr_codfis.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_codfis.EditValue = ""
        Me.edPr_codfis.Location = New System.Drawing.Point(89, 106)
        Me.edPr_codfis.Name = "edPr_codfis"
        Me.edPr_codfis.NTSDbField = ""
        Me.edPr_codfis.NTSForzaVisZoom = False
        Me.edPr_codfis.NTSOldValue = ""
        Me.edPr_codfis.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_codfis.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_codfis.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_codfis.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_codfis.Properties.AutoHeight = False
        Me.edPr_codfis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_codfis.Properties.MaxLength = 65536
        Me.edPr_codfis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_codfis.Size = New System.Drawing.Size(149, 24)
        Me.edPr_codfis.TabIndex = 149
        Me.edPr_cognome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_cognome.EditValue = ""
        Me.edPr_cognome.Location = New System.Drawing.Point(89, 22)
        Me.edPr_cognome.Name = "edPr_cognome"
        Me.edPr_cognome.NTSDbField = ""
        Me.edPr_cognome.NTSForzaVisZoom = False
        Me.edPr_cognome.NTSOldValue = ""
        Me.edPr_cognome.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_cognome.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_cognome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_cognome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_cognome.Properties.AutoHeight = False
        Me.edPr_cognome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_cognome.Properties.MaxLength = 65536
        Me.edPr_cognome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_cognome.Size = New System.Drawing.Size(149, 24)
        Me.edPr_cognome.TabIndex = 139
        Me.edPr_nome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_nome.EditValue = ""
        Me.edPr_nome.Location = New System.Drawing.Point(89, 50)
        Me.edPr_nome.Name = "edPr_nome"
        Me.edPr_nome.NTSDbField = ""
        Me.edPr_nome.NTSForzaVisZoom = False
        Me.edPr_nome.NTSOldValue = ""
        Me.edPr_nome.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_nome.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_nome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_nome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_nome.Properties.AutoHeight = False
        Me.edPr_nome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_nome.Properties.MaxLength = 65536
        Me.edPr_nome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_nome.Size = New System.Drawing.Size(149, 24)
        Me.edPr_nome.TabIndex = 138
        Me.edPr_citta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_citta.EditValue = ""
        Me.edPr_citta.Location = New System.Drawing.Point(89, 190)
        Me.edPr_citta.Name = "edPr_citta"
        Me.edPr_citta.NTSDbField = ""
        Me.edPr_citta.NTSForzaVisZoom = False
        Me.edPr_citta.NTSOldValue = ""
        Me.edPr_citta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_citta.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_citta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_citta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_citta.Properties.AutoHeight = False
        Me.edPr_citta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_citta.Properties.MaxLength = 65536
        Me.edPr_citta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_citta.Size = New System.Drawing.Size(149, 24)
        Me.edPr_citta.TabIndex = 142
        Me.edPr_ragsoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_ragsoc.EditValue = ""
        Me.edPr_ragsoc.Location = New System.Drawing.Point(89, 78)
        Me.edPr_ragsoc.Name = "edPr_ragsoc"
        Me.edPr_ragsoc.NTSDbField = ""
        Me.edPr_ragsoc.NTSForzaVisZoom = False
        Me.edPr_ragsoc.NTSOldValue = ""
        Me.edPr_ragsoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_ragsoc.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_ragsoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_ragsoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_ragsoc.Properties.AutoHeight = False
        Me.edPr_ragsoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_ragsoc.Properties.MaxLength = 65536
        Me.edPr_ragsoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_ragsoc.Size = New System.Drawing.Size(149, 24)
        Me.edPr_ragsoc.TabIndex = 144
        Me.edPr_indir.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_indir.EditValue = ""
        Me.edPr_indir.Location = New System.Drawing.Point(89, 162)
        Me.edPr_indir.Name = "edPr_indir"
        Me.edPr_indir.NTSDbField = ""
        Me.edPr_indir.NTSForzaVisZoom = False
        Me.edPr_indir.NTSOldValue = ""
        Me.edPr_indir.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_indir.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_indir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_indir.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_indir.Properties.AutoHeight = False
        Me.edPr_indir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_indir.Properties.MaxLength = 65536
        Me.edPr_indir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_indir.Size = New System.Drawing.Size(149, 24)
        Me.edPr_indir.TabIndex = 141
        Me.edPr_pariva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_pariva.EditValue = ""
        Me.edPr_pariva.Location = New System.Drawing.Point(89, 134)
        Me.edPr_pariva.Name = "edPr_pariva"
        Me.edPr_pariva.NTSDbField = ""
        Me.edPr_pariva.NTSForzaVisZoom = False
        Me.edPr_pariva.NTSOldValue = ""
        Me.edPr_pariva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_pariva.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_pariva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_pariva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_pariva.Properties.AutoHeight = False
        Me.edPr_pariva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_pariva.Properties.MaxLength = 65536
        Me.edPr_pariva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_pariva.Size = New System.Drawing.Size(149, 24)
        Me.edPr_pariva.TabIndex = 140
        Me.pnTipoPratica.AllowDrop = True
        Me.pnTipoPratica.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTipoPratica.Appearance.Options.UseBackColor = True
        Me.pnTipoPratica.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTipoPratica.Controls.Add(Me.lbXx_barcodebuono)
        Me.pnTipoPratica.Controls.Add(Me.lbBuonoGenerato)
        Me.pnTipoPratica.Controls.Add(Me.opContanti)
        Me.pnTipoPratica.Controls.Add(Me.opBuono)
        Me.pnTipoPratica.Controls.Add(Me.opTessera)
        Me.pnTipoPratica.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTipoPratica.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTipoPratica.Location = New System.Drawing.Point(0, 0)
        Me.pnTipoPratica.Name = "pnTipoPratica"
        Me.pnTipoPratica.NTSActiveTrasparency = True
        Me.pnTipoPratica.Size = New System.Drawing.Size(725, 47)
        Me.pnTipoPratica.TabIndex = 122
        Me.pnTipoPratica.Text = "NtsPanel1"
        Me.lbXx_barcodebuono.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_barcodebuono.Location = New System.Drawing.Point(443, 23)
        Me.lbXx_barcodebuono.Name = "lbXx_barcodebuono"
        Me.lbXx_barcodebuono.NTSDbField = ""
        Me.lbXx_barcodebuono.Size = New System.Drawing.Size(150, 13)
        Me.lbXx_barcodebuono.TabIndex = 137
        Me.lbXx_barcodebuono.Text = "1234567890123456"
        Me.lbXx_barcodebuono.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXx_barcodebuono.Tooltip = ""
        Me.lbXx_barcodebuono.UseMnemonic = False
        Me.lbXx_barcodebuono.Visible = False
        Me.lbBuonoGenerato.AutoSize = True
        Me.lbBuonoGenerato.BackColor = System.Drawing.Color.Transparent
        Me.lbBuonoGenerato.Location = New System.Drawing.Point(470, 8)
        Me.lbBuonoGenerato.Name = "lbBuonoGenerato"
        Me.lbBuonoGenerato.NTSDbField = ""
        Me.lbBuonoGenerato.Size = New System.Drawing.Size(99, 13)
        Me.lbBuonoGenerato.TabIndex = 137
        Me.lbBuonoGenerato.Text = "Generato buono n°"
        Me.lbBuonoGenerato.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbBuonoGenerato.Tooltip = ""
        Me.lbBuonoGenerato.UseMnemonic = False
        Me.lbBuonoGenerato.Visible = False
        Me.opContanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.opContanti.Location = New System.Drawing.Point(131, 3)
        Me.opContanti.Name = "opContanti"
        Me.opContanti.NTSCheckValue = "S"
        Me.opContanti.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opContanti.Properties.Appearance.Options.UseBackColor = True
        Me.opContanti.Properties.Appearance.Options.UseTextOptions = True
        Me.opContanti.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opContanti.Properties.AutoHeight = False
        Me.opContanti.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opContanti.Properties.Caption = "Restituzione contanti"
        Me.opContanti.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opContanti.Size = New System.Drawing.Size(150, 40)
        Me.opContanti.TabIndex = 9
        Me.opBuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.opBuono.Location = New System.Drawing.Point(287, 3)
        Me.opBuono.Name = "opBuono"
        Me.opBuono.NTSCheckValue = "S"
        Me.opBuono.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opBuono.Properties.Appearance.Options.UseBackColor = True
        Me.opBuono.Properties.Appearance.Options.UseTextOptions = True
        Me.opBuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opBuono.Properties.AutoHeight = False
        Me.opBuono.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opBuono.Properties.Caption = "Generazione buono"
        Me.opBuono.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opBuono.Size = New System.Drawing.Size(150, 40)
        Me.opBuono.TabIndex = 10
        Me.opTessera.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTessera.Location = New System.Drawing.Point(443, 3)
        Me.opTessera.Name = "opTessera"
        Me.opTessera.NTSCheckValue = "S"
        Me.opTessera.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.opTessera.Properties.Appearance.Options.UseBackColor = True
        Me.opTessera.Properties.Appearance.Options.UseTextOptions = True
        Me.opTessera.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.opTessera.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.opTessera.Properties.AutoHeight = False
        Me.opTessera.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.opTessera.Properties.Caption = "Ricarica tessera"
        Me.opTessera.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTessera.Size = New System.Drawing.Size(150, 40)
        Me.opTessera.TabIndex = 11
        Me.tpTotali.AllowDrop = True
        Me.tpTotali.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.tpTotali.Appearance.Header.Options.UseFont = True
        Me.tpTotali.Controls.Add(Me.pnFill)
        Me.tpTotali.Enable = True
        Me.tpTotali.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tpTotali.Name = "tpTotali"
        Me.tpTotali.Size = New System.Drawing.Size(725, 417)
        Me.tpTotali.Text = "Totale documento"
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.pnPrezzi)
        Me.pnFill.Controls.Add(Me.pnTipoDoc)
        Me.pnFill.Controls.Add(Me.pnTastiera)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 0)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(725, 417)
        Me.pnFill.TabIndex = 1
        Me.pnFill.Text = "NtsPanel1"
        Me.pnPrezzi.AllowDrop = True
        Me.pnPrezzi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPrezzi.Appearance.Options.UseBackColor = True
        Me.pnPrezzi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPrezzi.Controls.Add(Me.pnTotali)
        Me.pnPrezzi.Controls.Add(Me.pnTipoBf)
        Me.pnPrezzi.Controls.Add(Me.pnOperat)
        Me.pnPrezzi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPrezzi.Location = New System.Drawing.Point(160, 0)
        Me.pnPrezzi.Name = "pnPrezzi"
        Me.pnPrezzi.NTSActiveTrasparency = True
        Me.pnPrezzi.Size = New System.Drawing.Size(308, 417)
        Me.pnPrezzi.TabIndex = 119
        Me.pnPrezzi.Text = "NtsPanel1"
        Me.pnTotali.AllowDrop = True
        Me.pnTotali.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTotali.Appearance.Options.UseBackColor = True
        Me.pnTotali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTotali.Controls.Add(Me.ckUsaResto)
        Me.pnTotali.Controls.Add(Me.edEt_abbuono)
        Me.pnTotali.Controls.Add(Me.edPercAbbuono)
        Me.pnTotali.Controls.Add(Me.imgArrow)
        Me.pnTotali.Controls.Add(Me.edEt_scopag)
        Me.pnTotali.Controls.Add(Me.edEt_pagato2)
        Me.pnTotali.Controls.Add(Me.cmdSalda)
        Me.pnTotali.Controls.Add(Me.lbBarra2)
        Me.pnTotali.Controls.Add(Me.lbXx_totiva)
        Me.pnTotali.Controls.Add(Me.lbResto)
        Me.pnTotali.Controls.Add(Me.edEt_pagato2v)
        Me.pnTotali.Controls.Add(Me.edEt_resto)
        Me.pnTotali.Controls.Add(Me.edXx_totiva)
        Me.pnTotali.Controls.Add(Me.lbRiga2)
        Me.pnTotali.Controls.Add(Me.lbEt_scopag)
        Me.pnTotali.Controls.Add(Me.cmdPaga1)
        Me.pnTotali.Controls.Add(Me.lbTotale)
        Me.pnTotali.Controls.Add(Me.edxx_totimpon)
        Me.pnTotali.Controls.Add(Me.cmdPaga2)
        Me.pnTotali.Controls.Add(Me.edEt_pagato)
        Me.pnTotali.Controls.Add(Me.edXx_dapagare)
        Me.pnTotali.Controls.Add(Me.lbAbbuono)
        Me.pnTotali.Controls.Add(Me.cmdConferma)
        Me.pnTotali.Controls.Add(Me.lbDaPagare)
        Me.pnTotali.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTotali.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTotali.Location = New System.Drawing.Point(0, 62)
        Me.pnTotali.Name = "pnTotali"
        Me.pnTotali.NTSActiveTrasparency = True
        Me.pnTotali.Size = New System.Drawing.Size(308, 356)
        Me.pnTotali.TabIndex = 129
        Me.pnTotali.Text = "NtsPanel3"
        Me.ckUsaResto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsaResto.Location = New System.Drawing.Point(4, 249)
        Me.ckUsaResto.Name = "ckUsaResto"
        Me.ckUsaResto.NTSCheckValue = "S"
        Me.ckUsaResto.NTSUnCheckValue = "N"
        Me.ckUsaResto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsaResto.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckUsaResto.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsaResto.Properties.Appearance.Options.UseFont = True
        Me.ckUsaResto.Properties.Appearance.Options.UseTextOptions = True
        Me.ckUsaResto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckUsaResto.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckUsaResto.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckUsaResto.Properties.AutoHeight = False
        Me.ckUsaResto.Properties.Caption = "Ricarica la tessera" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con il resto"
        Me.ckUsaResto.Size = New System.Drawing.Size(148, 30)
        Me.ckUsaResto.TabIndex = 129
        Me.ckUsaResto.Visible = False
        Me.edEt_abbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuono.EditValue = "0"
        Me.edEt_abbuono.Location = New System.Drawing.Point(155, 101)
        Me.edEt_abbuono.Name = "edEt_abbuono"
        Me.edEt_abbuono.NTSDbField = ""
        Me.edEt_abbuono.NTSFormat = "0"
        Me.edEt_abbuono.NTSForzaVisZoom = False
        Me.edEt_abbuono.NTSOldValue = ""
        Me.edEt_abbuono.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuono.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_abbuono.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuono.Properties.Appearance.Options.UseFont = True
        Me.edEt_abbuono.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuono.Properties.AutoHeight = False
        Me.edEt_abbuono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuono.Properties.MaxLength = 65536
        Me.edEt_abbuono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuono.Size = New System.Drawing.Size(148, 30)
        Me.edEt_abbuono.TabIndex = 90
        Me.edPercAbbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPercAbbuono.EditValue = "0"
        Me.edPercAbbuono.Location = New System.Drawing.Point(94, 101)
        Me.edPercAbbuono.Name = "edPercAbbuono"
        Me.edPercAbbuono.NTSDbField = ""
        Me.edPercAbbuono.NTSFormat = "0"
        Me.edPercAbbuono.NTSForzaVisZoom = False
        Me.edPercAbbuono.NTSOldValue = "0"
        Me.edPercAbbuono.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPercAbbuono.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edPercAbbuono.Properties.Appearance.Options.UseBackColor = True
        Me.edPercAbbuono.Properties.Appearance.Options.UseFont = True
        Me.edPercAbbuono.Properties.Appearance.Options.UseTextOptions = True
        Me.edPercAbbuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPercAbbuono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPercAbbuono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPercAbbuono.Properties.AutoHeight = False
        Me.edPercAbbuono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPercAbbuono.Properties.MaxLength = 65536
        Me.edPercAbbuono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPercAbbuono.Size = New System.Drawing.Size(43, 30)
        Me.edPercAbbuono.TabIndex = 127
        Me.imgArrow.AllowDrop = True
        Me.imgArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgArrow.EditValue = resources.GetObject("imgArrow.EditValue")
        Me.imgArrow.Location = New System.Drawing.Point(136, 106)
        Me.imgArrow.Name = "imgArrow"
        Me.imgArrow.NTSContextMenu = Nothing
        Me.imgArrow.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.imgArrow.Properties.Appearance.Options.UseBackColor = True
        Me.imgArrow.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.imgArrow.Properties.ShowMenu = False
        Me.imgArrow.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.imgArrow.Size = New System.Drawing.Size(20, 20)
        Me.imgArrow.TabIndex = 128
        Me.edEt_scopag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scopag.EditValue = "0"
        Me.edEt_scopag.Location = New System.Drawing.Point(155, 2)
        Me.edEt_scopag.Name = "edEt_scopag"
        Me.edEt_scopag.NTSDbField = ""
        Me.edEt_scopag.NTSFormat = "0"
        Me.edEt_scopag.NTSForzaVisZoom = False
        Me.edEt_scopag.NTSOldValue = ""
        Me.edEt_scopag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scopag.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_scopag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scopag.Properties.Appearance.Options.UseFont = True
        Me.edEt_scopag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scopag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scopag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scopag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scopag.Properties.AutoHeight = False
        Me.edEt_scopag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scopag.Properties.MaxLength = 65536
        Me.edEt_scopag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopag.Size = New System.Drawing.Size(148, 30)
        Me.edEt_scopag.TabIndex = 121
        Me.edEt_pagato2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato2.EditValue = "0"
        Me.edEt_pagato2.Location = New System.Drawing.Point(155, 172)
        Me.edEt_pagato2.Name = "edEt_pagato2"
        Me.edEt_pagato2.NTSDbField = ""
        Me.edEt_pagato2.NTSFormat = "0"
        Me.edEt_pagato2.NTSForzaVisZoom = False
        Me.edEt_pagato2.NTSOldValue = ""
        Me.edEt_pagato2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_pagato2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato2.Properties.Appearance.Options.UseFont = True
        Me.edEt_pagato2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagato2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato2.Properties.AutoHeight = False
        Me.edEt_pagato2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato2.Properties.MaxLength = 65536
        Me.edEt_pagato2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato2.Size = New System.Drawing.Size(148, 30)
        Me.edEt_pagato2.TabIndex = 105
        Me.cmdSalda.Appearance.Options.UseTextOptions = True
        Me.cmdSalda.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalda.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSalda.Image = CType(resources.GetObject("cmdSalda.Image"), System.Drawing.Image)
        Me.cmdSalda.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalda.ImagePath = ""
        Me.cmdSalda.ImageText = "Salda"
        Me.cmdSalda.Location = New System.Drawing.Point(4, 284)
        Me.cmdSalda.Name = "cmdSalda"
        Me.cmdSalda.NTSContextMenu = Nothing
        Me.cmdSalda.Size = New System.Drawing.Size(100, 66)
        Me.cmdSalda.TabIndex = 126
        Me.cmdSalda.Text = "Salda"
        Me.lbBarra2.BackColor = System.Drawing.Color.Transparent
        Me.lbBarra2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbBarra2.Location = New System.Drawing.Point(152, 243)
        Me.lbBarra2.Name = "lbBarra2"
        Me.lbBarra2.NTSDbField = ""
        Me.lbBarra2.Size = New System.Drawing.Size(155, 1)
        Me.lbBarra2.TabIndex = 106
        Me.lbBarra2.Tooltip = ""
        Me.lbBarra2.UseMnemonic = False
        Me.lbXx_totiva.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totiva.Location = New System.Drawing.Point(7, 78)
        Me.lbXx_totiva.Name = "lbXx_totiva"
        Me.lbXx_totiva.NTSDbField = ""
        Me.lbXx_totiva.Size = New System.Drawing.Size(142, 13)
        Me.lbXx_totiva.TabIndex = 117
        Me.lbXx_totiva.Text = "Imposta"
        Me.lbXx_totiva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXx_totiva.Tooltip = ""
        Me.lbXx_totiva.UseMnemonic = False
        Me.lbResto.BackColor = System.Drawing.Color.Transparent
        Me.lbResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbResto.Location = New System.Drawing.Point(7, 259)
        Me.lbResto.Name = "lbResto"
        Me.lbResto.NTSDbField = ""
        Me.lbResto.Size = New System.Drawing.Size(142, 13)
        Me.lbResto.TabIndex = 107
        Me.lbResto.Text = "Resto"
        Me.lbResto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbResto.Tooltip = ""
        Me.lbResto.UseMnemonic = False
        Me.edEt_pagato2v.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato2v.EditValue = "0"
        Me.edEt_pagato2v.Location = New System.Drawing.Point(155, 172)
        Me.edEt_pagato2v.Name = "edEt_pagato2v"
        Me.edEt_pagato2v.NTSDbField = ""
        Me.edEt_pagato2v.NTSFormat = "0"
        Me.edEt_pagato2v.NTSForzaVisZoom = False
        Me.edEt_pagato2v.NTSOldValue = ""
        Me.edEt_pagato2v.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato2v.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_pagato2v.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato2v.Properties.Appearance.Options.UseFont = True
        Me.edEt_pagato2v.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato2v.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato2v.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    End Sub
End Class
