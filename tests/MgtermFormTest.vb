Imports System.IO
Imports Xunit

''' <summary>
''' 176: the terminal file settings window FRMMGTERM (BNMGDOCU) on CLEMGLSAR (475) and CLDMGLSAR
''' (028), opened through RunChild as the document windows open it (their program in strNomProg).
''' The layouts are regprop rows (rp_liv1 the program, rp_liv2 "Terminale_name"); messages go to the
''' batch log.
''' </summary>
Public Class MgtermFormTest
  Private Const Layout As String = "Terminale_T176"

  Private Function Db() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSMGLSAR' AND rp_liv2 = 'Terminale_T176'")
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0 AND rd_liv2 = @p1", CLE__APP.DBTIPO.DBAZI, "BSMGLSAR", "Terminale_T176")
    Return oCld
  End Function

  ''' <summary>FRMMGTERM of program BSMGLSAR through RunChild, in a panel of host, on the layout of the test.</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = True
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oPar As New CLE__CLDP
    oPar.Ditta = Ditta
    oPar.strNomProg = "BSMGLSAR"
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    Assert.True(oMenu.RunChild("SytaVan", "FRMMGTERM", "", Ditta, "", "BNMGDOCU", oPar, "", False, True, 0, pn))
    Application.DoEvents()
    Dim frm As Object = pn.Controls(0)
    frm.cbImpostaFile.SelectedValue = Layout
    Application.DoEvents()
    Return frm
  End Function

  Private Function Log() As String
    Dim strLog As String = Path.Combine(CLN__STD.LogDir, "BusNet_msgbox.log")
    Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
  End Function

  Private Sub Pulisci()
    Dim strLog As String = Path.Combine(CLN__STD.LogDir, "BusNet_msgbox.log")
    If File.Exists(strLog) Then File.Delete(strLog)
  End Sub

  Private Function Valore(ByVal oCld As CLD__BASE, ByVal strNomprop As String) As String
    Return oCld.GetSettingBus("BSMGLSAR", Layout, ".", strNomprop, "(nessuno)", " ", "")
  End Function

  <Fact>
  Public Sub CmdAggiorna_LayoutDelimitato_LettoDallEntity()
    Dim strDir As String = CLN__STD.LogDir
    CLN__STD.LogDir = Path.Combine(Path.GetTempPath, "sytavan-mgterm")
    Directory.CreateDirectory(CLN__STD.LogDir)
    Dim oCld As CLD__BASE = Db()
    oCld.SaveSettingBus("BSMGLSAR", Layout, ".", "TermFileName", "/tmp/vecchio176.txt")
    Dim host As Form = Nothing
    Dim frm As Object = Apri(host)
    Try
      Assert.Equal(Layout, frm.oCleLsar.strTermKey)
      Assert.Equal("/tmp/vecchio176.txt", frm.edNomeFile.Text)
      frm.edNomeFile.Text = "/tmp/lettura176.txt"
      frm.opDelim.Checked = True
      frm.ckLotto.Checked = True
      frm.ckMatr.Checked = True
      frm.opBarcode.Checked = True
      frm.edSepField.Text = "|"
      frm.edDecSep.Text = "."
      frm.edPosArt.Text = "1"
      frm.edPosLotto.Text = "3"
      frm.edPosMatr.Text = "4"
      Pulisci()
      frm.cmdAggiorna.PerformClick()
      Assert.Equal("", Log())
      Assert.Equal("/tmp/lettura176.txt", Valore(oCld, "TermFileName"))
      Assert.Equal("S", Valore(oCld, "TermFileType"))
      Assert.Equal("-1", Valore(oCld, "TermLotto"))
      Assert.Equal("B", Valore(oCld, "TermTipoArt"))
      ' The entity reads the layout back, as the document windows do before an import.
      Dim oMenu As New CLE__MENU
      oMenu.Init(NuovaApp())
      Dim oCle As New CLEMGLSAR
      oCle.Init(oMenu.App, Nothing, oMenu.oCleComm, "", False, "", "")
      oCle.strTermKey = Layout
      Assert.True(oCle.TerminaleLeggiCheck("BSMGLSAR"))
      Assert.Equal("/tmp/lettura176.txt", oCle.strTermFileName)
      Assert.Equal("|", oCle.strTermFieldSep)
      Assert.True(oCle.bTermLotto AndAlso oCle.bTermMatr AndAlso Not oCle.bTermFase)
      Assert.Equal(3, oCle.nTermLottoPos)
      Assert.Equal(4, oCle.nTermMatrPos)
      ' The layout is deleted from the window.
      frm.cmdCancella.PerformClick()
      Assert.Equal("(nessuno)", Valore(oCld, "TermFileName"))
    Finally
      ChiudiForm(frm, host)
      Db()
      CLN__STD.LogDir = strDir
    End Try
  End Sub

  <Fact>
  Public Sub CmdAggiorna_CampiMancantiOSovrapposti_NonSalva()
    Dim strDir As String = CLN__STD.LogDir
    CLN__STD.LogDir = Path.Combine(Path.GetTempPath, "sytavan-mgterm")
    Directory.CreateDirectory(CLN__STD.LogDir)
    Dim oCld As CLD__BASE = Db()
    oCld.SaveSettingBus("BSMGLSAR", Layout, ".", "TermFileName", "/tmp/vecchio176.txt")
    Dim host As Form = Nothing
    Dim frm As Object = Apri(host)
    Try
      Pulisci()
      frm.edNomeFile.Text = " "
      frm.cmdAggiorna.PerformClick()
      Assert.Contains("Nome di file obbligatorio", Log())
      frm.edNomeFile.Text = "/tmp/lettura176.txt"
      ' Delimited: the lot may not share the article's position.
      frm.opDelim.Checked = True
      frm.ckLotto.Checked = True
      frm.edDecSep.Text = ","
      frm.edPosArt.Text = "2"
      frm.edPosLotto.Text = "2"
      Pulisci()
      frm.cmdAggiorna.PerformClick()
      Assert.Contains("articolo non deve essere uguale alla posizione del campo lotto", Log())
      ' Fixed positions: the serial number's range may not overlap the article's.
      frm.opFixed.Checked = True
      frm.ckMatr.Checked = True
      frm.edArtDa.Text = "1" : frm.edArtA.Text = "10"
      frm.edLottoDa.Text = "11" : frm.edLottoA.Text = "15"
      frm.edMatrDa.Text = "8" : frm.edMatrA.Text = "20"
      Pulisci()
      frm.cmdAggiorna.PerformClick()
      Assert.Contains("campo matricola non deve essere inclusa nella posizione del campo articolo", Log())
      Assert.Equal("/tmp/vecchio176.txt", Valore(oCld, "TermFileName"))
      ' The default layout is never deleted.
      frm.cbImpostaFile.SelectedValue = "Terminale"
      Pulisci()
      frm.cmdCancella.PerformClick()
      Assert.Contains("non può essere eliminato", Log())
    Finally
      ChiudiForm(frm, host)
      Db()
      CLN__STD.LogDir = strDir
    End Try
  End Sub
End Class
