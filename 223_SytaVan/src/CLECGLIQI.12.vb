' Builds a per-register, per-VAT-code summary of VAT movements inside the date range held in
' stredDatregini and stredDatregfin, keeping an in-memory DataTable in step with its stored copy
' through oCldLiqi. For each movement, UpdateRegriep finds or creates the summary row keyed by
' register type, register number and VAT code, then adds the taxable amount and tax with a sign
' chosen by register type and mi_tipoivaed. It ends by calling UpdateREGRIEPQ2 on that row.
' Description, rate and non-deductible percentage come from TABCIVA in dsCiva, which must be
' loaded before the call.
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__BASE
Imports System.Data.SqlClient

Partial Public Class CLECGLIQI

    Inherits CLE__BASN

    'strutture e variabili moduli
    'Classi moduli

    'variabili per gestione passaggio parametri da cliente OLE

#Region "Aggiornamento tabella REGRIEP"
    ''' <summary>
    ''' dttRegriep is both read and grown here, so callers keep one table across calls and each
    ''' movement accumulates onto rows created by earlier movements.
    ''' </summary>
    Public Overridable Sub UpdateRegriep(ByRef dttRegriep As DataTable, ByVal dtrMoviva As DataRow)

        Dim blnFlagInserito As Boolean = False
        Dim decIndetr As Decimal = 0
        Dim intContr As Integer = 0
        Dim intpos As Integer = 0
        Dim dtrRegriep() As DataRow = Nothing
        Try

            ' The bounds are inclusive: a movement dated exactly on the start or end date is still
            ' counted.
            If NTSCDate(dtrMoviva("mi_dtcomiva")) < NTSCDate(stredDatregini) Or _
                NTSCDate(dtrMoviva("mi_dtcomiva")) > NTSCDate(stredDatregfin) Then Exit Sub

            ' Linear scan and first match wins; the three columns together act as the key, so a
            ' duplicate key row added elsewhere would never receive totals.
            For intContr = 0 To dttRegriep.Rows.Count - 1
                If NTSCStr(dttRegriep.Rows(intContr).Item("TI_TREGIVA")) = NTSCStr(dtrMoviva("mi_tregiva")) And _
                    NTSCInt(dttRegriep.Rows(intContr).Item("TI_NREGIVA")) = NTSCInt(dtrMoviva("mi_nregiva")) And _
                    NTSCInt(dttRegriep.Rows(intContr).Item("TI_CODIVA")) = NTSCInt(dtrMoviva("mi_codiva")) Then
                    blnFlagInserito = True
                    intpos = intContr
                    Exit For
                End If
            Next

            ' Fetched before the insert branch because both the new row's description and rate and
            ' the later non-deductible share depend on it; an unknown code gives an empty array.
            dtrRegriep = dsCiva.Tables("TABCIVA").Select("tb_codciva = " & NTSCInt(dtrMoviva("mi_codiva")).ToString)

            If Not blnFlagInserito Then
                ' A new row starts with zero totals, so the summing below treats new and existing
                ' rows alike.
                dttRegriep.Rows.Add(dttRegriep.NewRow)
                intpos = dttRegriep.Rows.Count - 1
                With dttRegriep.Rows(intpos)
                    .Item("codditt") = NTSCStr(strDitta)
                    .Item("instid") = lIIRegriep
                    .Item("TI_TREGIVA") = NTSCStr(dtrMoviva("mi_tregiva"))
                    .Item("TI_NREGIVA") = NTSCInt(dtrMoviva("mi_nregiva"))
                    .Item("TI_CODIVA") = NTSCInt(dtrMoviva("mi_codiva"))
                    If dtrRegriep.Length > 0 Then
                        .Item("TI_DESIVA") = NTSCStr(dtrRegriep(0)("tb_desciva"))
                        .Item("TI_ALIQ") = NTSCDec(dtrRegriep(0)("tb_aliq"))
                    Else
                        .Item("TI_DESIVA") = DBNull.Value
                        .Item("TI_ALIQ") = 0
                    End If
                    .Item("TI_IMPONPE") = 0
                    .Item("TI_IMPOSPE") = 0
                End With
                ' Changes are accepted before the insert call and again before the update call, so
                ' the DataTable never carries pending changes of its own.
                dttRegriep.AcceptChanges()
                oCldLiqi.InsertIntoREGRIEPQ2(strDitta, lIIRegriep, dtrMoviva)
            End If

            Select Case NTSCStr(dtrMoviva("mi_tregiva"))
                Case "A"
                    'sezione acquisti
                    With dttRegriep.Rows(intpos)
                        ' Purchases with mi_tipoivaed "P" are subtracted; all other purchases are
                        ' added, which is the opposite of the sales and receipts branches.
                        If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                            .Item("TI_IMPONPE") = ArrDbl(NTSCDec(.Item("TI_IMPONPE")) + (NTSCDec(dtrMoviva("mi_imponib")) * -1), oCldLiqi.TrovaNdec(0))
                            .Item("TI_IMPOSPE") = ArrDbl(NTSCDec(.Item("TI_IMPOSPE")) + (NTSCDec(dtrMoviva("mi_importo")) * -1), oCldLiqi.TrovaNdec(0))
                            If dtrRegriep.Length > 0 AndAlso NTSCDec(dtrRegriep(0)("tb_inded")) <> 0 Then
                                decIndetr = 0
                                ' Non-deductible tax is the absolute tax times tb_inded percent,
                                ' e.g. tax 200 at 40 gives 80, before rounding.
                                decIndetr = ((Math.Abs(NTSCDec(dtrMoviva("mi_importo"))) * NTSCDec(dtrRegriep(0)("tb_inded"))) / 100)
                                ' Here the share takes the sign of the negated tax: tax 200
                                ' becomes -200 in TI_IMPOSPE, so the 80 is stored as -80 to match.
                                If NTSCDec(dtrMoviva("mi_importo")) * -1 < 0 Then
                                    decIndetr = (ArrDblEcc(decIndetr, oCldLiqi.TrovaNdec(0)) * -1)
                                Else
                                    decIndetr = ArrDblEcc(decIndetr, oCldLiqi.TrovaNdec(0))
                                End If
                                .Item("TI_IMPOSPEINDET") = ArrDbl((NTSCDec(.Item("TI_IMPOSPEINDET")) + decIndetr), oCldLiqi.TrovaNdec(0))
                            End If
                        Else
                            .Item("TI_IMPONPE") = ArrDbl(NTSCDec(.Item("TI_IMPONPE")) + NTSCDec(dtrMoviva("mi_imponib")), oCldLiqi.TrovaNdec(0))
                            .Item("TI_IMPOSPE") = ArrDbl(NTSCDec(.Item("TI_IMPOSPE")) + NTSCDec(dtrMoviva("mi_importo")), oCldLiqi.TrovaNdec(0))
                            If dtrRegriep.Length > 0 AndAlso NTSCDec(dtrRegriep(0)("tb_inded")) <> 0 Then
                                decIndetr = 0
                                decIndetr = ((Math.Abs(NTSCDec(dtrMoviva("mi_importo"))) * NTSCDec(dtrRegriep(0)("tb_inded"))) / 100)
                                ' In the non-"P" branch the share follows the tax's own sign, e.g.
                                ' tax -200 at 40 adds -80.
                                If NTSCDec(dtrMoviva("mi_importo")) < 0 Then
                                    decIndetr = (ArrDblEcc(decIndetr, oCldLiqi.TrovaNdec(0)) * -1)
                                Else
                                    decIndetr = ArrDblEcc(decIndetr, oCldLiqi.TrovaNdec(0))
                                End If
                                .Item("TI_IMPOSPEINDET") = ArrDbl((NTSCDec(.Item("TI_IMPOSPEINDET")) + decIndetr), oCldLiqi.TrovaNdec(0))
                            End If
                        End If
                    End With
                Case "V"
                    'sezione vendite
                    With dttRegriep.Rows(intpos)
                        ' Sales add "P" movements and subtract all others; no non-deductible share
                        ' is kept for sales.
                        If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                            .Item("TI_IMPONPE") = ArrDbl(NTSCDec(.Item("TI_IMPONPE")) + NTSCDec(dtrMoviva("mi_imponib")), oCldLiqi.TrovaNdec(0))
                            .Item("TI_IMPOSPE") = ArrDbl(NTSCDec(.Item("TI_IMPOSPE")) + NTSCDec(dtrMoviva("mi_importo")), oCldLiqi.TrovaNdec(0))
                        Else
                            .Item("TI_IMPONPE") = ArrDbl(NTSCDec(.Item("TI_IMPONPE")) + (NTSCDec(dtrMoviva("mi_imponib")) * -1), oCldLiqi.TrovaNdec(0))
                            .Item("TI_IMPOSPE") = ArrDbl(NTSCDec(.Item("TI_IMPOSPE")) + (NTSCDec(dtrMoviva("mi_importo")) * -1), oCldLiqi.TrovaNdec(0))
                        End If
                    End With
                Case "C"
                    'sezione corrispettivi
                    If strVentilazione = "N" Then
                        With dttRegriep.Rows(intpos)
                            If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                                .Item("TI_IMPONPE") = ArrDbl(NTSCDec(.Item("TI_IMPONPE")) + NTSCDec(dtrMoviva("mi_imponib")), oCldLiqi.TrovaNdec(0))
                                .Item("TI_IMPOSPE") = ArrDbl(NTSCDec(.Item("TI_IMPOSPE")) + NTSCDec(dtrMoviva("mi_importo")), oCldLiqi.TrovaNdec(0))
                            Else
                                .Item("TI_IMPONPE") = ArrDbl(NTSCDec(.Item("TI_IMPONPE")) + (NTSCDec(dtrMoviva("mi_imponib")) * -1), oCldLiqi.TrovaNdec(0))
                                .Item("TI_IMPOSPE") = ArrDbl(NTSCDec(.Item("TI_IMPOSPE")) + (NTSCDec(dtrMoviva("mi_importo")) * -1), oCldLiqi.TrovaNdec(0))
                            End If
                        End With
                    End If
            End Select

            dttRegriep.AcceptChanges()
            ' Saves whichever row was found or created, even if no branch above changed its
            ' totals.
            oCldLiqi.UpdateREGRIEPQ2(dttRegriep.Rows(intpos))

        Catch objError As Exception

            ' GestErrorCallThrow decides whether the formatted error reaches the caller as an
            ' NTSException or as a remote event; in the latter case the method returns normally.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objError, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objError, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub
#End Region

End Class
