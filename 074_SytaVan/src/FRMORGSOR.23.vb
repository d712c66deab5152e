' Runs the toolbar commands of the document form. Most commands read the current header from row 0
' of the "TESTA" table of dsGsor or from oCleGsor's dttET, load the values into a CLE__CLDP
' parameter object and open another program through oMenu.RunChild. Other commands reload
' configuration, re-sort the body rows, or copy the saved document into a new one with a modal
' dialog. Commands that touch rows first call RecordSalva on the current grid position, so a
' pending row edit is committed before data is copied, sorted or totalled. Handlers wrapped in Try
' send any exception to GestError instead of letting it escape the event.
#Region "Imports"

Imports SytaVan.Global
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports SytaVan.CLEORGSOR
Imports SytaVan.CL3__DBF
Imports DevExpress.XtraEditors


#End Region

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region "Controlli su mdi parent"


#Region "Controlli su NTSFormContainerToolbar"

#End Region

#End Region

#Region "Controlli su NTSFormContainer"

#End Region

#Region "Gestione toolbar superiore"

#Region "Controlli su mainForm"

    ' Procedura che imposta lo stato del pulsante riapri dopo salva
    Public Overridable Sub tlbSalvanuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvanuovo.ItemClick

        ' The two toolbar check items are kept exclusive: turning this option on also switches off
        ' the reopen-after-save option.
        Try
            ' Checked: tlbRiapriDopoSalva is unchecked and disabled. Unchecked: it is handed back
            ' to GctlSetVisEnab with False instead of being re-enabled here.
            If CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                CType(tlbRiapriDopoSalva, DevExpress.XtraBars.BarCheckItem).Checked = False
                tlbRiapriDopoSalva.Enabled = False
            Else
                GctlSetVisEnab(tlbRiapriDopoSalva, False)
            End If

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick
        '----------------------------------------------------
        '1°) Inizializza la map-area da passare alla console e-mail
        '----------------------------------------------------
        Dim oDp As New CLE__CLDP
        Try
            ' The four header keys (type, series, year, number) identify the document for the
            ' console. An empty TESTA table makes Rows(0) throw, and the Catch below handles it.
            oDp.strPar2 = NTSCStr(dsGsor.Tables("TESTA").Rows(0).Item("et_tipork"))
            oDp.strPar3 = NTSCStr(dsGsor.Tables("TESTA").Rows(0).Item("et_serie"))
            oDp.dPar1 = NTSCInt(dsGsor.Tables("TESTA").Rows(0).Item("et_anno"))
            oDp.dPar2 = NTSCInt(dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc"))

            ' The keys go to FRMEMCMAI inside oDp. The two final False arguments differ from the
            ' True, True used by the other launches in this class.
            oMenu.RunChild("SytaVan", "FRMEMCMAI", oApp.Tr(Me, 129048283640958247, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", oDp, "", False, False)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick

        'viene chiamato da contenitore quando cambi ditta
        Try
            ' Company data is re-read before the type handler runs again, so the handler works on
            ' the new company's settings.
            LeggiDatiDitta()

            ' lancio il comando sull'evento cambiamento del tipork, perche non riscatta le virgolette che vengono tolte per il where
            ' sul riprendidocumento


            cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub tlbStampaEtichetteRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteRiga.ItemClick
        Try
            ' All label printing from this button goes through ApriEtichette, always called with
            ' 0.
            ApriEtichette(0)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbImpostaFileTerm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaFileTerm.ItemClick
        Dim oDp As CLE__CLDP = Nothing

        Try

            ' A fresh parameter object is built on each click, so nothing from an earlier launch
            ' carries over.
            oDp = New CLE__CLDP

            oDp.Ditta = DittaCorrente
            ' The form identifies itself to FRMMGTERM as "BSORGSOR", while other launches in this
            ' class pass "BNORGSOR".
            oDp.strNomProg = "BSORGSOR"

            oMenu.RunChild("SytaVan", "FRMMGTERM", "", DittaCorrente, "", "BNMGDOCU", oDp, "", True, True)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRicaricaGreg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicaricaGreg.ItemClick
        Dim bResult As Boolean
        Try
            ' The wait cursor stays on for the whole reload and is reset in Finally, even when an
            ' error occurs.
            Cursor = Cursors.WaitCursor

            ' The registry reload and the confirmation message happen only when LeggePevePeac
            ' returns True. On False the click ends with no message.
            bResult = CType(oCleGsor, CLEMGDOCU).LeggePevePeac

            If bResult Then
                'rileggo il reg di business, giusto x discriminare le diavolerie + avanti
                oCleGsor.LeggiRegistro()
                ' The remembered document type is overwritten with "." before the per-type
                ' registry is loaded again.
                oCleGsor.strLastTiporkRegistroDoc = "."
                ' The per-type registry is reloaded only while tsGsor is visible, and it uses the
                ' type selected in cbTipoDoc.
                If tsGsor.Visible Then
                    'carica il registro sui tipi documento
                    oCleGsor.LeggiRegistroDoc(cbTipoDoc.SelectedValue)
                End If

                oApp.MsgBoxInfo(oApp.Tr(Me, 128521248721816000, "Configurazioni delle Personalizzazioni vendite\acquisti e Registro di Business ricaricate"))
            End If

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            Cursor = Cursors.Default

        End Try
    End Sub


    Public Overridable Sub tlbPersVend_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersVend.ItemClick

        Try
            ' The customization, numbering and stamp-table programs below open with no parameter
            ' object and no calling-program name. They get only the current company.
            oMenu.RunChild("BSVEPEVE", "CLSVEPEVE", oApp.Tr(Me, 128154847057714954, "Personalizzazione Vendite"), DittaCorrente, "", "", Nothing, "", True, True)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbPersAcq_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersAcq.ItemClick

        Try
            oMenu.RunChild("BSMGPEAC", "CLSMGPEAC", oApp.Tr(Me, 128521251321846000, "Personalizzazione Acquisti"), DittaCorrente, "", "", Nothing, "", True, True)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbNumerazioni_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNumerazioni.ItemClick

        Try
            oMenu.RunChild("BS__NUME", "CLS__NUME", oApp.Tr(Me, 128521252906680000, "Numerazioni"), DittaCorrente, "", "", Nothing, "", True, True)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbTabBolli_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTabBolli.ItemClick

        Try
            oMenu.RunChild("BSVEBOTR", "CLSVEBOTR", oApp.Tr(Me, 128521252892016000, "Tabella bolli"), DittaCorrente, "", "", Nothing, "", True, True)
        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

#Region "controlli su NTSFormContainer"

    Public Overridable Sub tlbRiordinarighe_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick

        Dim dttDataSet As New DataTable
        Dim strColonnaOrdine As String = ""

        Try

            Dim dttRigaOrdinar As DataRow
            Dim i As Integer
            Dim vListRow() As DataRow

            ' With tsGsor hidden there are no rows to sort, so the command does nothing.
            If Not (tsGsor.Visible) Then
                Exit Sub
            End If

            ' The last edited control is validated first, so its value is in the row before
            ' RecordSalva checks and commits it.
            ValidaLastControl()

            ' If the current row cannot be saved, the rows are left in their present order.
            If Not (CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing)) Then
                Exit Sub
            End If

            ' Grid-level sort and filter are switched off, so the grid shows rows in the order
            ' they are re-imported into the table.
            grvRighe.DisableColumnSortFilter()

            ' The four checks run in sequence, and the last pressed button wins. With none
            ' pressed, strColonnaOrdine stays "" and Select keeps the current row order.
            If tlbOrdinaRigheRiga.Down Then
                strColonnaOrdine = "ec_riga"
            End If

            If tlbOrdinaRigheCodiceArticolo.Down Then
                strColonnaOrdine = "ec_codart"
            End If

            If tlbOrdinaRigheDescrizione.Down Then
                strColonnaOrdine = "ec_descr"
            End If

            If tlbOrdinaRigheCommessa.Down Then
                strColonnaOrdine = "ec_commeca"
            End If

            ' A copy holds every row while the bound CORPO table is emptied. The table is then
            ' refilled, so the grid keeps the same DataTable instance.
            dttDataSet = dsGsor.Tables("CORPO").Copy
            dsGsor.Tables("CORPO").Clear()

            ' Select with an empty filter returns all rows, sorted ascending on the chosen column.
            ' For example, ec_codart values "B2", "A1" come back as "A1", "B2".
            vListRow = dttDataSet.Select("", strColonnaOrdine)

            ' ImportRow copies each row's values and row state into CORPO in sorted order.
            ' AcceptChanges afterwards marks all of them unchanged.
            For i = 0 To vListRow.Length - 1
                dttRigaOrdinar = vListRow(i)
                dsGsor.Tables("CORPO").ImportRow(dttRigaOrdinar)
            Next

            ' Faccio accept changes. Se non lo faccio, poi non mi salva il misseroso
            dsGsor.Tables("CORPO").AcceptChanges()
            ' After the refill, the grid is moved back to the first row.
            grvRighe.NTSMoveFirstRowColunn()

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' The temporary copy is emptied whether the sort succeeded or failed.
            dttDataSet.Clear()

        End Try

    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        ' No Try here, so an exception from ReportImposta is not routed to GestError.
        oMenu.ReportImposta(Me)
    End Sub



    Public Overridable Sub tlbOrdinaRigheRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheRiga.ItemClick
        ' Each sort button stores its index in nOrdrig (riga 0, codice articolo 1, descrizione 2,
        ' commessa 3) and releases the other three. This keeps the group behaving like radio
        ' buttons, which tlbRiordinarighe_ItemClick depends on.
        oCleGsor.nOrdrig = 0
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheCommessa.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub

    Public Overridable Sub tlbOrdinaRigheCodiceArticolo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCodiceArticolo.ItemClick
        ' Index 1 pairs with the ec_codart column used by tlbRiordinarighe_ItemClick.
        oCleGsor.nOrdrig = 1
        tlbOrdinaRigheRiga.Down = False
        tlbOrdinaRigheCommessa.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub

    Public Overridable Sub tlbOrdinaRigheDescrizione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheDescrizione.ItemClick
        ' Index 2 pairs with the ec_descr column.
        oCleGsor.nOrdrig = 2
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheCommessa.Down = False
        tlbOrdinaRigheRiga.Down = False
    End Sub

    Public Overridable Sub tlbOrdinaRigheCommessa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCommessa.ItemClick
        ' Index 3 pairs with the ec_commeca column.
        oCleGsor.nOrdrig = 3
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheRiga.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub


    Public Overridable Sub tlbNuovoOrdineDaPrec_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovoOrdineDaPrec.ItemClick

        Dim nNumOrdine As Integer = 0
        Dim nAnnoOrdine As Integer = 0
        Dim strSerieOrd As String = ""
        Dim strTipoOrdine As String = ""
        ' dttTemp is reused: first it receives the account record, then the list of document types
        ' for the dialog.
        Dim dttTemp As New DataTable
        Dim frmSorsor As FRMORSEOR = Nothing

        Try
            'non deve essere un nuovo ordine
            If oCleGsor.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602555183593750, _
                                       "Il comando può essere utilizzato solo su documenti già salvati"))
                Exit Sub
            End If

            'non deve essere sporco
            If oCleGsor.bHasChangesET Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128602622670156250, _
                                       "Il documento ha subito delle modifiche dopo la sua apertura. Duplicazione non possibile"))
                Exit Sub
            End If

            'leggo il cliente associato all'ordine originale    
            oMenu.ValCodiceDb(NTSCStr(dsGsor.Tables("TESTA").Rows(0).Item("et_conto")), _
                                DittaCorrente, "ANAGRA", "N", "", dttTemp, "", "", "")


            'controllo se il cliente non puo essere bloccato>documento bloccato

            If oCleGsor.bConsentiCreazOrdiniCliFornBloccoFisso Then
                ' With bConsentiCreazOrdiniCliFornBloccoFisso on, an account with an_blocco "B"
                ' only gets a warning, and duplication continues.
                If NTSCStr(dttTemp.Rows(0).Item("an_blocco")) = "B" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129863799264716232, _
                                           "Attenzione! Cliente con blocco fisso indicato in anagrafica. Si procede comunque alla duplicazione dell'ordine."))
                End If
            Else
                ' With that option off, the same "B" block stops the command before anything else
                ' is changed.
                If NTSCStr(dttTemp.Rows(0).Item("an_blocco")) = "B" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129863799275185585, _
                                           "Attenzione! Cliente con blocco fisso: l'inserimento del documento è consentito solo se il cliente verrà sbloccato nell'anagrafica."))
                    Exit Sub
                End If
            End If

            ' assicurarsi che non ci siano records modificati in sospeso
            Me.Cursor = Cursors.WaitCursor
            ' If the current row fails to save, the handler exits with the wait cursor still on.
            ' Finally resets it.
            If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                Exit Sub
            End If
            Me.Cursor = Cursors.Default

            'Apro il form modal per far selezionare l'ordine da duplicare
            Dim strSoloSerie As String = ""
            ' "?" is the default meaning no series is imposed for the selected document type.
            strSoloSerie = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            ' A blank setting is turned into " ", so it differs from "?" and is still imposed as a
            ' locked series below.
            If strSoloSerie = "" Then
                strSoloSerie = " "
            End If
            ' The dialog gets the same oCleGsor, and it receives RemoteEvent for as long as it is
            ' shown. The handler is removed after ShowDialog returns.
            frmSorsor = CType(NTSNewFormModal("FRMORSEOR"), FRMORSEOR)
            frmSorsor.Init(oMenu, Nothing, DittaCorrente, Nothing)
            AddHandler CType(oCleGsor, CLEORGSOR).RemoteEvent, AddressOf frmSorsor.GestisciEventiEntity
            frmSorsor.oCleGsor = oCleGsor
            frmSorsor.Text = oApp.Tr(Me, 128776135797240000, "Estremi nuovo documento")

            ' limito le scelte ai soli tipi documento possibili per l'ordine di origine
            ' per discriminare dalle clienti dalle fornitore per i gestionali con doppio ciclo
            ' clifo
            dttTemp = cbTipoDoc.DataSource.Clone

            ' The dialog gets its own copy of the type list, built from the combo's structure and
            ' rows, so choices there do not disturb cbTipoDoc.
            For Each row As DataRow In cbTipoDoc.DataSource.Rows
                dttTemp.ImportRow(row)
            Next
            frmSorsor.cbTipo.DataSource = dttTemp

            frmSorsor.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frmSorsor.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            frmSorsor.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            frmSorsor.cbTipo.Enabled = True

            frmSorsor.edAnno.Text = edAnnoDoc.Text
            ' An imposed series is written into the dialog and locked. Otherwise the current
            ' document's series is offered and can be changed.
            If strSoloSerie <> "?" Then
                frmSorsor.edSerie.Text = strSoloSerie
                frmSorsor.edSerie.Enabled = False
            Else
                frmSorsor.edSerie.Text = edSerieDoc.Text
            End If

            ' The source type is passed to the dialog as strTiporkOrig.
            frmSorsor.strTiporkOrig = cbTipoDoc.SelectedValue

            'leggo il settaggio x l'anno
            frmSorsor.edAnno.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "Recent", ".", "LastDocNewAnno", frmSorsor.edAnno.Text, " ", frmSorsor.edAnno.Text)

            ' ShowDialog blocks until the user confirms or cancels. bOk tells which one happened.
            frmSorsor.ShowDialog()

            RemoveHandler CType(oCleGsor, CLEORGSOR).RemoteEvent, AddressOf frmSorsor.GestisciEventiEntity

            ' On cancel nothing has been changed yet, so a plain exit is enough.
            If Not frmSorsor.bOk Then
                Exit Sub
            End If


            strTipoOrdine = frmSorsor.cbTipo.SelectedValue
            nAnnoOrdine = NTSCInt(frmSorsor.edAnno.Text)
            ' The series is upper-cased before it is compared and used.
            strSerieOrd = frmSorsor.edSerie.Text.ToUpper
            nNumOrdine = NTSCInt(frmSorsor.edNumero.Text)

            ' A zero year, an empty series or a zero number ends the command silently. NTSCInt of
            ' a non-numeric text is taken as 0 here.
            If nAnnoOrdine = 0 Then
                Exit Sub
            End If

            If strSerieOrd = "" Then
                Exit Sub
            End If

            If nNumOrdine = 0 Then
                Exit Sub
            End If

            ' If the target has exactly the same type, number, series and year as the open
            ' document, nothing is duplicated.
            If (strTipoOrdine = cbTipoDoc.SelectedValue And nNumOrdine = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_numdoc")) And _
                strSerieOrd = NTSCStr(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_serie")) And _
                nAnnoOrdine = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_anno"))) Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' When the target type differs, the form rules and the grid are set for the new type
            ' before DuplicaDoc fills the rows.
            If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString <> strTipoOrdine Then
                GctlTipoDoc = strTipoOrdine

                'setto i roules e i valori di default x i nuovi campi
                GctlSetRoules()
                GestisciGrigliaTCO()
            End If

            ' NTSGetDataAutocompletamentoTipork still receives the type selected in cbTipoDoc at
            ' this point.
            NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue

            ' The account and the value of edTipoBf typed in the dialog are converted with
            ' NTSCInt, so empty fields arrive as 0.
            If oCleGsor.DuplicaDoc(strTipoOrdine, nAnnoOrdine, strSerieOrd, nNumOrdine, _
                                     NTSCInt(frmSorsor.edConto.Text), NTSCInt(frmSorsor.edTipoBf.Text)) Then

                ' On success, the header key controls are switched to the new document's type,
                ' year, series and number.
                cbTipoDoc.SelectedValue = strTipoOrdine
                edAnnoDoc.Text = nAnnoOrdine.ToString
                edSerieDoc.Text = strSerieOrd
                edNumDoc.Text = nNumOrdine.ToString

                ' For type "Q", an unchecked ckEt_flevas is handed to GctlSetVisEnab and a checked
                ' one is only disabled. For all other types it is disabled.
                If cbTipoDoc.SelectedValue.ToString = "Q" Then
                    ' ci sono problemi di visibilita'
                    ' nel testata del prevendita, per evitare ambiguita'
                    ' si chiude il popup
                    If Not ckEt_flevas.Checked Then
                        GctlSetVisEnab(ckEt_flevas, False)
                    Else
                        ckEt_flevas.Enabled = False
                    End If
                Else
                    ckEt_flevas.Enabled = False
                End If

                ' The view goes back to the first row and first tab page. The copy is marked
                ' modifiable and the form enters state 1.
                grvRighe.NTSMoveFirstRowColunn()
                tsGsor.SelectedTabPageIndex = 0
                GctlSetVisEnab(tlbSalva, False)
                oCleGsor.bDocNonModificabile = False
                SetStato(1, False)

                ' attivo un mess x informare dell'avvenuta duplicazione
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602591253906250, _
                                        "Duplicazione documento terminata"))

                'Faccio il clear della combo con l'elenco dei documenti aperti
                dttOpens.Clear()

                ' Previous, next and delete are disabled after a copy.
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
                tlbCancella.Enabled = False

            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128602620241093750, _
                                        "Duplicazione documento non eseguita"))
                ' After a failed copy or an exception, Ripristina is called.
                Ripristina()
            End If

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Ripristina()
        Finally
            ' The dialog is disposed on every path, including early exits after it was created.
            If Not (frmSorsor Is Nothing) Then
                frmSorsor.Dispose()
            End If
            frmSorsor = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Public Overridable Sub tlbDatiContabiliSintetici_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiContabiliSintetici.ItemClick
        Dim oDp As New CLE__CLDP
        Dim oDcst As New CLE__DCST
        Try
            ' With no account in the header there is nothing to report, so the command stops.
            If NTSCInt(edEt_conto.Text) = 0 Then
                Exit Sub
            End If

            ' The current row is committed and totals are recalculated before any header value is
            ' read for the report.
            If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                Exit Sub
            End If
            CType(oCleGsor, CLEMGDOCU).CalcolaTotali()

            Dim nEscomp As Integer
            ' nEscomp is filled by EscompFromDate from the document date and then passed on below.
            oMenu.EscompFromDate(DittaCorrente, NTSCDate(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_datdoc")), nEscomp, Nothing)

            ' The parameter block turns on the fido, insoluti and payment-statistics options. It
            ' carries the body table dttEC and the amount shown in edEt_totdoc. It also carries
            ' the document keys, which are flagged as an opened document only when the document is
            ' not new.
            With oDcst
                .lConto = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_conto"))
                .nEscomp = nEscomp
                .strData = NTSCDate(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_datdoc")).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
                .dttMotrans = CType(oCleGsor, CLEMGDOCU).dttEC
                .dImpOdierno = NTSCDec(edEt_totdoc.Text)
                .bOpendoc = Not CType(oCleGsor, CLEMGDOCU).bNew
                .strTipork = CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString
                .nAnno = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_anno"))
                .strSerie = CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_serie").ToString
                .lNumdoc = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_numdoc"))
                .bBlocca = False
                .bVisForm = True
                .bVismess = False
            End With

            ' The filled block goes to FRMCGDCST through ctlPar1, with "BNORGSOR" as the calling
            ' program.
            oDp.ctlPar1 = oDcst
            oDp.Ditta = DittaCorrente
            oDp.strNomProg = "BNORGSOR"
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", oDp, "", True, True)

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#End Region

End Class
