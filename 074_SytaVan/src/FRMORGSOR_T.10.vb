Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CErroreManager
Imports SytaVan.CMsgMessage
Imports SytaVan.CLiteralMessage


Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Parte generata dalla finestra"
    Private Sub InitializeComponentPart11()
        Me.edDispon.Properties.AutoHeight = False
        Me.edDispon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDispon.Properties.MaxLength = 65536
        Me.edDispon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispon.Size = New System.Drawing.Size(104, 20)
        Me.edDispon.TabIndex = 45
        '
        'lbDispon
        '
        Me.lbDispon.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.lbDispon.AutoSize = True
        Me.lbDispon.BackColor = System.Drawing.Color.Transparent
        Me.lbDispon.Location = New System.Drawing.Point(391, 3)
        Me.lbDispon.Name = "lbDispon"
        Me.lbDispon.NTSDbField = ""
        Me.lbDispon.Size = New System.Drawing.Size(110, 13)
        Me.lbDispon.TabIndex = 5
        Me.lbDispon.Text = "Disponib./ disp. netta"
        Me.lbDispon.Tooltip = ""
        Me.lbDispon.UseMnemonic = False
        '
        'lbPreList
        '
        Me.lbPreList.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.lbPreList.AutoSize = True
        Me.lbPreList.BackColor = System.Drawing.Color.Transparent
        Me.lbPreList.Location = New System.Drawing.Point(-7, 14)
        Me.lbPreList.Name = "lbPreList"
        Me.lbPreList.NTSDbField = ""
        Me.lbPreList.Size = New System.Drawing.Size(92, 13)
        Me.lbPreList.TabIndex = 3
        Me.lbPreList.Text = "Listino / ult. costo"
        Me.lbPreList.Tooltip = ""
        Me.lbPreList.UseMnemonic = False
        '
        'TabPage1
        '
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Controls.Add(Me.pnTestataDx)
        Me.TabPage1.Controls.Add(Me.pnTestataSx)
        Me.TabPage1.Enable = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(722, 384)
        Me.TabPage1.Text = "&1 - Testata"
        '
        'pnTestataDx
        '
        Me.pnTestataDx.AllowDrop = True
        Me.pnTestataDx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataDx.Appearance.Options.UseBackColor = True
        Me.pnTestataDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta2)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta4)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta1)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta3)
        Me.pnTestataDx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataDx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTestataDx.Location = New System.Drawing.Point(153, 0)
        Me.pnTestataDx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataDx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataDx.Name = "pnTestataDx"
        Me.pnTestataDx.NTSActiveTrasparency = True
        Me.pnTestataDx.Size = New System.Drawing.Size(569, 384)
        Me.pnTestataDx.TabIndex = 1
        '
        'pnDatiTesta2
        '
        Me.pnDatiTesta2.AllowDrop = True
        Me.pnDatiTesta2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta2.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_rilasciato)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_aperto)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_scorpo)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_flspinc)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_flboll)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_soloasa)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_datcons)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_datcons)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magimp)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_codpaga)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_scont2)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magimp)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_scont1)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_datapag)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magimp)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_scopag)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_listino)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_codpaga)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_listino)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_codpaga)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_scopag)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_datapag)
        Me.pnDatiTesta2.Controls.Add(Me.lbScontiTesta)
        Me.pnDatiTesta2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta2.Location = New System.Drawing.Point(0, 178)
        Me.pnDatiTesta2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta2.Name = "pnDatiTesta2"
        Me.pnDatiTesta2.NTSActiveTrasparency = True
        Me.pnDatiTesta2.Size = New System.Drawing.Size(569, 178)
        Me.pnDatiTesta2.TabIndex = 69
        '
        'ckEt_rilasciato
        '
        Me.ckEt_rilasciato.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_rilasciato.Location = New System.Drawing.Point(459, 131)
        Me.ckEt_rilasciato.Name = "ckEt_rilasciato"
        Me.ckEt_rilasciato.NTSCheckValue = "S"
        Me.ckEt_rilasciato.NTSUnCheckValue = "N"
        Me.ckEt_rilasciato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_rilasciato.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_rilasciato.Properties.AutoHeight = False
        Me.ckEt_rilasciato.Properties.Caption = "&Rilasciato"
        Me.ckEt_rilasciato.Size = New System.Drawing.Size(84, 19)
        Me.ckEt_rilasciato.TabIndex = 6
        '
        'ckEt_aperto
        '
        Me.ckEt_aperto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_aperto.Location = New System.Drawing.Point(459, 109)
        Me.ckEt_aperto.Name = "ckEt_aperto"
        Me.ckEt_aperto.NTSCheckValue = "S"
        Me.ckEt_aperto.NTSUnCheckValue = "N"
        Me.ckEt_aperto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_aperto.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_aperto.Properties.AutoHeight = False
        Me.ckEt_aperto.Properties.Caption = "&Aperto"
        Me.ckEt_aperto.Size = New System.Drawing.Size(68, 19)
        Me.ckEt_aperto.TabIndex = 7
        '
        'ckEt_scorpo
        '
        Me.ckEt_scorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_scorpo.Location = New System.Drawing.Point(459, 9)
        Me.ckEt_scorpo.Name = "ckEt_scorpo"
        Me.ckEt_scorpo.NTSCheckValue = "S"
        Me.ckEt_scorpo.NTSUnCheckValue = "N"
        Me.ckEt_scorpo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_scorpo.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_scorpo.Properties.AutoHeight = False
        Me.ckEt_scorpo.Properties.Caption = "Scor&poro"
        Me.ckEt_scorpo.Size = New System.Drawing.Size(84, 19)
        Me.ckEt_scorpo.TabIndex = 0
        '
        'ckEt_flspinc
        '
        Me.ckEt_flspinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flspinc.Location = New System.Drawing.Point(459, 30)
        Me.ckEt_flspinc.Name = "ckEt_flspinc"
        Me.ckEt_flspinc.NTSCheckValue = "S"
        Me.ckEt_flspinc.NTSUnCheckValue = "N"
        Me.ckEt_flspinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flspinc.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flspinc.Properties.AutoHeight = False
        Me.ckEt_flspinc.Properties.Caption = "&Add. sp. &Incasso"
        Me.ckEt_flspinc.Size = New System.Drawing.Size(106, 19)
        Me.ckEt_flspinc.TabIndex = 1
        '
        'ckEt_flboll
        '
        Me.ckEt_flboll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flboll.Location = New System.Drawing.Point(459, 52)
        Me.ckEt_flboll.Name = "ckEt_flboll"
        Me.ckEt_flboll.NTSCheckValue = "S"
        Me.ckEt_flboll.NTSUnCheckValue = "N"
        Me.ckEt_flboll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flboll.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flboll.Properties.AutoHeight = False
        Me.ckEt_flboll.Properties.Caption = "&Add. &Bolli"
        Me.ckEt_flboll.Size = New System.Drawing.Size(84, 19)
        Me.ckEt_flboll.TabIndex = 2
        '
        'ckEt_soloasa
        '
        Me.ckEt_soloasa.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_soloasa.Location = New System.Drawing.Point(459, 86)
        Me.ckEt_soloasa.Name = "ckEt_soloasa"
        Me.ckEt_soloasa.NTSCheckValue = "S"
        Me.ckEt_soloasa.NTSUnCheckValue = "N"
        Me.ckEt_soloasa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_soloasa.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_soloasa.Properties.AutoHeight = False
        Me.ckEt_soloasa.Properties.Caption = "&Solo a saldo"
        Me.ckEt_soloasa.Size = New System.Drawing.Size(91, 19)
        Me.ckEt_soloasa.TabIndex = 3
        '
        'edEt_datcons
        '
        Me.edEt_datcons.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datcons.EditValue = "01/01/1900"
        Me.edEt_datcons.Location = New System.Drawing.Point(96, 6)
        Me.edEt_datcons.Name = "edEt_datcons"
        Me.edEt_datcons.NTSDbField = ""
        Me.edEt_datcons.NTSForzaVisZoom = False
        Me.edEt_datcons.NTSOldValue = ""
        Me.edEt_datcons.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datcons.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datcons.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datcons.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datcons.Properties.AutoHeight = False
        Me.edEt_datcons.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datcons.Properties.MaxLength = 65536
        Me.edEt_datcons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datcons.Size = New System.Drawing.Size(94, 20)
        Me.edEt_datcons.TabIndex = 56
        '
        'lbEt_datcons
        '
        Me.lbEt_datcons.AutoSize = True
        Me.lbEt_datcons.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datcons.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_datcons.Location = New System.Drawing.Point(5, 9)
        Me.lbEt_datcons.Name = "lbEt_datcons"
        Me.lbEt_datcons.NTSDbField = ""
        Me.lbEt_datcons.Size = New System.Drawing.Size(92, 13)
        Me.lbEt_datcons.TabIndex = 65
        Me.lbEt_datcons.Text = "Data Consegna"
        Me.lbEt_datcons.Tooltip = ""
        Me.lbEt_datcons.UseMnemonic = False
        '
        'edEt_magaz
        '
        Me.edEt_magaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz.EditValue = "0"
        Me.edEt_magaz.Location = New System.Drawing.Point(96, 108)
        Me.edEt_magaz.Name = "edEt_magaz"
        Me.edEt_magaz.NTSDbField = ""
        Me.edEt_magaz.NTSFormat = "0"
        Me.edEt_magaz.NTSForzaVisZoom = False
        Me.edEt_magaz.NTSOldValue = ""
        Me.edEt_magaz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magaz.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magaz.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magaz.Properties.AutoHeight = False
        Me.edEt_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_magaz.Properties.MaxLength = 65536
        Me.edEt_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magaz.TabIndex = 51
        '
        'lbEt_magaz
        '
        Me.lbEt_magaz.AutoSize = True
        Me.lbEt_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_magaz.Location = New System.Drawing.Point(5, 111)
        Me.lbEt_magaz.Name = "lbEt_magaz"
        Me.lbEt_magaz.NTSDbField = ""
        Me.lbEt_magaz.Size = New System.Drawing.Size(77, 13)
        Me.lbEt_magaz.TabIndex = 2
        Me.lbEt_magaz.Text = "Magazzino 1"
        Me.lbEt_magaz.Tooltip = ""
        Me.lbEt_magaz.UseMnemonic = False
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(149, 108)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_magaz.TabIndex = 53
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        '
        'lbEt_magaz2
        '
        Me.lbEt_magaz2.AutoSize = True
        Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz2.Location = New System.Drawing.Point(5, 133)
        Me.lbEt_magaz2.Name = "lbEt_magaz2"
        Me.lbEt_magaz2.NTSDbField = ""
        Me.lbEt_magaz2.Size = New System.Drawing.Size(66, 13)
        Me.lbEt_magaz2.TabIndex = 59
        Me.lbEt_magaz2.Text = "Magazzino 2"
        Me.lbEt_magaz2.Tooltip = ""
        Me.lbEt_magaz2.UseMnemonic = False
        '
        'lbEt_magimp
        '
        Me.lbEt_magimp.AutoSize = True
        Me.lbEt_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magimp.Location = New System.Drawing.Point(5, 155)
        Me.lbEt_magimp.Name = "lbEt_magimp"
        Me.lbEt_magimp.NTSDbField = ""
        Me.lbEt_magimp.Size = New System.Drawing.Size(80, 13)
        Me.lbEt_magimp.TabIndex = 60
        Me.lbEt_magimp.Text = "Magazzino imp."
        Me.lbEt_magimp.Tooltip = ""
        Me.lbEt_magimp.UseMnemonic = False
        '
        'lbXx_codpaga
        '
        Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codpaga.Location = New System.Drawing.Point(152, 55)
        Me.lbXx_codpaga.Name = "lbXx_codpaga"
        Me.lbXx_codpaga.NTSDbField = ""
        Me.lbXx_codpaga.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_codpaga.TabIndex = 52
        Me.lbXx_codpaga.Tooltip = ""
        Me.lbXx_codpaga.UseMnemonic = False
        '
        'edEt_magaz2
        '
        Me.edEt_magaz2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz2.EditValue = "0"
        Me.edEt_magaz2.Location = New System.Drawing.Point(96, 130)
        Me.edEt_magaz2.Name = "edEt_magaz2"
        Me.edEt_magaz2.NTSDbField = ""
        Me.edEt_magaz2.NTSFormat = "0"
        Me.edEt_magaz2.NTSForzaVisZoom = False
        Me.edEt_magaz2.NTSOldValue = ""
        Me.edEt_magaz2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magaz2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magaz2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magaz2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magaz2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magaz2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magaz2.Properties.AutoHeight = False
        Me.edEt_magaz2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_magaz2.Properties.MaxLength = 65536
        Me.edEt_magaz2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz2.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magaz2.TabIndex = 61
        '
        'edEt_scont2
        '
        Me.edEt_scont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont2.EditValue = "0"
        Me.edEt_scont2.Location = New System.Drawing.Point(318, 32)
        Me.edEt_scont2.Name = "edEt_scont2"
        Me.edEt_scont2.NTSDbField = ""
        Me.edEt_scont2.NTSFormat = "0"
        Me.edEt_scont2.NTSForzaVisZoom = False
        Me.edEt_scont2.NTSOldValue = ""
        Me.edEt_scont2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont2.Properties.AutoHeight = False
        Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_scont2.Properties.MaxLength = 65536
        Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont2.Size = New System.Drawing.Size(44, 20)
        Me.edEt_scont2.TabIndex = 51
        '
        'edEt_magimp
        '
        Me.edEt_magimp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magimp.EditValue = "0"
        Me.edEt_magimp.Location = New System.Drawing.Point(96, 152)
        Me.edEt_magimp.Name = "edEt_magimp"
        Me.edEt_magimp.NTSDbField = ""
        Me.edEt_magimp.NTSFormat = "0"
        Me.edEt_magimp.NTSForzaVisZoom = False
        Me.edEt_magimp.NTSOldValue = ""
        Me.edEt_magimp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magimp.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magimp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magimp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magimp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magimp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magimp.Properties.AutoHeight = False
        Me.edEt_magimp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_magimp.Properties.MaxLength = 65536
        Me.edEt_magimp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magimp.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magimp.TabIndex = 62
        '
        'edEt_scont1
        '
        Me.edEt_scont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont1.EditValue = "0"
        Me.edEt_scont1.Location = New System.Drawing.Point(268, 32)
        Me.edEt_scont1.Name = "edEt_scont1"
        Me.edEt_scont1.NTSDbField = ""
        Me.edEt_scont1.NTSFormat = "0"
        Me.edEt_scont1.NTSForzaVisZoom = False
        Me.edEt_scont1.NTSOldValue = ""
        Me.edEt_scont1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont1.Properties.AutoHeight = False
        Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_scont1.Properties.MaxLength = 65536
        Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont1.Size = New System.Drawing.Size(43, 20)
        Me.edEt_scont1.TabIndex = 50
        '
        'lbXx_magaz2
        '
        Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz2.Location = New System.Drawing.Point(149, 130)
        Me.lbXx_magaz2.Name = "lbXx_magaz2"
        Me.lbXx_magaz2.NTSDbField = ""
        Me.lbXx_magaz2.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_magaz2.TabIndex = 63
        Me.lbXx_magaz2.Tooltip = ""
        Me.lbXx_magaz2.UseMnemonic = False
        '
        'edEt_datapag
        '
        Me.edEt_datapag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_datapag.EditValue = "01/01/1900"
        Me.edEt_datapag.Location = New System.Drawing.Point(268, 79)
        Me.edEt_datapag.Name = "edEt_datapag"
        Me.edEt_datapag.NTSDbField = ""
        Me.edEt_datapag.NTSForzaVisZoom = False
        Me.edEt_datapag.NTSOldValue = ""
        Me.edEt_datapag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datapag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datapag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datapag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datapag.Properties.AutoHeight = False
        Me.edEt_datapag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datapag.Properties.MaxLength = 65536
        Me.edEt_datapag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datapag.Size = New System.Drawing.Size(94, 20)
        Me.edEt_datapag.TabIndex = 49
        '
        'lbXx_magimp
        '
        Me.lbXx_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magimp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magimp.Location = New System.Drawing.Point(149, 152)
        Me.lbXx_magimp.Name = "lbXx_magimp"
        Me.lbXx_magimp.NTSDbField = ""
        Me.lbXx_magimp.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_magimp.TabIndex = 64
        Me.lbXx_magimp.Tooltip = ""
        Me.lbXx_magimp.UseMnemonic = False
        '
        'edEt_scopag
        '
        Me.edEt_scopag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scopag.EditValue = "0"
        Me.edEt_scopag.Location = New System.Drawing.Point(96, 79)
        Me.edEt_scopag.Name = "edEt_scopag"
        Me.edEt_scopag.NTSDbField = ""
        Me.edEt_scopag.NTSFormat = "0"
        Me.edEt_scopag.NTSForzaVisZoom = False
        Me.edEt_scopag.NTSOldValue = ""
        Me.edEt_scopag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scopag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scopag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scopag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scopag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scopag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scopag.Properties.AutoHeight = False
        Me.edEt_scopag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_scopag.Properties.MaxLength = 65536
        Me.edEt_scopag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopag.Size = New System.Drawing.Size(53, 20)
        Me.edEt_scopag.TabIndex = 48
        '
        'edEt_listino
        '
        Me.edEt_listino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_listino.EditValue = "0"
        Me.edEt_listino.Location = New System.Drawing.Point(96, 32)
        Me.edEt_listino.Name = "edEt_listino"
        Me.edEt_listino.NTSDbField = ""
        Me.edEt_listino.NTSFormat = "0"
        Me.edEt_listino.NTSForzaVisZoom = False
        Me.edEt_listino.NTSOldValue = ""
        Me.edEt_listino.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_listino.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_listino.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_listino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_listino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_listino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_listino.Properties.AutoHeight = False
        Me.edEt_listino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_listino.Properties.MaxLength = 65536
        Me.edEt_listino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_listino.Size = New System.Drawing.Size(53, 20)
        Me.edEt_listino.TabIndex = 46
        '
        'edEt_codpaga
        '
        Me.edEt_codpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codpaga.EditValue = "0"
        Me.edEt_codpaga.Location = New System.Drawing.Point(96, 55)
        Me.edEt_codpaga.Name = "edEt_codpaga"
        Me.edEt_codpaga.NTSDbField = ""
        Me.edEt_codpaga.NTSFormat = "0"
        Me.edEt_codpaga.NTSForzaVisZoom = False
        Me.edEt_codpaga.NTSOldValue = ""
        Me.edEt_codpaga.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codpaga.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codpaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codpaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codpaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codpaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codpaga.Properties.AutoHeight = False
        Me.edEt_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_codpaga.Properties.MaxLength = 65536
        Me.edEt_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codpaga.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codpaga.TabIndex = 47
        '
        'lbEt_listino
        '
        Me.lbEt_listino.AutoSize = True
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(5, 35)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSDbField = ""
        Me.lbEt_listino.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_listino.TabIndex = 1
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.Tooltip = ""
        Me.lbEt_listino.UseMnemonic = False
        '
        'lbEt_codpaga
        '
        Me.lbEt_codpaga.AutoSize = True
        Me.lbEt_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codpaga.Location = New System.Drawing.Point(5, 58)
        Me.lbEt_codpaga.Name = "lbEt_codpaga"
        Me.lbEt_codpaga.NTSDbField = ""
        Me.lbEt_codpaga.Size = New System.Drawing.Size(87, 13)
        Me.lbEt_codpaga.TabIndex = 2
        Me.lbEt_codpaga.Text = "Cod. Pagamento"
        Me.lbEt_codpaga.Tooltip = ""
        Me.lbEt_codpaga.UseMnemonic = False
        '
        'lbEt_scopag
        '
        Me.lbEt_scopag.AutoSize = True
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(5, 82)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSDbField = ""
        Me.lbEt_scopag.Size = New System.Drawing.Size(79, 13)
        Me.lbEt_scopag.TabIndex = 3
        Me.lbEt_scopag.Text = "Sconto Pagam."
        Me.lbEt_scopag.Tooltip = ""
        Me.lbEt_scopag.UseMnemonic = False
        '
        'lbEt_datapag
        '
        Me.lbEt_datapag.AutoSize = True
        Me.lbEt_datapag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datapag.Location = New System.Drawing.Point(186, 82)
        Me.lbEt_datapag.Name = "lbEt_datapag"
        Me.lbEt_datapag.NTSDbField = ""
        Me.lbEt_datapag.Size = New System.Drawing.Size(64, 13)
        Me.lbEt_datapag.TabIndex = 4
        Me.lbEt_datapag.Text = "Data 1 pag."
        Me.lbEt_datapag.Tooltip = ""
        Me.lbEt_datapag.UseMnemonic = False
        '
        'lbScontiTesta
        '
        Me.lbScontiTesta.AutoSize = True
        Me.lbScontiTesta.BackColor = System.Drawing.Color.Transparent
        Me.lbScontiTesta.Location = New System.Drawing.Point(186, 35)
        Me.lbScontiTesta.Name = "lbScontiTesta"
        Me.lbScontiTesta.NTSDbField = ""
        Me.lbScontiTesta.Size = New System.Drawing.Size(77, 13)
        Me.lbScontiTesta.TabIndex = 7
        Me.lbScontiTesta.Text = "Sconti generali"
        Me.lbScontiTesta.Tooltip = ""
        Me.lbScontiTesta.UseMnemonic = False
        '
        'pnDatiTesta4
        '
        Me.pnDatiTesta4.AllowDrop = True
        Me.pnDatiTesta4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta4.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta4.Controls.Add(Me.fmPa)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_valuta)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_cambio)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_valuta)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_valuta)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_vettor)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_contfatt)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_vettor)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_contfatt)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_contfatt)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_vettor)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_controp)
        Me.pnDatiTesta4.Controls.Add(Me.lbXx_codese)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_controp)
        Me.pnDatiTesta4.Controls.Add(Me.lbEt_codese)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_controp)
        Me.pnDatiTesta4.Controls.Add(Me.edEt_codese)
        Me.pnDatiTesta4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta4.Location = New System.Drawing.Point(0, 581)
        Me.pnDatiTesta4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta4.Name = "pnDatiTesta4"
        Me.pnDatiTesta4.NTSActiveTrasparency = True
        Me.pnDatiTesta4.Size = New System.Drawing.Size(566, 190)
        Me.pnDatiTesta4.TabIndex = 71
        '
        'fmPa
        '
        Me.fmPa.AllowDrop = True
        Me.fmPa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPa.Appearance.Options.UseBackColor = True
        Me.fmPa.Controls.Add(Me.edEt_riferimpa)
        Me.fmPa.Controls.Add(Me.lbEt_riferimpa)
        Me.fmPa.Controls.Add(Me.edEt_cig)
        Me.fmPa.Controls.Add(Me.edEt_cup)
        Me.fmPa.Controls.Add(Me.lbEt_cig)
    End Sub
#End Region

End Class
