Partial Class FRMRMINVE
    Inherits FRM__CHIL

#Region "Codice generato da Progettazione Windows Form"

    'Richiesto da Progettazione Windows Form
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMINVE))
        Me.ckChiediQta.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckChiediQta.Properties.Appearance.Options.UseBackColor = True
        Me.ckChiediQta.Properties.Appearance.Options.UseFont = True
        Me.ckChiediQta.Properties.AutoHeight = False
        Me.ckChiediQta.Properties.Caption = "Chiedi quantità"
        Me.ckChiediQta.Size = New System.Drawing.Size(223, 24)
        Me.ckChiediQta.TabIndex = 14
        Me.cmdIndOpz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdIndOpz.Appearance.Options.UseTextOptions = True
        Me.cmdIndOpz.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdIndOpz.Image = CType(resources.GetObject("cmdIndOpz.Image"), System.Drawing.Image)
        Me.cmdIndOpz.ImagePath = ""
        Me.cmdIndOpz.ImageText = ""
        Me.cmdIndOpz.Location = New System.Drawing.Point(3, 227)
        Me.cmdIndOpz.Name = "cmdIndOpz"
        Me.cmdIndOpz.NTSContextMenu = Nothing
        Me.cmdIndOpz.Size = New System.Drawing.Size(65, 40)
        Me.cmdIndOpz.TabIndex = 13
        Me.cmdCancella.Appearance.Options.UseTextOptions = True
        Me.cmdCancella.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdCancella.ImagePath = ""
        Me.cmdCancella.ImageText = ""
        Me.cmdCancella.Location = New System.Drawing.Point(3, 3)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.NTSContextMenu = Nothing
        Me.cmdCancella.Size = New System.Drawing.Size(65, 40)
        Me.cmdCancella.TabIndex = 12
        Me.cmdCancella.Text = "Cancella"
        Me.cmdSospendi.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSospendi.Appearance.Options.UseTextOptions = True
        Me.cmdSospendi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdSospendi.ImagePath = ""
        Me.cmdSospendi.ImageText = ""
        Me.cmdSospendi.Location = New System.Drawing.Point(87, 3)
        Me.cmdSospendi.Name = "cmdSospendi"
        Me.cmdSospendi.NTSContextMenu = Nothing
        Me.cmdSospendi.Size = New System.Drawing.Size(65, 40)
        Me.cmdSospendi.TabIndex = 11
        Me.cmdSospendi.Text = "Sospendi"
        Me.ckAggiungi.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckAggiungi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggiungi.EditValue = True
        Me.ckAggiungi.Location = New System.Drawing.Point(6, 49)
        Me.ckAggiungi.Name = "ckAggiungi"
        Me.ckAggiungi.NTSCheckValue = "S"
        Me.ckAggiungi.NTSUnCheckValue = "N"
        Me.ckAggiungi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggiungi.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckAggiungi.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggiungi.Properties.Appearance.Options.UseFont = True
        Me.ckAggiungi.Properties.AutoHeight = False
        Me.ckAggiungi.Properties.Caption = "Aggiungi a righe esistenti"
        Me.ckAggiungi.Size = New System.Drawing.Size(223, 24)
        Me.ckAggiungi.TabIndex = 10
        Me.edBarcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edBarcode.Appearance.Options.UseTextOptions = True
        Me.edBarcode.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.edBarcode.ImagePath = ""
        Me.edBarcode.ImageText = ""
        Me.edBarcode.Location = New System.Drawing.Point(172, 227)
        Me.edBarcode.Name = "edBarcode"
        Me.edBarcode.NTSContextMenu = Nothing
        Me.edBarcode.Size = New System.Drawing.Size(65, 40)
        Me.edBarcode.TabIndex = 9
        Me.edBarcode.Text = "Memorizza Barcode"
        Me.pnNuovo.AllowDrop = True
        Me.pnNuovo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNuovo.Appearance.Options.UseBackColor = True
        Me.pnNuovo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNuovo.Controls.Add(Me.cmdCancTitolo)
        Me.pnNuovo.Controls.Add(Me.lbMagaz)
        Me.pnNuovo.Controls.Add(Me.lbMaga)
        Me.pnNuovo.Controls.Add(Me.edMaga)
        Me.pnNuovo.Controls.Add(Me.cbMaga)
        Me.pnNuovo.Controls.Add(Me.ckMaga)
        Me.pnNuovo.Controls.Add(Me.lbTitoloLista)
        Me.pnNuovo.Controls.Add(Me.edTitoloLista)
        Me.pnNuovo.Controls.Add(Me.pnMenuNuovo)
        Me.pnNuovo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNuovo.Location = New System.Drawing.Point(246, 0)
        Me.pnNuovo.Name = "pnNuovo"
        Me.pnNuovo.NTSActiveTrasparency = True
        Me.pnNuovo.Size = New System.Drawing.Size(240, 270)
        Me.pnNuovo.TabIndex = 26
        Me.pnNuovo.Text = "Colloca"
        Me.cmdCancTitolo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancTitolo.Image = CType(resources.GetObject("cmdCancTitolo.Image"), System.Drawing.Image)
        Me.cmdCancTitolo.ImagePath = ""
        Me.cmdCancTitolo.ImageText = ""
        Me.cmdCancTitolo.Location = New System.Drawing.Point(207, 31)
        Me.cmdCancTitolo.Name = "cmdCancTitolo"
        Me.cmdCancTitolo.NTSContextMenu = Nothing
        Me.cmdCancTitolo.Size = New System.Drawing.Size(30, 30)
        Me.cmdCancTitolo.TabIndex = 2
        Me.lbMagaz.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbMagaz.AutoSize = True
        Me.lbMagaz.BackColor = System.Drawing.Color.Transparent
        Me.lbMagaz.Location = New System.Drawing.Point(3, 72)
        Me.lbMagaz.Name = "lbMagaz"
        Me.lbMagaz.NTSDbField = ""
        Me.lbMagaz.Size = New System.Drawing.Size(57, 13)
        Me.lbMagaz.TabIndex = 31
        Me.lbMagaz.Text = "Magazzino"
        Me.lbMagaz.Tooltip = ""
        Me.lbMagaz.UseMnemonic = False
        Me.lbMaga.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbMaga.BackColor = System.Drawing.Color.Transparent
        Me.lbMaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMaga.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMaga.Location = New System.Drawing.Point(66, 92)
        Me.lbMaga.Name = "lbMaga"
        Me.lbMaga.NTSDbField = ""
        Me.lbMaga.Size = New System.Drawing.Size(171, 26)
        Me.lbMaga.TabIndex = 30
        Me.lbMaga.Tooltip = ""
        Me.lbMaga.UseMnemonic = False
        Me.edMaga.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.edMaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMaga.Location = New System.Drawing.Point(4, 92)
        Me.edMaga.Name = "edMaga"
        Me.edMaga.NTSDbField = ""
        Me.edMaga.NTSFormat = "0"
        Me.edMaga.NTSForzaVisZoom = False
        Me.edMaga.NTSOldValue = ""
        Me.edMaga.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edMaga.Properties.Appearance.Options.UseFont = True
        Me.edMaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edMaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMaga.Properties.AutoHeight = False
        Me.edMaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMaga.Properties.MaxLength = 65536
        Me.edMaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMaga.Size = New System.Drawing.Size(56, 26)
        Me.edMaga.TabIndex = 29
        Me.cbMaga.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMaga.DataSource = Nothing
        Me.cbMaga.DisplayMember = ""
        Me.cbMaga.Location = New System.Drawing.Point(4, 92)
        Me.cbMaga.Name = "cbMaga"
        Me.cbMaga.NTSDbField = ""
        Me.cbMaga.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMaga.Properties.Appearance.Options.UseFont = True
        Me.cbMaga.Properties.AutoHeight = False
        Me.cbMaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMaga.Properties.DropDownRows = 30
        Me.cbMaga.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbMaga.SelectedValue = ""
        Me.cbMaga.Size = New System.Drawing.Size(233, 26)
        Me.cbMaga.TabIndex = 28
        Me.cbMaga.ValueMember = ""
        Me.ckMaga.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ckMaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckMaga.EditValue = True
        Me.ckMaga.Location = New System.Drawing.Point(51, 201)
        Me.ckMaga.Name = "ckMaga"
        Me.ckMaga.NTSCheckValue = "S"
        Me.ckMaga.NTSUnCheckValue = "N"
        Me.ckMaga.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMaga.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckMaga.Properties.Appearance.Options.UseBackColor = True
        Me.ckMaga.Properties.Appearance.Options.UseFont = True
        Me.ckMaga.Properties.AutoHeight = False
        Me.ckMaga.Properties.Caption = "Precarica magazzini"
        Me.ckMaga.Size = New System.Drawing.Size(144, 21)
        Me.ckMaga.TabIndex = 27
        Me.lbTitoloLista.AutoSize = True
        Me.lbTitoloLista.BackColor = System.Drawing.Color.Transparent
        Me.lbTitoloLista.Location = New System.Drawing.Point(3, 11)
        Me.lbTitoloLista.Name = "lbTitoloLista"
        Me.lbTitoloLista.NTSDbField = ""
        Me.lbTitoloLista.Size = New System.Drawing.Size(83, 13)
        Me.lbTitoloLista.TabIndex = 25
        Me.lbTitoloLista.Text = "Descrizione lista"
        Me.lbTitoloLista.Tooltip = ""
        Me.lbTitoloLista.UseMnemonic = False
        Me.edTitoloLista.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edTitoloLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTitoloLista.Location = New System.Drawing.Point(4, 33)
        Me.edTitoloLista.Name = "edTitoloLista"
        Me.edTitoloLista.NTSDbField = ""
        Me.edTitoloLista.NTSForzaVisZoom = False
        Me.edTitoloLista.NTSOldValue = ""
        Me.edTitoloLista.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edTitoloLista.Properties.Appearance.Options.UseFont = True
        Me.edTitoloLista.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTitoloLista.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTitoloLista.Properties.AutoHeight = False
        Me.edTitoloLista.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTitoloLista.Properties.MaxLength = 65536
        Me.edTitoloLista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTitoloLista.Size = New System.Drawing.Size(197, 26)
        Me.edTitoloLista.TabIndex = 24
        Me.pnMenuNuovo.AllowDrop = True
        Me.pnMenuNuovo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnMenuNuovo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMenuNuovo.Appearance.Options.UseBackColor = True
        Me.pnMenuNuovo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMenuNuovo.Controls.Add(Me.cmdConfermaNuovo)
        Me.pnMenuNuovo.Controls.Add(Me.cmdAnnullaNuovo)
        Me.pnMenuNuovo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMenuNuovo.Location = New System.Drawing.Point(0, 224)
        Me.pnMenuNuovo.Name = "pnMenuNuovo"
        Me.pnMenuNuovo.NTSActiveTrasparency = True
        Me.pnMenuNuovo.Size = New System.Drawing.Size(240, 46)
        Me.pnMenuNuovo.TabIndex = 23
        Me.pnMenuNuovo.Text = "Menu"
        Me.cmdConfermaNuovo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfermaNuovo.Image = CType(resources.GetObject("cmdConfermaNuovo.Image"), System.Drawing.Image)
        Me.cmdConfermaNuovo.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cmdConfermaNuovo.ImagePath = ""
        Me.cmdConfermaNuovo.ImageText = ""
        Me.cmdConfermaNuovo.Location = New System.Drawing.Point(172, 3)
        Me.cmdConfermaNuovo.Name = "cmdConfermaNuovo"
        Me.cmdConfermaNuovo.NTSContextMenu = Nothing
        Me.cmdConfermaNuovo.Size = New System.Drawing.Size(65, 40)
        Me.cmdConfermaNuovo.TabIndex = 1
        Me.cmdAnnullaNuovo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnullaNuovo.Image = CType(resources.GetObject("cmdAnnullaNuovo.Image"), System.Drawing.Image)
        Me.cmdAnnullaNuovo.ImagePath = ""
        Me.cmdAnnullaNuovo.ImageText = ""
        Me.cmdAnnullaNuovo.Location = New System.Drawing.Point(4, 3)
        Me.cmdAnnullaNuovo.Name = "cmdAnnullaNuovo"
        Me.cmdAnnullaNuovo.NTSContextMenu = Nothing
        Me.cmdAnnullaNuovo.Size = New System.Drawing.Size(70, 40)
        Me.cmdAnnullaNuovo.TabIndex = 0
        Me.NtsGridColumn1.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn1.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.NtsGridColumn1.Caption = "Nome"
        Me.NtsGridColumn1.Enabled = True
        Me.NtsGridColumn1.FieldName = "xx_opnome"
        Me.NtsGridColumn1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn1.Name = "NtsGridColumn1"
        Me.NtsGridColumn1.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn1.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn1.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn1.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.NtsGridColumn1.OptionsFilter.AllowFilter = False
        Me.NtsGridColumn1.Visible = True
        Me.NtsGridColumn1.VisibleIndex = 0
        Me.NtsGridColumn1.Width = 78
        Me.NtsGridColumn2.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn2.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.NtsGridColumn2.Caption = "Data"
        Me.NtsGridColumn2.Enabled = True
        Me.NtsGridColumn2.FieldName = "xx_datmov"
        Me.NtsGridColumn2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn2.Name = "NtsGridColumn2"
        Me.NtsGridColumn2.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn2.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn2.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn2.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.NtsGridColumn2.OptionsFilter.AllowFilter = False
        Me.NtsGridColumn2.Visible = True
        Me.NtsGridColumn2.VisibleIndex = 1
        Me.NtsGridColumn2.Width = 70
        Me.pnGrigliaDett.AllowDrop = True
        Me.pnGrigliaDett.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrigliaDett.Appearance.Options.UseBackColor = True
        Me.pnGrigliaDett.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrigliaDett.Controls.Add(Me.cmdDxInfo)
        Me.pnGrigliaDett.Controls.Add(Me.cmdAnnullaInfo)
        Me.pnGrigliaDett.Controls.Add(Me.cmdGiuInfo)
        Me.pnGrigliaDett.Controls.Add(Me.grInfo)
        Me.pnGrigliaDett.Controls.Add(Me.cmdSuInfo)
        Me.pnGrigliaDett.Controls.Add(Me.cmdSxInfo)
        Me.pnGrigliaDett.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrigliaDett.Location = New System.Drawing.Point(738, 332)
        Me.pnGrigliaDett.Name = "pnGrigliaDett"
        Me.pnGrigliaDett.NTSActiveTrasparency = True
        Me.pnGrigliaDett.Size = New System.Drawing.Size(240, 210)
        Me.pnGrigliaDett.TabIndex = 29
        Me.pnGrigliaDett.Text = "NtsPanel1"
        Me.pnImage.AllowDrop = True
        Me.pnImage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImage.Appearance.Options.UseBackColor = True
        Me.pnImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImage.Controls.Add(Me.imFullScreen)
        Me.pnImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnImage.Location = New System.Drawing.Point(738, 275)
        Me.pnImage.Name = "pnImage"
        Me.pnImage.NTSActiveTrasparency = True
        Me.pnImage.Size = New System.Drawing.Size(240, 30)
        Me.pnImage.TabIndex = 30
        Me.pnImage.Text = "Immagine a tutto schermo"
        Me.imFullScreen.AllowDrop = True
        Me.imFullScreen.Cursor = System.Windows.Forms.Cursors.Default
        Me.imFullScreen.Location = New System.Drawing.Point(0, 0)
        Me.imFullScreen.Name = "imFullScreen"
        Me.imFullScreen.NTSContextMenu = Nothing
        Me.imFullScreen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.imFullScreen.Properties.Appearance.Options.UseBackColor = True
        Me.imFullScreen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.imFullScreen.Properties.ShowMenu = False
        Me.imFullScreen.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.imFullScreen.Size = New System.Drawing.Size(240, 30)
        Me.imFullScreen.TabIndex = 0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1011, 696)
        Me.Controls.Add(Me.pnImage)
        Me.Controls.Add(Me.pnGrigliaDett)
        Me.Controls.Add(Me.pnNuovo)
        Me.Controls.Add(Me.pnStrum)
        Me.Controls.Add(Me.pnInformazioni)
        Me.Controls.Add(Me.pnFunz)
        Me.Controls.Add(Me.pnInve)
        Me.Controls.Add(Me.pnApri)
        Me.Controls.Add(Me.pnUbicaz)
        Me.Controls.Add(Me.pnQta)
        Me.Controls.Add(Me.pnMatr)
        Me.Controls.Add(Me.pnComm)
        Me.Controls.Add(Me.pnLotto)
        Me.Controls.Add(Me.pnTagl)
        Me.Controls.Add(Me.pnFase)
        Me.Controls.Add(Me.pnOpz)
        Me.Controls.Add(Me.pnLista)
        Me.Controls.Add(Me.pnInizio)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMRMINVE"
        Me.Text = "INVENTARIO SU PALMARE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInizio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInizio.ResumeLayout(False)
        Me.pnInizio.PerformLayout()
        CType(Me.pnLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLista.ResumeLayout(False)
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArtico.ResumeLayout(False)
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grInve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvInve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFunz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFunz.ResumeLayout(False)
        CType(Me.pnFase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFase.ResumeLayout(False)
        CType(Me.cbFase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnComm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnComm.ResumeLayout(False)
        CType(Me.edComm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLotto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLotto.ResumeLayout(False)
        CType(Me.edLotto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMatr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMatr.ResumeLayout(False)
        CType(Me.edMatr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTagl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTagl.ResumeLayout(False)
        CType(Me.cbTagl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnQta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnQta.ResumeLayout(False)
        CType(Me.edQta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnUbicaz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnUbicaz.ResumeLayout(False)
        CType(Me.edUbic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnApri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnApri.ResumeLayout(False)
        CType(Me.pnMenuApri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMenuApri.ResumeLayout(False)
        Me.pnMenuApri.PerformLayout()
        CType(Me.ckAltriOp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grApri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvApri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInve.ResumeLayout(False)
        CType(Me.pnInformazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInformazioni.ResumeLayout(False)
        Me.pnInformazioni.PerformLayout()
        CType(Me.pnDettArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDettArt.ResumeLayout(False)
        Me.pnDettArt.PerformLayout()
        CType(Me.pnImgArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImgArti.ResumeLayout(False)
        CType(Me.imArtico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edArtiDett.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnStrum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnStrum.ResumeLayout(False)
        CType(Me.ckBestfit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnOpz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnOpz.ResumeLayout(False)
        Me.pnOpz.PerformLayout()
        CType(Me.ckGenera.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckChiediQta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggiungi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNuovo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNuovo.ResumeLayout(False)
        Me.pnNuovo.PerformLayout()
        CType(Me.edMaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTitoloLista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMenuNuovo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMenuNuovo.ResumeLayout(False)
        CType(Me.pnGrigliaDett, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrigliaDett.ResumeLayout(False)
        CType(Me.pnImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImage.ResumeLayout(False)
        CType(Me.imFullScreen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
