' Toolbar click handlers of the document-entry form that link the focused grid row, or the whole
' document, to other documents and then update the grid or document. Most handlers first check the
' focused row, the article code, the document type or the header, then fill a CLE__CLDP object and
' open a child form through oMenu.RunChild or a zoom. The same object carries the answer back:
' bPar1 tells whether the child confirmed, and the dPar/strPar/ctlPar fields hold the chosen
' references, quantities or tables. State shared with oCleBoll (strCodArtCV, nFaseCV, nPosizione,
' dImpostaQuantDefaultRiga, bInScaricoGiacenzeMagazzino) must be set before the oCleBoll calls
' that follow. Exceptions go to GestErr, and Finally blocks reset the cursor and clear temporary
' tables on every exit path.
Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbRigheOrdBarcode_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRigheOrdBarcode.ItemClick
        '---------------------------------------------------------------------------------------
        Try
            '----
            SelezionaOrdini("B")
            '----
        Catch ex As Exception
            ' Any exception raised by the order selection is passed to GestErr, so it never
            ' reaches the toolbar.
            GestErr(ex, Me, "")
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbBolleCtoLav_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBolleCtoLav.ItemClick
        '---------------------------------------------------------------------------------------
        Dim oParam As CLE__CLDP = Nothing
        Dim strParam() As String = Nothing
        Dim nRiga As Integer = 0
        ' Filled by CreaSalClPerZoom and passed to the child form as ctlPar1; the Finally block
        ' clears it on every exit, including the early ones.
        Dim tbSalClav As New DataTable
        Dim dColliQta As Decimal = 0
        Dim dColliTotLav As Decimal = 0
        Dim sMsgErr As String = ""
        Dim nFaseLavoraz As Integer = 0
        Try
            ' The handler works only on the focused grid row, so it stops before any row value is
            ' read when the grid has no focus.
            If Not (grRighe.Focused) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117885346000, "Posizionarsi prima su una riga di griglia"))
                Return
            End If
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117992712000, "Inserire prima il codice articolo"))
                Exit Sub
            End If
            ' CreaSalClPerZoom fills tbSalClav and nFaseLavoraz from the current row; when it
            ' returns False, the row is left unchanged.
            If Not (oCleBoll.CreaSalClPerZoom(grvRighe.NTSGetCurrentDataRow, tbSalClav, nFaseLavoraz)) Then Exit Sub


            oParam = New CLE__CLDP
            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BNVEBOLL"
            ' "SALCL" is the mode string read by the child form; the load-production handler opens
            ' the same form with "SALCP".
            oParam.strPar2 = "SALCL"
            oParam.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            oParam.strParam = NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_lottox"))
            ' On input, dPar1 carries the row's ec_fase as a Decimal and dPar2 carries the phase
            ' returned by CreaSalClPerZoom; both are overwritten by the child.
            oParam.dPar1 = New Decimal(NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase")))
            oParam.ctlPar1 = tbSalClav
            oParam.dPar2 = nFaseLavoraz
            oParam.bPar1 = False 'flag che indica cosa fare se trovo un unico riferimento
            ' The child writes the chosen reference back into oParam and sets bPar1 to True only
            ' on confirmation; if it stays False, the handler exits without touching the row.
            oMenu.RunChild("SytaVan", "FRMMGHLCL", "", DittaCorrente, "", "BNMGDOCU", oParam, "", True, True)
            If oParam.bPar1 = False Then Exit Sub

            ' dPar1 is reused for output: after the child returns, it holds the packages to load
            ' and no longer the phase sent in.
            dColliTotLav = oParam.dPar1 'numero colli da caricare

            ' strPar1, dPar2, strPar2, dPar3 and dPar4 are also reused for output and are copied
            ' into the five ec_cl* key columns; strPar1 no longer holds the article code here.
            With grvRighe.NTSGetCurrentDataRow
                .Item("ec_cltipo") = oParam.strPar1
                .Item("ec_clanno") = NTSCInt(oParam.dPar2)
                .Item("ec_clserie") = oParam.strPar2
                .Item("ec_clnum") = NTSCInt(oParam.dPar3)
                .Item("ec_clriga") = NTSCInt(oParam.dPar4)
                ' Description, internal description and notes are copied only when
                ' nRiportaDescrNoteDaCaricoCLAV is -1; any other value leaves the row's texts as
                ' they are.
                If oCleBoll.nRiportaDescrNoteDaCaricoCLAV = -1 Then
                    .Item("ec_descr") = oParam.strPar3
                    .Item("ec_desint") = oParam.strPar4
                    .Item("ec_note") = oParam.strPar5
                End If
            End With

            If Not oCleBoll.bNonRiportareLottiDaCLav Then
                ' The lot lookup reads the ec_cl* columns written just above, so it must run after
                ' the With block.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_lotto")) = 0 Then 'legge il lotto solo se lo stanno riportando altrimenti lo perderebbe
                    grvRighe.NTSGetCurrentDataRow("ec_lotto") = oCleBoll.LeggiLottoRiga(grvRighe.NTSGetCurrentDataRow("ec_cltipo").ToString,
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clanno")),
                                                                grvRighe.NTSGetCurrentDataRow("ec_clserie").ToString,
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clnum")),
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clriga")))
                End If
            End If
            If oCleBoll.bRiportaCommDaCaricoCLAV Then
                ' The job reference is filled only when the row has none. LeggiCommessaRiga
                ' returns the sub-job through strSubComm, and that value is written right after.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_commeca")) = 0 Then
                    Dim strSubComm As String = ""
                    grvRighe.NTSGetCurrentDataRow("ec_commeca") = oCleBoll.LeggiCommessaRiga(grvRighe.NTSGetCurrentDataRow("ec_cltipo").ToString,
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clanno")),
                                                                grvRighe.NTSGetCurrentDataRow("ec_clserie").ToString,
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clnum")),
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clriga")),
                                                                strSubComm)
                    grvRighe.NTSGetCurrentDataRow("ec_subcommeca") = strSubComm
                End If
            End If


            ' Example: with ec_quant 0 and 12 packages chosen, the row is filled from 12; with
            ' ec_quant 15 the Else branch only warns, because 15 > 12, and no value is changed.
            If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) = 0 And dColliTotLav > 0 Then 'la linea del documento non e' ancora stata movimentata e ho indicato quanto caricare
                ' When ec_umprz is not "S", the unit becomes ec_ump and packages become the chosen
                ' total. The quantity is also set only when lNoModifQuantSuColli is nonzero.
                If grvRighe.NTSGetCurrentDataRow("ec_umprz").ToString <> "S" Then
                    grvRighe.NTSGetCurrentDataRow("ec_unmis") = grvRighe.NTSGetCurrentDataRow("ec_ump")
                    grvRighe.NTSGetCurrentDataRow("ec_colli") = dColliTotLav
                    If oCleBoll.lNoModifQuantSuColli <> 0 Then grvRighe.NTSGetCurrentDataRow("ec_quant") = dColliTotLav
                Else
                    With grvRighe.NTSGetCurrentDataRow
                        ' ConvQuantUM converts the chosen total from ec_ump into ec_unmis, using
                        ' the three measures and the decimals from NDecSuQtaDaUnMis; the result
                        ' goes into dColliQta.
                        If Not oCleBoll.oCleComm.ConvQuantUM(DittaCorrente, .Item("ec_codart").ToString, .Item("ec_ump").ToString, dColliTotLav,
                                                     NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), NTSCDec(.Item("ec_misura3")),
                                                     .Item("ec_unmis").ToString, dColliQta, sMsgErr, oCleBoll.NDecSuQtaDaUnMis(DittaCorrente, .Item("ec_unmis").ToString),
                                                     ".", ".", -1, ".", -1, ".", ".") Then
                            ' On a failed conversion, packages are set to 0 and any message is
                            ' shown. ec_quant still receives the chosen total on both outcomes.
                            If sMsgErr <> "" Then
                                oApp.MsgBoxErr(sMsgErr)
                            End If
                            grvRighe.NTSGetCurrentDataRow("ec_colli") = 0
                        Else
                            grvRighe.NTSGetCurrentDataRow("ec_colli") = dColliQta
                        End If
                    End With
                    grvRighe.NTSGetCurrentDataRow("ec_quant") = dColliTotLav
                End If
            Else
                ' This is only a warning: the row keeps its larger quantity and the reference
                ' already written.
                If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) > dColliTotLav Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129055184876238853, "Attenzione: la quantità indicata in riga documento è superiore a quella disponibile per chiusura riga di conto lavorazione !"))
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            tbSalClav.Clear()
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbBolleCtoVis_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBolleCtoVis.ItemClick
        '---------------------------------------------------------------------------------------
        Dim bRet As Boolean
        Dim nRiga As Integer = 0
        Dim sCodDest As String = ""
        Dim oParam As CLE__CLDP = Nothing
        Dim dsSaldiCV As New DataSet
        Dim dtSaldiCV As New DataTable
        Dim dtCVDocu As New DataTable
        Dim sKey As String
        Dim drRes() As DataRow = Nothing
        ' The current default is saved here, forced to 0 on each pass of the loop, and restored in
        ' Finally, so it comes back even after Return or an exception.
        Dim dImpostaQuantDefaultRiga As Decimal = oCleBoll.dImpostaQuantDefaultRiga
        Try
            If Not (grRighe.Focused) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129605700226748047, "Attenzione!" & vbCrLf & "Posizionarsi prima su una riga di griglia."))
                Exit Sub
            End If

            ' The loop runs again only through Continue Do, when the user asks to repeat a
            ' selection whose destination does not match. Every other path leaves through Exit Do,
            ' Exit Sub or Return.
            Do While True
                Me.Cursor = Cursors.WaitCursor
                oCleBoll.dImpostaQuantDefaultRiga = 0

                'Memorizzo riga corrente griglia bolle
                If Not grvRighe.NTSGetCurrentDataRow() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))) Then
                    ' Article and phase of the current row are stored on oCleBoll before
                    ' CreaSaldiCtoVisione runs. An empty article code later means insert mode, and
                    ' a filled one means modify mode.
                    oCleBoll.strCodArtCV = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
                    oCleBoll.nFaseCV = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
                Else
                    oCleBoll.strCodArtCV = ""
                    oCleBoll.nFaseCV = 0
                End If
                ' CreaSaldiCtoVisione fills dsSaldiCV for this pass; on False the handler stops,
                ' and Finally still restores the saved default.
                bRet = oCleBoll.CreaSaldiCtoVisione(dsSaldiCV)
                If Not bRet Then Exit Sub


                oParam = New CLE__CLDP
                oParam.Ditta = DittaCorrente
                ' Type, year, series and number are taken from the first header row of dttET.
                With oCleBoll.dttET.Rows(0)
                    oParam.strTipo = NTSCStr(.Item("et_tipork"))
                    oParam.nAnno = NTSCInt(.Item("et_anno"))
                    oParam.strPar5 = NTSCStr(.Item("et_serie"))
                    oParam.lPreNum = NTSCInt(.Item("et_numdoc"))
                    ' "".PadLeft(1) gives a single space, which stays in strPar4 unless a causale
                    ' lookup below succeeds.
                    oParam.strPar4 = "".PadLeft(1)

                    ' AndAlso skips the database lookup when the causale is 0 or less; tb_tipcaum
                    ' is used only when the lookup returns at least one row.
                    If NTSCInt(.Item("et_causale")) > 0 AndAlso
                        oMenu.ValCodiceDb(NTSCStr(.Item("et_causale")), DittaCorrente, "TABCAUM", "N", Nothing, dtCVDocu, "", "", "") AndAlso
                        dtCVDocu.Rows.Count > 0 Then
                        oParam.strPar4 = NTSCStr(dtCVDocu.Rows(0).Item("tb_tipcaum"))
                    End If
                End With

                ' dtCVDocu is released here once its value has been read; Finally clears and
                ' disposes it again on every exit path.
                dtCVDocu.Clear()
                dtCVDocu.Dispose()

                oParam.strNomProg = "BNVEBOLL"
                oParam.strPar2 = "SALCV"
                oParam.ctlPar1 = dsSaldiCV
                ' The matricola and body tables are passed to the child as the live tables of
                ' dsBoll.
                oParam.ctlPar2 = dsBoll.Tables("MOVMATR")
                oParam.ctlPar3 = dsBoll.Tables("CORPO")
                oParam.bPar2 = oCleBoll.bVis_Cto_Vis_Tutte_Destin
                oParam.bPar1 = False 'flag che indica cosa fare se trovo un unico riferimento
                ' bPar3 tells the child whether this is an insert (False) or a modify (True). In
                ' modify mode the current grid position is stored in nPosizione, so the row can be
                ' found again after the zoom.
                If oCleBoll.strCodArtCV = "" Then 'sono in insert
                    oParam.bPar3 = False
                Else 'sono in modify di una riga 
                    'registro la posizione del record per poi riposizionarmi dopo l'uscita dallo zoom
                    oParam.bPar3 = True
                    oCleBoll.nPosizione = dcBollRighe.Position
                End If

                oMenu.RunChild("SytaVan", "FRMMGHLCV", "", DittaCorrente, "", "BNMGDOCU", oParam, "", True, True)
                ' Without confirmation the handler returns and inserts nothing.
                If Not oParam.bPar1 Then
                    Return
                Else
                    ' ctlPar2 went out as the MOVMATR table and comes back as the table later
                    ' handed to InserisciDaCtoVisione.
                    dtSaldiCV = oParam.ctlPar2
                End If

                ' When all destinations are not shown, the destination checks below are skipped
                ' and the selection is used as it is.
                If Not oCleBoll.bVis_Cto_Vis_Tutte_Destin Then Exit Do

                If Not dsSaldiCV Is Nothing AndAlso
                    Not dsSaldiCV.Tables("SALDI") Is Nothing AndAlso
                    dsSaldiCV.Tables("SALDI").Rows.Count > 0 Then

                    'Vedo se aggiungere le righe presenti nelle griglie o se avvisare l'utente che le righe selezionate sono incongruenti
                    If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                        'Aggiungo le selezioni nel documento e imposto la coerena della destinazione
                        drRes = dsSaldiCV.Tables("SALDI").Select("xx_selez = 'S' AND mm_quadaeva <> 0")
                        ' On a document with no body rows, the header destination is taken from
                        ' the first selected row that still has a nonzero mm_quadaeva.
                        If drRes.Length > 0 Then dsBoll.Tables("TESTA").Rows(0).Item("et_coddest") = NTSCInt(drRes(0).Item("tm_coddest"))
                    Else
                        'Avviso che le selezioni non coerenti non saranno referenziata
                        sKey = "xx_selez = 'S' AND mm_quadaeva <> 0 AND tm_coddest <> " + NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_coddest")).ToString
                        drRes = dsSaldiCV.Tables("SALDI").Select(sKey)
                        If drRes.Length > 0 Then
                            ' Yes restarts the whole pass, rebuilding the balances and reopening
                            ' the child; No returns without inserting anything.
                            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132078230590081218, "Attenzione" & vbCrLf &
                                                              "Le righe selezionate del Conto Visione" & vbCrLf &
                                                              "devono possedere la destinazione " + "'|" + NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_coddest")) + "|'" & vbCrLf &
                                                              "come indicato in testata documento." & vbCrLf &
                                                              "Ripetere la selezione?")) = DialogResult.Yes Then
                                Continue Do
                            Else
                                Return
                            End If
                        End If
                    End If
                End If
                ' Reached when there is no destination mismatch, or when no balance row exists.
                Exit Do
            Loop

            Me.Cursor = Cursors.WaitCursor
            ' Rows are inserted only here, after the loop, using the SALDI table and the table
            ' returned by the child.
            If Not oCleBoll.InserisciDaCtoVisione(dsSaldiCV.Tables("SALDI"), dtSaldiCV) Then Exit Sub

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
            dsSaldiCV.Clear()
            dsSaldiCV.Dispose()
            dtSaldiCV.Clear()
            dtSaldiCV.Dispose()
            dtCVDocu.Clear()
            dtCVDocu.Dispose()
            ' Restores the value saved at entry, which was overridden with 0 during the selection.
            oCleBoll.dImpostaQuantDefaultRiga = dImpostaQuantDefaultRiga
        End Try

    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbRicFiscDaRiem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicFiscDaRiem.ItemClick
        '---------------------------------------------------------------------------------------
        Dim oParam As New CLE__CLDP
        Try
            ' Reissuable receipts can be selected only when the document type is "I".
            If cbTipoDoc.SelectedValue <> "I" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128708966090781250, "Questo tipo di documento non consente la selezione delle Ricevute fiscali da riemettere."))
                Exit Sub
            End If

            ' When the header check fails, focus goes back to the header tab so the user can
            ' correct it.
            If Not oCleBoll.OkTestata Then
                tsBoll.Focus()
                Exit Sub
            End If

            ' The where clause from GetWhereHlri reaches the zoom through strDescr, and the zoom
            ' returns its selection as a DataTable in oParam.oParam.
            oParam.strDescr = oCleBoll.GetWhereHlri
            NTSZOOM.ZoomStrIn("ZOOMTESTMAGRI", DittaCorrente, oParam)
            ' Nothing or an empty table means that nothing was chosen, so nothing is imported.
            If oParam.oParam Is Nothing Then Exit Sub
            If CType(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            If Not oCleBoll.ImportaRicevuteFiscali(CType(oParam.oParam, DataTable)) Then Exit Sub
            ' Focus returns to the header tab only after a successful import.
            tsBoll.Focus()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbCarichiProdAperti_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCarichiProdAperti.ItemClick
        '---------------------------------------------------------------------------------------
        Dim oParam As CLE__CLDP = Nothing
        Dim strParam() As String = Nothing
        Dim nRiga As Integer = 0
        Dim tbSalClav As New DataTable
        Dim dColliQta As Decimal = 0
        Dim dcolliTotLav As Decimal = 0
        Dim sMsgErr As String = ""
        Dim nFaseLavoraz As Integer = 0
        Try
            ' The link to open production loads is accepted only for document types "A" and "B".
            If cbTipoDoc.SelectedValue <> "A" And cbTipoDoc.SelectedValue <> "B" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128699408289062500, "I riferimenti a documenti di carico di produzione (per conto lavoro attivo non a fasi) sono inseribili solo su documenti di tipo 'D.D.T. emesso' e 'Fattura imm. emessa'."))
                Return
            End If
            If Not (grRighe.Focused) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117899074000, "Posizionarsi prima su una riga di griglia"))
                Return
            End If
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776118005972000, "Inserire prima il codice articolo"))
                Exit Sub
            End If
            ' CreaSalCPPerZoom fills tbSalClav and the phase the same way CreaSalClPerZoom does in
            ' the work-account handler; False stops the handler.
            If Not oCleBoll.CreaSalCPPerZoom(grvRighe.NTSGetCurrentDataRow, tbSalClav, nFaseLavoraz) Then Exit Sub
            oParam = New CLE__CLDP
            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BNVEBOLL"
            oParam.strPar2 = "SALCP"
            oParam.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            oParam.dPar1 = New Decimal(NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase")))
            oParam.ctlPar1 = tbSalClav
            oParam.dPar2 = nFaseLavoraz
            oParam.bPar1 = False
            oMenu.RunChild("SytaVan", "FRMMGHLCL", "", DittaCorrente, "", "BNMGDOCU", oParam, "", True, True)
            If oParam.bPar1 = False Then Exit Sub

            ' As in the work-account handler, dPar1 now holds the packages returned by the child,
            ' and the other fields hold the chosen key.
            dcolliTotLav = oParam.dPar1 'colli da caricare

            ' The chosen reference is written into the five ec_cc* key columns, which the lot
            ' lookup below reads.
            With grvRighe.NTSGetCurrentDataRow
                .Item("ec_cctipo") = oParam.strPar1
                .Item("ec_ccanno") = NTSCInt(oParam.dPar2)
                .Item("ec_ccserie") = oParam.strPar2
                .Item("ec_ccnum") = NTSCInt(oParam.dPar3)
                .Item("ec_ccriga") = NTSCInt(oParam.dPar4)
            End With
            If Not oCleBoll.bNonRiportareLottiDaCLav Then
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_lotto")) = 0 Then 'legge il lotto solo se lo stanno riportando altrimenti lo perderebbe
                    grvRighe.NTSGetCurrentDataRow("ec_lotto") = oCleBoll.LeggiLottoRiga(grvRighe.NTSGetCurrentDataRow("ec_cctipo").ToString,
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccanno")),
                                                                grvRighe.NTSGetCurrentDataRow("ec_ccserie").ToString,
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccnum")),
                                                                NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccriga")))
                End If
            End If
            ' Unlike the work-account handler, this branch never sets ec_quant and does no unit
            ' conversion; it only sets the unit and the packages.
            If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) = 0 And dcolliTotLav > 0 Then 'la linea del documento non e' ancora stata movimentata e ho indicato quanto caricare
                grvRighe.NTSGetCurrentDataRow("ec_unmis") = grvRighe.NTSGetCurrentDataRow("ec_ump")
                grvRighe.NTSGetCurrentDataRow("ec_colli") = dcolliTotLav
            Else
                If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) > dcolliTotLav Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128699414018281250, "Attenzione: la quantità indicata in riga documento è superiore a quella disponibile per la chiusura della riga di carico di produzione."))
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            tbSalClav.Clear()
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbDaDettConai_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaDettConai.ItemClick
        '---------------------------------------------------------------------------------------
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Runs before the save, so RecordSalva sees the state after the last control has been
            ' validated.
            ValidaLastControl()

            ' The current row is saved first; ScriviRigheDaConai runs only when the save succeeds.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            oCleBoll.ScriviRigheDaConai(False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbIntegraRighe_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIntegraRighe.ItemClick
        '---------------------------------------------------------------------------------------
        Dim oParam As CLE__CLDP = Nothing
        Try
            ' The feature needs bit 65536 of lModuliDittaDitt; when that bit is clear, the module
            ' message is shown.
            If (oCleBoll.lModuliDittaDitt And 65536) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128705251194531250, "Funzionalità non disponibile quando non è attivo il modulo 'Tentata vendita'."))
                Exit Sub
            End If

            ' Documents of type "T" are excluded.
            If cbTipoDoc.SelectedValue = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128705207108906250, "Funzionalità non disponibile sui documenti di tipo 'Carico di produzione'."))
                Exit Sub
            End If
            ValidaLastControl()
            If Not oCleBoll.OkTestata Then Exit Sub
            ' The header is checked and the current row saved before the child opens; a failure on
            ' either stops the handler.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            oParam = New CLE__CLDP
            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BSVEBOLL"
            ' The child fills ctlPar1 with a DataTable of rows; Nothing or an empty table means
            ' there is nothing to integrate.
            oParam.ctlPar1 = Nothing
            oMenu.RunChild("SytaVan", "FRMVEADRG", "", DittaCorrente, "", "BNMGDOCU", oParam, "", True, True)
            If oParam.ctlPar1 Is Nothing Then Exit Sub
            If CType(oParam.ctlPar1, DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            oCleBoll.IntegraRighe(CType(oParam.ctlPar1, DataTable))
            ' The returned table is cleared after IntegraRighe has used it.
            CType(oParam.ctlPar1, DataTable).Clear()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbScaricaMagaz_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricaMagaz.ItemClick
        '---------------------------------------------------------------------------------------
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The unload flag is already True while ValidaLastControl, OkTestata and RecordSalva
            ' run, and it is cleared on every exit path.
            oCleBoll.bInScaricoGiacenzeMagazzino = True
            ValidaLastControl()
            If Not oCleBoll.OkTestata() Then Exit Sub

            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            ' ScaricaMagaz runs only after the header check and the row save have both succeeded.
            oCleBoll.ScaricaMagaz()
            oCleBoll.bInScaricoGiacenzeMagazzino = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oCleBoll.bInScaricoGiacenzeMagazzino = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
