' Declares the designer-side members of a child form derived from SytaVan.FRM__CHIL. These include
' a bar manager with four dock controls and a main toolbar of save, restore, delete, zoom, help,
' exit and tools buttons, and a two-page tab control holding labelled numeric, text, date, memo
' and combo fields, a grid inside a group box, and a collection control. Dispose releases the
' designer component container before handing off to the base form. Public fields hold a CLECRCRAC
' object, call parameters, a DataSet and two BindingSource instances that exist from construction,
' so other code can reach and set them directly.
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class FRMCRCRAC
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, not on the finalizer path, and the
        ' Nothing check covers a form whose component container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whatever the disposing flag is, so the inherited form always gets to
        ' release its own resources after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so Handles clauses in other members of this partial
    ''' class can attach to its events. The four BarDockControl fields are the edges where bars
    ''' owned by the bar manager can be docked.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbSalvaEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalvaNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOle As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tsCrac As SytaVan.NTSTabControl
    Public WithEvents TabPage1 As SytaVan.NTSTabPage
    Public WithEvents pnPage1 As SytaVan.NTSPanel
    Public WithEvents lbCa_status As SytaVan.NTSLabel
    Public WithEvents cbCa_status As SytaVan.NTSComboBox
    Public WithEvents edCa_codtaco As SytaVan.NTSTextBoxNum
    Public WithEvents lbCa_codtaco As SytaVan.NTSLabel
    Public WithEvents lbXx_codtaco As SytaVan.NTSLabel
    Public WithEvents edCa_codlead As SytaVan.NTSTextBoxNum
    Public WithEvents lbCa_codlead As SytaVan.NTSLabel
    Public WithEvents edCa_oggetto As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_codlead As SytaVan.NTSLabel
    Public WithEvents edCa_codcrac As SytaVan.NTSTextBoxNum
    Public WithEvents lbCa_oggetto As SytaVan.NTSLabel
    Public WithEvents lbCa_codcrac As SytaVan.NTSLabel
    Public WithEvents TabPage2 As SytaVan.NTSTabPage
    Public WithEvents pnPage2 As SytaVan.NTSPanel
    Public WithEvents edCa_note As SytaVan.NTSMemoBox
    Public WithEvents edCa_codoppo As SytaVan.NTSTextBoxNum
    Public WithEvents lbCa_codoppo As SytaVan.NTSLabel
    Public WithEvents lbXx_codoppo As SytaVan.NTSLabel
    Public WithEvents lbCa_modoppo As SytaVan.NTSLabel
    Public WithEvents cbCa_modoppo As SytaVan.NTSComboBox
    Public WithEvents edCa_luogo As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_luogo As SytaVan.NTSLabel
    Public WithEvents edCa_persona As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_persona As SytaVan.NTSLabel
    Public WithEvents edCa_altrep As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_altrep As SytaVan.NTSLabel
    Public WithEvents edCa_opnomeinc As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_opnomeinc As SytaVan.NTSLabel
    Public WithEvents edCa_dataprev As SytaVan.NTSTextBoxData
    Public WithEvents edCa_dataes As SytaVan.NTSTextBoxData
    Public WithEvents lbCa_dataes As SytaVan.NTSLabel
    Public WithEvents edXx_oraes As SytaVan.NTSTextBoxNum
    Public WithEvents pnCractopp As SytaVan.NTSPanel
    Public WithEvents grCractop As SytaVan.NTSGrid
    Public WithEvents edXx_temppr As SytaVan.NTSTextBoxNum
    Public WithEvents tlbRecRestore As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecDelete As SytaVan.NTSBarButtonItem
    Public WithEvents edXx_oraprev As SytaVan.NTSTextBoxNum
    Public WithEvents pnPage2Fill As SytaVan.NTSPanel
    Public WithEvents pnPage2Bottom As SytaVan.NTSPanel
    Public WithEvents lbOfferta As SytaVan.NTSLabel
    Public WithEvents edCa_tdserie As SytaVan.NTSTextBoxStr
    Public WithEvents edCa_tdvers As SytaVan.NTSTextBoxNum
    Public WithEvents edCa_tdnumord As SytaVan.NTSTextBoxNum
    Public WithEvents edCa_tdanno As SytaVan.NTSTextBoxNum
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbEmail As SytaVan.NTSBarButtonItem
    Public WithEvents edCa_codcamp As SytaVan.NTSTextBoxNum
    Public WithEvents lbCa_codcamp As SytaVan.NTSLabel
    Public WithEvents lbXx_codcamp As SytaVan.NTSLabel
    Public WithEvents edCa_organig As SytaVan.NTSTextBoxNum
    Public WithEvents lbOrganig As SytaVan.NTSLabel
    Public WithEvents lbXx_organig As SytaVan.NTSLabel
    Public WithEvents lbTempoPrev As SytaVan.NTSLabel
    Public WithEvents lbOra As SytaVan.NTSLabel
    Public WithEvents lbCa_dataprev As SytaVan.NTSLabel
    Public WithEvents fmCractopp As SytaVan.NTSGroupBox
    Public WithEvents pnPersone As SytaVan.NTSPanel
    Public WithEvents fmCollBusiness As SytaVan.NTSGroupBox
    Public WithEvents lbAnnoOf As SytaVan.NTSLabel
    Public WithEvents fmNote As SytaVan.NTSGroupBox
    Public WithEvents lbVers As SytaVan.NTSLabel
    Public WithEvents lbNumOf As SytaVan.NTSLabel
    Public WithEvents lbSerieOf As SytaVan.NTSLabel
    Public WithEvents lbOraEsec As SytaVan.NTSLabel
    Public WithEvents ckCreaNota As SytaVan.NTSCheckBox
    Public WithEvents ceColl As SytaVan.NTSXXCOLL

#Region "Dichiarazioni"
    ''' <summary>
    ''' These private integers get 0, 32, 40 and then three zeros when the form is constructed.
    ''' Nothing in this class declaration assigns them again, so these initializers alone fix their
    ''' values here.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 32
    Private ModuliSup_P As Integer = 40
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' The body is empty, but VB still runs the field initializers before it. As soon as New
    ''' returns, dcCrac and dcCracOpp therefore hold new BindingSource objects and the module
    ''' integers hold their initial values.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' oCleCrac, oCallParams and dsCrac start as Nothing and stay so until something outside or
    ''' another member assigns them.
    ''' </summary>
    Public oCleCrac As CLECRCRAC
    Public oCallParams As CLE__CLDP
    Public dsCrac As DataSet
    ''' <summary>
    ''' Unlike dsCrac, both BindingSource objects are created eagerly, so they are never Nothing
    ''' after construction, even before any DataSet exists.
    ''' </summary>
    Public dcCrac As New BindingSource
    Public dcCracOpp As New BindingSource
    ''' <summary>
    ''' lCodoppo and lCodlead default to 0 and bAutosave to False, and these values hold until a
    ''' caller or another member overwrites them.
    ''' </summary>
    Public lCodoppo As Integer = 0
    Public lCodlead As Integer = 0
    Public bAutosave As Boolean = False
#End Region

End Class
