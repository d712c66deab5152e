Option Strict Off
Option Explicit On

''' <summary>What the orders' duplication (CLEORGSOR.DuplicaDoc) reads: the account the new order goes to.</summary>
Partial Public Class CLDORGSOR
  ''' <summary>Account lConto of strDitta (an_conto, an_tipo, an_descr1, an_blocco): no row when it isn't there.</summary>
  Public Overridable Function GetContoOrdine(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
    Return OpenRecordsetPar("SELECT an_conto, an_tipo, an_descr1, an_blocco FROM anagra WHERE codditt = @p0 AND an_conto = @p1",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
  End Function
End Class
