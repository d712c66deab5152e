' Declares the controls and public state of a form derived from FRM__CHIL, plus its empty
' constructor and disposal. Controls sit in WithEvents fields so that Handles clauses in the class
' can attach to their events. The public fields carry call parameters, a DataTable with its
' BindingSource, and a string type, series, year and number.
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
    ''' All controls are Public, so any code holding the form can reach each one directly.
    ''' </summary>
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents cmdDeselTutti As SytaVan.NTSButton
    Public WithEvents cmdSelTutti As SytaVan.NTSButton
    Public WithEvents ckComanda As SytaVan.NTSCheckBox
    Public WithEvents ckBollaMov As SytaVan.NTSCheckBox
    Public WithEvents ckFattRicFis As SytaVan.NTSCheckBox
    Public WithEvents ckRicFisc As SytaVan.NTSCheckBox
    Public WithEvents ckNotaAcc As SytaVan.NTSCheckBox
    Public WithEvents ckImpClie As SytaVan.NTSCheckBox
    Public WithEvents ckPreventivo As SytaVan.NTSCheckBox
    Public WithEvents ckFattura As SytaVan.NTSCheckBox
    Public WithEvents ckDDT As SytaVan.NTSCheckBox
    Public WithEvents ckCorrispettivo As SytaVan.NTSCheckBox
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents pnFiltri As SytaVan.NTSPanel
    Public WithEvents edCliente As SytaVan.NTSTextBoxNum
    Public WithEvents lbDesClie As SytaVan.NTSLabel
    Public WithEvents lbDaData As SytaVan.NTSLabel
    Public WithEvents lbAData As SytaVan.NTSLabel
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents cmdCerca As SytaVan.NTSButton
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents lbCliente As SytaVan.NTSLabel
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edNum As SytaVan.NTSTextBoxNum
    Friend WithEvents SolnonexLabel1 As SytaVan.NTSLabel

#Region "Dichiarazione Variabili"

    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    Public dttZoom As System.Data.DataTable
    ''' <summary>
    ''' Only dcZoom is created with the instance; dttZoom and the other reference fields stay
    ''' Nothing until assigned.
    ''' </summary>
    Public dcZoom As New BindingSource
    Public strTipoRk As String
    Public strSerie As String
    Public lAnno As Integer
    Public lNum As Integer

#End Region

    ''' <summary>
    ''' Nothing is built here, so every control field is Nothing until something assigns it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check covers a form with no component list, and false disposing means a
        ' finalizer call, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base disposal runs whether or not disposing is true, and only after the component
        ' list is released.
        MyBase.Dispose(disposing)
    End Sub

End Class
