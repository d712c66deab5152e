''' <summary>What the table entities (112 CLEMGCAUM) override on CLE__BASE: a new row, and undoing one row.</summary>
Partial Public Class CLE__BASE

  ''' <summary>Adds a new row, with the column defaults, to the entity's table.</summary>
  Public Overridable Sub Nuovo()
    dsShared.Tables(strNomeTabella).Rows.Add(dsShared.Tables(strNomeTabella).NewRow)
    bHasChanges = True
  End Sub

  ''' <summary>Drops the unsaved edits of row nRow of those that strFilter selects.</summary>
  Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    ' the row at nRow among those strFilter picks; a new row the grid dropped before it was added leaves none there to restore
    Dim arrRighe() As DataRow = dsShared.Tables(strNomeTabella).Select(strFilter)
    If nRow >= 0 AndAlso nRow < arrRighe.Length Then arrRighe(nRow).RejectChanges()
    bHasChanges = False
    Return True
  End Function
End Class
