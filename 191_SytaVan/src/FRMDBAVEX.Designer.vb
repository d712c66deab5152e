Partial Class FRMDBAVEX
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edCentro As SytaVan.SOLNONEXTextBoxStr
    Public WithEvents lbCentro As SytaVan.SOLNONEXLabel
    Public WithEvents fmAzione As SytaVan.SOLNONEXGroupBox
    Public WithEvents opAzione3 As SytaVan.SOLNONEXRadioButton
    Public WithEvents opAzione2 As SytaVan.SOLNONEXRadioButton
    Public WithEvents opAzione1 As SytaVan.SOLNONEXRadioButton
    Public WithEvents opAzione0 As SytaVan.SOLNONEXRadioButton
    Public WithEvents ckModicaMat As SytaVan.SOLNONEXCheckBox
    Public WithEvents ckASaldo As SytaVan.SOLNONEXCheckBox
    Public WithEvents lbRiparti As SytaVan.SOLNONEXLabel
    Public WithEvents lbCausSosp As SytaVan.SOLNONEXLabel
    Public WithEvents cbCausSosp As SytaVan.SOLNONEXComboBox
    Public WithEvents cmdSospese As SytaVan.SOLNONEXButton
    Public WithEvents cmdBloccaRefresh As SytaVan.SOLNONEXButton


    ' -------------------------------------------------------
    Public WithEvents tlbCambiaSupporto As SytaVan.SOLNONEXBarMenuItem
    '06/11/2007 ASSEGNAZIONE SUPPORTO
    Public WithEvents tlbVisVersato As SytaVan.SOLNONEXBarMenuItem
    Public WithEvents tlbApriVeboll As SytaVan.SOLNONEXBarMenuItem
    Public WithEvents tlbApriOrgsor As SytaVan.SOLNONEXBarMenuItem
    Public WithEvents tlbAvvioMultiplo As SytaVan.SOLNONEXBarButtonItem
    ' --------------------------------------------------------

    Public WithEvents lce_modmat As SytaVan.SOLNONEXGridColumn
    Public WithEvents lce_causosp As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_causosp As SytaVan.SOLNONEXGridColumn
    Public WithEvents lce_codcopesup As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_codcopesup As SytaVan.SOLNONEXGridColumn
    Public WithEvents lce_progrgrup As SytaVan.SOLNONEXGridColumn
End Class
