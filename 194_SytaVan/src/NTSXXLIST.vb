' Declares the fields of a user control built on NTSUserControl, and cleans up its designer
' components when it is disposed. The fields fall into two groups. The first holds list data:
' DataSets, a BindingSource, a unit table and references to helper objects and the parent form.
' The second holds interface parts: a grid with its view and many columns, a side panel with
' combo, radio button, checkbox and date filters, and a toolbar with two buttons.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.NTSCalc
Imports SytaVan.CLN__CLDP
Imports SytaVan.CLNXX__STR
Imports SytaVan.CLEXXLIST
Imports SytaVan.CLN__DATE

Partial Public Class NTSXXLIST
    Inherits NTSUserControl

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These four references start as Nothing, so any code that reads them must run after they have
    ''' been assigned.
    ''' </summary>
    Public oCleList As CLEXXLIST
    Public oCallParams As CLE__CLDP
    Public dsListConfiguratore As DataSet
    Public strCodcas As String
    ''' <summary>
    ''' dsList, dcList and dttUm are created when the control is constructed, so they are never
    ''' Nothing at that point.
    ''' </summary>
    Public dsList As New DataSet
    Public dcList As New BindingSource
    ''' <summary>
    ''' Setting this to Nothing gives the same value a reference field would already have by
    ''' default.
    ''' </summary>
    Public oParent As FRM__CHIL = Nothing

    Public dttUm As New DataTable

    ''' <summary>
    ''' WithEvents lets handlers in this partial class attach through Handles clauses, and assigning
    ''' a new instance to one of these fields moves those handlers to the new object.
    ''' </summary>
    Public WithEvents pnListini As SytaVan.NTSPanel
    Public WithEvents grList As SytaVan.NTSGrid
    Public WithEvents grvList As SytaVan.NTSGridView
    Public WithEvents pnListDx As SytaVan.NTSPanel
    Public WithEvents lbtipolist As SytaVan.NTSLabel
    Public WithEvents cbTipolistino As SytaVan.NTSComboBox
    Public WithEvents fmValuta As SytaVan.NTSGroupBox
    Public WithEvents lbCodvalu As SytaVan.NTSLabel
    Public WithEvents edCodvalu As SytaVan.NTSTextBoxNum
    Public WithEvents opValAltro As SytaVan.NTSRadioButton
    Public WithEvents opValEur As SytaVan.NTSRadioButton
    Public WithEvents ckPromo As SytaVan.NTSCheckBox
    Public WithEvents fmValidita As SytaVan.NTSGroupBox
    Public WithEvents edDtval As SytaVan.NTSTextBoxData
    Public WithEvents opValDay As SytaVan.NTSRadioButton
    Public WithEvents opValTutti As SytaVan.NTSRadioButton
    Public WithEvents lc_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_codart As SytaVan.NTSGridColumn
    Public WithEvents lc_fase As SytaVan.NTSGridColumn
    Public WithEvents xx_fase As SytaVan.NTSGridColumn
    Public WithEvents lc_codlavo As SytaVan.NTSGridColumn
    Public WithEvents xx_codlavo As SytaVan.NTSGridColumn
    Public WithEvents lc_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents lc_tipo As SytaVan.NTSGridColumn
    Public WithEvents lc_codvalu As SytaVan.NTSGridColumn
    Public WithEvents xx_codvalu As SytaVan.NTSGridColumn
    Public WithEvents lc_listino As SytaVan.NTSGridColumn
    Public WithEvents lc_prezzo As SytaVan.NTSGridColumn
    Public WithEvents lc_daquant As SytaVan.NTSGridColumn
    Public WithEvents lc_aquant As SytaVan.NTSGridColumn
    Public WithEvents lc_datagg As SytaVan.NTSGridColumn
    Public WithEvents lc_datscad As SytaVan.NTSGridColumn
    Public WithEvents lc_codtpro As SytaVan.NTSGridColumn
    Public WithEvents xx_codtpro As SytaVan.NTSGridColumn
    Public WithEvents xx_codarfo As SytaVan.NTSGridColumn
    Public WithEvents lc_perqta As SytaVan.NTSGridColumn
    Public WithEvents lc_unmis As SytaVan.NTSGridColumn
    Public WithEvents lc_netto As SytaVan.NTSGridColumn
    Public WithEvents lc_note As SytaVan.NTSGridColumn
    Public WithEvents xx_listino As SytaVan.NTSGridColumn
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbListNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbListSalva As SytaVan.NTSBarButtonItem

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose runs even if disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' not touched. The Nothing check covers the case where no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
