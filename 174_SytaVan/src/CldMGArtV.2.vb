' Persists the variant structure of a root article code inside a single database transaction.
' VarSalva applies the pending deletes, inserts and description changes of a DataSet's ARTVAR
' table for one level. When a variant code is removed, it also deletes the articles that use that
' code and their linked rows. ArticoSalva applies the pending changes of the ARTICO table and
' hands deletions to the Cancella* helpers. Both first make sure an artroot row exists, build
' article codes by joining the trimmed root to the trimmed variant codes, and call AcceptChanges
' only after the transaction is closed, so a failure leaves the DataSet's row states pending.
' VarGetartdefx and ArticoGetartdefx are read-only lookups against artdefx.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Public Class CLDMGARTV
	Inherits CLD__BASE

#Region " Metodi"

    ''' <summary>
    ''' strLivello is concatenated unquoted into column names (ar_codvar, xx_codvar, xx_descr) and
    ''' into arv_livello, so it must be the level digit being edited. nNumliv says how many variant
    ''' codes make up a full article code. The function returns True after the transaction is
    ''' closed, or throws an NTSException; ds is accepted only on success.
    ''' </summary>
    Public Overridable Function VarSalva(ByVal strDitta As String, ByVal strArtvCodroot As String, ByVal strLivello As String, _
                                        ByVal nNumliv As Integer, ByVal strPrevar As String, ByVal nArtvLungroot As Integer, _
                                        ByVal nLungvar1 As Integer, ByVal nLungvar2 As Integer, ByVal nLungvar3 As Integer, _
                                        ByVal strAr_descr As String, ByRef ds As DataSet) As Boolean
                                        
        Dim cn As DbConnection = Nothing
		Dim dsTemp As DataSet = Nothing
		Dim strSQL As String = ""
		Dim dtrValue() As Data.DataRow = Nothing
		Dim nIndice As Integer
		Dim nIndice2 As Integer
		Dim strArticoSelTmp As String = ""

        Try
            ' Every OpenRecordset and Execute below receives cn explicitly, so all reads and
            ' writes take part in the transaction opened next.
            cn = ApriDB(DBTIPO.DBAZI)

            ' Inizio transazione
            ApriTrans(cn)

            ' Memorizzo le modifiche nelle tabelle di legame
            strSQL = "SELECT arr_codroot FROM artroot WHERE codditt = " & CStrSQL(strDitta) & " AND arr_codroot = " & CStrSQL(strArtvCodroot)
            dsTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTROOT", Nothing, cn)
            ' The root row is inserted only when missing, so an existing artroot row keeps its
            ' stored level count, lengths and description even if the parameters passed here
            ' differ.
            If dsTemp.Tables("ARTROOT").Rows.Count = 0 Then
                strSQL = "INSERT INTO artroot (codditt, arr_codroot, arr_descr, arr_numliv, arr_lungroot, arr_lungvar1, arr_lungvar2, arr_lungvar3, arr_prevar1) VALUES (" & _
                            CStrSQL(strDitta) & ", " & _
                            CStrSQL(strArtvCodroot) & ", " & CStrSQL(strAr_descr) & ", " & _
                            nNumliv & ", " & nArtvLungroot & ", " & _
                            nLungvar1 & ", " & _
                            nLungvar2 & ", " & _
                            nLungvar3 & ", " & _
                            CStrSQL(strPrevar) & ")"
                Execute(strSQL, DBTIPO.DBAZI, cn)
            End If

            ' Deleted rows expose only their Original version, which is why every read of
            ' xx_codvar in this loop asks for DataRowVersion.Original.
            dtrValue = ds.Tables("ARTVAR").Select(Nothing, Nothing, DataViewRowState.Deleted)
            For nIndice = 0 To dtrValue.Length - 1
                ' Finds the articles of this root whose variant code at the edited level equals
                ' the removed code, reading all three variant columns so each full article code
                ' can be rebuilt.
                strSQL = "SELECT ar_codvar1, ar_codvar2, ar_codvar3 FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND ar_codvar" & strLivello & " = " & CStrSQL(dtrValue(nIndice).Item("xx_codvar" & strLivello, DataRowVersion.Original)) & _
                            " AND ar_codroot = " & CStrSQL(strArtvCodroot)
                dsTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, cn)
                For nIndice2 = 0 To dsTemp.Tables("ARTICO").Rows.Count - 1

                    ' The article code is the trimmed root followed by the trimmed variant codes
                    ' of the first nNumliv levels; for example, root "AB " with ar_codvar1 "01"
                    ' and ar_codvar2 " X" at nNumliv 2 gives "AB01X".
                    Select Case nNumliv
                        Case 1
                            strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar1")))
                        Case 2
                            strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar1"))) & _
                                                Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar2")))
                        Case 3
                            strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar1"))) & _
                                                Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar2"))) & Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar3")))
                    End Select

                    ' Linked rows are removed per composed code inside this loop, before the
                    ' artico rows themselves, which are deleted by a single statement after it.
                    strSQL = "DELETE FROM barcode WHERE codditt = " & CStrSQL(strDitta) & " AND bc_codart = " & CStrSQL(strArticoSelTmp)
                    Execute(strSQL, DBTIPO.DBAZI, cn)

                    ' Eliminazione dei controlli articoli / clienti fornitori
                    strSQL = "DELETE FROM codarfo WHERE codditt = " & CStrSQL(strDitta) & " AND caf_codart = " & CStrSQL(strArticoSelTmp)
                    Execute(strSQL, DBTIPO.DBAZI, cn)
                    strSQL = "DELETE FROM artkit WHERE codditt = " & CStrSQL(strDitta) & " AND ak_codart = " & CStrSQL(strArticoSelTmp)
                    Execute(strSQL, DBTIPO.DBAZI, cn)
                    strSQL = "DELETE FROM artval WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(strArticoSelTmp)
                    Execute(strSQL, DBTIPO.DBAZI, cn)

                    ' Se ho precodice variante allora cancello anche i prezzi e gli sconti
                    If strPrevar = "S" Then

                        ' Here the code is rebuilt from all three variant columns regardless of
                        ' nNumliv. Blank columns trim to nothing, so for a two-level article whose
                        ' ar_codvar3 is empty the result equals the code built above.
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar1"))) & _
                                            Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar2"))) & _
                                            Trim(NTSCStr(dsTemp.Tables("ARTICO").Rows(nIndice2).Item("ar_codvar3")))

                        strSQL = "DELETE FROM listini WHERE codditt = " & CStrSQL(strDitta) & " AND lc_codart = " & CStrSQL(strArticoSelTmp)
                        Execute(strSQL, DBTIPO.DBAZI, cn)

                        strSQL = "DELETE FROM sconti WHERE codditt = " & CStrSQL(strDitta) & " AND so_codart = " & CStrSQL(strArticoSelTmp)
                        Execute(strSQL, DBTIPO.DBAZI, cn)

                        strSQL = "DELETE FROM perprov WHERE codditt = " & CStrSQL(strDitta) & " AND per_codart = " & CStrSQL(strArticoSelTmp)
                        Execute(strSQL, DBTIPO.DBAZI, cn)

                    End If

                Next 'nIndice2

                ' Skipped when no article uses the removed code; otherwise the DELETE matches by
                ' root and level code, covering every row read above at once.
                If dsTemp.Tables("ARTICO").Rows.Count > 0 Then
                    strSQL = "DELETE FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codroot = " & CStrSQL(strArtvCodroot) & _
                                " AND ar_codvar" & strLivello & " = " & CStrSQL(dtrValue(nIndice).Item("xx_codvar" & strLivello, DataRowVersion.Original))
                    Execute(strSQL, DBTIPO.DBAZI, cn)
                End If

                ' The artvar row for the removed code is deleted whether or not any article used
                ' it.
                strSQL = "DELETE FROM artvar WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND arv_codroot = " & CStrSQL(strArtvCodroot) & _
                            " AND arv_livello = " & strLivello & _
                            " AND arv_codvar = " & CStrSQL(dtrValue(nIndice).Item("xx_codvar" & strLivello, DataRowVersion.Original))
                Execute(strSQL, DBTIPO.DBAZI, cn)

            Next 'nIndice

            ' Added rows are read through their Current version, and the level number is written
            ' exactly as given in strLivello.
            dtrValue = ds.Tables("ARTVAR").Select(Nothing, Nothing, DataViewRowState.Added)
            For nIndice = 0 To dtrValue.Length - 1
                strSQL = "INSERT INTO artvar (codditt, arv_codroot, arv_livello, arv_codvar, arv_descr) VALUES ( " & _
                            CStrSQL(strDitta) & ", " & _
                            CStrSQL(strArtvCodroot) & ", " & _
                            strLivello & ", " & _
                            CStrSQL(dtrValue(nIndice).Item("xx_codvar" & strLivello)) & ", " & _
                            CStrSQL(dtrValue(nIndice).Item("xx_descr" & strLivello)) & ")"
                Execute(strSQL, DBTIPO.DBAZI, cn)
            Next 'nIndice

            ' Only the description is rewritten; the row is located by its current xx_codvar
            ' value.
            dtrValue = ds.Tables("ARTVAR").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            For nIndice = 0 To dtrValue.Length - 1
                strSQL = "UPDATE artvar SET arv_descr = " & CStrSQL(dtrValue(nIndice).Item("xx_descr" & strLivello)) & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND arv_codroot = " & CStrSQL(strArtvCodroot) & _
                            " AND arv_livello = " & strLivello & _
                            " AND arv_codvar = " & CStrSQL(dtrValue(nIndice).Item("xx_codvar" & strLivello))
                Execute(strSQL, DBTIPO.DBAZI, cn)
            Next 'nIndice

            ' Fine transazione
            ChiudiTrans()

            ' AcceptChanges runs after the transaction and connection are closed. If anything
            ' above throws, the DataSet keeps its Added, Deleted and Modified states, so the same
            ' save can be attempted again.
            cn.Close()
            ds.AcceptChanges()

			Return True


		Catch ex As Exception
			' Fine transazione
			If IsInTrans Then AnnullaTrans()

			If cn IsNot Nothing AndAlso cn.State = ConnectionState.Open Then cn.Close()
            ' strSQL still holds the last statement built before the failure, and GestError
            ' receives it together with the exception.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try

    End Function

    ''' <summary>
    ''' Replaces ds with a table named "ARTICO" holding at most one ar_codart. That article belongs
    ''' to root strArtvCodroot, has an artdefx row, and has a variant code at level strLivello equal
    ''' to dtrTmp's xx_codvar value. An empty table means no such article exists; failures are
    ''' rethrown as NTSException.
    ''' </summary>
    Public Overridable Function VarGetartdefx(ByVal strDitta As String, ByVal strArtvCodroot As String, ByVal strLivello As String, ByVal dtrTmp As Data.DataRow, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

		Try
            strSQL = "SELECT TOP 1 ar_codart FROM ARTICO WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codvar" & strLivello & _
                     " = " & CStrSQL(dtrTmp.Item("xx_codvar" & strLivello)) & _
                     " AND ar_codart IN (SELECT adx_codart FROM artico INNER JOIN artdefx ON artico.codditt = artdefx.codditt AND artico.ar_codart = artdefx.adx_codart WHERE artico.codditt = " & CStrSQL(strDitta) & " AND artico.ar_codroot = " & CStrSQL(strArtvCodroot) & ")"
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Replaces ds with the artdefx row for strCodart, stored under the table name "ARTICO"; a zero
    ''' row count means the article has no artdefx entry.
    ''' </summary>
    Public Overridable Function ArticoGetartdefx(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT adx_codart FROM artdefx WHERE codditt = " & CStrSQL(strDitta) & " AND adx_codart = " & CStrSQL(strCodart)
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Saves the pending changes of ds's ARTICO table for root strArtvCodroot in one transaction.
    ''' If a Cancella* helper returns False and fills strError, it rolls back, closes the connection
    ''' and returns False. It returns True once the transaction is closed and throws NTSException on
    ''' any other failure. dsShared is only forwarded to AggiornaArticoliDaArticoloRoot.
    ''' </summary>
    Public Overridable Function ArticoSalva(ByVal strDitta As String, ByVal strArtvCodroot As String, ByVal nNumliv As Integer, _
                                            ByVal strPrevar As String, ByRef strError As String, _
                                            ByVal nArtvLungroot As Integer, ByVal nLungvar1 As Integer, ByVal nLungvar2 As Integer, _
                                            ByVal nLungvar3 As Integer, ByVal strAr_descr As String, _
                                            ByRef ds As DataSet, ByRef dsShared As DataSet) As Boolean
        Dim cn As DbConnection = Nothing
        Dim dsTemp As DataSet = Nothing
        Dim strSQL As String = ""
        Dim dtrValue() As Data.DataRow = Nothing
        Dim nIndice As Integer
        Dim strArticoSelTmp As String = ""

        Try
            cn = ApriDB(DBTIPO.DBAZI)

            ' Inizio transazione
            ApriTrans(cn)

            ' Memorizzo le modifiche nelle tabelle di legame
            strSQL = "SELECT arr_codroot FROM artroot WHERE codditt = " & CStrSQL(strDitta) & " AND arr_codroot = " & CStrSQL(strArtvCodroot)
            dsTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTROOT", Nothing, cn)

            ' As in VarSalva, the artroot row is created only if missing, and the parameters
            ' describing levels and lengths are otherwise ignored.
            If dsTemp.Tables("ARTROOT").Rows.Count = 0 Then
                strSQL = "INSERT INTO artroot (codditt, arr_codroot, arr_descr, arr_numliv, arr_lungroot, arr_lungvar1, arr_lungvar2, arr_lungvar3, arr_prevar1) VALUES (" & _
                            CStrSQL(strDitta) & ", " & _
                            CStrSQL(strArtvCodroot) & ", " & CStrSQL(strAr_descr) & ", " & _
                            nNumliv & ", " & nArtvLungroot & ", " & _
                            nLungvar1 & ", " & _
                            nLungvar2 & ", " & _
                            nLungvar3 & ", " & _
                            CStrSQL(strPrevar) & ")"
                Execute(strSQL, DBTIPO.DBAZI, cn)
            End If

            ' Deleted rows are read through their Original version to compose the code of each
            ' removed article; for example, root "AB" plus ar_codvar1 "01" at nNumliv 1 gives
            ' "AB01".
            dtrValue = ds.Tables("ARTICO").Select(Nothing, Nothing, DataViewRowState.Deleted)
            For nIndice = 0 To dtrValue.Length - 1

                Select Case nNumliv
                    Case 1
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1", DataRowVersion.Original)))
                    Case 2
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1", DataRowVersion.Original))) & _
                                            Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar2", DataRowVersion.Original)))
                    Case 3
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1", DataRowVersion.Original))) & _
                                            Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar2", DataRowVersion.Original))) & _
                                            Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar3", DataRowVersion.Original)))
                End Select

                ' Cancello i listini
                If Not CancellaListini(strDitta, strArticoSelTmp, strPrevar, strError, cn) Then
                    ' Each early exit rolls back and closes cn itself, because the Catch block
                    ' runs only on exceptions. ds is left unaccepted, so the deletion stays
                    ' pending.
                    If IsInTrans Then AnnullaTrans()
                    cn.Close()
                    Return False
                End If

                ' Cancello gli articoli
                If Not CancellaArticoli(strDitta, strArticoSelTmp, strError, cn) Then
                    If IsInTrans Then AnnullaTrans()
                    cn.Close()
                    Return False
                End If

                ' Elimino i controlli articoli clienti / fornitori
                If Not CancellaCodarfo(strDitta, strArticoSelTmp, strError, cn) Then
                    If IsInTrans Then AnnullaTrans()
                    cn.Close()
                    Return False
                End If

                ' Eliminazione dell' articoli magazzino
                If Not CancellaArtmaga(strDitta, strArticoSelTmp, strError, cn) Then
                    If IsInTrans Then AnnullaTrans()
                    cn.Close()
                    Return False
                End If

                ' Eliminazione dei kit
                If Not CancellaKit(strDitta, strArticoSelTmp, strError, cn) Then
                    If IsInTrans Then AnnullaTrans()
                    cn.Close()
                    Return False
                End If

            Next 'nIndice

            ' Added articles are inserted from their own field values, including ar_codart, rather
            ' than from a composed code.
            dtrValue = ds.Tables("ARTICO").Select(Nothing, Nothing, DataViewRowState.Added)
            For nIndice = 0 To dtrValue.Length - 1

                Select Case nNumliv
                    Case 1
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1")))
                    Case 2
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1"))) & _
                                        Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar2")))
                    Case 3
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1"))) & _
                                        Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar2"))) & _
                                        Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar3")))
                End Select
                
                ' ar_codroot is overwritten with strArtvCodroot before the INSERT is built, so the
                ' inserted article always carries the root being saved. The column list and values
                ' come from the ARTICO table's ar_ columns.
                dtrValue(nIndice).Item("ar_codroot") = strArtvCodroot
                strSQL = "INSERT INTO artico " & GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & " VALUES " & GetQueryInsertValue(ds.Tables("ARTICO"), dtrValue(nIndice), "ar_", "")
                ' The insert and the following AggiornaArticoliDaArticoloRoot call share cn, so
                ' both fall under the same transaction and are undone together if a later step
                ' throws.
                Execute(strSQL, DBTIPO.DBAZI, cn)

                'Integrazione dati con altre applicazioni non formalizzata 
                AggiornaArticoliDaArticoloRoot(NTSCStr(dtrValue(nIndice).Item("ar_codart")), dsShared, cn)

            Next 'nIndice

            ' Modified rows are updated in place. The WHERE clause takes codditt from the row
            ' itself and locates the article by the code composed from the current variant values,
            ' not by the row's ar_codart.
            dtrValue = ds.Tables("ARTICO").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            For nIndice = 0 To dtrValue.Length - 1

                Select Case nNumliv
                    Case 1
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1")))
                    Case 2
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1"))) & _
                                        Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar2")))
                    Case 3
                        strArticoSelTmp = Trim(strArtvCodroot) & Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar1"))) & _
                                        Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar2"))) & _
                                        Trim(NTSCStr(dtrValue(nIndice).Item("ar_codvar3")))
                End Select

                ' ar_codroot is forced to the root being saved before GetQueryUpdate builds the
                ' SET list from the row's ar_ columns.
                dtrValue(nIndice).Item("ar_codroot") = strArtvCodroot
                strSQL = "UPDATE artico SET " & GetQueryUpdate(ds.Tables("ARTICO"), dtrValue(nIndice), "ar_", "") & _
                            " WHERE codditt = " & CStrSQL(dtrValue(nIndice).Item("codditt").ToString) & _
                            " AND ar_codart = " & CStrSQL(strArticoSelTmp)
                Execute(strSQL, DBTIPO.DBAZI, cn)

                'Integrazione dati con altre applicazioni non formalizzata 
                AggiornaArticoliDaArticoloRoot(NTSCStr(dtrValue(nIndice).Item("ar_codart")), dsShared, cn)

            Next 'nIndice

            ' Fine transazione
            ChiudiTrans()

            cn.Close()
            ' As in VarSalva, accepting changes only after a successful close keeps the pending
            ' row states whenever an exception or early return occurs.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception
            ' Fine transazione
            If IsInTrans Then AnnullaTrans()

            ' The connection is closed only if it was opened; if ApriDB itself failed, cn is still
            ' Nothing.
            If cn IsNot Nothing AndAlso cn.State = ConnectionState.Open Then cn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

#End Region

End Class
