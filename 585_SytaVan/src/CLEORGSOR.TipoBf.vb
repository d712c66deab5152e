Option Strict Off
Option Explicit On

''' <summary>
''' What the e-commerce import (198 CLEECIMPO) needs of the orders entity: an order's B/F type
''' brings the warehouse of its stock movements (tabtpbf.tb_tmagazz) onto the head when the head
''' has none yet; the import then checks et_magaz before it adds the rows.
''' </summary>
Partial Public Class CLEORGSOR
  Public Overridable Function AfterColUpdate_TESTA_et_tipobf(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    If NTSCInt(e.ProposedValue) = 0 OrElse Not e.Row.Table.Columns.Contains("et_magaz") OrElse NTSCInt(e.Row!et_magaz) <> 0 Then Return True
    Dim dtt As DataTable = Nothing
    If ocldBase.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABTPBF", "N", dttOut:=dtt) AndAlso dtt IsNot Nothing AndAlso dtt.Rows.Count > 0 Then
      e.Row!et_magaz = NTSCInt(dtt.Rows(0)!tb_tmagazz)
    End If
    Return True
  End Function
End Class
