' Reads a mail message from a POP3 or IMAP server through a writer/reader stream pair, or from a
' file, and turns the raw lines into data tables. Each overridable entry point first offers the
' call to a custom implementation through CLN__STD.CheckInvokeCustomFunction and, when that
' handles it, copies the ByRef arguments back from the argument list and returns its result. The
' RiceviEmail overloads fill in defaults and funnel into the widest one, which picks a download
' source, splits the text into lines and then runs parsing, checks, transcoding, file creation and
' data completion in a fixed order. Null writer or reader arguments fall back to the shared swOut
' and srIn fields. Server status lines are checked by GestioneErrorePOP3, and exceptions are
' routed to GestioneErroriThread.
Imports System.IO
Imports System.Text
Imports System.Net.Mail
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Web
Imports System.Reflection.MethodBase

Partial Public Class CLEEMGMAI
  Inherits CLE__BASN

  '--------------------------------------------
  'Gestisce la connessione ad un server POP3 e IMAP
  '--------------------------------------------

  'DataTable

  Public Overridable Function RiceviParziale(ByVal lNumEmail As Integer, ByRef strMsg As String, ByVal lNumRighe As Integer, ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader) As Boolean
    ' The two flags make sure only the first Message-ID line and the first Received line are
    ' collected into strReceived, however many such headers the message has.
    Dim bMsgId As Boolean = False
    Dim bReceived As Boolean = False
    Dim idxRec As Integer
    Dim stbEnvelope As New StringBuilder
    Dim stbCorpo As New StringBuilder
    Dim sLine As String
    Dim strReceived As String = ""

    idxRec = 0

    Try
      Try
        ' The list mirrors the parameter order, so indices 1, 3 and 4 are the ByRef parameters
        ' copied back when a custom function handles the call.
        Dim arg As New ArrayList(New Object() {lNumEmail, strMsg, lNumRighe, swOut1, srIn1})
        Dim rc As Object = Nothing
        If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, GetCurrentMethod, arg, rc) Then
          strMsg = CLN__STD.NTSCStr(arg.Item(1))
          swOut1 = arg.Item(3)
          srIn1 = arg.Item(4)
          Return rc
        End If

        ' Passing Nothing for either stream means the shared connection opened elsewhere in the
        ' class is used.
        If swOut1 Is Nothing Then swOut1 = swOut
        If srIn1 Is Nothing Then srIn1 = srIn

        ' This checks only the shared swOut field, not swOut1, so an explicit writer does not help
        ' if the shared connection is missing.
        If NoConnessioneServer() = False Then Return False
        ' POP3 TOP n m returns the headers of message n plus m body lines; for example TOP 3 0
        ' returns only the headers of message 3.
        swOut1.WriteLine("TOP " & lNumEmail & " " & lNumRighe)
        MailLogWrite("RiceviParziale -> TOP " & lNumEmail & " " & lNumRighe)
        swOut1.Flush()

        ' Consumes the status line; a "-ERR" reply ends the call with False before any header is
        ' read.
        If GestioneErrorePOP3("", srIn1) = False Then Return False

        sLine = srIn1.ReadLine
        idxRec = idxRec + 1
        ' In VB a Nothing string compares equal to "", so the loop stops both at the blank line
        ' that ends the headers and at end of stream.
        While sLine <> ""
          stbCorpo.Append(sLine & vbCrLf)

          ' ToLower with IndexOf matches the header name case-insensitively anywhere in the line,
          ' not only at its start.
          If bMsgId = False And sLine.ToLower.IndexOf("message-id: ") > -1 Then
            strReceived = strReceived & sLine & vbCrLf
            bMsgId = True
          End If

          If bReceived = False And sLine.ToLower.IndexOf("received: ") > -1 Then
            strReceived = strReceived & sLine & vbCrLf
            bReceived = True
          End If

          If bReceived = True And bMsgId = True Then
            stbEnvelope.Append(strReceived)
          End If

          sLine = srIn1.ReadLine
          idxRec = idxRec + 1

        End While

        ' Reads the remaining body lines up to the "." terminator of the TOP reply.
        Do While sLine IsNot Nothing AndAlso sLine <> "."
          sLine = srIn1.ReadLine
        Loop

        ' strMsg receives only the header block, each line ending in CRLF; body lines read by the
        ' drain loop are dropped.
        strMsg = stbCorpo.ToString

        ' Clears anything the reader has already buffered so the next command starts with an empty
        ' input.
        srIn1.DiscardBufferedData()

        Return True

      Catch ex As Exception

        ' After a logged exception the function ends without a Return, so it yields the default
        ' False.
        GestioneErroriThread(ex)

      End Try

    Finally

      stbEnvelope = Nothing
      stbCorpo = Nothing
      sLine = Nothing
      strReceived = Nothing

      ' The Finally block also runs on each early Return above.
      LiberaMemoria()

    End Try

  End Function

  ''' <summary>
  ''' Convenience overload that reads the status line from the shared srIn.
  ''' </summary>
  Public Overridable Function GestioneErrorePOP3(Optional ByRef strOut As String = "") As Boolean
    Try
      Return GestioneErrorePOP3(strOut, Nothing)
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function

  'Indica se ci sono errori nell'ultima sequenza di comandi
  Public Overridable Function GestioneErrorePOP3(ByRef strOut As String, ByRef srIn1 As StreamReader) As Boolean
    'Restituisce la stringa d'errore nella richiesta
    Try
      Dim arg As New ArrayList(New Object() {strOut, srIn1})
      Dim rc As Object = Nothing
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, GetCurrentMethod, arg, rc) Then
        strOut = CLN__STD.NTSCStr(arg.Item(0))
        srIn1 = arg.Item(1)
        Return rc
      End If

      ' With no reader argument the shared srIn is used; if that is also missing the reply counts
      ' as an error.
      If srIn1 Is Nothing Then
        If srIn Is Nothing Then Return False
        strOut = srIn.ReadLine
      Else
        If srIn1 Is Nothing Then Return False
        strOut = srIn1.ReadLine
      End If
      ' A Nothing line means the stream has ended, which is also treated as an error.
      If strOut Is Nothing Then Return False

      MailLogWrite("GestioneErrorePOP3 -> " & strOut)

      ' PadRight(4) keeps Substring safe on short replies such as "+OK". For "-ERR no such
      ' message" the prefix is "-ERR" and Substring(4) adds " no such message" to the event text.
      If strOut.PadRight(4).Substring(0, 4) = "-ERR" Then
        'Errore!!
        strLastError = strOut
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911084890392500, "Messaggio di errore dal server: ") & strOut.PadRight(4).Substring(4)))
        Return False
      End If
      Return True
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function

  Public Overridable Function NoConnessioneServer() As Boolean
    Try
      ' Only the existence of the shared writer is tested; the socket state is not checked.
      If swOut Is Nothing Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128940245245711599, "Connessione al server non stabilita")))
        Return False
      Else
        Return True
      End If
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function

  'Ricevi email effettua una chiamata di questa. Qui si possono aggiungere delle linee di codice personalizzato
  Public Overridable Function InviaRichiestaRitornaRispostaImap(ByVal strRichiesta As String, ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader) As String

    Try
      ' Sends one IMAP command, logs it, flushes, then lets Imap_Response read the reply; any
      ' exception yields "".
      If swOut1 Is Nothing Then swOut1 = swOut
      If srIn1 Is Nothing Then srIn1 = srIn
      swOut1.WriteLine(strRichiesta)
      MailLogWrite(strRichiesta)
      swOut1.Flush()

      Return Imap_Response(srIn1)

    Catch ex As Exception
      GestioneErroriThread(ex)
      Return ""
    End Try
  End Function
  ''' <summary>
  ''' There is no fallback to swOut here, so a Nothing writer raises an exception that is only
  ''' logged.
  ''' </summary>
  Public Overridable Sub InviaRichiestaPOP3(ByVal strRichiesta As String, ByRef swOut1 As StreamWriter)

    Try
      swOut1.WriteLine(strRichiesta)
      MailLogWrite(strRichiesta)
      swOut1.Flush()

    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try

  End Sub

#Region " RICEVI EMAIL "
  ''' <summary>
  ''' Shortest form: no explicit streams, the class's own data tables and an empty IMAP folder.
  ''' </summary>
  Public Overridable Function RiceviEmail(ByVal lMsg As Integer, ByVal strIndEmail As String, ByVal strId As String, ByRef strUltimaRiga As String,
                                Optional ByVal bSimulaDaFile As Boolean = False) As Boolean
    Try
      Return RiceviEmail(lMsg, strIndEmail, strId, strUltimaRiga, bSimulaDaFile, Nothing, Nothing, dttEmail, dttDest, dttAllegato, dttInfo, dttAllegatoTmp, dttBoundary, "")
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function
  Public Overridable Function RiceviEmail(ByVal lMsg As Integer, ByVal strIndEmail As String, ByVal strId As String, ByRef strUltimaRiga As String,
                               ByVal bSimulaDaFile As Boolean,
                               ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader,
                               ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttAllegato1 As DataTable, ByRef dttInfo1 As DataTable,
                               ByRef dttAllegatoTmp1 As DataTable, ByRef dttBoundary1 As DataTable) As Boolean
    Try
      Dim arg As New ArrayList(New Object() {lMsg, strIndEmail, strId, strUltimaRiga, bSimulaDaFile, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1})
      Dim rc As Object = Nothing
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, GetCurrentMethod, arg, rc) Then
        strUltimaRiga = CLN__STD.NTSCStr(arg.Item(3))
        swOut1 = arg.Item(5)
        srIn1 = arg.Item(6)
        dttEmail1 = arg.Item(7)
        dttDest1 = arg.Item(8)
        dttAllegato1 = arg.Item(9)
        dttInfo1 = arg.Item(10)
        dttAllegatoTmp1 = arg.Item(11)
        dttBoundary1 = arg.Item(12)
        Return rc
      End If
      ' Supplies "" as the IMAP folder, which the POP3 and file paths do not use.
      Return RiceviEmail(lMsg, strIndEmail, strId, strUltimaRiga, bSimulaDaFile, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, "")
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function

  Public Overridable Function RiceviEmail(ByVal lMsg As Integer, ByVal strIndEmail As String, ByVal strId As String, ByRef strUltimaRiga As String,
                               ByVal bSimulaDaFile As Boolean,
                               ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader,
                               ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttAllegato1 As DataTable, ByRef dttInfo1 As DataTable,
                               ByRef dttAllegatoTmp1 As DataTable, ByRef dttBoundary1 As DataTable, ByVal strImapFolder As String) As Boolean
    Try
      Dim arg As New ArrayList(New Object() {lMsg, strIndEmail, strId, strUltimaRiga, bSimulaDaFile, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strImapFolder})
      Dim rc As Object = Nothing
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, GetCurrentMethod, arg, rc) Then
        strUltimaRiga = CLN__STD.NTSCStr(arg.Item(3))
        swOut1 = arg.Item(5)
        srIn1 = arg.Item(6)
        dttEmail1 = arg.Item(7)
        dttDest1 = arg.Item(8)
        dttAllegato1 = arg.Item(9)
        dttInfo1 = arg.Item(10)
        dttAllegatoTmp1 = arg.Item(11)
        dttBoundary1 = arg.Item(12)
        Return rc
      End If
      ' Supplies the ByVal literal "" for strEmailOut, so the raw message text is discarded.
      Return RiceviEmail(lMsg, strIndEmail, strId, strUltimaRiga, bSimulaDaFile, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strImapFolder, "")
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function
  Public Overridable Function RiceviEmail(ByVal lMsg As Integer, ByVal strIndEmail As String, ByVal strId As String, ByRef strUltimaRiga As String,
                               ByVal bSimulaDaFile As Boolean, 'Indica se deve lavorare su una email dettata, oppure leggere dal pipe
                               ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader,
                               ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttAllegato1 As DataTable, ByRef dttInfo1 As DataTable,
                               ByRef dttAllegatoTmp1 As DataTable, ByRef dttBoundary1 As DataTable, ByVal strImapFolder As String,
                               ByRef strEmailOut As String) As Boolean

    ' -1 means no temporary attachment row; RiceviEmail_ElaboraEmail can set it to the row that
    ' holds the message body file.
    Dim idxAllegatoTmp As Integer = -1

    Dim strFileAppoggio As String = ""

    Dim stbCorpo As New StringBuilder
    Dim stbInfo As New StringBuilder

    Dim strEmail() As String

    Try

      Dim arg As New ArrayList(New Object() {lMsg, strIndEmail, strId, strUltimaRiga, bSimulaDaFile, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strImapFolder, strEmailOut})
      Dim rc As Object = Nothing
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, GetCurrentMethod, arg, rc) Then
        strUltimaRiga = CLN__STD.NTSCStr(arg.Item(3))
        swOut1 = arg.Item(5)
        srIn1 = arg.Item(6)
        dttEmail1 = arg.Item(7)
        dttDest1 = arg.Item(8)
        dttAllegato1 = arg.Item(9)
        dttInfo1 = arg.Item(10)
        dttAllegatoTmp1 = arg.Item(11)
        dttBoundary1 = arg.Item(12)
        strEmailOut = arg.Item(14)
        Return rc
      End If

      dAvanzamento = 0

      If swOut1 Is Nothing Then swOut1 = swOut
      If srIn1 Is Nothing Then srIn1 = srIn

      ' A file simulation takes priority over the IMAP session flag; POP3 is used only when
      ' neither applies.
      If bSimulaDaFile = True Then
        strEmail = RiceviEmail_ScaricaDaFile(srIn1)
      ElseIf bImapSession = True Then
        strEmail = RiceviEmail_ScaricaDaImap(lMsg, strImapFolder, strEmailOut, swOut1, srIn1)
      Else
        strEmail = RiceviEmail_ScaricaDaPOP3(lMsg, strIndEmail, strEmailOut, swOut1, srIn1)
      End If

      ' A Nothing line array means nothing was downloaded, and the method still reports True.
      If strEmail Is Nothing Then Return True

      ' The later steps read row 0 of dttInfo1 and its strMsg column, so this parsing step has to
      ' run first and create that row.
      If RiceviEmail_ElaboraEmail(dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strEmail, strFileAppoggio, idxAllegatoTmp, stbCorpo, stbInfo) = False Then Return False
      ' The body builder is checked against the strFile column only when parsing recorded a
      ' temporary attachment row.
      If idxAllegatoTmp > -1 Then RiceviEmail_ControllaDatiRicevuti(stbCorpo, dttAllegatoTmp1.Rows(idxAllegatoTmp), "strFile")
      RiceviEmail_ControllaDatiRicevuti(stbInfo, dttInfo1.Rows(0), "strMsg")
      If TrascodificaCorpo(dttInfo1) = False Then
        Return False
      End If
      If CreaFile(strIndEmail, strId, dttAllegatoTmp1) = False Then Return False

      If CheckCidInCorpo(dttAllegatoTmp1, CLN__STD.NTSCStr(dttInfo1.Rows(0).Item("strMsg"))) = False Then Return False

      If CompletaDati(strIndEmail, strId, dttDest1, dttInfo1, dttEmail1, dttAllegato1, dttAllegatoTmp1) = False Then Return False

      ' Converts the IMAP folder separator to a backslash; on the POP3 path the folder is "", so
      ' "" is passed.
      RiceviEmail_CompletaDatiImap(lMsg, strImapFolder.Replace(strDMFolderSep, "\"), dttEmail1.Rows(0))

      RiceviEmail_ControllaEmailImapDaSpostare(dttInfo1, dttEmail1, swOut1, srIn1)

      Return True

    Catch ex As Exception
      GestioneErroriThread(ex)
    Finally

      ' strFileAppoggio starts as "", so the connection error text is used only when a callee has
      ' set it to Nothing.
      If strFileAppoggio Is Nothing Then
        strUltimaRiga = oApp.Tr(Me, 129987411117436223, "Errore di connessione al server")
      Else
        strUltimaRiga = strFileAppoggio
      End If

      strFileAppoggio = Nothing
      stbCorpo = Nothing
      stbInfo = Nothing
      strEmail = Nothing

      LiberaMemoria()

    End Try

  End Function


  Public Overridable Function RiceviEmail_ScaricaDaImap(ByVal lMsg As Integer, ByVal strImapFolder As String,
                               ByRef strEmailOut As String,
                               ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader) As String()
    Dim stbEnvelope As New StringBuilder
    Dim strEmail() As String = Nothing
    Dim strResp As String

    Try
      ' A reply starting with the tag plus " NO " means the folder could not be selected, so
      ' nothing is fetched.
      strResp = InviaRichiestaRitornaRispostaImap(strImapPref & " SELECT """ & strImapFolder & """", swOut1, srIn1)
      If strResp.StartsWith(strImapPref & " NO ") Then Return Nothing

      ' BODY.PEEK[] fetches the whole message by UID without setting the \Seen flag, as defined by
      ' the IMAP standard.
      stbEnvelope.Append(InviaRichiestaRitornaRispostaImap(strImapPref & " UID FETCH " & lMsg & " BODY.PEEK[]", swOut1, srIn1))
      strEmailOut = stbEnvelope.ToString
      If strEmailOut.StartsWith(strImapPref & " NO ") Then Return Nothing

      SplitEmail(stbEnvelope, strEmail)

      ' Replies split into fewer than six lines are treated as containing no message.
      If strEmail.Length < 6 Then Return Nothing

      RiceviEmail_DeterminaFineEmailImap(strEmail)

      strResp = Nothing
      LiberaMemoria()
      Return strEmail

    Catch ex As Exception
      GestioneErroriThread(ex)
      Return Nothing
    End Try
  End Function
  Public Overridable Function RiceviEmail_ScaricaDaPOP3(ByVal lMsg As Integer, ByVal strIndEmail As String,
                               ByRef strEmailOut As String,
                               ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader) As String()


    Dim sLine As String
    Dim bContinua As Boolean

    Dim nTentativi As Integer

    Dim stbEnvelope As StringBuilder = Nothing
    Dim strEmail() As String = Nothing

    Try

      bContinua = True
      ' Each pass discards the buffer, sends RETR and collects the reply; a pass that does not
      ' yield text starting with "+OK" is repeated.
      While bContinua = True

        bContinua = False
        stbEnvelope = New StringBuilder

        Try
          srIn1.DiscardBufferedData()

          InviaRichiestaPOP3("RETR " & lMsg, swOut1)

          sLine = srIn1.ReadLine
          ' A lone "." read first is skipped, so the status line after it is the one tested.
          If sLine = "." Then
            sLine = srIn1.ReadLine
          End If

          ' The status line itself is kept as the first line of the envelope, which the "+OK"
          ' check below relies on.
          If sLine IsNot Nothing AndAlso sLine.StartsWith("-ERR", System.StringComparison.CurrentCultureIgnoreCase) = False Then

            Do While sLine IsNot Nothing AndAlso sLine <> "."

              stbEnvelope.Append(sLine & vbCrLf)
              sLine = srIn1.ReadLine

            Loop

          Else

            ' On "-ERR" or a closed stream the session is reopened with the server, port, password
            ' and secure flag ("S") from the first address row, plus the AUTHSECURE setting, which
            ' defaults to "0".
            Dim dttDest1 As DataTable = Nothing
            oCldGmai.ListaIndirizzi(strIndEmail, dttDest1)
            Dim bAuthSecure As Boolean = CType(oCldGmai, CLD__BASE).GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "AUTHSECURE", "0", " ", "0")

            Connessione(CLN__STD.NTSCStr(dttDest1.Rows(0).Item("em_nomeserv")), CLN__STD.NTSCInt(dttDest1.Rows(0).Item("em_portaserv")), strIndEmail,
                    CLN__STD.NTSCStr(dttDest1.Rows(0).Item("em_pwdmail")), CLN__STD.NTSCStr(dttDest1.Rows(0).Item("em_securec")) = "S", bAuthSecure)

          End If

        Catch ex As InvalidOperationException

          GestioneErroriThread(ex)

        End Try

        ' nTentativi starts at 0, so at most 11 passes run: the first plus 10 retries. After the
        ' tenth retry the Else branch runs even if "+OK" never arrived.
        If CLN__STD.NTSCStr(stbEnvelope).StartsWith("+OK") = False And nTentativi < 10 Then
          nTentativi = nTentativi + 1
          MailLogWrite("RiceviEmail -> Fallita ricezione ID " & lMsg & " Tentativo " & nTentativi)
          bContinua = True
        Else
          ' The read loop stops before storing the "." terminator, so one is added back to
          ' complete the envelope.
          stbEnvelope.Append("." & vbCrLf)
        End If

      End While


      If stbEnvelope Is Nothing = False Then

        ' The raw text, including the status line, is handed back through strEmailOut before it is
        ' split.
        strEmailOut = stbEnvelope.ToString

        SplitEmail(stbEnvelope, strEmail)

      End If

      Return strEmail

    Catch ex As Exception
      GestioneErroriThread(ex)
      Return Nothing
    End Try
  End Function
  Public Overridable Function RiceviEmail_ScaricaDaFile(ByRef srIn1 As StreamReader) As String()
    Dim stbEnvelope As New StringBuilder
    Dim strEmail() As String = Nothing

    Try
      ' Appending a "." line makes file input end the same way as a POP3 reply before splitting.
      stbEnvelope.Append(srIn1.ReadToEnd & vbCrLf & "." & vbCrLf)
      SplitEmail(stbEnvelope, strEmail)

      RiceviEmail_DeterminaFineEmailImap(strEmail)
      Return strEmail

    Catch ex As Exception
      GestioneErroriThread(ex)
      Return Nothing
    End Try
  End Function
  ''' <summary>
  ''' Joins folded header lines, which begin with a space or tab, and leaves nRigaMail on the first
  ''' line that does not. For lines "Subject: a", " b", "\tc", "From: x" with nRigaMail = 1 it
  ''' returns " b\tc" and sets nRigaMail to 3, keeping the leading whitespace. If nRigaMail points
  ''' at a line that is not a continuation, it returns "". Running past the end of the array is
  ''' caught and returns "", but nRigaMail stays advanced.
  ''' </summary>
  Public Overridable Function RiceviEmail_VerificaRigaSuccessiva(ByVal strMail() As String, ByRef nRigaMail As Integer) As String
    'Controlla alle righe successive se ci sono pezzi della chiave corrente

    Dim strOut As String = ""
    Dim strApp As String

    Try
      Do While strMail(nRigaMail).IndexOf(" "c) = 0 Or strMail(nRigaMail).IndexOf(Chr(9)) = 0
        strApp = strMail(nRigaMail)
        strOut = strOut & strApp
        nRigaMail = nRigaMail + 1
      Loop
      Return strOut
    Catch ex As Exception
      GestioneErroriThread(ex)
      Return ""
    End Try

  End Function
#End Region


End Class
