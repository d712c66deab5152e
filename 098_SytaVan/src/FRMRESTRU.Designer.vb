Partial Class FRMRESTRU
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnAll As NTSPanel
    Public WithEvents cmdSintesi As NTSButton
    Public WithEvents tmTime As Timer
    Public WithEvents cmdStorico As NTSButton
    Public WithEvents cmdMovPunti As NTSButton
    Public WithEvents cmdPremi As NTSButton
    Public WithEvents cmdClie As NTSButton
    Public WithEvents cmdDestDiv As NTSButton
    Public WithEvents cmdCalcolaCodFisc As NTSButton
    Public WithEvents cmdSchedaCliente As NTSButton
    Public WithEvents cmdEsci As NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRESTRU))
        Me.pnAll = New SytaVan.NTSPanel
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdSchedaCliente = New SytaVan.NTSButton
        Me.cmdCalcolaCodFisc = New SytaVan.NTSButton
        Me.cmdDestDiv = New SytaVan.NTSButton
        Me.cmdClie = New SytaVan.NTSButton
        Me.cmdStorico = New SytaVan.NTSButton
        Me.cmdMovPunti = New SytaVan.NTSButton
        Me.cmdPremi = New SytaVan.NTSButton
        Me.cmdSintesi = New SytaVan.NTSButton
        Me.tmTime = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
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
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnAll.Controls.Add(Me.cmdEsci)
        Me.pnAll.Controls.Add(Me.cmdSchedaCliente)
        Me.pnAll.Controls.Add(Me.cmdCalcolaCodFisc)
        Me.pnAll.Controls.Add(Me.cmdDestDiv)
        Me.pnAll.Controls.Add(Me.cmdClie)
        Me.pnAll.Controls.Add(Me.cmdStorico)
        Me.pnAll.Controls.Add(Me.cmdMovPunti)
        Me.pnAll.Controls.Add(Me.cmdPremi)
        Me.pnAll.Controls.Add(Me.cmdSintesi)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(246, 219)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'cmdEsci
        '
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = "Indietro"
        Me.cmdEsci.Location = New System.Drawing.Point(164, 147)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(70, 60)
        Me.cmdEsci.TabIndex = 614
        Me.cmdEsci.Text = "Indietro"
        '
        'cmdSchedaCliente
        '
        Me.cmdSchedaCliente.AllowFocus = False
        Me.cmdSchedaCliente.Appearance.Options.UseTextOptions = True
        Me.cmdSchedaCliente.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSchedaCliente.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSchedaCliente.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdSchedaCliente.Image = CType(resources.GetObject("cmdSchedaCliente.Image"), System.Drawing.Image)
        Me.cmdSchedaCliente.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSchedaCliente.ImagePath = ""
        Me.cmdSchedaCliente.ImageText = "Scheda clie."
        Me.cmdSchedaCliente.Location = New System.Drawing.Point(88, 81)
        Me.cmdSchedaCliente.Name = "cmdSchedaCliente"
        Me.cmdSchedaCliente.NTSContextMenu = Nothing
        Me.cmdSchedaCliente.Size = New System.Drawing.Size(70, 60)
        Me.cmdSchedaCliente.TabIndex = 613
        Me.cmdSchedaCliente.TabStop = False
        Me.cmdSchedaCliente.Text = "Scheda clie."
        '
        'cmdCalcolaCodFisc
        '
        Me.cmdCalcolaCodFisc.AllowFocus = False
        Me.cmdCalcolaCodFisc.Appearance.Options.UseTextOptions = True
        Me.cmdCalcolaCodFisc.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCalcolaCodFisc.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCalcolaCodFisc.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdCalcolaCodFisc.Image = CType(resources.GetObject("cmdCalcolaCodFisc.Image"), System.Drawing.Image)
        Me.cmdCalcolaCodFisc.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCalcolaCodFisc.ImagePath = ""
        Me.cmdCalcolaCodFisc.ImageText = "Calc. cod. fis."
        Me.cmdCalcolaCodFisc.Location = New System.Drawing.Point(88, 147)
        Me.cmdCalcolaCodFisc.Name = "cmdCalcolaCodFisc"
        Me.cmdCalcolaCodFisc.NTSContextMenu = Nothing
        Me.cmdCalcolaCodFisc.Size = New System.Drawing.Size(70, 60)
        Me.cmdCalcolaCodFisc.TabIndex = 612
        Me.cmdCalcolaCodFisc.TabStop = False
        Me.cmdCalcolaCodFisc.Text = "Calc. cod. fis."
        '
        'cmdDestDiv
        '
        Me.cmdDestDiv.AllowFocus = False
        Me.cmdDestDiv.Appearance.Options.UseTextOptions = True
        Me.cmdDestDiv.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDestDiv.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdDestDiv.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdDestDiv.Image = CType(resources.GetObject("cmdDestDiv.Image"), System.Drawing.Image)
        Me.cmdDestDiv.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDestDiv.ImagePath = ""
        Me.cmdDestDiv.ImageText = "Dest. div."
        Me.cmdDestDiv.Location = New System.Drawing.Point(12, 147)
        Me.cmdDestDiv.Name = "cmdDestDiv"
        Me.cmdDestDiv.NTSContextMenu = Nothing
        Me.cmdDestDiv.Size = New System.Drawing.Size(70, 60)
        Me.cmdDestDiv.TabIndex = 611
        Me.cmdDestDiv.TabStop = False
        Me.cmdDestDiv.Text = "Dest. div."
        '
        'cmdClie
        '
        Me.cmdClie.AllowFocus = False
        Me.cmdClie.Appearance.Options.UseTextOptions = True
        Me.cmdClie.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdClie.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdClie.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdClie.Image = CType(resources.GetObject("cmdClie.Image"), System.Drawing.Image)
        Me.cmdClie.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdClie.ImagePath = ""
        Me.cmdClie.ImageText = "Anag. compl."
        Me.cmdClie.Location = New System.Drawing.Point(164, 81)
        Me.cmdClie.Name = "cmdClie"
        Me.cmdClie.NTSContextMenu = Nothing
        Me.cmdClie.Size = New System.Drawing.Size(70, 60)
        Me.cmdClie.TabIndex = 610
        Me.cmdClie.TabStop = False
        Me.cmdClie.Text = "Anag. compl."
        '
        'cmdStorico
        '
        Me.cmdStorico.AllowFocus = False
        Me.cmdStorico.Appearance.Options.UseTextOptions = True
        Me.cmdStorico.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStorico.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdStorico.Image = CType(resources.GetObject("cmdStorico.Image"), System.Drawing.Image)
        Me.cmdStorico.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStorico.ImagePath = ""
        Me.cmdStorico.ImageText = "Storico punti"
        Me.cmdStorico.Location = New System.Drawing.Point(164, 12)
        Me.cmdStorico.Name = "cmdStorico"
        Me.cmdStorico.NTSContextMenu = Nothing
        Me.cmdStorico.Size = New System.Drawing.Size(70, 60)
        Me.cmdStorico.TabIndex = 609
        Me.cmdStorico.TabStop = False
        Me.cmdStorico.Text = "Storico punti"
        '
        'cmdMovPunti
        '
        Me.cmdMovPunti.AllowFocus = False
        Me.cmdMovPunti.Appearance.Options.UseTextOptions = True
        Me.cmdMovPunti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdMovPunti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdMovPunti.Image = CType(resources.GetObject("cmdMovPunti.Image"), System.Drawing.Image)
        Me.cmdMovPunti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdMovPunti.ImagePath = ""
        Me.cmdMovPunti.ImageText = "Gestisci punti"
        Me.cmdMovPunti.Location = New System.Drawing.Point(88, 12)
        Me.cmdMovPunti.Name = "cmdMovPunti"
        Me.cmdMovPunti.NTSContextMenu = Nothing
        Me.cmdMovPunti.Size = New System.Drawing.Size(70, 60)
        Me.cmdMovPunti.TabIndex = 608
        Me.cmdMovPunti.TabStop = False
        Me.cmdMovPunti.Text = "Gestisci punti"
        '
        'cmdPremi
        '
        Me.cmdPremi.AllowFocus = False
        Me.cmdPremi.Appearance.Options.UseTextOptions = True
        Me.cmdPremi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPremi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdPremi.Image = CType(resources.GetObject("cmdPremi.Image"), System.Drawing.Image)
        Me.cmdPremi.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPremi.ImagePath = ""
        Me.cmdPremi.ImageText = "Premi"
        Me.cmdPremi.Location = New System.Drawing.Point(12, 12)
        Me.cmdPremi.Name = "cmdPremi"
        Me.cmdPremi.NTSContextMenu = Nothing
        Me.cmdPremi.Size = New System.Drawing.Size(70, 60)
        Me.cmdPremi.TabIndex = 607
        Me.cmdPremi.TabStop = False
        Me.cmdPremi.Text = "Premi"
        '
        'cmdSintesi
        '
        Me.cmdSintesi.AllowFocus = False
        Me.cmdSintesi.Appearance.Options.UseTextOptions = True
        Me.cmdSintesi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSintesi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSintesi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdSintesi.Image = CType(resources.GetObject("cmdSintesi.Image"), System.Drawing.Image)
        Me.cmdSintesi.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSintesi.ImagePath = ""
        Me.cmdSintesi.ImageText = "Sintesi e stat."
        Me.cmdSintesi.Location = New System.Drawing.Point(12, 81)
        Me.cmdSintesi.Name = "cmdSintesi"
        Me.cmdSintesi.NTSContextMenu = Nothing
        Me.cmdSintesi.Size = New System.Drawing.Size(70, 60)
        Me.cmdSintesi.TabIndex = 11
        Me.cmdSintesi.TabStop = False
        Me.cmdSintesi.Text = "Sintesi e stat."
        '
        'tmTime
        '
        Me.tmTime.Interval = 50
        '
        'FRMRESTRU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(246, 219)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRESTRU"
        Me.Text = ""
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
