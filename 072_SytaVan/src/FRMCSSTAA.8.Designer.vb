Imports System.ComponentModel
Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.


    'NOTA: il file originale è stato suddiviso in varie parti con Parziale per essere più facilmente gestibile

    Private Sub InitializeComponentPart2()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSSTAA))
        '
        'tlbZoom
        '
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 16
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 4
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F6, System.Windows.Forms.Keys))
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 5
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F12, System.Windows.Forms.Keys))
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStampaGriglia
        '
        Me.tlbStampaGriglia.Caption = "Stampa su griglia"
        Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
        Me.tlbStampaGriglia.Id = 17
        Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F11, System.Windows.Forms.Keys))
        Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
        Me.tlbStampaGriglia.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Location = New System.Drawing.Point(9, 488)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.NTSDbField = ""
        Me.lbStatus.Size = New System.Drawing.Size(43, 13)
        Me.lbStatus.TabIndex = 34
        Me.lbStatus.Text = "Pronto."
        Me.lbStatus.Tooltip = ""
        Me.lbStatus.UseMnemonic = False
        '
        'tsStaa
        '
        Me.tsStaa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsStaa.Location = New System.Drawing.Point(0, 112)
        Me.tsStaa.Name = "tsStaa"
        Me.tsStaa.SelectedTabPage = Me.NtsTabPage5
        Me.tsStaa.Size = New System.Drawing.Size(773, 486)
        Me.tsStaa.TabIndex = 89
        Me.tsStaa.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage3, Me.NtsTabPage4, Me.NtsTabPage5, Me.NtsTabPage6, Me.NtsTabPage7, Me.NtsTabPage8, Me.NtsTabPage2})
        Me.tsStaa.Text = "SolnonexTabControl1"
        '
        'NtsTabPage8
        '
        Me.NtsTabPage8.AllowDrop = True
        Me.NtsTabPage8.Controls.Add(Me.pnPag7)
        Me.NtsTabPage8.Enable = True
        Me.NtsTabPage8.Name = "NtsTabPage8"
        Me.NtsTabPage8.Size = New System.Drawing.Size(764, 456)
        Me.NtsTabPage8.Text = "&7 - Contratti"
        '
        'pnPag7
        '
        Me.pnPag7.AllowDrop = True
        Me.pnPag7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag7.Appearance.Options.UseBackColor = True
        Me.pnPag7.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag7.Controls.Add(Me.fmTipoContratto2)
        Me.pnPag7.Controls.Add(Me.fmTipoSoggetto)
        Me.pnPag7.Controls.Add(Me.fmFlag2)
        Me.pnPag7.Controls.Add(Me.fmFlag1)
        Me.pnPag7.Controls.Add(Me.cmdReset7)
        Me.pnPag7.Controls.Add(Me.fmAssistenzaBloccata)
        Me.pnPag7.Controls.Add(Me.fmRinnovo)
        Me.pnPag7.Controls.Add(Me.fmTipoContratto)
        Me.pnPag7.Controls.Add(Me.fmStatuts3)
        Me.pnPag7.Controls.Add(Me.lbXx_opabitNnc)
        Me.pnPag7.Controls.Add(Me.lbNnc_Opabit)
        Me.pnPag7.Controls.Add(Me.edNnc_Opabit)
        Me.pnPag7.Controls.Add(Me.lbXx_codcenaNnc)
        Me.pnPag7.Controls.Add(Me.lbNnc_Codcena)
        Me.pnPag7.Controls.Add(Me.edNnc_Codcena)
        Me.pnPag7.Controls.Add(Me.lbNnc_Datascanini)
        Me.pnPag7.Controls.Add(Me.lbNnc_Datascanfin)
        Me.pnPag7.Controls.Add(Me.edNnc_Datascanfin)
        Me.pnPag7.Controls.Add(Me.edNnc_Datascanini)
        Me.pnPag7.Controls.Add(Me.lbNnc_Datadec1ini)
        Me.pnPag7.Controls.Add(Me.lbNnc_Datadec1fin)
        Me.pnPag7.Controls.Add(Me.edNnc_Datadec1fin)
        Me.pnPag7.Controls.Add(Me.edNnc_Datadec1ini)
        Me.pnPag7.Controls.Add(Me.lbNnc_Datastipini)
        Me.pnPag7.Controls.Add(Me.lbNnc_Datastipfin)
        Me.pnPag7.Controls.Add(Me.edNnc_Datastipfin)
        Me.pnPag7.Controls.Add(Me.edNnc_Datastipini)
        Me.pnPag7.Controls.Add(Me.lbXx_codnntc)
        Me.pnPag7.Controls.Add(Me.lbNnc_Codnntc)
        Me.pnPag7.Controls.Add(Me.edNnc_Codnntc)
        Me.pnPag7.Controls.Add(Me.lbNnc_Numcontrfin)
        Me.pnPag7.Controls.Add(Me.edNnc_Numcontrfin)
        Me.pnPag7.Controls.Add(Me.lbNnc_Numcontrini)
        Me.pnPag7.Controls.Add(Me.edNnc_Numcontrini)
        Me.pnPag7.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag7.Location = New System.Drawing.Point(0, 0)
        Me.pnPag7.Name = "pnPag7"
        Me.pnPag7.NTSActiveTrasparency = True
        Me.pnPag7.Size = New System.Drawing.Size(764, 456)
        Me.pnPag7.TabIndex = 0
        Me.pnPag7.Text = "SolnonexPanel1"
        '
        'fmTipoContratto2
        '
        Me.fmTipoContratto2.AllowDrop = True
        Me.fmTipoContratto2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoContratto2.Appearance.Options.UseBackColor = True
        Me.fmTipoContratto2.Controls.Add(Me.ckNnc_Assnol1)
        Me.fmTipoContratto2.Controls.Add(Me.ckNnc_Assnol0)
        Me.fmTipoContratto2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoContratto2.Location = New System.Drawing.Point(576, 359)
        Me.fmTipoContratto2.Name = "fmTipoContratto2"
        Me.fmTipoContratto2.Size = New System.Drawing.Size(182, 44)
        Me.fmTipoContratto2.TabIndex = 122
        Me.fmTipoContratto2.Text = " Tipo contratto:"
        '
        'ckNnc_Assnol1
        '
        Me.ckNnc_Assnol1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Assnol1.EditValue = True
        Me.ckNnc_Assnol1.Location = New System.Drawing.Point(86, 21)
        Me.ckNnc_Assnol1.Name = "ckNnc_Assnol1"
        Me.ckNnc_Assnol1.NTSCheckValue = "S"
        Me.ckNnc_Assnol1.NTSUnCheckValue = "N"
        Me.ckNnc_Assnol1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Assnol1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Assnol1.Properties.AutoHeight = False
        Me.ckNnc_Assnol1.Properties.Caption = "Noleggio"
        Me.ckNnc_Assnol1.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Assnol1.TabIndex = 1
        '
        'ckNnc_Assnol0
        '
        Me.ckNnc_Assnol0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Assnol0.EditValue = True
        Me.ckNnc_Assnol0.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Assnol0.Name = "ckNnc_Assnol0"
        Me.ckNnc_Assnol0.NTSCheckValue = "S"
        Me.ckNnc_Assnol0.NTSUnCheckValue = "N"
        Me.ckNnc_Assnol0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Assnol0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Assnol0.Properties.AutoHeight = False
        Me.ckNnc_Assnol0.Properties.Caption = "Assistenza"
        Me.ckNnc_Assnol0.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Assnol0.TabIndex = 0
        '
        'fmTipoSoggetto
        '
        Me.fmTipoSoggetto.AllowDrop = True
        Me.fmTipoSoggetto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoSoggetto.Appearance.Options.UseBackColor = True
        Me.fmTipoSoggetto.Controls.Add(Me.ckNnc_Clifor1)
        Me.fmTipoSoggetto.Controls.Add(Me.ckNnc_Clifor0)
        Me.fmTipoSoggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoSoggetto.Location = New System.Drawing.Point(576, 313)
        Me.fmTipoSoggetto.Name = "fmTipoSoggetto"
        Me.fmTipoSoggetto.Size = New System.Drawing.Size(182, 44)
        Me.fmTipoSoggetto.TabIndex = 121
        Me.fmTipoSoggetto.Text = " Tipo soggetto:"
        '
        'ckNnc_Clifor1
        '
        Me.ckNnc_Clifor1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Clifor1.EditValue = True
        Me.ckNnc_Clifor1.Location = New System.Drawing.Point(86, 21)
        Me.ckNnc_Clifor1.Name = "ckNnc_Clifor1"
        Me.ckNnc_Clifor1.NTSCheckValue = "S"
        Me.ckNnc_Clifor1.NTSUnCheckValue = "N"
        Me.ckNnc_Clifor1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Clifor1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Clifor1.Properties.AutoHeight = False
        Me.ckNnc_Clifor1.Properties.Caption = "Fornitore"
        Me.ckNnc_Clifor1.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Clifor1.TabIndex = 1
        '
        'ckNnc_Clifor0
        '
        Me.ckNnc_Clifor0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Clifor0.EditValue = True
        Me.ckNnc_Clifor0.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Clifor0.Name = "ckNnc_Clifor0"
        Me.ckNnc_Clifor0.NTSCheckValue = "S"
        Me.ckNnc_Clifor0.NTSUnCheckValue = "N"
        Me.ckNnc_Clifor0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Clifor0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Clifor0.Properties.AutoHeight = False
        Me.ckNnc_Clifor0.Properties.Caption = "Cliente"
        Me.ckNnc_Clifor0.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Clifor0.TabIndex = 0
        '
        'fmFlag2
        '
        Me.fmFlag2.AllowDrop = True
        Me.fmFlag2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFlag2.Appearance.Options.UseBackColor = True
        Me.fmFlag2.Controls.Add(Me.ckNnc_Flag21)
        Me.fmFlag2.Controls.Add(Me.ckNnc_Flag20)
        Me.fmFlag2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFlag2.Location = New System.Drawing.Point(576, 267)
        Me.fmFlag2.Name = "fmFlag2"
        Me.fmFlag2.Size = New System.Drawing.Size(182, 44)
        Me.fmFlag2.TabIndex = 120
        Me.fmFlag2.Text = " Flag 2:"
        '
        'ckNnc_Flag21
        '
        Me.ckNnc_Flag21.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Flag21.EditValue = True
        Me.ckNnc_Flag21.Location = New System.Drawing.Point(86, 21)
        Me.ckNnc_Flag21.Name = "ckNnc_Flag21"
        Me.ckNnc_Flag21.NTSCheckValue = "S"
        Me.ckNnc_Flag21.NTSUnCheckValue = "N"
        Me.ckNnc_Flag21.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Flag21.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Flag21.Properties.AutoHeight = False
        Me.ckNnc_Flag21.Properties.Caption = "No"
        Me.ckNnc_Flag21.Size = New System.Drawing.Size(40, 19)
        Me.ckNnc_Flag21.TabIndex = 1
        '
        'ckNnc_Flag20
        '
        Me.ckNnc_Flag20.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Flag20.EditValue = True
        Me.ckNnc_Flag20.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Flag20.Name = "ckNnc_Flag20"
        Me.ckNnc_Flag20.NTSCheckValue = "S"
        Me.ckNnc_Flag20.NTSUnCheckValue = "N"
        Me.ckNnc_Flag20.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Flag20.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Flag20.Properties.AutoHeight = False
        Me.ckNnc_Flag20.Properties.Caption = "Si"
        Me.ckNnc_Flag20.Size = New System.Drawing.Size(38, 19)
        Me.ckNnc_Flag20.TabIndex = 0
        '
        'fmFlag1
        '
        Me.fmFlag1.AllowDrop = True
        Me.fmFlag1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFlag1.Appearance.Options.UseBackColor = True
        Me.fmFlag1.Controls.Add(Me.ckNnc_Flag11)
        Me.fmFlag1.Controls.Add(Me.ckNnc_Flag10)
        Me.fmFlag1.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFlag1.Location = New System.Drawing.Point(576, 219)
        Me.fmFlag1.Name = "fmFlag1"
        Me.fmFlag1.Size = New System.Drawing.Size(182, 44)
        Me.fmFlag1.TabIndex = 119
        Me.fmFlag1.Text = " Flag 1:"
        '
        'ckNnc_Flag11
        '
        Me.ckNnc_Flag11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Flag11.EditValue = True
        Me.ckNnc_Flag11.Location = New System.Drawing.Point(86, 21)
        Me.ckNnc_Flag11.Name = "ckNnc_Flag11"
        Me.ckNnc_Flag11.NTSCheckValue = "S"
        Me.ckNnc_Flag11.NTSUnCheckValue = "N"
        Me.ckNnc_Flag11.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Flag11.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Flag11.Properties.AutoHeight = False
        Me.ckNnc_Flag11.Properties.Caption = "No"
        Me.ckNnc_Flag11.Size = New System.Drawing.Size(40, 19)
        Me.ckNnc_Flag11.TabIndex = 1
        '
        'ckNnc_Flag10
        '
        Me.ckNnc_Flag10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Flag10.EditValue = True
        Me.ckNnc_Flag10.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Flag10.Name = "ckNnc_Flag10"
        Me.ckNnc_Flag10.NTSCheckValue = "S"
        Me.ckNnc_Flag10.NTSUnCheckValue = "N"
        Me.ckNnc_Flag10.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Flag10.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Flag10.Properties.AutoHeight = False
        Me.ckNnc_Flag10.Properties.Caption = "Si"
        Me.ckNnc_Flag10.Size = New System.Drawing.Size(38, 19)
        Me.ckNnc_Flag10.TabIndex = 0
        '
        'cmdReset7
        '
        Me.cmdReset7.ImageText = ""
        Me.cmdReset7.Location = New System.Drawing.Point(646, 427)
        Me.cmdReset7.Name = "cmdReset7"
        Me.cmdReset7.NTSContextMenu = Nothing
        Me.cmdReset7.Size = New System.Drawing.Size(113, 23)
        Me.cmdReset7.TabIndex = 118
        Me.cmdReset7.Text = "Reimposta filtri"
        '
        'fmAssistenzaBloccata
        '
        Me.fmAssistenzaBloccata.AllowDrop = True
        Me.fmAssistenzaBloccata.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAssistenzaBloccata.Appearance.Options.UseBackColor = True
        Me.fmAssistenzaBloccata.Controls.Add(Me.ckNnc_Assbloc1)
        Me.fmAssistenzaBloccata.Controls.Add(Me.ckNnc_Assbloc0)
        Me.fmAssistenzaBloccata.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAssistenzaBloccata.Location = New System.Drawing.Point(576, 173)
        Me.fmAssistenzaBloccata.Name = "fmAssistenzaBloccata"
        Me.fmAssistenzaBloccata.Size = New System.Drawing.Size(182, 44)
        Me.fmAssistenzaBloccata.TabIndex = 112
        Me.fmAssistenzaBloccata.Text = "Assistenza bloccata:"
        '
        'ckNnc_Assbloc1
        '
        Me.ckNnc_Assbloc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Assbloc1.EditValue = True
        Me.ckNnc_Assbloc1.Location = New System.Drawing.Point(86, 21)
        Me.ckNnc_Assbloc1.Name = "ckNnc_Assbloc1"
        Me.ckNnc_Assbloc1.NTSCheckValue = "S"
        Me.ckNnc_Assbloc1.NTSUnCheckValue = "N"
        Me.ckNnc_Assbloc1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Assbloc1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Assbloc1.Properties.AutoHeight = False
        Me.ckNnc_Assbloc1.Properties.Caption = "No"
        Me.ckNnc_Assbloc1.Size = New System.Drawing.Size(40, 19)
        Me.ckNnc_Assbloc1.TabIndex = 1
        '
        'ckNnc_Assbloc0
        '
        Me.ckNnc_Assbloc0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Assbloc0.EditValue = True
        Me.ckNnc_Assbloc0.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Assbloc0.Name = "ckNnc_Assbloc0"
        Me.ckNnc_Assbloc0.NTSCheckValue = "S"
        Me.ckNnc_Assbloc0.NTSUnCheckValue = "N"
        Me.ckNnc_Assbloc0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Assbloc0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Assbloc0.Properties.AutoHeight = False
        Me.ckNnc_Assbloc0.Properties.Caption = "Si"
        Me.ckNnc_Assbloc0.Size = New System.Drawing.Size(38, 19)
        Me.ckNnc_Assbloc0.TabIndex = 0
        '
        'fmRinnovo
        '
        Me.fmRinnovo.AllowDrop = True
        Me.fmRinnovo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRinnovo.Appearance.Options.UseBackColor = True
        Me.fmRinnovo.Controls.Add(Me.fmDataScadenza)
        Me.fmRinnovo.Controls.Add(Me.fmDataDecorrenza)
        Me.fmRinnovo.Controls.Add(Me.lbXx_codcage2)
        Me.fmRinnovo.Controls.Add(Me.lbXx_codcage)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_Codcage2)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_Codcage)
        Me.fmRinnovo.Controls.Add(Me.edNnr_Codcage2)
        Me.fmRinnovo.Controls.Add(Me.edNnr_Codcage)
        Me.fmRinnovo.Controls.Add(Me.fmPeriodoFatturazione)
        Me.fmRinnovo.Controls.Add(Me.fmSelezionaPeriodo)
        Me.fmRinnovo.Controls.Add(Me.fmStatuts4)
        Me.fmRinnovo.Controls.Add(Me.ckRinnovi)
        Me.fmRinnovo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmRinnovo.Location = New System.Drawing.Point(9, 173)
        Me.fmRinnovo.Name = "fmRinnovo"
        Me.fmRinnovo.Size = New System.Drawing.Size(561, 230)
        Me.fmRinnovo.TabIndex = 111
        '
        'fmDataScadenza
        '
        Me.fmDataScadenza.AllowDrop = True
        Me.fmDataScadenza.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataScadenza.Appearance.Options.UseBackColor = True
        Me.fmDataScadenza.Controls.Add(Me.edNnr_Datascadfin)
        Me.fmDataScadenza.Controls.Add(Me.ckNnr_Datascad)
        Me.fmDataScadenza.Controls.Add(Me.lbNnr_Datascadfin)
        Me.fmDataScadenza.Controls.Add(Me.lbNnr_Datascadini)
        Me.fmDataScadenza.Controls.Add(Me.edNnr_Datascadini)
        Me.fmDataScadenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataScadenza.Location = New System.Drawing.Point(252, 170)
        Me.fmDataScadenza.Name = "fmDataScadenza"
        Me.fmDataScadenza.Size = New System.Drawing.Size(240, 55)
        Me.fmDataScadenza.TabIndex = 138
        '
        'edNnr_Datascadfin
        '
        Me.edNnr_Datascadfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Datascadfin.Location = New System.Drawing.Point(146, 23)
        Me.edNnr_Datascadfin.Name = "edNnr_Datascadfin"
        Me.edNnr_Datascadfin.NTSDbField = ""
        Me.edNnr_Datascadfin.NTSForzaVisZoom = False
        Me.edNnr_Datascadfin.NTSOldValue = ""
        Me.edNnr_Datascadfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Datascadfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Datascadfin.Properties.AutoHeight = False
        Me.edNnr_Datascadfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Datascadfin.Properties.MaxLength = 65536
        Me.edNnr_Datascadfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Datascadfin.Size = New System.Drawing.Size(87, 20)
        Me.edNnr_Datascadfin.TabIndex = 73
        Me.edNnr_Datascadfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'ckNnr_Datascad
        '
        Me.ckNnr_Datascad.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Datascad.Location = New System.Drawing.Point(5, 0)
        Me.ckNnr_Datascad.Name = "ckNnr_Datascad"
        Me.ckNnr_Datascad.NTSCheckValue = "S"
        Me.ckNnr_Datascad.NTSUnCheckValue = "N"
        Me.ckNnr_Datascad.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Datascad.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Datascad.Properties.AutoHeight = False
        Me.ckNnr_Datascad.Properties.Caption = "Data scadenza: "
        Me.ckNnr_Datascad.Size = New System.Drawing.Size(104, 19)
        Me.ckNnr_Datascad.TabIndex = 72
        '
        'lbNnr_Datascadfin
        '
        Me.lbNnr_Datascadfin.AutoSize = True
        Me.lbNnr_Datascadfin.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Datascadfin.Location = New System.Drawing.Point(127, 26)
        Me.lbNnr_Datascadfin.Name = "lbNnr_Datascadfin"
        Me.lbNnr_Datascadfin.NTSDbField = ""
        Me.lbNnr_Datascadfin.Size = New System.Drawing.Size(13, 13)
        Me.lbNnr_Datascadfin.TabIndex = 71
        Me.lbNnr_Datascadfin.Text = "a"
        Me.lbNnr_Datascadfin.Tooltip = ""
        Me.lbNnr_Datascadfin.UseMnemonic = False
        '
        'lbNnr_Datascadini
        '
        Me.lbNnr_Datascadini.AutoSize = True
        Me.lbNnr_Datascadini.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Datascadini.Location = New System.Drawing.Point(8, 28)
        Me.lbNnr_Datascadini.Name = "lbNnr_Datascadini"
        Me.lbNnr_Datascadini.NTSDbField = ""
        Me.lbNnr_Datascadini.Size = New System.Drawing.Size(20, 13)
        Me.lbNnr_Datascadini.TabIndex = 70
        Me.lbNnr_Datascadini.Text = "Da"
        Me.lbNnr_Datascadini.Tooltip = ""
        Me.lbNnr_Datascadini.UseMnemonic = False
        '
        'edNnr_Datascadini
        '
        Me.edNnr_Datascadini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Datascadini.Location = New System.Drawing.Point(34, 25)
        Me.edNnr_Datascadini.Name = "edNnr_Datascadini"
        Me.edNnr_Datascadini.NTSDbField = ""
        Me.edNnr_Datascadini.NTSForzaVisZoom = False
        Me.edNnr_Datascadini.NTSOldValue = ""
        Me.edNnr_Datascadini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Datascadini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Datascadini.Properties.AutoHeight = False
        Me.edNnr_Datascadini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Datascadini.Properties.MaxLength = 65536
        Me.edNnr_Datascadini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Datascadini.Size = New System.Drawing.Size(87, 20)
        Me.edNnr_Datascadini.TabIndex = 68
        Me.edNnr_Datascadini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'fmDataDecorrenza
        '
        Me.fmDataDecorrenza.AllowDrop = True
        Me.fmDataDecorrenza.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataDecorrenza.Appearance.Options.UseBackColor = True
        Me.fmDataDecorrenza.Controls.Add(Me.edNnr_Datadecfin)
        Me.fmDataDecorrenza.Controls.Add(Me.ckNnr_Datadec)
        Me.fmDataDecorrenza.Controls.Add(Me.lbNnr_Datadecfin)
        Me.fmDataDecorrenza.Controls.Add(Me.lbNnr_Datadecini)
        Me.fmDataDecorrenza.Controls.Add(Me.edNnr_Datadecini)
        Me.fmDataDecorrenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataDecorrenza.Location = New System.Drawing.Point(6, 170)
        Me.fmDataDecorrenza.Name = "fmDataDecorrenza"
        Me.fmDataDecorrenza.Size = New System.Drawing.Size(240, 55)
        Me.fmDataDecorrenza.TabIndex = 137
        '
        'edNnr_Datadecfin
        '
        Me.edNnr_Datadecfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Datadecfin.Location = New System.Drawing.Point(146, 23)
        Me.edNnr_Datadecfin.Name = "edNnr_Datadecfin"
        Me.edNnr_Datadecfin.NTSDbField = ""
        Me.edNnr_Datadecfin.NTSForzaVisZoom = False
        Me.edNnr_Datadecfin.NTSOldValue = ""
        Me.edNnr_Datadecfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Datadecfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Datadecfin.Properties.AutoHeight = False
        Me.edNnr_Datadecfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Datadecfin.Properties.MaxLength = 65536
        Me.edNnr_Datadecfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Datadecfin.Size = New System.Drawing.Size(87, 20)
        Me.edNnr_Datadecfin.TabIndex = 73
        Me.edNnr_Datadecfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'ckNnr_Datadec
        '
        Me.ckNnr_Datadec.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Datadec.Location = New System.Drawing.Point(5, 0)
        Me.ckNnr_Datadec.Name = "ckNnr_Datadec"
        Me.ckNnr_Datadec.NTSCheckValue = "S"
        Me.ckNnr_Datadec.NTSUnCheckValue = "N"
        Me.ckNnr_Datadec.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Datadec.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Datadec.Properties.AutoHeight = False
        Me.ckNnr_Datadec.Properties.Caption = "Data decorrenza: "
        Me.ckNnr_Datadec.Size = New System.Drawing.Size(116, 19)
        Me.ckNnr_Datadec.TabIndex = 72
        '
        'lbNnr_Datadecfin
        '
        Me.lbNnr_Datadecfin.AutoSize = True
        Me.lbNnr_Datadecfin.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Datadecfin.Location = New System.Drawing.Point(127, 26)
        Me.lbNnr_Datadecfin.Name = "lbNnr_Datadecfin"
        Me.lbNnr_Datadecfin.NTSDbField = ""
        Me.lbNnr_Datadecfin.Size = New System.Drawing.Size(13, 13)
        Me.lbNnr_Datadecfin.TabIndex = 71
        Me.lbNnr_Datadecfin.Text = "a"
        Me.lbNnr_Datadecfin.Tooltip = ""
        Me.lbNnr_Datadecfin.UseMnemonic = False
        '
        'lbNnr_Datadecini
        '
        Me.lbNnr_Datadecini.AutoSize = True
        Me.lbNnr_Datadecini.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Datadecini.Location = New System.Drawing.Point(8, 28)
        Me.lbNnr_Datadecini.Name = "lbNnr_Datadecini"
        Me.lbNnr_Datadecini.NTSDbField = ""
        Me.lbNnr_Datadecini.Size = New System.Drawing.Size(20, 13)
        Me.lbNnr_Datadecini.TabIndex = 70
        Me.lbNnr_Datadecini.Text = "Da"
        Me.lbNnr_Datadecini.Tooltip = ""
        Me.lbNnr_Datadecini.UseMnemonic = False
        '
        'edNnr_Datadecini
        '
        Me.edNnr_Datadecini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Datadecini.Location = New System.Drawing.Point(34, 25)
        Me.edNnr_Datadecini.Name = "edNnr_Datadecini"
        Me.edNnr_Datadecini.NTSDbField = ""
        Me.edNnr_Datadecini.NTSForzaVisZoom = False
        Me.edNnr_Datadecini.NTSOldValue = ""
        Me.edNnr_Datadecini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Datadecini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Datadecini.Properties.AutoHeight = False
        Me.edNnr_Datadecini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Datadecini.Properties.MaxLength = 65536
        Me.edNnr_Datadecini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Datadecini.Size = New System.Drawing.Size(87, 20)
        Me.edNnr_Datadecini.TabIndex = 68
        Me.edNnr_Datadecini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbXx_codcage2
        '
        Me.lbXx_codcage2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcage2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcage2.Location = New System.Drawing.Point(197, 144)
        Me.lbXx_codcage2.Name = "lbXx_codcage2"
        Me.lbXx_codcage2.NTSDbField = ""
        Me.lbXx_codcage2.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_codcage2.TabIndex = 119
        Me.lbXx_codcage2.Tooltip = ""
        Me.lbXx_codcage2.UseMnemonic = False
        '
        'lbXx_codcage
        '
        Me.lbXx_codcage.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcage.Location = New System.Drawing.Point(197, 118)
        Me.lbXx_codcage.Name = "lbXx_codcage"
        Me.lbXx_codcage.NTSDbField = ""
        Me.lbXx_codcage.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_codcage.TabIndex = 118
        Me.lbXx_codcage.Tooltip = ""
        Me.lbXx_codcage.UseMnemonic = False
        '
        'lbNnr_Codcage2
        '
        Me.lbNnr_Codcage2.AutoSize = True
        Me.lbNnr_Codcage2.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Codcage2.Location = New System.Drawing.Point(8, 147)
        Me.lbNnr_Codcage2.Name = "lbNnr_Codcage2"
        Me.lbNnr_Codcage2.NTSDbField = ""
        Me.lbNnr_Codcage2.Size = New System.Drawing.Size(102, 13)
        Me.lbNnr_Codcage2.TabIndex = 117
        Me.lbNnr_Codcage2.Text = "Agente 2 (0 = tutti)"
        Me.lbNnr_Codcage2.Tooltip = ""
        Me.lbNnr_Codcage2.UseMnemonic = False
        '
        'lbNnr_Codcage
        '
        Me.lbNnr_Codcage.AutoSize = True
        Me.lbNnr_Codcage.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Codcage.Location = New System.Drawing.Point(8, 121)
        Me.lbNnr_Codcage.Name = "lbNnr_Codcage"
        Me.lbNnr_Codcage.NTSDbField = ""
        Me.lbNnr_Codcage.Size = New System.Drawing.Size(102, 13)
        Me.lbNnr_Codcage.TabIndex = 116
        Me.lbNnr_Codcage.Text = "Agente 1 (0 = tutti)"
        Me.lbNnr_Codcage.Tooltip = ""
        Me.lbNnr_Codcage.UseMnemonic = False
        '
        'edNnr_Codcage2
        '
        Me.edNnr_Codcage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Codcage2.Location = New System.Drawing.Point(116, 144)
        Me.edNnr_Codcage2.Name = "edNnr_Codcage2"
        Me.edNnr_Codcage2.NTSDbField = ""
        Me.edNnr_Codcage2.NTSFormat = "0"
        Me.edNnr_Codcage2.NTSForzaVisZoom = False
        Me.edNnr_Codcage2.NTSOldValue = ""
        Me.edNnr_Codcage2.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_Codcage2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_Codcage2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Codcage2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Codcage2.Properties.AutoHeight = False
        Me.edNnr_Codcage2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Codcage2.Properties.MaxLength = 65536
        Me.edNnr_Codcage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Codcage2.Size = New System.Drawing.Size(75, 20)
        Me.edNnr_Codcage2.TabIndex = 115
        Me.edNnr_Codcage2.TextDec = CType(0, Long)
        Me.edNnr_Codcage2.TextInt = 0
        '
        'edNnr_Codcage
        '
        Me.edNnr_Codcage.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Codcage.Location = New System.Drawing.Point(116, 118)
        Me.edNnr_Codcage.Name = "edNnr_Codcage"
        Me.edNnr_Codcage.NTSDbField = ""
        Me.edNnr_Codcage.NTSFormat = "0"
        Me.edNnr_Codcage.NTSForzaVisZoom = False
        Me.edNnr_Codcage.NTSOldValue = ""
        Me.edNnr_Codcage.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_Codcage.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_Codcage.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Codcage.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Codcage.Properties.AutoHeight = False
        Me.edNnr_Codcage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Codcage.Properties.MaxLength = 65536
        Me.edNnr_Codcage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Codcage.Size = New System.Drawing.Size(75, 20)
        Me.edNnr_Codcage.TabIndex = 114
        Me.edNnr_Codcage.TextDec = CType(0, Long)
        Me.edNnr_Codcage.TextInt = 0
        '
        'fmPeriodoFatturazione
        '
        Me.fmPeriodoFatturazione.AllowDrop = True
        Me.fmPeriodoFatturazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPeriodoFatturazione.Appearance.Options.UseBackColor = True
        Me.fmPeriodoFatturazione.Controls.Add(Me.ckNnr_Periodfc5)
        Me.fmPeriodoFatturazione.Controls.Add(Me.ckNnr_Periodfc4)
        Me.fmPeriodoFatturazione.Controls.Add(Me.ckNnr_Periodfc3)
        Me.fmPeriodoFatturazione.Controls.Add(Me.ckNnr_Periodfc2)
        Me.fmPeriodoFatturazione.Controls.Add(Me.ckNnr_Periodfc1)
        Me.fmPeriodoFatturazione.Controls.Add(Me.ckNnr_Periodfc0)
    End Sub

#Disable Warning IDE1006
End Class
#Enable Warning IDE1006
