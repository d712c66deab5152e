Imports System.IO
Imports Xunit

''' <summary>117: the Abi/Cab dialog FRM__SABI (BN__SABI) on CLE__ABIC (393), opened as its caller opens it (batch: messages in the log).</summary>
Public Class SabiFormTest
  Private Function Db(ByVal oApp As CLE__APP) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    oCld.Execute("DELETE FROM abicab WHERE abcabi IN (99391, 99392)")
    oCld.Execute("DELETE FROM tababi WHERE tb_codabi IN (99391, 99392)")
    oCld.Execute("DELETE FROM abi WHERE abiabi = 99391")
    Return oCld
  End Function

  Private Function Apri(ByVal oApp As CLE__APP, ByVal bNuovo As Boolean) As FRM__SABI
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO tababi (tb_codabi, tb_desabi) VALUES (99391, 'Banca prova 117')")
    oCld.Execute("INSERT INTO abicab (abcabi, abccab, abccomune) VALUES (99391, 11, 'ZZCOMUNE117')")
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oCleAbic As New CLE__ABIC
    oCleAbic.Init(oApp, Nothing, oMenu.oCleComm, "ABICAB", False, "", "")
    oCleAbic.bAbicApri = Not bNuovo
    oCleAbic.bAbicNuovo = bNuovo
    Dim frm As New FRM__SABI
    frm.Init(oMenu, Nothing, Ditta)
    frm.InitEntity(oCleAbic)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Confirms Abi, Cab and town; gives the messages the dialog wrote.</summary>
  Private Function Conferma(ByVal frm As FRM__SABI, ByVal strAbi As String, ByVal strCab As String, ByVal strComune As String) As String
    Dim strLog As String = Path.Combine(CLN__STD.LogDir, "BusNet_msgbox.log")
    If File.Exists(strLog) Then File.Delete(strLog)
    frm.edAbcabi.Text = strAbi
    frm.edAbcCab.Text = strCab
    frm.edAbcComune.Text = strComune
    frm.cmdOk.PerformClick()
    Application.DoEvents()
    Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
  End Function

  <Fact>
  Public Sub CmdOk_Seleziona_DaAbicabAlChiamante()
    Dim strDir As String = CLN__STD.LogDir
    CLN__STD.LogDir = Path.Combine(Path.GetTempPath, "sytavan-sabi")
    Directory.CreateDirectory(CLN__STD.LogDir)
    Dim oApp As CLE__APP = NuovaApp()
    Dim frm As FRM__SABI = Apri(oApp, False)
    Try
      Assert.True(frm.bSabiAnnullato)
      Assert.Equal("", Conferma(frm, "0", "0", "zzcomune1"))
      Assert.False(frm.bSabiAnnullato)
      Conferma(frm, "99391", "11", "")
      Assert.Equal("Banca prova 117", frm.lbXx_Abcabi.Text)
      Assert.Equal(99391, frm.lAbicAbi)
      Assert.Equal(11, frm.lAbicCab)
    Finally
      frm.Dispose()
      Db(oApp)
      CLN__STD.LogDir = strDir
    End Try
  End Sub

  ''' <summary>The Zoom button clicked from the Abi box (the button takes the focus) opens the Abi zoom, and the code picked comes back into the box.</summary>
  <Fact>
  Public Sub CmdZoom_DallAbi_ZoomDelleBanche()
    Dim oApp As CLE__APP = NuovaApp()
    Dim frm As FRM__SABI = Apri(oApp, False)
    Try
      Db(oApp).ExecutePar("INSERT INTO abi (codditt, abiabi, abibanc) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, 99391, "Banca prova 117")
      frm.edAbcabi.Focus()
      Application.DoEvents()
      Using z As New SceltaDaZoom("abiabi", "99391")
        Clicca(frm.cmdZoom, 5)
      End Using
      Assert.Equal("99391", frm.edAbcabi.Text)
    Finally
      frm.Dispose()
      Db(oApp)
    End Try
  End Sub

  <Fact>
  Public Sub CmdOk_DatiMancantiOInesistentiOGiaPresenti_Rifiuta()
    Dim strDir As String = CLN__STD.LogDir
    CLN__STD.LogDir = Path.Combine(Path.GetTempPath, "sytavan-sabi")
    Directory.CreateDirectory(CLN__STD.LogDir)
    Dim oApp As CLE__APP = NuovaApp()
    Dim frm As FRM__SABI = Apri(oApp, False)
    Try
      Assert.Contains("almeno il Codice abi o il Comune", Conferma(frm, "0", "0", ""))
      Assert.Contains("Non esistono dati", Conferma(frm, "99391", "12", ""))
      frm.oCleAbic.bAbicApri = False
      frm.oCleAbic.bAbicNuovo = True
      Assert.Contains("cab non può essere nullo", Conferma(frm, "99391", "0", ""))
      Assert.Contains("Esistono già dati", Conferma(frm, "99391", "11", ""))
      Assert.Contains("Codice Abi inesistente", Conferma(frm, "99392", "5", ""))
      Assert.True(frm.bSabiAnnullato)
      Assert.Equal(0, frm.lAbicAbi)
    Finally
      frm.Dispose()
      Db(oApp)
      CLN__STD.LogDir = strDir
    End Try
  End Sub
End Class
