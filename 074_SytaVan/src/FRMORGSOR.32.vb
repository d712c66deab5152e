' Code-behind helpers for a document-entry form with a header row in `oCleGsor.dttET` and
' `dsGsor.Tables("TESTA")`, detail rows in the `grvRighe` grid (`dsGsor` table `CORPO`), and a
' per-row table of 24 size quantities (`CORPOTC`). They build semicolon-delimited label strings
' and open the `BSMGETTE` printing child. They exchange prices with the `FRMMGLIST` child through
' a `CLE__CLDP` parameter object. They also fill a two-row size grid, show availability and
' applied discount for a row, resolve `#` placeholders, and switch fields between local and
' foreign currency. Most methods read the grid's current row and header row 0, so both must exist
' when they run.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True on every path that completes, including the cases where nothing is printed;
    ''' after an exception is logged the function returns the default False. nCome 0 prints labels
    ''' for the focused row's article, and any other value prints one label request for the whole
    ''' document.
    ''' </summary>
    Public Overridable Function ApriEtichette(ByVal nCome As Integer) As Boolean

        Dim bEtichettaTagliea As Boolean = False
        Dim strNumdoc As String = ""
        Dim strBarcode As String = ""
        Dim strCodart As String = ""
        Dim strQuant As String = ""
        Dim drSel() As DataRow
        Dim dttTagl As New DataTable
        Dim dttDestinaz As New DataTable
        Dim i As Integer

        Try

            ' Row mode does nothing if there is no current row or its article code is blank.
            If nCome = 0 Then
                If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                    strCodart = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
                    If strCodart.Trim <> "" Then
                        ' The code is padded with spaces or cut to exactly `CodartMaxLen`
                        ' characters, so "AB" with a length of 5 becomes "AB   ".
                        strCodart = strCodart.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
                        'Cerco la tagliea dell'articolo
                        If oMenu.ValCodiceDb(strCodart, DittaCorrente, "ARTICO", "S", "", dttTagl, "", "", "") Then
                            ' The size-grid label is chosen only when the article has a nonzero
                            ' `ar_codtagl` and that code is found in `TABTAGL`; otherwise the
                            ' plain article label with a single quantity is used.
                            If NTSCInt(dttTagl.Rows(0)("ar_codtagl")) <> 0 Then
                                If oMenu.ValCodiceDb(NTSCStr(dttTagl.Rows(0)("ar_codtagl")), DittaCorrente, "TABTAGL", "N", "", dttDestinaz, "", "", "") Then
                                    bEtichettaTagliea = True
                                End If
                            End If
                        End If
                        If bEtichettaTagliea Then
                            ' The size quantities are found by the full document key plus row
                            ' number; text keys are quoted through `CStrSQL`, numeric ones are
                            ' inserted as plain numbers.
                            drSel = dsGsor.Tables("CORPOTC").Select("codditt = " & CStrSQL(DittaCorrente) & " AND ec_tipork = " & CStrSQL(grvRighe.NTSGetCurrentDataRow("ec_tipork")) & _
             " AND ec_anno = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_anno")) & _
             " AND ec_serie = " & CStrSQL(grvRighe.NTSGetCurrentDataRow("ec_serie")) & _
             " AND ec_numdoc = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_numdoc")) & _
             " AND ec_riga = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_riga")))
                            ' With no size row for this line, the method still reports success but
                            ' prints nothing.
                            If drSel.Length = 0 Then Return True

                            strBarcode = "ATC;" & strCodart & ";"
                            i = 1
                            ' Runs for i = 1 to 24 and pads i to two digits (3 becomes "03"), so
                            ' each pass appends the heading `tb_dest03` and then the quantity
                            ' `ec_quant03`. The result is "ATC;code;" followed by 48 fields, each
                            ' ending in ";".
                            Do Until i = 25
                                strBarcode = strBarcode & NTSCStr(dttDestinaz.Rows(0)("tb_dest" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
                                strBarcode = strBarcode & NTSCStr(drSel(0)("ec_quant" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
                                i = i + 1
                            Loop

                            oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 130414428662140856, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strBarcode, True, True)
                        Else
                            ' Lines with zero or negative quantity produce no label.
                            If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_quant")) > 0 Then
                                ' The quantity is right-aligned in 9 characters, so 12 becomes
                                ' seven spaces then "12"; `Strings.Right` keeps only the last 9
                                ' characters if the number is longer.
                                strQuant = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_quant")).ToString.PadLeft(9)
                                strQuant = Strings.Right(strQuant, 9)
                                strBarcode = "ART;" & strCodart & ";" & strQuant & ";"

                                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128776135292156000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strBarcode, True, True)
                            End If

                        End If
                    End If
                End If
            Else
                ' The document number is right-aligned to 9 characters the same way, and the
                ' string ends with a fixed 9-character field of eight spaces and "0".
                strNumdoc = NTSCInt(oCleGsor.dttET.Rows(0)("et_numdoc")).ToString.PadLeft(9)
                strNumdoc = Strings.Right(strNumdoc, 9)

                strBarcode = "ORD;" & oCleGsor.dttET.Rows(0)("et_tipork").ToString & ";" & _
                 NTSCInt(oCleGsor.dttET.Rows(0)("et_anno")).ToString & ";" & _
                 oCleGsor.dttET.Rows(0)("et_serie").ToString & ";" & strNumdoc & ";        0;"

                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128553214063728000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strBarcode, True, True)
            End If
            Return True

        Catch ex As Exception
            ' The error is logged and shown by `GestError`, and its return value is not used.
            Dim strFunction As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Opens the price-list child for the focused row and copies the chosen price back into the
    ''' row. Returns False on any failed check, cancellation or exception. nTipoCol only matters in
    ''' local currency, where 0 targets `ec_prezzo` and any other value targets `ec_preziva`.
    ''' </summary>
    Public Overridable Function ApriVisualizzaListini(ByVal nTipoCol As Integer) As Boolean

        Dim rRetLis As DataRow
        Dim nIndGriglia As Integer
        Dim clpIn As CLE__CLDP = Nothing
        Dim aRetFiltro As String() = Nothing

        Try

            nIndGriglia = 0

            ' The grid control itself must have focus; this checks the grid, not which column is
            ' focused.
            If grRighe.Focused = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128680972342812500, "Posizionarsi prima su una riga di griglia in una colonna prezzo"))

                Return False
            End If

            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128680973032031250, "Inserire prima il codice articolo"))
                Return False
            End If

            ' Aggiunta per verificare che UMPrz=S sull'articolo non si abbia possibilità di riportare il prezzo in quanto
            'il prezzo che si trova in ListiniDL è riferito alla UM principale.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480725404383, _
                                       "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbNewLine & _
                                       "riferiti ad una unità di misura diversa dalla principale."))
                Return False
            End If

            ' Document type "H" is allowed only when `oCleGsor.bTerzista` is True.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And oCleGsor.bTerzista = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135985532000, _
                                       "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Return False
            End If

            ' The inputs are the article, the document date text, the row phase and the header
            ' account. `dPar4` and `dPar5` are reset to 0 so a 0 left after the child closes means
            ' no price was chosen.
            clpIn = New CLE__CLDP
            clpIn.Ditta = DittaCorrente
            clpIn.strNomProg = "BNORGSOR"
            clpIn.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            clpIn.strPar2 = edet_datdoc.Text
            clpIn.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
            clpIn.dPar3 = NTSCInt(edEt_conto.Text)
            clpIn.dPar4 = 0
            clpIn.dPar5 = 0
            clpIn.ctlPar1 = Nothing
            oMenu.RunChild("SytaVan", "FRMMGLIST", "", DittaCorrente, "", "BNMGDOCU", clpIn, "", True, True)

            ' The child is opened with a True argument and its results are read right after this
            ' call returns.
            If clpIn.dPar4 = 0 Then
                Return False
            End If

            ' The child returns the currency of the chosen price in `dPar5`, and it must equal the
            ' document currency; for example 0 against 2 is rejected.
            If NTSCInt(edEt_valuta.Text) <> NTSCInt(clpIn.dPar5) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480855563965, _
                                       "Non è possibile riportare il prezzo in quanto il prezzo selezionato riporta una valuta " & _
                                       "(|" & _
                                       clpIn.dPar5.ToString & _
                                       "|)" & _
                                       " diversa da quella del documento corrente (|" & _
                                       edEt_valuta.Text & _
                                       "|)."))
                Return False
            End If

            ' When the child also returns the list row, its price-type code and net flag are
            ' copied onto the grid row together with the price.
            If clpIn.ctlPar1 Is Nothing = False Then
                rRetLis = clpIn.ctlPar1
                grvRighe.NTSGetCurrentDataRow("ec_codtpro") = rRetLis.Item("lc_codtpro")
                grvRighe.NTSGetCurrentDataRow("ec_flprznet") = rRetLis.Item("lc_netto")
            End If

            ' A nonzero document currency means the price goes into the foreign-currency column.
            If NTSCInt(edEt_valuta.Text) <> 0 Then
                grvRighe.NTSGetCurrentDataRow("ec_prezvalc") = clpIn.dPar4
            Else
                If nTipoCol = 0 Then
                    grvRighe.NTSGetCurrentDataRow("ec_prezzo") = clpIn.dPar4
                Else
                    grvRighe.NTSGetCurrentDataRow("ec_preziva") = clpIn.dPar4
                End If
            End If

            ' Moves the grid to the next column after the price is written.
            grvRighe.NTSMoveNextColunn()

            Return True

        Catch ex As Exception
            Dim strFunction As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Shows or hides `grTco` for the focused row and refills it. Returns True on every path that
    ''' completes and False after a logged exception. While the form is unloading it returns at once
    ''' and leaves the grid as it is.
    ''' </summary>
    Public Overridable Function GestisciGrigliaTCO() As Boolean

        Dim dttTagl As New DataTable
        Dim drTCO() As DataRow
        Dim nColonna As Integer = 0
        Dim nNumCol As Integer = 0

        Try

            If oCleGsor.bInUnload Then
                Return True
            End If

            ' When `bModTCO` is off the size grid is never shown.
            If oCleGsor.bModTCO = False Then
                grTco.Visible = False
                Return True
            End If

            If grvRighe.FocusedRowHandle < 0 Then
                grTco.Visible = False

            Else

                If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    grTco.Visible = False
                Else

                    ' Rows whose `xxo_codtagl` is 0 have no size set, so the grid is hidden for
                    ' them.
                    If NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) = 0 Then
                        grTco.Visible = False
                    Else

                        GctlSetVisEnab(grTco, True)
                        oMenu.ValCodiceDb(NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")).ToString, _
                                                        DittaCorrente, _
                                                        "TABTAGL", _
                                                        "N", _
                                                        "", _
                                                        dttTagl, _
                                                        "", _
                                                        "", _
                                                        "")

                        If dttTagl.Rows.Count > 0 Then
                            For nColonna = 0 To grvTco.Columns.Count - 1
                                ' The column number comes from the last two characters of the
                                ' column name, so "ec_quant07" gives 7 and its caption comes from
                                ' `tb_dest07`. Columns whose suffix gives 0 keep their caption and
                                ' visibility.
                                nNumCol = NTSCInt(grvTco.Columns(nColonna).Name.Substring(grvTco.Columns(nColonna).Name.Length - 2))
                                If nNumCol <> 0 Then
                                    grvTco.Columns(nColonna).Caption = NTSCStr(dttTagl.Rows(0)("tb_dest" & nNumCol.ToString.PadLeft(2, "0"c)))
                                    ' Sizes with an empty heading are hidden, so only the sizes
                                    ' defined in the `TABTAGL` entry appear.
                                    If NTSCStr(grvTco.Columns(nColonna).Caption).Trim = "" Then
                                        grvTco.Columns(nColonna).Visible = False
                                    Else
                                        GctlSetVisEnab(grvTco.Columns(nColonna), True)
                                    End If
                                End If
                            Next
                        End If

                        dttTagl.Clear()

                        ' On first use a schema-only copy of `CORPOTC` named `TEMPTCO` is created
                        ' and bound to the grid. Later calls reuse it and only clear its rows.
                        If dsGrvTCO.Tables.Count = 0 Then
                            dsGrvTCO.Tables.Add(dsGsor.Tables("CORPOTC").Clone)
                            dsGrvTCO.Tables(0).TableName = "TEMPTCO"
                            dcGsorTCO.DataSource = dsGrvTCO.Tables("TEMPTCO")
                            grTco.DataSource = dcGsorTCO
                        End If

                        dsGrvTCO.Tables("TEMPTCO").Clear()
                        ' The size row is matched on the row number alone.
                        drTCO = dsGsor.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString)
                        If drTCO.Length > 0 Then
                            ' The same row is imported twice. Row 0 shows the ordered quantities,
                            ' and row 1 has each `ec_quantNN` overwritten by `ec_quaevaNN` (for
                            ' example `ec_quant05` takes `ec_quaeva05`), so both lines share the
                            ' same columns.
                            dsGrvTCO.Tables("TEMPTCO").ImportRow(drTCO(0))
                            dsGrvTCO.Tables("TEMPTCO").ImportRow(drTCO(0))
                            nColonna = 1
                            Do Until nColonna > 24
                                dsGrvTCO.Tables("TEMPTCO").Rows(1)("ec_quant" & nColonna.ToString("00")) = NTSCDec(dsGrvTCO.Tables("TEMPTCO").Rows(1)("ec_quaeva" & nColonna.ToString("00")))
                                nColonna += 1
                            Loop
                        End If

                        ' Marks the display rows as unchanged so they do not appear as pending
                        ' edits.
                        dsGrvTCO.Tables("TEMPTCO").AcceptChanges()
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            Dim strFunction As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function


    ''' <summary>
    ''' Fills the availability, net availability, ordered, committed and last-cost boxes for an
    ''' article in a warehouse, phase and commitment. The optional `strGescomm` defaults to "?" and
    ''' is passed through unchanged.
    ''' </summary>
    Public Overridable Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, _
                                                      ByVal nMagaz As Integer, _
                                                      ByVal nFase As Integer, _
                                                      ByVal lCommeca As Integer, _
                                                      Optional ByVal strGescomm As String = "?")

        ' 999999999 is the starting value of every figure and is also what the boxes show when the
        ' figure is still that value after the read.
        Dim impDispon As Decimal = 999999999
        Dim impDispNetta As Decimal = 999999999
        Dim impImpegnato As Decimal = 999999999
        Dim impOrdinato As Decimal = 999999999
        Dim impCosto As Decimal = 999999999

        Try

            ' The cost variable is passed before ordered and committed, following the argument
            ' order of `Leggidisponibilita`.
            oCleGsor.Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, impDispon, impDispNetta, impCosto, impOrdinato, impImpegnato, 0, strGescomm)

            ' Only the two availability values are tested; when both are still 999999999, the
            ' ordered and committed boxes also show 999999999 whatever values they hold.
            If impDispon = 999999999 And impDispNetta = 999999999 Then
                edDispon.Text = "999999999"
                edDispNetta.Text = "999999999"
                edOrdinato.Text = "999999999"
                edImpegnato.Text = "999999999"
            Else
                edDispon.Text = impDispon.ToString
                edDispNetta.Text = impDispNetta.ToString
                edOrdinato.Text = impOrdinato.ToString
                edImpegnato.Text = impImpegnato.ToString
            End If

            ' Cost is checked on its own, so a real cost can show even when availability is the
            ' placeholder.
            If impCosto = 999999999 Then
                edUltCost.Text = "999999999"
            Else
                edUltCost.Text = impCosto.ToString

            End If

        Catch ex As Exception
            Dim strFunction As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Answers `#TIPORK`, `#ANNO`, `#SERIE` and `#NUMDOC` in any letter case from header row 0, so
    ''' "#anno" returns `et_anno`. Any other `#` name returns a message holding the name as typed.
    ''' Input without `#` goes to the base class. `strIn` must not be empty, because `Substring(0,
    ''' 1)` needs one character.
    ''' </summary>
    Public Overrides Function ResolveField(ByVal strIn As String) As String

        Dim strPrimoChar As String = strIn.Substring(0, 1)
        Dim strMid As String

        If strPrimoChar = "#" Then
            strMid = UCase(Mid(strIn, 2))
            Select Case strMid
                Case "TIPORK" : Return dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString
                Case "ANNO" : Return dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString
                Case "SERIE" : Return dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString
                Case "NUMDOC" : Return dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString

                Case Else
                    Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"

            End Select
        Else
            Return MyBase.ResolveField(strIn)
        End If

    End Function


    ''' <summary>
    ''' Any text other than "0" in the currency box is treated as foreign currency.
    ''' </summary>
    Public Overridable Sub SettaCampiValuta()

        If edEt_valuta.Text <> "0" Then
            ' Disabilito forzatamente

            ' Stessa cosa per abbuoni e pagamento anticipato e spesa incasso
            GctlSetVisEnab(edEt_cambio, False)
            GctlSetVisEnab(edEt_speaccv, False)
            GctlSetVisEnab(edEt_speimbv, False)
            GctlSetVisEnab(edEt_pagatov, False)
            GctlSetVisEnab(edEt_abbuonov, False)

            ' In foreign currency the foreign-price column is shown, and the VAT-inclusive option
            ' is unchecked and locked.
            ec_prezvalc.Visible = True

            ckEt_scorpo.Enabled = False
            ckEt_scorpo.Checked = False

            GctlSetVisEnab(lbValuta, True)
            GctlSetVisEnab(edEt_speaccv, True)
            GctlSetVisEnab(edEt_speimbv, True)
            GctlSetVisEnab(edEt_speincv, True)
            GctlSetVisEnab(edEt_bolliv, True)
            GctlSetVisEnab(edEt_totmercev, True)
            GctlSetVisEnab(edTotSpesev, True)
            GctlSetVisEnab(edTotImponibv, True)
            GctlSetVisEnab(edTotIvav, True)
            GctlSetVisEnab(edEt_totdocv, True)
            GctlSetVisEnab(edEt_totomagv, True)
            GctlSetVisEnab(edTotalev, True)
            GctlSetVisEnab(edEt_pagatov, True)
            GctlSetVisEnab(edEt_abbuonov, True)
            GctlSetVisEnab(edResiduov, True)

            ' Local prices cannot be edited in foreign currency, so prices are entered only in
            ' `ec_prezvalc`.
            ec_prezzo.Enabled = False
        Else
            ' In local currency every foreign-currency amount box and the foreign-price column are
            ' hidden.
            edEt_cambio.Enabled = False
            edEt_speaccv.Enabled = False
            edEt_speimbv.Enabled = False
            edEt_pagatov.Enabled = False
            edEt_abbuonov.Enabled = False

            ec_prezvalc.Visible = False
            lbValuta.Visible = False
            edEt_speaccv.Visible = False
            edEt_speimbv.Visible = False
            edEt_speincv.Visible = False
            edEt_bolliv.Visible = False
            edEt_totmercev.Visible = False
            edTotSpesev.Visible = False
            edTotImponibv.Visible = False
            edTotIvav.Visible = False
            edEt_totdocv.Visible = False
            edEt_totomagv.Visible = False
            edTotalev.Visible = False
            edEt_pagatov.Visible = False
            edEt_abbuonov.Visible = False
            edResiduov.Visible = False

            GctlSetVisEnab(ec_prezzo, False)

            ' With no detail rows and the VAT-inclusive option unchecked, the currency box is
            ' locked, except for type "H" documents when `bModPM` is on.
            If ckEt_scorpo.Checked = False And dsGsor.Tables("CORPO").Rows.Count = 0 Then
                If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And oCleGsor.bModPM = True Then
                    ' anche il valore di è default
                Else
                    GctlSetVisEnab(edEt_valuta, False)
                End If
            End If

            ' The VAT-inclusive option is locked whenever the document has no detail rows.
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then
                GctlSetVisEnab(ckEt_scorpo, False)
            End If

        End If
    End Sub

    'questo serve per mostare lo sconto applicato
    Public Overridable Sub CalcolaSceffAppl(ByVal nRiga As Integer)
        ' Shows the list price and the discount actually applied for row nRiga. For example, price
        ' 100 with discount 1 at 10 and discount 2 at 5 gives net 100 × 0.9 × 0.95 = 85.5 (minus
        ' `ec_scontv`); with list price 120 the applied discount is (120 − 85.5) / 120 × 100 =
        ' 28.75.
        Dim impPrezzoPrelist As Decimal = 0
        Dim impPrezzo As Decimal
        Dim impPrezNet As Decimal = 0
        Dim drCorpo() As DataRow

        Try

            'Controllo visualizzati in griglia
            drCorpo = dsGsor.Tables("CORPO").Select("ec_riga = " & nRiga.ToString)

            ' A row number not in `CORPO` leaves both boxes unchanged.
            If drCorpo.Length = 0 Then Exit Sub

            'Prezzo preso lo stesso iva o non ivato
            If dsGsor.Tables("TESTA").Rows(0)("et_scorpo").ToString = "S" And oCleGsor.bPrelistIvato = True Then
                ' The VAT-inclusive price is used only when the header has `et_scorpo` "S" and
                ' `bPrelistIvato` is True, so it is compared with a list price of the same kind.
                impPrezzo = NTSCDec(drCorpo(0)("ec_preziva"))
            Else
                impPrezzo = NTSCDec(drCorpo(0)("ec_prezzo"))
            End If

            'Per calcolo sconto serve prezzo netto
            'Calcolo quindi i vari sconti 
            impPrezNet = impPrezzo * (100 - NTSCDec(drCorpo(0)("ec_scont1"))) / 100 * _
                            (100 - NTSCDec(drCorpo(0)("ec_scont2"))) / 100 * _
                            (100 - NTSCDec(drCorpo(0)("ec_scont3"))) / 100 * _
                            (100 - NTSCDec(drCorpo(0)("ec_scont4"))) / 100 * _
                            (100 - NTSCDec(drCorpo(0)("ec_scont5"))) / 100 * _
                            (100 - NTSCDec(drCorpo(0)("ec_scont6"))) / 100 * _
                            (100 - NTSCDec(drCorpo(0)("ec_scontp"))) / 100 - _
                            NTSCDec(drCorpo(0)("ec_scontv"))

            'Prezzo di listino
            impPrezzoPrelist = NTSCDec(drCorpo(0)("ec_prelist"))

            'Riporto prelistino in edit
            edPreList.Text = impPrezzoPrelist.ToString()

            'Calcolo lo 'sconto applicato' solo se specificati il prezzo netto ed il prezzo listino
            If impPrezNet <> 0 And impPrezzoPrelist <> 0 Then
                'SCONTO APPLICATO! = (prelistino-prezzonetto)/prelistino*100
                edSconto.Text = ArrDbl(((impPrezzoPrelist - impPrezNet) / impPrezzoPrelist) * 100, 2).ToString
            Else
                ' A zero net or list price shows 0, which also avoids dividing by a zero list
                ' price.
                edSconto.Text = "0"
            End If

        Catch ex As Exception
            ' Unlike the other methods here, the error is logged without a message and rethrown as
            ' `NTSException`, so the caller must handle it.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub


End Class
