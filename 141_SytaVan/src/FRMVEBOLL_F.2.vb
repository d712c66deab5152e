' Holds part of a document-entry form class derived from SytaVan.FRM__CHIL: its shared Imports,
' per-instance state fields, a constructor that assigns the Moduli* values, the Dispose override,
' and the control fields declared WithEvents. Each form instance builds its own BindingSource
' objects and DataTable through field initializers, so open forms keep separate bindings and row
' data. No field declared here is read by the code shown, so changing its type or initial value
' affects only the code that uses it.
Imports SytaVan.CLDAzienda
Imports SytaVan.CLDMsg
Imports SytaVan.CLDConfigurazioneVette
Imports SytaVan.CLDMovMagazzino
Imports SytaVan.CLDConst
Imports SytaVan.CLDCostanti
Imports SytaVan.CLDGrigliaCla
Imports SytaVan.CLDSerie
Imports SytaVan.CLDHelp
Imports DevExpress.Utils
Imports SytaVan.CLDTipoRiga
Imports SytaVan.CLDUtility
Imports SytaVan.CLDPrezzo
Imports SytaVan.CLDColli
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Data

Partial Public Class FRMVEBOLL_F

    Inherits SytaVan.FRM__CHIL

    ' variabili comuni a tutte le gestioni (Fatture, DDT, Ordini, Preventivi...)

    Private dcBoll As New BindingSource
    ''' <summary>
    ''' New runs once per form instance, so each form gets its own BindingSource, with its own
    ''' current position, filter and sort.
    ''' </summary>
    Private dcBollc As New BindingSource
    Private dcBollRighe As New BindingSource

    Private bInLoadDoc As Boolean = False
    Private lRigaCopiata As Long = 0

    Private strLastColEdited As String = ""
    Private bInCambioTab As Boolean = False

    ' variabili della grid di I livello ovvero righe documento
    Private dttOpens As New Data.DataTable

    '#################Parametri della testata ######################
    Private strLastTipork As String = ""
    Private nLastAnno As Integer = 0
    Private strLastSerie As String = ""
    Private lLastNumdoc As Long = 0
    Private lContoProposto As Long = 0
    Private bCa2InCG As Boolean = False
    ''' <summary>
    ''' DateTime.Now is read as each instance is built, so before any assignment this field holds
    ''' the moment of construction rather than DateTime.MinValue.
    ''' </summary>
    Private dtLastCellKeyPress As DateTime = DateTime.Now

    ''' <summary>
    ''' Integer and Boolean fields start at 0 and False, as they would by default; the explicit
    ''' initializers keep the starting state visible.
    ''' </summary>
    Private nCarProdInVendita As Integer = 0
    Private bCreaCarProd As Boolean = False

    Private strLastTiporktmp As String = ""

    ' #################### PARAMETRI LISTINI ################
    Private strLastPrezzoInbolla As String = "N"

    Private bInDeleteRow As Boolean = False
    Private bNoResetDttOpens As Boolean = False

    Private bDaTastiNavigazione As Boolean = False
    Private bInAbilitaCellaEnter As Boolean = False

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default and leaves it
    ''' out of Just My Code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Visual Basic runs the base-class constructor and the field initializers above before
        ' this body, so these assignments replace any Moduli* values the base constructor set.
        Moduli_P = 36
        ModuliExt_P = 4096
        ModuliSup_P = 0
        ModuliSupExt_P = 0
        ModuliPtn_P = 0
        ModuliPtnExt_P = 0
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode also keeps the debugger from stepping into Dispose by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so a form whose components container was never created skips
        ' this step instead of raising a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            ' Managed components are released only when disposing is True; on the finalizer path
            ' they may already be collected.
            components.Dispose()
        End If
        ' The base Dispose is called on both paths so that the inherited form can release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' assigning a new control to one of these fields moves those handlers to it.
    ''' </summary>
    Public WithEvents pnTestataTop As SytaVan.NTSPanel
    Public WithEvents cbTipoDoc As SytaVan.NTSComboBox
    Public WithEvents lbXx_conto As SytaVan.NTSLabel
    Public WithEvents edet_datdoc As SytaVan.NTSTextBoxData
    Public WithEvents lbet_datdoc As SytaVan.NTSLabel
    Public WithEvents edNumDoc As SytaVan.NTSTextBoxNum
    Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_conto As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_conto As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest As SytaVan.NTSLabel
    Public WithEvents lbEt_coddest As SytaVan.NTSLabel
    Public WithEvents edEt_coddest As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoDoc As SytaVan.NTSTextBoxNum
    Public WithEvents TabPage5 As SytaVan.NTSTabPage
    Public WithEvents TabPage3 As SytaVan.NTSTabPage
    Public WithEvents fmProvvigioni As SytaVan.NTSGroupBox
    Public WithEvents edEt_totprov As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_totprov As SytaVan.NTSLabel
    Public WithEvents edEt_impprov As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_impprov As SytaVan.NTSLabel
    Public WithEvents fmPartita As SytaVan.NTSGroupBox
    Public WithEvents lbEt_datpar As SytaVan.NTSLabel
    Public WithEvents edEt_datpar As SytaVan.NTSTextBoxData
    Public WithEvents edEt_numpar As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_numpar As SytaVan.NTSLabel
    Public WithEvents edEt_alfpar As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_annpar As SytaVan.NTSLabel
    Public WithEvents edEt_annpar As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_aspetto As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_pesonetto As SytaVan.NTSTextBoxNum
    Public WithEvents lbPesoNetto As SytaVan.NTSLabel
    Public WithEvents edEt_peso As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totcoll As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_totcoll As SytaVan.NTSLabel
    Public WithEvents lbXx_porto As SytaVan.NTSLabel
    Public WithEvents edEt_porto As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_porto As SytaVan.NTSLabel
    Public WithEvents cbEt_acuradi As SytaVan.NTSComboBox
    Public WithEvents lbXx_vettor2 As SytaVan.NTSLabel
    Public WithEvents edEt_vettor2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_vettor2 As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest2 As SytaVan.NTSLabel
    Public WithEvents edEt_coddest2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_coddest2 As SytaVan.NTSLabel
    Public WithEvents edEt_codaspe As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codaspe As SytaVan.NTSLabel
    Public WithEvents lbXx_caustra As SytaVan.NTSLabel
    Public WithEvents edEt_caustra As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_caustra As SytaVan.NTSLabel
    Public WithEvents lbRiga2 As SytaVan.NTSLabel
    Public WithEvents lbRiga1 As SytaVan.NTSLabel
    Public WithEvents edTotalev As SytaVan.NTSTextBoxNum
    Public WithEvents edTotale As SytaVan.NTSTextBoxNum
    Public WithEvents lbTotale As SytaVan.NTSLabel
    Public WithEvents edResiduov As SytaVan.NTSTextBoxNum
    Public WithEvents edResiduo As SytaVan.NTSTextBoxNum
    Public WithEvents lbRimanenza As SytaVan.NTSLabel
    ''' <summary>
    ''' The totals area declares each amount as a pair of fields whose names differ only by a
    ''' trailing v, so a rename or a new amount needs both fields of the pair.
    ''' </summary>
    Public WithEvents edEt_abbuonov As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_abbuono As SytaVan.NTSTextBoxNum
    Public WithEvents lbAbbuono As SytaVan.NTSLabel
    Public WithEvents edEt_pagatov As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_pagato As SytaVan.NTSTextBoxNum
    Public WithEvents lbIncassato As SytaVan.NTSLabel
    Public WithEvents edEt_totomagv As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totomag As SytaVan.NTSTextBoxNum

End Class
