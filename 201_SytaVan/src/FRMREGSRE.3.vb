Imports NtsBarManager
Imports SytaVan.CDataSource
Imports SytaVan.CLib
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports BRButtonEdit
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Codice generato dda Progettazione Windows Form "
    Private Sub InitializeComponentPart2()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREGSRE))
		Me.edEt_ancodfis.EditValue = ""
		Me.edEt_ancodfis.Location = New System.Drawing.Point(80, 65)
		Me.edEt_ancodfis.Name = "edEt_ancodfis"
		Me.edEt_ancodfis.NTSDbField = ""
		Me.edEt_ancodfis.NTSForzaVisZoom = False
		Me.edEt_ancodfis.NTSOldValue = ""
		Me.edEt_ancodfis.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_ancodfis.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_ancodfis.Properties.AutoHeight = False
		Me.edEt_ancodfis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_ancodfis.Properties.MaxLength = 65536
		Me.edEt_ancodfis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_ancodfis.Size = New System.Drawing.Size(134, 28)
		Me.edEt_ancodfis.TabIndex = 4
		Me.edEt_anprov.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right))
		Me.edEt_anprov.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_anprov.EditValue = ""
		Me.edEt_anprov.Location = New System.Drawing.Point(187, 35)
		Me.edEt_anprov.Name = "edEt_anprov"
		Me.edEt_anprov.NTSDbField = ""
		Me.edEt_anprov.NTSForzaVisZoom = False
		Me.edEt_anprov.NTSOldValue = ""
		Me.edEt_anprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_anprov.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_anprov.Properties.AutoHeight = False
		Me.edEt_anprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_anprov.Properties.MaxLength = 65536
		Me.edEt_anprov.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_anprov.Size = New System.Drawing.Size(27, 28)
		Me.edEt_anprov.TabIndex = 3
		Me.edEt_ancitta.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right)
		Me.edEt_ancitta.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_ancitta.EditValue = ""
		Me.edEt_ancitta.Location = New System.Drawing.Point(135, 35)
		Me.edEt_ancitta.Name = "edEt_ancitta"
		Me.edEt_ancitta.NTSDbField = ""
		Me.edEt_ancitta.NTSForzaVisZoom = False
		Me.edEt_ancitta.NTSOldValue = ""
		Me.edEt_ancitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_ancitta.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_ancitta.Properties.AutoHeight = False
		Me.edEt_ancitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_ancitta.Properties.MaxLength = 65536
		Me.edEt_ancitta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_ancitta.Size = New System.Drawing.Size(51, 28)
		Me.edEt_ancitta.TabIndex = 2
		Me.edEt_ancap.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_ancap.EditValue = "0"
		Me.edEt_ancap.Location = New System.Drawing.Point(80, 35)
		Me.edEt_ancap.Name = "edEt_ancap"
		Me.edEt_ancap.NTSDbField = ""
		Me.edEt_ancap.NTSFormat = "0"
		Me.edEt_ancap.NTSForzaVisZoom = False
		Me.edEt_ancap.NTSOldValue = ""
		Me.edEt_ancap.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_ancap.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_ancap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_ancap.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_ancap.Properties.AutoHeight = False
		Me.edEt_ancap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_ancap.Properties.MaxLength = 65536
		Me.edEt_ancap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_ancap.Size = New System.Drawing.Size(54, 28)
		Me.edEt_ancap.TabIndex = 1
		Me.edEt_anindir.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right)
		Me.edEt_anindir.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_anindir.EditValue = ""
		Me.edEt_anindir.Location = New System.Drawing.Point(80, 4)
		Me.edEt_anindir.Name = "edEt_anindir"
		Me.edEt_anindir.NTSDbField = ""
		Me.edEt_anindir.NTSForzaVisZoom = False
		Me.edEt_anindir.NTSOldValue = ""
		Me.edEt_anindir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_anindir.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_anindir.Properties.AutoHeight = False
		Me.edEt_anindir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_anindir.Properties.MaxLength = 65536
		Me.edEt_anindir.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_anindir.Size = New System.Drawing.Size(134, 28)
		Me.edEt_anindir.TabIndex = 0
		Me.fmClie.AllowDrop = True
		Me.fmClie.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left)
		Me.fmClie.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.fmClie.Appearance.Options.UseBackColor = True
		Me.fmClie.Controls.Add(Me.cmdVendite)
		Me.fmClie.Controls.Add(Me.cmdTessera)
		Me.fmClie.Controls.Add(Me.pnClieGenericoInfo)
		Me.fmClie.Controls.Add(Me.lbPunti)
		Me.fmClie.Controls.Add(Me.lbInfoClie)
		Me.fmClie.Controls.Add(Me.lbDescPunti)
		Me.fmClie.Controls.Add(Me.lbDescClie)
		Me.fmClie.Controls.Add(Me.cmdPremi)
		Me.fmClie.Controls.Add(Me.edEt_conto)
		Me.fmClie.Controls.Add(Me.lbClie)
		Me.fmClie.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmClie.Location = New System.Drawing.Point(3, 2)
		Me.fmClie.Name = "fmClie"
		Me.fmClie.Size = New System.Drawing.Size(359, 119)
		Me.fmClie.TabIndex = 0
		Me.fmClie.Text = "Cliente"
		Me.cmdVendite.AllowFocus = False
		Me.cmdVendite.Appearance.Options.UseTextOptions = True
		Me.cmdVendite.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdVendite.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdVendite.Image = CType(resources.GetObject("cmdVendite.Image"), System.Drawing.Image)
		Me.cmdVendite.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdVendite.ImagePath = ""
		Me.cmdVendite.ImageText = "Vendite"
		Me.cmdVendite.Location = New System.Drawing.Point(6, 53)
		Me.cmdVendite.Name = "cmdVendite"
		Me.cmdVendite.NTSContextMenu = Nothing
		Me.cmdVendite.Size = New System.Drawing.Size(80, 60)
		Me.cmdVendite.TabIndex = 10
		Me.cmdVendite.Text = "Vendite"
		Me.cmdTessera.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right))
		Me.cmdTessera.Appearance.Options.UseTextOptions = True
		Me.cmdTessera.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdTessera.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdTessera.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.cmdTessera.Image = CType(resources.GetObject("cmdTessera.Image"), System.Drawing.Image)
		Me.cmdTessera.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdTessera.ImagePath = ""
		Me.cmdTessera.ImageText = "Nessuna"
		Me.cmdTessera.Location = New System.Drawing.Point(273, 53)
		Me.cmdTessera.Name = "cmdTessera"
		Me.cmdTessera.NTSContextMenu = Nothing
		Me.cmdTessera.Size = New System.Drawing.Size(80, 60)
		Me.cmdTessera.TabIndex = 9
		Me.cmdTessera.Text = "Nessuna"
		Me.cmdTessera.Visible = False
		Me.pnClieGenericoInfo.AllowDrop = True
		Me.pnClieGenericoInfo.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnClieGenericoInfo.Appearance.Options.UseBackColor = True
		Me.pnClieGenericoInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnClieGenericoInfo.Controls.Add(Me.edEt_andescr1)
		Me.pnClieGenericoInfo.Controls.Add(Me.lbDescr2)
		Me.pnClieGenericoInfo.Controls.Add(Me.edEt_andescr2)
		Me.pnClieGenericoInfo.Controls.Add(Me.lbDescr1)
		Me.pnClieGenericoInfo.Controls.Add(Me.lbClieGenericoInfo)
		Me.pnClieGenericoInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnClieGenericoInfo.Location = New System.Drawing.Point(89, 49)
		Me.pnClieGenericoInfo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.pnClieGenericoInfo.LookAndFeel.UseDefaultLookAndFeel = False
		Me.pnClieGenericoInfo.Name = "pnClieGenericoInfo"
		Me.pnClieGenericoInfo.NTSActiveTrasparency = True
		Me.pnClieGenericoInfo.Size = New System.Drawing.Size(266, 66)
		Me.pnClieGenericoInfo.TabIndex = 8
		Me.pnClieGenericoInfo.Text = "NtsPanel1"
		Me.edEt_andescr1.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right)
		Me.edEt_andescr1.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_andescr1.EditValue = ""
		Me.edEt_andescr1.Location = New System.Drawing.Point(49, 4)
		Me.edEt_andescr1.Name = "edEt_andescr1"
		Me.edEt_andescr1.NTSDbField = ""
		Me.edEt_andescr1.NTSForzaVisZoom = False
		Me.edEt_andescr1.NTSOldValue = ""
		Me.edEt_andescr1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_andescr1.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_andescr1.Properties.AutoHeight = False
		Me.edEt_andescr1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_andescr1.Properties.MaxLength = 65536
		Me.edEt_andescr1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_andescr1.Size = New System.Drawing.Size(215, 28)
		Me.edEt_andescr1.TabIndex = 8
		Me.lbDescr2.AutoSize = True
		Me.lbDescr2.BackColor = System.Drawing.Color.Tomato
		Me.lbDescr2.Location = New System.Drawing.Point(0, 43)
		Me.lbDescr2.Name = "lbDescr2"
		Me.lbDescr2.NTSDbField = ""
		Me.lbDescr2.Size = New System.Drawing.Size(47, 13)
		Me.lbDescr2.TabIndex = 10
		Me.lbDescr2.Text = "Descr. 2"
		Me.lbDescr2.Tooltip = ""
		Me.lbDescr2.UseMnemonic = False
		Me.edEt_andescr2.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right)
		Me.edEt_andescr2.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_andescr2.EditValue = ""
		Me.edEt_andescr2.Location = New System.Drawing.Point(49, 36)
		Me.edEt_andescr2.Name = "edEt_andescr2"
		Me.edEt_andescr2.NTSDbField = ""
		Me.edEt_andescr2.NTSForzaVisZoom = False
		Me.edEt_andescr2.NTSOldValue = ""
		Me.edEt_andescr2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_andescr2.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_andescr2.Properties.AutoHeight = False
		Me.edEt_andescr2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_andescr2.Properties.MaxLength = 65536
		Me.edEt_andescr2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_andescr2.Size = New System.Drawing.Size(215, 28)
		Me.edEt_andescr2.TabIndex = 9
		Me.lbDescr1.AutoSize = True
		Me.lbDescr1.BackColor = System.Drawing.Color.Tomato
		Me.lbDescr1.Location = New System.Drawing.Point(0, 13)
		Me.lbDescr1.Name = "lbDescr1"
		Me.lbDescr1.NTSDbField = ""
		Me.lbDescr1.Size = New System.Drawing.Size(47, 13)
		Me.lbDescr1.TabIndex = 1
		Me.lbDescr1.Text = "Descr. 1"
		Me.lbDescr1.Tooltip = ""
		Me.lbDescr1.UseMnemonic = False
		Me.lbClieGenericoInfo.BackColor = System.Drawing.Color.Tomato
		Me.lbClieGenericoInfo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lbClieGenericoInfo.Location = New System.Drawing.Point(0, 0)
		Me.lbClieGenericoInfo.Name = "lbClieGenericoInfo"
		Me.lbClieGenericoInfo.NTSDbField = ""
		Me.lbClieGenericoInfo.Size = New System.Drawing.Size(266, 66)
		Me.lbClieGenericoInfo.TabIndex = 0
		Me.lbClieGenericoInfo.Tooltip = ""
		Me.lbClieGenericoInfo.UseMnemonic = False
		Me.lbPunti.BackColor = System.Drawing.Color.Transparent
		Me.lbPunti.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbPunti.Location = New System.Drawing.Point(16, 80)
		Me.lbPunti.Name = "lbPunti"
		Me.lbPunti.NTSDbField = ""
		Me.lbPunti.Size = New System.Drawing.Size(58, 23)
		Me.lbPunti.TabIndex = 3
		Me.lbPunti.Text = "9999"
		Me.lbPunti.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lbPunti.Tooltip = ""
		Me.lbPunti.UseMnemonic = False
		Me.lbPunti.Visible = False
		Me.lbInfoClie.BackColor = System.Drawing.Color.Tomato
		Me.lbInfoClie.Location = New System.Drawing.Point(88, 54)
		Me.lbInfoClie.Name = "lbInfoClie"
		Me.lbInfoClie.NTSDbField = ""
		Me.lbInfoClie.Size = New System.Drawing.Size(184, 55)
		Me.lbInfoClie.TabIndex = 3
		Me.lbInfoClie.Text = "Altre info del cliente" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ad esempio indirizzo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Altro da valutare"
		Me.lbInfoClie.Tooltip = ""
		Me.lbInfoClie.UseMnemonic = False
		Me.lbDescPunti.AutoSize = True
		Me.lbDescPunti.BackColor = System.Drawing.Color.Transparent
		Me.lbDescPunti.Location = New System.Drawing.Point(29, 63)
		Me.lbDescPunti.Name = "lbDescPunti"
		Me.lbDescPunti.NTSDbField = ""
		Me.lbDescPunti.Size = New System.Drawing.Size(31, 13)
		Me.lbDescPunti.TabIndex = 2
		Me.lbDescPunti.Text = "Punti"
		Me.lbDescPunti.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lbDescPunti.Tooltip = ""
		Me.lbDescPunti.UseMnemonic = False
		Me.lbDescPunti.Visible = False
		Me.lbDescClie.BackColor = System.Drawing.Color.Tomato
		Me.lbDescClie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbDescClie.Location = New System.Drawing.Point(89, 22)
		Me.lbDescClie.Name = "lbDescClie"
		Me.lbDescClie.NTSDbField = ""
		Me.lbDescClie.Size = New System.Drawing.Size(267, 33)
		Me.lbDescClie.TabIndex = 2
		Me.lbDescClie.Text = "Descrizione del cliente"
		Me.lbDescClie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lbDescClie.Tooltip = ""
		Me.lbDescClie.UseMnemonic = False
		Me.cmdPremi.AllowFocus = False
		Me.cmdPremi.Appearance.Options.UseTextOptions = True
		Me.cmdPremi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdPremi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdPremi.Image = CType(resources.GetObject("cmdPremi.Image"), System.Drawing.Image)
		Me.cmdPremi.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdPremi.ImagePath = ""
		Me.cmdPremi.ImageText = "Premi"
		Me.cmdPremi.Location = New System.Drawing.Point(6, 53)
		Me.cmdPremi.Name = "cmdPremi"
		Me.cmdPremi.NTSContextMenu = Nothing
		Me.cmdPremi.Size = New System.Drawing.Size(80, 60)
		Me.cmdPremi.TabIndex = 4
		Me.cmdPremi.Text = "Premi"
		Me.edEt_conto.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_conto.EditValue = "999999999"
		Me.edEt_conto.Location = New System.Drawing.Point(6, 24)
		Me.edEt_conto.Name = "edEt_conto"
		Me.edEt_conto.NTSDbField = ""
		Me.edEt_conto.NTSForzaVisZoom = False
		Me.edEt_conto.NTSOldValue = "999999999"
		Me.edEt_conto.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_conto.Properties.AutoHeight = False
		Me.edEt_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edEt_conto.Properties.MaxLength = 65536
		Me.edEt_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_conto.Size = New System.Drawing.Size(80, 28)
		Me.edEt_conto.TabIndex = 7
		Me.lbClie.BackColor = System.Drawing.Color.Tomato
		Me.lbClie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbClie.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lbClie.Location = New System.Drawing.Point(2, 20)
		Me.lbClie.Name = "lbClie"
		Me.lbClie.NTSDbField = ""
		Me.lbClie.Size = New System.Drawing.Size(355, 97)
		Me.lbClie.TabIndex = 0
		Me.lbClie.Tooltip = ""
		Me.lbClie.UseMnemonic = False
		Me.pnTotali.AllowDrop = True
		Me.pnTotali.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnTotali.Appearance.Options.UseBackColor = True
		Me.pnTotali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnTotali.Controls.Add(Me.lbXx_calcresitot)
		Me.pnTotali.Controls.Add(Me.lbXx_calcqtatot)
		Me.pnTotali.Controls.Add(Me.lbCalcResi)
		Me.pnTotali.Controls.Add(Me.lbCalcQta)
		Me.pnTotali.Controls.Add(Me.lbXx_totiva)
		Me.pnTotali.Controls.Add(Me.lbXx_totimpon)
		Me.pnTotali.Controls.Add(Me.lbDescTotiva)
		Me.pnTotali.Controls.Add(Me.lbDescTotimpon)
		Me.pnTotali.Controls.Add(Me.lbXx_dapagare)
		Me.pnTotali.Controls.Add(Me.lbNotAvailable)
		Me.pnTotali.Controls.Add(Me.cmdTotale)
		Me.pnTotali.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnTotali.Dock = System.Windows.Forms.DockStyle.Right
		Me.pnTotali.Location = New System.Drawing.Point(586, 0)
		Me.pnTotali.Name = "pnTotali"
		Me.pnTotali.NTSActiveTrasparency = True
		Me.pnTotali.Size = New System.Drawing.Size(206, 124)
		Me.pnTotali.TabIndex = 1
		Me.pnTotali.Text = "NtsPanel1"
		Me.lbXx_calcresitot.BackColor = System.Drawing.Color.GreenYellow
		Me.lbXx_calcresitot.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbXx_calcresitot.ForeColor = System.Drawing.Color.Crimson
		Me.lbXx_calcresitot.Location = New System.Drawing.Point(128, 23)
		Me.lbXx_calcresitot.Name = "lbXx_calcresitot"
		Me.lbXx_calcresitot.NTSDbField = ""
		Me.lbXx_calcresitot.Size = New System.Drawing.Size(69, 15)
		Me.lbXx_calcresitot.TabIndex = 18
		Me.lbXx_calcresitot.Text = "0"
		Me.lbXx_calcresitot.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lbXx_calcresitot.Tooltip = ""
		Me.lbXx_calcresitot.UseMnemonic = False
		Me.lbXx_calcresitot.Visible = False
		Me.lbXx_calcqtatot.BackColor = System.Drawing.Color.GreenYellow
		Me.lbXx_calcqtatot.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbXx_calcqtatot.ForeColor = System.Drawing.Color.Green
		Me.lbXx_calcqtatot.Location = New System.Drawing.Point(33, 23)
		Me.lbXx_calcqtatot.Name = "lbXx_calcqtatot"
		Me.lbXx_calcqtatot.NTSDbField = ""
		Me.lbXx_calcqtatot.Size = New System.Drawing.Size(69, 15)
		Me.lbXx_calcqtatot.TabIndex = 17
		Me.lbXx_calcqtatot.Text = "0"
		Me.lbXx_calcqtatot.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lbXx_calcqtatot.Tooltip = ""
		Me.lbXx_calcqtatot.UseMnemonic = False
		Me.lbXx_calcqtatot.Visible = False
		Me.lbCalcResi.AutoSize = True
		Me.lbCalcResi.BackColor = System.Drawing.Color.GreenYellow
		Me.lbCalcResi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbCalcResi.Location = New System.Drawing.Point(102, 25)
		Me.lbCalcResi.Name = "lbCalcResi"
		Me.lbCalcResi.NTSDbField = ""
		Me.lbCalcResi.Size = New System.Drawing.Size(27, 13)
		Me.lbCalcResi.TabIndex = 16
		Me.lbCalcResi.Text = "Resi"
		Me.lbCalcResi.Tooltip = ""
		Me.lbCalcResi.UseMnemonic = False
		Me.lbCalcResi.Visible = False
		Me.lbCalcQta.AutoSize = True
		Me.lbCalcQta.BackColor = System.Drawing.Color.GreenYellow
		Me.lbCalcQta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbCalcQta.Location = New System.Drawing.Point(7, 25)
		Me.lbCalcQta.Name = "lbCalcQta"
		Me.lbCalcQta.NTSDbField = ""
		Me.lbCalcQta.Size = New System.Drawing.Size(25, 13)
		Me.lbCalcQta.TabIndex = 15
		Me.lbCalcQta.Text = "Qta"
		Me.lbCalcQta.Tooltip = ""
		Me.lbCalcQta.UseMnemonic = False
		Me.lbCalcQta.Visible = False
		Me.lbXx_totiva.BackColor = System.Drawing.Color.LightGreen
		Me.lbXx_totiva.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbXx_totiva.Location = New System.Drawing.Point(125, 97)
		Me.lbXx_totiva.Name = "lbXx_totiva"
		Me.lbXx_totiva.NTSDbField = ""
		Me.lbXx_totiva.Size = New System.Drawing.Size(72, 18)
		Me.lbXx_totiva.TabIndex = 13
		Me.lbXx_totiva.Text = "99.999,00"
		Me.lbXx_totiva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lbXx_totiva.Tooltip = ""
		Me.lbXx_totiva.UseMnemonic = False
		Me.lbXx_totiva.Visible = False
		Me.lbXx_totimpon.BackColor = System.Drawing.Color.LimeGreen
		Me.lbXx_totimpon.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbXx_totimpon.Location = New System.Drawing.Point(30, 97)
		Me.lbXx_totimpon.Name = "lbXx_totimpon"
		Me.lbXx_totimpon.NTSDbField = ""
		Me.lbXx_totimpon.Size = New System.Drawing.Size(72, 18)
		Me.lbXx_totimpon.TabIndex = 12
		Me.lbXx_totimpon.Text = "99.999,00"
		Me.lbXx_totimpon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lbXx_totimpon.Tooltip = ""
		Me.lbXx_totimpon.UseMnemonic = False
		Me.lbXx_totimpon.Visible = False
		Me.lbDescTotiva.BackColor = System.Drawing.Color.LightGreen
		Me.lbDescTotiva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbDescTotiva.Location = New System.Drawing.Point(102, 96)
		Me.lbDescTotiva.Name = "lbDescTotiva"
		Me.lbDescTotiva.NTSDbField = ""
		Me.lbDescTotiva.Size = New System.Drawing.Size(96, 20)
		Me.lbDescTotiva.TabIndex = 11
		Me.lbDescTotiva.Text = "Iva:"
		Me.lbDescTotiva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lbDescTotiva.Tooltip = ""
		Me.lbDescTotiva.UseMnemonic = False
		Me.lbDescTotiva.Visible = False
		Me.lbDescTotimpon.BackColor = System.Drawing.Color.LimeGreen
		Me.lbDescTotimpon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbDescTotimpon.Location = New System.Drawing.Point(6, 96)
		Me.lbDescTotimpon.Name = "lbDescTotimpon"
		Me.lbDescTotimpon.NTSDbField = ""
		Me.lbDescTotimpon.Size = New System.Drawing.Size(97, 20)
		Me.lbDescTotimpon.TabIndex = 10
		Me.lbDescTotimpon.Text = "Imp:"
		Me.lbDescTotimpon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lbDescTotimpon.Tooltip = ""
		Me.lbDescTotimpon.UseMnemonic = False
		Me.lbDescTotimpon.Visible = False
		Me.lbXx_dapagare.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right
		Me.lbXx_dapagare.BackColor = System.Drawing.Color.GreenYellow
		Me.lbXx_dapagare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbXx_dapagare.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbXx_dapagare.Location = New System.Drawing.Point(6, 22)
		Me.lbXx_dapagare.Name = "lbXx_dapagare"
		Me.lbXx_dapagare.NTSDbField = ""
		Me.lbXx_dapagare.Size = New System.Drawing.Size(192, 94)
		Me.lbXx_dapagare.TabIndex = 9
		Me.lbXx_dapagare.Text = "999.999,99"
		Me.lbXx_dapagare.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lbXx_dapagare.Tooltip = ""
		Me.lbXx_dapagare.UseMnemonic = False
		Me.lbNotAvailable.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right
		Me.lbNotAvailable.BackColor = System.Drawing.Color.IndianRed
		Me.lbNotAvailable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbNotAvailable.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbNotAvailable.Location = New System.Drawing.Point(6, 22)
		Me.lbNotAvailable.Name = "lbNotAvailable"
		Me.lbNotAvailable.NTSDbField = ""
		Me.lbNotAvailable.Size = New System.Drawing.Size(192, 94)
		Me.lbNotAvailable.TabIndex = 14
		Me.lbNotAvailable.Text = "N/A"
		Me.lbNotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lbNotAvailable.Tooltip = ""
		Me.lbNotAvailable.UseMnemonic = False
		Me.cmdTotale.AllowFocus = False
		Me.cmdTotale.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right
		Me.cmdTotale.ImagePath = ""
		Me.cmdTotale.ImageText = ""
		Me.cmdTotale.Location = New System.Drawing.Point(1, 1)
		Me.cmdTotale.Name = "cmdTotale"
		Me.cmdTotale.NTSContextMenu = Nothing
		Me.cmdTotale.Size = New System.Drawing.Size(202, 121)
		Me.cmdTotale.TabIndex = 7
		Me.cmdTotale.Text = "Totale"
		Me.pnGrid.AllowDrop = True
		Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnGrid.Appearance.Options.UseBackColor = True
		Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnGrid.Controls.Add(Me.pnRighe)
		Me.pnGrid.Controls.Add(Me.pnTastierino)
		Me.pnGrid.Controls.Add(Me.pnArti)
		Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnGrid.Location = New System.Drawing.Point(0, 192)
		Me.pnGrid.Name = "pnGrid"
		Me.pnGrid.NTSActiveTrasparency = True
		Me.pnGrid.Size = New System.Drawing.Size(792, 306)
		Me.pnGrid.TabIndex = 2
		Me.pnGrid.Text = "NtsPanel1"
		Me.pnRighe.AllowDrop = True
		Me.pnRighe.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnRighe.Appearance.Options.UseBackColor = True
		Me.pnRighe.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnRighe.Controls.Add(Me.grRighe)
		Me.pnRighe.Controls.Add(Me.pnBar2)
		Me.pnRighe.Controls.Add(Me.pnBar1)
		Me.pnRighe.Controls.Add(Me.pnProgressivi)
		Me.pnRighe.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnRighe.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnRighe.Location = New System.Drawing.Point(0, 43)
		Me.pnRighe.Name = "pnRighe"
		Me.pnRighe.NTSActiveTrasparency = True
		Me.pnRighe.Size = New System.Drawing.Size(535, 263)
		Me.pnRighe.TabIndex = 2
		Me.pnRighe.Text = "NtsPanel1"
		Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grRighe.EmbeddedNavigator.Name = ""
		Me.grRighe.Location = New System.Drawing.Point(0, 47)
		Me.grRighe.MainView = Me.grvRighe
		Me.grRighe.Name = "grRighe"
		Me.grRighe.Size = New System.Drawing.Size(345, 216)
		Me.grRighe.TabIndex = 0
		Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
		Me.grvRighe.ActiveFilterEnabled = False
		Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_riga, Me.ec_matric, Me.ec_codart, Me.ec_descr, Me.ec_unmis, Me.ec_colli, Me.ec_ump, Me.ec_quant, Me.ec_prezzo, Me.ec_preziva, Me.ec_prelist, Me.ec_valore, Me.ec_scont1, Me.ec_scont2, Me.ec_scont3, Me.ec_scont4, Me.ec_scont5, Me.ec_scont6, Me.ec_scontv, Me.ec_scontp, Me.xxo_valoreiva, Me.ec_codiva, Me.xxo_codiva, Me.ec_nmatric, Me.ec_commeca, Me.xxo_commeca, Me.ec_subcommeca, Me.ec_codcfam, Me.xxo_codcfam, Me.xxo_lottox, Me.ec_magaz, Me.xxo_magaz, Me.ec_magaz2, Me.xxo_magaz2, Me.ec_causale, Me.xxo_causale, Me.ec_causale2, Me.xxo_causale2, Me.ec_controp, Me.xxo_controp, Me.ec_provv, Me.ec_flstat, Me.ec_ortipo, Me.ec_oranno, Me.ec_orserie, Me.ec_ornum, Me.ec_orriga, Me.ec_stasino, Me.ec_codnomc, Me.ec_massakg, Me.ec_massaum2, Me.ec_valstat, Me.ec_proorig, Me.ec_provv2, Me.ec_percvst, Me.ec_qtadisimp, Me.ec_coldisimp, Me.ec_valdisimp, Me.ec_contocontr, Me.ec_codcena, Me.xxo_codcena, Me.ec_desint, Me.ec_vprovv, Me.ec_vprovv2, Me.ec_note, Me.ec_codclie, Me.xxo_codclie, Me.ec_misura1, Me.ec_misura2, Me.ec_misura3, Me.ec_perqta, Me.ec_flkit, Me.ec_ktriga, Me.ec_datini, Me.ec_datfin, Me.ec_flprznet, Me.ec_umprz, Me.ec_qtap, Me.ec_przp, Me.ec_przpiva, Me.ec_fase, Me.xxo_fase, Me.ec_ubicaz, Me.ec_tctaglia, Me.ec_tcindtagl, Me.ec_coddivi, Me.xxo_coddivi, Me.ec_codrepc, Me.ec_opnome, Me.ec_codrepr1, Me.ec_codrepr2, Me.ec_codrepr3, Me.ec_codrepr4, Me.ec_codrepr5, Me.ec_codrepr6, Me.ec_codtpro, Me.xxo_codtpro, Me.ec_flevas, Me.ec_quaeva, Me.ec_coleva, Me.xxo_prznet, Me.xxo_art62, Me.ec_codrepr1out, Me.ec_codrepr2out, Me.ec_codrepr3out, Me.ec_codrepr4out, Me.ec_codrepr5out, Me.ec_codrepr6out, Me.ec_tiporiga, Me.ec_flprzmod, Me.ec_flsc1mod, Me.ec_flsc2mod, Me.ec_flsc3mod, Me.ec_flsc4mod, Me.ec_flsc5mod, Me.ec_flsc6mod, Me.ec_flprov1mod, Me.ec_flprov2mod, Me.ec_salcon, Me.xxo_comanda, Me.xxo_prezzo, Me.xxo_prezzoivato, Me.xxo_percricarico, Me.xxo_percmargine, Me.xxo_marginevalore})
		Me.grvRighe.Enabled = True
		Me.grvRighe.GridControl = Me.grRighe
		Me.grvRighe.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
		Me.grvRighe.MinRowHeight = 14
		Me.grvRighe.Name = "grvRighe"
		Me.grvRighe.NTSAllowDelete = True
		Me.grvRighe.NTSAllowInsert = True
		Me.grvRighe.NTSAllowUpdate = True
		Me.grvRighe.NTSMenuContext = Nothing
		Me.grvRighe.OptionsCustomization.AllowRowSizing = True
		Me.grvRighe.OptionsFilter.AllowFilterEditor = False
		Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
		Me.grvRighe.OptionsNavigation.UseTabKey = False
		Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
		Me.grvRighe.OptionsView.ColumnAutoWidth = False
		Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
		Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
		Me.grvRighe.OptionsView.ShowGroupPanel = False
		Me.grvRighe.RowHeight = 30
		Me.ec_riga.AppearanceCell.Options.UseBackColor = True
		Me.ec_riga.AppearanceCell.Options.UseTextOptions = True
		Me.ec_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.ec_riga.Caption = "Riga"
		Me.ec_riga.Enabled = False
		Me.ec_riga.FieldName = "ec_riga"
		Me.ec_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.ec_riga.Name = "ec_riga"
	End Sub


#End Region

End Class
