Imports System.IO
Imports Xunit

''' <summary>146: the single certification (CU) entity of the 770 (CLEPEM770 on CLE__BASN and CLDPEM770, mailing through CLE__SEND).</summary>
Public Class Pem770Test
  Private Const Ditta146 As String = "T146"

  Private Function Entity() As CLEPEM770
    Dim oCle As New CLEPEM770
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Assert.NotNull(oCle.oCleSend)
    Assert.True(oCle.LeggiDatiDitta(Ditta146))
    oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    Return oCle
  End Function

  Private Sub Riga(ByVal oCle As CLEPEM770, ByVal lIdelab As Integer, ByVal nRiga As Integer, ByVal dAltriNonSogg As Decimal)
    oCle.oCldM770.ExecutePar("INSERT INTO curighe (codditt, cu_idelab, cu_riga, cu_anno, cu_descriz, cu_dprogr, cu_dconto, cu_dflag, cu_hcodice, cu_haltrinonsogg)" &
                          " VALUES (@p0, @p1, @p2, 2025, 'CU di prova', @p3, 91460, 0, 0, @p4)", CLE__APP.DBTIPO.DBAZI, Ditta146, lIdelab, nRiga, nRiga, dAltriNonSogg)
  End Sub

  Private Function Righe(ByVal oCle As CLEPEM770, ByVal lIdelab As Integer) As Integer
    Return oCle.oCldM770.OpenRecordsetPar("SELECT cu_riga FROM curighe WHERE codditt = @p0 AND cu_idelab = @p1", CLE__APP.DBTIPO.DBAZI, Ditta146, lIdelab).Rows.Count
  End Function

  <Fact>
  Public Sub DuplicaCertificazioneUnica_CopiaLElaborazione()
    Dim oCle As CLEPEM770 = Entity()
    Try
      Riga(oCle, 5, 1, 0)
      Riga(oCle, 5, 2, 0)
      Assert.True(oCle.CheckEsistenzaCURIGHEPerAnno(2025))
      Dim lNuova As Integer = 0
      Assert.True(oCle.DuplicaCertificazioneUnica(5, lNuova))
      Assert.Equal(6, lNuova)
      Assert.Equal(2, Righe(oCle, 6))
      ' Deleting the copy leaves the original run.
      Assert.True(oCle.CancellazioneCURIGHEPerAnno(2025, 6))
      Assert.Equal(0, Righe(oCle, 6))
      Assert.Equal(2, Righe(oCle, 5))
    Finally
      oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    End Try
  End Sub

  <Fact>
  Public Sub TestPreGenerazioneFileTelematico_AltriNonSoggettiSenzaCodiceBlocca()
    Dim oCle As CLEPEM770 = Entity()
    Try
      Riga(oCle, 7, 1, 50)
      Dim bBloccante As Boolean = False
      Assert.False(oCle.TestPreGenerazioneFileTelematico(7, bBloccante))
      Assert.True(bBloccante)
      Dim strLog As String = File.ReadAllText(Path.Combine(oCle.oApp.Dir, "BSPEM770.log"))
      Assert.Contains("Altri non soggetti", strLog)
      Assert.Contains("91460", strLog)
    Finally
      oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    End Try
  End Sub

  ''' <summary>Two rows with the expropriation tax code and no expropriation amounts: the check blocks, and the log keeps the message of both.</summary>
  <Fact>
  Public Sub TestPreGenerazioneFileTelematico_DueRigheEsproprioSenzaSomme_BloccaELoggaEntrambe()
    Dim oCle As CLEPEM770 = Entity()
    Try
      Riga(oCle, 8, 1, 0)
      Riga(oCle, 8, 2, 0)
      oCle.oCldM770.ExecutePar("UPDATE curighe SET cu_hcfpartesproprio = 'RSSMRA80A01H501U' WHERE codditt = @p0 AND cu_idelab = 8", CLE__APP.DBTIPO.DBAZI, Ditta146)
      oCle.nRighAnno = 2025
      Dim bBloccante As Boolean = False
      Assert.False(oCle.TestPreGenerazioneFileTelematico(8, bBloccante))
      Assert.True(bBloccante)
      Dim strLog As String = File.ReadAllText(Path.Combine(oCle.oApp.Dir, "BSPEM770.log"))
      Assert.Contains("Progressivo N°1, Il:", strLog)
      Assert.Contains("Progressivo N°2, Il:", strLog)
    Finally
      oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    End Try
  End Sub

  ''' <summary>The page 7 of model 1 (template "CU_<year>_mod_p7a.pdf" of the rows' year) for two rows: a file each, with the template's bytes.</summary>
  <Fact>
  Public Sub GeneraPdf_ElaboraFile_PaginaSetteModello1_UnFilePerRigaComeIlModello()
    Dim oCle As CLEPEM770 = Entity()
    Dim strRpt As String = oCle.oApp.RptDir
    Directory.CreateDirectory(strRpt)
    Dim nModello As Byte() = Text.Encoding.ASCII.GetBytes("%PDF-1.4 modello pagina 7a" & vbLf)
    File.WriteAllBytes(Path.Combine(strRpt, "CU_2025_mod_p7a.pdf"), nModello)
    oCle.strPathPDF = Path.Combine(Path.GetTempPath, "sytavan", "cu146")
    If Directory.Exists(oCle.strPathPDF) Then Directory.Delete(oCle.strPathPDF, True)
    Directory.CreateDirectory(oCle.strPathPDF)
    oCle.nDatiTipoModello = 1
    Dim dtt As New DataTable
    For Each strCol As String In {"cu_anno", "cu_idelab", "cu_dprogr", "cu_riga"}
      dtt.Columns.Add(strCol, GetType(Integer))
    Next
    dtt.Rows.Add(2025, 3, 1, 1)
    dtt.Rows.Add(2025, 3, 1, 2)
    Dim arFiles As New ArrayList
    For Each dtr As DataRow In dtt.Rows
      Assert.True(oCle.GeneraPdf_ElaboraFile(arFiles, 7, 0, 1, dtr))
    Next
    Assert.Equal(2, arFiles.Count)
    Assert.NotEqual(arFiles(0).ToString, arFiles(1).ToString)
    For Each strFile As String In arFiles
      Assert.Equal(nModello, File.ReadAllBytes(strFile))
    Next
  End Sub

  ''' <summary>
  ''' Two rows of one recipient's progressive: AggiornaDataiDaANAGRA merges them into the first, which
  ''' carries the sum of their withholdings of the years before (cu_hritprec) as of their other amounts.
  ''' </summary>
  <Fact>
  Public Sub AggiornaDataiDaANAGRA_DueRigheDelloStessoProgressivo_SommaLeRitenutePrecedenti()
    Dim oCle As CLEPEM770 = Entity()
    Try
      For Each a As Object() In {New Object() {1, 100D, 10D}, New Object() {2, 50D, 5D}}
        oCle.oCldM770.ExecutePar("INSERT INTO curighe (codditt, cu_idelab, cu_riga, cu_anno, cu_descriz, cu_dprogr, cu_dconto, cu_htotlordo, cu_hritprec)" &
                                 " VALUES (@p0, 9, @p1, 2025, 'CU di prova', 1, 91460, @p2, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta146, a(0), a(1), a(2))
      Next
      Dim dttT As New DataTable
      dttT.Columns.Add("cu_dconto", GetType(Integer))
      dttT.Columns.Add("cu_dprogr", GetType(Integer))
      Assert.True(oCle.AggiornaDataiDaANAGRA(9, dttT))
      Dim dtt As DataTable = oCle.oCldM770.OpenRecordsetPar("SELECT cu_riga, cu_htotlordo, cu_hritprec FROM curighe WHERE codditt = @p0 AND cu_idelab = 9", CLE__APP.DBTIPO.DBAZI, Ditta146)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(150D, NTSCDec(dtt.Rows(0)!cu_htotlordo))
      Assert.Equal(15D, NTSCDec(dtt.Rows(0)!cu_hritprec))
    Finally
      oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    End Try
  End Sub
End Class
