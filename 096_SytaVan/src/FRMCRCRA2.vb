' Declares the controls and shared state of a child form derived from FRM__CHIL: a
' DevExpress-docked toolbar, a panel of numeric, string, memo and combo inputs, and public fields
' holding a CLECRCRAC object, call parameters, datasets and two binding sources. Because the
' controls are declared WithEvents, Handles clauses can attach to their events. The Dispose
' override releases the components container before the base form's resources.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNserver
Imports SytaVan.EM__EMAI
Imports SytaVan.LSC__FICL

Partial Public Class FRMCRCRA2
  Inherits FRM__CHIL

#Region "Oggetti Windows Form"
  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Components are released only on an explicit Dispose (disposing True), and the check skips
    ' the container when it was never created.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' The base call runs whatever the value of disposing, so FRM__CHIL always gets to release its
    ' own resources.
    MyBase.Dispose(disposing)
  End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer
  Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
  ''' <summary>
  ''' The four BarDockControl fields are the docking areas at the top, bottom, left and right form
  ''' edges where toolbars can sit.
  ''' </summary>
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As SytaVan.NTSBar

  Public WithEvents tlbSalvaEsci As SytaVan.NTSBarButtonItem
  Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
  Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
  Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
  Public WithEvents tlbOle As SytaVan.NTSBarButtonItem
  Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
  Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
  Public WithEvents tlbRecRestore As SytaVan.NTSBarButtonItem
  Public WithEvents tlbRecDelete As SytaVan.NTSBarButtonItem


  Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem

  Public WithEvents tlbEmail As SytaVan.NTSBarButtonItem

  Public WithEvents pnPage1 As SytaVan.NTSPanel
  Public WithEvents edCa_codoppo As SytaVan.NTSTextBoxNum
  Public WithEvents lbCa_codoppo As SytaVan.NTSLabel
  Public WithEvents lbXx_codoppo As SytaVan.NTSLabel
  Public WithEvents edCa_codlead As SytaVan.NTSTextBoxNum
  Public WithEvents lbCa_codlead As SytaVan.NTSLabel
  Public WithEvents lbXx_codlead As SytaVan.NTSLabel
  Public WithEvents edCa_tdserie As SytaVan.NTSTextBoxStr
  Public WithEvents edCa_tdvers As SytaVan.NTSTextBoxNum
  Public WithEvents edCa_tdnumord As SytaVan.NTSTextBoxNum
  Public WithEvents edCa_tdanno As SytaVan.NTSTextBoxNum
  Public WithEvents lbOfferta As SytaVan.NTSLabel
  Public WithEvents lbNote As SytaVan.NTSLabel
  Public WithEvents edCa_note As SytaVan.NTSMemoBox
  Public WithEvents cbCa_codtaco As NTSComboBox
  Public WithEvents edXx_oraprev As SytaVan.NTSTextBoxNum
  Public WithEvents edXx_temppr As SytaVan.NTSTextBoxNum
  Public WithEvents lbCractopp As SytaVan.NTSLabel

#End Region

#Region " Variabili "
  Public oCleCrac As CLECRCRAC
  Public oCallParams As CLE__CLDP
  Public dsCrac As DataSet
  ''' <summary>
  ''' Both binding sources exist from construction but stay unbound until a DataSource is assigned.
  ''' </summary>
  Public dcCrac As New BindingSource
  Public dcCracOpp As New BindingSource

  ''' <summary>
  ''' Until something assigns them, both codes default to 0 and both flags to False.
  ''' </summary>
  Public lCodoppo As Integer = 0
  Public lCodlead As Integer = 0
  Public bAutosave As Boolean = False
  Public dsTaco As DataSet
  Public strPartencipante As String
  Public bModCRM As Boolean = False
  
#Region "Controllo moduli"
  ''' <summary>
  ''' The first three masks start with bits 0 to 29 all set (&amp;H3FFFFFFF), while the last three
  ''' start with no bits set.
  ''' </summary>
  Private Moduli_P As Integer = &H3FFFFFFF
  Private ModuliExt_P As Integer = &H3FFFFFFF
  Private ModuliSup_P As Integer = &H3FFFFFFF
  Private ModuliSupExt_P As Integer = &H0
  Private ModuliPtn_P As Integer = &H0
  Private ModuliPtnExt_P As Integer = &H0
#End Region
#End Region

  ''' <summary>
  ''' Apart from the implicit base constructor call, the constructor does nothing.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

End Class
