Imports Xunit

''' <summary>
''' 111: the CRM search filters dialog FRMCRHLFL (BNCRHLFL) on CLECRHLFL (550, BECRHLFL). The CRM
''' lists open it with a CLE__PATB (strTipo the list: LEADS, OPPORTUN, CRACT, TESTOFF, ORGANIG) and
''' read back the where conditions (strOut, joined by "§") when CANCELZOOM is False.
''' </summary>
Public Class CrhlflFormTest
  Private Function ApriFiltri(ByVal oPar As CLE__PATB, ByVal strTipo As String, ByRef host As Form) As Object
    oPar.strTipo = strTipo
    oPar.strIntegr = "0"
    oPar.strDescr = "0"
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(CLN__STD.DirParti(oApp.NetDir, "BNCRHLFL"), "BNCRHLFL.dll"))
    Dim frm As Object = Activator.CreateInstance(asm.GetType("SytaVan.FRMCRHLFL"))
    Assert.True(frm.Init(oMenu, "", oPar, Ditta))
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

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead IN (991111, 991112)")
  End Sub

  <Fact>
  Public Sub CmdOk_RagioneSocialeLead_FiltraILeads()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO leads (codditt, le_codlead, le_descr1) VALUES ('DEMO', 991111, 'ZQ111 ALFA SPA')")
    oCld.Execute("INSERT INTO leads (codditt, le_codlead, le_descr1) VALUES ('DEMO', 991112, 'ZQ112 BETA SRL')")
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriFiltri(oPar, "LEADS", host)
      Try
        Assert.True(oPar.CANCELZOOM)
        frm.cmdAzzeraFiltri.PerformClick()
        frm.edLeadRagsoc.Text = "ZQ111 AL"
        frm.cmdOk.PerformClick()
        Assert.False(oPar.CANCELZOOM)
        Assert.Contains("leads.le_descr1 like 'ZQ111 AL%'", oPar.strOut)
        ' The caller joins the conditions with AND and reads the leads they pick.
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT le_codlead FROM leads WHERE codditt = 'DEMO' AND le_codlead IN (991111, 991112) AND " & oPar.strOut.Replace("§", " AND "))
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(991111, NTSCInt(dtt.Rows(0)!le_codlead))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdOk_OpportunitaSenzaStatus_NonConferma()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriFiltri(oPar, "OPPORTUN", host)
      Try
        For Each strCk As String In {"D", "A", "O", "S", "C", "Z"}
          CallByName(frm, "ckOppoStatus" & strCk, CallType.Get).Checked = False
        Next
        frm.cmdOk.PerformClick()
        Assert.True(oPar.CANCELZOOM)
        Assert.Equal("", NTSCStr(oPar.strOut))
        Assert.NotEmpty(op.lstRisposte)
      Finally
        frm.cmdAzzeraFiltri.PerformClick()
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
