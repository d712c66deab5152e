Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' The program runs on a handheld terminal (palmare). Here it runs only as the desktop client
  ''' (as IsBis), so the handheld layouts and shortened texts are not used.
  ''' </summary>
  Public Shared Function IsPalmare() As Boolean
    Return False
  End Function
End Class
