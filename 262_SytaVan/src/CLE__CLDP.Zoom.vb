Option Strict Off
Option Explicit On

Partial Public Class CLE__CLDP
  ''' <summary>What a zoom window (FRM__HLTB ...) gives back to its caller: the code picked, "" when none was.</summary>
  Public strOut As String = ""
  ''' <summary>The site (tabstab) a caller works on: the site zoom (ZOOMTABSTAB) opens on it.</summary>
  Public nCodStab As Integer = 0
End Class
