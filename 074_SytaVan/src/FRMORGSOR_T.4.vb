' Declares, as one part of the partial form class FRMORGSOR_T derived from FRM__CHIL, a set of
' Public WithEvents control fields: grid columns, a grid view, toolbar menu, sub-menu and button
' items, a panel, numeric text boxes, labels and buttons. Because the class is Partial, these
' fields merge with the class's other declarations into one type, so each name must be unique
' across all of them. The fields have no initializers, so each is Nothing until an instance is
' assigned.
Partial Class FRMORGSOR_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' These fields are Public WithEvents, so any Handles clause naming one stays attached to
    ''' whatever instance is assigned to the field. Assigning Nothing detaches those handlers.
    ''' Renaming a field breaks every Handles clause that still uses the old name.
    ''' </summary>
    Public WithEvents ec_quant08 As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The ec_quant fields run from 08 to 24 with zero-padded two-digit suffixes, seventeen in all,
    ''' so a name built from a number needs the padding, as ec_quant09 rather than ec_quant9.
    ''' </summary>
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
    ''' grvTco is the one NTSGridView among these fields, while every ec_ and xxo_ field is an
    ''' NTSGridColumn.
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
    ''' edEt_codcli is declared between the labels lbXx_codcli and lbEt_codcli, which share its
    ''' codcli suffix; edEt_coddivi follows the same three-field pattern just below.
    ''' </summary>
    Public WithEvents edEt_codcli As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codcli As SytaVan.NTSLabel
    Public WithEvents lbXx_coddivi As SytaVan.NTSLabel
    Public WithEvents edEt_coddivi As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_coddivi As SytaVan.NTSLabel
    ''' <summary>
    ''' ec_coddivi and xxo_coddivi are two separate grid columns that both end in coddivi. Check
    ''' which one a change is meant to affect.
    ''' </summary>
    Public WithEvents ec_coddivi As SytaVan.NTSGridColumn
    Public WithEvents xxo_coddivi As SytaVan.NTSGridColumn
    Public WithEvents tlbInsRigheDaFigliDB As SytaVan.NTSBarMenuItem
    Public WithEvents lbOfferta As SytaVan.NTSLabel
    ''' <summary>
    ''' cmdDatiTesta4 is declared before cmdDatiTesta3; field order has no effect on behaviour, so
    ''' only the number in each name tells the buttons apart.
    ''' </summary>
    Public WithEvents cmdDatiTesta4 As SytaVan.NTSButton
    Public WithEvents cmdDatiTesta3 As SytaVan.NTSButton
End Class
