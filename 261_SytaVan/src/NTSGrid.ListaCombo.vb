Option Strict Off
Option Explicit On

''' <summary>
''' 194 (NTSXXLIST): the list of a grid view that shows the values a combo cell can take for the
''' focused row (liListCmb): the form binds it (DataSource) and shows it; an item picked (double
''' click or Enter) goes into the focused cell and the list hides.
''' </summary>
Partial Public Class NTSGridView
  Private liListCmb_P As NTSListCmb = Nothing

  Public ReadOnly Property liListCmb() As NTSListCmb
    Get
      If liListCmb_P Is Nothing Then
        liListCmb_P = New NTSListCmb(Me)
        If Me.GridControl IsNot Nothing Then
          liListCmb_P.Visible = False
          Me.GridControl.Controls.Add(liListCmb_P)
          liListCmb_P.BringToFront()
        End If
      End If
      Return liListCmb_P
    End Get
  End Property
End Class

Public Class NTSListCmb
  Inherits ListBox

  Private ReadOnly oView As NTSGridView

  Public Sub New(ByVal view As NTSGridView)
    oView = view
    Me.Size = New Size(120, 100)
    Me.Location = New Point(0, 20)
  End Sub

  Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
    Dim dtt As DataTable = Nothing
    If TypeOf DataSource Is DataTable Then dtt = DirectCast(DataSource, DataTable)
    If TypeOf DataSource Is BindingSource AndAlso TypeOf DirectCast(DataSource, BindingSource).DataSource Is DataTable Then dtt = DirectCast(DirectCast(DataSource, BindingSource).DataSource, DataTable)
    If dtt IsNot Nothing AndAlso dtt.Columns.Count > 0 Then
      DisplayMember = dtt.Columns(0).ColumnName
      ValueMember = dtt.Columns(0).ColumnName
    End If
    MyBase.OnDataSourceChanged(e)
  End Sub

  Private Sub Scegli()
    If SelectedValue IsNot Nothing Then oView.SetFocusedValue(SelectedValue)
    Visible = False
  End Sub

  Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
    MyBase.OnDoubleClick(e)
    Scegli()
  End Sub

  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    MyBase.OnKeyDown(e)
    If e.KeyCode = Keys.Enter Then Scegli()
    If e.KeyCode = Keys.Escape Then Visible = False
  End Sub
End Class
