Option Strict Off
Option Explicit On

''' <summary>
''' Data access of the outgoing mail (CLEXXWMAI): the operator's sender accounts (emailconf joined to
''' the company organization), the accounts he may send on behalf of (emaildac), the stored messages
''' (emails, emaildes, emailall), the IMAP folders of an account (emaildir) and the signature.
''' </summary>
Public Class CLDXXWMAI
  Inherits CLD__BASE

  ''' <summary>The accounts of strUser, each with the company whose organization lists it (blank when none).</summary>
  Public Overridable Function CaricaMittenti(ByVal strUser As String, ByRef dttMitt As DataTable) As Boolean
    dttMitt = OpenRecordsetPar("SELECT ISNULL(organig.codditt, '') AS codditt, em_email FROM emailconf" &
      " LEFT JOIN organig ON em_user = og_coperat AND em_email = og_email" &
      " WHERE em_user = @p0 ORDER BY em_email", CLE__APP.DBTIPO.DBAZI, strUser)
    Return True
  End Function

  ''' <summary>The organization rows of the operator strUser in company strDitta.</summary>
  Public Overridable Function CaricaOrganizzazioneUtenteCorrente(ByVal strDitta As String, ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM organig WHERE codditt = @p0 AND og_coperat = @p1 ORDER BY og_progr", CLE__APP.DBTIPO.DBAZI, strDitta, strUser)
    Return True
  End Function

  ''' <summary>The name of the organization row that holds the address strEmail in company strDitta.</summary>
  Public Overridable Function CaricaNomeDaIndirizzo(ByVal strDitta As String, ByVal strEmail As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT og_descont, og_descont2 FROM organig WHERE codditt = @p0 AND og_email = @p1 ORDER BY og_progr", CLE__APP.DBTIPO.DBAZI, strDitta, strEmail)
    Return True
  End Function

  ''' <summary>The accounts shared with strUser, on whose behalf he may send.</summary>
  Public Overridable Function CaricaPerContoDi(ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT DISTINCT eda_mailserver, eda_mailserver AS xx_cod FROM emaildac WHERE eda_operat = @p0 ORDER BY eda_mailserver", CLE__APP.DBTIPO.DBAZI, strUser)
    Return True
  End Function

  ''' <summary>The sending data of the account strEmail of the current operator (emailconf).</summary>
  Public Overridable Function CaricaDatiAccount(ByVal strEmail As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM emailconf WHERE em_email = @p0 AND em_user = @p1", CLE__APP.DBTIPO.DBAZI, strEmail, oApp.User.Nome)
    Return True
  End Function

  ''' <summary>The signature of the account strEmail of the current operator.</summary>
  Public Overridable Function LeggiFirma(ByVal strEmail As String, ByVal strDitta As String, ByRef dttFirma As DataTable) As Boolean
    dttFirma = OpenRecordsetPar("SELECT ISNULL(em_firmamail, '') AS em_firmamail FROM emailconf WHERE em_email = @p0 AND em_user = @p1", CLE__APP.DBTIPO.DBAZI, strEmail, oApp.User.Nome)
    If dttFirma.Rows.Count = 0 Then dttFirma.Rows.Add("")
    Return True
  End Function

  ''' <summary>A stored message with its recipients (EMAILDES) and attachments (EMAILALL).</summary>
  Public Overridable Function LeggiDatiEmail(ByVal lId As Integer, ByRef dsOut As DataSet) As Boolean
    If dsOut Is Nothing Then dsOut = New DataSet
    For Each strTab As String In New String() {"EMAILS", "EMAILDES", "EMAILALL"}
      If dsOut.Tables.Contains(strTab) Then dsOut.Tables.Remove(strTab)
    Next
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, lId)
    dtt.TableName = "EMAILS" : dsOut.Tables.Add(dtt)
    dtt = OpenRecordsetPar("SELECT * FROM emaildes WHERE emd_id = @p0", CLE__APP.DBTIPO.DBAZI, lId)
    dtt.TableName = "EMAILDES" : dsOut.Tables.Add(dtt)
    dtt = OpenRecordsetPar("SELECT * FROM emailall WHERE ema_id = @p0 ORDER BY ema_riga", CLE__APP.DBTIPO.DBAZI, lId)
    dtt.TableName = "EMAILALL" : dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The stored message whose server id is strIdMsgServer in company strDitta.</summary>
  Public Overridable Function CercaEmailAllegata(ByVal strDitta As String, ByVal strIdMsgServer As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_id FROM emails WHERE codditt = @p0 AND em_idmsgserver = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strIdMsgServer)
    Return True
  End Function

  ''' <summary>
  ''' The IMAP folders of the account strEmail where a copy sent to oneself arrives (inbox, ed_tipo
  ''' "A") and where it is kept (sent, ed_tipo "I"); False when the account has either missing.
  ''' </summary>
  Public Overridable Function GetImapPostaArrivoInviata(ByVal strDitta As String, ByVal strEmail As String, ByRef strArrivo As String, ByRef strInviata As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT ed_tipo, ed_cartella FROM emaildir WHERE codditt = @p0 AND ed_mailserver = @p1 AND ed_tipo IN ('A', 'I')", CLE__APP.DBTIPO.DBAZI, strDitta, strEmail)
    strArrivo = "" : strInviata = ""
    For Each dtr As DataRow In dtt.Rows
      If CLN__STD.NTSCStr(dtr("ed_tipo")) = "A" Then strArrivo = CLN__STD.NTSCStr(dtr("ed_cartella")) Else strInviata = CLN__STD.NTSCStr(dtr("ed_cartella"))
    Next
    Return strArrivo <> "" AndAlso strInviata <> ""
  End Function

  ''' <summary>Moves the draft lBozza to the sent mail, dated now (nothing when lBozza is 0).</summary>
  Public Overridable Function SpostaInPostaInviata(ByVal lBozza As Integer) As Boolean
    If lBozza = 0 Then Return True
    ExecutePar("UPDATE emails SET em_cartella = @p0, em_dtorsent = @p1 WHERE em_id = @p2", CLE__APP.DBTIPO.DBAZI, "Posta inviata", Now, lBozza)
    Return True
  End Function

  ''' <summary>
  ''' Deletes the draft lBozza of company strDitta (its recipients and attachments too) and the
  ''' folder strDirAllegati that holds its attachment files (nothing when lBozza is 0).
  ''' </summary>
  Public Overridable Function DeleteMail(ByVal strDitta As String, ByVal strMitt As String, ByVal lBozza As Integer, ByVal strDirAllegati As String) As Boolean
    If lBozza = 0 Then Return True
    ExecutePar("DELETE FROM emailall WHERE codditt = @p0 AND ema_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lBozza)
    ExecutePar("DELETE FROM emaildes WHERE codditt = @p0 AND emd_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lBozza)
    ExecutePar("DELETE FROM emails WHERE codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lBozza)
    If strDirAllegati <> "" AndAlso System.IO.Directory.Exists(strDirAllegati) Then System.IO.Directory.Delete(strDirAllegati, True)
    Return True
  End Function

  ''' <summary>
  ''' Stores the message of ds (row 0 of EMAILS and the rows of EMAILALL) under a new id lId of
  ''' company strDitta.
  ''' </summary>
  Public Overridable Function SalvaEmail(ByVal strDitta As String, ByVal ds As DataSet, ByRef lId As Integer) As Boolean
    lId = NTSCInt(OpenRecordset("SELECT ISNULL(MAX(em_id), 0) + 1 AS xx_id FROM emails").Rows(0)("xx_id"))
    Dim dttEmail As DataTable = ds.Tables("EMAILS").Clone()
    dttEmail.ImportRow(ds.Tables("EMAILS").Rows(0))
    dttEmail.Rows(0)("em_id") = lId
    dttEmail.Rows(0)("codditt") = strDitta
    ScriviTabellaSemplice(strDitta, "emails", dttEmail, "", "", "")
    Dim dttAll As DataTable = ds.Tables("EMAILALL").Clone()
    For Each dtr As DataRow In ds.Tables("EMAILALL").Rows
      dttAll.ImportRow(dtr)
      dttAll.Rows(dttAll.Rows.Count - 1)("ema_id") = lId
    Next
    If dttAll.Rows.Count > 0 Then ScriviTabellaSemplice(strDitta, "emailall", dttAll, "", "", "")
    ds.Tables("EMAILS").Rows(0)("em_id") = lId
    For Each dtr As DataRow In ds.Tables("EMAILALL").Rows
      dtr("ema_id") = lId
    Next
    Return True
  End Function
End Class
