Option Strict Off
Option Explicit On

Partial Public Class CLE__CLDP
  ''' <summary>The kind and description of what is handed (141 CLEVEBOLL: the type of the project rows to add).</summary>
  Public strTipo As String = ""
  Public strDescr As String = ""
End Class
