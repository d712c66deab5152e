Imports Xunit

''' <summary>
''' 071: the serial numbers zoom FRMCSHLMA (BNCSHLMA) on CLECSHLMA (560, BECSHLMA) and CLDCSHLMA
''' (225), and its components window FRMCSHLCO. Callers open the zoom with a CLE__PATB (article,
''' customer, their WHERE text): here it is Init'ed the same way and shown in a panel of a host window.
''' </summary>
Public Class CshlmaFormTest
  Private Const Conto As Integer = 99071

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric, rl_conto, rl_coddest, rl_status, rl_tipomatr) VALUES ('DEMO', 'ART071', 'M071A', @p0, 0, ' ', 'P')", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric, rl_conto, rl_coddest, rl_status, rl_tipomatr) VALUES ('DEMO', 'ART071', 'M071B', @p0, 0, 'A', 'A')", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.Execute("INSERT INTO nnmatrcom (codditt, rlc_codart, rlc_matric, rlc_riga, rlc_codfigl, rlc_quant) VALUES ('DEMO', 'ART071', 'M071A', 1, 'FIG071', 2)")
    ' M071A is on a contract's row.
    oCld.Execute("INSERT INTO nnmovctra (codditt, nnr_numcontr, nnr_riga, nnr_rinnid, nnr_codart, nnr_matric) VALUES ('DEMO', 907101, 1, 1, 'ART071', 'M071A')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM nnmatrics WHERE codditt = 'DEMO' AND rl_codart = 'ART071'")
    oCld.Execute("DELETE FROM nnmatrcom WHERE codditt = 'DEMO' AND rlc_codart = 'ART071'")
    oCld.Execute("DELETE FROM nnmovctra WHERE codditt = 'DEMO' AND nnr_numcontr = 907101")
  End Sub

  Private Function Mostra(ByVal frm As Object, ByVal pn As Panel) As Object
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  Private Function ApriZoom(ByVal oPar As CLE__PATB, ByRef host As Form) As Object
    oPar.strCodart = "ART071"
    oPar.lContoCF = Conto
    oPar.strCodPdc = "rl_codart = 'ART071'"
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(CLN__STD.DirParti(oApp.NetDir, "BNCSHLMA"), "BNCSHLMA.dll"))
    Dim frm As Object = Activator.CreateInstance(asm.GetType("SytaVan.FRMCSHLMA"))
    Assert.True(frm.Init(oMenu, "ZOOMHLMA", oPar, Ditta))
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    Return Mostra(frm, pn)
  End Function

  <Fact>
  Public Sub Ricerca_SenzaDisinstallate_SelezionaEComponenti()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Dim frmCo As Object = Nothing
      Try
        ' Opening searches with every status: both serial numbers of the article.
        Assert.Equal(2, frm.dsHlma.Tables("NNMATRICS").Rows.Count)
        ' The operator drops the dismantled ones: the choice is kept and applied when the zoom opens again.
        frm.ckDisinstallata.Checked = False
        ChiudiForm(frm, host)
        frm = ApriZoom(oPar, host)
        Dim dtt As DataTable = frm.dsHlma.Tables("NNMATRICS")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("M071A", NTSCStr(dtt.Rows(0)!rl_matric))
        Assert.Equal("In uso", NTSCStr(dtt.Rows(0)!xx_status))
        Assert.Equal("S", NTSCStr(dtt.Rows(0)!xx_esistecontr))
        ' Its components, in the window the zoom opens for them, on the same entity.
        Dim oCle As CLECSHLMA = frm.oCleHlma
        oCle.lHlcoConto = Conto
        oCle.strHlcoCodart = "ART071"
        oCle.strHlcoMatric = "M071A"
        frmCo = Activator.CreateInstance(frm.GetType.Assembly.GetType("SytaVan.FRMCSHLCO"))
        frmCo.Init(frm.oMenu, New CLE__CLDP, Ditta)
        frmCo.InitEntity(oCle)
        Mostra(frmCo, host.Controls(0))
        Dim dttCo As DataTable = frmCo.dsHlco.Tables("NNMATRCOM")
        Assert.Equal(1, dttCo.Rows.Count)
        Assert.Equal("FIG071", NTSCStr(dttCo.Rows(0)!rlc_codfigl))
        ' Confirming hands the found rows back, the current one selected (closing keeps the statuses: all again).
        frm.ckDisinstallata.Checked = True
        frm.cmdSeleziona.PerformClick()
        Dim dsOut As DataSet = DirectCast(oPar.oParam, DataSet)
        Assert.Equal("S", NTSCStr(dsOut.Tables("NNMATRICS").Rows(0)!xx_seleziona))
      Finally
        If frmCo IsNot Nothing Then frmCo.Close()
        frm.ckDisinstallata.Checked = True
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Estensioni, on two serial numbers' anaext rows: the extended fields window FRM__HLE3 is answered with the operator strOp and
  ''' the value strVal typed for ax_descr1, then OK; gives the fields it listed, and in strPreso the operator the cell took.
  ''' </summary>
  Private Function Estensioni(ByVal oCld As CLD__BASE, ByVal frm As Object, ByVal strOp As String, ByVal strVal As String, ByRef strPreso As String) As List(Of String)
    oCld.Execute("DELETE FROM anaext WHERE codditt = 'DEMO' AND ax_codart = 'ART071'")
    oCld.Execute("INSERT INTO anaext (codditt, ax_codart, ax_matric, ax_descr1) VALUES ('DEMO', 'ART071', 'M071A', 'ROSSO')")
    oCld.Execute("INSERT INTO anaext (codditt, ax_codart, ax_matric, ax_descr1) VALUES ('DEMO', 'ART071', 'M071B', 'BLU')")
    Dim lstCampi As New List(Of String)
    Dim strCella As String = Nothing
    Using tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRM__HLE3" AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim h As Object = f
                                 Dim grid As DataGridView = h.grCampi
                                 For Each r As DataGridViewRow In grid.Rows : lstCampi.Add(NTSCStr(r.Cells("xx_campo").Value)) : Next
                                 Dim nRiga As Integer = lstCampi.IndexOf("ax_descr1")
                                 ScriviCella(grid, nRiga, "xx_operatore", strOp)
                                 strCella = NTSCStr(grid.Rows(nRiga).Cells("xx_operatore").Value)
                                 ScriviCella(grid, nRiga, "xx_valore", strVal)
                                 h.cmdOk.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      frm.cmdEstensioni.PerformClick()
    End Using
    strPreso = strCella
    Return lstCampi
  End Function

  ''' <summary>A colour typed for ax_descr1 with "=" and OK: the search finds only the serial number whose extension has it.</summary>
  <Fact>
  Public Sub Estensioni_FiltroSuUnCampo_SoloLaMatricolaCheLoHa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        Dim lstCampi As List(Of String) = Estensioni(oCld, frm, "=", "ROSSO", Nothing)
        Assert.Contains("ax_descr1", lstCampi)
        Assert.DoesNotContain("ax_matric", lstCampi)
        frm.cmdRicerca.PerformClick()
        Dim dtt As DataTable = frm.dsHlma.Tables("NNMATRICS")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("M071A", NTSCStr(dtt.Rows(0)!rl_matric))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.Execute("DELETE FROM anaext WHERE codditt = 'DEMO' AND ax_codart = 'ART071'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' An operator the window doesn't offer ("?") typed for ax_descr1 is not taken: the condition stays out and the search
  ''' finds both serial numbers (taken, it made SQL that failed, with an empty grid and no message).
  ''' </summary>
  <Fact>
  Public Sub Estensioni_OperatoreNonOfferto_NonPreso()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        Dim strPreso As String = Nothing
        Estensioni(oCld, frm, "?", "ROSSO", strPreso)
        Assert.Equal("", strPreso)
        frm.cmdRicerca.PerformClick()
        Assert.Equal(2, frm.dsHlma.Tables("NNMATRICS").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.Execute("DELETE FROM anaext WHERE codditt = 'DEMO' AND ax_codart = 'ART071'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on the parent article, a field set up with its table number (1, the articles): the
  ''' articles zoom opens (code and descriptions) and the code picked comes into the field.
  ''' The text typed for another zoom before (a screen's own zoom window took it) does not filter this one.
  ''' </summary>
  <Fact>
  Public Sub Zoom_PadreConNumeroTabella_ScegliLArticolo()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'PAD071'")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES ('DEMO', 'PAD071', 'Padre di prova', 'PZ')")
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde, z As New SceltaDaZoom("ar_codart", "PAD071")
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        frm.ckPadre.Checked = True
        frm.edPadre.Focus()
        Application.DoEvents()
        NTSZOOM.SetFastZoom("ZZ071", New CLE__PATB)
        frm.FRMCSHLMA_KeyDown(frm, New KeyEventArgs(Keys.F5))
        Assert.Equal("PAD071", NTSCStr(frm.edPadre.Text))
        Assert.Equal("ar_codart", z.lstColonne(0))
        Assert.Contains("ar_descr", z.lstColonne)
        Assert.DoesNotContain("ar_unmis", z.lstColonne)
      Finally
        frm.ckPadre.Checked = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'PAD071'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on the destination (the customer's filter on): the destinations zoom lists only the
  ''' destinations of the customer the caller gives (lContoCF) and the one picked gives its code
  ''' (dd_coddest), not the customer's.
  ''' </summary>
  <Fact>
  Public Sub Zoom_Destinazione_SoloDelClienteEDaIlSuoCodice()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Conto, Conto + 1)
    oCld.ExecutePar("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest) VALUES ('DEMO', @p0, 1, 'Sede'), ('DEMO', @p1, 2, 'Magazzino'), ('DEMO', @p2, 3, 'Altro cliente')", CLE__APP.DBTIPO.DBAZI, Conto, Conto, Conto + 1)
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde, z As New SceltaDaZoom("dd_coddest", "2")
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        frm.ckCoddest.Checked = True
        frm.edCoddest.Focus()
        Application.DoEvents()
        frm.FRMCSHLMA_KeyDown(frm, New KeyEventArgs(Keys.F5))
        Assert.Equal("2", NTSCStr(frm.edCoddest.Text))
        Assert.Equal({"1", "2"}, z.lstCodici.ToArray)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Conto, Conto + 1)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Ricerca_NessunTipoMatricola_NonCerca()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        frm.ckPrincipale.Checked = False
        frm.ckAccessorio.Checked = False
        frm.cmdRicerca.PerformClick()
        Assert.Equal(1, op.lstRisposte.Count)
        ' The rows of the last search stay.
        Assert.Equal(2, frm.dsHlma.Tables("NNMATRICS").Rows.Count)
      Finally
        frm.ckPrincipale.Checked = True
        frm.ckAccessorio.Checked = True
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Componenti_MatricolaSenzaComponenti_Messaggio()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        ' M071B (the second row) has no components: the window is not opened.
        frm.dcHlma.Position = 1
        Assert.Equal("M071B", NTSCStr(frm.grvZoom.NTSGetCurrentDataRow("rl_matric")))
        frm.cmdComponenti.PerformClick()
        Assert.Equal(1, op.lstRisposte.Count)
        Assert.Equal("", NTSCStr(frm.oCleHlma.strHlcoMatric))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Every status unticked (the types kept) when the zoom closes: opened again, all the statuses are back on and the
  ''' first search runs, with no warning.
  ''' </summary>
  <Fact>
  Public Sub Apertura_NessunoStatusSalvato_CercaConTutti()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        frm.ckInuso.Checked = False
        frm.ckDisinstallata.Checked = False
        frm.ckPersa.Checked = False
        frm.ckUsoNoServizi.Checked = False
        frm.ckAltro.Checked = False
        ChiudiForm(frm, host)
        frm = ApriZoom(oPar, host)
        Assert.Empty(op.lstRisposte)
        Assert.True(frm.ckInuso.Checked)
        Assert.Equal(2, frm.dsHlma.Tables("NNMATRICS").Rows.Count)
      Finally
        For Each strCk As String In New String() {"ckInuso", "ckDisinstallata", "ckPersa", "ckUsoNoServizi", "ckAltro"}
          CallByName(frm, strCk, CallType.Get).Checked = True
        Next
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Delete pressed while the grid has the focus leaves the description as it is (only digits and letters start a new one).</summary>
  <Fact>
  Public Sub Griglia_TastoCanc_DescrizioneInvariata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        frm.edDescr.Text = ""
        frm.grZoom.Focus()
        Application.DoEvents()
        Assert.True(frm.grvZoom.Focused)
        frm.FRMCSHLMA_KeyDown(frm, New KeyEventArgs(Keys.Delete))
        Assert.Equal("", NTSCStr(frm.edDescr.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
