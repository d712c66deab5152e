Partial Class FRMREARTI
    Inherits FRM__CHIL

    Public WithEvents lc_unmis As SytaVan.NTSGridColumn
    Public WithEvents lc_daquant As SytaVan.NTSGridColumn
    Public WithEvents lc_aquant As SytaVan.NTSGridColumn
    Public WithEvents lc_datscad As SytaVan.NTSGridColumn
    Public WithEvents xx_colors As SytaVan.NTSGridColumn
    Public WithEvents xx_colorl As SytaVan.NTSGridColumn
    Public WithEvents lbEc_tctaglia As SytaVan.NTSLabel
    Public WithEvents pnTastierino As SytaVan.NTSPanel
    Public WithEvents xx_descr As SytaVan.NTSGridColumn
    Public WithEvents pnAll As SytaVan.NTSPanel
End Class
