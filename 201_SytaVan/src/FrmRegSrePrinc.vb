Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponentPart8()

        '
        'cmdRPunto
        '
        Me.cmdRPunto.Location = New System.Drawing.Point(130, 169)
        Me.cmdRPunto.Name = "cmdRPunto"
        Me.cmdRPunto.NTSContextMenu = Nothing
        Me.cmdRPunto.Size = New System.Drawing.Size(60, 40)
        Me.cmdRPunto.TabIndex = 16
        Me.cmdRPunto.Text = "."
        '
        'cmd1
        '
        Me.cmd1.AllowFocus = False
        Me.cmd1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd1.Appearance.Options.UseFont = True
        Me.cmd1.ImagePath = ""
        Me.cmd1.ImageText = ""
        Me.cmd1.Location = New System.Drawing.Point(4, 0)
        Me.cmd1.Name = "cmd1"
        Me.cmd1.NTSContextMenu = Nothing
        Me.cmd1.Size = New System.Drawing.Size(60, 50)
        Me.cmd1.TabIndex = 7
        Me.cmd1.Text = "1"
        '
        'cmd2
        '
        Me.cmd2.AllowFocus = False
        Me.cmd2.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd2.Appearance.Options.UseFont = True
        Me.cmd2.ImagePath = ""
        Me.cmd2.ImageText = ""
        Me.cmd2.Location = New System.Drawing.Point(67, 0)
        Me.cmd2.Name = "cmd2"
        Me.cmd2.NTSContextMenu = Nothing
        Me.cmd2.Size = New System.Drawing.Size(60, 50)
        Me.cmd2.TabIndex = 8
        Me.cmd2.Text = "2"
        '
        'cmd3
        '
        Me.cmd3.AllowFocus = False
        Me.cmd3.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd3.Appearance.Options.UseFont = True
        Me.cmd3.ImagePath = ""
        Me.cmd3.ImageText = ""
        Me.cmd3.Location = New System.Drawing.Point(130, 0)
        Me.cmd3.Name = "cmd3"
        Me.cmd3.NTSContextMenu = Nothing
        Me.cmd3.Size = New System.Drawing.Size(60, 50)
        Me.cmd3.TabIndex = 9
        Me.cmd3.Text = "3"
        '
        'cmd4
        '
        Me.cmd4.AllowFocus = False
        Me.cmd4.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd4.Appearance.Options.UseFont = True
        Me.cmd4.ImagePath = ""
        Me.cmd4.ImageText = ""
        Me.cmd4.Location = New System.Drawing.Point(4, 53)
        Me.cmd4.Name = "cmd4"
        Me.cmd4.NTSContextMenu = Nothing
        Me.cmd4.Size = New System.Drawing.Size(60, 50)
        Me.cmd4.TabIndex = 10
        Me.cmd4.Text = "4"
        '
        'cmdC
        '
        Me.cmdC.AllowFocus = False
        Me.cmdC.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdC.Appearance.Options.UseFont = True
        Me.cmdC.ImagePath = ""
        Me.cmdC.ImageText = ""
        Me.cmdC.Location = New System.Drawing.Point(193, 0)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.NTSContextMenu = Nothing
        Me.cmdC.Size = New System.Drawing.Size(60, 50)
        Me.cmdC.TabIndex = 17
        Me.cmdC.Text = "C"
        '
        'cmd5
        '
        Me.cmd5.AllowFocus = False
        Me.cmd5.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd5.Appearance.Options.UseFont = True
        Me.cmd5.ImagePath = ""
        Me.cmd5.ImageText = ""
        Me.cmd5.Location = New System.Drawing.Point(67, 53)
        Me.cmd5.Name = "cmd5"
        Me.cmd5.NTSContextMenu = Nothing
        Me.cmd5.Size = New System.Drawing.Size(60, 50)
        Me.cmd5.TabIndex = 11
        Me.cmd5.Text = "5"
        '
        'cmdScn
        '
        Me.cmdScn.AllowFocus = False
        Me.cmdScn.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScn.Appearance.Options.UseFont = True
        Me.cmdScn.ImagePath = ""
        Me.cmdScn.ImageText = ""
        Me.cmdScn.Location = New System.Drawing.Point(193, 106)
        Me.cmdScn.Name = "cmdScn"
        Me.cmdScn.NTSContextMenu = Nothing
        Me.cmdScn.Size = New System.Drawing.Size(60, 50)
        Me.cmdScn.TabIndex = 22
        Me.cmdScn.Text = "%/€"
        '
        'cmd6
        '
        Me.cmd6.AllowFocus = False
        Me.cmd6.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd6.Appearance.Options.UseFont = True
        Me.cmd6.ImagePath = ""
        Me.cmd6.ImageText = ""
        Me.cmd6.Location = New System.Drawing.Point(130, 53)
        Me.cmd6.Name = "cmd6"
        Me.cmd6.NTSContextMenu = Nothing
        Me.cmd6.Size = New System.Drawing.Size(60, 50)
        Me.cmd6.TabIndex = 12
        Me.cmd6.Text = "6"
        '
        'cmdX
        '
        Me.cmdX.AllowFocus = False
        Me.cmdX.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdX.Appearance.Options.UseFont = True
        Me.cmdX.ImagePath = ""
        Me.cmdX.ImageText = ""
        Me.cmdX.Location = New System.Drawing.Point(193, 53)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.NTSContextMenu = Nothing
        Me.cmdX.Size = New System.Drawing.Size(60, 50)
        Me.cmdX.TabIndex = 21
        Me.cmdX.Text = "X"
        '
        'cmd7
        '
        Me.cmd7.AllowFocus = False
        Me.cmd7.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd7.Appearance.Options.UseFont = True
        Me.cmd7.ImagePath = ""
        Me.cmd7.ImageText = ""
        Me.cmd7.Location = New System.Drawing.Point(4, 106)
        Me.cmd7.Name = "cmd7"
        Me.cmd7.NTSContextMenu = Nothing
        Me.cmd7.Size = New System.Drawing.Size(60, 50)
        Me.cmd7.TabIndex = 13
        Me.cmd7.Text = "7"
        '
        'cmdOk
        '
        Me.cmdOk.AllowFocus = False
        Me.cmdOk.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Appearance.Options.UseFont = True
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(193, 159)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(60, 50)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "Ok"
        '
        'cmd8
        '
        Me.cmd8.AllowFocus = False
        Me.cmd8.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd8.Appearance.Options.UseFont = True
        Me.cmd8.ImagePath = ""
        Me.cmd8.ImageText = ""
        Me.cmd8.Location = New System.Drawing.Point(67, 106)
        Me.cmd8.Name = "cmd8"
        Me.cmd8.NTSContextMenu = Nothing
        Me.cmd8.Size = New System.Drawing.Size(60, 50)
        Me.cmd8.TabIndex = 14
        Me.cmd8.Text = "8"
        '
        'cmd00
        '
        Me.cmd00.AllowFocus = False
        Me.cmd00.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd00.Appearance.Options.UseFont = True
        Me.cmd00.ImagePath = ""
        Me.cmd00.ImageText = ""
        Me.cmd00.Location = New System.Drawing.Point(130, 159)
        Me.cmd00.Name = "cmd00"
        Me.cmd00.NTSContextMenu = Nothing
        Me.cmd00.Size = New System.Drawing.Size(60, 50)
        Me.cmd00.TabIndex = 19
        Me.cmd00.Text = "00"
        '
        'cmd9
        '
        Me.cmd9.AllowFocus = False
        Me.cmd9.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd9.Appearance.Options.UseFont = True
        Me.cmd9.ImagePath = ""
        Me.cmd9.ImageText = ""
        Me.cmd9.Location = New System.Drawing.Point(130, 106)
        Me.cmd9.Name = "cmd9"
        Me.cmd9.NTSContextMenu = Nothing
        Me.cmd9.Size = New System.Drawing.Size(60, 50)
        Me.cmd9.TabIndex = 15
        Me.cmd9.Text = "9"
        '
        'cmd0
        '
        Me.cmd0.AllowFocus = False
        Me.cmd0.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd0.Appearance.Options.UseFont = True
        Me.cmd0.ImagePath = ""
        Me.cmd0.ImageText = ""
        Me.cmd0.Location = New System.Drawing.Point(67, 159)
        Me.cmd0.Name = "cmd0"
        Me.cmd0.NTSContextMenu = Nothing
        Me.cmd0.Size = New System.Drawing.Size(60, 50)
        Me.cmd0.TabIndex = 18
        Me.cmd0.Text = "0"
        '
        'cmdPunto
        '
        Me.cmdPunto.AllowFocus = False
        Me.cmdPunto.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPunto.Appearance.Options.UseFont = True
        Me.cmdPunto.ImagePath = ""
        Me.cmdPunto.ImageText = ""
        Me.cmdPunto.Location = New System.Drawing.Point(4, 159)
        Me.cmdPunto.Name = "cmdPunto"
        Me.cmdPunto.NTSContextMenu = Nothing
        Me.cmdPunto.Size = New System.Drawing.Size(60, 50)
        Me.cmdPunto.TabIndex = 16
        Me.cmdPunto.Text = "."
        '
        'edInfoPromo
        '
        Me.edInfoPromo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edInfoPromo.Location = New System.Drawing.Point(0, 0)
        Me.edInfoPromo.Name = "edInfoPromo"
        Me.edInfoPromo.NTSDbField = ""
        Me.edInfoPromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edInfoPromo.Size = New System.Drawing.Size(0, 0)
        Me.edInfoPromo.TabIndex = 25
        '
        'pnArti
        '
        Me.pnArti.AllowDrop = True
        Me.pnArti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnArti.Appearance.Options.UseBackColor = True
        Me.pnArti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArti.Controls.Add(Me.pnQtaScn)
        Me.pnArti.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnArti.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnArti.Location = New System.Drawing.Point(0, 0)
        Me.pnArti.Name = "pnArti"
        Me.pnArti.NTSActiveTrasparency = True
        Me.pnArti.Size = New System.Drawing.Size(792, 43)
        Me.pnArti.TabIndex = 0
        Me.pnArti.Text = "NtsPanel1"
        '
        'pnQtaScn
        '
        Me.pnQtaScn.AllowDrop = True
        Me.pnQtaScn.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnQtaScn.Appearance.Options.UseBackColor = True
        Me.pnQtaScn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnQtaScn.Controls.Add(Me.lbEt_serie)
        Me.pnQtaScn.Controls.Add(Me.lbEt_anno)
        Me.pnQtaScn.Controls.Add(Me.pnInserimentoDati)
        Me.pnQtaScn.Controls.Add(Me.lbN)
        Me.pnQtaScn.Controls.Add(Me.lbXx_tipork)
        Me.pnQtaScn.Controls.Add(Me.lbEt_numcom)
        Me.pnQtaScn.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnQtaScn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnQtaScn.Location = New System.Drawing.Point(0, 0)
        Me.pnQtaScn.Name = "pnQtaScn"
        Me.pnQtaScn.NTSActiveTrasparency = True
        Me.pnQtaScn.Size = New System.Drawing.Size(792, 43)
        Me.pnQtaScn.TabIndex = 9
        Me.pnQtaScn.Text = "NtsPanel1"
        '
        'lbEt_serie
        '
        Me.lbEt_serie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEt_serie.AutoSize = True
        Me.lbEt_serie.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_serie.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_serie.Location = New System.Drawing.Point(703, 22)
        Me.lbEt_serie.Name = "lbEt_serie"
        Me.lbEt_serie.NTSDbField = ""
        Me.lbEt_serie.Size = New System.Drawing.Size(38, 16)
        Me.lbEt_serie.TabIndex = 13
        Me.lbEt_serie.Text = " ABC"
        Me.lbEt_serie.Tooltip = ""
        Me.lbEt_serie.UseMnemonic = False
        '
        'lbEt_anno
        '
        Me.lbEt_anno.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEt_anno.AutoSize = True
        Me.lbEt_anno.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_anno.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_anno.Location = New System.Drawing.Point(667, 22)
        Me.lbEt_anno.Name = "lbEt_anno"
        Me.lbEt_anno.NTSDbField = ""
        Me.lbEt_anno.Size = New System.Drawing.Size(40, 16)
        Me.lbEt_anno.TabIndex = 14
        Me.lbEt_anno.Text = "2011"
        Me.lbEt_anno.Tooltip = ""
        Me.lbEt_anno.UseMnemonic = False
        '
        'pnInserimentoDati
        '
        Me.pnInserimentoDati.AllowDrop = True
        Me.pnInserimentoDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInserimentoDati.Appearance.Options.UseBackColor = True
        Me.pnInserimentoDati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInserimentoDati.Controls.Add(Me.pnInserimentoDatiFill)
        Me.pnInserimentoDati.Controls.Add(Me.pnInserimentoDatiRight)
        Me.pnInserimentoDati.Controls.Add(Me.pnInserimentoDatiLeft)
        Me.pnInserimentoDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInserimentoDati.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnInserimentoDati.Location = New System.Drawing.Point(0, 0)
        Me.pnInserimentoDati.Name = "pnInserimentoDati"
        Me.pnInserimentoDati.NTSActiveTrasparency = True
        Me.pnInserimentoDati.Size = New System.Drawing.Size(671, 43)
        Me.pnInserimentoDati.TabIndex = 12
        Me.pnInserimentoDati.Text = "NtsPanel1"
        '
        'pnInserimentoDatiFill
        '
        Me.pnInserimentoDatiFill.AllowDrop = True
        Me.pnInserimentoDatiFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInserimentoDatiFill.Appearance.Options.UseBackColor = True
        Me.pnInserimentoDatiFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInserimentoDatiFill.Controls.Add(Me.pnZoomGrafico)
        Me.pnInserimentoDatiFill.Controls.Add(Me.pnArtico)
        Me.pnInserimentoDatiFill.Controls.Add(Me.edAbbuono)
        Me.pnInserimentoDatiFill.Controls.Add(Me.edQuant)
        Me.pnInserimentoDatiFill.Controls.Add(Me.lbAbbuono)
        Me.pnInserimentoDatiFill.Controls.Add(Me.edSconto)
        Me.pnInserimentoDatiFill.Controls.Add(Me.edPrezzo)
        Me.pnInserimentoDatiFill.Controls.Add(Me.lbQuant)
        Me.pnInserimentoDatiFill.Controls.Add(Me.lbSconto)
        Me.pnInserimentoDatiFill.Controls.Add(Me.lbPrezzo)
        Me.pnInserimentoDatiFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInserimentoDatiFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnInserimentoDatiFill.Location = New System.Drawing.Point(50, 0)
        Me.pnInserimentoDatiFill.Name = "pnInserimentoDatiFill"
        Me.pnInserimentoDatiFill.NTSActiveTrasparency = True
        Me.pnInserimentoDatiFill.Size = New System.Drawing.Size(571, 43)
        Me.pnInserimentoDatiFill.TabIndex = 2
        Me.pnInserimentoDatiFill.Text = "NtsPanel3"
        '
        'pnZoomGrafico
        '
        Me.pnZoomGrafico.AllowDrop = True
        Me.pnZoomGrafico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnZoomGrafico.Appearance.Options.UseBackColor = True
        Me.pnZoomGrafico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnZoomGrafico.Controls.Add(Me.cmdZoomGrafico)
        Me.pnZoomGrafico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnZoomGrafico.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnZoomGrafico.Location = New System.Drawing.Point(155, 0)
        Me.pnZoomGrafico.Name = "pnZoomGrafico"
        Me.pnZoomGrafico.NTSActiveTrasparency = True
        Me.pnZoomGrafico.Size = New System.Drawing.Size(66, 43)
        Me.pnZoomGrafico.TabIndex = 11
        Me.pnZoomGrafico.Text = "NtsPanel1"
        '
        'cmdZoomGrafico
        '
        Me.cmdZoomGrafico.Appearance.Options.UseTextOptions = True
        Me.cmdZoomGrafico.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdZoomGrafico.ImagePath = ""
        Me.cmdZoomGrafico.ImageText = ""
        Me.cmdZoomGrafico.Location = New System.Drawing.Point(2, 2)
        Me.cmdZoomGrafico.Name = "cmdZoomGrafico"
        Me.cmdZoomGrafico.NTSContextMenu = Nothing
        Me.cmdZoomGrafico.Size = New System.Drawing.Size(62, 40)
        Me.cmdZoomGrafico.TabIndex = 11
        Me.cmdZoomGrafico.Text = "Ricerca grafica"
        '
        'pnArtico
        '
        Me.pnArtico.AllowDrop = True
        Me.pnArtico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnArtico.Appearance.Options.UseBackColor = True
        Me.pnArtico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArtico.Controls.Add(Me.edCodart)
        Me.pnArtico.Controls.Add(Me.lbArticolo)
        Me.pnArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnArtico.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnArtico.Location = New System.Drawing.Point(0, 0)
        Me.pnArtico.Name = "pnArtico"
        Me.pnArtico.NTSActiveTrasparency = True
        Me.pnArtico.Size = New System.Drawing.Size(155, 43)
        Me.pnArtico.TabIndex = 10
        Me.pnArtico.Text = "NtsPanel1"
        '
        'edCodart
        '
        Me.edCodart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodart.EditValue = ""
        Me.edCodart.Location = New System.Drawing.Point(47, 8)
        Me.edCodart.Name = "edCodart"
        Me.edCodart.NTSDbField = ""
        Me.edCodart.NTSForzaVisZoom = False
        Me.edCodart.NTSOldValue = ""
        Me.edCodart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodart.Properties.AutoHeight = False
        Me.edCodart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodart.Properties.MaxLength = 65536
        Me.edCodart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodart.Size = New System.Drawing.Size(102, 28)
        Me.edCodart.TabIndex = 1
        '
        'lbArticolo
        '
        Me.lbArticolo.BackColor = System.Drawing.Color.LightCyan
        Me.lbArticolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbArticolo.Location = New System.Drawing.Point(5, 4)
        Me.lbArticolo.Name = "lbArticolo"
        Me.lbArticolo.NTSDbField = ""
        Me.lbArticolo.Size = New System.Drawing.Size(148, 36)
        Me.lbArticolo.TabIndex = 0
        Me.lbArticolo.Text = "Articolo"
        Me.lbArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbArticolo.Tooltip = ""
        Me.lbArticolo.UseMnemonic = False
        '
        'edAbbuono
        '
        Me.edAbbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAbbuono.EditValue = "0"
        Me.edAbbuono.Location = New System.Drawing.Point(564, 7)
        Me.edAbbuono.Name = "edAbbuono"
        Me.edAbbuono.NTSDbField = ""
        Me.edAbbuono.NTSFormat = "0"
        Me.edAbbuono.NTSForzaVisZoom = False
        Me.edAbbuono.NTSOldValue = ""
        Me.edAbbuono.Properties.Appearance.Options.UseTextOptions = True
        Me.edAbbuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAbbuono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAbbuono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAbbuono.Properties.AutoHeight = False
        Me.edAbbuono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAbbuono.Properties.MaxLength = 65536
        Me.edAbbuono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAbbuono.Size = New System.Drawing.Size(50, 28)
        Me.edAbbuono.TabIndex = 17
        '
        'edQuant
        '
        Me.edQuant.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant.EditValue = "0"
        Me.edQuant.Location = New System.Drawing.Point(249, 7)
        Me.edQuant.Name = "edQuant"
        Me.edQuant.NTSDbField = ""
        Me.edQuant.NTSFormat = "0"
        Me.edQuant.NTSForzaVisZoom = False
        Me.edQuant.NTSOldValue = "0"
        Me.edQuant.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant.Properties.AutoHeight = False
        Me.edQuant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant.Properties.MaxLength = 65536
        Me.edQuant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant.Size = New System.Drawing.Size(50, 28)
        Me.edQuant.TabIndex = 7
        '
        'lbAbbuono
        '
        Me.lbAbbuono.BackColor = System.Drawing.Color.LightCyan
        Me.lbAbbuono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAbbuono.Location = New System.Drawing.Point(513, 3)
        Me.lbAbbuono.Name = "lbAbbuono"
        Me.lbAbbuono.NTSDbField = ""
        Me.lbAbbuono.Size = New System.Drawing.Size(105, 36)
        Me.lbAbbuono.TabIndex = 16
        Me.lbAbbuono.Text = "Abbuono"
        Me.lbAbbuono.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAbbuono.Tooltip = ""
        Me.lbAbbuono.UseMnemonic = False
        '
        'edSconto
        '
        Me.edSconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSconto.EditValue = "100"
        Me.edSconto.Location = New System.Drawing.Point(456, 7)
        Me.edSconto.Name = "edSconto"
        Me.edSconto.NTSDbField = ""
        Me.edSconto.NTSFormat = "0"
        Me.edSconto.NTSForzaVisZoom = False
        Me.edSconto.NTSOldValue = "100"
        Me.edSconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edSconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSconto.Properties.AutoHeight = False
        Me.edSconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSconto.Size = New System.Drawing.Size(50, 28)
        Me.edSconto.TabIndex = 8
        '
        'edPrezzo
        '
        Me.edPrezzo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPrezzo.EditValue = "0"
        Me.edPrezzo.Location = New System.Drawing.Point(347, 7)
        Me.edPrezzo.Name = "edPrezzo"
        Me.edPrezzo.NTSDbField = ""
        Me.edPrezzo.NTSFormat = "0"
        Me.edPrezzo.NTSForzaVisZoom = False
        Me.edPrezzo.NTSOldValue = ""
        Me.edPrezzo.Properties.Appearance.Options.UseTextOptions = True
        Me.edPrezzo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPrezzo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPrezzo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPrezzo.Properties.AutoHeight = False
        Me.edPrezzo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPrezzo.Properties.MaxLength = 65536
        Me.edPrezzo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPrezzo.Size = New System.Drawing.Size(60, 28)
        Me.edPrezzo.TabIndex = 10
        '
        'lbQuant
        '
        Me.lbQuant.BackColor = System.Drawing.Color.LightCyan
        Me.lbQuant.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbQuant.Location = New System.Drawing.Point(222, 3)
        Me.lbQuant.Name = "lbQuant"
        Me.lbQuant.NTSDbField = ""
        Me.lbQuant.Size = New System.Drawing.Size(81, 36)
        Me.lbQuant.TabIndex = 2
        Me.lbQuant.Text = "Qta"
        Me.lbQuant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbQuant.Tooltip = ""
        Me.lbQuant.UseMnemonic = False
        '
        'lbSconto
        '
        Me.lbSconto.BackColor = System.Drawing.Color.LightCyan
        Me.lbSconto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSconto.Location = New System.Drawing.Point(414, 3)
        Me.lbSconto.Name = "lbSconto"
        Me.lbSconto.NTSDbField = ""
        Me.lbSconto.Size = New System.Drawing.Size(96, 36)
        Me.lbSconto.TabIndex = 4
        Me.lbSconto.Text = "Sconto"
        Me.lbSconto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbSconto.Tooltip = ""
        Me.lbSconto.UseMnemonic = False
        '
        'lbPrezzo
        '
        Me.lbPrezzo.BackColor = System.Drawing.Color.LightCyan
        Me.lbPrezzo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPrezzo.Location = New System.Drawing.Point(306, 3)
        Me.lbPrezzo.Name = "lbPrezzo"
        Me.lbPrezzo.NTSDbField = ""
        Me.lbPrezzo.Size = New System.Drawing.Size(105, 36)
        Me.lbPrezzo.TabIndex = 9
        Me.lbPrezzo.Text = "Prezzo"
        Me.lbPrezzo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbPrezzo.Tooltip = ""
        Me.lbPrezzo.UseMnemonic = False
        '
        'pnInserimentoDatiRight
        '
        Me.pnInserimentoDatiRight.AllowDrop = True
        Me.pnInserimentoDatiRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInserimentoDatiRight.Appearance.Options.UseBackColor = True
        Me.pnInserimentoDatiRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInserimentoDatiRight.Controls.Add(Me.cmdAttivaGiftCard)
        Me.pnInserimentoDatiRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInserimentoDatiRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnInserimentoDatiRight.Location = New System.Drawing.Point(621, 0)
        Me.pnInserimentoDatiRight.Name = "pnInserimentoDatiRight"
        Me.pnInserimentoDatiRight.NTSActiveTrasparency = True
        Me.pnInserimentoDatiRight.Size = New System.Drawing.Size(50, 43)
        Me.pnInserimentoDatiRight.TabIndex = 1
        Me.pnInserimentoDatiRight.Text = "NtsPanel3"
        '
        'cmdAttivaGiftCard
        '
        Me.cmdAttivaGiftCard.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmdAttivaGiftCard.Appearance.Options.UseBackColor = True
        Me.cmdAttivaGiftCard.Appearance.Options.UseTextOptions = True
        Me.cmdAttivaGiftCard.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdAttivaGiftCard.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.cmdAttivaGiftCard.ImagePath = ""
        Me.cmdAttivaGiftCard.ImageText = ""
        Me.cmdAttivaGiftCard.Location = New System.Drawing.Point(0, 3)
        Me.cmdAttivaGiftCard.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdAttivaGiftCard.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdAttivaGiftCard.Name = "cmdAttivaGiftCard"
        Me.cmdAttivaGiftCard.NTSContextMenu = Nothing
        Me.cmdAttivaGiftCard.Size = New System.Drawing.Size(45, 36)
        Me.cmdAttivaGiftCard.TabIndex = 2
        Me.cmdAttivaGiftCard.Text = "Gift Card"
        '
        'pnInserimentoDatiLeft
        '
        Me.pnInserimentoDatiLeft.AllowDrop = True
        Me.pnInserimentoDatiLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInserimentoDatiLeft.Appearance.Options.UseBackColor = True
        Me.pnInserimentoDatiLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInserimentoDatiLeft.Controls.Add(Me.cmdAttivaArticolo)
        Me.pnInserimentoDatiLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnInserimentoDatiLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnInserimentoDatiLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnInserimentoDatiLeft.Name = "pnInserimentoDatiLeft"
        Me.pnInserimentoDatiLeft.NTSActiveTrasparency = True
        Me.pnInserimentoDatiLeft.Size = New System.Drawing.Size(50, 43)
        Me.pnInserimentoDatiLeft.TabIndex = 0
        Me.pnInserimentoDatiLeft.Text = "NtsPanel2"
        Me.pnInserimentoDatiLeft.Visible = False
        '
        'cmdAttivaArticolo
        '
        Me.cmdAttivaArticolo.Appearance.BackColor = System.Drawing.Color.LightCyan
        Me.cmdAttivaArticolo.Appearance.Options.UseBackColor = True
        Me.cmdAttivaArticolo.Appearance.Options.UseTextOptions = True
        Me.cmdAttivaArticolo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdAttivaArticolo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.cmdAttivaArticolo.ImagePath = ""
        Me.cmdAttivaArticolo.ImageText = ""
        Me.cmdAttivaArticolo.Location = New System.Drawing.Point(5, 4)
        Me.cmdAttivaArticolo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdAttivaArticolo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdAttivaArticolo.Name = "cmdAttivaArticolo"
        Me.cmdAttivaArticolo.NTSContextMenu = Nothing
        Me.cmdAttivaArticolo.Size = New System.Drawing.Size(45, 36)
        Me.cmdAttivaArticolo.TabIndex = 1
        Me.cmdAttivaArticolo.Text = "Articolo"
        '
        'lbN
        '
        Me.lbN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbN.BackColor = System.Drawing.Color.Transparent
        Me.lbN.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbN.Location = New System.Drawing.Point(665, 5)
        Me.lbN.Name = "lbN"
        Me.lbN.NTSDbField = ""
        Me.lbN.Size = New System.Drawing.Size(122, 16)
        Me.lbN.TabIndex = 11
        Me.lbN.Text = "Comanda N°"
        Me.lbN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbN.Tooltip = ""
        Me.lbN.UseMnemonic = False
        '
        'lbXx_tipork
        '
        Me.lbXx_tipork.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_tipork.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipork.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXx_tipork.Location = New System.Drawing.Point(667, 4)
        Me.lbXx_tipork.Name = "lbXx_tipork"
        Me.lbXx_tipork.NTSDbField = ""
        Me.lbXx_tipork.Size = New System.Drawing.Size(123, 16)
        Me.lbXx_tipork.TabIndex = 15
        Me.lbXx_tipork.Text = "Fattura imm. emessa"
        Me.lbXx_tipork.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXx_tipork.Tooltip = ""
        Me.lbXx_tipork.UseMnemonic = False
        Me.lbXx_tipork.Visible = False
        '
        'lbEt_numcom
        '
        Me.lbEt_numcom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEt_numcom.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numcom.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_numcom.Location = New System.Drawing.Point(670, 22)
        Me.lbEt_numcom.Name = "lbEt_numcom"
        Me.lbEt_numcom.NTSDbField = ""
        Me.lbEt_numcom.Size = New System.Drawing.Size(120, 16)
        Me.lbEt_numcom.TabIndex = 12
        Me.lbEt_numcom.Text = "9999999"
        Me.lbEt_numcom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbEt_numcom.Tooltip = ""
        Me.lbEt_numcom.UseMnemonic = False
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.pnFunc)
        Me.pnBottom.Controls.Add(Me.cmdApriCassetto)
        Me.pnBottom.Controls.Add(Me.cmdDettaglio)
        Me.pnBottom.Controls.Add(Me.cmdTastiera)
        Me.pnBottom.Controls.Add(Me.cmdReso)
        Me.pnBottom.Controls.Add(Me.cmdDx)
        Me.pnBottom.Controls.Add(Me.cmdGiu)
        Me.pnBottom.Controls.Add(Me.cmdSu)
        Me.pnBottom.Controls.Add(Me.cmdSx)
        Me.pnBottom.Controls.Add(Me.cmdSubtotale)
        Me.pnBottom.Controls.Add(Me.cmdDifetto)
        Me.pnBottom.Controls.Add(Me.cmdAnnulla)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 498)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(792, 68)
        Me.pnBottom.TabIndex = 8
        Me.pnBottom.Text = "NtsPanel1"
        '
        'pnFunc
        '
        Me.pnFunc.AllowDrop = True
        Me.pnFunc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFunc.Appearance.Options.UseBackColor = True
        Me.pnFunc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFunc.Controls.Add(Me.cmdFunc07)
        Me.pnFunc.Controls.Add(Me.cmdFunc06)
        Me.pnFunc.Controls.Add(Me.cmdFunc10)
        Me.pnFunc.Controls.Add(Me.cmdFunc05)
        Me.pnFunc.Controls.Add(Me.cmdFunc09)
        Me.pnFunc.Controls.Add(Me.cmdFunc03)
        Me.pnFunc.Controls.Add(Me.cmdFunc04)
        Me.pnFunc.Controls.Add(Me.cmdFunc08)
        Me.pnFunc.Controls.Add(Me.cmdFunc02)
        Me.pnFunc.Controls.Add(Me.cmdFunc01)
        Me.pnFunc.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

#End Region

End Class
