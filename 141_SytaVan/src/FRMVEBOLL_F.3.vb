' Declares the form's controls as Public WithEvents fields, with no logic in this part of the
' class. Because each field is WithEvents, a Handles clause that names one stays attached to
' whatever object the field currently holds, so assigning a new control to the field moves its
' handlers with it. Being Public, the fields can also be reached from outside the form.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports System.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab


Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region " Dichiarazione variabili"
    ''' <summary>
    ''' The ed-prefixed editors and the lb-prefixed labels share suffixes such as codese, magaz,
    ''' codagen and tipobf, so rename them together to keep each pair recognisable.
    ''' </summary>
    Public WithEvents edEt_codese As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_magaz As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codagen As SytaVan.NTSLabel
    Public WithEvents lbXx_tipobf As SytaVan.NTSLabel
    Public WithEvents edEt_codagen As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_tipobf As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_riferim As SytaVan.NTSLabel
    Public WithEvents lbEt_codese As SytaVan.NTSLabel
    Public WithEvents lbEt_magaz As SytaVan.NTSLabel
    Public WithEvents lbEt_codagen As SytaVan.NTSLabel
    Public WithEvents lbEt_tipobf As SytaVan.NTSLabel
    Public WithEvents tsBoll As SytaVan.NTSTabControl
    Public WithEvents pnNote As SytaVan.NTSPanel
    Public WithEvents edEt_note As SytaVan.NTSMemoBox
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    ''' <summary>
    ''' These four dock controls are the surfaces the bar manager uses to place its bars along the
    ''' form's top, bottom, left and right edges.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' Sub items are dropdown containers that hold other bar items rather than acting as buttons
    ''' themselves.
    ''' </summary>
    Public WithEvents tlbMnuRecord As SytaVan.NTSBarSubItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaPdf As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbNuovoDocDaPrec As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaEtichetteRiga As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' This entry and tlbNoteRiga are typed as NTSBarMenuItem, unlike the NTSBarButtonItem entries
    ''' around them.
    ''' </summary>
    Public WithEvents tlbStampaEtichetteFinale As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDatiContabiliSintetici As SytaVan.NTSBarButtonItem
    Public WithEvents tlbMnuFile As SytaVan.NTSBarSubItem
    Public WithEvents tlbNoteRiga As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' In DevExpress grids, columns belong to a view rather than to the grid control, so ec_riga
    ''' and ec_matric go with grvRighe.
    ''' </summary>
    Public WithEvents grRighe As SytaVan.NTSGrid
    Public WithEvents grvRighe As SytaVan.NTSGridView
    Public WithEvents ec_riga As SytaVan.NTSGridColumn
    Public WithEvents ec_matric As SytaVan.NTSGridColumn
#End Region


End Class
