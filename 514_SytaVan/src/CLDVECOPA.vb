Option Strict Off
Option Explicit On

''' <summary>
''' Data of a customer's particular conditions on an article: its special price (listini with list
''' 0, for the account, destination, currency, phase, processing and product type) and its
''' discounts (sconti for the account and destination), valid from a date.
''' </summary>
Public Class CLDVECOPA
  Inherits CLD__BASE

  Private Const strWhereListino As String = " WHERE codditt = @p0 AND lc_listino = 0 AND lc_conto = @p1 AND lc_coddest = @p2 AND lc_codart = @p3" &
                                            " AND lc_fase = @p4 AND lc_codvalu = @p5 AND lc_codlavo = @p6 AND lc_codtpro = @p7"
  Private Const strWhereSconti As String = " WHERE codditt = @p0 AND so_conto = @p1 AND so_coddest = @p2 AND so_codart = @p3" &
                                           " AND so_fase = @p4 AND so_codtpro = @p5 AND so_clscan = 0 AND so_clscar = 0"

  ''' <summary>The customer's special price rows for the key (the latest valid from first).</summary>
  Public Overridable Function LeggiPrezzoCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String,
                                                 ByVal nFase As Integer, ByVal nValuta As Integer, ByVal nCodlavo As Integer, ByVal nCodtpro As Integer) As DataTable
    Dim strSQL As String = "SELECT * FROM listini" & strWhereListino & " ORDER BY lc_datagg DESC"
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lConto, lCoddest, strCodart, nFase, nValuta, nCodlavo, nCodtpro)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Writes the customer's special price valid from dtDatagg: the row of that key and date is
  ''' changed, else a new one is added (valid to the end of 2099, for any quantity).
  ''' </summary>
  Public Overridable Function ScriviPrezzoCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String,
                                                  ByVal nFase As Integer, ByVal nValuta As Integer, ByVal nCodlavo As Integer, ByVal nCodtpro As Integer,
                                                  ByVal dtDatagg As Date, ByVal dPrezzo As Decimal, ByVal strNetto As String, ByVal nPerqta As Integer,
                                                  ByVal strUnmis As String) As Boolean
    Dim strSQL As String = "UPDATE listini SET lc_prezzo = @p8, lc_netto = @p9, lc_perqta = @p10, lc_unmis = @p11, lc_ultagg = @p12" &
                           strWhereListino & " AND lc_datagg = @p13"
    Try
      Dim n As Integer = ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lConto, lCoddest, strCodart, nFase, nValuta, nCodlavo, nCodtpro,
                                    dPrezzo, strNetto, nPerqta, strUnmis, Now, dtDatagg.Date)
      If n > 0 Then Return True
      Dim lProgr As Integer = NTSCInt(OpenRecordsetPar("SELECT MAX(lc_progr) FROM listini WHERE codditt = @p0", DBTIPO.DBAZI, strDitta).Rows(0)(0)) + 1
      strSQL = "INSERT INTO listini (codditt, lc_listino, lc_conto, lc_coddest, lc_codart, lc_fase, lc_codvalu, lc_codlavo, lc_codtpro, lc_datagg," &
               " lc_datscad, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_unmis, lc_tipo, lc_note, lc_codcas, lc_progr, lc_ultagg)" &
               " VALUES (@p0, 0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, 0, 999999999, @p10, @p11, @p12, @p13, ' ', ' ', ' ', @p14, @p15)"
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lConto, lCoddest, strCodart, nFase, nValuta, nCodlavo, nCodtpro, dtDatagg.Date,
                 New Date(2099, 12, 31), dPrezzo, strNetto, nPerqta, strUnmis, lProgr, Now)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The customer's discount rows for the key (the latest valid from first).</summary>
  Public Overridable Function LeggiScontiCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String,
                                                 ByVal nFase As Integer, ByVal nCodtpro As Integer) As DataTable
    Dim strSQL As String = "SELECT * FROM sconti" & strWhereSconti & " ORDER BY so_datagg DESC"
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lConto, lCoddest, strCodart, nFase, nCodtpro)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Writes the customer's six discounts valid from dtDatagg: the row of that key and date is changed, else one is added.</summary>
  Public Overridable Function ScriviScontiCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String,
                                                  ByVal nFase As Integer, ByVal nCodtpro As Integer, ByVal dtDatagg As Date, ByVal arSconti() As Decimal,
                                                  ByVal strUnmis As String) As Boolean
    Dim strSQL As String = "UPDATE sconti SET so_scont1 = @p6, so_scont2 = @p7, so_scont3 = @p8, so_scont4 = @p9, so_scont5 = @p10, so_scont6 = @p11," &
                           " so_ultagg = @p12" & strWhereSconti & " AND so_datagg = @p13"
    Try
      Dim n As Integer = ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lConto, lCoddest, strCodart, nFase, nCodtpro, arSconti(0), arSconti(1), arSconti(2),
                                    arSconti(3), arSconti(4), arSconti(5), Now, dtDatagg.Date)
      If n > 0 Then Return True
      strSQL = "INSERT INTO sconti (codditt, so_conto, so_coddest, so_codart, so_fase, so_codtpro, so_clscan, so_clscar, so_scont1, so_scont2, so_scont3," &
               " so_scont4, so_scont5, so_scont6, so_datagg, so_datscad, so_daquant, so_aquant, so_unmis, so_ultagg)" &
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0, 0, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, 0, 999999999, @p14, @p15)"
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lConto, lCoddest, strCodart, nFase, nCodtpro, arSconti(0), arSconti(1), arSconti(2), arSconti(3),
                 arSconti(4), arSconti(5), dtDatagg.Date, New Date(2099, 12, 31), strUnmis, Now)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
