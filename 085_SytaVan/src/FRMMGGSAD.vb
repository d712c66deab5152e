' A child form derived from FRM__CHIL that exposes six read-only integer properties backed by
' private fields set in their initializers. It also holds public slots for a CLEMGGSAD object, a
' DataSet, call parameters and a BindingSource, and declares toolbar, label, tab and panel
' controls as WithEvents fields. Dispose releases the component container before handing off to
' the base class.
Imports BasicFRM, BasicFRM.FRM
Imports NTSCore, NTSCore.Const, NTSCore.Conn, NTSCore.Lib
Imports NTSWinControl
Imports NTSBusinessEntity.BEMGGSAD
Imports System.Data.SqlClient
Imports BusinessLogicLayer.BLLMGGSAD
Imports NTSBusinessEntity.BEMCFOLD


Partial Public Class FRMMGGSAD
  Inherits FRM__CHIL

#Region "Const P"
  ''' <summary>
  ''' Only initializers set these fields here, so Moduli returns 32 and ModuliExt returns 4096 until
  ''' something in the class assigns them.
  ''' </summary>
  Private Moduli_P As Integer = 32
  Private ModuliExt_P As Integer = 4096

  ''' <summary>
  ''' The Sup and Ptn pairs start at zero, so their properties return 0 until assigned.
  ''' </summary>
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0

  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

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
#End Region

  ''' <summary>
  ''' These three public fields are Nothing until assigned from outside or elsewhere in the class.
  ''' </summary>
  Public oCleGsad As CLEMGGSAD
  Public dsGsad As DataSet
  Public oCallParams As CLE__CLDP
  ''' <summary>
  ''' Unlike the fields above, this BindingSource exists as soon as the form is constructed.
  ''' </summary>
  Public dcGsad As New BindingSource

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The components container is released only on an explicit dispose and only if it was created;
    ' the base Dispose runs in every case.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets Handles clauses attach to these controls, and it does so whenever a control is
  ''' assigned.
  ''' </summary>
  Friend WithEvents NtsBarManager1 As NTSBarManager
  Friend WithEvents tlbMain As NTSBar
  Friend WithEvents tlbApri As NTSBarButtonItem
  Friend WithEvents tlbSalva As NTSBarButtonItem
  Friend WithEvents tlbRipristina As NTSBarButtonItem
  Friend WithEvents tlbCancella As NTSBarButtonItem
  Friend WithEvents tlbZoom As NTSBarButtonItem
  Friend WithEvents tlbPrimo As NTSBarButtonItem
  Friend WithEvents tlbPrecedente As NTSBarButtonItem
  Friend WithEvents tlbSuccessivo As NTSBarButtonItem
  Friend WithEvents tlbUltimo As NTSBarButtonItem
  Friend WithEvents tlbGuida As NTSBarButtonItem
  Friend WithEvents tlbEsci As NTSBarButtonItem
  Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Friend WithEvents lbAd_fase As NTSLabel
  Friend WithEvents lbAd_codart As NTSLabel
  Friend WithEvents lbAd_magaz As NTSLabel
  Friend WithEvents lbAd_sommat As NTSLabel
  Friend WithEvents NtsLabel1 As NTSLabel
  Friend WithEvents tsGsad As NTSTabControl
  Friend WithEvents NtsTabPage1 As NTSTabPage
  Friend WithEvents NtsTabPage2 As NTSTabPage
  Friend WithEvents pbIndex1 As NTSPanel

End Class
