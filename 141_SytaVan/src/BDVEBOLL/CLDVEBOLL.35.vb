' Down-payment (acconti) handling for deferred invoicing on the document class, as two lookups and
' a save routine. The first lookup searches down-payments tied to the orders listed in a grid
' table and turns the invoices found into a testmag filter returned through strWhere. The second
' only tells whether the header's own document is recorded as the invoice of some down-payment.
' The save routine writes the in-memory ACCONTI table back through the caller's connection, and an
' ac_progr of -1 marks rows not yet stored. Every method builds SQL text, runs it through
' OpenRecordset or Execute, and on an exception calls GestErr and returns False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region " 'Acconti' "

    ''' <summary>
    ''' Returns True only when at least one invoiced down-payment matches the orders in dttGr. In
    ''' that case strWhere is rebuilt with testmag column names (tm_...) so that it selects those
    ''' invoices.
    ''' </summary>
    Public Overridable Function AccontiFatturatiConImpegniOrdiniInEvasione(ByVal strDitta As String, ByVal dtrT As DataRow, ByVal dttGr As DataTable, ByRef strWhere As String) As Boolean
        ' *********************************************************************************
        '  Dato un DataRow di testata di Fatturazione Differita viene controllato se nella
        ' tabella degli "Acconti" esiste un acconto per ogni ordine inserito nel Drag&Drop
        ' *********************************************************************************
        Dim strSQL As String = ""
        ' Created before the Try so the Finally block can clear and dispose it even when the query
        ' throws.
        Dim dttAcconti As New DataTable

        Try
            ' Reset first so that a False result from the no-rows path leaves strWhere empty.
            strWhere = ""

            ' The currency condition depends on the header. When et_valuta is above zero, only
            ' invoices in that currency match; for example, et_valuta 3 adds " AND tm_valuta = 3".
            ' Otherwise invoices must have the same tm_scorpo as the header's et_scorpo.
            strSQL = "SELECT acconti.* " &
                "FROM acconti " &
                "INNER JOIN testmag ON acconti.codditt = testmag.codditt AND " &
                "acconti.ac_tmtiporkfatt = testmag.tm_tipork AND " &
                "acconti.ac_tmannofatt = testmag.tm_anno AND " &
                "acconti.ac_tmseriefatt = testmag.tm_serie AND " &
                "acconti.ac_tmnumdocfatt = testmag.tm_numdoc " &
                "WHERE acconti.codditt = " & CStrSQL(strDitta) &
                    IIf(NTSCInt(dtrT("et_valuta")) > 0, " AND tm_valuta = " & NTSCInt(dtrT("et_valuta")), " AND tm_scorpo = " & CStrSQL(NTSCStr(dtrT("et_scorpo")))).ToString & " " &
                    "AND ac_tmannofatt > 0 AND ac_tmnumdocfatt > 0 AND ("
            'L'ultima condizione legata alla fattura serve per beccare solo gli acconti legati alla fattura e NON gli acconti di attivazione
            For intInd As Integer = 0 To dttGr.Rows.Count - 1
                With dttGr.Rows(intInd)
                    ' The first order gets no parenthesis of its own and relies on the "AND ("
                    ' that ends the base query. Each later order is wrapped as " OR (...)".
                    ' Because AND binds tighter than OR, two orders give "(A1 AND B1 OR (A2 AND
                    ' B2))".
                    strSQL &= IIf(intInd > 0, " OR (", "").ToString & "ac_tdtipork = " & CStrSQL(NTSCStr(.Item("ec_ortipo"))) & " AND " &
                            "ac_tdanno = " & NTSCInt(.Item("ec_oranno")) & " AND " &
                            "ac_tdserie = " & CStrSQL(NTSCStr(.Item("ec_orserie"))) & " AND " &
                            "ac_tdnumord = " & NTSCInt(.Item("ec_ornum")) & IIf(intInd > 0, ")", "").ToString
                End With
            Next
            ' Closes the group opened at the end of the base WHERE, before the ordering.
            strSQL &= ") " &
                "ORDER BY acconti.codditt, ac_progr"
            dttAcconti = OpenRecordset(strSQL)

            If dttAcconti.Rows.Count > 0 Then
                ' L'identificazione della Fattura avviene sia dal cliente di fatturazione che dal cliente
                ' ordinante (Deve arrivare una sola fattura anche se acconti legati a Clienti Ordinanti Diversi).
                Dim strContestoGen As String = NTSCStr(dtrT("et_conto"))
                ' A non-zero invoicing customer is added next to the ordering one. For example,
                ' et_conto 1001 and et_contfatt 2002 give "tm_conto IN (1001, 2002)".
                If NTSCInt(dtrT("et_contfatt")) <> 0 Then
                    strContestoGen &= ", " & NTSCStr(dtrT("et_contfatt"))
                End If
                ' tm_datdoc <= et_datdoc keeps out invoices dated after the document being
                ' prepared.
                strWhere = "tm_conto IN (" & strContestoGen & ") AND tm_datdoc <= " & CDataSQL(NTSCDate(dtrT("et_datdoc"))) & " AND ("
                For intInd As Integer = 0 To dttAcconti.Rows.Count - 1
                    With dttAcconti.Rows(intInd)
                        ' One clause per down-payment row, with the same parenthesis pattern as
                        ' the orders. Several down-payments pointing at the same invoice repeat
                        ' that invoice's clause.
                        strWhere &= IIf(intInd > 0, " OR (", "").ToString & "tm_tipork = " & CStrSQL(NTSCStr(.Item("ac_tmtiporkfatt"))) & " AND " &
                                "tm_anno = " & NTSCInt(.Item("ac_tmannofatt")) & " AND " &
                                "tm_serie = " & CStrSQL(NTSCStr(.Item("ac_tmseriefatt"))) & " AND " &
                                "tm_numdoc = " & NTSCInt(.Item("ac_tmnumdocfatt")) & IIf(intInd > 0, ")", "").ToString
                    End With
                Next
                strWhere &= ")"
                Return True
            End If

            ' No matching down-payment, so strWhere stays empty.
            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            dttAcconti.Clear()
            dttAcconti.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Only presence matters here. TOP 1 limits the read to one row, and the result is True when
    ''' the header's tipork, anno, serie and numdoc appear in the invoice columns (ac_tm...fatt) of
    ''' any down-payment.
    ''' </summary>
    Public Overridable Function FatturaDiAccontoPresenteInTabellaACCONTI(ByVal strDitta As String, ByVal dtrT As DataRow) As Boolean
        ' ******************************************************************************************************
        '  Dato un DataRow di testata di Fatturazione Differita viene controllato se nella
        ' tabella degli "Acconti" esiste la Fattura.
        '  Ritorna TRUE se il documento presente in acconti.
        ' ******************************************************************************************************
        Dim strSQL As String = ""

        Try
            With dtrT
                strSQL = "SELECT TOP 1 ac_progr " &
                    "FROM acconti " &
                    "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                    "ac_tmtiporkfatt = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " &
                    "ac_tmannofatt = " & NTSCInt(.Item("et_anno")) & " AND " &
                    "ac_tmseriefatt = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " &
                    "ac_tmnumdocfatt = " & NTSCInt(.Item("et_numdoc")) & " " &
                    "ORDER BY codditt, ac_progr"

                ' The table returned is not kept; only its row count decides the result.
                If OpenRecordset(strSQL).Rows.Count > 0 Then
                    Return True
                End If
            End With

            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True without touching the database when the DataSet has no ACCONTI table or the
    ''' header tipork is neither "B" nor "M". Reads the header from TESTA row 0. With strState "N"
    ''' it skips the delete step, with "D" it skips the insert and update step, and any other state
    ''' runs both steps in that order.
    ''' </summary>
    Public Overridable Function SalvaTabellaAcconti(ByRef ds As DataSet, ByVal strState As String, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        ' *************************************************************************************
        'Procedura per salvare la tabella degli "Acconti" a fronte di una fatturazione differita
        ' *************************************************************************************
        Dim intInd As Integer = 0
        Dim strSQL As String = ""
        Dim strCmdInsValue As String = ""
        Dim dttDEL As New DataTable
        Dim dttPremod As New DataTable
        Dim dtrAcconti As DataRow() = Nothing

        Try
            If Not ds.Tables.Contains("ACCONTI") OrElse
                    (NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork")) <> "B" AndAlso
                    NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork")) <> "M") Then
                Return True
            End If

            ' A new document ("N") has nothing stored yet, so there is nothing to delete.
            If strState <> "N" Then
                ' An ACCONTI table with no stored row (empty, or only new rows at -1) removes every
                ' stored down-payment of this document.
                dtrAcconti = ds.Tables("ACCONTI").Select("ac_progr > -1")
                If dtrAcconti.Length = 0 Then
                    With ds.Tables("TESTA").Rows(0)
                        strSQL = "DELETE FROM acconti " &
                            "WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " &
                            "ac_conto = " & NTSCInt(.Item("et_conto")) & " AND " &
                            "ac_tmtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " &
                            "ac_tmanno = " & NTSCInt(.Item("et_anno")) & " AND " &
                            "ac_tmserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " &
                            "ac_tmnumdoc = " & NTSCInt(.Item("et_numdoc"))
                        ' Runs on the dbConn passed in, so the statement shares the caller's
                        ' connection.
                        Execute(strSQL, DBTIPO.DBPRC, dbConn)
                    End With
                Else
                    ' Rows with ac_progr -1 are not stored yet. The rows kept here carry a real
                    ' progr, and every stored down-payment of this document whose progr is missing
                    ' from the list is deleted.
                    If dtrAcconti.Length > 0 Then
                        With ds.Tables("TESTA").Rows(0)
                            strSQL = "DELETE FROM acconti " &
                                "WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " &
                                "ac_conto = " & NTSCInt(.Item("et_conto")) & " AND " &
                                "ac_tmtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " &
                                "ac_tmanno = " & NTSCInt(.Item("et_anno")) & " AND " &
                                "ac_tmserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " &
                                "ac_tmnumdoc = " & NTSCInt(.Item("et_numdoc")) & " AND " &
                                "ac_progr NOT IN ("
                        End With

                        For intInd = 0 To dtrAcconti.Length - 1
                            With dtrAcconti(intInd)
                                ' Appends each stored progr, closing the list after the last one.
                                ' For example, progr 4 and 7 give "ac_progr NOT IN (4, 7)".
                                strSQL &= NTSCStr(.Item("ac_progr")) & IIf(intInd < dtrAcconti.Length - 1, ", ", ")").ToString
                            End With
                        Next
                        Execute(strSQL, DBTIPO.DBPRC, dbConn)
                    End If
                End If
            End If

            ' Skipped for state "D" and when the ACCONTI table has no rows.
            If strState <> "D" AndAlso ds.Tables("ACCONTI").Rows.Count > 0 Then
                ' Clone copies only the structure. ImportRow then copies each row's values,
                ' splitting rows with ac_progr -1 into dttDEL and all other rows into dttPremod.
                dttDEL = ds.Tables("ACCONTI").Clone
                dttPremod = ds.Tables("ACCONTI").Clone

                For intInd = 0 To ds.Tables("ACCONTI").Rows.Count - 1
                    If NTSCInt(ds.Tables("ACCONTI").Rows(intInd)("ac_progr")) = -1 Then
                        dttDEL.ImportRow(ds.Tables("ACCONTI").Rows(intInd))
                    Else
                        dttPremod.ImportRow(ds.Tables("ACCONTI").Rows(intInd))
                    End If
                Next

                ' Marks the imported rows unchanged; both tables serve only as sources for the SQL
                ' text built below.
                dttDEL.AcceptChanges()
                dttPremod.AcceptChanges()

                If dttDEL.Rows.Count > 0 Then
                    ' The field list is built once from dttDEL and reused; only the VALUES part is
                    ' rebuilt for each row.
                    strSQL = "INSERT INTO acconti " & GetQueryInsertField(dttDEL, "ac_", "ac_progr", "ac_")
                    For intInd = 0 To dttDEL.Rows.Count - 1
                        strCmdInsValue = GetQueryInsertValue(dttDEL, dttDEL.Rows(intInd), "ac_", "ac_progr", "ac_")
                        Execute(strSQL & " VALUES " & strCmdInsValue, DBTIPO.DBPRC, dbConn)
                    Next
                End If

                If dttPremod.Rows.Count > 0 Then
                    For intInd = 0 To dttPremod.Rows.Count - 1
                        With dttPremod.Rows(intInd)
                            ' Each stored row is rewritten whole, every listed column from the
                            ' in-memory row whether it changed or not. The row is matched by
                            ' codditt and ac_progr.
                            strSQL = "UPDATE acconti SET " &
                                   "ac_datacc = " & CDataSQL(NTSCDate(.Item("ac_datacc"))) & ", " &
                                   " ac_conto = " & NTSCInt(.Item("ac_conto")) & ", " &
                                   " ac_impacc1 = " & CDblSQL(NTSCDec(.Item("ac_impacc1"))) & ", " &
                                   " ac_impacc2 = " & CDblSQL(NTSCDec(.Item("ac_impacc2"))) & ", " &
                                   " ac_tdtipork = " & CStrSQL(NTSCStr(.Item("ac_tdtipork"))) & ", " &
                                   " ac_tdanno = " & NTSCInt(.Item("ac_tdanno")) & ", " &
                                   " ac_tdserie = " & CStrSQL(NTSCStr(.Item("ac_tdserie"))) & ", " &
                                   " ac_tdnumord = " & NTSCInt(.Item("ac_tdnumord")) & ", " &
                                   " ac_tmtipork = " & CStrSQL(NTSCStr(.Item("ac_tmtipork"))) & ", " &
                                   " ac_tmanno = " & NTSCInt(.Item("ac_tmanno")) & ", " &
                                   " ac_tmserie = " & CStrSQL(NTSCStr(.Item("ac_tmserie"))) & ", " &
                                   " ac_tmnumdoc = " & NTSCInt(.Item("ac_tmnumdoc")) & ", " &
                                   " ac_tmtiporkfatt = " & CStrSQL(NTSCStr(.Item("ac_tmtiporkfatt"))) & ", " &
                                   " ac_tmannofatt = " & NTSCInt(.Item("ac_tmannofatt")) & ", " &
                                   " ac_tmseriefatt = " & CStrSQL(NTSCStr(.Item("ac_tmseriefatt"))) & ", " &
                                   " ac_tmnumdocfatt = " & NTSCInt(.Item("ac_tmnumdocfatt")) & ", " &
                                   " ac_datreg = " & CDataSQL(NTSCDate(.Item("ac_datreg"))) & ", " &
                                   " ac_numreg = " & NTSCInt(.Item("ac_numreg")) & ", " &
                                   " ac_codciva1 = " & NTSCInt(.Item("ac_codciva1")) & ", " &
                                   " ac_codciva2 = " & NTSCInt(.Item("ac_codciva2")) & ", " &
                                   " ac_descrizione = " & CStrSQL(NTSCStr(.Item("ac_descrizione"))) & ", " &
                                   " ac_note = " & CStrSQL(NTSCStr(.Item("ac_note"))) & ", " &
                                   " ac_codvalu = " & NTSCInt(.Item("ac_codvalu")) & ", " &
                                   " ac_cambio = " & CDblSQL(NTSCDec(.Item("ac_cambio"))) & " " &
                                   "WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " &
                                   "ac_progr = " & NTSCInt(.Item("ac_progr"))
                            Execute(strSQL, DBTIPO.DBPRC, dbConn)
                        End With
                    Next
                End If
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ' Runs on both the success and error paths, releasing the selected-row array and the
            ' two work tables.
            Erase dtrAcconti
            dttDEL.Clear()
            dttDEL.Dispose()
            dttPremod.Clear()
            dttPremod.Dispose()
        End Try
    End Function

#End Region

End Class
