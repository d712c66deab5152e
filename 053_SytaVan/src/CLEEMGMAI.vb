' Receives e-mail for configured mailbox addresses over POP3 or IMAP on background threads, then
' passes each message to the parsing and saving routines. Init wires up the data-access object and
' stores the script engine and remoting settings. PreparaTabelle builds the empty table schemas
' that each message download clones. Scarica reads the reception options and starts the worker
' thread. The ThreadScarica_ helpers load per-address settings, sorting rules and the owning
' company, and limit how many downloads run at once through nMailIndownload. ThreadScaricaEmail
' downloads one message named by a "row§uid§folder" parameter. Counters, the last-download date
' and the error lists are public fields shared by all these threads.
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32

Imports System.Net.NetworkInformation
Imports System.Web

Imports SytaVan.CLN__STD

Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

    'OGGETTI COMMERCIALI
    Public oCldGmai As CLDEMGMAI
    ''' <summary>
    ''' Created with the instance, unlike oCldGmai, which is only assigned in Init.
    ''' </summary>
    Public oCleCrac As New CLECRCRAC
    Public oCleSoci As CLEXXSOCI

    'GESTIONE TABELLE DI MEMORIZZAZIONE DATI IN INGRESSO DALLA RICEZIONE DI MAIL
    Public dttInfo As New Data.DataTable
    ''' <summary>
    ''' Schema is built in memory by PreparaTabelle (file, name, type, encoding, charset, content
    ''' id); it is not read from the database.
    ''' </summary>
    Public dttAllegatoTmp As New Data.DataTable
    ''' <summary>
    ''' dttEmail, dttDest and dttAllegato get their columns and defaults from the emails, emaildes
    ''' and emailall tables in PreparaTabelle. ThreadScaricaEmail only clones them, so they act as
    ''' schema templates.
    ''' </summary>
    Public dttEmail As New DataTable
    Public dttDest As New DataTable
    Public dttAllegato As New DataTable
    ''' <summary>
    ''' Filled by oCldGmai.DittaEmail with the companies linked to an address;
    ''' ThreadScarica_TrovaDitta chooses among its rows.
    ''' </summary>
    Public dttDittePossibili As New DataTable

    'GESTIONE ALLEGATI INLINE (BOUNDARY)
    Public dttBoundary As New DataTable

    ''' <summary>
    ''' Shared stream pair used when messages reuse one connection. ThreadScaricaEmail_Connessione
    ''' hands these out when nMaildDownload is not above 1 and bThread is False.
    ''' </summary>
    Public swOut As StreamWriter = Nothing
    Public bImapSession As Boolean = False
    'SOCKET PER LA RICEZIONE DELLE MAIL
    Public srIn As StreamReader = Nothing
    ''' <summary>
    ''' Set True by Scarica before the worker starts, and reset to False only if starting it throws.
    ''' </summary>
    Public bInElaborazione As Boolean = False
    ''' <summary>
    ''' Company code used to read the per-address TLS setting in ThreadScarica_CaricaImpostazioni.
    ''' </summary>
    Public strDittaInCorso As String = ""
    Public lTotEmail As Integer = 0
    Public dAvanzamento As Decimal = 0
    Public lMailServer As Integer = 0
    Public lCurrentMailServer As Integer = 0

    Public dtLastDateServer As Date
    Public dtCurrentDateServer As Date
    Public dtUltAgg As Date

    'ELENCAZIONE ERRORI DI ELABORAZIONE (BARRE IN BASSO A DESTRA)
    Public strLastError As String
    Public bSimulaDaFile As Boolean

    Public strStatus As String = ""
    Public oException As New ArrayList
    Public strInfoError As New ArrayList
    Public strErrorMsgBox As New ArrayList

    Public bInThread As Boolean
    '19/03/2013: Memorizzo nella cle ad ogni avvio della ricezione
    'il settaggio dell'utente. aggiunge attività in rubrica? S/N
    Public bGeneraAttivit As Boolean
    Public bModCrm As Boolean
    '29/03/2013: Memorizzo l'impostazione del tipo di precedenza,
    'se impostato per forzare le email con precedenza bassa allo stato 'Esterno'
    Public bPrecedenzaEsterno As Boolean
    '18/06/2013: Attività al quale collegare le attività create a seguito della
    '    ricezione di email
    Public lAttivitRicezioneEmail As Integer = 0
    '10/04/2014: Path for saving email attachments
    Public strAllegatiDir As String
    Public strEncodingTmp As String = ""

    'DEFINIZIONE E GESTIONE REGOLE DI SMISTAMENTO E-MAIL
    Public dttRegole As DataTable = New DataTable
    Public dttIdEmail As DataTable = New DataTable

    '05/05/2014: Modifica per far partire le ricezioni quando ho finito quella in corso
    Public nMailIndownload As Integer = 0
    '31/07/2014: Mail già scaricata, lo uso per le opzioni di scarico locale con o senza cancellazione sul server
    Public nMailGiaScaricata As Integer = 0
    'Log dell'attività client server
    Public bLogClientServer As Boolean
    'Serve per lock sulla scrittura nel log
    Public bLockLog As Boolean
    'Verbose o meno del log
    Public bLogClientServerVerbose As Boolean
    'Gestione invio email social / Comandi Business da email
    Public strEmailSocial As String = ""
    ''' <summary>
    ''' Loaded by Scarica from the ImapDataMinimaRicezione setting at each reception start.
    ''' </summary>
    Public dtMinDataEmail As Date
    'Gestione dati ricezione
    Public strRicontrollaEmailScaricate As String = ""
    ''' <summary>
    ''' The default of 10 is also the fallback when the setting cannot be converted.
    ''' </summary>
    Public nRicontrollareEmailScaricateMinuti As Integer = 10
    Public strDMServer As String = ""
    Public nDMServerPorta As Integer = 0
    Public strDMUser As String = ""
    Public strDMPwd As String = ""
    Public strDMEmailIndir As String = ""
    Public bDMIntSec As Boolean = False
    Public bDMPwdSecure As Boolean = False
    ''' <summary>
    ''' Set True by ThreadScaricaEmail whenever a message passes the date check, so the stored
    ''' download date can be updated afterwards.
    ''' </summary>
    Public bAggiornaDtDownload As Boolean = False
    ''' <summary>
    ''' Raised to the date of the newest processed message, not to the current time.
    ''' </summary>
    Public dtLastAgg As Date
    Public bInSCritturaDb As Boolean = False
    ''' <summary>
    ''' Incremented once for each message that passes the date check; the value is shown in
    ''' strStatus.
    ''' </summary>
    Public lParziale As Integer = 0
    ''' <summary>
    ''' Collects every row number handed to ThreadScaricaEmail, one per line, including rows that
    ''' are skipped later.
    ''' </summary>
    Public strMaildDownload As String = ""
    ''' <summary>
    ''' Default 1 means one shared connection. Above 1 each message opens its own connection and
    ''' sends QUIT when done.
    ''' </summary>
    Public nMaildDownload As Integer = 1

    Public strImapPref As String = "$1"
    Public strDMUseImap As String = ""
    ''' <summary>
    ''' Uses the same character that separates the fields of the ThreadScaricaEmail parameter.
    ''' </summary>
    Public strDMFolderSep As String = "§"
    ''' <summary>
    ''' These Shadows members hide base-class fields of the same names; Init fills the script, menu
    ''' and remoting ones from its arguments.
    ''' </summary>
    Public Shadows oScriptEngineGLOB As INT__SCRIPT
    Public Shadows oCleLbmenuGLOB As Object
    Public Shadows bRemotingGLOB As Boolean
    Public Shadows strRemoteServerGLOB As String
    Public Shadows strRemotePortGLOB As String
    ''' <summary>
    ''' Target folder checked by ThreadScarica_VerificaCartelle.
    ''' </summary>
    Public strImapFolderSinc As String = ""
    ''' <summary>
    ''' Rows are looked up by ed_cartella. ThreadScaricaEmail_Connessione marks xx_checksumnew as
    ''' "err" when an IMAP folder cannot be reached.
    ''' </summary>
    Public dttFolder As New DataTable
    Public bImapUseTLS As Boolean = False
    Public Shadows strServerGLOB As String
    Public Shadows lPortaGLOB As Integer
    Public Shadows strEmailGLOB As String
    Public Shadows strPassCriptGLOB As String
    Public Shadows bSSLGLOB As Boolean
    Public Shadows bSecurePwdGLOB As Boolean
    Public Shadows bUseImapGLOB As Boolean
    'Gestione main thread server posta
    Public bThread As Boolean = False
    ''' <summary>
    ''' When True, ThreadScaricaEmail calls CancellaStessaEmail on every received message before
    ''' saving it.
    ''' </summary>
    Public bInThreadScaricaID As Boolean = False
    ''' <summary>
    ''' Values are fixed here and exposed only through the read-only properties below; nothing in
    ''' this class assigns them.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 32
    Private ModuliSup_P As Integer = 40
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    Public strSocialFileDirValue As String = ""

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, bRemoting As Boolean, strRemoteServer As String, strRemotePort As String) As Boolean
        ' Replaces the data-access name only when it still holds the base default, so a name
        ' already set elsewhere is kept for MyBase.Init.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDEMGMAI"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' Taken from ocldBase after MyBase.Init has run with the name chosen above, then
        ' initialised with oApp.
        oCldGmai = ocldBase
        oCldGmai.Init(oApp)

        oScriptEngineGLOB = oScriptEngine
        oCleLbmenuGLOB = oCleLbmenu
        bRemotingGLOB = bRemoting
        strRemoteServerGLOB = strRemoteServer
        strRemotePortGLOB = strRemotePort

        Return True
    End Function

    ''' <summary>
    ''' Must run before any ThreadScaricaEmail call, because each message clones these tables.
    ''' Returns False when any step throws, since the Catch falls through without a value.
    ''' </summary>
    Public Overridable Function PreparaTabelle() As Boolean
        Try
            oCldGmai.GetTableStructure("emails", False, dttEmail, Nothing)
            oCldGmai.SetTableDefaultValueFromDB("emails", dttEmail.DataSet)
            oCldGmai.GetTableStructure("emaildes", False, dttDest, Nothing)
            oCldGmai.SetTableDefaultValueFromDB("emaildes", dttDest.DataSet)
            oCldGmai.GetTableStructure("emailall", False, dttAllegato, Nothing)
            oCldGmai.SetTableDefaultValueFromDB("emailall", dttAllegato.DataSet)

            ' Clearing first lets the method run again; adding an existing column name to a
            ' DataColumnCollection would throw.
            dttInfo.Columns.Clear()
            dttInfo.Columns.Add("strMsg")
            dttInfo.Columns.Add("strEncoding")
            dttInfo.Columns.Add("strCharset")
            dttInfo.Columns.Add("lTipoTesto")
            dttInfo.Columns.Add("bCorpo")
            dttInfo.Columns.Add("bAllegato")
            dttInfo.Columns.Add("bNonScaricare")
            dttInfo.Columns.Add("bInvioSmtp")
            dttInfo.Columns.Add("bBnet")
            dttInfo.Columns.Add("bCalendar")

            dttAllegatoTmp.Columns.Clear()
            dttAllegatoTmp.Columns.Add("strFile")
            dttAllegatoTmp.Columns.Add("strNomeFile")
            dttAllegatoTmp.Columns.Add("strTipologia")
            dttAllegatoTmp.Columns.Add("strEncoding")
            dttAllegatoTmp.Columns.Add("strCharset")
            dttAllegatoTmp.Columns.Add("strCid")
            dttBoundary.Columns.Clear()
            dttBoundary.Columns.Add("strBoundary")

            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the reception options once and starts ThreadScarica on a new thread with the address
    ''' as its argument, so the caller is not blocked.
    ''' </summary>
    Public Overridable Sub Scarica(strIndirizzo As String)
        Try
            bInElaborazione = True
            dtMinDataEmail = NTSCDate(oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "ImapDataMinimaRicezione", "", ".", ""))
            strEmailSocial = (oCldGmai.GetSettingBus("OPZIONI", ".", ".", "EmailComandiBusForPeople", "", " ", "")).Trim
            bLogClientServer = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "LogClientServer", "0", " ", "0")
            bLogClientServerVerbose = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "LogClientServerVerbose", "0", " ", "0")
            strRicontrollaEmailScaricate = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "RicontrollaEmailScaricate", "0", " ", "0")
            ' Math.Abs turns a negative setting such as -5 into 5. A value that cannot be
            ' converted falls back to 10.
            Try
                nRicontrollareEmailScaricateMinuti = Math.Abs(NTSCInt(oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "RicontrollaEmailScaricateMinuti", "10", " ", "10")))
            Catch ex As Exception
                nRicontrollareEmailScaricateMinuti = 10
            End Try

            If bLogClientServer Then
                ' The log name is "BNEMGMAI_Comunicazione_" plus the year, two-digit month and
                ' day, "_", then two-digit hour, minute and second, so each run gets its own file.
                LogStart("BNEMGMAI_Comunicazione_" & Now.Year & Now.Month.ToString("00") & Now.Day.ToString("00") & "_" & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00"), "Comunicazione Client\Server", True)
            End If
            Dim oThread As New Thread(New ParameterizedThreadStart(AddressOf ThreadScarica))
            ' Set before Start, so the flag is already True when the worker begins.
            bInThread = True
            oThread.Start(strIndirizzo)
        Catch ex As Exception
            GestioneErroriThread(ex)
            bInElaborazione = False
        End Try
    End Sub

    Public Overridable Sub ThreadScarica_CaricaRegole(strEmail As String, strUseImap As String)
        Try
            'Carica regole di smistamento configurate,
            '(PER LA GESTIONE IMAP NON VENGONO GESTITE NEL MODO CLASSICO POP3)
            If strUseImap = "S" Then
                ' Under IMAP the rules are replaced by a fresh empty table, so rules loaded for a
                ' previous address are not applied.
                dttRegole.Clear()
                dttRegole = New DataTable
            Else
                strStatus = oApp.Tr(Me, 129872541258319171, "Carica regole per |" & strEmail & "|")
                Caricaregole(strEmail)
            End If

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the connection data of one address row into the shared strDM fields used by every
    ''' later connection. It must therefore run before downloads for that address start.
    ''' </summary>
    Public Overridable Sub ThreadScarica_CaricaImpostazioni(dtrIndirizzo As DataRow)
        Try
            With dtrIndirizzo
                ' The exchange user takes precedence; a blank value falls back to the mailbox
                ' address as login.
                If NTSCStr(.Item("em_exchuser")).Trim <> "" Then
                    strDMUser = NTSCStr(.Item("em_exchuser"))
                Else
                    strDMUser = NTSCStr(.Item("em_email"))
                End If
                'Aggiunta 2.0.12016.0 2016-03-21
                'Per i client
                nMaildDownload = NTSCInt(oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "MAXMAILDOWNLOAD", "1", " ", "1"))
                'Per il server
                bThread = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "UnaConnessionePerEmail", "0", " ", "0")

                '03/09/2018: Gestione tls
                bImapUseTLS = oCldGmai.GetSettingBusDitt(strDittaInCorso, "BSEMGMAI", "OPZIONI", ".", "UsaTls_" & NTSCStr(.Item("em_email")), "0", ".", "0")
                bDMPwdSecure = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "AUTHSECURE", "0", " ", "0")
                strDMServer = NTSCStr(.Item("em_nomeserv"))
                nDMServerPorta = NTSCInt(.Item("em_portaserv"))
                strDMPwd = NTSCStr(.Item("em_pwdmail"))
                strDMEmailIndir = NTSCStr(.Item("em_email"))
                ' Only the exact value "S" enables this flag; anything else, including blank,
                ' leaves it False.
                bDMIntSec = (NTSCStr(.Item("em_securec")) = "S")

                'Verifica se la mail è IMAP
                strDMUseImap = NTSCStr(.Item("em_useimap"))
            End With
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the calling thread, polling nMailIndownload until the number of running downloads
    ''' drops to the allowed limit.
    ''' </summary>
    Public Overridable Sub ThreadScarica_WaitAndSleep()
        Try
            If bImapSession Then
                ' The address is lowercased and searched for the text "gmailcom". IMAP addresses
                ' without it wait for at most 2 running downloads, polling every 4 seconds. Those
                ' containing it wait for nMaildDownload, polling every second.
                If strDMEmailIndir.ToLower.IndexOf("gmailcom") = -1 Then
                    'Modifica 04/09/2018, gestione numero email contemporanee
                    While nMailIndownload > 2
                        MailLogWrite("ThreadScarica -> In attesa che la ricezione delle e-mail in corso sia completata (max mail contemporanee GMAIL 2)...")
                        Thread.Sleep(4000)
                    End While
                Else
                    '08/11/2017: In Imap nMaildDownload = 1 funziona come nel "POP Classico", posso avviare la ricezione delle mail quando
                    '            è finita una lascio il tempo di connettersi al server
                    While nMailIndownload > nMaildDownload
                        MailLogWrite("ThreadScarica -> In attesa che la ricezione delle e-mail in corso sia completata (max mail contemporanee " & nMaildDownload.ToString & ")...")
                        Thread.Sleep(1000)
                    End While
                End If
            Else
                ' POP3 always uses the nMaildDownload limit; with the default of 1, a new download
                ' waits until at most one is running.
                While nMailIndownload > nMaildDownload
                    MailLogWrite("ThreadScarica -> In attesa che la ricezione delle e-mail in corso sia completata (max mail contemporanee " & nMaildDownload.ToString & ")...")
                    Thread.Sleep(1000)
                End While
            End If

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when DittaEmail fails. No match gives the current company and one match gives
    ''' that company. With several matches the current company wins if it is among them, otherwise
    ''' the first row is used. An exception also yields the current company.
    ''' </summary>
    Public Overridable Function ThreadScarica_TrovaDitta(strEmail As String) As String
        Try
            'Possibilità di avere più aziende con la stessa mail
            If Not oCldGmai.DittaEmail(strEmail, dttDittePossibili) Then
                Return ""
            Else
                Select Case dttDittePossibili.Rows.Count
                    Case 0
                        Return strDittaCorrente
                    Case 1
                        Return NTSCStr(dttDittePossibili.Rows(0).Item("codditt"))
                    ' Example: rows A and B with current company B return B; with current company
                    ' C they return A.
                    Case Else
                        Dim i As Integer
                        For i = 0 To dttDittePossibili.Rows.Count - 1
                            If strDittaCorrente = NTSCStr(dttDittePossibili.Rows(i).Item("codditt")) Then
                                Return strDittaCorrente
                            End If
                        Next
                        Return NTSCStr(dttDittePossibili.Rows(0).Item("codditt"))
                End Select
            End If
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
        Return strDittaCorrente
    End Function

    ''' <summary>
    ''' Returns False when the configured folder must not be synchronised for this address type.
    ''' Because the Catch falls through, an exception also gives False.
    ''' </summary>
    Public Overridable Function ThreadScarica_VerificaCartelle() As Boolean
        Try
            ' Non-IMAP addresses may not target any named folder; only an empty or blank folder
            ' passes.
            If strDMUseImap <> "S" And strImapFolderSinc.Trim <> "" Then
                Return False
            End If

            ' Any value other than "N", including "S" and blank, excludes these three folders.
            If strDMUseImap <> "N" And strImapFolderSinc = "Posta in uscita" Then
                Return False
            End If
            If strDMUseImap <> "N" And strImapFolderSinc = "Archivio storico Business" Then
                Return False
            End If
            If strDMUseImap <> "N" And strImapFolderSinc = "Bozze Business" Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

    ''' <summary>
    ''' strParam is "row§uid" or, in IMAP sessions, "row§uid§folder". The caller is expected to have
    ''' raised nMailIndownload, since the Finally always lowers it, even after an early Exit Sub.
    ''' </summary>
    Public Overridable Sub ThreadScaricaEmail(strParam As Object)
        ' These locals hide the shared swOut and srIn fields; ThreadScaricaEmail_Connessione
        ' decides whether they get a new connection or the shared one.
        Dim swOut As StreamWriter = Nothing
        Dim srIn As StreamReader = Nothing
        Dim strMsg As String = ""
        Dim strMsgUid As String = ""
        Dim strError As String = ""
        Dim strImapFolder As String = ""
        Try
            Dim dtEmailDownload As Date
            Dim lRow As Integer
            strMsgUid = strParam.ToString.Split("§")(1)
            lRow = NTSCInt(strParam.ToString.Split("§")(0))
            If bImapSession Then strImapFolder = strParam.ToString.Split("§")(2)
            strMaildDownload += lRow & vbCrLf
            ' nMailGiaScaricata holds the first row that failed the date check. Example: if row 40
            ' was recorded, a later call for row 35 returns at once while row 41 is processed.
            ' While the value is 0, no row is skipped.
            If lRow < nMailGiaScaricata Then
                Exit Sub
            End If

            If Not ThreadScaricaEmail_Connessione(strImapFolder, NTSCStr(strParam), swOut, srIn) Then
                Exit Sub
            End If
            If Not ThreadScaricaEmail_HeaderPOP3(lRow, dtEmailDownload, strMsg, srIn, swOut) Then
                Exit Sub

            End If

            ' Messages older than the minimum date skip the whole download and save path and only
            ' record their row below.
            If ThreadScaricaEmail_CheckDataEmail(dtEmailDownload) Then
                'Modificato il lastdate con la data dell'ultima mail processata anziché la data corrente
                If dtEmailDownload > dtLastAgg Then dtLastAgg = dtEmailDownload
                'Al termine dello scarico degli indirizzi aggiorno il setting tutte le volte che ho processato almeno una mail non saltata dal filtro data iniziale
                bAggiornaDtDownload = True

                ' When the header step gave message text, the duplicate check runs before the full
                ' download. Otherwise it runs after RiceviEmail, using the sender and sent date.
                If strMsg <> "" Then
                    If Not ThreadScaricaEmail_VerificaMailScaricataPOP3(strMsgUid, strMsg, "", Date.MinValue) Then
                        ThreadScaricaEmail_Disconnessione(swOut)
                        Exit Sub
                    End If
                End If
                LiberaMemoria()

                Dim dttEmailTmp As DataTable
                Dim dttDestTmp As DataTable
                Dim dttAllegatoTmpTmp As DataTable
                Dim dttInfoTmp As DataTable
                Dim dttAllegatoTmpCopia As DataTable
                Dim dttBoundaryTmp As DataTable

                ' Clone copies only the schema, so each thread fills its own tables and concurrent
                ' downloads do not share rows.
                dttEmailTmp = dttEmail.Clone
                dttDestTmp = dttDest.Clone
                dttAllegatoTmpTmp = dttAllegato.Clone
                dttInfoTmp = dttInfo.Clone
                dttAllegatoTmpCopia = dttAllegatoTmp.Clone
                dttBoundaryTmp = dttBoundary.Clone

                lParziale += 1
                strStatus = oApp.Tr(Me, 128971357092656250, "Ricezione dell'e-mail n° |" & lParziale & "| da |" & strDMEmailIndir & "|")

                Dim strEmailComando As String = ""
                If Not RiceviEmail(lRow, strDMEmailIndir, strMsgUid, strError, _
                            False, swOut, srIn, dttEmailTmp, dttDestTmp, dttAllegatoTmpTmp, dttInfoTmp, dttAllegatoTmpCopia, dttBoundaryTmp, strImapFolder, strEmailComando) Then
                    strErrorMsgBox.Add(oApp.Tr(Me, 128911092145236250, _
                        "Errore durante la ricezione della e-mail.|" & vbCrLf & _
                        NTSCStr(IIf(strError.Trim().Trim(New Char() {"."c}) <> "", oApp.Tr(Me, 129671431040453014, "Riga che può aver generato l'errore: |" & strError & vbCrLf & "|"), "")) & _
                        "|L'e-mail non sarà scaricata."))
                    ' On failure the message text is queued in strErrorMsgBox for the UI, and a
                    ' notice e-mail is produced before disconnecting.
                    GeneraEmailAvviso(strDMEmailIndir, strMsgUid, False, dttEmailTmp, strEmailComando)

                    ThreadScaricaEmail_Disconnessione(swOut)
                    Exit Sub
                End If

                'Modifica Scarica e Cancella gestione ID
                If bInThreadScaricaID Then oCldGmai.CancellaStessaEmail(dttEmailTmp)

                ' Second duplicate check, used when no header text was available, based on the
                ' parsed sender and original sent date.
                If strMsg = "" AndAlso dttEmailTmp.Rows.Count > 0 Then
                    If Not ThreadScaricaEmail_VerificaMailScaricataPOP3(strMsgUid, strMsg, NTSCStr(dttEmailTmp.Rows(0).Item("em_mitt")), NTSCDate(dttEmailTmp.Rows(0).Item("em_dtorsent"))) Then
                        ThreadScaricaEmail_Disconnessione(swOut)
                        Exit Sub
                    End If
                End If

                ' Not binds only to bImapSession, and AndAlso binds tighter than OrElse. Saving is
                ' skipped when nothing was parsed, or when a non-IMAP message lands in "Posta
                ' inviata"; IMAP sent mail is still saved.
                If dttEmailTmp.Rows.Count <= 0 OrElse Not bImapSession AndAlso NTSCStr(dttEmailTmp.Rows(0).Item("em_cartella")) = "Posta inviata" Then
                Else
                    If Not PreCompletaSalva(strDMEmailIndir, strMsgUid, False, swOut, srIn, dttEmailTmp, dttDestTmp, dttAllegatoTmpTmp, dttInfoTmp, dttAllegatoTmpCopia, dttBoundaryTmp, strImapFolder) Then
                        ThreadScaricaEmail_Disconnessione(swOut)
                        Exit Sub
                    Else
                        lTotEmail += 1
                    End If
                End If
            Else
                ' Only the first row that fails the date check is stored, which sets the cut-off
                ' used at the start of this method.
                If nMailGiaScaricata = 0 Then nMailGiaScaricata = lRow
            End If

            ThreadScaricaEmail_Disconnessione(swOut)

        Catch ex As Exception
            GestioneErroriThread(ex)
        Finally
            ' Interlocked keeps the counter read by ThreadScarica_WaitAndSleep consistent across
            ' the parallel download threads.
            Interlocked.Decrement(nMailIndownload)
            ' Only per-message connections are closed here; the shared connection stays open for
            ' the next message.
            If nMaildDownload > 1 Or bThread Then
                If Not swOut Is Nothing Then
                    swOut.WriteLine("QUIT")
                    MailLogWrite("ThreadScaricaEmail -> QUIT")
                    Try
                        swOut.Flush()
                        swOut.Close()
                    Catch
                    End Try
                    swOut = Nothing
                End If
            End If
            LiberaMemoria()
        End Try
    End Sub

    ''' <summary>
    ''' Per-message mode opens a new connection with retries. Otherwise it returns the shared
    ''' class-level swOut and srIn, which this method sees because the caller's locals are out of
    ''' scope. Returns False when every attempt fails or when an exception is caught.
    ''' </summary>
    Public Overridable Function ThreadScaricaEmail_Connessione(strImapFolder As String, strParam As String, ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader) As Boolean
        Try

            '25/08/2017: Per far funzionare l'IMAP per GMAIL
            If nMaildDownload > 1 Or bThread Then

                Dim lErrore As Integer = 0
                ' lErrore runs from 0 to 50. Failure is reported when a failed attempt occurs with
                ' lErrore already at 50, after 51 attempts.
                While lErrore <= 50
                    If Connessione(strDMServer, nDMServerPorta, strDMUser, strDMPwd, bDMIntSec, bDMPwdSecure, True, swOut1, srIn1, bImapSession) Then
                        Exit While
                    Else

                        ' Waits between attempts: 150 ms for addresses containing "gmailcom" in
                        ' any case, 50 ms for all others.
                        If strDMEmailIndir.IndexOf("gmailcom", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                            Thread.Sleep(50)
                        Else
                            Thread.Sleep(150)
                        End If
                        If lErrore >= 50 Then
                            strErrorMsgBox.Add(oApp.Tr(Me, 129840739025916087, _
                                         "Errore durante la ricezione della e-mail.|" & _
                                         strParam.ToString & _
                                         "|: Connessione fallita dopo 50 tentativi. Provare a riscaricarla in un secondo momento"))
                            If bImapSession Then
                                ' Marks the folder's xx_checksumnew as "err"; this expects
                                ' dttFolder to hold a row for the folder, since element 0 of the
                                ' Select result is read.
                                dttFolder.Select("ed_cartella = " & CStrSQL(strImapFolder))(0).Item("xx_checksumnew") = "err"
                            End If

                            Return False
                        End If

                        lErrore += 1
                    End If
                End While
            Else
                ' The shared pair is returned unchanged without connecting, so in this mode a
                ' connection must already be open.
                swOut1 = swOut
                srIn1 = srIn
            End If
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

End Class
