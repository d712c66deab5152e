' Declares the public, event-bound fields of a child form. These are a bar manager with a
' three-button main toolbar and four dock controls, a grid with its view and eleven columns, a
' panel, a group box, eight labels, eight typed text boxes and two buttons, plus two object
' references, a DataTable and a DataRow array. Because each control is declared WithEvents, other
' parts of this partial class can attach handlers with Handles clauses.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD

Partial Public Class FRMCSGRA4
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazione variabili"
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Both data fields stay Nothing until code assigns them, so reading their members earlier
    ''' raises a NullReferenceException.
    ''' </summary>
    Public dttGraa As DataTable
    Public dtrGraa() As DataRow
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    ''' <summary>
    ''' These four fields are the docking areas along the form's top, bottom, left and right edges,
    ''' where the bar manager places its bars.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents grGraa As NTSGrid
    Public WithEvents grvGraa As NTSGridView
    Public WithEvents pnTop As NTSPanel
    Public WithEvents fmLead As NTSGroupBox
    Public WithEvents lbIndir As NTSLabel
    Public WithEvents lbCodlead As NTSLabel
    Public WithEvents edIndir As NTSTextBoxStr
    Public WithEvents edDescr1 As NTSTextBoxStr
    Public WithEvents edCodlead As NTSTextBoxNum
    Public WithEvents lbData As NTSLabel
    Public WithEvents edData As NTSTextBoxData
    Public WithEvents lbTtitolo As NTSLabel
    Public WithEvents edTitolo As NTSTextBoxStr
    Public WithEvents edProv As NTSTextBoxStr
    Public WithEvents edCitta As NTSTextBoxStr
    Public WithEvents lbCap As NTSLabel
    Public WithEvents edCap As NTSTextBoxStr
    Public WithEvents cmdLead As NTSButton
    Public WithEvents cmdVisualizza As NTSButton
    Public WithEvents lbCitta As NTSLabel
    Public WithEvents lbDescr1 As NTSLabel
    Public WithEvents lbProv As NTSLabel
    ''' <summary>
    ''' Declaring each column WithEvents lets the other parts of this partial class handle that
    ''' column's events directly.
    ''' </summary>
    Public WithEvents codditt As NTSGridColumn
    Public WithEvents op_codlead As NTSGridColumn
    Public WithEvents le_descr1 As NTSGridColumn
    Public WithEvents op_codchia As NTSGridColumn
    Public WithEvents op_datchia As NTSGridColumn
    Public WithEvents xx_ora As NTSGridColumn
    Public WithEvents op_orachia As NTSGridColumn
    Public WithEvents op_oggetto As NTSGridColumn
    Public WithEvents op_opricc As NTSGridColumn
    Public WithEvents xx_opricc As NTSGridColumn
    Public WithEvents op_codtchi As NTSGridColumn

End Class
