''' <summary>What the warehouse forms (085 FRMMGGSAD) call on the child form: the zoom filter and the big text box.</summary>
Partial Public Class FRM__CHIL

  ''' <summary>The next zoom opens filtered on strTesto (NTSZOOM.SetFastZoom), as Me.SetFastZoom.</summary>
  Public Overridable Sub SetFastZoom(ByVal strTesto As String, ByRef oParam As Object)
    NTSZOOM.SetFastZoom(strTesto, oParam)
  End Sub

  ''' <summary>
  ''' Shows strText in a large scrolling box titled strTitle and gives back its text: read only
  ''' when bReadOnly (a long message), else editable (a note), at most nMaxLen characters when
  ''' nMaxLen is above 0; bWordWrap wraps the lines, bTopMost keeps the box above the others.
  ''' In batch nothing is shown and strText comes back.
  ''' </summary>
  Public Overridable Function NTSBigBox(ByVal strText As String, ByVal strTitle As String, ByVal nMaxLen As Integer, _
                                        ByVal bWordWrap As Boolean, ByVal bReadOnly As Boolean, ByVal bTopMost As Boolean) As String
    If oApp IsNot Nothing AndAlso oApp.Batch Then Return strText
    Using frm As New BigMessageBoxForm(strText, strTitle, nMaxLen, bWordWrap, bReadOnly, bTopMost)
      If frm.ShowDialog() = DialogResult.OK AndAlso Not bReadOnly Then Return frm.txt.Text
    End Using
    Return strText
  End Function

  ''' <summary>The window of NTSBigBox: the text, and OK (with Cancel when it can be edited).</summary>
  Public Class BigMessageBoxForm
    Inherits Form
    Public txt As New TextBox

    Public Sub New(ByVal strText As String, ByVal strTitle As String, ByVal nMaxLen As Integer, ByVal bWordWrap As Boolean, ByVal bReadOnly As Boolean, ByVal bTopMost As Boolean)
      Text = strTitle
      Size = New Size(640, 420)
      StartPosition = FormStartPosition.CenterParent
      TopMost = bTopMost
      txt.Multiline = True
      txt.ScrollBars = ScrollBars.Both
      txt.WordWrap = bWordWrap
      txt.ReadOnly = bReadOnly
      If nMaxLen > 0 Then txt.MaxLength = nMaxLen
      txt.Text = If(strText, "").Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
      txt.Dock = DockStyle.Fill
      Dim pn As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
      Dim btOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
      pn.Controls.Add(btOk)
      If Not bReadOnly Then pn.Controls.Add(New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel})
      Controls.Add(txt)
      Controls.Add(pn)
      AcceptButton = btOk
    End Sub
  End Class
End Class
