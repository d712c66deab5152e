' The handler NTSXXFLDO.DisegnaFlusso joins to a node's MouseDown.
Partial Public Class NTSXXFLDO
  ''' <summary>Keeps where the left button went down on the picture: Nodo_PcImage_MouseMove moves the node by the pointer's distance from it.</summary>
  Overridable Sub Nodo_PcImage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    If e.Button = Windows.Forms.MouseButtons.Left Then ptOrigin = New Point(e.X, e.Y)
  End Sub
End Class
