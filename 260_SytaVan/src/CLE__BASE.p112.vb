''' <summary>What the table entities (112 CLEMGCAUM) override on CLE__BASE: a new row, and undoing one row.</summary>
Partial Public Class CLE__BASE

  ''' <summary>Adds a new row, with the column defaults, to the entity's table.</summary>
  Public Overridable Sub Nuovo()
    dsShared.Tables(strNomeTabella).Rows.Add(dsShared.Tables(strNomeTabella).NewRow)
    bHasChanges = True
  End Sub

  ''' <summary>Drops the unsaved edits of row nRow of those that strFilter selects, in the order the window shows them.</summary>
  Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    ' the row at nRow of the table's view (the window's list, its filter and sort), else of one with strFilter and that sort;
    ' a new row the grid dropped before it was added leaves none there to restore
    Dim dv As DataView = dsShared.Tables(strNomeTabella).DefaultView
    If NTSCStr(dv.RowFilter) <> NTSCStr(strFilter) Then dv = New DataView(dsShared.Tables(strNomeTabella), strFilter, dv.Sort, DataViewRowState.CurrentRows)
    If nRow >= 0 AndAlso nRow < dv.Count Then dv(nRow).Row.RejectChanges()
    bHasChanges = False
    Return True
  End Function
End Class
