' The base of the program's windows (FRM__CHIL) and of the zoom.
Imports System.Drawing

''' <summary>
''' A window centred on its parent (CenterParent) opens whole inside the screen's working area, as Windows Forms places
''' it: Mono centres it without that limit, so a window larger than a parent near the screen's edge opened at negative
''' positions, its title and first columns out of reach.
''' </summary>
Public Class NTSForm
  Inherits Form

  Protected Overrides Sub OnCreateControl()
    MyBase.OnCreateControl()
    If Not TopLevel OrElse StartPosition <> FormStartPosition.CenterParent Then Return
    Dim rc As Rectangle = Screen.FromControl(Me).WorkingArea
    Location = New Point(Math.Max(rc.Left, Math.Min(Left, rc.Right - Width)), Math.Max(rc.Top, Math.Min(Top, rc.Bottom - Height)))
  End Sub
End Class
