' Declares the controls and data fields of a child form (it inherits FRM__CHIL) that pairs a
' toolbar, an upper panel of labelled text boxes and buttons, and a grid with many columns.
' Declaring the controls WithEvents lets handlers in other parts of this partial class attach
' through Handles clauses. The dttGraa table, its row array dtrGraa and the two object references
' declared first are the state those parts share.
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCSGRA1
  Inherits SytaVan.FRM__CHIL

  Public oCleStaa As CLECSSTAA

  'Parametri risposta:
  Public oCallParams As SytaVan.CLE__CLDP

  Public dttGraa As DataTable
  ''' <summary>
  ''' An array of DataRow is a fixed list: rows added to dttGraa later do not appear in it until it
  ''' is filled again.
  ''' </summary>
  Public dtrGraa() As DataRow

  ''' <summary>
  ''' Components can be registered in this IContainer so they are disposed together with it.
  ''' </summary>
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' The four BarDockControl fields below are the form edges where bars managed by NtsBarManager1,
  ''' such as tlbMain, can dock.
  ''' </summary>
  Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
  Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
  Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
  ''' <summary>
  ''' grGraa shows its data through the view grvGraa.
  ''' </summary>
  Public WithEvents grGraa As SytaVan.NTSGrid
  Public WithEvents grvGraa As SytaVan.NTSGridView
  Public WithEvents pnTop As SytaVan.NTSPanel
  Public WithEvents fmLead As SytaVan.NTSGroupBox
  Public WithEvents lbIndir As SytaVan.NTSLabel
  Public WithEvents lbCodlead As SytaVan.NTSLabel
  Public WithEvents edIndir As SytaVan.NTSTextBoxStr
  Public WithEvents edDescr1 As SytaVan.NTSTextBoxStr
  Public WithEvents edCodlead As SytaVan.NTSTextBoxNum
  Public WithEvents lbData As SytaVan.NTSLabel
  Public WithEvents edData As SytaVan.NTSTextBoxData
  Public WithEvents lbTtitolo As SytaVan.NTSLabel
  Public WithEvents edTitolo As SytaVan.NTSTextBoxStr
  Public WithEvents edProv As SytaVan.NTSTextBoxStr
  Public WithEvents edCitta As SytaVan.NTSTextBoxStr
  Public WithEvents lbCap As SytaVan.NTSLabel
  Public WithEvents edCap As SytaVan.NTSTextBoxStr
  Public WithEvents cmdLead As SytaVan.NTSButton
  Public WithEvents cmdVisualizza As SytaVan.NTSButton
  Public WithEvents lbCitta As SytaVan.NTSLabel
  Public WithEvents lbDescr1 As SytaVan.NTSLabel
  Public WithEvents lbProv As SytaVan.NTSLabel
  ''' <summary>
  ''' Renaming any of these WithEvents columns also means updating each Handles clause and reference
  ''' to it in the other parts of this partial class.
  ''' </summary>
  Public WithEvents codditt As SytaVan.NTSGridColumn
  Public WithEvents op_codlead As SytaVan.NTSGridColumn
  Public WithEvents le_descr1 As SytaVan.NTSGridColumn
  Public WithEvents op_codchia As SytaVan.NTSGridColumn
  Public WithEvents op_datchia As SytaVan.NTSGridColumn
  Public WithEvents xx_ora As SytaVan.NTSGridColumn
  Public WithEvents op_orachia As SytaVan.NTSGridColumn
  Public WithEvents op_oggetto As SytaVan.NTSGridColumn
  Public WithEvents op_opricc As SytaVan.NTSGridColumn
  Public WithEvents xx_opricc As SytaVan.NTSGridColumn
  Public WithEvents op_codtchi As SytaVan.NTSGridColumn
  Public WithEvents tb_destchi As SytaVan.NTSGridColumn
  Public WithEvents op_codperv As SytaVan.NTSGridColumn
  Public WithEvents tb_desperv As SytaVan.NTSGridColumn
  Public WithEvents op_codart As SytaVan.NTSGridColumn
  Public WithEvents ar_descr As SytaVan.NTSGridColumn
  Public WithEvents op_matric1 As SytaVan.NTSGridColumn

End Class
