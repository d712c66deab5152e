' The screen's layout: FRMRESTOR.vb/.2.vb declare its controls and Init calls InitializeComponent,
' laid out for what InitControls sets on each control.
Partial Public Class FRMRESTOR
  <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
    Me.pnAll = New SytaVan.NTSPanel
    Me.pnTopEdit = New SytaVan.NTSPanel
    Me.pnBottoni = New SytaVan.NTSPanel
    Me.pnImage = New SytaVan.NTSPanel
    Me.pbArti = New SytaVan.NTSPictureBox
    Me.slMiddle = New SytaVan.NTSSplitter
    Me.grPrec = New SytaVan.NTSGrid
    Me.grvPrec = New SytaVan.NTSGridView
    Me.xx_sel = New SytaVan.NTSGridColumn
    Me.mm_tipork = New SytaVan.NTSGridColumn
    Me.mm_anno = New SytaVan.NTSGridColumn
    Me.mm_serie = New SytaVan.NTSGridColumn
    Me.mm_numdoc = New SytaVan.NTSGridColumn
    Me.tm_datdoc = New SytaVan.NTSGridColumn
    Me.tm_conto = New SytaVan.NTSGridColumn
    Me.xx_conto = New SytaVan.NTSGridColumn
    Me.mm_codart = New SytaVan.NTSGridColumn
    Me.mm_descr = New SytaVan.NTSGridColumn
    Me.xx_taglia = New SytaVan.NTSGridColumn
    Me.mm_ump = New SytaVan.NTSGridColumn
    Me.mm_quant = New SytaVan.NTSGridColumn
    Me.mm_prezzo = New SytaVan.NTSGridColumn
    Me.mm_preziva = New SytaVan.NTSGridColumn
    Me.mm_scont1 = New SytaVan.NTSGridColumn
    Me.mm_scont2 = New SytaVan.NTSGridColumn
    Me.mm_scont3 = New SytaVan.NTSGridColumn
    Me.mm_scont4 = New SytaVan.NTSGridColumn
    Me.mm_scont5 = New SytaVan.NTSGridColumn
    Me.mm_scont6 = New SytaVan.NTSGridColumn
    Me.mm_scontv = New SytaVan.NTSGridColumn
    Me.mm_scontp = New SytaVan.NTSGridColumn
    Me.tm_opnome = New SytaVan.NTSGridColumn
    Me.tm_tipobf = New SytaVan.NTSGridColumn
    Me.xx_tipobf = New SytaVan.NTSGridColumn
    Me.tm_codstab = New SytaVan.NTSGridColumn
    Me.xx_codstab = New SytaVan.NTSGridColumn
    Me.xx_desstab = New SytaVan.NTSGridColumn
    Me.tb_codrere = New SytaVan.NTSGridColumn
    Me.xx_desrere = New SytaVan.NTSGridColumn
    Me.tm_codrepc = New SytaVan.NTSGridColumn
    Me.xx_desrepc = New SytaVan.NTSGridColumn
    Me.tm_coddest = New SytaVan.NTSGridColumn
    Me.xx_coddest = New SytaVan.NTSGridColumn
    Me.lbArtico = New SytaVan.NTSLabel
    Me.edArticolo = New SytaVan.NTSTextBoxStr
    Me.lbDescr = New SytaVan.NTSLabel
    Me.edDescr = New SytaVan.NTSTextBoxStr
    Me.lbData = New SytaVan.NTSLabel
    Me.edData = New SytaVan.NTSTextBoxData
    Me.lbOperatore = New SytaVan.NTSLabel
    Me.edOperatore = New SytaVan.NTSTextBoxStr
    Me.lbNegozio = New SytaVan.NTSLabel
    Me.edNegozio = New SytaVan.NTSTextBoxNum
    Me.lbDesNegozio = New SytaVan.NTSLabel
    Me.lbTipoDoc = New SytaVan.NTSLabel
    Me.cbTipoDoc = New SytaVan.NTSComboBox
    Me.lbAnnoDoc = New SytaVan.NTSLabel
    Me.edAnnoDoc = New SytaVan.NTSTextBoxNum
    Me.lbSerieDoc = New SytaVan.NTSLabel
    Me.edSerieDoc = New SytaVan.NTSTextBoxStr
    Me.lbNumDoc = New SytaVan.NTSLabel
    Me.edNumDoc = New SytaVan.NTSTextBoxNum
    Me.lbBarcodeDoc = New SytaVan.NTSLabel
    Me.edBarcodeDoc = New SytaVan.NTSTextBoxStr
    Me.cmdCerca = New SytaVan.NTSButton
    Me.cmdImporta = New SytaVan.NTSButton
    Me.cmdStampaVideo = New SytaVan.NTSButton
    Me.cmdStampa = New SytaVan.NTSButton
    Me.cmdSx = New SytaVan.NTSButton
    Me.cmdSu = New SytaVan.NTSButton
    Me.cmdGiu = New SytaVan.NTSButton
    Me.cmdDx = New SytaVan.NTSButton
    Me.cmdEsci = New SytaVan.NTSButton
    CType(Me.grPrec, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvPrec, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    Me.lbArtico.Name = "lbArtico"
    Me.lbArtico.Location = New System.Drawing.Point(4, 6)
    Me.lbArtico.Size = New System.Drawing.Size(70, 20)
    Me.lbArtico.Text = "Articolo"
    Me.pnTopEdit.Controls.Add(Me.lbArtico)
    Me.edArticolo.Name = "edArticolo"
    Me.edArticolo.Location = New System.Drawing.Point(78, 4)
    Me.edArticolo.Size = New System.Drawing.Size(120, 20)
    Me.pnTopEdit.Controls.Add(Me.edArticolo)
    Me.lbDescr.Name = "lbDescr"
    Me.lbDescr.Location = New System.Drawing.Point(204, 6)
    Me.lbDescr.Size = New System.Drawing.Size(70, 20)
    Me.lbDescr.Text = "Descrizione"
    Me.pnTopEdit.Controls.Add(Me.lbDescr)
    Me.edDescr.Name = "edDescr"
    Me.edDescr.Location = New System.Drawing.Point(278, 4)
    Me.edDescr.Size = New System.Drawing.Size(200, 20)
    Me.pnTopEdit.Controls.Add(Me.edDescr)
    Me.lbData.Name = "lbData"
    Me.lbData.Location = New System.Drawing.Point(484, 6)
    Me.lbData.Size = New System.Drawing.Size(70, 20)
    Me.lbData.Text = "Dalla data"
    Me.pnTopEdit.Controls.Add(Me.lbData)
    Me.edData.Name = "edData"
    Me.edData.Location = New System.Drawing.Point(558, 4)
    Me.edData.Size = New System.Drawing.Size(90, 20)
    Me.pnTopEdit.Controls.Add(Me.edData)
    Me.lbOperatore.Name = "lbOperatore"
    Me.lbOperatore.Location = New System.Drawing.Point(654, 6)
    Me.lbOperatore.Size = New System.Drawing.Size(70, 20)
    Me.lbOperatore.Text = "Operatore"
    Me.pnTopEdit.Controls.Add(Me.lbOperatore)
    Me.edOperatore.Name = "edOperatore"
    Me.edOperatore.Location = New System.Drawing.Point(728, 4)
    Me.edOperatore.Size = New System.Drawing.Size(120, 20)
    Me.pnTopEdit.Controls.Add(Me.edOperatore)
    Me.lbNegozio.Name = "lbNegozio"
    Me.lbNegozio.Location = New System.Drawing.Point(4, 32)
    Me.lbNegozio.Size = New System.Drawing.Size(70, 20)
    Me.lbNegozio.Text = "Negozio"
    Me.pnTopEdit.Controls.Add(Me.lbNegozio)
    Me.edNegozio.Name = "edNegozio"
    Me.edNegozio.Location = New System.Drawing.Point(78, 30)
    Me.edNegozio.Size = New System.Drawing.Size(60, 20)
    Me.pnTopEdit.Controls.Add(Me.edNegozio)
    Me.lbDesNegozio.Name = "lbDesNegozio"
    Me.lbDesNegozio.Location = New System.Drawing.Point(142, 32)
    Me.lbDesNegozio.Size = New System.Drawing.Size(200, 20)
    Me.pnTopEdit.Controls.Add(Me.lbDesNegozio)
    Me.lbTipoDoc.Name = "lbTipoDoc"
    Me.lbTipoDoc.Location = New System.Drawing.Point(348, 32)
    Me.lbTipoDoc.Size = New System.Drawing.Size(90, 20)
    Me.lbTipoDoc.Text = "Tipo documento"
    Me.pnTopEdit.Controls.Add(Me.lbTipoDoc)
    Me.cbTipoDoc.Name = "cbTipoDoc"
    Me.cbTipoDoc.Location = New System.Drawing.Point(442, 30)
    Me.cbTipoDoc.Size = New System.Drawing.Size(160, 20)
    Me.pnTopEdit.Controls.Add(Me.cbTipoDoc)
    Me.lbAnnoDoc.Name = "lbAnnoDoc"
    Me.lbAnnoDoc.Location = New System.Drawing.Point(4, 58)
    Me.lbAnnoDoc.Size = New System.Drawing.Size(70, 20)
    Me.lbAnnoDoc.Text = "Anno"
    Me.pnTopEdit.Controls.Add(Me.lbAnnoDoc)
    Me.edAnnoDoc.Name = "edAnnoDoc"
    Me.edAnnoDoc.Location = New System.Drawing.Point(78, 56)
    Me.edAnnoDoc.Size = New System.Drawing.Size(60, 20)
    Me.pnTopEdit.Controls.Add(Me.edAnnoDoc)
    Me.lbSerieDoc.Name = "lbSerieDoc"
    Me.lbSerieDoc.Location = New System.Drawing.Point(144, 58)
    Me.lbSerieDoc.Size = New System.Drawing.Size(40, 20)
    Me.lbSerieDoc.Text = "Serie"
    Me.pnTopEdit.Controls.Add(Me.lbSerieDoc)
    Me.edSerieDoc.Name = "edSerieDoc"
    Me.edSerieDoc.Location = New System.Drawing.Point(188, 56)
    Me.edSerieDoc.Size = New System.Drawing.Size(40, 20)
    Me.pnTopEdit.Controls.Add(Me.edSerieDoc)
    Me.lbNumDoc.Name = "lbNumDoc"
    Me.lbNumDoc.Location = New System.Drawing.Point(234, 58)
    Me.lbNumDoc.Size = New System.Drawing.Size(50, 20)
    Me.lbNumDoc.Text = "Numero"
    Me.pnTopEdit.Controls.Add(Me.lbNumDoc)
    Me.edNumDoc.Name = "edNumDoc"
    Me.edNumDoc.Location = New System.Drawing.Point(288, 56)
    Me.edNumDoc.Size = New System.Drawing.Size(80, 20)
    Me.pnTopEdit.Controls.Add(Me.edNumDoc)
    Me.lbBarcodeDoc.Name = "lbBarcodeDoc"
    Me.lbBarcodeDoc.Location = New System.Drawing.Point(374, 58)
    Me.lbBarcodeDoc.Size = New System.Drawing.Size(60, 20)
    Me.lbBarcodeDoc.Text = "Barcode"
    Me.pnTopEdit.Controls.Add(Me.lbBarcodeDoc)
    Me.edBarcodeDoc.Name = "edBarcodeDoc"
    Me.edBarcodeDoc.Location = New System.Drawing.Point(438, 56)
    Me.edBarcodeDoc.Size = New System.Drawing.Size(164, 20)
    Me.pnTopEdit.Controls.Add(Me.edBarcodeDoc)
    Me.pnTopEdit.Name = "pnTopEdit"
    Me.pnTopEdit.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnTopEdit.Height = 84
    Me.cmdCerca.Name = "cmdCerca"
    Me.cmdCerca.Text = "Cerca"
    Me.cmdCerca.Location = New System.Drawing.Point(4, 6)
    Me.cmdCerca.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdCerca)
    Me.cmdImporta.Name = "cmdImporta"
    Me.cmdImporta.Text = "Importa"
    Me.cmdImporta.Location = New System.Drawing.Point(90, 6)
    Me.cmdImporta.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdImporta)
    Me.cmdStampaVideo.Name = "cmdStampaVideo"
    Me.cmdStampaVideo.Text = "Anteprima"
    Me.cmdStampaVideo.Location = New System.Drawing.Point(176, 6)
    Me.cmdStampaVideo.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdStampaVideo)
    Me.cmdStampa.Name = "cmdStampa"
    Me.cmdStampa.Text = "Stampa"
    Me.cmdStampa.Location = New System.Drawing.Point(262, 6)
    Me.cmdStampa.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdStampa)
    Me.cmdSx.Name = "cmdSx"
    Me.cmdSx.Text = "<"
    Me.cmdSx.Location = New System.Drawing.Point(348, 6)
    Me.cmdSx.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdSx)
    Me.cmdSu.Name = "cmdSu"
    Me.cmdSu.Text = "Su"
    Me.cmdSu.Location = New System.Drawing.Point(434, 6)
    Me.cmdSu.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdSu)
    Me.cmdGiu.Name = "cmdGiu"
    Me.cmdGiu.Text = "Giù"
    Me.cmdGiu.Location = New System.Drawing.Point(520, 6)
    Me.cmdGiu.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdGiu)
    Me.cmdDx.Name = "cmdDx"
    Me.cmdDx.Text = ">"
    Me.cmdDx.Location = New System.Drawing.Point(606, 6)
    Me.cmdDx.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdDx)
    Me.cmdEsci.Name = "cmdEsci"
    Me.cmdEsci.Text = "Esci"
    Me.cmdEsci.Location = New System.Drawing.Point(692, 6)
    Me.cmdEsci.Size = New System.Drawing.Size(80, 34)
    Me.pnBottoni.Controls.Add(Me.cmdEsci)
    Me.pnBottoni.Name = "pnBottoni"
    Me.pnBottoni.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnBottoni.Height = 46
    Me.pbArti.Name = "pbArti"
    Me.pbArti.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnImage.Controls.Add(Me.pbArti)
    Me.pnImage.Name = "pnImage"
    Me.pnImage.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnImage.Width = 200
    Me.slMiddle.Name = "slMiddle"
    Me.slMiddle.Dock = System.Windows.Forms.DockStyle.Right
    Me.xx_sel.Name = "xx_sel"
    Me.xx_sel.FieldName = "xx_sel"
    Me.xx_sel.Caption = "xx_sel"
    Me.xx_sel.Enabled = True
    Me.xx_sel.Visible = True
    Me.xx_sel.VisibleIndex = 0
    Me.mm_tipork.Name = "mm_tipork"
    Me.mm_tipork.FieldName = "mm_tipork"
    Me.mm_tipork.Caption = "mm_tipork"
    Me.mm_tipork.Enabled = True
    Me.mm_tipork.Visible = True
    Me.mm_tipork.VisibleIndex = 1
    Me.mm_anno.Name = "mm_anno"
    Me.mm_anno.FieldName = "mm_anno"
    Me.mm_anno.Caption = "mm_anno"
    Me.mm_anno.Enabled = True
    Me.mm_anno.Visible = True
    Me.mm_anno.VisibleIndex = 2
    Me.mm_serie.Name = "mm_serie"
    Me.mm_serie.FieldName = "mm_serie"
    Me.mm_serie.Caption = "mm_serie"
    Me.mm_serie.Enabled = True
    Me.mm_serie.Visible = True
    Me.mm_serie.VisibleIndex = 3
    Me.mm_numdoc.Name = "mm_numdoc"
    Me.mm_numdoc.FieldName = "mm_numdoc"
    Me.mm_numdoc.Caption = "mm_numdoc"
    Me.mm_numdoc.Enabled = True
    Me.mm_numdoc.Visible = True
    Me.mm_numdoc.VisibleIndex = 4
    Me.tm_datdoc.Name = "tm_datdoc"
    Me.tm_datdoc.FieldName = "tm_datdoc"
    Me.tm_datdoc.Caption = "tm_datdoc"
    Me.tm_datdoc.Enabled = True
    Me.tm_datdoc.Visible = True
    Me.tm_datdoc.VisibleIndex = 5
    Me.tm_conto.Name = "tm_conto"
    Me.tm_conto.FieldName = "tm_conto"
    Me.tm_conto.Caption = "tm_conto"
    Me.tm_conto.Enabled = True
    Me.tm_conto.Visible = True
    Me.tm_conto.VisibleIndex = 6
    Me.xx_conto.Name = "xx_conto"
    Me.xx_conto.FieldName = "xx_conto"
    Me.xx_conto.Caption = "xx_conto"
    Me.xx_conto.Enabled = True
    Me.xx_conto.Visible = True
    Me.xx_conto.VisibleIndex = 7
    Me.mm_codart.Name = "mm_codart"
    Me.mm_codart.FieldName = "mm_codart"
    Me.mm_codart.Caption = "mm_codart"
    Me.mm_codart.Enabled = True
    Me.mm_codart.Visible = True
    Me.mm_codart.VisibleIndex = 8
    Me.mm_descr.Name = "mm_descr"
    Me.mm_descr.FieldName = "mm_descr"
    Me.mm_descr.Caption = "mm_descr"
    Me.mm_descr.Enabled = True
    Me.mm_descr.Visible = True
    Me.mm_descr.VisibleIndex = 9
    Me.xx_taglia.Name = "xx_taglia"
    Me.xx_taglia.FieldName = "xx_taglia"
    Me.xx_taglia.Caption = "xx_taglia"
    Me.xx_taglia.Enabled = True
    Me.xx_taglia.Visible = True
    Me.xx_taglia.VisibleIndex = 10
    Me.mm_ump.Name = "mm_ump"
    Me.mm_ump.FieldName = "mm_ump"
    Me.mm_ump.Caption = "mm_ump"
    Me.mm_ump.Enabled = True
    Me.mm_ump.Visible = True
    Me.mm_ump.VisibleIndex = 11
    Me.mm_quant.Name = "mm_quant"
    Me.mm_quant.FieldName = "mm_quant"
    Me.mm_quant.Caption = "mm_quant"
    Me.mm_quant.Enabled = True
    Me.mm_quant.Visible = True
    Me.mm_quant.VisibleIndex = 12
    Me.mm_prezzo.Name = "mm_prezzo"
    Me.mm_prezzo.FieldName = "mm_prezzo"
    Me.mm_prezzo.Caption = "mm_prezzo"
    Me.mm_prezzo.Enabled = True
    Me.mm_prezzo.Visible = True
    Me.mm_prezzo.VisibleIndex = 13
    Me.mm_preziva.Name = "mm_preziva"
    Me.mm_preziva.FieldName = "mm_preziva"
    Me.mm_preziva.Caption = "mm_preziva"
    Me.mm_preziva.Enabled = True
    Me.mm_preziva.Visible = True
    Me.mm_preziva.VisibleIndex = 14
    Me.mm_scont1.Name = "mm_scont1"
    Me.mm_scont1.FieldName = "mm_scont1"
    Me.mm_scont1.Caption = "mm_scont1"
    Me.mm_scont1.Enabled = True
    Me.mm_scont1.Visible = True
    Me.mm_scont1.VisibleIndex = 15
    Me.mm_scont2.Name = "mm_scont2"
    Me.mm_scont2.FieldName = "mm_scont2"
    Me.mm_scont2.Caption = "mm_scont2"
    Me.mm_scont2.Enabled = True
    Me.mm_scont2.Visible = True
    Me.mm_scont2.VisibleIndex = 16
    Me.mm_scont3.Name = "mm_scont3"
    Me.mm_scont3.FieldName = "mm_scont3"
    Me.mm_scont3.Caption = "mm_scont3"
    Me.mm_scont3.Enabled = True
    Me.mm_scont3.Visible = True
    Me.mm_scont3.VisibleIndex = 17
    Me.mm_scont4.Name = "mm_scont4"
    Me.mm_scont4.FieldName = "mm_scont4"
    Me.mm_scont4.Caption = "mm_scont4"
    Me.mm_scont4.Enabled = True
    Me.mm_scont4.Visible = True
    Me.mm_scont4.VisibleIndex = 18
    Me.mm_scont5.Name = "mm_scont5"
    Me.mm_scont5.FieldName = "mm_scont5"
    Me.mm_scont5.Caption = "mm_scont5"
    Me.mm_scont5.Enabled = True
    Me.mm_scont5.Visible = True
    Me.mm_scont5.VisibleIndex = 19
    Me.mm_scont6.Name = "mm_scont6"
    Me.mm_scont6.FieldName = "mm_scont6"
    Me.mm_scont6.Caption = "mm_scont6"
    Me.mm_scont6.Enabled = True
    Me.mm_scont6.Visible = True
    Me.mm_scont6.VisibleIndex = 20
    Me.mm_scontv.Name = "mm_scontv"
    Me.mm_scontv.FieldName = "mm_scontv"
    Me.mm_scontv.Caption = "mm_scontv"
    Me.mm_scontv.Enabled = True
    Me.mm_scontv.Visible = True
    Me.mm_scontv.VisibleIndex = 21
    Me.mm_scontp.Name = "mm_scontp"
    Me.mm_scontp.FieldName = "mm_scontp"
    Me.mm_scontp.Caption = "mm_scontp"
    Me.mm_scontp.Enabled = True
    Me.mm_scontp.Visible = True
    Me.mm_scontp.VisibleIndex = 22
    Me.tm_opnome.Name = "tm_opnome"
    Me.tm_opnome.FieldName = "tm_opnome"
    Me.tm_opnome.Caption = "tm_opnome"
    Me.tm_opnome.Enabled = True
    Me.tm_opnome.Visible = True
    Me.tm_opnome.VisibleIndex = 23
    Me.tm_tipobf.Name = "tm_tipobf"
    Me.tm_tipobf.FieldName = "tm_tipobf"
    Me.tm_tipobf.Caption = "tm_tipobf"
    Me.tm_tipobf.Enabled = True
    Me.tm_tipobf.Visible = True
    Me.tm_tipobf.VisibleIndex = 24
    Me.xx_tipobf.Name = "xx_tipobf"
    Me.xx_tipobf.FieldName = "xx_tipobf"
    Me.xx_tipobf.Caption = "xx_tipobf"
    Me.xx_tipobf.Enabled = True
    Me.xx_tipobf.Visible = True
    Me.xx_tipobf.VisibleIndex = 25
    Me.tm_codstab.Name = "tm_codstab"
    Me.tm_codstab.FieldName = "tm_codstab"
    Me.tm_codstab.Caption = "tm_codstab"
    Me.tm_codstab.Enabled = True
    Me.tm_codstab.Visible = True
    Me.tm_codstab.VisibleIndex = 26
    Me.xx_codstab.Name = "xx_codstab"
    Me.xx_codstab.FieldName = "xx_codstab"
    Me.xx_codstab.Caption = "xx_codstab"
    Me.xx_codstab.Enabled = True
    Me.xx_codstab.Visible = False
    Me.xx_desstab.Name = "xx_desstab"
    Me.xx_desstab.FieldName = "xx_desstab"
    Me.xx_desstab.Caption = "xx_desstab"
    Me.xx_desstab.Enabled = True
    Me.xx_desstab.Visible = True
    Me.xx_desstab.VisibleIndex = 28
    Me.tb_codrere.Name = "tb_codrere"
    Me.tb_codrere.FieldName = "tb_codrere"
    Me.tb_codrere.Caption = "tb_codrere"
    Me.tb_codrere.Enabled = True
    Me.tb_codrere.Visible = True
    Me.tb_codrere.VisibleIndex = 29
    Me.xx_desrere.Name = "xx_desrere"
    Me.xx_desrere.FieldName = "xx_desrere"
    Me.xx_desrere.Caption = "xx_desrere"
    Me.xx_desrere.Enabled = True
    Me.xx_desrere.Visible = True
    Me.xx_desrere.VisibleIndex = 30
    Me.tm_codrepc.Name = "tm_codrepc"
    Me.tm_codrepc.FieldName = "tm_codrepc"
    Me.tm_codrepc.Caption = "tm_codrepc"
    Me.tm_codrepc.Enabled = True
    Me.tm_codrepc.Visible = True
    Me.tm_codrepc.VisibleIndex = 31
    Me.xx_desrepc.Name = "xx_desrepc"
    Me.xx_desrepc.FieldName = "xx_desrepc"
    Me.xx_desrepc.Caption = "xx_desrepc"
    Me.xx_desrepc.Enabled = True
    Me.xx_desrepc.Visible = True
    Me.xx_desrepc.VisibleIndex = 32
    Me.tm_coddest.Name = "tm_coddest"
    Me.tm_coddest.FieldName = "tm_coddest"
    Me.tm_coddest.Caption = "tm_coddest"
    Me.tm_coddest.Enabled = True
    Me.tm_coddest.Visible = True
    Me.tm_coddest.VisibleIndex = 33
    Me.xx_coddest.Name = "xx_coddest"
    Me.xx_coddest.FieldName = "xx_coddest"
    Me.xx_coddest.Caption = "xx_coddest"
    Me.xx_coddest.Enabled = True
    Me.xx_coddest.Visible = True
    Me.xx_coddest.VisibleIndex = 34
    Me.grvPrec.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.mm_tipork, Me.mm_anno, Me.mm_serie, Me.mm_numdoc, Me.tm_datdoc, Me.tm_conto, Me.xx_conto, Me.mm_codart, Me.mm_descr, Me.xx_taglia, Me.mm_ump, Me.mm_quant, Me.mm_prezzo, Me.mm_preziva, Me.mm_scont1, Me.mm_scont2, Me.mm_scont3, Me.mm_scont4, Me.mm_scont5, Me.mm_scont6, Me.mm_scontv, Me.mm_scontp, Me.tm_opnome, Me.tm_tipobf, Me.xx_tipobf, Me.tm_codstab, Me.xx_codstab, Me.xx_desstab, Me.tb_codrere, Me.xx_desrere, Me.tm_codrepc, Me.xx_desrepc, Me.tm_coddest, Me.xx_coddest})
    Me.grvPrec.GridControl = Me.grPrec
    Me.grvPrec.Name = "grvPrec"
    Me.grvPrec.Enabled = True
    Me.grvPrec.OptionsView.ShowGroupPanel = False
    Me.grvPrec.OptionsView.ColumnAutoWidth = False
    Me.grPrec.Name = "grPrec"
    Me.grPrec.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grPrec.MainView = Me.grvPrec
    Me.grPrec.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvPrec})
    Me.pnAll.Name = "pnAll"
    Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnAll.Controls.Add(Me.grPrec)
    Me.pnAll.Controls.Add(Me.slMiddle)
    Me.pnAll.Controls.Add(Me.pnImage)
    Me.pnAll.Controls.Add(Me.pnBottoni)
    Me.pnAll.Controls.Add(Me.pnTopEdit)
    Me.Controls.Add(Me.pnAll)
    Me.ClientSize = New System.Drawing.Size(900, 560)
    Me.Name = "FRMRESTOR"
    Me.Text = "Storico acquisti"
    CType(Me.grvPrec, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grPrec, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub
End Class
