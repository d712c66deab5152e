Option Strict Off
Option Explicit On

''' <summary>
''' Data access of the mail receiver (CLEEMGMAI): the accounts to download (emailconf), the
''' companies and contacts an address belongs to (organig, leads, anagra, destdiv), the stored
''' messages (emails, emaildes, emailall) and the IMAP folders of an account (emaildir).
''' </summary>
Public Class CLDEMGMAI
  Inherits CLD__BASE

#Region "Account"
  ''' <summary>The account strIndirizzo (the current operator's row first), or all accounts with a server when blank.</summary>
  Public Overridable Function ListaIndirizzi(ByVal strIndirizzo As String, ByRef dttOut As DataTable) As Boolean
    If strIndirizzo.Trim = "" Then
      dttOut = OpenRecordsetPar("SELECT * FROM emailconf WHERE em_user = @p0 AND ISNULL(em_nomeserv, '') <> '' ORDER BY em_email", CLE__APP.DBTIPO.DBAZI, oApp.User.Nome)
    Else
      dttOut = OpenRecordsetPar("SELECT * FROM emailconf WHERE em_email = @p0 ORDER BY CASE WHEN em_user = @p1 THEN 0 ELSE 1 END, em_user", CLE__APP.DBTIPO.DBAZI, strIndirizzo, oApp.User.Nome)
    End If
    Return True
  End Function

  ''' <summary>The accounts of the operator strUser.</summary>
  Public Overridable Function EmailDaOperatore(ByVal strDitta As String, ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_email FROM emailconf WHERE em_user = @p0 ORDER BY em_email", CLE__APP.DBTIPO.DBAZI, strUser)
    Return True
  End Function

  ''' <summary>The operators who receive the account strIndirizzo (em_user).</summary>
  Public Overridable Function OperatoriDaEmail(ByVal strIndirizzo As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT DISTINCT em_user FROM emailconf WHERE em_email = @p0", CLE__APP.DBTIPO.DBAZI, strIndirizzo)
    Return True
  End Function

  ''' <summary>The accounts of the operator strUser with their receiving server.</summary>
  Public Overridable Function VerificaUtenteConfigurazione(ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_email, em_nomeserv, em_portaserv, em_useimap FROM emailconf WHERE em_user = @p0 AND ISNULL(em_nomeserv, '') <> ''", CLE__APP.DBTIPO.DBAZI, strUser)
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>The last download date (em_ultaggmail) of the account strEmail.</summary>
  Public Overridable Function CercaUltAgg(ByVal strEmail As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_ultaggmail FROM emailconf WHERE em_email = @p0 AND em_ultaggmail IS NOT NULL ORDER BY em_ultaggmail DESC", CLE__APP.DBTIPO.DBAZI, strEmail)
    Return True
  End Function

  ''' <summary>Keeps dtUlt as the last download date of the account strEmail.</summary>
  Public Overridable Function AggiornaUltAgg(ByVal strEmail As String, ByVal dtUlt As Date) As Boolean
    ExecutePar("UPDATE emailconf SET em_ultaggmail = @p0 WHERE em_email = @p1", CLE__APP.DBTIPO.DBAZI, dtUlt, strEmail)
    Return True
  End Function

  ''' <summary>The companies whose organization holds the address strEmail.</summary>
  Public Overridable Function DittaEmail(ByVal strEmail As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT DISTINCT codditt FROM organig WHERE og_email = @p0 ORDER BY codditt", CLE__APP.DBTIPO.DBAZI, strEmail)
    Return True
  End Function

  ''' <summary>The nickname of the operator whose social address is strEmail; False when there is none.</summary>
  Public Overridable Function VerificaUtenteSocialDaEmail(ByVal strEmail As String, ByRef strUserNick As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT DISTINCT og_coperat FROM organig WHERE og_email = @p0 AND ISNULL(og_coperat, '') <> ''", CLE__APP.DBTIPO.DBAZI, strEmail)
    If dtt.Rows.Count = 0 Then Return False
    strUserNick = NTSCStr(dtt.Rows(0)("og_coperat"))
    Return True
  End Function
#End Region

#Region "Contatti"
  ''' <summary>The organization rows with the address strEmail (of strDitta when given).</summary>
  Public Overridable Function OrganigDaEmail(ByVal strEmail As String, ByRef dttOut As DataTable, ByVal strDitta As String) As Boolean
    dttOut = OpenRecordsetPar("SELECT codditt, og_progr, og_codlead, og_conto, og_coddest, og_coperat FROM organig WHERE og_email = @p0 AND (@p1 = '' OR codditt = @p1) ORDER BY codditt, og_progr",
      CLE__APP.DBTIPO.DBAZI, strEmail, strDitta)
    Return True
  End Function

  Public Overridable Function CercaContoDaLead(ByVal strDitta As String, ByVal lLead As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT le_conto FROM leads WHERE codditt = @p0 AND le_codlead = @p1 AND ISNULL(le_conto, 0) <> 0", CLE__APP.DBTIPO.DBAZI, strDitta, lLead)
    Return True
  End Function

  ''' <summary>The account of the destination lCoddest of the lead's account.</summary>
  Public Overridable Function CercaDestdivDaLead(ByVal strDitta As String, ByVal lLead As Integer, ByVal lCoddest As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT dd_conto FROM destdiv INNER JOIN leads ON leads.codditt = destdiv.codditt AND le_conto = dd_conto" &
      " WHERE destdiv.codditt = @p0 AND le_codlead = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lLead, lCoddest)
    Return True
  End Function

  Public Overridable Function CercaLeadsDaConto(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT le_codlead FROM leads WHERE codditt = @p0 AND le_conto = @p1 ORDER BY le_codlead", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
    Return True
  End Function

  ''' <summary>The leads with the address strEmail (le_codlead, an_conto, dd_conto), of strDitta or of the companies of dttDitte.</summary>
  Public Overridable Function CercaLeadDaEmail(ByVal strEmail As String, ByRef dttOut As DataTable, ByVal dttDitte As DataTable, ByVal strDitta As String) As Boolean
    dttOut = FiltraDitte(OpenRecordsetPar("SELECT codditt, le_codlead, ISNULL(le_conto, 0) AS an_conto, 0 AS dd_conto FROM leads WHERE le_email = @p0 ORDER BY codditt, le_codlead",
      CLE__APP.DBTIPO.DBAZI, strEmail), dttDitte, strDitta)
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>The accounts with the address strEmail (an_conto and their first lead), of strDitta or of the companies of dttDitte.</summary>
  Public Overridable Function CercaContoDaEmail(ByVal strEmail As String, ByRef dttOut As DataTable, ByVal dttDitte As DataTable, ByVal strDitta As String) As Boolean
    dttOut = FiltraDitte(OpenRecordsetPar("SELECT anagra.codditt, an_conto, ISNULL((SELECT MIN(le_codlead) FROM leads WHERE leads.codditt = anagra.codditt AND le_conto = an_conto), 0) AS le_codlead" &
      " FROM anagra WHERE an_email = @p0 ORDER BY anagra.codditt, an_conto", CLE__APP.DBTIPO.DBAZI, strEmail), dttDitte, strDitta)
    Return dttOut.Rows.Count > 0
  End Function

  Private Shared Function FiltraDitte(ByVal dtt As DataTable, ByVal dttDitte As DataTable, ByVal strDitta As String) As DataTable
    For i As Integer = dtt.Rows.Count - 1 To 0 Step -1
      Dim strCod As String = NTSCStr(dtt.Rows(i)("codditt"))
      If strDitta <> "" Then
        If strCod <> strDitta Then dtt.Rows.RemoveAt(i)
      ElseIf dttDitte IsNot Nothing AndAlso dttDitte.Rows.Count > 0 Then
        If dttDitte.Select("codditt = " & CStrSQL(strCod)).Length = 0 Then dtt.Rows.RemoveAt(i)
      End If
    Next
    dtt.AcceptChanges()
    Return dtt
  End Function
#End Region

#Region "Messaggi"
  ''' <summary>xx_id: the highest message id (0 when none).</summary>
  Public Overridable Function TrovaID(ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordset("SELECT ISNULL(MAX(em_id), 0) AS xx_id FROM emails")
    Return True
  End Function

  ''' <summary>Stores the new message (row 0 of dttEmail) with its recipients and attachments.</summary>
  Public Overridable Function Salva(ByVal dttEmail As DataTable, ByVal dttDest As DataTable, ByVal dttAllegato As DataTable) As Boolean
    Inserisci("emails", dttEmail)
    Inserisci("emaildes", dttDest)
    Inserisci("emailall", dttAllegato)
    dttEmail.AcceptChanges()
    dttDest.AcceptChanges()
    dttAllegato.AcceptChanges()
    Return True
  End Function

  ''' <summary>Inserts the rows of dtt into strTabella, the columns the table has.</summary>
  Private Sub Inserisci(ByVal strTabella As String, ByVal dtt As DataTable)
    If dtt.Rows.Count = 0 Then Exit Sub
    Dim dttStru As DataTable = OpenRecordset("SELECT * FROM " & strTabella & " WHERE 1 = 0")
    Dim lstCol As New List(Of String)
    For Each dc As DataColumn In dttStru.Columns
      If dtt.Columns.Contains(dc.ColumnName) Then lstCol.Add(dc.ColumnName)
    Next
    Dim lstPar As New List(Of String)
    For i As Integer = 0 To lstCol.Count - 1
      lstPar.Add("@p" & i)
    Next
    Dim strSQL As String = "INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")"
    For Each dtr As DataRow In dtt.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      Dim valori As New List(Of Object)
      For Each strCol As String In lstCol
        valori.Add(dtr(strCol))
      Next
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, valori.ToArray)
    Next
  End Sub

  ''' <summary>
  ''' The message strIdEmail of the account already stored, looked up by server id, else by
  ''' message id, else by sender and sent time.
  ''' </summary>
  Public Overridable Function VerificaMailScaricata(ByVal strEmailIndir As String, ByVal strIdEmail As String, ByVal strMsgId As String, ByRef dttOut As DataTable,
                                                    ByVal strMittente As String, ByVal dtOrSend As Date) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_id FROM emails WHERE em_mailserver = @p0 AND (em_idmsgserver = @p1 OR (@p2 <> '' AND em_idmsgest = @p2)" &
      " OR (@p2 = '' AND em_mitt = @p3 AND em_dtorsent = @p4))", CLE__APP.DBTIPO.DBAZI, strEmailIndir, strIdEmail, strMsgId, strMittente, dtOrSend)
    Return True
  End Function

  ''' <summary>Removes an earlier copy of the message of dttEmail (same account and server id) before it is stored again.</summary>
  Public Overridable Function CancellaStessaEmail(ByVal dttEmail As DataTable) As Boolean
    If dttEmail Is Nothing OrElse dttEmail.Rows.Count = 0 Then Return True
    Dim dtt As DataTable = OpenRecordsetPar("SELECT em_id FROM emails WHERE em_mailserver = @p0 AND em_idmsgserver = @p1", CLE__APP.DBTIPO.DBAZI,
      NTSCStr(dttEmail.Rows(0)("em_mailserver")), NTSCStr(dttEmail.Rows(0)("em_idmsgserver")))
    For Each dtr As DataRow In dtt.Rows
      ExecutePar("DELETE FROM emailall WHERE ema_id = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(dtr("em_id")))
      ExecutePar("DELETE FROM emaildes WHERE emd_id = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(dtr("em_id")))
      ExecutePar("DELETE FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(dtr("em_id")))
    Next
    Return True
  End Function

  ''' <summary>The server ids of the messages of the account (in strOnlyFolder when given), with their folder.</summary>
  Public Overridable Function GetMailsCountFromBus(ByVal strDitta As String, ByVal strEmail As String, ByVal strOnlyFolder As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_idmsgserver, em_cartella FROM emails WHERE codditt = @p0 AND em_mailserver = @p1 AND (@p2 = '' OR em_cartella = @p2)",
      CLE__APP.DBTIPO.DBAZI, strDitta, strEmail, strOnlyFolder.Trim)
    Return True
  End Function

  ''' <summary>The messages of the account in the folder strCartella.</summary>
  Public Overridable Function GetBusMailFromFolder(ByVal strDitta As String, ByVal strMailserver As String, ByVal strCartella As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT codditt, em_id, em_idmsgserver, em_letta FROM emails WHERE codditt = @p0 AND em_mailserver = @p1 AND em_cartella = @p2",
      CLE__APP.DBTIPO.DBAZI, strDitta, strMailserver, strCartella)
    Return True
  End Function

  ''' <summary>Sets the read flag of the message lId as the server has it.</summary>
  Public Overridable Function AggMailReadStatus(ByVal strDitta As String, ByVal strMailserver As String, ByVal lId As Integer, ByVal strLetta As String) As Boolean
    ExecutePar("UPDATE emails SET em_letta = @p0 WHERE codditt = @p1 AND em_mailserver = @p2 AND em_id = @p3", CLE__APP.DBTIPO.DBAZI, strLetta.ToUpper, strDitta, strMailserver, lId)
    Return True
  End Function

  ''' <summary>Removes the message lId that the server no longer has, with its recipients and attachments.</summary>
  Public Overridable Function ImpostaEmailDaEliminare(ByVal strDitta As String, ByVal strMailserver As String, ByVal lId As Integer) As Boolean
    If OpenRecordsetPar("SELECT em_id FROM emails WHERE codditt = @p0 AND em_mailserver = @p1 AND em_id = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strMailserver, lId).Rows.Count = 0 Then Return True
    ExecutePar("DELETE FROM emailall WHERE codditt = @p0 AND ema_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    ExecutePar("DELETE FROM emaildes WHERE codditt = @p0 AND emd_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    ExecutePar("DELETE FROM emails WHERE codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    Return True
  End Function
#End Region

#Region "Cartelle"
  ''' <summary>
  ''' The folders of the account, with the columns the synchronization fills: xx_sinc (N: not
  ''' found on the server yet), xx_checksumnew, xx_scartate.
  ''' </summary>
  Public Overridable Function GetBusFolder(ByVal strDitta As String, ByVal strMailServer As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT codditt, ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_tipo, 'N' AS xx_sinc, ISNULL(ed_imapchecksum, '') AS xx_checksumnew, '' AS xx_scartate," &
      " ISNULL(ed_imapchecksum, '') AS ed_imapchecksum FROM emaildir WHERE codditt = @p0 AND ed_mailserver = @p1 ORDER BY ed_cartella", CLE__APP.DBTIPO.DBAZI, strDitta, strMailServer)
    For Each dc As DataColumn In dttOut.Columns
      dc.ReadOnly = False
      dc.AllowDBNull = True
    Next
    Return True
  End Function

  ''' <summary>
  ''' Writes the synchronized folders back: new ones (xx_sinc "I") are added, found ones ("S") get
  ''' their checksum, the ones no longer on the server ("N") are removed when bCancella.
  ''' </summary>
  Public Overridable Function AggBusFolder(ByVal strDitta As String, ByVal strMailServer As String, ByVal strAllegatiDir As String, ByVal dttFolder As DataTable, ByVal bCancella As Boolean) As Boolean
    For Each dtr As DataRow In dttFolder.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      Dim strChk As String = NTSCStr(dtr("xx_checksumnew")) & If(NTSCStr(dtr("xx_scartate")) <> "", "§|§" & NTSCStr(dtr("xx_scartate")), "")
      Select Case NTSCStr(dtr("xx_sinc"))
        Case "I"
          ExecutePar("DELETE FROM emaildir WHERE codditt = @p0 AND ed_mailserver = @p1 AND ed_cartella = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strMailServer, NTSCStr(dtr("ed_cartella")))
          ExecutePar("INSERT INTO emaildir (codditt, ed_mailserver, ed_cartella, ed_liv1, ed_liv2, ed_liv3, ed_tipo, ed_imapchecksum) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
            CLE__APP.DBTIPO.DBAZI, strDitta, strMailServer, NTSCStr(dtr("ed_cartella")), NTSCStr(dtr("ed_liv1")), NTSCStr(dtr("ed_liv2")), NTSCStr(dtr("ed_liv3")), NTSCStr(dtr("ed_tipo")), strChk)
        Case "S"
          ExecutePar("UPDATE emaildir SET ed_imapchecksum = @p0, ed_tipo = @p1 WHERE codditt = @p2 AND ed_mailserver = @p3 AND ed_cartella = @p4",
            CLE__APP.DBTIPO.DBAZI, strChk, NTSCStr(dtr("ed_tipo")), strDitta, strMailServer, NTSCStr(dtr("ed_cartella")))
        Case "N"
          If bCancella Then ExecutePar("DELETE FROM emaildir WHERE codditt = @p0 AND ed_mailserver = @p1 AND ed_cartella = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strMailServer, NTSCStr(dtr("ed_cartella")))
      End Select
    Next
    Return True
  End Function

  ''' <summary>The folder strValore of the account strMailServer, of the company strDitta when given (a sorting rule's destination).</summary>
  Public Overridable Function VerificaCartella(ByVal strDitta As String, ByVal strMailServer As String, ByVal strValore As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT codditt, ed_mailserver, ed_cartella FROM emaildir WHERE (@p0 = '' OR codditt = @p0) AND ed_mailserver = @p1 AND ed_cartella = @p2",
      CLE__APP.DBTIPO.DBAZI, strDitta, strMailServer, strValore)
    Return True
  End Function
#End Region
End Class
