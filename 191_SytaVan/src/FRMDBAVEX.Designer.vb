Partial Class FRMDBAVEX
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edCentro As SytaVan.NTSTextBoxStr
    Public WithEvents lbCentro As SytaVan.NTSLabel
    Public WithEvents fmAzione As SytaVan.NTSGroupBox
    Public WithEvents opAzione3 As SytaVan.NTSRadioButton
    Public WithEvents opAzione2 As SytaVan.NTSRadioButton
    Public WithEvents opAzione1 As SytaVan.NTSRadioButton
    Public WithEvents opAzione0 As SytaVan.NTSRadioButton
    Public WithEvents ckModicaMat As SytaVan.NTSCheckBox
    Public WithEvents ckASaldo As SytaVan.NTSCheckBox
    Public WithEvents lbRiparti As SytaVan.NTSLabel
    Public WithEvents lbCausSosp As SytaVan.NTSLabel
    Public WithEvents cbCausSosp As SytaVan.NTSComboBox
    Public WithEvents cmdSospese As SytaVan.NTSButton
    Public WithEvents cmdBloccaRefresh As SytaVan.NTSButton


    ' -------------------------------------------------------
    Public WithEvents tlbCambiaSupporto As SytaVan.NTSBarMenuItem
    '06/11/2007 ASSEGNAZIONE SUPPORTO
    Public WithEvents tlbVisVersato As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriVeboll As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriOrgsor As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAvvioMultiplo As SytaVan.NTSBarButtonItem
    ' --------------------------------------------------------

    Public WithEvents lce_modmat As SytaVan.NTSGridColumn
    Public WithEvents lce_causosp As SytaVan.NTSGridColumn
    Public WithEvents xx_causosp As SytaVan.NTSGridColumn
    Public WithEvents lce_codcopesup As SytaVan.NTSGridColumn
    Public WithEvents xx_codcopesup As SytaVan.NTSGridColumn
    Public WithEvents lce_progrgrup As SytaVan.NTSGridColumn
End Class
