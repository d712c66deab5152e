' Declares part of a child form, derived from FRM__CHIL, that carries the settings for a run: a
' DataSet, a CLEDBSTDB object, call parameters, code strings, a date string, a quantity and
' several option flags, all as public fields that the caller fills. Six private integers are
' exposed only through read-only properties. The controls are declared WithEvents so that handlers
' with Handles clauses can attach to them. Dispose releases the designer's component container
' before the base cleanup runs.
Option Strict Off
Option Explicit On

Imports System.io
Imports Microsoft.Win32
Partial Public Class FRMDBSTDB
	Inherits SytaVan.FRM__CHIL
#Region " Variabili Private della Classe "
	''' <summary>
	''' Only Moduli_P starts non-zero. None of these six fields is assigned elsewhere in the class
	''' shown, so the properties below return these initial values.
	''' </summary>
	Private Moduli_P As Integer = &H40
	Private ModuliExt_P As Integer = 0
	Private ModuliSup_P As Integer = 0
	Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
#End Region
    ''' <summary>
    ''' dsStdb is created along with the form, so it is never Nothing after construction. The other
    ''' reference fields stay Nothing until a caller sets them.
    ''' </summary>
    Public dsStdb As New DataSet
    Public oCleStdb As CLEDBSTDB
    Public oCallParams As CLE__CLDP
    Public bStdbDagest As Boolean
    Public strDaCodart As String
    Public strAcodart As String
    Public strDatval As String
    Public dQuant As Decimal
    Public strConsidera As String
    Public strTipoStampa As String
    Public bConsFornitoDaTerz As Boolean
    ''' <summary>
    ''' bModTcp is the only field with an explicit initializer. The other Boolean fields also start
    ''' False by default.
    ''' </summary>
    Public bModTcp As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no components, so the check is needed.
        ' When disposing is False the call comes from finalization, and managed objects are left
        ' alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnColliMisure As SytaVan.NTSPanel
    Public WithEvents ckEscludiArticoliBuy As SytaVan.NTSCheckBox
    Public WithEvents cmdPrimo As SytaVan.NTSButton
    Public WithEvents cmdUltimo As SytaVan.NTSButton

    ''' <summary>
    ''' There is no setter, so only code inside the class can change the backing value.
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

    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents cbUnmisColli As SytaVan.NTSComboBox
    Public WithEvents ckAggListLavEst As SytaVan.NTSCheckBox
    Public WithEvents ckAggListLavInt As SytaVan.NTSCheckBox
    Public WithEvents ckAggListMat As SytaVan.NTSCheckBox
    Public WithEvents ckAggListPF As SytaVan.NTSCheckBox
    Public WithEvents ckConsMatFornitiDaTerzista As SytaVan.NTSCheckBox
    Public WithEvents ckConsListFissi As SytaVan.NTSCheckBox
    Public WithEvents ckConsListIndInd As SytaVan.NTSCheckBox
    Public WithEvents ckEscludiArticoliFittizzi As SytaVan.NTSCheckBox

End Class
