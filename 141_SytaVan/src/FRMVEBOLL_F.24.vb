' Toolbar command handlers for the document form. Most first save the current document through
' oCleBoll.RecordSalva, passing the current row position of dcBollRighe, and stop if the save
' fails. They then either open another program through oMenu.RunChild or work on the document data
' held in dsBoll and oCleBoll. The three row-order buttons act as a group: each sets
' oCleBoll.nOrdrig and lifts the other two, and tlbRiordinarighe reads whichever is down to
' rebuild the CORPO table in that order. Duplication collects the new type, year, series and
' number in a modal FRMVESEBO dialog and hands them to oCleBoll.DuplicaDoc.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CFG
Imports System.ComponentModel

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL


#Region " Windows Form Designer generated code "

#End Region
    'Menu
    Public Overridable Sub tlbAggCorrFF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggCorrFF.ItemClick

        ' oParam carries the filter and settings into the zoom and brings the selected rows back
        ' in oParam.oParam.
        Dim oParam As New CLE__PATB

        Try

            ' Requires an empty CORPO table. With one or more rows it shows an error and returns
            ' before anything is saved.
            If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130628666260755831, "Per utilizzare questa funzionalità non devono essere presenti righe nel corpo."))
                Exit Sub
            End If

            ' A zero account stops the command here, before the header check and the save run.
            If edEt_conto.TextInt = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130628667279030573, "Prima indicare il conto."))
                Exit Sub
            End If

            ' When the header does not pass OkTestata, focus moves to the tab control and the
            ' document is not saved.
            If Not oCleBoll.OkTestata() Then
                tsBoll.Focus()
                Exit Sub
            End If

            ''''''''''''''''''
            'Salvataggio doc.
            ''''''''''''''''''
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False) Then Exit Sub
            ''''''''''''''''''''''''''''

            oParam.strDescr = oCleBoll.GetWhereHltmFatturaFigurativa
            oParam.nTipologia = 1
            oParam.strTipo = "C"

            'Zoom del Movimento di magazzino
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, oParam)

            ' No result object, or a DataTable with no rows, means nothing was picked. The handler
            ' then returns with the document already saved.
            If oParam.oParam Is Nothing Then Exit Sub
            If CType(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            ' The Finally block restores the default cursor, so the Exit Sub that follows and any
            ' exception both leave it reset.
            Me.Cursor = Cursors.WaitCursor

            'Creazione FF con righe dei corrispettivi
            If Not oCleBoll.ImportaCorrispettivoInFatFigurativa(CType(oParam.oParam, DataTable)) Then Exit Sub

            'Traferimento del documento
            grvRighe.NTSAllowInsert = False
            ' After a successful import, inserting rows, editing the grid and record deletion are
            ' switched off, and the entity is flagged with bInEvasioneDaFattFigurativa.
            grvRighe.Enabled = False
            tlbRecordCancella.Enabled = False
            oCleBoll.bInEvasioneDaFattFigurativa = True

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Public Overridable Sub tlbRegCassa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRegCassa.ItemClick
        Dim bNew As Boolean = False

        Try

            ' Read before FileRegcassa runs, so the check below uses the value from before that
            ' call.
            bNew = oCleBoll.bNew

            FileRegcassa(False)

            'BUG 14484: per cercare di risolvere il problema se ci sono errori di handle non dovrebbe utilizzare risorse inutili nello stack di memoria
            If bNew And CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                ' When the document was new and the save-and-new check item is ticked, a new
                ' document is started by calling the New handler directly with no event args.
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbStampaEtichetteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteRiga.ItemClick

        Try

            ApriEtichette(0)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbImpostaFileTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaFileTerm.ItemClick

        Dim oParam As CLE__CLDP = Nothing

        Try

            oParam = New CLE__CLDP

            oParam.Ditta = DittaCorrente
            ' strNomProg identifies the calling program to FRMMGTERM, together with the current
            ' company.
            oParam.strNomProg = "BSVEBOLL"

            oMenu.RunChild("SytaVan", "FRMMGTERM", "", DittaCorrente, "", "BNMGDOCU", oParam, "", True, True)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbNumerazioni_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNumerazioni.ItemClick

        Try

            oMenu.RunChild("BS__NUME", "CLS__NUME", oApp.Tr(Me, 128521252906680000, "Numerazioni"), DittaCorrente, "", "", Nothing, "", True, True)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbTabBolli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTabBolli.ItemClick

        Try

            oMenu.RunChild("BSVEBOTR", "CLSVEBOTR", oApp.Tr(Me, 128521252892016000, "Tabella bolli"), DittaCorrente, "", "", Nothing, "", True, True)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    Public Overridable Sub tlbRiordinarighe_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick

        Dim dttTemp As New DataTable
        Dim OrderMethods As String = ""

        Try

            ' Does nothing while the tab control tsBoll is hidden.
            If tsBoll.Visible = False Then Exit Sub

            ValidaLastControl()

            'Salvataggio doc.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False) Then Exit Sub

            grvRighe.DisableColumnSortFilter()

            ' The checks run in sequence, so a later button that is down overrides an earlier one.
            ' With none down, OrderMethods stays empty and the Select below adds no sort order.
            If tlbOrdinaRigheRiga.Down Then OrderMethods = "ec_riga"
            If tlbOrdinaRigheCodiceArticolo.Down Then OrderMethods = "ec_codart"
            If tlbOrdinaRigheDescrizione.Down Then OrderMethods = "ec_descr"

            Dim arDTemp() As DataRow

            ' The rows are copied before Clear empties the live table. ImportRow then puts each
            ' copied row back in the sorted order, keeping its values and row state.
            dttTemp = dsBoll.Tables("CORPO").Copy
            dsBoll.Tables("CORPO").Clear()
            arDTemp = dttTemp.Select("", OrderMethods)

            For i As Integer = 0 To arDTemp.Length - 1

                Dim dr As DataRow = arDTemp(i)

                dsBoll.Tables("CORPO").ImportRow(dr)

            Next i

            ' Marks the reimported rows as unchanged, so rebuilding the table does not leave them
            ' as pending edits after the save above.
            dsBoll.Tables("CORPO").AcceptChanges()

            grvRighe.NTSMoveFirstRowColunn()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Empties the temporary copy whether or not the rebuild succeeded.
            dttTemp.Clear()

        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick

        oMenu.ReportImposta(Me)

    End Sub

    Public Overridable Sub tlbOrdinaRigheRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheRiga.ItemClick

        ' The three order buttons map to nOrdrig values 0 (row), 1 (article code) and 2
        ' (description). Each click lifts the other two buttons.
        oCleBoll.nOrdrig = 0
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub

    Public Overridable Sub tlbOrdinaRigheCodiceArticolo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCodiceArticolo.ItemClick

        oCleBoll.nOrdrig = 1
        tlbOrdinaRigheRiga.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub

    Public Overridable Sub tlbOrdinaRigheDescrizione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheDescrizione.ItemClick

        oCleBoll.nOrdrig = 2
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheRiga.Down = False
    End Sub

    Public Overridable Sub tlbNuovoDocDaPrec_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovoDocDaPrec.ItemClick

        Dim nAnno As Integer = 0, nNumDoc As Integer = 0, strTiporkNew As String = "", strSerieNew As String = "", strTipoOption As String = ""
        Dim tb_tipork As New DataTable

        Dim oFrm As FRMVESEBO = Nothing

        Try

            ' Duplication needs a document that has already been saved and whose header has not
            ' changed since it was opened.
            If oCleBoll.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602555183593750, "Il comando può essere utilizzato solo su documenti già salvati"))
                Exit Sub
            End If

            If CType(oCleBoll, CLEMGDOCU).bHasChangesET Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128602622670156250, "Il documento ha subito delle modifiche dopo la sua apertura. Duplicazione non possibile"))
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ''''''''''''''''''
            'Salvataggio doc.
            ''''''''''''''''''
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False) Then Exit Sub

            Me.Cursor = Cursors.Default

            ' A "?" result means no fixed series is set for this document type. An empty result
            ' becomes a single space, which is not "?", so the dialog's series is then set to a
            ' blank and locked.
            strTipoOption = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strTipoOption = "" Then strTipoOption = " "

            ' The dialog receives the entity's RemoteEvent while it is shown, and the handler is
            ' removed right after ShowDialog returns.
            oFrm = CType(NTSNewFormModal("FRMVESEBO"), FRMVESEBO)

            oFrm.Init(oMenu, Nothing, DittaCorrente, Nothing)

            AddHandler oCleBoll.RemoteEvent, AddressOf oFrm.GestisciEventiEntity

            oFrm.oCleBoll = oCleBoll

            oFrm.Text = oApp.Tr(Me, 128776115422052000, "Estremi nuovo documento")
            ' Clone copies only the structure, and the rows are imported one by one. The dialog's
            ' combo therefore gets its own table rather than sharing cbTipoDoc's.
            tb_tipork = cbTipoDoc.DataSource.Clone

            For Each r As DataRow In cbTipoDoc.DataSource.Rows

                tb_tipork.ImportRow(r)

            Next

            oFrm.cbTipo.DataSource = tb_tipork
            oFrm.cbTipo.ValueMember = cbTipoDoc.ValueMember
            oFrm.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            oFrm.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            oFrm.cbTipo.Enabled = True
            oFrm.edAnno.Text = edAnnoDoc.Text

            If strTipoOption <> "?" Then
                oFrm.edSerie.Text = strTipoOption
                oFrm.edSerie.Enabled = False
            Else
                oFrm.edSerie.Text = edSerieDoc.Text
            End If

            'Salvo il tipo ork del documento da duplicare per confronti successivi
            oFrm.strTiporkOrig = cbTipoDoc.SelectedValue

            ' The year proposed in the dialog is replaced by the last year saved in the Recent
            ' setting, if there is one. Otherwise the current document's year is kept.
            oFrm.edAnno.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastDocNewAnno", oFrm.edAnno.Text, " ", oFrm.edAnno.Text)

            oFrm.ShowDialog()

            RemoveHandler oCleBoll.RemoteEvent, AddressOf oFrm.GestisciEventiEntity

            ' bOk is False when the dialog was closed without confirming.
            If Not oFrm.bOk Then Exit Sub

            strTiporkNew = oFrm.cbTipo.SelectedValue
            nAnno = NTSCInt(oFrm.edAnno.Text)
            strSerieNew = oFrm.edSerie.Text.ToUpper
            nNumDoc = NTSCInt(oFrm.edNumero.Text)

            ' A zero year, an empty series or a zero number ends the command silently. The same
            ' happens when all four values match the open document.
            If nAnno = 0 Then Exit Sub
            If strSerieNew = "" Then Exit Sub
            If nNumDoc = 0 Then Exit Sub

            'Non duplico il documento se si tratta dello stesso documento
            If strTiporkNew = cbTipoDoc.SelectedValue And nNumDoc = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_numdoc")) And strSerieNew = NTSCStr(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_serie")) And nAnno = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_anno")) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' SetStato(0) is applied before the duplication. It is followed by SetStato(1) on
            ' success or Ripristina on failure.
            SetStato(0, False)

            ' When the new type differs from the header's et_tipork, GctlTipoDoc is set and the
            ' rules are reapplied before DuplicaDoc runs.
            If CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString <> strTiporkNew Then
                GctlTipoDoc = strTiporkNew
                GctlSetRoules()
            End If

            ' Autocompletion data is keyed on the new type from this point on.
            NTSGetDataAutocompletamentoTipork = strTiporkNew

            If oCleBoll.DuplicaDoc(strTiporkNew, nAnno, strSerieNew, nNumDoc, 0, 0) Then

                cbTipoDoc.SelectedValue = strTiporkNew
                edAnnoDoc.Text = nAnno.ToString
                edSerieDoc.Text = strSerieNew
                edNumDoc.Text = nNumDoc.ToString

                'Evita disorientamento dell'utente in tabella
                grvRighe.NTSMoveFirstRowColunn()
                tsBoll.SelectedTabPageIndex = 0

                ' For type "A" the proforma check box goes through GctlSetVisEnab. For any other
                ' type it is only disabled.
                If strTiporkNew = "A" Then
                    GctlSetVisEnab(ckEt_proforma, False)
                Else
                    ckEt_proforma.Enabled = False
                End If

                'Abilitazione comando di salva nuovo
                GctlSetVisEnab(tlbSalva, False)

                'Annullamento flag doc non modificabile (per consentire la modifica del documento appena salvato)
                CType(oCleBoll, CLEMGDOCU).bDocNonModificabile = False
                'Le modifiche avvenute dopo l'apertura potrebbero comunque riguardare le modifiche della propr. docincorso, caricata nel bool bNonModificabileperPicking. Imposto anche questo a false
                CType(oCleBoll, CLEMGDOCU).bNonModificabileperPicking = False

                SetStato(1, False)

                oApp.MsgBoxInfo(oApp.Tr(Me, 128602591253906250, "Duplicazione documento terminata"))

                ' The list of opened documents is cleared, and previous/next navigation and
                ' deletion are disabled for the newly created document.
                dttOpens.Clear()
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
                tlbCancella.Enabled = False

            Else
                ' Ripristina
                oApp.MsgBoxErr(oApp.Tr(Me, 128602620241093750, "Duplicazione documento non eseguita"))
                ' Both failure paths, a False result here and an exception, call Ripristina.
                Ripristina()

            End If

        Catch ex As Exception

            Dim strErrMess As String

            strErrMess = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Ripristina()

        Finally

            ' The dialog is disposed on every path, including early exits after it was created.
            If Not oFrm Is Nothing Then oFrm.Dispose()

            oFrm = Nothing

            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Public Overridable Sub tlbDatiContabiliSintetici_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiContabiliSintetici.ItemClick

        Dim oParam As New CLE__CLDP, oPar As New CLE__DCST

        Try

            ' With no account the command does nothing. Otherwise the save, AggiornaDisimpegno and
            ' CalcolaTotali run in that order, and any of them returning False stops the command
            ' before the child form opens.
            If NTSCInt(edEt_conto.Text) = 0 Then Exit Sub

            'Prima di memorizzare il documento memorizzo l'impegno
            ''''''''''''''''''
            'Salvataggio doc.
            ''''''''''''''''''
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False) Then Exit Sub
            ''''''''''''''''''''''''''
            If Not oCleBoll.AggiornaDisimpegno Then Exit Sub

            'Aggiornamento dei valori delle gestione contabile
            '(es. dopo modifica dicontabili articolo)
            If Not CType(oCleBoll, CLEMGDOCU).CalcolaTotali() Then Exit Sub

            Dim nEscomp As Integer
            ' EscompFromDate fills nEscomp from the document date in header row 0.
            oMenu.EscompFromDate(DittaCorrente, NTSCDate(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_datdoc")), nEscomp, Nothing)

            ' All header values come from the first row of dttET. dttEC supplies the rows, and the
            ' current total comes from the edEt_totdoc field.
            With oPar
                .lConto = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_conto"))
                .nEscomp = nEscomp
                .strData = NTSCDate(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_datdoc")).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
                .dttMmtrans = CType(oCleBoll, CLEMGDOCU).dttEC
                .dImpOdierno = NTSCDec(edEt_totdoc.Text)
                ' bOpendoc is True for a document that already existed before this session.
                .bOpendoc = Not CType(oCleBoll, CLEMGDOCU).bNew
                .strTipork = CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString
                .nAnno = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_anno"))
                .strSerie = CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_serie").ToString
                .lNumdoc = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_numdoc"))
                .bBlocca = False
                .bVisForm = True
                .bVismess = True

            End With

            ' The filled CLE__DCST travels to FRMCGDCST inside ctlPar1 of the CLE__CLDP parameter.
            oParam.ctlPar1 = oPar

            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BNVEBOLL"

            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", oParam, "", True, True)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
End Class
