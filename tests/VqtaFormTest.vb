Imports Xunit

''' <summary>
''' 240: the bulk change of particular article fields FRMMGVQTA (BNMGVQTA) on CLEMGVQTA (402) and
''' CLDMGVQTA (031). Its modules (Moduli 38, ModuliExt 6144) are not in the licence, so
''' the tests open it behind CLE__APP.CanExecute, created and Init'ed as RunChild does next.
''' </summary>
Public Class VqtaFormTest
  Private Const Art As String = "ZZVQTA240"

  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGVQTA
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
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

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_perqta, ar_gescomm, ar_geslotti, ar_gestmatr, ar_gesubic) VALUES ('DEMO', @p0, 'Articolo variazioni', 'PZ', 1, 'N', 'N', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_prezzo, lc_perqta) VALUES ('DEMO', @p0, 1, 0, 0, 2.5, 1)", CLE__APP.DBTIPO.DBAZI, Art)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
  End Sub

  ''' <summary>The test article picked in the article zoom (cmdSeleziona), then Elabora from the toolbar.</summary>
  Private Sub Elabora(ByVal frm As Object)
    Using z As New SceltaDaZoom("ar_codart", Art)
      frm.cmdSeleziona.PerformClick()
    End Using
    Assert.True(frm.oCleVqta.bSeleziona)
    frm.tlbElabora.PerformClick()
    Application.DoEvents()
  End Sub

  ''' <summary>A new quantity/price multiplier 100: the article takes it and its price list follows (2.5 each becomes 250 per 100); the window says the run ended well.</summary>
  <Fact>
  Public Sub TlbElabora_Moltiplicatore_ArticoloEListino()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.opAr_perqta.Checked = True
        frm.edAr_perqta.Text = "100"
        Elabora(frm)
        Assert.Equal(100D, NTSCDec(oCld.OpenRecordsetPar("SELECT ar_perqta FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows(0)!ar_perqta))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT lc_prezzo, lc_perqta FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!lc_prezzo))
        Assert.Equal(100D, NTSCDec(dtt.Rows(0)!lc_perqta))
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Elaborazione terminata correttamente."))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Lot management N to S on an article already in an order: it is left out and listed in the log (after its title: two messages).</summary>
  <Fact>
  Public Sub TlbElabora_GestioneLotti_ArticoloInUsoNonCambia()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart) VALUES ('DEMO', 'O', 2099, 'Z', 240, 1, @p0)", CLE__APP.DBTIPO.DBAZI, Art)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.opAr_geslotti.Checked = True
        frm.cbAr_geslottiIni.SelectedValue = "N"
        frm.cbAr_geslottiFin.SelectedValue = "S"
        Elabora(frm)
        Assert.Equal(2, NTSCInt(frm.oCleVqta.nLogCount))
        Assert.Contains(Art, IO.File.ReadAllText(frm.oCleVqta.LogFileName))
        Assert.Equal("N", NTSCStr(oCld.OpenRecordsetPar("SELECT ar_geslotti FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows(0)!ar_geslotti))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_MoltiplicatoreZero_NonCambia()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleVqta, CLEMGVQTA).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.opAr_perqta.Checked = True
        frm.edAr_perqta.Text = "0"
        Elabora(frm)
        Assert.Contains(lstMsg, Function(s) s.Contains("maggiore di zero"))
        Assert.Equal(2.5D, NTSCDec(oCld.OpenRecordsetPar("SELECT lc_prezzo FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows(0)!lc_prezzo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' After a run with messages, "Visualizzare il file?" Yes: the file the window opens, BSMGVQTA.log in
  ''' the program's folder, is the log of this run (the run wrote BSMGVQTA_operator.log).
  ''' </summary>
  <Fact>
  Public Sub TlbElabora_LogVisualizzato_ELoDellaElaborazione()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart) VALUES ('DEMO', 'O', 2099, 'Z', 240, 1, @p0)", CLE__APP.DBTIPO.DBAZI, Art)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Dim strLog As String = CStr(frm.oApp.Dir) & "\BSMGVQTA.log"
      Try
        IO.File.Delete(strLog)
        frm.opAr_geslotti.Checked = True
        frm.cbAr_geslottiIni.SelectedValue = "N"
        frm.cbAr_geslottiFin.SelectedValue = "S"
        Elabora(frm)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Visualizzare il file?"))
        Assert.Contains(Art, IO.File.ReadAllText(strLog))
      Finally
        ChiudiForm(frm, host)
        IO.File.Delete(strLog)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The multiplier 1 to 10 rescales the cost accounting movements too (movcona: 2.5 each becomes 25 per 10).</summary>
  <Fact>
  Public Sub Elabora_Moltiplicatore_MovimentiContoEconomico()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO movcona (codditt, mma_codart, mma_prezzo, mma_prezval, mma_perqta) VALUES ('DEMO', @p0, 2.5, 0, 1)", CLE__APP.DBTIPO.DBAZI, Art)
    Try
      Dim oVqta As New CLDMGVQTA
      oVqta.Init(NuovaApp())
      Assert.True(oVqta.Elabora(Ditta, "ar_codart = '" & Art & "'", True, 10D, False, "", "", False, "", "", False, "", "", False, "", ""))
      Assert.Equal(25D, NTSCDec(oCld.OpenRecordsetPar("SELECT mma_prezzo FROM movcona WHERE codditt = 'DEMO' AND mma_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows(0)!mma_prezzo))
    Finally
      oCld.ExecutePar("DELETE FROM movcona WHERE codditt = 'DEMO' AND mma_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
      Pulisci(oCld)
    End Try
  End Sub
End Class
