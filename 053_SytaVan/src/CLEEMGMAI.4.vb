' Turns a received mail, given as an array of lines, into rows of the email, attachment, boundary
' and info tables; it also cleans IMAP reply lines, moves an IMAP message to the sent folder,
' reads a raw POP3 message and checks TLS certificates. RiceviEmail_ElaboraEmail runs the parse as
' a state machine. It calls RiceviEmail_NuovoBoundary, RiceviEmail_FineRicezioneDati,
' RiceviEmail_ControllaDatiRicevuti and TraduciParametro, and the state passes through the first
' row of dttInfo1 (bCorpo, bAllegato, lTipoTesto, strEncoding). Class-level state is shared across
' these methods: bImapSession, bSimulaDaFile, dttIdEmail, strEncodingTmp, dAvanzamento and the
' swOut/srIn stream pair. Most methods send exceptions to GestioneErroriThread rather than raising
' them.
Imports System.Text
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.IO.Stream
Imports System.Net.Sockets

Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

#Region "Variabili Oggetti Protette"
#End Region
    ''' <summary>
    ''' The move runs only in an IMAP session with bInvioSmtp set. The folder table supplies the
    ''' inbox (ed_tipo 'A') and the sent folder (ed_tipo 'I'), and the email must currently sit in
    ''' that inbox. The server id has its "folder_" prefix removed first. For example, em_cartella
    ''' "INBOX" and em_idmsgserver "INBOX_42" pass "42".
    ''' </summary>
    Public Overridable Sub RiceviEmail_ControllaEmailImapDaSpostare(ByVal dttInfo1 As DataTable, _
                                                                    ByVal dttEmail1 As DataTable, _
                                                                    ByVal swOut1 As StreamWriter, _
                                                                    ByVal srIn1 As StreamReader)
        Dim dttCartelle As DataTable
        Dim drwFindCart() As DataRow
        Dim strCartInbox As String, strCartSent As String

        Try

            If bImapSession Then
                If CBool(dttInfo1.Rows(0)("bInvioSmtp")) Then
                    dttCartelle = Nothing
                    If oCldGmai.GetBusFolder(NTSCStr(dttEmail1.Rows(0)("codditt")), NTSCStr(dttEmail1.Rows(0)("em_mailserver")), dttCartelle) Then
                        strCartInbox = ""
                        strCartSent = ""
                        ' When several rows have the same type, only the first row found is used.
                        drwFindCart = dttCartelle.Select("ed_tipo = 'A'")
                        If drwFindCart.Length > 0 Then
                            strCartInbox = NTSCStr(drwFindCart(0)("ed_cartella"))
                            ' Folder names are compared without regard to case, through ToUpper on
                            ' both sides.
                            If strCartInbox.ToUpper = NTSCStr(dttEmail1.Rows(0)("em_cartella")).ToUpper Then
                                drwFindCart = dttCartelle.Select("ed_tipo = 'I'")
                                If drwFindCart.Length > 0 Then
                                    strCartSent = NTSCStr(drwFindCart(0)("ed_cartella"))
                                    If SpostaEmailRicevutaInPostaInviata(NTSCStr(dttEmail1.Rows(0)("em_idmsgserver")).Replace(NTSCStr(dttEmail1.Rows(0)("em_cartella")) & "_", ""), _
                                                                         strCartInbox, strCartSent, swOut1, srIn1) Then
                                        ' Leaving here skips the reset below, so bInvioSmtp stays
                                        ' True only after a successful move.
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Reached whenever any condition above fails or the move returns False, so the flag is
            ' cleared in every other case.
            dttInfo1.Rows(0)("bInvioSmtp") = False
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the array backwards from its end and clears IMAP status lines left after the message
    ''' text. Nothing entries are skipped and not counted, so at most six non-null lines are
    ''' examined. For example, with 10 entries and the last three Nothing, indices 6 down to 1 are
    ''' checked and the loop stops at 0.
    ''' </summary>
    Public Overridable Sub RiceviEmail_DeterminaFineEmailImap(ByRef strMail() As String)
        Dim nRigheFine As Integer
        Dim nCount As Integer

        nCount = strMail.Length - 1
        nRigheFine = 0
        Try
            While True
                If nCount < 0 Then
                    Exit While

                ElseIf strMail(nCount) Is Nothing Then
                    nCount = nCount - 1
                Else
                    ' nRigheFine is tested before it is incremented, so the exit comes on the
                    ' seventh non-null line, after six lines have been checked.
                    If nRigheFine > 5 Then
                        Exit While
                    End If

                    nRigheFine = nRigheFine + 1
                    If strMail(nCount).IndexOf("ok success", StringComparison.CurrentCultureIgnoreCase) > -1 OrElse _
                            strMail(nCount).IndexOf("ok fetch completed", StringComparison.CurrentCultureIgnoreCase) > -1 OrElse _
                                strMail(nCount).IndexOf(" flags (", StringComparison.CurrentCultureIgnoreCase) > -1 OrElse _
                                strMail(nCount).IndexOf(" uid ", StringComparison.CurrentCultureIgnoreCase) > -1 Then

                        ' A matching line becomes an empty string, not Nothing, so later passes
                        ' still count it among the six.
                        strMail(nCount) = ""
                        ' A lone ")" just above a status line is the close of the FETCH response
                        ' and is blanked too. The nCount > 1 guard means index 0 is never cleared
                        ' this way.
                        If nCount > 1 AndAlso strMail(nCount - 1).Trim = ")" Then
                            strMail(nCount - 1) = ""
                        End If
                    End If
                    nCount = nCount - 1
                End If
            End While
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Sub
    ''' <summary>
    ''' In IMAP or file-simulation mode, sets the folder and a default read flag of "S". When
    ''' dttIdEmail has columns, the first row matching the message number and folder overrides that
    ''' read flag with its Read value.
    ''' </summary>
    Public Overridable Sub RiceviEmail_CompletaDatiImap(ByVal lMsg As Integer, _
                                                        ByVal strImapFolder As String, _
                                                        ByRef dtrEmail1 As DataRow)
        Dim drwFind() As DataRow

        Try
            If bImapSession OrElse bSimulaDaFile Then
                dtrEmail1("em_cartella") = strImapFolder
                dtrEmail1("em_letta") = "S"
                If dttIdEmail.Columns.Count > 0 Then
                    drwFind = dttIdEmail.Select("strMsg = " & CStrSQL(lMsg) & " AND Folder = " & CStrSQL(strImapFolder))
                    If drwFind.Length > 0 Then
                        dtrEmail1("em_letta") = drwFind(0)("Read")
                    End If
                End If
            End If
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Moves accumulated text into the given column. The builder is ByRef, so the caller's variable
    ''' then refers to a fresh, empty builder. An empty builder leaves the column untouched.
    ''' </summary>
    Public Overridable Sub RiceviEmail_ControllaDatiRicevuti(ByRef strBuilder As StringBuilder, _
                                                             ByVal dtrRow As DataRow, _
                                                             ByVal strColumn As String)
        Try
            If strBuilder.Length > 0 Then
                dtrRow(strColumn) = strBuilder.ToString()
                strBuilder = New StringBuilder
                Me.LiberaMemoria()
            End If
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the body and attachment flags and the caller's bInizioDati, so the lines that follow
    ''' are read as headers again.
    ''' </summary>
    Public Overridable Sub RiceviEmail_FineRicezioneDati(ByRef dttInfo1 As DataTable, _
                                                         ByRef bInizioDati As Boolean)
        Try
            dttInfo1.Rows(0)("bCorpo") = False
            dttInfo1.Rows(0)("bAllegato") = False
            bInizioDati = False
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Takes the text after "boundary=" (found without regard to case), trims double quotes at both
    ''' ends, and appends it as a new row of the boundary table.
    ''' </summary>
    Public Overridable Sub RiceviEmail_NuovoBoundary(ByVal strMsg As String, _
                                                     ByRef dttBoundary1 As DataTable)
        Dim strBoundary As String

        Try
            If strMsg.ToLower.IndexOf("boundary=") > -1 Then
                ' Handles a quoted-printable value. "=3D" is protected as "~3D", every other "="
                ' is dropped, and "~3D" then becomes "=". For example, boundary=3D"abc=3Ddef="
                ' yields abc=def.
                If strMsg.IndexOf("boundary=3d", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    ' "boundary=3d" and "boundary=3D" have the same length, 11, so the offset is
                    ' right whatever case was matched.
                    strBoundary = strMsg.Substring(strMsg.IndexOf("boundary=3d", StringComparison.CurrentCultureIgnoreCase) + "boundary=3D".Length)
                    strBoundary = strBoundary.Trim(New Char() {ChrW(34)})
                    strBoundary = strBoundary.Replace("=3D", "~3D").Replace("=", "").Replace("~3D", "=")
                Else
                    strBoundary = strMsg.Substring(strMsg.IndexOf("boundary=", StringComparison.CurrentCultureIgnoreCase) + "boundary=".Length)
                    strBoundary = strBoundary.Trim(New Char() {ChrW(34)})
                End If

                dttBoundary1.Rows.Add()
                dttBoundary1.Rows(dttBoundary1.Rows.Count - 1).Item("strBoundary") = strBoundary
            End If
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the lines with the cursor i, not the loop counter. Lines before the first blank line
    ''' of a part are headers; after it they are body or attachment data, and a boundary line closes
    ''' the part. Returns False only for a Nothing array. On an exception it either throws
    ''' NTSException or raises a remote event, depending on GestErrorCallThrow.
    ''' </summary>
    Public Overridable Function RiceviEmail_ElaboraEmail(ByRef dttEmail1 As DataTable, _
                                                         ByRef dttDest1 As DataTable, _
                                                         ByRef dttAllegato1 As DataTable, _
                                                         ByRef dttInfo1 As DataTable, _
                                                         ByRef dttAllegatoTmp1 As DataTable, _
                                                         ByRef dttBoundary1 As DataTable, _
                                                         ByVal strMail() As String, _
                                                         ByRef strRigaInCorso As String, _
                                                         ByRef nAllegato As Integer, _
                                                         ByRef strFileBuilder As StringBuilder, _
                                                         ByRef strTestoBuilder As StringBuilder) As Boolean
        Dim nCount As Integer
        Dim bInizioDati As Boolean
        Dim i As Integer
        Dim strInfo() As String

        bInizioDati = False
        Try
            ' Each call starts from empty tables, so rows from a previous message never mix with
            ' this one.
            SvuotaDb(dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1)
            If strMail Is Nothing Then
                dttEmail1.Clear()
                Return False
            End If

            LiberaMemoria()

            i = 0
            strRigaInCorso = strMail(i)
            i = i + 1
            ' The text returned by RiceviEmail_VerificaRigaSuccessiva for the following index is
            ' joined to the first line before parsing starts.
            strRigaInCorso = strRigaInCorso & RiceviEmail_VerificaRigaSuccessiva(strMail, i)

            ' nCount only caps the number of iterations at the array length; the line actually
            ' read is always strMail(i).
            For nCount = 0 To strMail.Length - 1
                ' A lone "." ends parsing only when the next line is Nothing or blank and the
                ' cursor is within the last 100 entries. For example, with 500 entries the cursor
                ' must be above 400, so a "." earlier in the text is kept as content. A Nothing
                ' current line also ends the loop.
                If strRigaInCorso IsNot Nothing AndAlso Not (strRigaInCorso = "." AndAlso (strMail(i) Is Nothing _
                                                              OrElse NTSCStr(strMail(i)).Trim = "") AndAlso i > strMail.Length - 100) Then
                    ' dAvanzamento rises by one for every line processed, across the whole
                    ' message.
                    dAvanzamento += 1

                    If Not bInizioDati AndAlso strRigaInCorso = "" Then

                        bInizioDati = True
                        If Not CBool(dttInfo1.Rows(0)("bCorpo")) AndAlso _
                                    Not CBool(dttInfo1.Rows(0)("bAllegato")) AndAlso _
                                    NTSCInt(dttInfo1.Rows(0)("lTipoTesto")) = 0 Then
                            ' The first blank line after headers that declared neither body nor
                            ' attachment, with lTipoTesto still 0, makes all the following text
                            ' body of type 1. Any pending strEncodingTmp becomes its encoding.
                            dttInfo1.Rows(0)("bCorpo") = True  ' se per il testo non c'è il termine boundary considero tutto il testo
                            If strEncodingTmp.Trim <> "" Then
                                dttInfo1.Rows(0)("strEncoding") = strEncodingTmp
                                strEncodingTmp = ""
                            End If
                            dttInfo1.Rows(0)("lTipoTesto") = 1  ' se non c'è boundary il tipo del testo è comunque 1
                        End If

                    Else
                        ' Boundaries are tested before anything is appended, so a boundary line is
                        ' never stored as content. Closing a part flushes the current attachment,
                        ' if nAllegato is not -1, and the body text.
                        If CheckBoundary(strRigaInCorso, dttBoundary1) Then ' fine ricezione
                            RiceviEmail_FineRicezioneDati(dttInfo1, bInizioDati)

                            If nAllegato > -1 Then
                                RiceviEmail_ControllaDatiRicevuti(strFileBuilder, dttAllegatoTmp1.Rows(nAllegato), "strFile")
                            End If

                            RiceviEmail_ControllaDatiRicevuti(strTestoBuilder, dttInfo1.Rows(0), "strMsg")

                        Else
                            ' gestione del messaggio
                            If (Not CBool(dttInfo1.Rows(0)("bCorpo")) AndAlso Not CBool(dttInfo1.Rows(0)("bAllegato"))) OrElse _
                                    Not bInizioDati Then

                                ' qui può essere un parametro o un nuovo boundary
                                strInfo = strRigaInCorso.Split(New Char() {":"c}, 2)

                                ' The split is limited to two parts, so only the first colon
                                ' separates name from value. A line with no colon gives one part
                                ' and is treated as a possible boundary= continuation.
                                If strInfo.Length <> 1 Then
                                    ' si tratta di un'informazione (parametro)
                                    TraduciParametro(strInfo, nAllegato, dttInfo1, dttAllegatoTmp1, dttBoundary1, _
                                                     dttEmail1, dttDest1)

                                Else
                                    ' si tratta di un nuovo boundary
                                    RiceviEmail_NuovoBoundary(strInfo(0), dttBoundary1)
                                End If

                            Else
                                If CBool(dttInfo1.Rows(0)("bCorpo")) Then
                                    strTestoBuilder.AppendLine(strRigaInCorso)

                                ElseIf CBool(dttInfo1.Rows(0)("bAllegato")) Then
                                    '-- Dato il caso in cui si abbiano molteplici boundary prima dell'allegatomi sono acquisito questi due casi
                                    If strRigaInCorso.StartsWith("--") AndAlso _
                                                NTSCStr(dttAllegatoTmp1.Rows(dttAllegatoTmp1.Rows.Count - 1)("strTipologia")).ToLower <> "rfc822" Then
                                        ' The GoTo jumps straight to Next and skips the cursor
                                        ' advance below. The same "--" line is therefore read
                                        ' again on the next pass with bInizioDati False, where the
                                        ' boundary or header handling sees it; that pass still
                                        ' uses up one iteration of the cap.
                                        RiceviEmail_FineRicezioneDati(dttInfo1, bInizioDati)

                                        GoTo FineAnalisiRighe
                                    End If
                                    '--(fine commento)------------------------------

                                    If strFileBuilder.Length Mod 10000 = 0 Then
                                        ' Zero is a multiple of 10000, so a collection also runs
                                        ' before the first line of every attachment.
                                        GC.Collect()
                                    End If
                                    strFileBuilder.AppendLine(strRigaInCorso)
                                End If
                            End If
                        End If
                    End If
                Else
                    Exit For
                End If

                strRigaInCorso = strMail(i)
                i = i + 1
                ' Leaving here keeps the strMail(i) reads below inside the array bounds.
                If i >= strMail.Length Then Exit For

                If strRigaInCorso = "." And _
                        (strMail(i) Is Nothing OrElse NTSCStr(strMail(i)).Trim = "") AndAlso i > strMail.Length - 100 Then
                    Exit For
                End If

                ' Continuation text is joined only in the header area and only to a non-blank
                ' line, so a blank line survives to mark the start of data. Comparing a String
                ' with Nothing through <> treats Nothing as "", so an empty next line also skips
                ' the join.
                If Not bInizioDati AndAlso strMail(i) <> Nothing AndAlso strRigaInCorso.Trim <> "" Then
                    strRigaInCorso = strRigaInCorso & RiceviEmail_VerificaRigaSuccessiva(strMail, i)
                End If
FineAnalisiRighe:
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' The RETR command is sent only when NoConnessioneServer returns True, and reading starts only
    ''' when GestioneErrorePOP3 accepts the reply. Lines are collected unchanged, each followed by a
    ''' line break, until a lone "." or the end of the stream. A final "." is then appended, so the
    ''' result always ends with the terminator.
    ''' </summary>
    Public Overridable Function RiceviEmailNoTradotto(ByVal lMsg As Integer, _
                                                      ByRef strEmail As String) As Boolean
        Dim strBuilder As New StringBuilder
        Dim line As String

        Try
            If Not NoConnessioneServer() Then
                Return False
            End If

            swOut.WriteLine("RETR " & lMsg)
            swOut.Flush()

            '-- Riconosce una variazione negli stati della connessione POP3
            If Not GestioneErrorePOP3("") Then
                Return False
            End If

            line = srIn.ReadLine()
            While line IsNot Nothing AndAlso Not line = "."

                strBuilder.AppendLine(line)

                line = srIn.ReadLine()
            End While
            strBuilder.Append(".")

            strEmail = strBuilder.ToString
            Return True
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Function
    ''' <summary>
    ''' Meets the signature of a RemoteCertificateValidationCallback and accepts a certificate only
    ''' when the SSL policy check reported no errors at all.
    ''' </summary>
    Public Overridable Function CertificateValidationCallback(ByVal sender As Object, _
                                                              ByVal certificate As X509Certificate, _
                                                              ByVal chain As X509Chain, _
                                                              ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function
    ''' <summary>
    ''' Passes the call to the seven-argument TraduciParametro with the instance's own info,
    ''' attachment, boundary, email and recipient tables. i is passed on ByRef as the attachment
    ''' index.
    ''' </summary>
    Public Overridable Function TraduciParametro(ByVal strMsg() As String, ByRef i As Integer) As Boolean
        Try
            Return TraduciParametro(strMsg, i, dttInfo, dttAllegatoTmp, dttBoundary, dttEmail, dttDest)
        Catch ex As Exception
            Me.GestioneErroriThread(ex)
        End Try
    End Function

End Class
