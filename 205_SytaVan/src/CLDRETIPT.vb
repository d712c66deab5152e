' CLDRETIPT saves card types (tabrett) and their links to promotions (relinkpt), and reads related
' data, all filtered by the company code codditt. Salva and SalvaPromo take a DataSet whose rows
' carry their edit state, and apply the changes in a fixed order: deletions first, then
' insertions, then modifications. Each save can also write an activity-log entry per deleted or
' modified row, when the BSRETIPT setting or the application default enables it. The other methods
' build a single SELECT, run it through the inherited OpenRecordset and hand back the result, or a
' yes/no derived from it.
Imports System.Data.Common

Public Class CLDRETIPT
   Inherits CLDRECORE

   ' Gestione Tipi tessere
   Public Overridable Function Salva(ByVal strDitta As String, ByVal ds As DataSet) As Boolean

      Dim cmdMioCommand As DbConnection = Nothing
      Dim myRow() As DataRow
      Dim strSQL As String = ""
      Dim i As Integer
      Dim strScriviActlog As String
      Dim strChiave As String
      Dim strChiave2 As String


      Try

         ' Logging is on only when this value ends up as "-1"; a single-space result hands the
         ' decision to the application-wide ScriviActlogD flag.
         strScriviActlog = GetSettingBus("BSRETIPT", "OPZIONI", ".", "ScriviActlog", "0", " ", "0")
         If strScriviActlog = " " Then
            If oApp.ScriviActlogD = True Then strScriviActlog = "-1"
         End If

         'Eliminazione
         myRow = ds.Tables("TABRETT").Select(Nothing, Nothing, DataViewRowState.Deleted)
         ' Deleted rows only expose their Original version, so every key below is read with
         ' DataRowVersion.Original. Each deleted type gets its own connection and transaction,
         ' which removes the tabrett row together with its relinkpt and relinkct links.
         For i = 0 To myRow.Length - 1
            cmdMioCommand = ApriDB()
            ApriTrans(cmdMioCommand)
            strSQL = "DELETE FROM tabrett " & _
                     " WHERE tb_codrett = " & NTSCInt(myRow(i)("tb_codrett", DataRowVersion.Original)) & _
                     " AND codditt = " & CStrSQL(strDitta)
            Execute(strSQL, , cmdMioCommand)

            strSQL = "DELETE FROM relinkpt " & _
                      " WHERE rel_codrett = " & NTSCInt(myRow(i)("tb_codrett", DataRowVersion.Original)) & _
                      " AND codditt = " & CStrSQL(strDitta)
            Execute(strSQL, , cmdMioCommand)

            strSQL = "DELETE FROM relinkct " & _
                      " WHERE rel_codrett = " & NTSCInt(myRow(i)("tb_codrett", DataRowVersion.Original)) & _
                      " AND codditt = " & CStrSQL(strDitta)
            Execute(strSQL, , cmdMioCommand)

            ' The transaction is committed before the log is written, so a failing ScriviActLog
            ' returns False with the deletion already stored.
            ChiudiTrans()

            cmdMioCommand.Close()

            If strScriviActlog = "-1" Then
               strChiave = CStrSQL(strDitta) & "," & NTSCInt(myRow(i)("tb_codrett", DataRowVersion.Original))
               ' Returning False here stops the whole save: later deletions, and all insertions
               ' and modifications, are not applied.
               If Not ScriviActLog _
                           (strDitta, "BSRETIPT", "tabrett", "tabrett", strChiave, "A", "D", _
                            oApp.Tr(Me, 130010963477812500, "Cancellazione tipo tessera '|" & CStr(NTSCInt(myRow(i)("tb_codrett", DataRowVersion.Original))))) Then Return False
            End If
         Next

         'Inserimento
         myRow = ds.Tables("TABRETT").Select(Nothing, Nothing, DataViewRowState.Added)
         ' Insertions and modifications run through Execute without the per-row connection and
         ' transaction used for deletions.
         For i = 0 To myRow.Length - 1

            ' The column list and values come from GetQueryInsertField and GetQueryInsertValue,
            ' using the TABRETT table and the "tb_" prefix.
            strSQL = "INSERT INTO tabrett" & _
                     GetQueryInsertField(ds.Tables("TABRETT"), "tb_") & _
                     " VALUES " & _
                     GetQueryInsertValue(ds.Tables("TABRETT"), myRow(i), "tb_")
            Execute(strSQL)

         Next

         'Modifiche
         myRow = ds.Tables("TABRETT").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
         For i = 0 To myRow.Length - 1

            ' The WHERE clause uses the current tb_codrett, while the log text below reads the
            ' Original version.
            strSQL = "UPDATE tabrett SET " & _
                      GetQueryUpdate(ds.Tables("TABRETT"), myRow(i), "tb_") & _
                      " WHERE tb_codrett = " & NTSCInt(myRow(i)("tb_codrett")) & _
                      " AND codditt = " & CStrSQL(strDitta)

            Execute(strSQL)

            If strScriviActlog = "-1" Then
               strChiave2 = CStrSQL(strDitta) & ", " & NTSCInt(myRow(i)("tb_codrett"))
               If Not ScriviActLog _
                           (strDitta, "BSRETIPT", "tabrett", "tabrett", strChiave2, "A", "D", _
                            oApp.Tr(Me, 130010959298906250, "Modifica tipo tessera '|" & CStr(NTSCInt(myRow(i)("tb_codrett", DataRowVersion.Original))))) Then Return False
            End If
         Next

         Return True

      Catch ex As Exception
         ' A transaction can still be open only if the failure happened inside a deletion; it is
         ' rolled back before the error is rethrown.
         If IsInTrans Then AnnullaTrans()
         If Not cmdMioCommand Is Nothing Then cmdMioCommand.Close()
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
      End Try

   End Function

   Public Overridable Function ApriPromo(ByVal strDitta As String, _
                                         ByVal lCodrett As Integer, _
                                         ByRef dsOut As DataSet) As Boolean
      Dim strSQL As String = ""
      Try
         ' xx_valida is 'S' when the server's current date falls between the promotion's tb_datini
         ' and tb_datfin, otherwise 'N'. The LEFT JOIN keeps links whose promotion has no tabrepr
         ' row, with a null description. Rows are ordered by rel_prior and returned in a table
         ' named RELINKPT, the name SalvaPromo reads.
         strSQL = "SELECT relinkpt.*, tb_desrepr AS xx_codrepr, " & _
                  "CASE WHEN GETDATE() BETWEEN tb_datini AND tb_datfin THEN 'S' ELSE 'N' END AS xx_valida " & _
                  " FROM relinkpt LEFT JOIN tabrepr ON tabrepr.codditt = relinkpt.codditt" & _
                  " AND rel_codrepr = tb_codrepr" & _
                  " WHERE relinkpt.codditt = " & CStrSQL(strDitta) & _
                  " AND rel_codrett = " & lCodrett & _
                  " ORDER BY rel_prior "
         dsOut = OpenRecordset(strSQL, , "RELINKPT")
         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
      End Try
   End Function

   Public Overridable Function SalvaPromo(ByVal strDitta As String, ByVal dsPromo As DataSet) As Boolean

      Dim myRow() As DataRow
      Dim strSQL As String = ""
      Dim i As Integer
      Dim strScriviActlog As String
      Dim strChiave As String
      Dim strChiave2 As String

      Try

         strScriviActlog = GetSettingBus("BSRETIPT", "OPZIONI", ".", "ScriviActlog", "0", " ", "0")
         If strScriviActlog = " " Then
            If oApp.ScriviActlogD = True Then strScriviActlog = "-1"
         End If

         'Eliminazione
         myRow = dsPromo.Tables("RELINKPT").Select(Nothing, Nothing, DataViewRowState.Deleted)
         For i = 0 To myRow.Length - 1
            ' Null entries are skipped; only real rows produce a DELETE.
            If myRow(i) Is Nothing Then
            Else
               ' A link is identified by the triple rel_codrett, rel_codrepr and codditt.
               strSQL = "DELETE FROM relinkpt " & _
                        " WHERE rel_codrett = " & NTSCInt(myRow(i)("rel_codrett", DataRowVersion.Original)) & _
                        "   AND rel_codrepr = " & NTSCInt(myRow(i)("rel_codrepr", DataRowVersion.Original)) & _
                        "   AND codditt = " & CStrSQL(strDitta)
               Execute(strSQL)

               If strScriviActlog = "-1" Then
                  strChiave = CStrSQL(strDitta) & "," & _
                              NTSCInt(myRow(i)("rel_codrett", DataRowVersion.Original)) & "," & _
                              NTSCInt(myRow(i)("rel_codrepr", DataRowVersion.Original))
                  If Not ScriviActLog _
                              (strDitta, "BSRETIPT", "tabrett", "tabrett", strChiave, "A", "D", _
                               oApp.Tr(Me, 130010963580937500, "Cancellazione del tipo tessera '|" & CStr(NTSCInt(myRow(i)("rel_codrett", DataRowVersion.Original))) & _
                                                               "| dalla promozione |" & CStr(NTSCInt(myRow(i)("rel_codrepr", DataRowVersion.Original))) & "|")) Then Return False
               End If

            End If
         Next

         'Inserimento
         myRow = dsPromo.Tables("RELINKPT").Select(Nothing, Nothing, DataViewRowState.Added)
         For i = 0 To myRow.Length - 1

            ' Any stored row with the same pair is removed before the insert, so re-adding a pair
            ' leaves exactly one row for it.
            strSQL = "DELETE FROM relinkpt " & _
                     " WHERE rel_codrett = " & NTSCInt(myRow(i)("rel_codrett")) & _
                     "   AND rel_codrepr = " & NTSCInt(myRow(i)("rel_codrepr")) & _
                     "   AND codditt = " & CStrSQL(strDitta)
            Execute(strSQL)

            strSQL = "INSERT INTO relinkpt" & _
                     GetQueryInsertField(dsPromo.Tables("RELINKPT"), "rel_") & _
                     " VALUES " & _
                     GetQueryInsertValue(dsPromo.Tables("RELINKPT"), myRow(i), "rel_")
            Execute(strSQL)

         Next

         'Modifiche
         myRow = dsPromo.Tables("RELINKPT").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
         For i = 0 To myRow.Length - 1

            ' The Original key values locate the stored row even if rel_codrett or rel_codrepr was
            ' edited in the grid.
            strSQL = "UPDATE relinkpt SET " & _
                      GetQueryUpdate(dsPromo.Tables("RELINKPT"), myRow(i), "rel_") & _
                      " WHERE rel_codrett = " & NTSCInt(myRow(i)("rel_codrett", DataRowVersion.Original).ToString) & _
                      "   AND rel_codrepr = " & NTSCInt(myRow(i)("rel_codrepr", DataRowVersion.Original).ToString) & _
                      "   AND codditt = " & CStrSQL(strDitta)
            Execute(strSQL)

            If strScriviActlog = "-1" Then
               ' Unlike the deletion log key, this key holds only the company and the card type,
               ' not the promotion code.
               strChiave2 = CStrSQL(strDitta) & ", " & NTSCInt(myRow(i)("rel_codrett", DataRowVersion.Original))
               If Not ScriviActLog _
                           (strDitta, "BSRETIPT", "tabrett", "tabrett", strChiave2, "A", "D", _
                            oApp.Tr(Me, 128388105998858000, "Modifica del tipo tessera '|" & CStr(NTSCInt(myRow(i)("rel_codrett", DataRowVersion.Original))) & _
                                                            "| sulla promozione |" & CStr(NTSCInt(myRow(i)("rel_codrepr", DataRowVersion.Original))) & "|")) Then Return False
            End If
         Next

         Return True

      Catch ex As Exception

         ' No rollback or close is needed here, because SalvaPromo opens no connection or
         ' transaction of its own.
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

      End Try

   End Function

   Public Overridable Function TessereCollegate(ByVal strDitta As String, _
                                                ByVal lCodrett As Integer, _
                                                ByRef dttOut As DataTable) As Boolean
      Dim strSQL As String = ""
      Try
         ' TOP 1 is enough because callers only need to know whether any refites row uses this
         ' type; dttOut is empty when none does.
         strSQL = "SELECT TOP 1 refites.* FROM refites " & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND ret_codrett = " & lCodrett
         dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
      End Try
   End Function

   Public Overridable Function GetCatalogoAttivo(ByVal strDitta As String, _
                                                 ByVal lCodrett As Integer, _
                                                 ByRef dttOut As DataTable) As Boolean
      Dim strSQL As String = ""
      Try
         ' A catalog counts as active when today lies within its tb_datini and tb_datfin, both
         ' inclusive: a catalog running from the 1st to the 31st still matches on the 31st. The
         ' date filter drops links with no tabrecp row, despite the LEFT JOIN, because comparisons
         ' against null fail.
         strSQL = "SELECT tabrecp.* FROM relinkct " & _
                  " LEFT JOIN tabrecp ON relinkct.codditt = tabrecp.codditt AND relinkct.rel_codrecp = tabrecp.tb_codrecp " & _
                  " WHERE relinkct.codditt = " & CStrSQL(strDitta) & _
                  " AND relinkct.rel_codrett = " & lCodrett & _
                  " AND tb_datini <= " & CDataSQL(Now.ToShortDateString) & _
                  " AND tb_datfin >= " & CDataSQL(Now.ToShortDateString)
         dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
      End Try
   End Function

   Public Overridable Function CheckTipoTesseraInUso(ByVal strDitta As String, ByVal lTipoTessera As Integer) As Boolean
      Dim strSQL As String = ""
      Try
         ' The chain goes from movgift to refites on the card code (mg_codtes = ret_codtes), then
         ' to tabrett on the type. A match means at least one movement exists for a card of this
         ' type.
         strSQL = "SELECT TOP 1 * FROM movgift " & _
                  " INNER JOIN refites ON movgift.codditt = refites.codditt AND ret_codtes = mg_codtes " & _
                  " INNER JOIN tabrett ON tabrett.codditt = refites.codditt AND tb_codrett = ret_codrett " & _
                  " WHERE movgift.codditt = " & CStrSQL(strDitta) & _
                  " AND tb_codrett = " & lTipoTessera
         ' The result is True as soon as one such row exists, and False for an empty result.
         Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI).Rows.Count > 0
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
      End Try
   End Function

End Class
