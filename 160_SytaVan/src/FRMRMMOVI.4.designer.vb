Partial Class FRMRMMOVI
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMMOVI))
        '
        'pnQta
        '
        Me.pnQta.Text = "NtsPanel7"
        Me.pnQta.Visible = False
        '
        'edQta
        '
        Me.edQta.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.edQta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQta.EditValue = "1"
        Me.edQta.Location = New System.Drawing.Point(151, 3)
        Me.edQta.Name = "edQta"
        Me.edQta.NTSDbField = ""
        Me.edQta.NTSFormat = "0"
        Me.edQta.NTSForzaVisZoom = False
        Me.edQta.NTSOldValue = "1"
        Me.edQta.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edQta.Properties.Appearance.Options.UseFont = True
        Me.edQta.Properties.Appearance.Options.UseTextOptions = True
        Me.edQta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQta.Size = New System.Drawing.Size(86, 26)
        Me.edQta.TabIndex = 9
        '
        'cbUm
        '
        Me.cbUm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbUm.DataSource = Nothing
        Me.cbUm.DisplayMember = ""
        Me.cbUm.Location = New System.Drawing.Point(93, 3)
        Me.cbUm.Name = "cbUm"
        Me.cbUm.NTSDbField = ""
        Me.cbUm.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUm.Properties.Appearance.Options.UseFont = True
        Me.cbUm.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUm.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cbUm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbUm.Properties.DropDownRows = 30
        Me.cbUm.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbUm.SelectedValue = ""
        Me.cbUm.Size = New System.Drawing.Size(52, 26)
        Me.cbUm.TabIndex = 28
        Me.cbUm.ValueMember = ""
        '
        'cmdQta
        '
        Me.cmdQta.Image = CType(resources.GetObject("cmdQta.Image"), System.Drawing.Image)
        Me.cmdQta.ImageText = ""
        Me.cmdQta.Location = New System.Drawing.Point(1, 1)
        Me.cmdQta.Name = "cmdQta"
        Me.cmdQta.Size = New System.Drawing.Size(43, 30)
        Me.cmdQta.TabIndex = 27
        '
        'lbQta
        '
        Me.lbQta.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.lbQta.BackColor = System.Drawing.Color.Transparent
        Me.lbQta.Location = New System.Drawing.Point(43, 0)
        Me.lbQta.Name = "lbQta"
        Me.lbQta.NTSDbField = ""
        Me.lbQta.Size = New System.Drawing.Size(197, 32)
        Me.lbQta.TabIndex = 6
        Me.lbQta.Text = "Quantità"
        Me.lbQta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbQta.Tooltip = ""
        Me.lbQta.UseMnemonic = False
        '
        'pnUbicaz
        '
        Me.pnUbicaz.AllowDrop = True
        Me.pnUbicaz.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnUbicaz.Appearance.Options.UseBackColor = True
        Me.pnUbicaz.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnUbicaz.Controls.Add(Me.cmdGiub)
        Me.pnUbicaz.Controls.Add(Me.cmdSiub)
        Me.pnUbicaz.Controls.Add(Me.edUbic)
        Me.pnUbicaz.Controls.Add(Me.cmdUbicaz)
        Me.pnUbicaz.Controls.Add(Me.lbUbic)
        Me.pnUbicaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnUbicaz.Location = New System.Drawing.Point(246, 485)
        Me.pnUbicaz.Name = "pnUbicaz"
        Me.pnUbicaz.NTSActiveTrasparency = True
        Me.pnUbicaz.Size = New System.Drawing.Size(240, 32)
        Me.pnUbicaz.TabIndex = 26
        Me.pnUbicaz.Text = "NtsPanel8"
        Me.pnUbicaz.Visible = False
        '
        'cmdGiub
        '
        Me.cmdGiub.ImageText = ""
        Me.cmdGiub.Location = New System.Drawing.Point(70, 1)
        Me.cmdGiub.Name = "cmdGiub"
        Me.cmdGiub.Size = New System.Drawing.Size(45, 30)
        Me.cmdGiub.TabIndex = 29
        Me.cmdGiub.Text = "Giacen."
        '
        'cmdSiub
        '
        Me.cmdSiub.ImageText = ""
        Me.cmdSiub.Location = New System.Drawing.Point(115, 1)
        Me.cmdSiub.Name = "cmdSiub"
        Me.cmdSiub.Size = New System.Drawing.Size(45, 30)
        Me.cmdSiub.TabIndex = 28
        Me.cmdSiub.Text = "Situaz."
        '
        'edUbic
        '
        Me.edUbic.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.edUbic.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUbic.Location = New System.Drawing.Point(161, 3)
        Me.edUbic.Name = "edUbic"
        Me.edUbic.NTSDbField = ""
        Me.edUbic.NTSForzaVisZoom = False
        Me.edUbic.NTSOldValue = ""
        Me.edUbic.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edUbic.Properties.Appearance.Options.UseFont = True
        Me.edUbic.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUbic.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUbic.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUbic.Properties.MaxLength = 65536
        Me.edUbic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUbic.Size = New System.Drawing.Size(76, 26)
        Me.edUbic.TabIndex = 6
        '
        'cmdUbicaz
        '
        Me.cmdUbicaz.Image = CType(resources.GetObject("cmdUbicaz.Image"), System.Drawing.Image)
        Me.cmdUbicaz.ImageText = ""
        Me.cmdUbicaz.Location = New System.Drawing.Point(1, 1)
        Me.cmdUbicaz.Name = "cmdUbicaz"
        Me.cmdUbicaz.Size = New System.Drawing.Size(43, 30)
        Me.cmdUbicaz.TabIndex = 27
        '
        'lbUbic
        '
        Me.lbUbic.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.lbUbic.BackColor = System.Drawing.Color.Transparent
        Me.lbUbic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUbic.Location = New System.Drawing.Point(43, 0)
        Me.lbUbic.Name = "lbUbic"
        Me.lbUbic.NTSDbField = ""
        Me.lbUbic.Size = New System.Drawing.Size(200, 32)
        Me.lbUbic.TabIndex = 6
        Me.lbUbic.Text = "Ubic."
        Me.lbUbic.Tooltip = ""
        Me.lbUbic.UseMnemonic = False
        '
        'pnApri
        '
        Me.pnApri.AllowDrop = True
        Me.pnApri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnApri.Appearance.Options.UseBackColor = True
        Me.pnApri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnApri.Controls.Add(Me.pnMenuApri)
        Me.pnApri.Controls.Add(Me.grApri)
        Me.pnApri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnApri.Location = New System.Drawing.Point(0, 272)
        Me.pnApri.Name = "pnApri"
        Me.pnApri.NTSActiveTrasparency = True
        Me.pnApri.Size = New System.Drawing.Size(240, 270)
        Me.pnApri.TabIndex = 25
        Me.pnApri.Text = "Colloca"
        '
        'pnMenuApri
        '
        Me.pnMenuApri.AllowDrop = True
        Me.pnMenuApri.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.pnMenuApri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMenuApri.Appearance.Options.UseBackColor = True
        Me.pnMenuApri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMenuApri.Controls.Add(Me.cmdConfermaApri)
        Me.pnMenuApri.Controls.Add(Me.cmdAnnullaApri)
        Me.pnMenuApri.Controls.Add(Me.cmdGiuApri)
        Me.pnMenuApri.Controls.Add(Me.cmdSuApri)
        Me.pnMenuApri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMenuApri.Location = New System.Drawing.Point(0, 224)
        Me.pnMenuApri.Name = "pnMenuApri"
        Me.pnMenuApri.NTSActiveTrasparency = True
        Me.pnMenuApri.Size = New System.Drawing.Size(240, 46)
        Me.pnMenuApri.TabIndex = 23
        Me.pnMenuApri.Text = "Menu"
        '
        'cmdConfermaApri
        '
        Me.cmdConfermaApri.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdConfermaApri.Image = CType(resources.GetObject("cmdConfermaApri.Image"), System.Drawing.Image)
        Me.cmdConfermaApri.ImageText = ""
        Me.cmdConfermaApri.Location = New System.Drawing.Point(172, 3)
        Me.cmdConfermaApri.Name = "cmdConfermaApri"
        Me.cmdConfermaApri.Size = New System.Drawing.Size(65, 40)
        Me.cmdConfermaApri.TabIndex = 1
        '
        'cmdAnnullaApri
        '
        Me.cmdAnnullaApri.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.cmdAnnullaApri.Image = CType(resources.GetObject("cmdAnnullaApri.Image"), System.Drawing.Image)
        Me.cmdAnnullaApri.ImageText = ""
        Me.cmdAnnullaApri.Location = New System.Drawing.Point(4, 3)
        Me.cmdAnnullaApri.Name = "cmdAnnullaApri"
        Me.cmdAnnullaApri.Size = New System.Drawing.Size(70, 40)
        Me.cmdAnnullaApri.TabIndex = 0
        '
        'cmdGiuApri
        '
        Me.cmdGiuApri.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdGiuApri.Image = CType(resources.GetObject("cmdGiuApri.Image"), System.Drawing.Image)
        Me.cmdGiuApri.ImageText = ""
        Me.cmdGiuApri.Location = New System.Drawing.Point(124, 3)
        Me.cmdGiuApri.Name = "cmdGiuApri"
        Me.cmdGiuApri.Size = New System.Drawing.Size(40, 40)
        Me.cmdGiuApri.TabIndex = 3
        '
        'cmdSuApri
        '
        Me.cmdSuApri.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSuApri.Image = CType(resources.GetObject("cmdSuApri.Image"), System.Drawing.Image)
        Me.cmdSuApri.ImageText = ""
        Me.cmdSuApri.Location = New System.Drawing.Point(82, 3)
        Me.cmdSuApri.Name = "cmdSuApri"
        Me.cmdSuApri.Size = New System.Drawing.Size(40, 40)
        Me.cmdSuApri.TabIndex = 2
        '
        'grApri
        '
        Me.grApri.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'grApri.EmbeddedNavigator
        '
        Me.grApri.EmbeddedNavigator.Name = ""
        Me.grApri.Location = New System.Drawing.Point(3, 3)
        Me.grApri.MainView = Me.grvApri
        Me.grApri.Name = "grApri"
        Me.grApri.Size = New System.Drawing.Size(234, 220)
        Me.grApri.TabIndex = 1
        Me.grApri.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvApri})
        '
        'grvApri
        '
        Me.grvApri.ActiveFilterEnabled = False
        Me.grvApri.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_opnome, Me.xx_datmov})
        Me.grvApri.Enabled = False
        Me.grvApri.GridControl = Me.grApri
        Me.grvApri.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
        Me.grvApri.MinRowHeight = 14
        Me.grvApri.Name = "grvApri"
        Me.grvApri.NTSAllowDelete = True
        Me.grvApri.NTSAllowInsert = True
        Me.grvApri.NTSAllowUpdate = True
        Me.grvApri.NTSMenuContext = Nothing
        Me.grvApri.OptionsBehavior.Editable = False
        Me.grvApri.OptionsCustomization.AllowRowSizing = True
        Me.grvApri.OptionsFilter.AllowFilterEditor = False
        Me.grvApri.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvApri.OptionsNavigation.UseTabKey = False
        Me.grvApri.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvApri.OptionsView.ColumnAutoWidth = False
        Me.grvApri.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvApri.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvApri.OptionsView.ShowGroupPanel = False
        Me.grvApri.RowHeight = 14
        Me.grvApri.OptionsView.ShowIndicator = False
        '
        'xx_opnome
        '
        Me.xx_opnome.AppearanceCell.Options.UseBackColor = True
        Me.xx_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_opnome.Caption = "Nome"
        Me.xx_opnome.Enabled = True
        Me.xx_opnome.FieldName = "xx_opnome"
        Me.xx_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_opnome.Name = "xx_opnome"
        Me.xx_opnome.NTSRepositoryComboBox = Nothing
        Me.xx_opnome.NTSRepositoryItemCheck = Nothing
        Me.xx_opnome.NTSRepositoryItemMemo = Nothing
        Me.xx_opnome.NTSRepositoryItemText = Nothing
        Me.xx_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_opnome.OptionsFilter.AllowFilter = False
        Me.xx_opnome.Visible = True
        Me.xx_opnome.VisibleIndex = 0
        Me.xx_opnome.Width = 78
        '
        'xx_datmov
        '
        Me.xx_datmov.AppearanceCell.Options.UseBackColor = True
        Me.xx_datmov.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datmov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datmov.Caption = "Data"
        Me.xx_datmov.Enabled = True
        Me.xx_datmov.FieldName = "xx_datmov"
        Me.xx_datmov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datmov.Name = "xx_datmov"
        Me.xx_datmov.NTSRepositoryComboBox = Nothing
        Me.xx_datmov.NTSRepositoryItemCheck = Nothing
        Me.xx_datmov.NTSRepositoryItemMemo = Nothing
        Me.xx_datmov.NTSRepositoryItemText = Nothing
        Me.xx_datmov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_datmov.OptionsFilter.AllowFilter = False
        Me.xx_datmov.Visible = True
        Me.xx_datmov.VisibleIndex = 1
        Me.xx_datmov.Width = 70
        '
        'pnMovi
        '
        Me.pnMovi.AllowDrop = True
        Me.pnMovi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMovi.Appearance.Options.UseBackColor = True
        Me.pnMovi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMovi.Controls.Add(Me.cmdDxMovi)
        Me.pnMovi.Controls.Add(Me.cmdSxMovi)
        Me.pnMovi.Controls.Add(Me.cmdIndmovi)
        Me.pnMovi.Controls.Add(Me.cmdGiuMovi)
        Me.pnMovi.Controls.Add(Me.cmdSuMovi)
        Me.pnMovi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMovi.Location = New System.Drawing.Point(246, 576)
        Me.pnMovi.Name = "pnMovi"
        Me.pnMovi.NTSActiveTrasparency = True
        Me.pnMovi.Size = New System.Drawing.Size(240, 46)
        Me.pnMovi.TabIndex = 23
        Me.pnMovi.Text = "Menu"
        '
        'cmdDxMovi
        '
        Me.cmdDxMovi.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdDxMovi.Image = CType(resources.GetObject("cmdDxMovi.Image"), System.Drawing.Image)
        Me.cmdDxMovi.ImageText = ""
        Me.cmdDxMovi.Location = New System.Drawing.Point(197, 3)
        Me.cmdDxMovi.Name = "cmdDxMovi"
        Me.cmdDxMovi.Size = New System.Drawing.Size(40, 40)
        Me.cmdDxMovi.TabIndex = 4
        '
        'cmdSxMovi
        '
        Me.cmdSxMovi.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdSxMovi.Image = CType(resources.GetObject("cmdSxMovi.Image"), System.Drawing.Image)
        Me.cmdSxMovi.ImageText = ""
        Me.cmdSxMovi.Location = New System.Drawing.Point(155, 3)
        Me.cmdSxMovi.Name = "cmdSxMovi"
        Me.cmdSxMovi.Size = New System.Drawing.Size(40, 40)
        Me.cmdSxMovi.TabIndex = 1
        '
        'cmdIndmovi
        '
        Me.cmdIndmovi.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.cmdIndmovi.Appearance.Options.UseTextOptions = True
        Me.cmdIndmovi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdIndmovi.Image = CType(resources.GetObject("cmdIndmovi.Image"), System.Drawing.Image)
        Me.cmdIndmovi.ImageText = ""
        Me.cmdIndmovi.Location = New System.Drawing.Point(3, 3)
        Me.cmdIndmovi.Name = "cmdIndmovi"
        Me.cmdIndmovi.Size = New System.Drawing.Size(60, 40)
        Me.cmdIndmovi.TabIndex = 0
        '
        'cmdGiuMovi
        '
        Me.cmdGiuMovi.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdGiuMovi.Image = CType(resources.GetObject("cmdGiuMovi.Image"), System.Drawing.Image)
        Me.cmdGiuMovi.ImageText = ""
        Me.cmdGiuMovi.Location = New System.Drawing.Point(110, 3)
        Me.cmdGiuMovi.Name = "cmdGiuMovi"
        Me.cmdGiuMovi.Size = New System.Drawing.Size(40, 40)
        Me.cmdGiuMovi.TabIndex = 3
        '
        'cmdSuMovi
        '
        Me.cmdSuMovi.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSuMovi.Image = CType(resources.GetObject("cmdSuMovi.Image"), System.Drawing.Image)
        Me.cmdSuMovi.ImageText = ""
        Me.cmdSuMovi.Location = New System.Drawing.Point(68, 3)
        Me.cmdSuMovi.Name = "cmdSuMovi"
        Me.cmdSuMovi.Size = New System.Drawing.Size(40, 40)
        Me.cmdSuMovi.TabIndex = 2
        '
        'pnInfo
        '
        Me.pnInfo.AllowDrop = True
        Me.pnInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfo.Appearance.Options.UseBackColor = True
        Me.pnInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfo.Controls.Add(Me.cmdEticArti)
        Me.pnInfo.Controls.Add(Me.cmdDettArtico)
        Me.pnInfo.Controls.Add(Me.cmdStampaUdC)
        Me.pnInfo.Controls.Add(Me.cmdIndinfo)
        Me.pnInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfo.Location = New System.Drawing.Point(246, 626)
        Me.pnInfo.Name = "pnInfo"
        Me.pnInfo.NTSActiveTrasparency = True
        Me.pnInfo.Size = New System.Drawing.Size(240, 47)
        Me.pnInfo.TabIndex = 27
        Me.pnInfo.Text = "Informazioni"
        Me.pnInfo.Visible = False
        '
        'cmdEticArti
        '
        Me.cmdEticArti.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdEticArti.Appearance.Options.UseTextOptions = True
        Me.cmdEticArti.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdEticArti.ImageText = ""
        Me.cmdEticArti.Location = New System.Drawing.Point(125, 4)
        Me.cmdEticArti.Name = "cmdEticArti"
        Me.cmdEticArti.Size = New System.Drawing.Size(55, 40)
        Me.cmdEticArti.TabIndex = 15
        Me.cmdEticArti.Text = "Etichetta articolo"
        '
        'cmdDettArtico
        '
        Me.cmdDettArtico.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdDettArtico.Appearance.Options.UseTextOptions = True
        Me.cmdDettArtico.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdDettArtico.ImageText = ""
        Me.cmdDettArtico.Location = New System.Drawing.Point(68, 4)
        Me.cmdDettArtico.Name = "cmdDettArtico"
        Me.cmdDettArtico.Size = New System.Drawing.Size(55, 40)
        Me.cmdDettArtico.TabIndex = 14
        Me.cmdDettArtico.Text = "Dettaglio articolo"
        '
        'cmdStampaUdC
        '
        Me.cmdStampaUdC.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdStampaUdC.Appearance.Options.UseTextOptions = True
        Me.cmdStampaUdC.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdStampaUdC.ImageText = ""
        Me.cmdStampaUdC.Location = New System.Drawing.Point(182, 4)
        Me.cmdStampaUdC.Name = "cmdStampaUdC"
        Me.cmdStampaUdC.Size = New System.Drawing.Size(55, 40)
        Me.cmdStampaUdC.TabIndex = 14
        Me.cmdStampaUdC.Text = "Stampa UdC"
        '
        'cmdIndinfo
        '
        Me.cmdIndinfo.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.cmdIndinfo.Appearance.Options.UseTextOptions = True
        Me.cmdIndinfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdIndinfo.Image = CType(resources.GetObject("cmdIndinfo.Image"), System.Drawing.Image)
        Me.cmdIndinfo.ImageText = ""
        Me.cmdIndinfo.Location = New System.Drawing.Point(3, 4)
        Me.cmdIndinfo.Name = "cmdIndinfo"
        Me.cmdIndinfo.Size = New System.Drawing.Size(60, 40)
        Me.cmdIndinfo.TabIndex = 10
        '
        'cmdEsistenza
        '
        Me.cmdEsistenza.Appearance.Options.UseTextOptions = True
        Me.cmdEsistenza.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdEsistenza.ImageText = ""
        Me.cmdEsistenza.Location = New System.Drawing.Point(3, 2)
        Me.cmdEsistenza.Name = "cmdEsistenza"
        Me.cmdEsistenza.Size = New System.Drawing.Size(60, 40)
        Me.cmdEsistenza.TabIndex = 12
        Me.cmdEsistenza.Text = "Esistenza articolo"
        '
        'cmdBarcode
        '
        Me.cmdBarcode.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdBarcode.Appearance.Options.UseTextOptions = True
        Me.cmdBarcode.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBarcode.ImageText = ""
        Me.cmdBarcode.Location = New System.Drawing.Point(177, 2)
        Me.cmdBarcode.Name = "cmdBarcode"
        Me.cmdBarcode.Size = New System.Drawing.Size(60, 40)
        Me.cmdBarcode.TabIndex = 13
        Me.cmdBarcode.Text = "Visualizza Barcode"
        '
        'cmdEsisubic
        '
        Me.cmdEsisubic.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdEsisubic.Appearance.Options.UseTextOptions = True
        Me.cmdEsisubic.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdEsisubic.ImageText = ""
        Me.cmdEsisubic.Location = New System.Drawing.Point(90, 2)
        Me.cmdEsisubic.Name = "cmdEsisubic"
        Me.cmdEsisubic.Size = New System.Drawing.Size(60, 40)
        Me.cmdEsisubic.TabIndex = 11
        Me.cmdEsisubic.Text = "Esistenza x ubicaz."
        '
        'pnInformazioni
        '
        Me.pnInformazioni.AllowDrop = True
        Me.pnInformazioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInformazioni.Appearance.Options.UseBackColor = True
        Me.pnInformazioni.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInformazioni.Controls.Add(Me.lbNComm)
        Me.pnInformazioni.Controls.Add(Me.lbNLotto)
        Me.pnInformazioni.Controls.Add(Me.ckInfoComm)
        Me.pnInformazioni.Controls.Add(Me.ckInfoLotto)
        Me.pnInformazioni.Controls.Add(Me.cmdBarcode)
        Me.pnInformazioni.Controls.Add(Me.lbBarcode)
        Me.pnInformazioni.Controls.Add(Me.cmdEsisubic)
        Me.pnInformazioni.Controls.Add(Me.cmdEsistenza)
        Me.pnInformazioni.Controls.Add(Me.lbUbiart)
        Me.pnInformazioni.Controls.Add(Me.lbEsiart)
        Me.pnInformazioni.Controls.Add(Me.lbArticolo)
        Me.pnInformazioni.Controls.Add(Me.cmdDxInfo)
        Me.pnInformazioni.Controls.Add(Me.cmdSxInfo)
        Me.pnInformazioni.Controls.Add(Me.cmdSuInfo)
        Me.pnInformazioni.Controls.Add(Me.grInfo)
        Me.pnInformazioni.Controls.Add(Me.cmdGiuInfo)
        Me.pnInformazioni.Controls.Add(Me.cmdAnnullaInfo)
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
        'lbNComm
        '
        Me.lbNComm.AutoSize = True
        Me.lbNComm.BackColor = System.Drawing.Color.Transparent
        Me.lbNComm.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNComm.Location = New System.Drawing.Point(200, 44)
        Me.lbNComm.Name = "lbNComm"
        Me.lbNComm.NTSDbField = ""
        Me.lbNComm.Size = New System.Drawing.Size(15, 16)
        Me.lbNComm.TabIndex = 24
        Me.lbNComm.Text = "n"
        Me.lbNComm.Tooltip = ""
        Me.lbNComm.UseMnemonic = False
        Me.lbNComm.Visible = False
        '
        'lbNLotto
        '
        Me.lbNLotto.AutoSize = True
        Me.lbNLotto.BackColor = System.Drawing.Color.Transparent
        Me.lbNLotto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNLotto.Location = New System.Drawing.Point(119, 44)
        Me.lbNLotto.Name = "lbNLotto"
        Me.lbNLotto.NTSDbField = ""
        Me.lbNLotto.Size = New System.Drawing.Size(15, 16)
        Me.lbNLotto.TabIndex = 23
        Me.lbNLotto.Text = "n"
        Me.lbNLotto.Tooltip = ""
        Me.lbNLotto.UseMnemonic = False
        Me.lbNLotto.Visible = False
        '
        'ckInfoComm
        '
        Me.ckInfoComm.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckInfoComm.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckInfoComm.EditValue = True
        Me.ckInfoComm.Location = New System.Drawing.Point(136, 42)
        Me.ckInfoComm.Name = "ckInfoComm"
        Me.ckInfoComm.NTSCheckValue = "S"
        Me.ckInfoComm.NTSUnCheckValue = "N"
        Me.ckInfoComm.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInfoComm.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckInfoComm.Properties.Appearance.Options.UseBackColor = True
        Me.ckInfoComm.Properties.Appearance.Options.UseFont = True
        Me.ckInfoComm.Properties.Caption = "Comm."
        Me.ckInfoComm.Size = New System.Drawing.Size(63, 21)
        Me.ckInfoComm.TabIndex = 22
        '
        'ckInfoLotto
        '
        Me.ckInfoLotto.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckInfoLotto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckInfoLotto.EditValue = True
        Me.ckInfoLotto.Location = New System.Drawing.Point(67, 42)
        Me.ckInfoLotto.Name = "ckInfoLotto"
        Me.ckInfoLotto.NTSCheckValue = "S"
        Me.ckInfoLotto.NTSUnCheckValue = "N"
        Me.ckInfoLotto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInfoLotto.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckInfoLotto.Properties.Appearance.Options.UseBackColor = True
        Me.ckInfoLotto.Properties.Appearance.Options.UseFont = True
        Me.ckInfoLotto.Properties.Caption = "Lotto"
        Me.ckInfoLotto.Size = New System.Drawing.Size(51, 21)
        Me.ckInfoLotto.TabIndex = 10
        '
        'lbBarcode
        '
        Me.lbBarcode.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.lbBarcode.BackColor = System.Drawing.Color.Transparent
        Me.lbBarcode.Location = New System.Drawing.Point(176, 1)
        Me.lbBarcode.Name = "lbBarcode"
        Me.lbBarcode.NTSDbField = ""
        Me.lbBarcode.Size = New System.Drawing.Size(62, 42)
        Me.lbBarcode.TabIndex = 21
        Me.lbBarcode.Tooltip = ""
        Me.lbBarcode.UseMnemonic = False
        '
        'lbUbiart
        '
        Me.lbUbiart.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbUbiart.BackColor = System.Drawing.Color.Transparent
        Me.lbUbiart.Location = New System.Drawing.Point(89, 1)
        Me.lbUbiart.Name = "lbUbiart"
        Me.lbUbiart.NTSDbField = ""
        Me.lbUbiart.Size = New System.Drawing.Size(62, 42)
        Me.lbUbiart.TabIndex = 20
        Me.lbUbiart.Tooltip = ""
        Me.lbUbiart.UseMnemonic = False
        '
        'lbEsiart
        '
        Me.lbEsiart.BackColor = System.Drawing.Color.Transparent
        Me.lbEsiart.Location = New System.Drawing.Point(2, 1)
        Me.lbEsiart.Name = "lbEsiart"
        Me.lbEsiart.NTSDbField = ""
        Me.lbEsiart.Size = New System.Drawing.Size(62, 42)
        Me.lbEsiart.TabIndex = 19
        Me.lbEsiart.Tooltip = ""
        Me.lbEsiart.UseMnemonic = False
        '
        'lbArticolo
        '
        Me.lbArticolo.AutoSize = True
        Me.lbArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lbArticolo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbArticolo.Location = New System.Drawing.Point(3, 43)
        Me.lbArticolo.Name = "lbArticolo"
        Me.lbArticolo.NTSDbField = ""
        Me.lbArticolo.Size = New System.Drawing.Size(51, 16)
        Me.lbArticolo.TabIndex = 18
        Me.lbArticolo.Text = "Articolo"
        Me.lbArticolo.Tooltip = ""
        Me.lbArticolo.UseMnemonic = False
        '
        'cmdDxInfo
        '
        Me.cmdDxInfo.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdDxInfo.Image = CType(resources.GetObject("cmdDxInfo.Image"), System.Drawing.Image)
        Me.cmdDxInfo.ImageText = ""
        Me.cmdDxInfo.Location = New System.Drawing.Point(197, 227)
        Me.cmdDxInfo.Name = "cmdDxInfo"
        Me.cmdDxInfo.Size = New System.Drawing.Size(40, 40)
        Me.cmdDxInfo.TabIndex = 15
        '
        'cmdSxInfo
        '
        Me.cmdSxInfo.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdSxInfo.Image = CType(resources.GetObject("cmdSxInfo.Image"), System.Drawing.Image)
        Me.cmdSxInfo.ImageText = ""
        Me.cmdSxInfo.Location = New System.Drawing.Point(154, 227)
        Me.cmdSxInfo.Name = "cmdSxInfo"
        Me.cmdSxInfo.Size = New System.Drawing.Size(40, 40)
        Me.cmdSxInfo.TabIndex = 15
        '
        'cmdSuInfo
        '
        Me.cmdSuInfo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSuInfo.Image = CType(resources.GetObject("cmdSuInfo.Image"), System.Drawing.Image)
        Me.cmdSuInfo.ImageText = ""
        Me.cmdSuInfo.Location = New System.Drawing.Point(64, 227)
        Me.cmdSuInfo.Name = "cmdSuInfo"
        Me.cmdSuInfo.Size = New System.Drawing.Size(40, 40)
        Me.cmdSuInfo.TabIndex = 8
        '
        'grInfo
        '
        Me.grInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'grInfo.EmbeddedNavigator
        '
        Me.grInfo.EmbeddedNavigator.Name = ""
        Me.grInfo.Location = New System.Drawing.Point(3, 63)
        Me.grInfo.MainView = Me.grvInfo
        Me.grInfo.Name = "grInfo"
        Me.grInfo.Size = New System.Drawing.Size(234, 163)
        Me.grInfo.TabIndex = 7
        Me.grInfo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvInfo})
        '
        'grvInfo
        '
        Me.grvInfo.ActiveFilterEnabled = False
        Me.grvInfo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_maga, Me.xx_ubicaz, Me.xx_barcode, Me.xx_lotto, Me.xx_comm, Me.xx_quant})
        Me.grvInfo.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvInfo.Enabled = False
        Me.grvInfo.GridControl = Me.grInfo
        Me.grvInfo.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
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
        Me.grvInfo.RowHeight = 14
        Me.grvInfo.OptionsView.ShowIndicator = False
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
        Me.xx_maga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.xx_ubicaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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

    End Sub
End Class
