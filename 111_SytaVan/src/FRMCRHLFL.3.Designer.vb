Partial Class FRMCRHLFL
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart2()
        Me.lbProvincia.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbProvincia.Location = New System.Drawing.Point(345, 275)
        Me.lbProvincia.Name = "lbProvincia"
        Me.lbProvincia.NTSDbField = ""
        Me.lbProvincia.Size = New System.Drawing.Size(33, 13)
        Me.lbProvincia.TabIndex = 646
        Me.lbProvincia.Text = "Prov."
        Me.lbProvincia.Tooltip = ""
        Me.lbProvincia.UseMnemonic = False
        'lbCittà
        Me.lbCittà.AutoSize = True
        Me.lbCittà.BackColor = System.Drawing.Color.Transparent
        Me.lbCittà.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbCittà.Location = New System.Drawing.Point(159, 275)
        Me.lbCittà.Name = "lbCittà"
        Me.lbCittà.NTSDbField = ""
        Me.lbCittà.Size = New System.Drawing.Size(30, 13)
        Me.lbCittà.TabIndex = 646
        Me.lbCittà.Text = "Città"
        Me.lbCittà.Tooltip = ""
        Me.lbCittà.UseMnemonic = False
        'lbCap
        Me.lbCap.AutoSize = True
        Me.lbCap.BackColor = System.Drawing.Color.Transparent
        Me.lbCap.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbCap.Location = New System.Drawing.Point(5, 278)
        Me.lbCap.Name = "lbCap"
        Me.lbCap.NTSDbField = ""
        Me.lbCap.Size = New System.Drawing.Size(27, 13)
        Me.lbCap.TabIndex = 646
        Me.lbCap.Text = "CAP"
        Me.lbCap.Tooltip = ""
        Me.lbCap.UseMnemonic = False
        'lbFax
        Me.lbFax.AutoSize = True
        Me.lbFax.BackColor = System.Drawing.Color.Transparent
        Me.lbFax.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFax.Location = New System.Drawing.Point(5, 251)
        Me.lbFax.Name = "lbFax"
        Me.lbFax.NTSDbField = ""
        Me.lbFax.Size = New System.Drawing.Size(25, 13)
        Me.lbFax.TabIndex = 646
        Me.lbFax.Text = "Fax"
        Me.lbFax.Tooltip = ""
        Me.lbFax.UseMnemonic = False
        'edPersCellulare
        Me.edPersCellulare.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersCellulare.EditValue = ""
        Me.edPersCellulare.Location = New System.Drawing.Point(83, 200)
        Me.edPersCellulare.Name = "edPersCellulare"
        Me.edPersCellulare.NTSDbField = ""
        Me.edPersCellulare.NTSForzaVisZoom = False
        Me.edPersCellulare.NTSOldValue = ""
        Me.edPersCellulare.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersCellulare.Properties.Appearance.Options.UseBackColor = True
        Me.edPersCellulare.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersCellulare.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersCellulare.Properties.AutoHeight = False
        Me.edPersCellulare.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersCellulare.Properties.MaxLength = 65536
        Me.edPersCellulare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersCellulare.Size = New System.Drawing.Size(335, 20)
        Me.edPersCellulare.TabIndex = 647
        Me.edPersCellulare.TextStr = ""
        'lbEmail
        Me.lbEmail.AutoSize = True
        Me.lbEmail.BackColor = System.Drawing.Color.Transparent
        Me.lbEmail.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbEmail.Location = New System.Drawing.Point(5, 227)
        Me.lbEmail.Name = "lbEmail"
        Me.lbEmail.NTSDbField = ""
        Me.lbEmail.Size = New System.Drawing.Size(31, 13)
        Me.lbEmail.TabIndex = 646
        Me.lbEmail.Text = "Email"
        Me.lbEmail.Tooltip = ""
        Me.lbEmail.UseMnemonic = False
        'edPersTelefono
        Me.edPersTelefono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersTelefono.EditValue = ""
        Me.edPersTelefono.Location = New System.Drawing.Point(83, 176)
        Me.edPersTelefono.Name = "edPersTelefono"
        Me.edPersTelefono.NTSDbField = ""
        Me.edPersTelefono.NTSForzaVisZoom = False
        Me.edPersTelefono.NTSOldValue = ""
        Me.edPersTelefono.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersTelefono.Properties.Appearance.Options.UseBackColor = True
        Me.edPersTelefono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersTelefono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersTelefono.Properties.AutoHeight = False
        Me.edPersTelefono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersTelefono.Properties.MaxLength = 65536
        Me.edPersTelefono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersTelefono.Size = New System.Drawing.Size(335, 20)
        Me.edPersTelefono.TabIndex = 647
        Me.edPersTelefono.TextStr = ""
        'lbCellulare
        Me.lbCellulare.AutoSize = True
        Me.lbCellulare.BackColor = System.Drawing.Color.Transparent
        Me.lbCellulare.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbCellulare.Location = New System.Drawing.Point(5, 203)
        Me.lbCellulare.Name = "lbCellulare"
        Me.lbCellulare.NTSDbField = ""
        Me.lbCellulare.Size = New System.Drawing.Size(48, 13)
        Me.lbCellulare.TabIndex = 646
        Me.lbCellulare.Text = "Cellulare"
        Me.lbCellulare.Tooltip = ""
        Me.lbCellulare.UseMnemonic = False
        'lbTelefono
        Me.lbTelefono.AutoSize = True
        Me.lbTelefono.BackColor = System.Drawing.Color.Transparent
        Me.lbTelefono.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbTelefono.Location = New System.Drawing.Point(5, 179)
        Me.lbTelefono.Name = "lbTelefono"
        Me.lbTelefono.NTSDbField = ""
        Me.lbTelefono.Size = New System.Drawing.Size(49, 13)
        Me.lbTelefono.TabIndex = 646
        Me.lbTelefono.Text = "Telefono"
        Me.lbTelefono.Tooltip = ""
        Me.lbTelefono.UseMnemonic = False
        'edPersReparto
        Me.edPersReparto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersReparto.EditValue = ""
        Me.edPersReparto.Location = New System.Drawing.Point(83, 128)
        Me.edPersReparto.Name = "edPersReparto"
        Me.edPersReparto.NTSDbField = ""
        Me.edPersReparto.NTSForzaVisZoom = False
        Me.edPersReparto.NTSOldValue = ""
        Me.edPersReparto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersReparto.Properties.Appearance.Options.UseBackColor = True
        Me.edPersReparto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersReparto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersReparto.Properties.AutoHeight = False
        Me.edPersReparto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersReparto.Properties.MaxLength = 65536
        Me.edPersReparto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersReparto.Size = New System.Drawing.Size(335, 20)
        Me.edPersReparto.TabIndex = 647
        Me.edPersReparto.TextStr = ""
        'lbStatusCommerciale
        Me.lbStatusCommerciale.AutoSize = True
        Me.lbStatusCommerciale.BackColor = System.Drawing.Color.Transparent
        Me.lbStatusCommerciale.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbStatusCommerciale.Location = New System.Drawing.Point(5, 156)
        Me.lbStatusCommerciale.Name = "lbStatusCommerciale"
        Me.lbStatusCommerciale.NTSDbField = ""
        Me.lbStatusCommerciale.Size = New System.Drawing.Size(74, 13)
        Me.lbStatusCommerciale.TabIndex = 646
        Me.lbStatusCommerciale.Text = "Status Comm."
        Me.lbStatusCommerciale.Tooltip = ""
        Me.lbStatusCommerciale.UseMnemonic = False
        'edPersDivisione
        Me.edPersDivisione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersDivisione.EditValue = ""
        Me.edPersDivisione.Location = New System.Drawing.Point(83, 104)
        Me.edPersDivisione.Name = "edPersDivisione"
        Me.edPersDivisione.NTSDbField = ""
        Me.edPersDivisione.NTSForzaVisZoom = False
        Me.edPersDivisione.NTSOldValue = ""
        Me.edPersDivisione.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersDivisione.Properties.Appearance.Options.UseBackColor = True
        Me.edPersDivisione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersDivisione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersDivisione.Properties.AutoHeight = False
        Me.edPersDivisione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersDivisione.Properties.MaxLength = 65536
        Me.edPersDivisione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersDivisione.Size = New System.Drawing.Size(335, 20)
        Me.edPersDivisione.TabIndex = 647
        Me.edPersDivisione.TextStr = ""
        'lbReparto
        Me.lbReparto.AutoSize = True
        Me.lbReparto.BackColor = System.Drawing.Color.Transparent
        Me.lbReparto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbReparto.Location = New System.Drawing.Point(5, 131)
        Me.lbReparto.Name = "lbReparto"
        Me.lbReparto.NTSDbField = ""
        Me.lbReparto.Size = New System.Drawing.Size(46, 13)
        Me.lbReparto.TabIndex = 646
        Me.lbReparto.Text = "Reparto"
        Me.lbReparto.Tooltip = ""
        Me.lbReparto.UseMnemonic = False
        'edPersSede
        Me.edPersSede.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersSede.EditValue = ""
        Me.edPersSede.Location = New System.Drawing.Point(83, 80)
        Me.edPersSede.Name = "edPersSede"
        Me.edPersSede.NTSDbField = ""
        Me.edPersSede.NTSForzaVisZoom = False
        Me.edPersSede.NTSOldValue = ""
        Me.edPersSede.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPersSede.Properties.Appearance.Options.UseBackColor = True
        Me.edPersSede.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersSede.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersSede.Properties.AutoHeight = False
        Me.edPersSede.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersSede.Properties.MaxLength = 65536
        Me.edPersSede.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersSede.Size = New System.Drawing.Size(335, 20)
        Me.edPersSede.TabIndex = 647
        Me.edPersSede.TextStr = ""
        'lbDivisione
        Me.lbDivisione.AutoSize = True
        Me.lbDivisione.BackColor = System.Drawing.Color.Transparent
        Me.lbDivisione.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbDivisione.Location = New System.Drawing.Point(5, 107)
        Me.lbDivisione.Name = "lbDivisione"
        Me.lbDivisione.NTSDbField = ""
        Me.lbDivisione.Size = New System.Drawing.Size(49, 13)
        Me.lbDivisione.TabIndex = 646
        Me.lbDivisione.Text = "Divisione"
        Me.lbDivisione.Tooltip = ""
        Me.lbDivisione.UseMnemonic = False
        'edPersCognome
        Me.edPersCognome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersCognome.EditValue = ""
        Me.edPersCognome.Location = New System.Drawing.Point(83, 8)
        Me.edPersCognome.Name = "edPersCognome"
        Me.edPersCognome.NTSDbField = ""
        Me.edPersCognome.NTSForzaVisZoom = False
        Me.edPersCognome.NTSOldValue = ""
        Me.edPersCognome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersCognome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersCognome.Properties.AutoHeight = False
        Me.edPersCognome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersCognome.Properties.MaxLength = 65536
        Me.edPersCognome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersCognome.Size = New System.Drawing.Size(335, 20)
        Me.edPersCognome.TabIndex = 643
        Me.edPersCognome.TextStr = ""
        'lbSede
        Me.lbSede.AutoSize = True
        Me.lbSede.BackColor = System.Drawing.Color.Transparent
        Me.lbSede.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbSede.Location = New System.Drawing.Point(5, 83)
        Me.lbSede.Name = "lbSede"
        Me.lbSede.NTSDbField = ""
        Me.lbSede.Size = New System.Drawing.Size(31, 13)
        Me.lbSede.TabIndex = 646
        Me.lbSede.Text = "Sede"
        Me.lbSede.Tooltip = ""
        Me.lbSede.UseMnemonic = False
        'lbCognome
        Me.lbCognome.AutoSize = True
        Me.lbCognome.BackColor = System.Drawing.Color.Transparent
        Me.lbCognome.Location = New System.Drawing.Point(5, 11)
        Me.lbCognome.Name = "lbCognome"
        Me.lbCognome.NTSDbField = ""
        Me.lbCognome.Size = New System.Drawing.Size(52, 13)
        Me.lbCognome.TabIndex = 640
        Me.lbCognome.Text = "Cognome"
        Me.lbCognome.Tooltip = ""
        Me.lbCognome.UseMnemonic = False
        'edPersRuolo
        Me.edPersRuolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersRuolo.EditValue = ""
        Me.edPersRuolo.Location = New System.Drawing.Point(83, 56)
        Me.edPersRuolo.Name = "edPersRuolo"
        Me.edPersRuolo.NTSDbField = ""
        Me.edPersRuolo.NTSForzaVisZoom = False
        Me.edPersRuolo.NTSOldValue = ""
        Me.edPersRuolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersRuolo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersRuolo.Properties.AutoHeight = False
        Me.edPersRuolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersRuolo.Properties.MaxLength = 65536
        Me.edPersRuolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersRuolo.Size = New System.Drawing.Size(83, 20)
        Me.edPersRuolo.TabIndex = 645
        Me.edPersRuolo.TextStr = ""
        'lbNome
        Me.lbNome.AutoSize = True
        Me.lbNome.BackColor = System.Drawing.Color.Transparent
        Me.lbNome.Location = New System.Drawing.Point(5, 35)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.NTSDbField = ""
        Me.lbNome.Size = New System.Drawing.Size(34, 13)
        Me.lbNome.TabIndex = 641
        Me.lbNome.Text = "Nome"
        Me.lbNome.Tooltip = ""
        Me.lbNome.UseMnemonic = False
        'edPersNome
        Me.edPersNome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPersNome.EditValue = ""
        Me.edPersNome.Location = New System.Drawing.Point(83, 32)
        Me.edPersNome.Name = "edPersNome"
        Me.edPersNome.NTSDbField = ""
        Me.edPersNome.NTSForzaVisZoom = False
        Me.edPersNome.NTSOldValue = ""
        Me.edPersNome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPersNome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPersNome.Properties.AutoHeight = False
        Me.edPersNome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPersNome.Properties.MaxLength = 65536
        Me.edPersNome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPersNome.Size = New System.Drawing.Size(335, 20)
        Me.edPersNome.TabIndex = 644
        Me.edPersNome.TextStr = ""
        'lbRuolo
        Me.lbRuolo.AutoSize = True
        Me.lbRuolo.BackColor = System.Drawing.Color.Transparent
        Me.lbRuolo.Location = New System.Drawing.Point(5, 59)
        Me.lbRuolo.Name = "lbRuolo"
        Me.lbRuolo.NTSDbField = ""
        Me.lbRuolo.Size = New System.Drawing.Size(34, 13)
        Me.lbRuolo.TabIndex = 642
        Me.lbRuolo.Text = "Ruolo"
        Me.lbRuolo.Tooltip = ""
        Me.lbRuolo.UseMnemonic = False
        'NtsTabPage1
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.NtsTabPage1.Appearance.Header.Options.UseFont = True
        Me.NtsTabPage1.Controls.Add(Me.pnFiltri1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(428, 306)
        Me.NtsTabPage1.Text = "Leads"
        'pnFiltri1
        Me.pnFiltri1.AllowDrop = True
        Me.pnFiltri1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri1.Appearance.Options.UseBackColor = True
        Me.pnFiltri1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri1.Controls.Add(Me.edLeadStatusComm)
        Me.pnFiltri1.Controls.Add(Me.edLeadCampagna)
        Me.pnFiltri1.Controls.Add(Me.edLeadCapogruppo)
        Me.pnFiltri1.Controls.Add(Me.lbLeadStatusComm)
        Me.pnFiltri1.Controls.Add(Me.lbCampagna)
        Me.pnFiltri1.Controls.Add(Me.lbCapogruppo)
        Me.pnFiltri1.Controls.Add(Me.edLeadInlavoraz)
        Me.pnFiltri1.Controls.Add(Me.lbLe_inlavoraz)
        Me.pnFiltri1.Controls.Add(Me.edLeadContatto)
        Me.pnFiltri1.Controls.Add(Me.lbContatto)
        Me.pnFiltri1.Controls.Add(Me.edLeadOpnome)
        Me.pnFiltri1.Controls.Add(Me.lbLeadOpnome)
        Me.pnFiltri1.Controls.Add(Me.lbProv)
        Me.pnFiltri1.Controls.Add(Me.edLeadProv)
        Me.pnFiltri1.Controls.Add(Me.edLeadCitta)
        Me.pnFiltri1.Controls.Add(Me.edLeadSiglaric)
        Me.pnFiltri1.Controls.Add(Me.edLeadRagsoc)
        Me.pnFiltri1.Controls.Add(Me.cbLeadPrivacy)
        Me.pnFiltri1.Controls.Add(Me.lbPrivacy)
        Me.pnFiltri1.Controls.Add(Me.lbCitta)
        Me.pnFiltri1.Controls.Add(Me.lbSiglaric)
        Me.pnFiltri1.Controls.Add(Me.lbRagsoc)
        Me.pnFiltri1.Controls.Add(Me.lbInteressati)
        Me.pnFiltri1.Controls.Add(Me.cbLeadInteressati)
        Me.pnFiltri1.Controls.Add(Me.lbContattati)
        Me.pnFiltri1.Controls.Add(Me.cbLeadContattati)
        Me.pnFiltri1.Controls.Add(Me.lbStatus)
        Me.pnFiltri1.Controls.Add(Me.cbLeadStatus)
        Me.pnFiltri1.Controls.Add(Me.lbTipolead)
        Me.pnFiltri1.Controls.Add(Me.cmdSelLeads)
        Me.pnFiltri1.Controls.Add(Me.cbLeadTipo)
        Me.pnFiltri1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFiltri1.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri1.Name = "pnFiltri1"
        Me.pnFiltri1.NTSActiveTrasparency = True
        Me.pnFiltri1.Size = New System.Drawing.Size(428, 306)
        Me.pnFiltri1.TabIndex = 1
        Me.pnFiltri1.Text = "NtsPanel1"
        'edLeadInlavoraz
        Me.edLeadInlavoraz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadInlavoraz.EditValue = ""
        Me.edLeadInlavoraz.Location = New System.Drawing.Point(92, 79)
        Me.edLeadInlavoraz.Name = "edLeadInlavoraz"
        Me.edLeadInlavoraz.NTSDbField = ""
        Me.edLeadInlavoraz.NTSForzaVisZoom = False
        Me.edLeadInlavoraz.NTSOldValue = ""
        Me.edLeadInlavoraz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edLeadInlavoraz.Properties.Appearance.Options.UseBackColor = True
        Me.edLeadInlavoraz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadInlavoraz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadInlavoraz.Properties.AutoHeight = False
        Me.edLeadInlavoraz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadInlavoraz.Properties.MaxLength = 65536
        Me.edLeadInlavoraz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadInlavoraz.Size = New System.Drawing.Size(320, 20)
        Me.edLeadInlavoraz.TabIndex = 639
        Me.edLeadInlavoraz.TextStr = ""
        'lbLe_inlavoraz
        Me.lbLe_inlavoraz.AutoSize = True
        Me.lbLe_inlavoraz.BackColor = System.Drawing.Color.Transparent
        Me.lbLe_inlavoraz.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbLe_inlavoraz.Location = New System.Drawing.Point(5, 76)
        Me.lbLe_inlavoraz.Name = "lbLe_inlavoraz"
        Me.lbLe_inlavoraz.NTSDbField = ""
        Me.lbLe_inlavoraz.Size = New System.Drawing.Size(87, 26)
        Me.lbLe_inlavoraz.TabIndex = 638
        Me.lbLe_inlavoraz.Text = "In lavorazione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(T=tutti in lavor)"
        Me.lbLe_inlavoraz.Tooltip = ""
        Me.lbLe_inlavoraz.UseMnemonic = False
        'edLeadContatto
        Me.edLeadContatto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadContatto.EditValue = ""
        Me.edLeadContatto.Location = New System.Drawing.Point(92, 246)
        Me.edLeadContatto.Name = "edLeadContatto"
        Me.edLeadContatto.NTSDbField = ""
        Me.edLeadContatto.NTSForzaVisZoom = False
        Me.edLeadContatto.NTSOldValue = ""
        Me.edLeadContatto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadContatto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadContatto.Properties.AutoHeight = False
        Me.edLeadContatto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadContatto.Properties.MaxLength = 65536
        Me.edLeadContatto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadContatto.Size = New System.Drawing.Size(110, 20)
        Me.edLeadContatto.TabIndex = 33
        Me.edLeadContatto.TextStr = ""
        'lbContatto
        Me.lbContatto.AutoSize = True
        Me.lbContatto.BackColor = System.Drawing.Color.Transparent
        Me.lbContatto.Location = New System.Drawing.Point(5, 249)
        Me.lbContatto.Name = "lbContatto"
        Me.lbContatto.NTSDbField = ""
        Me.lbContatto.Size = New System.Drawing.Size(85, 13)
        Me.lbContatto.TabIndex = 34
        Me.lbContatto.Text = "Contatto organ."
        Me.lbContatto.Tooltip = ""
        Me.lbContatto.UseMnemonic = False
        'edLeadOpnome
        Me.edLeadOpnome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadOpnome.EditValue = ""
        Me.edLeadOpnome.Location = New System.Drawing.Point(92, 269)
        Me.edLeadOpnome.Name = "edLeadOpnome"
        Me.edLeadOpnome.NTSDbField = ""
        Me.edLeadOpnome.NTSForzaVisZoom = False
        Me.edLeadOpnome.NTSOldValue = ""
        Me.edLeadOpnome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadOpnome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadOpnome.Properties.AutoHeight = False
        Me.edLeadOpnome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadOpnome.Properties.MaxLength = 65536
        Me.edLeadOpnome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadOpnome.Size = New System.Drawing.Size(110, 20)
        Me.edLeadOpnome.TabIndex = 31
        Me.edLeadOpnome.TextStr = ""
        'lbLeadOpnome
        Me.lbLeadOpnome.AutoSize = True
        Me.lbLeadOpnome.BackColor = System.Drawing.Color.Transparent
        Me.lbLeadOpnome.Location = New System.Drawing.Point(5, 269)
        Me.lbLeadOpnome.Name = "lbLeadOpnome"
        Me.lbLeadOpnome.NTSDbField = ""
        Me.lbLeadOpnome.Size = New System.Drawing.Size(95, 26)
        Me.lbLeadOpnome.TabIndex = 32
        Me.lbLeadOpnome.Text = "Solo lead agganc. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "all' operatore"
        Me.lbLeadOpnome.Tooltip = ""
        Me.lbLeadOpnome.UseMnemonic = False
        'lbProv
        Me.lbProv.AutoSize = True
        Me.lbProv.BackColor = System.Drawing.Color.Transparent
        Me.lbProv.Location = New System.Drawing.Point(5, 105)
        Me.lbProv.Name = "lbProv"
        Me.lbProv.NTSDbField = ""
        Me.lbProv.Size = New System.Drawing.Size(50, 13)
        Me.lbProv.TabIndex = 30
        Me.lbProv.Text = "Provincia"
        Me.lbProv.Tooltip = ""
        Me.lbProv.UseMnemonic = False
        'edLeadProv
        Me.edLeadProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadProv.EditValue = ""
        Me.edLeadProv.Location = New System.Drawing.Point(92, 102)
        Me.edLeadProv.Name = "edLeadProv"
        Me.edLeadProv.NTSDbField = ""
        Me.edLeadProv.NTSForzaVisZoom = False
        Me.edLeadProv.NTSOldValue = ""
        Me.edLeadProv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadProv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadProv.Properties.AutoHeight = False
        Me.edLeadProv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadProv.Properties.MaxLength = 65536
        Me.edLeadProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadProv.Size = New System.Drawing.Size(110, 20)
        Me.edLeadProv.TabIndex = 29
        Me.edLeadProv.TextStr = ""
        'edLeadCitta
        Me.edLeadCitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadCitta.EditValue = ""
        Me.edLeadCitta.Location = New System.Drawing.Point(92, 56)
        Me.edLeadCitta.Name = "edLeadCitta"
        Me.edLeadCitta.NTSDbField = ""
        Me.edLeadCitta.NTSForzaVisZoom = False
        Me.edLeadCitta.NTSOldValue = ""
        Me.edLeadCitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadCitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadCitta.Properties.AutoHeight = False
        Me.edLeadCitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadCitta.Properties.MaxLength = 65536
        Me.edLeadCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadCitta.Size = New System.Drawing.Size(320, 20)
        Me.edLeadCitta.TabIndex = 28
        Me.edLeadCitta.TextStr = ""
        'edLeadSiglaric
        Me.edLeadSiglaric.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadSiglaric.EditValue = ""
        Me.edLeadSiglaric.Location = New System.Drawing.Point(92, 32)
        Me.edLeadSiglaric.Name = "edLeadSiglaric"
        Me.edLeadSiglaric.NTSDbField = ""
        Me.edLeadSiglaric.NTSForzaVisZoom = False
        Me.edLeadSiglaric.NTSOldValue = ""
        Me.edLeadSiglaric.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadSiglaric.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadSiglaric.Properties.AutoHeight = False
        Me.edLeadSiglaric.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadSiglaric.Properties.MaxLength = 65536
        Me.edLeadSiglaric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadSiglaric.Size = New System.Drawing.Size(320, 20)
        Me.edLeadSiglaric.TabIndex = 27
        Me.edLeadSiglaric.TextStr = ""
        'edLeadRagsoc
        Me.edLeadRagsoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLeadRagsoc.EditValue = ""
        Me.edLeadRagsoc.Location = New System.Drawing.Point(92, 8)
        Me.edLeadRagsoc.Name = "edLeadRagsoc"
        Me.edLeadRagsoc.NTSDbField = ""
        Me.edLeadRagsoc.NTSForzaVisZoom = False
        Me.edLeadRagsoc.NTSOldValue = ""
        Me.edLeadRagsoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadRagsoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadRagsoc.Properties.AutoHeight = False
        Me.edLeadRagsoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadRagsoc.Properties.MaxLength = 65536
        Me.edLeadRagsoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadRagsoc.Size = New System.Drawing.Size(320, 20)
        Me.edLeadRagsoc.TabIndex = 26
        Me.edLeadRagsoc.TextStr = ""
        'cbLeadPrivacy
        Me.cbLeadPrivacy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbLeadPrivacy.DataSource = Nothing
        Me.cbLeadPrivacy.DisplayMember = ""
        Me.cbLeadPrivacy.Location = New System.Drawing.Point(92, 222)
        Me.cbLeadPrivacy.Name = "cbLeadPrivacy"
        Me.cbLeadPrivacy.NTSDbField = ""
        Me.cbLeadPrivacy.Properties.AutoHeight = False
        Me.cbLeadPrivacy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbLeadPrivacy.Properties.DropDownRows = 30
        Me.cbLeadPrivacy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbLeadPrivacy.SelectedValue = ""
        Me.cbLeadPrivacy.Size = New System.Drawing.Size(110, 20)
        Me.cbLeadPrivacy.TabIndex = 25
        Me.cbLeadPrivacy.ValueMember = ""
        'lbPrivacy
        Me.lbPrivacy.AutoSize = True
        Me.lbPrivacy.BackColor = System.Drawing.Color.Transparent
        Me.lbPrivacy.Location = New System.Drawing.Point(5, 225)
        Me.lbPrivacy.Name = "lbPrivacy"
        Me.lbPrivacy.NTSDbField = ""
        Me.lbPrivacy.Size = New System.Drawing.Size(42, 13)
        Me.lbPrivacy.TabIndex = 24
        Me.lbPrivacy.Text = "Privacy"
        Me.lbPrivacy.Tooltip = ""
        Me.lbPrivacy.UseMnemonic = False
        'lbCitta
        Me.lbCitta.AutoSize = True
        Me.lbCitta.BackColor = System.Drawing.Color.Transparent
        Me.lbCitta.Location = New System.Drawing.Point(5, 59)
        Me.lbCitta.Name = "lbCitta"
        Me.lbCitta.NTSDbField = ""
        Me.lbCitta.Size = New System.Drawing.Size(30, 13)
        Me.lbCitta.TabIndex = 22
        Me.lbCitta.Text = "Città"
        Me.lbCitta.Tooltip = ""
        Me.lbCitta.UseMnemonic = False
        'lbSiglaric
        Me.lbSiglaric.AutoSize = True
        Me.lbSiglaric.BackColor = System.Drawing.Color.Transparent
        Me.lbSiglaric.Location = New System.Drawing.Point(5, 35)
        Me.lbSiglaric.Name = "lbSiglaric"
        Me.lbSiglaric.NTSDbField = ""
        Me.lbSiglaric.Size = New System.Drawing.Size(75, 13)
        Me.lbSiglaric.TabIndex = 21
        Me.lbSiglaric.Text = "Sigla di ricerca"
        Me.lbSiglaric.Tooltip = ""
        Me.lbSiglaric.UseMnemonic = False
        'lbRagsoc
        Me.lbRagsoc.AutoSize = True
        Me.lbRagsoc.BackColor = System.Drawing.Color.Transparent
        Me.lbRagsoc.Location = New System.Drawing.Point(5, 11)
        Me.lbRagsoc.Name = "lbRagsoc"
        Me.lbRagsoc.NTSDbField = ""
        Me.lbRagsoc.Size = New System.Drawing.Size(81, 13)
        Me.lbRagsoc.TabIndex = 20
        Me.lbRagsoc.Text = "Ragione sociale"
        Me.lbRagsoc.Tooltip = ""
        Me.lbRagsoc.UseMnemonic = False
        'lbInteressati
        Me.lbInteressati.AutoSize = True
        Me.lbInteressati.BackColor = System.Drawing.Color.Transparent
        Me.lbInteressati.Location = New System.Drawing.Point(5, 201)
        Me.lbInteressati.Name = "lbInteressati"
        Me.lbInteressati.NTSDbField = ""
        Me.lbInteressati.Size = New System.Drawing.Size(59, 13)
        Me.lbInteressati.TabIndex = 19
        Me.lbInteressati.Text = "Interessati"
        Me.lbInteressati.Tooltip = ""
        Me.lbInteressati.UseMnemonic = False
        'cbLeadInteressati
        Me.cbLeadInteressati.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbLeadInteressati.DataSource = Nothing
        Me.cbLeadInteressati.DisplayMember = ""
        Me.cbLeadInteressati.Location = New System.Drawing.Point(92, 198)
        Me.cbLeadInteressati.Name = "cbLeadInteressati"
        Me.cbLeadInteressati.NTSDbField = ""
        Me.cbLeadInteressati.Properties.AutoHeight = False
        Me.cbLeadInteressati.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbLeadInteressati.Properties.DropDownRows = 30
        Me.cbLeadInteressati.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbLeadInteressati.SelectedValue = ""
        Me.cbLeadInteressati.Size = New System.Drawing.Size(110, 20)
        Me.cbLeadInteressati.TabIndex = 18
        Me.cbLeadInteressati.ValueMember = ""
        'lbContattati
        Me.lbContattati.AutoSize = True
        Me.lbContattati.BackColor = System.Drawing.Color.Transparent
        Me.lbContattati.Location = New System.Drawing.Point(5, 177)
        Me.lbContattati.Name = "lbContattati"
        Me.lbContattati.NTSDbField = ""
        Me.lbContattati.Size = New System.Drawing.Size(56, 13)
        Me.lbContattati.TabIndex = 17
        Me.lbContattati.Text = "Contattati"
        Me.lbContattati.Tooltip = ""
        Me.lbContattati.UseMnemonic = False
        'cbLeadContattati
        Me.cbLeadContattati.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbLeadContattati.DataSource = Nothing
    End Sub
End Class
