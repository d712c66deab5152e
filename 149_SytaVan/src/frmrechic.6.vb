Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponentPart5()
        Me.tpDocumenti.Appearance.HeaderActive.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpDocumenti.Appearance.HeaderActive.Options.UseFont = True
        Me.tpDocumenti.Appearance.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpDocumenti.Appearance.HeaderDisabled.Options.UseFont = True
        Me.tpDocumenti.Appearance.PageClient.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpDocumenti.Appearance.PageClient.Options.UseFont = True
        Me.tpDocumenti.Controls.Add(Me.pnFillDoc)
        Me.tpDocumenti.Enable = True
        Me.tpDocumenti.Name = "tpDocumenti"
        Me.tpDocumenti.Size = New System.Drawing.Size(783, 464)
        Me.tpDocumenti.Text = "Dettaglio Documenti"
        '
        'pnFillDoc
        '
        Me.pnFillDoc.AllowDrop = True
        Me.pnFillDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFillDoc.Appearance.Options.UseBackColor = True
        Me.pnFillDoc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFillDoc.Controls.Add(Me.grDettDoc)
        Me.pnFillDoc.Controls.Add(Me.spSpliiter)
        Me.pnFillDoc.Controls.Add(Me.pnBottomDoc)
        Me.pnFillDoc.Controls.Add(Me.grDocumenti)
        Me.pnFillDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFillDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFillDoc.Location = New System.Drawing.Point(0, 0)
        Me.pnFillDoc.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFillDoc.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFillDoc.Name = "pnFillDoc"
        Me.pnFillDoc.NTSActiveTrasparency = True
        Me.pnFillDoc.Size = New System.Drawing.Size(783, 464)
        Me.pnFillDoc.TabIndex = 15
        Me.pnFillDoc.Text = "NtsPanel2"
        '
        'grDettDoc
        '
        Me.grDettDoc.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grDettDoc.EmbeddedNavigator
        '
        Me.grDettDoc.EmbeddedNavigator.Name = ""
        Me.grDettDoc.Location = New System.Drawing.Point(0, 199)
        Me.grDettDoc.MainView = Me.grvDettDoc
        Me.grDettDoc.Name = "grDettDoc"
        Me.grDettDoc.Size = New System.Drawing.Size(783, 226)
        Me.grDettDoc.TabIndex = 0
        Me.grDettDoc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDettDoc})
        '
        'grvDettDoc
        '
        Me.grvDettDoc.ActiveFilterEnabled = False
        Me.grvDettDoc.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm1_anno, Me.tm1_serie, Me.tm1_numdoc, Me.tm1_tipork, Me.xx1_totdoc, Me.xx1_incassato, Me.tm1_codpaga2, Me.xx1_codpaga2, Me.tm1_pagato2valu, Me.xx1_desvalu, Me.tm1_pagato2v, Me.tm1_pagato2, Me.tm1_codpaga, Me.xx1_codpaga, Me.tm1_pagato, Me.tm1_resto, Me.tm1_totdoc})
        Me.grvDettDoc.Enabled = True
        Me.grvDettDoc.GridControl = Me.grDettDoc
        Me.grvDettDoc.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDettDoc.MinRowHeight = 14
        Me.grvDettDoc.Name = "grvDettDoc"
        Me.grvDettDoc.NTSAllowDelete = True
        Me.grvDettDoc.NTSAllowInsert = True
        Me.grvDettDoc.NTSAllowUpdate = True
        Me.grvDettDoc.NTSMenuContext = Nothing
        Me.grvDettDoc.OptionsCustomization.AllowRowSizing = True
        Me.grvDettDoc.OptionsFilter.AllowFilterEditor = False
        Me.grvDettDoc.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDettDoc.OptionsNavigation.UseTabKey = False
        Me.grvDettDoc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDettDoc.OptionsView.ColumnAutoWidth = False
        Me.grvDettDoc.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDettDoc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDettDoc.OptionsView.ShowGroupPanel = False
        Me.grvDettDoc.RowHeight = 14
        '
        'spSpliiter
        '
        Me.spSpliiter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spSpliiter.Dock = System.Windows.Forms.DockStyle.Top
        Me.spSpliiter.Location = New System.Drawing.Point(0, 196)
        Me.spSpliiter.Name = "spSpliiter"
        Me.spSpliiter.Size = New System.Drawing.Size(783, 3)
        Me.spSpliiter.TabIndex = 17
        Me.spSpliiter.TabStop = False
        '
        'pnBottomDoc
        '
        Me.pnBottomDoc.AllowDrop = True
        Me.pnBottomDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottomDoc.Appearance.Options.UseBackColor = True
        Me.pnBottomDoc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottomDoc.Controls.Add(Me.cmdCastelletti)
        Me.pnBottomDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottomDoc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottomDoc.Location = New System.Drawing.Point(0, 425)
        Me.pnBottomDoc.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnBottomDoc.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnBottomDoc.Name = "pnBottomDoc"
        Me.pnBottomDoc.NTSActiveTrasparency = True
        Me.pnBottomDoc.Size = New System.Drawing.Size(783, 39)
        Me.pnBottomDoc.TabIndex = 1
        Me.pnBottomDoc.Text = "NtsPanel1"
        '
        'cmdCastelletti
        '
        Me.cmdCastelletti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCastelletti.ImagePath = ""
        Me.cmdCastelletti.ImageText = ""
        Me.cmdCastelletti.Location = New System.Drawing.Point(658, 3)
        Me.cmdCastelletti.Name = "cmdCastelletti"
        Me.cmdCastelletti.NTSContextMenu = Nothing
        Me.cmdCastelletti.Size = New System.Drawing.Size(125, 34)
        Me.cmdCastelletti.TabIndex = 0
        Me.cmdCastelletti.Text = "Castelletti IVA"
        '
        'grDocumenti
        '
        Me.grDocumenti.Dock = System.Windows.Forms.DockStyle.Top
        '
        'grDocumenti.EmbeddedNavigator
        '
        Me.grDocumenti.EmbeddedNavigator.Name = ""
        Me.grDocumenti.Location = New System.Drawing.Point(0, 0)
        Me.grDocumenti.MainView = Me.grvDocumenti
        Me.grDocumenti.Name = "grDocumenti"
        Me.grDocumenti.Size = New System.Drawing.Size(783, 196)
        Me.grDocumenti.TabIndex = 0
        Me.grDocumenti.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDocumenti})
        '
        'grvDocumenti
        '
        Me.grvDocumenti.ActiveFilterEnabled = False
        Me.grvDocumenti.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cd_tipork, Me.cd_totdoc, Me.cd_valdoc, Me.cd_incdoc, Me.cd_noincdoc, Me.cd_valsco, Me.cd_incsco, Me.cd_noincsco})
        Me.grvDocumenti.Enabled = True
        Me.grvDocumenti.GridControl = Me.grDocumenti
        Me.grvDocumenti.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDocumenti.MinRowHeight = 14
        Me.grvDocumenti.Name = "grvDocumenti"
        Me.grvDocumenti.NTSAllowDelete = True
        Me.grvDocumenti.NTSAllowInsert = True
        Me.grvDocumenti.NTSAllowUpdate = True
        Me.grvDocumenti.NTSMenuContext = Nothing
        Me.grvDocumenti.OptionsCustomization.AllowRowSizing = True
        Me.grvDocumenti.OptionsFilter.AllowFilterEditor = False
        Me.grvDocumenti.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDocumenti.OptionsNavigation.UseTabKey = False
        Me.grvDocumenti.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDocumenti.OptionsView.ColumnAutoWidth = False
        Me.grvDocumenti.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDocumenti.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDocumenti.OptionsView.ShowGroupPanel = False
        Me.grvDocumenti.RowHeight = 14
        '
        'cd_tipork
        '
        Me.cd_tipork.AppearanceCell.Options.UseBackColor = True
        Me.cd_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.cd_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_tipork.Caption = "Documento"
        Me.cd_tipork.Enabled = True
        Me.cd_tipork.FieldName = "cd_tipork"
        Me.cd_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_tipork.Name = "cd_tipork"
        Me.cd_tipork.NTSRepositoryComboBox = Nothing
        Me.cd_tipork.NTSRepositoryItemCheck = Nothing
        Me.cd_tipork.NTSRepositoryItemMemo = Nothing
        Me.cd_tipork.NTSRepositoryItemText = Nothing
        Me.cd_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_tipork.OptionsFilter.AllowFilter = False
        Me.cd_tipork.Visible = True
        Me.cd_tipork.VisibleIndex = 0
        '
        'cd_totdoc
        '
        Me.cd_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.cd_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.cd_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_totdoc.Caption = "N° documenti"
        Me.cd_totdoc.Enabled = True
        Me.cd_totdoc.FieldName = "cd_totdoc"
        Me.cd_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_totdoc.Name = "cd_totdoc"
        Me.cd_totdoc.NTSRepositoryComboBox = Nothing
        Me.cd_totdoc.NTSRepositoryItemCheck = Nothing
        Me.cd_totdoc.NTSRepositoryItemMemo = Nothing
        Me.cd_totdoc.NTSRepositoryItemText = Nothing
        Me.cd_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_totdoc.OptionsFilter.AllowFilter = False
        Me.cd_totdoc.Visible = True
        Me.cd_totdoc.VisibleIndex = 1
        '
        'cd_valdoc
        '
        Me.cd_valdoc.AppearanceCell.Options.UseBackColor = True
        Me.cd_valdoc.AppearanceCell.Options.UseTextOptions = True
        Me.cd_valdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_valdoc.Caption = "Valore documenti"
        Me.cd_valdoc.Enabled = True
        Me.cd_valdoc.FieldName = "cd_valdoc"
        Me.cd_valdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_valdoc.Name = "cd_valdoc"
        Me.cd_valdoc.NTSRepositoryComboBox = Nothing
        Me.cd_valdoc.NTSRepositoryItemCheck = Nothing
        Me.cd_valdoc.NTSRepositoryItemMemo = Nothing
        Me.cd_valdoc.NTSRepositoryItemText = Nothing
        Me.cd_valdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_valdoc.OptionsFilter.AllowFilter = False
        Me.cd_valdoc.Visible = True
        Me.cd_valdoc.VisibleIndex = 2
        '
        'cd_incdoc
        '
        Me.cd_incdoc.AppearanceCell.Options.UseBackColor = True
        Me.cd_incdoc.AppearanceCell.Options.UseTextOptions = True
        Me.cd_incdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_incdoc.Caption = "Incassato documenti"
        Me.cd_incdoc.Enabled = True
        Me.cd_incdoc.FieldName = "cd_incdoc"
        Me.cd_incdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_incdoc.Name = "cd_incdoc"
        Me.cd_incdoc.NTSRepositoryComboBox = Nothing
        Me.cd_incdoc.NTSRepositoryItemCheck = Nothing
        Me.cd_incdoc.NTSRepositoryItemMemo = Nothing
        Me.cd_incdoc.NTSRepositoryItemText = Nothing
        Me.cd_incdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_incdoc.OptionsFilter.AllowFilter = False
        Me.cd_incdoc.Visible = True
        Me.cd_incdoc.VisibleIndex = 3
        '
        'cd_noincdoc
        '
        Me.cd_noincdoc.AppearanceCell.Options.UseBackColor = True
        Me.cd_noincdoc.AppearanceCell.Options.UseTextOptions = True
        Me.cd_noincdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_noincdoc.Caption = "Non Riscosso documenti"
        Me.cd_noincdoc.Enabled = True
        Me.cd_noincdoc.FieldName = "cd_noincdoc"
        Me.cd_noincdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_noincdoc.Name = "cd_noincdoc"
        Me.cd_noincdoc.NTSRepositoryComboBox = Nothing
        Me.cd_noincdoc.NTSRepositoryItemCheck = Nothing
        Me.cd_noincdoc.NTSRepositoryItemMemo = Nothing
        Me.cd_noincdoc.NTSRepositoryItemText = Nothing
        Me.cd_noincdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_noincdoc.OptionsFilter.AllowFilter = False
        Me.cd_noincdoc.Visible = True
        Me.cd_noincdoc.VisibleIndex = 4
        '
        'cd_valsco
        '
        Me.cd_valsco.AppearanceCell.Options.UseBackColor = True
        Me.cd_valsco.AppearanceCell.Options.UseTextOptions = True
        Me.cd_valsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_valsco.Caption = "Valore scontrini"
        Me.cd_valsco.Enabled = True
        Me.cd_valsco.FieldName = "cd_valsco"
        Me.cd_valsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_valsco.Name = "cd_valsco"
        Me.cd_valsco.NTSRepositoryComboBox = Nothing
        Me.cd_valsco.NTSRepositoryItemCheck = Nothing
        Me.cd_valsco.NTSRepositoryItemMemo = Nothing
        Me.cd_valsco.NTSRepositoryItemText = Nothing
        Me.cd_valsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_valsco.OptionsFilter.AllowFilter = False
        Me.cd_valsco.Visible = True
        Me.cd_valsco.VisibleIndex = 5
        '
        'cd_incsco
        '
        Me.cd_incsco.AppearanceCell.Options.UseBackColor = True
        Me.cd_incsco.AppearanceCell.Options.UseTextOptions = True
        Me.cd_incsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_incsco.Caption = "Incassato scontrini"
        Me.cd_incsco.Enabled = True
        Me.cd_incsco.FieldName = "cd_incsco"
        Me.cd_incsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_incsco.Name = "cd_incsco"
        Me.cd_incsco.NTSRepositoryComboBox = Nothing
        Me.cd_incsco.NTSRepositoryItemCheck = Nothing
        Me.cd_incsco.NTSRepositoryItemMemo = Nothing
        Me.cd_incsco.NTSRepositoryItemText = Nothing
        Me.cd_incsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_incsco.OptionsFilter.AllowFilter = False
        Me.cd_incsco.Visible = True
        Me.cd_incsco.VisibleIndex = 6
        '
        'cd_noincsco
        '
        Me.cd_noincsco.AppearanceCell.Options.UseBackColor = True
        Me.cd_noincsco.AppearanceCell.Options.UseTextOptions = True
        Me.cd_noincsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cd_noincsco.Caption = "Non Riscosso scontrini"
        Me.cd_noincsco.Enabled = True
        Me.cd_noincsco.FieldName = "cd_noincsco"
        Me.cd_noincsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_noincsco.Name = "cd_noincsco"
        Me.cd_noincsco.NTSRepositoryComboBox = Nothing
        Me.cd_noincsco.NTSRepositoryItemCheck = Nothing
        Me.cd_noincsco.NTSRepositoryItemMemo = Nothing
        Me.cd_noincsco.NTSRepositoryItemText = Nothing
        Me.cd_noincsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_noincsco.OptionsFilter.AllowFilter = False
        Me.cd_noincsco.Visible = True
        Me.cd_noincsco.VisibleIndex = 7
        '
        'FRMRECHIC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.tcCassa)
        Me.Controls.Add(Me.pnTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMRECHIC"
        Me.Text = "CHIUSURE DI CASSA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.fmContanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmContanti.ResumeLayout(False)
        Me.fmContanti.PerformLayout()
        CType(Me.ed2e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed20e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed50e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed100e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed200e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed500e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed1e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed50c.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed20c.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed10c.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed5c.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed2c.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed1c.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed10e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed5e.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        Me.pnRight.PerformLayout()
        CType(Me.edCalcoliPrec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRisCalcola.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCalcola.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.grDett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grChic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvChic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcCassa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcCassa.ResumeLayout(False)
        Me.tpCassa.ResumeLayout(False)
        CType(Me.pnDettaglioCassa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDettaglioCassa.ResumeLayout(False)
        Me.tpDocumenti.ResumeLayout(False)
        CType(Me.pnFillDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFillDoc.ResumeLayout(False)
        CType(Me.grDettDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDettDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottomDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottomDoc.ResumeLayout(False)
        CType(Me.grDocumenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDocumenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
