Partial Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL
    Public WithEvents lbPr_prov As SytaVan.NTSLabel
    Public WithEvents edPr_prov As SytaVan.NTSTextBoxStr
    Public WithEvents lbPr_citta As SytaVan.NTSLabel
    Public WithEvents lbPr_cap As SytaVan.NTSLabel
    Public WithEvents lbPr_indir As SytaVan.NTSLabel
    Public WithEvents fmDatiReso As SytaVan.NTSGroupBox
    Public WithEvents lbPr_datpratica As SytaVan.NTSLabel
    Public WithEvents lbPr_progr As SytaVan.NTSLabel
    Public WithEvents grResi As SytaVan.NTSGrid
    Public WithEvents grvResi As SytaVan.NTSGridView
    Public WithEvents cmdGeneraReso As SytaVan.NTSButton
    Public WithEvents fmResoStampe As SytaVan.NTSGroupBox
    Public WithEvents ckScontrinoStampatoReso As SytaVan.NTSCheckBox
    Public WithEvents ckPrnScontrinoReso As SytaVan.NTSCheckBox
    Public WithEvents ckPrnScreenReso As SytaVan.NTSCheckBox
    Public WithEvents ckPrnDocReso As SytaVan.NTSCheckBox
    Public WithEvents lbXx_scostp_reso As SytaVan.NTSLabel
    Public WithEvents lbBackColorStampeReso As SytaVan.NTSLabel
    Public WithEvents ec_codart As SytaVan.NTSGridColumn
    Public WithEvents ec_descr As SytaVan.NTSGridColumn
    Public WithEvents ec_ump As SytaVan.NTSGridColumn
    Public WithEvents ec_quant As SytaVan.NTSGridColumn
    Public WithEvents ec_note As SytaVan.NTSGridColumn
    Public WithEvents cmdResoEsci As SytaVan.NTSButton
    Public WithEvents lbPr_fax As SytaVan.NTSLabel
    Public WithEvents edPr_fax As SytaVan.NTSTextBoxStr
    Public WithEvents SolnonexPanel2 As SytaVan.NTSPanel
    Public WithEvents pnDatiResoBottom As SytaVan.NTSPanel
    Public WithEvents pnDatiResoTop As SytaVan.NTSPanel
    Public WithEvents edPr_cap As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_barcodebuono As SytaVan.NTSLabel
    Public WithEvents lbBuonoGenerato As SytaVan.NTSLabel
    Public WithEvents edAccontoOrdine As SytaVan.NTSTextBoxNum
    Public WithEvents lbGeneraAcconto As System.Windows.Forms.Label
    Public WithEvents pnAll As SytaVan.NTSPanel
End Class
