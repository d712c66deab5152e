' The layout of the service call entry: the toolbar with the
' items FRMCSICHI.vb declares and tlbImpostaStampante, which its print handler names and no file
' declared; the call's fields (nnchiam) one under the other, each with its caption and the
' description beside its code; the bottom panel with the fields of a call already made.
Partial Public Class FRMCSICHI
  Public WithEvents tlbImpostaStampante As NTSBarMenuItem
  Public WithEvents NtsBarManager1 As NTSBarManager
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.NtsBarManager1 = New NTSBarManager()
    Me.tlbMain = New NTSBar()
    Me.tlbNuovo = New NTSBarButtonItem()
    Me.tlbApri = New NTSBarButtonItem()
    Me.tlbSalva = New NTSBarButtonItem()
    Me.tlbAggiornaApri = New NTSBarButtonItem()
    Me.tlbCancella = New NTSBarButtonItem()
    Me.tlbRipristina = New NTSBarButtonItem()
    Me.tlbZoom = New NTSBarButtonItem()
    Me.tlbStampa = New NTSBarButtonItem()
    Me.tlbStampaVideo = New NTSBarButtonItem()
    Me.tlbStrumenti = New NTSBarSubItem()
    Me.tlbGuida = New NTSBarButtonItem()
    Me.tlbEsci = New NTSBarButtonItem()
    Me.tlbPrimo = New NTSBarButtonItem()
    Me.tlbPrecedente = New NTSBarButtonItem()
    Me.tlbSuccessivo = New NTSBarButtonItem()
    Me.tlbUltimo = New NTSBarButtonItem()
    Me.tlbSelMatric = New NTSBarMenuItem()
    Me.tlbPropRespRepTec = New NTSBarMenuItem()
    Me.tlbImpostaStampante = New NTSBarMenuItem()
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
    Me.lbTestata = New NTSLabel()
    Me.pnBottom = New NTSPanel()
    Me.opPersona0 = New NTSRadioButton()
    Me.opPersona1 = New NTSRadioButton()
    Me.edOp_note = New NTSMemoBox()
    Me.ckOp_assegnato = New NTSCheckBox()
    Me.edOp_codlead = New NTSTextBoxNum()
    Me.lbXx_codlead = New NTSLabel()
    Me.edOp_codperv = New NTSTextBoxNum()
    Me.lbXx_codperv = New NTSLabel()
    Me.edOp_opricc = New NTSTextBoxNum()
    Me.lbXx_opricc = New NTSLabel()
    Me.edOp_datchia = New NTSTextBoxData()
    Me.edOp_orachia = New NTSTextBoxNum()
    Me.cbOp_prior = New NTSComboBox()
    Me.edOp_persona = New NTSTextBoxStr()
    Me.edOp_respcl = New NTSTextBoxNum()
    Me.lbXx_respcl = New NTSLabel()
    Me.edOp_matric1 = New NTSTextBoxStr()
    Me.edOp_codart = New NTSTextBoxStr()
    Me.lbXx_codart = New NTSLabel()
    Me.edOp_oggetto = New NTSTextBoxStr()
    Me.cbOp_status = New NTSComboBox()
    Me.edOp_codtchi = New NTSTextBoxNum()
    Me.lbXx_codtchi = New NTSLabel()
    Me.edOp_datscad = New NTSTextBoxData()
    Me.edOp_orascad = New NTSTextBoxNum()
    Me.edOp_opinc = New NTSTextBoxNum()
    Me.lbXx_opinc = New NTSLabel()
    Me.edOp_opresp = New NTSTextBoxNum()
    Me.lbXx_opresp = New NTSLabel()
    Me.edOp_codmsos = New NTSTextBoxNum()
    Me.lbXx_codmsos = New NTSLabel()
    Me.edOp_datchiu = New NTSTextBoxData()
    Me.edOp_orachiu = New NTSTextBoxNum()
    Me.edOp_idprepag = New NTSTextBoxNum()
    Me.edOp_numcontr = New NTSTextBoxNum()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnBottom.SuspendLayout()
    Me.SuspendLayout()
    Me.NtsBarManager1.AllowCustomization = False
    Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
    Me.NtsBarManager1.Form = Me
    Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbSalva, Me.tlbAggiornaApri, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStrumenti, Me.tlbGuida, Me.tlbEsci, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbSelMatric, Me.tlbPropRespRepTec, Me.tlbImpostaStampante})
    Me.NtsBarManager1.MaxItemId = 19
    Me.tlbMain.BarName = "tlbMain"
    Me.tlbMain.DockCol = 0
    Me.tlbMain.DockRow = 0
    Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAggiornaApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
    Me.tlbMain.OptionsBar.AllowQuickCustomization = False
    Me.tlbMain.OptionsBar.DisableClose = True
    Me.tlbMain.OptionsBar.UseWholeRow = True
    Me.tlbMain.Text = "tlbMain"
    Me.tlbNuovo.Caption = "Nuovo"
    Me.tlbNuovo.Id = 0
    Me.tlbNuovo.Name = "tlbNuovo"
    Me.tlbNuovo.Visible = True
    Me.tlbApri.Caption = "Apri"
    Me.tlbApri.Id = 1
    Me.tlbApri.Name = "tlbApri"
    Me.tlbApri.Visible = True
    Me.tlbSalva.Caption = "Salva"
    Me.tlbSalva.Id = 2
    Me.tlbSalva.Name = "tlbSalva"
    Me.tlbSalva.Visible = True
    Me.tlbAggiornaApri.Caption = "Salva e apri in gestione"
    Me.tlbAggiornaApri.Id = 3
    Me.tlbAggiornaApri.Name = "tlbAggiornaApri"
    Me.tlbAggiornaApri.Visible = True
    Me.tlbCancella.Caption = "Cancella"
    Me.tlbCancella.Id = 4
    Me.tlbCancella.Name = "tlbCancella"
    Me.tlbCancella.Visible = True
    Me.tlbRipristina.Caption = "Ripristina"
    Me.tlbRipristina.Id = 5
    Me.tlbRipristina.Name = "tlbRipristina"
    Me.tlbRipristina.Visible = True
    Me.tlbZoom.Caption = "Zoom"
    Me.tlbZoom.Id = 6
    Me.tlbZoom.Name = "tlbZoom"
    Me.tlbZoom.Visible = True
    Me.tlbStampa.Caption = "Stampa"
    Me.tlbStampa.Id = 7
    Me.tlbStampa.Name = "tlbStampa"
    Me.tlbStampa.Visible = True
    Me.tlbStampaVideo.Caption = "Stampa a video"
    Me.tlbStampaVideo.Id = 8
    Me.tlbStampaVideo.Name = "tlbStampaVideo"
    Me.tlbStampaVideo.Visible = True
    Me.tlbStrumenti.Caption = "Strumenti"
    Me.tlbStrumenti.Id = 9
    Me.tlbStrumenti.Name = "tlbStrumenti"
    Me.tlbStrumenti.Visible = True
    Me.tlbGuida.Caption = "Guida"
    Me.tlbGuida.Id = 10
    Me.tlbGuida.Name = "tlbGuida"
    Me.tlbGuida.Visible = True
    Me.tlbEsci.Caption = "Esci"
    Me.tlbEsci.Id = 11
    Me.tlbEsci.Name = "tlbEsci"
    Me.tlbEsci.Visible = True
    Me.tlbPrimo.Caption = "Primo"
    Me.tlbPrimo.Id = 12
    Me.tlbPrimo.Name = "tlbPrimo"
    Me.tlbPrimo.Visible = True
    Me.tlbPrecedente.Caption = "Precedente"
    Me.tlbPrecedente.Id = 13
    Me.tlbPrecedente.Name = "tlbPrecedente"
    Me.tlbPrecedente.Visible = True
    Me.tlbSuccessivo.Caption = "Successivo"
    Me.tlbSuccessivo.Id = 14
    Me.tlbSuccessivo.Name = "tlbSuccessivo"
    Me.tlbSuccessivo.Visible = True
    Me.tlbUltimo.Caption = "Ultimo"
    Me.tlbUltimo.Id = 15
    Me.tlbUltimo.Name = "tlbUltimo"
    Me.tlbUltimo.Visible = True
    Me.tlbSelMatric.Caption = "Selezione matricole"
    Me.tlbSelMatric.Id = 16
    Me.tlbSelMatric.Name = "tlbSelMatric"
    Me.tlbSelMatric.Visible = True
    Me.tlbPropRespRepTec.Caption = "Proponi responsabile e reparto tecnico"
    Me.tlbPropRespRepTec.Id = 17
    Me.tlbPropRespRepTec.Name = "tlbPropRespRepTec"
    Me.tlbPropRespRepTec.Visible = True
    Me.tlbImpostaStampante.Caption = "Imposta stampante"
    Me.tlbImpostaStampante.Id = 18
    Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
    Me.tlbImpostaStampante.Visible = True
    Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
    Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
    Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
    Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
    Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelMatric), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPropRespRepTec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
    Me.tlbPropRespRepTec.NTSIsCheckBox = True
    Me.lbTestata.Name = "lbTestata"
    ' Clear of the toolbar (25 high), in the right column the bottom panel's fields line up on.
    Me.lbTestata.Location = New System.Drawing.Point(520, 38)
    Me.lbTestata.Size = New System.Drawing.Size(300, 20)
    Me.lbTestata.Text = "N°"
    Dim lb_edOp_codlead As New NTSLabel()
    lb_edOp_codlead.Text = "Lead"
    lb_edOp_codlead.Location = New System.Drawing.Point(8, 38)
    lb_edOp_codlead.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_codlead)
    Me.edOp_codlead.Name = "edOp_codlead"
    Me.edOp_codlead.Location = New System.Drawing.Point(110, 36)
    Me.edOp_codlead.Size = New System.Drawing.Size(90, 20)
    Me.Controls.Add(Me.edOp_codlead)
    Me.lbXx_codlead.Name = "lbXx_codlead"
    Me.lbXx_codlead.Location = New System.Drawing.Point(206, 38)
    Me.lbXx_codlead.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_codlead.Text = ""
    Me.Controls.Add(Me.lbXx_codlead)
    Dim lb_edOp_codperv As New NTSLabel()
    lb_edOp_codperv.Text = "Modalità acquisizione"
    lb_edOp_codperv.Location = New System.Drawing.Point(8, 64)
    lb_edOp_codperv.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_codperv)
    Me.edOp_codperv.Name = "edOp_codperv"
    Me.edOp_codperv.Location = New System.Drawing.Point(110, 62)
    Me.edOp_codperv.Size = New System.Drawing.Size(90, 20)
    Me.Controls.Add(Me.edOp_codperv)
    Me.lbXx_codperv.Name = "lbXx_codperv"
    Me.lbXx_codperv.Location = New System.Drawing.Point(206, 64)
    Me.lbXx_codperv.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_codperv.Text = ""
    Me.Controls.Add(Me.lbXx_codperv)
    Dim lb_edOp_opricc As New NTSLabel()
    lb_edOp_opricc.Text = "Operat. chiamata ricevuta"
    lb_edOp_opricc.Location = New System.Drawing.Point(8, 90)
    lb_edOp_opricc.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_opricc)
    Me.edOp_opricc.Name = "edOp_opricc"
    Me.edOp_opricc.Location = New System.Drawing.Point(110, 88)
    Me.edOp_opricc.Size = New System.Drawing.Size(90, 20)
    Me.Controls.Add(Me.edOp_opricc)
    Me.lbXx_opricc.Name = "lbXx_opricc"
    Me.lbXx_opricc.Location = New System.Drawing.Point(206, 90)
    Me.lbXx_opricc.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_opricc.Text = ""
    Me.Controls.Add(Me.lbXx_opricc)
    Dim lb_edOp_datchia As New NTSLabel()
    lb_edOp_datchia.Text = "Data/ora ricezione"
    lb_edOp_datchia.Location = New System.Drawing.Point(8, 116)
    lb_edOp_datchia.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_datchia)
    Me.edOp_datchia.Name = "edOp_datchia"
    Me.edOp_datchia.Location = New System.Drawing.Point(110, 114)
    Me.edOp_datchia.Size = New System.Drawing.Size(90, 20)
    Me.Controls.Add(Me.edOp_datchia)
    Me.edOp_orachia.Name = "edOp_orachia"
    Me.edOp_orachia.Location = New System.Drawing.Point(206, 114)
    Me.edOp_orachia.Size = New System.Drawing.Size(50, 20)
    Me.Controls.Add(Me.edOp_orachia)
    Dim lb_cbOp_prior As New NTSLabel()
    lb_cbOp_prior.Text = "Priorità"
    lb_cbOp_prior.Location = New System.Drawing.Point(8, 142)
    lb_cbOp_prior.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_cbOp_prior)
    Me.cbOp_prior.Name = "cbOp_prior"
    Me.cbOp_prior.Location = New System.Drawing.Point(110, 140)
    Me.cbOp_prior.Size = New System.Drawing.Size(120, 20)
    Me.Controls.Add(Me.cbOp_prior)
    Dim lb_edOp_persona As New NTSLabel()
    lb_edOp_persona.Text = "Persona"
    lb_edOp_persona.Location = New System.Drawing.Point(8, 194)
    lb_edOp_persona.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_persona)
    Me.edOp_persona.Name = "edOp_persona"
    Me.edOp_persona.Location = New System.Drawing.Point(110, 192)
    Me.edOp_persona.Size = New System.Drawing.Size(300, 20)
    Me.Controls.Add(Me.edOp_persona)
    Dim lb_edOp_respcl As New NTSLabel()
    lb_edOp_respcl.Text = "Resp. lead"
    lb_edOp_respcl.Location = New System.Drawing.Point(8, 220)
    lb_edOp_respcl.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_respcl)
    Me.edOp_respcl.Name = "edOp_respcl"
    Me.edOp_respcl.Location = New System.Drawing.Point(110, 218)
    Me.edOp_respcl.Size = New System.Drawing.Size(90, 20)
    Me.Controls.Add(Me.edOp_respcl)
    Me.lbXx_respcl.Name = "lbXx_respcl"
    Me.lbXx_respcl.Location = New System.Drawing.Point(206, 220)
    Me.lbXx_respcl.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_respcl.Text = ""
    Me.Controls.Add(Me.lbXx_respcl)
    Dim lb_edOp_matric1 As New NTSLabel()
    lb_edOp_matric1.Text = "Matricola"
    lb_edOp_matric1.Location = New System.Drawing.Point(8, 246)
    lb_edOp_matric1.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_matric1)
    Me.edOp_matric1.Name = "edOp_matric1"
    Me.edOp_matric1.Location = New System.Drawing.Point(110, 244)
    Me.edOp_matric1.Size = New System.Drawing.Size(200, 20)
    Me.Controls.Add(Me.edOp_matric1)
    Dim lb_edOp_codart As New NTSLabel()
    lb_edOp_codart.Text = "Modello"
    lb_edOp_codart.Location = New System.Drawing.Point(8, 272)
    lb_edOp_codart.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_codart)
    Me.edOp_codart.Name = "edOp_codart"
    Me.edOp_codart.Location = New System.Drawing.Point(110, 270)
    Me.edOp_codart.Size = New System.Drawing.Size(150, 20)
    Me.Controls.Add(Me.edOp_codart)
    Me.lbXx_codart.Name = "lbXx_codart"
    Me.lbXx_codart.Location = New System.Drawing.Point(266, 272)
    Me.lbXx_codart.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_codart.Text = ""
    Me.Controls.Add(Me.lbXx_codart)
    Dim lb_edOp_oggetto As New NTSLabel()
    lb_edOp_oggetto.Text = "Oggetto"
    lb_edOp_oggetto.Location = New System.Drawing.Point(8, 298)
    lb_edOp_oggetto.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_oggetto)
    Me.edOp_oggetto.Name = "edOp_oggetto"
    Me.edOp_oggetto.Location = New System.Drawing.Point(110, 296)
    Me.edOp_oggetto.Size = New System.Drawing.Size(500, 20)
    Me.Controls.Add(Me.edOp_oggetto)
    Me.opPersona0.Name = "opPersona0"
    Me.opPersona0.Text = "Nome codificato"
    Me.opPersona0.Location = New System.Drawing.Point(110, 166)
    Me.opPersona0.Size = New System.Drawing.Size(140, 20)
    Me.Controls.Add(Me.opPersona0)
    Me.opPersona1.Name = "opPersona1"
    Me.opPersona1.Text = "Nome NON codificato"
    Me.opPersona1.Location = New System.Drawing.Point(256, 166)
    Me.opPersona1.Size = New System.Drawing.Size(160, 20)
    Me.Controls.Add(Me.opPersona1)
    Dim lb_edOp_note As New NTSLabel()
    lb_edOp_note.Text = "Note"
    lb_edOp_note.Location = New System.Drawing.Point(8, 324)
    lb_edOp_note.Size = New System.Drawing.Size(100, 18)
    Me.Controls.Add(lb_edOp_note)
    Me.edOp_note.Name = "edOp_note"
    Me.edOp_note.Location = New System.Drawing.Point(110, 322)
    Me.edOp_note.Size = New System.Drawing.Size(500, 60)
    Me.Controls.Add(Me.edOp_note)
    Me.pnBottom.Name = "pnBottom"
    Me.pnBottom.Location = New System.Drawing.Point(0, 390)
    Me.pnBottom.Size = New System.Drawing.Size(820, 190)
    Dim lb_cbOp_status As New NTSLabel()
    lb_cbOp_status.Text = "Status"
    lb_cbOp_status.Location = New System.Drawing.Point(8, 8)
    lb_cbOp_status.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_cbOp_status)
    Me.cbOp_status.Name = "cbOp_status"
    Me.cbOp_status.Location = New System.Drawing.Point(110, 6)
    Me.cbOp_status.Size = New System.Drawing.Size(220, 20)
    Me.pnBottom.Controls.Add(Me.cbOp_status)
    Dim lb_edOp_codtchi As New NTSLabel()
    lb_edOp_codtchi.Text = "Tipo chiamata"
    lb_edOp_codtchi.Location = New System.Drawing.Point(8, 34)
    lb_edOp_codtchi.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_codtchi)
    Me.edOp_codtchi.Name = "edOp_codtchi"
    Me.edOp_codtchi.Location = New System.Drawing.Point(110, 32)
    Me.edOp_codtchi.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_codtchi)
    Me.lbXx_codtchi.Name = "lbXx_codtchi"
    Me.lbXx_codtchi.Location = New System.Drawing.Point(206, 34)
    Me.lbXx_codtchi.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_codtchi.Text = ""
    Me.pnBottom.Controls.Add(Me.lbXx_codtchi)
    Dim lb_edOp_datscad As New NTSLabel()
    lb_edOp_datscad.Text = "Scadenza"
    lb_edOp_datscad.Location = New System.Drawing.Point(8, 60)
    lb_edOp_datscad.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_datscad)
    Me.edOp_datscad.Name = "edOp_datscad"
    Me.edOp_datscad.Location = New System.Drawing.Point(110, 58)
    Me.edOp_datscad.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_datscad)
    Me.edOp_orascad.Name = "edOp_orascad"
    Me.edOp_orascad.Location = New System.Drawing.Point(206, 58)
    Me.edOp_orascad.Size = New System.Drawing.Size(50, 20)
    Me.pnBottom.Controls.Add(Me.edOp_orascad)
    Dim lb_edOp_opinc As New NTSLabel()
    lb_edOp_opinc.Text = "Incaricato"
    lb_edOp_opinc.Location = New System.Drawing.Point(8, 86)
    lb_edOp_opinc.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_opinc)
    Me.edOp_opinc.Name = "edOp_opinc"
    Me.edOp_opinc.Location = New System.Drawing.Point(110, 84)
    Me.edOp_opinc.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_opinc)
    Me.lbXx_opinc.Name = "lbXx_opinc"
    Me.lbXx_opinc.Location = New System.Drawing.Point(206, 86)
    Me.lbXx_opinc.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_opinc.Text = ""
    Me.pnBottom.Controls.Add(Me.lbXx_opinc)
    Dim lb_edOp_opresp As New NTSLabel()
    lb_edOp_opresp.Text = "Responsabile"
    lb_edOp_opresp.Location = New System.Drawing.Point(8, 112)
    lb_edOp_opresp.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_opresp)
    Me.edOp_opresp.Name = "edOp_opresp"
    Me.edOp_opresp.Location = New System.Drawing.Point(110, 110)
    Me.edOp_opresp.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_opresp)
    Me.lbXx_opresp.Name = "lbXx_opresp"
    Me.lbXx_opresp.Location = New System.Drawing.Point(206, 112)
    Me.lbXx_opresp.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_opresp.Text = ""
    Me.pnBottom.Controls.Add(Me.lbXx_opresp)
    Dim lb_edOp_codmsos As New NTSLabel()
    lb_edOp_codmsos.Text = "Chius./sospens."
    lb_edOp_codmsos.Location = New System.Drawing.Point(8, 138)
    lb_edOp_codmsos.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_codmsos)
    Me.edOp_codmsos.Name = "edOp_codmsos"
    Me.edOp_codmsos.Location = New System.Drawing.Point(110, 136)
    Me.edOp_codmsos.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_codmsos)
    Me.lbXx_codmsos.Name = "lbXx_codmsos"
    Me.lbXx_codmsos.Location = New System.Drawing.Point(206, 138)
    Me.lbXx_codmsos.Size = New System.Drawing.Size(300, 18)
    Me.lbXx_codmsos.Text = ""
    Me.pnBottom.Controls.Add(Me.lbXx_codmsos)
    Dim lb_edOp_datchiu As New NTSLabel()
    lb_edOp_datchiu.Text = "Chiusura"
    lb_edOp_datchiu.Location = New System.Drawing.Point(8, 164)
    lb_edOp_datchiu.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_datchiu)
    Me.edOp_datchiu.Name = "edOp_datchiu"
    Me.edOp_datchiu.Location = New System.Drawing.Point(110, 162)
    Me.edOp_datchiu.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_datchiu)
    Me.edOp_orachiu.Name = "edOp_orachiu"
    Me.edOp_orachiu.Location = New System.Drawing.Point(206, 162)
    Me.edOp_orachiu.Size = New System.Drawing.Size(50, 20)
    Me.pnBottom.Controls.Add(Me.edOp_orachiu)
    Dim lb_edOp_idprepag As New NTSLabel()
    lb_edOp_idprepag.Text = "ID prepagato"
    lb_edOp_idprepag.Location = New System.Drawing.Point(8, 8)
    lb_edOp_idprepag.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_idprepag)
    Me.edOp_idprepag.Name = "edOp_idprepag"
    Me.edOp_idprepag.Location = New System.Drawing.Point(520, 6)
    Me.edOp_idprepag.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_idprepag)
    Dim lb_edOp_numcontr As New NTSLabel()
    lb_edOp_numcontr.Text = "Contratto"
    lb_edOp_numcontr.Location = New System.Drawing.Point(8, 34)
    lb_edOp_numcontr.Size = New System.Drawing.Size(100, 18)
    Me.pnBottom.Controls.Add(lb_edOp_numcontr)
    Me.edOp_numcontr.Name = "edOp_numcontr"
    Me.edOp_numcontr.Location = New System.Drawing.Point(520, 32)
    Me.edOp_numcontr.Size = New System.Drawing.Size(90, 20)
    Me.pnBottom.Controls.Add(Me.edOp_numcontr)
    Me.ckOp_assegnato.Name = "ckOp_assegnato"
    Me.ckOp_assegnato.Text = "Assegnato"
    Me.ckOp_assegnato.Location = New System.Drawing.Point(520, 58)
    Me.ckOp_assegnato.Size = New System.Drawing.Size(120, 20)
    Me.pnBottom.Controls.Add(Me.ckOp_assegnato)
    Me.ClientSize = New System.Drawing.Size(820, 600)
    Me.Controls.Add(Me.lbTestata)
    Me.Controls.Add(Me.pnBottom)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Name = "FRMCSICHI"
    Me.Text = "INSERIMENTO CHIAMATE"
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnBottom.ResumeLayout(False)
    Me.ResumeLayout(False)
  End Sub
End Class
