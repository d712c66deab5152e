Imports DevExpress.XtraBars

Partial Public Class FRMMGPEAC_F
    Inherits SytaVan.FRM__CHIL

End Class
