Imports System.IO
Imports Xunit

''' <summary>147: the bills of materials entity (CLEDBDIBA on CLDDBDIBA, part 317) and its data checks (CLE__CKDB, part 318), with the common entity (CLELBMENU) as oCleComm.</summary>
Public Class DbdibaTest
  Private lstMsg As New List(Of String)
  Private oCle As CLEDBDIBA

  Private Sub Entity()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    oCle = New CLEDBDIBA
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                   If e.TipoEvento = "MSG_YESNO" Then e.RetValue = "YES"
                                 End Sub
    oCle.strDittaCorrente = Ditta
  End Sub

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldDiba.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movdis WHERE md_coddb LIKE 'T147%'")
    Sql("DELETE FROM distbas WHERE db_coddb LIKE 'T147%'")
    Sql("DELETE FROM artico WHERE ar_codart LIKE 'T147%'")
    Sql("DELETE FROM artfasi WHERE af_codart LIKE 'T147%'")
  End Sub

  Private Sub Articolo(ByVal strCodart As String, ByVal strDescr As String)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesvar, ar_tipoopz, ar_codtagl, ar_prevar, ar_codroot, ar_tipo, ar_gesfasi, ar_ultfase) VALUES ('DEMO', " &
        "@p0, @p1, 'NR', 'N', ' ', 0, 'N', '', 'P', 'N', 0)", strCodart, strDescr)
  End Sub

  <Fact>
  Public Sub NuovaDistinta_SalvaTestataEMateriali()
    Entity()
    Try
      Pulisci()
      Articolo("T147P", "Tavolo")
      Articolo("T147C", "Gamba")
      oCle.strDibaCoddb = "T147P"
      oCle.strFirstDibaCoddb = "T147P"
      Dim ds As New DataSet
      Assert.True(oCle.NuovoStato0(ds, ""))
      Dim strKey As String = "T147P" & Chr(10) & vbTab & "T147P"
      Assert.True(oCle.Salva(False, strKey, "T147P"))
      Dim dsMov As New DataSet
      Assert.True(oCle.MovdisApri(strKey, "", "T147P", "", "", "", "", dsMov))
      Dim dtt As DataTable = dsMov.Tables("MOVDIS")
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!md_coddb = "T147P"
      dtr!md_riga = 1
      dtr!md_codfigli = "T147C"
      dtr!md_quant = 4
      ' The link kind as the form's combo gives it: " " is the normal one.
      dtr!md_tctipo = " "
      Assert.True(oCle.MovdisSalva(False), String.Join(" | ", lstMsg))
      Dim dttDb As DataTable = oCle.oCldDiba.OpenRecordset("SELECT md_codfigli, md_quant FROM movdis WHERE md_coddb = 'T147P'")
      Assert.Equal(1, dttDb.Rows.Count)
      Assert.Equal(4D, CLN__STD.NTSCDec(dttDb.Rows(0)!md_quant))
      Assert.Equal("T147P", CLN__STD.NTSCStr(oCle.oCldDiba.OpenRecordset("SELECT ar_coddb FROM artico WHERE ar_codart = 'T147P'").Rows(0)(0)))
      ' Opened again, the bill shows its material with the component's description.
      Assert.True(oCle.MovdisApri(strKey, "", "T147P", "", "", "", "", dsMov))
      Assert.Equal("Gamba", CLN__STD.NTSCStr(dsMov.Tables("MOVDIS").Rows(0)!xx_codfigli))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A bill of an article managed by phases, with two materials of articles without phases: the second row, with no start phase, is refused.</summary>
  <Fact>
  Public Sub MovdisSalva_DistintaAFasiSecondaRigaSenzaFaseIniziale_Rifiuta()
    Entity()
    Try
      Pulisci()
      Articolo("T147P", "Tavolo")
      Articolo("T147C", "Gamba")
      Articolo("T147D", "Piano")
      Sql("UPDATE artico SET ar_gesfasi = 'S', ar_ultfase = 10 WHERE ar_codart = 'T147P'")
      Sql("INSERT INTO artfasi (codditt, af_codart, af_fase, af_descr) VALUES ('DEMO', 'T147P', 10, 'Montaggio')")
      oCle.strDibaCoddb = "T147P"
      oCle.strFirstDibaCoddb = "T147P"
      Dim ds As New DataSet
      Assert.True(oCle.NuovoStato0(ds, ""))
      Dim strKey As String = "T147P" & Chr(10) & vbTab & "T147P"
      Assert.True(oCle.Salva(False, strKey, "T147P"))
      Dim dsMov As New DataSet
      Assert.True(oCle.MovdisApri(strKey, "", "T147P", "", "", "", "", dsMov))
      Dim dtt As DataTable = dsMov.Tables("MOVDIS")
      For Each a As Object() In {New Object() {1, "T147C", 10}, New Object() {2, "T147D", 0}}
        Dim dtr As DataRow = dtt.NewRow
        dtt.Rows.Add(dtr)
        dtr!md_coddb = "T147P"
        dtr!md_riga = a(0)
        dtr!md_codfigli = a(1)
        dtr!md_faseiniz = a(2)
        dtr!md_quant = 1
        dtr!md_tctipo = " "
      Next
      Assert.False(oCle.MovdisSalva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Fase iniziale obbligatoria"))
      Assert.Equal(0, oCle.oCldDiba.OpenRecordset("SELECT md_riga FROM movdis WHERE md_coddb = 'T147P'").Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub ControlliDB_ScriveNelLogLeAnomalie()
    Entity()
    Dim strLog As String = ""
    Try
      Pulisci()
      Articolo("T147X", "Senza distinta")
      Sql("UPDATE artico SET ar_coddb = 'T147NONE' WHERE ar_codart = 'T147X'")
      Directory.CreateDirectory(oCle.oApp.Dir)
      Assert.True(oCle.ControlliDB(4, strLog))
      Assert.True(File.Exists(strLog))
      Dim strTesto As String = File.ReadAllText(strLog)
      Assert.Contains("Articoli associati a distinte base inesistenti", strTesto)
      Assert.Contains("T147X", strTesto)
      Assert.Equal(1, oCle.oCleCkdb.nCountLog)
      ' A check that doesn't exist runs nothing.
      Assert.False(oCle.ControlliDB(99, strLog))
    Finally
      Pulisci()
      If strLog <> "" AndAlso File.Exists(strLog) Then File.Delete(strLog)
    End Try
  End Sub
End Class
