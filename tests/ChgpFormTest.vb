Imports Xunit

''' <summary>163: the password change FRM__CHGP (BN__CHGP) on CLE__CHGP (391) and CLD__MENU (006), opened through RunChild by a test operator.</summary>
Public Class ChgpFormTest
  Private Const OpProva As String = "Z9CHGP"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO operat (opnome, oppasswd, opabil, opdatscad, opazienda, opruolo, opcodling, opgruppo, opsulimiti, opsumail, opsutipouser, opdescont) " &
                 "VALUES (@p0, 'Vecchia1', 'S', '2099-12-31', 'sytavan', ' ', 0, 1, 'N', ' ', 'N', 'Prova 163')", CLE__APP.DBTIPO.DBAZI, OpProva)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM operat WHERE opnome = @p0", CLE__APP.DBTIPO.DBAZI, OpProva)
  End Sub

  ''' <summary>As FormHost.ApriForm, with the test operator logged in (the window changes the password of the one logged in).</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp(OpProva, "Vecchia1")
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    host = New Form
    Dim pn As New Panel
    pn.Dock = DockStyle.Fill
    host.Controls.Add(pn)
    host.Show()
    Assert.True(oMenu.RunChild("SytaVan", "FRM__CHGP", "", Ditta, "", "BN__CHGP", Nothing, "", False, True, 0, pn))
    Application.DoEvents()
    Return pn.Controls(0)
  End Function

  Private Sub Cambia(ByVal frm As Object, ByVal strOld As String, ByVal strNew As String, ByVal strConf As String)
    frm.edOpPasswd.Text = strOld
    frm.edNuovaPwd.Text = strNew
    frm.edConfermaPwd.Text = strConf
    frm.tlbSalva.PerformClick()
    Application.DoEvents()
  End Sub

  Private Function Pwd(ByVal oCld As CLD__BASE) As String
    Return NTSCStr(oCld.OpenRecordsetPar("SELECT oppasswd FROM operat WHERE opnome = @p0", CLE__APP.DBTIPO.DBAZI, OpProva).Rows(0)!oppasswd)
  End Function

  <Fact>
  Public Sub TlbSalva_NuovaPassword_InOperat()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Assert.Contains(OpProva, CStr(frm.lbOpNome.Text))
        Cambia(frm, "Vecchia1", "Nuova123", "Nuova123")
        Assert.Equal("Nuova123", Pwd(oCld))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_PasswordErrataOConfermaDiversa_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleChgp, CLE__CHGP).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Cambia(frm, "Sbagliata", "Nuova123", "Nuova123")
        Assert.Contains(lstMsg, Function(s) s.Contains("esistente non è corretta"))
        Cambia(frm, "Vecchia1", "Nuova123", "Nuova124")
        Assert.Contains(lstMsg, Function(s) s.Contains("conferma non coincide"))
        Assert.Equal("Vecchia1", Pwd(oCld))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The buttons Cambia (F9) and Annulla (F8), 21 and 20 pixels high, show their captions (Mono drew none on a button this low).</summary>
  <Fact>
  Public Sub CmdCambiaCmdAnnulla_DidascaliaDisegnata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        For Each bt As Button In New Button() {frm.cmdCambia, frm.cmdAnnulla}
          Assert.True(bt.Visible AndAlso bt.Height <= 21)
          ' inside its edge, the button's face has other pixels than its ground (its caption's)
          Using bmp As New Bitmap(bt.Width, bt.Height)
            bt.DrawToBitmap(bmp, New Rectangle(0, 0, bt.Width, bt.Height))
            Dim cFondo As Color = bmp.GetPixel(bt.Width \ 2, 3)
            Dim nTratti As Integer = 0
            For x As Integer = 3 To bmp.Width - 4
              For y As Integer = 3 To bmp.Height - 4
                If bmp.GetPixel(x, y) <> cFondo Then nTratti += 1
              Next
            Next
            Assert.True(nTratti > 20, "the button " & bt.Text & " shows no caption")
          End Using
        Next
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
