' Handles deleting the selected body rows of the document held in dsBoll, opening the
' zoom/management window for the header account, switching Enter-as-Tab around the notes field,
' and moving the form between its initial state (0) and its edit state (1). Row deletion works on
' the "CORPO" table together with oCleBoll, which checks and saves each row before it is removed,
' while bInDeleteRow stays raised for the whole loop. SetStato sets control availability through
' GctlSetVisEnab and direct Enabled/Visible assignments, using the document type from cbTipoDoc
' and header row 0 of oCleBoll.dttET. Both the deletion and SetStato end by scrolling the grid
' back to its left edge and focusing ec_matric or ec_codart. Each handler catches its own
' exceptions and reports them through CLN__STD.GestError instead of letting them propagate.
Partial Public Class FRMVEBOLL_T
     Inherits FRM__CHIL

     ''' <summary>
     ''' Removes every row flagged in xx_sel that passes oCleBoll's pre-delete check, then refreshes
     ''' the grid's focused-row state and the position of its focused column.
     ''' </summary>
     Public Overridable Sub tlbCancRigheSel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancRigheSel.ItemClick
          Dim rowDoc As System.Data.DataRow = Nothing
          Dim i As Integer
          Dim [cStr] As String
          Try
               ' The default answer is No, and answering No leaves the table untouched. Because
               ' the exit is inside Try, Finally still runs and simply resets the flag and cursor.
               If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130390078404355233, "Confermi la cancellazione delle righe selezionate?")) = Windows.Forms.DialogResult.No Then Exit Sub
               ' Stays True only while the rows are being removed. Finally resets it even if an
               ' exception occurs part way through the loop.
               bInDeleteRow = True
               Cursor = Cursors.WaitCursor
               ' Runs from the last index down to 0 because each deleted row is removed at once.
               ' For example, with rows 0 and 2 selected, row 2 goes first and row 0 keeps its
               ' index. A forward loop would skip the row that slides into the freed index.
               For i = dsBoll.Tables("CORPO").Rows.Count - 1 To 0 Step -1
                    ' Only rows whose xx_sel converts to exactly "S" are considered. Any other
                    ' value, including null converted by NTSCStr, leaves the row in place.
                    If CLN__STD.NTSCStr(dsBoll.Tables("CORPO").Rows(i).Item("xx_sel")) = "S" Then '"S" = selezionato

                         rowDoc = dsBoll.Tables("CORPO").Rows(i)

                         ' A row refused by CorpoTestPreCancella is skipped and stays in the
                         ' table. The loop goes on with the next lower index.
                         If Not oCleBoll.CorpoTestPreCancella(i) Then Continue For

                         ' Called with the index, True and the row itself while the row still
                         ' exists, so RecordSalva sees the row's current values before the delete.
                         oCleBoll.RecordSalva(i, True, rowDoc)

                         ' Delete followed by AcceptChanges removes the row from the collection
                         ' instead of leaving it marked Deleted. This is why Rows.Count shrinks
                         ' and the backward loop is needed.
                         dsBoll.Tables("CORPO").Rows.Item(i).Delete()
                         dsBoll.Tables("CORPO").AcceptChanges()

                    End If
               Next i

               ' Runs only when no body rows remain after the deletion.
               If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                    If ckEt_scorpo.Checked = False Then
                         ' The empty Then branch leaves edEt_valuta alone when bModPM is set and
                         ' the header type is "T". Because And does not short-circuit, row 0 of
                         ' dttET is read even when bModPM is False, so the header table must hold
                         ' at least one row.
                         If oCleBoll.bModPM And oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "T" Then
                         Else
                              GctlSetVisEnab(edEt_valuta, False)
                         End If
                    End If
                    ' A currency text of "0" also passes ckEt_scorpo to GctlSetVisEnab with False,
                    ' whether or not the previous block ran.
                    If edEt_valuta.Text = "0" Then
                         GctlSetVisEnab(ckEt_scorpo, False)
                    End If
               End If

               ' Called directly with Nothing as the event argument, so whatever depends on the
               ' focused row is refreshed after the deletion.
               grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

               'reimposto il campo focused sulla prima colonna della riga selezionata
               grvRighe.LeftCoord = 0
               ' If ec_matric is shown it becomes the focused column, otherwise ec_codart does.
               ' Unlike SetStato, this choice ignores bDisabilitaDecodificaBarcode.
               If ec_matric.Visible Then
                    grvRighe.FocusedColumn = ec_matric
               Else
                    grvRighe.FocusedColumn = ec_codart
               End If


          Catch ex As Exception
               ' The returned text is not used further. The Finally block still restores the flag
               ' and the cursor.
               [cStr] = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
          Finally
               bInDeleteRow = False
               Cursor = Cursors.Default
          End Try
     End Sub



     ''' <summary>
     ''' Opens ZOOMANAGRAC or ZOOMANAGRAF for the account typed in edEt_conto and picks the window
     ''' from the loaded account or from the document state.
     ''' </summary>
     Public Overridable Sub edEt_conto_NTSZoomGest(ByVal sender As System.Object, ByRef e As SytaVan.NTSEventArgs) Handles edEt_conto.NTSZoomGest
          Dim bModifica As Boolean
          Dim ocleZoom As New CLE__CZOO
          bModifica = True
          Dim ctlChild As New Control
          Try

               ' Validates the last edited control before the child window opens, so the account
               ' code read below reflects any pending edit.
               ValidaLastControl()

               ' Set before any branch, so even the early exit on OPEN with no loaded account
               ' reports the event as handled.
               e.ZoomHandled = True

               ' For OPEN with no account row, nothing opens. Otherwise OPEN passes bModifica
               ' False. Every other event type keeps bModifica True.
               If e.TipoEvento = "OPEN" Then
                    If oCleBoll.dttEt_conto.Rows.Count = 0 Then Exit Sub
                    bModifica = False
               End If
               ' The child window receives the account code through the Text of this temporary
               ' control.
               ctlChild.Text = edEt_conto.Text

               ' With no account row loaded, bDocEmesso chooses ZOOMANAGRAC when True and
               ' ZOOMANAGRAF when False. With a row loaded, an_tipo "C" chooses ZOOMANAGRAC and
               ' any other value chooses ZOOMANAGRAF.
               If oCleBoll.dttEt_conto.Rows.Count = 0 Then
                    If oCleBoll.bDocEmesso Then
                         NTSZOOM.OpenChildGest(ctlChild, "ZOOMANAGRAC", DittaCorrente, bModifica, Nothing)
                    Else
                         NTSZOOM.OpenChildGest(ctlChild, "ZOOMANAGRAF", DittaCorrente, bModifica, Nothing)
                    End If
               Else
                    If oCleBoll.dttEt_conto.Rows.Item(0).Item("an_tipo").ToString = "C" Then
                         NTSZOOM.OpenChildGest(ctlChild, "ZOOMANAGRAC", DittaCorrente, bModifica, Nothing)
                    Else
                         NTSZOOM.OpenChildGest(ctlChild, "ZOOMANAGRAF", DittaCorrente, bModifica, Nothing)
                    End If
               End If
               ' Focus returns to the account field after the child window call.
               edEt_conto.Focus()

          Catch ex As Exception
               Dim [cStr] As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
          End Try
     End Sub


     ''' <summary>
     ''' Paired with edEt_note_Leave: NTSDisableEnterComeTab runs on entry and NTSEnableEnterComeTab
     ''' on leave, so the setting is switched only while edEt_note has focus.
     ''' </summary>
     Public Overridable Sub edEt_note_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_note.Enter
          Try

               NTSDisableEnterComeTab()

          Catch ex As Exception
               Dim [cStr] As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
          End Try
     End Sub

     Public Overridable Sub edEt_note_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_note.Leave
          Try

               NTSEnableEnterComeTab()

          Catch ex As Exception
               Dim [cStr] As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
          End Try
     End Sub

     ''' <summary>
     ''' Handles nStato 0 (initial) and 1 (edit). Any other value skips the Select but still runs
     ''' the shared tail that positions the grid and calls GestisciGrigliaTCO.
     ''' </summary>
     Public Overridable Sub SetStato(ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean)
          Dim strOldSerie As String = "", strTipoDocx As String = ""

          Try

               Select Case nStato
                    Case 0        '/*** STATO INIZIALE DA CUI Può PARTIRE LA MASCHERA *****',
                         ' When a document number above 0 is shown, a pending strLastTiporktmp is
                         ' put back into cbTipoDoc and then cleared. Otherwise the current type
                         ' (upper-cased), year, series and number are stored in the
                         ' strLast/nLast/lLast fields.
                         If CLN__STD.NTSCInt(edNumDoc.Text) > 0 Then
                              If strLastTiporktmp <> "" Then
                                   cbTipoDoc.SelectedValue = strLastTiporktmp
                                   strLastTiporktmp = ""
                              Else
                                   strLastTipork = cbTipoDoc.SelectedValue.ToUpper()
                                   nLastAnno = CLN__STD.NTSCInt(edAnnoDoc.Text)
                                   strLastSerie = edSerieDoc.Text
                                   lLastNumdoc = CLN__STD.NTSCInt(edNumDoc.Text)
                              End If
                         End If

                         ' Focus is moved out of tsBoll before it is hidden, so no hidden control
                         ' keeps the focus.
                         If tsBoll.ContainsFocus Then edEt_conto.Focus()
                         tsBoll.SelectedTabPageIndex() = 0
                         tsBoll.Visible = False

                         ' The mask test is True for any value with bit 128 set. For example, 130
                         ' And 128 = 128 gives True, while 127 And 128 = 0 gives False.
                         If oCleBoll.bModGPV Or CBool(oCleBoll.lModuliSupDittaDitt And 128) Then
                              SetBlocchiRetail(True)
                         End If

                         GctlSetVisEnab(cbTipoDoc, True)
                         GctlSetVisEnab(cbTipoDoc, False)
                         GctlSetVisEnab(edAnnoDoc, False)
                         GctlSetVisEnab(edSerieDoc, False)
                         GctlSetVisEnab(edNumDoc, False)

                         ' Empty key fields get defaults: the current year, a single-space series
                         ' and number "0".
                         If edAnnoDoc.Text = "" Then edAnnoDoc.Text = Date.Now.Year.ToString()
                         If edSerieDoc.Text = "" Then edSerieDoc.Text = " "
                         If edNumDoc.Text = "" Then edNumDoc.Text = "0"
                         strLastColEdited = ""

                         GctlSetVisEnab(tlbCambioDitta, False)

                         tlbNuovoDocDaPrec.Enabled = False
                         tlbDatiContabiliSintetici.Enabled = False

                         GctlSetVisEnab(tlbDatiPrivato, False)
                         tlbModifNumDoc.Enabled = False
                         tlbZoomBanche.Enabled = False
                         tlbGenNumComm.Enabled = False
                         tlbNavigazDoc.Enabled = False
                         tlbVisDettTCO.Enabled = False
                         tlbOggettiAssociati.Enabled = False '"Oggetti associati"

                         tlbMnuFile.Enabled = False
                         tlbMnuRecord.Enabled = False
                         tlbSalva.Enabled = False
                         tlbCancella.Enabled = False

                         tlbRipristina.Enabled = False
                         tlbRecordCancella.Enabled = False
                         tlbRecordRipristina.Enabled = False

                         tlbStampa.Enabled = False
                         tlbStampaVideo.Enabled = False
                         tlbRegCassa.Enabled = False
                         tlbStampaPdf.Enabled = False
                         tlbStampaEtichetteRiga.Enabled = False
                         tlbNotaPrel.Enabled = False
                         tlbSelRigheOrdini.Enabled = False
                         tlbSelOrdini.Enabled = False

                         tlbDettaglioTCO.Enabled = False
                         tlbImportaPVR.Enabled = False

                         ' When the state change comes from the navigation keys, the previous/next
                         ' buttons keep their current availability.
                         If Not bDaTastiNavigazione Then
                              tlbApriDocPrec.Enabled = False
                              tlbApriDocSucc.Enabled = False
                         End If

                         ' ModuliSupDittaDitt for the current company is tested for bit 32. When
                         ' it is clear, tlbEmail is hidden. It is disabled in both cases.
                         If Not CBool(oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 32) Then tlbEmail.Visible = False
                         tlbEmail.Enabled = False

                         GctlSetVisEnab(tlbNuovo, False)
                         GctlSetVisEnab(tlbApri, False)

                         ' Returning to state 0 clears bNew. The state-1 branches on bNew
                         ' therefore depend on it being set again before the next switch.
                         oCleBoll.bNew = False

                         tsBoll.SelectedTabPageIndex() = 0
                         GctlSetVisEnab(edEt_valuta, False)
                         GctlSetVisEnab(ckEt_scorpo, False)

                         GctlSetVisEnab(cbEt_vistato, False)

                         SetUnboundFiled(0)

                         edNumDoc.SelectAll()
                         edNumDoc.Focus()
                         grvRighe.NTSAllowInsert = True
                         grvRighe.NTSAllowUpdate = True

                         ckEt_flscdb.Enabled = False
                         edEt_numprot.Enabled = False
                         edEt_alfpro.Enabled = False
                         edEt_nregiva.Enabled = False
                         GctlSetVisEnab(edEt_codagen, False)

                         GctlSetVisEnab(fmPa, False)

                         ' Both handlers are invoked directly with Nothing to reset the header and
                         ' footer panels to their first pages.
                         cmdDatiTesta1_Click(cmdDatiTesta1, Nothing)
                         cmdPiedeTotali_Click(cmdPiedeTotali, Nothing)

                         tlbAggCorrFF.Enabled = False

                         ' When bChiudiRitornoStato0 is set, the form closes and the method
                         ' returns at once, skipping the grid positioning and GestisciGrigliaTCO
                         ' at the end.
                         If bChiudiRitornoStato0 Then
                              Me.Close()
                              Exit Sub
                         End If

                    ' Edit state: the document key fields are locked so the type, year, series and
                    ' number cannot change while editing.
                    Case 1      '/*** MODIFICA ***'
                         tsBoll.Visible = True

                         cbTipoDoc.Enabled = False
                         edAnnoDoc.Enabled = False
                         edSerieDoc.Enabled = False
                         edNumDoc.Enabled = False
                         tlbCambioDitta.Enabled = False

                         ' For a new document, GctlApplicaDefaultValue may replace the series.
                         ' Only if it changed is the number read again and applied to dsBoll.
                         If oCleBoll.bNew Then
                              strOldSerie = edSerieDoc.Text
                              GctlApplicaDefaultValue(False)
                              If strOldSerie <> edSerieDoc.Text Then
                                   Select Case cbTipoDoc.SelectedValue
                                        Case "A", "D", "E", "N", "£" : strTipoDocx = "A"
                                        Case "B" : strTipoDocx = "B"
                                        Case "C" : strTipoDocx = "C"
                                        Case "M" : strTipoDocx = "M"
                                        Case "Z" : strTipoDocx = "Z"
                                        Case "L", "K", "J", "(" : strTipoDocx = "L"
                                        Case "W" : strTipoDocx = "W"
                                        Case "T" : strTipoDocx = "T"
                                        Case "U" : strTipoDocx = "U"
                                        Case "F", "I" : strTipoDocx = "F"
                                        Case "S" : strTipoDocx = "S"
                                   End Select
                                   ' For example, type "D" whose series changed from " " to "B"
                                   ' asks LegNuma for family "A", series "B" and the entered year.
                                   ' CambiaNumdoc then applies that number to dsBoll.
                                   edNumDoc.Text = oCleBoll.LegNuma(strTipoDocx, edSerieDoc.Text, CLN__STD.NTSCInt(edAnnoDoc.Text)).ToString()
                                   oCleBoll.CambiaNumdoc(dsBoll, cbTipoDoc.SelectedValue, CLN__STD.NTSCInt(edNumDoc.Text), edSerieDoc.Text, 0, False, String.Empty)
                              End If
                         End If

                         GctlSetVisEnab(tlbMnuFile, False)
                         GctlSetVisEnab(tlbSalva, False)
                         GctlSetVisEnab(tlbCancella, False)
                         GctlSetVisEnab(tlbRipristina, False)
                         GctlSetVisEnab(tlbStampa, False)
                         GctlSetVisEnab(tlbStampaVideo, False)
                         GctlSetVisEnab(tlbRegCassa, False)
                         GctlSetVisEnab(tlbStampaPdf, False)
                         GctlSetVisEnab(tlbDatiContabiliSintetici, False)

                         If Not oCleBoll.bNew Then GctlSetVisEnab(tlbNuovoDocDaPrec, False)
                         If oCleBoll.bNew Then GctlSetVisEnab(tlbModifNumDoc, False)
                         ' tlbDatiPrivato is forced off unless the type is C, F or I. For those
                         ' three types it keeps its current state.
                         If cbTipoDoc.SelectedValue <> "C" And cbTipoDoc.SelectedValue <> "F" And cbTipoDoc.SelectedValue <> "I" Then tlbDatiPrivato.Enabled = False

                         GctlSetVisEnab(tlbZoomBanche, False)
                         GctlSetVisEnab(tlbGenNumComm, False)
                         GctlSetVisEnab(tlbNavigazDoc, False)
                         GctlSetVisEnab(tlbVisDettTCO, False)
                         GctlSetVisEnab(tlbOggettiAssociati, False)
                         GctlSetVisEnab(tlbNotaPrel, False)
                         GctlSetVisEnab(tlbSelRigheOrdini, False)
                         GctlSetVisEnab(tlbSelOrdini, False)

                         ' The integer result of the bit-32 mask is converted to Boolean, so any
                         ' nonzero value counts as True.
                         If oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 32 Then
                              GctlSetVisEnab(tlbEmail, False)
                              GctlSetVisEnab(tlbEmail, True)
                         End If

                         ' Only type "T" offers the linked-document buttons. For other types they
                         ' are hidden.
                         If Not cbTipoDoc.SelectedValue.ToString = "T" Then
                              tlbScarCollegati.Visible = False
                              tlbLavCollegate.Visible = False
                              tlbApriDB.Visible = False
                              GctlSetVisEnab(tlbSelezLottoUbicaz, False)
                         Else
                              GctlSetVisEnab(tlbScarCollegati, True)
                              GctlSetVisEnab(tlbLavCollegate, True)
                              GctlSetVisEnab(tlbApriDB, True)
                              tlbSelezLottoUbicaz.Enabled = False
                         End If

                         tlbNuovo.Enabled = False
                         tlbApri.Enabled = False

                         If Not cbTipoDoc.SelectedValue.ToString = "T" Then
                              edEt_magimp.Enabled = False
                              edEt_causcap.Enabled = False
                         Else
                              GctlSetVisEnab(edEt_magimp, False)
                              GctlSetVisEnab(edEt_causcap, False)
                         End If

                         ' For type "I", the grid refuses inserts and updates, and several record
                         ' and order tools are disabled.
                         If cbTipoDoc.SelectedValue.ToString = "I" Then
                              GctlSetVisEnab(tlbRicFiscDaRiem, False)
                              tlbMnuRecord.Enabled = False

                              GctlSetVisEnab(tlbRicFiscDaRiem, False)
                              tlbRecordRipristina.Enabled = False

                              tlbRettificaTotdoc.Enabled = False
                              tlbNotaPrel.Enabled = False
                              tlbSelOrdini.Enabled = False
                              tlbSelRigheOrdini.Enabled = False
                              tlbGenNumComm.Enabled = False
                              grvRighe.NTSAllowInsert = False
                              grvRighe.NTSAllowUpdate = False

                         Else
                              tlbRicFiscDaRiem.Enabled = False
                         End If


                         ' tlbImportaPVR is offered only when bGestPVR is set and the type is "L".
                         If oCleBoll.bGestPVR And cbTipoDoc.SelectedValue = "L" Then GctlSetVisEnab(tlbImportaPVR, False)
                         If oCleBoll.bAbilOrdiniBarcode Then
                              GctlSetVisEnab(tlbRigheOrdBarcode, False)
                         Else
                              tlbRigheOrdBarcode.Enabled = False
                         End If

                         MagazzinoSecondario()

                         ' The grid focus goes to the first row handle when entering edit.
                         grvRighe.FocusedRowHandle = 0

                         ' With bModPM and a "T" header, the currency is forced to "0" and both
                         ' the currency and exchange-rate fields are disabled.
                         If oCleBoll.bModPM And oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "T" Then
                              edEt_valuta.Enabled = False
                              edEt_cambio.Enabled = False
                              edEt_valuta.Text = "0"
                         End If

                         ' Any earlier " (n)" suffix is stripped before a new one is added, so
                         ' repeated entries into state 1 do not pile up suffixes. For example,
                         ' "Disp (5)" becomes "Disp" and then "Disp (7)" when
                         ' lRilevaDisponibCodCommessa is 7.
                         If tlbVisDispComm.Caption.IndexOf("(") > -1 Then tlbVisDispComm.Caption = tlbVisDispComm.Caption.Substring(0, tlbVisDispComm.Caption.IndexOf("(")).Trim()
                         tlbVisDispComm.Caption &= " (" & oCleBoll.lRilevaDisponibCodCommessa & ")"

                         ' The protocol fields go through GctlSetVisEnab only when ckEt_flcont is
                         ' unchecked, strAutoNumProt is "S" and the header type is L or J.
                         If ckEt_flcont.Checked = False And oCleBoll.strAutoNumProt = "S" And (oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "L" Or oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "J") Then
                              GctlSetVisEnab(edEt_numprot, False)
                              GctlSetVisEnab(edEt_alfpro, False)
                              GctlSetVisEnab(edEt_nregiva, False)
                         End If


                         If oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "L" Or oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "J" Then
                              GctlSetVisEnab(ckEt_flscdb, False)
                         End If
                         ' The handlers are invoked directly so the controls that depend on
                         ' ckEt_flscdb and cbEt_intrarettif match their current values.
                         ckEt_flscdb_CheckedChanged(ckEt_flscdb, Nothing)

                         cbEt_intrarettif_SelectedValueChanged(cbEt_intrarettif, Nothing)

                         ' For an existing document with bBloccaAgente1 set, the agent field is
                         ' disabled.
                         If Not oCleBoll.bNew And oCleBoll.bBloccaAgente1 Then
                              edEt_codagen.Enabled = False
                         End If

                         ' ckXx_przbol is offered only for type "B". For every other type it is
                         ' disabled and unchecked.
                         If oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "B" Then
                              GctlSetVisEnab(ckXx_przbol, False)
                         Else
                              ckXx_przbol.Enabled = False
                              ckXx_przbol.Checked = False
                         End If


                         If oCleBoll.bModCP2 Then
                              GctlSetVisEnab(tlbApriConfiguratore, True)
                         Else
                              tlbApriConfiguratore.Visible = False
                         End If


                         ' fmPa is plainly disabled for types Z, T and I. For the other types it
                         ' goes through GctlSetVisEnab.
                         If cbTipoDoc.SelectedValue.ToString = "Z" Or cbTipoDoc.SelectedValue.ToString = "T" Or cbTipoDoc.SelectedValue.ToString = "I" Then
                              fmPa.Enabled = False
                         Else
                              GctlSetVisEnab(fmPa, False)
                         End If

                         If oCleBoll.bNew = False Then
                              GctlSetVisEnab(tlbCollaudi, False)
                         ElseIf oCleBoll.bNew = True Then
                              tlbCollaudi.Enabled = False
                         End If

                         ' For a notional invoice being processed, the grid is disabled and row
                         ' deletion and inserts are turned off.
                         If oCleBoll.IsFatturaFigurativa(cbTipoDoc.SelectedValue, edAnnoDoc.TextInt, edSerieDoc.Text) Then
                              GctlSetVisEnab(tlbAggCorrFF, True)
                              GctlSetVisEnab(tlbAggCorrFF, False)
                              If oCleBoll.bInEvasioneDaFattFigurativa Then
                                   grvRighe.Enabled = False
                                   tlbRecordCancella.Enabled = False
                                   grvRighe.NTSAllowInsert = False
                              End If
                         Else
                              tlbAggCorrFF.Enabled = False
                         End If

               End Select

               ' Runs after either state. ec_matric gets focus only when it is visible and barcode
               ' decoding is not disabled.
               grvRighe.LeftCoord = 0
               If ec_matric.Visible And Not oCleBoll.bDisabilitaDecodificaBarcode Then
                    grvRighe.FocusedColumn = ec_matric
               Else
                    grvRighe.FocusedColumn = ec_codart
               End If

               ' GestisciGrigliaTCO runs after every state change, except when the form closes in
               ' state 0.
               GestisciGrigliaTCO()

          Catch ex As Exception
               ' Any exception part way through leaves the controls set up to that point, and the
               ' error is only reported.
               Dim [cStr] As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
          End Try
     End Sub

End Class
