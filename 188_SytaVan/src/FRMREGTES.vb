' Declares the state of a child form derived from FRM__CHIL: a CLEREGTES object, call parameters,
' a DataSet with two BindingSources, a Boolean flag, six private integer module masks, and
' WithEvents control fields. The constructor only runs the base constructor. Dispose releases the
' component container before the base form.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports BEREGTES

Partial Public Class FRMREGTES
    Inherits FRM__CHIL

#Region "Public Dichiarazioni"
    Public oCleGtes As CLEREGTES
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' dsGtes starts as Nothing, unlike the two BindingSources below.
    ''' </summary>
    Public dsGtes As DataSet
    ''' <summary>
    ''' Both BindingSources are created along with the form, so they are never Nothing, but they
    ''' start with no DataSource.
    ''' </summary>
    Public dcGtes As New BindingSource
    Public dcPromo As New BindingSource
    Public bSbloccaPromozioni As Boolean
#End Region

#Region "Private dichiarazioni"

    'Moduli abilitati
    '----------------
    Private Moduli_P As Integer = &H0
    Private ModuliExt_P As Integer = &H0
    ''' <summary>
    ''' Of the six masks, only this one is nonzero; all are private and set by their initializers.
    ''' </summary>
    Private ModuliSup_P As Integer = &H2001000
    Private ModuliSupExt_P As Integer = &H0
    Private ModuliPtn_P As Integer = &H0
    Private ModuliPtnExt_P As Integer = &H0

#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor when Just My Code is on.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the call when components is Nothing, and nothing is released here unless
        ' disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths, after the components are released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses on methods bind to these controls, and assigning a new
    ''' control moves the handlers to it.
    ''' </summary>
    Public WithEvents pnPulsanti As SytaVan.NTSPanel
    Public WithEvents cmdNuovo As SytaVan.NTSButton
    Public WithEvents cmdZoom As SytaVan.NTSButton
    Public WithEvents cmdRipristina As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdSalva As SytaVan.NTSButton
    Public WithEvents xx_codrett As SytaVan.NTSGridColumn
    Public WithEvents cmdCancella As SytaVan.NTSButton
    Public WithEvents ret_tescoll As SytaVan.NTSGridColumn
    Public WithEvents xx_tescoll As SytaVan.NTSGridColumn
    Public WithEvents xx_prepagata As SytaVan.NTSGridColumn
    Public WithEvents pnDett As SytaVan.NTSPanel
    Public WithEvents edRet_destes As SytaVan.NTSTextBoxStr
    Public WithEvents lbRet_destes As SytaVan.NTSLabel
    Public WithEvents lbRet_codtes As SytaVan.NTSLabel
    Public WithEvents edRet_barcode As SytaVan.NTSTextBoxStr
    Public WithEvents lbRet_barcode As SytaVan.NTSLabel
    Public WithEvents edRet_intest As SytaVan.NTSTextBoxStr
    Public WithEvents lbRet_intest As SytaVan.NTSLabel
    Public WithEvents edRet_codrett As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codrett As SytaVan.NTSLabel
    Public WithEvents lbRet_codrett As SytaVan.NTSLabel
    Public WithEvents edRet_dtscad As SytaVan.NTSTextBoxData
    Public WithEvents edRet_dtiniz As SytaVan.NTSTextBoxData
    Public WithEvents lbRet_dtiniz As SytaVan.NTSLabel
    Public WithEvents lbRet_dtscad As SytaVan.NTSLabel
    Public WithEvents fmNote As SytaVan.NTSGroupBox
    Public WithEvents edRet_note As SytaVan.NTSMemoBox
    Public WithEvents edRet_coddest As SytaVan.NTSTextBoxNum
    Public WithEvents edRet_tescoll As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_coddest As SytaVan.NTSLabel
    Public WithEvents lbXx_tescoll As SytaVan.NTSLabel
    Public WithEvents lbRet_coddest As SytaVan.NTSLabel
    Public WithEvents lbRet_tescoll As SytaVan.NTSLabel
    Public WithEvents edRet_codtes As SytaVan.NTSTextBoxNum

End Class
