Imports SytaVan.CLS__CLASS
Imports SytaVan.CLS_GENERR
Imports SytaVan.CLS__STD.CLS__STD
Imports System.ComponentModel
Imports NTSCL__GENER.CLS_GENER
Imports ADODB
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports SytaVan.ClsElabScadenze
Imports System.Math
Imports DevExpress.XtraSpreadsheet.Model
Imports SytaVan.ClsTipiDocumento
Imports SytaVan.CLS__CPAZ
Imports SytaVan.ClsTestataRigaDocumento
Imports SytaVan.ClsArticolo
Imports DevExpress.XtraEditors.ListControl
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLS_GESTDOCU
Imports DevExpress.XtraTreeList.Data
Imports DevExpress.CodeParser
Imports DevExpress.Emf
Imports Sytavan.CLS_VARPERS
Imports System.Data.SqlTypes
Imports SytaVan.CLS_DOCLG
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.Pdf.Core.Objects
Imports DevExpress.Export.Xl
Imports DevExpress.Utils.Win.Hook

Partial Public Class FRMVEBOLL : Inherits FRM__CHIL

    Private Sub InitializeComponentPart24()
        'inserisco parte delle initializecomponent perchè supera le 64k
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        Me.cmdCancContratto6.ImageOptions.Image = CType(resources.GetObject("cmdCancContratto6.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdCancContratto6.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdCancContratto6.Location = New System.Drawing.Point(0, 120)
        Me.cmdCancContratto6.Name = "cmdCancContratto6"
        Me.cmdCancContratto6.Size = New System.Drawing.Size(40, 20)
        Me.lbEt_datpromo.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datpromo.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_datpromo.Name = "lbEt_datpromo"
        Me.lbEt_datpromo.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_datpromo.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_datpromo.Text = "Contratti validi alla data"
        Me.lbEt_datpromo.UseMnemonic = False
        Me.edTm_datpromo.EditValue = "01/01/1900"
        Me.edTm_datpromo.Location = New System.Drawing.Point(144, 24)
        Me.edTm_datpromo.Name = "edTm_datpromo"
        Me.edTm_datpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_datpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_datpromo.Properties.AutoHeight = False
        Me.edTm_datpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_datpromo.Properties.MaxLength = 65536
        Me.edTm_datpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datpromo.Size = New System.Drawing.Size(84, 20)
        Me.edTm_codtes.EditValue = "0"
        Me.edTm_codtes.Enabled = False
        Me.edTm_codtes.Location = New System.Drawing.Point(144, 48)
        Me.edTm_codtes.Name = "edTm_codtes"
        Me.edTm_codtes.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes.Properties.AutoHeight = False
        Me.edTm_codtes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes.Properties.MaxLength = 65536
        Me.edTm_codtes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes.Size = New System.Drawing.Size(84, 20)
        Me.lbEt_orprom.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_orprom.Location = New System.Drawing.Point(232, 24)
        Me.lbEt_orprom.Name = "lbEt_orprom"
        Me.lbEt_orprom.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_orprom.Size = New System.Drawing.Size(56, 20)
        Me.lbEt_orprom.Text = "Ora"
        Me.lbEt_orprom.UseMnemonic = False
        Me.lbEt_codtes.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_codtes.Name = "lbEt_codtes"
        Me.lbEt_codtes.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_codtes.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_codtes.Text = "Contratto 1"
        Me.lbEt_codtes.UseMnemonic = False
        Me.edTm_orpromo.EditValue = "0"
        Me.edTm_orpromo.Location = New System.Drawing.Point(292, 24)
        Me.edTm_orpromo.Name = "edTm_orpromo"
        Me.edTm_orpromo.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_orpromo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_orpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_orpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_orpromo.Properties.AutoHeight = False
        Me.edTm_orpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_orpromo.Properties.MaxLength = 65536
        Me.edTm_orpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_orpromo.Size = New System.Drawing.Size(68, 20)
        Me.cmdCaricaContratti.Location = New System.Drawing.Point(4, 208)
        Me.cmdCaricaContratti.Name = "cmdCaricaContratti"
        Me.cmdCaricaContratti.Size = New System.Drawing.Size(224, 26)
        Me.cmdCaricaContratti.Text = "Ricarica Contratti"
        Me.lbEt_codtes2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes2.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_codtes2.Name = "lbEt_codtes2"
        Me.lbEt_codtes2.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_codtes2.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_codtes2.Text = "Contratto 2"
        Me.lbEt_codtes2.UseMnemonic = False
        Me.lbEt_codtes3.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes3.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_codtes3.Name = "lbEt_codtes3"
        Me.lbEt_codtes3.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_codtes3.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_codtes3.Text = "Contratto 3"
        Me.lbEt_codtes3.UseMnemonic = False
        Me.lbEt_codtes4.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes4.Location = New System.Drawing.Point(4, 120)
        Me.lbEt_codtes4.Name = "lbEt_codtes4"
        Me.lbEt_codtes4.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_codtes4.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_codtes4.Text = "Contratto 4"
        Me.lbEt_codtes4.UseMnemonic = False
        Me.lbEt_codtes5.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes5.Location = New System.Drawing.Point(4, 144)
        Me.lbEt_codtes5.Name = "lbEt_codtes5"
        Me.lbEt_codtes5.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_codtes5.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_codtes5.Text = "Contratto 5"
        Me.lbEt_codtes5.UseMnemonic = False
        Me.lbEt_codtes6.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes6.Location = New System.Drawing.Point(4, 168)
        Me.lbEt_codtes6.Name = "lbEt_codtes6"
        Me.lbEt_codtes6.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_codtes6.Size = New System.Drawing.Size(136, 20)
        Me.lbEt_codtes6.Text = "Contratto 6"
        Me.lbEt_codtes6.UseMnemonic = False
        Me.edTm_codtes2.EditValue = "0"
        Me.edTm_codtes2.Enabled = False
        Me.edTm_codtes2.Location = New System.Drawing.Point(144, 72)
        Me.edTm_codtes2.Name = "edTm_codtes2"
        Me.edTm_codtes2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes2.Properties.AutoHeight = False
        Me.edTm_codtes2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes2.Properties.MaxLength = 65536
        Me.edTm_codtes2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes2.Size = New System.Drawing.Size(84, 20)
        Me.edTm_codtes3.EditValue = "0"
        Me.edTm_codtes3.Enabled = False
        Me.edTm_codtes3.Location = New System.Drawing.Point(144, 96)
        Me.edTm_codtes3.Name = "edTm_codtes3"
        Me.edTm_codtes3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes3.Properties.AutoHeight = False
        Me.edTm_codtes3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes3.Properties.MaxLength = 65536
        Me.edTm_codtes3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes3.Size = New System.Drawing.Size(84, 20)
        Me.edTm_codtes4.EditValue = "0"
        Me.edTm_codtes4.Enabled = False
        Me.edTm_codtes4.Location = New System.Drawing.Point(144, 120)
        Me.edTm_codtes4.Name = "edTm_codtes4"
        Me.edTm_codtes4.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes4.Properties.AutoHeight = False
        Me.edTm_codtes4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes4.Properties.MaxLength = 65536
        Me.edTm_codtes4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes4.Size = New System.Drawing.Size(84, 20)
        Me.edTm_codtes5.EditValue = "0"
        Me.edTm_codtes5.Enabled = False
        Me.edTm_codtes5.Location = New System.Drawing.Point(144, 144)
        Me.edTm_codtes5.Name = "edTm_codtes5"
        Me.edTm_codtes5.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes5.Properties.AutoHeight = False
        Me.edTm_codtes5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes5.Properties.MaxLength = 65536
        Me.edTm_codtes5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes5.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_codtes6.AutoEllipsis = True
        Me.lbXx_codtes6.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtes6.Location = New System.Drawing.Point(232, 168)
        Me.lbXx_codtes6.Name = "lbXx_codtes6"
        Me.lbXx_codtes6.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_codtes6.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codtes6.UseMnemonic = False
        Me.edTm_codtes6.EditValue = "0"
        Me.edTm_codtes6.Enabled = False
        Me.edTm_codtes6.Location = New System.Drawing.Point(144, 168)
        Me.edTm_codtes6.Name = "edTm_codtes6"
        Me.edTm_codtes6.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_codtes6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_codtes6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_codtes6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_codtes6.Properties.AutoHeight = False
        Me.edTm_codtes6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_codtes6.Properties.MaxLength = 65536
        Me.edTm_codtes6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_codtes6.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_codtes5.AutoEllipsis = True
        Me.lbXx_codtes5.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtes5.Location = New System.Drawing.Point(232, 144)
        Me.lbXx_codtes5.Name = "lbXx_codtes5"
        Me.lbXx_codtes5.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_codtes5.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codtes5.UseMnemonic = False
        Me.lbXx_codtes.AutoEllipsis = True
        Me.lbXx_codtes.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtes.Location = New System.Drawing.Point(232, 48)
        Me.lbXx_codtes.Name = "lbXx_codtes"
        Me.lbXx_codtes.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_codtes.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codtes.UseMnemonic = False
        Me.lbXx_codtes4.AutoEllipsis = True
        Me.lbXx_codtes4.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtes4.Location = New System.Drawing.Point(232, 120)
        Me.lbXx_codtes4.Name = "lbXx_codtes4"
        Me.lbXx_codtes4.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_codtes4.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codtes4.UseMnemonic = False
        Me.lbXx_codtes2.AutoEllipsis = True
        Me.lbXx_codtes2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtes2.Location = New System.Drawing.Point(232, 72)
        Me.lbXx_codtes2.Name = "lbXx_codtes2"
        Me.lbXx_codtes2.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_codtes2.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codtes2.UseMnemonic = False
        Me.lbXx_codtes3.AutoEllipsis = True
        Me.lbXx_codtes3.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtes3.Location = New System.Drawing.Point(232, 96)
        Me.lbXx_codtes3.Name = "lbXx_codtes3"
        Me.lbXx_codtes3.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_codtes3.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codtes3.UseMnemonic = False
        Me.fmPromozioni.AllowDrop = True
        Me.fmPromozioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPromozioni.Appearance.Options.UseBackColor = True
        Me.fmPromozioni.Controls.Add(Me.grPromo)
        Me.fmPromozioni.Controls.Add(Me.pnPromoPulsanti)
        Me.fmPromozioni.Location = New System.Drawing.Point(4, 260)
        Me.fmPromozioni.Name = "fmPromozioni"
        Me.fmPromozioni.Size = New System.Drawing.Size(456, 248)
        Me.fmPromozioni.Text = "PROMOZIONI DERIVATE DAI CONTRATTI APPLICATI"
        Me.grPromo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grPromo.Location = New System.Drawing.Point(2, 23)
        Me.grPromo.MainView = Me.grvPromo
        Me.grPromo.Name = "grPromo"
        Me.grPromo.NTSNoRidimensionamentoUltimaColonna = False
        Me.grPromo.Size = New System.Drawing.Size(452, 191)
        Me.grPromo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvPromo})
        Me.grvPromo.ActiveFilterEnabled = False
        Me.grvPromo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codrepr, Me.tb_desrepr, Me.xx_contratto, Me.xx_prior})
        Me.grvPromo.Enabled = True
        Me.grvPromo.GridControl = Me.grPromo
        Me.grvPromo.Name = "grvPromo"
        Me.grvPromo.OptionsCustomization.AllowRowSizing = True
        Me.grvPromo.OptionsFilter.AllowFilterEditor = False
        Me.grvPromo.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvPromo.OptionsNavigation.UseTabKey = False
        Me.grvPromo.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvPromo.OptionsView.ColumnAutoWidth = False
        Me.grvPromo.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvPromo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvPromo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvPromo.OptionsView.ShowGroupPanel = False
        Me.tb_codrepr.AppearanceCell.Options.UseBackColor = True
        Me.tb_codrepr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codrepr.Caption = "Promozione"
        Me.tb_codrepr.Enabled = True
        Me.tb_codrepr.FieldName = "tb_codrepr"
        Me.tb_codrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codrepr.Name = "tb_codrepr"
        Me.tb_codrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_codrepr.OptionsFilter.AllowFilter = False
        Me.tb_codrepr.Visible = True
        Me.tb_codrepr.VisibleIndex = 0
        Me.tb_desrepr.AppearanceCell.Options.UseBackColor = True
        Me.tb_desrepr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_desrepr.Caption = "Descr. Promozione"
        Me.tb_desrepr.Enabled = True
        Me.tb_desrepr.FieldName = "tb_desrepr"
        Me.tb_desrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desrepr.Name = "tb_desrepr"
        Me.tb_desrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desrepr.OptionsFilter.AllowFilter = False
        Me.tb_desrepr.Visible = True
        Me.tb_desrepr.VisibleIndex = 1
        Me.xx_contratto.AppearanceCell.Options.UseBackColor = True
        Me.xx_contratto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_contratto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_contratto.Caption = "Contratto"
        Me.xx_contratto.Enabled = True
        Me.xx_contratto.FieldName = "xx_contratto"
        Me.xx_contratto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_contratto.Name = "xx_contratto"
        Me.xx_contratto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_contratto.OptionsFilter.AllowFilter = False
        Me.xx_contratto.Visible = True
        Me.xx_contratto.VisibleIndex = 2
        Me.xx_prior.AppearanceCell.Options.UseBackColor = True
        Me.xx_prior.AppearanceCell.Options.UseTextOptions = True
        Me.xx_prior.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_prior.Caption = "Priorità"
        Me.xx_prior.Enabled = True
        Me.xx_prior.FieldName = "xx_prior"
        Me.xx_prior.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_prior.Name = "xx_prior"
        Me.xx_prior.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_prior.OptionsFilter.AllowFilter = False
        Me.xx_prior.Visible = True
        Me.xx_prior.VisibleIndex = 3
        Me.pnPromoPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPromoPulsanti.Appearance.Options.UseBackColor = True
        Me.pnPromoPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPromoPulsanti.Controls.Add(Me.cmdAnnullaPromo)
        Me.pnPromoPulsanti.Controls.Add(Me.cmdApplicaPromo)
        Me.pnPromoPulsanti.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPromoPulsanti.Location = New System.Drawing.Point(2, 214)
        Me.pnPromoPulsanti.Name = "pnPromoPulsanti"
        Me.pnPromoPulsanti.Size = New System.Drawing.Size(452, 32)
        Me.cmdAnnullaPromo.Location = New System.Drawing.Point(2, 3)
        Me.cmdAnnullaPromo.Name = "cmdAnnullaPromo"
        Me.cmdAnnullaPromo.Size = New System.Drawing.Size(108, 26)
        Me.cmdAnnullaPromo.Text = "Annulla promozioni"
        Me.cmdApplicaPromo.Location = New System.Drawing.Point(114, 3)
        Me.cmdApplicaPromo.Name = "cmdApplicaPromo"
        Me.cmdApplicaPromo.Size = New System.Drawing.Size(120, 26)
        Me.cmdApplicaPromo.Text = "Applica promozioni"
        Me.pnTestataTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataTop.Appearance.Options.UseBackColor = True
        Me.pnTestataTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataTop.Controls.Add(Me.fmDocTop)
        Me.pnTestataTop.Controls.Add(Me.fmTestataTop)
        Me.pnTestataTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTestataTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTestataTop.Name = "pnTestataTop"
        Me.pnTestataTop.Size = New System.Drawing.Size(715, 80)
        Me.fmDocTop.AllowDrop = True
        Me.fmDocTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmDocTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDocTop.Appearance.Options.UseBackColor = True
        Me.fmDocTop.Controls.Add(Me.ceColl)
        Me.fmDocTop.Controls.Add(Me.edTextTEMP)
        Me.fmDocTop.Controls.Add(Me.lbet_datdoc)
        Me.fmDocTop.Controls.Add(Me.edEt_conto)
        Me.fmDocTop.Controls.Add(Me.edet_datdoc)
        Me.fmDocTop.Controls.Add(Me.lbXx_conto)
        Me.fmDocTop.Controls.Add(Me.lbEt_conto)
        Me.fmDocTop.Location = New System.Drawing.Point(240, 4)
        Me.fmDocTop.Name = "fmDocTop"
        Me.fmDocTop.Size = New System.Drawing.Size(472, 72)
        Me.ceColl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.ceColl.FreeLayout = False
        Me.ceColl.Location = New System.Drawing.Point(360, 48)
        Me.ceColl.Name = "ceColl"
        Me.ceColl.Size = New System.Drawing.Size(108, 20)
        Me.ceColl.strNomeCampo = ""
        Me.ceColl.TabIndex = 86
        Me.ceColl.TabStop = False
        Me.ceColl.Visible = False
        Me.edTextTEMP.EditValue = ""
        Me.edTextTEMP.Enabled = False
        Me.edTextTEMP.Location = New System.Drawing.Point(212, 24)
        Me.edTextTEMP.Name = "edTextTEMP"
        Me.edTextTEMP.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTextTEMP.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTextTEMP.Properties.AutoHeight = False
        Me.edTextTEMP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTextTEMP.Properties.MaxLength = 65536
        Me.edTextTEMP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTextTEMP.Size = New System.Drawing.Size(52, 20)
        Me.edTextTEMP.Visible = False
        Me.lbet_datdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbet_datdoc.Location = New System.Drawing.Point(4, 24)
        Me.lbet_datdoc.Name = "lbet_datdoc"
        Me.lbet_datdoc.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbet_datdoc.Size = New System.Drawing.Size(116, 20)
        Me.lbet_datdoc.Text = "Data"
        Me.lbet_datdoc.UseMnemonic = False
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Location = New System.Drawing.Point(124, 48)
        Me.edEt_conto.Name = "edEt_conto"
        Me.edEt_conto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_conto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_conto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_conto.Properties.AutoHeight = False
        Me.edEt_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_conto.Properties.MaxLength = 65536
        Me.edEt_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_conto.Size = New System.Drawing.Size(84, 20)
        Me.edet_datdoc.EditValue = "01/01/2008"
        Me.edet_datdoc.Location = New System.Drawing.Point(124, 24)
        Me.edet_datdoc.Name = "edet_datdoc"
        Me.edet_datdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edet_datdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edet_datdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edet_datdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edet_datdoc.Properties.AutoHeight = False
        Me.edet_datdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edet_datdoc.Properties.MaxLength = 65536
        Me.edet_datdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edet_datdoc.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_conto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_conto.AutoEllipsis = True
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.Location = New System.Drawing.Point(212, 24)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSBordeStyle = NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_conto.Size = New System.Drawing.Size(140, 44)
        Me.lbXx_conto.UseMnemonic = False
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbEt_conto.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSBordeStyle = NTSLabel.NTSBorderStyle.Etching
        Me.lbEt_conto.Size = New System.Drawing.Size(116, 20)
        Me.lbEt_conto.Text = "Cliente/Fornitore"
        Me.lbEt_conto.UseMnemonic = False
        Me.fmTestataTop.AllowDrop = True
        Me.fmTestataTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTestataTop.Appearance.Options.UseBackColor = True
        Me.fmTestataTop.Controls.Add(Me.ceModd)
        Me.fmTestataTop.Controls.Add(Me.cbTipoDoc)
        Me.fmTestataTop.Controls.Add(Me.edAnnoDoc)
        Me.fmTestataTop.Controls.Add(Me.edNumDoc)
        Me.fmTestataTop.Controls.Add(Me.edSerieDoc)
        Me.fmTestataTop.Location = New System.Drawing.Point(4, 4)
        Me.fmTestataTop.Name = "fmTestataTop"
        Me.fmTestataTop.Size = New System.Drawing.Size(232, 72)
        Me.fmTestataTop.Text = "DOCUMENTO / ANNO / SERIE / NUMERO"
        Me.ceModd.FreeLayout = True
        Me.ceModd.Location = New System.Drawing.Point(0, 20)
        Me.ceModd.Name = "ceModd"
        Me.ceModd.Size = New System.Drawing.Size(232, 24)
        Me.ceModd.strNomeCampo = ""
        Me.ceModd.TabIndex = 4
        Me.ceFiltriExt.FreeLayout = False
        Me.ceFiltriExt.Location = New System.Drawing.Point(0, 0)
        Me.ceFiltriExt.MinimumSize = New System.Drawing.Size(399, 193)
        Me.ceFiltriExt.Name = "ceFiltriExt"
        Me.ceFiltriExt.oParent = Nothing
        Me.ceFiltriExt.Size = New System.Drawing.Size(399, 193)
        Me.ceFiltriExt.strNomeCampo = ""
        Me.ceFiltriExt.TabIndex = 0
        Me.pnWing.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnWing.Controls.Add(Me.pnWingTop)
        Me.pnWing.Controls.Add(Me.spLayout)
        Me.pnWing.Controls.Add(Me.pnWingBottom)
        Me.pnWing.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnWing.Location = New System.Drawing.Point(715, 28)
        Me.pnWing.Name = "pnWing"
        Me.pnWing.Size = New System.Drawing.Size(484, 490)
        Me.pnWingTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnWingTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnWingTop.Location = New System.Drawing.Point(0, 0)
        Me.pnWingTop.Name = "pnWingTop"
        Me.pnWingTop.Size = New System.Drawing.Size(484, 285)
        Me.spLayout.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spLayout.Location = New System.Drawing.Point(0, 285)
        Me.spLayout.Name = "spLayout"
        Me.spLayout.Size = New System.Drawing.Size(484, 5)
        Me.spLayout.TabIndex = 4
        Me.spLayout.TabStop = False
        Me.pnWingBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnWingBottom.Controls.Add(Me.fmCorpoLayout)
        Me.pnWingBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnWingBottom.Location = New System.Drawing.Point(0, 290)
        Me.pnWingBottom.Name = "pnWingBottom"
        Me.pnWingBottom.Size = New System.Drawing.Size(484, 200)
        Me.pnWingBottom.Visible = False
        Me.fmCorpoLayout.AllowDrop = True
        Me.fmCorpoLayout.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCorpoLayout.Appearance.Options.UseBackColor = True
        Me.fmCorpoLayout.Controls.Add(Me.liLayout)
        Me.fmCorpoLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmCorpoLayout.Location = New System.Drawing.Point(0, 0)
        Me.fmCorpoLayout.Name = "fmCorpoLayout"
        Me.fmCorpoLayout.Size = New System.Drawing.Size(484, 200)
        Me.fmCorpoLayout.Text = "LAYOUT CORPO"
        Me.liLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.liLayout.ItemHeight = 14
        Me.liLayout.Location = New System.Drawing.Point(2, 23)
        Me.liLayout.Name = "liLayout"
        Me.liLayout.Size = New System.Drawing.Size(480, 175)
        Me.liLayout.TabIndex = 0
        Me.tlbCarVirtNotaPrelievo.Caption = "Carica righe da note di prelievo(solo proforma)"
        Me.tlbCarVirtNotaPrelievo.Id = 211
        Me.tlbCarVirtNotaPrelievo.Name = "tlbCarVirtNotaPrelievo"
        Me.tlbCarVirtNotaPrelievo.Visible = True
        Me.xxo_subcommeca2.AppearanceCell.Options.UseBackColor = True
        Me.xxo_subcommeca2.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_subcommeca2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_subcommeca2.Caption = "Descr. Sub. C. 2"
        Me.xxo_subcommeca2.Enabled = False
        Me.xxo_subcommeca2.FieldName = "xxo_subcommeca2"
        Me.xxo_subcommeca2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_subcommeca2.Name = "xxo_subcommeca2"
        Me.xxo_subcommeca2.OptionsColumn.AllowEdit = False
        Me.xxo_subcommeca2.OptionsColumn.ReadOnly = True
        Me.xxo_subcommeca2.Visible = True
        Me.xxo_subcommeca2.VisibleIndex = 68
        Me.ClientSize = New System.Drawing.Size(1199, 518)
        Me.Controls.Add(Me.pnCenter)
        Me.Controls.Add(Me.pnWing)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMVEBOLL"
        Me.ShowMdiChildCaptionInParentTitle = True
        Me.Text = "GESTIONE DOCUMENTI DI MAGAZZINO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edArticolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRiferim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCenter.ResumeLayout(False)
        CType(Me.pnHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnHome.ResumeLayout(False)
        CType(Me.grSedoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSedoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltriHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltriHome.ResumeLayout(False)
        CType(Me.edNumDocEsteso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDocumento.ResumeLayout(False)
        CType(Me.tsBoll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsBoll.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmBarcodeIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmBarcodeIn.ResumeLayout(False)
        CType(Me.edBarcodeIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmGrigliaTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTCO.ResumeLayout(False)
        CType(Me.grTco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpoRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpoRight.ResumeLayout(False)
        CType(Me.fmCorpoInfoArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCorpoInfoArti.ResumeLayout(False)
        CType(Me.edFormulacol2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFormulacol1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edInarr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEsistenza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispNetta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPreList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUltCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.flBoll.ResumeLayout(False)
        CType(Me.fmDatiTesta1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDatiTesta1.ResumeLayout(False)
        CType(Me.edEt_contodest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmStato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmStato.ResumeLayout(False)
        CType(Me.edEt_prioritario.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckXx_flmovsalini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_dtprevarr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

End Class
