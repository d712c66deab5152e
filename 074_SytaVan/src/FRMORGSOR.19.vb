' Drives the toolbar commands and tab switching of an order form. It also reacts to typing in the
' weight fields. Document data lives in the oCleGsor business object, which fills the TESTA
' (header) and CORPO (rows) tables of dsGsor. The form clears its data bindings, lets oCleGsor
' load or recalculate, then calls Bindcontrols to rebind, while bInLoadOrd marks the loading span.
' Each command first calls Salva(-1, False), so pending changes are handled before the current
' document is left. Previous/next navigation walks the recent-search table dttOpens. It writes a
' document's keys into the key fields and reuses the open handler, with bDaTastiNavigazione set so
' that handler keeps the navigation buttons alive.
Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

    '#########################################################################################################################################
    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_pesonetto.KeyPress
        ' The flag is stored on oCleGsor, so it affects later recalculation there; backspace also
        ' arrives here as a non-Enter character (Chr(8)) and clears it just like a digit does.
        If Not e.KeyChar = Chr(13) Then 'se è stato premuto enter mantengo il comportamento di default altrimenti non ricalcolo
            oCleGsor.bCalcolaPesoNetto = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the net weight field, applied to the gross weight flag bCalcolaPesoLordo.
    ''' </summary>
    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_peso.KeyPress
        If Not e.KeyChar = Chr(13) Then 'vedi commento verifica peso netto
            oCleGsor.bCalcolaPesoLordo = False
        End If
    End Sub

    '#########################################################################################################################################
    Public Overridable Sub tsGsor_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsGsor.SelectedPageChanged
        Dim strErr As String
        Try

            ' No page handling while the form is unloading; the Finally block still resets the
            ' cursor.
            If oCleGsor.bInUnload Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Salvo la riga prima di uscire dalla pagina corpo
            If e.PrevPage.Equals(tsGsor.TabPages(1)) Then
                ' Leaving the body page (index 1) saves the focused row first; if that fails the
                ' body page is selected again and nothing else runs, so the user stays on the row
                ' that would not save.
                If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                    tsGsor.SelectedTabPageIndex = 1
                    Exit Sub
                End If
                ' Totals are recalculated with bindings detached, then Bindcontrols reattaches
                ' them so the header controls show the new totals.
                NTSFormClearDataBinding(Me)
                oCleGsor.CalcolaTotali()
                Bindcontrols()
            End If

            ' Gestione dei pulsanti e voci di menù quando sono sulla pagina del corpo
            If e.Page.Equals(tsGsor.TabPages(1)) Then
                ' Entering the body page re-applies the state of the body-only commands through
                ' GctlSetVisEnab instead of switching them on directly.
                GctlSetVisEnab(tlbStampaEtichetteRiga, False)
                GctlSetVisEnab(tlbMnuRecord, False)
                GctlSetVisEnab(tlbRecordRipristina, False)

                ' Delete and TCO detail get the same treatment only when et_retail of the header
                ' row is not "S"; for a retail document they keep the state they had.
                If NTSCStr(oCleGsor.dttET.Rows(0).Item("et_retail")) <> "S" Then
                    GctlSetVisEnab(tlbRecordCancella, False)
                    GctlSetVisEnab(tlbDettaglioTCO, False)
                End If
            Else
                ' Abilitazione pulsanti e voci di menù che si attivano solo nella pagina del corpo
                tlbStampaEtichetteRiga.Enabled = False
                tlbMnuRecord.Enabled = False
                tlbRecordCancella.Enabled = False
                tlbRecordRipristina.Enabled = False
                tlbDettaglioTCO.Enabled = False
            End If

        Catch ex As Exception
            ' Exceptions are passed to GestError with the application's error settings and log
            ' file.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    '#########################################################################################################################################
    Public Overridable Function AbilitaDisabilitaRigaNum() As Boolean
        Dim strErr As String
        Try

            ' The row-number column is disabled first and only gets its state re-applied when
            ' oCleGsor approves the grid's current row; the function returns True on success and
            ' the default False after an exception.
            ec_riga.Enabled = False
            If oCleGsor.AbilitaDisabilitaRigaNum(grvRighe.NTSGetCurrentDataRow) Then
                GctlSetVisEnab(ec_riga, False)
            End If

            Return True
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '#########################################################################################################################################
    'Gestione Tastiera sopra i Toolbar
#Region "Gestione Tastiera sopra i Toolbar"

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim strErr As String
        Dim lNumordLegNuma As Integer = 0
        Dim strSerieOm As String = ""
        Try
            ' If saving or leaving the current document is refused, no new document is started;
            ' SetStato(0) then resets the form before the new keys are read.
            If Not Salva(-1, False) Then Exit Sub
            SetStato(0, False)

            edSerieDoc.Text = edSerieDoc.Text.ToUpper()
            ValidaLastControl()

            bNoResetDttOpens = False
            dttOpens.Clear()

            ' SoloSerie is read per document type with "?" as the default, meaning no series
            ' restriction; an empty setting is turned into a single space so it compares against a
            ' blank series.
            strSerieOm = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", _
                                                cbTipoDoc.SelectedValue.ToString, "?")
            If strSerieOm = "" Then strSerieOm = " "
            ' With a restriction of "A" and a typed series of "B", the user is informed, the
            ' series becomes "A" and the number is reset to "0" so a number is proposed below.
            If strSerieOm <> "?" And strSerieOm.ToUpper() <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135528764000, "L'utente è abilitato a creare solo documenti di serie '|" & strSerieOm.ToUpper() & "|'"))
                edSerieDoc.Text = strSerieOm.ToUpper
                edNumDoc.Text = "0"
            End If

            lNumordLegNuma = NTSCInt(edNumDoc.Text)
            ' Type "V" is looked up in the numbering as "VV"; a result of 0 means numbering is not
            ' active for that type, series and year, and creation stops.
            lNumordLegNuma = oCleGsor.LegNuma(IIf(cbTipoDoc.SelectedValue.ToString = "V", "VV", cbTipoDoc.SelectedValue.ToString).ToString, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text))
            If lNumordLegNuma = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo ordine è necessario attivare la numerazione del documento"))
                Exit Sub
            End If
            ' The proposed number is used only when the number field holds "0", for example 0
            ' becomes 57; a number the user typed is kept.
            If edNumDoc.Text = "0" Then edNumDoc.Text = lNumordLegNuma.ToString

            ' bInLoadOrd stays True while the tables are rebuilt and is reset on each early return
            ' below.
            bInLoadOrd = True

            Me.Cursor = Cursors.WaitCursor

            NTSFormClearDataBinding(Me)

            ' When dsGsor does not yet hold its tables, ApriOrdine is first called in new mode
            ' with fixed key values so the tables exist before NuovoOrdine fills them.
            If dsGsor.Tables.Count < 3 Then
                If Not oCleGsor.ApriOrdine(DittaCorrente, True, "R", 0, " ", 0, dsGsor) Then
                    bInLoadOrd = False
                    Exit Sub
                End If
            End If

            If Not oCleGsor.NuovoOrdine(DittaCorrente, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), _
                edSerieDoc.Text, NTSCInt(edNumDoc.Text)) Then
                bInLoadOrd = False
                Exit Sub
            End If
            ' AcceptChanges marks the freshly created header rows as unchanged, so they do not
            ' count as pending edits.
            dsGsor.Tables("TESTA").AcceptChanges()
            dcGsor.DataSource = dsGsor.Tables("TESTA")
            Bindcontrols()

            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            grRighe.DataSource = dcGsorRighe
            bInLoadOrd = False
            SetUnboundFiled(0)

            NumeroPost()

            ' A brand-new document cannot be deleted or created from a previous one, so those two
            ' commands are disabled.
            SetStato(1, False)

            tlbNuovoOrdineDaPrec.Enabled = False
            tlbCancella.Enabled = False

            SettaCampiValuta()
            ' The checked-changed handler is called directly to apply the scorpo-dependent field
            ' states for the new header.
            ckEt_scorpo_CheckedChanged(Me, Nothing)
            edEt_conto.Focus()

            ' A proposed account, when nonzero, is written into the account field after it
            ' receives focus.
            If lContoProposto <> 0 Then edEt_conto.NTSTextDB = NTSCStr(lContoProposto)
            ColoraCampoAbiCab()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    '#########################################################################################################################################
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim strErr As String
        Dim strSerieOm As String = ""
        Try
            If Not Salva(-1, False) Then Exit Sub
            SetStato(0, False)

            edSerieDoc.Text = edSerieDoc.Text.ToUpper()

            ValidaLastControl()

            ' Same series check as for a new document, but here opening is refused outright
            ' instead of correcting the series.
            strSerieOm = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", _
                                                cbTipoDoc.SelectedValue.ToString, "?")
            If strSerieOm = "" Then strSerieOm = " "
            If strSerieOm <> "?" And strSerieOm.ToUpper() <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534164320642000, "L'utente è abilitato a modificare solo documenti di serie '|" & strSerieOm.ToUpper() & "|'"))
                Exit Sub
            End If

            If NTSCInt(edNumDoc.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115312500, "Prima di aprire un nuovo ordine è necessario indicare il numero del documento"))
                Exit Sub
            End If

            ' An open typed by the user, not reached through previous/next, disables both
            ' navigation buttons.
            If Not bDaTastiNavigazione Then
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
            End If
            If dttOpens.Rows.Count > 0 Then
                ' If the requested document is not among the recent results, the list is dropped;
                ' if it is and the list has more than one entry, the next button is re-enabled
                ' unless navigation is in progress.
                If dttOpens.Select("td_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & " AND " & _
                                   "td_anno = " & NTSCInt(edAnnoDoc.Text).ToString & " AND " & _
                                   "td_serie = " & CStrSQL(edSerieDoc.Text) & " AND " & _
                                   "td_numord = " & NTSCInt(edNumDoc.Text).ToString).Length = 0 Then
                    dttOpens.Clear()
                Else
                    If dttOpens.Rows.Count > 1 Then
                        If Not bDaTastiNavigazione Then GctlSetVisEnab(tlbApriDocSucc, False)
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            bInLoadOrd = True

            NTSFormClearDataBinding(Me)

            ' ApriOrdine in non-new mode loads header and rows for the typed keys; zero header
            ' rows after the call means no such document.
            If Not oCleGsor.ApriOrdine(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), _
                edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsGsor) Then
                bInLoadOrd = False
                Exit Sub
            End If
            dsGsor.Tables("TESTA").AcceptChanges()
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
            ' When the business object asks for the document to be restored, Ripristina takes over
            ' and the remaining setup here is skipped.
            If oCleGsor.bRipristinaDocumento Then
                Ripristina()
                Exit Sub
            End If

            SetUnboundFiled(0)
            SetStato(1, False)

            ' Gestione abilitazione CRM
            If oCleGsor.bModuloCRM And oCleGsor.bIsCRMUser And Not oCleGsor.bAccmod Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
            End If

            SettaCampiValuta()

            ' Se è già stata inserita una riga del corpo non è più possibile inserire ne cambiare il tipo di valuta sulla testata
            If dsGsor.Tables("CORPO").Rows.Count > 0 Then
                ckEt_scorpo.Enabled = False
                edEt_valuta.Enabled = False
            Else
                ' Se ordine con P.. non può cambiare l'oro
                If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                    edEt_valuta.Enabled = False
                End If
            End If

            ckEt_scorpo_CheckedChanged(Me, Nothing)

            ' For type "Q", the state of the evasion checkbox is re-applied through
            ' GctlSetVisEnab.
            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "Q" Then
                GctlSetVisEnab(ckEt_flevas, False)
            End If

            ' The load flag is cleared before totals are recalculated, and bindings are detached
            ' around CalcolaTotali as on the tab change.
            bInLoadOrd = False
            NTSFormClearDataBinding(Me)
            oCleGsor.CalcolaTotali()
            Bindcontrols()

            '15/9/2011: APRO FINESTRA MESSAGGIO CON NOTE RELATIVE AL CONTO
            If oCleGsor.strVisNoteContoApertura = "S" And NTSCStr(oCleGsor.dttEt_conto.Rows(0).Item("an_note2")).Trim <> "" Then
                Dim frmMessaggio As FRM__MSGB = Nothing
                frmMessaggio = DirectCast(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                frmMessaggio.Init(oMenu, Nothing, DittaCorrente, Nothing)
                frmMessaggio.cmdZoom.Visible = False
                frmMessaggio.cmdAnnulla.Visible = False
                frmMessaggio.edMess.Text = NTSCStr(oCleGsor.dttEt_conto.Rows(0).Item("an_note2")).Trim
                frmMessaggio.Text = "NOTE RELATIVE AL CONTO " & oCleGsor.lContoCF.ToString
                frmMessaggio.ShowDialog()
                frmMessaggio.Dispose()
                frmMessaggio = Nothing
            End If

            If oCleGsor.bModGPV Then
                SetBlocchiRetail(False)
            End If

            ' The grid is scrolled back to the first column, focus goes to the serial-number
            ' column if shown or else the article column, and the row-changed handler is called by
            ' hand to sync row-dependent state.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ColoraCampoAbiCab()

        Catch ex As Exception
            ' On an exception the load flag is reset here before the error is reported.
            bInLoadOrd = False
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    Public Overridable Sub tlbApriDocPrec_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocPrec.ItemClick
        Dim strErr As String
        Dim lRiga As Integer = 0
        Dim bFound As Boolean = False
        Try
            If Not Salva(-1, False) Then Exit Sub
            RipristinaInterfaccia()
            If dttOpens.Rows.Count > 0 Then
                For lRiga = 0 To dttOpens.Rows.Count - 1
                    ' The last opened document is looked up by type, year, number and series, with
                    ' the series compared case-insensitively; if it is not found, the recent list
                    ' is emptied and both buttons are disabled.
                    If NTSCStr(dttOpens.Rows(lRiga).Item("td_tipork")) = strLastTipork And _
                       NTSCInt(dttOpens.Rows(lRiga).Item("td_anno")) = nLastAnno And _
                       NTSCStr(dttOpens.Rows(lRiga).Item("td_serie")).ToUpper = strLastSerie.ToUpper And _
                       NTSCInt(dttOpens.Rows(lRiga).Item("td_numord")) = lLastNumdoc Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496853554558202, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    Exit Sub
                End If
                ' The previous entry is one row up, but row 0 has none, so it reopens itself;
                ' found at 3 opens row 2, found at 0 opens row 0 again.
                If lRiga = 0 Then
                    'Non faccio niente
                Else
                    lRiga -= 1
                End If
                ' After stepping back there is always a next entry, so Next is re-enabled; Prev is
                ' disabled once row 0 is reached.
                GctlSetVisEnab(tlbApriDocSucc, False)
                If lRiga = 0 Then tlbApriDocPrec.Enabled = False Else GctlSetVisEnab(tlbApriDocPrec, False)

                cbTipoDoc.SelectedValue = dttOpens.Rows(lRiga).Item("td_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(lRiga).Item("td_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(lRiga).Item("td_serie").ToString
                edNumDoc.Text = dttOpens.Rows(lRiga).Item("td_numord").ToString

                ' The flag keeps tlbApri_ItemClick from disabling the navigation buttons just set,
                ' and the Finally block clears it again.
                bDaTastiNavigazione = True
                tlbApri_ItemClick(tlbApri, Nothing)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496853585437109, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If

            ' Runs after the nested open; the early exits above skip it.
            ColoraCampoAbiCab()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub
    Public Overridable Sub tlbApriDocSucc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocSucc.ItemClick
        Dim strErr As String
        Dim lRiga As Integer = 0
        Dim bFound As Boolean = False
        Try
            If Not Salva(-1, False) Then Exit Sub
            RipristinaInterfaccia()
            If dttOpens.Rows.Count > 0 Then
                For lRiga = 0 To dttOpens.Rows.Count - 1
                    ' Same lookup as the previous-document command.
                    If NTSCStr(dttOpens.Rows(lRiga).Item("td_tipork")) = strLastTipork And _
                       NTSCInt(dttOpens.Rows(lRiga).Item("td_anno")) = nLastAnno And _
                       NTSCStr(dttOpens.Rows(lRiga).Item("td_serie")).ToUpper = strLastSerie.ToUpper And _
                       NTSCInt(dttOpens.Rows(lRiga).Item("td_numord")) = lLastNumdoc Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496847590505468, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    Exit Sub
                End If
                ' The next entry is one row down, except on the last row; with 5 rows, found at 2
                ' opens 3, found at 4 opens 4 again.
                If lRiga = dttOpens.Rows.Count - 1 Then
                    'Non faccio niente
                Else
                    lRiga += 1
                End If
                ' After stepping forward there is always a previous entry, so Prev is re-enabled;
                ' Next is disabled on the last row.
                GctlSetVisEnab(tlbApriDocPrec, False)
                If lRiga = dttOpens.Rows.Count - 1 Then tlbApriDocSucc.Enabled = False Else GctlSetVisEnab(tlbApriDocSucc, False)

                cbTipoDoc.SelectedValue = dttOpens.Rows(lRiga).Item("td_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(lRiga).Item("td_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(lRiga).Item("td_serie").ToString
                edNumDoc.Text = dttOpens.Rows(lRiga).Item("td_numord").ToString

                bDaTastiNavigazione = True
                tlbApri_ItemClick(tlbApri, Nothing)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496850188542577, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If

            ColoraCampoAbiCab()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub

    '#########################################################################################################################################
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim strErr As String
        Dim bLastNew As Boolean = False
        Try
            ' Whether the document was new is read before saving, since that earlier state decides
            ' whether save-and-new applies.
            bLastNew = oCleGsor.bNew
            If Not Salva(-1, False) Then Exit Sub
            ' After a save, the interface is reset unless CheckRiapriDocSuSalva returns True.
            If Not CheckRiapriDocSuSalva() Then RipristinaInterfaccia()

            ' A newly created document saved with the save-and-new toggle checked leads straight
            ' into creating the next document.
            If bLastNew And tlbSalvanuovo.Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
