' Handles three kinds of form events: the lot zoom on the focused document row, switching between
' the form's tab pages, and the New and Open toolbar commands that load a document into dsBoll and
' rebind the controls to it. All of them work through the shared oCleBoll object and the dsBoll
' tables TESTA, TESTAC and CORPO, and use flags such as bInLoadDoc and bInCambioTab to mark a load
' or a programmatic tab change in progress. New and Open follow the same order: Salva(-1, False),
' SetStato(0), ValidaLastControl, load, bind the header sources, Bindcontrols, bind the rows grid,
' then SetStato(1). Only after that do they adjust toolbar and field availability for the loaded
' document.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL


    ''' <summary>
    ''' Opens the ZOOMANALOTTI child for the focused row. It needs a current row and a non-blank
    ''' ec_codart; on either failure it only shows a message and leaves e.ZoomHandled as it was.
    ''' </summary>
    Public Overridable Sub xxo_lottox_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest
        Dim bNuovoDb As Boolean
        Dim oCleCzoo As New CLE__CZOO
        ' Starts as True and is cleared only for an "OPEN" event, so every other TipoEvento asks
        ' the child for a new record.
        bNuovoDb = True

        ' Used only to carry the row's xxo_lottox value as Text into OpenChildGest.
        Dim oChiamante As New System.Windows.Forms.Control
        Dim oParGest As New CLE__CLDP
        Try
            ValidaLastControl()
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183074695294, "Posizionarsi prima su una riga con codice articolo impostato"))
                Exit Sub
            End If

            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115002254000, "Indicare prima il codice articolo"))
                Exit Sub
            End If

            If e.TipoEvento = "OPEN" Then
                bNuovoDb = False
                ' Example: article "AB" and lot 42 give "APRI;" + "AB" padded right to
                ' CodartMaxLen + ";000000042;", because the lot is left-padded with zeros to 9
                ' digits.
                oParGest.strParam = "APRI;" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).PadRight(CodartMaxLen) & ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_lotto")).PadLeft(9, "0"c) & ";"
            Else
                ' A new lot sends the same article field followed by nine zeros in the lot
                ' position.
                oParGest.strParam = "NUOV;" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).PadRight(CodartMaxLen) & ";" & "000000000;"
            End If


            oChiamante.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_lottox"))

            NTSZOOM.OpenChildGest(oChiamante, "ZOOMANALOTTI", DittaCorrente, bNuovoDb, oParGest)

            ' Set only after the child was opened; the early exits above return without marking
            ' the zoom as handled.
            e.ZoomHandled = True
            grRighe.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Exits at once while the form is unloading. It also exits while bInCambioTab is set, because
    ''' the reverts below assign SelectedTabPageIndex and would otherwise re-enter this handler.
    ''' </summary>
    Public Overridable Sub tsBoll_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsBoll.SelectedPageChanged
        Try
            If oCleBoll.bInUnload Then
                Exit Sub
            End If
            If bInCambioTab Then
                Exit Sub
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Leaving any page other than index 1 requires OkTestata to pass when pnCorpo is
            ' visible; otherwise the selection is forced back to page 0. The Finally block still
            ' restores the cursor after Exit Sub.
            If Not e.PrevPage.Equals(tsBoll.TabPages(1)) Then
                If pnCorpo.Visible AndAlso Not oCleBoll.OkTestata() Then
                    bInCambioTab = True
                    tsBoll.SelectedTabPageIndex = 0
                    bInCambioTab = False
                    Exit Sub
                End If
            End If
            ' Leaving page 1 with a non-zero document number saves the row at
            ' dcBollRighe.Position. If that save fails, page 1 is reselected. If it succeeds,
            ' bindings are dropped, totals are recalculated and Bindcontrols runs again so the
            ' controls show the new totals.
            If e.PrevPage.Equals(tsBoll.TabPages(1)) Then
                If NTSCInt(edNumDoc.Text) <> 0 Then
                    If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                        bInCambioTab = True
                        tsBoll.SelectedTabPageIndex = 1
                        bInCambioTab = False
                        Exit Sub
                    End If
                    NTSFormClearDataBinding(Me)
                    oCleBoll.CalcolaTotali()
                    Bindcontrols()
                End If
            End If
            ' Entering page 1 hides the row label printing. It hides the record menu and restore
            ' unless the type is "I", and hides delete unless one of the three conditions below
            ' allows it. Any other page just disables these four buttons.
            If e.Page.Equals(tsBoll.TabPages(1)) Then
                GctlSetVisEnab(tlbStampaEtichetteRiga, False)
                If cbTipoDoc.SelectedValue.ToString() <> "I" Then
                    GctlSetVisEnab(tlbMnuRecord, False)
                    GctlSetVisEnab(tlbRecordRipristina, False)
                End If
                ' Read as: tm_retail is not "S" and bCa2InCG is false, and the document is not in
                ' bInEvasioneDaFattFigurativa.
                If (NTSCStr(oCleBoll.dttETC.Rows(0)("tm_retail")) <> "S" And Not bCa2InCG) AndAlso Not oCleBoll.bInEvasioneDaFattFigurativa Then
                    GctlSetVisEnab(tlbRecordCancella, False)
                End If
            Else
                tlbStampaEtichetteRiga.Enabled = False
                tlbMnuRecord.Enabled = False
                tlbRecordCancella.Enabled = False
                tlbRecordRipristina.Enabled = False
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub


    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim ris As Integer
        Dim sSoloSerie As String = ""
        Dim sProvv As String = ""
        Try
            ' A failed or refused save of the current document stops the New command before
            ' anything is reset.
            If Not Salva(-1, False) Then
                Exit Sub
            End If
            SetStato(0, False)
            edSerieDoc.Text = edSerieDoc.Text.ToUpper

            ValidaLastControl()

            bNoResetDttOpens = False
            dttOpens.Clear()

            ' "?" is the default and means no series restriction. An empty setting is treated as
            ' the blank series " ". A mismatch forces the allowed series and resets the number to
            ' 0, so a fresh number is taken below.
            sSoloSerie = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If sSoloSerie = "" Then
                sSoloSerie = " "
            End If
            If sSoloSerie <> "?" AndAlso sSoloSerie.ToUpper <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115070010000, "L'utente è abilitato a creare solo documenti di serie '|" & sSoloSerie.ToUpper & "|'"))
                edSerieDoc.Text = sSoloSerie.ToUpper
                edNumDoc.Text = "0"
            End If
            ris = NTSCInt(edNumDoc.Text)
            ' Maps the document type to the numbering type passed to LegNuma, for example "D" to
            ' "A", "K" to "L" and "I" to "F". A type not listed keeps its own code because sProvv
            ' starts as the selected value.
            sProvv = cbTipoDoc.SelectedValue
            Select Case cbTipoDoc.SelectedValue
                Case "A", "D", "E", "N", "£" : sProvv = "A"
                Case "B" : sProvv = "B"
                Case "C" : sProvv = "C"
                Case "M" : sProvv = "M"
                Case "Z" : sProvv = "Z"
                Case "L", "K", "J", "(" : sProvv = "L"
                Case "W" : sProvv = "W"
                Case "T" : sProvv = "T"
                Case "U" : sProvv = "U"
                Case "F", "I" : sProvv = "F"
                Case "S" : sProvv = "S"
            End Select
            ' A result of 0 means no numbering is available for that type, series and year, so
            ' creation stops. The number is used only when edNumDoc is "0", which keeps a number
            ' typed by the user.
            ris = oCleBoll.LegNuma(sProvv, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text))
            If ris = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo documento è necessario attivare la numerazione del documento"))
                Exit Sub
            End If
            If edNumDoc.Text = "0" Then
                edNumDoc.Text = ris.ToString
            End If
            ' Stays True while the new document is built, and is reset on every early exit below.
            bInLoadDoc = True

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            NTSFormClearDataBinding(Me)
            ' When dsBoll does not yet hold at least four tables, ApriDoc is first called with
            ' True, type "B", year 0, series " " and number 0 before NuovoDocumento runs.
            If dsBoll.Tables.Count < 4 Then
                If Not oCleBoll.ApriDoc(DittaCorrente, True, "B", 0, " ", 0, dsBoll) Then
                    bInLoadDoc = False
                    Exit Sub
                End If
            End If

            ' The round trip through ToShortDateString drops the time part, leaving today's date
            ' at midnight.
            oCleBoll.dtDataNewDoc = CDate(Now.ToShortDateString)
            If Not oCleBoll.NuovoDocumento(DittaCorrente, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text)) Then
                bInLoadDoc = False
                Exit Sub
            End If

            ' Marks the freshly created header rows as unchanged before they are bound.
            dsBoll.Tables("TESTA").AcceptChanges()
            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            Bindcontrols()
            dcBollRighe.DataSource = dsBoll.Tables("CORPO")
            grRighe.DataSource = dcBollRighe

            bInLoadDoc = False
            SetUnboundFiled(0)

            SetStato(1, False)

            tlbNuovoDocDaPrec.Enabled = False
            tlbCancella.Enabled = False

            SettaCampiValuta()

            ckEt_scorpo_CheckedChanged(Me, Nothing) 'rimetto i blocchi

            ' Only documents with et_tipork "A" keep the proforma check available; for every other
            ' type it is disabled and unchecked.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "A" Then
                GctlSetVisEnab(ckEt_proforma, False)
            Else
                ckEt_proforma.Enabled = False
                ckEt_proforma.Checked = False
            End If

            edEt_conto.Focus()
            ' A proposed account is written into the field. When the account is positive and the
            ' type is not "T", the form jumps straight to page 1 and the rows grid.
            If lContoProposto <> 0 Then
                edEt_conto.NTSTextDB = NTSCStr(lContoProposto)
            End If
            If NTSCInt(edEt_conto.Text) > 0 AndAlso cbTipoDoc.SelectedValue <> "T" Then
                tsBoll.SelectedTabPageIndex = 1
                grRighe.Focus()
            End If
            ' Type "T" documents get the colli and quant columns passed through
            ' GctlSetVisEnab(False).
            If cbTipoDoc.SelectedValue = "T" Then
                GctlSetVisEnab(ec_colli, False)
                GctlSetVisEnab(ec_quant, False)
            End If

            ColoraCampoAbiCab()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim sSoloSerie As String = ""
        Dim sCond As String = ""
        Dim sProvv As String() = Nothing
        Dim ris As Integer = 0
        Dim sCaption As String = ""
        Dim dttProvv As New DataTable

        Try
            If Not Salva(-1, False) Then
                Exit Sub
            End If
            SetStato(0, False)
            edSerieDoc.Text = edSerieDoc.Text.ToUpper

            ValidaLastControl()

            sSoloSerie = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If sSoloSerie = "" Then
                sSoloSerie = " "
            End If
            ' Unlike New, a series mismatch here refuses to open rather than switching the series.
            If sSoloSerie <> "?" AndAlso sSoloSerie.ToUpper <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115093254000, "L'utente è abilitato a modificare solo documenti di serie '|" & sSoloSerie.ToUpper & "|'"))
                Exit Sub
            End If

            If NTSCInt(edNumDoc.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115312500, "Prima di aprire un nuovo documento è necessario indicare il numero del documento"))
                Exit Sub
            End If

            ' Previous and next document buttons stay enabled only when the open came from the
            ' navigation keys.
            If Not bDaTastiNavigazione Then
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
            End If

            ' dttOpens is kept only if it contains the requested type, year, series and number;
            ' otherwise it is emptied. When it is kept with more than one row, the next button is
            ' hidden unless navigation triggered the open.
            If dttOpens.Rows.Count > 0 Then

                If dttOpens.Select("tm_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & " AND " &
                                   "tm_anno = " & NTSCInt(edAnnoDoc.Text).ToString & " AND " &
                                   "tm_serie = " & CStrSQL(edSerieDoc.Text) & " AND " &
                                   "tm_numdoc = " & NTSCInt(edNumDoc.Text).ToString).Length = 0 Then
                    dttOpens.Clear()
                Else
                    If dttOpens.Rows.Count > 1 Then
                        If Not bDaTastiNavigazione Then
                            GctlSetVisEnab(tlbApriDocSucc, False)
                        End If
                    End If
                End If

            End If

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            bInLoadDoc = True

            NTSFormClearDataBinding(Me)
            ' ApriDoc fills dsBoll. Zero TESTA rows after it returns is reported as a missing
            ' document.
            If Not oCleBoll.ApriDoc(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsBoll) Then
                bInLoadDoc = False
                Exit Sub
            End If
            dsBoll.Tables("TESTA").AcceptChanges()
            If dsBoll.Tables("TESTA").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115468750, "Non è stato trovato nessun documento con le caratteristiche richieste"))
                bInLoadDoc = False
                Exit Sub
            End If

            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBoll.MoveFirst()
            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            dcBollc.MoveFirst()
            Bindcontrols()
            dcBollRighe.DataSource = dsBoll.Tables("CORPO")
            grRighe.DataSource = dcBollRighe

            ' A document flagged for restoring goes to Ripristina, and the rest of the setup is
            ' skipped.
            If oCleBoll.bRipristinaDocumento Then
                Ripristina()
                Exit Sub
            End If

            SetUnboundFiled(0)
            SetStato(1, False)

            If oCleBoll.bDocNonModificabile Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
            End If

            If Not oCleBoll.bNuovoDocDaPrec Then
                tlbNuovoDocDaPrec.Enabled = False
            End If

            If oCleBoll.bModuloCRM And oCleBoll.bIsCRMUser And Not oCleBoll.bAccmod Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
            End If

            ' Any et_flprov value other than "N" triggers the warning that agent commissions were
            ' already extracted.
            If oCleBoll.dttET.Rows(0).Item("et_flprov").ToString <> "N" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128655248081093750, "Attenzione! Sono già state estratte le provvigioni agli agenti per il documento aperto."))
            End If

            SettaCampiValuta()

            ' Once the document has rows, scorpo and currency can no longer change. With no rows,
            ' currency is still locked for type "T" when bModPM is set.
            If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                ckEt_scorpo.Enabled = False
                edEt_valuta.Enabled = False
            Else
                If oCleBoll.bModPM AndAlso oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    edEt_valuta.Enabled = False
                End If
            End If

            ckEt_scorpo_CheckedChanged(Me, Nothing) 'rimetto i blocchi


            ' Totals are recalculated only after loading ends, between a clear and a rebind of the
            ' controls.
            bInLoadDoc = False
            NTSFormClearDataBinding(Me)
            oCleBoll.CalcolaTotali()
            Bindcontrols()
            ' Colli, quant and unmis are only disabled for type "T" with bCarProdInAvlavp;
            ' otherwise they go through GctlSetVisEnab(False).
            If oCleBoll.bCarProdInAvlavp AndAlso oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                ec_colli.Enabled = False
                ec_quant.Enabled = False
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(ec_colli, False)
                GctlSetVisEnab(ec_quant, False)
                GctlSetVisEnab(ec_unmis, False)
            End If

            ' First shows an_note2 of the account, if not blank. It then looks up the destination
            ' through ValCodiceDb on DESTDIV for this account and shows dd_note when present. The
            ' message form is disposed on both paths.
            If oCleBoll.strVisNoteContoApertura = "S" Then
                Dim frmMess As FRM__MSG1
                frmMess = Nothing
                frmMess = CType(NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
                frmMess.Init(oMenu, Nothing, DittaCorrente, Nothing)
                frmMess.cmdZoom.Visible = False
                frmMess.cmdAnnulla.Visible = False
                If Not NTSCStr(oCleBoll.dttEt_conto.Rows(0).Item("an_note2")).Trim = "" Then
                    frmMess.edMess.Text = NTSCStr(oCleBoll.dttEt_conto.Rows(0).Item("an_note2")).Trim
                    frmMess.Text = oApp.Tr(Me, 128655279197500000, "NOTE RELATIVE AL CONTO ") & oCleBoll.lContoCF.ToString
                    frmMess.ShowDialog()
                    frmMess.Dispose()
                    frmMess = Nothing

                Else
                    frmMess.Dispose()
                    frmMess = Nothing
                End If
                If NTSCInt(oCleBoll.dttET.Rows(0).Item("et_coddest")) <> 0 Then
                    oMenu.ValCodiceDb(NTSCInt(oCleBoll.dttET.Rows(0).Item("et_coddest")).ToString, DittaCorrente, "DESTDIV", "N", "", dttProvv, oCleBoll.lContoCF.ToString, "", "")
                    If dttProvv.Rows.Count > 0 AndAlso Not NTSCStr(dttProvv.Rows(0).Item("dd_note")).Trim = "" Then
                        frmMess = CType(NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
                        frmMess.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        frmMess.cmdZoom.Visible = False
                        frmMess.cmdAnnulla.Visible = False
                        frmMess.edMess.Text = NTSCStr(dttProvv.Rows(0).Item("dd_note")).Trim
                        frmMess.Text = oApp.Tr(Me, 128655279326562500, "NOTE RELATIVE ALLA DESTINAZIONE |" & NTSCInt(oCleBoll.dttET.Rows(0).Item("et_coddest")).ToString & "| DEL CONTO ") & oCleBoll.lContoCF.ToString
                        frmMess.ShowDialog()
                        frmMess.Dispose()
                        frmMess = Nothing
                    End If
                End If
            End If
            ckEt_proforma.Enabled = False

            ' Retail locks apply when bModGPV is set or bit 128 of lModuliSupDittaDitt is on.
            If (oCleBoll.bModGPV OrElse (oCleBoll.lModuliSupDittaDitt And 128) <> 0) Then
                SetBlocchiRetail(False)
            End If

            ' The grid scrolls to the left edge and focuses ec_matric when visible, else
            ' ec_codart. The row-changed handler is then called by hand so row-dependent state is
            ' refreshed.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            ' Reset last so the loading steps above do not count as header edits.
            oCleBoll.bHasChangesET = False

            ColoraCampoAbiCab()
        Catch ex As Exception
            ' The flag is cleared here because an exception can arrive while it is still True from
            ' the load above.
            bInLoadDoc = False
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub


End Class
