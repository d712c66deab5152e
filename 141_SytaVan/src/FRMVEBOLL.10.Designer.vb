Imports SytaVan.CLN__STD
Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Public WithEvents ec_codrepr4 As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr5 As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr6 As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr1out As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr2out As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr3out As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr4out As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr5out As SytaVan.NTSGridColumn

    Public WithEvents ec_codrepr6out As SytaVan.NTSGridColumn

    Public WithEvents ec_tiporiga As SytaVan.NTSGridColumn

    Public WithEvents xx_prior As SytaVan.NTSGridColumn

    Public WithEvents tlbAggCorrFF As SytaVan.NTSBarMenuItem

    Public WithEvents ec_scpercdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_scvaldiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov1percdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov1valdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov2percdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov2valdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov3percdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov3valdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov4percdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov4valdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov5percdiff As SytaVan.NTSGridColumn

    Public WithEvents ec_prov5valdiff As SytaVan.NTSGridColumn

    Public WithEvents tm_numdocex As SytaVan.NTSGridColumn

    Public WithEvents tlbCarVirtNotaPrelievo As SytaVan.NTSBarButtonItem

    Public WithEvents pnCenter As SytaVan.NTSPanel

    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem

    Public WithEvents pnDocumento As SytaVan.NTSPanel

    Public WithEvents pnHome As SytaVan.NTSPanel

    Public WithEvents pnTestataTop As SytaVan.NTSPanel

    Public WithEvents grSedoc As SytaVan.NTSGrid

    Public WithEvents grvSedoc As SytaVan.NTSGridView

    Public WithEvents xx_selzoom As SytaVan.NTSGridColumn

    Public WithEvents tm_tipork As SytaVan.NTSGridColumn

    Public WithEvents tm_anno As SytaVan.NTSGridColumn

    Public WithEvents tm_serie As SytaVan.NTSGridColumn

    Public WithEvents tm_numdoc As SytaVan.NTSGridColumn

    Public WithEvents tm_datdoc As SytaVan.NTSGridColumn

    Public WithEvents tm_conto As SytaVan.NTSGridColumn

    Public WithEvents xx_conto As SytaVan.NTSGridColumn

    Public WithEvents tm_vistato As SytaVan.NTSGridColumn

    Public WithEvents tm_totdoc As SytaVan.NTSGridColumn

    Public WithEvents tm_totacceva As SytaVan.NTSGridColumn

    Public WithEvents xx_residuo As SytaVan.NTSGridColumn

    Public WithEvents tm_coddest As SytaVan.NTSGridColumn

    Public WithEvents xx_destin As SytaVan.NTSGridColumn

    Public WithEvents tm_commeca As SytaVan.NTSGridColumn

    Public WithEvents xx_commeca As SytaVan.NTSGridColumn

    Public WithEvents tm_codpaga As SytaVan.NTSGridColumn

    Public WithEvents xx_codpaga As SytaVan.NTSGridColumn

    Public WithEvents tm_riferim As SytaVan.NTSGridColumn

    Public WithEvents tm_annpar As SytaVan.NTSGridColumn

    Public WithEvents tm_alfpar As SytaVan.NTSGridColumn

    Public WithEvents tm_numpar As SytaVan.NTSGridColumn

    Public WithEvents tm_datpar As SytaVan.NTSGridColumn

    Public WithEvents tm_tipobf As SytaVan.NTSGridColumn

    Public WithEvents xx_tipobf As SytaVan.NTSGridColumn

    Public WithEvents cmdDesAll As SytaVan.NTSButton

    Public WithEvents cmdSelAll As SytaVan.NTSButton

    Public WithEvents edNumpar As SytaVan.NTSTextBoxNum

    Public WithEvents lbDaconto As SytaVan.NTSLabel

    Public WithEvents edDataDa As SytaVan.NTSTextBoxData

    Public WithEvents lbNumpar As SytaVan.NTSLabel

    Public WithEvents edDataA As SytaVan.NTSTextBoxData

    Public WithEvents edConto As SytaVan.NTSTextBoxNum

    Public WithEvents edTipobf As SytaVan.NTSTextBoxNum

    Public WithEvents lbDaTipobf As SytaVan.NTSLabel

    Public WithEvents lbDadata As SytaVan.NTSLabel

    Public WithEvents lbRiferim As SytaVan.NTSLabel

    Public WithEvents edRiferim As SytaVan.NTSTextBoxStr

    Public WithEvents flVarie As SytaVan.NTSFlowLayoutPanel

End Class
