' Reads the sptestate header row for a company and elaboration id to get two flags (spt_formato
' and spt_arr), then loads the matching sprighe rows into dttTmp ordered by sp_quadro and
' sp_idencf. When the format flag is "A", rows are grouped per sp_quadro and sp_idencf, kept apart
' by sp_riepilogativo, and each group is filled in with active, passive and total operation counts
' from further queries. Then, in every row outside quadri NR and NE, negative amounts in the
' eleven amount columns are made positive. Finally all eleven are made whole numbers, by
' truncation or by ArrDbl depending on spt_arr. It returns False when no rows are found and True
' otherwise, and rethrows any error as NTSException.
Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    '
    '==============================================================================
    ' Funzione preleva il contenuto della tabella SPTESTATE - CHIAMANTE - FIN0180
    '==============================================================================
    Public Overridable Function RitornaRigheGenFile(ByVal strDitta As String, _
                                                    ByVal lIdelab As Integer, _
                                                    ByRef dttTmp As DataTable) As Boolean

        '
        Dim dttAppo As New DataTable
        '
        Dim lPasso As Integer = 0
        '
        Dim strSQL As String = ""
        ' Stays empty when no header row exists, so the method then takes the plain SELECT * path
        ' below.
        Dim strFormato As String = ""
        ' Stays empty when no header row exists, which sends the whole-number step to the ArrDbl
        ' branch rather than truncation.
        Dim strArr As String = ""

        ' strSQL always holds the query being built or run, so the Catch can report the statement
        ' that failed.
        Try

            ' Header lookup by company and elaboration id; if several rows match, only the first
            ' is read.
            strSQL = "SELECT * FROM sptestate " _
                   & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & " AND spt_idelab = " & lIdelab
            dttAppo = OpenRecordset(strSQL)
            ' With no header row both flags keep their empty defaults and the method goes on with
            ' the detail query anyway.
            If dttAppo.Rows.Count > 0 Then
                strFormato = CLN__STD.NTSCStr(dttAppo.Rows(0)("spt_formato"))
                strArr = CLN__STD.NTSCStr(dttAppo.Rows(0)("spt_arr"))
            End If
            dttAppo.Clear()
            dttAppo.Dispose()
            strSQL = ""
            ' Format "A" builds one query with two passes joined by UNION: pass 1 takes rows with
            ' sp_riepilogativo = 'S', pass 2 rows with 'N', so the two kinds are grouped
            ' separately even for the same quadro and sp_idencf.
            If strFormato = "A" Then
                lPasso = 1
                For lPasso = 1 To 2
                    ' Descriptive fields are collapsed with MIN and amounts are summed per group;
                    ' the five constant 0 columns are placeholders that the loop after the query
                    ' fills in.
                    strSQL = strSQL _
                           & "SELECT sp_quadro, " _
                           & "sp_idencf, " _
                           & "MIN(sp_tipoconto) AS sp_tipoconto, " _
                           & "MIN(sp_conto) AS sp_conto, " _
                           & "MIN(sp_pariva) AS sp_pariva, " _
                           & "MIN(sp_codfis) AS sp_codfis, " _
                           & "MIN(sp_cognome) AS sp_cognome, " _
                           & "MIN(sp_nome) AS sp_nome, " _
                           & "MIN(sp_ragsoc) AS sp_ragsoc, " _
                           & "MIN(sp_datanasc) AS sp_datanasc, " _
                           & "MIN(sp_nome) AS sp_nome, " _
                           & "MIN(sp_comuest) AS sp_comuest, " _
                           & "MIN(sp_provest) AS sp_provest, " _
                           & "MIN(sp_statestnasc) AS sp_statestnasc, " _
                           & "MIN(sp_cittest) AS sp_cittest, " _
                           & "MIN(sp_statest) AS sp_statest, " _
                           & "MIN(sp_indirest) AS sp_indirest, " _
                           & "MIN(sp_idiva) AS sp_idiva, " _
                           & "MIN(sp_datdoc) AS sp_datdoc, " _
                           & "MIN(sp_datreg) AS sp_datreg, " _
                           & "MIN(sp_alfdoc) AS sp_alfdoc, " _
                           & "MIN(sp_numdoc) AS sp_numdoc, " _
                           & "MIN(sp_nolleas) AS sp_nolleas, " _
                           & "MIN(sp_ivanonesp) AS sp_ivanonesp, " _
                           & "MIN(sp_revcharge) AS sp_revcharge, " _
                           & "MIN(sp_autfatt) AS sp_autfatt, " _
                           & "SUM(sp_imponibatt) AS sp_imponibatt, " _
                           & "SUM(sp_impostaatt) AS sp_impostaatt, " _
                           & "SUM(sp_ivanonespatt) AS sp_ivanonespatt, " _
                           & "SUM(sp_impserv)AS sp_impserv, " _
                           & "SUM(sp_imponibvaratt) AS sp_imponibvaratt, " _
                           & "SUM(sp_impvaratt) AS sp_impvaratt, " _
                           & "SUM(sp_imponibpass) AS sp_imponibpass, " _
                           & "SUM(sp_impostapass) AS sp_impostapass, " _
                           & "SUM(sp_ivanonesppass) AS sp_ivanonesppass, " _
                           & "SUM(sp_imponibvarpass) AS sp_imponibvarpass, " _
                           & "SUM(sp_impvarpass) AS sp_impvarpass, " _
                           & "MIN(sp_tipopbl) AS sp_tipopbl, " _
                           & "MIN(sp_riepilogativo) AS sp_riepilogativo, " _
                           & "0 AS sp_opattive, " _
                           & "0 AS sp_oppassive, " _
                           & "0 AS sp_opattiveman, " _
                           & "0 AS sp_oppassiveman, " _
                           & "0 AS NumeroOperazioni " _
                           & "FROM sprighe " _
                           & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                           & " AND sp_idelab = " & lIdelab _
                           & " AND sp_riepilogativo = " & CLN__STD.CStrSQL(IIf(lPasso = 1, "S", "N").ToString) _
                           & " GROUP BY sp_quadro, sp_idencf" _
                           & IIf(lPasso = 1, " UNION ", "").ToString
                Next lPasso
                ' Appended after both passes, so the ordering applies to the combined UNION
                ' result, not only to pass 2.
                strSQL = strSQL & " ORDER BY sp_quadro, sp_idencf"
            Else
                ' Any other format returns the detail rows unchanged; no counts are computed for
                ' them, but the sign and whole-number steps below still apply.
                strSQL = strSQL _
                       & "SELECT * " _
                       & "FROM sprighe " _
                       & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                       & " AND sp_idelab = " & lIdelab _
                       & " ORDER BY sp_quadro, sp_idencf"
            End If
            dttTmp = OpenRecordset(strSQL)
            ' On an empty result the table handed back through dttTmp is already cleared and
            ' disposed, so callers must check the return value before using it.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            If strFormato = "A" Then
                For lPasso = 0 To dttTmp.Rows.Count - 1
                    ' Only quadri FA and SA get automatic counts: rows of the same group whose
                    ' active (then passive) amounts sum to non-zero and that carry no manual
                    ' counts; other quadri keep the 0 placeholders here.
                    If CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_quadro")) = "FA" Or CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_quadro")) = "SA" Then
                        ' All filters repeat the group key (quadro, riepilogativo flag,
                        ' sp_idencf), so the count matches the grouped row being updated.
                        strSQL = "SELECT COUNT(codditt) AS operazioniattive " _
                                & "FROM sprighe " _
                                & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                & " AND sp_idelab = " & lIdelab _
                                & " AND sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_quadro"))) _
                                & " AND sp_riepilogativo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_riepilogativo"))) _
                                & " AND (sp_imponibatt + sp_impostaatt + sp_ivanonespatt + sp_impserv + sp_imponibvaratt + sp_impvaratt) <> 0" _
                                & " AND sp_opattiveman = 0" _
                                & " AND sp_oppassiveman = 0" _
                                & " AND sp_idencf = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_idencf")))
                        ' The count overwrites the 0 placeholder in sp_opattive for this grouped
                        ' row.
                        dttAppo = OpenRecordset(strSQL)
                        If dttAppo.Rows.Count > 0 Then
                            dttTmp.Rows(lPasso)("sp_opattive") = CLN__STD.NTSCInt(dttAppo.Rows(0)("operazioniattive"))
                        End If
                        dttAppo.Clear()
                        dttAppo.Dispose()

                        ' Same as the active count, but tested on the five passive amount columns
                        ' and written to sp_oppassive.
                        strSQL = "SELECT COUNT(codditt) AS operazionipassive " _
                               & "FROM sprighe " _
                               & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                               & " AND sp_idelab = " & lIdelab _
                               & " AND sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_quadro"))) _
                               & " AND sp_riepilogativo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_riepilogativo"))) _
                               & " AND (sp_imponibpass + sp_impostapass + sp_ivanonesppass + sp_imponibvarpass + sp_impvarpass) <> 0" _
                               & " AND sp_opattiveman = 0" _
                               & " AND sp_oppassiveman = 0" _
                               & " AND sp_idencf = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_idencf")))
                        dttAppo = OpenRecordset(strSQL)
                        If dttAppo.Rows.Count > 0 Then
                            dttTmp.Rows(lPasso)("sp_oppassive") = CLN__STD.NTSCInt(dttAppo.Rows(0)("operazionipassive"))
                        End If
                        dttAppo.Clear()
                        dttAppo.Dispose()
                    End If

                    ' Rows with manual counts were left out of the counts above; their
                    ' sp_opattiveman and sp_oppassiveman are summed here and added on, for every
                    ' quadro, not only FA and SA.
                    strSQL = "SELECT SUM(sp_opattiveman) AS sp_opattiveman, " _
                            & "SUM(sp_oppassiveman) AS sp_oppassiveman " _
                            & "FROM sprighe " _
                            & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                            & " AND sp_idelab = " & lIdelab _
                            & " AND sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_quadro"))) _
                            & " AND sp_riepilogativo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_riepilogativo"))) _
                            & " AND (sp_opattiveman <> 0 OR sp_oppassiveman <> 0)" _
                            & " AND sp_idencf = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_idencf")))
                    dttAppo = OpenRecordset(strSQL)
                    If dttAppo.Rows.Count > 0 Then
                        ' Example: three FA rows of one group with non-zero active amounts and no
                        ' manual counts, plus one row with sp_opattiveman = 2, give 3 + 2 = 5.
                        dttTmp.Rows(lPasso)("sp_opattive") = CLN__STD.NTSCInt(dttTmp.Rows(lPasso)("sp_opattive")) + CLN__STD.NTSCInt(dttAppo.Rows(0)("sp_opattiveman"))
                        dttTmp.Rows(lPasso)("sp_oppassive") = CLN__STD.NTSCInt(dttTmp.Rows(lPasso)("sp_oppassive")) + CLN__STD.NTSCInt(dttAppo.Rows(0)("sp_oppassiveman"))
                    End If
                    dttAppo.Clear()
                    dttAppo.Dispose()

                    ' Counts every detail row of the group whatever its amounts or manual counts,
                    ' so it can differ from sp_opattive plus sp_oppassive.
                    strSQL = "SELECT COUNT(codditt) AS NumeroOperazioni " _
                            & "FROM sprighe " _
                            & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                            & " AND sp_idelab = " & lIdelab _
                            & " AND sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_quadro"))) _
                            & " AND sp_riepilogativo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_riepilogativo"))) _
                            & " AND sp_idencf = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(lPasso)("sp_idencf")))
                    dttAppo = OpenRecordset(strSQL)
                    If dttAppo.Rows.Count > 0 Then
                        dttTmp.Rows(lPasso)("NumeroOperazioni") = CLN__STD.NTSCInt(dttAppo.Rows(0)("NumeroOperazioni"))
                    End If
                    dttAppo.Clear()
                    dttAppo.Dispose()

                Next lPasso
                ' Commits the counts just written so the grouped rows are returned without pending
                ' changes.
                dttTmp.AcceptChanges()
            End If
            '
            ' Importi negativi resi positivi
            For lPasso = 0 To dttTmp.Rows.Count - 1
                With dttTmp.Rows(lPasso)
                    ' Amounts of quadri NR and NE keep their sign; every other quadro has each
                    ' negative amount turned positive.
                    Select Case CLN__STD.NTSCStr(.Item("sp_quadro"))
                        ' Empty on purpose: NR and NE rows skip the sign change.
                        Case "NR", "NE"
                        Case Else
                            ' Qualsiasi altro quadro
                            If CLN__STD.NTSCDec(.Item("sp_imponibatt")) < 0 Then
                                ' Example: sp_imponibatt of -120.50 becomes 120.50; zero and
                                ' positive values are left as they are.
                                .Item("sp_imponibatt") = CLN__STD.NTSCDec(.Item("sp_imponibatt")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_impostaatt")) < 0 Then
                                .Item("sp_impostaatt") = CLN__STD.NTSCDec(.Item("sp_impostaatt")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_ivanonespatt")) < 0 Then
                                .Item("sp_ivanonespatt") = CLN__STD.NTSCDec(.Item("sp_ivanonespatt")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_impserv")) < 0 Then
                                .Item("sp_impserv") = CLN__STD.NTSCDec(.Item("sp_impserv")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_imponibvaratt")) < 0 Then
                                .Item("sp_imponibvaratt") = CLN__STD.NTSCDec(.Item("sp_imponibvaratt")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_impvaratt")) < 0 Then
                                .Item("sp_impvaratt") = CLN__STD.NTSCDec(.Item("sp_impvaratt")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_imponibpass")) < 0 Then
                                .Item("sp_imponibpass") = CLN__STD.NTSCDec(.Item("sp_imponibpass")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_impostapass")) < 0 Then
                                .Item("sp_impostapass") = CLN__STD.NTSCDec(.Item("sp_impostapass")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_ivanonesppass")) < 0 Then
                                .Item("sp_ivanonesppass") = CLN__STD.NTSCDec(.Item("sp_ivanonesppass")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_imponibvarpass")) < 0 Then
                                .Item("sp_imponibvarpass") = CLN__STD.NTSCDec(.Item("sp_imponibvarpass")) * (-1)
                            End If
                            If CLN__STD.NTSCDec(.Item("sp_impvarpass")) < 0 Then
                                .Item("sp_impvarpass") = CLN__STD.NTSCDec(.Item("sp_impvarpass")) * (-1)
                            End If
                    End Select
                End With
            Next lPasso
            ' Commits the sign changes before the whole-number pass rewrites the same columns.
            dttTmp.AcceptChanges()
            '
            ' Importi sempre interi
            For lPasso = 0 To dttTmp.Rows.Count - 1
                With dttTmp.Rows(lPasso)
                    ' Runs after the sign step, so only NR and NE rows can still hold negative
                    ' amounts here.
                    If strArr = "S" Then
                        ' Truncate drops the decimals toward zero: 120.90 becomes 120 and -120.90
                        ' becomes -120.
                        .Item("sp_imponibatt") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_imponibatt")))
                        .Item("sp_impostaatt") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_impostaatt")))
                        .Item("sp_ivanonespatt") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_ivanonespatt")))

                        .Item("sp_impserv") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_impserv")))
                        .Item("sp_imponibvaratt") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_imponibvaratt")))
                        .Item("sp_impvaratt") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_impvaratt")))

                        .Item("sp_imponibpass") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_imponibpass")))
                        .Item("sp_impostapass") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_impostapass")))
                        .Item("sp_ivanonesppass") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_ivanonesppass")))
                        .Item("sp_imponibvarpass") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_imponibvarpass")))
                        .Item("sp_impvarpass") = Math.Truncate(CLN__STD.NTSCDec(.Item("sp_impvarpass")))
                    Else
                        ' With spt_arr other than "S", each amount goes through CLN__STD.ArrDbl
                        ' with 0 as its second argument instead of being truncated.
                        .Item("sp_imponibatt") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_imponibatt")), 0)
                        .Item("sp_impostaatt") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_impostaatt")), 0)
                        .Item("sp_ivanonespatt") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_ivanonespatt")), 0)

                        .Item("sp_impserv") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_impserv")), 0)
                        .Item("sp_imponibvaratt") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_imponibvaratt")), 0)
                        .Item("sp_impvaratt") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_impvaratt")), 0)

                        .Item("sp_imponibpass") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_imponibpass")), 0)
                        .Item("sp_impostapass") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_impostapass")), 0)
                        .Item("sp_ivanonesppass") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_ivanonesppass")), 0)
                        .Item("sp_imponibvarpass") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_imponibvarpass")), 0)
                        .Item("sp_impvarpass") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("sp_impvarpass")), 0)
                    End If
                End With
            Next lPasso
            ' Leaves the returned table with no pending row changes after the rounding.
            dttTmp.AcceptChanges()

            ' True means dttTmp holds at least one row, already counted, sign-adjusted and made
            ' whole.
            Return True

        Catch Err As Exception

            ' Any failure, including one from the follow-up count queries, is passed to GestError
            ' with the last SQL text and rethrown as NTSException.
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        Finally

            ' The Finally block runs on every exit, the early Return False and the Return True
            ' included.
            dttAppo.Clear()
            dttAppo.Dispose()

        End Try

    End Function

End Class
