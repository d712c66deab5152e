Imports System.Math
Imports System.IO
Imports System.Drawing.Graphics
Imports System.Drawing.Bitmap
Imports System.Drawing.Printing.PageSettings


Imports BusinessEngine
Imports SytaVan.COSTANTI
Imports SytaVan.CLDCOSTANTI
Imports SytaVan.LIBRERIA


Partial Public Class FRMRMINVE
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart3()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMINVE))
      '
      'tb_opnomest
      '
      Me.tb_opnomest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
      Me.tb_opnomest.Name = "tb_opnomest"
      Me.tb_opnomest.NTSRepositoryComboBox = Nothing
      Me.tb_opnomest.NTSRepositoryItemCheck = Nothing
      Me.tb_opnomest.NTSRepositoryItemMemo = Nothing
      Me.tb_opnomest.NTSRepositoryItemText = Nothing
      Me.tb_opnomest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.tb_opnomest.OptionsFilter.AllowFilter = False
      Me.tb_opnomest.Visible = True
      Me.tb_opnomest.VisibleIndex = 3
      Me.tb_opnomest.Width = 70
      '
      'pnInve
      '
      Me.pnInve.AllowDrop = True
      Me.pnInve.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnInve.Appearance.Options.UseBackColor = True
      Me.pnInve.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnInve.Controls.Add(Me.cmdDxInve)
      Me.pnInve.Controls.Add(Me.cmdSxInve)
      Me.pnInve.Controls.Add(Me.cmdIndinve)
      Me.pnInve.Controls.Add(Me.cmdGiuInve)
      Me.pnInve.Controls.Add(Me.cmdSuInve)
      Me.pnInve.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnInve.Location = New System.Drawing.Point(246, 576)
      Me.pnInve.Name = "pnInve"
      Me.pnInve.NTSActiveTrasparency = True
      Me.pnInve.Size = New System.Drawing.Size(240, 46)
      Me.pnInve.TabIndex = 23
      Me.pnInve.Text = "Menu"
      '
      'cmdDxInve
      '
      Me.cmdDxInve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdDxInve.Image = CType(resources.GetObject("cmdDxInve.Image"), System.Drawing.Image)
      Me.cmdDxInve.ImagePath = ""
      Me.cmdDxInve.ImageText = ""
      Me.cmdDxInve.Location = New System.Drawing.Point(197, 3)
      Me.cmdDxInve.Name = "cmdDxInve"
      Me.cmdDxInve.NTSContextMenu = Nothing
      Me.cmdDxInve.Size = New System.Drawing.Size(40, 40)
      Me.cmdDxInve.TabIndex = 4
      '
      'cmdSxInve
      '
      Me.cmdSxInve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdSxInve.Image = CType(resources.GetObject("cmdSxInve.Image"), System.Drawing.Image)
      Me.cmdSxInve.ImagePath = ""
      Me.cmdSxInve.ImageText = ""
      Me.cmdSxInve.Location = New System.Drawing.Point(155, 3)
      Me.cmdSxInve.Name = "cmdSxInve"
      Me.cmdSxInve.NTSContextMenu = Nothing
      Me.cmdSxInve.Size = New System.Drawing.Size(40, 40)
      Me.cmdSxInve.TabIndex = 1
      '
      'cmdIndinve
      '
      Me.cmdIndinve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.cmdIndinve.Appearance.Options.UseTextOptions = True
      Me.cmdIndinve.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdIndinve.Image = CType(resources.GetObject("cmdIndinve.Image"), System.Drawing.Image)
      Me.cmdIndinve.ImagePath = ""
      Me.cmdIndinve.ImageText = ""
      Me.cmdIndinve.Location = New System.Drawing.Point(3, 3)
      Me.cmdIndinve.Name = "cmdIndinve"
      Me.cmdIndinve.NTSContextMenu = Nothing
      Me.cmdIndinve.Size = New System.Drawing.Size(60, 40)
      Me.cmdIndinve.TabIndex = 0
      '
      'cmdGiuInve
      '
      Me.cmdGiuInve.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.cmdGiuInve.Image = CType(resources.GetObject("cmdGiuInve.Image"), System.Drawing.Image)
      Me.cmdGiuInve.ImagePath = ""
      Me.cmdGiuInve.ImageText = ""
      Me.cmdGiuInve.Location = New System.Drawing.Point(110, 3)
      Me.cmdGiuInve.Name = "cmdGiuInve"
      Me.cmdGiuInve.NTSContextMenu = Nothing
      Me.cmdGiuInve.Size = New System.Drawing.Size(40, 40)
      Me.cmdGiuInve.TabIndex = 3
      '
      'cmdSuInve
      '
      Me.cmdSuInve.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.cmdSuInve.Image = CType(resources.GetObject("cmdSuInve.Image"), System.Drawing.Image)
      Me.cmdSuInve.ImagePath = ""
      Me.cmdSuInve.ImageText = ""
      Me.cmdSuInve.Location = New System.Drawing.Point(68, 3)
      Me.cmdSuInve.Name = "cmdSuInve"
      Me.cmdSuInve.NTSContextMenu = Nothing
      Me.cmdSuInve.Size = New System.Drawing.Size(40, 40)
      Me.cmdSuInve.TabIndex = 2
      '
      'cmdFullScreen
      '
      Me.cmdFullScreen.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.cmdFullScreen.Appearance.Options.UseTextOptions = True
      Me.cmdFullScreen.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdFullScreen.ImagePath = ""
      Me.cmdFullScreen.ImageText = ""
      Me.cmdFullScreen.Location = New System.Drawing.Point(111, 168)
      Me.cmdFullScreen.Name = "cmdFullScreen"
      Me.cmdFullScreen.NTSContextMenu = Nothing
      Me.cmdFullScreen.Size = New System.Drawing.Size(60, 40)
      Me.cmdFullScreen.TabIndex = 16
      Me.cmdFullScreen.Text = "Immagine grande"
      '
      'cmdEticArti
      '
      Me.cmdEticArti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdEticArti.Appearance.Options.UseTextOptions = True
      Me.cmdEticArti.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdEticArti.ImagePath = ""
      Me.cmdEticArti.ImageText = ""
      Me.cmdEticArti.Location = New System.Drawing.Point(177, 168)
      Me.cmdEticArti.Name = "cmdEticArti"
      Me.cmdEticArti.NTSContextMenu = Nothing
      Me.cmdEticArti.Size = New System.Drawing.Size(60, 40)
      Me.cmdEticArti.TabIndex = 15
      Me.cmdEticArti.Text = "Etichetta articolo"
      '
      'cmdIndinfo
      '
      Me.cmdIndinfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.cmdIndinfo.Appearance.Options.UseTextOptions = True
      Me.cmdIndinfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdIndinfo.Image = CType(resources.GetObject("cmdIndinfo.Image"), System.Drawing.Image)
      Me.cmdIndinfo.ImagePath = ""
      Me.cmdIndinfo.ImageText = ""
      Me.cmdIndinfo.Location = New System.Drawing.Point(3, 168)
      Me.cmdIndinfo.Name = "cmdIndinfo"
      Me.cmdIndinfo.NTSContextMenu = Nothing
      Me.cmdIndinfo.Size = New System.Drawing.Size(60, 40)
      Me.cmdIndinfo.TabIndex = 10
      '
      'cmdEsistenza
      '
      Me.cmdEsistenza.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.cmdEsistenza.Appearance.Options.UseTextOptions = True
      Me.cmdEsistenza.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdEsistenza.ImagePath = ""
      Me.cmdEsistenza.ImageText = ""
      Me.cmdEsistenza.Location = New System.Drawing.Point(63, 2)
      Me.cmdEsistenza.Name = "cmdEsistenza"
      Me.cmdEsistenza.NTSContextMenu = Nothing
      Me.cmdEsistenza.Size = New System.Drawing.Size(55, 34)
      Me.cmdEsistenza.TabIndex = 12
      Me.cmdEsistenza.Text = "Esistenza articolo"
      '
      'cmdBarcode
      '
      Me.cmdBarcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdBarcode.Appearance.Options.UseTextOptions = True
      Me.cmdBarcode.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdBarcode.ImagePath = ""
      Me.cmdBarcode.ImageText = ""
      Me.cmdBarcode.Location = New System.Drawing.Point(182, 2)
      Me.cmdBarcode.Name = "cmdBarcode"
      Me.cmdBarcode.NTSContextMenu = Nothing
      Me.cmdBarcode.Size = New System.Drawing.Size(55, 34)
      Me.cmdBarcode.TabIndex = 13
      Me.cmdBarcode.Text = "Visualiz. Barcode"
      '
      'cmdEsisubic
      '
      Me.cmdEsisubic.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.cmdEsisubic.Appearance.Options.UseTextOptions = True
      Me.cmdEsisubic.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdEsisubic.ImagePath = ""
      Me.cmdEsisubic.ImageText = ""
      Me.cmdEsisubic.Location = New System.Drawing.Point(122, 2)
      Me.cmdEsisubic.Name = "cmdEsisubic"
      Me.cmdEsisubic.NTSContextMenu = Nothing
      Me.cmdEsisubic.Size = New System.Drawing.Size(55, 34)
      Me.cmdEsisubic.TabIndex = 11
      Me.cmdEsisubic.Text = "Esistenza x ubicaz."
      '
      'pnInformazioni
      '
      Me.pnInformazioni.AllowDrop = True
      Me.pnInformazioni.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnInformazioni.Appearance.Options.UseBackColor = True
      Me.pnInformazioni.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnInformazioni.Controls.Add(Me.lbDettaglioArtico)
      Me.pnInformazioni.Controls.Add(Me.cmdBarcode)
      Me.pnInformazioni.Controls.Add(Me.cmdEsisubic)
      Me.pnInformazioni.Controls.Add(Me.lbBarcode)
      Me.pnInformazioni.Controls.Add(Me.cmdEsistenza)
      Me.pnInformazioni.Controls.Add(Me.lbUbicart)
      Me.pnInformazioni.Controls.Add(Me.lbEsistArt)
      Me.pnInformazioni.Controls.Add(Me.cmdInfoArticolo)
      Me.pnInformazioni.Controls.Add(Me.lbInfo)
      Me.pnInformazioni.Controls.Add(Me.lbInfoArt)
      Me.pnInformazioni.Controls.Add(Me.pnDettArt)
      Me.pnInformazioni.Controls.Add(Me.edArtiDett)
      Me.pnInformazioni.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnInformazioni.Enabled = False
      Me.pnInformazioni.Location = New System.Drawing.Point(492, 272)
      Me.pnInformazioni.Name = "pnInformazioni"
      Me.pnInformazioni.NTSActiveTrasparency = True
      Me.pnInformazioni.Size = New System.Drawing.Size(240, 270)
      Me.pnInformazioni.TabIndex = 28
      Me.pnInformazioni.Text = "Informazioni"
      Me.pnInformazioni.Visible = False
      '
      'lbDettaglioArtico
      '
      Me.lbDettaglioArtico.AutoSize = True
      Me.lbDettaglioArtico.BackColor = System.Drawing.Color.Transparent
      Me.lbDettaglioArtico.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lbDettaglioArtico.Location = New System.Drawing.Point(139, 40)
      Me.lbDettaglioArtico.Name = "lbDettaglioArtico"
      Me.lbDettaglioArtico.NTSDbField = ""
      Me.lbDettaglioArtico.Size = New System.Drawing.Size(51, 16)
      Me.lbDettaglioArtico.TabIndex = 40
      Me.lbDettaglioArtico.Text = "Articolo"
      Me.lbDettaglioArtico.Tooltip = ""
      Me.lbDettaglioArtico.UseMnemonic = False
      '
      'lbBarcode
      '
      Me.lbBarcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lbBarcode.BackColor = System.Drawing.Color.Transparent
      Me.lbBarcode.Location = New System.Drawing.Point(181, 1)
      Me.lbBarcode.Name = "lbBarcode"
      Me.lbBarcode.NTSDbField = ""
      Me.lbBarcode.Size = New System.Drawing.Size(57, 36)
      Me.lbBarcode.TabIndex = 39
      Me.lbBarcode.Tooltip = ""
      Me.lbBarcode.UseMnemonic = False
      '
      'lbUbicart
      '
      Me.lbUbicart.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.lbUbicart.BackColor = System.Drawing.Color.Transparent
      Me.lbUbicart.Location = New System.Drawing.Point(121, 1)
      Me.lbUbicart.Name = "lbUbicart"
      Me.lbUbicart.NTSDbField = ""
      Me.lbUbicart.Size = New System.Drawing.Size(57, 36)
      Me.lbUbicart.TabIndex = 38
      Me.lbUbicart.Tooltip = ""
      Me.lbUbicart.UseMnemonic = False
      '
      'lbEsistArt
      '
      Me.lbEsistArt.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.lbEsistArt.BackColor = System.Drawing.Color.Transparent
      Me.lbEsistArt.Location = New System.Drawing.Point(62, 1)
      Me.lbEsistArt.Name = "lbEsistArt"
      Me.lbEsistArt.NTSDbField = ""
      Me.lbEsistArt.Size = New System.Drawing.Size(57, 36)
      Me.lbEsistArt.TabIndex = 37
      Me.lbEsistArt.Tooltip = ""
      Me.lbEsistArt.UseMnemonic = False
      '
      'cmdInfoArticolo
      '
      Me.cmdInfoArticolo.Appearance.BorderColor = System.Drawing.Color.Red
      Me.cmdInfoArticolo.Appearance.ForeColor = System.Drawing.Color.Black
      Me.cmdInfoArticolo.Appearance.Options.UseBorderColor = True
      Me.cmdInfoArticolo.Appearance.Options.UseForeColor = True
      Me.cmdInfoArticolo.Appearance.Options.UseTextOptions = True
      Me.cmdInfoArticolo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdInfoArticolo.ImagePath = ""
      Me.cmdInfoArticolo.ImageText = ""
      Me.cmdInfoArticolo.Location = New System.Drawing.Point(3, 2)
      Me.cmdInfoArticolo.Name = "cmdInfoArticolo"
      Me.cmdInfoArticolo.NTSContextMenu = Nothing
      Me.cmdInfoArticolo.Size = New System.Drawing.Size(55, 34)
      Me.cmdInfoArticolo.TabIndex = 19
      Me.cmdInfoArticolo.Text = "Scheda articolo"
      '
      'lbInfo
      '
      Me.lbInfo.BackColor = System.Drawing.Color.Transparent
      Me.lbInfo.Location = New System.Drawing.Point(2, 1)
      Me.lbInfo.Name = "lbInfo"
      Me.lbInfo.NTSDbField = ""
      Me.lbInfo.Size = New System.Drawing.Size(57, 36)
      Me.lbInfo.TabIndex = 36
      Me.lbInfo.Tooltip = ""
      Me.lbInfo.UseMnemonic = False
      '
      'lbInfoArt
      '
      Me.lbInfoArt.AutoSize = True
      Me.lbInfoArt.BackColor = System.Drawing.Color.Transparent
      Me.lbInfoArt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lbInfoArt.Location = New System.Drawing.Point(82, 40)
      Me.lbInfoArt.Name = "lbInfoArt"
      Me.lbInfoArt.NTSDbField = ""
      Me.lbInfoArt.Size = New System.Drawing.Size(51, 16)
      Me.lbInfoArt.TabIndex = 35
      Me.lbInfoArt.Text = "Articolo"
      Me.lbInfoArt.Tooltip = ""
      Me.lbInfoArt.UseMnemonic = False
      '
      'pnDettArt
      '
      Me.pnDettArt.AllowDrop = True
      Me.pnDettArt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.pnDettArt.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnDettArt.Appearance.Options.UseBackColor = True
      Me.pnDettArt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnDettArt.Controls.Add(Me.pnImgArti)
      Me.pnDettArt.Controls.Add(Me.cmdEticArti)
      Me.pnDettArt.Controls.Add(Me.cmdFullScreen)
      Me.pnDettArt.Controls.Add(Me.lbDesart)
      Me.pnDettArt.Controls.Add(Me.cmdIndinfo)
      Me.pnDettArt.Controls.Add(Me.lbDispoNetta)
      Me.pnDettArt.Controls.Add(Me.lbDispo)
      Me.pnDettArt.Controls.Add(Me.lbEsist)
      Me.pnDettArt.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnDettArt.Location = New System.Drawing.Point(0, 60)
      Me.pnDettArt.Name = "pnDettArt"
      Me.pnDettArt.NTSActiveTrasparency = True
      Me.pnDettArt.Size = New System.Drawing.Size(240, 210)
      Me.pnDettArt.TabIndex = 30
      Me.pnDettArt.Text = "SolnonexPanel1"
      '
      'pnImgArti
      '
      Me.pnImgArti.AllowDrop = True
      Me.pnImgArti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.pnImgArti.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnImgArti.Appearance.Options.UseBackColor = True
      Me.pnImgArti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnImgArti.Controls.Add(Me.imArtico)
      Me.pnImgArti.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnImgArti.Location = New System.Drawing.Point(0, 46)
      Me.pnImgArti.Name = "pnImgArti"
      Me.pnImgArti.NTSActiveTrasparency = True
      Me.pnImgArti.Size = New System.Drawing.Size(240, 119)
      Me.pnImgArti.TabIndex = 34
      Me.pnImgArti.Text = "SolnonexPanel2"
      '
      'imArtico
      '
      Me.imArtico.AllowDrop = True
      Me.imArtico.Cursor = System.Windows.Forms.Cursors.Default
      Me.imArtico.Location = New System.Drawing.Point(0, 0)
      Me.imArtico.Name = "imArtico"
      Me.imArtico.NTSContextMenu = Nothing
      Me.imArtico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.imArtico.Properties.Appearance.Options.UseBackColor = True
      Me.imArtico.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.imArtico.Properties.ShowMenu = False
      Me.imArtico.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
      Me.imArtico.Size = New System.Drawing.Size(240, 119)
      Me.imArtico.TabIndex = 2
      '
      'lbDesart
      '
      Me.lbDesart.AutoSize = True
      Me.lbDesart.BackColor = System.Drawing.Color.Transparent
      Me.lbDesart.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lbDesart.Location = New System.Drawing.Point(3, 1)
      Me.lbDesart.Name = "lbDesart"
      Me.lbDesart.NTSDbField = ""
      Me.lbDesart.Size = New System.Drawing.Size(112, 14)
      Me.lbDesart.TabIndex = 31
      Me.lbDesart.Text = "Descrizione Articolo"
      Me.lbDesart.Tooltip = ""
      Me.lbDesart.UseMnemonic = False
      '
      'lbDispoNetta
      '
      Me.lbDispoNetta.AutoSize = True
      Me.lbDispoNetta.BackColor = System.Drawing.Color.Transparent
      Me.lbDispoNetta.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lbDispoNetta.Location = New System.Drawing.Point(116, 30)
      Me.lbDispoNetta.Name = "lbDispoNetta"
      Me.lbDispoNetta.NTSDbField = ""
      Me.lbDispoNetta.Size = New System.Drawing.Size(38, 14)
      Me.lbDispoNetta.TabIndex = 33
      Me.lbDispoNetta.Text = "Netta"
      Me.lbDispoNetta.Tooltip = ""
      Me.lbDispoNetta.UseMnemonic = False
      '
      'lbDispo
      '
      Me.lbDispo.AutoSize = True
      Me.lbDispo.BackColor = System.Drawing.Color.Transparent
      Me.lbDispo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lbDispo.Location = New System.Drawing.Point(3, 29)
      Me.lbDispo.Name = "lbDispo"
      Me.lbDispo.NTSDbField = ""
      Me.lbDispo.Size = New System.Drawing.Size(43, 16)
      Me.lbDispo.TabIndex = 32
      Me.lbDispo.Text = "Dispo."
      Me.lbDispo.Tooltip = ""
      Me.lbDispo.UseMnemonic = False
      '
      'lbEsist
      '
      Me.lbEsist.AutoSize = True
      Me.lbEsist.BackColor = System.Drawing.Color.Transparent
      Me.lbEsist.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lbEsist.Location = New System.Drawing.Point(3, 16)
      Me.lbEsist.Name = "lbEsist"
      Me.lbEsist.NTSDbField = ""
      Me.lbEsist.Size = New System.Drawing.Size(56, 14)
      Me.lbEsist.TabIndex = 31
      Me.lbEsist.Text = "Esistenza"
      Me.lbEsist.Tooltip = ""
      Me.lbEsist.UseMnemonic = False
      '
      'edArtiDett
      '
      Me.edArtiDett.Cursor = System.Windows.Forms.Cursors.SizeNWSE
      Me.edArtiDett.Location = New System.Drawing.Point(4, 37)
      Me.edArtiDett.Name = "edArtiDett"
      Me.edArtiDett.NTSDbField = ""
      Me.edArtiDett.NTSForzaVisZoom = False
      Me.edArtiDett.NTSOldValue = ""
      Me.edArtiDett.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.edArtiDett.Properties.Appearance.Options.UseFont = True
      Me.edArtiDett.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edArtiDett.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edArtiDett.Properties.AutoHeight = False
      Me.edArtiDett.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edArtiDett.Properties.MaxLength = 65536
      Me.edArtiDett.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edArtiDett.Size = New System.Drawing.Size(76, 22)
      Me.edArtiDett.TabIndex = 20
      '
      'cmdDxInfo
      '
      Me.cmdDxInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdDxInfo.Image = CType(resources.GetObject("cmdDxInfo.Image"), System.Drawing.Image)
      Me.cmdDxInfo.ImagePath = ""
      Me.cmdDxInfo.ImageText = ""
      Me.cmdDxInfo.Location = New System.Drawing.Point(197, 168)
      Me.cmdDxInfo.Name = "cmdDxInfo"
      Me.cmdDxInfo.NTSContextMenu = Nothing
      Me.cmdDxInfo.Size = New System.Drawing.Size(40, 40)
      Me.cmdDxInfo.TabIndex = 15
      '
      'cmdSxInfo
      '
      Me.cmdSxInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdSxInfo.Image = CType(resources.GetObject("cmdSxInfo.Image"), System.Drawing.Image)
      Me.cmdSxInfo.ImagePath = ""
      Me.cmdSxInfo.ImageText = ""
      Me.cmdSxInfo.Location = New System.Drawing.Point(155, 168)
      Me.cmdSxInfo.Name = "cmdSxInfo"
      Me.cmdSxInfo.NTSContextMenu = Nothing
      Me.cmdSxInfo.Size = New System.Drawing.Size(40, 40)
      Me.cmdSxInfo.TabIndex = 15
      '
      'cmdSuInfo
      '
      Me.cmdSuInfo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.cmdSuInfo.Image = CType(resources.GetObject("cmdSuInfo.Image"), System.Drawing.Image)
      Me.cmdSuInfo.ImagePath = ""
      Me.cmdSuInfo.ImageText = ""
      Me.cmdSuInfo.Location = New System.Drawing.Point(68, 168)
      Me.cmdSuInfo.Name = "cmdSuInfo"
      Me.cmdSuInfo.NTSContextMenu = Nothing
      Me.cmdSuInfo.Size = New System.Drawing.Size(40, 40)
      Me.cmdSuInfo.TabIndex = 8
      '
      'grInfo
      '
      Me.grInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.grInfo.EmbeddedNavigator.Name = ""
      Me.grInfo.Location = New System.Drawing.Point(3, 3)
      Me.grInfo.MainView = Me.grvInfo
      Me.grInfo.Name = "grInfo"
      Me.grInfo.Size = New System.Drawing.Size(234, 163)
      Me.grInfo.TabIndex = 7
      Me.grInfo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvInfo})
      '
      'grvInfo
      '
      Me.grvInfo.ActiveFilterEnabled = False
      Me.grvInfo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_maga, Me.xx_ubicaz, Me.xx_barcode, Me.xx_quant})
      Me.grvInfo.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
      Me.grvInfo.Enabled = False
      Me.grvInfo.GridControl = Me.grInfo
      Me.grvInfo.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
      Me.grvInfo.MinRowHeight = 14
      Me.grvInfo.Name = "grvInfo"
      Me.grvInfo.NTSAllowDelete = True
      Me.grvInfo.NTSAllowInsert = True
      Me.grvInfo.NTSAllowUpdate = True
      Me.grvInfo.NTSMenuContext = Nothing
      Me.grvInfo.OptionsBehavior.Editable = False
      Me.grvInfo.OptionsCustomization.AllowRowSizing = True
      Me.grvInfo.OptionsFilter.AllowFilterEditor = False
      Me.grvInfo.OptionsNavigation.EnterMoveNextColumn = True
      Me.grvInfo.OptionsNavigation.UseTabKey = False
      Me.grvInfo.OptionsSelection.EnableAppearanceFocusedRow = False
      Me.grvInfo.OptionsView.ColumnAutoWidth = False
      Me.grvInfo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
      Me.grvInfo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
      Me.grvInfo.OptionsView.ShowGroupPanel = False
      Me.grvInfo.OptionsView.ShowIndicator = False
      Me.grvInfo.RowHeight = 14
      '
      'xx_maga
      '
      Me.xx_maga.AppearanceCell.Options.UseBackColor = True
      Me.xx_maga.AppearanceCell.Options.UseTextOptions = True
      Me.xx_maga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.xx_maga.Caption = "Mag."
      Me.xx_maga.Enabled = True
      Me.xx_maga.FieldName = "xx_maga"
      Me.xx_maga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
      Me.xx_maga.Name = "xx_maga"
      Me.xx_maga.NTSRepositoryComboBox = Nothing
      Me.xx_maga.NTSRepositoryItemCheck = Nothing
      Me.xx_maga.NTSRepositoryItemMemo = Nothing
      Me.xx_maga.NTSRepositoryItemText = Nothing
      Me.xx_maga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.xx_maga.OptionsFilter.AllowFilter = False
      Me.xx_maga.Visible = True
      Me.xx_maga.VisibleIndex = 0
      Me.xx_maga.Width = 60
      '
      'xx_ubicaz
      '
      Me.xx_ubicaz.AppearanceCell.Options.UseBackColor = True
      Me.xx_ubicaz.AppearanceCell.Options.UseTextOptions = True
      Me.xx_ubicaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.xx_ubicaz.Caption = "Ubic."
      Me.xx_ubicaz.Enabled = True
      Me.xx_ubicaz.FieldName = "xx_ubicaz"
      Me.xx_ubicaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
      Me.xx_ubicaz.Name = "xx_ubicaz"
      Me.xx_ubicaz.NTSRepositoryComboBox = Nothing
      Me.xx_ubicaz.NTSRepositoryItemCheck = Nothing
      Me.xx_ubicaz.NTSRepositoryItemMemo = Nothing
      Me.xx_ubicaz.NTSRepositoryItemText = Nothing
      Me.xx_ubicaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.xx_ubicaz.OptionsFilter.AllowFilter = False
      Me.xx_ubicaz.Visible = True
      Me.xx_ubicaz.VisibleIndex = 1
      Me.xx_ubicaz.Width = 60
      '
      'xx_barcode
      '
      Me.xx_barcode.AppearanceCell.Options.UseBackColor = True
      Me.xx_barcode.AppearanceCell.Options.UseTextOptions = True
      Me.xx_barcode.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.xx_barcode.Caption = "Barcode"
      Me.xx_barcode.Enabled = True
      Me.xx_barcode.FieldName = "xx_barcode"
      Me.xx_barcode.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
      Me.xx_barcode.Name = "xx_barcode"
      Me.xx_barcode.NTSRepositoryComboBox = Nothing
      Me.xx_barcode.NTSRepositoryItemCheck = Nothing
      Me.xx_barcode.NTSRepositoryItemMemo = Nothing
      Me.xx_barcode.NTSRepositoryItemText = Nothing
      Me.xx_barcode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.xx_barcode.OptionsFilter.AllowFilter = False
      Me.xx_barcode.Visible = True
      Me.xx_barcode.VisibleIndex = 2
      Me.xx_barcode.Width = 60
      '
      'xx_quant
      '
      Me.xx_quant.AppearanceCell.Options.UseBackColor = True
      Me.xx_quant.AppearanceCell.Options.UseTextOptions = True
      Me.xx_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.xx_quant.Caption = "Qtà"
      Me.xx_quant.Enabled = True
      Me.xx_quant.FieldName = "xx_quant"
      Me.xx_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
      Me.xx_quant.Name = "xx_quant"
      Me.xx_quant.NTSRepositoryComboBox = Nothing
      Me.xx_quant.NTSRepositoryItemCheck = Nothing
      Me.xx_quant.NTSRepositoryItemMemo = Nothing
      Me.xx_quant.NTSRepositoryItemText = Nothing
      Me.xx_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.xx_quant.OptionsFilter.AllowFilter = False
      Me.xx_quant.Visible = True
      Me.xx_quant.VisibleIndex = 3
      Me.xx_quant.Width = 60
      '
      'cmdGiuInfo
      '
      Me.cmdGiuInfo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.cmdGiuInfo.Image = CType(resources.GetObject("cmdGiuInfo.Image"), System.Drawing.Image)
      Me.cmdGiuInfo.ImagePath = ""
      Me.cmdGiuInfo.ImageText = ""
      Me.cmdGiuInfo.Location = New System.Drawing.Point(110, 168)
      Me.cmdGiuInfo.Name = "cmdGiuInfo"
      Me.cmdGiuInfo.NTSContextMenu = Nothing
      Me.cmdGiuInfo.Size = New System.Drawing.Size(40, 40)
      Me.cmdGiuInfo.TabIndex = 9
      '
      'cmdAnnullaInfo
      '
      Me.cmdAnnullaInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.cmdAnnullaInfo.Appearance.Options.UseTextOptions = True
      Me.cmdAnnullaInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdAnnullaInfo.Image = CType(resources.GetObject("cmdAnnullaInfo.Image"), System.Drawing.Image)
      Me.cmdAnnullaInfo.ImagePath = ""
      Me.cmdAnnullaInfo.ImageText = ""
      Me.cmdAnnullaInfo.Location = New System.Drawing.Point(3, 168)
      Me.cmdAnnullaInfo.Name = "cmdAnnullaInfo"
      Me.cmdAnnullaInfo.NTSContextMenu = Nothing
      Me.cmdAnnullaInfo.Size = New System.Drawing.Size(60, 40)
      Me.cmdAnnullaInfo.TabIndex = 4
      '
      'pnStrum
      '
      Me.pnStrum.AllowDrop = True
      Me.pnStrum.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnStrum.Appearance.Options.UseBackColor = True
      Me.pnStrum.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnStrum.Controls.Add(Me.cmdCancRiga)
      Me.pnStrum.Controls.Add(Me.cmdIndstrum)
      Me.pnStrum.Controls.Add(Me.cmdSpezza)
      Me.pnStrum.Controls.Add(Me.cmdCancTutto)
      Me.pnStrum.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnStrum.Location = New System.Drawing.Point(246, 628)
      Me.pnStrum.Name = "pnStrum"
      Me.pnStrum.NTSActiveTrasparency = True
      Me.pnStrum.Size = New System.Drawing.Size(240, 47)
      Me.pnStrum.TabIndex = 28
      Me.pnStrum.Text = "Informazioni"
      Me.pnStrum.Visible = False
      '
      'cmdCancRiga
      '
      Me.cmdCancRiga.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdCancRiga.Appearance.Options.UseTextOptions = True
      Me.cmdCancRiga.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdCancRiga.ImagePath = ""
      Me.cmdCancRiga.ImageText = ""
      Me.cmdCancRiga.Location = New System.Drawing.Point(125, 4)
      Me.cmdCancRiga.Name = "cmdCancRiga"
      Me.cmdCancRiga.NTSContextMenu = Nothing
      Me.cmdCancRiga.Size = New System.Drawing.Size(55, 40)
      Me.cmdCancRiga.TabIndex = 13
      Me.cmdCancRiga.Text = "Cancella Riga"
      '
      'cmdIndstrum
      '
      Me.cmdIndstrum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.cmdIndstrum.Appearance.Options.UseTextOptions = True
      Me.cmdIndstrum.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdIndstrum.Image = CType(resources.GetObject("cmdIndstrum.Image"), System.Drawing.Image)
      Me.cmdIndstrum.ImagePath = ""
      Me.cmdIndstrum.ImageText = ""
      Me.cmdIndstrum.Location = New System.Drawing.Point(3, 4)
      Me.cmdIndstrum.Name = "cmdIndstrum"
      Me.cmdIndstrum.NTSContextMenu = Nothing
      Me.cmdIndstrum.Size = New System.Drawing.Size(60, 40)
      Me.cmdIndstrum.TabIndex = 10
      '
      'cmdSpezza
      '
      Me.cmdSpezza.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.cmdSpezza.Appearance.Options.UseTextOptions = True
      Me.cmdSpezza.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdSpezza.ImagePath = ""
      Me.cmdSpezza.ImageText = ""
      Me.cmdSpezza.Location = New System.Drawing.Point(68, 4)
      Me.cmdSpezza.Name = "cmdSpezza"
      Me.cmdSpezza.NTSContextMenu = Nothing
      Me.cmdSpezza.Size = New System.Drawing.Size(55, 40)
      Me.cmdSpezza.TabIndex = 12
      Me.cmdSpezza.Text = "Spezza Riga"
      '
      'cmdCancTutto
      '
      Me.cmdCancTutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdCancTutto.Appearance.Options.UseTextOptions = True
      Me.cmdCancTutto.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdCancTutto.ImagePath = ""
      Me.cmdCancTutto.ImageText = ""
      Me.cmdCancTutto.Location = New System.Drawing.Point(182, 4)
      Me.cmdCancTutto.Name = "cmdCancTutto"
      Me.cmdCancTutto.NTSContextMenu = Nothing
      Me.cmdCancTutto.Size = New System.Drawing.Size(55, 40)
      Me.cmdCancTutto.TabIndex = 11
      Me.cmdCancTutto.Text = "Cancella Tutto"
      '
      'ckBestfit
      '
      Me.ckBestfit.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.ckBestfit.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckBestfit.EditValue = True
      Me.ckBestfit.Location = New System.Drawing.Point(6, 197)
      Me.ckBestfit.Name = "ckBestfit"
      Me.ckBestfit.NTSCheckValue = "S"
      Me.ckBestfit.NTSUnCheckValue = "N"
      Me.ckBestfit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckBestfit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ckBestfit.Properties.Appearance.Options.UseBackColor = True
      Me.ckBestfit.Properties.Appearance.Options.UseFont = True
      Me.ckBestfit.Properties.AutoHeight = False
      Me.ckBestfit.Properties.Caption = "Dimensione automatica col."
      Me.ckBestfit.Size = New System.Drawing.Size(223, 24)
      Me.ckBestfit.TabIndex = 7
      '
      'cmdCompleta
      '
      Me.cmdCompleta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdCompleta.Appearance.Options.UseTextOptions = True
      Me.cmdCompleta.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.cmdCompleta.ImagePath = ""
      Me.cmdCompleta.ImageText = ""
      Me.cmdCompleta.Location = New System.Drawing.Point(172, 3)
      Me.cmdCompleta.Name = "cmdCompleta"
      Me.cmdCompleta.NTSContextMenu = Nothing
      Me.cmdCompleta.Size = New System.Drawing.Size(65, 40)
      Me.cmdCompleta.TabIndex = 6
      Me.cmdCompleta.Text = "Completa"
      '
      'pnOpz
      '
      Me.pnOpz.AllowDrop = True
      Me.pnOpz.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnOpz.Appearance.Options.UseBackColor = True
      Me.pnOpz.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnOpz.Controls.Add(Me.ckGenera)
      Me.pnOpz.Controls.Add(Me.ckChiediQta)
      Me.pnOpz.Controls.Add(Me.cmdIndOpz)
      Me.pnOpz.Controls.Add(Me.cmdCancella)
      Me.pnOpz.Controls.Add(Me.cmdSospendi)
      Me.pnOpz.Controls.Add(Me.ckAggiungi)
      Me.pnOpz.Controls.Add(Me.edBarcode)
      Me.pnOpz.Controls.Add(Me.cmdCompleta)
      Me.pnOpz.Controls.Add(Me.ckBestfit)
      Me.pnOpz.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnOpz.Location = New System.Drawing.Point(738, 0)
      Me.pnOpz.Name = "pnOpz"
      Me.pnOpz.NTSActiveTrasparency = True
      Me.pnOpz.Size = New System.Drawing.Size(240, 270)
      Me.pnOpz.TabIndex = 24
      Me.pnOpz.Text = "Piede"
      '
      'ckGenera
      '
      Me.ckGenera.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.ckGenera.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckGenera.Location = New System.Drawing.Point(6, 135)
      Me.ckGenera.Name = "ckGenera"
      Me.ckGenera.NTSCheckValue = "S"
      Me.ckGenera.NTSUnCheckValue = "N"
      Me.ckGenera.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckGenera.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ckGenera.Properties.Appearance.Options.UseBackColor = True
      Me.ckGenera.Properties.Appearance.Options.UseFont = True
      Me.ckGenera.Properties.AutoHeight = False
      Me.ckGenera.Properties.Caption = "Genera File (solo art./qta)"
      Me.ckGenera.Size = New System.Drawing.Size(223, 24)
      Me.ckGenera.TabIndex = 15
      '
      'ckChiediQta
      '
      Me.ckChiediQta.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.ckChiediQta.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckChiediQta.EditValue = True
      Me.ckChiediQta.Location = New System.Drawing.Point(6, 79)
      Me.ckChiediQta.Name = "ckChiediQta"
      Me.ckChiediQta.NTSCheckValue = "S"
      Me.ckChiediQta.NTSUnCheckValue = "N"
      Me.ckChiediQta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      End Sub

End Class
