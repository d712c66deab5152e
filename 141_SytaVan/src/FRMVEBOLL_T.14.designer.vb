Partial Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart12()
        Me.edImpegnato.Properties.MaxLength = 65536
        Me.edImpegnato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edImpegnato.Size = New System.Drawing.Size(104, 20)
        Me.edImpegnato.TabIndex = 51
        Me.lbSconto.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbSconto.AutoSize = True
        Me.lbSconto.BackColor = System.Drawing.Color.Transparent
        Me.lbSconto.Location = New System.Drawing.Point(263, 14)
        Me.lbSconto.Name = "lbSconto"
        Me.lbSconto.NTSDbField = ""
        Me.lbSconto.Size = New System.Drawing.Size(64, 13)
        Me.lbSconto.TabIndex = 50
        Me.lbSconto.Text = "Sc.Effettivo"
        Me.lbSconto.Tooltip = ""
        Me.lbSconto.UseMnemonic = False
        Me.edSconto.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.edSconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSconto.EditValue = "0"
        Me.edSconto.Enabled = False
        Me.edSconto.Location = New System.Drawing.Point(328, 11)
        Me.edSconto.Name = "edSconto"
        Me.edSconto.NTSDbField = ""
        Me.edSconto.NTSFormat = "0"
        Me.edSconto.NTSForzaVisZoom = False
        Me.edSconto.NTSOldValue = ""
        Me.edSconto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSconto.Properties.Appearance.Options.UseBackColor = True
        Me.edSconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edSconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSconto.Properties.AutoHeight = False
        Me.edSconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSconto.Properties.MaxLength = 65536
        Me.edSconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSconto.Size = New System.Drawing.Size(57, 20)
        Me.edSconto.TabIndex = 49
        Me.edUltCost.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.edUltCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUltCost.EditValue = "0"
        Me.edUltCost.Enabled = False
        Me.edUltCost.Location = New System.Drawing.Point(177, 11)
        Me.edUltCost.Name = "edUltCost"
        Me.edUltCost.NTSDbField = ""
        Me.edUltCost.NTSFormat = "0"
        Me.edUltCost.NTSForzaVisZoom = False
        Me.edUltCost.NTSOldValue = ""
        Me.edUltCost.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edUltCost.Properties.Appearance.Options.UseBackColor = True
        Me.edUltCost.Properties.Appearance.Options.UseTextOptions = True
        Me.edUltCost.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edUltCost.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUltCost.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUltCost.Properties.AutoHeight = False
        Me.edUltCost.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUltCost.Properties.MaxLength = 65536
        Me.edUltCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUltCost.Size = New System.Drawing.Size(80, 20)
        Me.edUltCost.TabIndex = 48
        Me.edPreList.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.edPreList.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPreList.EditValue = "0"
        Me.edPreList.Enabled = False
        Me.edPreList.Location = New System.Drawing.Point(91, 11)
        Me.edPreList.Name = "edPreList"
        Me.edPreList.NTSDbField = ""
        Me.edPreList.NTSFormat = "0"
        Me.edPreList.NTSForzaVisZoom = False
        Me.edPreList.NTSOldValue = ""
        Me.edPreList.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPreList.Properties.Appearance.Options.UseBackColor = True
        Me.edPreList.Properties.Appearance.Options.UseTextOptions = True
        Me.edPreList.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPreList.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPreList.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPreList.Properties.AutoHeight = False
        Me.edPreList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPreList.Properties.MaxLength = 65536
        Me.edPreList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPreList.Size = New System.Drawing.Size(80, 20)
        Me.edPreList.TabIndex = 47
        Me.edDispNetta.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.edDispNetta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispNetta.EditValue = "0"
        Me.edDispNetta.Enabled = False
        Me.edDispNetta.Location = New System.Drawing.Point(617, 1)
        Me.edDispNetta.Name = "edDispNetta"
        Me.edDispNetta.NTSDbField = ""
        Me.edDispNetta.NTSFormat = "0"
        Me.edDispNetta.NTSForzaVisZoom = False
        Me.edDispNetta.NTSOldValue = ""
        Me.edDispNetta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDispNetta.Properties.Appearance.Options.UseBackColor = True
        Me.edDispNetta.Properties.Appearance.Options.UseTextOptions = True
        Me.edDispNetta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDispNetta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDispNetta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDispNetta.Properties.AutoHeight = False
        Me.edDispNetta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDispNetta.Properties.MaxLength = 65536
        Me.edDispNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispNetta.Size = New System.Drawing.Size(99, 20)
        Me.edDispNetta.TabIndex = 46
        Me.edDispon.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.edDispon.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispon.EditValue = "0"
        Me.edDispon.Enabled = False
        Me.edDispon.Location = New System.Drawing.Point(507, 1)
        Me.edDispon.Name = "edDispon"
        Me.edDispon.NTSDbField = ""
        Me.edDispon.NTSFormat = "0"
        Me.edDispon.NTSForzaVisZoom = False
        Me.edDispon.NTSOldValue = ""
        Me.edDispon.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDispon.Properties.Appearance.Options.UseBackColor = True
        Me.edDispon.Properties.Appearance.Options.UseTextOptions = True
        Me.edDispon.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDispon.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDispon.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDispon.Properties.AutoHeight = False
        Me.edDispon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDispon.Properties.MaxLength = 65536
        Me.edDispon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispon.Size = New System.Drawing.Size(104, 20)
        Me.edDispon.TabIndex = 45
        Me.lbDispon.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbDispon.AutoSize = True
        Me.lbDispon.BackColor = System.Drawing.Color.Transparent
        Me.lbDispon.Location = New System.Drawing.Point(391, 3)
        Me.lbDispon.Name = "lbDispon"
        Me.lbDispon.NTSDbField = ""
        Me.lbDispon.Size = New System.Drawing.Size(110, 13)
        Me.lbDispon.TabIndex = 5
        Me.lbDispon.Text = "Disponib./ disp. netta"
        Me.lbDispon.Tooltip = ""
        Me.lbDispon.UseMnemonic = False
        Me.lbPreList.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbPreList.AutoSize = True
        Me.lbPreList.BackColor = System.Drawing.Color.Transparent
        Me.lbPreList.Location = New System.Drawing.Point(-7, 14)
        Me.lbPreList.Name = "lbPreList"
        Me.lbPreList.NTSDbField = ""
        Me.lbPreList.Size = New System.Drawing.Size(92, 13)
        Me.lbPreList.TabIndex = 3
        Me.lbPreList.Text = "Listino / ult. costo"
        Me.lbPreList.Tooltip = ""
        Me.lbPreList.UseMnemonic = False
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Controls.Add(Me.pnTestataDx)
        Me.TabPage1.Controls.Add(Me.pnTestataSx)
        Me.TabPage1.Enable = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(722, 600)
        Me.TabPage1.Text = "&1 - Testata"
        Me.pnTestataDx.AllowDrop = True
        Me.pnTestataDx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataDx.Appearance.Options.UseBackColor = True
        Me.pnTestataDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta4)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta2)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta3)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta1)
        Me.pnTestataDx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataDx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTestataDx.Location = New System.Drawing.Point(149, 0)
        Me.pnTestataDx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataDx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataDx.Name = "pnTestataDx"
        Me.pnTestataDx.NTSActiveTrasparency = True
        Me.pnTestataDx.Size = New System.Drawing.Size(573, 600)
        Me.pnTestataDx.TabIndex = 1
        Me.pnDatiTesta4.AllowDrop = True
        Me.pnDatiTesta4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta4.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_vettor)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_valuta)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_valuta)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_vettor)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_contfatt)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_contfatt)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_causcap)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_contfatt)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_cambio)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_causcap)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_valuta)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_causcap)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_vettor)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_causale)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_codese)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_causale)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_codese)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_causale)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_codese)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_controp)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_controp)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_controp)
        Me.pnDatiTesta4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta4.Location = New System.Drawing.Point(0, 582)
        Me.pnDatiTesta4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta4.Name = "pnDatiTesta4"
        Me.pnDatiTesta4.NTSActiveTrasparency = True
        Me.pnDatiTesta4.Size = New System.Drawing.Size(570, 178)
        Me.pnDatiTesta4.TabIndex = 131
        Me.pnDatiTesta4.Text = "NtsPanel1"
        Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor.Location = New System.Drawing.Point(147, 28)
        Me.lbXx_vettor.Name = "lbXx_vettor"
        Me.lbXx_vettor.NTSDbField = ""
        Me.lbXx_vettor.Size = New System.Drawing.Size(217, 20)
        Me.lbXx_vettor.TabIndex = 67
        Me.lbXx_vettor.Tooltip = ""
        Me.lbXx_vettor.UseMnemonic = False
        Me.edEt_valuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_valuta.EditValue = "0"
        Me.edEt_valuta.Location = New System.Drawing.Point(91, 5)
        Me.edEt_valuta.Name = "edEt_valuta"
        Me.edEt_valuta.NTSDbField = ""
        Me.edEt_valuta.NTSFormat = "0"
        Me.edEt_valuta.NTSForzaVisZoom = False
        Me.edEt_valuta.NTSOldValue = ""
        Me.edEt_valuta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_valuta.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_valuta.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_valuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_valuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_valuta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_valuta.Properties.AutoHeight = False
        Me.edEt_valuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_valuta.Properties.MaxLength = 65536
        Me.edEt_valuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_valuta.Size = New System.Drawing.Size(53, 20)
        Me.edEt_valuta.TabIndex = 54
        Me.lbEt_valuta.AutoSize = True
        Me.lbEt_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_valuta.Location = New System.Drawing.Point(6, 8)
        Me.lbEt_valuta.Name = "lbEt_valuta"
        Me.lbEt_valuta.NTSDbField = ""
        Me.lbEt_valuta.Size = New System.Drawing.Size(74, 13)
        Me.lbEt_valuta.TabIndex = 53
        Me.lbEt_valuta.Text = "Valuta/cambio"
        Me.lbEt_valuta.Tooltip = ""
        Me.lbEt_valuta.UseMnemonic = False
        Me.edEt_vettor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor.EditValue = "0"
        Me.edEt_vettor.Location = New System.Drawing.Point(91, 28)
        Me.edEt_vettor.Name = "edEt_vettor"
        Me.edEt_vettor.NTSDbField = ""
        Me.edEt_vettor.NTSFormat = "0"
        Me.edEt_vettor.NTSForzaVisZoom = False
        Me.edEt_vettor.NTSOldValue = ""
        Me.edEt_vettor.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_vettor.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_vettor.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_vettor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_vettor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_vettor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_vettor.Properties.AutoHeight = False
        Me.edEt_vettor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_vettor.Properties.MaxLength = 65536
        Me.edEt_vettor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_vettor.Size = New System.Drawing.Size(53, 20)
        Me.edEt_vettor.TabIndex = 66
        Me.lbXx_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_contfatt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_contfatt.Location = New System.Drawing.Point(177, 145)
        Me.lbXx_contfatt.Name = "lbXx_contfatt"
        Me.lbXx_contfatt.NTSDbField = ""
        Me.lbXx_contfatt.Size = New System.Drawing.Size(187, 20)
        Me.lbXx_contfatt.TabIndex = 89
        Me.lbXx_contfatt.Tooltip = ""
        Me.lbXx_contfatt.UseMnemonic = False
        Me.edEt_contfatt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_contfatt.EditValue = "0"
        Me.edEt_contfatt.Location = New System.Drawing.Point(91, 145)
        Me.edEt_contfatt.Name = "edEt_contfatt"
        Me.edEt_contfatt.NTSDbField = ""
        Me.edEt_contfatt.NTSFormat = "0"
        Me.edEt_contfatt.NTSForzaVisZoom = False
        Me.edEt_contfatt.NTSOldValue = ""
        Me.edEt_contfatt.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_contfatt.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_contfatt.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_contfatt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_contfatt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_contfatt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_contfatt.Properties.AutoHeight = False
        Me.edEt_contfatt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_contfatt.Properties.MaxLength = 65536
        Me.edEt_contfatt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_contfatt.Size = New System.Drawing.Size(80, 20)
        Me.edEt_contfatt.TabIndex = 88
        Me.lbXx_causcap.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_causcap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_causcap.Location = New System.Drawing.Point(147, 122)
        Me.lbXx_causcap.Name = "lbXx_causcap"
        Me.lbXx_causcap.NTSDbField = ""
        Me.lbXx_causcap.Size = New System.Drawing.Size(217, 20)
        Me.lbXx_causcap.TabIndex = 95
        Me.lbXx_causcap.Tooltip = ""
        Me.lbXx_causcap.UseMnemonic = False
        Me.lbEt_contfatt.AutoSize = True
        Me.lbEt_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_contfatt.Location = New System.Drawing.Point(5, 148)
        Me.lbEt_contfatt.Name = "lbEt_contfatt"
        Me.lbEt_contfatt.NTSDbField = ""
        Me.lbEt_contfatt.Size = New System.Drawing.Size(82, 13)
        Me.lbEt_contfatt.TabIndex = 87
        Me.lbEt_contfatt.Text = "Conto fatturaz."
        Me.lbEt_contfatt.Tooltip = ""
        Me.lbEt_contfatt.UseMnemonic = False
        Me.edEt_cambio.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cambio.EditValue = "0"
        Me.edEt_cambio.Location = New System.Drawing.Point(270, 5)
        Me.edEt_cambio.Name = "edEt_cambio"
        Me.edEt_cambio.NTSDbField = ""
        Me.edEt_cambio.NTSFormat = "0"
        Me.edEt_cambio.NTSForzaVisZoom = False
        Me.edEt_cambio.NTSOldValue = ""
        Me.edEt_cambio.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cambio.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cambio.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_cambio.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_cambio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cambio.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cambio.Properties.AutoHeight = False
        Me.edEt_cambio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cambio.Properties.MaxLength = 65536
        Me.edEt_cambio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cambio.Size = New System.Drawing.Size(94, 20)
        Me.edEt_cambio.TabIndex = 57
        Me.edEt_causcap.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_causcap.EditValue = "0"
        Me.edEt_causcap.Location = New System.Drawing.Point(91, 122)
        Me.edEt_causcap.Name = "edEt_causcap"
        Me.edEt_causcap.NTSDbField = ""
        Me.edEt_causcap.NTSFormat = "0"
        Me.edEt_causcap.NTSForzaVisZoom = False
        Me.edEt_causcap.NTSOldValue = ""
        Me.edEt_causcap.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_causcap.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_causcap.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_causcap.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_causcap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_causcap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_causcap.Properties.AutoHeight = False
        Me.edEt_causcap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_causcap.Properties.MaxLength = 65536
        Me.edEt_causcap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_causcap.Size = New System.Drawing.Size(52, 20)
        Me.edEt_causcap.TabIndex = 94
        Me.lbXx_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_valuta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_valuta.Location = New System.Drawing.Point(147, 5)
        Me.lbXx_valuta.Name = "lbXx_valuta"
        Me.lbXx_valuta.NTSDbField = ""
        Me.lbXx_valuta.Size = New System.Drawing.Size(112, 20)
        Me.lbXx_valuta.TabIndex = 55
        Me.lbXx_valuta.Tooltip = ""
        Me.lbXx_valuta.UseMnemonic = False
        Me.lbEt_causcap.AutoSize = True
        Me.lbEt_causcap.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_causcap.Location = New System.Drawing.Point(5, 125)
        Me.lbEt_causcap.Name = "lbEt_causcap"
        Me.lbEt_causcap.NTSDbField = ""
        Me.lbEt_causcap.Size = New System.Drawing.Size(81, 13)
        Me.lbEt_causcap.TabIndex = 93
        Me.lbEt_causcap.Text = "Causale scarico"
        Me.lbEt_causcap.Tooltip = ""
        Me.lbEt_causcap.UseMnemonic = False
        Me.lbEt_vettor.AutoSize = True
        Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor.Location = New System.Drawing.Point(5, 31)
        Me.lbEt_vettor.Name = "lbEt_vettor"
        Me.lbEt_vettor.NTSDbField = ""
        Me.lbEt_vettor.Size = New System.Drawing.Size(43, 13)
        Me.lbEt_vettor.TabIndex = 55
        Me.lbEt_vettor.Text = "Vettore"
        Me.lbEt_vettor.Tooltip = ""
        Me.lbEt_vettor.UseMnemonic = False
        Me.lbXx_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_causale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_causale.Location = New System.Drawing.Point(147, 98)
        Me.lbXx_causale.Name = "lbXx_causale"
        Me.lbXx_causale.NTSDbField = ""
        Me.lbXx_causale.Size = New System.Drawing.Size(217, 20)
        Me.lbXx_causale.TabIndex = 92
        Me.lbXx_causale.Tooltip = ""
        Me.lbXx_causale.UseMnemonic = False
        Me.edEt_codese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codese.EditValue = "0"
        Me.edEt_codese.Location = New System.Drawing.Point(91, 52)
        Me.edEt_codese.Name = "edEt_codese"
        Me.edEt_codese.NTSDbField = ""
        Me.edEt_codese.NTSFormat = "0"
        Me.edEt_codese.NTSForzaVisZoom = False
        Me.edEt_codese.NTSOldValue = ""
        Me.edEt_codese.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codese.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codese.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codese.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codese.Properties.AutoHeight = False
        Me.edEt_codese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codese.Properties.MaxLength = 65536
        Me.edEt_codese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codese.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codese.TabIndex = 52
        Me.edEt_causale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_causale.EditValue = "0"
        Me.edEt_causale.Location = New System.Drawing.Point(91, 98)
        Me.edEt_causale.Name = "edEt_causale"
        Me.edEt_causale.NTSDbField = ""
        Me.edEt_causale.NTSFormat = "0"
        Me.edEt_causale.NTSForzaVisZoom = False
        Me.edEt_causale.NTSOldValue = ""
        Me.edEt_causale.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_causale.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_causale.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_causale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_causale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_causale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_causale.Properties.AutoHeight = False
        Me.edEt_causale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_causale.Properties.MaxLength = 65536
        Me.edEt_causale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_causale.Size = New System.Drawing.Size(52, 20)
        Me.edEt_causale.TabIndex = 91
        Me.lbEt_codese.AutoSize = True
        Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codese.Location = New System.Drawing.Point(5, 55)
        Me.lbEt_codese.Name = "lbEt_codese"
        Me.lbEt_codese.NTSDbField = ""
        Me.lbEt_codese.Size = New System.Drawing.Size(81, 13)
        Me.lbEt_codese.TabIndex = 3
        Me.lbEt_codese.Text = "Cod. Esenzione"
        Me.lbEt_codese.Tooltip = ""
        Me.lbEt_codese.UseMnemonic = False
        Me.lbEt_causale.AutoSize = True
        Me.lbEt_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_causale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_causale.Location = New System.Drawing.Point(5, 101)
        Me.lbEt_causale.Name = "lbEt_causale"
        Me.lbEt_causale.NTSDbField = ""
        Me.lbEt_causale.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_causale.TabIndex = 90
        Me.lbEt_causale.Text = "Causale magazz."
        Me.lbEt_causale.Tooltip = ""
        Me.lbEt_causale.UseMnemonic = False
        Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codese.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codese.Location = New System.Drawing.Point(147, 52)
        Me.lbXx_codese.Name = "lbXx_codese"
        Me.lbXx_codese.NTSDbField = ""
        Me.lbXx_codese.Size = New System.Drawing.Size(216, 20)
        Me.lbXx_codese.TabIndex = 54
        Me.lbXx_codese.Tooltip = ""
        Me.lbXx_codese.UseMnemonic = False
        Me.edEt_controp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_controp.EditValue = "0"
        Me.edEt_controp.Location = New System.Drawing.Point(91, 75)
        Me.edEt_controp.Name = "edEt_controp"
        Me.edEt_controp.NTSDbField = ""
        Me.edEt_controp.NTSFormat = "0"
        Me.edEt_controp.NTSForzaVisZoom = False
        Me.edEt_controp.NTSOldValue = ""
        Me.edEt_controp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_controp.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_controp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_controp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_controp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_controp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_controp.Properties.AutoHeight = False
        Me.edEt_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_controp.Properties.MaxLength = 65536
        Me.edEt_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_controp.Size = New System.Drawing.Size(51, 20)
        Me.edEt_controp.TabIndex = 83
        Me.lbEt_controp.AutoSize = True
        Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_controp.Location = New System.Drawing.Point(5, 78)
        Me.lbEt_controp.Name = "lbEt_controp"
        Me.lbEt_controp.NTSDbField = ""
        Me.lbEt_controp.Size = New System.Drawing.Size(76, 13)
        Me.lbEt_controp.TabIndex = 84
        Me.lbEt_controp.Text = "Cod. Controp."
        Me.lbEt_controp.Tooltip = ""
        Me.lbEt_controp.UseMnemonic = False
        Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_controp.Location = New System.Drawing.Point(147, 75)
        Me.lbXx_controp.Name = "lbXx_controp"
        Me.lbXx_controp.NTSDbField = ""
        Me.lbXx_controp.Size = New System.Drawing.Size(216, 20)
        Me.lbXx_controp.TabIndex = 85
        Me.lbXx_controp.Tooltip = ""
        Me.lbXx_controp.UseMnemonic = False
        Me.pnDatiTesta2.AllowDrop = True
        Me.pnDatiTesta2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta2.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_fattsep)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_listino)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_flevas)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_listino)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_proforma)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_codpaga)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_flboll)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_scopag)
    End Sub

End Class
