Partial Class FRMRMMOVI
  Inherits FRM__CHIL
#Region "Codice generato da Progettazione Windows Form"

 Public WithEvents cmdConfermaApri As SytaVan.NTSButton
 Public WithEvents cmdAnnullaApri As SytaVan.NTSButton
 Public WithEvents cmdGiuApri As SytaVan.NTSButton
 Public WithEvents cmdSuApri As SytaVan.NTSButton
 Public WithEvents grApri As SytaVan.NTSGrid
 Public WithEvents grvApri As SytaVan.NTSGridView
 Public WithEvents xx_opnome As SytaVan.NTSGridColumn
 Public WithEvents xx_datmov As SytaVan.NTSGridColumn
 Public WithEvents cbUm As SytaVan.NTSComboBox
 Public WithEvents cbFase As SytaVan.NTSComboBox
 Public WithEvents cmdFaseok As SytaVan.NTSButton
 Public WithEvents cmdTaglok As SytaVan.NTSButton
 Public WithEvents cbTagl As SytaVan.NTSComboBox
 Public WithEvents edQta As SytaVan.NTSTextBoxNum
 Public WithEvents pnInfo As SytaVan.NTSPanel
 Public WithEvents cmdIndinfo As SytaVan.NTSButton
 Public WithEvents cmdEsistenza As SytaVan.NTSButton
 Public WithEvents cmdBarcode As SytaVan.NTSButton
 Public WithEvents cmdEsisubic As SytaVan.NTSButton
 Public WithEvents pnInformazioni As SytaVan.NTSPanel
 Public WithEvents lbArticolo As SytaVan.NTSLabel
 Public WithEvents cmdDxInfo As SytaVan.NTSButton
 Public WithEvents cmdSxInfo As SytaVan.NTSButton
 Public WithEvents cmdSuInfo As SytaVan.NTSButton
 Public WithEvents grInfo As SytaVan.NTSGrid
 Public WithEvents grvInfo As SytaVan.NTSGridView
 Public WithEvents xx_maga As SytaVan.NTSGridColumn
 Public WithEvents xx_ubicaz As SytaVan.NTSGridColumn
 Public WithEvents xx_barcode As SytaVan.NTSGridColumn
 Public WithEvents xx_lotto As SytaVan.NTSGridColumn
 Public WithEvents xx_comm As SytaVan.NTSGridColumn
 Public WithEvents xx_quant As SytaVan.NTSGridColumn
 Public WithEvents cmdGiuInfo As SytaVan.NTSButton
 Public WithEvents cmdAnnullaInfo As SytaVan.NTSButton
 Public WithEvents cmdCancUbicaz As SytaVan.NTSButton
 Public WithEvents ckPrelColl As SytaVan.NTSCheckBox
 Public WithEvents ckCollvel As SytaVan.NTSCheckBox
 Public WithEvents ckBestfit As SytaVan.NTSCheckBox
 Public WithEvents ckCommecaa As SytaVan.NTSCheckBox
 Public WithEvents cmdCompleta As SytaVan.NTSButton
 Public WithEvents pnPiede As SytaVan.NTSPanel
 Public WithEvents lbNoColloca As SytaVan.NTSLabel
 Public WithEvents edBarcode As SytaVan.NTSButton
 Public WithEvents cmdDettArtico As SytaVan.NTSButton
 Public WithEvents cmdEticArti As SytaVan.NTSButton
 Public WithEvents cmdStampaUdC As SytaVan.NTSButton
 Public WithEvents lbUbiart As SytaVan.NTSLabel
 Public WithEvents lbEsiart As SytaVan.NTSLabel
 Public WithEvents lbBarcode As SytaVan.NTSLabel
 Public WithEvents cmdSiub As SytaVan.NTSButton
 Public WithEvents cmdGiub As SytaVan.NTSButton
 Public WithEvents ckInfoComm As SytaVan.NTSCheckBox
 Public WithEvents ckInfoLotto As SytaVan.NTSCheckBox
 Public WithEvents lbNComm As SytaVan.NTSLabel
 Public WithEvents lbNLotto As SytaVan.NTSLabel
#End Region
End Class
