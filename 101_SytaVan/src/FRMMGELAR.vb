' Declares the state and controls of a partial form, derived from FRM__CHIL, that works on price
' lists. It has a toolbar with elaborate, help and exit buttons, radio-button groups for the kind
' of elaboration and variation, and numeric and date inputs. Data is meant to pass through dsElar
' and the binding source dcElar, with oCleElar and oCallParams alongside. Module values are fixed
' integers behind read-only properties.
Imports System.ComponentModel

Partial Public Class FRMMGELAR
    Inherits FRM__CHIL

#Region " Dichiarazioni componenti e variabili locali "

    'Elaborazione listini
    Public oCleElar As CLEMGELAR       'Classe form
    ''' <summary>
    ''' dsElar starts as Nothing, so code must check it has been assigned before reading it.
    ''' </summary>
    Public dsElar As DataSet = Nothing  'Dataset form
    ''' <summary>
    ''' Unlike dsElar, dcElar is created with the form, so it exists before any dataset is attached.
    ''' </summary>
    Public dcElar As New BindingSource  'Datacontroller form
    Public oCallParams As CLE__CLDP     'Parametri di chiamata

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it work before any
    ''' assignment.
    ''' </summary>
    Public strProntoMess As String = ""

#End Region ' Dichiarazioni componenti e variabili locali

#Region " Moduli abilitati "

    ''' <summary>
    ''' These backing values are set only here, and the properties below have no setters, so callers
    ''' can read them but never change them.
    ''' </summary>
    Private Moduli_P As Integer = 38
    Private ModuliExt_P As Integer = 6144
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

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

#End Region 'Moduli abilitati

#Region "Componenti form"
#Region "Controlli per barre strumenti"
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbElabora As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBarManager1 As NTSBarManager
#End Region
    Public WithEvents pnElar As NTSPanel
    Public WithEvents fmTipoElaborazione As NTSGroupBox
    Public WithEvents opGenericoDaFornitori As NTSRadioButton
    Public WithEvents opGenericoDaClienti As NTSRadioButton
    Public WithEvents opFornitori As NTSRadioButton
    Public WithEvents opClienti As NTSRadioButton
    Public WithEvents opGenerico As NTSRadioButton
    Public WithEvents cmdArticoliDaDoc As NTSButton
    Public WithEvents cmdSeleziona As NTSButton
    Public WithEvents edConto As NTSTextBoxNum
    Public WithEvents lbConto As NTSLabel
    Public WithEvents lbXx_Conto As NTSLabel
    Public WithEvents lbDatagg As NTSLabel
    Public WithEvents edDatagg As NTSTextBoxData
    Public WithEvents fmListinoElabora As NTSGroupBox
    Public WithEvents fmListinoPartenza As NTSGroupBox
    Public WithEvents edListpar As NTSTextBoxNum
    Public WithEvents lbListpar As NTSLabel
    Public WithEvents fmTipoVariazione As NTSGroupBox
    Public WithEvents opScorporaIva As NTSRadioButton
    Public WithEvents opRicarico As NTSRadioButton
    Public WithEvents opValore As NTSRadioButton
    Public WithEvents opPercentuale As NTSRadioButton
    Private components As System.ComponentModel.IContainer
    Public WithEvents lbXx_Valpar As NTSLabel
#End Region

    ''' <summary>
    ''' The constructor body is empty, so nothing here creates the controls, and the WithEvents
    ''' fields stay Nothing until something assigns them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True. The Nothing check covers a form
        ' whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths, so the inherited form cleans up even when components
        ' is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
