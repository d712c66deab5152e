Imports System.IO
Imports Xunit

''' <summary>
''' 238: the batches of effects (CLECGDIST on CLDCGDIST of 013), with the common entity (CLELBMENU)
''' as oCleComm for its bank files: a saved batch of two receipts opened as the program opens it and
''' its RiBa file generated and read back.
''' </summary>
Public Class CgdistTest
  Private Const Cliente1 As Integer = 93810001
  Private Const Cliente2 As Integer = 93810002
  Private Const Banca As Integer = 9381
  Private Const NumDist As Integer = 9381
  Private Const NumReg As Integer = 938101
  Private Const Spese As Integer = 93810009
  Private lstMsg As New List(Of String)
  Private oCle As CLECGDIST
  Private lstPulizia As New List(Of String)
  Private strDir As String = Path.Combine(Path.GetTempPath, "sytavan_cgdist")

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldDist.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>Inserts a settings row only where none stands, and removes it after the test.</summary>
  Private Sub SeManca(ByVal strTab As String, ByVal strWhere As String, ByVal strInsert As String)
    If oCle.oCldDist.OpenRecordset("SELECT * FROM " & strTab & " WHERE " & strWhere).Rows.Count = 0 Then
      Sql(strInsert)
      lstPulizia.Add("DELETE FROM " & strTab & " WHERE " & strWhere)
    End If
  End Sub

  ''' <summary>The entity as the program makes it, on the company; a saved batch 2/2024/9381 of two receipts on bank 9381 with its journal row.</summary>
  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    oCle = New CLECGDIST
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci()
    SeManca("anaditac", "codditt = 'DEMO'", "INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
    SeManca("tabesco", "codditt = 'DEMO' AND tb_codesco = 2024",
            "INSERT INTO tabesco (codditt, tb_codesco, tb_dtineser, tb_dtfieser) VALUES ('DEMO', 2024, '2024-01-01', '2024-12-31')")
    Sql("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc, tb_abi, tb_cab, tb_csbf, tb_rifriba) VALUES ('DEMO', @p0, 'Banca distinte', 3069, 1600, '000012345678', 'A9381')", Banca)
    Sql("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_tipreg) VALUES (9381, 'Presentazione effetti', 'X', ' ')")
    Dim c As Object()() = {New Object() {Cliente1, "Rossi Srl", "Via Roma 1", "20100", "Milano", "MI", "RSSMRA80A01F205X", 100.5D, New Date(2024, 4, 30), 5034, 11100},
                           New Object() {Cliente2, "Bianchi Spa", "Corso Italia 2", "10100", "Torino", "TO", "01234567890", 200D, New Date(2024, 5, 31), 2008, 1000}}
    For Each r As Object() In c
      Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_indir, an_cap, an_citta, an_prov, an_codfis, an_partite, an_scaden) VALUES ('DEMO', " &
          "@p0, 'C', @p1, @p2, @p3, @p4, @p5, @p6, 'S', 'S')", r(0), r(1), r(2), r(3), r(4), r(5), r(6))
      Sql("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
          "sc_tippaga, sc_codpaga, sc_integr, sc_datreg, sc_numreg, sc_codvalu, sc_cambio, sc_flsaldato, sc_fldis, sc_dtsaldato, sc_rgsaldato, sc_anndist, sc_numdist, " &
          "sc_codbanc, sc_abi, sc_cab, sc_controp, sc_numdoc, sc_alfdoc, sc_datdoc) VALUES ('DEMO', @p0, 2024, ' ', 9381, 1, @p1, 'D', " &
          "@p2, 0, 0, 0, 2, 0, 'N', '2024-03-01', 1, 0, 0, 'S', 'S', '2024-03-31', @p3, 2024, @p4, @p5, " &
          "@p6, @p7, 0, 9381, ' ', '2024-03-01')", r(0), r(8), r(7), NumReg, NumDist, Banca, r(9), r(10))
    Next
    ' The batch's journal entry: the contra row (pn_riga 1) with the causale of the batch.
    Sql("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_darave, pn_dare, pn_avere, pn_datdoc, pn_descr, pn_scadenz, pn_escomp, pn_numdoc) " &
        "VALUES ('DEMO', '2024-03-31', @p0, 1, 0, 9381, 'D', 300.5, 0, '2024-03-31', 'Distinta RB', 'N', 2024, 0)", NumReg)
    Assert.True(oCle.LeggiDatiDitta(Ditta), String.Join(" | ", lstMsg))
    If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
    oCle.strPathFileAbi = strDir
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto IN (@p0, @p1)", Cliente1, Cliente2)
    Sql("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = @p0", NumReg)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (@p0, @p1, @p2)", Cliente1, Cliente2, Spese)
    Sql("DELETE FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = @p0", Banca)
    Sql("DELETE FROM tabcauc WHERE tb_codcauc = 9381")
    For Each s As String In lstPulizia
      Sql(s)
    Next
    lstPulizia.Clear()
    If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
  End Sub

  ''' <summary>Opens batch 2/2024/9381 as the program does: its entry's date and number from the batch, then Apri.</summary>
  Private Sub ApriDistinta()
    oCle.strDistTipo = "2"
    oCle.nDistAnno = 2024
    oCle.lDistNum = NumDist
    Dim strDatreg As String = "", lNumreg As Integer = 0
    Assert.True(oCle.GetDatregNumregDaDist("2", 2024, NumDist, strDatreg, lNumreg))
    oCle.strDatreg = strDatreg
    oCle.lNumreg = lNumreg
    Dim strDescr As String = "", strDtDist As String = "", lConto As Integer = 0, lContoSpese As Integer = 0
    Dim dTot As Decimal = 0, dTotV As Decimal = 0, dSpe As Decimal = 0, dSpeV As Decimal = 0, ds As DataSet = Nothing
    Assert.True(oCle.Apri("A", strDescr, strDtDist, lConto, lContoSpese, dTot, dTotV, dSpe, dSpeV, ds), String.Join(" | ", lstMsg))
    Assert.Equal(2, ds.Tables("SCADEN").Rows.Count)
    Assert.Equal(Banca, oCle.nBanca)
    Assert.Equal("A", oCle.strTipoScadenze)
  End Sub

  <Fact>
  Public Sub GenAbiBonifRiba_DistintaDiDueRicevute_FileCbiRiba()
    Prepara()
    Try
      ApriDistinta()
      Dim strFile As String = ""
      Assert.True(oCle.GenAbiBonifRiba(Operatore, New Date(2024, 3, 31).ToShortDateString, "", strFile), String.Join(" | ", lstMsg))
      Assert.Equal(Path.Combine(strDir, "RIBA_2024009381.txt"), strFile)
      Dim r() As String = File.ReadAllLines(strFile)
      ' Header, seven records per receipt, closing record; every record 120 characters.
      Assert.Equal(16, r.Length)
      Assert.All(r, Sub(s) Assert.Equal(120, s.Length))
      Assert.Equal(" IBA938103069310324", r(0).Substring(0, 19))
      ' Receipt 1: due 30/04/24, 100,50 euro, from the bank 03069/01600 to the debtor's 05034/11100.
      Assert.Equal(" 140000001", r(1).Substring(0, 10))
      Assert.Equal("30042430000" & "0000000010050" & "-" & "0306901600" & "000012345678" & "0503411100", r(1).Substring(22, 57))
      Assert.StartsWith(" 300000001ROSSI SRL", r(3))
      Assert.Equal("RSSMRA80A01F205X", r(3).Substring(70, 16))
      Assert.StartsWith(" 400000001VIA ROMA 1", r(4))
      Assert.Equal(" 140000002", r(8).Substring(0, 10))
      Assert.Equal("0000000020000", r(8).Substring(33, 13))
      ' Closing: 2 receipts, 300,50 euro, 16 records.
      Assert.Equal(" EF", r(15).Substring(0, 3))
      Assert.Equal("0000002" & "000000000030050" & "000000000000000" & "0000016", r(15).Substring(45, 44))
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub GenAbiBonifRiba_RifiutaSenzaBancaDiAppoggioOCodiceSia()
    Prepara()
    Try
      ApriDistinta()
      Dim strFile As String = ""
      ' A receipt without the debtor's bank: no file.
      Sql("UPDATE scaden SET sc_abi = 0 WHERE codditt = 'DEMO' AND sc_conto = @p0", Cliente2)
      Assert.False(oCle.GenAbiBonifRiba(Operatore, New Date(2024, 3, 31).ToShortDateString, "", strFile))
      Assert.Contains(lstMsg, Function(s) s.Contains("senza ABI/CAB") AndAlso s.Contains(Cliente2.ToString))
      Assert.False(Directory.Exists(strDir) AndAlso Directory.GetFiles(strDir).Length > 0)
      ' Nor without the SIA code of the bank or the company.
      Sql("UPDATE scaden SET sc_abi = 2008 WHERE codditt = 'DEMO' AND sc_conto = @p0", Cliente2)
      Sql("UPDATE tabbanc SET tb_rifriba = NULL WHERE codditt = 'DEMO' AND tb_codbanc = @p0", Banca)
      If CLN__STD.NTSCStr(oCle.oCldDist.OpenRecordset("SELECT tb_azcodsia FROM tabanaz WHERE codditt = 'DEMO'").Rows(0)!tb_azcodsia).Trim = "" Then
        Assert.False(oCle.GenAbiBonifRiba(Operatore, New Date(2024, 3, 31).ToShortDateString, "", strFile))
        Assert.Contains(lstMsg, Function(s) s.Contains("codice SIA"))
      End If
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>The batch with a line of bank charges (pn_riga 2) on its own account: opened, the charges' account is that line's.</summary>
  <Fact>
  Public Sub Apri_DistintaConSpese_ContoSpeseDellaSuaRiga()
    Prepara()
    Try
      Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_partite) VALUES ('DEMO', @p0, 'S', 'Spese bancarie', 'N')", Spese)
      Sql("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_darave, pn_dare, pn_avere, pn_datdoc, pn_descr, pn_scadenz, pn_escomp, pn_numdoc) " &
          "VALUES ('DEMO', '2024-03-31', @p0, 2, @p1, 9381, 'D', 2, 0, '2024-03-31', 'Spese', 'N', 2024, 0)", NumReg, Spese)
      ApriDistinta()
      Assert.Equal(Spese, CLN__STD.NTSCInt(oCle.dttContoSpese.Rows(0)!an_conto))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A delete of the batch on its own (bPerModif False) that fails after its first statements (project progress asked
  ''' without the batch's rows): what it had done is undone, so the batch stands whole and a second delete goes through.
  ''' </summary>
  <Fact>
  Public Sub DeleteReg_FallitaAnnullaQuantoFatto()
    Prepara()
    Dim dbConn As System.Data.Common.DbConnection = Nothing
    Try
      Assert.Throws(Of NTSException)(Function() oCle.oCldDist.DeleteReg(Ditta, "N", "31/03/2024", NumReg, False, dbConn, True, Nothing))
      Dim t As Threading.Tasks.Task(Of Boolean) = Threading.Tasks.Task.Run(Function() oCle.oCldDist.DeleteReg(Ditta, "N", "31/03/2024", NumReg, False))
      Assert.True(t.Wait(TimeSpan.FromSeconds(20)), "the second delete waits on the first one's rows")
      Assert.True(t.Result)
      Assert.Equal(0, oCle.oCldDist.OpenRecordsetPar("SELECT * FROM scaden WHERE codditt = 'DEMO' AND sc_rgsaldato = @p0", CLE__APP.DBTIPO.DBAZI, NumReg).Rows.Count)
    Finally
      If dbConn IsNot Nothing Then dbConn.Close()
      Sql("DELETE FROM actlog WHERE codditt = 'DEMO' AND al_prog = 'BSCGDIST' AND al_chiave LIKE @p0", "%," & NumReg)
      Pulisci()
    End Try
  End Sub

  ''' <summary>A typed rate of a foreign currency, not stored in the rate table (NO): the batch takes it all the same.</summary>
  <Fact>
  Public Sub EdCambio_Validated_NonInTabella_CambioDellaDistinta()
    Prepara()
    Try
      AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "MSG_YESNO" Then e.RetValue = "NO"
      oCle.nValuta = 9381
      Assert.True(oCle.edCambio_Validated(1.25D, "31/03/2024"))
      Assert.Equal(1.25D, oCle.dCambio)
      Assert.Equal(0, oCle.oCldDist.OpenRecordsetPar("SELECT * FROM cambi WHERE wx_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, 9381).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
