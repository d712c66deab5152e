' Partial form class for a child form that holds its working state and declares its toolbar, tab,
' panel, label and combo-box controls. Its state includes a CLEPRCAGE object, call parameters, a
' dataset with a binding source, a new-record flag and six integer module values exposed
' read-only. Dispose frees the component container, if one exists, before handing off to the base
' form.
Partial Public Class FRMPRCAGE
  Inherits SytaVan.FRM__CHIL

#Region "Variabili Form"
  ''' <summary>
  ''' The two base module fields start at 1073741823 and the four Sup, Ptn and their Ext fields
  ''' start at 0. Each is returned unchanged by its matching read-only property below.
  ''' </summary>
  Private Moduli_P As Integer = 1073741823
  Private ModuliExt_P As Integer = 1073741823
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  ' -----------------------------------------------------------------------------------------------------------------------------------
  ' --- Variabili interne della Maschera
  ' -----------------------------------------------------------------------------------------------------------------------------------
  Public oCleCage As CLEPRCAGE
  Public oCallParams As CLE__CLDP
  Public dsCage As DataSet
  ''' <summary>
  ''' dcCage is created together with the form, while dsCage stays Nothing until something assigns
  ''' it.
  ''' </summary>
  Public dcCage As New BindingSource

  ''' <summary>
  ''' bNuovo defaults to False.
  ''' </summary>
  Public bNuovo As Boolean
#End Region

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets Handles clauses attach to these controls' events, and every one starts as
  ''' Nothing because none is created here.
  ''' </summary>
  Public WithEvents NtsBarManager1 As NTSBarManager
  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbNuovo As NTSBarButtonItem
  Public WithEvents tlbSalva As NTSBarButtonItem
  Public WithEvents tlbCancella As NTSBarButtonItem
  Public WithEvents tlbRipristina As NTSBarButtonItem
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
  Public WithEvents tsCage As NTSTabControl
  Public WithEvents tsProg As NTSTabPage
  Public WithEvents tsPeriodo As NTSTabPage
  Public WithEvents tsPerprov As NTSTabPage
  Public WithEvents pnAgente As NTSPanel
  Public WithEvents pnPeriodo As NTSPanel
  Public WithEvents pnProg As NTSPanel
  Public WithEvents pnPerprovv As NTSPanel
  Public WithEvents tsAltri As NTSTabPage
  Public WithEvents pnAltri As NTSPanel
  Public WithEvents lbDessup As NTSLabel
  Public WithEvents lbDesAnag As NTSLabel
  Public WithEvents cbTb_tippro As NTSComboBox
  Public WithEvents cbTb_tiptab As NTSComboBox

  ''' <summary>
  ''' The constructor adds no work of its own beyond the field initializers, such as creating
  ''' dcCage.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' components may be Nothing when no container was created, so it is disposed only when present
    ' and only on an explicit dispose.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' The base form is disposed in both cases, whether or not disposing is True.
    MyBase.Dispose(disposing)
  End Sub

  ''' <summary>
  ''' Like the other five properties, this one only reads its backing field and has no setter.
  ''' </summary>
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

End Class
