Imports Xunit

''' <summary>
''' 129: the deletion of the agents' commissions FRMPRCAPR (BNPRCAPR, C#) on 620 CLEPRCAPR and 621 CLDPRCAPR,
''' opened behind the licence check as RunChild opens it (the demo licence lacks its module); agents 9129/9130, commissions of 2001.
''' </summary>
Public Class PrcaprFormTest
  Private Function Db() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM provvig WHERE codditt = 'DEMO' AND pv_codage IN (9129, 9130)")
    oCld.Execute("DELETE FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage IN (9129, 9130)")
    Return oCld
  End Function

  ''' <summary>Agent 9129 with a settled and an unsettled commission of March, and one of December; agent 9130 with one of March.</summary>
  Private Function Provvigioni() As CLD__BASE
    Dim oCld As CLD__BASE = Db()
    oCld.Execute("INSERT INTO tabcage (codditt, tb_codcage, tb_descage) VALUES ('DEMO', 9129, 'Agente provvigioni'), ('DEMO', 9130, 'Altro agente')")
    oCld.Execute("INSERT INTO provvig (codditt, pv_codage, pv_progr, pv_datdoc, pv_scflsaldato, pv_provv) VALUES " & _
                 "('DEMO', 9129, 1, '2001-03-10', 'S', 10), ('DEMO', 9129, 2, '2001-03-20', 'N', 20), " & _
                 "('DEMO', 9129, 3, '2001-12-10', 'S', 30), ('DEMO', 9130, 4, '2001-03-10', 'S', 40)")
    Return oCld
  End Function

  Private Function Restano(ByVal oCld As CLD__BASE) As String
    Dim lst As New List(Of String)
    For Each r As DataRow In oCld.OpenRecordset("SELECT pv_progr FROM provvig WHERE codditt = 'DEMO' AND pv_codage IN (9129, 9130) ORDER BY pv_progr").Rows
      lst.Add(r!pv_progr.ToString)
    Next
    Return String.Join(",", lst)
  End Function

  ''' <summary>The settled commissions of agent 9129 up to June go; the others stay and the count is told.</summary>
  <Fact>
  Public Sub TlbEsegui_SaldateFinoAData_Cancellate()
    Dim oCld As CLD__BASE = Provvigioni()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPRCAPR, host)
      Try
        frm.edDtelaborazione.Text = "30/06/2001"
        frm.edCodageda.Text = "9129"
        frm.edCodagea.Text = "9129"
        frm.ckSaldate.Checked = True
        frm.tlbEsegui.PerformClick()
        Application.DoEvents()
        Assert.Equal("2,3,4", Restano(oCld))
        ' The question before and the count after.
        Assert.Equal(2, op.lstRisposte.Count)
      Finally
        ChiudiForm(frm, host)
        Db()
      End Try
    End Using
  End Sub

  ''' <summary>An agent the company lacks is refused and the field goes back; a start agent above the end one too.</summary>
  <Fact>
  Public Sub CodiceAgente_InesistenteOInvertito_Rifiutato()
    Dim oCld As CLD__BASE = Provvigioni()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPRCAPR, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleCapr, CLEPRCAPR).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.edCodagea.Text = "9130"
        frm.edCodagea_Validated(frm.edCodagea, EventArgs.Empty)
        Assert.Equal("Altro agente", CStr(frm.lbAgentea.Text))
        frm.edCodageda.Text = "9128"
        frm.edCodageda_Validated(frm.edCodageda, EventArgs.Empty)
        Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
        Assert.Equal("", CStr(frm.lbAgenteda.Text))
        frm.edCodageda.Text = "9131"
        frm.edCodageda_Validated(frm.edCodageda, EventArgs.Empty)
        ' A box for each refusal; the field takes back its last good value.
        Assert.Equal(2, op.lstRisposte.Count)
        Assert.Equal(0, CLN__STD.NTSCInt(frm.edCodageda.Text))
        Assert.Equal("1,2,3,4", Restano(oCld))
      Finally
        ChiudiForm(frm, host)
        Db()
      End Try
    End Using
  End Sub

  ''' <summary>An agent the company lacks, typed first in A agente, is refused and the field goes back to its start, 9999.</summary>
  <Fact>
  Public Sub CodiceAgenteA_PrimoInesistente_TornaA9999()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPRCAPR, host)
      Try
        frm.edCodagea.Text = "9131"
        frm.edCodagea_Validated(frm.edCodagea, EventArgs.Empty)
        Assert.Equal(9999, CLN__STD.NTSCInt(frm.edCodagea.Text))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Da agente above A agente, Tab: after the refusal's message the box, reset, is drawn as it is, enabled
  ''' (reset while the message box disabled the window behind, it kept the greyed look until clicked).
  ''' </summary>
  <Fact>
  Public Sub CodiceAgente_DopoIlMessaggio_DisegnatoAbilitato()
    Dim host As Form = Nothing
    ' the operator reads the message a while (a key typed before answering), as the window behind is painted meanwhile
    Using op As New OperatoreCheRisponde With {.Lettera = "x"}
      Dim frm As Object = ApriDietroLicenza(New FRMPRCAPR, host)
      Try
        Dim ed As TextBox = frm.edCodageda
        Digita(ed, "99999")
        PremiTasto(ed, Keys.Tab)
        Application.DoEvents()
        Assert.Equal(1, op.lstRisposte.Count)
        Dim strVisto As String = Schermata(ed)
        ed.Refresh()
        Assert.Equal(Schermata(ed), strVisto)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
