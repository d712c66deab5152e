Imports SytaVan.CLN__STD
Partial Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    'NOTA: Il codice che segue è richiesto da Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo usando l'editor del codice.

    Public WithEvents tlbCopiaRiga As SOLNONEXBarMenuItem
    ''' <summary>
    ''' These toolbar items are declared WithEvents, so any Handles clause in this class binds to
    ''' whatever instance the field holds. Assigning a new object to one of these fields detaches
    ''' the handlers from the old item and attaches them to the new one. Setting a field to Nothing
    ''' leaves its handlers unattached.
    ''' </summary>
    Public WithEvents tlbIncollaRiga As SOLNONEXBarMenuItem
    Public WithEvents tlbSeleziona As SOLNONEXBarSubItem
    Public WithEvents tlbSelezDaTerm As SOLNONEXBarMenuItem
    Public WithEvents tlbSelezArtAcc As SOLNONEXBarMenuItem
    Public WithEvents tlbSelezArtSucc As SOLNONEXBarMenuItem
    Public WithEvents tlbImpCollegati As SOLNONEXBarMenuItem
    Public WithEvents tlbLavCollegate As SOLNONEXBarMenuItem
    Public WithEvents tlbApriDB As SOLNONEXBarMenuItem
    Public WithEvents tlbDettQtaDate As SOLNONEXBarMenuItem
    Public WithEvents tlbPrecMov As SOLNONEXBarMenuItem
    Public WithEvents tlbPrecOrd As SOLNONEXBarMenuItem
    Public WithEvents tlbVisDispComm As SOLNONEXBarMenuItem
    Public WithEvents tlbVisDispVariante As SOLNONEXBarMenuItem
    Public WithEvents tlbGenNumComm As SOLNONEXBarMenuItem
    Public WithEvents tlbRicalcolaListini As SOLNONEXBarMenuItem
    Public WithEvents tlbSalvaCondPart As SOLNONEXBarMenuItem
    Public WithEvents tlbVisDettTCO As SOLNONEXBarMenuItem
    Public WithEvents tlbInsRiga As SOLNONEXBarMenuItem
    Public WithEvents tlbNavigazDoc As SOLNONEXBarMenuItem
    Public WithEvents ckEt_flstam As SytaVan.SOLNONEXCheckBox
    Public WithEvents lbEt_controp As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_controp As SytaVan.SOLNONEXLabel

    Public WithEvents lbEt_codattp As SytaVan.SOLNONEXLabel
    Public WithEvents lbEt_codattpLabel As SytaVan.SOLNONEXLabel
    Public WithEvents lbEt_codchiaLabel As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_codcfam As SytaVan.SOLNONEXLabel
    Public WithEvents edEt_codcfam As SytaVan.SOLNONEXTextBoxStr
    Public WithEvents lbEt_codcfam As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_contfatt As SytaVan.SOLNONEXLabel
    Public WithEvents edEt_contfatt As SytaVan.SOLNONEXTextBoxNum
    Public WithEvents lbEt_contfatt As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_codstag As SytaVan.SOLNONEXLabel

    Public WithEvents pnTCO As SytaVan.SOLNONEXPanel
    Public WithEvents ec_oqtipo As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_oqriga As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_oqsalcon As SytaVan.SOLNONEXGridColumn
    Public WithEvents xxo_codtpro As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_datini As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_datfin As SytaVan.SOLNONEXGridColumn
    ''' <summary>
    ''' The seven quantity columns are declared as a numbered series. Keep the two-digit suffixes
    ''' when adding or removing one.
    ''' </summary>
    Public WithEvents ec_quant01 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant02 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant03 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant04 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant05 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant06 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ec_quant07 As SytaVan.SOLNONEXGridColumn


#End Region

End Class
