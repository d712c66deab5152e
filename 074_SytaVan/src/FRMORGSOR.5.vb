' Declares the control fields for one part of a form class derived from FRM__CHIL, with the form's
' logic able to live in other parts of the same partial class. Every field is Public and
' WithEvents. Any part of the class can therefore attach handlers with Handles clauses, and code
' holding a reference to the form can reach the controls directly. The imports bring shared
' project modules, SqlClient and DevExpress editors into scope, though the declarations here name
' only SytaVan types, fully qualified.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNFR_STD
Imports SytaVan.CLNFR_GBL
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__CFG

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region " Controls "
    ''' <summary>
    ''' Being WithEvents, assigning a new column object to this field moves any Handles-bound
    ''' handlers to that object. The field holds Nothing until it is assigned.
    ''' </summary>
    Public WithEvents ec_datini As SytaVan.NTSGridColumn
    Public WithEvents ec_datfin As SytaVan.NTSGridColumn
    Public WithEvents ckLayout As SytaVan.NTSCheckBox
    Public WithEvents grTco As SytaVan.NTSGrid
    ''' <summary>
    ''' ec_quant01 to ec_quant24 are twenty-four separate fields rather than an array, so each can
    ''' carry its own Handles clause. Code that treats them alike must name every one.
    ''' </summary>
    Public WithEvents ec_quant01 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant02 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant03 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant04 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant05 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant06 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant07 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant08 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant09 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant10 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant11 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant12 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant13 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant14 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant15 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant16 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant17 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant18 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant19 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant20 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant21 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant22 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant23 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant24 As SytaVan.NTSGridColumn
    ''' <summary>
    ''' Kept as its own field apart from grTco, so handlers can be bound to this view's events
    ''' through Handles on grvTco.
    ''' </summary>
    Public WithEvents grvTco As SytaVan.NTSGridView
    Public WithEvents tlbVisDettEvasione As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriOrdineCollegato As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriOffertaCollegata As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriDocCollegati As SytaVan.NTSBarSubItem
    Public WithEvents pnPage3 As SytaVan.NTSPanel
    Public WithEvents tlbSchedatrasporto As SytaVan.NTSBarMenuItem
    Public WithEvents edOrdinato As SytaVan.NTSTextBoxNum
    Public WithEvents edImpegnato As SytaVan.NTSTextBoxNum
    Public WithEvents lbOrdinImpegn As SytaVan.NTSLabel
    ''' <summary>
    ''' This field is an NTSBarSubItem, while the four fields after it are NTSBarButtonItem, a
    ''' different type.
    ''' </summary>
    Public WithEvents tlbOrdinaRighe As SytaVan.NTSBarSubItem
    Public WithEvents tlbOrdinaRigheDescrizione As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheCommessa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheRiga As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheCodiceArticolo As SytaVan.NTSBarButtonItem
    Public WithEvents lbXx_totquant As SytaVan.NTSLabel
    Public WithEvents tlbEmail As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCambioDitta As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSalvanuovo As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRiapriDopoSalva As SytaVan.NTSBarMenuItem
    Public WithEvents tlbExport As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImport As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelectDeselect As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDaLista As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRiordinarighe As SytaVan.NTSBarMenuItem
    Public WithEvents lbXx_codcli As SytaVan.NTSLabel
    ''' <summary>
    ''' Uses the same numeric text box type as edOrdinato and edImpegnato, as does edEt_coddivi.
    ''' </summary>
    Public WithEvents edEt_codcli As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codcli As SytaVan.NTSLabel
    Public WithEvents lbXx_coddivi As SytaVan.NTSLabel
    Public WithEvents edEt_coddivi As SytaVan.NTSTextBoxNum
#End Region

End Class
