' Declares, as public WithEvents fields, the controls of a form derived from FRM__CHIL: two named
' buttons plus cmdReso, a string text box, two numeric boxes, three labels and a long run of grid
' columns. WithEvents lets methods elsewhere in this partial class handle these controls' events
' through Handles clauses. Because the fields are Public, code outside the form can reach them
' too. Each field starts as Nothing until some code assigns a control instance, and only then do
' any Handles-clause handlers begin receiving events.
Partial Public Class FRMREGSRE
    Inherits FRM__CHIL
  ''' <summary>
  ''' Assigning a new instance to any WithEvents field detaches Handles-clause handlers from the old
  ''' control and attaches them to the new one, so swapping a control keeps its handlers wired.
  ''' </summary>
  Public WithEvents cmdSubtotale As NTSButton
  Public WithEvents cmdDifetto As NTSButton
  Public WithEvents edCodart As NTSTextBoxStr
  Public WithEvents lbArticolo As NTSLabel
  ''' <summary>
  ''' The labels are declared WithEvents too, so their events can be handled the same way as those
  ''' of the editable controls.
  ''' </summary>
  Public WithEvents lbSconto As NTSLabel
  Public WithEvents lbQuant As NTSLabel
  ''' <summary>
  ''' edSconto and edQuant share the NTSTextBoxNum type, unlike edCodart, so one handler can serve
  ''' both through a single Handles clause that lists each box's event.
  ''' </summary>
  Public WithEvents edSconto As NTSTextBoxNum
  Public WithEvents edQuant As NTSTextBoxNum
  Public WithEvents cmdReso As NTSButton
  ''' <summary>
  ''' Each grid column has its own field, so code can address a column directly by name instead of
  ''' searching the grid's column collection.
  ''' </summary>
  Public WithEvents ec_riga As SytaVan.NTSGridColumn
  Public WithEvents ec_magaz As SytaVan.NTSGridColumn
  Public WithEvents ec_magaz2 As SytaVan.NTSGridColumn
  Public WithEvents ec_causale As SytaVan.NTSGridColumn
  Public WithEvents ec_causale2 As SytaVan.NTSGridColumn
  Public WithEvents ec_codart As SytaVan.NTSGridColumn
  Public WithEvents ec_unmis As SytaVan.NTSGridColumn
  Public WithEvents ec_descr As SytaVan.NTSGridColumn
  Public WithEvents ec_colli As SytaVan.NTSGridColumn
  Public WithEvents ec_quant As SytaVan.NTSGridColumn
  Public WithEvents ec_prezzo As SytaVan.NTSGridColumn
  Public WithEvents ec_scont1 As SytaVan.NTSGridColumn
  Public WithEvents ec_scont2 As SytaVan.NTSGridColumn
  Public WithEvents ec_scont3 As SytaVan.NTSGridColumn
  Public WithEvents ec_codiva As SytaVan.NTSGridColumn
  Public WithEvents ec_preziva As SytaVan.NTSGridColumn
  Public WithEvents ec_controp As SytaVan.NTSGridColumn
  Public WithEvents ec_provv As SytaVan.NTSGridColumn
  Public WithEvents ec_flstat As SytaVan.NTSGridColumn
  Public WithEvents ec_ortipo As SytaVan.NTSGridColumn
  Public WithEvents ec_oranno As SytaVan.NTSGridColumn
  Public WithEvents ec_orserie As SytaVan.NTSGridColumn
  Public WithEvents ec_ornum As SytaVan.NTSGridColumn
  Public WithEvents ec_orriga As SytaVan.NTSGridColumn
  Public WithEvents ec_matric As SytaVan.NTSGridColumn
  Public WithEvents ec_nmatric As SytaVan.NTSGridColumn
  Public WithEvents ec_stasino As SytaVan.NTSGridColumn
  Public WithEvents ec_prelist As SytaVan.NTSGridColumn
  Public WithEvents ec_codnomc As SytaVan.NTSGridColumn
  Public WithEvents ec_massakg As SytaVan.NTSGridColumn
  Public WithEvents ec_massaum2 As SytaVan.NTSGridColumn
  Public WithEvents ec_valstat As SytaVan.NTSGridColumn
  Public WithEvents ec_proorig As SytaVan.NTSGridColumn
  Public WithEvents ec_provv2 As SytaVan.NTSGridColumn
  Public WithEvents ec_percvst As SytaVan.NTSGridColumn
  Public WithEvents ec_codcfam As SytaVan.NTSGridColumn
  Public WithEvents ec_commeca As SytaVan.NTSGridColumn
  Public WithEvents ec_subcommeca As SytaVan.NTSGridColumn
  Public WithEvents ec_valore As SytaVan.NTSGridColumn
  Public WithEvents ec_qtadisimp As SytaVan.NTSGridColumn
  Public WithEvents ec_coldisimp As SytaVan.NTSGridColumn
  Public WithEvents ec_valdisimp As SytaVan.NTSGridColumn
  ''' <summary>
  ''' xxo_lottox breaks the ec_ naming pattern but is declared the same way, so it takes handlers
  ''' and public access like the other columns.
  ''' </summary>
  Public WithEvents xxo_lottox As SytaVan.NTSGridColumn
  Public WithEvents ec_contocontr As SytaVan.NTSGridColumn
  Public WithEvents ec_codcena As SytaVan.NTSGridColumn
  Public WithEvents ec_desint As SytaVan.NTSGridColumn
  Public WithEvents ec_vprovv As SytaVan.NTSGridColumn
  Public WithEvents ec_vprovv2 As SytaVan.NTSGridColumn
  Public WithEvents ec_ump As SytaVan.NTSGridColumn
  Public WithEvents ec_note As SytaVan.NTSGridColumn
  Public WithEvents ec_codclie As SytaVan.NTSGridColumn
  Public WithEvents ec_misura1 As SytaVan.NTSGridColumn
  Public WithEvents ec_misura2 As SytaVan.NTSGridColumn
  Public WithEvents ec_misura3 As SytaVan.NTSGridColumn
  Public WithEvents ec_perqta As SytaVan.NTSGridColumn
  Public WithEvents ec_flkit As SytaVan.NTSGridColumn
  Public WithEvents ec_ktriga As SytaVan.NTSGridColumn
  Public WithEvents ec_datini As SytaVan.NTSGridColumn
  Public WithEvents ec_datfin As SytaVan.NTSGridColumn
  Public WithEvents ec_scont4 As SytaVan.NTSGridColumn
  Public WithEvents ec_scont5 As SytaVan.NTSGridColumn
  Public WithEvents ec_scont6 As SytaVan.NTSGridColumn
  Public WithEvents ec_flprznet As SytaVan.NTSGridColumn
  Public WithEvents ec_umprz As SytaVan.NTSGridColumn
  Public WithEvents ec_qtap As SytaVan.NTSGridColumn
  Public WithEvents ec_przp As SytaVan.NTSGridColumn
  Public WithEvents ec_przpiva As SytaVan.NTSGridColumn
  Public WithEvents ec_fase As SytaVan.NTSGridColumn
  Public WithEvents ec_ubicaz As SytaVan.NTSGridColumn
  ''' <summary>
  ''' As Public fields rather than properties, these columns can be read or reassigned by any code
  ''' holding the form, and reassigning one rebinds its Handles handlers.
  ''' </summary>
  Public WithEvents ec_tctaglia As SytaVan.NTSGridColumn
End Class
