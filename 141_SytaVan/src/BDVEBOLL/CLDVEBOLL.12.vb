' Writes a warehouse document's header, lines and MOVMATR rows from DataSet tables to the
' database, and keeps PROESEB in step with the document's stored lines. Each save method builds
' INSERT statements (or a bulk insert) on the caller's connection. On a failed write it rolls back
' any open transaction and throws. The exception is caught and passed to GestErr, leaving a False
' result. AggProesebMovmag compares body rows with stored lines of the same document and calls
' AggProesebDaMovmagDao: flag 1 with source MOVMAG for stored lines, flag 0 with source MMTRANS
' and the body table for body lines. SalvaDocumentoTestDataComp only reads settings of a
' counterpart code.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.Common

Imports SytaVan.CLN__STD

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Updates PROESEB through AggProesebDaMovmagDao in three passes. The first covers changed
    ''' lines already stored. The second covers stored lines with a task that are gone from the
    ''' body, or every stored line with a task when strState is "D". The third covers body lines
    ''' with a task not yet stored. Returns True on success; on an exception it calls GestErr and
    ''' leaves the result False.
    ''' </summary>
    Public Overridable Function AggProesebMovmag(ByRef dbConn As DbConnection, strDitta As String, strTipork As String, nAnno As Integer, strSerie As String, lNumdoc As Integer, strDatdoc As String, ByRef dttCorpo As DataTable, strState As String) As Boolean
        Dim strsql As String = ""
        Dim rstMovmag As New DataTable
        ' Comma-separated quoted keys "codditt.tipork.anno.serie.numdoc.riga" of every body row;
        ' the value "'0'" marks the delete case for the second pass.
        Dim strRigheArt As String = ""
        ' Keys of body rows with no stored movmag line yet, in the same format.
        Dim strRighePrb As String = ""
        Dim percorso As String = ""
        Dim sbSql As New StringBuilder

        Try
            Dim rsw As DataRow
            Dim row As DataRow

            If strState = "D" Then 'caso delete
                ' With "'0'" the second pass keeps every stored line with a task, so each is
                ' handed over with flag 1, and no body row is treated as new.
                strRigheArt = "'0'"
                strRighePrb = ""
            Else
                For Each row In dttCorpo.Rows
                    strRigheArt &= "'" & row("codditt").ToString & "." & row("ec_tipork").ToString & "." & row("ec_anno").ToString & "." & row("ec_serie").ToString & "." & row("ec_numdoc").ToString _
                        & "." & row("ec_riga").ToString() & "', "

                    ' Looks up the stored line with the same riga in the document given by the
                    ' parameters, not by the body row's own ec_ key fields.
                    strsql = "SELECT tm_datdoc, mm_commeca, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_quant, " _
                    & " mm_valore, mm_perqta, mm_pmtaskid, mm_pmsalcon, mm_pmqtadis, mm_pmvaldis " _
                    & " FROM " & strJoinTestmagMovmag _
                    & " WHERE movmag.codditt = " & CStrSQL(strDitta) _
                    & " AND mm_tipork = " & CStrSQL(strTipork) _
                    & " AND mm_anno = " & nAnno.ToString _
                    & " AND mm_serie = " & CStrSQL(strSerie.ToString()) _
                    & " AND mm_numdoc = " & lNumdoc.ToString _
                    & " AND mm_riga = " & row("ec_riga").ToString
                    rstMovmag = OpenRecordset(strsql, , dbConn)
                    ' No stored line means the body row is new, so its key goes to strRighePrb for
                    ' the third pass.
                    If rstMovmag.Rows.Count = 0 Then
                        strRighePrb &= "'" & row("codditt").ToString & "." & row("ec_tipork").ToString & "." _
                            & row("ec_anno").ToString & "." & row("ec_serie").ToString & "." & row("ec_numdoc").ToString _
                            & "." & row("ec_riga").ToString() & "', "
                    End If

                    For Each rsw In rstMovmag.Rows
                        ' Only stored rows where any project field differs from the body row, and
                        ' that carry a task on either side, are updated here. Each side that has
                        ' a task is recomputed by the calls below.
                        If (NTSCInt(row("ec_commeca")) <> NTSCInt(rsw("mm_commeca")) _
                            Or NTSCInt(row("ec_pmtaskid")) <> NTSCInt(rsw("mm_pmtaskid")) _
                            Or NTSCDec(row("ec_quant")) <> NTSCDec(rsw("mm_quant")) _
                            Or NTSCDec(row("ec_valore")) <> NTSCDec(rsw("mm_valore")) _
                            Or NTSCDec(row("ec_pmvaldis")) <> NTSCDec(rsw("mm_pmvaldis")) _
                            Or NTSCStr(row("ec_pmsalcon")) <> NTSCStr(rsw("mm_pmsalcon")) _
                            Or NTSCDec(row("ec_pmqtadis")) <> NTSCDec(rsw("mm_pmqtadis"))) _
                            And (NTSCInt(row("ec_pmtaskid")) <> 0 Or NTSCInt(rsw("mm_pmtaskid")) <> 0) Then

                            ' Under Option Strict Off any non-zero task id counts as true; the
                            ' stored side is recomputed with the stored document date.
                            If NTSCInt(rsw("mm_pmtaskid")) Then
                                Call AggProesebDaMovmagDao(strDitta, 1, "MOVMAG", 0, "PROESEB", 0,
                                    strTipork, nAnno, strSerie, lNumdoc, NTSCInt(rsw("mm_riga")),
                                    NTSCDate(rsw("tm_datdoc")).ToShortDateString(), dbConn)
                            End If

                            ' When both sides carry a task, both calls run for the same riga,
                            ' stored side first.
                            If NTSCInt(row("ec_pmtaskid")) Then
                                Call AggProesebDaMovmagDao(strDitta, 0, "MMTRANS", 0, "PROESEB", 0,
                                    strTipork, nAnno, strSerie, lNumdoc, NTSCInt(rsw("mm_riga")),
                                    NTSCDate(rsw("tm_datdoc")).ToShortDateString(), dbConn, dttCorpo)
                            End If
                        End If
                    Next

                    ' Emptied so the next body row's query starts from no rows.
                    rstMovmag.Clear()
                Next

                ' Drops the trailing ", ", so "'k1', 'k2', " becomes "'k1', 'k2'".
                If strRigheArt.Length > 0 Then strRigheArt = strRigheArt.Substring(0, strRigheArt.Length - 2)
            End If

            ' Every stored line of the document that carries a task, whatever the body holds.
            strsql = "SELECT mm_riga, tm_datdoc FROM " & strJoinTestmagMovmag &
                " WHERE movmag.codditt = " & CStrSQL(strDitta) &
                " AND mm_tipork = " & CStrSQL(strTipork) &
                " AND mm_anno = " & nAnno.ToString &
                " AND mm_serie = " & CStrSQL(strSerie) &
                " AND mm_numdoc = " & lNumdoc.ToString &
                " AND mm_pmtaskid <> 0"
            rstMovmag = OpenRecordset(strsql, , dbConn)

            ' Skipped only in the delete case. An empty body still gets here with strRigheArt "",
            ' so nothing is removed and every stored task line is processed below.
            If strRigheArt <> "'0'" Then
                Dim columns(1) As DataColumn
                ' The key on ec_riga is set only for the lookup below and is cleared right after
                ' and again in Finally.
                columns(0) = dttCorpo.Columns("ec_riga")
                dttCorpo.PrimaryKey = columns

                For Each rsw In rstMovmag.Rows
                    If dttCorpo.Select("ec_riga = " & rsw("mm_riga").ToString).Length > 0 Then
                        rsw.Delete()
                    End If
                Next

                dttCorpo.PrimaryKey = Nothing
                rstMovmag.AcceptChanges()
            End If

            For Each rsw In rstMovmag.Rows
                Call AggProesebDaMovmagDao(strDitta, 1, "MOVMAG", 0, "PROESEB", 0,
                    strTipork, nAnno, strSerie, lNumdoc, NTSCInt(rsw("mm_riga")),
                    NTSCDate(rsw("tm_datdoc")).ToShortDateString(), dbConn)
            Next
            rstMovmag.Clear()
            rstMovmag.Dispose()

            ' Only body rows that had no stored line reach this pass.
            If strRighePrb.Length > 0 Then
                strRighePrb = strRighePrb.Substring(0, strRighePrb.Length - 2)

                ' The expression joins the body's key fields with '.' to match the quoted keys in
                ' strRighePrb and also requires a task; these rows use strDatdoc because they have
                ' no stored tm_datdoc.
                For Each rsw In dttCorpo.Select("ec_pmtaskid <> 0 AND (codditt + '.' + ec_tipork + '.' + ec_anno + '.' + ec_serie + '.' + ec_numdoc + '.' + ec_riga" _
                                                & ") IN (" & strRighePrb & ")")
                    Call AggProesebDaMovmagDao(strDitta, 0, "MMTRANS", 0, "PROESEB", 0,
                        strTipork, nAnno, strSerie, lNumdoc, NTSCInt(rsw("ec_riga")),
                        strDatdoc, dbConn, dttCorpo)
                Next
            End If

            AggProesebMovmag = True
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Cleared even on error, so the caller's table never keeps the key set above.
            If dttCorpo IsNot Nothing Then dttCorpo.PrimaryKey = Nothing
            rstMovmag.Clear()
            rstMovmag.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sets bGestDateComp True when the account of counterpart code nControp has an_accperi 'S',
    ''' or, with bCa, when its anagca account has ac_accperi 'S'. Reads through OpenRecordset
    ''' without a caller connection.
    ''' </summary>
    Public Overridable Function SalvaDocumentoTestDataComp(strDitta As String, nControp As Integer, bCa As Boolean, ByRef bGestDateComp As Boolean) As Boolean
        Dim strsql As String = ""
        Dim rstParView As New DataTable

        Try
            ' Reset first so an error or an empty result reports False.
            bGestDateComp = False
            strsql = "SELECT an_accperi, ac_accperi FROM (tabcove LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto)" &
                        " LEFT JOIN anagca ON tabcove.codditt = anagca.codditt AND tabcove.tb_concova = anagca.ac_conto" &
                        " WHERE tabcove.codditt = " & CStrSQL(strDitta) &
                        " AND tb_codcove = " & nControp &
                        " AND (an_accperi = 'S' " & IIf(bCa, "OR ac_accperi = 'S'", "").ToString() & ")"
            rstParView = OpenRecordset(strsql)
            If rstParView.Rows.Count > 0 Then
                ' Only the first returned row is checked.
                If rstParView.Rows(0)("an_accperi").ToString() = "S" Or
                rstParView.Rows(0)("ac_accperi").ToString() = "S" Then
                    bGestDateComp = True
                End If
            End If
            SalvaDocumentoTestDataComp = True
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            rstParView.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Inserts TESTA row 0 into testmag and TESTAC row 0 into testmagc, both as type "U", on
    ''' dbConn; strState and strError are not read.
    ''' </summary>
    Public Overridable Function SalvaDocumentoTestmagIMP(ByRef ds As DataSet, strState As String, ByRef strError As String, ByRef dttFieldAlias As DataTable, ByRef dbConn As DbConnection) As Boolean
        Dim strsql As String = ""
        Dim strValori As String = ""
        Dim n As Integer = 0
        Dim err As Integer = 0

        Try
            ' AcceptChanges fixes the current values as original, so RejectChanges below restores
            ' them once the overrides are built into the statement, leaving the DataSet header as
            ' before.
            ds.Tables("TESTA").Rows(n).AcceptChanges()
            ds.Tables("TESTA").Rows(n).Item("et_tipork") = "U"
            ds.Tables("TESTA").Rows(n).Item("et_flfatt") = "N"
            ds.Tables("TESTA").Rows(n).Item("et_alffat") = " "
            ds.Tables("TESTA").Rows(n).Item("et_numfat") = 0
            ds.Tables("TESTA").Rows(n).Item("et_datfat") = DBNull.Value
            ds.Tables("TESTA").Rows(n).Item("et_annfat") = 0
            ds.Tables("TESTA").Rows(n).Item("et_tiporkfat") = " "
            ' The column list maps et_ fields to tm_ names through dttFieldAlias; the values come
            ' from the row with the overrides.
            strsql = "INSERT INTO testmag " & GetQueryInsertField(ds.Tables("TESTA"), "tm_", , "et_", dttFieldAlias)
            strValori = GetQueryInsertValue(ds.Tables("TESTA"), ds.Tables("TESTA").Rows(n), "tm_", , "et_")
            ds.Tables("TESTA").Rows(n).RejectChanges()
            err = Execute(strsql & " VALUES " & strValori,, dbConn)
            ' Execute returns -1 on failure. Any open transaction is rolled back and the
            ' connection closed before throwing, and the Catch hands the exception to GestErr.
            If err = -1 Then
                'Errore nella Execute
                If IsInTrans Then AnnullaTrans()
                dbConn.Close()
                Throw New NTSException(oApp.Tr(Me, 128523812467798000, "Si è verificato un errore in fase di scrittura testata Documento impegno di produzione: Documento non salvato"))
            End If
            ' The same save-and-restore pattern applies to TESTAC, whose fields already carry the
            ' tm_ prefix.
            ds.Tables("TESTAC").Rows(n).AcceptChanges()
            ds.Tables("TESTAC").Rows(n).Item("tm_tipork") = "U"
            strsql = "INSERT INTO testmagc " & GetQueryInsertField(ds.Tables("TESTAC"), "tm_", )
            strValori = GetQueryInsertValue(ds.Tables("TESTAC"), ds.Tables("TESTAC").Rows(n), "tm_", )
            ds.Tables("TESTAC").Rows(n).RejectChanges()
            err = Execute(strsql & " VALUES " & strValori,, dbConn)
            If err = -1 Then
                'Errore nella Execute
                If IsInTrans Then AnnullaTrans()
                dbConn.Close()
                Throw New NTSException(oApp.Tr(Me, 128656111896562500, "Si è verificato un errore in fase di scrittura testata Documento scarico a produzione: Documento non salvato"))
            End If
            SalvaDocumentoTestmagIMP = True
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Inserts every CORPO row as a document line, mapping ec_ fields to mm_ columns, on dbConn.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVMAG(ByRef ds As DataSet, strState As String, ByRef strError As String, ByRef dttFieldAlias As DataTable, ByRef dbConn As DbConnection) As Boolean
        Dim strsql As String = ""
        Dim strValori As String = ""
        Dim n As Integer = 0
        Dim err As Integer = 0
        Dim percorso As String = "movmag"

        Try
            ' Type "W" or ")" sends the lines to movprb instead of movmag.
            If ds.Tables("TESTA").Rows(0)("et_tipork").ToString = "W" OrElse ds.Tables("TESTA").Rows(0)("et_tipork").ToString = ")" Then
                'quando si salva da Impegni probabili si scrive su MOVPRB
                percorso = "movprb"
            End If

            ' With nUsaBulkInsert -1 the whole table goes in one bulk call; this branch does not
            ' accept the rows' changes.
            If oApp.oGvar.nUsaBulkInsert = -1 Then
                'eseguo la insert su db passando la datarow
                If Not Execute_BulkInsert(percorso, ds.Tables("CORPO"), , "ec_", "mm_", Execute_BulkInsert_ConvertiDttAliasInDizionario(dttFieldAlias), dbConn) Then
                    Call NTSAnnullaTrans(dbConn)
                    Throw New NTSException(oApp.Tr(Me, 133509945588471821, "Si è verificato un errore in fase di scrittura riga Documento: Documento non salvato"))
                End If
            Else
                '--------------------------------------------------------------------------------------
                'inserisco le righe del documento
                '--------------------------------------------------------------------------------------
                strsql = "INSERT INTO " & percorso & " " & GetQueryInsertField(ds.Tables("CORPO"), "mm_", , "ec_", dttFieldAlias)
                ' The column list is built once and each row supplies its own VALUES. Each row is
                ' accepted right after its insert, so a later failure leaves earlier rows already
                ' marked unchanged.
                For n = 0 To ds.Tables("CORPO").Rows.Count - 1
                    strValori = GetQueryInsertValue(ds.Tables("CORPO"), ds.Tables("CORPO").Rows(n), "mm_", , "ec_")
                    err = Execute(strsql & " VALUES " & strValori,, dbConn)
                    If err = -1 Then
                        'Errore nella Execute
                        If IsInTrans Then AnnullaTrans()
                        dbConn.Close()
                        Throw New NTSException(oApp.Tr(Me, 128735427036032801, "Si è verificato un errore in fase di scrittura riga Documento: Documento non salvato"))
                    End If
                    ds.Tables("CORPO").Rows(n).AcceptChanges()
                Next
            End If
            SalvaDocumentoMOVMAG = True
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Writes the MOVMATR table on dbConn, by bulk insert when nUsaBulkInsert is -1, else by
    ''' ExecuteMassiveInsert with prefix "mma_". A failure rolls back and throws into GestErr,
    ''' leaving False.
    ''' </summary>
    Public Overridable Function SalvaDocumentoMOVMATR(ByRef ds As DataSet, strState As String, ByRef strError As String, ByRef dttFieldAlias As DataTable, ByRef dbConn As DbConnection) As Boolean
        Try
            If oApp.oGvar.nUsaBulkInsert = -1 Then
                'eseguo la insert su db passando la datarow
                If Not Execute_BulkInsert("MOVMATR", ds.Tables("MOVMATR"), , , , Execute_BulkInsert_ConvertiDttAliasInDizionario(dttFieldAlias), dbConn) Then
                    Call NTSAnnullaTrans(dbConn)
                    Throw New NTSException(oApp.Tr(Me, 133509960850036719, "Si è verificato un errore in fase di scrittura riga CONAI: Documento non salvato"))
                End If
            Else
                If ExecuteMassiveInsert("MOVMATR", ds.Tables("MOVMATR"), "mma_", , dbConn) = -1 Then
                    'Errore nella Execute
                    If IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 128735427054752801, "Si è verificato un errore in fase di scrittura riga matricole: Documento non salvato"))
                End If
                ' Only the ExecuteMassiveInsert branch marks the rows unchanged.
                ds.Tables("MOVMATR").AcceptChanges()
            End If
            SalvaDocumentoMOVMATR = True
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
