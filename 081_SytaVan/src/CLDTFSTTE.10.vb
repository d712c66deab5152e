' Loads the ttsttfte rows for one company and one instid value into dsOut and fills in two display
' columns, xx_desbanca and xx_tiposaldo, that the query creates empty. nTipoStampa picks the
' query: the value 5 joins the tabvfgr and tabvfde tables and orders by group and detail code,
' while any other value joins tabbanc and orders by bank codes. After the load, the values 1 and 4
' get labels built from tt_tiposaldo and tb_tiprap. The value 5 gets labels built from the group
' and detail codes and descriptions, and any other value leaves both columns empty. The result
' comes back through dsOut with True, and any error is rethrown as an NTSException.
Imports SytaVan.CLN__STD

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

    ''--------------------------------------------------------------------------------------─
    Public Overridable Function GetDataStgr(ByVal strDitta As String, ByVal nTipoStampa As Integer, ByVal lIIttsttfte As Integer, ByRef dsOut As DataSet) As Boolean

        ' sSQL is declared outside the Try so the Catch can pass the query text to GestError.
        Dim sSQL As String = ""
        Dim dr As DataRow, drTmp As DataRow
        Try
            If nTipoStampa <> 5 Then
                sSQL = "SELECT "

                ' These two empty-string columns are placeholders so every row has writable
                ' xx_desbanca and xx_tiposaldo fields for the loops below.
                sSQL = sSQL & "'' as xx_desbanca, "
                sSQL = sSQL & "'' as xx_tiposaldo, "

                sSQL = sSQL & "* "

                sSQL = sSQL & " FROM ttsttfte"
                ' This is a LEFT JOIN, so rows with no matching bank still appear, with null
                ' tabbanc columns.
                sSQL = sSQL & " LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt "
                sSQL = sSQL & " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc"

                sSQL = sSQL & " WHERE ttsttfte.codditt = " & CStrSQL(strDitta)
                sSQL = sSQL & " AND instid = " & lIIttsttfte

                ' The computed key sorts by ABI and then CAB within one number: tt_abi 3069 and
                ' tt_cab 1600 give 3069 * 1000000 + 1600 = 3069001600. This keeps ABI order only
                ' while tt_cab stays below 1000000.
                sSQL = sSQL & " ORDER BY tt_tipork ASC, (cast(tt_abi as float) * 1000000) + tt_cab ASC, tt_tiposaldo ASC, tb_tiprap DESC"

            Else
                sSQL = "SELECT '' xx_desbanca, '' as xx_tiposaldo, * "

                ' tabvfgr is matched on the group code alone, and tabvfde is matched on the group
                ' code plus the detail code.
                sSQL = sSQL & " FROM ttsttfte" & _
                              " LEFT JOIN tabvfgr ON ttsttfte.tt_codvfgr = tabvfgr.tb_codvfgr" & _
                              " LEFT JOIN tabvfde ON ttsttfte.tt_codvfgr = tabvfde.tb_codvfgrp " & _
                              " AND ttsttfte.tt_codvfde = tabvfde.tb_codvfde " & _
                              " WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                              " AND instid = " & lIIttsttfte & _
                              " ORDER BY tt_tipork ASC, tt_codvfgr ASC, tt_tiposaldo ASC, tt_codvfde ASC"
            End If
            ' The loops below read the table named "TTSTTFTE", so this name has to match.
            dsOut = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "TTSTTFTE", Nothing, Nothing)

            ' The values 2 and 3, and any other value except 5, skip labelling entirely, and both
            ' display columns stay empty.
            If nTipoStampa = 1 Or nTipoStampa = 4 Then
                For Each dr In dsOut.Tables("TTSTTFTE").Rows
                    ' Summary saldo types D, I, P and V get a fixed translated caption in place of
                    ' the bank name. Every other row shows tb_desbanc.
                    If NTSCStr(dr("tt_tiposaldo")) = "D" Then
                        dr("xx_desbanca") = oApp.Tr(Me, 129634002584482422, "Riepilogo Tot.")
                    ElseIf NTSCStr(dr("tt_tiposaldo")) = "I" Then
                        dr("xx_desbanca") = oApp.Tr(Me, 129634002600888672, "Riepilogo Inc.")
                    ElseIf NTSCStr(dr("tt_tiposaldo")) = "P" Then
                        dr("xx_desbanca") = oApp.Tr(Me, 129634002615126953, "Riepilogo Pag.")
                    ElseIf NTSCStr(dr("tt_tiposaldo")) = "V" Then
                        dr("xx_desbanca") = oApp.Tr(Me, 129634002629287109, "Riepilogo Gen.")
                    Else
                        dr("xx_desbanca") = NTSCStr(dr("tb_desbanc"))
                    End If

                    ' Type A rows describe a bank account, so their label comes from the bank's
                    ' tb_tiprap. Unknown codes fall back to the raw code.
                    If NTSCStr(dr("tt_tiposaldo")) = "A" Then
                        If NTSCStr(dr("tb_tiprap")) = "B" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002655761719, "C/C")
                        ElseIf NTSCStr(dr("tb_tiprap")) = "C" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002666962891, "C/Sbf")
                        ElseIf NTSCStr(dr("tb_tiprap")) = "D" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002680888672, "Ant/Est")
                        ElseIf NTSCStr(dr("tb_tiprap")) = "E" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002693603516, "Ant/Ita")
                        ElseIf NTSCStr(dr("tb_tiprap")) = "Z" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129721552081432104, "C/Ant Sbf")
                        Else
                            dr("xx_tiposaldo") = NTSCStr(dr("tb_tiprap"))
                        End If
                    Else
                        ' Unrecognised saldo types fall through to the raw tt_tiposaldo code.
                        If NTSCStr(dr("tt_tiposaldo")) = "B" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002706406250, "Previsto")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "C" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002718808594, "Disponibile")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "D" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002728085937, "Totale saldi C/C")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "D" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002739365234, "Totale saldi C/C")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "E" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002767441406, "Totale previsto")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "F" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002778007812, "Totale disponibile")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "I" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002788720703, "Incassi")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "P" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002801201172, "Pagamenti")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "V" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002810488281, "Saldo gen. previsto")
                        ElseIf NTSCStr(dr("tt_tiposaldo")) = "Z" Then
                            dr("xx_tiposaldo") = oApp.Tr(Me, 129634002829599609, "Saldo gen. disponib.")
                        Else
                            dr("xx_tiposaldo") = NTSCStr(dr("tt_tiposaldo"))
                        End If

                    End If
                Next
            End If

            If nTipoStampa = 5 Then
                For Each drTmp In dsOut.Tables("TTSTTFTE").Rows
                    ' For this print type, xx_desbanca carries the group code instead of a bank
                    ' description.
                    drTmp("xx_desbanca") = NTSCStr(drTmp("tt_codvfgr"))
                    If NTSCStr(drTmp("tt_tiposaldo")) = "B" Then
                        ' The section total label joins the translated prefix, the group code and
                        ' the group description; for example, code A1 with description X gives
                        ' "Tot sez A1 (X)".
                        drTmp("xx_tiposaldo") = oApp.Tr(Me, 129634023146933594, "Tot sez ") & NTSCStr(drTmp("tt_codvfgr")) & " (" & NTSCStr(drTmp("tb_desvfgr")) & ")"
                    ElseIf NTSCStr(drTmp("tt_tiposaldo")) = "BZ" Then
                        drTmp("xx_tiposaldo") = oApp.Tr(Me, 129763038587941936, "Cash flow operativo")
                    ElseIf NTSCStr(drTmp("tt_tiposaldo")) = "C" Then
                        drTmp("xx_tiposaldo") = oApp.Tr(Me, 129634023399013672, "Cash flow operativo progressivo")
                    ElseIf NTSCStr(drTmp("tt_tiposaldo")) = "D" Then
                        drTmp("xx_tiposaldo") = oApp.Tr(Me, 129634023504531250, "Movimenti del periodo")
                    ElseIf NTSCStr(drTmp("tt_tiposaldo")) = "F" Then
                        drTmp("xx_tiposaldo") = oApp.Tr(Me, 129634023664531250, "Progressivo cash flow")
                    ElseIf NTSCStr(drTmp("tt_origine")) = " " Then
                        drTmp("xx_tiposaldo") = NTSCStr(drTmp("tb_desvfde"))
                    Else
                        drTmp("xx_tiposaldo") = NTSCStr(drTmp("tb_desvfde")) & oApp.Tr(Me, 129634024041250000, " (Previsti)")
                    End If
                Next
            End If

            ' AcceptChanges marks the label writes as unchanged, so the rows do not carry them as
            ' pending edits.
            dsOut.AcceptChanges()

            Return True
        Catch ex As Exception
            ' GestError receives the failing SQL text, so the NTSException carries the query that
            ' was being run.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

End Class
