Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart7()
        cmdBar113.Size = New System.Drawing.Size(85, 40)
        cmdBar113.TabIndex = 3
        cmdBar113.TabStop = False
        cmdBar113.Tag = "M"
        cmdBar113.Visible = False
        cmdBar110.AllowFocus = False
        cmdBar110.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdBar110.Appearance.Options.UseTextOptions = True
        cmdBar110.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        cmdBar110.ImagePath = ""
        cmdBar110.ImageText = ""
        cmdBar110.Location = New System.Drawing.Point(6, 414)
        cmdBar110.Name = "cmdBar110"
        cmdBar110.NTSContextMenu = Nothing
        cmdBar110.Size = New System.Drawing.Size(85, 40)
        cmdBar110.TabIndex = 3
        cmdBar110.TabStop = False
        cmdBar110.Tag = "J"
        cmdBar110.Visible = False
        cmdBar107.AllowFocus = False
        cmdBar107.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdBar107.Appearance.Options.UseTextOptions = True
        cmdBar107.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        cmdBar107.ImagePath = ""
        cmdBar107.ImageText = ""
        cmdBar107.Location = New System.Drawing.Point(6, 276)
        cmdBar107.Name = "cmdBar107"
        cmdBar107.NTSContextMenu = Nothing
        cmdBar107.Size = New System.Drawing.Size(85, 40)
        cmdBar107.TabIndex = 17
        cmdBar107.TabStop = False
        cmdBar107.Tag = "G"
        cmdBar107.Visible = False
        cmdBar105.AllowFocus = False
        cmdBar105.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdBar105.Appearance.Options.UseTextOptions = True
        cmdBar105.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        cmdBar105.ImagePath = ""
        cmdBar105.ImageText = ""
        cmdBar105.Location = New System.Drawing.Point(6, 184)
        cmdBar105.Name = "cmdBar105"
        cmdBar105.NTSContextMenu = Nothing
        cmdBar105.Size = New System.Drawing.Size(85, 40)
        cmdBar105.TabIndex = 13
        cmdBar105.TabStop = False
        cmdBar105.Tag = "E"
        cmdBar105.Visible = False
        cmdBar112.AllowFocus = False
        cmdBar112.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdBar112.Appearance.Options.UseTextOptions = True
        cmdBar112.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        cmdBar112.ImagePath = ""
        cmdBar112.ImageText = ""
        cmdBar112.Location = New System.Drawing.Point(6, 506)
        cmdBar112.Name = "cmdBar112"
        cmdBar112.NTSContextMenu = Nothing
        cmdBar112.Size = New System.Drawing.Size(85, 40)
        cmdBar112.TabIndex = 3
        cmdBar112.TabStop = False
        cmdBar112.Tag = "L"
        cmdBar112.Visible = False
        cmdBar111.AllowFocus = False
        cmdBar111.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdBar111.Appearance.Options.UseTextOptions = True
        cmdBar111.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        cmdBar111.ImagePath = ""
        cmdBar111.ImageText = ""
        cmdBar111.Location = New System.Drawing.Point(6, 460)
        cmdBar111.Name = "cmdBar111"
        cmdBar111.NTSContextMenu = Nothing
        cmdBar111.Size = New System.Drawing.Size(85, 40)
        cmdBar111.TabIndex = 3
        cmdBar111.TabStop = False
        cmdBar111.Tag = "K"
        cmdBar111.Visible = False
        cmdBar106.AllowFocus = False
        cmdBar106.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdBar106.Appearance.Options.UseTextOptions = True
        cmdBar106.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        cmdBar106.ImagePath = ""
        cmdBar106.ImageText = ""
        cmdBar106.Location = New System.Drawing.Point(6, 230)
        cmdBar106.Name = "cmdBar106"
        cmdBar106.NTSContextMenu = Nothing
        cmdBar106.Size = New System.Drawing.Size(85, 40)
        cmdBar106.TabIndex = 12
        cmdBar106.TabStop = False
        cmdBar106.Tag = "F"
        cmdBar106.Visible = False
        '
        'pnProgressivi
        '
        pnProgressivi.AllowDrop = True
        pnProgressivi.Appearance.BackColor = System.Drawing.Color.Transparent
        pnProgressivi.Appearance.Options.UseBackColor = True
        pnProgressivi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnProgressivi.Controls.Add(lbEsistenza)
        pnProgressivi.Controls.Add(edEsistenza)
        pnProgressivi.Controls.Add(lbImpegnato)
        pnProgressivi.Controls.Add(edImpegnato)
        pnProgressivi.Controls.Add(lbOrdinato)
        pnProgressivi.Controls.Add(edOrdinato)
        pnProgressivi.Controls.Add(lbDisponib)
        pnProgressivi.Controls.Add(edDisponib)
        pnProgressivi.Controls.Add(lbDispNetta)
        pnProgressivi.Controls.Add(edDispNetta)
        pnProgressivi.Cursor = System.Windows.Forms.Cursors.Default
        pnProgressivi.Dock = System.Windows.Forms.DockStyle.Top
        pnProgressivi.Location = New System.Drawing.Point(0, 0)
        pnProgressivi.Name = "pnProgressivi"
        pnProgressivi.NTSActiveTrasparency = True
        pnProgressivi.Size = New System.Drawing.Size(535, 47)
        pnProgressivi.TabIndex = 1
        pnProgressivi.Visible = False
        '
        'lbEsistenza
        '
        lbEsistenza.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lbEsistenza.AutoSize = True
        lbEsistenza.BackColor = System.Drawing.Color.Transparent
        lbEsistenza.Location = New System.Drawing.Point(107, 6)
        lbEsistenza.Name = "lbEsistenza"
        lbEsistenza.NTSDbField = ""
        lbEsistenza.Size = New System.Drawing.Size(52, 13)
        lbEsistenza.TabIndex = 9
        lbEsistenza.Text = "Esistenza"
        lbEsistenza.Tooltip = ""
        lbEsistenza.UseMnemonic = False
        '
        'edEsistenza
        '
        edEsistenza.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edEsistenza.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        edEsistenza.EditValue = "0"
        edEsistenza.Enabled = False
        edEsistenza.Location = New System.Drawing.Point(165, 3)
        edEsistenza.Name = "edEsistenza"
        edEsistenza.NTSDbField = ""
        edEsistenza.NTSFormat = "0"
        edEsistenza.NTSForzaVisZoom = False
        edEsistenza.NTSOldValue = ""
        edEsistenza.Properties.Appearance.Options.UseTextOptions = True
        edEsistenza.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEsistenza.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEsistenza.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEsistenza.Properties.AutoHeight = False
        edEsistenza.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        edEsistenza.Properties.MaxLength = 65536
        edEsistenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEsistenza.Size = New System.Drawing.Size(75, 20)
        edEsistenza.TabIndex = 8
        '
        'lbImpegnato
        '
        lbImpegnato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lbImpegnato.AutoSize = True
        lbImpegnato.BackColor = System.Drawing.Color.Transparent
        lbImpegnato.Location = New System.Drawing.Point(246, 27)
        lbImpegnato.Name = "lbImpegnato"
        lbImpegnato.NTSDbField = ""
        lbImpegnato.Size = New System.Drawing.Size(59, 13)
        lbImpegnato.TabIndex = 7
        lbImpegnato.Text = "Impegnato"
        lbImpegnato.Tooltip = ""
        lbImpegnato.UseMnemonic = False
        '
        'edImpegnato
        '
        edImpegnato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edImpegnato.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        edImpegnato.EditValue = "0"
        edImpegnato.Enabled = False
        edImpegnato.Location = New System.Drawing.Point(313, 24)
        edImpegnato.Name = "edImpegnato"
        edImpegnato.NTSDbField = ""
        edImpegnato.NTSFormat = "0"
        edImpegnato.NTSForzaVisZoom = False
        edImpegnato.NTSOldValue = ""
        edImpegnato.Properties.Appearance.Options.UseTextOptions = True
        edImpegnato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edImpegnato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edImpegnato.Properties.AppearanceDisabled.Options.UseForeColor = True
        edImpegnato.Properties.AutoHeight = False
        edImpegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        edImpegnato.Properties.MaxLength = 65536
        edImpegnato.RightToLeft = System.Windows.Forms.RightToLeft.No
        edImpegnato.Size = New System.Drawing.Size(75, 20)
        edImpegnato.TabIndex = 6
        '
        'lbOrdinato
        '
        lbOrdinato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lbOrdinato.AutoSize = True
        lbOrdinato.BackColor = System.Drawing.Color.Transparent
        lbOrdinato.Location = New System.Drawing.Point(394, 27)
        lbOrdinato.Name = "lbOrdinato"
        lbOrdinato.NTSDbField = ""
        lbOrdinato.Size = New System.Drawing.Size(49, 13)
        lbOrdinato.TabIndex = 5
        lbOrdinato.Text = "Ordinato"
        lbOrdinato.Tooltip = ""
        lbOrdinato.UseMnemonic = False
        '
        'edOrdinato
        '
        edOrdinato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edOrdinato.Cursor = System.Windows.Forms.Cursors.Default
        edOrdinato.EditValue = "0"
        edOrdinato.Enabled = False
        edOrdinato.Location = New System.Drawing.Point(457, 24)
        edOrdinato.Name = "edOrdinato"
        edOrdinato.NTSDbField = ""
        edOrdinato.NTSFormat = "0"
        edOrdinato.NTSForzaVisZoom = False
        edOrdinato.NTSOldValue = ""
        edOrdinato.Properties.Appearance.Options.UseTextOptions = True
        edOrdinato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edOrdinato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edOrdinato.Properties.AppearanceDisabled.Options.UseForeColor = True
        edOrdinato.Properties.AutoHeight = False
        edOrdinato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        edOrdinato.Properties.MaxLength = 65536
        edOrdinato.RightToLeft = System.Windows.Forms.RightToLeft.No
        edOrdinato.Size = New System.Drawing.Size(75, 20)
        edOrdinato.TabIndex = 4
        '
        'lbDisponib
        '
        lbDisponib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lbDisponib.AutoSize = True
        lbDisponib.BackColor = System.Drawing.Color.Transparent
        lbDisponib.Location = New System.Drawing.Point(246, 6)
        lbDisponib.Name = "lbDisponib"
        lbDisponib.NTSDbField = ""
        lbDisponib.Size = New System.Drawing.Size(63, 13)
        lbDisponib.TabIndex = 3
        lbDisponib.Text = "Disponibilità"
        lbDisponib.Tooltip = ""
        lbDisponib.UseMnemonic = False
        '
        'edDisponib
        '
        edDisponib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edDisponib.Cursor = System.Windows.Forms.Cursors.Default
        edDisponib.EditValue = "0"
        edDisponib.Enabled = False
        edDisponib.Location = New System.Drawing.Point(313, 3)
        edDisponib.Name = "edDisponib"
        edDisponib.NTSDbField = ""
        edDisponib.NTSFormat = "0"
        edDisponib.NTSForzaVisZoom = False
        edDisponib.NTSOldValue = ""
        edDisponib.Properties.Appearance.Options.UseTextOptions = True
        edDisponib.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edDisponib.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edDisponib.Properties.AppearanceDisabled.Options.UseForeColor = True
        edDisponib.Properties.AutoHeight = False
        edDisponib.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        edDisponib.Properties.MaxLength = 65536
        edDisponib.RightToLeft = System.Windows.Forms.RightToLeft.No
        edDisponib.Size = New System.Drawing.Size(75, 20)
        edDisponib.TabIndex = 2
        '
        'lbDispNetta
        '
        lbDispNetta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lbDispNetta.AutoSize = True
        lbDispNetta.BackColor = System.Drawing.Color.Transparent
        lbDispNetta.Location = New System.Drawing.Point(394, 6)
        lbDispNetta.Name = "lbDispNetta"
        lbDispNetta.NTSDbField = ""
        lbDispNetta.Size = New System.Drawing.Size(60, 13)
        lbDispNetta.TabIndex = 1
        lbDispNetta.Text = "Disp. netta"
        lbDispNetta.Tooltip = ""
        lbDispNetta.UseMnemonic = False
        '
        'edDispNetta
        '
        edDispNetta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edDispNetta.Cursor = System.Windows.Forms.Cursors.Default
        edDispNetta.EditValue = "0"
        edDispNetta.Enabled = False
        edDispNetta.Location = New System.Drawing.Point(457, 3)
        edDispNetta.Name = "edDispNetta"
        edDispNetta.NTSDbField = ""
        edDispNetta.NTSFormat = "0"
        edDispNetta.NTSForzaVisZoom = False
        edDispNetta.NTSOldValue = ""
        edDispNetta.Properties.Appearance.Options.UseTextOptions = True
        edDispNetta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edDispNetta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edDispNetta.Properties.AppearanceDisabled.Options.UseForeColor = True
        edDispNetta.Properties.AutoHeight = False
        edDispNetta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        edDispNetta.Properties.MaxLength = 65536
        edDispNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
        edDispNetta.Size = New System.Drawing.Size(75, 20)
        edDispNetta.TabIndex = 0
        '
        'pnTastierino
        '
        pnTastierino.AllowDrop = True
        pnTastierino.Appearance.BackColor = System.Drawing.Color.Transparent
        pnTastierino.Appearance.Options.UseBackColor = True
        pnTastierino.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnTastierino.Controls.Add(pnDettaglioPromo)
        pnTastierino.Controls.Add(pnPulsantiTastierino)
        pnTastierino.Controls.Add(edInfoPromo)
        pnTastierino.Cursor = System.Windows.Forms.Cursors.Default
        pnTastierino.Dock = System.Windows.Forms.DockStyle.Right
        pnTastierino.Location = New System.Drawing.Point(535, 43)
        pnTastierino.Name = "pnTastierino"
        pnTastierino.NTSActiveTrasparency = True
        pnTastierino.Size = New System.Drawing.Size(257, 263)
        pnTastierino.TabIndex = 1
        pnTastierino.Text = "NtsPanel1"
        '
        'pnDettaglioPromo
        '
        pnDettaglioPromo.AllowDrop = True
        pnDettaglioPromo.Appearance.BackColor = System.Drawing.Color.Transparent
        pnDettaglioPromo.Appearance.Options.UseBackColor = True
        pnDettaglioPromo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnDettaglioPromo.Controls.Add(cmdPromo)
        pnDettaglioPromo.Controls.Add(fmDettaglio)
        pnDettaglioPromo.Cursor = System.Windows.Forms.Cursors.Default
        pnDettaglioPromo.Dock = System.Windows.Forms.DockStyle.Fill
        pnDettaglioPromo.Location = New System.Drawing.Point(0, 0)
        pnDettaglioPromo.Name = "pnDettaglioPromo"
        pnDettaglioPromo.NTSActiveTrasparency = True
        pnDettaglioPromo.Size = New System.Drawing.Size(257, 55)
        pnDettaglioPromo.TabIndex = 23
        pnDettaglioPromo.Text = "NtsPanel1"
        '
        'cmdPromo
        '
        cmdPromo.Appearance.Options.UseTextOptions = True
        cmdPromo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        cmdPromo.ImagePath = ""
        cmdPromo.ImageText = ""
        cmdPromo.Location = New System.Drawing.Point(4, 0)
        cmdPromo.Name = "cmdPromo"
        cmdPromo.NTSContextMenu = Nothing
        cmdPromo.Size = New System.Drawing.Size(249, 50)
        cmdPromo.TabIndex = 24
        cmdPromo.Text = "Promozioni attive: 0"
        '
        'fmDettaglio
        '
        fmDettaglio.AllowDrop = True
        fmDettaglio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        fmDettaglio.Appearance.BackColor = System.Drawing.Color.Transparent
        fmDettaglio.Appearance.Options.UseBackColor = True
        fmDettaglio.Controls.Add(edInfoPromoRich)
        fmDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        fmDettaglio.Location = New System.Drawing.Point(4, 55)
        fmDettaglio.Name = "fmDettaglio"
        fmDettaglio.Size = New System.Drawing.Size(249, 0)
        fmDettaglio.TabIndex = 23
        fmDettaglio.Text = "Dettaglio promozioni"
        '
        'edInfoPromoRich
        '
        edInfoPromoRich.BackColor = System.Drawing.Color.White
        edInfoPromoRich.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        edInfoPromoRich.Cursor = System.Windows.Forms.Cursors.Arrow
        edInfoPromoRich.Dock = System.Windows.Forms.DockStyle.Fill
        edInfoPromoRich.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        edInfoPromoRich.Location = New System.Drawing.Point(2, 1)
        edInfoPromoRich.Name = "edInfoPromoRich"
        edInfoPromoRich.ReadOnly = True
        edInfoPromoRich.RightToLeft = System.Windows.Forms.RightToLeft.No
        edInfoPromoRich.Size = New System.Drawing.Size(245, 0)
        edInfoPromoRich.TabIndex = 0
        edInfoPromoRich.Text = ""
        '
        'pnPulsantiTastierino
        '
        pnPulsantiTastierino.AllowDrop = True
        pnPulsantiTastierino.Appearance.BackColor = System.Drawing.Color.Transparent
        pnPulsantiTastierino.Appearance.Options.UseBackColor = True
        pnPulsantiTastierino.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnPulsantiTastierino.Controls.Add(pnRegistratore)
        pnPulsantiTastierino.Controls.Add(cmd1)
        pnPulsantiTastierino.Controls.Add(cmd2)
        pnPulsantiTastierino.Controls.Add(cmd3)
        pnPulsantiTastierino.Controls.Add(cmd4)
        pnPulsantiTastierino.Controls.Add(cmdC)
        pnPulsantiTastierino.Controls.Add(cmd5)
        pnPulsantiTastierino.Controls.Add(cmdScn)
        pnPulsantiTastierino.Controls.Add(cmd6)
        pnPulsantiTastierino.Controls.Add(cmdX)
        pnPulsantiTastierino.Controls.Add(cmd7)
        pnPulsantiTastierino.Controls.Add(cmdOk)
        pnPulsantiTastierino.Controls.Add(cmd8)
        pnPulsantiTastierino.Controls.Add(cmd00)
        pnPulsantiTastierino.Controls.Add(cmd9)
        pnPulsantiTastierino.Controls.Add(cmd0)
        pnPulsantiTastierino.Controls.Add(cmdPunto)
        pnPulsantiTastierino.Cursor = System.Windows.Forms.Cursors.Default
        pnPulsantiTastierino.Dock = System.Windows.Forms.DockStyle.Bottom
        pnPulsantiTastierino.Location = New System.Drawing.Point(0, 55)
        pnPulsantiTastierino.Name = "pnPulsantiTastierino"
        pnPulsantiTastierino.NTSActiveTrasparency = True
        pnPulsantiTastierino.Size = New System.Drawing.Size(257, 208)
        pnPulsantiTastierino.TabIndex = 26
        pnPulsantiTastierino.Text = "NtsPanel1"
        '
        'pnRegistratore
        '
        pnRegistratore.AllowDrop = True
        pnRegistratore.Appearance.BackColor = System.Drawing.Color.Transparent
        pnRegistratore.Appearance.Options.UseBackColor = True
        pnRegistratore.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnRegistratore.Controls.Add(cmdROk)
        pnRegistratore.Controls.Add(lbComandi)
        pnRegistratore.Controls.Add(cmdRC)
        pnRegistratore.Controls.Add(cmdR1)
        pnRegistratore.Controls.Add(cmdR2)
        pnRegistratore.Controls.Add(cmdR3)
        pnRegistratore.Controls.Add(cmdR4)
        pnRegistratore.Controls.Add(cmdRX)
        pnRegistratore.Controls.Add(cmdR5)
        pnRegistratore.Controls.Add(cmdRMagg)
        pnRegistratore.Controls.Add(cmdR6)
        pnRegistratore.Controls.Add(cmdRAbbuono)
        pnRegistratore.Controls.Add(cmdR7)
        pnRegistratore.Controls.Add(cmdRSconto)
        pnRegistratore.Controls.Add(cmdR8)
        pnRegistratore.Controls.Add(cmdR00)
        pnRegistratore.Controls.Add(cmdR9)
        pnRegistratore.Controls.Add(cmdR0)
        pnRegistratore.Controls.Add(cmdRPunto)
        pnRegistratore.Cursor = System.Windows.Forms.Cursors.Default
        pnRegistratore.Dock = System.Windows.Forms.DockStyle.Fill
        pnRegistratore.Location = New System.Drawing.Point(0, 0)
        pnRegistratore.Name = "pnRegistratore"
        pnRegistratore.NTSActiveTrasparency = True
        pnRegistratore.Size = New System.Drawing.Size(257, 208)
        pnRegistratore.TabIndex = 27
        pnRegistratore.Text = "NtsPanel1"
        pnRegistratore.Visible = False
        '
        'cmdROk
        '
        cmdROk.AllowFocus = False
        cmdROk.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdROk.Appearance.Options.UseFont = True
        cmdROk.ImagePath = ""
        cmdROk.ImageText = ""
        cmdROk.Location = New System.Drawing.Point(193, 1)
        cmdROk.Name = "cmdROk"
        cmdROk.NTSContextMenu = Nothing
        cmdROk.Size = New System.Drawing.Size(60, 40)
        cmdROk.TabIndex = 25
        cmdROk.Text = "Ok"
        '
        'lbComandi
        '
        lbComandi.BackColor = System.Drawing.Color.Transparent
        lbComandi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lbComandi.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbComandi.Location = New System.Drawing.Point(6, 2)
        lbComandi.Name = "lbComandi"
        lbComandi.NTSDbField = ""
        lbComandi.Size = New System.Drawing.Size(121, 38)
        lbComandi.TabIndex = 24
        lbComandi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lbComandi.Tooltip = ""
        lbComandi.UseMnemonic = False
        '
        'cmdRC
        '
        cmdRC.AllowFocus = False
        cmdRC.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRC.Appearance.Options.UseFont = True
        cmdRC.ImagePath = ""
        cmdRC.ImageText = ""
        cmdRC.Location = New System.Drawing.Point(130, 1)
        cmdRC.Name = "cmdRC"
        cmdRC.NTSContextMenu = Nothing
        cmdRC.Size = New System.Drawing.Size(60, 40)
        cmdRC.TabIndex = 23
        cmdRC.Text = "C"
        '
        'cmdR1
        '
        cmdR1.AllowFocus = False
        cmdR1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR1.Appearance.Options.UseFont = True
        cmdR1.ImagePath = ""
        cmdR1.ImageText = ""
        cmdR1.Location = New System.Drawing.Point(4, 127)
        cmdR1.Name = "cmdR1"
        cmdR1.NTSContextMenu = Nothing
        cmdR1.Size = New System.Drawing.Size(60, 40)
        cmdR1.TabIndex = 7
        cmdR1.Text = "1"
        '
        'cmdR2
        '
        cmdR2.AllowFocus = False
        cmdR2.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR2.Appearance.Options.UseFont = True
        cmdR2.ImagePath = ""
        cmdR2.ImageText = ""
        cmdR2.Location = New System.Drawing.Point(67, 127)
        cmdR2.Name = "cmdR2"
        cmdR2.NTSContextMenu = Nothing
        cmdR2.Size = New System.Drawing.Size(60, 40)
        cmdR2.TabIndex = 8
        cmdR2.Text = "2"
        '
        'cmdR3
        '
        cmdR3.AllowFocus = False
        cmdR3.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR3.Appearance.Options.UseFont = True
        cmdR3.ImagePath = ""
        cmdR3.ImageText = ""
        cmdR3.Location = New System.Drawing.Point(130, 127)
        cmdR3.Name = "cmdR3"
        cmdR3.NTSContextMenu = Nothing
        cmdR3.Size = New System.Drawing.Size(60, 40)
        cmdR3.TabIndex = 9
        cmdR3.Text = "3"
        '
        'cmdR4
        '
        cmdR4.AllowFocus = False
        cmdR4.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR4.Appearance.Options.UseFont = True
        cmdR4.ImagePath = ""
        cmdR4.ImageText = ""
        cmdR4.Location = New System.Drawing.Point(4, 85)
        cmdR4.Name = "cmdR4"
        cmdR4.NTSContextMenu = Nothing
        cmdR4.Size = New System.Drawing.Size(60, 40)
        cmdR4.TabIndex = 10
        cmdR4.Text = "4"
        '
        'cmdRX
        '
        cmdRX.AllowFocus = False
        cmdRX.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRX.Appearance.Options.UseFont = True
        cmdRX.ImagePath = ""
        cmdRX.ImageText = ""
        cmdRX.Location = New System.Drawing.Point(193, 43)
        cmdRX.Name = "cmdRX"
        cmdRX.NTSContextMenu = Nothing
        cmdRX.Size = New System.Drawing.Size(60, 40)
        cmdRX.TabIndex = 17
        cmdRX.Text = "X"
        '
        'cmdR5
        '
        cmdR5.AllowFocus = False
        cmdR5.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR5.Appearance.Options.UseFont = True
        cmdR5.ImagePath = ""
        cmdR5.ImageText = ""
        cmdR5.Location = New System.Drawing.Point(67, 85)
        cmdR5.Name = "cmdR5"
        cmdR5.NTSContextMenu = Nothing
        cmdR5.Size = New System.Drawing.Size(60, 40)
        cmdR5.TabIndex = 11
        cmdR5.Text = "5"
        '
        'cmdRMagg
        '
        cmdRMagg.AllowFocus = False
        cmdRMagg.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRMagg.Appearance.Options.UseFont = True
        cmdRMagg.ImagePath = ""
        cmdRMagg.ImageText = ""
        cmdRMagg.Location = New System.Drawing.Point(193, 169)
        cmdRMagg.Name = "cmdRMagg"
        cmdRMagg.NTSContextMenu = Nothing
        cmdRMagg.Size = New System.Drawing.Size(60, 40)
        cmdRMagg.TabIndex = 22
        cmdRMagg.Text = "%+"
        '
        'cmdR6
        '
        cmdR6.AllowFocus = False
        cmdR6.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR6.Appearance.Options.UseFont = True
        cmdR6.ImagePath = ""
        cmdR6.ImageText = ""
        cmdR6.Location = New System.Drawing.Point(130, 85)
        cmdR6.Name = "cmdR6"
        cmdR6.NTSContextMenu = Nothing
        cmdR6.Size = New System.Drawing.Size(60, 40)
        cmdR6.TabIndex = 12
        cmdR6.Text = "6"
        '
        'cmdRAbbuono
        '
        cmdRAbbuono.AllowFocus = False
        cmdRAbbuono.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRAbbuono.Appearance.Options.UseFont = True
        cmdRAbbuono.ImagePath = ""
        cmdRAbbuono.ImageText = ""
        cmdRAbbuono.Location = New System.Drawing.Point(193, 85)
        cmdRAbbuono.Name = "cmdRAbbuono"
        cmdRAbbuono.NTSContextMenu = Nothing
        cmdRAbbuono.Size = New System.Drawing.Size(60, 40)
        cmdRAbbuono.TabIndex = 21
        cmdRAbbuono.Text = "-"
        '
        'cmdR7
        '
        cmdR7.AllowFocus = False
        cmdR7.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR7.Appearance.Options.UseFont = True
        cmdR7.ImagePath = ""
        cmdR7.ImageText = ""
        cmdR7.Location = New System.Drawing.Point(4, 43)
        cmdR7.Name = "cmdR7"
        cmdR7.NTSContextMenu = Nothing
        cmdR7.Size = New System.Drawing.Size(60, 40)
        cmdR7.TabIndex = 13
        cmdR7.Text = "7"
        '
        'cmdRSconto
        '
        cmdRSconto.AllowFocus = False
        cmdRSconto.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRSconto.Appearance.Options.UseFont = True
        cmdRSconto.ImagePath = ""
        cmdRSconto.ImageText = ""
        cmdRSconto.Location = New System.Drawing.Point(193, 127)
        cmdRSconto.Name = "cmdRSconto"
        cmdRSconto.NTSContextMenu = Nothing
        cmdRSconto.Size = New System.Drawing.Size(60, 40)
        cmdRSconto.TabIndex = 20
        cmdRSconto.Text = "%-"
        '
        'cmdR8
        '
        cmdR8.AllowFocus = False
        cmdR8.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR8.Appearance.Options.UseFont = True
        cmdR8.ImagePath = ""
        cmdR8.ImageText = ""
        cmdR8.Location = New System.Drawing.Point(67, 43)
        cmdR8.Name = "cmdR8"
        cmdR8.NTSContextMenu = Nothing
        cmdR8.Size = New System.Drawing.Size(60, 40)
        cmdR8.TabIndex = 14
        cmdR8.Text = "8"
        '
        'cmdR00
        '
        cmdR00.AllowFocus = False
        cmdR00.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR00.Appearance.Options.UseFont = True
        cmdR00.ImagePath = ""
        cmdR00.ImageText = ""
        cmdR00.Location = New System.Drawing.Point(67, 169)
        cmdR00.Name = "cmdR00"
        cmdR00.NTSContextMenu = Nothing
        cmdR00.Size = New System.Drawing.Size(60, 40)
        cmdR00.TabIndex = 19
        cmdR00.Text = "00"
        '
        'cmdR9
        '
        cmdR9.AllowFocus = False
        cmdR9.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR9.Appearance.Options.UseFont = True
        cmdR9.ImagePath = ""
        cmdR9.ImageText = ""
        cmdR9.Location = New System.Drawing.Point(130, 43)
        cmdR9.Name = "cmdR9"
        cmdR9.NTSContextMenu = Nothing
        cmdR9.Size = New System.Drawing.Size(60, 40)
        cmdR9.TabIndex = 15
        cmdR9.Text = "9"
        '
        'cmdR0
        '
        cmdR0.AllowFocus = False
        cmdR0.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdR0.Appearance.Options.UseFont = True
        cmdR0.ImagePath = ""
        cmdR0.ImageText = ""
        cmdR0.Location = New System.Drawing.Point(4, 169)
        cmdR0.Name = "cmdR0"
        cmdR0.NTSContextMenu = Nothing
        cmdR0.Size = New System.Drawing.Size(60, 40)
        cmdR0.TabIndex = 18
        cmdR0.Text = "0"
        '
        'cmdRPunto
        '
        cmdRPunto.AllowFocus = False
        cmdRPunto.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRPunto.Appearance.Options.UseFont = True
        cmdRPunto.ImagePath = ""
        cmdRPunto.ImageText = ""
    End Sub

#End Region

End Class
