' Declares the controls, grid columns and data holders of a partial form derived from FRM__CHIL,
' and six read-only integer properties that expose fixed private values. dsScad, dcScad, oCleScad
' and oCallParams are public fields that the rest of the partial class fills and binds. Of these,
' only dcScad is created with the form, so the others must be assigned before use. Dispose
' releases the component container before calling the base class.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FRMCGSCAD
    Inherits FRM__CHIL

    Public WithEvents tlbJoinScad As NTSBarMenuItem
    Public WithEvents tlbCompensa As NTSBarMenuItem
    Public WithEvents pnBottom As NTSPanel
    Public WithEvents edTotSel As NTSTextBoxNum
    Public WithEvents lbtotSpunte As NTSLabel
    Public WithEvents sc_swift As NTSGridColumn
    Public WithEvents sc_tiporid As NTSGridColumn
    Public WithEvents sc_tiposeqrid As NTSGridColumn
    Public WithEvents sc_dtmandrid As NTSGridColumn
    Public WithEvents sc_idmandrid As NTSGridColumn
    Public WithEvents sc_cup As NTSGridColumn
    Public WithEvents sc_cig As NTSGridColumn
    Public WithEvents sc_riferimpa As NTSGridColumn
    ''' <summary>
    ''' These values are set when the fields are initialised and are not changed here; each matching
    ''' read-only property below returns its field unchanged.
    ''' </summary>
    Private Moduli_P As Integer = 37
    Private ModuliExt_P As Integer = 5120
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    Public oCleScad As CLECGSCAD
    Public oCallParams As CLE__CLDP
    Public dsScad As DataSet
    Public dcScad As BindingSource = New BindingSource
    Public bNuovaTesoreria As Boolean = False
    ''' <summary>
    ''' The field starts as an empty string rather than Nothing, so comparing or concatenating it
    ''' works before any value is stored.
    ''' </summary>
    Public strLastWhereOpen As String = ""

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents tlbApri As NTSBarButtonItem
    Public WithEvents tlbRecDividi As NTSBarButtonItem
    Public WithEvents tlbIntegr As NTSBarButtonItem
    Public WithEvents tlbNavigazione As NTSBarButtonItem
    Public WithEvents tlbCambioDitta As NTSBarMenuItem
    Public WithEvents tlbGetAssegno As NTSBarMenuItem

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check covers a form whose component container was never created. When
        ' disposing is False, the call comes from finalization and managed components are left
        ' alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs last, after this form's own components, on both the disposing and
        ' the finalizing path.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Code outside the class can read this value but not set it.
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
