Option Strict Off
Option Explicit On

''' <summary>The framework's error: carries the text that CLN__STD.GestError built.</summary>
<Serializable()> Public Class NTSException
  Inherits Exception

  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal strMessage As String)
    MyBase.New(strMessage)
  End Sub
  Public Sub New(ByVal strMessage As String, ByVal inner As Exception)
    MyBase.New(strMessage, inner)
  End Sub
End Class
