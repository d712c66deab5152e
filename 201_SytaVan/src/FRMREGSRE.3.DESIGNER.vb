Partial Public Class FRMREGSRE
  Inherits FRM__CHIL
#Region "Dichiarazioni Variabili Designer"

  Public WithEvents ec_tcindtagl As SytaVan.NTSGridColumn
  Public WithEvents ec_coddivi As SytaVan.NTSGridColumn
  Public WithEvents ec_scontp As SytaVan.NTSGridColumn
  Public WithEvents ec_scontv As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepc As SytaVan.NTSGridColumn
  Public WithEvents ec_opnome As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepr1 As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepr2 As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepr3 As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepr4 As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepr5 As SytaVan.NTSGridColumn
  Public WithEvents ec_codrepr6 As SytaVan.NTSGridColumn
  Public WithEvents pnArtico As SytaVan.NTSPanel
  Public WithEvents pnQtaScn As SytaVan.NTSPanel
  Public WithEvents cmdZoomGrafico As SytaVan.NTSButton
  Public WithEvents pnZoomGrafico As SytaVan.NTSPanel
  Public WithEvents edEt_conto As SytaVan.NTSTextBoxStr
  Public WithEvents edInfoPromoRich As SytaVan.NTSRichTextBox
  Public WithEvents fmDettaglio As SytaVan.NTSGroupBox
  Public WithEvents fmInfoAggiuntiveClie As SytaVan.NTSGroupBox
  Public WithEvents pnInfoAggSpecifico As SytaVan.NTSPanel
  Public WithEvents pnInfoAggGenerico As SytaVan.NTSPanel
  Public WithEvents edEt_ancodfis As SytaVan.NTSTextBoxStr
  Public WithEvents edEt_anprov As SytaVan.NTSTextBoxStr
  Public WithEvents edEt_ancitta As SytaVan.NTSTextBoxStr
  Public WithEvents edEt_ancap As SytaVan.NTSTextBoxNum
  Public WithEvents edEt_anindir As SytaVan.NTSTextBoxStr
  Public WithEvents lbCapCittaProv As SytaVan.NTSLabel
  Public WithEvents lbCodFisPiva As SytaVan.NTSLabel
  Public WithEvents lbVia As SytaVan.NTSLabel
  Public WithEvents pnClieGenericoInfo As SytaVan.NTSPanel
  Public WithEvents lbClieGenericoInfo As SytaVan.NTSLabel
  Public WithEvents edEt_andescr2 As SytaVan.NTSTextBoxStr
  Public WithEvents edEt_andescr1 As SytaVan.NTSTextBoxStr
  Public WithEvents lbDescr2 As SytaVan.NTSLabel
  Public WithEvents lbDescr1 As SytaVan.NTSLabel
  Public WithEvents lbPunti As SytaVan.NTSLabel
  Public WithEvents lbDescPunti As SytaVan.NTSLabel
  Public WithEvents edPrezzo As SytaVan.NTSTextBoxNum
  Public WithEvents lbPrezzo As SytaVan.NTSLabel
  Public WithEvents xxo_codiva As SytaVan.NTSGridColumn
  Public WithEvents xxo_codcfam As SytaVan.NTSGridColumn
  Public WithEvents xxo_controp As SytaVan.NTSGridColumn
  Public WithEvents xxo_fase As SytaVan.NTSGridColumn
  Public WithEvents xxo_codcena As SytaVan.NTSGridColumn
  Public WithEvents xxo_commeca As SytaVan.NTSGridColumn
  Public WithEvents xxo_magaz As SytaVan.NTSGridColumn
  Public WithEvents xxo_magaz2 As SytaVan.NTSGridColumn
  Public WithEvents xxo_codclie As SytaVan.NTSGridColumn
  Public WithEvents xxo_coddivi As SytaVan.NTSGridColumn
  Public WithEvents lbEt_numcom As SytaVan.NTSLabel
  Public WithEvents lbN As SytaVan.NTSLabel
  Public WithEvents cmdTastiera As SytaVan.NTSButton
  Public WithEvents cmdDettaglio As SytaVan.NTSButton
  Public WithEvents lbXx_tipork As SytaVan.NTSLabel
  Public WithEvents lbEt_anno As SytaVan.NTSLabel
  Public WithEvents lbEt_serie As SytaVan.NTSLabel
  Public WithEvents xxo_valoreiva As SytaVan.NTSGridColumn
  Public WithEvents lbXx_coddest As SytaVan.NTSLabel
  Public WithEvents lbEt_coddest As SytaVan.NTSLabel
  Public WithEvents edEt_coddest As SytaVan.NTSTextBoxNum
  Public WithEvents cmdPrecAcquisti As SytaVan.NTSButton
  Public WithEvents edNoteClie As SytaVan.NTSMemoBox
  Public WithEvents cmdPromo As SytaVan.NTSButton
  Public WithEvents edAbbuono As SytaVan.NTSTextBoxNum
  Public WithEvents lbAbbuono As SytaVan.NTSLabel
  Public WithEvents ec_codtpro As SytaVan.NTSGridColumn
  Public WithEvents xxo_codtpro As SytaVan.NTSGridColumn

#End Region
End Class
