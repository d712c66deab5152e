' Computes the cash-basis VAT part of a VAT settlement for one activity code, working on
' DataTables filled by the data-access object oCldLiqi and on class fields such as strDitta,
' nAnno, strPnint and the progressive counters. CalcolaIvaCassa first logs partite (account, year,
' series, number) holding more than one document with VAT competence in the period. It then
' fetches the invoices and adjusts their collected amounts for unpaid items, already-booked
' amounts and write-offs, and hands each invoice left with a ratio to the insert routine. Last, it
' copies rows from a further query into the suspended-collection table, numbering them after
' lProgTtincsosp. DeleteEstromisQ1 sends a deletion to a registered custom function or, failing
' that, to oCldLiqi.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASN
Partial Public Class CLECGLIQI
    Inherits CLE__BASN


    ''' <summary>
    ''' strDtini and strDtfin bound the settlement period as date strings. Problems with the data
    ''' are reported only through LogWrite, never as a return value, so the log is where duplicates
    ''' and excess warnings appear.
    ''' </summary>
    Public Overridable Sub CalcolaIvaCassa(ByVal strDtini As String, ByVal strDtfin As String, ByVal nCodatti As Integer)
        Dim dtrEsiste As DataRow
        Dim ris As Boolean

        Dim dtsCompens As New DataTable
        Dim oGroupByCompens As New CLEGROUPBY
        Dim rowCompens As DataRow
        Dim blRifResult As Boolean
        Dim dtsCompensGrp As New DataTable
        Dim rowsComens() As DataRow = Nothing
        Dim blCompens As Boolean = False
        Dim strMess As String = ""

        Dim dtsIvaCassaGlob As New DataTable
        Dim dtsCompensIvaCassa As New DataTable
        Dim rowCompensIvaCassa As DataRow
        Dim strMessDoc As String = ""
        Dim dDtIni As Date
        Dim blIvaPerCassa As Boolean = False
        ' Threshold date: documents dated before it are treated as fully due further down and do
        ' not raise the excess warnings.
        Dim strDtiniIvaCassaVersOUIncass As String = ""

        Try
            ' The setting defaults to "0", so without it the threshold is exactly one year before
            ' the end date.
            blIvaPerCassa = CBool(oCldLiqi.GetSettingBusDitt(strDitta, "BSCGLIQI", "OPZIONI", ".", "IvaPerCassaTipoAnno", "0", " ", "0"))
            If blIvaPerCassa Then
                ' For an end of 31 March, the option on gives 1 April of the previous year and the
                ' option off gives 31 March of the previous year.
                dDtIni = NTSCDate(strDtfin).AddYears(-1).AddDays(1)
                strDtiniIvaCassaVersOUIncass = dDtIni.ToShortDateString
            Else
                dDtIni = NTSCDate(strDtfin).AddYears(-1)
                strDtiniIvaCassaVersOUIncass = dDtIni.ToShortDateString
            End If

            ' A failed check stops the whole calculation silently, before any deletion or insert
            ' is made.
            If Not oCldLiqi.IvaCassaCheckCompensaz(strDitta, nCodatti, strDtini, strDtfin, nAnno, strPnint, dtsCompens) Then
                Exit Sub
            End If

            If dtsCompens.Rows.Count > 0 Then

                ' Groups the documents by partita and counts the registrations in each, so a count
                ' above one marks a partita shared by several documents.
                blRifResult = oGroupByCompens.NTSGroupBy(dtsCompens, dtsCompensGrp, "count(mi_datreg) AS nrec, mi_dtcomiva, mi_contocf, mi_annpar, mi_alfpar, mi_numpar", "", "mi_contocf, mi_annpar, mi_alfpar, mi_numpar")
                If Not blRifResult Then Exit Sub
                ' Only shared partite whose competence date falls no earlier than two years before
                ' the period start are examined.
                rowsComens = dtsCompensGrp.Select("nrec > 1 AND mi_dtcomiva >= " & CDataSQL(NTSCDate(strDtini).AddYears(-2)))
                If rowsComens.Length > 0 Then
                    For Each rowCompens In rowsComens
                        blCompens = False
                        ' Takes every registration of the partita, in range or not, so the message
                        ' lists all the documents that share it.
                        For Each dtrEsiste In dtsCompens.Select("mi_contocf = " & rowCompens("mi_contocf").ToString & " AND mi_annpar = " & rowCompens("mi_annpar").ToString & " AND mi_alfpar = " & CStrSQL(rowCompens("mi_alfpar").ToString) & " AND mi_numpar = " & rowCompens("mi_numpar").ToString)
                            If NTSCDate(dtrEsiste("mi_dtcomiva")) >= NTSCDate(strDtini) And NTSCDate(dtrEsiste("mi_dtcomiva")) <= NTSCDate(strDtfin) Then
                                blCompens = True
                                ' The header is written once, by the first partita that has a
                                ' document with competence inside the period.
                                If strMess = "" Then strMess = "ATTENZIONE: Iva di cassa: sono presenti più fatture/note di accredito aventi la stessa partita (CONTO, ANNO, SERIE, NUMERO)" & vbCrLf & _
                                                                "Il risultato della liquidazione IVA non sarà corretto. Registrazioni da controllare: " & vbCrLf & _
                                                                "Data reg. - Numero reg." & vbCrLf
                            End If
                            ' Each registration is collected, but the list reaches the message
                            ' only if at least one of them fell inside the period.
                            strMessDoc = strMessDoc & NTSCDate(dtrEsiste("mi_datreg")).ToShortDateString & " - " & NTSCStr(dtrEsiste("mi_numreg")) & vbCrLf
                        Next
                        If blCompens Then strMess = strMess & strMessDoc
                        strMessDoc = ""
                    Next
                    ' All duplicates go out in one log entry, and the calculation goes on
                    ' regardless.
                    If strMess <> "" Then LogWrite(strMess, True)


                End If
            End If

            dtsCompens.Clear()

            ' Called before the invoices are fetched, with the same company, activity, period,
            ' year and strPnint arguments.
            oCldLiqi.IvaCassaDeleteRk(strDitta, nCodatti, strDtini, strDtfin, nAnno, strPnint)
            ris = oCldLiqi.IvaCassaGetfatture(strDitta, strPnint, nCodatti, strDtini, strDtfin, nAnno, dtsIvaCassaGlob)


            If ris Then
                Dim dtrSelect() As DataRow
                Dim dtr As DataRow

                ' Unpaid items reduce the collected amount on their side, never below zero:
                ' incpagdare 100 with insolu -30 gives 70, and with insolu -150 gives 0.
                dtrSelect = dtsIvaCassaGlob.Select("xx_insolu <> 0")
                For Each dtr In dtrSelect
                    If NTSCDec(dtr("xx_insolu")) < 0 Then
                        dtr("xx_incpagdare") = NTSCDec(dtr("xx_incpagdare")) - (NTSCDec(dtr("xx_insolu")) * -1)
                        If NTSCDec(dtr("xx_incpagdare")) < 0 Then dtr("xx_incpagdare") = 0
                    Else
                        dtr("xx_incpagavere") = NTSCDec(dtr("xx_incpagavere")) - NTSCDec(dtr("xx_insolu"))
                        If NTSCDec(dtr("xx_incpagavere")) < 0 Then dtr("xx_incpagavere") = 0
                    End If
                Next


                ' Caps the collected amount at the invoice total. A credit-side invoice of -200
                ' with incpagdare 250 is cut to 200, and a debit-side one of 300 with incpagavere
                ' 350 to 300.
                dtrSelect = dtsIvaCassaGlob.Select("xx_incpagavere <> 0 or xx_incpagdare <> 0")
                For Each dtr In dtrSelect
                    If NTSCDec(dtr("xx_incpagdare")) <> 0 Then
                        If NTSCDec(dtr("xx_incpagdare")) > (NTSCDec(dtr("xx_fattura")) * -1) Then dtr("xx_incpagdare") = NTSCDec(dtr("xx_fattura")) * -1
                    End If

                    If NTSCDec(dtr("xx_incpagavere")) <> 0 Then
                        If NTSCDec(dtr("xx_incpagavere")) > (NTSCDec(dtr("xx_fattura"))) Then dtr("xx_incpagavere") = NTSCDec(dtr("xx_fattura"))
                    End If
                Next

                ' Subtracts what earlier settlements already booked: incpagdare 200 with
                ' incpagmoviva -50 leaves 150, and incpagavere 200 with incpagmoviva 50 leaves
                ' 150.
                dtrSelect = dtsIvaCassaGlob.Select("xx_incpagmoviva <> 0")
                For Each dtr In dtrSelect
                    If NTSCDec(dtr("xx_incpagdare")) <> 0 Then
                        dtr("xx_incpagdare") = NTSCDec(dtr("xx_incpagdare")) - (NTSCDec(dtr("xx_incpagmoviva")) * -1)
                        If NTSCDec(dtr("xx_incpagdare")) < 0 Then
                            dtr("xx_incpagdare") = 0
                            ' Old documents are clamped to zero without a warning; only those on
                            ' or after the threshold are logged.
                            If NTSCDate(dtr("xx_datdoc")) < NTSCDate(strDtiniIvaCassaVersOUIncass) Then
                            Else
                                LogWrite(oApp.Tr(Me, 130451319215245887, "IVA PER CASSA - ATTENZIONE per il documento intestato a |" & dtr("sc_conto").ToString & "| (riferimenti partita anno/serie/numero |" & dtr("sc_annpar").ToString & "/" & dtr("sc_alfpar").ToString & "/" & dtr("sc_numpar").ToString & "|) l'imporo di IVA da detrarre è superiore a quanto si sarebbe dovuto detrarre in rapporto ai pagamenti registrati fino alla data di fine liquidazione. L'iva detratta in eccesso non verrà stornata in questa liquidazione"), True)
                            End If

                        End If
                    End If

                    If NTSCDec(dtr("xx_incpagavere")) <> 0 Then
                        dtr("xx_incpagavere") = NTSCDec(dtr("xx_incpagavere")) - NTSCDec(dtr("xx_incpagmoviva"))
                        If NTSCDec(dtr("xx_incpagavere")) < 0 Then
                            dtr("xx_incpagavere") = 0
                            If NTSCDate(dtr("xx_datdoc")) < NTSCDate(strDtiniIvaCassaVersOUIncass) Then
                            Else
                                LogWrite(oApp.Tr(Me, 130258940774112797, "IVA PER CASSA - ATTENZIONE per il documento intestato a |" & dtr("sc_conto").ToString & "| (riferimenti partita anno/serie/numero |" & dtr("sc_annpar").ToString & "/" & dtr("sc_alfpar").ToString & "/" & dtr("sc_numpar").ToString & "|) l'imporo di IVA già versata è superiore a quanto si sarebbe dovuto versare in rapporto agli incassi registrati fino alla data di fine liquidazione. Non potendo andare a credito, l'iva versata non verrà recuperata in questa liquidazione"), True)
                            End If
                        End If
                    End If

                    ' A residue under 0.03 on a document that has write-offs counts as settled, so
                    ' rounding leftovers do not produce a posting.
                    If Math.Abs(NTSCDec(dtr("xx_incpagdare"))) < 0.03 And NTSCDec(dtr("xx_abbuoni")) <> 0 Then
                        dtr("xx_incpagdare") = 0
                    End If

                    If Math.Abs(NTSCDec(dtr("xx_incpagavere"))) < 0.03 And NTSCDec(dtr("xx_abbuoni")) <> 0 Then
                        dtr("xx_incpagavere") = 0
                    End If
                Next

                For Each dtr In dtsIvaCassaGlob.Rows
                    ' Documents before the threshold get their whole unbooked VAT: fattura -300
                    ' with incpagmoviva -100 gives incpagdare 200, and fattura 300 with
                    ' incpagmoviva 100 gives incpagavere 200.
                    If NTSCDate(dtr("xx_datdoc")) < NTSCDate(strDtiniIvaCassaVersOUIncass) Then
                        If NTSCDec(dtr("xx_fattura")) > 0 Then
                            dtr("xx_incpagavere") = NTSCDec(dtr("xx_fattura")) - NTSCDec(dtr("xx_incpagmoviva"))
                        Else
                            dtr("xx_incpagdare") = (NTSCDec(dtr("xx_fattura")) - NTSCDec(dtr("xx_incpagmoviva"))) * -1
                        End If
                    End If
                Next

                ' With this flag every document is given its full unbooked amount, which replaces
                ' the collection-based values computed above.
                If bIvaCassaRilevatutto Then
                    For Each dtr In dtsIvaCassaGlob.Rows
                        If NTSCDec(dtr("xx_fattura")) > 0 Then
                            dtr("xx_incpagavere") = NTSCDec(dtr("xx_fattura")) - NTSCDec(dtr("xx_incpagmoviva"))
                        Else
                            dtr("xx_incpagdare") = (NTSCDec(dtr("xx_fattura")) - NTSCDec(dtr("xx_incpagmoviva"))) * -1
                        End If
                    Next
                End If


                ' Documents left with nothing to post on either side are dropped.
                dtrSelect = dtsIvaCassaGlob.Select("xx_incpagdare = 0 AND xx_incpagavere = 0")

                For Each dtr In dtrSelect
                    dtr.Delete()
                Next

                ' AcceptChanges removes the deleted rows from Rows. Otherwise the loop below would
                ' reach deleted rows, whose fields cannot be read.
                dtsIvaCassaGlob.AcceptChanges()
                Dim incassofiche As Decimal
                For Each dtr In dtsIvaCassaGlob.Rows
                    blRifResult = oCldLiqi.IvaCassaGetFtIvaResidua(strDitta, nCodatti, strPnint, NTSCInt(dtr("sc_conto")), NTSCInt(dtr("sc_annpar")), NTSCStr(dtr("sc_alfpar")), NTSCInt(dtr("sc_numpar")), strDtfin, nAnno, dtsCompensIvaCassa)

                    If blRifResult Then

                        If NTSCDec(dtr("xx_incpagdare")) <> 0 Then
                            ' Ratio of the amount collected now to the still-unbooked invoice
                            ' amount. Collected 150, fattura -300 and incpagmoviva -100 give 150 /
                            ' (300 - 100) = 0.75.
                            incassofiche = ArrDbl(Math.Abs(NTSCDec(dtr("xx_incpagdare"))) / (Math.Abs(NTSCDec(dtr("xx_fattura"))) - Math.Abs(NTSCDec(dtr("xx_incpagmoviva")))), 9)
                        Else
                            incassofiche = ArrDbl(Math.Abs(NTSCDec(dtr("xx_incpagavere"))) / (Math.Abs(NTSCDec(dtr("xx_fattura"))) - Math.Abs(NTSCDec(dtr("xx_incpagmoviva")))), 9)
                        End If

                        For Each dtrMOVIVAOK As DataRow In dtsCompensIvaCassa.Rows
                            ' Each residual VAT row of the partita is inserted with the same
                            ' ratio.
                            oCldLiqi.IvaCassaInsertMovivaIncassato(strDitta, dtr, dtrMOVIVAOK, incassofiche, strPnint, strDtfin)
                        Next
                        ' The table is reused for the next invoice, so it is emptied after each
                        ' one.
                        dtsCompensIvaCassa.Clear()
                    End If
                Next


                dtsIvaCassaGlob.Clear()

            End If

            dtsIvaCassaGlob.Clear()
            dtsIvaCassaGlob.Dispose()

            ' The same table is refilled by this query once the invoice loop is done.
            If oCldLiqi.GetDATIFromMovivaQ2(strDitta, nCodatti, strDtini, strDtfin, nAnno, strPnint, dtsCompensIvaCassa, True) Then
                For Each rowCompensIvaCassa In dtsCompensIvaCassa.Rows
                    lProgTtincsospIvaCassa = lProgTtincsospIvaCassa + 1
                    ' Numbers continue after lProgTtincsosp: with lProgTtincsosp 10 and the
                    ' counter at 0, the rows get 11, 12 and so on. The counter is a class field,
                    ' so it keeps growing across calls.
                    oCldLiqi.InsertIntoTTINCSOSPQ1(strDitta, lIITTIncsosp, lProgTtincsosp + lProgTtincsospIvaCassa, rowCompensIvaCassa)
                Next
            End If
            dtsCompensIvaCassa.Clear()
            dtsCompensIvaCassa.Dispose()

        Catch ex As Exception
            ' GestErrorCallThrow decides whether the error is thrown to the caller or raised as a
            ' remote event, in which case the method just ends.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            dtsIvaCassaGlob.Clear()
            dtsIvaCassaGlob.Dispose()

            dtsCompens.Clear()
            dtsCompens.Dispose()

            dtsCompensIvaCassa.Clear()
            dtsCompensIvaCassa.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Overload with bCapog set to False. If an error is raised as a remote event instead of
    ''' thrown, the function returns the Boolean default False.
    ''' </summary>
    Public Overridable Function DeleteEstromisQ1(ByVal strDitta As String, ByVal nAnno As Integer, _
            ByVal nMese As Integer, ByVal strMentrias As String) As Boolean
        Try
            Return DeleteEstromisQ1(strDitta, nAnno, nMese, strMentrias, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function DeleteEstromisQ1(ByVal strDitta As String, ByVal nAnno As Integer, _
            ByVal nMese As Integer, ByVal strMentrias As String, ByVal bCapog As Boolean) As Boolean
        Dim myArgs As ArrayList
        Dim objValues As Object = Nothing
        Try
            myArgs = New ArrayList(New Object() {strDitta, nAnno, nMese, strMentrias, bCapog})
            ' A registered custom function receives the same arguments, and its result, converted
            ' to Boolean, is returned instead of the standard deletion.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, myArgs, objValues) Then
                Return CBool(objValues)
            Else
                oCldLiqi.DeleteEstromisQ1(strDitta, nAnno, nMese, strMentrias, bCapog)
                ' True is returned once the call returns without an exception; nothing else is
                ' checked.
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


End Class
