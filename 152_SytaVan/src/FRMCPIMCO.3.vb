' Adds three grid column fields, declared WithEvents so their events can be handled, to this
' partial form class.
Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

    Public WithEvents ca_conssel As NTSGridColumn
    Public WithEvents ca_consmis As NTSGridColumn
    Public WithEvents ca_livello As NTSGridColumn

End Class
