Option Strict Off
Option Explicit On

''' <summary>What the bulk price list run (106, CLEMGELAR) calls on the common entity: the writing of list prices.</summary>
Partial Public Class CLELBMENU

  ''' <summary>
  ''' Writes the price of one list row (article, phase, processing, type, list, account, currency,
  ''' unit, promotion, from-quantity, destination, start date dtDatagg) and gives back its lc_progr.
  ''' A row with the same key is kept (its price rewritten only with bUpdateexistingrk). A new row
  ''' expires the day before the next later row of that key, else on strDataScadenzaListino, else
  ''' on 31/12/2099 (a promotion on dtDatscadPromo); the rows of the key still in force on
  ''' dtDatagg are closed the day before.
  ''' </summary>
  Public Overridable Function ScriviPrezzo(ByVal strDitta As String, ByVal strCodartListino As String, ByVal nFase As Integer, ByVal nCodlavo As Integer,
                                           ByVal strTipo As String, ByVal nListino As Integer, ByVal lConto As Integer, ByVal nCodvalu As Integer,
                                           ByVal strUnmis As String, ByVal nCodtpro As Integer, ByVal dDaQuant As Decimal, ByVal dtDatAgg As Date,
                                           ByVal dPrezzo As Decimal, ByVal dtDatscadPromo As Date, ByVal dPerqta As Decimal, ByVal dAquant As Decimal,
                                           ByVal strNote As String, ByVal strNetto As String, ByVal bUpdateexistingrk As Boolean,
                                           ByVal strDataScadenzaListino As String, Optional ByVal lCoddest As Integer = 0) As Integer
    Try
      Dim strChiave As String = " WHERE codditt = @p0 AND lc_codart = @p1 AND lc_fase = @p2 AND lc_codlavo = @p3 AND lc_listino = @p4" &
        " AND lc_conto = @p5 AND lc_codvalu = @p6 AND lc_unmis = @p7 AND lc_codtpro = @p8 AND lc_daquant = @p9 AND COALESCE(lc_coddest, 0) = @p10" &
        " AND COALESCE(lc_codcas, ' ') = ' '"
      Dim k() As Object = {strDitta, strCodartListino, nFase, nCodlavo, nListino, lConto, nCodvalu, strUnmis, nCodtpro, dDaQuant, lCoddest}
      Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT lc_progr FROM listini" & strChiave & " AND lc_datagg = @p11", CLE__APP.DBTIPO.DBAZI, Par(k, dtDatAgg))
      If dtt.Rows.Count > 0 Then
        If bUpdateexistingrk Then
          oCldLbme.ExecutePar("UPDATE listini SET lc_prezzo = @p12, lc_netto = @p13, lc_ultagg = @p14" & strChiave & " AND lc_datagg = @p11",
                              CLE__APP.DBTIPO.DBAZI, Par(k, dtDatAgg, dPrezzo, strNetto, Now))
        End If
        Return NTSCInt(dtt.Rows(0)!lc_progr)
      End If

      Dim dtScad As Date
      dtt = oCldLbme.OpenRecordsetPar("SELECT MIN(lc_datagg) AS lc_datagg FROM listini" & strChiave & " AND lc_datagg > @p11", CLE__APP.DBTIPO.DBAZI, Par(k, dtDatAgg))
      If dtt.Rows.Count > 0 AndAlso Not IsDBNull(dtt.Rows(0)!lc_datagg) Then
        dtScad = NTSCDate(dtt.Rows(0)!lc_datagg).AddDays(-1)
      ElseIf strDataScadenzaListino.Trim <> "" Then
        dtScad = NTSCDate(strDataScadenzaListino)
      Else
        dtScad = New Date(2099, 12, 31)
      End If
      If nCodtpro > 0 Then dtScad = dtDatscadPromo

      ' the rows of the key still in force on the new start date end the day before it
      oCldLbme.ExecutePar("UPDATE listini SET lc_datscad = @p12, lc_ultagg = @p13" & strChiave & " AND lc_datagg < @p11 AND lc_datscad >= @p11",
                          CLE__APP.DBTIPO.DBAZI, Par(k, dtDatAgg, dtDatAgg.AddDays(-1), Now))

      Dim nProgr As Integer = NTSCInt(oCldLbme.OpenRecordsetPar("SELECT COALESCE(MAX(lc_progr), 0) + 1 AS n FROM listini WHERE codditt = @p0",
                                                               CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)!n)
      oCldLbme.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_fase, lc_codlavo, lc_listino, lc_conto, lc_codvalu, lc_unmis, lc_codtpro," &
        " lc_daquant, lc_coddest, lc_datagg, lc_tipo, lc_prezzo, lc_datscad, lc_aquant, lc_perqta, lc_note, lc_netto, lc_ultagg, lc_codcas, lc_progr)" &
        " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, ' ', @p20)",
        CLE__APP.DBTIPO.DBAZI, Par(k, dtDatAgg, If(strTipo, " "), dPrezzo, dtScad, dAquant, dPerqta, If(strNote, ""), If(strNetto, " "), Now, nProgr))
      Return nProgr
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Writes the prices of the article's general lists 1 to 8 (dCodvalore(n) for list n; a zero
  ''' leaves the list alone) for the article of price group nCodpdon, with the group's rounding of
  ''' that list (tabpdon.tb_arro_n, a multiple; 0 none); bAggiornaEsistenti rewrites a row that
  ''' already starts on dtDatagg.
  ''' </summary>
  Public Overridable Function AggiornaPrezzi(ByVal strDitta As String, ByVal nCodpdon As Integer, ByVal strCodart As String, ByVal nFase As Integer,
                                             ByVal nCodvalu As Integer, ByVal strUnmis As String, ByVal dPerqta As Decimal, ByVal dDaquant As Decimal,
                                             ByVal dAquant As Decimal, ByVal dtDatagg As Date, ByVal nCodlavo As Integer, ByVal strNetto As String,
                                             ByVal dCodvalore() As Decimal, ByVal bAggiornaEsistenti As Boolean) As Boolean
    Try
      Dim dttPdon As DataTable = oCldLbme.OpenRecordsetPar("SELECT * FROM tabpdon WHERE codditt = @p0 AND tb_codpdon = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodpdon)
      For n As Integer = 1 To Math.Min(8, dCodvalore.Length - 1)
        Dim dPrezzo As Decimal = dCodvalore(n)
        If dPrezzo = 0 Then Continue For
        If dttPdon.Rows.Count > 0 AndAlso dttPdon.Columns.Contains("tb_arro_" & n) Then
          Dim dArro As Decimal = NTSCDec(dttPdon.Rows(0)("tb_arro_" & n))
          If dArro <> 0 Then dPrezzo = Math.Round(dPrezzo / dArro, 0, MidpointRounding.AwayFromZero) * dArro
        End If
        ScriviPrezzo(strDitta, strCodart, nFase, nCodlavo, " ", n, 0, nCodvalu, strUnmis, 0, dDaquant, dtDatagg, dPrezzo, dtDatagg, dPerqta, dAquant,
                     "", strNetto, bAggiornaEsistenti, "")
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private Shared Function Par(ByVal k() As Object, ByVal ParamArray altri() As Object) As Object()
    Dim r As New List(Of Object)(k)
    r.AddRange(altri)
    Return r.ToArray
  End Function

End Class
