Imports Xunit

''' <summary>
''' 082: the agents' commissions run (CLEPRGNPV on CLDPRGNPV): a document's commission is split on
''' the instalments of its payment terms, as the common entity (CLELBMENU.CalcolaScad) computes them.
''' </summary>
Public Class PrgnpvTest
  Private Const Codpaga As Integer = 92672
  Private Const Conto As Integer = 926701
  Private Const Agente As Integer = 9267
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEPRGNPV
    Dim oApp As CLE__APP = NuovaApp()
    Dim oMenu As New CLE__MENU
    Assert.True(oMenu.Init(oApp))
    Dim oCle As New CLEPRGNPV
    Assert.True(oCle.Init(oApp, Nothing, oMenu.oCleComm, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                   If e.TipoEvento = "MSG_YESNO" Then e.RetValue = "NO"
                                 End Sub
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM provvig WHERE codditt = @p0 AND pv_codage = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Agente)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = @p0 AND tm_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Conto)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Conto)
    oCld.ExecutePar("DELETE FROM tabcage WHERE codditt = @p0 AND tb_codcage = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Agente)
    oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, Codpaga)
  End Sub

  ''' <summary>Terms, agent (when bAgente), customer and one invoice of 1220 (VAT 220) with a commission of 60.</summary>
  Private Sub Prepara(ByVal oCld As CLD__BASE, ByVal bAgente As Boolean)
    Pulisci(oCld)
    ' RiBa at 30 and 60 days end of month; the VAT on the first instalment.
    oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, " &
                    "tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
                    "VALUES (@p0, 'RB 30-60 FM', 2, 2, 2, 30, 0, 30, 0, 0, 0, '3', 'N', 'N', ' ')", CLE__APP.DBTIPO.DBAZI, Codpaga)
    If bAgente Then oCld.ExecutePar("INSERT INTO tabcage (codditt, tb_codcage, tb_descage, tb_tippro) VALUES (@p0, @p1, 'Agente di prova', 'I')", CLE__APP.DBTIPO.DBAZI, Ditta, Agente)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_codpag) VALUES (@p0, @p1, 'Cliente di prova', 'C', @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, Conto, Codpaga)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_codpaga, tm_codagen, tm_codagen2, " &
                    "tm_totprov, tm_totprov2, tm_impprov, tm_totdoc, tm_totmerce, tm_imposta_1, tm_valuta, tm_ccambiati, tm_flprov, tm_proforma, tm_totomag) " &
                    "VALUES (@p0, 'A', 2026, 'Z', 92671, @p1, @p2, @p3, @p4, 0, 60, 0, 1000, 1220, 1000, 220, 0, 0, 'N', 'N', 0)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, New Date(2026, 1, 15), Conto, Codpaga, Agente)
  End Sub

  ''' <summary>The run on the invoices of January 2026 for the test agent, origin M.</summary>
  Private Function Elabora(ByVal oCle As CLEPRGNPV, ByRef nDoc As Integer) As Boolean
    Return oCle.Elabora(New Date(2026, 1, 1).ToShortDateString, New Date(2026, 1, 31).ToShortDateString, Agente, Agente, True, False, False, False, False, False, False, False, False,
                        False, False, False, 0, "", nDoc, "M", False, "")
  End Function

  Private Function Provvigioni(ByVal oCld As CLD__BASE) As DataTable
    Return oCld.OpenRecordsetPar("SELECT pv_numrat, pv_datscad, pv_provv FROM provvig WHERE codditt = @p0 AND pv_codage = @p1 ORDER BY pv_numrat",
                                 CLE__APP.DBTIPO.DBAZI, Ditta, Agente)
  End Function

  <Fact>
  Public Sub Elabora_ProvvigioneSulleRate()
    Dim oCle As CLEPRGNPV = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGnpv
    Try
      Prepara(oCld, True)
      Dim nDoc As Integer = 0
      Assert.True(Elabora(oCle, nDoc), String.Join(" | ", lstMsg))
      Assert.Equal(1, nDoc)
      Dim dtt As DataTable = Provvigioni(oCld)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal(New Date(2026, 2, 28), NTSCDate(dtt.Rows(0)!pv_datscad))
      Assert.Equal(New Date(2026, 3, 31), NTSCDate(dtt.Rows(1)!pv_datscad))
      Assert.Equal(60D, NTSCDec(dtt.Rows(0)!pv_provv) + NTSCDec(dtt.Rows(1)!pv_provv))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub Elabora_AgenteNonInTabella_DocumentoSaltato()
    Dim oCle As CLEPRGNPV = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGnpv
    Try
      Prepara(oCld, False)
      Dim nDoc As Integer = 0
      Assert.True(Elabora(oCle, nDoc))
      Assert.Equal(0, nDoc)
      Assert.Contains(lstMsg, Function(s) s.Contains("Codice Agente NON trovato"))
      Assert.Equal(0, Provvigioni(oCld).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
