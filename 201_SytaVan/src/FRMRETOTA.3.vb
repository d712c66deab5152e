Partial Public Class FRMRETOTA
	Inherits FRM__CHIL


	'---------------------------------------------------------------------------------------------------------------
	Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETOTA))
		'
		'pnTastiera
		'
		Me.pnTastiera.Size = New System.Drawing.Size(257, 417)
		Me.pnTastiera.TabIndex = 120
		Me.pnTastiera.Text = "NtsPanel2"
		Me.ckGenFattFigurativa.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckGenFattFigurativa.Location = New System.Drawing.Point(140, 102)
		Me.ckGenFattFigurativa.Name = "ckGenFattFigurativa"
		Me.ckGenFattFigurativa.NTSCheckValue = "S"
		Me.ckGenFattFigurativa.NTSUnCheckValue = "N"
		Me.ckGenFattFigurativa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckGenFattFigurativa.Properties.Appearance.Options.UseBackColor = True
		Me.ckGenFattFigurativa.Properties.AutoHeight = False
		Me.ckGenFattFigurativa.Properties.Caption = "Fattura Figurativa"
		Me.ckGenFattFigurativa.Size = New System.Drawing.Size(112, 28)
		Me.ckGenFattFigurativa.TabIndex = 119
		Me.ckAcconto.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckAcconto.Location = New System.Drawing.Point(7, 102)
		Me.ckAcconto.Name = "ckAcconto"
		Me.ckAcconto.NTSCheckValue = "S"
		Me.ckAcconto.NTSUnCheckValue = "N"
		Me.ckAcconto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckAcconto.Properties.Appearance.Options.UseBackColor = True
		Me.ckAcconto.Properties.AutoHeight = False
		Me.ckAcconto.Properties.Caption = "Acconto"
		Me.ckAcconto.Size = New System.Drawing.Size(131, 28)
		Me.ckAcconto.TabIndex = 119
		'
		'cmdTastiera
		'
		Me.cmdTastiera.Appearance.Options.UseTextOptions = True
		Me.cmdTastiera.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Center
		Me.cmdTastiera.Appearance.TextOptions.VAlignment = Global.DevExpress.Utils.VertAlignment.Bottom
		Me.cmdTastiera.Image = CType(resources.GetObject("cmdTastiera.Image"), System.Drawing.Image)
		Me.cmdTastiera.ImageAlignment = Global.DevExpress.Utils.HorzAlignment.Center
		Me.cmdTastiera.ImagePath = ""
		Me.cmdTastiera.ImageText = "Tastiera"
		Me.cmdTastiera.Location = New System.Drawing.Point(3, 345)
		Me.cmdTastiera.Name = "cmdTastiera"
		Me.cmdTastiera.NTSContextMenu = Nothing
		Me.cmdTastiera.Size = New System.Drawing.Size(100, 66)
		Me.cmdTastiera.TabIndex = 116
		Me.cmdTastiera.Text = "Tastiera"
		'
		'cmdC
		'
		Me.cmdC.AllowFocus = False
		Me.cmdC.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdC.Appearance.Options.UseFont = True
		Me.cmdC.ImagePath = ""
		Me.cmdC.ImageText = ""
		Me.cmdC.Location = New System.Drawing.Point(192, 130)
		Me.cmdC.Name = "cmdC"
		Me.cmdC.NTSContextMenu = Nothing
		Me.cmdC.Size = New System.Drawing.Size(60, 50)
		Me.cmdC.TabIndex = 33
		Me.cmdC.Text = "C"
		'
		'cmdScn
		'
		Me.cmdScn.AllowFocus = False
		Me.cmdScn.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdScn.Appearance.Options.UseFont = True
		Me.cmdScn.ImagePath = ""
		Me.cmdScn.ImageText = ""
		Me.cmdScn.Location = New System.Drawing.Point(192, 183)
		Me.cmdScn.Name = "cmdScn"
		Me.cmdScn.NTSContextMenu = Nothing
		Me.cmdScn.Size = New System.Drawing.Size(60, 50)
		Me.cmdScn.TabIndex = 38
		Me.cmdScn.Text = "%"
		'
		'cmdMeno
		'
		Me.cmdMeno.AllowFocus = False
		Me.cmdMeno.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdMeno.Appearance.Options.UseFont = True
		Me.cmdMeno.ImagePath = ""
		Me.cmdMeno.ImageText = ""
		Me.cmdMeno.Location = New System.Drawing.Point(192, 236)
		Me.cmdMeno.Name = "cmdMeno"
		Me.cmdMeno.NTSContextMenu = Nothing
		Me.cmdMeno.Size = New System.Drawing.Size(60, 50)
		Me.cmdMeno.TabIndex = 37
		Me.cmdMeno.Text = "-"
		'
		'cmdOk
		'
		Me.cmdOk.AllowFocus = False
		Me.cmdOk.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOk.Appearance.Options.UseFont = True
		Me.cmdOk.ImagePath = ""
		Me.cmdOk.ImageText = ""
		Me.cmdOk.Location = New System.Drawing.Point(192, 289)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.NTSContextMenu = Nothing
		Me.cmdOk.Size = New System.Drawing.Size(60, 50)
		Me.cmdOk.TabIndex = 36
		Me.cmdOk.Text = "Ok"
		'
		'cmd00
		'
		Me.cmd00.AllowFocus = False
		Me.cmd00.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd00.Appearance.Options.UseFont = True
		Me.cmd00.ImagePath = ""
		Me.cmd00.ImageText = ""
		Me.cmd00.Location = New System.Drawing.Point(129, 289)
		Me.cmd00.Name = "cmd00"
		Me.cmd00.NTSContextMenu = Nothing
		Me.cmd00.Size = New System.Drawing.Size(60, 50)
		Me.cmd00.TabIndex = 35
		Me.cmd00.Text = "00"
		'
		'cmdAnnulla
		'
		Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
		Me.cmdAnnulla.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Center
		Me.cmdAnnulla.Appearance.TextOptions.VAlignment = Global.DevExpress.Utils.VertAlignment.Bottom
		Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
		Me.cmdAnnulla.ImageAlignment = Global.DevExpress.Utils.HorzAlignment.Center
		Me.cmdAnnulla.ImagePath = ""
		Me.cmdAnnulla.ImageText = "Indietro"
		Me.cmdAnnulla.Location = New System.Drawing.Point(151, 345)
		Me.cmdAnnulla.Name = "cmdAnnulla"
		Me.cmdAnnulla.NTSContextMenu = Nothing
		Me.cmdAnnulla.Size = New System.Drawing.Size(100, 66)
		Me.cmdAnnulla.TabIndex = 114
		Me.cmdAnnulla.Text = "Indietro"
		'
		'cmd0
		'
		Me.cmd0.AllowFocus = False
		Me.cmd0.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd0.Appearance.Options.UseFont = True
		Me.cmd0.ImagePath = ""
		Me.cmd0.ImageText = ""
		Me.cmd0.Location = New System.Drawing.Point(66, 289)
		Me.cmd0.Name = "cmd0"
		Me.cmd0.NTSContextMenu = Nothing
		Me.cmd0.Size = New System.Drawing.Size(60, 50)
		Me.cmd0.TabIndex = 34
		Me.cmd0.Text = "0"
		'
		'cmdPunto
		'
		Me.cmdPunto.AllowFocus = False
		Me.cmdPunto.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPunto.Appearance.Options.UseFont = True
		Me.cmdPunto.ImagePath = ""
		Me.cmdPunto.ImageText = ""
		Me.cmdPunto.Location = New System.Drawing.Point(3, 289)
		Me.cmdPunto.Name = "cmdPunto"
		Me.cmdPunto.NTSContextMenu = Nothing
		Me.cmdPunto.Size = New System.Drawing.Size(60, 50)
		Me.cmdPunto.TabIndex = 32
		Me.cmdPunto.Text = "."
		'
		'cmd9
		'
		Me.cmd9.AllowFocus = False
		Me.cmd9.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd9.Appearance.Options.UseFont = True
		Me.cmd9.ImagePath = ""
		Me.cmd9.ImageText = ""
		Me.cmd9.Location = New System.Drawing.Point(129, 236)
		Me.cmd9.Name = "cmd9"
		Me.cmd9.NTSContextMenu = Nothing
		Me.cmd9.Size = New System.Drawing.Size(60, 50)
		Me.cmd9.TabIndex = 31
		Me.cmd9.Text = "9"
		'
		'cmd8
		'
		Me.cmd8.AllowFocus = False
		Me.cmd8.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd8.Appearance.Options.UseFont = True
		Me.cmd8.ImagePath = ""
		Me.cmd8.ImageText = ""
		Me.cmd8.Location = New System.Drawing.Point(66, 236)
		Me.cmd8.Name = "cmd8"
		Me.cmd8.NTSContextMenu = Nothing
		Me.cmd8.Size = New System.Drawing.Size(60, 50)
		Me.cmd8.TabIndex = 30
		Me.cmd8.Text = "8"
		'
		'cmd7
		'
		Me.cmd7.AllowFocus = False
		Me.cmd7.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd7.Appearance.Options.UseFont = True
		Me.cmd7.ImagePath = ""
		Me.cmd7.ImageText = ""
		Me.cmd7.Location = New System.Drawing.Point(3, 236)
		Me.cmd7.Name = "cmd7"
		Me.cmd7.NTSContextMenu = Nothing
		Me.cmd7.Size = New System.Drawing.Size(60, 50)
		Me.cmd7.TabIndex = 29
		Me.cmd7.Text = "7"
		'
		'cmd6
		'
		Me.cmd6.AllowFocus = False
		Me.cmd6.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd6.Appearance.Options.UseFont = True
		Me.cmd6.ImagePath = ""
		Me.cmd6.ImageText = ""
		Me.cmd6.Location = New System.Drawing.Point(129, 183)
		Me.cmd6.Name = "cmd6"
		Me.cmd6.NTSContextMenu = Nothing
		Me.cmd6.Size = New System.Drawing.Size(60, 50)
		Me.cmd6.TabIndex = 28
		Me.cmd6.Text = "6"
		'
		'cmd5
		'
		Me.cmd5.AllowFocus = False
		Me.cmd5.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd5.Appearance.Options.UseFont = True
		Me.cmd5.ImagePath = ""
		Me.cmd5.ImageText = ""
		Me.cmd5.Location = New System.Drawing.Point(66, 183)
		Me.cmd5.Name = "cmd5"
		Me.cmd5.NTSContextMenu = Nothing
		Me.cmd5.Size = New System.Drawing.Size(60, 50)
		Me.cmd5.TabIndex = 27
		Me.cmd5.Text = "5"
		'
		'cmd4
		'
		Me.cmd4.AllowFocus = False
		Me.cmd4.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd4.Appearance.Options.UseFont = True
		Me.cmd4.ImagePath = ""
		Me.cmd4.ImageText = ""
		Me.cmd4.Location = New System.Drawing.Point(3, 183)
		Me.cmd4.Name = "cmd4"
		Me.cmd4.NTSContextMenu = Nothing
		Me.cmd4.Size = New System.Drawing.Size(60, 50)
		Me.cmd4.TabIndex = 26
		Me.cmd4.Text = "4"
		'
		'cmd3
		'
		Me.cmd3.AllowFocus = False
		Me.cmd3.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd3.Appearance.Options.UseFont = True
		Me.cmd3.ImagePath = ""
		Me.cmd3.ImageText = ""
		Me.cmd3.Location = New System.Drawing.Point(129, 130)
		Me.cmd3.Name = "cmd3"
		Me.cmd3.NTSContextMenu = Nothing
		Me.cmd3.Size = New System.Drawing.Size(60, 50)
		Me.cmd3.TabIndex = 25
		Me.cmd3.Text = "3"
		'
		'cmd2
		'
		Me.cmd2.AllowFocus = False
		Me.cmd2.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd2.Appearance.Options.UseFont = True
		Me.cmd2.ImagePath = ""
		Me.cmd2.ImageText = ""
		Me.cmd2.Location = New System.Drawing.Point(66, 130)
		Me.cmd2.Name = "cmd2"
		Me.cmd2.NTSContextMenu = Nothing
		Me.cmd2.Size = New System.Drawing.Size(60, 50)
		Me.cmd2.TabIndex = 24
		Me.cmd2.Text = "2"
		'
		'cmd1
		'
		Me.cmd1.AllowFocus = False
		Me.cmd1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd1.Appearance.Options.UseFont = True
		Me.cmd1.ImagePath = ""
		Me.cmd1.ImageText = ""
		Me.cmd1.Location = New System.Drawing.Point(3, 130)
		Me.cmd1.Name = "cmd1"
		Me.cmd1.NTSContextMenu = Nothing
		Me.cmd1.Size = New System.Drawing.Size(60, 50)
		Me.cmd1.TabIndex = 23
		Me.cmd1.Text = "1"
		'
		'pnBottomDettDoc
		'
		Me.pnBottomDettDoc.AllowDrop = True
		Me.pnBottomDettDoc.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnBottomDettDoc.Appearance.Options.UseBackColor = True
		Me.pnBottomDettDoc.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnBottomDettDoc.Controls.Add(Me.fmStampe)
		Me.pnBottomDettDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnBottomDettDoc.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnBottomDettDoc.Location = New System.Drawing.Point(0, 0)
		Me.pnBottomDettDoc.Name = "pnBottomDettDoc"
		Me.pnBottomDettDoc.NTSActiveTrasparency = True
		Me.pnBottomDettDoc.Size = New System.Drawing.Size(257, 103)
		Me.pnBottomDettDoc.TabIndex = 8
		'
		'fmStampe
		'
		Me.fmStampe.AllowDrop = True
		Me.fmStampe.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.fmStampe.Appearance.Options.UseBackColor = True
		Me.fmStampe.Controls.Add(Me.ckScontrinoStampato)
		Me.fmStampe.Controls.Add(Me.ckPrnNoFisc)
		Me.fmStampe.Controls.Add(Me.ckPrnScontrino)
		Me.fmStampe.Controls.Add(Me.ckPrnScreen)
		Me.fmStampe.Controls.Add(Me.ckPrnDoc)
		Me.fmStampe.Controls.Add(Me.lbXx_scostp)
		Me.fmStampe.Controls.Add(Me.lbBackColorStampe)
		Me.fmStampe.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmStampe.Location = New System.Drawing.Point(2, 0)
		Me.fmStampe.Name = "fmStampe"
		Me.fmStampe.Size = New System.Drawing.Size(251, 101)
		Me.fmStampe.TabIndex = 0
		Me.fmStampe.Text = "Stampe"
		'
		'ckScontrinoStampato
		'
		Me.ckScontrinoStampato.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckScontrinoStampato.Location = New System.Drawing.Point(138, 20)
		Me.ckScontrinoStampato.Name = "ckScontrinoStampato"
		Me.ckScontrinoStampato.NTSCheckValue = "S"
		Me.ckScontrinoStampato.NTSUnCheckValue = "N"
		Me.ckScontrinoStampato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckScontrinoStampato.Properties.Appearance.Options.UseBackColor = True
		Me.ckScontrinoStampato.Properties.Appearance.Options.UseTextOptions = True
		Me.ckScontrinoStampato.Properties.Appearance.TextOptions.WordWrap = Global.DevExpress.Utils.WordWrap.NoWrap
		Me.ckScontrinoStampato.Properties.AutoHeight = False
		Me.ckScontrinoStampato.Properties.Caption = "Scontrino battuto a mano"
		Me.ckScontrinoStampato.Size = New System.Drawing.Size(111, 30)
		Me.ckScontrinoStampato.TabIndex = 5
		'
		'ckPrnNoFisc
		'
		Me.ckPrnNoFisc.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckPrnNoFisc.Location = New System.Drawing.Point(7, 47)
		Me.ckPrnNoFisc.Name = "ckPrnNoFisc"
		Me.ckPrnNoFisc.NTSCheckValue = "S"
		Me.ckPrnNoFisc.NTSUnCheckValue = "N"
		Me.ckPrnNoFisc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckPrnNoFisc.Properties.Appearance.Options.UseBackColor = True
		Me.ckPrnNoFisc.Properties.AutoHeight = False
		Me.ckPrnNoFisc.Properties.Caption = "Stampa scontrino non fiscale"
		Me.ckPrnNoFisc.Size = New System.Drawing.Size(171, 26)
		Me.ckPrnNoFisc.TabIndex = 1
		'
		'ckPrnScontrino
		'
		Me.ckPrnScontrino.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckPrnScontrino.Location = New System.Drawing.Point(7, 20)
		Me.ckPrnScontrino.Name = "ckPrnScontrino"
		Me.ckPrnScontrino.NTSCheckValue = "S"
		Me.ckPrnScontrino.NTSUnCheckValue = "N"
		Me.ckPrnScontrino.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckPrnScontrino.Properties.Appearance.Options.UseBackColor = True
		Me.ckPrnScontrino.Properties.AutoHeight = False
		Me.ckPrnScontrino.Properties.Caption = "Stampa scontrino"
		Me.ckPrnScontrino.Size = New System.Drawing.Size(123, 26)
		Me.ckPrnScontrino.TabIndex = 1
		'
		'ckPrnScreen
		'
		Me.ckPrnScreen.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckPrnScreen.Enabled = False
		Me.ckPrnScreen.Location = New System.Drawing.Point(138, 73)
		Me.ckPrnScreen.Name = "ckPrnScreen"
		Me.ckPrnScreen.NTSCheckValue = "S"
		Me.ckPrnScreen.NTSUnCheckValue = "N"
		Me.ckPrnScreen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckPrnScreen.Properties.Appearance.Options.UseBackColor = True
		Me.ckPrnScreen.Properties.AutoHeight = False
		Me.ckPrnScreen.Properties.Caption = "a video"
		Me.ckPrnScreen.Size = New System.Drawing.Size(111, 26)
		Me.ckPrnScreen.TabIndex = 3
		'
		'ckPrnDoc
		'
		Me.ckPrnDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckPrnDoc.Location = New System.Drawing.Point(7, 73)
		Me.ckPrnDoc.Name = "ckPrnDoc"
		Me.ckPrnDoc.NTSCheckValue = "S"
		Me.ckPrnDoc.NTSUnCheckValue = "N"
		Me.ckPrnDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckPrnDoc.Properties.Appearance.Options.UseBackColor = True
		Me.ckPrnDoc.Properties.AutoHeight = False
		Me.ckPrnDoc.Properties.Caption = "Stampa documento"
		Me.ckPrnDoc.Size = New System.Drawing.Size(123, 26)
		Me.ckPrnDoc.TabIndex = 2
		'
		'lbXx_scostp
		'
		Me.lbXx_scostp.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_scostp.Location = New System.Drawing.Point(5, 22)
		Me.lbXx_scostp.Name = "lbXx_scostp"
		Me.lbXx_scostp.NTSDbField = ""
		Me.lbXx_scostp.Size = New System.Drawing.Size(241, 26)
		Me.lbXx_scostp.TabIndex = 6
		Me.lbXx_scostp.Text = "Scontrino stampato in data ecc... ecc... ecc..."
		Me.lbXx_scostp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lbXx_scostp.Tooltip = ""
		Me.lbXx_scostp.UseMnemonic = False
		Me.lbXx_scostp.Visible = False
		'
		'lbBackColorStampe
		'
		Me.lbBackColorStampe.BackColor = System.Drawing.Color.Transparent
		Me.lbBackColorStampe.Dock = System.Windows.Forms.DockStyle.Left
		Me.lbBackColorStampe.Location = New System.Drawing.Point(2, 20)
		Me.lbBackColorStampe.Name = "lbBackColorStampe"
		Me.lbBackColorStampe.NTSDbField = ""
		Me.lbBackColorStampe.Size = New System.Drawing.Size(5, 79)
		Me.lbBackColorStampe.TabIndex = 4
		Me.lbBackColorStampe.Tooltip = ""
		Me.lbBackColorStampe.UseMnemonic = False
		'
		'tpInfo
		'
		Me.tpInfo.AllowDrop = True
		Me.tpInfo.Controls.Add(Me.Panel1)
		Me.tpInfo.Controls.Add(Me.NtsPanel1)
		Me.tpInfo.Controls.Add(Me.pnInfo)
		Me.tpInfo.Enable = True
		Me.tpInfo.Name = "tpInfo"
		Me.tpInfo.Size = New System.Drawing.Size(725, 417)
		Me.tpInfo.Text = "Altre informazioni"
		'
		'Panel1
		'
		Me.Panel1.AllowDrop = True
		Me.Panel1.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Panel1.Appearance.Options.UseBackColor = True
		Me.Panel1.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.Panel1.Controls.Add(Me.cmdEsci2)
		Me.Panel1.Location = New System.Drawing.Point(620, 342)
		Me.Panel1.LookAndFeel.Style = Global.DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.Panel1.LookAndFeel.UseDefaultLookAndFeel = False
		Me.Panel1.Name = "Panel1"
		Me.Panel1.NTSActiveTrasparency = True
		Me.Panel1.Size = New System.Drawing.Size(492, 72)
		Me.Panel1.TabIndex = 120
		'
		'cmdEsci2
		'
		Me.cmdEsci2.Appearance.Options.UseTextOptions = True
		Me.cmdEsci2.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Center
		Me.cmdEsci2.Appearance.TextOptions.VAlignment = Global.DevExpress.Utils.VertAlignment.Bottom
		Me.cmdEsci2.Image = CType(resources.GetObject("cmdEsci2.Image"), System.Drawing.Image)
		Me.cmdEsci2.ImageAlignment = Global.DevExpress.Utils.HorzAlignment.Center
		Me.cmdEsci2.ImagePath = ""
		Me.cmdEsci2.ImageText = "Indietro"
		Me.cmdEsci2.Location = New System.Drawing.Point(3, 3)
		Me.cmdEsci2.Name = "cmdEsci2"
		Me.cmdEsci2.NTSContextMenu = Nothing
		Me.cmdEsci2.Size = New System.Drawing.Size(100, 66)
		Me.cmdEsci2.TabIndex = 152
		Me.cmdEsci2.Text = "Indietro"
		'
		'NtsPanel1
		'
		Me.NtsPanel1.AllowDrop = True
		Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.NtsPanel1.Appearance.Options.UseBackColor = True
		Me.NtsPanel1.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.NtsPanel1.Controls.Add(Me.fmTco)
		Me.NtsPanel1.Cursor = System.Windows.Forms.Cursors.Default
		Me.NtsPanel1.Location = New System.Drawing.Point(3, 263)
		Me.NtsPanel1.LookAndFeel.Style = Global.DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.NtsPanel1.LookAndFeel.UseDefaultLookAndFeel = False
		Me.NtsPanel1.Name = "NtsPanel1"
		Me.NtsPanel1.NTSActiveTrasparency = True
		Me.NtsPanel1.Size = New System.Drawing.Size(437, 50)
		Me.NtsPanel1.TabIndex = 157
		Me.NtsPanel1.Text = "NtsPanel1"
		'
		'fmTco
		'
		Me.fmTco.AllowDrop = True
		Me.fmTco.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.fmTco.Appearance.Options.UseBackColor = True
		Me.fmTco.Controls.Add(Me.lbXx_codstag)
		Me.fmTco.Controls.Add(Me.lbEt_codstag)
		Me.fmTco.Controls.Add(Me.edEt_annotco)
		Me.fmTco.Controls.Add(Me.edEt_codstag)
		Me.fmTco.Controls.Add(Me.lbEt_annotco)
		Me.fmTco.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmTco.Location = New System.Drawing.Point(4, 1)
		Me.fmTco.Name = "fmTco"
		Me.fmTco.Size = New System.Drawing.Size(429, 48)
		Me.fmTco.TabIndex = 150
		Me.fmTco.Text = "Taglie e colori"
		'
		'lbXx_codstag
		'
		Me.lbXx_codstag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lbXx_codstag.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_codstag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_codstag.Location = New System.Drawing.Point(209, 21)
		Me.lbXx_codstag.Name = "lbXx_codstag"
		Me.lbXx_codstag.NTSDbField = ""
		Me.lbXx_codstag.Size = New System.Drawing.Size(217, 24)
		Me.lbXx_codstag.TabIndex = 83
		Me.lbXx_codstag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lbXx_codstag.Tooltip = ""
		Me.lbXx_codstag.UseMnemonic = False
		'
		'lbEt_codstag
		'
		Me.lbEt_codstag.AutoSize = True
		Me.lbEt_codstag.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_codstag.Location = New System.Drawing.Point(110, 26)
		Me.lbEt_codstag.Name = "lbEt_codstag"
		Me.lbEt_codstag.NTSDbField = ""
		Me.lbEt_codstag.Size = New System.Drawing.Size(49, 13)
		Me.lbEt_codstag.TabIndex = 79
		Me.lbEt_codstag.Text = "Stagione"
		Me.lbEt_codstag.Tooltip = ""
		Me.lbEt_codstag.UseMnemonic = False
		'
		'edEt_annotco
		'
		Me.edEt_annotco.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_annotco.EditValue = "1900"
		Me.edEt_annotco.Location = New System.Drawing.Point(43, 21)
		Me.edEt_annotco.Name = "edEt_annotco"
		Me.edEt_annotco.NTSDbField = ""
		Me.edEt_annotco.NTSFormat = "0"
		Me.edEt_annotco.NTSForzaVisZoom = False
		Me.edEt_annotco.NTSOldValue = "1900"
		Me.edEt_annotco.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_annotco.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_annotco.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_annotco.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
		Me.edEt_annotco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_annotco.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_annotco.Properties.AutoHeight = False
		Me.edEt_annotco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_annotco.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_annotco.Size = New System.Drawing.Size(53, 24)
		Me.edEt_annotco.TabIndex = 76
		'
		'edEt_codstag
		'
		Me.edEt_codstag.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_codstag.EditValue = "0"
		Me.edEt_codstag.Location = New System.Drawing.Point(165, 21)
		Me.edEt_codstag.Name = "edEt_codstag"
		Me.edEt_codstag.NTSDbField = ""
		Me.edEt_codstag.NTSFormat = "0"
		Me.edEt_codstag.NTSForzaVisZoom = False
		Me.edEt_codstag.NTSOldValue = ""
		Me.edEt_codstag.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_codstag.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_codstag.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_codstag.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
		Me.edEt_codstag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_codstag.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_codstag.Properties.AutoHeight = False
		Me.edEt_codstag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_codstag.Properties.MaxLength = 65536
		Me.edEt_codstag.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_codstag.Size = New System.Drawing.Size(42, 24)
		Me.edEt_codstag.TabIndex = 77
		'
		'lbEt_annotco
		'
		Me.lbEt_annotco.AutoSize = True
		Me.lbEt_annotco.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_annotco.Location = New System.Drawing.Point(5, 26)
		Me.lbEt_annotco.Name = "lbEt_annotco"
		Me.lbEt_annotco.NTSDbField = ""
		Me.lbEt_annotco.Size = New System.Drawing.Size(32, 13)
		Me.lbEt_annotco.TabIndex = 78
		Me.lbEt_annotco.Text = "Anno"
		Me.lbEt_annotco.Tooltip = ""
		Me.lbEt_annotco.UseMnemonic = False
		'
		'pnInfo
		'
		Me.pnInfo.AllowDrop = True
		Me.pnInfo.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnInfo.Appearance.Options.UseBackColor = True
		Me.pnInfo.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnInfo.Controls.Add(Me.ckPromoAbil)
		Me.pnInfo.Controls.Add(Me.ckEt_soloasa)
		Me.pnInfo.Controls.Add(Me.fmBanca)
		Me.pnInfo.Controls.Add(Me.fmCa)
		Me.pnInfo.Controls.Add(Me.ckEt_flevas)
		Me.pnInfo.Controls.Add(Me.ckEt_scorpo)
		Me.pnInfo.Controls.Add(Me.edSerieDoc)
		Me.pnInfo.Controls.Add(Me.lbEt_serie)
		Me.pnInfo.Controls.Add(Me.edEt_orpromo)
		Me.pnInfo.Controls.Add(Me.lbBarra)
		Me.pnInfo.Controls.Add(Me.edEt_datpromo)
		Me.pnInfo.Controls.Add(Me.lbValPromo)
		Me.pnInfo.Controls.Add(Me.edDatDoc)
		Me.pnInfo.Controls.Add(Me.edEt_datcom)
		Me.pnInfo.Controls.Add(Me.lbEt_datcom)
		Me.pnInfo.Controls.Add(Me.lbXx_codagen)
		Me.pnInfo.Controls.Add(Me.lbXx_magaz)
		Me.pnInfo.Controls.Add(Me.lbXx_contfatt)
		Me.pnInfo.Controls.Add(Me.lbXx_controp)
		Me.pnInfo.Controls.Add(Me.lbXx_causale)
		Me.pnInfo.Controls.Add(Me.lbXx_magaz2)
		Me.pnInfo.Controls.Add(Me.lbXx_codese)
		Me.pnInfo.Controls.Add(Me.lbEt_contfatt)
		Me.pnInfo.Controls.Add(Me.lbEt_codagen)
		Me.pnInfo.Controls.Add(Me.lbEt_codese)
		Me.pnInfo.Controls.Add(Me.lbEt_listino)
		Me.pnInfo.Controls.Add(Me.lbEt_magaz2)
		Me.pnInfo.Controls.Add(Me.lbEt_controp)
		Me.pnInfo.Controls.Add(Me.lbEt_causale)
		Me.pnInfo.Controls.Add(Me.lbEt_magaz)
		Me.pnInfo.Controls.Add(Me.edEt_magaz2)
		Me.pnInfo.Controls.Add(Me.edEt_listino)
		Me.pnInfo.Controls.Add(Me.edEt_magaz)
		Me.pnInfo.Controls.Add(Me.edEt_contfatt)
		Me.pnInfo.Controls.Add(Me.edEt_causale)
		Me.pnInfo.Controls.Add(Me.edEt_controp)
		Me.pnInfo.Controls.Add(Me.edEt_codese)
		Me.pnInfo.Controls.Add(Me.edEt_codagen)
		Me.pnInfo.Controls.Add(Me.cmdCastelletti)
		Me.pnInfo.Controls.Add(Me.cmdScadenze)
		Me.pnInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnInfo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnInfo.Location = New System.Drawing.Point(0, 0)
		Me.pnInfo.LookAndFeel.Style = Global.DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.pnInfo.LookAndFeel.UseDefaultLookAndFeel = False
		Me.pnInfo.Name = "pnInfo"
		Me.pnInfo.NTSActiveTrasparency = True
		Me.pnInfo.Size = New System.Drawing.Size(725, 417)
		Me.pnInfo.TabIndex = 119
		Me.pnInfo.Text = "NtsPanel1"
		'
		'ckPromoAbil
		'
		Me.ckPromoAbil.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckPromoAbil.Location = New System.Drawing.Point(250, 28)
		Me.ckPromoAbil.Name = "ckPromoAbil"
		Me.ckPromoAbil.NTSCheckValue = "S"
		Me.ckPromoAbil.NTSUnCheckValue = "N"
		Me.ckPromoAbil.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckPromoAbil.Properties.Appearance.Options.UseBackColor = True
		Me.ckPromoAbil.Properties.AutoHeight = False
		Me.ckPromoAbil.Properties.Caption = "Blocca promozioni"
		Me.ckPromoAbil.Size = New System.Drawing.Size(110, 26)
		Me.ckPromoAbil.TabIndex = 3
		'
		'ckEt_soloasa
		'
		Me.ckEt_soloasa.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckEt_soloasa.Location = New System.Drawing.Point(290, 210)
		Me.ckEt_soloasa.Name = "ckEt_soloasa"
		Me.ckEt_soloasa.NTSCheckValue = "S"
		Me.ckEt_soloasa.NTSUnCheckValue = "N"
		Me.ckEt_soloasa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckEt_soloasa.Properties.Appearance.Options.UseBackColor = True
		Me.ckEt_soloasa.Properties.AutoHeight = False
		Me.ckEt_soloasa.Properties.Caption = "Solo a saldo"
		Me.ckEt_soloasa.Size = New System.Drawing.Size(86, 25)
		Me.ckEt_soloasa.TabIndex = 75
		'
		'fmBanca
		'
		Me.fmBanca.AllowDrop = True
		Me.fmBanca.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.fmBanca.Appearance.Options.UseBackColor = True
		Me.fmBanca.Controls.Add(Me.edEt_abi)
		Me.fmBanca.Controls.Add(Me.lbXx_codbanc)
		Me.fmBanca.Controls.Add(Me.lbEt_abi)
		Me.fmBanca.Controls.Add(Me.edEt_codbanc)
		Me.fmBanca.Controls.Add(Me.lbEt_cab)
		Me.fmBanca.Controls.Add(Me.lbEt_codbanc)
		Me.fmBanca.Controls.Add(Me.edEt_cab)
		Me.fmBanca.Controls.Add(Me.edEt_banc2)
		Me.fmBanca.Controls.Add(Me.edEt_banc1)
		Me.fmBanca.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmBanca.Location = New System.Drawing.Point(442, 3)
		Me.fmBanca.Name = "fmBanca"
		Me.fmBanca.Size = New System.Drawing.Size(283, 104)
		Me.fmBanca.TabIndex = 166
		Me.fmBanca.Text = "Banca"
		'
		'edEt_abi
		'
		Me.edEt_abi.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_abi.EditValue = "0"
		Me.edEt_abi.Location = New System.Drawing.Point(44, 22)
		Me.edEt_abi.Name = "edEt_abi"
		Me.edEt_abi.NTSDbField = ""
		Me.edEt_abi.NTSFormat = "0"
		Me.edEt_abi.NTSForzaVisZoom = False
		Me.edEt_abi.NTSOldValue = ""
		Me.edEt_abi.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_abi.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_abi.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_abi.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
		Me.edEt_abi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_abi.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_abi.Properties.AutoHeight = False
		Me.edEt_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_abi.Properties.MaxLength = 65536
		Me.edEt_abi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_abi.Size = New System.Drawing.Size(50, 24)
		Me.edEt_abi.TabIndex = 159
		'
		'lbXx_codbanc
		'
		Me.lbXx_codbanc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lbXx_codbanc.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_codbanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_codbanc.Location = New System.Drawing.Point(96, 77)
		Me.lbXx_codbanc.Name = "lbXx_codbanc"
		Me.lbXx_codbanc.NTSDbField = ""
		Me.lbXx_codbanc.Size = New System.Drawing.Size(182, 24)
		Me.lbXx_codbanc.TabIndex = 165
		Me.lbXx_codbanc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lbXx_codbanc.Tooltip = ""
		Me.lbXx_codbanc.UseMnemonic = False
		'
		'lbEt_abi
		'
		Me.lbEt_abi.AutoSize = True
		Me.lbEt_abi.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_abi.Location = New System.Drawing.Point(3, 29)
		Me.lbEt_abi.Name = "lbEt_abi"
		Me.lbEt_abi.NTSDbField = ""
		Me.lbEt_abi.Size = New System.Drawing.Size(22, 13)
		Me.lbEt_abi.TabIndex = 157
		Me.lbEt_abi.Text = "Abi"
		Me.lbEt_abi.Tooltip = ""
		Me.lbEt_abi.UseMnemonic = False
		'
		'edEt_codbanc
		'
		Me.edEt_codbanc.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_codbanc.EditValue = "0"
		End Sub

End Class
