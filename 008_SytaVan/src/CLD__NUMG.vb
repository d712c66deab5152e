' Reads and writes rows of the tabnumg table. LeggiTabella builds a SELECT for one of three type
' filters and loads the result into a DataSet. CreaPrimoAG inserts the starting AG row.
' ScriviTabella pushes the pending changes of an edited DataTable back to the table in the order
' deletes, inserts, updates, accepting each row once its statement has run. Rows are keyed by
' tb_numtipog, tb_numserieg and tb_numcodlg, and deletes and updates also write an ActLog entry
' when a log program code is given.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR

Public Class CLD__NUMG
    Inherits CLD__BASE


    '===============================================================================
    '= Classe logica dati per la gestione delle numerazioni guidate : TABELLA TABNUMG 
    '===============================================================================

    Public Overridable Function LeggiTabella(ByVal strDitta As String, _
                                             ByVal strFiltroTipo As String, _
                                             ByRef dsOut As DataSet) As Boolean

        ' The type filter picks the joins and the WHERE clause, and the resulting query is then
        ' run once at the end of the Try.
        Dim sSQL As String = ""

        Try

            'select --------------------------------------------------------------------
            Select Case strFiltroTipo

                ' SS rows get description columns aliased xx_numserieg and xx_numcodlg. LEFT JOIN
                ' keeps rows whose codes have no match, and the second join also matches tabmast
                ' on the series code, so the tb_numcodlg description is looked up within that
                ' series.
                Case "SS" 'filtro su sottoserie

                    sSQL = "SELECT tabnumg.*, tabpcon.tb_despcon AS xx_numserieg, tabmast.tb_desmast AS xx_numcodlg " & _
                           " FROM tabnumg LEFT JOIN tabpcon ON tabnumg.tb_numserieg = tabpcon.tb_codpcon" & _
                           " LEFT JOIN tabmast ON tabnumg.tb_numcodlg = tabmast.tb_codmast" & _
                           " AND tabpcon.tb_codpcon = tabmast.tb_codpcon"
                    sSQL &= " WHERE tb_numtipog = '" & strFiltroTipo & "'"
                    sSQL &= " ORDER BY tb_numtipog, tb_numserieg, tb_numcodlg"

                ' SX has the same shape as SS but takes its descriptions from tabpcca and tabmac2.
                Case "SX" 'filtro su sottoconto

                    sSQL = "SELECT tabnumg.*, tabpcca.tb_despcca AS xx_numserieg, tabmac2.tb_desmac2 AS xx_numcodlg " & _
                           " FROM tabnumg LEFT JOIN tabpcca ON tabnumg.tb_numserieg = tabpcca.tb_codpcca " & _
                           " LEFT JOIN tabmac2 ON tabnumg.tb_numcodlg = tabmac2.tb_codmac2" & _
                           " AND tabpcca.tb_codpcca = tabmac2.tb_codpcca"
                    sSQL &= " WHERE tb_numtipog = '" & strFiltroTipo & "'"
                    sSQL &= " ORDER BY tb_numtipog, tb_numserieg, tb_numcodlg"

                ' AG has no joins and returns only the row with a blank series and code 0, which
                ' is the same key that CreaPrimoAG inserts.
                Case "AG" 'filtro su agenti

                    sSQL = "SELECT tabnumg.* FROM tabnumg"
                    sSQL &= " WHERE tb_numtipog = '" & strFiltroTipo & "' AND tb_numserieg = ' ' AND tb_numcodlg = 0"
                    sSQL &= " ORDER BY tb_numtipog, tb_numserieg, tb_numcodlg"

                Case Else

                    ' Any other filter value ends up here; the throw is caught below and wrapped
                    ' again through GestError.
                    Throw New NTSException(oApp.Tr("", _
                                            128302564510781250, _
                                            "ERRORE filtro non riconosciuto: |" & strFiltroTipo & "|"))

            End Select

            ' The result is loaded under the table name TABNUMG, so callers look it up by that
            ' name in dsOut.
            dsOut = OpenRecordset(sSQL, , "TABNUMG")
            Return True

        Catch excp As Exception

            ' Every failure, including the unknown-filter case, leaves the method as an
            ' NTSException, so it never returns False.
            Throw New NTSException(GestError(excp, Me))

        End Try

    End Function


    Public Overridable Sub CreaPrimoAG()

        Dim strSQL As String = ""

        Try
            ' No existence check is made before the insert, so calling this when the AG row is
            ' already present is left to the database.
            strSQL = "INSERT INTO TABNUMG (tb_numtipog, tb_numserieg, tb_numcodlg, tb_numprogg) VALUES ('AG', ' ', 0, 0)"
            Execute(strSQL)

        Catch excp As Exception

            Throw New NTSException(GestError(excp, Me, strSQL))

        End Try

    End Sub


    Public Overridable Function ScriviTabella(ByVal strDitta As String, _
                                              ByRef dttTable As DataTable, _
                                              ByVal strActLogProg As String, _
                                              ByVal strActLogNomOggLog As String, _
                                              ByVal strActLogDesLog As String) As Boolean

        Dim dtrEdit() As DataRow = Nothing
        Dim i As Integer
        Dim strSQL As String = ""
        Dim strWhere As String = ""

        '--- Actlog ---
        Dim strActLogKey As String = ""

        Try

            ' Deletes run first, so a key that is removed and added again in the same edit is
            ' already gone before its insert. Deleted rows only expose their Original version,
            ' which is why every field read in this loop asks for it.
            dtrEdit = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)

            For i = 0 To dtrEdit.Length - 1

                'ACTLOG
                If strActLogProg <> "" Then
                    ' The log key joins the three key parts with commas. The description shows
                    ' only the text after the first comma, so a key of the form T,S,C is logged as
                    ' S,C.
                    strActLogKey = CStrSQL(dtrEdit(i)("tb_numtipog", DataRowVersion.Original).ToString)
                    strActLogKey &= "," & CStrSQL(dtrEdit(i)("tb_numserieg", DataRowVersion.Original).ToString)
                    strActLogKey &= "," & CDblSQL(dtrEdit(i)("tb_numcodlg", DataRowVersion.Original).ToString)

                    ScriviActLog(strDitta, strActLogProg, strActLogNomOggLog, "tabnumg", strActLogKey, "A", "D", _
                                 "DELETE: " & strActLogDesLog & " (" & strActLogKey.Substring(strActLogKey.IndexOf(",") + 1).ToString & ")")
                End If
                '---

                'ESEGUO L'OPERAZIONE
                strSQL = "DELETE FROM tabnumg"

                ' The row is matched on the key values it had when it was loaded.
                strWhere = " tb_numtipog = " & CStrSQL(dtrEdit(i)("tb_numtipog", DataRowVersion.Original).ToString)
                strWhere &= " AND  tb_numserieg = " & CStrSQL(dtrEdit(i)("tb_numserieg", DataRowVersion.Original).ToString)
                strWhere &= " AND  tb_numcodlg = " & CDblSQL(dtrEdit(i)("tb_numcodlg", DataRowVersion.Original).ToString)

                strSQL &= " WHERE " & strWhere
                Execute(strSQL)

                ' Accepting a deleted row removes it from the table, so it is not picked up again
                ' by a later Select.
                dtrEdit(i).AcceptChanges()

            Next i

            '********************************OPERAZIONI DI INSERT

            dtrEdit = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)

            ' The column list is built once, and each row appends only its own VALUES list.
            strSQL = "INSERT INTO tabnumg " & _
                     "(tb_numtipog, tb_numserieg, tb_numcodlg, tb_numprogg, tb_note)"
            For i = 0 To dtrEdit.Length - 1
                'NON ESEGUO LO STESSO CONTROLLO SULLA CHIAVE ALTERNATA MA VADO DIRETTAMENTE NELLINSERT 

                'ESEGUO L'OPERAZIONE
                strWhere = "(" & CStrSQL(dtrEdit(i)!tb_numtipog.ToString)
                strWhere &= ", " & CStrSQL(dtrEdit(i)!tb_numserieg.ToString)
                strWhere &= ", " & CDblSQL(dtrEdit(i)!tb_numcodlg.ToString)
                strWhere &= ", " & CDblSQL(dtrEdit(i)!tb_numprogg.ToString)
                ' tb_note is passed as the raw field value, not converted with ToString like the
                ' other columns.
                strWhere &= ", " & CStrSQL(dtrEdit(i)!tb_note)
                strWhere &= ")"
                Execute(strSQL & " VALUES " & strWhere)

                dtrEdit(i).AcceptChanges()

            Next i

            '********************************OPERAZIONI DI UPDATE
            dtrEdit = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)

            ' ModifiedCurrent returns only rows changed since their last AcceptChanges, so rows
            ' just inserted above are not updated again.
            For i = 0 To dtrEdit.Length - 1


                'ACTLOG
                If strActLogProg <> "" Then
                    strActLogKey = CStrSQL(dtrEdit(i)("tb_numtipog", DataRowVersion.Original).ToString)
                    strActLogKey &= "," & CStrSQL(dtrEdit(i)("tb_numserieg", DataRowVersion.Original).ToString)
                    strActLogKey &= "," & CDblSQL(dtrEdit(i)("tb_numcodlg", DataRowVersion.Original).ToString)

                    ScriviActLog(strDitta, strActLogProg, strActLogNomOggLog, "tabnumg", strActLogKey, "M", "D", _
                                 "UPDATE: " & strActLogDesLog & " (" & strActLogKey.Substring(strActLogKey.IndexOf(",") + 1).ToString & ")")
                End If
                '---

                'ESEGUO L'OPERAZIONE
                strSQL = "UPDATE tabnumg SET " & _
                    " tb_numtipog = " & CStrSQL(dtrEdit(i)!tb_numtipog.ToString) & ", " & _
                    " tb_numserieg = " & CStrSQL(dtrEdit(i)!tb_numserieg.ToString) & ", " & _
                    " tb_numcodlg = " & CDblSQL(dtrEdit(i)!tb_numcodlg.ToString) & ", " & _
                    " tb_numprogg = " & CDblSQL(dtrEdit(i)!tb_numprogg.ToString) & ", " & _
                    " tb_note = " & CStrSQL(dtrEdit(i)!tb_note)

                ' SET writes the current values, key columns included, while WHERE uses the
                ' original key. Editing a key therefore moves the existing record instead of
                ' creating a new one.
                strWhere = " tb_numtipog = " & CStrSQL(dtrEdit(i)("tb_numtipog", DataRowVersion.Original).ToString)
                strWhere &= " AND  tb_numserieg = " & CStrSQL(dtrEdit(i)("tb_numserieg", DataRowVersion.Original).ToString)
                strWhere &= " AND  tb_numcodlg = " & CDblSQL(dtrEdit(i)("tb_numcodlg", DataRowVersion.Original).ToString)

                strSQL &= " WHERE " & strWhere
                Execute(strSQL)

                'mando in commit la riga
                dtrEdit(i).AcceptChanges()

            Next i

            ' Rows accepted in the loops above stay accepted even if this method is called again
            ' with the same table.
            Return True

        Catch excp As Exception

            'qui devo eseguire l'operazione inversa del ciclo per cui l'indice rimane lo stesso ed
            'arrivato a questo punto già aumentato
            Try
                ' Rejects the pending changes of the row at index i. Any error from doing so is
                ' swallowed, so the exception that is rethrown is always the original one.
                dtrEdit(i).RejectChanges()
            Catch exc As Exception

            End Try

            Throw New NTSException(GestError(excp, Me))

        End Try

    End Function


End Class
