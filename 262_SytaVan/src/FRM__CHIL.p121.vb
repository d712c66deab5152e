''' <summary>
''' Autocompletion of a text box on a table (part 121): the rows of strTabName, of the current
''' company, whose description (the table's first column named *des*) starts with strDescr. Screens
''' override it to point the box at another table.
''' </summary>
Partial Public Class FRM__CHIL
  Public Overridable Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, _
                                                          ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
    If Not System.Text.RegularExpressions.Regex.IsMatch(strTabName, "^[A-Za-z_][A-Za-z0-9_]*$") Then Return False
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT * FROM " & strTabName.ToLower & " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI)
    Dim strCol As String = ""
    For Each dc As DataColumn In dtt.Columns
      If dc.ColumnName.ToLower.Contains("des") AndAlso dc.DataType Is GetType(String) Then strCol = dc.ColumnName : Exit For
    Next
    If strCol = "" OrElse Not dtt.Columns.Contains("codditt") Then Return False
    dtt = oCld.OpenRecordsetPar("SELECT * FROM " & strTabName.ToLower & " WHERE codditt = @p0 AND UPPER(" & strCol & ") LIKE @p1 ORDER BY " & strCol, _
                                CLE__APP.DBTIPO.DBAZI, DittaCorrente, strDescr.ToUpper & "%")
    dtt.TableName = strTabName.ToUpper
    dsOut = New DataSet
    dsOut.Tables.Add(dtt)
    Return True
  End Function
End Class
