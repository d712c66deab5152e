Imports Xunit

''' <summary>070: the bulk change grid FRM__AUTM and the confirm dialog FRM__INFM (BN__AUTM) on CLE__VAAN (394), opened as their caller opens them.</summary>
Public Class AutmFormTest
  Private Function Db(ByVal oApp As CLE__APP) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (99391001, 99391002)")
    Return oCld
  End Function

  Private Function Entita(ByVal oApp As CLE__APP, ByVal oMenu As CLE__MENU, ByVal strCampo As String) As CLE__VAAN
    Dim oCleVaan As New CLE__VAAN
    oCleVaan.Init(oApp, Nothing, oMenu.oCleComm, "ANAGRA", False, "", "")
    oCleVaan.strCampo = strCampo
    oCleVaan.strDescr = "Provincia"
    oCleVaan.lContoDa = 99391001
    oCleVaan.lContoA = 99391002
    Return oCleVaan
  End Function

  ''' <summary>Shown inside a panel of host, as RunChild shows a window in a container (its first showing stands for the activation).</summary>
  Private Function Apri(ByVal oMenu As CLE__MENU, ByVal oCleVaan As CLE__VAAN, ByRef host As Form) As FRM__AUTM
    Dim frm As New FRM__AUTM
    frm.Init(oMenu, Nothing, Ditta)
    frm.InitEntity(oCleVaan)
    host = New Form
    Dim pn As New Panel
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.Parent = pn
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  <Fact>
  Public Sub TlbElabora_NuovaProvincia_InAnagra()
    Dim oApp As CLE__APP = NuovaApp()
    ' Not batch, where the question whether to save the row gets no answer (a Cancel): the operator answers Yes.
    oApp.Batch = False
    Dim op As New OperatoreCheRisponde
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_prov, an_tipo) VALUES ('DEMO', 99391001, 'Cliente 070 A', 'MI', 'C'), ('DEMO', 99391002, 'Cliente 070 B', 'TO', 'C')")
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim host As Form = Nothing
    Dim frm As FRM__AUTM = Apri(oMenu, Entita(oApp, oMenu, "an_prov"), host)
    Try
      Assert.Equal(2, frm.dcAutm.Count)
      frm.dcAutm.Position = 0
      DirectCast(frm.dcAutm.Current, DataRowView)("xx_valorenew") = "RM"
      frm.tlbRecordSalva.PerformClick()
      frm.tlbElabora.PerformClick()
      Dim dtt As DataTable = oCld.OpenRecordset("SELECT an_conto, an_prov FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (99391001, 99391002) ORDER BY an_conto")
      Assert.Equal("RM", NTSCStr(dtt.Rows(0)!an_prov))
      Assert.Equal("TO", NTSCStr(dtt.Rows(1)!an_prov))
    Finally
      ChiudiForm(frm, host)
      op.Dispose()
      Db(oApp)
    End Try
  End Sub

  <Fact>
  Public Sub TlbElabora_SalvataggioAnnullato_NonElabora()
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim op As New OperatoreCheRisponde With {.Risposta = DialogResult.Cancel}
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_prov, an_tipo) VALUES ('DEMO', 99391001, 'Cliente 070 A', 'MI', 'C'), ('DEMO', 99391002, 'Cliente 070 B', 'TO', 'C')")
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim host As Form = Nothing
    Dim frm As FRM__AUTM = Apri(oMenu, Entita(oApp, oMenu, "an_prov"), host)
    Try
      frm.dcAutm.Position = 0
      DirectCast(frm.dcAutm.Current, DataRowView)("xx_valorenew") = "RM"
      frm.tlbElabora.PerformClick()
      Assert.Equal("MI", NTSCStr(oCld.OpenRecordset("SELECT an_prov FROM anagra WHERE codditt = 'DEMO' AND an_conto = 99391001").Rows(0)!an_prov))
    Finally
      ' No drops the edit, so the window closes.
      op.Risposta = DialogResult.No
      ChiudiForm(frm, host)
      op.Dispose()
      Db(oApp)
    End Try
  End Sub

  <Fact>
  Public Sub AutmApri_CampoNonValido_NonApre()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oCleVaan As CLE__VAAN = Entita(oApp, oMenu, "an_conto")
    Dim lstMsg As New List(Of String)
    AddHandler oCleVaan.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Dim host As Form = Nothing
    Dim frm As FRM__AUTM = Apri(oMenu, oCleVaan, host)
    Try
      Assert.Contains(lstMsg, Function(s) s.Contains("an_conto") AndAlso s.Contains("non valido"))
      Assert.True(frm.IsDisposed OrElse Not frm.Visible)
    Finally
      ChiudiForm(frm, host)
    End Try
  End Sub

  <Fact>
  Public Sub Infm_Salta_RichiestaUno()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRM__INFM
    frm.Init(oMenu, Nothing, Ditta)
    frm.InitEntity(Entita(oApp, oMenu, "an_prov"))
    frm.strInfmConto = "99391001"
    frm.strInfmDescr1 = "Cliente 070 A"
    frm.Show()
    Application.DoEvents()
    Try
      Assert.Equal("Cliente 070 A", frm.lbDesconto.Text)
      frm.cmdSalta.PerformClick()
      Assert.Equal(1, frm.nInfmRichiesta)
    Finally
      frm.Dispose()
    End Try
  End Sub
End Class
