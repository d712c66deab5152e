' Computes commission figures for a document header row and splits them across the document's
' instalments, writing results into DataRows and a caller-supplied DataTable.
' Elabora_CalcolaProvvOrdini fills in a header row in place: it takes a missing payment code from
' the account's ANAGRA record, works out tax and rescales commission and amounts to tm_valore,
' then sets totals and dates. Elabora_CalcolaRateIncassatoNew reads instalments through
' GetScadenProvvig and derives a base to exclude from the rows whose registration matches the
' document. It then gives each instalment its share of the commission in dttSc. All database
' lookups go through oCldGnpv with strDittaCorrente, and every method passes errors to GestError,
' either rethrowing them or raising them as a remote event.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLV_INFO
Imports SytaVan.CLV_MSG

Partial Public Class CLEPRGNPV
    Inherits CLE__BASN
    '
    '
    Public Overridable Function Elabora_CalcolaProvvOrdini(ByRef dtrT As DataRow) As Boolean
        ' dttaTp is the buffer for every ValCodiceDb lookup. It is cleared between lookups so each
        ' read of Rows(0) sees only the latest result.
        Dim dttaTp As New DataTable

        Try
            ' Both fields are reset before any lookup, so they hold these values even on a row
            ' that is later deleted.
            dtrT("tm_ccambiati") = 0
            dtrT("tb_flcondp") = "N"
            '
            If NTSCInt(dtrT("tm_codpaga")) = 0 Then
                ' With no payment code on the row, the code is taken from the account's ANAGRA
                ' record. Rows(0) is read without a count check, so the lookup is expected to
                ' return a row.
                oCldGnpv.ValCodiceDb(NTSCInt(dtrT("tm_conto")).ToString, strDittaCorrente, "ANAGRA", "N", "", dttaTp)
                '
                dtrT("tm_codpaga") = NTSCInt(dttaTp.Rows(0)("an_codpag"))
                dttaTp.Clear()
                '
                If NTSCInt(dtrT("tm_codpaga")) = 0 Then
                    ' If the account has no payment code either, the row is deleted and True is
                    ' returned, so a successful call can leave the caller holding a deleted row.
                    dtrT.Delete()
                    Return True
                End If
                '
                oCldGnpv.ValCodiceDb(NTSCInt(dtrT("tm_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", dttaTp)
                '
                dtrT("tb_tippaga") = NTSCInt(dttaTp.Rows(0)("tb_tippaga"))
                ' tb_tippaga and tb_prirata come from TABPAGA only in this branch. Rows that
                ' already carry a payment code keep their existing values.
                dtrT("tb_prirata") = NTSCInt(dttaTp.Rows(0)("tb_prirata"))
                '
                dttaTp.Clear()
            End If
            '
            If NTSCInt(dtrT("tm_codiva")) <> 0 Then
                ' Unlike the lookups above, this one checks the row count, so an unknown VAT code
                ' leaves both tax fields unchanged.
                oCldGnpv.ValCodiceDb(NTSCInt(dtrT("tm_codiva")).ToString, strDittaCorrente, "TABCIVA", "N", "", dttaTp)
                '
                If dttaTp.Rows.Count > 0 Then
                    ' Tax is tm_valore times the rate over 100, so a value of 1000 at rate 22
                    ' gives 220. The same figure also goes into tm_impostav_1.
                    dtrT("tm_imposta_1") = ArrDbl(NTSCDec(dtrT("tm_valore")) * NTSCDec(dttaTp.Rows(0)("tb_aliq")) / 100, oCldGnpv.TrovaNdec(0))
                    dtrT("tm_impostav_1") = ArrDbl(NTSCDec(dtrT("tm_valore")) * NTSCDec(dttaTp.Rows(0)("tb_aliq")) / 100, oCldGnpv.TrovaNdec(0))
                End If
                dttaTp.Clear()
            End If
            '
            If NTSCDec(dtrT("tm_valoremm")) <> 0 Then
                ' Commission is rescaled from the tm_valoremm base to tm_valore. For example,
                ' tm_vprovv 50 with tm_valoremm 1000 and tm_valore 400 gives 50 / 1000 * 400 = 20,
                ' passed through ArrDbl with the decimals from TrovaNdec(0).
                dtrT("tm_vprovv") = ArrDbl(NTSCDec(dtrT("tm_vprovv")) / NTSCDec(dtrT("tm_valoremm")) * NTSCDec(dtrT("tm_valore")), oCldGnpv.TrovaNdec(0))
                dtrT("tm_vprovv2") = ArrDbl(NTSCDec(dtrT("tm_vprovv2")) / NTSCDec(dtrT("tm_valoremm")) * NTSCDec(dtrT("tm_valore")), oCldGnpv.TrovaNdec(0))
            Else
                ' A zero base would mean dividing by zero, so both commission fields are set to
                ' zero instead.
                dtrT("tm_vprovv") = 0
                dtrT("tm_vprovv2") = 0
            End If
            '
            If NTSCDec(dtrT("tm_totmerce")) <> 0 Then
                ' The tm_totomag pair gets the same proportional rescaling, with tm_totmerce as
                ' the base.
                dtrT("tm_totomag") = ArrDbl(NTSCDec(dtrT("tm_totomag")) / NTSCDec(dtrT("tm_totmerce")) * NTSCDec(dtrT("tm_valore")), oCldGnpv.TrovaNdec(0))
                dtrT("tm_totomagv") = ArrDbl(NTSCDec(dtrT("tm_totomagv")) / NTSCDec(dtrT("tm_totmerce")) * NTSCDec(dtrT("tm_valore")), oCldGnpv.TrovaNdec(0))
            Else
                dtrT("tm_totomag") = 0
                dtrT("tm_totomagv") = 0
            End If
            '
            dtrT("tm_totprov") = NTSCDec(dtrT("tm_vprovv"))
            dtrT("tm_totprov2") = NTSCDec(dtrT("tm_vprovv2"))
            dtrT("tm_totdoc") = NTSCDec(dtrT("tm_valore"))
            ' The conversion reads tm_datdoc before the lines below overwrite it with tm_datcons.
            ' Moving the date assignments above this line would change the date used for the
            ' exchange.
            dtrT("tm_totdocv") = oCldGnpv.ConvImpEur(False, NTSCDec(dtrT("tm_totdoc")), NTSCInt(dtrT("tm_valuta")), NTSCDate(dtrT("tm_datdoc")), NTSCDec(dtrT("tm_cambio")))
            dtrT("tm_impprov") = NTSCDec(dtrT("tm_valore"))
            ' The payment date, document date and first due date all take the tm_datcons value.
            dtrT("tm_datapag") = dtrT("tm_datcons")
            dtrT("tm_datdoc") = dtrT("tm_datcons")
            dtrT("tm_datsca_1") = dtrT("tm_datcons")
            '
            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is true the error is rethrown as NTSException. Otherwise it
            ' is raised as a remote event and the function ends returning False, the Boolean
            ' default.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        Finally
            ' Runs on every exit, including the early return after the row is deleted.
            dttaTp.Clear()
        End Try
    End Function
    '
    Public Overridable Function Elabora_CalcolaRateIncassatoNew(ByRef dtrTm As DataRow, _
                                                lPv_conto As Integer, _
                                                dTotProv As Decimal, _
                                                dImpProv As Decimal, _
                                                ByRef nTotRate As Integer, _
                                                ByRef dttSc As DataTable) As Boolean
        '
        ' ---------------------------------------------------------------------------------------------------------
        ' -----------------------------------    ATTENZIONE    ----------------------------------------------------
        ' Questa function può essere attivata anche dall'interfaccia visuale !!!!! FARE LA TRY - CATCH !!!!!!
        ' Eventuali errori vanno lanciati senza fare il PROMPT di CONFERMA::::
        ' In pratica bisogna lanciare la GESTERROR come Throw New NTSException( GestError( ex, Me))
        ' ---------------------------------------------------------------------------------------------------------
        '
        Dim dttScadPr As New DataTable
        ' dImpBase starts at the document total and is reduced by each matching instalment. What
        ' remains is removed from the denominator of the per-instalment split.
        Dim dImpBase As Decimal = 0
        Dim bTrovata As Boolean = False
        '
        Try
            '
            dttSc.Clear()
            '
            If dttSc.Columns.Count = 0 Then
                ' The schema is built only when the caller passes a table with no columns, so a
                ' table reused across calls keeps its columns and is just emptied.
                dttSc.Columns.Add("sc_numrata", GetType(Integer))
                dttSc.Columns.Add("sc_tippaga", GetType(Integer))
                dttSc.Columns.Add("sc_datscad", GetType(Date))
                dttSc.Columns.Add("sc_provv", GetType(Decimal))
                dttSc.Columns.Add("sc_impopv", GetType(Decimal))
                dttSc.Columns.Add("sc_segno", GetType(Integer))
                dttSc.Columns.Add("sc_importo", GetType(Decimal))
                dttSc.Columns.Add("xx_maturato", GetType(Decimal))
                dttSc.Columns.Add("xx_dtmaturaz", GetType(Date))
            End If
            '
            dttSc.AcceptChanges()
            '
            '
            ' Se non trova elementi in scadenze, è possibile che sia stato caricato senza prenota mag, senza contabilizzazione
            ' o con cambiamento di data, codice pagamento ecc.. Non verrà considerato
            '
            If Not oCldGnpv.GetScadenProvvig(strDittaCorrente, lPv_conto, NTSCInt(dtrTm("tm_anno")), NTSCStr(dtrTm("tm_serie")), NTSCInt(dtrTm("tm_numdoc")), dttScadPr) Then
                ' If the instalments cannot be read, the method returns False with dttSc empty and
                ' nTotRate unchanged.
                Return False
            End If
            '
            dImpBase = NTSCDec(dtrTm("tm_totdoc"))
            '
            For i As Integer = 0 To dttScadPr.Rows.Count - 1
                '
                If NTSCDate(dtrTm("tm_datregef")) = NTSCDate(dttScadPr.Rows(i)("sc_datreg")) And NTSCInt(dtrTm("tm_numregef")) = NTSCInt(dttScadPr.Rows(i)("sc_numreg")) Then
                    '
                    bTrovata = True
                    '
                    If NTSCDec(dttScadPr.Rows(i)("sc_importo")) < 0 And dImpBase > 0 Then
                        ' A negative instalment lowers a positive base by its size, and any other
                        ' amount is subtracted. For example, a total of 1220 with one matching
                        ' instalment of 1000 leaves a base of 220.
                        dImpBase += NTSCDec(dttScadPr.Rows(i)("sc_importo"))
                    Else
                        dImpBase -= NTSCDec(dttScadPr.Rows(i)("sc_importo"))
                    End If
                    '
                Else
                    ' Instalments with a different registration date or number leave the base
                    ' untouched.
                    Continue For
                End If
                '
            Next i
            '
            '
            If Not bTrovata Then
                '
                LogWrite(oApp.Tr(Me, 130746051502069927, "ATTENZIONE: per la fattura numero |" & NTSCStr(dtrTm("tm_numdoc")) & NTSCStr(dtrTm("tm_serie")) & " - " & NTSCDate(dtrTm("tm_datdoc")).ToShortDateString & "| non sono state trovate scadenze con data/numero di registrazione uguali a quelle indicate sulla fattura. La fattura non verrà considerata in regime IVA Split Payment, anche se potrebbe esserlo"), True)
                '
                dImpBase = 0
                '
            End If
            '
            '
            If dttScadPr.Rows.Count = 0 And NTSCDec(dtrTm("tm_pagato")) = 0 Then
                '
                If NTSCStr(dtrTm("tm_tipork")) = "N" And NTSCInt(dtrTm("tm_numpar")) <> 0 Then
                    '
                    dttSc.Rows.Add(dttSc.NewRow)
                    '
                    With dttSc.Rows(dttSc.Rows.Count - 1)
                        '
                        .Item("sc_numrata") = 1
                        ' This single fallback instalment is built only when no instalments exist,
                        ' nothing is paid, tm_tipork is "N" and tm_numpar is nonzero. It carries
                        ' the negated commission amounts, the positive commission in xx_maturato
                        ' and the document date.
                        .Item("sc_tippaga") = 3
                        .Item("sc_datscad") = NTSCDate(dtrTm("tm_datdoc"))
                        .Item("sc_provv") = dTotProv * -1
                        .Item("sc_impopv") = dImpProv * -1
                        .Item("sc_segno") = 1
                        .Item("sc_importo") = NTSCDec(dtrTm("tm_totdoc"))
                        .Item("xx_maturato") = dTotProv
                        .Item("xx_dtmaturaz") = NTSCDate(dtrTm("tm_datdoc"))
                        '
                    End With
                    '
                    nTotRate = 1
                    '
                    dttSc.AcceptChanges()
                    '
                    Return True
                    '
                Else
                    '
                    LogWrite(oApp.Tr(Me, 129483014095654297, "ATTENZIONE: per il documento tipo |" & dtrTm("tm_tipork").ToString & "| con CONTO |" & lPv_conto.ToString & "|, ANNO |" & dtrTm("tm_anno").ToString & "|, SERIE |'" & NTSCStr(dtrTm("tm_serie")) & "'|, NUMERO |" & dtrTm("tm_numdoc").ToString & "| non sono state trovate scadenze. Probabilmente il documento non è stato contabilizzato. Non verranno generate le provvigioni."), True)
                    ' Any other document without instalments is logged and skipped with False,
                    ' leaving dttSc empty.
                    Return False
                    '
                End If
                '
            End If
            '
            nTotRate = dttScadPr.Rows.Count
            '
            For Each dtrScadPr As DataRow In dttScadPr.Rows
                '
                dttSc.Rows.Add(dttSc.NewRow)
                '
                With dttSc.Rows(dttSc.Rows.Count - 1)
                    '
                    .Item("sc_numrata") = NTSCInt(dtrScadPr("sc_numrata"))
                    ' dttSc gets one row per instalment read, in read order, and nTotRate equals
                    ' their count.
                    .Item("sc_tippaga") = NTSCInt(dtrScadPr("sc_tippaga"))
                    .Item("sc_datscad") = NTSCDate(dtrScadPr("sc_datsca"))
                    '
                    If NTSCInt(dtrScadPr("sc_codpaga")) = 0 And NTSCStr(dtrScadPr("sc_flsaldato")) = "S" And Not NTSCInt(dtrScadPr("tm_numregom")) = 0 Then
                        '
                        .Item("sc_provv") = 0
                        ' An instalment with no payment code, sc_flsaldato "S" and a nonzero
                        ' tm_numregom gets no commission share.
                        .Item("sc_impopv") = 0
                        '
                    Else
                        ' Each share is the commission times the instalment amount over (total
                        ' minus dImpBase minus tm_totomag). For example, a total of 1220, dImpBase
                        ' 220, tm_totomag 0, dTotProv 50 and an instalment of 500 give 50 / 1000 *
                        ' 500 = 25. dImpProv is split the same way on the next line.
                        .Item("sc_provv") = ArrDbl(dTotProv / (NTSCDec(dtrTm("tm_totdoc")) - dImpBase - NTSCDec(dtrTm("tm_totomag"))) * NTSCDec(dtrScadPr("sc_importo")), oCldGnpv.TrovaNdec(0))
                        .Item("sc_impopv") = ArrDbl(dImpProv / (NTSCDec(dtrTm("tm_totdoc")) - dImpBase - NTSCDec(dtrTm("tm_totomag"))) * NTSCDec(dtrScadPr("sc_importo")), oCldGnpv.TrovaNdec(0))
                        '
                    End If
                    '
                    .Item("sc_segno") = NTSCInt(IIf(NTSCStr(dtrScadPr("sc_insolu")) = "O", 0, 1))
                    .Item("sc_importo") = NTSCDec(dtrScadPr("sc_importo"))
                    ' Unlike the fallback row, instalments read here start with no matured amount
                    ' and a null maturation date.
                    .Item("xx_maturato") = 0
                    .Item("xx_dtmaturaz") = DBNull.Value
                    '
                End With
                '
            Next
            '
            dttSc.AcceptChanges()
            '
            Return True
            '
        Catch ex As Exception
            ' Same error handling as above. An error that is not rethrown makes the method return
            ' False, with dttSc possibly partly filled.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        Finally
            ' Only the local instalment buffer is cleared, so dttSc stays filled for the caller.
            dttScadPr.Clear()
        End Try
        '
    End Function
    '
    Public Overridable Function NomeTipoRk(strTipoRk As String) As String
        '
        Dim strNome As String = ""
        '
        Try
            '
            Select Case strTipoRk
                ' Codes not listed here, including an empty string, fall through and return an
                ' empty string.
                Case "A"
                    strNome = "'Fattura Imm. emessa'"
                Case "B"
                    strNome = "'D.D.T. emesso'"
                Case "C"
                    strNome = "'Corrispettivo emesso'"
                Case "D"
                    strNome = "'Fattura Diff. emessa'"
                Case "E"
                    strNome = "'Nota di Addebito emessa'"
                Case "F"
                    strNome = "'Ric.Fiscala Emessa'"
                Case "I"
                    strNome = "'Riemissiona Ric.Fiscale"
                Case "J"
                    strNome = "'Nota Accr. ricevuta'"
                Case "K"
                    strNome = "'Fattura Diff. ricevuta'"
                Case "L"
                    strNome = "'Fattura Imm. ricevuta'"
                Case "M"
                    strNome = "'D.D.T.ricevuto'"
                Case "N"
                    strNome = "'Nota Accr. emessa'"
                ' "£" is matched as it stands, alongside the letter codes.
                Case "£"
                    strNome = "'Nota Accr. Diff. emessa'"
                Case "P"
                    strNome = "'Fatt.Ric.Fisc.Differita'"
                Case "S"
                    strNome = "'Fatt.Ric.Fisc.Emessa'"
                Case "T"
                    strNome = "'Carico da produz.'"
                Case "U"
                    strNome = "'Scarico a produz.'"
                Case "Z"
                    strNome = "'Bolla di mov. interna'"
            End Select
            '
            Return strNome
            '
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            ' On an error that is not rethrown, the caller gets an empty string, just as for an
            ' unknown code.
            Return ""
        End Try
        '
    End Function
    '
    Public Overridable Function ElaboraIncassatoTotale(nAgente As Integer, dTotProv As Decimal, dImpProv As Decimal, strTipotass As String) As Boolean
        '
        Dim bRitorno As Boolean
        '
        Try
            '
            bRitorno = ElaboraIncassatoTotale(nAgente, dTotProv, dImpProv, strTipotass, "M")
            '
            Return bRitorno
            '
        Catch ex As Exception
            ' Forwards to the five-argument overload with "M" as the last argument. An error that
            ' is not rethrown makes this return False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
        '
    End Function
    '
End Class
