Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CZOO

Partial Public Class FRMMGPEAC
    Inherits FRM__CHIL

#Region " Codice Inizializzazione controlli "
    Private Sub InitializeComponentPart4()
        '
        'lbTb_aconcas
        '
        Me.lbTb_aconcas.AutoSize = True
        Me.lbTb_aconcas.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconcas.Location = New System.Drawing.Point(13, 32)
        Me.lbTb_aconcas.Name = "lbTb_aconcas"
        Me.lbTb_aconcas.NTSDbField = ""
        Me.lbTb_aconcas.Size = New System.Drawing.Size(114, 13)
        Me.lbTb_aconcas.TabIndex = 126
        Me.lbTb_aconcas.Text = "Conto Controp. Cassa"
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
        Me.lbXx_aconcauz.Size = New System.Drawing.Size(359, 20)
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
        Me.lbTb_aconcauz.Size = New System.Drawing.Size(125, 13)
        Me.lbTb_aconcauz.TabIndex = 124
        Me.lbTb_aconcauz.Text = "Conto Controp. Cauzioni"
        Me.lbTb_aconcauz.Tooltip = ""
        Me.lbTb_aconcauz.UseMnemonic = False
        '
        'NtsTabPage4
        '
        Me.NtsTabPage4.AllowDrop = True
        Me.NtsTabPage4.Controls.Add(Me.pnPeac4)
        Me.NtsTabPage4.Enable = True
        Me.NtsTabPage4.Name = "NtsTabPage4"
        Me.NtsTabPage4.Size = New System.Drawing.Size(715, 373)
        Me.NtsTabPage4.Text = "Pagina &4"
        '
        'pnPeac4
        '
        Me.pnPeac4.AllowDrop = True
        Me.pnPeac4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPeac4.Appearance.Options.UseBackColor = True
        Me.pnPeac4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrabat)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrimba)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrimba)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrimba)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrriac)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrriac)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrriac)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrriin)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrriin)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrriin)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrribo)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrribo)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrribo)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontromag)
        Me.pnPeac4.Controls.Add(Me.edTb_acontromag)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontromag)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrabpa)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrabpa)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrabpa)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrabat)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrabat)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrcas)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrcas)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrcas)
        Me.pnPeac4.Controls.Add(Me.lbXx_acontrcauz)
        Me.pnPeac4.Controls.Add(Me.edTb_acontrcauz)
        Me.pnPeac4.Controls.Add(Me.lbTb_acontrcauz)
        Me.pnPeac4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPeac4.Location = New System.Drawing.Point(3, 3)
        Me.pnPeac4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPeac4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPeac4.Name = "pnPeac4"
        Me.pnPeac4.NTSActiveTrasparency = True
        Me.pnPeac4.Size = New System.Drawing.Size(712, 341)
        Me.pnPeac4.TabIndex = 0
        Me.pnPeac4.Text = "NtsPanel1"
        '
        'lbTb_acontrabat
        '
        Me.lbTb_acontrabat.AutoSize = True
        Me.lbTb_acontrabat.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrabat.Location = New System.Drawing.Point(13, 58)
        Me.lbTb_acontrabat.Name = "lbTb_acontrabat"
        Me.lbTb_acontrabat.NTSDbField = ""
        Me.lbTb_acontrabat.Size = New System.Drawing.Size(142, 13)
        Me.lbTb_acontrabat.TabIndex = 168
        Me.lbTb_acontrabat.Text = "Contropartita Abbuoni Attivi"
        Me.lbTb_acontrabat.Tooltip = ""
        Me.lbTb_acontrabat.UseMnemonic = False
        '
        'lbXx_acontrimba
        '
        Me.lbXx_acontrimba.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrimba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrimba.Location = New System.Drawing.Point(338, 209)
        Me.lbXx_acontrimba.Name = "lbXx_acontrimba"
        Me.lbXx_acontrimba.NTSDbField = ""
        Me.lbXx_acontrimba.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrimba.TabIndex = 167
        Me.lbXx_acontrimba.Tooltip = ""
        Me.lbXx_acontrimba.UseMnemonic = False
        '
        'edTb_acontrimba
        '
        Me.edTb_acontrimba.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrimba.Location = New System.Drawing.Point(236, 209)
        Me.edTb_acontrimba.Name = "edTb_acontrimba"
        Me.edTb_acontrimba.NTSDbField = ""
        Me.edTb_acontrimba.NTSFormat = "0"
        Me.edTb_acontrimba.NTSForzaVisZoom = False
        Me.edTb_acontrimba.NTSOldValue = ""
        Me.edTb_acontrimba.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrimba.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrimba.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrimba.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrimba.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrimba.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrimba.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrimba.Properties.MaxLength = 65536
        Me.edTb_acontrimba.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrimba.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrimba.TabIndex = 150
        '
        'lbTb_acontrimba
        '
        Me.lbTb_acontrimba.AutoSize = True
        Me.lbTb_acontrimba.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrimba.Location = New System.Drawing.Point(13, 214)
        Me.lbTb_acontrimba.Name = "lbTb_acontrimba"
        Me.lbTb_acontrimba.NTSDbField = ""
        Me.lbTb_acontrimba.Size = New System.Drawing.Size(155, 13)
        Me.lbTb_acontrimba.TabIndex = 166
        Me.lbTb_acontrimba.Text = "Contropartita Costo Sp. Imballi"
        Me.lbTb_acontrimba.Tooltip = ""
        Me.lbTb_acontrimba.UseMnemonic = False
        '
        'lbXx_acontrriac
        '
        Me.lbXx_acontrriac.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrriac.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrriac.Location = New System.Drawing.Point(338, 183)
        Me.lbXx_acontrriac.Name = "lbXx_acontrriac"
        Me.lbXx_acontrriac.NTSDbField = ""
        Me.lbXx_acontrriac.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrriac.TabIndex = 165
        Me.lbXx_acontrriac.Tooltip = ""
        Me.lbXx_acontrriac.UseMnemonic = False
        '
        'edTb_acontrriac
        '
        Me.edTb_acontrriac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrriac.Location = New System.Drawing.Point(236, 183)
        Me.edTb_acontrriac.Name = "edTb_acontrriac"
        Me.edTb_acontrriac.NTSDbField = ""
        Me.edTb_acontrriac.NTSFormat = "0"
        Me.edTb_acontrriac.NTSForzaVisZoom = False
        Me.edTb_acontrriac.NTSOldValue = ""
        Me.edTb_acontrriac.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrriac.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrriac.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrriac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrriac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrriac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrriac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrriac.Properties.MaxLength = 65536
        Me.edTb_acontrriac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrriac.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrriac.TabIndex = 149
        '
        'lbTb_acontrriac
        '
        Me.lbTb_acontrriac.AutoSize = True
        Me.lbTb_acontrriac.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrriac.Location = New System.Drawing.Point(13, 188)
        Me.lbTb_acontrriac.Name = "lbTb_acontrriac"
        Me.lbTb_acontrriac.NTSDbField = ""
        Me.lbTb_acontrriac.Size = New System.Drawing.Size(162, 13)
        Me.lbTb_acontrriac.TabIndex = 164
        Me.lbTb_acontrriac.Text = "Contropartita Costo Sp. Access."
        Me.lbTb_acontrriac.Tooltip = ""
        Me.lbTb_acontrriac.UseMnemonic = False
        '
        'lbXx_acontrriin
        '
        Me.lbXx_acontrriin.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrriin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrriin.Location = New System.Drawing.Point(338, 157)
        Me.lbXx_acontrriin.Name = "lbXx_acontrriin"
        Me.lbXx_acontrriin.NTSDbField = ""
        Me.lbXx_acontrriin.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrriin.TabIndex = 163
        Me.lbXx_acontrriin.Tooltip = ""
        Me.lbXx_acontrriin.UseMnemonic = False
        '
        'edTb_acontrriin
        '
        Me.edTb_acontrriin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrriin.Location = New System.Drawing.Point(236, 157)
        Me.edTb_acontrriin.Name = "edTb_acontrriin"
        Me.edTb_acontrriin.NTSDbField = ""
        Me.edTb_acontrriin.NTSFormat = "0"
        Me.edTb_acontrriin.NTSForzaVisZoom = False
        Me.edTb_acontrriin.NTSOldValue = ""
        Me.edTb_acontrriin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrriin.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrriin.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrriin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrriin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrriin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrriin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrriin.Properties.MaxLength = 65536
        Me.edTb_acontrriin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrriin.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrriin.TabIndex = 148
        '
        'lbTb_acontrriin
        '
        Me.lbTb_acontrriin.AutoSize = True
        Me.lbTb_acontrriin.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrriin.Location = New System.Drawing.Point(13, 162)
        Me.lbTb_acontrriin.Name = "lbTb_acontrriin"
        Me.lbTb_acontrriin.NTSDbField = ""
        Me.lbTb_acontrriin.Size = New System.Drawing.Size(162, 13)
        Me.lbTb_acontrriin.TabIndex = 162
        Me.lbTb_acontrriin.Text = "Contropartita Costo Sp. Incasso"
        Me.lbTb_acontrriin.Tooltip = ""
        Me.lbTb_acontrriin.UseMnemonic = False
        '
        'lbXx_acontrribo
        '
        Me.lbXx_acontrribo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrribo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrribo.Location = New System.Drawing.Point(338, 131)
        Me.lbXx_acontrribo.Name = "lbXx_acontrribo"
        Me.lbXx_acontrribo.NTSDbField = ""
        Me.lbXx_acontrribo.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrribo.TabIndex = 161
        Me.lbXx_acontrribo.Tooltip = ""
        Me.lbXx_acontrribo.UseMnemonic = False
        '
        'edTb_acontrribo
        '
        Me.edTb_acontrribo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrribo.Location = New System.Drawing.Point(236, 131)
        Me.edTb_acontrribo.Name = "edTb_acontrribo"
        Me.edTb_acontrribo.NTSDbField = ""
        Me.edTb_acontrribo.NTSFormat = "0"
        Me.edTb_acontrribo.NTSForzaVisZoom = False
        Me.edTb_acontrribo.NTSOldValue = ""
        Me.edTb_acontrribo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrribo.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrribo.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrribo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrribo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrribo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrribo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrribo.Properties.MaxLength = 65536
        Me.edTb_acontrribo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrribo.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrribo.TabIndex = 147
        '
        'lbTb_acontrribo
        '
        Me.lbTb_acontrribo.AutoSize = True
        Me.lbTb_acontrribo.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrribo.Location = New System.Drawing.Point(13, 136)
        Me.lbTb_acontrribo.Name = "lbTb_acontrribo"
        Me.lbTb_acontrribo.NTSDbField = ""
        Me.lbTb_acontrribo.Size = New System.Drawing.Size(143, 13)
        Me.lbTb_acontrribo.TabIndex = 160
        Me.lbTb_acontrribo.Text = "Contropartita Costo Sp. Bolli"
        Me.lbTb_acontrribo.Tooltip = ""
        Me.lbTb_acontrribo.UseMnemonic = False
        '
        'lbXx_acontromag
        '
        Me.lbXx_acontromag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontromag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontromag.Location = New System.Drawing.Point(338, 103)
        Me.lbXx_acontromag.Name = "lbXx_acontromag"
        Me.lbXx_acontromag.NTSDbField = ""
        Me.lbXx_acontromag.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontromag.TabIndex = 159
        Me.lbXx_acontromag.Tooltip = ""
        Me.lbXx_acontromag.UseMnemonic = False
        '
        'edTb_acontromag
        '
        Me.edTb_acontromag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontromag.Location = New System.Drawing.Point(236, 105)
        Me.edTb_acontromag.Name = "edTb_acontromag"
        Me.edTb_acontromag.NTSDbField = ""
        Me.edTb_acontromag.NTSFormat = "0"
        Me.edTb_acontromag.NTSForzaVisZoom = False
        Me.edTb_acontromag.NTSOldValue = ""
        Me.edTb_acontromag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontromag.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontromag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontromag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontromag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontromag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontromag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontromag.Properties.MaxLength = 65536
        Me.edTb_acontromag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontromag.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontromag.TabIndex = 146
        '
        'lbTb_acontromag
        '
        Me.lbTb_acontromag.AutoSize = True
        Me.lbTb_acontromag.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontromag.Location = New System.Drawing.Point(13, 110)
        Me.lbTb_acontromag.Name = "lbTb_acontromag"
        Me.lbTb_acontromag.NTSDbField = ""
        Me.lbTb_acontromag.Size = New System.Drawing.Size(147, 13)
        Me.lbTb_acontromag.TabIndex = 158
        Me.lbTb_acontromag.Text = "Contropartita Omaggi (ricavi)"
        Me.lbTb_acontromag.Tooltip = ""
        Me.lbTb_acontromag.UseMnemonic = False
        '
        'lbXx_acontrabpa
        '
        Me.lbXx_acontrabpa.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrabpa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrabpa.Location = New System.Drawing.Point(338, 79)
        Me.lbXx_acontrabpa.Name = "lbXx_acontrabpa"
        Me.lbXx_acontrabpa.NTSDbField = ""
        Me.lbXx_acontrabpa.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrabpa.TabIndex = 157
        Me.lbXx_acontrabpa.Tooltip = ""
        Me.lbXx_acontrabpa.UseMnemonic = False
        '
        'edTb_acontrabpa
        '
        Me.edTb_acontrabpa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrabpa.Location = New System.Drawing.Point(236, 79)
        Me.edTb_acontrabpa.Name = "edTb_acontrabpa"
        Me.edTb_acontrabpa.NTSDbField = ""
        Me.edTb_acontrabpa.NTSFormat = "0"
        Me.edTb_acontrabpa.NTSForzaVisZoom = False
        Me.edTb_acontrabpa.NTSOldValue = ""
        Me.edTb_acontrabpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrabpa.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrabpa.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrabpa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrabpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrabpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrabpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrabpa.Properties.MaxLength = 65536
        Me.edTb_acontrabpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrabpa.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrabpa.TabIndex = 145
        '
        'lbTb_acontrabpa
        '
        Me.lbTb_acontrabpa.AutoSize = True
        Me.lbTb_acontrabpa.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrabpa.Location = New System.Drawing.Point(13, 84)
        Me.lbTb_acontrabpa.Name = "lbTb_acontrabpa"
        Me.lbTb_acontrabpa.NTSDbField = ""
        Me.lbTb_acontrabpa.Size = New System.Drawing.Size(149, 13)
        Me.lbTb_acontrabpa.TabIndex = 156
        Me.lbTb_acontrabpa.Text = "Contropartita Abbuoni Passivi"
        Me.lbTb_acontrabpa.Tooltip = ""
        Me.lbTb_acontrabpa.UseMnemonic = False
        '
        'lbXx_acontrabat
        '
        Me.lbXx_acontrabat.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrabat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrabat.Location = New System.Drawing.Point(338, 53)
        Me.lbXx_acontrabat.Name = "lbXx_acontrabat"
        Me.lbXx_acontrabat.NTSDbField = ""
        Me.lbXx_acontrabat.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrabat.TabIndex = 155
        Me.lbXx_acontrabat.Tooltip = ""
        Me.lbXx_acontrabat.UseMnemonic = False
        '
        'edTb_acontrabat
        '
        Me.edTb_acontrabat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrabat.Location = New System.Drawing.Point(236, 53)
        Me.edTb_acontrabat.Name = "edTb_acontrabat"
        Me.edTb_acontrabat.NTSDbField = ""
        Me.edTb_acontrabat.NTSFormat = "0"
        Me.edTb_acontrabat.NTSForzaVisZoom = False
        Me.edTb_acontrabat.NTSOldValue = ""
        Me.edTb_acontrabat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrabat.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrabat.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrabat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrabat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrabat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrabat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrabat.Properties.MaxLength = 65536
        Me.edTb_acontrabat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrabat.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrabat.TabIndex = 144
        '
        'lbXx_acontrcas
        '
        Me.lbXx_acontrcas.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrcas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrcas.Location = New System.Drawing.Point(338, 27)
        Me.lbXx_acontrcas.Name = "lbXx_acontrcas"
        Me.lbXx_acontrcas.NTSDbField = ""
        Me.lbXx_acontrcas.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrcas.TabIndex = 154
        Me.lbXx_acontrcas.Tooltip = ""
        Me.lbXx_acontrcas.UseMnemonic = False
        '
        'edTb_acontrcas
        '
        Me.edTb_acontrcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrcas.Location = New System.Drawing.Point(236, 27)
        Me.edTb_acontrcas.Name = "edTb_acontrcas"
        Me.edTb_acontrcas.NTSDbField = ""
        Me.edTb_acontrcas.NTSFormat = "0"
        Me.edTb_acontrcas.NTSForzaVisZoom = False
        Me.edTb_acontrcas.NTSOldValue = ""
        Me.edTb_acontrcas.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrcas.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrcas.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrcas.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrcas.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrcas.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrcas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrcas.Properties.MaxLength = 65536
        Me.edTb_acontrcas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrcas.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrcas.TabIndex = 143
        '
        'lbTb_acontrcas
        '
        Me.lbTb_acontrcas.AutoSize = True
        Me.lbTb_acontrcas.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrcas.Location = New System.Drawing.Point(13, 32)
        Me.lbTb_acontrcas.Name = "lbTb_acontrcas"
        Me.lbTb_acontrcas.NTSDbField = ""
        Me.lbTb_acontrcas.Size = New System.Drawing.Size(104, 13)
        Me.lbTb_acontrcas.TabIndex = 153
        Me.lbTb_acontrcas.Text = "Contropartita Cassa"
        Me.lbTb_acontrcas.Tooltip = ""
        Me.lbTb_acontrcas.UseMnemonic = False
        '
        'lbXx_acontrcauz
        '
        Me.lbXx_acontrcauz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontrcauz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontrcauz.Location = New System.Drawing.Point(338, 3)
        Me.lbXx_acontrcauz.Name = "lbXx_acontrcauz"
        Me.lbXx_acontrcauz.NTSDbField = ""
        Me.lbXx_acontrcauz.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontrcauz.TabIndex = 152
        Me.lbXx_acontrcauz.Tooltip = ""
        Me.lbXx_acontrcauz.UseMnemonic = False
        '
        'edTb_acontrcauz
        '
        Me.edTb_acontrcauz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontrcauz.Location = New System.Drawing.Point(236, 3)
        Me.edTb_acontrcauz.Name = "edTb_acontrcauz"
        Me.edTb_acontrcauz.NTSDbField = ""
        Me.edTb_acontrcauz.NTSFormat = "0"
        Me.edTb_acontrcauz.NTSForzaVisZoom = False
        Me.edTb_acontrcauz.NTSOldValue = ""
        Me.edTb_acontrcauz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontrcauz.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontrcauz.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontrcauz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontrcauz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontrcauz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontrcauz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_acontrcauz.Properties.MaxLength = 65536
        Me.edTb_acontrcauz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontrcauz.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontrcauz.TabIndex = 142
        '
        'lbTb_acontrcauz
        '
        Me.lbTb_acontrcauz.AutoSize = True
        Me.lbTb_acontrcauz.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontrcauz.Location = New System.Drawing.Point(13, 6)
        Me.lbTb_acontrcauz.Name = "lbTb_acontrcauz"
        Me.lbTb_acontrcauz.NTSDbField = ""
        Me.lbTb_acontrcauz.Size = New System.Drawing.Size(115, 13)
        Me.lbTb_acontrcauz.TabIndex = 151
        Me.lbTb_acontrcauz.Text = "Contropartita Cauzioni"
        Me.lbTb_acontrcauz.Tooltip = ""
        Me.lbTb_acontrcauz.UseMnemonic = False
        '
        'NtsTabPage5
        '
        Me.NtsTabPage5.AllowDrop = True
        Me.NtsTabPage5.Controls.Add(Me.NtsPanel1)
        Me.NtsTabPage5.Enable = True
        Me.NtsTabPage5.Name = "NtsTabPage5"
        Me.NtsTabPage5.Size = New System.Drawing.Size(715, 373)
        Me.NtsTabPage5.Text = "Pagina &5"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.AllowDrop = True
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrko)
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrkh)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrkh)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrkh)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrko)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrko)
        Me.NtsPanel1.Controls.Add(Me.lbXx_tipobfrkt)
        Me.NtsPanel1.Controls.Add(Me.edTb_tipobfrkt)
        Me.NtsPanel1.Controls.Add(Me.lbTb_tipobfrkt)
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
        Me.NtsPanel1.Location = New System.Drawing.Point(1, 3)
        Me.NtsPanel1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.NtsPanel1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.NTSActiveTrasparency = True
        Me.NtsPanel1.Size = New System.Drawing.Size(712, 367)
        Me.NtsPanel1.TabIndex = 2
        Me.NtsPanel1.Text = "NtsPanel1"
        '
        'lbXx_tipobfrko
        '
        Me.lbXx_tipobfrko.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrko.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrko.Location = New System.Drawing.Point(311, 107)
        Me.lbXx_tipobfrko.Name = "lbXx_tipobfrko"
        Me.lbXx_tipobfrko.NTSDbField = ""
        Me.lbXx_tipobfrko.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrko.TabIndex = 108
        Me.lbXx_tipobfrko.Tooltip = ""
        Me.lbXx_tipobfrko.UseMnemonic = False
        '
        'lbXx_tipobfrkh
        '
        Me.lbXx_tipobfrkh.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkh.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkh.Location = New System.Drawing.Point(311, 133)
        Me.lbXx_tipobfrkh.Name = "lbXx_tipobfrkh"
        Me.lbXx_tipobfrkh.NTSDbField = ""
        Me.lbXx_tipobfrkh.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkh.TabIndex = 107
        Me.lbXx_tipobfrkh.Tooltip = ""
        Me.lbXx_tipobfrkh.UseMnemonic = False
        '
        'edTb_tipobfrkh
        '
        Me.edTb_tipobfrkh.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrkh.Location = New System.Drawing.Point(236, 133)
        Me.edTb_tipobfrkh.Name = "edTb_tipobfrkh"
        Me.edTb_tipobfrkh.NTSDbField = ""
        Me.edTb_tipobfrkh.NTSFormat = "0"
        Me.edTb_tipobfrkh.NTSForzaVisZoom = False
        Me.edTb_tipobfrkh.NTSOldValue = ""
        Me.edTb_tipobfrkh.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkh.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkh.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkh.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkh.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkh.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkh.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkh.Properties.MaxLength = 65536
        Me.edTb_tipobfrkh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkh.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkh.TabIndex = 26
        '
        'lbTb_tipobfrkh
        '
        Me.lbTb_tipobfrkh.AutoSize = True
        Me.lbTb_tipobfrkh.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkh.Location = New System.Drawing.Point(13, 136)
        Me.lbTb_tipobfrkh.Name = "lbTb_tipobfrkh"
        Me.lbTb_tipobfrkh.NTSDbField = ""
        Me.lbTb_tipobfrkh.Size = New System.Drawing.Size(198, 13)
        Me.lbTb_tipobfrkh.TabIndex = 106
        Me.lbTb_tipobfrkh.Text = "Tipo bolla/fattura per ORDINI DI PROD."
        Me.lbTb_tipobfrkh.Tooltip = ""
        Me.lbTb_tipobfrkh.UseMnemonic = False
        '
        'edTb_tipobfrko
        '
        Me.edTb_tipobfrko.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrko.Location = New System.Drawing.Point(236, 107)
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
    End Sub
#End Region

End Class
