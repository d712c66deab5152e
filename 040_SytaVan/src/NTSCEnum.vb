Option Strict Off
Option Explicit On

''' <summary>The program's shared enumerations.</summary>
Public Class NTSCEnum
  ''' <summary>The tables whose codes a grid column or a field looks up (its zoom); 0 is none.</summary>
  Public Enum MenuTabelle
    TIPTCORNT = 1
  End Enum
End Class
