Partial Class FRMVENUFE
  Inherits SytaVan.FRM__CHIL

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    dcTesta = New System.Windows.Forms.BindingSource()
    dcRigheFE = New System.Windows.Forms.BindingSource()
    dcRighe = New System.Windows.Forms.BindingSource()
    dcIvaFE = New System.Windows.Forms.BindingSource()
    dcIva = New System.Windows.Forms.BindingSource()
    bAnnullato = True
    nRowCopied = -1
    bDaAnnulla = False
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Public WithEvents NtsBarManager1 As NTSBarManager
  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbRipristinaRiga As NTSBarButtonItem
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents grRigheFE As SytaVan.NTSGrid
  Public WithEvents grvRigheFE As SytaVan.NTSGridView
  Public WithEvents ec_ciclo As SytaVan.NTSGridColumn
  Public WithEvents ec_cicloriga As SytaVan.NTSGridColumn
  Public WithEvents fmRighe As SytaVan.NTSGroupBox
  Public WithEvents pnBottom1 As SytaVan.NTSPanel
  Public WithEvents cmdIndietro As SytaVan.NTSButton
  Public WithEvents cmdAnnullaTutto As SytaVan.NTSButton
  Public WithEvents cmdConferma As SytaVan.NTSButton
  Public WithEvents fmTesta As SytaVan.NTSGroupBox
  Public WithEvents grTesta As SytaVan.NTSGrid
  Public WithEvents grvTesta As SytaVan.NTSGridView
  Public WithEvents pnBottom As SytaVan.NTSPanel
  Public WithEvents cmdAnnulla As SytaVan.NTSButton
  Public WithEvents xx_selez As SytaVan.NTSGridColumn
  Public WithEvents tm_tipork As SytaVan.NTSGridColumn
  Public WithEvents tm_anno As SytaVan.NTSGridColumn
  Public WithEvents tm_serie As SytaVan.NTSGridColumn
  Public WithEvents tm_numdoc As SytaVan.NTSGridColumn
  Public WithEvents tm_numerodoc As SytaVan.NTSGridColumn
  Public WithEvents tm_datadoc As SytaVan.NTSGridColumn
  Public WithEvents tm_totdoc As SytaVan.NTSGridColumn
  Public WithEvents tm_dtoraconsdest As SytaVan.NTSGridColumn
  Public WithEvents pnTop As SytaVan.NTSPanel
  Public WithEvents lbXx_conto As SytaVan.NTSLabel
  Public WithEvents edEt_conto As SytaVan.NTSTextBoxNum
  Public WithEvents lbEt_conto As SytaVan.NTSLabel
  Public WithEvents pnTop1 As SytaVan.NTSPanel
  Public WithEvents lbFtElettr As SytaVan.NTSLabel
  Public WithEvents xx_feriga As SytaVan.NTSGridColumn
  Public WithEvents xx_fedesart As SytaVan.NTSGridColumn
  Public WithEvents xx_fequant As SytaVan.NTSGridColumn
  Public WithEvents xx_feunmis As SytaVan.NTSGridColumn
  Public WithEvents xx_feprztot As SytaVan.NTSGridColumn
  Public WithEvents xx_fealiq As SytaVan.NTSGridColumn
  Public WithEvents xx_fecodart As SytaVan.NTSGridColumn
  Public WithEvents xx_fecodiva As SytaVan.NTSGridColumn
  Public WithEvents xx_fedesciva As SytaVan.NTSGridColumn
  Public WithEvents xx_fecontrop As SytaVan.NTSGridColumn
  Public WithEvents xx_fedescontrop As SytaVan.NTSGridColumn
  Public WithEvents pnCorpo As SytaVan.NTSPanel
  Public WithEvents grRighe As SytaVan.NTSGrid
  Public WithEvents grvRighe As SytaVan.NTSGridView
  Public WithEvents pnCorpoFE As SytaVan.NTSPanel
  Public WithEvents pnIva As SytaVan.NTSPanel
  Public WithEvents fmIva As SytaVan.NTSGroupBox
  Public WithEvents pnIvaRighe As SytaVan.NTSPanel
  Public WithEvents grIva As SytaVan.NTSGrid
  Public WithEvents grvIva As SytaVan.NTSGridView
  Public WithEvents pnIvaFe As SytaVan.NTSPanel
  Public WithEvents grIvaFe As SytaVan.NTSGrid
  Public WithEvents grvIvaFe As SytaVan.NTSGridView
  Public WithEvents pnRighe As SytaVan.NTSPanel
  Public WithEvents pnTesta As SytaVan.NTSPanel
  Public WithEvents spSplitterCorpo As SytaVan.NTSSplitter
  Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem

End Class
