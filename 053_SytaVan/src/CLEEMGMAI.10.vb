' Downloads mail by message identifier, records receive failures as notice messages, replays a
' message from a file, and syncs IMAP folders into a folder table. ThreadScaricaID_ScaricaDaPOP3
' either hands each matching message to ThreadScaricaEmail or writes its raw text to a file
' through ThreadScaricaID_GeneraFile. The GeneraEmailAvviso overloads chain from two to four to
' five arguments, and each can be replaced by a custom function. ImapSincronizzaCartelle parses
' IMAP LIST lines through the ImapSincronizzaCartelle_* helpers, marks or adds rows in the folder
' table, then saves it. Most methods pass exceptions to GestioneErroriThread instead of rethrowing
' them.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.PublicFunction
Imports System.Web
Imports BasicFrame.WinSystem.VB
Imports BasicFrame.WinSystem.VB.CLE__TRC

Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

    Public Overridable Sub ThreadScaricaID_ScaricaDaPOP3(ByVal dtrIndirizzo As DataRow, ByVal strId As String, ByVal bNoElabora As Boolean)
        Dim dtrIdEmail() As DataRow
        Dim strErrMsg As String = ""
        Dim i As Integer
        Try
            ' IdEmail fills dttIdEmail; if it fails, a translated message naming the address is
            ' queued in strErrorMsgBox and no message is fetched.
            If Not IdEmail(dttIdEmail, 0) Then
                strErrorMsgBox.Add(oApp.Tr(Me, 128911087968517500, "Errore durante la ricezione degli identificativi e-mail." & vbCrLf & _
                    "Impossibile scaricare le e-mail dall'indirizzo '|" & _
                    NTSCStr(dtrIndirizzo("em_email")) & "|'"))
                Exit Sub
            End If
            ' CStrSQL quotes strId for the DataTable filter expression, and every row with that id
            ' is processed in turn.
            dtrIdEmail = dttIdEmail.Select("strId = " & CStrSQL(strId))
            For i = 0 To dtrIdEmail.Length - 1
                If Not bNoElabora Then
                    ' lCurrentMailServer counts matched rows, while lMailServer is the row count
                    ' of the whole dttIdEmail table: with 10 rows of which 1 matches, progress
                    ' reads 1 of 10.
                    lCurrentMailServer = i + 1
                    lMailServer = dttIdEmail.Rows.Count
                    ' The argument packs message number and id separated by "§", so message 7 with
                    ' id "abc" becomes "7§abc§".
                    ThreadScaricaEmail(NTSCInt(dtrIdEmail(i)("strMsg")).ToString & "§" & NTSCStr(dtrIdEmail(i)("strId")).Trim & "§")
                    lParziale += 1
                    lTotEmail += 1
                Else
                    ' strErrMsg is cleared on each pass because, after RiceviEmailNoTradotto, its
                    ' contents are written out as the file body.
                    strErrMsg = ""
                    If Not RiceviEmailNoTradotto(NTSCInt(dtrIdEmail(i)("strMsg")), strErrMsg) Then
                        ' A single failed raw download ends the whole loop, not just this message.
                        strErrorMsgBox.Add(oApp.Tr(Me, 129078553444687500, "Errore durante la ricezione dell'e-mail non elaborata"))
                        Exit Sub
                    End If
                    ThreadScaricaID_GeneraFile(NTSCStr(dtrIndirizzo("em_email")), strErrMsg)
                End If
            Next
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub

    Public Overridable Function ThreadScaricaID_GeneraFile(ByVal strIndirizzo As String, ByVal strCorpo As String) As Boolean
        Dim strFilename As String = ""
        Dim swOut As IO.StreamWriter = Nothing
        Try
            ' The name is oApp.Dir\BNEMGMAI_<address>_<yyyyMMdd>_<time>.txt, and the hour is not
            ' zero-padded: 9:05:03 gives "90503" but 14:05:03 gives "140503"; two calls in the
            ' same second target the same file.
            strFilename = oApp.Dir & "\BNEMGMAI_" & strIndirizzo & "_" & _
                Now.Year & Now.Month.ToString("00") & Now.Day.ToString("00") & "_" & _
                Now.Hour & Now.Minute.ToString("00") & Now.Second.ToString("00") & _
                ".txt"
            swOut = New IO.StreamWriter(strFilename)
            swOut.Write(strCorpo)
            swOut.Flush()
            swOut.Close()
            ' Success is also reported through strErrorMsgBox, as is a failure in the caller.
            strErrorMsgBox.Add(oApp.Tr(Me, 129078731412968750, "Generato il file:|" & strFilename & "|"))
            Return True
        Catch ex As Exception
            ' When no exception is thrown, the error is raised as a remote event and the function
            ' falls through to its default result, False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' The writer is closed again here so it is also released when Write or Flush throws.
            If swOut IsNot Nothing Then swOut.Close()
        End Try
    End Function

    Public Overridable Sub GeneraEmailAvviso(ByVal strIndirizzo As String, ByVal strID As String, Optional ByVal bEmailAllegata As Boolean = False)
        Try
            ' This overload always works on the class field dttEmail.
            GeneraEmailAvviso(strIndirizzo, strID, bEmailAllegata, dttEmail)
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub
    Public Overridable Sub GeneraEmailAvviso(ByVal strIndirizzo As String, ByVal strID As String, ByVal bEmailAllegata As Boolean, ByRef dttEmail1 As DataTable)
        'Genera e-mail tradotte
        Try
            Dim args As New ArrayList(New Object() {strIndirizzo, strID, bEmailAllegata, dttEmail1})
            ' If a custom function handles the call, the table is taken back from args(3), since
            ' the override may have replaced it.
            If CBool(CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, Nothing)) Then
                dttEmail1 = CType(args(3), DataTable)
            Else
                ' An empty text means the five-argument overload writes no log file.
                GeneraEmailAvviso(strIndirizzo, strID, bEmailAllegata, dttEmail1, "")
            End If
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one notice message for a failed receive and saves it through oCldGmai; when the raw
    ''' text is given, it is first saved to a log file that the notice points to.
    ''' </summary>
    Public Overridable Sub GeneraEmailAvviso(ByVal strIndirizzo As String, ByVal strID As String, ByVal bEmailAllegata As Boolean, ByRef dttEmail1 As DataTable, ByVal strTestoEmail As String)
        'Genera e-mail tradotte
        Dim dttResp As New DataTable
        Dim swOut As IO.StreamWriter = Nothing
        Dim strFilename As String = ""
        Try
            Dim args As New ArrayList(New Object() {strIndirizzo, strID, bEmailAllegata, dttEmail1, strTestoEmail})
            If CBool(CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, Nothing)) Then
                dttEmail1 = CType(args(3), DataTable)
            Else
                ' Clear followed by Rows.Add leaves exactly one empty row, which is row 0 below.
                dttEmail1.Clear()
                dttEmail1.Rows.Add()
                If strTestoEmail.Length > 0 Then
                    ' Characters not allowed in Windows file names are removed from the id:
                    ' "<a:b>" becomes "ab".
                    strFilename = oApp.AscDir & "\Log_Errore_Ricezione_Mail_" & strID.Replace("\", "").Replace("/", "").Replace("<", "").Replace(">", "").Replace("|", "").Replace(":", "").Replace("*", "").Replace("?", "").Replace("""", "") & ".txt"
                    swOut = New IO.StreamWriter(strFilename)
                    ' The file holds strLastError under "ERROR:" and then the raw message under
                    ' "EMAIL:".
                    swOut.Write("ERROR:" & vbCrLf & strLastError & vbCrLf & vbCrLf & "EMAIL:" & vbCrLf & strTestoEmail)
                    swOut.Flush()
                    swOut.Close()
                End If
                With dttEmail1.Rows(0)
                    .Item("codditt") = strDittaInCorso
                    ' The Finally block resets bInSCritturaDb on every way out, including the
                    ' early Exit Sub after TrovaID or Salva fails.
                    PrendiScritturaDb()
                    If Not oCldGmai.TrovaID(dttResp) Then
                        Exit Sub
                    End If
                    ' The next id is xx_id plus 1 (41 gives 42), and the same value fills em_id,
                    ' em_idmsgest and em_idmsgserver.
                    .Item("em_id") = NTSCInt(dttResp.Rows(0)("xx_id")) + 1
                    ' An attached message gets no folder; otherwise the folder depends on
                    ' bImapSession.
                    .Item("em_cartella") = NTSCStr(IIf(bEmailAllegata, "", (IIf(bImapSession, "Archivio Storico Business", "Posta in arrivo"))))
                    .Item("em_oggetto") = oApp.Tr(Me, 129078637939218750, "Errore ricezione e-mail ID: |" & strID & "|")
                    .Item("em_idmsgest") = NTSCInt(dttResp.Rows(0)("xx_id")) + 1
                    .Item("em_inrispa") = " "
                    .Item("em_tipo") = "O"
                    .Item("em_tptesto") = "P"
                    ' The sentence about the saved file is added only when a log file was written,
                    ' so strFilename is empty otherwise.
                    .Item("em_testomsg") = oApp.Tr(Me, 129078638781250000, "Si è verificato un errore durante la ricezione di una e-mail.") _
                        & NTSCStr(IIf(strFilename = "", "", oApp.Tr(Me, 130084349321481750, "Il testo non elaborato dell'e-mail è stato salvato nel file:"))) & vbCrLf _
                        & strFilename
                    .Item("em_mitt") = "Business .Net"
                    .Item("em_letta") = "N"
                    .Item("em_prior") = 1
                    .Item("em_richric") = " "
                    .Item("em_dtorsent") = Now
                    .Item("em_dtorrec") = Now
                    .Item("em_dtorscad") = New Date(2099, 12, 31)
                    .Item("em_codcrac") = 0
                    .Item("em_tipork") = "-"
                    .Item("em_anno") = 0
                    .Item("em_serie") = " "
                    .Item("em_numord") = 0
                    .Item("em_vers") = 0
                    .Item("em_opmitt") = " "
                    .Item("em_leadmitt") = 0
                    .Item("em_ogprogr") = 0
                    .Item("em_nomemitt") = "Business .Net"
                    .Item("em_tipomitt") = "X"
                    .Item("em_charset") = " "
                    .Item("em_mailserver") = strIndirizzo
                    .Item("em_idmsgserver") = NTSCInt(dttResp.Rows(0)("xx_id")) + 1
                    .Item("em_indrisp") = " "
                    .Item("em_codoppo") = 0
                    .Item("em_inoltrrepl") = "N"
                    .Item("em_meeting") = "N"
                    .Item("em_contomitt") = 0
                    .Item("em_numrata") = 0
                    .Item("em_numcontr") = 0
                    .Item("em_codchia") = 0
                    .Item("em_qsprogr") = 0
                    .Item("em_socodsolu") = 0
                End With
                ' The message row is saved with two empty tables passed as the other two
                ' arguments.
                If Not oCldGmai.Salva(dttEmail1, New DataTable, New DataTable) Then
                    Exit Sub
                End If
                bInSCritturaDb = False
            End If
        Catch ex As Exception
            GestioneErroriThread(ex)
        Finally
            bInSCritturaDb = False
            If swOut IsNot Nothing Then swOut.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replays one message from the file at strPercorso through the normal receive and save steps;
    ''' bSimulaDaFile is true only for the length of the call.
    ''' </summary>
    Public Overridable Sub SimulaDaFile(ByVal strPercorso As String)
        Dim strComando As String = "test@test.it"
        Dim dttTemp As DataTable = Nothing
        Dim strNomeLog As String

        ' Unlike the file name in ThreadScaricaID_GeneraFile, this name pads the hour to two
        ' digits.
        strNomeLog = "TEST_" & Now.Year & Now.Month.ToString("00") & Now.Day.ToString("00") & "_" & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00")
        Try
            bSimulaDaFile = True
            srIn = New IO.StreamReader(strPercorso)
            oCldGmai.EmailDaOperatore(strDittaCorrente, oApp.User.Nome, dttTemp)
            If dttTemp.Rows.Count > 0 Then
                strComando = NTSCStr(dttTemp.Rows(0)("em_email"))
            End If
            ' The same class-level tables are passed to both calls, so PreCompletaSalva works on
            ' what RiceviEmail left in them; RiceviEmail must run first.
            RiceviEmail(0, strComando, strNomeLog, "", _
                True, Nothing, srIn, dttEmail, dttDest, dttAllegato, dttInfo, dttAllegatoTmp, dttBoundary, "Archivio Storico Business", "")
            PreCompletaSalva(strComando, strNomeLog, _
                False, swOut, srIn, dttEmail, dttDest, dttAllegato, dttInfo, dttAllegatoTmp, dttBoundary, "Archivio Storico Business")
        Catch ex As Exception
            GestioneErroriThread(ex)
        Finally
            bSimulaDaFile = False
        End Try
    End Sub

    ''' <summary>
    ''' Character positions 0-3, 4-5 and 6-7 give year, month and day, and 9-10 and 11-12 give hour
    ''' and minute; position 8 and the seconds are ignored.
    ''' </summary>
    Public Overridable Function TraduciDataCalendario(ByVal strData As String) As String
        'Trasforma la data da yyyymmdd hhmmss a dd/mm/yyyy - hh:mm
        'strData : input
        Dim strResult As String = ""
        Try
            If strData.Length >= 15 Then
                strResult = strData.Substring(6, 2) & "/" & strData.Substring(4, 2) & "/" & strData.Substring(0, 4) & _
                    " - " & strData.Substring(9, 2) & ":" & strData.Substring(11, 2)
            Else
                ' Inputs shorter than 15 characters, including "", are returned unchanged.
                strResult = strData
            End If
            Return strResult
        Catch ex As Exception
            GestioneErroriThread(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the excluded-folder list from the settings, then lists the server folders and loads
    ''' the stored folder rows. Each LIST folder that passes the filters is marked or added, and the
    ''' stored table is updated. The Catch path returns False by default.
    ''' </summary>
    Public Overridable Function ImapSincronizzaCartelle(ByVal strDitta As String, ByVal strMailServer As String, ByRef strFolterSep As String, ByRef dttFolder As DataTable) As Boolean
        Dim strFolder As String() = Nothing
        Dim i As Integer = 0
        Dim strRow As String = ""
        Dim strCartelleNoSync As String() = Nothing
        Dim strFolderParams As String()
        Dim strTipoFolder As String
        Dim strFolderSepRiga As String
        Dim strCheckSum As String()
        Try
            'Legge le cartelle di default
            strCartelleNoSync = CType(oCldGmai, CLD__BASE).GetSettingBusDitt(strDittaInCorso, "BSEMGMAI", "OPZIONI", ".", _
                "ImapNoSync_" & strMailServer, "", ".", "").Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
            'Esegue il LIST delle cartelle
            ImpaSincronizzaCartelle_ListaCartelle(strFolder, strFolterSep)
            'Carica lista cartelle su DataTable
            If Not oCldGmai.GetBusFolder(strDitta, strMailServer, dttFolder) Then
                Return False
            End If
            'Rende i dati non testati
            For i = 0 To dttFolder.Rows.Count - 1
                'Configura dati di default per le cartelle caricate da db
                strCheckSum = NTSCStr(dttFolder.Rows(i)("ed_imapchecksum")).Split(New String() {"§|§"}, StringSplitOptions.None)
                ' The stored checksum holds "checksum§|§discarded", so "abc§|§12" sets both
                ' checksum columns to "abc" and xx_scartate to "12"; values without the marker are
                ' left as they are.
                If strCheckSum.Length > 1 Then
                    dttFolder.Rows(i)("ed_imapchecksum") = strCheckSum(0)
                    dttFolder.Rows(i)("xx_checksumnew") = strCheckSum(0)
                    dttFolder.Rows(i)("xx_scartate") = strCheckSum(1)
                End If
            Next
            'Naviga tutte le cartelle
            For i = 0 To strFolder.Length - 1
                If strFolder(i).StartsWith("* LIST") Then
                    strFolderParams = Nothing
                    strFolderSepRiga = ""
                    strTipoFolder = ""
                    ' The LIST parse also returns the separator and the flag list, which are used
                    ' further down.
                    strRow = ImapSincronizzaCartelle_ScomponiRigaComandoLIST(strFolder(i), strFolderSepRiga, strFolderParams)
                    'Verifica che il nome cartella non sia divino su più righe
                    If i < strFolder.Length - 1 Then
                        'Esegue il test solo se ci sono altre righe a seguire
                        If Not strFolder(i + 1).StartsWith("* LIST") And strFolder(i + 1) <> "" Then
                            'La riga successiva NON è un'altra cartella
                            strRow = strFolder(i + 1)
                        End If
                    End If
                    'Verifica che nella lista di default non ci sia il nome della cartella
                    If Not ImapSincronizzaCartelle_VerificaCartellaDaSincronizzare(strRow, strCartelleNoSync) Then
                        Continue For
                    End If
                    'Se la cartella inizia con "\" ed è una cartella speciale
                    'la rende ininfluente ai fini della sincronizzazione
                    If Not ImapSincronizzaCartelle_RiconosciCartelleSpeciali(strFolderParams, strTipoFolder) Then
                        Continue For
                    End If
                    ' ControllaCartellaEsiste works on the class field dttFolder, not on this
                    ' parameter.
                    ImapSincronizzaCartelle_ControllaCartellaEsiste(strDitta, strMailServer, strRow, strFolterSep, strTipoFolder)

                End If
            Next
            ' A non-blank strImapFolderSinc ends the method here with True, before anything is
            ' saved.
            If strImapFolderSinc.Trim <> "" Then
                'E' stata caricata una cartella particolare, quindi non serve procedere con la sincronizzazione
                Return True
            End If
            ' Only ControllaCartellaEsiste sets xx_sinc to 'S' or 'I' here; when no row carries
            ' either value, nothing is saved.
            If NTSCInt(dttFolder.Compute("COUNT(xx_sinc)", "xx_sinc = 'S' OR xx_sinc = 'I'")) = 0 Then
                'La cartella selezionata appartiene alla lista di cartelle non sincronizzabili
                Return True
            End If
            'Inserisce le cartelle standard di Business se non esistono
            ImapSincronizzaCartelle_AggiungiCartelleBusiness(strDitta, strMailServer)
            'Recupera tutti i nome delle cartelle standard
            If Not Imap_TrovaTipoFolder(strDitta, strDMEmailIndir, strFolterSep, dttFolder) Then
                Return False
            End If
            'Aggiorna il server locale sulle cartelle aggiunte a DB
            If Not oCldGmai.AggBusFolder(strDitta, strMailServer, strAllegatiDir, dttFolder, True) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

    ''' <summary>
    ''' For `* LIST (\HasNoChildren \Sent) "/" "INBOX/Sent"`, the first split keeps "* ", "LIST" and
    ''' the rest; splitting at ")" and dropping "(" gives the flags \HasNoChildren and \Sent; the
    ''' last split gives separator "/" and name INBOX/Sent. Limiting that split to 2 keeps names
    ''' with spaces whole.
    ''' </summary>
    Public Overridable Function ImapSincronizzaCartelle_ScomponiRigaComandoLIST(ByVal strFolder As String, ByRef strFolderSep As String, ByRef strFolderParams As String()) As String
        Dim strItems() As String
        Try
            strItems = strFolder.Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
            If strItems.Length < 3 Then
                ' Lines with fewer than three parts, or with no text after ")", return an empty
                ' name and leave strFolderParams unchanged.
                Return ""
            End If
            strItems = strItems(2).Split(New Char() {")"c}, 2, StringSplitOptions.RemoveEmptyEntries)
            If strItems.Length = 1 Then
                Return ""
            End If
            strFolderParams = strItems(0).Substring(1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            strItems = strItems(1).Split(New Char() {" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
            strFolderSep = strItems(0).Trim(New Char() {""""c})
            Return strItems(1).Trim(New Char() {""""c})
        Catch ex As Exception
            GestioneErroriThread(ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Matching ignores case. An entry excludes its exact name and any name starting with it
    ''' ("Spam" excludes "SpamOld"), while an entry starting with "-" excludes only names under the
    ''' prefix: "-Archive" excludes "Archive/2020" but not "Archive". PadRight keeps Substring from
    ''' failing when the name is shorter than the entry.
    ''' </summary>
    Public Overridable Function ImapSincronizzaCartelle_VerificaCartellaDaSincronizzare(ByVal strFolder As String, ByVal strFolderNoSync As String()) As Boolean
        Dim i As Integer = 0
        Try
            For i = 0 To strFolderNoSync.Length - 1
                If Not strFolderNoSync(i).Trim = "" Then
                    If strFolder.ToUpper = strFolderNoSync(i).ToUpper Then
                        Return False
                    End If
                    If strFolderNoSync(i).Substring(0, 1) = "-" Then
                        If strFolder.ToUpper.PadRight(strFolderNoSync(i).Length - 1).Substring(0, strFolderNoSync(i).Length - 1) = strFolderNoSync(i).Substring(1).ToUpper _
                            And strFolder.ToUpper <> strFolderNoSync(i).Substring(1).ToUpper Then
                            Return False
                        End If
                    Else
                        If strFolder.ToUpper.PadRight(strFolderNoSync(i).Length).Substring(0, strFolderNoSync(i).Length) = strFolderNoSync(i).ToUpper Then
                            Return False
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function
    ''' <summary>
    ''' A folder flagged \All or \Flagged is skipped by returning False. \Sent maps to type "U" and
    ''' \Trash to type "C", and a later flag overwrites an earlier one. The match is a
    ''' case-insensitive substring search.
    ''' </summary>
    Public Overridable Function ImapSincronizzaCartelle_RiconosciCartelleSpeciali(ByVal strFolderParams As String(), ByRef strTipoFolder As String) As Boolean
        Dim strParam As String
        Try
            strTipoFolder = ""
            For Each strParam In strFolderParams
                If strParam.IndexOf("\All", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    'Cartella con tutto
                    Return False
                End If
                If strParam.IndexOf("\Flagged", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    Return False
                End If
                If strParam.IndexOf("\Sent", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    strTipoFolder = "U"
                End If
                If strParam.IndexOf("\Trash", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    strTipoFolder = "C"
                End If
            Next
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function
    ''' <summary>
    ''' Matches the name against the class-level dttFolder: an existing row becomes "S", and its
    ''' type is replaced only by a non-empty type. AcceptChanges leaves that row Unchanged, so the
    ''' edit is not tracked as a change.
    ''' </summary>
    Public Overridable Sub ImapSincronizzaCartelle_ControllaCartellaEsiste(ByVal strDitta As String, ByVal strMailServer As String, ByVal strFolder As String, ByVal strFolderSep As String, ByVal strTipoFolder As String)
        Dim dtrTmp() As DataRow = Nothing
        Dim strF1 As String = ""
        Dim strF2 As String = ""
        Dim strF3 As String = ""

        Try
            dtrTmp = dttFolder.Select("ed_cartella = " & CStrSQL(strFolder))
            If dtrTmp.Length > 0 Then
                dtrTmp(0)("xx_sinc") = "S"
                'Aggiorna tipo folder per farei folder speciali standard di Business
                If strTipoFolder <> "" Then dtrTmp(0)("ed_tipo") = strTipoFolder
                dtrTmp(0).AcceptChanges()
            Else
                'E' una nuova cartella da aggiungere
                ImapSincronizzaCartelle_SpezzaNomeCartella(strFolder, strFolderSep, strF1, strF2, strF3)
                ' A new row is filled by column position (company, server, full name, three name
                ' parts, type, "I", two empty values), so it depends on the column order of
                ' dttFolder.
                dttFolder.Rows.Add(New Object() {strDitta, strMailServer, strFolder, strF1, strF2, strF3, strTipoFolder, "I", "", ""})
            End If
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub
    Public Overridable Sub ImapSincronizzaCartelle_SpezzaNomeCartella(ByVal strFolder As String, ByVal strFolderSep As String, ByRef strFolder1 As String, ByRef strFolder2 As String, ByRef strFolder3 As String)
        Dim strTmp As String()
        Try
            ' With an "NIL" separator the folder tree is flat, and the whole name goes into the
            ' first part.
            If strFolderSep.ToUpper = "NIL" Then
                strFolder1 = strFolder
                strFolder2 = ""
                strFolder3 = ""
            Else
                strFolder = strFolder.Replace(strFolderSep, "\")
                ' Both the server separator and any "\" already in the name become split points,
                ' and at most three parts are made: "A/B/C/D" gives "A", "B" and "C\D". Parts not
                ' produced keep the values the caller passed in.
                strTmp = strFolder.Split(New Char() {"\"c}, 3)
                If strTmp.Length >= 1 Then strFolder1 = strTmp(0)
                If strTmp.Length >= 2 Then strFolder2 = strTmp(1)
                If strTmp.Length >= 3 Then strFolder3 = strTmp(2)
            End If
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub

End Class
