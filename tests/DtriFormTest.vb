Imports System.IO
Imports Xunit

''' <summary>069: the dialog FRM__DTRI (BN__DTRI) that takes the new code and description of a reclassification type to duplicate, on CLE__TRIC (392), opened as its caller opens it.</summary>
Public Class DtriFormTest
  Private Function Apri(ByVal oApp As CLE__APP, ByRef oCleTric As CLE__TRIC) As FRM__DTRI
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    oCleTric = New CLE__TRIC
    oCleTric.Init(oApp, Nothing, oMenu.oCleComm, "TABTRIC", False, "", "")
    oCleTric.nOldCodtric = 9391
    oCleTric.strOldDestric = "Tipo prova 069"
    Dim frm As New FRM__DTRI
    frm.Init(oMenu, Nothing, Ditta)
    frm.InitEntity(oCleTric)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Confirms code nCod, description strDes; gives the messages the dialog wrote (batch: to the log).</summary>
  Private Function Conferma(ByVal frm As FRM__DTRI, ByVal nCod As Integer, ByVal strDes As String) As String
    Dim strLog As String = Path.Combine(CLN__STD.LogDir, "BusNet_msgbox.log")
    If File.Exists(strLog) Then File.Delete(strLog)
    frm.edCodtric.Text = nCod.ToString
    frm.edDestric.Text = strDes
    frm.cmdOk.PerformClick()
    Application.DoEvents()
    Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
  End Function

  Private Function Db(ByVal oApp As CLE__APP) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    oCld.Execute("DELETE FROM tabtric WHERE tb_codtric = 9391")
    Return oCld
  End Function

  <Fact>
  Public Sub CmdOk_NuovoCodice_DatoAlChiamante()
    Dim strDir As String = CLN__STD.LogDir
    CLN__STD.LogDir = Path.Combine(Path.GetTempPath, "sytavan-dtri")
    Directory.CreateDirectory(CLN__STD.LogDir)
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCleTric As CLE__TRIC = Nothing
    Dim frm As FRM__DTRI = Apri(oApp, oCleTric)
    Try
      Assert.Contains("9391 - Tipo prova 069", frm.lbDescr.Text)
      Assert.True(oCleTric.bAnnullato)
      Conferma(frm, 9393, "Copia 069")
      Assert.False(oCleTric.bAnnullato)
      Assert.Equal(9393, oCleTric.nNewCodtric)
      Assert.Equal("Copia 069", oCleTric.strNewDestric)
    Finally
      frm.Dispose()
      CLN__STD.LogDir = strDir
    End Try
  End Sub

  <Fact>
  Public Sub CmdOk_CodiceRiservatoOEsistenteODescrVuota_Rifiuta()
    Dim strDir As String = CLN__STD.LogDir
    CLN__STD.LogDir = Path.Combine(Path.GetTempPath, "sytavan-dtri")
    Directory.CreateDirectory(CLN__STD.LogDir)
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO tabtric (tb_codtric, tb_destric) VALUES (9391, 'Tipo prova 069')")
    Dim oCleTric As CLE__TRIC = Nothing
    Dim frm As FRM__DTRI = Apri(oApp, oCleTric)
    Try
      Assert.Contains("non valido", Conferma(frm, 500, "Copia 069"))
      Assert.Contains("già esistente", Conferma(frm, 9391, "Copia 069"))
      Assert.Contains("descrizione è obbligatoria", Conferma(frm, 9393, ""))
      Assert.True(oCleTric.bAnnullato)
      Assert.Equal(0, oCleTric.nNewCodtric)
    Finally
      frm.Dispose()
      Db(oApp)
      CLN__STD.LogDir = strDir
    End Try
  End Sub
End Class
