''' <summary>What the table entities (112 CLEMGCAUM) override on CLE__BASE: a new row, and undoing one row.</summary>
Partial Public Class CLE__BASE

  ''' <summary>The row the last Nuovo started and its values then: while nothing changes it, it is no change and no row of the table.</summary>
  Protected dtrNuova As DataRow = Nothing
  Protected aValoriNuova As Object() = Nothing

  ''' <summary>Adds a new row, with the column defaults, to the entity's table; none while the one the last Nuovo started is untouched.</summary>
  Public Overridable Sub Nuovo()
    If NuovaIntatta Then Exit Sub
    dsShared.Tables(strNomeTabella).Rows.Add(dsShared.Tables(strNomeTabella).NewRow)
    SegnaNuova(dsShared.Tables(strNomeTabella))
    bHasChanges = True
  End Sub

  ''' <summary>The last row of dtt is the one Nuovo started.</summary>
  Protected Sub SegnaNuova(ByVal dtt As DataTable)
    dtrNuova = dtt.Rows(dtt.Rows.Count - 1)
    aValoriNuova = dtrNuova.ItemArray
  End Sub

  ''' <summary>Whether the row the last Nuovo started is still new with nothing typed or set in it.</summary>
  Public ReadOnly Property NuovaIntatta() As Boolean
    Get
      Return NTSRigaNuovaIntatta(dtrNuova, aValoriNuova)
    End Get
  End Property

  ''' <summary>An untouched new row leaves the table before the checks and the write.</summary>
  Protected Sub TogliNuovaIntatta()
    If NuovaIntatta Then dtrNuova.Delete()
  End Sub

  ''' <summary>Drops the unsaved edits of row nRow of those that strFilter selects, in the order the window shows them.</summary>
  Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    ' the row at nRow of the table's view (the window's list, its filter and sort), else of one with strFilter and that sort;
    ' a new row the grid dropped before it was added leaves none there to restore
    Dim dv As DataView = dsShared.Tables(strNomeTabella).DefaultView
    If dv.RowFilter <> strFilter Then dv = New DataView(dsShared.Tables(strNomeTabella), strFilter, dv.Sort, DataViewRowState.CurrentRows)
    If nRow >= 0 AndAlso nRow < dv.Count Then dv(nRow).Row.RejectChanges()
    bHasChanges = False
    Return True
  End Function
End Class
