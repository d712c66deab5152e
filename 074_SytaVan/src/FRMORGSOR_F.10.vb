Imports System
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLU__STR

Imports System.Collections.Generic

Imports System.Runtime.Serialization.Formatters.Binary

Imports System.Drawing.Image
Imports System.Drawing


Partial Public Class FRMORGSOR_F
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato dalla Progettazione Windows Form "

   Private Sub InitializeComponentPart9()

      Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz)
      Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz2)
      Me.pnDatiTesta2.Controls.Add(Me.lbXx_codpaga)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz2)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_scont2)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_scont1)
      Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz2)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_datapag)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_scopag)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_listino)
      Me.pnDatiTesta2.Controls.Add(Me.edEt_codpaga)
      Me.pnDatiTesta2.Controls.Add(Me.lbEt_listino)
      Me.pnDatiTesta2.Controls.Add(Me.lbEt_codpaga)
      Me.pnDatiTesta2.Controls.Add(Me.lbEt_scopag)
      Me.pnDatiTesta2.Controls.Add(Me.lbEt_datapag)
      Me.pnDatiTesta2.Controls.Add(Me.lbScontiTesta)
      Me.pnDatiTesta2.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnDatiTesta2.Location = New System.Drawing.Point(0, 175)
      Me.pnDatiTesta2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
      Me.pnDatiTesta2.LookAndFeel.UseDefaultLookAndFeel = False
      Me.pnDatiTesta2.Name = "pnDatiTesta2"
      Me.pnDatiTesta2.NTSActiveTrasparency = True
      Me.pnDatiTesta2.Size = New System.Drawing.Size(569, 298)
      Me.pnDatiTesta2.TabIndex = 69
      '
      'edEt_valuta
      '
      Me.edEt_valuta.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_valuta.Location = New System.Drawing.Point(97, 231)
      Me.edEt_valuta.Name = "edEt_valuta"
      Me.edEt_valuta.NTSDbField = ""
      Me.edEt_valuta.NTSFormat = "0"
      Me.edEt_valuta.NTSForzaVisZoom = False
      Me.edEt_valuta.NTSOldValue = ""
      Me.edEt_valuta.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_valuta.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_valuta.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_valuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_valuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_valuta.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_valuta.Properties.AutoHeight = False
      Me.edEt_valuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_valuta.Properties.MaxLength = 65536
      Me.edEt_valuta.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_valuta.Size = New System.Drawing.Size(53, 20)
      Me.edEt_valuta.TabIndex = 131
      '
      'edEt_cambio
      '
      Me.edEt_cambio.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_cambio.Location = New System.Drawing.Point(333, 230)
      Me.edEt_cambio.Name = "edEt_cambio"
      Me.edEt_cambio.NTSDbField = ""
      Me.edEt_cambio.NTSFormat = "0"
      Me.edEt_cambio.NTSForzaVisZoom = False
      Me.edEt_cambio.NTSOldValue = ""
      Me.edEt_cambio.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_cambio.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_cambio.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_cambio.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_cambio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_cambio.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_cambio.Properties.AutoHeight = False
      Me.edEt_cambio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_cambio.Properties.MaxLength = 65536
      Me.edEt_cambio.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_cambio.Size = New System.Drawing.Size(105, 20)
      Me.edEt_cambio.TabIndex = 135
      '
      'lbXx_valuta
      '
      Me.lbXx_valuta.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_valuta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.lbXx_valuta.Location = New System.Drawing.Point(151, 231)
      Me.lbXx_valuta.Name = "lbXx_valuta"
      Me.lbXx_valuta.NTSDbField = ""
      Me.lbXx_valuta.Size = New System.Drawing.Size(176, 20)
      Me.lbXx_valuta.TabIndex = 133
      Me.lbXx_valuta.Tooltip = ""
      Me.lbXx_valuta.UseMnemonic = False
      '
      'lbEt_valuta
      '
      Me.lbEt_valuta.AutoSize = True
      Me.lbEt_valuta.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_valuta.Location = New System.Drawing.Point(5, 232)
      Me.lbEt_valuta.Name = "lbEt_valuta"
      Me.lbEt_valuta.NTSDbField = ""
      Me.lbEt_valuta.Size = New System.Drawing.Size(74, 13)
      Me.lbEt_valuta.TabIndex = 130
      Me.lbEt_valuta.Text = "Valuta/cambio"
      Me.lbEt_valuta.Tooltip = ""
      Me.lbEt_valuta.UseMnemonic = False
      '
      'lbXx_controp
      '
      Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.lbXx_controp.Location = New System.Drawing.Point(150, 275)
      Me.lbXx_controp.Name = "lbXx_controp"
      Me.lbXx_controp.NTSDbField = ""
      Me.lbXx_controp.Size = New System.Drawing.Size(288, 20)
      Me.lbXx_controp.TabIndex = 140
      Me.lbXx_controp.Tooltip = ""
      Me.lbXx_controp.UseMnemonic = False
      '
      'lbXx_codese
      '
      Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codese.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.lbXx_codese.Location = New System.Drawing.Point(150, 253)
      Me.lbXx_codese.Name = "lbXx_codese"
      Me.lbXx_codese.NTSDbField = ""
      Me.lbXx_codese.Size = New System.Drawing.Size(288, 20)
      Me.lbXx_codese.TabIndex = 132
      Me.lbXx_codese.Tooltip = ""
      Me.lbXx_codese.UseMnemonic = False
      '
      'lbEt_controp
      '
      Me.lbEt_controp.AutoSize = True
      Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_controp.Location = New System.Drawing.Point(4, 276)
      Me.lbEt_controp.Name = "lbEt_controp"
      Me.lbEt_controp.NTSDbField = ""
      Me.lbEt_controp.Size = New System.Drawing.Size(72, 13)
      Me.lbEt_controp.TabIndex = 139
      Me.lbEt_controp.Text = "Contropartita"
      Me.lbEt_controp.Tooltip = ""
      Me.lbEt_controp.UseMnemonic = False
      '
      'lbEt_codese
      '
      Me.lbEt_codese.AutoSize = True
      Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codese.Location = New System.Drawing.Point(4, 254)
      Me.lbEt_codese.Name = "lbEt_codese"
      Me.lbEt_codese.NTSDbField = ""
      Me.lbEt_codese.Size = New System.Drawing.Size(55, 13)
      Me.lbEt_codese.TabIndex = 128
      Me.lbEt_codese.Text = "Esenzione"
      Me.lbEt_codese.Tooltip = ""
      Me.lbEt_codese.UseMnemonic = False
      '
      'edEt_controp
      '
      Me.edEt_controp.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_controp.Location = New System.Drawing.Point(96, 275)
      Me.edEt_controp.Name = "edEt_controp"
      Me.edEt_controp.NTSDbField = ""
      Me.edEt_controp.NTSFormat = "0"
      Me.edEt_controp.NTSForzaVisZoom = False
      Me.edEt_controp.NTSOldValue = ""
      Me.edEt_controp.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_controp.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_controp.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_controp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_controp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_controp.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_controp.Properties.AutoHeight = False
      Me.edEt_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_controp.Properties.MaxLength = 65536
      Me.edEt_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_controp.Size = New System.Drawing.Size(51, 20)
      Me.edEt_controp.TabIndex = 138
      '
      'edEt_codese
      '
      Me.edEt_codese.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_codese.Location = New System.Drawing.Point(96, 253)
      Me.edEt_codese.Name = "edEt_codese"
      Me.edEt_codese.NTSDbField = ""
      Me.edEt_codese.NTSFormat = "0"
      Me.edEt_codese.NTSForzaVisZoom = False
      Me.edEt_codese.NTSOldValue = ""
      Me.edEt_codese.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codese.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codese.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_codese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codese.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codese.Properties.AutoHeight = False
      Me.edEt_codese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codese.Properties.MaxLength = 65536
      Me.edEt_codese.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codese.Size = New System.Drawing.Size(52, 20)
      Me.edEt_codese.TabIndex = 129
      '
      'fmBanca
      '
      Me.fmBanca.AllowDrop = True
      Me.fmBanca.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmBanca.Appearance.Options.UseBackColor = True
      Me.fmBanca.Controls.Add(Me.lbXx_codbanc)
      Me.fmBanca.Controls.Add(Me.edEt_codbanc)
      Me.fmBanca.Controls.Add(Me.lbEt_codbanc)
      Me.fmBanca.Controls.Add(Me.edEt_banc2)
      Me.fmBanca.Controls.Add(Me.edEt_banc1)
      Me.fmBanca.Controls.Add(Me.edEt_cab)
      Me.fmBanca.Controls.Add(Me.edEt_abi)
      Me.fmBanca.Controls.Add(Me.lbEt_cab)
      Me.fmBanca.Controls.Add(Me.lbEt_abi)
      Me.fmBanca.Cursor = System.Windows.Forms.Cursors.Default
      Me.fmBanca.Location = New System.Drawing.Point(3, 137)
      Me.fmBanca.Name = "fmBanca"
      Me.fmBanca.Size = New System.Drawing.Size(560, 92)
      Me.fmBanca.TabIndex = 127
      Me.fmBanca.Text = "Banca d'appoggio"
      '
      'lbXx_codbanc
      '
      Me.lbXx_codbanc.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codbanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.lbXx_codbanc.Location = New System.Drawing.Point(184, 66)
      Me.lbXx_codbanc.Name = "lbXx_codbanc"
      Me.lbXx_codbanc.NTSDbField = ""
      Me.lbXx_codbanc.Size = New System.Drawing.Size(365, 20)
      Me.lbXx_codbanc.TabIndex = 53
      Me.lbXx_codbanc.Tooltip = ""
      Me.lbXx_codbanc.UseMnemonic = False
      '
      'edEt_codbanc
      '
      Me.edEt_codbanc.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_codbanc.Location = New System.Drawing.Point(94, 66)
      Me.edEt_codbanc.Name = "edEt_codbanc"
      Me.edEt_codbanc.NTSDbField = ""
      Me.edEt_codbanc.NTSFormat = "0"
      Me.edEt_codbanc.NTSForzaVisZoom = False
      Me.edEt_codbanc.NTSOldValue = ""
      Me.edEt_codbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codbanc.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codbanc.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codbanc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_codbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codbanc.Properties.AutoHeight = False
      Me.edEt_codbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codbanc.Properties.MaxLength = 65536
      Me.edEt_codbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codbanc.Size = New System.Drawing.Size(84, 20)
      Me.edEt_codbanc.TabIndex = 52
      '
      'lbEt_codbanc
      '
      Me.lbEt_codbanc.AutoSize = True
      Me.lbEt_codbanc.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codbanc.Location = New System.Drawing.Point(4, 69)
      Me.lbEt_codbanc.Name = "lbEt_codbanc"
      Me.lbEt_codbanc.NTSDbField = ""
      Me.lbEt_codbanc.Size = New System.Drawing.Size(71, 13)
      Me.lbEt_codbanc.TabIndex = 51
      Me.lbEt_codbanc.Text = "Nostra Banca"
      Me.lbEt_codbanc.Tooltip = ""
      Me.lbEt_codbanc.UseMnemonic = False
      '
      'edEt_banc2
      '
      Me.edEt_banc2.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_banc2.Location = New System.Drawing.Point(184, 44)
      Me.edEt_banc2.Name = "edEt_banc2"
      Me.edEt_banc2.NTSDbField = ""
      Me.edEt_banc2.NTSForzaVisZoom = False
      Me.edEt_banc2.NTSOldValue = ""
      Me.edEt_banc2.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_banc2.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_banc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_banc2.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_banc2.Properties.AutoHeight = False
      Me.edEt_banc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_banc2.Properties.MaxLength = 65536
      Me.edEt_banc2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_banc2.Size = New System.Drawing.Size(365, 20)
      Me.edEt_banc2.TabIndex = 50
      '
      'edEt_banc1
      '
      Me.edEt_banc1.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_banc1.Location = New System.Drawing.Point(183, 22)
      Me.edEt_banc1.Name = "edEt_banc1"
      Me.edEt_banc1.NTSDbField = ""
      Me.edEt_banc1.NTSForzaVisZoom = False
      Me.edEt_banc1.NTSOldValue = ""
      Me.edEt_banc1.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_banc1.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_banc1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_banc1.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_banc1.Properties.AutoHeight = False
      Me.edEt_banc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_banc1.Properties.MaxLength = 65536
      Me.edEt_banc1.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_banc1.Size = New System.Drawing.Size(366, 20)
      Me.edEt_banc1.TabIndex = 49
      '
      'edEt_cab
      '
      Me.edEt_cab.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_cab.Location = New System.Drawing.Point(94, 44)
      Me.edEt_cab.Name = "edEt_cab"
      Me.edEt_cab.NTSDbField = ""
      Me.edEt_cab.NTSFormat = "0"
      Me.edEt_cab.NTSForzaVisZoom = False
      Me.edEt_cab.NTSOldValue = ""
      Me.edEt_cab.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_cab.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_cab.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_cab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_cab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_cab.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_cab.Properties.AutoHeight = False
      Me.edEt_cab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_cab.Properties.MaxLength = 65536
      Me.edEt_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_cab.Size = New System.Drawing.Size(83, 20)
      Me.edEt_cab.TabIndex = 48
      '
      'edEt_abi
      '
      Me.edEt_abi.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_abi.Location = New System.Drawing.Point(94, 22)
      Me.edEt_abi.Name = "edEt_abi"
      Me.edEt_abi.NTSDbField = ""
      Me.edEt_abi.NTSFormat = "0"
      Me.edEt_abi.NTSForzaVisZoom = False
      Me.edEt_abi.NTSOldValue = ""
      Me.edEt_abi.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_abi.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_abi.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_abi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edEt_abi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_abi.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_abi.Properties.AutoHeight = False
      Me.edEt_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_abi.Properties.MaxLength = 65536
      Me.edEt_abi.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_abi.Size = New System.Drawing.Size(83, 20)
      Me.edEt_abi.TabIndex = 47
      '
      'lbEt_cab
      '
      Me.lbEt_cab.AutoSize = True
      Me.lbEt_cab.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_cab.Location = New System.Drawing.Point(4, 47)
      Me.lbEt_cab.Name = "lbEt_cab"
      Me.lbEt_cab.NTSDbField = ""
      Me.lbEt_cab.Size = New System.Drawing.Size(27, 13)
      Me.lbEt_cab.TabIndex = 6
      Me.lbEt_cab.Text = "CAB"
      Me.lbEt_cab.Tooltip = ""
      Me.lbEt_cab.UseMnemonic = False
      '
      'lbEt_abi
      '
      Me.lbEt_abi.AutoSize = True
      Me.lbEt_abi.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_abi.Location = New System.Drawing.Point(4, 25)
      Me.lbEt_abi.Name = "lbEt_abi"
      Me.lbEt_abi.NTSDbField = ""
      Me.lbEt_abi.Size = New System.Drawing.Size(24, 13)
      Me.lbEt_abi.TabIndex = 5
      Me.lbEt_abi.Text = "ABI"
      Me.lbEt_abi.Tooltip = ""
      Me.lbEt_abi.UseMnemonic = False
      '
      'fmOpzioni
      '
      Me.fmOpzioni.AllowDrop = True
      Me.fmOpzioni.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmOpzioni.Appearance.Options.UseBackColor = True
      Me.fmOpzioni.Controls.Add(Me.ckEt_scorpo)
      Me.fmOpzioni.Controls.Add(Me.ckEt_flspinc)
      Me.fmOpzioni.Controls.Add(Me.ckEt_flboll)
      Me.fmOpzioni.Cursor = System.Windows.Forms.Cursors.Default
      Me.fmOpzioni.Location = New System.Drawing.Point(444, 231)
      Me.fmOpzioni.Name = "fmOpzioni"
      Me.fmOpzioni.ShowCaption = False
      Me.fmOpzioni.Size = New System.Drawing.Size(119, 64)
      Me.fmOpzioni.TabIndex = 126
      '
      'ckEt_scorpo
      '
      Me.ckEt_scorpo.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckEt_scorpo.Location = New System.Drawing.Point(6, 2)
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
      Me.ckEt_flspinc.Location = New System.Drawing.Point(6, 22)
      Me.ckEt_flspinc.Name = "ckEt_flspinc"
      Me.ckEt_flspinc.NTSCheckValue = "S"
      Me.ckEt_flspinc.NTSUnCheckValue = "N"
      Me.ckEt_flspinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckEt_flspinc.Properties.Appearance.Options.UseBackColor = True
      Me.ckEt_flspinc.Properties.AutoHeight = False
      Me.ckEt_flspinc.Properties.Caption = "&Add. spese &Inc."
      Me.ckEt_flspinc.Size = New System.Drawing.Size(103, 19)
      Me.ckEt_flspinc.TabIndex = 1
      '
      'ckEt_flboll
      '
      Me.ckEt_flboll.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckEt_flboll.Location = New System.Drawing.Point(6, 42)
      Me.ckEt_flboll.Name = "ckEt_flboll"
      Me.ckEt_flboll.NTSCheckValue = "S"
      Me.ckEt_flboll.NTSUnCheckValue = "N"
      Me.ckEt_flboll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckEt_flboll.Properties.Appearance.Options.UseBackColor = True
      Me.ckEt_flboll.Properties.AutoHeight = False
      Me.ckEt_flboll.Properties.Caption = "&Addebito &Bolli"
      Me.ckEt_flboll.Size = New System.Drawing.Size(89, 19)
      Me.ckEt_flboll.TabIndex = 2
      '
      'edEt_datcons
      '
      Me.edEt_datcons.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_datcons.Location = New System.Drawing.Point(96, 3)
      Me.edEt_datcons.Name = "edEt_datcons"
      Me.edEt_datcons.NTSDbField = ""
      Me.edEt_datcons.NTSForzaVisZoom = False
      Me.edEt_datcons.NTSOldValue = ""
      Me.edEt_datcons.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_datcons.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_datcons.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_datcons.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_datcons.Properties.AutoHeight = False
      Me.edEt_datcons.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
      Me.lbEt_datcons.Location = New System.Drawing.Point(5, 6)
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
      Me.edEt_magaz.Location = New System.Drawing.Point(96, 91)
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
      Me.edEt_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
      Me.lbEt_magaz.Location = New System.Drawing.Point(6, 94)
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
      Me.lbXx_magaz.Location = New System.Drawing.Point(154, 91)
      Me.lbXx_magaz.Name = "lbXx_magaz"
      Me.lbXx_magaz.NTSDbField = ""
      Me.lbXx_magaz.Size = New System.Drawing.Size(409, 20)
      Me.lbXx_magaz.TabIndex = 53
      Me.lbXx_magaz.Tooltip = ""
      Me.lbXx_magaz.UseMnemonic = False
      '
      'lbEt_magaz2
      '
      Me.lbEt_magaz2.AutoSize = True
      Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_magaz2.Location = New System.Drawing.Point(6, 117)
      Me.lbEt_magaz2.Name = "lbEt_magaz2"
      Me.lbEt_magaz2.NTSDbField = ""
      Me.lbEt_magaz2.Size = New System.Drawing.Size(66, 13)
      Me.lbEt_magaz2.TabIndex = 59
      Me.lbEt_magaz2.Text = "Magazzino 2"
      Me.lbEt_magaz2.Tooltip = ""
      Me.lbEt_magaz2.UseMnemonic = False
      '
      'lbXx_codpaga
      '
      Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codpaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.lbXx_codpaga.Location = New System.Drawing.Point(153, 47)
      Me.lbXx_codpaga.Name = "lbXx_codpaga"
      Me.lbXx_codpaga.NTSDbField = ""
      Me.lbXx_codpaga.Size = New System.Drawing.Size(410, 20)
      Me.lbXx_codpaga.TabIndex = 52
      Me.lbXx_codpaga.Tooltip = ""
      Me.lbXx_codpaga.UseMnemonic = False
      '
      'edEt_magaz2
      '
      Me.edEt_magaz2.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_magaz2.Location = New System.Drawing.Point(96, 114)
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
      Me.edEt_magaz2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_magaz2.Properties.MaxLength = 65536
      Me.edEt_magaz2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_magaz2.Size = New System.Drawing.Size(52, 20)
      Me.edEt_magaz2.TabIndex = 61
      '
      'edEt_scont2
      '
      Me.edEt_scont2.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_scont2.Location = New System.Drawing.Point(376, 24)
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
      Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_scont2.Properties.MaxLength = 65536
      Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_scont2.Size = New System.Drawing.Size(44, 20)
      Me.edEt_scont2.TabIndex = 51
      '
      'edEt_scont1
      '
      Me.edEt_scont1.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_scont1.Location = New System.Drawing.Point(327, 24)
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
      Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_scont1.Properties.MaxLength = 65536
      Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_scont1.Size = New System.Drawing.Size(43, 20)
      Me.edEt_scont1.TabIndex = 50
      '
      'lbXx_magaz2
      '
      Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_magaz2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.lbXx_magaz2.Location = New System.Drawing.Point(152, 114)
      Me.lbXx_magaz2.Name = "lbXx_magaz2"
      Me.lbXx_magaz2.NTSDbField = ""
      Me.lbXx_magaz2.Size = New System.Drawing.Size(411, 20)
      Me.lbXx_magaz2.TabIndex = 63
      Me.lbXx_magaz2.Tooltip = ""
      Me.lbXx_magaz2.UseMnemonic = False
      '
      'edEt_datapag
      '
      Me.edEt_datapag.Cursor = System.Windows.Forms.Cursors.Default
      Me.edEt_datapag.Location = New System.Drawing.Point(327, 69)
      Me.edEt_datapag.Name = "edEt_datapag"
      Me.edEt_datapag.NTSDbField = ""
      Me.edEt_datapag.NTSForzaVisZoom = False
      Me.edEt_datapag.NTSOldValue = ""
      Me.edEt_datapag.Properties.Appearance.BackColor = System.Drawing.Color.White
   End Sub
#End Region

End Class
