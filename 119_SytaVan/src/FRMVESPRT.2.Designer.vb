Partial Class FRMVESPRT
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edSt_basecs7 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSt_basecs6Label As SytaVan.NTSLabel
    Public WithEvents edSt_basecs6 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSt_basecs5Label As SytaVan.NTSLabel
    Public WithEvents edSt_basecs5 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSt_basecs4Label As SytaVan.NTSLabel
    Public WithEvents edSt_basecs4 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSt_basecs3Label As SytaVan.NTSLabel
    Public WithEvents edSt_basecs3 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSt_basecs2Label As SytaVan.NTSLabel
    Public WithEvents edSt_basecs2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSt_basecs1Label As SytaVan.NTSLabel
    Public WithEvents edSt_basecs1 As SytaVan.NTSTextBoxNum
    Public WithEvents edSt_fissocs As SytaVan.NTSTextBoxNum
    Public WithEvents edSt_minimocs As SytaVan.NTSTextBoxNum
End Class
