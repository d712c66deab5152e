' Builds a summary table with one row per article, phase, warehouse and lot (plus size code when
' bRaggPerTaglia is set) for the document's lot-managed lines whose stock would go negative. It
' works on class state: dttEC holds the lines, dttECTC the per-size quantities keyed by ec_riga,
' and dttET the header; for header types T and H it also uses the committed lines in dttECIMP.
' Each selected line feeds a group for its first warehouse when xxo_esist is negative, and a group
' for ec_magaz2 when xxo_esist2 is negative. It adds its current quantities and, when an existing
' document is edited with bCheckLottiInScaricoModif set, original quantities obtained from
' oCldDocu. For a caller ending in RMPICK with a header type found in "W)", each group's total is
' summed once, when the group is created, from every line sharing its key.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    'Return False in case of error
    Public Overridable Function CheckEsistenzaLotto_RaggruppaArticoli(ByVal strFiltroRigheNP As String, ByRef dttGr As DataTable, ByVal bRaggPerTaglia As Boolean) As Boolean
        ' m indexes the selected rows in each pass, and i is reused by the column build and by
        ' every 1-to-24 size-slot loop, so its value after one loop means nothing to the next.
        Dim i As Integer, m As Integer, intCodTagl As Integer, blnGestTG As Boolean
        Dim MyrowsLK() As DataRow = Nothing, MyrowsTG() As DataRow = Nothing
        ' dttTmpLott is the working copy that every grouping Select runs on; in picking mode it is
        ' also scanned for all lines sharing a group key, and the committed-lines pass points it
        ' at a different table.
        Dim dttTmpLott As New DataTable
        Dim MyrowsLottDtd() As DataRow = Nothing

        ' The selection takes lot-managed lines with a nonzero lot whose first-warehouse stock
        ' (xxo_esist) is negative, or whose second-warehouse stock (xxo_esist2) is negative with
        ' ec_magaz2 above zero. strFiltroRigheNP is pasted verbatim inside both halves of the
        ' expression, so it must be empty or continue that expression, for example with an AND
        ' clause, or Select throws and the function returns False.
        Try
            ' RICAVO rigadoc LOTTI CUMULANDO EVENTUALI LOTTI UGUALI IN RIGHE DIVERSE 
            dttTmpLott = dttEC.Copy

            'tutto il filtroRigheNP
            MyrowsTG = dttTmpLott.Select("(xxo_esist < 0 AND xxo_geslotti = 'S' AND ec_lotto <> 0 " & strFiltroRigheNP & _
                                            ") OR (xxo_esist2 < 0 AND xxo_geslotti = 'S' AND ec_lotto <> 0 AND ec_magaz2 > 0 " & _
                                            strFiltroRigheNP & ")")

            ' DEFINIZIONE IMMAGINE COLONNE DELLA TABELLA 
            dttGr = New DataTable

            ' dttGr is replaced with a new table on every call, so whatever table the caller
            ' passed by reference is dropped rather than cleared. Groups are identified by
            ' ec_codart, ec_fase, ec_magaz, ec_lotto and, only when grouping by size, xxo_codtagl;
            ' ec_riga and xx_rigascar record which line opened the group.
            dttGr.Columns.Add("ec_codart", GetType(System.String))
            dttGr.Columns.Add("ec_magaz", GetType(System.Int32))
            dttGr.Columns.Add("ec_fase", GetType(System.Int32))
            dttGr.Columns.Add("ec_riga", GetType(System.Int32))
            dttGr.Columns.Add("xx_rigascar", GetType(System.Int32))
            dttGr.Columns.Add("ec_lotto", GetType(System.Int32))
            dttGr.Columns.Add("xxo_lottox", GetType(System.String))
            dttGr.Columns.Add("xxo_codtagl", GetType(System.Int32))
            'qta riga totale
            dttGr.Columns.Add("xx_quant", GetType(System.Decimal))
            ' xx_quantorig and its per-size columns are written only when bNew is False and
            ' bCheckLottiInScaricoModif is set; otherwise they stay DBNull on every group.
            dttGr.Columns.Add("xx_quantorig", GetType(System.Decimal))

            ' The 24 size pairs mirror dttECTC's ec_quant01 to ec_quant24; i.ToString("00") gives
            ' the two-digit suffix, so i = 7 produces xx_quant07 and xx_quantorig07.
            For i = 1 To 24
                dttGr.Columns.Add("xx_quant" & i.ToString("00"), GetType(System.Decimal))
                dttGr.Columns.Add("xx_quantorig" & i.ToString("00"), GetType(System.Decimal))
            Next

            ' Each selected row can be handled twice in one iteration: against its ec_magaz group
            ' when xxo_esist is negative, then against its ec_magaz2 group when xxo_esist2 is
            ' negative. A row meeting both conditions adds its full ec_quant to two different
            ' groups.
            For m = 0 To MyrowsTG.Length - 1
                If MyrowsTG(m).RowState = DataRowState.Deleted Then Continue For

                ' The OR filter can select a row only because of its second warehouse, so this
                ' test keeps such rows out of first-warehouse groups.
                If CLN__STD.NTSCInt(MyrowsTG(m)("xxo_esist")) < 0 Then
                    ' Finds an existing group for this row's key. With bRaggPerTaglia False the
                    ' size code is left out of the lookup, so lines of one lot in different sizes
                    ' fall into a single group.
                    MyrowsLottDtd = dttGr.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                                " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                                " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz")) & _
                                                " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                                If(bRaggPerTaglia, "  AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))
                    ' Groups are only ever created after this same kind of lookup finds nothing,
                    ' so the first match is the only one and MyrowsLottDtd(0) is the group to
                    ' extend.
                    If MyrowsLottDtd.Length > 0 Then
                        'risulta ok
                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                            ' In picking mode the group already holds the whole key's sum from its
                            ' creation, so this row adds nothing. Because Continue For ends the
                            ' iteration, this row's second-warehouse block further down is also
                            ' not reached.
                            Continue For
                        Else
                            ' Outside picking, each further row adds its quantity: rows of 3
                            ' and 2 on one key give xx_quant 5.
                            MyrowsLottDtd(0)("xx_quant") = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quant")) + CLN__STD.NTSCDec(MyrowsTG(m)("ec_quant"))

                            ' Original quantities accumulate only when an existing document is
                            ' edited with bCheckLottiInScaricoModif set. RitornaQuantRigaDiOrigine
                            ' is called with 0 for the total column and with i for size column i.
                            If bNew = False AndAlso bCheckLottiInScaricoModif Then
                                'qta originale
                                MyrowsLottDtd(0)("xx_quantorig") = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quantorig")) + _
                                            oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), 0)
                            End If

                            ' Size slots change only when grouping by size and dttECTC exists; a
                            ' line without a dttECTC row leaves the group's slots as they were.
                            If bRaggPerTaglia Then
                                If Not dttECTC Is Nothing Then
                                    ' dttECTC is matched on ec_riga and only its first matching
                                    ' row is read. For example, a line with ec_riga 4 whose size
                                    ' row has ec_quant03 = 2 adds 2 to the group's xx_quant03.
                                    MyrowsLK = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga")))
                                    If MyrowsLK.Length > 0 Then
                                        ' Every slot from 01 to 24 is added, including zeros, so
                                        ' each slot total stays the sum over all contributing
                                        ' lines of that slot.
                                        For i = 1 To 24
                                            'quant normale
                                            MyrowsLottDtd(0)("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quant" & i.ToString("00"))) + CLN__STD.NTSCDec(MyrowsLK(0)("ec_quant" & i.ToString("00")))
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then
                                                'qta originale
                                                MyrowsLottDtd(0)("xx_quantorig" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quantorig" & i.ToString("00"))) + _
                                                            oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), i) 'ASPORTO QTA VIRTUALE PIK AGGIORNATA DEL PORTAFOGLIO PER EVENTUALE VARIAZIONE QTA DOCUMENTO
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If

                    Else
                        Dim nrigaS As System.Data.DataRow
                        ' Rows.Add with no values appends a row whose columns all start as DBNull;
                        ' each column below is filled from this opening line or from the picking
                        ' sums.
                        nrigaS = dttGr.Rows.Add()
                        nrigaS("ec_codart") = CLN__STD.NTSCStr(MyrowsTG(m)("ec_codart"))
                        nrigaS("ec_fase") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_fase"))
                        nrigaS("ec_riga") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga"))

                        ' xx_rigascar and ec_riga both take the opening line's ec_riga here. Lines
                        ' folded into the group later never change either value.
                        nrigaS("xx_rigascar") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga"))

                        ' Without size grouping the stored size code is 0, which is harmless
                        ' because the lookups then ignore xxo_codtagl.
                        If bRaggPerTaglia Then nrigaS("xxo_codtagl") = CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")) _
                        Else nrigaS("xxo_codtagl") = 0

                        nrigaS("ec_magaz") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_magaz"))
                        nrigaS("ec_lotto") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_lotto"))
                        nrigaS("xxo_lottox") = CLN__STD.NTSCStr(MyrowsTG(m)("xxo_lottox"))

                        'qta riga totale
                        ' Picking case: sum every row in dttTmpLott with the same key, not
                        ' only rows with negative stock, so the group starts complete and the
                        ' Continue For above can drop later matches. Select with a filter
                        ' returns current rows only, so deleted lines are not summed.
                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                            ' This Select does not apply strFiltroRigheNP either, so lines that
                            ' the caller's filter excluded are still counted when they share the
                            ' article, phase, warehouse, lot and (if used) size.
                            Dim TgMyR2() As DataRow = dttTmpLott.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                            " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                            " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz")) & _
                                            " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                            If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))

                            ' For lines of 4, 1 and 3 with this key, xx_quant ends at 8; the
                            ' current row is among the matches, so it is counted once here.
                            For jj As Integer = 0 To TgMyR2.Length - 1
                                Dim TgMyR As DataRow = TgMyR2(jj)
                                nrigaS("xx_quant") = CLN__STD.NTSCDec(nrigaS("xx_quant")) + CLN__STD.NTSCDec(TgMyR("ec_quant"))
                            Next

                            ' The picking original quantity is a single call for the whole group
                            ' with slot 0 and third argument 1, not a sum over the matched lines.
                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig") = oCldDocu.RitornaQuantRigaDiOrigineLotto_Picking(MyrowsTG(m), 0, 1) 'ASPORTO QTA VIRTUALE PIK AGGIORNATA DEL PORTAFOGLIO PER EVENTUALE VARIAZIONE QTA DOCUMENTO
                        Else
                            ' Outside picking, the group starts from this row's quantity, and
                            ' from its original quantity only when editing with
                            ' bCheckLottiInScaricoModif set. Later rows add theirs the same way.
                            nrigaS("xx_quant") = CLN__STD.NTSCDec(MyrowsTG(m)("ec_quant"))
                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig") = oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), 0)
                        End If

                        If bRaggPerTaglia Then
                            If Not dttECTC Is Nothing Then
                                ' Size slots are filled only if the opening line itself has a
                                ' dttECTC row; when it has none, the per-size picking sums below
                                ' are skipped even if other lines of the group have size rows.
                                MyrowsLK = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga")))
                                If MyrowsLK.Length > 0 Then
                                    For i = 1 To 24
                                        ' Size slots follow the same rule as the totals. Their
                                        ' original quantities are written at creation only when
                                        ' editing with bCheckLottiInScaricoModif set.
                                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                                            ' The same key Select is rebuilt for each of the 24
                                            ' slots. Each matched line contributes slot i from its
                                            ' own dttECTC row, and a matched line without one
                                            ' contributes nothing.
                                            Dim TgMyR2() As DataRow = dttTmpLott.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                            " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                            " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz")) & _
                                            " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                            If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))
                                            For jj As Integer = 0 To TgMyR2.Length - 1
                                                Dim TgMyR As DataRow = TgMyR2(jj)
                                                Dim TgMyLK() As DataRow = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(TgMyR("ec_riga")))
                                                'quant normale
                                                If TgMyLK.Length > 0 Then nrigaS("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(nrigaS("xx_quant" & i.ToString("00"))) + CLN__STD.NTSCDec(TgMyLK(0)("ec_quant" & i.ToString("00")))
                                            Next

                                            'qta originale
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig" & i.ToString("00")) = oCldDocu.RitornaQuantRigaDiOrigineLotto_Picking(MyrowsTG(m), i, 1) 'ASPORTO QTA VIRTUALE PIK AGGIORNATA DEL PORTAFOGLIO PER EVENTUALE VARIAZIONE QTA DOCUMENTO
                                        Else
                                            'quant normale
                                            nrigaS("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLK(0)("ec_quant" & i.ToString("00")))

                                            'qta originale
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig" & i.ToString("00")) = oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), i) 'ASPORTO QTA VIRTUALE PIK AGGIORNATA DEL PORTAFOGLIO PER EVENTUALE VARIAZIONE QTA DOCUMENTO
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        ' Only the local reference is dropped; the row remains in dttGr.
                        nrigaS = Nothing
                    End If
                End If

                ' Second-warehouse pass: it repeats the first with ec_magaz2 in place of ec_magaz.
                ' A line with ec_magaz 1 and ec_magaz2 3 lands in a warehouse-3 group, which it
                ' shares with any line whose first warehouse is 3 and whose other key values
                ' match.
                If CLN__STD.NTSCInt(MyrowsTG(m)("xxo_esist2")) < 0 AndAlso CLN__STD.NTSCInt(MyrowsTG(m)("ec_magaz2")) <> 0 Then
                    MyrowsLottDtd = dttGr.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                                    " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                                    " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz2")) & _
                                                    " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                                    If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))

                    If MyrowsLottDtd.Length > 0 Then
                        'risulta ok
                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                            ' As in the first pass, picking leaves an existing group untouched;
                            ' since this is the row's last step, Continue For here only ends the
                            ' iteration early.
                            Continue For
                        Else
                            ' Outside picking, the line's whole ec_quant is added to the ec_magaz2
                            ' group, in the same way as for first-warehouse groups.
                            MyrowsLottDtd(0)("xx_quant") = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quant")) + CLN__STD.NTSCDec(MyrowsTG(m)("ec_quant"))

                            If bNew = False AndAlso bCheckLottiInScaricoModif Then
                                'qta originale
                                MyrowsLottDtd(0)("xx_quantorig") = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quantorig")) + _
                                            oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), 0)
                            End If

                            If bRaggPerTaglia Then
                                If Not dttECTC Is Nothing Then
                                    MyrowsLK = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga")))
                                    If MyrowsLK.Length > 0 Then
                                        For i = 1 To 24
                                            'quant normale
                                            MyrowsLottDtd(0)("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quant" & i.ToString("00"))) + CLN__STD.NTSCDec(MyrowsLK(0)("ec_quant" & i.ToString("00")))
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then
                                                'qta originale
                                                MyrowsLottDtd(0)("xx_quantorig" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quantorig" & i.ToString("00"))) + _
                                                            oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), i)
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If

                    Else
                        Dim nrigaS As System.Data.DataRow
                        nrigaS = dttGr.Rows.Add()
                        nrigaS("ec_codart") = CLN__STD.NTSCStr(MyrowsTG(m)("ec_codart"))
                        nrigaS("ec_fase") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_fase"))
                        nrigaS("ec_riga") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga"))
                        ' Same layout as a first-warehouse group: ec_riga and xx_rigascar both
                        ' record the opening line.
                        nrigaS("xx_rigascar") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga"))

                        If bRaggPerTaglia Then nrigaS("xxo_codtagl") = CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")) _
                        Else nrigaS("xxo_codtagl") = 0

                        ' The group's ec_magaz is this line's ec_magaz2, so later lookups for that
                        ' warehouse from either pass find and extend this group.
                        nrigaS("ec_magaz") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_magaz2"))
                        nrigaS("ec_lotto") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_lotto"))
                        nrigaS("xxo_lottox") = CLN__STD.NTSCStr(MyrowsTG(m)("xxo_lottox"))

                        'qta riga totale
                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                            ' The picking sum for a second-warehouse group matches lines whose
                            ' ec_magaz equals this line's ec_magaz2.
                            Dim TgMyR2() As DataRow = dttTmpLott.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                                " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                                " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz2")) & _
                                                " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                                If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))

                            For jj As Integer = 0 To TgMyR2.Length - 1
                                Dim TgMyR As DataRow = TgMyR2(jj)
                                nrigaS("xx_quant") = CLN__STD.NTSCDec(nrigaS("xx_quant")) + CLN__STD.NTSCDec(TgMyR("ec_quant"))
                            Next

                            ' The original quantity here passes 2 as the third argument, against 1
                            ' in the first-warehouse block.
                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig") = oCldDocu.RitornaQuantRigaDiOrigineLotto_Picking(MyrowsTG(m), 0, 2)
                        Else
                            ' Outside picking the group starts from this line's quantity, so a
                            ' line short in both warehouses counts its ec_quant once in each of
                            ' its two groups.
                            nrigaS("xx_quant") = CLN__STD.NTSCDec(MyrowsTG(m)("ec_quant"))
                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig") = oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), 0)
                        End If

                        If bRaggPerTaglia Then
                            If Not dttECTC Is Nothing Then
                                ' As in the first pass, the per-size slots need a dttECTC row for
                                ' the opening line before either branch below runs.
                                MyrowsLK = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga")))
                                If MyrowsLK.Length > 0 Then
                                    For i = 1 To 24
                                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                                            ' For each slot i the per-size picking sum uses the
                                            ' same ec_magaz-equals-ec_magaz2 match as the total
                                            ' above, and it adds slot i from each matched line's
                                            ' own dttECTC row.
                                            Dim TgMyR2() As DataRow = dttTmpLott.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                                " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                                " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz2")) & _
                                                " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                                If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))
                                            For jj As Integer = 0 To TgMyR2.Length - 1
                                                Dim TgMyR As DataRow = TgMyR2(jj)
                                                Dim TgMyLK() As DataRow = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(TgMyR("ec_riga")))
                                                'quant normale
                                                If TgMyLK.Length > 0 Then nrigaS("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(nrigaS("xx_quant" & i.ToString("00"))) + CLN__STD.NTSCDec(TgMyLK(0)("ec_quant" & i.ToString("00")))
                                            Next

                                            'qta originale
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig" & i.ToString("00")) = oCldDocu.RitornaQuantRigaDiOrigineLotto_Picking(MyrowsTG(m), i, 2)
                                        Else
                                            'quant normale
                                            nrigaS("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLK(0)("ec_quant" & i.ToString("00")))

                                            'qta originale
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then nrigaS("xx_quantorig" & i.ToString("00")) = oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), i)
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        nrigaS = Nothing
                    End If
                End If
            Next

            'cerco righe impegnate - MODIF 06.05.2010
            If CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")) = "T" Or CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")) = "H" Then
                ' For header types T and H the committed lines in dttECIMP are grouped as well.
                ' Clear empties only the earlier copy, and dttEC itself is untouched, before
                ' dttTmpLott is pointed at a copy of dttECIMP.
                dttTmpLott.Clear()
                dttTmpLott = dttECIMP.Copy()
                'tutto il filtroRigheNP
                MyrowsTG = dttTmpLott.Select("xxo_esist < 0 AND xxo_geslotti = 'S' AND ec_lotto <> 0 " & strFiltroRigheNP)

                ' This pass has no second-warehouse branch: committed lines feed only groups on
                ' their ec_magaz. Their lookup uses the same key as the document lines, so they
                ' merge into groups already built above.
                For m = 0 To MyrowsTG.Length - 1
                    If MyrowsTG(m).RowState = DataRowState.Deleted Then Continue For

                    MyrowsLottDtd = dttGr.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                            " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                            " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz")) & _
                                            " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                            If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))
                    If MyrowsLottDtd.Length > 0 Then
                        'risulta ok
                        If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                            Continue For
                        Else
                            ' A committed line that matches an existing group adds its ec_quant
                            ' and, when editing with the check flag set, its original quantity,
                            ' exactly as document lines do.
                            MyrowsLottDtd(0)("xx_quant") = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quant")) + CLN__STD.NTSCDec(MyrowsTG(m)("ec_quant"))

                            If bNew = False AndAlso bCheckLottiInScaricoModif Then
                                'qta originale
                                MyrowsLottDtd(0)("xx_quantorig") = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quantorig")) + _
                                            oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), 0)
                            End If

                            If bRaggPerTaglia Then
                                If Not dttECTC Is Nothing Then
                                    MyrowsLK = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga")))
                                    If MyrowsLK.Length > 0 Then
                                        For i = 1 To 24
                                            'quant normale
                                            MyrowsLottDtd(0)("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quant" & i.ToString("00"))) + CLN__STD.NTSCDec(MyrowsLK(0)("ec_quant" & i.ToString("00")))
                                            If bNew = False AndAlso bCheckLottiInScaricoModif Then
                                                'qta originale
                                                MyrowsLottDtd(0)("xx_quantorig" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLottDtd(0)("xx_quantorig" & i.ToString("00"))) + _
                                                            oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), i)
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If

                    Else
                        ' NewRow is appended at the end, so the With block and the later
                        ' dttGr.Rows(Count - 1) writes all target this new group.
                        dttGr.Rows.Add(dttGr.NewRow)

                        With dttGr.Rows.Item(dttGr.Rows.Count - 1)
                            .Item("ec_codart") = CLN__STD.NTSCStr(MyrowsTG(m)("ec_codart"))
                            .Item("ec_fase") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_fase"))
                            ' Here ec_riga takes the committed line's ec_prriga while xx_rigascar
                            ' keeps the line's own ec_riga. A line with ec_riga 12 and ec_prriga 5
                            ' opens a group storing 5 and 12.
                            .Item("ec_riga") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_prriga"))
                            .Item("xx_rigascar") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga"))

                            If bRaggPerTaglia Then .Item("xxo_codtagl") = CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")) _
                            Else .Item("xxo_codtagl") = 0

                            .Item("ec_magaz") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_magaz"))
                            .Item("ec_lotto") = CLN__STD.NTSCInt(MyrowsTG(m)("ec_lotto"))
                            .Item("xxo_lottox") = CLN__STD.NTSCStr(MyrowsTG(m)("xxo_lottox"))

                            'qta riga totale
                            If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then

                                Dim TgMyR2() As DataRow = dttTmpLott.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                                " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                                " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz")) & _
                                                " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                                If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))

                                For jj As Integer = 0 To TgMyR2.Length - 1
                                    Dim TgMyR As DataRow = TgMyR2(jj)
                                    .Item("xx_quant") = CLN__STD.NTSCDec(.Item("xx_quant")) + CLN__STD.NTSCDec(TgMyR("ec_quant"))
                                Next

                                ' The third argument is 2 in this block, as in the ec_magaz2
                                ' block.
                                If bNew = False AndAlso bCheckLottiInScaricoModif Then .Item("xx_quantorig") = oCldDocu.RitornaQuantRigaDiOrigineLotto_Picking(MyrowsTG(m), 0, 2)

                            Else
                                ' Outside picking the group starts from the committed line's own
                                ' quantity.
                                .Item("xx_quant") = CLN__STD.NTSCDec(MyrowsTG(m)("ec_quant"))
                                If bNew = False AndAlso bCheckLottiInScaricoModif Then .Item("xx_quantorig") = oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), 0)
                            End If

                            If bRaggPerTaglia Then
                                If Not dttECTC Is Nothing Then
                                    ' The size row is looked up by the committed line's own
                                    ' ec_riga, not by its ec_prriga.
                                    MyrowsLK = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(MyrowsTG(m)("ec_riga")))
                                    If MyrowsLK.Length > 0 Then
                                        For i = 1 To 24
                                            If Not strProgChiamante Is Nothing AndAlso strProgChiamante.EndsWith("RMPICK") AndAlso "W)".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                                                Dim TgMyR2() As DataRow = dttTmpLott.Select("ec_codart = " & CStrSQL(MyrowsTG(m)("ec_codart")) & _
                                            " AND ec_fase = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_fase")) & _
                                            " AND ec_magaz = " & CLN__STD.NTSCStr(MyrowsTG(m)("ec_magaz")) & _
                                            " AND ec_lotto = " & CStrSQL(MyrowsTG(m)("ec_lotto")) & _
                                            If(bRaggPerTaglia, " AND xxo_codtagl = " & CLN__STD.NTSCInt(MyrowsTG(m)("xxo_codtagl")), ""))

                                                For jj As Integer = 0 To TgMyR2.Length - 1
                                                    Dim TgMyR As DataRow = TgMyR2(jj)
                                                    Dim TgMyLK() As DataRow = dttECTC.Select("ec_riga = " & CLN__STD.NTSCInt(TgMyR("ec_riga")))
                                                    'quant normale
                                                    If TgMyLK.Length > 0 Then dttGr.Rows(dttGr.Rows.Count - 1)("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(dttGr.Rows(dttGr.Rows.Count - 1)("xx_quant" & i.ToString("00"))) + CLN__STD.NTSCDec(TgMyLK(0)("ec_quant" & i.ToString("00")))
                                                Next

                                                'qta originale
                                                If bNew = False AndAlso bCheckLottiInScaricoModif Then .Item("xx_quantorig" & i.ToString("00")) = oCldDocu.RitornaQuantRigaDiOrigineLotto_Picking(MyrowsTG(m), i, 2) 'ASPORTO QTA VIRTUALE PIK AGGIORNATA DEL PORTAFOGLIO PER EVENTUALE VARIAZIONE QTA DOCUMENTO
                                            Else
                                                'quant normale
                                                dttGr.Rows(dttGr.Rows.Count - 1)("xx_quant" & i.ToString("00")) = CLN__STD.NTSCDec(MyrowsLK(0)("ec_quant" & i.ToString("00")))

                                                'qta originale
                                                If bNew = False AndAlso bCheckLottiInScaricoModif Then .Item("xx_quantorig" & i.ToString("00")) = oCldDocu.RitornaQuantRigaDiOrigine(BORDINI, MyrowsTG(m), i)
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next
            End If

            ' AcceptChanges marks every group row Unchanged, so a caller checking RowState or
            ' GetChanges on dttGr sees no pending additions.
            dttGr.AcceptChanges()

            Return True
        Catch ex As Exception
            ' The Catch has no Return, so after GestErr the function reaches End Function and
            ' returns the Boolean default. Because dttGr was already replaced, the caller may then
            ' hold a partly built table.
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
