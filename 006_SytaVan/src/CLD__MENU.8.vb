' Social-area data access for the menu class: it reads and writes per-operator defaults, agenda
' data, operator records, relations between operators and message threads in the DBAZI database,
' building SQL text and passing it to OpenRecordset or Execute. Most queries filter on the
' logged-in operator from oApp.User.Nome. SocialGetDataAgenda and the four-argument
' SocialGetMessaggi first offer the call to CheckInvokeCustomFunction and run their standard logic
' only when it returns False. SocialCancellaRelaz alone opens its own connection and transaction.
' Errors are wrapped into NTSException through GestError, except in SocialGetUserEsistenti, which
' only logs.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLD__MENU
  Inherits CLD__BASE

#Region " Social "

  ''' <summary>
  ''' Upserts the current operator's sudefault row: with no row for spt_coperat an INSERT is built
  ''' from dttDefault's columns and first row, otherwise an UPDATE of those columns. dttDefault
  ''' needs at least one row, since Rows(0) is read in both branches.
  ''' </summary>
  Public Overridable Function SocialSalvaDefault(ByVal dttDefault As DataTable) As Boolean
    Dim dttUser As DataTable
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT sudefault.* " & _
               "FROM sudefault " & _
               " WHERE spt_coperat = " & CStrSQL(oApp.User.Nome)
      dttUser = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      ' The SELECT serves only as an existence test; its rows are never read.
      If dttUser.Rows.Count = 0 Then
        strSQL = "INSERT INTO sudefault " & _
                 GetQueryInsertField(dttDefault, "spt_", "") & " VALUES " & _
                 Me.GetQueryInsertValue(dttDefault, dttDefault.Rows(0), "spt_", "")
        Execute(strSQL, DBTIPO.DBAZI, Nothing)
      Else
        strSQL = "UPDATE sudefault SET " & _
                 Me.GetQueryUpdate(dttDefault, dttDefault.Rows(0), "spt_", "") & _
                 " WHERE spt_coperat = " & CStrSQL(oApp.User.Nome)
        Execute(strSQL, DBTIPO.DBAZI, Nothing)
      End If

      Return True

    Catch ex As Exception
      ' strSQL is handed to GestError so the failing statement text travels with the error.
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Overload that fixes bAgenda to True; the ByRef flags and dttOut pass straight through, so the
  ''' inner call's outputs reach the caller.
  ''' </summary>
  Public Overridable Function SocialGetDataAgenda(ByVal strDitta As String, ByVal strDataStart As String, ByVal strDataEnd As String, _
                                                  ByVal strBusUser As String, ByRef bDaeseguire As Boolean, ByRef bEseguito As Boolean, _
                                                  ByRef bAnnullato As Boolean, ByRef dttOut As DataTable) As Boolean
    Try
      Return SocialGetDataAgenda(strDitta, strDataStart, strDataEnd, strBusUser, bDaeseguire, bEseguito, _
                                 bAnnullato, dttOut, True)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function SocialGetDataAgenda(ByVal strDitta As String, ByVal strDataStart As String, ByVal strDataEnd As String, _
                                                  ByVal strBusUser As String, ByRef bDaeseguire As Boolean, ByRef bEseguito As Boolean, _
                                                  ByRef bAnnullato As Boolean, ByRef dttOut As DataTable, ByVal bAgenda As Boolean) As Boolean
    Try
      Dim InvokeLst As ArrayList
      Dim InvokeRet As Object = Nothing

      ' Arguments go into the list in declaration order, so positions 4 to 7 hold the ByRef values
      ' that are read back after a custom implementation has run.
      InvokeLst = New ArrayList(New Object() {strDitta, strDataStart, strDataEnd, strBusUser, bDaeseguire, bEseguito, _
                                              bAnnullato, dttOut, bAgenda})
      ' When this returns True, InvokeRet becomes the result and the standard path is skipped.
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, InvokeLst, InvokeRet) Then
        bDaeseguire = InvokeLst(4)
        bEseguito = InvokeLst(5)
        bAnnullato = InvokeLst(6)
        dttOut = InvokeLst(7)

        Return InvokeRet
      End If

      ' GetDataAgendaSTD takes bAgenda before the three flags, unlike this method's own parameter
      ' order.
      Return GetDataAgendaSTD(strDitta, strDataStart, strDataEnd, strBusUser, bAgenda, bDaeseguire, bEseguito, bAnnullato, dttOut)

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Returns, as column cod, the other operators linked to the current one in acccrm for the given
  ''' company, leaving out the operator's own name.
  ''' </summary>
  Public Overridable Function SocialGetUserAgenda(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String

    Try
      strSQL = "SELECT opcr_alopnome AS cod FROM acccrm WHERE codditt = " & CStrSQL(strDitta) & _
                " AND opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                " AND opcr_alopnome <> " & CStrSQL(oApp.User.Nome) & _
                " ORDER BY codditt, opcr_opnome, opcr_alopnome"

      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function SocialListaProssimeAttivit(ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    ' With Now at 10:20, dtTodoDal is 10:05, so activities planned for any later date, or for
    ' today at 10:05 or after, qualify.
    Dim dtTodoDal As Date = Now.AddMinutes(-15)

    Try
      ' TOP 50 is taken inside the subquery ordered by date and time, so the 50 earliest open
      ' activities (ca_status 'D') involving the operator are kept, then joined to tabtaco for
      ' tb_color and reordered.
      strSQL = " SELECT cract.*, tabtaco.tb_color " & _
               " FROM (SELECT DISTINCT TOP 50 cract.* " & _
               "         FROM cract INNER JOIN cractopp ON cap_codcrac = ca_codcrac AND cract.codditt = cractopp.codditt "
      ' On Unicode databases the operator name literal is cast to nvarchar(20) before the IN
      ' comparison; otherwise the plain literal is used.
      If oApp.Db.SQLUnicode Then
        strSQL = strSQL & _
               "                WHERE cast(" & CStrSQL(oApp.User.Nome) & " as nvarchar(20)) IN (ca_opnome, ca_opnomeinc, cap_opcrmincpr)"
      Else
        strSQL = strSQL & _
               "                WHERE " & CStrSQL(oApp.User.Nome) & " IN (ca_opnome, ca_opnomeinc, cap_opcrmincpr) "
      End If
      ' The time is compared as hour*100+minute divided by 100, e.g. 10:05 gives 1005/100 = 10.05,
      ' which is passed through ConvOra60Ora100 with oApp.NDecSuTempiDiba decimals before being
      ' compared with ca_oraprev.
      strSQL = strSQL & _
               "    AND (ca_dataprev > " & CDataSQL(dtTodoDal) & _
               "     OR (ca_dataprev = " & CDataSQL(dtTodoDal) & " AND ca_oraprev >= " & CDblSQL(ConvOra60Ora100(NTSCDec((dtTodoDal.Hour * 100 + dtTodoDal.Minute) / 100), oApp.NDecSuTempiDiba)) & "))" & _
               "    AND ca_status = 'D' ORDER BY ca_dataprev, ca_oraprev) " & _
               " AS cract INNER JOIN tabtaco ON ca_codtaco = tb_codtaco AND cract.codditt = tabtaco.codditt " & _
               " ORDER BY ca_dataprev, ca_oraprev"

      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Updates the operat row with dtrRow's opNome, using the SET list GetQueryUpdate builds from the
  ''' row's own table with the "Op" prefix.
  ''' </summary>
  Public Overridable Function SocialSalvaUser(ByVal dtrRow As DataRow) As Boolean
    Dim strSQL As String = ""
    Try
      'salvo sul db
      strSQL = "UPDATE operat SET " & _
               Me.GetQueryUpdate(dtrRow.Table, dtrRow, "Op", "") & _
               " WHERE opNome = " & CStrSQL(dtrRow("opNome"))

      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Only opSutipouser is changed to 'N'; opAbil is left as it is.
  ''' </summary>
  Public Overridable Function SocialNoSocialUser(ByVal strUser As String) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "UPDATE operat SET opSutipouser = 'N' " & _
               " WHERE opNome = " & CStrSQL(strUser)
      Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' No row is removed: the operator is disabled by setting opAbil to 'N', which drops it from the
  ''' lists in SocialCaricaUserRelaz and SocialGetUserEsistenti that require opAbil = 'S'.
  ''' </summary>
  Public Overridable Function SocialDeleteUser(ByVal strUser As String) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "UPDATE operat SET opAbil = 'N' " & _
               " WHERE opNome = " & CStrSQL(strUser)
      Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Deactivates every surelaz row where the operator is on either side, sur_opnome or sur_opnome2,
  ''' with the same Unicode cast rule as the activity list.
  ''' </summary>
  Public Overridable Function SocialBloccaTutteLeRelazioni(ByVal strUser As String) As Boolean
    Dim strSQL As String = ""

    Try
      If oApp.Db.SQLUnicode Then
        strSQL = "UPDATE surelaz SET sur_attiva = 'N'" & _
                 " WHERE cast(" & CStrSQL(strUser) & " as nvarchar(20)) IN (sur_opnome, sur_opnome2)"
      Else
        strSQL = "UPDATE surelaz SET sur_attiva = 'N'" & _
                 " WHERE " & CStrSQL(strUser) & " IN (sur_opnome, sur_opnome2)"
      End If

      Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Works in two steps: collects the sur_opnome2 partners of strUser's active relations, then
  ''' loads the enabled operat rows for them.
  ''' </summary>
  Public Overridable Function SocialCaricaUserRelaz(ByVal strUser As String, ByRef dttOut As DataTable) As Boolean
    Dim dttTmp As DataTable = Nothing
    Dim strSQL As String = ""
    Dim strListaUser As String = ""
    Dim i As Integer

    Try
      strSQL = "SELECT sur_opnome2 " & _
               "FROM surelaz " & _
               " WHERE sur_opnome = " & CStrSQL(strUser) & _
               " AND sur_attiva = 'S'"
      dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      'lista degli utenti con relazione attiva
      For i = 0 To dttTmp.Rows.Count - 1
        ' Each partner is passed through CStrSQL and followed by ", "; the trailing two characters
        ' are cut below before the list goes into IN.
        strListaUser &= CStrSQL(dttTmp.Rows(i)("sur_opnome2")) & ", "
      Next

      ' With no partners the IN list would be empty, so a separate query filtered on opNome = ''
      ' is run, still giving dttOut the operat column layout.
      If strListaUser.Length > 0 Then
        strListaUser = strListaUser.Remove(strListaUser.Length - 2)

        'riempio la lista degli users
        strSQL = "SELECT operat.* " & _
                 "FROM operat " & _
                 " WHERE opNome IN (" & strListaUser & ") AND opAbil = 'S'"

        dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
      Else
        strSQL = "SELECT operat.* " & _
                 "FROM operat " & _
                 " WHERE opNome = ''"
        dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
      End If

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Deactivates the relation between two operators in both directions in one transaction: pass 0
  ''' looks for the active row owned by strUser2 pointing to strUser1, pass 1 for the reverse; each
  ''' found row loses its suliste entries and is flagged inactive.
  ''' </summary>
  Public Overridable Function SocialCancellaRelaz(ByVal strUser1 As String, _
                                                  ByVal strUser2 As String) As Boolean
    Dim conDb As Common.DbConnection = Nothing
    Dim dtt As New DataTable
    Dim strSQL As String = ""
    Dim i As Integer

    Try
      conDb = ApriDB(DBTIPO.DBAZI)
      ApriTrans(conDb)

      'In modo da disattivare la relazione inversa
      For i = 0 To 1

        If i = 0 Then
          strSQL = "SELECT sur_relid" & _
                   " FROM surelaz " & _
                   " WHERE sur_opnome2 = " & CStrSQL(strUser1) & _
                   " AND sur_opnome = " & CStrSQL(strUser2) & _
                   " AND sur_attiva = 'S'"
          ' Reads go through conDb so they run on the transaction's connection.
          dtt = OpenRecordset(strSQL, DBTIPO.DBAZI, conDb)
        Else
          strSQL = "SELECT sur_relid" & _
                   " FROM surelaz " & _
                   " WHERE sur_opnome2 = " & CStrSQL(strUser2) & _
                   " AND sur_opnome = " & CStrSQL(strUser1) & _
                   " AND sur_attiva = 'S'"
          dtt = OpenRecordset(strSQL, DBTIPO.DBAZI, conDb)
        End If

        'cancello la relazione, asserendo che esista un solo record
        If dtt.Rows.Count > 0 Then
          ' The activity log entry is written only on pass 0, so one call records at most one log
          ' line even when both directions exist.
          If i = 0 Then
            ScriviActLog("", "BSXXSOCI", "SURELAZ", "SURELAZ", _
                         " WHERE sur_relid = " & NTSCInt(dtt.Rows(0)("sur_relid")), _
                         "A", "D", oApp.Tr(Me, 130016805397209311, "L'utente |" & oApp.User.Nome & "| ha disattivato la relazione tra |" & strUser1 & "| e |" & strUser2 & "|"), False)
          End If

          ' suliste rows and the relation flag are changed on the same connection, so a failure in
          ' either pass rolls back both passes.
          strSQL = "DELETE FROM suliste " & _
                   " WHERE sul_relid = " & NTSCInt(dtt.Rows(0)("sur_relid"))
          Execute(strSQL, DBTIPO.DBAZI, conDb)

          strSQL = "UPDATE surelaz SET sur_attiva = 'N' WHERE sur_relid = " & NTSCInt(dtt.Rows(0)("sur_relid"))
          Execute(strSQL, DBTIPO.DBAZI, conDb)
        End If
      Next

      ChiudiTrans()
      conDb.Close()

      Return True

    Catch ex As Exception
      ' On failure an open transaction is rolled back and the connection closed before the error
      ' is rethrown.
      If IsInTrans Then AnnullaTrans()
      If Not conDb Is Nothing AndAlso conDb.State = ConnectionState.Open Then conDb.Close()
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function SocialGetMessaggi(ByRef dttOut As DataTable) As Boolean
    Try
      ' No TOP limit, no cached table, and a throwaway new-message flag.
      Return SocialGetMessaggi(dttOut, 0, Nothing, Nothing)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Returns the threads (em_ogprogr) the operator received as emd_tipodes 'B', newest first. In
  ''' IsBis mode it adds display columns and fills them, reusing values from dttMsgPrec where a
  ''' thread's LAST_UPDATE is unchanged and querying only the rest.
  ''' </summary>
  Public Overridable Function SocialGetMessaggi(ByRef dttOut As DataTable, ByVal nTop As Integer, _
                                                ByRef dttMsgPrec As DataTable, ByRef bIS_HasNewMsg As Boolean) As Boolean
    Dim strSQL As String = ""
    Dim dttTestoMsg As New DataTable
    Dim dttTmp As New DataTable
    Dim drNew As DataRow()
    Dim strNomeDestMsg As String = ""
    Dim drTmp As DataRow
    Dim drVoce As DataRow
    Dim i As Integer

    Try
      Dim InvokeLst As ArrayList
      Dim InvokeRet As Object = Nothing

      InvokeLst = New ArrayList(New Object() {dttOut, nTop, dttMsgPrec, bIS_HasNewMsg})
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, InvokeLst, InvokeRet) Then
        dttOut = InvokeLst(0)
        dttMsgPrec = InvokeLst(2)
        bIS_HasNewMsg = InvokeLst(3)

        Return InvokeRet
      End If

      ' TOP is added only in IsBis mode with nTop above zero; otherwise every thread is returned.
      strSQL = "SELECT " & IIf(IsBis() AndAlso nTop > 0, "TOP " & nTop.ToString(), "").ToString() & _
               " em_ogprogr AS ID, MAX(em_dtorsent) AS LAST_UPDATE" & _
               " FROM emails " & _
               " WHERE em_tipo = 'S' " & _
               "   AND em_cartella IS NULL " & _
               "   AND em_id IN (SELECT emd_id FROM emaildes " & _
               "                  WHERE emd_opdest = " & CStrSQL(oApp.User.Nome) & _
               "                    AND emd_tipodes = 'B') " & _
               " GROUP BY em_ogprogr " & _
               " ORDER BY MAX(em_dtorsent) DESC "

      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      If IsBis() Then
        dttOut.Columns.Add("em_dtorsent", GetType(Date))
        dttOut.Columns.Add("em_testomsg", GetType(String))
        dttOut.Columns.Add("xx_msgdestin", GetType(String))

        If Not dttMsgPrec Is Nothing Then
          For Each drVoce In dttOut.Rows
            ' A cached row is copied only when LAST_UPDATE is equal, so a thread with a newer
            ' message keeps an empty em_testomsg and is reloaded below.
            drNew = dttMsgPrec.Select("id = " & drVoce("id").ToString())
            For i = 0 To drNew.Length - 1
              drTmp = drNew(i)
              If drTmp("LAST_UPDATE").Equals(drVoce("LAST_UPDATE")) Then
                drVoce("em_dtorsent") = drTmp("em_dtorsent")
                drVoce("em_testomsg") = drTmp("em_testomsg")
                drVoce("xx_msgdestin") = drTmp("xx_msgdestin")
                Exit For
              End If
            Next
          Next
          dttOut.AcceptChanges()
        End If

        For Each drVoce In dttOut.Rows
          ' Rows that already have text are skipped; any other row marks bIS_HasNewMsg True, which
          ' is never reset to False here, so the caller's starting value otherwise stays.
          If CStr(NTSCStr(drVoce("em_testomsg"))).Trim() <> "" Then
            Continue For
          End If

          bIS_HasNewMsg = True

          strNomeDestMsg = ""
          ' Recipients come from the thread's first message (lowest em_id), excluding the current
          ' operator.
          strSQL = "SELECT emd_opdest AS nome" & _
                   " FROM emaildes " & _
                   " INNER JOIN emails ON em_id = emd_id " & _
                   " WHERE em_tipo = 'S' " & _
                   " AND em_ogprogr = " & drVoce("id").ToString() & _
                   " AND emd_opdest <> " & CStrSQL(oApp.User.Nome) & _
                   " AND em_id = (SELECT MIN(em_id) FROM emails AS e2 " & _
                   "                    WHERE e2.em_tipo = emails.em_tipo " & _
                   "                    AND e2.em_ogprogr = emails.em_ogprogr) "
          dttTestoMsg = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)


          'memorizzo i destinatari del messaggio
          For i = 0 To dttTestoMsg.Rows.Count - 1
            strNomeDestMsg = strNomeDestMsg & ", " & NTSCStr(dttTestoMsg.Rows(i)("nome"))
            ' At most two names are listed; with five recipients the loop builds ", A, B e altri
            ' 3", and Substring(2) below removes the leading separator.
            If i = 1 And dttTestoMsg.Rows.Count > 2 Then
              strNomeDestMsg = strNomeDestMsg & oApp.Tr(Me, 130392946648744987, " e altri ") & (dttTestoMsg.Rows.Count - 2)
              Exit For
            End If
          Next

          If strNomeDestMsg.Length > 0 Then
            strNomeDestMsg = strNomeDestMsg.Substring(2)
          End If

          drVoce("em_dtorsent") = drVoce("LAST_UPDATE")
          drVoce("xx_msgdestin") = strNomeDestMsg
          dttTestoMsg.Clear()

          'ultimo messaggio
          strSQL = "SELECT TOP 1 em_testomsg " & _
                   "FROM emails " & _
                   " WHERE em_tipo = 'S' " & _
                   " AND em_ogprogr = " & drVoce("id").ToString() & _
                   " ORDER BY em_id DESC"
          dttTestoMsg = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

          drVoce("em_testomsg") = dttTestoMsg.Rows(0)("em_testomsg")
          dttTestoMsg.Clear()
        Next
        dttOut.AcceptChanges()
      End If

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      ' Temporary tables are cleared whether or not an error occurred.
      dttTmp.Clear()
      dttTestoMsg.Clear()
    End Try
  End Function

  ''' <summary>
  ''' Returns enabled operators whose OpSutipouser is 'I'. On error GestError only logs, so
  ''' execution leaves the Try without a Return and the function yields False.
  ''' </summary>
  Public Overridable Function SocialGetUserEsistenti(ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT opNome " & _
               "FROM operat " & _
               " WHERE OpSutipouser = 'I' " & _
               " AND opAbil = 'S'"

      dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

#End Region

End Class
