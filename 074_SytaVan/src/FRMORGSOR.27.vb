' Toolbar handlers for the order form's row grid. They work on the focused row of the CORPO table
' in dsGsor and hand saving, row splitting and lookups to oCleGsor cast to CLEMGDOCU. Lot/location
' selection opens a zoom, then either writes the chosen lot, location and quantities back to the
' row or splits the row by the returned table. Copy saves the document and stores the row number
' in lRigaCopiata, which paste later reads to rebuild a new last row. While paste runs, the shared
' bInIncollaRiga flag stays raised. Every handler routes exceptions to CLN__STD.GestError.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors


Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region "Eventi ToolBar del programma"

    ''' <summary>
    ''' Lets the user pick lot/location for the focused row. Four guards come first: article code
    ''' present, no alternate price unit, and the row not already fully evaded or fully booked.
    ''' After the zoom, a Nothing oParam means a single pick, which is written into the row.
    ''' Otherwise the returned DataTable is passed to SpezzaRigheDaZoomLotti to split the row.
    ''' </summary>
    Public Overridable Sub tlbSelezLottoUbicaz_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezLottoUbicaz.ItemClick
        Dim oParamPassati As New CLE__PATB
        Dim dQuantResid As Decimal
        Try

            dQuantResid = 0

            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128569627222968750, "Indicare prima il codice articolo"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow()("ec_umprz").ToString = "S" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129048479057705441, "Selezione non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                      "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow()("ec_flevas").ToString = "S" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129048479197396517, "Selezione non consentita sulle righe già evase a saldo."))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow()("ec_flevapre").ToString = "S" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129048479324118511, "Selezione non consentita sulle righe già prenotate a saldo."))
                Exit Sub
            End If

            ' The cell being edited seeds the zoom's input string.
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            oParamPassati.bLiv2 = True
            ' dImporto carries the row quantity into the zoom, and the same field is read back
            ' afterwards as the amount chosen there.
            oParamPassati.dImporto = NTSCDec(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_quant))
            oParamPassati.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))   'codice articolo
            oParamPassati.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))   'codice magazzino
            oParamPassati.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
            oParamPassati.strDatreg = NTSCDate(edet_datdoc.Text).ToShortDateString
            ' The zoom fills oParamPassati in place. All later steps read bFlag1, oParam, strOut,
            ' strDescr and dImporto from it.
            NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oParamPassati)
            ' Without bFlag1 set by the zoom, the row is left unchanged.
            If Not oParamPassati.bFlag1 Then Exit Sub

            If oParamPassati.oParam Is Nothing Then
                ' The lot is stored only when the row's xxo_geslotti flag is "S". The location, by
                ' contrast, depends on the article's ar_gesubic, read from the first row of the
                ' cached article table.
                If grvRighe.NTSGetCurrentDataRow()("xxo_geslotti").ToString = "S" Then
                    grvRighe.NTSGetCurrentDataRow()("xxo_lottox") = oParamPassati.strOut
                End If
                If CType(oCleGsor, CLEMGDOCU).GetMemDttArti(NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))).Rows(0)("ar_gesubic").ToString = "S" Then grvRighe.NTSGetCurrentDataRow()("ec_ubicaz") = oParamPassati.strDescr
                If oParamPassati.dImporto > 0 Then
                    '£££ quantità
                    If NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant")) = 0 Then
                        ' With no quantity yet, the row takes its primary unit from ec_ump, and
                        ' the zoom amount goes into ec_colli rather than ec_quant.
                        grvRighe.NTSGetCurrentDataRow()("ec_unmis") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_ump"))
                        '£££ colli
                        grvRighe.NTSGetCurrentDataRow()("ec_colli") = oParamPassati.dImporto
                        'qtadaass
                        If xxo_qtadaass.Visible = True Then
                            ' Only when the xxo_qtadaass column is visible is the user asked to
                            ' assign the amount; a Yes also sets xxo_flevasass to "S".
                            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128776134854156000, "Assegnare la quantità residua del lotto/ubicazione selezionato?")) = DialogResult.Yes Then
                                grvRighe.NTSGetCurrentDataRow()("xxo_qtadaass") = oParamPassati.dImporto
                                grvRighe.NTSGetCurrentDataRow()("xxo_flevasass") = "S"
                            End If
                        End If
                    Else
                        If xxo_qtadaass.Visible = True Then
                            ' The residual is quantity minus evaded minus booked, floored at 0 and
                            ' capped at the zoom amount. Example: 10-3-2=5, so a zoom amount of 4
                            ' gives 4 and one of 8 gives 5. With 10-8-4=-2 the floor gives 0 and
                            ' the handler exits without asking.
                            dQuantResid = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant")) - _
                                          NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quaeva")) - _
                                          NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quapre"))
                            If dQuantResid < 0 Then dQuantResid = 0
                            'è gia utilizzata per intero la qta dell'articolo
                            If dQuantResid = 0 Then Exit Sub
                            '!!!! programma non riesce a determinare che quantità e' stata appena assegnata, attribuisce
                            '!!! la stessa quantità di quando aveva racchiuso tutta Qt. Residua (anche quella da solo qt prenotata) 
                            If dQuantResid > oParamPassati.dImporto Then dQuantResid = oParamPassati.dImporto

                            ' On Yes, the capped residual, not the raw zoom amount, goes into
                            ' xxo_qtadaass.
                            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128776134868040000, "Assegnare la quantità residua del lotto/ubicazione selezionato?")) = DialogResult.Yes Then
                                grvRighe.NTSGetCurrentDataRow()("xxo_qtadaass") = dQuantResid
                                grvRighe.NTSGetCurrentDataRow()("xxo_flevasass") = "S"
                            End If
                        End If
                    End If
                End If
            Else
                '£££ spezza per lotti/ubicazioni/id
                CType(oCleGsor, CLEMGDOCU).SpezzaRigheDaZoomLotti(CType(oParamPassati.oParam, DataTable), grvRighe.NTSGetCurrentDataRow())
            End If

        Catch exc As Exception
            Dim strErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the focused row's ec_note in a modal message form. The dialog is created before the
    ''' checks, but the Finally block disposes it on every path, including the early Exit Sub
    ''' returns.
    ''' </summary>
    Public Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
        Dim frmGes As FRM__MSGB = Nothing

        Try
            frmGes = CType(Me.NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
            '--------------------------------------------------------------------------------
            If grvRighe.Columns("ec_note").Visible = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557689742844788, "La colonna 'NOTE' non è visibile; impossibile visualizzarne il contenuto"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557689491840788, "Posizionarsi su una riga contenente un articolo"))
                Exit Sub
            End If
            Call ValidaLastControl()
            Call frmGes.Init(oMenu, Nothing, DittaCorrente, Nothing)
            ' The dialog is filled with the current note and the header account from edEt_conto.
            frmGes.edMess.Text = grvRighe.NTSGetCurrentDataRow()("ec_note").ToString
            frmGes.Text = "NOTE RIGA"
            frmGes.lConto = NTSCInt(edEt_conto.Text)
            frmGes.ShowDialog()
            ' Only a confirmed dialog writes back through SetFocusedRowCellValue; otherwise the
            ' note keeps its old value.
            If frmGes.bOk = True Then
                Call grvRighe.SetFocusedRowCellValue(ec_note, frmGes.edMess.Text)
            End If

        Catch exc As Exception
            Dim strErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmGes Is Nothing Then
                Call frmGes.Dispose()
            End If
            frmGes = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens the ZOOMARTRIGHEOFF zoom for the focused row's article and ec_fase. The account passed
    ''' in comes from CercaLeadDaConto, given the header's et_conto and the destination code typed
    ''' in edEt_coddest.
    ''' </summary>
    Public Overridable Sub tlbZoomRigheOff_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoomRigheOff.ItemClick

        Dim oParamPassati As New CLE__PATB

        Try
            ' RigaConArticoloOk decides whether the focused row is usable; when it returns False
            ' the zoom is not opened.
            If Not RigaConArticoloOk(False) Then Exit Sub

            oParamPassati.strDescr = "BNORGSOR"    'se contiene BNRISVECO allora apre livello 1
            oParamPassati.strCodartAcc = grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString
            oParamPassati.lCommessa = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))

            oParamPassati.lContoCF = CType(oCleGsor, CLEMGDOCU).CercaLeadDaConto(NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_conto")), (NTSCInt(edEt_coddest.Text)))

            NTSZOOM.ZoomStrIn("ZOOMARTRIGHEOFF", DittaCorrente, oParamPassati)

        Catch exc As System.Exception
            Dim strErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Copy stores nothing but a row number. The saved row is looked up again at paste time, so the
    ''' pasted row reflects the row's values as of paste, not as of copy.
    ''' </summary>
    Public Overridable Sub tlbCopiaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCopiaRiga.ItemClick
        Dim SalvaOk As Boolean

        Try
            ' Both checks are needed: the grid must hold focus, and a real data row (not the
            ' new-item row) must be current.
            If grRighe.ContainsFocus = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479550218049, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479609594569, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If

            'Salva testata ed eventuale riga corrente, rigenera il piede
            SalvaOk = CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing)
            '£££ al primo documento devono ancora essere inizializzate alcune variabili globali (vedi a sotto causa eccezione)
            If SalvaOk = False Then Exit Sub

            ' Paste reads this row number; 0 means nothing has been copied yet.
            lRigaCopiata = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))

        Catch exc As System.Exception
            Dim strErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a copy of the row numbered lRigaCopiata at the end of CORPO and saves it. The new
    ''' row gets a fixed list of ec_ fields. ec_riga is not among them, and neither is any field
    ''' outside the list.
    ''' </summary>
    Public Overridable Sub tlbIncollaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIncollaRiga.ItemClick
        Dim dtrSel() As DataRow = Nothing
        Dim i As Integer = 0

        Try

            ' Documents whose et_tipork is "H" are refused; the message names them production
            ' orders.
            If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557650827742788, "Copia/Incolla di righe di ORDINI DI PRODUZIONE non consentito."))
                Exit Sub
            End If
            If lRigaCopiata = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479729753895, "Utilizzare prima la funzione 'Copia riga'"))
                Exit Sub
            End If
            ' Paste needs grid focus and no current data row, meaning the cursor is on the grid's
            ' empty new-item row; either condition failing shows the message.
            If grRighe.ContainsFocus = False Or grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479816631119, "Posizionarsi sull'ultima riga della griglia del corpo del documento"))
                Exit Sub
            End If

            ' The row is looked up by number in dttEC. If it has since been deleted, or the
            ' document changed, the Select returns nothing and the paste stops.
            dtrSel = CType(oCleGsor, CLEMGDOCU).dttEC.Select("ec_riga = " & lRigaCopiata.ToString)
            If dtrSel.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479867882431, "Impossibile incollare la riga: non è stata trovata la riga n° |" & lRigaCopiata.ToString & "| copiata."))
                Exit Sub
            End If

            ' The flag is raised before the row is added and lowered in Finally, so it is True
            ' only while this paste runs.
            CType(oCleGsor, CLEMGDOCU).bInIncollaRiga = True

            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
            ' Rows.Add appends, so the last row of CORPO is the one just added.
            With dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)
                .Item("codditt") = "."
                .Item("codditt") = DittaCorrente
                .Item("ec_magaz") = dtrSel(0).Item("ec_magaz")
                .Item("ec_magaz2") = dtrSel(0).Item("ec_magaz2")
                .Item("ec_codart") = dtrSel(0).Item("ec_codart")
                .Item("ec_fase") = dtrSel(0).Item("ec_fase")
                .Item("ec_datcons") = dtrSel(0).Item("ec_datcons")
                .Item("ec_unmis") = dtrSel(0).Item("ec_unmis")
                .Item("ec_descr") = dtrSel(0).Item("ec_descr")
                .Item("ec_colli") = dtrSel(0).Item("ec_colli")
                .Item("ec_quant") = dtrSel(0).Item("ec_quant")
                .Item("ec_preziva") = dtrSel(0).Item("ec_preziva")
                .Item("ec_prezvalc") = dtrSel(0).Item("ec_prezvalc")
                .Item("ec_prezzo") = dtrSel(0).Item("ec_prezzo")
                .Item("ec_scont1") = dtrSel(0).Item("ec_scont1")
                .Item("ec_scont2") = dtrSel(0).Item("ec_scont2")
                .Item("ec_scont3") = dtrSel(0).Item("ec_scont3")
                .Item("ec_scont4") = dtrSel(0).Item("ec_scont4")
                .Item("ec_scont5") = dtrSel(0).Item("ec_scont5")
                .Item("ec_scont6") = dtrSel(0).Item("ec_scont6")
                .Item("ec_codiva") = dtrSel(0).Item("ec_codiva")
                .Item("ec_commen") = dtrSel(0).Item("ec_commen")
                .Item("ec_note") = dtrSel(0).Item("ec_note")
                .Item("ec_controp") = dtrSel(0).Item("ec_controp")
                .Item("ec_stasino") = dtrSel(0).Item("ec_stasino")
                .Item("ec_provv") = dtrSel(0).Item("ec_provv")
                .Item("ec_provv2") = dtrSel(0).Item("ec_provv2")
                .Item("ec_prelist") = dtrSel(0).Item("ec_prelist")
                .Item("ec_codcfam") = dtrSel(0).Item("ec_codcfam")
                .Item("ec_commeca") = dtrSel(0).Item("ec_commeca")
                .Item("ec_subcommeca") = dtrSel(0).Item("ec_subcommeca")
                .Item("ec_codcena") = dtrSel(0).Item("ec_codcena")
                .Item("ec_coddivi") = dtrSel(0).Item("ec_coddivi")
                .Item("ec_desint") = dtrSel(0).Item("ec_desint")
                .Item("ec_codvuo") = dtrSel(0).Item("ec_codvuo")
                .Item("ec_confermato") = dtrSel(0).Item("ec_confermato")
                .Item("ec_lotto") = dtrSel(0).Item("ec_lotto")
                .Item("ec_ricimp") = dtrSel(0).Item("ec_ricimp")
                .Item("ec_misura1") = dtrSel(0).Item("ec_misura1")
                .Item("ec_misura2") = dtrSel(0).Item("ec_misura2")
                .Item("ec_misura3") = dtrSel(0).Item("ec_misura3")
                .Item("ec_umprz") = dtrSel(0).Item("ec_umprz")
                .Item("ec_datini") = dtrSel(0).Item("ec_datini")
                .Item("ec_datfin") = dtrSel(0).Item("ec_datfin")
            End With

            'Inserimento Contatori; eseguo solo se ne ho già inseriti
            If Not CType(oCleGsor, CLEMGDOCU).dttECTC Is Nothing Then
                ' Counter quantities ec_quant01 to ec_quant24 are copied from the source row's
                ' counter record: the loop runs for i = 1..24 and stops at 25. They are written
                ' into the last row of dttECTC.
                dtrSel = CType(oCleGsor, CLEMGDOCU).dttECTC.Select("ec_riga = " & lRigaCopiata.ToString)
                If dtrSel.Length > 0 Then
                    i = 1
                    Do
                        CType(oCleGsor, CLEMGDOCU).dttECTC.Rows(CType(oCleGsor, CLEMGDOCU).dttECTC.Rows.Count - 1)("ec_quant" & i.ToString("00")) = dtrSel(0).Item("ec_quant" & i.ToString("00"))
                        i = i + 1
                    Loop While i < 25
                End If
            End If

            'Salva testata ed eventuale riga corrente, rigenera il piede
            Call CType(oCleGsor, CLEMGDOCU).RecordSalva(CType(oCleGsor, CLEMGDOCU).dttEC.Rows.Count - 1, False, Nothing)
            ' Focus moves to the pasted row, which is last in the grid.
            Call grvRighe.MoveLast()

        Catch exc As System.Exception
            Dim strErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            CType(oCleGsor, CLEMGDOCU).bInIncollaRiga = False
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a blank row numbered halfway between the focused row and the row before it, then
    ''' focuses it. The row is not saved here.
    ''' </summary>
    Public Overridable Sub tlbInsRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRiga.ItemClick
        Dim dtrSel() As DataRow = Nothing
        Dim nRiga As Integer = 0
        Dim nRigaPrec As Integer = 0
        Dim nIdx As Integer = 0

        Try
            ' With an empty body there is nothing to insert before, so the handler exits without a
            ' message.
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then
                Exit Sub
            End If
            ' A negative handle means no real data row is focused, for example the new-item row.
            If grvRighe.FocusedRowHandle < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480017261255, "Posizionarsi prima su una riga già compilata"))
                Exit Sub
            End If

            ' The Finally block restores the cursor on every path, including the exit after a
            ' failed save.
            Me.Cursor = Cursors.WaitCursor

            'Salva testata ed eventuale riga corrente, rigenera il piede
            If CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub

            ' The previous row is the highest ec_riga below the current one. With none, nRigaPrec
            ' stays 0.
            dtrSel = dsGsor.Tables("CORPO").Select("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")).ToString, "ec_riga DESC")
            If dtrSel.Length > 0 Then
                nRigaPrec = NTSCInt(dtrSel(0)("ec_riga"))
            End If

            ' Truncated midpoint. Example: current 20, previous 10 gives 15. Current 10 as the
            ' first row gives 5. Current 11, previous 10 gives Fix(0.5)+10 = 10, which already
            ' exists, so the check below refuses it.
            nRiga = NTSCInt(Fix(NTSCDec(((NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")) - nRigaPrec) / 2)) + nRigaPrec))
            ' A clash happens whenever adjacent numbers leave no integer gap between them.
            If dsGsor.Tables("CORPO").Select("ec_riga = " & nRiga.ToString).Length > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480148983377, "Impossibile inserire una riga intermedia; riga |" & nRiga.ToString & "| già presente nel corpo del documento"))
                Exit Sub
            End If


            ' The row gets only codditt and ec_riga. Everything else is filled in when the user
            ' edits it and it is saved.
            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)("codditt") = "."
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)("codditt") = DittaCorrente
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)("ec_riga") = nRiga

            '&& faccio scalare il contatore nella funzione della dropdown di inserimento righe
            'memorizza massimo n° riga utilizzato
            CType(oCleGsor, CLEMGDOCU).lCrighe -= CType(oCleGsor, CLEMGDOCU).nIncremContatoreRiga

            ' The grid is scanned by ec_riga to focus the new row, because its grid position
            ' depends on the view's order rather than on the table's append order.
            For nIdx = 0 To grvRighe.RowCount - 1
                If NTSCInt(grvRighe.GetRowCellValue(nIdx, "ec_riga")) = nRiga Then
                    grvRighe.FocusedRowHandle = nIdx
                    grvRighe.NTSGetCurrentDataRow.SetAdded()
                    Exit For
                End If
            Next
            'Non salvo la riga, verrà salvata da tlbRecSalva

        Catch exc As System.Exception
            Dim strErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

#End Region

End Class
