''' <summary>
''' The data class of the common library (BDLBMENU) that the business classes and the product
''' configurator create beside their own data class (CLECRMAIM in 233 through NTSIstanziaDll,
''' CLDCPCONP in 016 as oCldComm). What they call on it here is CLD__BASE's Init.
''' </summary>
Public Class CLDLBMENU
    Inherits CLD__BASE

End Class
