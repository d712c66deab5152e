' Declares the controls and data holders of a child form, built on FRM__CHIL, that presents four
' views: accounting entries, customer credits, sales documents and a total. Each view has its own
' option button, numeric total box, panel and grid with a grid view. A pair of date boxes and
' several command buttons sit beside these. Four DataTables stand ready for the four views, each
' paired by name with a BindingSource. The constructor only chains to the base form, and Dispose
' releases the component container before the base class cleans up.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms


Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLU__STD
Imports SytaVan.CLBSCRCRDE

Partial Public Class FRMRESCCL
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Every control is declared WithEvents so that methods of this partial class can handle its
    ''' events through Handles clauses. They are also Public, so other code can reach each control
    ''' directly.
    ''' </summary>
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnDettaglio As SytaVan.NTSPanel
    Public WithEvents pnTotali As SytaVan.NTSPanel
    Public WithEvents lbCliente As SytaVan.NTSLabel
    ''' <summary>
    ''' These are the four view choices. Each is matched by name with a numeric box (edTotale,
    ''' edDocVendita, edCreditiClie, edContabile) and with a panel and grid further down.
    ''' </summary>
    Public WithEvents opTotale As SytaVan.NTSRadioButton
    Public WithEvents opDocVendita As SytaVan.NTSRadioButton
    Public WithEvents opCreditiClie As SytaVan.NTSRadioButton
    Public WithEvents opContabile As SytaVan.NTSRadioButton
    Public WithEvents edTotale As SytaVan.NTSTextBoxNum
    Public WithEvents edDocVendita As SytaVan.NTSTextBoxNum
    Public WithEvents edCreditiClie As SytaVan.NTSTextBoxNum
    Public WithEvents edContabile As SytaVan.NTSTextBoxNum
    ''' <summary>
    ''' grContabile is declared after its grid view grvContabile. The order of these declarations
    ''' does not tie a grid to its view.
    ''' </summary>
    Public WithEvents grvContabile As SytaVan.NTSGridView
    Public WithEvents cmdNuovoIncasso As SytaVan.NTSButton
    Public WithEvents grContabile As SytaVan.NTSGrid
    Public WithEvents pnContabile As SytaVan.NTSPanel
    Public WithEvents pnTopContabile As SytaVan.NTSPanel
    Public WithEvents grDoc As SytaVan.NTSGrid
    Public WithEvents pnSaldoTotale As SytaVan.NTSPanel
    Public WithEvents grTotale As SytaVan.NTSGrid
    Public WithEvents grvSaldoTotale As SytaVan.NTSGridView
    Public WithEvents pnTopSaldoTotale As SytaVan.NTSPanel
    Public WithEvents pnCreditiClie As SytaVan.NTSPanel
    Public WithEvents grCreditiClie As SytaVan.NTSGrid
    Public WithEvents grvCreditiClie As SytaVan.NTSGridView
    Public WithEvents pnDocumentoVend As SytaVan.NTSPanel
    Public WithEvents grvDoc As SytaVan.NTSGridView
    ''' <summary>
    ''' This is a second pair of option buttons, kept apart from the four view choices above.
    ''' </summary>
    Public WithEvents opPartite As SytaVan.NTSRadioButton
    Public WithEvents opCronologico As SytaVan.NTSRadioButton
    ''' <summary>
    ''' The two bounds are typed as date text boxes, and each has its own label.
    ''' </summary>
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents lbAData As SytaVan.NTSLabel
    Public WithEvents lbDaData As SytaVan.NTSLabel
    Public WithEvents cmdCercaDoc As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    ''' <summary>
    ''' Grid column objects are declared one by one, so their properties and events can be reached
    ''' by name.
    ''' </summary>
    Public WithEvents pn_datreg As SytaVan.NTSGridColumn
    Public WithEvents pn_numreg As SytaVan.NTSGridColumn
    Public WithEvents pn_causale As SytaVan.NTSGridColumn
    Public WithEvents pn_descr As SytaVan.NTSGridColumn
    Public WithEvents pn_numpar As SytaVan.NTSGridColumn
    Public WithEvents pn_alfpar As SytaVan.NTSGridColumn
    Public WithEvents pn_annpar As SytaVan.NTSGridColumn
    Public WithEvents pn_impval As SytaVan.NTSGridColumn
    Public WithEvents pn_importo As SytaVan.NTSGridColumn
    Public WithEvents pn_numpro As SytaVan.NTSGridColumn
    Public WithEvents xx_causale As SytaVan.NTSGridColumn
    Public WithEvents pn_codvalu As SytaVan.NTSGridColumn
    Public WithEvents xx_codvalu As SytaVan.NTSGridColumn
    Public WithEvents pn_cambio As SytaVan.NTSGridColumn
    Public WithEvents pn_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents pn_datdoc As SytaVan.NTSGridColumn
    Public WithEvents mc_codpaga As SytaVan.NTSGridColumn
    Public WithEvents mc_importo As SytaVan.NTSGridColumn
    Public WithEvents mc_datmov As SytaVan.NTSGridColumn
    Public WithEvents mc_oramovi As SytaVan.NTSGridColumn
    Public WithEvents mc_codrepc As SytaVan.NTSGridColumn
    Public WithEvents mc_opnome As SytaVan.NTSGridColumn
    Public WithEvents mc_note As SytaVan.NTSGridColumn
    Public WithEvents mc_abbuono As SytaVan.NTSGridColumn
    Public WithEvents xx_datdoc As SytaVan.NTSGridColumn
    Public WithEvents xx_tipork As SytaVan.NTSGridColumn
    Public WithEvents xx_anno As SytaVan.NTSGridColumn
    Public WithEvents xx_serie As SytaVan.NTSGridColumn
    Public WithEvents xx_numdoc As SytaVan.NTSGridColumn
    Public WithEvents xx_totale As SytaVan.NTSGridColumn
    Public WithEvents xx_codcauc As SytaVan.NTSGridColumn
    Public WithEvents tm_tipork As SytaVan.NTSGridColumn
    Public WithEvents tm_datdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_importo As SytaVan.NTSGridColumn
    Public WithEvents tm_anno As SytaVan.NTSGridColumn
    Public WithEvents tm_serie As SytaVan.NTSGridColumn
    Public WithEvents tm_numdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_resto As SytaVan.NTSGridColumn
    Public WithEvents xx_despaga As SytaVan.NTSGridColumn
    Public WithEvents tm_codpaga2 As SytaVan.NTSGridColumn
    Public WithEvents xx_despaga2 As SytaVan.NTSGridColumn
    Public WithEvents tm_pagato2 As SytaVan.NTSGridColumn
    Public WithEvents tm_codpaga As SytaVan.NTSGridColumn
    Public WithEvents xx_despag As SytaVan.NTSGridColumn
    Public WithEvents tm_pagato As SytaVan.NTSGridColumn
    Public WithEvents xx_descauc As SytaVan.NTSGridColumn
    Public WithEvents xx_despagamento As SytaVan.NTSGridColumn
    Public WithEvents tm_opnome As SytaVan.NTSGridColumn
    Public WithEvents tm_codrepc As SytaVan.NTSGridColumn
    Public WithEvents xx_opnome As SytaVan.NTSGridColumn
    Public WithEvents xx_codrepc As SytaVan.NTSGridColumn
    Public WithEvents cmdStoricoAcquisti As SytaVan.NTSButton
    ''' <summary>
    ''' edAdOggi and edTotaleDoc are further numeric boxes with their own labels, separate from the
    ''' four view totals.
    ''' </summary>
    Public WithEvents edAdOggi As SytaVan.NTSTextBoxNum
    Public WithEvents lbAdOggi As SytaVan.NTSLabel
    Public WithEvents xx_saldop As SytaVan.NTSGridColumn
    Public WithEvents lbTotDoc As SytaVan.NTSLabel
    Public WithEvents edTotaleDoc As SytaVan.NTSTextBoxNum
    Public WithEvents xx_rimamenza As SytaVan.NTSGridColumn
    Public WithEvents xx_rimanenza As SytaVan.NTSGridColumn

    ''' <summary>
    ''' There is one table per view, and each matches by name a BindingSource below. They stay
    ''' Nothing until something assigns them.
    ''' </summary>
    Public dttContabile, dttCreditiClie, dttDocumenti, dttTotale As DataTable
    ''' <summary>
    ''' This field is typed as CLERESCCL and starts as Nothing.
    ''' </summary>
    Public oCleSccl As CLERESCCL
    Public dsSccl As DataSet
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' The binding sources are created together with the form, so they already exist before any
    ''' DataTable or DataSet is assigned to them.
    ''' </summary>
    Public dcSccl As New System.Windows.Forms.BindingSource
    Public dcContabile As New System.Windows.Forms.BindingSource
    Public dcCreditiClie As New System.Windows.Forms.BindingSource
    Public dcDocumenti As New System.Windows.Forms.BindingSource
    Public dcTotale As New System.Windows.Forms.BindingSource

    ''' <summary>
    ''' This container is Nothing unless designer code creates it, which is why Dispose checks it
    ''' first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are per-form module settings. All of them are zero except ModuliSup_P.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 8192
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' The constructor does nothing beyond the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed parts are released only on an explicit Dispose. When disposing is False, only
        ' the base call runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases, so the form's own handle and child controls are
        ' released whatever disposing is.
        MyBase.Dispose(disposing)
    End Sub

End Class
