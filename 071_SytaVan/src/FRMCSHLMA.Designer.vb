#Region "Imports"

Imports SytaVan.CORE

#End Region

Partial Public Class FRMCSHLMA

    Inherits SytaVan.FRM__CHIL


    'NOTA: la procedura che segue è richiesta da Gestione Struttura Windows Form
    'Può essere modificata mediante Gestione Struttura Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.pnAction = New SytaVan.NTSPanel
        Me.cmdComponenti = New SytaVan.NTSButton
        Me.cmdEstensioni = New SytaVan.NTSButton
        Me.cmdDesAll = New SytaVan.NTSButton
        Me.cmdSelAll = New SytaVan.NTSButton
        Me.ckOttimistico = New SytaVan.NTSCheckBox
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.cmdRicerca = New SytaVan.NTSButton
        Me.pnDescr = New SytaVan.NTSPanel
        Me.NtsGroupBox2 = New SytaVan.NTSGroupBox
        Me.edMatrprod = New SytaVan.NTSTextBoxStr
        Me.lbMatrprod = New SytaVan.NTSLabel
        Me.edMatricolaP = New SytaVan.NTSTextBoxStr
        Me.lbMatricolaP = New SytaVan.NTSLabel
        Me.edPadre = New SytaVan.NTSTextBoxStr
        Me.lbPadre = New SytaVan.NTSLabel
        Me.lbXx_padre = New SytaVan.NTSLabel
        Me.ckPadre = New SytaVan.NTSCheckBox
        Me.NtsGroupBox1 = New SytaVan.NTSGroupBox
        Me.lbCoddest = New SytaVan.NTSLabel
        Me.lbXx_coddest = New SytaVan.NTSLabel
        Me.edCoddest = New SytaVan.NTSTextBoxNum
        Me.ckCoddest = New SytaVan.NTSCheckBox
        Me.fmArticoloCliente = New SytaVan.NTSGroupBox
        Me.ckConto = New SytaVan.NTSCheckBox
        Me.ckCodart = New SytaVan.NTSCheckBox
        Me.fmMatricola = New SytaVan.NTSGroupBox
        Me.ckAccessorio = New SytaVan.NTSCheckBox
        Me.ckPrincipale = New SytaVan.NTSCheckBox
        Me.fmStatus = New SytaVan.NTSGroupBox
        Me.ckAltro = New SytaVan.NTSCheckBox
        Me.ckUsoNoServizi = New SytaVan.NTSCheckBox
        Me.ckPersa = New SytaVan.NTSCheckBox
        Me.ckDisinstallata = New SytaVan.NTSCheckBox
        Me.ckInuso = New SytaVan.NTSCheckBox
        Me.lbDescr = New SytaVan.NTSLabel
        Me.edDescr = New SytaVan.NTSTextBoxStr
        Me.grZoom = New SytaVan.NTSGrid
        Me.grvZoom = New SytaVan.NTSGridView
        Me.xx_rinnovo = New SytaVan.NTSGridColumn
        Me.xx_seleziona = New SytaVan.NTSGridColumn
        Me.rl_matric = New SytaVan.NTSGridColumn
        Me.rl_codart = New SytaVan.NTSGridColumn
        Me.xx_codart = New SytaVan.NTSGridColumn
        Me.rl_conto = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.rl_dtrilascio = New SytaVan.NTSGridColumn
        Me.rl_quant = New SytaVan.NTSGridColumn
        Me.rl_note = New SytaVan.NTSGridColumn
        Me.rl_coddest = New SytaVan.NTSGridColumn
        Me.xx_coddest = New SytaVan.NTSGridColumn
        Me.rl_codartp = New SytaVan.NTSGridColumn
        Me.xx_codartp = New SytaVan.NTSGridColumn
        Me.rl_matricp = New SytaVan.NTSGridColumn
        Me.rl_matrprod = New SytaVan.NTSGridColumn
        Me.rl_datman1 = New SytaVan.NTSGridColumn
        Me.rl_datman2 = New SytaVan.NTSGridColumn
        Me.rl_incarass = New SytaVan.NTSGridColumn
        Me.xx_incarass = New SytaVan.NTSGridColumn
        Me.rl_numcont = New SytaVan.NTSGridColumn
        Me.rl_dtacqf = New SytaVan.NTSGridColumn
        Me.xx_status = New SytaVan.NTSGridColumn
        Me.xx_esistecontr = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAction.SuspendLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDescr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDescr.SuspendLayout()
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox2.SuspendLayout()
        CType(Me.edMatrprod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMatricolaP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPadre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPadre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox1.SuspendLayout()
        CType(Me.edCoddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCoddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmArticoloCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmArticoloCliente.SuspendLayout()
        CType(Me.ckConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCodart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmMatricola, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmMatricola.SuspendLayout()
        CType(Me.ckAccessorio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrincipale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStatus.SuspendLayout()
        CType(Me.ckAltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUsoNoServizi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPersa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDisinstallata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckInuso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnAction
        '
        Me.pnAction.AllowDrop = True
        Me.pnAction.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAction.Appearance.Options.UseBackColor = True
        Me.pnAction.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAction.Controls.Add(Me.cmdComponenti)
        Me.pnAction.Controls.Add(Me.cmdEstensioni)
        Me.pnAction.Controls.Add(Me.cmdDesAll)
        Me.pnAction.Controls.Add(Me.cmdSelAll)
        Me.pnAction.Controls.Add(Me.ckOttimistico)
        Me.pnAction.Controls.Add(Me.cmdAnnulla)
        Me.pnAction.Controls.Add(Me.cmdSeleziona)
        Me.pnAction.Controls.Add(Me.cmdRicerca)
        Me.pnAction.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAction.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnAction.Location = New System.Drawing.Point(638, 0)
        Me.pnAction.Name = "pnAction"
        Me.pnAction.NTSActiveTrasparency = True
        Me.pnAction.Size = New System.Drawing.Size(110, 489)
        Me.pnAction.TabIndex = 2
        '
        'cmdComponenti
        '
        Me.cmdComponenti.ImagePath = ""
        Me.cmdComponenti.ImageText = ""
        Me.cmdComponenti.Location = New System.Drawing.Point(6, 163)
        Me.cmdComponenti.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdComponenti.Name = "cmdComponenti"
        Me.cmdComponenti.NTSContextMenu = Nothing
        Me.cmdComponenti.Size = New System.Drawing.Size(97, 22)
        Me.cmdComponenti.TabIndex = 9
        Me.cmdComponenti.Text = "Componenti"
        '
        'cmdEstensioni
        '
        Me.cmdEstensioni.ImagePath = ""
        Me.cmdEstensioni.ImageText = ""
        Me.cmdEstensioni.Location = New System.Drawing.Point(6, 138)
        Me.cmdEstensioni.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdEstensioni.Name = "cmdEstensioni"
        Me.cmdEstensioni.NTSContextMenu = Nothing
        Me.cmdEstensioni.Size = New System.Drawing.Size(97, 22)
        Me.cmdEstensioni.TabIndex = 8
        Me.cmdEstensioni.Text = "Estensioni"
        '
        'cmdDesAll
        '
        Me.cmdDesAll.ImagePath = ""
        Me.cmdDesAll.ImageText = ""
        Me.cmdDesAll.Location = New System.Drawing.Point(6, 113)
        Me.cmdDesAll.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdDesAll.Name = "cmdDesAll"
        Me.cmdDesAll.NTSContextMenu = Nothing
        Me.cmdDesAll.Size = New System.Drawing.Size(97, 22)
        Me.cmdDesAll.TabIndex = 7
        Me.cmdDesAll.Text = "&Deseleziona Tutto"
        '
        'cmdSelAll
        '
        Me.cmdSelAll.ImagePath = ""
        Me.cmdSelAll.ImageText = ""
        Me.cmdSelAll.Location = New System.Drawing.Point(6, 88)
        Me.cmdSelAll.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.NTSContextMenu = Nothing
        Me.cmdSelAll.Size = New System.Drawing.Size(97, 22)
        Me.cmdSelAll.TabIndex = 6
        Me.cmdSelAll.Text = "&Seleziona Tutto"
        '
        'ckOttimistico
        '
        Me.ckOttimistico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOttimistico.Location = New System.Drawing.Point(10, 191)
        Me.ckOttimistico.Name = "ckOttimistico"
        Me.ckOttimistico.NTSCheckValue = "S"
        Me.ckOttimistico.NTSUnCheckValue = "N"
        Me.ckOttimistico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttimistico.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttimistico.Properties.AutoHeight = False
        Me.ckOttimistico.Properties.Caption = "&Ottimistico"
        Me.ckOttimistico.Size = New System.Drawing.Size(88, 19)
        Me.ckOttimistico.TabIndex = 4
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(6, 62)
        Me.cmdAnnulla.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(97, 22)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.ImagePath = ""
        Me.cmdSeleziona.ImageText = ""
        Me.cmdSeleziona.Location = New System.Drawing.Point(6, 37)
        Me.cmdSeleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.NTSContextMenu = Nothing
        Me.cmdSeleziona.Size = New System.Drawing.Size(97, 22)
        Me.cmdSeleziona.TabIndex = 1
        Me.cmdSeleziona.Text = "&Seleziona"
        '
        'cmdRicerca
        '
        Me.cmdRicerca.ImagePath = ""
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(6, 12)
        Me.cmdRicerca.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.NTSContextMenu = Nothing
        Me.cmdRicerca.Size = New System.Drawing.Size(97, 22)
        Me.cmdRicerca.TabIndex = 0
        Me.cmdRicerca.Text = "&Ricerca"
        '
        'pnDescr
        '
        Me.pnDescr.AllowDrop = True
        Me.pnDescr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDescr.Appearance.Options.UseBackColor = True
        Me.pnDescr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDescr.Controls.Add(Me.NtsGroupBox2)
        Me.pnDescr.Controls.Add(Me.NtsGroupBox1)
        Me.pnDescr.Controls.Add(Me.fmArticoloCliente)
        Me.pnDescr.Controls.Add(Me.fmMatricola)
        Me.pnDescr.Controls.Add(Me.fmStatus)
        Me.pnDescr.Controls.Add(Me.lbDescr)
        Me.pnDescr.Controls.Add(Me.edDescr)
        Me.pnDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDescr.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDescr.Location = New System.Drawing.Point(0, 0)
        Me.pnDescr.Name = "pnDescr"
        Me.pnDescr.NTSActiveTrasparency = True
        Me.pnDescr.Size = New System.Drawing.Size(638, 238)
        Me.pnDescr.TabIndex = 1
        '
        'NtsGroupBox2
        '
        Me.NtsGroupBox2.AllowDrop = True
        Me.NtsGroupBox2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox2.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox2.Controls.Add(Me.edMatrprod)
        Me.NtsGroupBox2.Controls.Add(Me.lbMatrprod)
        Me.NtsGroupBox2.Controls.Add(Me.edMatricolaP)
        Me.NtsGroupBox2.Controls.Add(Me.lbMatricolaP)
        Me.NtsGroupBox2.Controls.Add(Me.edPadre)
        Me.NtsGroupBox2.Controls.Add(Me.lbPadre)
        Me.NtsGroupBox2.Controls.Add(Me.lbXx_padre)
        Me.NtsGroupBox2.Controls.Add(Me.ckPadre)
        Me.NtsGroupBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox2.Location = New System.Drawing.Point(14, 164)
        Me.NtsGroupBox2.Name = "NtsGroupBox2"
        Me.NtsGroupBox2.Size = New System.Drawing.Size(618, 68)
        Me.NtsGroupBox2.TabIndex = 11
        '
        'edMatrprod
        '
        Me.edMatrprod.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMatrprod.EditValue = ""
        Me.edMatrprod.Location = New System.Drawing.Point(107, 45)
        Me.edMatrprod.Name = "edMatrprod"
        Me.edMatrprod.NTSDbField = ""
        Me.edMatrprod.NTSForzaVisZoom = False
        Me.edMatrprod.NTSOldValue = ""
        Me.edMatrprod.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMatrprod.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMatrprod.Properties.AutoHeight = False
        Me.edMatrprod.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMatrprod.Properties.MaxLength = 65536
        Me.edMatrprod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMatrprod.Size = New System.Drawing.Size(318, 20)
        Me.edMatrprod.TabIndex = 28
        '
        'lbMatrprod
        '
        Me.lbMatrprod.AutoSize = True
        Me.lbMatrprod.BackColor = System.Drawing.Color.Transparent
        Me.lbMatrprod.Location = New System.Drawing.Point(5, 48)
        Me.lbMatrprod.Name = "lbMatrprod"
        Me.lbMatrprod.NTSDbField = ""
        Me.lbMatrprod.Size = New System.Drawing.Size(88, 13)
        Me.lbMatrprod.TabIndex = 27
        Me.lbMatrprod.Text = "Matr. produttore"
        Me.lbMatrprod.Tooltip = ""
        Me.lbMatrprod.UseMnemonic = False
        '
        'edMatricolaP
        '
        Me.edMatricolaP.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMatricolaP.EditValue = ""
        Me.edMatricolaP.Location = New System.Drawing.Point(500, 23)
        Me.edMatricolaP.Name = "edMatricolaP"
        Me.edMatricolaP.NTSDbField = ""
        Me.edMatricolaP.NTSForzaVisZoom = False
        Me.edMatricolaP.NTSOldValue = ""
        Me.edMatricolaP.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMatricolaP.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMatricolaP.Properties.AutoHeight = False
        Me.edMatricolaP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMatricolaP.Properties.MaxLength = 65536
        Me.edMatricolaP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMatricolaP.Size = New System.Drawing.Size(113, 20)
        Me.edMatricolaP.TabIndex = 26
        '
        'lbMatricolaP
        '
        Me.lbMatricolaP.AutoSize = True
        Me.lbMatricolaP.BackColor = System.Drawing.Color.Transparent
        Me.lbMatricolaP.Location = New System.Drawing.Point(431, 26)
        Me.lbMatricolaP.Name = "lbMatricolaP"
        Me.lbMatricolaP.NTSDbField = ""
        Me.lbMatricolaP.Size = New System.Drawing.Size(63, 13)
        Me.lbMatricolaP.TabIndex = 25
        Me.lbMatricolaP.Text = "Matricola p."
        Me.lbMatricolaP.Tooltip = ""
        Me.lbMatricolaP.UseMnemonic = False
        '
        'edPadre
        '
        Me.edPadre.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPadre.EditValue = ""
        Me.edPadre.Location = New System.Drawing.Point(107, 23)
        Me.edPadre.Name = "edPadre"
        Me.edPadre.NTSDbField = ""
        Me.edPadre.NTSForzaVisZoom = False
        Me.edPadre.NTSOldValue = ""
        Me.edPadre.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPadre.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPadre.Properties.AutoHeight = False
        Me.edPadre.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPadre.Properties.MaxLength = 65536
        Me.edPadre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPadre.Size = New System.Drawing.Size(100, 20)
        Me.edPadre.TabIndex = 24
        '
        'lbPadre
        '
        Me.lbPadre.AutoSize = True
        Me.lbPadre.BackColor = System.Drawing.Color.Transparent
        Me.lbPadre.Location = New System.Drawing.Point(5, 26)
        Me.lbPadre.Name = "lbPadre"
        Me.lbPadre.NTSDbField = ""
        Me.lbPadre.Size = New System.Drawing.Size(103, 13)
        Me.lbPadre.TabIndex = 23
        Me.lbPadre.Text = "Cod. articolo padre:"
        Me.lbPadre.Tooltip = ""
        Me.lbPadre.UseMnemonic = False
        '
        'lbXx_padre
        '
        Me.lbXx_padre.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_padre.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_padre.Location = New System.Drawing.Point(213, 23)
        Me.lbXx_padre.Name = "lbXx_padre"
        Me.lbXx_padre.NTSDbField = ""
        Me.lbXx_padre.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_padre.TabIndex = 22
        Me.lbXx_padre.Tooltip = ""
        Me.lbXx_padre.UseMnemonic = False
        '
        'ckPadre
        '
        Me.ckPadre.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPadre.Location = New System.Drawing.Point(5, 2)
        Me.ckPadre.Name = "ckPadre"
        Me.ckPadre.NTSCheckValue = "S"
        Me.ckPadre.NTSUnCheckValue = "N"
        Me.ckPadre.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPadre.Properties.Appearance.Options.UseBackColor = True
        Me.ckPadre.Properties.AutoHeight = False
        Me.ckPadre.Properties.Caption = "Seleziona padre:"
        Me.ckPadre.Size = New System.Drawing.Size(106, 19)
        Me.ckPadre.TabIndex = 9
        '
        'NtsGroupBox1
        '
        Me.NtsGroupBox1.AllowDrop = True
        Me.NtsGroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox1.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox1.Controls.Add(Me.lbCoddest)
        Me.NtsGroupBox1.Controls.Add(Me.lbXx_coddest)
        Me.NtsGroupBox1.Controls.Add(Me.edCoddest)
        Me.NtsGroupBox1.Controls.Add(Me.ckCoddest)
        Me.NtsGroupBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox1.Location = New System.Drawing.Point(14, 113)
        Me.NtsGroupBox1.Name = "NtsGroupBox1"
        Me.NtsGroupBox1.Size = New System.Drawing.Size(618, 45)
        Me.NtsGroupBox1.TabIndex = 10
        '
        'lbCoddest
        '
        Me.lbCoddest.AutoSize = True
        Me.lbCoddest.BackColor = System.Drawing.Color.Transparent
        Me.lbCoddest.Location = New System.Drawing.Point(5, 26)
        Me.lbCoddest.Name = "lbCoddest"
        Me.lbCoddest.NTSDbField = ""
        Me.lbCoddest.Size = New System.Drawing.Size(68, 13)
        Me.lbCoddest.TabIndex = 20
        Me.lbCoddest.Text = "Destinazione"
        Me.lbCoddest.Tooltip = ""
        Me.lbCoddest.UseMnemonic = False
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(188, 23)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(415, 20)
        Me.lbXx_coddest.TabIndex = 19
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'edCoddest
        '
        Me.edCoddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCoddest.EditValue = "0"
        Me.edCoddest.Location = New System.Drawing.Point(79, 23)
        Me.edCoddest.Name = "edCoddest"
        Me.edCoddest.NTSDbField = ""
        Me.edCoddest.NTSFormat = "0"
        Me.edCoddest.NTSForzaVisZoom = False
        Me.edCoddest.NTSOldValue = ""
        Me.edCoddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edCoddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCoddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCoddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCoddest.Properties.AutoHeight = False
        Me.edCoddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCoddest.Properties.MaxLength = 65536
        Me.edCoddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCoddest.Size = New System.Drawing.Size(103, 20)
        Me.edCoddest.TabIndex = 10
        '
        'ckCoddest
        '
        Me.ckCoddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCoddest.Location = New System.Drawing.Point(5, 1)
        Me.ckCoddest.Name = "ckCoddest"
        Me.ckCoddest.NTSCheckValue = "S"
        Me.ckCoddest.NTSUnCheckValue = "N"
        Me.ckCoddest.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCoddest.Properties.Appearance.Options.UseBackColor = True
        Me.ckCoddest.Properties.AutoHeight = False
        Me.ckCoddest.Properties.Caption = "Seleziona destinazione:"
        Me.ckCoddest.Size = New System.Drawing.Size(139, 19)
        Me.ckCoddest.TabIndex = 9
        '
        'fmArticoloCliente
        '
        Me.fmArticoloCliente.AllowDrop = True
        Me.fmArticoloCliente.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmArticoloCliente.Appearance.Options.UseBackColor = True
        Me.fmArticoloCliente.Controls.Add(Me.ckConto)
        Me.fmArticoloCliente.Controls.Add(Me.ckCodart)
        Me.fmArticoloCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmArticoloCliente.Location = New System.Drawing.Point(14, 35)
        Me.fmArticoloCliente.Name = "fmArticoloCliente"
        Me.fmArticoloCliente.Size = New System.Drawing.Size(97, 77)
        Me.fmArticoloCliente.TabIndex = 9
        Me.fmArticoloCliente.Text = "Articolo/Cliente"
        '
        'ckConto
        '
        Me.ckConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConto.Location = New System.Drawing.Point(5, 54)
        Me.ckConto.Name = "ckConto"
        Me.ckConto.NTSCheckValue = "S"
        Me.ckConto.NTSUnCheckValue = "N"
        Me.ckConto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConto.Properties.Appearance.Options.UseBackColor = True
        Me.ckConto.Properties.AutoHeight = False
        Me.ckConto.Properties.Caption = "Filtro cliente"
        Me.ckConto.Size = New System.Drawing.Size(84, 19)
        Me.ckConto.TabIndex = 8
        '
        'ckCodart
        '
        Me.ckCodart.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCodart.Location = New System.Drawing.Point(5, 29)
        Me.ckCodart.Name = "ckCodart"
        Me.ckCodart.NTSCheckValue = "S"
        Me.ckCodart.NTSUnCheckValue = "N"
        Me.ckCodart.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCodart.Properties.Appearance.Options.UseBackColor = True
        Me.ckCodart.Properties.AutoHeight = False
        Me.ckCodart.Properties.Caption = "Filtro articolo"
        Me.ckCodart.Size = New System.Drawing.Size(91, 19)
        Me.ckCodart.TabIndex = 7
        '
        'fmMatricola
        '
        Me.fmMatricola.AllowDrop = True
        Me.fmMatricola.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmMatricola.Appearance.Options.UseBackColor = True
        Me.fmMatricola.Controls.Add(Me.ckAccessorio)
        Me.fmMatricola.Controls.Add(Me.ckPrincipale)
        Me.fmMatricola.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmMatricola.Location = New System.Drawing.Point(378, 35)
        Me.fmMatricola.Name = "fmMatricola"
        Me.fmMatricola.Size = New System.Drawing.Size(90, 77)
        Me.fmMatricola.TabIndex = 8
        Me.fmMatricola.Text = "Tipo matricola: "
        '
        'ckAccessorio
        '
        Me.ckAccessorio.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAccessorio.EditValue = True
        Me.ckAccessorio.Location = New System.Drawing.Point(5, 54)
        Me.ckAccessorio.Name = "ckAccessorio"
        Me.ckAccessorio.NTSCheckValue = "S"
        Me.ckAccessorio.NTSUnCheckValue = "N"
        Me.ckAccessorio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAccessorio.Properties.Appearance.Options.UseBackColor = True
        Me.ckAccessorio.Properties.AutoHeight = False
        Me.ckAccessorio.Properties.Caption = "Accessorio"
        Me.ckAccessorio.Size = New System.Drawing.Size(75, 19)
        Me.ckAccessorio.TabIndex = 8
        '
        'ckPrincipale
        '
        Me.ckPrincipale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrincipale.EditValue = True
        Me.ckPrincipale.Location = New System.Drawing.Point(5, 29)
        Me.ckPrincipale.Name = "ckPrincipale"
        Me.ckPrincipale.NTSCheckValue = "S"
        Me.ckPrincipale.NTSUnCheckValue = "N"
        Me.ckPrincipale.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrincipale.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrincipale.Properties.AutoHeight = False
        Me.ckPrincipale.Properties.Caption = "Principale"
        Me.ckPrincipale.Size = New System.Drawing.Size(75, 19)
        Me.ckPrincipale.TabIndex = 7
        '
        'fmStatus
        '
        Me.fmStatus.AllowDrop = True
        Me.fmStatus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStatus.Appearance.Options.UseBackColor = True
        Me.fmStatus.Controls.Add(Me.ckAltro)
        Me.fmStatus.Controls.Add(Me.ckUsoNoServizi)
        Me.fmStatus.Controls.Add(Me.ckPersa)
        Me.fmStatus.Controls.Add(Me.ckDisinstallata)
        Me.fmStatus.Controls.Add(Me.ckInuso)
        Me.fmStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStatus.Location = New System.Drawing.Point(116, 35)
        Me.fmStatus.Name = "fmStatus"
        Me.fmStatus.Size = New System.Drawing.Size(256, 77)
        Me.fmStatus.TabIndex = 7
        Me.fmStatus.Text = "Status:"
        '
        'ckAltro
        '
        Me.ckAltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAltro.EditValue = True
        Me.ckAltro.Location = New System.Drawing.Point(198, 29)
        Me.ckAltro.Name = "ckAltro"
        Me.ckAltro.NTSCheckValue = "S"
        Me.ckAltro.NTSUnCheckValue = "N"
        Me.ckAltro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAltro.Properties.Appearance.Options.UseBackColor = True
        Me.ckAltro.Properties.AutoHeight = False
        Me.ckAltro.Properties.Caption = "Altro"
        Me.ckAltro.Size = New System.Drawing.Size(53, 19)
        Me.ckAltro.TabIndex = 11
        '
        'ckUsoNoServizi
        '
        Me.ckUsoNoServizi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsoNoServizi.EditValue = True
        Me.ckUsoNoServizi.Location = New System.Drawing.Point(95, 53)
        Me.ckUsoNoServizi.Name = "ckUsoNoServizi"
        Me.ckUsoNoServizi.NTSCheckValue = "S"
        Me.ckUsoNoServizi.NTSUnCheckValue = "N"
        Me.ckUsoNoServizi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsoNoServizi.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsoNoServizi.Properties.AutoHeight = False
        Me.ckUsoNoServizi.Properties.Caption = "In uso no servizi"
        Me.ckUsoNoServizi.Size = New System.Drawing.Size(105, 19)
        Me.ckUsoNoServizi.TabIndex = 10
        '
        'ckPersa
        '
        Me.ckPersa.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPersa.EditValue = True
        Me.ckPersa.Location = New System.Drawing.Point(95, 29)
        Me.ckPersa.Name = "ckPersa"
        Me.ckPersa.NTSCheckValue = "S"
        Me.ckPersa.NTSUnCheckValue = "N"
        Me.ckPersa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPersa.Properties.Appearance.Options.UseBackColor = True
        Me.ckPersa.Properties.AutoHeight = False
        Me.ckPersa.Properties.Caption = "Persa"
        Me.ckPersa.Size = New System.Drawing.Size(75, 19)
        Me.ckPersa.TabIndex = 9
        '
        'ckDisinstallata
        '
        Me.ckDisinstallata.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDisinstallata.EditValue = True
        Me.ckDisinstallata.Location = New System.Drawing.Point(5, 54)
        Me.ckDisinstallata.Name = "ckDisinstallata"
        Me.ckDisinstallata.NTSCheckValue = "S"
        Me.ckDisinstallata.NTSUnCheckValue = "N"
        Me.ckDisinstallata.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDisinstallata.Properties.Appearance.Options.UseBackColor = True
        Me.ckDisinstallata.Properties.AutoHeight = False
        Me.ckDisinstallata.Properties.Caption = "Disinstallata"
        Me.ckDisinstallata.Size = New System.Drawing.Size(84, 19)
        Me.ckDisinstallata.TabIndex = 8
        '
        'ckInuso
        '
        Me.ckInuso.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckInuso.EditValue = True
        Me.ckInuso.Location = New System.Drawing.Point(5, 29)
        Me.ckInuso.Name = "ckInuso"
        Me.ckInuso.NTSCheckValue = "S"
        Me.ckInuso.NTSUnCheckValue = "N"
        Me.ckInuso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInuso.Properties.Appearance.Options.UseBackColor = True
        Me.ckInuso.Properties.AutoHeight = False
        Me.ckInuso.Properties.Caption = "In uso"
        Me.ckInuso.Size = New System.Drawing.Size(75, 19)
        Me.ckInuso.TabIndex = 7
        '
        'lbDescr
        '
        Me.lbDescr.AutoSize = True
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Location = New System.Drawing.Point(11, 12)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(156, 13)
        Me.lbDescr.TabIndex = 4
        Me.lbDescr.Text = "Descrizione articolo (filtro LIKE)"
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'edDescr
        '
        Me.edDescr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr.EditValue = ""
        Me.edDescr.Location = New System.Drawing.Point(173, 9)
        Me.edDescr.Name = "edDescr"
        Me.edDescr.NTSDbField = ""
        Me.edDescr.NTSForzaVisZoom = False
        Me.edDescr.NTSOldValue = ""
        Me.edDescr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDescr.Properties.Appearance.Options.UseBackColor = True
        Me.edDescr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr.Properties.AutoHeight = False
        Me.edDescr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescr.Properties.MaxLength = 65536
        Me.edDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr.Size = New System.Drawing.Size(287, 20)
        Me.edDescr.TabIndex = 1
        '
        'grZoom
        '
        Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grZoom.EmbeddedNavigator.Name = ""
        Me.grZoom.Location = New System.Drawing.Point(0, 238)
        Me.grZoom.MainView = Me.grvZoom
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(638, 251)
        Me.grZoom.TabIndex = 3
        Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
        '
        'grvZoom
        '
        Me.grvZoom.ActiveFilterEnabled = False
        Me.xx_rinnovo.AppearanceCell.Options.UseBackColor = True
        Me.xx_rinnovo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_rinnovo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_rinnovo.Caption = "Rinnovo in corso"
        Me.xx_rinnovo.Enabled = True
        Me.xx_rinnovo.FieldName = "xx_rinnovo"
        Me.xx_rinnovo.Name = "xx_rinnovo"
        Me.xx_rinnovo.NTSRepositoryComboBox = Nothing
        Me.xx_rinnovo.NTSRepositoryItemCheck = Nothing
        Me.xx_rinnovo.NTSRepositoryItemMemo = Nothing
        Me.xx_rinnovo.NTSRepositoryItemText = Nothing
        Me.xx_rinnovo.Visible = True
        Me.xx_rinnovo.VisibleIndex = 23
        Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_seleziona, Me.rl_matric, Me.rl_codart, Me.xx_codart, Me.rl_conto, Me.xx_conto, Me.rl_dtrilascio, Me.rl_quant, Me.rl_note, Me.rl_coddest, Me.xx_coddest, Me.rl_codartp, Me.xx_codartp, Me.rl_matricp, Me.rl_matrprod, Me.rl_datman1, Me.rl_datman2, Me.rl_incarass, Me.xx_incarass, Me.rl_numcont, Me.rl_dtacqf, Me.xx_status, Me.xx_esistecontr, Me.xx_rinnovo})
        Me.grvZoom.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvZoom.Enabled = True
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvZoom.MinRowHeight = 14
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.NTSAllowDelete = True
        Me.grvZoom.NTSAllowInsert = True
        Me.grvZoom.NTSAllowUpdate = True
        Me.grvZoom.NTSMenuContext = Nothing
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsFilter.AllowFilterEditor = False
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.EnableAppearanceEvenRow = True
        Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        Me.grvZoom.RowHeight = 16
        '
        'xx_seleziona
        '
        Me.xx_seleziona.AppearanceCell.Options.UseBackColor = True
        Me.xx_seleziona.AppearanceCell.Options.UseTextOptions = True
        Me.xx_seleziona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_seleziona.Caption = "Seleziona"
        Me.xx_seleziona.Enabled = True
        Me.xx_seleziona.FieldName = "xx_seleziona"
        Me.xx_seleziona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_seleziona.Name = "xx_seleziona"
        Me.xx_seleziona.NTSRepositoryComboBox = Nothing
        Me.xx_seleziona.NTSRepositoryItemCheck = Nothing
        Me.xx_seleziona.NTSRepositoryItemMemo = Nothing
        Me.xx_seleziona.NTSRepositoryItemText = Nothing
        Me.xx_seleziona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_seleziona.OptionsFilter.AllowFilter = False
        Me.xx_seleziona.Visible = True
        Me.xx_seleziona.VisibleIndex = 0
        '
        'rl_matric
        '
        Me.rl_matric.AppearanceCell.Options.UseBackColor = True
        Me.rl_matric.AppearanceCell.Options.UseTextOptions = True
        Me.rl_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_matric.Caption = "Matricola"
        Me.rl_matric.Enabled = False
        Me.rl_matric.FieldName = "rl_matric"
        Me.rl_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_matric.Name = "rl_matric"
        Me.rl_matric.NTSRepositoryComboBox = Nothing
        Me.rl_matric.NTSRepositoryItemCheck = Nothing
        Me.rl_matric.NTSRepositoryItemMemo = Nothing
        Me.rl_matric.NTSRepositoryItemText = Nothing
        Me.rl_matric.OptionsColumn.AllowEdit = False
        Me.rl_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_matric.OptionsColumn.ReadOnly = True
        Me.rl_matric.OptionsFilter.AllowFilter = False
        Me.rl_matric.Visible = True
        Me.rl_matric.VisibleIndex = 1
        '
        'rl_codart
        '
        Me.rl_codart.AppearanceCell.Options.UseBackColor = True
        Me.rl_codart.AppearanceCell.Options.UseTextOptions = True
        Me.rl_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_codart.Caption = "Articolo"
        Me.rl_codart.Enabled = False
        Me.rl_codart.FieldName = "rl_codart"
        Me.rl_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_codart.Name = "rl_codart"
        Me.rl_codart.NTSRepositoryComboBox = Nothing
        Me.rl_codart.NTSRepositoryItemCheck = Nothing
        Me.rl_codart.NTSRepositoryItemMemo = Nothing
        Me.rl_codart.NTSRepositoryItemText = Nothing
        Me.rl_codart.OptionsColumn.AllowEdit = False
        Me.rl_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_codart.OptionsColumn.ReadOnly = True
        Me.rl_codart.OptionsFilter.AllowFilter = False
        Me.rl_codart.Visible = True
        Me.rl_codart.VisibleIndex = 2
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codart.Caption = "Descr. articolo"
        Me.xx_codart.Enabled = False
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.NTSRepositoryComboBox = Nothing
        Me.xx_codart.NTSRepositoryItemCheck = Nothing
        Me.xx_codart.NTSRepositoryItemMemo = Nothing
        Me.xx_codart.NTSRepositoryItemText = Nothing
        Me.xx_codart.OptionsColumn.AllowEdit = False
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsColumn.ReadOnly = True
        Me.xx_codart.OptionsFilter.AllowFilter = False
        Me.xx_codart.Visible = True
        Me.xx_codart.VisibleIndex = 3
        '
        'rl_conto
        '
        Me.rl_conto.AppearanceCell.Options.UseBackColor = True
        Me.rl_conto.AppearanceCell.Options.UseTextOptions = True
        Me.rl_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_conto.Caption = "Cliente"
        Me.rl_conto.Enabled = False
        Me.rl_conto.FieldName = "rl_conto"
        Me.rl_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_conto.Name = "rl_conto"
        Me.rl_conto.NTSRepositoryComboBox = Nothing
        Me.rl_conto.NTSRepositoryItemCheck = Nothing
        Me.rl_conto.NTSRepositoryItemMemo = Nothing
        Me.rl_conto.NTSRepositoryItemText = Nothing
        Me.rl_conto.OptionsColumn.AllowEdit = False
        Me.rl_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_conto.OptionsColumn.ReadOnly = True
        Me.rl_conto.OptionsFilter.AllowFilter = False
        Me.rl_conto.Visible = True
        Me.rl_conto.VisibleIndex = 4
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_conto.Caption = "Descr. cliente"
        Me.xx_conto.Enabled = False
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.NTSRepositoryComboBox = Nothing
        Me.xx_conto.NTSRepositoryItemCheck = Nothing
        Me.xx_conto.NTSRepositoryItemMemo = Nothing
        Me.xx_conto.NTSRepositoryItemText = Nothing
        Me.xx_conto.OptionsColumn.AllowEdit = False
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsColumn.ReadOnly = True
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 5
        '
        'rl_dtrilascio
        '
        Me.rl_dtrilascio.AppearanceCell.Options.UseBackColor = True
        Me.rl_dtrilascio.AppearanceCell.Options.UseTextOptions = True
        Me.rl_dtrilascio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_dtrilascio.Caption = "Data rilascio"
        Me.rl_dtrilascio.Enabled = False
        Me.rl_dtrilascio.FieldName = "rl_dtrilascio"
        Me.rl_dtrilascio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_dtrilascio.Name = "rl_dtrilascio"
        Me.rl_dtrilascio.NTSRepositoryComboBox = Nothing
        Me.rl_dtrilascio.NTSRepositoryItemCheck = Nothing
        Me.rl_dtrilascio.NTSRepositoryItemMemo = Nothing
        Me.rl_dtrilascio.NTSRepositoryItemText = Nothing
        Me.rl_dtrilascio.OptionsColumn.AllowEdit = False
        Me.rl_dtrilascio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_dtrilascio.OptionsColumn.ReadOnly = True
        Me.rl_dtrilascio.OptionsFilter.AllowFilter = False
        Me.rl_dtrilascio.Visible = True
        Me.rl_dtrilascio.VisibleIndex = 6
        '
        'rl_quant
        '
        Me.rl_quant.AppearanceCell.Options.UseBackColor = True
        Me.rl_quant.AppearanceCell.Options.UseTextOptions = True
        Me.rl_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_quant.Caption = "Quantità"
        Me.rl_quant.Enabled = False
        Me.rl_quant.FieldName = "rl_quant"
        Me.rl_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_quant.Name = "rl_quant"
        Me.rl_quant.NTSRepositoryComboBox = Nothing
        Me.rl_quant.NTSRepositoryItemCheck = Nothing
        Me.rl_quant.NTSRepositoryItemMemo = Nothing
        Me.rl_quant.NTSRepositoryItemText = Nothing
        Me.rl_quant.OptionsColumn.AllowEdit = False
        Me.rl_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_quant.OptionsColumn.ReadOnly = True
        Me.rl_quant.OptionsFilter.AllowFilter = False
        Me.rl_quant.Visible = True
        Me.rl_quant.VisibleIndex = 7
        '
        'rl_note
        '
        Me.rl_note.AppearanceCell.Options.UseBackColor = True
        Me.rl_note.AppearanceCell.Options.UseTextOptions = True
        Me.rl_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_note.Caption = "Note"
        Me.rl_note.Enabled = False
        Me.rl_note.FieldName = "rl_note"
        Me.rl_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_note.Name = "rl_note"
        Me.rl_note.NTSRepositoryComboBox = Nothing
        Me.rl_note.NTSRepositoryItemCheck = Nothing
        Me.rl_note.NTSRepositoryItemMemo = Nothing
        Me.rl_note.NTSRepositoryItemText = Nothing
        Me.rl_note.OptionsColumn.AllowEdit = False
        Me.rl_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_note.OptionsColumn.ReadOnly = True
        Me.rl_note.OptionsFilter.AllowFilter = False
        Me.rl_note.Visible = True
        Me.rl_note.VisibleIndex = 8
        '
        'rl_coddest
        '
        Me.rl_coddest.AppearanceCell.Options.UseBackColor = True
        Me.rl_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.rl_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_coddest.Caption = "Destinazione"
        Me.rl_coddest.Enabled = False
        Me.rl_coddest.FieldName = "rl_coddest"
        Me.rl_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_coddest.Name = "rl_coddest"
        Me.rl_coddest.NTSRepositoryComboBox = Nothing
        Me.rl_coddest.NTSRepositoryItemCheck = Nothing
        Me.rl_coddest.NTSRepositoryItemMemo = Nothing
        Me.rl_coddest.NTSRepositoryItemText = Nothing
        Me.rl_coddest.OptionsColumn.AllowEdit = False
        Me.rl_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_coddest.OptionsColumn.ReadOnly = True
        Me.rl_coddest.OptionsFilter.AllowFilter = False
        Me.rl_coddest.Visible = True
        Me.rl_coddest.VisibleIndex = 9
        '
        'xx_coddest
        '
        Me.xx_coddest.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coddest.Caption = "Descr. destinazione"
        Me.xx_coddest.Enabled = False
        Me.xx_coddest.FieldName = "xx_coddest"
        Me.xx_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddest.Name = "xx_coddest"
        Me.xx_coddest.NTSRepositoryComboBox = Nothing
        Me.xx_coddest.NTSRepositoryItemCheck = Nothing
        Me.xx_coddest.NTSRepositoryItemMemo = Nothing
        Me.xx_coddest.NTSRepositoryItemText = Nothing
        Me.xx_coddest.OptionsColumn.AllowEdit = False
        Me.xx_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddest.OptionsColumn.ReadOnly = True
        Me.xx_coddest.OptionsFilter.AllowFilter = False
        Me.xx_coddest.Visible = True
        Me.xx_coddest.VisibleIndex = 10
        '
        'rl_codartp
        '
        Me.rl_codartp.AppearanceCell.Options.UseBackColor = True
        Me.rl_codartp.AppearanceCell.Options.UseTextOptions = True
        Me.rl_codartp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_codartp.Caption = "Cod. art padre"
        Me.rl_codartp.Enabled = False
        Me.rl_codartp.FieldName = "rl_codartp"
        Me.rl_codartp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_codartp.Name = "rl_codartp"
        Me.rl_codartp.NTSRepositoryComboBox = Nothing
        Me.rl_codartp.NTSRepositoryItemCheck = Nothing
        Me.rl_codartp.NTSRepositoryItemMemo = Nothing
        Me.rl_codartp.NTSRepositoryItemText = Nothing
        Me.rl_codartp.OptionsColumn.AllowEdit = False
        Me.rl_codartp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_codartp.OptionsColumn.ReadOnly = True
        Me.rl_codartp.OptionsFilter.AllowFilter = False
        Me.rl_codartp.Visible = True
        Me.rl_codartp.VisibleIndex = 11
        '
        'xx_codartp
        '
        Me.xx_codartp.AppearanceCell.Options.UseBackColor = True
        Me.xx_codartp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codartp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codartp.Caption = "Cod. art padre"
        Me.xx_codartp.Enabled = False
        Me.xx_codartp.FieldName = "xx_codartp"
        Me.xx_codartp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codartp.Name = "xx_codartp"
        Me.xx_codartp.NTSRepositoryComboBox = Nothing
        Me.xx_codartp.NTSRepositoryItemCheck = Nothing
        Me.xx_codartp.NTSRepositoryItemMemo = Nothing
        Me.xx_codartp.NTSRepositoryItemText = Nothing
        Me.xx_codartp.OptionsColumn.AllowEdit = False
        Me.xx_codartp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codartp.OptionsColumn.ReadOnly = True
        Me.xx_codartp.OptionsFilter.AllowFilter = False
        Me.xx_codartp.Visible = True
        Me.xx_codartp.VisibleIndex = 12
        '
        'rl_matricp
        '
        Me.rl_matricp.AppearanceCell.Options.UseBackColor = True
        Me.rl_matricp.AppearanceCell.Options.UseTextOptions = True
        Me.rl_matricp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_matricp.Caption = "Matr. padre"
        Me.rl_matricp.Enabled = False
        Me.rl_matricp.FieldName = "rl_matricp"
        Me.rl_matricp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_matricp.Name = "rl_matricp"
        Me.rl_matricp.NTSRepositoryComboBox = Nothing
        Me.rl_matricp.NTSRepositoryItemCheck = Nothing
        Me.rl_matricp.NTSRepositoryItemMemo = Nothing
        Me.rl_matricp.NTSRepositoryItemText = Nothing
        Me.rl_matricp.OptionsColumn.AllowEdit = False
        Me.rl_matricp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_matricp.OptionsColumn.ReadOnly = True
        Me.rl_matricp.OptionsFilter.AllowFilter = False
        Me.rl_matricp.Visible = True
        Me.rl_matricp.VisibleIndex = 13
        '
        'rl_matrprod
        '
        Me.rl_matrprod.AppearanceCell.Options.UseBackColor = True
        Me.rl_matrprod.AppearanceCell.Options.UseTextOptions = True
        Me.rl_matrprod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_matrprod.Caption = "Matricola produttore"
        Me.rl_matrprod.Enabled = False
        Me.rl_matrprod.FieldName = "rl_matrprod"
        Me.rl_matrprod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_matrprod.Name = "rl_matrprod"
        Me.rl_matrprod.NTSRepositoryComboBox = Nothing
        Me.rl_matrprod.NTSRepositoryItemCheck = Nothing
        Me.rl_matrprod.NTSRepositoryItemMemo = Nothing
        Me.rl_matrprod.NTSRepositoryItemText = Nothing
        Me.rl_matrprod.OptionsColumn.AllowEdit = False
        Me.rl_matrprod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_matrprod.OptionsColumn.ReadOnly = True
        Me.rl_matrprod.OptionsFilter.AllowFilter = False
        Me.rl_matrprod.Visible = True
        Me.rl_matrprod.VisibleIndex = 14
        '
        'rl_datman1
        '
        Me.rl_datman1.AppearanceCell.Options.UseBackColor = True
        Me.rl_datman1.AppearanceCell.Options.UseTextOptions = True
        Me.rl_datman1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_datman1.Caption = "Data ult. Att/manut.1"
        Me.rl_datman1.Enabled = False
        Me.rl_datman1.FieldName = "rl_datman1"
        Me.rl_datman1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_datman1.Name = "rl_datman1"
        Me.rl_datman1.NTSRepositoryComboBox = Nothing
        Me.rl_datman1.NTSRepositoryItemCheck = Nothing
        Me.rl_datman1.NTSRepositoryItemMemo = Nothing
        Me.rl_datman1.NTSRepositoryItemText = Nothing
        Me.rl_datman1.OptionsColumn.AllowEdit = False
        Me.rl_datman1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_datman1.OptionsColumn.ReadOnly = True
        Me.rl_datman1.OptionsFilter.AllowFilter = False
        Me.rl_datman1.Visible = True
        Me.rl_datman1.VisibleIndex = 15
        '
        'rl_datman2
        '
        Me.rl_datman2.AppearanceCell.Options.UseBackColor = True
        Me.rl_datman2.AppearanceCell.Options.UseTextOptions = True
        Me.rl_datman2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_datman2.Caption = "Data ult. Att/manut.2"
        Me.rl_datman2.Enabled = False
        Me.rl_datman2.FieldName = "rl_datman2"
        Me.rl_datman2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_datman2.Name = "rl_datman2"
        Me.rl_datman2.NTSRepositoryComboBox = Nothing
        Me.rl_datman2.NTSRepositoryItemCheck = Nothing
        Me.rl_datman2.NTSRepositoryItemMemo = Nothing
        Me.rl_datman2.NTSRepositoryItemText = Nothing
        Me.rl_datman2.OptionsColumn.AllowEdit = False
        Me.rl_datman2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_datman2.OptionsColumn.ReadOnly = True
        Me.rl_datman2.OptionsFilter.AllowFilter = False
        Me.rl_datman2.Visible = True
        Me.rl_datman2.VisibleIndex = 16
        '
        'rl_incarass
        '
        Me.rl_incarass.AppearanceCell.Options.UseBackColor = True
        Me.rl_incarass.AppearanceCell.Options.UseTextOptions = True
        Me.rl_incarass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_incarass.Caption = "Incaricato Assist."
        Me.rl_incarass.Enabled = False
        Me.rl_incarass.FieldName = "rl_incarass"
        Me.rl_incarass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_incarass.Name = "rl_incarass"
        Me.rl_incarass.NTSRepositoryComboBox = Nothing
        Me.rl_incarass.NTSRepositoryItemCheck = Nothing
        Me.rl_incarass.NTSRepositoryItemMemo = Nothing
        Me.rl_incarass.NTSRepositoryItemText = Nothing
        Me.rl_incarass.OptionsColumn.AllowEdit = False
        Me.rl_incarass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_incarass.OptionsColumn.ReadOnly = True
        Me.rl_incarass.OptionsFilter.AllowFilter = False
        Me.rl_incarass.Visible = True
        Me.rl_incarass.VisibleIndex = 17
        '
        'xx_incarass
        '
        Me.xx_incarass.AppearanceCell.Options.UseBackColor = True
        Me.xx_incarass.AppearanceCell.Options.UseTextOptions = True
        Me.xx_incarass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_incarass.Caption = "Descr. Incaricato"
        Me.xx_incarass.Enabled = False
        Me.xx_incarass.FieldName = "xx_incarass"
        Me.xx_incarass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_incarass.Name = "xx_incarass"
        Me.xx_incarass.NTSRepositoryComboBox = Nothing
        Me.xx_incarass.NTSRepositoryItemCheck = Nothing
        Me.xx_incarass.NTSRepositoryItemMemo = Nothing
        Me.xx_incarass.NTSRepositoryItemText = Nothing
        Me.xx_incarass.OptionsColumn.AllowEdit = False
        Me.xx_incarass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_incarass.OptionsColumn.ReadOnly = True
        Me.xx_incarass.OptionsFilter.AllowFilter = False
        Me.xx_incarass.Visible = True
        Me.xx_incarass.VisibleIndex = 18
        '
        'rl_numcont
        '
        Me.rl_numcont.AppearanceCell.Options.UseBackColor = True
        Me.rl_numcont.AppearanceCell.Options.UseTextOptions = True
        Me.rl_numcont.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_numcont.Caption = "N. Contatori"
        Me.rl_numcont.Enabled = False
        Me.rl_numcont.FieldName = "rl_numcont"
        Me.rl_numcont.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_numcont.Name = "rl_numcont"
        Me.rl_numcont.NTSRepositoryComboBox = Nothing
        Me.rl_numcont.NTSRepositoryItemCheck = Nothing
        Me.rl_numcont.NTSRepositoryItemMemo = Nothing
        Me.rl_numcont.NTSRepositoryItemText = Nothing
        Me.rl_numcont.OptionsColumn.AllowEdit = False
        Me.rl_numcont.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_numcont.OptionsColumn.ReadOnly = True
        Me.rl_numcont.OptionsFilter.AllowFilter = False
        Me.rl_numcont.Visible = True
        Me.rl_numcont.VisibleIndex = 19
        '
        'rl_dtacqf
        '
        Me.rl_dtacqf.AppearanceCell.Options.UseBackColor = True
        Me.rl_dtacqf.AppearanceCell.Options.UseTextOptions = True
        Me.rl_dtacqf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_dtacqf.Caption = "Dt. Acquisizione"
        Me.rl_dtacqf.Enabled = False
        Me.rl_dtacqf.FieldName = "rl_dtacqf"
        Me.rl_dtacqf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_dtacqf.Name = "rl_dtacqf"
        Me.rl_dtacqf.NTSRepositoryComboBox = Nothing
        Me.rl_dtacqf.NTSRepositoryItemCheck = Nothing
        Me.rl_dtacqf.NTSRepositoryItemMemo = Nothing
        Me.rl_dtacqf.NTSRepositoryItemText = Nothing
        Me.rl_dtacqf.OptionsColumn.AllowEdit = False
        Me.rl_dtacqf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_dtacqf.OptionsColumn.ReadOnly = True
        Me.rl_dtacqf.OptionsFilter.AllowFilter = False
        Me.rl_dtacqf.Visible = True
        Me.rl_dtacqf.VisibleIndex = 20
        '
        'xx_status
        '
        Me.xx_status.AppearanceCell.Options.UseBackColor = True
        Me.xx_status.AppearanceCell.Options.UseTextOptions = True
        Me.xx_status.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_status.Caption = "Status"
        Me.xx_status.Enabled = False
        Me.xx_status.FieldName = "xx_status"
        Me.xx_status.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_status.Name = "xx_status"
        Me.xx_status.NTSRepositoryComboBox = Nothing
        Me.xx_status.NTSRepositoryItemCheck = Nothing
        Me.xx_status.NTSRepositoryItemMemo = Nothing
        Me.xx_status.NTSRepositoryItemText = Nothing
        Me.xx_status.OptionsColumn.AllowEdit = False
        Me.xx_status.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_status.OptionsColumn.ReadOnly = True
        Me.xx_status.OptionsFilter.AllowFilter = False
        Me.xx_status.Visible = True
        Me.xx_status.VisibleIndex = 21
        '
        'xx_esistecontr
        '
        Me.xx_esistecontr.AppearanceCell.Options.UseBackColor = True
        Me.xx_esistecontr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_esistecontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_esistecontr.Caption = "Con contratto"
        Me.xx_esistecontr.Enabled = False
        Me.xx_esistecontr.FieldName = "xx_esistecontr"
        Me.xx_esistecontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_esistecontr.Name = "xx_esistecontr"
        Me.xx_esistecontr.NTSRepositoryComboBox = Nothing
        Me.xx_esistecontr.NTSRepositoryItemCheck = Nothing
        Me.xx_esistecontr.NTSRepositoryItemMemo = Nothing
        Me.xx_esistecontr.NTSRepositoryItemText = Nothing
        Me.xx_esistecontr.OptionsColumn.AllowEdit = False
        Me.xx_esistecontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_esistecontr.OptionsColumn.ReadOnly = True
        Me.xx_esistecontr.OptionsFilter.AllowFilter = False
        Me.xx_esistecontr.Visible = True
        Me.xx_esistecontr.VisibleIndex = 22
        '
        'FRMCSHLMA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(748, 489)
        Me.Controls.Add(Me.grZoom)
        Me.Controls.Add(Me.pnDescr)
        Me.Controls.Add(Me.pnAction)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCSHLMA"
        Me.NTSLastControlFocussed = Me.grZoom
        Me.Text = "ZOOM MATRICOLE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAction.ResumeLayout(False)
        Me.pnAction.PerformLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDescr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDescr.ResumeLayout(False)
        Me.pnDescr.PerformLayout()
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox2.ResumeLayout(False)
        Me.NtsGroupBox2.PerformLayout()
        CType(Me.edMatrprod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMatricolaP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPadre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPadre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox1.ResumeLayout(False)
        Me.NtsGroupBox1.PerformLayout()
        CType(Me.edCoddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCoddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmArticoloCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmArticoloCliente.ResumeLayout(False)
        Me.fmArticoloCliente.PerformLayout()
        CType(Me.ckConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCodart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmMatricola, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmMatricola.ResumeLayout(False)
        Me.fmMatricola.PerformLayout()
        CType(Me.ckAccessorio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrincipale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmStatus.ResumeLayout(False)
        Me.fmStatus.PerformLayout()
        CType(Me.ckAltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUsoNoServizi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPersa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDisinstallata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckInuso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
