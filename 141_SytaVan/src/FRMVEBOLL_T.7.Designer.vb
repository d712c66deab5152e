Partial Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Public WithEvents tlbOrdinaRigheRiga As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheCodiceArticolo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheDescrizione As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheCommessa As SytaVan.NTSBarButtonItem

    Public WithEvents lbXx_totquant As NTSLabel
    Public WithEvents tlbEmail As NTSBarButtonItem
    Public WithEvents tlbCambioDitta As NTSBarMenuItem
    Public WithEvents tlbSalvanuovo As NTSBarMenuItem
    Public WithEvents tlbRiapriDopoSalva As NTSBarMenuItem
    Public WithEvents xx_sel As NTSGridColumn
    Public WithEvents tlbImport As NTSBarButtonItem
    Public WithEvents tlbExport As NTSBarButtonItem

    '+--------------------------------------------+
    '|   VARIABILI utilizzate Codice DIVISA       |
    '+--------------------------------------------+
    Public WithEvents lbXx_codcli As SytaVan.NTSLabel
    Public WithEvents edEt_codcli As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codcli As SytaVan.NTSLabel

    Public WithEvents lbXx_coddivi As SytaVan.NTSLabel
    Public WithEvents edEt_coddivi As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_coddivi As SytaVan.NTSLabel

    Public WithEvents ec_coddivi As NTSGridColumn
    Public WithEvents xxo_coddivi As NTSGridColumn
    '+--------------------------------------------+
    '|   VARIABILI utilizzate nei Bottoni         |
    '+--------------------------------------------+

    Public WithEvents tlbSelectDeselect As NTSBarButtonItem
    Public WithEvents tlbDaLista As NTSBarButtonItem
    Public WithEvents tlbRiordinarighe As NTSBarMenuItem
    Public WithEvents edEt_paepag As NTSTextBoxStr
    Public WithEvents lbEt_paepag As NTSLabel
    Public WithEvents edEt_codmodi As NTSTextBoxStr
    Public WithEvents edEt_coderog As NTSTextBoxStr
    Public WithEvents lbXx_codmodi As NTSLabel
    Public WithEvents lbEt_codmodi As NTSLabel
    Public WithEvents lbXx_coderog As NTSLabel
    Public WithEvents lbEt_coderog As NTSLabel
    Public WithEvents lbEt_intra As NTSLabel
    Public WithEvents cbEt_intra As NTSComboBox
    Public WithEvents lbEt_protrif As SytaVan.NTSLabel
    Public WithEvents lbEt_sezdogrif As SytaVan.NTSLabel
    Public WithEvents edEt_sez3rif As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_protrif As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_sezdogrif As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_meserif As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_trimrif As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_annorif As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_annorif As SytaVan.NTSLabel
    Public WithEvents lbEt_sez3rif As SytaVan.NTSLabel

    Public WithEvents cbEt_intrarettif As SytaVan.NTSComboBox
    Public WithEvents lbEt_intrarettif As SytaVan.NTSLabel
    Public WithEvents tlbInsRigheDaFigliDB As NTSBarMenuItem

    Public WithEvents edEt_resto As NTSTextBoxNum
    Public WithEvents lbEt_pagato2 As SytaVan.NTSLabel
    Public WithEvents edEt_pagato2 As NTSTextBoxNum
    Public WithEvents lbResto As SytaVan.NTSLabel
    Public WithEvents lbDoc As NTSLabel

    Public WithEvents cmdDatiTesta4 As NTSButton
    Public WithEvents cmdDatiTesta3 As NTSButton
    Public WithEvents cmdDatiTesta2 As NTSButton
    Public WithEvents cmdDatiTesta1 As NTSButton
    Public WithEvents pnDatiTesta1 As NTSPanel
    Public WithEvents pnDatiTesta2 As NTSPanel

End Class
