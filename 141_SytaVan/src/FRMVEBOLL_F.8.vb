Imports BEVEBOLL
Imports BEVECOPA
Imports BEMGDOCU
Imports BEMGDOCU.BEMGDOCU
Imports BEMGDOCU.Legami
Imports BEMGDOCU.Stati
Imports BEMGDOCU.StatiDocumento
Imports BEMGDOCU.Protocolli
Imports BEMGDOCU.TipoStatoDocumento
Imports BEMGDOCU.DocUtils
Imports BEVEBOLL.Entità

Imports BEMGDOCU.WFLogica
Imports BEMGDOCU.WFEntità
Imports BEMGDOCU.ExtensionMethods
Imports BEVEBOLL.VEBOLL

Imports BusinessLogic.Entità
Imports BusinessLogic.ExtensionMethods
Imports BusinessLogic.Enumeratori


Imports System.Windows.Forms


Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL
#Region " Codice generato da Progettazione Maschere Windows "

    'Il contenuto del metodo 'InitializeComponent' può essere modificato con l'editor codice.
    Private Sub InitializeComponentPart5()
        '
        'edEt_totomag
        '
        Me.edEt_totomag.Properties.AutoHeight = False
        Me.edEt_totomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totomag.Properties.MaxLength = 65536
        Me.edEt_totomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totomag.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totomag.TabIndex = 84
        '
        'edTotSpese
        '
        Me.edTotSpese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpese.EditValue = "0"
        Me.edTotSpese.Enabled = False
        Me.edTotSpese.Location = New System.Drawing.Point(160, 127)
        Me.edTotSpese.Name = "edTotSpese"
        Me.edTotSpese.NTSDbField = ""
        Me.edTotSpese.NTSFormat = "0"
        Me.edTotSpese.NTSForzaVisZoom = False
        Me.edTotSpese.NTSOldValue = ""
        Me.edTotSpese.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotSpese.Properties.Appearance.Options.UseBackColor = True
        Me.edTotSpese.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotSpese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotSpese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotSpese.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotSpese.Properties.AutoHeight = False
        Me.edTotSpese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotSpese.Properties.MaxLength = 65536
        Me.edTotSpese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpese.Size = New System.Drawing.Size(77, 20)
        Me.edTotSpese.TabIndex = 72
        '
        'lbOmaggi
        '
        Me.lbOmaggi.AutoSize = True
        Me.lbOmaggi.BackColor = System.Drawing.Color.Transparent
        Me.lbOmaggi.Location = New System.Drawing.Point(268, 43)
        Me.lbOmaggi.Name = "lbOmaggi"
        Me.lbOmaggi.NTSDbField = ""
        Me.lbOmaggi.Size = New System.Drawing.Size(43, 13)
        Me.lbOmaggi.TabIndex = 83
        Me.lbOmaggi.Text = "Omaggi"
        Me.lbOmaggi.Tooltip = ""
        Me.lbOmaggi.UseMnemonic = False
        '
        'edEt_totmercev
        '
        Me.edEt_totmercev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmercev.EditValue = "0"
        Me.edEt_totmercev.Enabled = False
        Me.edEt_totmercev.Location = New System.Drawing.Point(78, 107)
        Me.edEt_totmercev.Name = "edEt_totmercev"
        Me.edEt_totmercev.NTSDbField = ""
        Me.edEt_totmercev.NTSFormat = "0"
        Me.edEt_totmercev.NTSForzaVisZoom = False
        Me.edEt_totmercev.NTSOldValue = ""
        Me.edEt_totmercev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totmercev.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totmercev.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totmercev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totmercev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totmercev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totmercev.Properties.AutoHeight = False
        Me.edEt_totmercev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totmercev.Properties.MaxLength = 65536
        Me.edEt_totmercev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totmercev.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totmercev.TabIndex = 70
        '
        'edEt_totdoc
        '
        Me.edEt_totdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totdoc.EditValue = "0"
        Me.edEt_totdoc.Enabled = False
        Me.edEt_totdoc.Location = New System.Drawing.Point(422, 20)
        Me.edEt_totdoc.Name = "edEt_totdoc"
        Me.edEt_totdoc.NTSDbField = ""
        Me.edEt_totdoc.NTSFormat = "0"
        Me.edEt_totdoc.NTSForzaVisZoom = False
        Me.edEt_totdoc.NTSOldValue = ""
        Me.edEt_totdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totdoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totdoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totdoc.Properties.AutoHeight = False
        Me.edEt_totdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totdoc.Properties.MaxLength = 65536
        Me.edEt_totdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totdoc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totdoc.TabIndex = 81
        '
        'lbImponibile
        '
        Me.lbImponibile.AutoSize = True
        Me.lbImponibile.BackColor = System.Drawing.Color.Transparent
        Me.lbImponibile.Location = New System.Drawing.Point(6, 150)
        Me.lbImponibile.Name = "lbImponibile"
        Me.lbImponibile.NTSDbField = ""
        Me.lbImponibile.Size = New System.Drawing.Size(55, 13)
        Me.lbImponibile.TabIndex = 74
        Me.lbImponibile.Text = "Imponibile"
        Me.lbImponibile.Tooltip = ""
        Me.lbImponibile.UseMnemonic = False
        '
        'edEt_pagatov
        '
        Me.edEt_pagatov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagatov.EditValue = "0"
        Me.edEt_pagatov.Location = New System.Drawing.Point(340, 87)
        Me.edEt_pagatov.Name = "edEt_pagatov"
        Me.edEt_pagatov.NTSDbField = ""
        Me.edEt_pagatov.NTSFormat = "0"
        Me.edEt_pagatov.NTSForzaVisZoom = False
        Me.edEt_pagatov.NTSOldValue = ""
        Me.edEt_pagatov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagatov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagatov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagatov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagatov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagatov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagatov.Properties.AutoHeight = False
        Me.edEt_pagatov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagatov.Properties.MaxLength = 65536
        Me.edEt_pagatov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagatov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagatov.TabIndex = 88
        '
        'edTotImponib
        '
        Me.edTotImponib.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotImponib.EditValue = "0"
        Me.edTotImponib.Enabled = False
        Me.edTotImponib.Location = New System.Drawing.Point(160, 147)
        Me.edTotImponib.Name = "edTotImponib"
        Me.edTotImponib.NTSDbField = ""
        Me.edTotImponib.NTSFormat = "0"
        Me.edTotImponib.NTSForzaVisZoom = False
        Me.edTotImponib.NTSOldValue = ""
        Me.edTotImponib.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotImponib.Properties.Appearance.Options.UseBackColor = True
        Me.edTotImponib.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotImponib.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotImponib.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotImponib.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotImponib.Properties.AutoHeight = False
        Me.edTotImponib.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotImponib.Properties.MaxLength = 65536
        Me.edTotImponib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotImponib.Size = New System.Drawing.Size(77, 20)
        Me.edTotImponib.TabIndex = 75
        '
        'lbDocumento
        '
        Me.lbDocumento.AutoSize = True
        Me.lbDocumento.BackColor = System.Drawing.Color.Transparent
        Me.lbDocumento.Location = New System.Drawing.Point(268, 23)
        Me.lbDocumento.Name = "lbDocumento"
        Me.lbDocumento.NTSDbField = ""
        Me.lbDocumento.Size = New System.Drawing.Size(61, 13)
        Me.lbDocumento.TabIndex = 80
        Me.lbDocumento.Text = "Documento"
        Me.lbDocumento.Tooltip = ""
        Me.lbDocumento.UseMnemonic = False
        '
        'edEt_bolliv
        '
        Me.edEt_bolliv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolliv.EditValue = "0"
        Me.edEt_bolliv.Enabled = False
        Me.edEt_bolliv.Location = New System.Drawing.Point(78, 80)
        Me.edEt_bolliv.Name = "edEt_bolliv"
        Me.edEt_bolliv.NTSDbField = ""
        Me.edEt_bolliv.NTSFormat = "0"
        Me.edEt_bolliv.NTSForzaVisZoom = False
        Me.edEt_bolliv.NTSOldValue = ""
        Me.edEt_bolliv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_bolliv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_bolliv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_bolliv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_bolliv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_bolliv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_bolliv.Properties.AutoHeight = False
        Me.edEt_bolliv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_bolliv.Properties.MaxLength = 65536
        Me.edEt_bolliv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_bolliv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_bolliv.TabIndex = 67
        '
        'edEt_totomagv
        '
        Me.edEt_totomagv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_totomagv.EditValue = "0"
        Me.edEt_totomagv.Enabled = False
        Me.edEt_totomagv.Location = New System.Drawing.Point(340, 40)
        Me.edEt_totomagv.Name = "edEt_totomagv"
        Me.edEt_totomagv.NTSDbField = ""
        Me.edEt_totomagv.NTSFormat = "0"
        Me.edEt_totomagv.NTSForzaVisZoom = False
        Me.edEt_totomagv.NTSOldValue = ""
        Me.edEt_totomagv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totomagv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totomagv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totomagv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totomagv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totomagv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totomagv.Properties.AutoHeight = False
        Me.edEt_totomagv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totomagv.Properties.MaxLength = 65536
        Me.edEt_totomagv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totomagv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totomagv.TabIndex = 85
        '
        'edEt_speaccv
        '
        Me.edEt_speaccv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speaccv.EditValue = "0"
        Me.edEt_speaccv.Location = New System.Drawing.Point(78, 20)
        Me.edEt_speaccv.Name = "edEt_speaccv"
        Me.edEt_speaccv.NTSDbField = ""
        Me.edEt_speaccv.NTSFormat = "0"
        Me.edEt_speaccv.NTSForzaVisZoom = False
        Me.edEt_speaccv.NTSOldValue = ""
        Me.edEt_speaccv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speaccv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speaccv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speaccv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speaccv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speaccv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speaccv.Properties.AutoHeight = False
        Me.edEt_speaccv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speaccv.Properties.MaxLength = 65536
        Me.edEt_speaccv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speaccv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speaccv.TabIndex = 58
        '
        'edEt_totdocv
        '
        Me.edEt_totdocv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_totdocv.EditValue = "0"
        Me.edEt_totdocv.Enabled = False
        Me.edEt_totdocv.Location = New System.Drawing.Point(340, 20)
        Me.edEt_totdocv.Name = "edEt_totdocv"
        Me.edEt_totdocv.NTSDbField = ""
        Me.edEt_totdocv.NTSFormat = "0"
        Me.edEt_totdocv.NTSForzaVisZoom = False
        Me.edEt_totdocv.NTSOldValue = ""
        Me.edEt_totdocv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totdocv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totdocv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totdocv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totdocv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totdocv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totdocv.Properties.AutoHeight = False
        Me.edEt_totdocv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totdocv.Properties.MaxLength = 65536
        Me.edEt_totdocv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totdocv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totdocv.TabIndex = 82
        '
        'lbImposta
        '
        Me.lbImposta.AutoSize = True
        Me.lbImposta.BackColor = System.Drawing.Color.Transparent
        Me.lbImposta.Location = New System.Drawing.Point(6, 170)
        Me.lbImposta.Name = "lbImposta"
        Me.lbImposta.NTSDbField = ""
        Me.lbImposta.Size = New System.Drawing.Size(46, 13)
        Me.lbImposta.TabIndex = 77
        Me.lbImposta.Text = "Imposta"
        Me.lbImposta.Tooltip = ""
        Me.lbImposta.UseMnemonic = False
        '
        'edEt_speincv
        '
        Me.edEt_speincv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speincv.EditValue = "0"
        Me.edEt_speincv.Enabled = False
        Me.edEt_speincv.Location = New System.Drawing.Point(78, 60)
        Me.edEt_speincv.Name = "edEt_speincv"
        Me.edEt_speincv.NTSDbField = ""
        Me.edEt_speincv.NTSFormat = "0"
        Me.edEt_speincv.NTSForzaVisZoom = False
        Me.edEt_speincv.NTSOldValue = ""
        Me.edEt_speincv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speincv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speincv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speincv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speincv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speincv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speincv.Properties.AutoHeight = False
        Me.edEt_speincv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speincv.Properties.MaxLength = 65536
        Me.edEt_speincv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speincv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speincv.TabIndex = 64
        '
        'edTotIva
        '
        Me.edTotIva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotIva.EditValue = "0"
        Me.edTotIva.Enabled = False
        Me.edTotIva.Location = New System.Drawing.Point(160, 167)
        Me.edTotIva.Name = "edTotIva"
        Me.edTotIva.NTSDbField = ""
        Me.edTotIva.NTSFormat = "0"
        Me.edTotIva.NTSForzaVisZoom = False
        Me.edTotIva.NTSOldValue = ""
        Me.edTotIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotIva.Properties.Appearance.Options.UseBackColor = True
        Me.edTotIva.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotIva.Properties.AutoHeight = False
        Me.edTotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotIva.Properties.MaxLength = 65536
        Me.edTotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotIva.Size = New System.Drawing.Size(77, 20)
        Me.edTotIva.TabIndex = 78
        '
        'edEt_speimbv
        '
        Me.edEt_speimbv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimbv.EditValue = "0"
        Me.edEt_speimbv.Location = New System.Drawing.Point(78, 40)
        Me.edEt_speimbv.Name = "edEt_speimbv"
        Me.edEt_speimbv.NTSDbField = ""
        Me.edEt_speimbv.NTSFormat = "0"
        Me.edEt_speimbv.NTSForzaVisZoom = False
        Me.edEt_speimbv.NTSOldValue = ""
        Me.edEt_speimbv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimbv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimbv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimbv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimbv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimbv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimbv.Properties.AutoHeight = False
        Me.edEt_speimbv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimbv.Properties.MaxLength = 65536
        Me.edEt_speimbv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speimbv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speimbv.TabIndex = 61
        '
        'pnPiedeSx
        '
        Me.pnPiedeSx.AllowDrop = True
        Me.pnPiedeSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeSx.Appearance.Options.UseBackColor = True
        Me.pnPiedeSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeTrasporto)
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeTotali)
        Me.pnPiedeSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnPiedeSx.Location = New System.Drawing.Point(0, 0)
        Me.pnPiedeSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeSx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeSx.Name = "pnPiedeSx"
        Me.pnPiedeSx.NTSActiveTrasparency = True
        Me.pnPiedeSx.Size = New System.Drawing.Size(152, 649)
        Me.pnPiedeSx.TabIndex = 130
        '
        'cmdPiedeTrasporto
        '
        Me.cmdPiedeTrasporto.ImagePath = ""
        Me.cmdPiedeTrasporto.ImageText = ""
        Me.cmdPiedeTrasporto.Location = New System.Drawing.Point(3, 36)
        Me.cmdPiedeTrasporto.Name = "cmdPiedeTrasporto"
        Me.cmdPiedeTrasporto.NTSContextMenu = Nothing
        Me.cmdPiedeTrasporto.Size = New System.Drawing.Size(140, 28)
        Me.cmdPiedeTrasporto.TabIndex = 120
        Me.cmdPiedeTrasporto.Text = "Altri dati Piede"
        '
        'cmdPiedeTotali
        '
        Me.cmdPiedeTotali.ImagePath = ""
        Me.cmdPiedeTotali.ImageText = ""
        Me.cmdPiedeTotali.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.cmdPiedeTotali.Location = New System.Drawing.Point(3, 6)
        Me.cmdPiedeTotali.Name = "cmdPiedeTotali"
        Me.cmdPiedeTotali.NTSContextMenu = Nothing
        Me.cmdPiedeTotali.Size = New System.Drawing.Size(140, 28)
        Me.cmdPiedeTotali.TabIndex = 118
        Me.cmdPiedeTotali.Text = "Totali"
        '
        'TabPage2
        '
        Me.TabPage2.AllowDrop = True
        Me.TabPage2.Controls.Add(Me.pnGriglia)
        Me.TabPage2.Controls.Add(Me.pnCorpo)
        Me.TabPage2.Enable = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(723, 649)
        Me.TabPage2.Text = "&2 - Corpo"
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grRighe)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 43)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSActiveTrasparency = True
        Me.pnGriglia.Size = New System.Drawing.Size(723, 606)
        Me.pnGriglia.TabIndex = 2
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grRighe.EmbeddedNavigator
        '
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(723, 606)
        Me.grRighe.TabIndex = 1
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.xxo_percricarico.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percricarico.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percricarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_percricarico.Caption = "% Ricarico"
        Me.xxo_percricarico.Enabled = False
        Me.xxo_percricarico.FieldName = "xxo_percricarico"
        Me.xxo_percricarico.Name = "xxo_percricarico"
        Me.xxo_percricarico.NTSRepositoryComboBox = Nothing
        Me.xxo_percricarico.NTSRepositoryItemCheck = Nothing
        Me.xxo_percricarico.NTSRepositoryItemMemo = Nothing
        Me.xxo_percricarico.NTSRepositoryItemText = Nothing
        Me.xxo_percricarico.OptionsColumn.AllowEdit = False
        Me.xxo_percricarico.OptionsColumn.ReadOnly = True
        Me.xxo_percmargine.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percmargine.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percmargine.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_percmargine.Caption = "% Margine"
        Me.xxo_percmargine.Enabled = False
        Me.xxo_percmargine.FieldName = "xxo_percmargine"
        Me.xxo_percmargine.Name = "xxo_percmargine"
        Me.xxo_percmargine.NTSRepositoryComboBox = Nothing
        Me.xxo_percmargine.NTSRepositoryItemCheck = Nothing
        Me.xxo_percmargine.NTSRepositoryItemMemo = Nothing
        Me.xxo_percmargine.NTSRepositoryItemText = Nothing
        Me.xxo_percmargine.OptionsColumn.AllowEdit = False
        Me.xxo_percmargine.OptionsColumn.ReadOnly = True
        Me.xxo_marginevalore.AppearanceCell.Options.UseBackColor = True
        Me.xxo_marginevalore.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_marginevalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_marginevalore.Caption = "Margine valore"
        Me.xxo_marginevalore.Enabled = False
        Me.xxo_marginevalore.FieldName = "xxo_marginevalore"
        Me.xxo_marginevalore.Name = "xxo_marginevalore"
        Me.xxo_marginevalore.NTSRepositoryComboBox = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemCheck = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemMemo = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemText = Nothing
        Me.xxo_marginevalore.OptionsColumn.AllowEdit = False
        Me.xxo_marginevalore.OptionsColumn.ReadOnly = True
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.ec_riga, Me.ec_matric, Me.ec_codart, Me.ec_descr, Me.ec_desint, Me.ec_unmis, Me.ec_colli, Me.ec_ump, Me.ec_quant, Me.ec_preziva, Me.ec_prezvalc, Me.ec_prezzo, Me.ec_scont1, Me.ec_scont2, Me.ec_scont3, Me.ec_scont4, Me.ec_scont5, Me.ec_scont6, Me.ec_causale, Me.xxo_causale, Me.ec_magaz, Me.xxo_magaz, Me.ec_ricimp, Me.ec_provv, Me.ec_vprovv, Me.ec_provv2, Me.ec_vprovv2, Me.ec_controp, Me.xxo_controp, Me.ec_codiva, Me.xxo_codiva, Me.ec_stasino, Me.ec_codcfam, Me.xxo_codcfam, Me.ec_commeca, Me.xxo_commeca, Me.ec_subcommeca, Me.xxo_lottox, Me.ec_codcena, Me.xxo_codcena, Me.ec_note, Me.ec_causale2, Me.xxo_causale2, Me.ec_magaz2, Me.xxo_magaz2, Me.ec_valore, Me.ec_contocontr, Me.xxo_contocon, Me.ec_codclie, Me.xxo_codclie, Me.ec_misura1, Me.ec_misura2, Me.ec_misura3, Me.xxo_codarfo, Me.ec_perqta, Me.ec_flkit, Me.ec_ktriga, Me.ec_umprz, Me.ec_fase, Me.xxo_fase, Me.ec_pmtaskid, Me.xxo_pmtaskid, Me.xxo_pmqtares, Me.xxo_pmqtarim, Me.xxo_pmvalres, Me.xxo_pmvalrim, Me.ec_pmsalcon, Me.xxo_pmqtadisda, Me.xxo_pmvaldisda, Me.xxo_darave, Me.ec_ubicaz, Me.xxo_codtagl, Me.ec_flprznet, Me.ec_codtpro, Me.xxo_codtpro, Me.ec_datini, Me.ec_datfin, Me.ec_ortipo, Me.ec_oranno, Me.ec_orserie, Me.ec_ornum, Me.ec_orriga, Me.ec_salcon, Me.ec_commen, Me.ec_codnomc, Me.ec_massakg, Me.ec_massaum2, Me.ec_valstat, Me.ec_proorig, Me.ec_percvst, Me.ec_prtipo, Me.ec_pranno, Me.ec_prserie, Me.ec_prnum, Me.ec_prriga, Me.ec_cltipo, Me.ec_clanno, Me.ec_clserie, Me.ec_clnum, Me.ec_clriga, Me.ec_nptipo, Me.ec_npanno, Me.ec_npserie, Me.ec_npnum, Me.ec_npriga, Me.ec_npqtadis, Me.ec_npcoldis, Me.ec_npvaldis, Me.ec_npsalcon, Me.ec_nprcoleva, Me.ec_nprquaeva, Me.ec_nprflevas, Me.ec_nprvalore, Me.xxo_vallordo, Me.ec_actipo, Me.ec_acanno, Me.ec_acserie, Me.ec_acnum, Me.ec_cctipo, Me.ec_ccanno, Me.ec_ccserie, Me.ec_ccnum, Me.ec_ccriga, Me.xxo_valrigaic, Me.ec_flcom, Me.ec_flelab, Me.ec_valorev, Me.ec_coddivi, Me.xxo_coddivi, Me.ec_cvtipo, Me.ec_cvanno, Me.ec_cvserie, Me.ec_cvnum, Me.ec_cvriga, Me.xxo_codalt, Me.ec_flprzmod, Me.ec_flsc1mod, Me.ec_flsc2mod, Me.ec_flsc3mod, Me.ec_flsc4mod, Me.ec_flsc5mod, Me.ec_flsc6mod, Me.ec_flprov1mod, Me.ec_flprov2mod, Me.xxo_valoreiva, Me.xxo_percricarico, Me.xxo_percmargine, Me.xxo_marginevalore})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.MinRowHeight = 14
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.NTSAllowDelete = True
        Me.grvRighe.NTSAllowInsert = True
        Me.grvRighe.NTSAllowUpdate = True
        Me.grvRighe.NTSMenuContext = Nothing
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        Me.grvRighe.RowHeight = 16
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        Me.ec_riga.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_riga.AppearanceCell.Options.UseBackColor = True
        Me.ec_riga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_riga.Caption = "Riga"
        Me.ec_riga.Enabled = False
        Me.ec_riga.FieldName = "ec_riga"
        Me.ec_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_riga.Name = "ec_riga"
        Me.ec_riga.NTSRepositoryComboBox = Nothing
        Me.ec_riga.NTSRepositoryItemCheck = Nothing
        Me.ec_riga.NTSRepositoryItemMemo = Nothing
        Me.ec_riga.NTSRepositoryItemText = Nothing
        Me.ec_riga.OptionsColumn.AllowEdit = False
        Me.ec_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]

    End Sub

#End Region


End Class
