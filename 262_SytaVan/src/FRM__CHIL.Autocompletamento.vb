''' <summary>
''' Autocompletion of a code field (part 121): the rows of strTabName (ANAGRA_CLI, ARTICO, TABCIVA ...) whose description
''' holds strDescr, with the code in tb_cod and the description in tb_desc, as CLD__MENU.GetDataAutocompletamento reads
''' them through the procedure's table configuration. Screens override it to point a field at another table.
''' </summary>
Partial Public Class FRM__CHIL
  Public Overridable Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, _
                                                          ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
    If dsOut Is Nothing Then dsOut = New DataSet
    Return oMenu.oCldMenu.GetDataAutocompletamento(DittaCorrente, strTabName, strDescr, IsCrmUser, GctlChild, dsOut)
  End Function
End Class
