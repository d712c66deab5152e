' Works on a document held as one header row (dttET row 0) and detail lines (dttEC). It resets and
' recomputes payment installments, spreads a new document total across the taxable lines, builds
' print queries, and imports an advance-payment invoice as a negative line. Database lookups go
' through oCldBoll. After lines are changed, CalcolaTotali is called so that the header totals
' reflect the edits. In each catch block, GestErrorCallThrow decides whether the error is rethrown
' as an NTSException or only reported through a remote event.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLDPABOLL
Imports SytaVan.CLEPABOLL.enumErroreNota
Imports System.Data.OleDb

Partial Public Class CLEPABOLL
	Inherits CLE__BASN

    'Apre le scadenze
    Public Overridable Function ApriScadenze() As Boolean
        Dim nVal As Integer
        Dim dttTipoBollaFattura As New DataTable

        Try
            ' A document without a payment code cannot have installments, so the five installment
            ' slots are wiped before the method refuses.
            If NTSCInt(dttET.Rows(0).Item("et_codpaga")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669122852656250, "Inserire il codice pagamento prima di modificare le rate delle scadenze.")))

                ' The installment slots are columns with suffixes _1 to _5. For each slot the type
                ' and amount are set to 0 and the due date to DBNull.
                For nVal = 1 To 5
                    dttET.Rows(0).Item("et_tippaga_" & nVal.ToString) = 0
                    dttET.Rows(0).Item("et_datsca_" & nVal.ToString) = System.DBNull.Value
                    dttET.Rows(0).Item("et_impsca_" & nVal.ToString) = 0
                Next

                Return False
            End If

            'Controllo
            With oCldBoll
                ' Looks up the document type code in table TABTPBF for the current company,
                ' filling dttTipoBollaFattura. An empty result means the code is not valid.
                .ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", "", dttTipoBollaFattura, "", "", "")
                If dttTipoBollaFattura.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669125857031250, "Il codice Tipo Bolla/Fattura inserito non è valido.")))
                    For nVal = 1 To 5
                        dttET.Rows(0).Item("et_tippaga_" & nVal.ToString) = 0
                        dttET.Rows(0).Item("et_datsca_" & nVal.ToString) = System.DBNull.Value
                        dttET.Rows(0).Item("et_impsca_" & nVal.ToString) = 0
                    Next
                    Return False
                End If
            End With

            ' Once both checks pass, the method returns whatever CalcolaScadenzeStandard(True)
            ' returns.
            If Not CalcolaScadenzeStandard(True) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' When the error is reported rather than rethrown, execution falls out of the
            ' function, so it returns the default value False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            ' The lookup table is cleared on every exit path, including the early returns.
            dttTipoBollaFattura.Clear()
        End Try
    End Function

    'Passando il nuovo TOTDOC, rettifica il prezzo dell'ultima riga avente codice IVA e contropartita
    'maggiori di zero
    Public Overridable Function RettificaTotdoc(ByVal dNewTotDoc As Decimal) As Boolean
        Dim dDiff As Decimal = 0
        Dim dImpLordo As Decimal = 0
        Dim dImpLordoTot As Decimal = 0
        Dim dttTmp As New DataTable
        Dim clsGroupBy As New CLEGROUPBY
        Dim i As Integer = 0
        Dim bRigaEsistente As Boolean = False
        Dim dRetPrezzo As Decimal = 0
        Dim dImportoCalcolato As Decimal = 0
        Dim aryRowTest() As DataRow = Nothing
        Dim rowTest As DataRow

        Try
            'Calcola la differenza : la differenza iniziale è totaledocumento presente -nuovo totale
            dDiff = NTSCDec(dttET.Rows(0).Item("et_totdoc")) - dNewTotDoc
            dImpLordoTot = 0
            bRigaEsistente = False

            'Totalizza le righe di iva che possono essere modificate (hanno cod.iva ! 0 e contropartita)
            If Not clsGroupBy.NTSGroupBy(dttEC, dttTmp, "Sum(ec_valore) AS TotValori, ec_codiva", "ec_codiva > 0 AND ec_controp > 0 AND ec_stasino = 'S'", "ec_codiva") Then
                Return False
            End If

            For i = 0 To dttTmp.Rows.Count - 1
                ' The gross total is each VAT group's net sum plus the VAT that CalcolaIva
                ' computes for it. This total is the base for splitting dDiff in proportion.
                dImpLordoTot = dImpLordoTot + (NTSCDec(dttTmp.Rows(i).Item("totvalori")) + oCldBoll.CalcolaIva(NTSCDec(dttTmp.Rows(i).Item("totvalori")), NTSCInt(dttTmp.Rows(i).Item("ec_codiva")), 2))
                bRigaEsistente = True
            Next

            dttTmp.Clear()

            ' No eligible group was found, so there is nothing to adjust.
            If Not bRigaEsistente Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687270845312500, "Non esistono righe su cui poter rettificare i prezzi (cioè con codice IVA e contropartita maggiori di zero).")))
                Return False
            End If

            ' A zero gross total would make the proportional split below divide by zero.
            If dImpLordoTot = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687271178750000, "Non esistono elementi per rettificare i prezzi in quanto nessuna riga è valorizzata.")))
                Return False
            End If

            'Seleziona le righe con contropartita e con codice iva valido
            aryRowTest = dttEC.Select("ec_codiva > 0 AND ec_controp > 0 AND ec_stasino = 'S'")

            ' Each eligible line absorbs a share of dDiff in proportion to its gross amount.
            ' Example: gross amounts 100 and 20 (total 120) with dDiff 12 give shares of 10 and 2.
            ' Each share then has its VAT removed before it becomes a price change.
            For i = 0 To aryRowTest.Length - 1
                rowTest = aryRowTest(i)
                With rowTest
                    dRetPrezzo = 0

                    If dImpLordoTot <> 0 Then
                        dImpLordo = NTSCDec(.Item("ec_valore")) + oCldBoll.CalcolaIva(NTSCDec(.Item("ec_valore")), NTSCInt(.Item("ec_codiva")), 2)
                        dImportoCalcolato = (dDiff * dImpLordo) / dImpLordoTot

                        dretPrezzo = RettificaTotdoc_ScorporaImponibile(dImportoCalcolato, NTSCInt(.Item("ec_codiva")))

                        If NTSCDec(.Item("ec_quant")) <> 0 AndAlso NTSCDec(.Item("ec_scont1")) <> 100 AndAlso NTSCDec(.Item("ec_scont2")) <> 100 AndAlso NTSCDec(.Item("ec_scont3")) <> 100 Then
                            ' Converts the net correction into a unit-price correction by undoing
                            ' the quantity and the three cascaded discounts. Example: 5.00 net,
                            ' qty 2, scont1 10 gives 5 / 2 / 0.9 = 2.777778. Lines with zero
                            ' quantity or a full (100) discount are left unchanged.
                            dRetPrezzo = ArrDbl(dRetPrezzo / NTSCDec(.Item("ec_quant")) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100), 6)
                        Else
                            dRetPrezzo = 0
                        End If

                    End If

                    If dRetPrezzo <> 0 Then
                        ' The correction is subtracted from the unit price, rounded to the
                        ' decimals returned by TrovaNdecSuPrzUn(0). AcceptChanges then commits the
                        ' edit on that row.
                        .Item("ec_prezzo") = ArrDbl(NTSCDec(.Item("ec_prezzo")) - dRetPrezzo, oCldBoll.TrovaNdecSuPrzUn(0))
                        .AcceptChanges()
                    End If
                End With
            Next

            'rinfresco i totali
            CalcolaTotali()

            'Differenza tra totale rettificabile e di inizio documento e quello proposto
            dDiff = NTSCDec(dttET.Rows(0).Item("et_totdoc")) - dNewTotDoc

            ' Rounding the unit prices can leave a small residue. Once the totals are
            ' recalculated, any remaining difference is handled in a second pass.
            If dDiff = 0 Then
                Return True
            End If

            'qui uso la riga con ec_valore maggiore
            aryRowTest = dttEC.Select("ec_codiva > 0 AND ec_controp >0 AND ec_stasino= 'S'", "ec_valore DESC")

            ' The whole residue goes to the eligible line with the largest ec_valore. It passes
            ' through the same VAT removal and unit-price conversion, including the skip for zero
            ' quantity or a 100 discount.
            If aryRowTest.Length > 0 Then
                With aryRowTest(0)
                    dRetPrezzo = RettificaTotdoc_ScorporaImponibile(dDiff, NTSCInt(.Item("ec_codiva")))
                    If NTSCDec(.Item("ec_quant")) <> 0 AndAlso NTSCDec(.Item("ec_scont1")) <> 100 AndAlso NTSCDec(.Item("ec_scont2")) <> 100 AndAlso NTSCDec(.Item("ec_scont3")) <> 100 Then
                        dRetPrezzo = ArrDbl(dRetPrezzo / NTSCDec(.Item("ec_quant")) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100), 6)
                    Else
                        dRetPrezzo = 0
                    End If
                    If dRetPrezzo <> 0 Then
                        .Item("ec_prezzo") = ArrDbl(NTSCDec(.Item("ec_prezzo")) - dRetPrezzo, oCldBoll.TrovaNdecSuPrzUn(0))
                        .AcceptChanges()
                    End If
                End With
            End If

            'rinfresco i totali
            CalcolaTotali()
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Turns an amount that includes VAT into its taxable part: amount * 100 / (100 + rate).
    ''' Example: 12.20 at rate 22 gives 10.00. With a zero rate the amount is returned unchanged.
    ''' </summary>
    Public Overridable Function RettificaTotdoc_ScorporaImponibile(ByVal dIvaInclusa As Decimal, ByVal nCodiceIva As Integer) As Decimal
        Dim dAliquota As Decimal

        dAliquota = oCldBoll.AliquotaIva(nCodiceIva)

        If dAliquota = 0 Then
            Return dIvaInclusa
        Else
            Return (dIvaInclusa * 100) / (100 + dAliquota)
        End If
    End Function

    Public Overridable Function GetQueryStampaPdf() As String

        Try
            ' The document key (type, year, series, number) is read from the header row, and the
            ' query text is built by oCldBoll.
            Return oCldBoll.GetQueryStampaPdf(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, _
                            NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, _
                            NTSCInt(dttET.Rows(0).Item("et_numdoc").ToString))
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' When the error is reported rather than rethrown, the caller gets an empty query
            ' string.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Unlike the PDF variant, the caller passes the document key explicitly instead of it being
    ''' read from the header row.
    ''' </summary>
    Public Overridable Function GetQueryStampaWord(ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String
        Dim strQuery As String = ""
        Dim strKeyValue As Object = Nothing
        Try
            Return oCldBoll.GetQueryStampaWord(strDittaCorrente, strTipoDoc, nAnno, strSerie, lNumdoc)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function


    Public Overridable Function GetWhereHltmAcconti() As String
        Try
            ' The customer account and the document date are passed to oCldBoll. The date is
            ' formatted as a short date string in the current culture.
            Return oCldBoll.GetWhereHltmAcconti(NTSCInt(dttET.Rows(0).Item("et_conto")), NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

    Public Overridable Function ImportaAcconti(ByRef dttAcconti As DataTable) As Boolean
        'Importa dati dal documento di acconto

        Dim strDescr As String = ""
        Dim lInStr As Integer = 0
        Dim strSeconda As String = ""
        Dim dttTmp As New DataTable
        Dim strMsg As String = ""
        Dim eLocalEvent As NTSEventArgs = Nothing
        Dim dResiduo As Decimal
        Dim dData As Date
        Dim dttContro As New DataTable
        Dim bInsRow As Boolean = False
        Dim nImp As Decimal
        Dim nNumDoc As Integer = 0
        Dim strSerie As String = ""

        Try
            ' An empty selection counts as success and leaves the document untouched.
            If dttAcconti.Rows.Count = 0 Then Return True
            With dttAcconti.Rows(0)
                'Residuo ancora da utilizzare dell'acconto
                dResiduo = NTSCDec(.Item("xx_accresiduo"))

                strSerie = .Item("tm_serie").ToString
                nNumDoc = NTSCInt(.Item("tm_numdoc"))
                dData = NTSCDate(.Item("tm_datdoc"))

                ' The series is included only when it is not blank. Example: number 15, series A
                ' gives "Rif. fatt. acc. 15/A del" followed by the date.
                If strSerie.Trim = "" Then
                    strDescr = "Rif. fatt. acc. " & nNumDoc & " del " & dData.ToShortDateString
                Else
                    strDescr = "Rif. fatt. acc. " & nNumDoc & "/" & strSerie & " del " & dData.ToShortDateString
                End If
                'Se troppo lunga fare in modo che possa entrare nella descrizione 1
                If Len(strDescr) > 40 Then
                    ' When the description exceeds 40 characters, it is cut just before " del ", "
                    ' del " is appended, and the date is kept in strSeconda instead.
                    lInStr = InStr(1, strDescr, " del ")
                    strDescr = Mid(strDescr, 1, lInStr) & " del "
                    strSeconda = dData.ToShortDateString
                Else
                    strSeconda = ""
                End If

                'Controllo che questa voce non sia già stata inserita
                If dttEC.Select _
                ("ec_actipo = " & CStrSQL(.Item("tm_tipork")) & " AND " & _
                "ec_acanno = " & .Item("tm_anno").ToString & " AND " & _
                "ec_acserie = " & CStrSQL(.Item("tm_serie")) & " AND " & _
                "ec_acnum = " & .Item("tm_numdoc").ToString).Length > 0 Then

                    ' A line already carrying this advance's type, year, series and number means
                    ' it was imported before, so a second import is refused.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129718906253757276, _
                         "Documento di acconto già inserito.")))
                    Return False
                End If

            End With


            'Chiede se considerare il residuo o solo la parte occorrente
            CalcolaTotali()
            strMsg = oApp.Tr(Me, 128704595122656250, _
                "Considerare, del documento di acconto selezionato, solo la parte occorrente per chiudere questo documento?")
            With dttET.Rows(0)
                ' The amount still needed to close the document is et_compens plus et_totaccscal,
                ' rounded. If it is nonzero and smaller than the advance's residual, the user can
                ' choose to use only that amount. Example: residual 500 and needed 300, answered
                ' YES, imports 300.
                If ArrDbl(NTSCDec(.Item("et_compens")) + NTSCDec(.Item("et_totaccscal")), oCldBoll.TrovaNdec(0)) <> 0 Then
                    If ArrDbl(NTSCDec(.Item("et_compens")) + NTSCDec(.Item("et_totaccscal")), oCldBoll.TrovaNdec(0)) < dResiduo Then
                        eLocalEvent = New NTSEventArgs("MSG_YESNO", strMsg)
                        ThrowRemoteEvent(eLocalEvent)
                        If eLocalEvent.RetValue = "YES" Then
                            dResiduo = ArrDbl(NTSCDec(.Item("et_compens")) + NTSCDec(.Item("et_totaccscal")), oCldBoll.TrovaNdec(0))
                        End If
                    End If
                End If
            End With
            nImp = dResiduo
            'Verificare che la riga d'acconto abbia c.c
            If Not oCldBoll.GetContropAccontiPrimaRiga(strDittaCorrente, dttAcconti.Rows(0)("tm_tipork").ToString, NTSCInt(dttAcconti.Rows(0)("tm_anno")), _
                                                        dttAcconti.Rows(0)("tm_serie").ToString, NTSCInt(dttAcconti.Rows(0)("tm_numdoc")), dttContro) Then
                Return False
            End If

            ' GetContropAccontiPrimaRiga returned no row for the advance document, which the
            ' message treats as the document having been deleted.
            If dttContro.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129718912521716290, _
                "Il documento d'acconto selezionato è stato eliminato. Impossibile continuare.")))
                Return False
            End If

            'Inseriamo la riga
            dttEC.Rows.Add(dttEC.NewRow)
            ' Set right after the row is added, so the catch block knows a partly filled row must
            ' be removed.
            bInsRow = True

            With dttEC.Rows(dttEC.Rows.Count - 1)
                .Item("codditt") = "."
                .Item("codditt") = strDittaCorrente
                .Item("ec_codvpar") = strCodvparsa
                .Item("ec_descr") = strDescr
                ' The advance enters as a negative amount. For input type P it goes into the price
                ' with quantity 1. For V, Q and X it goes into the value, with quantity 0 for V
                ' and 1 otherwise. Any other type leaves these three columns as they were.
                Select Case NTSCStr(.Item("ec_tipoinp"))
                    Case "V"
                        .Item("ec_quant") = 0
                        .Item("ec_prezzo") = 0
                        .Item("ec_valore") = (nImp * -1)
                    Case "Q"
                        .Item("ec_quant") = 1
                        .Item("ec_prezzo") = 0
                        .Item("ec_valore") = (nImp * -1)
                    Case "P"
                        .Item("ec_quant") = 1
                        .Item("ec_prezzo") = (nImp * -1)
                        .Item("ec_valore") = 0
                    Case "X"
                        .Item("ec_quant") = 1
                        .Item("ec_prezzo") = 0
                        .Item("ec_valore") = (nImp * -1)
                End Select
                .Item("ec_scont1") = 0
                .Item("ec_scont2") = 0
                .Item("ec_scont3") = 0
                ' The VAT code comes from the advance header. The contra account, analytic and
                ' accrual-date fields come from the row returned for the advance's first line.
                .Item("ec_codiva") = NTSCInt(dttAcconti.Rows(0)("tm_codiva_1"))
                .Item("ec_controp") = dttContro.Rows(0)("mm_controp")
                .Item("ec_codcfam") = dttContro.Rows(0)("mm_codcfam")
                .Item("ec_commeca") = dttContro.Rows(0)("mm_commeca")
                .Item("ec_subcommeca") = dttContro.Rows(0)("mm_subcommeca")
                .Item("ec_codcena") = dttContro.Rows(0)("mm_codcena")
                ' These back-references to the advance document are the same fields the duplicate
                ' check above searches on.
                .Item("ec_actipo") = dttAcconti.Rows(0)("tm_tipork")
                .Item("ec_acanno") = dttAcconti.Rows(0)("tm_anno")
                .Item("ec_acserie") = dttAcconti.Rows(0)("tm_serie")
                .Item("ec_acnum") = dttAcconti.Rows(0)("tm_numdoc")
                .Item("ec_datini") = dttContro.Rows(0)("mm_datini")
                .Item("ec_datfin") = dttContro.Rows(0)("mm_datfin")
                .Item("ec_contropac") = dttContro.Rows(0)("mm_contropac")
                .Item("ec_contoconac") = dttContro.Rows(0)("mm_contoconac")

            End With

            ' bInIncollaRiga is raised only around RecordSalva and is lowered again on every path,
            ' with the Finally block as a backstop.
            bInIncollaRiga = True
            If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                bInIncollaRiga = False
                ' A failed save removes the new line, so the document is left as it was before the
                ' import.
                dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                Return False
            Else
                bInIncollaRiga = False
                CalcolaTotali()
                Return True
            End If

        Catch ex As Exception
            ' An exception after the row was added also removes that row before the error is
            ' handled.
            If bInsRow = True Then dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            bInIncollaRiga = False
            ' dttAcconti is passed ByRef and is cleared for the caller whatever the outcome,
            ' together with the contra account table.
            dttAcconti.Clear()
            dttContro.Clear()
        End Try
    End Function

End Class
