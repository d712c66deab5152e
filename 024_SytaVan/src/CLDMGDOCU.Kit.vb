Option Strict Off
Option Explicit On

''' <summary>What 500 CLEMGDOCU reads of a kit article through the document data class.</summary>
Partial Public Class CLDMGDOCU

  ''' <summary>The components of kit article strCodart (artkit, in row order), as 367 CLDCRGSOF reads them.</summary>
  Public Overridable Function GetArticoFigliKit(ByVal strDitta As String, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM artkit WHERE codditt = @p0 AND ak_codart = @p1 ORDER BY ak_riga", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
    Return True
  End Function
End Class
