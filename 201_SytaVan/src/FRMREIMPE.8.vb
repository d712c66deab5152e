Imports BusinessLogic.BEREGSRE
Imports BusinessLogic.BERECORE
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CPY
Imports BusinessLogic.BEVECOPA
Imports SytaVan.NTSStringManager
Imports System.Math
Partial Public Class FRMREIMPE
    Inherits FRM__CHIL


    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREIMPE))
		Me.cmdSelTutti.ImagePath = ""
		Me.cmdSelTutti.ImageText = "Sel. tutti"
		Me.cmdSelTutti.Location = New System.Drawing.Point(636, 3)
		Me.cmdSelTutti.Name = "cmdSelTutti"
		Me.cmdSelTutti.NTSContextMenu = Nothing
		Me.cmdSelTutti.Size = New System.Drawing.Size(75, 48)
		Me.cmdSelTutti.TabIndex = 21
		Me.cmdSelTutti.Text = "Sel. tutti"
		Me.cmdDeselTutti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdDeselTutti.Appearance.Options.UseTextOptions = True
		Me.cmdDeselTutti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdDeselTutti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdDeselTutti.Image = CType(resources.GetObject("cmdDeselTutti.Image"), System.Drawing.Image)
		Me.cmdDeselTutti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdDeselTutti.ImagePath = ""
		Me.cmdDeselTutti.ImageText = "Desel. tutti"
		Me.cmdDeselTutti.Location = New System.Drawing.Point(714, 3)
		Me.cmdDeselTutti.Name = "cmdDeselTutti"
		Me.cmdDeselTutti.NTSContextMenu = Nothing
		Me.cmdDeselTutti.Size = New System.Drawing.Size(75, 48)
		Me.cmdDeselTutti.TabIndex = 22
		Me.cmdDeselTutti.Text = "Desel. tutti"
		Me.opRighe.Cursor = System.Windows.Forms.Cursors.Default
		Me.opRighe.Location = New System.Drawing.Point(161, 2)
		Me.opRighe.Name = "opRighe"
		Me.opRighe.NTSCheckValue = "S"
		Me.opRighe.Properties.AllowFocused = False
		Me.opRighe.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.opRighe.Properties.Appearance.Options.UseBackColor = True
		Me.opRighe.Properties.AutoHeight = False
		Me.opRighe.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
		Me.opRighe.Properties.Caption = "Righe impegni cliente"
		Me.opRighe.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
		Me.opRighe.Size = New System.Drawing.Size(155, 49)
		Me.opRighe.TabIndex = 1
		Me.opTestate.Cursor = System.Windows.Forms.Cursors.Default
		Me.opTestate.Location = New System.Drawing.Point(3, 2)
		Me.opTestate.Name = "opTestate"
		Me.opTestate.NTSCheckValue = "S"
		Me.opTestate.Properties.AllowFocused = False
		Me.opTestate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.opTestate.Properties.Appearance.Options.UseBackColor = True
		Me.opTestate.Properties.AutoHeight = False
		Me.opTestate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
		Me.opTestate.Properties.Caption = "Testate impegni\preventivi"
		Me.opTestate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
		Me.opTestate.Size = New System.Drawing.Size(155, 49)
		Me.opTestate.TabIndex = 0
		Me.pnBottom.AllowDrop = True
		Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnBottom.Appearance.Options.UseBackColor = True
		Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnBottom.Controls.Add(Me.edBarcode)
		Me.pnBottom.Controls.Add(Me.lbTipo)
		Me.pnBottom.Controls.Add(Me.cmdEsci)
		Me.pnBottom.Controls.Add(Me.cmdCancella)
		Me.pnBottom.Controls.Add(Me.cmdDaFile)
		Me.pnBottom.Controls.Add(Me.cmdAcquisisci)
		Me.pnBottom.Controls.Add(Me.cmdOk)
		Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnBottom.Location = New System.Drawing.Point(0, 399)
		Me.pnBottom.Name = "pnBottom"
		Me.pnBottom.NTSActiveTrasparency = True
		Me.pnBottom.Size = New System.Drawing.Size(792, 67)
		Me.pnBottom.TabIndex = 9
		Me.pnBottom.Text = "NtsPanel1"
		'
		'edBarcode
		'
		Me.edBarcode.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.edBarcode.Cursor = System.Windows.Forms.Cursors.Default
		Me.edBarcode.Location = New System.Drawing.Point(399, 30)
		Me.edBarcode.Name = "edBarcode"
		Me.edBarcode.NTSDbField = ""
		Me.edBarcode.NTSForzaVisZoom = False
		Me.edBarcode.NTSOldValue = ""
		Me.edBarcode.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edBarcode.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edBarcode.Properties.AutoHeight = False
		Me.edBarcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edBarcode.Properties.MaxLength = 65536
		Me.edBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edBarcode.Size = New System.Drawing.Size(163, 30)
		Me.edBarcode.TabIndex = 18
		'
		'lbTipo
		'
		Me.lbTipo.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.lbTipo.AutoSize = True
		Me.lbTipo.BackColor = System.Drawing.Color.Transparent
		Me.lbTipo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbTipo.ForeColor = System.Drawing.Color.Blue
		Me.lbTipo.Location = New System.Drawing.Point(399, 6)
		Me.lbTipo.Name = "lbTipo"
		Me.lbTipo.NTSDbField = ""
		Me.lbTipo.Size = New System.Drawing.Size(146, 16)
		Me.lbTipo.TabIndex = 19
		Me.lbTipo.Text = "Modalita: ACQUISISCI"
		Me.lbTipo.Tooltip = ""
		Me.lbTipo.UseMnemonic = False
		'
		'cmdEsci
		'
		Me.cmdEsci.AllowFocus = False
		Me.cmdEsci.Appearance.Options.UseTextOptions = True
		Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
		Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdEsci.ImagePath = ""
		Me.cmdEsci.ImageText = "Esci"
		Me.cmdEsci.Location = New System.Drawing.Point(3, 3)
		Me.cmdEsci.Name = "cmdEsci"
		Me.cmdEsci.NTSContextMenu = Nothing
		Me.cmdEsci.Size = New System.Drawing.Size(101, 60)
		Me.cmdEsci.TabIndex = 9
		Me.cmdEsci.TabStop = False
		Me.cmdEsci.Text = "Esci"
		'
		'cmdCancella
		'
		Me.cmdCancella.AllowFocus = False
		Me.cmdCancella.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdCancella.Appearance.Options.UseTextOptions = True
		Me.cmdCancella.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdCancella.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
		Me.cmdCancella.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdCancella.ImagePath = ""
		Me.cmdCancella.ImageText = "Cancella"
		Me.cmdCancella.Location = New System.Drawing.Point(323, 3)
		Me.cmdCancella.Name = "cmdCancella"
		Me.cmdCancella.NTSContextMenu = Nothing
		Me.cmdCancella.Size = New System.Drawing.Size(70, 60)
		Me.cmdCancella.TabIndex = 6
		Me.cmdCancella.TabStop = False
		Me.cmdCancella.Text = "Cancella"
		'
		'cmdDaFile
		'
		Me.cmdDaFile.AllowFocus = False
		Me.cmdDaFile.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdDaFile.Appearance.Options.UseTextOptions = True
		Me.cmdDaFile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdDaFile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdDaFile.Image = CType(resources.GetObject("cmdDaFile.Image"), System.Drawing.Image)
		Me.cmdDaFile.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdDaFile.ImagePath = ""
		Me.cmdDaFile.ImageText = "Acquisisci"
		Me.cmdDaFile.Location = New System.Drawing.Point(581, 3)
		Me.cmdDaFile.Name = "cmdDaFile"
		Me.cmdDaFile.NTSContextMenu = Nothing
		Me.cmdDaFile.Size = New System.Drawing.Size(70, 60)
		Me.cmdDaFile.TabIndex = 5
		Me.cmdDaFile.TabStop = False
		Me.cmdDaFile.Text = "Acquisisci"
		'
		'cmdAcquisisci
		'
		Me.cmdAcquisisci.AllowFocus = False
		Me.cmdAcquisisci.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdAcquisisci.Appearance.Options.UseTextOptions = True
		Me.cmdAcquisisci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdAcquisisci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdAcquisisci.Image = CType(resources.GetObject("cmdAcquisisci.Image"), System.Drawing.Image)
		Me.cmdAcquisisci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdAcquisisci.ImagePath = ""
		Me.cmdAcquisisci.ImageText = "Acquisisci"
		Me.cmdAcquisisci.Location = New System.Drawing.Point(250, 3)
		Me.cmdAcquisisci.Name = "cmdAcquisisci"
		Me.cmdAcquisisci.NTSContextMenu = Nothing
		Me.cmdAcquisisci.Size = New System.Drawing.Size(70, 60)
		Me.cmdAcquisisci.TabIndex = 5
		Me.cmdAcquisisci.TabStop = False
		Me.cmdAcquisisci.Text = "Acquisisci"
		'
		'cmdOk
		'
		Me.cmdOk.AllowFocus = False
		Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOk.Appearance.Options.UseTextOptions = True
		Me.cmdOk.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
		Me.cmdOk.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdOk.ImagePath = ""
		Me.cmdOk.ImageText = "Seleziona"
		Me.cmdOk.Location = New System.Drawing.Point(688, 3)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.NTSContextMenu = Nothing
		Me.cmdOk.Size = New System.Drawing.Size(101, 60)
		Me.cmdOk.TabIndex = 4
		Me.cmdOk.TabStop = False
		Me.cmdOk.Text = "Seleziona"
		'
		'xxa_seleziona
		'
		Me.xxa_seleziona.AppearanceCell.Options.UseBackColor = True
		Me.xxa_seleziona.AppearanceCell.Options.UseTextOptions = True
		Me.xxa_seleziona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.xxa_seleziona.Caption = "Seleziona"
		Me.xxa_seleziona.Enabled = True
		Me.xxa_seleziona.FieldName = "xxa_seleziona"
		Me.xxa_seleziona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.xxa_seleziona.Name = "xxa_seleziona"
		Me.xxa_seleziona.NTSRepositoryComboBox = Nothing
		Me.xxa_seleziona.NTSRepositoryItemCheck = Nothing
		Me.xxa_seleziona.NTSRepositoryItemMemo = Nothing
		Me.xxa_seleziona.NTSRepositoryItemText = Nothing
		Me.xxa_seleziona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.xxa_seleziona.OptionsFilter.AllowFilter = False
		Me.xxa_seleziona.Visible = True
		Me.xxa_seleziona.VisibleIndex = 0
		'
		'FRMREIMPE
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(792, 466)
		Me.Controls.Add(Me.pnAll)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Name = "FRMREIMPE"
		Me.NTSLastControlFocussed = Me.grAcc
		Me.Text = "EVADI IMPEGNI\PREVENTIVI"
		CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnAll.ResumeLayout(False)
		CType(Me.grComm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvComm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grAcc, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvAcc, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grTesta, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvTesta, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnTop.ResumeLayout(False)
		Me.pnTop.PerformLayout()
		CType(Me.opComande.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.opAcconti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.opRighe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.opTestate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnBottom.ResumeLayout(False)
		Me.pnBottom.PerformLayout()
		CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
