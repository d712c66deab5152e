' Manages the social side of a post and a set of IMAP mailbox operations for the email entity. On
' the social side, a lazily created social entity (oCleSoci) is the only way saves happen:
' comments are turned into RTF and saved as a one-row table, while attachments are decoded from
' the attachments folder into a per-upload subfolder before being registered. On the IMAP side,
' every operation is written as tagged commands sent over the caller's stream pair, and most of
' them begin by selecting the folder and checking that the message can be found. Errors go through
' GestioneErroriThread or the same throw-or-event pattern, so a failing Boolean function returns
' False unless the error is rethrown.
Imports System
Imports System.Collections
Imports System.Web.Mail
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDEMGMAI
Imports SytaVan.CLEXXSOCI


Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

#Region "Social"

    ''' <summary>
    ''' Saves a comment on a post through the social entity. It returns False if the entity cannot
    ''' be created, and returns the entity's save result otherwise.
    ''' </summary>
    Public Overridable Function CreaCommento(ByVal lPostId As Integer, ByVal strTesto As String, ByVal strUser As String) As Boolean

        Dim dsData As New DataSet
        Dim dttCommento As New DataTable

        Try

            ' Every social operation needs oCleSoci, so this must succeed before the entity is
            ' used further down.
            If Not IstanziaSocial() Then Return False

            'a questo punto passiamo a fare una Entity separata per gestire il salvataggio dei commenti
            Dim oRTB As RichTextBox
            ' The RichTextBox only turns plain text into RTF. Setting the colour and selecting
            ' everything means SelectedRtf carries the whole text with that colour.
            oRTB = New RichTextBox
            oRTB.ForeColor = Drawing.Color.White
            oRTB.Text = strTesto
            oRTB.SelectAll()

            ' spc_riga and spc_dtorcomm are declared but left unset here, so the single row
            ' reaches SalvaCommento with DBNull in them.
            dttCommento.Columns.Add("spc_postid", GetType(Integer))
            dttCommento.Columns.Add("spc_riga", GetType(Integer))
            dttCommento.Columns.Add("spc_opnome", GetType(String))
            dttCommento.Columns.Add("spc_testo", GetType(String))
            dttCommento.Columns.Add("spc_dtorcomm", GetType(DateTime))
            dttCommento.Columns.Add("spc_riservato", GetType(String))

            dttCommento.Rows.Add()
            dttCommento.Rows(0)("spc_postid") = lPostId
            dttCommento.Rows(0)("spc_opnome") = strUser
            dttCommento.Rows(0)("spc_testo") = oRTB.SelectedRtf
            ' The control is disposed as soon as its RTF has been copied into the row.
            oRTB.Dispose()
            dttCommento.Rows(0)("spc_riservato") = "N"
            ' SalvaCommento receives the table inside a DataSet under this name.
            dttCommento.TableName = "SUPOSTCO"

            dsData.Tables.Add(dttCommento)

            Return oCleSoci.SalvaCommento(dsData)

        Catch ex As Exception

            ' The function has no explicit return in this path, so it yields False unless the
            ' error handler throws.
            GestioneErroriThread(ex)

        End Try

    End Function

    ''' <summary>
    ''' Decodes an uploaded attachment into its own folder under the social files directory, then
    ''' links it to the post as a file-type row.
    ''' </summary>
    Public Overridable Function AggiungiFile(ByVal lPostId As Integer, ByVal strPath As String, ByVal strFile As String, ByVal strUser As String) As Boolean
        Dim dttFile As New DataTable
        Dim strIdFile As String

        Try

            If Not IstanziaSocial() Then Return False

            dttFile.Columns.Add("spd_postid", GetType(Integer))
            dttFile.Columns.Add("spd_riga", GetType(Integer))
            dttFile.Columns.Add("spd_tipo", GetType(String))
            dttFile.Columns.Add("spd_path", GetType(String))
            dttFile.Columns.Add("spd_idfile", GetType(String))
            dttFile.Rows.Add()
            dttFile.Rows(0)("spd_postid") = lPostId
            dttFile.Rows(0)("spd_tipo") = "F"
            ' The folder id is the concatenation, with no separators, of millisecond, second,
            ' minute and day*month*(year-2000). For example, millisecond 7, second 30, minute 5
            ' and a product of 864 give "7305864".
            strIdFile = NTSCStr(Now.Millisecond & Now.Second & Now.Minute & (CInt(Now.Day) * CInt(Now.Month) * (CInt(Now.Year) - 2000)))
            ' The destination is getSocialFilesDir plus the id plus a backslash. If decoding
            ' fails, nothing is registered.
            If Not DecodificaAllegato(strPath, Me.getSocialFilesDir & strIdFile & "\", strFile) Then Return False
            dttFile.Rows(0)("spd_path") = strFile
            dttFile.Rows(0)("spd_idfile") = strIdFile

            ' Only the first row is passed. spd_riga is left unset for the entity to handle.
            Return oCleSoci.AggiungiFileAPost(lPostId, dttFile.Rows(0))

        Catch ex As Exception

            GestioneErroriThread(ex)

        End Try
    End Function

    ''' <summary>
    ''' strFolderStart is a path relative to the attachments folder under strAllegatiDir. The
    ''' content is decoded from base64 when possible, otherwise with DecodeQP, otherwise written as
    ''' raw text, and in each case it is appended to strFolderDest plus strNome.
    ''' </summary>
    Public Overridable Function DecodificaAllegato(ByVal strFolderStart As String, ByVal strFolderDest As String, ByVal strNome As String) As Boolean
        Dim sbFile As New StringBuilder
        Dim diFD As DirectoryInfo
        Dim bIsEncod As Byte()

        Try

            Dim strFileName As String
            strFileName = strAllegatiDir & "\allegati\" & strFolderStart
            ' A missing source file returns False without creating any folder.
            If File.Exists(strFileName) Then
                ' Refuses a strNome that would resolve outside strFolderDest, such as one that
                ' climbs with "..\".
                If Not PercorsoInCartella(strFolderDest, strFolderDest & strNome) Then Return False
                sbFile.Append(File.ReadAllText(strFileName))
                If Not Directory.Exists(strFolderDest) Then
                    Directory.CreateDirectory(strFolderDest)
                    diFD = New DirectoryInfo(strFolderDest)
                End If
                ' The writer opens in append mode, so writing to an existing file of the same name
                ' adds to its end.
                Dim stOutput As New StreamWriter(strFolderDest & strNome, True, System.Text.Encoding.Default)
                Try
                    ' If the content is not valid base64, an exception is thrown; catching it sets
                    ' the bytes to Nothing and selects the next decoding.
                    bIsEncod = Convert.FromBase64String(sbFile.ToString)
                Catch ex As Exception
                    bIsEncod = Nothing
                End Try
                If bIsEncod IsNot Nothing Then
                    ' The decoded bytes are turned into characters with the default encoding, and
                    ' the writer uses that same encoding to write them back.
                    stOutput.Write(System.Text.Encoding.Default.GetChars(bIsEncod))
                Else
                    Try
                        stOutput.Write(DecodeQP(sbFile.ToString.ToCharArray))
                    Catch ex As Exception
                        ' If DecodeQP throws, the original text is written unchanged.
                        stOutput.Write(sbFile.ToString.ToCharArray)
                    End Try
                End If
                stOutput.Flush()
                stOutput.Close()
            Else
                Return False
            End If

            Return True

        Catch ex As Exception

            GestioneErroriThread(ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns True when strPercorso resolves to a path under strCartella. An empty or null folder
    ''' is treated as the current directory.
    ''' </summary>
    Private Function PercorsoInCartella(ByVal strCartella As String, ByVal strPercorso As String) As Boolean
        Dim strBase As String = Path.GetFullPath(If(String.IsNullOrEmpty(strCartella), ".", strCartella))
        ' The trailing separator stops a sibling match: for a base of "C:\a", "C:\ab\x" does not
        ' start with "C:\a\", so it is rejected.
        If Not strBase.EndsWith(Path.DirectorySeparatorChar.ToString) Then strBase &= Path.DirectorySeparatorChar
        Return Path.GetFullPath(strPercorso).StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Builds the social files path once and caches it in strSocialFileDirValue. Later calls return
    ''' the cached value.
    ''' </summary>
    Public Overridable Function getSocialFilesDir() As String

        Try
            Dim i As Integer

            If strSocialFileDirValue.Length = 0 Then
                ' Scans back from the last character to the last backslash and replaces what
                ' follows it. "C:\App\Rpt" gives "C:\App\SocialFiles\", while "C:\App\Rpt\" stops
                ' at the final backslash and gives "C:\App\Rpt\SocialFiles\".
                i = Me.oApp.RptDir.Length - 1
                ' If RptDir contains no backslash, i reaches -1 and Substring throws, so the catch
                ' returns "".
                Do While Me.oApp.RptDir.Substring(i, 1) <> "\"
                    i = i - 1
                Loop
                strSocialFileDirValue = Me.oApp.RptDir.Substring(0, i) & "\SocialFiles\"
            End If
            Return strSocialFileDirValue

        Catch ex As Exception

            GestioneErroriThread(ex)
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Strips tag-like text from the ByRef string in place and reduces blank runs to a single blank
    ''' line. It returns True on success.
    ''' </summary>
    Public Overridable Function EliminaTagHtmlRimasti(ByRef strTesto As String) As Boolean

        Try
            Dim intPos0 As Integer
            Dim intPos1 As Integer

            Do While True
                ' The search always restarts from the first "<", because each removal shifts the
                ' text. For example, "a<b>c<d>e" becomes "ace".
                intPos0 = strTesto.IndexOf("<")
                If intPos0 < 0 Then Exit Do

                intPos1 = strTesto.IndexOf(">", intPos0)
                ' A "<" with no later ">" ends the loop, so that "<" and everything after it stay
                ' in the text.
                If intPos1 < 0 Then Exit Do

                strTesto = strTesto.Remove(intPos0, intPos1 + 1 - intPos0)
            Loop
            strTesto = strTesto.Trim
            ' The loop repeats until no triple CRLF is left. Six CRLFs become four after one pass
            ' and then two, leaving exactly one empty line.
            Do While strTesto.IndexOf(vbCrLf & vbCrLf & vbCrLf) > -1
                strTesto = strTesto.Replace(vbCrLf & vbCrLf & vbCrLf, vbCrLf & vbCrLf)
            Loop

            Return True

        Catch ex As Exception

            GestioneErroriThread(ex)

        End Try

    End Function

    ''' <summary>
    ''' Creates the social entity on first use and reuses it afterwards. It returns True when
    ''' oCleSoci is ready.
    ''' </summary>
    Public Overridable Function IstanziaSocial() As Boolean

        Dim strRetMsg As String
        Dim oEnt As Object

        Try

            If oCleSoci IsNot Nothing Then Return True
            strRetMsg = ""
            oEnt = Nothing
            ' Loads the entity dynamically. On failure, strRetMsg holds the reason, which is
            ' included in the thrown message.
            If Not NTSIstanziaDll(Me.oApp.ServerDir, _
                                      Me.oApp.NetDir, _
                                      "BEEMGMAI", "BEXXSOCI", _
                                      oEnt, _
                                      strRetMsg, _
                                      False, "", "") Then
                Throw New NTSException(Me.oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strRetMsg & "|"))
            End If
            oCleSoci = CType(oEnt, CLEXXSOCI)
            ' Events raised by the entity are passed on to this object's own listeners through
            ' GestisciEventiEntitySoci.
            AddHandler oCleSoci.RemoteEvent, AddressOf GestisciEventiEntitySoci
            If Not oCleSoci.Init(Me.oApp, Me.oScript, Me.oCleComm, _
                                     "", False, "", "") Then
                ' If Init fails, the handler is detached and the field cleared, so the next call
                ' tries to create the entity again.
                RemoveHandler oCleSoci.RemoteEvent, AddressOf GestisciEventiEntitySoci
                oCleSoci = Nothing
                Return False
            End If

            Return True

        Catch ex As Exception

            GestioneErroriThread(ex)

        End Try

    End Function

    ''' <summary>
    ''' Forwards each remote event from the social entity unchanged, so the entity's messages reach
    ''' whoever listens to this object.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntitySoci(ByVal sender As Object, ByRef e As NTSEventArgs)

        Try

            Me.ThrowRemoteEvent(e)

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Forces a full garbage collection, on request only.
    ''' </summary>
    Public Overridable Sub LiberaMemoria()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Stores the message and stack trace in strLastError. In thread mode the exception and error
    ''' info are queued for later; otherwise it either throws an NTSException or raises a remote
    ''' event, depending on the global setting.
    ''' </summary>
    Public Overridable Sub GestioneErroriThread(ByVal ex As Exception)
        strLastError = NTSCStr(ex.Message) & vbCrLf & "----" & vbCrLf & NTSCStr(ex.StackTrace)

        If bInThread Then
            oException.Add(ex)
            strInfoError.Add(oApp.InfoError)

        Else
            ' Lancio altrimenti l'evento di errore al client
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the data layer, which fills dttIndirizzi by reference. Errors either throw or
    ''' raise an event and return False.
    ''' </summary>
    Public Overridable Function ListaIndirizzi(ByVal strIndirizzo As String, ByRef dttIndirizzi As DataTable) As Boolean
        Try

            ListaIndirizzi = oCldGmai.ListaIndirizzi(strIndirizzo, dttIndirizzi)

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' The result is inverted from what the name suggests: it returns True when the response
    ''' contains the tagged " BAD " or " NO " status, and every caller treats True as failure.
    ''' </summary>
    Public Overridable Function ControllaRispostaOk(ByVal strMsg As String) As Boolean
        Try

            ' Matching on the tag prefix stops untagged lines that happen to contain "NO" or "BAD"
            ' from counting as the command's status.
            If strMsg.IndexOf(strImapPref & " BAD ", StringComparison.CurrentCultureIgnoreCase) > -1 OrElse _
                    strMsg.IndexOf(strImapPref & " NO ", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                Return True
            End If

            Return False
        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Sends SELECT for the folder, quoted so that names containing spaces work, and returns the
    ''' server response through strResult.
    ''' </summary>
    Public Overridable Function SelezionaCartella(ByVal strCartella As String, _
                                                  ByRef strResult As String, _
                                                  ByRef swOut1 As IO.StreamWriter, _
                                                  ByRef srIn1 As IO.StreamReader) As Boolean

        Try

            strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " SELECT " & """" & strCartella & """", swOut1, srIn1)
            ' On a BAD or NO reply the user is warned through a remote event and False is
            ' returned.
            If ControllaRispostaOk(strResult) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129848413212505367, "Attenzione: non è stato possibile selezionare la cartella sul server IMAP: operazione annullata.")))
                Return False
            End If

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Works like SelezionaCartella but uses IMAP EXAMINE, which opens the folder read-only.
    ''' </summary>
    Public Overridable Function EsaminaCartella(ByVal strCartella As String, _
                                                  ByRef strResult As String, _
                                                  ByRef swOut1 As IO.StreamWriter, _
                                                  ByRef srIn1 As IO.StreamReader) As Boolean

        Try

            strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " EXAMINE " & """" & strCartella & """", swOut1, srIn1)
            If ControllaRispostaOk(strResult) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 131000844562736723, "Attenzione: non è stato possibile selezionare la cartella sul server IMAP: operazione annullata.")))
                Return False
            End If

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Checks that a message with this UID exists by searching for it. Only a BAD or NO status
    ''' fails, so a search that matches nothing still returns True.
    ''' </summary>
    Public Overridable Function SelezionaEmail(ByVal strIdEmail As String, _
                                               ByRef strResult As String, _
                                               ByRef swOut1 As IO.StreamWriter, _
                                               ByRef srIn1 As IO.StreamReader) As Boolean

        Try

            strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " SEARCH UID " & strIdEmail, swOut1, srIn1)
            If ControllaRispostaOk(strResult) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129847549276727318, "Attenzione: non è stato possibile trovare la mail sul server IMAP.")))
                Return False
            End If

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Adds or removes the \Seen flag on one message by UID, after selecting its folder and
    ''' searching for it.
    ''' </summary>
    Public Overridable Function ImpostaEmailLetta(ByVal strCartella As String, _
                                                  ByVal strIdEmail As String, _
                                                  ByVal bLetta As Boolean, _
                                                  ByRef swOut1 As IO.StreamWriter, _
                                                  ByRef srIn1 As IO.StreamReader) As Boolean

        Try
            Dim strResult As String

            ' A literal passed to a ByRef parameter in VB is a temporary copy, so the SELECT
            ' response is thrown away here.
            If Not SelezionaCartella(strCartella, "", swOut1, srIn1) Then Return False

            If Not SelezionaEmail(strIdEmail, "", swOut1, srIn1) Then Return False

            If bLetta Then
                strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " UID STORE " & strIdEmail & " +FLAGS (\Seen)", swOut1, srIn1)
            Else
                strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " UID STORE " & strIdEmail & " -FLAGS (\Seen)", swOut1, srIn1)
            End If

            ' Success is judged by whether the reply contains "OK" anywhere in the text.
            Return strResult.Contains("OK")

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Copies a message by UID into strCartellaTo and returns the new copy's UID through strIdNew.
    ''' The source message is left as it is.
    ''' </summary>
    Public Overridable Function SpostaEmailDiCartella(ByVal strIdEmail As String, _
                                                      ByVal strCartellaIn As String, _
                                                      ByVal strCartellaTo As String, _
                                                      ByRef strIdNew As String, _
                                                      ByRef swOut1 As IO.StreamWriter, _
                                                      ByRef srIn1 As IO.StreamReader) As Boolean

        Try
            Dim strResult As String
            Dim intPosInit As Integer
            Dim intPosFinale As Integer
            Dim intLastMsg As Integer

            If Not SelezionaCartella(strCartellaIn, "", swOut1, srIn1) Then Return False

            If Not SelezionaEmail(strIdEmail, "", swOut1, srIn1) Then Return False

            strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " UID COPY " & strIdEmail & " " & """" & strCartellaTo & """", swOut1, srIn1)

            If ControllaRispostaOk(strResult) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129846814351545323, "Attenzione: non è stato possibile spostare la mail nella cartella di destinazione sul server IMAP: la mail non verrà spostata.")))
                Return False
            End If

            'qui selezioniamo la cartella  degli inviati e ci prendiamo l'id dell'ultimo msg estratto che sarà l'id generato
            SelezionaCartella(strCartellaTo, strResult, swOut1, srIn1)
            intLastMsg = strResult.IndexOf(" EXISTS", StringComparison.CurrentCultureIgnoreCase)
            ' Searches for "* " starting up to 20 characters before " EXISTS" to find where the
            ' count begins. In "* 42 EXISTS" the text between "* " and " EXISTS" is "42".
            intPosInit = intLastMsg - 20
            If intPosInit < 0 Then intPosInit = 0
            intPosFinale = strResult.IndexOf("* ", intPosInit, StringComparison.CurrentCultureIgnoreCase) + 2
            intLastMsg = NTSCInt(strResult.Substring(intPosFinale, intLastMsg - intPosFinale))
            ' Fetches only the UID of that sequence number. A reply such as "* 42 FETCH (UID
            ' 1234)" gives "1234", taken from after "(UID " up to the next ")".
            strResult = InviaRichiestaRitornaRispostaImap(strImapPref & " FETCH " & intLastMsg.ToString & ":" & intLastMsg.ToString & " (UID)", swOut1, srIn1)
            intPosInit = strResult.IndexOf("(UID", StringComparison.CurrentCultureIgnoreCase) + 5
            intPosFinale = strResult.IndexOf(")", intPosInit)
            strIdNew = strResult.Substring(intPosInit, intPosFinale - intPosInit).Trim
            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Deletes many messages from one folder in a single UID STORE, then expunges them. An empty
    ''' array returns True without touching the server.
    ''' </summary>
    Public Overridable Function CancellaEmailMassivo(ByVal strCartella As String, _
                                                    ByVal dtrEmails() As DataRow, _
                                                    ByRef swOut1 As IO.StreamWriter, _
                                                    ByRef srIn1 As IO.StreamReader) As Boolean

        Dim strIds As String
        Dim dtrRow As DataRow

        Try

            ' The early return also keeps strIds.Remove from being called with -1 on an empty
            ' string.
            If dtrEmails.Length = 0 Then Return True

            If Not SelezionaCartella(strCartella, "", swOut1, srIn1) Then Return False

            ' Expunges any messages already flagged for deletion before the new set is flagged.
            InviaRichiestaRitornaRispostaImap(strImapPref & " EXPUNGE", swOut1, srIn1)
            strIds = ""
            For Each dtrRow In dtrEmails
                ' Each row's XX_ID is followed by a comma; the last comma is removed later, so IDs
                ' 5 and 9 become "5,9".
                strIds &= CLN__STD.NTSCStr(dtrRow("XX_ID")) & ","
            Next
            InviaRichiestaRitornaRispostaImap(strImapPref & " UID STORE " & strIds.Remove(strIds.Length - 1) & " FLAGS \deleted", swOut1, srIn1)
            ' Waits 75 ms between flagging and the final EXPUNGE.
            System.Threading.Thread.Sleep(75)
            InviaRichiestaRitornaRispostaImap(strImapPref & " EXPUNGE", swOut1, srIn1)

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Deletes one message by UID. FLAGS replaces the message's flags with \deleted, and EXPUNGE
    ''' then removes it; the replies to these two commands are not checked.
    ''' </summary>
    Public Overridable Function CancellaEmailSingolo(ByVal strCartella As String, _
                                                     ByVal strIdEmail As String, _
                                                     ByRef swOut1 As IO.StreamWriter, _
                                                     ByRef srIn1 As IO.StreamReader) As Boolean

        Try

            If Not SelezionaCartella(strCartella, "", swOut1, srIn1) Then Return False

            If Not SelezionaEmail(strIdEmail, "", swOut1, srIn1) Then Return False

            InviaRichiestaRitornaRispostaImap(strImapPref & " UID STORE " & strIdEmail & " FLAGS \deleted", swOut1, srIn1)
            InviaRichiestaRitornaRispostaImap(strImapPref & " EXPUNGE", swOut1, srIn1)

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

    ''' <summary>
    ''' Delegates to the data layer to fill dttOut with the user's configuration. Errors are handled
    ''' like ListaIndirizzi.
    ''' </summary>
    Public Overridable Function VerificaUtenteConfigurazione(ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
        Try

            VerificaUtenteConfigurazione = oCldGmai.VerificaUtenteConfigurazione(strUser, dttOut)

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If

        End Try
    End Function

End Class
