Partial Class FRMORGSOR
    Inherits FRM__CHIL

    'Nota: la procedura che viene richiamata qui di seguito è obbligatoria per Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart2()


        '
        'lbXx_conto
        '
        Me.lbXx_conto.Location = New System.Drawing.Point(151, 7)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(371, 46)
        Me.lbXx_conto.TabIndex = 7
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = False
        '
        'edEt_coddest
        '
        Me.edEt_coddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest.EditValue = "0"
        Me.edEt_coddest.Location = New System.Drawing.Point(96, 59)
        Me.edEt_coddest.Name = "edEt_coddest"
        Me.edEt_coddest.NTSDbField = ""
        Me.edEt_coddest.NTSFormat = "0"
        Me.edEt_coddest.NTSForzaVisZoom = False
        Me.edEt_coddest.NTSOldValue = ""
        Me.edEt_coddest.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddest.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddest.Properties.AutoHeight = False
        Me.edEt_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest.Properties.MaxLength = 65536
        Me.edEt_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest.Size = New System.Drawing.Size(54, 20)
        Me.edEt_coddest.TabIndex = 45
        '
        'lbEt_conto
        '
        Me.lbEt_conto.AutoSize = True
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Location = New System.Drawing.Point(7, 36)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSDbField = ""
        Me.lbEt_conto.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_conto.TabIndex = 43
        Me.lbEt_conto.Text = "Cli./Forn."
        Me.lbEt_conto.Tooltip = ""
        Me.lbEt_conto.UseMnemonic = False
        '
        'edEt_conto
        '
        Me.edEt_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Location = New System.Drawing.Point(60, 33)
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
        'fmDocumento
        '
        Me.fmDocumento.AllowDrop = True
        Me.fmDocumento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDocumento.Appearance.Options.UseBackColor = True
        Me.fmDocumento.Controls.Add(Me.edAnnoDoc)
        Me.fmDocumento.Controls.Add(Me.cbTipoDoc)
        Me.fmDocumento.Controls.Add(Me.edSerieDoc)
        Me.fmDocumento.Controls.Add(Me.edNumDoc)
        Me.fmDocumento.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDocumento.Location = New System.Drawing.Point(3, 3)
        Me.fmDocumento.Name = "fmDocumento"
        Me.fmDocumento.Size = New System.Drawing.Size(211, 79)
        Me.fmDocumento.TabIndex = 42
        Me.fmDocumento.Text = "Documento / anno / serie / numero"
        '
        'edAnnoDoc
        '
        Me.edAnnoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnnoDoc.EditValue = "2008"
        Me.edAnnoDoc.Location = New System.Drawing.Point(7, 53)
        Me.edAnnoDoc.Name = "edAnnoDoc"
        Me.edAnnoDoc.NTSDbField = ""
        Me.edAnnoDoc.NTSFormat = "0"
        Me.edAnnoDoc.NTSForzaVisZoom = False
        Me.edAnnoDoc.NTSOldValue = "2008"
        Me.edAnnoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnnoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edAnnoDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnnoDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnnoDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnnoDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnnoDoc.Properties.AutoHeight = False
        Me.edAnnoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnnoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnnoDoc.Size = New System.Drawing.Size(54, 20)
        Me.edAnnoDoc.TabIndex = 42
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoDoc.DataSource = Nothing
        Me.cbTipoDoc.DisplayMember = ""
        Me.cbTipoDoc.Location = New System.Drawing.Point(7, 22)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.NTSDbField = ""
        Me.cbTipoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipoDoc.Properties.AutoHeight = False
        Me.cbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoDoc.Properties.DropDownRows = 30
        Me.cbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipoDoc.SelectedValue = ""
        Me.cbTipoDoc.Size = New System.Drawing.Size(191, 20)
        Me.cbTipoDoc.TabIndex = 0
        Me.cbTipoDoc.ValueMember = ""
        '
        'edSerieDoc
        '
        Me.edSerieDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerieDoc.EditValue = " "
        Me.edSerieDoc.Location = New System.Drawing.Point(67, 53)
        Me.edSerieDoc.Name = "edSerieDoc"
        Me.edSerieDoc.NTSDbField = ""
        Me.edSerieDoc.NTSForzaVisZoom = False
        Me.edSerieDoc.NTSOldValue = " "
        Me.edSerieDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerieDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieDoc.Properties.AutoHeight = False
        Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieDoc.Properties.MaxLength = 65536
        Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieDoc.Size = New System.Drawing.Size(45, 20)
        Me.edSerieDoc.TabIndex = 2
        '
        'edNumDoc
        '
        Me.edNumDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumDoc.EditValue = "0"
        Me.edNumDoc.Location = New System.Drawing.Point(118, 53)
        Me.edNumDoc.Name = "edNumDoc"
        Me.edNumDoc.NTSDbField = ""
        Me.edNumDoc.NTSFormat = "0"
        Me.edNumDoc.NTSForzaVisZoom = False
        Me.edNumDoc.NTSOldValue = ""
        Me.edNumDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edNumDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumDoc.Properties.AutoHeight = False
        Me.edNumDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumDoc.Properties.MaxLength = 65536
        Me.edNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumDoc.Size = New System.Drawing.Size(80, 20)
        Me.edNumDoc.TabIndex = 4
        '
        'TabPage4
        '
        Me.TabPage4.AllowDrop = True
        Me.TabPage4.Controls.Add(Me.pnPage4)
        Me.TabPage4.Enable = True
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(738, 367)
        Me.TabPage4.Text = "&4 - Note e varie"
        '
        'pnPage4
        '
        Me.pnPage4.AllowDrop = True
        Me.pnPage4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage4.Appearance.Options.UseBackColor = True
        Me.pnPage4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage4.Controls.Add(Me.edEt_note)
        Me.pnPage4.Controls.Add(Me.pnNoteVarie)
        Me.pnPage4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage4.Location = New System.Drawing.Point(0, 0)
        Me.pnPage4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage4.Name = "pnPage4"
        Me.pnPage4.NTSActiveTrasparency = True
        Me.pnPage4.Size = New System.Drawing.Size(738, 367)
        Me.pnPage4.TabIndex = 0
        '
        'edEt_note
        '
        Me.edEt_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edEt_note.Location = New System.Drawing.Point(0, 124)
        Me.edEt_note.Name = "edEt_note"
        Me.edEt_note.NTSDbField = ""
        Me.edEt_note.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.edEt_note.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_note.Size = New System.Drawing.Size(738, 243)
        Me.edEt_note.TabIndex = 1
        '
        'pnNoteVarie
        '
        Me.pnNoteVarie.AllowDrop = True
        Me.pnNoteVarie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNoteVarie.Appearance.Options.UseBackColor = True
        Me.pnNoteVarie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNoteVarie.Controls.Add(Me.cmdCastelletti)
        Me.pnNoteVarie.Controls.Add(Me.cmdModifScad)
        Me.pnNoteVarie.Controls.Add(Me.lbNote)
        Me.pnNoteVarie.Controls.Add(Me.fmPa)
        Me.pnNoteVarie.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnNoteVarie.Location = New System.Drawing.Point(0, 0)
        Me.pnNoteVarie.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnNoteVarie.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnNoteVarie.Name = "pnNoteVarie"
        Me.pnNoteVarie.NTSActiveTrasparency = True
        Me.pnNoteVarie.Size = New System.Drawing.Size(738, 124)
        Me.pnNoteVarie.TabIndex = 2
        Me.pnNoteVarie.Text = "NtsPanel1"
        '
        'cmdCastelletti
        '
        Me.cmdCastelletti.ImagePath = ""
        Me.cmdCastelletti.ImageText = ""
        Me.cmdCastelletti.Location = New System.Drawing.Point(559, 29)
        Me.cmdCastelletti.Name = "cmdCastelletti"
        Me.cmdCastelletti.NTSContextMenu = Nothing
        Me.cmdCastelletti.Size = New System.Drawing.Size(176, 23)
        Me.cmdCastelletti.TabIndex = 85
        Me.cmdCastelletti.Text = "Visualizza castelletti"
        '
        'cmdModifScad
        '
        Me.cmdModifScad.ImagePath = ""
        Me.cmdModifScad.ImageText = ""
        Me.cmdModifScad.Location = New System.Drawing.Point(559, 3)
        Me.cmdModifScad.Name = "cmdModifScad"
        Me.cmdModifScad.NTSContextMenu = Nothing
        Me.cmdModifScad.Size = New System.Drawing.Size(176, 23)
        Me.cmdModifScad.TabIndex = 84
        Me.cmdModifScad.Text = "Visualizza scadenze"
        '
        'lbNote
        '
        Me.lbNote.BackColor = System.Drawing.Color.Transparent
        Me.lbNote.Location = New System.Drawing.Point(9, 108)
        Me.lbNote.Name = "lbNote"
        Me.lbNote.NTSDbField = ""
        Me.lbNote.Size = New System.Drawing.Size(42, 13)
        Me.lbNote.TabIndex = 8
        Me.lbNote.Text = "Note"
        Me.lbNote.Tooltip = ""
        Me.lbNote.UseMnemonic = False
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
        Me.fmPa.Controls.Add(Me.lbEt_cup)
        Me.fmPa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPa.Location = New System.Drawing.Point(7, 3)
        Me.fmPa.Name = "fmPa"
        Me.fmPa.Size = New System.Drawing.Size(279, 90)
        Me.fmPa.TabIndex = 7
        Me.fmPa.Text = "Pubblica amministrazione"
        '
        'edEt_riferimpa
        '
        Me.edEt_riferimpa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferimpa.EditValue = ""
        Me.edEt_riferimpa.Location = New System.Drawing.Point(111, 66)
        Me.edEt_riferimpa.Name = "edEt_riferimpa"
        Me.edEt_riferimpa.NTSDbField = ""
        Me.edEt_riferimpa.NTSForzaVisZoom = False
        Me.edEt_riferimpa.NTSOldValue = ""
        Me.edEt_riferimpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferimpa.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferimpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferimpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferimpa.Properties.AutoHeight = False
        Me.edEt_riferimpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferimpa.Properties.MaxLength = 65536
        Me.edEt_riferimpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferimpa.Size = New System.Drawing.Size(159, 20)
        Me.edEt_riferimpa.TabIndex = 52
        '
        'lbEt_riferimpa
        '
        Me.lbEt_riferimpa.AutoSize = True
        Me.lbEt_riferimpa.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferimpa.Location = New System.Drawing.Point(7, 69)
        Me.lbEt_riferimpa.Name = "lbEt_riferimpa"
        Me.lbEt_riferimpa.NTSDbField = ""
        Me.lbEt_riferimpa.Size = New System.Drawing.Size(95, 13)
        Me.lbEt_riferimpa.TabIndex = 51
        Me.lbEt_riferimpa.Text = "Riferimento ordine"
        Me.lbEt_riferimpa.Tooltip = ""
        Me.lbEt_riferimpa.UseMnemonic = False
        '
        'edEt_cig
        '
        Me.edEt_cig.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cig.EditValue = ""
        Me.edEt_cig.Location = New System.Drawing.Point(111, 44)
        Me.edEt_cig.Name = "edEt_cig"
        Me.edEt_cig.NTSDbField = ""
        Me.edEt_cig.NTSForzaVisZoom = False
        Me.edEt_cig.NTSOldValue = ""
        Me.edEt_cig.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cig.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cig.Properties.AutoHeight = False
        Me.edEt_cig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cig.Properties.MaxLength = 65536
        Me.edEt_cig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cig.Size = New System.Drawing.Size(159, 20)
        Me.edEt_cig.TabIndex = 50
        '
        'edEt_cup
        '
        Me.edEt_cup.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cup.EditValue = ""
        Me.edEt_cup.Location = New System.Drawing.Point(111, 22)
        Me.edEt_cup.Name = "edEt_cup"
        Me.edEt_cup.NTSDbField = ""
        Me.edEt_cup.NTSForzaVisZoom = False
        Me.edEt_cup.NTSOldValue = ""
        Me.edEt_cup.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cup.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cup.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cup.Properties.AutoHeight = False
        Me.edEt_cup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cup.Properties.MaxLength = 65536
        Me.edEt_cup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cup.Size = New System.Drawing.Size(159, 20)
        Me.edEt_cup.TabIndex = 49
        '
        'lbEt_cig
        '
        Me.lbEt_cig.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cig.Location = New System.Drawing.Point(7, 47)
        Me.lbEt_cig.Name = "lbEt_cig"
        Me.lbEt_cig.NTSDbField = ""
        Me.lbEt_cig.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_cig.TabIndex = 6
        Me.lbEt_cig.Text = "Cig"
        Me.lbEt_cig.Tooltip = ""
        Me.lbEt_cig.UseMnemonic = False
        '
        'lbEt_cup
        '
        Me.lbEt_cup.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cup.Location = New System.Drawing.Point(7, 25)
        Me.lbEt_cup.Name = "lbEt_cup"
        Me.lbEt_cup.NTSDbField = ""
        Me.lbEt_cup.Size = New System.Drawing.Size(47, 13)
        Me.lbEt_cup.TabIndex = 5
        Me.lbEt_cup.Text = "Cup"
        Me.lbEt_cup.Tooltip = ""
        Me.lbEt_cup.UseMnemonic = False
        '
        'TabPage3
        '
        Me.TabPage3.AllowDrop = True
        Me.TabPage3.Controls.Add(Me.pnPage3)
        Me.TabPage3.Enable = True
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(738, 367)
        Me.TabPage3.Text = "&3 - Piede"
        '
        'pnPage3
        '
        Me.pnPage3.AllowDrop = True
        Me.pnPage3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage3.Appearance.Options.UseBackColor = True
        Me.pnPage3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage3.Controls.Add(Me.lbEt_codchia)
        Me.pnPage3.Controls.Add(Me.lbXx_codcfam)
        Me.pnPage3.Controls.Add(Me.lbEt_codattp)
        Me.pnPage3.Controls.Add(Me.edEt_codcfam)
        Me.pnPage3.Controls.Add(Me.lbEt_codcfam)
        Me.pnPage3.Controls.Add(Me.lbEt_codattpLabel)
        Me.pnPage3.Controls.Add(Me.lbEt_codchiaLabel)
        Me.pnPage3.Controls.Add(Me.fmTco)
        Me.pnPage3.Controls.Add(Me.fmProvvigioni)
        Me.pnPage3.Controls.Add(Me.fmPartita)
        Me.pnPage3.Controls.Add(Me.fmTrasporto)
        Me.pnPage3.Controls.Add(Me.fmSpese)
        Me.pnPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage3.Location = New System.Drawing.Point(0, 0)
        Me.pnPage3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage3.Name = "pnPage3"
        Me.pnPage3.NTSActiveTrasparency = True
        Me.pnPage3.Size = New System.Drawing.Size(738, 367)
        Me.pnPage3.TabIndex = 86
        Me.pnPage3.Text = "NtsPanel1"
        '
        'lbEt_codchia
        '
        Me.lbEt_codchia.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codchia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbEt_codchia.Location = New System.Drawing.Point(377, 262)
        Me.lbEt_codchia.Name = "lbEt_codchia"
        Me.lbEt_codchia.NTSDbField = ""
        Me.lbEt_codchia.Size = New System.Drawing.Size(91, 20)
        Me.lbEt_codchia.TabIndex = 85
        Me.lbEt_codchia.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbEt_codchia.Tooltip = ""
        Me.lbEt_codchia.UseMnemonic = False
        '
        'lbXx_codcfam
        '
        Me.lbXx_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcfam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcfam.Location = New System.Drawing.Point(285, 341)
        Me.lbXx_codcfam.Name = "lbXx_codcfam"
        Me.lbXx_codcfam.NTSDbField = ""
        Me.lbXx_codcfam.Size = New System.Drawing.Size(184, 20)
        Me.lbXx_codcfam.TabIndex = 82
        Me.lbXx_codcfam.Tooltip = ""
        Me.lbXx_codcfam.UseMnemonic = False
        '
        'lbEt_codattp
        '
        Me.lbEt_codattp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codattp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbEt_codattp.Location = New System.Drawing.Point(235, 262)
        Me.lbEt_codattp.Name = "lbEt_codattp"
        Me.lbEt_codattp.NTSDbField = ""
        Me.lbEt_codattp.Size = New System.Drawing.Size(70, 20)
        Me.lbEt_codattp.TabIndex = 84
        Me.lbEt_codattp.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbEt_codattp.Tooltip = ""
        Me.lbEt_codattp.UseMnemonic = False
        '
        'edEt_codcfam
        '
        Me.edEt_codcfam.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcfam.EditValue = " "
        Me.edEt_codcfam.Location = New System.Drawing.Point(225, 341)
        Me.edEt_codcfam.Name = "edEt_codcfam"
        Me.edEt_codcfam.NTSDbField = ""
        Me.edEt_codcfam.NTSForzaVisZoom = False
        Me.edEt_codcfam.NTSOldValue = " "
        Me.edEt_codcfam.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcfam.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcfam.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcfam.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcfam.Properties.AutoHeight = False
        Me.edEt_codcfam.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcfam.Properties.MaxLength = 65536
        Me.edEt_codcfam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcfam.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codcfam.TabIndex = 81
        '
        'lbEt_codcfam
        '
        Me.lbEt_codcfam.AutoSize = True
        Me.lbEt_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcfam.Location = New System.Drawing.Point(168, 344)
        Me.lbEt_codcfam.Name = "lbEt_codcfam"
        Me.lbEt_codcfam.NTSDbField = ""
        Me.lbEt_codcfam.Size = New System.Drawing.Size(45, 13)
        Me.lbEt_codcfam.TabIndex = 80
        Me.lbEt_codcfam.Text = "Famiglia"
        Me.lbEt_codcfam.Tooltip = ""
        Me.lbEt_codcfam.UseMnemonic = False
        '
        'lbEt_codattpLabel
        '
        Me.lbEt_codattpLabel.AutoSize = True
        Me.lbEt_codattpLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codattpLabel.Location = New System.Drawing.Point(168, 265)
        Me.lbEt_codattpLabel.Name = "lbEt_codattpLabel"
        Me.lbEt_codattpLabel.NTSDbField = ""
        Me.lbEt_codattpLabel.Size = New System.Drawing.Size(69, 13)
        Me.lbEt_codattpLabel.TabIndex = 82
        Me.lbEt_codattpLabel.Text = "Attivit. prev."
        Me.lbEt_codattpLabel.Tooltip = ""
        Me.lbEt_codattpLabel.UseMnemonic = False
        '
        'lbEt_codchiaLabel
        '
        Me.lbEt_codchiaLabel.AutoSize = True
        Me.lbEt_codchiaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codchiaLabel.Location = New System.Drawing.Point(319, 265)
        Me.lbEt_codchiaLabel.Name = "lbEt_codchiaLabel"
        Me.lbEt_codchiaLabel.NTSDbField = ""
        Me.lbEt_codchiaLabel.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_codchiaLabel.TabIndex = 81
        Me.lbEt_codchiaLabel.Text = "Chiamata"
        Me.lbEt_codchiaLabel.Tooltip = ""
        Me.lbEt_codchiaLabel.UseMnemonic = False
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
        Me.fmTco.Location = New System.Drawing.Point(168, 289)
        Me.fmTco.Name = "fmTco"
        Me.fmTco.Size = New System.Drawing.Size(308, 47)
        Me.fmTco.TabIndex = 80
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
        Me.lbXx_codstag.Size = New System.Drawing.Size(91, 20)
        Me.lbXx_codstag.TabIndex = 83
        Me.lbXx_codstag.Tooltip = ""
        Me.lbXx_codstag.UseMnemonic = False
        '
        'lbEt_codstag
        '
        Me.lbEt_codstag.AutoSize = True
        Me.lbEt_codstag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codstag.Location = New System.Drawing.Point(115, 25)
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
        Me.edEt_annotco.EditValue = "0"
        Me.edEt_annotco.Location = New System.Drawing.Point(57, 21)
        Me.edEt_annotco.Name = "edEt_annotco"
        Me.edEt_annotco.NTSDbField = ""
        Me.edEt_annotco.NTSFormat = "0"
        Me.edEt_annotco.NTSForzaVisZoom = False
        Me.edEt_annotco.NTSOldValue = ""
        Me.edEt_annotco.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_annotco.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_annotco.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_annotco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_annotco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_annotco.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_annotco.Properties.AutoHeight = False
        Me.edEt_annotco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_annotco.Properties.MaxLength = 65536
        Me.edEt_annotco.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annotco.Size = New System.Drawing.Size(53, 20)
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
        Me.edEt_codstag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codstag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codstag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codstag.Properties.AutoHeight = False
        Me.edEt_codstag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codstag.Properties.MaxLength = 65536
        Me.edEt_codstag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codstag.Size = New System.Drawing.Size(42, 20)
        Me.edEt_codstag.TabIndex = 77
        '
        'lbEt_annotco
        '
        Me.lbEt_annotco.AutoSize = True
        Me.lbEt_annotco.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_annotco.Location = New System.Drawing.Point(5, 24)
        Me.lbEt_annotco.Name = "lbEt_annotco"
        Me.lbEt_annotco.NTSDbField = ""
        Me.lbEt_annotco.Size = New System.Drawing.Size(32, 13)
        Me.lbEt_annotco.TabIndex = 78
        Me.lbEt_annotco.Text = "Anno"
        Me.lbEt_annotco.Tooltip = ""
        Me.lbEt_annotco.UseMnemonic = False
        '
        'fmProvvigioni
        '
        Me.fmProvvigioni.AllowDrop = True
        Me.fmProvvigioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmProvvigioni.Appearance.Options.UseBackColor = True
        Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.edEt_impprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_impprov)
        Me.fmProvvigioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProvvigioni.Location = New System.Drawing.Point(6, 187)
        Me.fmProvvigioni.Name = "fmProvvigioni"
        Me.fmProvvigioni.Size = New System.Drawing.Size(419, 66)
        Me.fmProvvigioni.TabIndex = 3
        Me.fmProvvigioni.Text = "Provvigioni"
        '
        'lbXx_codagen2
        '
        Me.lbXx_codagen2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen2.Location = New System.Drawing.Point(149, 44)
        Me.lbXx_codagen2.Name = "lbXx_codagen2"
        Me.lbXx_codagen2.NTSDbField = ""
        Me.lbXx_codagen2.Size = New System.Drawing.Size(182, 20)
        Me.lbXx_codagen2.TabIndex = 60
        Me.lbXx_codagen2.Tooltip = ""
        Me.lbXx_codagen2.UseMnemonic = False
        '
        'edEt_codagen2
        '
        Me.edEt_codagen2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen2.EditValue = "0"
        Me.edEt_codagen2.Location = New System.Drawing.Point(66, 44)
        Me.edEt_codagen2.Name = "edEt_codagen2"
        Me.edEt_codagen2.NTSDbField = ""
        Me.edEt_codagen2.NTSFormat = "0"
        Me.edEt_codagen2.NTSForzaVisZoom = False
        Me.edEt_codagen2.NTSOldValue = ""
        Me.edEt_codagen2.Properties.Appearance.BackColor = System.Drawing.Color.White
    End Sub


End Class
