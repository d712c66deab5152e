' Connects to a POP3 or IMAP mail server over plain TCP, SSL or IMAP STARTTLS, logs in, and closes
' the session again with QUIT or LOGOUT. It also issues the POP3 UIDL and STAT commands and
' collects multi-line IMAP replies. The full Connessione overload stores its streams in the shared
' swOut/srIn, or in the caller's ByRef streams for a thread connection. Its Finally block always
' saves the connection parameters in the *GLOB fields, and Riconnessione replays them. IdEmail and
' StatEmail read the shared streams, so a successful non-thread Connessione must come first.
' bImapSession records whether the session is IMAP, and strLastError keeps the last error text.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLN__SQL

Partial Public Class CLEEMGMAI
  Inherits CLE__BASN


  'Indica se sessione attive è POP o IMAP

  'Ultimo errore

  Public Overridable Sub ThreadScaricaEmail_Disconnessione(ByRef swOut1 As IO.StreamWriter)
    ' QUIT is only sent when more than one download is configured or a thread runs the session;
    ' otherwise the call does nothing. Setting the ByRef writer to Nothing clears the caller's
    ' variable, and any exception while writing or closing is swallowed.
    If nMaildDownload > 1 Or bThread Then
      Try
        swOut1.WriteLine("QUIT")
        MailLogWrite("ThreadScaricaEmail -> QUIT")
        swOut1.Flush()
        swOut1.Close()
        swOut1 = Nothing
      Catch ex As Exception
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Returns True when the message passes the POP3 check and False when VerificaMailScaricata fails
  ''' or returns rows. IMAP sessions skip the check and always get True. On an exception the error
  ''' is handled and the function falls through to the Boolean default, False.
  ''' </summary>
  Public Overridable Function ThreadScaricaEmail_VerificaMailScaricataPOP3(ByVal strIdEmail As String, _
                                                                        ByVal strMsgId As String, _
                                                                        ByVal strMittente As String, _
                                                                        ByVal dtOrSend As Date) As Boolean
    Dim dttTest As DataTable = Nothing
    Try
      If Not bImapSession Then
        ' dttTest is read only after this call, so VerificaMailScaricata is expected to fill it;
        ' the mailbox address comes from strDMEmailIndir, not from the parameters.
        If Not oCldGmai.VerificaMailScaricata(strDMEmailIndir, strIdEmail, strMsgId, dttTest, strMittente, dtOrSend) Then
          Return False
        End If
        ' Any row in the result makes the method answer False.
        If dttTest.Rows.Count <> 0 Then
          Return False
        End If
      End If
      Return True
    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try

  End Function

  Public Overridable Function Connessione(ByVal strServer As String, _
                                          ByVal lPorta As Integer, _
                                          ByVal strEmail As String, _
                                          ByVal strPassCript As String, _
                                          ByVal bSSL As Boolean, _
                                          ByVal bSecurePwd As Boolean) As Boolean
    Try
      ' Shortest overload: a non-thread POP3 connection (bThreadMail False, bUseImap False) whose
      ' streams go into the shared swOut/srIn.
      Return Me.Connessione(strServer, lPorta, strEmail, strPassCript, bSSL, bSecurePwd, False, Nothing, Nothing, False)


    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try

  End Function


  Public Overridable Function Connessione(ByVal strServer As String, _
                                           ByVal lPorta As Integer, _
                                           ByVal strEmail As String, _
                                           ByVal strPassCript As String, _
                                           ByVal bSSL As Boolean, _
                                           ByVal bSecurePwd As Boolean, _
                                           ByVal bThreadMail As Boolean, _
                                           ByRef swOut1 As IO.StreamWriter, _
                                           ByRef srIn1 As IO.StreamReader) As Boolean
    Try
      Dim CustomObject As Object = Nothing
      ' The argument list mirrors the parameters for the custom hook; slot 6 is always False,
      ' whatever bThreadMail holds, and slots 7 and 8 carry the streams so a custom implementation
      ' can return them.
      Dim args As New ArrayList(New Object() _
      {strServer, _
       lPorta, _
       strEmail, strPassCript, _
       bSSL, bSecurePwd, _
       False, _
       swOut1, srIn1})


      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, CustomObject) Then

        ' Copies back the streams the custom function may have replaced, because ByRef is lost
        ' once the values are boxed in the ArrayList.
        swOut1 = args.Item(7)
        srIn1 = args.Item(8)

        Return CType(CustomObject, Boolean)

      End If

      ' With no custom handler this overload always connects with POP3 (bUseImap False).
      Return Me.Connessione(strServer, lPorta, strEmail, strPassCript, bSSL, bSecurePwd, bThreadMail, swOut1, srIn1, False)


    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try
  End Function


  Public Overridable Function Connessione(ByVal strServer As String, _
                ByVal lPorta As Integer, _
                ByVal strEmail As String, _
                ByVal strPassCript As String, _
                ByVal bSSL As Boolean, _
                ByVal bSecurePwd As Boolean, _
                ByVal bThreadMail As Boolean, _
                ByRef swOut1 As IO.StreamWriter, _
                ByRef srIn1 As IO.StreamReader, _
                ByVal bUseImap As Boolean) As Boolean

    Dim Risposta As String = ""
    Dim strIdSeparator As String
    Dim strPwdNorm As String = ""
    Dim strAck As String = ""
    Dim lPosIni As Integer
    Dim lPosFin As Integer
    Dim strAckRead As String
    Dim sslStream As System.Net.Security.SslStream
    Dim Client1 As New System.Net.Sockets.TcpClient()
    Dim locSw As IO.StreamWriter = Nothing
    Dim locSr As IO.StreamReader = Nothing

    Try

      Dim CustomObject As Object = Nothing
      Dim args As New ArrayList(New Object() _
      {strServer, _
       lPorta, _
       strEmail, strPassCript, _
       bSSL, bSecurePwd, _
       False, _
       swOut1, srIn1, bUseImap})


      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, CustomObject) Then

        swOut1 = args.Item(7)
        srIn1 = args.Item(8)

        Return CType(CustomObject, Boolean)

      End If

      ' Keeps the password as received, before Decodifica runs, so the Finally block can store it
      ' in strPassCriptGLOB and Riconnessione decodes it again on the next connect.
      strPwdNorm = strPassCript

      ' Only a non-thread connection resets the IMAP flag; the IMAP branch sets it to True for
      ' either kind.
      If Not bThreadMail Then
        bImapSession = False
      End If


      MailLogWrite("Connessione -> Tentativo di connessione al Server " & strServer & " Porta " & lPorta)
      'Connessione e richiesta/risposta
      Client1.Connect(strServer, lPorta)
      MailLogWrite("Connessione -> Connessione riuscita al Server " & strServer & " Porta " & lPorta)


      'IMAP
      If bUseImap Then
        bImapSession = True
        locSw = New IO.StreamWriter(Client1.GetStream())
        locSr = New IO.StreamReader(Client1.GetStream(), True)

        ' SSL first tries the default certificate validation; if the handshake throws, the socket
        ' is reopened and the handshake retried with CertificateValidationCallback. The writer and
        ' reader built on the raw stream above are then replaced by ones over the SSL stream.
        If bSSL Then
          sslStream = New System.Net.Security.SslStream(Client1.GetStream)
          'NOTE: SSL times out after 1 minute with no data exchange.
          'Loops are running to keep beyond 1 minute,can also use KeepAlive
          Try
            Try
              sslStream.AuthenticateAsClient(strServer)
            Catch ex As Exception
              sslStream.Close()
              Client1 = New System.Net.Sockets.TcpClient()
              Client1.Connect(strServer, lPorta)
              sslStream = New System.Net.Security.SslStream(Client1.GetStream, False, New System.Net.Security.RemoteCertificateValidationCallback(AddressOf CertificateValidationCallback))
              sslStream.AuthenticateAsClient(strServer)
            End Try

            'Assign the SSL stream to local stream
            locSw = New IO.StreamWriter(sslStream)
            locSr = New IO.StreamReader(sslStream, True)
            ' Reads the server greeting; over SSL this happens inside the Try so a read failure
            ' also closes the SSL stream before rethrowing.
            Risposta = locSr.ReadLine()
          Catch ex As Exception
            sslStream.Close()
            Throw ex
          End Try
        Else
          Risposta = locSr.ReadLine()
        End If

        MailLogWrite("S: " & Risposta)

        ' The greeting must begin with "* OK". PadRight(4) keeps Substring(4) from throwing on
        ' short replies: "BYE" becomes "BYE " and yields an empty message.
        If Not Risposta.StartsWith("* OK") Then
          strLastError = Risposta
          'INSERITO PER GESTIONE MESSAGGI ERRORE RESTITUITO DAL SERVER
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129844828164146767, "Messaggio di errore dal server: ") & Risposta.PadRight(4).Substring(4)))
          'FINE INSERIMENTO
          Return False
        End If

        'STARTTLS
        If bImapUseTLS Then

          ' STARTTLS is tagged with strImapPref and needs a tagged OK before the TLS handshake is
          ' done on the same socket.
          Risposta = InviaRichiestaRitornaRispostaImap(strImapPref & " STARTTLS", locSw, locSr)

          If Not Risposta.StartsWith(strImapPref & " OK") Then
            strLastError = Risposta
            'INSERITO PER GESTIONE MESSAGGI ERRORE RESTITUITO DAL SERVER
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129858588555180157, "Messaggio di errore dal server: ") & Risposta))
            'FINE INSERIMENTO
            Return False
          End If

          ' Unlike the SSL path there is no retry with the validation callback here; a failed
          ' handshake closes the stream and rethrows.
          Dim slIn As New System.Net.Security.SslStream(Client1.GetStream)
          'NOTE: SSL times out after 1 minute with no data exchange.
          'Loops are running to keep beyond 1 minute,can also use KeepAlive
          Try
            slIn.AuthenticateAsClient(strServer)
            'Assign the SSL stream to local stream
            locSw = New IO.StreamWriter(slIn)
            locSr = New IO.StreamReader(slIn, True)
          Catch ex As Exception
            slIn.Close()
            Throw ex
          End Try

        End If

        ' Decodifica is applied to strPassCript just before LOGIN, so the command carries the
        ' decoded value.
        Decodifica(strPassCript)
        Risposta = InviaRichiestaRitornaRispostaImap(strImapPref & " LOGIN " & strEmail & " " & strPassCript, locSw, locSr)

        ' Only tagged NO and BAD replies count as failure; any other reply, including an empty
        ' one, makes the login return True.
        If Risposta.StartsWith(strImapPref & " NO") Then
          strLastError = Risposta
          'INSERITO PER GESTIONE MESSAGGI ERRORE RESTITUITO DAL SERVER
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129844829902445829, "Messaggio di errore dal server: ") & Risposta))
          'FINE INSERIMENTO
          Return False
        ElseIf Risposta.StartsWith(strImapPref & " BAD") Then
          strLastError = Risposta
          'INSERITO PER GESTIONE MESSAGGI ERRORE RESTITUITO DAL SERVER
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129858043756428955, "Messaggio di errore dal server: ") & Risposta))
          'FINE INSERIMENTO
          Return False
        End If

        Return True


        'POP3
      Else

        ' Same SSL sequence as for IMAP: default validation first, then a fresh socket with
        ' CertificateValidationCallback if the handshake fails.
        If bSSL Then
          sslStream = New System.Net.Security.SslStream(Client1.GetStream)
          'NOTE: SSL times out after 1 minute with no data exchange.
          'Loops are running to keep beyond 1 minute,can also use KeepAlive
          Try
            sslStream.AuthenticateAsClient(strServer)
          Catch ex As Exception
            sslStream.Close()
            Client1 = New System.Net.Sockets.TcpClient()
            Client1.Connect(strServer, lPorta)
            sslStream = New System.Net.Security.SslStream(Client1.GetStream, False, New System.Net.Security.RemoteCertificateValidationCallback(AddressOf CertificateValidationCallback))
            sslStream.AuthenticateAsClient(strServer)
          End Try

          'Assign the SSL stream to local stream
          locSw = New IO.StreamWriter(sslStream)
          locSr = New IO.StreamReader(sslStream, True)

          ' The greeting is read into strAck because the APOP branch later takes its timestamp
          ' from it.
          If Not GestioneErrorePOP3(strAck, locSr) Then
            Return False
          End If

        Else
          locSw = New IO.StreamWriter(Client1.GetStream)
          locSr = New IO.StreamReader(Client1.GetStream(), True)

          If Not GestioneErrorePOP3(strAck, locSr) Then
            Return False
          End If

        End If


        MailLogWrite("Connessione -> Apertura stream riuscita")
        If Not bSecurePwd Then
          '06.11.2008 a inizio febbraio 2009 gmail chiuse l'accesso a mailer alla posta tradizionale e ammettono sono i client compatibili con la posta recente
          If strEmail.Contains("@gmail.com") And Not strEmail.Contains("RECENT:") Then
            strEmail = "RECENT:" & strEmail
          End If
          InviaRichiestaPOP3("USER " & strEmail, locSw)
          If Not GestioneErrorePOP3("", locSr) Then Return False
          ' Waits 500 ms after the USER reply before sending PASS.
          System.Threading.Thread.Sleep(500)
          'password normale
          Decodifica(strPassCript)
          InviaRichiestaPOP3("PASS " & strPassCript, locSw)
          If Not GestioneErrorePOP3("", locSr) Then Return False
        Else

          ' APOP needs the greeting token from "<" to ">" inclusive. With greeting "+OK ready
          ' <12.34@host>" the token "<12.34@host>" plus the decoded password is hashed with MD5
          ' over UTF-8 and sent as 32 lowercase hex digits.
          lPosIni = strAck.IndexOf("<")
          If lPosIni > -1 Then lPosFin = strAck.IndexOf(">", lPosIni)
          'password sicura
          'Prende lo "stamp" dalla stringa di risposta che è delimitotato da < e >
          If lPosIni > -1 And lPosFin > lPosIni Then
            Decodifica(strPassCript)
            strIdSeparator = strAck.Substring(lPosIni, (lPosFin - lPosIni) + 1) & strPassCript
            strAckRead = System.BitConverter.ToString((New System.Security.Cryptography.MD5CryptoServiceProvider).ComputeHash((New System.Text.UTF8Encoding).GetBytes(strIdSeparator))).Replace("-", "").ToLower()
            InviaRichiestaPOP3("APOP " & strEmail & " " & strAckRead, locSw)
            If Not GestioneErrorePOP3("", locSr) Then Return False
          Else
            strLastError = oApp.Tr(Me, 129134653705500177, "Password sicura non supportata dal server.")
            Return False
          End If

        End If
        Return True


      End If

    Catch ex1 As Net.Sockets.SocketException
      ' A socket error during connect or I/O ends here. The message is queued in strErrorMsgBox in
      ' batch mode, or raised as a remote event otherwise, and the function returns False.
      strLastError = oApp.Tr(Me, 129163088532187500, "Collegamento al server non riuscito." & vbCrLf & "Verificare che i dati siano corretti e il server sia raggiungibile.")
      If oApp.Batch Then
        strErrorMsgBox.Add(strLastError)
      Else
        ThrowRemoteEvent(New NTSEventArgs("", strLastError))
      End If
    Catch ex1 As IO.IOException
      ' IOException, typically from the SSL handshake or the stream reads, gets a message pointing
      ' at port, address and SSL settings.
      strLastError = oApp.Tr(Me, 130168164751669184, "Collegamento al server fallito." & vbCrLf & "Verificare che i dati siano corretti (porta, indirizzo ip, SSL).")
      If oApp.Batch Then
        strErrorMsgBox.Add(strLastError)
      Else
        ThrowRemoteEvent(New NTSEventArgs("", strLastError))
      End If
    Catch ex As Exception

      GestioneErroriThread(ex)

    Finally
      ' Runs on success, failure and early return alike, so the target streams may receive Nothing
      ' or half-opened streams after a failure. Thread connections fill the caller's ByRef
      ' streams, the others the shared swOut/srIn.
      If bThreadMail Then
        srIn1 = locSr
        swOut1 = locSw
      Else
        srIn = locSr
        swOut = locSw
      End If
      ' The parameters are saved even when the connection failed, so Riconnessione always replays
      ' the last attempt.
      strServerGLOB = strServer
      lPortaGLOB = lPorta
      strEmailGLOB = strEmail
      strPassCriptGLOB = strPwdNorm
      bSSLGLOB = bSSL
      bSecurePwdGLOB = bSecurePwd
      bUseImapGLOB = bUseImap
    End Try

  End Function


  ''' <summary>
  ''' Returns True when no shared writer exists. IMAP sends LOGOUT without reading the reply, while
  ''' POP3 returns the outcome of the QUIT reply check. Any exception yields False, and the streams
  ''' are not closed here.
  ''' </summary>
  Public Overridable Function Disconnessione() As Boolean
    Try
      If swOut Is Nothing Then
        Return True
      End If
      If bImapSession Then
        swOut.WriteLine(strImapPref & " LOGOUT")
        MailLogWrite("Disconnessione -> " & strImapPref & " LOGOUT")
        swOut.Flush()
        Return True
      Else
        swOut.WriteLine("QUIT")
        MailLogWrite("Disconnessione -> QUIT")
        swOut.Flush()
        Return GestioneErrorePOP3()
      End If
    Catch ex As Exception
    End Try
  End Function

  Public Overridable Function Riconnessione(ByRef swOut1 As IO.StreamWriter, _
                                            ByRef srIn1 As IO.StreamReader) As Boolean
    Try
      ' Replays the last parameters with bThreadMail False, so the new streams go into the shared
      ' swOut/srIn and the ByRef arguments change only if a custom handler sets them.
      Riconnessione = Connessione(strServerGLOB, lPortaGLOB, strEmailGLOB, strPassCriptGLOB, bSSLGLOB, bSecurePwdGLOB, False, swOut1, srIn1, bUseImapGLOB)
    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try
  End Function

  ''' <summary>
  ''' Reads lines until one starts with the tagged OK, NO or BAD, or the stream ends; "* BYE" lines
  ''' are left out of the result. If the first read returns Nothing, the exception is swallowed and
  ''' an empty string comes back.
  ''' </summary>
  Public Overridable Function Imap_Response(ByRef inSr As System.IO.StreamReader) As String
    Dim strBuild As System.Text.StringBuilder
    Dim scStr As String
    strBuild = New System.Text.StringBuilder
    Try


      scStr = inSr.ReadLine
      If Not scStr.StartsWith("* BYE", StringComparison.CurrentCultureIgnoreCase) Then
        strBuild.Append(scStr & vbCrLf)
      End If

      While Not scStr.StartsWith(strImapPref & " OK") And Not scStr.StartsWith(strImapPref & " NO ") And Not scStr.StartsWith(strImapPref & " BAD ")
        scStr = inSr.ReadLine
        If scStr Is Nothing Then
          Exit While
        Else
          If Not scStr.StartsWith("* BYE", StringComparison.CurrentCultureIgnoreCase) Then
            strBuild.Append(scStr & vbCrLf)
          End If
        End If
      End While

      ' Without verbose logging a reply over 600 characters is logged only as its first 500.
      If strBuild.Length > 600 And Not bLogClientServerVerbose Then
        MailLogWrite("S: " & strBuild.ToString.Substring(0, 500))
      Else
        MailLogWrite("S: " & strBuild.ToString)
      End If
      ' Drops anything still buffered after the tagged line, so the next command starts from a
      ' fresh read.
      inSr.DiscardBufferedData()
    Catch ex As Exception
    End Try
    Return strBuild.ToString
  End Function

  ''' <summary>
  ''' Gives a type code to top-level folders (blank ed_liv3) by name prefix. A type is assigned only
  ''' if no row has it yet, and only to the first matching folder in ed_cartella order. Continue For
  ''' ensures a folder gets at most one code, checked in the order U, C, B, I, A.
  ''' </summary>
  Public Overridable Function Imap_TrovaTipoFolder(ByVal strDitta As String, ByVal strMyEmail As String, ByVal strFolderSep As String, ByRef dttFolder As DataTable) As Boolean
    Dim bTipoCancellate As Boolean
    Dim bTipoInviate As Boolean
    Dim bTipoBozza As Boolean
    Dim bTipoArrivo As Boolean
    Dim bTipoUscita As Boolean
    Dim scStr As String
    Try
      bTipoCancellate = dttFolder.Select("ed_tipo = 'C'").Length > 0
      bTipoInviate = dttFolder.Select("ed_tipo = 'I'").Length > 0
      bTipoBozza = dttFolder.Select("ed_tipo = 'B'").Length > 0
      bTipoArrivo = dttFolder.Select("ed_tipo = 'A'").Length > 0
      bTipoUscita = dttFolder.Select("ed_tipo = 'U'").Length > 0
      ' For "INBOX" and "INBOX/Posta inviata", "INBOX" sorts first and gets A; the second row then
      ' matches the sent-folder prefix and gets I.
      For Each scDtRow As DataRow In dttFolder.Select("", "ed_cartella")
        If NTSCStr(scDtRow.Item("ed_liv3")).Trim = "" Then
          scStr = NTSCStr(scDtRow.Item("ed_cartella"))
          If Not bTipoUscita Then
            If scStr.IndexOf("POSTA IN USCITA", StringComparison.CurrentCultureIgnoreCase) = 0 Then
              scDtRow.Item("ed_tipo") = "U"
              bTipoUscita = True
              Continue For
            End If
          End If

          If Not bTipoCancellate Then
            If scStr.IndexOf("CESTINO", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.IndexOf("POSTA ELIMINATA", StringComparison.CurrentCultureIgnoreCase) = 0 Or _
            scStr.IndexOf("TRASH", StringComparison.CurrentCultureIgnoreCase) = 0 Then
              scDtRow.Item("ed_tipo") = "C"
              bTipoCancellate = True
              Continue For
            End If
          End If

          If Not bTipoBozza Then
            If scStr.IndexOf("BOZZE BUSINESS", StringComparison.CurrentCultureIgnoreCase) = 0 Then
              scDtRow.Item("ed_tipo") = "B"
              bTipoBozza = True
              Continue For
            End If
          End If

          ' "SENT" and "SEND" match only at the start, but a name ending in "SENT" also qualifies.
          If Not bTipoInviate Then
            If scStr.IndexOf("POSTA INVIATA", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.IndexOf("SEND", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.IndexOf("SENT", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.IndexOf("[Gmail]/Posta inviata", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.IndexOf("INBOX/Posta inviata", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.EndsWith("SENT", StringComparison.CurrentCultureIgnoreCase) Then
              scDtRow.Item("ed_tipo") = "I"
              bTipoInviate = True
              Continue For
            End If
          End If

          If Not bTipoArrivo Then
            If scStr.IndexOf("POSTA RICEVUTA", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
            scStr.IndexOf("POSTA IN ARRIVO", StringComparison.CurrentCultureIgnoreCase) = 0 OrElse _
           (scStr.IndexOf("INBOX", StringComparison.CurrentCultureIgnoreCase) = 0) Then
              scDtRow.Item("ed_tipo") = "A"
              bTipoArrivo = True
            Else
            End If
          Else
          End If

        End If

      Next
      ' Marks the type changes as unchanged rows, so they show no pending edits afterwards.
      dttFolder.AcceptChanges()
      Return True
    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try

  End Function


  ''' <summary>
  ''' Without lMsg, sends a bare UIDL and reads the listing until "."; with lMsg, sends "UIDL n" and
  ''' parses its one-line reply. Each row holds the message number and unique id, while the Folder
  ''' column is left empty. A missing server connection returns False before anything is sent.
  ''' </summary>
  Public Overridable Function IdEmail(ByRef dttID As DataTable, Optional ByVal lMsg As Integer = 0) As Boolean
    Try
      Dim SplStr() As String
      Dim scStr As String
      Dim strRisp As String = ""
      If Not NoConnessioneServer() Then Return False
      swOut.WriteLine("UIDL" & NTSCStr(IIf(lMsg = 0, "", " " & CStr(lMsg))))
      MailLogWrite("IdEmail -> UIDL" & NTSCStr(IIf(lMsg = 0, "", " " & CStr(lMsg))))
      swOut.Flush()
      ' GestioneErrorePOP3 consumes the status line into strRisp, so in list mode the next
      ' ReadLine is already the first entry.
      If Not GestioneErrorePOP3(strRisp) Then Return False
      dttID = Nothing
      dttID = New DataTable
      dttID.Columns.Add("strMsg")
      dttID.Columns.Add("strId")
      dttID.Columns.Add("Folder")
      ' UIDL n has a one-line reply ("+OK n id"); the full UIDL list ends with ".".
      scStr = If(lMsg = 0, srIn.ReadLine, strRisp.Substring(4))
      While scStr <> "." And Not scStr Is Nothing
        ' Lines containing "+OK" are skipped rather than split.
        If Not scStr.Contains("+OK") Then
          dttID.Rows.Add()
          SplStr = scStr.Split(New Char() {" "c})
          dttID.Rows(dttID.Rows.Count - 1).Item("strMsg") = SplStr(0)
          dttID.Rows(dttID.Rows.Count - 1).Item("strID") = SplStr(1)
        Else
          '+OK, salta la prima riga, es.: +OK 5920 messages (17657598 octets)
        End If
        ' In single-message mode the next value is ".", so the loop runs once.
        scStr = If(lMsg = 0, srIn.ReadLine, ".")
      End While
      Return True
    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try
  End Function


  ''' <summary>
  ''' Parses the STAT reply by spaces: "+OK 5 12345" gives 5 messages and 12345 bytes. A reply with
  ''' fewer than three fields throws, and the error is handled with a False result.
  ''' </summary>
  Public Overridable Function StatEmail(ByRef lTotEmail As Integer, Optional ByRef lTotByte As Integer = 0) As Boolean
    Try
      Dim SplStr() As String
      Dim strRisp As String = ""
      If Not NoConnessioneServer() Then Return False

      swOut.WriteLine("STAT")
      MailLogWrite("StatEmail -> STAT")
      swOut.Flush()
      If Not GestioneErrorePOP3(strRisp) Then Return False
      SplStr = strRisp.Split(New Char() {" "c})
      lTotEmail = NTSCInt(SplStr(1))
      lTotByte = NTSCInt(SplStr(2))
      Return True
    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try
  End Function

  Public Overridable Function RiceviParziale(ByVal lNumEmail As Integer, _
                                             ByRef strMsg As String, _
                                             Optional ByVal lNumRighe As Integer = 0) As Boolean
    Try
      ' Delegates to the five-argument overload, passing Nothing for the last two arguments.
      Return RiceviParziale(lNumEmail, strMsg, lNumRighe, Nothing, Nothing)
    Catch ex As Exception

      GestioneErroriThread(ex)

    End Try
  End Function

End Class
