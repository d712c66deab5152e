Option Strict Off
Option Explicit On

Partial Public Class FRM__CHIL
  ''' <summary>Applies again the VISIBLE and ENABLE rules of the grid columns (what a window switched on or off goes back to what the rules say).</summary>
  Public Overridable Sub GctlSetConfigGrid()
    If dttGctl Is Nothing Then Return
    For Each r As DataRow In RegoleValide()
      If NTSCStr(r("ui_gridcol")).Trim = "" Then Continue For
      Dim o As Object = GctlOggetto(NTSCStr(r("ui_ctrlname")).Trim, NTSCStr(r("ui_gridcol")).Trim)
      If o Is Nothing Then Continue For
      Select Case NTSCStr(r("ui_nomprop")).Trim.ToUpper
        Case "VISIBLE"
          o.Visible = GctlBool(NTSCStr(r("ui_valprop")))
        Case "ENABLE"
          o.Enabled = GctlBool(NTSCStr(r("ui_valprop")))
      End Select
    Next
  End Sub
End Class
