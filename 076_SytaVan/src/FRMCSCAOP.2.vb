Imports BenUtility
Imports BasicFramework
Imports NTSCore

Partial Public Class FRMCSCAOP
    Inherits FRM__CHIL

End Class
