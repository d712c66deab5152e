' Shows and edits the rows of the INTRAC table in the grid grSdat, which is bound through dcSdat
' to dsSdat after oCleSdat.Apri has filled it. The data can be loaded three ways. When the form
' opens with call parameters, a semicolon-separated string sets the oCleSdat fields and, if
' nothing is found, seeds one row. The Nuovo and Apri toolbar buttons instead take their selection
' from a modal FRMICSEDA dialog that shares the same oCleSdat instance. SetStato switches the
' toolbar and the main panel between the reading and the editing states. Salva runs before a
' company change, a reload, an exit, a close and a row change, and a False result stops that
' action.
Imports SytaVan.CLN__STD

Partial Public Class FRMICSDAT
    Inherits FRM__CHIL

    '------------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMICSDAT_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        ' Stays 0 unless the periodicity found below is "T".
        Dim nTrimestre As Integer = 0
        Dim Aree() As String

        Try
            ' The reading state hides the main panel and disables the record buttons, so nothing
            ' can be edited until the load finishes and SetStato(nMODIFICA) runs.
            SetStato(StatoDialog.nLEGGENDO)

            LeggiDatiDitta()
            ' LeggiDatiDitta has already closed the form when no company was chosen, so returning
            ' here stops any further setup.
            If DittaCorrente = "" Then Return

            ' With no call parameters the form stays in the reading state, and the user must load
            ' data through Nuovo or Apri.
            If Not oCallParams Is Nothing Then
                ' The fields are read by position: 1 is the account, 2 to 4 the posting year,
                ' section and number, 5 the registration date, 6 the causale, 7 and 8 the currency
                ' and exchange rate, 10 and 11 the amounts, and 12 to 19 the document and protocol
                ' data. A string with fewer than 20 fields raises an index error, which the Catch
                ' reports while the form stays in the reading state.
                Aree = oCallParams.strParam.Split(";"c)

                ' The type comes from the causale first, because TrovaPeriodicità takes it
                ' together with the registration year, and strPeriodicita is tested right after.
                oCleSdat.strTipork = oCleSdat.GetTiporkFomCausale(NTSCInt(Aree(6)))
                oCleSdat.TrovaPeriodicità(NTSCDate(Aree(5)).Year, oCleSdat.strTipork)
                oCleSdat.strRettifica = "X" 'nessuna
                nTrimestre = 0
                ' Maps the registration month to its quarter. For example, a date in May gives
                ' month 5, which falls in 4 To 6, so nTrimestre = 2.
                If oCleSdat.strPeriodicita = "T" Then
                    Select Case NTSCDate(Aree(5)).Month
                        Case 1 To 3 : nTrimestre = 1
                        Case 4 To 6 : nTrimestre = 2
                        Case 7 To 9 : nTrimestre = 3
                        Case 10 To 12 : nTrimestre = 4
                    End Select
                End If
                oCleSdat.lConto = NTSCInt(Aree(1))        'conto anagrafico della fattura di riferimento 
                oCleSdat.nAnnpar = NTSCInt(Aree(2))       'anno partita (piano dei conti)             (da Prima Nota)
                oCleSdat.strAlfpar = Aree(3)              'sezionale di prima nota                    (da Prima Nota)
                oCleSdat.lNumpar = NTSCInt(Aree(4))       'numero prima nota                          
                oCleSdat.strDatreg = NTSCDate(Aree(5)).ToShortDateString            'data reg.                                  (da Prima Nota)
                ' Monthly periodicity keeps the month and zeroes the quarter. Quarterly keeps the
                ' quarter and zeroes the month. Any other value leaves both at 0. For example, 14
                ' August with "M" gives nMesePres 8 and nTrimPres 0.
                oCleSdat.nMesePres = NTSCInt(IIf(oCleSdat.strPeriodicita = "M", NTSCDate(Aree(5)).Month, 0)) 'mese in cui presentare
                oCleSdat.nTrimPres = NTSCInt(IIf(oCleSdat.strPeriodicita = "T", nTrimestre, 0)) 'trimestre   (da prima nota)
                oCleSdat.nAnnoPres = NTSCDate(Aree(5)).Year  'anno di presentazione
                oCleSdat.strDatdoc = NTSCDate(Aree(12)).ToShortDateString                 'data movimento 
                oCleSdat.lNumdoc = NTSCInt(Aree(13))        'numero x mast
                oCleSdat.strAlfdoc = Aree(14)              'sezionale x mast
                oCleSdat.lNumpro = NTSCInt(Aree(15))          'protocollo     
                oCleSdat.strAlfpro = Aree(16)          'protocollo     
                oCleSdat.lNumpro2 = NTSCInt(Aree(17))          'protocollo     
                oCleSdat.strAlfpro2 = Aree(18)          'protocollo     
                oCleSdat.lNumreg = NTSCInt(Aree(19))  'numero progressivo nella ditta INTRACOM  

                ' If Apri fails, the form closes and no binding is done.
                Me.Cursor = Cursors.WaitCursor
                If Not oCleSdat.Apri(DittaCorrente, dsSdat) Then
                    Me.Close() : Return
                End If

                dcSdat.DataSource = dsSdat.Tables("INTRAC")
                ' AcceptChanges marks the loaded rows as unchanged, so only edits made afterwards
                ' count as pending. The row seeded below stays in the Added state and is therefore
                ' written by the next Salva.
                dsSdat.AcceptChanges()
                grSdat.DataSource = dcSdat

                ' A row is seeded only when Apri found no existing movements, so existing data is
                ' never duplicated.
                If dsSdat.Tables("INTRAC").Rows.Count = 0 Then
                    dsSdat.Tables("INTRAC").Rows.Add(dsSdat.Tables("INTRAC").NewRow)
                    With dsSdat.Tables("INTRAC").Rows(dsSdat.Tables("INTRAC").Rows.Count - 1)
                        .Item("ik_conto") = oCleSdat.lConto
                        .Item("ik_codvalu") = NTSCInt(Aree(7))
                        .Item("ik_cambio") = NTSCDec(Aree(8))
                        ' The sign of field 10 alone decides the case. For example, an amount of
                        ' -150.00 stores 150.00 and flags the row with ik_rettif "S", and field 11
                        ' is negated in the same branch whatever its own sign.
                        If NTSCDec(Aree(10)) < 0 Then
                            .Item("ik_impval") = NTSCDec(Aree(11)) * -1
                            .Item("ik_importo") = NTSCDec(Aree(10)) * -1
                            .Item("ik_rettif") = "S"
                        Else
                            .Item("ik_impval") = NTSCDec(Aree(11))
                            .Item("ik_importo") = NTSCDec(Aree(10))
                        End If
                        .Item("ik_annpar") = oCleSdat.nAnnpar
                        .Item("ik_alfpar") = oCleSdat.strAlfpar
                        .Item("ik_numpar") = oCleSdat.lNumpar
                        ' For "C" the invoice reference is the posting section and number with the
                        ' document date. Otherwise it is the document section and number.
                        If oCleSdat.strTipork = "C" Then
                            .Item("ik_alffat") = oCleSdat.strAlfpar
                            .Item("ik_numfat") = oCleSdat.lNumpar
                            .Item("ik_datfat") = NTSCDate(oCleSdat.strDatdoc)
                        Else
                            .Item("ik_alffat") = oCleSdat.strAlfdoc
                            .Item("ik_numfat") = oCleSdat.lNumdoc
                            ' The setting defaults to "0", so the registration date is used unless
                            ' the option is turned on.
                            If CBool(oMenu.GetSettingBus("BSICSDAT", "OPZIONI", ".", "UsaDatDocNuovoDaPrinotAcquisti", "0", " ", "0")) Then
                                .Item("ik_datfat") = NTSCDate(oCleSdat.strDatdoc)
                            Else
                                .Item("ik_datfat") = NTSCDate(oCleSdat.strDatreg)
                            End If
                        End If
                    End With
                End If

                ' The controls are bound only after the grid has its data source and the seeded
                ' row exists.
                Bindcontrols()

                ' Entering nMODIFICA also focuses the first row and refreshes the detail for it.
                SetStato(StatoDialog.nMODIFICA)
            End If

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit, including the early Return after a failed Apri, so the wait
            ' cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '------------------------------------------------------------------------------------
    Public Overridable Sub FRMICSDAT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A failed save cancels the close, so unsaved edits stay on screen.
        If Not Salva() Then e.Cancel = True
    End Sub
    '------------------------------------------------------------------------------------
    Public Overridable Sub FRMICSDAT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors while disposing are ignored so that closing always completes.
        Try
            dcSdat.Dispose()
            dsSdat.Dispose()
        Catch
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' Pending changes are saved before the switch. LeggiDatiDitta closes the form if no
            ' company is chosen.
            If Not Salva() Then Return
            LeggiDatiDitta()
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim oFrmIcsEda As FRMICSEDA = Nothing

        Try
            If Not Salva() Then Return

            SetStato(StatoDialog.nLEGGENDO)

            ' The dialog receives this form's oCleSdat instance, so both work on the same object.
            oFrmIcsEda = CType(NTSNewFormModal("FRMICSEDA"), FRMICSEDA)
            oFrmIcsEda.Init(oMenu,
                            Nothing,
                            DittaCorrente,
                            Nothing)

            oFrmIcsEda.oCleSdat = oCleSdat
            oFrmIcsEda.bNew = True  'nuovo!
            oFrmIcsEda.ShowDialog()
            ' On cancel, the form keeps the reading state set above, with the panel hidden.
            If oFrmIcsEda.bCancel Then Return

            '--------------------------------------------------------------------------
            ' Valorizzo propietà necessarie
            '--------------------------------------------------------------------------
            oCleSdat.strTipork = IIf(oFrmIcsEda.opCessioni.Checked, "C", "A").ToString
            ' strPeriodicita is tested as oCleSdat holds it now, left from an earlier load or the
            ' dialog. lConto -1 sets the account field for a new selection.
            oCleSdat.strRettifica = oFrmIcsEda.cbTipomov.SelectedValue
            oCleSdat.lConto = -1
            oCleSdat.nMesePres = NTSCInt(IIf(oCleSdat.strPeriodicita = "M", oFrmIcsEda.cbMese.SelectedValue, 0)) 'mese in cui presentare
            oCleSdat.nTrimPres = NTSCInt(IIf(oCleSdat.strPeriodicita = "T", oFrmIcsEda.cbTrimestre.SelectedValue, 0)) 'trimestre
            oCleSdat.nAnnoPres = NTSCInt(oFrmIcsEda.edAnno.Text)

            '--------------------------------------------------------------------------
            ' INIT VARIABILI
            '--------------------------------------------------------------------------
            oCleSdat.strDatreg = IntSetDate("01/01/1900")
            ' Clears the posting-link fields that an earlier parameter-driven load may have set,
            ' before Apri runs.
            oCleSdat.lNumreg = 0
            oCleSdat.strAlfpar = " "   'alfa partita (prima nota) 
            oCleSdat.nAnnpar = 0 'anno partita (piano dei conti) (da Prima Nota)
            oCleSdat.lNumpar = 0 'numero partita (da Prima Nota)
            oCleSdat.lNumdoc = 0 'numero x mast
            oCleSdat.strAlfdoc = " " 'sezionale x mast

            Me.Cursor = Cursors.WaitCursor
            ' If Apri fails, the form closes.
            If Not oCleSdat.Apri(DittaCorrente, dsSdat) Then
                Me.Close() : Return
            End If

            dcSdat.DataSource = dsSdat.Tables("INTRAC")
            dsSdat.AcceptChanges()
            grSdat.DataSource = dcSdat
            ' Unlike the parameter path, no row is seeded here, so the grid can start empty.
            Bindcontrols()

            SetStato(StatoDialog.nMODIFICA)

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrmIcsEda Is Nothing Then oFrmIcsEda.Dispose()
            oFrmIcsEda = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim oFrmIcsEda As FRMICSEDA = Nothing

        Try
            If Not Salva() Then Return

            SetStato(StatoDialog.nLEGGENDO)

            oFrmIcsEda = CType(NTSNewFormModal("FRMICSEDA"), FRMICSEDA)
            oFrmIcsEda.Init(oMenu,
                            Nothing,
                            DittaCorrente,
                            Nothing)

            oFrmIcsEda.oCleSdat = oCleSdat
            ' Unlike Nuovo, the dialog opens in edit mode, and the account and nature range are
            ' read back from it below.
            oFrmIcsEda.bNew = False   'modifica
            oFrmIcsEda.ShowDialog()
            If oFrmIcsEda.bCancel Then Return

            '--------------------------------------------------------------------------
            ' Valorizzo proprietà necessarie
            '--------------------------------------------------------------------------
            oCleSdat.strTipork = IIf(oFrmIcsEda.opCessioni.Checked, "C", "A").ToString
            oCleSdat.strRettifica = oFrmIcsEda.cbTipomov.SelectedValue
            ' Text that does not parse is converted by NTSCInt, as in the parameter path.
            oCleSdat.lConto = NTSCInt(oFrmIcsEda.edConto.Text)
            oCleSdat.nNaturaDa = NTSCInt(oFrmIcsEda.edNaturaDa.Text)
            oCleSdat.nNaturaA = NTSCInt(oFrmIcsEda.edNaturaA.Text)
            oCleSdat.nMesePres = NTSCInt(IIf(oCleSdat.strPeriodicita = "M", oFrmIcsEda.cbMese.SelectedValue, 0)) 'mese in cui presentare
            oCleSdat.nTrimPres = NTSCInt(IIf(oCleSdat.strPeriodicita = "T", oFrmIcsEda.cbTrimestre.SelectedValue, 0)) 'trimestre
            oCleSdat.nAnnoPres = NTSCInt(oFrmIcsEda.edAnno.Text)

            '--------------------------------------------------------------------------
            ' INIT VARIABILI
            '--------------------------------------------------------------------------
            oCleSdat.strDatreg = IntSetDate("01/01/1900")
            ' Resets the same posting-link fields as in Nuovo, so a previous parameter load does
            ' not carry over.
            oCleSdat.lNumreg = 0
            oCleSdat.strAlfpar = " "   'alfa partita (prima nota) 
            oCleSdat.nAnnpar = 0 'anno partita (piano dei conti) (da Prima Nota)
            oCleSdat.lNumpar = 0 'numero partita (da Prima Nota)
            oCleSdat.lNumdoc = 0 'numero x mast
            oCleSdat.strAlfdoc = " " 'sezionale x mast

            Me.Cursor = Cursors.WaitCursor
            If Not oCleSdat.Apri(DittaCorrente, dsSdat) Then
                Me.Close() : Return
            End If

            dcSdat.DataSource = dsSdat.Tables("INTRAC")
            dsSdat.AcceptChanges()
            grSdat.DataSource = dcSdat
            Bindcontrols()
            ' When nothing matches, the user is told and the form stays in the reading state with
            ' the panel hidden.
            If dsSdat.Tables("INTRAC").Rows.Count = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128331025569484875, "Nessun movimento trovato"))
            Else
                SetStato(StatoDialog.nMODIFICA)
                grvSdat_NTSFocusedRowChanged(grvSdat, Nothing)
            End If

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrmIcsEda Is Nothing Then oFrmIcsEda.Dispose()
            oFrmIcsEda = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Try
            ' Adds an empty row in the grid. Saving happens later, through Salva or when the row
            ' is left.
            grvSdat.NTSNuovo("")
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------
    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------
    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Try
            ' If the delete is declined or fails, nothing is saved. Otherwise Salva(True) persists
            ' the removal at once.
            If Not grvSdat.NTSDeleteRigaCorrente(dcSdat, True, Nothing) Then Return
            oCleSdat.Salva(True)

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------
    Public Overridable Sub tlbRecordRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try
            If Not grvSdat.NTSRipristinaRigaCorrenteBefore(dcSdat, True) Then Return
            ' The current position and the active filter are passed so that oCleSdat restores the
            ' same row that the grid shows.
            oCleSdat.Ripristina(dcSdat.Position, dcSdat.Filter)
            grvSdat.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try

            ' Returns when no focused control supports a zoom.
            Dim oCtrlZoom As Control = NTSFindControlForZoom()
            If oCtrlZoom Is Nothing Then Return

            Dim oPar As New CLE__PATB 'Parametri dello zoom

            ' Only the account column gets the custom lookup. Every other column falls through to
            ' the standard zoom.
            If grvSdat.FocusedColumn.Name = "ik_conto" Then
                SetFastZoom(NTSCStr(grvSdat.EditingValue), oPar)
                NTSZOOM.strIn = NTSCStr(grvSdat.EditingValue)
                oPar.bVisGriglia = True
                ' Type "C" asks the zoom for "C" anagraphics with the type preset. Any other type
                ' asks for "F".
                oPar.strTipo = IIf(oCleSdat.strTipork = "C", "C", "F").ToString
                oPar.bTipoProposto = CType(IIf(oCleSdat.strTipork = "C", True, False), Boolean)
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPar)
                ' The cell is written only when the zoom returned a different value, so an
                ' unchanged lookup does not mark the row as edited.
                If NTSZOOM.strIn <> NTSCStr(grvSdat.EditingValue) Then
                    grvSdat.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbZoomArtico_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoomArtico.ItemClick
        Dim dt As DataTable = New DataTable
        Dim oPar As New CLE__PATB
        Try

            ' Acts only on the ik_codnomc column. The chosen article is validated, and its
            ' ar_codnomc value is written rather than the article code itself.
            If grvSdat.FocusedColumn.Name = "ik_codnomc" Then
                NTSZOOM.strIn = ""
                oPar.bVisGriglia = True
                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPar)
                If NTSZOOM.strIn <> "" Then
                    ' ValCodiceDb fills dt with the matching ARTICO rows. If none are found, the
                    ' cell is left as it was.
                    oMenu.ValCodiceDb(NTSZOOM.strIn, DittaCorrente, "ARTICO", "S", "", dt, "", "", "")
                    If dt.Rows.Count > 0 Then
                        grvSdat.SetFocusedValue(NTSCStr(dt.Rows(0).Item("ar_codnomc")))
                    End If
                    dt.Clear()
                End If
            End If

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke, so help opens through the form's normal F1 handling.
        SendKeys.Send("{F1}")
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Exits only after a successful save.
        If Not Salva() Then Return
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub LeggiDatiDitta()
        ' Read after CambioDitta to decide whether the company-change button is shown.
        Dim bPaghe As Boolean = False
        Dim bMagaz As Boolean = False

        Try
            ''------------------------------------------------------------------------------------------------
            DittaCorrente = oMenu.CambioDitta(oCallParams,
                                                 DittaCorrente,
                                                 "BNICSDAT",
                                                 "",
                                                 Moduli, ModuliExt, ModuliSup, ModuliSupExt,
                                                 ModuliPtn, ModuliPtnExt,
                                                 bPaghe,
                                                 bMagaz)

            ' No company selected means the form cannot work, so it closes.
            If DittaCorrente = "" Then
                Me.Close()
                Return
            End If
            ' The company-change button stays available only when both flags are True after the
            ' call.
            If bPaghe = False Or bMagaz = False Then
                Me.tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(Me.tlbCambioDitta, True)
            End If

            ' oCleSdat must know the company before any Apri runs.
            oCleSdat.strDittaCorrente = DittaCorrente
            Text = oMenu.SetCaptionDitt(DittaCorrente, Text)
            SetStato(StatoDialog.nLEGGENDO)

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function SetStato(ByVal nStato As Integer) As Boolean
        ' Returns True on success. After an exception is reported, it returns the default False.
        Try

            Select Case nStato
                Case StatoDialog.nLEGGENDO
                    ' Reading state: disables the zoom and record buttons, hides the panel and
                    ' clears the period label.
                    tlbZoom.Enabled = False
                    tlbZoomArtico.Enabled = False
                    tlbRecordNuovo.Enabled = False
                    tlbRecordCancella.Enabled = False
                    tlbRecordRipristina.Enabled = False
                    tlbRecordSalva.Enabled = False

                    pnMain.Visible = False
                    lbPeriodo.Text = ""
                    '-----------------------------------------------------------------------------
                Case StatoDialog.nMODIFICA, StatoDialog.nNUOVO
                    ' Both editing states pass the zoom and record buttons, and then the main
                    ' panel, through GctlSetVisEnab.
                    GctlSetVisEnab(Me.tlbZoom, False)
                    GctlSetVisEnab(Me.tlbZoomArtico, False)
                    GctlSetVisEnab(Me.tlbRecordNuovo, False)
                    GctlSetVisEnab(Me.tlbRecordCancella, False)
                    GctlSetVisEnab(Me.tlbRecordRipristina, False)
                    GctlSetVisEnab(Me.tlbRecordSalva, False)

                    GctlSetVisEnab(pnMain, True)
                    ' Only nMODIFICA moves to the first row and refreshes the focused-row detail.
                    ' nNUOVO leaves the focus where it is.
                    If nStato = StatoDialog.nMODIFICA Then
                        grvSdat.NTSMoveFirstRowColunn()
                        grvSdat_NTSFocusedRowChanged(grvSdat, Nothing)

                    End If

                    ' For "C" only ik_paedest stays among the country fields, and the currency,
                    ' exchange, currency amount, ik_paeprov, ik_paeorig and ik_prodest fields are
                    ' hidden. Any other type shows those fields and hides ik_paedest.
                    If oCleSdat.strTipork = "C" Then
                        GctlSetVisEnab(ik_paedest, True)
                        ik_codvalu.Visible = False
                        xx_codvalu.Visible = False
                        ik_cambio.Visible = False
                        ik_impval.Visible = False
                        ik_paeprov.Visible = False
                        ik_paeorig.Visible = False
                        ik_prodest.Visible = False
                    Else
                        GctlSetVisEnab(ik_codvalu, True)
                        GctlSetVisEnab(xx_codvalu, True)
                        GctlSetVisEnab(ik_cambio, True)
                        GctlSetVisEnab(ik_impval, True)
                        GctlSetVisEnab(ik_paeprov, True)
                        GctlSetVisEnab(ik_paeorig, True)
                        GctlSetVisEnab(ik_prodest, True)
                        ik_paedest.Visible = False
                    End If

            End Select
            Return True

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub grvSdat_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvSdat.NTSBeforeRowUpdate
        Try
            ' Leaving an edited row triggers Salva. If it fails, e.Allow is False and the row
            ' update does not go ahead.
            If Not Salva() Then e.Allow = False
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
