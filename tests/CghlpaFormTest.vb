Imports Xunit

''' <summary>
''' 105: the ledger zoom FRMCGHLPA (BNCGHLPA) on CLECGHLPA (545, BECGHLPA) and CLDCGHLPA (014). The
''' postings open it for an account with a CLE__PATB: here it is Init'ed the same way and shown in a
''' panel of a host window.
''' </summary>
Public Class CghlpaFormTest
  Private Const Conto As Integer = 99105
  Private Const Causale As Integer = 9105
  ''' <summary>The accrual account, counterpart of the postings.</summary>
  Private Const Controp As Integer = 99106

  Private Function Dati(ByVal strPartite As String) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_partite, an_scaden) VALUES ('DEMO', @p0, 'CLIENTE 105', @p1, 'N')", CLE__APP.DBTIPO.DBAZI, Conto, strPartite)
    oCld.ExecutePar("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_numregi) VALUES (@p0, 'INCASSO 105', 'N', 0)", CLE__APP.DBTIPO.DBAZI, Causale)
    ' Item Z/1 is settled (100 - 100), item Z/2 is open for 250.
    Dim arr(,) As Object = {{1, 1, 100D}, {2, 1, -100D}, {3, 2, 250D}}
    For i As Integer = 0 To 2
      oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_escomp, pn_integr, pn_causale, pn_annpar, pn_alfpar, pn_numpar, pn_importo, pn_impval, pn_codvalu, pn_cambio, pn_descr, pn_controp) " &
                   "VALUES ('DEMO', @p0, @p1, 1, @p2, 2091, 'N', @p3, 2091, 'Z', @p4, @p5, 0, 0, 0, @p6, @p7)", CLE__APP.DBTIPO.DBAZI, New Date(2091, i + 1, 10), 99100 + arr(i, 0), Conto, Causale, arr(i, 1), arr(i, 2), "RIGA " & i, Controp)
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM tabcauc WHERE tb_codcauc = @p0", CLE__APP.DBTIPO.DBAZI, Causale)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  Private Function ApriZoom(ByVal oPar As CLE__PATB, ByRef host As Form) As Object
    If oPar.lContoCF = 0 Then oPar.lContoCF = Conto
    oPar.nEscomp = 2091
    oPar.strIntegr = "N"
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(CLN__STD.DirParti(oApp.NetDir, "BNCGHLPA"), "BNCGHLPA.dll"))
    Dim frm As Object = Activator.CreateInstance(asm.GetType("SytaVan.FRMCGHLPA"))
    Assert.True(frm.Init(oMenu, "ZOOMHLPA", oPar, Ditta))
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

  <Fact>
  Public Sub Conferma_PartitaAperta_TornaAlleRegistrazioni()
    Dim oCld As CLD__BASE = Dati("S")
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        frm.opPartiteaperte.Checked = True
        frm.opPartiteaperte_CheckedChanged(frm.opPartiteaperte, Nothing)
        ' Only the open item is listed, with its causal from the postings; the balance is the account's.
        Dim dtt As DataTable = frm.dsHlpa.Tables("PRINOT")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(2, NTSCInt(dtt.Rows(0)!pn_numpar))
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!pn_importo))
        Assert.Equal("INCASSO 105", NTSCStr(dtt.Rows(0)!xx_causale))
        Assert.Equal(250D, NTSCDec(frm.edSaldo.Text))
        frm.cmdOk.PerformClick()
        Assert.Equal("2", oPar.strOut)
        Assert.Equal(2, oPar.lNumpar)
        Assert.Equal("Z", oPar.strAlfpar)
        Assert.Equal(2091, oPar.nAnnpar)
        Assert.Equal(250D, oPar.dImporto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Accruals: the open items whose counterpart is the account, two of them ticked and handed back together.</summary>
  <Fact>
  Public Sub Stanziamenti_DuePartiteSpuntate_TornanoInsieme()
    Dim oCld As CLD__BASE = Dati("S")
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB With {.lContoCF = Controp, .bStanziamenti = True, .bFlag1 = True}
    oCld.ExecutePar("UPDATE prinot SET pn_importo = 40 WHERE codditt = 'DEMO' AND pn_conto = @p0 AND pn_numreg = 99102", CLE__APP.DBTIPO.DBAZI, Conto)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        Assert.True(frm.opPartiteaperte.Checked)
        Assert.False(frm.cmdStatistiche.Enabled)
        Dim dtt As DataTable = frm.dsHlpa.Tables("PRINOT")
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal("CLIENTE 105", NTSCStr(dtt.Rows(0)!xx_conto))
        Assert.Equal(140D, NTSCDec(dtt.Rows(0)!pn_importo))
        dtt.Rows(0)!xx_select = "S"
        dtt.Rows(1)!xx_select = "S"
        frm.cmdOk.PerformClick()
        Assert.Equal("1", oPar.strOut)
        Assert.Equal(140D, oPar.dImporto)
        Assert.Equal(Conto, oPar.lContoCF)
        ' The second ticked item goes back packed in strDescr.
        Assert.Equal("2||0|" & 250D.ToString("0.00") & "|" & 0D.ToString("0.00") & "|" & dtt.Rows(1)!pn_annpar.ToString & "|Z|2|0|" & 0D.ToString("0.000000000") & "|" & Conto, oPar.strDescr)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An account without open items is listed only in date order; Annulla hands back no choice.</summary>
  <Fact>
  Public Sub ContoSenzaPartite_SoloCronologico_AnnullaNonSceglie()
    Dim oCld As CLD__BASE = Dati("N")
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        Assert.True(frm.opCronologico.Checked)
        Assert.False(frm.opPartiteaperte.Enabled)
        Assert.Equal(1, frm.nOrdin)
        Dim dtt As DataTable = frm.dsHlpa.Tables("PRINOT")
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal(99101, NTSCInt(dtt.Rows(0)!pn_numreg))
        frm.cmdAnnulla.PerformClick()
        Assert.Equal("", oPar.strOut)
        Assert.Equal(0, oPar.lNumpar)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The grid, bound before its list was loaded, shows the postings' values in its cells.</summary>
  <Fact>
  Public Sub Apertura_RegistrazioniNelleCelle()
    Dim oCld As CLD__BASE = Dati("N")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(New CLE__PATB, host)
      Try
        Dim grid As DataGridView = frm.grHlpa
        Assert.Equal(3, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal(99101, NTSCInt(grid.Rows(0).Cells("pn_numreg").Value))
        Assert.Equal(250D, NTSCDec(grid.Rows(2).Cells("pn_importo").Value))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
