' Declares the fields of a child form derived from FRM__CHIL: its toolbar, grid, tab and panel
' controls, integer module flags, a CLEDBNMRP reference, call parameters and the data containers
' used for binding. The constructor only runs the base constructor. Dispose releases the
' components container before handing off to the base class.
Imports SytaVan.CLN__STR
Imports SytaVan.CLU__STR
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STR
Imports System.Math
Imports BEDBNMRP
Imports System.Windows.Forms

Partial Public Class FRMDBNMRP
    Inherits FRM__CHIL

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Public WithEvents lbLastElab As SytaVan.NTSLabel
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents grDocs As SytaVan.NTSGrid
    Public WithEvents grvDocs As SytaVan.NTSGridView
    Public WithEvents tsNmrp As SytaVan.NTSTabControl
    Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage
    Public WithEvents pnTab1 As SytaVan.NTSPanel
    Public WithEvents NtsTabPage3 As SytaVan.NTSTabPage
    Public WithEvents pnTab3 As SytaVan.NTSPanel
    Public WithEvents pnFlussoGrafico As SytaVan.NTSPanel
    ''' <summary>
    ''' Friend, unlike the other controls, so only code in the same assembly can reach it.
    ''' </summary>
    Friend WithEvents NtsTabPage2 As SytaVan.NTSTabPage

    'VARIABILI PRIVATE DELLA MAGHERA
    Private Moduli_P As Integer = &H2020        'Base 
    Private ModuliExt_P As Integer = 0      'Ext

    Private ModuliSup_P As Integer = 0      'Sup
    Private ModuliSupExt_P As Integer = 0   'Sup Ext

    Private ModuliPtn_P As Integer = 0      'Partner
    Private ModuliPtnExt_P As Integer = 0   'Partner Ext

    ''' <summary>
    ''' Neither field has an initializer, so both are Nothing until something assigns them.
    ''' </summary>
    Public oCleNmrp As CLEDBNMRP
    Public oCallParams As CLE__CLDP

    Public bChiamatoDaChild As Boolean = False

    'VARIABILI PUBBLICHE DELLA MAGHERA
    Public dsGri As New DataSet
    ''' <summary>
    ''' Each is created empty with no DataSource, so it shows nothing until it is bound, for example
    ''' to a table of dsGri.
    ''' </summary>
    Public dcDocs As New BindingSource
    Public dcImp As New BindingSource
    Public dcOrd As New BindingSource

    Public arLinee As New ArrayList

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs only on explicit disposal, not finalization, and only when a container exists. The
        ' base call comes last.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
