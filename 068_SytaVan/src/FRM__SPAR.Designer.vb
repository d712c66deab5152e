Partial Class FRM__SPAR
#Region "  Codice aggiunto manualmente "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents tlbStampa As NTSBarButtonItem
  Public WithEvents tlbStampaVideo As NTSBarButtonItem
  Public WithEvents tlbStampaGriglia As NTSBarButtonItem
  Public WithEvents tlbElabora As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbOrderByDescr As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  Public WithEvents tlbStrumenti As NTSBarSubItem
  Public WithEvents tlbCambioDitta As NTSBarButtonItem
  Public WithEvents tlbImpostaStampante As NTSBarButtonItem
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents pnSpar As SytaVan.NTSPanel
  'Properties dei Controls
  Public WithEvents cbParstag As SytaVan.NTSComboBox
  Public WithEvents lbParstag As SytaVan.NTSLabel
  Public WithEvents fmFiltri As SytaVan.NTSGroupBox
  'Properties dei Controls
  Public WithEvents pnPag1 As SytaVan.NTSPanel
End Class
