Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>A new line in the text of messages (059 FRM__IMPD builds its questions with it).</summary>
  Public Const sNL As String = vbCrLf
End Class
