Imports Xunit

''' <summary>
''' FRMCSGSCO (behind the licence check, as GscoFormTest opens it): a contract with a renewal and its detail line,
''' saved from the toolbar; the save stamps the operator's name on the contract, its renewals and their lines.
''' </summary>
Public Class GscoRinnoviTest
  Private Const Conto As Integer = 90608402
  Private Const Numcontr As Integer = 906085
  Private Const Tipo As Integer = 9085

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    For Each strTab As String In {"nncontras WHERE nnc_numcontr", "nnrinnovi WHERE nnr_numcontr", "nnmovctra WHERE nnr_numcontr"}
      oCld.ExecutePar("DELETE FROM " & strTab & " = @p0 AND codditt = 'DEMO'", CLE__APP.DBTIPO.DBAZI, Numcontr)
    Next
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM tabnntc WHERE codditt = 'DEMO' AND tb_codnntc = @p0", CLE__APP.DBTIPO.DBAZI, Tipo)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'Z085ART'")
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga = 9085")
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 9085")
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9085")
    oCld.Execute("DELETE FROM nnmatrics WHERE codditt = 'DEMO' AND rl_codart IN ('Z085ART', 'Z085ALT')")
  End Sub

  ''' <summary>FRMCSGSCO with the application as the start gives it (the Word entity looks for its images beside its report folder).</summary>
  Private Function Apri(ByRef host As Form) As FRMCSGSCO
    Dim oApp As CLE__APP = NuovaApp()
    Dim t As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(t, "", Settings()("DB_HOST"), t & "\Rpt", t, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "", "", "", "",
                        "SQLOLEDB", Connessione(), "", False, t, t, t, Settings()("DB_NAME"))
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMCSGSCO
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    frm.TopLevel = False
    host = New Form
    host.Controls.Add(frm)
    host.Show()
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Answers the contract number dialog (FRMCSSECO) with Numcontr.</summary>
  Private Sub Numero(ByVal sender As Object, ByVal e As EventArgs)
    For Each f As Form In Application.OpenForms
      If TypeOf f Is FRMCSSECO AndAlso f.Visible Then
        DirectCast(f, FRMCSSECO).edNumcontr.Text = Numcontr.ToString
        DirectCast(f, FRMCSSECO).cmdOk.PerformClick()
        Exit For
      End If
    Next
  End Sub

  <Fact>
  Public Sub TlbSalva_ContrattoConRinnovo_RigheColNomeOperatore()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_agente) VALUES ('DEMO', @p0, 'C', 'Cliente rinnovi', 9085, 0)", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO tabnntc (codditt, tb_codnntc, tb_desnntc, tb_clifor, tb_gescontat, tb_durata, tb_fatratei, tb_tpdetcan) VALUES ('DEMO', @p0, 'Rinnovi prova', 'C', 'N', 'A', 'N', 'S')", CLE__APP.DBTIPO.DBAZI, Tipo)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_controp) VALUES ('DEMO', 'Z085ART', 'Articolo contratto', 'PZ', 9085, 9085)")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (9085, 'IVA contratti', 22)")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_descove) VALUES ('DEMO', 9085, 'Ricavi contratti')")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9085, 'Pagamento rinnovi')")
    ' The application with its report folder as the start gives it (the Word entity looks for its images beside it).
    Dim oApp As CLE__APP = NuovaApp()
    Dim t As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(t, "", Settings()("DB_HOST"), t & "\Rpt", t, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "", "", "", "",
                        "SQLOLEDB", Connessione(), "", False, t, t, t, Settings()("DB_NAME"))
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMCSGSCO
    Dim host As New Form
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, AddressOf Numero
      tmr.Start()
      Try
        Assert.True(frm.Init(oMenu, Nothing, Ditta))
        frm.TopLevel = False
        host.Controls.Add(frm)
        host.Show()
        frm.Show()
        Application.DoEvents()
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleGsco.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        frm.tlbNuovo.PerformClick()
        ' The head as the operator fills it: customer, type, VAT, counter-account, start and end.
        Dim dtrContr As DataRow = frm.dsGsco.Tables("NNCONTRAS").Rows(0)
        dtrContr!nnc_conto = Conto
        dtrContr!nnc_codnntc = Tipo
        dtrContr!nnc_codiva = 9085
        dtrContr!nnc_controp = 9085
        dtrContr!nnc_datadec1 = New Date(2026, 1, 1)
        dtrContr!nnc_datascan = New Date(2026, 12, 31)
        ' A new renewal (tab Rinnovi) with its amounts, then a line of its detail.
        frm.tlbRecordNuovo.PerformClick()
        Dim dtrRinn As DataRow = frm.dsRinnovi.Tables("NNRINNOVI").Rows(0)
        dtrRinn!nnr_canonean = 1200
        dtrRinn!nnr_canoneac = 100
        frm.tlbRecordSalva.PerformClick()
        frm.grRighe.Focus()
        frm.tlbRecordNuovo.PerformClick()
        Assert.True(ScriviCella(frm.grRighe, 0, "nnr_codart", "Z085ART"))
        frm.tlbRecordSalva.PerformClick()
        frm.tlbSalva.PerformClick()
        ' Only the questions ("save the detail lines?", "save the contract?"), answered Yes.
        Assert.True(lstMsg.Count = 0 AndAlso op.lstTesti.All(Function(s) s.EndsWith("?")), String.Join("|", lstMsg) & "|" & String.Join("|", op.lstTesti))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT nnr_codart, nnr_opnome FROM nnmovctra WHERE codditt = 'DEMO' AND nnr_numcontr = @p0", CLE__APP.DBTIPO.DBAZI, Numcontr)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Z085ART", NTSCStr(dtt.Rows(0)!nnr_codart))
        Assert.Equal(NTSCStr(frm.oApp.User.Nome), NTSCStr(dtt.Rows(0)!nnr_opnome))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on the serial number of a renewal's line (ZOOMSCHEDEARTMATR): the serial numbers (nnmatrics) of the line's article, not
  ''' another article's; the one picked is the line's.
  ''' </summary>
  <Fact>
  Public Sub RigaRinnovo_F5Matricola_MatricoleDellArticolo()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_agente) VALUES ('DEMO', @p0, 'C', 'Cliente rinnovi', 9085, 0)", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO tabnntc (codditt, tb_codnntc, tb_desnntc, tb_clifor, tb_gescontat, tb_durata, tb_fatratei, tb_tpdetcan) VALUES ('DEMO', @p0, 'Rinnovi prova', 'C', 'N', 'A', 'N', 'S')", CLE__APP.DBTIPO.DBAZI, Tipo)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_controp) VALUES ('DEMO', 'Z085ART', 'Articolo contratto', 'PZ', 9085, 9085)")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (9085, 'IVA contratti', 22)")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_descove) VALUES ('DEMO', 9085, 'Ricavi contratti')")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9085, 'Pagamento rinnovi')")
    oCld.Execute("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric) VALUES ('DEMO', 'Z085ART', 'M085A'), ('DEMO', 'Z085ART', 'M085B'), ('DEMO', 'Z085ALT', 'M085C')")
    Dim frm As FRMCSGSCO = Nothing
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, AddressOf Numero
      tmr.Start()
      Try
        frm = Apri(host)
        frm.tlbNuovo.PerformClick()
        Dim dtrContr As DataRow = frm.dsGsco.Tables("NNCONTRAS").Rows(0)
        dtrContr!nnc_conto = Conto
        dtrContr!nnc_codnntc = Tipo
        dtrContr!nnc_codiva = 9085
        dtrContr!nnc_controp = 9085
        dtrContr!nnc_datadec1 = New Date(2026, 1, 1)
        dtrContr!nnc_datascan = New Date(2026, 12, 31)
        frm.tlbRecordNuovo.PerformClick()
        frm.dsRinnovi.Tables("NNRINNOVI").Rows(0)!nnr_canonean = 1200
        frm.dsRinnovi.Tables("NNRINNOVI").Rows(0)!nnr_canoneac = 100
        frm.tlbRecordSalva.PerformClick()
        frm.grRighe.Focus()
        frm.tlbRecordNuovo.PerformClick()
        Assert.True(ScriviCella(frm.grRighe, 0, "nnr_codart", "Z085ART"))
        Dim grid As DataGridView = frm.grRighe
        grid.CurrentCell = grid.Rows(0).Cells(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Name = "nnr_matric" OrElse c.DataPropertyName = "nnr_matric").Index)
        Application.DoEvents()
        Using z As New SceltaDaZoom("rl_matric", "M085B")
          frm.tlbZoom.PerformClick()
          Assert.Equal({"M085A", "M085B"}, z.lstCodici.ToArray)
        End Using
        Assert.Equal("M085B", NTSCStr(frm.grvRighe.NTSGetCurrentDataRow()!nnr_matric))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A renewal from 15 March 2027 to 14 March 2028 (a year that holds 29 February) saved with the renewal's save button: it is
  ''' taken, not refused as longer than a year.
  ''' </summary>
  <Fact>
  Public Sub TlbRecordSalva_RinnovoAnnualeCol29Febbraio_Salvato()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_agente) VALUES ('DEMO', @p0, 'C', 'Cliente rinnovi', 9085, 0)", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO tabnntc (codditt, tb_codnntc, tb_desnntc, tb_clifor, tb_gescontat, tb_durata, tb_fatratei, tb_tpdetcan) VALUES ('DEMO', @p0, 'Rinnovi prova', 'C', 'N', 'A', 'N', 'S')", CLE__APP.DBTIPO.DBAZI, Tipo)
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9085, 'Pagamento rinnovi')")
    Dim frm As FRMCSGSCO = Nothing
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, AddressOf Numero
      tmr.Start()
      Try
        frm = Apri(host)
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleGsco.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        frm.tlbNuovo.PerformClick()
        Dim dtrContr As DataRow = frm.dsGsco.Tables("NNCONTRAS").Rows(0)
        dtrContr!nnc_conto = Conto
        dtrContr!nnc_codnntc = Tipo
        dtrContr!nnc_datadec1 = New Date(2027, 3, 15)
        dtrContr!nnc_datascan = New Date(2028, 3, 14)
        frm.tlbRecordNuovo.PerformClick()
        Dim dtrRinn As DataRow = frm.dsRinnovi.Tables("NNRINNOVI").Rows(0)
        dtrRinn!nnr_datadec = New Date(2027, 3, 15)
        dtrRinn!nnr_datascad = New Date(2028, 3, 14)
        dtrRinn!nnr_canonean = 1200
        dtrRinn!nnr_canoneac = 100
        frm.tlbRecordSalva.PerformClick()
        Assert.True(lstMsg.Count = 0, String.Join("|", lstMsg))
        Assert.Equal(1, frm.dsGsco.Tables("NNRINNOVI").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
