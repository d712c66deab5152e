' Drives four toolbar commands of the document form, each of which prepares the form and the
' document entity oCleBoll before handing work to a modal form, a zoom or a child program.
' Duplication saves the header, asks for the new document's identifiers in FRMVESEBO, calls
' DuplicaDoc and then reconfigures the form for the clone, with proforma and weight handling
' around it. The other commands fill an empty body from a chosen electronic invoice or from zoom
' results, or open the summary accounting view for the saved document. Most commands need a valid
' header, an empty body or a prior RecordSalva before they do anything.
Imports SytaVan.CLN__STD
Imports SytaVan.Constants
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL
    '------------------------------------------------
    'Creazione documento

    'Ent

    Public Overridable Sub tlbNuovoDocDaPrec_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbNuovoDocDaPrec.ItemClick
        ' Collects the year, series, number, type and model chosen in the destination dialog,
        ' which are then passed to DuplicaDoc and copied into the header fields.
        Dim nTipoBf As Integer
        Dim nNumero As Integer = 0
        Dim nAnnoRand As Integer
        Dim bDocProf As Boolean = False
        Dim strSerieRand As String = ""
        Dim strTipoRand As String = ""
        Dim strModelloRand As String = ""
        Dim strTestStr As String = ""
        Dim dttTiporksdest As New DataTable
        Dim oFrmDest As FRMVESEBO = Nothing
        ' Captured before duplication because the type combo is later switched to the new type;
        ' this original type becomes the proforma reference.
        Dim strTipork As String = CLN__STD.NTSCStr(cbTipoDoc.SelectedValue)
        'dati documento proforma da duplicare:
        Dim nProForApy As Integer = CLN__STD.NTSCInt(edAnnoDoc.Text)
        ' Read now, while the fields still show the source document, because they are overwritten
        ' with the new identifiers once DuplicaDoc succeeds.
        Dim strProFSerie As String = edSerieDoc.Text
        Dim nProFNumero As Integer = CLN__STD.NTSCInt(edNumDoc.Text)
        ' Stay zero unless the entity has automatic weight calculation off and the source has a
        ' weight; only then are they restored at the end.
        Dim decProPesoNetto As Decimal = 0
        Dim decProPesoLordo As Decimal = 0

        Try

            With oCleBoll
                'Forzatura se no calcolo peso... devo ripristinare i pesi del doc originale
                If .strCalcPesi = "N" AndAlso (CLN__STD.NTSCDec(.dttET.Rows(0)("et_pesonetto")) <> 0 OrElse CLN__STD.NTSCDec(.dttET.Rows(0)("et_peso")) <> 0) Then
                    ' Stops the entity from recalculating weights during duplication, so the
                    ' stored source weights can be put back on the clone.
                    .bCalcolaPesoLordo = False
                    .bCalcolaPesoNetto = False
                    decProPesoNetto = CLN__STD.NTSCDec(.dttET.Rows(0)("et_pesonetto"))
                    decProPesoLordo = CLN__STD.NTSCDec(.dttET.Rows(0)("et_peso"))
                End If
            End With

            'Se documento non salvato, messaggio di info.
            If oCleBoll.bNew Then
                ' An unsaved document has no stored header to copy from, so the command stops
                ' here.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602555183593750, "Il comando può essere utilizzato solo su documenti già salvati"))
                Exit Sub
            End If

            If oCleBoll.bHasChangesET Then
                ' Pending header edits would be lost or mixed into the copy, so duplication is
                ' refused rather than saving them silently.
                oApp.MsgBoxErr(oApp.Tr(Me, 128602622670156250, "Il documento ha subito delle modifiche dopo la sua apertura. Duplicazione non possibile"))
                Exit Sub
            End If

            ' Header flag "S" marks a proforma document.
            bDocProf = CLN__STD.NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_proforma")) = "S"

            'Se sto gestendo una f.proforma da duplicare controllo che NON sia evasa:
            If oCleBoll.CheckEsist_DocumentoProformaGiaDuplicato(strTestStr) Then
                'ESCO
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132248577136278488, "Attenzione!" & vbCrLf & _
                                            "Il documento 'Proforma' che si vuole duplicare," & vbCrLf & _
                                            "risulta essere già evaso." & vbCrLf & _
                                            "Proseguire creando un nuovo documento:" & vbCrLf & _
                                            " . 'Proforma' NON evaso?")) _
                                            = DialogResult.No Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132248578439862090, "Operazione annullata."))
                    Exit Sub
                Else
                    ' Answering Yes here duplicates the proforma as a new, non-evaded proforma, so
                    ' later steps skip the evasion logic.
                    bDocProf = False
                    oCleBoll.bDuplicaEvadiProforma = False
                End If
            End If


            'Verifica se l'ordine è gia stato evaso
            If bDocProf AndAlso _
                    dsBoll.Tables("CORPO").Select("ec_oranno <> 0").Length > 0 AndAlso _
                    oCleBoll.CheckEsist_OrdineGiaEvaso(strTestStr) Then
                ' The check fills strTestStr with its message; an empty or blank text means
                ' nothing to show.
                If strTestStr.Trim <> "" Then
                    oApp.MsgBoxInfo(strTestStr)
                End If
            End If

            'se fattura proforma da evadere,
            If bDocProf AndAlso oCleBoll.nDuplicaProformaChiediEvasione = -1 Then
                'chiedo se la proforma dovrà essere evasa
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132221686575592601, "La fattura che si sta duplicando è di tipo 'Proforma'." & vbCrLf & _
                                                "Vuoi evadere questa fattura (Sì) o crearne una nuova proforma (No)?")) _
                                                = DialogResult.No Then
                    ' With the ask setting at -1 the user decides; answering No turns the copy
                    ' into a fresh proforma instead of evading this one.
                    oCleBoll.bDuplicaEvadiProforma = False
                End If
            End If

            ' Runs for ordinary documents and for proformas that are not being evaded.
            If Not bDocProf OrElse Not oCleBoll.bDuplicaEvadiProforma Then
                'controllo se nel doc esistono righe totalmente evase, e se sto evadendo un acconto
                If oCleBoll.dttEC.Select("ec_acanno = 0 AND ec_acnum = 0 AND ec_accodiva = 0").Length = 0 Then
                    ' No row has all three advance fields at zero, so nothing would remain once
                    ' advance-evading rows are dropped.
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132930343811834790, "Attenzione!" & vbCrLf & _
                                    "Il documento contiene solo righe che evadono acconti." & vbCrLf & _
                                    "Duplicazione non possibile."))
                    Exit Sub
                End If

                ' Rows whose three advance fields are all non-zero are the ones left out of the
                ' copy, so the user confirms before they are dropped.
                If oCleBoll.dttEC.Select("ec_acanno <> 0 AND ec_acnum <> 0 AND ec_accodiva <> 0").Length > 0 AndAlso _
                        oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132930344985840851, "Attenzione!" & vbCrLf & _
                                                    "Il documento che si vuole duplicare contiene righe che evadono acconti." & vbCrLf & _
                                                    "Tali righe non saranno riportate nel nuovo documento." & vbCrLf & _
                                                    "Proseguire?")) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' The Finally block restores the default cursor even when the save fails and the
            ' command exits.
            Cursor = Cursors.WaitCursor

            'forzo salvataggio testata per avere o_et_ se la ho modificata o meno
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            Cursor = Cursors.Default

            ' Re-read after the save. A proforma header gives True again even if the user chose a
            ' new proforma earlier, but bDuplicaEvadiProforma then stays False and blocks the
            ' evasion steps.
            bDocProf = CLN__STD.NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_proforma")) = "S"

            ' Marks the form as being in duplication until the Finally block clears it.
            bInDuplicazioneDoc = True

            'Se non si sta duplicando un documento Proforma
            If Not bDocProf AndAlso Not SegnalaEsistenzaArticoliBloccati() Then
                ' The blocked-article warning applies only to non-proforma documents; returning
                ' False aborts the command.
                Exit Sub
            End If

            'Carico il settaggio della ditta in oggetto
            strTestStr = oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "OPZIONI", _
                                              ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")

            ' The default "?" means no series is forced. An empty setting becomes a single space,
            ' which differs from "?" and is therefore forced as the series.
            If strTestStr = "" Then
                strTestStr = " "
            End If

            'Chiedo i nuovi estremi documento al quale duplicare
            oFrmDest = Me.NTSNewFormModal("FRMVESEBO")
            ' The dialog is created modally and initialised before its fields are filled.
            oFrmDest.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)

            ' While the dialog is open it handles the entity's RemoteEvent; the handler is
            ' detached right after ShowDialog, before the dialog is disposed.
            AddHandler oCleBoll.RemoteEvent, AddressOf oFrmDest.GestisciEventiEntity

            ' The dialog works on the same entity instance as this form.
            oFrmDest.oCleBoll = oCleBoll

            oFrmDest.Text = oApp.Tr(Me, 128776115422052000, "Estremi nuovo documento") 'FORZOOOOOOOOOO messaggio specifico

            ' Clone copies only the schema and ImportRow copies each row, so the dialog's combo
            ' gets its own list instead of this form's data source.
            dttTiporksdest = cbTipoDoc.DataSource.Clone
            For Each dtr As DataRow In cbTipoDoc.DataSource.Rows
                dttTiporksdest.ImportRow(dtr)
            Next

            oFrmDest.cbTipo.DataSource = dttTiporksdest
            oFrmDest.cbTipo.ValueMember = cbTipoDoc.ValueMember
            oFrmDest.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            oFrmDest.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            oFrmDest.cbTipo.Enabled = True

            oFrmDest.edAnno.Text = edAnnoDoc.Text
            If strTestStr <> "?" Then
                ' Locking the field keeps the user on the series required for this document type.
                oFrmDest.edSerie.Text = strTestStr 'Forzo la serie impostata come predefinita
                oFrmDest.edSerie.Enabled = False
            Else
                oFrmDest.edSerie.Text = edSerieDoc.Text 'Propabile serie del documento da duplicare
            End If

            'Imposto il tiporkvecchio
            oFrmDest.strTiporkOrig = cbTipoDoc.SelectedValue

            'recupero anno documento dal setting custom
            oFrmDest.edAnno.Text = oMenu.GetSettingBusDitt(Me.DittaCorrente, "BNVEBOLL", "Recent", ".", "LastDocNewAnno", _
                                                            oFrmDest.edAnno.Text, " ", oFrmDest.edAnno.Text)

            If oApp.oGvar.bModelliDoc Then
                oFrmDest.strModelloCodice = ceModd.edModello.Text
            End If

            oFrmDest.bInDuplica = True

            oFrmDest.ShowDialog()

            RemoveHandler oCleBoll.RemoteEvent, AddressOf oFrmDest.GestisciEventiEntity

            ' bOk false means the dialog was cancelled; the Finally block still cleans up.
            If Not oFrmDest.bOk Then Exit Sub

            If oApp.oGvar.bModelliDoc Then
                strModelloRand = oFrmDest.strModelloCodice
            End If

            strTipoRand = oFrmDest.cbTipo.SelectedValue
            nAnnoRand = CLN__STD.NTSCInt(oFrmDest.edAnno.Text)
            strSerieRand = oFrmDest.edSerie.Text.ToUpper
            nNumero = CLN__STD.NTSCInt(oFrmDest.edNumero.Text)
            nTipoBf = CLN__STD.NTSCInt(oFrmDest.edTipoBf.Text)

            ' Any zero year, empty series or zero number stops the command without a message.
            If nAnnoRand = 0 Then Exit Sub
            If strSerieRand = "" Then Exit Sub
            If nNumero = 0 Then Exit Sub

            'Controllo che non sto chiedendo di duplicare il documento originale!

            If strTipoRand = cbTipoDoc.SelectedValue AndAlso nNumero = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")) AndAlso _
               strSerieRand = CLN__STD.NTSCStr(oCleBoll.dttET.Rows(0)("et_serie")) AndAlso _
               nAnnoRand = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)("et_anno")) AndAlso _
                (Not oApp.oGvar.bModelliDoc OrElse (oApp.oGvar.bModelliDoc AndAlso strModelloRand = ceModd.strModelloCodice)) Then
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor
            ' SetStato(0, …) before the copy and SetStato(1, …) after it bracket the duplication.
            SetStato(0, False)

            'Se documenti misti sistemo i controlli e possibile azione
            If oCleBoll.dttET.Rows(0)("et_tipork").ToString <> strTipoRand Then 'tiporkvecchio
                ' When the destination type differs from the source type, the type-dependent
                ' rules, barcode input and grid settings are rebuilt for the new type.
                GctlTipoDoc = strTipoRand
                GctlSetRoules()
                GestisciBarcodeIn()
                GestisciGrigliaTCO()
            End If

            'imposto il tipork per l'autocompletamento
            NTSGetDataAutocompletamentoTipork = strTipoRand

            'Eseguo la duplicazione
            If oCleBoll.DuplicaDoc(strTipoRand, nAnnoRand, strSerieRand, nNumero, CLN__STD.NTSCInt(oFrmDest.edConto.Text), _
                                    nTipoBf, strModelloRand) Then
                ckEt_flfatt.Checked = False

                If oApp.oGvar.bModelliDoc Then
                    ceModd.strModelloCodice = strModelloRand
                End If

                cbTipoDoc.SelectedValue = strTipoRand
                edAnnoDoc.Text = CStr(nAnnoRand)
                edSerieDoc.Text = strSerieRand
                edNumDoc.Text = CStr(nNumero)

                'Se si è evaso un doc proforma
                If bDocProf AndAlso oCleBoll.nDuplicaProformaChiediEvasione = -1 AndAlso oCleBoll.bDuplicaEvadiProforma Then
                Else
                    ' When a proforma is being evaded under the ask setting, et_tipobf keeps what
                    ' DuplicaDoc wrote; otherwise the dialog's value is stored in the header.
                    dsBoll.Tables("TESTA").Rows(0)("et_tipobf") = CStr(nTipoBf)
                End If

                grvRighe.NTSMoveFirstRowColunn()
                tsBoll.SelectedTabPageIndex = 0

                If strTipoRand = "A" Then
                    ' For type "A" the proforma checkbox is hidden and disabled; for other types
                    ' it stays visible but locked.
                    GctlSetVisEnab(ckEt_proforma, False)
                Else
                    ckEt_proforma.Enabled = False
                End If

                'Controllo se deve resettare il tiposerie non comune
                If oFrmDest.strTiporkOrig <> strTipoRand Then
                    ' strTiporkOrig holds the source type, so the flag is cleared only when the
                    ' type changed.
                    ckEt_tsnocomun.Checked = False
                End If

                'NON E' UN DOCUMENTO NUOVO (CLONATO)
                GctlSetVisEnab(tlbSalva, False)

                'Forzo il documento per renderlo modificabile
                oCleBoll.bDocNonModificabile = False
                ' All three lock flags are cleared so the clone can be edited, whatever state the
                ' source had.
                oCleBoll.bNonModificabileperPicking = False
                oCleBoll.bNonModificabileperNesting = False

                SetStato(1, False)

                'Imposto i riferimenti al documento proforma
                If bDocProf AndAlso oCleBoll.bDuplicaEvadiProforma Then

                    ' Links the new document to the source proforma using the type, year, series
                    ' and number captured before the form switched to the clone.
                    cbEt_protipo.SelectedValue = strTipork
                    dsBoll.Tables("TESTA").Rows(0)("et_protipo") = strTipork
                    edEt_proanno.NTSTextDB = CLN__STD.NTSCStr(nProForApy)
                    edEt_proserie.NTSTextDB = strProFSerie
                    edEt_pronum.NTSTextDB = CLN__STD.NTSCStr(nProFNumero)
                    ckEt_proforma.Enabled = False 'spengo la checkbox.
                End If

                ckEt_proevasa.Checked = False

                oApp.MsgBoxInfo(oApp.Tr(Me, 128602591253906250, "Duplicazione documento terminata"), True)
                ' The list of opened documents and the previous, next and delete buttons belong to
                ' the source document, so they are cleared or hidden for the clone.
                dttOpens.Clear()
                tlbApriDocPrec.Visible = False
                tlbApriDocSucc.Visible = False
                tlbCancella.Visible = False

                'Sblocco casting scadenze
                oCleBoll.bModifCastScad = False

                If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                    ' Once body rows exist the checkbox is locked.
                    ckEt_scorpo.Enabled = False
                End If
                edet_datdoc.Focus()
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128602620241093750, "Duplicazione documento non eseguita"))
                'Provvedo a riposizionarmi sul documento originario
                Ripristina()
            End If

            'Se non c'è gestione automatica del calcolo dei pesi ripropongo quelli del documento originale
            If oCleBoll.strCalcPesi = "N" AndAlso (decProPesoNetto <> 0 OrElse decProPesoLordo <> 0) Then
                'per forzare l'aggiornaento della testata
                edEt_pesonetto.NTSTextDB = "0"
                ' Writing "0" first and then the saved value makes the header register a change
                ' even when the field already shows that value; for example, net weight 12.5
                ' becomes "0" and then "12.5".
                edEt_pesonetto.NTSTextDB = CLN__STD.NTSCStr(decProPesoNetto)
                edEt_peso.NTSTextDB = "0"
                edEt_peso.NTSTextDB = CLN__STD.NTSCStr(decProPesoLordo)
            End If

        Catch ex As Exception
            ' Errors go to GestErr and the form then returns to the source document.
            GestErr(ex, Me, "")
            Ripristina()
        Finally
            If oFrmDest IsNot Nothing Then
                oFrmDest.Dispose()
            End If
            oFrmDest = Nothing
            Cursor = Cursors.Default
            bInDuplicazioneDoc = False
            ' The Finally block always disposes the dialog, clears the duplication flag and resets
            ' both message counters, whatever path the command took.
            oCleBoll.nMsgControp = 0
            oCleBoll.nMsgMagaz = 0
        End Try
    End Sub

    Public Overridable Sub tlbNuovoDaFE_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbNuovoDaFE.ItemClick

        Dim oFrmList As FRMVENUFE = Nothing
        Dim strAlfPar As String = ""
        Dim nAnnoPar As Integer = 0
        Dim nNumPar As Integer = 0

        Try

            ' HideFrmAuto runs first, before any check.
            HideFrmAuto()

            'Test che i dati di testa siano validi
            If Not oCleBoll.OkTestata() Then Exit Sub

            'Controllo che il corpo del documento sia vuoto
            If oCleBoll.dttEC.Rows.Count > 0 Then
                ' The invoice import fills the body, so it only starts on an empty one.
                oApp.MsgBoxInfo(oApp.Tr(Me, 132162233034828972, "Sono già presenti delle righe nel corpo del documento, impossibile proseguire."))
                Exit Sub
            End If

            oFrmList = Me.NTSNewFormModal("FRMVENUFE")
            oFrmList.Init(oMenu, oCallParams, Me.DittaCorrente, Nothing)

            'interfaccio l'entity con la gestione fatture elettroniche
            oFrmList.InitEntity(oCleBoll)

            oFrmList.ShowDialog()

            ' Nothing was imported, so totals and header fields are left unchanged.
            If oFrmList.bAnnullato Then Exit Sub

            'Ricalcolo dei totali
            oCleBoll.CalcolaTotali()

            'aggiorno i dati della fattura elettronica
            If Not oCleBoll.Nufe_AggiornaFtElettr() Then
                ' An update failure is only reported; the header fields below are still set.
                oApp.MsgBoxErr(oApp.Tr(Me, 132163120198928709, "Si è verificato un errore nell'aggiornamento dei dati della fattura elettronica."))
            End If

            If Not oCleBoll.bDocEmesso Then
                ' For a document not yet issued, the partita date and year come from the selected
                ' invoice's document date.
                edEt_datpar.NTSTextDB = CLN__STD.NTSCDate(oCleBoll.dtrNufeFt("tm_datadoc")).ToShortDateString
                edEt_annpar.NTSTextDB = CLN__STD.NTSCDate(oCleBoll.dtrNufeFt("tm_datadoc")).Year.ToString

                'partita della fattura emessa
                If Not oCleBoll.Nufe_SpezzaAnnoSerieNumeroDoc(CLN__STD.NTSCStr(oCleBoll.dtrNufeFt("tm_numerodoc")),
                                                              strAlfPar, nNumPar, nAnnoPar, CLN__STD.NTSCInt(edEt_conto.Text)) Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 131813838686653942, "Non è stato possibile impostare in automatico, dalla fattura elettronica selezionata," & _
                                                                    " la partita della fattura in fase di creazione"))

                Else

                    If nAnnoPar <> 0 Then

                        ' A two-digit year is taken as 2000-based, so 24 becomes 2024.
                        If CLN__STD.NTSCStr(nAnnoPar).Length = 2 Then
                            nAnnoPar += 2000
                        End If

                        edEt_annpar.NTSTextDB = nAnnoPar.ToString

                    End If
                    edEt_alfpar.NTSTextDB = strAlfPar
                    ' A negative number leaves the field as it was; zero and positive values are
                    ' written.
                    If Not nNumPar < 0 Then
                        edEt_numpar.NTSTextDB = nNumPar.ToString
                    End If

                End If

            End If

            ' The invoice number is written to this field in every case, issued or not.
            edTm_numdocex.NTSTextDB = CLN__STD.NTSCStr(oCleBoll.dtrNufeFt("tm_numerodoc"))

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If oFrmList IsNot Nothing Then
                oFrmList.Dispose()
            End If
            oFrmList = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbNuovoDaFdin_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbNuovoDaFdin.ItemClick
        Dim pnParams As New CLE__CLDP

        Try

            ' These two document types are excluded, as the message states.
            If cbTipoDoc.SelectedValue = "W" OrElse _
                    cbTipoDoc.SelectedValue = ")" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131872736611412115, "Attenzione!" & vbCrLf & _
                                       "Funzione non disponibile su Note di Prelievo e Note di Arrivo."))
                Exit Sub

            End If

            If CLN__STD.NTSCInt(edEt_conto.Text) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131872730966939047, "Impostare prima il codice del cliente/fornitore"))
                Exit Sub
            End If

            ' Focus goes to the tab control so the user can correct the header that OkTestata
            ' rejected.
            If Not oCleBoll.OkTestata Then
                tsBoll.Focus()
                Exit Sub
            End If

            ' The header is saved before the body check and the zoom.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            If oCleBoll.dttEC.Rows.Count > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131872882816234535, "Per utilizzare questa funzione è necessario" &
                                       " che nel corpo del documento non siano presenti righe."))
                Exit Sub
            End If

            'Sql richiesto dalla form Fatture integrate scarico in continuita'
            pnParams.strDescr = oCleBoll.GetWhereHltmFdin()

            pnParams.nTipologia = 0
            pnParams.strTipo = ""

            ' The stock location comes from the entity's location settings.
            pnParams.nCodStab = oCleBoll.dtoGestStab.nCodStab

            ' The zoom returns its selection as a DataTable in oParam, or leaves it Nothing.
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, pnParams)


            ' A missing or empty selection ends the command without importing.
            If pnParams.oParam Is Nothing Then
                Exit Sub
            Else
                If CType(pnParams.oParam, DataTable).Rows.Count = 0 Then Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            ' On a failed import the command exits and the Finally block resets the cursor.
            If Not oCleBoll.ImportaCorpoFdin(CType(pnParams.oParam, DataTable)) Then Exit Sub

            Cursor = Cursors.Default

            ' Shows the rows tab and adds a new row after the imported ones.
            tsBoll.SelectedTabPageIndex = 1
            grvRighe.NTSNuovo("")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbDatiContabiliSintetici_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbDatiContabiliSintetici.ItemClick

        Dim oParams As New CLE__CLDP
        Dim ctlPar1 As New CLE__DCST
        Dim nEscomp As Integer

        Try
            ' With no account set there is nothing to show, so the command exits silently.
            If CLN__STD.NTSCInt(edEt_conto.Text) = 0 Then Exit Sub

            ' The document is saved, AggiornaDisimpegno runs and totals are recalculated, in that
            ' order, before the figures go to the view; any False stops the command.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            If Not oCleBoll.AggiornaDisimpegno Then Exit Sub

            'Ricliasolo castelletti iva
            If Not oCleBoll.CalcolaTotali() Then Exit Sub

            With ctlPar1
                ' The fiscal year comes from the document date and is written into nEscomp.
                oMenu.EscompFromDate(Me.DittaCorrente, CLN__STD.NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")), nEscomp, Nothing)

                .lConto = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)("et_conto"))
                .nEscomp = nEscomp
                .strData = CLN__STD.NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True

                'Movimenti del documento in corso
                .dttMmtrans = oCleBoll.dttEC

                ' The document total from the form is passed as the amount for the current
                ' document.
                .dImpOdierno = CLN__STD.NTSCDec(edEt_totdoc.Text)

                ' bOpendoc is True for a saved document, which identifies it by type, year, series
                ' and number below.
                .bOpendoc = Not oCleBoll.bNew
                .strTipork = oCleBoll.dttET.Rows(0)("et_tipork").ToString
                .nAnno = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)("et_anno"))
                .strSerie = oCleBoll.dttET.Rows(0)("et_serie").ToString
                .lNumdoc = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc"))

                ' bBlocca False with form and messages visible sets how the view is shown.
                .bBlocca = False
                .bVisForm = True
                .bVismess = True
            End With

            With oParams
                .ctlPar1 = ctlPar1
                .Ditta = Me.DittaCorrente
                .strNomProg = "BNVEBOLL"

                ' The parameter object carries the prepared data and the calling program name to
                ' the child program.
                oMenu.RunChild("SytaVan", "FRMCGDCST", "", Me.DittaCorrente, "", "BNCGDCST", oParams, "", True, True)
            End With

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
