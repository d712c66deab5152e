Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' Renames the table dtt from strTabOrig to strTabDest and its columns starting with
  ''' strPrefOrig to start with strPrefDest instead (tm_conto becomes et_conto); the others keep
  ''' their names. False when dtt is not the table strTabOrig.
  ''' </summary>
  Public Shared Function CambiaPrefissoCampiDatatable(ByRef dtt As DataTable, ByVal strTabOrig As String, ByVal strTabDest As String,
                                                      ByVal strPrefOrig As String, ByVal strPrefDest As String) As Boolean
    If dtt Is Nothing OrElse Not String.Equals(dtt.TableName, strTabOrig, StringComparison.OrdinalIgnoreCase) Then Return False
    dtt.TableName = strTabDest
    If strPrefOrig <> strPrefDest Then
      For Each dc As DataColumn In dtt.Columns
        If dc.ColumnName.StartsWith(strPrefOrig, StringComparison.OrdinalIgnoreCase) Then dc.ColumnName = strPrefDest & dc.ColumnName.Substring(strPrefOrig.Length)
      Next
    End If
    Return True
  End Function
End Class
