' A partial form class, derived from FRM__CHIL, that declares the form's event-aware controls and
' toolbar items and exposes six read-only module values. The constructor fixes those values,
' creates the binding sources and sets the working flags. Dispose releases the component container
' before the base form's cleanup. Because every control field is Public WithEvents, handlers
' declared with Handles are attached automatically whenever a control instance is assigned to the
' field.
Imports System.ComponentModel

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPADB
Imports SytaVan.CLS_EST__CLN
Imports SytaVan.CLN_ESTAZ
Imports SytaVan.CLS_ESTAZ
Imports SytaVan.CPRSStaticFunctions__STD

Partial Public Class FRMCSGSCO

  Inherits FRM__CHIL


  ''' <summary>
  ''' The panel, labels, numeric and string text boxes and combo boxes share a naming pattern: a Nnc
  ''' label names the same field as its matching ed or cb editor, while Xx labels have no editor of
  ''' the same suffix declared in this class.
  ''' </summary>
  Public WithEvents pnLeft As SytaVan.NTSPanel
  Public WithEvents lbXx_desconto1 As SytaVan.NTSLabel
  Public WithEvents lbXx_codnntc As SytaVan.NTSLabel
  Public WithEvents lbXx_coddest As SytaVan.NTSLabel
  ''' <summary>
  ''' NTSCheckBox is used in place of the standard CheckBox named in the trailing remark.
  ''' </summary>
  Public WithEvents ckNnc_fatratei As NTSCheckBox 'CheckBox
  Public WithEvents ckNnc_assbloc As NTSCheckBox 'CheckBox
  Public WithEvents lbNnc_duranni As SytaVan.NTSLabel
  Public WithEvents edNnc_duranni As SytaVan.NTSTextBoxNum
  Public WithEvents lbXx_opabit As SytaVan.NTSLabel
  Public WithEvents lbXx_contocontr As SytaVan.NTSLabel
  Public WithEvents lbXx_controp As SytaVan.NTSLabel
  Public WithEvents lbXx_codiva As SytaVan.NTSLabel
  Public WithEvents lbXx_codcena As SytaVan.NTSLabel
  Public WithEvents lbXx_commeca As SytaVan.NTSLabel
  Public WithEvents lbXx_cartcanas As SytaVan.NTSLabel
  Public WithEvents lbNnc_opabit As SytaVan.NTSLabel
  Public WithEvents lbNnc_contocontr As SytaVan.NTSLabel
  Public WithEvents lbNnc_controp As SytaVan.NTSLabel
  Public WithEvents lbNnc_codiva As SytaVan.NTSLabel
  Public WithEvents lbNnc_codcena As SytaVan.NTSLabel
  Public WithEvents lbNnc_commeca As SytaVan.NTSLabel
  Public WithEvents lbNnc_cartcanas As SytaVan.NTSLabel
  Public WithEvents lbNnc_newcontr As SytaVan.NTSLabel
  Public WithEvents lbNnc_ncontrpr As SytaVan.NTSLabel
  Public WithEvents lbNnc_status As SytaVan.NTSLabel
  Public WithEvents lbNnc_durata As SytaVan.NTSLabel
  Public WithEvents lbNnc_tpdetcan As SytaVan.NTSLabel
  Public WithEvents lbNnc_codnntc As SytaVan.NTSLabel
  Public WithEvents edNnc_opabit As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_contocontr As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_controp As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_codiva As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_codcena As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_commeca As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_cartcanas As SytaVan.NTSTextBoxStr
  Public WithEvents edNnc_newcontr As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_ncontrpr As SytaVan.NTSTextBoxNum
  Public WithEvents cbNnc_status As SytaVan.NTSComboBox
  Public WithEvents cbNnc_durata As SytaVan.NTSComboBox
  Public WithEvents cbNnc_tpdetcan As SytaVan.NTSComboBox
  Public WithEvents edNnc_codnntc As SytaVan.NTSTextBoxNum
  Public WithEvents edNnc_coddest As SytaVan.NTSTextBoxNum
  Public WithEvents lbNnc_conto As SytaVan.NTSLabel
  Public WithEvents edNnc_conto As SytaVan.NTSTextBoxNum

  ''' <summary>
  ''' Group box holding the reference text field, with the CIG and CUP text boxes and their labels
  ''' declared just below it.
  ''' </summary>
  Public WithEvents fmPa As SytaVan.NTSGroupBox
  Public WithEvents edNnc_riferimpa As SytaVan.NTSTextBoxStr
  Public WithEvents lbNnc_riferimpa As SytaVan.NTSLabel

  Public WithEvents edNnc_cig As SytaVan.NTSTextBoxStr
  Public WithEvents edNnc_cup As SytaVan.NTSTextBoxStr
  Public WithEvents lbNnc_cig As SytaVan.NTSLabel
  Public WithEvents lbNnc_cup As SytaVan.NTSLabel

  Public WithEvents fmFatturato As SytaVan.NTSGroupBox
  Public WithEvents lbNnr_canonefat As SytaVan.NTSLabel

  Public WithEvents pnRinnovi As SytaVan.NTSPanel

  Public WithEvents fmFatturazSint As SytaVan.NTSGroupBox
  Public WithEvents fmRinnovi As SytaVan.NTSGroupBox
  Public WithEvents fmDate As SytaVan.NTSGroupBox
  Public WithEvents fmRinnovo As SytaVan.NTSGroupBox
  Public WithEvents ckNnc_tipocon As NTSCheckBox 'CheckBox
  ''' <summary>
  ''' The toolbar items below are NTSBarMenuItem entries; with WithEvents their click handlers can
  ''' bind by Handles clause.
  ''' </summary>
  Public WithEvents tlbVariazMassiva As NTSBarMenuItem
  Public WithEvents tlbRilevContatori As NTSBarMenuItem

  Public WithEvents pnAbiCab As SytaVan.NTSPanel
  Public WithEvents tlbApriMatricola As NTSBarMenuItem


  ''' <summary>
  ''' Each of the six Moduli properties only returns its private backing field, so callers can read
  ''' the values but cannot set them.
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

  ''' <summary>
  ''' The bar manager, main bar and four DevExpress BarDockControl fields provide the docking area
  ''' on each side of the form where bars can sit.
  ''' </summary>
  Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

#Region " Dichiarazioni "

  Private components As System.ComponentModel.IContainer
  ''' <summary>
  ''' Backing fields for the six read-only Moduli properties, assigned in the constructor.
  ''' </summary>
  Private Moduli_P As Integer
  Private ModuliExt_P As Integer
  Private ModuliSup_P As Integer
  Private ModuliSupExt_P As Integer
  Private ModuliPtn_P As Integer
  Private ModuliPtnExt_P As Integer

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()

    ' Moduli gets a fixed non-zero value while the five other module values are explicitly zero,
    ' so each property has a defined value from construction on.
    Moduli_P = 4096
    ModuliExt_P = 0
    ModuliSup_P = 0
    ModuliSupExt_P = 0
    ModuliPtn_P = 0
    ModuliPtnExt_P = 0
    ' The four BindingSource objects are created here so that they exist before any data is bound
    ' to them.
    dcGsco = New BindingSource()
    dcGrigliaRinnovi = New BindingSource()
    dcRinnovi = New BindingSource()
    dcCorpo = New BindingSource()
    ' The last tab index starts at zero, and the matriculation import flag and the
    ' external-program opening flag both start as False.
    lLastTabindex = 0
    bInimportazioneMatricole = False
    bApriDaProgrammaEsterno = False
  End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container is disposed only when it was actually created, which avoids a null
            ' reference when the form never added components.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region


End Class
