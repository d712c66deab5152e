#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CPL
Imports System.Data.SqlClient
Imports SytaVan.CLS__CPL
#End Region

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

#Region "Dichiarazione Variabili"

#End Region

End Class
