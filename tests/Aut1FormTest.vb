Imports Xunit

''' <summary>210: the bulk change grid FRM__AUT1 (BN__AUT1) on CLEMGVAAR (465, the articles), opened as its caller opens it.</summary>
Public Class Aut1FormTest
  Private Function Db(ByVal oApp As CLE__APP) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('T465AUT1A', 'T465AUT1B')")
    Return oCld
  End Function

  Private Function Entita(ByVal oApp As CLE__APP, ByVal oMenu As CLE__MENU, ByVal strCampo As String) As CLEMGVAAR
    Dim oCleVaar As New CLEMGVAAR
    oCleVaar.Init(oApp, Nothing, oMenu.oCleComm, "ARTICO", False, "", "")
    oCleVaar.strCampo = strCampo
    oCleVaar.strDescr = "Ubicazione"
    oCleVaar.strCodartDa = "T465AUT1A"
    oCleVaar.strCodartA = "T465AUT1B"
    Return oCleVaar
  End Function

  ''' <summary>Shown inside a panel of host, as RunChild shows a window in a container (its first showing stands for the activation).</summary>
  Private Function Apri(ByVal oMenu As CLE__MENU, ByVal oCleVaar As CLEMGVAAR, ByRef host As Form) As FRM__AUT1
    Dim frm As New FRM__AUT1
    frm.Init(oMenu, Nothing, Ditta)
    frm.InitEntity(oCleVaar)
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
  Public Sub TlbElabora_NuovaUbicazione_InArtico()
    Dim oApp As CLE__APP = NuovaApp()
    ' Not batch, where the question whether to save the row gets no answer (a Cancel): the operator answers Yes.
    oApp.Batch = False
    Dim op As New OperatoreCheRisponde
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_ubicaz) VALUES ('DEMO', 'T465AUT1A', 'Articolo 210 A', 'A01'), ('DEMO', 'T465AUT1B', 'Articolo 210 B', 'B02')")
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim host As Form = Nothing
    Dim frm As FRM__AUT1 = Apri(oMenu, Entita(oApp, oMenu, "ar_ubicaz"), host)
    Try
      Assert.Equal(2, frm.dcAutm.Count)
      Assert.Equal("S", frm.oCleVaar.strTipo)
      frm.dcAutm.Position = 0
      DirectCast(frm.dcAutm.Current, DataRowView)("xx_valorenew") = "Z99"
      frm.tlbRecordSalva.PerformClick()
      frm.tlbElabora.PerformClick()
      Dim dtt As DataTable = oCld.OpenRecordset("SELECT ar_codart, ar_ubicaz FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('T465AUT1A', 'T465AUT1B') ORDER BY ar_codart")
      Assert.Equal("Z99", NTSCStr(dtt.Rows(0)!ar_ubicaz))
      Assert.Equal("B02", NTSCStr(dtt.Rows(1)!ar_ubicaz))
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
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_ubicaz) VALUES ('DEMO', 'T465AUT1A', 'Articolo 210 A', 'A01'), ('DEMO', 'T465AUT1B', 'Articolo 210 B', 'B02')")
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim host As Form = Nothing
    Dim frm As FRM__AUT1 = Apri(oMenu, Entita(oApp, oMenu, "ar_ubicaz"), host)
    Try
      frm.dcAutm.Position = 0
      DirectCast(frm.dcAutm.Current, DataRowView)("xx_valorenew") = "Z99"
      frm.tlbElabora.PerformClick()
      Assert.Equal("A01", NTSCStr(oCld.OpenRecordset("SELECT ar_ubicaz FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'T465AUT1A'").Rows(0)!ar_ubicaz))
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
    Dim oCleVaar As CLEMGVAAR = Entita(oApp, oMenu, "ar_codart")
    Dim lstMsg As New List(Of String)
    AddHandler oCleVaar.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Dim host As Form = Nothing
    Dim frm As FRM__AUT1 = Apri(oMenu, oCleVaar, host)
    Try
      Assert.Contains(lstMsg, Function(s) s.Contains("ar_codart") AndAlso s.Contains("non valido"))
      Assert.True(frm.IsDisposed OrElse Not frm.Visible)
    Finally
      ChiudiForm(frm, host)
    End Try
  End Sub
End Class
