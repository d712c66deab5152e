' Holds the designer half of a partial form derived from FRM__CHIL. It declares a toolbar of
' record buttons, a panel with a numeric box and a string box plus labels, and a DataSet and
' BindingSource created with the form. Dispose frees the component container before the base form
' cleans up.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports System.Math

Partial Public Class FRMVESPRT
  Inherits FRM__CHIL   ' ORIGINE

#Region " Designer options per controlli Connessi a DB "

  Public oCallParams As CLE__CLDP
  Public oCleVett As CLEVEVETT

  ''' <summary>
  ''' Both are created with the form, so later code can use them without a null check.
  ''' </summary>
  Public dsSprt As New DataSet
  Public dcSprt As New BindingSource

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components may be Nothing. When disposing is False the call comes from finalization,
        ' where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs in both cases so the inherited form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets form methods bind to these items through Handles clauses.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnSprt As SytaVan.NTSPanel
    Public WithEvents edSt_codvett As SytaVan.NTSTextBoxNum
    Public WithEvents edSt_codport As SytaVan.NTSTextBoxStr
    Public WithEvents lbSt_codportLabel As SytaVan.NTSLabel
    Public WithEvents lbSt_codvettLabel As SytaVan.NTSLabel
    Public WithEvents lbSt_codport As SytaVan.NTSLabel

End Class
