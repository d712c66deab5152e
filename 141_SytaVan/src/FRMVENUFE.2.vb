' Declares the control fields of the form FRMVENUFE, which derives from FRM__CHIL. The fields
' cover grid columns grouped by the prefixes xx_, mm_, ri_ and tm_, along with toolbar and menu
' items, a button, three splitters, a panel and a memo box. Each field starts as Nothing, so no
' Handles clause fires and any member access throws a NullReferenceException until an instance is
' assigned. Declaring a field places no control on the form, so layout, column order and grid
' membership are decided wherever the instances are created and added.
Partial Public Class FRMVENUFE
  Inherits FRM__CHIL


  ''' <summary>
  ''' WithEvents lets methods in other parts of this partial class attach to these controls with
  ''' Handles clauses. Assigning a new instance to one of these fields moves those handlers to the
  ''' new instance, and setting it to Nothing detaches them. Renaming a field breaks every Handles
  ''' clause that names it. Because the fields are Public, code outside the form can also reach
  ''' them.
  ''' </summary>
  Public WithEvents tlbVisCastelletto As SytaVan.NTSBarMenuItem
  ''' <summary>
  ''' The order of these declarations has no effect at run time, and xx_ columns also appear further
  ''' down, apart from this block.
  ''' </summary>
  Public WithEvents xx_fetipopr As SytaVan.NTSGridColumn
  Public WithEvents xx_feprzun As SytaVan.NTSGridColumn
  Public WithEvents xx_fetipork As SytaVan.NTSGridColumn
  Public WithEvents xx_feanno As SytaVan.NTSGridColumn
  Public WithEvents xx_feserie As SytaVan.NTSGridColumn
  Public WithEvents xx_fenumdoc As SytaVan.NTSGridColumn
  Public WithEvents mm_codart As SytaVan.NTSGridColumn
  Public WithEvents mm_desart As SytaVan.NTSGridColumn
  Public WithEvents mm_ump As SytaVan.NTSGridColumn
  Public WithEvents mm_quant As SytaVan.NTSGridColumn
  Public WithEvents mm_prezzo As SytaVan.NTSGridColumn
  Public WithEvents mm_prztot As SytaVan.NTSGridColumn
  Public WithEvents mm_codiva As SytaVan.NTSGridColumn
  ''' <summary>
  ''' xx_codiva and mm_codiva share a suffix but are separate fields, so events raised by one never
  ''' reach handlers written for the other.
  ''' </summary>
  Public WithEvents xx_codiva As SytaVan.NTSGridColumn
  Public WithEvents xx_aliq As SytaVan.NTSGridColumn
  Public WithEvents mm_scont1 As SytaVan.NTSGridColumn
  Public WithEvents mm_scont2 As SytaVan.NTSGridColumn
  Public WithEvents mm_scont3 As SytaVan.NTSGridColumn
  Public WithEvents mm_scont4 As SytaVan.NTSGridColumn
  Public WithEvents mm_scont5 As SytaVan.NTSGridColumn
  Public WithEvents mm_scont6 As SytaVan.NTSGridColumn
  Public WithEvents mm_stasino As SytaVan.NTSGridColumn
  Public WithEvents mm_ortipo As SytaVan.NTSGridColumn
  Public WithEvents mm_oranno As SytaVan.NTSGridColumn
  Public WithEvents mm_orserie As SytaVan.NTSGridColumn
  Public WithEvents mm_ornum As SytaVan.NTSGridColumn
  Public WithEvents mm_orriga As SytaVan.NTSGridColumn
  ''' <summary>
  ''' The ri_ and tm_ columns repeat suffixes such as aliq, imponib and iva, so a handler must name
  ''' the exact prefixed field it means.
  ''' </summary>
  Public WithEvents ri_codivabus As SytaVan.NTSGridColumn
  Public WithEvents ri_aliq As SytaVan.NTSGridColumn
  Public WithEvents ri_natura As SytaVan.NTSGridColumn
  Public WithEvents ri_imponib As SytaVan.NTSGridColumn
  Public WithEvents ri_iva As SytaVan.NTSGridColumn
  Public WithEvents ri_esigib As SytaVan.NTSGridColumn
  Public WithEvents tm_codiva As SytaVan.NTSGridColumn
  Public WithEvents xx_desciva As SytaVan.NTSGridColumn
  Public WithEvents tm_aliq As SytaVan.NTSGridColumn
  Public WithEvents tm_imponib As SytaVan.NTSGridColumn
  Public WithEvents tm_iva As SytaVan.NTSGridColumn
  ''' <summary>
  ''' cmdProsegui is the only NTSButton field declared here.
  ''' </summary>
  Public WithEvents cmdProsegui As SytaVan.NTSButton
  Public WithEvents xx_feidcoll As SytaVan.NTSGridColumn
  Public WithEvents mm_riga As SytaVan.NTSGridColumn
  Public WithEvents xx_idcoll As SytaVan.NTSGridColumn
  ''' <summary>
  ''' Toolbar entries use two types, NTSBarMenuItem and NTSBarButtonItem, so changing a field's type
  ''' can leave its Handles clauses naming events whose signatures no longer match.
  ''' </summary>
  Public WithEvents tlbCancellaCollegamento As SytaVan.NTSBarMenuItem
  Public WithEvents tlbCancellaRiga As SytaVan.NTSBarButtonItem
  Public WithEvents tlbAutocollegaOrdini As SytaVan.NTSBarMenuItem
  Public WithEvents tlbInserisciRigaOrdine As SytaVan.NTSBarMenuItem
  Public WithEvents tlbInserisciOrdini As SytaVan.NTSBarMenuItem
  Public WithEvents tlbCancellaTuttiCollegamenti As SytaVan.NTSBarMenuItem
  ''' <summary>
  ''' With spSplitterTesta, declared last, these make up the three NTSSplitter fields.
  ''' </summary>
  Public WithEvents spSplitterH As SytaVan.NTSSplitter
  Public WithEvents spSplitterIva As SytaVan.NTSSplitter
  ''' <summary>
  ''' These mm_ columns are declared apart from the earlier mm_ block, but the prefix, not the
  ''' position, is shared.
  ''' </summary>
  Public WithEvents mm_salcon As SytaVan.NTSGridColumn
  Public WithEvents mm_fase As SytaVan.NTSGridColumn
  Public WithEvents xx_fedesfase As SytaVan.NTSGridColumn
  Public WithEvents xx_fecomm As SytaVan.NTSGridColumn
  Public WithEvents xx_felotto As SytaVan.NTSGridColumn
  Public WithEvents xx_felottox As SytaVan.NTSGridColumn
  Public WithEvents xx_feubic As SytaVan.NTSGridColumn
  Public WithEvents xx_fedescomm As SytaVan.NTSGridColumn
  Public WithEvents xx_fedeslotto As SytaVan.NTSGridColumn
  Public WithEvents xx_fedesubic As SytaVan.NTSGridColumn
  Public WithEvents xx_fefase As SytaVan.NTSGridColumn
  Public WithEvents xx_femagaz As SytaVan.NTSGridColumn
  Public WithEvents xx_fedesmagaz As SytaVan.NTSGridColumn
  Public WithEvents xx_selriga As SytaVan.NTSGridColumn
  ''' <summary>
  ''' tlbSelTutto and tlbDeselTutto are button items, unlike the menu items above.
  ''' </summary>
  Public WithEvents tlbSelTutto As SytaVan.NTSBarButtonItem
  Public WithEvents tlbDeselTutto As SytaVan.NTSBarButtonItem
  Public WithEvents pnRight As SytaVan.NTSPanel
  ''' <summary>
  ''' edFedatiOrd is the only NTSMemoBox field in this part of the form.
  ''' </summary>
  Public WithEvents edFedatiOrd As SytaVan.NTSMemoBox
  Public WithEvents spSplitterTesta As SytaVan.NTSSplitter


End Class
