Partial Class FRMORGSOR_F
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMORGSOR_F))
        Me.edEt_datapag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datapag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datapag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datapag.Properties.AutoHeight = False
        Me.edEt_datapag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datapag.Properties.MaxLength = 65536
        Me.edEt_datapag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datapag.Size = New System.Drawing.Size(94, 20)
        Me.edEt_datapag.TabIndex = 49
        Me.edEt_scopag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scopag.Location = New System.Drawing.Point(96, 69)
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
        Me.edEt_scopag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scopag.Properties.MaxLength = 65536
        Me.edEt_scopag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopag.Size = New System.Drawing.Size(53, 20)
        Me.edEt_scopag.TabIndex = 48
        Me.edEt_listino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_listino.Location = New System.Drawing.Point(96, 25)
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
        Me.edEt_listino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_listino.Properties.MaxLength = 65536
        Me.edEt_listino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_listino.Size = New System.Drawing.Size(53, 20)
        Me.edEt_listino.TabIndex = 46
        Me.edEt_codpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codpaga.Location = New System.Drawing.Point(96, 47)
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
        Me.edEt_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codpaga.Properties.MaxLength = 65536
        Me.edEt_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codpaga.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codpaga.TabIndex = 47
        Me.lbEt_listino.AutoSize = True
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(6, 28)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSDbField = ""
        Me.lbEt_listino.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_listino.TabIndex = 1
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.Tooltip = ""
        Me.lbEt_listino.UseMnemonic = False
        Me.lbEt_codpaga.AutoSize = True
        Me.lbEt_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codpaga.Location = New System.Drawing.Point(6, 50)
        Me.lbEt_codpaga.Name = "lbEt_codpaga"
        Me.lbEt_codpaga.NTSDbField = ""
        Me.lbEt_codpaga.Size = New System.Drawing.Size(61, 13)
        Me.lbEt_codpaga.TabIndex = 2
        Me.lbEt_codpaga.Text = "Pagamento"
        Me.lbEt_codpaga.Tooltip = ""
        Me.lbEt_codpaga.UseMnemonic = False
        Me.lbEt_scopag.AutoSize = True
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(5, 72)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSDbField = ""
        Me.lbEt_scopag.Size = New System.Drawing.Size(79, 13)
        Me.lbEt_scopag.TabIndex = 3
        Me.lbEt_scopag.Text = "Sconto Pagam."
        Me.lbEt_scopag.Tooltip = ""
        Me.lbEt_scopag.UseMnemonic = False
        Me.lbEt_datapag.AutoSize = True
        Me.lbEt_datapag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datapag.Location = New System.Drawing.Point(220, 72)
        Me.lbEt_datapag.Name = "lbEt_datapag"
        Me.lbEt_datapag.NTSDbField = ""
        Me.lbEt_datapag.Size = New System.Drawing.Size(101, 13)
        Me.lbEt_datapag.TabIndex = 4
        Me.lbEt_datapag.Text = "Data 1° pagamento"
        Me.lbEt_datapag.Tooltip = ""
        Me.lbEt_datapag.UseMnemonic = False
        Me.lbScontiTesta.AutoSize = True
        Me.lbScontiTesta.BackColor = System.Drawing.Color.Transparent
        Me.lbScontiTesta.Location = New System.Drawing.Point(220, 28)
        Me.lbScontiTesta.Name = "lbScontiTesta"
        Me.lbScontiTesta.NTSDbField = ""
        Me.lbScontiTesta.Size = New System.Drawing.Size(77, 13)
        Me.lbScontiTesta.TabIndex = 7
        Me.lbScontiTesta.Text = "Sconti generali"
        Me.lbScontiTesta.Tooltip = ""
        Me.lbScontiTesta.UseMnemonic = False
        Me.pnDatiTesta1.AllowDrop = True
        Me.pnDatiTesta1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta1.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta1.Controls.Add(Me.lbet_datdoc)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.edet_datdoc)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_conto)
        Me.pnDatiTesta1.Controls.Add(Me.ckEt_flevas)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_conto)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_conto)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.ckEt_flstam)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.cbEt_blocco)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_riferim)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_riferim)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_codagen)
        Me.pnDatiTesta1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnDatiTesta1.Location = New System.Drawing.Point(0, 0)
        Me.pnDatiTesta1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta1.Name = "pnDatiTesta1"
        Me.pnDatiTesta1.NTSActiveTrasparency = True
        Me.pnDatiTesta1.Size = New System.Drawing.Size(569, 169)
        Me.pnDatiTesta1.TabIndex = 68
        Me.ckEt_flevas.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flevas.Location = New System.Drawing.Point(479, 147)
        Me.ckEt_flevas.Name = "ckEt_flevas"
        Me.ckEt_flevas.NTSCheckValue = "S"
        Me.ckEt_flevas.NTSUnCheckValue = "N"
        Me.ckEt_flevas.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flevas.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flevas.Properties.AutoHeight = False
        Me.ckEt_flevas.Properties.Caption = "Evaso"
        Me.ckEt_flevas.Size = New System.Drawing.Size(55, 19)
        Me.ckEt_flevas.TabIndex = 5
        Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobf.Location = New System.Drawing.Point(149, 79)
        Me.lbXx_tipobf.Name = "lbXx_tipobf"
        Me.lbXx_tipobf.NTSDbField = ""
        Me.lbXx_tipobf.Size = New System.Drawing.Size(414, 20)
        Me.lbXx_tipobf.TabIndex = 49
        Me.lbXx_tipobf.Tooltip = ""
        Me.lbXx_tipobf.UseMnemonic = False
        Me.ckEt_flstam.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flstam.Location = New System.Drawing.Point(479, 127)
        Me.ckEt_flstam.Name = "ckEt_flstam"
        Me.ckEt_flstam.NTSCheckValue = "S"
        Me.ckEt_flstam.NTSUnCheckValue = "N"
        Me.ckEt_flstam.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flstam.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flstam.Properties.AutoHeight = False
        Me.ckEt_flstam.Properties.Caption = "Stampato"
        Me.ckEt_flstam.Size = New System.Drawing.Size(73, 19)
        Me.ckEt_flstam.TabIndex = 82
        Me.lbEt_tipobf.AutoSize = True
        Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_tipobf.Location = New System.Drawing.Point(5, 82)
        Me.lbEt_tipobf.Name = "lbEt_tipobf"
        Me.lbEt_tipobf.NTSDbField = ""
        Me.lbEt_tipobf.Size = New System.Drawing.Size(82, 13)
        Me.lbEt_tipobf.TabIndex = 0
        Me.lbEt_tipobf.Text = "Bolla/Fattura"
        Me.lbEt_tipobf.Tooltip = ""
        Me.lbEt_tipobf.UseMnemonic = False
        Me.edEt_tipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_tipobf.Location = New System.Drawing.Point(96, 79)
        Me.edEt_tipobf.Name = "edEt_tipobf"
        Me.edEt_tipobf.NTSDbField = ""
        Me.edEt_tipobf.NTSFormat = "0"
        Me.edEt_tipobf.NTSForzaVisZoom = False
        Me.edEt_tipobf.NTSOldValue = ""
        Me.edEt_tipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_tipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_tipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_tipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_tipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_tipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_tipobf.Properties.AutoHeight = False
        Me.edEt_tipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_tipobf.Properties.MaxLength = 65536
        Me.edEt_tipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_tipobf.Size = New System.Drawing.Size(52, 20)
        Me.edEt_tipobf.TabIndex = 47
        Me.cbEt_blocco.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_blocco.DataSource = Nothing
        Me.cbEt_blocco.DisplayMember = ""
        Me.cbEt_blocco.Location = New System.Drawing.Point(96, 123)
        Me.cbEt_blocco.Name = "cbEt_blocco"
        Me.cbEt_blocco.NTSDbField = ""
        Me.cbEt_blocco.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_blocco.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_blocco.Properties.AutoHeight = False
        Me.cbEt_blocco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cbEt_blocco.Properties.DropDownRows = 30
        Me.cbEt_blocco.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_blocco.SelectedValue = ""
        Me.cbEt_blocco.Size = New System.Drawing.Size(136, 20)
        Me.cbEt_blocco.TabIndex = 68
        Me.cbEt_blocco.ValueMember = ""
        Me.edEt_riferim.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferim.Location = New System.Drawing.Point(96, 101)
        Me.edEt_riferim.Name = "edEt_riferim"
        Me.edEt_riferim.NTSDbField = ""
        Me.edEt_riferim.NTSForzaVisZoom = False
        Me.edEt_riferim.NTSOldValue = ""
        Me.edEt_riferim.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferim.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferim.Properties.AutoHeight = False
        Me.edEt_riferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferim.Properties.MaxLength = 65536
        Me.edEt_riferim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferim.Size = New System.Drawing.Size(467, 20)
        Me.edEt_riferim.TabIndex = 57
        Me.lbEt_riferim.AutoSize = True
        Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferim.Location = New System.Drawing.Point(5, 104)
        Me.lbEt_riferim.Name = "lbEt_riferim"
        Me.lbEt_riferim.NTSDbField = ""
        Me.lbEt_riferim.Size = New System.Drawing.Size(58, 13)
        Me.lbEt_riferim.TabIndex = 4
        Me.lbEt_riferim.Text = "Riferimenti"
        Me.lbEt_riferim.Tooltip = ""
        Me.lbEt_riferim.UseMnemonic = False
        Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen.Location = New System.Drawing.Point(152, 145)
        Me.lbXx_codagen.Name = "lbXx_codagen"
        Me.lbXx_codagen.NTSDbField = ""
        Me.lbXx_codagen.Size = New System.Drawing.Size(321, 20)
        Me.lbXx_codagen.TabIndex = 50
        Me.lbXx_codagen.Tooltip = ""
        Me.lbXx_codagen.UseMnemonic = False
        Me.lbEt_codagen.AutoSize = True
        Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codagen.Location = New System.Drawing.Point(5, 149)
        Me.lbEt_codagen.Name = "lbEt_codagen"
        Me.lbEt_codagen.NTSDbField = ""
        Me.lbEt_codagen.Size = New System.Drawing.Size(42, 13)
        Me.lbEt_codagen.TabIndex = 1
        Me.lbEt_codagen.Text = "Agente"
        Me.lbEt_codagen.Tooltip = ""
        Me.lbEt_codagen.UseMnemonic = False
        Me.edEt_codagen.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen.Location = New System.Drawing.Point(96, 145)
        Me.edEt_codagen.Name = "edEt_codagen"
        Me.edEt_codagen.NTSDbField = ""
        Me.edEt_codagen.NTSFormat = "0"
        Me.edEt_codagen.NTSForzaVisZoom = False
        Me.edEt_codagen.NTSOldValue = ""
        Me.edEt_codagen.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codagen.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codagen.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codagen.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codagen.Properties.AutoHeight = False
        Me.edEt_codagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codagen.Properties.MaxLength = 65536
        Me.edEt_codagen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codagen.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codagen.TabIndex = 48
        Me.pnTestataSx.AllowDrop = True
        Me.pnTestataSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataSx.Appearance.Options.UseBackColor = True
        Me.pnTestataSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta2)
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta1)
        Me.pnTestataSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTestataSx.Location = New System.Drawing.Point(0, 0)
        Me.pnTestataSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataSx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataSx.Name = "pnTestataSx"
        Me.pnTestataSx.NTSActiveTrasparency = True
        Me.pnTestataSx.Size = New System.Drawing.Size(153, 384)
        Me.pnTestataSx.TabIndex = 0
        Me.cmdDatiTesta2.ImagePath = ""
        Me.cmdDatiTesta2.ImageText = ""
        Me.cmdDatiTesta2.Location = New System.Drawing.Point(8, 39)
        Me.cmdDatiTesta2.Name = "cmdDatiTesta2"
        Me.cmdDatiTesta2.NTSContextMenu = Nothing
        Me.cmdDatiTesta2.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta2.TabIndex = 123
        Me.cmdDatiTesta2.Text = "Altri dati Testata"
        Me.cmdDatiTesta1.ImagePath = ""
        Me.cmdDatiTesta1.ImageText = ""
        Me.cmdDatiTesta1.Location = New System.Drawing.Point(8, 5)
        Me.cmdDatiTesta1.Name = "cmdDatiTesta1"
        Me.cmdDatiTesta1.NTSContextMenu = Nothing
        Me.cmdDatiTesta1.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta1.TabIndex = 122
        Me.cmdDatiTesta1.Text = "Dati principali"
        Me.tsGsor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsGsor.Location = New System.Drawing.Point(0, 61)
        Me.tsGsor.Name = "tsGsor"
        Me.tsGsor.SelectedTabPage = Me.TabPage2
        Me.tsGsor.Size = New System.Drawing.Size(731, 414)
        Me.tsGsor.TabIndex = 45
        Me.tsGsor.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4})
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbMnuRecord, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStampaWord, Me.tlbStampaPdf, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbNuovoOrdineDaPrec, Me.tlbStampaEtichetteRiga, Me.tlbStampaEtichetteFinale, Me.tlbDatiContabiliSintetici, Me.tlbMnuFile, Me.tlbNoteRiga, Me.tlbApriConfiguratore, Me.tlbImpostaFileTerm, Me.tlbNumerazioni, Me.tlbTabBolli, Me.tlbRicalcolaColliQta, Me.tlbCopiaRiga, Me.tlbIncollaRiga, Me.tlbSeleziona, Me.tlbSelezDaTerm, Me.tlbImpCollegati, Me.tlbLavCollegate, Me.tlbApriDB, Me.tlbPrecMov, Me.tlbPrecOrd, Me.tlbSalvaCondPart, Me.tlbInsRiga, Me.tlbNavigazDoc, Me.tlbVisDettEvasione, Me.tlbApriOrdineCollegato, Me.tlbApriOffertaCollegata, Me.tlbSchedatrasporto, Me.tlbOrdinaRighe, Me.tlbOrdinaRigheRiga, Me.tlbOrdinaRigheCodiceArticolo, Me.tlbOrdinaRigheDescrizione, Me.tlbSalvanuovo, Me.tlbRiapriDopoSalva, Me.tlbImport, Me.tlbExport, Me.tlbSelectDeselect, Me.tlbDaLista, Me.tlbRiordinarighe, Me.tlbApriDocPrec, Me.tlbApriDocSucc, Me.tlbCancRigheSel, Me.tlbRicalcPrzScnPro})
        Me.NtsBarManager1.MaxItemId = 96
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocPrec, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuRecord), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaWord, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.GlyphPath = ""
        Me.tlbApri.Id = 1
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 2
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 4
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 5
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        Me.tlbApriDocPrec.Caption = "Passa a documento precedente"
        Me.tlbApriDocPrec.Glyph = CType(resources.GetObject("tlbApriDocPrec.Glyph"), System.Drawing.Image)
        Me.tlbApriDocPrec.GlyphPath = ""
        Me.tlbApriDocPrec.Id = 92
        Me.tlbApriDocPrec.Name = "tlbApriDocPrec"
        Me.tlbApriDocPrec.Visible = True
        Me.tlbApriDocSucc.Caption = "Passa a documento successivo"
        Me.tlbApriDocSucc.Glyph = CType(resources.GetObject("tlbApriDocSucc.Glyph"), System.Drawing.Image)
        Me.tlbApriDocSucc.GlyphPath = ""
        Me.tlbApriDocSucc.Id = 93
        Me.tlbApriDocSucc.Name = "tlbApriDocSucc"
        Me.tlbApriDocSucc.Visible = True
        Me.tlbRecordCancella.Caption = "Cancella riga"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.GlyphPath = ""
        Me.tlbRecordCancella.Id = 6
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4)
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        Me.tlbRecordRipristina.Caption = "Ripristina riga"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.GlyphPath = ""
        Me.tlbRecordRipristina.Id = 7
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        Me.tlbMnuFile.Caption = "&Testata"
        Me.tlbMnuFile.GlyphPath = ""
        Me.tlbMnuFile.Id = 24
        Me.tlbMnuFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovoOrdineDaPrec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDatiContabiliSintetici), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcPrzScnPro), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSchedatrasporto, True)})
        Me.tlbMnuFile.Name = "tlbMnuFile"
        Me.tlbMnuFile.Visible = True
        Me.tlbNuovoOrdineDaPrec.Caption = "Nuovo Ordine da precedente"
        Me.tlbNuovoOrdineDaPrec.GlyphPath = ""
        Me.tlbNuovoOrdineDaPrec.Id = 17
        Me.tlbNuovoOrdineDaPrec.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2)
        Me.tlbNuovoOrdineDaPrec.Name = "tlbNuovoOrdineDaPrec"
        Me.tlbNuovoOrdineDaPrec.Visible = True
        Me.tlbDatiContabiliSintetici.Caption = "Dati contabili sintetici"
        Me.tlbDatiContabiliSintetici.GlyphPath = ""
        Me.tlbDatiContabiliSintetici.Id = 23
        Me.tlbDatiContabiliSintetici.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.tlbDatiContabiliSintetici.Name = "tlbDatiContabiliSintetici"
        Me.tlbDatiContabiliSintetici.Visible = True
        Me.tlbNavigazDoc.Caption = "Navigazione documenti"
        Me.tlbNavigazDoc.GlyphPath = ""
        Me.tlbNavigazDoc.Id = 66
        Me.tlbNavigazDoc.Name = "tlbNavigazDoc"
        Me.tlbNavigazDoc.NTSIsCheckBox = False
        Me.tlbNavigazDoc.Visible = True
        Me.tlbRicalcPrzScnPro.Caption = "Ricalcola prezzi/sconti/provvigioni"
        Me.tlbRicalcPrzScnPro.GlyphPath = ""
        Me.tlbRicalcPrzScnPro.Id = 95
        Me.tlbRicalcPrzScnPro.Name = "tlbRicalcPrzScnPro"
        Me.tlbRicalcPrzScnPro.Visible = True
        Me.tlbSchedatrasporto.Caption = "Scheda di trasporto"
        Me.tlbSchedatrasporto.GlyphPath = ""
        Me.tlbSchedatrasporto.Id = 75
        Me.tlbSchedatrasporto.Name = "tlbSchedatrasporto"
        Me.tlbSchedatrasporto.NTSIsCheckBox = False
        Me.tlbSchedatrasporto.Visible = True
        Me.tlbMnuRecord.Caption = "&Menu Riga"
        Me.tlbMnuRecord.GlyphPath = ""
        Me.tlbMnuRecord.Id = 8
        Me.tlbMnuRecord.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecMov), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecOrd), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpCollegati, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLavCollegate), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSeleziona, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDettEvasione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaColliQta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaCondPart), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancRigheSel)})
        Me.tlbMnuRecord.Name = "tlbMnuRecord"
        Me.tlbMnuRecord.Visible = True
        Me.tlbPrecMov.Caption = "Mostra precedenti movimenti"
        Me.tlbPrecMov.GlyphPath = ""
        Me.tlbPrecMov.Id = 57
        Me.tlbPrecMov.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5)
        Me.tlbPrecMov.Name = "tlbPrecMov"
        Me.tlbPrecMov.NTSIsCheckBox = False
        Me.tlbPrecMov.Visible = True
        Me.tlbPrecOrd.Caption = "Mostra precedenti ordini"
        Me.tlbPrecOrd.GlyphPath = ""
        Me.tlbPrecOrd.Id = 58
        Me.tlbPrecOrd.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4)
        Me.tlbPrecOrd.Name = "tlbPrecOrd"
        Me.tlbPrecOrd.NTSIsCheckBox = False
        Me.tlbPrecOrd.Visible = True
        Me.tlbImpCollegati.Caption = "Impegni collegati"
        Me.tlbImpCollegati.GlyphPath = ""
        Me.tlbImpCollegati.Id = 53
        Me.tlbImpCollegati.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8)
        Me.tlbImpCollegati.Name = "tlbImpCollegati"
        Me.tlbImpCollegati.NTSIsCheckBox = False
        Me.tlbImpCollegati.Visible = True
        Me.tlbLavCollegate.Caption = "Lavorazioni collegate"
        Me.tlbLavCollegate.GlyphPath = ""
        Me.tlbLavCollegate.Id = 54
        Me.tlbLavCollegate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9)
        Me.tlbLavCollegate.Name = "tlbLavCollegate"
        Me.tlbLavCollegate.NTSIsCheckBox = False
        Me.tlbLavCollegate.Visible = True
        Me.tlbSeleziona.Caption = "SELEZIONA"
        Me.tlbSeleziona.GlyphPath = ""
        Me.tlbSeleziona.Id = 47
        Me.tlbSeleziona.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezDaTerm), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaLista), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbExport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelectDeselect)})
        Me.tlbSeleziona.Name = "tlbSeleziona"
        Me.tlbSeleziona.Visible = True
        Me.tlbSelezDaTerm.Caption = "Da terminale"
        Me.tlbSelezDaTerm.GlyphPath = ""
        Me.tlbSelezDaTerm.Id = 50
        Me.tlbSelezDaTerm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K)
        Me.tlbSelezDaTerm.Name = "tlbSelezDaTerm"
    End Sub


End Class
