Imports SytaVan.CLN__STD
Imports System.IO
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports SytaVan.CLA__DOCS
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Holds both the Word-automation helpers and the XML-based template filler; every public member is
''' Overridable so a derived class can replace any single step.
''' </summary>
Public Class CLE__WORD

#Region "Parametri per gestire Word"
   ' Attributi
   Public oApp As CLE__APP                                               ' puntatore alla classe APP
   ''' <summary>
   ''' Word instance created by ApreWord and released by ChiudeWord; GetWordVersion opens and closes
   ''' it around a single property read.
   ''' </summary>
   Public oWord As Microsoft.Office.Interop.Word.Application
   ''' <summary>
   ''' Id of the winword process that ApreWord saw appear after creating oWord; 0 means none was
   ''' identified, and ChiudeWord then skips the forced kill.
   ''' </summary>
   Public nWordPID As Integer = 0
   ''' <summary>
   ''' Running number written into image ids: StampaOpenoffice resets it to 100000 for .docx output
   ''' or 1 for ODF output, and SostituisciCampoIMG adds one per inserted image so each rId, docPr
   ''' id or draw:name differs within a document.
   ''' </summary>
   Public lContatoreImmagine As Integer = 0
   ''' <summary>
   ''' Counter for merged attachments, giving each one the file and style prefix "All&lt;n&gt;_"; in
   ''' this class it is only incremented, never reset, so prefixes keep growing across documents and
   ''' calls.
   ''' </summary>
   Public lContatoreAllegati As Integer = 0
   ''' <summary>
   ''' Passed ByRef to the SetNomeFileDot and SetNomeFileDoc hooks so an override can hand back
   ''' extra parameters; nothing in this class assigns it.
   ''' </summary>
   Public strNomeFileParams() As String
   ''' <summary>
   ''' dttWord, strCampiKey and the counters below are published by StampaOpenoffice while it runs
   ''' (current row, total rows, documents and files produced) so overrides and event handlers can
   ''' read progress; they are not read back by this class.
   ''' </summary>
   Public dttWord As DataTable = Nothing
   Public strCampiKey As String = ""
   Public TotalRecCount As Integer = 0
   Public CurrentRecord As Integer = 0
   Public NumeroDocumento As Integer = 0
   Public NumeroFileCreato As Integer = 0
   ''' <summary>
   ''' Folder for images named without a backslash in a data column; Init builds it from the parent
   ''' of oApp.RptDir plus "\Images\".
   ''' </summary>
   Public strImageDir As String = ""
   ''' <summary>
   ''' Cached by GetWordVersion; stays 0 until that runs, and RitornaExtByVers then treats Word as
   ''' older than 12 and answers ".doc".
   ''' </summary>
   Public dWordVersion As Decimal = 0D
   ''' <summary>
   ''' Template chosen by SetNomeFileDot for the document currently being built; it is what
   ''' CreaNuovoDoc unzips.
   ''' </summary>
   Public strModel As String = ""
   ''' <summary>
   ''' True selects WordprocessingML (.docx) tags and paths in every StampaOpenoffice_ helper, False
   ''' selects ODF content.xml tags; StampaOpenoffice sets it from the template name before any
   ''' helper runs.
   ''' </summary>
   Public bStampaOpenofficeDocx As Boolean = False
   ' Eventi
   Public Event RemoteEvent As NTSEventHandler

#End Region

#Region "Inizializza parametri per gestire Word"
   ' Init iniziale
   Public Overridable Function Init( _
      ByRef App As CLE__APP, _
      ByRef oScript As INT__SCRIPT, _
      ByVal bRemoting As Boolean, _
      ByVal strRemoteServer As String, _
      ByVal strRemotePort As String) As Boolean

      ' App globale
      oApp = App

      ' Ricava il path per le immagini
      Dim lPos As Integer = oApp.RptDir.Length - 1
      ' Walks backwards from the last character of RptDir to the last backslash, so RptDir must
      ' contain one. Example: "C:\App\Rpt" stops at index 6 and strImageDir becomes
      ' "C:\App\Images\"; a trailing backslash stops at once, so "C:\App\Rpt\" gives
      ' "C:\App\Rpt\Images\".
      Do While oApp.RptDir.Substring(lPos, 1) <> "\"
         lPos = lPos - 1
      Loop
      ' The image folder is a sibling of the report folder, not a child of it, unless RptDir ends
      ' with a backslash.
      strImageDir = oApp.RptDir.Substring(0, lPos) & "\Images\"

      ' Only the App reference and the image folder are set up; oScript and the remoting arguments
      ' are accepted but not used here.
      Return True
   End Function

   ''' <summary>
   ''' Single raising point for RemoteEvent, used by the error handlers below that report rather
   ''' than throw when GestErrorCallThrow returns False.
   ''' </summary>
   Protected Sub ThrowRemoteEvent(ByRef e As NTSEventArgs)
      RaiseEvent RemoteEvent(Me, e)
   End Sub

#End Region

#Region "Function per la stampa Word"
   ' Ritorna proprietà .doc .xls .rtf 
   Public Overridable Function GetProprietaDot(ByVal strNomeFileDot As String, ByRef dttOut As DataTable) As Boolean
      ' Reads template properties by scanning raw text for {MODELLO:...}, {QUERY:...} and any
      ' number of {ALLEGATO:...} tags, returning them as Codice/Valore rows in dttOut; the text
      ' searched depends on the file type.
      Dim oFile As StreamReader = Nothing
      Dim strDot As String = ""
      Dim nStart As Integer = 0
      Dim nStop As Integer = 0

      Dim oZip As CLE__ZIP = Nothing
      Dim strDstDir As String = ""

      Try
         ' A DataTable passed in is emptied, but dttOut is then replaced by a new table, so the
         ' caller always receives a fresh two-column table.
         If Not dttOut Is Nothing Then
            dttOut.Rows.Clear()
            dttOut.Columns.Clear()
            dttOut.Clear()
         End If
         dttOut = New DataTable
         dttOut.Columns.Add("Codice", GetType(String))
         dttOut.Columns.Add("Valore", GetType(String))

         ' ODF templates are zip packages, so only their meta.xml is read, where the tags sit in
         ' the document properties; the extension check is case-insensitive.
         If strNomeFileDot.Substring(strNomeFileDot.Length - 4).ToUpper = ".OTT" Or strNomeFileDot.Substring(strNomeFileDot.Length - 4).ToUpper = ".ODT" Then
            oZip = New CLE__ZIP
            strDstDir = GetNewTempDirName()
            oZip.UnZip(strNomeFileDot, strDstDir)

            ' Creates the unzip folder only if UnZip did not; CreateDirectory does nothing when
            ' the folder already exists.
            Directory.CreateDirectory(strDstDir)
            oFile = New StreamReader(strDstDir & "\meta.xml")
            strDot = oFile.ReadToEnd
            oFile.Close()

            ' The whole temporary extraction is deleted right after reading, so nothing of the
            ' template stays on disk.
            Directory.Delete(strDstDir, True)
         ElseIf strNomeFileDot.Substring(strNomeFileDot.Length - 5).ToUpper = ".DOTX" Or strNomeFileDot.Substring(strNomeFileDot.Length - 5).ToUpper = ".DOCX" Then
            oZip = New CLE__ZIP
            strDstDir = GetNewTempDirName()
            oZip.UnZip(strNomeFileDot, strDstDir)

            Directory.CreateDirectory(strDstDir)
            oFile = New StreamReader(strDstDir & "\docprops\core.xml")
            strDot = oFile.ReadToEnd
            oFile.Close()

            Directory.Delete(strDstDir, True)
         Else
            ' Any other file, such as a binary .dot or .rtf, is read whole as text.
            oFile = New StreamReader(strNomeFileDot)
            ' NUL characters are turned into spaces so a binary file still yields a string that
            ' IndexOf can scan.
            strDot = oFile.ReadToEnd.Replace(Chr(0), " ")
            oFile.Close()
         End If

         ' Stampo già questi 
         nStart = strDot.IndexOf("{MODELLO:")
         ' Only the first {MODELLO: tag is used; the value runs from just after the 9-character
         ' prefix to the next "}" and is trimmed, e.g. "{MODELLO: fattura.ott }" gives
         ' "fattura.ott".
         If nStart > -1 Then
            nStart = nStart + 9
            nStop = strDot.IndexOf("}", nStart)
            ' Value extraction assumes a closing "}" follows the tag; the same slicing is used for
            ' QUERY (7-character prefix) and ALLEGATO (10-character prefix).
            dttOut.Rows.Add("MODELLO", strDot.Substring(nStart, nStop - nStart).Trim)
            dttOut.AcceptChanges()
         End If
         nStart = strDot.IndexOf("{QUERY:")
         If nStart > -1 Then
            nStart = nStart + 7
            nStop = strDot.IndexOf("}", nStart)
            dttOut.Rows.Add("QUERY", strDot.Substring(nStart, nStop - nStart).Trim)
            dttOut.AcceptChanges()
         End If

         ' Gli allegati potrebbero essere MOLTI di più
         nStart = strDot.IndexOf("{ALLEGATO:")
         ' Each further search starts after the previous closing brace, so every {ALLEGATO:...}
         ' tag gives one row, in file order, duplicates included.
         Do While nStart > -1
            nStart = nStart + 10
            nStop = strDot.IndexOf("}", nStart)
            dttOut.Rows.Add("ALLEGATO", strDot.Substring(nStart, nStop - nStart).Trim)
            dttOut.AcceptChanges()
            nStart = strDot.IndexOf("{ALLEGATO:", nStop + 1)
         Loop

         ' True means the file was read; a tag that is not present simply adds no row.
         Return True

      Catch IoEx As IOException
         ' Read failures such as a missing file are reported through RemoteEvent and the function
         ' falls through to return False; other errors are wrapped and thrown.
         ThrowRemoteEvent(New NTSEventArgs("", IoEx.Message))

      Catch Errs As Exception
         Throw (New NTSException(CLN__STD.GestError(Errs, Me, "", oApp.InfoError)))
      End Try
   End Function

   ''' <summary>
   ''' Creates a new Word instance and tries to learn its process id by comparing the winword
   ''' process list before and after creation.
   ''' </summary>
   Public Overridable Function ApreWord() As Boolean

      ' Ids are stored as "|id|id|" so that a lookup for "|12|" cannot match inside "|120|".
      Dim strPID As String = "|"
      Dim oDittaProcess As System.Diagnostics.Process
      Dim oArrDittaProcess() As System.Diagnostics.Process

      Dim oPid As System.Diagnostics.Process
      Dim oArrPid() As System.Diagnostics.Process

      Try
         nWordPID = 0

         ' Snapshot of the Word processes already running before this instance is started.
         oArrDittaProcess = System.Diagnostics.Process.GetProcessesByName("winword")
         For i As Integer = 0 To oArrDittaProcess.Length - 1
            oDittaProcess = oArrDittaProcess(i)

            strPID = strPID & oDittaProcess.Id.ToString & "|"
         Next

         ' New Word automation instance stored in oWord for ChiudeWord and GetWordVersion.
         oWord = New Microsoft.Office.Interop.Word.ApplicationClass()

         oArrPid = System.Diagnostics.Process.GetProcessesByName("winword")
         For i As Integer = 0 To oArrPid.Length - 1
            oPid = oArrPid(i)
            ' The first winword process missing from the snapshot is taken as the one just
            ' started; if none is new, nWordPID stays 0.
            If strPID.IndexOf("|" & oPid.Id.ToString & "|") = -1 Then
               nWordPID = oPid.Id
               Exit For
            End If
         Next

         Return True

      Catch Errs As Exception
         Throw (New NTSException(CLN__STD.GestError(Errs, Me, "", oApp.InfoError)))
      End Try

   End Function

   ''' <summary>
   ''' Closes the Word instance opened by ApreWord, then kills its process by id so no hidden
   ''' winword stays running.
   ''' </summary>
   Public Overridable Sub ChiudeWord()

      Try
         ' Quit is asked for first; the forced kill below still runs if Quit returned but the
         ' process lingers.
         oWord.Quit()
         oWord = Nothing
         If nWordPID <> 0 Then
            Try
               ' Kill errors, for example because the process has already exited, are ignored.
               System.Diagnostics.Process.GetProcessById(nWordPID, ".").Kill()
               Dim n As Integer = 0
            Catch
            End Try
         End If

      Catch Errs As Exception
         ' Any failure, including a call while oWord is Nothing, is swallowed, so ChiudeWord does
         ' not throw.
         Dim s As String = Errs.Message
      End Try
   End Sub

   ''' <summary>
   ''' Classifies a marker: "I" when ";IMG" appears anywhere, "D" when it ends with ";DOC}", "P"
   ''' when it ends with ";PDF}", otherwise "" for a plain field. Example: "{LOGO;IMG;100;100}"
   ''' gives "I", "{NOTE;DOC}" gives "D".
   ''' </summary>
   Public Overridable Function GetTipoSostituzione(ByVal strTextRange As String) As String
      Dim strVal As String = ""

      Try
         ' The image check runs first, so a marker with ";IMG" is an image even if it also ends in
         ' ";DOC}".
         If strTextRange.IndexOf(";IMG") > -1 Then
            strVal = "I"
         ElseIf strTextRange.Substring(strTextRange.Length - 5) = ";DOC}" Then
            strVal = "D"
         ElseIf strTextRange.Substring(strTextRange.Length - 5) = ";PDF}" Then
            strVal = "P"
         Else
            strVal = ""
         End If

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
      Return strVal
   End Function

   ''' <summary>
   ''' Turns one marker "{name;type;empty}" into display text for a row: name picks the value, type
   ''' formats it, and empty "S" blanks zero numbers. Example: "{importo;D2;S}" with 1234.5 gives
   ''' "1,234.50" under a culture with "," grouping; with 0 it gives "".
   ''' </summary>
   Public Overridable Function SostituisciCampo_Base(ByRef dtr As DataRow, ByVal strCampo As String, ByRef strSostituzioni As String) As String
      Dim strValore As String = ""
      Dim strNomeCampo As String = ""
      Dim arrValue() As String = Nothing
      Dim strTipo As String = ""
      Dim strFormato As String = ""
      Dim strVuoto As String = ""
      Dim lPos As Integer = 0
      Dim lPosFin As Integer

      Try
         strTipo = "S"
         strFormato = ""
         strVuoto = "N"

         ' Drops the first and last characters (the braces) before splitting on ";"; only the name
         ' part is trimmed.
         arrValue = strCampo.Substring(1, strCampo.Length - 2).Trim.Split(";")
         strNomeCampo = arrValue(0).Trim
         If arrValue.Length > 1 Then strTipo = arrValue(1)
         If arrValue.Length > 2 Then strVuoto = arrValue(2)
         ' First letter of the type: X uses the rest as a Format pattern, N formats an integer
         ' with "0", D builds a decimal pattern, T is a short date, V is a lookup, and S (the
         ' default) leaves the value as is.
         Select Case strTipo.Substring(0, 1)
            Case "X"
               strFormato = strTipo.Substring(1)
            Case "N"
               strFormato = "0"
            Case "D"
               ' The digits after D give the decimal places: "D2" yields "#,##0.00" and "D0"
               ' yields "#,##0.".
               strFormato = "#,##0." & "".PadRight(NTSCInt(strTipo.Substring(1)), "0")
         End Select

         ' Three reserved names come from the application context instead of the row: operator
         ' name, database name and company.
         Select Case strNomeCampo
            Case "xx_operat"
               strValore = oApp.User.Nome
            Case "xx_db"
               strValore = oApp.Db.Nome
            Case "xx_ditta"
               strValore = oApp.Ditta
            Case Else
               ' The override hook is consulted first; only when it returns False is the value
               ' read from the row column of the same name.
               If Not SostituisciCampo(dtr, strNomeCampo, strValore) Then
                  Try
                     strValore = dtr(strNomeCampo).ToString
                  Catch Err As Exception
                     ' An unknown column is not an error: the literal "[campo 'name' sconosciuto]"
                     ' goes into the document so the template fault is visible.
                     strValore = "[campo '" & strNomeCampo & "' sconosciuto]"
                  End Try
               End If
         End Select

         ' Any parse failure in this block is swallowed, so a value that is not a date or number
         ' is printed unformatted.
         Try
            Select Case strTipo.Substring(0, 1)
               Case "X"
                  strValore = Format(strValore, strFormato)
               Case "T"
                  Dim s_tmp_Data As Date = Date.Parse(strValore)
                  strValore = s_tmp_Data.ToShortDateString
               Case "N"
                  Dim n_tmp_num As Integer = Integer.Parse(strValore)
                  strValore = n_tmp_num.ToString(strFormato)
                  ' Val of the formatted text decides emptiness, so "0", "0.00" and similar become
                  ' "" when the third part is "S".
                  If Val(strValore) = 0 And strVuoto = "S" Then strValore = ""
               Case "D"
                  Dim dec_tmp_num As Decimal = Decimal.Parse(strValore)
                  strValore = dec_tmp_num.ToString(strFormato)
                  If Val(strValore) = 0 And strVuoto = "S" Then strValore = ""
               Case "V"
                  ' V looks up "name|value|" anywhere in the text of Bswordreplace.txt and takes
                  ' the rest of that line as the replacement. Example: the line "STATO|A|Attivo"
                  ' turns value "A" of column STATO into "Attivo".
                  lPos = strSostituzioni.IndexOf(strNomeCampo & "|" & strValore & "|")
                  If lPos > -1 Then
                     lPos = lPos + (strNomeCampo & "|" & strValore & "|").Length
                     lPosFin = strSostituzioni.IndexOf(vbCrLf, lPos)
                     If lPosFin = -1 Then lPosFin = strSostituzioni.Length
                     ' The replacement ends at the next CRLF or at the end of the text; with no
                     ' match the raw value is kept.
                     strValore = strSostituzioni.Substring(lPos, lPosFin - lPos)
                  End If
            End Select
         Catch ex As Exception

         End Try

         Return strValore

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   ''' <summary>
   ''' Per-row hook called before each row is used (also for rows merged into a repeated body);
   ''' empty here.
   ''' </summary>
   Public Overridable Sub StampaWordAfterReadRow(ByRef dttTable As DataTable, ByVal nRow As Integer)

      Try

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Sub

   ''' <summary>
   ''' Hook that may choose a different template per row; the default returns the given name, and a
   ''' blank return makes StampaOpenoffice skip the row or, in single-file mode, stop.
   ''' </summary>
   Public Overridable Function SetNomeFileDot(ByVal strFileDotDefault As String, ByRef dttTable As DataTable, ByVal nRow As Integer, ByRef strParams As String()) As String
      Try
         Return strFileDotDefault

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   ''' <summary>
   ''' Hook that may rename the output file for a row; the default keeps the name StampaOpenoffice
   ''' built.
   ''' </summary>
   Public Overridable Function SetNomeFileDoc(ByVal strFileDocDefault As String, ByRef dttTable As DataTable, ByVal nRow As Integer, ByVal bUnicofile As Boolean, ByVal strModello As String, ByRef strParams As String()) As String
      Try
         Return strFileDocDefault

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   ''' <summary>
   ''' Returns True when strValore was filled by custom logic, which stops SostituisciCampo_Base
   ''' from reading the row column.
   ''' </summary>
   Public Overridable Function SostituisciCampo(ByRef dtr As DataRow, ByVal strCampo As String, ByRef strValore As String) As Boolean
      Try

         Return SostituisciCampoPers(dtr, strCampo, strValore)

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function
   ''' <summary>
   ''' Default customisation point: returns False, so every field falls back to the row column.
   ''' </summary>
   Public Overridable Function SostituisciCampoPers(ByRef dtr As DataRow, ByVal strCampo As String, ByRef strValore As String) As Boolean
      Try

         Return False

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   ''' <summary>
   ''' Starts Word only to read its version, caches it in dWordVersion and closes Word again in
   ''' Finally even if reading fails.
   ''' </summary>
   Public Overridable Function GetWordVersion() As Decimal
      Try

         ApreWord()
         ' The dot in a version such as "16.0" is replaced with a comma, giving "16,0", before
         ' NTSCDec converts it.
         Dim dec_tmp As Decimal = NTSCDec(oWord.Version.Replace(".", ","))
         dWordVersion = dec_tmp
         Return dec_tmp

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      Finally
         ' ChiudeWord runs on success and on failure, so no instance is left behind by this call.
         ChiudeWord()
      End Try
   End Function
   ''' <summary>
   ''' Chooses the output extension for a template: ".odt" for ODF templates, ".doc" when Word is
   ''' older than 12 or the template is a .dot, otherwise ".docx".
   ''' </summary>
   Public Overridable Function RitornaExtByVers(ByVal strMod As String) As String
      Dim strExt As String = ""
      Dim str_return As String = ".doc"

      Try

         ' PadRight(4) keeps very short names from failing the Substring call; the comparison is
         ' case-insensitive.
         If strMod.PadRight(4).Substring(strMod.Length - 4).ToUpper = ".OTT" Or strMod.PadRight(4).Substring(strMod.Length - 4).ToUpper = ".ODT" Then
            str_return = ".odt"
         Else
            ' dWordVersion is 0 unless GetWordVersion ran, so without that call this branch always
            ' answers ".doc".
            If dWordVersion < 12 Then
               strExt = ".doc"
            ElseIf Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".dot" Then
               strExt = ".doc"
            Else
               strExt = ".docx"
            End If

            str_return = strExt
         End If

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
      Return str_return
   End Function

   ''' <summary>
   ''' Same mapping as RitornaExtByVers without the Word version: .dot gives .doc, .ott gives .odt,
   ''' anything else gives .docx.
   ''' </summary>
   Public Overridable Function RitornaExt(ByVal strMod As String) As String
      Dim strExt As String = ""
      Dim str_return As String = ".doc"

      Try

         ' Example: "C:\m\lett.ott" has last five characters "t.ott", whose dotted part ".ott"
         ' maps to ".odt".
         If Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".dot" Then
            strExt = ".doc"
         ElseIf Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".ott" Then
            strExt = ".odt"
         Else
            strExt = ".docx"
         End If

         str_return = strExt

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
      Return str_return
   End Function
   ''' <summary>
   ''' Returns the length of a recognised extension including the dot: 4 for .dot/.doc/.ott/.odt, 5
   ''' for .dotx/.docx, 0 when there is no dot or the extension is another one. GetNomeDaFile uses
   ''' it to cut the extension off.
   ''' </summary>
   Public Overridable Function CheckLungExt(ByVal strMod As String) As Integer
      Dim n_return As Integer
      Dim strExt As Integer = 4
      Try

         ' A name without any dot returns 0 straight away, before the Substring logic, which needs
         ' a dot in the tail.
         If InStr(strMod, ".") = 0 Then
            n_return = 0
            GoTo Final
         End If

         If Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".dot" Then
            strExt = 4
         ElseIf Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".doc" Then
            strExt = 4
         ElseIf Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".ott" Then
            strExt = 4
         ElseIf Microsoft.VisualBasic.Right(strMod, 5).Substring(Microsoft.VisualBasic.Right(strMod, 5).IndexOf("."), 5 - Microsoft.VisualBasic.Right(strMod, 5).IndexOf(".")).ToLower = ".odt" Then
            strExt = 4
         ElseIf Microsoft.VisualBasic.Right(strMod, 6).Substring(Microsoft.VisualBasic.Right(strMod, 6).IndexOf("."), 6 - Microsoft.VisualBasic.Right(strMod, 6).IndexOf(".")).ToLower = ".dotx" Then
            strExt = 5
         ElseIf Microsoft.VisualBasic.Right(strMod, 6).Substring(Microsoft.VisualBasic.Right(strMod, 6).IndexOf("."), 6 - Microsoft.VisualBasic.Right(strMod, 6).IndexOf(".")).ToLower = ".docx" Then
            strExt = 5
         Else
            strExt = 0
         End If

         n_return = strExt

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
Final:
      Return n_return
   End Function

   ''' <summary>
   ''' True (old binary format) unless the name ends exactly in lower-case ".docx"; names ending in
   ''' ".doc" or anything else also give True.
   ''' </summary>
   Public Overridable Function SalvaFormato2003(ByVal strFile As String) As Boolean
      Dim bSalvataggio2003 As Boolean
      Try

         ' The comparison is case-sensitive, so ".DOCX" falls through to the last branch and
         ' returns True.
         If Microsoft.VisualBasic.Right(strFile, 4) = ".doc" Then
            bSalvataggio2003 = True
         ElseIf Microsoft.VisualBasic.Right(strFile, 5) = ".docx" Then
            bSalvataggio2003 = False
         Else
            bSalvataggio2003 = True
         End If

         Return bSalvataggio2003

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
   End Function

   ''' <summary>
   ''' Returns the folder part of a path including the trailing backslash, e.g. "C:\out\a.doc" gives
   ''' "C:\out\"; without a backslash it returns "".
   ''' </summary>
   Public Overridable Function GetPercorsoDaFile(ByVal strFileOut As String) As String
      Dim strPercorso As String = ""
      Dim lStartName As Integer   ' Posizione barra '\'
      Dim I As Integer

      Try
         lStartName = 0
         ' Scans 1-based from the end for the last backslash; Mid$ and Left$ use 1-based
         ' positions.
         For I = Len(strFileOut) To 1 Step -1
            If Mid$(strFileOut, I, 1) = "\" Then
               lStartName = I
               Exit For
            End If
         Next
         If lStartName > 0 Then
            ' Takes the characters before the backslash at position lStartName and adds the
            ' backslash back.
            strPercorso = Left$(strFileOut, lStartName - 1) & "\"
         End If

         Return strPercorso

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
            Return ""
         End If
      End Try
   End Function
   '--------------------------------------------------------------------
   Public Overridable Function GetNomeDaFile(ByVal strFileOut As String) As String
      ' Returns the file name without folder and extension, using the last backslash and
      ' CheckLungExt; a path with no backslash gives "".
      Dim strNome As String = ""
      Dim lStartName As Integer   ' Posizione barra '\'
      Dim I As Integer

      Try
         lStartName = 0
         For I = Len(strFileOut) To 1 Step -1
            If Mid$(strFileOut, I, 1) = "\" Then
               lStartName = I
               Exit For
            End If
         Next
         If lStartName > 0 Then
            ' Example: "C:\m\fatt.ott" (13 characters) has its last backslash at 5 and an
            ' extension length of 4, so Mid takes 13-5-4 = 4 characters from position 6: "fatt".
            ' Unknown extensions have length 0 and stay in the name.
            strNome = Mid(strFileOut, lStartName + 1, strFileOut.Length - lStartName - CheckLungExt(strFileOut))
         End If

         Return strNome

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
            Return ""
         End If
      End Try
   End Function
   ''' <summary>
   ''' Converts a Word-readable file to PDF with a private Word instance, using the same
   ''' before/after process snapshot as ApreWord, and kills that instance's process at the end;
   ''' oWord is not touched.
   ''' </summary>
   Public Overridable Function DocToPdf(ByVal strFileIn As String, ByRef strFileOut As String) As Boolean
      Dim n_ID As Integer = 0
      Dim arr_PID As String = "|"

      Dim oActiveDit As System.Diagnostics.Process
      Dim arrActiveDit() As System.Diagnostics.Process

      Dim oDittaProcess As System.Diagnostics.Process
      Dim oArrDittaProcess() As System.Diagnostics.Process

      Dim app_word As Microsoft.Office.Interop.Word.Application = Nothing

      ' WdSaveFormat value passed to SaveAs to request PDF output.
      Const App_Word_PDF As Microsoft.Office.Interop.Word.WdSaveFormat = 17
      Try

         n_ID = 0
         arrActiveDit = System.Diagnostics.Process.GetProcessesByName("winword")
         For i As Integer = 0 To arrActiveDit.Length - 1
            oActiveDit = arrActiveDit(i)
            arr_PID = arr_PID & oActiveDit.Id.ToString & "|"

         Next
         ' Created after the snapshot so the new winword process can be told apart from ones
         ' already running.
         app_word = New Microsoft.Office.Interop.Word.ApplicationClass()

         ' Cerca il nuovo processo di Word
         oArrDittaProcess = System.Diagnostics.Process.GetProcessesByName("winword")
         For i As Integer = 0 To oArrDittaProcess.Length - 1
            oDittaProcess = oArrDittaProcess(i)
            If arr_PID.IndexOf("|" & oDittaProcess.Id.ToString & "|") = -1 Then
               n_ID = oDittaProcess.Id
               Exit For
            End If
         Next

         app_word.Visible = False
         app_word.WindowState = Word.WdWindowState.wdWindowStateMinimize

         ' Opens the source with no format-conversion prompt, not read-only, not added to recent
         ' files, with empty passwords.
         app_word.Documents.Open(strFileIn, False, False, False, "", "", False, "", "")
         ' Save-as writes the PDF to strFileOut; the source file itself is not saved.
         app_word.ActiveDocument.SaveAs(strFileOut, App_Word_PDF)
         app_word.ActiveDocument.Close()

         ' Short pauses before and after Quit give Word time to finish closing the document before
         ' its process is killed.
         System.Threading.Thread.Sleep(100)

         app_word.Quit()

         System.Threading.Thread.Sleep(100)

         app_word = Nothing

         ' Kills the process found earlier; errors, for example because Quit already ended it, are
         ' ignored.
         If n_ID <> 0 Then
            Try
               System.Diagnostics.Process.GetProcessById(n_ID, ".").Kill()
               Dim n As Integer = 0
            Catch
            End Try
         End If

         Return True

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      Finally
         ' On success app_word is already Nothing, so this only acts after an exception: Quit is
         ' tried, and the process is killed if Quit itself fails.
         If Not app_word Is Nothing Then
            Try
               app_word.Quit()
            Catch
               If n_ID <> 0 Then
                  Try
                     System.Diagnostics.Process.GetProcessById(n_ID, ".").Kill()
                     Dim n As Integer = 0
                  Catch
                  End Try
               End If
            End Try
         End If
         app_word = Nothing
      End Try
   End Function
#End Region

#Region "Funzioni di stampa openoffice"
   ''' <summary>
   ''' Builds the output documents from an ODF or .dotx template and the rows of dttIn. Either all
   ''' rows go into one file (bUnicoFile) or a new file is started for every row, named from the key
   ''' columns. dttOut lists each file produced with its account, row index and lse_ogprogr value.
   ''' Rows whose key string (values joined with "|") matches the previous row are merged into the
   ''' repeated body of the same document instead of starting a new one.
   ''' </summary>
   Public Overridable Function StampaOpenoffice( _
    ByRef dttIn As DataTable, _
    ByVal strNomeFileDot As String, _
    ByVal strNomeUnicoFileDoc As String, _
    ByVal strNomiCampiChiave As String, _
    ByVal bUnicoFile As Boolean, _
    ByVal bPageBreak As Boolean, _
    ByVal bConsentiModifiche As Boolean, _
    ByVal strNomeColonnaCliForn As String, _
    ByRef dttOut As DataTable _
   ) As Boolean

      Dim i As Integer = 0
      Dim n As Integer = 0
      Dim nInizio As Integer = 0
      Dim nInizioCorpo As Integer = 0
      Dim nFine As Integer = 0
      Dim nRowProgr As Integer = 0
      Dim readFile As StreamReader = Nothing
      Dim strTesto As String = ""
      Dim strNomeFileDoc As String = ""
      Dim strNomeFileOut As String = ""
      Dim oZip As CLE__ZIP = Nothing
      Dim strDocDir As String = ""
      Dim strCorpoDest As String = ""
      Dim strCorpoSorg As String = ""
      Dim strPiedeDest As String = ""
      Dim strCorpoRiga As String = ""
      Dim strCorpoCoda As String = ""
      Dim strProgr As String = ""
      Dim strProgrNext As String = ""

      Try
         ' SETTO FALSE IL SALVATAGGIO IN TIPO WORD 2003
         bStampaOpenofficeDocx = False
         ' Only a template name ending in ".DOTX" selects WordprocessingML; every other name,
         ' including .docx, is handled with ODF tags and paths.
         If strNomeFileDot.Substring(strNomeFileDot.Length - 5).ToUpper = ".DOTX" Then bStampaOpenofficeDocx = True

         ' In this mode the produced documents are never opened for editing.
         If CLN__STD.IsBis = True Then
            bConsentiModifiche = False
         End If

         ' dttOut is rebuilt from scratch with columns Conto (Int64), File, Riga and Organig,
         ' whatever the caller passed in.
         If Not dttOut Is Nothing Then
            dttOut.Rows.Clear()
            dttOut.Columns.Clear()
            dttOut.Clear()
         End If
         dttOut = New DataTable
         dttOut.Columns.Add("Conto", GetType(Int64))
         dttOut.Columns.Add("File", GetType(String))
         dttOut.Columns.Add("Riga")
         dttOut.Columns.Add("Organig")

         ' Opening documents for editing is only kept for single-file output; with many files it
         ' would open one window per file.
         If bUnicoFile = False Then
            bConsentiModifiche = False
         End If
         System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

         ' Controlli bloccanti
         If strNomiCampiChiave.Trim = "" And bUnicoFile = False Then
            Throw (New NTSException(oApp.Tr(Me, 129409423734208985, "BE__WORD.StampaOpenoffice: deve venir generato più di un file .docx/.odt MA non sono stati passati a questa funzione l'elenco dei campi chiave che serviranno per capire quando chiudere un documento e crearne uno nuovo")))
         End If

         ' Passa i campi in un array per facilitare le cose
         Dim arrKey As String() = strNomiCampiChiave.Split("|")

         ' Imposta il contatore delle immagini
         If bStampaOpenofficeDocx Then
            ' Image ids for .docx start at 100000, for ODF at 1; SostituisciCampoIMG increments
            ' from there.
            lContatoreImmagine = 100000
         Else
            lContatoreImmagine = 1
         End If

         '---------------------------
         'RECUPERO EVENTUALI SOSTITUZIONI DEI VALORI DA VISUALIZZARE
         strTesto = ""

         ' Optional replacement table for V-type fields; when the file is missing strTesto stays
         ' "" and V fields keep their raw values.
         If File.Exists(oApp.OfficeDir & "\Bswordreplace.txt") Then
            readFile = New StreamReader(oApp.OfficeDir & "\Bswordreplace.txt")
            strTesto = readFile.ReadToEnd
            readFile.Close()
         End If
         '---------------------------

         ' Imposta globalmente il dataset 
         dttWord = dttIn
         strCampiKey = strNomiCampiChiave
         TotalRecCount = dttIn.Rows.Count
         CurrentRecord = 0
         NumeroDocumento = 0
         NumeroFileCreato = 0

         ' Cotroller ZIP
         oZip = New CLE__ZIP

         ' Crea subito un solo file
         If bUnicoFile = True Then
            NumeroFileCreato = 1

            ' Ricava il .dot (possibile che venga cambiato dinamicamente)
            strModel = SetNomeFileDot(strNomeFileDot, dttIn, i, strNomeFileParams)
            ' A blank template from the hook ends the run at once with a False result; the Finally
            ' block still restores the cursor.
            If strModel.Trim = "" Then
               Exit Function

            End If

            ' Ricava il nome file Sbustato
            strNomeFileOut = SetNomeFileDoc(strNomeUnicoFileDoc, dttIn, i, bUnicoFile, strModel, strNomeFileParams)

            ' Controlla, SCARICA il file e lo carica in memoria
            strDocDir = StampaOpenoffice_CreaNuovoDoc(oZip, strModel, strCorpoDest, strCorpoSorg, strPiedeDest)
            nInizio = 0

         Else
            ' Ricava il nome base dal file modello
            strNomeFileDoc = GetNomeDaFile(strNomeFileDot)
         End If

         For i = 0 To dttIn.Rows.Count - 1
            NumeroDocumento = NumeroDocumento + 1

            CurrentRecord = i + 1
            ' True only for i = 0, 50, 100 and so on, so progress is reported every 50 rows.
            If CInt(i / 50) * 50 = i Then
               ThrowRemoteEvent(New NTSEventArgs("PRINTWORD:" & (i + 1).ToString("#,##0") & "/" & dttIn.Rows.Count.ToString("#,##0"), ""))
            End If

            ' Ripulisce cosa si vuole il singolo .dot (Per ora solo la lettera)
            StampaWordAfterReadRow(dttIn, i)

            ' Calcola il prog per non poterlo aumentare quando ci sono troppi AB
            If dttIn.Columns.Contains("lse_ogprogr") Then
               ' Saved for dttOut; a missing column leaves the previous value (0 at first).
               nRowProgr = CLN__STD.NTSCInt(dttIn.Rows(i).Item("lse_ogprogr"))
            End If

            ' Se deve creare un file ogni interruzione di chiave
            If Not bUnicoFile Then
               ' Se è stata passata almeno una chive
               If arrKey.Length > 0 Then
                  ' Inizia a scassinare le chiavi
                  strNomeFileOut = strNomeUnicoFileDoc.Substring(0, strNomeUnicoFileDoc.Length) & strNomeFileDoc & "_"
                  For n = 0 To arrKey.Length - 1
                     strNomeFileOut = strNomeFileOut & dttIn.Rows(i).Item(arrKey(n)).ToString
                  Next
                  ' Extension follows the template dialect: ".docx" for a .dotx template, ".odt"
                  ' otherwise.
                  strNomeFileOut = strNomeFileOut & (IIf(bStampaOpenofficeDocx, ".docx", ".odt")).ToString
               Else
                  ' Senò sbusta il nome semplicemente
                  strNomeFileOut = strNomeUnicoFileDoc.Substring(0, strNomeUnicoFileDoc.Length) & strNomeFileDoc & (IIf(bStampaOpenofficeDocx, ".docx", ".odt")).ToString
               End If

               ' Aumenta nDoc in uscita 
               NumeroFileCreato = NumeroFileCreato + 1

               ' Ricava il .dot (possibile che venga cambiato dinamicamente)
               strModel = SetNomeFileDot(strNomeFileDot, dttIn, i, strNomeFileParams)
               ' A blank template from the hook skips just this row in multi-file mode.
               If strModel.Trim = "" Then
                  Continue For
               End If

               ' Ricava il nome file Sbustato
               strNomeFileOut = SetNomeFileDoc(strNomeFileOut, dttIn, i, bUnicoFile, strModel, strNomeFileParams)

               ' Controlla, SCARICA il file e lo carica in memoria
               strDocDir = StampaOpenoffice_CreaNuovoDoc(oZip, strModel, strCorpoDest, strCorpoSorg, strPiedeDest)
               nInizio = 0

            Else
               ' From the second row on in single-file mode, a fresh copy of the template body is
               ' appended, and nInizio marks where it starts so the body search looks only in the
               ' new copy. Earlier copies have already had their markers replaced.
               If i > 0 Then
                  nInizio = strCorpoDest.Length

                  strCorpoDest = strCorpoDest & strCorpoSorg
               End If
            End If

            ' Controlla l'effettiva presenza dei marcatori
            nInizioCorpo = StampaOpenoffice_TrovaInizioCorpo(strCorpoDest, nInizio)
            If nInizioCorpo <> -1 Then
               nFine = StampaOpenoffice_TrovaFineCorpo(strCorpoDest, nInizioCorpo)
               ' A start marker without a matching end marker stops the whole run with an
               ' exception.
               If nFine = -1 Then
                  Throw New NTSException(oApp.Tr(Me, 129409524099267578, "Impossibile trovare il marcatore di {FineCorpo}. Elaborazione interrotta."))
               End If

               ' The {FineCorpo} text is removed from the XML so it is not later treated as a
               ' field marker.
               StampaOpenoffice_RimuoviFineCorpo(strCorpoDest, nInizioCorpo)

               ' Prenda tutto il pezzo del rigo "variabile" (Puoi avere più righe come uno magari)
               strCorpoRiga = strCorpoDest.Substring(nInizioCorpo, nFine - nInizioCorpo)
               strCorpoCoda = strCorpoDest.Substring(nFine)
               strCorpoDest = strCorpoDest.Substring(0, nFine)

               ' Cicla su ogni lettera finche è uguale e non finisce il foglio
               Do
                  strProgr = ""
                  ' Costruisce la stringa di valori da confrontare che terminano con "|"
                  If strNomiCampiChiave.Trim <> "" Then
                     For n = 0 To arrKey.Length - 1
                        strProgr = strProgr & dttIn.Rows(i).Item(arrKey(n)).ToString & "|"
                     Next
                  End If

                  ' Stampa con valori "semplici" (EsempioXXYYZZ) 
                  StampaOpenoffice_SostituisciValori(dttIn.Rows(i), strCorpoDest, strTesto, strDocDir)

                  ' Se è l'ultima potrebbero esserci degli orderby che non sono raggruppamenti.
                  ' Es. Ordinamento per codice cliente, poi per data documento. Allora ad un sottoconto devo creare più fogli.
                  If i < dttIn.Rows.Count - 1 Then
                     ' Vai alla prossima riga, e controlla se è uguale
                     i = i + 1
                     ' CurrentRecord follows the look-ahead so progress readers see the row being
                     ' merged.
                     CurrentRecord = i + 1
                     strProgrNext = ""
                     If strNomiCampiChiave.Trim <> "" Then
                        For n = 0 To arrKey.Length - 1
                           strProgrNext = strProgrNext & dttIn.Rows(i).Item(arrKey(n)).ToString & "|"
                        Next
                     End If

                     ' Se non ho passato la fine del dataset
                     If i <= dttIn.Rows.Count - 1 Then
                        ' Si duplica il rigo aggiungendo tale e quale il pezzo variabile
                        If strProgr = strProgrNext Then

                           ' Same key: one more copy of the repeated row is appended, to be filled
                           ' on the next pass of the loop.
                           strCorpoDest = strCorpoDest & strCorpoRiga

                           ' Compila la barra di stampa word e ricalcola i progr
                           ThrowRemoteEvent(New NTSEventArgs("PRINTWORD:" & (i + 1).ToString("#,##0") & "/" & dttIn.Rows.Count.ToString("#,##0"), ""))
                           StampaWordAfterReadRow(dttIn, i)
                        Else
                           ' Se sono usciti dal blocco di righe ripulisie l'ultima
                           i = i - 1
                           Exit Do

                        End If
                     Else
                        '...Senò come se fosse una sola... Qui potevo saltare anche prima 
                        ' ma fosse il penultimo e l'ultimo raggruppano? Cicla l'ultimo
                        i = i - 1
                        Exit Do
                     End If
                  End If


               Loop While i < dttIn.Rows.Count - 1 And strProgr = strProgrNext

            End If

            ' Accoda la parte del documento che segue il corpo variabile
            strCorpoDest = strCorpoDest & strCorpoCoda

            ' Ora che i marcatori sono stati sistemati e il risultato è valido, 
            ' procede con tutti valori 'semplici' (EsempioXXYYZZ)
            StampaOpenoffice_SostituisciValori(dttIn.Rows(i), strCorpoDest, strTesto, strDocDir)

            ' SE HA IL PARAMETRO DI creare UN file per ogni occorrenza
            ' Salva il file su disco
            If Not bUnicoFile Then
               ' The footer part is added only now, so the saved XML is complete; SalvaDoc then
               ' zips and removes the working folder.
               strCorpoDest = strCorpoDest & strPiedeDest
               StampaOpenoffice_SalvaDoc(oZip, strDocDir, strCorpoDest, strNomeFileOut)
               ' Mostra il documento se vuole controllare o apportare modifiche 
               If bConsentiModifiche Then Process.Start(strNomeFileOut)

               ' Scrive nella uscita il riferimento alle varie fatture da poter dividere
               dttOut.Rows.Add(dttIn.Rows(i).Item(strNomeColonnaCliForn).ToString, strNomeFileOut, i, nRowProgr)
               dttOut.AcceptChanges()
            End If

            ' Aggiunge il "salto pagina" se impostato
            If bPageBreak Then
               ' No break after the last row, so the single file does not end with an empty page.
               If i <> dttIn.Rows.Count - 1 Then
                  ' Se deve accodare tutto a unico foglio
                  If bUnicoFile Then

                     ' Nuovo stile (Docx)
                     If bStampaOpenofficeDocx Then
                        ' In WordprocessingML the break is a paragraph holding a page-break run,
                        ' followed by an empty paragraph.
                        strCorpoDest = strCorpoDest & "<w:p ><w:r><w:br w:type=""page""/></w:r></w:p><w:p ><w:bookmarkStart w:id=""0"" w:name=""_GoBack""/><w:bookmarkEnd w:id=""0""/></w:p>"

                     Else
                        ' In ODF the break is an empty paragraph using the Pbreak style, which
                        ' AddStylePageBreak added with break-before page.
                        strCorpoDest = strCorpoDest & "<text:p text:style-name=""Pbreak""><text:span text:style-name=""T0""></text:span></text:p>"

                     End If

                  End If
               End If
            End If
         Next

         Try
            ' Single-file output is written only after all rows; its dttOut row has Conto 0 and
            ' Riga 0.
            If bUnicoFile Then
               strCorpoDest = strCorpoDest & strPiedeDest
               StampaOpenoffice_SalvaDoc(oZip, strDocDir, strCorpoDest, strNomeFileOut)

               ' Scrive nella uscita il riferimento al file creato
               dttOut.Rows.Add(0, strNomeFileOut, 0)
               dttOut.AcceptChanges()

               ' Mostra il documento se vuole controllare o apportare modifiche 
               If bConsentiModifiche Then Process.Start(strNomeFileOut)
            End If

         Catch ex As Exception
            ' Failures while saving the single file are reported through RemoteEvent instead of
            ' being thrown.
            ThrowRemoteEvent(New NTSEventArgs("", ex.Message))

         End Try

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))

      Finally
         Try
            ' Removes any working folder still left; SalvaDoc normally deletes it already, so the
            ' resulting error is ignored.
            Directory.Delete(strDocDir, True)
         Catch

         End Try

         System.Windows.Forms.Cursor.Current = Cursors.Default
      End Try
   End Function

   '-------------------------------------------------------
   Public Overridable Function StampaOpenoffice_TrovaInizioCorpo(ByVal strTestoDocBase As String, ByVal lInizioCercaMarcatori As Integer) As Integer

      ' Returns the start of the table row that contains the InizioCorpo marker at or after the
      ' given position, or -1 when there is none; errors are logged and also give -1.
      Dim nRet As Integer = -1
      Dim nIdx As Integer = -1

      Try
         ' Cerco inizio varibile che mi serve per la stampa fatture
         If bStampaOpenofficeDocx Then
            ' For .docx the bare word is searched, without braces, so it is found even when Word
            ' has split the braces into separate runs.
            nIdx = strTestoDocBase.IndexOf("InizioCorpo", lInizioCercaMarcatori)
            If nIdx = -1 Then
               nRet = -1
            Else
               ' Devo cercare prima che marcatore
               Do While strTestoDocBase.Substring(nIdx, 6) <> "<w:tr "
                  nIdx = nIdx - 1
               Loop
               nRet = nIdx
            End If
         Else
            ' For ODF the marker text must be whole, braces included.
            nIdx = strTestoDocBase.IndexOf("{InizioCorpo}", lInizioCercaMarcatori)
            If nIdx = -1 Then
               nRet = -1
            Else
               ' Devo cercare prima che marcatore
               Do While strTestoDocBase.Substring(nIdx, 22) <> "<table:table-row table"
                  nIdx = nIdx - 1
               Loop
               nRet = nIdx
            End If
         End If

      Catch Err As Exception
         ' Errors are only logged; the caller then sees -1 and treats the document as having no
         ' repeated body.
         Dim strMsg As String = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try

      Return nRet

   End Function

   Public Overridable Function StampaOpenoffice_TrovaFineCorpo(ByVal strTestoDocBase As String, ByVal nStart As Integer) As Integer
      ' Returns the position just after the closing tag of the last table row before the FineCorpo
      ' marker, or -1 when the marker is missing. Example: rows R1 (start marker), R2, R3 (end
      ' marker) end the body after R2.
      Dim nRet As Integer = -1
      Dim nIdx As Integer = -1

      Try
         ' Ora risalgo dalla fine
         If bStampaOpenofficeDocx Then
            ' .docx again matches the bare word so split runs do not hide it.
            nIdx = strTestoDocBase.IndexOf("FineCorpo", nStart)
            If nIdx = -1 Then
               nRet = -1
            Else
               ' Devo cercare prima che marcatore
               Do While strTestoDocBase.Substring(nIdx, 7) <> "</w:tr>"
                  nIdx = nIdx - 1
               Loop
               ' nFine points just past the row end tag, so Substring(nInizioCorpo, nFine -
               ' nInizioCorpo) takes whole rows.
               nRet = nIdx + 7
            End If
         Else
            nIdx = strTestoDocBase.IndexOf("{FineCorpo}", nStart)
            If nIdx = -1 Then
               nRet = -1
            Else
               ' Devo cercare prima che marcatore
               Do While strTestoDocBase.Substring(nIdx, 18) <> "</table:table-row>"
                  nIdx = nIdx - 1
               Loop
               nRet = nIdx + 18
            End If
         End If

      Catch Err As Exception
         Dim strMsg As String = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try

      Return nRet

   End Function

   Public Overridable Function StampaOpenoffice_RimuoviFineCorpo( _
    ByRef strTestoDocBase As String, _
    ByVal nStart As Integer _
   ) As Boolean

      ' Removes the end marker from the text: only the "{...}" span for .docx, and the whole
      ' paragraph holding it for ODF.
      Dim nIni As Integer = 0
      Dim nFin As Integer = 0

      Try
         ' ...e lo rimuove dal corpo dell'elaborazione
         If bStampaOpenofficeDocx Then
            ' Same bare-word search as TrovaFineCorpo; the span removed runs from the "{" before
            ' it to the "}" after it, tags in between included.
            nIni = strTestoDocBase.IndexOf("FineCorpo", nStart)
            nFin = strTestoDocBase.IndexOf("}", nIni) + 1
            ' Salgo ultimo TAB
            Do While strTestoDocBase.Substring(nIni, 1) <> "{"
               nIni = nIni - 1
            Loop
            strTestoDocBase = strTestoDocBase.Remove(nIni, nFin - nIni)

         Else
            nIni = strTestoDocBase.IndexOf("{FineCorpo}", nStart)
            ' Nine characters past "</text:p>" is the end of the paragraph holding the marker.
            nFin = strTestoDocBase.IndexOf("</text:p>", nIni) + 9
            ' Salgo ultimo TAB
            Do While strTestoDocBase.Substring(nIni, 12) <> "<text:p text"
               nIni = nIni - 1
            Loop
            strTestoDocBase = strTestoDocBase.Remove(nIni, nFin - nIni)
            ' Clears any other {FineCorpo} left in the text, for example from other template
            ' copies.
            strTestoDocBase = strTestoDocBase.Replace("{FineCorpo}", "")
         End If

         ' True on success; after a logged error the function returns False.
         Return True

      Catch Err As Exception
         Dim strMsg As String = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try
   End Function

   Public Overridable Function StampaOpenoffice_CreaNuovoDoc(ByRef oZip As CLE__ZIP, _
                                                             ByVal strNomeFileDot As String, _
                                                             ByRef strTestoDocBase As String, _
                                                             ByRef strCorpo As String, _
                                                             ByRef strPiedeDoc As String) As String

      ' Unzips the template into a new temp folder, reads its main XML and splits it.
      ' strTestoDocBase gets everything up to the end of the body content, strCorpo only the body
      ' content, for later copies, and strPiedeDoc the closing part. Returns the temp folder path.
      Dim oFile As StreamReader = Nothing
      Dim oFileW As StreamWriter = Nothing
      Dim strDocDir As String = ""
      Dim nPos As Integer = 0

      Try
         ' Clears the three outputs first so that a failure below leaves empty strings instead of
         ' the previous document's text.
         strTestoDocBase = ""
         strCorpo = ""
         strPiedeDoc = ""

         ' Genera un DOC-Dir temporaneo su cui scaricare il .doc
         strDocDir = GetNewTempDirName()
         ' The folder must exist before UnZip writes into it.
         Directory.CreateDirectory(strDocDir)

         ' SCARICA MODELLO 
         oZip.UnZip(strNomeFileDot, strDocDir)

         ' Ora posso dividere la creazione del nuovo doc uno da zero se è un docx "tutto sotto sopra"
         If bStampaOpenofficeDocx Then
            ' A .dotx package says it is a template in [Content_Types].xml; the main part's
            ' content type is switched to document so the saved package opens as a normal .docx.
            oFile = New StreamReader(strDocDir & "\[Content_Types].xml")
            strTestoDocBase = oFile.ReadToEnd
            oFile.Close()

            ' Only the main document content type is changed; other entries stay as they are.
            strTestoDocBase = strTestoDocBase.Replace("wordprocessingml.template.main+xml", "wordprocessingml.document.main+xml")

            oFileW = New StreamWriter(strDocDir & "\[Content_Types].xml", False)
            oFileW.Write(strTestoDocBase)
            oFileW.Flush()
            oFileW.Close()

            oFile = New StreamReader(strDocDir & "\word\document.xml")

         Else
            ' ODF keeps the body in content.xml at the package root.
            oFile = New StreamReader(strDocDir & "\content.xml")

         End If

         ' Carica il file in memoria
         strTestoDocBase = oFile.ReadToEnd

         ' Chiude il file
         oFile.Close()

         ' Adds the Pbreak, T0 and FR0 styles (ODF only) before splitting, so they end up in the
         ' head part that every output keeps.
         StampaOpenoffice_AddStylePageBreak(strTestoDocBase)

         ' Ricava a memoria le 3 parti separate per poterle giocare
         If bStampaOpenofficeDocx Then
            ' 8 is the length of "<w:body>", so strCorpo starts right after the tag.
            nPos = strTestoDocBase.IndexOf("<w:body>") + 8
            strCorpo = strTestoDocBase.Substring(nPos)
            nPos = strCorpo.IndexOf("</w:body>")
            strPiedeDoc = strCorpo.Substring(nPos)
            strCorpo = strCorpo.Substring(0, nPos)
            ' The footer is taken again from the full text and the head is cut at "</w:body>", so
            ' the head still contains the body content while strCorpo holds a second copy for
            ' appending.
            nPos = strTestoDocBase.IndexOf("</w:body>")
            strPiedeDoc = strTestoDocBase.Substring(nPos)
            strTestoDocBase = strTestoDocBase.Substring(0, nPos)

         Else
            ' 26 is the length of "<office:body><office:text>"; the ODF split follows the same
            ' pattern as .docx.
            nPos = strTestoDocBase.IndexOf("<office:body><office:text>") + 26
            strCorpo = strTestoDocBase.Substring(nPos)
            nPos = strCorpo.IndexOf("</office:text></office:body>")
            strPiedeDoc = strCorpo.Substring(nPos)
            strCorpo = strCorpo.Substring(0, nPos)

            ' The head ends where the closing text/body tags begin; strPiedeDoc starts with those
            ' tags.
            nPos = strTestoDocBase.IndexOf("</office:text></office:body>")
            strPiedeDoc = strTestoDocBase.Substring(nPos)
            strTestoDocBase = strTestoDocBase.Substring(0, nPos)
         End If

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try

      ' After an error reported as an event, the folder path may still be returned with empty text
      ' parts.
      Return strDocDir
   End Function

   Public Overridable Function StampaOpenoffice_SalvaDoc(ByRef oZip As CLE__ZIP, ByVal strDocDir As String, ByVal strTestoDocBase As String, ByVal strNomeDoc As String) As Boolean
      ' Writes the finished XML back into the unzipped folder, zips the folder to strNomeDoc and
      ' deletes the folder; strDocDir cannot be used after this.
      Dim oFile As StreamWriter = Nothing

      Try
         ' ATTENZIONE .. CORREGGE LA SCRITTURA ORA 
         strTestoDocBase = StampaOpenoffice_SostituisciEnter(strTestoDocBase)

         ' Crea un file unico o salva e crea nuovi file
         If bStampaOpenofficeDocx Then
            oFile = New StreamWriter(strDocDir & "\word\document.xml", False)
         Else
            oFile = New StreamWriter(strDocDir & "\content.xml", False)
         End If
         ' Line breaks coming from field values are turned into paragraph splits first, because
         ' plain CRLF inside XML text would not show as a new line.
         oFile.Write(strTestoDocBase)
         oFile.Flush()
         oFile.Close()


         ' The whole folder is packed, so images and attachments copied in earlier end up in the
         ' output.
         oZip.Zip(strNomeDoc, strDocDir)

         ' The working folder is removed here, which is why StampaOpenoffice ignores the error
         ' when it deletes it again.
         Directory.Delete(strDocDir, True)

         Return True

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
   End Function

   Public Overridable Sub StampaOpenoffice_AddStylePageBreak(ByRef strFile As String)

      ' ODF only: adds the page-break, tiny-text and image-frame styles used by other helpers,
      ' drops the Standard master-page reference, and clones Tabella1 into a page-breaking
      ' Tabella1bp.
      Dim nPos As Integer = 0
      Dim lPos As Integer = 0
      Dim nPo2 As Integer = 0
      Dim strStyle As String = ""

      Try
         ' WordprocessingML needs no extra styles: its page break is written inline and its images
         ' carry their own sizes.
         If bStampaOpenofficeDocx Then Exit Sub

         ' Aggiunge un nuovo tipo testo per iddentificare il testo minuscolo, bianco ai fini della pagina di separazione
         nPos = strFile.IndexOf("<office:automatic-styles/>")
         ' An empty self-closing "<office:automatic-styles/>" (26 characters) is replaced by a
         ' full element holding the three styles.
         If nPos > -1 Then
            strFile = strFile.Substring(0, nPos) & "<office:automatic-styles><style:style style:name=""Pbreak"" style:family=""paragraph"" style:parent-style-name=""Standard""><style:paragraph-properties fo:break-before=""page""/></style:style><style:style style:name=""T0"" style:family=""text""><style:text-properties fo:font-size=""1pt"" style:font-size-asian=""1pt"" style:font-size-complex=""1pt""/></style:style><style:style style:name=""FR0"" style:family=""graphic"" style:parent-style-name=""Graphics""><style:graphic-properties style:horizontal-pos=""center"" style:vertical-pos=""middle"" style:horizontal-rel=""paragraph"" style:mirror=""none"" fo:clip=""rect(0cm, 0cm, 0cm, 0cm)"" draw:luminance=""0%"" draw:contrast=""0%"" draw:red=""0%"" draw:green=""0%"" draw:blue=""0%"" draw:gamma=""100%"" draw:color-inversion=""false"" draw:image-opacity=""100%"" draw:color-mode=""standard""/></style:style></office:automatic-styles>" & strFile.Substring(nPos + 26)

         Else
            ' Otherwise the styles go just before the closing tag; a document with neither form
            ' makes Substring throw, and the error is rethrown.
            nPos = strFile.IndexOf("</office:automatic-styles>")
            strFile = strFile.Substring(0, nPos) & "<style:style style:name=""Pbreak"" style:family=""paragraph"" style:parent-style-name=""Standard""><style:paragraph-properties fo:break-before=""page""/></style:style><style:style style:name=""T0"" style:family=""text""><style:text-properties fo:font-size=""1pt"" style:font-size-asian=""1pt"" style:font-size-complex=""1pt""/></style:style><style:style style:name=""FR0"" style:family=""graphic"" style:parent-style-name=""Graphics""><style:graphic-properties style:horizontal-pos=""center"" style:vertical-pos=""middle"" style:horizontal-rel=""paragraph"" style:mirror=""none"" fo:clip=""rect(0cm, 0cm, 0cm, 0cm)"" draw:luminance=""0%"" draw:contrast=""0%"" draw:red=""0%"" draw:green=""0%"" draw:blue=""0%"" draw:gamma=""100%"" draw:color-inversion=""false"" draw:image-opacity=""100%"" draw:color-mode=""standard""/></style:style>" & strFile.Substring(nPos)
         End If

         ' Elimina il dichiarato tipo pagina Standard che non esiste altrimenti 
         strFile = strFile.Replace("style:master-page-name=""Standard""", "")

         ' Ricava lo stile con pagebreak
         nPos = strFile.IndexOf("<style:style style:name=""Tabella1"" style:family=""table"">")
         ' Only runs when a table style named Tabella1 exists; the copy is inserted just before
         ' the original.
         If nPos > -1 Then
            lPos = strFile.IndexOf("</style:style>", nPos)
            strStyle = strFile.Substring(nPos, lPos - nPos + 14)
            strStyle = strStyle.Replace("style:name=""Tabella1""", "style:name=""Tabella1bp""")
            ' The break is put right after the first "fo:" prefix. Example:
            ' `<style:table-properties fo:margin...` becomes `<style:table-properties
            ' fo:break-before="page" fo:margin...`.
            nPo2 = strStyle.IndexOf("fo:") + 3
            strStyle = strStyle.Substring(0, nPo2) & "break-before=""page"" fo:" & strStyle.Substring(nPo2)

            ' The original Tabella1 stays unchanged after the new Tabella1bp.
            strFile = strFile.Substring(0, nPos) & strStyle & strFile.Substring(nPos)
         End If

      Catch Err As Exception
         ' Errors are rethrown unwrapped, so CreaNuovoDoc's handler reports them.
         Throw (Err)
      End Try
   End Sub

   Public Overridable Sub StampaOpenoffice_SostituisciValori(ByRef dtr As DataRow, ByRef strTestoDocBase As String, ByRef strSostituzioni As String, ByVal strDocDir As String)
      ' Replaces every "{...}" marker in strTestoDocBase with content from the row: images, merged
      ' attachments or formatted values.
      Dim nMarc As Integer = 0
      Dim nChk As Integer = 0
      Dim strMarcat As String = ""
      Dim strTipoSost As String = ""
      Dim strValore As String = ""

      Try
         ' Cicla il corpo e fa le prime sostituzioni dirette 
         nMarc = strTestoDocBase.IndexOf("{")
         ' Scans from the first "{" onward; each marker runs to the next "}", so a "{" without a
         ' closing brace after it makes Substring throw.
         Do While nMarc > -1
            strValore = ""
            ' In .docx the raw span may contain run tags; it is cleaned only for classification
            ' and lookup, while the whole raw span, tags included, is what gets replaced.
            nChk = strTestoDocBase.IndexOf("}", nMarc)
            strMarcat = strTestoDocBase.Substring(nMarc, nChk - nMarc + 1)
            If bStampaOpenofficeDocx Then StampaOpenoffice_PulisciMarcatore(strMarcat)

            ' The start marker of a repeated row is blanked to a space rather than looked up as a
            ' field.
            If strMarcat <> "{InizioCorpo}" Then
               strTipoSost = GetTipoSostituzione(strMarcat)
               ' Image markers are replaced with drawing XML that references the copied picture.
               If strTipoSost = "I" Then
                  ' VERIFICA/COPIA L'IMMAGINE 
                  strValore = StampaOpenoffice_SostituisciCampoIMG(dtr, strMarcat, strDocDir)

               ElseIf strTipoSost = "D" Then
                  ' Attachment markers are spliced in by the DOC/DOCX helper, which edits
                  ' strTestoDocBase directly and moves nMarc through its ByRef argument.
                  strValore = ""
                  If bStampaOpenofficeDocx Then
                     StampaOpenoffice_SostituisciCampoDOCX(dtr, strMarcat, strDocDir, strTestoDocBase, nMarc)

                  Else
                     StampaOpenoffice_SostituisciCampoDOC(dtr, strMarcat, strDocDir, strTestoDocBase, nMarc)

                  End If

               Else
                  ' Plain fields are formatted, then XML-escaped, so characters such as "<" in
                  ' data cannot break the markup.
                  strValore = SostituisciCampo_Base(dtr, strMarcat, strSostituzioni)
                  strValore = StampaOpenoffice_SostituisciCaratteriSpeciali(strValore)
                  ' An empty value becomes a single space, so nMarc still moves forward and the
                  ' position of the field is not lost.
                  If strValore = "" Then strValore = " "

               End If

            Else
               strValore = " "

            End If

            ' ATTENZIONE I DOCUMENTI ALLEGATI SONO GIA' STATI INSERITI NEL TESTO
            If GetTipoSostituzione(strMarcat) <> "D" Then
               ' Non-attachment markers are cut out and replaced by the value.
               strTestoDocBase = strTestoDocBase.Substring(0, nMarc) & strValore & strTestoDocBase.Substring(nChk + 1)
            End If
            ' The scan moves past the inserted value so braces inside it are not treated as
            ' markers; for attachments strValore is "", so the inserted attachment text is scanned
            ' too and its markers are filled with the same row.
            nMarc = nMarc + strValore.Length
            nMarc = strTestoDocBase.IndexOf("{", nMarc)
         Loop

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try

   End Sub

   Public Overridable Function StampaOpenoffice_PulisciMarcatore(ByRef strMarcatore As String) As Boolean

      ' Removes every "<...>" tag from a marker so pieces split by Word read as one. Example: the
      ' text in the comment below becomes "{XXNOTECL;DOC}".
      Dim nPo1 As Integer = 0
      Dim nPo2 As Integer = 0

      ' Idividua se nel testo del marcatore ci sono dei TAB (Word gli mischia assieme Rret, Run, Testo) e 
      ' svuota il testo fuori dai tag 
      ' Esempio <w:t>{XXNOTECL</w:t></w:r><w:bookmarkStart w:id="2" w:name="_GoBack" /><w:r><w:t>;DOC}</w:t></w:r>

      Try
         ' Each pass removes the first remaining tag and searches again from the start, until no
         ' "<" is left.
         nPo1 = strMarcatore.IndexOf("<")
         Do While nPo1 > -1
            nPo2 = strMarcatore.IndexOf(">", nPo1 + 1)
            ' A "<" with no ">" after it gives -1 for nPo2, so everything after the "<" would be
            ' dropped.
            strMarcatore = strMarcatore.Substring(0, nPo1) & strMarcatore.Substring(nPo2 + 1)
            nPo1 = strMarcatore.IndexOf("<")
         Loop

         Return True

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
   End Function

   Public Overridable Function StampaOpenoffice_SostituisciCampoIMG(ByRef dtr As DataRow, ByVal strCampo As String, ByVal strDocDir As String) As String
      ' Turns "{column;IMG;height%;width%}" into embedded picture XML: copies the image file into
      ' the package and computes its size from its pixel dimensions and the two percentages. An
      ' empty column value gives a single space.
      Dim arrValue() As String = Nothing
      Dim strValore As String = " "
      Dim strImg1 As String = ""
      Dim strImg2 As String = ""
      Dim bCreatedDir As Boolean = False
      Dim bCopiedFile As Boolean = False
      Dim oReadFile As StreamReader = Nothing
      Dim img As Image = Nothing
      Dim nOldWidth As Decimal = 0D
      Dim nOldHeigth As Decimal = 0D
      Dim strManifest As String = ""
      Dim strTipo As String = ""
      Dim oWritefile As StreamWriter = Nothing
      Dim strPicDir As String = "\Pictures"

      Try
         ' Drops the opening brace and every "}" before splitting; arrValue(2) and arrValue(3) are
         ' read later, so the marker needs four parts.
         arrValue = strCampo.Substring(1).Replace("}", "").Split(";")

         ' Se il campo è vuoto non lo andare ad stampare ovviamente...
         If dtr.Item(arrValue(0)).ToString.Trim = "" Then
            ' Exit Try leaves the block with strValore " ", so the marker turns into a blank.
            strValore = " "
            Exit Try
         End If

         ' Copia l'immagine
         strImg1 = IIf(dtr.Item(arrValue(0)).ToString.Trim.IndexOf("\") = -1, strImageDir, "").ToString & dtr.Item(arrValue(0)).ToString.Trim

         ' .docx packages keep images in word\media, ODF in Pictures.
         If bStampaOpenofficeDocx Then strPicDir = "\word\media"

         Try
            ' Se non esiste ancora la sotto-directory 
            If Not Directory.Exists(strDocDir & strPicDir) Then
               ' Records that the folder was created here, so the ODF manifest gains an entry for
               ' it.
               Directory.CreateDirectory(strDocDir & strPicDir)
               bCreatedDir = True
            End If

            ' Copia il file se non è ancora presente
            If Not File.Exists(strDocDir & strPicDir & "\" & dtr.Item(arrValue(0)).ToString.Trim) Then
               ' A file already copied into the package (same name) is not copied again, but still
               ' gets its own drawing XML.
               File.Copy(strImg1, strDocDir & strPicDir & "\" & dtr.Item(arrValue(0)).ToString.Trim)
               File.SetAttributes(strDocDir & strPicDir & "\" & dtr.Item(arrValue(0)).ToString.Trim, IO.FileAttributes.Archive)
               bCopiedFile = True
            End If

         Catch ImgEx As Exception
            ' A copy failure does not stop the run: the error message is returned and printed in
            ' place of the image.
            strValore = ImgEx.Message
            Return strValore
         End Try

         ' Carica l'immagine
         img = Image.FromFile(strImg1)
         ' Only the pixel size is needed; the image is disposed at once so the source file is not
         ' kept locked.
         nOldWidth = img.Width
         nOldHeigth = img.Height
         img.Dispose()

         ' Calcola le misure, arrotono di 2 posizioni per compatibilità
         nOldWidth = NTSCDec(Math.Round((Convert.ToDouble(nOldWidth) / 37.77), 2))
         ' Pixels are divided by 37.77 and rounded to two places. Example: 1133 px gives 30.00.
         nOldHeigth = NTSCDec(Math.Round((Convert.ToDouble(nOldHeigth) / 37.77), 2))


         ' Adegua scala col parametro passato nel Bookmark
         If NTSCDec(arrValue(3)) <> 100D Then
            ' The fourth part scales the width and the third the height, each as a percentage: 50
            ' turns 30.00 into 15.00; 100 leaves the value unchanged.
            nOldWidth = Math.Round((nOldWidth / 100D) * NTSCDec(arrValue(3)), 2)
         End If
         ' The height test uses NTSCInt while the width uses NTSCDec, so a fractional height
         ' percentage near 100 is compared after conversion to an integer.
         If NTSCInt(arrValue(2)) <> 100 Then
            nOldHeigth = Math.Round((nOldHeigth / 100D) * NTSCDec(arrValue(2)), 2)
         End If

         ' Sostituisci corpo red
         If bStampaOpenofficeDocx Then
            ' The sizes are multiplied by 360000 to get the integer extent values written into
            ' wp:extent and a:ext; 15.00 becomes 5400000.
            nOldWidth = nOldWidth * 360000D
            nOldHeigth = nOldHeigth * 360000D
            ' The inline drawing refers to the picture through r:embed="rId<counter>", which must
            ' match the relationship added to document.xml.rels below.
            strImg2 = "<w:drawing>" & _
            "<wp:inline distT=""0"" distB=""0"" distL=""0"" distR=""0"">" & _
            "<wp:extent cx=""" & NTSCInt(nOldWidth).ToString & """ cy=""" & NTSCInt(nOldHeigth).ToString & """/>" & _
            "<wp:effectExtent l=""0"" t=""0"" r=""0"" b=""0""/>" & _
            "<wp:docPr id=""" & lContatoreImmagine.ToString & """ name=""Immagine " & lContatoreImmagine.ToString & """/>" & _
            "<wp:cNvGraphicFramePr><a:graphicFrameLocks xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main""/></wp:cNvGraphicFramePr>" & _
            "<a:graphic xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"">" & _
            "<a:graphicData uri=""http://schemas.openxmlformats.org/drawingml/2006/picture"">" & _
            "<pic:pic xmlns:pic=""http://schemas.openxmlformats.org/drawingml/2006/picture"">" & _
            "<pic:nvPicPr><pic:cNvPr id=""" & lContatoreImmagine.ToString & """ name=""" & dtr.Item(arrValue(0)).ToString.Trim & """/><pic:cNvPicPr/></pic:nvPicPr>" & _
            "<pic:blipFill>" & _
            "<a:blip r:embed=""rId" & lContatoreImmagine.ToString & """><a:extLst/></a:blip>" & _
            "<a:stretch><a:fillRect/></a:stretch>" & _
            "</pic:blipFill>" & _
            "<pic:spPr><a:xfrm><a:off x=""0"" y=""0""/><a:ext cx=""" & NTSCInt(nOldWidth).ToString & """ cy=""" & NTSCInt(nOldHeigth).ToString & """/></a:xfrm><a:prstGeom prst=""rect""><a:avLst/></a:prstGeom></pic:spPr>" & _
            "</pic:pic>" & _
            "</a:graphicData>" & _
            "</a:graphic>" & _
            "</wp:inline>" & _
            "</w:drawing>"

            ' Modificare il folder word\_rels inserendo il riferimento all'immagine,
            ' che andrà inserito nel file, prima di </Relationships>
            oReadFile = New StreamReader(strDocDir & "\word\_rels\document.xml.rels")
            ' The relationship file is read and rewritten in full so the new relationship can be
            ' added before </Relationships>.
            strManifest = oReadFile.ReadToEnd
            oReadFile.Close()
            oReadFile.Dispose()

            ' The Target is media/ plus the column value, matching the name the file was copied
            ' under.
            strManifest = strManifest.Replace("</Relationships>", "<Relationship Id=""rId" & lContatoreImmagine.ToString & """ Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/image"" Target=""media/" & dtr.Item(arrValue(0)).ToString.Trim & """/></Relationships>")

            oWritefile = New StreamWriter(strDocDir & "\word\_rels\document.xml.rels", False)
            oWritefile.Write(strManifest)
            oWritefile.Flush()
            oWritefile.Close()
            oWritefile.Dispose()


            ' Modificare in [Content_Types].xml inserendo il riferimento all'immagine...
            ' Cerca se presente, senò inserisce...
            '<Default Extension="jpg" ContentType="image/jpeg"/>
            oReadFile = New StreamReader(strDocDir & "\[Content_Types].xml")
            ' Without a Default entry for the image extension the package would list a part whose
            ' content type is unknown, so a missing extension is added.
            strManifest = oReadFile.ReadToEnd
            oReadFile.Close()

            ' Ricava il tipo estensione 
            strTipo = System.IO.Path.GetExtension(dtr.Item(arrValue(0)).ToString.Trim).ToLower.Substring(1)

            ' Cerca se presente l'estensione, senò la aggiunge
            If Not strManifest.Contains("<Default Extension=""" & strTipo & """") Then
               ' The new Default is inserted right after the xml Default; a content-types file
               ' without that exact entry is left unchanged. Example: "logo.png" adds Extension
               ' "png" with ContentType "image/png".
               strManifest = strManifest.Replace("<Default Extension=""xml"" ContentType=""application/xml""/>", _
                                             "<Default Extension=""xml"" ContentType=""application/xml""/><Default Extension=""" & strTipo & """ ContentType=""image/" & strTipo & """/>")
            End If

            oWritefile = New StreamWriter(strDocDir & "\[Content_Types].xml", False)
            oWritefile.Write(strManifest)
            oWritefile.Flush()
            oWritefile.Close()

            ' Aumenta indice immagini 
            lContatoreImmagine = lContatoreImmagine + 1

         Else
            ' Sostituisci corpo 
            strImg2 = "<draw:frame draw:style-name=""FR0"" draw:name=""img_" & lContatoreImmagine.ToString & """ text:anchor-type=""as-char"" svg:width=""" & CDblSQL(nOldWidth) & "cm"" svg:height=""" & CDblSQL(nOldHeigth) & "cm"" draw:z-index=""" & lContatoreImmagine.ToString & """><draw:image xlink:href=""Pictures/" & dtr.Item(arrValue(0)).ToString.Trim & """ xlink:type=""simple"" xlink:show=""embed"" xlink:actuate=""onLoad""/></draw:frame>"


            ' Aumenta indice immagini 
            lContatoreImmagine = lContatoreImmagine + 1

            ' Aggiorna il manifest se ha fatto qualche operazione
            If bCreatedDir Or bCopiedFile Then

               ' Riprende a bloccate il file 
               oReadFile = New StreamReader(strDocDir & "\META-INF\manifest.xml")
               ' The ODF manifest is updated only when this call created the folder or copied the
               ' file, so repeated images are not listed twice.
               strManifest = oReadFile.ReadToEnd
               oReadFile.Close()
               oReadFile.Dispose()

               ' Aggiorna il file
               strManifest = strManifest.Replace("</manifest:manifest>", "")
               ' The folder entry has an empty media type.
               If bCreatedDir Then strManifest = strManifest & vbCrLf & "<manifest:file-entry manifest:media-type="""" manifest:full-path=""Pictures/""/>"
               ' Copied images are always listed as image/jpeg, whatever their real extension.
               If bCopiedFile Then strManifest = strManifest & vbCrLf & "<manifest:file-entry manifest:media-type=""image/jpeg"" manifest:full-path=""Pictures/" & dtr.Item(arrValue(0)).ToString.Trim & """/>"

               strManifest = strManifest & vbCrLf & "</manifest:manifest>"
               oWritefile = New StreamWriter(strDocDir & "\META-INF\manifest.xml", False)
               oWritefile.Write(strManifest)
               oWritefile.Flush()
               oWritefile.Close()
               oWritefile.Dispose()
            End If
         End If

         strValore = strImg2

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try

      Return strValore
   End Function

   Public Overridable Function StampaOpenoffice_SostituisciCampoDOC(ByRef dtr As DataRow, ByVal strCampo As String, ByVal strDocDir As String, ByRef strTestoDocBase As String, ByRef nStart As Integer) As Boolean
      ' Merges an .odt attachment named in the row in place of a ";DOC}" marker. Its files are
      ' copied into the package with an "All<n>_" prefix, its manifest entries and automatic
      ' styles are added under prefixed names, and its body XML replaces the paragraph that held
      ' the marker. nStart is moved to where the inserted text begins.
      Dim nPos As Integer = nStart
      Dim OldNStart As Integer = nStart
      Dim arrValue() As String = Nothing
      Dim oFile As StreamReader = Nothing
      Dim i As Integer
      Dim n As Integer
      Dim strNomeFileRel As String = ""
      Dim strNuovoFilesRels As String = ""
      Dim oFileW As StreamWriter = Nothing
      Dim strString As String = ""
      Dim strAllegato As String = ""
      Dim zip As CLE__ZIP = Nothing
      Dim strDirAllegato As String = ""
      Dim strEstrattoFilesRels As String = ""
      Dim strEstrattoFile As String = ""
      Dim strEstratto As String = ""
      Dim strStyleFiglio As String = ""
      Dim bNonEliminaTestoCampoDoc As Boolean = True
      Dim strEstrattoX As String = ""

      Try
         ' Only arrValue(0), the column holding the attachment path, is used here.
         arrValue = strCampo.Substring(1).Replace("}", "").Split(";")

         ' Se il campo è vuoto non lo andare ad stampare ovviamente...
         If dtr.Item(arrValue(0)).ToString.Trim = "" Then
            ' Empty path: only the marker text is replaced, by a space.
            strString = " "
            GoTo Esci
         End If

         ' Ricava il file allegato
         strAllegato = dtr.Item(arrValue(0)).ToString.Trim
         ' The prefix is unique within this instance, so files and styles from different
         ' attachments do not clash in the target package.
         lContatoreAllegati = lContatoreAllegati + 1
         strStyleFiglio = "All" & lContatoreAllegati.ToString & "_"

         ' Only ".ODT" (any case) is accepted; a wrong type or a missing file puts a translated
         ' message into the document instead of failing.
         If strAllegato.Substring(strAllegato.Length - 4).ToUpper <> ".ODT" Then
            strString = oApp.Tr(Me, 129413044620205078, "Il file da allegare non è un .odf (|" & strAllegato & "|)")
            GoTo Esci
         ElseIf Not File.Exists(strAllegato) Then
            strString = oApp.Tr(Me, 129413134264335937, "File non trovato: |" & strAllegato & "|")
            GoTo Esci
         End If

         ' From here on the merge goes ahead, so later the whole paragraph around the marker is
         ' removed instead of just the marker.
         bNonEliminaTestoCampoDoc = False

         ' Crea ZIP del DOC SORGENTE estrae il file 
         strDirAllegato = GetNewTempDirName()
         ' Separate temp folder for the attachment, deleted once its body has been read.
         Directory.CreateDirectory(strDirAllegato)
         zip = New CLE__ZIP
         zip.UnZip(strAllegato, strDirAllegato)

         ' Cicla sulle varie directory di primo livello 
         Dim arr() As String = System.IO.Directory.GetDirectories(strDirAllegato)
         ' Every top-level folder of the attachment is recreated in the target, even the skipped
         ' ones.
         For i = 0 To arr.Length - 1
            If Not Directory.Exists(strDocDir & arr(i).Substring(strDirAllegato.Length)) Then
               Directory.CreateDirectory(strDocDir & arr(i).Substring(strDirAllegato.Length))
            End If

            ' Configurations2, META-INF and Thumbnails belong to the attachment's own package and
            ' are not copied.
            If arr(i).Substring(strDirAllegato.Length + 1) <> "Configurations2" And _
               arr(i).Substring(strDirAllegato.Length + 1) <> "META-INF" And _
               arr(i).Substring(strDirAllegato.Length + 1) <> "Thumbnails" Then
               ' Se è una directory la controlla e copia i singoli file (SKIPPTA i file ..Configurations2, META-INF, Thumbnails)
               ' Copia i file rinominandoli col prefisso dell'allegato
               Dim arr1() As String = Directory.GetFiles(arr(i))
               ' Files are copied under the prefix, e.g. Pictures\img.png becomes
               ' Pictures\All3_img.png, and their plain names are collected, separated by "\", for
               ' renaming references.
               For n = 0 To arr1.Length - 1
                  strEstrattoFilesRels = strEstrattoFilesRels & arr1(n).Substring(arr(i).Length + 1) & "\"
                  strNomeFileRel = strStyleFiglio & arr1(n).Substring(arr(i).Length + 1)

                  ' Effettua la copia 
                  File.Copy(arr1(n), strDocDir & arr(i).Substring(strDirAllegato.Length) & "\" & strNomeFileRel)
               Next
            End If
         Next

         ' Rilegge i file relazionali da inserire 
         oFile = New StreamReader(strDirAllegato & "\META-INF\manifest.xml")
         ' The attachment's manifest is read without its closing tag so its lines can be compared
         ' with the target's.
         strEstrattoFile = oFile.ReadToEnd
         oFile.Close()
         oFile.Dispose()
         strEstrattoFile = strEstrattoFile.Replace("</manifest:manifest>", "")


         ' Rileggo il file delle relazioni
         oFile = New StreamReader(strDocDir & "\META-INF\manifest.xml")
         ' The target manifest is opened up in the same way so new entries can be added before the
         ' closing tag is put back.
         strNuovoFilesRels = oFile.ReadToEnd
         oFile.Close()
         oFile.Dispose()
         strNuovoFilesRels = strNuovoFilesRels.Replace("</manifest:manifest>", "")

         ' Splits on LF after removing CR, so one manifest entry per line is expected.
         Dim arrFiglio() As String = strEstrattoFile.Replace(vbCr, "").Split(vbLf)
         Dim arrFiglioDir() As String = strEstrattoFilesRels.Split("\")
         Dim bFound As Boolean
         ' Starts at index 15, so the first 15 lines of the attachment manifest are never copied;
         ' lines already present verbatim in the target are skipped too.
         For i = 15 To arrFiglio.Length - 1
            If strNuovoFilesRels.IndexOf(arrFiglio(i)) = -1 Then
               ' Se trova il nome di un file copiato ne altera il percorso
               ' ("<manifest:file-entry manifest:media-type=""image/jpeg"" manifest:full-path=""Pictures/100000010000019000000144A7A8B4EA.jpg""/>")
               bFound = False
               For n = 0 To arrFiglioDir.Length - 1
                  If arrFiglioDir(n).Trim <> "" Then
                     If arrFiglio(i).IndexOf(arrFiglioDir(n)) > -1 Then
                        bFound = True
                        ' An entry naming a copied file gets the prefixed name. No line break is
                        ' added in this branch, unlike the unmatched branch below.
                        strNuovoFilesRels = strNuovoFilesRels & arrFiglio(i).Replace(arrFiglioDir(n), strStyleFiglio & arrFiglioDir(n))
                        Exit For
                     End If
                  End If
               Next
               If Not bFound Then
                  strNuovoFilesRels = strNuovoFilesRels & arrFiglio(i) & vbCrLf
               End If
            End If
         Next
         strNuovoFilesRels = strNuovoFilesRels & vbCrLf & "</manifest:manifest>"

         ' Sovrascrive il file
         oFileW = New StreamWriter(strDocDir & "\META-INF\manifest.xml", False)
         oFileW.Write(strNuovoFilesRels)
         oFileW.Flush()
         oFileW.Close()
         oFileW.Dispose()

         strNuovoFilesRels = ""
         strEstrattoFile = ""

         ' The attachment's content.xml provides both the body text and the automatic styles.
         oFile = New StreamReader(strDirAllegato & "\content.xml")
         strEstrattoFile = oFile.ReadToEnd
         oFile.Close()
         oFile.Dispose()

         ' Ricava il body 
         nPos = strEstrattoFile.IndexOf("<office:text") + 12
         ' Skips the attributes of the <office:text ...> tag, so the body starts after its closing
         ' ">".
         Do While strEstrattoFile.Substring(nPos, 1) <> ">"
            nPos = nPos + 1
         Loop
         strString = strEstrattoFile.Substring(nPos + 1)
         ' Everything up to </office:text> is the attachment body to insert.
         strString = strString.Substring(0, strString.IndexOf("</office:text>"))

         ' Rinomina sulla destinazione e sulle parti styleEstratto a livello generale 
         For i = 0 To arrFiglioDir.Length - 1
            ' Each copied file name in the body is prefixed, so image links point at the renamed
            ' copies.
            If arrFiglioDir(i).Trim <> "" Then
               strString = strString.Replace(arrFiglioDir(i), strStyleFiglio & arrFiglioDir(i))
            End If
         Next

         'Elimina Temporanea allegato 
         Directory.Delete(strDirAllegato, True)


         ' ESAMINARE STILI e importazione stili da fonte allegato DOC a destinazione part principale doc 
         If strEstrattoFile.IndexOf("</office:automatic-styles>") > -1 Then
            ' Style references in the body get the prefix, except Pbreak, T0, FR0 and Standard,
            ' which are shared with the target. Example: text:style-name="P1" becomes "All3_P1".
            nPos = strString.IndexOf("text:style-name=""")
            Do While nPos > -1
               ' Ricava il nome dello style e fa la relativa sostituzione, aumenta la posizione finale poi cerca i altre occorrenze
               OldNStart = strString.IndexOf("""", nPos + 17)
               ' 17 is the length of `text:style-name="`, so this reads the name up to the closing
               ' quote, in lower case only for comparison.
               strEstrattoX = strString.Substring(nPos + 17, OldNStart - (nPos + 17)).ToLower
               If strEstrattoX <> "pbreak" And _
                  strEstrattoX <> "t0" And _
                  strEstrattoX <> "fr0" And _
                  strEstrattoX <> "standard" Then
                  ' After inserting the prefix the position is moved past it, so the same
                  ' reference is not prefixed twice.
                  strString = strString.Substring(0, nPos + 17) & strStyleFiglio & strString.Substring(nPos + 17)
                  nPos = nPos + strStyleFiglio.Length
               End If
               nPos = strString.IndexOf("text:style-name=""", nPos + 17)
            Loop

            ' Una volta sistemato il testo da stampare o no debbo portare gli stili
            ' Ricava la parte di stili 
            strEstratto = strEstrattoFile.Substring(0, strEstrattoFile.IndexOf("</office:automatic-styles>"))
            ' 25 is the length of "<office:automatic-styles>"; only the style definitions between
            ' the tags are taken.
            strEstratto = strEstratto.Substring(strEstratto.IndexOf("<office:automatic-styles>") + 25)

            ' Ricade l'inizio dello stile e fa la relativa sostituzione, aumenta la posizione finale poi cerca i altre occorrenze
            nPos = strEstratto.IndexOf("<style:style style:name=""")
            ' Style definitions are renamed with the same rule, so every prefixed reference in the
            ' body has a matching prefixed definition.
            Do While nPos > -1
               ' Ricava il nome dello style e fa la relativa sostituzione, aumenta la posizione finale poi cerca i altre occorrenze
               OldNStart = strEstratto.IndexOf("""", nPos + 25)
               ' 25 is also the length of `<style:style style:name="`.
               strEstrattoX = strEstratto.Substring(nPos + 25, OldNStart - (nPos + 25)).ToLower
               If strEstrattoX <> "pbreak" And _
                  strEstrattoX <> "t0" And _
                  strEstrattoX <> "fr0" And _
                  strEstrattoX <> "standard" Then
                  strEstratto = strEstratto.Substring(0, nPos + 25) & strStyleFiglio & strEstratto.Substring(nPos + 25)
                  nPos = nPos + strStyleFiglio.Length
               End If
               nPos = strEstratto.IndexOf("<style:style style:name=""", nPos + 25)
            Loop

            ' Accoda gli styles se sono cambiati i nomi oppure no.... ci prova sempre 
            nPos = strTestoDocBase.IndexOf("</office:automatic-styles>")
            ' The styles are inserted before the target's </office:automatic-styles>, which lies
            ' before the marker, so nStart is moved forward by the inserted length.
            strTestoDocBase = strTestoDocBase.Substring(0, nPos) & strEstratto & strTestoDocBase.Substring(nPos)

            ' Adegua dopo gli stili sopra 
            nStart = nStart + strEstratto.Length
         End If

' Shared end: strString holds either the body to insert or a blank/message text when the merge was
' skipped.
Esci:
         ' Determina il testo da eliminare
         nPos = nStart
         ' After a merge the whole <text:p ...>...</text:p> around the marker is replaced, so the
         ' attachment's paragraphs are not nested inside another paragraph.
         If Not bNonEliminaTestoCampoDoc Then
            ' Rimuove l'intero paragrafo che contiene il campo
            Do While strTestoDocBase.Substring(nPos, 8) <> "<text:p "
               nPos = nPos - 1
            Loop
            OldNStart = nPos
            Do While strTestoDocBase.Substring(OldNStart, 9) <> "</text:p>"
               OldNStart = OldNStart + 1
            Loop
            OldNStart = OldNStart + 9
         Else
            ' Otherwise only the span from nStart to the next "}" is replaced.
            OldNStart = nPos
            Do While strTestoDocBase.Substring(OldNStart, 1) <> "}"
               OldNStart = OldNStart + 1
            Loop
            OldNStart = OldNStart + 1
         End If

         ' strCampo is overwritten with the removed text; as a ByVal argument this does not reach
         ' the caller.
         strCampo = strTestoDocBase.Substring(nPos, OldNStart - nPos)
         strTestoDocBase = strTestoDocBase.Remove(nPos, OldNStart - nPos)
         strTestoDocBase = strTestoDocBase.Substring(0, nPos) & strString & strTestoDocBase.Substring(nPos)
         ' nStart is returned at the start of the inserted text, which SostituisciValori then
         ' scans.
         nStart = nPos

         Return True

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   Public Overridable Function StampaOpenoffice_SostituisciCampoDOCX(ByRef dtr As DataRow, ByVal strCampo As String, ByVal strDocDir As String, ByRef strTestoDocBase As String, ByRef nStart As Integer) As Boolean
      ' Merges a .docx attachment in place of a ";DOC}" marker: its body XML is inserted into the
      ' target, and each of its images is copied with an "All<n>_" prefix under a new relationship
      ' id, adding any missing content-type extensions. nStart is moved to where the inserted body
      ' begins.
      Dim arrValue() As String = Nothing
      Dim strDirAllegato As String = ""
      Dim strString As String = ""
      Dim strAllegato As String = ""
      Dim strCorpoCampo As String = ""
      Dim oFile As StreamReader = Nothing
      Dim zip As CLE__ZIP = Nothing
      Dim oFileW As StreamWriter = Nothing
      Dim strRelations As String = ""
      Dim strDestRel As String = ""
      Dim nPos As Integer = nStart
      Dim nPos2 As Integer = nStart
      Dim nKContRels As Integer = 0
      Dim bNonEliminaTestoCampoDoc As Boolean = True
      Dim strNomeFileCopy As String = ""
      Dim nOldStart As Integer
      Dim nOldStop As Integer
      Dim strTempname As String = ""
      Dim strMonta As String = ""
      Dim strMonta_Indice As String = ""

      Try
         ' Only the column name in arrValue(0) is used to find the attachment path.
         arrValue = strCampo.Substring(1).Replace("}", "").Split(";")

         ' Se il campo è vuoto non lo andare ad stampare ovviamente...
         If dtr.Item(arrValue(0)).ToString.Trim = "" Then
            strString = " "
            GoTo Esci
         End If

         ' Ricava il file allegato
         strAllegato = dtr.Item(arrValue(0)).ToString.Trim
         ' Same prefix counter as the ODF merge, shared across both kinds of attachment.
         lContatoreAllegati = lContatoreAllegati + 1
         strTempname = "All" & lContatoreAllegati.ToString & "_"

         ' Only ".DOCX" (any case) is accepted; a wrong type or a missing file puts a translated
         ' message in place of the marker.
         If strAllegato.Substring(strAllegato.Length - 5).ToUpper <> ".DOCX" Then
            strString = oApp.Tr(Me, 129413044620205079, "Il file da allegare non è un .docx (|" & strAllegato & "|)")
            GoTo Esci
         ElseIf Not System.IO.File.Exists(strAllegato) Then
            strString = oApp.Tr(Me, 129413044620205080, "File non trovato: |" & strAllegato & "|")
            GoTo Esci
         End If

         ' Once the checks pass, the marker is later removed from its "{" and replaced by the
         ' attachment body.
         bNonEliminaTestoCampoDoc = False

         ' Crea ZIP del DOC SORGENTE estrae il file 
         strDirAllegato = GetNewTempDirName()
         ' Separate temp folder for the attachment package, deleted after its parts are read.
         Directory.CreateDirectory(strDirAllegato)
         zip = New CLE__ZIP
         zip.UnZip(strAllegato, strDirAllegato)

         ' Il File in origine
         oFile = New StreamReader(strDirAllegato & "\word\document.xml")
         ' The attachment's main part is read whole, then cut to its body.
         strCorpoCampo = oFile.ReadToEnd
         oFile.Close()
         oFile.Dispose()
         oFile = Nothing

         ' Elimina fuori tutto tranne che il corpo 
         strCorpoCampo = strCorpoCampo.Substring(strCorpoCampo.IndexOf("<w:body>") + 8)
         ' The text between <w:body> and </w:body> is kept, which includes the attachment's
         ' section properties.
         strCorpoCampo = strCorpoCampo.Substring(0, strCorpoCampo.IndexOf("</w:body>"))

         ' RISOLVI LE IMMAGINI
         Dim arrImmagini() As String = New String() {}
         ' With no media folder the array stays empty and the relationship and content-type files
         ' are left untouched.
         If Directory.Exists(strDirAllegato & "\word\media") Then arrImmagini = System.IO.Directory.GetFiles(strDirAllegato & "\word\media")
         If arrImmagini.Length > 0 Then
            ' Carica le relazioni dell'allegato e della destinazione
            oFile = New StreamReader(strDirAllegato & "\word\_rels\document.xml.rels")
            strRelations = oFile.ReadToEnd
            oFile.Close()
            oFile.Dispose()
            oFile = New StreamReader(strDocDir & "\word\_rels\document.xml.rels")
            strDestRel = oFile.ReadToEnd
            oFile.Close()
            oFile.Dispose()
            strDestRel = strDestRel.Replace("</Relationships>", "")


            ' Ricava il primo indice rId libero
            nKContRels = -1
            ' Finds the highest numeric rId in the target relationships; new ids start one above
            ' it. Example: rId1 to rId11 present gives 12.
            nPos = strDestRel.IndexOf("Id=""rId")
            Do While nPos > -1
               nPos = nPos + 7
               nPos2 = strDestRel.IndexOf("""", nPos)
               If NTSCInt(strDestRel.Substring(nPos, nPos2 - nPos)) > nKContRels Then
                  nKContRels = NTSCInt(strDestRel.Substring(nPos, nPos2 - nPos))
               End If
               nPos = strDestRel.IndexOf("Id=""rId", nPos2)
            Loop
            ' -1 + 1 = 0 when the target has no rId entries at all.
            nKContRels = nKContRels + 1

            ' Cicla 
            For Each strValore As String In arrImmagini
               ' Crea un file nuovo 
               strNomeFileCopy = strTempname & System.IO.Path.GetFileName(strValore)

               ' Crea cartella se non esiste 
               If Not Directory.Exists(strDocDir & "\word\media\") Then
                  Directory.CreateDirectory(strDocDir & "\word\media\")
               End If

               ' Copia l'immagine
               File.Copy(strValore, strDocDir & "\word\media\" & strNomeFileCopy)

               ' Cerca la relazione dell'immagine nel file sorgente
               nPos = strRelations.IndexOf(System.IO.Path.GetFileName(strValore))
               ' The source Relationship is found by the image's file name and then extended back
               ' to its "<Relationship " start.
               If nPos > -1 Then
                  ' The end is the file name plus 3 characters, covering the closing quote and
                  ' "/>", so the whole element is taken.
                  nPos2 = nPos + System.IO.Path.GetFileName(strValore).Length + 3
                  Do While strRelations.Substring(nPos, 14) <> "<Relationship "
                     nPos = nPos - 1
                  Loop
               End If

               ' This assumes the file name was found; otherwise nPos is -1 and nPos2 keeps its
               ' previous value.
               strMonta = strRelations.Substring(nPos, nPos2 - nPos)
               strMonta = strMonta.Replace(System.IO.Path.GetFileName(strValore), strNomeFileCopy)

               ' Ricava l'indice 
               nPos = strMonta.IndexOf("Id=""rId") + 3
               nPos2 = strMonta.IndexOf("""", nPos + 1)
               ' +3 skips `Id=`, so strMonta_Indice includes the quotes, e.g. `"rId5"`, which
               ' stops "rId1" from matching "rId12".
               strMonta_Indice = strMonta.Substring(nPos, nPos2 - nPos + 1)
               ' Example: Id="rId5" Target="media/image1.png" becomes Id="rId12"
               ' Target="media/All2_image1.png".
               strMonta = strMonta.Replace(strMonta_Indice, """rId" & nKContRels & """")

               ' Accoda alla destinazione e aggiorna il riferimento nel corpo allegato
               strDestRel = strDestRel & strMonta
               ' References in the attachment body, such as r:embed="rId5", are updated to the new
               ' id; other references with the same quoted id are changed too.
               strCorpoCampo = strCorpoCampo.Replace(strMonta_Indice, """rId" & nKContRels & """")

               ' Incrementa il contatore
               nKContRels = nKContRels + 1
            Next

            ' Deve chiudere altrimenti word non si deprime
            strDestRel = strDestRel & "</Relationships>"

            ' Sovrascrive il file in destinazione, il documento.xml.rels
            oFileW = New StreamWriter(strDocDir & "\word\_rels\document.xml.rels", False)
            ' The relationship file is rewritten with the closing </Relationships> added back.
            oFileW.Write(strDestRel)
            oFileW.Flush()
            oFileW.Close()
            oFileW.Dispose()


            ' terza parte sul [Content_Types].xml
            '<Default Extension="png" ContentType="image/png"/>
            oFile = New StreamReader(strDirAllegato & "\[Content_Types].xml")
            ' Image extensions known to the attachment package may be missing from the target, so
            ' its Default entries are compared and copied.
            strRelations = oFile.ReadToEnd
            oFile.Close()
            oFile.Dispose()

            oFile = New StreamReader(strDocDir & "\[Content_Types].xml")
            strDestRel = oFile.ReadToEnd
            oFile.Close()
            oFile.Dispose()

            ' Aggiunge le estensioni mancanti prima degli Override
            nPos = strDestRel.IndexOf("<Override PartName")
            ' New Defaults are inserted before the first Override, so every Default stays ahead of
            ' the Overrides.
            nPos2 = strRelations.IndexOf("<Default Extension=")

            Do While nPos2 > -1
               ' Starts 20 characters in, just after `<Default Extension="`, so the key is
               ' `<Default Extension="png"` including the closing quote.
               nKContRels = strRelations.IndexOf("""", nPos2 + 20) + 1
               strMonta_Indice = strRelations.Substring(nPos2, nKContRels - nPos2)

               ' The whole element up to its ">" is what gets copied.
               nKContRels = strRelations.IndexOf(">", nPos2) + 1
               strMonta = strRelations.Substring(nPos2, nKContRels - nPos2)

               ' Cerca se esiste già 
               If Not strDestRel.Contains(strMonta_Indice) Then
                  ' Senò lo aggiungo
                  strDestRel = strDestRel.Substring(0, nPos) & strMonta & strDestRel.Substring(nPos)
               End If

               ' Continues after the element just handled; nKContRels is reused here as a scan
               ' position.
               nPos2 = strRelations.IndexOf("<Default Extension=", nKContRels)
            Loop

            ' Sovrascrive il file in destinazione, il [Content_Types].xml
            oFileW = New StreamWriter(strDocDir & "\[Content_Types].xml")
            oFileW.Write(strDestRel)
            oFileW.Flush()
            oFileW.Close()
         End If

         'Elimina Temporanea allegato 
         Directory.Delete(strDirAllegato, True)

         ' strString now holds the attachment body with renamed image references.
         strString = strCorpoCampo

' Shared end for merged, empty or failed attachments.
Esci:
         ' Determina il testo da cancellare compresi i delimitatori 
         nOldStart = nStart
         ' After a merge the span starts at the "{" before the cleaned marker text and ends at the
         ' next "}"; run tags inside are removed too.
         If Not bNonEliminaTestoCampoDoc Then
            nOldStart = strTestoDocBase.IndexOf(strCampo, nStart)
            nOldStop = strTestoDocBase.IndexOf("}", nOldStart) + 1
            Do While strTestoDocBase.Substring(nOldStart, 1) <> "{"
               nOldStart = nOldStart - 1
            Loop

         Else
            ' Cerco la fine 
            nOldStop = nOldStart
            ' When nothing was merged, only the span from nStart up to and including the next "}"
            ' is replaced.
            Do While strTestoDocBase.Substring(nOldStop, 1) <> "}"
               nOldStop = nOldStop + 1
            Loop

            nOldStop = nOldStop + 1
         End If
         ' strCampo is overwritten for the Remove length only; as a ByVal argument it does not
         ' reach the caller.
         strCampo = strTestoDocBase.Substring(nOldStart, nOldStop - nOldStart)

         ' Ho cercato la parte da cancellare per limitare il problema de più modelli doc2wor su pagina..
         strTestoDocBase = strTestoDocBase.Remove(nOldStart, nOldStop - nOldStart)
         strTestoDocBase = strTestoDocBase.Substring(0, nOldStart) & strString & strTestoDocBase.Substring(nOldStart)
         ' nStart points at the inserted content, so SostituisciValori goes on to scan the
         ' attachment body for markers.
         nStart = nOldStart

         Return True

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function

   Public Overridable Function StampaOpenoffice_SostituisciEnter(ByVal strFileIn As String) As String
      ' Sostituisce gli a capo spezzando il paragrafo
      Dim nPosStart As Integer = 0
      ' Turns each CRLF in the document XML into a paragraph split, keeping the current
      ' paragraph's formatting; field values can contain CRLF, and plain line breaks would not
      ' show in Word or LibreOffice.
      Dim nPosStop As Integer = 0
      Dim nPosLine As Integer = 0
      Dim strLine As String = ""
      Dim strTestoIni As String = ""

      Try
         ' SE E' UN DOCX
         If bStampaOpenofficeDocx Then
            ' Only CRLFs after <w:body> are handled, so line breaks in the XML head stay as they
            ' are.
            nPosStart = strFileIn.IndexOf("<w:body>")
            ' FINE CORPO NON ESISTE NEI DOCX
            nPosStart = strFileIn.IndexOf(vbCrLf, nPosStart)
            ' Each pass rebuilds the text around one CRLF, then searches again from the same
            ' position, which now holds the closing tags just inserted, until none is left.
            Do While nPosStart > -1
               nPosLine = -1
               nPosStop = nPosStart
               ' Walking back, the first ">" met marks the end of the opening tags, and the loop
               ' stops at "<w:p " (with a space), the paragraph start.
               Do While strFileIn.Substring(nPosStop, 5) <> "<w:p "
                  If strFileIn.Substring(nPosStop, 1) = ">" And nPosLine = -1 Then nPosLine = nPosStop
                  nPosStop = nPosStop - 1
               Loop

               ' strTestoIni is the paragraph opening up to the text, e.g. `<w:p ...><w:r><w:t>`,
               ' which is repeated to start the new paragraph.
               strTestoIni = strFileIn.Substring(nPosStop, nPosLine - nPosStop + 1)

               nPosStop = nPosStart
               nPosLine = -1
               Do While strFileIn.Substring(nPosStop, 6) <> "</w:p>"
                  If strFileIn.Substring(nPosStop, 1) = "<" And nPosLine = -1 Then nPosLine = nPosStop
                  nPosStop = nPosStop + 1
               Loop
               ' strLine runs from the first "<" after the CRLF to "</w:p>", e.g.
               ' `</w:t></w:r></w:p>`, to close the current paragraph.
               strLine = strFileIn.Substring(nPosLine, nPosStop + 6 - nPosLine)

               ' Rimuove l'enter con la riga     '
               strFileIn = strFileIn.Substring(0, nPosStart) & strLine & strTestoIni & strFileIn.Substring(nPosStart + 2)
               ' Example: "<w:p ><w:r><w:t>A" CRLF "B</w:t></w:r></w:p>" becomes
               ' "...A</w:t></w:r></w:p><w:p ><w:r><w:t>B</w:t></w:r></w:p>".
               nPosStart = strFileIn.IndexOf(vbCrLf, nPosStart)
            Loop
            Return strFileIn

         Else
            ' SE E' UN DOC
            nPosStart = strFileIn.IndexOf(vbCrLf)
            ' ODF: every CRLF in the whole text is handled, using the nearest preceding
            ' style-name.
            Do While nPosStart > -1
               nPosStop = nPosStart
               ' Walks back to the closest "style-name=", which belongs to the span or paragraph
               ' holding the CRLF.
               Do While strFileIn.Substring(nPosStop, 11) <> "style-name="
                  nPosStop = nPosStop - 1
               Loop

               ' 12 skips `style-name="` so the read starts at the style name.
               nPosStop = nPosStop + 12
               ' Ten characters are read and cut at the first quote, so the name must be shorter
               ' than ten characters for Substring to succeed.
               strTestoIni = strFileIn.Substring(nPosStop, 10)
               ' Example: style-name="P3" gives "P3".
               strTestoIni = strTestoIni.Substring(0, strTestoIni.IndexOf(""""))

               ' Rimuove l'enter con la riga     '
               strFileIn = strFileIn.Substring(0, nPosStart) & "</text:p><text:p text:style-name=""" & strTestoIni & """>" & strFileIn.Substring(nPosStart + 2)


               ' The CRLF is replaced by `</text:p><text:p text:style-name="P3">`, so the text
               ' after it continues in a new paragraph with the same style.
               nPosStart = strFileIn.IndexOf(vbCrLf, nPosStart)
            Loop
         End If

         Return strFileIn

      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))

      End Try
   End Function

   ''' <summary>
   ''' Applied in SostituisciValori to each plain field value before splicing it into the XML;
   ''' quotes and apostrophes are left unchanged.
   ''' </summary>
   Public Overridable Function StampaOpenoffice_SostituisciCaratteriSpeciali(ByVal strFileIn As String) As String
      ' Sostituisce & < e > con le entità XML
      Try
         ' "&" is escaped first so the "&" of &gt; and &lt; is not escaped again: "a<b & c" gives
         ' "a&lt;b &amp; c".
         Return strFileIn.Replace("&", "&amp;").Replace(">", "&gt;").Replace("<", "&lt;")
      Catch Err As Exception
         Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
      End Try
   End Function
   Public Overridable Function OdtToPdf(ByVal strFileIn As String, ByVal strFileOut As String) As Boolean
      ' Converts a document to PDF through LibreOffice/OpenOffice UNO automation, all late-bound
      ' by reflection. It loads the file hidden, stores it with the writer_pdf_Export filter and
      ' overwrite on, then terminates the office desktop. Returns False when the UNO service
      ' manager is not registered.
      Dim bFoundDll As Boolean = False
      Dim oType As Type = Nothing
      Dim oServicemanager As Object = Nothing
      Dim oDesktop As Object = Nothing
      Dim opDoc As Object = Nothing
      Dim oHidden As Object
      Dim oplock As Object
      Dim oObj As Object
      Dim strIntropect As String
      Dim oLoadArgs As Object()
      Dim oStoreArgs As Object()
      Dim oPara2 As Object()
      Dim oPara1 As Object()
      Dim oPara0 As Object()


      Try
         ' Rimette gli slace
         strFileIn = strFileIn.Replace("\", "/")
         strFileOut = strFileOut.Replace("\", "/")

         ' Verifica che sia installato LibreOffice/OpenOffice
         oType = Type.GetTypeFromProgID("com.sun.star.ServiceManager")

         ' A missing ProgID means no LibreOffice/OpenOffice is registered; the user is warned
         ' through RemoteEvent and nothing is converted.
         If oType Is Nothing Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130681343062610255, "ATTENZIONE: LibreOffice/OpenOffice non installato. Non sarà possibile convertire il file .ODT in PDF")))
            Return False

         End If

         ' The Desktop component is the UNO object that loads and closes documents.
         oServicemanager = Activator.CreateInstance(oType)
         oDesktop = oServicemanager.GetType().InvokeMember("createInstance", BindingFlags.InvokeMethod, Nothing, oServicemanager, _
                                                                                          New Object() {"com.sun.star.frame.Desktop"})

         oPara0 = New Object() {"Hidden"}
         ' bFoundDll is False at this point, so Hidden is set to True and no window appears.
         oPara1 = New Object() {Not bFoundDll}
         oPara2 = New Object() {"com.sun.star.beans.PropertyValue"}

         oHidden = oType.InvokeMember("Bridge_GetStruct", BindingFlags.InvokeMethod, Nothing, oServicemanager, oPara2)
         oHidden.GetType().InvokeMember("Name", BindingFlags.SetProperty, Nothing, oHidden, oPara0)
         oHidden.GetType().InvokeMember("Value", BindingFlags.SetProperty, Nothing, oHidden, oPara1)

         oLoadArgs = New Object(3) {}
         ' An empty input path opens a new blank Writer document instead of a file.
         If strFileIn = "" Then
            oLoadArgs(0) = "private:factory/swriter"
         Else
            oLoadArgs(0) = "file:///" & strFileIn
         End If
         oLoadArgs(1) = "_blank"
         ' Arguments are URL, target frame "_blank", search flags 0 and the PropertyValue array
         ' with Hidden.
         oLoadArgs(2) = 0
         oLoadArgs(3) = New Object() {oHidden}

         'Create instance of document loader
         opDoc = oDesktop.GetType().InvokeMember("loadComponentFromUrl", BindingFlags.InvokeMethod, Nothing, oDesktop, oLoadArgs)

         ' A failed load is reported as a warning event.
         If opDoc Is Nothing Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130681339709826784, "ATTENZIONE: Errore in fase di attivazione Word di OpenOffice/Libreoffice")))
         End If

         'Specify properties object
         oPara0(0) = "Overwrite"
         ' The parameter arrays are reused for the next property structs; the Hidden struct
         ' already holds its own values.
         oPara1(0) = "True"

         ' Overwrite=True lets storeToURL replace an existing PDF with the same name.
         oplock = oType.InvokeMember("Bridge_GetStruct", BindingFlags.InvokeMethod, Nothing, oServicemanager, oPara2)
         oplock.GetType().InvokeMember("Name", BindingFlags.SetProperty, Nothing, oplock, oPara0)
         oplock.GetType().InvokeMember("Value", BindingFlags.SetProperty, Nothing, oplock, oPara1)


         'Call method passing file URL, native storage format file type and properties object
         strIntropect = ""
         oPara0(0) = "FilterName"
         strIntropect = "storeToURL"
         ' The export filter name makes storeToURL write PDF instead of the native format.
         oPara1(0) = "writer_pdf_Export"


         oObj = oType.InvokeMember("Bridge_GetStruct", BindingFlags.InvokeMethod, Nothing, oServicemanager, oPara2)

         oObj.GetType().InvokeMember("Name", BindingFlags.SetProperty, Nothing, oObj, oPara0)
         oObj.GetType().InvokeMember("Value", BindingFlags.SetProperty, Nothing, oObj, oPara1)

         oStoreArgs = New Object(1) {}
         oStoreArgs(0) = "file:///" & strFileOut
         ' storeToURL takes the target URL and an array with both PropertyValues.
         oStoreArgs(1) = New Object() {oplock, oObj}

         ' The method name is held in strIntropect and called on the loaded document by
         ' reflection.
         opDoc.GetType().InvokeMember(strIntropect, BindingFlags.InvokeMethod, Nothing, opDoc, oStoreArgs)

         ' Attende il completamento
         System.Threading.Thread.Sleep(100)

         ' Terminating the desktop closes the office instance after the short pause, ending the
         ' conversion.
         oDesktop.GetType().InvokeMember("terminate", BindingFlags.InvokeMethod, Nothing, oDesktop, New Object() {})

         Return True

      Catch Err As Exception
         If CLN__STD.GestErrorCallThrow() Then
            Throw (New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError)))
         End If
      End Try
   End Function

#End Region

End Class
