Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' What the price recalculation entity CLEMGRCPR (427) reads and writes besides the list prices
''' above: the article, and a list price written for a date and a quantity band.
''' </summary>
Partial Public Class CLDMGRCPR

  ''' <summary>The article strCodart of the company (its markups, unit and quantity factor) in dttOut; False when there is none.</summary>
  Public Overridable Function LeggiArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean
    Try
      dttOut = OpenRecordsetPar("SELECT ar_codart, ar_descr, ar_unmis, ar_perqta, ar_flricmar, ar_ricar1, ar_ricar2 FROM artico" &
                                " WHERE codditt = @p0 AND ar_codart = @p1", DBTIPO.DBAZI, strDitta, strCodart)
      Return dttOut.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Writes price dPrezzo of list nListino (general: no customer, no processing, no product type)
  ''' for the article, currency, unit, phase and quantity band, in force from dtDatagg: the row of
  ''' that date is updated, else a new row is added (the earlier ones stay as the list's history).
  ''' </summary>
  Public Overridable Function ScriviPrezzoListino(ByVal strDitta As String, ByVal strCodart As String, ByVal nListino As Integer, ByVal nValuta As Integer,
                                                  ByVal strUnmis As String, ByVal nFase As Integer, ByVal dDaQuant As Decimal, ByVal dAQuant As Decimal,
                                                  ByVal dtDatagg As Date, ByVal dPrezzo As Decimal, ByVal dPerqta As Decimal, ByVal strNetto As String) As Boolean
    Try
      Dim strWhere As String = " WHERE codditt = @p1 AND lc_codart = @p2 AND lc_tipo = ' ' AND lc_conto = 0 AND lc_listino = @p3 AND lc_codvalu = @p4" &
                               " AND lc_codlavo = 0 AND lc_codtpro = 0 AND lc_unmis = @p5 AND lc_fase = @p6 AND lc_daquant = @p7 AND lc_aquant = @p8 AND lc_datagg = @p9"
      If ExecutePar("UPDATE listini SET lc_prezzo = @p0, lc_ultagg = @p10" & strWhere, DBTIPO.DBAZI,
                    dPrezzo, strDitta, strCodart, nListino, nValuta, strUnmis, nFase, dDaQuant, dAQuant, dtDatagg.Date, Now) > 0 Then Return True
      ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_tipo, lc_conto, lc_listino, lc_codvalu, lc_codlavo, lc_codtpro, lc_coddest, lc_unmis, lc_fase," &
                 " lc_daquant, lc_aquant, lc_datagg, lc_datscad, lc_prezzo, lc_perqta, lc_netto, lc_ultagg, lc_progr)" &
                 " SELECT @p0, @p1, ' ', 0, @p2, @p3, 0, 0, 0, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13," &
                 " COALESCE(MAX(lc_progr), 0) + 1 FROM listini WHERE codditt = @p0", DBTIPO.DBAZI,
                 strDitta, strCodart, nListino, nValuta, strUnmis, nFase, dDaQuant, dAQuant, dtDatagg.Date, New Date(2099, 12, 31),
                 dPrezzo, dPerqta, IIf(strNetto = "", "N", strNetto).ToString, Now)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
End Class
