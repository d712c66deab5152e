' Partial class of a child form that declares bank-record editing fields, module flags and
' data-binding members. Six read-only properties expose private integer module flags set by
' initializers. Public DataSet, BindingSource and DataTable members hold the bound data. Dispose
' releases the designer component container and then the base form. WithEvents controls cover a
' panel of labelled text boxes and a docked toolbar.
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLU_LINGUE
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel

Partial Public Class FRMVEBANC
    Inherits SytaVan.FRM__CHIL
    '
    ' Dichiarazioni Proprietà Moduli
    Private Moduli_P As Integer = 1073741823
    ''' <summary>
    ''' 1073741823 is 2^30 minus 1, so the first two flags start with their thirty low bits set,
    ''' while the Sup and Ptn pairs start at zero.
    ''' </summary>
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    '
    Public ReadOnly Property Moduli() As Integer
        Get
            ' None of the six properties has a setter, so outside code sees only what the class
            ' assigns to the backing fields.
            Return Moduli_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    '
    ' Dichiarazioni
    Public oCleBanc As SytaVan.CLEVEBANC
    ''' <summary>
    ''' dsBanc has no initializer and stays Nothing until assigned, unlike dcBanc and dttDitta,
    ''' which are created with the form.
    ''' </summary>
    Public dsBanc As DataSet
    Public dcBanc As New BindingSource
    Public oCallParams As CLE__CLDP
    Public dttDitta As New DataTable

    ''' <summary>
    ''' The constructor body is empty, so all setup beyond field initializers happens elsewhere.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose call, and only when it
        ' exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in both cases.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls; Public exposes them to other code.
    ''' </summary>
    Public WithEvents pnBanc As SytaVan.NTSPanel
    Public WithEvents lbTb_codbanc As SytaVan.NTSLabel
    Public WithEvents edTb_codbanc As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_desbanc As SytaVan.NTSLabel
    Public WithEvents edTb_desbanc As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_conbanc As SytaVan.NTSLabel
    Public WithEvents edTb_conbanc As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_abi As SytaVan.NTSLabel
    Public WithEvents edTb_abi As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_cab As SytaVan.NTSLabel
    Public WithEvents edTb_cab As SytaVan.NTSTextBoxNum
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem

End Class
