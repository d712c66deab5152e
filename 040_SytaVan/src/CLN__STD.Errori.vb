Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>The error text of ex, as GestError with no object and no log (the form the contract entity, 137, calls).</summary>
  Public Shared Function GestError(ByVal ex As Exception) As String
    Return GestError(ex, Nothing)
  End Function
End Class
