' Declares the designer half of a partial form class that derives from SytaVan.FRM__CHIL. It holds
' the data fields the form works with, six read-only integer properties over private fields, a
' Dispose override, and WithEvents fields for the editors, labels, combo boxes and DevExpress
' toolbar items. dsPaga holds a DataSet and dcPaga a BindingSource the controls can be bound
' through, while oClePaga and oCallParams hold objects of the imported CLE__PAGA and CLE__CLDP
' types. Only dcPaga and the six private integer fields get values here; every other field starts
' as Nothing.
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__COMM
Imports SytaVan.CLE__PAGA
Imports SytaVan.CLS__LINGUE

Partial Public Class FRM__PAGA_F
    Inherits SytaVan.FRM__CHIL

    'Làsciare qui la dichiarazione per il Designer
    Public WithEvents tlbDuplica As SytaVan.NTSBarButtonItem
    Public oCallParams As CLE__CLDP
    Public oClePaga As CLE__PAGA
    Public dsPaga As DataSet

    ''' <summary>
    ''' Created with each form instance, so it is not Nothing unless reassigned. Its DataSource is
    ''' not set here, so controls bound through it show no data until one is assigned.
    ''' </summary>
    Public dcPaga As BindingSource = New BindingSource

    ''' <summary>
    ''' Each of the six ReadOnly properties only returns its private backing field. No shown code
    ''' writes those fields, so each keeps its initializer value: 1073741823 for Moduli and
    ''' ModuliExt, and 0 for the Sup and Ptn pairs.
    ''' </summary>
    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Private Moduli_P As Integer = 1073741823

    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Private ModuliExt_P As Integer = 1073741823

    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Private ModuliSup_P As Integer = 0

    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Private ModuliSupExt_P As Integer = 0

    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Private ModuliPtn_P As Integer = 0

    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Container released by Dispose; nothing in this part adds components to it, so it may stay
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The body is empty, so constructing the form assigns none of the control fields below; only
    ''' the base constructor and the field initializers above run.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The container is released only on an explicit dispose (disposing True) and only if it
    ''' exists, so a finalizer-driven call never touches managed children. MyBase.Dispose runs in
    ''' every case and runs last, after the container is gone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these fields receive the controls' events.
    ''' Assigning another control to one of these public fields moves those handlers to the new
    ''' control.
    ''' </summary>
    Public WithEvents edTb_codpaga As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_codpaga As SytaVan.NTSLabel
    Public WithEvents lbTb_despaga As SytaVan.NTSLabel
    Public WithEvents edTb_numrate As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_numrate As SytaVan.NTSLabel
    Public WithEvents edTb_gioiniz As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_gioperi As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_gioiniz2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_gioiniz As SytaVan.NTSLabel
    Public WithEvents lbTb_gioperi As SytaVan.NTSLabel
    Public WithEvents lbTb_scopaga As SytaVan.NTSLabel
    Public WithEvents lbTb_speinca As SytaVan.NTSLabel
    Public WithEvents edTb_scopaga As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_speinca As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_concassp As SytaVan.NTSLabel
    Public WithEvents edTb_concassp As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_concassp As SytaVan.NTSLabel
    Public WithEvents lbTb_datafdec As SytaVan.NTSLabel
    Public WithEvents cbTb_tippaga As SytaVan.NTSComboBox
    Public WithEvents cbTb_decpaga As SytaVan.NTSComboBox
    Public WithEvents edTb_datafdec As SytaVan.NTSTextBoxData
    Public WithEvents edTb_despaga As SytaVan.NTSTextBoxStr
    Public WithEvents ckTb_shiftm As SytaVan.NTSCheckBox

    Public WithEvents lbTb_mesees As SytaVan.NTSLabel
    Public WithEvents edTb_mesees1 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_mesees2 As SytaVan.NTSTextBoxNum

    Public WithEvents cbTb_prirata As SytaVan.NTSComboBox

    Public WithEvents lbTb_giofiss As SytaVan.NTSLabel
    Public WithEvents edTb_giofiss As SytaVan.NTSTextBoxNum
    Public WithEvents fmCondPart As SytaVan.NTSGroupBox
    Public WithEvents ckTb_flcondp As SytaVan.NTSCheckBox
    ''' <summary>
    ''' The bar manager, the main bar, the four dock controls and the button items together make up
    ''' the DevExpress toolbar. tlbStrumenti is a sub-item that can hold further buttons, such as
    ''' tlbDesLingua or tlbImpostaStampante.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbDesLingua As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCalcolaScadenze As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem

    ''' <summary>
    ''' Controls with suffixes _1 to _6 form six parallel rows, with exactly one edTb_giorni,
    ''' edTb_quota, cbTb_tipp, cbTb_base and edTb_desp control per suffix. Code that walks the rows
    ''' by suffix must keep all five kinds in step when a row is added or removed.
    ''' </summary>
    Public WithEvents edTb_giorni_6 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_4 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_3 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_2 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbUno As SytaVan.NTSLabel
    Public WithEvents lbSei As SytaVan.NTSLabel
    Public WithEvents lbCinque As SytaVan.NTSLabel
    Public WithEvents lbQuattro As SytaVan.NTSLabel
    Public WithEvents lbTre As SytaVan.NTSLabel
    Public WithEvents lbDue As SytaVan.NTSLabel
    Public WithEvents edTb_quota_3 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_2 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_1 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_6 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_4 As SytaVan.NTSTextBoxNum
    Public WithEvents cbTb_base_1 As SytaVan.NTSComboBox
    Public WithEvents lbTb_decpaga As SytaVan.NTSLabel
    Public WithEvents lbTb_tippaga As SytaVan.NTSLabel
    Public WithEvents lbTb_prirata As SytaVan.NTSLabel
    Public WithEvents lbRata As SytaVan.NTSLabel
    Public WithEvents lbTipo As SytaVan.NTSLabel
    Public WithEvents lbQuota As SytaVan.NTSLabel
    Public WithEvents cbTb_tipp_6 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_5 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_4 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_3 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_2 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_1 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_6 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_5 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_4 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_3 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_2 As SytaVan.NTSComboBox
    Public WithEvents lbDescrPart As SytaVan.NTSLabel
    Public WithEvents edTb_desp_6 As SytaVan.NTSTextBoxStr
    Public WithEvents lbGG As SytaVan.NTSLabel
    Public WithEvents edTb_desp_5 As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_desp_4 As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_desp_3 As SytaVan.NTSTextBoxStr
    Public WithEvents lbBaseQuota As SytaVan.NTSLabel
    Public WithEvents edTb_desp_2 As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_desp_1 As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_ggcalend As SytaVan.NTSLabel
    Public WithEvents cbTb_ggcalend As SytaVan.NTSComboBox

End Class
