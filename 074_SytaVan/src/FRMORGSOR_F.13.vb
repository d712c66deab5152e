' Handles the order document screen: it creates, opens and steps back through documents identified
' by type, year, series and number, switches between the header tab and the rows tab, and manages
' grid cells for the item code, unit of measure and lot. Data work is left to oCleGsor, which
' fills dsGsor. The form then binds TESTA through dcGsor and Bindcontrols, and CORPO through
' dcGsorRighe to grRighe. Creating or opening a document first calls Salva(-1, False), then clears
' the bindings, loads, rebinds and calls SetStato(1, False). bInLoadOrd marks loading in progress,
' dttOpens holds the recent documents, and bDaTastiNavigazione tells tlbApri_ItemClick that the
' previous-document button called it.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports SytaVan.CLE__CZOO
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLE__APP
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports SytaVan.CLE__CLDP

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

    '**************************************************************************************
    '*** DICHIARAZIONE DI CLASSE E VARIABILI
    '**************************************************************************************
    '---

    '---------------------------------------------------------------
    'Attiva / Disattiva la cella del codice articolo.
    Public Overridable Function AbilitaCellaCodart() As Boolean
        Dim sErrore As String
        ' Records whether this call set bInAbilitaCellaEnter, so that Finally clears only the flag
        ' this call raised.
        Dim bFlagImpostato As Boolean = False
        Try
            ' Every path that ends normally returns True. Only a caught exception leaves the
            ' default False as the result.
            If oCleGsor Is Nothing Then
                AbilitaCellaCodart = True
                Exit Try
            End If

            ' Re-entrancy guard: ShowEditorByMouse and the sent Down key below can bring the grid
            ' back into this method, and the nested call must return at once. The Finally block
            ' clears the flag only in the call that set it.
            If bInAbilitaCellaEnter Then
                AbilitaCellaCodart = True
                Exit Try
            End If

            '---------------------------------
            'Se non è impostato il conto esco
            '---------------------------------
            If NTSCInt(edEt_conto.Text) = 0 Then
                AbilitaCellaCodart = True
                Exit Try
            End If

            ' The editor is opened only when all of these hold: item codes come from barcodes, the
            ' focused column is ec_codart, that column and the grid are enabled, and the focused
            ' cell is still empty.
            If oCleGsor.bCodartDaBarcode Then
                If Not grvRighe.FocusedColumn Is Nothing AndAlso grvRighe.FocusedColumn.Name = "ec_codart" _
                            AndAlso ec_codart.Enabled AndAlso grvRighe.Enabled Then
                    If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_codart")) = "" Then
                        bInAbilitaCellaEnter = True
                        bFlagImpostato = True
                        ' The Down key is sent only if ShowEditorByMouse actually left an active
                        ' editor.
                        grvRighe.ShowEditorByMouse()
                        If Not grvRighe.ActiveEditor Is Nothing Then
                            NTSSendKeys.Send(0, "{Down}")
                        End If
                    End If
                End If
            End If

            AbilitaCellaCodart = True
        Catch ex As Exception
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        Finally
            ' If a nested call reached the guard above, it leaves the flag alone, so the outer
            ' call's guard stays in force until the outer call ends.
            If bFlagImpostato Then bInAbilitaCellaEnter = False
        End Try
    End Function
    '---------------------------------------------------------------
    Public Overridable Function GrvRighe_RowColChange() As Boolean
        Dim sErrore As String
        Try
            ' With no business object or no unit table there is nothing to load into the combo, so
            ' the method returns True without changes.
            If oCleGsor Is Nothing Then
                GrvRighe_RowColChange = True
                Exit Try
            End If

            If dttUm Is Nothing Then
                GrvRighe_RowColChange = True
                Exit Try
            End If

            ' With no current row, the combo still gets dttUm and the column is disabled directly.
            ' Otherwise its state goes through GctlSetVisEnab.
            If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
                If Not ec_unmis.ColumnEdit Is Nothing Then CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(Me.ec_unmis, False)
            End If
            '--
            AbilitaDisabilitaRigaNum()
            '--
            If Not ec_unmis.ColumnEdit Is Nothing Then
                ' The combo's DataSource is reset to dttUm on every row or column change. The
                ' filter below then runs only for the unit column of a row that has an item code.
                CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                ' AndAlso short-circuits, so the item-code checks run only when the focused
                ' column is ec_unmis.
                If (grvRighe.FocusedColumn.Name = "ec_unmis") AndAlso _
                   (NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) <> "") AndAlso _
                   (NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim <> "") Then
                    ' The item code is checked twice: a code of only spaces, such as "  ", passes
                    ' the first test but fails the Trim test. The untrimmed value is what
                    ' GetArticoUnMis receives.
                    grvRighe.liListCmb.Visible = False

                    ec_unmis.NTSComboValueOk = oCleGsor.GetArticoUnMis(CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)))
                End If
            End If

            GrvRighe_RowColChange = True
        Catch ex As Exception
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        End Try
    End Function
    '---------------------------------------------------------------
    Public Overridable Sub xxo_lottox_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest
        Dim oCzoo As New CLE__CZOO
        Dim bRet As Boolean = True
        ' c1 only carries the current xxo_lottox text into OpenChildGest. oCldp carries the
        ' parameter string built below.
        Dim c1 As New Control, oCldp As New CLE__CLDP

        ' ValidaLastControl runs first so that any pending cell edit is committed before the row
        ' values are read.
        Try
            '----------------
            ValidaLastControl()
            '----------------
            If Me.grvRighe.NTSGetCurrentDataRow Is Nothing = True Then
                ' In both early exits ZoomHandled stays unset.
                oApp.MsgBoxErr(oApp.Tr(Me, 129048478401282387, "Posizionarsi prima su una riga con codice articolo impostato"))
                Exit Sub
            End If
            '//
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135447176000, "Indicare prima il codice articolo"))
                Exit Sub
            End If
            '//
            If e.TipoEvento = "OPEN" Then
                ' The open case passes bRet False and the lot of the row. The other case passes
                ' True and a lot of nine zeros.
                bRet = False
                ' The item code is right-padded to CodartMaxLen and the lot is left-padded with
                ' zeros to 9. For example, with CodartMaxLen 5, code "AB" and lot 42, the string
                ' is "APRI;AB   ;000000042;". Longer values are not truncated by PadRight or
                ' PadLeft.
                oCldp.strParam = "APRI;" & NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).PadRight(CodartMaxLen) & ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_lotto")).PadLeft(9, "0"c) & ";"
            Else
                oCldp.strParam = "NUOV;" & NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).PadRight(CodartMaxLen) & ";000000000;"
            End If
            '//
            c1.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
            NTSZOOM.OpenChildGest(c1, "ZOOMANALOTTI", DittaCorrente, bRet, oCldp)
            ' The zoom is marked as handled and focus goes back to the rows grid.
            e.ZoomHandled = True
            grRighe.Focus()
        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------

    Public Overridable Sub grRighe_EditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grRighe.EditorKeyDown
        Dim sErrore As String
        '-
        Try
            If grvRighe.FocusedColumn.Name = "ec_codart" Then
                ' While the ec_codart editor is active, each key's Keys enum name is appended to
                ' strEAN128Barcode, followed by "§". Pressing 1 then A on the main keyboard adds
                ' "D1§A§". Nothing in this handler clears the buffer.
                oCleGsor.strEAN128Barcode &= e.KeyCode.ToString() & "§"
            End If
        Catch ex As Exception
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        End Try
    End Sub
    '---------------------------------------------------------------
    Public Overridable Sub tsGsor_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsGsor.SelectedPageChanged
        '--
        Try
            Dim dr As DataRow = Nothing
            '--
            If oCleGsor.bInUnload Then Exit Try
            '--
            Me.Cursor = Cursors.WaitCursor
            '--
            If CType(e.PrevPage, XtraTabPage).Equals(tsGsor.TabPages(1)) Then
                '------------------------------
                'Gestione selezione tab testata
                '------------------------------
                If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, dr) Then
                    ' When leaving tab index 1, the current row is saved through RecordSalva at
                    ' dcGsorRighe.Position. If that fails, the selection is forced back to tab 1
                    ' and the header is not refreshed.
                    tsGsor.SelectedTabPageIndex = 1
                    Exit Try
                End If
                ' Bindings are cleared before CalcolaTotali and rebuilt afterwards, so the header
                ' controls show the recomputed totals.
                NTSFormClearDataBinding(Me)
                oCleGsor.CalcolaTotali()
                Bindcontrols()
            End If
            '--------------------------------
            'GESTIONE SELEZIONE TAB RIGHE
            '--------------------------------
            If CType(e.Page, XtraTabPage).Equals(tsGsor.TabPages(1)) Then
                GctlSetVisEnab(tlbStampaEtichetteRiga, False)
                GctlSetVisEnab(tlbMnuRecord, False)
                GctlSetVisEnab(tlbRecordRipristina, False)
                ' Only the first header row is read. Delete goes through GctlSetVisEnab only when
                ' et_retail is not "S"; otherwise it keeps its current state.
                If CLN__STD.NTSCStr(oCleGsor.dttET.Rows(0)("et_retail")) <> "S" Then
                    GctlSetVisEnab(tlbRecordCancella, False)
                End If
            Else
                ' On any tab other than index 1, all four row toolbar items are disabled directly.
                tlbStampaEtichetteRiga.Enabled = False
                tlbMnuRecord.Enabled = False
                tlbRecordCancella.Enabled = False
                tlbRecordRipristina.Enabled = False
            End If

        Catch ex As Exception
            Dim sErrore As String
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        Finally
            ' The cursor is reset in Finally, so the early exits also restore it.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim lPrxNumero As Integer = 0, sOpz As String = ""
        Try
            ' If the current document cannot be saved, nothing else runs.
            If Not Salva(-1, False) Then Exit Try

            SetStato(0, False)

            Me.edSerieDoc.Text = Me.edSerieDoc.Text.ToUpper()
            ValidaLastControl()

            ' The recent documents list is emptied, so navigating back after a new document finds
            ' nothing.
            bNoResetDttOpens = False
            dttOpens.Clear()

            ' The setting defaults to "?", which means no series restriction. An empty value
            ' becomes a single space before the comparison. Example: setting "a" with series "B"
            ' shows the message, sets the series to "A" and resets the number to "0". And
            ' evaluates both operands.
            sOpz = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", _
                                          "SoloSerie", "?", Me.cbTipoDoc.SelectedValue.ToString, "?")
            If sOpz = "" Then sOpz = " "
            If sOpz <> "?" And sOpz.ToUpper <> Me.edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135528764000, "L'utente è abilitato a creare solo documenti di serie '|" + sOpz.ToUpper + "|'"))
                Me.edSerieDoc.Text = sOpz.ToUpper
                Me.edNumDoc.Text = "0"
            End If

            lPrxNumero = NTSCInt(Me.edNumDoc.Text)
            ' For type "V" the numbering key passed is "VV"; any other type passes its own value,
            ' with the series and year from the controls.
            lPrxNumero = oCleGsor.LegNuma(IIf(Me.cbTipoDoc.SelectedValue.ToString = "V", "VV", Me.cbTipoDoc.SelectedValue.ToString).ToString, Me.edSerieDoc.Text, NTSCInt(Me.edAnnoDoc.Text))

            ' A result of zero means the document numbering is not active, so no document is
            ' created.
            If lPrxNumero = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo ordine è necessario attivare la numerazione del documento"))
                Exit Try
            End If
            ' The proposed number is written only when the number field holds "0", so a number the
            ' user typed is kept.
            If Me.edNumDoc.Text = "0" Then Me.edNumDoc.Text = lPrxNumero.ToString

            ' bInLoadOrd stays True while the data is being built, and Finally resets it on every
            ' path.
            bInLoadOrd = True

            Me.Cursor = Cursors.WaitCursor

            '-----------------------
            'pulizia databind E TXT
            '-----------------------
            NTSFormClearDataBinding(Me)
            '----------------
            'Caricamento dati e creazione della testata
            '----------------
            If dsGsor.Tables.Count < 3 Then
                ' This opening call with fixed arguments runs only while dsGsor has fewer than
                ' three tables. Later creations reuse the tables already present.
                If Not oCleGsor.ApriOrdine(DittaCorrente, True, "R", 0, " ", 0, dsGsor) Then Exit Try
            End If

            '-- NUOVO ORDINE
            If Not oCleGsor.NuovoOrdine(DittaCorrente, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text)) Then Exit Try

            ' AcceptChanges marks the TESTA rows as unchanged before they are bound.
            dsGsor.Tables("TESTA").AcceptChanges()
            ' The header is bound and Bindcontrols runs before the rows are attached to the grid.
            dcGsor.DataSource = dsGsor.Tables("TESTA")
            Bindcontrols()

            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            grRighe.DataSource = dcGsorRighe

            bInLoadOrd = False

            '-- IMPOSTA I DEFAULTS NEI CONTROLLI DELLA MASCHERA
            SetUnboundFiled(0)

            '---------------------
            ' ABILITAZIONE FORM:
            '---------------------
            SetStato(1, False)

            ' Both items are disabled after SetStato(1, False), so they stay off for a new
            ' document.
            tlbNuovoOrdineDaPrec.Enabled = False
            tlbCancella.Enabled = False

            SettaCampiValuta()
            ' The check-changed handler is called directly with Nothing arguments, so that its
            ' dependent control state is applied to the new document.
            ckEt_scorpo_CheckedChanged(Me, Nothing)
            '--
            edEt_conto.Focus()
            ' A proposed account, when nonzero, is written after the account field has focus.
            If lContoProposto <> 0 Then edEt_conto.NTSTextDB = NTSCStr(lContoProposto)
            '--
            ColoraCampoAbiCab()
        Catch ex As Exception
            Dim sErrore As String
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        Finally
            Me.Cursor = Cursors.Default
            bInLoadOrd = False
        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim sOpz As String = ""
        Try

            If Not Salva(-1, False) Then Exit Try
            SetStato(0, False)

            Me.edSerieDoc.Text = Me.edSerieDoc.Text.ToUpper()
            ValidaLastControl()

            sOpz = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", _
                                          "SoloSerie", "?", Me.cbTipoDoc.SelectedValue.ToString, "?")
            If sOpz = "" Then sOpz = " "
            ' Unlike creation, a series mismatch here aborts the opening instead of replacing the
            ' series.
            If sOpz <> "?" And sOpz.ToUpper <> Me.edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534164320642000, "L'utente è abilitato a modificare solo documenti di serie '|" + sOpz.ToUpper + "|'"))
                Exit Try
            End If

            If NTSCInt(Me.edNumDoc.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115312500, "Prima di aprire un nuovo ordine è necessario indicare il numero del documento"))
                Exit Try
            End If

            ' Prev and next stay available only when the call comes from the navigation buttons.
            If Not bDaTastiNavigazione Then
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
            End If

            If dttOpens.Rows.Count > 0 Then
                ' If the requested document is not among the recents, the list is cleared. If it
                ' is there and the list has more than one entry, the next button goes through
                ' GctlSetVisEnab.
                If dttOpens.Select("td_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & _
                                " AND td_anno = " & NTSCInt(edAnnoDoc.Text).ToString & _
                                " AND td_serie = " & CStrSQL(edSerieDoc.Text) & _
                                " AND td_numord = " & NTSCInt(edNumDoc.Text).ToString).Length = 0 Then
                    dttOpens.Clear()
                Else
                    If dttOpens.Rows.Count > 1 Then
                        If Not bDaTastiNavigazione Then
                            GctlSetVisEnab(Me.tlbApriDocSucc, False)
                        End If
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor

            '-- carica tutti i dati
            '-----------------
            bInLoadOrd = True
            '-----------------
            NTSFormClearDataBinding(Me)

            If Not oCleGsor.ApriOrdine(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsGsor) Then
                ' Finally does not reset bInLoadOrd here, so each exit after loading starts resets
                ' it explicitly, as does Catch.
                bInLoadOrd = False
                Exit Try
            End If
            dsGsor.Tables("TESTA").AcceptChanges()
            '-----------------------------------------------------------------------
            'Se non esite alcun record con tutti questi parametri di ricerca
            '-----------------------------------------------------------------------
            If dsGsor.Tables("TESTA").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115468750, "Non è stato trovato nessun documento con le caratteristiche richieste"))
                bInLoadOrd = False
                Exit Try
            End If

            dcGsor.DataSource = dsGsor.Tables("TESTA")
            ' Only the first header row is shown, and later code reads row 0 of dttET.
            dcGsor.MoveFirst()
            Bindcontrols()

            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            grRighe.DataSource = dcGsorRighe

            ' When a restore is pending, Ripristina runs and the usual enabling steps below are
            ' skipped.
            If oCleGsor.bRipristinaDocumento Then
                Ripristina()
                Exit Try
            End If

            SetUnboundFiled(0)
            SetStato(1, False)

            ' Save and delete are disabled only when bModuloCRM and bIsCRMUser are True and
            ' bAccmod is False.
            If oCleGsor.bModuloCRM And oCleGsor.bIsCRMUser And Not (oCleGsor.bAccmod) Then
                Me.tlbSalva.Enabled = False
                Me.tlbCancella.Enabled = False
            End If


            SettaCampiValuta()
            ' Once the document has rows, ckEt_scorpo and the currency field are locked. With no
            ' rows, the currency is locked only when bModPM is set and et_tipork is "H".
            If dsGsor.Tables("CORPO").Rows.Count > 0 Then
                ckEt_scorpo.Enabled = False
                edEt_valuta.Enabled = False
            Else
                If oCleGsor.bModPM And oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
                    edEt_valuta.Enabled = False
                End If
            End If

            ckEt_scorpo_CheckedChanged(Me, Nothing)
            ' For type "Q", ckEt_flevas goes through GctlSetVisEnab.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "Q" Then
                GctlSetVisEnab(ckEt_flevas, False)
            End If

            bInLoadOrd = False


            '-----------------------
            'pulizia databind E TXT
            '-----------------------
            NTSFormClearDataBinding(Me)


            oCleGsor.CalcolaTotali()
            Bindcontrols()

            ' The account note is shown in a modal FRM__MSGB only when the option is "S" and
            ' an_note2 is not blank. Its zoom and cancel buttons are hidden, and the form is
            ' disposed after closing.
            If oCleGsor.strVisNoteContoApertura = "S" And NTSCStr(oCleGsor.dttEt_conto.Rows(0)("an_note2")).Trim <> "" Then
                Dim zMess As FRM__MSGB = Nothing
                zMess = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                zMess.Init(oMenu, Nothing, DittaCorrente, Nothing)
                zMess.cmdZoom.Visible = False
                zMess.cmdAnnulla.Visible = False
                zMess.edMess.Text = NTSCStr(oCleGsor.dttEt_conto.Rows(0)("an_note2")).Trim
                zMess.Text = "NOTE RELATIVE AL CONTO " & oCleGsor.lContoCF.ToString
                zMess.ShowDialog()
                zMess.Dispose()
                zMess = Nothing
            End If

            If oCleGsor.bModGPV Then SetBlocchiRetail(False)

            'Ripristina l'apertura della maschera a sx se provengo da uno split del grid
            grvRighe.LeftCoord = 0
            ' Focus goes to ec_matric when that column is visible, otherwise to ec_codart. The
            ' focused-row handler is then called directly with Nothing.
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)


            ColoraCampoAbiCab()
        Catch ex As Exception
            bInLoadOrd = False
            Dim sErrore As String
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbApriDocPrec_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocPrec.ItemClick
        Dim lntRow As Integer = 0, bTrovato As Boolean = False
        Try
            ' The current document must be saved first. tlbApri_ItemClick then saves again before
            ' opening.
            If Not Salva(-1, False) Then Exit Try

            ' Call RipristinaInterfaccia before opening another document.
            RipristinaInterfaccia()
            '--
            '-- APRE DOCUMENTO PRECEDENTE TRA DOC RECENTI
            If dttOpens.Rows.Count > 0 Then
                ' This is a linear search for the last opened document. Type, year and number must
                ' match exactly, and the series is compared case-insensitively. Exit For leaves
                ' lntRow at the matching index.
                For lntRow = 0 To dttOpens.Rows.Count - 1
                    If NTSCStr(dttOpens.Rows(lntRow)("td_tipork")) = strLastTipork And NTSCInt(dttOpens.Rows(lntRow)("td_anno")) = nLastAnno _
                            And NTSCStr(dttOpens.Rows(lntRow)("td_serie")).ToUpper = strLastSerie.ToUpper And NTSCInt(dttOpens.Rows(lntRow)("td_numord")) = lLastNumdoc Then
                        bTrovato = True
                        Exit For
                    End If
                Next

                If Not bTrovato Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496853554558202, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    Exit Try
                Else
                    ' The row before the match is opened. Example: a match at index 2 opens index
                    ' 1, and prev goes through GctlSetVisEnab. A match at index 1 opens index 0
                    ' and disables prev. A match at index 0 reopens the same document.
                    If lntRow = 0 Then
                        'primo documento dei recent: si riapre lo stesso
                    Else
                        lntRow -= 1
                    End If
                    Me.GctlSetVisEnab(Me.tlbApriDocSucc, False)
                    If lntRow = 0 Then
                        tlbApriDocPrec.Enabled = False
                    Else
                        GctlSetVisEnab(Me.tlbApriDocPrec, False)
                    End If
                    ' The key fields are filled from the chosen recent row, then tlbApri_ItemClick
                    ' is called with bDaTastiNavigazione set, so it keeps the navigation buttons
                    ' as set here. Finally clears the flag.
                    cbTipoDoc.SelectedValue = dttOpens.Rows(lntRow)("td_tipork").ToString
                    edAnnoDoc.Text = dttOpens.Rows(lntRow)("td_anno").ToString
                    edSerieDoc.Text = dttOpens.Rows(lntRow)("td_serie").ToString
                    edNumDoc.Text = dttOpens.Rows(lntRow)("td_numord").ToString
                    '-- APRE L'ORDINE
                    bDaTastiNavigazione = True
                    tlbApri_ItemClick(Me.tlbApri, Nothing)
                End If
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496853585437109, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Try
            End If
            '--
            ColoraCampoAbiCab()
            '--
        Catch ex As Exception
            Dim sErrore As String
            sErrore = NTSCStr(GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True))
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub

End Class
