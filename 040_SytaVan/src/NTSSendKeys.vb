Option Strict Off
Option Explicit On

''' <summary>
''' Keystrokes sent to the window that has the focus (hWnd 0) through SendKeys; used by CLE__GESC
''' (041) and the document forms (141).
''' </summary>
Public NotInheritable Class NTSSendKeys
  Public Shared Sub SendWait(ByVal hWnd As Integer, ByVal strKeys As String)
    System.Windows.Forms.SendKeys.SendWait(strKeys)
  End Sub

  Public Shared Sub Send(ByVal hWnd As Integer, ByVal strKeys As String)
    System.Windows.Forms.SendKeys.Send(strKeys)
  End Sub
End Class
