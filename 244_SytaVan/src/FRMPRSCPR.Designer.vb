Partial Class FRMPRSCPR
    Inherits SytaVan.FRM__CHIL

End Class
