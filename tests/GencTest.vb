Imports System.IO
Imports Xunit

''' <summary>
''' 247: scheduled maintenance (CLECSGENC on CLE__BASN and CLDCSGENC), with the entities it
''' creates: the support calls' CLECSGCHI (part 303) and the credit check CLECGDCST (part 302).
''' </summary>
Public Class GencTest
  Private Const Conto As Integer = 93050001
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLECSGENC
    Dim oCle As New CLECSGENC
    ' Init creates BECSGCHI as the program does, through NTSIstanziaDll.
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Assert.NotNull(oCle.oCleGchi)
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  ''' <summary>With no installed items (matricole) matching, there is nothing to generate.</summary>
  <Fact>
  Public Sub RitornaElencoMatricole_NessunaMatricola()
    Dim oCle As CLECSGENC = Entity()
    Dim d As String = New Date(1991, 1, 1).ToShortDateString
    Assert.False(oCle.RitornaElencoMatricole("", "", True, d, d, False, "", "", False, "", "", False, "", False, "", False, "", False, d, d, False,
                                             True, False, False, True, False, False, "0", d, "0", False, "1", "0", False, False, d))
    Assert.Contains(lstMsg, Function(s) s.Contains("Non sono state trovate matricole"))
  End Sub

  ''' <summary>The credit check (BECGDCST) that CheckFidoInsol runs writes its findings to the run log.</summary>
  <Fact>
  Public Sub CheckFidoInsol_ScriveNelLogIlFidoSuperato()
    Dim oCle As CLECSGENC = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGenc
    Pulisci(oCld)
    Try
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_fido) VALUES ('DEMO', @p0, 'C', 'Cliente fido', 100)", CLE__APP.DBTIPO.DBAZI, Conto)
      oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_importo, pn_darave, pn_integr, pn_escomp) " &
                   "VALUES ('DEMO', '2024-01-10', 930501, 1, @p0, 150, 'D', 'N', 2024)", CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.True(oCle.LogStart("BSCSGENC_TEST"))
      Assert.True(oCle.CheckFidoInsol(Conto), String.Join(" | ", lstMsg))
      oCle.LogStop()
      Dim strLog As String = File.ReadAllText(oCle.LogFileName)
      Assert.Contains("superiore al fido", strLog)
      File.Delete(oCle.LogFileName)
      ' Conto 0 is refused.
      Assert.False(oCle.CheckFidoInsol(0))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>The credit check as a document entity drives it: Init, oDcst, Esegui.</summary>
  <Fact>
  Public Sub CgdcstEsegui_EsposizioneEConto()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oDcst As New CLECGDCST
    Assert.True(oDcst.Init(oApp, Nothing, Nothing, ""))
    AddHandler oDcst.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci(oDcst.oCldDcst)
    Try
      oDcst.oCldDcst.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_fido) VALUES ('DEMO', @p0, 'C', 'Cliente fido', 100)", CLE__APP.DBTIPO.DBAZI, Conto)
      oDcst.oCldDcst.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_importo, pn_darave, pn_integr, pn_escomp) " &
                             "VALUES ('DEMO', '2024-01-10', 930501, 1, @p0, 60, 'D', 'N', 2024)", CLE__APP.DBTIPO.DBAZI, Conto)
      With oDcst.oDcst
        .lConto = Conto
        .nEscomp = 2024
        .strData = New Date(2024, 6, 30).ToShortDateString
        .bControllaFido = True
        .dImpOdierno = 30
        .bVismess = True
      End With
      ' 60 on the ledger and 30 of the new document stay within 100.
      Assert.True(oDcst.Esegui(Ditta), String.Join(" | ", lstMsg))
      Assert.Equal(90D, oDcst.dEsposizione)
      Assert.False(oDcst.bFidoSuperato)
      ' 60 more take it over the limit.
      oDcst.oDcst.dImpOdierno = 90
      Assert.True(oDcst.Esegui(Ditta))
      Assert.True(oDcst.bFidoSuperato)
      Assert.Contains(lstMsg, Function(s) s.Contains("superiore al fido"))
      ' An account that does not exist is refused.
      oDcst.oDcst.lConto = Conto + 1
      Assert.False(oDcst.Esegui(Ditta))
      Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
    Finally
      Pulisci(oDcst.oCldDcst)
    End Try
  End Sub

  Private Const ArtMatr As String = "ZZ251ART"

  Private Sub PulisciMatricole(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM anaext WHERE codditt = 'DEMO' AND ax_codart = @p0", CLE__APP.DBTIPO.DBAZI, ArtMatr)
    oCld.ExecutePar("DELETE FROM nnmatrics WHERE codditt = 'DEMO' AND rl_codart = @p0", CLE__APP.DBTIPO.DBAZI, ArtMatr)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, ArtMatr)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Conto, Conto + 1)
  End Sub

  ''' <summary>
  ''' The serials of two customers, each with an extension: the customer-master filter keeps the
  ''' serial of its customer, the extensions' filter the serial whose extension it names.
  ''' </summary>
  <Fact>
  Public Sub GetMatrics_FiltroAnagraficaEFiltroEstensioni()
    Dim oCle As CLECSGENC = Entity()
    Dim oCld As CLDCSGENC = oCle.oCldGenc
    PulisciMatricole(oCld)
    Try
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', @p0, 'Articolo a matricola')", CLE__APP.DBTIPO.DBAZI, ArtMatr)
      For Each o As Object() In {New Object() {Conto, "M1", "BLU"}, New Object() {Conto + 1, "M2", "ROSSO"}}
        oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente matricole')", CLE__APP.DBTIPO.DBAZI, o(0))
        oCld.ExecutePar("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric, rl_conto, rl_coddest, rl_status, rl_tipomatr, rl_dtrilascio) VALUES ('DEMO', @p0, @p1, @p2, 0, ' ', 'P', @p3)",
                        CLE__APP.DBTIPO.DBAZI, ArtMatr, o(1), o(0), New Date(2024, 1, 1))
        oCld.ExecutePar("INSERT INTO anaext (codditt, ax_conto, ax_coddest, ax_codlead, ax_tipork, ax_codart, ax_matric, ax_descr1) VALUES ('DEMO', 0, 0, 0, 'M', @p0, @p1, @p2)",
                        CLE__APP.DBTIPO.DBAZI, ArtMatr, o(1), o(2))
      Next
      Dim d As String = New Date(2024, 1, 1).ToShortDateString
      Dim ds As DataSet = Nothing
      ' The customer-master group on, the extensions' group off.
      Assert.True(oCld.GetMatrics(Ditta, "", False, d, d, False, d, d, False, d, d, False, "", False, "anaext.ax_descr1 = 'ROSSO'", True, "anagra.an_conto = " & Conto,
                                  False, d, d, True, True, False, False, ds))
      Assert.Equal({"M1"}, ds.Tables("NNMATRICS").Rows.Cast(Of DataRow).Select(Function(r) r!rl_matric.ToString))
      ' The extensions' group on, the customer-master group off.
      Assert.True(oCld.GetMatrics(Ditta, "", False, d, d, False, d, d, False, d, d, False, "", True, "anaext.ax_descr1 = 'ROSSO'", False, "anagra.an_conto = " & Conto,
                                  False, d, d, True, True, False, False, ds))
      Assert.Equal({"M2"}, ds.Tables("NNMATRICS").Rows.Cast(Of DataRow).Select(Function(r) r!rl_matric.ToString))
    Finally
      PulisciMatricole(oCld)
    End Try
  End Sub
End Class
