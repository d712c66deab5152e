' Runs the toolbar and tab handlers of the order-document form: creating a new document, opening
' one by type, year, series and number, stepping back and forth through the documents of the last
' search, saving, and enabling buttons when the user switches tab. Each action first calls Salva
' to save pending edits, then has oCleGsor create or load data into dsGsor. The TESTA table is
' then rebound to dcGsor and the header controls, and CORPO to dcGsorRighe and the grid.
' bInLoadOrd is raised while a document is loading. bDaTastiNavigazione marks an open started by
' the previous/next buttons, so tlbApri_ItemClick leaves those buttons' state to them. Exceptions
' are passed to GestError.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__EVNT
Imports SytaVan.CLE__LOG
Imports SytaVan.CLE__CSYS
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__CZOO

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    Public Overridable Sub tsGsor_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsGsor.SelectedPageChanged

        Try

            ' While oCleGsor is unloading, nothing is saved or rebound.
            If oCleGsor.bInUnload = True Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Leaving tab index 1 (the rows tab) requires the current row, at
            ' dcGsorRighe.Position, to save. If it fails, the user is sent back to that tab and
            ' the handler stops, so the header never shows stale totals.
            If e.PrevPage.Equals(tsGsor.TabPages(1)) Then
                If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                    tsGsor.SelectedTabPageIndex = 1
                    Exit Sub
                End If
                ' Bindings are cleared before CalcolaTotali and restored after, so the header
                ' controls pick up the recalculated totals.
                NTSFormClearDataBinding(Me)
                oCleGsor.CalcolaTotali()
                Bindcontrols()
            End If

            If e.Page.Equals(tsGsor.TabPages(1)) Then
                GctlSetVisEnab(tlbStampaEtichetteRiga, False)
                GctlSetVisEnab(tlbMnuRecord, False)
                GctlSetVisEnab(tlbRecordRipristina, False)
                ' Delete and TCO detail are passed to GctlSetVisEnab only when the header's
                ' et_retail is not "S". This reads row 0 of dttET, so a header row must already be
                ' loaded.
                If NTSCStr(oCleGsor.dttET.Rows(0)("et_retail")) <> "S" Then
                    GctlSetVisEnab(tlbRecordCancella, False)
                    GctlSetVisEnab(tlbDettaglioTCO, False)
                End If
            Else
                ' On any tab other than the rows tab, all row-level buttons are simply disabled.
                tlbStampaEtichetteRiga.Enabled = False
                tlbMnuRecord.Enabled = False
                tlbRecordCancella.Enabled = False
                tlbRecordRipristina.Enabled = False
                tlbDettaglioTCO.Enabled = False
            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Function AbilitaDisabilitaRigaNum() As Boolean

        Try

            ' The row-number column is disabled first. oCleGsor then decides, from the focused
            ' grid row, whether GctlSetVisEnab is applied to it. False is returned only after an
            ' exception has been logged.
            ec_riga.Enabled = False
            If oCleGsor.AbilitaDisabilitaRigaNum(grvRighe.NTSGetCurrentDataRow) = True Then
                GctlSetVisEnab(ec_riga, False)
            End If

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return False
        End Try

    End Function

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Dim lNumero As Integer = 0
        Dim strSerie As String = ""

        Try

            ' Pending changes must save before a new document starts. SetStato(0) then resets the
            ' form state.
            If Not Salva(-1, False) Then Exit Sub
            SetStato(0, False)

            edSerieDoc.Text = edSerieDoc.Text.ToUpper
            ValidaLastControl()
            bNoResetDttOpens = False
            dttOpens.Clear()

            ' SoloSerie restricts the user to one series per document type; "?" means no
            ' restriction. An empty setting is turned into a single space, the blank series.
            strSerie = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSerie = "" Then strSerie = " "
            ' Unlike the open handler, a wrong series is corrected, not refused. The series is
            ' forced to the allowed one, and the number is reset to 0 so a fresh number is taken
            ' below.
            If strSerie <> "?" And strSerie.ToUpper <> edSerieDoc.Text Then

                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135528764000, "L'utente è abilitato a creare solo documenti di serie '|" & strSerie.ToUpper & "|'"))
                edSerieDoc.Text = strSerie.ToUpper
                edNumDoc.Text = "0"
            End If

            lNumero = NTSCInt(edNumDoc.Text)
            ' Type "V" uses the "VV" numbering. The value read from edNumDoc on the line above is
            ' overwritten here, and 0 means numbering has not been activated for this type, series
            ' and year.
            lNumero = oCleGsor.LegNuma(IIf(cbTipoDoc.SelectedValue.ToString = "V", "VV", cbTipoDoc.SelectedValue.ToString).ToString, Me.edSerieDoc.Text, NTSCInt(Me.edAnnoDoc.Text))

            If lNumero = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo ordine è necessario attivare la numerazione del documento"))
                Exit Sub
            End If
            ' A number typed by the user is kept; only 0 is replaced. For example, with edNumDoc
            ' "0" and LegNuma returning 57, the document gets number 57; with 12 typed, it stays
            ' 12.
            If edNumDoc.Text = "0" Then edNumDoc.Text = lNumero.ToString

            bInLoadOrd = True
            Me.Cursor = Cursors.WaitCursor

            NTSFormClearDataBinding(Me)
            ' Fewer than three tables means dsGsor has not been built yet. ApriOrdine is first
            ' called with the new flag True and blank key values to create it; otherwise the
            ' loaded tables are reused.
            If dsGsor.Tables.Count < 3 Then
                If Not oCleGsor.ApriOrdine(DittaCorrente, True, "R", 0, " ", 0, dsGsor) Then
                    bInLoadOrd = False
                    Exit Sub
                End If
            End If
            If Not oCleGsor.NuovoOrdine(DittaCorrente, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text)) Then
                bInLoadOrd = False
                Exit Sub
            End If

            ' AcceptChanges marks the freshly created header row as unchanged before it is bound.
            dsGsor.Tables("TESTA").AcceptChanges()
            dcGsor.DataSource = dsGsor.Tables("TESTA")
            Bindcontrols()

            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            grRighe.DataSource = dcGsorRighe
            bInLoadOrd = False

            SetUnboundFiled(0)
            NumeroPost()
            SetStato(1, False)
            ' A new document cannot be deleted or created from a previous one until it has been
            ' saved.
            tlbNuovoOrdineDaPrec.Enabled = False
            tlbCancella.Enabled = False
            SettaCampiValuta()

            'ORGSOR
            ckEt_scorpo_CheckedChanged(Me, Nothing)
            edEt_conto.Focus()
            ' An account proposed to the form is written into the account field only when it is
            ' nonzero.
            If lContoProposto <> 0 Then edEt_conto.NTSTextDB = NTSCStr(lContoProposto)

            ColoraCampoAbiCab()

        Catch ex As Exception
            ' bInLoadOrd is reset here because an exception skips the resets on the normal paths.
            bInLoadOrd = False
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick

        Dim strSerie As String = ""
        Try
            If Not Salva(-1, False) Then Exit Sub
            SetStato(0, False)

            edSerieDoc.Text = edSerieDoc.Text.ToUpper

            ValidaLastControl()

            ' Here a disallowed series is refused outright, with no document loaded.
            strSerie = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSerie = "" Then strSerie = " "
            If strSerie <> "?" And strSerie.ToUpper <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534164320642000, "L'utente è abilitato a modificare solo documenti di serie '|" & strSerie.ToUpper & "|'"))
                Exit Sub
            End If

            If NTSCInt(edNumDoc.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115312500, "Prima di aprire un nuovo ordine è necessario indicare il numero del documento"))
                Exit Sub
            End If

            ' A manual open disables both navigation buttons. The navigation handlers set
            ' bDaTastiNavigazione and manage the buttons themselves.
            If Not bDaTastiNavigazione Then
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
            End If

            ' dttOpens holds the results of the last search. If the requested type, year, series
            ' and number are not among them, the list is dropped. If they are and the list has
            ' more than one row, the next button is re-offered, unless the open came from
            ' navigation.
            If dttOpens.Rows.Count > 0 Then
                If dttOpens.Select("td_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & " AND td_anno = " & NTSCInt(edAnnoDoc.Text).ToString & " AND td_serie = " & CStrSQL(edSerieDoc.Text) & " AND td_numord = " & NTSCInt(edNumDoc.Text).ToString).Length = 0 Then
                    dttOpens.Clear()
                ElseIf dttOpens.Rows.Count > 1 Then
                    If Not bDaTastiNavigazione Then GctlSetVisEnab(tlbApriDocSucc, False)
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            bInLoadOrd = True

            NTSFormClearDataBinding(Me)

            If Not oCleGsor.ApriOrdine(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, _
                                    NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsGsor) Then
                bInLoadOrd = False
                Exit Sub
            End If

            ' The loaded header is accepted, so only later edits count as changes.
            dsGsor.Tables("TESTA").AcceptChanges()

            ' An empty TESTA after a successful ApriOrdine means no document matches the key.
            If dsGsor.Tables("TESTA").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115468750, "Non è stato trovato nessun documento con le caratteristiche richieste"))
                bInLoadOrd = False
                Exit Sub
            End If

            dcGsor.DataSource = dsGsor.Tables("TESTA")
            dcGsor.MoveFirst()
            Bindcontrols()
            NumeroPost()

            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            grRighe.DataSource = dcGsorRighe

            ' A document flagged for restoring is handed to Ripristina, and the rest of the setup
            ' is skipped.
            If oCleGsor.bRipristinaDocumento Then
                Ripristina()
                Exit Sub
            End If

            SetUnboundFiled(0)
            SetStato(1, False)

            ' A CRM user without bAccmod can view the document but not save or delete it.
            If oCleGsor.bModuloCRM And oCleGsor.bIsCRMUser And Not oCleGsor.bAccmod Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
            End If

            SettaCampiValuta()

            'ORGSOR
            If dsGsor.Tables("CORPO").Rows.Count > 0 Then
                ckEt_scorpo.Enabled = False
                edEt_valuta.Enabled = False
            Else
                If oCleGsor.bModPM And oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then edEt_valuta.Enabled = False
            End If

            ckEt_scorpo_CheckedChanged(Me, Nothing)

            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "Q" Then GctlSetVisEnab(ckEt_flevas, False)

            bInLoadOrd = False

            ' Totals are recalculated only after loading ends, with bindings cleared around the
            ' call as in the tab handler.
            NTSFormClearDataBinding(Me)
            oCleGsor.CalcolaTotali()
            Bindcontrols()

            ' The account's note2 is shown in a modal message form only when
            ' strVisNoteContoApertura is "S" and the note is not blank. The form is disposed right
            ' after it closes.
            If oCleGsor.strVisNoteContoApertura = "S" And NTSCStr(oCleGsor.dttEt_conto.Rows(0)("an_note2")).Trim <> "" Then
                Dim fNote As FRM__MSGB = Nothing
                fNote = NTSNewFormModal("FRM__MSGB")
                fNote.Init(oMenu, Nothing, DittaCorrente, Nothing)
                fNote.cmdZoom.Visible = False
                fNote.cmdAnnulla.Visible = False
                fNote.edMess.Text = NTSCStr(oCleGsor.dttEt_conto.Rows(0)("an_note2")).Trim
                fNote.Text = "NOTE RELATIVE AL CONTO " & oCleGsor.lContoCF.ToString
                fNote.ShowDialog()
                fNote.Dispose()
                fNote = Nothing
            End If

            If oCleGsor.bModGPV Then SetBlocchiRetail(False)

            ' The grid is scrolled fully left and focuses the serial-number column if it is
            ' visible, else the article column. The focused-row handler is then run by hand to
            ' refresh row-dependent state.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ColoraCampoAbiCab()

        Catch ex As Exception
            bInLoadOrd = False
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbApriDocPrec_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocPrec.ItemClick

        Dim lIdx As Integer = 0
        Dim blFound As Boolean = False
        Try

            ' The current document is saved and the interface reset before moving.
            If Not Salva(-1, False) Then Exit Sub
            RipristinaInterfaccia()

            If dttOpens.Rows.Count > 0 Then

                ' Finds the last opened document in dttOpens by type, year, series and number. The
                ' series is compared case-insensitively.
                For lIdx = 0 To dttOpens.Rows.Count - 1
                    If NTSCStr(dttOpens.Rows(lIdx)("td_tipork")) = strLastTipork And _
                    NTSCInt(dttOpens.Rows(lIdx)("td_anno")) = nLastAnno And _
                    NTSCStr(dttOpens.Rows(lIdx)("td_serie")).ToUpper = strLastSerie.ToUpper And _
                NTSCInt(dttOpens.Rows(lIdx)("td_numord")) = lLastNumdoc Then
                        blFound = True
                        Exit For
                    End If
                Next lIdx

                ' If the last opened document is not in the list, navigation has lost its place,
                ' so the list is emptied and both buttons are disabled.
                If Not blFound Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496853554558202, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    Exit Sub
                End If

                ' At index 0 the index stays 0, so the same document is reopened. For example,
                ' with 5 rows and the current document at index 3, index 2 is opened and
                ' "previous" stays available; from index 1, index 0 is opened and "previous" is
                ' disabled.
                If lIdx = 0 Then
                Else
                    lIdx = lIdx - 1
                End If

                GctlSetVisEnab(tlbApriDocSucc, False)
                If lIdx = 0 Then
                    tlbApriDocPrec.Enabled = False
                Else
                    GctlSetVisEnab(tlbApriDocPrec, False)
                End If

                cbTipoDoc.SelectedValue = dttOpens.Rows(lIdx)("td_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(lIdx)("td_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(lIdx)("td_serie").ToString
                edNumDoc.Text = dttOpens.Rows(lIdx)("td_numord").ToString

                ' The flag stops tlbApri_ItemClick from resetting the navigation buttons. It is
                ' cleared in Finally even if the open fails.
                bDaTastiNavigazione = True
                tlbApri_ItemClick(tlbApri, Nothing)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496853585437109, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If
            ColoraCampoAbiCab()
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try

    End Sub

    Public Overridable Sub tlbApriDocSucc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocSucc.ItemClick

        Dim lIdx As Integer = 0
        Dim blFound As Boolean = False
        Try

            ' Mirrors the previous-document handler, moving forward through dttOpens instead.
            If Not Salva(-1, False) Then Exit Sub
            RipristinaInterfaccia()

            If dttOpens.Rows.Count > 0 Then

                ''verso il basso
                For lIdx = 0 To dttOpens.Rows.Count - 1
                    If NTSCStr(dttOpens.Rows(lIdx)("td_tipork")) = strLastTipork And _
                    NTSCInt(dttOpens.Rows(lIdx)("td_anno")) = nLastAnno And _
                    NTSCStr(dttOpens.Rows(lIdx)("td_serie")).ToUpper = strLastSerie.ToUpper And _
                                    NTSCInt(dttOpens.Rows(lIdx)("td_numord")) = lLastNumdoc Then
                        blFound = True
                        Exit For
                    End If
                Next lIdx

                If Not blFound Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496847590505468, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    Exit Sub
                End If

                ' At the last index the index stays put. For example, with 5 rows and the current
                ' document at index 3, index 4 is opened and "next" is disabled, because 4 equals
                ' Rows.Count - 1.
                If lIdx = dttOpens.Rows.Count - 1 Then
                Else
                    lIdx = lIdx + 1
                End If

                GctlSetVisEnab(tlbApriDocPrec, False)
                If lIdx = dttOpens.Rows.Count - 1 Then
                    tlbApriDocSucc.Enabled = False
                Else
                    GctlSetVisEnab(tlbApriDocSucc, False)
                End If

                cbTipoDoc.SelectedValue = dttOpens.Rows(lIdx)("td_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(lIdx)("td_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(lIdx)("td_serie").ToString
                edNumDoc.Text = dttOpens.Rows(lIdx)("td_numord").ToString

                bDaTastiNavigazione = True
                tlbApri_ItemClick(tlbApri, Nothing)

            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496850188542577, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If
            ColoraCampoAbiCab()
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try

    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Dim blIsOperNew As Boolean = False
        Try
            ' bNew is read before Salva so the check below still knows whether the saved document
            ' was a new one.
            blIsOperNew = oCleGsor.bNew
            If Not Salva(-1, False) Then Exit Sub

            ' Unless CheckRiapriDocSuSalva returns True, the interface is reset after saving.
            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
            End If

            ' When "save and new" is checked, saving a new document starts another one right away.
            ' Saving an existing document never does this.
            If blIsOperNew And tlbSalvanuovo.Checked = True Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
