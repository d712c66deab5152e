' Holds the state fields and the panel, button, grid and column controls of a child form derived
' from FRM__CHIL. The fields with initializers are set when an instance is created. The empty
' constructor adds nothing beyond that. Dispose releases the component container before handing
' over to the base form.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Microsoft.Win32

Partial Public Class FRMRMINVE
    Inherits FRM__CHIL
    Public oCleInve As CLERMINVE
    Public oCallParams As CLE__CLDP
    Public dttDati As New DataTable
    ''' <summary>
    ''' Unlike dttDati and dcInve, dsInve has no initializer and stays Nothing until something
    ''' assigns it.
    ''' </summary>
    Public dsInve As DataSet
    Public dcInve As New BindingSource
    Public bPuoiUscire As Boolean = False
    Public strTipoDett As String = "I"
    Public strChiediNomeFile As String
    Public bCancellaLIsta As Boolean
    Public bBarcode As Boolean
    Public bAvviato As Boolean = False
    Public strVersoSchermo As String = ""

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IComponent

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to each control once it is assigned. Until then every
    ''' control field is Nothing.
    ''' </summary>
    Public WithEvents pnInizio As NTSPanel
    Public WithEvents cmdApri As NTSButton
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents cmdNuovo As NTSButton
    Public WithEvents lsa_ubicaz As NTSGridColumn
    Public WithEvents lsa_note As NTSGridColumn
    Public WithEvents xx_desart As NTSGridColumn
    Public WithEvents xx_lottox As NTSGridColumn
    Public WithEvents lsa_fase As NTSGridColumn
    Public WithEvents lsa_commeca As NTSGridColumn
    Public WithEvents lsa_matric As NTSGridColumn
    Public WithEvents lsa_esist As NTSGridColumn
    Public WithEvents lsa_codart As NTSGridColumn
    Public WithEvents lsa_tctaglia As NTSGridColumn
    Public WithEvents lsa_barcode As NTSGridColumn
    Public WithEvents xx_ump As NTSGridColumn
    Public WithEvents pnLista As NTSPanel
    Public WithEvents grInve As NTSGrid
    Public WithEvents grvInve As NTSGridView
    Public WithEvents pnArtico As NTSPanel
    Public WithEvents lbArtico As NTSLabel
    Public WithEvents edArtico As NTSTextBoxStr
    Public WithEvents pnFunz As NTSPanel
    Friend WithEvents SolnonexGridColumn1 As NTSGridColumn
    Friend WithEvents SolnonexGridColumn2 As NTSGridColumn
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    ''' <summary>
    ''' ModuliSup_P is the only one of these six counters that starts at a nonzero value, 4.
    ''' </summary>
    Private ModuliSup_P As Integer = 4
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components has no initializer, so the Nothing check avoids a NullReferenceException when
        ' no container was assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths, including when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
