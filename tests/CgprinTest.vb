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
End Class
