Imports SytaVan.CLN__STD

Partial Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart15()
        '
        'cmdDatiTesta2
        '
        Me.cmdDatiTesta2.ImageText = ""
        Me.cmdDatiTesta2.Location = New System.Drawing.Point(8, 40)
        Me.cmdDatiTesta2.Name = "cmdDatiTesta2"
        Me.cmdDatiTesta2.NTSContextMenu = Nothing
        Me.cmdDatiTesta2.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta2.TabIndex = 127
        Me.cmdDatiTesta2.Text = "Cond. pag./ magaz."
        '
        'cmdDatiTesta1
        '
        Me.cmdDatiTesta1.ImagePath = ""
        Me.cmdDatiTesta1.ImageText = ""
        Me.cmdDatiTesta1.Location = New System.Drawing.Point(8, 6)
        Me.cmdDatiTesta1.Name = "cmdDatiTesta1"
        Me.cmdDatiTesta1.NTSContextMenu = Nothing
        Me.cmdDatiTesta1.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta1.TabIndex = 126
        Me.cmdDatiTesta1.Text = "Dati principali"
        '
        'tsBoll
        '
        Me.tsBoll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsBoll.Location = New System.Drawing.Point(0, 62)
        Me.tsBoll.Name = "tsBoll"
        Me.tsBoll.SelectedTabPage = Me.TabPage2
        Me.tsBoll.Size = New System.Drawing.Size(731, 630)
        Me.tsBoll.TabIndex = 45
        Me.tsBoll.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.tpContratti})
        '
        'TabPage4
        '
        Me.TabPage4.AllowDrop = True
        Me.TabPage4.Controls.Add(Me.pnVarie)
        Me.TabPage4.Enable = True
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(722, 600)
        Me.TabPage4.Text = "&4- Varie"
        '
        'pnVarie
        '
        Me.pnVarie.AllowDrop = True
        Me.pnVarie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnVarie.Appearance.Options.UseBackColor = True
        Me.pnVarie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnVarie.Controls.Add(Me.fmContabilizzato)
        Me.pnVarie.Controls.Add(Me.lbEt_codchia)
        Me.pnVarie.Controls.Add(Me.fmFatturato)
        Me.pnVarie.Controls.Add(Me.pnPage4Center)
        Me.pnVarie.Controls.Add(Me.lbEt_codattc)
        Me.pnVarie.Controls.Add(Me.pnVarieSx)
        Me.pnVarie.Controls.Add(Me.edEt_rinnid)
        Me.pnVarie.Controls.Add(Me.edEt_codchia)
        Me.pnVarie.Controls.Add(Me.lbEt_numcontr)
        Me.pnVarie.Controls.Add(Me.edEt_codattc)
        Me.pnVarie.Controls.Add(Me.edEt_numcontr)
        Me.pnVarie.Controls.Add(Me.lbEt_rinnid)
        Me.pnVarie.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnVarie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnVarie.Location = New System.Drawing.Point(0, 0)
        Me.pnVarie.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnVarie.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnVarie.Name = "pnVarie"
        Me.pnVarie.NTSActiveTrasparency = True
        Me.pnVarie.Size = New System.Drawing.Size(722, 600)
        Me.pnVarie.TabIndex = 0
        Me.pnVarie.Text = "NtsPanel1"
        '
        'fmContabilizzato
        '
        Me.fmContabilizzato.AllowDrop = True
        Me.fmContabilizzato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmContabilizzato.Appearance.Options.UseBackColor = True
        Me.fmContabilizzato.Controls.Add(Me.edEt_alfpro)
        Me.fmContabilizzato.Controls.Add(Me.edEt_nregiva)
        Me.fmContabilizzato.Controls.Add(Me.lbet_nregiva)
        Me.fmContabilizzato.Controls.Add(Me.edEt_numprot)
        Me.fmContabilizzato.Controls.Add(Me.lbEt_datregef)
        Me.fmContabilizzato.Controls.Add(Me.lbEt_numregef)
        Me.fmContabilizzato.Controls.Add(Me.edEt_datregef)
        Me.fmContabilizzato.Controls.Add(Me.edEt_numregef)
        Me.fmContabilizzato.Controls.Add(Me.ckEt_flcont)
        Me.fmContabilizzato.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmContabilizzato.Location = New System.Drawing.Point(522, 119)
        Me.fmContabilizzato.Name = "fmContabilizzato"
        Me.fmContabilizzato.Size = New System.Drawing.Size(205, 102)
        Me.fmContabilizzato.TabIndex = 108
        '
        'edEt_alfpro
        '
        Me.edEt_alfpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_alfpro.EditValue = " "
        Me.edEt_alfpro.Enabled = False
        Me.edEt_alfpro.Location = New System.Drawing.Point(126, 76)
        Me.edEt_alfpro.Name = "edEt_alfpro"
        Me.edEt_alfpro.NTSDbField = ""
        Me.edEt_alfpro.NTSForzaVisZoom = False
        Me.edEt_alfpro.NTSOldValue = " "
        Me.edEt_alfpro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_alfpro.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_alfpro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_alfpro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_alfpro.Properties.AutoHeight = False
        Me.edEt_alfpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_alfpro.Properties.MaxLength = 65536
        Me.edEt_alfpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_alfpro.Size = New System.Drawing.Size(32, 20)
        Me.edEt_alfpro.TabIndex = 111
        '
        'edEt_nregiva
        '
        Me.edEt_nregiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_nregiva.EditValue = "0"
        Me.edEt_nregiva.Enabled = False
        Me.edEt_nregiva.Location = New System.Drawing.Point(100, 76)
        Me.edEt_nregiva.Name = "edEt_nregiva"
        Me.edEt_nregiva.NTSDbField = ""
        Me.edEt_nregiva.NTSFormat = "0"
        Me.edEt_nregiva.NTSForzaVisZoom = False
        Me.edEt_nregiva.NTSOldValue = ""
        Me.edEt_nregiva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_nregiva.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_nregiva.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_nregiva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_nregiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_nregiva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_nregiva.Properties.AutoHeight = False
        Me.edEt_nregiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_nregiva.Properties.MaxLength = 65536
        Me.edEt_nregiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_nregiva.Size = New System.Drawing.Size(25, 20)
        Me.edEt_nregiva.TabIndex = 105
        '
        'lbet_nregiva
        '
        Me.lbet_nregiva.AutoSize = True
        Me.lbet_nregiva.BackColor = System.Drawing.Color.Transparent
        Me.lbet_nregiva.Location = New System.Drawing.Point(3, 81)
        Me.lbet_nregiva.Name = "lbet_nregiva"
        Me.lbet_nregiva.NTSDbField = ""
        Me.lbet_nregiva.Size = New System.Drawing.Size(98, 13)
        Me.lbet_nregiva.TabIndex = 107
        Me.lbet_nregiva.Text = "Reg. IVA/Ser./Prot"
        Me.lbet_nregiva.Tooltip = ""
        Me.lbet_nregiva.UseMnemonic = False
        '
        'edEt_numprot
        '
        Me.edEt_numprot.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_numprot.EditValue = "0"
        Me.edEt_numprot.Enabled = False
        Me.edEt_numprot.Location = New System.Drawing.Point(159, 76)
        Me.edEt_numprot.Name = "edEt_numprot"
        Me.edEt_numprot.NTSDbField = ""
        Me.edEt_numprot.NTSFormat = "0"
        Me.edEt_numprot.NTSForzaVisZoom = False
        Me.edEt_numprot.NTSOldValue = ""
        Me.edEt_numprot.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numprot.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numprot.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numprot.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numprot.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numprot.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numprot.Properties.AutoHeight = False
        Me.edEt_numprot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_numprot.Properties.MaxLength = 65536
        Me.edEt_numprot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numprot.Size = New System.Drawing.Size(41, 20)
        Me.edEt_numprot.TabIndex = 106
        '
        'lbEt_datregef
        '
        Me.lbEt_datregef.AutoSize = True
        Me.lbEt_datregef.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datregef.Location = New System.Drawing.Point(3, 28)
        Me.lbEt_datregef.Name = "lbEt_datregef"
        Me.lbEt_datregef.NTSDbField = ""
        Me.lbEt_datregef.Size = New System.Drawing.Size(30, 13)
        Me.lbEt_datregef.TabIndex = 104
        Me.lbEt_datregef.Text = "Data"
        Me.lbEt_datregef.Tooltip = ""
        Me.lbEt_datregef.UseMnemonic = False
        '
        'lbEt_numregef
        '
        Me.lbEt_numregef.AutoSize = True
        Me.lbEt_numregef.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numregef.Location = New System.Drawing.Point(3, 53)
        Me.lbEt_numregef.Name = "lbEt_numregef"
        Me.lbEt_numregef.NTSDbField = ""
        Me.lbEt_numregef.Size = New System.Drawing.Size(44, 13)
        Me.lbEt_numregef.TabIndex = 103
        Me.lbEt_numregef.Text = "Numero"
        Me.lbEt_numregef.Tooltip = ""
        Me.lbEt_numregef.UseMnemonic = False
        '
        'edEt_datregef
        '
        Me.edEt_datregef.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datregef.EditValue = "01/01/2008"
        Me.edEt_datregef.Enabled = False
        Me.edEt_datregef.Location = New System.Drawing.Point(100, 25)
        Me.edEt_datregef.Name = "edEt_datregef"
        Me.edEt_datregef.NTSDbField = ""
        Me.edEt_datregef.NTSForzaVisZoom = False
        Me.edEt_datregef.NTSOldValue = ""
        Me.edEt_datregef.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datregef.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datregef.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datregef.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datregef.Properties.AutoHeight = False
        Me.edEt_datregef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datregef.Properties.MaxLength = 65536
        Me.edEt_datregef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datregef.Size = New System.Drawing.Size(99, 20)
        Me.edEt_datregef.TabIndex = 102
        '
        'edEt_numregef
        '
        Me.edEt_numregef.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_numregef.EditValue = "0"
        Me.edEt_numregef.Enabled = False
        Me.edEt_numregef.Location = New System.Drawing.Point(100, 50)
        Me.edEt_numregef.Name = "edEt_numregef"
        Me.edEt_numregef.NTSDbField = ""
        Me.edEt_numregef.NTSFormat = "0"
        Me.edEt_numregef.NTSForzaVisZoom = False
        Me.edEt_numregef.NTSOldValue = ""
        Me.edEt_numregef.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numregef.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numregef.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numregef.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numregef.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numregef.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numregef.Properties.AutoHeight = False
        Me.edEt_numregef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_numregef.Properties.MaxLength = 65536
        Me.edEt_numregef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numregef.Size = New System.Drawing.Size(99, 20)
        Me.edEt_numregef.TabIndex = 99
        '
        'ckEt_flcont
        '
        Me.ckEt_flcont.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flcont.Enabled = False
        Me.ckEt_flcont.Location = New System.Drawing.Point(0, 0)
        Me.ckEt_flcont.Name = "ckEt_flcont"
        Me.ckEt_flcont.NTSCheckValue = "S"
        Me.ckEt_flcont.NTSUnCheckValue = "N"
        Me.ckEt_flcont.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flcont.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flcont.Properties.AutoHeight = False
        Me.ckEt_flcont.Properties.Caption = "Documento contabilizzato"
        Me.ckEt_flcont.Size = New System.Drawing.Size(149, 19)
        Me.ckEt_flcont.TabIndex = 93
        '
        'lbEt_codchia
        '
        Me.lbEt_codchia.AutoSize = True
        Me.lbEt_codchia.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codchia.Location = New System.Drawing.Point(522, 265)
        Me.lbEt_codchia.Name = "lbEt_codchia"
        Me.lbEt_codchia.NTSDbField = ""
        Me.lbEt_codchia.Size = New System.Drawing.Size(64, 13)
        Me.lbEt_codchia.TabIndex = 98
        Me.lbEt_codchia.Text = "ID chiamata"
        Me.lbEt_codchia.Tooltip = ""
        Me.lbEt_codchia.UseMnemonic = False
        '
        'fmFatturato
        '
        Me.fmFatturato.AllowDrop = True
        Me.fmFatturato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFatturato.Appearance.Options.UseBackColor = True
        Me.fmFatturato.Controls.Add(Me.NtsLabel3)
        Me.fmFatturato.Controls.Add(Me.NtsLabel2)
        Me.fmFatturato.Controls.Add(Me.edEt_datfat)
        Me.fmFatturato.Controls.Add(Me.edEt_annfat)
        Me.fmFatturato.Controls.Add(Me.edEt_alffat)
        Me.fmFatturato.Controls.Add(Me.edEt_numfat)
        Me.fmFatturato.Controls.Add(Me.NtsLabel1)
        Me.fmFatturato.Controls.Add(Me.ckEt_flfatt)
        Me.fmFatturato.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFatturato.Location = New System.Drawing.Point(522, 5)
        Me.fmFatturato.Name = "fmFatturato"
        Me.fmFatturato.Size = New System.Drawing.Size(205, 102)
        Me.fmFatturato.TabIndex = 106
        '
        'NtsLabel3
        '
        Me.NtsLabel3.AutoSize = True
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(3, 76)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.NTSDbField = ""
        Me.NtsLabel3.Size = New System.Drawing.Size(30, 13)
        Me.NtsLabel3.TabIndex = 104
        Me.NtsLabel3.Text = "Data"
        Me.NtsLabel3.Tooltip = ""
        Me.NtsLabel3.UseMnemonic = False
        '
        'NtsLabel2
        '
        Me.NtsLabel2.AutoSize = True
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(3, 53)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSDbField = ""
        Me.NtsLabel2.Size = New System.Drawing.Size(44, 13)
        Me.NtsLabel2.TabIndex = 103
        Me.NtsLabel2.Text = "Numero"
        Me.NtsLabel2.Tooltip = ""
        Me.NtsLabel2.UseMnemonic = False
        '
        'edEt_datfat
        '
        Me.edEt_datfat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datfat.EditValue = "01/01/2008"
        Me.edEt_datfat.Enabled = False
        Me.edEt_datfat.Location = New System.Drawing.Point(100, 73)
        Me.edEt_datfat.Name = "edEt_datfat"
        Me.edEt_datfat.NTSDbField = ""
        Me.edEt_datfat.NTSForzaVisZoom = False
        Me.edEt_datfat.NTSOldValue = ""
        Me.edEt_datfat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datfat.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datfat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datfat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datfat.Properties.AutoHeight = False
        Me.edEt_datfat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datfat.Properties.MaxLength = 65536
        Me.edEt_datfat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datfat.Size = New System.Drawing.Size(99, 20)
        Me.edEt_datfat.TabIndex = 102
        '
        'edEt_annfat
        '
        Me.edEt_annfat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_annfat.EditValue = "2008"
        Me.edEt_annfat.Enabled = False
        Me.edEt_annfat.Location = New System.Drawing.Point(100, 26)
        Me.edEt_annfat.Name = "edEt_annfat"
        Me.edEt_annfat.NTSDbField = ""
        Me.edEt_annfat.NTSFormat = "0"
        Me.edEt_annfat.NTSForzaVisZoom = False
        Me.edEt_annfat.NTSOldValue = "2008"
        Me.edEt_annfat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_annfat.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_annfat.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_annfat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_annfat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_annfat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_annfat.Properties.AutoHeight = False
        Me.edEt_annfat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_annfat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annfat.Size = New System.Drawing.Size(52, 20)
        Me.edEt_annfat.TabIndex = 101
        '
        'edEt_alffat
        '
        Me.edEt_alffat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_alffat.EditValue = " "
        Me.edEt_alffat.Enabled = False
        Me.edEt_alffat.Location = New System.Drawing.Point(154, 26)
        Me.edEt_alffat.Name = "edEt_alffat"
        Me.edEt_alffat.NTSDbField = ""
        Me.edEt_alffat.NTSForzaVisZoom = False
        Me.edEt_alffat.NTSOldValue = " "
        Me.edEt_alffat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_alffat.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_alffat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_alffat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_alffat.Properties.AutoHeight = False
        Me.edEt_alffat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_alffat.Properties.MaxLength = 65536
        Me.edEt_alffat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_alffat.Size = New System.Drawing.Size(45, 20)
        Me.edEt_alffat.TabIndex = 100
        '
        'edEt_numfat
        '
        Me.edEt_numfat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_numfat.EditValue = "0"
        Me.edEt_numfat.Enabled = False
        Me.edEt_numfat.Location = New System.Drawing.Point(100, 50)
        Me.edEt_numfat.Name = "edEt_numfat"
        Me.edEt_numfat.NTSDbField = ""
        Me.edEt_numfat.NTSFormat = "0"
        Me.edEt_numfat.NTSForzaVisZoom = False
        Me.edEt_numfat.NTSOldValue = ""
        Me.edEt_numfat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numfat.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numfat.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numfat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numfat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numfat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numfat.Properties.AutoHeight = False
        Me.edEt_numfat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_numfat.Properties.MaxLength = 65536
        Me.edEt_numfat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numfat.Size = New System.Drawing.Size(99, 20)
        Me.edEt_numfat.TabIndex = 99
        '
        'NtsLabel1
        '
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(3, 30)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(65, 13)
        Me.NtsLabel1.TabIndex = 98
        Me.NtsLabel1.Text = "Anno / serie"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'ckEt_flfatt
        '
        Me.ckEt_flfatt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flfatt.Enabled = False
        Me.ckEt_flfatt.Location = New System.Drawing.Point(0, 0)
        Me.ckEt_flfatt.Name = "ckEt_flfatt"
        Me.ckEt_flfatt.NTSCheckValue = "S"
        Me.ckEt_flfatt.NTSUnCheckValue = "N"
        Me.ckEt_flfatt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flfatt.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flfatt.Properties.AutoHeight = False
        Me.ckEt_flfatt.Properties.Caption = "Documento fatturato"
        Me.ckEt_flfatt.Size = New System.Drawing.Size(129, 19)
        Me.ckEt_flfatt.TabIndex = 93
        '
        'pnPage4Center
        '
        Me.pnPage4Center.AllowDrop = True
        Me.pnPage4Center.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage4Center.Appearance.Options.UseBackColor = True
        Me.pnPage4Center.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage4Center.Controls.Add(Me.fmIntrastat)
        Me.pnPage4Center.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage4Center.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnPage4Center.Location = New System.Drawing.Point(233, 0)
        Me.pnPage4Center.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage4Center.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage4Center.Name = "pnPage4Center"
        Me.pnPage4Center.NTSActiveTrasparency = True
        Me.pnPage4Center.Size = New System.Drawing.Size(286, 600)
        Me.pnPage4Center.TabIndex = 107
        Me.pnPage4Center.Text = "NtsPanel1"
        '
        'fmIntrastat
        '
        Me.fmIntrastat.AllowDrop = True
        Me.fmIntrastat.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmIntrastat.Appearance.Options.UseBackColor = True
        Me.fmIntrastat.Controls.Add(Me.cbEt_intrarettif)
        Me.fmIntrastat.Controls.Add(Me.lbEt_intrarettif)
        Me.fmIntrastat.Controls.Add(Me.lbEt_sez3rif)
        Me.fmIntrastat.Controls.Add(Me.lbEt_protrif)
        Me.fmIntrastat.Controls.Add(Me.lbEt_sezdogrif)
        Me.fmIntrastat.Controls.Add(Me.edEt_sez3rif)
        Me.fmIntrastat.Controls.Add(Me.edEt_protrif)
        Me.fmIntrastat.Controls.Add(Me.edEt_sezdogrif)
        Me.fmIntrastat.Controls.Add(Me.edEt_meserif)
        Me.fmIntrastat.Controls.Add(Me.edEt_trimrif)
        Me.fmIntrastat.Controls.Add(Me.edEt_annorif)
        Me.fmIntrastat.Controls.Add(Me.lbEt_annorif)
        Me.fmIntrastat.Controls.Add(Me.edEt_paepag)
        Me.fmIntrastat.Controls.Add(Me.lbEt_paepag)
        Me.fmIntrastat.Controls.Add(Me.edEt_codmodi)
        Me.fmIntrastat.Controls.Add(Me.edEt_coderog)
        Me.fmIntrastat.Controls.Add(Me.lbXx_codmodi)
        Me.fmIntrastat.Controls.Add(Me.lbEt_codmodi)
        Me.fmIntrastat.Controls.Add(Me.lbXx_coderog)
        Me.fmIntrastat.Controls.Add(Me.lbEt_coderog)
        Me.fmIntrastat.Controls.Add(Me.lbEt_intra)
        Me.fmIntrastat.Controls.Add(Me.cbEt_intra)
        Me.fmIntrastat.Controls.Add(Me.edEt_codport)
        Me.fmIntrastat.Controls.Add(Me.lbXx_codrsta)
        Me.fmIntrastat.Controls.Add(Me.edEt_codrsta)
        Me.fmIntrastat.Controls.Add(Me.lbEt_codrsta)
        Me.fmIntrastat.Controls.Add(Me.lbXx_codport)
        Me.fmIntrastat.Controls.Add(Me.lbEt_codport)
        Me.fmIntrastat.Controls.Add(Me.lbXx_codntra)
        Me.fmIntrastat.Controls.Add(Me.edEt_codntra)
        Me.fmIntrastat.Controls.Add(Me.lbEt_codntra)
        Me.fmIntrastat.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmIntrastat.Location = New System.Drawing.Point(6, 5)
        Me.fmIntrastat.Name = "fmIntrastat"
        Me.fmIntrastat.Size = New System.Drawing.Size(277, 239)
        Me.fmIntrastat.TabIndex = 107
        Me.fmIntrastat.Text = "Intrastat"
        '
        'cbEt_intrarettif
        '
        Me.cbEt_intrarettif.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_intrarettif.DataSource = Nothing
        Me.cbEt_intrarettif.DisplayMember = ""
        Me.cbEt_intrarettif.Location = New System.Drawing.Point(102, 192)
        Me.cbEt_intrarettif.Name = "cbEt_intrarettif"
        Me.cbEt_intrarettif.NTSDbField = ""
        Me.cbEt_intrarettif.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_intrarettif.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_intrarettif.Properties.AutoHeight = False
        Me.cbEt_intrarettif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_intrarettif.Properties.DropDownRows = 30
        Me.cbEt_intrarettif.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_intrarettif.SelectedValue = ""
        Me.cbEt_intrarettif.Size = New System.Drawing.Size(170, 20)
        Me.cbEt_intrarettif.TabIndex = 133
        Me.cbEt_intrarettif.ValueMember = ""
        '
        'lbEt_intrarettif
        '
        Me.lbEt_intrarettif.AutoSize = True
        Me.lbEt_intrarettif.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_intrarettif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_intrarettif.Location = New System.Drawing.Point(5, 197)
        Me.lbEt_intrarettif.Name = "lbEt_intrarettif"
        Me.lbEt_intrarettif.NTSDbField = ""
        Me.lbEt_intrarettif.Size = New System.Drawing.Size(92, 13)
        Me.lbEt_intrarettif.TabIndex = 132
        Me.lbEt_intrarettif.Text = "Movim. di rettifica"
        Me.lbEt_intrarettif.Tooltip = ""
        Me.lbEt_intrarettif.UseMnemonic = False
        '
        'lbEt_sez3rif
        '
        Me.lbEt_sez3rif.AutoSize = True
        Me.lbEt_sez3rif.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_sez3rif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_sez3rif.Location = New System.Drawing.Point(23, 287)
        Me.lbEt_sez3rif.Name = "lbEt_sez3rif"
        Me.lbEt_sez3rif.NTSDbField = ""
        Me.lbEt_sez3rif.Size = New System.Drawing.Size(109, 13)
        Me.lbEt_sez3rif.TabIndex = 131
        Me.lbEt_sez3rif.Text = "Progr. sez. 3 rettifica"
        Me.lbEt_sez3rif.Tooltip = ""
        Me.lbEt_sez3rif.UseMnemonic = False
        '
        'lbEt_protrif
        '
        Me.lbEt_protrif.AutoSize = True
        Me.lbEt_protrif.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_protrif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_protrif.Location = New System.Drawing.Point(23, 264)
        Me.lbEt_protrif.Name = "lbEt_protrif"
        Me.lbEt_protrif.NTSDbField = ""
        Me.lbEt_protrif.Size = New System.Drawing.Size(120, 13)
        Me.lbEt_protrif.TabIndex = 130
        Me.lbEt_protrif.Text = "Prot. dichiaraz. rettifica"
        Me.lbEt_protrif.Tooltip = ""
        Me.lbEt_protrif.UseMnemonic = False
        '
        'lbEt_sezdogrif
        '
        Me.lbEt_sezdogrif.AutoSize = True
        Me.lbEt_sezdogrif.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_sezdogrif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_sezdogrif.Location = New System.Drawing.Point(23, 241)
        Me.lbEt_sezdogrif.Name = "lbEt_sezdogrif"
        Me.lbEt_sezdogrif.NTSDbField = ""
        Me.lbEt_sezdogrif.Size = New System.Drawing.Size(115, 13)
        Me.lbEt_sezdogrif.TabIndex = 129
        Me.lbEt_sezdogrif.Text = "Sez. doganale rettifica"
        Me.lbEt_sezdogrif.Tooltip = ""
        Me.lbEt_sezdogrif.UseMnemonic = False
        '
        'edEt_sez3rif
        '
        Me.edEt_sez3rif.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_sez3rif.EditValue = "0"
        Me.edEt_sez3rif.Location = New System.Drawing.Point(152, 283)
        Me.edEt_sez3rif.Name = "edEt_sez3rif"
        Me.edEt_sez3rif.NTSDbField = ""
        Me.edEt_sez3rif.NTSFormat = "0"
        Me.edEt_sez3rif.NTSForzaVisZoom = False
        Me.edEt_sez3rif.NTSOldValue = ""
        Me.edEt_sez3rif.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_sez3rif.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_sez3rif.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_sez3rif.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_sez3rif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_sez3rif.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_sez3rif.Properties.AutoHeight = False
        Me.edEt_sez3rif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_sez3rif.Properties.MaxLength = 65536
        Me.edEt_sez3rif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_sez3rif.Size = New System.Drawing.Size(47, 20)
        Me.edEt_sez3rif.TabIndex = 128
        '
        'edEt_protrif
        '
        Me.edEt_protrif.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_protrif.EditValue = "0"
        Me.edEt_protrif.Location = New System.Drawing.Point(152, 260)
        Me.edEt_protrif.Name = "edEt_protrif"
        Me.edEt_protrif.NTSDbField = ""
        Me.edEt_protrif.NTSFormat = "0"
        Me.edEt_protrif.NTSForzaVisZoom = False
        Me.edEt_protrif.NTSOldValue = ""
        Me.edEt_protrif.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_protrif.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_protrif.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_protrif.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_protrif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_protrif.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_protrif.Properties.AutoHeight = False
        Me.edEt_protrif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_protrif.Properties.MaxLength = 65536
        Me.edEt_protrif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_protrif.Size = New System.Drawing.Size(47, 20)
    End Sub

End Class
