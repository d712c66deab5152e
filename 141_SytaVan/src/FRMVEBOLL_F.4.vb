' Declares the form's grid columns, one label and its toolbar entries as Public WithEvents fields,
' with no methods. There are 66 SytaVan.NTSGridColumn fields, one NTSLabel, two NTSBarButtonItem
' buttons and five NTSBarMenuItem menu entries. Because each field is WithEvents, a method with a
' Handles clause naming the field is attached to whatever object the field currently holds.
' Assigning a new object moves those handlers to it and detaches them from the old one. The class
' inherits FRM__CHIL, so a reference to it can be used wherever that type is expected.
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    ''' <summary>
    ''' The grid column fields run from here through ec_ubicaz and xxo_codtagl in one list that
    ''' mixes ec_ and xxo_ prefixes. Several xxo_ fields follow an ec_ field with the same stem,
    ''' such as ec_magaz and xxo_magaz.
    ''' </summary>
    Public WithEvents ec_codart As SytaVan.NTSGridColumn
    Public WithEvents ec_descr As SytaVan.NTSGridColumn
    Public WithEvents ec_desint As SytaVan.NTSGridColumn
    Public WithEvents ec_unmis As SytaVan.NTSGridColumn
    Public WithEvents ec_colli As SytaVan.NTSGridColumn
    Public WithEvents ec_ump As SytaVan.NTSGridColumn
    Public WithEvents ec_quant As SytaVan.NTSGridColumn
    Public WithEvents ec_preziva As SytaVan.NTSGridColumn
    Public WithEvents ec_prezvalc As SytaVan.NTSGridColumn
    Public WithEvents ec_prezzo As SytaVan.NTSGridColumn
    Public WithEvents ec_scont1 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont2 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont3 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont4 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont5 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont6 As SytaVan.NTSGridColumn
    Public WithEvents ec_magaz As SytaVan.NTSGridColumn
    ''' <summary>
    ''' Each field is Nothing until a column object is assigned, and while it is Nothing no
    ''' Handles-based handler fires for it.
    ''' </summary>
    Public WithEvents xxo_magaz As SytaVan.NTSGridColumn
    Public WithEvents ec_ricimp As SytaVan.NTSGridColumn
    Public WithEvents ec_provv As SytaVan.NTSGridColumn
    Public WithEvents ec_vprovv As SytaVan.NTSGridColumn
    Public WithEvents ec_provv2 As SytaVan.NTSGridColumn
    Public WithEvents ec_vprovv2 As SytaVan.NTSGridColumn
    Public WithEvents ec_controp As SytaVan.NTSGridColumn
    Public WithEvents xxo_controp As SytaVan.NTSGridColumn
    Public WithEvents ec_codiva As SytaVan.NTSGridColumn
    Public WithEvents xxo_codiva As SytaVan.NTSGridColumn
    Public WithEvents ec_stasino As SytaVan.NTSGridColumn
    Public WithEvents ec_codcfam As SytaVan.NTSGridColumn
    Public WithEvents xxo_codcfam As SytaVan.NTSGridColumn
    Public WithEvents ec_commeca As SytaVan.NTSGridColumn
    Public WithEvents xxo_commeca As SytaVan.NTSGridColumn
    Public WithEvents ec_subcommeca As SytaVan.NTSGridColumn
    Public WithEvents xxo_lottox As SytaVan.NTSGridColumn
    Public WithEvents ec_codcena As SytaVan.NTSGridColumn
    Public WithEvents xxo_codcena As SytaVan.NTSGridColumn
    Public WithEvents ec_note As SytaVan.NTSGridColumn
    Public WithEvents ec_magaz2 As SytaVan.NTSGridColumn
    Public WithEvents xxo_magaz2 As SytaVan.NTSGridColumn
    Public WithEvents ec_valore As SytaVan.NTSGridColumn
    Public WithEvents ec_contocontr As SytaVan.NTSGridColumn
    Public WithEvents xxo_contocon As SytaVan.NTSGridColumn
    Public WithEvents ec_codclie As SytaVan.NTSGridColumn
    Public WithEvents xxo_codclie As SytaVan.NTSGridColumn
    Public WithEvents ec_misura1 As SytaVan.NTSGridColumn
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
    ''' <summary>
    ''' Being Public, this label can be read or replaced by any code holding a reference to the
    ''' form, and replacing it rewires its handlers.
    ''' </summary>
    Public WithEvents lbEt_acuradi As SytaVan.NTSLabel
    ''' <summary>
    ''' Both toolbar buttons are NTSBarButtonItem fields, while the entries declared after them are
    ''' NTSBarMenuItem fields.
    ''' </summary>
    Public WithEvents tlbSelRigheOrdini As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelOrdini As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' These five menu entries follow the same WithEvents rule, so their click handling attaches
    ''' only once an item object is assigned here.
    ''' </summary>
    Public WithEvents tlbModifNumDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRicalcolaColliQta As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImpostaFileTerm As SytaVan.NTSBarMenuItem
    Public WithEvents tlbNumerazioni As SytaVan.NTSBarMenuItem
    Public WithEvents tlbTabBolli As SytaVan.NTSBarMenuItem
End Class
