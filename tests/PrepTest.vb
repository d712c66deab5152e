Imports Xunit

''' <summary>052: prepaid support contracts (CLECSPREP on CLE__BASE and CLDCSPREP, part 301), as its form drives it.</summary>
Public Class PrepTest
  Private Const Conto As Integer = 93060001
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLECSPREP
    Dim oCle As New CLECSPREP
    ' The report folder as the start (259) gives it, program folder & "\Rpt": the Word entity
    ' takes its images folder beside it.
    Dim oApp As CLE__APP = NuovaApp()
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp,
                        "", "", "", "", "", "SQLServer7",
                        "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False,
                        strTmp, strTmp, strTmp, s("DB_NAME"))
    ' Init also creates the Word entity (BE__WORD) through NTSIstanziaDll.
    Assert.True(oCle.Init(oApp, Nothing, Nothing, "NNPREPAG", False, "", ""))
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  <Fact>
  Public Sub Salva_NuovoPrepagato_RilettoInOreEMinuti()
    Dim oCle As CLECSPREP = Entity()
    Dim oCld As CLDCSPREP = oCle.oCldPrep
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES ('DEMO', @p0, 'C', 'Cliente prepagato', 0)", CLE__APP.DBTIPO.DBAZI, Conto)
    oCle.lSepmNumprep = NTSCInt(oCle.LegNumaProgr())
    Try
      Dim ds As New DataSet
      oCle.Nuovo(ds)
      Dim dtr As DataRow = ds.Tables("NNPREPAG").Rows(0)
      dtr!nnp_conto = Conto
      Assert.Equal("Cliente prepagato", dtr!xx_conto1.ToString)
      dtr!nnp_fattantic = "N"
      ' Ten hours and thirty minutes.
      dtr!nnp_qtaore = 10.3D
      Assert.True(oCle.Salva(False), String.Join(" | ", lstMsg))
      ' The table holds hundredths of an hour.
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT nnp_conto, nnp_qtaore FROM nnprepag WHERE codditt = 'DEMO' AND nnp_numprep = @p0", CLE__APP.DBTIPO.DBAZI, oCle.lSepmNumprep)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(10.5D, NTSCDec(dtt.Rows(0)!nnp_qtaore))
      ' Opened again, it shows hours and minutes and its customer.
      Dim ds2 As New DataSet
      Assert.True(oCle.Apri(Ditta, ds2))
      Assert.Equal(10.3D, NTSCDec(ds2.Tables("NNPREPAG").Rows(0)!nnp_qtaore))
      Assert.Equal("Cliente prepagato", ds2.Tables("NNPREPAG").Rows(0)!xx_conto1.ToString)
      Assert.Equal(10.3D, NTSCDec(ds2.Tables("NNPREPAG").Rows(0)!xx_qtaoreresiduo))
    Finally
      oCle.CancellaPrepagato()
      oCld.DelNuma(Ditta, "GP", " ", 0, oCle.lSepmNumprep)
      oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    End Try
  End Sub

  <Fact>
  Public Sub Salva_RifiutaSenzaClienteOSenzaValoreTicket()
    Dim oCle As CLECSPREP = Entity()
    Dim oCld As CLDCSPREP = oCle.oCldPrep
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES ('DEMO', @p0, 'C', 'Cliente prepagato', 0)", CLE__APP.DBTIPO.DBAZI, Conto)
    oCle.lSepmNumprep = 0
    Try
      Dim ds As New DataSet
      oCle.Nuovo(ds)
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Cliente obbligatorio"))
      ' A ticket contract needs its value.
      ds.Tables("NNPREPAG").Rows(0)!nnp_conto = Conto
      ds.Tables("NNPREPAG").Rows(0)!nnp_fattantic = "T"
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("il valore ticket non può essere zero"))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT * FROM nnprepag WHERE codditt = 'DEMO' AND nnp_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
    Finally
      oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    End Try
  End Sub
End Class
