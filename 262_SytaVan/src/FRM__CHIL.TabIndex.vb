''' <summary>What 097 FRMCGAUTO calls on FRM__CHIL: the tab order put back in screen order after controls were shown or hidden.</summary>
Partial Public Class FRM__CHIL
  ''' <summary>
  ''' Numbers the TabIndex of the children of ctlParent (and of theirs) in reading order: by row
  ''' (top), then by column (left).
  ''' </summary>
  Public Overridable Sub NTSCorreggiTabIndex(ByVal ctlParent As Control)
    Dim lst As New List(Of Control)
    For Each c As Control In ctlParent.Controls
      lst.Add(c)
    Next
    lst.Sort(Function(x As Control, y As Control) If(x.Top <> y.Top, x.Top.CompareTo(y.Top), x.Left.CompareTo(y.Left)))
    For i As Integer = 0 To lst.Count - 1
      lst(i).TabIndex = i
      If lst(i).Controls.Count > 0 Then NTSCorreggiTabIndex(lst(i))
    Next
  End Sub
End Class
