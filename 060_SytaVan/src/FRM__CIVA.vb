' Declares the fields and properties of a child form that shows records in a grid fed by a DataSet
' through a BindingSource, with a toolbar of bar buttons above it. Six read-only properties expose
' fixed integer values kept in private fields. The Dispose override frees the designer's component
' container before calling the base form's Dispose. Every control and grid column is a Public
' WithEvents field, so Handles clauses elsewhere in the class can attach to its events.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CORE
Imports SytaVan.CLS__CORE.NTSStringUtils

Partial Public Class FRM__CIVA
  Inherits FRM__CHIL

#Region " Dichiarazioni "

  '--------- DICHIARAZIONI MODULI STANDARD PREVISTI DALLA MAIN FORM -----------
  Private Moduli_P As Integer = 1073741823
  ''' <summary>
  ''' ModuliExt_P starts with the same value as Moduli_P, and no code here reassigns either field,
  ''' so both properties return these initial values.
  ''' </summary>
  Private ModuliExt_P As Integer = 1073741823
  ''' <summary>
  ''' The Sup and Ptn values start at zero, so their properties return 0 unless other code in the
  ''' class assigns these private fields.
  ''' </summary>
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0
  '----------------------------------------------------------------------------

  Public Shadows oCleCiva As CLE__CIVA

  ''' <summary>
  ''' dsCiva has no instance yet and stays Nothing until assigned, so any binding of dcCiva to it
  ''' must happen after it is set.
  ''' </summary>
  Public dsCiva As DataSet
  ''' <summary>
  ''' dcCiva is created with the form, so it exists before a DataSet is attached, but no DataSource
  ''' is set here.
  ''' </summary>
  Public dcCiva As New BindingSource
  ''' <summary>
  ''' oCallParams is Nothing until assigned, so code that reads it must run after it is set.
  ''' </summary>
  Public oCallParams As CLE__CLDP

  '***
  ' Moduli standard previsti dalla Main Form da associare all'entita' gestita
  '---
  Public ReadOnly Property Moduli() As Integer
    Get
      Return [Moduli_P]
    End Get
  End Property
  ''' <summary>
  ''' Each getter returns its backing field directly. Without a setter, the values can change only
  ''' through the private fields.
  ''' </summary>
  Public ReadOnly Property ModuliExt() As Integer
    Get
      Return [ModuliExt_P]
    End Get
  End Property
  Public ReadOnly Property ModuliSup() As Integer
    Get
      Return [ModuliSup_P]
    End Get
  End Property
  Public ReadOnly Property ModuliSupExt() As Integer
    Get
      Return [ModuliSupExt_P]
    End Get
  End Property
  Public ReadOnly Property ModuliPtn() As Integer
    Get
      Return [ModuliPtn_P]
    End Get
  End Property
  Public ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return [ModuliPtnExt_P]
    End Get
  End Property

#End Region

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True for an explicit Dispose call and False from the finalizer, and only in
        ' the first case are managed components released. The Nothing check covers a form whose
        ' designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so FRM__CHIL always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The bar manager and the four dock controls host the toolbar tlbMain at the form's edges.
    ''' </summary>
    Public WithEvents SolnonexBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents pnCiva As SytaVan.NTSPanel
    ''' <summary>
    ''' grCiva and grvCiva are the grid and grid-view fields used to display the records.
    ''' </summary>
    Public WithEvents grCiva As SytaVan.NTSGrid
    Public WithEvents grvCiva As SytaVan.NTSGridView
    Public WithEvents tb_codciva As SytaVan.NTSGridColumn
    Public WithEvents tb_desciva As SytaVan.NTSGridColumn
    Public WithEvents tb_tipiva As SytaVan.NTSGridColumn
    Public WithEvents tb_aliq As SytaVan.NTSGridColumn
    Public WithEvents tb_inded As SytaVan.NTSGridColumn
    Public WithEvents tb_aliqmono As SytaVan.NTSGridColumn
    Public WithEvents tb_tipel As SytaVan.NTSGridColumn
    Public WithEvents tb_codtpel As SytaVan.NTSGridColumn
    ''' <summary>
    ''' Columns prefixed xx_ come paired with a tb_ column of the same suffix, for example
    ''' tb_codtpel and xx_codtpel.
    ''' </summary>
    Public WithEvents xx_codtpel As SytaVan.NTSGridColumn
    Public WithEvents tb_tipacq As SytaVan.NTSGridColumn
    Public WithEvents xx_tipacq As SytaVan.NTSGridColumn
    Public WithEvents tb_monofissa As SytaVan.NTSGridColumn
    Public WithEvents tb_desest As SytaVan.NTSGridColumn
    Public WithEvents tb_percomp As SytaVan.NTSGridColumn
    Public WithEvents tb_vp11 As SytaVan.NTSGridColumn
    Public WithEvents tb_vp12 As SytaVan.NTSGridColumn
    Public WithEvents tb_vp21 As SytaVan.NTSGridColumn
    Public WithEvents tb_vp22 As SytaVan.NTSGridColumn
    Public WithEvents tb_volaff As SytaVan.NTSGridColumn
    Public WithEvents tb_espror As SytaVan.NTSGridColumn
    Public WithEvents tb_mvcodiva As SytaVan.NTSGridColumn
    Public WithEvents xx_mvcodiva As SytaVan.NTSGridColumn
    Public WithEvents tb_tpaggpl As SytaVan.NTSGridColumn
    Public WithEvents tb_art73t As SytaVan.NTSGridColumn
    Public WithEvents tb_aliqdetr As SytaVan.NTSGridColumn
    Public WithEvents tb_codindetr As SytaVan.NTSGridColumn
    Public WithEvents xx_codindetr As SytaVan.NTSGridColumn
    Public WithEvents tb_coddetr As SytaVan.NTSGridColumn
    Public WithEvents xx_coddetr As SytaVan.NTSGridColumn
    Public WithEvents tb_aliqagr As SytaVan.NTSGridColumn
    Public WithEvents tb_codagr As SytaVan.NTSGridColumn
    Public WithEvents xx_codagr As SytaVan.NTSGridColumn
    Public WithEvents tb_art838 As SytaVan.NTSGridColumn
    Public WithEvents tb_codteor As SytaVan.NTSGridColumn
    Public WithEvents xx_codteor As SytaVan.NTSGridColumn
    Public WithEvents tb_passint As SytaVan.NTSGridColumn
    Public WithEvents tb_rilanven As SytaVan.NTSGridColumn
    Public WithEvents tb_rilanacq As SytaVan.NTSGridColumn
    Public WithEvents tb_estrdat1 As SytaVan.NTSGridColumn
    Public WithEvents tb_estrdat2 As SytaVan.NTSGridColumn
    Public WithEvents tb_revcharge As SytaVan.NTSGridColumn
    ''' <summary>
    ''' tlbDuplica is declared after the grid columns, apart from the other toolbar buttons, yet it
    ''' is a WithEvents field like them.
    ''' </summary>
    Public WithEvents tlbDuplica As SytaVan.NTSBarButtonItem
    Public WithEvents tb_reparto As SytaVan.NTSGridColumn
    Public WithEvents xx_reparto As SytaVan.NTSGridColumn
    ''' <summary>
    ''' tb_codcivaal is Public like every other control here, so code outside the form can reach it
    ''' directly.
    ''' </summary>
    Public WithEvents tb_codcivaal As SytaVan.NTSGridColumn

End Class
