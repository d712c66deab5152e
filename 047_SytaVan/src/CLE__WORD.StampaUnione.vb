Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' The Word members that the mass mailings (233, CLECRMAIM) call: the merge of a template, its
''' printing, and the body of a merged document as the text or HTML of an e-mail. Word here is the
''' stand-in of stubs/Word, which opens and saves documents but fills no fields: the merge goes
''' through the document package, as StampaOpenoffice does it.
''' </summary>
Partial Public Class CLE__WORD

   ''' <summary>
   ''' Merges dttIn into the template strNomeFileDot, with the parameters of StampaOpenoffice (one
   ''' file or one per key group, dttOut listing the files made). The templates merged are the
   ''' packages StampaOpenoffice reads (.dotx, .ott, .odt); another format is refused.
   ''' </summary>
   Public Overridable Function StampaWord(ByRef dttIn As DataTable, ByVal strNomeFileDot As String, ByVal strNomeUnicoFileDoc As String, ByVal strNomiCampiChiave As String, _
                                          ByVal bUnicoFile As Boolean, ByVal bPageBreak As Boolean, ByVal bConsentiModifiche As Boolean, _
                                          ByVal strNomeColonnaCliForn As String, ByRef dttOut As DataTable) As Boolean
      Try
         Select Case Path.GetExtension(strNomeFileDot).ToLower
            Case ".dotx", ".ott", ".odt"
               Return StampaOpenoffice(dttIn, strNomeFileDot, strNomeUnicoFileDoc, strNomiCampiChiave, bUnicoFile, bPageBreak, bConsentiModifiche, strNomeColonnaCliForn, dttOut)
            Case Else
               Throw New NTSException(oApp.Tr(Me, 130482440367762730, "Modello |" & strNomeFileDot & "| non utilizzabile: i modelli si uniscono ai dati nei formati .dotx, .ott e .odt."))
         End Select
      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   ''' <summary>Prints the document strFile with Word, to a PostScript file beside it (strFile with .ps), the printers of Word not being here.</summary>
   Public Overridable Function StampaSuStampanteWord(ByVal strFile As String) As Boolean
      Dim oW As New Word.Application
      Try
         oW.Documents.Open(strFile)
         oW.PrintOut(Background:=False, OutputFileName:=Path.ChangeExtension(strFile, ".ps"), PrintToFile:=True)
         Return True
      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      Finally
         oW.Quit()
      End Try
   End Function

   ''' <summary>The text of the document strFile, its paragraphs a line each.</summary>
   Public Overridable Function GetTextBodyWord(ByVal strFile As String) As String
      Dim oW As New Word.Application
      Dim strTmp As String = Path.GetTempFileName
      Try
         Dim oDoc As Word.Document = oW.Documents.Open(strFile)
         oDoc.SaveAs(strTmp, Word.WdSaveFormat.wdFormatText)
         oDoc.Close()
         Return File.ReadAllText(strTmp)
      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      Finally
         oW.Quit()
         If File.Exists(strTmp) Then File.Delete(strTmp)
      End Try
   End Function

   ''' <summary>The document strFile as the HTML body of an e-mail: its paragraphs, each a paragraph of HTML.</summary>
   Public Overridable Function GetHtmlBodyWord(ByVal strFile As String) As String
      Try
         Dim sb As New System.Text.StringBuilder("<html><body>")
         For Each strRiga As String In GetTextBodyWord(strFile).Replace(vbCrLf, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
            sb.Append("<p>").Append(System.Net.WebUtility.HtmlEncode(strRiga)).Append("</p>")
         Next
         Return sb.Append("</body></html>").ToString
      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function
End Class
