Option Strict Off
Option Explicit On

' Members of FRMVEBOLL that its pieces use.
Partial Public Class FRMVEBOLL
  ''' <summary>The row numbers (ec_riga) of the rows copied by the last copy of rows, for the paste.</summary>
  Public lListRigheCopiate As List(Of Integer) = Nothing
  Protected strCaptionBase As String = ""

  ''' <summary>The window's title: its own, the site (stabilimento) when one is chosen, and the company (CLE__MENU.SetCaptionDitt).</summary>
  Public Overridable Sub SetCaption()
    If strCaptionBase = "" Then strCaptionBase = Me.Text.Split(New String() {" - "}, StringSplitOptions.None)(0)
    Dim strCapt As String = strCaptionBase
    If oCleBoll IsNot Nothing AndAlso oCleBoll.dtoGestStab IsNot Nothing AndAlso oCleBoll.dtoGestStab.nCodStab <> 0 Then
      strCapt &= " [" & oCleBoll.dtoGestStab.nCodStab & "]"
    End If
    Me.Text = oMenu.SetCaptionDitt(DittaCorrente, strCapt)
  End Sub
End Class
