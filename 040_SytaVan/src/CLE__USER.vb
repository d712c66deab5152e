Option Strict Off
Option Explicit On

''' <summary>The operator logged in.</summary>
<Serializable()> Public Class CLE__USER
  Public Nome As String = ""
  Public Pwd As String = ""
  Public Gruppo As String = ""
  Public CodLingua As String = ""
  Public Lingua As Integer = 0
  Public SocialUser As String = ""
  Public NetOnly As Boolean = False
End Class
