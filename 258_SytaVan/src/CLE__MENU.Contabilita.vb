' Members of CLE__MENU that the point of sale (part 201) calls: they hand on to CLD__MENU.
Partial Public Class CLE__MENU

  ''' <summary>The accounting year (tabesco) that holds dtData into nEscomp; False when none does.</summary>
  Public Overridable Function EscompFromDate(ByVal strDitta As String, ByVal dtData As Date, ByRef nEscomp As Integer, ByVal dbConn As Object) As Boolean
    Return oCldMenu.EscompFromDate(strDitta, dtData, nEscomp, CType(dbConn, System.Data.Common.DbConnection))
  End Function

  ''' <summary>The account of a new customer (strTipo C) or supplier (F) of the ledger given by nConto (its mastro), as CLD__MENU.AggiungiMastroCF.</summary>
  Public Overridable Function AggiungiMastroCF(ByVal strDitta As String, ByVal strTipo As String, ByVal nConto As Integer) As Integer
    Return oCldMenu.AggiungiMastroCF(strDitta, strTipo, nConto)
  End Function
End Class
