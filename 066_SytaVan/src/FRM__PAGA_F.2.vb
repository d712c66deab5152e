Partial Public Class FRM__PAGA_F
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

#End Region

End Class
