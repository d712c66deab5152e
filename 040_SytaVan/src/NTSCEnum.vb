Option Strict Off
Option Explicit On

''' <summary>The program's shared enumerations.</summary>
Public Class NTSCEnum
  ''' <summary>The tables whose codes a grid column or a field looks up (its zoom, NTSZOOM.ZoomDiTabe); 0 is none. TIPTCORNT: the retail promotions (tabrepr), as the other fields of rel_codrepr pass it.</summary>
  Public Enum MenuTabelle
    TIPTCORNT = 342
  End Enum
End Class
