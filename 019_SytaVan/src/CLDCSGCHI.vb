' Loads one service call and the records attached to it into a single DataSet for editing. It
' reads the call header with its lookup descriptions, the planned activities and their detail
' lines, the executed activities and their detail lines, the spare parts and the serial numbers,
' each into its own named table. Before the planned activities are read, any executed activity of
' the call that has no planned activity is copied into a new planned one in the database, so that
' copy shows up when ATTPREVC and ATTPREVCD are loaded. Display-only columns (prefixed xx_, or
' xxx_ for executed detail) are filled in memory, and AcceptChanges then resets row states so
' those fills do not count as pending edits. Any failure is rethrown as NTSException.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDBSTORAGE
Imports SytaVan.CLE__MSG
Imports SytaVan.CLDUTIL

Partial Public Class CLDCSGCHI
	Inherits CLD__BASE
	'
    Public Overridable Function ApriChiamata(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal bNew As Boolean, ByRef ds As DataSet) As Boolean
        ' Holds the executed activities that have no planned activity. It is kept apart from ds
        ' and only drives the conversion loop.
        Dim dataTableAttcons As New DataTable
        ' Reused three ways: the new call number from counter C3, each new planned-activity number
        ' from counter C4, and later the row index of the ATTPREVC and ATTCONSC loops.
        Dim lCodAttp As Integer = 0
        Dim strSql As String = ""
        ' Holds no error text here; it only carries the detail row type inside the ATTPREVCD loop.
        Dim strErrore As String
        ' Holds the call header row first, and is later reused as the loop variable over the
        ' NNRICAMBI rows.
        Dim rowChiamate As DataRow
        '
        Dim strDescrizione As String = ""
        ' Used for the conversion loop, then reused for ATTCONSC rows and as the loop variable
        ' over ATTCONSCD rows.
        Dim rowAttcons As DataRow
        Dim rowAttprevc As DataRow

        '
        Try
            ' Every lookup is a LEFT JOIN on codditt plus a code, so the call row comes back even
            ' when a code has no match; the joined description is then null. Columns given a
            ' literal '' or 0.00 exist only to be filled in memory below. anagra is joined twice
            ' under two aliases because op_contofat and op_contofatf each point to a different
            ' account row.
            strSql = "SELECT nnchiam.*, NNPREPAG.nnp_fattantic, " & _
                                              " le_descr1, le_citta, le_indir, '' as xx_codlead, ar_descr as xx_codart, '' as xx_opinc," & _
                                              " tb_desperv as xx_codperv, tb_destchi as xx_codtchi," & _
                                              " tb_desmsos as xx_codmsos, '' as xx_opresp, '' as xx_respcl, tb_desprob as xx_codprob," & _
                                              " 0.00 as xx_orachia, 0.00 as xx_orascad, 0.00 as xx_orachiu, '' as xx_opricc," & _
                                              " commess.co_descr1 as xx_commeca, tabcfam.tb_descfam as xx_codcfam," & _
                                              " tabcena.tb_descena as xx_codcena, anagra_1.an_descr1 as xx_contofat," & _
                                              " anagra_2.an_descr1 as xx_contofatf" & _
                  " FROM nnchiam" & _
                  " LEFT JOIN nnprepag ON nnchiam.codditt = nnprepag.codditt AND nnchiam.op_idprepag = nnprepag.nnp_numprep" & _
                  " LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead" & _
                  " LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart" & _
                  " LEFT JOIN tabperv ON nnchiam.codditt = tabperv.codditt AND nnchiam.op_codperv = tabperv.tb_codperv" & _
                  " LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi" & _
                  " LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos" & _
                  " LEFT JOIN tabprob ON nnchiam.codditt = tabprob.codditt AND nnchiam.op_codprob = tabprob.tb_codprob" & _
                  " LEFT JOIN commess ON nnchiam.codditt = commess.codditt AND nnchiam.op_commeca = commess.co_comme" & _
                  " LEFT JOIN tabcfam ON nnchiam.codditt = tabcfam.codditt AND nnchiam.op_codcfam = tabcfam.tb_codcfam" & _
                  " LEFT JOIN tabcena ON nnchiam.codditt = tabcena.codditt AND nnchiam.op_codcena = tabcena.tb_codcena" & _
                  " LEFT JOIN anagra as anagra_1 ON nnchiam.codditt = anagra_1.codditt AND nnchiam.op_contofat = anagra_1.an_conto" & _
                  " LEFT JOIN anagra as anagra_2 ON nnchiam.codditt = anagra_2.codditt AND nnchiam.op_contofatf = anagra_2.an_conto" & _
                  " WHERE nnchiam.codditt = " & CStrSQL(strDitta) & " AND op_codchia = " & lCodchia
            '
            ds = OpenRecordset(strSql, DBTIPO.DBAZI, "NNCHIAM", Nothing, Nothing)
            '
            If ds.Tables("NNCHIAM").Rows.Count > 0 Then
                ' The first OpenRecordset result replaces ds. The later calls pass ds and a table
                ' name without using their result, so they rely on adding tables to this ds.
                ' Lookups and the activity conversion run only when the call row exists; otherwise
                ' the code goes straight to loading the child tables.
                rowChiamate = ds.Tables("NNCHIAM").Rows(0)
                '
                If bNew = True Then
                    ' For a new call, the number read from counter C3 is passed to AggNuma, and
                    ' AggNuma's result becomes the call number.
                    lCodAttp = LegNuma(strDitta, "C3", " ", 0, True)
                    lCodAttp = AggNuma(strDitta, "C3", " ", 0, lCodAttp, True, False, "", Nothing)
                    ' Only the in-memory row gets the new number. Every query below still filters
                    ' on the lCodchia argument, so the child rows loaded are those of the call
                    ' that was read.
                    rowChiamate("op_codchia") = lCodAttp
                End If
                '
                If NTSCStr(rowChiamate("le_descr1")).Trim() <> "" Then
                    ' The lead label stacks name, city and address on separate lines and skips
                    ' blank parts. For example, name "N", a blank city and address "A" give "N",
                    ' newline, "A", with no empty line for the city.
                    strDescrizione = NTSCStr(rowChiamate("le_descr1")).Trim
                End If
                '
                If NTSCStr(rowChiamate("le_citta")).Trim <> "" Then
                    ' Checking what is already built keeps a newline from being added before the
                    ' first non-blank part.
                    If strDescrizione.Trim() <> "" Then
                        strDescrizione += vbNewLine
                    End If
                    strDescrizione += NTSCStr(rowChiamate("le_citta")).Trim
                End If
                '
                If NTSCStr(rowChiamate("le_indir")).Trim <> "" Then
                    If strDescrizione.Trim() <> "" Then
                        strDescrizione += vbNewLine
                    End If
                    strDescrizione += NTSCStr(rowChiamate("le_indir")).Trim
                End If
                '
                If strDescrizione <> "" Then
                    ' If all three parts are blank, xx_codlead keeps the query's ''.
                    rowChiamate("xx_codlead") = strDescrizione
                End If
                '
                strDescrizione = ""
                ' strDescrizione is cleared first so the lead text cannot leak into the operator
                ' lookups. Each LeggiOrganig call writes its xx_ column only when it returns True.
                If LeggiOrganig(strDitta, NTSCInt(rowChiamate("op_opinc")), "I", strDescrizione) = True Then
                    rowChiamate("xx_opinc") = strDescrizione
                End If
                If LeggiOrganig(strDitta, NTSCInt(rowChiamate("op_opresp")), "I", strDescrizione) = True Then
                    rowChiamate("xx_opresp") = strDescrizione
                End If
                ' The responsible-customer operator is looked up with "" as the third argument,
                ' where the other three operators use "I".
                If LeggiOrganig(strDitta, NTSCInt(rowChiamate("op_respcl")), "", strDescrizione) = True Then
                    rowChiamate("xx_respcl") = strDescrizione
                End If
                If LeggiOrganig(strDitta, NTSCInt(rowChiamate("op_opricc")), "I", strDescrizione) = True Then
                    rowChiamate("xx_opricc") = strDescrizione
                End If
                '
                If NTSCDec(rowChiamate("op_orachia")) <> 0 Then
                    ' A time goes through ConvOra100Ora60 only when it is non-zero. A zero time
                    ' leaves the xx_ column at the 0.00 from the query.
                    rowChiamate("xx_orachia") = ConvOra100Ora60(NTSCDec(rowChiamate("op_orachia")))
                End If
                If NTSCDec(rowChiamate("op_orascad")) <> 0 Then
                    rowChiamate("xx_orascad") = ConvOra100Ora60(NTSCDec(rowChiamate("op_orascad")))
                End If
                If NTSCDec(rowChiamate("op_orachiu")) <> 0 Then
                    rowChiamate("xx_orachiu") = ConvOra100Ora60(NTSCDec(rowChiamate("op_orachiu")))
                End If
                '
                rowChiamate = Nothing

                'attività consuntivate non in preventivo
                strSql = "SELECT ac_codattc FROM attconsc " & _
                                  "WHERE codditt = " & CStrSQL(strDitta) & _
                                  " AND ac_codchia = " & lCodchia & _
                                      " AND ac_codattp = 0"
                ' Selects the executed activities of this call whose ac_codattp is 0, meaning they
                ' are not tied to a planned activity. The three-argument OpenRecordset result is
                ' used as a standalone DataTable.
                dataTableAttcons = OpenRecordset(strSql, DBTIPO.DBAZI, Nothing)
                For Each rowAttcons In dataTableAttcons.Rows
                    ' Each executed activity gets its own planned-activity number from counter C4.
                    ' Unlike the C3 call above, AggNuma receives True as its seventh argument
                    ' here.
                    lCodAttp = LegNuma(strDitta, "C4", " ", 0, True)
                    lCodAttp = AggNuma(strDitta, "C4", " ", 0, lCodAttp, True, True, "", Nothing)
                    ' Copies the single executed row, selected by codditt, call and ac_codattc,
                    ' into attprevc under the new number. The execution date and time become
                    ' ap_dataprev and ap_oraprev; ap_seqgiro is set to 0, ap_conferm to 'N' and
                    ' ap_flevas to 'S'.
                    strSql = "INSERT INTO attprevc" & _
                                  " (ap_codattp, ap_codlead, ap_codchia, ap_commeca, ap_codcrac, " & _
                                      " ap_dataprev, ap_oraprev, ap_codlavo, ap_codtaco, ap_opinc, ap_codcena, ap_contoca, " & _
                                      " ap_quant, ap_prezzo, ap_valore, ap_quantfa, ap_prezzofa, ap_valorefa, ap_ultagg, " & _
                                      " ap_libint1, ap_seqgiro, ap_codtchi, ap_idprepag, ap_codart, ap_codcfam, ap_conferm, " & _
                                      " ap_flevas, ap_libstr1, ap_luogo, ap_oggetto, ap_opnome, ap_persona, ap_tipoadde, " & _
                                      " ap_tiporiga, ap_unmis, ap_unmisfa, codditt, ap_note) " & _
                                  " SELECT " & lCodAttp.ToString & ", ac_codlead, ac_codchia, ac_commeca, ac_codcrac, " & _
                                      " ac_dataesec, ac_oraesec, ac_codlavo, ac_codtaco, ac_opinc, ac_codcena, ac_contoca, " & _
                                  " ac_quant, ac_prezzo, ac_valore, ac_quantfa, ac_prezzofa, ac_valorefa, ac_ultagg, " & _
                                      " ac_libint1, 0, ac_codtchi, ac_idprepag, ac_codart, ac_codcfam, 'N', " & _
                                      " 'S', ac_libstr1, ac_luogo, ac_oggetto, ac_opnome, ac_persona, ac_tipoadde, " & _
                                  " ac_tiporiga, ac_unmis, ac_unmisfa, codditt, ac_note FROM attconsc WHERE codditt = " & CStrSQL(strDitta) & " AND ac_codchia = " & lCodchia & _
                                      " AND ac_codattc = " & rowAttcons("ac_codattc").ToString
                    ' The four statements run in this order: insert the planned header, link the
                    ' executed header, copy the detail, link the detail.
                    Execute(strSql, DBTIPO.DBAZI, Nothing)
                    ' Links the executed activity to its new planned one and sets ac_salcon to
                    ' 'S'. Once ac_codattp is no longer 0, a later call of this method will not
                    ' convert the activity again.
                    strSql = "UPDATE attconsc" & _
                              " SET ac_codattp = " & lCodAttp.ToString & ", ac_salcon = 'S' " & _
                              " WHERE codditt = " & CStrSQL(strDitta) & _
                                  " AND ac_codchia = " & lCodchia & _
                                  " AND ac_codattc = " & rowAttcons("ac_codattc").ToString
                    Execute(strSql, DBTIPO.DBAZI, Nothing)
                    ' Detail lines keep their row numbers (acd_riga becomes apd_riga), so each
                    ' planned detail line matches one executed line.
                    strSql = "INSERT INTO attprevcd" & _
                                  " (apd_codattp, apd_riga, apd_codlavo, apd_contoca, apd_quant, " & _
                                  " apd_prezzo, apd_valore, apd_quantfa, apd_prezzofa, apd_valorefa, apd_codart, " & _
                                  " apd_codcfam, apd_tipoadde, apd_tiporiga, codditt) " & _
                                  " SELECT " & lCodAttp.ToString & ", acd_riga, acd_codlavo, acd_contoca, acd_quant, " & _
                                  " acd_prezzo, acd_valore, acd_quantfa, acd_prezzofa, acd_valorefa, acd_codart, " & _
                                  " acd_codcfam, acd_tipoadde, acd_tiporiga, codditt FROM attconscd WHERE codditt = " & CStrSQL(strDitta) & _
                                      " AND acd_codattc = " & rowAttcons("ac_codattc").ToString
                    Execute(strSql, DBTIPO.DBAZI, Nothing)
                    ' Records the same pairing on the executed side by setting acd_codattp and
                    ' copying acd_riga into acd_rigap.
                    strSql = "UPDATE attconscd" & _
                              " SET acd_codattp = " & lCodAttp.ToString & ", acd_rigap = acd_riga " & _
                              " WHERE codditt = " & CStrSQL(strDitta) & _
                                  " AND acd_codattc = " & rowAttcons("ac_codattc").ToString
                    Execute(strSql, DBTIPO.DBAZI, Nothing)
                Next
                ' Empties the helper table. It was never part of ds, so the returned DataSet is
                ' unaffected.
                dataTableAttcons.Clear()
            End If

            ' Runs whether or not the call header was found, and before the planned activities are
            ' read, so ATTPREVC is loaded only after it has finished.
            CorreggiMultiEvasioneAttivitaPreviste(strDitta, lCodchia)

            'Carico le attività previste 
            strSql = "SELECT ATTPREVC.*, co_descr1 as xx_commeca, " & _
                             "0.00 as xx_oraprev, tb_destaco as xx_codtaco, " & _
                                  "'' as xx_apopinc, " & _
                             "tb_descena as xx_codcena, tb_destchi as xx_codtchi, " & _
                             "tabtaco.tb_prevcons as xx_prevcons " & _
                        "FROM ATTPREVC " & _
                        "LEFT JOIN commess ON ATTPREVC.codditt = commess.codditt AND ATTPREVC.ap_commeca = commess.co_comme " & _
                             " LEFT JOIN tabtaco ON ATTPREVC.codditt = tabtaco.codditt AND ATTPREVC.ap_codtaco = tabtaco.tb_codtaco " & _
                             " LEFT JOIN tabcena ON ATTPREVC.codditt = tabcena.codditt AND ATTPREVC.ap_codcena = tabcena.tb_codcena " & _
                             " LEFT JOIN tabtchi ON ATTPREVC.codditt = tabtchi.codditt AND ATTPREVC.ap_codtchi = tabtchi.tb_codtchi " & _
                        "WHERE ATTPREVC.codditt = " & CStrSQL(strDitta) & _
                        " AND ap_codchia = " & lCodchia & _
                        " ORDER BY ATTPREVC.codditt, ap_dataprev DESC, ap_codattp"
            ' Planned activities come newest first by ap_dataprev, then by number, and go into ds
            ' as table ATTPREVC.
            OpenRecordset(strSql, DBTIPO.DBAZI, "ATTPREVC", ds, Nothing)
            ' lCodAttp now serves only as a row index; the counter values it held are no longer
            ' needed.
            For lCodAttp = 0 To ds.Tables("ATTPREVC").Rows.Count - 1
                rowAttprevc = ds.Tables("ATTPREVC").Rows(lCodAttp)
                ' xx_apopinc is written only when LeggiOrganig returns True.
                If LeggiOrganig(strDitta, NTSCInt(rowAttprevc("ap_opinc")), "I", strDescrizione) = True Then
                    rowAttprevc("xx_apopinc") = strDescrizione
                End If
                ' Same rule as for the header times: only a non-zero ap_oraprev is converted into
                ' xx_oraprev.
                If NTSCDec(rowAttprevc("ap_oraprev")) <> 0 Then
                    rowAttprevc("xx_oraprev") = ConvOra100Ora60(NTSCDec(rowAttprevc("ap_oraprev")))
                End If

                rowAttprevc = Nothing
            Next lCodAttp

            'Carico il dettaglio lavorazioni delle attività previste
            strSql = "SELECT attprevcd.*, ac_descr1 as xx_apdcontoca," & _
                  " tb_deslavo as xx_apdcodlavo, ar_descr as xx_apdcodart, " & _
                  "0.000 AS xx_quant, 0.000 AS xx_quantfa " & _
                  " FROM attprevc INNER JOIN attprevcd ON attprevc.codditt = attprevcd.codditt " & _
                  " AND attprevc.ap_codattp = attprevcd.apd_codattp" & _
                  " LEFT JOIN anagca ON attprevcd.codditt = anagca.codditt AND attprevcd.apd_contoca = anagca.ac_conto " & _
                  " LEFT JOIN tablavo ON attprevcd.codditt = tablavo.codditt AND attprevcd.apd_codlavo = tablavo.tb_codlavo " & _
                  " LEFT JOIN artico ON attprevcd.codditt = artico.codditt AND attprevcd.apd_codart = artico.ar_codart " & _
                  " WHERE attprevc.codditt = " & CStrSQL(strDitta) & _
                      " AND attprevc.ap_codchia = " & lCodchia & _
                  " ORDER BY attprevcd.codditt, apd_codattp, apd_riga"
            ' attprevcd rows reach the call only through attprevc. The INNER JOIN on codditt and
            ' activity number lets the WHERE clause filter on ap_codchia, and rows are ordered by
            ' activity, then by row number.
            OpenRecordset(strSql, DBTIPO.DBAZI, "ATTPREVCD", ds, Nothing)

            For Each rowAttprevc In ds.Tables("ATTPREVCD").Rows
                ' The row type is read once per row for the comparison below.
                strErrore = NTSCStr(rowAttprevc("apd_tiporiga"))
                ' For row type "O", both quantities pass through ConvOra100Ora60 and are rounded
                ' to two decimals with ArrDbl. Every other row type copies them unchanged as
                ' decimals.
                If strErrore = "O" Then
                    rowAttprevc("xx_quant") = ArrDbl(ConvOra100Ora60(NTSCDec(rowAttprevc("apd_quant"))), 2)
                    rowAttprevc("xx_quantfa") = ArrDbl(ConvOra100Ora60(NTSCDec(rowAttprevc("apd_quantfa"))), 2)
                Else
                    rowAttprevc("xx_quant") = NTSCDec(rowAttprevc("apd_quant"))
                    rowAttprevc("xx_quantfa") = NTSCDec(rowAttprevc("apd_quantfa"))
                End If
            Next
            ' AcceptChanges on the whole DataSet marks every row loaded so far as Unchanged. That
            ' includes NNCHIAM with its xx_ fills and any new op_codchia, so the caller's change
            ' tracking starts from this point.
            ds.AcceptChanges()

            'Carico le attività consuntivate
            strSql = "SELECT attconsc.*, co_descr1 as xx_accommeca, " & _
                     "0.00 as xx_oraesec, tb_destaco as xx_accodtaco, " & _
                     "'' as xx_acopinc, tb_descena as xx_accodcena, " & _
                     "tb_destchi as xx_accodtchi, " & _
                     "'' as xx_accodattp" & _
                " FROM attconsc" & _
                " LEFT JOIN commess ON attconsc.codditt = commess.codditt AND attconsc.ac_commeca = commess.co_comme" & _
                     " LEFT JOIN tabtaco ON attconsc.codditt = tabtaco.codditt AND attconsc.ac_codtaco = tabtaco.tb_codtaco" & _
                     " LEFT JOIN tabcena ON attconsc.codditt = tabcena.codditt AND attconsc.ac_codcena = tabcena.tb_codcena" & _
                     " LEFT JOIN tabtchi ON attconsc.codditt = tabtchi.codditt AND attconsc.ac_codtchi = tabtchi.tb_codtchi" & _
                " WHERE attconsc.codditt = " & CStrSQL(strDitta) & _
                " AND ac_codchia = " & lCodchia & _
                " ORDER BY attconsc.codditt, ac_dataesec DESC, ac_codattc"
            ' Executed activities come newest first by ac_dataesec, then by number. xx_accodattp
            ' is created empty and is not filled in this method.
            OpenRecordset(strSql, DBTIPO.DBAZI, "ATTCONSC", ds, Nothing)
            For lCodAttp = 0 To ds.Tables("ATTCONSC").Rows.Count - 1
                rowAttcons = ds.Tables("ATTCONSC").Rows(lCodAttp)
                ' Same pattern as the planned rows: the operator text is written only on a True
                ' return, and only a non-zero ac_oraesec is converted.
                If LeggiOrganig(strDitta, NTSCInt(rowAttcons("ac_opinc")), "I", strDescrizione) = True Then
                    rowAttcons("xx_acopinc") = strDescrizione
                End If
                If NTSCDec(rowAttcons("ac_oraesec")) <> 0 Then
                    rowAttcons("xx_oraesec") = ConvOra100Ora60(NTSCDec(rowAttcons("ac_oraesec")))
                End If

                rowAttcons = Nothing
            Next lCodAttp

            'Carico il dettaglio lavorazioni delle attività consuntivate
            strSql = "SELECT attconscd.*, ac_descr1 as xx_acdcontoca," & _
                  " tb_deslavo as xx_acdcodlavo, ar_descr as xx_acdcodart, " & _
                  "0.000 AS xxx_quant, 0.000 AS xxx_quantfa " & _
                  " FROM attconsc INNER JOIN attconscd ON attconsc.codditt = attconscd.codditt AND attconsc.ac_codattc = attconscd.acd_codattc" & _
                  " LEFT JOIN anagca ON attconscd.codditt = anagca.codditt AND attconscd.acd_contoca = anagca.ac_conto " & _
                  " LEFT JOIN tablavo ON attconscd.codditt = tablavo.codditt AND attconscd.acd_codlavo = tablavo.tb_codlavo " & _
                  " LEFT JOIN artico ON attconscd.codditt = artico.codditt AND attconscd.acd_codart = artico.ar_codart " & _
                  " WHERE attconsc.codditt = " & CStrSQL(strDitta) & _
                  " AND attconsc.ac_codchia = " & lCodchia & _
                  " ORDER BY attconscd.codditt, acd_codattc, acd_riga"
            ' Uses the same INNER JOIN pattern as the planned detail, but its display columns are
            ' named xxx_quant and xxx_quantfa.
            OpenRecordset(strSql, DBTIPO.DBAZI, "ATTCONSCD", ds, Nothing)

            For Each rowAttcons In ds.Tables("ATTCONSCD").Rows
                Dim strTipoRiga As String = NTSCStr(rowAttcons("acd_tiporiga"))
                ' Same rule as the planned detail: type "O" rows are converted and rounded to two
                ' decimals, other rows are copied.
                If strTipoRiga = "O" Then
                    rowAttcons("xxx_quant") = ArrDbl(ConvOra100Ora60(NTSCDec(rowAttcons("acd_quant"))), 2)
                    rowAttcons("xxx_quantfa") = ArrDbl(ConvOra100Ora60(NTSCDec(rowAttcons("acd_quantfa"))), 2)
                Else
                    rowAttcons("xxx_quant") = NTSCDec(rowAttcons("acd_quant"))
                    rowAttcons("xxx_quantfa") = NTSCDec(rowAttcons("acd_quantfa"))
                End If
            Next
            ' This second AcceptChanges covers the ATTCONSC and ATTCONSCD fills.
            ds.AcceptChanges()

            'Carico i ricambi della chiamata 
            strSql = "SELECT nnricambi.*, tb_desciva as xx_codiva, " & _
                     "tabcove.tb_descove as xx_controp, " & _
                     "tb_descaum as xx_causale, " & _
                     "tb_desmaga as xx_codmaga, " & _
                     "tb_descena as xx_codcena, " & _
                     "ac_descr1 as xx_contoca, " & _
                     "tb_descfam as xx_codcfam, " & _
                     "co_descr1 as xx_commeca, " & _
                     "'' as xx_motipork, " & _
                     "'' as xx_mmtipork, " & _
                     "'' as xx_mmtiporkf, " & _
                     "'' as xx_seleziona, " & _
                     "tabcove2.tb_descove as xx_contropco " & _
                     " FROM nnricambi" & _
                     " LEFT JOIN tabciva ON nnricambi.ri_codiva = tabciva.tb_codciva" & _
                     " LEFT JOIN tabcove ON nnricambi.codditt = tabcove.codditt AND nnricambi.ri_controp = tabcove.tb_codcove" & _
                     " LEFT JOIN tabcaum ON nnricambi.ri_causale = tabcaum.tb_codcaum" & _
                     " LEFT JOIN tabmaga ON nnricambi.codditt = tabmaga.codditt AND nnricambi.ri_codmaga = tabmaga.tb_codmaga" & _
                     " LEFT JOIN tabcena ON nnricambi.codditt = tabcena.codditt AND nnricambi.ri_codcena = tabcena.tb_codcena" & _
                     " LEFT JOIN anagca ON nnricambi.codditt = anagca.codditt AND nnricambi.ri_contoca = anagca.ac_conto" & _
                     " LEFT JOIN tabcfam ON nnricambi.codditt = tabcfam.codditt AND nnricambi.ri_codcfam = tabcfam.tb_codcfam" & _
                     " LEFT JOIN commess ON nnricambi.codditt = commess.codditt AND nnricambi.ri_commeca = commess.co_comme" & _
                     " LEFT JOIN tabcove as tabcove2 ON nnricambi.codditt = tabcove2.codditt AND nnricambi.ri_contropco = tabcove2.tb_codcove" & _
                     " WHERE nnricambi.codditt = " & CStrSQL(strDitta) & _
                      " AND nnricambi.ri_codchia = " & lCodchia
            ' Loads the spare parts of the call. tabciva and tabcaum are joined on their code
            ' alone, without codditt, unlike the other lookups. xx_seleziona is created empty and
            ' not filled here.
            OpenRecordset(strSql, DBTIPO.DBAZI, "NNRICAMBI", ds, Nothing)
            For Each rowChiamate In ds.Tables("NNRICAMBI").Rows
                ' Each document-type display column is filled from its ri_ column only when the
                ' matching document number is non-zero. Parts without that document therefore show
                ' an empty type.
                If NTSCInt(rowChiamate("ri_monumord")) <> 0 Then rowChiamate("xx_motipork") = rowChiamate("ri_motipork")
                If NTSCInt(rowChiamate("ri_mmnumdoc")) <> 0 Then rowChiamate("xx_mmtipork") = rowChiamate("ri_mmtipork")
                If NTSCInt(rowChiamate("ri_mmnumdocf")) <> 0 Then rowChiamate("xx_mmtiporkf") = rowChiamate("ri_mmtiporkf")
            Next
            'prima di iniziare a modificare le righe le accetto facendo tornare i flag d modificazione della riga a false
            ds.Tables("NNRICAMBI").AcceptChanges()

            'Carico le matricole associate alle chiamate
            strSql = "SELECT nnchimat.*, ar_descr as xx_codart FROM nnchimat" & _
                        " LEFT JOIN artico ON nnchimat.codditt = artico.codditt AND nnchimat.cm_codart = artico.ar_codart" & _
                        " WHERE nnchimat.codditt = " & CStrSQL(strDitta) & _
                      " AND cm_codchia = " & lCodchia & _
                        " ORDER BY nnchimat.codditt, cm_codchia, cm_matric"
            ' Loads the call's serial numbers with their article description, ordered by
            ' cm_matric.
            OpenRecordset(strSql, DBTIPO.DBAZI, "NNCHIMAT", ds, Nothing)
            'prima di iniziare a modificare le righe le accetto facendo tornare i flag d modificazione della riga a false
            ds.AcceptChanges()
            ' The function returns True whenever no exception occurs, including when no call row
            ' was found. No path in it sets False.
            ApriChiamata = True
            '
        Catch exThrown As Exception
            ' Any exception, from SQL, the counters or the lookups, goes through GestError and is
            ' rethrown wrapped in NTSException, so callers get an exception rather than a False
            ' result.
            Throw New NTSException(GestError(exThrown, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
