' Declares the controls, toolbar buttons, data sets and binding sources of a child form derived
' from FRM__CHIL, and disposes its component container when the form is disposed. The WithEvents
' fields and the public data members are reachable from outside the class, so other code can fill,
' bind and handle them.
Option Strict Off
Option Explicit On

Partial Public Class FRMCXBUDG
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive this control's events, and assigning a
    ''' new instance to the field moves those handlers onto it.
    ''' </summary>
    Public WithEvents pnDown As NTSPanel
    Public WithEvents pnTop As NTSPanel
    Public WithEvents pnRight As NTSPanel
    Public WithEvents pnLeft As NTSPanel
    Public WithEvents xx_valp As NTSGridColumn
    Public WithEvents bu_val As NTSGridColumn
    Public WithEvents bu_qtacon As NTSGridColumn
    Public WithEvents bu_valcon As NTSGridColumn
    Public WithEvents edXx_note As NTSMemoBox
    Public WithEvents lbXx_note As NTSLabel
    Public WithEvents pnSchema As NTSPanel
    Public WithEvents lbRighe As NTSLabel
    Public WithEvents pnDettaglio As NTSPanel
    Public WithEvents lbDettaglio As NTSLabel
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbSuddividi As NTSBarButtonItem
    Public WithEvents pnDatiBudget As NTSPanel
    Public WithEvents lbDescGrua As NTSLabel
    Public WithEvents lbTipo As NTSLabel
    Public WithEvents lbDica As NTSLabel
    Public WithEvents lbEscg As NTSLabel
    Public WithEvents lbGrua As NTSLabel
    Public WithEvents lbTcdc As NTSLabel
    Public WithEvents lbRev As NTSLabel
    Public WithEvents lbDescTcdc As NTSLabel
    Public WithEvents lbDescEscg As NTSLabel
    Public WithEvents lbDescTipo As NTSLabel
    Public WithEvents lbDescDica As NTSLabel
    Public WithEvents edDica As NTSTextBoxStr
    Public WithEvents edTipo As NTSTextBoxStr
    Public WithEvents edRev As NTSTextBoxNum
    Public WithEvents edTcdc As NTSTextBoxNum
    Public WithEvents edEscg As NTSTextBoxNum
    Public WithEvents edGrua As NTSTextBoxNum
    Public WithEvents lbEsco As NTSLabel
    Public WithEvents tlbNuovoDaPrec As NTSBarButtonItem
    Public WithEvents tlbCambioDitta As NTSBarButtonItem
    Public WithEvents tlbRecSalva As NTSBarButtonItem

    Public oCleBudg As CLECXBUDG
    Public oCallParams As CLE__CLDP

    Public dsBudg As DataSet
    Public dsBudgMesi As DataSet

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Both binding sources exist as soon as the form instance is created, before any data set is
    ''' assigned to them.
    ''' </summary>
    Public dcBudg As New BindingSource
    Public dcBudgMesi As New BindingSource

    Public lCodNum As Integer
    Public strCodstr As String

#End Region

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 128
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' The body is empty, so only the implicit base constructor runs, and every control field above
    ''' remains Nothing until something assigns it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on an explicit Dispose with a container present.
        ' On the finalizer path they are skipped, while the base Dispose still runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
