Partial Class FRMSUUSER
    Inherits SytaVan.FRM__CHIL

    Private components As System.ComponentModel.IContainer

    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents imgUser As SytaVan.NTSPictureBox
    Public WithEvents lbXx_nome As SytaVan.NTSLabel
    Public WithEvents lbXx_ruolo As SytaVan.NTSLabel
    Public WithEvents lbXx_azienda As SytaVan.NTSLabel
    Public WithEvents lbTelefono As SytaVan.NTSLabel
    Public WithEvents lbOg_email As SytaVan.NTSLabel
    Public WithEvents lbOg_cell As SytaVan.NTSLabel
    Public WithEvents lbCell As SytaVan.NTSLabel
    Public WithEvents lbOg_fax As SytaVan.NTSLabel
    Public WithEvents lbFax As SytaVan.NTSLabel
    Public WithEvents lbOg_telef As SytaVan.NTSLabel
    Public WithEvents cmdPrevDitta As SytaVan.NTSButton
    Public WithEvents cmdNextDitta As SytaVan.NTSButton
    Public WithEvents lbXx_desditt As SytaVan.NTSLabel
    Public WithEvents lbIndirizzo As SytaVan.NTSLabel
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents lbBack As SytaVan.NTSLabel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMSUUSER))
        Me.pnAll = New SytaVan.NTSPanel
        Me.cmdEsci = New SytaVan.NTSButton
        Me.lbIndirizzo = New SytaVan.NTSLabel
        Me.cmdPrevDitta = New SytaVan.NTSButton
        Me.cmdNextDitta = New SytaVan.NTSButton
        Me.lbXx_desditt = New SytaVan.NTSLabel
        Me.lbOg_email = New SytaVan.NTSLabel
        Me.lbOg_cell = New SytaVan.NTSLabel
        Me.lbCell = New SytaVan.NTSLabel
        Me.lbOg_fax = New SytaVan.NTSLabel
        Me.lbFax = New SytaVan.NTSLabel
        Me.lbOg_telef = New SytaVan.NTSLabel
        Me.lbTelefono = New SytaVan.NTSLabel
        Me.lbXx_ruolo = New SytaVan.NTSLabel
        Me.lbXx_azienda = New SytaVan.NTSLabel
        Me.lbXx_nome = New SytaVan.NTSLabel
        Me.imgUser = New SytaVan.NTSPictureBox
        Me.lbBack = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.imgUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        ' DevExpress.XtraEditors.XtraForm
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        ' DevExpress.XtraEditors.XtraForm
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnAll
        '
        ' DevExpress.XtraEditors.PanelControl
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.cmdEsci)
        Me.pnAll.Controls.Add(Me.lbIndirizzo)
        Me.pnAll.Controls.Add(Me.cmdPrevDitta)
        Me.pnAll.Controls.Add(Me.cmdNextDitta)
        Me.pnAll.Controls.Add(Me.lbXx_desditt)
        Me.pnAll.Controls.Add(Me.lbOg_email)
        Me.pnAll.Controls.Add(Me.lbOg_cell)
        Me.pnAll.Controls.Add(Me.lbCell)
        Me.pnAll.Controls.Add(Me.lbOg_fax)
        Me.pnAll.Controls.Add(Me.lbFax)
        Me.pnAll.Controls.Add(Me.lbOg_telef)
        Me.pnAll.Controls.Add(Me.lbTelefono)
        Me.pnAll.Controls.Add(Me.lbXx_ruolo)
        Me.pnAll.Controls.Add(Me.lbXx_azienda)
        Me.pnAll.Controls.Add(Me.lbXx_nome)
        Me.pnAll.Controls.Add(Me.imgUser)
        Me.pnAll.Controls.Add(Me.lbBack)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(418, 181)
        Me.pnAll.TabIndex = 4
        Me.pnAll.Text = "SolnonexPanel1"
        '
        'cmdEsci
        '
        ' SOLNONEXButton
        '
        Me.cmdEsci.Appearance.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdEsci.Appearance.Options.UseBackColor = True
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(386, 0)
        Me.cmdEsci.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdEsci.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(32, 32)
        Me.cmdEsci.TabIndex = 16
        Me.cmdEsci.TabStop = False
        '
        'lbIndirizzo
        '
        ' SOLNONEXLabel
        '
        Me.lbIndirizzo.BackColor = System.Drawing.Color.DarkBlue
        Me.lbIndirizzo.ForeColor = System.Drawing.Color.White
        Me.lbIndirizzo.Location = New System.Drawing.Point(201, 75)
        Me.lbIndirizzo.Name = "lbIndirizzo"
        Me.lbIndirizzo.NTSDbField = ""
        Me.lbIndirizzo.Size = New System.Drawing.Size(214, 64)
        Me.lbIndirizzo.TabIndex = 15
        Me.lbIndirizzo.Text = "Via Esempio, 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "00000 Citta (XX)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nazi" & _
            "one"
        Me.lbIndirizzo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbIndirizzo.Tooltip = ""
        Me.lbIndirizzo.UseMnemonic = False
        '
        'cmdPrevDitta
        '
        ' SOLNONEXButton
        '
        Me.cmdPrevDitta.Appearance.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdPrevDitta.Appearance.Options.UseBackColor = True
        Me.cmdPrevDitta.Image = CType(resources.GetObject("cmdPrevDitta.Image"), System.Drawing.Image)
        Me.cmdPrevDitta.ImagePath = ""
        Me.cmdPrevDitta.ImageText = ""
        Me.cmdPrevDitta.Location = New System.Drawing.Point(0, 149)
        Me.cmdPrevDitta.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdPrevDitta.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdPrevDitta.Name = "cmdPrevDitta"
        Me.cmdPrevDitta.NTSContextMenu = Nothing
        Me.cmdPrevDitta.Size = New System.Drawing.Size(32, 32)
        Me.cmdPrevDitta.TabIndex = 14
        '
        'cmdNextDitta
        '
        ' SOLNONEXButton
        '
        Me.cmdNextDitta.Appearance.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdNextDitta.Appearance.Options.UseBackColor = True
        Me.cmdNextDitta.Image = CType(resources.GetObject("cmdNextDitta.Image"), System.Drawing.Image)
        Me.cmdNextDitta.ImagePath = ""
        Me.cmdNextDitta.ImageText = ""
        Me.cmdNextDitta.Location = New System.Drawing.Point(386, 149)
        Me.cmdNextDitta.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdNextDitta.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdNextDitta.Name = "cmdNextDitta"
        Me.cmdNextDitta.NTSContextMenu = Nothing
        Me.cmdNextDitta.Size = New System.Drawing.Size(32, 32)
        Me.cmdNextDitta.TabIndex = 13
        '
        'lbXx_desditt
        '
        ' SOLNONEXLabel
        '
        Me.lbXx_desditt.BackColor = System.Drawing.Color.DarkBlue
        Me.lbXx_desditt.ForeColor = System.Drawing.Color.White
        Me.lbXx_desditt.Location = New System.Drawing.Point(58, 157)
        Me.lbXx_desditt.Name = "lbXx_desditt"
        Me.lbXx_desditt.NTSDbField = ""
        Me.lbXx_desditt.Size = New System.Drawing.Size(311, 13)
        Me.lbXx_desditt.TabIndex = 12
        Me.lbXx_desditt.Text = "Ditta"
        Me.lbXx_desditt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXx_desditt.Tooltip = ""
        Me.lbXx_desditt.UseMnemonic = False
        '
        'lbOg_email
        '
        ' SOLNONEXLabel
        '
        Me.lbOg_email.AutoSize = True
        Me.lbOg_email.BackColor = System.Drawing.Color.DarkBlue
        Me.lbOg_email.ForeColor = System.Drawing.Color.White
        Me.lbOg_email.Location = New System.Drawing.Point(4, 116)
        Me.lbOg_email.Name = "lbOg_email"
        Me.lbOg_email.NTSDbField = ""
        Me.lbOg_email.Size = New System.Drawing.Size(153, 13)
        Me.lbOg_email.TabIndex = 11
        Me.lbOg_email.Text = "x.xxxxxxxx@azienda.example"
        Me.lbOg_email.Tooltip = ""
        Me.lbOg_email.UseMnemonic = False
        '
        'lbOg_cell
        '
        ' SOLNONEXLabel
        '
        Me.lbOg_cell.AutoSize = True
        Me.lbOg_cell.BackColor = System.Drawing.Color.DarkBlue
        Me.lbOg_cell.ForeColor = System.Drawing.Color.White
        Me.lbOg_cell.Location = New System.Drawing.Point(32, 102)
        Me.lbOg_cell.Name = "lbOg_cell"
        Me.lbOg_cell.NTSDbField = ""
        Me.lbOg_cell.Size = New System.Drawing.Size(70, 13)
        Me.lbOg_cell.TabIndex = 9
        Me.lbOg_cell.Text = "333 XXXXXXX"
        Me.lbOg_cell.Tooltip = ""
        Me.lbOg_cell.UseMnemonic = False
        '
        'lbCell
        '
        ' SOLNONEXLabel
        '
        Me.lbCell.AutoSize = True
        Me.lbCell.BackColor = System.Drawing.Color.DarkBlue
        Me.lbCell.ForeColor = System.Drawing.Color.White
        Me.lbCell.Location = New System.Drawing.Point(4, 101)
        Me.lbCell.Name = "lbCell"
        Me.lbCell.NTSDbField = ""
        Me.lbCell.Size = New System.Drawing.Size(28, 13)
        Me.lbCell.TabIndex = 8
        Me.lbCell.Text = "Cell."
        Me.lbCell.Tooltip = ""
        Me.lbCell.UseMnemonic = False
        '
        'lbOg_fax
        '
        ' SOLNONEXLabel
        '
        Me.lbOg_fax.AutoSize = True
        Me.lbOg_fax.BackColor = System.Drawing.Color.DarkBlue
        Me.lbOg_fax.ForeColor = System.Drawing.Color.White
        Me.lbOg_fax.Location = New System.Drawing.Point(32, 88)
        Me.lbOg_fax.Name = "lbOg_fax"
        Me.lbOg_fax.NTSDbField = ""
        Me.lbOg_fax.Size = New System.Drawing.Size(70, 13)
        Me.lbOg_fax.TabIndex = 7
        Me.lbOg_fax.Text = "0000 000010"
        Me.lbOg_fax.Tooltip = ""
        Me.lbOg_fax.UseMnemonic = False
        '
        'lbFax
        '
        ' SOLNONEXLabel
        '
        Me.lbFax.AutoSize = True
        Me.lbFax.BackColor = System.Drawing.Color.DarkBlue
        Me.lbFax.ForeColor = System.Drawing.Color.White
        Me.lbFax.Location = New System.Drawing.Point(4, 88)
        Me.lbFax.Name = "lbFax"
        Me.lbFax.NTSDbField = ""
        Me.lbFax.Size = New System.Drawing.Size(25, 13)
        Me.lbFax.TabIndex = 6
        Me.lbFax.Text = "Fax"
        Me.lbFax.Tooltip = ""
        Me.lbFax.UseMnemonic = False
        '
        'lbOg_telef
        '
        ' SOLNONEXLabel
        '
        Me.lbOg_telef.AutoSize = True
        Me.lbOg_telef.BackColor = System.Drawing.Color.DarkBlue
        Me.lbOg_telef.ForeColor = System.Drawing.Color.White
        Me.lbOg_telef.Location = New System.Drawing.Point(32, 75)
        Me.lbOg_telef.Name = "lbOg_telef"
        Me.lbOg_telef.NTSDbField = ""
        Me.lbOg_telef.Size = New System.Drawing.Size(70, 13)
        Me.lbOg_telef.TabIndex = 5
        Me.lbOg_telef.Text = "0000 000011"
        Me.lbOg_telef.Tooltip = ""
        Me.lbOg_telef.UseMnemonic = False
        '
        'lbTelefono
        '
        ' SOLNONEXLabel
        '
        Me.lbTelefono.AutoSize = True
        Me.lbTelefono.BackColor = System.Drawing.Color.DarkBlue
        Me.lbTelefono.ForeColor = System.Drawing.Color.White
        Me.lbTelefono.Location = New System.Drawing.Point(4, 75)
        Me.lbTelefono.Name = "lbTelefono"
        Me.lbTelefono.NTSDbField = ""
        Me.lbTelefono.Size = New System.Drawing.Size(25, 13)
        Me.lbTelefono.TabIndex = 4
        Me.lbTelefono.Text = "Tel."
        Me.lbTelefono.Tooltip = ""
        Me.lbTelefono.UseMnemonic = False
        '
        'lbXx_ruolo
        '
        ' SOLNONEXLabel
        '
        Me.lbXx_ruolo.BackColor = System.Drawing.Color.DarkBlue
        Me.lbXx_ruolo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXx_ruolo.ForeColor = System.Drawing.Color.White
        Me.lbXx_ruolo.Location = New System.Drawing.Point(86, 53)
        Me.lbXx_ruolo.Name = "lbXx_ruolo"
        Me.lbXx_ruolo.NTSDbField = ""
        Me.lbXx_ruolo.Size = New System.Drawing.Size(325, 15)
        Me.lbXx_ruolo.TabIndex = 3
        Me.lbXx_ruolo.Text = "Ruolo"
        Me.lbXx_ruolo.Tooltip = ""
        Me.lbXx_ruolo.UseMnemonic = False
        '
        'lbXx_azienda
        '
        ' SOLNONEXLabel
        '
        Me.lbXx_azienda.BackColor = System.Drawing.Color.DarkBlue
        Me.lbXx_azienda.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXx_azienda.ForeColor = System.Drawing.Color.White
        Me.lbXx_azienda.Location = New System.Drawing.Point(86, 34)
        Me.lbXx_azienda.Name = "lbXx_azienda"
        Me.lbXx_azienda.NTSDbField = ""
        Me.lbXx_azienda.Size = New System.Drawing.Size(325, 18)
        Me.lbXx_azienda.TabIndex = 2
        Me.lbXx_azienda.Text = "Azienda"
        Me.lbXx_azienda.Tooltip = ""
        Me.lbXx_azienda.UseMnemonic = False
        '
        'lbXx_nome
        '
        ' SOLNONEXLabel
        '
        Me.lbXx_nome.BackColor = System.Drawing.Color.DarkBlue
        Me.lbXx_nome.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXx_nome.ForeColor = System.Drawing.Color.White
        Me.lbXx_nome.Location = New System.Drawing.Point(84, 5)
        Me.lbXx_nome.Name = "lbXx_nome"
        Me.lbXx_nome.NTSDbField = ""
        Me.lbXx_nome.Size = New System.Drawing.Size(288, 30)
        Me.lbXx_nome.TabIndex = 1
        Me.lbXx_nome.Text = "Sig. Nome Cognome"
        Me.lbXx_nome.Tooltip = ""
        Me.lbXx_nome.UseMnemonic = False
        '
        'imgUser
        '
        ' SOLNONEXPictureBox
        '
        Me.imgUser.AllowDrop = True
        Me.imgUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgUser.EditValue = resources.GetObject("imgUser.EditValue")
        Me.imgUser.Location = New System.Drawing.Point(4, 5)
        Me.imgUser.Name = "imgUser"
        Me.imgUser.NTSContextMenu = Nothing
        Me.imgUser.Properties.Appearance.BackColor = System.Drawing.Color.DarkBlue
        Me.imgUser.Properties.Appearance.Options.UseBackColor = True
        Me.imgUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.imgUser.Properties.ShowMenu = False
        Me.imgUser.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.imgUser.Size = New System.Drawing.Size(78, 67)
        Me.imgUser.TabIndex = 0
        '
        'lbBack
        '
        ' SOLNONEXLabel
        '
        Me.lbBack.BackColor = System.Drawing.Color.DarkBlue
        Me.lbBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbBack.ForeColor = System.Drawing.Color.White
        Me.lbBack.Location = New System.Drawing.Point(0, 0)
        Me.lbBack.Name = "lbBack"
        Me.lbBack.NTSDbField = ""
        Me.lbBack.Size = New System.Drawing.Size(418, 181)
        Me.lbBack.TabIndex = 17
        Me.lbBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbBack.Tooltip = ""
        Me.lbBack.UseMnemonic = False
        '
        'FRMSUUSER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(418, 181)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "FRMSUUSER"
        Me.Text = "SCHEDA UTENTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        Me.pnAll.PerformLayout()
        CType(Me.imgUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
