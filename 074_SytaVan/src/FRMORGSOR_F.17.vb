' Toolbar handlers for an order-style document form that work on the header row
' oCleGsor.dttET.Rows(0) and on the focused row of grvRighe. Most of them first check or save the
' document state (bNew, bHasChangesET, RecordSalva) and then hand parameters to a child form
' through oMenu.RunChild, either in a CLE__CLDP object or as a positional semicolon string.
' Results come back in that same parameter object after the modal child closes. Every handler
' sends exceptions to GestError, and duplication also calls Ripristina when it fails.
Imports SytaVan.CLN__STR
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region "Eventi su Toolbar"

    ''' <summary>
    ''' Duplicates the current saved and unmodified document into a new one. The user enters the new
    ''' type, year, series and number in a modal FRMORSEOR dialog. On success the form's key fields
    ''' point at the new document and the save, navigation and delete buttons are disabled. The
    ''' guards run in this order: new documents are rejected, a changed header is rejected, and then
    ''' pending rows must save.
    ''' </summary>
    Public Overridable Sub tlbNuovoOrdineDaPrec_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovoOrdineDaPrec.ItemClick
        Dim nNumdoc As Integer = 0
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim strTipo As String = ""
        Dim strTipoOpz As String = ""

        Dim dttD As New DataTable
        Dim frmDuplica As FRMORSEOR = Nothing

        Try
            If oCleGsor.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602555183593750, "Il comando può essere utilizzato solo su documenti già salvati"))
                Exit Sub
            End If
            If oCleGsor.bHasChangesET Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128602622670156250, "Il documento ha subito delle modifiche dopo la sua apertura. Duplicazione non possibile"))
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            ' Saves the row at dcGsorRighe.Position. If the save fails the handler leaves, and the
            ' Finally block still restores the default cursor.
            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False) Then Exit Sub
            Cursor = Cursors.Default

            ' The sixth argument "?" is the default, so "?" means no forced series for this
            ' document type. Any other value is written into the series field and locks it. An
            ' empty setting becomes a single space, which is not "?", so it also locks the series
            ' field to a blank.
            strTipoOpz = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strTipoOpz = "" Then strTipoOpz = " "


            frmDuplica = NTSNewFormModal("FRMORSEOR")
            frmDuplica.Init(oMenu, Nothing, DittaCorrente)
            ' Removing before adding leaves exactly one subscription of the dialog to RemoteEvent.
            ' It is detached again right after ShowDialog so the dialog, disposed in Finally,
            ' stops receiving entity events.
            RemoveHandler oCleGsor.RemoteEvent, AddressOf frmDuplica.GestisciEventiEntity
            AddHandler oCleGsor.RemoteEvent, AddressOf frmDuplica.GestisciEventiEntity
            frmDuplica.oCleGsor = oCleGsor
            frmDuplica.Text = oApp.Tr(Me, 128776135797240000, "Estremi nuovo documento")
            ' Clone copies only the schema, and the rows are imported one by one. The dialog's
            ' combo therefore binds to its own table, and its selection cannot move cbTipoDoc.
            dttD = cbTipoDoc.DataSource.Clone
            For Each drw As DataRow In cbTipoDoc.DataSource.Rows
                dttD.ImportRow(drw)
            Next
            frmDuplica.cbTipo.DataSource = dttD
            frmDuplica.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frmDuplica.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            frmDuplica.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            frmDuplica.cbTipo.Enabled = True
            frmDuplica.edAnno.Text = edAnnoDoc.Text
            If strTipoOpz <> "?" Then
                frmDuplica.edSerie.Text = strTipoOpz
                frmDuplica.edSerie.Enabled = False
            Else
                frmDuplica.edSerie.Text = edSerieDoc.Text
            End If
            frmDuplica.strTiporkOrig = cbTipoDoc.SelectedValue
            ' The year last used for a new document overrides the year just copied from edAnnoDoc.
            ' The copied year is passed as the fallback, so it stays when nothing is stored.
            frmDuplica.edAnno.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "Recent", ".", "LastDocNewAnno", frmDuplica.edAnno.Text, " ", frmDuplica.edAnno.Text)
            frmDuplica.ShowDialog()
            RemoveHandler oCleGsor.RemoteEvent, AddressOf frmDuplica.GestisciEventiEntity
            If Not frmDuplica.bOk Then Exit Sub

            strTipo = frmDuplica.cbTipo.SelectedValue
            nAnno = NTSCInt(frmDuplica.edAnno.Text)
            strSerie = frmDuplica.edSerie.Text.ToUpper
            nNumdoc = NTSCInt(frmDuplica.edNumero.Text)
            ' A blank or non-numeric year or number (0 after NTSCInt) or an empty series cancels
            ' silently.
            If nAnno = 0 Then Exit Sub
            If strSerie = "" Then Exit Sub
            If nNumdoc = 0 Then Exit Sub
            ' Duplicating onto the very same keys is skipped. For example, with the same type and
            ' year, entering series A and number 15 while the header holds A and 15 exits without
            ' action. And evaluates all four comparisons.
            If (
                strTipo = cbTipoDoc.SelectedValue) And _
                (nNumdoc = NTSCInt(oCleGsor.dttET.Rows(0)("et_numdoc"))) And _
                (strSerie = NTSCStr(oCleGsor.dttET.Rows(0)("et_serie"))) And _
                (nAnno = NTSCInt(oCleGsor.dttET.Rows(0)("et_anno"))) Then
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor
            ' When the target type differs from the header's type, the type-dependent control
            ' rules are applied for the new type before DuplicaDoc runs.
            If Not oCleGsor.dttET.Rows(0)("et_tipork").ToString = strTipo Then
                GctlTipoDoc = strTipo
                GctlSetRoules()
            End If

            ' This still holds the original type, because cbTipoDoc is switched to strTipo only
            ' after a successful duplication.
            NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue

            ' Account and BF type come from the dialog's text boxes, so a blank field is passed as
            ' 0.
            If oCleGsor.DuplicaDoc(strTipo, nAnno, strSerie, nNumdoc, NTSCInt(frmDuplica.edConto.Text), NTSCInt(frmDuplica.edTipoBf.Text)) Then
                cbTipoDoc.SelectedValue = strTipo
                edAnnoDoc.Text = nAnno.ToString
                edSerieDoc.Text = strSerie
                edNumDoc.Text = nNumdoc.ToString
                ' For type "Q" the ckEt_flevas box is hidden when unchecked and only disabled when
                ' checked. For every other type it is simply disabled.
                If cbTipoDoc.SelectedValue.ToString = "Q" Then
                    If Not ckEt_flevas.Checked Then
                        GctlSetVisEnab(ckEt_flevas, False)
                    Else
                        ckEt_flevas.Enabled = False
                    End If
                Else
                    ckEt_flevas.Enabled = False
                End If
                ' Resets the grid focus and the first tab so the user starts on the rows of the
                ' new document.
                grvRighe.NTSMoveFirstRowColunn()
                tsGsor.SelectedTabPageIndex = 0
                GctlSetVisEnab(tlbSalva, False)
                oCleGsor.bDocNonModificabile = False
                SetStato(1, False)
                oApp.MsgBoxInfo(oApp.Tr(Me, 128602591253906250, "Duplicazione documento terminata"))
                ' Emptying dttOpens together with disabling previous/next and delete leaves no
                ' link from the new document to the documents opened before it.
                dttOpens.Clear()
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
                tlbCancella.Enabled = False
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128602620241093750, "Duplicazione documento non eseguita"))
                Ripristina()
            End If
        Catch ex As Exception
            ' Any exception is logged, and the form is restored exactly as for a failed
            ' duplication.
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Ripristina()
        Finally
            If Not frmDuplica Is Nothing Then frmDuplica.Dispose()
            frmDuplica = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMCGDCST with a CLE__DCST parameter for the header's account. An account of 0 or a
    ''' failed row save stops it. Totals are recalculated before the document total is read from
    ''' edEt_totdoc.
    ''' </summary>
    Public Overridable Sub tlbDatiContabiliSintetici_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiContabiliSintetici.ItemClick
        Dim ctlPar As New CLE__CLDP
        Dim ctlPar1 As New CLE__DCST
        Dim nEscomp As Integer
        Try
            If CLN__STD.NTSCInt(edEt_conto.Text) = 0 Then Exit Sub
            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub
            oCleGsor.CalcolaTotali()
            ' The accounting period passed to the child in nEscomp comes from this call, based on
            ' the document date.
            oMenu.EscompFromDate(DittaCorrente, NTSCDate(oCleGsor.dttET.Rows(0)("et_datdoc")), nEscomp, Nothing)
            With ctlPar1
                .lConto = NTSCInt(oCleGsor.dttET.Rows(0)("et_conto"))
                .nEscomp = nEscomp
                .strData = NTSCDate(oCleGsor.dttET.Rows(0)("et_datdoc")).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
                .dttMotrans = oCleGsor.dttEC
                .dImpOdierno = NTSCDec(edEt_totdoc.Text)
                ' True for a document that has already been saved, false for one still being
                ' created.
                .bOpendoc = Not oCleGsor.bNew
                .strTipork = oCleGsor.dttET.Rows(0).Item("et_tipork").ToString
                .nAnno = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_anno"))
                .strSerie = oCleGsor.dttET.Rows(0).Item("et_serie").ToString
                .lNumdoc = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_numdoc"))
                .bBlocca = False
                .bVisForm = True
                .bVismess = False
            End With
            ctlPar.ctlPar1 = ctlPar1
            ctlPar.Ditta = DittaCorrente
            ctlPar.strNomProg = "BNORGSOR"
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", ctlPar, "", True, True)

        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens document navigation through a positional string. It is not allowed on new documents or
    ''' on header types "$", "H", "Q", "V" and "Y".
    ''' </summary>
    Public Overridable Sub tlbNavigazDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazDoc.ItemClick
        Dim strPar1 As String = ""
        Try
            If oCleGsor.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554237315694937, "Funzionalità non abilitata sui nuovi documenti"))
                Exit Sub
            End If

            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "$" Or
               oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Or
               oCleGsor.dttET.Rows(0)("et_tipork").ToString = "Q" Or
               oCleGsor.dttET.Rows(0)("et_tipork").ToString = "V" Or
               oCleGsor.dttET.Rows(0)("et_tipork").ToString = "Y" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135843572000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If
            ' Field order: command APRI, type, year, series, then number and account. The number
            ' and the account are each zero-padded to nine digits, and Right keeps the last nine
            ' if longer. The date follows as dd/MM/yyyy, right-aligned in ten characters, then
            ' fixed zero and blank placeholders and a final "1". For example, number 42 becomes
            ' "000000042".
            strPar1 = "APRI;" & _
                      oCleGsor.dttET.Rows(0).Item("et_tipork").ToString & ";" & _
                      edAnnoDoc.Text & ";" & _
                      edSerieDoc.Text & ";" & _
                      Microsoft.VisualBasic.Right(NTSCInt(edNumDoc.Text).ToString.PadLeft(9, "0"), 9) & ";" & _
                      Microsoft.VisualBasic.Right(NTSCInt(oCleGsor.dttET.Rows(0)("et_conto")).ToString.PadLeft(9, "0"), 9) & ";" & _
                      Microsoft.VisualBasic.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10) & ";" & _
                      "000000000" & ";" & _
                      "0000" & ";" & _
                      "0000" & ";" & _
                      " " & ";" & _
                      "000000000" & ";" & _
                      "0000" & ";" & _
                      "1"
            ' The string goes in the string argument, and the parameter object is Nothing, so
            ' nothing is read back.
            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strPar1, True, True)
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' FRMMGRICA reports confirmation in ctlPar.bPar1. Only then are the commercial conditions
    ''' recalculated, for the focused grid row only.
    ''' </summary>
    Public Overridable Sub tlbRicalcPrzScnPro_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcPrzScnPro.ItemClick
        Dim ctlPar As New CLE__CLDP
        Try
            ctlPar.strNomProg = "BSORGSOR"
            oMenu.RunChild("SytaVan", "FRMMGRICA", "", DittaCorrente, "", "BNMGDOCU", ctlPar, "", True, True)
            If ctlPar.bPar1 Then
                Cursor.Current = Cursors.WaitCursor
                oCleGsor.RicalcolaCondizioniDocumento(grvRighe.NTSGetCurrentDataRow)
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSchedatrasporto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSchedatrasporto.ItemClick
        Try
            ' The check runs first and can cancel before the transport sheet is opened.
            If Not oCleGsor.CheckAperturaSchetrasp(False, False) Then Exit Sub
            ApriSchedaTrasp(False)
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the prices and discounts of a previous document row, chosen in FRMMGGRSC, onto the
    ''' focused row. A valid article row is required, along with prices kept on the main unit of
    ''' measure, and for type "H" a terzista document.
    ''' </summary>
    Public Overridable Sub tlbPrecMov_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecMov.ItemClick
        Dim ctlPar As CLE__CLDP = Nothing
        Dim strPar() As String = Nothing
        Dim dPrzScnProvv As Decimal = 0
        Dim dSconProvv As Decimal = 0
        Try
            If Not RigaConArticoloOk(False) Then Exit Sub
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135891464000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                                               "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And Not oCleGsor.bTerzista Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569717214375000, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Exit Sub
            End If

            ctlPar = New CLE__CLDP
            ctlPar.Ditta = DittaCorrente
            ctlPar.strNomProg = "BNORGSOR"
            ctlPar.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            ' Phase and warehouse go through NTSCInt before being stored in decimal fields, so any
            ' fractional part is dropped.
            ctlPar.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
            ctlPar.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz"))
            ctlPar.dPar3 = NTSCInt(edEt_conto.Text)
            ctlPar.strPar2 = ""
            oMenu.RunChild("SytaVan", "FRMMGGRSC", "", DittaCorrente, "", "BNMGDOCU", ctlPar, "", True, True)
            ' strPar2 was cleared before the call, so an empty value here means no previous row
            ' was chosen.
            If ctlPar.strPar2 = "" Then Exit Sub
            ' Even a terzista "H" document, which passed the earlier check, is refused once a row
            ' has been chosen.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569727909531250, "Non è possibile riportare le precedenti condizioni in 'Ordini di produzione'."))
                Exit Sub
            End If
            ' Positions read: 0 currency, 1 VAT-included flag "S", 2 currency price to
            ' ec_prezvalc, 3 VAT-included price to ec_preziva, and 4 price to ec_prezzo. Positions
            ' 5 to 10 hold the six discounts and 11 the VAT code.
            strPar = ctlPar.strPar2.Split(";"c)
            'se documento ha valute 
            If NTSCInt(edEt_valuta.Text) <> 0 Then
                If NTSCInt(edEt_valuta.Text) <> NTSCInt(strPar(0)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128570370248281250, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato riporta una valuta (|" & strPar(0) & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
                    Exit Sub
                End If
                If NTSCInt(edEt_valuta.Text) <> 0 Then
                    grvRighe.NTSGetCurrentDataRow("ec_prezvalc") = NTSCDec(strPar(2))
                End If
                grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(strPar(4))
            Else
                ' Without a currency, the VAT-included mode of both documents must agree. When
                ' both are VAT-included the VAT codes must also match, and then both ec_preziva
                ' and ec_prezzo are copied.
                If ckEt_scorpo.Checked Then
                    If strPar(1).ToUpper = "S" Then
                        If NTSCInt(strPar(11)) <> NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codiva")) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128570375300937500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto nel documento selezionato, di tipo IVA compresa, la riga riporta un codive IVA (|" & strPar(11) & "|) diverso da quella corrente (|" & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codiva")).ToString & "|)."))
                            Exit Sub
                        End If
                        grvRighe.NTSGetCurrentDataRow("ec_preziva") = NTSCDec(strPar(3))
                        grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(strPar(4))
                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128776136050584000, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Exit Sub
                    End If
                Else
                    If strPar(1).ToUpper = "S" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128570374672187500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Exit Sub
                    End If
                    grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(strPar(4))
                End If
            End If
            'riporto gli sconti
            grvRighe.NTSGetCurrentDataRow("ec_scont1") = NTSCDec(strPar(5))
            grvRighe.NTSGetCurrentDataRow("ec_scont2") = NTSCDec(strPar(6))
            grvRighe.NTSGetCurrentDataRow("ec_scont3") = NTSCDec(strPar(7))
            grvRighe.NTSGetCurrentDataRow("ec_scont4") = NTSCDec(strPar(8))
            grvRighe.NTSGetCurrentDataRow("ec_scont5") = NTSCDec(strPar(9))
            grvRighe.NTSGetCurrentDataRow("ec_scont6") = NTSCDec(strPar(10))

            ' The values were written to the data row only. If the focused cell is one of the
            ' copied columns, its editor value is refreshed from the row so the cell being edited
            ' shows the new value.
            Select Case grvRighe.FocusedColumn.Name
                Case "ec_prezzo", "ec_preziva", "ec_prezvalc", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"
                    grvRighe.SetFocusedValue(grvRighe.NTSGetCurrentDataRow(grvRighe.FocusedColumn.Name))
            End Select
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
