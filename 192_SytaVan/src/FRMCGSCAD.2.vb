' Declares the toolbar, bar manager, dock areas, grid, grid view and grid column fields of
' FRMCGSCAD, a form class derived from FRM__CHIL, with no logic of its own. Every field is Public
' WithEvents, so any Handles clause in the class binds to whatever object the field holds at that
' moment, and reassigning a field moves those handlers to the new object. Because they are Public,
' code outside the class can also reach each component.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMCGSCAD
    Inherits FRM__CHIL

#Region "Components dichiarati"
    ''' <summary>
    ''' These three NTSBarMenuItem fields are menu entries rather than toolbar buttons. A handler
    ''' bound to one of them through Handles stays attached only while the field keeps the same
    ''' object.
    ''' </summary>
    Public WithEvents tlbRigheSel As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRigheDesel As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRigheCambioSca As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' Bar manager and main bar for the form's toolbar. As WithEvents fields, replacing either
    ''' object also drops handlers from the old one.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    ''' <summary>
    ''' Toolbar buttons declared as NTSBarButtonItem fields. Each button's events reach only
    ''' handlers whose Handles clause names that field.
    ''' </summary>
    Public WithEvents tlbRecNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' In DevExpress bars, BarDockControl objects are the top, bottom, left and right areas of the
    ''' form where bars can dock. All four are declared here.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    ''' <summary>
    ''' grScad is the grid control and grvScad is the NTSGridView used with it. The NTSGridColumn
    ''' fields that follow all share the sc_ prefix.
    ''' </summary>
    Public WithEvents grScad As SytaVan.NTSGrid
    Public WithEvents grvScad As SytaVan.NTSGridView
    ''' <summary>
    ''' The column fields keep one naming pattern, sc_ followed by a short code, from sc_conto down
    ''' to sc_integr. Events raised by any of them reach only handlers whose Handles clause names
    ''' that field.
    ''' </summary>
    Public WithEvents sc_conto As SytaVan.NTSGridColumn
    Public WithEvents sc_annpar As SytaVan.NTSGridColumn
    Public WithEvents sc_alfpar As SytaVan.NTSGridColumn
    Public WithEvents sc_numpar As SytaVan.NTSGridColumn
    Public WithEvents sc_numrata As SytaVan.NTSGridColumn
    Public WithEvents sc_datsca As SytaVan.NTSGridColumn
    Public WithEvents sc_causale As SytaVan.NTSGridColumn
    Public WithEvents sc_descr As SytaVan.NTSGridColumn
    Public WithEvents sc_darave As SytaVan.NTSGridColumn
    Public WithEvents sc_importo As SytaVan.NTSGridColumn
    Public WithEvents sc_importoda As SytaVan.NTSGridColumn
    Public WithEvents sc_datdoc As SytaVan.NTSGridColumn
    Public WithEvents sc_alfdoc As SytaVan.NTSGridColumn
    Public WithEvents sc_numdoc As SytaVan.NTSGridColumn
    Public WithEvents sc_insolu As SytaVan.NTSGridColumn
    Public WithEvents sc_codpaga As SytaVan.NTSGridColumn
    Public WithEvents sc_tippaga As SytaVan.NTSGridColumn
    Public WithEvents sc_codbanc As SytaVan.NTSGridColumn
    Public WithEvents sc_sollec As SytaVan.NTSGridColumn
    Public WithEvents sc_codvalu As SytaVan.NTSGridColumn
    Public WithEvents sc_impval As SytaVan.NTSGridColumn
    Public WithEvents sc_impvalda As SytaVan.NTSGridColumn
    Public WithEvents sc_codcage As SytaVan.NTSGridColumn
    Public WithEvents sc_abi As SytaVan.NTSGridColumn
    Public WithEvents sc_cab As SytaVan.NTSGridColumn
    Public WithEvents sc_numcc As SytaVan.NTSGridColumn
    Public WithEvents sc_controp As SytaVan.NTSGridColumn
    Public WithEvents sc_cambio As SytaVan.NTSGridColumn
    Public WithEvents sc_impfat As SytaVan.NTSGridColumn
    Public WithEvents sc_salcon As SytaVan.NTSGridColumn
    Public WithEvents sc_banc1 As SytaVan.NTSGridColumn
    Public WithEvents sc_banc2 As SytaVan.NTSGridColumn
    Public WithEvents sc_flsta As SytaVan.NTSGridColumn
    Public WithEvents sc_fldis As SytaVan.NTSGridColumn
    Public WithEvents sc_flsaldato As SytaVan.NTSGridColumn
    Public WithEvents sc_dtdist As SytaVan.NTSGridColumn
    Public WithEvents sc_opdist As SytaVan.NTSGridColumn
    Public WithEvents sc_dtsaldato As SytaVan.NTSGridColumn
    Public WithEvents sc_coddest As SytaVan.NTSGridColumn
    Public WithEvents sc_bolli As SytaVan.NTSGridColumn
    Public WithEvents sc_speins As SytaVan.NTSGridColumn
    Public WithEvents sc_anneff As SytaVan.NTSGridColumn
    Public WithEvents sc_numeff As SytaVan.NTSGridColumn
    Public WithEvents sc_anndist As SytaVan.NTSGridColumn
    Public WithEvents sc_numdist As SytaVan.NTSGridColumn
    Public WithEvents sc_datreg As SytaVan.NTSGridColumn
    Public WithEvents sc_numreg As SytaVan.NTSGridColumn
    Public WithEvents sc_rgsaldato As SytaVan.NTSGridColumn
    Public WithEvents sc_integr As SytaVan.NTSGridColumn
#End Region

End Class
