' Declares the state and the designer-created controls of a child form derived from FRM__CHIL. A
' DataSet is paired with a BindingSource, alongside public flags and text buffers that hold the
' form's working state. Read-only properties expose fixed module bitmask values. Dispose releases
' the designer component container before handing off to the base form.
#Region " Imports "

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLDBSTRT
Imports SytaVan.CLCOSTR
Imports SytaVan.LibSql
#End Region

Partial Public Class FRMDBAVEX
    Inherits FRM__CHIL

#Region " Dichiarazioni "
    Public oCleAvex As CLEDBAVEX
	Public oCallParams As CLE__CLDP

    Public dsAvex As DataSet
    ''' <summary>
    ''' Created at construction, so dcAvex is never Nothing, while dsAvex stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Public dcAvex As New BindingSource()

    Public nStato As Integer
    Public bNonvalidare As Boolean
	Public bProponiCentro As Boolean = False
    Public strIdRigaBefore As String = ""
    Public nNoDataConsegna As Integer = 0
    Public strTestoEnter As String = ""
    Public bInTestoEnter As Boolean = False
    Public strMeText As String = ""
    ''' <summary>
    ''' Starts at Keys.None and keeps that value until a key is stored here.
    ''' </summary>
    Public oLastChar As Keys = Keys.None
    Public bFocusQtaBuona As Boolean = False

#End Region

#Region " Moduli attivi"
	'0	= Nessuno
	'8192     PRGO = PRODUZIONE (ON)
	Private Moduli_P As Integer = 8192		  'Moduli principali
	''' <summary>
	''' Every module value is fixed at declaration and reachable only through the read-only
	''' properties below. Only Moduli_P is nonzero: 8192 is 2^13, a single bit, which the comment
	''' above marks as production.
	''' </summary>
	Private ModuliExt_P As Integer = 0				  'Moduli estesi
	'0=Nessuno
	Private ModuliSup_P As Integer = 0				  'Sottomoduli
	Private ModuliSupExt_P As Integer = 0			  'Sottomoduli estesi
	'0=Nessuno
	Private ModuliPtn_P As Integer = 0				  'Partner
	Private ModuliPtnExt_P As Integer = 0			  'Partner estesi
	''' <summary>
	''' Each property returns its private field unchanged; no setter exists, so callers can test
	''' bits but never change them.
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

#End Region

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True); on the finalizer
        ' path managed objects may already be gone, so they are skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on methods of this class bind to these controls' events.
    ''' </summary>
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbVersa As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
	Public WithEvents lbCodcope As SytaVan.NTSLabel
	Public WithEvents edCodcope As SytaVan.NTSTextBoxNum
	Public WithEvents lbIdRiga As SytaVan.NTSLabel
    Public WithEvents edIdRiga As SytaVan.NTSTextBoxStr
    Public WithEvents lbQtaTotale As SytaVan.NTSLabel
    Public WithEvents lbQtaScartata As SytaVan.NTSLabel
	Public WithEvents edQtaScartata As SytaVan.NTSTextBoxNum
	Public WithEvents lbQtaBuona As SytaVan.NTSLabel
	Public WithEvents edQtaBuona As SytaVan.NTSTextBoxNum
	Public WithEvents edNote As SytaVan.NTSMemoBox
    Public WithEvents grAvex As SytaVan.NTSGrid
    Public WithEvents grvAvex As SytaVan.NTSGridView
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents cmdElabora As SytaVan.NTSButton
    Public WithEvents cmdAggiorna As SytaVan.NTSButton
    Public WithEvents cmdVersa As SytaVan.NTSButton
    Public WithEvents lbDescr As SytaVan.NTSMemoBox
    Public WithEvents lbXx_Codcope As SytaVan.NTSLabel
    Public WithEvents lbNote As SytaVan.NTSLabel
    Public WithEvents tlbImpostazManuale As NTSBarMenuItem
    Public WithEvents edTempoImpiegato As NTSTextBoxNum
    Public WithEvents lbTempoImpiegato As NTSLabel
    Public WithEvents tlbStampaCodici As NTSBarButtonItem
End Class
