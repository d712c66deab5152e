Partial Class FRMORHLMO
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart6()
        Me.xx_quadaeva12.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva12.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva12.Visible = True
        Me.xx_quadaeva12.VisibleIndex = 129
        Me.xx_quadaeva13.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva13.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva13.Caption = "Q.D.13"
        Me.xx_quadaeva13.Enabled = False
        Me.xx_quadaeva13.FieldName = "xx_quadaeva13"
        Me.xx_quadaeva13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva13.Name = "xx_quadaeva13"
        Me.xx_quadaeva13.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva13.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva13.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva13.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva13.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva13.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva13.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva13.Visible = True
        Me.xx_quadaeva13.VisibleIndex = 130
        Me.xx_quadaeva14.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva14.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva14.Caption = "Q.D.14"
        Me.xx_quadaeva14.Enabled = False
        Me.xx_quadaeva14.FieldName = "xx_quadaeva14"
        Me.xx_quadaeva14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva14.Name = "xx_quadaeva14"
        Me.xx_quadaeva14.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva14.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva14.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva14.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva14.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva14.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva14.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva14.Visible = True
        Me.xx_quadaeva14.VisibleIndex = 131
        Me.xx_quadaeva15.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva15.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva15.Caption = "Q.D.15"
        Me.xx_quadaeva15.Enabled = False
        Me.xx_quadaeva15.FieldName = "xx_quadaeva15"
        Me.xx_quadaeva15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva15.Name = "xx_quadaeva15"
        Me.xx_quadaeva15.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva15.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva15.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva15.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva15.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva15.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva15.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva15.Visible = True
        Me.xx_quadaeva15.VisibleIndex = 132
        Me.xx_quadaeva16.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva16.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva16.Caption = "Q.D.16"
        Me.xx_quadaeva16.Enabled = False
        Me.xx_quadaeva16.FieldName = "xx_quadaeva16"
        Me.xx_quadaeva16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva16.Name = "xx_quadaeva16"
        Me.xx_quadaeva16.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva16.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva16.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva16.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva16.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva16.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva16.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva16.Visible = True
        Me.xx_quadaeva16.VisibleIndex = 133
        Me.xx_quadaeva17.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva17.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva17.Caption = "Q.D.17"
        Me.xx_quadaeva17.Enabled = False
        Me.xx_quadaeva17.FieldName = "xx_quadaeva17"
        Me.xx_quadaeva17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva17.Name = "xx_quadaeva17"
        Me.xx_quadaeva17.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva17.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva17.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva17.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva17.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva17.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva17.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva17.Visible = True
        Me.xx_quadaeva17.VisibleIndex = 134
        Me.xx_quadaeva18.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva18.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva18.Caption = "Q.D.18"
        Me.xx_quadaeva18.Enabled = False
        Me.xx_quadaeva18.FieldName = "xx_quadaeva18"
        Me.xx_quadaeva18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva18.Name = "xx_quadaeva18"
        Me.xx_quadaeva18.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva18.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva18.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva18.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva18.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva18.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva18.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva18.Visible = True
        Me.xx_quadaeva18.VisibleIndex = 135
        Me.xx_quadaeva19.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva19.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva19.Caption = "Q.D.19"
        Me.xx_quadaeva19.Enabled = False
        Me.xx_quadaeva19.FieldName = "xx_quadaeva19"
        Me.xx_quadaeva19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva19.Name = "xx_quadaeva19"
        Me.xx_quadaeva19.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva19.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva19.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva19.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva19.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva19.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva19.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva19.Visible = True
        Me.xx_quadaeva19.VisibleIndex = 136
        Me.xx_quadaeva20.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva20.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva20.Caption = "Q.D.20"
        Me.xx_quadaeva20.Enabled = False
        Me.xx_quadaeva20.FieldName = "xx_quadaeva20"
        Me.xx_quadaeva20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva20.Name = "xx_quadaeva20"
        Me.xx_quadaeva20.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva20.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva20.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva20.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva20.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva20.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva20.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva20.Visible = True
        Me.xx_quadaeva20.VisibleIndex = 137
        Me.xx_quadaeva21.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva21.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva21.Caption = "Q.D.21"
        Me.xx_quadaeva21.Enabled = False
        Me.xx_quadaeva21.FieldName = "xx_quadaeva21"
        Me.xx_quadaeva21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva21.Name = "xx_quadaeva21"
        Me.xx_quadaeva21.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva21.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva21.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva21.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva21.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva21.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva21.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva21.Visible = True
        Me.xx_quadaeva21.VisibleIndex = 138
        Me.xx_quadaeva22.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva22.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva22.Caption = "Q.D.22"
        Me.xx_quadaeva22.Enabled = False
        Me.xx_quadaeva22.FieldName = "xx_quadaeva22"
        Me.xx_quadaeva22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva22.Name = "xx_quadaeva22"
        Me.xx_quadaeva22.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva22.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva22.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva22.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva22.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva22.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva22.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva22.Visible = True
        Me.xx_quadaeva22.VisibleIndex = 139
        Me.xx_quadaeva23.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva23.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva23.Caption = "Q.D.23"
        Me.xx_quadaeva23.Enabled = False
        Me.xx_quadaeva23.FieldName = "xx_quadaeva23"
        Me.xx_quadaeva23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva23.Name = "xx_quadaeva23"
        Me.xx_quadaeva23.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva23.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva23.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva23.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva23.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva23.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva23.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva23.Visible = True
        Me.xx_quadaeva23.VisibleIndex = 140
        Me.xx_quadaeva24.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva24.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva24.Caption = "Q.D.24"
        Me.xx_quadaeva24.Enabled = False
        Me.xx_quadaeva24.FieldName = "xx_quadaeva24"
        Me.xx_quadaeva24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva24.Name = "xx_quadaeva24"
        Me.xx_quadaeva24.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva24.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva24.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva24.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva24.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_quadaeva24.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva24.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva24.Visible = True
        Me.xx_quadaeva24.VisibleIndex = 141
        'NtsGridView1
        Me.NtsGridView1.ActiveFilterEnabled = False
        Me.NtsGridView1.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
        Me.NtsGridView1.Enabled = True
        Me.NtsGridView1.GridControl = Me.grHlmo
        Me.NtsGridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.NtsGridView1.MinRowHeight = 14
        Me.NtsGridView1.Name = "NtsGridView1"
        Me.NtsGridView1.NTSAllowDelete = True
        Me.NtsGridView1.NTSAllowInsert = True
        Me.NtsGridView1.NTSAllowUpdate = True
        Me.NtsGridView1.NTSMenuContext = Nothing
        Me.NtsGridView1.OptionsCustomization.AllowRowSizing = True
        Me.NtsGridView1.OptionsFilter.AllowFilterEditor = False
        Me.NtsGridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.NtsGridView1.OptionsNavigation.UseTabKey = False
        Me.NtsGridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.NtsGridView1.OptionsView.ColumnAutoWidth = False
        Me.NtsGridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.NtsGridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.NtsGridView1.OptionsView.ShowGroupPanel = False
        Me.NtsGridView1.RowHeight = 14
        'frmEstremiDoc
        Me.frmEstremiDoc.AllowDrop = True
        Me.frmEstremiDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frmEstremiDoc.Appearance.Options.UseBackColor = True
        Me.frmEstremiDoc.Controls.Add(Me.edSerie)
        Me.frmEstremiDoc.Controls.Add(Me.edAnno)
        Me.frmEstremiDoc.Controls.Add(Me.cbTipoRk)
        Me.frmEstremiDoc.Controls.Add(Me.lbSerie)
        Me.frmEstremiDoc.Controls.Add(Me.lbAnno)
        Me.frmEstremiDoc.Controls.Add(Me.lbTipoRk)
        Me.frmEstremiDoc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.frmEstremiDoc.Location = New System.Drawing.Point(0, 209)
        Me.frmEstremiDoc.Name = "frmEstremiDoc"
        Me.frmEstremiDoc.Size = New System.Drawing.Size(598, 44)
        Me.frmEstremiDoc.TabIndex = 1
        Me.frmEstremiDoc.Text = "Estremi nuovo documento"
        Me.frmEstremiDoc.Visible = False
        'edSerie
        Me.edSerie.EditValue = ""
        Me.edSerie.Location = New System.Drawing.Point(398, 21)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(48, 20)
        Me.edSerie.TabIndex = 3
        'edAnno
        Me.edAnno.EditValue = "2014"
        Me.edAnno.Location = New System.Drawing.Point(307, 21)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = "2014"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(48, 20)
        Me.edAnno.TabIndex = 2
        'cbTipoRk
        Me.cbTipoRk.DataSource = Nothing
        Me.cbTipoRk.DisplayMember = ""
        Me.cbTipoRk.Location = New System.Drawing.Point(39, 21)
        Me.cbTipoRk.Name = "cbTipoRk"
        Me.cbTipoRk.NTSDbField = ""
        Me.cbTipoRk.Properties.AutoHeight = False
        Me.cbTipoRk.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoRk.Properties.DropDownRows = 30
        Me.cbTipoRk.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipoRk.SelectedValue = ""
        Me.cbTipoRk.Size = New System.Drawing.Size(223, 20)
        Me.cbTipoRk.TabIndex = 1
        Me.cbTipoRk.ValueMember = ""
        'lbSerie
        Me.lbSerie.AutoSize = True
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(361, 24)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSDbField = ""
        Me.lbSerie.Size = New System.Drawing.Size(31, 13)
        Me.lbSerie.TabIndex = 0
        Me.lbSerie.Text = "Serie"
        Me.lbSerie.Tooltip = ""
        Me.lbSerie.UseMnemonic = False
        'lbAnno
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(269, 24)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 0
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        'lbTipoRk
        Me.lbTipoRk.AutoSize = True
        Me.lbTipoRk.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoRk.Location = New System.Drawing.Point(6, 24)
        Me.lbTipoRk.Name = "lbTipoRk"
        Me.lbTipoRk.NTSDbField = ""
        Me.lbTipoRk.Size = New System.Drawing.Size(27, 13)
        Me.lbTipoRk.TabIndex = 0
        Me.lbTipoRk.Text = "Tipo"
        Me.lbTipoRk.Tooltip = ""
        Me.lbTipoRk.UseMnemonic = False
        'FRMORHLMO
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(711, 316)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnButton)
        Me.Controls.Add(Me.pnBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinimizeBox = False
        Me.Name = "FRMORHLMO"
        Me.Text = "SELEZIONE RIGHE D'ORDINE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        CType(Me.ckNoFigliKit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckArticolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAppro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCommeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConfermato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAppro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCommeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnButton.ResumeLayout(False)
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.grHlmo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvHlmo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frmEstremiDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmEstremiDoc.ResumeLayout(False)
        Me.frmEstremiDoc.PerformLayout()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoRk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
