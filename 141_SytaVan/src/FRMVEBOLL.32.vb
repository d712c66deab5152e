' Menu handlers for a document-entry form whose header row is oCleBoll.dttET.Rows(0) and whose
' lines are in dttEC, both backed by the shared dataset dsBoll. Most handlers check the current
' state, often save the current line with RecordSalva, then open a modal form or a child program.
' They pass it oCleBoll, dsBoll or a CLE__CLDP parameter object and read the results back into the
' header or the form. The key-change handler is the longest path: it validates, opens FRMVESEBO,
' checks the answer, calls CambiaNumdoc and then refreshes the type-dependent UI, the protocol
' fields and the numbering flag. Errors in every handler are routed to GestErr under the handler's
' name.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLS__APP
Imports SytaVan.CLI__APP
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL


#Region " Dichiarazione Variabili "
#End Region

#Region " Controlli maschera "

#End Region

#Region " Eventi Menu' "

    ''' <summary>
    ''' Changes type, year, series and number of a document not yet saved. Each rejected check exits
    ''' early, and the Finally block still disposes the dialog, restores the cursor and clears
    ''' bInModificaChiaveDocumento.
    ''' </summary>
    Public Sub tlbModifNumDoc_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbModifNumDoc.ItemClick
        Dim nNumDoc As Integer = 0
        Dim nAnnoDoc As Integer = 0
        Dim strSerieDoc As String = ""
        Dim strTipoDoc As String = ""
        Dim strSerieObbl As String = ""
        Dim dtTmp As New DataTable
        Dim strTmp As String = ""
        Dim mgrFrm As FRMVESEBO = Nothing
        Dim strModd As String = ""
        Try
            ' Only documents flagged bNew may get a new key; existing documents stop here with an
            ' info message.
            If oCleBoll.bNew = False Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534121291752000, "Numero documento modificabile solo sui nuovi documenti"), True)
                Exit Sub
            End If
            If oCleBoll.VerificaSerieSuNegDisc(NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_serie"))) = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132605613440045971, "La serie selezionata è in uso su un negozio disconnesso"))
                Exit Sub
            End If

            ' The wait cursor covers only the save. If RecordSalva fails, Exit Sub still runs
            ' Finally, which puts the cursor back.
            Cursor = Cursors.WaitCursor
            'salva il record per evitare dati non salvati
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            Cursor = Cursors.Default
            'devo impostare in modo forzato la serie?
            strSerieObbl = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSerieObbl = "" Then strSerieObbl = " "

            mgrFrm = CType(NTSNewFormModal("FRMVESEBO"), FRMVESEBO)
            mgrFrm.Init(Me.oMenu, Nothing, DittaCorrente, Nothing)
            ' Lets the dialog receive the entity's RemoteEvent while it is open. The handler is
            ' detached right after ShowDialog returns.
            AddHandler oCleBoll.RemoteEvent, AddressOf mgrFrm.GestisciEventiEntity
            mgrFrm.oCleBoll = Me.oCleBoll
            mgrFrm.Text = oApp.Tr(Me, 128776115436716000, "Cambia tipo/numero documento")
            ' Clone copies only the columns, and the loop imports the rows, so the dialog's combo
            ' is bound to its own copy of the type list, not to the table behind cbTipoDoc.
            dtTmp = cbTipoDoc.DataSource.Clone
            For Each drTmp As DataRow In cbTipoDoc.DataSource.Rows
                dtTmp.ImportRow(drTmp)
            Next
            mgrFrm.cbTipo.DataSource = dtTmp
            mgrFrm.cbTipo.ValueMember = cbTipoDoc.ValueMember
            mgrFrm.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            mgrFrm.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            mgrFrm.edAnno.Text = Me.edAnnoDoc.Text
            If strSerieObbl <> "?" Then
                mgrFrm.edSerie.Text = strSerieObbl
                mgrFrm.edSerie.Enabled = False
            Else
                mgrFrm.edSerie.Text = Me.edSerieDoc.Text
            End If

            'necessario per non modificare tipo documento rispetto a quello originale
            If cbTipoDoc.SelectedValue <> "B" _
                            And cbTipoDoc.SelectedValue <> "A" _
                            And cbTipoDoc.SelectedValue <> "C" _
                            And cbTipoDoc.SelectedValue <> "F" _
                            And cbTipoDoc.SelectedValue <> "S" Then
                ' Documents whose current type is not B, A, C, F or S can only change year, series
                ' or number, so the type combo is locked.
                mgrFrm.cbTipo.Enabled = False
            End If
            If oApp.oGvar.bModelliDoc = True Then
                mgrFrm.strModelloCodice = ceModd.edModello.Text
            End If
            'apro schermata
            mgrFrm.ShowDialog()
            RemoveHandler oCleBoll.RemoteEvent, AddressOf mgrFrm.GestisciEventiEntity
            ' bOk stays False when the dialog is closed without confirming, and nothing changes.
            If mgrFrm.bOk = False Then Exit Sub
            'valorizzo variabili in uscita con quelle digitate nella maschera
            nAnnoDoc = NTSCInt(mgrFrm.edAnno.Text)
            ' The series is upper-cased, so "a" and "A" name the same series in the checks that
            ' follow.
            strSerieDoc = mgrFrm.edSerie.Text.ToUpper
            nNumDoc = NTSCInt(mgrFrm.edNumero.Text)
            strTipoDoc = mgrFrm.cbTipo.SelectedValue
            If oApp.oGvar.bModelliDoc = True Then
                strModd = mgrFrm.strModelloCodice
            End If
            'controlli di congruenza
            If strTipoDoc = "" Then Exit Sub
            ' A zero year or number, or an empty series or type, abandons the change without a
            ' message.
            If nAnnoDoc = 0 Then Exit Sub
            If strSerieDoc = "" Then Exit Sub
            If nNumDoc = 0 Then Exit Sub

            ' Repeats the rule from the dialog setup in case the type changed anyway. An original
            ' type outside B/A/C/F/S must stay the same, and an original inside that set may only
            ' move within it. For example, B to F passes, but B to X gives the second error.
            If cbTipoDoc.SelectedValue <> "B" _
                            And cbTipoDoc.SelectedValue <> "A" _
                            And cbTipoDoc.SelectedValue <> "C" _
                            And cbTipoDoc.SelectedValue <> "F" _
                            And cbTipoDoc.SelectedValue <> "S" Then
                If strTipoDoc <> cbTipoDoc.SelectedValue Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128660293527343750, "Per questo documento è possibile solo modificare anno/serie/numero, ma non il tipo."))
                    Exit Sub
                End If
            Else
                If strTipoDoc <> "B" _
                            And strTipoDoc <> "A" _
                            And strTipoDoc <> "C" _
                            And strTipoDoc <> "F" _
                            And strTipoDoc <> "S" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128660293967968750, "Il tipo di documento di destinazione deve essere uno dei seguenti: 'DDT emesso', 'Fattura immed. emessa', 'Corrispettivo', 'Ricevuta fiscale' o 'Fatt. ricevuta fiscale'."))
                    Exit Sub
                End If
            End If
            If strTipoDoc = "" And nNumDoc = 0 And strSerieDoc = "" And nAnnoDoc = 0 Then Exit Sub
            'nessuna modifica ai dati
            If strTipoDoc = cbTipoDoc.SelectedValue _
                    And nNumDoc = NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")) _
                    And strSerieDoc = NTSCStr(oCleBoll.dttET.Rows(0)("et_serie")) _
                    And nAnnoDoc = NTSCInt(oCleBoll.dttET.Rows(0)("et_anno")) _
                    Then Exit Sub

            ' Reached only when at least one of type, number, series and year differs from the
            ' header row. A False result from CambiaNumdoc leaves the form unchanged.
            If oCleBoll.CambiaNumdoc(Me.dsBoll, strTipoDoc, nNumDoc, strSerieDoc, _
                    nAnnoDoc, True, strModd) = False Then Exit Sub

            'ricarica la maschera se è cambiato il tipo del documento originario
            If strTipoDoc <> "" _
                    And strTipoDoc <> cbTipoDoc.SelectedValue Then
                ' When the type has changed, the combo and GctlTipoDoc are updated first. The
                ' rules, barcode input and size/colour grid setup are then run again for the new
                ' type.
                cbTipoDoc.SelectedValue = strTipoDoc
                Me.GctlTipoDoc = strTipoDoc
                GctlSetRoules()
                GestisciBarcodeIn()
                GestisciGrigliaTCO()
            End If

            'inizializza i campi del protocollo iva
            With oCleBoll.dttET.Rows(0)
                ' The VAT register, protocol number and protocol series are reset before
                ' InizProtocollo runs, so the protocol is set up again from the new key.
                .Item("et_nregiva") = 0
                .Item("et_numprot") = 0
                .Item("et_alfpro") = " "
                oCleBoll.InizProtocollo()
            End With

            ' The key fields on screen are updated only after CambiaNumdoc has succeeded.
            Me.edAnnoDoc.Text = nAnnoDoc.ToString
            Me.edSerieDoc.Text = strSerieDoc
            Me.edNumDoc.Text = nNumDoc.ToString

            If oApp.oGvar.bModelliDoc = True Then
                ' The flag is raised only while the model code is assigned. Finally clears it too,
                ' in case the assignment throws.
                bInModificaChiaveDocumento = True
                ceModd.strModelloCodice = strModd
                bInModificaChiaveDocumento = False
            End If

            'imposta check sul progressivo di numerazione
            strTmp = oCleBoll.CalcolaTipoProgNuma(cbTipoDoc.SelectedValue)
            ' bProgrCambiato is True when the chosen number differs from what LegNuma returns for
            ' the progressive type, series and year. For example, LegNuma gives 41 and the user
            ' typed 50, so the flag is True; typing 41 gives False.
            If nNumDoc <> oCleBoll.LegNuma(strTmp, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text)) Then
                oCleBoll.bProgrCambiato = True
            Else
                oCleBoll.bProgrCambiato = False
            End If

            'Imposta visibiltà e valorizzazione check "Prezzi a bollini/tagliasta"
            If cbTipoDoc.SelectedValue = "B" Then
                ' For type B, the visibility of the prices check is left to GctlSetVisEnab; for
                ' every other type it is disabled and unchecked.
                GctlSetVisEnab(ckXx_przbol, False)
            Else
                ckXx_przbol.Enabled = False
                ckXx_przbol.Checked = False
            End If
            MostraNascondiCampiRitenuta()

        Catch ex As Exception
            GestErr(ex, Me, "tlbModif_ItemClick")
        Finally
            If Not mgrFrm Is Nothing Then mgrFrm.Dispose()
            mgrFrm = Nothing
            Me.Cursor = Cursors.Default
            bInModificaChiaveDocumento = False
        End Try
    End Sub

    Public Sub tlbVisDettTCO_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbVisDettTCO.ItemClick
        Dim mgrFrm As FRMVEDQT1 = Nothing
        Try
            edEt_conto.Focus()
            ' Refuses to open the detail unless at least one line in dttEC has a nonzero
            ' xxo_codtagl.
            If oCleBoll.dttEC.Select("xxo_codtagl <> 0").Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128619912560937500, "Nella griglia non sono presenti articoli di tipo 'Taglia e colore'"))
                Exit Sub
            End If
            mgrFrm = Nothing
            mgrFrm = CType(NTSNewFormModal("FRMVEDQT1"), FRMVEDQT1)
            mgrFrm.Init(Me.oMenu, Nothing, Me.DittaCorrente, Nothing)
            mgrFrm.InitEntity(oCleBoll, Nothing)
            mgrFrm.dsBoll = dsBoll
            mgrFrm.ShowDialog()
            mgrFrm.Dispose()
            mgrFrm = Nothing
        Catch ex As Exception
            GestErr(ex, Me, "tlbVisDettTCO_ItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the processing-account detail for the selected line, depending on its causal type.
    ''' </summary>
    Public Sub tlbDettClav_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbDettClav.ItemClick
        Dim mgrFrm As FRMVECLAV = Nothing
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' Only lines whose xxo_tipcaum is E or F are accepted.
            If grvRighe.NTSGetCurrentDataRow("xxo_tipcaum").ToString <> "E" AndAlso
                    grvRighe.NTSGetCurrentDataRow("xxo_tipcaum").ToString <> "F" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132067094666301155, "La riga selezionata non ha la causale di reso lavorato (o non lavorato) da conto lavoro."))
                Exit Sub
            End If
            ' The line must be Unchanged, meaning it has no pending edits; added or modified lines
            ' are refused.
            If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132067171425695697, "Salvare la riga prima di aprire il dettaglio di conto lavoro."))
                Exit Sub
            End If

            ' For E, FRMVECLAV gets the entity, the dataset and the current line. For F, the work
            ' is handed to the tlbBolleCtoLav handler with Nothing as its event arguments.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_tipcaum")) = "E" Then
                mgrFrm = Nothing
                mgrFrm = CType(NTSNewFormModal("FRMVECLAV"), FRMVECLAV)
                mgrFrm.Init(Me.oMenu, Nothing, Me.DittaCorrente, Nothing)
                mgrFrm.InitEntity(oCleBoll, Nothing)
                mgrFrm.dsBoll = dsBoll
                mgrFrm.dtrEc = grvRighe.NTSGetCurrentDataRow
                mgrFrm.ShowDialog()
                mgrFrm.Dispose()
                mgrFrm = Nothing
            Else
                tlbBolleCtoLav_ItemClick(tlbBolleCtoLav, Nothing)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "tlbDettClav_ItemClick")
        End Try
    End Sub

    Public Sub tlbDatiPrivato_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbDatiPrivato.ItemClick
        Try
            ' Refused while the account field has focus.
            If edEt_conto.Focused = True Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128662047324843750, "Per utilizzare questa funzione non bisogna essere all'interno del campo 'Conto cliente/fornitore'"))
                Exit Sub
            End If

            ' Three checks in order: the private-customer account must be configured (nonzero), an
            ' account must be entered, and it must match. For example, with lConclpriv 9000,
            ' account 9000 opens ApriAnagraficaPrivata(True), while 9001 shows the error.
            If oCleBoll.lConclpriv = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662009813593750, "Nella 'Personalizzazioni vendite' non è impostato il codice conto cliente privato."))
                Exit Sub
            End If
            If NTSCInt(edEt_conto.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662010194687500, "Indicare il codice cliente privato prima di inserire i dati anagrafici."))
                Exit Sub
            End If
            If NTSCInt(edEt_conto.Text) = oCleBoll.lConclpriv Then
                ApriAnagraficaPrivata(True)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128662010504375000, "I dati anagrafici del cliente privato sono inseribili solo quando è utilizzato il conto cliente privato '|" & oCleBoll.lConclpriv & "|' indicato nella 'Personalizzazione vendite'."))
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me, "tlbDatiPrivato_ItemClick")
        End Try
    End Sub

    Public Sub tlbOggettiAssociati_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick
        Dim strParIn As String = ""
        Dim ocle As New CLE__CLDP
        Try
            ' A non-editable document only triggers a warning. The window still opens, and bPar5
            ' passes the read-only state on.
            If oCleBoll.bDocNonModificabile = True Then
                oApp.MsgBoxExclamation(oApp.Tr(Me, 132664916909818887, "Il documento non è modificabile, di conseguenza non sarà possibile aggiungere, modificare, cancellare oggetti allegati."))
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The current line is saved before the child program sees the dataset; if the save
            ' fails, nothing opens.
            If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
            ' The column is added only once, so repeated clicks do not try to add a duplicate
            ' column.
            If dsBoll.Tables("ALLOLE").Columns.Contains("xx_codaocl") = False Then
                dsBoll.Tables("ALLOLE").Columns.Add("xx_codaocl")
            End If

            ocle.ctlPar2 = dsBoll
            ocle.bPar5 = oCleBoll.bDocNonModificabile ' lettura/scrittura della maschera OGGETTI
            ' Fields are joined with ChrW(167) in this order: command, "M", "0", document type,
            ' year, series, number, account. The line variant adds the line number as a ninth
            ' field.
            strParIn = "APRI" & ChrW(167) & "M" & ChrW(167) & _
                        "0" & ChrW(167) & _
                        NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) & ChrW(167) & _
                        edAnnoDoc.Text & ChrW(167) & _
                        edSerieDoc.Text & ChrW(167) & _
                        edNumDoc.Text & ChrW(167) & _
                        NTSCStr(oCleBoll.dttET.Rows(0)("et_conto"))

            ' The attachments program works on dsBoll through ocle.ctlPar2, so its edits are
            ' visible in the tables checked right after it returns.
            oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente,
                                "", "", ocle, strParIn, True, True)

            ' The header is marked changed when ALLOLE has added, deleted or modified rows.
            ' Failing that, it is also marked when the child returned strOut "OK", compared after
            ' trimming and upper-casing. Pending changes in ALLOLET mark it as well.
            If dsBoll.Tables("ALLOLE").Select("", "", DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent).Length > 0 Then
                oCleBoll.SetHasChangesET = True
            Else
                If ocle IsNot Nothing AndAlso ocle.strOut IsNot Nothing Then
                    If ocle.strOut.Trim.ToUpper = "OK" Then
                        oCleBoll.SetHasChangesET = True
                    End If
                End If
            End If
            If dsBoll.Tables("ALLOLET").Select("", "", DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent).Length > 0 Then
                oCleBoll.SetHasChangesET = True
            End If
            ' The toolbar icon shows whether the document has any attachment rows at all, whether
            ' or not they were changed.
            If dsBoll.Tables("ALLOLE").Rows.Count > 0 Then
                tlbOggettiAssociati.GlyphPath = oApp.ChildImageDir & "\ole2.png"
            Else
                tlbOggettiAssociati.GlyphPath = oApp.ChildImageDir & "\ole.png"
            End If
        Catch ex As Exception
            GestErr(ex, Me, "tlbOggettiAssociati_ItemClick")
        End Try
    End Sub

    Public Sub tlbMnuRecord_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbMnuRecord.ItemClick
        SetStatoOggettiAssociatiRiga()
    End Sub
    ''' <summary>
    ''' Enables the line-attachments button only when a current line exists and its ec_riga is above
    ''' zero. A line with ec_riga 0 keeps it disabled.
    ''' </summary>
    Public Sub SetStatoOggettiAssociatiRiga()
        Dim bAbilitato As Boolean = False
        Try
            If grvRighe.NTSGetCurrentDataRow IsNot Nothing AndAlso
                    NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")) > 0 Then
                bAbilitato = True
            End If
            tlbOggettiAssociatiRiga.Enabled = bAbilitato
        Catch ex As Exception
            GestErr(ex, Me, "SetStatoOggettiAssociatiRiga")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the document-level attachments handler, but the parameters also carry the
    ''' current line's ec_riga, and the toolbar icon is not updated.
    ''' </summary>
    Public Sub tlbOggettiAssociatiRiga_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbOggettiAssociatiRiga.ItemClick
        Dim strParIn As String = ""
        Dim ocle As New CLE__CLDP
        Try
            If oCleBoll.bDocNonModificabile = True Then
                oApp.MsgBoxExclamation(oApp.Tr(Me, 132664917482323203, "Il documento non è modificabile, di conseguenza non sarà possibile aggiungere, modificare, cancellare oggetti allegati."))
            End If
            Me.Cursor = Cursors.WaitCursor
            If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
            If dsBoll.Tables("ALLOLE").Columns.Contains("xx_codaocl") = False Then
                dsBoll.Tables("ALLOLE").Columns.Add("xx_codaocl")
            End If

            ocle.ctlPar2 = dsBoll
            ocle.bPar5 = oCleBoll.bDocNonModificabile
            strParIn = "APRI" & ChrW(167) & "M" & ChrW(167) &
                        "0" & ChrW(167) &
                        NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) & ChrW(167) &
                        edAnnoDoc.Text & ChrW(167) &
                        edSerieDoc.Text & ChrW(167) &
                        edNumDoc.Text & ChrW(167) &
                        NTSCStr(oCleBoll.dttET.Rows(0)("et_conto")) & ChrW(167) &
                        NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_riga"))

            oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente,
                                "", "", ocle, strParIn, True, True)

            If dsBoll.Tables("ALLOLE").Select("", "", DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent).Length > 0 Then
                oCleBoll.SetHasChangesET = True
            Else
                If ocle IsNot Nothing AndAlso ocle.strOut IsNot Nothing Then
                    If ocle.strOut.Trim.ToUpper = "OK" Then
                        oCleBoll.SetHasChangesET = True
                    End If
                End If
            End If
            If dsBoll.Tables("ALLOLET").Select("", "", DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent).Length > 0 Then
                oCleBoll.SetHasChangesET = True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "tlbOggettiAssociatiRiga_ItemClick")
        End Try
    End Sub

    Public Sub tlbZoomBanche_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbZoomBanche.ItemClick
        Dim ocle As New CLE__CLDP
        Try
            ' Moves focus away from the account and bank fields before the zoom writes new bank
            ' values into the header row.
            If edEt_conto.Focused Or edEt_abi.Focused Or edEt_cab.Focused _
                    Or edEt_banc1.Focused Or edEt_banc2.Focused Then
                tsBoll.Focus()
            End If
            NTSZOOM.strIn = NTSCInt(edEt_conto.Text).ToString
            NTSZOOM.ZoomStrIn("ZOOMCLIBANC", DittaCorrente, ocle)
            ' A zero nAbi means no bank was picked, and the header stays as it was. Otherwise ABI,
            ' CAB and both bank descriptions are written straight into the header row.
            If ocle.nAbi <> 0 Then
                oCleBoll.dttET.Rows(0)("et_abi") = NTSCInt(ocle.nAbi).ToString
                oCleBoll.dttET.Rows(0)("et_cab") = NTSCInt(ocle.nCab).ToString
                oCleBoll.dttET.Rows(0)("et_banc1") = ocle.strBanc1
                oCleBoll.dttET.Rows(0)("et_banc2") = ocle.strBanc2
            End If
        Catch ex As Exception
            GestErr(ex, Me, "tlbZoomBanche_ItemClick")
        End Try
    End Sub


#End Region


End Class
