' Holds the state and controls of a child form built on FRM__CHIL. It has public fields for a
' CLEMGETTE object, call parameters, a DataSet with a BindingSource, filter strings, origin flags
' and document-key values. It also declares toolbar, origin and document-range controls
' WithEvents. Six read-only Moduli properties return integers fixed at declaration. Dispose
' releases the components container before handing off to the base class.
Imports BEMGETTE
Imports BEMGETTE.CLEMGETTE
Imports BE__BASN.CLE__GLOB
Imports BN__STD.CLE__STD


Partial Public Class FRMMGETTE_F
    Inherits FRM__CHIL

#Region " Variables "

    ''' <summary>
    ''' These six backing values are set only here. The read-only properties below return them
    ''' unchanged, so 36 and 4096 (all others 0) are what callers always read.
    ''' </summary>
    Private Moduli_P As Integer = 36
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public oCleEtte As CLEMGETTE
    Public oCallParams As CLE__CLDP

    Public dsEtte As DataSet
    ''' <summary>
    ''' dcEtte exists as soon as the form is created, but dsEtte starts as Nothing. dsEtte therefore
    ''' has to be assigned before anything reads it.
    ''' </summary>
    Public dcEtte As New BindingSource
    ''' <summary>
    ''' Both start at -1 rather than 0, and nothing in this class changes them.
    ''' </summary>
    Public lIIstMatr As Integer = -1
    Public lIIstMats As Integer = -1

    ''' <summary>
    ''' Being a Const, this is fixed at compile time and, unlike the other public fields, cannot be
    ''' assigned at run time.
    ''' </summary>
    Public Const bsDbAzienda As Boolean = False

    Public strWhereArtico As String = ""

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

    Public strWhere As String = ""
    Public bFiltri As Boolean

    ''' <summary>
    ''' The origin flags bDaArticoli, bDaDocumenti and bDaOrdini all default to False. The article
    ''' list, quantity and document key fields (type, year, series, number, row) start empty or
    ''' zero.
    ''' </summary>
    Public bDaArticoli As Boolean = False
    Public strArticoli As String = ""
    Public lQuantita As Integer = 0

    Public bDaDocumenti As Boolean = False

    Public strTipoDocu As String = ""
    Public nAnnoDocu As Integer = 0
    Public strSerieDocu As String = ""
    Public lNumDocu As Integer = 0
    Public lRigaDocu As Integer = 0

    Public bDaOrdini As Boolean = False

#End Region

    ''' <summary>
    ''' Starts False, and no code in this class sets it.
    ''' </summary>
    Public bLoaded As Boolean = False

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class bind to these controls.
    ''' Assigning a new instance to a field moves those handlers to the new control.
    ''' </summary>
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbImpostaStampante As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents fmOrigine As NTSGroupBox
    Public WithEvents cbOrigine As NTSComboBox
    Public WithEvents pnDoc As NTSPanel
    Public WithEvents edAanno As NTSTextBoxNum
    Public WithEvents edDaanno As NTSTextBoxNum
    Public WithEvents edAdata As NTSTextBoxData
    Public WithEvents edDadata As NTSTextBoxData
    Public WithEvents edAclie As NTSTextBoxNum
    Public WithEvents edDaclie As NTSTextBoxNum
    Public WithEvents cbTipodoc As NTSComboBox
    Public WithEvents lbAriga As NTSLabel
    Public WithEvents lbDariga As NTSLabel
    Public WithEvents lbAnumero As NTSLabel
    Public WithEvents lbAserie As NTSLabel
    Public WithEvents lbDanumero As NTSLabel
    Public WithEvents lbDaserie As NTSLabel
    Public WithEvents lbAdata As NTSLabel
    Public WithEvents lbAclie As NTSLabel
    Public WithEvents lbAanno As NTSLabel
    Public WithEvents lbDaanno As NTSLabel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call. The Nothing check covers a form
        ' whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base disposal runs in every case, after the container.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' No setter exists, so the value can only change by editing the backing field's initializer.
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
