Partial Class FRMREIMPE
    Inherits SytaVan.FRM__CHIL
    
    Public WithEvents tm_codpaga As SytaVan.NTSGridColumn
    
    Public WithEvents xxa_codpaga As SytaVan.NTSGridColumn
    
    Public WithEvents xxa_coddest As SytaVan.NTSGridColumn
    
    Public WithEvents tm_vistato As SytaVan.NTSGridColumn
    
    Public WithEvents tm_annotco As SytaVan.NTSGridColumn
    
    Public WithEvents tm_codstag As SytaVan.NTSGridColumn
    
    Public WithEvents xxa_codstag As SytaVan.NTSGridColumn
    
    Public WithEvents td_scorpo As SytaVan.NTSGridColumn
    
    Public WithEvents xx_scorpo As SytaVan.NTSGridColumn
    
    Public WithEvents cmdDaFile As SytaVan.NTSButton
    
    Public WithEvents opComande As SytaVan.NTSRadioButton
    
    Public WithEvents grComm As SytaVan.NTSGrid
    
    Public WithEvents grvComm As SytaVan.NTSGridView
    
    Public WithEvents xxt_sel As SytaVan.NTSGridColumn
    
    Public WithEvents tc_conto As SytaVan.NTSGridColumn
    
    Public WithEvents xxt_conto As SytaVan.NTSGridColumn
    
    Public WithEvents tc_datcom As SytaVan.NTSGridColumn
    
    Public WithEvents tc_codrepc As SytaVan.NTSGridColumn
    
    Public WithEvents tc_numcom As SytaVan.NTSGridColumn
    
    Public WithEvents tc_andescr1 As SytaVan.NTSGridColumn
    
    Public WithEvents tc_andescr2 As SytaVan.NTSGridColumn
End Class
