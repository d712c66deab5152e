Imports System.IO
Imports Xunit

''' <summary>
''' 136: the standard cost of the bills of materials FRMDBSTDB (BNDBSTDB) on CLEDBSTDB (187), its
''' explosion base CLEDBTRDB (657) and CLDDBSTDB / CLDDBTRDB (656, 655), opened behind the licence
''' check (the production module). A bill of two levels made here is exploded and printed from the
''' toolbar; the work table TTSTDB holds the quantities of the explosion.
''' </summary>
Public Class DbstdbFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    For Each strCod As String In New String() {"ZZ136PF", "ZZ136SL", "ZZ136MP1", "ZZ136MP2"}
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesfasi, ar_codtagl, ar_perqta, ar_tipoopz, ar_ultfase) VALUES ('DEMO', " &
                   "@p0, @p1, 'PZ', 'N', 0, 1, ' ', 0)", CLE__APP.DBTIPO.DBAZI, strCod, "Articolo " & strCod)
    Next
    ' ZZ136PF: 2 ZZ136SL and 3 ZZ136MP1 each; ZZ136SL: 4 ZZ136MP2 each.
    For Each r As String() In New String()() {New String() {"ZZ136PF", "1", "ZZ136SL", "2"}, New String() {"ZZ136PF", "2", "ZZ136MP1", "3"},
                                              New String() {"ZZ136SL", "1", "ZZ136MP2", "4"}}
      oCld.ExecutePar("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant, md_unmis, md_quantump, md_ump, md_interr, md_proven) VALUES ('DEMO', " &
                   "@p0, @p1, @p2, @p3, 'PZ', @p4, 'PZ', 'N', 'C')", CLE__APP.DBTIPO.DBAZI, r(0), CInt(r(1)), r(2), CDec(r(3)), CDec(r(3)))
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movdis WHERE codditt = 'DEMO' AND md_coddb LIKE 'ZZ136%'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ136%'")
  End Sub

  ''' <summary>The article typed in the "from" field, which the operator leaves with Tab.</summary>
  Private Sub Articolo(ByVal frm As FRMDBSTDB, ByVal strCodart As String)
    Digita(frm.edDaCodart, strCodart)
    PremiTasto(frm.edDaCodart, Keys.Tab)
  End Sub

  <Fact>
  Public Sub TlbStampa_EsplodeLaDistintaDueLivelliEStampa()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt"), "BSDBSTD*.RPT")
      File.Copy(f, Path.Combine(strRpt, Path.GetFileName(f)), True)
    Next
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Articolo(frm, "ZZ136PF")
        Assert.Equal("ZZ136PF", frm.edAcodart.Text)
        Digita(frm.edQuant, "5")
        frm.tlbStampa.PerformClick()

        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_liv, tt_codfigli, tt_quant, tt_quantump, tt_codpadre FROM ttstdb WHERE codditt = 'DEMO' AND instid = @p0" &
                                                  " AND tt_codart = 'ZZ136PF' ORDER BY tt_progr", CLE__APP.DBTIPO.DBAZI, frm.oCleStdb.nIITTstdb)
        Assert.Equal(3, dtt.Rows.Count)
        ' In explosion order: the semi-finished part, its material one level down, the other material.
        Assert.Equal("ZZ136SL", NTSCStr(dtt.Rows(0)!tt_codfigli).Trim)
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)!tt_quant))
        Assert.Equal("1", NTSCStr(dtt.Rows(0)!tt_liv).Trim)
        Assert.Equal("ZZ136MP2", NTSCStr(dtt.Rows(1)!tt_codfigli).Trim)
        Assert.Equal(40D, NTSCDec(dtt.Rows(1)!tt_quantump))
        Assert.Equal("2", NTSCStr(dtt.Rows(1)!tt_liv).Trim)
        Assert.Equal("ZZ136SL", NTSCStr(dtt.Rows(1)!tt_codpadre).Trim)
        Assert.Equal("ZZ136MP1", NTSCStr(dtt.Rows(2)!tt_codfigli).Trim)
        Assert.Equal(15D, NTSCDec(dtt.Rows(2)!tt_quant))

        Dim files() As String = Directory.GetFiles(strPrint)
        Assert.Single(files)
        Dim strTesto As String = File.ReadAllText(files(0))
        Assert.Contains("ZZ136MP2", strTesto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Stampa su griglia (F11): FRMDBGRDB's grid shown in its window holds the exploded rows.</summary>
  <Fact>
  Public Sub TlbStampaGriglia_GrigliaConLeRigheDellEsplosione()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim nRighe As Integer = -1
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRMDBGRDB AndAlso f.Visible Then
                                 tmr.Stop()
                                 ' the grid on the window, the one the operator sees
                                 Dim grid As DataGridView = f.Controls.Find("grGrdb", True)(0)
                                 nRighe = grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                 f.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Articolo(frm, "ZZ136PF")
        Digita(frm.edQuant, "5")
        tmr.Start()
        frm.tlbStampaGriglia.PerformClick()
        Assert.True(nRighe > 0)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An article without a bill of materials: the entity finds nothing to explode and says so; nothing is printed.</summary>
  <Fact>
  Public Sub TlbStampa_ArticoloSenzaDistinta_Messaggio()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleStdb.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Articolo(frm, "ZZ136MP1")
        frm.tlbStampa.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Non è stato trovato alcun articolo da elaborare"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT 1 FROM ttstdb WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, frm.oCleStdb.nIITTstdb).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "U" beside the to-article: a variant article becomes the last variant of its root; an article
  ''' without sizes is left as typed, an unknown code is refused as the field is left.
  ''' </summary>
  <Fact>
  Public Sub CmdUltimo_UltimaVarianteDellArticoloA()
    Dim oCld As CLD__BASE = Dati()
    For Each strCod As String In New String() {"ZZ136V01", "ZZ136V03", "ZZ136V02"}
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesfasi, ar_codtagl, ar_codroot, ar_perqta, ar_tipoopz, ar_ultfase) VALUES ('DEMO', " &
                   "@p0, 'Variante', 'PZ', 'N', 1, 'ZZ136V', 1, ' ', 0)", CLE__APP.DBTIPO.DBAZI, strCod)
    Next
    ' The arrows work for the sizes and colours module (MLxIN); without it they stay disabled.
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    oApp.ActKey.ModuliExtAzienda = CLE__MENU.MNU__DITTMOD.MLxIN
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMDBSTDB
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    Dim host As New Form
    Using op As New OperatoreCheRisponde
      Try
        frm.TopLevel = False
        host.Controls.Add(frm)
        host.Show()
        frm.Show()
        Application.DoEvents()
        Assert.True(frm.cmdUltimo.Enabled)
        Digita(frm.edAcodart, "ZZ136V01")
        Clicca(frm.cmdUltimo, 5)
        Assert.Equal("ZZ136V03", frm.edAcodart.Text)
        Digita(frm.edAcodart, "ZZ136PF")
        Clicca(frm.cmdUltimo, 5)
        Assert.Equal("ZZ136PF", frm.edAcodart.Text)
        Digita(frm.edAcodart, "ZZ136NONCE")
        Clicca(frm.cmdUltimo, 5)
        Assert.Contains("Codice articolo inesistente.", op.lstTesti)
        Assert.Equal("", frm.edAcodart.Text)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A message box leaves the window's options as they were: "Escludi articoli fittizzi" stays ticked.</summary>
  <Fact>
  Public Sub TlbStampa_SenzaArticoli_OpzioniInvariate()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Assert.True(frm.ckEscludiArticoliFittizzi.Checked)
        frm.tlbStampa.PerformClick()
        Assert.Contains("Selezionare prima gli articoli da analizzare!", op.lstTesti)
        Assert.True(frm.ckEscludiArticoliFittizzi.Checked)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>Two bills exploded together: the one whose article has no size table writes its rows with no size, whatever the one before had.</summary>
  <Fact>
  Public Sub TlbStampa_ArticoloSenzaTaglieDopoUnoConTaglie_RigheSenzaTaglia()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabtagl WHERE codditt = 'DEMO' AND tb_codtagl = 9136")
    oCld.Execute("INSERT INTO tabtagl (codditt, tb_codtagl, tb_dest01) VALUES ('DEMO', 9136, 'XL')")
    oCld.Execute("UPDATE artico SET ar_codtagl = 9136 WHERE codditt = 'DEMO' AND ar_codart = 'ZZ136PF'")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Articolo(frm, "ZZ136PF")
        Digita(frm.edAcodart, "ZZ136SL")
        PremiTasto(frm.edAcodart, Keys.Tab)
        frm.tlbStampa.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_codart, tt_tcindtagl FROM ttstdb WHERE codditt = 'DEMO' AND instid = @p0 ORDER BY tt_progr",
                                                  CLE__APP.DBTIPO.DBAZI, frm.oCleStdb.nIITTstdb)
        Dim lstPf As List(Of DataRow) = dtt.Rows.Cast(Of DataRow).Where(Function(r) NTSCStr(r!tt_codart).Trim = "ZZ136PF").ToList
        Dim lstSl As List(Of DataRow) = dtt.Rows.Cast(Of DataRow).Where(Function(r) NTSCStr(r!tt_codart).Trim = "ZZ136SL").ToList
        Assert.NotEmpty(lstPf)
        Assert.All(lstPf, Sub(r) Assert.Equal(1, NTSCInt(r!tt_tcindtagl)))
        Assert.NotEmpty(lstSl)
        Assert.All(lstSl, Sub(r) Assert.Equal(0, NTSCInt(r!tt_tcindtagl)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.Execute("DELETE FROM tabtagl WHERE codditt = 'DEMO' AND tb_codtagl = 9136")
      End Try
    End Using
  End Sub
End Class
