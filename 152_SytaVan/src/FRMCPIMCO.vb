' Declares the shared state of a child form that inherits FRM__CHIL: public flags and parameter
' fields, a DataSet with a BindingSource and tree root node, and the toolbar items. Six read-only
' properties expose module counts kept in private fields, so other code can read them but only
' this class can change them. Toolbar items are declared WithEvents so that event handlers
' elsewhere in the partial class can attach through Handles clauses. Dispose releases the
' components container before handing off to the base form.
Imports DevExpress.XtraEditors

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports SytaVan.CLSUtility
Imports SytaVan.CLSMakeRTF
Imports BaseApp


Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

#Region " Variabili f.(Dichiarazione) "

    Public oCleImco As SytaVan.CLECPIMCO

    Public oCallParams As CLE__CLDP
    Public strParam As String
    Public strParam2 As String



    Public bNuovaConfig As Boolean
    Public bRicalcolaPrezziConfig As Boolean
    Public bSiPrezzi As Boolean

#End Region

#Region " Property "

    ''' <summary>
    ''' Backing fields for the read-only properties below. ModuliExt_P starts at 1 and the others at
    ''' 0, so a new form reports ModuliExt = 1 until this class changes it.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 1
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Each getter assigns to the property name, which in VB sets the return value, so it returns
    ''' the backing field unchanged.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

#End Region


#Region " Variabili Win.Form "
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbDuplica As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSalvaeRiapri As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAllinea As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAlbero As SytaVan.NTSBarSubItem
    Public WithEvents tlbImporta As SytaVan.NTSBarMenuItem
    Public WithEvents tlbTaglia As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRivisualizza As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRecordSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
#End Region


#Region " Variabili Ricorrenti "

    Public dsImco As DataSet
    ''' <summary>
    ''' The BindingSource is created with the form, but dsImco stays Nothing until it is assigned.
    ''' </summary>
    Public dcImco As New BindingSource
    Public nodoRadice As TreeNode

    Public bOk As Boolean = False

#End Region

    Public bClickUtente As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when no container was created, and this check prevents a null
        ' dereference. Managed parts are released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in every case, including when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
