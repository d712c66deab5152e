''' <summary>
''' The layout of the price lists control, whose fields NTSXXLIST.vb declares: the toolbar (new, save, restore, delete, zoom, exit),
''' the grid of the price rows with its columns, and on the right the list type, the currency, the
''' promotion flag, the validity and the linked discount button.
''' </summary>
Partial Public Class NTSXXLIST

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.NtsBarManager1 = New SytaVan.NTSBarManager
    Me.tlbMain = New SytaVan.NTSBar
    Me.tlbListNuovo = New SytaVan.NTSBarButtonItem
    Me.tlbListSalva = New SytaVan.NTSBarButtonItem
    Me.tlbListRipristina = New SytaVan.NTSBarButtonItem
    Me.tlbListCancella = New SytaVan.NTSBarButtonItem
    Me.tlbListZoom = New SytaVan.NTSBarButtonItem
    Me.tlbListEsci = New SytaVan.NTSBarButtonItem
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
    Me.pnListini = New SytaVan.NTSPanel
    Me.pnGrid = New SytaVan.NTSPanel
    Me.grList = New SytaVan.NTSGrid
    Me.grvList = New SytaVan.NTSGridView
    Me.pnListDx = New SytaVan.NTSPanel
    Me.lbtipolist = New SytaVan.NTSLabel
    Me.cbTipolistino = New SytaVan.NTSComboBox
    Me.fmValuta = New SytaVan.NTSGroupBox
    Me.lbCodvalu = New SytaVan.NTSLabel
    Me.edCodvalu = New SytaVan.NTSTextBoxNum
    Me.opValAltro = New SytaVan.NTSRadioButton
    Me.opValEur = New SytaVan.NTSRadioButton
    Me.ckPromo = New SytaVan.NTSCheckBox
    Me.fmValidita = New SytaVan.NTSGroupBox
    Me.edDtval = New SytaVan.NTSTextBoxData
    Me.opValDay = New SytaVan.NTSRadioButton
    Me.opValTutti = New SytaVan.NTSRadioButton
    Me.cmdSconto = New SytaVan.NTSButton
    Me.lc_codart = New SytaVan.NTSGridColumn
    Me.xx_codart = New SytaVan.NTSGridColumn
    Me.xx_desint = New SytaVan.NTSGridColumn
    Me.xx_codarfo = New SytaVan.NTSGridColumn
    Me.lc_fase = New SytaVan.NTSGridColumn
    Me.xx_fase = New SytaVan.NTSGridColumn
    Me.lc_codlavo = New SytaVan.NTSGridColumn
    Me.xx_codlavo = New SytaVan.NTSGridColumn
    Me.lc_conto = New SytaVan.NTSGridColumn
    Me.xx_conto = New SytaVan.NTSGridColumn
    Me.lc_coddest = New SytaVan.NTSGridColumn
    Me.xx_coddest = New SytaVan.NTSGridColumn
    Me.lc_tipo = New SytaVan.NTSGridColumn
    Me.lc_codvalu = New SytaVan.NTSGridColumn
    Me.xx_codvalu = New SytaVan.NTSGridColumn
    Me.lc_listino = New SytaVan.NTSGridColumn
    Me.xx_listino = New SytaVan.NTSGridColumn
    Me.lc_prezzo = New SytaVan.NTSGridColumn
    Me.lc_daquant = New SytaVan.NTSGridColumn
    Me.lc_aquant = New SytaVan.NTSGridColumn
    Me.lc_datagg = New SytaVan.NTSGridColumn
    Me.lc_datscad = New SytaVan.NTSGridColumn
    Me.lc_codtpro = New SytaVan.NTSGridColumn
    Me.xx_codtpro = New SytaVan.NTSGridColumn
    Me.lc_perqta = New SytaVan.NTSGridColumn
    Me.lc_unmis = New SytaVan.NTSGridColumn
    Me.lc_netto = New SytaVan.NTSGridColumn
    Me.lc_note = New SytaVan.NTSGridColumn
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grList, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'NtsBarManager1
    '
    Me.NtsBarManager1.AllowCustomization = False
    Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
    Me.NtsBarManager1.Form = Me
    Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbListNuovo, Me.tlbListSalva, Me.tlbListRipristina, Me.tlbListCancella, Me.tlbListZoom, Me.tlbListEsci})
    Me.NtsBarManager1.MaxItemId = 6
    '
    'tlbMain
    '
    Me.tlbMain.BarName = "tlbMain"
    Me.tlbMain.DockCol = 0
    Me.tlbMain.DockRow = 0
    Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListEsci, True)})
    Me.tlbMain.OptionsBar.AllowQuickCustomization = False
    Me.tlbMain.OptionsBar.DisableClose = True
    Me.tlbMain.OptionsBar.DrawDragBorder = False
    Me.tlbMain.OptionsBar.UseWholeRow = True
    Me.tlbMain.Text = "tlbMain"
    Dim nId As Integer = 0
    For Each it As Object() In New Object()() {New Object() {Me.tlbListNuovo, "tlbListNuovo", "Nuovo"}, New Object() {Me.tlbListSalva, "tlbListSalva", "Salva"}, _
                                               New Object() {Me.tlbListRipristina, "tlbListRipristina", "Ripristina"}, New Object() {Me.tlbListCancella, "tlbListCancella", "Cancella"}, _
                                               New Object() {Me.tlbListZoom, "tlbListZoom", "Zoom"}, New Object() {Me.tlbListEsci, "tlbListEsci", "Esci"}}
      Dim btn As SytaVan.NTSBarButtonItem = CType(it(0), SytaVan.NTSBarButtonItem)
      btn.Caption = CStr(it(2))
      btn.GlyphPath = ""
      btn.Id = nId
      btn.Name = CStr(it(1))
      btn.Visible = True
      nId += 1
    Next
    '
    'pnListini
    '
    Me.pnListini.Controls.Add(Me.pnGrid)
    Me.pnListini.Controls.Add(Me.pnListDx)
    Me.pnListini.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnListini.Name = "pnListini"
    '
    'pnGrid
    '
    Me.pnGrid.Controls.Add(Me.grList)
    Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnGrid.Name = "pnGrid"
    '
    'grList
    '
    Me.grList.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grList.MainView = Me.grvList
    Me.grList.Name = "grList"
    Me.grList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvList})
    '
    'grvList
    '
    Me.grvList.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lc_codart, Me.xx_codart, Me.xx_desint, Me.xx_codarfo, Me.lc_fase, Me.xx_fase, _
        Me.lc_codlavo, Me.xx_codlavo, Me.lc_conto, Me.xx_conto, Me.lc_coddest, Me.xx_coddest, Me.lc_tipo, Me.lc_codvalu, Me.xx_codvalu, Me.lc_listino, _
        Me.xx_listino, Me.lc_prezzo, Me.lc_daquant, Me.lc_aquant, Me.lc_datagg, Me.lc_datscad, Me.lc_codtpro, Me.xx_codtpro, Me.lc_perqta, Me.lc_unmis, _
        Me.lc_netto, Me.lc_note})
    Me.grvList.Enabled = True
    Me.grvList.GridControl = Me.grList
    Me.grvList.Name = "grvList"
    Me.grvList.NTSAllowDelete = True
    Me.grvList.NTSAllowInsert = True
    Me.grvList.NTSAllowUpdate = True
    Me.grvList.OptionsView.ColumnAutoWidth = False
    Me.grvList.OptionsView.ShowGroupPanel = False
    Dim nCol As Integer = 0
    For Each col As SytaVan.NTSGridColumn In Me.grvList.Columns
      col.Name = (New String() {"lc_codart", "xx_codart", "xx_desint", "xx_codarfo", "lc_fase", "xx_fase", "lc_codlavo", "xx_codlavo", "lc_conto", "xx_conto", _
                  "lc_coddest", "xx_coddest", "lc_tipo", "lc_codvalu", "xx_codvalu", "lc_listino", "xx_listino", "lc_prezzo", "lc_daquant", "lc_aquant", "lc_datagg", _
                  "lc_datscad", "lc_codtpro", "xx_codtpro", "lc_perqta", "lc_unmis", "lc_netto", "lc_note"})(nCol)
      col.FieldName = col.Name
      col.Caption = col.Name
      col.Enabled = True
      col.Visible = True
      col.VisibleIndex = nCol
      nCol += 1
    Next
    '
    'pnListDx
    '
    Me.pnListDx.Controls.Add(Me.cmdSconto)
    Me.pnListDx.Controls.Add(Me.fmValidita)
    Me.pnListDx.Controls.Add(Me.ckPromo)
    Me.pnListDx.Controls.Add(Me.fmValuta)
    Me.pnListDx.Controls.Add(Me.cbTipolistino)
    Me.pnListDx.Controls.Add(Me.lbtipolist)
    Me.pnListDx.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnListDx.Name = "pnListDx"
    Me.pnListDx.Size = New System.Drawing.Size(170, 294)
    Me.lbtipolist.Location = New System.Drawing.Point(4, 6)
    Me.lbtipolist.Name = "lbtipolist"
    Me.lbtipolist.Size = New System.Drawing.Size(160, 16)
    Me.lbtipolist.Text = "Tipo listino"
    Me.cbTipolistino.Location = New System.Drawing.Point(4, 24)
    Me.cbTipolistino.Name = "cbTipolistino"
    Me.cbTipolistino.Size = New System.Drawing.Size(160, 20)
    '
    'fmValuta
    '
    Me.fmValuta.Controls.Add(Me.opValEur)
    Me.fmValuta.Controls.Add(Me.opValAltro)
    Me.fmValuta.Controls.Add(Me.lbCodvalu)
    Me.fmValuta.Controls.Add(Me.edCodvalu)
    Me.fmValuta.Location = New System.Drawing.Point(4, 50)
    Me.fmValuta.Name = "fmValuta"
    Me.fmValuta.Size = New System.Drawing.Size(160, 76)
    Me.fmValuta.Text = "Valuta"
    Me.opValEur.Location = New System.Drawing.Point(6, 18)
    Me.opValEur.Name = "opValEur"
    Me.opValEur.Size = New System.Drawing.Size(70, 18)
    Me.opValEur.Text = "Euro"
    Me.opValEur.Checked = True
    Me.opValAltro.Location = New System.Drawing.Point(80, 18)
    Me.opValAltro.Name = "opValAltro"
    Me.opValAltro.Size = New System.Drawing.Size(70, 18)
    Me.opValAltro.Text = "Altro"
    Me.lbCodvalu.Location = New System.Drawing.Point(6, 46)
    Me.lbCodvalu.Name = "lbCodvalu"
    Me.lbCodvalu.Size = New System.Drawing.Size(60, 16)
    Me.lbCodvalu.Text = "Cod. valuta"
    Me.edCodvalu.Location = New System.Drawing.Point(80, 44)
    Me.edCodvalu.Name = "edCodvalu"
    Me.edCodvalu.Size = New System.Drawing.Size(70, 20)
    Me.edCodvalu.Text = "0"
    Me.ckPromo.Location = New System.Drawing.Point(4, 132)
    Me.ckPromo.Name = "ckPromo"
    Me.ckPromo.Size = New System.Drawing.Size(160, 18)
    Me.ckPromo.Text = "Prezzi in promozione"
    '
    'fmValidita
    '
    Me.fmValidita.Controls.Add(Me.opValDay)
    Me.fmValidita.Controls.Add(Me.edDtval)
    Me.fmValidita.Controls.Add(Me.opValTutti)
    Me.fmValidita.Location = New System.Drawing.Point(4, 156)
    Me.fmValidita.Name = "fmValidita"
    Me.fmValidita.Size = New System.Drawing.Size(160, 72)
    Me.fmValidita.Text = "Validità"
    Me.opValDay.Location = New System.Drawing.Point(6, 18)
    Me.opValDay.Name = "opValDay"
    Me.opValDay.Size = New System.Drawing.Size(70, 18)
    Me.opValDay.Text = "Valido il"
    Me.edDtval.Location = New System.Drawing.Point(80, 16)
    Me.edDtval.Name = "edDtval"
    Me.edDtval.Size = New System.Drawing.Size(74, 20)
    Me.opValTutti.Location = New System.Drawing.Point(6, 44)
    Me.opValTutti.Name = "opValTutti"
    Me.opValTutti.Size = New System.Drawing.Size(70, 18)
    Me.opValTutti.Text = "Tutti"
    Me.opValTutti.Checked = True
    Me.cmdSconto.Location = New System.Drawing.Point(4, 236)
    Me.cmdSconto.Name = "cmdSconto"
    Me.cmdSconto.Size = New System.Drawing.Size(160, 22)
    Me.cmdSconto.Text = "Sconto collegato"
    Me.cmdSconto.Visible = False
    '
    'NTSXXLIST
    '
    Me.Controls.Add(Me.pnListini)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Name = "NTSXXLIST"
    Me.Size = New System.Drawing.Size(504, 294)
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grList, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub
End Class
