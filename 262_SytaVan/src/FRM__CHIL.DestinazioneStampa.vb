Option Strict Off
Option Explicit On

Partial Public Class FRM__CHIL
  ''' <summary>Where a print goes, as CLE__MENU.ReportPEInit takes it: 0 the screen, 1 the printer.</summary>
  Public Enum REPORT__DEST
    DESTWIN = 0
    DESTSTA = 1
  End Enum
End Class
