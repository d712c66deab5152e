#Region "Imports"

Imports System.Data.SqlClient
Imports SytaVan.CNTSStored
Imports SytaVan.CLBEMENU
Imports DevExpress.XtraBars

#End Region ' Imports

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region "Declare Objects"
    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class bind through Handles clauses.
    ''' Assigning a new control to one of these fields moves those handlers off the old instance and
    ''' onto the new one.
    ''' </summary>
    Public WithEvents lbEt_abi As SOLNONEXLabel
    Public WithEvents lbEt_datapag As SOLNONEXLabel
    Public WithEvents lbEt_scopag As SOLNONEXLabel
    Public WithEvents lbEt_codpaga As SOLNONEXLabel
    Public WithEvents lbEt_listino As SOLNONEXLabel
    Public WithEvents pnTestataSx As SOLNONEXPanel
    Public WithEvents lbXx_vettor As SOLNONEXLabel
    Public WithEvents edEt_vettor As SOLNONEXTextBoxNum
    Public WithEvents lbXx_magimp As SOLNONEXLabel
    Public WithEvents lbXx_magaz2 As SOLNONEXLabel
    Public WithEvents edEt_magimp As SOLNONEXTextBoxNum
    Public WithEvents edEt_magaz2 As SOLNONEXTextBoxNum
    Public WithEvents lbEt_magimp As SOLNONEXLabel
    Public WithEvents lbEt_magaz2 As SOLNONEXLabel
    Public WithEvents ckEt_flevas As SOLNONEXCheckBox
    Public WithEvents ckEt_proforma As SOLNONEXCheckBox
    Public WithEvents ckEt_flboll As SOLNONEXCheckBox
    Public WithEvents ckEt_flspinc As SOLNONEXCheckBox
    Public WithEvents ckEt_scorpo As SOLNONEXCheckBox
    Public WithEvents edEt_riferim As SOLNONEXTextBoxStr
    Public WithEvents lbEt_vettor As SOLNONEXLabel
    Public WithEvents lbXx_codese As SOLNONEXLabel
    Public WithEvents lbXx_magaz As SOLNONEXLabel
    Public WithEvents edEt_codese As SOLNONEXTextBoxNum
    Public WithEvents edEt_magaz As SOLNONEXTextBoxNum
    Public WithEvents lbXx_codagen As SOLNONEXLabel
    Public WithEvents lbXx_tipobf As SOLNONEXLabel
    Public WithEvents edEt_codagen As SOLNONEXTextBoxNum
    Public WithEvents edEt_tipobf As SOLNONEXTextBoxNum
    Public WithEvents lbEt_riferim As SOLNONEXLabel
    Public WithEvents lbEt_codese As SOLNONEXLabel
    Public WithEvents lbEt_magaz As SOLNONEXLabel
    Public WithEvents lbEt_codagen As SOLNONEXLabel
    Public WithEvents lbEt_tipobf As SOLNONEXLabel
    Public WithEvents tsBoll As SOLNONEXTabControl
    Public WithEvents pnNote As SOLNONEXPanel
    ''' <summary>
    ''' Global qualification resolves from the root namespace, so a nested SytaVan cannot shadow
    ''' this type.
    ''' </summary>
    Public WithEvents edEt_note As Global.SytaVan.SOLNONEXMemoBox
    Public WithEvents SolnonexBarManager1 As SytaVan.SOLNONEXBarManager
    ''' <summary>
    ''' The bar manager docks its bars inside these four controls. Removing one leaves no area for a
    ''' bar docked on that side.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SOLNONEXBar
    ''' <summary>
    ''' ItemClick handlers bind to each toolbar item by field name, so renaming a field breaks any
    ''' Handles clause that refers to it.
    ''' </summary>
    Public WithEvents tlbNuovo As SOLNONEXBarButtonItem
    Public WithEvents tlbApri As SOLNONEXBarButtonItem
    Public WithEvents tlbSalva As SOLNONEXBarButtonItem
    Public WithEvents tlbCancella As SOLNONEXBarButtonItem
    Public WithEvents tlbRipristina As SOLNONEXBarButtonItem
    Public WithEvents tlbZoom As SOLNONEXBarButtonItem
    Public WithEvents tlbRecordCancella As SOLNONEXBarButtonItem
    Public WithEvents tlbRecordRipristina As SOLNONEXBarButtonItem
    Public WithEvents tlbMnuRecord As SOLNONEXBarSubItem
    Public WithEvents tlbStampa As SOLNONEXBarButtonItem
    Public WithEvents tlbStampaVideo As SOLNONEXBarButtonItem
    Public WithEvents tlbStampaPdf As SOLNONEXBarButtonItem
    Public WithEvents tlbGuida As SOLNONEXBarButtonItem
    Public WithEvents tlbEsci As SOLNONEXBarButtonItem
    Public WithEvents tlbStrumenti As SOLNONEXBarSubItem
#End Region


End Class
