Imports Xunit

''' <summary>080: a month of daily takings (CLECGCORR on CLE__BASN and CLDCGCORR, part 300), as its form drives it.</summary>
Public Class CorrTest
  Private Const Cassa As Integer = 93030001
  Private Const Ricavi As Integer = 93030002
  Private lstMsg As New List(Of String)
  Private oCle As CLECGCORR
  Private lstPulizia As New List(Of String)

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldCorr.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>Inserts a settings row only where none stands, and removes it after the test.</summary>
  Private Sub SeManca(ByVal strTab As String, ByVal strWhere As String, ByVal strInsert As String)
    If oCle.oCldCorr.OpenRecordset("SELECT * FROM " & strTab & " WHERE " & strWhere).Rows.Count = 0 Then
      Sql(strInsert)
      lstPulizia.Add("DELETE FROM " & strTab & " WHERE " & strWhere)
    End If
  End Sub

  Private Sub Prepara()
    oCle = New CLECGCORR
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci()
    SeManca("tabesco", "codditt = 'DEMO' AND tb_codesco = 2024",
            "INSERT INTO tabesco (codditt, tb_codesco, tb_dtineser, tb_dtfieser) VALUES ('DEMO', 2024, '2024-01-01', '2024-12-31')")
    SeManca("anaditac", "codditt = 'DEMO'", "INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
    Sql("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_tipreg, tb_contiva) VALUES (9303, 'Corrispettivi', ' ', 'C', 93039999)")
    Sql("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_tipreg, tb_contiva) VALUES (9304, 'Fattura', ' ', 'V', 93039999)")
    Sql("INSERT INTO caucset (cs_codcauc, cs_riga, cs_darave, cs_cd, cs_order, cs_deleted) VALUES (9303, 1, 'D', @p0, 1, 'N')", Cassa)
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_inded) VALUES (9322, 'Aliquota 22 di prova', 22, 0)")
    For Each c As Integer In New Integer() {Cassa, Ricavi}
      Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_partite, an_scaden) VALUES ('DEMO', @p0, 'S', @p1, 'N', 'N')", c, "Conto " & c)
    Next
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_causale = 9303")
    Sql("DELETE FROM moviva WHERE codditt = 'DEMO' AND mi_causale = 9303")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (@p0, @p1)", Cassa, Ricavi)
    Sql("DELETE FROM tabcauc WHERE tb_codcauc IN (9303, 9304)")
    Sql("DELETE FROM caucset WHERE cs_codcauc = 9303")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9322")
    For Each s As String In lstPulizia
      Sql(s)
    Next
    lstPulizia.Clear()
  End Sub

  ''' <summary>
  ''' The month is entered as the form does: new month, reason, VAT code, cash and revenue
  ''' accounts, an amount on day 1 (its VAT and totals follow). Saving lies behind the activation
  ''' key's expiry (CheckExpireDate): with no key given, the save is refused and nothing is written.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_CalcolaIvaETotali_SalvaFermatoDallaChiave()
    Prepara()
    Try
      Dim ds As New DataSet
      Assert.True(oCle.LeggiDatiDitta(Ditta), String.Join(" | ", lstMsg))
      Assert.True(oCle.Nuovo(New Date(2024, 3, 31).ToShortDateString, 2024, False, ds), String.Join(" | ", lstMsg))
      Assert.Equal(31, ds.Tables("DAYS").Rows.Count)
      Dim lConto As Integer = 0
      Dim strErr As String = ""
      Assert.True(oCle.edCausale_Validated(9303, "", lConto), String.Join(" | ", lstMsg))
      Assert.Equal(Cassa, lConto)
      Assert.Equal(93039999, oCle.lCurContiva)
      Assert.True(oCle.edIva_Validated(9322, 1, "", strErr), strErr)
      Assert.True(oCle.edCassaControp_Validated(Cassa, 1, 1, "", strErr), strErr)
      Assert.True(oCle.edCassaControp_Validated(Ricavi, 4, 1, "", strErr), strErr)
      ds.Tables("DAYS").Rows(0)!xx_imp1 = 100D
      Assert.Equal(22D, NTSCDec(ds.Tables("DAYS").Rows(0)!xx_iva1))
      Assert.Equal(122D, NTSCDec(ds.Tables("DAYS").Rows(0)!xx_totale))
      Assert.Equal(122D, NTSCDec(ds.Tables("CASSAGG").Rows(0)!xx_cimporto))
      Assert.Equal(100D, NTSCDec(ds.Tables("RICAVGG").Rows(0)!xx_rimporto))
      Assert.False(oCle.Salva(1, "Corrispettivi marzo"))
      Assert.Contains(lstMsg, Function(s) s.Contains("scadenza della chiave di attivazione"))
      Assert.Equal(0, oCle.oCldCorr.OpenRecordset("SELECT * FROM prinot WHERE codditt = 'DEMO' AND pn_causale = 9303").Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub Nuovo_RifiutaDataNonFineMeseECausaleNonCorrispettivi()
    Prepara()
    Try
      Dim ds As New DataSet
      Assert.True(oCle.LeggiDatiDitta(Ditta), String.Join(" | ", lstMsg))
      Assert.False(oCle.Nuovo(New Date(2024, 3, 30).ToShortDateString, 2024, False, ds))
      Assert.Contains(lstMsg, Function(s) s.Contains("ultimo giorno del mese"))
      Assert.False(oCle.edCausale_Validated(9304, "", 0))
      Assert.Contains(lstMsg, Function(s) s.Contains("non è di tipo 'Corrispettivi'"))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A cash account that does not exist typed into the cash grid: one message, and the row keeps its account.</summary>
  <Fact>
  Public Sub GrigliaCassa_ContoInesistente_UnMessaggioEContoInvariato()
    Prepara()
    Try
      Dim ds As New DataSet
      Assert.True(oCle.LeggiDatiDitta(Ditta), String.Join(" | ", lstMsg))
      Assert.True(oCle.Nuovo(New Date(2024, 3, 31).ToShortDateString, 2024, False, ds), String.Join(" | ", lstMsg))
      Dim strErr As String = ""
      Assert.True(oCle.edCausale_Validated(9303, "", 0), String.Join(" | ", lstMsg))
      Assert.True(oCle.edCassaControp_Validated(Cassa, 1, 1, "", strErr), strErr)
      lstMsg.Clear()
      ds.Tables("CASSAGG").Rows(0)!xx_cconto = 93039998
      Assert.Equal(Cassa, NTSCInt(ds.Tables("CASSAGG").Rows(0)!xx_cconto))
      Assert.Equal(New String() {"Codice sottoconto non corretto"}, lstMsg.ToArray)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
