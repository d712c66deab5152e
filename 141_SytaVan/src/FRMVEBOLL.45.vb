' Handles document entry for delivery notes or accompanying invoices by driving the entity
' oCleBoll, which holds the header table dttET, the row tables and the change flags the form
' reads. ApriScadenze opens a modal instalment dialog and copies up to eight instalment slots back
' into the header. Salva validates, asks for confirmation, commits the current row and the whole
' document through the entity, and then may reload it through RiapriDoc, which reopens it and
' rebinds header, totals and grid. RipristinaDocumento asks before discarding changes and hands
' over to Ripristina, which resets the entity and returns the form to document-number entry. The
' entity flags bInUnload and bInRiapriDopoSalva are raised around these flows and cleared in
' Finally blocks.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer__CFGLOTOTTMG
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLSUtility
Imports DevExpress.Data


''' <summary>
''' DOCUMENTI (DDT O FATTURE ACCOMPAGNATORIE)
''' </summary>
Partial Public Class FRMVEBOLL

#Region " Codice generato da Progettazione Windows Form "

    Inherits FRM__CHIL

    'Currency manager FLAT

#End Region

#Region " Proprieta' "

#End Region

    ''' <summary>
    ''' Gestione apertura scadenze
    ''' </summary>
    Public Overridable Function ApriScadenze() As Boolean

        ' Loop counter over the eight instalment slots, numbered 1 to 8 to match the column and
        ' control name suffixes.
        Dim nCnt As Integer = 0
        ' Declared outside Try so the Finally block can dispose the dialog on every exit path,
        ' including exceptions.
        Dim oFrm As FRMVEDTSC = Nothing

        Try
            Cursor = Cursors.WaitCursor
            ' The head and its change flags before the entity computes the instalments for the dialog.
            Dim oTesta() As Object = oCleBoll.dttET.Rows(0).ItemArray
            Dim bCambiata() As Boolean = {oCleBoll.bHasChangesET, oCleBoll.bHasChanges}

            ' If the entity cannot prepare the instalments, no dialog is shown and False is
            ' returned; Finally still restores the cursor.
            If Not oCleBoll.ApriScadenze() Then
                Return False
            End If

            ' The wait cursor is dropped before the modal dialog so the user does not see it while
            ' working in the dialog.
            Cursor = Cursors.Default
            oFrm = CType(NTSNewFormModal("FRMVEDTSC"), FRMVEDTSC)
            oFrm.Init(oMenu, Nothing, DittaCorrente, Nothing)
            ' The dialog receives this same entity instance, so whatever it changes lands directly
            ' in oCleBoll's tables, which is why the header must be restored below when the dialog
            ' is not confirmed.
            oFrm.ocleDocu = oCleBoll
            oFrm.ShowDialog()
            ' A cancelled dialog, or one with no changes, leaves the header untouched: the instalments computed for it go,
            ' and the head is changed only if it was before.
            If Not oFrm.bOk OrElse Not oFrm.bHasChangesDTSC Then
                ' Each column is put back from the ItemArray snapshot by ordinal, and only columns
                ' whose value differs are written.
                For Each dc As DataColumn In oCleBoll.dttET.Columns
                    If Not Object.Equals(oCleBoll.dttET.Rows(0)(dc), oTesta(dc.Ordinal)) Then oCleBoll.dttET.Rows(0)(dc) = oTesta(dc.Ordinal)
                Next
                ' The two flags are reset after the column writes so that the final state matches
                ' the snapshot, whatever those writes did to them.
                oCleBoll.bHasChangesET = bCambiata(0)
                oCleBoll.bHasChanges = bCambiata(1)
                ' False tells the caller that no instalments were accepted.
                Return False
            End If

            'Ok, devo aver caricato delle scadenze
            For nCnt = 1 To 8
                ' Each slot is read from the dialog's pnSpese panel by control name, e.g. slot 3
                ' reads cbEt_tippaga_3 into et_tippaga_3; a control missing under that name gives
                ' Nothing and the member access throws, which ends in the Catch.
                Me.oCleBoll.dttET.Rows(0).Item("et_tippaga_" & nCnt.ToString) = NTSCInt(CType(oFrm.pnSpese.Controls("cbEt_tippaga_" & nCnt.ToString), NTSComboBox).SelectedValue)
                ' An empty date box is stored as DBNull instead of an empty string, so the date
                ' column holds no value for that slot.
                If CType(oFrm.pnSpese.Controls("edEt_datsca_" & nCnt.ToString), NTSTextBoxData).Text = "" Then
                    Me.oCleBoll.dttET.Rows(0).Item("et_datsca_" & nCnt.ToString) = DBNull.Value
                Else
                    Me.oCleBoll.dttET.Rows(0).Item("et_datsca_" & nCnt.ToString) = CType(oFrm.pnSpese.Controls("edEt_datsca_" & nCnt.ToString), NTSTextBoxData).Text
                End If
                ' Both amounts of each slot go through NTSCDec before being written, so the header
                ' columns always receive decimals.
                Me.oCleBoll.dttET.Rows(0).Item("et_impsca_" & nCnt.ToString) = NTSCDec(CType(oFrm.pnSpese.Controls("edEt_impsca_" & nCnt.ToString), NTSTextBoxNum).Text)
                Me.oCleBoll.dttET.Rows(0).Item("et_impscav_" & nCnt.ToString) = NTSCDec(CType(oFrm.pnSpese.Controls("edEt_impscav_" & nCnt.ToString), NTSTextBoxNum).Text)
            Next nCnt
            Me.oCleBoll.bModifCastScad = True

            ' Disposed and set to Nothing here so that the Finally block does not dispose it a
            ' second time.
            oFrm.Dispose()
            oFrm = Nothing

            Return True

        Catch ex As Exception
            ' After GestErr the function falls through and returns the default False.
            GestErr(ex, Me, "")
        Finally
            If oFrm IsNot Nothing Then
                oFrm.Dispose()
            End If
            oFrm = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Gestisce gli enabled dei numeri e delle serie
    ''' </summary>
    Public Overridable Function InizProtocollo() As Boolean
        Try
            ' With Or and And (no short-circuit), a header of type L or J combined with
            ' strAutoNumProt = "S" sends the three fields to GctlSetVisEnab with False.
            If (oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "L" Or oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "J") And oCleBoll.strAutoNumProt = "S" Then
                'Protocolli automatici, non si editano ...
                GctlSetVisEnab(Me.edEt_numprot, False)
                GctlSetVisEnab(Me.edEt_alfpro, False)
                GctlSetVisEnab(Me.edEt_nregiva, False)
            Else
                ' In every other case the three fields are disabled by setting Enabled directly,
                ' without going through GctlSetVisEnab.
                Me.edEt_numprot.Enabled = False
                Me.edEt_alfpro.Enabled = False
                Me.edEt_nregiva.Enabled = False
            End If
            ' Catch leaves the default False as the result.
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Setta alcuni valori che non vengono ricalcolati automaticamente...
    ''' </summary>
    Public Overridable Sub SetUnboundFiled(ByVal nStato As Integer)
        'IN:nStato----> 0---->Lettura nuova riga
        Try
            ' Only state 0, reading a new row, does anything; any other value leaves the fields
            ' untouched. Fields not recalculated automatically are reset to 0 through NTSTextDB so
            ' values from the previously read row do not linger.
            If nStato = 0 Then
                Me.edSconto.NTSTextDB = "0"
                Me.edPreList.NTSTextDB = "0"
                Me.edUltCost.NTSTextDB = "0"
                Me.edDispon.NTSTextDB = "0"
                Me.edDispNetta.NTSTextDB = "0"
                Me.edOrdinato.NTSTextDB = "0"
                Me.edImpegnato.NTSTextDB = "0"
                Me.edEsistenza.NTSTextDB = "0"

                ' Totals are zeroed in pairs, each field alongside its v-suffixed counterpart, so
                ' both sets of totals restart together.
                Me.edTotSpese.NTSTextDB = "0"
                Me.edTotSpesev.NTSTextDB = "0"
                Me.edTotImponib.NTSTextDB = "0"
                Me.edTotImponibv.NTSTextDB = "0"
                Me.edTotIva.NTSTextDB = "0"
                Me.edTotIvav.NTSTextDB = "0"
                Me.edTotale.NTSTextDB = "0"
                Me.edTotalev.NTSTextDB = "0"
                Me.edResiduo.NTSTextDB = "0"
                Me.edResiduov.NTSTextDB = "0"

                Me.edEt_baserit.NTSTextDB = "0"

                Me.edInarr.NTSTextDB = "0"
                Me.edFormulacol1.NTSTextDB = "0"
                Me.edFormulacol2.NTSTextDB = "0"

                ' Called after all the resets, so it runs against zeroed fields.
                AggiornaWingArticoInfo()

            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Ripristina il documento
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean

        'Record modificato (prima di ripristinare il doc)
        Dim bModifiedBefore As Boolean = oCleBoll.bHasChangesET

        ' bModifiedBefore is read before Try, so it holds the header change flag as it was before
        ' any restore step touches the entity.
        Try
            ' While bInUnload is set, Salva returns True at once, so save triggers fired by the
            ' restore do nothing; Finally clears the flag on every exit.
            oCleBoll.bInUnload = True

            'Se l'utente aveva aggiunto una riga ,annullataglila CLE
            'In questo modo mi evito errori successivi.
            If Me.grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
                ' A row the user has just added is cancelled in the entity using the binding's
                ' position and filter before the whole document is restored.
                If Me.grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                    Me.oCleBoll.RecordRipristina(Me.dcBollRighe.Position, Me.dcBollRighe.Filter)
                End If
            End If

            'Ripristino l'oggetto documento ....
            If Not oCleBoll.RipristinaDocumento() Then
                ' On failure False is returned; Finally still clears bInUnload.
                Return False
            End If

            If oCleBoll.bInterfacciaNoIntestazione Then
                ' With the header-less interface the document is reopened through Apri instead of
                ' going back to number entry.
                Call Apri()
            Else
                'Salvo la larghezza delle colonne ....
                Call GctlSaveConfigGrid()

                ' With both previous/next navigation buttons visible and the header changed
                ' beforehand, True is returned here without resetting the state or clearing the
                ' number.
                If Me.tlbApriDocPrec.Visible AndAlso Me.tlbApriDocSucc.Visible AndAlso
                    bModifiedBefore = True Then
                    Return True
                End If

                ' Back to state 0; bInUnload is cleared before the number box changes so its
                ' events run normally, and "0" is selected so the user can type a new number
                ' straight away.
                Call SetStato(0, False)
                oCleBoll.bInUnload = False
                Me.edNumDoc.Text = "0"
                Me.edNumDoc.SelectAll()

                'Eventuale riapertura documento...
                If oCleBoll.bRiapriDocSuSalva <> 0 Then
                    ' When bRiapriDocSuSalva is nonzero, the document search is started again.
                    Call RicercaDoc()
                End If
            End If

            Return True

        Catch ex As Exception
            ' After GestErr the default False is returned.
            GestErr(ex, Me, "")
        Finally
            oCleBoll.bInUnload = False
        End Try
    End Function

    ''' <summary>
    ''' Salva il documento sulla base dati.
    ''' </summary>
    Public Overridable Function Salva(ByVal nStampa As Integer, bAllowCancel As Boolean) As Boolean

        ' "U" for update; it becomes "N" below when the entity has a new document, and is passed
        ' to SalvaDocumento and checked for the later settings and inspection steps.
        Dim strAz As String = "U"

        ' Read once at the start; the production-load branch can switch it off so the document is
        ' not reloaded.
        Dim bRiapriDoc As Boolean = CheckRiapriDocSuSalva()

        'Flag indicante che il documento (testata escluida)
        'è stato modificato, e quindi è possibile che sia necessario 
        'riaprire la testata con dati aggiornati.
        Dim bChangedTestata As Boolean = False

        Dim nRet As DialogResult

        Try
            ' Reset on every call; it becomes True only in the production-load branch after a
            ' successful save.
            Me.bCreaCarProd = False

            ' Returns True without saving when the account field is hidden outside the header-less
            ' interface, or during a restore, so callers carry on as if the save had succeeded.
            If (Not Me.edEt_conto.Visible AndAlso Not oCleBoll.bInterfacciaNoIntestazione) OrElse oCleBoll.bInUnload Then
                Return True
            End If

            ' The control being edited is validated first so its pending value reaches the data
            ' before the change checks.
            Call ValidaLastControl()
            Cursor = Cursors.WaitCursor

            ' And here evaluates every operand. For an existing document with the flag set and a
            ' usable save button, the header is marked changed so the full save path runs even
            ' without edits.
            If Me.oCleBoll.bSalvaAncheSeNonModificato _
                    And Not Me.oCleBoll.bNew _
                    And Me.tlbSalva.Visible _
                    And Me.tlbSalva.Enabled Then

                Me.oCleBoll.SetHasChangesET() = True

            End If

            'I controlli dei qta_out>0 li faccio solo se il record è stato
            'modificato .... <<<RIGA CORRENTE o TESTATA>>>
            If oCleBoll.RecordIsChanged Then
                ' bChangedTestata is set only when there were changes and this check passed; it
                ' decides the invoice reopening at the end.
                If Not GctlControllaOutNotEqual() Then
                    Return False
                Else
                    bChangedTestata = True
                End If
            End If

            'Controllo se mettere "no intrastat" se il cliente non e' intracee
            If (Me.oMenu.ModuliDittaDitt(Me.DittaCorrente) And CLE__APP.ModuliDitta.Modulo_INTRASTAT) <> 0 AndAlso oCleBoll.dttET IsNot Nothing AndAlso oCleBoll.dttET.Rows.Count > 0 Then
                ' With the INTRASTAT module active, a movement type other than "N" on an account
                ' whose an_tpsogiva is neither "I" nor "R" triggers a warning; answering No aborts
                ' the save.
                If oCleBoll.dttET.Rows(0).Item("et_intra").ToString <> "N" AndAlso (NTSCStr(Me.oCleBoll.dttEt_conto.Rows(0).Item("an_tpsogiva")) <> "I" AndAlso NTSCStr(Me.oCleBoll.dttEt_conto.Rows(0).Item("an_tpsogiva")) <> "R") Then
                    If Me.oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me,
                    132460166908162222,
                    "Attenzione, si sta salvando un documento intestato ad un cliente/fornitore non Intracee/RSM ma con 'tipo movimento intrastat' diverso da 'no intrastat'. Proseguire?")) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If
            End If

            'Ok, OK a priori posso salvare il tutto ...
            If oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) = False Then
                Return False
            End If

            Cursor = Cursors.Default
            If oCleBoll.bNew Then strAz = "N"

            If Not Me.oCleBoll Is Nothing AndAlso Not Me.oCleBoll.dttET Is Nothing _
                 AndAlso Me.oCleBoll.dttET.Rows.Count > 0 Then

                ' The header's xx_przbol value is kept; without header rows the checkbox state is
                ' used instead, as "S" or "N".
                Me.strLastPrezzoInbolla = NTSCStr(Me.oCleBoll.dttET.Rows(0).Item("xx_przbol"))

            Else
                Me.strLastPrezzoInbolla = IIf(Me.ckXx_przbol.Checked, "S", "N").ToString
            End If

            'Updato
            If oCleBoll.RecordIsChanged Then

                ' Changes exist but the save button is hidden or disabled: the user is told and
                ' nothing is saved.
                If Not Me.tlbSalva.Visible Or Not Me.tlbSalva.Enabled Then

                    'Modifica vietata
                    Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me,
                        131701797234589783,
                        "Impossibile salvare. Annullare le modifiche apportate al documento"))
                    Return False

                End If

                If Not Me.oCleBoll.dttET Is Nothing And Not Me.oCleBoll.dttEt_conto Is Nothing And Not Me.oCleBoll.dttEC Is Nothing _
                    AndAlso Me.oCleBoll.dttET.Rows.Count > 0 And Me.oCleBoll.dttEt_conto.Rows.Count > 0 And Me.oCleBoll.dttEC.Rows.Count > 0 Then
                    ' For a customer (an_tipo "C"), a document type among A, B and N, and
                    ' an_tpsogiva "I", rows found by RigheOmaggioNonImpon only raise an error
                    ' message; the save still continues.
                    If NTSCStr(Me.oCleBoll.dttEt_conto.Rows(0).Item("an_tipo")) = "C" And "ABN".Contains(NTSCStr(Me.cbTipoDoc.SelectedValue)) Then
                        If NTSCStr(Me.oCleBoll.dttEt_conto.Rows(0).Item("an_tpsogiva")) = "I" Then
                            If Me.oCleBoll.RigheOmaggioNonImpon() Then
                                oApp.MsgBoxErr(oApp.Tr(Me,
                                    132792768632351011,
                                    "Attenzione: se il soggetto è Intracee e la cessione è Omaggio\Sconto merce il codice IVA deve essere di tipo Imponibile.
Si procede comunque."))
                            End If
                        End If
                    End If
                End If

                ' In silent mode the prompt is skipped and treated as Yes. Cancel aborts; No
                ' returns True only while the form is closing, letting the close proceed without
                ' saving, and otherwise False.
                If Not Me.bSalvaSilent Then
                    nRet = Me.NTSChiediSalva(Nothing, True, True, oApp.Tr(Me, 128776118412186000, "Salvo il documento?"))

                    If nRet = Windows.Forms.DialogResult.Cancel Then
                        Return False
                    ElseIf nRet = Windows.Forms.DialogResult.No Then
                        If Me.NTSInFormClosing OrElse Me.bInClosing Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                Else
                    nRet = System.Windows.Forms.DialogResult.Yes
                End If

                If nRet = Windows.Forms.DialogResult.Yes Then

                    ' Promotions are recalculated before writing; a failure aborts the save.
                    If Not RicalcoloPromozioni() Then
                        Return False
                    End If

                    Cursor = Cursors.WaitCursor

                    ' With the AS module and a nonzero call number, a reminder about the call's
                    ' spare parts is shown; it does not stop the save.
                    If Me.oCleBoll.bModuloAS _
                            And NTSCInt(Me.edEt_codchia.Text) <> 0 Then

                        Me.oApp.MsgBoxInfo(oApp.Tr(Me,
                            128673225594687500,
                            "Attenzione!" & vbCrLf &
                            "Qualora siano state modificate quantità e/o prezzi di riga" & vbCrLf &
                            "ricordarsi di modificare opportunamente la parte 'Ricambi'" & vbCrLf &
                            "della Chiamata n.'|" & Me.edEt_codchia.Text & "|'."))
                    End If

                    ' The current row is committed again, now after the promotion recalculation.
                    If Not Me.oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then
                        Return False
                    End If

                    'Update Ec
                    Me.oCleBoll.dttEC.AcceptChanges()

                    ' On failure the number box is reloaded from et_numdoc in the TESTA table so
                    ' it shows the number the data holds.
                    If Not oCleBoll.SalvaDocumento(strAz) Then
                        Me.edNumDoc.Text = NTSCInt(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc")).ToString
                        Return False
                    End If

                    'Salvo la larghezza delle colonne ....
                    Call GctlSaveConfigGrid()
                    ' The chosen layout is remembered per document type only when the form was
                    ' opened without call parameters.
                    If Me.oCallParams Is Nothing Then
                        Me.oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "liLayout_SelectedValue",
                            NTSCStr(Me.liLayout.SelectedValue), NTSCStr(Me.cbTipoDoc.SelectedValue), True, True, True)
                    End If

                    'Deve essere il list comp a salvare tutto
                    If Not oCleBoll.SalvaCondizioniFinali(False) Then
                        ' Failure of the final conditions aborts with False after the document
                        ' itself was already saved.
                        Return False
                    End If

                    'Qta in vendita schedule...
                    If Me.nCarProdInVendita <> 0 AndAlso Me.oCleBoll.bDocEmesso AndAlso strAz = "N" AndAlso
                        NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_magaz2")) = 0 _
                        AndAlso Me.cbTipoDoc.SelectedValue <> "W" _
                        AndAlso Me.cbTipoDoc.SelectedValue <> ")" Then

                        ' A newly issued document with nCarProdInVendita set, et_magaz2 = 0 and
                        ' type other than "W" or ")" is not reloaded; bCreaCarProd is set instead.
                        bRiapriDoc = False
                        bCreaCarProd = True

                    End If
                End If

            Else
                'NON è stato modificato...
                'cmq se sono solo uscito non devo, in questo metodo, ricaricare
                'la tabella CORPO ...
                If Not bRiapriDoc Then
                    ' Nothing changed and no reload: the lock is released here, because RiapriDoc
                    ' releases it itself when a reload does happen.
                    oCleBoll.DocumentLockRemove()
                    'Salvo la larghezza delle colonne ....
                    Call GctlSaveConfigGrid()
                End If
            End If

            'Solo se non è nuovo lo ricarico....
            If bRiapriDoc Then
                ' Reloads the saved document; a failure makes the whole save return False.
                If Not RiapriDoc() Then
                    Return False
                End If
            End If

            'Funziona per l'annp di default nuovo doc
            If strAz = "N" Then
                ' After a new document its year is stored as the default year for the next new
                ' document.
                Me.oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastDocNewAnno", Me.edAnnoDoc.Text, " ", True, True, False)
            End If

            'Collaudi
            If (strAz = "N" OrElse strAz = "U") _
                    And (Me.oCleBoll.lModuliDittaDitt And CLE__APP.ModuliDitta.Modulo_COLLAUDI) <> 0 Then
                If Not Me.oCleBoll Is Nothing AndAlso Not Me.oCleBoll.dttEC Is Nothing Then
                    ' With the inspection module, rows with ec_flcom 'S' and ec_flelab 'N' are
                    ' counted; the prompt appears only when there are more than lNumRigQualit.
                    If Me.oCleBoll.dttEC.Select("ec_flcom = 'S' AND ec_flelab = 'N'").Length > 0 Then
                        If Me.oCleBoll.dttEC.Select("ec_flcom = 'S' AND ec_flelab = 'N'").Length > Me.lNumRigQualit Then
                            If Me.oApp.MsgBoxInfoYesNo_DefNo(
                                        oApp.Tr(Me, 129394953846376954, "Nel documento sono presenti righe da collaudare: aprire la gestione collaudi?")) = Windows.Forms.DialogResult.Yes Then

                                Dim strParameters As String = ""
                                ' Parameters are "VEBOLLAPRI;type;year;series;number", with the
                                ' number padded left to 9 characters, e.g. 125 becomes six spaces
                                ' followed by 125.
                                strParameters = "VEBOLLAPRI;" & Me.oCleBoll.dttET.Rows(0).Item("et_tipork").ToString & ";" &
                                        Me.oCleBoll.dttET.Rows(0).Item("et_anno").ToString & ";" &
                                        Me.oCleBoll.dttET.Rows(0).Item("et_serie").ToString & ";" &
                                        NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_numdoc")).ToString.PadLeft(9)

                                'Chiede se apre la gestione collaudi ....
                                Me.oMenu.RunChild("SytaVan", "FRMSQCOLL", "", Me.DittaCorrente, "", "BNSQCOLL", Nothing, strParameters, True, True)

                                ' Returning here skips the reopening of deferred invoices below.
                                Return True
                            End If
                        End If
                    End If
                End If
            End If

            'Riapro fatture differite se è stato forzato il salvataggio 'senza visionarlo'
            If bChangedTestata Then
                ' Runs only when changes were found and passed the out-quantity check at the
                ' start.
                Me.RiapriFattDopoDDTSalvato()
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Cleared on every exit, which also covers a RiapriDoc that failed after raising the
            ' flag.
            oCleBoll.bInRiapriDopoSalva = False
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Reloads the current document using the type, year, series and number on the form, then
    ''' rebinds header tables, row grid and the header quantity total; returns False when the entity
    ''' cannot open it.
    ''' </summary>
    Public Overridable Function RiapriDoc() As Boolean

        Dim dRowTESTA As DataRow
        Dim lSumQuant As Decimal = 0
        Dim nOldNumDoc As Integer = 0

        Try

            If Not Me.oCleBoll.dttET Is Nothing AndAlso Me.oCleBoll.dttET.Rows.Count = 1 AndAlso
                    Me.oCleBoll.bNew AndAlso
                    NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_numdoc")) <> NTSCInt(Me.edNumDoc.Text) Then
                ' For a new document whose stored number differs from the box, the stored number
                ' is kept and written back into the box after reopening, e.g. stored 57 and box
                ' 56: ApriDoc gets 56, then the box shows 57.
                nOldNumDoc = NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_numdoc"))
            End If

            'Reset si capisce mai la logica delle flags ....
            If Not Me.oCleBoll.dttET Is Nothing AndAlso Me.oCleBoll.dttET.Rows.Count > 0 Then
                ' When the header has rows, the new flag is cleared and state 1 applied before
                ' reloading.
                Me.oCleBoll.bNew = False
                Call SetStato(1, False)
            End If

            'Tutte le tlb in basso vanno abiliate
            Call GctlSetVisEnab(Me.tlbNuovoDocDaPrec, False)
            Call GctlSetVisEnab(Me.tlbNuovoDocDaPrec, True)

            ' Bindings are cleared before the tables are replaced so no control stays bound to the
            ' old data.
            Call NTSFormClearDataBinding(Me)

            'Tolgo il LOCK per il documento corrente.
            Call oCleBoll.DocumentLockRemove()

            ' Raised during ApriDoc; on failure it stays set here and Salva's Finally clears it.
            Me.oCleBoll.bInRiapriDopoSalva = True

            If Not Me.oCleBoll.ApriDoc(Me.DittaCorrente, False, Me.cbTipoDoc.SelectedValue.ToString,
                            NTSCInt(Me.edAnnoDoc.Text), Me.edSerieDoc.Text,
                            NTSCInt(Me.edNumDoc.Text), Me.dsBoll) Then

                Return False

            End If

            Me.oCleBoll.bInRiapriDopoSalva = False

            If nOldNumDoc > 0 Then
                Me.edNumDoc.Text = NTSCStr(nOldNumDoc)
            End If

            'Quantita' di testata.
            'Sommo la quantita' dalla tabella CORPO, escludendo le righe
            'dei componenti kit, dei kit fittizi (se richiesto) e dei codici CONAI
            '=====================================================================
            For Each dRowTESTA In dsBoll.Tables("CORPO").Rows
                With dRowTESTA
                    ' Adds ec_quant for every row except kit components ("A"), dummy kits ("T")
                    ' when bNoTotColliQuantSuRigheKitFittizie is set, and codes starting with
                    ' CONAI in any case; e.g. rows of 10, 4 flagged "A" and 3 coded "conai01" give
                    ' 10.
                    If NTSCStr(.Item("ec_flkit")) <> "A" AndAlso
                            (NTSCStr(.Item("ec_flkit")) <> "T" OrElse Not Me.oCleBoll.bNoTotColliQuantSuRigheKitFittizie) AndAlso
                            Not NTSCStr(.Item("ec_codart")).ToUpper.StartsWith("CONAI") Then
                        lSumQuant += NTSCDec(.Item("ec_quant"))
                    End If
                End With
            Next dRowTESTA

            ' The sum is rounded with ArrDbl to the decimals from TrovaNdec(0) before being stored
            ' in the header.
            Me.oCleBoll.dttET.Rows(0).Item("xx_totquant") = ArrDbl(lSumQuant, Me.oMenu.TrovaNdec(0))
            '=====================================================================

            If Me.oCleBoll.bDocNonModificabile OrElse _
             (Me.oCleBoll.bModuloCRM AndAlso Me.oCleBoll.bIsCRMUser AndAlso Not Me.oCleBoll.bAccmod) Then
                ' A non-modifiable document, or a CRM user without bAccmod, gets save and delete
                ' hidden and the document marked non-modifiable.
                Me.tlbSalva.Visible = False
                Me.tlbCancella.Visible = False
                Me.oCleBoll.bDocNonModificabile = True
            Else
                'Disab solo se la form è cmq in sola lett, o conainer o sola intest
                'non mi va bene perchè lo faccio tutto nel setvisenab
                If Me.oCleBoll.bInterfacciaNoIntestazione Then
                    Call GctlSetVisible(Me.tlbSalva)
                End If
            End If

            ' Binding order: header, TESTAC, NumeroPost, rows, control bindings, and AcceptChanges
            ' last so the reload itself does not count as a change.
            Me.dcBoll.DataSource = Me.dsBoll.Tables("TESTA")
            Me.dcBoll.MoveFirst()

            Me.dcBollc.DataSource = Me.dsBoll.Tables("TESTAC")
            Me.dcBollc.MoveFirst()

            Call NumeroPost()

            Me.dcBollRighe.DataSource = Me.dsBoll.Tables("CORPO")
            Me.grRighe.DataSource = Me.dcBollRighe

            Call Bindcontrols()

            Call Me.dsBoll.AcceptChanges()

            'NON DA IL FOCUS AL GRID A VOLTE CI RIENTRA QUANDO
            'IL DOC NON HA RIGHE....
            If Not Me.oCleBoll.bInterfacciaNoIntestazione Then
                ' With the header-less interface the grid does not get focus.
                Me.grRighe.Focus()
            End If
            ' Moves to the last row of the grid.
            Call Me.grvRighe.MoveLast()

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Asks before discarding changes and returns True when the toolbar tsBoll is hidden; without
    ''' changes it restores without asking. No returns False; Yes runs Ripristina and then returns
    ''' True.
    ''' </summary>
    Public Overridable Function RipristinaDocumento() As Boolean

        Dim nRet As Windows.Forms.DialogResult

        Try
            If Not Me.tsBoll.Visible Then Return True

            ' The control being edited is validated first so a pending value counts in
            ' RecordIsChanged.
            Call ValidaLastControl()

            If oCleBoll.RecordIsChanged Then
                'RECORD CAMBIATO
                nRet = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me,
                    127791958958281250,
                    "Ripristinare le modifiche apportate al documento?"))
            Else
                'RECORD NON CAMBIATO NON CHIEDO NULLA E
                'RI-SETTO LA RIGA( PER EVITARE IL RI APRI DOPO SALVA TAB DOPO )
                nRet = Windows.Forms.DialogResult.Yes
            End If

            Select Case nRet
                Case System.Windows.Forms.DialogResult.No
                    Return False
                Case System.Windows.Forms.DialogResult.Yes
                    Cursor = Cursors.WaitCursor
                    ' Ripristina clears and resets the entity and the form; the wait cursor set
                    ' just above is restored in Finally.
                    Call Ripristina()
            End Select

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

End Class
