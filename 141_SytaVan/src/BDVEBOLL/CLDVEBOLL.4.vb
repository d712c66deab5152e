' Loads extra data when a document is opened, filling tables of a DataSet that the caller passes
' ByRef and that OpenRecordset hands back with each new table added. ApriDocumentoProd loads the
' linked movement rows and their work-center operations (LAVCENT). It converts the operation times
' and copies an evasion flag from activities. It then calls ApriDocumentoCaricaTimestamp, which
' stamps movement rows with last-update values and evasion states read from pro-forma, order and
' referenced-header rows. ApriDocumentoTCO loads the "tc" movement tables and resolves a label
' from TABTAGL for each linked row. Errors are passed to GestErr, and each Boolean result reports
' whether the load completed.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    ' DA MEMORIA (Ex Public), al CLDVEBOLL (CLDVE000.VB) 
    '
    ' Apro il Documento di Produzione per Gestire il tipork = "T"
    '
    Public Overridable Function ApriDocumentoProd(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet, ByVal bModTCO As Boolean, ByVal bModPM As Boolean) As Boolean
        Dim strSQL As String = ""
        ' Defaults for the header and movement tables. Only strMovMag is used afterwards, and it
        ' is passed on to ApriDocumentoCaricaTimestamp.
        Dim strTestMag As String = "testmag"
        Dim strMovMag As String = "movmag"
        Dim dt As New DataTable
        Dim i As Integer = 0
        Dim r() As System.Data.DataRow = Nothing

        Try
            ' Types "W" and ")" switch to testprb/movprb. The timestamp call below always passes
            ' type "U", so that method resets its movement table to movmag anyway.
            If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                strTestMag = "testprb"
                strMovMag = "movprb"
            End If


            '****ESTRAGGO MOVIMENTI
            strSQL = "bussp_bsveboll_aprimovmag 0 , " & CStrSQL(strDitta) & ", " & CStrSQL(IIf(strTipoDoc = "T", "U", ".")) & ", " & CStr(nAnno) & ", " & CStrSQL(strSerie) & ", " & IIf(bNew Or strTipoDoc <> "T", -1, lNumdoc).ToString + ", 0"
            '
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAGIMP", ds, Nothing)
            ' The stored procedure gets tipork "U" for a "T" document and "." otherwise, and gets
            ' the real number only for an existing "T" document. For example, T, not new, number
            ' 15 gives "U", 15, while a new T or any other type gives -1. This column is added
            ' without a Contains check, so the result must not already hold it, because
            ' Columns.Add throws on a duplicate name.
            ds.Tables("MOVMAGIMP").Columns.Add("xxo_conaicodimb", GetType(String))
            'campi per envision
            If Not ds.Tables("MOVMAGIMP").Columns.Contains("xxo_apprit") Then
                ' Added only when missing, so a result that already carries the column keeps it
                ' and no duplicate-name exception occurs.
                ds.Tables("MOVMAGIMP").Columns.Add("xxo_apprit", GetType(String))
            End If
            If Not ds.Tables("MOVMAGIMP").Columns.Contains("xxo_apcdp") Then
                ds.Tables("MOVMAGIMP").Columns.Add("xxo_apcdp", GetType(String))
            End If

            '
            '   Carico Timestamp e eventuali dati in test
            '
            If Not ApriDocumentoCaricaTimestamp(strDitta, "U", nAnno, strSerie, lNumdoc, ds, strMovMag) Then
                ' A failed timestamp load aborts the open with False. That method reads TESTMAG
                ' and MOVMAG from ds, so those tables must already be in ds when this method is
                ' called.
                Return False
            End If
            '
            '****ESTRAGGO LAVORAZIONI
            strSQL = "SELECT lavcent.*, tb_deslavo as xx_codlavo, tabmacc.tb_desmacc as xx_codmacc, " & _
                    "0.0 as xx_tempatteu, " & _
                    " 0.0 as xx_tempatte, " & _
                    " 0.0 as xx_tempeseu, " & _
                    " 0.0 as xx_tempese, " & _
                    " 0.0 as xx_tempatteum, 0.0 as xx_tempattem, 0.0 as xx_tempeseum, 0.0 as xx_tempesem, " & _
                    " tb_magterz as xx_magterz, tb_descent as xx_codcent, tb_predomin as xx_predomcent, tb_descove as xx_controp, tb_descena as xx_codcena, co_descr1 as xx_commeca, " & _
                    " tb_descfam as xx_codcfam, " & _
                    "ar_descr as xx_codart, " & _
                    "tb_descope as xx_codcope " & _
                    " FROM (((((((lavcent LEFT JOIN tablavo ON lavcent.codditt = tablavo.codditt AND lavcent.lce_codlavo = tablavo.tb_codlavo) " & _
                    " LEFT JOIN tabcent ON lavcent.codditt = tabcent.codditt AND lavcent.lce_codcent = tabcent.tb_codcent) " & _
                    " LEFT JOIN tabcove ON lavcent.codditt = tabcove.codditt AND lavcent.lce_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabcena ON lavcent.codditt = tabcena.codditt AND lavcent.lce_codcena = tabcena.tb_codcena) " & _
                    " LEFT JOIN tabcfam ON lavcent.codditt = tabcfam.codditt AND lavcent.lce_codcfam = tabcfam.tb_codcfam) " & _
                    " LEFT JOIN artico ON lavcent.codditt = artico.codditt AND lavcent.lce_codart = artico.ar_codart) " & _
                    " LEFT JOIN tabcope ON lavcent.codditt = tabcope.codditt AND lavcent.lce_codcope = tabcope.tb_codcope) " & _
                    " LEFT JOIN commess ON lavcent.codditt = commess.codditt AND lavcent.lce_commeca = commess.co_comme" & _
                    " LEFT JOIN tabmacc ON tabmacc.codditt = lavcent.codditt AND tabmacc.tb_codmacc = lavcent.lce_codmacc"
            ' Operations are always read with tipork 'T' for the given year and series. The
            ' xx_temp columns are zero placeholders that the conversion loop below fills.
            strSQL = strSQL & " WHERE lavcent.codditt = " & CStrSQL(strDitta) & " AND lce_tipork = 'T' AND lce_anno = " & CStr(nAnno) & " AND lce_serie = " & CStrSQL(strSerie)
            ' Same rule as the stored procedure call: a new document or a type other than "T"
            ' selects document number -1 instead of the real number.
            If bNew Or strTipoDoc <> "T" Then
                strSQL = strSQL & " AND lce_numdoc = -1"
            Else
                strSQL = strSQL & " AND lce_numdoc = " & CStr(lNumdoc)
            End If
            ' Ordering by row and then sub-row keeps each line's operations together and in stored
            ' order.
            strSQL = strSQL & " ORDER BY lce_riga ASC, lce_rigaa ASC "
            '
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "LAVCENT", ds, Nothing)

            '  converte i tempi in hh:mi
            For Each row As DataRow In ds.Tables("LAVCENT").Rows
                ' The four hh:mi values are computed first because the minute columns below are
                ' derived from these xx_ values through ConvOra60Minuti, not from the raw lce_
                ' times. Swapping the two groups would convert the zero placeholders instead.
                row("xx_tempatteu") = ConvOra100Ora60(NTSCDec(row("lce_tempatteu")))
                row("xx_tempatte") = ConvOra100Ora60(NTSCDec(row("lce_tempatte")))
                row("xx_tempeseu") = ConvOra100Ora60(NTSCDec(row("lce_tempeseu")))
                row("xx_tempese") = ConvOra100Ora60(NTSCDec(row("lce_tempese")))
                '
                row("xx_tempatteum") = ConvOra60Minuti(NTSCDec(row("xx_tempatteu")))
                row("xx_tempattem") = ConvOra60Minuti(NTSCDec(row("xx_tempatte")))
                row("xx_tempeseum") = ConvOra60Minuti(NTSCDec(row("xx_tempeseu")))
                row("xx_tempesem") = ConvOra60Minuti(NTSCDec(row("xx_tempese")))
            Next
            '
            '   Carico la flag levasione da attività
            '   come per WF (vedi CLDVESQUOVE.Aggiungiriga)
            '
            strSQL = "SELECT lavcent.lce_riga, lavcent.lce_rigaa, " & _
                    "at_flevas " & _
                    " FROM lavcent INNER JOIN attivit ON (lavcent.codditt = attivit.codditt) AND  " & _
                    "(lavcent.lce_orfase = attivit.at_fase) AND (lavcent.lce_orriga = attivit.at_riga) AND  " & _
                    "(lavcent.lce_ornum = attivit.at_numord) AND (lavcent.lce_orserie = attivit.at_serie) AND  " & _
                    "(lavcent.lce_oranno = attivit.at_anno) AND (lavcent.lce_ortipo = attivit.at_tipork) "
            ' This activity query filters on the real lNumdoc without the bNew/type test used
            ' above. The join matches each operation's order references (type, year, series,
            ' number, line, phase) to an attivit row.
            strSQL = strSQL & " WHERE lavcent.codditt = " & CStrSQL(strDitta) & " AND lce_tipork = 'T' AND lce_anno = " & CStr(nAnno) & " AND lce_serie = " & CStrSQL(strSerie)
            strSQL = strSQL & " AND lce_numdoc = " & CStr(lNumdoc)
            '
            dt = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
            '
            For Each r1 As DataRow In dt.Rows
                ' Builds a filter such as "lce_riga = 3 AND lce_rigaa = 0" to find the loaded
                ' operations with the same row and sub-row. Each match receives the activity's
                ' at_flevas in lce_flevas, and operations with no activity keep their loaded
                ' value.
                r = ds.Tables("LAVCENT").Select("lce_riga = " & r1("lce_riga").ToString & " AND lce_rigaa = " & r1("lce_rigaa").ToString)
                '
                For i = 0 To r.Length - 1
                    'attività
                    r(i).Item("lce_flevas") = r1("at_flevas")
                Next i
            Next
            '
            Return True
        Catch ex As Exception
            ' No Return follows GestErr, so after an error the function ends with the Boolean
            ' default, False.
            GestErr(ex, Me, "")
        End Try
    End Function

    '   Carico Timestamp e eventuali dati in test
    '
    Public Overridable Function ApriDocumentoCaricaTimestamp(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet, ByVal strMovmag As String) As Boolean
        Dim i As Integer = 0
        Dim strSQL As String = ""
        ' strTabMov names the DataSet table that receives values, and strMovmag names the database
        ' table used in the joins. Type "U" maps them to MOVMAGIMP and movmag.
        Dim strTabMov As String = "MOVMAG"
        ' Movement column holding the order number for the movord join. It is replaced by
        ' mm_commen when the header is a pro-forma.
        Dim strCodiceOrdine As String = "mm_ornum"
        ' Key table checked below for a stored row of this document: keymag by default, keyprb for
        ' types "W" and ")".
        Dim strCodiceProrif As String = "keymag"
        '
        Dim rMov() As System.Data.DataRow = Nothing
        Dim rd As DataRow
        Dim dt As New DataTable

        Try
            '
            'carico ultimo valore timestamp movprb se documento di vendita o bolla
            '
            If strTipoDoc = "U" Then
                strTabMov = "MOVMAGIMP"
                strMovmag = "movmag"
            End If
            If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                strCodiceProrif = "keyprb"
            End If
            '
            '***********************26/11/2011*******************************
            'Se il documento è un proforma non devo tenere conto della testata dell'ordine
            If ds.Tables("TESTMAG").Rows.Count > 0 Then
                ' Only the first TESTMAG row is read. An "S" in tm_proforma, in either case,
                ' switches the order join to mm_commen and later leaves mm_salcon unchanged.
                If CLN__STD.NTSCStr(ds.Tables("TESTMAG").Rows(0).Item("tm_proforma")).ToUpper = "S" Then
                    strCodiceOrdine = "mm_commen"
                End If
            Else
                ' With an empty header table there is nothing to stamp, so the method reports
                ' success without querying.
                Return True
            End If
            '********************************************************************
            If ds.Tables("MOVMAG").Rows.Count > 0 Then
                ' Runs only when MOVMAG already has rows. If the key table has no row for this
                ' type, year, series and number, the method returns True before any stamping. The
                ' check uses MOVMAG even when the values go to MOVMAGIMP.
                strSQL = "SELECT top 1 km_riga FROM " & strCodiceProrif & " WHERE codditt = " & CStrSQL(strDitta) & " AND km_tipork = " & CStrSQL(strTipoDoc) & " AND km_anno = " & CStr(nAnno) & " AND km_serie = " & CStrSQL(strSerie) & " AND km_numdoc = " & CStr(lNumdoc)
                dt = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
                If dt.Rows.Count = 0 Then
                    Return True
                End If
            End If
            '
            If strTipoDoc <> "W" AndAlso strTipoDoc <> ")" Then
                '
                '   Carico Ultimo aggiornamento pro-forma
                '
                strSQL = "SELECT " & strMovmag & ".mm_riga, " & _
                         "movprb.mm_ultagg, movprb." & IIf(strTipoDoc = "M" Or strTipoDoc = "L" Or strTipoDoc = "T", "mm_inarflevas", "mm_nprflevas").ToString() & _
                         " AS mm_nprflevas" & _
                         " FROM " & strMovmag & " INNER JOIN movprb ON " & _
                         strMovmag & ".codditt = movprb.codditt AND " & _
                         strMovmag & ".mm_npriga = movprb.mm_riga AND " & _
                         strMovmag & ".mm_npnum = movprb.mm_numdoc AND " & _
                         strMovmag & ".mm_npserie = movprb.mm_serie AND " & _
                         strMovmag & ".mm_npanno = movprb.mm_anno AND " & _
                         strMovmag & ".mm_nptipo = movprb.mm_tipork" & _
                         " WHERE " & strMovmag & ".codditt = " & CStrSQL(strDitta) & _
                         " AND " & strMovmag & ".mm_tipork = " & CStrSQL(strTipoDoc) & _
                         " AND " & strMovmag & ".mm_anno = " & CStr(nAnno) & " AND " & strMovmag & ".mm_serie = " & CStrSQL(strSerie) & _
                         " AND " & strMovmag & ".mm_numdoc = " & CStr(lNumdoc)
                ' For types other than "W" and ")", the join reaches each linked pro-forma row
                ' through the mm_np* fields. Types M, L and T read mm_inarflevas and the others
                ' read mm_nprflevas; both are aliased to mm_nprflevas, so the copy loop needs one
                ' column name.
                dt = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
                For Each rd In dt.Rows
                    ' Each database row is matched to the DataSet rows with the same mm_riga. If
                    ' the table lacks xxo_npultagg or mm_npsalcon, the assignment throws and the
                    ' error path returns False.
                    rMov = ds.Tables(strTabMov).Select("mm_riga = " & rd("mm_riga").ToString)
                    For i = 0 To rMov.Length - 1
                        rMov(i).Item("xxo_npultagg") = rd("mm_ultagg")
                        rMov(i).Item("mm_npsalcon") = rd("mm_nprflevas")
                    Next i
                Next
            End If
            '
            '   Carico ultimo aggiornamento ordine/commessa
            '
            strSQL = "SELECT " & strMovmag & ".mm_riga, " & _
                     "mo_ultagg, mo_flevapre, mo_flevas" & _
                     " FROM " & strMovmag & " INNER JOIN movord ON " & _
                     strMovmag & ".codditt = movord.codditt AND " & _
                     strMovmag & ".mm_orriga = movord.mo_riga AND " & _
                     strMovmag & "." & strCodiceOrdine & " = movord.mo_numord AND " & _
                     strMovmag & ".mm_orserie = movord.mo_serie AND " & _
                     strMovmag & ".mm_oranno = movord.mo_anno AND " & _
                     strMovmag & ".mm_ortipo = movord.mo_tipork" & _
                     " WHERE " & strMovmag & ".codditt = " & CStrSQL(strDitta) & _
                     " AND " & strMovmag & ".mm_tipork = " & CStrSQL(strTipoDoc) & _
                     " AND " & strMovmag & ".mm_anno = " & CStr(nAnno) & " AND " & strMovmag & ".mm_serie = " & CStrSQL(strSerie) & _
                     " AND " & strMovmag & ".mm_numdoc = " & CStr(lNumdoc)
            ' The order link joins mm_orriga, the column chosen in strCodiceOrdine, mm_orserie,
            ' mm_oranno and mm_ortipo to movord. Because it is an inner join, movements without a
            ' matching order row receive no values.
            dt = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
            For Each rd In dt.Rows
                rMov = ds.Tables(strTabMov).Select("mm_riga = " & rd("mm_riga").ToString)
                For i = 0 To rMov.Length - 1
                    rMov(i).Item("xxo_orultagg") = rd("mo_ultagg")
                    ' Types "W" and ")" take the order's mo_flevapre as the evasion state.
                    ' Non-pro-forma headers of other types take mo_flevas.
                    If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                        rMov(i).Item("mm_salcon") = rd("mo_flevapre").ToString
                    Else
                        'Se il documento è proforma la levasione deve essere presa dalla commessa e non dall'ordine
                        If strCodiceOrdine = "mm_commen" Then
                        Else
                            ' Reached only when the header is not a pro-forma. When mm_commen was
                            ' chosen, the row keeps whatever mm_salcon it already had.
                            rMov(i).Item("mm_salcon") = rd("mo_flevas").ToString
                        End If

                    End If
                Next
            Next
            '
            '   Carico ultimo aggiornamento ddt reso
            '   nei dati testata (il campo è già presente)
            '
            If strTipoDoc = "I" Then
                ' Only type "I" runs this step. The join on the mm_pr* fields finds the referenced
                ' header in testmag, and its tm_ultagg goes into xxo_orultagg, overwriting what
                ' the order step wrote for the same rows.
                strSQL = "SELECT " & strMovmag & ".mm_riga, " & _
                         "testmag.tm_ultagg" & _
                         " FROM " & strMovmag & " INNER JOIN testmag ON " & _
                         strMovmag & ".codditt = testmag.codditt AND " & _
                         strMovmag & ".mm_prnum = testmag.tm_numdoc AND " & _
                         strMovmag & ".mm_prserie = testmag.tm_serie AND " & _
                         strMovmag & ".mm_pranno = testmag.tm_anno AND " & _
                         strMovmag & ".mm_prtipo = testmag.tm_tipork" & _
                         " WHERE " & strMovmag & ".codditt = " & CStrSQL(strDitta) & _
                         " AND " & strMovmag & ".mm_tipork = " & CStrSQL(strTipoDoc) & _
                         " AND " & strMovmag & ".mm_anno = " & CStr(nAnno) & " AND " & strMovmag & ".mm_serie = " & CStrSQL(strSerie) & _
                         " AND " & strMovmag & ".mm_numdoc = " & CStr(lNumdoc)
                dt = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
                For Each rd In dt.Rows
                    ' This step always writes into MOVMAG, whatever strTabMov holds.
                    rMov = ds.Tables("MOVMAG").Select("mm_riga = " & rd("mm_riga").ToString)
                    For i = 0 To rMov.Length - 1
                        rMov(i).Item("xxo_orultagg") = rd("tm_ultagg")
                    Next
                Next
            End If
            '
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' Unlike the two loaders, this method returns False explicitly after logging the
            ' error.
            Return False
        Finally
            ' Finally runs on every exit, including the early Return True paths, and releases the
            ' table last assigned to dt.
            dt.Clear()
            dt.Dispose()
        End Try
    End Function

    '
    'apertura documento di vendita
    '
    Public Overridable Function ApriDocumentoTCO(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet, ByVal bModTCO As Boolean, ByVal bModPM As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim strTestMag As String = "testmag"
        Dim strMovMag As String = "movmag"
        Dim i, y As Integer
        Dim r() As System.Data.DataRow
        Dim dt As New DataTable

        Try

            ' For "W" and ")" the names are set to the same testmag/movmag defaults, so every type
            ' reads the movmagtc table.
            If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                strTestMag = "testmag"
                strMovMag = "movmag"
            End If
            '
            '****ESTRAGGO MOVIMENTI TCO
            '
            If bModTCO Or lNumdoc = 0 Then
                ' Runs when TC handling is on or lNumdoc is 0. The table name is built by
                ' appending "tc" to strMovMag, giving movmagtc.
                strSQL = "SELECT * FROM " & strMovMag & "tc"
                strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & " AND mm_tipork = " & CStrSQL(strTipoDoc) & " AND mm_anno = " & CStr(nAnno) & " AND mm_serie = " & CStrSQL(strSerie)
                If bNew Then
                    ' MOVMAGTC is read with the document's own type, and with number -1 for a new
                    ' document.
                    strSQL = strSQL & " AND mm_numdoc = -1"
                Else
                    strSQL = strSQL & " AND mm_numdoc = " & CStr(lNumdoc)
                End If
                ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAGTC", ds, Nothing)
                '
                strSQL = "SELECT * FROM " & strMovMag & "tc"
                ' MOVMAGIMPTC uses the same mapping as the stored procedure in ApriDocumentoProd:
                ' "U" for a "T" document and "." otherwise, with -1 unless it is an existing "T"
                ' document.
                strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & " AND mm_tipork = " & CStrSQL(IIf(strTipoDoc = "T", "U", ".")) & " AND mm_anno = " & CStr(nAnno) & " AND mm_serie = " & CStrSQL(strSerie)
                If bNew Or strTipoDoc <> "T" Then
                    strSQL = strSQL & " AND mm_numdoc = -1"
                Else
                    strSQL = strSQL & " AND mm_numdoc = " & CStr(lNumdoc)
                End If
                ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAGIMPTC", ds, Nothing)
                '
                '   Copiamo i campi personalizzabili dei tg di accompagnamento  "ACCTAGA"
                '
                If bModTCO Then
                    y = 0
                    For Each row2 As DataRow In ds.Tables("MOVMAGIMPTC").Rows
                        ' y is reset for each row and becomes the index of the first nonzero
                        ' quantity among mm_quant01 to mm_quant24. For example, zeros in 01 and 02
                        ' and 5 in 03 give 3, and later quantities are ignored; if all are zero, y
                        ' stays 0.
                        y = 0
                        i = NTSCInt(row2("mm_riga"))
                        If NTSCDec(row2("mm_quant01")) <> 0 Then
                            y = 1
                        ElseIf NTSCDec(row2("mm_quant02")) <> 0 Then
                            y = 2
                        ElseIf NTSCDec(row2("mm_quant03")) <> 0 Then
                            y = 3
                        ElseIf NTSCDec(row2("mm_quant04")) <> 0 Then
                            y = 4
                        ElseIf NTSCDec(row2("mm_quant05")) <> 0 Then
                            y = 5
                        ElseIf NTSCDec(row2("mm_quant06")) <> 0 Then
                            y = 6
                        ElseIf NTSCDec(row2("mm_quant07")) <> 0 Then
                            y = 7
                        ElseIf NTSCDec(row2("mm_quant08")) <> 0 Then
                            y = 8
                        ElseIf NTSCDec(row2("mm_quant09")) <> 0 Then
                            y = 9
                        ElseIf NTSCDec(row2("mm_quant10")) <> 0 Then
                            y = 10
                        ElseIf NTSCDec(row2("mm_quant11")) <> 0 Then
                            y = 11
                        ElseIf NTSCDec(row2("mm_quant12")) <> 0 Then
                            y = 12
                        ElseIf NTSCDec(row2("mm_quant13")) <> 0 Then
                            y = 13
                        ElseIf NTSCDec(row2("mm_quant14")) <> 0 Then
                            y = 14
                        ElseIf NTSCDec(row2("mm_quant15")) <> 0 Then
                            y = 15
                        ElseIf NTSCDec(row2("mm_quant16")) <> 0 Then
                            y = 16
                        ElseIf NTSCDec(row2("mm_quant17")) <> 0 Then
                            y = 17
                        ElseIf NTSCDec(row2("mm_quant18")) <> 0 Then
                            y = 18
                        ElseIf NTSCDec(row2("mm_quant19")) <> 0 Then
                            y = 19
                        ElseIf NTSCDec(row2("mm_quant20")) <> 0 Then
                            y = 20
                        ElseIf NTSCDec(row2("mm_quant21")) <> 0 Then
                            y = 21
                        ElseIf NTSCDec(row2("mm_quant22")) <> 0 Then
                            y = 22
                        ElseIf NTSCDec(row2("mm_quant23")) <> 0 Then
                            y = 23
                        ElseIf NTSCDec(row2("mm_quant24")) <> 0 Then
                            y = 24
                        End If
                        ' Each TC row is paired with the MOVMAGIMP row of the same mm_riga, so
                        ' MOVMAGIMP must already be loaded. A TC row with no match is skipped.
                        r = ds.Tables("MOVMAGIMP").Select("mm_riga = " & i)
                        If r.Length > 0 Then
                            ' When y is 0 the row keeps its own mm_tcindtagl as the final index;
                            ' otherwise the computed quantity index replaces it.
                            r(0).Item("xxo_tcindtaglf") = NTSCInt(IIf(y = 0, r(0).Item("mm_tcindtagl"), y))
                            ' ValCodiceDb fills dt from TABTAGL for the row's xxo_codtagl code.
                            ' The next line reads dt.Rows(0), so the code must be found, or the
                            ' exception ends in GestErr.
                            ValCodiceDb(NTSCInt(r(0).Item("xxo_codtagl")).ToString, strDitta, "TABTAGL", "N", "", dt, "", "", "")
                            ' The index is padded to two digits to name the column: index 3 reads
                            ' tb_dest03 and index 12 reads tb_dest12. The text is stored uppercase
                            ' and trimmed.
                            r(0).Item("xxo_tctagliaf") = NTSCStr(dt.Rows(0).Item("tb_dest" & r(0).Item("xxo_tcindtaglf").ToString.PadLeft(2, "0"c))).ToUpper.Trim
                            ' AcceptChanges sets the row back to Unchanged, so RowState and
                            ' GetChanges do not report these derived xxo_ values as modifications.
                            r(0).AcceptChanges()
                        End If
                    Next
                End If
            End If

            ' Also returns True when bModTCO is off and lNumdoc is not 0, leaving ds as it was
            ' passed in.
            Return True
        Catch ex As Exception
            ' As in ApriDocumentoProd, the function ends with the default False after the logged
            ' error.
            GestErr(ex, Me, "")
        End Try
    End Function


    ' DA CLDVEORD_DLL
    '   ( Ex parz. Public Overridable Function SalvaDocumento(ByRef ds As DataSet) As Boolean   )
    '
    <Obsolete()> Public Overridable Function SalvaDocumento(ByRef ds As DataSet, ByVal strState As String, ByVal bModPM As Boolean, ByVal bModTCO As Boolean, ByVal bProgrCambiato As Boolean, ByVal bNuovoDaImportExport As Boolean, ByVal dtInizEser As Date, ByVal bCarichiProdDaAvmg As Boolean, ByVal bAggnumprot As Boolean, ByRef strError As String, ByVal bCa2 As Boolean, ByVal bModSQ As Boolean, ByVal bTerzista As Boolean, ByVal strNetProDB As String, ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean, ByVal bModDII As Boolean, ByVal bCollegaMG_DI As Boolean, arQueryWorkFlow As ArrayList, ByVal bModCS As Boolean, ByVal oFirma As System.Drawing.Image, ByVal strDesFirma As String, ByVal bClavMan As Boolean, ByVal bNes As Boolean, ByVal nMagNesting As Integer, ByVal strProgrChiamante As String) As Boolean
        Try
            ' Kept for callers of the older signature. Every argument is forwarded in order, and
            ' the overload's two extra trailing parameters receive False and Nothing.
            Return SalvaDocumento(ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCa2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, False, Nothing)
        Catch ex As Exception
            ' An exception raised by the overload is logged here, and the function then returns
            ' the default False.
            GestErr(ex, Me, "")
        End Try
    End Function


End Class
