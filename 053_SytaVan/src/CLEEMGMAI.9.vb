' Applies inbound mail rules to one downloaded message, splits raw message text into lines,
' reports the last download date, and downloads a single message by identifier on a background
' thread. ApplicaRegole hands the message tables and the class-level dttRegole to VerificaRegole.
' VerificaRegole tests each rule row against the sender, recipients or subject and calls
' EseguiRegola on every match. EseguiRegola acts only on "SPO": it parses the rule value, asks
' oCldGmai.VerificaCartella for the folder, and rewrites folder, mail server and company on the
' first email row and in strDittaInCorso. ScaricaId sets the busy flags and starts
' ThreadScaricaID, whose Finally clears them again after it connects, fetches over IMAP or POP3
' and disconnects.
Imports System.Text
Imports System.IO
Imports System.Threading
Imports System.Reflection
Imports SytaVan.CLN__STD

Partial Public Class CLEEMGMAI

    Inherits CLE__BASN

#Region "Routine gestione rimozione allegati bloccati"

#End Region

#Region "Routine Messa Al Cestino Imap"

#End Region

#Region "Regole"

    ''' <summary>
    ''' The base version does no work and returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function ApplicaRegole() As Boolean

        Try

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

    ''' <summary>
    ''' Matching rules may change the ByRef tables' first email row in place. The result is False
    ''' only when an exception is caught and passed to GestioneErroriThread.
    ''' </summary>
    Public Overridable Function ApplicaRegole(ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttAllegato1 As DataTable) As Boolean

        Dim myStackTrace As ArrayList
        Dim Result As Object

        Try

            Result = Nothing
            ' The four tables go in this order so the custom function can replace them; the
            ' indices read back just below must match it.
            myStackTrace = New ArrayList(New Object() {dttEmail1, dttDest1, dttInfo1, dttAllegato1})
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod, myStackTrace, Result) = True Then
                dttEmail1 = myStackTrace(0)
                dttDest1 = myStackTrace(1)
                dttInfo1 = myStackTrace(2)
                dttAllegato1 = myStackTrace(3)
                Return CType(Result, Boolean)
            End If

            ' dttRegole here is the class-level rules table, not a parameter of this method.
            VerificaRegole(dttRegole, dttEmail1, dttDest1, dttInfo1, dttAllegato1)

            ' True is returned whatever VerificaRegole reports.
            ApplicaRegole = True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

    ''' <summary>
    ''' The base version does no work and returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function VerificaRegole(ByVal dttRegole As DataTable) As Boolean

        Try

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

    ''' <summary>
    ''' Rules run in table row order and every matching rule runs its action. When several "SPO"
    ''' rules match, the folder and company written by the last one are what remain on the email
    ''' row.
    ''' </summary>
    Public Overridable Function VerificaRegole(ByVal dttRegole As DataTable, ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttAllegato1 As DataTable) As Boolean

        Dim ris() As DataRow
        Dim strValCond() As String
        Dim strWhrCond As String
        Dim i As Integer, x As Integer, k As Integer, j As Integer, y As Integer

        Dim myStackTrace As ArrayList
        Dim Result As Object

        Try

            Result = Nothing
            ' dttRegole is passed ByVal, so it sits at index 0 but is not copied back; the email
            ' tables are therefore read back from indices 1 to 4.
            myStackTrace = New ArrayList(New Object() {dttRegole, dttEmail1, dttDest1, dttInfo1, dttAllegato1})
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod, myStackTrace, Result) = True Then
                dttEmail1 = myStackTrace(1)
                dttDest1 = myStackTrace(2)
                dttInfo1 = myStackTrace(3)
                dttAllegato1 = myStackTrace(4)
                Return CType(Result, Boolean)
            End If

            'GESTIONE SOCIAL NETWORK
            strWhrCond = ""
            ' Only the first email row is examined. An email table with no rows makes Rows(0)
            ' throw, and the method then returns False through the catch.
            If Me.strEmailSocial = NTSCStr(dttEmail1.Rows(0).Item("em_mailserver")) Then
                Call ApplicaComandiSocial(dttEmail1, dttDest1, dttInfo1, dttAllegato1)
            End If
            'GESTIONE SOCIAL NETWORK

            'Verifico se Ŕ abilitata la gestione delle regole
            If dttRegole.Columns.Count = 0 Then Return True

            For i = 0 To dttRegole.Rows.Count - 1

                ' The filter is rebuilt for each rule, so conditions never carry over from the
                ' previous rule.
                strWhrCond = ""

                Select Case NTSCStr(dttRegole.Rows(i).Item("cond"))

                    Case "DOM" 'Domini

                        ' valcond holds a semicolon list. Example: "a.it;@b.it" builds " OR
                        ' em_mitt LIKE '%@a.it' OR em_mitt LIKE '%@b.it'", and Substring(4) drops
                        ' the leading " OR ". Any "@" in an entry is removed and quotes are
                        ' doubled.
                        strValCond = NTSCStr(dttRegole.Rows(i).Item("valcond")).Split(";")
                        For k = 0 To strValCond.Length - 1
                            If strValCond(k).Trim <> "" Then
                                strWhrCond &= " OR em_mitt LIKE '%@" & strValCond(k).Replace("@", "").Replace("'", "''") & "'"
                            End If
                        Next k
                        ' When every entry is blank, no filter is built and the rule is skipped.
                        ' Substring(4) on an empty string would throw.
                        If strWhrCond.Trim <> "" Then
                            ris = dttEmail1.Select(strWhrCond.Substring(4))
                            If ris.Length <> 0 Then
                                Call EseguiRegola(NTSCStr(dttRegole.Rows(i).Item("azione")), NTSCStr(dttRegole.Rows(i).Item("valazione")), dttEmail1, dttDest1, dttInfo1, dttAllegato1)
                            End If
                        End If

                    Case "IND" 'Indirizzi

                        strValCond = NTSCStr(dttRegole.Rows(i).Item("valcond")).Split(";")
                        For j = 0 To strValCond.Length - 1
                            If strValCond(j).Trim <> "" Then
                                ' Each entry is compared for exact equality with the sender. Only
                                ' the blank test trims it, so spaces around a semicolon stay part
                                ' of the quoted address.
                                strWhrCond &= " OR em_mitt = " & CStrSQL(strValCond(j))
                            End If
                        Next j
                        If strWhrCond.Trim <> "" Then
                            ris = dttEmail1.Select(strWhrCond.Substring(4))
                            If ris.Length <> 0 Then
                                Call EseguiRegola(NTSCStr(dttRegole.Rows(i).Item("azione")), NTSCStr(dttRegole.Rows(i).Item("valazione")), dttEmail1, dttDest1, dttInfo1, dttAllegato1)
                            End If
                        End If

                    Case "INC" 'Indirizzi in Copia

                        strValCond = NTSCStr(dttRegole.Rows(i).Item("valcond")).Split(";")
                        For k = 0 To strValCond.Length - 1
                            If strValCond(k).Trim <> "" Then
                                strWhrCond &= " OR emd_dest = " & CStrSQL(strValCond(k))
                            End If
                        Next k
                        If strWhrCond.Trim <> "" Then
                            ' The OR terms are wrapped in parentheses so that the recipient type
                            ' test applies to every address. Only recipient rows of type 'C'
                            ' count.
                            ris = dttDest1.Select("(" & strWhrCond.Substring(4) & ") AND emd_tipodes = 'C'")
                            If ris.Length <> 0 Then
                                Call EseguiRegola(NTSCStr(dttRegole.Rows(i).Item("azione")), NTSCStr(dttRegole.Rows(i).Item("valazione")), dttEmail1, dttDest1, dttInfo1, dttAllegato1)
                            End If
                        End If

                    Case "INA" 'Indirizzi in Ccn - Cco

                        strValCond = NTSCStr(dttRegole.Rows(i).Item("valcond")).Split(";")
                        For x = 0 To strValCond.Length - 1
                            If strValCond(x).Trim <> "" Then
                                strWhrCond &= " OR emd_dest = " & CStrSQL(strValCond(x))
                            End If
                        Next x
                        If strWhrCond.Trim <> "" Then
                            ' The same address test as above, restricted to recipient rows whose
                            ' emd_tipodes is 'T'.
                            ris = dttDest1.Select("(" & strWhrCond.Substring(4) & ") AND emd_tipodes = 'T'")
                            If ris.Length <> 0 Then
                                Call EseguiRegola(NTSCStr(dttRegole.Rows(i).Item("azione")), NTSCStr(dttRegole.Rows(i).Item("valazione")), dttEmail1, dttDest1, dttInfo1, dttAllegato1)
                            End If
                        End If

                    Case "TOG" 'Testo dell'oggetto

                        ' valcond is not split here. The whole text, with quotes doubled, is
                        ' searched as a substring of the subject.
                        ris = dttEmail1.Select("em_oggetto LIKE '%" & NTSCStr(dttRegole.Rows(i).Item("valcond")).Replace("'", "''") & "%'")
                        If ris.Length <> 0 Then
                            Call EseguiRegola(NTSCStr(dttRegole.Rows(i).Item("azione")), NTSCStr(dttRegole.Rows(i).Item("valazione")), dttEmail1, dttDest1, dttInfo1, dttAllegato1)
                        End If

                    ' Unknown condition codes are ignored.
                    Case Else

                End Select

            Next i

            Return True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

    ''' <summary>
    ''' The base version does no work and returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function EseguiRegola(ByVal strAzione As String, ByVal strValore As String) As Boolean

        Try

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

    ''' <summary>
    ''' Only action "SPO" changes anything; other codes return True. The value is parsed as "Dest
    ''' (A:F1 - B:S1)": "(" at 5, ":" at 7, " - " at 10, so strCartella = Substring(8, 2) = "F1".
    ''' The next ":" is at 14 and ")" at 17, so the server = "S1" and the destination = Substring(0,
    ''' 4) = "Dest". Without " - ", the text up to ")" is taken instead and the email's own server
    ''' is used.
    ''' </summary>
    Public Overridable Function EseguiRegola(ByVal strAzione As String, ByVal strValore As String, ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttAllegato1 As DataTable) As Boolean

        Dim recTmp As New DataTable
        Dim lCount As Integer
        Dim lCount2 As Integer
        Dim strCartella As String = ""
        Dim strDitt As String
        Dim strMailServer As String = ""
        strDitt = ""

        Try

            Select Case strAzione

                Case "SPO"

                    'Se l'email Ŕ mappata su documento, ODV, contatto, contratto o evento
                    If CLN__STD.NTSCInt(dttEmail1.Rows(0).Item("em_numord")) <> 0 _
                        Or CLN__STD.NTSCInt(dttEmail1.Rows(0).Item("em_codoppo")) <> 0 _
                        Or CLN__STD.NTSCInt(dttEmail1.Rows(0).Item("em_codcrac")) <> 0 _
                        Or CLN__STD.NTSCInt(dttEmail1.Rows(0).Item("em_numcontr")) <> 0 _
                        Or CLN__STD.NTSCInt(dttEmail1.Rows(0).Item("em_codchia")) <> 0 _
Then
                        ' strDitt is filled only when the email is linked by any of the five
                        ' numeric keys. Otherwise it stays empty and the company mismatch exit
                        ' below can never fire.
                        strDitt = CLN__STD.NTSCStr(dttEmail1.Rows(0).Item("codditt"))
                    End If

                    ' If there is no "(" or ":", strCartella and strMailServer stay empty and the
                    ' whole value goes to VerificaCartella as the destination.
                    lCount = strValore.IndexOf("(")

                    If lCount <> -1 Then

                        lCount = strValore.IndexOf(":", lCount)

                        If lCount <> -1 Then

                            lCount2 = strValore.IndexOf(" - ", lCount)
                            If lCount2 <> -1 Then

                                strCartella = strValore.Substring(lCount + 1, lCount2 - lCount - 1)

                                'Se strDittaInCorso risulta essere vuota Ŕ mappata la ditta dell'allegato (la metto in ditta in corso)...
                                'oppure se strDittaInCorso non Ŕ vuota e diverso da strDittaMapp vuol dire che stble_email_dest, stble_email_info e stble_email_allegati ha una
                                'ditta diversa da quella che ho in testata Ŕ inutile che vada a cercare la cartella sono sicuro che non la trovo quindi esco e salto il rec
                                If strDitt <> "" And strDitt <> strCartella Then

                                    ' The text after the first colon is compared with the email's
                                    ' company. A mismatch leaves the email untouched and still
                                    ' reports success.
                                    Return True

                                Else

                                    ' The "- 1" drops the single character before "(". A "(" at
                                    ' position 0 gives a negative length, and the catch then
                                    ' returns False.
                                    Dim strDestinazione As String = strValore.Substring(0, strValore.IndexOf("(") - 1)
                                    lCount = lCount2 + 3
                                    lCount = strValore.IndexOf(":", lCount)
                                    If lCount <> -1 Then
                                        lCount2 = strValore.IndexOf(")", lCount)
                                        If lCount2 <> -1 Then
                                            strMailServer = strValore.Substring(lCount + 1, lCount2 - lCount - 1)
                                            ' The destination replaces strValore only when the
                                            ' server part parsed completely. Otherwise
                                            ' strMailServer stays empty and the full text is
                                            ' passed on.
                                            strValore = strDestinazione
                                        End If
                                    End If

                                End If

                            Else

                                ' Without " - ", the segment up to ")" is the folder/company, and
                                ' the server is taken from the email's current em_mailserver.
                                lCount2 = strValore.IndexOf(")", lCount)
                                If lCount2 <> -1 Then

                                    strCartella = strValore.Substring(lCount + 1, lCount2 - lCount - 1)
                                    strMailServer = CLN__STD.NTSCStr(dttEmail1.Rows(0).Item("em_mailserver"))
                                    strValore = strValore.Substring(0, strValore.IndexOf("(") - 1)

                                    'Se strDittaInCorso risulta essere vuota Ŕ mappata la ditta dell'allegato (la metto in ditta in corso)...
                                    'oppure se strDittaInCorso non Ŕ vuota e diverso da strDittaMapp vuol dire che stble_email_dest, stble_email_info e stble_email_allegati ha una
                                    'ditta diversa da quella che ho in testata Ŕ inutile che vada a cercare la cartella sono sicuro che non la trovo quindi esco e salto il rec
                                    If strDitt <> "" And strDitt <> strCartella Then

                                        ' Same company mismatch exit as in the form with a server.
                                        Return True

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' VerificaCartella fills recTmp. If it reports failure, the rule fails and the
                    ' loop in VerificaRegole goes on to the next rule.
                    If Not oCldGmai.VerificaCartella(strCartella, strMailServer, strValore, recTmp) Then Return False

                    ' The row count is used as a Boolean, so any non-zero count is true. Only the
                    ' first row found is applied.
                    If recTmp.Rows.Count Then

                        'Leggo la cartella e il maiserver della regola
                        dttEmail1.Rows(0).Item("em_cartella") = recTmp.Rows(0).Item("ed_cartella")
                        ' The server recorded on the email is the one parsed from the rule, or the
                        ' email's own server; it may be empty if parsing stopped early.
                        dttEmail1.Rows(0).Item("em_mailserver") = strMailServer

                        'salvo la ditta che ho trovato nella cartella
                        strDittaInCorso = CLN__STD.NTSCStr(recTmp.Rows(0).Item("codditt"))
                        dttEmail1.Rows(0).Item("codditt") = strDittaInCorso

                    End If

            End Select

            ' Reached for non-"SPO" actions, for "SPO" with no folder found, and after a
            ' successful update.
            Return True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

#End Region

#Region "Split Email"

    ''' <summary>
    ''' Works in place on the caller's attachment table, since only the reference is passed ByVal.
    ''' For each non-blank strCid, the angle brackets are removed and the rest is looked up in the
    ''' body as a plain substring. Example: "&lt;img1@x&gt;" is kept when "img1@x" appears anywhere
    ''' in the body, otherwise strCid is blanked. A substring match means an id can also be found
    ''' inside a longer one. Returns True unless an exception occurs.
    ''' </summary>
    Public Overridable Function CheckCidInCorpo(ByVal dttAllegatoTmp1 As DataTable, ByVal strCorpo As String) As Boolean

        Try

            Dim x As Integer
            For x = 0 To dttAllegatoTmp1.Rows.Count - 1

                'Se l'allegato Ŕ embedded nel body...lo lascio
                'Se l'allegato non Ŕ embedded nel body...lo tolgo dal body
                'Non Ŕ detto che se nel CID non e' presente a titolo di esempio <AMD_1/01/2013@1_0_0.0, non potrebbe esserci nel body
                'Es. AMD_01 OK ma AMD_1 anche? E AMD_09 comprende AMD_9?
                If NTSCStr(dttAllegatoTmp1.Rows(x).Item("strCid")).Trim <> "" _
                    AndAlso strCorpo.IndexOf(NTSCStr(dttAllegatoTmp1.Rows(x).Item("strCid")).Replace("<", "").Replace(">", "")) = -1 _
                    Then
                    dttAllegatoTmp1.Rows(x).Item("strCid") = ""
                End If
            Next x

            Return True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

    ''' <summary>
    ''' Text over 10,000,000 characters goes through a temporary file and is read with ReadLine,
    ''' which also breaks on a bare LF. Smaller text is split only on CRLF or CR, with CRLF listed
    ''' first so it counts as one break. On the large path the array has 2,000,001 slots and is not
    ''' trimmed: unused slots stay Nothing, and more lines than that throw, which returns False
    ''' through the catch.
    ''' </summary>
    Public Overridable Function SplitEmail(ByVal sbTestEmail As Text.StringBuilder, ByRef strMail() As String) As Boolean

        Try

            If sbTestEmail.Length > 10000000 Then

                ' The temporary file name is built from the current millisecond, second, minute
                ' and hour in the application's AscDir folder. The file is deleted after reading.
                Dim strPathFileEmail As String = oApp.AscDir & "\email_tmp" & Now.Millisecond & Now.Second & Now.Minute & Now.Hour & ".txt"
                Dim fFile As New StreamWriter(strPathFileEmail, False)
                fFile.Write(sbTestEmail.ToString)
                fFile.Close()
                ' This clears only the local ByVal reference; the caller's StringBuilder is
                ' unaffected.
                sbTestEmail = Nothing

                Dim swIn As New StreamReader(strPathFileEmail)

                ReDim strMail(2000000)

                Dim ind As Integer = 0

                Do While Not swIn.EndOfStream
                    strMail(ind) = swIn.ReadLine
                    ind += 1
                Loop

                swIn.Close()
                File.Delete(strPathFileEmail)

            Else
                strMail = sbTestEmail.ToString.Split(New String() {vbCrLf, vbCr}, StringSplitOptions.None)
            End If

            sbTestEmail = Nothing

            LiberaMemoria()

            Return True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

#End Region

#Region "Form Impostazioni"

    ''' <summary>
    ''' Returns False only if oCldGmai.CercaUltAgg fails or an exception is caught. No rows yields
    ''' an empty strInfo; otherwise strInfo is a translated label followed by em_ultaggmail of the
    ''' first row.
    ''' </summary>
    Public Overridable Function CercaUltAgg(ByVal strEmail As String, ByRef strInfo As String) As Boolean

        Dim dttAdd_Rem As New DataTable

        Try

            If Not oCldGmai.CercaUltAgg(strEmail, dttAdd_Rem) Then Return False

            If dttAdd_Rem.Rows.Count Then
                'Leggo l'ultima email scaricata
                strInfo = oApp.Tr(Me, 128911096255392500, "Data ultima e-mail scaricata: ") & NTSCStr(dttAdd_Rem.Rows(0).Item("em_ultaggmail"))
            Else
                strInfo = ""
            End If

            Return True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Function

#End Region

#Region "Scarica ID parziale"

    ''' <summary>
    ''' bInElaborazione is set before anything else and is cleared here only on an exception. On a
    ''' normal start, ThreadScaricaID's Finally clears it together with bInThread.
    ''' </summary>
    Public Overridable Sub ScaricaId(ByVal strIndirizzo As String, ByVal strId As String, ByVal bNoElabora As Boolean)

        Dim thrScaricaID As Thread

        Try

            bInElaborazione = True

            ' The minutes setting is made positive with Math.Abs, and any failure reading it falls
            ' back to 10.
            strRicontrollaEmailScaricate = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "RicontrollaEmailScaricate", "0", " ", "0")
            Try
                nRicontrollareEmailScaricateMinuti = Math.Abs(NTSCInt(oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "RicontrollaEmailScaricateMinuti", "10", " ", "10")))
            Catch ex As Exception
                nRicontrollareEmailScaricateMinuti = 10
            End Try

            thrScaricaID = New Thread(AddressOf ThreadScaricaID)
            bInThread = True
            ' The three values are joined with "|" and the Boolean becomes "True" or "False". An
            ' address or id containing "|" therefore fails the three-part check in
            ' ThreadScaricaID.
            thrScaricaID.Start(strIndirizzo & "|" & strId & "|" & bNoElabora)

        Catch ex As Exception
            GestioneErroriThread(ex)
            bInElaborazione = False
        End Try

    End Sub

#End Region

#Region "Scarica ID parziale"

    ''' <summary>
    ''' Runs on its own thread. Every exit path, including the early Returns, passes through the
    ''' outer Finally, which clears the busy flags, raises the count event in batch mode and calls
    ''' LogStop.
    ''' </summary>
    Public Overridable Sub ThreadScaricaID(ByVal oParameter As Object)

        'Parziale
        Dim dttAddresses As New DataTable
        Dim strMailDaScaricare As String
        Dim strId As String
        Dim bNoElabora As Boolean
        'Parziale

        Try

            bInThreadScaricaID = True

            'Parziale
            Dim strParam() As String = NTSCStr(oParameter).Split("|")

            ' A wrong part count queues a message and returns; the Finally still resets the flags.
            If strParam.Length <> 3 Then
                strErrorMsgBox.Add(oApp.Tr(Me, 129078544128281250, "Parametri passati in mariera errata alla 'ThreadScaricaID'"))
                Return
            End If

            strMailDaScaricare = strParam(0)
            strId = strParam(1).Trim
            ' The "True"/"False" text is converted back to Boolean by implicit conversion.
            bNoElabora = strParam(2)

            ' The counters are reset before listing the address, so the batch event reports only
            ' this run.
            lParziale = 0
            lTotEmail = 0
            ' Only the first address row is used. An empty result makes Rows(0) throw inside the
            ' inner Try, and Disconnessione still runs.
            If Not oCldGmai.ListaIndirizzi(strMailDaScaricare, dttAddresses) Then Return

            Try

                With dttAddresses.Rows(0)

                    ' The company is resolved from the account address before connecting and is
                    ' kept in the shared strDittaInCorso.
                    strDittaInCorso = ThreadScarica_TrovaDitta(NTSCStr(.Item("em_email")))
                    strStatus = oApp.Tr(Me, 128971355224218750, "Connessione all'indirizzo e-mail |" & NTSCStr(.Item("em_email")) & "|")

                    'Connect 
                    ThreadScarica_CaricaImpostazioni(dttAddresses.Rows(0))

                    ' The final argument is true when the account's IMAP setting is "S". On
                    ' failure the message includes strLastError, and nMailIndownload is set to 0.
                    If Not Connessione(NTSCStr(.Item("em_nomeserv")), _
NTSCInt(.Item("em_portaserv")), strDMUser, _
NTSCStr(.Item("em_pwdmail")), bDMIntSec, bDMPwdSecure, False, _
swOut, srIn, strDMUseImap = "S") Then
                        strErrorMsgBox.Add(oApp.Tr(Me, 129078556686718750, "Connessione non riuscita a |" & NTSCStr(.Item("em_email")) & "|" & vbCrLf & "(|" & strLastError & "|)"))
                        nMailIndownload = 0
                        Return
                    End If

                    strStatus = oApp.Tr(Me, 129078556847968750, "Connessione riuscita a '|" & NTSCStr(.Item("em_email")) & "|'")

                End With

                ' The protocol is chosen from bUseImapGLOB, not from the address row.
                If bUseImapGLOB Then
                    'IMAP
                    ThreadScaricaID_ScaricaDaIMAP(dttAddresses.Rows(0), strId, bNoElabora)

                    'Parziale
                Else
                    'POP3
                    ThreadScaricaID_ScaricaDaPOP3(dttAddresses.Rows(0), strId, bNoElabora)

                End If

            Catch ex As Exception
                GestioneErroriThread(ex)
            Finally
                ' Disconnection runs after success, after a failed connection and after any
                ' exception raised once the address list was read.
                Disconnessione()
            End Try

        Catch ex As Exception
            GestioneErroriThread(ex)
        Finally
            ' All three flags are cleared so that a new ScaricaId can start. lTotEmail in the
            ' batch event is the count left by the download routines.
            bInThreadScaricaID = False
            bInElaborazione = False
            bInThread = False
            If oApp.Batch Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129209729272067839, "Scaricate |" & lTotEmail & "| e-mail")))
            End If
            LogStop()
        End Try

    End Sub

    ''' <summary>
    ''' strId is "folder_index", split at its last underscore, so folder names may contain
    ''' underscores. Example: "INBOX\Sub_42" gives folder "INBOX\Sub" and index "42", and the
    ''' backslash is then replaced by strDMFolderSep. An id without "_" makes Substring(0, -1)
    ''' throw, which is handled by the catch.
    ''' </summary>
    Public Overridable Sub ThreadScaricaID_ScaricaDaIMAP(ByVal dtrIndirizzo As DataRow, ByVal strId As String, ByVal bNoElabora As Boolean)

        Dim nUltimo_ As Integer
        Dim strFolder As String
        Dim strIndex As String
        Dim strTmp0 As String
        Dim strTmp1 As String

        Try

            nUltimo_ = strId.Trim.LastIndexOf("_"c)
            strFolder = strId.Substring(0, nUltimo_).Trim("_"c)
            strIndex = strId.Substring(nUltimo_).Trim("_"c)

            'selezione cartella
            strTmp0 = InviaRichiestaRitornaRispostaImap(strImapPref & " SELECT " & Chr(34) & strFolder.Replace("\", strDMFolderSep) & Chr(34), swOut, srIn)

            ' Only a tagged " NO " reply is treated as a selection failure; any other reply
            ' carries on to the fetch.
            If strTmp0.StartsWith(strImapPref & " NO ") Then
                'Cartella non valida
                strErrorMsgBox.Add(oApp.Tr(Me, 129078556686718741, "Non è stato possibile selezionare la cartella dell'e-mail"))
                nMailIndownload = 0
                Return
            End If

            ' With bNoElabora, the raw UID FETCH BODY[] reply is written out by
            ' ThreadScaricaID_GeneraFile for the account. Otherwise ThreadScaricaEmail gets
            ' "index§id§folder", where the index is normalised by NTSCInt ("007" becomes "7") and
            ' the folder is empty unless the IMAP setting is "S".
            If bNoElabora Then

                'Scarico l'e-mail
                strTmp1 = InviaRichiestaRitornaRispostaImap(strImapPref & " UID FETCH " & strIndex & " BODY[]", swOut, srIn)

                ThreadScaricaID_GeneraFile(NTSCStr(dtrIndirizzo.Item("em_email")), strTmp1)

            Else

                ThreadScaricaEmail(NTSCInt(strIndex).ToString & "§" & strId.Trim & "§" & IIf(strDMUseImap = "S", strFolder.Replace("\", strDMFolderSep), "").ToString)

            End If

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try

    End Sub

#End Region

End Class
