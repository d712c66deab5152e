Imports SytaVan.CLN__STD
Imports SytaVan.CLA__USR
Imports SytaVan.CLA__FRWK
Imports SytaVan.CLN__CZOO
Imports SytaVan.CLE__BASE
Imports SytaVan.CLV__FRWK
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__BASN
Imports SytaVan.BEPMAVUT
Imports SytaVan.CLE__APP

Partial Public Class FRMPMAVUT
    Inherits FRM__CHIL

#Region " NTSGridColumn "
#End Region

#Region " NTSTextBoxStr "
#End Region

End Class
