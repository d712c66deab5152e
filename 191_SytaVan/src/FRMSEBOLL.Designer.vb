Partial Class FRMSEBOLL
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.pnBoll = New SytaVan.NTSPanel
        Me.lbDurata = New SytaVan.NTSLabel
        Me.edDurata = New SytaVan.NTSTextBoxNum
        Me.lbSerie = New SytaVan.NTSLabel
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.edFasea = New SytaVan.NTSTextBoxNum
        Me.lbFasea = New SytaVan.NTSLabel
        Me.edFaseda = New SytaVan.NTSTextBoxNum
        Me.lbFaseda = New SytaVan.NTSLabel
        Me.edRigaa = New SytaVan.NTSTextBoxNum
        Me.lbRigaa = New SytaVan.NTSLabel
        Me.edRigada = New SytaVan.NTSTextBoxNum
        Me.lbRigada = New SytaVan.NTSLabel
        Me.edNumorda = New SytaVan.NTSTextBoxNum
        Me.lbNumorda = New SytaVan.NTSLabel
        Me.edNumordda = New SytaVan.NTSTextBoxNum
        Me.lbNumordda = New SytaVan.NTSLabel
        Me.lbDtorda = New SytaVan.NTSLabel
        Me.edDtorda = New SytaVan.NTSTextBoxData
        Me.lbDtordda = New SytaVan.NTSLabel
        Me.edDtordda = New SytaVan.NTSTextBoxData
        Me.lbDtchiusa = New SytaVan.NTSLabel
        Me.edDtchiusa = New SytaVan.NTSTextBoxData
        Me.lbDtchiusda = New SytaVan.NTSLabel
        Me.edDtchiusda = New SytaVan.NTSTextBoxData
        Me.edOpea = New SytaVan.NTSTextBoxNum
        Me.lbOpea = New SytaVan.NTSLabel
        Me.edOpeda = New SytaVan.NTSTextBoxNum
        Me.lbOpeda = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBoll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBoll.SuspendLayout()
        CType(Me.edDurata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFasea.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFaseda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRigaa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRigada.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumorda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumordda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDtorda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDtordda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDtchiusa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDtchiusda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOpea.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOpeda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(420, 41)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(93, 26)
        Me.cmdAnnulla.TabIndex = 14
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(420, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(93, 26)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&Ok"
        '
        'pnBoll
        '
        Me.pnBoll.AllowDrop = True
        Me.pnBoll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBoll.Appearance.Options.UseBackColor = True
        Me.pnBoll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBoll.Controls.Add(Me.lbDurata)
        Me.pnBoll.Controls.Add(Me.edDurata)
        Me.pnBoll.Controls.Add(Me.lbSerie)
        Me.pnBoll.Controls.Add(Me.edSerie)
        Me.pnBoll.Controls.Add(Me.edFasea)
        Me.pnBoll.Controls.Add(Me.lbFasea)
        Me.pnBoll.Controls.Add(Me.edFaseda)
        Me.pnBoll.Controls.Add(Me.lbFaseda)
        Me.pnBoll.Controls.Add(Me.edRigaa)
        Me.pnBoll.Controls.Add(Me.lbRigaa)
        Me.pnBoll.Controls.Add(Me.edRigada)
        Me.pnBoll.Controls.Add(Me.lbRigada)
        Me.pnBoll.Controls.Add(Me.edNumorda)
        Me.pnBoll.Controls.Add(Me.lbNumorda)
        Me.pnBoll.Controls.Add(Me.edNumordda)
        Me.pnBoll.Controls.Add(Me.lbNumordda)
        Me.pnBoll.Controls.Add(Me.lbDtorda)
        Me.pnBoll.Controls.Add(Me.edDtorda)
        Me.pnBoll.Controls.Add(Me.lbDtordda)
        Me.pnBoll.Controls.Add(Me.edDtordda)
        Me.pnBoll.Controls.Add(Me.lbDtchiusa)
        Me.pnBoll.Controls.Add(Me.edDtchiusa)
        Me.pnBoll.Controls.Add(Me.lbDtchiusda)
        Me.pnBoll.Controls.Add(Me.edDtchiusda)
        Me.pnBoll.Controls.Add(Me.edOpea)
        Me.pnBoll.Controls.Add(Me.lbOpea)
        Me.pnBoll.Controls.Add(Me.edOpeda)
        Me.pnBoll.Controls.Add(Me.lbOpeda)
        Me.pnBoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBoll.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnBoll.Location = New System.Drawing.Point(0, 0)
        Me.pnBoll.Name = "pnBoll"
        Me.pnBoll.NTSActiveTrasparency = True
        Me.pnBoll.Size = New System.Drawing.Size(404, 202)
        Me.pnBoll.TabIndex = 22
        Me.pnBoll.Text = "NtsPanel1"
        '
        'lbDurata
        '
        Me.lbDurata.AutoSize = True
        Me.lbDurata.BackColor = System.Drawing.Color.Transparent
        Me.lbDurata.Location = New System.Drawing.Point(212, 171)
        Me.lbDurata.Name = "lbDurata"
        Me.lbDurata.NTSDbField = ""
        Me.lbDurata.Size = New System.Drawing.Size(98, 13)
        Me.lbDurata.TabIndex = 27
        Me.lbDurata.Text = "Durata maggiore di"
        Me.lbDurata.Tooltip = ""
        Me.lbDurata.UseMnemonic = False
        '
        'edDurata
        '
        Me.edDurata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDurata.EditValue = "0"
        Me.edDurata.Location = New System.Drawing.Point(327, 168)
        Me.edDurata.Name = "edDurata"
        Me.edDurata.NTSDbField = ""
        Me.edDurata.NTSFormat = "0"
        Me.edDurata.NTSForzaVisZoom = False
        Me.edDurata.NTSOldValue = ""
        Me.edDurata.Properties.Appearance.Options.UseTextOptions = True
        Me.edDurata.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDurata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDurata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDurata.Properties.AutoHeight = False
        Me.edDurata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDurata.Properties.MaxLength = 65536
        Me.edDurata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDurata.Size = New System.Drawing.Size(70, 20)
        Me.edDurata.TabIndex = 26
        '
        'lbSerie
        '
        Me.lbSerie.AutoSize = True
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(17, 171)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSDbField = ""
        Me.lbSerie.Size = New System.Drawing.Size(64, 13)
        Me.lbSerie.TabIndex = 25
        Me.lbSerie.Text = "Serie ordine"
        Me.lbSerie.Tooltip = ""
        Me.lbSerie.UseMnemonic = False
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.EditValue = ""
        Me.edSerie.Location = New System.Drawing.Point(149, 168)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 20)
        Me.edSerie.TabIndex = 24
        '
        'edFasea
        '
        Me.edFasea.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFasea.EditValue = "0"
        Me.edFasea.Location = New System.Drawing.Point(347, 142)
        Me.edFasea.Name = "edFasea"
        Me.edFasea.NTSDbField = ""
        Me.edFasea.NTSFormat = "0"
        Me.edFasea.NTSForzaVisZoom = False
        Me.edFasea.NTSOldValue = ""
        Me.edFasea.Properties.Appearance.Options.UseTextOptions = True
        Me.edFasea.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFasea.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFasea.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFasea.Properties.AutoHeight = False
        Me.edFasea.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edFasea.Properties.MaxLength = 65536
        Me.edFasea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFasea.Size = New System.Drawing.Size(50, 20)
        Me.edFasea.TabIndex = 23
        '
        'lbFasea
        '
        Me.lbFasea.AutoSize = True
        Me.lbFasea.BackColor = System.Drawing.Color.Transparent
        Me.lbFasea.Location = New System.Drawing.Point(212, 145)
        Me.lbFasea.Name = "lbFasea"
        Me.lbFasea.NTSDbField = ""
        Me.lbFasea.Size = New System.Drawing.Size(38, 13)
        Me.lbFasea.TabIndex = 22
        Me.lbFasea.Text = "A fase"
        Me.lbFasea.Tooltip = ""
        Me.lbFasea.UseMnemonic = False
        '
        'edFaseda
        '
        Me.edFaseda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFaseda.EditValue = "0"
        Me.edFaseda.Location = New System.Drawing.Point(144, 142)
        Me.edFaseda.Name = "edFaseda"
        Me.edFaseda.NTSDbField = ""
        Me.edFaseda.NTSFormat = "0"
        Me.edFaseda.NTSForzaVisZoom = False
        Me.edFaseda.NTSOldValue = ""
        Me.edFaseda.Properties.Appearance.Options.UseTextOptions = True
        Me.edFaseda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFaseda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFaseda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFaseda.Properties.AutoHeight = False
        Me.edFaseda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edFaseda.Properties.MaxLength = 65536
        Me.edFaseda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFaseda.Size = New System.Drawing.Size(50, 20)
        Me.edFaseda.TabIndex = 21
        '
        'lbFaseda
        '
        Me.lbFaseda.AutoSize = True
        Me.lbFaseda.BackColor = System.Drawing.Color.Transparent
        Me.lbFaseda.Location = New System.Drawing.Point(17, 145)
        Me.lbFaseda.Name = "lbFaseda"
        Me.lbFaseda.NTSDbField = ""
        Me.lbFaseda.Size = New System.Drawing.Size(44, 13)
        Me.lbFaseda.TabIndex = 20
        Me.lbFaseda.Text = "Da fase"
        Me.lbFaseda.Tooltip = ""
        Me.lbFaseda.UseMnemonic = False
        '
        'edRigaa
        '
        Me.edRigaa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRigaa.EditValue = "0"
        Me.edRigaa.Location = New System.Drawing.Point(327, 116)
        Me.edRigaa.Name = "edRigaa"
        Me.edRigaa.NTSDbField = ""
        Me.edRigaa.NTSFormat = "0"
        Me.edRigaa.NTSForzaVisZoom = False
        Me.edRigaa.NTSOldValue = ""
        Me.edRigaa.Properties.Appearance.Options.UseTextOptions = True
        Me.edRigaa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRigaa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRigaa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRigaa.Properties.AutoHeight = False
        Me.edRigaa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRigaa.Properties.MaxLength = 65536
        Me.edRigaa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRigaa.Size = New System.Drawing.Size(70, 20)
        Me.edRigaa.TabIndex = 19
        '
        'lbRigaa
        '
        Me.lbRigaa.AutoSize = True
        Me.lbRigaa.BackColor = System.Drawing.Color.Transparent
        Me.lbRigaa.Location = New System.Drawing.Point(212, 119)
        Me.lbRigaa.Name = "lbRigaa"
        Me.lbRigaa.NTSDbField = ""
        Me.lbRigaa.Size = New System.Drawing.Size(35, 13)
        Me.lbRigaa.TabIndex = 18
        Me.lbRigaa.Text = "A riga"
        Me.lbRigaa.Tooltip = ""
        Me.lbRigaa.UseMnemonic = False
        '
        'edRigada
        '
        Me.edRigada.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRigada.EditValue = "0"
        Me.edRigada.Location = New System.Drawing.Point(124, 116)
        Me.edRigada.Name = "edRigada"
        Me.edRigada.NTSDbField = ""
        Me.edRigada.NTSFormat = "0"
        Me.edRigada.NTSForzaVisZoom = False
        Me.edRigada.NTSOldValue = ""
        Me.edRigada.Properties.Appearance.Options.UseTextOptions = True
        Me.edRigada.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRigada.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRigada.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRigada.Properties.AutoHeight = False
        Me.edRigada.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRigada.Properties.MaxLength = 65536
        Me.edRigada.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRigada.Size = New System.Drawing.Size(70, 20)
        Me.edRigada.TabIndex = 17
        '
        'lbRigada
        '
        Me.lbRigada.AutoSize = True
        Me.lbRigada.BackColor = System.Drawing.Color.Transparent
        Me.lbRigada.Location = New System.Drawing.Point(17, 119)
        Me.lbRigada.Name = "lbRigada"
        Me.lbRigada.NTSDbField = ""
        Me.lbRigada.Size = New System.Drawing.Size(41, 13)
        Me.lbRigada.TabIndex = 16
        Me.lbRigada.Text = "Da riga"
        Me.lbRigada.Tooltip = ""
        Me.lbRigada.UseMnemonic = False
        '
        'edNumorda
        '
        Me.edNumorda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumorda.EditValue = "0"
        Me.edNumorda.Location = New System.Drawing.Point(327, 90)
        Me.edNumorda.Name = "edNumorda"
        Me.edNumorda.NTSDbField = ""
        Me.edNumorda.NTSFormat = "0"
        Me.edNumorda.NTSForzaVisZoom = False
        Me.edNumorda.NTSOldValue = ""
        Me.edNumorda.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumorda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumorda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumorda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumorda.Properties.AutoHeight = False
        Me.edNumorda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumorda.Properties.MaxLength = 65536
        Me.edNumorda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumorda.Size = New System.Drawing.Size(70, 20)
        Me.edNumorda.TabIndex = 15
        '
        'lbNumorda
        '
        Me.lbNumorda.AutoSize = True
        Me.lbNumorda.BackColor = System.Drawing.Color.Transparent
        Me.lbNumorda.Location = New System.Drawing.Point(212, 93)
        Me.lbNumorda.Name = "lbNumorda"
        Me.lbNumorda.NTSDbField = ""
        Me.lbNumorda.Size = New System.Drawing.Size(86, 13)
        Me.lbNumorda.TabIndex = 14
        Me.lbNumorda.Text = "A numero ordine"
        Me.lbNumorda.Tooltip = ""
        Me.lbNumorda.UseMnemonic = False
        '
        'edNumordda
        '
        Me.edNumordda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumordda.EditValue = "0"
        Me.edNumordda.Location = New System.Drawing.Point(124, 90)
        Me.edNumordda.Name = "edNumordda"
        Me.edNumordda.NTSDbField = ""
        Me.edNumordda.NTSFormat = "0"
        Me.edNumordda.NTSForzaVisZoom = False
        Me.edNumordda.NTSOldValue = ""
        Me.edNumordda.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumordda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumordda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumordda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumordda.Properties.AutoHeight = False
        Me.edNumordda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumordda.Properties.MaxLength = 65536
        Me.edNumordda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumordda.Size = New System.Drawing.Size(70, 20)
        Me.edNumordda.TabIndex = 13
        '
        'lbNumordda
        '
        Me.lbNumordda.AutoSize = True
        Me.lbNumordda.BackColor = System.Drawing.Color.Transparent
        Me.lbNumordda.Location = New System.Drawing.Point(17, 93)
        Me.lbNumordda.Name = "lbNumordda"
        Me.lbNumordda.NTSDbField = ""
        Me.lbNumordda.Size = New System.Drawing.Size(92, 13)
        Me.lbNumordda.TabIndex = 12
        Me.lbNumordda.Text = "Da numero ordine"
        Me.lbNumordda.Tooltip = ""
        Me.lbNumordda.UseMnemonic = False
        '
        'lbDtorda
        '
        Me.lbDtorda.AutoSize = True
        Me.lbDtorda.BackColor = System.Drawing.Color.Transparent
        Me.lbDtorda.Location = New System.Drawing.Point(212, 67)
        Me.lbDtorda.Name = "lbDtorda"
        Me.lbDtorda.NTSDbField = ""
        Me.lbDtorda.Size = New System.Drawing.Size(72, 13)
        Me.lbDtorda.TabIndex = 11
        Me.lbDtorda.Text = "A data ordine"
        Me.lbDtorda.Tooltip = ""
        Me.lbDtorda.UseMnemonic = False
        '
        'edDtorda
        '
        Me.edDtorda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDtorda.EditValue = "01/01/2000"
        Me.edDtorda.Location = New System.Drawing.Point(313, 64)
        Me.edDtorda.Name = "edDtorda"
        Me.edDtorda.NTSDbField = ""
        Me.edDtorda.NTSForzaVisZoom = False
        Me.edDtorda.NTSOldValue = ""
        Me.edDtorda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDtorda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDtorda.Properties.AutoHeight = False
        Me.edDtorda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDtorda.Properties.MaxLength = 65536
        Me.edDtorda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDtorda.Size = New System.Drawing.Size(84, 20)
        Me.edDtorda.TabIndex = 10
        '
        'lbDtordda
        '
        Me.lbDtordda.AutoSize = True
        Me.lbDtordda.BackColor = System.Drawing.Color.Transparent
        Me.lbDtordda.Location = New System.Drawing.Point(17, 67)
        Me.lbDtordda.Name = "lbDtordda"
        Me.lbDtordda.NTSDbField = ""
        Me.lbDtordda.Size = New System.Drawing.Size(78, 13)
        Me.lbDtordda.TabIndex = 9
        Me.lbDtordda.Text = "Da data ordine"
        Me.lbDtordda.Tooltip = ""
        Me.lbDtordda.UseMnemonic = False
        '
        'edDtordda
        '
        Me.edDtordda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDtordda.EditValue = "01/01/2000"
        Me.edDtordda.Location = New System.Drawing.Point(110, 64)
        Me.edDtordda.Name = "edDtordda"
        Me.edDtordda.NTSDbField = ""
        Me.edDtordda.NTSForzaVisZoom = False
        Me.edDtordda.NTSOldValue = ""
        Me.edDtordda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDtordda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDtordda.Properties.AutoHeight = False
        Me.edDtordda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDtordda.Properties.MaxLength = 65536
        Me.edDtordda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDtordda.Size = New System.Drawing.Size(84, 20)
        Me.edDtordda.TabIndex = 8
        '
        'lbDtchiusa
        '
        Me.lbDtchiusa.AutoSize = True
        Me.lbDtchiusa.BackColor = System.Drawing.Color.Transparent
        Me.lbDtchiusa.Location = New System.Drawing.Point(212, 41)
        Me.lbDtchiusa.Name = "lbDtchiusa"
        Me.lbDtchiusa.NTSDbField = ""
        Me.lbDtchiusa.Size = New System.Drawing.Size(82, 13)
        Me.lbDtchiusa.TabIndex = 7
        Me.lbDtchiusa.Text = "A data chiusura"
        Me.lbDtchiusa.Tooltip = ""
        Me.lbDtchiusa.UseMnemonic = False
        '
        'edDtchiusa
        '
        Me.edDtchiusa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDtchiusa.EditValue = "01/01/2000"
        Me.edDtchiusa.Location = New System.Drawing.Point(313, 38)
        Me.edDtchiusa.Name = "edDtchiusa"
        Me.edDtchiusa.NTSDbField = ""
        Me.edDtchiusa.NTSForzaVisZoom = False
        Me.edDtchiusa.NTSOldValue = ""
        Me.edDtchiusa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDtchiusa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDtchiusa.Properties.AutoHeight = False
        Me.edDtchiusa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDtchiusa.Properties.MaxLength = 65536
        Me.edDtchiusa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDtchiusa.Size = New System.Drawing.Size(84, 20)
        Me.edDtchiusa.TabIndex = 6
        '
        'lbDtchiusda
        '
        Me.lbDtchiusda.AutoSize = True
        Me.lbDtchiusda.BackColor = System.Drawing.Color.Transparent
        Me.lbDtchiusda.Location = New System.Drawing.Point(17, 41)
        Me.lbDtchiusda.Name = "lbDtchiusda"
        Me.lbDtchiusda.NTSDbField = ""
        Me.lbDtchiusda.Size = New System.Drawing.Size(88, 13)
        Me.lbDtchiusda.TabIndex = 5
        Me.lbDtchiusda.Text = "Da data chiusura"
        Me.lbDtchiusda.Tooltip = ""
        Me.lbDtchiusda.UseMnemonic = False
        '
        'edDtchiusda
        '
        Me.edDtchiusda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDtchiusda.EditValue = "01/01/2000"
        Me.edDtchiusda.Location = New System.Drawing.Point(110, 38)
        Me.edDtchiusda.Name = "edDtchiusda"
        Me.edDtchiusda.NTSDbField = ""
        Me.edDtchiusda.NTSForzaVisZoom = False
        Me.edDtchiusda.NTSOldValue = ""
        Me.edDtchiusda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDtchiusda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDtchiusda.Properties.AutoHeight = False
        Me.edDtchiusda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDtchiusda.Properties.MaxLength = 65536
        Me.edDtchiusda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDtchiusda.Size = New System.Drawing.Size(84, 20)
        Me.edDtchiusda.TabIndex = 4
        '
        'edOpea
        '
        Me.edOpea.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOpea.EditValue = "0"
        Me.edOpea.Location = New System.Drawing.Point(347, 12)
        Me.edOpea.Name = "edOpea"
        Me.edOpea.NTSDbField = ""
        Me.edOpea.NTSFormat = "0"
        Me.edOpea.NTSForzaVisZoom = False
        Me.edOpea.NTSOldValue = ""
        Me.edOpea.Properties.Appearance.Options.UseTextOptions = True
        Me.edOpea.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOpea.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOpea.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOpea.Properties.AutoHeight = False
        Me.edOpea.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edOpea.Properties.MaxLength = 65536
        Me.edOpea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOpea.Size = New System.Drawing.Size(50, 20)
        Me.edOpea.TabIndex = 3
        '
        'lbOpea
        '
        Me.lbOpea.AutoSize = True
        Me.lbOpea.BackColor = System.Drawing.Color.Transparent
        Me.lbOpea.Location = New System.Drawing.Point(212, 15)
        Me.lbOpea.Name = "lbOpea"
        Me.lbOpea.NTSDbField = ""
        Me.lbOpea.Size = New System.Drawing.Size(65, 13)
        Me.lbOpea.TabIndex = 2
        Me.lbOpea.Text = "A operatore"
        Me.lbOpea.Tooltip = ""
        Me.lbOpea.UseMnemonic = False
        '
        'edOpeda
        '
        Me.edOpeda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOpeda.EditValue = "0"
        Me.edOpeda.Location = New System.Drawing.Point(144, 12)
        Me.edOpeda.Name = "edOpeda"
        Me.edOpeda.NTSDbField = ""
        Me.edOpeda.NTSFormat = "0"
        Me.edOpeda.NTSForzaVisZoom = False
        Me.edOpeda.NTSOldValue = ""
        Me.edOpeda.Properties.Appearance.Options.UseTextOptions = True
        Me.edOpeda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOpeda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOpeda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOpeda.Properties.AutoHeight = False
        Me.edOpeda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edOpeda.Properties.MaxLength = 65536
        Me.edOpeda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOpeda.Size = New System.Drawing.Size(50, 20)
        Me.edOpeda.TabIndex = 1
        '
        'lbOpeda
        '
        Me.lbOpeda.AutoSize = True
        Me.lbOpeda.BackColor = System.Drawing.Color.Transparent
        Me.lbOpeda.Location = New System.Drawing.Point(17, 15)
        Me.lbOpeda.Name = "lbOpeda"
        Me.lbOpeda.NTSDbField = ""
        Me.lbOpeda.Size = New System.Drawing.Size(71, 13)
        Me.lbOpeda.TabIndex = 0
        Me.lbOpeda.Text = "Da operatore"
        Me.lbOpeda.Tooltip = ""
        Me.lbOpeda.UseMnemonic = False
        '
        'FRMSEBOLL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(527, 202)
        Me.Controls.Add(Me.pnBoll)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FRMSEBOLL"
        Me.Text = "SELEZIONE LAVORAZIONI GIÀ VERSATE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBoll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBoll.ResumeLayout(False)
        Me.pnBoll.PerformLayout()
        CType(Me.edDurata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFasea.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFaseda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRigaa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRigada.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumorda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumordda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDtorda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDtordda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDtchiusa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDtchiusda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOpea.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOpeda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents edOpeda As SytaVan.NTSTextBoxNum
    Public WithEvents lbOpeda As SytaVan.NTSLabel
    Public WithEvents lbDtchiusa As SytaVan.NTSLabel
    Public WithEvents edDtchiusa As SytaVan.NTSTextBoxData
    Public WithEvents lbDtchiusda As SytaVan.NTSLabel
    Public WithEvents edDtchiusda As SytaVan.NTSTextBoxData
    Public WithEvents edOpea As SytaVan.NTSTextBoxNum
    Public WithEvents lbOpea As SytaVan.NTSLabel
    Public WithEvents edNumorda As SytaVan.NTSTextBoxNum
    Public WithEvents lbNumorda As SytaVan.NTSLabel
    Public WithEvents edNumordda As SytaVan.NTSTextBoxNum
    Public WithEvents lbNumordda As SytaVan.NTSLabel
    Public WithEvents lbDtorda As SytaVan.NTSLabel
    Public WithEvents edDtorda As SytaVan.NTSTextBoxData
    Public WithEvents lbDtordda As SytaVan.NTSLabel
    Public WithEvents edDtordda As SytaVan.NTSTextBoxData
    Public WithEvents lbDurata As SytaVan.NTSLabel
    Public WithEvents edDurata As SytaVan.NTSTextBoxNum
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edFasea As SytaVan.NTSTextBoxNum
    Public WithEvents lbFasea As SytaVan.NTSLabel
    Public WithEvents edFaseda As SytaVan.NTSTextBoxNum
    Public WithEvents lbFaseda As SytaVan.NTSLabel
    Public WithEvents edRigaa As SytaVan.NTSTextBoxNum
    Public WithEvents lbRigaa As SytaVan.NTSLabel
    Public WithEvents edRigada As SytaVan.NTSTextBoxNum
    Public WithEvents lbRigada As SytaVan.NTSLabel
    Public WithEvents pnBoll As SytaVan.NTSPanel
End Class
