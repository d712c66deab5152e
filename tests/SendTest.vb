Imports System.IO
Imports Xunit

''' <summary>
''' 044: CLE__SEND sends documents by fax: the Windows fax service (stubs/FAXCOMEXLib, its outbox
''' folder) and HylaFAX (CreateObject("WHFC.OleSrv"), stubs/WHFC).
''' </summary>
Public Class SendTest
  Private strDir As String = Path.Combine(Path.GetTempPath, "sytavan-send-" & Guid.NewGuid.ToString("N"))

  Private Function Entity() As CLE__SEND
    Dim oCle As New CLE__SEND
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Return oCle
  End Function

  ''' <summary>Rows as the caller BNPMDOTA gives them: address, fax, way and name already set.</summary>
  Private Function Messaggi(ParamArray arRighe()() As Object) As DataTable
    Dim dtt As New DataTable
    For Each strCol As String In New String() {"conto", "file", "strEmail", "strFax", "strUsaem", "strDescr"}
      dtt.Columns.Add(strCol, If(strCol = "conto", GetType(Integer), GetType(String)))
    Next
    For Each ar() As Object In arRighe
      dtt.Rows.Add(ar)
    Next
    Return dtt
  End Function

  Private Function Invia(ByVal oCle As CLE__SEND, ByVal strCome As String, ByVal dtt As DataTable) As String
    Dim strErr As String = ""
    oCle.Invia(Ditta, strCome, dtt, "Offerta 44", Nothing, False, False, False, strErr, "", "", False, False, "", "BNPMDOTA", False, True, False, "E")
    Return strErr
  End Function

  <Fact>
  Public Sub Invia_FaxDiWindows_MetteIlDocumentoInCodaAlServizio()
    Directory.CreateDirectory(strDir)
    Dim oCle As CLE__SEND = Entity()
    Dim strJob As String = ""
    Try
      Dim strDoc As String = Path.Combine(strDir, "offerta44.txt")
      File.WriteAllText(strDoc, "Offerta numero 44")
      Dim strErr As String = Invia(oCle, "X", Messaggi(New Object() {4401, strDoc, "", "+39 02 4444", "X", "Rossi"}))
      Assert.Equal("", strErr.Trim)
      strJob = Directory.GetFiles(FAXCOMEXLib.FaxServer.OutboxFolder, "*.fax").Single(Function(f) File.ReadAllText(f).Contains("DocumentName=" & strDoc & " - "))
      Dim strTesto As String = File.ReadAllText(strJob)
      Assert.Contains("FaxNumber=+39 02 4444", strTesto)
      Assert.Contains("Subject=Offerta 44", strTesto)
      Assert.Equal("Offerta numero 44", File.ReadAllText(Path.ChangeExtension(strJob, ".txt")))
    Finally
      If strJob <> "" Then File.Delete(strJob) : File.Delete(Path.ChangeExtension(strJob, ".txt"))
      ' The fax server setting that the send wrote (none was set: it is saved empty).
      oCle.oCldSend.Execute("DELETE FROM regprop WHERE rp_nomprop = 'FaxServiceMachineXP2003'", CLE__APP.DBTIPO.DBPRC)
      Directory.Delete(strDir, True)
    End Try
  End Sub

  <Fact>
  Public Sub InviaMail_InvioNonRiuscito_FalseConLErrore()
    Dim strErr As String = ""
    ' No integrated mail nor SMTP server is set: the way is Outlook through Simple MAPI, which is not here.
    Assert.False(Entity().InviaMail(Ditta, "rossi@esempio.it", "", "", "Offerta 44", Nothing, False, "Testo", strErr))
    Assert.Contains("Errore in fase di invio e-mail a", strErr)
  End Sub

  <Fact>
  Public Sub Invia_SenzaNumeroOSenzaServerHylafax_SegnalaPerRiga()
    Directory.CreateDirectory(strDir)
    Try
      Dim strDoc As String = Path.Combine(strDir, "offerta44.txt")
      File.WriteAllText(strDoc, "Offerta numero 44")
      ' The fax service: a row without a fax number is not sent (nor is the setting written).
      Assert.Contains("non è stato indicato il numero di Fax", Invia(Entity(), "X", Messaggi(New Object() {4402, strDoc, "", "", "X", "Bianchi"})))
      ' HylaFAX with no server (FAXSERVER unset), and a document that is not there.
      Environment.SetEnvironmentVariable("FAXSERVER", Nothing)
      Dim strErr As String = Invia(Entity(), "H", Messaggi(New Object() {4403, strDoc, "", "024444", "H", "Verdi"},
                                                          New Object() {4404, Path.Combine(strDir, "manca.txt"), "", "024444", "H", "Neri"}))
      Assert.Contains("'4403': Impossibile inviare il documento con HylaFAX server.", strErr)
      Assert.Contains("'4404': Impossibile inviare il documento con HylaFAX server: file", strErr)
    Finally
      Directory.Delete(strDir, True)
    End Try
  End Sub
End Class
