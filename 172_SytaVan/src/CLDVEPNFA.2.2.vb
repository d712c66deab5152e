''' <summary>
''' Declaration of the class inheriting CLD__BASE; its members come from the partial declaration.
''' </summary>
Public Class CLDVEPNFA
  Inherits CLD__BASE

End Class
