' Declares the controls of a child form as public WithEvents fields, so code outside the class can
' reach them and handler methods can attach to their events with Handles clauses; no field is
' initialized here, so each one is Nothing until it is assigned.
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
    ''' The labels, text boxes and check boxes share name suffixes, such as lbXx_vettor, edEt_vettor
    ''' and lbEt_vettor. A Handles clause names the field it binds to, so renaming a field means
    ''' renaming it in every Handles clause that uses it.
    ''' </summary>
    Public WithEvents lbEt_abi As NTSLabel
    Public WithEvents lbEt_datapag As NTSLabel
    Public WithEvents lbEt_scopag As NTSLabel
    Public WithEvents lbEt_codpaga As NTSLabel
    Public WithEvents lbEt_listino As NTSLabel
    Public WithEvents pnTestataSx As NTSPanel
    Public WithEvents lbXx_vettor As NTSLabel
    Public WithEvents edEt_vettor As NTSTextBoxNum
    Public WithEvents lbXx_magimp As NTSLabel
    Public WithEvents lbXx_magaz2 As NTSLabel
    Public WithEvents edEt_magimp As NTSTextBoxNum
    Public WithEvents edEt_magaz2 As NTSTextBoxNum
    Public WithEvents lbEt_magimp As NTSLabel
    Public WithEvents lbEt_magaz2 As NTSLabel
    Public WithEvents ckEt_flevas As NTSCheckBox
    Public WithEvents ckEt_proforma As NTSCheckBox
    Public WithEvents ckEt_flboll As NTSCheckBox
    Public WithEvents ckEt_flspinc As NTSCheckBox
    Public WithEvents ckEt_scorpo As NTSCheckBox
    Public WithEvents edEt_riferim As NTSTextBoxStr
    Public WithEvents lbEt_vettor As NTSLabel
    Public WithEvents lbXx_codese As NTSLabel
    Public WithEvents lbXx_magaz As NTSLabel
    Public WithEvents edEt_codese As NTSTextBoxNum
    Public WithEvents edEt_magaz As NTSTextBoxNum
    Public WithEvents lbXx_codagen As NTSLabel
    Public WithEvents lbXx_tipobf As NTSLabel
    Public WithEvents edEt_codagen As NTSTextBoxNum
    Public WithEvents edEt_tipobf As NTSTextBoxNum
    Public WithEvents lbEt_riferim As NTSLabel
    Public WithEvents lbEt_codese As NTSLabel
    Public WithEvents lbEt_magaz As NTSLabel
    Public WithEvents lbEt_codagen As NTSLabel
    Public WithEvents lbEt_tipobf As NTSLabel
    Public WithEvents tsBoll As NTSTabControl
    Public WithEvents pnNote As NTSPanel
    ''' <summary>
    ''' Global qualification resolves from the root namespace, so a nested SytaVan cannot shadow
    ''' this type.
    ''' </summary>
    Public WithEvents edEt_note As Global.SytaVan.NTSMemoBox
    ''' <summary>
    ''' In DevExpress XtraBars, a bar manager works with four BarDockControl instances that line the
    ''' top, bottom, left and right edges of the form. Bars such as tlbMain dock against those
    ''' controls, so removing one leaves that edge unable to host bars.
    ''' </summary>
    Public WithEvents SolnonexBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' tlbMain is the single NTSBar declared here. tlbMnuRecord and tlbStrumenti are NTSBarSubItem
    ''' fields, which XtraBars shows as drop-down submenus. This group declares no handlers for the
    ''' buttons' click events.
    ''' </summary>
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbApri As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbRecordCancella As NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As NTSBarButtonItem
    Public WithEvents tlbMnuRecord As NTSBarSubItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents tlbStampaPdf As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
#End Region


End Class
