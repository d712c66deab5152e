Option Strict Off
Option Explicit On

''' <summary>078 (FRM__IMPO): the skin of the window, which its designer sets (kept, the stand-in draws none).</summary>
Partial Public Class FRM__CHIL
  Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
End Class
