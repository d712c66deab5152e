' The partial class declares the controls and state of a child form built on FRM__CHIL. A top
' panel holds entry fields for article, description, date and operator. A splitter separates them
' from a grid whose view carries the named columns, plus a picture box and navigation and exit
' buttons. Public fields hold call parameters, a CLERESTOR object, two DataTables and a
' BindingSource. Dispose releases the component container before the base form.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CLASS
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

''' <summary>
''' Classe che carica la form principale della gestione
''' </summary>
''' <remarks></remarks>
Partial Public Class FRMRESTOR
    Inherits SytaVan.FRM__CHIL

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls are declared WithEvents, so Handles clauses in other parts of this partial
    ''' class can bind to their events.
    ''' </summary>
    Public WithEvents pnBottoni As SytaVan.NTSPanel
    Public WithEvents pnTopEdit As SytaVan.NTSPanel
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton
    Public WithEvents cmdCerca As SytaVan.NTSButton
    ''' <summary>
    ''' grPrec is the grid control and grvPrec is its view; the columns below belong to that view.
    ''' </summary>
    Public WithEvents grPrec As SytaVan.NTSGrid
    Public WithEvents grvPrec As SytaVan.NTSGridView
    Public WithEvents pnImage As SytaVan.NTSPanel
    Public WithEvents pbArti As SytaVan.NTSPictureBox
    Public WithEvents mm_codart As SytaVan.NTSGridColumn
    Public WithEvents mm_descr As SytaVan.NTSGridColumn
    Public WithEvents mm_ump As SytaVan.NTSGridColumn
    Public WithEvents mm_quant As SytaVan.NTSGridColumn
    Public WithEvents mm_prezzo As SytaVan.NTSGridColumn
    Public WithEvents mm_scont1 As SytaVan.NTSGridColumn
    Public WithEvents mm_scont2 As SytaVan.NTSGridColumn
    Public WithEvents mm_scont3 As SytaVan.NTSGridColumn
    Public WithEvents mm_scont4 As SytaVan.NTSGridColumn
    Public WithEvents mm_scont5 As SytaVan.NTSGridColumn
    Public WithEvents mm_scont6 As SytaVan.NTSGridColumn
    Public WithEvents mm_scontv As SytaVan.NTSGridColumn
    Public WithEvents mm_scontp As SytaVan.NTSGridColumn
    Public WithEvents tm_datdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_opnome As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The edit boxes pair with labels: edDescr with lbDescr and edArticolo with lbArtico.
    ''' </summary>
    Public WithEvents edDescr As SytaVan.NTSTextBoxStr
    Public WithEvents lbDescr As SytaVan.NTSLabel
    Public WithEvents edArticolo As SytaVan.NTSTextBoxStr
    Public WithEvents lbArtico As SytaVan.NTSLabel
    Public WithEvents lbOperatore As SytaVan.NTSLabel
    Public WithEvents edData As SytaVan.NTSTextBoxData
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents edOperatore As SytaVan.NTSTextBoxStr
    Public WithEvents slMiddle As SytaVan.NTSSplitter
    Public WithEvents mm_tipork As SytaVan.NTSGridColumn
    Public WithEvents mm_anno As SytaVan.NTSGridColumn
    Public WithEvents mm_serie As SytaVan.NTSGridColumn
    Public WithEvents mm_numdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_tipobf As SytaVan.NTSGridColumn
    Public WithEvents xx_tipobf As SytaVan.NTSGridColumn
    Public WithEvents tm_codstab As SytaVan.NTSGridColumn
    Public WithEvents xx_codstab As SytaVan.NTSGridColumn
    Public WithEvents xx_desstab As SytaVan.NTSGridColumn
    Public WithEvents tb_codrere As SytaVan.NTSGridColumn
    Public WithEvents xx_desrere As SytaVan.NTSGridColumn

    '*** ElasticControl
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    ''' <summary>
    ''' Of these settings only ModuliSup_P starts nonzero.
    ''' </summary>
    Private ModuliSup_P As Integer = 4096
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' These are left Nothing here, so any code reading them needs them assigned first.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oCleStor As CLERESTOR

    ''' <summary>
    ''' Both DataTables start as Nothing; only dcPrec is created with the form.
    ''' </summary>
    Public dttPrec As DataTable
    Public dttFiltri As DataTable
    Public dcPrec As New BindingSource

    ''' <summary>
    ''' strQueryStampa starts as Nothing and lConto as 0.
    ''' </summary>
    Public strQueryStampa As String
    Public lConto As Integer

    ''' <summary>
    ''' The empty body only runs the implicit base constructor of FRM__CHIL.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed parts are released only on an explicit dispose, and components can be Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in both cases, including finalization.
        MyBase.Dispose(disposing)
    End Sub

End Class
