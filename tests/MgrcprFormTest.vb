Imports Xunit

''' <summary>254: the price recalculation dialog FRMMGRCPR (BNMGRCPR) on CLEMGRCPR (427) and CLDMGRCPR (029), opened through RunChild as a document row opens it.</summary>
Public Class MgrcprFormTest
  Private Const Codart As String = "ZZRCPR01"
  Private ReadOnly dtDoc As New Date(2026, 6, 15)

  ''' <summary>An article with a 20% markup, its last cost and the prices of lists 1 (100) and 2 (90) since 2020.</summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_perqta, ar_flricmar, ar_ricar1, ar_ricar2) VALUES (@p0, @p1, 'Articolo ricalcolo prezzi', 'PZ', 1, 'R', 20, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
    oCld.ExecutePar("INSERT INTO artprox (codditt, apx_codart, apx_fase, apx_ultcos) VALUES (@p0, @p1, 0, 70)", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
    For Each n As Integer In New Integer() {1, 2}
      oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_tipo, lc_conto, lc_listino, lc_codvalu, lc_codlavo, lc_codtpro, lc_unmis, lc_fase, lc_daquant, lc_aquant, lc_datagg, lc_datscad, lc_prezzo)" &
                      " VALUES (@p0, @p1, ' ', 0, @p2, 0, 0, 0, 'PZ', 0, 0, 9999999999, @p3, @p4, @p5)", CLE__APP.DBTIPO.DBAZI, Ditta, Codart, n, New Date(2020, 1, 1), New Date(2099, 12, 31), If(n = 1, 100D, 90D))
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
    oCld.ExecutePar("DELETE FROM artprox WHERE codditt = @p0 AND apx_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
  End Sub

  ''' <summary>The dialog as a purchase document row opens it: base price 80 of 1 PZ of the article on the document date.</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim par As New CLE__CLDP
    par.Ditta = Ditta
    par.dPar4 = 1
    par.dPar5 = 80
    par.strPar1 = Codart
    par.strPar2 = dtDoc.ToShortDateString
    par.strPar3 = "PZ"
    host = New Form
    Dim pn As New Panel
    pn.Dock = DockStyle.Fill
    host.Controls.Add(pn)
    host.Show()
    Assert.True(oMenu.RunChild("SytaVan", "FRMMGRCPR", "", Ditta, "", "BNMGRCPR", par, "", False, True, 0, pn))
    Application.DoEvents()
    Return pn.Controls(0)
  End Function

  Private Function PrezzoDal(ByVal oCld As CLD__BASE, ByVal nListino As Integer, ByVal dtData As Date) As DataTable
    Return oCld.OpenRecordsetPar("SELECT lc_prezzo FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_listino = @p2 AND lc_datagg = @p3", CLE__APP.DBTIPO.DBAZI, Ditta, Codart, nListino, dtData)
  End Function

  <Fact>
  Public Sub CmdOk_PrezziRicalcolati_InListini()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        ' 80 with the 20% markup is 96 for list 1; list 2 keeps its ratio to list 1 (90 / 100): 86.4.
        Assert.Equal(70D, NTSCDec(frm.edUltimoCosto.Text))
        Assert.Equal(96D, NTSCDec(frm.edPrezzoNew1.Text))
        Assert.Equal(86.4D, NTSCDec(frm.edPrezzoNew2.Text))
        Assert.Equal(100D, NTSCDec(frm.edPrezzoOld1.Text))
        frm.cmdOk.PerformClick()
        Assert.Equal(96D, NTSCDec(PrezzoDal(oCld, 1, dtDoc).Rows(0)!lc_prezzo))
        Assert.Equal(86.4D, NTSCDec(PrezzoDal(oCld, 2, dtDoc).Rows(0)!lc_prezzo))
        Assert.Equal(0, PrezzoDal(oCld, 3, dtDoc).Rows.Count)
        ' The prices in force at the document date are now the ones written.
        Assert.Equal(96D, NTSCDec(frm.edPrezzoOld1.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdOk_QuantitaIniMaggioreFin_NonScrive()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleRcpr, CLEMGRCPR).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.edQuantIni.Text = "10"
        frm.edQuantFin.Text = "5"
        frm.cmdOk.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("quantità iniziale"))
        Assert.Equal(0, PrezzoDal(oCld, 1, dtDoc).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
