' Declares the state and controls of a child form derived from SytaVan.FRM__CHIL: a CLECSSTAA
' object, CLE__CLDP call parameters, a DataTable with a DataRow array, a DevExpress bar manager
' with toolbar buttons, a header panel of labels, typed text boxes and two buttons, and an NTSGrid
' with a view and many columns. No field has an initializer, so every one is Nothing until
' something assigns it.
Partial Public Class FRMCSGRA3

  Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' No initializer is given, so this and the call parameters stay Nothing until assigned.
  ''' </summary>
  Public oCleStaa As CLECSSTAA
  Public oCallParams As CLE__CLDP
  'Dataset/Datatable raggruppamenti
  Public dttGraa As DataTable
  ''' <summary>
  ''' The array has no size or initializer here, so it stays Nothing until something assigns it;
  ''' check for Nothing before reading its length or indexing it.
  ''' </summary>
  Public dtrGraa() As DataRow

#Region " Codice generato da Progettazione Windows Form "

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Because these fields are WithEvents, any method with a Handles clause on them is attached to
  ''' whatever instance the field holds, so assigning a new control detaches the handlers from the
  ''' old one and reattaches them to the new one.
  ''' </summary>
  Public WithEvents NtsBarManager1 As NTSBarManager
  ''' <summary>
  ''' The four BarDockControl fields are the top, bottom, left and right docking areas that
  ''' DevExpress bars attach to. They have to exist on the form for tlbMain to have a place to dock.
  ''' </summary>
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  ''' <summary>
  ''' tlbMain is declared as an NTSBar, separately from its three NTSBarButtonItem fields, so adding
  ''' a button means declaring another field like these.
  ''' </summary>
  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  ''' <summary>
  ''' The grid and its view are kept in separate fields, and the NTSGridColumn fields below are
  ''' typed as plain columns. Nothing in these declarations says which view owns which column.
  ''' </summary>
  Public WithEvents grGraa As SytaVan.NTSGrid
  Public WithEvents grvGraa As SytaVan.NTSGridView
  Public WithEvents pnTop As SytaVan.NTSPanel
  Public WithEvents fmLead As SytaVan.NTSGroupBox
  Public WithEvents lbIndir As SytaVan.NTSLabel
  Public WithEvents lbCodlead As SytaVan.NTSLabel
  ''' <summary>
  ''' The header text boxes use different control types: edCodlead is an NTSTextBoxNum, edData is an
  ''' NTSTextBoxData, and the rest are NTSTextBoxStr. Changing a field's declared type changes which
  ''' members code can reach through it.
  ''' </summary>
  Public WithEvents edIndir As SytaVan.NTSTextBoxStr
  Public WithEvents edDescr1 As SytaVan.NTSTextBoxStr
  Public WithEvents edCodlead As SytaVan.NTSTextBoxNum
  Public WithEvents lbData As SytaVan.NTSLabel
  Public WithEvents edData As SytaVan.NTSTextBoxData
  ''' <summary>
  ''' The name lbTtitolo is used as it stands, and any Handles clause or other reference must spell
  ''' it the same way.
  ''' </summary>
  Public WithEvents lbTtitolo As SytaVan.NTSLabel
  Public WithEvents edTitolo As SytaVan.NTSTextBoxStr
  Public WithEvents edProv As SytaVan.NTSTextBoxStr
  Public WithEvents edCitta As SytaVan.NTSTextBoxStr
  Public WithEvents lbCap As SytaVan.NTSLabel
  Public WithEvents edCap As SytaVan.NTSTextBoxStr
  ''' <summary>
  ''' cmdLead and cmdVisualizza are NTSButton fields declared WithEvents like the rest, so a click
  ''' handler is attached only through a Handles clause that names one of these fields.
  ''' </summary>
  Public WithEvents cmdLead As SytaVan.NTSButton
  Public WithEvents cmdVisualizza As SytaVan.NTSButton
  Public WithEvents lbCitta As SytaVan.NTSLabel
  Public WithEvents lbDescr1 As SytaVan.NTSLabel
  Public WithEvents lbProv As SytaVan.NTSLabel
  ''' <summary>
  ''' Up to op_codtchi the grid columns are Public, and the access changes only at the note below.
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
  ''' <summary>
  ''' From here on the columns are Friend rather than Public, so code outside this assembly cannot
  ''' reach them, even from a derived form.
  ''' </summary>
  Friend WithEvents tb_destchi As SytaVan.NTSGridColumn
  Friend WithEvents op_codperv As SytaVan.NTSGridColumn
  Friend WithEvents tb_desperv As SytaVan.NTSGridColumn
  Friend WithEvents op_codart As SytaVan.NTSGridColumn
  Friend WithEvents ar_descr As SytaVan.NTSGridColumn
  Friend WithEvents op_matric1 As SytaVan.NTSGridColumn
  Friend WithEvents op_prior As SytaVan.NTSGridColumn
  Friend WithEvents op_status As SytaVan.NTSGridColumn
  Friend WithEvents op_datscad As SytaVan.NTSGridColumn
  Friend WithEvents xx_orascad As SytaVan.NTSGridColumn
  Friend WithEvents op_orascad As SytaVan.NTSGridColumn
  Friend WithEvents op_assegnato As SytaVan.NTSGridColumn
  Friend WithEvents op_opinc As SytaVan.NTSGridColumn
  Friend WithEvents xx_opinc As SytaVan.NTSGridColumn
  Friend WithEvents op_codprob As SytaVan.NTSGridColumn
  Friend WithEvents tb_desprob As SytaVan.NTSGridColumn
  Friend WithEvents op_apcomm As SytaVan.NTSGridColumn
  Friend WithEvents op_commeca As SytaVan.NTSGridColumn
  Friend WithEvents co_descr1 As SytaVan.NTSGridColumn
  Friend WithEvents op_numcontr As SytaVan.NTSGridColumn
  Friend WithEvents op_idprepag As SytaVan.NTSGridColumn
  Friend WithEvents op_respcl As SytaVan.NTSGridColumn
  Friend WithEvents xx_respcl As SytaVan.NTSGridColumn
  Friend WithEvents op_persona As SytaVan.NTSGridColumn
  Friend WithEvents op_opresp As SytaVan.NTSGridColumn
  Friend WithEvents xx_opresp As SytaVan.NTSGridColumn
  Friend WithEvents op_codmsos As SytaVan.NTSGridColumn
  Friend WithEvents tb_desmsos As SytaVan.NTSGridColumn
  Friend WithEvents op_datchiu As SytaVan.NTSGridColumn
  Friend WithEvents xx_orachiu As SytaVan.NTSGridColumn
  Friend WithEvents op_orachiu As SytaVan.NTSGridColumn
  Friend WithEvents op_contofat As SytaVan.NTSGridColumn
  Friend WithEvents xx_descontofat As SytaVan.NTSGridColumn
  Friend WithEvents op_contofatf As SytaVan.NTSGridColumn
  Friend WithEvents xx_descontofatf As SytaVan.NTSGridColumn
  Friend WithEvents op_codcena As SytaVan.NTSGridColumn
  Friend WithEvents tb_descena As SytaVan.NTSGridColumn
  Friend WithEvents op_codcfam As SytaVan.NTSGridColumn
  Friend WithEvents tb_descfam As SytaVan.NTSGridColumn
  Friend WithEvents op_rma As SytaVan.NTSGridColumn
  Friend WithEvents op_arrmat As SytaVan.NTSGridColumn
  Friend WithEvents op_restmat As SytaVan.NTSGridColumn
  Friend WithEvents op_note As SytaVan.NTSGridColumn
  ''' <summary>
  ''' From here on the column names start with ap_ rather than op_, while xx_ names still appear
  ''' between them. Each name is its own field, so near-duplicates such as xx_opinc and xx_opinca,
  ''' or xx_ora and xx_oraa, refer to different columns.
  ''' </summary>
  Friend WithEvents ap_codattp As SytaVan.NTSGridColumn
  Friend WithEvents xx_oggetto As SytaVan.NTSGridColumn
  Friend WithEvents ap_dataprev As SytaVan.NTSGridColumn
  Friend WithEvents xx_oraa As SytaVan.NTSGridColumn
  Friend WithEvents ap_oraprev As SytaVan.NTSGridColumn
  Friend WithEvents ap_oggetto As SytaVan.NTSGridColumn
  Friend WithEvents ap_codtaco As SytaVan.NTSGridColumn
  Friend WithEvents xx_codtaco As SytaVan.NTSGridColumn
  Friend WithEvents ap_opinc As SytaVan.NTSGridColumn
  Friend WithEvents xx_opinca As SytaVan.NTSGridColumn
  Friend WithEvents ap_luogo As SytaVan.NTSGridColumn
  Friend WithEvents ap_persona As SytaVan.NTSGridColumn
  Friend WithEvents ap_note As SytaVan.NTSGridColumn
  Friend WithEvents ap_flevas As SytaVan.NTSGridColumn
  Friend WithEvents ap_seqgiro As SytaVan.NTSGridColumn
  Friend WithEvents ap_conferm As SytaVan.NTSGridColumn
  ''' <summary>
  ''' tlbStrumenti is an NTSBarSubItem rather than a button item, and it is Friend while the other
  ''' toolbar fields are Public, so only code in this assembly can reach it.
  ''' </summary>
  Friend WithEvents tlbStrumenti As SytaVan.NTSBarSubItem

#End Region

End Class
