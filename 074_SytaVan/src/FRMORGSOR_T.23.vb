' Toolbar handlers for the body grid of an order document. They cover lot and location selection
' through a zoom, editing a row's notes in a modal box, a zoom on the current article, copying and
' pasting a row, and inserting a row between two existing ones. Every handler works on the focused
' row of grvRighe, which is bound to the "CORPO" table of dsGsor, and hands saving to
' oCleGsor.RecordSalva. Copy and paste share lRigaCopiata: copy saves the row and stores its
' ec_riga, and paste needs that value before it will run. Paste also sets oCleGsor.bInIncollaRiga
' only while the new row is being built.
Imports SytaVan.CLN__STD

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL
#Region " Codice automatico "

    ''' <summary>
    ''' Checks that the row has an article and is open, then sends quantity, article, warehouse,
    ''' phase and document date to the ZOOMANALOTTI zoom. If the zoom returns no table in oParam,
    ''' the single selection is written back into the current row. If it returns a DataTable,
    ''' oCleGsor.SpezzaRigheDaZoomLotti receives it to split the row.
    ''' </summary>
    Public Overridable Sub tlbSelezLottoUbicaz_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezLottoUbicaz.ItemClick
        Dim oParamLotto As New CLE__PATB
        Dim dQtaDaAss As Decimal = 0

        Try

            ' An empty article code means there is nothing to look up, so the handler stops with a
            ' message.
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128569627222968750, "Indicare prima il codice articolo"))
                Exit Sub
            End If

            ' Rows whose price is kept in a unit other than the main one are refused, and so are
            ' rows already fully evaded or fully reserved (the next two checks).
            If grvRighe.NTSGetCurrentDataRow()("ec_umprz").ToString = "S" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129048479057705441, "Selezione non consentita in presenza di una gestione dei prezzi" & vbCrLf & "riferiti ad una unità di misura diversa dalla principale."))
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

            ' Seeds the zoom's input with the value currently being edited in the grid.
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)


            With oParamLotto
                ' Valore da stampare qualora si debbano selezionare lotti o ubicazioni multiple (Vanno indicati il livello (1,2)
                ' e la quantità prevista, che va detratta dalla quantità del primo record di ritorno, fintanto che la qtà prevista
                ' non si annulla.
                .bLiv2 = True
                .dImporto = NTSCDec(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_quant))
                .strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                .nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
                ' The nAnno slot carries the row's ec_fase value.
                .nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                ' The document date is passed as a short date string, so edet_datdoc must hold a
                ' convertible date.
                .strDatreg = NTSCDate(edet_datdoc.Text).ToShortDateString
            End With

            NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oParamLotto)

            ' The zoom sets bFlag1 only on confirmation; otherwise the row is left untouched.
            If Not oParamLotto.bFlag1 Then Exit Sub

            ' No returned table means a single lot or location was chosen, and its values are in
            ' strOut, strDescr and dImporto.
            If oParamLotto.oParam Is Nothing Then

                '------------------------------------------------------
                '   Controllo lotto
                '------------------------------------------------------
                If grvRighe.NTSGetCurrentDataRow()("xxo_geslotti").ToString = "S" Then
                    ' The lot is written only when the row's xxo_geslotti flag is "S".
                    grvRighe.NTSGetCurrentDataRow()("xxo_lottox") = oParamLotto.strOut
                End If
                ' The location is written only when the article record has ar_gesubic "S". This
                ' reads row 0 of GetMemDttArti, so the article must be found there.
                If oCleGsor.GetMemDttArti(NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))).Rows(0)("ar_gesubic").ToString = "S" Then
                    grvRighe.NTSGetCurrentDataRow()("ec_ubicaz") = oParamLotto.strDescr
                End If

                '-------------------------------------------------------------
                '   Controllo Quantità
                If oParamLotto.dImporto > 0 Then
                    ' On an empty quantity the row switches to the ec_ump unit and takes the
                    ' returned quantity as ec_colli. The assign column is filled only if the user
                    ' agrees.
                    If NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant")) = 0 Then    '   La quantità sulla pista è zero
                        grvRighe.NTSGetCurrentDataRow()("ec_unmis") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_ump"))
                        grvRighe.NTSGetCurrentDataRow()("ec_colli") = oParamLotto.dImporto
                        If xxo_qtadaass.Visible Then
                            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128776134854156000, "Assegnare la quantità residua del lotto/ubicazione selezionato?")) = Windows.Forms.DialogResult.Yes Then
                                grvRighe.NTSGetCurrentDataRow()("xxo_qtadaass") = oParamLotto.dImporto
                                grvRighe.NTSGetCurrentDataRow()("xxo_flevasass") = "S"
                            End If
                        End If
                    Else
                        If xxo_qtadaass.Visible Then
                            ' The residual is quantity minus evaded minus reserved, floored at 0
                            ' and capped at the lot quantity. For example, 10 - 3 - 2 = 5, and a
                            ' lot of 4 gives 4. A zero residual ends the handler without asking.
                            dQtaDaAss = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant")) - NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quaeva")) - NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quapre"))
                            If dQtaDaAss < 0 Then dQtaDaAss = 0
                            If dQtaDaAss = 0 Then Exit Sub
                            If dQtaDaAss > oParamLotto.dImporto Then dQtaDaAss = oParamLotto.dImporto

                            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128776134868040000, "Assegnare la quantità residua del lotto/ubicazione selezionato?")) = Windows.Forms.DialogResult.Yes Then
                                grvRighe.NTSGetCurrentDataRow()("xxo_qtadaass") = dQtaDaAss
                                grvRighe.NTSGetCurrentDataRow()("xxo_flevasass") = "S"
                            End If
                        End If
                    End If
                End If
                ' Ends the single-selection path so the split call below runs only for a multiple
                ' selection.
                Exit Sub

            End If

            ' The multiple selection comes back as a DataTable, one record per lot or location,
            ' and is applied to the current row.
            oCleGsor.SpezzaRigheDaZoomLotti(CType(oParamLotto.oParam, DataTable), grvRighe.NTSGetCurrentDataRow())

        Catch ex As Exception
            ' Errors are passed to GestError; its returned text is not used.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the row's ec_note in a modal message box and writes the text back only when the box is
    ''' confirmed. The form is created before the checks, so the Finally block disposes of it on
    ''' every exit, including the early ones.
    ''' </summary>
    Public Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
        Dim oFormMsgBox As FRM__MSGB = Nothing
        Try
            oFormMsgBox = DirectCast(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
            'si assume che la griglia Righe sia un DevGrid
            If Not grvRighe.Columns("ec_note").Visible() Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557689742844788, "La colonna 'NOTE' non è visibile; impossibile visualizzarne il contenuto"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557689491840788, "Posizionarsi su una riga contenente un articolo"))
                Exit Sub
            End If
            ' Commits any pending edit in the last control before the note is read, so the box
            ' shows the current value.
            ValidaLastControl()
            oFormMsgBox.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oFormMsgBox.edMess.Text = grvRighe.NTSGetCurrentDataRow()("ec_note").ToString
            oFormMsgBox.Text = "NOTE RIGA"
            ' The box gets the header account from edEt_conto.
            oFormMsgBox.lConto = NTSCInt(edEt_conto.Text)
            oFormMsgBox.ShowDialog()
            ' Uses SetFocusedRowCellValue so the change goes through the grid on the focused row.
            If oFormMsgBox.bOk Then
                grvRighe.SetFocusedRowCellValue(ec_note, oFormMsgBox.edMess.Text)
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If oFormMsgBox IsNot Nothing Then
                oFormMsgBox.Dispose()
            End If
            oFormMsgBox = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Needs a row with a valid article (RigaConArticoloOk). Opens the ZOOMARTRIGHEOFF zoom with
    ''' that article, its phase and a customer code.
    ''' </summary>
    Public Overridable Sub tlbZoomRigheOff_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoomRigheOff.ItemClick
        Dim oParam As New CLE__PATB
        Try
            If Not RigaConArticoloOk(False) Then Exit Sub
            With oParam
                .strDescr = "BNORGSOR"
                .strCodartAcc = grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString
                .lCommessa = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
                ' The customer code comes from CercaLeadDaConto, using the header account et_conto
                ' and the destination code on the form.
                .lContoCF = oCleGsor.CercaLeadDaConto(NTSCInt(oCleGsor.dttET.Rows(0)("et_conto")), NTSCInt(edEt_coddest.Text))
            End With
            NTSZOOM.ZoomStrIn("ZOOMARTRIGHEOFF", DittaCorrente, oParam)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Copy saves the current row and remembers only its ec_riga. Paste later reads the row from
    ''' dttEC, so it copies whatever is stored for that number at paste time.
    ''' </summary>
    Public Overridable Sub tlbCopiaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCopiaRiga.ItemClick
        Try
            ' Both checks must pass: the grid must have focus and a real data row must be current.
            If Not grRighe.ContainsFocus Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479550218049, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479609594569, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If

            ' If saving the current row fails, nothing is recorded and any earlier copy stays in
            ' lRigaCopiata.
            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub


            lRigaCopiata = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new row at the end of CORPO from the fields of the copied row, then saves it.
    ''' ec_riga is not copied here.
    ''' </summary>
    Public Overridable Sub tlbIncollaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIncollaRiga.ItemClick
        Dim oRowRigheCopiate() As DataRow = Nothing
        Try

            ' Production orders (et_tipork "H") cannot use copy and paste.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then  'Ordini di produzione
                oApp.MsgBoxErr(oApp.Tr(Me, 128557650827742788, "Copia/Incolla di righe di ORDINI DI PRODUZIONE non consentito."))
                Exit Sub
            End If

            If lRigaCopiata = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479729753895, "Utilizzare prima la funzione 'Copia riga'"))
                Exit Sub
            End If

            ' Paste runs only with the grid focused and no current data row, which means the
            ' grid's empty new-row position.
            If Not grRighe.ContainsFocus Or grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479816631119, "Posizionarsi sull'ultima riga della griglia del corpo del documento"))
                Exit Sub
            End If

            ' Finds the copied row by number. It may have been deleted since the copy, which is
            ' the case handled next.
            oRowRigheCopiate = oCleGsor.dttEC.Select("ec_riga = " & lRigaCopiata.ToString)
            If oRowRigheCopiate.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479867882431, "Impossibile incollare la riga: non è stata trovata la riga n° |" & lRigaCopiata.ToString & "| copiata."))
                Exit Sub
            End If

            ' The flag stays set while the row is built and saved, and the Finally block clears it
            ' even on error.
            oCleGsor.bInIncollaRiga = True

            ' The new row is always the last one in CORPO, and the With block works on it by that
            ' index.
            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
            With dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)
                ' codditt is assigned twice, first "." and then the current company.
                .Item("codditt") = "."
                .Item("codditt") = DittaCorrente
                .Item("ec_magaz") = oRowRigheCopiate(0)("ec_magaz")
                .Item("ec_magaz2") = oRowRigheCopiate(0)("ec_magaz2")
                .Item("ec_codart") = oRowRigheCopiate(0)("ec_codart")
                .Item("ec_fase") = oRowRigheCopiate(0)("ec_fase")
                .Item("ec_datcons") = oRowRigheCopiate(0)("ec_datcons")
                .Item("ec_unmis") = oRowRigheCopiate(0)("ec_unmis")
                .Item("ec_descr") = oRowRigheCopiate(0)("ec_descr")
                .Item("ec_colli") = oRowRigheCopiate(0)("ec_colli")
                .Item("ec_quant") = oRowRigheCopiate(0)("ec_quant")

                .Item("ec_preziva") = oRowRigheCopiate(0)("ec_preziva")
                .Item("ec_prezvalc") = oRowRigheCopiate(0)("ec_prezvalc")
                .Item("ec_prezzo") = oRowRigheCopiate(0)("ec_prezzo")
                .Item("ec_scont1") = oRowRigheCopiate(0)("ec_scont1")
                .Item("ec_scont2") = oRowRigheCopiate(0)("ec_scont2")
                .Item("ec_scont3") = oRowRigheCopiate(0)("ec_scont3")
                .Item("ec_scont4") = oRowRigheCopiate(0)("ec_scont4")
                .Item("ec_scont5") = oRowRigheCopiate(0)("ec_scont5")
                .Item("ec_scont6") = oRowRigheCopiate(0)("ec_scont6")

                .Item("ec_codiva") = oRowRigheCopiate(0)("ec_codiva")
                .Item("ec_commen") = oRowRigheCopiate(0)("ec_commen")
                .Item("ec_note") = oRowRigheCopiate(0)("ec_note")
                .Item("ec_controp") = oRowRigheCopiate(0)("ec_controp")
                .Item("ec_stasino") = oRowRigheCopiate(0)("ec_stasino")
                .Item("ec_provv") = oRowRigheCopiate(0)("ec_provv")
                .Item("ec_provv2") = oRowRigheCopiate(0)("ec_provv2")
                .Item("ec_prelist") = oRowRigheCopiate(0)("ec_prelist")
                .Item("ec_codcfam") = oRowRigheCopiate(0)("ec_codcfam")
                .Item("ec_commeca") = oRowRigheCopiate(0)("ec_commeca")
                .Item("ec_subcommeca") = oRowRigheCopiate(0)("ec_subcommeca")
                .Item("ec_codcena") = oRowRigheCopiate(0)("ec_codcena")
                .Item("ec_coddivi") = oRowRigheCopiate(0)("ec_coddivi")
                .Item("ec_desint") = oRowRigheCopiate(0)("ec_desint")
                .Item("ec_codvuo") = oRowRigheCopiate(0)("ec_codvuo")
                .Item("ec_confermato") = oRowRigheCopiate(0)("ec_confermato")
                .Item("ec_lotto") = oRowRigheCopiate(0)("ec_lotto")
                .Item("ec_ricimp") = oRowRigheCopiate(0)("ec_ricimp")
                .Item("ec_misura1") = oRowRigheCopiate(0)("ec_misura1")
                .Item("ec_misura2") = oRowRigheCopiate(0)("ec_misura2")
                .Item("ec_misura3") = oRowRigheCopiate(0)("ec_misura3")
                .Item("ec_umprz") = oRowRigheCopiate(0)("ec_umprz")
                .Item("ec_datini") = oRowRigheCopiate(0)("ec_datini")
                .Item("ec_datfin") = oRowRigheCopiate(0)("ec_datfin")
            End With
            ' When the dttECTC table exists, its 24 quantity columns, ec_quant01 to ec_quant24,
            ' are copied from the source row into the last row of dttECTC.
            If oCleGsor.dttECTC IsNot Nothing Then
                oRowRigheCopiate = oCleGsor.dttECTC.Select("ec_riga = " & lRigaCopiata.ToString)
                If oRowRigheCopiate.Length > 0 Then
                    For n As Integer = 1 To 24
                        oCleGsor.dttECTC.Rows(oCleGsor.dttECTC.Rows.Count - 1)("ec_quant" & n.ToString("00")) = oRowRigheCopiate(0)("ec_quant" & n.ToString("00"))
                    Next
                End If
            End If
            ' Saves the new row by its last index in dttEC. The returned result is not checked.
            oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing)

            ' Moves the grid to the last row, where the pasted row sits.
            grvRighe.MoveLast()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleGsor.bInIncollaRiga = False
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row whose ec_riga falls halfway between the focused row and the one before it. The
    ''' focused row is saved first.
    ''' </summary>
    Public Overridable Sub tlbInsRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRiga.ItemClick
        Dim oRows() As System.Data.DataRow = Nothing
        Dim nIndice As Integer = 0
        Dim nNumRigaSuced As Integer = 0
        Dim nRiga As Integer = 0
        Try
            ' An empty body has nothing to insert between.
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then Exit Sub
            ' A negative handle means no saved row is focused, for example the new-row position.
            If grvRighe.FocusedRowHandle < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480017261255, "Posizionarsi prima su una riga già compilata"))
                Exit Sub
            End If
            ' The wait cursor is reset in Finally on every exit after this point.
            Cursor = Cursors.WaitCursor

            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub

            ' The previous row number is the largest ec_riga below the current one. If there is
            ' none, it stays 0.
            oRows = dsGsor.Tables("CORPO").Select("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")).ToString, "ec_riga DESC")
            If oRows.Length > 0 Then
                nNumRigaSuced = NTSCInt(oRows(0)("ec_riga"))
            End If

            ' Takes the midpoint, truncated. With current 20 and previous 10 this gives 15; with
            ' no previous row and current 10 it gives 5. With current 11 and previous 10 it gives
            ' 10, which already exists and is refused below.
            nRiga = NTSCInt(Fix(NTSCDec((NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")) - nNumRigaSuced) / 2) + nNumRigaSuced))

            ' Consecutive numbers leave no gap, so the midpoint matches an existing row and no row
            ' is added.
            If dsGsor.Tables("CORPO").Select("ec_riga = " & nRiga.ToString).Length > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480148983377, "Impossibile inserire una riga intermedia; riga |" & nRiga.ToString & "| già presente nel corpo del documento"))
                Exit Sub
            End If

            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)("codditt") = "."
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)("codditt") = DittaCorrente
            ' The new row takes the computed number explicitly instead of the next counter value.
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)("ec_riga") = nRiga
            ' After the added row, lCrighe is moved back by one step of nIncremContatoreRiga.
            oCleGsor.lCrighe -= oCleGsor.nIncremContatoreRiga
            ' Scans the grid for the new number, focuses that row and marks it Added with
            ' SetAdded.
            For nIndice = 0 To grvRighe.RowCount - 1
                If NTSCInt(grvRighe.GetRowCellValue(nIndice, "ec_riga")) = nRiga Then
                    grvRighe.FocusedRowHandle = nIndice
                    grvRighe.NTSGetCurrentDataRow().SetAdded()
                    Exit For
                End If
            Next

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

#End Region


End Class
