Imports Xunit

''' <summary>197: the journal entries' data (CLDCGPRIN): the withholdings and the collections of professional-fee invoices an entry writes.</summary>
Public Class CgprinTest
  Private Const Fattura As Integer = 919701
  Private Const Incasso As Integer = 919702

  Private Function Dati() As CLDCGPRIN
    Dim oCld As New CLDCGPRIN
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLDCGPRIN)
    oCld.ExecutePar("DELETE FROM ritenut WHERE codditt = 'DEMO' AND rt_progr IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Fattura, Incasso)
    oCld.ExecutePar("DELETE FROM prfatt WHERE codditt = 'DEMO' AND rx_numreg IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Fattura, Incasso)
    oCld.ExecutePar("DELETE FROM princpag WHERE codditt = 'DEMO' AND rxp_numreg IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Fattura, Incasso)
  End Sub

  Private Function Tabella(ByVal strNome As String, ParamArray ByVal colonne() As Object) As DataTable
    Dim dtt As New DataTable(strNome)
    For i As Integer = 0 To colonne.Length - 1 Step 2
      dtt.Columns.Add(CStr(colonne(i)), CType(colonne(i + 1), Type))
    Next
    Return dtt
  End Function

  <Fact>
  Public Sub AggiornaRegRitenute_ScriveSoloLaRitenutaMancante()
    Dim oCld As CLDCGPRIN = Dati()
    Try
      ' Withholding Fattura is stored already, Incasso is not.
      oCld.ExecutePar("INSERT INTO ritenut (codditt, rt_progr) VALUES ('DEMO', @p0)", CLE__APP.DBTIPO.DBAZI, Fattura)
      Dim ds As New DataSet
      ds.Tables.Add(Tabella("RITENUT", "codditt", GetType(String), "rt_progr", GetType(Integer)))
      ds.Tables("RITENUT").Rows.Add("DEMO", Fattura)
      ds.Tables("RITENUT").Rows.Add("DEMO", Incasso)
      ds.Tables.Add(Tabella("PRINOT", "pn_riga", GetType(Integer), "pn_tipmovr", GetType(Integer)))
      ds.Tables("PRINOT").Rows.Add(1, 1)
      ds.Tables.Add(Tabella("PAGCOMP", "codditt", GetType(String), "rtp_conto", GetType(Integer)))
      Dim dttTprin As DataTable = Tabella("TPRIN", "pn_tipmovr", GetType(Integer), "pn_datdoc", GetType(Date), "pn_alfdoc", GetType(String), "pn_numdoc", GetType(Integer))
      dttTprin.Rows.Add(1, New Date(2097, 3, 1), "", 5)
      Assert.True(oCld.AggiornaRegRitenute(ds, dttTprin, True, Ditta, New Date(2097, 3, 1).ToShortDateString, Incasso, Nothing))
      For Each lProgr As Integer In {Fattura, Incasso}
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT rt_numreg FROM ritenut WHERE codditt = 'DEMO' AND rt_progr = @p0", CLE__APP.DBTIPO.DBAZI, lProgr).Rows.Count)
      Next
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub AggiornaRegProfess_IncassoStornato_RiduceLIncassatoELaCancellazioneLoRende()
    Dim oCld As CLDCGPRIN = Dati()
    Try
      ' Invoice Fattura: net 1000.00, 600.00 collected so far. Entry Incasso reverses 250.00 of it.
      oCld.ExecutePar("INSERT INTO prfatt (codditt, rx_datreg, rx_numreg, rx_rigareg, rx_totdoc, rx_netto, rx_nettoinc, rx_flchiu) VALUES ('DEMO', @p0, @p1, 1, 1000, 1000, 600, 'N')",
                      CLE__APP.DBTIPO.DBAZI, New Date(2097, 1, 10), Fattura)
      Dim ds As New DataSet
      ds.Tables.Add(Tabella("PRINCPAG", "codditt", GetType(String), "rxp_datreg", GetType(Date), "rxp_numreg", GetType(Integer), "rxp_rigareg", GetType(Integer),
                            "rxp_datregr", GetType(Date), "rxp_numregr", GetType(Integer), "rxp_rigaregr", GetType(Integer), "rxp_tipork", GetType(String), "rxp_totincpag", GetType(Decimal)))
      ds.Tables("PRINCPAG").Rows.Add("DEMO", New Date(2097, 2, 10), Incasso, 1, New Date(2097, 1, 10), Fattura, 1, "2", -250D)
      Dim strDatreg As String = New Date(2097, 2, 10).ToShortDateString
      Assert.True(oCld.AggiornaRegProfess(Ditta, ds, False, Nothing, strDatreg, Incasso, "", 0, Nothing))
      Dim strSQL As String = "SELECT rx_nettoinc, rx_flchiu FROM prfatt WHERE codditt = 'DEMO' AND rx_numreg = @p0"
      Assert.Equal(350D, CDec(oCld.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, Fattura).Rows(0)!rx_nettoinc))
      Assert.True(oCld.DeleteRegProfess(Ditta, strDatreg, Incasso, Nothing))
      Assert.Equal(600D, CDec(oCld.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, Fattura).Rows(0)!rx_nettoinc))
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
