Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Threading
Imports SytaVan.CLN__STD

''' <summary>
''' What the pieces of CLEEMGMAI call: the download thread of the accounts
''' (ThreadScarica), the header read and the date filter of one message, and the final save of a
''' received message (CompletaSalva).
''' </summary>
Partial Public Class CLEEMGMAI

  ''' <summary>Init as the mail console (CLEXXCMAI) calls it: the application only, no script, no common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP) As Boolean
    Return Init(App, Nothing, Nothing, "", False, "", "")
  End Function


  ''' <summary>
  ''' Downloads the account oParameter (all the operator's accounts when blank): for each, its
  ''' company, settings and rules, the connection (POP3 or IMAP), the list of the messages on the
  ''' server and each message through ThreadScaricaEmail; at the end the date of the last message
  ''' taken is kept as the account's last download.
  ''' </summary>
  Public Overridable Sub ThreadScarica(ByVal oParameter As Object)
    Dim dttAddresses As New DataTable
    Dim dttID As DataTable = Nothing
    Dim dttUlt As New DataTable
    Try
      lTotEmail = 0
      lParziale = 0
      If Not oCldGmai.ListaIndirizzi(NTSCStr(oParameter), dttAddresses) Then Return
      lMailServer = dttAddresses.Rows.Count
      lCurrentMailServer = 0
      For Each dtrIndirizzo As DataRow In dttAddresses.Rows
        lCurrentMailServer += 1
        Dim strEmail As String = NTSCStr(dtrIndirizzo("em_email"))
        strDittaInCorso = ThreadScarica_TrovaDitta(strEmail)
        ThreadScarica_CaricaImpostazioni(dtrIndirizzo)
        bImapSession = (strDMUseImap = "S")
        If Not ThreadScarica_VerificaCartelle() Then Continue For
        ThreadScarica_CaricaRegole(strEmail, strDMUseImap)
        dtUltAgg = Date.MinValue
        If oCldGmai.CercaUltAgg(strEmail, dttUlt) AndAlso dttUlt.Rows.Count > 0 Then dtUltAgg = NTSCDate(dttUlt.Rows(0)("em_ultaggmail"))
        dtLastAgg = dtUltAgg
        bAggiornaDtDownload = False
        nMailGiaScaricata = 0
        strStatus = oApp.Tr(Me, 128971355224218750, "Connessione all'indirizzo e-mail |" & strEmail & "|")
        If Not Connessione(strDMServer, nDMServerPorta, strDMUser, strDMPwd, bDMIntSec, bDMPwdSecure, False, swOut, srIn, bImapSession) Then
          strErrorMsgBox.Add(oApp.Tr(Me, 129078556686718750, "Connessione non riuscita a |" & strEmail & "|" & vbCrLf & "(|" & strLastError & "|)"))
          Continue For
        End If
        Try
          strStatus = oApp.Tr(Me, 129078556847968750, "Connessione riuscita a '|" & strEmail & "|'")
          If bImapSession Then
            If Not ImapSincronizzaCartelle(strDittaInCorso, strEmail, strDMFolderSep, dttFolder) Then Continue For
            If Not ImapIdEmail(dttID, dttFolder, strImapFolderSinc) Then Continue For
          Else
            If Not IdEmail(dttID) Then Continue For
          End If
          ' The newest messages come last on the server: they are taken from the last one back, so
          ' the date filter stops at the first message too old (nMailGiaScaricata).
          For i As Integer = dttID.Rows.Count - 1 To 0 Step -1
            Dim dtr As DataRow = dttID.Rows(i)
            ThreadScarica_WaitAndSleep()
            Interlocked.Increment(nMailIndownload)
            ThreadScaricaEmail(NTSCStr(dtr("strMsg")) & "§" & NTSCStr(dtr("strId")) & If(bImapSession, "§" & NTSCStr(dtr("Folder")), ""))
          Next
          If bAggiornaDtDownload Then oCldGmai.AggiornaUltAgg(strEmail, dtLastAgg)
        Finally
          Disconnessione()
        End Try
      Next
    Catch ex As Exception
      GestioneErroriThread(ex)
    Finally
      bInElaborazione = False
      bInThread = False
      If oApp.Batch Then Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129209729272067839, "Scaricate |" & lTotEmail & "| e-mail")))
      If bLogClientServer Then LogStop()
    End Try
  End Sub

  ''' <summary>
  ''' Reads the header of message lRow (POP3 TOP) and gives its date (dtEmailDownload) and its
  ''' Message-ID (strMsg, blank when it has none). An IMAP session reads the header with the body,
  ''' so here it gives the current time and no id.
  ''' </summary>
  Public Overridable Function ThreadScaricaEmail_HeaderPOP3(ByVal lRow As Integer, ByRef dtEmailDownload As Date, ByRef strMsg As String,
                                                            ByRef srIn1 As StreamReader, ByRef swOut1 As StreamWriter) As Boolean
    Dim strRiga As String
    Dim strChiave As String = ""
    Try
      strMsg = ""
      dtEmailDownload = Now
      If bImapSession Then Return True
      InviaRichiestaPOP3("TOP " & lRow & " 0", swOut1)
      If Not GestioneErrorePOP3("", srIn1) Then Return False
      strRiga = srIn1.ReadLine
      While strRiga IsNot Nothing AndAlso strRiga <> "."
        ' Header lines that go on (starting with a blank) belong to the last key.
        If Not (strRiga.StartsWith(" ") OrElse strRiga.StartsWith(vbTab)) Then
          Dim n As Integer = strRiga.IndexOf(":")
          strChiave = If(n > 0, strRiga.Substring(0, n).Trim.ToLower, "")
          Dim strValore As String = If(n > 0, strRiga.Substring(n + 1).Trim, "")
          Select Case strChiave
            Case "date"
              Dim dt As Date
              ' "Tue, 01 Dec 2026 10:20:30 +0100 (CET)": the comment is dropped.
              If strValore.IndexOf("(") > 0 Then strValore = strValore.Substring(0, strValore.IndexOf("(")).Trim
              If DateTime.TryParse(strValore, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then dtEmailDownload = dt
            Case "message-id"
              strMsg = strValore
          End Select
        ElseIf strChiave = "message-id" AndAlso strMsg = "" Then
          strMsg = strRiga.Trim
        End If
        strRiga = srIn1.ReadLine
      End While
      Return True
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function

  ''' <summary>
  ''' True when a message of date dtEmailDownload is to be taken: not before the minimum date
  ''' (ImapDataMinimaRicezione) and, unless the messages already taken are to be checked again
  ''' (RicontrollaEmailScaricate), not before the last download less nRicontrollareEmailScaricateMinuti.
  ''' </summary>
  Public Overridable Function ThreadScaricaEmail_CheckDataEmail(ByVal dtEmailDownload As Date) As Boolean
    Try
      If dtMinDataEmail > Date.MinValue AndAlso dtEmailDownload < dtMinDataEmail Then Return False
      If NTSCStr(strRicontrollaEmailScaricate) = "0" AndAlso dtUltAgg > Date.MinValue AndAlso
         dtEmailDownload < dtUltAgg.AddMinutes(-nRicontrollareEmailScaricateMinuti) Then Return False
      Return True
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function

  ''' <summary>
  ''' Waits while another thread holds the write flag bInSCritturaDb, then takes it: the test and the set are one
  ''' step, so two threads can't both take it. The caller clears it when done.
  ''' </summary>
  Private Sub PrendiScritturaDb()
    Do
      SyncLock Me
        If Not bInSCritturaDb Then
          bInSCritturaDb = True
          Return
        End If
      End SyncLock
      Thread.Sleep(10)
    Loop
  End Sub

  ''' <summary>
  ''' Saves a received message: links its sender and recipients to the company's contacts, applies
  ''' the sorting rules (a message attached to another keeps no folder), gives it the next id and
  ''' stores it with its recipients and attachments.
  ''' </summary>
  Public Overridable Function CompletaSalva(ByVal bEmailAllegata As Boolean, ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable,
                                            ByRef dttInfo1 As DataTable, ByRef dttAllegato1 As DataTable) As Boolean
    Dim dttResp As New DataTable
    Dim lId As Integer
    Try
      If dttEmail1.Rows.Count = 0 Then Return False
      With dttEmail1.Rows(0)
        If NTSCStr(.Item("codditt")).Trim = "" Then .Item("codditt") = If(strDittaInCorso.Trim <> "", strDittaInCorso, strDittaCorrente)
      End With
      If Not CercaMitt(dttEmail1, dttInfo1) Then Return False
      If Not CercaDest(dttEmail1, dttDest1, dttInfo1) Then Return False
      If bEmailAllegata Then
        dttEmail1.Rows(0)("em_cartella") = ""
      ElseIf Not bImapSession AndAlso dttRegole.Rows.Count > 0 Then
        If Not ApplicaRegole(dttEmail1, dttDest1, dttInfo1, dttAllegato1) Then Return False
      End If
      Dim strDitta As String = NTSCStr(dttEmail1.Rows(0)("codditt"))

      ' One id at a time per instance, as GeneraEmailAvviso does.
      PrendiScritturaDb()
      Try
        If Not oCldGmai.TrovaID(dttResp) Then Return False
        lId = NTSCInt(dttResp.Rows(0)("xx_id")) + 1
        dttEmail1.Rows(0)("em_id") = lId
        For Each dtr As DataRow In dttDest1.Rows
          dtr("emd_id") = lId
          dtr("codditt") = strDitta
        Next
        For Each dtr As DataRow In dttAllegato1.Rows
          dtr("ema_id") = lId
          dtr("codditt") = strDitta
        Next
        Return oCldGmai.Salva(dttEmail1, dttDest1, dttAllegato1)
      Finally
        bInSCritturaDb = False
      End Try
    Catch ex As Exception
      GestioneErroriThread(ex)
    End Try
  End Function
End Class
