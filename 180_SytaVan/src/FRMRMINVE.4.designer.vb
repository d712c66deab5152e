Partial Class FRMRMINVE
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMINVE))
        '
        'cbFase
        '
        Me.cbFase.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFase.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cbFase.Properties.AutoHeight = False
        Me.cbFase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbFase.Properties.DropDownRows = 30
        Me.cbFase.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbFase.SelectedValue = ""
        Me.cbFase.Size = New System.Drawing.Size(102, 26)
        Me.cbFase.TabIndex = 7
        Me.cbFase.ValueMember = ""
        '
        'cmdFase
        '
        Me.cmdFase.Image = CType(resources.GetObject("cmdFase.Image"), System.Drawing.Image)
        Me.cmdFase.ImagePath = ""
        Me.cmdFase.ImageText = ""
        Me.cmdFase.Location = New System.Drawing.Point(1, 1)
        Me.cmdFase.Name = "cmdFase"
        Me.cmdFase.NTSContextMenu = Nothing
        Me.cmdFase.Size = New System.Drawing.Size(43, 30)
        Me.cmdFase.TabIndex = 4
        '
        'lbFase
        '
        Me.lbFase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFase.BackColor = System.Drawing.Color.Transparent
        Me.lbFase.Location = New System.Drawing.Point(43, 0)
        Me.lbFase.Name = "lbFase"
        Me.lbFase.NTSDbField = ""
        Me.lbFase.Size = New System.Drawing.Size(197, 32)
        Me.lbFase.TabIndex = 6
        Me.lbFase.Text = "Fase"
        Me.lbFase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbFase.Tooltip = ""
        Me.lbFase.UseMnemonic = False
        '
        'pnComm
        '
        Me.pnComm.AllowDrop = True
        Me.pnComm.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnComm.Appearance.Options.UseBackColor = True
        Me.pnComm.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnComm.Controls.Add(Me.edComm)
        Me.pnComm.Controls.Add(Me.cmdComm)
        Me.pnComm.Controls.Add(Me.lbComm)
        Me.pnComm.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnComm.Location = New System.Drawing.Point(246, 378)
        Me.pnComm.Name = "pnComm"
        Me.pnComm.NTSActiveTrasparency = True
        Me.pnComm.Size = New System.Drawing.Size(240, 32)
        Me.pnComm.TabIndex = 26
        Me.pnComm.Text = "NtsPanel5"
        Me.pnComm.Visible = False
        '
        'edComm
        '
        Me.edComm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edComm.Cursor = System.Windows.Forms.Cursors.Default
        Me.edComm.EditValue = "0"
        Me.edComm.Location = New System.Drawing.Point(93, 3)
        Me.edComm.Name = "edComm"
        Me.edComm.NTSDbField = ""
        Me.edComm.NTSFormat = "0"
        Me.edComm.NTSForzaVisZoom = False
        Me.edComm.NTSOldValue = ""
        Me.edComm.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edComm.Properties.Appearance.Options.UseFont = True
        Me.edComm.Properties.Appearance.Options.UseTextOptions = True
        Me.edComm.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edComm.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edComm.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edComm.Properties.AutoHeight = False
        Me.edComm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edComm.Properties.MaxLength = 65536
        Me.edComm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edComm.Size = New System.Drawing.Size(144, 26)
        Me.edComm.TabIndex = 8
        '
        'cmdComm
        '
        Me.cmdComm.Image = CType(resources.GetObject("cmdComm.Image"), System.Drawing.Image)
        Me.cmdComm.ImagePath = ""
        Me.cmdComm.ImageText = ""
        Me.cmdComm.Location = New System.Drawing.Point(1, 1)
        Me.cmdComm.Name = "cmdComm"
        Me.cmdComm.NTSContextMenu = Nothing
        Me.cmdComm.Size = New System.Drawing.Size(43, 30)
        Me.cmdComm.TabIndex = 27
        '
        'lbComm
        '
        Me.lbComm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbComm.BackColor = System.Drawing.Color.Transparent
        Me.lbComm.Location = New System.Drawing.Point(43, 0)
        Me.lbComm.Name = "lbComm"
        Me.lbComm.NTSDbField = ""
        Me.lbComm.Size = New System.Drawing.Size(197, 32)
        Me.lbComm.TabIndex = 6
        Me.lbComm.Text = "Commes."
        Me.lbComm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbComm.Tooltip = ""
        Me.lbComm.UseMnemonic = False
        '
        'pnLotto
        '
        Me.pnLotto.AllowDrop = True
        Me.pnLotto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLotto.Appearance.Options.UseBackColor = True
        Me.pnLotto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLotto.Controls.Add(Me.edLotto)
        Me.pnLotto.Controls.Add(Me.cmdLotto)
        Me.pnLotto.Controls.Add(Me.lbLotto)
        Me.pnLotto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLotto.Location = New System.Drawing.Point(246, 343)
        Me.pnLotto.Name = "pnLotto"
        Me.pnLotto.NTSActiveTrasparency = True
        Me.pnLotto.Size = New System.Drawing.Size(240, 32)
        Me.pnLotto.TabIndex = 26
        Me.pnLotto.Text = "NtsPanel4"
        Me.pnLotto.Visible = False
        '
        'edLotto
        '
        Me.edLotto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLotto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLotto.EditValue = ""
        Me.edLotto.Location = New System.Drawing.Point(93, 3)
        Me.edLotto.Name = "edLotto"
        Me.edLotto.NTSDbField = ""
        Me.edLotto.NTSForzaVisZoom = False
        Me.edLotto.NTSOldValue = ""
        Me.edLotto.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edLotto.Properties.Appearance.Options.UseFont = True
        Me.edLotto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLotto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLotto.Properties.AutoHeight = False
        Me.edLotto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLotto.Properties.MaxLength = 65536
        Me.edLotto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLotto.Size = New System.Drawing.Size(144, 26)
        Me.edLotto.TabIndex = 6
        '
        'cmdLotto
        '
        Me.cmdLotto.Image = CType(resources.GetObject("cmdLotto.Image"), System.Drawing.Image)
        Me.cmdLotto.ImagePath = ""
        Me.cmdLotto.ImageText = ""
        Me.cmdLotto.Location = New System.Drawing.Point(1, 1)
        Me.cmdLotto.Name = "cmdLotto"
        Me.cmdLotto.NTSContextMenu = Nothing
        Me.cmdLotto.Size = New System.Drawing.Size(43, 30)
        Me.cmdLotto.TabIndex = 27
        '
        'lbLotto
        '
        Me.lbLotto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbLotto.BackColor = System.Drawing.Color.Transparent
        Me.lbLotto.Location = New System.Drawing.Point(43, 0)
        Me.lbLotto.Name = "lbLotto"
        Me.lbLotto.NTSDbField = ""
        Me.lbLotto.Size = New System.Drawing.Size(197, 32)
        Me.lbLotto.TabIndex = 6
        Me.lbLotto.Text = "Lotto"
        Me.lbLotto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbLotto.Tooltip = ""
        Me.lbLotto.UseMnemonic = False
        '
        'pnMatr
        '
        Me.pnMatr.AllowDrop = True
        Me.pnMatr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMatr.Appearance.Options.UseBackColor = True
        Me.pnMatr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMatr.Controls.Add(Me.edMatr)
        Me.pnMatr.Controls.Add(Me.cmdMatr)
        Me.pnMatr.Controls.Add(Me.lbMatr)
        Me.pnMatr.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMatr.Location = New System.Drawing.Point(246, 413)
        Me.pnMatr.Name = "pnMatr"
        Me.pnMatr.NTSActiveTrasparency = True
        Me.pnMatr.Size = New System.Drawing.Size(240, 32)
        Me.pnMatr.TabIndex = 26
        Me.pnMatr.Text = "NtsPanel6"
        Me.pnMatr.Visible = False
        '
        'edMatr
        '
        Me.edMatr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edMatr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMatr.Location = New System.Drawing.Point(93, 3)
        Me.edMatr.Name = "edMatr"
        Me.edMatr.NTSDbField = ""
        Me.edMatr.NTSForzaVisZoom = False
        Me.edMatr.NTSOldValue = ""
        Me.edMatr.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edMatr.Properties.Appearance.Options.UseFont = True
        Me.edMatr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMatr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMatr.Properties.AutoHeight = False
        Me.edMatr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMatr.Properties.MaxLength = 65536
        Me.edMatr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMatr.Size = New System.Drawing.Size(144, 26)
        Me.edMatr.TabIndex = 6
        '
        'cmdMatr
        '
        Me.cmdMatr.Image = CType(resources.GetObject("cmdMatr.Image"), System.Drawing.Image)
        Me.cmdMatr.ImagePath = ""
        Me.cmdMatr.ImageText = ""
        Me.cmdMatr.Location = New System.Drawing.Point(1, 1)
        Me.cmdMatr.Name = "cmdMatr"
        Me.cmdMatr.NTSContextMenu = Nothing
        Me.cmdMatr.Size = New System.Drawing.Size(43, 30)
        Me.cmdMatr.TabIndex = 27
        '
        'lbMatr
        '
        Me.lbMatr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbMatr.BackColor = System.Drawing.Color.Transparent
        Me.lbMatr.Location = New System.Drawing.Point(43, 0)
        Me.lbMatr.Name = "lbMatr"
        Me.lbMatr.NTSDbField = ""
        Me.lbMatr.Size = New System.Drawing.Size(197, 32)
        Me.lbMatr.TabIndex = 6
        Me.lbMatr.Text = "Matricola"
        Me.lbMatr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbMatr.Tooltip = ""
        Me.lbMatr.UseMnemonic = False
        '
        'pnTagl
        '
        Me.pnTagl.AllowDrop = True
        Me.pnTagl.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTagl.Appearance.Options.UseBackColor = True
        Me.pnTagl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTagl.Controls.Add(Me.cmdTaglok)
        Me.pnTagl.Controls.Add(Me.cbTagl)
        Me.pnTagl.Controls.Add(Me.cmdTagl)
        Me.pnTagl.Controls.Add(Me.lbTagl)
        Me.pnTagl.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTagl.Location = New System.Drawing.Point(246, 308)
        Me.pnTagl.Name = "pnTagl"
        Me.pnTagl.NTSActiveTrasparency = True
        Me.pnTagl.Size = New System.Drawing.Size(240, 32)
        Me.pnTagl.TabIndex = 26
        Me.pnTagl.Text = "NtsPanel3"
        Me.pnTagl.Visible = False
        '
        'cmdTaglok
        '
        Me.cmdTaglok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTaglok.ImagePath = ""
        Me.cmdTaglok.ImageText = ""
        Me.cmdTaglok.Location = New System.Drawing.Point(196, 1)
        Me.cmdTaglok.Name = "cmdTaglok"
        Me.cmdTaglok.NTSContextMenu = Nothing
        Me.cmdTaglok.Size = New System.Drawing.Size(43, 30)
        Me.cmdTaglok.TabIndex = 10
        Me.cmdTaglok.Text = "Ok"
        '
        'cbTagl
        '
        Me.cbTagl.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTagl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTagl.DataSource = Nothing
        Me.cbTagl.DisplayMember = ""
        Me.cbTagl.Location = New System.Drawing.Point(93, 3)
        Me.cbTagl.Name = "cbTagl"
        Me.cbTagl.NTSDbField = ""
        Me.cbTagl.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTagl.Properties.Appearance.Options.UseFont = True
        Me.cbTagl.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTagl.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cbTagl.Properties.AutoHeight = False
        Me.cbTagl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTagl.Properties.DropDownRows = 30
        Me.cbTagl.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTagl.SelectedValue = ""
        Me.cbTagl.Size = New System.Drawing.Size(102, 26)
        Me.cbTagl.TabIndex = 9
        Me.cbTagl.ValueMember = ""
        '
        'cmdTagl
        '
        Me.cmdTagl.Image = CType(resources.GetObject("cmdTagl.Image"), System.Drawing.Image)
        Me.cmdTagl.ImagePath = ""
        Me.cmdTagl.ImageText = ""
        Me.cmdTagl.Location = New System.Drawing.Point(1, 1)
        Me.cmdTagl.Name = "cmdTagl"
        Me.cmdTagl.NTSContextMenu = Nothing
        Me.cmdTagl.Size = New System.Drawing.Size(43, 30)
        Me.cmdTagl.TabIndex = 8
        '
        'lbTagl
        '
        Me.lbTagl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTagl.BackColor = System.Drawing.Color.Transparent
        Me.lbTagl.Location = New System.Drawing.Point(43, 0)
        Me.lbTagl.Name = "lbTagl"
        Me.lbTagl.NTSDbField = ""
        Me.lbTagl.Size = New System.Drawing.Size(197, 33)
        Me.lbTagl.TabIndex = 6
        Me.lbTagl.Text = "Taglia"
        Me.lbTagl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbTagl.Tooltip = ""
        Me.lbTagl.UseMnemonic = False
        '
        'pnQta
        '
        Me.pnQta.AllowDrop = True
        Me.pnQta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnQta.Appearance.Options.UseBackColor = True
        Me.pnQta.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnQta.Controls.Add(Me.edQta)
        Me.pnQta.Controls.Add(Me.cbUm)
        Me.pnQta.Controls.Add(Me.cmdQta)
        Me.pnQta.Controls.Add(Me.lbQta)
        Me.pnQta.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnQta.Location = New System.Drawing.Point(246, 449)
        Me.pnQta.Name = "pnQta"
        Me.pnQta.NTSActiveTrasparency = True
        Me.pnQta.Size = New System.Drawing.Size(240, 32)
        Me.pnQta.TabIndex = 26
        Me.pnQta.Text = "NtsPanel7"
        Me.pnQta.Visible = False
        '
        'edQta
        '
        Me.edQta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edQta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQta.EditValue = "1"
        Me.edQta.Location = New System.Drawing.Point(151, 3)
        Me.edQta.Name = "edQta"
        Me.edQta.NTSDbField = ""
        Me.edQta.NTSFormat = "0"
        Me.edQta.NTSForzaVisZoom = False
        Me.edQta.NTSOldValue = "1"
        Me.edQta.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edQta.Properties.Appearance.Options.UseFont = True
        Me.edQta.Properties.Appearance.Options.UseTextOptions = True
        Me.edQta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQta.Properties.AutoHeight = False
        Me.edQta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQta.Size = New System.Drawing.Size(86, 26)
        Me.edQta.TabIndex = 9
        '
        'cbUm
        '
        Me.cbUm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbUm.DataSource = Nothing
        Me.cbUm.DisplayMember = ""
        Me.cbUm.Location = New System.Drawing.Point(93, 3)
        Me.cbUm.Name = "cbUm"
        Me.cbUm.NTSDbField = ""
        Me.cbUm.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUm.Properties.Appearance.Options.UseFont = True
        Me.cbUm.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUm.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cbUm.Properties.AutoHeight = False
        Me.cbUm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbUm.Properties.DropDownRows = 30
        Me.cbUm.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbUm.SelectedValue = ""
        Me.cbUm.Size = New System.Drawing.Size(52, 26)
        Me.cbUm.TabIndex = 28
        Me.cbUm.ValueMember = ""
        '
        'cmdQta
        '
        Me.cmdQta.Image = CType(resources.GetObject("cmdQta.Image"), System.Drawing.Image)
        Me.cmdQta.ImagePath = ""
        Me.cmdQta.ImageText = ""
        Me.cmdQta.Location = New System.Drawing.Point(1, 1)
        Me.cmdQta.Name = "cmdQta"
        Me.cmdQta.NTSContextMenu = Nothing
        Me.cmdQta.Size = New System.Drawing.Size(43, 30)
        Me.cmdQta.TabIndex = 27
        '
        'lbQta
        '
        Me.lbQta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbQta.BackColor = System.Drawing.Color.Transparent
        Me.lbQta.Location = New System.Drawing.Point(43, 0)
        Me.lbQta.Name = "lbQta"
        Me.lbQta.NTSDbField = ""
        Me.lbQta.Size = New System.Drawing.Size(197, 32)
        Me.lbQta.TabIndex = 6
        Me.lbQta.Text = "Quantità"
        Me.lbQta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbQta.Tooltip = ""
        Me.lbQta.UseMnemonic = False
        '
        'pnUbicaz
        '
        Me.pnUbicaz.AllowDrop = True
        Me.pnUbicaz.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnUbicaz.Appearance.Options.UseBackColor = True
        Me.pnUbicaz.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnUbicaz.Controls.Add(Me.edUbic)
        Me.pnUbicaz.Controls.Add(Me.cmdUbicaz)
        Me.pnUbicaz.Controls.Add(Me.lbUbic)
        Me.pnUbicaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnUbicaz.Location = New System.Drawing.Point(246, 485)
        Me.pnUbicaz.Name = "pnUbicaz"
        Me.pnUbicaz.NTSActiveTrasparency = True
        Me.pnUbicaz.Size = New System.Drawing.Size(240, 32)
        Me.pnUbicaz.TabIndex = 26
        Me.pnUbicaz.Text = "NtsPanel8"
        Me.pnUbicaz.Visible = False
        '
        'edUbic
        '
        Me.edUbic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edUbic.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUbic.Location = New System.Drawing.Point(93, 3)
        Me.edUbic.Name = "edUbic"
        Me.edUbic.NTSDbField = ""
        Me.edUbic.NTSForzaVisZoom = False
        Me.edUbic.NTSOldValue = ""
        Me.edUbic.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edUbic.Properties.Appearance.Options.UseFont = True
        Me.edUbic.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUbic.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUbic.Properties.AutoHeight = False
        Me.edUbic.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUbic.Properties.MaxLength = 65536
        Me.edUbic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUbic.Size = New System.Drawing.Size(144, 26)
        Me.edUbic.TabIndex = 6
        '
        'cmdUbicaz
        '
        Me.cmdUbicaz.Image = CType(resources.GetObject("cmdUbicaz.Image"), System.Drawing.Image)
        Me.cmdUbicaz.ImagePath = ""
        Me.cmdUbicaz.ImageText = ""
        Me.cmdUbicaz.Location = New System.Drawing.Point(1, 1)
        Me.cmdUbicaz.Name = "cmdUbicaz"
        Me.cmdUbicaz.NTSContextMenu = Nothing
        Me.cmdUbicaz.Size = New System.Drawing.Size(43, 30)
        Me.cmdUbicaz.TabIndex = 27
        '
        'lbUbic
        '
        Me.lbUbic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbUbic.BackColor = System.Drawing.Color.Transparent
        Me.lbUbic.Location = New System.Drawing.Point(43, 0)
        Me.lbUbic.Name = "lbUbic"
        Me.lbUbic.NTSDbField = ""
        Me.lbUbic.Size = New System.Drawing.Size(200, 32)
        Me.lbUbic.TabIndex = 6
        Me.lbUbic.Text = "Ubicaz."
        Me.lbUbic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbUbic.Tooltip = ""
        Me.lbUbic.UseMnemonic = False
        '
        'pnApri
        '
        Me.pnApri.AllowDrop = True
        Me.pnApri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnApri.Appearance.Options.UseBackColor = True
        Me.pnApri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnApri.Controls.Add(Me.pnMenuApri)
        Me.pnApri.Controls.Add(Me.grApri)
        Me.pnApri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnApri.Location = New System.Drawing.Point(0, 272)
        Me.pnApri.Name = "pnApri"
        Me.pnApri.NTSActiveTrasparency = True
        Me.pnApri.Size = New System.Drawing.Size(240, 270)
        Me.pnApri.TabIndex = 25
        Me.pnApri.Text = "Colloca"
        '
        'pnMenuApri
        '
        Me.pnMenuApri.AllowDrop = True
        Me.pnMenuApri.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnMenuApri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMenuApri.Appearance.Options.UseBackColor = True
        Me.pnMenuApri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMenuApri.Controls.Add(Me.lbOperatori)
        Me.pnMenuApri.Controls.Add(Me.ckAltriOp)
        Me.pnMenuApri.Controls.Add(Me.cmdDxApri)
        Me.pnMenuApri.Controls.Add(Me.cmdConfermaApri)
        Me.pnMenuApri.Controls.Add(Me.cmdSxApri)
        Me.pnMenuApri.Controls.Add(Me.cmdAnnullaApri)
        Me.pnMenuApri.Controls.Add(Me.cmdGiuApri)
        Me.pnMenuApri.Controls.Add(Me.cmdSuApri)
        Me.pnMenuApri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMenuApri.Location = New System.Drawing.Point(0, 183)
        Me.pnMenuApri.Name = "pnMenuApri"
        Me.pnMenuApri.NTSActiveTrasparency = True
        Me.pnMenuApri.Size = New System.Drawing.Size(240, 87)
        Me.pnMenuApri.TabIndex = 23
        Me.pnMenuApri.Text = "Menu"
        '
        'lbOperatori
        '
        Me.lbOperatori.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbOperatori.AutoSize = True
        Me.lbOperatori.BackColor = System.Drawing.Color.Transparent
        Me.lbOperatori.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOperatori.Location = New System.Drawing.Point(93, 63)
        Me.lbOperatori.Name = "lbOperatori"
        Me.lbOperatori.NTSDbField = ""
        Me.lbOperatori.Size = New System.Drawing.Size(77, 16)
        Me.lbOperatori.TabIndex = 16
        Me.lbOperatori.Text = "gli operatori"
        Me.lbOperatori.Tooltip = ""
        Me.lbOperatori.UseMnemonic = False
        '
        'ckAltriOp
        '
        Me.ckAltriOp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ckAltriOp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAltriOp.EditValue = True
        Me.ckAltriOp.Location = New System.Drawing.Point(79, 44)
        Me.ckAltriOp.Name = "ckAltriOp"
        Me.ckAltriOp.NTSCheckValue = "S"
        Me.ckAltriOp.NTSUnCheckValue = "N"
        Me.ckAltriOp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAltriOp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckAltriOp.Properties.Appearance.Options.UseBackColor = True
        Me.ckAltriOp.Properties.Appearance.Options.UseFont = True
        Me.ckAltriOp.Properties.AutoHeight = False
        Me.ckAltriOp.Properties.Caption = "Mostra tutti"
        Me.ckAltriOp.Size = New System.Drawing.Size(86, 21)
        Me.ckAltriOp.TabIndex = 15
        '
        'cmdDxApri
        '
        Me.cmdDxApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDxApri.Image = CType(resources.GetObject("cmdDxApri.Image"), System.Drawing.Image)
        Me.cmdDxApri.ImagePath = ""
        Me.cmdDxApri.ImageText = ""
        Me.cmdDxApri.Location = New System.Drawing.Point(197, 3)
        Me.cmdDxApri.Name = "cmdDxApri"
        Me.cmdDxApri.NTSContextMenu = Nothing
        Me.cmdDxApri.Size = New System.Drawing.Size(40, 40)
        Me.cmdDxApri.TabIndex = 6
        '
        'cmdConfermaApri
        '
        Me.cmdConfermaApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfermaApri.Image = CType(resources.GetObject("cmdConfermaApri.Image"), System.Drawing.Image)
        Me.cmdConfermaApri.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cmdConfermaApri.ImagePath = ""
        Me.cmdConfermaApri.ImageText = ""
        Me.cmdConfermaApri.Location = New System.Drawing.Point(172, 44)
        Me.cmdConfermaApri.Name = "cmdConfermaApri"
        Me.cmdConfermaApri.NTSContextMenu = Nothing
        Me.cmdConfermaApri.Size = New System.Drawing.Size(65, 40)
        Me.cmdConfermaApri.TabIndex = 1
        '
        'cmdSxApri
        '
        Me.cmdSxApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSxApri.Image = CType(resources.GetObject("cmdSxApri.Image"), System.Drawing.Image)
        Me.cmdSxApri.ImagePath = ""
        Me.cmdSxApri.ImageText = ""
        Me.cmdSxApri.Location = New System.Drawing.Point(155, 3)
        Me.cmdSxApri.Name = "cmdSxApri"
        Me.cmdSxApri.NTSContextMenu = Nothing
        Me.cmdSxApri.Size = New System.Drawing.Size(40, 40)
        Me.cmdSxApri.TabIndex = 5
        '
        'cmdAnnullaApri
        '
        Me.cmdAnnullaApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnullaApri.Image = CType(resources.GetObject("cmdAnnullaApri.Image"), System.Drawing.Image)
        Me.cmdAnnullaApri.ImagePath = ""
        Me.cmdAnnullaApri.ImageText = ""
        Me.cmdAnnullaApri.Location = New System.Drawing.Point(4, 44)
        Me.cmdAnnullaApri.Name = "cmdAnnullaApri"
        Me.cmdAnnullaApri.NTSContextMenu = Nothing
        Me.cmdAnnullaApri.Size = New System.Drawing.Size(70, 40)
        Me.cmdAnnullaApri.TabIndex = 0
        '
        'cmdGiuApri
        '
        Me.cmdGiuApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdGiuApri.Image = CType(resources.GetObject("cmdGiuApri.Image"), System.Drawing.Image)
        Me.cmdGiuApri.ImagePath = ""
        Me.cmdGiuApri.ImageText = ""
        Me.cmdGiuApri.Location = New System.Drawing.Point(46, 3)
        Me.cmdGiuApri.Name = "cmdGiuApri"
        Me.cmdGiuApri.NTSContextMenu = Nothing
        Me.cmdGiuApri.Size = New System.Drawing.Size(40, 40)
        Me.cmdGiuApri.TabIndex = 3
        '
        'cmdSuApri
        '
        Me.cmdSuApri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSuApri.Image = CType(resources.GetObject("cmdSuApri.Image"), System.Drawing.Image)
        Me.cmdSuApri.ImageAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.cmdSuApri.ImagePath = ""
        Me.cmdSuApri.ImageText = ""
        Me.cmdSuApri.Location = New System.Drawing.Point(4, 3)
        Me.cmdSuApri.Name = "cmdSuApri"
        Me.cmdSuApri.NTSContextMenu = Nothing
        Me.cmdSuApri.Size = New System.Drawing.Size(40, 40)
        Me.cmdSuApri.TabIndex = 2
        '
        'grApri
        '
        Me.grApri.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grApri.EmbeddedNavigator.Name = ""
        Me.grApri.Location = New System.Drawing.Point(3, 3)
        Me.grApri.MainView = Me.grvApri
        Me.grApri.Name = "grApri"
        Me.grApri.Size = New System.Drawing.Size(234, 180)
        Me.grApri.TabIndex = 1
        Me.grApri.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvApri})
        '
        'grvApri
        '
        Me.grvApri.ActiveFilterEnabled = False
        Me.grvApri.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codlsar, Me.tb_deslsar, Me.tb_dtcomp, Me.tb_opnomest})
        Me.grvApri.Enabled = False
        Me.grvApri.GridControl = Me.grApri
        Me.grvApri.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvApri.MinRowHeight = 14
        Me.grvApri.Name = "grvApri"
        Me.grvApri.NTSAllowDelete = True
        Me.grvApri.NTSAllowInsert = True
        Me.grvApri.NTSAllowUpdate = True
        Me.grvApri.NTSMenuContext = Nothing
        Me.grvApri.OptionsBehavior.Editable = False
        Me.grvApri.OptionsCustomization.AllowRowSizing = True
        Me.grvApri.OptionsFilter.AllowFilterEditor = False
        Me.grvApri.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvApri.OptionsNavigation.UseTabKey = False
        Me.grvApri.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvApri.OptionsView.ColumnAutoWidth = False
        Me.grvApri.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvApri.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvApri.OptionsView.ShowGroupPanel = False
        Me.grvApri.OptionsView.ShowIndicator = False
        Me.grvApri.RowHeight = 14
        '
        'tb_codlsar
        '
        Me.tb_codlsar.AppearanceCell.Options.UseBackColor = True
        Me.tb_codlsar.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codlsar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codlsar.Caption = "N°"
        Me.tb_codlsar.Enabled = True
        Me.tb_codlsar.FieldName = "tb_codlsar"
        Me.tb_codlsar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codlsar.Name = "tb_codlsar"
        Me.tb_codlsar.NTSRepositoryComboBox = Nothing
        Me.tb_codlsar.NTSRepositoryItemCheck = Nothing
        Me.tb_codlsar.NTSRepositoryItemMemo = Nothing
        Me.tb_codlsar.NTSRepositoryItemText = Nothing
        Me.tb_codlsar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codlsar.OptionsFilter.AllowFilter = False
        Me.tb_codlsar.Visible = True
        Me.tb_codlsar.VisibleIndex = 0
        Me.tb_codlsar.Width = 78
        '
        'tb_deslsar
        '
        Me.tb_deslsar.AppearanceCell.Options.UseBackColor = True
        Me.tb_deslsar.AppearanceCell.Options.UseTextOptions = True
        Me.tb_deslsar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_deslsar.Caption = "Descrizione"
        Me.tb_deslsar.Enabled = True
        Me.tb_deslsar.FieldName = "tb_deslsar"
        Me.tb_deslsar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_deslsar.Name = "tb_deslsar"
        Me.tb_deslsar.NTSRepositoryComboBox = Nothing
        Me.tb_deslsar.NTSRepositoryItemCheck = Nothing
        Me.tb_deslsar.NTSRepositoryItemMemo = Nothing
        Me.tb_deslsar.NTSRepositoryItemText = Nothing
        Me.tb_deslsar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_deslsar.OptionsFilter.AllowFilter = False
        Me.tb_deslsar.Visible = True
        Me.tb_deslsar.VisibleIndex = 1
        Me.tb_deslsar.Width = 70
        '
        'tb_dtcomp
        '
        Me.tb_dtcomp.AppearanceCell.Options.UseBackColor = True
        Me.tb_dtcomp.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dtcomp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_dtcomp.Caption = "Data"
        Me.tb_dtcomp.Enabled = True
        Me.tb_dtcomp.FieldName = "tb_dtcomp"
        Me.tb_dtcomp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dtcomp.Name = "tb_dtcomp"
        Me.tb_dtcomp.NTSRepositoryComboBox = Nothing
        Me.tb_dtcomp.NTSRepositoryItemCheck = Nothing
        Me.tb_dtcomp.NTSRepositoryItemMemo = Nothing
        Me.tb_dtcomp.NTSRepositoryItemText = Nothing
        Me.tb_dtcomp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dtcomp.OptionsFilter.AllowFilter = False
        Me.tb_dtcomp.Visible = True
        Me.tb_dtcomp.VisibleIndex = 2
        Me.tb_dtcomp.Width = 70
        '
        'tb_opnomest
        '
        Me.tb_opnomest.AppearanceCell.Options.UseBackColor = True
        Me.tb_opnomest.AppearanceCell.Options.UseTextOptions = True
        Me.tb_opnomest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_opnomest.Caption = "Operatore"
        Me.tb_opnomest.Enabled = True
        Me.tb_opnomest.FieldName = "tb_opnomest"
    End Sub

End Class
