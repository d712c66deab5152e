' Declares the state, controls and teardown of a child form derived from FRM__CHIL, leaving its
' behaviour to the other parts of this partial class. Six private integer sums are held in fields
' and surfaced one for one through read-only properties, so callers can read them but never assign
' them. Three DataSet and BindingSource pairs and two DataTables are created together with the
' form and exposed as public fields. Dispose frees the components container before handing over to
' the base form's own disposal.
Imports System.ComponentModel
Imports System.Data.SqlClient

Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports SytaVan.CLDP__STD
Imports SytaVan.CLR__STD
Imports SytaVan.CLU__STD
Imports SytaVan.CLNS_SQLClient
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports SytaVan.CLI__STD
Imports SytaVan.CLI__ESS
Imports SytaVan.CLI__LCK
Imports System.Data.Sql
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.My

Partial Public Class FRMMGSCHC
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' The six _P fields that follow are the values reported by Moduli through ModuliPtnExt. Those
    ''' properties have no setter, so these initial values hold unless code inside the class assigns
    ''' the fields.
    ''' </summary>
    Private Moduli_P As Integer = 36   'Somma Moduli Abilitati al Programma ( Vedi Enum Moduli in Framework)
    Private ModuliExt_P As Integer = 4096   'Somma Moduli Abilitati al Programma ( Vedi Enum Moduli in Framework)
    Private ModuliSup_P As Integer = 0   'Somma Moduli Superiori Abilitati al Programma ( Vedi Enum Moduli in Framework)
    Private ModuliSupExt_P As Integer = 0   'Somma Moduli Superiori Abilitati al Programma ( Vedi Enum Moduli in Framework)
    Private ModuliPtn_P As Integer = 0   'Somma Moduli Patner Abilitati al Programma ( Vedi Enum Moduli in Framework)
    Private ModuliPtnExt_P As Integer = 0   'Somma Moduli Patner Abilitati al Programma ( Vedi Enum Moduli in Framework)

    ''' <summary>
    ''' These two references are declared without an instance and stay Nothing until assigned, so
    ''' dereferencing either one earlier throws NullReferenceException.
    ''' </summary>
    Public oCleSchc As CLEMGSCHC
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Unlike the two references above, every DataSet, BindingSource and DataTable here is
    ''' instantiated at field initialisation. Each one therefore already exists, empty, as soon as
    ''' the form is constructed.
    ''' </summary>
    Public dsSchc As New DataSet
    Public dcSchc As New BindingSource
    Public dsTestata As New DataSet
    Public dcTestata As New BindingSource
    Public dttCampi As New DataTable
    Public dsCorpo As New DataSet
    Public dcCorpo As New BindingSource
    Public dttCorpocampi As New DataTable         'non so se servono

    ''' <summary>
    ''' Being a Const, this value is fixed at compile time and cannot vary per instance or be
    ''' changed at run time.
    ''' </summary>
    Public Const bsDbAzienda As Boolean = False
    Public strWhereArtico As String = "" ' 'variabili per creare le path delle form aggiuntive
    ''' <summary>
    ''' Until they are assigned, bModExtTCO, bModuloCrm, bIsCRMUser and bAmm default to False,
    ''' lCodorgaOperat to 0, and strAccvis and strRegvis to Nothing rather than an empty string.
    ''' </summary>
    Public bModExtTCO As Boolean
    Public bModuloCrm As Boolean
    Public bIsCRMUser As Boolean
    Public bAmm As Boolean
    Public strAccvis As String
    Public strRegvis As String
    Public lCodorgaOperat As Integer
    ''' <summary>
    ''' bFiltri is the only Boolean field in this class that starts as True.
    ''' </summary>
    Public bFiltri As Boolean = True

    Public bDaGest As Boolean = False

    ''' <summary>
    ''' This field has no initialiser and so starts as Nothing, which is why Dispose checks it
    ''' before calling Dispose on it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Dichiarazione controlli"
    ''' <summary>
    ''' These controls are declared WithEvents so that handlers can attach to their events through
    ''' Handles clauses. Each one stays Nothing until it is created and assigned.
    ''' </summary>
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
    Public WithEvents tlbStampaGriglia As SytaVan.NTSBarButtonItem
    Public WithEvents tsSchc As SytaVan.NTSTabControl
    Public WithEvents tsSchc1 As SytaVan.NTSTabPage
    Public WithEvents tsSchc2 As SytaVan.NTSTabPage
    Public WithEvents lbAlmaga As SytaVan.NTSLabel
    Public WithEvents lbAlconto As SytaVan.NTSLabel
    Public WithEvents lbDacomme As SytaVan.NTSLabel
    Public WithEvents lbDamaga As SytaVan.NTSLabel
    Public WithEvents lbClifor As SytaVan.NTSLabel
    Public WithEvents lbAldata As SytaVan.NTSLabel
    Public WithEvents lbAgente2 As SytaVan.NTSLabel
    Public WithEvents lbAlcomme As SytaVan.NTSLabel
    Public WithEvents lbAgente As SytaVan.NTSLabel
    Public WithEvents lbCausa As SytaVan.NTSLabel
    Public WithEvents lbDaconto As SytaVan.NTSLabel
    Public WithEvents lbDadata As SytaVan.NTSLabel
    Public WithEvents edDadata As SytaVan.NTSTextBoxData
    Public WithEvents edAldata As SytaVan.NTSTextBoxData
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edClifor As SytaVan.NTSTextBoxNum
    Public WithEvents edAgente2 As SytaVan.NTSTextBoxNum
    Public WithEvents edAgente As SytaVan.NTSTextBoxNum
    Public WithEvents edCausa As SytaVan.NTSTextBoxNum
    Public WithEvents edDacomme As SytaVan.NTSTextBoxNum
    Public WithEvents edAlcomme As SytaVan.NTSTextBoxNum
    Public WithEvents edAlconto As SytaVan.NTSTextBoxNum
    Public WithEvents edDaconto As SytaVan.NTSTextBoxNum
    Public WithEvents edAlmaga As SytaVan.NTSTextBoxNum
    Public WithEvents edDamaga As SytaVan.NTSTextBoxNum
    Public WithEvents cbTipodoc As SytaVan.NTSComboBox
    Public WithEvents ckTipodoc As SytaVan.NTSCheckBox
    Public WithEvents fmClifor As SytaVan.NTSGroupBox
    Public WithEvents opFornitori As SytaVan.NTSRadioButton
    Public WithEvents opClienti As SytaVan.NTSRadioButton
    Public WithEvents NtsButton1 As SytaVan.NTSButton
    Public WithEvents lbDesclifor As SytaVan.NTSLabel
    Public WithEvents lbDesagente2 As SytaVan.NTSLabel
    Public WithEvents lbDesagente As SytaVan.NTSLabel
    Public WithEvents lbDescausa As SytaVan.NTSLabel
    Public WithEvents pnPrincipale As SytaVan.NTSPanel
    Public WithEvents tsSchc3 As SytaVan.NTSTabPage
    Public WithEvents pnTestata As SytaVan.NTSPanel
    Public WithEvents pnCorpo As SytaVan.NTSPanel
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents cmdTestLock As SytaVan.NTSButton
    Public WithEvents grTestata As SytaVan.NTSGrid
    Public WithEvents grvTestata As SytaVan.NTSGridView
    Public WithEvents xx_nome As SytaVan.NTSGridColumn
    Public WithEvents xx_valoreda As SytaVan.NTSGridColumn
    Public WithEvents xx_valorea As SytaVan.NTSGridColumn
    Public WithEvents grCorpo As SytaVan.NTSGrid
    Public WithEvents grvCorpo As SytaVan.NTSGridView
    Public WithEvents xx_corponome As SytaVan.NTSGridColumn
    Public WithEvents xx_corpovalda As SytaVan.NTSGridColumn
    Public WithEvents cmdCorpoLock As SytaVan.NTSButton
    Public WithEvents ckSerie As SytaVan.NTSCheckBox
    Public WithEvents tlbNoModal As NTSBarMenuItem
    Public WithEvents xx_corpovala As SytaVan.NTSGridColumn
#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default when Just My Code is
    ''' enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True. On the finalizer path, where
        ' disposing is False, only the base implementation runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not the container existed, and it comes after the
        ' container so that the inherited form releases its own resources last.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Each Moduli property returns its matching _P field unchanged. For example, Moduli returns 36
    ''' and ModuliExt returns 4096 while those fields keep their initial values.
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

    ''' <summary>
    ''' Like the other Sup and Ptn sums, ModuliPtnExt reports 0 unless ModuliPtnExt_P is assigned
    ''' inside the class.
    ''' </summary>
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

End Class
