Option Strict Off
Option Explicit On

''' <summary>
''' The new contract's defaults as the database holds them (137's Nuovo: a contract of one year,
''' billed by year, not by instalments, in force and principal): each column of strTabella that has a
''' default in the database's catalog takes it, after the base's empty/zero ones.
''' </summary>
Partial Public Class CLDCSGSCO
  Public Overrides Function SetTableDefaultValueFromDB(ByVal strTabella As String, ByVal ds As DataSet) As Boolean
    If Not MyBase.SetTableDefaultValueFromDB(strTabella, ds) Then Return False
    Dim dtt As DataTable = ds.Tables(strTabella)
    Dim dttDef As DataTable = OpenRecordsetPar("SELECT column_name, column_default FROM information_schema.columns " &
                                               "WHERE table_name = @p0 AND column_default IS NOT NULL", CLE__APP.DBTIPO.DBAZI, strTabella.ToLower)
    For Each dtrDef As DataRow In dttDef.Rows
      Dim dc As DataColumn = dtt.Columns(NTSCStr(dtrDef!column_name))
      If dc Is Nothing Then Continue For
      Dim strDef As String = NTSCStr(dtrDef!column_default).Trim
      Do While strDef.StartsWith("(") AndAlso strDef.EndsWith(")")
        strDef = strDef.Substring(1, strDef.Length - 2).Trim
      Loop
      If strDef.Contains("::") Then strDef = strDef.Substring(0, strDef.IndexOf("::"))
      If strDef.StartsWith("'") AndAlso strDef.EndsWith("'") AndAlso strDef.Length >= 2 Then
        strDef = strDef.Substring(1, strDef.Length - 2).Replace("''", "'")
      ElseIf strDef.Contains("(") Then
        Continue For ' a function (the time of the insert and the like): no fixed value
      End If
      Try
        dc.DefaultValue = Convert.ChangeType(strDef, dc.DataType, Globalization.CultureInfo.InvariantCulture)
      Catch ex As FormatException
      End Try
    Next
    Return True
  End Function
End Class
