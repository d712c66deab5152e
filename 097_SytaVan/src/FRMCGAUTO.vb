' Partial child form, derived from FRM__CHIL, that declares the toolbar and docking controls as
' event-bound fields and holds the state used to load the data cursor: a CLECGAUTO object, call
' parameters, a DataSet and a BindingSource. Dispose releases the form's component container
' before handing off to the base form.
Imports System.ComponentModel
Imports System.Data.Odbc
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APPUNTI
Imports DevExpress.XtraEditors
Partial Public Class FRMCGAUTO
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' WithEvents lets other parts of the partial class attach handlers to these bar items with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents SolnonexBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbImpostaStampante As NTSBarButtonItem
    Public WithEvents tlbApri As NTSBarButtonItem
    Public WithEvents tlbRecordNuovo As NTSBarButtonItem
    Public WithEvents tlbRecordSalva As NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As NTSBarButtonItem
    Public WithEvents tlbRecordDividi As NTSBarButtonItem

    Private Moduli_P As Integer = 1
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ' *** USATI PER CARICARE IL CURSORE
    Public oCleAuto As CLECGAUTO
    Public oCallParams As CLE__CLDP
    Public dsAuto As DataSet
    ''' <summary>
    ''' Created with the form, so dcAuto is never Nothing, while dsAuto stays Nothing until a
    ''' DataSet is assigned to it.
    ''' </summary>
    Public dcAuto As New BindingSource
    Public strDescrDist As String = ""
    Public nBancaIn As Integer = 0

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are disposed only on an explicit Dispose call and only if the
        ' container was created, which avoids a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the inherited form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
