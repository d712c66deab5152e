Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLD__SOTC

  ''' <summary>
  ''' True when the accounts of company strDitta linked to chart account lPcconto (anagra.an_pcconto)
  ''' can be deleted: none of them has journal lines (prinot) or instalments (scaden). Otherwise
  ''' strMsg names the first account that is in use.
  ''' </summary>
  Public Overridable Function IsAnagDeletable(ByVal strDitta As String, ByVal lPcconto As Integer, ByRef strMsg As String) As Boolean
    Dim ssql As String = ""
    Dim dtt As New DataTable

    Try
      strMsg = ""
      ssql = "SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_pcconto = @p1" & _
             " AND (EXISTS (SELECT pn_conto FROM prinot WHERE prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto)" & _
             " OR EXISTS (SELECT sc_conto FROM scaden WHERE scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto))"
      dtt = OpenRecordsetPar(ssql, CLE__APP.DBTIPO.DBAZI, strDitta, lPcconto)
      If dtt.Rows.Count > 0 Then
        strMsg = NTSCStr(dtt.Rows(0)("an_conto"))
        Return False
      End If
      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError, "", False))
    Finally
      dtt.Clear()
      dtt.Dispose()
    End Try
  End Function

End Class
