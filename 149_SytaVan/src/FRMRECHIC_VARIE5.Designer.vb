Imports SytaVan.Grid
Imports SytaVan.Gadget
Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart2()
        '
        'lb100e
        '
        Me.lb100e.BackColor = System.Drawing.Color.Transparent
        Me.lb100e.Location = New System.Drawing.Point(163, 102)
        Me.lb100e.Name = "lb100e"
        Me.lb100e.NTSDbField = ""
        Me.lb100e.Size = New System.Drawing.Size(34, 13)
        Me.lb100e.TabIndex = 18
        Me.lb100e.Text = "100 €"
        Me.lb100e.Tooltip = ""
        Me.lb100e.UseMnemonic = False
        '
        'lb2c
        '
        Me.lb2c.AutoSize = True
        Me.lb2c.BackColor = System.Drawing.Color.Transparent
        Me.lb2c.Location = New System.Drawing.Point(90, 30)
        Me.lb2c.Name = "lb2c"
        Me.lb2c.NTSDbField = ""
        Me.lb2c.Size = New System.Drawing.Size(21, 13)
        Me.lb2c.TabIndex = 21
        Me.lb2c.Text = "2 c"
        Me.lb2c.Tooltip = ""
        Me.lb2c.UseMnemonic = False
        '
        'lb200e
        '
        Me.lb200e.AutoSize = True
        Me.lb200e.BackColor = System.Drawing.Color.Transparent
        Me.lb200e.Location = New System.Drawing.Point(249, 102)
        Me.lb200e.Name = "lb200e"
        Me.lb200e.NTSDbField = ""
        Me.lb200e.Size = New System.Drawing.Size(34, 13)
        Me.lb200e.TabIndex = 19
        Me.lb200e.Text = "200 €"
        Me.lb200e.Tooltip = ""
        Me.lb200e.UseMnemonic = False
        '
        'lb1c
        '
        Me.lb1c.AutoSize = True
        Me.lb1c.BackColor = System.Drawing.Color.Transparent
        Me.lb1c.Location = New System.Drawing.Point(10, 30)
        Me.lb1c.Name = "lb1c"
        Me.lb1c.NTSDbField = ""
        Me.lb1c.Size = New System.Drawing.Size(21, 13)
        Me.lb1c.TabIndex = 20
        Me.lb1c.Text = "1 c"
        Me.lb1c.Tooltip = ""
        Me.lb1c.UseMnemonic = False
        '
        'lb500e
        '
        Me.lb500e.AutoSize = True
        Me.lb500e.BackColor = System.Drawing.Color.Transparent
        Me.lb500e.Location = New System.Drawing.Point(335, 102)
        Me.lb500e.Name = "lb500e"
        Me.lb500e.NTSDbField = ""
        Me.lb500e.Size = New System.Drawing.Size(34, 13)
        Me.lb500e.TabIndex = 19
        Me.lb500e.Text = "500 €"
        Me.lb500e.Tooltip = ""
        Me.lb500e.UseMnemonic = False
        '
        'lb10e
        '
        Me.lb10e.AutoSize = True
        Me.lb10e.BackColor = System.Drawing.Color.Transparent
        Me.lb10e.Location = New System.Drawing.Point(341, 66)
        Me.lb10e.Name = "lb10e"
        Me.lb10e.NTSDbField = ""
        Me.lb10e.Size = New System.Drawing.Size(28, 13)
        Me.lb10e.TabIndex = 15
        Me.lb10e.Text = "10 €"
        Me.lb10e.Tooltip = ""
        Me.lb10e.UseMnemonic = False
        '
        'lb5e
        '
        Me.lb5e.AutoSize = True
        Me.lb5e.BackColor = System.Drawing.Color.Transparent
        Me.lb5e.Location = New System.Drawing.Point(261, 66)
        Me.lb5e.Name = "lb5e"
        Me.lb5e.NTSDbField = ""
        Me.lb5e.Size = New System.Drawing.Size(22, 13)
        Me.lb5e.TabIndex = 14
        Me.lb5e.Text = "5 €"
        Me.lb5e.Tooltip = ""
        Me.lb5e.UseMnemonic = False
        '
        'ed1e
        '
        Me.ed1e.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ed1e.EditValue = "0"
        Me.ed1e.Location = New System.Drawing.Point(117, 58)
        Me.ed1e.Name = "ed1e"
        Me.ed1e.NTSDbField = ""
        Me.ed1e.NTSFormat = "0"
        Me.ed1e.NTSForzaVisZoom = False
        Me.ed1e.NTSOldValue = ""
        Me.ed1e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed1e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed1e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed1e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed1e.Properties.AutoHeight = False
        Me.ed1e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed1e.Properties.MaxLength = 65536
        Me.ed1e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed1e.Size = New System.Drawing.Size(40, 30)
        Me.ed1e.TabIndex = 13
        '
        'ed50c
        '
        Me.ed50c.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed50c.EditValue = "0"
        Me.ed50c.Location = New System.Drawing.Point(37, 58)
        Me.ed50c.Name = "ed50c"
        Me.ed50c.NTSDbField = ""
        Me.ed50c.NTSFormat = "0"
        Me.ed50c.NTSForzaVisZoom = False
        Me.ed50c.NTSOldValue = ""
        Me.ed50c.Properties.Appearance.Options.UseTextOptions = True
        Me.ed50c.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed50c.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed50c.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed50c.Properties.AutoHeight = False
        Me.ed50c.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed50c.Properties.MaxLength = 65536
        Me.ed50c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed50c.Size = New System.Drawing.Size(40, 30)
        Me.ed50c.TabIndex = 12
        '
        'ed20c
        '
        Me.ed20c.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed20c.EditValue = "0"
        Me.ed20c.Location = New System.Drawing.Point(375, 22)
        Me.ed20c.Name = "ed20c"
        Me.ed20c.NTSDbField = ""
        Me.ed20c.NTSFormat = "0"
        Me.ed20c.NTSForzaVisZoom = False
        Me.ed20c.NTSOldValue = ""
        Me.ed20c.Properties.Appearance.Options.UseTextOptions = True
        Me.ed20c.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed20c.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed20c.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed20c.Properties.AutoHeight = False
        Me.ed20c.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed20c.Properties.MaxLength = 65536
        Me.ed20c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed20c.Size = New System.Drawing.Size(40, 30)
        Me.ed20c.TabIndex = 11
        '
        'ed10c
        '
        Me.ed10c.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed10c.EditValue = "0"
        Me.ed10c.Location = New System.Drawing.Point(289, 22)
        Me.ed10c.Name = "ed10c"
        Me.ed10c.NTSDbField = ""
        Me.ed10c.NTSFormat = "0"
        Me.ed10c.NTSForzaVisZoom = False
        Me.ed10c.NTSOldValue = ""
        Me.ed10c.Properties.Appearance.Options.UseTextOptions = True
        Me.ed10c.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed10c.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed10c.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed10c.Properties.AutoHeight = False
        Me.ed10c.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed10c.Properties.MaxLength = 65536
        Me.ed10c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed10c.Size = New System.Drawing.Size(40, 30)
        Me.ed10c.TabIndex = 10
        '
        'ed5c
        '
        Me.ed5c.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed5c.EditValue = "0"
        Me.ed5c.Location = New System.Drawing.Point(203, 22)
        Me.ed5c.Name = "ed5c"
        Me.ed5c.NTSDbField = ""
        Me.ed5c.NTSFormat = "0"
        Me.ed5c.NTSForzaVisZoom = False
        Me.ed5c.NTSOldValue = ""
        Me.ed5c.Properties.Appearance.Options.UseTextOptions = True
        Me.ed5c.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed5c.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed5c.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed5c.Properties.AutoHeight = False
        Me.ed5c.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed5c.Properties.MaxLength = 65536
        Me.ed5c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed5c.Size = New System.Drawing.Size(40, 30)
        Me.ed5c.TabIndex = 9
        '
        'ed2c
        '
        Me.ed2c.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed2c.EditValue = "0"
        Me.ed2c.Location = New System.Drawing.Point(117, 22)
        Me.ed2c.Name = "ed2c"
        Me.ed2c.NTSDbField = ""
        Me.ed2c.NTSFormat = "0"
        Me.ed2c.NTSForzaVisZoom = False
        Me.ed2c.NTSOldValue = ""
        Me.ed2c.Properties.Appearance.Options.UseTextOptions = True
        Me.ed2c.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed2c.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed2c.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed2c.Properties.AutoHeight = False
        Me.ed2c.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed2c.Properties.MaxLength = 65536
        Me.ed2c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed2c.Size = New System.Drawing.Size(40, 30)
        Me.ed2c.TabIndex = 8
        '
        'ed1c
        '
        Me.ed1c.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed1c.EditValue = "0"
        Me.ed1c.Location = New System.Drawing.Point(37, 22)
        Me.ed1c.Name = "ed1c"
        Me.ed1c.NTSDbField = ""
        Me.ed1c.NTSFormat = "0"
        Me.ed1c.NTSForzaVisZoom = False
        Me.ed1c.NTSOldValue = ""
        Me.ed1c.Properties.Appearance.Options.UseTextOptions = True
        Me.ed1c.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed1c.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed1c.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed1c.Properties.AutoHeight = False
        Me.ed1c.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed1c.Properties.MaxLength = 65536
        Me.ed1c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed1c.Size = New System.Drawing.Size(40, 30)
        Me.ed1c.TabIndex = 7
        '
        'ed10e
        '
        Me.ed10e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed10e.EditValue = "0"
        Me.ed10e.Location = New System.Drawing.Point(375, 58)
        Me.ed10e.Name = "ed10e"
        Me.ed10e.NTSDbField = ""
        Me.ed10e.NTSFormat = "0"
        Me.ed10e.NTSForzaVisZoom = False
        Me.ed10e.NTSOldValue = ""
        Me.ed10e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed10e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed10e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed10e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed10e.Properties.AutoHeight = False
        Me.ed10e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed10e.Properties.MaxLength = 65536
        Me.ed10e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed10e.Size = New System.Drawing.Size(40, 30)
        Me.ed10e.TabIndex = 1
        '
        'ed5e
        '
        Me.ed5e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed5e.EditValue = "0"
        Me.ed5e.Location = New System.Drawing.Point(289, 58)
        Me.ed5e.Name = "ed5e"
        Me.ed5e.NTSDbField = ""
        Me.ed5e.NTSFormat = "0"
        Me.ed5e.NTSForzaVisZoom = False
        Me.ed5e.NTSOldValue = ""
        Me.ed5e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed5e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed5e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed5e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed5e.Properties.AutoHeight = False
        Me.ed5e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.ed5e.Properties.MaxLength = 65536
        Me.ed5e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed5e.Size = New System.Drawing.Size(40, 30)
        Me.ed5e.TabIndex = 0
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.lbXx_totale)
        Me.pnRight.Controls.Add(Me.lbTotaleInCassa)
        Me.pnRight.Controls.Add(Me.cmdDiviso)
        Me.pnRight.Controls.Add(Me.cmdPA)
        Me.pnRight.Controls.Add(Me.cmdPer)
        Me.pnRight.Controls.Add(Me.cmdPC)
        Me.pnRight.Controls.Add(Me.cmdC)
        Me.pnRight.Controls.Add(Me.cmdMinus)
        Me.pnRight.Controls.Add(Me.cmdPlus)
        Me.pnRight.Controls.Add(Me.edCalcoliPrec)
        Me.pnRight.Controls.Add(Me.lbUguale)
        Me.pnRight.Controls.Add(Me.edRisCalcola)
        Me.pnRight.Controls.Add(Me.edCalcola)
        Me.pnRight.Controls.Add(Me.cmdOk)
        Me.pnRight.Controls.Add(Me.cmd00)
        Me.pnRight.Controls.Add(Me.cmd0)
        Me.pnRight.Controls.Add(Me.cmdPunto)
        Me.pnRight.Controls.Add(Me.cmd9)
        Me.pnRight.Controls.Add(Me.cmd8)
        Me.pnRight.Controls.Add(Me.cmd7)
        Me.pnRight.Controls.Add(Me.cmd6)
        Me.pnRight.Controls.Add(Me.cmd5)
        Me.pnRight.Controls.Add(Me.cmd4)
        Me.pnRight.Controls.Add(Me.cmd3)
        Me.pnRight.Controls.Add(Me.cmd2)
        Me.pnRight.Controls.Add(Me.cmd1)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(526, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(257, 464)
        Me.pnRight.TabIndex = 2
        Me.pnRight.Text = "NtsPanel1"
        '
        'lbXx_totale
        '
        Me.lbXx_totale.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totale.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXx_totale.ForeColor = System.Drawing.Color.ForestGreen
        Me.lbXx_totale.Location = New System.Drawing.Point(14, 23)
        Me.lbXx_totale.Name = "lbXx_totale"
        Me.lbXx_totale.NTSDbField = ""
        Me.lbXx_totale.Size = New System.Drawing.Size(231, 41)
        Me.lbXx_totale.TabIndex = 58
        Me.lbXx_totale.Text = "14,658.59"
        Me.lbXx_totale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXx_totale.Tooltip = ""
        Me.lbXx_totale.UseMnemonic = False
        '
        'lbTotaleInCassa
        '
        Me.lbTotaleInCassa.BackColor = System.Drawing.Color.Transparent
        Me.lbTotaleInCassa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTotaleInCassa.Location = New System.Drawing.Point(79, 6)
        Me.lbTotaleInCassa.Name = "lbTotaleInCassa"
        Me.lbTotaleInCassa.NTSDbField = ""
        Me.lbTotaleInCassa.Size = New System.Drawing.Size(100, 13)
        Me.lbTotaleInCassa.TabIndex = 58
        Me.lbTotaleInCassa.Text = "Totale"
        Me.lbTotaleInCassa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTotaleInCassa.Tooltip = ""
        Me.lbTotaleInCassa.UseMnemonic = False
        '
        'cmdDiviso
        '
        Me.cmdDiviso.AllowFocus = False
        Me.cmdDiviso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDiviso.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDiviso.Appearance.Options.UseFont = True
        Me.cmdDiviso.Appearance.Options.UseTextOptions = True
        Me.cmdDiviso.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdDiviso.ImagePath = ""
        Me.cmdDiviso.ImageText = ""
        Me.cmdDiviso.Location = New System.Drawing.Point(193, 358)
        Me.cmdDiviso.Name = "cmdDiviso"
        Me.cmdDiviso.NTSContextMenu = Nothing
        Me.cmdDiviso.Size = New System.Drawing.Size(60, 50)
        Me.cmdDiviso.TabIndex = 46
        Me.cmdDiviso.Text = "/"
        '
        'cmdPA
        '
        Me.cmdPA.AllowFocus = False
        Me.cmdPA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPA.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPA.Appearance.Options.UseFont = True
        Me.cmdPA.Appearance.Options.UseTextOptions = True
        Me.cmdPA.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPA.ImagePath = ""
        Me.cmdPA.ImageText = ""
        Me.cmdPA.Location = New System.Drawing.Point(67, 199)
        Me.cmdPA.Name = "cmdPA"
        Me.cmdPA.NTSContextMenu = Nothing
        Me.cmdPA.Size = New System.Drawing.Size(60, 50)
        Me.cmdPA.TabIndex = 37
        Me.cmdPA.Text = "("
        '
        'cmdPer
        '
        Me.cmdPer.AllowFocus = False
        Me.cmdPer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPer.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPer.Appearance.Options.UseFont = True
        Me.cmdPer.Appearance.Options.UseTextOptions = True
        Me.cmdPer.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPer.ImagePath = ""
        Me.cmdPer.ImageText = ""
        Me.cmdPer.Location = New System.Drawing.Point(193, 305)
        Me.cmdPer.Name = "cmdPer"
        Me.cmdPer.NTSContextMenu = Nothing
        Me.cmdPer.Size = New System.Drawing.Size(60, 50)
        Me.cmdPer.TabIndex = 45
        Me.cmdPer.Text = "X"
        '
        'cmdPC
        '
        Me.cmdPC.AllowFocus = False
        Me.cmdPC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPC.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPC.Appearance.Options.UseFont = True
        Me.cmdPC.Appearance.Options.UseTextOptions = True
        Me.cmdPC.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPC.ImagePath = ""
        Me.cmdPC.ImageText = ""
        Me.cmdPC.Location = New System.Drawing.Point(130, 199)
        Me.cmdPC.Name = "cmdPC"
        Me.cmdPC.NTSContextMenu = Nothing
        Me.cmdPC.Size = New System.Drawing.Size(60, 50)
        Me.cmdPC.TabIndex = 38
        Me.cmdPC.Text = ")"
        '
        'cmdC
        '
        Me.cmdC.AllowFocus = False
        Me.cmdC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdC.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdC.Appearance.Options.UseFont = True
        Me.cmdC.Appearance.Options.UseTextOptions = True
        Me.cmdC.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdC.ImagePath = ""
        Me.cmdC.ImageText = ""
        Me.cmdC.Location = New System.Drawing.Point(4, 199)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.NTSContextMenu = Nothing
        Me.cmdC.Size = New System.Drawing.Size(60, 50)
        Me.cmdC.TabIndex = 33
        Me.cmdC.Text = "C"
        '
        'cmdMinus
        '
        Me.cmdMinus.AllowFocus = False
        Me.cmdMinus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMinus.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMinus.Appearance.Options.UseFont = True
        Me.cmdMinus.Appearance.Options.UseTextOptions = True
        Me.cmdMinus.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdMinus.ImagePath = ""
        Me.cmdMinus.ImageText = ""
        Me.cmdMinus.Location = New System.Drawing.Point(193, 252)
        Me.cmdMinus.Name = "cmdMinus"
        Me.cmdMinus.NTSContextMenu = Nothing
        Me.cmdMinus.Size = New System.Drawing.Size(60, 50)
        Me.cmdMinus.TabIndex = 44
        Me.cmdMinus.Text = "-"
        '
        'cmdPlus
        '
        Me.cmdPlus.AllowFocus = False
        Me.cmdPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPlus.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlus.Appearance.Options.UseFont = True
        Me.cmdPlus.Appearance.Options.UseTextOptions = True
        Me.cmdPlus.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPlus.ImagePath = ""
        Me.cmdPlus.ImageText = ""
        Me.cmdPlus.Location = New System.Drawing.Point(193, 199)
        Me.cmdPlus.Name = "cmdPlus"
        Me.cmdPlus.NTSContextMenu = Nothing
        Me.cmdPlus.Size = New System.Drawing.Size(60, 50)
        Me.cmdPlus.TabIndex = 43
        Me.cmdPlus.Text = "+"
        '
        'edCalcoliPrec
        '
        Me.edCalcoliPrec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.edCalcoliPrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCalcoliPrec.Location = New System.Drawing.Point(4, 67)
        Me.edCalcoliPrec.Name = "edCalcoliPrec"
        Me.edCalcoliPrec.NTSDbField = ""
        Me.edCalcoliPrec.Properties.ReadOnly = True
        Me.edCalcoliPrec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCalcoliPrec.Size = New System.Drawing.Size(249, 95)
        Me.edCalcoliPrec.TabIndex = 42
        '
        'lbUguale
        '
        Me.lbUguale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbUguale.AutoSize = True
        Me.lbUguale.BackColor = System.Drawing.Color.Transparent
        Me.lbUguale.Location = New System.Drawing.Point(172, 175)
        Me.lbUguale.Name = "lbUguale"
        Me.lbUguale.NTSDbField = ""
        Me.lbUguale.Size = New System.Drawing.Size(15, 13)
        Me.lbUguale.TabIndex = 41
        Me.lbUguale.Text = "="
        Me.lbUguale.Tooltip = ""
        Me.lbUguale.UseMnemonic = False
        '
        'edRisCalcola
        '
        Me.edRisCalcola.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edRisCalcola.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRisCalcola.Location = New System.Drawing.Point(190, 167)
        Me.edRisCalcola.Name = "edRisCalcola"
        Me.edRisCalcola.NTSDbField = ""
        Me.edRisCalcola.NTSForzaVisZoom = False
        Me.edRisCalcola.NTSOldValue = ""
        Me.edRisCalcola.Properties.Appearance.Options.UseTextOptions = True
        Me.edRisCalcola.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRisCalcola.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRisCalcola.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRisCalcola.Properties.AutoHeight = False
        Me.edRisCalcola.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRisCalcola.Properties.MaxLength = 65536
        Me.edRisCalcola.Properties.ReadOnly = True
        Me.edRisCalcola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRisCalcola.Size = New System.Drawing.Size(63, 30)
        Me.edRisCalcola.TabIndex = 47
        '
        'edCalcola
        '
        Me.edCalcola.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edCalcola.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCalcola.Location = New System.Drawing.Point(4, 167)
        Me.edCalcola.Name = "edCalcola"
        Me.edCalcola.NTSDbField = ""
        Me.edCalcola.NTSForzaVisZoom = False
        Me.edCalcola.NTSOldValue = ""
        Me.edCalcola.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCalcola.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCalcola.Properties.AutoHeight = False
        Me.edCalcola.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCalcola.Properties.MaxLength = 65536
        Me.edCalcola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCalcola.Size = New System.Drawing.Size(164, 30)
        Me.edCalcola.TabIndex = 39
        '
        'cmdOk
        '
        Me.cmdOk.AllowFocus = False
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Appearance.Options.UseFont = True
        Me.cmdOk.Appearance.Options.UseTextOptions = True
        Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(193, 411)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(60, 50)
        Me.cmdOk.TabIndex = 36
        Me.cmdOk.Text = "Ok"
        '
        'cmd00
        '
        Me.cmd00.AllowFocus = False
        Me.cmd00.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd00.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd00.Appearance.Options.UseFont = True
        Me.cmd00.Appearance.Options.UseTextOptions = True
        Me.cmd00.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd00.ImagePath = ""
        Me.cmd00.ImageText = ""
        Me.cmd00.Location = New System.Drawing.Point(130, 411)
        Me.cmd00.Name = "cmd00"
        Me.cmd00.NTSContextMenu = Nothing
        Me.cmd00.Size = New System.Drawing.Size(60, 50)
        Me.cmd00.TabIndex = 35
        Me.cmd00.Text = "00"
        '
        'cmd0
        '
        Me.cmd0.AllowFocus = False
        Me.cmd0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd0.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd0.Appearance.Options.UseFont = True
        Me.cmd0.Appearance.Options.UseTextOptions = True
        Me.cmd0.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd0.ImagePath = ""
        Me.cmd0.ImageText = ""
        Me.cmd0.Location = New System.Drawing.Point(67, 411)
        Me.cmd0.Name = "cmd0"
        Me.cmd0.NTSContextMenu = Nothing
        Me.cmd0.Size = New System.Drawing.Size(60, 50)
        Me.cmd0.TabIndex = 34
        Me.cmd0.Text = "0"
        '
        'cmdPunto
        '
        Me.cmdPunto.AllowFocus = False
        Me.cmdPunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPunto.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPunto.Appearance.Options.UseFont = True
        Me.cmdPunto.Appearance.Options.UseTextOptions = True
        Me.cmdPunto.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPunto.ImagePath = ""
        Me.cmdPunto.ImageText = ""
        Me.cmdPunto.Location = New System.Drawing.Point(4, 411)
        Me.cmdPunto.Name = "cmdPunto"
        Me.cmdPunto.NTSContextMenu = Nothing
        Me.cmdPunto.Size = New System.Drawing.Size(60, 50)
        Me.cmdPunto.TabIndex = 32
        Me.cmdPunto.Text = "."
        '
        'cmd9
        '
        Me.cmd9.AllowFocus = False
        Me.cmd9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd9.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd9.Appearance.Options.UseFont = True
        Me.cmd9.Appearance.Options.UseTextOptions = True
        Me.cmd9.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd9.ImagePath = ""
        Me.cmd9.ImageText = ""
        Me.cmd9.Location = New System.Drawing.Point(130, 358)
        Me.cmd9.Name = "cmd9"
        Me.cmd9.NTSContextMenu = Nothing
        Me.cmd9.Size = New System.Drawing.Size(60, 50)
        Me.cmd9.TabIndex = 31
        Me.cmd9.Text = "9"
        '
        'cmd8
        '
        Me.cmd8.AllowFocus = False
        Me.cmd8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd8.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd8.Appearance.Options.UseFont = True
        Me.cmd8.Appearance.Options.UseTextOptions = True
        Me.cmd8.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd8.ImagePath = ""
        Me.cmd8.ImageText = ""
        Me.cmd8.Location = New System.Drawing.Point(67, 358)
        Me.cmd8.Name = "cmd8"
        Me.cmd8.NTSContextMenu = Nothing
        Me.cmd8.Size = New System.Drawing.Size(60, 50)
        Me.cmd8.TabIndex = 30
        Me.cmd8.Text = "8"
        '
        'cmd7
        '
        Me.cmd7.AllowFocus = False
        Me.cmd7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd7.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd7.Appearance.Options.UseFont = True
        Me.cmd7.Appearance.Options.UseTextOptions = True
        Me.cmd7.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd7.ImagePath = ""
        Me.cmd7.ImageText = ""
        Me.cmd7.Location = New System.Drawing.Point(4, 358)
        Me.cmd7.Name = "cmd7"
        Me.cmd7.NTSContextMenu = Nothing
        Me.cmd7.Size = New System.Drawing.Size(60, 50)
        Me.cmd7.TabIndex = 29
        Me.cmd7.Text = "7"
        '
        'cmd6
        '
        Me.cmd6.AllowFocus = False
        Me.cmd6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd6.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd6.Appearance.Options.UseFont = True
        Me.cmd6.Appearance.Options.UseTextOptions = True
        Me.cmd6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd6.ImagePath = ""
        Me.cmd6.ImageText = ""
        Me.cmd6.Location = New System.Drawing.Point(130, 305)
        Me.cmd6.Name = "cmd6"
        Me.cmd6.NTSContextMenu = Nothing
        Me.cmd6.Size = New System.Drawing.Size(60, 50)
        Me.cmd6.TabIndex = 28
        Me.cmd6.Text = "6"
        '
        'cmd5
        '
        Me.cmd5.AllowFocus = False
        Me.cmd5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd5.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd5.Appearance.Options.UseFont = True
        Me.cmd5.Appearance.Options.UseTextOptions = True
    End Sub
End Class
