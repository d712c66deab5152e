' Writes the secondary tables of a document being saved. Each method takes one DataSet table, such
' as MOVCLA, MOVCONA, CORPOIMP, LAVCENT, CORPOTC or CORPOIMPTC, and inserts it into its database
' table, or updates related rows (picking lists, avlavp) matched on the document keys read from
' TESTA, ESTREMI or DITTA. Every statement runs on the caller's dbConn. When an insert reports -1,
' the method rolls back any open transaction, closes the connection and throws a translated
' NTSException. That exception, like any other, reaches the Catch, which hands it to GestErr, so
' the function then returns its default False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    ''' <summary>
    ''' Inserts the MOVCLA rows and then rewrites related movcla rows with further UPDATE
    ''' statements. When bClavMan is set, it also updates the account, warehouse and evasion flag
    ''' per row, based on the CORPO and TESTA tables of the same DataSet.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVCLA(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dttFieldAlias As System.Data.DataTable, ByRef dbConn As System.Data.Common.DbConnection, bClavMan As Boolean) As Boolean
        Dim sSQL As String = ""
        Dim dttControl As System.Data.DataTable

        Try

            ' The rows are committed in the DataSet before any write, so the Select and the loops
            ' below see an Unchanged table and never pending deletions or originals.
            ds.Tables("MOVCLA").AcceptChanges()

            If bClavMan Then

                ' Working on a copy keeps the filter below from touching ds.Tables("MOVCLA"),
                ' which the later loops still read in full.
                dttControl = ds.Tables("MOVCLA").Copy
                'Nel caso di migrazione da dataset a datatable si dovrebbe verificare che il filtro sia applicabile correttamente
                If Not CBool(GetSettingBus("BSVEBOLL", "OPZIONI", ".", "HhAbilitaEvasioneManuale", "0", " ", "0")) Then
                    dttControl.DefaultView.RowFilter = "mc_inquant <> 0"
                    ' ToTable turns the filtered view into a new table, because
                    ' ExecuteMassiveInsert takes a DataTable rather than a view.
                    dttControl = dttControl.DefaultView.ToTable()
                End If

                ' A return of -1 means the insert failed. In that case the transaction is undone
                ' and the connection closed before throwing, so the caller gets no half-written
                ' document.
                If Me.ExecuteMassiveInsert("MOVCLA", dttControl, "mc_", , dbConn) = -1 Then
                    If Me.IsInTrans = True Then
                        Me.AnnullaTrans()
                    End If
                    dbConn.Close()

                    Throw New NTSException(Me.oApp.Tr(Me, 132743802921812669, "Si è verificato un errore in fase di scrittura riga movimenti conto lavoro attivo: Documento non salvato"))
                End If

            Else
                ' Without bClavMan, every MOVCLA row is written, including those with zero
                ' quantity.
                If Me.ExecuteMassiveInsert("MOVCLA", ds.Tables("MOVCLA"), "mc_", , dbConn) = -1 Then
                    If Me.IsInTrans = True Then
                        Me.AnnullaTrans()
                    End If
                    dbConn.Close()

                    Throw New NTSException(Me.oApp.Tr(Me, 128735427070820801, "Si è verificato un errore in fase di scrittura riga movimenti conto lavoro attivo: Documento non salvato"))
                End If
            End If


            'modifica della data del documento nel movcla
            Dim vetrS As DataRow()
            ' Picks the rows whose inbound document keys (type, year, series, number) equal their
            ' outbound keys, meaning the movement refers to the document itself.
            vetrS = ds.Tables("MOVCLA").Select("mc_intipo = mc_outipo AND mc_inanno = mc_ouanno  And mc_inserie = mc_ouserie And mc_innum = mc_ounum")
            For Each riga As DataRow In vetrS
                ' Copies the row's date onto every movcla row of that inbound document, across all
                ' its lines. Several selected rows of the same document therefore repeat the same
                ' UPDATE.
                sSQL = "UPDATE movcla SET mc_indatdoc = " & CDataSQL(NTSCDate(riga("mc_indatdoc"))) _
                       & " WHERE codditt = " & CStrSQL(riga("codditt")) & " AND mc_intipo = " & CStrSQL(riga("mc_intipo")) _
                       & " AND mc_inanno = " & NTSCStr(riga("mc_inanno")) & " AND mc_inserie = " & CStrSQL(riga("mc_inserie")) & " AND mc_innum = " & NTSCStr(riga("mc_innum"))
                Execute(sSQL, , dbConn)
            Next

            ' Runs the per-row post-processing on the full, unfiltered table. The zero-quantity
            ' check inside the loop keeps it in step with the rows that mattered for the insert.
            If bClavMan = True Then
                Dim nMagaz As Integer = 0
                Dim sTmpCodMaga As String = ""
                For Each riga As DataRow In ds.Tables("MOVCLA").Rows
                    ' A zero-quantity row is skipped here even when the option above kept it in
                    ' the insert.
                    If NTSCDec(riga("mc_inquant")) = 0 Then
                        Continue For
                    End If
                    ' Looks up the CORPO line that matches the row's outbound document and line,
                    ' to read its warehouse code.
                    Dim rTmp() As DataRow = ds.Tables("CORPO").Select("ec_tipork = " & CStrSQL(riga("mc_outipo")) & " AND ec_anno = " & _
                                                                      NTSCStr(riga("mc_ouanno")) & " AND ec_serie = " & CStrSQL(riga("mc_ouserie")) & " AND ec_numdoc = " & _
                                                                      NTSCStr(riga("mc_ounum")) & " AND ec_riga = " & NTSCStr(riga("mc_ouriga")))
                    ' With no matching CORPO line, the warehouse written is 0.
                    If rTmp.Length = 0 Then
                        nMagaz = 0
                    Else
                        nMagaz = NTSCInt(rTmp(0).Item("ec_magaz"))
                    End If
                    ' mc_carscar 1 sets the inbound warehouse column, and any other value sets the
                    ' outbound one. Only the column name changes in the statement below.
                    If NTSCInt(riga("mc_carscar")) = 1 Then
                        sTmpCodMaga = "mc_incodmaga"
                    Else
                        sTmpCodMaga = "mc_oucodmaga"
                    End If

                    ' et_conto is concatenated as raw text, not through CStrSQL, so it must hold a
                    ' numeric value. The WHERE clause covers all movcla rows of this outbound
                    ' document line.
                    sSQL = "UPDATE movcla SET mc_conto = " & ds.Tables("TESTA").Rows(0)("et_conto").ToString() _
                           & " , " & sTmpCodMaga & " = " & nMagaz.ToString() _
                           & " WHERE codditt = " & CStrSQL(riga("codditt")) & " AND mc_outipo = " & CStrSQL(riga("mc_outipo")) _
                           & " AND mc_ouanno = " & NTSCStr(riga("mc_ouanno")) & " AND mc_ouserie = " & CStrSQL(riga("mc_ouserie")) & " AND mc_ounum = " & NTSCStr(riga("mc_ounum")) & " AND mc_ouriga = " _
                           & NTSCStr(riga("mc_ouriga"))
                    Execute(sSQL, , dbConn)
                    ' Recomputes the evasion flag on the loading rows (mc_carscar = 1) whose
                    ' outbound line equals this row's inbound line. A loading row gets 'S' when
                    ' its quantity is at most the summed quantity of the unloading rows
                    ' (mc_carscar = -1) on the same inbound line. For example, a load of 10 with
                    ' unloads of 4 and 6 gives 'S', while an unload of 4 alone gives 'N'. With no
                    ' unloading rows, SUM is NULL, so the comparison is not true and the flag is
                    ' 'N'.
                    sSQL = " UPDATE movcla SET mc_flevas = CASE WHEN  mc_inquant <= (SELECT SUM(mc_inquant) FROM movcla m2  WHERE movcla.codditt = m2.codditt AND movcla.mc_intipo = m2.mc_intipo" _
                           & " AND movcla.mc_inanno = m2.mc_inanno  AND movcla.mc_inserie = m2.mc_inserie AND movcla.mc_innum = m2.mc_innum AND movcla.mc_inriga = m2.mc_inriga" _
                           & "  AND m2.mc_carscar = -1)  THEN 'S' ELSE 'N' END " _
                           & " WHERE codditt = " & CStrSQL(riga("codditt")) & " AND mc_carscar = 1  AND mc_outipo = " & CStrSQL(riga("mc_intipo")) _
                           & " AND mc_ouanno = " & NTSCStr(riga("mc_inanno")) & " AND mc_ouserie = " & CStrSQL(riga("mc_inserie")) & " AND mc_ounum = " & NTSCStr(riga("mc_innum")) & " AND mc_ouriga = " _
                           & NTSCStr(riga("mc_inriga"))
                    Execute(sSQL, , dbConn)
                    ' When an unloading row is itself flagged 'S', its loading rows on the same
                    ' inbound line are forced to 'S', whatever the quantity comparison above
                    ' decided.
                    If NTSCInt(riga("mc_carscar")) = -1 And riga("mc_flevas").ToString() = "S" Then
                        sSQL = "UPDATE movcla SET mc_flevas = 'S' WHERE codditt = " & CStrSQL(riga("codditt")) _
                           & " AND mc_intipo = " & CStrSQL(riga("mc_intipo")) & " AND mc_inanno = " & NTSCStr(riga("mc_inanno")) & " AND mc_inserie = " & CStrSQL(riga("mc_inserie")) & " AND mc_innum = " _
                           & NTSCStr(riga("mc_innum")) & " AND mc_inriga = " & NTSCStr(riga("mc_inriga")) & " AND mc_carscar = 1"
                        Execute(sSQL, , dbConn)
                    End If

                Next
            End If


            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the CONAI rows of the document: it first deletes the rows stored for the TESTA
    ''' keys, then inserts MOVCONA. Deleting first means a resave does not duplicate the rows.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVCONA(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dttFieldAlias As System.Data.DataTable, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim sSQL As String = String.Empty
        Dim nNumRecTrasf As Integer = 0

        Try
            'Devo cancellare prima gli eventuali movimenti stornati precedentemente con dettagli
            sSQL = "DELETE FROM movcona WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString()) _
                 & " AND mma_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_tipork").ToString()) _
                 & " AND mma_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0)("et_anno").ToString()) _
                 & " AND mma_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie").ToString()) _
                 & " AND mma_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0)("et_numdoc").ToString())
            ' Execute returns the number of deleted rows. Zero is normal for a new document.
            nNumRecTrasf = Execute(sSQL, , dbConn)

            ' The bulk path passes no column prefixes and maps column names only through the alias
            ' dictionary built from dttFieldAlias.
            If oApp.oGvar.nUsaBulkInsert = True Then
                If (Me.Execute_BulkInsert("movcona", ds.Tables("MOVCONA"), DBTIPO.DBPRC, "", "", Me.Execute_BulkInsert_ConvertiDttAliasInDizionario(dttFieldAlias), dbConn) <> -1) Then
                    Me.NTSAnnullaTrans(dbConn)

                    Throw New NTSException(oApp.Tr(Me, 133510099063820164, "Si è verificato un errore in fase di scrittura riga CONAI: Documento non salvato"))
                End If
            Else
                If Me.ExecuteMassiveInsert("MOVCONA", ds.Tables("MOVCONA"), "mma_", , dbConn) = -1 Then
                    If Me.IsInTrans = True Then
                        Me.AnnullaTrans()
                    End If
                    dbConn.Close()

                    Throw New NTSException(Me.oApp.Tr(Me, 127791221369843750, "Si è verificato un errore in fase di scrittura riga CONAI: Documento non salvato"))
                End If
                ' Rows are marked Unchanged only on the massive-insert path.
                ds.Tables("MOVCONA").AcceptChanges()
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Writes the production commitment lines (CORPOIMP) into movmag. The ec_ column names are
    ''' mapped to mm_, either in one bulk call or with one INSERT per row.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVMAGIMP(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dttFieldAlias As System.Data.DataTable, ByRef dbConn As System.Data.Common.DbConnection) As Boolean

        Dim sSQL As String = ""
        Dim sValues As String = ""
        Dim nRow As Integer = 0, nRow2 As Integer = 0

        Try
            If oApp.oGvar.nUsaBulkInsert = True Then
                If (Me.Execute_BulkInsert("movmag", ds.Tables("CORPOIMP"), DBTIPO.DBPRC, "ec_", "mm_", Me.Execute_BulkInsert_ConvertiDttAliasInDizionario(dttFieldAlias), dbConn) <> -1) Then
                    Me.NTSAnnullaTrans(dbConn)

                    Throw New NTSException(oApp.Tr(Me, 133509951423565919, "Si è verificato un errore in fase di scrittura riga Documento impegno di produzione: Documento non salvato"))
                End If
            Else

                ' The column list is built once, with dttFieldAlias supplying renames. Each row
                ' then contributes only its VALUES part, so the values must follow the same column
                ' order.
                sSQL = "INSERT INTO movmag " & GetQueryInsertField(ds.Tables("CORPOIMP"), "mm_", "", "ec_", dttFieldAlias)
                For nRow = 0 To ds.Tables("CORPOIMP").Rows.Count - 1
                    sValues = GetQueryInsertValue(ds.Tables("CORPOIMP"), ds.Tables("CORPOIMP").Rows(nRow), "mm_", "", "ec_")

                    ' A -1 result on any row aborts the whole save. Rows already inserted are left
                    ' to the rollback.
                    nRow2 = Execute(sSQL & " VALUES " & sValues, , dbConn)

                    If nRow2 = -1 Then
                        If Me.IsInTrans Then
                            Me.AnnullaTrans()
                        End If
                        dbConn.Close()

                        Throw New NTSException(oApp.Tr(Me, 128523786078922000, "Si è verificato un errore in fase di scrittura riga Documento impegno di produzione: Documento non salvato"))
                    End If
                    ' Each row is committed in the DataSet right after its INSERT succeeds.
                    ds.Tables("CORPOIMP").Rows(nRow).AcceptChanges()
                Next
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Inserts the LAVCENT processing rows with the lce_ prefix. There is no bulk-insert branch in
    ''' this method.
    ''' </summary>
    Public Overridable Function SalvaDocumentoLAVCENT(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Try
            If Me.ExecuteMassiveInsert("LAVCENT", ds.Tables("LAVCENT"), "lce_", , dbConn) = -1 Then
                If Me.IsInTrans = True Then
                    Me.AnnullaTrans()
                End If
                dbConn.Close()

                Throw New NTSException(Me.oApp.Tr(Me, 128523787185586000, "Si è verificato un errore in fase di scrittura riga LAVORAZIONI: Documento non salvato"))
            End If
            ds.Tables("LAVCENT").AcceptChanges()
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the production commitment save, but it writes CORPOTC into movmagtc.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVMAGTC(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dttFieldAlias As System.Data.DataTable, ByRef dbConn As System.Data.Common.DbConnection) As Boolean

        Dim sSQL As String = ""
        Dim sValues As String = ""
        Dim nRow As Integer = 0, nRow2 As Integer = 0

        Try
            If oApp.oGvar.nUsaBulkInsert = True Then
                If (Me.Execute_BulkInsert("movmagtc", ds.Tables("CORPOTC"), DBTIPO.DBPRC, "ec_", "mm_", Me.Execute_BulkInsert_ConvertiDttAliasInDizionario(dttFieldAlias), dbConn) <> -1) Then
                    Me.NTSAnnullaTrans(dbConn)
                    Throw New NTSException(oApp.Tr(Me, 133509959559661023, "Si è verificato un errore in fase di scrittura riga documento TC: Documento non salvato"))
                End If
            Else

                ' Builds the INSERT column list from the CORPOTC columns, with the ec_ to mm_
                ' mapping and the aliases.
                sSQL = "INSERT INTO movmagtc " & GetQueryInsertField(ds.Tables("CORPOTC"), "mm_", "", "ec_", dttFieldAlias)
                For nRow = 0 To ds.Tables("CORPOTC").Rows.Count - 1
                    sValues = GetQueryInsertValue(ds.Tables("CORPOTC"), ds.Tables("CORPOTC").Rows(nRow), "mm_", "", "ec_")

                    nRow2 = Execute(sSQL & " VALUES " & sValues, , dbConn)

                    If nRow2 = -1 Then
                        If Me.IsInTrans Then
                            Me.AnnullaTrans()
                        End If
                        dbConn.Close()

                        Throw New NTSException(oApp.Tr(Me, 128523786354886000, "Si è verificato un errore in fase di scrittura riga documento TC: Documento non salvato"))
                    End If
                    ds.Tables("CORPOTC").Rows(nRow).AcceptChanges()
                Next
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Writes CORPOIMPTC into movmagtc, the same target table as the TC lines. On the bulk branch,
    ''' a failure returns False after the rollback instead of throwing.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVMAGIMPTC(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dttFieldAlias As System.Data.DataTable, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim sSQL As String = ""
        Dim sValues As String = ""
        Dim nRow As Integer = 0, nRow2 As Integer = 0

        Try
            If oApp.oGvar.nUsaBulkInsert = True Then
                If (Me.Execute_BulkInsert("movmagtc", ds.Tables("CORPOIMPTC"), DBTIPO.DBPRC, "ec_", "mm_", Me.Execute_BulkInsert_ConvertiDttAliasInDizionario(dttFieldAlias), dbConn) <> -1) Then
                    Me.NTSAnnullaTrans(dbConn)

                    Return False
                End If
            Else

                ' The row-by-row branch still throws on failure, so callers can receive either a
                ' False result or a GestErr-handled exception.
                sSQL = "INSERT INTO movmagtc " & GetQueryInsertField(ds.Tables("CORPOIMPTC"), "mm_", "", "ec_", dttFieldAlias)
                For nRow = 0 To ds.Tables("CORPOIMPTC").Rows.Count - 1
                    sValues = GetQueryInsertValue(ds.Tables("CORPOIMPTC"), ds.Tables("CORPOIMPTC").Rows(nRow), "mm_", "", "ec_")

                    nRow2 = Execute(sSQL & " VALUES " & sValues, , dbConn)

                    If nRow2 = -1 Then
                        If Me.IsInTrans Then
                            Me.AnnullaTrans()
                        End If
                        dbConn.Close()

                        Throw New NTSException(oApp.Tr(Me, 128523786566422000, "Si è verificato un errore in fase di scrittura riga Documento TC scarico a produzione: Documento non salvato"))
                    End If
                    ds.Tables("CORPOIMPTC").Rows(nRow).AcceptChanges()
                Next
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Closes the picking data linked to the document whose keys are in ESTREMI. It marks the
    ''' matching tabpick lists as closed, flags their testpic headers as checked, and sets the
    ''' headers' package total. The company code comes from DITTA.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVPIC(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim sSQL As String = ""
        Dim x As DataRow

        Try
            x = ds.Tables("ESTREMI").Rows(0)

            ' Finds the picking codes through testpic rows that point at this document, and limits
            ' both the subquery and the outer update to the same company.
            sSQL = "UPDATE tabpick SET tb_chiuso = " & CStrSQL("S") & " WHERE tb_codpick IN (SELECT testpic.tp_idpick FROM testpic WHERE tp_mxanno = " & NTSCInt(x("tm_anno")) _
                   & " AND tp_mxserie = " & CStrSQL(x("tm_serie")) & " AND tp_mxnumdoc = " & NTSCInt(x("tm_numdoc")) & " AND tp_mxtipork = " & CStrSQL(x("tm_tipork")) _
                   & " AND codditt = " & CStrSQL(ds.Tables("DITTA").Rows(0)("xx_ditta")) & ") And codditt = " & CStrSQL(ds.Tables("DITTA").Rows(0)("xx_ditta"))
            Me.Execute(sSQL, , dbConn)

            sSQL = "UPDATE testpic SET tp_vistato = " & CStrSQL("S") & " WHERE tp_mxanno = " & NTSCInt(x("tm_anno")) _
                 & " AND tp_mxserie = " & CStrSQL(x("tm_serie")) & " AND tp_mxnumdoc = " & NTSCInt(x("tm_numdoc")) & " AND tp_mxtipork = " & CStrSQL(x("tm_tipork")) _
                 & " AND codditt = " & CStrSQL(ds.Tables("DITTA").Rows(0)("xx_ditta"))
            Me.Execute(sSQL, , dbConn)

            ' update colli
            sSQL = "UPDATE testpic SET tp_totcoll = (SELECT SUM(mp_colliriscr) FROM movpic WHERE mp_mxanno = " & NTSCInt(x("tm_anno")) _
                   & " AND mp_mxserie = " & CStrSQL(x("tm_serie")) & " AND mp_mxnumdoc = " & NTSCInt(x("tm_numdoc")) & " AND mp_mxtipork = " & CStrSQL(x("tm_tipork")) _
                   & " AND codditt = " & CStrSQL(ds.Tables("DITTA").Rows(0)("xx_ditta")) & ") WHERE tp_mxanno = " & NTSCInt(x("tm_anno")) _
                   & " AND tp_mxserie = " & CStrSQL(x("tm_serie")) & " AND tp_mxnumdoc = " & NTSCInt(x("tm_numdoc")) & " AND tp_mxtipork = " & CStrSQL(x("tm_tipork")) _
                   & " AND codditt = " & CStrSQL(ds.Tables("DITTA").Rows(0)("xx_ditta"))
            Me.Execute(sSQL, , dbConn)

            x = Nothing

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Unlinks avlavp processing rows from this document when the referenced line no longer exists
    ''' in movmag, and resets their status.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAVLAVP(ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Try

            'Cancellazione estremi del documento di scarico
            Dim sSQL As String = ""
            ' The NOT EXISTS test reads the row's current lce_ keys, before the SET clause zeroes
            ' them. A row is released only if no movmag line of this document carries its line
            ' number. Released rows with lce_qtaes 0 get lce_flevas 'C' and lce_stato 'S'. Other
            ' released rows keep lce_flevas and get lce_stato 'C'.
            sSQL = String.Format("UPDATE avlavp
                 SET lce_anno = 0,
                 lce_serie = ' ',
                 lce_numdoc = 0,
                 lce_riga = 0,
                 lce_rigaa = 0,
                 lce_flevas = CASE WHEN lce_qtaes = 0 THEN 'C' ELSE lce_flevas END,
                 lce_stato = CASE WHEN lce_qtaes = 0 THEN 'S' ELSE 'C' END
                 WHERE codditt = {0}
                 AND lce_tipork = {1}
                 AND lce_anno = {2}
                 AND lce_serie = {3}
                 AND lce_numdoc = {4}
                 AND NOT EXISTS (SELECT *
                                 FROM movmag
                                 WHERE movmag.codditt = avlavp.codditt
                                 AND mm_tipork = lce_tipork
                                 AND mm_anno = lce_anno
                                 AND mm_serie = lce_serie
                                 AND mm_numdoc = lce_numdoc
                                 AND mm_riga = lce_riga)",
                               CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt")),
                               CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")),
                               NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")),
                               CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")),
                               NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")))
            Me.Execute(sSQL, , dbConn)

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
End Class
