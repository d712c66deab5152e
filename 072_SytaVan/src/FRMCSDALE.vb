' Partial piece of a child form, derived from FRM__CHIL, that only declares state: a CLECSSTAA
' reference, a CLE__CLDP reference, a DataTable with a DataRow array, and the bar-manager, dock,
' label and text-box controls. No member here runs code. Every field is public and has no
' initializer, so each stays Nothing until something assigns it, and any outside code can read or
' replace it directly.
Partial Public Class FRMCSDALE
    Inherits FRM__CHIL

    ''' <summary>
    ''' No initializer, so reading its members before something assigns an instance raises a
    ''' NullReferenceException.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Public and uninitialized, so it is Nothing until assigned, and other code may swap in a
    ''' different table at any time.
    ''' </summary>
    Public dttDett As DataTable
    ''' <summary>
    ''' Declared without a size, so it stays Nothing until an array is assigned. Check for Nothing
    ''' before reading Length or indexing.
    ''' </summary>
    Public dtrDett() As DataRow

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets a Handles clause attach to these controls. Removing it breaks every
    ''' such handler. Assigning a new instance to the field moves the attached handlers to that
    ''' instance.
    ''' </summary>
    Public WithEvents NtsBarManager1 As NTSBarManager
    ''' <summary>
    ''' These four DevExpress dock areas hold bars docked on the form's top, bottom, left and right
    ''' edges; the bar manager places its bars into them, so they work as a set.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents edDescr2 As SytaVan.NTSTextBoxStr
    Public WithEvents edDescr1 As SytaVan.NTSTextBoxStr
    Public WithEvents lbSiglaric As SytaVan.NTSLabel
    Public WithEvents lbTitolo As SytaVan.NTSLabel
    Public WithEvents lbCodlead As SytaVan.NTSLabel
    Public WithEvents edSiglaric As SytaVan.NTSTextBoxStr
    Public WithEvents edTitolo As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' Declared as NTSTextBoxNum, unlike the NTSTextBoxStr fields around it; changing a field's
    ''' type here also changes which members and events its Handles clauses and callers can reach.
    ''' </summary>
    Public WithEvents edCodlead As SytaVan.NTSTextBoxNum
    Public WithEvents edStato As SytaVan.NTSTextBoxStr
    Public WithEvents lbCap As SytaVan.NTSLabel
    Public WithEvents edProv As SytaVan.NTSTextBoxStr
    Public WithEvents edCitta As SytaVan.NTSTextBoxStr
    Public WithEvents edCap As SytaVan.NTSTextBoxStr
    Public WithEvents lbDescr1 As SytaVan.NTSLabel
    Public WithEvents lbXx_stato As SytaVan.NTSLabel
    Public WithEvents lbOpinc As SytaVan.NTSLabel
    Public WithEvents lbUsaem As SytaVan.NTSLabel
    Public WithEvents edUsaem As SytaVan.NTSTextBoxStr
    Public WithEvents lbEmail As SytaVan.NTSLabel
    Public WithEvents edEmail As SytaVan.NTSTextBoxStr
    Public WithEvents lbCell As SytaVan.NTSLabel
    Public WithEvents edCell As SytaVan.NTSTextBoxStr
    Public WithEvents lbFaxtlx As SytaVan.NTSLabel
    Public WithEvents edFaxtlx As SytaVan.NTSTextBoxStr
    Public WithEvents lbTelef As SytaVan.NTSLabel
    Public WithEvents edTelef As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_opinc As SytaVan.NTSLabel
    Public WithEvents edOpinc As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodfis As SytaVan.NTSLabel
    Public WithEvents lbStato As SytaVan.NTSLabel
    Public WithEvents edPariva As SytaVan.NTSTextBoxStr
    Public WithEvents edCodfis As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_zona As SytaVan.NTSLabel
    Public WithEvents edZona As SytaVan.NTSTextBoxNum
    Public WithEvents lbStatus As SytaVan.NTSLabel
    Public WithEvents edStatus As SytaVan.NTSTextBoxStr
    Public WithEvents edBanc2 As SytaVan.NTSTextBoxStr
    Public WithEvents edBanc1 As SytaVan.NTSTextBoxStr
    Public WithEvents lbCab As SytaVan.NTSLabel
    Public WithEvents edCab As SytaVan.NTSTextBoxNum
    Public WithEvents lbAbi As SytaVan.NTSLabel
    Public WithEvents edAbi As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodperv As SytaVan.NTSLabel
    Public WithEvents lbXx_codperv As SytaVan.NTSLabel
    Public WithEvents edCodperv As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodpartn As SytaVan.NTSLabel
    Public WithEvents lbXx_codpartn As SytaVan.NTSLabel

End Class
