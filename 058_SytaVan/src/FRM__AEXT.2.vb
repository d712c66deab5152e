Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD

Partial Public Class FRM__AEXT
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata mediante l'utilizzo di Windows Form Designer.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart4()

        'edTb_destab4
        Me.edTb_destab4.Properties.AutoHeight = False
        Me.edTb_destab4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_destab4.Properties.MaxLength = 65536
        Me.edTb_destab4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_destab4.Size = New System.Drawing.Size(200, 20)
        Me.edTb_destab4.TabIndex = 15
        'edTb_destab5
        Me.edTb_destab5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_destab5.Location = New System.Drawing.Point(120, 53)
        Me.edTb_destab5.Name = "edTb_destab5"
        Me.edTb_destab5.NTSDbField = ""
        Me.edTb_destab5.NTSForzaVisZoom = False
        Me.edTb_destab5.NTSOldValue = ""
        Me.edTb_destab5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_destab5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_destab5.Properties.AutoHeight = False
        Me.edTb_destab5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_destab5.Properties.MaxLength = 65536
        Me.edTb_destab5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_destab5.Size = New System.Drawing.Size(200, 20)
        Me.edTb_destab5.TabIndex = 15
        'lbTb_destab3
        Me.lbTb_destab3.AutoSize = True
        Me.lbTb_destab3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_destab3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTb_destab3.Location = New System.Drawing.Point(9, 8)
        Me.lbTb_destab3.Name = "lbTb_destab3"
        Me.lbTb_destab3.NTSDbField = ""
        Me.lbTb_destab3.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_destab3.TabIndex = 8
        Me.lbTb_destab3.Text = "Descrizione Tab 3"
        Me.lbTb_destab3.Tooltip = ""
        Me.lbTb_destab3.UseMnemonic = False
        'lbTb_destab4
        Me.lbTb_destab4.AutoSize = True
        Me.lbTb_destab4.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_destab4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTb_destab4.Location = New System.Drawing.Point(9, 32)
        Me.lbTb_destab4.Name = "lbTb_destab4"
        Me.lbTb_destab4.NTSDbField = ""
        Me.lbTb_destab4.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_destab4.TabIndex = 8
        Me.lbTb_destab4.Text = "Descrizione Tab 4"
        Me.lbTb_destab4.Tooltip = ""
        Me.lbTb_destab4.UseMnemonic = False
        'lbTb_destab5
        Me.lbTb_destab5.AutoSize = True
        Me.lbTb_destab5.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_destab5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTb_destab5.Location = New System.Drawing.Point(9, 56)
        Me.lbTb_destab5.Name = "lbTb_destab5"
        Me.lbTb_destab5.NTSDbField = ""
        Me.lbTb_destab5.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_destab5.TabIndex = 8
        Me.lbTb_destab5.Text = "Descrizione Tab 5"
        Me.lbTb_destab5.Tooltip = ""
        Me.lbTb_destab5.UseMnemonic = False
        'NtsTabPage4
        Me.NtsTabPage4.AllowDrop = True
        Me.NtsTabPage4.Controls.Add(Me.pnAext4)
        Me.NtsTabPage4.Enable = True
        Me.NtsTabPage4.Name = "NtsTabPage4"
        Me.NtsTabPage4.Size = New System.Drawing.Size(685, 352)
        Me.NtsTabPage4.Text = "Pagina 4"
        'pnAext4
        Me.pnAext4.AllowDrop = True
        Me.pnAext4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAext4.Appearance.Options.UseBackColor = True
        Me.pnAext4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAext4.Controls.Add(Me.lbTb_combo2)
        Me.pnAext4.Controls.Add(Me.edTb_combo2)
        Me.pnAext4.Controls.Add(Me.lbTb_combo1)
        Me.pnAext4.Controls.Add(Me.edTb_combo1)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_L)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom2_E)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_E)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_I)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom2_D)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_D)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_H)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom2_C)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_C)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_G)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom2_B)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_B)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_F)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom2_A)
        Me.pnAext4.Controls.Add(Me.lbTb_helpcom1_A)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom2_E)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_L)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom2_D)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_E)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_D)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom2_B)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_H)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_B)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom2_C)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_I)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_C)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom2_A)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_G)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_A)
        Me.pnAext4.Controls.Add(Me.edTb_helpcom1_F)
        Me.pnAext4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAext4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAext4.Location = New System.Drawing.Point(0, 0)
        Me.pnAext4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnAext4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnAext4.Name = "pnAext4"
        Me.pnAext4.NTSActiveTrasparency = True
        Me.pnAext4.Size = New System.Drawing.Size(685, 352)
        Me.pnAext4.TabIndex = 1
        Me.pnAext4.Text = "NtsPanel1"
        'lbTb_combo2
        Me.lbTb_combo2.AutoSize = True
        Me.lbTb_combo2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_combo2.Location = New System.Drawing.Point(9, 161)
        Me.lbTb_combo2.Name = "lbTb_combo2"
        Me.lbTb_combo2.NTSDbField = ""
        Me.lbTb_combo2.Size = New System.Drawing.Size(83, 13)
        Me.lbTb_combo2.TabIndex = 95
        Me.lbTb_combo2.Text = "Campo combo 2"
        Me.lbTb_combo2.Tooltip = ""
        Me.lbTb_combo2.UseMnemonic = False
        'edTb_combo2
        Me.edTb_combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_combo2.Location = New System.Drawing.Point(94, 158)
        Me.edTb_combo2.Name = "edTb_combo2"
        Me.edTb_combo2.NTSDbField = ""
        Me.edTb_combo2.NTSForzaVisZoom = False
        Me.edTb_combo2.NTSOldValue = ""
        Me.edTb_combo2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_combo2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_combo2.Properties.AutoHeight = False
        Me.edTb_combo2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_combo2.Properties.MaxLength = 65536
        Me.edTb_combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_combo2.Size = New System.Drawing.Size(200, 20)
        Me.edTb_combo2.TabIndex = 94
        'lbTb_combo1
        Me.lbTb_combo1.AutoSize = True
        Me.lbTb_combo1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_combo1.Location = New System.Drawing.Point(9, 8)
        Me.lbTb_combo1.Name = "lbTb_combo1"
        Me.lbTb_combo1.NTSDbField = ""
        Me.lbTb_combo1.Size = New System.Drawing.Size(83, 13)
        Me.lbTb_combo1.TabIndex = 73
        Me.lbTb_combo1.Text = "Campo combo 1"
        Me.lbTb_combo1.Tooltip = ""
        Me.lbTb_combo1.UseMnemonic = False
        'edTb_combo1
        Me.edTb_combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_combo1.Location = New System.Drawing.Point(94, 5)
        Me.edTb_combo1.Name = "edTb_combo1"
        Me.edTb_combo1.NTSDbField = ""
        Me.edTb_combo1.NTSForzaVisZoom = False
        Me.edTb_combo1.NTSOldValue = ""
        Me.edTb_combo1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_combo1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_combo1.Properties.AutoHeight = False
        Me.edTb_combo1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_combo1.Properties.MaxLength = 65536
        Me.edTb_combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_combo1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_combo1.TabIndex = 72
        'lbTb_helpcom1_L
        Me.lbTb_helpcom1_L.AutoSize = True
        Me.lbTb_helpcom1_L.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_L.Location = New System.Drawing.Point(359, 128)
        Me.lbTb_helpcom1_L.Name = "lbTb_helpcom1_L"
        Me.lbTb_helpcom1_L.NTSDbField = ""
        Me.lbTb_helpcom1_L.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom1_L.TabIndex = 65
        Me.lbTb_helpcom1_L.Text = "Descr. valore 10"
        Me.lbTb_helpcom1_L.Tooltip = ""
        Me.lbTb_helpcom1_L.UseMnemonic = False
        'lbTb_helpcom2_E
        Me.lbTb_helpcom2_E.AutoSize = True
        Me.lbTb_helpcom2_E.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom2_E.Location = New System.Drawing.Point(34, 281)
        Me.lbTb_helpcom2_E.Name = "lbTb_helpcom2_E"
        Me.lbTb_helpcom2_E.NTSDbField = ""
        Me.lbTb_helpcom2_E.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom2_E.TabIndex = 66
        Me.lbTb_helpcom2_E.Text = "Descr. valore 5"
        Me.lbTb_helpcom2_E.Tooltip = ""
        Me.lbTb_helpcom2_E.UseMnemonic = False
        'lbTb_helpcom1_E
        Me.lbTb_helpcom1_E.AutoSize = True
        Me.lbTb_helpcom1_E.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_E.Location = New System.Drawing.Point(34, 128)
        Me.lbTb_helpcom1_E.Name = "lbTb_helpcom1_E"
        Me.lbTb_helpcom1_E.NTSDbField = ""
        Me.lbTb_helpcom1_E.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_E.TabIndex = 66
        Me.lbTb_helpcom1_E.Text = "Descr. valore 5"
        Me.lbTb_helpcom1_E.Tooltip = ""
        Me.lbTb_helpcom1_E.UseMnemonic = False
        'lbTb_helpcom1_I
        Me.lbTb_helpcom1_I.AutoSize = True
        Me.lbTb_helpcom1_I.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_I.Location = New System.Drawing.Point(359, 104)
        Me.lbTb_helpcom1_I.Name = "lbTb_helpcom1_I"
        Me.lbTb_helpcom1_I.NTSDbField = ""
        Me.lbTb_helpcom1_I.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_I.TabIndex = 64
        Me.lbTb_helpcom1_I.Text = "Descr. valore 9"
        Me.lbTb_helpcom1_I.Tooltip = ""
        Me.lbTb_helpcom1_I.UseMnemonic = False
        'lbTb_helpcom2_D
        Me.lbTb_helpcom2_D.AutoSize = True
        Me.lbTb_helpcom2_D.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom2_D.Location = New System.Drawing.Point(34, 257)
        Me.lbTb_helpcom2_D.Name = "lbTb_helpcom2_D"
        Me.lbTb_helpcom2_D.NTSDbField = ""
        Me.lbTb_helpcom2_D.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom2_D.TabIndex = 62
        Me.lbTb_helpcom2_D.Text = "Descr. valore 4"
        Me.lbTb_helpcom2_D.Tooltip = ""
        Me.lbTb_helpcom2_D.UseMnemonic = False
        'lbTb_helpcom1_D
        Me.lbTb_helpcom1_D.AutoSize = True
        Me.lbTb_helpcom1_D.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_D.Location = New System.Drawing.Point(34, 104)
        Me.lbTb_helpcom1_D.Name = "lbTb_helpcom1_D"
        Me.lbTb_helpcom1_D.NTSDbField = ""
        Me.lbTb_helpcom1_D.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_D.TabIndex = 62
        Me.lbTb_helpcom1_D.Text = "Descr. valore 4"
        Me.lbTb_helpcom1_D.Tooltip = ""
        Me.lbTb_helpcom1_D.UseMnemonic = False
        'lbTb_helpcom1_H
        Me.lbTb_helpcom1_H.AutoSize = True
        Me.lbTb_helpcom1_H.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_H.Location = New System.Drawing.Point(359, 80)
        Me.lbTb_helpcom1_H.Name = "lbTb_helpcom1_H"
        Me.lbTb_helpcom1_H.NTSDbField = ""
        Me.lbTb_helpcom1_H.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_H.TabIndex = 63
        Me.lbTb_helpcom1_H.Text = "Descr. valore 8"
        Me.lbTb_helpcom1_H.Tooltip = ""
        Me.lbTb_helpcom1_H.UseMnemonic = False
        'lbTb_helpcom2_C
        Me.lbTb_helpcom2_C.AutoSize = True
        Me.lbTb_helpcom2_C.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom2_C.Location = New System.Drawing.Point(34, 233)
        Me.lbTb_helpcom2_C.Name = "lbTb_helpcom2_C"
        Me.lbTb_helpcom2_C.NTSDbField = ""
        Me.lbTb_helpcom2_C.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom2_C.TabIndex = 70
        Me.lbTb_helpcom2_C.Text = "Descr. valore 3"
        Me.lbTb_helpcom2_C.Tooltip = ""
        Me.lbTb_helpcom2_C.UseMnemonic = False
        'lbTb_helpcom1_C
        Me.lbTb_helpcom1_C.AutoSize = True
        Me.lbTb_helpcom1_C.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_C.Location = New System.Drawing.Point(34, 80)
        Me.lbTb_helpcom1_C.Name = "lbTb_helpcom1_C"
        Me.lbTb_helpcom1_C.NTSDbField = ""
        Me.lbTb_helpcom1_C.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_C.TabIndex = 70
        Me.lbTb_helpcom1_C.Text = "Descr. valore 3"
        Me.lbTb_helpcom1_C.Tooltip = ""
        Me.lbTb_helpcom1_C.UseMnemonic = False
        'lbTb_helpcom1_G
        Me.lbTb_helpcom1_G.AutoSize = True
        Me.lbTb_helpcom1_G.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_G.Location = New System.Drawing.Point(359, 56)
        Me.lbTb_helpcom1_G.Name = "lbTb_helpcom1_G"
        Me.lbTb_helpcom1_G.NTSDbField = ""
        Me.lbTb_helpcom1_G.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_G.TabIndex = 71
        Me.lbTb_helpcom1_G.Text = "Descr. valore 7"
        Me.lbTb_helpcom1_G.Tooltip = ""
        Me.lbTb_helpcom1_G.UseMnemonic = False
        'lbTb_helpcom2_B
        Me.lbTb_helpcom2_B.AutoSize = True
        Me.lbTb_helpcom2_B.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom2_B.Location = New System.Drawing.Point(34, 209)
        Me.lbTb_helpcom2_B.Name = "lbTb_helpcom2_B"
        Me.lbTb_helpcom2_B.NTSDbField = ""
        Me.lbTb_helpcom2_B.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom2_B.TabIndex = 69
        Me.lbTb_helpcom2_B.Text = "Descr. valore 2"
        Me.lbTb_helpcom2_B.Tooltip = ""
        Me.lbTb_helpcom2_B.UseMnemonic = False
        'lbTb_helpcom1_B
        Me.lbTb_helpcom1_B.AutoSize = True
        Me.lbTb_helpcom1_B.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_B.Location = New System.Drawing.Point(34, 56)
        Me.lbTb_helpcom1_B.Name = "lbTb_helpcom1_B"
        Me.lbTb_helpcom1_B.NTSDbField = ""
        Me.lbTb_helpcom1_B.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_B.TabIndex = 69
        Me.lbTb_helpcom1_B.Text = "Descr. valore 2"
        Me.lbTb_helpcom1_B.Tooltip = ""
        Me.lbTb_helpcom1_B.UseMnemonic = False
        'lbTb_helpcom1_F
        Me.lbTb_helpcom1_F.AutoSize = True
        Me.lbTb_helpcom1_F.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_F.Location = New System.Drawing.Point(359, 32)
        Me.lbTb_helpcom1_F.Name = "lbTb_helpcom1_F"
        Me.lbTb_helpcom1_F.NTSDbField = ""
        Me.lbTb_helpcom1_F.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_F.TabIndex = 67
        Me.lbTb_helpcom1_F.Text = "Descr. valore 6"
        Me.lbTb_helpcom1_F.Tooltip = ""
        Me.lbTb_helpcom1_F.UseMnemonic = False
        'lbTb_helpcom2_A
        Me.lbTb_helpcom2_A.AutoSize = True
        Me.lbTb_helpcom2_A.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom2_A.Location = New System.Drawing.Point(34, 185)
        Me.lbTb_helpcom2_A.Name = "lbTb_helpcom2_A"
        Me.lbTb_helpcom2_A.NTSDbField = ""
        Me.lbTb_helpcom2_A.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom2_A.TabIndex = 68
        Me.lbTb_helpcom2_A.Text = "Descr. valore 1"
        Me.lbTb_helpcom2_A.Tooltip = ""
        Me.lbTb_helpcom2_A.UseMnemonic = False
        'lbTb_helpcom1_A
        Me.lbTb_helpcom1_A.AutoSize = True
        Me.lbTb_helpcom1_A.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom1_A.Location = New System.Drawing.Point(34, 32)
        Me.lbTb_helpcom1_A.Name = "lbTb_helpcom1_A"
        Me.lbTb_helpcom1_A.NTSDbField = ""
        Me.lbTb_helpcom1_A.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom1_A.TabIndex = 68
        Me.lbTb_helpcom1_A.Text = "Descr. valore 1"
        Me.lbTb_helpcom1_A.Tooltip = ""
        Me.lbTb_helpcom1_A.UseMnemonic = False
        'edTb_helpcom2_E
        Me.edTb_helpcom2_E.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom2_E.Location = New System.Drawing.Point(120, 278)
        Me.edTb_helpcom2_E.Name = "edTb_helpcom2_E"
        Me.edTb_helpcom2_E.NTSDbField = ""
        Me.edTb_helpcom2_E.NTSForzaVisZoom = False
        Me.edTb_helpcom2_E.NTSOldValue = ""
        Me.edTb_helpcom2_E.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom2_E.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom2_E.Properties.AutoHeight = False
        Me.edTb_helpcom2_E.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom2_E.Properties.MaxLength = 65536
        Me.edTb_helpcom2_E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom2_E.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom2_E.TabIndex = 60
        'edTb_helpcom1_L
        Me.edTb_helpcom1_L.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_L.Location = New System.Drawing.Point(451, 125)
        Me.edTb_helpcom1_L.Name = "edTb_helpcom1_L"
        Me.edTb_helpcom1_L.NTSDbField = ""
        Me.edTb_helpcom1_L.NTSForzaVisZoom = False
        Me.edTb_helpcom1_L.NTSOldValue = ""
        Me.edTb_helpcom1_L.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_L.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_L.Properties.AutoHeight = False
        Me.edTb_helpcom1_L.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_L.Properties.MaxLength = 65536
        Me.edTb_helpcom1_L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_L.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_L.TabIndex = 61
        'edTb_helpcom2_D
        Me.edTb_helpcom2_D.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom2_D.Location = New System.Drawing.Point(120, 254)
        Me.edTb_helpcom2_D.Name = "edTb_helpcom2_D"
        Me.edTb_helpcom2_D.NTSDbField = ""
        Me.edTb_helpcom2_D.NTSForzaVisZoom = False
        Me.edTb_helpcom2_D.NTSOldValue = ""
        Me.edTb_helpcom2_D.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom2_D.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom2_D.Properties.AutoHeight = False
        Me.edTb_helpcom2_D.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom2_D.Properties.MaxLength = 65536
        Me.edTb_helpcom2_D.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom2_D.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom2_D.TabIndex = 54
        'edTb_helpcom1_E
        Me.edTb_helpcom1_E.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_E.Location = New System.Drawing.Point(120, 125)
        Me.edTb_helpcom1_E.Name = "edTb_helpcom1_E"
        Me.edTb_helpcom1_E.NTSDbField = ""
        Me.edTb_helpcom1_E.NTSForzaVisZoom = False
        Me.edTb_helpcom1_E.NTSOldValue = ""
        Me.edTb_helpcom1_E.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_E.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_E.Properties.AutoHeight = False
        Me.edTb_helpcom1_E.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_E.Properties.MaxLength = 65536
        Me.edTb_helpcom1_E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_E.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_E.TabIndex = 60
        'edTb_helpcom1_D
        Me.edTb_helpcom1_D.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_D.Location = New System.Drawing.Point(120, 101)
        Me.edTb_helpcom1_D.Name = "edTb_helpcom1_D"
        Me.edTb_helpcom1_D.NTSDbField = ""
        Me.edTb_helpcom1_D.NTSForzaVisZoom = False
        Me.edTb_helpcom1_D.NTSOldValue = ""
        Me.edTb_helpcom1_D.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_D.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_D.Properties.AutoHeight = False
        Me.edTb_helpcom1_D.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_D.Properties.MaxLength = 65536
        Me.edTb_helpcom1_D.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_D.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_D.TabIndex = 54
        'edTb_helpcom2_B
        Me.edTb_helpcom2_B.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom2_B.Location = New System.Drawing.Point(120, 206)
        Me.edTb_helpcom2_B.Name = "edTb_helpcom2_B"
        Me.edTb_helpcom2_B.NTSDbField = ""
        Me.edTb_helpcom2_B.NTSForzaVisZoom = False
        Me.edTb_helpcom2_B.NTSOldValue = ""
        Me.edTb_helpcom2_B.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom2_B.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom2_B.Properties.AutoHeight = False
        Me.edTb_helpcom2_B.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom2_B.Properties.MaxLength = 65536
        Me.edTb_helpcom2_B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom2_B.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom2_B.TabIndex = 52
        'edTb_helpcom1_H
        Me.edTb_helpcom1_H.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_H.Location = New System.Drawing.Point(451, 77)
        Me.edTb_helpcom1_H.Name = "edTb_helpcom1_H"
        Me.edTb_helpcom1_H.NTSDbField = ""
        Me.edTb_helpcom1_H.NTSForzaVisZoom = False
        Me.edTb_helpcom1_H.NTSOldValue = ""
        Me.edTb_helpcom1_H.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_H.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_H.Properties.AutoHeight = False
        Me.edTb_helpcom1_H.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_H.Properties.MaxLength = 65536
        Me.edTb_helpcom1_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_H.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_H.TabIndex = 55
        'edTb_helpcom1_B
        Me.edTb_helpcom1_B.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_B.Location = New System.Drawing.Point(120, 53)
        Me.edTb_helpcom1_B.Name = "edTb_helpcom1_B"
        Me.edTb_helpcom1_B.NTSDbField = ""
        Me.edTb_helpcom1_B.NTSForzaVisZoom = False
        Me.edTb_helpcom1_B.NTSOldValue = ""
        Me.edTb_helpcom1_B.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_B.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_B.Properties.AutoHeight = False
        Me.edTb_helpcom1_B.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_B.Properties.MaxLength = 65536
        Me.edTb_helpcom1_B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_B.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_B.TabIndex = 52
        'edTb_helpcom2_C
        Me.edTb_helpcom2_C.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom2_C.Location = New System.Drawing.Point(120, 230)
        Me.edTb_helpcom2_C.Name = "edTb_helpcom2_C"
        Me.edTb_helpcom2_C.NTSDbField = ""
        Me.edTb_helpcom2_C.NTSForzaVisZoom = False
        Me.edTb_helpcom2_C.NTSOldValue = ""
        Me.edTb_helpcom2_C.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom2_C.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom2_C.Properties.AutoHeight = False
        Me.edTb_helpcom2_C.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom2_C.Properties.MaxLength = 65536
        Me.edTb_helpcom2_C.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom2_C.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom2_C.TabIndex = 56
        'edTb_helpcom1_I
        Me.edTb_helpcom1_I.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_I.Location = New System.Drawing.Point(451, 101)
        Me.edTb_helpcom1_I.Name = "edTb_helpcom1_I"
        Me.edTb_helpcom1_I.NTSDbField = ""
        Me.edTb_helpcom1_I.NTSForzaVisZoom = False
        Me.edTb_helpcom1_I.NTSOldValue = ""
        Me.edTb_helpcom1_I.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_I.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_I.Properties.AutoHeight = False
        Me.edTb_helpcom1_I.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_I.Properties.MaxLength = 65536
        Me.edTb_helpcom1_I.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_I.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_I.TabIndex = 53
        'edTb_helpcom1_C
        Me.edTb_helpcom1_C.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_C.Location = New System.Drawing.Point(120, 77)
        Me.edTb_helpcom1_C.Name = "edTb_helpcom1_C"
        Me.edTb_helpcom1_C.NTSDbField = ""
        Me.edTb_helpcom1_C.NTSForzaVisZoom = False
        Me.edTb_helpcom1_C.NTSOldValue = ""
        Me.edTb_helpcom1_C.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_C.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_C.Properties.AutoHeight = False
        Me.edTb_helpcom1_C.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_C.Properties.MaxLength = 65536
        Me.edTb_helpcom1_C.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_C.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_C.TabIndex = 56
        'edTb_helpcom2_A
        Me.edTb_helpcom2_A.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom2_A.Location = New System.Drawing.Point(120, 182)
        Me.edTb_helpcom2_A.Name = "edTb_helpcom2_A"
        Me.edTb_helpcom2_A.NTSDbField = ""
        Me.edTb_helpcom2_A.NTSForzaVisZoom = False
        Me.edTb_helpcom2_A.NTSOldValue = ""
        Me.edTb_helpcom2_A.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom2_A.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom2_A.Properties.AutoHeight = False
        Me.edTb_helpcom2_A.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom2_A.Properties.MaxLength = 65536
        Me.edTb_helpcom2_A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom2_A.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom2_A.TabIndex = 59
        'edTb_helpcom1_G
        Me.edTb_helpcom1_G.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_helpcom1_G.Location = New System.Drawing.Point(451, 53)
        Me.edTb_helpcom1_G.Name = "edTb_helpcom1_G"
        Me.edTb_helpcom1_G.NTSDbField = ""
        Me.edTb_helpcom1_G.NTSForzaVisZoom = False
        Me.edTb_helpcom1_G.NTSOldValue = ""
        Me.edTb_helpcom1_G.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_G.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_G.Properties.AutoHeight = False
        Me.edTb_helpcom1_G.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_G.Properties.MaxLength = 65536
        Me.edTb_helpcom1_G.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_G.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_G.TabIndex = 58
        'edTb_helpcom1_A
        Me.edTb_helpcom1_A.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_A.Location = New System.Drawing.Point(120, 29)
        Me.edTb_helpcom1_A.Name = "edTb_helpcom1_A"
        Me.edTb_helpcom1_A.NTSDbField = ""
        Me.edTb_helpcom1_A.NTSForzaVisZoom = False
        Me.edTb_helpcom1_A.NTSOldValue = ""
        Me.edTb_helpcom1_A.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_A.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_A.Properties.AutoHeight = False
        Me.edTb_helpcom1_A.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_A.Properties.MaxLength = 65536
        Me.edTb_helpcom1_A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_A.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_A.TabIndex = 59
        'edTb_helpcom1_F
        Me.edTb_helpcom1_F.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom1_F.Location = New System.Drawing.Point(451, 29)
        Me.edTb_helpcom1_F.Name = "edTb_helpcom1_F"
        Me.edTb_helpcom1_F.NTSDbField = ""
        Me.edTb_helpcom1_F.NTSForzaVisZoom = False
        Me.edTb_helpcom1_F.NTSOldValue = ""
        Me.edTb_helpcom1_F.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom1_F.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom1_F.Properties.AutoHeight = False
        Me.edTb_helpcom1_F.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom1_F.Properties.MaxLength = 65536
        Me.edTb_helpcom1_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom1_F.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom1_F.TabIndex = 57
        'NtsTabPage5
        Me.NtsTabPage5.AllowDrop = True
        Me.NtsTabPage5.Controls.Add(Me.pnAext5)
        Me.NtsTabPage5.Enable = True
        Me.NtsTabPage5.Name = "NtsTabPage5"
        Me.NtsTabPage5.Size = New System.Drawing.Size(685, 352)
        Me.NtsTabPage5.Text = "Pagina 5"
        'pnAext5
        Me.pnAext5.AllowDrop = True
        Me.pnAext5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAext5.Appearance.Options.UseBackColor = True
        Me.pnAext5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAext5.Controls.Add(Me.lbTb_combo3)
        Me.pnAext5.Controls.Add(Me.edTb_combo3)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_V)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_L)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_Q)
    End Sub

#End Region

End Class
