Imports SytaVan.CLN__STD
Imports SytaVan.CLADES
Imports SytaVan.CLNS_SQL
Imports SytaVan.CLN_STRINGE  
Imports SytaVan.CLN_NOME
Imports SytaVan.CLN_DATE
Imports SytaVan.CLN_OPERAZIONI 
Imports SytaVan.CLN_TABELLE
Imports SytaVan.CLN_AZIENDA
Partial Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

  Public WithEvents tlbEsci As NTSBarButtonItem
  Public WithEvents tlbStrumenti As NTSBarSubItem
  Public WithEvents tlbImpostaStampante As NTSBarButtonItem
  Public WithEvents tlbNuovoOrdineDaPrec As NTSBarButtonItem
  Public WithEvents tlbStampaEtichetteRiga As NTSBarButtonItem
  Public WithEvents tlbStampaEtichetteFinale As NTSBarMenuItem
  Public WithEvents tlbDatiContabiliSintetici As NTSBarButtonItem
  Public WithEvents tlbMnuFile As NTSBarSubItem
  Public WithEvents tlbNoteRiga As NTSBarMenuItem
  Public WithEvents grRighe As NTSGrid
  Public WithEvents grvRighe As NTSGridView
  Public WithEvents xx_sel As NTSGridColumn
  Public WithEvents ec_riga As NTSGridColumn
  Public WithEvents ec_matric As NTSGridColumn
  Public WithEvents ec_codart As NTSGridColumn
  Public WithEvents ec_descr As NTSGridColumn
  Public WithEvents ec_desint As NTSGridColumn
  Public WithEvents ec_unmis As NTSGridColumn
  Public WithEvents ec_colli As NTSGridColumn
  Public WithEvents ec_colpre As NTSGridColumn
  Public WithEvents ec_coleva As NTSGridColumn
  Public WithEvents ec_ump As NTSGridColumn
  Public WithEvents ec_quant As NTSGridColumn
  Public WithEvents xxo_qtadaass As NTSGridColumn
  Public WithEvents xxo_flevasass As NTSGridColumn
  Public WithEvents ec_quapre As NTSGridColumn
  Public WithEvents ec_quaeva As NTSGridColumn
  Public WithEvents ec_flevapre As NTSGridColumn
  Public WithEvents ec_flevas As NTSGridColumn
  Public WithEvents ec_preziva As NTSGridColumn
  Public WithEvents ec_prezvalc As NTSGridColumn
  Public WithEvents ec_prezzo As NTSGridColumn
  Public WithEvents ec_scont1 As NTSGridColumn
  Public WithEvents ec_scont2 As NTSGridColumn
  Public WithEvents ec_scont3 As NTSGridColumn
  Public WithEvents ec_scont4 As NTSGridColumn
  Public WithEvents ec_scont5 As NTSGridColumn
  Public WithEvents ec_scont6 As NTSGridColumn
  Public WithEvents ec_magaz As NTSGridColumn
  Public WithEvents xxo_magaz As NTSGridColumn
  Public WithEvents ec_datcons As NTSGridColumn
  Public WithEvents ec_confermato As NTSGridColumn
  Public WithEvents ec_rilasciato As NTSGridColumn
  Public WithEvents ec_aperto As NTSGridColumn
  Public WithEvents ec_ricimp As NTSGridColumn
  Public WithEvents ec_provv As NTSGridColumn
  Public WithEvents ec_vprovv As NTSGridColumn
  Public WithEvents ec_provv2 As NTSGridColumn
  Public WithEvents ec_vprovv2 As NTSGridColumn
  Public WithEvents ec_controp As NTSGridColumn
  Public WithEvents xxo_controp As NTSGridColumn
  Public WithEvents ec_codiva As NTSGridColumn
  Public WithEvents xxo_codiva As NTSGridColumn
  Public WithEvents ec_stasino As NTSGridColumn
  Public WithEvents ec_codcfam As NTSGridColumn
  Public WithEvents xxo_codcfam As NTSGridColumn
  Public WithEvents ec_commeca As NTSGridColumn
  Public WithEvents xxo_commeca As NTSGridColumn
  Public WithEvents ec_subcommeca As NTSGridColumn
  Public WithEvents xxo_lottox As NTSGridColumn
  Public WithEvents ec_codcena As NTSGridColumn
  Public WithEvents xxo_codcena As NTSGridColumn
  Public WithEvents ec_note As NTSGridColumn
  Public WithEvents ec_magaz2 As NTSGridColumn
  Public WithEvents xxo_magaz2 As NTSGridColumn
  Public WithEvents ec_valore As NTSGridColumn

#End Region

End Class
