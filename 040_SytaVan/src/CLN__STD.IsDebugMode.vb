Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>True when the program runs under a debugger.</summary>
  Public Shared Function IsDebugMode() As Boolean
    Return Debugger.IsAttached
  End Function
End Class
