Imports System.Data.OleDb
Imports SytaVan.CLDP__SY_STAMPA
Imports SytaVan.CLD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLEREGSRE
Imports SytaVan.CLVE__CLDP
Partial Public Class FRMREAPRI
    Inherits SytaVan.FRM__CHIL

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses attach to whatever control this field
    ''' holds. Assigning a new control to the field moves those handlers to it.
    ''' </summary>
    Public WithEvents pnAll As SytaVan.SOLNONEXPanel
    Public WithEvents pnTop As SytaVan.SOLNONEXPanel
    Public WithEvents cmdDeselTutti As SytaVan.SOLNONEXButton
    Public WithEvents cmdSelTutti As SytaVan.SOLNONEXButton
    Public WithEvents ckComanda As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckBollaMov As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckFattRicFis As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckRicFisc As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckNotaAcc As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckImpClie As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckPreventivo As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckFattura As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckDDT As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckCorrispettivo As SytaVan.SOLNONEXCheckBox
    Public WithEvents pnBottom As SytaVan.SOLNONEXPanel
    Public WithEvents cmdDx As SytaVan.SOLNONEXButton
    Public WithEvents cmdGiu As SytaVan.SOLNONEXButton
    Public WithEvents cmdSu As SytaVan.SOLNONEXButton
    Public WithEvents cmdSx As SytaVan.SOLNONEXButton
    Public WithEvents cmdOk As SytaVan.SOLNONEXButton
    Public WithEvents pnFiltri As SytaVan.SOLNONEXPanel
    Public WithEvents edCliente As SytaVan.SOLNONEXTextBoxNum
    Public WithEvents lbDesClie As SytaVan.SOLNONEXLabel
    Public WithEvents lbDaData As SytaVan.SOLNONEXLabel
    Public WithEvents lbAData As SytaVan.SOLNONEXLabel
    Public WithEvents lbNumero As SytaVan.SOLNONEXLabel
    Public WithEvents lbSerie As SytaVan.SOLNONEXLabel
    Public WithEvents cmdCerca As SytaVan.SOLNONEXButton
    Public WithEvents lbAnno As SytaVan.SOLNONEXLabel
    Public WithEvents lbCliente As SytaVan.SOLNONEXLabel
    Public WithEvents edSerie As SytaVan.SOLNONEXTextBoxStr
    Public WithEvents edNum As SytaVan.SOLNONEXTextBoxNum
    Friend WithEvents SolnonexLabel1 As SytaVan.SOLNONEXLabel

#Region "Dichiarazione Variabili"

    ''' <summary>
    ''' These Public fields are part of the form's outside surface. Renaming or retyping them
    ''' affects any caller that reads or sets them.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    Public dttZoom As System.Data.DataTable
    Public dcZoom As New BindingSource
    Public strTipoRk As String
    Public strSerie As String
    Public lAnno As Integer
    Public lNum As Integer

#End Region

    ''' <summary>
    ''' This attribute makes the debugger step over this member.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, never from the finalizer
        ' path. The Nothing check covers the case where no container was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the base form still frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
