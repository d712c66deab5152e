' Works out and shows a document line's effective discount against its list price, opens the
' promotions program for an article, and imports sales orders into the document through selection
' zooms in three modes ("T", "R", "B"). All of it reads and writes the document data in dsBoll and
' in oCleBoll.dttET (the header) and oCleBoll.dttEC (the lines), and uses the line at
' dcBollRighe.Position as the current grid row. SelezionaOrdini validates the header, saves or
' keeps the current line, gets the customer account, runs the zoom for the mode, and then hands
' the returned table to oCleBoll.ImportaOrdini. ProponiEvasioneOrdini calls SelezionaOrdini("R")
' when a new line matches open orders. RigaConArticoloOk is a guard that returns False and shows a
' message unless the body tab, a grid row and its article code are all present.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress
Imports DevExpress.XtraGrid.Views.Grid

Imports SytaVan.CLN__STD


Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Calcola lo sconto applicato all'articolo ed eventualmente lo propone
    ''' </summary>
    ''' <param name="nRiga"></param>
    ''' <remarks></remarks>
    Public Overridable Sub CalcolaSceffAppl(ByVal nRiga As Integer)
        Dim decPrezzo As Decimal = 0
        Dim decPrezzoScontato As Decimal = 0
        Dim decPrelist As Decimal = 0

        Try
            ' The line is looked up by its ec_riga number in the CORPO table. Only the first match
            ' is used.
            Dim rowCorpo As DataRow() = dsBoll.Tables("CORPO").Select("ec_riga = " & nRiga.ToString)

            ' If no line has that number, the editors are left as they were and
            ' AggiornaWingArticoInfo is not called.
            If rowCorpo.Length = 0 Then Exit Sub

            ' The VAT-inclusive price ec_preziva is used only when the header's et_scorpo is "S"
            ' and bPrelistIvato is set. Otherwise ec_prezzo is used. And evaluates both operands.
            If dsBoll.Tables("TESTA").Rows(0)("et_scorpo").ToString = "S" And oCleBoll.bPrelistIvato Then
                decPrezzo = NTSCDec(rowCorpo(0)("ec_preziva"))
            Else
                decPrezzo = NTSCDec(rowCorpo(0)("ec_prezzo"))
            End If

            ' The percentage discounts are applied in cascade, each on the price left by the
            ' previous one, and the value discount ec_scontv is subtracted last. Example: price
            ' 100, scont1 10, scont2 5, others 0, scontv 2 gives 100 × 0.90 = 90, then 90 × 0.95 =
            ' 85.5, then 85.5 − 2 = 83.5.
            decPrezzoScontato = decPrezzo * (100 - NTSCDec(rowCorpo(0)("ec_scont1"))) / 100 *
                (100 - NTSCDec(rowCorpo(0)("ec_scont2"))) / 100 *
                (100 - NTSCDec(rowCorpo(0)("ec_scont3"))) / 100 *
                (100 - NTSCDec(rowCorpo(0)("ec_scont4"))) / 100 *
                (100 - NTSCDec(rowCorpo(0)("ec_scont5"))) / 100 *
                (100 - NTSCDec(rowCorpo(0)("ec_scont6"))) / 100 *
                (100 - NTSCDec(rowCorpo(0)("ec_scontp"))) / 100 -
                NTSCDec(rowCorpo(0)("ec_scontv"))

            decPrelist = NTSCDec(rowCorpo(0)("ec_prelist"))

            edPreList.Text = decPrelist.ToString

            ' A zero list price would make the division below fail, and a zero discounted price is
            ' shown as a zero discount, so both cases fall to "0".
            If decPrezzoScontato <> 0 And decPrelist <> 0 Then

                ' The percentage is (list − discounted) / list × 100, passed to ArrDbl with 2.
                ' Example: list 100, discounted 83.5 gives 16.5. If the discounted price is above
                ' the list price the result is negative: list 80, discounted 100 gives −25.
                Dim Valore As Decimal = ArrDbl((((decPrelist - (decPrezzoScontato)) / decPrelist)) * 100, 2)

                'Controllo se il valore è fuori dal range previsto per i Decimal sulla Griglia.
                If Valore < -999999999D Then 'Il valore è minore del minimo permesso. Forzo il campo a ciò che è permesso. 
                    ' The value is clamped to the grid's decimal range before display. The lower
                    ' bound is −999999999 and the upper bound 9999999999.
                    edSconto.TextDec = -999999999D
                ElseIf Valore > 9999999999D Then 'Il valore è maggiore del massimo permesso. Forzo il campo a ciò che è permesso.  
                    edSconto.TextDec = 9999999999D
                Else 'Assegno il valore così come raffigurato dalla formula.
                    ' In range, the same expression is evaluated again and written through Text
                    ' rather than TextDec.
                    edSconto.Text = ArrDbl((((decPrelist - (decPrezzoScontato)) / decPrelist)) * 100, 2).ToString
                End If
            Else
                edSconto.Text = "0" 'Imposto lo sconto a 0.
            End If

            ' The article info panel is refreshed only after both editors have been set.
            Me.AggiornaWingArticoInfo()

        Catch ex As System.Exception
            ' Errors are reported through GestErr and the editors keep whatever was already
            ' written.
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Lancia l'applicativo delle promozioni per ottenere lo sconto/supplemento sul prelistino riportandolo nella gestione della vendita
    ''' </summary>
    ''' <param name="strCodart">Codice articolo da trattare</param>
    ''' <param name="strDatdoc">data documento</param>
    Public Overridable Function LeggiPromozioni(ByVal strCodart As String, ByVal strDatdoc As String) As Integer

        Try
            ' Inp is the parameter object shared with the child program: it carries the article,
            ' the document date, the customer account and the price list in, and the result out in
            ' dPar1.
            Dim Inp As New CLE__CLDP
            Inp.Ditta = DittaCorrente
            Inp.strNomProg = "BNVEBOLL"
            Inp.strPar1 = strCodart
            Inp.strPar2 = strDatdoc
            Inp.lContoCF = edEt_conto.TextInt
            Inp.nListino = edEt_listino.TextInt
            ' dPar1 is reset so that a child that writes nothing yields 0.
            Inp.dPar1 = 0

            ' The promotions form is opened with Inp, and dPar1 is read back only after RunChild
            ' returns.
            oMenu.RunChild("SytaVan", "FRMMGPROA", "", DittaCorrente, "", "BNMGPROA", Inp, "", True, True)

            ' On an exception the function ends without Return, so it yields the Integer default
            ' 0.
            Return NTSCInt(Inp.dPar1)

        Catch ex As System.Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Lancia lo zoom degli ordini di vendita e gestisce la riga con quantità minore di zero
    ''' </summary>
    ''' <param name="strTipo">"T"-Totale cliente  "R"-Riga selezionata  "B"-Ordini BNNOTE.HEL</param>
    Public Overridable Sub SelezionaOrdini(ByVal strTipo As String)
        Dim lContoCF As Integer = 0
        Dim Inp As New CLE__CLDP
        Dim decQta As Decimal = 0
        Dim CodArt As String = ""
        Dim Fase As Integer = 0

        Try
            ' strIn is cleared so that a value left by an earlier zoom is not taken as an account
            ' chosen in ZOOMANAGRA below.
            NTSZOOM.strIn = ""
            ValidaLastControl()

            ' With mode "T" and no account yet, the header check is skipped. In every other case
            ' OkTestata must pass, otherwise focus goes back to the tab control and nothing
            ' happens.
            If NTSCInt(edEt_conto.Text) = 0 And strTipo = "T" Then
                'errore non effettuo validazione
            Else
                If Not oCleBoll.OkTestata Then
                    tsBoll.Focus()
                    Exit Sub
                End If
            End If

            ' Orders cannot be taken for the private generic customer, meaning when lConclpriv is
            ' non-zero and equals the header account.
            If oCleBoll.lConclpriv = NTSCInt(oCleBoll.dttET.Rows(0)("et_conto")) _
                And oCleBoll.lConclpriv <> 0 _
                Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115238328000, "Impossibile acquisire gli ordini di un cliente generico privato."))
                Exit Sub
            End If

            'In tutti e tre le casistiche salvo il record corrente
            If strTipo = "T" Then
                ' In mode "T" the current line is always saved first, and a failed save cancels
                ' the selection.
                If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                    Exit Sub
                End If
            ElseIf "B" = strTipo AndAlso cbTipoDoc.SelectedValue = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128709715844375000, "Funzionalità non disponibile sui documenti di tipo 'Carico di produzione'."))
                Exit Sub
            Else
                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    ' In modes "R" and "B" a line that is still Added is not saved here. It is
                    ' reverted later via RecordRipristina once orders have been chosen. Lines that
                    ' were changed but are not new are saved, and a failed save cancels.
                    If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then
                    ElseIf Not oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Unchanged Then
                        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                            Exit Sub
                        End If
                    End If

                End If
            End If


            'chiede il conto
            If oCleBoll.bChiediContoOrdini And "B" <> strTipo Then
                With Inp
                    .bVisGriglia = True
                    .bTipoProposto = True
                    .nMastro = 0
                    If oCleBoll.IsDocumentoEmesso(dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString, False) Then
                        .strTipo = "C"
                    Else
                        .strTipo = "F"
                    End If
                End With
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, Inp)
                If NTSZOOM.strIn <> "" Then
                    lContoCF = NTSCInt(NTSZOOM.strIn)
                Else
                    Exit Sub
                End If
            Else
                lContoCF = NTSCInt(edEt_conto.Text)
            End If

            Select Case strTipo
                Case "T"

                    'Lancio lo zoom degli ordini
                    If oCleBoll.bApplicaFiltroDestInSelOrd Then
                        ' With bApplicaFiltroDestInSelOrd the order filter is narrowed to the
                        ' header's destination code.
                        Inp.strDescr = oCleBoll.GetWhereHltd(lContoCF) + " AND td_coddest = " + edEt_coddest.TextInt.ToString
                    Else
                        Inp.strDescr = oCleBoll.GetWhereHltd(lContoCF)
                    End If
                    Inp.strTipo = oCleBoll.dttET.Rows(0)("et_tipork").ToString
                    Inp.nTipologia = 1  'Evasione totale cliente
                    Inp.nCodStab = oCleBoll.dtoGestStab.nCodStab
                    Inp.strNomProg = "BNVEBOLL"

                    NTSZOOM.ZoomStrIn("ZOOMTESTORD", DittaCorrente, Inp)
                Case "R" 'Chiamata dalla riga del corpo del documento
                    'SE LO ZOOM DI RITORNO PREVEDE DI SPOSTARE LA RIGA DEL CORPO ALLORA MI METTO IN INSERIMENTO

                    If grRighe.Focused Then
                        If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                            If CType(grvRighe, NTSGridView).FocusedColumn.Name = "ec_codart" Then
                                grvRighe.NTSMoveNextColunn()
                            End If

                            CodArt = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
                            Fase = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
                            decQta = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_quant"))
                        End If
                    End If

                    'Evasione ordini select diversa [OC-12471]
                    If oCleBoll.bApplicaFiltroDestInSelOrd Then
                        Inp.strDescr = oCleBoll.GetWhereHlmo(lContoCF) + " AND td_coddest = " + edEt_coddest.TextInt.ToString
                    Else
                        Inp.strDescr = oCleBoll.GetWhereHlmo(lContoCF)
                    End If


                    ' When bModGds is set and the header type is A, B, L or M, the filter is
                    ' prefixed with the §BNDSGEST§ marker.
                    If oCleBoll.bModGds AndAlso "ABLM".Contains(oCleBoll.dttET.Rows(0)("et_tipork").ToString) Then
                        Inp.strDescr = "§BNDSGEST§" & Inp.strDescr
                    End If
                    Inp.strTipo = oCleBoll.dttET.Rows(0)("et_tipork").ToString
                    Inp.lContoCF = lContoCF
                    Inp.strCodart = CodArt
                    Inp.nFase = Fase
                    Inp.dImporto = decQta '>> SERVE PER INFO DA VISUALIZZARE NELLO ZOOM (NON FILTRA SOLO VISUALIZZA)
                    ' The header job code is passed only when bPassaCommessaTestataHLMO is set,
                    ' otherwise 0. IIf evaluates both arguments.
                    Inp.lCommessa = NTSCInt(IIf(oCleBoll.bPassaCommessaTestataHLMO, edEt_commeca.Text, 0))
                    Inp.bFlag1 = oCleBoll.bNew
                    Inp.nAnno = NTSCInt(edAnnoDoc.Text)
                    Inp.strAlfpar = edSerieDoc.Text
                    Inp.lNumreg = NTSCInt(edNumDoc.Text)
                    Inp.nTipologia = 2
                    ' Without bConsMultiEvasRigheOrdNote, oParam starts empty and bFlag1 is forced
                    ' to True, overriding the bNew value set above. With it, the document's own
                    ' lines table dttEC is passed in oParam.
                    If Not oCleBoll.bConsMultiEvasRigheOrdNote Then
                        Inp.oParam = Nothing
                        Inp.bFlag1 = True
                    Else
                        Inp.oParam = oCleBoll.dttEC
                    End If
                    ' nMastro is 3 when an article code was read from the row, otherwise 1.
                    Inp.nMastro = NTSCInt(IIf(CodArt <> "", 3, 1))

                    'Nello zoom passo un filtro particolare (nTipologia = 2) che solo se è previsto il documento numerato, mi
                    'restituisce solo gli ordini di vendita per la testata corrente. Se il documento non è numerato lancio
                    'lo zoom standard che va a filtrare tutti gli ordini di vendita senza filtri preimpostati.

                    'TK-2019-032
                    If oApp.oGvar.bModelliDoc Then
                        Inp.strNomProg = "BSVEBOLL"
                        Inp.strCodice = NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_modellidoc"))
                    End If

                    'SE TIPO DOCUMENTO PERMETTE FILTRI SU MAG PASSO MAGAZZINO
                    If NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "T" Then 'TIPO CARICO?
                        ' For type "T" the warehouse is passed only if its code exists in TABMAGA.
                        Dim r() As DataRow = oCleBoll.dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & edEt_magimp.TextInt)
                        If r.Length > 0 Then Inp.nMagaz = edEt_magimp.TextInt
                    End If

                    NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, Inp)

                    ' The zoom's selection comes back in oParam. If it is empty, nothing is
                    ' imported.
                    If Inp Is Nothing Then Exit Sub
                    If Inp.oParam Is Nothing Then Exit Sub

                    ' AcceptChanges is called on the returned table before it is imported.
                    CType(Inp.oParam, DataTable).AcceptChanges()

                Case "B"
                    'Gestione del passaggio del Barcode per quanto riguarda gli ordini di vendita
                    If oCleBoll.bApplicaFiltroDestInSelOrd Then
                        Inp.strDescr = oCleBoll.GetWhereHlmo(lContoCF) + " AND td_coddest = " + edEt_coddest.TextInt.ToString
                    Else
                        Inp.strDescr = oCleBoll.GetWhereHlmo(lContoCF)
                    End If
                    ' In barcode mode several Inp fields carry header values: nAnno gets the
                    ' payment code, nEscomp the destination, strAlfpar et_scorpo, nValuta the
                    ' currency and strTipo the document type from the combo.
                    Inp.nAnno = NTSCInt(edEt_codpaga.Text)
                    Inp.nEscomp = NTSCInt(edEt_coddest.Text)
                    Inp.lContoCF = lContoCF
                    Inp.strAlfpar = oCleBoll.dttET.Rows(0)("et_scorpo").ToString
                    Inp.nValuta = NTSCInt(edEt_valuta.Text)
                    Inp.strTipo = cbTipoDoc.SelectedValue

                    If oApp.oGvar.bModelliDoc Then
                        Inp.strCodice = NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_modellidoc"))
                    End If

                    'A questo punto dovrò andare a popolare dei nuovi campi presenti sull'Ext della Guida Veloce in Evasione Ordini da Barcode
                    If oCleBoll.dttEC.Rows.Count > 0 Then

                        Dim dttRigheDistinte As New DataTable
                        Dim clsGroupBy As New CLEGROUPBY
                        If clsGroupBy.NTSGroupBy(oCleBoll.dttEC, dttRigheDistinte, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga, SUM(ec_quant) AS ec_quant", "ec_oranno > 0 AND ec_ornum > 0 AND ec_orriga > 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga") Then

                            If dttRigheDistinte.Rows.Count > 0 Then
                                Dim dtt As New DataTable
                                With dtt
                                    With .Columns
                                        .Add("tipork", GetType(String))
                                        .Add("anno", GetType(Integer))
                                        .Add("serie", GetType(String))
                                        .Add("numord", GetType(Integer))
                                        .Add("riga", GetType(Integer))
                                        .Add("quant", GetType(Decimal))
                                    End With
                                    .AcceptChanges()

                                    For i As Integer = 0 To dttRigheDistinte.Rows.Count - 1
                                        With dttRigheDistinte.Rows(i)
                                            dtt.Rows.Add(
                                            NTSCStr(.Item("ec_ortipo")),
                                            NTSCInt(.Item("ec_oranno")),
                                            NTSCStr(.Item("ec_orserie")),
                                            NTSCInt(.Item("ec_ornum")),
                                            NTSCInt(.Item("ec_orriga")),
                                            NTSCDec(.Item("ec_quant")))
                                        End With
                                    Next

                                    .AcceptChanges()

                                    Inp.ctlPar1 = dtt
                                End With
                            End If
                        End If
                    End If

                    NTSZOOM.ZoomStrIn("ZOOMMOVORDBARCODE", DittaCorrente, Inp)

                    If Inp.oParam Is Nothing Then Exit Sub

                    ' A non-blank strDescr left after the zoom is copied into the header reference
                    ' et_riferim.
                    If Not String.IsNullOrWhiteSpace(Inp.strDescr) Then
                        dsBoll.Tables("TESTA").Rows(0)("et_riferim") = Inp.strDescr
                    End If

                    ' With size handling, the returned rows are merged into one row per order
                    ' line, with 24 extra per-size quantity columns xx_quadaeva01 to
                    ' xx_quadaeva24.
                    If oCleBoll.bBarcodeGestisciTaglie Then
                        Dim dttFinale As New DataTable
                        dttFinale = CType(Inp.oParam, DataTable).Clone

                        For g As Integer = 1 To 24
                            dttFinale.Columns.Add("xx_quadaeva" & g.ToString("00"), GetType(Decimal))
                        Next

                        dttFinale.AcceptChanges()

                        Dim oCurrentRowQuadPresent() As DataRow = Nothing

                        For Each rowTaglie As DataRow In CType(Inp.oParam, DataTable).Rows

                            ' The loop looks up the order line by its key. If it is missing, the
                            ' returned row is imported with its total and size quantities set to
                            ' 0, and the next pass of the loop finds it and exits. So each key is
                            ' imported once.
                            Do
                                oCurrentRowQuadPresent = dttFinale.Select("mo_tipork = " & CStrSQL(NTSCStr(rowTaglie("mo_tipork"))) & " and mo_anno = " & NTSCInt(rowTaglie("mo_anno")) & " and mo_serie = " & CStrSQL(NTSCStr(rowTaglie("mo_serie"))) & " and mo_numord = " & NTSCInt(rowTaglie("mo_numord")) & " and mo_riga = " & NTSCInt(rowTaglie("mo_riga")))
                                If oCurrentRowQuadPresent.Length <> 0 Then Exit Do

                                dttFinale.ImportRow(rowTaglie)
                                dttFinale.Rows(dttFinale.Rows.Count - 1).Item("xx_quadaeva") = 0

                                For i As Integer = 1 To 24
                                    dttFinale.Rows(dttFinale.Rows.Count - 1).Item("xx_quadaeva" & i.ToString("00")) = 0
                                Next

                            Loop

                            ' The total is built only by this addition. Because the imported copy
                            ' was zeroed first, the first row is not counted twice. Example: size
                            ' rows of 2 and 3 for one order line give a total of 5.
                            oCurrentRowQuadPresent(0).Item("xx_quadaeva") = NTSCDec(oCurrentRowQuadPresent(0).Item("xx_quadaeva")) + NTSCDec(rowTaglie("xx_quadaeva"))

                            ' The size column is picked by the last two characters of xx_codtagl,
                            ' so "…07" writes xx_quadaeva07. A quantity above the residual
                            ' xx_qtares is stored as 0 unless bConsentiEvasSuperioreTC is set, but
                            ' it stays in the total. A code shorter than 2 characters makes
                            ' Substring throw, which ends in GestErr.
                            If NTSCStr(rowTaglie("xx_taglia")).Trim <> "" Then
                                If NTSCDec(rowTaglie("xx_quadaeva")) <= NTSCDec(rowTaglie("xx_qtares")) OrElse oCleBoll.bConsentiEvasSuperioreTC Then
                                    oCurrentRowQuadPresent(0).Item("xx_quadaeva" & NTSCStr(rowTaglie("xx_codtagl")).Substring(NTSCStr(rowTaglie("xx_codtagl")).Length - 2, 2)) = NTSCDec(rowTaglie("xx_quadaeva"))
                                Else
                                    oCurrentRowQuadPresent(0).Item("xx_quadaeva" & NTSCStr(rowTaglie("xx_codtagl")).Substring(NTSCStr(rowTaglie("xx_codtagl")).Length - 2, 2)) = 0
                                End If
                            End If

                        Next

                        dttFinale.AcceptChanges()

                        Inp.oParam = dttFinale

                    End If
            End Select

            ' This is the common exit for every mode when the zoom returned no table or an empty
            ' one.
            If Inp.oParam Is Nothing Then Exit Sub
            If CType(Inp.oParam, DataTable).Rows.Count = 0 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            ' Outside mode "T", a current line that is still Added is reverted with the grid
            ' filter before the import, so the orders are not imported next to that unsaved line.
            If strTipo <> "T" Then
                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then
                        oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter)
                    End If
                End If
            End If

            'Gestiamo gli ordini selezionati tramite multiselezione
            oCleBoll.ImportaOrdini(strTipo, CType(Inp.oParam, DataTable))

            ' After the import, grid row handling runs with NTSNuovo, then advance-payment lines
            ' are handled by RitornaRigheAcconti.
            grvRighe.NTSNuovo("")

            oCleBoll.RitornaRigheAcconti()

        Catch ex As System.Exception
            GestErr(ex, Me)
        Finally
            ' Finally restores the cursor on every exit from the Try, including the early Exit Sub
            ' paths.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Effettua l'auto-evasione dell'ordine appena selezionato
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ProponiEvasioneOrdini() As Boolean

        ' dtt only receives the matching orders as a test and is emptied in Finally. The orders
        ' chosen for import come from the zoom that SelezionaOrdini opens.
        Dim dtt As New DataTable

        Try
            ' The proposal runs only for a row that is still Added and only when
            ' bProponiEvasioneOrdini is set. And evaluates both operands even when there is no
            ' row.
            If Not grvRighe.NTSGetCurrentDataRow Is Nothing And oCleBoll.bProponiEvasioneOrdini Then
                If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                    With grvRighe.NTSGetCurrentDataRow

                        ' The row must not already reference an order (ec_ornum 0), must not have
                        ' "D" or "M" as article code, and must have a non-zero quantity. And
                        ' evaluates every condition.
                        If NTSCInt(.Item("ec_ornum")) = 0 And
                                NTSCStr(.Item("ec_codart")) <> "D" And
                                NTSCStr(.Item("ec_codart")) <> "M" And
                                NTSCDec(.Item("ec_quant")) <> 0 Then

                            ' The lookup uses the article and phase of the row together with the
                            ' header account and currency, plus "S" or "N" from the ckEt_scorpo
                            ' checkbox.
                            If oCleBoll.GetOrdiniPerAutoevasione(
                                    NTSCStr(.Item("ec_codart")),
                                    NTSCInt(.Item("ec_fase")),
                                    NTSCInt(oCleBoll.dttET.Rows(0)("et_conto")),
                                    NTSCInt(oCleBoll.dttET.Rows(0)("et_valuta")),
                                    IIf(ckEt_scorpo.Checked, "S", "N").ToString,
                                    dtt) Then
                                If dtt.Rows.Count > 0 Then
                                    ' grvRighe.Focus is called right before SelezionaOrdini("R"),
                                    ' since mode "R" reads the article, phase and quantity only
                                    ' while grRighe has focus.
                                    grvRighe.Focus()
                                    Me.SelezionaOrdini("R")
                                End If
                            End If
                        End If
                    End With
                End If
            End If
            ' True is returned whether or not orders were proposed. Only an exception yields the
            ' Boolean default False.
            Return True


        Catch ex As System.Exception
            GestErr(ex, Me)
        Finally
            dtt.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Controlla che ci sia una riga con articolo impostato nelle due modalità di chiamata da Codice Articolo o da Griglia
    ''' </summary>
    ''' <param name="bSuCodart">Indica se è richiesto che il focus sia sulla colonna del codice articolo</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function RigaConArticoloOk(ByVal bSuCodart As Boolean) As Boolean

        Try
            ' Tab page index 1 must be the selected page. The checks run in order, and the first
            ' one that fails shows its message and returns False.
            If Not tsBoll.SelectedTabPageIndex = 1 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116006754000, "Posizionarsi prima su corpo del documento"))
                Return False
            End If

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116025474000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            End If

            If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")) = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128689606437812500, "Posizionarsi prima su una riga di griglia con 'codice articolo' impostato"))
                Return False
            End If

            ' The column check applies only when bSuCodart is True.
            If (CType(grvRighe, DevExpress.XtraGrid.Views.Grid.GridView).FocusedColumn.Name <> "ec_codart" And bSuCodart) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128578169100937500, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Return False
            End If

            Return True

        Catch ex As System.Exception
            ' After an error has been reported, the function yields the Boolean default False.
            GestErr(ex, Me)
        End Try
    End Function


End Class
