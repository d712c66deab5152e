Option Strict Off
Option Explicit On

Partial Public Class FRM__CHIL
  ''' <summary>The help topic of the window, as its designer sets it ("*": the window's own).</summary>
  Public Property HelpContext As String = ""
End Class
