Option Strict Off
Option Explicit On

''' <summary>062 (FRM__GESF): the name the caller proposes (the file to save).</summary>
Partial Public Class CLE__PATB
  Public strIn As String = ""
End Class
