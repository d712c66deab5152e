' Computes the deferred VAT (IVA ad esigibilità differita) realised by collections and payments in
' a period, and writes it to the TTINCSOSP work table through oCldLiqi. CalcolaTotivincs reads
' collection movements and classifies each by the register type of its invoice. It adds the cashed
' VAT to dTotivincs (sales) or dTotivincsacq (purchases), inserts TTINCSOSP rows for the invoice's
' VAT lines, then reads them back to update or insert LIQIVA and, when bRegriep is set, REGRIEP.
' CalcolaTotivincsNew logs anomalies, rebuilds proportional Moviva rows for each payment and
' copies the period's Moviva rows into TTINCSOSP. Both methods number their inserts from the
' shared counter lProgTtincsosp, incrementing it once per row.
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLD__BASE
Imports SytaVan.CLE__BASN

Partial Public Class CLECGLIQI
    Inherits CLE__BASN

    '------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------
    Public Overridable Sub CalcolaTotivincs()
        ' For each collection in the stredDatregini–stredDatregfin range, decides whether the
        ' invoice was cashed in full (difference from the document total under the Arrdatiiva
        ' tolerance), over-cashed, or partially cashed. Full and over-cashed collections take the
        ' whole invoice VAT, while partial ones take VAT scaled by collected/total. The resulting
        ' totals are then folded into dTotIvadov and dTotivaded.
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim impoimponib As Decimal
        Dim impImpon As Decimal
        Dim Impott As Decimal
        Dim Impdoc As Decimal
        Dim Arrdatiiva As Decimal
        Dim StrMessage As String
        Dim StrMessage1 As String
        Dim dtMovpartite As DataTable
        Dim dtRegistratip As DataTable
        Dim dtDatiPrinot As DataTable
        Dim dtDatiRitenut As DataTable
        Dim bOk As Boolean
        Dim nRitenutsospe As Decimal
        Dim strMessErr As String

        i = 0
        j = 0
        k = 0
        impoimponib = 0
        impImpon = 0
        Impdoc = 0
        Impott = 0
        Arrdatiiva = 0
        nRitenutsospe = 0

        StrMessage = ""
        StrMessage1 = ""
        strMessErr = ""
        dtRegistratip = New DataTable
        dtMovpartite = New DataTable
        dtDatiPrinot = New DataTable
        dtDatiRitenut = New DataTable
        Try
            ' TTINCSOSP progressive numbers continue from the sum of both counters; each insert
            ' below pre-increments, so the first row written here gets that sum plus one.
            lProgTtincsosp = lProgTtincsosp + lProgTtincsospIvaCassa
            'prendo tutte le registrazioni di incasso su clienti, nelle registrazioni di rettifica non fare considerazione
            ' di iva su ' esigibilità differita quindi che il conto non sia uguale a quello di prima nota
            bOk = oCldLiqi.GetDATIFromPrinotQ5(strDitta, strPnint, stredDatregini, stredDatregfin, dtMovpartite)

            ' Exit Sub inside Try still runs the Finally block, so the tables are released on this
            ' path too.
            If Not bOk Then
                Exit Sub
            End If
            ' Assigned whenever the collection query succeeds, before the loop and whatever rows
            ' it holds.
            strNoGenRegErario = oApp.Tr(Me, 130410030690341247, "ATTENZIONE: presenza di iva ad esigibilità differita vecchio metodo: non verrà eseguita la registrazione di rilevazione dell'Erario c/to IVA")
            'loop per tutti i dati
            i = 0
            ' One pass per collection movement; dtRegistratip and dtDatiPrinot are refilled for
            ' each movement, and only row 0 of dtDatiPrinot is read.
            For i = 0 To dtMovpartite.Rows.Count - 1
                ' The tolerance is reset for each movement before the date check may zero it.
                Arrdatiiva = NTSCDec(0.03)
                'Vedo che tipo di registrazioni di prima nota serve ad incassare queste partite ed eseguo in base al codice del tipo registrazione un conteggio di IVA
                bOk = oCldLiqi.GetDATIFromPrinotQ6(strDitta, nAnno, nLcodatti, dtMovpartite.Rows(i), dtRegistratip)
                'per ogni fattura prendo i dati della prima nota della ditta selezionata
                If Not bOk Then
                    ' Without register data, this movement contributes neither VAT nor TTINCSOSP
                    ' rows.
                    dtRegistratip.Clear()
                    dtRegistratip.Dispose()
                Else
                    oCldLiqi.GetDATIFromPrinotQ7(strDitta, dtMovpartite.Rows(i), dtDatiPrinot)
                    ' Documents registered on or after a fixed cutoff date get a zero tolerance;
                    ' then the Abs(impImpon) < Arrdatiiva tests can never hold, so such documents
                    ' always take the over-cashed or proportional path.
                    If NTSCDate(dtDatiPrinot.Rows(0).Item("pn_datreg")) >= CType(IntSetDate("01/01/2002"), Date) Then
                        Arrdatiiva = 0
                    End If
                    ' Register type V or C is the customer (sales) side, with signs flipped by -1;
                    ' any other type falls to the supplier side below, which keeps signs and nets
                    ' out unpaid withholdings.
                    If NTSCStr(dtRegistratip.Rows(0).Item("tregiva")) = "V" Or NTSCStr(dtRegistratip.Rows(0).Item("tregiva")) = "C" Then
                        If Not dtDatiPrinot.Rows(0).Item("totdoc").Equals(System.DBNull.Value) Then
                            ' Both operands are negated, so this is totdoc minus pn_importo
                            ' rounded to TrovaNdec(0) decimals; e.g. a total of 1220 and a
                            ' collection of 1220 give 0, a full collection. A null totdoc leaves
                            ' impImpon at its previous value.
                            impImpon = ArrDbl((NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")) * -1) - (NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc")) * -1), oCldLiqi.TrovaNdec(0))
                        End If
                        ' Full collection: the whole invoice VAT is counted once, and every VAT
                        ' line of the invoice goes to TTINCSOSP with its own taxable amount.
                        If Abs(impImpon) < Arrdatiiva Then
                            If Not dtDatiPrinot.Rows(0).Item("impiva").Equals(System.DBNull.Value) Then
                                dTotivincs += ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("impiva")) * -1, oCldLiqi.TrovaNdec(0))
                            End If
                            'Prendo tutte le registrazioni castellettato iva e la inserisco nella tabella intermedia TTINCS
                            'con segno + o -, dipendete da valore della fattura.
                            'Questo e per fare la quadratura IVA totale e la singola fattura con + e - sullo stesso giorno senza segnalarmi
                            'che sono incassi su fatture differite IVA.
                            j = 0
                            For j = 0 To dtRegistratip.Rows.Count - 1
                                ' The taxable amount is negated to match the sign used for
                                ' dTotivincs.
                                impoimponib = NTSCDec(dtRegistratip.Rows(j).Item("pn_imponib")) * -1

                                lProgTtincsosp = lProgTtincsosp + 1

                                oCldLiqi.InsertIntoTTINCSOSPQ2(strDitta, lIITTIncsosp, lProgTtincsosp, impoimponib, dtMovpartite.Rows(i), dtRegistratip.Rows(j))
                            Next
                        Else
                            ' When the sign-flipped collection and document total are both
                            ' negative, both are made positive, so the over-cashed test below
                            ' compares magnitudes.
                            Impdoc = NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")) * -1
                            If Not dtDatiPrinot.Rows(0).Item("totdoc").Equals(System.DBNull.Value) Then
                                Impott = NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc")) * -1
                            End If

                            If Impdoc < 0 And Impott < 0 Then
                                Impdoc = Impdoc * -1
                                Impott = Impott * -1
                            End If

                            impImpon = ArrDbl(Impdoc - Impott, oCldLiqi.TrovaNdec(0))
                            ' Collected more than the document total by over the tolerance: the
                            ' whole VAT is taken, and a warning naming the account and partita is
                            ' logged.
                            If impImpon > Arrdatiiva Then
                                If Not dtDatiPrinot.Rows(0).Item("impiva").Equals(System.DBNull.Value) Then
                                    dTotivincs += ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("impiva")) * -1, oCldLiqi.TrovaNdec(0))
                                End If
                                StrMessage1 = "ATTENZIONE: " + Chr(13) + Chr(10) +
                                              "Fattura incassata su cliente  " + dtMovpartite.Rows(i).Item("pn_conto").ToString() + " partita " + dtMovpartite.Rows(i).Item("pn_numpar").ToString() + NTSCStr(dtMovpartite.Rows(i).Item("pn_alfpar")) + dtMovpartite.Rows(i).Item("pn_annpar").ToString() + " per importo superiore al totale documento. " + Chr(13) + Chr(10) +
                                             "L'importo dell'iva a versam. differito potrebbe non essere corretto !!"

                                LogWrite(StrMessage1, True)

                                j = 0
                                For j = 0 To dtRegistratip.Rows.Count - 1
                                    ' In this branch, every VAT line gets the movement's own
                                    ' pn_imponib rather than the line's taxable amount.
                                    impoimponib = NTSCDec(dtMovpartite.Rows(i).Item("pn_imponib")) * -1

                                    lProgTtincsosp = lProgTtincsosp + 1

                                    oCldLiqi.InsertIntoTTINCSOSPQ2(strDitta, lIITTIncsosp, lProgTtincsosp, impoimponib, dtMovpartite.Rows(i), dtRegistratip.Rows(j))
                                Next
                            Else
                                ' Partial collection: VAT is scaled by pn_importo/totdoc; e.g. VAT
                                ' 220 on a total of 1220 with 610 collected adds 110 in magnitude.
                                If Not dtDatiPrinot.Rows(0).Item("impiva").Equals(System.DBNull.Value) Then
                                    dTotivincs += ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("impiva")) * -1 * (NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")) / NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc"))), oCldLiqi.TrovaNdec(0))
                                End If
                                j = 0
                                For j = 0 To dtRegistratip.Rows.Count - 1
                                    If Not dtDatiPrinot.Rows(0).Item("totdoc").Equals(System.DBNull.Value) Then
                                        ' Each VAT line's taxable amount is scaled by the same
                                        ' collected/total ratio and rounded; if totdoc is null,
                                        ' impoimponib keeps the value from the previous line.
                                        impoimponib = ArrDbl(NTSCDec(dtRegistratip.Rows(j).Item("pn_imponib")) * (NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")) / NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc"))) * -1, oCldLiqi.TrovaNdec(0))
                                    End If

                                    lProgTtincsosp = lProgTtincsosp + 1

                                    oCldLiqi.InsertIntoTTINCSOSPQ3(strDitta, lIITTIncsosp, lProgTtincsosp, impoimponib, dtMovpartite.Rows(i), dtRegistratip.Rows(j), dtDatiPrinot.Rows(0))
                                Next
                            End If
                        End If
                    Else
                        ' Supplier side: the unpaid withholdings on this partita, looked up by
                        ' account, year, alpha part and number.
                        nRitenutsospe = oCldLiqi.GetDATIFromRitenutQ1(strDitta, NTSCInt(dtMovpartite.Rows(i).Item("pn_conto")), NTSCInt(dtMovpartite.Rows(i).Item("pn_annpar")), NTSCStr(dtMovpartite.Rows(i).Item("pn_alfpar")), NTSCInt(dtMovpartite.Rows(i).Item("pn_numpar")))
                        If Not dtDatiPrinot.Rows(0).Item("totdoc").Equals(System.DBNull.Value) Then
                            ' non include nella liquidazione gli importi delle ritenute non pagate.
                            impImpon = ArrDbl(NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")) - (NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc")) - nRitenutsospe), oCldLiqi.TrovaNdec(0))
                        End If
                        ' Same three-way split as the sales side, but amounts keep their sign and
                        ' the VAT goes to dTotivincsacq.
                        If Abs(impImpon) < Arrdatiiva Then
                            If Not dtDatiPrinot.Rows(0).Item("impiva").Equals(System.DBNull.Value) Then
                                dTotivincsacq += ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("impiva")), oCldLiqi.TrovaNdec(0))
                            End If
                            j = 0
                            For j = 0 To dtRegistratip.Rows.Count - 1
                                impoimponib = NTSCDec(dtRegistratip.Rows(j).Item("pn_imponib"))

                                lProgTtincsosp = lProgTtincsosp + 1

                                oCldLiqi.InsertIntoTTINCSOSPQ4(strDitta, lIITTIncsosp, lProgTtincsosp, impoimponib, dtMovpartite.Rows(i), dtRegistratip.Rows(j), dtDatiPrinot.Rows(0))
                            Next
                        Else
                            ' The over-paid test is done on rounded values, again against the
                            ' total minus unpaid withholdings.
                            If Not dtDatiPrinot.Rows(0).Item("totdoc").Equals(System.DBNull.Value) And ArrDbl(NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")), oCldLiqi.TrovaNdec(0)) >
                                ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc")) - nRitenutsospe, oCldLiqi.TrovaNdec(0)) Then
                                If Not dtDatiPrinot.Rows(0).Item("impiva").Equals(System.DBNull.Value) Then
                                    dTotivincsacq += ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("impiva")), oCldLiqi.TrovaNdec(0))
                                End If
                                StrMessage1 = "ATTENZIONE: " + Chr(13) + Chr(10) +
                                              "Fattura pagata su fornitore  " + dtMovpartite.Rows(i).Item("pn_conto").ToString() + " partita " + dtMovpartite.Rows(i).Item("pn_numpar").ToString() + NTSCStr(dtMovpartite.Rows(i).Item("pn_alfpar")) + dtMovpartite.Rows(i).Item("pn_annpar").ToString() + " per importo superiore al totale documento. " + Chr(13) + Chr(10) +
                                              "L'importo dell'iva a deduz. differito potrebbe non essere corretto !!"
                                LogWrite(StrMessage1, True)
                                j = 0
                                For j = 0 To dtRegistratip.Rows.Count - 1
                                    impoimponib = NTSCDec(dtMovpartite.Rows(i).Item("pn_imponib"))

                                    lProgTtincsosp = lProgTtincsosp + 1

                                    oCldLiqi.InsertIntoTTINCSOSPQ5(strDitta, lIITTIncsosp, lProgTtincsosp, impoimponib, dtMovpartite.Rows(i), dtRegistratip.Rows(j), dtDatiPrinot.Rows(0))
                                Next
                            Else
                                If Not dtDatiPrinot.Rows(0).Item("impiva").Equals(System.DBNull.Value) Then
                                    ' Partial payment: VAT is scaled by paid/(total -
                                    ' withholdings); e.g. VAT 180 on 1000 with 100 withheld and
                                    ' 450 paid gives 450/900 = 0.5, adding 90.
                                    dTotivincsacq += ArrDbl(NTSCDec(dtDatiPrinot.Rows(0).Item("impiva")) * ((NTSCDec(dtMovpartite.Rows(i).Item("pn_importo"))) / (NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc")) - nRitenutsospe)), oCldLiqi.TrovaNdec(0))
                                End If
                                For j = 0 To dtRegistratip.Rows.Count - 1
                                    If Not dtDatiPrinot.Rows(0).Item("totdoc").Equals(System.DBNull.Value) Then
                                        ' Unlike the sales side, this taxable share is not rounded
                                        ' before insertion, and the withheld amount is passed to
                                        ' the insert as well.
                                        impoimponib = NTSCDec(dtRegistratip.Rows(j).Item("pn_imponib")) * (NTSCDec(dtMovpartite.Rows(i).Item("pn_importo")) / (NTSCDec(dtDatiPrinot.Rows(0).Item("totdoc")) - nRitenutsospe))
                                    End If

                                    lProgTtincsosp = lProgTtincsosp + 1
                                    oCldLiqi.InsertIntoTTINCSOSPQ6(strDitta, lIITTIncsosp, lProgTtincsosp, impoimponib, nRitenutsospe, dtMovpartite.Rows(i), dtRegistratip.Rows(j), dtDatiPrinot.Rows(0))
                                Next
                            End If
                        End If
                    End If
                End If
            Next

            ' The variable is reused below for the TTINCSOSP read-back.
            dtMovpartite.Clear()
            dtMovpartite.Dispose()

            'per tutte le fatture dove IVA non è stata versata prendo le rispettive registrazioni di iva di LIQIVA
            dTotIvadov = ArrDbl(dTotIvadov + dTotivincs, oCldLiqi.TrovaNdec(0))
            dTotivaded = ArrDbl(dTotivaded + dTotivincsacq, oCldLiqi.TrovaNdec(0))

            ' Reads the TTINCSOSP rows of work id lIITTIncsosp for the year and activity, which
            ' drive the LIQIVA updates.
            bOk = oCldLiqi.GetDATIFromTTINCSOSPQ1(strDitta, lIITTIncsosp, nAnno, nLcodatti, dtMovpartite)

            If bOk Then
                i = 0
                For i = 0 To dtMovpartite.Rows.Count - 1
                    ' Update-or-insert: bOk is True only when the update returns 0, and then the
                    ' row is inserted instead.
                    bOk = oCldLiqi.UpdateLIQIVAQ1(strDitta, lIILiqiva, nLcodatti, dtMovpartite.Rows(i)) = 0

                    If bOk Then
                        oCldLiqi.InsertIntoLIQIVAQ1(strDitta, lIILiqiva, nLcodatti, dtMovpartite.Rows(i))
                    End If

                    ' When REGRIEP has no row yet, one is inserted first, so the update that
                    ' follows runs for new and existing rows alike.
                    If bRegriep = True Then
                        bOk = oCldLiqi.GetDatiFromREGRIEPQ1(strDitta, lIIRegriep, dtMovpartite.Rows(i))
                        If Not bOk Then
                            oCldLiqi.InsertIntoREGRIEPQ1(strDitta, lIIRegriep, dtMovpartite.Rows(i))
                        End If
                        oCldLiqi.UpdateREGRIEPQ1(strDitta, lIIRegriep, dtMovpartite.Rows(i))
                    End If
                Next
            End If
        Catch ex As Exception
            ' GestErrorCallThrow picks between rethrowing the handled error as NTSException and
            ' reporting it through a remote event, after which the method returns normally.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' All four tables are cleared and disposed here on every exit path, including the
            ' early Exit Sub and the Catch.
            dtRegistratip.Clear()
            dtRegistratip.Dispose()
            dtMovpartite.Clear()
            dtMovpartite.Dispose()
            dtDatiPrinot.Clear()
            dtDatiPrinot.Dispose()
            dtDatiRitenut.Clear()
            dtDatiRitenut.Dispose()
        End Try
    End Sub

    Public Overridable Sub CalcolaTotivincsNew(ByVal strDtini As String, ByVal strDtfin As String, ByVal nCodatti As Integer)
        ' Works on Moviva in three steps. It logs two kinds of anomalies, then rebuilds Moviva
        ' rows for activity nCodatti in the strDtini–strDtfin range by spreading each payment over
        ' the invoice VAT lines in proportion to the paid share of the residual. It then copies
        ' the range's Moviva rows into TTINCSOSP.
        Dim lngCounter As Integer
        Dim lngRigheMovpart As Integer
        Dim dtDati As DataTable
        Dim dtIva As DataTable
        Dim dtResiduo As DataTable
        Dim rwDatiPrinot As DataRow
        Dim rwDatiInc As DataRow

        Dim i As Integer
        Dim sDtRegPag As String
        Dim bOk As Boolean
        Dim strMessage1 As String
        Dim strMessage2 As String
        Dim strMessErr As String
        Dim dPercIncasso As Decimal
        Dim dTotIncassato As Decimal

        strMessage1 = ""
        strMessage2 = ""
        strMessErr = ""
        dPercIncasso = 0
        dtDati = New DataTable
        dtResiduo = New DataTable
        dtIva = New DataTable
        sDtRegPag = ""
        lngRigheMovpart = 0
        dTotIncassato = 0
        Try
            'verifica prima nota
            'pag codice 20
            bOk = oCldLiqi.GetDATIFromPrinotQ1(strDitta, strDtini, strDtfin, dtDati)
            ' Any returned row is a payment with an unsuitable causale linked to a deferred-VAT
            ' invoice; all of them are listed, one line each, in a single log message.
            If bOk Then
                strMessage1 = "ATTENZIONE: Iva ad esegibilità differita: sono presenti incassi/pagamenti con causali non appropriate collegati a fatture con IVA ad esegibiltà differita. " & Chr(13) & Chr(10) &
                              "Il risultato della liquidazione IVA potrebbe essere non corretto" & Chr(13) & Chr(10) &
                              "Data reg. pagam. - Numero reg. pagam. - Causale pagam. - Data reg. fattura - Numero reg. fattura - Causale fattura" & Chr(13) & Chr(10)
                lngCounter = 0
                For lngCounter = 0 To dtDati.Rows.Count - 1
                    rwDatiPrinot = dtDati.Rows(lngCounter)
                    strMessage1 &= NTSCStr(rwDatiPrinot("datregpag")) & " - " & rwDatiPrinot("numregpag").ToString & " - " & rwDatiPrinot("causalepag").ToString & " - " &
                                   NTSCStr(rwDatiPrinot("datregft")) & " - " & rwDatiPrinot("numregft").ToString & " - " & rwDatiPrinot("causaleft").ToString & Chr(13) & Chr(10)
                    rwDatiPrinot = Nothing
                Next
                LogWrite(strMessage1, True)
            End If

            'verifica prima nota
            'pag codice 20 senza ft agganciati
            dtDati.Clear()
            ' The table is cleared and disposed before each new query, and the same variable is
            ' then passed to the next Get call to be filled again.
            dtDati.Dispose()
            bOk = oCldLiqi.GetDATIFromPrinotQ2(strDitta, strDtini, strDtfin, dtDati)
            ' Payments whose linked invoice no longer exists go into a second warning; neither
            ' warning stops the calculation.
            If bOk Then
                strMessage1 = "ATTENZIONE: Iva ad esegibilità differita: sono presenti incassi/pagamenti collegati a fatture non più presenti in archivio. " & Chr(13) & Chr(10) &
                              "Il risultato della liquidazione IVA potrebbe essere non corretto" & Chr(13) & Chr(10) &
                              "Cancellare e reinserire le registrazioni di incasso/pagamento per correggere l'anomalia" & Chr(13) & Chr(10) &
                              "Data reg. pagam. - Numero reg. pagam. - Data reg. fattura originario - Numero reg. fattura originario" & Chr(13) & Chr(10)
                lngCounter = 0
                For lngCounter = 0 To dtDati.Rows.Count - 1
                    rwDatiInc = dtDati.Rows(lngCounter)
                    strMessage1 &= NTSCStr(rwDatiInc("datapag")) & " - " & rwDatiInc("numpag").ToString & " - " & NTSCStr(rwDatiInc("datregfattura_orig")) & " - " & rwDatiInc("numregfattura_orig").ToString & Chr(13) & Chr(10)
                    rwDatiInc = Nothing
                Next
                LogWrite(strMessage1, True)
            End If


            dtDati.Clear()
            dtDati.Dispose()
            'cancello movimenti iva con CodAtti se già inseriti in LIQIVA
            oCldLiqi.DeleteMovivaQ1(strDitta, nCodatti, strDtini, strDtfin, nAnno, strPnint)

            'pag. codice 20
            bOk = oCldLiqi.GetDATIFromPrinotQ3(strDitta, strPnint, nCodatti, strDtini, strDtfin, nAnno, dtDati)
            If bOk Then
                lngRigheMovpart = 0
                lngCounter = 0
                For lngCounter = 0 To dtDati.Rows.Count - 1
                    ' The row counter passed to InsertIntoMovivaQ1 rises by 20 per payment: 20 for
                    ' the first, 40 for the second, and so on.
                    lngRigheMovpart += 20
                    rwDatiInc = dtDati.Rows(lngCounter)

                    ' Fills dtResiduo with the residual at strDtfin of the invoice linked through
                    ' the payment row's pn_ied* fields; only row 0 is read.
                    oCldLiqi.GetDATIFromPrinotQ4(strDitta, strPnint, NTSCStr(rwDatiInc("pn_ieddatregr")), NTSCInt(rwDatiInc("pn_iednumregr")),
                                                 NTSCInt(rwDatiInc("pn_iedrigaregr")), NTSCStr(rwDatiInc("pn_datreg")), NTSCInt(rwDatiInc("pn_numreg")),
                                                 NTSCInt(rwDatiInc("pn_riga")), strDtfin, dtResiduo)
                    rwDatiInc = Nothing

                    dPercIncasso = 0
                    If Not dtResiduo.Rows(0).Item("RESIDUO").Equals(System.DBNull.Value) Then
                        ' Paid share of the residual, rounded to 6 decimals; e.g. PAGATO 300
                        ' against a RESIDUO of 1200 gives 0.25. A null RESIDUO leaves it at 0,
                        ' which zeroes every scaled amount below.
                        dPercIncasso = ArrDbl(System.Math.Abs(NTSCDec(dtDati.Rows(lngCounter).Item("PAGATO"))) / System.Math.Abs(NTSCDec(dtResiduo.Rows(0).Item("RESIDUO"))), 6)
                    End If
                    dtResiduo.Clear()
                    dtResiduo.Dispose()

                    'cerco iva incassata !!!
                    bOk = oCldLiqi.GetDATIFromMovivaQ1(strDitta, nCodatti, strPnint, NTSCStr(dtDati.Rows(lngCounter).Item("pn_ieddatregr")), NTSCInt(dtDati.Rows(lngCounter).Item("pn_iednumregr")), strDtfin, nAnno, dtIva)
                    If bOk Then
                        'totale pagato della partita
                        dTotIncassato = NTSCDec(dtDati.Rows(lngCounter).Item("PAGATO"))

                        i = 0
                        For i = 0 To dtIva.Rows.Count - 1
                            dtIva.Rows(i).Item("IMP") = ArrDbl(NTSCDec(dtIva.Rows(i).Item("IMP")) * dPercIncasso, oCldLiqi.TrovaNdec(0))
                            dTotIncassato = dTotIncassato - NTSCDec(dtIva.Rows(i).Item("IMP"))
                            'ultimo passaggio dell'iva applico il totale incassato meno tutti i passaggi precedenti dell'imponibile * aliquota iva
                            If i = dtIva.Rows.Count - 1 Then
                                ' On the last VAT line, the remainder replaces the scaled VAT when
                                ' the two differ by at most 0.05; e.g. 122 paid with one line of
                                ' IMP 100 and Iva 22 at ratio 1 leaves 122 - 100 = 22, matching
                                ' the VAT.
                                If Math.Abs(Math.Abs(ArrDbl(NTSCDec(dtIva.Rows(i).Item("Iva")) * dPercIncasso, oCldLiqi.TrovaNdec(0))) - Math.Abs(dTotIncassato)) <= 0.05 Then
                                    dtIva.Rows(i).Item("Iva") = ArrDbl(dTotIncassato, oCldLiqi.TrovaNdec(0))
                                Else
                                    dtIva.Rows(i).Item("Iva") = ArrDbl(NTSCDec(dtIva.Rows(i).Item("Iva")) * dPercIncasso, oCldLiqi.TrovaNdec(0))
                                End If
                            Else
                                dtIva.Rows(i).Item("Iva") = ArrDbl(NTSCDec(dtIva.Rows(i).Item("Iva")) * dPercIncasso, oCldLiqi.TrovaNdec(0))

                                dTotIncassato = dTotIncassato - NTSCDec(dtIva.Rows(i).Item("Iva"))
                            End If

                            ' Edits are accepted on the row before it is handed to the insert.
                            dtIva.Rows(i).AcceptChanges()
                            ' Each scaled line is written with the payment row, the stepped row
                            ' counter and a fixed 1.
                            oCldLiqi.InsertIntoMovivaQ1(strDitta, dtDati.Rows(lngCounter), dtIva.Rows(i), lngRigheMovpart, 1, strPnint)
                        Next
                    End If
                    dtIva.Clear()
                    dtIva.Dispose()
                Next
            End If

            dtDati.Clear()
            dtDati.Dispose()
            ' Reads the Moviva rows for the activity, range and year, and copies each into
            ' TTINCSOSP under the next progressive number.
            bOk = oCldLiqi.GetDATIFromMovivaQ2(strDitta, nCodatti, strDtini, strDtfin, nAnno, strPnint, dtIva, False)

            If bOk Then
                lngCounter = 0
                For lngCounter = 0 To dtIva.Rows.Count - 1
                    lProgTtincsosp = lProgTtincsosp + 1
                    oCldLiqi.InsertIntoTTINCSOSPQ1(strDitta, lIITTIncsosp, lProgTtincsosp, dtIva.Rows(lngCounter))
                Next
            End If

            dtIva.Clear()
            dtIva.Dispose()
        Catch ex As Exception
            ' Same error handling as CalcolaTotivincs: rethrow or remote event, depending on
            ' GestErrorCallThrow.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' Final clean-up repeats the Clear/Dispose done along the way, covering exits through
            ' the Catch.
            dtDati.Clear()
            dtDati.Dispose()
            dtResiduo.Clear()
            dtResiduo.Dispose()
            dtIva.Clear()
            dtIva.Dispose()
        End Try
    End Sub

End Class
