Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors


Partial Public Class FRMVEBOLL_F
    Inherits SytaVan.FRM__CHIL


#Region " Codice generato da Progettazione Win Form "
    Private Sub InitializeComponentPart2()
        '
        'edEt_coddest
        '
        Me.edEt_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddest.Properties.AutoHeight = False
        Me.edEt_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest.Properties.MaxLength = 65536
        Me.edEt_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest.Size = New System.Drawing.Size(90, 20)
        Me.edEt_coddest.TabIndex = 45
        '
        'lbEt_conto
        '
        Me.lbEt_conto.AutoSize = True
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbEt_conto.Location = New System.Drawing.Point(7, 32)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSDbField = ""
        Me.lbEt_conto.Size = New System.Drawing.Size(80, 13)
        Me.lbEt_conto.TabIndex = 43
        Me.lbEt_conto.Text = "Cliente/Forn."
        Me.lbEt_conto.Tooltip = ""
        Me.lbEt_conto.UseMnemonic = False
        '
        'edEt_conto
        '
        Me.edEt_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Location = New System.Drawing.Point(106, 29)
        Me.edEt_conto.Name = "edEt_conto"
        Me.edEt_conto.NTSDbField = ""
        Me.edEt_conto.NTSFormat = "0"
        Me.edEt_conto.NTSForzaVisZoom = False
        Me.edEt_conto.NTSOldValue = ""
        Me.edEt_conto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_conto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_conto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_conto.Properties.AutoHeight = False
        Me.edEt_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_conto.Properties.MaxLength = 65536
        Me.edEt_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_conto.Size = New System.Drawing.Size(90, 20)
        Me.edEt_conto.TabIndex = 44
        '
        'TabPage5
        '
        Me.TabPage5.AllowDrop = True
        Me.TabPage5.Controls.Add(Me.pnNote)
        Me.TabPage5.Enable = True
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(723, 649)
        Me.TabPage5.Text = "&4 - Note"
        '
        'pnNote
        '
        Me.pnNote.AllowDrop = True
        Me.pnNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNote.Appearance.Options.UseBackColor = True
        Me.pnNote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNote.Controls.Add(Me.edEt_note)
        Me.pnNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNote.Location = New System.Drawing.Point(0, 0)
        Me.pnNote.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnNote.Name = "pnNote"
        Me.pnNote.NTSActiveTrasparency = True
        Me.pnNote.Size = New System.Drawing.Size(723, 649)
        Me.pnNote.TabIndex = 0
        '
        'edEt_note
        '
        Me.edEt_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edEt_note.Location = New System.Drawing.Point(0, 0)
        Me.edEt_note.Name = "edEt_note"
        Me.edEt_note.NTSDbField = ""
        Me.edEt_note.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.edEt_note.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_note.Size = New System.Drawing.Size(723, 649)
        Me.edEt_note.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.AllowDrop = True
        Me.TabPage3.Controls.Add(Me.pnPage3)
        Me.TabPage3.Controls.Add(Me.pnPiedeSx)
        Me.TabPage3.Enable = True
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(723, 649)
        Me.TabPage3.Text = "&3 - Piede"
        '
        'pnPage3
        '
        Me.pnPage3.AllowDrop = True
        Me.pnPage3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage3.Appearance.Options.UseBackColor = True
        Me.pnPage3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage3.Controls.Add(Me.pnPiedeTrasporto)
        Me.pnPage3.Controls.Add(Me.pnPiedeTotali)
        Me.pnPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage3.Location = New System.Drawing.Point(152, 0)
        Me.pnPage3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage3.Name = "pnPage3"
        Me.pnPage3.NTSActiveTrasparency = True
        Me.pnPage3.Size = New System.Drawing.Size(571, 649)
        Me.pnPage3.TabIndex = 84
        Me.pnPage3.Text = "NtsPanel1"
        '
        'pnPiedeTrasporto
        '
        Me.pnPiedeTrasporto.AllowDrop = True
        Me.pnPiedeTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeTrasporto.Appearance.Options.UseBackColor = True
        Me.pnPiedeTrasporto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_intra)
        Me.pnPiedeTrasporto.Controls.Add(Me.cbEt_intra)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_codntra)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_codntra)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_codntra)
        Me.pnPiedeTrasporto.Controls.Add(Me.cmdCastelletti)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_vettor)
        Me.pnPiedeTrasporto.Controls.Add(Me.fmProvvigioni)
        Me.pnPiedeTrasporto.Controls.Add(Me.cmdModifScad)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_vettor)
        Me.pnPiedeTrasporto.Controls.Add(Me.cmdUltSpese)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_vettor)
        Me.pnPiedeTrasporto.Controls.Add(Me.fmPartita)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_codcfam)
        Me.pnPiedeTrasporto.Controls.Add(Me.fmInizioTrasporto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_codcfam)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_codcfam)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_acuradi)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_aspetto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_codaspe)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_codaspe)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.cbEt_acuradi)
        Me.pnPiedeTrasporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeTrasporto.Location = New System.Drawing.Point(0, 271)
        Me.pnPiedeTrasporto.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeTrasporto.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeTrasporto.Name = "pnPiedeTrasporto"
        Me.pnPiedeTrasporto.NTSActiveTrasparency = True
        Me.pnPiedeTrasporto.Size = New System.Drawing.Size(567, 306)
        Me.pnPiedeTrasporto.TabIndex = 134
        Me.pnPiedeTrasporto.Text = "NtsPanel2"
        '
        'lbEt_intra
        '
        Me.lbEt_intra.AutoSize = True
        Me.lbEt_intra.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_intra.Location = New System.Drawing.Point(11, 166)
        Me.lbEt_intra.Name = "lbEt_intra"
        Me.lbEt_intra.NTSDbField = ""
        Me.lbEt_intra.Size = New System.Drawing.Size(82, 13)
        Me.lbEt_intra.TabIndex = 119
        Me.lbEt_intra.Text = "Tipo movimento"
        Me.lbEt_intra.Tooltip = ""
        Me.lbEt_intra.UseMnemonic = False
        '
        'cbEt_intra
        '
        Me.cbEt_intra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_intra.DataSource = Nothing
        Me.cbEt_intra.DisplayMember = ""
        Me.cbEt_intra.Location = New System.Drawing.Point(133, 163)
        Me.cbEt_intra.Name = "cbEt_intra"
        Me.cbEt_intra.NTSDbField = ""
        Me.cbEt_intra.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_intra.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_intra.Properties.AutoHeight = False
        Me.cbEt_intra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_intra.Properties.DropDownRows = 30
        Me.cbEt_intra.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbEt_intra.SelectedValue = ""
        Me.cbEt_intra.Size = New System.Drawing.Size(170, 20)
        Me.cbEt_intra.TabIndex = 118
        Me.cbEt_intra.ValueMember = ""
        '
        'lbXx_codntra
        '
        Me.lbXx_codntra.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codntra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codntra.Location = New System.Drawing.Point(186, 183)
        Me.lbXx_codntra.Name = "lbXx_codntra"
        Me.lbXx_codntra.NTSDbField = ""
        Me.lbXx_codntra.Size = New System.Drawing.Size(319, 20)
        Me.lbXx_codntra.TabIndex = 117
        Me.lbXx_codntra.Tooltip = ""
        Me.lbXx_codntra.UseMnemonic = False
        '
        'edEt_codntra
        '
        Me.edEt_codntra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codntra.EditValue = "0"
        Me.edEt_codntra.Location = New System.Drawing.Point(133, 183)
        Me.edEt_codntra.Name = "edEt_codntra"
        Me.edEt_codntra.NTSDbField = ""
        Me.edEt_codntra.NTSFormat = "0"
        Me.edEt_codntra.NTSForzaVisZoom = False
        Me.edEt_codntra.NTSOldValue = ""
        Me.edEt_codntra.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codntra.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codntra.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codntra.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codntra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codntra.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codntra.Properties.AutoHeight = False
        Me.edEt_codntra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codntra.Properties.MaxLength = 65536
        Me.edEt_codntra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codntra.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codntra.TabIndex = 116
        '
        'lbEt_codntra
        '
        Me.lbEt_codntra.AutoSize = True
        Me.lbEt_codntra.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codntra.Location = New System.Drawing.Point(11, 186)
        Me.lbEt_codntra.Name = "lbEt_codntra"
        Me.lbEt_codntra.NTSDbField = ""
        Me.lbEt_codntra.Size = New System.Drawing.Size(118, 13)
        Me.lbEt_codntra.TabIndex = 115
        Me.lbEt_codntra.Text = "Natura transaz. (Intra)"
        Me.lbEt_codntra.Tooltip = ""
        Me.lbEt_codntra.UseMnemonic = False
        '
        'cmdCastelletti
        '
        Me.cmdCastelletti.ImagePath = ""
        Me.cmdCastelletti.ImageText = ""
        Me.cmdCastelletti.Location = New System.Drawing.Point(451, 43)
        Me.cmdCastelletti.Name = "cmdCastelletti"
        Me.cmdCastelletti.NTSContextMenu = Nothing
        Me.cmdCastelletti.Size = New System.Drawing.Size(113, 20)
        Me.cmdCastelletti.TabIndex = 83
        Me.cmdCastelletti.Text = "Castelletti"
        '
        'lbXx_vettor
        '
        Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor.Location = New System.Drawing.Point(186, 83)
        Me.lbXx_vettor.Name = "lbXx_vettor"
        Me.lbXx_vettor.NTSDbField = ""
        Me.lbXx_vettor.Size = New System.Drawing.Size(318, 20)
        Me.lbXx_vettor.TabIndex = 114
        Me.lbXx_vettor.Tooltip = ""
        Me.lbXx_vettor.UseMnemonic = False
        '
        'fmProvvigioni
        '
        Me.fmProvvigioni.AllowDrop = True
        Me.fmProvvigioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmProvvigioni.Appearance.Options.UseBackColor = True
        Me.fmProvvigioni.Controls.Add(Me.ckEt_flprov)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.edEt_impprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_impprov)
        Me.fmProvvigioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProvvigioni.Location = New System.Drawing.Point(195, 232)
        Me.fmProvvigioni.Name = "fmProvvigioni"
        Me.fmProvvigioni.Size = New System.Drawing.Size(210, 69)
        Me.fmProvvigioni.TabIndex = 3
        '
        'ckEt_flprov
        '
        Me.ckEt_flprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flprov.Location = New System.Drawing.Point(3, 0)
        Me.ckEt_flprov.Name = "ckEt_flprov"
        Me.ckEt_flprov.NTSCheckValue = "S"
        Me.ckEt_flprov.NTSUnCheckValue = "N"
        Me.ckEt_flprov.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flprov.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flprov.Properties.AutoHeight = False
        Me.ckEt_flprov.Properties.Caption = "Provvigioni estratte"
        Me.ckEt_flprov.Size = New System.Drawing.Size(115, 19)
        Me.ckEt_flprov.TabIndex = 94
        '
        'edEt_totprov
        '
        Me.edEt_totprov.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_totprov.EditValue = "0"
        Me.edEt_totprov.Enabled = False
        Me.edEt_totprov.Location = New System.Drawing.Point(122, 45)
        Me.edEt_totprov.Name = "edEt_totprov"
        Me.edEt_totprov.NTSDbField = ""
        Me.edEt_totprov.NTSFormat = "0"
        Me.edEt_totprov.NTSForzaVisZoom = False
        Me.edEt_totprov.NTSOldValue = ""
        Me.edEt_totprov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totprov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totprov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totprov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totprov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totprov.Properties.AutoHeight = False
        Me.edEt_totprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totprov.Properties.MaxLength = 65536
        Me.edEt_totprov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totprov.Size = New System.Drawing.Size(84, 20)
        Me.edEt_totprov.TabIndex = 55
        '
        'lbEt_totprov
        '
        Me.lbEt_totprov.AutoSize = True
        Me.lbEt_totprov.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totprov.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_totprov.Name = "lbEt_totprov"
        Me.lbEt_totprov.NTSDbField = ""
        Me.lbEt_totprov.Size = New System.Drawing.Size(100, 13)
        Me.lbEt_totprov.TabIndex = 54
        Me.lbEt_totprov.Text = "Provvigione agente"
        Me.lbEt_totprov.Tooltip = ""
        Me.lbEt_totprov.UseMnemonic = False
        '
        'edEt_impprov
        '
        Me.edEt_impprov.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_impprov.EditValue = "0"
        Me.edEt_impprov.Enabled = False
        Me.edEt_impprov.Location = New System.Drawing.Point(122, 22)
        Me.edEt_impprov.Name = "edEt_impprov"
        Me.edEt_impprov.NTSDbField = ""
        Me.edEt_impprov.NTSFormat = "0"
        Me.edEt_impprov.NTSForzaVisZoom = False
        Me.edEt_impprov.NTSOldValue = ""
        Me.edEt_impprov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impprov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impprov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impprov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_impprov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_impprov.Properties.AutoHeight = False
        Me.edEt_impprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_impprov.Properties.MaxLength = 65536
        Me.edEt_impprov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impprov.Size = New System.Drawing.Size(84, 20)
        Me.edEt_impprov.TabIndex = 53
        '
        'lbEt_impprov
        '
        Me.lbEt_impprov.AutoSize = True
        Me.lbEt_impprov.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_impprov.Location = New System.Drawing.Point(4, 25)
        Me.lbEt_impprov.Name = "lbEt_impprov"
        Me.lbEt_impprov.NTSDbField = ""
        Me.lbEt_impprov.Size = New System.Drawing.Size(55, 13)
        Me.lbEt_impprov.TabIndex = 52
        Me.lbEt_impprov.Text = "Imponibile"
        Me.lbEt_impprov.Tooltip = ""
        Me.lbEt_impprov.UseMnemonic = False
        '
        'cmdModifScad
        '
        Me.cmdModifScad.ImagePath = ""
        Me.cmdModifScad.ImageText = ""
        Me.cmdModifScad.Location = New System.Drawing.Point(451, 23)
        Me.cmdModifScad.Name = "cmdModifScad"
        Me.cmdModifScad.NTSContextMenu = Nothing
        Me.cmdModifScad.Size = New System.Drawing.Size(113, 20)
        Me.cmdModifScad.TabIndex = 81
        Me.cmdModifScad.Text = "Modifica scad."
        '
        'edEt_vettor
        '
        Me.edEt_vettor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor.EditValue = "0"
        Me.edEt_vettor.Location = New System.Drawing.Point(133, 83)
        Me.edEt_vettor.Name = "edEt_vettor"
        Me.edEt_vettor.NTSDbField = ""
        Me.edEt_vettor.NTSFormat = "0"
        Me.edEt_vettor.NTSForzaVisZoom = False
        Me.edEt_vettor.NTSOldValue = ""
        Me.edEt_vettor.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_vettor.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_vettor.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_vettor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_vettor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_vettor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_vettor.Properties.AutoHeight = False
        Me.edEt_vettor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_vettor.Properties.MaxLength = 65536
        Me.edEt_vettor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_vettor.Size = New System.Drawing.Size(53, 20)
        Me.edEt_vettor.TabIndex = 113
        '
        'cmdUltSpese
        '
        Me.cmdUltSpese.ImagePath = ""
        Me.cmdUltSpese.ImageText = ""
        Me.cmdUltSpese.Location = New System.Drawing.Point(451, 2)
        Me.cmdUltSpese.Name = "cmdUltSpese"
        Me.cmdUltSpese.NTSContextMenu = Nothing
        Me.cmdUltSpese.Size = New System.Drawing.Size(113, 20)
        Me.cmdUltSpese.TabIndex = 82
        Me.cmdUltSpese.Text = "Ulteriori spese"
        '
        'lbEt_vettor
        '
        Me.lbEt_vettor.AutoSize = True
        Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor.Location = New System.Drawing.Point(11, 86)
        Me.lbEt_vettor.Name = "lbEt_vettor"
        Me.lbEt_vettor.NTSDbField = ""
        Me.lbEt_vettor.Size = New System.Drawing.Size(43, 13)
        Me.lbEt_vettor.TabIndex = 112
        Me.lbEt_vettor.Text = "Vettore"
        Me.lbEt_vettor.Tooltip = ""
        Me.lbEt_vettor.UseMnemonic = False
        '
        'fmPartita
        '
        Me.fmPartita.AllowDrop = True
        Me.fmPartita.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPartita.Appearance.Options.UseBackColor = True
        Me.fmPartita.Controls.Add(Me.lbEt_datpar)
        Me.fmPartita.Controls.Add(Me.edEt_datpar)
        Me.fmPartita.Controls.Add(Me.edEt_numpar)
        Me.fmPartita.Controls.Add(Me.lbEt_numpar)
        Me.fmPartita.Controls.Add(Me.edEt_alfpar)
        Me.fmPartita.Controls.Add(Me.lbEt_annpar)
        Me.fmPartita.Controls.Add(Me.edEt_annpar)
        Me.fmPartita.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPartita.Location = New System.Drawing.Point(6, 208)
        Me.fmPartita.Name = "fmPartita"
        Me.fmPartita.Size = New System.Drawing.Size(184, 93)
        Me.fmPartita.TabIndex = 2
        Me.fmPartita.Text = "Partita documento ricevuto"
        '
        'lbEt_datpar
        '
        Me.lbEt_datpar.AutoSize = True
        Me.lbEt_datpar.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datpar.Location = New System.Drawing.Point(5, 70)
        Me.lbEt_datpar.Name = "lbEt_datpar"
        Me.lbEt_datpar.NTSDbField = ""
        Me.lbEt_datpar.Size = New System.Drawing.Size(30, 13)
        Me.lbEt_datpar.TabIndex = 74
        Me.lbEt_datpar.Text = "Data"
        Me.lbEt_datpar.Tooltip = ""
        Me.lbEt_datpar.UseMnemonic = False
        '
        'edEt_datpar
        '
        Me.edEt_datpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datpar.EditValue = "01/01/1900"
        Me.edEt_datpar.Location = New System.Drawing.Point(90, 67)
        Me.edEt_datpar.Name = "edEt_datpar"
        Me.edEt_datpar.NTSDbField = ""
        Me.edEt_datpar.NTSForzaVisZoom = False
        Me.edEt_datpar.NTSOldValue = ""
        Me.edEt_datpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datpar.Properties.AutoHeight = False
        Me.edEt_datpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datpar.Properties.MaxLength = 65536
        Me.edEt_datpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datpar.Size = New System.Drawing.Size(89, 20)
        Me.edEt_datpar.TabIndex = 73
        '
        'edEt_numpar
        '
        Me.edEt_numpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_numpar.EditValue = "0"
        Me.edEt_numpar.Location = New System.Drawing.Point(90, 45)
        Me.edEt_numpar.Name = "edEt_numpar"
        Me.edEt_numpar.NTSDbField = ""
        Me.edEt_numpar.NTSFormat = "0"
        Me.edEt_numpar.NTSForzaVisZoom = False
        Me.edEt_numpar.NTSOldValue = ""
        Me.edEt_numpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numpar.Properties.AutoHeight = False
        Me.edEt_numpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_numpar.Properties.MaxLength = 65536
        Me.edEt_numpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numpar.Size = New System.Drawing.Size(89, 20)
        Me.edEt_numpar.TabIndex = 72
        '
        'lbEt_numpar
        '
        Me.lbEt_numpar.AutoSize = True
        Me.lbEt_numpar.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numpar.Location = New System.Drawing.Point(5, 48)
        Me.lbEt_numpar.Name = "lbEt_numpar"
        Me.lbEt_numpar.NTSDbField = ""
        Me.lbEt_numpar.Size = New System.Drawing.Size(44, 13)
        Me.lbEt_numpar.TabIndex = 71
        Me.lbEt_numpar.Text = "Numero"
        Me.lbEt_numpar.Tooltip = ""
        Me.lbEt_numpar.UseMnemonic = False
        '
        'edEt_alfpar
        '
        Me.edEt_alfpar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_alfpar.EditValue = ""
        Me.edEt_alfpar.Location = New System.Drawing.Point(134, 22)
        Me.edEt_alfpar.Name = "edEt_alfpar"
        Me.edEt_alfpar.NTSDbField = ""
        Me.edEt_alfpar.NTSForzaVisZoom = False
        Me.edEt_alfpar.NTSOldValue = ""
        Me.edEt_alfpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_alfpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_alfpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_alfpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_alfpar.Properties.AutoHeight = False
        Me.edEt_alfpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_alfpar.Properties.MaxLength = 65536
        Me.edEt_alfpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_alfpar.Size = New System.Drawing.Size(45, 20)
        Me.edEt_alfpar.TabIndex = 70
        '
        'lbEt_annpar
        '
        Me.lbEt_annpar.AutoSize = True
        Me.lbEt_annpar.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_annpar.Location = New System.Drawing.Point(5, 25)
        Me.lbEt_annpar.Name = "lbEt_annpar"
        Me.lbEt_annpar.NTSDbField = ""
        Me.lbEt_annpar.Size = New System.Drawing.Size(59, 13)
        Me.lbEt_annpar.TabIndex = 68
        Me.lbEt_annpar.Text = "Anno/serie"
        Me.lbEt_annpar.Tooltip = ""
        Me.lbEt_annpar.UseMnemonic = False
        '
        'edEt_annpar
        '
        Me.edEt_annpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_annpar.EditValue = "0"
        Me.edEt_annpar.Location = New System.Drawing.Point(90, 22)
        Me.edEt_annpar.Name = "edEt_annpar"
        Me.edEt_annpar.NTSDbField = ""
        Me.edEt_annpar.NTSFormat = "0"
        Me.edEt_annpar.NTSForzaVisZoom = False
        Me.edEt_annpar.NTSOldValue = ""
        Me.edEt_annpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_annpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_annpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_annpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_annpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_annpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_annpar.Properties.AutoHeight = False
        Me.edEt_annpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_annpar.Properties.MaxLength = 65536
        Me.edEt_annpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annpar.Size = New System.Drawing.Size(42, 20)
        Me.edEt_annpar.TabIndex = 43
        '
        'lbXx_codcfam
        '
        Me.lbXx_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcfam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcfam.Location = New System.Drawing.Point(186, 143)
        Me.lbXx_codcfam.Name = "lbXx_codcfam"
        Me.lbXx_codcfam.NTSDbField = ""
        Me.lbXx_codcfam.Size = New System.Drawing.Size(318, 20)
        Me.lbXx_codcfam.TabIndex = 82
        Me.lbXx_codcfam.Tooltip = ""
        Me.lbXx_codcfam.UseMnemonic = False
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
        Me.fmInizioTrasporto.Location = New System.Drawing.Point(411, 232)
        Me.fmInizioTrasporto.Name = "fmInizioTrasporto"
        Me.fmInizioTrasporto.Size = New System.Drawing.Size(153, 69)
        Me.fmInizioTrasporto.TabIndex = 111
        Me.fmInizioTrasporto.Text = "Inizio trasporto"
        '
        'edEt_oriniz
        '
        Me.edEt_oriniz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_oriniz.EditValue = "0"
        Me.edEt_oriniz.Location = New System.Drawing.Point(66, 44)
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
        Me.edEt_oriniz.Size = New System.Drawing.Size(51, 20)
        Me.edEt_oriniz.TabIndex = 91
        '
        'edEt_dtiniz
        '
        Me.edEt_dtiniz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_dtiniz.EditValue = "01/01/2008"
        Me.edEt_dtiniz.Location = New System.Drawing.Point(66, 22)
        Me.edEt_dtiniz.Name = "edEt_dtiniz"
        Me.edEt_dtiniz.NTSDbField = ""
        Me.edEt_dtiniz.NTSForzaVisZoom = False
    End Sub

#End Region

End Class
