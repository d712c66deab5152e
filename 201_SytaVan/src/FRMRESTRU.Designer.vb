Partial Class FRMRESTRU
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    '
    Public WithEvents pnAll As NTSPanel
    Public WithEvents cmdSintesi As NTSButton
    Public WithEvents cmdCreaClie As NTSButton
    Public WithEvents cmdSelTerm As NTSButton
    Public WithEvents cmdEleva As NTSButton
    Public WithEvents cmdLottiAperti As NTSButton
    Public WithEvents tmTime As System.Windows.Forms.Timer
    Public WithEvents cmdRettifica As NTSButton
    Public WithEvents cmdSelDaLista As NTSButton
    Public WithEvents cmdSalvaCondPart As NTSButton
    Public WithEvents cmdGenNumComm As NTSButton
    Public WithEvents cmdSchedaCliente As NTSButton
    Public WithEvents cmdGiftCard As NTSButton
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents cmdCreaDest As NTSButton
    Public WithEvents cmdStorico As NTSButton
    Public WithEvents cmdMovPunti As NTSButton
    Public WithEvents cmdPremi As NTSButton
    Public WithEvents cmdClie As NTSButton
    Public WithEvents cmdDestDiv As NTSButton
    Public WithEvents cmdCalcolaCodFisc As NTSButton

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRESTRU))
        Me.pnAll = New NTSPanel
        Me.cmdEsci = New NTSButton
        Me.cmdGiftCard = New NTSButton
        Me.cmdSchedaCliente = New NTSButton
        Me.cmdGenNumComm = New NTSButton
        Me.cmdSalvaCondPart = New NTSButton
        Me.cmdSelDaLista = New NTSButton
        Me.cmdRettifica = New NTSButton
        Me.cmdLottiAperti = New NTSButton
        Me.cmdSintesi = New NTSButton
        Me.cmdCreaClie = New NTSButton
        Me.cmdSelTerm = New NTSButton
        Me.cmdEleva = New NTSButton
        Me.tmTime = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCreaDest = New SytaVan.NTSButton
        Me.cmdCalcolaCodFisc = New SytaVan.NTSButton
        Me.cmdDestDiv = New SytaVan.NTSButton
        Me.cmdClie = New SytaVan.NTSButton
        Me.cmdStorico = New SytaVan.NTSButton
        Me.cmdMovPunti = New SytaVan.NTSButton
        Me.cmdPremi = New SytaVan.NTSButton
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
        Me.pnAll.Controls.Add(Me.cmdCreaDest)
        Me.pnAll.Controls.Add(Me.cmdEsci)
        Me.pnAll.Controls.Add(Me.cmdGiftCard)
        Me.pnAll.Controls.Add(Me.cmdSchedaCliente)
        Me.pnAll.Controls.Add(Me.cmdGenNumComm)
        Me.pnAll.Controls.Add(Me.cmdSalvaCondPart)
        Me.pnAll.Controls.Add(Me.cmdSelDaLista)
        Me.pnAll.Controls.Add(Me.cmdRettifica)
        Me.pnAll.Controls.Add(Me.cmdLottiAperti)
        Me.pnAll.Controls.Add(Me.cmdSintesi)
        Me.pnAll.Controls.Add(Me.cmdCreaClie)
        Me.pnAll.Controls.Add(Me.cmdSelTerm)
        Me.pnAll.Controls.Add(Me.cmdEleva)
        Me.pnAll.Controls.Add(Me.cmdCalcolaCodFisc)
        Me.pnAll.Controls.Add(Me.cmdDestDiv)
        Me.pnAll.Controls.Add(Me.cmdClie)
        Me.pnAll.Controls.Add(Me.cmdStorico)
        Me.pnAll.Controls.Add(Me.cmdMovPunti)
        Me.pnAll.Controls.Add(Me.cmdPremi)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(247, 342)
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
        Me.cmdEsci.Location = New System.Drawing.Point(88, 276)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(70, 60)
        Me.cmdEsci.TabIndex = 153
        Me.cmdEsci.Text = "Indietro"
        '
        'cmdGiftCard
        '
        Me.cmdGiftCard.AllowFocus = False
        Me.cmdGiftCard.Appearance.Options.UseTextOptions = True
        Me.cmdGiftCard.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGiftCard.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdGiftCard.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdGiftCard.Image = CType(resources.GetObject("cmdGiftCard.Image"), System.Drawing.Image)
        Me.cmdGiftCard.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGiftCard.ImagePath = ""
        Me.cmdGiftCard.ImageText = "Tessere"
        Me.cmdGiftCard.Location = New System.Drawing.Point(12, 210)
        Me.cmdGiftCard.Name = "cmdGiftCard"
        Me.cmdGiftCard.NTSContextMenu = Nothing
        Me.cmdGiftCard.Size = New System.Drawing.Size(70, 60)
        Me.cmdGiftCard.TabIndex = 18
        Me.cmdGiftCard.TabStop = False
        Me.cmdGiftCard.Text = "Tessere"
        '
        'cmdSchedaCliente
        '
        Me.cmdSchedaCliente.AllowFocus = False
        Me.cmdSchedaCliente.Appearance.Options.UseTextOptions = True
        Me.cmdSchedaCliente.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSchedaCliente.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSchedaCliente.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSchedaCliente.Image = CType(resources.GetObject("cmdSchedaCliente.Image"), System.Drawing.Image)
        Me.cmdSchedaCliente.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSchedaCliente.ImagePath = ""
        Me.cmdSchedaCliente.ImageText = "Scheda clie."
        Me.cmdSchedaCliente.Location = New System.Drawing.Point(164, 12)
        Me.cmdSchedaCliente.Name = "cmdSchedaCliente"
        Me.cmdSchedaCliente.NTSContextMenu = Nothing
        Me.cmdSchedaCliente.Size = New System.Drawing.Size(70, 60)
        Me.cmdSchedaCliente.TabIndex = 17
        Me.cmdSchedaCliente.TabStop = False
        Me.cmdSchedaCliente.Text = "Scheda clie."
        '
        'cmdGenNumComm
        '
        Me.cmdGenNumComm.AllowFocus = False
        Me.cmdGenNumComm.Appearance.Options.UseTextOptions = True
        Me.cmdGenNumComm.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGenNumComm.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdGenNumComm.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdGenNumComm.Image = CType(resources.GetObject("cmdGenNumComm.Image"), System.Drawing.Image)
        Me.cmdGenNumComm.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGenNumComm.ImagePath = ""
        Me.cmdGenNumComm.ImageText = "Gen commes"
        Me.cmdGenNumComm.Location = New System.Drawing.Point(88, 144)
        Me.cmdGenNumComm.Name = "cmdGenNumComm"
        Me.cmdGenNumComm.NTSContextMenu = Nothing
        Me.cmdGenNumComm.Size = New System.Drawing.Size(70, 60)
        Me.cmdGenNumComm.TabIndex = 16
        Me.cmdGenNumComm.TabStop = False
        Me.cmdGenNumComm.Text = "Gen commes"
        '
        'cmdSalvaCondPart
        '
        Me.cmdSalvaCondPart.AllowFocus = False
        Me.cmdSalvaCondPart.Appearance.Options.UseTextOptions = True
        Me.cmdSalvaCondPart.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalvaCondPart.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSalvaCondPart.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSalvaCondPart.Image = CType(resources.GetObject("cmdSalvaCondPart.Image"), System.Drawing.Image)
        Me.cmdSalvaCondPart.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalvaCondPart.ImagePath = ""
        Me.cmdSalvaCondPart.ImageText = "Salva cond."
        Me.cmdSalvaCondPart.Location = New System.Drawing.Point(12, 144)
        Me.cmdSalvaCondPart.Name = "cmdSalvaCondPart"
        Me.cmdSalvaCondPart.NTSContextMenu = Nothing
        Me.cmdSalvaCondPart.Size = New System.Drawing.Size(70, 60)
        Me.cmdSalvaCondPart.TabIndex = 15
        Me.cmdSalvaCondPart.TabStop = False
        Me.cmdSalvaCondPart.Text = "Salva cond."
        '
        'cmdSelDaLista
        '
        Me.cmdSelDaLista.AllowFocus = False
        Me.cmdSelDaLista.Appearance.Options.UseTextOptions = True
        Me.cmdSelDaLista.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelDaLista.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSelDaLista.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSelDaLista.Image = CType(resources.GetObject("cmdSelDaLista.Image"), System.Drawing.Image)
        Me.cmdSelDaLista.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelDaLista.ImagePath = ""
        Me.cmdSelDaLista.ImageText = "Importa lista"
        Me.cmdSelDaLista.Location = New System.Drawing.Point(88, 78)
        Me.cmdSelDaLista.Name = "cmdSelDaLista"
        Me.cmdSelDaLista.NTSContextMenu = Nothing
        Me.cmdSelDaLista.Size = New System.Drawing.Size(70, 60)
        Me.cmdSelDaLista.TabIndex = 14
        Me.cmdSelDaLista.TabStop = False
        Me.cmdSelDaLista.Text = "Import da lista"
        '
        'cmdRettifica
        '
        Me.cmdRettifica.AllowFocus = False
        Me.cmdRettifica.Appearance.Options.UseTextOptions = True
        Me.cmdRettifica.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRettifica.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdRettifica.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdRettifica.Image = CType(resources.GetObject("cmdRettifica.Image"), System.Drawing.Image)
        Me.cmdRettifica.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRettifica.ImagePath = ""
        Me.cmdRettifica.ImageText = "Rettifica tot."
        Me.cmdRettifica.Location = New System.Drawing.Point(164, 144)
        Me.cmdRettifica.Name = "cmdRettifica"
        Me.cmdRettifica.NTSContextMenu = Nothing
        Me.cmdRettifica.Size = New System.Drawing.Size(70, 60)
        Me.cmdRettifica.TabIndex = 13
        Me.cmdRettifica.TabStop = False
        Me.cmdRettifica.Text = "Rettifica totale"
        '
        'cmdLottiAperti
        '
        Me.cmdLottiAperti.AllowFocus = False
        Me.cmdLottiAperti.Appearance.Options.UseTextOptions = True
        Me.cmdLottiAperti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdLottiAperti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdLottiAperti.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdLottiAperti.Image = CType(resources.GetObject("cmdLottiAperti.Image"), System.Drawing.Image)
        Me.cmdLottiAperti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdLottiAperti.ImagePath = ""
        Me.cmdLottiAperti.ImageText = "Lotti aperti"
        Me.cmdLottiAperti.Location = New System.Drawing.Point(164, 78)
        Me.cmdLottiAperti.Name = "cmdLottiAperti"
        Me.cmdLottiAperti.NTSContextMenu = Nothing
        Me.cmdLottiAperti.Size = New System.Drawing.Size(70, 60)
        Me.cmdLottiAperti.TabIndex = 12
        Me.cmdLottiAperti.TabStop = False
        Me.cmdLottiAperti.Text = "Lotti aperti"
        '
        'cmdSintesi
        '
        Me.cmdSintesi.AllowFocus = False
        Me.cmdSintesi.Appearance.Options.UseTextOptions = True
        Me.cmdSintesi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSintesi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSintesi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSintesi.Image = CType(resources.GetObject("cmdSintesi.Image"), System.Drawing.Image)
        Me.cmdSintesi.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSintesi.ImagePath = ""
        Me.cmdSintesi.ImageText = "Sintesi e stat."
        Me.cmdSintesi.Location = New System.Drawing.Point(88, 12)
        Me.cmdSintesi.Name = "cmdSintesi"
        Me.cmdSintesi.NTSContextMenu = Nothing
        Me.cmdSintesi.Size = New System.Drawing.Size(70, 60)
        Me.cmdSintesi.TabIndex = 11
        Me.cmdSintesi.TabStop = False
        Me.cmdSintesi.Text = "Sintesi e stat."
        '
        'cmdCreaClie
        '
        Me.cmdCreaClie.AllowFocus = False
        Me.cmdCreaClie.Appearance.Options.UseTextOptions = True
        Me.cmdCreaClie.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCreaClie.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCreaClie.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdCreaClie.Image = CType(resources.GetObject("cmdCreaClie.Image"), System.Drawing.Image)
        Me.cmdCreaClie.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCreaClie.ImagePath = ""
        Me.cmdCreaClie.ImageText = "Crea cliente"
        Me.cmdCreaClie.Location = New System.Drawing.Point(12, 12)
        Me.cmdCreaClie.Name = "cmdCreaClie"
        Me.cmdCreaClie.NTSContextMenu = Nothing
        Me.cmdCreaClie.Size = New System.Drawing.Size(70, 60)
        Me.cmdCreaClie.TabIndex = 10
        Me.cmdCreaClie.TabStop = False
        Me.cmdCreaClie.Text = "Crea cliente"
        '
        'cmdSelTerm
        '
        Me.cmdSelTerm.AllowFocus = False
        Me.cmdSelTerm.Appearance.Options.UseTextOptions = True
        Me.cmdSelTerm.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelTerm.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSelTerm.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSelTerm.Image = CType(resources.GetObject("cmdSelTerm.Image"), System.Drawing.Image)
        Me.cmdSelTerm.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelTerm.ImagePath = ""
        Me.cmdSelTerm.ImageText = "Import da file"
        Me.cmdSelTerm.Location = New System.Drawing.Point(12, 78)
        Me.cmdSelTerm.Name = "cmdSelTerm"
        Me.cmdSelTerm.NTSContextMenu = Nothing
        Me.cmdSelTerm.Size = New System.Drawing.Size(70, 60)
        Me.cmdSelTerm.TabIndex = 9
        Me.cmdSelTerm.TabStop = False
        Me.cmdSelTerm.Text = "Import da file"
        '
        'cmdEleva
        '
        Me.cmdEleva.AllowFocus = False
        Me.cmdEleva.Appearance.Options.UseTextOptions = True
        Me.cmdEleva.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdEleva.Image = CType(resources.GetObject("cmdEleva.Image"), System.Drawing.Image)
        Me.cmdEleva.ImagePath = ""
        Me.cmdEleva.ImageText = ""
        Me.cmdEleva.Location = New System.Drawing.Point(88, 210)
        Me.cmdEleva.Name = "cmdEleva"
        Me.cmdEleva.NTSContextMenu = Nothing
        Me.cmdEleva.Size = New System.Drawing.Size(70, 60)
        Me.cmdEleva.TabIndex = 8
        Me.cmdEleva.TabStop = False
        Me.cmdEleva.Text = "Eleva utente"
        '
        'tmTime
        '
        Me.tmTime.Interval = 50
        '
        'cmdCreaDest
        '
        Me.cmdCreaDest.AllowFocus = False
        Me.cmdCreaDest.Appearance.Options.UseTextOptions = True
        Me.cmdCreaDest.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCreaDest.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCreaDest.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdCreaDest.Image = CType(resources.GetObject("cmdCreaDest.Image"), System.Drawing.Image)
        Me.cmdCreaDest.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCreaDest.ImagePath = ""
        Me.cmdCreaDest.ImageText = "Crea destin."
        Me.cmdCreaDest.Location = New System.Drawing.Point(164, 210)
        Me.cmdCreaDest.Name = "cmdCreaDest"
        Me.cmdCreaDest.NTSContextMenu = Nothing
        Me.cmdCreaDest.Size = New System.Drawing.Size(70, 60)
        Me.cmdCreaDest.TabIndex = 154
        Me.cmdCreaDest.TabStop = False
        Me.cmdCreaDest.Text = "Crea destin."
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
        'FRMRESTRU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(247, 342)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRESTRU"
        Me.Opacity = 0
        Me.Text = ""
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
