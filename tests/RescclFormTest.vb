Imports Xunit

''' <summary>
''' 168: the customer card of the points of sale FRMRESCCL (BNRESCCL) on CLERESCCL (490, data
''' CLDRESCCL 491), which the customer screens open with the account in dPar1. Its module is not in
''' the licence, so the test opens it behind CanExecute, created and Init'ed as RunChild does next.
''' </summary>
Public Class RescclFormTest
  Private Const CONTO As Integer = 9168

  Private Function Apri(ByVal lConto As Integer, ByVal lstMsg As List(Of String), ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMRESCCL
    Assert.True(frm.Init(oMenu, New CLE__CLDP With {.dPar1 = lConto}, Ditta))
    AddHandler frm.oCleSccl.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO)
    oCld.ExecutePar("DELETE FROM movcassa WHERE codditt = 'DEMO' AND mc_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO)
  End Sub

  <Fact>
  Public Sub Apertura_SaldiDelCliente_ESaldoProgressivo()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_partite, an_scaden) VALUES (@p0, @p1, @p2, @p3, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, CONTO, "Cliente 168", "N")
    oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_darave, pn_importo, pn_causale) VALUES ('DEMO', '2026-10-01', 916801, 1, @p0, 'D', 100, 0)", CLE__APP.DBTIPO.DBAZI, CONTO)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_pagato, tm_pagato2, tm_resto, tm_flcont)" & _
                 " VALUES ('DEMO', 'C', 2026, 'R', 916801, @p0, '2026-10-05', 50, 30, 0, 0, 'N')", CLE__APP.DBTIPO.DBAZI, CONTO)
    oCld.ExecutePar("INSERT INTO movcassa (codditt, mc_progr, mc_codrepc, mc_causale, mc_datmov, mc_oramovi, mc_importo, mc_conto, mc_numreg)" & _
                 " VALUES ('DEMO', 916801, 'ZZ168', 'I', '2026-10-10', 1000, 5, @p0, 0)", CLE__APP.DBTIPO.DBAZI, CONTO)
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(CONTO, lstMsg, host)
      Try
        Assert.Empty(lstMsg)
        Assert.Equal(100D, NTSCDec(frm.edContabile.Text))
        Assert.Equal(20D, NTSCDec(frm.edDocVendita.Text))
        Assert.Equal(-5D, NTSCDec(frm.edCreditiClie.Text))
        Assert.Equal(115D, NTSCDec(frm.edTotale.Text))
        Dim dtt As DataTable = frm.dttTotale
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal("P", NTSCStr(dtt.Rows(0)!xx_tipo))
        Assert.Equal(115D, NTSCDec(dtt.Rows(2)!xx_saldop))
        frm.opDocVendita.Checked = True
        Dim dttDoc As DataTable = frm.dttDocumenti
        Assert.Equal(1, dttDoc.Rows.Count)
        Assert.Equal(20D, NTSCDec(dttDoc.Rows(0)!xx_rimanenza))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An open sale document paid with a payment code: the documents' grid shows the payment's description in its Des. pagamento column.</summary>
  <Fact>
  Public Sub DocVendita_DescrizionePagamentoInGriglia()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga = 9168")
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_partite, an_scaden) VALUES (@p0, @p1, @p2, @p3, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, CONTO, "Cliente 168", "N")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9168, 'Pagamento 168')")
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_codpaga, tm_pagato, tm_pagato2, tm_resto, tm_flcont)" & _
                 " VALUES ('DEMO', 'C', 2026, 'R', 916802, @p0, '2026-10-05', 50, 9168, 30, 0, 0, 'N')", CLE__APP.DBTIPO.DBAZI, CONTO)
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(CONTO, lstMsg, host)
      Try
        frm.opDocVendita.Checked = True
        Assert.Equal("Pagamento 168", NTSCStr(frm.grvDoc.GetRowCellValue(0, frm.xx_despag)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga = 9168")
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub ClienteInesistente_Segnalato()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(CONTO, lstMsg, host)
      Try
        Assert.Contains(lstMsg, Function(s) s.Contains("Cliente " & CONTO & " inesistente"))
        Assert.Null(frm.dttTotale)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub OpzioneNoCrediti_DellaCartellaPerDitta_LettaSoloDallaSuaDitta()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Dim strDel As String = "DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3"
    Dim strIns As String = "INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop)" & _
                           " VALUES (@p0, @p1, @p2, @p4, @p5, @p4, @p3, @p6)"
    Dim par As Object() = {"BSRESCCL", "OPZIONI", ".", "MocaNoCreditiClienti", " "}
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Try
      Pulisci(oCld)
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_partite, an_scaden) VALUES (@p0, @p1, @p2, @p3, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, CONTO, "Cliente 168", "N")
      oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBPRC, par)
      TestDb.Cartella(oCld, "BSRESCCL", "OPZIONI", ".", "N", "S", "N")
      oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBPRC, par.Concat({"ALTRA", "0"}).ToArray)
      Using op As New OperatoreCheRisponde
        Dim frm As Object = Apri(CONTO, lstMsg, host)
        Try
          Assert.True(frm.cmdNuovoIncasso.Visible)
        Finally
          ChiudiForm(frm, host)
        End Try
        oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBPRC, par.Concat({Ditta, "0"}).ToArray)
        frm = Apri(CONTO, lstMsg, host)
        Try
          Assert.False(frm.cmdNuovoIncasso.Visible)
        Finally
          ChiudiForm(frm, host)
        End Try
      End Using
    Finally
      Pulisci(oCld)
      oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBPRC, par)
      oCld.ExecutePar("DELETE FROM regdir WHERE codditt = @p4 AND rd_idut = @p4 AND rd_nomprop = @p4 AND rd_liv1 = @p0 AND rd_liv2 = @p1 AND rd_liv3 = @p2", CLE__APP.DBTIPO.DBAZI, par)
    End Try
  End Sub
End Class
