' Declares the fields of the FRMRECHIC form, which derives from FRM__CHIL: module-enable flags, a
' CLERECHIC object, four DataTables with three BindingSources, a CLE__CLDP reference and the
' controls the form exposes. The controls are grids with their views and columns, buttons named
' after digits and operators, numeric text boxes paired with labels, calculator text boxes, tab
' pages, panels and splitters. Every control field is Public and WithEvents, so Handles clauses in
' other parts of this partial class follow whatever object is assigned to the field. The
' constructor body only calls the base constructor, and Dispose releases the components container
' before passing control to the base class.
Imports System
Imports System.Windows.Forms
Imports BasicFramework
Imports BasicFrameworkForms
Imports CLDataBase
Imports CLDataFields
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports CLDatiComuni
Imports CLCausali
Imports CLNumConv
Imports CLMagazzino
Imports CLCliFor
Imports CLDocumenti
Imports CLListini
Imports CLTABMoneta

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

#Region " Codice generato dal Progettista Windows "

    ' flags per indicare quali moduli di programma sono abilitati all'uso (NTSMenuItem.Enabled_P)
    ' va comunque predisposta la gestione led, agendo opportunamente all'interno delle proprietà Enabled_L
    Private Moduli_P As Integer = 0
    ''' <summary>
    ''' Each of these flag fields starts at 0 except ModuliSup_P. Because they are Integers, any
    ''' test on them is a bitwise test.
    ''' </summary>
    Private ModuliExt_P As Integer = 0
    ''' <summary>
    ''' 4096 is 2^12, so exactly one bit is set. It is the only non-zero value among the six flag
    ''' fields, so only a check against this field and that bit can find an enabled module.
    ''' </summary>
    Private ModuliSup_P As Integer = 4096
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    'oggetto
    Public oCleChic As CLERECHIC

    'Datatables
    Public dttChic As DataTable
    ''' <summary>
    ''' The DataTables are Public and start as Nothing. Code that reads them before they are
    ''' assigned gets a NullReferenceException.
    ''' </summary>
    Public dttTotDoc As DataTable
    Public dttSpacPerDoc As DataTable
    ''' <summary>
    ''' Three BindingSources are declared below, one each for dttChic, dttTotDoc and dttSpacPerDoc.
    ''' None is declared here for this table.
    ''' </summary>
    Public dttSpacPerIva As DataTable
    ''' <summary>
    ''' Public like the tables, so other code can set it or read it after the form is created.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' The BindingSources are created by field initialisers. In Visual Basic these run right after
    ''' the base constructor returns, so they exist before any later code in New, and are never
    ''' Nothing unless reassigned.
    ''' </summary>
    Public dcChic As New BindingSource
    Public dcTotDoc As New BindingSource
    Public dcSpacPerDoc As New BindingSource

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields detaches Handles-based
    ''' handlers from the old object and attaches them to the new one. Setting a field to Nothing
    ''' leaves its events unhandled.
    ''' </summary>
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents pnFill As SytaVan.NTSPanel
    ''' <summary>
    ''' Grids come in pairs here: a NTSGrid field with its NTSGridView field (grChic/grvChic,
    ''' grDett/grvDett, grDettDoc/grvDettDoc, grDocumenti/grvDocumenti).
    ''' </summary>
    Public WithEvents grChic As SytaVan.NTSGrid
    Public WithEvents grvChic As SytaVan.NTSGridView
    ''' <summary>
    ''' The buttons from cmdEsci to cmd1 are named after digits, 00, point, OK and the letters C, PC
    ''' and PA. cmdPlus, cmdMinus, cmdPer and cmdDiviso are declared further down.
    ''' </summary>
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdC As SytaVan.NTSButton
    Public WithEvents cmdPC As SytaVan.NTSButton
    Public WithEvents cmdPA As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmd00 As SytaVan.NTSButton
    Public WithEvents cmd0 As SytaVan.NTSButton
    Public WithEvents cmdPunto As SytaVan.NTSButton
    Public WithEvents cmd9 As SytaVan.NTSButton
    Public WithEvents cmd8 As SytaVan.NTSButton
    Public WithEvents cmd7 As SytaVan.NTSButton
    Public WithEvents cmd6 As SytaVan.NTSButton
    Public WithEvents cmd5 As SytaVan.NTSButton
    Public WithEvents cmd4 As SytaVan.NTSButton
    Public WithEvents cmd3 As SytaVan.NTSButton
    Public WithEvents cmd2 As SytaVan.NTSButton
    Public WithEvents cmd1 As SytaVan.NTSButton
    ''' <summary>
    ''' fmContanti is declared with fourteen NTSTextBoxNum fields and fourteen NTSLabel fields. The
    ''' names pair one to one by suffix (ed500e with lb500e, ed1c with lb1c), so a new suffix needs
    ''' both an ed and an lb field.
    ''' </summary>
    Public WithEvents fmContanti As SytaVan.NTSGroupBox
    Public WithEvents ed2e As SytaVan.NTSTextBoxNum
    Public WithEvents lb2e As SytaVan.NTSLabel
    Public WithEvents lb1e As SytaVan.NTSLabel
    Public WithEvents lb50c As SytaVan.NTSLabel
    Public WithEvents lb20c As SytaVan.NTSLabel
    Public WithEvents lb10c As SytaVan.NTSLabel
    Public WithEvents lb5c As SytaVan.NTSLabel
    Public WithEvents lb2c As SytaVan.NTSLabel
    Public WithEvents lb1c As SytaVan.NTSLabel
    Public WithEvents lb200e As SytaVan.NTSLabel
    Public WithEvents lb500e As SytaVan.NTSLabel
    Public WithEvents lb100e As SytaVan.NTSLabel
    Public WithEvents lb50e As SytaVan.NTSLabel
    Public WithEvents lb20e As SytaVan.NTSLabel
    Public WithEvents lb10e As SytaVan.NTSLabel
    Public WithEvents lb5e As SytaVan.NTSLabel
    Public WithEvents ed1e As SytaVan.NTSTextBoxNum
    Public WithEvents ed50c As SytaVan.NTSTextBoxNum
    Public WithEvents ed20c As SytaVan.NTSTextBoxNum
    Public WithEvents ed10c As SytaVan.NTSTextBoxNum
    Public WithEvents ed5c As SytaVan.NTSTextBoxNum
    Public WithEvents ed2c As SytaVan.NTSTextBoxNum
    Public WithEvents ed1c As SytaVan.NTSTextBoxNum
    Public WithEvents ed500e As SytaVan.NTSTextBoxNum
    Public WithEvents ed200e As SytaVan.NTSTextBoxNum
    Public WithEvents ed100e As SytaVan.NTSTextBoxNum
    Public WithEvents ed50e As SytaVan.NTSTextBoxNum
    Public WithEvents ed20e As SytaVan.NTSTextBoxNum
    Public WithEvents ed10e As SytaVan.NTSTextBoxNum
    Public WithEvents ed5e As SytaVan.NTSTextBoxNum
    Public WithEvents lbTotaleCont As SytaVan.NTSLabel
    Public WithEvents lbTotale As SytaVan.NTSLabel
    ''' <summary>
    ''' edCalcola and edRisCalcola are string text boxes, edCalcoliPrec is a memo box and lbUguale a
    ''' label. They sit beside the operator buttons declared below.
    ''' </summary>
    Public WithEvents edCalcola As SytaVan.NTSTextBoxStr
    Public WithEvents edCalcoliPrec As SytaVan.NTSMemoBox
    Public WithEvents lbUguale As SytaVan.NTSLabel
    Public WithEvents edRisCalcola As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' The cd_ columns share one prefix but are spread over several places in the list (here,
    ''' cd_contnoval to cd_contval5, cd_tessera, and cd_tipork to cd_noincsco). Their order here
    ''' says nothing about their order on screen.
    ''' </summary>
    Public WithEvents cd_causale As SytaVan.NTSGridColumn
    Public WithEvents cd_contanti As SytaVan.NTSGridColumn
    Public WithEvents cd_cartecredito As SytaVan.NTSGridColumn
    Public WithEvents cd_bancomat As SytaVan.NTSGridColumn
    Public WithEvents cd_assegni As SytaVan.NTSGridColumn
    Public WithEvents cd_buonipasto As SytaVan.NTSGridColumn
    Public WithEvents cd_finanziamento As SytaVan.NTSGridColumn
    Public WithEvents cd_altro As SytaVan.NTSGridColumn
    Public WithEvents cd_totale As SytaVan.NTSGridColumn
    Public WithEvents cmdDiviso As SytaVan.NTSButton
    Public WithEvents cmdPer As SytaVan.NTSButton
    Public WithEvents cmdMinus As SytaVan.NTSButton
    Public WithEvents cmdPlus As SytaVan.NTSButton
    Public WithEvents lbCassa As SytaVan.NTSLabel
    Public WithEvents lbNomeCassa As SytaVan.NTSLabel
    Public WithEvents lbDesCasa As SytaVan.NTSLabel
    Public WithEvents grDett As SytaVan.NTSGrid
    Public WithEvents grvDett As SytaVan.NTSGridView
    ''' <summary>
    ''' The tm_ and xx_ columns form one set: year, series, number, type, amounts, payment codes and
    ''' totals. The same names with a 1 after the prefix appear again further down.
    ''' </summary>
    Public WithEvents tm_anno As SytaVan.NTSGridColumn
    Public WithEvents tm_serie As SytaVan.NTSGridColumn
    Public WithEvents tm_numdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_tipork As SytaVan.NTSGridColumn
    Public WithEvents xx_importo As SytaVan.NTSGridColumn
    Public WithEvents xx_incassato As SytaVan.NTSGridColumn
    Public WithEvents tm_codpaga2 As SytaVan.NTSGridColumn
    Public WithEvents xx_codpaga2 As SytaVan.NTSGridColumn
    Public WithEvents tm_pagato2valu As SytaVan.NTSGridColumn
    Public WithEvents xx_desvalu As SytaVan.NTSGridColumn
    Public WithEvents tm_pagato2v As SytaVan.NTSGridColumn
    Public WithEvents tm_pagato2 As SytaVan.NTSGridColumn
    Public WithEvents tm_codpaga As SytaVan.NTSGridColumn
    Public WithEvents xx_codpaga As SytaVan.NTSGridColumn
    Public WithEvents tm_pagato As SytaVan.NTSGridColumn
    Public WithEvents tm_resto As SytaVan.NTSGridColumn
    Public WithEvents xx_totdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_totdoc As SytaVan.NTSGridColumn
    Public WithEvents lbContantiDiff As SytaVan.NTSLabel
    Public WithEvents lbDiff As SytaVan.NTSLabel
    ''' <summary>
    ''' mc_ columns, a set separate from the cd_, tm_ and xx_ groups. xx_conto follows them and
    ''' mc_tipincecr is added after the buttons.
    ''' </summary>
    Public WithEvents mc_datmov As SytaVan.NTSGridColumn
    Public WithEvents mc_oramovi As SytaVan.NTSGridColumn
    Public WithEvents mc_opnome As SytaVan.NTSGridColumn
    Public WithEvents mc_conto As SytaVan.NTSGridColumn
    Public WithEvents mc_importo As SytaVan.NTSGridColumn
    Public WithEvents mc_note As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents cmdSalva As SytaVan.NTSButton
    Public WithEvents cmdApri As SytaVan.NTSButton
    Public WithEvents cmdMovimenti As SytaVan.NTSButton
    Public WithEvents cmdStampaVideo As SytaVan.NTSButton
    Public WithEvents cmdRipristina As SytaVan.NTSButton
    Public WithEvents cmdStampa As SytaVan.NTSButton
    Public WithEvents cmdPreleva As SytaVan.NTSButton
    Public WithEvents mc_tipincecr As SytaVan.NTSGridColumn
    Public WithEvents slMiddle As SytaVan.NTSSplitter
    Public WithEvents lbTotaleInCassa As SytaVan.NTSLabel
    ''' <summary>
    ''' cd_contnoval and the five numbered cd_contvalN fields follow a 1 to 5 numbering. Any code
    ''' that loops over them by name has to keep the same range.
    ''' </summary>
    Public WithEvents cd_contnoval As SytaVan.NTSGridColumn
    Public WithEvents cd_contval1 As SytaVan.NTSGridColumn
    Public WithEvents cd_contval2 As SytaVan.NTSGridColumn
    Public WithEvents cd_contval3 As SytaVan.NTSGridColumn
    Public WithEvents cd_contval4 As SytaVan.NTSGridColumn
    Public WithEvents cd_contval5 As SytaVan.NTSGridColumn
    Public WithEvents lbXx_totale As SytaVan.NTSLabel
    Public WithEvents cd_tessera As SytaVan.NTSGridColumn
    Public WithEvents tcCassa As SytaVan.NTSTabControl
    Public WithEvents tpCassa As SytaVan.NTSTabPage
    Public WithEvents tpDocumenti As SytaVan.NTSTabPage
    Public WithEvents pnDettaglioCassa As SytaVan.NTSPanel
    Public WithEvents pnBottomDoc As SytaVan.NTSPanel
    Public WithEvents cmdCastelletti As SytaVan.NTSButton
    Public WithEvents grDettDoc As SytaVan.NTSGrid
    Public WithEvents grvDettDoc As SytaVan.NTSGridView
    Public WithEvents spSpliiter As SytaVan.NTSSplitter
    Public WithEvents grDocumenti As SytaVan.NTSGrid
    Public WithEvents grvDocumenti As SytaVan.NTSGridView
    Public WithEvents cd_tipork As SytaVan.NTSGridColumn
    Public WithEvents cd_totdoc As SytaVan.NTSGridColumn
    Public WithEvents cd_valdoc As SytaVan.NTSGridColumn
    Public WithEvents cd_incdoc As SytaVan.NTSGridColumn
    Public WithEvents cd_noincdoc As SytaVan.NTSGridColumn
    Public WithEvents cd_valsco As SytaVan.NTSGridColumn
    Public WithEvents cd_incsco As SytaVan.NTSGridColumn
    Public WithEvents cd_noincsco As SytaVan.NTSGridColumn
    Public WithEvents pnFillDoc As SytaVan.NTSPanel
    ''' <summary>
    ''' The tm1_/xx1_ columns match the tm_/xx_ set one for one. Renaming a field in one set without
    ''' the other breaks that correspondence.
    ''' </summary>
    Public WithEvents tm1_anno As SytaVan.NTSGridColumn
    Public WithEvents tm1_serie As SytaVan.NTSGridColumn
    Public WithEvents tm1_numdoc As SytaVan.NTSGridColumn
    Public WithEvents tm1_tipork As SytaVan.NTSGridColumn
    Public WithEvents xx1_importo As SytaVan.NTSGridColumn
    Public WithEvents xx1_incassato As SytaVan.NTSGridColumn
    Public WithEvents tm1_codpaga2 As SytaVan.NTSGridColumn
    Public WithEvents xx1_codpaga2 As SytaVan.NTSGridColumn
    Public WithEvents tm1_pagato2valu As SytaVan.NTSGridColumn
    Public WithEvents xx1_desvalu As SytaVan.NTSGridColumn
    Public WithEvents tm1_pagato2v As SytaVan.NTSGridColumn
    Public WithEvents tm1_pagato2 As SytaVan.NTSGridColumn
    Public WithEvents tm1_codpaga As SytaVan.NTSGridColumn
    Public WithEvents xx1_codpaga As SytaVan.NTSGridColumn
    Public WithEvents tm1_pagato As SytaVan.NTSGridColumn
    Public WithEvents tm1_resto As SytaVan.NTSGridColumn
    Public WithEvents xx1_totdoc As SytaVan.NTSGridColumn
    Public WithEvents tm1_totdoc As SytaVan.NTSGridColumn
    ''' <summary>
    ''' Declared after the tm1_ set, and it has no tm1_ or xx1_ counterpart among these fields.
    ''' </summary>
    Public WithEvents tm_conto As SytaVan.NTSGridColumn
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Field initialisers, such as ModuliSup_P and the three BindingSources, run right after
        ' this base call and before any code that follows in this constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Dispose(True) is reached from an explicit Dispose call. Dispose(False) is reached from
    ''' finalisation, where other managed objects must not be touched.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is only dereferenced when it is not Nothing. On
        ' the finalizer path the container is left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases, so the base class always gets its cleanup whatever the value of
        ' disposing.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
