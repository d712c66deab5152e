Partial Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.

    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETOTA))
        '
        'ckScontrinoStampatoReso
        '
        Me.ckScontrinoStampatoReso.Size = New System.Drawing.Size(109, 30)
        Me.ckScontrinoStampatoReso.TabIndex = 5
        '
        'ckPrnScontrinoReso
        '
        Me.ckPrnScontrinoReso.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrnScontrinoReso.Location = New System.Drawing.Point(7, 26)
        Me.ckPrnScontrinoReso.Name = "ckPrnScontrinoReso"
        Me.ckPrnScontrinoReso.NTSCheckValue = "S"
        Me.ckPrnScontrinoReso.NTSUnCheckValue = "N"
        Me.ckPrnScontrinoReso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrnScontrinoReso.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrnScontrinoReso.Properties.AutoHeight = False
        Me.ckPrnScontrinoReso.Properties.Caption = "Stampa scontrino"
        Me.ckPrnScontrinoReso.Size = New System.Drawing.Size(123, 26)
        Me.ckPrnScontrinoReso.TabIndex = 1
        '
        'ckPrnScreenReso
        '
        Me.ckPrnScreenReso.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrnScreenReso.Enabled = False
        Me.ckPrnScreenReso.Location = New System.Drawing.Point(138, 65)
        Me.ckPrnScreenReso.Name = "ckPrnScreenReso"
        Me.ckPrnScreenReso.NTSCheckValue = "S"
        Me.ckPrnScreenReso.NTSUnCheckValue = "N"
        Me.ckPrnScreenReso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrnScreenReso.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrnScreenReso.Properties.AutoHeight = False
        Me.ckPrnScreenReso.Properties.Caption = "a video"
        Me.ckPrnScreenReso.Size = New System.Drawing.Size(109, 26)
        Me.ckPrnScreenReso.TabIndex = 3
        '
        'ckPrnDocReso
        '
        Me.ckPrnDocReso.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrnDocReso.Location = New System.Drawing.Point(7, 65)
        Me.ckPrnDocReso.Name = "ckPrnDocReso"
        Me.ckPrnDocReso.NTSCheckValue = "S"
        Me.ckPrnDocReso.NTSUnCheckValue = "N"
        Me.ckPrnDocReso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrnDocReso.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrnDocReso.Properties.AutoHeight = False
        Me.ckPrnDocReso.Properties.Caption = "Stampa documento"
        Me.ckPrnDocReso.Size = New System.Drawing.Size(123, 26)
        Me.ckPrnDocReso.TabIndex = 2
        '
        'lbXx_scostp_reso
        '
        Me.lbXx_scostp_reso.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_scostp_reso.Location = New System.Drawing.Point(5, 28)
        Me.lbXx_scostp_reso.Name = "lbXx_scostp_reso"
        Me.lbXx_scostp_reso.NTSDbField = ""
        Me.lbXx_scostp_reso.Size = New System.Drawing.Size(241, 26)
        Me.lbXx_scostp_reso.TabIndex = 6
        Me.lbXx_scostp_reso.Text = "Scontrino stampato in data ecc... ecc... ecc..."
        Me.lbXx_scostp_reso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXx_scostp_reso.Tooltip = ""
        Me.lbXx_scostp_reso.UseMnemonic = False
        Me.lbXx_scostp_reso.Visible = False
        '
        'lbBackColorStampeReso
        '
        Me.lbBackColorStampeReso.BackColor = System.Drawing.Color.Transparent
        Me.lbBackColorStampeReso.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbBackColorStampeReso.Location = New System.Drawing.Point(2, 20)
        Me.lbBackColorStampeReso.Name = "lbBackColorStampeReso"
        Me.lbBackColorStampeReso.NTSDbField = ""
        Me.lbBackColorStampeReso.Size = New System.Drawing.Size(5, 76)
        Me.lbBackColorStampeReso.TabIndex = 4
        Me.lbBackColorStampeReso.Tooltip = ""
        Me.lbBackColorStampeReso.UseMnemonic = False
        '
        'lbResoBarra
        '
        Me.lbResoBarra.BackColor = System.Drawing.Color.Transparent
        Me.lbResoBarra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbResoBarra.Location = New System.Drawing.Point(66, 69)
        Me.lbResoBarra.Name = "lbResoBarra"
        Me.lbResoBarra.NTSDbField = ""
        Me.lbResoBarra.Size = New System.Drawing.Size(155, 1)
        Me.lbResoBarra.TabIndex = 135
        Me.lbResoBarra.Tooltip = ""
        Me.lbResoBarra.UseMnemonic = False
        '
        'lbPr_imponibile
        '
        Me.lbPr_imponibile.AutoSize = True
        Me.lbPr_imponibile.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_imponibile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPr_imponibile.Location = New System.Drawing.Point(4, 14)
        Me.lbPr_imponibile.Name = "lbPr_imponibile"
        Me.lbPr_imponibile.NTSDbField = ""
        Me.lbPr_imponibile.Size = New System.Drawing.Size(64, 13)
        Me.lbPr_imponibile.TabIndex = 133
        Me.lbPr_imponibile.Text = "Imponibile"
        Me.lbPr_imponibile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbPr_imponibile.Tooltip = ""
        Me.lbPr_imponibile.UseMnemonic = False
        '
        'edPr_imposta
        '
        Me.edPr_imposta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_imposta.EditValue = "0"
        Me.edPr_imposta.Location = New System.Drawing.Point(69, 37)
        Me.edPr_imposta.Name = "edPr_imposta"
        Me.edPr_imposta.NTSDbField = ""
        Me.edPr_imposta.NTSFormat = "0"
        Me.edPr_imposta.NTSForzaVisZoom = False
        Me.edPr_imposta.NTSOldValue = ""
        Me.edPr_imposta.Properties.Appearance.BackColor = System.Drawing.Color.Red
        Me.edPr_imposta.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edPr_imposta.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_imposta.Properties.Appearance.Options.UseFont = True
        Me.edPr_imposta.Properties.Appearance.Options.UseTextOptions = True
        Me.edPr_imposta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPr_imposta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_imposta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_imposta.Properties.AutoHeight = False
        Me.edPr_imposta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_imposta.Properties.MaxLength = 65536
        Me.edPr_imposta.Properties.ReadOnly = True
        Me.edPr_imposta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_imposta.Size = New System.Drawing.Size(148, 30)
        Me.edPr_imposta.TabIndex = 137
        '
        'edPr_imponibile
        '
        Me.edPr_imponibile.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_imponibile.EditValue = "0"
        Me.edPr_imponibile.Location = New System.Drawing.Point(69, 4)
        Me.edPr_imponibile.Name = "edPr_imponibile"
        Me.edPr_imponibile.NTSDbField = ""
        Me.edPr_imponibile.NTSFormat = "0"
        Me.edPr_imponibile.NTSForzaVisZoom = False
        Me.edPr_imponibile.NTSOldValue = ""
        Me.edPr_imponibile.Properties.AllowFocused = False
        Me.edPr_imponibile.Properties.Appearance.BackColor = System.Drawing.Color.DimGray
        Me.edPr_imponibile.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edPr_imponibile.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_imponibile.Properties.Appearance.Options.UseFont = True
        Me.edPr_imponibile.Properties.Appearance.Options.UseTextOptions = True
        Me.edPr_imponibile.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPr_imponibile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_imponibile.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_imponibile.Properties.AutoHeight = False
        Me.edPr_imponibile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_imponibile.Properties.MaxLength = 65536
        Me.edPr_imponibile.Properties.ReadOnly = True
        Me.edPr_imponibile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_imponibile.Size = New System.Drawing.Size(148, 30)
        Me.edPr_imponibile.TabIndex = 134
        '
        'lbPr_totpratica
        '
        Me.lbPr_totpratica.AutoSize = True
        Me.lbPr_totpratica.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_totpratica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPr_totpratica.Location = New System.Drawing.Point(4, 82)
        Me.lbPr_totpratica.Name = "lbPr_totpratica"
        Me.lbPr_totpratica.NTSDbField = ""
        Me.lbPr_totpratica.Size = New System.Drawing.Size(49, 13)
        Me.lbPr_totpratica.TabIndex = 131
        Me.lbPr_totpratica.Text = "Importo"
        Me.lbPr_totpratica.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbPr_totpratica.Tooltip = ""
        Me.lbPr_totpratica.UseMnemonic = False
        '
        'lbPr_imposta
        '
        Me.lbPr_imposta.AutoSize = True
        Me.lbPr_imposta.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_imposta.Location = New System.Drawing.Point(5, 47)
        Me.lbPr_imposta.Name = "lbPr_imposta"
        Me.lbPr_imposta.NTSDbField = ""
        Me.lbPr_imposta.Size = New System.Drawing.Size(46, 13)
        Me.lbPr_imposta.TabIndex = 136
        Me.lbPr_imposta.Text = "Imposta"
        Me.lbPr_imposta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbPr_imposta.Tooltip = ""
        Me.lbPr_imposta.UseMnemonic = False
        '
        'edPr_totpratica
        '
        Me.edPr_totpratica.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_totpratica.EditValue = "0"
        Me.edPr_totpratica.Location = New System.Drawing.Point(69, 72)
        Me.edPr_totpratica.Name = "edPr_totpratica"
        Me.edPr_totpratica.NTSDbField = ""
        Me.edPr_totpratica.NTSFormat = "0"
        Me.edPr_totpratica.NTSForzaVisZoom = False
        Me.edPr_totpratica.NTSOldValue = ""
        Me.edPr_totpratica.Properties.AllowFocused = False
        Me.edPr_totpratica.Properties.Appearance.BackColor = System.Drawing.Color.Purple
        Me.edPr_totpratica.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edPr_totpratica.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_totpratica.Properties.Appearance.Options.UseFont = True
        Me.edPr_totpratica.Properties.Appearance.Options.UseTextOptions = True
        Me.edPr_totpratica.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPr_totpratica.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_totpratica.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_totpratica.Properties.AutoHeight = False
        Me.edPr_totpratica.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.edPr_totpratica.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_totpratica.Properties.MaxLength = 65536
        Me.edPr_totpratica.Properties.ReadOnly = True
        Me.edPr_totpratica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_totpratica.Size = New System.Drawing.Size(148, 30)
        Me.edPr_totpratica.TabIndex = 132
        '
        'pnDatiResoBottom
        '
        Me.pnDatiResoBottom.AllowDrop = True
        Me.pnDatiResoBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiResoBottom.Appearance.Options.UseBackColor = True
        Me.pnDatiResoBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiResoBottom.Controls.Add(Me.cmdGeneraReso)
        Me.pnDatiResoBottom.Controls.Add(Me.cmdResoEsci)
        Me.pnDatiResoBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnDatiResoBottom.Location = New System.Drawing.Point(2, 299)
        Me.pnDatiResoBottom.Name = "pnDatiResoBottom"
        Me.pnDatiResoBottom.NTSActiveTrasparency = True
        Me.pnDatiResoBottom.Size = New System.Drawing.Size(477, 69)
        Me.pnDatiResoBottom.TabIndex = 165
        Me.pnDatiResoBottom.Text = "NtsPanel2"
        '
        'cmdGeneraReso
        '
        Me.cmdGeneraReso.Appearance.Options.UseTextOptions = True
        Me.cmdGeneraReso.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGeneraReso.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdGeneraReso.Image = CType(resources.GetObject("cmdGeneraReso.Image"), System.Drawing.Image)
        Me.cmdGeneraReso.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGeneraReso.ImagePath = ""
        Me.cmdGeneraReso.ImageText = "Genera"
        Me.cmdGeneraReso.Location = New System.Drawing.Point(69, 0)
        Me.cmdGeneraReso.Name = "cmdGeneraReso"
        Me.cmdGeneraReso.NTSContextMenu = Nothing
        Me.cmdGeneraReso.Size = New System.Drawing.Size(148, 66)
        Me.cmdGeneraReso.TabIndex = 162
        Me.cmdGeneraReso.Text = "Genera"
        '
        'cmdResoEsci
        '
        Me.cmdResoEsci.Appearance.Options.UseTextOptions = True
        Me.cmdResoEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdResoEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdResoEsci.Image = CType(resources.GetObject("cmdResoEsci.Image"), System.Drawing.Image)
        Me.cmdResoEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdResoEsci.ImagePath = ""
        Me.cmdResoEsci.ImageText = "Indietro"
        Me.cmdResoEsci.Location = New System.Drawing.Point(373, -1)
        Me.cmdResoEsci.Name = "cmdResoEsci"
        Me.cmdResoEsci.NTSContextMenu = Nothing
        Me.cmdResoEsci.Size = New System.Drawing.Size(100, 66)
        Me.cmdResoEsci.TabIndex = 163
        Me.cmdResoEsci.Text = "Indietro"
        '
        'pnDatiResoTop
        '
        Me.pnDatiResoTop.AllowDrop = True
        Me.pnDatiResoTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiResoTop.Appearance.Options.UseBackColor = True
        Me.pnDatiResoTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiResoTop.Controls.Add(Me.edPr_progr)
        Me.pnDatiResoTop.Controls.Add(Me.edPr_datpratica)
        Me.pnDatiResoTop.Controls.Add(Me.pnResoOperatore)
        Me.pnDatiResoTop.Controls.Add(Me.lbPr_progr)
        Me.pnDatiResoTop.Controls.Add(Me.lbPr_datpratica)
        Me.pnDatiResoTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDatiResoTop.Location = New System.Drawing.Point(2, 20)
        Me.pnDatiResoTop.Name = "pnDatiResoTop"
        Me.pnDatiResoTop.NTSActiveTrasparency = True
        Me.pnDatiResoTop.Size = New System.Drawing.Size(477, 30)
        Me.pnDatiResoTop.TabIndex = 164
        Me.pnDatiResoTop.Text = "NtsPanel2"
        '
        'edPr_progr
        '
        Me.edPr_progr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_progr.EditValue = "0"
        Me.edPr_progr.Location = New System.Drawing.Point(87, 2)
        Me.edPr_progr.Name = "edPr_progr"
        Me.edPr_progr.NTSDbField = ""
        Me.edPr_progr.NTSFormat = "0"
        Me.edPr_progr.NTSForzaVisZoom = False
        Me.edPr_progr.NTSOldValue = ""
        Me.edPr_progr.Properties.AllowFocused = False
        Me.edPr_progr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_progr.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edPr_progr.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_progr.Properties.Appearance.Options.UseFont = True
        Me.edPr_progr.Properties.Appearance.Options.UseTextOptions = True
        Me.edPr_progr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPr_progr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_progr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_progr.Properties.AutoHeight = False
        Me.edPr_progr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_progr.Properties.MaxLength = 65536
        Me.edPr_progr.Properties.ReadOnly = True
        Me.edPr_progr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_progr.Size = New System.Drawing.Size(69, 24)
        Me.edPr_progr.TabIndex = 145
        '
        'edPr_datpratica
        '
        Me.edPr_datpratica.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edPr_datpratica.EditValue = "01/01/1900"
        Me.edPr_datpratica.Location = New System.Drawing.Point(189, 2)
        Me.edPr_datpratica.Name = "edPr_datpratica"
        Me.edPr_datpratica.NTSDbField = ""
        Me.edPr_datpratica.NTSForzaVisZoom = False
        Me.edPr_datpratica.NTSOldValue = ""
        Me.edPr_datpratica.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_datpratica.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_datpratica.Properties.AutoHeight = False
        Me.edPr_datpratica.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_datpratica.Properties.MaxLength = 65536
        Me.edPr_datpratica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_datpratica.Size = New System.Drawing.Size(81, 24)
        Me.edPr_datpratica.TabIndex = 146
        '
        'pnResoOperatore
        '
        Me.pnResoOperatore.AllowDrop = True
        Me.pnResoOperatore.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnResoOperatore.Appearance.Options.UseBackColor = True
        Me.pnResoOperatore.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnResoOperatore.Controls.Add(Me.edResoOperat)
        Me.pnResoOperatore.Controls.Add(Me.lbResoOperat)
        Me.pnResoOperatore.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnResoOperatore.Location = New System.Drawing.Point(270, 0)
        Me.pnResoOperatore.Name = "pnResoOperatore"
        Me.pnResoOperatore.NTSActiveTrasparency = True
        Me.pnResoOperatore.Size = New System.Drawing.Size(207, 30)
        Me.pnResoOperatore.TabIndex = 130
        '
        'edResoOperat
        '
        Me.edResoOperat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResoOperat.EditValue = ""
        Me.edResoOperat.Location = New System.Drawing.Point(68, 2)
        Me.edResoOperat.Name = "edResoOperat"
        Me.edResoOperat.NTSDbField = ""
        Me.edResoOperat.NTSForzaVisZoom = False
        Me.edResoOperat.NTSOldValue = ""
        Me.edResoOperat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edResoOperat.Properties.Appearance.Options.UseBackColor = True
        Me.edResoOperat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edResoOperat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edResoOperat.Properties.AutoHeight = False
        Me.edResoOperat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edResoOperat.Properties.MaxLength = 65536
        Me.edResoOperat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edResoOperat.Size = New System.Drawing.Size(135, 24)
        Me.edResoOperat.TabIndex = 127
        '
        'lbResoOperat
        '
        Me.lbResoOperat.AutoSize = True
        Me.lbResoOperat.BackColor = System.Drawing.Color.Transparent
        Me.lbResoOperat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbResoOperat.Location = New System.Drawing.Point(3, 9)
        Me.lbResoOperat.Name = "lbResoOperat"
        Me.lbResoOperat.NTSDbField = ""
        Me.lbResoOperat.Size = New System.Drawing.Size(65, 13)
        Me.lbResoOperat.TabIndex = 128
        Me.lbResoOperat.Text = "Operatore"
        Me.lbResoOperat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbResoOperat.Tooltip = ""
        Me.lbResoOperat.UseMnemonic = False
        '
        'lbPr_progr
        '
        Me.lbPr_progr.AutoSize = True
        Me.lbPr_progr.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_progr.Location = New System.Drawing.Point(3, 9)
        Me.lbPr_progr.Name = "lbPr_progr"
        Me.lbPr_progr.NTSDbField = ""
        Me.lbPr_progr.Size = New System.Drawing.Size(79, 13)
        Me.lbPr_progr.TabIndex = 156
        Me.lbPr_progr.Text = "Pratica numero"
        Me.lbPr_progr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_progr.Tooltip = ""
        Me.lbPr_progr.UseMnemonic = False
        '
        'lbPr_datpratica
        '
        Me.lbPr_datpratica.AutoSize = True
        Me.lbPr_datpratica.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_datpratica.Location = New System.Drawing.Point(162, 9)
        Me.lbPr_datpratica.Name = "lbPr_datpratica"
        Me.lbPr_datpratica.NTSDbField = ""
        Me.lbPr_datpratica.Size = New System.Drawing.Size(22, 13)
        Me.lbPr_datpratica.TabIndex = 160
        Me.lbPr_datpratica.Text = "Del"
        Me.lbPr_datpratica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_datpratica.Tooltip = ""
        Me.lbPr_datpratica.UseMnemonic = False
        '
        'pnResoDatiClie
        '
        Me.pnResoDatiClie.AllowDrop = True
        Me.pnResoDatiClie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnResoDatiClie.Appearance.Options.UseBackColor = True
        Me.pnResoDatiClie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnResoDatiClie.Controls.Add(Me.fmDatiClienti)
        Me.pnResoDatiClie.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnResoDatiClie.Location = New System.Drawing.Point(0, 47)
        Me.pnResoDatiClie.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnResoDatiClie.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnResoDatiClie.Name = "pnResoDatiClie"
        Me.pnResoDatiClie.NTSActiveTrasparency = True
        Me.pnResoDatiClie.Size = New System.Drawing.Size(244, 370)
        Me.pnResoDatiClie.TabIndex = 123
        Me.pnResoDatiClie.Text = "NtsPanel2"
        '
        'fmDatiClienti
        '
        Me.fmDatiClienti.AllowDrop = True
        Me.fmDatiClienti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDatiClienti.Appearance.Options.UseBackColor = True
        Me.fmDatiClienti.Controls.Add(Me.edPr_cap)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_fax)
        Me.fmDatiClienti.Controls.Add(Me.edPr_fax)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_email)
        Me.fmDatiClienti.Controls.Add(Me.edPr_email)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_telef)
        Me.fmDatiClienti.Controls.Add(Me.edPr_telef)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_prov)
        Me.fmDatiClienti.Controls.Add(Me.edPr_prov)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_citta)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_cap)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_indir)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_pariva)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_codfis)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_ragsoc)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_nome)
        Me.fmDatiClienti.Controls.Add(Me.lbPr_cognome)
        Me.fmDatiClienti.Controls.Add(Me.edPr_codfis)
        Me.fmDatiClienti.Controls.Add(Me.edPr_cognome)
        Me.fmDatiClienti.Controls.Add(Me.edPr_nome)
        Me.fmDatiClienti.Controls.Add(Me.edPr_citta)
        Me.fmDatiClienti.Controls.Add(Me.edPr_ragsoc)
        Me.fmDatiClienti.Controls.Add(Me.edPr_indir)
        Me.fmDatiClienti.Controls.Add(Me.edPr_pariva)
        Me.fmDatiClienti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmDatiClienti.Location = New System.Drawing.Point(0, 0)
        Me.fmDatiClienti.Name = "fmDatiClienti"
        Me.fmDatiClienti.Size = New System.Drawing.Size(244, 370)
        Me.fmDatiClienti.TabIndex = 0
        Me.fmDatiClienti.Text = "Dati cliente"
        '
        'edPr_cap
        '
        Me.edPr_cap.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_cap.EditValue = ""
        Me.edPr_cap.Location = New System.Drawing.Point(89, 218)
        Me.edPr_cap.Name = "edPr_cap"
        Me.edPr_cap.NTSDbField = ""
        Me.edPr_cap.NTSForzaVisZoom = False
        Me.edPr_cap.NTSOldValue = ""
        Me.edPr_cap.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_cap.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_cap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_cap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_cap.Properties.AutoHeight = False
        Me.edPr_cap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_cap.Properties.MaxLength = 65536
        Me.edPr_cap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_cap.Size = New System.Drawing.Size(64, 24)
        Me.edPr_cap.TabIndex = 162
        '
        'lbPr_fax
        '
        Me.lbPr_fax.AutoSize = True
        Me.lbPr_fax.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_fax.Location = New System.Drawing.Point(6, 307)
        Me.lbPr_fax.Name = "lbPr_fax"
        Me.lbPr_fax.NTSDbField = ""
        Me.lbPr_fax.Size = New System.Drawing.Size(25, 13)
        Me.lbPr_fax.TabIndex = 161
        Me.lbPr_fax.Text = "Fax"
        Me.lbPr_fax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_fax.Tooltip = ""
        Me.lbPr_fax.UseMnemonic = False
        '
        'edPr_fax
        '
        Me.edPr_fax.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_fax.EditValue = ""
        Me.edPr_fax.Location = New System.Drawing.Point(89, 302)
        Me.edPr_fax.Name = "edPr_fax"
        Me.edPr_fax.NTSDbField = ""
        Me.edPr_fax.NTSForzaVisZoom = False
        Me.edPr_fax.NTSOldValue = ""
        Me.edPr_fax.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_fax.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_fax.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_fax.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_fax.Properties.AutoHeight = False
        Me.edPr_fax.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_fax.Properties.MaxLength = 65536
        Me.edPr_fax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_fax.Size = New System.Drawing.Size(149, 24)
        Me.edPr_fax.TabIndex = 160
        '
        'lbPr_email
        '
        Me.lbPr_email.AutoSize = True
        Me.lbPr_email.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_email.Location = New System.Drawing.Point(6, 279)
        Me.lbPr_email.Name = "lbPr_email"
        Me.lbPr_email.NTSDbField = ""
        Me.lbPr_email.Size = New System.Drawing.Size(31, 13)
        Me.lbPr_email.TabIndex = 159
        Me.lbPr_email.Text = "Email"
        Me.lbPr_email.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_email.Tooltip = ""
        Me.lbPr_email.UseMnemonic = False
        '
        'edPr_email
        '
        Me.edPr_email.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_email.EditValue = ""
        Me.edPr_email.Location = New System.Drawing.Point(89, 274)
        Me.edPr_email.Name = "edPr_email"
        Me.edPr_email.NTSDbField = ""
        Me.edPr_email.NTSForzaVisZoom = False
        Me.edPr_email.NTSOldValue = ""
        Me.edPr_email.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_email.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_email.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_email.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_email.Properties.AutoHeight = False
        Me.edPr_email.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_email.Properties.MaxLength = 65536
        Me.edPr_email.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_email.Size = New System.Drawing.Size(149, 24)
        Me.edPr_email.TabIndex = 158
        '
        'lbPr_telef
        '
        Me.lbPr_telef.AutoSize = True
        Me.lbPr_telef.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_telef.Location = New System.Drawing.Point(6, 251)
        Me.lbPr_telef.Name = "lbPr_telef"
        Me.lbPr_telef.NTSDbField = ""
        Me.lbPr_telef.Size = New System.Drawing.Size(49, 13)
        Me.lbPr_telef.TabIndex = 155
        Me.lbPr_telef.Text = "Telefono"
        Me.lbPr_telef.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_telef.Tooltip = ""
        Me.lbPr_telef.UseMnemonic = False
        '
        'edPr_telef
        '
        Me.edPr_telef.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_telef.EditValue = ""
        Me.edPr_telef.Location = New System.Drawing.Point(89, 246)
        Me.edPr_telef.Name = "edPr_telef"
        Me.edPr_telef.NTSDbField = ""
        Me.edPr_telef.NTSForzaVisZoom = False
        Me.edPr_telef.NTSOldValue = ""
        Me.edPr_telef.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_telef.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_telef.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_telef.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_telef.Properties.AutoHeight = False
        Me.edPr_telef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_telef.Properties.MaxLength = 65536
        Me.edPr_telef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_telef.Size = New System.Drawing.Size(149, 24)
        Me.edPr_telef.TabIndex = 154
        '
        'lbPr_prov
        '
        Me.lbPr_prov.AutoSize = True
        Me.lbPr_prov.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_prov.Location = New System.Drawing.Point(159, 223)
        Me.lbPr_prov.Name = "lbPr_prov"
        Me.lbPr_prov.NTSDbField = ""
        Me.lbPr_prov.Size = New System.Drawing.Size(33, 13)
        Me.lbPr_prov.TabIndex = 153
        Me.lbPr_prov.Text = "Prov."
        Me.lbPr_prov.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_prov.Tooltip = ""
        Me.lbPr_prov.UseMnemonic = False
        '
        'edPr_prov
        '
        Me.edPr_prov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPr_prov.EditValue = ""
        Me.edPr_prov.Location = New System.Drawing.Point(198, 218)
        Me.edPr_prov.Name = "edPr_prov"
        Me.edPr_prov.NTSDbField = ""
        Me.edPr_prov.NTSForzaVisZoom = False
        Me.edPr_prov.NTSOldValue = ""
        Me.edPr_prov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPr_prov.Properties.Appearance.Options.UseBackColor = True
        Me.edPr_prov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPr_prov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPr_prov.Properties.AutoHeight = False
        Me.edPr_prov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPr_prov.Properties.MaxLength = 65536
        Me.edPr_prov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPr_prov.Size = New System.Drawing.Size(40, 24)
        Me.edPr_prov.TabIndex = 152
        '
        'lbPr_citta
        '
        Me.lbPr_citta.AutoSize = True
        Me.lbPr_citta.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_citta.Location = New System.Drawing.Point(5, 195)
        Me.lbPr_citta.Name = "lbPr_citta"
        Me.lbPr_citta.NTSDbField = ""
        Me.lbPr_citta.Size = New System.Drawing.Size(30, 13)
        Me.lbPr_citta.TabIndex = 151
        Me.lbPr_citta.Text = "Città"
        Me.lbPr_citta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_citta.Tooltip = ""
        Me.lbPr_citta.UseMnemonic = False
        '
        'lbPr_cap
        '
        Me.lbPr_cap.AutoSize = True
        Me.lbPr_cap.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_cap.Location = New System.Drawing.Point(6, 223)
        Me.lbPr_cap.Name = "lbPr_cap"
        Me.lbPr_cap.NTSDbField = ""
        Me.lbPr_cap.Size = New System.Drawing.Size(27, 13)
        Me.lbPr_cap.TabIndex = 151
        Me.lbPr_cap.Text = "CAP"
        Me.lbPr_cap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPr_cap.Tooltip = ""
        Me.lbPr_cap.UseMnemonic = False
        '
        'lbPr_indir
        '
        Me.lbPr_indir.AutoSize = True
        Me.lbPr_indir.BackColor = System.Drawing.Color.Transparent
        Me.lbPr_indir.Location = New System.Drawing.Point(6, 167)
        Me.lbPr_indir.Name = "lbPr_indir"
        Me.lbPr_indir.NTSDbField = ""
    End Sub

End Class
