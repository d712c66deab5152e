Partial Public Class FRM__AEXT

    Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponentPart2()

        '
        'lbTb_descr5
        '
        Me.lbTb_descr5.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr5.TabIndex = 6
        Me.lbTb_descr5.Text = "Campo descrittivo 5"
        Me.lbTb_descr5.Tooltip = ""
        Me.lbTb_descr5.UseMnemonic = False
        '
        'lbTb_descr9
        '
        Me.lbTb_descr9.AutoSize = True
        Me.lbTb_descr9.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr9.Location = New System.Drawing.Point(358, 185)
        Me.lbTb_descr9.Name = "lbTb_descr9"
        Me.lbTb_descr9.NTSDbField = ""
        Me.lbTb_descr9.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr9.TabIndex = 6
        Me.lbTb_descr9.Text = "Campo descrittivo 9"
        Me.lbTb_descr9.Tooltip = ""
        Me.lbTb_descr9.UseMnemonic = False
        '
        'lbTb_data5
        '
        Me.lbTb_data5.AutoSize = True
        Me.lbTb_data5.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_data5.Location = New System.Drawing.Point(358, 266)
        Me.lbTb_data5.Name = "lbTb_data5"
        Me.lbTb_data5.NTSDbField = ""
        Me.lbTb_data5.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_data5.TabIndex = 6
        Me.lbTb_data5.Text = "Campo data 5"
        Me.lbTb_data5.Tooltip = ""
        Me.lbTb_data5.UseMnemonic = False
        '
        'lbTb_data2
        '
        Me.lbTb_data2.AutoSize = True
        Me.lbTb_data2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_data2.Location = New System.Drawing.Point(9, 266)
        Me.lbTb_data2.Name = "lbTb_data2"
        Me.lbTb_data2.NTSDbField = ""
        Me.lbTb_data2.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_data2.TabIndex = 6
        Me.lbTb_data2.Text = "Campo data 2"
        Me.lbTb_data2.Tooltip = ""
        Me.lbTb_data2.UseMnemonic = False
        '
        'lbTb_descr4
        '
        Me.lbTb_descr4.AutoSize = True
        Me.lbTb_descr4.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr4.Location = New System.Drawing.Point(9, 185)
        Me.lbTb_descr4.Name = "lbTb_descr4"
        Me.lbTb_descr4.NTSDbField = ""
        Me.lbTb_descr4.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr4.TabIndex = 6
        Me.lbTb_descr4.Text = "Campo descrittivo 4"
        Me.lbTb_descr4.Tooltip = ""
        Me.lbTb_descr4.UseMnemonic = False
        '
        'lbTb_descr8
        '
        Me.lbTb_descr8.AutoSize = True
        Me.lbTb_descr8.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr8.Location = New System.Drawing.Point(358, 161)
        Me.lbTb_descr8.Name = "lbTb_descr8"
        Me.lbTb_descr8.NTSDbField = ""
        Me.lbTb_descr8.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr8.TabIndex = 6
        Me.lbTb_descr8.Text = "Campo descrittivo 8"
        Me.lbTb_descr8.Tooltip = ""
        Me.lbTb_descr8.UseMnemonic = False
        '
        'lbTb_data4
        '
        Me.lbTb_data4.AutoSize = True
        Me.lbTb_data4.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_data4.Location = New System.Drawing.Point(358, 242)
        Me.lbTb_data4.Name = "lbTb_data4"
        Me.lbTb_data4.NTSDbField = ""
        Me.lbTb_data4.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_data4.TabIndex = 6
        Me.lbTb_data4.Text = "Campo data 4"
        Me.lbTb_data4.Tooltip = ""
        Me.lbTb_data4.UseMnemonic = False
        '
        'lbTb_data1
        '
        Me.lbTb_data1.AutoSize = True
        Me.lbTb_data1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_data1.Location = New System.Drawing.Point(9, 242)
        Me.lbTb_data1.Name = "lbTb_data1"
        Me.lbTb_data1.NTSDbField = ""
        Me.lbTb_data1.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_data1.TabIndex = 6
        Me.lbTb_data1.Text = "Campo data 1"
        Me.lbTb_data1.Tooltip = ""
        Me.lbTb_data1.UseMnemonic = False
        '
        'lbTb_descr3
        '
        Me.lbTb_descr3.AutoSize = True
        Me.lbTb_descr3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr3.Location = New System.Drawing.Point(9, 161)
        Me.lbTb_descr3.Name = "lbTb_descr3"
        Me.lbTb_descr3.NTSDbField = ""
        Me.lbTb_descr3.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr3.TabIndex = 6
        Me.lbTb_descr3.Text = "Campo descrittivo 3"
        Me.lbTb_descr3.Tooltip = ""
        Me.lbTb_descr3.UseMnemonic = False
        '
        'lbTb_descr7
        '
        Me.lbTb_descr7.AutoSize = True
        Me.lbTb_descr7.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr7.Location = New System.Drawing.Point(358, 137)
        Me.lbTb_descr7.Name = "lbTb_descr7"
        Me.lbTb_descr7.NTSDbField = ""
        Me.lbTb_descr7.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr7.TabIndex = 6
        Me.lbTb_descr7.Text = "Campo descrittivo 7"
        Me.lbTb_descr7.Tooltip = ""
        Me.lbTb_descr7.UseMnemonic = False
        '
        'lbTb_descr2
        '
        Me.lbTb_descr2.AutoSize = True
        Me.lbTb_descr2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr2.Location = New System.Drawing.Point(9, 137)
        Me.lbTb_descr2.Name = "lbTb_descr2"
        Me.lbTb_descr2.NTSDbField = ""
        Me.lbTb_descr2.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr2.TabIndex = 6
        Me.lbTb_descr2.Text = "Campo descrittivo 2"
        Me.lbTb_descr2.Tooltip = ""
        Me.lbTb_descr2.UseMnemonic = False
        '
        'lbTb_descr6
        '
        Me.lbTb_descr6.AutoSize = True
        Me.lbTb_descr6.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr6.Location = New System.Drawing.Point(358, 113)
        Me.lbTb_descr6.Name = "lbTb_descr6"
        Me.lbTb_descr6.NTSDbField = ""
        Me.lbTb_descr6.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr6.TabIndex = 6
        Me.lbTb_descr6.Text = "Campo descrittivo 6"
        Me.lbTb_descr6.Tooltip = ""
        Me.lbTb_descr6.UseMnemonic = False
        '
        'lbTb_descr1
        '
        Me.lbTb_descr1.AutoSize = True
        Me.lbTb_descr1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr1.Location = New System.Drawing.Point(9, 113)
        Me.lbTb_descr1.Name = "lbTb_descr1"
        Me.lbTb_descr1.NTSDbField = ""
        Me.lbTb_descr1.Size = New System.Drawing.Size(102, 13)
        Me.lbTb_descr1.TabIndex = 6
        Me.lbTb_descr1.Text = "Campo descrittivo 1"
        Me.lbTb_descr1.Tooltip = ""
        Me.lbTb_descr1.UseMnemonic = False
        '
        'edTb_data3
        '
        Me.edTb_data3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_data3.Location = New System.Drawing.Point(120, 287)
        Me.edTb_data3.Name = "edTb_data3"
        Me.edTb_data3.NTSDbField = ""
        Me.edTb_data3.NTSForzaVisZoom = False
        Me.edTb_data3.NTSOldValue = ""
        Me.edTb_data3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_data3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_data3.Properties.AutoHeight = False
        Me.edTb_data3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_data3.Properties.MaxLength = 65536
        Me.edTb_data3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_data3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_data3.TabIndex = 5
        '
        'edTb_data5
        '
        Me.edTb_data5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_data5.Location = New System.Drawing.Point(472, 263)
        Me.edTb_data5.Name = "edTb_data5"
        Me.edTb_data5.NTSDbField = ""
        Me.edTb_data5.NTSForzaVisZoom = False
        Me.edTb_data5.NTSOldValue = ""
        Me.edTb_data5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_data5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_data5.Properties.AutoHeight = False
        Me.edTb_data5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_data5.Properties.MaxLength = 65536
        Me.edTb_data5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_data5.Size = New System.Drawing.Size(200, 20)
        Me.edTb_data5.TabIndex = 5
        '
        'edTb_descr10
        '
        Me.edTb_descr10.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr10.Location = New System.Drawing.Point(472, 206)
        Me.edTb_descr10.Name = "edTb_descr10"
        Me.edTb_descr10.NTSDbField = ""
        Me.edTb_descr10.NTSForzaVisZoom = False
        Me.edTb_descr10.NTSOldValue = ""
        Me.edTb_descr10.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr10.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr10.Properties.AutoHeight = False
        Me.edTb_descr10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr10.Properties.MaxLength = 65536
        Me.edTb_descr10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr10.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr10.TabIndex = 5
        '
        'edTb_data2
        '
        Me.edTb_data2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_data2.Location = New System.Drawing.Point(120, 263)
        Me.edTb_data2.Name = "edTb_data2"
        Me.edTb_data2.NTSDbField = ""
        Me.edTb_data2.NTSForzaVisZoom = False
        Me.edTb_data2.NTSOldValue = ""
        Me.edTb_data2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_data2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_data2.Properties.AutoHeight = False
        Me.edTb_data2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_data2.Properties.MaxLength = 65536
        Me.edTb_data2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_data2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_data2.TabIndex = 5
        '
        'edTb_descr5
        '
        Me.edTb_descr5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr5.Location = New System.Drawing.Point(120, 206)
        Me.edTb_descr5.Name = "edTb_descr5"
        Me.edTb_descr5.NTSDbField = ""
        Me.edTb_descr5.NTSForzaVisZoom = False
        Me.edTb_descr5.NTSOldValue = ""
        Me.edTb_descr5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr5.Properties.AutoHeight = False
        Me.edTb_descr5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr5.Properties.MaxLength = 65536
        Me.edTb_descr5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr5.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr5.TabIndex = 5
        '
        'edTb_descr4
        '
        Me.edTb_descr4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr4.Location = New System.Drawing.Point(120, 182)
        Me.edTb_descr4.Name = "edTb_descr4"
        Me.edTb_descr4.NTSDbField = ""
        Me.edTb_descr4.NTSForzaVisZoom = False
        Me.edTb_descr4.NTSOldValue = ""
        Me.edTb_descr4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr4.Properties.AutoHeight = False
        Me.edTb_descr4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr4.Properties.MaxLength = 65536
        Me.edTb_descr4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr4.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr4.TabIndex = 5
        '
        'edTb_descr8
        '
        Me.edTb_descr8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_descr8.Location = New System.Drawing.Point(472, 158)
        Me.edTb_descr8.Name = "edTb_descr8"
        Me.edTb_descr8.NTSDbField = ""
        Me.edTb_descr8.NTSForzaVisZoom = False
        Me.edTb_descr8.NTSOldValue = ""
        Me.edTb_descr8.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr8.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr8.Properties.AutoHeight = False
        Me.edTb_descr8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr8.Properties.MaxLength = 65536
        Me.edTb_descr8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr8.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr8.TabIndex = 5
        '
        'edTb_data4
        '
        Me.edTb_data4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_data4.Location = New System.Drawing.Point(472, 239)
        Me.edTb_data4.Name = "edTb_data4"
        Me.edTb_data4.NTSDbField = ""
        Me.edTb_data4.NTSForzaVisZoom = False
        Me.edTb_data4.NTSOldValue = ""
        Me.edTb_data4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_data4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_data4.Properties.AutoHeight = False
        Me.edTb_data4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_data4.Properties.MaxLength = 65536
        Me.edTb_data4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_data4.Size = New System.Drawing.Size(200, 20)
        Me.edTb_data4.TabIndex = 5
        '
        'edTb_descr2
        '
        Me.edTb_descr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr2.Location = New System.Drawing.Point(120, 134)
        Me.edTb_descr2.Name = "edTb_descr2"
        Me.edTb_descr2.NTSDbField = ""
        Me.edTb_descr2.NTSForzaVisZoom = False
        Me.edTb_descr2.NTSOldValue = ""
        Me.edTb_descr2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr2.Properties.AutoHeight = False
        Me.edTb_descr2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr2.Properties.MaxLength = 65536
        Me.edTb_descr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr2.TabIndex = 5
        '
        'edTb_data1
        '
        Me.edTb_data1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_data1.Location = New System.Drawing.Point(120, 239)
        Me.edTb_data1.Name = "edTb_data1"
        Me.edTb_data1.NTSDbField = ""
        Me.edTb_data1.NTSForzaVisZoom = False
        Me.edTb_data1.NTSOldValue = ""
        Me.edTb_data1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_data1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_data1.Properties.AutoHeight = False
        Me.edTb_data1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_data1.Properties.MaxLength = 65536
        Me.edTb_data1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_data1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_data1.TabIndex = 5
        '
        'edTb_descr9
        '
        Me.edTb_descr9.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr9.Location = New System.Drawing.Point(472, 182)
        Me.edTb_descr9.Name = "edTb_descr9"
        Me.edTb_descr9.NTSDbField = ""
        Me.edTb_descr9.NTSForzaVisZoom = False
        Me.edTb_descr9.NTSOldValue = ""
        Me.edTb_descr9.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr9.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr9.Properties.AutoHeight = False
        Me.edTb_descr9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr9.Properties.MaxLength = 65536
        Me.edTb_descr9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr9.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr9.TabIndex = 5
        '
        'edTb_descr3
        '
        Me.edTb_descr3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr3.Location = New System.Drawing.Point(120, 158)
        Me.edTb_descr3.Name = "edTb_descr3"
        Me.edTb_descr3.NTSDbField = ""
        Me.edTb_descr3.NTSForzaVisZoom = False
        Me.edTb_descr3.NTSOldValue = ""
        Me.edTb_descr3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr3.Properties.AutoHeight = False
        Me.edTb_descr3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr3.Properties.MaxLength = 65536
        Me.edTb_descr3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr3.TabIndex = 5
        '
        'edTb_descr7
        '
        Me.edTb_descr7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_descr7.Location = New System.Drawing.Point(472, 134)
        Me.edTb_descr7.Name = "edTb_descr7"
        Me.edTb_descr7.NTSDbField = ""
        Me.edTb_descr7.NTSForzaVisZoom = False
        Me.edTb_descr7.NTSOldValue = ""
        Me.edTb_descr7.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr7.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr7.Properties.AutoHeight = False
        Me.edTb_descr7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr7.Properties.MaxLength = 65536
        Me.edTb_descr7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr7.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr7.TabIndex = 5
        '
        'edTb_descr1
        '
        Me.edTb_descr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr1.Location = New System.Drawing.Point(120, 110)
        Me.edTb_descr1.Name = "edTb_descr1"
        Me.edTb_descr1.NTSDbField = ""
        Me.edTb_descr1.NTSForzaVisZoom = False
        Me.edTb_descr1.NTSOldValue = ""
        Me.edTb_descr1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr1.Properties.AutoHeight = False
        Me.edTb_descr1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr1.Properties.MaxLength = 65536
        Me.edTb_descr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr1.TabIndex = 5
        '
        'edTb_descr6
        '
        Me.edTb_descr6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descr6.Location = New System.Drawing.Point(472, 110)
        Me.edTb_descr6.Name = "edTb_descr6"
        Me.edTb_descr6.NTSDbField = ""
        Me.edTb_descr6.NTSForzaVisZoom = False
        Me.edTb_descr6.NTSOldValue = ""
        Me.edTb_descr6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descr6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descr6.Properties.AutoHeight = False
        Me.edTb_descr6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_descr6.Properties.MaxLength = 65536
        Me.edTb_descr6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descr6.Size = New System.Drawing.Size(200, 20)
        Me.edTb_descr6.TabIndex = 5
        '
        'edTb_destab2
        '
        Me.edTb_destab2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_destab2.Location = New System.Drawing.Point(120, 86)
        Me.edTb_destab2.Name = "edTb_destab2"
        Me.edTb_destab2.NTSDbField = ""
        Me.edTb_destab2.NTSForzaVisZoom = False
        Me.edTb_destab2.NTSOldValue = ""
        Me.edTb_destab2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_destab2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_destab2.Properties.AutoHeight = False
        Me.edTb_destab2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_destab2.Properties.MaxLength = 65536
        Me.edTb_destab2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_destab2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_destab2.TabIndex = 5
        '
        'lbTb_destab2
        '
        Me.lbTb_destab2.AutoSize = True
        Me.lbTb_destab2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_destab2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTb_destab2.Location = New System.Drawing.Point(9, 89)
        Me.lbTb_destab2.Name = "lbTb_destab2"
        Me.lbTb_destab2.NTSDbField = ""
        Me.lbTb_destab2.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_destab2.TabIndex = 4
        Me.lbTb_destab2.Text = "Descrizione Tab 2"
        Me.lbTb_destab2.Tooltip = ""
        Me.lbTb_destab2.UseMnemonic = False
        '
        'edTb_desext3
        '
        Me.edTb_desext3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desext3.Location = New System.Drawing.Point(120, 53)
        Me.edTb_desext3.Name = "edTb_desext3"
        Me.edTb_desext3.NTSDbField = ""
        Me.edTb_desext3.NTSForzaVisZoom = False
        Me.edTb_desext3.NTSOldValue = ""
        Me.edTb_desext3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desext3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desext3.Properties.AutoHeight = False
        Me.edTb_desext3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desext3.Properties.MaxLength = 65536
        Me.edTb_desext3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desext3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_desext3.TabIndex = 3
        '
        'edTb_desext2
        '
        Me.edTb_desext2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desext2.Location = New System.Drawing.Point(120, 29)
        Me.edTb_desext2.Name = "edTb_desext2"
        Me.edTb_desext2.NTSDbField = ""
        Me.edTb_desext2.NTSForzaVisZoom = False
        Me.edTb_desext2.NTSOldValue = ""
        Me.edTb_desext2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desext2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desext2.Properties.AutoHeight = False
        Me.edTb_desext2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desext2.Properties.MaxLength = 65536
        Me.edTb_desext2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desext2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_desext2.TabIndex = 3
        '
        'lbTb_desext3
        '
        Me.lbTb_desext3.AutoSize = True
        Me.lbTb_desext3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_desext3.Location = New System.Drawing.Point(9, 56)
        Me.lbTb_desext3.Name = "lbTb_desext3"
        Me.lbTb_desext3.NTSDbField = ""
        Me.lbTb_desext3.Size = New System.Drawing.Size(105, 13)
        Me.lbTb_desext3.TabIndex = 2
        Me.lbTb_desext3.Text = "Descrizione estesa 3"
        Me.lbTb_desext3.Tooltip = ""
        Me.lbTb_desext3.UseMnemonic = False
        '
        'lbTb_desext2
        '
        Me.lbTb_desext2.AutoSize = True
        Me.lbTb_desext2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_desext2.Location = New System.Drawing.Point(9, 32)
        Me.lbTb_desext2.Name = "lbTb_desext2"
        Me.lbTb_desext2.NTSDbField = ""
        Me.lbTb_desext2.Size = New System.Drawing.Size(105, 13)
        Me.lbTb_desext2.TabIndex = 2
        Me.lbTb_desext2.Text = "Descrizione estesa 2"
        Me.lbTb_desext2.Tooltip = ""
        Me.lbTb_desext2.UseMnemonic = False
        '
        'edTb_desext1
        '
        Me.edTb_desext1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desext1.Location = New System.Drawing.Point(120, 5)
        Me.edTb_desext1.Name = "edTb_desext1"
        Me.edTb_desext1.NTSDbField = ""
        Me.edTb_desext1.NTSForzaVisZoom = False
        Me.edTb_desext1.NTSOldValue = ""
        Me.edTb_desext1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desext1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desext1.Properties.AutoHeight = False
        Me.edTb_desext1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desext1.Properties.MaxLength = 65536
        Me.edTb_desext1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desext1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_desext1.TabIndex = 1
        '
        'lbTb_desext1
        '
        Me.lbTb_desext1.AutoSize = True
        Me.lbTb_desext1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_desext1.Location = New System.Drawing.Point(9, 8)
        Me.lbTb_desext1.Name = "lbTb_desext1"
        Me.lbTb_desext1.NTSDbField = ""
        Me.lbTb_desext1.Size = New System.Drawing.Size(105, 13)
        Me.lbTb_desext1.TabIndex = 0
        Me.lbTb_desext1.Text = "Descrizione estesa 1"
        Me.lbTb_desext1.Tooltip = ""
        Me.lbTb_desext1.UseMnemonic = False
        '
        'NtsTabPage3
        '
        Me.NtsTabPage3.AllowDrop = True
        Me.NtsTabPage3.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.NtsTabPage3.Appearance.Header.Options.UseFont = True
        Me.NtsTabPage3.Controls.Add(Me.pnAext3)
        Me.NtsTabPage3.Enable = True
        Me.NtsTabPage3.Name = "NtsTabPage3"
        Me.NtsTabPage3.Size = New System.Drawing.Size(685, 352)
        Me.NtsTabPage3.Text = "Pagina 3"
        '
        'pnAext3
        '
        Me.pnAext3.AllowDrop = True
        Me.pnAext3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAext3.Appearance.Options.UseBackColor = True
        Me.pnAext3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAext3.Controls.Add(Me.lbTb_check10)
        Me.pnAext3.Controls.Add(Me.lbTb_check5)
        Me.pnAext3.Controls.Add(Me.lbTb_check9)
        Me.pnAext3.Controls.Add(Me.lbTb_check4)
        Me.pnAext3.Controls.Add(Me.lbTb_check8)
        Me.pnAext3.Controls.Add(Me.lbTb_check3)
        Me.pnAext3.Controls.Add(Me.lbTb_check7)
        Me.pnAext3.Controls.Add(Me.lbTb_check2)
        Me.pnAext3.Controls.Add(Me.lbTb_check6)
        Me.pnAext3.Controls.Add(Me.lbTb_check1)
        Me.pnAext3.Controls.Add(Me.edTb_check10)
        Me.pnAext3.Controls.Add(Me.edTb_check5)
        Me.pnAext3.Controls.Add(Me.edTb_check4)
        Me.pnAext3.Controls.Add(Me.edTb_check8)
        Me.pnAext3.Controls.Add(Me.edTb_check2)
        Me.pnAext3.Controls.Add(Me.edTb_check9)
        Me.pnAext3.Controls.Add(Me.edTb_check3)
        Me.pnAext3.Controls.Add(Me.edTb_check7)
        Me.pnAext3.Controls.Add(Me.edTb_check1)
        Me.pnAext3.Controls.Add(Me.edTb_check6)
        Me.pnAext3.Controls.Add(Me.edTb_destab6)
        Me.pnAext3.Controls.Add(Me.lbTb_destab6)
        Me.pnAext3.Controls.Add(Me.lbTb_num10)
        Me.pnAext3.Controls.Add(Me.lbTb_num5)
        Me.pnAext3.Controls.Add(Me.lbTb_num9)
        Me.pnAext3.Controls.Add(Me.lbTb_num4)
        Me.pnAext3.Controls.Add(Me.lbTb_num8)
        Me.pnAext3.Controls.Add(Me.lbTb_num3)
        Me.pnAext3.Controls.Add(Me.lbTb_memo2)
        Me.pnAext3.Controls.Add(Me.lbTb_num7)
        Me.pnAext3.Controls.Add(Me.lbTb_num2)
        Me.pnAext3.Controls.Add(Me.lbTb_memo1)
        Me.pnAext3.Controls.Add(Me.lbTb_num6)
        Me.pnAext3.Controls.Add(Me.lbTb_num1)
        Me.pnAext3.Controls.Add(Me.edTb_num10)
        Me.pnAext3.Controls.Add(Me.edTb_num5)
        Me.pnAext3.Controls.Add(Me.edTb_num4)
        Me.pnAext3.Controls.Add(Me.edTb_num8)
        Me.pnAext3.Controls.Add(Me.edTb_num2)
        Me.pnAext3.Controls.Add(Me.edTb_num9)
        Me.pnAext3.Controls.Add(Me.edTb_memo2)
        Me.pnAext3.Controls.Add(Me.edTb_num3)
        Me.pnAext3.Controls.Add(Me.edTb_num7)
        Me.pnAext3.Controls.Add(Me.edTb_memo1)
        Me.pnAext3.Controls.Add(Me.edTb_num1)
        Me.pnAext3.Controls.Add(Me.edTb_num6)
        Me.pnAext3.Controls.Add(Me.edTb_destab3)
        Me.pnAext3.Controls.Add(Me.edTb_destab4)
        Me.pnAext3.Controls.Add(Me.edTb_destab5)
        Me.pnAext3.Controls.Add(Me.lbTb_destab3)
        Me.pnAext3.Controls.Add(Me.lbTb_destab4)
        Me.pnAext3.Controls.Add(Me.lbTb_destab5)
        Me.pnAext3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAext3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAext3.Location = New System.Drawing.Point(0, 0)
        Me.pnAext3.Name = "pnAext3"
        Me.pnAext3.NTSActiveTrasparency = True
        Me.pnAext3.Size = New System.Drawing.Size(685, 352)
        Me.pnAext3.TabIndex = 5
        Me.pnAext3.Text = "NtsPanel1"
        '
        'lbTb_check10
        '
        Me.lbTb_check10.AutoSize = True
        Me.lbTb_check10.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check10.Location = New System.Drawing.Point(359, 329)
        Me.lbTb_check10.Name = "lbTb_check10"
        Me.lbTb_check10.NTSDbField = ""
        Me.lbTb_check10.Size = New System.Drawing.Size(85, 13)
        Me.lbTb_check10.TabIndex = 45
        Me.lbTb_check10.Text = "Campo check 10"
        Me.lbTb_check10.Tooltip = ""
        Me.lbTb_check10.UseMnemonic = False
        '
        'lbTb_check5
        '
        Me.lbTb_check5.AutoSize = True
        Me.lbTb_check5.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check5.Location = New System.Drawing.Point(9, 329)
        Me.lbTb_check5.Name = "lbTb_check5"
        Me.lbTb_check5.NTSDbField = ""
        Me.lbTb_check5.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check5.TabIndex = 46
        Me.lbTb_check5.Text = "Campo check 5"
        Me.lbTb_check5.Tooltip = ""
        Me.lbTb_check5.UseMnemonic = False
        '
        'lbTb_check9
        '
        Me.lbTb_check9.AutoSize = True
        Me.lbTb_check9.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check9.Location = New System.Drawing.Point(359, 305)
        Me.lbTb_check9.Name = "lbTb_check9"
        Me.lbTb_check9.NTSDbField = ""
        Me.lbTb_check9.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check9.TabIndex = 44
        Me.lbTb_check9.Text = "Campo check 9"
        Me.lbTb_check9.Tooltip = ""
        Me.lbTb_check9.UseMnemonic = False
        '
        'lbTb_check4
        '
        Me.lbTb_check4.AutoSize = True
        Me.lbTb_check4.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check4.Location = New System.Drawing.Point(9, 305)
        Me.lbTb_check4.Name = "lbTb_check4"
        Me.lbTb_check4.NTSDbField = ""
        Me.lbTb_check4.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check4.TabIndex = 42
        Me.lbTb_check4.Text = "Campo check 4"
        Me.lbTb_check4.Tooltip = ""
        Me.lbTb_check4.UseMnemonic = False
        '
        'lbTb_check8
        '
        Me.lbTb_check8.AutoSize = True
        Me.lbTb_check8.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check8.Location = New System.Drawing.Point(360, 281)
    End Sub

#End Region

End Class
