Imports SytaVan.CORE
Imports System.Data.SqlClient

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository


Partial Public Class FRM__AEXT
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato dalla Progettazione Web Form "

    Private Sub InitializeComponentPart5()
        ' 
        'pnAext5
        ' 
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_E)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_U)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_I)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_P)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_D)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_T)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_H)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_O)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_C)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_S)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_G)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_N)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_B)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_R)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_F)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_V)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_M)
        Me.pnAext5.Controls.Add(Me.lbTb_helpcom3_A)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_Q)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_L)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_E)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_P)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_T)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_D)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_H)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_N)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_U)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_B)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_I)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_O)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_S)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_C)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_G)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_M)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_R)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_A)
        Me.pnAext5.Controls.Add(Me.edTb_helpcom3_F)
        Me.pnAext5.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAext5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAext5.Location = New System.Drawing.Point(0, 0)
        Me.pnAext5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnAext5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnAext5.Name = "pnAext5"
        Me.pnAext5.NTSActiveTrasparency = True
        Me.pnAext5.Size = New System.Drawing.Size(685, 352)
        Me.pnAext5.TabIndex = 1
        Me.pnAext5.Text = "NtsPanel1"
        '
        'lbTb_combo3
        '
        Me.lbTb_combo3.AutoSize = True
        Me.lbTb_combo3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_combo3.Location = New System.Drawing.Point(9, 8)
        Me.lbTb_combo3.Name = "lbTb_combo3"
        Me.lbTb_combo3.NTSDbField = ""
        Me.lbTb_combo3.Size = New System.Drawing.Size(83, 13)
        Me.lbTb_combo3.TabIndex = 95
        Me.lbTb_combo3.Text = "Campo combo 3"
        Me.lbTb_combo3.Tooltip = ""
        Me.lbTb_combo3.UseMnemonic = False
        '
        'edTb_combo3
        '
        Me.edTb_combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_combo3.Location = New System.Drawing.Point(94, 5)
        Me.edTb_combo3.Name = "edTb_combo3"
        Me.edTb_combo3.NTSDbField = ""
        Me.edTb_combo3.NTSForzaVisZoom = False
        Me.edTb_combo3.NTSOldValue = ""
        Me.edTb_combo3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_combo3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_combo3.Properties.AutoHeight = False
        Me.edTb_combo3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_combo3.Properties.MaxLength = 65536
        Me.edTb_combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_combo3.Size = New System.Drawing.Size(200, 20)
        Me.edTb_combo3.TabIndex = 94
        '
        'lbTb_helpcom3_V
        '
        Me.lbTb_helpcom3_V.AutoSize = True
        Me.lbTb_helpcom3_V.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_V.Location = New System.Drawing.Point(371, 248)
        Me.lbTb_helpcom3_V.Name = "lbTb_helpcom3_V"
        Me.lbTb_helpcom3_V.NTSDbField = ""
        Me.lbTb_helpcom3_V.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_V.TabIndex = 87
        Me.lbTb_helpcom3_V.Text = "Descr. valore 20"
        Me.lbTb_helpcom3_V.Tooltip = ""
        Me.lbTb_helpcom3_V.UseMnemonic = False
        '
        'lbTb_helpcom3_L
        '
        Me.lbTb_helpcom3_L.AutoSize = True
        Me.lbTb_helpcom3_L.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_L.Location = New System.Drawing.Point(28, 248)
        Me.lbTb_helpcom3_L.Name = "lbTb_helpcom3_L"
        Me.lbTb_helpcom3_L.NTSDbField = ""
        Me.lbTb_helpcom3_L.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_L.TabIndex = 87
        Me.lbTb_helpcom3_L.Text = "Descr. valore 10"
        Me.lbTb_helpcom3_L.Tooltip = ""
        Me.lbTb_helpcom3_L.UseMnemonic = False
        '
        'lbTb_helpcom3_Q
        '
        Me.lbTb_helpcom3_Q.AutoSize = True
        Me.lbTb_helpcom3_Q.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_Q.Location = New System.Drawing.Point(371, 128)
        Me.lbTb_helpcom3_Q.Name = "lbTb_helpcom3_Q"
        Me.lbTb_helpcom3_Q.NTSDbField = ""
        Me.lbTb_helpcom3_Q.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_Q.TabIndex = 88
        Me.lbTb_helpcom3_Q.Text = "Descr. valore 15"
        Me.lbTb_helpcom3_Q.Tooltip = ""
        Me.lbTb_helpcom3_Q.UseMnemonic = False
        '
        'lbTb_helpcom3_E
        '
        Me.lbTb_helpcom3_E.AutoSize = True
        Me.lbTb_helpcom3_E.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_E.Location = New System.Drawing.Point(28, 128)
        Me.lbTb_helpcom3_E.Name = "lbTb_helpcom3_E"
        Me.lbTb_helpcom3_E.NTSDbField = ""
        Me.lbTb_helpcom3_E.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_E.TabIndex = 88
        Me.lbTb_helpcom3_E.Text = "Descr. valore 5"
        Me.lbTb_helpcom3_E.Tooltip = ""
        Me.lbTb_helpcom3_E.UseMnemonic = False
        '
        'lbTb_helpcom3_U
        '
        Me.lbTb_helpcom3_U.AutoSize = True
        Me.lbTb_helpcom3_U.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_U.Location = New System.Drawing.Point(371, 224)
        Me.lbTb_helpcom3_U.Name = "lbTb_helpcom3_U"
        Me.lbTb_helpcom3_U.NTSDbField = ""
        Me.lbTb_helpcom3_U.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_U.TabIndex = 86
        Me.lbTb_helpcom3_U.Text = "Descr. valore 19"
        Me.lbTb_helpcom3_U.Tooltip = ""
        Me.lbTb_helpcom3_U.UseMnemonic = False
        '
        'lbTb_helpcom3_I
        '
        Me.lbTb_helpcom3_I.AutoSize = True
        Me.lbTb_helpcom3_I.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_I.Location = New System.Drawing.Point(28, 224)
        Me.lbTb_helpcom3_I.Name = "lbTb_helpcom3_I"
        Me.lbTb_helpcom3_I.NTSDbField = ""
        Me.lbTb_helpcom3_I.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_I.TabIndex = 86
        Me.lbTb_helpcom3_I.Text = "Descr. valore 9"
        Me.lbTb_helpcom3_I.Tooltip = ""
        Me.lbTb_helpcom3_I.UseMnemonic = False
        '
        'lbTb_helpcom3_P
        '
        Me.lbTb_helpcom3_P.AutoSize = True
        Me.lbTb_helpcom3_P.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_P.Location = New System.Drawing.Point(371, 104)
        Me.lbTb_helpcom3_P.Name = "lbTb_helpcom3_P"
        Me.lbTb_helpcom3_P.NTSDbField = ""
        Me.lbTb_helpcom3_P.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_P.TabIndex = 84
        Me.lbTb_helpcom3_P.Text = "Descr. valore 14"
        Me.lbTb_helpcom3_P.Tooltip = ""
        Me.lbTb_helpcom3_P.UseMnemonic = False
        '
        'lbTb_helpcom3_D
        '
        Me.lbTb_helpcom3_D.AutoSize = True
        Me.lbTb_helpcom3_D.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_D.Location = New System.Drawing.Point(28, 104)
        Me.lbTb_helpcom3_D.Name = "lbTb_helpcom3_D"
        Me.lbTb_helpcom3_D.NTSDbField = ""
        Me.lbTb_helpcom3_D.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_D.TabIndex = 84
        Me.lbTb_helpcom3_D.Text = "Descr. valore 4"
        Me.lbTb_helpcom3_D.Tooltip = ""
        Me.lbTb_helpcom3_D.UseMnemonic = False
        '
        'lbTb_helpcom3_T
        '
        Me.lbTb_helpcom3_T.AutoSize = True
        Me.lbTb_helpcom3_T.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_T.Location = New System.Drawing.Point(371, 200)
        Me.lbTb_helpcom3_T.Name = "lbTb_helpcom3_T"
        Me.lbTb_helpcom3_T.NTSDbField = ""
        Me.lbTb_helpcom3_T.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_T.TabIndex = 85
        Me.lbTb_helpcom3_T.Text = "Descr. valore 18"
        Me.lbTb_helpcom3_T.Tooltip = ""
        Me.lbTb_helpcom3_T.UseMnemonic = False
        '
        'lbTb_helpcom3_H
        '
        Me.lbTb_helpcom3_H.AutoSize = True
        Me.lbTb_helpcom3_H.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_H.Location = New System.Drawing.Point(28, 200)
        Me.lbTb_helpcom3_H.Name = "lbTb_helpcom3_H"
        Me.lbTb_helpcom3_H.NTSDbField = ""
        Me.lbTb_helpcom3_H.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_H.TabIndex = 85
        Me.lbTb_helpcom3_H.Text = "Descr. valore 8"
        Me.lbTb_helpcom3_H.Tooltip = ""
        Me.lbTb_helpcom3_H.UseMnemonic = False
        '
        'lbTb_helpcom3_O
        '
        Me.lbTb_helpcom3_O.AutoSize = True
        Me.lbTb_helpcom3_O.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_O.Location = New System.Drawing.Point(371, 80)
        Me.lbTb_helpcom3_O.Name = "lbTb_helpcom3_O"
        Me.lbTb_helpcom3_O.NTSDbField = ""
        Me.lbTb_helpcom3_O.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_O.TabIndex = 92
        Me.lbTb_helpcom3_O.Text = "Descr. valore 13"
        Me.lbTb_helpcom3_O.Tooltip = ""
        Me.lbTb_helpcom3_O.UseMnemonic = False
        '
        'lbTb_helpcom3_C
        '
        Me.lbTb_helpcom3_C.AutoSize = True
        Me.lbTb_helpcom3_C.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_C.Location = New System.Drawing.Point(28, 80)
        Me.lbTb_helpcom3_C.Name = "lbTb_helpcom3_C"
        Me.lbTb_helpcom3_C.NTSDbField = ""
        Me.lbTb_helpcom3_C.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_C.TabIndex = 92
        Me.lbTb_helpcom3_C.Text = "Descr. valore 3"
        Me.lbTb_helpcom3_C.Tooltip = ""
        Me.lbTb_helpcom3_C.UseMnemonic = False
        '
        'lbTb_helpcom3_S
        '
        Me.lbTb_helpcom3_S.AutoSize = True
        Me.lbTb_helpcom3_S.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_S.Location = New System.Drawing.Point(371, 176)
        Me.lbTb_helpcom3_S.Name = "lbTb_helpcom3_S"
        Me.lbTb_helpcom3_S.NTSDbField = ""
        Me.lbTb_helpcom3_S.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_S.TabIndex = 93
        Me.lbTb_helpcom3_S.Text = "Descr. valore 17"
        Me.lbTb_helpcom3_S.Tooltip = ""
        Me.lbTb_helpcom3_S.UseMnemonic = False
        '
        'lbTb_helpcom3_G
        '
        Me.lbTb_helpcom3_G.AutoSize = True
        Me.lbTb_helpcom3_G.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_G.Location = New System.Drawing.Point(28, 176)
        Me.lbTb_helpcom3_G.Name = "lbTb_helpcom3_G"
        Me.lbTb_helpcom3_G.NTSDbField = ""
        Me.lbTb_helpcom3_G.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_G.TabIndex = 93
        Me.lbTb_helpcom3_G.Text = "Descr. valore 7"
        Me.lbTb_helpcom3_G.Tooltip = ""
        Me.lbTb_helpcom3_G.UseMnemonic = False
        '
        'lbTb_helpcom3_N
        '
        Me.lbTb_helpcom3_N.AutoSize = True
        Me.lbTb_helpcom3_N.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_N.Location = New System.Drawing.Point(371, 56)
        Me.lbTb_helpcom3_N.Name = "lbTb_helpcom3_N"
        Me.lbTb_helpcom3_N.NTSDbField = ""
        Me.lbTb_helpcom3_N.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_N.TabIndex = 91
        Me.lbTb_helpcom3_N.Text = "Descr. valore 12"
        Me.lbTb_helpcom3_N.Tooltip = ""
        Me.lbTb_helpcom3_N.UseMnemonic = False
        '
        'lbTb_helpcom3_B
        '
        Me.lbTb_helpcom3_B.AutoSize = True
        Me.lbTb_helpcom3_B.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_B.Location = New System.Drawing.Point(28, 56)
        Me.lbTb_helpcom3_B.Name = "lbTb_helpcom3_B"
        Me.lbTb_helpcom3_B.NTSDbField = ""
        Me.lbTb_helpcom3_B.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_B.TabIndex = 91
        Me.lbTb_helpcom3_B.Text = "Descr. valore 2"
        Me.lbTb_helpcom3_B.Tooltip = ""
        Me.lbTb_helpcom3_B.UseMnemonic = False
        '
        'lbTb_helpcom3_R
        '
        Me.lbTb_helpcom3_R.AutoSize = True
        Me.lbTb_helpcom3_R.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_R.Location = New System.Drawing.Point(371, 152)
        Me.lbTb_helpcom3_R.Name = "lbTb_helpcom3_R"
        Me.lbTb_helpcom3_R.NTSDbField = ""
        Me.lbTb_helpcom3_R.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_R.TabIndex = 89
        Me.lbTb_helpcom3_R.Text = "Descr. valore 16"
        Me.lbTb_helpcom3_R.Tooltip = ""
        Me.lbTb_helpcom3_R.UseMnemonic = False
        '
        'lbTb_helpcom3_F
        '
        Me.lbTb_helpcom3_F.AutoSize = True
        Me.lbTb_helpcom3_F.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_F.Location = New System.Drawing.Point(28, 152)
        Me.lbTb_helpcom3_F.Name = "lbTb_helpcom3_F"
        Me.lbTb_helpcom3_F.NTSDbField = ""
        Me.lbTb_helpcom3_F.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_F.TabIndex = 89
        Me.lbTb_helpcom3_F.Text = "Descr. valore 6"
        Me.lbTb_helpcom3_F.Tooltip = ""
        Me.lbTb_helpcom3_F.UseMnemonic = False
        '
        'edTb_helpcom3_V
        '
        Me.edTb_helpcom3_V.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_V.Location = New System.Drawing.Point(463, 245)
        Me.edTb_helpcom3_V.Name = "edTb_helpcom3_V"
        Me.edTb_helpcom3_V.NTSDbField = ""
        Me.edTb_helpcom3_V.NTSForzaVisZoom = False
        Me.edTb_helpcom3_V.NTSOldValue = ""
        Me.edTb_helpcom3_V.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_V.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_V.Properties.AutoHeight = False
        Me.edTb_helpcom3_V.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_V.Properties.MaxLength = 65536
        Me.edTb_helpcom3_V.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_V.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_V.TabIndex = 83
        '
        'lbTb_helpcom3_M
        '
        Me.lbTb_helpcom3_M.AutoSize = True
        Me.lbTb_helpcom3_M.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_M.Location = New System.Drawing.Point(371, 32)
        Me.lbTb_helpcom3_M.Name = "lbTb_helpcom3_M"
        Me.lbTb_helpcom3_M.NTSDbField = ""
        Me.lbTb_helpcom3_M.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_helpcom3_M.TabIndex = 90
        Me.lbTb_helpcom3_M.Text = "Descr. valore 11"
        Me.lbTb_helpcom3_M.Tooltip = ""
        Me.lbTb_helpcom3_M.UseMnemonic = False
        '
        'lbTb_helpcom3_A
        '
        Me.lbTb_helpcom3_A.AutoSize = True
        Me.lbTb_helpcom3_A.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helpcom3_A.Location = New System.Drawing.Point(28, 32)
        Me.lbTb_helpcom3_A.Name = "lbTb_helpcom3_A"
        Me.lbTb_helpcom3_A.NTSDbField = ""
        Me.lbTb_helpcom3_A.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_helpcom3_A.TabIndex = 90
        Me.lbTb_helpcom3_A.Text = "Descr. valore 1"
        Me.lbTb_helpcom3_A.Tooltip = ""
        Me.lbTb_helpcom3_A.UseMnemonic = False
        '
        'edTb_helpcom3_Q
        '
        Me.edTb_helpcom3_Q.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_Q.Location = New System.Drawing.Point(463, 125)
        Me.edTb_helpcom3_Q.Name = "edTb_helpcom3_Q"
        Me.edTb_helpcom3_Q.NTSDbField = ""
        Me.edTb_helpcom3_Q.NTSForzaVisZoom = False
        Me.edTb_helpcom3_Q.NTSOldValue = ""
        Me.edTb_helpcom3_Q.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_Q.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_Q.Properties.AutoHeight = False
        Me.edTb_helpcom3_Q.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_Q.Properties.MaxLength = 65536
        Me.edTb_helpcom3_Q.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_Q.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_Q.TabIndex = 82
        '
        'edTb_helpcom3_L
        '
        Me.edTb_helpcom3_L.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_L.Location = New System.Drawing.Point(120, 245)
        Me.edTb_helpcom3_L.Name = "edTb_helpcom3_L"
        Me.edTb_helpcom3_L.NTSDbField = ""
        Me.edTb_helpcom3_L.NTSForzaVisZoom = False
        Me.edTb_helpcom3_L.NTSOldValue = ""
        Me.edTb_helpcom3_L.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_L.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_L.Properties.AutoHeight = False
        Me.edTb_helpcom3_L.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_L.Properties.MaxLength = 65536
        Me.edTb_helpcom3_L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_L.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_L.TabIndex = 83
        '
        'edTb_helpcom3_E
        '
        Me.edTb_helpcom3_E.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_E.Location = New System.Drawing.Point(120, 125)
        Me.edTb_helpcom3_E.Name = "edTb_helpcom3_E"
        Me.edTb_helpcom3_E.NTSDbField = ""
        Me.edTb_helpcom3_E.NTSForzaVisZoom = False
        Me.edTb_helpcom3_E.NTSOldValue = ""
        Me.edTb_helpcom3_E.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_E.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_E.Properties.AutoHeight = False
        Me.edTb_helpcom3_E.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_E.Properties.MaxLength = 65536
        Me.edTb_helpcom3_E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_E.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_E.TabIndex = 82
        '
        'edTb_helpcom3_P
        '
        Me.edTb_helpcom3_P.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_P.Location = New System.Drawing.Point(463, 101)
        Me.edTb_helpcom3_P.Name = "edTb_helpcom3_P"
        Me.edTb_helpcom3_P.NTSDbField = ""
        Me.edTb_helpcom3_P.NTSForzaVisZoom = False
        Me.edTb_helpcom3_P.NTSOldValue = ""
        Me.edTb_helpcom3_P.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_P.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_P.Properties.AutoHeight = False
        Me.edTb_helpcom3_P.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_P.Properties.MaxLength = 65536
        Me.edTb_helpcom3_P.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_P.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_P.TabIndex = 76
        '
        'edTb_helpcom3_T
        '
        Me.edTb_helpcom3_T.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_T.Location = New System.Drawing.Point(463, 197)
        Me.edTb_helpcom3_T.Name = "edTb_helpcom3_T"
        Me.edTb_helpcom3_T.NTSDbField = ""
        Me.edTb_helpcom3_T.NTSForzaVisZoom = False
        Me.edTb_helpcom3_T.NTSOldValue = ""
        Me.edTb_helpcom3_T.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_T.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_T.Properties.AutoHeight = False
        Me.edTb_helpcom3_T.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_T.Properties.MaxLength = 65536
        Me.edTb_helpcom3_T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_T.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_T.TabIndex = 77
        '
        'edTb_helpcom3_D
        '
        Me.edTb_helpcom3_D.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_D.Location = New System.Drawing.Point(120, 101)
        Me.edTb_helpcom3_D.Name = "edTb_helpcom3_D"
        Me.edTb_helpcom3_D.NTSDbField = ""
        Me.edTb_helpcom3_D.NTSForzaVisZoom = False
        Me.edTb_helpcom3_D.NTSOldValue = ""
        Me.edTb_helpcom3_D.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_D.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_D.Properties.AutoHeight = False
        Me.edTb_helpcom3_D.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_D.Properties.MaxLength = 65536
        Me.edTb_helpcom3_D.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_D.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_D.TabIndex = 76
        '
        'edTb_helpcom3_H
        '
        Me.edTb_helpcom3_H.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_H.Location = New System.Drawing.Point(120, 197)
        Me.edTb_helpcom3_H.Name = "edTb_helpcom3_H"
        Me.edTb_helpcom3_H.NTSDbField = ""
        Me.edTb_helpcom3_H.NTSForzaVisZoom = False
        Me.edTb_helpcom3_H.NTSOldValue = ""
        Me.edTb_helpcom3_H.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_H.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_H.Properties.AutoHeight = False
        Me.edTb_helpcom3_H.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_H.Properties.MaxLength = 65536
        Me.edTb_helpcom3_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_H.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_H.TabIndex = 77
        '
        'edTb_helpcom3_N
        '
        Me.edTb_helpcom3_N.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_N.Location = New System.Drawing.Point(463, 53)
        Me.edTb_helpcom3_N.Name = "edTb_helpcom3_N"
        Me.edTb_helpcom3_N.NTSDbField = ""
        Me.edTb_helpcom3_N.NTSForzaVisZoom = False
        Me.edTb_helpcom3_N.NTSOldValue = ""
        Me.edTb_helpcom3_N.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_N.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_N.Properties.AutoHeight = False
        Me.edTb_helpcom3_N.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_N.Properties.MaxLength = 65536
        Me.edTb_helpcom3_N.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_N.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_N.TabIndex = 74
        '
        'edTb_helpcom3_U
        '
        Me.edTb_helpcom3_U.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_U.Location = New System.Drawing.Point(463, 221)
        Me.edTb_helpcom3_U.Name = "edTb_helpcom3_U"
        Me.edTb_helpcom3_U.NTSDbField = ""
        Me.edTb_helpcom3_U.NTSForzaVisZoom = False
        Me.edTb_helpcom3_U.NTSOldValue = ""
        Me.edTb_helpcom3_U.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_U.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_U.Properties.AutoHeight = False
        Me.edTb_helpcom3_U.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_U.Properties.MaxLength = 65536
        Me.edTb_helpcom3_U.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_U.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_U.TabIndex = 75
        '
        'edTb_helpcom3_B
        '
        Me.edTb_helpcom3_B.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_B.Location = New System.Drawing.Point(120, 53)
        Me.edTb_helpcom3_B.Name = "edTb_helpcom3_B"
        Me.edTb_helpcom3_B.NTSDbField = ""
        Me.edTb_helpcom3_B.NTSForzaVisZoom = False
        Me.edTb_helpcom3_B.NTSOldValue = ""
        Me.edTb_helpcom3_B.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_B.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_B.Properties.AutoHeight = False
        Me.edTb_helpcom3_B.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_B.Properties.MaxLength = 65536
        Me.edTb_helpcom3_B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_B.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_B.TabIndex = 74
        '
        'edTb_helpcom3_I
        '
        Me.edTb_helpcom3_I.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_I.Location = New System.Drawing.Point(120, 221)
        Me.edTb_helpcom3_I.Name = "edTb_helpcom3_I"
        Me.edTb_helpcom3_I.NTSDbField = ""
        Me.edTb_helpcom3_I.NTSForzaVisZoom = False
        Me.edTb_helpcom3_I.NTSOldValue = ""
        Me.edTb_helpcom3_I.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_I.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_I.Properties.AutoHeight = False
        Me.edTb_helpcom3_I.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_I.Properties.MaxLength = 65536
        Me.edTb_helpcom3_I.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_I.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_I.TabIndex = 75
        '
        'edTb_helpcom3_O
        '
        Me.edTb_helpcom3_O.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_O.Location = New System.Drawing.Point(463, 77)
        Me.edTb_helpcom3_O.Name = "edTb_helpcom3_O"
        Me.edTb_helpcom3_O.NTSDbField = ""
        Me.edTb_helpcom3_O.NTSForzaVisZoom = False
        Me.edTb_helpcom3_O.NTSOldValue = ""
        Me.edTb_helpcom3_O.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_O.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_O.Properties.AutoHeight = False
        Me.edTb_helpcom3_O.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_O.Properties.MaxLength = 65536
        Me.edTb_helpcom3_O.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_O.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_O.TabIndex = 78
        '
        'edTb_helpcom3_S
        '
        Me.edTb_helpcom3_S.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_S.Location = New System.Drawing.Point(463, 173)
        Me.edTb_helpcom3_S.Name = "edTb_helpcom3_S"
        Me.edTb_helpcom3_S.NTSDbField = ""
        Me.edTb_helpcom3_S.NTSForzaVisZoom = False
        Me.edTb_helpcom3_S.NTSOldValue = ""
        Me.edTb_helpcom3_S.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_S.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_S.Properties.AutoHeight = False
        Me.edTb_helpcom3_S.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_S.Properties.MaxLength = 65536
        Me.edTb_helpcom3_S.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_S.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_S.TabIndex = 80
        '
        'edTb_helpcom3_C
        '
        Me.edTb_helpcom3_C.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_C.Location = New System.Drawing.Point(120, 77)
        Me.edTb_helpcom3_C.Name = "edTb_helpcom3_C"
        Me.edTb_helpcom3_C.NTSDbField = ""
        Me.edTb_helpcom3_C.NTSForzaVisZoom = False
        Me.edTb_helpcom3_C.NTSOldValue = ""
        Me.edTb_helpcom3_C.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_C.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_C.Properties.AutoHeight = False
        Me.edTb_helpcom3_C.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_C.Properties.MaxLength = 65536
        Me.edTb_helpcom3_C.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_C.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_C.TabIndex = 78
        '
        'edTb_helpcom3_G
        '
        Me.edTb_helpcom3_G.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_G.Location = New System.Drawing.Point(120, 173)
        Me.edTb_helpcom3_G.Name = "edTb_helpcom3_G"
        Me.edTb_helpcom3_G.NTSDbField = ""
        Me.edTb_helpcom3_G.NTSForzaVisZoom = False
        Me.edTb_helpcom3_G.NTSOldValue = ""
        Me.edTb_helpcom3_G.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_G.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_G.Properties.AutoHeight = False
        Me.edTb_helpcom3_G.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_G.Properties.MaxLength = 65536
        Me.edTb_helpcom3_G.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_G.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_G.TabIndex = 80
        '
        'edTb_helpcom3_M
        '
        Me.edTb_helpcom3_M.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_M.Location = New System.Drawing.Point(463, 29)
        Me.edTb_helpcom3_M.Name = "edTb_helpcom3_M"
        Me.edTb_helpcom3_M.NTSDbField = ""
        Me.edTb_helpcom3_M.NTSForzaVisZoom = False
        Me.edTb_helpcom3_M.NTSOldValue = ""
        Me.edTb_helpcom3_M.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_M.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_M.Properties.AutoHeight = False
        Me.edTb_helpcom3_M.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_M.Properties.MaxLength = 65536
        Me.edTb_helpcom3_M.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_M.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_M.TabIndex = 81
        '
        'edTb_helpcom3_R
        '
        Me.edTb_helpcom3_R.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_R.Location = New System.Drawing.Point(463, 149)
        Me.edTb_helpcom3_R.Name = "edTb_helpcom3_R"
        Me.edTb_helpcom3_R.NTSDbField = ""
        Me.edTb_helpcom3_R.NTSForzaVisZoom = False
        Me.edTb_helpcom3_R.NTSOldValue = ""
        Me.edTb_helpcom3_R.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_R.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_R.Properties.AutoHeight = False
        Me.edTb_helpcom3_R.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_R.Properties.MaxLength = 65536
        Me.edTb_helpcom3_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_R.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_R.TabIndex = 79
        '
        'edTb_helpcom3_A
        '
        Me.edTb_helpcom3_A.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_A.Location = New System.Drawing.Point(120, 29)
        Me.edTb_helpcom3_A.Name = "edTb_helpcom3_A"
        Me.edTb_helpcom3_A.NTSDbField = ""
        Me.edTb_helpcom3_A.NTSForzaVisZoom = False
    End Sub

#End Region

End Class
