' The screen's layout: FRMRECLIE.vb declares its controls and Init calls InitializeComponent,
' laid out for the fields they stand for (ANAGRA) and what
' the screen's code does with them (SetStato, Apri, the tools menu).
Partial Public Class FRMRECLIE
  <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
    Me.pnTop = New SytaVan.NTSPanel
    Me.pnMain = New SytaVan.NTSPanel
    Me.pn1Sx = New SytaVan.NTSPanel
    Me.pnPag1Dx = New SytaVan.NTSPanel
    Me.pnPag1All = New SytaVan.NTSPanel
    Me.pnBottom = New SytaVan.NTSPanel
    Me.pnBLeft = New SytaVan.NTSPanel
    Me.pnBRight = New SytaVan.NTSPanel
    Me.pnPulsanti = New SytaVan.NTSPanel
    Me.lbAn_conto = New SytaVan.NTSLabel
    Me.edAn_conto = New SytaVan.NTSTextBoxNum
    Me.lbMastroLabel = New SytaVan.NTSLabel
    Me.lbXx_codmast = New SytaVan.NTSLabel
    Me.lbAn_descr1 = New SytaVan.NTSLabel
    Me.edAn_descr1 = New SytaVan.NTSTextBoxStr
    Me.edAn_descr2 = New SytaVan.NTSTextBoxStr
    Me.lbAn_titolo = New SytaVan.NTSLabel
    Me.edAn_titolo = New SytaVan.NTSTextBoxStr
    Me.opAn_privatoS = New SytaVan.NTSRadioButton
    Me.opAn_privatoN = New SytaVan.NTSRadioButton
    Me.lbAn_cognome = New SytaVan.NTSLabel
    Me.edAn_cognome = New SytaVan.NTSTextBoxStr
    Me.lbAn_nome = New SytaVan.NTSLabel
    Me.edAn_nome = New SytaVan.NTSTextBoxStr
    Me.lbAn_sesso = New SytaVan.NTSLabel
    Me.cbAn_sesso = New SytaVan.NTSComboBox
    Me.ckAn_omocodice = New SytaVan.NTSCheckBox
    Me.fmNascita = New SytaVan.NTSGroupBox
    Me.lbAn_datnasc = New SytaVan.NTSLabel
    Me.edAn_datnasc = New SytaVan.NTSTextBoxData
    Me.lbAn_citnasc = New SytaVan.NTSLabel
    Me.edAn_citnasc = New SytaVan.NTSTextBoxStr
    Me.lbAn_pronasc = New SytaVan.NTSLabel
    Me.edAn_pronasc = New SytaVan.NTSTextBoxStr
    Me.lbAn_codcomn = New SytaVan.NTSLabel
    Me.edAn_codcomn = New SytaVan.NTSTextBoxStr
    Me.lbXx_codcomn = New SytaVan.NTSLabel
    Me.lbAn_stanasc = New SytaVan.NTSLabel
    Me.edAn_stanasc = New SytaVan.NTSTextBoxStr
    Me.lbXx_stanasc = New SytaVan.NTSLabel
    Me.lbAn_telef = New SytaVan.NTSLabel
    Me.edAn_telef = New SytaVan.NTSTextBoxStr
    Me.lbAn_cell = New SytaVan.NTSLabel
    Me.edAn_cell = New SytaVan.NTSTextBoxStr
    Me.lbAn_faxtlx = New SytaVan.NTSLabel
    Me.edAn_faxtlx = New SytaVan.NTSTextBoxStr
    Me.lbAn_email = New SytaVan.NTSLabel
    Me.edAn_email = New SytaVan.NTSTextBoxStr
    Me.lbAn_usaem = New SytaVan.NTSLabel
    Me.cbAn_usaem = New SytaVan.NTSComboBox
    Me.lbAn_codfis = New SytaVan.NTSLabel
    Me.edAn_codfis = New SytaVan.NTSTextBoxStr
    Me.lbAn_pariva = New SytaVan.NTSLabel
    Me.edAn_pariva = New SytaVan.NTSTextBoxStr
    Me.lbAn_tpsogiva = New SytaVan.NTSLabel
    Me.cbAn_tpsogiva = New SytaVan.NTSComboBox
    Me.lbAn_statofed = New SytaVan.NTSLabel
    Me.edAn_statofed = New SytaVan.NTSTextBoxStr
    Me.fmAbita = New SytaVan.NTSGroupBox
    Me.lbAn_indir = New SytaVan.NTSLabel
    Me.edAn_indir = New SytaVan.NTSTextBoxStr
    Me.lbAn_cap = New SytaVan.NTSLabel
    Me.edAn_cap = New SytaVan.NTSTextBoxStr
    Me.lbAn_citta = New SytaVan.NTSLabel
    Me.edAn_citta = New SytaVan.NTSTextBoxStr
    Me.lbAn_prov = New SytaVan.NTSLabel
    Me.edAn_prov = New SytaVan.NTSTextBoxStr
    Me.lbAn_codcomu = New SytaVan.NTSLabel
    Me.edAn_codcomu = New SytaVan.NTSTextBoxStr
    Me.lbXx_codcomu = New SytaVan.NTSLabel
    Me.lbAn_stato = New SytaVan.NTSLabel
    Me.edAn_stato = New SytaVan.NTSTextBoxStr
    Me.lbXx_stato = New SytaVan.NTSLabel
    Me.fmAltreInfo = New SytaVan.NTSGroupBox
    Me.lbAn_privacy = New SytaVan.NTSLabel
    Me.cbAn_privacy = New SytaVan.NTSComboBox
    Me.lbAn_dtricdati = New SytaVan.NTSLabel
    Me.edAn_dtricdati = New SytaVan.NTSTextBoxData
    Me.lbAn_siglaric = New SytaVan.NTSLabel
    Me.edAn_siglaric = New SytaVan.NTSTextBoxStr
    Me.ckAn_soggresi = New SytaVan.NTSCheckBox
    Me.fmAltro = New SytaVan.NTSGroupBox
    Me.lbAn_destin = New SytaVan.NTSLabel
    Me.edAn_destin = New SytaVan.NTSTextBoxNum
    Me.lbXx_destin = New SytaVan.NTSLabel
    Me.lbAn_codpag = New SytaVan.NTSLabel
    Me.edAn_codpag = New SytaVan.NTSTextBoxNum
    Me.lbXx_codpag = New SytaVan.NTSLabel
    Me.fmNote = New SytaVan.NTSGroupBox
    Me.edAn_note2 = New SytaVan.NTSMemoBox
    Me.cmdNuovo = New SytaVan.NTSButton
    Me.cmdApri = New SytaVan.NTSButton
    Me.cmdSalva = New SytaVan.NTSButton
    Me.cmdRipristina = New SytaVan.NTSButton
    Me.cmdZoom = New SytaVan.NTSButton
    Me.cmdStrumenti = New SytaVan.NTSButton
    Me.cmdCreaTessera = New SytaVan.NTSButton
    Me.cmdPromozioni = New SytaVan.NTSButton
    Me.cmdEsci = New SytaVan.NTSButton
    Me.pnTop.SuspendLayout()
    Me.pnMain.SuspendLayout()
    Me.pn1Sx.SuspendLayout()
    Me.pnPag1Dx.SuspendLayout()
    Me.pnPag1All.SuspendLayout()
    Me.pnBottom.SuspendLayout()
    Me.pnBLeft.SuspendLayout()
    Me.pnBRight.SuspendLayout()
    Me.pnPulsanti.SuspendLayout()
    Me.SuspendLayout()
    Me.lbAn_conto.Name = "lbAn_conto"
    Me.lbAn_conto.Location = New System.Drawing.Point(8, 11)
    Me.lbAn_conto.Size = New System.Drawing.Size(60, 17)
    Me.lbAn_conto.Text = "Cliente"
    Me.pnTop.Controls.Add(Me.lbAn_conto)
    Me.edAn_conto.Name = "edAn_conto"
    Me.edAn_conto.Location = New System.Drawing.Point(72, 8)
    Me.edAn_conto.Size = New System.Drawing.Size(90, 20)
    Me.pnTop.Controls.Add(Me.edAn_conto)
    Me.lbMastroLabel.Name = "lbMastroLabel"
    Me.lbMastroLabel.Location = New System.Drawing.Point(172, 11)
    Me.lbMastroLabel.Size = New System.Drawing.Size(50, 17)
    Me.lbMastroLabel.Text = "Mastro"
    Me.pnTop.Controls.Add(Me.lbMastroLabel)
    Me.lbXx_codmast.Name = "lbXx_codmast"
    Me.lbXx_codmast.Location = New System.Drawing.Point(226, 11)
    Me.lbXx_codmast.Size = New System.Drawing.Size(300, 17)
    Me.lbXx_codmast.Text = ""
    Me.pnTop.Controls.Add(Me.lbXx_codmast)
    Me.lbAn_descr1.Name = "lbAn_descr1"
    Me.lbAn_descr1.Location = New System.Drawing.Point(8, 37)
    Me.lbAn_descr1.Size = New System.Drawing.Size(62, 17)
    Me.lbAn_descr1.Text = "Rag. soc."
    Me.pnTop.Controls.Add(Me.lbAn_descr1)
    Me.edAn_descr1.Name = "edAn_descr1"
    Me.edAn_descr1.Location = New System.Drawing.Point(72, 34)
    Me.edAn_descr1.Size = New System.Drawing.Size(360, 20)
    Me.pnTop.Controls.Add(Me.edAn_descr1)
    Me.edAn_descr2.Name = "edAn_descr2"
    Me.edAn_descr2.Location = New System.Drawing.Point(440, 34)
    Me.edAn_descr2.Size = New System.Drawing.Size(300, 20)
    Me.pnTop.Controls.Add(Me.edAn_descr2)
    Me.lbAn_titolo.Name = "lbAn_titolo"
    Me.lbAn_titolo.Location = New System.Drawing.Point(8, 11)
    Me.lbAn_titolo.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_titolo.Text = "Titolo"
    Me.pn1Sx.Controls.Add(Me.lbAn_titolo)
    Me.edAn_titolo.Name = "edAn_titolo"
    Me.edAn_titolo.Location = New System.Drawing.Point(82, 8)
    Me.edAn_titolo.Size = New System.Drawing.Size(80, 20)
    Me.pn1Sx.Controls.Add(Me.edAn_titolo)
    Me.opAn_privatoS.Name = "opAn_privatoS"
    Me.opAn_privatoS.Location = New System.Drawing.Point(180, 8)
    Me.opAn_privatoS.Size = New System.Drawing.Size(80, 20)
    Me.opAn_privatoS.Text = "Privato"
    Me.pn1Sx.Controls.Add(Me.opAn_privatoS)
    Me.opAn_privatoN.Name = "opAn_privatoN"
    Me.opAn_privatoN.Location = New System.Drawing.Point(262, 8)
    Me.opAn_privatoN.Size = New System.Drawing.Size(80, 20)
    Me.opAn_privatoN.Text = "Azienda"
    Me.pn1Sx.Controls.Add(Me.opAn_privatoN)
    Me.lbAn_cognome.Name = "lbAn_cognome"
    Me.lbAn_cognome.Location = New System.Drawing.Point(8, 35)
    Me.lbAn_cognome.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_cognome.Text = "Cognome"
    Me.pn1Sx.Controls.Add(Me.lbAn_cognome)
    Me.edAn_cognome.Name = "edAn_cognome"
    Me.edAn_cognome.Location = New System.Drawing.Point(82, 32)
    Me.edAn_cognome.Size = New System.Drawing.Size(260, 20)
    Me.pn1Sx.Controls.Add(Me.edAn_cognome)
    Me.lbAn_nome.Name = "lbAn_nome"
    Me.lbAn_nome.Location = New System.Drawing.Point(8, 59)
    Me.lbAn_nome.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_nome.Text = "Nome"
    Me.pn1Sx.Controls.Add(Me.lbAn_nome)
    Me.edAn_nome.Name = "edAn_nome"
    Me.edAn_nome.Location = New System.Drawing.Point(82, 56)
    Me.edAn_nome.Size = New System.Drawing.Size(260, 20)
    Me.pn1Sx.Controls.Add(Me.edAn_nome)
    Me.lbAn_sesso.Name = "lbAn_sesso"
    Me.lbAn_sesso.Location = New System.Drawing.Point(8, 83)
    Me.lbAn_sesso.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_sesso.Text = "Sesso"
    Me.pn1Sx.Controls.Add(Me.lbAn_sesso)
    Me.cbAn_sesso.Name = "cbAn_sesso"
    Me.cbAn_sesso.Location = New System.Drawing.Point(82, 80)
    Me.cbAn_sesso.Size = New System.Drawing.Size(100, 20)
    Me.pn1Sx.Controls.Add(Me.cbAn_sesso)
    Me.ckAn_omocodice.Name = "ckAn_omocodice"
    Me.ckAn_omocodice.Location = New System.Drawing.Point(200, 80)
    Me.ckAn_omocodice.Size = New System.Drawing.Size(140, 20)
    Me.ckAn_omocodice.Text = "Omocodice"
    Me.pn1Sx.Controls.Add(Me.ckAn_omocodice)
    Me.fmNascita.Name = "fmNascita"
    Me.fmNascita.Location = New System.Drawing.Point(4, 106)
    Me.fmNascita.Size = New System.Drawing.Size(346, 130)
    Me.fmNascita.Text = "Nascita"
    Me.pn1Sx.Controls.Add(Me.fmNascita)
    Me.lbAn_datnasc.Name = "lbAn_datnasc"
    Me.lbAn_datnasc.Location = New System.Drawing.Point(8, 25)
    Me.lbAn_datnasc.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_datnasc.Text = "Data"
    Me.fmNascita.Controls.Add(Me.lbAn_datnasc)
    Me.edAn_datnasc.Name = "edAn_datnasc"
    Me.edAn_datnasc.Location = New System.Drawing.Point(82, 22)
    Me.edAn_datnasc.Size = New System.Drawing.Size(100, 20)
    Me.fmNascita.Controls.Add(Me.edAn_datnasc)
    Me.lbAn_citnasc.Name = "lbAn_citnasc"
    Me.lbAn_citnasc.Location = New System.Drawing.Point(8, 49)
    Me.lbAn_citnasc.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_citnasc.Text = "Città"
    Me.fmNascita.Controls.Add(Me.lbAn_citnasc)
    Me.edAn_citnasc.Name = "edAn_citnasc"
    Me.edAn_citnasc.Location = New System.Drawing.Point(82, 46)
    Me.edAn_citnasc.Size = New System.Drawing.Size(190, 20)
    Me.fmNascita.Controls.Add(Me.edAn_citnasc)
    Me.lbAn_pronasc.Name = "lbAn_pronasc"
    Me.lbAn_pronasc.Location = New System.Drawing.Point(276, 49)
    Me.lbAn_pronasc.Size = New System.Drawing.Size(24, 17)
    Me.lbAn_pronasc.Text = "Pr."
    Me.fmNascita.Controls.Add(Me.lbAn_pronasc)
    Me.edAn_pronasc.Name = "edAn_pronasc"
    Me.edAn_pronasc.Location = New System.Drawing.Point(302, 46)
    Me.edAn_pronasc.Size = New System.Drawing.Size(36, 20)
    Me.fmNascita.Controls.Add(Me.edAn_pronasc)
    Me.lbAn_codcomn.Name = "lbAn_codcomn"
    Me.lbAn_codcomn.Location = New System.Drawing.Point(8, 73)
    Me.lbAn_codcomn.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_codcomn.Text = "Comune"
    Me.fmNascita.Controls.Add(Me.lbAn_codcomn)
    Me.edAn_codcomn.Name = "edAn_codcomn"
    Me.edAn_codcomn.Location = New System.Drawing.Point(82, 70)
    Me.edAn_codcomn.Size = New System.Drawing.Size(60, 20)
    Me.fmNascita.Controls.Add(Me.edAn_codcomn)
    Me.lbXx_codcomn.Name = "lbXx_codcomn"
    Me.lbXx_codcomn.Location = New System.Drawing.Point(146, 73)
    Me.lbXx_codcomn.Size = New System.Drawing.Size(190, 17)
    Me.lbXx_codcomn.Text = ""
    Me.fmNascita.Controls.Add(Me.lbXx_codcomn)
    Me.lbAn_stanasc.Name = "lbAn_stanasc"
    Me.lbAn_stanasc.Location = New System.Drawing.Point(8, 97)
    Me.lbAn_stanasc.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_stanasc.Text = "Stato"
    Me.fmNascita.Controls.Add(Me.lbAn_stanasc)
    Me.edAn_stanasc.Name = "edAn_stanasc"
    Me.edAn_stanasc.Location = New System.Drawing.Point(82, 94)
    Me.edAn_stanasc.Size = New System.Drawing.Size(60, 20)
    Me.fmNascita.Controls.Add(Me.edAn_stanasc)
    Me.lbXx_stanasc.Name = "lbXx_stanasc"
    Me.lbXx_stanasc.Location = New System.Drawing.Point(146, 97)
    Me.lbXx_stanasc.Size = New System.Drawing.Size(190, 17)
    Me.lbXx_stanasc.Text = ""
    Me.fmNascita.Controls.Add(Me.lbXx_stanasc)
    Me.lbAn_telef.Name = "lbAn_telef"
    Me.lbAn_telef.Location = New System.Drawing.Point(8, 11)
    Me.lbAn_telef.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_telef.Text = "Telefono"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_telef)
    Me.edAn_telef.Name = "edAn_telef"
    Me.edAn_telef.Location = New System.Drawing.Point(92, 8)
    Me.edAn_telef.Size = New System.Drawing.Size(160, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_telef)
    Me.lbAn_cell.Name = "lbAn_cell"
    Me.lbAn_cell.Location = New System.Drawing.Point(8, 35)
    Me.lbAn_cell.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_cell.Text = "Cellulare"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_cell)
    Me.edAn_cell.Name = "edAn_cell"
    Me.edAn_cell.Location = New System.Drawing.Point(92, 32)
    Me.edAn_cell.Size = New System.Drawing.Size(160, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_cell)
    Me.lbAn_faxtlx.Name = "lbAn_faxtlx"
    Me.lbAn_faxtlx.Location = New System.Drawing.Point(8, 59)
    Me.lbAn_faxtlx.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_faxtlx.Text = "Fax"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_faxtlx)
    Me.edAn_faxtlx.Name = "edAn_faxtlx"
    Me.edAn_faxtlx.Location = New System.Drawing.Point(92, 56)
    Me.edAn_faxtlx.Size = New System.Drawing.Size(160, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_faxtlx)
    Me.lbAn_email.Name = "lbAn_email"
    Me.lbAn_email.Location = New System.Drawing.Point(8, 83)
    Me.lbAn_email.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_email.Text = "E-mail"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_email)
    Me.edAn_email.Name = "edAn_email"
    Me.edAn_email.Location = New System.Drawing.Point(92, 80)
    Me.edAn_email.Size = New System.Drawing.Size(260, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_email)
    Me.lbAn_usaem.Name = "lbAn_usaem"
    Me.lbAn_usaem.Location = New System.Drawing.Point(8, 107)
    Me.lbAn_usaem.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_usaem.Text = "Usa e-mail"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_usaem)
    Me.cbAn_usaem.Name = "cbAn_usaem"
    Me.cbAn_usaem.Location = New System.Drawing.Point(92, 104)
    Me.cbAn_usaem.Size = New System.Drawing.Size(120, 20)
    Me.pnPag1Dx.Controls.Add(Me.cbAn_usaem)
    Me.lbAn_codfis.Name = "lbAn_codfis"
    Me.lbAn_codfis.Location = New System.Drawing.Point(8, 131)
    Me.lbAn_codfis.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_codfis.Text = "Cod. fiscale"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_codfis)
    Me.edAn_codfis.Name = "edAn_codfis"
    Me.edAn_codfis.Location = New System.Drawing.Point(92, 128)
    Me.edAn_codfis.Size = New System.Drawing.Size(160, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_codfis)
    Me.lbAn_pariva.Name = "lbAn_pariva"
    Me.lbAn_pariva.Location = New System.Drawing.Point(8, 155)
    Me.lbAn_pariva.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_pariva.Text = "Partita IVA"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_pariva)
    Me.edAn_pariva.Name = "edAn_pariva"
    Me.edAn_pariva.Location = New System.Drawing.Point(92, 152)
    Me.edAn_pariva.Size = New System.Drawing.Size(160, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_pariva)
    Me.lbAn_tpsogiva.Name = "lbAn_tpsogiva"
    Me.lbAn_tpsogiva.Location = New System.Drawing.Point(8, 179)
    Me.lbAn_tpsogiva.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_tpsogiva.Text = "Soggetto IVA"
    Me.pnPag1Dx.Controls.Add(Me.lbAn_tpsogiva)
    Me.cbAn_tpsogiva.Name = "cbAn_tpsogiva"
    Me.cbAn_tpsogiva.Location = New System.Drawing.Point(92, 176)
    Me.cbAn_tpsogiva.Size = New System.Drawing.Size(160, 20)
    Me.pnPag1Dx.Controls.Add(Me.cbAn_tpsogiva)
    Me.lbAn_statofed.Name = "lbAn_statofed"
    Me.lbAn_statofed.Location = New System.Drawing.Point(8, 203)
    Me.lbAn_statofed.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_statofed.Text = "Stato fed."
    Me.pnPag1Dx.Controls.Add(Me.lbAn_statofed)
    Me.edAn_statofed.Name = "edAn_statofed"
    Me.edAn_statofed.Location = New System.Drawing.Point(92, 200)
    Me.edAn_statofed.Size = New System.Drawing.Size(60, 20)
    Me.pnPag1Dx.Controls.Add(Me.edAn_statofed)
    Me.fmAbita.Name = "fmAbita"
    Me.fmAbita.Location = New System.Drawing.Point(4, 4)
    Me.fmAbita.Size = New System.Drawing.Size(470, 130)
    Me.fmAbita.Text = "Residenza"
    Me.pnPag1All.Controls.Add(Me.fmAbita)
    Me.lbAn_indir.Name = "lbAn_indir"
    Me.lbAn_indir.Location = New System.Drawing.Point(8, 25)
    Me.lbAn_indir.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_indir.Text = "Indirizzo"
    Me.fmAbita.Controls.Add(Me.lbAn_indir)
    Me.edAn_indir.Name = "edAn_indir"
    Me.edAn_indir.Location = New System.Drawing.Point(82, 22)
    Me.edAn_indir.Size = New System.Drawing.Size(380, 20)
    Me.fmAbita.Controls.Add(Me.edAn_indir)
    Me.lbAn_cap.Name = "lbAn_cap"
    Me.lbAn_cap.Location = New System.Drawing.Point(8, 49)
    Me.lbAn_cap.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_cap.Text = "CAP"
    Me.fmAbita.Controls.Add(Me.lbAn_cap)
    Me.edAn_cap.Name = "edAn_cap"
    Me.edAn_cap.Location = New System.Drawing.Point(82, 46)
    Me.edAn_cap.Size = New System.Drawing.Size(60, 20)
    Me.fmAbita.Controls.Add(Me.edAn_cap)
    Me.lbAn_citta.Name = "lbAn_citta"
    Me.lbAn_citta.Location = New System.Drawing.Point(148, 49)
    Me.lbAn_citta.Size = New System.Drawing.Size(40, 17)
    Me.lbAn_citta.Text = "Città"
    Me.fmAbita.Controls.Add(Me.lbAn_citta)
    Me.edAn_citta.Name = "edAn_citta"
    Me.edAn_citta.Location = New System.Drawing.Point(190, 46)
    Me.edAn_citta.Size = New System.Drawing.Size(220, 20)
    Me.fmAbita.Controls.Add(Me.edAn_citta)
    Me.lbAn_prov.Name = "lbAn_prov"
    Me.lbAn_prov.Location = New System.Drawing.Point(414, 49)
    Me.lbAn_prov.Size = New System.Drawing.Size(20, 17)
    Me.lbAn_prov.Text = "Pr."
    Me.fmAbita.Controls.Add(Me.lbAn_prov)
    Me.edAn_prov.Name = "edAn_prov"
    Me.edAn_prov.Location = New System.Drawing.Point(434, 46)
    Me.edAn_prov.Size = New System.Drawing.Size(28, 20)
    Me.fmAbita.Controls.Add(Me.edAn_prov)
    Me.lbAn_codcomu.Name = "lbAn_codcomu"
    Me.lbAn_codcomu.Location = New System.Drawing.Point(8, 73)
    Me.lbAn_codcomu.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_codcomu.Text = "Comune"
    Me.fmAbita.Controls.Add(Me.lbAn_codcomu)
    Me.edAn_codcomu.Name = "edAn_codcomu"
    Me.edAn_codcomu.Location = New System.Drawing.Point(82, 70)
    Me.edAn_codcomu.Size = New System.Drawing.Size(60, 20)
    Me.fmAbita.Controls.Add(Me.edAn_codcomu)
    Me.lbXx_codcomu.Name = "lbXx_codcomu"
    Me.lbXx_codcomu.Location = New System.Drawing.Point(148, 73)
    Me.lbXx_codcomu.Size = New System.Drawing.Size(300, 17)
    Me.lbXx_codcomu.Text = ""
    Me.fmAbita.Controls.Add(Me.lbXx_codcomu)
    Me.lbAn_stato.Name = "lbAn_stato"
    Me.lbAn_stato.Location = New System.Drawing.Point(8, 97)
    Me.lbAn_stato.Size = New System.Drawing.Size(70, 17)
    Me.lbAn_stato.Text = "Stato"
    Me.fmAbita.Controls.Add(Me.lbAn_stato)
    Me.edAn_stato.Name = "edAn_stato"
    Me.edAn_stato.Location = New System.Drawing.Point(82, 94)
    Me.edAn_stato.Size = New System.Drawing.Size(60, 20)
    Me.fmAbita.Controls.Add(Me.edAn_stato)
    Me.lbXx_stato.Name = "lbXx_stato"
    Me.lbXx_stato.Location = New System.Drawing.Point(148, 97)
    Me.lbXx_stato.Size = New System.Drawing.Size(300, 17)
    Me.lbXx_stato.Text = ""
    Me.fmAbita.Controls.Add(Me.lbXx_stato)
    Me.fmAltreInfo.Name = "fmAltreInfo"
    Me.fmAltreInfo.Location = New System.Drawing.Point(480, 4)
    Me.fmAltreInfo.Size = New System.Drawing.Size(360, 130)
    Me.fmAltreInfo.Text = "Altre informazioni"
    Me.pnPag1All.Controls.Add(Me.fmAltreInfo)
    Me.lbAn_privacy.Name = "lbAn_privacy"
    Me.lbAn_privacy.Location = New System.Drawing.Point(8, 25)
    Me.lbAn_privacy.Size = New System.Drawing.Size(100, 17)
    Me.lbAn_privacy.Text = "Privacy"
    Me.fmAltreInfo.Controls.Add(Me.lbAn_privacy)
    Me.cbAn_privacy.Name = "cbAn_privacy"
    Me.cbAn_privacy.Location = New System.Drawing.Point(112, 22)
    Me.cbAn_privacy.Size = New System.Drawing.Size(200, 20)
    Me.fmAltreInfo.Controls.Add(Me.cbAn_privacy)
    Me.lbAn_dtricdati.Name = "lbAn_dtricdati"
    Me.lbAn_dtricdati.Location = New System.Drawing.Point(8, 49)
    Me.lbAn_dtricdati.Size = New System.Drawing.Size(100, 17)
    Me.lbAn_dtricdati.Text = "Data ric. dati"
    Me.fmAltreInfo.Controls.Add(Me.lbAn_dtricdati)
    Me.edAn_dtricdati.Name = "edAn_dtricdati"
    Me.edAn_dtricdati.Location = New System.Drawing.Point(112, 46)
    Me.edAn_dtricdati.Size = New System.Drawing.Size(100, 20)
    Me.fmAltreInfo.Controls.Add(Me.edAn_dtricdati)
    Me.lbAn_siglaric.Name = "lbAn_siglaric"
    Me.lbAn_siglaric.Location = New System.Drawing.Point(8, 73)
    Me.lbAn_siglaric.Size = New System.Drawing.Size(100, 17)
    Me.lbAn_siglaric.Text = "Sigla ricerca"
    Me.fmAltreInfo.Controls.Add(Me.lbAn_siglaric)
    Me.edAn_siglaric.Name = "edAn_siglaric"
    Me.edAn_siglaric.Location = New System.Drawing.Point(112, 70)
    Me.edAn_siglaric.Size = New System.Drawing.Size(160, 20)
    Me.fmAltreInfo.Controls.Add(Me.edAn_siglaric)
    Me.ckAn_soggresi.Name = "ckAn_soggresi"
    Me.ckAn_soggresi.Location = New System.Drawing.Point(8, 96)
    Me.ckAn_soggresi.Size = New System.Drawing.Size(200, 20)
    Me.ckAn_soggresi.Text = "Soggetto residente"
    Me.fmAltreInfo.Controls.Add(Me.ckAn_soggresi)
    Me.fmAltro.Name = "fmAltro"
    Me.fmAltro.Location = New System.Drawing.Point(4, 140)
    Me.fmAltro.Size = New System.Drawing.Size(836, 56)
    Me.fmAltro.Text = "Vendita"
    Me.pnPag1All.Controls.Add(Me.fmAltro)
    Me.lbAn_destin.Name = "lbAn_destin"
    Me.lbAn_destin.Location = New System.Drawing.Point(8, 27)
    Me.lbAn_destin.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_destin.Text = "Destinazione"
    Me.fmAltro.Controls.Add(Me.lbAn_destin)
    Me.edAn_destin.Name = "edAn_destin"
    Me.edAn_destin.Location = New System.Drawing.Point(92, 24)
    Me.edAn_destin.Size = New System.Drawing.Size(60, 20)
    Me.fmAltro.Controls.Add(Me.edAn_destin)
    Me.lbXx_destin.Name = "lbXx_destin"
    Me.lbXx_destin.Location = New System.Drawing.Point(156, 27)
    Me.lbXx_destin.Size = New System.Drawing.Size(240, 17)
    Me.lbXx_destin.Text = ""
    Me.fmAltro.Controls.Add(Me.lbXx_destin)
    Me.lbAn_codpag.Name = "lbAn_codpag"
    Me.lbAn_codpag.Location = New System.Drawing.Point(410, 27)
    Me.lbAn_codpag.Size = New System.Drawing.Size(80, 17)
    Me.lbAn_codpag.Text = "Pagamento"
    Me.fmAltro.Controls.Add(Me.lbAn_codpag)
    Me.edAn_codpag.Name = "edAn_codpag"
    Me.edAn_codpag.Location = New System.Drawing.Point(494, 24)
    Me.edAn_codpag.Size = New System.Drawing.Size(60, 20)
    Me.fmAltro.Controls.Add(Me.edAn_codpag)
    Me.lbXx_codpag.Name = "lbXx_codpag"
    Me.lbXx_codpag.Location = New System.Drawing.Point(558, 27)
    Me.lbXx_codpag.Size = New System.Drawing.Size(270, 17)
    Me.lbXx_codpag.Text = ""
    Me.fmAltro.Controls.Add(Me.lbXx_codpag)
    Me.fmNote.Name = "fmNote"
    Me.fmNote.Dock = System.Windows.Forms.DockStyle.Fill
    Me.fmNote.Text = "Note"
    Me.pnBLeft.Controls.Add(Me.fmNote)
    Me.edAn_note2.Name = "edAn_note2"
    Me.edAn_note2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.fmNote.Controls.Add(Me.edAn_note2)
    Me.cmdNuovo.Name = "cmdNuovo"
    Me.cmdNuovo.Location = New System.Drawing.Point(4, 6)
    Me.cmdNuovo.Size = New System.Drawing.Size(88, 30)
    Me.cmdNuovo.Text = "Nuovo"
    Me.pnPulsanti.Controls.Add(Me.cmdNuovo)
    Me.cmdApri.Name = "cmdApri"
    Me.cmdApri.Location = New System.Drawing.Point(96, 6)
    Me.cmdApri.Size = New System.Drawing.Size(88, 30)
    Me.cmdApri.Text = "Apri"
    Me.pnPulsanti.Controls.Add(Me.cmdApri)
    Me.cmdSalva.Name = "cmdSalva"
    Me.cmdSalva.Location = New System.Drawing.Point(188, 6)
    Me.cmdSalva.Size = New System.Drawing.Size(88, 30)
    Me.cmdSalva.Text = "Salva"
    Me.pnPulsanti.Controls.Add(Me.cmdSalva)
    Me.cmdRipristina.Name = "cmdRipristina"
    Me.cmdRipristina.Location = New System.Drawing.Point(280, 6)
    Me.cmdRipristina.Size = New System.Drawing.Size(88, 30)
    Me.cmdRipristina.Text = "Ripristina"
    Me.pnPulsanti.Controls.Add(Me.cmdRipristina)
    Me.cmdZoom.Name = "cmdZoom"
    Me.cmdZoom.Location = New System.Drawing.Point(372, 6)
    Me.cmdZoom.Size = New System.Drawing.Size(88, 30)
    Me.cmdZoom.Text = "Zoom (F5)"
    Me.pnPulsanti.Controls.Add(Me.cmdZoom)
    Me.cmdStrumenti.Name = "cmdStrumenti"
    Me.cmdStrumenti.Location = New System.Drawing.Point(464, 6)
    Me.cmdStrumenti.Size = New System.Drawing.Size(88, 30)
    Me.cmdStrumenti.Text = "Strumenti"
    Me.pnPulsanti.Controls.Add(Me.cmdStrumenti)
    Me.cmdCreaTessera.Name = "cmdCreaTessera"
    Me.cmdCreaTessera.Location = New System.Drawing.Point(556, 6)
    Me.cmdCreaTessera.Size = New System.Drawing.Size(88, 30)
    Me.cmdCreaTessera.Text = "Tessere"
    Me.pnPulsanti.Controls.Add(Me.cmdCreaTessera)
    Me.cmdPromozioni.Name = "cmdPromozioni"
    Me.cmdPromozioni.Location = New System.Drawing.Point(648, 6)
    Me.cmdPromozioni.Size = New System.Drawing.Size(88, 30)
    Me.cmdPromozioni.Text = "Promozioni"
    Me.pnPulsanti.Controls.Add(Me.cmdPromozioni)
    Me.cmdEsci.Name = "cmdEsci"
    Me.cmdEsci.Location = New System.Drawing.Point(740, 6)
    Me.cmdEsci.Size = New System.Drawing.Size(88, 30)
    Me.cmdEsci.Text = "Esci"
    Me.pnPulsanti.Controls.Add(Me.cmdEsci)
    Me.edAn_note2.Padding = New System.Windows.Forms.Padding(4)
    Me.pnTop.Name = "pnTop"
    Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnTop.Height = 62
    Me.pn1Sx.Name = "pn1Sx"
    Me.pn1Sx.Location = New System.Drawing.Point(0, 0)
    Me.pn1Sx.Size = New System.Drawing.Size(360, 240)
    Me.pnPag1Dx.Name = "pnPag1Dx"
    Me.pnPag1Dx.Location = New System.Drawing.Point(370, 0)
    Me.pnPag1Dx.Size = New System.Drawing.Size(470, 240)
    Me.pnPag1All.Name = "pnPag1All"
    Me.pnPag1All.Location = New System.Drawing.Point(0, 240)
    Me.pnPag1All.Size = New System.Drawing.Size(850, 200)
    Me.pnMain.Name = "pnMain"
    Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnMain.Controls.Add(Me.pn1Sx)
    Me.pnMain.Controls.Add(Me.pnPag1Dx)
    Me.pnMain.Controls.Add(Me.pnPag1All)
    Me.pnPulsanti.Name = "pnPulsanti"
    Me.pnPulsanti.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnPulsanti.Height = 42
    Me.pnBLeft.Name = "pnBLeft"
    Me.pnBLeft.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnBRight.Name = "pnBRight"
    Me.pnBRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnBRight.Width = 8
    Me.pnBottom.Name = "pnBottom"
    Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnBottom.Height = 150
    Me.pnBottom.Controls.Add(Me.pnBLeft)
    Me.pnBottom.Controls.Add(Me.pnBRight)
    Me.pnBottom.Controls.Add(Me.pnPulsanti)
    Me.Controls.Add(Me.pnMain)
    Me.Controls.Add(Me.pnBottom)
    Me.Controls.Add(Me.pnTop)
    Me.ClientSize = New System.Drawing.Size(860, 660)
    Me.KeyPreview = True
    Me.Name = "FRMRECLIE"
    Me.Text = "Clienti retail"
    Me.pnTop.ResumeLayout(False)
    Me.pnMain.ResumeLayout(False)
    Me.pn1Sx.ResumeLayout(False)
    Me.pnPag1Dx.ResumeLayout(False)
    Me.pnPag1All.ResumeLayout(False)
    Me.pnBottom.ResumeLayout(False)
    Me.pnBLeft.ResumeLayout(False)
    Me.pnBRight.ResumeLayout(False)
    Me.pnPulsanti.ResumeLayout(False)
    Me.ResumeLayout(False)
  End Sub
End Class
