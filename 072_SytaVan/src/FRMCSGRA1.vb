Imports SytaVan.CLE__CLDP

Partial Public Class FRMCSGRA1
  Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' Like every reference field in this class, this is Nothing until something assigns it.
  ''' </summary>
  Public oCleStaa As CLECSSTAA

  'Parametri risposta:
  Public oCallParams As SytaVan.CLE__CLDP

  Public dttGraa As DataTable
  ''' <summary>
  ''' An array field starts as Nothing, so code that reads it before it is assigned must check for
  ''' Nothing, not for zero length.
  ''' </summary>
  Public dtrGraa() As DataRow

  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets methods bind to these fields with Handles clauses. Assigning a new object to
  ''' such a field moves those handlers from the old instance to the new one, so replacing a control
  ''' at run time keeps its handlers.
  ''' </summary>
  Public WithEvents SolnonexBarManager1 As SytaVan.SOLNONEXBarManager
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As SytaVan.SOLNONEXBar
  Public WithEvents tlbZoom As SytaVan.SOLNONEXBarButtonItem
  Public WithEvents tlbGuida As SytaVan.SOLNONEXBarButtonItem
  Public WithEvents tlbEsci As SytaVan.SOLNONEXBarButtonItem
  Public WithEvents grGraa As SytaVan.SOLNONEXGrid
  Public WithEvents grvGraa As SytaVan.SOLNONEXGridView
  Public WithEvents pnTop As SytaVan.SOLNONEXPanel
  Public WithEvents fmLead As SytaVan.SOLNONEXGroupBox
  Public WithEvents lbIndir As SytaVan.SOLNONEXLabel
  Public WithEvents lbCodlead As SytaVan.SOLNONEXLabel
  Public WithEvents edIndir As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents edDescr1 As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents edCodlead As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents lbData As SytaVan.SOLNONEXLabel
  Public WithEvents edData As SytaVan.SOLNONEXTextBoxData
  Public WithEvents lbTtitolo As SytaVan.SOLNONEXLabel
  Public WithEvents edTitolo As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents edProv As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents edCitta As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents lbCap As SytaVan.SOLNONEXLabel
  Public WithEvents edCap As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents cmdLead As SytaVan.SOLNONEXButton
  Public WithEvents cmdVisualizza As SytaVan.SOLNONEXButton
  Public WithEvents lbCitta As SytaVan.SOLNONEXLabel
  Public WithEvents lbDescr1 As SytaVan.SOLNONEXLabel
  Public WithEvents lbProv As SytaVan.SOLNONEXLabel
  Public WithEvents codditt As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_codlead As SytaVan.SOLNONEXGridColumn
  Public WithEvents le_descr1 As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_codchia As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_datchia As SytaVan.SOLNONEXGridColumn
  Public WithEvents xx_ora As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_orachia As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_oggetto As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_opricc As SytaVan.SOLNONEXGridColumn
  Public WithEvents xx_opricc As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_codtchi As SytaVan.SOLNONEXGridColumn
  Public WithEvents tb_destchi As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_codperv As SytaVan.SOLNONEXGridColumn
  Public WithEvents tb_desperv As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_codart As SytaVan.SOLNONEXGridColumn
  Public WithEvents ar_descr As SytaVan.SOLNONEXGridColumn
  Public WithEvents op_matric1 As SytaVan.SOLNONEXGridColumn

End Class
