' Declares part of a child form derived from FRM__CHIL, with a toolbar of save, restore, zoom and
' help buttons docked between side bar controls. Six fixed integer values are exposed through
' read-only properties that only return their private fields. Public fields hold an entity object,
' a data set, a binding source and call parameters for other code to set and read.
Imports System.ComponentModel
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System.Data.SqlClient

Partial Public Class FRMMGPEAC
  Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' No code here reassigns these six fields, so each matching property always returns the
  ''' initializer value.
  ''' </summary>
  Private Moduli_P As Integer = 1073741823
  Private ModuliExt_P As Integer = 4128
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  Public oClePeac As CLEMGPEAC

  ''' <summary>
  ''' Only dcPeac is created with the form; dsPeac, oClePeac and oCallParams stay Nothing until
  ''' assigned elsewhere.
  ''' </summary>
  Public dsPeac As DataSet
  Public dcPeac As New BindingSource
  Public oCallParams As CLE__CLDP

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()
  End Sub

  Public ReadOnly Property Moduli() As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  Public ReadOnly Property ModuliExt() As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliSup() As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  Public ReadOnly Property ModuliSupExt() As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtn() As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

#Region " Windows Form Designer generated code "

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The components container is released only on explicit disposal and when it exists; base
    ' disposal runs in every case.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
  Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
  Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
  Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
  Private components As IContainer

#End Region


End Class
