' Builds one commission record for the document header at dttTestmag.Rows(nIndiceTestmag),
' treating it as fully collected in a single instalment, and queues that record in one of two
' in-memory tables: dttProvvigUPDATE when a record for the same key is already known,
' dttProvvigINSERT otherwise. The caller must position nIndiceTestmag and fill both tables before
' each call. The class-level pv fields serve as scratch state between the steps. ProvvigioniPagate
' here only forwards to a longer overload with one extra fixed argument.
Imports System.data
Imports System.data.SqlClient
Imports System.math
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR

Partial Public Class CLEPRGNPV
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True once a row has been queued. Amounts are taken from the header and made negative
    ''' for document types N, £ and M. The instalment number is always 1. The existence check uses
    ''' origin 'M', while the row written carries strOrigine.
    ''' </summary>
    Public Overridable Function ElaboraIncassatoTotale(ByVal nAgente As Integer, ByVal dTotProv As Decimal, ByVal dImpProv As Decimal, ByVal strTipotass As String, ByVal strOrigine As String) As Boolean
        Dim drTestmag As DataRow
        Dim nIndice As Integer
        Dim nConto As Integer
        ' Reused for every DataTable.Select below: two existence lookups, then the rows to delete
        ' before an update.
        Dim drPrimaNotaWhere() As DataRow = Nothing

        Try
            Dim Args As New System.Collections.ArrayList(New Object() {nAgente, _
                                                                       dTotProv, _
                                                                       dImpProv, _
                                                                       strTipotass, _
                                                                       strOrigine})
            Dim ReturnFunction As Object = Nothing
            ' A registered custom implementation can take over the whole method, and its result is
            ' returned unchanged.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), Args, ReturnFunction) Then
                Return ReturnFunction
            End If

            ' Every later read of the header goes through this row or through
            ' dttTestmag.Rows(nIndiceTestmag), so both must point at the same document.
            drTestmag = dttTestmag.Rows(nIndiceTestmag)

            'Ins <VALORIZZO ANNO, SERIE E NUMERO PARTITA
            nPv_annpart = NTSCInt(drTestmag("tm_anno"))
            strPv_alfpart = drTestmag("tm_serie").ToString
            lPv_numpart = NTSCInt(drTestmag("tm_numdoc"))

            ' The account reference (partita) defaults to the document's own year/series/number.
            ' It switches to tm_annpar/tm_alfpar/tm_numpar only when bUsaSempreNumdoc is off and a
            ' partita number is present.
            If Not bUsaSempreNumdoc And NTSCInt(drTestmag("tm_numpar")) <> 0 Then
                nPv_annpart = NTSCInt(drTestmag("tm_annpar"))
                strPv_alfpart = drTestmag("tm_alfpar").ToString
                lPv_numpart = NTSCInt(drTestmag("tm_numpar"))
            End If
            'Fine>

            dPv_totfatt = NTSCDec(drTestmag("tm_totdoc"))
            dPv_vtotfatt = NTSCDec(drTestmag("tm_totdocv"))
            dPv_totomag = NTSCDec(drTestmag("tm_totomag"))
            dPv_totomagv = NTSCDec(drTestmag("tm_totomagv"))
            dPv_provv = dTotProv
            dPv_impopv = dImpProv

            ' For document types N, £ and M, all six amounts are negated, including the commission
            ' arguments. Example: total 100 and commission 5 become -100 and -5.
            If drTestmag("tm_tipork").ToString = "N" Or drTestmag("tm_tipork").ToString = "£" Or drTestmag("tm_tipork").ToString = "M" Then
                dPv_totfatt = dPv_totfatt * -1
                dPv_vtotfatt = dPv_vtotfatt * -1
                dPv_totomag = dPv_totomag * -1
                dPv_totomagv = dPv_totomagv * -1
                dPv_provv = dPv_provv * -1
                dPv_impopv = dPv_impopv * -1
            End If

            ' The eight tests run in order, so the last non-blank tm_datsca_n wins. With dates in
            ' 1 and 3 only, the date from 3 is used. If all eight are blank, dtPv_datscad keeps
            ' whatever value it already held.
            If NTSCStr(drTestmag("tm_datsca_1").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_1").ToString)
            If NTSCStr(drTestmag("tm_datsca_2").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_2").ToString)
            If NTSCStr(drTestmag("tm_datsca_3").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_3").ToString)
            If NTSCStr(drTestmag("tm_datsca_4").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_4").ToString)
            If NTSCStr(drTestmag("tm_datsca_5").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_5").ToString)
            If NTSCStr(drTestmag("tm_datsca_6").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_6").ToString)
            If NTSCStr(drTestmag("tm_datsca_7").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_7").ToString)
            If NTSCStr(drTestmag("tm_datsca_8").ToString).Trim() <> "" Then dtPv_datscad = NTSCDate(drTestmag("tm_datsca_8").ToString)
            ' The currency amounts stay 0 unless the document has a currency code above zero.
            dPv_vimpopv = 0
            dPv_vprovv = 0

            ' The already-signed local amounts are passed to ConvImpEur together with the
            ' document's currency, date and exchange rate.
            If NTSCInt(drTestmag("tm_valuta")) > 0 Then
                dPv_vimpopv = oCldGnpv.ConvImpEur(False, dPv_impopv, NTSCInt(drTestmag("tm_valuta")), NTSCDate(drTestmag("tm_datdoc")), NTSCDec(drTestmag("tm_cambio")), False)
                dPv_vprovv = oCldGnpv.ConvImpEur(False, dPv_provv, NTSCInt(drTestmag("tm_valuta")), NTSCDate(drTestmag("tm_datdoc")), NTSCDec(drTestmag("tm_cambio")), False)
            End If

            ' This option overrides any instalment due date with the document date.
            If bIncassoTotaleUsaDatDocSuDatScad Then
                dtPv_datscad = NTSCDate(drTestmag("tm_datdoc"))
            End If

            ' "N" is the default flag. It becomes "S" only when an existing record's paid amount
            ' matches the commission.
            strPv_flag = "N"

            'Ins <SE NON SONO IN CASO DI CHIUSURA, VERIFICO SE ESISTONO PER LA STESSA CHIAVE PROVVIGIONI GIA' PAGATE TOTALI>
            If strOrigine = "X" Then
                ' For origin "X", no lookup is done, so the record always goes to dttProvvigINSERT
                ' with a paid amount of 0.
                bEsisteProvvig = False
                dPv_impvpag = 0
            Else
                ' Looks up the key (company, agent, document type/year/series/number, instalment
                ' 1, origin "M") through oCldGnpv, passing bEsisteProvvig and dPv_impvpag to it.
                oCldGnpv.ApriProvvig(strDittaCorrente, _
                                     nAgente, _
                                     NTSCStr(drTestmag("tm_tipork")), _
                                     NTSCInt(drTestmag("tm_anno")), _
                                     NTSCStr(drTestmag("tm_serie")), _
                                     NTSCInt(drTestmag("tm_numdoc")), _
                                     1, _
                                     "M", _
                                     bEsisteProvvig, _
                                     dPv_impvpag)
                If Not bEsisteProvvig Then
                    ' If that lookup reports nothing, rows already queued for update in this run
                    ' are checked for the same key. The first match supplies the paid amount.
                    drPrimaNotaWhere = dttProvvigUPDATE.Select("pv_codage = " & nAgente & " AND " & _
                                                               "pv_tipdoc = " & CStrSQL(NTSCStr(drTestmag("tm_tipork"))) & " AND " & _
                                                               "pv_anno = " & NTSCInt(drTestmag("tm_anno")) & " AND " & _
                                                               "pv_serie = " & CStrSQL(NTSCStr(drTestmag("tm_serie"))) & " AND " & _
                                                               "pv_numdoc = " & NTSCInt(drTestmag("tm_numdoc")) & " AND " & _
                                                               "pv_numrat = " & 1 & " AND " & _
                                                               "pv_origine = 'M'")
                    If drPrimaNotaWhere.Length > 0 Then
                        bEsisteProvvig = True
                        dPv_impvpag = NTSCDec(drPrimaNotaWhere(0)("pv_impvpag"))
                    End If
                End If
                If Not bEsisteProvvig Then
                    ' Records queued for insert earlier in the run also count as existing. In that
                    ' case the new row goes into dttProvvigUPDATE, not a second time into
                    ' dttProvvigINSERT.
                    drPrimaNotaWhere = dttProvvigINSERT.Select("pv_codage = " & nAgente & " AND " & _
                                                               "pv_tipdoc = " & CStrSQL(NTSCStr(drTestmag("tm_tipork"))) & " AND " & _
                                                               "pv_anno = " & NTSCInt(drTestmag("tm_anno")) & " AND " & _
                                                               "pv_serie = " & CStrSQL(NTSCStr(drTestmag("tm_serie"))) & " AND " & _
                                                               "pv_numdoc = " & NTSCInt(drTestmag("tm_numdoc")) & " AND " & _
                                                               "pv_numrat = " & 1 & " AND " & _
                                                               "pv_origine = 'M'")
                    If drPrimaNotaWhere.Length > 0 Then
                        bEsisteProvvig = True
                        dPv_impvpag = NTSCDec(drPrimaNotaWhere(0)("pv_impvpag"))
                    End If
                End If
            End If
            'Fine>

            If bEsisteProvvig Then
                ' The comparison uses the sign-adjusted commission. A credit note therefore
                ' matches only if the stored paid amount is negative too.
                If dPv_impvpag = dPv_provv Then
                    strPv_flag = "S"
                End If

                drPrimaNotaWhere = Nothing
                ' Queued update rows for the same key are removed before the new row is added, so
                ' each key has at most one update row.
                drPrimaNotaWhere = dttProvvigUPDATE.Select("codditt = " & CStrSQL(strDittaCorrente) & " AND " &
                                                   "pv_codage = " & nAgente & " AND " &
                                                   "pv_tipdoc = " & CStrSQL(drTestmag("tm_tipork")) & " AND " &
                                                   "pv_anno = " & NTSCInt(drTestmag("tm_anno")) & " AND " &
                                                   "pv_serie = " & CStrSQL(drTestmag("tm_serie")) & " AND " &
                                                   "pv_numdoc = " & NTSCInt(drTestmag("tm_numdoc")) & " AND " &
                                                   "pv_numrat = 1 AND " &
                                                   "pv_origine = 'M'")
                ' Length is tested as an Integer, so any non-zero count enters the loop.
                If drPrimaNotaWhere.Length Then
                    For nIndice = 0 To drPrimaNotaWhere.Length - 1
                        drPrimaNotaWhere(nIndice).Delete()
                    Next
                End If

                ' The update row carries the key, due date, totals, sign, commission and flag. It
                ' carries no account, partita, currency or paid-amount columns.
                dttProvvigUPDATE.Rows.Add(dttProvvigUPDATE.NewRow())
                With dttProvvigUPDATE.Rows(dttProvvigUPDATE.Rows.Count - 1)
                    .Item("codditt") = NTSCStr(strDittaCorrente)
                    .Item("pv_codage") = nAgente
                    .Item("pv_tipdoc") = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                    .Item("pv_anno") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_anno"))
                    .Item("pv_serie") = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie"))
                    .Item("pv_numdoc") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc"))
                    .Item("pv_numrat") = 1
                    ' The row stores the caller's origin, even though it was matched on origin
                    ' "M".
                    .Item("pv_origine") = strOrigine
                    .Item("pv_datscad") = NTSCDate(dtPv_datscad)
                    .Item("pv_totfatt") = NTSCDec(dPv_totfatt)
                    .Item("pv_vtotfatt") = NTSCDec(dPv_vtotfatt)
                    .Item("pv_totomag") = NTSCDec(dPv_totomag)
                    .Item("pv_segno") = 1
                    .Item("pv_impopv") = NTSCDec(dPv_impopv)
                    .Item("pv_provv") = NTSCDec(dPv_provv)

                    ' With bProvvig2, a negative commission is stored as positive amounts with
                    ' pv_segno = -1. Example: commission -5 on total -100 is stored as 5 and 100
                    ' with sign -1.
                    If bProvvig2 And dPv_provv < 0 Then
                        .Item("pv_segno") = -1
                        .Item("pv_totfatt") = dPv_totfatt * -1
                        .Item("pv_vtotfatt") = dPv_vtotfatt * -1
                        .Item("pv_totomag") = dPv_totomag * -1
                        .Item("pv_impopv") = dPv_impopv * -1
                        .Item("pv_provv") = dPv_provv * -1
                    End If

                    .Item("pv_flag") = NTSCStr(strPv_flag)

                End With
                ' AcceptChanges here removes the deleted rows from the table and marks the added
                ' row as unchanged. RowState therefore cannot be used afterwards to tell new rows
                ' from old ones.
                dttProvvigUPDATE.AcceptChanges()
            Else
                ' Reached when no record exists for the key. The insert row is the full record,
                ' including document date, account, partita and currency values.
                dttProvvigINSERT.Rows.Add(dttProvvigINSERT.NewRow())
                With dttProvvigINSERT.Rows(dttProvvigINSERT.Rows.Count - 1)

                    .Item("codditt") = NTSCStr(strDittaCorrente)
                    .Item("pv_codage") = nAgente
                    .Item("pv_tipdoc") = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                    .Item("pv_anno") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_anno"))
                    .Item("pv_serie") = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie"))
                    .Item("pv_numdoc") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc"))
                    .Item("pv_numrat") = 1
                    .Item("pv_datdoc") = NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc"))
                    .Item("pv_datscad") = NTSCDate(dtPv_datscad)

                    'Ins <GESTIONE DEL CONTO>
                    nConto = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_conto"))

                    ' With option "1" or "2", the invoicing account tm_contfatt replaces tm_conto
                    ' for the listed document types, but only when it is non-zero, because the
                    ' Integer is tested as a Boolean. Option "2" leaves out types D and K. Any
                    ' other option value keeps tm_conto.
                    Select Case strUsaContoFattDoc
                        Case "1" 'Conto del cliente "prevalente sul documento"
                            Select Case NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                                Case "A", "C", "D", "E", "J", "K", "L", "N", "£", "M"
                                    If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt")) Then nConto = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt"))
                            End Select
                        Case "2" 'Conto documento "prevalente sul cliente"
                            Select Case NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                                Case "A", "C", "E", "J", "L", "N", "£", "M"
                                    If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt")) Then nConto = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt"))
                            End Select
                    End Select
                    ' nConto is recomputed for each call, so no account carries over between
                    ' documents.
                    .Item("pv_conto") = nConto
                    'Fine GESTIONE DEL CONTO>

                    .Item("pv_annpart") = nPv_annpart
                    .Item("pv_alfpart") = strPv_alfpart
                    .Item("pv_numpart") = lPv_numpart

                    .Item("pv_totfatt") = dPv_totfatt
                    .Item("pv_totomag") = dPv_totomag
                    .Item("pv_totomagv") = dPv_totomagv

                    .Item("pv_segno") = 1
                    .Item("pv_impopv") = dPv_impopv
                    .Item("pv_provv") = dPv_provv
                    .Item("pv_vimpopv") = dPv_vimpopv
                    .Item("pv_vprovv") = dPv_vprovv
                    .Item("pv_impvmat") = 0
                    .Item("pv_vimpvmat") = 0

                    ' The paid amount comes from the existing-record lookups. It is 0 here unless
                    ' ApriProvvig changed it, since this branch runs only when no record was
                    ' found.
                    .Item("pv_impvpag") = dPv_impvpag
                    .Item("pv_vimpvpag") = 0

                    ' Same sign rule as the update row, extended to the currency amounts and the
                    ' paid amount. The accrued columns stay 0 either way.
                    If bProvvig2 And dPv_provv < 0 Then
                        .Item("pv_segno") = -1
                        .Item("pv_totfatt") = dPv_totfatt * -1
                        .Item("pv_totomag") = dPv_totomag * -1
                        .Item("pv_totomagv") = dPv_totomagv * -1
                        .Item("pv_impopv") = dPv_impopv * -1
                        .Item("pv_provv") = dPv_provv * -1
                        .Item("pv_vimpopv") = dPv_vimpopv * -1
                        .Item("pv_vprovv") = dPv_vprovv * -1
                        .Item("pv_impvmat") = 0
                        .Item("pv_vimpvmat") = 0
                        .Item("pv_impvpag") = dPv_impvpag * -1
                        .Item("pv_vimpvpag") = 0
                    End If

                    .Item("pv_codpaga") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_codpaga"))
                    ' The payment type is read from the header row's tb_tippaga column, not from a
                    ' tm_ column.
                    .Item("pv_tippaga") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tb_tippaga"))

                    .Item("pv_flag") = NTSCStr(strPv_flag)
                    .Item("pv_origine") = strOrigine
                    .Item("pv_tipotass") = NTSCStr(strTipotass)
                    .Item("pv_vtotfatt") = NTSCDec(dPv_vtotfatt)
                    ' The exchange rate is converted from its string form, while the currency code
                    ' is read as an integer.
                    .Item("pv_cambio") = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_cambio").ToString)
                    .Item("pv_codvalu") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_valuta"))
                End With
                dttProvvigINSERT.AcceptChanges()
            End If

            'Fine dell'elaborazione della fattura saldata
            drTestmag = Nothing

            ' True only means the row was queued. Nothing is written to the database here.
            Return True

        Catch ex As Exception
            ' Depending on GestErrorCallThrow, the error is either rethrown as NTSException or
            ' raised as a remote event. In the second case the function ends without a Return, so
            ' it yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Keeps the older parameter list: all arguments are passed through and dttProvvig stays ByRef,
    ''' so the caller sees any table the longer overload assigns.
    ''' </summary>
    Public Overridable Function ProvvigioniPagate(ByVal strDatdocini As String, _
                              ByVal strDatdocfin As String, _
                              ByVal nAgenteini As Integer, _
                              ByVal nAgentefin As Integer, _
                              ByVal bTipoDocumentoA As Boolean, _
                              ByVal bTipoDocumentoD As Boolean, _
                              ByVal bTipoDocumentoE As Boolean, _
                              ByVal bTipoDocumentoN As Boolean, _
                              ByVal bTipoDocumentoC As Boolean, _
                              ByVal bTipoDocumentoF As Boolean, _
                              ByVal bTipoDocumentoS As Boolean, _
                              ByVal bTipoDocumentoP As Boolean, _
                              ByVal bTipoDocumentoB As Boolean, _
                              ByVal bRielabora As Boolean, _
                              ByVal bCancellaProvvigioni As Boolean, _
                              ByVal nTipoBF As Integer, _
                              ByRef dttProvvig As datatable) As Boolean

        Try
            ' The only change is a literal False inserted between bTipoDocumentoB and bRielabora
            ' in the call to the longer overload.
            Return ProvvigioniPagate(strDatdocini, _
                              strDatdocfin, _
                              nAgenteini, _
                              nAgentefin, _
                              bTipoDocumentoA, _
                              bTipoDocumentoD, _
                              bTipoDocumentoE, _
                              bTipoDocumentoN, _
                              bTipoDocumentoC, _
                              bTipoDocumentoF, _
                              bTipoDocumentoS, _
                              bTipoDocumentoP, _
                              bTipoDocumentoB, _
                              False, _
                              bRielabora, _
                              bCancellaProvvigioni, _
                              nTipoBF, _
                              dttProvvig)

        Catch ex As Exception
            ' Error handling matches ElaboraIncassatoTotale: either an NTSException is thrown, or
            ' a remote event is raised and False is returned.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
