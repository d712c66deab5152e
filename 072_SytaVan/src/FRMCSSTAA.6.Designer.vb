Partial Class FRMCSSTAA
    Inherits FRM__CHIL

    Public WithEvents lbNnc_Opabit As SytaVan.NTSLabel
    Public WithEvents edNnc_Opabit As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codcenaNnc As SytaVan.NTSLabel
    Public WithEvents lbNnc_Codcena As SytaVan.NTSLabel
    Public WithEvents edNnc_Codcena As SytaVan.NTSTextBoxNum

    Public WithEvents lbNnc_Datascanini As SytaVan.NTSLabel
    Public WithEvents lbNnc_Datascanfin As SytaVan.NTSLabel
    Public WithEvents edNnc_Datascanfin As SytaVan.NTSTextBoxData
    Public WithEvents edNnc_Datascanini As SytaVan.NTSTextBoxData
    Public WithEvents lbNnc_Datadec1ini As SytaVan.NTSLabel
    Public WithEvents lbNnc_Datadec1fin As SytaVan.NTSLabel
    Public WithEvents edNnc_Datadec1fin As SytaVan.NTSTextBoxData

    Public WithEvents edNnc_Datadec1ini As SytaVan.NTSTextBoxData

    Public WithEvents fmStatuts3 As SytaVan.NTSGroupBox

    Public WithEvents ckNnc_Status5 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Status3 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Status4 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Status2 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Status1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Status0 As SytaVan.NTSCheckBox

    Public WithEvents fmTipoContratto As SytaVan.NTSGroupBox

    Public WithEvents ckNnc_Tipocon2 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Tipocon1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Tipocon0 As SytaVan.NTSCheckBox

    Public WithEvents fmRinnovo As SytaVan.NTSGroupBox
    Public WithEvents ckRinnovi As SytaVan.NTSCheckBox

    Public WithEvents fmStatuts4 As SytaVan.NTSGroupBox
    Public WithEvents ckNnr_Statusp1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnr_Statusp0 As SytaVan.NTSCheckBox

    Public WithEvents fmSelezionaPeriodo As SytaVan.NTSGroupBox
    Public WithEvents fmPeriodoFatturazione As SytaVan.NTSGroupBox
    Public WithEvents ckNnr_Periodfc2 As SytaVan.NTSCheckBox
    Public WithEvents ckNnr_Periodfc1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnr_Periodfc0 As SytaVan.NTSCheckBox
    Public WithEvents lbNnr_Annocorr As SytaVan.NTSLabel
    Public WithEvents lbNnr_Percorr As SytaVan.NTSLabel
    Public WithEvents edNnr_Annocorr As SytaVan.NTSTextBoxNum
    Public WithEvents edNnr_Percorr As SytaVan.NTSTextBoxNum

    Public WithEvents ckNnr_SelezionaPeriodo As SytaVan.NTSCheckBox

    Public WithEvents lbNnr_Codcage2 As SytaVan.NTSLabel
    Public WithEvents lbNnr_Codcage As SytaVan.NTSLabel
    Public WithEvents edNnr_Codcage2 As SytaVan.NTSTextBoxNum
    Public WithEvents edNnr_Codcage As SytaVan.NTSTextBoxNum

    Public WithEvents ckNnr_Periodfc5 As SytaVan.NTSCheckBox
    Public WithEvents ckNnr_Periodfc4 As SytaVan.NTSCheckBox
    Public WithEvents ckNnr_Periodfc3 As SytaVan.NTSCheckBox
    Public WithEvents lbXx_codcage2 As SytaVan.NTSLabel
    Public WithEvents lbXx_codcage As SytaVan.NTSLabel
    Public WithEvents fmDataScadenza As SytaVan.NTSGroupBox
    Public WithEvents edNnr_Datascadfin As SytaVan.NTSTextBoxData
    Public WithEvents ckNnr_Datascad As SytaVan.NTSCheckBox
    Public WithEvents lbNnr_Datascadfin As SytaVan.NTSLabel
    Public WithEvents lbNnr_Datascadini As SytaVan.NTSLabel
    Public WithEvents edNnr_Datascadini As SytaVan.NTSTextBoxData

    Public WithEvents fmDataDecorrenza As SytaVan.NTSGroupBox
    Public WithEvents edNnr_Datadecfin As SytaVan.NTSTextBoxData
    Public WithEvents ckNnr_Datadec As SytaVan.NTSCheckBox
    Public WithEvents lbNnr_Datadecfin As SytaVan.NTSLabel
    Public WithEvents lbNnr_Datadecini As SytaVan.NTSLabel
    Public WithEvents edNnr_Datadecini As SytaVan.NTSTextBoxData
    Public WithEvents fmTipoContratto2 As SytaVan.NTSGroupBox

    Public WithEvents ckNnc_Assnol1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Assnol0 As SytaVan.NTSCheckBox

    Public WithEvents fmTipoSoggetto As SytaVan.NTSGroupBox

    Public WithEvents ckNnc_Clifor1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Clifor0 As SytaVan.NTSCheckBox
    Public WithEvents fmFlag2 As SytaVan.NTSGroupBox
    Public WithEvents ckNnc_Flag21 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Flag20 As SytaVan.NTSCheckBox
    Public WithEvents fmFlag1 As SytaVan.NTSGroupBox
End Class
