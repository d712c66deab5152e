Option Strict Off
Option Explicit On

''' <summary>What CLELBMENU reads for the fee documents (part 181, CLEPABOLL) through its data class.</summary>
Partial Public Class CLDLBMENU

  ''' <summary>The payment terms set for account lConto with document type nTipobf (clitipb), no row when none.</summary>
  Public Overridable Function LeggiClitipb(ByVal strDitta As String, ByVal lConto As Integer, ByVal nTipobf As Integer) As DataTable
    Return OpenRecordsetPar("SELECT ctp_codpaga FROM clitipb WHERE codditt = @p0 AND ctp_conto = @p1 AND ctp_codtpbf = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, nTipobf)
  End Function

  ''' <summary>The price list of account lConto (an_listino) and of its delivery address nCoddest (dd_listino, null when there is none).</summary>
  Public Overridable Function LeggiListinoContoDest(ByVal strDitta As String, ByVal lConto As Integer, ByVal nCoddest As Integer) As DataTable
    Return OpenRecordsetPar("SELECT anagra.an_listino, destdiv.dd_listino FROM anagra LEFT JOIN destdiv ON anagra.codditt = destdiv.codditt" &
                            " AND anagra.an_conto = destdiv.dd_conto AND destdiv.dd_coddest = @p2 WHERE anagra.codditt = @p0 AND anagra.an_conto = @p1",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lConto, nCoddest)
  End Function
End Class
