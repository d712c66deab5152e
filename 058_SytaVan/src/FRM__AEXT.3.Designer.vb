Partial Class FRM__AEXT
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart3()
        '
        'lbTb_check8
        '
        Me.lbTb_check8.Name = "lbTb_check8"
        Me.lbTb_check8.NTSDbField = ""
        Me.lbTb_check8.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check8.TabIndex = 43
        Me.lbTb_check8.Text = "Campo check 8"
        Me.lbTb_check8.Tooltip = ""
        Me.lbTb_check8.UseMnemonic = False
        '
        'lbTb_check3
        '
        Me.lbTb_check3.AutoSize = True
        Me.lbTb_check3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check3.Location = New System.Drawing.Point(9, 281)
        Me.lbTb_check3.Name = "lbTb_check3"
        Me.lbTb_check3.NTSDbField = ""
        Me.lbTb_check3.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check3.TabIndex = 50
        Me.lbTb_check3.Text = "Campo check 3"
        Me.lbTb_check3.Tooltip = ""
        Me.lbTb_check3.UseMnemonic = False
        '
        'lbTb_check7
        '
        Me.lbTb_check7.AutoSize = True
        Me.lbTb_check7.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check7.Location = New System.Drawing.Point(360, 257)
        Me.lbTb_check7.Name = "lbTb_check7"
        Me.lbTb_check7.NTSDbField = ""
        Me.lbTb_check7.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check7.TabIndex = 51
        Me.lbTb_check7.Text = "Campo check 7"
        Me.lbTb_check7.Tooltip = ""
        Me.lbTb_check7.UseMnemonic = False
        '
        'lbTb_check2
        '
        Me.lbTb_check2.AutoSize = True
        Me.lbTb_check2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check2.Location = New System.Drawing.Point(9, 257)
        Me.lbTb_check2.Name = "lbTb_check2"
        Me.lbTb_check2.NTSDbField = ""
        Me.lbTb_check2.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check2.TabIndex = 49
        Me.lbTb_check2.Text = "Campo check 2"
        Me.lbTb_check2.Tooltip = ""
        Me.lbTb_check2.UseMnemonic = False
        '
        'lbTb_check6
        '
        Me.lbTb_check6.AutoSize = True
        Me.lbTb_check6.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check6.Location = New System.Drawing.Point(360, 233)
        Me.lbTb_check6.Name = "lbTb_check6"
        Me.lbTb_check6.NTSDbField = ""
        Me.lbTb_check6.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check6.TabIndex = 47
        Me.lbTb_check6.Text = "Campo check 6"
        Me.lbTb_check6.Tooltip = ""
        Me.lbTb_check6.UseMnemonic = False
        '
        'lbTb_check1
        '
        Me.lbTb_check1.AutoSize = True
        Me.lbTb_check1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_check1.Location = New System.Drawing.Point(9, 233)
        Me.lbTb_check1.Name = "lbTb_check1"
        Me.lbTb_check1.NTSDbField = ""
        Me.lbTb_check1.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_check1.TabIndex = 48
        Me.lbTb_check1.Text = "Campo check 1"
        Me.lbTb_check1.Tooltip = ""
        Me.lbTb_check1.UseMnemonic = False
        '
        'edTb_check10
        '
        Me.edTb_check10.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check10.Location = New System.Drawing.Point(473, 326)
        Me.edTb_check10.Name = "edTb_check10"
        Me.edTb_check10.NTSDbField = ""
        Me.edTb_check10.NTSForzaVisZoom = False
        Me.edTb_check10.NTSOldValue = ""
        Me.edTb_check10.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check10.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check10.Properties.AutoHeight = False
        Me.edTb_check10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check10.Properties.MaxLength = 65536
        Me.edTb_check10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check10.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check10.TabIndex = 41
        '
        'edTb_check5
        '
        Me.edTb_check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check5.Location = New System.Drawing.Point(120, 326)
        Me.edTb_check5.Name = "edTb_check5"
        Me.edTb_check5.NTSDbField = ""
        Me.edTb_check5.NTSForzaVisZoom = False
        Me.edTb_check5.NTSOldValue = ""
        Me.edTb_check5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check5.Properties.AutoHeight = False
        Me.edTb_check5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check5.Properties.MaxLength = 65536
        Me.edTb_check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check5.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check5.TabIndex = 40
        '
        'edTb_check4
        '
        Me.edTb_check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check4.Location = New System.Drawing.Point(120, 302)
        Me.edTb_check4.Name = "edTb_check4"
        Me.edTb_check4.NTSDbField = ""
        Me.edTb_check4.NTSForzaVisZoom = False
        Me.edTb_check4.NTSOldValue = ""
        Me.edTb_check4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check4.Properties.AutoHeight = False
        Me.edTb_check4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check4.Properties.MaxLength = 65536
        Me.edTb_check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check4.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check4.TabIndex = 33
        '
        'edTb_check8
        '
        Me.edTb_check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check8.Location = New System.Drawing.Point(473, 278)
        Me.edTb_check8.Name = "edTb_check8"
        Me.edTb_check8.NTSDbField = ""
        Me.edTb_check8.NTSForzaVisZoom = False
        Me.edTb_check8.NTSOldValue = ""
        Me.edTb_check8.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check8.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check8.Properties.AutoHeight = False
        Me.edTb_check8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check8.Properties.MaxLength = 65536
        Me.edTb_check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check8.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check8.TabIndex = 34
        '
        'edTb_check2
        '
        Me.edTb_check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check2.Location = New System.Drawing.Point(120, 254)
        Me.edTb_check2.Name = "edTb_check2"
        Me.edTb_check2.NTSDbField = ""
        Me.edTb_check2.NTSForzaVisZoom = False
        Me.edTb_check2.NTSOldValue = ""
        Me.edTb_check2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check2.Properties.AutoHeight = False
        Me.edTb_check2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check2.Properties.MaxLength = 65536
        Me.edTb_check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check2.TabIndex = 31
        '
        'edTb_check9
        '
        Me.edTb_check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check9.Location = New System.Drawing.Point(473, 302)
        Me.edTb_check9.Name = "edTb_check9"
        Me.edTb_check9.NTSDbField = ""
        Me.edTb_check9.NTSForzaVisZoom = False
        Me.edTb_check9.NTSOldValue = ""
        Me.edTb_check9.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check9.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check9.Properties.AutoHeight = False
        Me.edTb_check9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check9.Properties.MaxLength = 65536
        Me.edTb_check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check9.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check9.TabIndex = 32
        '
        'edTb_check3
        '
        Me.edTb_check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check3.Location = New System.Drawing.Point(120, 278)
        Me.edTb_check3.Name = "edTb_check3"
        Me.edTb_check3.NTSDbField = ""
        Me.edTb_check3.NTSForzaVisZoom = False
        Me.edTb_check3.NTSOldValue = ""
        Me.edTb_check3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check3.Properties.AutoHeight = False
        Me.edTb_check3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check3.Properties.MaxLength = 65536
        Me.edTb_check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check3.TabIndex = 35
        '
        'edTb_check7
        '
        Me.edTb_check7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check7.Location = New System.Drawing.Point(473, 254)
        Me.edTb_check7.Name = "edTb_check7"
        Me.edTb_check7.NTSDbField = ""
        Me.edTb_check7.NTSForzaVisZoom = False
        Me.edTb_check7.NTSOldValue = ""
        Me.edTb_check7.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check7.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check7.Properties.AutoHeight = False
        Me.edTb_check7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check7.Properties.MaxLength = 65536
        Me.edTb_check7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check7.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check7.TabIndex = 38
        '
        'edTb_check1
        '
        Me.edTb_check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_check1.Location = New System.Drawing.Point(120, 230)
        Me.edTb_check1.Name = "edTb_check1"
        Me.edTb_check1.NTSDbField = ""
        Me.edTb_check1.NTSForzaVisZoom = False
        Me.edTb_check1.NTSOldValue = ""
        Me.edTb_check1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check1.Properties.AutoHeight = False
        Me.edTb_check1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check1.Properties.MaxLength = 65536
        Me.edTb_check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check1.TabIndex = 39
        '
        'edTb_check6
        '
        Me.edTb_check6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_check6.Location = New System.Drawing.Point(473, 230)
        Me.edTb_check6.Name = "edTb_check6"
        Me.edTb_check6.NTSDbField = ""
        Me.edTb_check6.NTSForzaVisZoom = False
        Me.edTb_check6.NTSOldValue = ""
        Me.edTb_check6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_check6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_check6.Properties.AutoHeight = False
        Me.edTb_check6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_check6.Properties.MaxLength = 65536
        Me.edTb_check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_check6.Size = New System.Drawing.Size(200, 20)
        Me.edTb_check6.TabIndex = 36
        '
        'edTb_destab6
        '
        Me.edTb_destab6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_destab6.Location = New System.Drawing.Point(120, 206)
        Me.edTb_destab6.Name = "edTb_destab6"
        Me.edTb_destab6.NTSDbField = ""
        Me.edTb_destab6.NTSForzaVisZoom = False
        Me.edTb_destab6.NTSOldValue = ""
        Me.edTb_destab6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_destab6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_destab6.Properties.AutoHeight = False
        Me.edTb_destab6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_destab6.Properties.MaxLength = 65536
        Me.edTb_destab6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_destab6.Size = New System.Drawing.Size(200, 20)
        Me.edTb_destab6.TabIndex = 37
        '
        'lbTb_destab6
        '
        Me.lbTb_destab6.AutoSize = True
        Me.lbTb_destab6.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_destab6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTb_destab6.Location = New System.Drawing.Point(9, 209)
        Me.lbTb_destab6.Name = "lbTb_destab6"
        Me.lbTb_destab6.NTSDbField = ""
        Me.lbTb_destab6.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_destab6.TabIndex = 30
        Me.lbTb_destab6.Text = "Descrizione Tab 6"
        Me.lbTb_destab6.Tooltip = ""
        Me.lbTb_destab6.UseMnemonic = False
        '
        'lbTb_num10
        '
        Me.lbTb_num10.AutoSize = True
        Me.lbTb_num10.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num10.Location = New System.Drawing.Point(359, 176)
        Me.lbTb_num10.Name = "lbTb_num10"
        Me.lbTb_num10.NTSDbField = ""
        Me.lbTb_num10.Size = New System.Drawing.Size(101, 13)
        Me.lbTb_num10.TabIndex = 23
        Me.lbTb_num10.Text = "Campo numerico 10"
        Me.lbTb_num10.Tooltip = ""
        Me.lbTb_num10.UseMnemonic = False
        '
        'lbTb_num5
        '
        Me.lbTb_num5.AutoSize = True
        Me.lbTb_num5.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num5.Location = New System.Drawing.Point(9, 176)
        Me.lbTb_num5.Name = "lbTb_num5"
        Me.lbTb_num5.NTSDbField = ""
        Me.lbTb_num5.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num5.TabIndex = 24
        Me.lbTb_num5.Text = "Campo numerico 5"
        Me.lbTb_num5.Tooltip = ""
        Me.lbTb_num5.UseMnemonic = False
        '
        'lbTb_num9
        '
        Me.lbTb_num9.AutoSize = True
        Me.lbTb_num9.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num9.Location = New System.Drawing.Point(359, 152)
        Me.lbTb_num9.Name = "lbTb_num9"
        Me.lbTb_num9.NTSDbField = ""
        Me.lbTb_num9.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num9.TabIndex = 22
        Me.lbTb_num9.Text = "Campo numerico 9"
        Me.lbTb_num9.Tooltip = ""
        Me.lbTb_num9.UseMnemonic = False
        '
        'lbTb_num4
        '
        Me.lbTb_num4.AutoSize = True
        Me.lbTb_num4.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num4.Location = New System.Drawing.Point(9, 152)
        Me.lbTb_num4.Name = "lbTb_num4"
        Me.lbTb_num4.NTSDbField = ""
        Me.lbTb_num4.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num4.TabIndex = 20
        Me.lbTb_num4.Text = "Campo numerico 4"
        Me.lbTb_num4.Tooltip = ""
        Me.lbTb_num4.UseMnemonic = False
        '
        'lbTb_num8
        '
        Me.lbTb_num8.AutoSize = True
        Me.lbTb_num8.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num8.Location = New System.Drawing.Point(359, 128)
        Me.lbTb_num8.Name = "lbTb_num8"
        Me.lbTb_num8.NTSDbField = ""
        Me.lbTb_num8.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num8.TabIndex = 21
        Me.lbTb_num8.Text = "Campo numerico 8"
        Me.lbTb_num8.Tooltip = ""
        Me.lbTb_num8.UseMnemonic = False
        '
        'lbTb_num3
        '
        Me.lbTb_num3.AutoSize = True
        Me.lbTb_num3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num3.Location = New System.Drawing.Point(9, 128)
        Me.lbTb_num3.Name = "lbTb_num3"
        Me.lbTb_num3.NTSDbField = ""
        Me.lbTb_num3.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num3.TabIndex = 28
        Me.lbTb_num3.Text = "Campo numerico 3"
        Me.lbTb_num3.Tooltip = ""
        Me.lbTb_num3.UseMnemonic = False
        '
        'lbTb_memo2
        '
        Me.lbTb_memo2.AutoSize = True
        Me.lbTb_memo2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_memo2.Location = New System.Drawing.Point(359, 32)
        Me.lbTb_memo2.Name = "lbTb_memo2"
        Me.lbTb_memo2.NTSDbField = ""
        Me.lbTb_memo2.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_memo2.TabIndex = 29
        Me.lbTb_memo2.Text = "Campo memo 2"
        Me.lbTb_memo2.Tooltip = ""
        Me.lbTb_memo2.UseMnemonic = False
        '
        'lbTb_num7
        '
        Me.lbTb_num7.AutoSize = True
        Me.lbTb_num7.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num7.Location = New System.Drawing.Point(359, 104)
        Me.lbTb_num7.Name = "lbTb_num7"
        Me.lbTb_num7.NTSDbField = ""
        Me.lbTb_num7.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num7.TabIndex = 29
        Me.lbTb_num7.Text = "Campo numerico 7"
        Me.lbTb_num7.Tooltip = ""
        Me.lbTb_num7.UseMnemonic = False
        '
        'lbTb_num2
        '
        Me.lbTb_num2.AutoSize = True
        Me.lbTb_num2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num2.Location = New System.Drawing.Point(9, 104)
        Me.lbTb_num2.Name = "lbTb_num2"
        Me.lbTb_num2.NTSDbField = ""
        Me.lbTb_num2.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num2.TabIndex = 27
        Me.lbTb_num2.Text = "Campo numerico 2"
        Me.lbTb_num2.Tooltip = ""
        Me.lbTb_num2.UseMnemonic = False
        '
        'lbTb_memo1
        '
        Me.lbTb_memo1.AutoSize = True
        Me.lbTb_memo1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_memo1.Location = New System.Drawing.Point(359, 8)
        Me.lbTb_memo1.Name = "lbTb_memo1"
        Me.lbTb_memo1.NTSDbField = ""
        Me.lbTb_memo1.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_memo1.TabIndex = 25
        Me.lbTb_memo1.Text = "Campo memo 1"
        Me.lbTb_memo1.Tooltip = ""
        Me.lbTb_memo1.UseMnemonic = False
        '
        'lbTb_num6
        '
        Me.lbTb_num6.AutoSize = True
        Me.lbTb_num6.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num6.Location = New System.Drawing.Point(359, 80)
        Me.lbTb_num6.Name = "lbTb_num6"
        Me.lbTb_num6.NTSDbField = ""
        Me.lbTb_num6.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num6.TabIndex = 25
        Me.lbTb_num6.Text = "Campo numerico 6"
        Me.lbTb_num6.Tooltip = ""
        Me.lbTb_num6.UseMnemonic = False
        '
        'lbTb_num1
        '
        Me.lbTb_num1.AutoSize = True
        Me.lbTb_num1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_num1.Location = New System.Drawing.Point(9, 80)
        Me.lbTb_num1.Name = "lbTb_num1"
        Me.lbTb_num1.NTSDbField = ""
        Me.lbTb_num1.Size = New System.Drawing.Size(95, 13)
        Me.lbTb_num1.TabIndex = 26
        Me.lbTb_num1.Text = "Campo numerico 1"
        Me.lbTb_num1.Tooltip = ""
        Me.lbTb_num1.UseMnemonic = False
        '
        'edTb_num10
        '
        Me.edTb_num10.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num10.Location = New System.Drawing.Point(473, 173)
        Me.edTb_num10.Name = "edTb_num10"
        Me.edTb_num10.NTSDbField = ""
        Me.edTb_num10.NTSForzaVisZoom = False
        Me.edTb_num10.NTSOldValue = ""
        Me.edTb_num10.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num10.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num10.Properties.AutoHeight = False
        Me.edTb_num10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num10.Properties.MaxLength = 65536
        Me.edTb_num10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num10.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num10.TabIndex = 19
        '
        'edTb_num5
        '
        Me.edTb_num5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num5.Location = New System.Drawing.Point(120, 173)
        Me.edTb_num5.Name = "edTb_num5"
        Me.edTb_num5.NTSDbField = ""
        Me.edTb_num5.NTSForzaVisZoom = False
        Me.edTb_num5.NTSOldValue = ""
        Me.edTb_num5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num5.Properties.AutoHeight = False
        Me.edTb_num5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num5.Properties.MaxLength = 65536
        Me.edTb_num5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num5.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num5.TabIndex = 18
        '
        'edTb_num4
        '
        Me.edTb_num4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num4.Location = New System.Drawing.Point(120, 149)
        Me.edTb_num4.Name = "edTb_num4"
        Me.edTb_num4.NTSDbField = ""
        Me.edTb_num4.NTSForzaVisZoom = False
        Me.edTb_num4.NTSOldValue = ""
        Me.edTb_num4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num4.Properties.AutoHeight = False
        Me.edTb_num4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num4.Properties.MaxLength = 65536
        Me.edTb_num4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num4.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num4.TabIndex = 11
        '
        'edTb_num8
        '
        Me.edTb_num8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num8.Location = New System.Drawing.Point(473, 125)
        Me.edTb_num8.Name = "edTb_num8"
        Me.edTb_num8.NTSDbField = ""
        Me.edTb_num8.NTSForzaVisZoom = False
        Me.edTb_num8.NTSOldValue = ""
        Me.edTb_num8.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num8.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num8.Properties.AutoHeight = False
        Me.edTb_num8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num8.Properties.MaxLength = 65536
        Me.edTb_num8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num8.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num8.TabIndex = 12
        '
        'edTb_num2
        '
        Me.edTb_num2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num2.Location = New System.Drawing.Point(120, 101)
        Me.edTb_num2.Name = "edTb_num2"
        Me.edTb_num2.NTSDbField = ""
        Me.edTb_num2.NTSForzaVisZoom = False
        Me.edTb_num2.NTSOldValue = ""
        Me.edTb_num2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num2.Properties.AutoHeight = False
        Me.edTb_num2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num2.Properties.MaxLength = 65536
        Me.edTb_num2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num2.TabIndex = 9
        '
        'edTb_num9
        '
        Me.edTb_num9.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num9.Location = New System.Drawing.Point(473, 149)
        Me.edTb_num9.Name = "edTb_num9"
        Me.edTb_num9.NTSDbField = ""
        Me.edTb_num9.NTSForzaVisZoom = False
        Me.edTb_num9.NTSOldValue = ""
        Me.edTb_num9.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num9.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num9.Properties.AutoHeight = False
        Me.edTb_num9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num9.Properties.MaxLength = 65536
        Me.edTb_num9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num9.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num9.TabIndex = 10
        '
        'edTb_memo2
        '
        Me.edTb_memo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_memo2.Location = New System.Drawing.Point(473, 29)
        Me.edTb_memo2.Name = "edTb_memo2"
        Me.edTb_memo2.NTSDbField = ""
        Me.edTb_memo2.NTSForzaVisZoom = False
        Me.edTb_memo2.NTSOldValue = ""
        Me.edTb_memo2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_memo2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_memo2.Properties.AutoHeight = False
        Me.edTb_memo2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_memo2.Properties.MaxLength = 65536
        Me.edTb_memo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_memo2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_memo2.TabIndex = 16
        '
        'edTb_num3
        '
        Me.edTb_num3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num3.Location = New System.Drawing.Point(120, 125)
        Me.edTb_num3.Name = "edTb_num3"
        Me.edTb_num3.NTSDbField = ""
        Me.edTb_num3.NTSForzaVisZoom = False
        Me.edTb_num3.NTSOldValue = ""
        Me.edTb_num3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num3.Properties.AutoHeight = False
        Me.edTb_num3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num3.Properties.MaxLength = 65536
        Me.edTb_num3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num3.TabIndex = 13
        '
        'edTb_num7
        '
        Me.edTb_num7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num7.Location = New System.Drawing.Point(473, 101)
        Me.edTb_num7.Name = "edTb_num7"
        Me.edTb_num7.NTSDbField = ""
        Me.edTb_num7.NTSForzaVisZoom = False
        Me.edTb_num7.NTSOldValue = ""
        Me.edTb_num7.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num7.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num7.Properties.AutoHeight = False
        Me.edTb_num7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num7.Properties.MaxLength = 65536
        Me.edTb_num7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num7.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num7.TabIndex = 16
        '
        'edTb_memo1
        '
        Me.edTb_memo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_memo1.Location = New System.Drawing.Point(473, 5)
        Me.edTb_memo1.Name = "edTb_memo1"
        Me.edTb_memo1.NTSDbField = ""
        Me.edTb_memo1.NTSForzaVisZoom = False
        Me.edTb_memo1.NTSOldValue = ""
        Me.edTb_memo1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_memo1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_memo1.Properties.AutoHeight = False
        Me.edTb_memo1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_memo1.Properties.MaxLength = 65536
        Me.edTb_memo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_memo1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_memo1.TabIndex = 14
        '
        'edTb_num1
        '
        Me.edTb_num1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num1.Location = New System.Drawing.Point(120, 77)
        Me.edTb_num1.Name = "edTb_num1"
        Me.edTb_num1.NTSDbField = ""
        Me.edTb_num1.NTSForzaVisZoom = False
        Me.edTb_num1.NTSOldValue = ""
        Me.edTb_num1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num1.Properties.AutoHeight = False
        Me.edTb_num1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num1.Properties.MaxLength = 65536
        Me.edTb_num1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num1.TabIndex = 17
        '
        'edTb_num6
        '
        Me.edTb_num6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_num6.Location = New System.Drawing.Point(473, 77)
        Me.edTb_num6.Name = "edTb_num6"
        Me.edTb_num6.NTSDbField = ""
        Me.edTb_num6.NTSForzaVisZoom = False
        Me.edTb_num6.NTSOldValue = ""
        Me.edTb_num6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_num6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_num6.Properties.AutoHeight = False
        Me.edTb_num6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_num6.Properties.MaxLength = 65536
        Me.edTb_num6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_num6.Size = New System.Drawing.Size(200, 20)
        Me.edTb_num6.TabIndex = 14
        '
        'edTb_destab3
        '
        Me.edTb_destab3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_destab3.Location = New System.Drawing.Point(120, 5)
        Me.edTb_destab3.Name = "edTb_destab3"
        Me.edTb_destab3.NTSDbField = ""
        Me.edTb_destab3.NTSForzaVisZoom = False
        Me.edTb_destab3.NTSOldValue = ""
        Me.edTb_destab3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_destab3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_destab3.Properties.AutoHeight = False
        Me.edTb_destab3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_destab3.Properties.MaxLength = 65536
        Me.edTb_destab3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_destab3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_destab3.TabIndex = 15
        '
        'edTb_destab4
        '
        Me.edTb_destab4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_destab4.Location = New System.Drawing.Point(120, 29)
        Me.edTb_destab4.Name = "edTb_destab4"
        Me.edTb_destab4.NTSDbField = ""
        Me.edTb_destab4.NTSForzaVisZoom = False
        Me.edTb_destab4.NTSOldValue = ""
        Me.edTb_destab4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_destab4.Properties.AppearanceDisabled.Options.UseForeColor = True
    End Sub

End Class
