' Toolbar handlers for the document form's "new document" and view menus. They duplicate a saved
' document under a new type, year, series and number, renumber or retype a still-unsaved document,
' open the customer's credit dashboard, show the size and colour breakdown, and open the private
' customer's personal data. Every handler reads the header from row 0 of `oCleBoll.dttET`, and
' most save through `oCleBoll.RecordSalva` before acting. The duplicate and renumber handlers
' share one pattern: they copy the type combo into a modal `FRMVESEBO` dialog, attach it to the
' entity's `RemoteEvent` only while the dialog is shown, and then read back the key the user
' entered.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL


#Region " Metodi per Buttons menu 'Nuovo' "

#Region "NtsInitNewDocFromPrecDoc"

    ''' <summary>
    ''' Duplication needs the source document to be stored and unchanged, because `DuplicaDoc`
    ''' copies from the entity after `RecordSalva` has run, and it turns the form into the new
    ''' document under the key entered in the dialog.
    ''' </summary>
    Public Overridable Sub tlbNuovoDocDaPrec_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovoDocDaPrec.ItemClick
        '------------------------------------------------------
        'Carica il nuovo documento copiando dati dal precedente
        '------------------------------------------------------
        Dim nAnno As Integer = 0, nNumero As Integer = 0
        ' `strSerieOrig` holds the "SoloSerie" option for the current document type, where "?"
        ' means no fixed series and any other value forces that series in the dialog.
        Dim strSerie As String = "", strTipo As String = "", strSerieOrig As String = ""
        Dim dttTipoDoc As New DataTable
        Dim frmChild As FRMVESEBO = Nothing
        Try
            Dim drOrig As DataRow = Nothing
            'Non deve essere nuovo doc
            If oCleBoll.bNew Then
                ' `bNew` means the header has not been stored yet, so there is no saved source to
                ' copy.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602555183593750, "Il comando può essere utilizzato solo su documenti già salvati"))
                Exit Sub
            End If
            'Non deve aver subito modifiche
            If oCleBoll.bHasChangesET Then
                ' `bHasChangesET` marks header edits made since the document was opened, and those
                ' would be saved into the source by the next step, so the command stops instead.
                oApp.MsgBoxErr(oApp.Tr(Me, 128602622670156250, "Il documento ha subito delle modifiche dopo la sua apertura. Duplicazione non possibile"))
                Exit Sub
            End If


            'Salva doc corrente
            Me.Cursor = Cursors.WaitCursor
            ' When the save fails the handler exits with the wait cursor still set, and the
            ' Finally block puts it back to Default.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, drOrig) Then
                Exit Sub
            End If
            Me.Cursor = Cursors.Default

            ' Leggo l'opzione del Menu per la'Serie
            strSerieOrig = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            ' An empty option becomes a single space so that it still differs from "?". For
            ' example, an empty setting puts " " into the dialog's series box and locks it, and
            ' that space survives `ToUpper` and the empty-series check below.
            If strSerieOrig = "" Then
                strSerieOrig = " "
            End If

            'Loop per fare inserire all'utente estremi del nuovo doc
            '(contenuto del nuovo doc verra' copiato dal doc corrente)
            frmChild = NTSNewFormModal("FRMVESEBO")
            ' The dialog is created with no parent or extra parameters, and it receives the entity
            ' directly on the next lines so it can handle the entity's remote events.
            frmChild.Init(oMenu, Nothing, DittaCorrente, Nothing)

            ' The handler is attached only around `ShowDialog` and removed right after it, so
            ' entity events reach the dialog only while it is open.
            AddHandler oCleBoll.RemoteEvent, AddressOf frmChild.GestisciEventiEntity
            frmChild.oCleBoll = oCleBoll

            'Carica la combo frmChild.cbTipo con gli stessi dati in cbTipoDoc
            frmChild.Text = oApp.Tr(Me, 128776115422052000, "Estremi nuovo documento")
            ' `Clone` copies only the table structure, and the loop imports each row, so the
            ' dialog combo is bound to its own table with the same entries and its selection does
            ' not move `cbTipoDoc`.
            dttTipoDoc = cbTipoDoc.DataSource.Clone
            For Each dr As DataRow In cbTipoDoc.DataSource.Rows
                dttTipoDoc.ImportRow(dr)
            Next
            frmChild.cbTipo.DataSource = dttTipoDoc
            frmChild.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frmChild.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            frmChild.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            ' Here the target type is always selectable, while the renumber handler restricts it.
            frmChild.cbTipo.Enabled = True

            'Visualizza gli estremi del doc corrente
            frmChild.edAnno.Text = edAnnoDoc.Text
            ' Controlla se deve usare una diversa serie
            If strSerieOrig <> "?" Then
                ' With a forced series the user cannot edit it, so the duplicate always lands in
                ' that series.
                frmChild.edSerie.Text = strSerieOrig
                frmChild.edSerie.Enabled = False
            Else
                frmChild.edSerie.Text = edSerieDoc.Text
            End If
            ' The dialog receives the source type so it can compare it with the chosen one.
            frmChild.strTiporkOrig = cbTipoDoc.SelectedValue
            'Assegna all'Anno l'ultimo utilizzato
            frmChild.edAnno.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastDocNewAnno", frmChild.edAnno.Text, " ", frmChild.edAnno.Text)
            frmChild.ShowDialog()
            RemoveHandler oCleBoll.RemoteEvent, AddressOf frmChild.GestisciEventiEntity
            ' `bOk` is false when the user cancels the dialog, and nothing has changed at that
            ' point except the save above.
            If Not frmChild.bOk Then
                Exit Sub
            End If
            strTipo = frmChild.cbTipo.SelectedValue
            nAnno = NTSCInt(frmChild.edAnno.Text)
            strSerie = frmChild.edSerie.Text.ToUpper
            nNumero = NTSCInt(frmChild.edNumero.Text)

            ' A zero year, a zero number or an empty series ends the command without a message.
            If nAnno = 0 OrElse strSerie = "" OrElse nNumero = 0 Then
                Exit Sub
            End If

            'Se tipo documento, anno, serie e numero come quelli corrente non fare nulla
            If strTipo = cbTipoDoc.SelectedValue And _
                    nNumero = NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")) And _
                    strSerie = NTSCStr(oCleBoll.dttET.Rows(0)("et_serie")) And _
                    nAnno = NTSCInt(oCleBoll.dttET.Rows(0)("et_anno")) Then
                ' With the same type, number, series and year as the current header the copy would
                ' collide with its source, so nothing is done. The plain `And` evaluates all four
                ' comparisons.
                Exit Sub
            End If

            'Crea il nuovo documento copiato dal corrente
            Me.Cursor = Cursors.WaitCursor

            'Prima di chiamare SetStato forzo che non sia in stato Modifica
            SetStato(0, False)

            '... se il tipo documento è diverso occorre settare le grandezze relative al nuovo Tipo Doc
            If oCleBoll.dttET.Rows(0)("et_tipork").ToString <> strTipo Then
                ' A different target type needs its own control rules and size/colour grid layout
                ' before `DuplicaDoc` loads the copy into the form.
                GctlTipoDoc = strTipo
                GctlSetRoules()
                GestisciGrigliaTCO()
            End If
            'Modifica la property NTSGetDataAutocompletamentoTipork dell'oggetto autocompletamento per poter
            'utilizzare il tipo doc corretto(se no utilizza quello del doc precedente)
            'che e' fondamentale per il recupero corretto sull'archivio corretto.
            NTSGetDataAutocompletamentoTipork = strTipo

            'Richiede al client di duplicare il documento
            If oCleBoll.DuplicaDoc(strTipo, nAnno, strSerie, nNumero, 0, 0) Then
                'Rimette sulla testata gli estremi del documento appena creato
                cbTipoDoc.SelectedValue = strTipo
                ' After a successful duplication the header boxes show the new key, because
                ' `DuplicaDoc` only receives the values.
                edAnnoDoc.Text = nAnno.ToString
                edSerieDoc.Text = strSerie
                edNumDoc.Text = nNumero.ToString

                'Prima colonna riga 0
                grvRighe.NTSMoveFirstRowColunn()
                ' Returns the view to the first tab, matching the move to the first row and column
                ' just above.
                tsBoll.SelectedTabPageIndex = 0

                'Gest.visibilita' controlli testata
                If strTipo = "A" Then
                    ' Only type "A" lets `GctlSetVisEnab` decide the proforma checkbox, and every
                    ' other type gets it disabled.
                    GctlSetVisEnab(ckEt_proforma, False)
                Else
                    ckEt_proforma.Enabled = False
                End If

                'Gest.visibilita' controlli login
                GctlSetVisEnab(tlbSalva, False)

                'Gest.visibilita' griglia righe
                oCleBoll.bDocNonModificabile = False
                ' Clears both read-only flags so the copy can be edited even if the source was
                ' locked.
                oCleBoll.bNonModificabileperPicking = False

                'Evita che il programma reimposti lo stato a 0 (Nuovo)
                SetStato(1, False)

                ' State 1 is set before this message, so the form treats the copy as an existing
                ' document rather than a new one.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602591253906250, "Duplicazione documento terminata"))

                'Cancella record di "tabella dei documenti aperti"
                dttOpens.Clear()

                'Abilita/disabilita toolbar
                tlbApriDocPrec.Enabled = False
                ' The previous/next navigation and delete buttons stay off for the duplicate, and
                ' the open-documents table has just been cleared.
                tlbApriDocSucc.Enabled = False
                tlbCancella.Enabled = False
            Else
                ' When `DuplicaDoc` returns False, `Ripristina` is called to restore the form
                ' after the earlier `SetStato(0)` and any change of type rules.
                oApp.MsgBoxErr(oApp.Tr(Me, 128602620241093750, "Duplicazione documento non eseguita"))
                Call Ripristina()
            End If
        Catch ex As Exception
            ' Any exception is logged by `GestError` and then handled with the same `Ripristina`
            ' restore as a failed duplication.
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Call Ripristina()
        Finally
            ' Finally disposes the dialog and resets the cursor on every path, early exits
            ' included.
            If Not frmChild Is Nothing Then frmChild.Dispose()
            frmChild = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region
#End Region
#Region "NtsInitNewDocDatiCont - Visualizzazione cruscotto tasso di copertura"

    ''' <summary>
    ''' Opens the credit and coverage dashboard program for the document's account, after saving and
    ''' recomputing the document so the figures passed include its current amount.
    ''' </summary>
    Public Overridable Sub tlbDatiContabiliSintetici_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiContabiliSintetici.ItemClick
        ' `nEscomp` is filled by `EscompFromDate` with the accounting year that contains the
        ' document date.
        Dim nEscomp As Integer
        Dim ocldp As New CLE__CLDP
        Dim ocls As New CLE__DCST
        Try
            'Esci se non c'è il cliente assegnato
            If NTSCInt(edEt_conto.Text) = 0 Then Exit Sub
            'Salvataggio
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            ' The order matters: save first, then `AggiornaDisimpegno`, then `CalcolaTotali`, and
            ' a False from any of them stops the command before the dashboard opens.
            If Not oCleBoll.AggiornaDisimpegno Then Exit Sub
            If Not oCleBoll.CalcolaTotali Then Exit Sub
            'Recupera l'Anno Comp. Escomp per la data del documento
            oMenu.EscompFromDate(DittaCorrente, NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")), nEscomp, Nothing)

            ' `ocls` carries every parameter the dashboard reads, including the account, year,
            ' date, the check flags and the document key.
            With ocls
                'CONTO
                .lConto = NTSCInt(oCleBoll.dttET.Rows(0)("et_conto"))
                ' Esercizio 
                .nEscomp = nEscomp
                'DATA
                .strData = NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")).ToShortDateString
                ' Controlla Fido
                .bControllaFido = True
                ' Controlla Insoluti
                .bControllaInsoluti = True
                ' Calcola statistiche pagamenti
                .bStatPagamenti = True
                ' Modifica transitoria
                .dttMmtrans = oCleBoll.dttEC
                ' Importo Odierno
                .dImpOdierno = NTSCDec(edEt_totdoc.Text)
                ' `bOpendoc` is True for a document that was already stored, and `strTipork`,
                ' `nAnno`, `strSerie` and `lNumdoc` identify it.
                .bOpendoc = Not oCleBoll.bNew
                .strTipork = oCleBoll.dttET.Rows(0)("et_tipork").ToString
                .nAnno = NTSCInt(oCleBoll.dttET.Rows(0)("et_anno"))
                .strSerie = oCleBoll.dttET.Rows(0)("et_serie").ToString
                .lNumdoc = NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc"))
                ' The dashboard is opened in display mode with messages shown, and `bBlocca` is
                ' set to False.
                .bBlocca = False
                .bVisForm = True
                .bVismess = True
            End With

            ' `ctlPar1` is how the parameter object reaches the child program, and `strNomProg`
            ' names the caller as "BNVEBOLL".
            ocldp.ctlPar1 = ocls
            ocldp.Ditta = DittaCorrente
            ocldp.strNomProg = "BNVEBOLL"
            'Lancia il programma
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", ocldp, "", True, True)

        Catch ex As System.Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub


#End Region

#Region "Modifica numero documento"
    ''' <summary>
    ''' Changes the type, year, series or number of a document that has not been stored yet, through
    ''' `oCleBoll.CambiaNumdoc`. This is the reverse of the duplicate precondition.
    ''' </summary>
    Public Overridable Sub tlbModifNumDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbModifNumDoc.ItemClick
        Dim nAnno As Integer = 0, nNumero As Integer = 0
        Dim strSerie As String = "", strTipo As String = "", strSerieOrig As String = ""
        Dim dttTipoDoc As New DataTable
        Dim frmChild As FRMVESEBO = Nothing
        Dim strTiporkNew As String = ""
        ' `nLegNuma` receives the value `LegNuma` returns for the new numbering family, series and
        ' year.
        Dim nLegNuma As Integer
        Try
            'Non deve essere documento nuovo
            If Not oCleBoll.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534121291752000, "Numero documento modificabile solo sui nuovi documenti"))
                Exit Sub
            End If
            'Salva doc corrente
            Me.Cursor = Cursors.WaitCursor
            ' The document is saved first, and a failed save ends the command.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            Me.Cursor = Cursors.Default

            ' Leggo l'opzione del Menu per la'Serie
            strSerieOrig = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSerieOrig = "" Then
                strSerieOrig = " "
            End If

            'Loop per fare inserire all'utente estremi del nuovo doc
            '(contenuto del nuovo doc verra' copiato dal doc corrente)
            frmChild = NTSNewFormModal("FRMVESEBO")
            ' The same dialog is used as in duplication, with the same series option and the same
            ' copy of the type combo.
            frmChild.Init(oMenu, Nothing, DittaCorrente, Nothing)

            AddHandler oCleBoll.RemoteEvent, AddressOf frmChild.GestisciEventiEntity
            frmChild.oCleBoll = oCleBoll

            'Carica la combo frmChild.cbTipo con gli stessi dati in cbTipoDoc
            frmChild.Text = oApp.Tr(Me, 128776115436716000, "Cambia tipo/numero documento")
            dttTipoDoc = cbTipoDoc.DataSource.Clone
            For Each dr As DataRow In cbTipoDoc.DataSource.Rows
                dttTipoDoc.ImportRow(dr)
            Next

            frmChild.cbTipo.DataSource = dttTipoDoc
            frmChild.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frmChild.cbTipo.DisplayMember = cbTipoDoc.DisplayMember

            frmChild.cbTipo.SelectedValue = cbTipoDoc.SelectedValue

            'Visualizza gli estremi del doc corrente
            frmChild.edAnno.Text = edAnnoDoc.Text
            ' Controlla se deve usare una diversa serie
            If strSerieOrig <> "?" Then
                frmChild.edSerie.Text = strSerieOrig
                frmChild.edSerie.Enabled = False
            Else
                frmChild.edSerie.Text = edSerieDoc.Text
            End If

            'abilita combo tipo solo per quei tipi di documento
            'che prevedono anche il cambio di tipo(le altre opzioni già previste)
            If cbTipoDoc.SelectedValue <> "B" AndAlso cbTipoDoc.SelectedValue <> "A" AndAlso _
                cbTipoDoc.SelectedValue <> "C" AndAlso cbTipoDoc.SelectedValue <> "F" AndAlso _
                cbTipoDoc.SelectedValue <> "S" Then
                ' The type can be changed only when the current type is "B", "A", "C", "F" or "S",
                ' and for any other type the dialog allows only year, series and number.
                frmChild.cbTipo.Enabled = False
            End If

            frmChild.ShowDialog()
            RemoveHandler oCleBoll.RemoteEvent, AddressOf frmChild.GestisciEventiEntity
            If Not frmChild.bOk Then
                Exit Sub
            End If
            nAnno = NTSCInt(frmChild.edAnno.Text)
            strSerie = frmChild.edSerie.Text.ToUpper
            nNumero = NTSCInt(frmChild.edNumero.Text)
            strTipo = frmChild.cbTipo.SelectedValue

            ' An empty selected type stops the command silently.
            If strTipo = "" Then
                Exit Sub
            End If

            If nAnno = 0 OrElse strSerie = "" OrElse nNumero = 0 Then
                Exit Sub
            End If

            ' The type rules are checked again after the dialog. A type outside the group must
            ' keep its type, and a type inside the group may move only to another group member;
            ' for example, "B" to "C" is allowed but "B" to "N" gets the error below.
            If cbTipoDoc.SelectedValue <> "B" AndAlso cbTipoDoc.SelectedValue <> "A" AndAlso _
                cbTipoDoc.SelectedValue <> "C" AndAlso cbTipoDoc.SelectedValue <> "F" AndAlso _
                cbTipoDoc.SelectedValue <> "S" Then

                If strTipo <> cbTipoDoc.SelectedValue Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128660293527343750, "Per questo documento è possibile solo modificare anno/serie/numero, ma non il tipo."))
                    Exit Sub
                End If
            Else
                If strTipo <> "B" AndAlso strTipo <> "A" AndAlso strTipo <> "C" AndAlso strTipo <> "F" AndAlso strTipo <> "S" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128660293967968750, "Il tipo di documento di destinazione deve essere uno dei seguenti: 'DDT emesso', 'Fattura immed. emessa', 'Corrispettivo', 'Ricevuta fiscale' o 'Fatt. ricevuta fiscale'."))
                    Exit Sub
                End If
            End If

            'Se tipo documento, anno, serie e numero non indicati non fare nulla
            If strTipo = "" And nNumero = 0 And strSerie = "" And nAnno = 0 Then
                Exit Sub
            End If
            'Se tipo documento, anno, serie e numero come quelli corrente non fare nulla
            If strTipo = cbTipoDoc.SelectedValue And _
                    nNumero = NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")) And _
                    strSerie = NTSCStr(oCleBoll.dttET.Rows(0)("et_serie")) And _
                    nAnno = NTSCInt(oCleBoll.dttET.Rows(0)("et_anno")) Then
                Exit Sub
            End If


            ' `CambiaNumdoc` works on `dsBoll`, and when it returns False the header boxes and
            ' type rules are left as they were.
            If Not oCleBoll.CambiaNumdoc(dsBoll, strTipo, nNumero, strSerie, nAnno, True, String.Empty) Then
                Exit Sub
            End If


            'Modifica tipo
            If strTipo <> "" AndAlso strTipo <> cbTipoDoc.SelectedValue Then
                ' A type change also reloads the control rules and the size/colour grid for the
                ' new type.
                cbTipoDoc.SelectedValue = strTipo
                GctlTipoDoc = strTipo
                GctlSetRoules()
                GestisciGrigliaTCO()
            End If

            edAnnoDoc.Text = nAnno.ToString
            edSerieDoc.Text = strSerie
            edNumDoc.Text = nNumero.ToString

            strTiporkNew = cbTipoDoc.SelectedValue
            ' Maps the document type to the numbering family used by `LegNuma`; for example, "D",
            ' "E", "N" and "£" count as "A", "K", "J" and "(" count as "L", and "I" counts as "F".
            ' A type not listed keeps its own value.
            Select Case strTiporkNew
                Case "A", "D", "E", "N", "£"
                    strTiporkNew = "A"
                Case "B"
                    strTiporkNew = "B"
                Case "C"
                    strTiporkNew = "C"
                Case "M"
                    strTiporkNew = "M"
                Case "Z"
                    strTiporkNew = "Z"
                Case "L", "K", "J", "("
                    strTiporkNew = "L"
                Case "W"
                    strTiporkNew = "W"
                Case "T"
                    strTiporkNew = "T"
                Case "U"
                    strTiporkNew = "U"
                Case "F", "I"
                    strTiporkNew = "F"
                Case "S"
                    strTiporkNew = "S"
            End Select

            ' The family is combined with the series and year now shown in the header.
            nLegNuma = oCleBoll.LegNuma(strTiporkNew, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text))

            ' `bProgrCambiato` is True when the chosen number differs from the `LegNuma` result;
            ' for example, a result of 15 with the user choosing 20 sets it to True.
            If nNumero <> nLegNuma Then
                oCleBoll.bProgrCambiato = True
            Else
                oCleBoll.bProgrCambiato = False
            End If

            'Gest.visibilita' controlli testata
            If cbTipoDoc.SelectedValue = "B" Then
                ' The `ckXx_przbol` checkbox applies only to type "B", and for every other type it
                ' is disabled and unchecked.
                GctlSetVisEnab(ckXx_przbol, False)
            Else
                ckXx_przbol.Enabled = False
                ckXx_przbol.Checked = False
            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmChild Is Nothing Then frmChild.Dispose()
            frmChild = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region
#Region "Bottone visualizza distr. tg e col."
    ''' <summary>
    ''' Opens the size/colour distribution in read-only display mode, but only when at least one row
    ''' of the document has a size code.
    ''' </summary>
    Public Overridable Sub tlbVisDettTCO_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDettTCO.ItemClick
        Dim frmChild As FRMVEDQTA = Nothing
        Try
            edEt_conto.Focus()
            'Controlla se nella griglia sono presenti articoli con codice taglia
            If oCleBoll.dttEC.Select("xxo_codtagl <> 0").Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128619912560937500, "Nella griglia non sono presenti articoli di tipo 'Taglia e colore'"))
                Exit Sub
            End If

            'Form per la visualizzazione della distinta Taglia e colore
            frmChild = NTSNewFormModal("FRMVEDQTA")
            frmChild.Init(oMenu, Nothing, DittaCorrente, Nothing)
            ' The dialog gets the same entity and the document dataset, and `bVisDoc = True` puts
            ' it into document display mode.
            frmChild.InitEntity(oCleBoll, Nothing)
            frmChild.dsBoll = dsBoll
            frmChild.bVisDoc = True
            frmChild.ShowDialog()
            frmChild.Dispose()
            frmChild = Nothing

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region
#Region "Bottone visualizza dati pers."
    ''' <summary>
    ''' Opens the personal-data entry for the configured private-customer account, and only when the
    ''' header account is that account.
    ''' </summary>
    Public Overridable Sub tlbDatiPrivato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiPrivato.ItemClick

        Try
            ' The checks run in order: focus in the account field first, then a missing private
            ' account in the settings, then an empty account.
            If edEt_conto.Focused Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128662047324843750, "Per utilizzare qusta funzione non bisogna essere all'interno del campo 'Conto cliente/fornitore'"))
                Exit Sub
            ElseIf oCleBoll.lConclpriv = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662009813593750, "Nella 'Personalizzazioni vendite' non è impostato il codice conto cliente privato."))
                Exit Sub
            ElseIf NTSCInt(edEt_conto.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662010194687500, "Indicare il codice cliente privato prima di inserire i dati anagrafici."))
                Exit Sub
            End If
            ' For example, with `lConclpriv` set to 900 the form opens only when the account box
            ' holds 900, and any other account gets the message that names the configured code.
            If NTSCInt(edEt_conto.Text) = oCleBoll.lConclpriv Then
                ApriAnagraficaPrivata(True)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128662010504375000, "I dati anagrafici del cliente privato sono inseribili solo quando è utilizzato il conto cliente privato '|" & oCleBoll.lConclpriv & "|' indicato nella 'Personalizzazione vendite'."))
            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

#Region " Attributi POPUP CONTROLLI "


#End Region
End Class
