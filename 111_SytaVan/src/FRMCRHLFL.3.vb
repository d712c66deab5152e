Imports BusinessLogic
Imports BusinessLogic.UserControl

Partial Public Class FRMCRHLFL

  Inherits FRM__CHIL

#Region " Codice generato dalla Windows Form"
  Private Sub InitializeComponentPart3()
    '
    'cbLeadContattati
    '
    Me.cbLeadContattati.DisplayMember = ""
    Me.cbLeadContattati.Location = New System.Drawing.Point(92, 174)
    Me.cbLeadContattati.Name = "cbLeadContattati"
    Me.cbLeadContattati.NTSDbField = ""
    Me.cbLeadContattati.Properties.AutoHeight = False
    Me.cbLeadContattati.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbLeadContattati.Properties.DropDownRows = 30
    Me.cbLeadContattati.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cbLeadContattati.SelectedValue = ""
    Me.cbLeadContattati.Size = New System.Drawing.Size(110, 20)
    Me.cbLeadContattati.TabIndex = 16
    Me.cbLeadContattati.ValueMember = ""
    '
    'lbStatus
    '
    Me.lbStatus.AutoSize = True
    Me.lbStatus.BackColor = System.Drawing.Color.Transparent
    Me.lbStatus.Location = New System.Drawing.Point(5, 153)
    Me.lbStatus.Name = "lbStatus"
    Me.lbStatus.NTSDbField = ""
    Me.lbStatus.Size = New System.Drawing.Size(38, 13)
    Me.lbStatus.TabIndex = 15
    Me.lbStatus.Text = "Status"
    Me.lbStatus.Tooltip = ""
    Me.lbStatus.UseMnemonic = False
    '
    'cbLeadStatus
    '
    Me.cbLeadStatus.Cursor = System.Windows.Forms.Cursors.Default
    Me.cbLeadStatus.DataSource = Nothing
    Me.cbLeadStatus.DisplayMember = ""
    Me.cbLeadStatus.Location = New System.Drawing.Point(92, 150)
    Me.cbLeadStatus.Name = "cbLeadStatus"
    Me.cbLeadStatus.NTSDbField = ""
    Me.cbLeadStatus.Properties.AutoHeight = False
    Me.cbLeadStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbLeadStatus.Properties.DropDownRows = 30
    Me.cbLeadStatus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cbLeadStatus.SelectedValue = ""
    Me.cbLeadStatus.Size = New System.Drawing.Size(110, 20)
    Me.cbLeadStatus.TabIndex = 14
    Me.cbLeadStatus.ValueMember = ""
    '
    'NtsTabPage3
    '
    Me.NtsTabPage3.AllowDrop = True
    Me.NtsTabPage3.Controls.Add(Me.pnFiltri2)
    Me.NtsTabPage3.Enable = True
    Me.NtsTabPage3.Name = "NtsTabPage3"
    Me.NtsTabPage3.Size = New System.Drawing.Size(428, 306)
    Me.NtsTabPage3.Text = "Opportunità"
    '
    'pnFiltri2
    '
    Me.pnFiltri2.AllowDrop = True
    Me.pnFiltri2.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnFiltri2.Appearance.Options.UseBackColor = True
    Me.pnFiltri2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnFiltri2.Controls.Add(Me.fmOppoStatus)
    Me.pnFiltri2.Controls.Add(Me.lbOppDataAcreaz)
    Me.pnFiltri2.Controls.Add(Me.edOppDataAcreaz)
    Me.pnFiltri2.Controls.Add(Me.edOppDataDacreaz)
    Me.pnFiltri2.Controls.Add(Me.lbOppDataDacreaz)
    Me.pnFiltri2.Controls.Add(Me.lbOppDataA)
    Me.pnFiltri2.Controls.Add(Me.edOppDataA)
    Me.pnFiltri2.Controls.Add(Me.edOppDataDa)
    Me.pnFiltri2.Controls.Add(Me.lbOppDataDa)
    Me.pnFiltri2.Controls.Add(Me.edOppOggetto)
    Me.pnFiltri2.Controls.Add(Me.edOppArticolo)
    Me.pnFiltri2.Controls.Add(Me.lbOppOggetto)
    Me.pnFiltri2.Controls.Add(Me.lbArticolo)
    Me.pnFiltri2.Controls.Add(Me.lbOppConcorrente)
    Me.pnFiltri2.Controls.Add(Me.lbOppLead)
    Me.pnFiltri2.Controls.Add(Me.edOppConcorrente)
    Me.pnFiltri2.Controls.Add(Me.edOppLead)
    Me.pnFiltri2.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnFiltri2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnFiltri2.Location = New System.Drawing.Point(0, 0)
    Me.pnFiltri2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnFiltri2.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnFiltri2.Name = "pnFiltri2"
    Me.pnFiltri2.NTSActiveTrasparency = True
    Me.pnFiltri2.Size = New System.Drawing.Size(428, 306)
    Me.pnFiltri2.TabIndex = 20
    Me.pnFiltri2.Text = "NtsPanel1"
    '
    'fmOppoStatus
    '
    Me.fmOppoStatus.AllowDrop = True
    Me.fmOppoStatus.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmOppoStatus.Appearance.Options.UseBackColor = True
    Me.fmOppoStatus.Controls.Add(Me.ckOppoStatusZ)
    Me.fmOppoStatus.Controls.Add(Me.ckOppoStatusC)
    Me.fmOppoStatus.Controls.Add(Me.ckOppoStatusS)
    Me.fmOppoStatus.Controls.Add(Me.ckOppoStatusO)
    Me.fmOppoStatus.Controls.Add(Me.ckOppoStatusA)
    Me.fmOppoStatus.Controls.Add(Me.ckOppoStatusD)
    Me.fmOppoStatus.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmOppoStatus.Location = New System.Drawing.Point(8, 200)
    Me.fmOppoStatus.Name = "fmOppoStatus"
    Me.fmOppoStatus.Size = New System.Drawing.Size(404, 97)
    Me.fmOppoStatus.TabIndex = 89
    Me.fmOppoStatus.Text = "Status"
    '
    'ckOppoStatusZ
    '
    Me.ckOppoStatusZ.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOppoStatusZ.Location = New System.Drawing.Point(215, 69)
    Me.ckOppoStatusZ.Name = "ckOppoStatusZ"
    Me.ckOppoStatusZ.NTSCheckValue = "S"
    Me.ckOppoStatusZ.NTSUnCheckValue = "N"
    Me.ckOppoStatusZ.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOppoStatusZ.Properties.Appearance.Options.UseBackColor = True
    Me.ckOppoStatusZ.Properties.AutoHeight = False
    Me.ckOppoStatusZ.Properties.Caption = "Chiuso per abbandono"
    Me.ckOppoStatusZ.Size = New System.Drawing.Size(136, 19)
    Me.ckOppoStatusZ.TabIndex = 45
    '
    'ckOppoStatusC
    '
    Me.ckOppoStatusC.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOppoStatusC.Location = New System.Drawing.Point(215, 46)
    Me.ckOppoStatusC.Name = "ckOppoStatusC"
    Me.ckOppoStatusC.NTSCheckValue = "S"
    Me.ckOppoStatusC.NTSUnCheckValue = "N"
    Me.ckOppoStatusC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOppoStatusC.Properties.Appearance.Options.UseBackColor = True
    Me.ckOppoStatusC.Properties.AutoHeight = False
    Me.ckOppoStatusC.Properties.Caption = "Chiuso con successo"
    Me.ckOppoStatusC.Size = New System.Drawing.Size(127, 19)
    Me.ckOppoStatusC.TabIndex = 44
    '
    'ckOppoStatusS
    '
    Me.ckOppoStatusS.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOppoStatusS.Location = New System.Drawing.Point(215, 23)
    Me.ckOppoStatusS.Name = "ckOppoStatusS"
    Me.ckOppoStatusS.NTSCheckValue = "S"
    Me.ckOppoStatusS.NTSUnCheckValue = "N"
    Me.ckOppoStatusS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOppoStatusS.Properties.Appearance.Options.UseBackColor = True
    Me.ckOppoStatusS.Properties.AutoHeight = False
    Me.ckOppoStatusS.Properties.Caption = "Sospeso/da riprendere"
    Me.ckOppoStatusS.Size = New System.Drawing.Size(136, 19)
    Me.ckOppoStatusS.TabIndex = 43
    '
    'ckOppoStatusO
    '
    Me.ckOppoStatusO.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOppoStatusO.Location = New System.Drawing.Point(14, 73)
    Me.ckOppoStatusO.Name = "ckOppoStatusO"
    Me.ckOppoStatusO.NTSCheckValue = "S"
    Me.ckOppoStatusO.NTSUnCheckValue = "N"
    Me.ckOppoStatusO.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOppoStatusO.Properties.Appearance.Options.UseBackColor = True
    Me.ckOppoStatusO.Properties.AutoHeight = False
    Me.ckOppoStatusO.Properties.Caption = "Sospeso/in attesa di risposta"
    Me.ckOppoStatusO.Size = New System.Drawing.Size(168, 19)
    Me.ckOppoStatusO.TabIndex = 42
    '
    'ckOppoStatusA
    '
    Me.ckOppoStatusA.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOppoStatusA.Location = New System.Drawing.Point(14, 48)
    Me.ckOppoStatusA.Name = "ckOppoStatusA"
    Me.ckOppoStatusA.NTSCheckValue = "S"
    Me.ckOppoStatusA.NTSUnCheckValue = "N"
    Me.ckOppoStatusA.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOppoStatusA.Properties.Appearance.Options.UseBackColor = True
    Me.ckOppoStatusA.Properties.AutoHeight = False
    Me.ckOppoStatusA.Properties.Caption = "Aperto/da trattare"
    Me.ckOppoStatusA.Size = New System.Drawing.Size(123, 19)
    Me.ckOppoStatusA.TabIndex = 41
    '
    'ckOppoStatusD
    '
    Me.ckOppoStatusD.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOppoStatusD.Location = New System.Drawing.Point(14, 23)
    Me.ckOppoStatusD.Name = "ckOppoStatusD"
    Me.ckOppoStatusD.NTSCheckValue = "S"
    Me.ckOppoStatusD.NTSUnCheckValue = "N"
    Me.ckOppoStatusD.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOppoStatusD.Properties.Appearance.Options.UseBackColor = True
    Me.ckOppoStatusD.Properties.AutoHeight = False
    Me.ckOppoStatusD.Properties.Caption = "Da verificare"
    Me.ckOppoStatusD.Size = New System.Drawing.Size(85, 19)
    Me.ckOppoStatusD.TabIndex = 40
    '
    'lbOppDataAcreaz
    '
    Me.lbOppDataAcreaz.AutoSize = True
    Me.lbOppDataAcreaz.BackColor = System.Drawing.Color.Transparent
    Me.lbOppDataAcreaz.Location = New System.Drawing.Point(4, 107)
    Me.lbOppDataAcreaz.Name = "lbOppDataAcreaz"
    Me.lbOppDataAcreaz.NTSDbField = ""
    Me.lbOppDataAcreaz.Size = New System.Drawing.Size(39, 13)
    Me.lbOppDataAcreaz.TabIndex = 39
    Me.lbOppDataAcreaz.Text = "A data"
    Me.lbOppDataAcreaz.Tooltip = ""
    Me.lbOppDataAcreaz.UseMnemonic = False
    '
    'edOppDataAcreaz
    '
    Me.edOppDataAcreaz.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppDataAcreaz.EditValue = "31/12/2099"
    Me.edOppDataAcreaz.Location = New System.Drawing.Point(159, 104)
    Me.edOppDataAcreaz.Name = "edOppDataAcreaz"
    Me.edOppDataAcreaz.NTSDbField = ""
    Me.edOppDataAcreaz.NTSForzaVisZoom = False
    Me.edOppDataAcreaz.NTSOldValue = ""
    Me.edOppDataAcreaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppDataAcreaz.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppDataAcreaz.Properties.AutoHeight = False
    Me.edOppDataAcreaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppDataAcreaz.Properties.MaxLength = 65536
    Me.edOppDataAcreaz.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppDataAcreaz.Size = New System.Drawing.Size(94, 20)
    Me.edOppDataAcreaz.TabIndex = 38
    Me.edOppDataAcreaz.TextData = New Date(2099, 12, 31, 0, 0, 0, 0)
    '
    'edOppDataDacreaz
    '
    Me.edOppDataDacreaz.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppDataDacreaz.EditValue = "01/01/1900"
    Me.edOppDataDacreaz.Location = New System.Drawing.Point(159, 80)
    Me.edOppDataDacreaz.Name = "edOppDataDacreaz"
    Me.edOppDataDacreaz.NTSDbField = ""
    Me.edOppDataDacreaz.NTSForzaVisZoom = False
    Me.edOppDataDacreaz.NTSOldValue = ""
    Me.edOppDataDacreaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppDataDacreaz.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppDataDacreaz.Properties.AutoHeight = False
    Me.edOppDataDacreaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppDataDacreaz.Properties.MaxLength = 65536
    Me.edOppDataDacreaz.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppDataDacreaz.Size = New System.Drawing.Size(94, 20)
    Me.edOppDataDacreaz.TabIndex = 37
    Me.edOppDataDacreaz.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'lbOppDataDacreaz
    '
    Me.lbOppDataDacreaz.AutoSize = True
    Me.lbOppDataDacreaz.BackColor = System.Drawing.Color.Transparent
    Me.lbOppDataDacreaz.Location = New System.Drawing.Point(4, 83)
    Me.lbOppDataDacreaz.Name = "lbOppDataDacreaz"
    Me.lbOppDataDacreaz.NTSDbField = ""
    Me.lbOppDataDacreaz.Size = New System.Drawing.Size(45, 13)
    Me.lbOppDataDacreaz.TabIndex = 36
    Me.lbOppDataDacreaz.Text = "Da data"
    Me.lbOppDataDacreaz.Tooltip = ""
    Me.lbOppDataDacreaz.UseMnemonic = False
    '
    'lbOppDataA
    '
    Me.lbOppDataA.AutoSize = True
    Me.lbOppDataA.BackColor = System.Drawing.Color.Transparent
    Me.lbOppDataA.Location = New System.Drawing.Point(4, 155)
    Me.lbOppDataA.Name = "lbOppDataA"
    Me.lbOppDataA.NTSDbField = ""
    Me.lbOppDataA.Size = New System.Drawing.Size(141, 13)
    Me.lbOppDataA.TabIndex = 35
    Me.lbOppDataA.Text = "A data chiusura trattatativa"
    Me.lbOppDataA.Tooltip = ""
    Me.lbOppDataA.UseMnemonic = False
    '
    'edOppDataA
    '
    Me.edOppDataA.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppDataA.EditValue = "31/12/2099"
    Me.edOppDataA.Location = New System.Drawing.Point(159, 152)
    Me.edOppDataA.Name = "edOppDataA"
    Me.edOppDataA.NTSDbField = ""
    Me.edOppDataA.NTSForzaVisZoom = False
    Me.edOppDataA.NTSOldValue = ""
    Me.edOppDataA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppDataA.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppDataA.Properties.AutoHeight = False
    Me.edOppDataA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppDataA.Properties.MaxLength = 65536
    Me.edOppDataA.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppDataA.Size = New System.Drawing.Size(94, 20)
    Me.edOppDataA.TabIndex = 34
    Me.edOppDataA.TextData = New Date(2099, 12, 31, 0, 0, 0, 0)
    '
    'edOppDataDa
    '
    Me.edOppDataDa.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppDataDa.EditValue = "01/01/1900"
    Me.edOppDataDa.Location = New System.Drawing.Point(159, 128)
    Me.edOppDataDa.Name = "edOppDataDa"
    Me.edOppDataDa.NTSDbField = ""
    Me.edOppDataDa.NTSForzaVisZoom = False
    Me.edOppDataDa.NTSOldValue = ""
    Me.edOppDataDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppDataDa.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppDataDa.Properties.AutoHeight = False
    Me.edOppDataDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppDataDa.Properties.MaxLength = 65536
    Me.edOppDataDa.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppDataDa.Size = New System.Drawing.Size(94, 20)
    Me.edOppDataDa.TabIndex = 33
    Me.edOppDataDa.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'lbOppDataDa
    '
    Me.lbOppDataDa.AutoSize = True
    Me.lbOppDataDa.BackColor = System.Drawing.Color.Transparent
    Me.lbOppDataDa.Location = New System.Drawing.Point(4, 131)
    Me.lbOppDataDa.Name = "lbOppDataDa"
    Me.lbOppDataDa.NTSDbField = ""
    Me.lbOppDataDa.Size = New System.Drawing.Size(147, 13)
    Me.lbOppDataDa.TabIndex = 32
    Me.lbOppDataDa.Text = "Da data chiusura trattatativa"
    Me.lbOppDataDa.Tooltip = ""
    Me.lbOppDataDa.UseMnemonic = False
    '
    'edOppOggetto
    '
    Me.edOppOggetto.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppOggetto.EditValue = ""
    Me.edOppOggetto.Location = New System.Drawing.Point(92, 8)
    Me.edOppOggetto.Name = "edOppOggetto"
    Me.edOppOggetto.NTSDbField = ""
    Me.edOppOggetto.NTSForzaVisZoom = False
    Me.edOppOggetto.NTSOldValue = ""
    Me.edOppOggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppOggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppOggetto.Properties.AutoHeight = False
    Me.edOppOggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppOggetto.Properties.MaxLength = 65536
    Me.edOppOggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppOggetto.Size = New System.Drawing.Size(320, 20)
    Me.edOppOggetto.TabIndex = 31
    Me.edOppOggetto.TextStr = ""
    '
    'edOppArticolo
    '
    Me.edOppArticolo.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppArticolo.EditValue = ""
    Me.edOppArticolo.Location = New System.Drawing.Point(159, 32)
    Me.edOppArticolo.Name = "edOppArticolo"
    Me.edOppArticolo.NTSDbField = ""
    Me.edOppArticolo.NTSForzaVisZoom = False
    Me.edOppArticolo.NTSOldValue = ""
    Me.edOppArticolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppArticolo.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppArticolo.Properties.AutoHeight = False
    Me.edOppArticolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppArticolo.Properties.MaxLength = 65536
    Me.edOppArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppArticolo.Size = New System.Drawing.Size(94, 20)
    Me.edOppArticolo.TabIndex = 30
    Me.edOppArticolo.TextStr = ""
    '
    'lbOppOggetto
    '
    Me.lbOppOggetto.AutoSize = True
    Me.lbOppOggetto.BackColor = System.Drawing.Color.Transparent
    Me.lbOppOggetto.Location = New System.Drawing.Point(5, 11)
    Me.lbOppOggetto.Name = "lbOppOggetto"
    Me.lbOppOggetto.NTSDbField = ""
    Me.lbOppOggetto.Size = New System.Drawing.Size(47, 13)
    Me.lbOppOggetto.TabIndex = 29
    Me.lbOppOggetto.Text = "Oggetto"
    Me.lbOppOggetto.Tooltip = ""
    Me.lbOppOggetto.UseMnemonic = False
    '
    'lbArticolo
    '
    Me.lbArticolo.AutoSize = True
    Me.lbArticolo.BackColor = System.Drawing.Color.Transparent
    Me.lbArticolo.Location = New System.Drawing.Point(4, 35)
    Me.lbArticolo.Name = "lbArticolo"
    Me.lbArticolo.NTSDbField = ""
    Me.lbArticolo.Size = New System.Drawing.Size(43, 13)
    Me.lbArticolo.TabIndex = 28
    Me.lbArticolo.Text = "Articolo"
    Me.lbArticolo.Tooltip = ""
    Me.lbArticolo.UseMnemonic = False
    '
    'lbOppConcorrente
    '
    Me.lbOppConcorrente.AutoSize = True
    Me.lbOppConcorrente.BackColor = System.Drawing.Color.Transparent
    Me.lbOppConcorrente.Location = New System.Drawing.Point(4, 179)
    Me.lbOppConcorrente.Name = "lbOppConcorrente"
    Me.lbOppConcorrente.NTSDbField = ""
    Me.lbOppConcorrente.Size = New System.Drawing.Size(67, 13)
    Me.lbOppConcorrente.TabIndex = 16
    Me.lbOppConcorrente.Text = "Concorrente"
    Me.lbOppConcorrente.Tooltip = ""
    Me.lbOppConcorrente.UseMnemonic = False
    '
    'edOppConcorrente
    '
    Me.edOppConcorrente.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOppConcorrente.EditValue = "0"
    Me.edOppConcorrente.Location = New System.Drawing.Point(159, 176)
    Me.edOppConcorrente.Name = "edOppConcorrente"
    Me.edOppConcorrente.NTSDbField = ""
    Me.edOppConcorrente.NTSFormat = "0"
    Me.edOppConcorrente.NTSForzaVisZoom = False
    Me.edOppConcorrente.NTSOldValue = ""
    Me.edOppConcorrente.Properties.Appearance.Options.UseTextOptions = True
    Me.edOppConcorrente.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edOppConcorrente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOppConcorrente.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOppConcorrente.Properties.AutoHeight = False
    Me.edOppConcorrente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOppConcorrente.Properties.MaxLength = 65536
    Me.edOppConcorrente.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOppConcorrente.Size = New System.Drawing.Size(94, 20)
    Me.edOppConcorrente.TabIndex = 14
    Me.edOppConcorrente.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edOppConcorrente.TextInt = 0
    '
    'NtsTabPage4
    '
    Me.NtsTabPage4.AllowDrop = True
    Me.NtsTabPage4.Controls.Add(Me.pnFiltri3)
    Me.NtsTabPage4.Enable = True
    Me.NtsTabPage4.Name = "NtsTabPage4"
    Me.NtsTabPage4.Size = New System.Drawing.Size(428, 306)
    Me.NtsTabPage4.Text = "Attività"
    '
    'pnFiltri3
    '
    Me.pnFiltri3.AllowDrop = True
    Me.pnFiltri3.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnFiltri3.Appearance.Options.UseBackColor = True
    Me.pnFiltri3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnFiltri3.Controls.Add(Me.lbCractCampagna)
    Me.pnFiltri3.Controls.Add(Me.edCractCampagna)
    Me.pnFiltri3.Controls.Add(Me.cbCractPartecipa)
    Me.pnFiltri3.Controls.Add(Me.lbCractPartecipa)
    Me.pnFiltri3.Controls.Add(Me.lbCractDtesecA)
    Me.pnFiltri3.Controls.Add(Me.edCractDtesecA)
    Me.pnFiltri3.Controls.Add(Me.edCractDtesecDa)
    Me.pnFiltri3.Controls.Add(Me.lbCractDtesecDa)
    Me.pnFiltri3.Controls.Add(Me.edCractTipatt)
    Me.pnFiltri3.Controls.Add(Me.lbCractDtprevA)
    Me.pnFiltri3.Controls.Add(Me.edCractDtprevA)
    Me.pnFiltri3.Controls.Add(Me.edCractDtprevDa)
    Me.pnFiltri3.Controls.Add(Me.lbCractDtprevDa)
    Me.pnFiltri3.Controls.Add(Me.edCractOggetto)
    Me.pnFiltri3.Controls.Add(Me.lbCractOggetto)
    Me.pnFiltri3.Controls.Add(Me.lbCractTipatt)
    Me.pnFiltri3.Controls.Add(Me.lbCractStatus)
    Me.pnFiltri3.Controls.Add(Me.cbCractStatus)
    Me.pnFiltri3.Controls.Add(Me.lbCractLead)
    Me.pnFiltri3.Controls.Add(Me.edCractLead)
    Me.pnFiltri3.Controls.Add(Me.lbCractOpportun)
    Me.pnFiltri3.Controls.Add(Me.edCractOpportun)
    Me.pnFiltri3.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnFiltri3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnFiltri3.Location = New System.Drawing.Point(0, 0)
    Me.pnFiltri3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnFiltri3.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnFiltri3.Name = "pnFiltri3"
    Me.pnFiltri3.NTSActiveTrasparency = True
    Me.pnFiltri3.Size = New System.Drawing.Size(428, 306)
    Me.pnFiltri3.TabIndex = 20
    Me.pnFiltri3.Text = "NtsPanel1"
    '
    'lbCractCampagna
    '
    Me.lbCractCampagna.AutoSize = True
    Me.lbCractCampagna.BackColor = System.Drawing.Color.Transparent
    Me.lbCractCampagna.Location = New System.Drawing.Point(5, 139)
    Me.lbCractCampagna.Name = "lbCractCampagna"
    Me.lbCractCampagna.NTSDbField = ""
    Me.lbCractCampagna.Size = New System.Drawing.Size(58, 13)
    Me.lbCractCampagna.TabIndex = 76
    Me.lbCractCampagna.Text = "Campagna"
    Me.lbCractCampagna.Tooltip = ""
    Me.lbCractCampagna.UseMnemonic = False
    '
    'edCractCampagna
    '
    Me.edCractCampagna.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCractCampagna.EditValue = "0"
    Me.edCractCampagna.Location = New System.Drawing.Point(92, 136)
    Me.edCractCampagna.Name = "edCractCampagna"
    Me.edCractCampagna.NTSDbField = ""
    Me.edCractCampagna.NTSFormat = "0"
    Me.edCractCampagna.NTSForzaVisZoom = False
    Me.edCractCampagna.NTSOldValue = ""
    Me.edCractCampagna.Properties.Appearance.Options.UseTextOptions = True
    Me.edCractCampagna.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edCractCampagna.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCractCampagna.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCractCampagna.Properties.AutoHeight = False
    Me.edCractCampagna.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCractCampagna.Properties.MaxLength = 65536
    Me.edCractCampagna.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCractCampagna.Size = New System.Drawing.Size(94, 20)
    Me.edCractCampagna.TabIndex = 75
    Me.edCractCampagna.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edCractCampagna.TextInt = 0
    '
    'cbCractPartecipa
    '
    Me.cbCractPartecipa.Cursor = System.Windows.Forms.Cursors.Default
    Me.cbCractPartecipa.DataSource = Nothing
    Me.cbCractPartecipa.DisplayMember = ""
    Me.cbCractPartecipa.Location = New System.Drawing.Point(92, 266)
    Me.cbCractPartecipa.Name = "cbCractPartecipa"
    Me.cbCractPartecipa.NTSDbField = ""
    Me.cbCractPartecipa.Properties.AutoHeight = False
    Me.cbCractPartecipa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbCractPartecipa.Properties.DropDownRows = 30
    Me.cbCractPartecipa.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cbCractPartecipa.SelectedValue = ""
    Me.cbCractPartecipa.Size = New System.Drawing.Size(164, 20)
    Me.cbCractPartecipa.TabIndex = 54
    Me.cbCractPartecipa.ValueMember = ""
    '
    'lbCractPartecipa
    '
    Me.lbCractPartecipa.AutoSize = True
    Me.lbCractPartecipa.BackColor = System.Drawing.Color.Transparent
    Me.lbCractPartecipa.Location = New System.Drawing.Point(5, 269)
    Me.lbCractPartecipa.Name = "lbCractPartecipa"
    Me.lbCractPartecipa.NTSDbField = ""
    Me.lbCractPartecipa.Size = New System.Drawing.Size(52, 13)
    Me.lbCractPartecipa.TabIndex = 53
    Me.lbCractPartecipa.Text = "Partecipa"
    Me.lbCractPartecipa.Tooltip = ""
    Me.lbCractPartecipa.UseMnemonic = False
    '
    'lbCractDtesecA
    '
    Me.lbCractDtesecA.AutoSize = True
    Me.lbCractDtesecA.BackColor = System.Drawing.Color.Transparent
    Me.lbCractDtesecA.Location = New System.Drawing.Point(5, 243)
    Me.lbCractDtesecA.Name = "lbCractDtesecA"
    Me.lbCractDtesecA.NTSDbField = ""
    Me.lbCractDtesecA.Size = New System.Drawing.Size(79, 13)
    Me.lbCractDtesecA.TabIndex = 52
    Me.lbCractDtesecA.Text = "A data esecuz."
    Me.lbCractDtesecA.Tooltip = ""
    Me.lbCractDtesecA.UseMnemonic = False
    '
    'edCractDtesecA
    '
    Me.edCractDtesecA.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCractDtesecA.EditValue = "31/12/2099"
    Me.edCractDtesecA.Location = New System.Drawing.Point(92, 240)
    Me.edCractDtesecA.Name = "edCractDtesecA"
    Me.edCractDtesecA.NTSDbField = ""
    Me.edCractDtesecA.NTSForzaVisZoom = False
    Me.edCractDtesecA.NTSOldValue = ""
    Me.edCractDtesecA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCractDtesecA.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCractDtesecA.Properties.AutoHeight = False
    Me.edCractDtesecA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCractDtesecA.Properties.MaxLength = 65536
    Me.edCractDtesecA.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCractDtesecA.Size = New System.Drawing.Size(94, 20)
    Me.edCractDtesecA.TabIndex = 51
    Me.edCractDtesecA.TextData = New Date(2099, 12, 31, 0, 0, 0, 0)
    '
    'edCractDtesecDa
    '
    Me.edCractDtesecDa.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCractDtesecDa.EditValue = "01/01/1900"
    Me.edCractDtesecDa.Location = New System.Drawing.Point(92, 214)
    Me.edCractDtesecDa.Name = "edCractDtesecDa"
    Me.edCractDtesecDa.NTSDbField = ""
    Me.edCractDtesecDa.NTSForzaVisZoom = False
    Me.edCractDtesecDa.NTSOldValue = ""
    Me.edCractDtesecDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCractDtesecDa.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCractDtesecDa.Properties.AutoHeight = False
    Me.edCractDtesecDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCractDtesecDa.Properties.MaxLength = 65536
    Me.edCractDtesecDa.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCractDtesecDa.Size = New System.Drawing.Size(94, 20)
    Me.edCractDtesecDa.TabIndex = 50
    Me.edCractDtesecDa.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'lbCractDtesecDa
    '
    Me.lbCractDtesecDa.AutoSize = True
    Me.lbCractDtesecDa.BackColor = System.Drawing.Color.Transparent
    Me.lbCractDtesecDa.Location = New System.Drawing.Point(5, 217)
    Me.lbCractDtesecDa.Name = "lbCractDtesecDa"
    Me.lbCractDtesecDa.NTSDbField = ""
    Me.lbCractDtesecDa.Size = New System.Drawing.Size(85, 13)
    Me.lbCractDtesecDa.TabIndex = 49
    Me.lbCractDtesecDa.Text = "Da data esecuz."
    Me.lbCractDtesecDa.Tooltip = ""
    Me.lbCractDtesecDa.UseMnemonic = False
    '
    'edCractTipatt
    '
    Me.edCractTipatt.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCractTipatt.EditValue = "0"
    Me.edCractTipatt.Location = New System.Drawing.Point(92, 58)
    Me.edCractTipatt.Name = "edCractTipatt"
    Me.edCractTipatt.NTSDbField = ""
    Me.edCractTipatt.NTSFormat = "0"
    Me.edCractTipatt.NTSForzaVisZoom = False
    Me.edCractTipatt.NTSOldValue = ""
    Me.edCractTipatt.Properties.Appearance.Options.UseTextOptions = True
    Me.edCractTipatt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edCractTipatt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCractTipatt.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCractTipatt.Properties.AutoHeight = False
    Me.edCractTipatt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCractTipatt.Properties.MaxLength = 65536
    Me.edCractTipatt.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCractTipatt.Size = New System.Drawing.Size(94, 20)
    Me.edCractTipatt.TabIndex = 48
    Me.edCractTipatt.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edCractTipatt.TextInt = 0
    '
    'lbCractDtprevA
    '
    Me.lbCractDtprevA.AutoSize = True
    Me.lbCractDtprevA.BackColor = System.Drawing.Color.Transparent
    Me.lbCractDtprevA.Location = New System.Drawing.Point(5, 191)
    Me.lbCractDtprevA.Name = "lbCractDtprevA"
    Me.lbCractDtprevA.NTSDbField = ""
    Me.lbCractDtprevA.Size = New System.Drawing.Size(81, 13)
    Me.lbCractDtprevA.TabIndex = 47
    Me.lbCractDtprevA.Text = "A data prevista"
    Me.lbCractDtprevA.Tooltip = ""
    Me.lbCractDtprevA.UseMnemonic = False
    '
    'edCractDtprevA
    '
    Me.edCractDtprevA.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCractDtprevA.EditValue = "31/12/2099"
    Me.edCractDtprevA.Location = New System.Drawing.Point(92, 188)
    Me.edCractDtprevA.Name = "edCractDtprevA"
    Me.edCractDtprevA.NTSDbField = ""
    Me.edCractDtprevA.NTSForzaVisZoom = False
    Me.edCractDtprevA.NTSOldValue = ""
    Me.edCractDtprevA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCractDtprevA.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCractDtprevA.Properties.AutoHeight = False
    Me.edCractDtprevA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCractDtprevA.Properties.MaxLength = 65536
    Me.edCractDtprevA.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCractDtprevA.Size = New System.Drawing.Size(94, 20)
    Me.edCractDtprevA.TabIndex = 46
    Me.edCractDtprevA.TextData = New Date(2099, 12, 31, 0, 0, 0, 0)
    '
    'edCractDtprevDa
    '
    Me.edCractDtprevDa.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCractDtprevDa.EditValue = "01/01/1900"
    Me.edCractDtprevDa.Location = New System.Drawing.Point(92, 162)
    Me.edCractDtprevDa.Name = "edCractDtprevDa"
    Me.edCractDtprevDa.NTSDbField = ""
    Me.edCractDtprevDa.NTSForzaVisZoom = False
    Me.edCractDtprevDa.NTSOldValue = ""
    Me.edCractDtprevDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCractDtprevDa.Properties.AppearanceDisabled.Options.UseForeColor = True
  End Sub

#End Region

End Class
