Partial Public Class CLE__BASE
  ''' <summary>The state of a screen with nothing open yet (152 FRMCPIMCO's Stato).</summary>
  Public Const TSTNUOVO As Integer = 0
End Class
