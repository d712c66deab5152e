Option Strict Off
Option Explicit On

Partial Public Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

	' NOTE: The following procedure is required by the Windows Form Designer
	' It can be modified using the Windows Form Designer.
	' Do not modify it using the code editor.
    Private Sub InitializeComponentPart17()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL_T))
        '
        'lbEt_totaccevav
        '
        Me.lbEt_totaccevav.Size = New System.Drawing.Size(97, 13)
        Me.lbEt_totaccevav.TabIndex = 100
        Me.lbEt_totaccevav.Text = "Tot. consid. valuta"
        Me.lbEt_totaccevav.Tooltip = ""
        Me.lbEt_totaccevav.UseMnemonic = False
        '
        'edEt_totaccevav
        '
        Me.edEt_totaccevav.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totaccevav.EditValue = "0"
        Me.edEt_totaccevav.Enabled = False
        Me.edEt_totaccevav.Location = New System.Drawing.Point(111, 51)
        Me.edEt_totaccevav.Name = "edEt_totaccevav"
        Me.edEt_totaccevav.NTSDbField = ""
        Me.edEt_totaccevav.NTSFormat = "0"
        Me.edEt_totaccevav.NTSForzaVisZoom = False
        Me.edEt_totaccevav.NTSOldValue = ""
        Me.edEt_totaccevav.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totaccevav.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totaccevav.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totaccevav.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totaccevav.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totaccevav.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totaccevav.Properties.AutoHeight = False
        Me.edEt_totaccevav.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totaccevav.Properties.MaxLength = 65536
        Me.edEt_totaccevav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totaccevav.Size = New System.Drawing.Size(80, 20)
        Me.edEt_totaccevav.TabIndex = 99
        '
        'edEt_totacceva
        '
        Me.edEt_totacceva.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_totacceva.EditValue = "0"
        Me.edEt_totacceva.Enabled = False
        Me.edEt_totacceva.Location = New System.Drawing.Point(111, 25)
        Me.edEt_totacceva.Name = "edEt_totacceva"
        Me.edEt_totacceva.NTSDbField = ""
        Me.edEt_totacceva.NTSFormat = "0"
        Me.edEt_totacceva.NTSForzaVisZoom = False
        Me.edEt_totacceva.NTSOldValue = ""
        Me.edEt_totacceva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totacceva.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totacceva.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totacceva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totacceva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totacceva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totacceva.Properties.AutoHeight = False
        Me.edEt_totacceva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totacceva.Properties.MaxLength = 65536
        Me.edEt_totacceva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totacceva.Size = New System.Drawing.Size(80, 20)
        Me.edEt_totacceva.TabIndex = 98
        '
        'lbEt_totacceva
        '
        Me.lbEt_totacceva.AutoSize = True
        Me.lbEt_totacceva.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totacceva.Location = New System.Drawing.Point(5, 28)
        Me.lbEt_totacceva.Name = "lbEt_totacceva"
        Me.lbEt_totacceva.NTSDbField = ""
        Me.lbEt_totacceva.Size = New System.Drawing.Size(86, 13)
        Me.lbEt_totacceva.TabIndex = 97
        Me.lbEt_totacceva.Text = "Tot. considerato"
        Me.lbEt_totacceva.Tooltip = ""
        Me.lbEt_totacceva.UseMnemonic = False
        '
        'ckEt_salacceva
        '
        Me.ckEt_salacceva.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_salacceva.Enabled = False
        Me.ckEt_salacceva.Location = New System.Drawing.Point(2, 0)
        Me.ckEt_salacceva.Name = "ckEt_salacceva"
        Me.ckEt_salacceva.NTSCheckValue = "S"
        Me.ckEt_salacceva.NTSUnCheckValue = "N"
        Me.ckEt_salacceva.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_salacceva.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_salacceva.Properties.AutoHeight = False
        Me.ckEt_salacceva.Properties.Caption = "Docum. d'acconto evaso"
        Me.ckEt_salacceva.Size = New System.Drawing.Size(148, 19)
        Me.ckEt_salacceva.TabIndex = 92
        '
        'fmInizioTrasporto
        '
        Me.fmInizioTrasporto.AllowDrop = True
        Me.fmInizioTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmInizioTrasporto.Appearance.Options.UseBackColor = True
        Me.fmInizioTrasporto.Controls.Add(Me.edEt_oriniz)
        Me.fmInizioTrasporto.Controls.Add(Me.edEt_dtiniz)
        Me.fmInizioTrasporto.Controls.Add(Me.lbEt_oriniz)
        Me.fmInizioTrasporto.Controls.Add(Me.lbEt_dtiniz)
        Me.fmInizioTrasporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmInizioTrasporto.Location = New System.Drawing.Point(7, 281)
        Me.fmInizioTrasporto.Name = "fmInizioTrasporto"
        Me.fmInizioTrasporto.Size = New System.Drawing.Size(214, 75)
        Me.fmInizioTrasporto.TabIndex = 90
        Me.fmInizioTrasporto.Text = "Inizio trasporto"
        '
        'edEt_oriniz
        '
        Me.edEt_oriniz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_oriniz.EditValue = "0"
        Me.edEt_oriniz.Location = New System.Drawing.Point(111, 49)
        Me.edEt_oriniz.Name = "edEt_oriniz"
        Me.edEt_oriniz.NTSDbField = ""
        Me.edEt_oriniz.NTSFormat = "0"
        Me.edEt_oriniz.NTSForzaVisZoom = False
        Me.edEt_oriniz.NTSOldValue = ""
        Me.edEt_oriniz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_oriniz.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_oriniz.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_oriniz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_oriniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_oriniz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_oriniz.Properties.AutoHeight = False
        Me.edEt_oriniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_oriniz.Properties.MaxLength = 65536
        Me.edEt_oriniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_oriniz.Size = New System.Drawing.Size(80, 20)
        Me.edEt_oriniz.TabIndex = 91
        '
        'edEt_dtiniz
        '
        Me.edEt_dtiniz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_dtiniz.EditValue = "01/01/2008"
        Me.edEt_dtiniz.Location = New System.Drawing.Point(111, 23)
        Me.edEt_dtiniz.Name = "edEt_dtiniz"
        Me.edEt_dtiniz.NTSDbField = ""
        Me.edEt_dtiniz.NTSForzaVisZoom = False
        Me.edEt_dtiniz.NTSOldValue = ""
        Me.edEt_dtiniz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_dtiniz.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_dtiniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_dtiniz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_dtiniz.Properties.AutoHeight = False
        Me.edEt_dtiniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_dtiniz.Properties.MaxLength = 65536
        Me.edEt_dtiniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_dtiniz.Size = New System.Drawing.Size(80, 20)
        Me.edEt_dtiniz.TabIndex = 90
        '
        'lbEt_oriniz
        '
        Me.lbEt_oriniz.AutoSize = True
        Me.lbEt_oriniz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_oriniz.Location = New System.Drawing.Point(5, 52)
        Me.lbEt_oriniz.Name = "lbEt_oriniz"
        Me.lbEt_oriniz.NTSDbField = ""
        Me.lbEt_oriniz.Size = New System.Drawing.Size(25, 13)
        Me.lbEt_oriniz.TabIndex = 89
        Me.lbEt_oriniz.Text = "Ora"
        Me.lbEt_oriniz.Tooltip = ""
        Me.lbEt_oriniz.UseMnemonic = False
        '
        'lbEt_dtiniz
        '
        Me.lbEt_dtiniz.AutoSize = True
        Me.lbEt_dtiniz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_dtiniz.Location = New System.Drawing.Point(5, 26)
        Me.lbEt_dtiniz.Name = "lbEt_dtiniz"
        Me.lbEt_dtiniz.NTSDbField = ""
        Me.lbEt_dtiniz.Size = New System.Drawing.Size(30, 13)
        Me.lbEt_dtiniz.TabIndex = 88
        Me.lbEt_dtiniz.Text = "Data"
        Me.lbEt_dtiniz.Tooltip = ""
        Me.lbEt_dtiniz.UseMnemonic = False
        '
        'lbEt_vistato
        '
        Me.lbEt_vistato.AutoSize = True
        Me.lbEt_vistato.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vistato.Location = New System.Drawing.Point(9, 12)
        Me.lbEt_vistato.Name = "lbEt_vistato"
        Me.lbEt_vistato.NTSDbField = ""
        Me.lbEt_vistato.Size = New System.Drawing.Size(40, 13)
        Me.lbEt_vistato.TabIndex = 86
        Me.lbEt_vistato.Text = "Vistato"
        Me.lbEt_vistato.Tooltip = ""
        Me.lbEt_vistato.UseMnemonic = False
        '
        'cbEt_vistato
        '
        Me.cbEt_vistato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_vistato.DataSource = CType(Nothing, System.Data.DataTable)
        Me.cbEt_vistato.DisplayMember = ""
        Me.cbEt_vistato.Location = New System.Drawing.Point(76, 9)
        Me.cbEt_vistato.Name = "cbEt_vistato"
        Me.cbEt_vistato.NTSDbField = ""
        Me.cbEt_vistato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_vistato.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_vistato.Properties.AutoHeight = False
        Me.cbEt_vistato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_vistato.Properties.DropDownRows = 30
        Me.cbEt_vistato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_vistato.SelectedValue = ""
        Me.cbEt_vistato.Size = New System.Drawing.Size(145, 20)
        Me.cbEt_vistato.TabIndex = 88
        Me.cbEt_vistato.ValueMember = ""
        '
        'edEt_idpick
        '
        Me.edEt_idpick.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_idpick.EditValue = "0"
        Me.edEt_idpick.Enabled = False
        Me.edEt_idpick.Location = New System.Drawing.Point(76, 32)
        Me.edEt_idpick.Name = "edEt_idpick"
        Me.edEt_idpick.NTSDbField = ""
        Me.edEt_idpick.NTSFormat = "0"
        Me.edEt_idpick.NTSForzaVisZoom = False
        Me.edEt_idpick.NTSOldValue = ""
        Me.edEt_idpick.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_idpick.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_idpick.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_idpick.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_idpick.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_idpick.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_idpick.Properties.AutoHeight = False
        Me.edEt_idpick.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_idpick.Properties.MaxLength = 65536
        Me.edEt_idpick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_idpick.Size = New System.Drawing.Size(145, 20)
        Me.edEt_idpick.TabIndex = 89
        '
        'lbEt_idpick
        '
        Me.lbEt_idpick.AutoSize = True
        Me.lbEt_idpick.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_idpick.Location = New System.Drawing.Point(9, 35)
        Me.lbEt_idpick.Name = "lbEt_idpick"
        Me.lbEt_idpick.NTSDbField = ""
        Me.lbEt_idpick.Size = New System.Drawing.Size(39, 13)
        Me.lbEt_idpick.TabIndex = 87
        Me.lbEt_idpick.Text = "ID pick"
        Me.lbEt_idpick.Tooltip = ""
        Me.lbEt_idpick.UseMnemonic = False
        '
        'edEt_rinnid
        '
        Me.edEt_rinnid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_rinnid.EditValue = "0"
        Me.edEt_rinnid.Enabled = False
        Me.edEt_rinnid.Location = New System.Drawing.Point(622, 334)
        Me.edEt_rinnid.Name = "edEt_rinnid"
        Me.edEt_rinnid.NTSDbField = ""
        Me.edEt_rinnid.NTSFormat = "0"
        Me.edEt_rinnid.NTSForzaVisZoom = False
        Me.edEt_rinnid.NTSOldValue = ""
        Me.edEt_rinnid.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_rinnid.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_rinnid.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_rinnid.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_rinnid.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_rinnid.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_rinnid.Properties.AutoHeight = False
        Me.edEt_rinnid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_rinnid.Properties.MaxLength = 65536
        Me.edEt_rinnid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_rinnid.Size = New System.Drawing.Size(99, 20)
        Me.edEt_rinnid.TabIndex = 105
        '
        'edEt_codchia
        '
        Me.edEt_codchia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codchia.EditValue = "0"
        Me.edEt_codchia.Enabled = False
        Me.edEt_codchia.Location = New System.Drawing.Point(622, 262)
        Me.edEt_codchia.Name = "edEt_codchia"
        Me.edEt_codchia.NTSDbField = ""
        Me.edEt_codchia.NTSFormat = "0"
        Me.edEt_codchia.NTSForzaVisZoom = False
        Me.edEt_codchia.NTSOldValue = ""
        Me.edEt_codchia.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codchia.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codchia.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codchia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codchia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codchia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codchia.Properties.AutoHeight = False
        Me.edEt_codchia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codchia.Properties.MaxLength = 65536
        Me.edEt_codchia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codchia.Size = New System.Drawing.Size(99, 20)
        Me.edEt_codchia.TabIndex = 102
        '
        'lbEt_numcontr
        '
        Me.lbEt_numcontr.AutoSize = True
        Me.lbEt_numcontr.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numcontr.Location = New System.Drawing.Point(522, 313)
        Me.lbEt_numcontr.Name = "lbEt_numcontr"
        Me.lbEt_numcontr.NTSDbField = ""
        Me.lbEt_numcontr.Size = New System.Drawing.Size(92, 13)
        Me.lbEt_numcontr.TabIndex = 100
        Me.lbEt_numcontr.Text = "Numero contratto"
        Me.lbEt_numcontr.Tooltip = ""
        Me.lbEt_numcontr.UseMnemonic = False
        '
        'edEt_codattc
        '
        Me.edEt_codattc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codattc.EditValue = "0"
        Me.edEt_codattc.Enabled = False
        Me.edEt_codattc.Location = New System.Drawing.Point(622, 285)
        Me.edEt_codattc.Name = "edEt_codattc"
        Me.edEt_codattc.NTSDbField = ""
        Me.edEt_codattc.NTSFormat = "0"
        Me.edEt_codattc.NTSForzaVisZoom = False
        Me.edEt_codattc.NTSOldValue = ""
        Me.edEt_codattc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codattc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codattc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codattc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codattc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codattc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codattc.Properties.AutoHeight = False
        Me.edEt_codattc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codattc.Properties.MaxLength = 65536
        Me.edEt_codattc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codattc.Size = New System.Drawing.Size(99, 20)
        Me.edEt_codattc.TabIndex = 103
        '
        'edEt_numcontr
        '
        Me.edEt_numcontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_numcontr.EditValue = "0"
        Me.edEt_numcontr.Enabled = False
        Me.edEt_numcontr.Location = New System.Drawing.Point(622, 310)
        Me.edEt_numcontr.Name = "edEt_numcontr"
        Me.edEt_numcontr.NTSDbField = ""
        Me.edEt_numcontr.NTSFormat = "0"
        Me.edEt_numcontr.NTSForzaVisZoom = False
        Me.edEt_numcontr.NTSOldValue = ""
        Me.edEt_numcontr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numcontr.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numcontr.Properties.AutoHeight = False
        Me.edEt_numcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_numcontr.Properties.MaxLength = 65536
        Me.edEt_numcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numcontr.Size = New System.Drawing.Size(99, 20)
        Me.edEt_numcontr.TabIndex = 104
        '
        'lbEt_rinnid
        '
        Me.lbEt_rinnid.AutoSize = True
        Me.lbEt_rinnid.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_rinnid.Location = New System.Drawing.Point(522, 337)
        Me.lbEt_rinnid.Name = "lbEt_rinnid"
        Me.lbEt_rinnid.NTSDbField = ""
        Me.lbEt_rinnid.Size = New System.Drawing.Size(60, 13)
        Me.lbEt_rinnid.TabIndex = 101
        Me.lbEt_rinnid.Text = "ID Rinnovo"
        Me.lbEt_rinnid.Tooltip = ""
        Me.lbEt_rinnid.UseMnemonic = False
        '
        'tpContratti
        '
        Me.tpContratti.AllowDrop = True
        Me.tpContratti.Controls.Add(Me.pnContratti)
        Me.tpContratti.Enable = True
        Me.tpContratti.Name = "tpContratti"
        Me.tpContratti.Size = New System.Drawing.Size(722, 600)
        Me.tpContratti.Text = "&6 - Contratti"
        '
        'pnContratti
        '
        Me.pnContratti.AllowDrop = True
        Me.pnContratti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnContratti.Appearance.Options.UseBackColor = True
        Me.pnContratti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContratti.Controls.Add(Me.fmContratti)
        Me.pnContratti.Controls.Add(Me.fmPromozioni)
        Me.pnContratti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContratti.Location = New System.Drawing.Point(0, 0)
        Me.pnContratti.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnContratti.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnContratti.Name = "pnContratti"
        Me.pnContratti.NTSActiveTrasparency = True
        Me.pnContratti.Size = New System.Drawing.Size(722, 600)
        Me.pnContratti.TabIndex = 2
        Me.pnContratti.Text = "NtsPanel1"
        '
        'fmContratti
        '
        Me.fmContratti.AllowDrop = True
        Me.fmContratti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.fmContratti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmContratti.Appearance.Options.UseBackColor = True
        Me.fmContratti.Controls.Add(Me.edTm_codtes)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes)
        Me.fmContratti.Controls.Add(Me.pnPromoData)
        Me.fmContratti.Controls.Add(Me.cmdCaricaContratti)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto6)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes2)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto5)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes3)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto4)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes4)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto3)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes5)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto2)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes6)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto1)
        Me.fmContratti.Controls.Add(Me.edTm_codtes2)
        Me.fmContratti.Controls.Add(Me.edTm_codtes3)
        Me.fmContratti.Controls.Add(Me.edTm_codtes4)
        Me.fmContratti.Controls.Add(Me.edTm_codtes5)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes6)
        Me.fmContratti.Controls.Add(Me.edTm_codtes6)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes5)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes4)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes2)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes3)
        Me.fmContratti.Location = New System.Drawing.Point(3, 3)
        Me.fmContratti.Name = "fmContratti"
        Me.fmContratti.Size = New System.Drawing.Size(363, 594)
        Me.fmContratti.TabIndex = 5
        Me.fmContratti.Text = "Contratti applicati al documento"
        '
        'edTm_codtes
        '
        Me.edTm_codtes.EditValue = "0"
        Me.edTm_codtes.Enabled = False
        Me.edTm_codtes.Location = New System.Drawing.Point(77, 52)
        Me.edTm_codtes.Name = "edTm_codtes"
        Me.edTm_codtes.NTSDbField = ""
        Me.edTm_codtes.NTSFormat = "0"
        Me.edTm_codtes.NTSForzaVisZoom = True
        Me.edTm_codtes.NTSOldValue = ""
        Me.edTm_codtes.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes.Properties.AutoHeight = False
        Me.edTm_codtes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes.Properties.MaxLength = 65536
        Me.edTm_codtes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes.Size = New System.Drawing.Size(56, 20)
        Me.edTm_codtes.TabIndex = 2
        '
        'lbEt_codtes
        '
        Me.lbEt_codtes.AutoSize = True
        Me.lbEt_codtes.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes.Location = New System.Drawing.Point(6, 55)
        Me.lbEt_codtes.Name = "lbEt_codtes"
        Me.lbEt_codtes.NTSDbField = ""
        Me.lbEt_codtes.Size = New System.Drawing.Size(63, 13)
        Me.lbEt_codtes.TabIndex = 0
        Me.lbEt_codtes.Text = "Contratto 1"
        Me.lbEt_codtes.Tooltip = ""
        Me.lbEt_codtes.UseMnemonic = False
        '
        'pnPromoData
        '
        Me.pnPromoData.AllowDrop = True
        Me.pnPromoData.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPromoData.Appearance.Options.UseBackColor = True
        Me.pnPromoData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPromoData.Controls.Add(Me.lbEt_datpromo)
        Me.pnPromoData.Controls.Add(Me.edTm_datpromo)
        Me.pnPromoData.Controls.Add(Me.lbEt_orprom)
        Me.pnPromoData.Controls.Add(Me.edTm_orpromo)
        Me.pnPromoData.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnPromoData.Location = New System.Drawing.Point(2, 20)
        Me.pnPromoData.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnPromoData.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPromoData.Name = "pnPromoData"
        Me.pnPromoData.NTSActiveTrasparency = True
        Me.pnPromoData.Size = New System.Drawing.Size(359, 27)
        Me.pnPromoData.TabIndex = 5
        Me.pnPromoData.Text = "NtsPanel1"
        '
        'lbEt_datpromo
        '
        Me.lbEt_datpromo.AutoSize = True
        Me.lbEt_datpromo.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datpromo.Location = New System.Drawing.Point(3, 7)
        Me.lbEt_datpromo.Name = "lbEt_datpromo"
        Me.lbEt_datpromo.NTSDbField = ""
        Me.lbEt_datpromo.Size = New System.Drawing.Size(121, 13)
        Me.lbEt_datpromo.TabIndex = 0
        Me.lbEt_datpromo.Text = "Contratti validi alla data"
        Me.lbEt_datpromo.Tooltip = ""
        Me.lbEt_datpromo.UseMnemonic = False
        '
        'edTm_datpromo
        '
        Me.edTm_datpromo.EditValue = "01/01/1900"
        Me.edTm_datpromo.Location = New System.Drawing.Point(134, 4)
        Me.edTm_datpromo.Name = "edTm_datpromo"
        Me.edTm_datpromo.NTSDbField = ""
        Me.edTm_datpromo.NTSForzaVisZoom = True
        Me.edTm_datpromo.NTSOldValue = ""
        Me.edTm_datpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_datpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_datpromo.Properties.AutoHeight = False
        Me.edTm_datpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_datpromo.Properties.MaxLength = 65536
        Me.edTm_datpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datpromo.Size = New System.Drawing.Size(81, 20)
        Me.edTm_datpromo.TabIndex = 1
        '
        'lbEt_orprom
        '
        Me.lbEt_orprom.AutoSize = True
        Me.lbEt_orprom.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_orprom.Location = New System.Drawing.Point(221, 7)
        Me.lbEt_orprom.Name = "lbEt_orprom"
        Me.lbEt_orprom.NTSDbField = ""
        Me.lbEt_orprom.Size = New System.Drawing.Size(23, 13)
        Me.lbEt_orprom.TabIndex = 0
        Me.lbEt_orprom.Text = "ora"
        Me.lbEt_orprom.Tooltip = ""
        Me.lbEt_orprom.UseMnemonic = False
        '
        'edTm_orpromo
        '
        Me.edTm_orpromo.EditValue = "0"
        Me.edTm_orpromo.Location = New System.Drawing.Point(245, 4)
        Me.edTm_orpromo.Name = "edTm_orpromo"
        Me.edTm_orpromo.NTSDbField = ""
        Me.edTm_orpromo.NTSFormat = "0"
        Me.edTm_orpromo.NTSForzaVisZoom = True
        Me.edTm_orpromo.NTSOldValue = ""
        Me.edTm_orpromo.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_orpromo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_orpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_orpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_orpromo.Properties.AutoHeight = False
        Me.edTm_orpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_orpromo.Properties.MaxLength = 65536
        Me.edTm_orpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_orpromo.Size = New System.Drawing.Size(67, 20)
        Me.edTm_orpromo.TabIndex = 2
        '
        'cmdCaricaContratti
        '
        Me.cmdCaricaContratti.ImagePath = ""
        Me.cmdCaricaContratti.ImageText = ""
        Me.cmdCaricaContratti.Location = New System.Drawing.Point(77, 211)
        Me.cmdCaricaContratti.Name = "cmdCaricaContratti"
        Me.cmdCaricaContratti.NTSContextMenu = Nothing
        Me.cmdCaricaContratti.Size = New System.Drawing.Size(197, 25)
        Me.cmdCaricaContratti.TabIndex = 4
        Me.cmdCaricaContratti.Text = "Ricarica Contratti"
        '
        'cmdCancContratto6
        '
        Me.cmdCancContratto6.Image = CType(resources.GetObject("cmdCancContratto6.Image"), System.Drawing.Image)
        Me.cmdCancContratto6.ImagePath = ""
        Me.cmdCancContratto6.ImageText = ""
        Me.cmdCancContratto6.Location = New System.Drawing.Point(333, 180)
        Me.cmdCancContratto6.Name = "cmdCancContratto6"
        Me.cmdCancContratto6.NTSContextMenu = Nothing
        Me.cmdCancContratto6.Size = New System.Drawing.Size(24, 24)
        Me.cmdCancContratto6.TabIndex = 4
        '
        'lbEt_codtes2
        '
        Me.lbEt_codtes2.AutoSize = True
        Me.lbEt_codtes2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes2.Location = New System.Drawing.Point(6, 81)
        Me.lbEt_codtes2.Name = "lbEt_codtes2"
        Me.lbEt_codtes2.NTSDbField = ""
        Me.lbEt_codtes2.Size = New System.Drawing.Size(63, 13)
        Me.lbEt_codtes2.TabIndex = 0
        Me.lbEt_codtes2.Text = "Contratto 2"
        Me.lbEt_codtes2.Tooltip = ""
        Me.lbEt_codtes2.UseMnemonic = False
        '
        'cmdCancContratto5
        '
        Me.cmdCancContratto5.Image = CType(resources.GetObject("cmdCancContratto5.Image"), System.Drawing.Image)
        Me.cmdCancContratto5.ImagePath = ""
        Me.cmdCancContratto5.ImageText = ""
        Me.cmdCancContratto5.Location = New System.Drawing.Point(333, 154)
        Me.cmdCancContratto5.Name = "cmdCancContratto5"
        Me.cmdCancContratto5.NTSContextMenu = Nothing
        Me.cmdCancContratto5.Size = New System.Drawing.Size(24, 24)
        Me.cmdCancContratto5.TabIndex = 4
        '
        'lbEt_codtes3
        '
        Me.lbEt_codtes3.AutoSize = True
        Me.lbEt_codtes3.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes3.Location = New System.Drawing.Point(6, 107)
        Me.lbEt_codtes3.Name = "lbEt_codtes3"
        Me.lbEt_codtes3.NTSDbField = ""
        Me.lbEt_codtes3.Size = New System.Drawing.Size(63, 13)
        Me.lbEt_codtes3.TabIndex = 0
        Me.lbEt_codtes3.Text = "Contratto 3"
        Me.lbEt_codtes3.Tooltip = ""
        Me.lbEt_codtes3.UseMnemonic = False
        '
        'cmdCancContratto4
        '
        Me.cmdCancContratto4.Image = CType(resources.GetObject("cmdCancContratto4.Image"), System.Drawing.Image)
        Me.cmdCancContratto4.ImagePath = ""
        Me.cmdCancContratto4.ImageText = ""
        Me.cmdCancContratto4.Location = New System.Drawing.Point(333, 128)
        Me.cmdCancContratto4.Name = "cmdCancContratto4"
        Me.cmdCancContratto4.NTSContextMenu = Nothing
        Me.cmdCancContratto4.Size = New System.Drawing.Size(24, 24)
        Me.cmdCancContratto4.TabIndex = 4
        '
        'lbEt_codtes4
        '
        Me.lbEt_codtes4.AutoSize = True
        Me.lbEt_codtes4.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes4.Location = New System.Drawing.Point(6, 133)
        Me.lbEt_codtes4.Name = "lbEt_codtes4"
        Me.lbEt_codtes4.NTSDbField = ""
        Me.lbEt_codtes4.Size = New System.Drawing.Size(63, 13)
        Me.lbEt_codtes4.TabIndex = 0
        Me.lbEt_codtes4.Text = "Contratto 4"
        Me.lbEt_codtes4.Tooltip = ""
        Me.lbEt_codtes4.UseMnemonic = False
        '
        'cmdCancContratto3
        '
        Me.cmdCancContratto3.Image = CType(resources.GetObject("cmdCancContratto3.Image"), System.Drawing.Image)
        Me.cmdCancContratto3.ImagePath = ""
        Me.cmdCancContratto3.ImageText = ""
        Me.cmdCancContratto3.Location = New System.Drawing.Point(333, 102)
        Me.cmdCancContratto3.Name = "cmdCancContratto3"
        Me.cmdCancContratto3.NTSContextMenu = Nothing
    End Sub

#End Region

End Class
