Imports System.IO
Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' 048: the balance-sheet export (CLECGBICE on CLDCGBICE, 291) into a spreadsheet model through
''' CLE__EXCE and the Excel stand-in (stubs/Excel).
''' </summary>
Public Class BiceTest
  Private Const Anno As Integer = 2048
  Private Const Inst As Integer = 9048
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLECGBICE
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCle As New CLECGBICE
    Assert.True(oCle.Init(oApp, Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.LeggiDatiDitta(Ditta))
    Return oCle
  End Function

  ''' <summary>A model with the three sheets: markers in column A, the period block in H:J (I = H).</summary>
  Private Function Modello(ByVal oApp As CLE__APP) As String
    Directory.CreateDirectory(oApp.OfficeDir)
    Dim strNome As String = "bice048_" & Guid.NewGuid.ToString("N") & ".xlsx"
    Dim oXl As New Excel.ApplicationClass
    Dim oWb As Excel.Workbook = oXl.Workbooks.Add()
    Dim arFogli() As String = {"Attività", "Passività", "Conto economico"}
    For i As Integer = 0 To 2
      Dim oWs As Excel.Worksheet = If(i = 0, oWb.Worksheets.Item(1), oWb.Worksheets.Add())
      oWs.Name = arFogli(i)
      oWs.Cells(5, 1).Value = "Voce"
      oWs.Cells(5, 8).Value = "."
      oWs.Cells(5, 9).Value = "Saldo"
      oWs.Cells(8, 1).Value = "AII1" : oWs.Cells(9, 1).Value = "BI" : oWs.Cells(10, 1).Value = "CA1"
      oWs.Cells(8, 9).Formula = "=H8"
    Next
    oWb.SaveAs(Path.Combine(oApp.OfficeDir, strNome))
    oXl.Quit()
    Return strNome
  End Function

  Private Sub Dati(ByVal oCld As CLDCGBICE)
    Pulisci(oCld)
    oCld.Execute("INSERT INTO vociric (vr_codtric, vr_codvoce, vr_dessez) VALUES (-1, 904801, 'AII1'), (-1, 904802, 'BI'), (-1, 904803, 'CA1')")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_kpccee, an_kpccee2) VALUES " &
                 "('DEMO', 90480001, 'S', 'Crediti prova', 904801, 904802), ('DEMO', 90480002, 'S', 'Ricavi prova', 904803, 904803)")
    oCld.Execute("INSERT INTO prinot (codditt, pn_conto, pn_escomp, pn_datreg, pn_darave, pn_importo) VALUES " &
                 "('DEMO', 90480001, 2048, '2048-03-01', 'D', 1000.40), ('DEMO', 90480002, 2048, '2048-03-01', 'A', 1000.40), " &
                 "('DEMO', 90480001, 2048, '2048-05-01', 'D', 200), ('DEMO', 90480002, 2048, '2048-05-01', 'A', 200)")
  End Sub

  Private Sub Pulisci(ByVal oCld As CLDCGBICE)
    oCld.Execute("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto IN (90480001, 90480002)")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (90480001, 90480002)")
    oCld.Execute("DELETE FROM vociric WHERE vr_codtric = -1 AND vr_codvoce IN (904801, 904802, 904803)")
    oCld.ExecutePar("DELETE FROM tsaldi WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, Inst)
  End Sub

  <Fact>
  Public Sub Elabora_TotalizzaPerVoceEdEsportaNelModello()
    Dim oCle As CLECGBICE = Entity()
    Dati(oCle.oCldBice)
    Dim strModel As String = Modello(oCle.oApp)
    Dim strFile As String = Path.Combine(oCle.oApp.OfficeDir, "bice048_out_" & Guid.NewGuid.ToString("N") & ".xlsx")
    Try
      Dim dttSaldi As DataTable = Nothing
      Assert.True(oCle.Elabora(-1, Anno, "01/01/2048", "31/12/2048", False, 0, 0, 0, "", 2, False, False, strFile, strModel, True, Inst, "", dttSaldi))
      Assert.Equal(2, dttSaldi.Rows.Count)
      Assert.Equal(1200.4D, CLN__STD.NTSCDec(dttSaldi.Select("sa_sotcon = 90480001")(0)!sa_saldo))
      Assert.Equal("AII1", dttSaldi.Select("sa_sotcon = 90480001")(0)!sa_dessez.ToString)
      Assert.Equal("CA1", dttSaldi.Select("sa_sotcon = 90480002")(0)!sa_dessez.ToString)
      Assert.True(File.Exists(strFile))
      Assert.True(oCle.ExportExcel(dttSaldi, strFile, 2, "31/12/2048", False))
      Assert.Empty(lstMsg)
    Finally
      Pulisci(oCle.oCldBice)
      File.Delete(strFile)
      File.Delete(Path.Combine(oCle.oApp.OfficeDir, strModel))
    End Try
  End Sub

  <Fact>
  Public Sub Excel_ScriveIlSaldoNelBloccoDelPeriodoEIlFileSiRilegge()
    Dim oCle As CLECGBICE = Entity()
    Dim strFile As String = Path.Combine(oCle.oApp.OfficeDir, Modello(oCle.oApp))
    Try
      Dim oExce As New CLE__EXCE
      oExce.Init2(oCle.oApp, oCle.oCldBice)
      oExce.strDittaCorrente = Ditta
      Assert.True(oExce.ApriExcel(strFile))
      Assert.True(oExce.PreparaFile(2, "31/12/2048", 300, False))
      Dim strErr As String = ""
      Assert.True(oExce.InserisciSaldo("ATTIVITA'", "aii1", 1234.5D, False, strErr))
      Assert.Equal("", strErr)
      ' A marker that the sheet lacks: the balance is not exported, and the message says so.
      Assert.True(oExce.InserisciSaldo("PASSIVITA'", "BZZ", 10D, False, strErr))
      Assert.Contains("'BZZ'", strErr)
      Assert.True(oExce.ChiudiExcel())

      Dim oXl As New Excel.ApplicationClass
      Dim oWs As Excel.Worksheet = oXl.Workbooks.Open(strFile).Worksheets.Item("Attività")
      ' The period 2 block starts at column K (11): the balance there, K hidden, the heading in L.
      Assert.Equal(1234.5, CDbl(oWs.Cells(8, 11).Value))
      Assert.Equal("Del 31/12/2048", oWs.Cells(6, 12).Value)
      Assert.Equal(0.0, CDbl(oWs.Cells(8, 11).ColumnWidth))
      Assert.Equal("=K8", oWs.Cells(8, 12).Formula)
      Assert.Equal("Azienda: DEMO", oWs.PageSetup.RightHeader)
      oXl.Quit()
    Finally
      File.Delete(strFile)
    End Try
  End Sub

  <Fact>
  Public Sub ApriExcel_FileTenutoDaAltri_NonProsegue()
    Dim oCle As CLECGBICE = Entity()
    Dim strFile As String = Path.Combine(oCle.oApp.OfficeDir, Modello(oCle.oApp))
    Dim fs As New FileStream(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.Read)
    Try
      Dim oExce As New CLE__EXCE
      oExce.Init2(oCle.oApp, oCle.oCldBice)
      AddHandler oExce.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
      Assert.False(oExce.ApriExcel(strFile))
      Assert.Contains(lstMsg, Function(s) s.Contains("Impossibile continuare"))
    Finally
      fs.Dispose()
      File.Delete(strFile)
    End Try
  End Sub

  <Fact>
  Public Sub Elabora_SenzaMovimenti_ModelloAssente_Rifiuta()
    Dim oCle As CLECGBICE = Entity()
    Dim strModel As String = Modello(oCle.oApp)
    Dim strFile As String = Path.Combine(oCle.oApp.OfficeDir, "bice048_out_" & Guid.NewGuid.ToString("N") & ".xlsx")
    Try
      Dim dttSaldi As DataTable = Nothing
      Assert.False(oCle.Elabora(-1, Anno + 1, "01/01/2049", "31/12/2049", False, 0, 0, 0, "", 2, False, False, strFile, strModel, True, Inst, "", dttSaldi))
      Assert.Contains(lstMsg, Function(s) s.Contains("Nessun movimento di Prima Nota"))
      Assert.False(oCle.Elabora(-1, Anno, "01/01/2048", "31/12/2048", False, 0, 0, 0, "", 2, False, False, strFile, "nonce048.xlsx", True, Inst, "", dttSaldi))
      Assert.Contains(lstMsg, Function(s) s.Contains("non trovato"))
    Finally
      oCle.oCldBice.ExecutePar("DELETE FROM tsaldi WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, Inst)
      File.Delete(strFile)
      File.Delete(Path.Combine(oCle.oApp.OfficeDir, strModel))
    End Try
  End Sub
  <Fact>
  Public Sub TestPreElabora_ModelloPdc_PresoDaiModelliDiNotax()
    ' GetNotaxDir reads gnsd.ini (GetPrivateProfileString of kernel32: stubs/Win32) in the
    ' Windows folder, WINDIR: the NotaX data folder "...\Archivi" gives the models "...\Modelli".
    Dim oCle As CLECGBICE = Entity()
    Dim strWin As String = Path.Combine(Path.GetTempPath, "sytavan-notax-" & Guid.NewGuid.ToString("N"))
    Dim strModel As String = Path.Combine(oCle.oApp.OfficeDir, "PDC_9048.XLSX")
    Try
      Directory.CreateDirectory(Path.Combine(strWin, "NotaX", "Modelli"))
      File.WriteAllText(Path.Combine(strWin, "gnsd.ini"), "[NotaX]" & vbCrLf & "PercorsoDati=" & Path.Combine(strWin, "NotaX", "Archivi") & vbCrLf)
      File.WriteAllText(Path.Combine(strWin, "NotaX", "Modelli", "PDC_9048.XLSX"), "modello di NotaX")
      File.WriteAllText(strModel, "copia locale")
      Environment.SetEnvironmentVariable("WINDIR", strWin)
      Assert.True(oCle.TestPreElabora(-1, Anno, False, 0, 0, 0, "bice048.xlsx", strModel, False))
      Assert.Equal("PDC_9048.XLSX", oCle.strFileModelNotax)
      Assert.Equal("modello di NotaX", File.ReadAllText(strModel))
    Finally
      Environment.SetEnvironmentVariable("WINDIR", Nothing)
      File.Delete(strModel)
      If Directory.Exists(strWin) Then Directory.Delete(strWin, True)
    End Try
  End Sub

  ''' <summary>An account whose references the European model lacks, after one that resolved: no line for it.</summary>
  <Fact>
  Public Sub CreaFileBilancioEuropeo_ContoNonNelModello_NonScritto()
    Dim oCle As CLECGBICE = Entity()
    Dati(oCle.oCldBice)
    Dim strModel As String = Path.Combine(oCle.oApp.OfficeDir, "bice048_eur_" & Guid.NewGuid.ToString("N") & ".txt")
    Dim strFile As String = strModel & ".out"
    Try
      Directory.CreateDirectory(oCle.oApp.OfficeDir)
      File.WriteAllLines(strModel, {"904801;Crediti;INT1;NO", "904802;Debiti;INT2;NO"})
      Dim dttSaldi As New DataTable
      dttSaldi.Columns.Add("sa_sotcon", GetType(Integer)) : dttSaldi.Columns.Add("sa_saldo", GetType(Decimal))
      dttSaldi.Columns.Add("sa_dessez") : dttSaldi.Columns.Add("sa_descr")
      dttSaldi.Rows.Add(90480001, 100D, "AII1", "Crediti prova")
      dttSaldi.Rows.Add(90480002, 100D, "CA1", "Ricavi prova")
      Assert.True(oCle.CreaFileBilancioEuropeo(dttSaldi, strModel, strFile, -1, True))
      Dim arRighe() As String = File.ReadAllLines(strFile)
      Assert.Equal(1, arRighe.Length)
      Assert.StartsWith("090480001", arRighe(0))
    Finally
      Pulisci(oCle.oCldBice)
      File.Delete(strModel)
      File.Delete(strFile)
    End Try
  End Sub
End Class
