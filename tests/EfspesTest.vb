Imports Xunit

''' <summary>256: the communication of invoice data entity (CLEEFSPES on CLE__BASE and CLDEFSPES, mailing through CLE__SEND).</summary>
Public Class EfspesTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEEFSPES
    Dim oCle As New CLEEFSPES
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Assert.NotNull(oCle.oCleSend)
    ' The form hands its company to the entity after Init.
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  <Fact>
  Public Sub DuplicaElaborazione_CopiaTestataERighe()
    Dim oCle As CLEEFSPES = Entity()
    Dim strPulisci As String = " WHERE codditt = 'DEMO' AND (spt_descriz LIKE 'T256%')"
    oCle.oCldSpes.Execute("DELETE FROM sprighe WHERE codditt = 'DEMO' AND sp_idelab IN (SELECT spt_idelab FROM sptestate" & strPulisci & ")")
    oCle.oCldSpes.Execute("DELETE FROM sptestate" & strPulisci)
    oCle.oCldSpes.Execute("INSERT INTO sptestate (codditt, spt_idelab, spt_descriz, spt_tipocom, spt_protcom, spt_protdoc, spt_anno) VALUES ('DEMO', 92561, 'T256 originale', 'O', ' ', '0', 2025)")
    oCle.oCldSpes.Execute("INSERT INTO sprighe (codditt, sp_idelab, sp_progr) VALUES ('DEMO', 92561, 1)")
    Try
      oCle.lDuplIdelabOu = 92561
      oCle.strDuplDescriz = "T256 copia"
      oCle.strDuplTipocom = "S"
      oCle.strDuplProtcom = "P1"
      oCle.lDuplProtdoc = 3
      Assert.True(oCle.DuplicaElaborazione())
      Assert.NotEqual(0, oCle.lApspIdelab)
      Dim strDescr As String = ""
      Assert.True(oCle.CheckEsistenzaDati(oCle.lApspIdelab, strDescr))
      Assert.Equal("T256 copia", strDescr)
      Assert.Equal(1, oCle.oCldSpes.OpenRecordsetPar("SELECT sp_progr FROM sprighe WHERE codditt = 'DEMO' AND sp_idelab = @p0", CLE__APP.DBTIPO.DBAZI, oCle.lApspIdelab).Rows.Count)
    Finally
      oCle.oCldSpes.Execute("DELETE FROM sprighe WHERE codditt = 'DEMO' AND sp_idelab IN (SELECT spt_idelab FROM sptestate" & strPulisci & ")")
      oCle.oCldSpes.Execute("DELETE FROM sptestate" & strPulisci)
    End Try
  End Sub

  <Fact>
  Public Sub TestatePreSalva_ContoObbligatorio()
    Dim oCle As CLEEFSPES = Entity()
    Dim dtt As New DataTable("SPTESTATE")
    dtt.Columns.Add("spt_conto", GetType(Integer))
    Dim dtr As DataRow = dtt.NewRow
    dtr!spt_conto = 0
    Assert.False(oCle.TestatePreSalva(dtr))
    Assert.Contains(lstMsg, Function(s) s.Contains("Indicare un numero Conto valido"))
  End Sub

  ''' <summary>A file with one "D" line of 75 slots of 24 characters from offset 89 (slots given first, the rest blank), as the GeneraPdf_GetFile* read it.</summary>
  Private Function FileD(ByVal ParamArray aSlot() As String) As DataTable
    Dim strFile As String = IO.Path.GetTempFileName()
    Dim strRiga As String = "D".PadRight(89)
    For i As Integer = 0 To 74
      strRiga &= If(i < aSlot.Length, aSlot(i), "").PadRight(24)
    Next
    IO.File.WriteAllText(strFile, strRiga & vbCrLf)
    Dim dttFiles As New DataTable
    dttFiles.Columns.Add("NomeFile", GetType(String))
    dttFiles.Rows.Add(strFile)
    Return dttFiles
  End Function

  <Fact>
  Public Sub GetFileFR_RigaCorta_FileNonResta_Aperto()
    Dim oCle As CLEEFSPES = Entity()
    Dim dttFiles As DataTable = FileD()
    Dim strFile As String = NTSCStr(dttFiles.Rows(0)!NomeFile)
    IO.File.WriteAllText(strFile, "D".PadRight(200) & vbCrLf)
    Assert.Throws(Of NTSException)(Function() oCle.GeneraPdf_GetFileFR(dttFiles, New DataTable))
    ' The reader was closed although the line was too short: the file opens for exclusive use.
    Using New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
    End Using
    IO.File.Delete(strFile)
  End Sub

  <Fact>
  Public Sub GetFileFR_TipoEIdentificativo_NellaStessaRiga()
    Dim oCle As CLEEFSPES = Entity()
    Dim dttFiles As DataTable = FileD("FR000001POD", "FR0000021", "FR000001PDR")
    Dim dttFR As New DataTable
    Assert.True(oCle.GeneraPdf_GetFileFR(dttFiles, dttFR))
    IO.File.Delete(NTSCStr(dttFiles.Rows(0)!NomeFile))
    Assert.Equal(New String() {"POD|1", "PDR|0"}, dttFR.Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!C003) & "|" & NTSCStr(r!C004)).ToArray)
  End Sub

  <Fact>
  Public Sub GetFileTU_Continuazione_NellaStessaRiga()
    Dim oCle As CLEEFSPES = Entity()
    Dim dttFiles As DataTable = FileD("TU000001ASSICURAZIONI GE", "TU000001+NERALI")
    Dim dttTU As New DataTable
    Assert.True(oCle.GeneraPdf_GetFileTU(dttFiles, dttTU))
    IO.File.Delete(NTSCStr(dttFiles.Rows(0)!NomeFile))
    Assert.Equal(1, dttTU.Rows.Count)
    Assert.Equal("ASSICURAZIONI GENERALI", NTSCStr(dttTU.Rows(0)!C003))
  End Sub

  <Fact>
  Public Sub GetFileSE_OreSottoUno_ChiudonoLaSede()
    Dim oCle As CLEEFSPES = Entity()
    Dim dttFiles As DataTable = FileD("SE000001FORNITORE A", "SE000015           0,4", "SE000001FORNITORE B")
    Dim dttSE As New DataTable
    Assert.True(oCle.GeneraPdf_GetFileSE(dttFiles, dttSE))
    IO.File.Delete(NTSCStr(dttFiles.Rows(0)!NomeFile))
    Assert.Equal(New String() {"FORNITORE A", "FORNITORE B"}, dttSE.Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!C003)).ToArray)
    Assert.Equal(0.4D, NTSCDec(dttSE.Rows(0)!C017))
  End Sub
End Class
