Option Strict Off
Option Explicit On

Partial Public Class FRM__CHIL
  ''' <summary>
  ''' Applies again the VISIBLE and ENABLE rules of the grid columns (what a window switched on or off goes back to what the
  ''' rules say), grid by grid through GctlSetConfigGrid_P, which a window overrides to add its own.
  ''' </summary>
  Public Overridable Sub GctlSetConfigGrid()
    For Each grv As NTSGridView In GctlGriglie(Me)
      GctlSetConfigGrid_P(grv, False)
    Next
  End Sub

  ''' <summary>The views of the grids under ctlParent.</summary>
  Private Function GctlGriglie(ByVal ctlParent As Control) As List(Of NTSGridView)
    Dim lst As New List(Of NTSGridView)
    For Each ctl As Control In ctlParent.Controls
      If TypeOf ctl Is NTSGrid AndAlso DirectCast(ctl, NTSGrid).NTSGridView IsNot Nothing Then lst.Add(DirectCast(ctl, NTSGrid).NTSGridView)
      If ctl.HasChildren Then lst.AddRange(GctlGriglie(ctl))
    Next
    Return lst
  End Function
End Class
