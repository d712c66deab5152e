Partial Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL
    Public WithEvents lbPr_prov As SytaVan.SOLNONEXLabel
    Public WithEvents edPr_prov As SytaVan.SOLNONEXTextBoxStr
    Public WithEvents lbPr_citta As SytaVan.SOLNONEXLabel
    Public WithEvents lbPr_cap As SytaVan.SOLNONEXLabel
    Public WithEvents lbPr_indir As SytaVan.SOLNONEXLabel
    Public WithEvents fmDatiReso As SytaVan.SOLNONEXGroupBox
    Public WithEvents lbPr_datpratica As SytaVan.SOLNONEXLabel
    Public WithEvents lbPr_progr As SytaVan.SOLNONEXLabel
    Public WithEvents grResi As SytaVan.SOLNONEXGrid
    Public WithEvents grvResi As SytaVan.SOLNONEXGridView
    Public WithEvents cmdGeneraReso As SytaVan.SOLNONEXButton
    Public WithEvents fmResoStampe As SytaVan.SOLNONEXGroupBox
    Public WithEvents ckScontrinoStampatoReso As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckPrnScontrinoReso As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckPrnScreenReso As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckPrnDocReso As SytaVan.SOLNONEXCheckBox
    Public WithEvents lbXx_scostp_reso As SytaVan.SOLNONEXLabel
    Public WithEvents lbBackColorStampeReso As SytaVan.SOLNONEXLabel
    Public WithEvents ec_codart As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_descr As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_ump As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_note As SytaVan.SOLNONEXGridColumn
    Public WithEvents cmdResoEsci As SytaVan.SOLNONEXButton
    Public WithEvents lbPr_fax As SytaVan.SOLNONEXLabel
    Public WithEvents edPr_fax As SytaVan.SOLNONEXTextBoxStr
    Public WithEvents SolnonexPanel2 As SytaVan.SOLNONEXPanel
    Public WithEvents pnDatiResoBottom As SytaVan.SOLNONEXPanel
    Public WithEvents pnDatiResoTop As SytaVan.SOLNONEXPanel
    Public WithEvents edPr_cap As SytaVan.SOLNONEXTextBoxStr
    Public WithEvents lbXx_barcodebuono As SytaVan.SOLNONEXLabel
    Public WithEvents lbBuonoGenerato As SytaVan.SOLNONEXLabel
    Public WithEvents edAccontoOrdine As SytaVan.SOLNONEXTextBoxNum
    Public WithEvents lbGeneraAcconto As System.Windows.Forms.Label
    Public WithEvents pnAll As SytaVan.SOLNONEXPanel
End Class
