' Reads and updates application data through the company database connection, sending each
' statement through OpenRecordset or Execute with CLE__APP.DBTIPO.DBAZI. Every method builds its
' SQL text by concatenation, quoting values with CLN__STD.CStrSQL, and turns any failure into an
' NTSException carrying the failing statement from CLN__STD.GestError. The backup routine runs
' several queries in order: it reads the server clock, then the compatibility level of msdb, then
' either full-backup or log-backup history. Each later query depends on values set by the earlier
' ones. The other methods are independent single-query lookups or updates keyed by company code
' and operator name.
Partial Public Class CLD__MENU
  Inherits CLD__BASE

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' restituisce la data ultimo backup della specifica DB
  ''' </summary>
  ''' <param name="strNomeDb">nome del database di cui si vuole verificare l'ultimo backup</param>
  ''' -----------------------------------------------------------------------------
  Public Function GetLastBackup(ByVal strNomeDb As String, ByVal bLog As Boolean, ByRef dtServerDate As Date) As Date
    ' Starts empty so the Catch block reports whichever statement was last built, or nothing if
    ' the failure came before the first query.
    Dim strSQL As String = ""
    Dim rec As DataSet
    Dim bTruncLog As Boolean
    Dim dtBkp As Date
    Dim bSql2000 As Boolean = False
    Dim bSql2005 As Boolean = False

    ' Fallback result: when no matching backup row is found, callers get this fixed early date
    ' rather than an unset Date.
    dtBkp = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))
    ' Starting as True means that if the recovery-property query returns no row, the log branch
    ' takes the truncating path and returns the current time.
    bTruncLog = True
    bSql2000 = False
    bSql2005 = False

    Try
      'prelevo la data del server
      strSQL = "SELECT GETDATE() as ServerDate "
      If strNomeDb.ToUpper = oApp.DbAp.Nome.ToUpper Then
        rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
      Else
        rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
      End If
      ' dtServerDate is assigned only when a row comes back; otherwise the caller's ByRef value
      ' stays as it was.
      If rec.Tables("TMP").Rows.Count > 0 Then
        dtServerDate = CLN__STD.NTSCDate(rec.Tables("TMP").Rows(0)("ServerDate"))
      End If
      rec.Tables.Clear()

      ' bLog False checks full database backups (type 'D'); the bLog True block below checks log
      ' backups (type 'L'). Exactly one of the two blocks runs.
      If bLog = False Then
        'Prelevo il livello di compatibilità di msdb
        strSQL = "SELECT cmptlevel FROM master.dbo.sysdatabases WHERE name = 'msdb'"
        If UCase(strNomeDb) = UCase(oApp.DbAp.Nome) Then
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        Else
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        End If

        If rec.Tables("TMP").Rows.Count > 0 Then
          If Not rec.Tables("TMP").Rows(0)("cmptlevel") Is Nothing Then
            ' Level 80 appends a flags = 0 filter and a level of 90 or more appends is_snapshot =
            ' 0. The two tests cannot both hold, so at most one extra filter is added.
            If CLN__STD.NTSCInt(rec.Tables("TMP").Rows(0)("cmptlevel")) = 80 Then
              bSql2000 = True
            End If
            If CLN__STD.NTSCInt(rec.Tables("TMP").Rows(0)("cmptlevel")) >= 90 Then
              bSql2005 = True
            End If
          End If
        End If
        rec.Tables.Clear()

        'prelevo per il DB di input la sua data dell'ultimo backup
        strSQL = "SELECT TOP 1 backup_finish_date FROM msdb.dbo.backupset WHERE type = 'D' AND database_name = " & CLN__STD.CStrSQL(strNomeDb) & " "
        If bSql2000 = True Then
          strSQL = strSQL & "AND flags = 0 "
        End If
        If bSql2005 = True Then
          strSQL = strSQL & "AND is_snapshot = 0 "
        End If
        strSQL = strSQL & "ORDER BY backup_finish_date DESC"

        If strNomeDb.ToUpper = oApp.DbAp.Nome.ToUpper Then
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        Else
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        End If
        If rec.Tables("TMP").Rows.Count > 0 Then
          dtBkp = CLN__STD.NTSCDate(rec.Tables("TMP").Rows(0)("backup_finish_date"))
        End If
      End If

      If bLog = True Then
        'Prelevo per il DB di input il flag impostato su recovery simple/full altrimenti
        strSQL = "SELECT DATABASEPROPERTY(" & CLN__STD.CStrSQL(strNomeDb) & ", 'IsTruncLog') AS TruncLog"
        If strNomeDb.ToUpper = oApp.DbAp.Nome.ToUpper Then
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        Else
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        End If
        If rec.Tables("TMP").Rows.Count > 0 Then
          bTruncLog = CLN__STD.NTSCInt(rec.Tables("TMP").Rows(0)("TruncLog"))
        End If
        rec.Tables.Clear()

        'Prelevo il livello di compatibilità di msdb
        strSQL = "SELECT cmptlevel FROM master.dbo.sysdatabases WHERE name = 'msdb'"
        If strNomeDb.ToUpper = oApp.DbAp.Nome.ToUpper Then
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        Else
          rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
        End If

        If rec.Tables("TMP").Rows.Count > 0 Then
          If Not rec.Tables("TMP").Rows(0)("cmptlevel") Is Nothing Then
            If CLN__STD.NTSCInt(rec.Tables("TMP").Rows(0)("cmptlevel")) = 80 Then
              bSql2000 = True
            End If
            If CLN__STD.NTSCInt(rec.Tables("TMP").Rows(0)("cmptlevel")) >= 90 Then
              bSql2005 = True
            End If
          End If
        End If
        rec.Tables.Clear()

        ' Log backup history is read only when the log does not truncate itself. Otherwise the
        ' client's current time is returned, not dtServerDate, so callers see the log backup as
        ' just taken.
        If bTruncLog = False Then
          'prelevo per il DB di input la sua data dell'ultimo backup
          strSQL = "SELECT TOP 1 backup_finish_date FROM msdb.dbo.backupset WHERE type = 'L' AND database_name = " & CLN__STD.CStrSQL(strNomeDb) & " "
          If bSql2000 = True Then
            strSQL = strSQL & "AND flags = 0 "
          End If
          If bSql2005 = True Then
            strSQL = strSQL & "AND is_snapshot = 0 "
          End If
          strSQL = strSQL & "ORDER BY backup_finish_date DESC"

          If strNomeDb.ToUpper = oApp.DbAp.Nome.ToUpper Then
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
          Else
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TMP")
          End If
          If rec.Tables("TMP").Rows.Count > 0 Then
            dtBkp = CLN__STD.NTSCDate(rec.Tables("TMP").Rows(0)("backup_finish_date"))
          End If
        Else
          dtBkp = DateTime.Now
        End If
      End If

      Return dtBkp

    Catch ex As Exception
      ' Every error, including SQL failures and missing columns, is rethrown as NTSException
      ' together with the last SQL text.
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  ''' <summary>
  ''' Overwrites the password and expiry of the operat rows whose OpNome matches. An lGGScad of 0
  ''' sets a fixed far-future expiry. Otherwise the expiry is today's client date plus lGGScad days,
  ''' e.g. 30 gives thirty days from now, and a negative value gives a past date. Returns True even
  ''' when no row matched, since the Execute result is not checked.
  ''' </summary>
  Public Function SaveOperatorePwd(ByVal strOp As String, ByVal strPwd As String, ByVal lGGScad As Integer) As Boolean
    Dim strSQL As String = ""
    Try

      strSQL = "UPDATE operat SET OpPasswd = " & CLN__STD.CStrSQL(strPwd) & ", "
      If lGGScad = 0 Then
        strSQL = strSQL & " OpDatscad = " & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099"))
      Else
        strSQL = strSQL & " OpDatscad = " & CLN__STD.CDataSQL(DateAdd(DateInterval.Day, lGGScad, Date.Now).ToShortDateString())
      End If

      strSQL = strSQL & " WHERE OpNome = " & CLN__STD.CStrSQL(strOp)
      Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  ''' <summary>
  ''' Replaces dsOut with every crmop column for the given company and operator, in table "CRMOP".
  ''' It returns True on success even when zero rows are found.
  ''' </summary>
  Public Function LegTabeCrmop(ByVal strDitta As String, ByVal strOperat As String, ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = ""
    Try

      strSQL = "SELECT * FROM crmop WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND cop_opnome = " & CLN__STD.CStrSQL(strOperat)
      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "CRMOP")

      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
    End Try
  End Function

  ' 21.0.1
  '''<summary>
  ''' Data una ditta e un operatore restituisce il codice organizzazione presente nell'obiettivo del modulo
  '''</summary> 
  Public Overridable Function RitornaCodorgaDaOpnome(ByVal strDitta As String, Optional ByRef nCodcageorganig As Integer = 0, Optional ByVal strUserNome As String = "") As Integer

    ' Returns og_progr from the organig row for the company whose og_codlead and og_conto are both
    ' 0 and whose og_coperat is the operator. An empty strUserNome falls back to the logged-in
    ' user. With no row it returns 0 and leaves nCodcageorganig unchanged; otherwise og_codcage is
    ' written to that ByRef argument.
    Dim strSQL As String = ""
    Dim rec As New DataSet
    Dim nOgProgr As Integer = 0

    Try
      'LEGGO SULLA RIGA DELL'OBIETTIVO

      If strUserNome = "" Then strUserNome = oApp.User.Nome
      strSQL = "SELECT top 1 og_progr, og_codcage FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
        " AND og_codlead = 0 and og_conto = 0  AND og_coperat = " & CLN__STD.CStrSQL(strUserNome)

      rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORGANIG")
      If rec.Tables("ORGANIG").Rows.Count > 0 Then
        nOgProgr = CLN__STD.NTSCInt(rec.Tables("ORGANIG").Rows(0)("og_progr"))
        nCodcageorganig = CLN__STD.NTSCInt(rec.Tables("ORGANIG").Rows(0)("og_codcage"))
      End If
      rec.Tables.Clear()

      Return nOgProgr
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
    End Try
  End Function

End Class
