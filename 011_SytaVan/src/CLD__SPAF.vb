Imports SytaVan.CLN__STD
Imports SytaVan.CLDataTypesFactory.__DataTypes


Partial Public Class CLD__SPAF
    Inherits CLD__BASE

End Class
