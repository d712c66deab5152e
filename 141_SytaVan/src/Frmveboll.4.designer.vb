Partial Public Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL

    Public WithEvents ec_misura2 As SytaVan.NTSGridColumn
    Public WithEvents ec_misura3 As SytaVan.NTSGridColumn
    Public WithEvents xxo_codarfo As SytaVan.NTSGridColumn
    Public WithEvents ec_perqta As SytaVan.NTSGridColumn
    
    Public WithEvents ec_flkit As SytaVan.NTSGridColumn
    Public WithEvents ec_ktriga As SytaVan.NTSGridColumn
    Public WithEvents ec_umprz As SytaVan.NTSGridColumn
    Public WithEvents ec_fase As SytaVan.NTSGridColumn
    Public WithEvents xxo_fase As SytaVan.NTSGridColumn
    Public WithEvents ec_pmtaskid As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmtaskid As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmqtares As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmqtarim As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmvalres As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmvalrim As SytaVan.NTSGridColumn
    Public WithEvents ec_pmsalcon As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmqtadisda As SytaVan.NTSGridColumn
    Public WithEvents xxo_pmvaldisda As SytaVan.NTSGridColumn
    Public WithEvents xxo_darave As SytaVan.NTSGridColumn
    Public WithEvents ec_ubicaz As SytaVan.NTSGridColumn
    Public WithEvents xxo_codtagl As SytaVan.NTSGridColumn
    Public WithEvents lbEt_acuradi As SytaVan.NTSLabel
    Public WithEvents tlbSelezLottoUbicaz As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDettaglioTCO As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelRigheOrdini As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelOrdini As SytaVan.NTSBarButtonItem
    Public WithEvents tlbModifNumDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbOggettiAssociati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRicalcolaColliQta As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImpostaFileTerm As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRicaricaGreg As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPersVend As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPersAcq As SytaVan.NTSBarMenuItem
    Public WithEvents tlbNumerazioni As SytaVan.NTSBarMenuItem
    Public WithEvents tlbTabBolli As SytaVan.NTSBarMenuItem
    Public WithEvents tlbZoomBanche As SytaVan.NTSBarMenuItem
    Public WithEvents tlbCopiaRiga As SytaVan.NTSBarMenuItem
    Public WithEvents tlbIncollaRiga As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSeleziona As SytaVan.NTSBarSubItem
    Public WithEvents tlbSelezDaTerm As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSelezArtAcc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSelezArtSucc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbScarCollegati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbLavCollegate As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriDB As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPrecMov As SytaVan.NTSBarMenuItem
    Public WithEvents tlbVisDispComm As SytaVan.NTSBarMenuItem
    Public WithEvents tlbVisDispVariante As SytaVan.NTSBarMenuItem
    Public WithEvents tlbGenNumComm As SytaVan.NTSBarMenuItem


End Class
