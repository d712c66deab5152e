Option Strict Off
Option Explicit On

''' <summary>
''' The data of FRMRMGIUB (688) and its entity CLERMGIUB (690), the stock by location: the stock of lots by location (lotcpro) in the locations of a
''' warehouse (anaubic), as CLDRMPICK.TrovaEsistUbic reads it for one article.
''' </summary>
Public Class CLDRMGIUB
  Inherits CLD__BASE

  ''' <summary>
  ''' The stock of warehouse nMaga by location, article and lot (xx_ubicaz, xx_codart, xx_descr, xx_lotto, xx_esist; no
  ''' zero stock), in the locations that begin with strUbicaz (its trailing dashes left out; blank: all).
  ''' </summary>
  Public Overridable Function GiacenzaUbicazioni(ByVal strDitta As String, ByVal nMaga As Integer, ByVal strUbicaz As String, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = "SELECT lp_ubicaz AS xx_ubicaz, lp_codart AS xx_codart, ar_descr AS xx_descr, lp_lotto AS xx_lotto, SUM(lp_esist) AS xx_esist FROM lotcpro" &
      " INNER JOIN anaubic ON lotcpro.codditt = anaubic.codditt AND lp_ubicaz = au_ubicaz AND lp_magaz = au_magaz" &
      " LEFT JOIN artico ON lotcpro.codditt = artico.codditt AND lp_codart = ar_codart" &
      " WHERE lotcpro.codditt = @p0 AND lp_magaz = @p1 AND lp_ubicaz LIKE @p2" &
      " GROUP BY lp_ubicaz, lp_codart, ar_descr, lp_lotto HAVING SUM(lp_esist) <> 0 ORDER BY lp_ubicaz, lp_codart, lp_lotto"
    Try
      dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nMaga, NTSCStr(strUbicaz).Trim.TrimEnd("-"c) & "%")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
