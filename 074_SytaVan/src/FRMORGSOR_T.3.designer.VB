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

  Public WithEvents tlbEsci As CLBARMEN.NTSBarButtonItem
  Public WithEvents tlbStrumenti As CLBARMEN.NTSBarSubItem
  Public WithEvents tlbImpostaStampante As CLBARMEN.NTSBarButtonItem
  Public WithEvents tlbNuovoOrdineDaPrec As CLBARMEN.NTSBarButtonItem
  Public WithEvents tlbStampaEtichetteRiga As CLBARMEN.NTSBarButtonItem
  Public WithEvents tlbStampaEtichetteFinale As CLBARMEN.NTSBarMenuItem
  Public WithEvents tlbDatiContabiliSintetici As CLBARMEN.NTSBarButtonItem
  Public WithEvents tlbMnuFile As CLBARMEN.NTSBarSubItem
  Public WithEvents tlbNoteRiga As CLBARMEN.NTSBarMenuItem
  Public WithEvents grRighe As CLCSTD.NTSGrid
  Public WithEvents grvRighe As CLCSTD.NTSGridView
  Public WithEvents xx_sel As CLCSTD.NTSGridColumn
  Public WithEvents ec_riga As CLCSTD.NTSGridColumn
  Public WithEvents ec_matric As CLCSTD.NTSGridColumn
  Public WithEvents ec_codart As CLCSTD.NTSGridColumn
  Public WithEvents ec_descr As CLCSTD.NTSGridColumn
  Public WithEvents ec_desint As CLCSTD.NTSGridColumn
  Public WithEvents ec_unmis As CLCSTD.NTSGridColumn
  Public WithEvents ec_colli As CLCSTD.NTSGridColumn
  Public WithEvents ec_colpre As CLCSTD.NTSGridColumn
  Public WithEvents ec_coleva As CLCSTD.NTSGridColumn
  Public WithEvents ec_ump As CLCSTD.NTSGridColumn
  Public WithEvents ec_quant As CLCSTD.NTSGridColumn
  Public WithEvents xxo_qtadaass As CLCSTD.NTSGridColumn
  Public WithEvents xxo_flevasass As CLCSTD.NTSGridColumn
  Public WithEvents ec_quapre As CLCSTD.NTSGridColumn
  Public WithEvents ec_quaeva As CLCSTD.NTSGridColumn
  Public WithEvents ec_flevapre As CLCSTD.NTSGridColumn
  Public WithEvents ec_flevas As CLCSTD.NTSGridColumn
  Public WithEvents ec_preziva As CLCSTD.NTSGridColumn
  Public WithEvents ec_prezvalc As CLCSTD.NTSGridColumn
  Public WithEvents ec_prezzo As CLCSTD.NTSGridColumn
  Public WithEvents ec_scont1 As CLCSTD.NTSGridColumn
  Public WithEvents ec_scont2 As CLCSTD.NTSGridColumn
  Public WithEvents ec_scont3 As CLCSTD.NTSGridColumn
  Public WithEvents ec_scont4 As CLCSTD.NTSGridColumn
  Public WithEvents ec_scont5 As CLCSTD.NTSGridColumn
  Public WithEvents ec_scont6 As CLCSTD.NTSGridColumn
  Public WithEvents ec_magaz As CLCSTD.NTSGridColumn
  Public WithEvents xxo_magaz As CLCSTD.NTSGridColumn
  Public WithEvents ec_datcons As CLCSTD.NTSGridColumn
  Public WithEvents ec_confermato As CLCSTD.NTSGridColumn
  Public WithEvents ec_rilasciato As CLCSTD.NTSGridColumn
  Public WithEvents ec_aperto As CLCSTD.NTSGridColumn
  Public WithEvents ec_ricimp As CLCSTD.NTSGridColumn
  Public WithEvents ec_provv As CLCSTD.NTSGridColumn
  Public WithEvents ec_vprovv As CLCSTD.NTSGridColumn
  Public WithEvents ec_provv2 As CLCSTD.NTSGridColumn
  Public WithEvents ec_vprovv2 As CLCSTD.NTSGridColumn
  Public WithEvents ec_controp As CLCSTD.NTSGridColumn
  Public WithEvents xxo_controp As CLCSTD.NTSGridColumn
  Public WithEvents ec_codiva As CLCSTD.NTSGridColumn
  Public WithEvents xxo_codiva As CLCSTD.NTSGridColumn
  Public WithEvents ec_stasino As CLCSTD.NTSGridColumn
  Public WithEvents ec_codcfam As CLCSTD.NTSGridColumn
  Public WithEvents xxo_codcfam As CLCSTD.NTSGridColumn
  Public WithEvents ec_commeca As CLCSTD.NTSGridColumn
  Public WithEvents xxo_commeca As CLCSTD.NTSGridColumn
  Public WithEvents ec_subcommeca As CLCSTD.NTSGridColumn
  Public WithEvents xxo_lottox As CLCSTD.NTSGridColumn
  Public WithEvents ec_codcena As CLCSTD.NTSGridColumn
  Public WithEvents xxo_codcena As CLCSTD.NTSGridColumn
  Public WithEvents ec_note As CLCSTD.NTSGridColumn
  Public WithEvents ec_magaz2 As CLCSTD.NTSGridColumn
  Public WithEvents xxo_magaz2 As CLCSTD.NTSGridColumn
  Public WithEvents ec_valore As CLCSTD.NTSGridColumn

#End Region

End Class
