Partial Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

    Public WithEvents pnDatiTesta4 As SytaVan.NTSPanel
    Public WithEvents pnDatiTesta3 As SytaVan.NTSPanel
    Public WithEvents pnPiedeAltro As SytaVan.NTSPanel
    Public WithEvents pnPiedeTotali As SytaVan.NTSPanel

    Public WithEvents pnPiedeSx As SytaVan.NTSPanel

    Public WithEvents cmdPiedeAltro As SytaVan.NTSButton
    Public WithEvents cmdPiedeTrasporto As SytaVan.NTSButton
    Public WithEvents cmdPiedeTotali As SytaVan.NTSButton
    Public WithEvents pnPiedeTrasporto As SytaVan.NTSPanel
    Public WithEvents lbEur1 As SytaVan.NTSLabel
    Public WithEvents lbValuta1 As SytaVan.NTSLabel
    Public WithEvents ec_cvtipo As SytaVan.NTSGridColumn
    Public WithEvents ec_cvanno As SytaVan.NTSGridColumn
    Public WithEvents ec_cvserie As SytaVan.NTSGridColumn
    Public WithEvents ec_cvnum As SytaVan.NTSGridColumn
    Public WithEvents ec_cvriga As SytaVan.NTSGridColumn
    Public WithEvents tlbBolleCtoVis As SytaVan.NTSBarMenuItem
    Public WithEvents tlbCollaudi As SytaVan.NTSBarMenuItem
    Public WithEvents edEt_alfpro As SytaVan.NTSTextBoxStr
    Public WithEvents xxo_codalt As SytaVan.NTSGridColumn
    Public WithEvents ceColl As SytaVan.NTSXXCOLB
    Public WithEvents tlbApriDocPrec As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApriDocSucc As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancRigheSel As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSkype As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRicalcPrzScnPro As SytaVan.NTSBarButtonItem
    Public WithEvents fmPa As SytaVan.NTSGroupBox
    Public WithEvents edEt_riferimpa As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_riferimpa As SytaVan.NTSLabel
    Public WithEvents edEt_cig As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_cup As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_cig As SytaVan.NTSLabel
    Public WithEvents lbEt_cup As SytaVan.NTSLabel
    Public WithEvents ec_flprzmod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc1mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc2mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc3mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc4mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc5mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc6mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flprov1mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flprov2mod As SytaVan.NTSGridColumn
    Public WithEvents tpContratti As SytaVan.NTSTabPage
    Public WithEvents pnContratti As SytaVan.NTSPanel
    Public WithEvents fmContratti As SytaVan.NTSGroupBox
    Public WithEvents edTm_codtes As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codtes As SytaVan.NTSLabel
    Public WithEvents pnPromoData As SytaVan.NTSPanel
    Public WithEvents lbEt_datpromo As SytaVan.NTSLabel
    Public WithEvents edTm_datpromo As SytaVan.NTSTextBoxData
    Public WithEvents lbEt_orprom As SytaVan.NTSLabel
    Public WithEvents edTm_orpromo As SytaVan.NTSTextBoxNum
    Public WithEvents cmdCaricaContratti As SytaVan.NTSButton
    Public WithEvents cmdCancContratto6 As SytaVan.NTSButton
    Public WithEvents lbEt_codtes2 As SytaVan.NTSLabel
    Public WithEvents cmdCancContratto5 As SytaVan.NTSButton
    Public WithEvents lbEt_codtes3 As SytaVan.NTSLabel
    Public WithEvents cmdCancContratto4 As SytaVan.NTSButton
    Public WithEvents lbEt_codtes4 As SytaVan.NTSLabel
    Public WithEvents cmdCancContratto3 As SytaVan.NTSButton
    Public WithEvents lbEt_codtes5 As SytaVan.NTSLabel
    Public WithEvents cmdCancContratto2 As SytaVan.NTSButton
End Class
