Imports System.IO
Imports Xunit

''' <summary>047: CLE__WORD merges rows into an ODF template (CLE__ZIP, 292) and turns the document into PDF (stubs/Word).</summary>
Public Class WordTest
  Private Const Ns As String = "xmlns:office=""urn:oasis:names:tc:opendocument:xmlns:office:1.0"" xmlns:text=""urn:oasis:names:tc:opendocument:xmlns:text:1.0"" " &
    "xmlns:table=""urn:oasis:names:tc:opendocument:xmlns:table:1.0"" xmlns:style=""urn:oasis:names:tc:opendocument:xmlns:style:1.0"" " &
    "xmlns:fo=""urn:oasis:names:tc:opendocument:xmlns:xsl-fo-compatible:1.0"" xmlns:draw=""urn:oasis:names:tc:opendocument:xmlns:drawing:1.0"""
  Private strDir As String = Path.Combine(Path.GetTempPath, "sytavan-word-" & Guid.NewGuid.ToString("N"))

  ''' <summary>A CLE__WORD on a CLE__APP with the folders as the start gives them (RptDir "...\Rpt").</summary>
  Private Function Word() As CLE__WORD
    Dim oApp As CLE__APP = NuovaApp()
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = Path.Combine(Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False, strTmp, strTmp, strTmp, s("DB_NAME"))
    Dim oWord As New CLE__WORD
    Assert.True(oWord.Init(oApp, Nothing, False, "", ""))
    Return oWord
  End Function

  ''' <summary>A template (.ott) with a header field and a table whose row repeats per data row.</summary>
  Private Function Modello(ByVal bFineCorpo As Boolean) As String
    Dim strSrc As String = Path.Combine(strDir, "src")
    Directory.CreateDirectory(Path.Combine(strSrc, "META-INF"))
    File.WriteAllText(Path.Combine(strSrc, "mimetype"), "application/vnd.oasis.opendocument.text-template")
    File.WriteAllText(Path.Combine(strSrc, "META-INF", "manifest.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?><manifest:manifest xmlns:manifest=""urn:oasis:names:tc:opendocument:xmlns:manifest:1.0""><manifest:file-entry manifest:full-path=""/"" manifest:media-type=""application/vnd.oasis.opendocument.text-template""/><manifest:file-entry manifest:full-path=""content.xml"" manifest:media-type=""text/xml""/></manifest:manifest>")
    File.WriteAllText(Path.Combine(strSrc, "content.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?><office:document-content " & Ns & " office:version=""1.2""><office:automatic-styles/>" &
      "<office:body><office:text><text:p>Spett. {ragsoc}</text:p><table:table table:name=""Righe""><table:table-column/>" &
      "<table:table-row table:style-name=""R""><table:table-cell><text:p>{InizioCorpo}{articolo}</text:p></table:table-cell><table:table-cell><text:p>{qta;N}</text:p></table:table-cell></table:table-row>" &
      "<table:table-row table:style-name=""R""><table:table-cell><text:p>" & If(bFineCorpo, "{FineCorpo}", "") & "</text:p></table:table-cell></table:table-row></table:table>" &
      "<text:p>Operatore {xx_operat}</text:p></office:text></office:body></office:document-content>")
    Dim strFile As String = Path.Combine(strDir, "lettera.ott")
    Assert.True(New CLE__ZIP().Zip(strFile, strSrc))
    Return strFile
  End Function

  Private Function Righe() As DataTable
    Dim dtt As New DataTable
    dtt.Columns.Add("conto", GetType(Integer)) : dtt.Columns.Add("ragsoc") : dtt.Columns.Add("articolo") : dtt.Columns.Add("qta", GetType(Integer))
    dtt.Rows.Add(1001, "Rossi & C.", "A100", 3)
    dtt.Rows.Add(1001, "Rossi & C.", "B200", 5)
    Return dtt
  End Function

  <Fact>
  Public Sub StampaOpenoffice_UnisceLeRigheEDocToPdfLoConverte()
    Try
      Dim oWord As CLE__WORD = Word()
      Dim strOut As String = Path.Combine(strDir, "lettera.odt")
      Dim dttOut As DataTable = Nothing
      ' Its result is not set by the function (it ends without Return): the file list tells.
      oWord.StampaOpenoffice(Righe(), Modello(True), strOut, "", True, False, False, "conto", dttOut)
      Assert.Equal(strOut, dttOut.Rows(0)!File.ToString)

      ' Read back as a document: the header, one table row per data row, the operator.
      Dim oApp As New Microsoft.Office.Interop.Word.ApplicationClass
      Dim oDoc As Microsoft.Office.Interop.Word.Document = oApp.Documents.Open(strOut)
      Dim strPdf As String = Path.Combine(strDir, "lettera.pdf")
      oDoc.SaveAs(Path.Combine(strDir, "lettera.txt"), Microsoft.Office.Interop.Word.WdSaveFormat.wdFormatText)
      oApp.Quit()
      Dim arTesto() As String = File.ReadAllLines(Path.Combine(strDir, "lettera.txt"))
      Assert.Equal("Spett. Rossi & C.", arTesto(0))
      Assert.Equal(New String() {" A100", "3", " B200", "5"}, arTesto.Skip(1).Take(4).ToArray)
      Assert.Equal("Operatore " & Operatore, arTesto.Last)

      Assert.True(oWord.DocToPdf(strOut, strPdf))
      Dim strPdfTesto As String = File.ReadAllText(strPdf)
      Assert.StartsWith("%PDF-", strPdfTesto)
      Assert.Contains("(Spett. Rossi & C.) Tj", strPdfTesto)
    Finally
      If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
    End Try
  End Sub

  <Fact>
  Public Sub StampaOpenoffice_SenzaChiaviOFineCorpo_Rifiuta()
    Try
      Dim oWord As CLE__WORD = Word()
      Dim dttOut As DataTable = Nothing
      ' One file per key needs the key fields.
      Dim ex As NTSException = Assert.Throws(Of NTSException)(Function() oWord.StampaOpenoffice(Righe(), Modello(True), strDir & "/", "", False, False, False, "conto", dttOut))
      Assert.Contains("campi chiave", ex.Message)
      ' A repeated body opened by {InizioCorpo} must be closed by {FineCorpo}.
      ex = Assert.Throws(Of NTSException)(Function() oWord.StampaOpenoffice(Righe(), Modello(False), Path.Combine(strDir, "x.odt"), "", True, False, False, "conto", dttOut))
      Assert.Contains("{FineCorpo}", ex.Message)
    Finally
      If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
    End Try
  End Sub

  ''' <summary>A picture that cannot be copied into the document: its message stands in its place, the merge goes on.</summary>
  <Fact>
  Public Sub StampaOpenoffice_ImmagineMancante_DocumentoCreato()
    Try
      Dim oWord As CLE__WORD = Word()
      Dim strSrc As String = Path.Combine(strDir, "foto")
      Directory.CreateDirectory(Path.Combine(strSrc, "META-INF"))
      File.WriteAllText(Path.Combine(strSrc, "mimetype"), "application/vnd.oasis.opendocument.text-template")
      File.WriteAllText(Path.Combine(strSrc, "META-INF", "manifest.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?><manifest:manifest xmlns:manifest=""urn:oasis:names:tc:opendocument:xmlns:manifest:1.0""><manifest:file-entry manifest:full-path=""content.xml"" manifest:media-type=""text/xml""/></manifest:manifest>")
      File.WriteAllText(Path.Combine(strSrc, "content.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?><office:document-content " & Ns & " office:version=""1.2""><office:automatic-styles/>" &
        "<office:body><office:text><text:p>{foto;IMG;100;100}</text:p></office:text></office:body></office:document-content>")
      Dim strModello As String = Path.Combine(strDir, "foto.ott")
      Assert.True(New CLE__ZIP().Zip(strModello, strSrc))
      Dim dtt As New DataTable
      dtt.Columns.Add("conto", GetType(Integer)) : dtt.Columns.Add("foto")
      dtt.Rows.Add(1001, "manca047.jpg")
      Dim strOut As String = Path.Combine(strDir, "foto.odt")
      Dim dttOut As DataTable = Nothing
      oWord.StampaOpenoffice(dtt, strModello, strOut, "", True, False, False, "conto", dttOut)
      Assert.Equal(strOut, dttOut.Rows(0)!File.ToString)
      Assert.True(File.Exists(strOut))
    Finally
      If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
    End Try
  End Sub
End Class
