Imports Xunit

''' <summary>
''' 211: the agents program FRMPRCAGE (BNPRCAGE) on CLEPRCAGE (665) and CLDPRCAGE (666), with its
''' commission rules in the control NTSXXPROV (668).
''' </summary>
Public Class PrcageFormTest
  Private Const Codcage As Integer = 9871

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM perprov WHERE codditt = 'DEMO' AND per_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage)
    oCld.ExecutePar("DELETE FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage)
  End Sub

  ''' <summary>A new agent from the toolbar, its code and name typed into the bound row.</summary>
  Private Sub NuovoAgente(ByVal frm As Object, ByVal strNome As String)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcCage.Current, DataRowView)
    drv("tb_codcage") = Codcage
    drv("tb_descage") = strNome
    drv.EndEdit()
  End Sub

  <Fact>
  Public Sub TlbSalva_AgenteConProvvigione_TabcageEPerprov()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNPRCAGE", "FRMPRCAGE", host)
      Try
        NuovoAgente(frm, "Agente di prova 211")
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_descage, tb_tippro FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Agente di prova 211", NTSCStr(dtt.Rows(0)!tb_descage))
        Assert.Equal("F", NTSCStr(dtt.Rows(0)!tb_tippro))

        ' The commission page opens the agent's rules; a rule of 5% is added and saved.
        frm.tsCage.SelectedTabPageIndex = 2
        Application.DoEvents()
        Dim dttProv As DataTable = frm.ceProvv.dttProv
        Assert.Equal(0, dttProv.Rows.Count)
        frm.ceProvv.tlbProvNuovo.PerformClick()
        dttProv.Rows(0)("per_provv") = 5
        frm.tlbSalva.PerformClick()
        dtt = oCld.OpenRecordsetPar("SELECT per_provv FROM perprov WHERE codditt = 'DEMO' AND per_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(5D, NTSCDec(dtt.Rows(0)!per_provv))

        ' Deleting the agent takes its rules away too.
        frm.tlbCancella.PerformClick()
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tb_codcage FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage).Rows.Count)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT per_provv FROM perprov WHERE codditt = 'DEMO' AND per_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_NominativoVuoto_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNPRCAGE", "FRMPRCAGE", host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleCage, CLEPRCAGE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoAgente(frm, " ")
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Nominativo agente obbligatorio"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tb_codcage FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage = @p0", CLE__APP.DBTIPO.DBAZI, Codcage).Rows.Count)
      Finally
        frm.dsCage.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A saved agent with a rule of 5%, Ctrl+Del on the rule in the commission grid: the rule goes, the agent stays.</summary>
  <Fact>
  Public Sub GrigliaProvvigioni_CtrlCanc_CancellaLaRegolaNonLAgente()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNPRCAGE", "FRMPRCAGE", host)
      Try
        NuovoAgente(frm, "Agente di prova 211")
        frm.tlbSalva.PerformClick()
        frm.tsCage.SelectedTabPageIndex = 2
        Application.DoEvents()
        frm.ceProvv.tlbProvNuovo.PerformClick()
        frm.ceProvv.dttProv.Rows(0)("per_provv") = 5
        frm.tlbSalva.PerformClick()
        Dim grid As DataGridView = frm.ceProvv.grProv
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("per_provv").Index, 0, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        PremiTasto(grid, Keys.Control Or Keys.Delete)
        Assert.Empty(DirectCast(frm.ceProvv.dttProv, DataTable).Select())
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT tb_codcage FROM tabcage WHERE codditt = @p0 AND tb_codcage = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codcage).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Answers the message boxes: No to the first nNo, Yes to the others; their texts in lstTesti.</summary>
  Private Class Operatore
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Public lstTesti As New List(Of String)
    Private nNo As Integer

    Public Sub New(ByVal nNo As Integer)
      Me.nNo = nNo
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
        If f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          Dim fi As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
          lstTesti.Add(If(fi Is Nothing, "", CStr(fi.GetValue(f))))
          f.DialogResult = If(lstTesti.Count <= nNo, DialogResult.No, DialogResult.Yes)
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Dispose()
    End Sub
  End Class

  ''' <summary>
  ''' On an empty table (the window starts a blank agent), Nuovo (the untouched agent is no change: no question), agent 98
  ''' typed and saved: the blank agent the window started is no row, agent 98 alone is saved.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_TabellaVuota_SalvaIlSoloAgenteDigitato()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM perprov WHERE codditt = 'DEMO'")
    oCld.Execute("DELETE FROM tabcage WHERE codditt = 'DEMO'")
    Dim host As Form = Nothing
    Using op As New Operatore(0)
      Dim frm As Object = ApriForm("BNPRCAGE", "FRMPRCAGE", host)
      Try
        frm.tlbNuovo.PerformClick()
        Assert.Empty(op.lstTesti)
        Digita(frm.edTb_codcage, "98")
        Digita(frm.edTb_descage, "Agente 98")
        frm.tlbSalva.PerformClick()
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("compreso tra 1 e 9999"))
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_codcage, tb_descage FROM tabcage WHERE codditt = 'DEMO'")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("98|Agente 98", NTSCStr(dtt.Rows(0)!tb_codcage) & "|" & NTSCStr(dtt.Rows(0)!tb_descage).Trim)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage = 98")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new agent with Codice anagrafico 88999999, which no account has: refused, the box shows 0, and F9 saves the 0 it shows
  ''' (the refused code, left in the row, was saved).
  ''' </summary>
  <Fact>
  Public Sub EdTbCodforn_CodiceInesistente_SalvaLoZeroMostrato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNPRCAGE", "FRMPRCAGE", host)
      Try
        NuovoAgente(frm, "Agente 211 codforn")
        Digita(frm.edTb_codforn, "88999999")
        PremiTasto(frm.edTb_codforn, Keys.Tab)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Codice anagrafico inesistente"))
        Assert.Equal("0", NTSCStr(frm.edTb_codforn.Text).Trim)
        PremiTasto(frm.edTb_descage, Keys.F9)
        Assert.Equal(0, NTSCInt(oCld.OpenRecordsetPar("SELECT tb_codforn FROM tabcage WHERE codditt = @p0 AND tb_codcage = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codcage).Rows(0)!tb_codforn))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
