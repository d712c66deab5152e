Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' True in a 64-bit process (where 32-bit providers such as Jet 4.0 cannot load). IntPtr.Size
  ''' reflects the running process, so a 32-bit process on 64-bit Windows reports False.
  ''' </summary>
  Public Shared Function IsWin64Bit() As Boolean
    Return IntPtr.Size <> 4
  End Function
End Class
