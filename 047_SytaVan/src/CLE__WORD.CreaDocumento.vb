Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>CreaSalvaNuovoDoc, that the document programs (052 CLECSPREP, 132, 137) call to start a new document.</summary>
Partial Public Class CLE__WORD
   ''' <summary>
   ''' Creates a new, empty Word document (Office Open XML: one empty paragraph) at strPath,
   ''' replacing a file of that name, packed with CLE__ZIP.
   ''' </summary>
   Public Overridable Sub CreaSalvaNuovoDoc(ByVal strPath As String)
      Dim strDir As String = Path.Combine(Path.GetTempPath, "nuovodoc_" & Guid.NewGuid.ToString("N"))
      Try
         Directory.CreateDirectory(Path.Combine(strDir, "_rels"))
         Directory.CreateDirectory(Path.Combine(strDir, "word"))
         File.WriteAllText(Path.Combine(strDir, "[Content_Types].xml"),
            "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" &
            "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
            "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>" &
            "<Default Extension=""xml"" ContentType=""application/xml""/>" &
            "<Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/>" &
            "</Types>")
         File.WriteAllText(Path.Combine(Path.Combine(strDir, "_rels"), ".rels"),
            "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" &
            "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
            "<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/>" &
            "</Relationships>")
         File.WriteAllText(Path.Combine(Path.Combine(strDir, "word"), "document.xml"),
            "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" &
            "<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body><w:p/></w:body></w:document>")
         Dim oZip As New CLE__ZIP
         oZip.Zip(strPath, strDir)
      Catch Errs As Exception
         Throw New NTSException(CLN__STD.GestError(Errs, Me, "", oApp.InfoError))
      Finally
         If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
      End Try
   End Sub
End Class
