' Releases links to a document, recomputes released order quantities and looks up header
' discounts, as part of CLDVEBOLL. The links are spare-part rows (nnricambi) and activity rows
' (attconsc) that point to the document being deleted or saved, and the quantities belong to its
' order-linked warehouse rows. Nearly every method reads the document key (company, type, year,
' series, number) from row 0 of the TESTA table, or from a header row passed in. It builds SQL
' text with CLN__STD.CStrSQL quoting strings and integers inserted as-is, and runs it with Execute
' or OpenRecordset, on dbConn where one is passed. Failures go to CLN__STD.GestErr, after which
' the Boolean methods fall through to False and the row loader to Nothing.
Option Strict Off
Option Explicit On

Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

#Region "CUSTOM ASSISTENZA SERVICE"


    ''' <summary>
    ''' Clears four separate link groups on nnricambi that can point to this document: the ri_mo*
    ''' group (reset to type 'R', ri_genimp 'N'), the ri_tr* group (blank type, ri_fltrasf 'N'), the
    ''' ri_mm* group (type 'M', ri_scamat 'N') and the ri_mm*f group (type 'B', ri_fatturato 'N').
    ''' Each UPDATE filters on the document key only, never on the row number, so every spare part
    ''' linked to any row of the document is released. For example, a part linked through ri_mm* to
    ''' row 3 of document 15 gets ri_mmnumdoc = 0 and ri_mmriga = 0.
    ''' </summary>
    Public Overridable Function UpdateCustomerServiceRicambi(ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim sSQL As String = ""
        Dim strCodDitta As String
        Dim strTipork As String
        Dim nAnno As Integer
        Dim strSerie As String
        Dim nNumord As Integer
        Try
            ' An empty TESTA table makes Rows(0) throw, which the Catch below handles. The quoted
            ' strings are ready to be concatenated as SQL literals.
            strCodDitta = CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")))
            strTipork = CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork")))
            nAnno = CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno"))
            strSerie = CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_serie")))
            nNumord = CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc"))

            sSQL = "UPDATE nnricambi SET"
            sSQL = sSQL & " ri_genimp = 'N', ri_motipork = 'R', ri_moanno = 0, ri_moserie = ' ', ri_monumord = 0, ri_moriga = 0"
            sSQL = sSQL & " WHERE codditt= " & strCodDitta
            sSQL = sSQL & " AND ri_motipork = " & strTipork & "AND ri_moanno = " & nAnno & " AND ri_moserie = " & strSerie & " AND ri_monumord = " & nNumord

            ' The four UPDATEs are independent, since none filters on a column another one resets,
            ' so their order does not matter.
            Execute(sSQL, , dbConn)


            sSQL = "UPDATE nnricambi SET"
            sSQL = sSQL & " ri_fltrasf = 'N', ri_trtipork = ' ', ri_tranno = 0, ri_trserie = ' ', ri_trnum = 0, ri_trriga = 0"
            sSQL = sSQL & " WHERE codditt= " & strCodDitta
            sSQL = sSQL & " AND ri_trtipork = " & strTipork & "AND ri_tranno = " & nAnno & " AND ri_trserie = " & strSerie & " AND ri_trnum = " & nNumord

            Execute(sSQL, , dbConn)


            sSQL = "UPDATE nnricambi SET"
            sSQL = sSQL & " ri_scamat = 'N', ri_mmtipork = 'M', ri_mmanno = 0, ri_mmserie = ' ', ri_mmnumdoc = 0, ri_mmriga = 0"
            sSQL = sSQL & " WHERE codditt= " & strCodDitta
            sSQL = sSQL & " AND ri_mmtipork = " & strTipork & "AND ri_mmanno = " & nAnno & " AND ri_mmserie = " & strSerie & " AND ri_mmnumdoc = " & nNumord

            Execute(sSQL, , dbConn)

            sSQL = "UPDATE nnricambi SET"
            sSQL = sSQL & " ri_fatturato = 'N', ri_mmtiporkf = 'B', ri_mmannof = 0, ri_mmserief = ' ', ri_mmnumdocf = 0, ri_mmrigaf = 0"
            sSQL = sSQL & " WHERE codditt= " & strCodDitta
            sSQL = sSQL & " AND ri_mmtiporkf = " & strTipork & "AND ri_mmannof = " & nAnno & " AND ri_mmserief = " & strSerie & " AND ri_mmnumdocf = " & nNumord

            Execute(sSQL, , dbConn)


            ' True only after all four statements ran. The Catch path has no Return, so it yields
            ' the Boolean default False.
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Clears the invoiced flag on activities reached through the document's testmag header
    ''' (tm_codchia = ac_codchia), and on the spare parts of those activities. Nothing happens, and
    ''' True is still returned, when the guard below is false.
    ''' </summary>
    Public Overridable Function UpdateCustomerServiceAttivita(ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim sSQL As String = ""
        Dim strTipork As String
        Dim nAnno As Integer
        Dim strSerie As String
        Dim nNumord As Integer
        Dim strCodDitta As String

        Dim dtb_tipobf As New DataTable
        Try
            Dim dtrTestaDoc As DataRow = ds.Tables("TESTA").Rows(0)
            'prendo i dati dalla testata del documento
            If CLN__STD.NTSCStr(dtrTestaDoc("et_tipork")) <> "Z" AndAlso Not (ValCodiceDb(CLN__STD.NTSCStr(dtrTestaDoc("et_tipobf")), CLN__STD.NTSCStr(dtrTestaDoc("codditt")), "TABTPBF", "N", "", dtb_tipobf, "", "", "") AndAlso dtb_tipobf.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(dtb_tipobf.Rows(0)("tb_flresocl")).ToUpper <> "S") Then
                ' The row variable is released here; the key values are read again straight from
                ' ds.
                dtrTestaDoc = Nothing
                strCodDitta = CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")))
                strTipork = CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork")))
                nAnno = CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno"))
                strSerie = CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_serie")))
                nNumord = CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc"))

                ' UPDATE ... FROM form: only attconsc rows joined to the testmag header that
                ' matches the full document key are touched.
                sSQL = "UPDATE attconsc"
                sSQL = sSQL & " SET ac_fatturato ='N'"
                sSQL = sSQL & " FROM testmag"
                sSQL = sSQL & " INNER JOIN attconsc ON attconsc.codditt = testmag.codditt and ac_codchia = tm_codchia"
                sSQL = sSQL & " WHERE  testmag.codditt = " & strCodDitta & " AND tm_tipork = " & strTipork & " AND tm_anno = " & nAnno & " AND tm_serie = " & strSerie & " AND tm_numdoc = " & nNumord
                Execute(sSQL, , dbConn)

                ' Extends the same join through ac_codattc = ri_codattc, so spare parts belonging
                ' to those activities lose ri_fatturato too. It reads no ac_fatturato value, so it
                ' does not depend on the previous update.
                sSQL = "UPDATE nnricambi SET ri_fatturato = 'N'" &
                " FROM testmag" &
                " INNER JOIN attconsc ON attconsc.codditt = testmag.codditt AND attconsc.ac_codchia = testmag.tm_codchia" &
                " INNER JOIN nnricambi ON attconsc.codditt = nnricambi.codditt AND attconsc.ac_codattc = nnricambi.ri_codattc" &
                " WHERE testmag.codditt = " & strCodDitta & " AND tm_tipork = " & strTipork & " AND tm_anno = " & nAnno & " AND tm_serie = " & strSerie & " AND tm_numdoc = " & nNumord
                Execute(sSQL, , dbConn)
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        Finally
            ' Runs on every exit, including the Return paths, so the lookup table filled by
            ' ValCodiceDb is always cleared and disposed.
            dtb_tipobf.Clear()
            dtb_tipobf.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Post-save version of the tr, mm and mmf resets in UpdateCustomerServiceRicambi. A link is
    ''' cleared only when the movmag row it names (same company, type, year, series, number and row)
    ''' no longer exists, so parts tied to rows kept in the save stay linked. Example: links to rows
    ''' 2 and 3, row 3 removed, so only the row 3 link resets. The ri_mo* order link is not handled
    ''' here.
    ''' </summary>
    Public Overridable Function SalvaDocumento_AggiornaRicambi(ByVal dtrTestaDoc As DataRow, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim sSQL As String = ""

        Try
            ' The company is passed twice, as {0} for nnricambi and {5} for the movmag subquery.
            ' The line breaks inside the literal reach the SQL as whitespace.
            sSQL = String.Format("UPDATE NNRICAMBI SET ri_fltrasf = 'N', ri_trtipork = ' ', ri_tranno = 0, ri_trserie = ' ', 
                 ri_trnum = 0, ri_trriga = 0 from nnricambi where codditt = {0}
                 and ri_trtipork = {1} and ri_tranno = {2}
                 and ri_trserie = {3} and ri_trnum = {4}
                 and not exists (select mm_riga from movmag where codditt = {5}
                 and mm_tipork = ri_trtipork and mm_anno = ri_tranno and mm_serie = ri_trserie and mm_numdoc = ri_trnum
                 and mm_riga = ri_trriga)", CLN__STD.CStrSQL(dtrTestaDoc("codditt")), CLN__STD.CStrSQL(dtrTestaDoc("et_tipork")), CLN__STD.NTSCInt(dtrTestaDoc("et_anno")),
                                                        CLN__STD.CStrSQL(dtrTestaDoc("et_serie")), CLN__STD.NTSCInt(dtrTestaDoc("et_numdoc")), CLN__STD.CStrSQL(dtrTestaDoc("codditt")))
            Execute(sSQL, , dbConn)

            sSQL = String.Format("UPDATE NNRICAMBI SET ri_scamat = 'N', ri_mmtipork = 'M', ri_mmanno = 0, ri_mmserie = ' ',
                 ri_mmnumdoc = 0, ri_mmriga = 0 from nnricambi where codditt = {0}
                 and ri_mmtipork = {1} and ri_mmanno = {2}
                 and ri_mmserie = {3} and ri_mmnumdoc = {4}
                 and not exists (select mm_riga from movmag where codditt = {5}
                 and mm_tipork = ri_mmtipork and mm_anno = ri_mmanno and mm_serie = ri_mmserie and mm_numdoc = ri_mmnumdoc
                 and mm_riga = ri_mmriga)", CLN__STD.CStrSQL(dtrTestaDoc("codditt")), CLN__STD.CStrSQL(dtrTestaDoc("et_tipork")), CLN__STD.NTSCInt(dtrTestaDoc("et_anno")),
                                                        CLN__STD.CStrSQL(dtrTestaDoc("et_serie")), CLN__STD.NTSCInt(dtrTestaDoc("et_numdoc")), CLN__STD.CStrSQL(dtrTestaDoc("codditt")))
            Execute(sSQL, , dbConn)

            sSQL = String.Format("UPDATE NNRICAMBI SET ri_fatturato = 'N', ri_mmtiporkf = 'B', ri_mmannof = 0, ri_mmserief = ' ',
                 ri_mmnumdocf = 0, ri_mmrigaf = 0 from nnricambi where codditt = {0}
                 and ri_mmtiporkf = {1} and ri_mmannof = {2}
                 and ri_mmserief = {3} and ri_mmnumdocf = {4}
                 and not exists (select mm_riga from movmag where codditt = {5}
                 and mm_tipork = ri_mmtiporkf and mm_anno = ri_mmannof and mm_serie = ri_mmserief and mm_numdoc = ri_mmnumdocf
                 and mm_riga = ri_mmrigaf)", CLN__STD.CStrSQL(dtrTestaDoc("codditt")), CLN__STD.CStrSQL(dtrTestaDoc("et_tipork")), CLN__STD.NTSCInt(dtrTestaDoc("et_anno")),
                                                        CLN__STD.CStrSQL(dtrTestaDoc("et_serie")), CLN__STD.NTSCInt(dtrTestaDoc("et_numdoc")), CLN__STD.CStrSQL(dtrTestaDoc("codditt")))
            Execute(sSQL, , dbConn)

            Return True
        Catch ex As Exception
            ' No Return in the Catch, so a failure yields False.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    'Si deve analizzare tutta la mole di movimenti che nascono dall'ordine, a prescindere dalle bolle scollegate.
    'In sovrappiu, se il doc è una scollegata, si dovr? verificare di non sbordare col trasformato/ordinato (anche
    'se può ancora succedere, anche se certamente in minima parte, perchè magari è stato fatto un sacco di cr/cl...

    Public Overridable Function DeleteDoc_CorreggiQtaDisimpegnata(ByVal strState As String, _
                                                                    ByVal ds As DataSet, _
                                                                    ByVal bModTCO As Boolean, _
                                                                    ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        ' Recomputes mm_qtadisimp on this document's movmag rows whose order row (movord) is
        ' already closed (mo_flevas 'S'). Balance rows (mm_salcon 'S') are excluded, and so is
        ' every row whose order line also has a balance row in the same document. The value is
        ' ordered minus evaded plus this row's quantity: ordered 10, evaded 7, row 4 gives 7.
        ' strState "D" updates all matching rows in one statement. "U" updates only rows missing
        ' from the edited CORPO table. Any other state changes nothing and returns True.
        Dim sSQL As String
        Dim sFrom As String
        Dim sWhere As String

        Dim dtb_movmag As DataTable
        Dim rwMovmag As DataRow
        Dim dCalc As Decimal

        Try

            ' Shared join from the movement to its source order row through the mm_or* link
            ' columns. Every statement below reuses it with sWhere.
            sFrom = " FROM movmag " & vbCrLf & _
                    "                                          INNER JOIN MOVORD ON movord.codditt = movmag.codditt and movord.mo_tipork = movmag.mm_ortipo " & vbCrLf & _
                    "                                                           and movord.mo_anno = movmag.mm_oranno and movord.mo_serie = movmag.mm_orserie" & vbCrLf & _
                    "                                                           and movord.mo_numord = movmag.mm_ornum and movord.mo_riga = movmag.mm_orriga "


            ' Placeholders {5}-{9} repeat {0}-{4} because the correlated subquery on movmag2 needs
            ' the document key again. Its MOVMAG.mm_or* terms tie it to the outer row's order
            ' line.
            sWhere = String.Format(" WHERE movmag.codditt = {0} " & vbCrLf & _
                                   "                                             and movmag.mm_tipork = {1} " & vbCrLf & _
                                   "                                             and movmag.mm_anno = {2} " & vbCrLf & _
                                   "                                             and movmag.mm_serie = {3} " & vbCrLf & _
                                   "                                             and movmag.mm_numdoc = {4} " & vbCrLf & _
                                   "                                             and movord.mo_flevas = 'S'" & vbCrLf & _
                                   "                                             and movmag.mm_salcon <> 'S' " & vbCrLf & _
                                   "                                             and NOT EXISTS(SELECT movmag2.mm_riga" & vbCrLf & _
                                   "					                                                  FROM MOVMAG AS movmag2" & vbCrLf & _
                                   "					                                                  WHERE movmag2.codditt = {5} " & vbCrLf & _
                                   "					                                                  	and movmag2.mm_tipork = {6}" & vbCrLf & _
                                   "					                                                  	and movmag2.mm_anno = {7}  " & vbCrLf & _
                                   "					                                                  	and movmag2.mm_serie = {8} " & vbCrLf & _
                                   "					                                                  	and movmag2.mm_numdoc = {9} " & vbCrLf & _
                                   "					                                                  	and movmag2.mm_salcon = 'S'" & vbCrLf & _
                                   "					                                                  	and MOVMAG.mm_ortipo = movmag2.mm_ortipo" & vbCrLf & _
                                   "					                                                  	and MOVMAG.mm_oranno = movmag2.mm_oranno " & vbCrLf & _
                                   "					                                                  	and MOVMAG.mm_orserie = movmag2.mm_orserie " & vbCrLf & _
                                   "					                                                  	and MOVMAG.mm_ornum = movmag2.mm_ornum " & vbCrLf & _
                                   "					                                                  	and MOVMAG.mm_orriga = movmag2.mm_orriga) ", _
                                    CLN__STD.CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")), _
                                    CLN__STD.CStrSQL(ds.Tables("TESTA").Rows(0)("et_tipork")), _
                                    CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")), _
                                    CLN__STD.CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie")), _
                                    CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")), _
                                    CLN__STD.CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")), _
                                    CLN__STD.CStrSQL(ds.Tables("TESTA").Rows(0)("et_tipork")), _
                                    CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")), _
                                    CLN__STD.CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie")), _
                                    CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")))


            If strState = "D" Then
                ' Set-based: each matching row takes its own order's quantities through the join.
                sSQL = "UPDATE MOVMAG SET mm_qtadisimp = movord.mo_quant - movord.mo_quaeva + movmag.mm_quant " & _
                    sFrom & sWhere
                Execute(sSQL, , dbConn)
                If bModTCO Then
                    sSQL = "UPDATE MOVMAGTC SET "
                    ' Builds 24 assignments, mm_qtadis01 to mm_qtadis24, using the two-digit
                    ' suffix from ToString("00"). A comma follows every term except the 24th, so
                    ' the list ends cleanly before FROM.
                    For i As Integer = 1 To 24
                        sSQL = sSQL & String.Format("mm_qtadis{0} = movordtc.mo_quant{1} - movordtc.mo_quaeva{2} + movmagtc.mm_quant{3}", _
                                                    i.ToString("00"), i.ToString("00"), i.ToString("00"), i.ToString("00"))
                        If i < 24 Then sSQL = sSQL & ", "
                    Next
                    ' MOVMAGTC is joined on the same document row and MOVORDTC on the same order
                    ' row, so each size column is computed like the main quantity.
                    sSQL = sSQL & sFrom & "INNER JOIN MOVMAGTC ON movmagtc.codditt = movmag.codditt and movmagtc.mm_tipork = movmag.mm_tipork " & _
                        "and movmagtc.mm_anno = movmag.mm_anno and movmagtc.mm_serie = movmag.mm_serie and movmagtc.mm_numdoc = movmag.mm_numdoc " & _
                        "and movmagtc.mm_riga = movmag.mm_riga INNER JOIN MOVORDTC ON movordtc.codditt = movord.codditt and movordtc.mo_tipork = movord.mo_tipork " & _
                        "and movordtc.mo_anno = movord.mo_anno and movordtc.mo_serie = movord.mo_serie and movordtc.mo_numord = movord.mo_numord " & _
                        "and movordtc.mo_riga = movord.mo_riga " & sWhere
                    Execute(sSQL, , dbConn)
                End If
            ElseIf strState = "U" Then
                ' Also fetches ar_codtagl from ARTICO through the row's article code, which the
                ' size-column update below needs.
                sSQL = "SELECT movmag.codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, mm_quant, mo_quant, mo_quaeva, ar_codtagl " + _
                    sFrom + "INNER JOIN ARTICO ON artico.codditt = movmag.codditt and artico.ar_codart = movmag.mm_codart " + sWhere
                dtb_movmag = OpenRecordset(sSQL, , dbConn)

                For Each rwMovmag In dtb_movmag.Rows
                    ' Filters CORPO on the full document-row key plus the order link. Zero matches
                    ' means the row is still in the database but has been removed from the edited
                    ' document.
                    If ds.Tables("CORPO").Select(String.Format("codditt = {0} and ec_tipork = {1} ", CLN__STD.CStrSQL(rwMovmag("codditt")), CLN__STD.CStrSQL(rwMovmag("mm_tipork"))) & _
                                                    String.Format("and ec_anno = {0} and ec_serie = {1} ", CLN__STD.NTSCInt(rwMovmag("mm_anno")), CLN__STD.CStrSQL(rwMovmag("mm_serie"))) & _
                                                    String.Format("and ec_numdoc = {0} and ec_riga = {1} ", CLN__STD.NTSCInt(rwMovmag("mm_numdoc")), CLN__STD.NTSCInt(rwMovmag("mm_riga"))) & _
                                                    String.Format("and ec_ortipo = {0} and ec_oranno = {1} ", CLN__STD.CStrSQL(rwMovmag("mm_ortipo")), CLN__STD.NTSCInt(rwMovmag("mm_oranno"))) & _
                                                    String.Format("and ec_orserie = {0} and ec_ornum = {1} ", CLN__STD.CStrSQL(rwMovmag("mm_orserie")), CLN__STD.NTSCInt(rwMovmag("mm_ornum"))) & _
                                                    String.Format("and ec_orriga = {0}", CLN__STD.NTSCInt(rwMovmag("mm_orriga")))).Length = 0 Then

                        ' Same formula as the "D" branch, computed here in memory: ordered 12,
                        ' evaded 12, row 5 gives 5.
                        dCalc = CLN__STD.NTSCDec(rwMovmag("mo_quant")) - CLN__STD.NTSCDec(rwMovmag("mo_quaeva")) + CLN__STD.NTSCDec(rwMovmag("mm_quant"))
                        ' Appending the mm_riga filter after sWhere restricts the shared query to
                        ' this single row. sWhere ends with a space, so the extra "and" joins
                        ' correctly.
                        sSQL = String.Format("UPDATE MOVMAG SET movmag.mm_qtadisimp = {0} ", CLN__STD.CDblSQL(dCalc)) + sFrom + sWhere + String.Format("and movmag.mm_riga = {0}", CLN__STD.NTSCInt(rwMovmag("mm_riga")))
                        Execute(sSQL, , dbConn)
                        ' Size columns are updated only when the module flag is set and the
                        ' article has a nonzero ar_codtagl.
                        If bModTCO AndAlso CLN__STD.NTSCInt(rwMovmag("ar_codtagl")) <> 0 Then
                            sSQL = "UPDATE MOVMAGTC SET "
                            For i As Integer = 1 To 24
                                sSQL = sSQL & String.Format("mm_qtadis{0} = movordtc.mo_quant{1} - movordtc.mo_quaeva{2} + movmagtc.mm_quant{3}", _
                                                            i.ToString("00"), i.ToString("00"), i.ToString("00"), i.ToString("00"))
                                If i < 24 Then sSQL = sSQL & ", "
                            Next
                            sSQL = sSQL & sFrom & "INNER JOIN MOVMAGTC ON movmagtc.codditt = movmag.codditt and movmagtc.mm_tipork = movmag.mm_tipork " & _
                                "and movmagtc.mm_anno = movmag.mm_anno and movmagtc.mm_serie = movmag.mm_serie and movmagtc.mm_numdoc = movmag.mm_numdoc " & _
                                "and movmagtc.mm_riga = movmag.mm_riga INNER JOIN MOVORDTC ON movordtc.codditt = movord.codditt and movordtc.mo_tipork = movord.mo_tipork " & _
                                "and movordtc.mo_anno = movord.mo_anno and movordtc.mo_serie = movord.mo_serie and movordtc.mo_numord = movord.mo_numord " & _
                                "and movordtc.mo_riga = movord.mo_riga " & sWhere & String.Format("and movmag.mm_riga = {0}", CLN__STD.NTSCInt(rwMovmag("mm_riga")))
                            Execute(sSQL, , dbConn)
                        End If
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            ' No Return in the Catch, so a failure yields False.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the first MOVORD row matching the full order key (company, type, year, series,
    ''' number, row), or Nothing when none exists.
    ''' </summary>
    Public Overridable Function DeleteDoc_CaricaRigaOrdine(ByVal strDitta As String, _
                                                          ByVal strTipork As String, _
                                                          ByVal nAnno As Integer, _
                                                          ByVal strSerie As String, _
                                                          ByVal nNumord As Integer, _
                                                          ByVal nRiga As Integer, _
                                                          ByRef dbConn As System.Data.Common.DbConnection) As System.Data.DataRow
        Dim dtbMovord As DataTable
        Dim sSQL As String
        Dim dtrMovord As DataRow = Nothing
        Try
            sSQL = String.Format("SELECT * FROM MOVORD WHERE codditt = {0} and mo_tipork = {1} ", CLN__STD.CStrSQL(strDitta), CLN__STD.CStrSQL(strTipork)) & _
                    String.Format("and mo_anno = {0} and mo_serie = {1} and mo_numord = {2} ", nAnno, CLN__STD.CStrSQL(strSerie), nNumord) & _
                    String.Format("and mo_riga = {0}", nRiga)

            dtbMovord = New DataTable
            ' With no connection passed, the overload of OpenRecordset without dbConn is used.
            If dbConn IsNot Nothing Then
                dtbMovord = OpenRecordset(sSQL, , dbConn)
            Else
                dtbMovord = OpenRecordset(sSQL)
            End If

            ' Guards against both a Nothing result and an empty table, so the caller gets Nothing
            ' rather than an exception.
            If dtbMovord IsNot Nothing AndAlso dtbMovord.Rows.Count > 0 Then
                dtrMovord = dtbMovord.Rows(0)
            End If
            Return dtrMovord

        Catch ex As Exception
            ' On error the function reaches its end without Return and yields Nothing.
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function



    ''' <summary>
    ''' Looks up header discounts in sconti in two steps. It first searches by customer account
    ''' (so_conto with so_coddest 0), then, only if nothing was found, by customer discount class
    ''' (so_clscan). Both searches need so_clscar 999, a validity range that contains strDatdoc and
    ''' a quantity range that contains dQta. Results come back through the ByRef arguments, and
    ''' bTrovati reports whether anything matched.
    ''' </summary>
    Public Overridable Function CalcolaScontiTestataTrovaSconti(ByVal strDitta As String, _
                                    ByVal lConto As Integer, _
                                    ByVal strDatdoc As String, _
                                    ByVal dQta As Decimal, _
                                    ByRef dScont1 As Decimal, _
                                    ByRef dScont2 As Decimal, _
                                    ByVal lClaSconCli As Integer, _
                                    ByRef bTrovati As Boolean) As Boolean
        Dim strSql As String = ""
        Dim dtb As New DataTable
        Try

            ' Resets the outputs first; Nothing assigned to a Decimal gives 0. A search with no
            ' match therefore leaves 0, 0 and False.
            dScont1 = Nothing : dScont2 = Nothing : bTrovati = False

            strSql = "SELECT so_scont1, so_scont2 FROM sconti WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                        "so_conto = " & lConto.ToString & " AND so_coddest = 0 AND " & _
                        "so_clscar = 999 AND so_datagg <= " & CLN__STD.CDataSQL(strDatdoc) & " AND " & _
                        "so_datscad >= " & CLN__STD.CDataSQL(strDatdoc) & " AND so_daquant <= " & CLN__STD.CDblSQL(dQta) & " AND so_aquant >= " & CLN__STD.CDblSQL(dQta) & " ORDER BY so_datagg ASC "
            ' Rows are sorted by so_datagg ascending, so row 0 is the matching entry with the
            ' earliest start date. This query uses no explicit connection.
            dtb = OpenRecordset(strSql)
            If dtb.Rows.Count > 0 Then
                dScont1 = CLN__STD.NTSCDec(dtb.Rows(0)("so_scont1"))
                dScont2 = CLN__STD.NTSCDec(dtb.Rows(0)("so_scont2"))
                bTrovati = True
            Else
                ' Fallback used only when the account-specific search returns no rows.
                strSql = "SELECT so_scont1, so_scont2 FROM sconti WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                            "so_clscan = " & lClaSconCli.ToString & " AND so_clscar = 999 AND so_datagg <= " & CLN__STD.CDataSQL(strDatdoc) & " AND " & _
                            "so_datscad >= " & CLN__STD.CDataSQL(strDatdoc) & " AND so_daquant <= " & CLN__STD.CDblSQL(dQta) & " AND so_aquant >= " & CLN__STD.CDblSQL(dQta) & " ORDER BY so_datagg ASC "
                dtb = OpenRecordset(strSql)
                If dtb.Rows.Count > 0 Then
                    dScont1 = CLN__STD.NTSCDec(dtb.Rows(0)("so_scont1"))
                    dScont2 = CLN__STD.NTSCDec(dtb.Rows(0)("so_scont2"))
                    bTrovati = True
                End If
            End If

            ' The function-name assignment returns True even when no discount was found; callers
            ' must check bTrovati for that.
            CalcolaScontiTestataTrovaSconti = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            ' On error the partial result table is cleared. The outputs keep the values held when
            ' the exception hit, and the function returns False.
            dtb.Clear()
        End Try
    End Function


#End Region

End Class
