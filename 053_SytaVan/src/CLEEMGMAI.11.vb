' Helpers for an IMAP mailbox sync that compares server folders and messages with the mails stored
' in the database. ImapIdEmail selects each server folder, builds a checksum from STATUS counts
' and the last message's INTERNALDATE, and lists message UIDs into dttID through
' ImapIdMail_CercaID. ImapDeleteSetReadMail must run after it: it processes only folders whose
' stored ed_imapchecksum differs from the xx_checksumnew just computed. It then copies read flags
' to stored mails and marks vanished ones for deletion. The commands share the class's swOut/srIn
' streams, the strImapPref tag and strDMFolderSep, and depend on the folder selected by the
' previous command. Also here: a serialized log writer, string truncation, and turning a
' "BNET_POST:" reply mail into a social comment with its attachments.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web
Imports SytaVan.CLN__STD
Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

    '#####################################################
    '#####################################################
    '#####################################################
    'Funzioni e classi ad uso specifico presenti nella DLL 

    Public Overridable Sub ImapSincronizzaCartelle_AggiungiCartelleBusiness(ByVal strDitta As String, ByVal strMailServer As String)

        ' Ensures the three local folders have a row in dttFolder. A missing one is added, and the
        ' positional values must follow dttFolder's column order. An existing one gets xx_sinc =
        ' "S", and AcceptChanges keeps that flag from showing as a pending row change.
        Dim drwCartella() As DataRow = Nothing
        Dim i As Integer = 0

        Try

            ' The outgoing folder is matched by exact name, so only its first match is flagged.
            drwCartella = dttFolder.Select("ed_cartella = 'Posta in uscita'")
            If drwCartella.Length = 0 Then
                dttFolder.Rows.Add(strDitta, strMailServer, "Posta in uscita", "Posta in uscita", "", "", "U", "I", "", "")
            Else
                drwCartella(0).Item("xx_sinc") = "S"
                drwCartella(0).AcceptChanges()
            End If

            ' LIKE with a trailing % matches every row whose name starts with this text, so each
            ' match is flagged in the loop.
            drwCartella = dttFolder.Select("ed_cartella like 'Archivio storico Business%'")
            If drwCartella.Length = 0 Then
                dttFolder.Rows.Add(strDitta, strMailServer, "Archivio storico Business", "Archivio storico Business", "", "", " ", "I", "", "")
            Else
                For i = 0 To drwCartella.Length - 1
                    drwCartella(i).Item("xx_sinc") = "S"
                    drwCartella(i).AcceptChanges()
                Next
            End If

            drwCartella = dttFolder.Select("ed_cartella like 'Bozze Business%'")
            If drwCartella.Length = 0 Then
                dttFolder.Rows.Add(strDitta, strMailServer, "Bozze Business", "Bozze Business", "", "", "B", "I", "", "")
            Else
                For i = 0 To drwCartella.Length - 1
                    drwCartella(i).Item("xx_sinc") = "S"
                    drwCartella(i).AcceptChanges()
                Next
            End If

        Catch excErr As Exception
            ' Errors are handed to GestioneErroriThread, not rethrown, so callers get no signal
            ' that the folder rows were left incomplete.
            GestioneErroriThread(excErr)
        End Try

    End Sub

    '04/10/2018
    Public Overridable Sub ImpaSincronizzaCartelle_ListaCartelle(ByRef strFolder() As String, ByRef strFolterSep As String)

        Dim strListMail As String = ""

        Try

            ' LIST "" "*" asks the server for every mailbox in the hierarchy.
            strListMail = InviaRichiestaRitornaRispostaImap(strImapPref & " LIST " & Chr(34) & Chr(34) & " " & Chr(34) & "*" & Chr(34), swOut, srIn)

            ' A reply not starting with "* List" (any case) or lacking a " OK " status leaves both
            ' outputs empty, and callers must handle strFolder = Nothing.
            If Not (strListMail.StartsWith("* List", StringComparison.CurrentCultureIgnoreCase) AndAlso strListMail.IndexOf(" OK ", StringComparison.CurrentCultureIgnoreCase) > -1) Then
                strFolder = Nothing
                strFolterSep = ""
            Else
                ' Splits on CRLF and on a lone CR. The last element is the tagged OK status line
                ' and is blanked so it is not taken as a folder.
                strFolder = strListMail.Split(New String() {vbCrLf, Chr(13)}, StringSplitOptions.RemoveEmptyEntries)
                strFolder(strFolder.Length - 1) = ""

                Dim nInd As Integer
                Dim nIndSep As Integer

                ' Each pass finds the ")" closing an attribute list, then the next quoted value,
                ' which in a LIST line is the hierarchy delimiter. E.g. `* LIST (\HasNoChildren)
                ' "/" "INBOX"` gives "/" and the loop stops. A quoted value longer than two
                ' characters makes the search resume after its closing quote.
                Do While True
                    nInd = strListMail.IndexOf(")", nIndSep)

                    nInd = strListMail.IndexOf(Chr(34), nInd + 1)
                    nIndSep = strListMail.IndexOf(Chr(34), nInd + 1)

                    strFolterSep = strListMail.Substring(nInd + 1, nIndSep - (nInd + 1))

                    If strFolterSep.Length <= 2 Then Exit Do
                Loop
            End If

        Catch excErr As Exception
            ' Depending on GestErrorCallThrow, the error is either thrown as NTSException or
            ' raised as a remote event.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(excErr, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(excErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    'Function che imposta l'ID della mail
    '12/10/2018
    Public Overridable Function ImapIdEmail(ByRef dttID As DataTable, ByRef dttFolder As DataTable, ByVal strOnlyFolder As String) As Boolean

        Dim strAppo As String = ""
        Dim strStatus As String = ""
        Dim dttIdMail As New DataTable
        Dim nScartate As Integer = 0
        Dim nMailsNew As Integer

        Dim blnAggiornaInfo As Boolean = True

        Try

            ' dttID is rebuilt with four columns. ImapIdMail_CercaID fills them with the UID
            ' number, "folder_UID", the folder name and "S"/"N" for seen.
            dttID = Nothing 'Forzo la reinizializzazione
            dttID = New DataTable
            dttID.Columns.Add("strMsg")
            dttID.Columns.Add("strId")
            dttID.Columns.Add("Folder")
            dttID.Columns.Add("Read") 'Indica se la mail è stata letta (S/N)

            ' Fills dttIdMail with per-folder stored mail counts (column nrec). A failure aborts
            ' the whole scan with False.
            If Not oCldGmai.GetMailsCountFromBus(strDittaInCorso, strDMEmailIndir, strOnlyFolder, dttIdMail) Then Return False

            ' An empty filter string selects every folder row, so strOnlyFolder narrows the scan
            ' only when it is not blank.
            For Each drwFolder As DataRow In dttFolder.Select(IIf(strOnlyFolder.Trim <> "", "ed_cartella = " & CStrSQL(strOnlyFolder), "").ToString)

                ' The three local folders are skipped through the empty branches. Here they are
                ' matched by substring, and ImapDeleteSetReadMail matches them by exact name.
                If NTSCStr(drwFolder.Item("ed_cartella")).IndexOf("Posta in uscita", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                ElseIf NTSCStr(drwFolder.Item("ed_cartella")).IndexOf("Archivio storico Business", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                ElseIf NTSCStr(drwFolder.Item("ed_cartella")).IndexOf("Bozze Business", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                Else
                    ' The discarded count starts again for each folder and accumulates through
                    ' ImapIdMail_CercaID.
                    nScartate = 0
                    ' SELECT is retried with no limit, reconnecting after each exception. Stored
                    ' names use "\" as separator and are converted to the server's separator.
                    Do While True
                        Try
                            strAppo = InviaRichiestaRitornaRispostaImap(strImapPref & " SELECT """ & drwFolder.Item("ed_cartella").ToString.Replace("\", strDMFolderSep) & """", swOut, srIn)
                            Exit Do
                        Catch excErr As Exception
                            Riconnessione(Nothing, Nothing)
                        End Try
                    Loop 'While True
                    ' A NO reply for the SELECT skips the folder without touching its checksum
                    ' columns.
                    If strAppo.StartsWith(strImapPref & " NO ") Then Continue For 'Con immap creato con exchange continua a segnalare che le sottocartelle non sono connesse nella struttura ad albero ma comunque è possibile aprirle

                    Do While True
                        Try
                            ' STATUS asks for message and unseen counts. Here "::" is also turned
                            ' into a literal "\" after the separator conversion.
                            strAppo = InviaRichiestaRitornaRispostaImap(strImapPref & " STATUS " & Chr(34) & drwFolder.Item("ed_cartella").ToString.Replace("\", strDMFolderSep).Replace("::", "\") & Chr(34) & " (messages unseen)", swOut, srIn)
                            Exit Do
                        Catch excErr As Exception
                            Riconnessione(Nothing, Nothing)
                        End Try
                    Loop 'While True
                    If strAppo.Trim = "" Then Continue For

                    ' Stores the new checksum in xx_checksumnew and sets nMailsNew to the server's
                    ' message count.
                    drwFolder.Item("xx_checksumnew") = ImapIdEmail_DeterminaCheckSum(strAppo, nMailsNew)
                    drwFolder.AcceptChanges()

                    'Devo aggiungere anche le scartate
                    If NTSCStr(drwFolder.Item("xx_checksumnew")) = NTSCStr(drwFolder.Item("ed_imapchecksum")) Then
                        ' The folder name is converted back to "\" separators to match how the
                        ' database stores it.
                        Dim dtrIdMail() As DataRow = dttIdMail.Select("em_cartella = " & CStrSQL(drwFolder.Item("ed_cartella")).Replace(strDMFolderSep, "\"))
                        Dim nMailOld As Integer = 0
                        If dtrIdMail.Length > 0 Then nMailOld = NTSCInt(dtrIdMail(0).Item("nrec")) + NTSCInt(drwFolder.Item("xx_scartate"))
                        If nMailOld = nMailsNew Then Continue For
                        drwFolder.Item("ed_imapchecksum") = "daagg"
                    End If

                    If nMailsNew > 0 Then
                        ImapIdMail_CercaID(drwFolder.Item("ed_cartella").ToString, dttID, nScartate)
                    End If

                    ' Saves how many messages were below the date limit, so the next run's count
                    ' comparison adds them back.
                    drwFolder.Item("xx_scartate") = nScartate

                End If
            Next 'Per tutte le cartelle
            dttID.AcceptChanges()

            Return True

        Catch excErr As Exception
            ' After an exception the function ends without a Return and so yields False.
            GestioneErroriThread(excErr)
        End Try

    End Function

    '12/10/2018 - 1            0             16-Apr-2016 16:20:30 ////// 
    ' 19 unseen 232' - 0             16-Apr-2016 16:20:30 ////// 
    Public Overridable Function ImapIdEmail_DeterminaCheckSum(ByVal strMsg As String, ByRef nMails As Integer) As String

        Try

            Dim strSum As String = ""
            Dim mtcNumeri As Match
            Dim nInd As Integer

            nMails = 0

            ' Reads "messages N unseen M" from the STATUS reply, and the checksum starts as "N M".
            mtcNumeri = Regex.Match(strMsg, "messages ([\d]+) unseen ([\d]+)", RegexOptions.IgnoreCase)
            nMails = NTSCInt(mtcNumeri.Groups(1).Value)
            strSum = nMails.ToString & " " & NTSCInt(mtcNumeri.Groups(2).Value)

            ' With messages present, the first line of the FETCH reply for sequence number N (the
            ' last message in the folder SELECTed by the caller) is appended. So an arrival or
            ' deletion that keeps the counts equal can still change the checksum, e.g. "42 3 * 42
            ' FETCH (INTERNALDATE ...)".
            If nMails > 0 Then
                ' * 11 FETCH (FLAGS (\Answered) INTERNALDATE "16-Apr-2016 16:20:32" RFC822.SIZE 3328479 UID 305)

                strMsg = InviaRichiestaRitornaRispostaImap(strImapPref & " FETCH " & nMails.ToString & " INTERNALDATE", swOut, srIn)

                nInd = strMsg.IndexOf(vbCrLf)
                If nInd > -1 Then
                    strMsg = strMsg.Substring(0, nInd).Trim
                End If
                strSum = strSum & " " & strMsg
            End If

            Return strSum

        Catch excErr As Exception
            GestioneErroriThread(excErr)
            ' An error returns "", which never equals a stored non-empty checksum, so the folder
            ' is rescanned.
            Return ""
        End Try
    End Function

    '02/10/2018
    Public Overridable Sub ImapIdMail_CercaID(ByVal strCartella As String, ByRef dttID As DataTable, ByRef lScartate As Integer)

        Dim nInd As Integer
        Dim nIndSpace As Integer
        Dim nIndFine As Integer

        Dim strAppo As String = ""
        Dim strListaCartella() As String = Nothing

        Dim lNumMail As Integer = 0 'Numero della mail sul server
        Dim strAppoId As String = ""
        Dim strSubject As String = ""
        Dim strFrom As String = ""
        Dim strSeen As String = "S"

        Dim nDay As Integer
        Dim dtmAppo As DateTime
        Dim nPosIni As Integer
        Dim nPosFin As Integer
        Dim strAppoData As String

        Try

            ' Fetches UID, flags and arrival date of every message in the currently selected
            ' folder, one "* n FETCH" line per message.
            strAppo = InviaRichiestaRitornaRispostaImap(strImapPref & " FETCH 1:* (UID FLAGS INTERNALDATE)", swOut, srIn)

            '* 48919 FETCH (UID 218922 FLAGS (\Answered) INTERNALDATE "29-Sep-2018 14:56:09")
            '* 48919 FETCH (UID 218922 FLAGS (\Answered \Seen) INTERNALDATE "29-Sep-2018 14:56:09")

            'Scompongo il messaggio in vettore avendo cura di gestire il caso in cui blocco non sia una mail
            strListaCartella = strAppo.Split(New String() {vbCrLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)

            For nInd = 0 To strListaCartella.Length - 1
                nIndSpace = 0
                nIndFine = 0
                ' Only lines starting with "* " begin a message. The pending previous message is
                ' written to dttID first, so a row is added only when the next message starts or
                ' at the end.
                If strListaCartella(nInd).StartsWith("* ") Then
                    If lNumMail <> 0 Then
                        dttID.Rows.Add(lNumMail, strCartella & "_" & strAppoId, strCartella, strSeen)
                        lNumMail = 0
                        strAppoId = ""
                        strSubject = ""
                        strFrom = ""
                        strSeen = "S"
                    End If

                    'Gestione data
                    nDay = strListaCartella(nInd).IndexOf("INTERNALDATE")
                    ' The date sits between the first pair of quotes after INTERNALDATE; nPosFin
                    ' holds the start and nPosIni the end. A parsed date older than dtMinDataEmail
                    ' counts the message as discarded and drops it. An unparsable date keeps the
                    ' message.
                    If nDay >= 0 Then
                        nPosFin = strListaCartella(nInd).IndexOf(Chr(34), nDay) + 1
                        nPosIni = strListaCartella(nInd).IndexOf(Chr(34), nPosFin)
                        strAppoData = strListaCartella(nInd).Substring(nPosFin, nPosIni - nPosFin)
                        If DateTime.TryParse(strAppoData, dtmAppo) Then
                            If dtmAppo < dtMinDataEmail Then
                                lNumMail = 0
                                lScartate += 1
                                Continue For
                            End If
                        End If
                    End If
                    nIndSpace = strListaCartella(nInd).IndexOf("FETCH", StringComparison.CurrentCultureIgnoreCase)

                    ' A message without the \Seen flag is stored as unread ("N"). Otherwise
                    ' strSeen keeps its reset value "S".
                    If strListaCartella(nInd).IndexOf("\seen", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                        strSeen = "N"
                    End If

                    ' Reads the value between "UID " and the next space. E.g. `* 48919 FETCH (UID
                    ' 218922 FLAGS (\Answered) ...` gives "218922", stored as 218922 and
                    ' "INBOX_218922" for folder INBOX.
                    nIndSpace = strListaCartella(nInd).IndexOf("UID ", nIndFine, StringComparison.CurrentCultureIgnoreCase)
                    nIndSpace += 4
                    nIndFine = strListaCartella(nInd).IndexOf(" ", nIndSpace, StringComparison.CurrentCultureIgnoreCase)
                    strAppoId = strListaCartella(nInd).Substring(nIndSpace, nIndFine - nIndSpace).Trim
                    lNumMail = NTSCInt(strAppoId.Split(New Char() {" "c})(0))

                End If

            Next

            ' Writes the last parsed message, which has no following "* " line to trigger the
            ' flush.
            If lNumMail <> 0 Then
                dttID.Rows.Add(lNumMail, strCartella & "_" & strAppoId, strCartella, strSeen)
                lNumMail = 0
                strAppoId = ""
                strSubject = ""
                strFrom = ""
                strSeen = "S"
            End If

        Catch excErr As Exception
            GestioneErroriThread(excErr)
        End Try

    End Sub

    ''' <summary>
    ''' Maps 1 to 12 to English three-letter month abbreviations, as used in IMAP dates. Any other
    ''' number returns "".
    ''' </summary>
    Public Overridable Function MonthToString(ByVal nMonth As Integer) As String

        Try

            Select Case nMonth
                Case 1
                    Return "Jan"
                Case 2
                    Return "Feb"
                Case 3
                    Return "Mar"
                Case 4
                    Return "Apr"
                Case 5
                    Return "May"
                Case 6
                    Return "Jun"
                Case 7
                    Return "Jul"
                Case 8
                    Return "Aug"
                Case 9
                    Return "Sep"
                Case 10
                    Return "Oct"
                Case 11
                    Return "Nov"
                Case 12
                    Return "Dec"
                Case Else
                    Return ""
            End Select

        Catch excErr As Exception
            GestioneErroriThread(excErr)
            Return ""
        End Try

    End Function

    'Function che controlla se una mail è stata cancellata
    Public Overridable Function ImapDeleteSetReadMail(ByRef dttIdEmail As DataTable, ByRef dttFolder As DataTable, ByVal strOnlyFolder As String) As Boolean

        Dim dtrElimina() As DataRow
        Dim dttMailBus As New DataTable

        Try
            Dim nInd As Integer

            Try
                ' xx_canc is a temporary marker for server messages already matched to a stored
                ' mail. It is removed before returning.
                dttIdEmail.Columns.Add("xx_canc")
                dttIdEmail.AcceptChanges()

                Try
                    ' Column lookup by name ignores case, so "strID" finds the "strId" column. A
                    ' failure to set the key, e.g. on duplicate rows, is ignored.
                    dttIdEmail.PrimaryKey = New DataColumn() {dttIdEmail.Columns("strID"), dttIdEmail.Columns("Folder")}
                Catch excErr As Exception
                End Try

                For Each drwFolder As DataRow In dttFolder.Select(IIf(strOnlyFolder.Trim <> "", "ed_cartella = " & CStrSQL(strOnlyFolder), "").ToString)
                    ' The local folders are skipped by exact name. So are folders whose checksum
                    ' did not change in ImapIdEmail, or whose checksum was not forced to "daagg".
                    If NTSCStr(drwFolder.Item("ed_cartella")) = "Posta in uscita" Then
                        Continue For
                    ElseIf NTSCStr(drwFolder.Item("ed_cartella")) = "Archivio storico Business" Then
                        Continue For
                    ElseIf NTSCStr(drwFolder.Item("ed_cartella")) = "Bozze Business" Then
                        Continue For
                    End If
                    If NTSCStr(drwFolder.Item("ed_imapchecksum")) = NTSCStr(drwFolder.Item("xx_checksumnew")) Then Continue For
                    ' Loads the stored mails of this folder, using "\" separators as in the
                    ' database. Any failure from the data layer returns False at once.
                    If Not oCldGmai.GetBusMailFromFolder(drwFolder.Item("codditt").ToString, drwFolder.Item("ed_mailserver").ToString, NTSCStr(drwFolder.Item("ed_cartella")).Replace(strDMFolderSep, "\"), dttMailBus) Then Return False
                    For nInd = 0 To dttMailBus.Rows.Count - 1
                        ' Looks up the stored mail among the server's messages by the "folder_UID"
                        ' id and the folder name.
                        dtrElimina = dttIdEmail.Select("strID = " & CStrSQL(dttMailBus.Rows(nInd).Item("em_idmsgserver").ToString) & _
                                                       " AND Folder = " & CStrSQL(drwFolder.Item("ed_cartella").ToString))
                        If dtrElimina.Length > 0 Then
                            ' A found mail gets the server's read flag copied to the database when
                            ' they differ. It is then marked so it is dropped from dttIdEmail.
                            If dtrElimina(0).Item("Read").ToString.ToUpper <> dttMailBus.Rows(nInd).Item("em_letta").ToString.ToUpper Then
                                If Not oCldGmai.AggMailReadStatus(dttMailBus.Rows(nInd).Item("codditt").ToString, drwFolder.Item("ed_mailserver").ToString, NTSCInt(dttMailBus.Rows(nInd).Item("em_id")), dtrElimina(0).Item("Read").ToString) Then Return False
                            End If
                            dtrElimina(0).Item("xx_canc") = 1
                        Else
                            ' A stored mail no longer on the server is flagged for deletion in the
                            ' database.
                            If Not oCldGmai.ImpostaEmailDaEliminare(dttMailBus.Rows(nInd).Item("codditt").ToString, drwFolder.Item("ed_mailserver").ToString, NTSCInt(dttMailBus.Rows(nInd).Item("em_id"))) Then Return False
                        End If
                    Next
                    dttIdEmail.AcceptChanges()
                Next 'Per tutte le cartelle

                ' Deleting the matched rows leaves dttIdEmail with the server messages that have
                ' no stored counterpart, plus all rows of skipped folders. The column and key are
                ' removed so the table has the shape ImapIdEmail built.
                Dim drwCancella() As DataRow = dttIdEmail.Select("xx_canc = 1")
                For i As Integer = 0 To drwCancella.Length - 1
                    drwCancella(i).Delete()
                Next
                dttIdEmail.Columns.Remove("xx_canc")

                dttIdEmail.AcceptChanges()
                dttIdEmail.PrimaryKey = Nothing

                Return True

            Catch excErr As Exception
                GestioneErroriThread(excErr)
            End Try

        Finally
            ' dttMailBus is cleared on every exit, including the early Return False paths.
            dttMailBus.Clear()
        End Try

    End Function

    'Funzione che scrive il log del social renderlo immune da errori di scrittura concorrente
    Private Shared ReadOnly oMailLogWriteLock As New Object

    Public Overridable Sub MailLogWrite(ByVal strWrite As String)
        Dim lConta As Integer = 0
        SyncLock oMailLogWriteLock
        Try
            ' Logging is off unless bLogClientServer is set. The Finally still resets bLockLog on
            ' this early return.
            If bLogClientServer = False Then Return
            Do While bLockLog
                System.Threading.Thread.Sleep(1)
            Loop

            bLockLog = True
            Do While True
                Try
                    ' Any text containing "LOGIN" is replaced whole, so an IMAP LOGIN command line
                    ' never reaches the log file.
                    If strWrite.Contains("LOGIN") = True Then
                        strWrite = " **** LOGIN DATA REMOVED FROM LOG **** "
                    End If
                    LogWrite(Now.ToString & " - " & strWrite, False)
                    Exit Do
                Catch excErr As Exception
                    ' Only this specific I/O race error is retried, up to 51 attempts 10 ms apart.
                    ' Any other error, or exhausting the retries, is passed to
                    ' GestioneErroriThread.
                    If excErr.ToString.Contains("Probable I/O race condition detected while copying memory") Then
                        lConta += 1
                        If lConta > 50 Then Throw excErr
                        Thread.Sleep(10)
                        Continue Do
                    End If
                    Throw excErr
                End Try
            Loop
        Catch excErr As Exception
            GestioneErroriThread(excErr)
        Finally
            bLockLog = False
        End Try
        End SyncLock

    End Sub

    ''' <summary>
    ''' Cuts strText to at most lLen characters, e.g. ("abcdef", 4) gives "abcd". A negative lLen or
    ''' a null text raises inside the Try and yields "".
    ''' </summary>
    Public Overridable Function MaxStringLen(ByVal strText As String, ByVal lLen As Integer) As String
        Try
            If strText.Length > lLen Then
                strText = strText.Substring(0, lLen)
            End If
            Return strText
        Catch excErr As Exception
            GestioneErroriThread(excErr)
            Return ""
        End Try
    End Function

    'Funzione che scansiona il testo della mail in entrata e lancia i comandi di social eventualmente trovati sotto forma di keyword come BNET_POST, BNET_CHAT, BNET_POST_FILE ecc.
    Public Overridable Function ApplicaComandiSocial(ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttAllegato1 As DataTable) As Boolean
        ' Saved so the Finally can restore the application user name, which is switched to the
        ' social nickname while the comment is created.
        Dim strActualUser As String = oApp.User.Nome
        Try
            Dim idx As Integer
            Dim comma As Integer
            Dim nPost As Integer
            Dim strBodyText As String
            Dim strUserNick As String = ""
            ' Only the first mail row is read. A sender not recognized as a social user, or a
            ' folder name without "inbox" or "posta in arrivo", returns True: nothing to do, not a
            ' failure.
            If oCldGmai.VerificaUtenteSocialDaEmail(NTSCStr(dttEmail1.Rows(0).Item("em_mitt")).Trim, strUserNick) = False Then
                Return True
            End If
            If (NTSCStr(dttEmail1.Rows(0).Item("em_cartella")).ToLower.Contains("inbox") Or NTSCStr(dttEmail1.Rows(0).Item("em_cartella")).ToLower.Contains("posta in arrivo")) = False Then
                Return True
            End If
            strBodyText = NTSCStr(dttEmail1.Rows(0).Item("em_testomsg"))
            ' The command has the form "BNET_POST:<id>;", e.g. "BNET_POST:123;" gives comment id
            ' 123. Without the ";" nothing is done.
            nPost = strBodyText.IndexOf("BNET_POST:")
            If nPost > -1 Then
                nPost = nPost + "BNET_POST:".Length
                comma = strBodyText.IndexOf(";", nPost)
                If comma > -1 Then

                    'Inizio a catturare il numero del commento
                    Dim nHtmlPos As Integer
                    Dim nSubPosHtml As Integer

                    Dim nCommentID As Integer
                    nCommentID = NTSCInt(strBodyText.Substring(nPost, comma - nPost))

                    ' The reply text ends at the notification marker, or else at the first "<hr".
                    ' With neither, the mail is not treated as a comment.
                    idx = strBodyText.IndexOf("START BUSINESS FOR PEOPLE NOTIFY")

                    If idx < 0 Then idx = strBodyText.ToLower.IndexOf("<hr")

                    If idx < 0 Then Return True

                    strBodyText = strBodyText.Substring(0, idx).Trim

                    ' Drops everything from the last "mailto:" on, then from the last "<br><br>".
                    ' If there is none, it drops from the last "<br>", which cuts off the trailing
                    ' signature or quote line.
                    nHtmlPos = strBodyText.LastIndexOf("mailto:")
                    If nHtmlPos > -1 Then strBodyText = strBodyText.Remove(nHtmlPos)

                    nHtmlPos = strBodyText.LastIndexOf("<br><br>")
                    If nHtmlPos > -1 Then
                        strBodyText = strBodyText.Remove(nHtmlPos)
                    ElseIf nHtmlPos = -1 Then
                        nHtmlPos = strBodyText.LastIndexOf("<br>")
                        If nHtmlPos > -1 Then strBodyText = strBodyText.Remove(nHtmlPos)
                    End If

                    ' Line breaks are added after br, div and p tags so the text keeps its lines
                    ' once the tags are stripped.
                    strBodyText = strBodyText.Replace("<br>", "<br>" & vbCrLf)
                    strBodyText = strBodyText.Replace("<br/>", "<br/>" & vbCrLf)
                    strBodyText = strBodyText.Replace("<br />", "<br />" & vbCrLf)
                    strBodyText = strBodyText.Replace("</div>", "</div>" & vbCrLf)
                    strBodyText = strBodyText.Replace("</p>", "</p>" & vbCrLf)

                    nSubPosHtml = strBodyText.ToLower.IndexOf("<body")
                    If nSubPosHtml >= 0 Then
                        strBodyText = strBodyText.Substring(nSubPosHtml) 'Elimino la testata fino alla tag body
                    End If

                    ' Without Singleline, "." does not cross line breaks, so a tag split over
                    ' lines survives this step. EliminaTagHtmlRimasti is applied later.
                    strBodyText = Regex.Replace(strBodyText, "<.*?>", "") 'Elimino TUTTI i tag HTML! Il test del commento deve essere SENZA HTML

                    Dim arBytes As Byte()
                    Try
                        ' Re-reads the text's default-encoding bytes as the mail's declared
                        ' charset. An unknown or empty charset raises, and the text is left
                        ' unchanged.
                        arBytes = Encoding.Convert(Encoding.GetEncoding(NTSCStr(dttInfo1.Rows(0).Item("strCharset"))), _
                                                    Encoding.Default, _
                                                    Encoding.Default.GetBytes(strBodyText.ToCharArray))
                        strBodyText = New String(Encoding.Default.GetChars(arBytes))
                    Catch excErr As Exception
                    End Try

                    strBodyText = HttpUtility.HtmlDecode(strBodyText)

                    If strBodyText.Trim = "" Then
                        Return True
                    End If

                    EliminaTagHtmlRimasti(strBodyText)

                    ' The comment and its files are created under the sender's nickname. The
                    ' Finally restores the real user on every exit path.
                    oApp.User.Nome = strUserNick

                    If Not CreaCommento(nCommentID, strBodyText, strUserNick) Then Return False

                    ' Only attachments with an empty ema_cid (not inline images) are added, from
                    ' the path ema_folder\ema_riga. The first failure returns False.
                    For idx = 0 To dttAllegato1.Rows.Count - 1
                        If NTSCStr(dttAllegato1.Rows(idx).Item("ema_cid")).Trim = "" Then
                            If Not AggiungiFile(nCommentID, NTSCStr(dttAllegato1.Rows(idx).Item("ema_folder")) & "\" & NTSCStr(dttAllegato1.Rows(idx).Item("ema_riga")), NTSCStr(dttAllegato1.Rows(idx).Item("ema_nomf")), strUserNick) Then Return False
                        End If
                    Next
                    Return True
                End If
            End If
            Return True
        Catch excErr As Exception
            ' An exception yields False, since the function ends without a Return.
            GestioneErroriThread(excErr)
        Finally
            oApp.User.Nome = strActualUser
        End Try
    End Function

End Class
