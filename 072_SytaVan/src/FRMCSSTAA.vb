' Declares part of a child form built on SytaVan.FRM__CHIL, holding integer fields behind
' read-only properties, private data containers created empty, and event-capable fields for
' toolbar items, tab pages, a filter grid and option buttons. The integer fields get their values
' only from their initializers in this file, so outside callers can read them but never assign
' them. Dispose releases the class's own components before the base class cleans up.
Imports SytaVan.CLN__STR

Partial Public Class FRMCSSTAA
  Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' Moduli_P starts at 4096 and the five fields below start at 0; each backs the getter-only
  ''' property with the same name minus the _P suffix.
  ''' </summary>
  Private Moduli_P As Integer = 4096
  Private ModuliExt_P As Integer = 0
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0
  ''' <summary>
  ''' Each initializer creates its container at construction, so these fields are never Nothing; the
  ''' tables start with no rows, the DataSet with no tables and the BindingSource with no
  ''' DataSource.
  ''' </summary>
  Private dttCampi As New DataTable
  Private dsFiltri As New DataSet
  Private dcFiltri1 As New BindingSource
  Private dttDefault As New DataTable
  Private dttPersForm As New DataTable

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Components are disposed only on an explicit Dispose call (disposing is True) and only if they
  ''' exist; the base Dispose always runs afterwards, so the inherited form releases its resources
  ''' after this class's.
  ''' </summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  ''' <summary>
  ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to a
  ''' field moves those handlers from the old control to the new one.
  ''' </summary>
  Public WithEvents ckNnr_Statusp2 As NTSCheckBox
  Public WithEvents lbConfermata As NTSLabel
  Public WithEvents cbAp_confermato As NTSComboBox

  ''' <summary>
  ''' With no setter, reading Moduli returns Moduli_P, which is 4096 as initialized.
  ''' </summary>
  Public ReadOnly Property Moduli As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  Public ReadOnly Property ModuliExt As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliSup As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  Public ReadOnly Property ModuliSupExt As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtn As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtnExt As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

  Public WithEvents NtsBarManager1 As NTSBarManager
  Public WithEvents tlbMain As NTSBar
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
  Public WithEvents tlbStampaGriglia As NTSBarButtonItem
  Public WithEvents lbStatus As NTSLabel
  Public WithEvents tsStaa As NTSTabControl
  Public WithEvents NtsTabPage1 As NTSTabPage
  Public WithEvents pnPag1 As NTSPanel
  Public WithEvents NtsTabPage2 As NTSTabPage
  Public WithEvents pnFiltri2 As NTSPanel
  Public WithEvents cmdLock As NTSButton
  Public WithEvents grFiltri1 As NTSGrid
  Public WithEvents grvFiltri1 As NTSGridView
  Public WithEvents xx_nome As NTSGridColumn
  Public WithEvents xx_valoreda As NTSGridColumn
  Public WithEvents xx_valorea As NTSGridColumn
  Public WithEvents pnTop As NTSPanel
  Public WithEvents cmdApriFiltri As NTSButton
  Public WithEvents cbFiltro As NTSComboBox
  Public WithEvents lbFiltri As NTSLabel
  Public WithEvents NtsTabPage3 As NTSTabPage
  Public WithEvents NtsTabPage4 As NTSTabPage
  Public WithEvents NtsTabPage5 As NTSTabPage
  Public WithEvents NtsTabPage6 As NTSTabPage
  Public WithEvents NtsTabPage7 As NTSTabPage
  Public WithEvents fmTipoStampa As NTSGroupBox
  Public WithEvents NtsTabPage8 As NTSTabPage
  ''' <summary>
  ''' Field declaration order does not decide on-screen order or which option is checked.
  ''' </summary>
  Public WithEvents opTipoStampa11 As NTSRadioButton
  Public WithEvents opTipoStampa10 As NTSRadioButton
  Public WithEvents opTipoStampa9 As NTSRadioButton
  Public WithEvents opTipoStampa8 As NTSRadioButton
  Public WithEvents opTipoStampa7 As NTSRadioButton
  Public WithEvents opTipoStampa6 As NTSRadioButton
  Public WithEvents opTipoStampa5 As NTSRadioButton
  Public WithEvents opTipoStampa4 As NTSRadioButton
  Public WithEvents opTipoStampa3 As NTSRadioButton
  Public WithEvents opTipoStampa2 As NTSRadioButton
  Public WithEvents opTipoStampa1 As NTSRadioButton
End Class
