' Extends the document business class with four steps of document editing: computing header
' totals, computing payment installments, turning the current document into a new invoice-type
' document, and generating an F24 record for the withholding tax. All four work on the first row
' of the header table dttET and talk to the caller only through ThrowRemoteEvent, for messages,
' the "AggTotali.:" total refresh and an input prompt. Installment calculation reads columns that
' CalcolaTotaliFase2 writes (et_totdoc, et_pagato, et_abbuono, et_ritenut, et_altriprev,
' et_imposta_1..8), so totals must be computed first for the installments to match them. Errors
' follow one pattern: rethrown as NTSException when GestErrorCallThrow is true, otherwise sent as
' an event while the function returns False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDPABOLL
Imports SytaVan.CLELBMENU

Partial Public Class CLEPABOLL
    Inherits CLE__BASN

    ''' <summary>
    ''' Runs the document calculation on header row 0 plus the body table dttEC, then copies the
    ''' resulting totals and VAT slots back into the header row. Returns the calculation's success
    ''' flag, or False when an exception is reported as an event instead of rethrown.
    ''' </summary>
    Public Overridable Function CalcolaTotaliFase2(ByRef dttET As DataTable, ByRef oclPar As CLELBMENU.Parametri, ByRef oTestata As CLELBMENU.OutTestata, ByRef oCorpo() As CLELBMENU.OutCorpo) As Boolean
        Dim bRet As Boolean
        Dim n As Integer
        Dim strErrori As String = ""

        bRet = False
        n = 0
        Try
            ' Any error text from CalcolaDoc is shown even if it returned True; the header row is
            ' updated only when bRet is True.
            bRet = oCleComm.CalcolaDoc(strDittaCorrente, oclPar, dttET.Rows(0), Nothing, dttEC, oTestata, oCorpo, strErrori)

            If strErrori <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strErrori))
            End If

            If bRet Then
                With dttET.Rows(0)
                    .Item("et_speinc") = oTestata.dSpeinc
                    .Item("et_bolli") = oTestata.dBolli
                    .Item("et_totdoc") = oTestata.dTotdoc
                    .Item("et_abbuono") = oTestata.dAbbuono
                    .Item("et_pagato") = oTestata.dPagato
                    .Item("et_spegen") = oTestata.dEdSpegen
                    .Item("et_nonsoggiva") = oTestata.dEdNonsoggiva
                    .Item("et_nonsogg") = oTestata.dEdNonsogg
                    .Item("et_ritenut") = oTestata.dEdRitenut
                    .Item("et_compens") = oTestata.dEdCompens
                    .Item("et_totaccscal") = oTestata.dEdTotaccscal
                    .Item("et_spegen") = oTestata.dEdSpegen
                    .Item("et_totlordo") = oTestata.dTotlordo
                    .Item("et_totmerce") = oTestata.dTotMerce

                    'altri prev significa enasarco
                    .Item("et_altriprev") = ArrDbl(oTestata.dEdCompens * dPercEnasarcoDOC / 100, 2)
                End With

                ' The caller gets five values joined by "§" after the "AggTotali.:" prefix:
                ' taxable total, VAT total, withholding base, amount to pay and remainder. A
                ' receiver splitting on "§" depends on this order.
                ThrowRemoteEvent(New NTSEventArgs("AggTotali.:" + oTestata.dTotImpon.ToString + "§" + oTestata.dTotIva.ToString + "§" + oTestata.dBaseRit.ToString + "§" + oTestata.dEdTotdapagare.ToString + "§" + oTestata.dRimanenza.ToString(), ""))

                ' Kept in class fields so later steps can use the withholding and fund bases
                ' without recalculating.
                dBaseRit = oTestata.dBaseRit
                dBaseCascom = oTestata.dBaseCascom

                ' Column suffixes 1..8 map to array indices 0..7. A column is written only when
                ' its decimal value differs, so columns whose value has not changed are left
                ' untouched.
                For n = 1 To 8
                    If NTSCDec(dttET.Rows(0).Item("et_codiva_" + n.ToString)) <> NTSCDec(oTestata.nCodiva(n - 1)) Then dttET.Rows(0).Item("et_codiva_" + n.ToString) = oTestata.nCodiva(n - 1)
                    If NTSCDec(dttET.Rows(0).Item("et_imponib_" + n.ToString)) <> NTSCDec(oTestata.dImponib(n - 1)) Then dttET.Rows(0).Item("et_imponib_" + n.ToString) = oTestata.dImponib(n - 1)
                    If NTSCDec(dttET.Rows(0).Item("et_imposta_" + n.ToString)) <> NTSCDec(oTestata.dImposta(n - 1)) Then dttET.Rows(0).Item("et_imposta_" + n.ToString) = oTestata.dImposta(n - 1)
                Next

            End If

            Return bRet

        Catch ex As Exception
            ' Reset before reporting, so a failed calculation does not leave validation
            ' suppressed.
            bNonValidare = False
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function

    ''' <summary>
    ''' Fills the five installment slots (et_tippaga_n, et_datsca_n, et_impsca_n) from the payment
    ''' code on the residual amount due. Returns False when the slots cannot be filled or the stored
    ''' installments were discarded and recalculated, and True otherwise. bVisMessageSaldo0 decides
    ''' whether the zero-balance and installment-count cases show a message and fail, or pass
    ''' silently.
    ''' </summary>
    Public Overridable Function CalcolaScadenzeStandard(ByVal bVisMessageSaldo0 As Boolean) As Boolean

        Dim decTotdoc As Decimal = 0
        Dim decIva As Decimal = 0
        Dim n As Integer

        Dim nRatePrevi As Integer
        Dim strDatrif As String = ""
        Dim strErrori As String = ""

        Dim param As New CLELBMENU.ParamCalcScad()
        ' Receives from CalcolaScad the payment type of each installment, read from index 1 upward
        ' like the date and amount arrays.
        Dim dim_ctrl(60) As Integer

        Dim dttCodiciPagamento As New DataTable

        Try

            With dttET.Rows(0)

                ' VAT total is the sum of all eight tax slots written by CalcolaTotaliFase2.
                For n = 1 To 8
                    decIva = decIva + NTSCDec(dttET.Rows(0).Item("et_imposta_" + n.ToString))
                Next
                ' Residual due = total - paid - rounding discount - withholding - other
                ' contributions. For example 1220 - 200 - 0 - 200 - 0 = 820. Only exactly zero
                ' takes the clearing branch below; a negative residual still goes on to
                ' CalcolaScad.
                decTotdoc = NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_pagato")) - NTSCDec(.Item("et_abbuono"))
                decTotdoc = decTotdoc - NTSCDec(.Item("et_ritenut")) - NTSCDec(.Item("et_altriprev"))

                'controllo che ho un documeno valido da calcolare
                If decTotdoc = 0 Then

                    ' With nothing left to pay, every installment slot is emptied so no stale due
                    ' dates remain.
                    For n = 1 To 5
                        dttET.Rows(0)("et_tippaga_" + n.ToString) = 0
                        dttET.Rows(0)("et_datsca_" + n.ToString) = DBNull.Value
                        dttET.Rows(0)("et_impsca_" + n.ToString) = 0
                    Next

                    If bVisMessageSaldo0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "La modifica delle rate di scadenza è consentita solo documenti dove la rimanenza a pagare è maggiore di zero.")))
                        Return False
                    End If

                    ' Without the message flag, a zero residual counts as success.
                    Return True

                End If

                ' The reference date defaults to the document date. For a payment code whose
                ' tb_decpaga is 4, the payment date is used instead when it is filled in.
                strDatrif = NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString()

                oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", dttCodiciPagamento)

                If dttCodiciPagamento.Rows.Count > 0 Then
                    If NTSCInt(dttCodiciPagamento.Rows(0).Item("tb_decpaga")) = 4 And NTSCStr(dttET.Rows(0).Item("et_datapag")).Trim <> "" Then
                        strDatrif = NTSCDate(dttET.Rows(0).Item("et_datapag")).ToShortDateString()
                    End If
                End If

                ' Emptied here and again in Finally, so the lookup table holds no rows after the
                ' method ends on any path.
                dttCodiciPagamento.Clear()

                param.nCodpaga = NTSCInt(dttET.Rows(0).Item("et_codpaga"))

                param.strDatrif = strDatrif
                param.dTotfat = decTotdoc
                param.dTotfatval = 0
                param.dIva = decIva
                param.dIvaval = 0
                ' Collection costs and stamp duty are passed together as one expense amount.
                param.dSpese = NTSCDec(.Item("et_speinc")) + NTSCDec(.Item("et_bolli"))
                param.dSpeseval = 0

                ' For a split-payment document type, VAT is taken out of both the amount sent to
                ' CalcolaScad and decTotdoc. The later comparison with user-entered installments
                ' then uses the same net figure.
                If oCldBoll.CheckCausaleSplitPaymentFromTpbf(strDittaCorrente, NTSCInt(.Item("et_tipobf"))) Then
                    param.dTotfat -= param.dIva
                    decTotdoc -= param.dIva
                    param.dIva = 0
                End If

                ' The return value is the number of installments computed. Dates, amounts and
                ' types come back through the ByRef arrays, read from index 1 upward.
                nRatePrevi = oCleComm.CalcolaScad(strDittaCorrente, param.nCodpaga, param.strDatrif,
                param.dTotfat, param.dTotfatval, param.dIva, param.dIvaval, param.dSpese, param.dSpeseval,
                param.strDatsca, param.dImpsca, param.dImpscaval, dim_ctrl, strErrori, 0, lContoCF)

                If strErrori <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrori))
                End If

                ' Only slots 1..5 exist. With the message flag, a count outside 1..5 clears them
                ' and fails. Without it, execution continues, so a count of 0 leaves the slots
                ' empty and a count above 5 fills only the first five.
                If nRatePrevi < 1 Or nRatePrevi > 5 Then

                    If bVisMessageSaldo0 Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "E' possibile modificare pagamenti con al massimo 8 rate.")))

                        For n = 1 To 5
                            dttET.Rows(0)("et_tippaga_" + n.ToString) = 0
                            dttET.Rows(0)("et_datsca_" + n.ToString) = DBNull.Value
                            dttET.Rows(0)("et_impsca_" + n.ToString) = 0
                        Next

                        Return False
                    End If

                End If

                ' When the installments were unlocked for manual editing, they are kept as long as
                ' they still add up to the residual due.
                If bModifCastScad = True Then


                    ' The five stored amounts are summed and rounded to the decimals given by
                    ' TrovaNdec(0) before comparing. For example, slots 400 + 420 against a
                    ' residual of 820 match, and the stored installments are kept with a return of
                    ' True.
                    If decTotdoc <> ArrDbl(NTSCDec(.Item("et_impsca_1")) + NTSCDec(.Item("et_impsca_2")) + NTSCDec(.Item("et_impsca_3")) + NTSCDec(.Item("et_impsca_4")) + NTSCDec(.Item("et_impsca_5")), oCldBoll.TrovaNdec(0)) Then

                        'se ho entrato imposto delle rate e poi ho cambiato i totali disabilito lo sblocco delle scadenze per questo documento perche sono sicuramente da ricalcolare            
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "L'importo precedentemente ripartito sulle rate di scadenza è modificato pertanto le rate verranno ricalcolate.")))
                        ' Dropping the unlock flag means later calls take the automatic branch
                        ' until it is set again.
                        bModifCastScad = False

                        'azzero i valori delle rate
                        For n = 1 To 5
                            dttET.Rows(0)("et_tippaga_" + n.ToString) = 0
                            dttET.Rows(0)("et_datsca_" + n.ToString) = DBNull.Value
                            dttET.Rows(0)("et_impsca_" + n.ToString) = 0
                        Next

                        'copio i valori delle rate
                        For n = 1 To nRatePrevi
                            ' Slots are filled in the order returned. The Exit For at 5 keeps
                            ' extra installments from overflowing the five columns.
                            dttET.Rows(0)("et_tippaga_" + n.ToString) = dim_ctrl(n)
                            dttET.Rows(0)("et_datsca_" + n.ToString) = param.strDatsca(n)
                            dttET.Rows(0)("et_impsca_" + n.ToString) = param.dImpsca(n)

                            If n = 5 Then
                                Exit For
                            End If
                        Next

                        ' False here tells the caller the user's installments were replaced, even
                        ' though the slots now hold valid values.
                        Return False

                    End If

                Else

                    'azzero i valori delle rate
                    For n = 1 To 5
                        ' Automatic mode always discards the current slots and rewrites them from
                        ' the calculation.
                        dttET.Rows(0)("et_tippaga_" + n.ToString) = 0
                        dttET.Rows(0)("et_datsca_" + n.ToString) = DBNull.Value
                        dttET.Rows(0)("et_impsca_" + n.ToString) = 0
                    Next

                    'copio i valori delle rate
                    For n = 1 To nRatePrevi
                        dttET.Rows(0)("et_tippaga_" + n.ToString) = dim_ctrl(n)
                        dttET.Rows(0)("et_datsca_" + n.ToString) = param.strDatsca(n)
                        dttET.Rows(0)("et_impsca_" + n.ToString) = param.dImpsca(n)

                        If n = 5 Then
                            Exit For
                        End If
                    Next

                End If

            End With

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))

        Finally
            ' Runs on success, early return and exception alike.
            dttCodiciPagamento.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Turns the loaded document into a new one with the given type, year, series and number. It
    ''' keeps a back-reference to the source document in the et_*fat columns and points the linked
    ''' LINKPAR rows at the new identity. Returns False if the number is not positive or a document
    ''' with that identity already exists.
    ''' </summary>
    Public Overridable Function FatturaDaNotula(ByVal strNewTipork As String, ByVal nNewAnno As Integer, ByVal strNewSerie As String, ByVal lNewNumord As Integer) As Boolean

        Dim strTipodocNew As String = ""
        Dim dttTMP As New DataTable
        Dim strTmpBack As String = ""
        Dim nAnnoBack As Integer = 0
        Dim strSerieBack As String = ""
        Dim lNumeroBack As Integer = 0

        Try

            If lNewNumord <= 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Il numero per il nuovo documento deve essere maggiore di 0")))
                Return False
            End If

            'se esiste già un documento con le stesse caratteristiche restituisco errore
            If oCldBoll.EsisteDoc(strDittaCorrente, strNewTipork, nNewAnno, strNewSerie, lNewNumord, dttTMP) Then
                ' dttTMP is filled by EsisteDoc, and its first row supplies the type of the
                ' clashing document for the message.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Esiste già un documento di tipo |'" & DescrTipork(dttTMP.Rows(0).Item("tm_tipork").ToString) & "'| con le stesse caratteristiche di quello che si desidera creare.")))
                Return False
            End If

            ' bInDuplicadoc is raised before renumbering and lowered again both at the end and in
            ' Finally, so an exception cannot leave it set.
            bNew = True
            bHasChangesET = True

            bInDuplicadoc = True

            ' The source identity is read before CambiaNumdoc, because afterwards the et_tipork,
            ' et_anno, et_serie and et_numdoc columns are read as the new document's identity.
            strTmpBack = dttET.Rows(0).Item("et_tipork").ToString
            nAnnoBack = NTSCInt(dttET.Rows(0).Item("et_anno"))
            strSerieBack = dttET.Rows(0).Item("et_serie").ToString
            lNumeroBack = NTSCInt(dttET.Rows(0).Item("et_numdoc"))

            CambiaNumdoc(dsShared, strNewTipork, lNewNumord, strNewSerie, nNewAnno, False)

            dttET.Rows(0).Item("et_flfatt") = "S"
            ' Must run before et_datdoc is overwritten below, so the back-reference keeps the
            ' source document's date.
            dttET.Rows(0).Item("et_datfat") = dttET.Rows(0).Item("et_datdoc")
            dttET.Rows(0).Item("et_tiporkfat") = strTmpBack
            dttET.Rows(0).Item("et_annfat") = nAnnoBack
            dttET.Rows(0).Item("et_alffat") = strSerieBack
            dttET.Rows(0).Item("et_numfat") = lNumeroBack

            'azzero le informazioni del documento contabile collegato
            dttET.Rows(0).Item("et_datregef") = DBNull.Value
            ' The new document starts with no accounting registration, VAT register, protocol or
            ' posting flag.
            dttET.Rows(0).Item("et_numregef") = 0
            dttET.Rows(0).Item("et_nregiva") = 0
            dttET.Rows(0).Item("et_numprot") = 0
            dttET.Rows(0).Item("et_rtprogr") = 0
            dttET.Rows(0).Item("et_flcont") = "N"

            ' Today's date is the default. When bRiproponiDataDoc is set, dtDataNewDoc overrides
            ' it.
            dttET.Rows(0)("et_datdoc") = NTSCDate(Date.Now.ToShortDateString)
            If bRiproponiDataDoc Then
                dttET.Rows(0)("et_datdoc") = dtDataNewDoc
            End If

            'imposto l'et_tipork nella tabella di link
            For Each blrLINKPAR As DataRow In dsShared.Tables("LINKPAR").Rows
                ' Only link rows with a nonzero ma_rigaap are repointed. Each one gets the new
                ' document's identity, and its ma_rigaf line number is copied from ma_rigaap.
                If NTSCInt(blrLINKPAR.Item("ma_rigaap")) <> 0 Then
                    blrLINKPAR.Item("ma_tiporkf") = dttET.Rows(0).Item("et_tipork").ToString
                    blrLINKPAR.Item("ma_annof") = NTSCInt(dttET.Rows(0).Item("et_anno"))
                    blrLINKPAR.Item("ma_serief") = dttET.Rows(0).Item("et_serie").ToString
                    blrLINKPAR.Item("ma_numdocf") = NTSCInt(dttET.Rows(0).Item("et_numdoc"))
                    blrLINKPAR.Item("ma_rigaf") = blrLINKPAR.Item("ma_rigaap")
                End If
            Next

            ' Commits the renumbered data as the baseline of dsShared. The flag is cleared because
            ' it is recomputed just below.
            dsShared.AcceptChanges()
            bProgrCambiato = False

            strTipodocNew = strNewTipork

            ' Maps the document type to the numbering series key: types 1, 6, 2 and 4 share P1,
            ' type 3 uses P2, type 5 uses P3, and any other type is used as it is.
            Select Case strNewTipork
                Case "1", "6", "2", "4"
                    strTipodocNew = "P1"
                Case "3"
                    strTipodocNew = "P2"
                Case "5"
                    strTipodocNew = "P3"
            End Select

            ' bProgrCambiato records whether the chosen number differs from the value LegNuma
            ' returns for that series and year.
            If lNewNumord <> LegNuma(strTipodocNew, strNewSerie, nNewAnno) Then
                bProgrCambiato = True
            Else
                bProgrCambiato = False
            End If

            'azzero il flag che mi permette di capire che sto duplicando un documento
            bInDuplicadoc = False

            dsShared.AcceptChanges()

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        Finally
            bInDuplicadoc = False
        End Try


    End Function


    ''' <summary>
    ''' Writes an F24 record for the withholding tax of a type 1 or type 5 document through
    ''' oCldBoll.GeneraF24, and stores its parameter string in strParamCallF24. A zero progressive,
    ''' another document type, or a missing 16384 bit in the company's extended module mask all end
    ''' with True and no record written.
    ''' </summary>
    Public Overridable Function GeneraF24(ByVal lProgF24 As Integer) As Boolean

        Dim strDataVers As String = ""
        Dim strDenom As String = ""
        Dim strCodTributo As String = ""
        Dim oEventArgs As NTSEventArgs = Nothing
        Dim dttTrib As New DataTable
        Dim nAnnoPerFisc As Integer = 0
        Dim nMesePerFisc As Integer = 0
        Dim lProgImodModello1 As Integer = 0

        Try

            If lProgF24 = 0 Then
                Return True
            End If

            If dttET.Rows(0).Item("et_tipork").ToString <> "1" And dttET.Rows(0).Item("et_tipork").ToString <> "5" Then
                Return True
            End If

            If (ModuliExtDittaDitt(strDittaCorrente) And 16384) = 0 Then
                Return True
            End If

            ' The payment date is the 16th day after month end. For example, a document dated the
            ' 10th of a 30-day month gives month end on the 30th, then the 16th of the following
            ' month.
            strDataVers = FineMese(NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString)
            strDataVers = DateAdd("d", 16, NTSCDate(strDataVers)).ToShortDateString

            strDenom = oApp.Tr(Me, 0, "Ns. Fattura n. ")
            If dttET.Rows(0).Item("et_tipork").ToString = "5" Then
                strDenom = oApp.Tr(Me, 0, "Ns. Corrispettivo n .")
            End If
            strDenom = strDenom + dttET.Rows(0).Item("et_numdoc").ToString
            ' The series is appended after "/" unless it is a single space.
            If dttET.Rows(0).Item("et_serie").ToString <> " " Then strDenom = strDenom + "/" + dttET.Rows(0).Item("et_serie").ToString
            strDenom = strDenom + oApp.Tr(Me, 0, " del ") + NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString

            ' The last code used is reloaded from the "DittaCodTrib" setting, with "1040" as the
            ' default.
            strCodTributo = oCldBoll.GetSettingBus("BSPABOLL", "RECENT", ".", "DittaCodTrib", "1040", "", "1040")

checkCodTrib:
            ' Re-entry point: the prompt is shown again, prefilled with the last code entered,
            ' until the lookup finds a row or the user leaves it empty.
            If strCodTributo = "" Then strCodTributo = "1040"

            ' The INPUTBOX event sends InputValue as the default answer, and the caller's reply
            ' comes back in RetValue.
            oEventArgs = New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 0, "Indicare il codice tributo da riportare sull'F24 per il versamento della ritenuta di ") & NTSCDec(dttET.Rows(0).Item("et_ritenut")).ToString(oApp.FormatImporti))
            oEventArgs.InputValue = strCodTributo
            ThrowRemoteEvent(oEventArgs)
            strCodTributo = Trim(oEventArgs.RetValue)

            If strCodTributo = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice tributo non impostato (oppure elaborazione annullata): l'F24 non verrà generato")))
                Return False
            End If

            ' A failed lookup ends without a message here; a lookup that succeeds but returns no
            ' rows is treated as an invalid code.
            If oCldBoll.GetTabTribF24(strCodTributo, dttTrib) = False Then
                Return False
            End If

            If dttTrib.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice tributo non corretto o non utilizzabile nella sezione ERARIO dell'F24")))
                dttTrib.Clear()
                GoTo checkCodTrib
            End If

            dttTrib.Clear()

            ' Only a code that passed the lookup is saved as the next default.
            oCldBoll.SaveSettingBus("BSPABOLL", "RECENT", ".", "DittaCodTrib", strCodTributo, " ", ".S.", ".N.", ".N.")

            ' The fiscal period is the year and month of the payment date, not of the document
            ' date.
            nAnnoPerFisc = NTSCDate(strDataVers).Year
            nMesePerFisc = NTSCDate(strDataVers).Month

            If Not oCldBoll.GeneraF24(strDittaCorrente, dttET.Rows(0), nAnnoPerFisc, nMesePerFisc, lProgF24, strDataVers, strCodTributo, lProgImodModello1, strDenom) Then
                Return False
            End If

            ' Year, two-digit month, four-digit model progressive, then "1". For example month 4
            ' with progressive 37 gives the year followed by "0400371".
            Me.strParamCallF24 = nAnnoPerFisc & nMesePerFisc.ToString("00") & lProgImodModello1.ToString("0000") & "1"

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        Finally
            dttTrib.Clear()
        End Try

    End Function

End Class
