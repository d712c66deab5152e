' A partial form derived from FRM__CHIL that holds the state its other methods share. Six private
' integer settings are readable from outside only through matching read-only properties, since no
' setters exist. It also keeps the CLEMGETTE and CLE__CLDP objects, a DataSet with a
' BindingSource, filter and source-document fields, and toolbar and input controls declared
' WithEvents so that handlers can attach to them with Handles clauses. The empty constructor
' leaves every field at its declared starting value, and Dispose releases the components container
' before the base form cleans up.
Partial Public Class FRMMGETTE
  Inherits FRM__CHIL
#Region " Variabili sui moduli del programma "

  ''' <summary>
  ''' Only ModuliExt_P starts at a nonzero value other than Moduli_P. The other four start at 0.
  ''' </summary>
  Private Moduli_P As Integer = 36
  Private ModuliExt_P As Integer = 4096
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

#Region " Variabili Ambiente "

  ' Connessione primaria
  '----------------------------
  Public oCleEtte As CLEMGETTE

  Public oCallParams As CLE__CLDP

  ''' <summary>
  ''' dsEtte starts as Nothing, while dcEtte is created with the form, so the binding source exists
  ''' before any data is assigned to it.
  ''' </summary>
  Public dsEtte As DataSet
  Public dcEtte As New BindingSource
  ''' <summary>
  ''' Both start at -1, a value that no zero-based position can take.
  ''' </summary>
  Public lIIstMatr As Integer = -1
  Public lIIstMats As Integer = -1

  ''' <summary>
  ''' Being a Const, this is fixed at compile time and is the same for every instance.
  ''' </summary>
  Public Const bsDbAzienda As Boolean = False

  Public strWhereArtico As String = ""

  Public bModTCO As Boolean = False

  Public bBD_DaCodarfo As Boolean
  Public nBD_Listino As Integer
  Public bUsaTtstmatr As Boolean

  Public bStpTerm As Boolean
  Public bDometic As Boolean

  Public bNEtichetteBarCode As Boolean

  Public bStampaNegativi As Boolean

  Public bDividiQuantConfez As Boolean

  Public bCreaBarcode As Boolean
    Public lCreaBarcodeTipo As Integer
#End Region

  ''' <summary>
  ''' These start as empty strings rather than Nothing, so they can be concatenated or compared
  ''' before anything is assigned.
  ''' </summary>
  Public strWhere As String = ""
  Public bFiltri As Boolean
  Public bDaArticoli As Boolean = False
  Public strArticoli As String = ""
  Public lQuantita As Integer = 0

#Region " Variabili sui Documenti Origine "

  ''' <summary>
  ''' The key fields start at empty or zero, so they hold no document until they are set.
  ''' </summary>
  Public bDaDocumenti As Boolean = False
  Public strTipoDocu As String = ""
  Public nAnnoDocu As Integer = 0
  Public strSerieDocu As String = ""
  Public lNumDocu As Integer = 0
  Public lRigaDocu As Integer = 0

  Public bDaOrdini As Boolean = False

#End Region

  Public bLoaded As Boolean = False
  Public lQtaTot As Integer

  Private components As System.ComponentModel.IContainer

  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
  Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
  Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
  Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
  Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
  Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
  Public WithEvents fmOrigine As SytaVan.NTSGroupBox
  Public WithEvents cbOrigine As SytaVan.NTSComboBox
  Public WithEvents pnDoc As SytaVan.NTSPanel
  Public WithEvents edAanno As SytaVan.NTSTextBoxNum
  Public WithEvents edDaanno As SytaVan.NTSTextBoxNum
  Public WithEvents edAdata As SytaVan.NTSTextBoxData
  Public WithEvents edDadata As SytaVan.NTSTextBoxData
  Public WithEvents edAclie As SytaVan.NTSTextBoxNum
  Public WithEvents edDaclie As SytaVan.NTSTextBoxNum
  Public WithEvents cbTipodoc As SytaVan.NTSComboBox
  Public WithEvents lbAriga As SytaVan.NTSLabel
  Public WithEvents lbDariga As SytaVan.NTSLabel
  Public WithEvents lbAnumero As SytaVan.NTSLabel
  Public WithEvents lbAserie As SytaVan.NTSLabel
  Public WithEvents lbDanumero As SytaVan.NTSLabel
  Public WithEvents lbDaserie As SytaVan.NTSLabel
  Public WithEvents lbAdata As SytaVan.NTSLabel
  Public WithEvents lbAclie As SytaVan.NTSLabel

#Region " Form INIT/DISPOSE "

  ''' <summary>
  ''' The body is empty, so every control above stays Nothing until it is assigned.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' components may be Nothing because nothing here assigns it. When disposing is False, the call
    ' comes from finalization and managed objects are left alone.
    If disposing AndAlso Not (components Is Nothing) Then
      components.Dispose()
    End If
    ' This always runs, so the base form releases its resources even when components was Nothing.
    MyBase.Dispose(disposing)
  End Sub

#End Region

End Class
