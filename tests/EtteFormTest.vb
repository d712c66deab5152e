Imports Xunit

''' <summary>
''' 073: the label print FRMMGETTE (BNMGETTE) on CLEMGETTE (217) and CLDMGETTE (026). Its modules
''' (Moduli 36, ModuliExt 4096) are not in the licence, so CLE__APP.CanExecute stops RunChild; the
''' tests open it behind that check, created and Init'ed as RunChild does next, in a host window.
''' </summary>
Public Class EtteFormTest
  Private Const Art As String = "ZZETTE073"

  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGETTE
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
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codtagl) VALUES ('DEMO', '" & Art & "', 'Articolo etichette', 'PZ', 0)")
    oCld.Execute("INSERT INTO barcode (codditt, bc_codart, bc_code, bc_tipo, bc_unmis, bc_quant, bc_fase, bc_tagl) VALUES ('DEMO', '" & Art & "', '8009073000017', 'E', 'PZ', 1, 0, ' ')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM barcode WHERE codditt = 'DEMO' AND bc_codart = '" & Art & "'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = '" & Art & "'")
  End Sub

  ''' <summary>Three labels of the test article (its filter as the article zoom gives it back), printed from the toolbar.</summary>
  Private Sub StampaEtichette(ByVal frm As Object, ByVal strArt As String)
    frm.cbOrigine.SelectedValue = "A"
    frm.strWhereArtico = "artico.ar_codart = '" & strArt & "'"
    frm.edEtiche.Text = "3"
    Assert.Equal("A", NTSCStr(frm.cbOrigine.SelectedValue))
    frm.tlbStampa.PerformClick()
    Application.DoEvents()
  End Sub

  <Fact>
  Public Sub TlbStampa_Articolo_EtichetteInTtstmats()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        StampaEtichette(frm, Art)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tt_matric FROM ttstmats WHERE codditt = 'DEMO' AND instid = " & NTSCInt(frm.lIIstMats) & " AND tt_codart = '" & Art & "'")
        Assert.Equal("", String.Join("|", op.lstRisposte))
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal("8009073000017", NTSCStr(dtt.Rows(0)!tt_matric).Trim)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampa_NessunArticolo_Avvisa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleEtte, CLEMGETTE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        StampaEtichette(frm, Art & "X")
        Assert.Contains(lstMsg, Function(s) s.Contains("Nessun articolo selezionato"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tt_matric FROM ttstmats WHERE codditt = 'DEMO' AND instid = " & NTSCInt(frm.lIIstMats)).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
