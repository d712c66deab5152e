Imports Xunit

''' <summary>
''' 093: the mail console entity (CLEXXCMAI on CLDXXCMAI, 151): the messages of a folder listed,
''' one moved to another folder; a move of an IMAP message to the drafts refused.
''' </summary>
Public Class CmaiTest
  Private Const Account As String = "cmai9703@example.test"
  Private Const Id As Integer = 970301
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEXXCMAI
    Dim oCle As New CLEXXCMAI
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    oCle.strDittaCorrente = Ditta
    Return oCle
  End Function

  Private Shared Sub Pulisci(ByVal oCld As CLDXXCMAI)
    oCld.ExecutePar("DELETE FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id)
    oCld.ExecutePar("DELETE FROM emailconf WHERE em_email = @p0", CLE__APP.DBTIPO.DBAZI, Account)
  End Sub

  Private Shared Sub Messaggio(ByVal oCld As CLDXXCMAI, ByVal strImap As String)
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO emailconf (em_email, em_user, em_useimap) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, Account, Operatore, strImap)
    oCld.ExecutePar("INSERT INTO emails (em_id, codditt, em_oggetto, em_mitt, em_mailserver, em_cartella, em_letta, em_dtorsent, em_idmsgserver) VALUES (@p0, @p1, 'Console 9703', 'x9703@example.test', @p2, 'Posta in arrivo', 'N', @p3, '9703')",
                    CLE__APP.DBTIPO.DBAZI, Id, Ditta, Account, Now)
  End Sub

  <Fact>
  Public Sub CaricaEmail_ElencaESpostaInCartella()
    Dim oCle As CLEXXCMAI = Entity()
    Messaggio(oCle.oCldCmai, "N")
    Try
      Dim ds As New DataSet
      Assert.True(oCle.CaricaEmail(Account, Operatore, ds, True, "Posta in arrivo"), String.Join(" | ", lstMsg))
      Dim dtr() As DataRow = ds.Tables("EMAILS").Select("em_id = " & Id)
      Assert.Single(dtr)
      Assert.Equal("Console 9703", dtr(0)!em_oggetto.ToString)

      Assert.True(oCle.SpostaEmailCartella("Archivio 9703", Ditta, Account, Nothing, dtr(0)), String.Join(" | ", lstMsg))
      Assert.Equal("Archivio 9703", oCle.oCldCmai.OpenRecordsetPar("SELECT em_cartella FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows(0)!em_cartella.ToString)
    Finally
      Pulisci(oCle.oCldCmai)
    End Try
  End Sub

  <Fact>
  Public Sub SpostaEmailCartella_ImapInBozze_Rifiutato()
    Dim oCle As CLEXXCMAI = Entity()
    Messaggio(oCle.oCldCmai, "S")
    Try
      Dim ds As New DataSet
      Assert.True(oCle.CaricaEmail(Account, Operatore, ds, True, "Posta in arrivo"))
      Dim dtr As DataRow = ds.Tables("EMAILS").Select("em_id = " & Id)(0)
      Assert.False(oCle.SpostaEmailCartella("Bozze Business", Ditta, Account, Nothing, dtr))
      Assert.Contains(lstMsg, Function(s) s.Contains("Bozze Business"))
      Assert.Equal("Posta in arrivo", oCle.oCldCmai.OpenRecordsetPar("SELECT em_cartella FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows(0)!em_cartella.ToString)
    Finally
      Pulisci(oCle.oCldCmai)
    End Try
  End Sub

  ''' <summary>The unread count of the folders shared with an operator (ContaEmailDaLeggere with bNoCartelle) leaves out the read messages.</summary>
  <Fact>
  Public Sub ContaEmailDaLeggere_CartellaCondivisa_SoloNonLette()
    Dim oCle As CLEXXCMAI = Entity()
    Dim Sql = Sub(s As String) oCle.oCldCmai.ExecutePar(s, CLE__APP.DBTIPO.DBAZI, Ditta, Account, "Condivisa 9703", "cmai9703", Id, Id + 1)
    Sql("DELETE FROM emails WHERE em_id IN (@p4, @p5)")
    Sql("DELETE FROM emaildac WHERE eda_mailserver = @p1")
    Try
      Sql("INSERT INTO emaildac (codditt, eda_mailserver, eda_cartella, eda_operat) VALUES (@p0, @p1, @p2, @p3)")
      Sql("INSERT INTO emails (em_id, codditt, em_mailserver, em_cartella, em_letta) VALUES (@p4, @p0, @p1, @p2, 'N'), (@p5, @p0, @p1, @p2, 'S')")
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.oCldCmai.ContaEmailDaLeggere(Ditta, "", Account, "", "", "", "cmai9703", "-", 0, "", 0, 0, 0, 0, 0, 0, 0, 0, True, dtt))
      Assert.Equal(1, CLN__STD.NTSCInt(dtt.Rows(1)!xx_count))
    Finally
      Sql("DELETE FROM emails WHERE em_id IN (@p4, @p5)")
      Sql("DELETE FROM emaildac WHERE eda_mailserver = @p1")
    End Try
  End Sub

  ''' <summary>The agenda of an operator (GetDataAgenda): its activities of March 2097, to be done by the planned date and done by the date done; April's left out.</summary>
  <Fact>
  Public Sub GetDataAgenda_AttivitaDelPeriodo()
    Dim oCle As CLEXXCMAI = Entity()
    Dim Sql = Sub(s As String) oCle.oCldCmai.ExecutePar(s, CLE__APP.DBTIPO.DBAZI, Ditta, Id, Id + 1, Id + 2, "cmai9703", New Date(2097, 3, 5), New Date(2097, 4, 5))
    Sql("DELETE FROM cract WHERE codditt = @p0 AND ca_codcrac IN (@p1, @p2, @p3)")
    Try
      Sql("INSERT INTO cract (codditt, ca_codcrac, ca_opnome, ca_status, ca_dataprev, ca_dataes) VALUES (@p0, @p1, @p4, 'D', @p5, NULL), (@p0, @p2, @p4, 'E', @p6, @p5), (@p0, @p3, @p4, 'D', @p6, NULL)")
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.GetDataAgenda(Ditta, "01/03/2097", "31/03/2097", "cmai9703", True, True, False, dtt), String.Join(" | ", lstMsg))
      Assert.Equal({Id, Id + 1}, dtt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r!ca_codcrac)).OrderBy(Function(n) n))
    Finally
      Sql("DELETE FROM cract WHERE codditt = @p0 AND ca_codcrac IN (@p1, @p2, @p3)")
    End Try
  End Sub

  ''' <summary>A folder shared with an operator deleted (CancellaCartella): its share goes with it.</summary>
  <Fact>
  Public Sub CancellaCartella_CartellaCondivisa_CancellaLaCondivisione()
    Dim oCle As CLEXXCMAI = Entity()
    Dim Sql = Sub(s As String) oCle.oCldCmai.ExecutePar(s, CLE__APP.DBTIPO.DBAZI, Ditta, Account, "Condivisa 9703", "cmai9703")
    Dim Pulisci = Sub()
                    Sql("DELETE FROM emaildac WHERE eda_mailserver = @p1")
                    Sql("DELETE FROM emaildir WHERE ed_mailserver = @p1")
                  End Sub
    Pulisci()
    Try
      Sql("INSERT INTO emaildir (codditt, ed_mailserver, ed_cartella, ed_liv1) VALUES (@p0, @p1, @p2, @p2)")
      Sql("INSERT INTO emaildac (codditt, eda_mailserver, eda_cartella, eda_operat) VALUES (@p0, @p1, @p2, @p3)")
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.oCldCmai.CancellaCartella(Account, Ditta, dtt, "Condivisa 9703"))
      Assert.Equal(0, oCle.oCldCmai.OpenRecordsetPar("SELECT eda_operat FROM emaildac WHERE eda_mailserver = @p0", CLE__APP.DBTIPO.DBAZI, Account).Rows.Count)
      Assert.Equal(0, oCle.oCldCmai.OpenRecordsetPar("SELECT ed_cartella FROM emaildir WHERE ed_mailserver = @p0", CLE__APP.DBTIPO.DBAZI, Account).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A message moved to a folder of another company (SpostaEmailCartella): the message row goes to that company with its recipients.</summary>
  <Fact>
  Public Sub SpostaEmailCartella_AltraDitta_SpostaIlMessaggio()
    Dim oCle As CLEXXCMAI = Entity()
    Dim Sql = Sub(s As String) oCle.oCldCmai.ExecutePar(s, CLE__APP.DBTIPO.DBAZI, Id, Ditta, "T9703")
    Dim Pulisci = Sub()
                    Sql("DELETE FROM emails WHERE em_id = @p0")
                    Sql("DELETE FROM emaildes WHERE emd_id = @p0")
                  End Sub
    Pulisci()
    Try
      Sql("INSERT INTO emails (em_id, codditt, em_cartella) VALUES (@p0, @p1, 'Posta in arrivo')")
      Sql("INSERT INTO emaildes (emd_id, emd_riga, codditt, emd_tipodes, emd_dest) VALUES (@p0, 1, @p1, 'A', 'x9703@example.test')")
      Assert.True(oCle.oCldCmai.SpostaEmailCartella("", "Archivio 9703", "T9703", Ditta, Id))
      Assert.Equal("T9703", oCle.oCldCmai.OpenRecordsetPar("SELECT codditt FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows(0)!codditt.ToString)
      Assert.Equal("T9703", oCle.oCldCmai.OpenRecordsetPar("SELECT codditt FROM emaildes WHERE emd_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows(0)!codditt.ToString)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>The search of a folder's messages without a campaign (CaricaEmailDaCerca) answers True and lists them.</summary>
  <Fact>
  Public Sub CaricaEmailDaCerca_SenzaCampagna_True()
    Dim oCle As CLEXXCMAI = Entity()
    Messaggio(oCle.oCldCmai, "N")
    Try
      Dim dttCart As New DataTable
      dttCart.Columns.Add("email") : dttCart.Columns.Add("cartella")
      dttCart.Rows.Add(Account, "Posta in arrivo")
      Dim ds As DataSet = Nothing
      Assert.True(oCle.oCldCmai.CaricaEmailDaCerca(dttCart, "", "", "", Operatore, "", 0, "", 0, 0, 0, 0, 0, 0, 0, 0, 9999, ds))
      Assert.Single(ds.Tables("EMAILS").Select("em_id = " & Id))
    Finally
      Pulisci(oCle.oCldCmai)
    End Try
  End Sub

  ''' <summary>An agenda access row whose operator is changed (Salva) is stored with the new operator, in place of the old.</summary>
  <Fact>
  Public Sub Salva_OperatoreCambiato_Aggiornato()
    Dim oCle As CLEXXCMAI = Entity()
    Dim Sql = Sub(s As String) oCle.oCldCmai.ExecutePar(s, CLE__APP.DBTIPO.DBAZI, Ditta, Operatore, "cmai9703a", "cmai9703b")
    Sql("DELETE FROM acccrm WHERE codditt = @p0 AND opcr_alopnome = @p1 AND opcr_opnome IN (@p2, @p3)")
    Try
      Sql("INSERT INTO acccrm (codditt, opcr_opnome, opcr_alopnome, opcr_crmvis, opcr_crmmod) VALUES (@p0, @p2, @p1, 'S', 'N')")
      Dim ds As DataSet = Nothing
      Assert.True(oCle.oCldCmai.GetData(Ditta, ds))
      ds.Tables("ACCCRM").Select("opcr_opnome = 'cmai9703a'")(0)!opcr_opnome = "cmai9703b"
      Assert.True(oCle.oCldCmai.Salva(Ditta, ds.Tables("ACCCRM"), "", "", ""))
      Dim dtt As DataTable = oCle.oCldCmai.OpenRecordsetPar("SELECT opcr_opnome FROM acccrm WHERE codditt = @p0 AND opcr_alopnome = @p1 AND opcr_opnome IN (@p2, @p3)",
                                                            CLE__APP.DBTIPO.DBAZI, Ditta, Operatore, "cmai9703a", "cmai9703b")
      Assert.Equal({"cmai9703b"}, dtt.Rows.Cast(Of DataRow).Select(Function(r) r!opcr_opnome.ToString))
    Finally
      Sql("DELETE FROM acccrm WHERE codditt = @p0 AND opcr_alopnome = @p1 AND opcr_opnome IN (@p2, @p3)")
    End Try
  End Sub

  ''' <summary>Deleting a message that is not there (CancellaEmail) answers False and leaves no transaction open.</summary>
  <Fact>
  Public Sub CancellaEmail_Assente_NessunaTransazioneAperta()
    Dim oCle As CLEXXCMAI = Entity()
    Pulisci(oCle.oCldCmai)
    Dim dtt As DataTable = Nothing
    Assert.False(oCle.oCldCmai.CancellaEmail(Account, "9703", Id, dtt))
    Assert.False(oCle.oCldCmai.IsInTrans)
  End Sub

  ''' <summary>An account whose server is empty (ControllaConfigurazione) does not count as configured.</summary>
  <Fact>
  Public Sub ControllaConfigurazione_ServerVuoto_NonConfigurato()
    Dim oCle As CLEXXCMAI = Entity()
    Pulisci(oCle.oCldCmai)
    Try
      oCle.oCldCmai.ExecutePar("INSERT INTO emailconf (em_email, em_user, em_nomeserv, em_pwdmail) VALUES (@p0, @p1, '', 'x')", CLE__APP.DBTIPO.DBAZI, Account, "cmai9703")
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.oCldCmai.ControllaConfigurazione(Ditta, "cmai9703", dtt))
      Assert.Equal(0, dtt.Rows.Count)
    Finally
      Pulisci(oCle.oCldCmai)
    End Try
  End Sub
End Class
