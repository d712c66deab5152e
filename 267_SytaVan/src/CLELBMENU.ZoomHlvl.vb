Option Strict Off
Option Explicit On

''' <summary>What the extended filters (088 NTSXXFILT) call on the common entity: the zoom of a field.</summary>
Partial Public Class CLELBMENU

  ''' <summary>
  ''' The zoom that lists the values of field strCampo ("table.field", or "db.table.field"): the
  ''' table's own zoom (ZOOM + table) when the field is the table's code, the one that zoom gives
  ''' back; else ZOOMHLVL, the list of the field's values. "" when the name has no table or field.
  ''' </summary>
  Public Overridable Function TrovaNomeZoomHlvl(ByVal strCampo As String) As String
    Dim arParti() As String = If(strCampo, "").Trim.Split("."c)
    If arParti.Length < 2 Then Return ""
    Dim strTab As String = arParti(arParti.Length - 2).Trim.ToLower
    Dim strNome As String = arParti(arParti.Length - 1).Trim.ToLower
    If strTab = "" OrElse strNome = "" Then Return ""
    Try
      Dim dtt As DataTable = oCldLbme.OpenRecordset("SELECT * FROM " & strTab & " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI)
      For Each c As DataColumn In dtt.Columns
        If c.ColumnName.ToLower = "codditt" Then Continue For
        If c.ColumnName.ToLower = strNome Then Return "ZOOM" & strTab.ToUpper
        Exit For
      Next
    Catch ex As Exception
      ' a table that isn't there has no zoom of its own
    End Try
    Return "ZOOMHLVL"
  End Function
End Class
