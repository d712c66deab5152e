' Declares the toolbar buttons and menus of a child form derived from FRM__CHIL, plus a row grid,
' its view and its columns. Every control is a public WithEvents field, so methods of this class
' can attach to its events with Handles clauses, and other code can reach each control by name.
Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  Public WithEvents tlbStampa As NTSBarButtonItem
  Public WithEvents tlbStampaVideo As NTSBarButtonItem
  Public WithEvents tlbStampaPdf As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  ''' <summary>
  ''' This field and tlbMnuFile are sub items, while tlbStampaEtichetteFinale and tlbNoteRiga are
  ''' menu items. The declared type, not the name, decides which events a Handles clause can bind
  ''' to.
  ''' </summary>
  Public WithEvents tlbStrumenti As NTSBarSubItem
  Public WithEvents tlbImpostaStampante As NTSBarButtonItem
  Public WithEvents tlbNuovoDocDaPrec As NTSBarButtonItem
  Public WithEvents tlbStampaEtichetteRiga As NTSBarButtonItem
  Public WithEvents tlbStampaEtichetteFinale As NTSBarMenuItem
  Public WithEvents tlbDatiContabiliSintetici As NTSBarButtonItem
  Public WithEvents tlbMnuFile As NTSBarSubItem
  Public WithEvents tlbNoteRiga As NTSBarMenuItem
  ''' <summary>
  ''' The grid and its view are separate WithEvents fields, so handlers can bind to grid events and
  ''' view events independently.
  ''' </summary>
  Public WithEvents grRighe As NTSGrid
  Public WithEvents grvRighe As NTSGridView
  ''' <summary>
  ''' If a WithEvents field is assigned a new object, Handles clauses detach from the old object and
  ''' attach to the new one. Renaming a field breaks every Handles clause that refers to it.
  ''' </summary>
  Public WithEvents ec_riga As NTSGridColumn
  Public WithEvents ec_matric As NTSGridColumn
  Public WithEvents ec_codart As NTSGridColumn
  Public WithEvents ec_descr As NTSGridColumn
  Public WithEvents ec_desint As NTSGridColumn
  Public WithEvents ec_unmis As NTSGridColumn
  Public WithEvents ec_colli As NTSGridColumn
  Public WithEvents ec_ump As NTSGridColumn
  Public WithEvents ec_quant As NTSGridColumn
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
  ''' <summary>
  ''' The xxo_ columns are separate fields from the ec_ columns of similar name, so each one needs
  ''' its own handlers.
  ''' </summary>
  Public WithEvents xxo_magaz As NTSGridColumn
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
  Public WithEvents ec_contocontr As NTSGridColumn
  Public WithEvents xxo_contocon As NTSGridColumn
  Public WithEvents ec_codclie As NTSGridColumn
  Public WithEvents xxo_codclie As NTSGridColumn
  Public WithEvents ec_misura1 As NTSGridColumn

End Class
