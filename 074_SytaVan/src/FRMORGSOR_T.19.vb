' Toolbar handlers for an order-type document form. Some of them open other programs through
' oMenu.RunChild, handing over context in a CLE__CLDP parameter object. Others work on the shared
' document data: the dsGsor TESTA/CORPO tables and the oCleGsor entity, cast to CLEMGDOCU to reach
' its document members. The four row-sort buttons keep exactly one of them pressed and set
' oCleGsor.nOrdrig, and tlbRiordinarighe reads the pressed button to reorder the rows. Most
' handlers catch exceptions and report them through GestError, so a failure shows an error instead
' of leaving the handler.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CLDP

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' Sends the key of the open document (type, series, year, number) from the first TESTA row to
    ''' the e-mail console. If TESTA has no row, Rows(0) throws and the error is reported through
    ''' GestError.
    ''' </summary>
    Public Sub tlbEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick
        Dim cldAPRI As New CLE__CLDP
        Try
            cldAPRI.strPar2 = NTSCStr(dsGsor.Tables("TESTA").Rows(0).Item("et_tipork"))
            cldAPRI.strPar3 = NTSCStr(dsGsor.Tables("TESTA").Rows(0).Item("et_serie"))
            cldAPRI.dPar1 = NTSCInt(dsGsor.Tables("TESTA").Rows(0).Item("et_anno"))
            cldAPRI.dPar2 = NTSCInt(dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc"))
            oMenu.RunChild("SytaVan", "FRMEMCMAI", oApp.Tr(Me, 129048283640958247, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", cldAPRI, "", False, False)
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The two save options exclude each other: checking this item unchecks and disables
    ''' tlbRiapriDopoSalva. Unchecking it does not simply re-enable that item; it passes the item to
    ''' GctlSetVisEnab instead.
    ''' </summary>
    Public Sub tlbSalvanuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvanuovo.ItemClick
        Try
            ' * Se checckato disattiva la riapertura doc dopo salva
            If DirectCast(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                DirectCast(tlbRiapriDopoSalva, DevExpress.XtraBars.BarCheckItem).Checked = False
                tlbRiapriDopoSalva.Enabled = False
            Else
                GctlSetVisEnab(tlbRiapriDopoSalva, False)
            End If
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' Company data must be reloaded first, because the document-type handler is then run
            ' again with a Nothing argument to rebuild the form for the new company.
            Call LeggiDatiDitta()
            Call cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbStampaEtichetteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteRiga.ItemClick
        Try
            Call ApriEtichette(0)
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbImpostaFileTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaFileTerm.ItemClick
        Dim cldAPRI As CLE__CLDP = Nothing
        Try
            cldAPRI = New CLE__CLDP
            cldAPRI.Ditta = DittaCorrente
            cldAPRI.strNomProg = "BSORGSOR"
            ' Opens the terminal file setup program and passes the calling program name BSORGSOR
            ' through the parameter object.
            oMenu.RunChild("SytaVan", "FRMMGTERM", "", DittaCorrente, "", "BNMGDOCU", cldAPRI, "", True, True)
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Sub tlbRicaricaGreg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicaricaGreg.ItemClick
        Dim StrErr As String
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Both registries are re-read only when LeggePevePeac returns True.
            If CType(oCleGsor, CLEMGDOCU).LeggePevePeac Then      ' * Personalizzazioni vend / acq
                oCleGsor.LeggiRegistro()   ' * Registro di business globale
                ' Overwrites the stored last document type with "." before the per-document
                ' registry is read again.
                oCleGsor.strLastTiporkRegistroDoc = "."
                ' The per-document registry is read only while tsGsor is visible, using the type
                ' currently selected in cbTipoDoc.
                If tsGsor.Visible Then
                    oCleGsor.LeggiRegistroDoc(cbTipoDoc.SelectedValue)       ' * Registro di business x documento
                End If
            End If
            ' This confirmation is shown whether or not LeggePevePeac returned True; the Finally
            ' block restores the cursor in every case.
            oApp.MsgBoxInfo(oApp.Tr(Me, 128521248721816000, "Configurazioni delle Personalizzazioni vendite\acquisti e Registro di Business ricaricate"))
        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub tlbPersVend_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersVend.ItemClick
        Dim StrErr As String
        Try
            ' This handler and the three after it differ only in the program, class and title
            ' given to RunChild. None of them passes a parameter object.
            oMenu.RunChild("BSVEPEVE", "CLSVEPEVE", oApp.Tr(Me, 128154847057714954, "Personalizzazione Vendite"), DittaCorrente, "", "", Nothing, "", True, True)
        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Sub tlbPersAcq_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersAcq.ItemClick
        Dim StrErr As String
        Try
            oMenu.RunChild("BSMGPEAC", "CLSMGPEAC", oApp.Tr(Me, 128521251321846000, "Personalizzazione Acquisti"), DittaCorrente, "", "", Nothing, "", True, True)
        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Sub tlbNumerazioni_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNumerazioni.ItemClick
        Dim StrErr As String
        Try
            oMenu.RunChild("BS__NUME", "CLS__NUME", oApp.Tr(Me, 128521252906680000, "Numerazioni"), DittaCorrente, "", "", Nothing, "", True, True)
        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Sub tlbTabBolli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTabBolli.ItemClick
        Dim StrErr As String
        Try
            oMenu.RunChild("BSVEBOTR", "CLSVEBOTR", oApp.Tr(Me, 128521252892016000, "Tabella bolli"), DittaCorrente, "", "", Nothing, "", True, True)
        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbRiordinarighe_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick
        Dim dtt As New DataTable
        Dim StrOrd As String = ""

        Try
            ' Nothing happens unless tsGsor is visible.
            If Not tsGsor.Visible Then Exit Sub
            ' Commits the value still being edited, then saves the current row. If the save fails
            ' the handler stops and the rows are left untouched.
            Call ValidaLastControl()
            If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub
            ' Column sorting and filtering in the grid are turned off so that the grid shows rows
            ' in the order they are re-imported below.
            grvRighe.DisableColumnSortFilter()
            ' Later checks overwrite earlier ones, so the last pressed button in this list wins.
            ' If no button is down, StrOrd stays "" and Select returns the rows in their current
            ' order.
            If CType(tlbOrdinaRigheRiga, DevExpress.XtraBars.BarBaseButtonItem).Down Then StrOrd = "ec_riga"
            If CType(tlbOrdinaRigheCodiceArticolo, DevExpress.XtraBars.BarBaseButtonItem).Down Then StrOrd = "ec_codart"
            If CType(tlbOrdinaRigheDescrizione, DevExpress.XtraBars.BarBaseButtonItem).Down Then StrOrd = "ec_descr"
            If CType(tlbOrdinaRigheCommessa, DevExpress.XtraBars.BarBaseButtonItem).Down Then StrOrd = "ec_commeca"

            ' Works on a copy so that CORPO can be emptied and refilled one row at a time in
            ' sorted order. For example, with ec_codart as the key, rows B, A, C come back as A,
            ' B, C.
            dtt = dsGsor.Tables("CORPO").Copy
            dsGsor.Tables("CORPO").Clear()
            For Each dtrW As DataRow In dtt.Select("", StrOrd)
                dsGsor.Tables("CORPO").ImportRow(dtrW)
            Next
            ' Every re-imported row is marked unchanged. Until the document is saved again, the
            ' new order exists only in memory.
            dsGsor.Tables("CORPO").AcceptChanges()
            grvRighe.NTSMoveFirstRowColunn()

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Only the temporary copy is cleared; CORPO keeps the reordered rows.
            dtt.Clear()
        End Try
    End Sub

    Public Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub
    ''' <summary>
    ''' Sort key 0 (row number). Each of these four handlers sets nOrdrig from 0 to 3 and releases
    ''' the other three buttons. That keeps at most one button Down, which is what tlbRiordinarighe
    ''' relies on. These handlers do not reorder anything themselves.
    ''' </summary>
    Public Sub tlbOrdinaRigheRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheRiga.ItemClick
        oCleGsor.nOrdrig = 0
        CType(tlbOrdinaRigheCodiceArticolo, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheCommessa, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheDescrizione, DevExpress.XtraBars.BarBaseButtonItem).Down = False
    End Sub
    Public Sub tlbOrdinaRigheCodiceArticolo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCodiceArticolo.ItemClick
        ' Sort key 1, matching ec_codart in the reorder handler.
        oCleGsor.nOrdrig = 1
        CType(tlbOrdinaRigheRiga, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheCommessa, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheDescrizione, DevExpress.XtraBars.BarBaseButtonItem).Down = False
    End Sub

    Public Sub tlbOrdinaRigheDescrizione_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheDescrizione.ItemClick
        ' Sort key 2, matching ec_descr in the reorder handler.
        oCleGsor.nOrdrig = 2
        CType(tlbOrdinaRigheCodiceArticolo, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheCommessa, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheRiga, DevExpress.XtraBars.BarBaseButtonItem).Down = False
    End Sub
    Public Sub tlbOrdinaRigheCommessa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCommessa.ItemClick
        ' Sort key 3, matching ec_commeca in the reorder handler.
        oCleGsor.nOrdrig = 3
        CType(tlbOrdinaRigheCodiceArticolo, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheRiga, DevExpress.XtraBars.BarBaseButtonItem).Down = False
        CType(tlbOrdinaRigheDescrizione, DevExpress.XtraBars.BarBaseButtonItem).Down = False
    End Sub
    Public Sub tlbNuovoOrdineDaPrec_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovoOrdineDaPrec.ItemClick
        Dim nNum As Integer = 0
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim strTipDOrdine As String = ""
        Dim strTipoTempDoc As String = ""
        Dim dtt1 As New DataTable
        Dim frm As FRMORSEOR = Nothing

        Try
            ' Duplication needs a document that is already saved and whose header has not changed
            ' since it was opened; otherwise the handler warns and stops.
            If CType(oCleGsor, CLEMGDOCU).bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602555183593750, "Il comando può essere utilizzato solo su documenti già salvati"))
                Exit Sub
            End If
            If CType(oCleGsor, CLEMGDOCU).bHasChangesET Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128602622670156250, "Il documento ha subito delle modifiche dopo la sua apertura. Duplicazione non possibile"))
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' Pending row edits are saved before the copy is made. If this exits early, the
            ' Finally block still restores the cursor.
            If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
            ' Reads a fixed series for the selected document type, with "?" as the default meaning
            ' no fixed series. An empty setting becomes a single space, so it is still treated as
            ' a fixed series and locks the series field to " ".
            strTipoTempDoc = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString(), "?")
            If strTipoTempDoc = "" Then
                strTipoTempDoc = " "
            End If

            ' The dialog shares this form's entity. Its RemoteEvent handler is attached only while
            ' the dialog is open and is removed right after ShowDialog returns.
            frm = NTSNewFormModal("FRMORSEOR")
            frm.Init(oMenu, Nothing, DittaCorrente, Nothing)
            AddHandler CType(oCleGsor, SytaVan.CLE__BASN).RemoteEvent, AddressOf frm.GestisciEventiEntity
            frm.oCleGsor = Me.oCleGsor
            frm.Text = oApp.Tr(Me, 128776135797240000, "Estremi nuovo documento")

            ' The dialog combo gets its own copy of the document-type rows rather than this form's
            ' DataSource.
            dtt1 = cbTipoDoc.DataSource.Clone
            For Each dtrW As DataRow In cbTipoDoc.DataSource.Rows
                dtt1.ImportRow(dtrW)
            Next

            frm.cbTipo.DataSource = dtt1
            frm.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frm.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            frm.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            frm.cbTipo.Enabled = True

            frm.edAnno.Text = edAnnoDoc.Text

            If strTipoTempDoc <> "?" Then
                frm.edSerie.Text = strTipoTempDoc
                frm.edSerie.Enabled = False
            Else
                frm.edSerie.Text = edSerieDoc.Text
            End If

            frm.strTiporkOrig = cbTipoDoc.SelectedValue
            ' * valuto se è attiva la usa ultimo anno e riempio il campo se necessario 
            frm.edAnno.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "Recent", ".", "LastDocNewAnno", frm.edAnno.Text, " ", frm.edAnno.Text)

            frm.ShowDialog()
            RemoveHandler CType(oCleGsor, SytaVan.CLE__BASN).RemoteEvent, AddressOf frm.GestisciEventiEntity
            ' Stops on cancel, and also when year or number converts to 0 or the series is empty.
            ' A fixed series of " " is not empty and passes this check.
            If Not frm.bOk Then Exit Sub
            strTipDOrdine = frm.cbTipo.SelectedValue
            nAnno = NTSCInt(frm.edAnno.Text)
            strSerie = frm.edSerie.Text.ToUpper
            nNum = NTSCInt(frm.edNumero.Text)
            If nAnno = 0 Then Exit Sub
            If strSerie = "" Then Exit Sub
            If nNum = 0 Then Exit Sub

            ' Choosing exactly the current document's type, number, series and year is a no-op.
            If strTipDOrdine = cbTipoDoc.SelectedValue And _
                nNum = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_numdoc")) And _
                strSerie = NTSCStr(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_serie")) And _
                nAnno = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_anno")) Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' If the target type differs, the form rules and the TCO grid are switched to the new
            ' type before the data is duplicated.
            If Not CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = strTipDOrdine Then
                GctlTipoDoc = strTipDOrdine
                GctlSetRoules()
                Call GestisciGrigliaTCO()
            End If

            NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue
            ' The account and transport document type entered in the dialog go to DuplicaDoc along
            ' with the new key. On success the key fields on the form are updated to the new
            ' document.
            If oCleGsor.DuplicaDoc(strTipDOrdine, nAnno, strSerie, nNum, NTSCInt(frm.edConto.Text), NTSCInt(frm.edTipoBf.Text)) Then
                cbTipoDoc.SelectedValue = strTipDOrdine
                edAnnoDoc.Text = nAnno.ToString
                edSerieDoc.Text = strSerie
                edNumDoc.Text = nNum.ToString

                ' For type "Q", ckEt_flevas is disabled when checked and handed to GctlSetVisEnab
                ' when unchecked. For every other type it is disabled.
                If cbTipoDoc.SelectedValue.ToString = "Q" Then
                    If Not ckEt_flevas.Checked Then
                        GctlSetVisEnab(ckEt_flevas, False)
                    Else
                        ckEt_flevas.Enabled = False
                    End If
                Else
                    ckEt_flevas.Enabled = False
                End If
                grvRighe.NTSMoveFirstRowColunn()
                tsGsor.SelectedTabPageIndex = 0
                ' The duplicate is left editable. The opened-documents list is cleared, and the
                ' previous, next and delete commands are disabled.
                GctlSetVisEnab(tlbSalva, False)
                CType(oCleGsor, CLEMGDOCU).bDocNonModificabile = False
                SetStato(1, False)
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602591253906250, "Duplicazione documento terminata"))
                dttOpens.Clear()
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
                tlbCancella.Enabled = False
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128602620241093750, "Duplicazione documento non eseguita"))
                ' On failure, whether DuplicaDoc returns False or an exception is raised,
                ' Ripristina is called on the form.
                Call Ripristina()
            End If
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Call Ripristina()
        Finally
            ' The modal dialog is disposed whichever path the handler took.
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
            frm = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Sub tlbDatiContabiliSintetici_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiContabiliSintetici.ItemClick
        Dim cldAPRI As New CLE__CLDP
        Dim ctlDatiContabiliSintetici As New CLE__DCST
        Try
            ' Needs an account on the header and a successful save of the pending row. Totals are
            ' recalculated before edEt_totdoc is read as today's amount.
            If CLN__STD.NTSCInt(edEt_conto.Text) = 0 Then Exit Sub
            If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub

            CType(oCleGsor, CLEMGDOCU).CalcolaTotali()

            Dim nEscomp As Integer
            ' The fiscal year is derived from the document date and comes back through nEscomp.
            ' The same date is also passed as a short date string.
            oMenu.EscompFromDate(DittaCorrente, CLN__STD.NTSCDate(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_datdoc")), nEscomp, Nothing)
            With ctlDatiContabiliSintetici
                .lConto = CLN__STD.NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_conto"))
                .nEscomp = nEscomp
                .strData = CLN__STD.NTSCDate(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_datdoc")).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
                .dttMotrans = CType(oCleGsor, CLEMGDOCU).dttEC
                .dImpOdierno = CLN__STD.NTSCDec(edEt_totdoc.Text)
                ' bOpendoc tells the summary whether the document already exists, so that it can
                ' be identified by type, year, series and number. The document's rows are passed
                ' as dttMotrans.
                .bOpendoc = Not CType(oCleGsor, CLEMGDOCU).bNew
                .strTipork = CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString
                .nAnno = CLN__STD.NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_anno"))
                .strSerie = CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_serie").ToString
                .lNumdoc = CLN__STD.NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_numdoc"))
                .bBlocca = False
                .bVisForm = True
                .bVismess = False
            End With
            cldAPRI.ctlPar1 = ctlDatiContabiliSintetici
            cldAPRI.Ditta = DittaCorrente
            cldAPRI.strNomProg = "BNORGSOR"
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", cldAPRI, "", True, True)
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
