Partial Public Class FRMCRHLFL
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato dalla Progettazione Windows Form "

    Private Sub InitializeComponentPart4()
        '
        'edCractDtprevDa
        '
        Me.edCractDtprevDa.Properties.AutoHeight = False
        Me.edCractDtprevDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCractDtprevDa.Properties.MaxLength = 65536
        Me.edCractDtprevDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCractDtprevDa.Size = New System.Drawing.Size(94, 20)
        Me.edCractDtprevDa.TabIndex = 45
        Me.edCractDtprevDa.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbCractDtprevDa
        '
        Me.lbCractDtprevDa.AutoSize = True
        Me.lbCractDtprevDa.BackColor = System.Drawing.Color.Transparent
        Me.lbCractDtprevDa.Location = New System.Drawing.Point(5, 165)
        Me.lbCractDtprevDa.Name = "lbCractDtprevDa"
        Me.lbCractDtprevDa.NTSDbField = ""
        Me.lbCractDtprevDa.Size = New System.Drawing.Size(87, 13)
        Me.lbCractDtprevDa.TabIndex = 44
        Me.lbCractDtprevDa.Text = "Da data prevista"
        Me.lbCractDtprevDa.Tooltip = ""
        Me.lbCractDtprevDa.UseMnemonic = False
        '
        'edCractOggetto
        '
        Me.edCractOggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCractOggetto.EditValue = ""
        Me.edCractOggetto.Location = New System.Drawing.Point(92, 8)
        Me.edCractOggetto.Name = "edCractOggetto"
        Me.edCractOggetto.NTSDbField = ""
        Me.edCractOggetto.NTSForzaVisZoom = False
        Me.edCractOggetto.NTSOldValue = ""
        Me.edCractOggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCractOggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCractOggetto.Properties.AutoHeight = False
        Me.edCractOggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCractOggetto.Properties.MaxLength = 65536
        Me.edCractOggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCractOggetto.Size = New System.Drawing.Size(320, 20)
        Me.edCractOggetto.TabIndex = 43
        Me.edCractOggetto.TextStr = ""
        '
        'lbCractOggetto
        '
        Me.lbCractOggetto.AutoSize = True
        Me.lbCractOggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbCractOggetto.Location = New System.Drawing.Point(5, 11)
        Me.lbCractOggetto.Name = "lbCractOggetto"
        Me.lbCractOggetto.NTSDbField = ""
        Me.lbCractOggetto.Size = New System.Drawing.Size(47, 13)
        Me.lbCractOggetto.TabIndex = 41
        Me.lbCractOggetto.Text = "Oggetto"
        Me.lbCractOggetto.Tooltip = ""
        Me.lbCractOggetto.UseMnemonic = False
        '
        'lbCractTipatt
        '
        Me.lbCractTipatt.AutoSize = True
        Me.lbCractTipatt.BackColor = System.Drawing.Color.Transparent
        Me.lbCractTipatt.Location = New System.Drawing.Point(5, 61)
        Me.lbCractTipatt.Name = "lbCractTipatt"
        Me.lbCractTipatt.NTSDbField = ""
        Me.lbCractTipatt.Size = New System.Drawing.Size(64, 13)
        Me.lbCractTipatt.TabIndex = 40
        Me.lbCractTipatt.Text = "Tipo attività"
        Me.lbCractTipatt.Tooltip = ""
        Me.lbCractTipatt.UseMnemonic = False
        '
        'lbCractStatus
        '
        Me.lbCractStatus.AutoSize = True
        Me.lbCractStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbCractStatus.Location = New System.Drawing.Point(5, 35)
        Me.lbCractStatus.Name = "lbCractStatus"
        Me.lbCractStatus.NTSDbField = ""
        Me.lbCractStatus.Size = New System.Drawing.Size(38, 13)
        Me.lbCractStatus.TabIndex = 39
        Me.lbCractStatus.Text = "Status"
        Me.lbCractStatus.Tooltip = ""
        Me.lbCractStatus.UseMnemonic = False
        '
        'cbCractStatus
        '
        Me.cbCractStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCractStatus.DataSource = Nothing
        Me.cbCractStatus.DisplayMember = ""
        Me.cbCractStatus.Location = New System.Drawing.Point(92, 32)
        Me.cbCractStatus.Name = "cbCractStatus"
        Me.cbCractStatus.NTSDbField = ""
        Me.cbCractStatus.Properties.AutoHeight = False
        Me.cbCractStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCractStatus.Properties.DropDownRows = 30
        Me.cbCractStatus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbCractStatus.SelectedValue = ""
        Me.cbCractStatus.Size = New System.Drawing.Size(94, 20)
        Me.cbCractStatus.TabIndex = 38
        Me.cbCractStatus.ValueMember = ""
        '
        'lbCractLead
        '
        Me.lbCractLead.AutoSize = True
        Me.lbCractLead.BackColor = System.Drawing.Color.Transparent
        Me.lbCractLead.Location = New System.Drawing.Point(5, 87)
        Me.lbCractLead.Name = "lbCractLead"
        Me.lbCractLead.NTSDbField = ""
        Me.lbCractLead.Size = New System.Drawing.Size(30, 13)
        Me.lbCractLead.TabIndex = 19
        Me.lbCractLead.Text = "Lead"
        Me.lbCractLead.Tooltip = ""
        Me.lbCractLead.UseMnemonic = False
        '
        'edCractLead
        '
        Me.edCractLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCractLead.EditValue = "0"
        Me.edCractLead.Location = New System.Drawing.Point(92, 84)
        Me.edCractLead.Name = "edCractLead"
        Me.edCractLead.NTSDbField = ""
        Me.edCractLead.NTSFormat = "0"
        Me.edCractLead.NTSForzaVisZoom = False
        Me.edCractLead.NTSOldValue = ""
        Me.edCractLead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCractLead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCractLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCractLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCractLead.Properties.AutoHeight = False
        Me.edCractLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCractLead.Properties.MaxLength = 65536
        Me.edCractLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCractLead.Size = New System.Drawing.Size(94, 20)
        Me.edCractLead.TabIndex = 18
        Me.edCractLead.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edCractLead.TextInt = 0
        '
        'NtsTabPage5
        '
        Me.NtsTabPage5.AllowDrop = True
        Me.NtsTabPage5.Controls.Add(Me.pnFiltri4)
        Me.NtsTabPage5.Enable = True
        Me.NtsTabPage5.Name = "NtsTabPage5"
        Me.NtsTabPage5.Size = New System.Drawing.Size(428, 306)
        Me.NtsTabPage5.Text = "Offerte"
        '
        'pnFiltri4
        '
        Me.pnFiltri4.AllowDrop = True
        Me.pnFiltri4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri4.Appearance.Options.UseBackColor = True
        Me.pnFiltri4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri4.Controls.Add(Me.lbOffCampagna)
        Me.pnFiltri4.Controls.Add(Me.edOffCampagna)
        Me.pnFiltri4.Controls.Add(Me.cbOffChiuso)
        Me.pnFiltri4.Controls.Add(Me.cbOffRifiutato)
        Me.pnFiltri4.Controls.Add(Me.cbOffAnnullato)
        Me.pnFiltri4.Controls.Add(Me.cbOffRilasciato)
        Me.pnFiltri4.Controls.Add(Me.cbOffConfermato)
        Me.pnFiltri4.Controls.Add(Me.cbOffEvaso)
        Me.pnFiltri4.Controls.Add(Me.lbOffRifiutato)
        Me.pnFiltri4.Controls.Add(Me.lbOffAnnullato)
        Me.pnFiltri4.Controls.Add(Me.lbOffChiuso)
        Me.pnFiltri4.Controls.Add(Me.lbOffRilasciato)
        Me.pnFiltri4.Controls.Add(Me.lbOffConfermato)
        Me.pnFiltri4.Controls.Add(Me.lbOffEvaso)
        Me.pnFiltri4.Controls.Add(Me.lbOffDtscadA)
        Me.pnFiltri4.Controls.Add(Me.edOffDtscadA)
        Me.pnFiltri4.Controls.Add(Me.edOffDtscadDa)
        Me.pnFiltri4.Controls.Add(Me.lbOffDtscadDa)
        Me.pnFiltri4.Controls.Add(Me.lbOffDtoffA)
        Me.pnFiltri4.Controls.Add(Me.edOffDtoffA)
        Me.pnFiltri4.Controls.Add(Me.edOffDtoffDa)
        Me.pnFiltri4.Controls.Add(Me.lbOffDtoffDa)
        Me.pnFiltri4.Controls.Add(Me.edOffOggetto)
        Me.pnFiltri4.Controls.Add(Me.lbOffOggetto)
        Me.pnFiltri4.Controls.Add(Me.lbOffLead)
        Me.pnFiltri4.Controls.Add(Me.edOffLead)
        Me.pnFiltri4.Controls.Add(Me.lbOffOpportun)
        Me.pnFiltri4.Controls.Add(Me.edOffOpportun)
        Me.pnFiltri4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFiltri4.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFiltri4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFiltri4.Name = "pnFiltri4"
        Me.pnFiltri4.NTSActiveTrasparency = True
        Me.pnFiltri4.Size = New System.Drawing.Size(428, 306)
        Me.pnFiltri4.TabIndex = 19
        Me.pnFiltri4.Text = "NtsPanel1"
        '
        'lbOffCampagna
        '
        Me.lbOffCampagna.AutoSize = True
        Me.lbOffCampagna.BackColor = System.Drawing.Color.Transparent
        Me.lbOffCampagna.Location = New System.Drawing.Point(5, 89)
        Me.lbOffCampagna.Name = "lbOffCampagna"
        Me.lbOffCampagna.NTSDbField = ""
        Me.lbOffCampagna.Size = New System.Drawing.Size(58, 13)
        Me.lbOffCampagna.TabIndex = 74
        Me.lbOffCampagna.Text = "Campagna"
        Me.lbOffCampagna.Tooltip = ""
        Me.lbOffCampagna.UseMnemonic = False
        '
        'edOffCampagna
        '
        Me.edOffCampagna.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffCampagna.EditValue = "0"
        Me.edOffCampagna.Location = New System.Drawing.Point(92, 86)
        Me.edOffCampagna.Name = "edOffCampagna"
        Me.edOffCampagna.NTSDbField = ""
        Me.edOffCampagna.NTSFormat = "0"
        Me.edOffCampagna.NTSForzaVisZoom = False
        Me.edOffCampagna.NTSOldValue = ""
        Me.edOffCampagna.Properties.Appearance.Options.UseTextOptions = True
        Me.edOffCampagna.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOffCampagna.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffCampagna.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffCampagna.Properties.AutoHeight = False
        Me.edOffCampagna.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffCampagna.Properties.MaxLength = 65536
        Me.edOffCampagna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffCampagna.Size = New System.Drawing.Size(94, 20)
        Me.edOffCampagna.TabIndex = 73
        Me.edOffCampagna.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOffCampagna.TextInt = 0
        '
        'cbOffChiuso
        '
        Me.cbOffChiuso.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOffChiuso.DataSource = Nothing
        Me.cbOffChiuso.DisplayMember = ""
        Me.cbOffChiuso.Location = New System.Drawing.Point(350, 252)
        Me.cbOffChiuso.Name = "cbOffChiuso"
        Me.cbOffChiuso.NTSDbField = ""
        Me.cbOffChiuso.Properties.AutoHeight = False
        Me.cbOffChiuso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOffChiuso.Properties.DropDownRows = 30
        Me.cbOffChiuso.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOffChiuso.SelectedValue = ""
        Me.cbOffChiuso.Size = New System.Drawing.Size(62, 20)
        Me.cbOffChiuso.TabIndex = 72
        Me.cbOffChiuso.ValueMember = ""
        '
        'cbOffRifiutato
        '
        Me.cbOffRifiutato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOffRifiutato.DataSource = Nothing
        Me.cbOffRifiutato.DisplayMember = ""
        Me.cbOffRifiutato.Location = New System.Drawing.Point(281, 252)
        Me.cbOffRifiutato.Name = "cbOffRifiutato"
        Me.cbOffRifiutato.NTSDbField = ""
        Me.cbOffRifiutato.Properties.AutoHeight = False
        Me.cbOffRifiutato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOffRifiutato.Properties.DropDownRows = 30
        Me.cbOffRifiutato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOffRifiutato.SelectedValue = ""
        Me.cbOffRifiutato.Size = New System.Drawing.Size(62, 20)
        Me.cbOffRifiutato.TabIndex = 71
        Me.cbOffRifiutato.ValueMember = ""
        '
        'cbOffAnnullato
        '
        Me.cbOffAnnullato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOffAnnullato.DataSource = Nothing
        Me.cbOffAnnullato.DisplayMember = ""
        Me.cbOffAnnullato.Location = New System.Drawing.Point(213, 252)
        Me.cbOffAnnullato.Name = "cbOffAnnullato"
        Me.cbOffAnnullato.NTSDbField = ""
        Me.cbOffAnnullato.Properties.AutoHeight = False
        Me.cbOffAnnullato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOffAnnullato.Properties.DropDownRows = 30
        Me.cbOffAnnullato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOffAnnullato.SelectedValue = ""
        Me.cbOffAnnullato.Size = New System.Drawing.Size(62, 20)
        Me.cbOffAnnullato.TabIndex = 70
        Me.cbOffAnnullato.ValueMember = ""
        '
        'cbOffRilasciato
        '
        Me.cbOffRilasciato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOffRilasciato.DataSource = Nothing
        Me.cbOffRilasciato.DisplayMember = ""
        Me.cbOffRilasciato.Location = New System.Drawing.Point(145, 252)
        Me.cbOffRilasciato.Name = "cbOffRilasciato"
        Me.cbOffRilasciato.NTSDbField = ""
        Me.cbOffRilasciato.Properties.AutoHeight = False
        Me.cbOffRilasciato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOffRilasciato.Properties.DropDownRows = 30
        Me.cbOffRilasciato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOffRilasciato.SelectedValue = ""
        Me.cbOffRilasciato.Size = New System.Drawing.Size(62, 20)
        Me.cbOffRilasciato.TabIndex = 69
        Me.cbOffRilasciato.ValueMember = ""
        '
        'cbOffConfermato
        '
        Me.cbOffConfermato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOffConfermato.DataSource = Nothing
        Me.cbOffConfermato.DisplayMember = ""
        Me.cbOffConfermato.Location = New System.Drawing.Point(74, 252)
        Me.cbOffConfermato.Name = "cbOffConfermato"
        Me.cbOffConfermato.NTSDbField = ""
        Me.cbOffConfermato.Properties.AutoHeight = False
        Me.cbOffConfermato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOffConfermato.Properties.DropDownRows = 30
        Me.cbOffConfermato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOffConfermato.SelectedValue = ""
        Me.cbOffConfermato.Size = New System.Drawing.Size(62, 20)
        Me.cbOffConfermato.TabIndex = 68
        Me.cbOffConfermato.ValueMember = ""
        '
        'cbOffEvaso
        '
        Me.cbOffEvaso.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOffEvaso.DataSource = Nothing
        Me.cbOffEvaso.DisplayMember = ""
        Me.cbOffEvaso.Location = New System.Drawing.Point(5, 252)
        Me.cbOffEvaso.Name = "cbOffEvaso"
        Me.cbOffEvaso.NTSDbField = ""
        Me.cbOffEvaso.Properties.AutoHeight = False
        Me.cbOffEvaso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOffEvaso.Properties.DropDownRows = 30
        Me.cbOffEvaso.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOffEvaso.SelectedValue = ""
        Me.cbOffEvaso.Size = New System.Drawing.Size(63, 20)
        Me.cbOffEvaso.TabIndex = 67
        Me.cbOffEvaso.ValueMember = ""
        '
        'lbOffRifiutato
        '
        Me.lbOffRifiutato.AutoSize = True
        Me.lbOffRifiutato.BackColor = System.Drawing.Color.Transparent
        Me.lbOffRifiutato.Location = New System.Drawing.Point(278, 236)
        Me.lbOffRifiutato.Name = "lbOffRifiutato"
        Me.lbOffRifiutato.NTSDbField = ""
        Me.lbOffRifiutato.Size = New System.Drawing.Size(48, 13)
        Me.lbOffRifiutato.TabIndex = 66
        Me.lbOffRifiutato.Text = "Rifiutato"
        Me.lbOffRifiutato.Tooltip = ""
        Me.lbOffRifiutato.UseMnemonic = False
        '
        'lbOffAnnullato
        '
        Me.lbOffAnnullato.AutoSize = True
        Me.lbOffAnnullato.BackColor = System.Drawing.Color.Transparent
        Me.lbOffAnnullato.Location = New System.Drawing.Point(210, 236)
        Me.lbOffAnnullato.Name = "lbOffAnnullato"
        Me.lbOffAnnullato.NTSDbField = ""
        Me.lbOffAnnullato.Size = New System.Drawing.Size(52, 13)
        Me.lbOffAnnullato.TabIndex = 65
        Me.lbOffAnnullato.Text = "Annullato"
        Me.lbOffAnnullato.Tooltip = ""
        Me.lbOffAnnullato.UseMnemonic = False
        '
        'lbOffChiuso
        '
        Me.lbOffChiuso.AutoSize = True
        Me.lbOffChiuso.BackColor = System.Drawing.Color.Transparent
        Me.lbOffChiuso.Location = New System.Drawing.Point(347, 236)
        Me.lbOffChiuso.Name = "lbOffChiuso"
        Me.lbOffChiuso.NTSDbField = ""
        Me.lbOffChiuso.Size = New System.Drawing.Size(39, 13)
        Me.lbOffChiuso.TabIndex = 64
        Me.lbOffChiuso.Text = "Chiuso"
        Me.lbOffChiuso.Tooltip = ""
        Me.lbOffChiuso.UseMnemonic = False
        '
        'lbOffRilasciato
        '
        Me.lbOffRilasciato.AutoSize = True
        Me.lbOffRilasciato.BackColor = System.Drawing.Color.Transparent
        Me.lbOffRilasciato.Location = New System.Drawing.Point(142, 236)
        Me.lbOffRilasciato.Name = "lbOffRilasciato"
        Me.lbOffRilasciato.NTSDbField = ""
        Me.lbOffRilasciato.Size = New System.Drawing.Size(52, 13)
        Me.lbOffRilasciato.TabIndex = 63
        Me.lbOffRilasciato.Text = "Rilasciato"
        Me.lbOffRilasciato.Tooltip = ""
        Me.lbOffRilasciato.UseMnemonic = False
        '
        'lbOffConfermato
        '
        Me.lbOffConfermato.AutoSize = True
        Me.lbOffConfermato.BackColor = System.Drawing.Color.Transparent
        Me.lbOffConfermato.Location = New System.Drawing.Point(74, 236)
        Me.lbOffConfermato.Name = "lbOffConfermato"
        Me.lbOffConfermato.NTSDbField = ""
        Me.lbOffConfermato.Size = New System.Drawing.Size(64, 13)
        Me.lbOffConfermato.TabIndex = 62
        Me.lbOffConfermato.Text = "Confermato"
        Me.lbOffConfermato.Tooltip = ""
        Me.lbOffConfermato.UseMnemonic = False
        '
        'lbOffEvaso
        '
        Me.lbOffEvaso.AutoSize = True
        Me.lbOffEvaso.BackColor = System.Drawing.Color.Transparent
        Me.lbOffEvaso.Location = New System.Drawing.Point(5, 236)
        Me.lbOffEvaso.Name = "lbOffEvaso"
        Me.lbOffEvaso.NTSDbField = ""
        Me.lbOffEvaso.Size = New System.Drawing.Size(36, 13)
        Me.lbOffEvaso.TabIndex = 61
        Me.lbOffEvaso.Text = "Evaso"
        Me.lbOffEvaso.Tooltip = ""
        Me.lbOffEvaso.UseMnemonic = False
        '
        'lbOffDtscadA
        '
        Me.lbOffDtscadA.AutoSize = True
        Me.lbOffDtscadA.BackColor = System.Drawing.Color.Transparent
        Me.lbOffDtscadA.Location = New System.Drawing.Point(5, 193)
        Me.lbOffDtscadA.Name = "lbOffDtscadA"
        Me.lbOffDtscadA.NTSDbField = ""
        Me.lbOffDtscadA.Size = New System.Drawing.Size(68, 13)
        Me.lbOffDtscadA.TabIndex = 60
        Me.lbOffDtscadA.Text = "A data scad."
        Me.lbOffDtscadA.Tooltip = ""
        Me.lbOffDtscadA.UseMnemonic = False
        '
        'edOffDtscadA
        '
        Me.edOffDtscadA.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffDtscadA.EditValue = "31/12/2099"
        Me.edOffDtscadA.Location = New System.Drawing.Point(92, 190)
        Me.edOffDtscadA.Name = "edOffDtscadA"
        Me.edOffDtscadA.NTSDbField = ""
        Me.edOffDtscadA.NTSForzaVisZoom = False
        Me.edOffDtscadA.NTSOldValue = ""
        Me.edOffDtscadA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffDtscadA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffDtscadA.Properties.AutoHeight = False
        Me.edOffDtscadA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffDtscadA.Properties.MaxLength = 65536
        Me.edOffDtscadA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffDtscadA.Size = New System.Drawing.Size(94, 20)
        Me.edOffDtscadA.TabIndex = 59
        Me.edOffDtscadA.TextData = New Date(2099, 12, 31, 0, 0, 0, 0)
        '
        'edOffDtscadDa
        '
        Me.edOffDtscadDa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffDtscadDa.EditValue = "01/01/1900"
        Me.edOffDtscadDa.Location = New System.Drawing.Point(92, 164)
        Me.edOffDtscadDa.Name = "edOffDtscadDa"
        Me.edOffDtscadDa.NTSDbField = ""
        Me.edOffDtscadDa.NTSForzaVisZoom = False
        Me.edOffDtscadDa.NTSOldValue = ""
        Me.edOffDtscadDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffDtscadDa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffDtscadDa.Properties.AutoHeight = False
        Me.edOffDtscadDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffDtscadDa.Properties.MaxLength = 65536
        Me.edOffDtscadDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffDtscadDa.Size = New System.Drawing.Size(94, 20)
        Me.edOffDtscadDa.TabIndex = 58
        Me.edOffDtscadDa.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbOffDtscadDa
        '
        Me.lbOffDtscadDa.AutoSize = True
        Me.lbOffDtscadDa.BackColor = System.Drawing.Color.Transparent
        Me.lbOffDtscadDa.Location = New System.Drawing.Point(5, 167)
        Me.lbOffDtscadDa.Name = "lbOffDtscadDa"
        Me.lbOffDtscadDa.NTSDbField = ""
        Me.lbOffDtscadDa.Size = New System.Drawing.Size(74, 13)
        Me.lbOffDtscadDa.TabIndex = 57
        Me.lbOffDtscadDa.Text = "Da data scad."
        Me.lbOffDtscadDa.Tooltip = ""
        Me.lbOffDtscadDa.UseMnemonic = False
        '
        'lbOffDtoffA
        '
        Me.lbOffDtoffA.AutoSize = True
        Me.lbOffDtoffA.BackColor = System.Drawing.Color.Transparent
        Me.lbOffDtoffA.Location = New System.Drawing.Point(5, 141)
        Me.lbOffDtoffA.Name = "lbOffDtoffA"
        Me.lbOffDtoffA.NTSDbField = ""
        Me.lbOffDtoffA.Size = New System.Drawing.Size(76, 13)
        Me.lbOffDtoffA.TabIndex = 56
        Me.lbOffDtoffA.Text = "A data offerta"
        Me.lbOffDtoffA.Tooltip = ""
        Me.lbOffDtoffA.UseMnemonic = False
        '
        'edOffDtoffA
        '
        Me.edOffDtoffA.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffDtoffA.EditValue = "31/12/2099"
        Me.edOffDtoffA.Location = New System.Drawing.Point(92, 138)
        Me.edOffDtoffA.Name = "edOffDtoffA"
        Me.edOffDtoffA.NTSDbField = ""
        Me.edOffDtoffA.NTSForzaVisZoom = False
        Me.edOffDtoffA.NTSOldValue = ""
        Me.edOffDtoffA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffDtoffA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffDtoffA.Properties.AutoHeight = False
        Me.edOffDtoffA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffDtoffA.Properties.MaxLength = 65536
        Me.edOffDtoffA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffDtoffA.Size = New System.Drawing.Size(94, 20)
        Me.edOffDtoffA.TabIndex = 55
        Me.edOffDtoffA.TextData = New Date(2099, 12, 31, 0, 0, 0, 0)
        '
        'edOffDtoffDa
        '
        Me.edOffDtoffDa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffDtoffDa.EditValue = "01/01/1900"
        Me.edOffDtoffDa.Location = New System.Drawing.Point(92, 112)
        Me.edOffDtoffDa.Name = "edOffDtoffDa"
        Me.edOffDtoffDa.NTSDbField = ""
        Me.edOffDtoffDa.NTSForzaVisZoom = False
        Me.edOffDtoffDa.NTSOldValue = ""
        Me.edOffDtoffDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffDtoffDa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffDtoffDa.Properties.AutoHeight = False
        Me.edOffDtoffDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffDtoffDa.Properties.MaxLength = 65536
        Me.edOffDtoffDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffDtoffDa.Size = New System.Drawing.Size(94, 20)
        Me.edOffDtoffDa.TabIndex = 54
        Me.edOffDtoffDa.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbOffDtoffDa
        '
        Me.lbOffDtoffDa.AutoSize = True
        Me.lbOffDtoffDa.BackColor = System.Drawing.Color.Transparent
        Me.lbOffDtoffDa.Location = New System.Drawing.Point(5, 115)
        Me.lbOffDtoffDa.Name = "lbOffDtoffDa"
        Me.lbOffDtoffDa.NTSDbField = ""
        Me.lbOffDtoffDa.Size = New System.Drawing.Size(82, 13)
        Me.lbOffDtoffDa.TabIndex = 53
        Me.lbOffDtoffDa.Text = "Da data offerta"
        Me.lbOffDtoffDa.Tooltip = ""
        Me.lbOffDtoffDa.UseMnemonic = False
        '
        'edOffOggetto
        '
        Me.edOffOggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffOggetto.EditValue = ""
        Me.edOffOggetto.Location = New System.Drawing.Point(92, 8)
        Me.edOffOggetto.Name = "edOffOggetto"
        Me.edOffOggetto.NTSDbField = ""
        Me.edOffOggetto.NTSForzaVisZoom = False
        Me.edOffOggetto.NTSOldValue = ""
        Me.edOffOggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffOggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffOggetto.Properties.AutoHeight = False
        Me.edOffOggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffOggetto.Properties.MaxLength = 65536
        Me.edOffOggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffOggetto.Size = New System.Drawing.Size(320, 20)
        Me.edOffOggetto.TabIndex = 45
        Me.edOffOggetto.TextStr = ""
        '
        'lbOffOggetto
        '
        Me.lbOffOggetto.AutoSize = True
        Me.lbOffOggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbOffOggetto.Location = New System.Drawing.Point(5, 11)
        Me.lbOffOggetto.Name = "lbOffOggetto"
        Me.lbOffOggetto.NTSDbField = ""
        Me.lbOffOggetto.Size = New System.Drawing.Size(47, 13)
        Me.lbOffOggetto.TabIndex = 44
        Me.lbOffOggetto.Text = "Oggetto"
        Me.lbOffOggetto.Tooltip = ""
        Me.lbOffOggetto.UseMnemonic = False
        '
        'lbOffLead
        '
        Me.lbOffLead.AutoSize = True
        Me.lbOffLead.BackColor = System.Drawing.Color.Transparent
        Me.lbOffLead.Location = New System.Drawing.Point(5, 37)
        Me.lbOffLead.Name = "lbOffLead"
        Me.lbOffLead.NTSDbField = ""
        Me.lbOffLead.Size = New System.Drawing.Size(30, 13)
        Me.lbOffLead.TabIndex = 23
        Me.lbOffLead.Text = "Lead"
        Me.lbOffLead.Tooltip = ""
        Me.lbOffLead.UseMnemonic = False
        '
        'edOffLead
        '
        Me.edOffLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffLead.EditValue = "0"
        Me.edOffLead.Location = New System.Drawing.Point(92, 34)
        Me.edOffLead.Name = "edOffLead"
        Me.edOffLead.NTSDbField = ""
        Me.edOffLead.NTSFormat = "0"
        Me.edOffLead.NTSForzaVisZoom = False
        Me.edOffLead.NTSOldValue = ""
        Me.edOffLead.Properties.Appearance.Options.UseTextOptions = True
        Me.edOffLead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOffLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffLead.Properties.AutoHeight = False
        Me.edOffLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffLead.Properties.MaxLength = 65536
        Me.edOffLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffLead.Size = New System.Drawing.Size(94, 20)
        Me.edOffLead.TabIndex = 22
        Me.edOffLead.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOffLead.TextInt = 0
        '
        'lbOffOpportun
        '
        Me.lbOffOpportun.AutoSize = True
        Me.lbOffOpportun.BackColor = System.Drawing.Color.Transparent
        Me.lbOffOpportun.Location = New System.Drawing.Point(5, 63)
        Me.lbOffOpportun.Name = "lbOffOpportun"
        Me.lbOffOpportun.NTSDbField = ""
        Me.lbOffOpportun.Size = New System.Drawing.Size(65, 13)
        Me.lbOffOpportun.TabIndex = 21
        Me.lbOffOpportun.Text = "Opportunità"
        Me.lbOffOpportun.Tooltip = ""
        Me.lbOffOpportun.UseMnemonic = False
        '
        'edOffOpportun
        '
        Me.edOffOpportun.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOffOpportun.EditValue = "0"
        Me.edOffOpportun.Location = New System.Drawing.Point(92, 60)
        Me.edOffOpportun.Name = "edOffOpportun"
        Me.edOffOpportun.NTSDbField = ""
        Me.edOffOpportun.NTSFormat = "0"
        Me.edOffOpportun.NTSForzaVisZoom = False
        Me.edOffOpportun.NTSOldValue = ""
        Me.edOffOpportun.Properties.Appearance.Options.UseTextOptions = True
        Me.edOffOpportun.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOffOpportun.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOffOpportun.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOffOpportun.Properties.AutoHeight = False
        Me.edOffOpportun.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOffOpportun.Properties.MaxLength = 65536
        Me.edOffOpportun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOffOpportun.Size = New System.Drawing.Size(94, 20)
        Me.edOffOpportun.TabIndex = 20
        Me.edOffOpportun.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOffOpportun.TextInt = 0
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pnFiltri5)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(428, 306)
        Me.NtsTabPage2.Text = "Filtri aggiuntivi"
        '
        'pnFiltri5
        '
        Me.pnFiltri5.AllowDrop = True
        Me.pnFiltri5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri5.Appearance.Options.UseBackColor = True
        Me.pnFiltri5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri5.Controls.Add(Me.grFiltri1)
        Me.pnFiltri5.Controls.Add(Me.cmdLock)
        Me.pnFiltri5.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFiltri5.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFiltri5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFiltri5.Name = "pnFiltri5"
        Me.pnFiltri5.NTSActiveTrasparency = True
        Me.pnFiltri5.Size = New System.Drawing.Size(428, 306)
        Me.pnFiltri5.TabIndex = 0
        Me.pnFiltri5.Text = "NtsPanel1"
        '
        'cmdAzzeraFiltri
        '
        Me.cmdAzzeraFiltri.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAzzeraFiltri.ImageText = ""
        Me.cmdAzzeraFiltri.Location = New System.Drawing.Point(448, 132)
        Me.cmdAzzeraFiltri.Name = "cmdAzzeraFiltri"
        Me.cmdAzzeraFiltri.NTSContextMenu = Nothing
        Me.cmdAzzeraFiltri.Size = New System.Drawing.Size(158, 24)
        Me.cmdAzzeraFiltri.TabIndex = 19
        Me.cmdAzzeraFiltri.Text = "Azzera filtri"
        '
        'fmSelezioneDitta
        '
        Me.fmSelezioneDitta.AllowDrop = True
        Me.fmSelezioneDitta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmSelezioneDitta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSelezioneDitta.Appearance.Options.UseBackColor = True
        Me.fmSelezioneDitta.Controls.Add(Me.opMultiditta)
        Me.fmSelezioneDitta.Controls.Add(Me.opCorrente)
        Me.fmSelezioneDitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSelezioneDitta.Location = New System.Drawing.Point(448, 268)
        Me.fmSelezioneDitta.Name = "fmSelezioneDitta"
        Me.fmSelezioneDitta.Size = New System.Drawing.Size(120, 70)
        Me.fmSelezioneDitta.TabIndex = 88
        Me.fmSelezioneDitta.Text = "Selezione ditta"
        '
        'opMultiditta
        '
        Me.opMultiditta.Cursor = System.Windows.Forms.Cursors.Default
        Me.opMultiditta.Location = New System.Drawing.Point(6, 45)

    End Sub

#End Region

End Class
