Imports Xunit

''' <summary>244: the agents' discount/commission schemes FRMPRSCPR (BNPRSCPR) on CLEPRSCPR (645, table tabscpr), opened through RunChild.</summary>
Public Class PrscprFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabscpr WHERE tb_codscpr BETWEEN 9871 AND 9874")
    Return oCld
  End Function

  ''' <summary>A new scheme from the toolbar, its fields set as the user types them, then saved from the toolbar.</summary>
  Private Function NuovaRelazione(ByVal frm As Object, ByVal nCod As Integer, ByVal strDes As String, ByVal strUltcos As String) As DataRowView
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcScpr.Current, DataRowView)
    drv("tb_codscpr") = nCod
    drv("tb_desscpr") = strDes
    drv("xx_ultcos") = strUltcos
    drv("tb_asco_1") = 10
    drv("tb_pprov_1") = 5
    drv("tb_pripa_1") = 50
    drv.EndEdit()
    frm.tlbSalva.PerformClick()
    Return drv
  End Function

  ''' <summary>The demo licence lacks the window's module (8): opened behind the check, as RunChild does next.</summary>
  Private Function Apri(ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRMPRSCPR, host)
  End Function

  Private Function Messaggi(ByVal frm As Object) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler DirectCast(frm.oCleScpr, CLEPRSCPR).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return lstMsg
  End Function

  Private Sub Chiudi(ByVal frm As Object, ByVal host As Form)
    frm.dsScpr.RejectChanges()
    frm.oCleScpr.bHasChanges = False
    ChiudiForm(frm, host)
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovaRelazione_EInTabscpr()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        NuovaRelazione(frm, 9871, "Agenti zona T", "S")
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM tabscpr WHERE codditt = 'DEMO' AND tb_codscpr = 9871")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Agenti zona T", dtt.Rows(0)!tb_desscpr.ToString)
        Assert.Equal(0, NTSCInt(dtt.Rows(0)!tb_lisscpr))
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)!tb_asco_1))
        Assert.Equal(5D, NTSCDec(dtt.Rows(0)!tb_pprov_1))
        Assert.Equal(50D, NTSCDec(dtt.Rows(0)!tb_pripa_1))
        Assert.False(frm.oCleScpr.RecordIsChanged)
        ' The licence check stays in force: the start does not open it on the demo licence.
        Dim strErr As String = ""
        Assert.False(NuovaApp().CanExecute(New FRMPRSCPR, "", strErr))
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabscpr WHERE tb_codscpr BETWEEN 9871 AND 9874")
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TbCodscpr_CodiceInUso_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabscpr (codditt, tb_codscpr, tb_desscpr, tb_lisscpr) VALUES ('DEMO', 9872, 'Esistente', 0)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        Dim drv As DataRowView = NuovaRelazione(frm, 9872, "Doppione", "S")
        Assert.Contains(lstMsg, Function(s) s.Contains("già esistente"))
        Assert.Equal(0, NTSCInt(drv("tb_codscpr")))
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_desscpr FROM tabscpr WHERE tb_codscpr = 9872")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Esistente", dtt.Rows(0)!tb_desscpr.ToString)
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabscpr WHERE tb_codscpr BETWEEN 9871 AND 9874")
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_DescrizioneVuota_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        NuovaRelazione(frm, 9873, " ", "S")
        Assert.Contains(lstMsg, Function(s) s.Contains("descrizione"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codscpr FROM tabscpr WHERE tb_codscpr = 9873").Rows.Count)
      Finally
        Chiudi(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_ListinoSenzaNumero_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        NuovaRelazione(frm, 9874, "Su listino", "N")
        Assert.Contains(lstMsg, Function(s) s.Contains("listino"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codscpr FROM tabscpr WHERE tb_codscpr = 9874").Rows.Count)
      Finally
        Chiudi(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A code in use typed into the code field and left: refused once, the field shows what its row holds (0), and moving
  ''' through the fields again brings the message back no more.
  ''' </summary>
  <Fact>
  Public Sub EdTbCodscpr_CodiceInUsoDigitato_IlCampoMostraLaRiga()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabscpr (codditt, tb_codscpr, tb_desscpr, tb_lisscpr) VALUES ('DEMO', 9872, 'Esistente', 0)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        frm.tlbNuovo.PerformClick()
        Application.DoEvents()
        Digita(frm.edTb_codscpr, "9872")
        PremiTasto(frm.edTb_codscpr, Keys.Tab)
        Assert.Equal(0, NTSCInt(frm.edTb_codscpr.Text))
        Assert.Equal(0, NTSCInt(DirectCast(frm.dcScpr.Current, DataRowView)("tb_codscpr")))
        Digita(frm.edTb_codscpr, "")
        PremiTasto(frm.edTb_codscpr, Keys.Tab)
        Assert.Equal(1, lstMsg.Where(Function(s) s.Contains("già esistente")).Count)
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabscpr WHERE tb_codscpr BETWEEN 9871 AND 9874")
      End Try
    End Using
  End Sub
End Class
