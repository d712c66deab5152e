' Manages payment-term records in the TABPAGA table. The Load handler fills the combos, configures
' every editor, opens the data through oClePaga into dsPaga and binds it to the form via dcPaga.
' The toolbar handlers then add, duplicate, save, delete, restore and look up records. The new,
' duplicate and closing paths call Salva first and stop if it returns False. dsPaga and dcPaga are
' shared by every handler and are disposed only in FormClosed.
Imports SytaVan.CLN__STD

Partial Public Class FRM__PAGA
    Inherits FRM__CHIL

    'GESTIONE INIZIALIZZAZIONE GRAFICA CONTROLLI..
    '-----------------------------------------------------
    Public Overridable Sub InitControls()
        ' The call with False here and with True at the end bracket the whole setup. The closing
        ' call sits after the outer Try, so it still runs when a parameter call throws and the
        ' error is reported.
        InitControlsBeginEndInit(Me, False)
        Dim nPhase As Integer = 0
        Try
            ' The inner Try discards any failure while assigning glyphs, so the editor setup below
            ' still runs. Glyphs after the one that failed stay unassigned.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbDuplica.GlyphPath = oApp.ChildImageDir & "\duplica.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()
            edTb_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023476167713, "Codice pagamento"), 215)
            edTb_despaga.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476323886, "Descrizione pagamento"), 50, False)
            edTb_datafdec.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476480059, "Data fissa di scadenza"), True)
            ' Numeric editors take a format string, a width, then a lower and an upper bound. Here
            ' the number of instalments is a whole number from 0 to 60, and the day counts below
            ' run from 0 to 999.
            edTb_numrate.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476636232, "Numero delle rate"), "0", 2, 0, 60)
            edTb_gioiniz.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476792405, "Prima rata"), "0", 3, 0, 999)
            edTb_gioiniz2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023476948578, "Seconda rata"), "0", 3, 0, 999)
            edTb_gioperi.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477104751, "Periodicità"), "0", 3, 0, 999)
            ' The payment discount is the only field here that allows negative values, down to
            ' -100.
            edTb_scopaga.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477260924, "Sconto pagamento"), "0.00", 5, -100, 100)
            ' Collection charges use the application's amount format with up to 13 digits, instead
            ' of a fixed format string.
            edTb_speinca.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477417097, "Spese incasso"), oApp.FormatImporti, 13, 0, 9999999999999D)
            edTb_concassp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023477573270, "Contropartita vendite/acquisti"), 127)
            ' The excluded months accept 0 to 12 and the fixed day 0 to 31, so 0 is always
            ' accepted.
            edTb_mesees1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477729443, "Primo mese escluso"), "0", 2, 0, 12)
            edTb_mesees2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023477885616, "Secondo mese escluso"), "0", 2, 0, 12)
            edTb_giofiss.NTSSetParam(oMenu, oApp.Tr(Me, 128230023478041789, "Giorno fisso"), "0", 2, 0, 31)
            edTb_codstpg.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129436398215341834, "Sottotipo pagamento"), 347)
            edTb_codmodi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129453723171660157, "Modalità di incasso intrastat"), 351, False)

            cbTb_ggcalend.NTSSetParam(oApp.Tr(Me, 129985769231602268, "data scadenza massima (art. 62/2012)"))

            ' Check boxes store "S" when checked and "N" when unchecked.
            ckTb_shiftm.NTSSetParam(oMenu, oApp.Tr(Me, 128230023478197962, "Sposta rate successive"), "S", "N")
            ckTb_flcondp.NTSSetParam(oMenu, oApp.Tr(Me, 128230023478354135, "Condizioni particolari"), "S", "N")
            ckTb_webvis.NTSSetParam(oMenu, oApp.Tr(Me, 130415277012067812, "Pagamento visibile dall'applicazione esterna"), "S", "N")

            cbTb_tipincecr.NTSSetParam(oApp.Tr(Me, 128230023478510308, "Tipo incasso"))
            cbTb_prirata.NTSSetParam(oApp.Tr(Me, 128230023478666481, "Eccezione prima rata"))
            cbTb_decpaga.NTSSetParam(oApp.Tr(Me, 128230023478822654, "Tipo scadenza"))
            cbTb_tippaga.NTSSetParam(oApp.Tr(Me, 128230023478978827, "Tipo pagamento"))

            ' There are six instalment rows, each with a type, basis, description, day count and
            ' quota. They are configured from row 6 down to row 1.
            cbTb_tipp_6.NTSSetParam(oApp.Tr(Me, 128230023479135000, "Tipo rata 6"))
            cbTb_tipp_5.NTSSetParam(oApp.Tr(Me, 128230023479291173, "Tipo rata 5"))
            cbTb_tipp_4.NTSSetParam(oApp.Tr(Me, 128230023479447346, "Tipo rata 4"))
            cbTb_tipp_3.NTSSetParam(oApp.Tr(Me, 128230023479603519, "Tipo rata 3"))
            cbTb_tipp_2.NTSSetParam(oApp.Tr(Me, 128230023479759692, "Tipo rata 2"))
            cbTb_tipp_1.NTSSetParam(oApp.Tr(Me, 128230023479915865, "Tipo rata 1"))

            cbTb_base_6.NTSSetParam(oApp.Tr(Me, 128230023480072038, "Base quota rata 6"))
            cbTb_base_5.NTSSetParam(oApp.Tr(Me, 128230023480228211, "Base quota rata 5"))
            cbTb_base_4.NTSSetParam(oApp.Tr(Me, 128230023480384384, "Base quota rata 4"))
            cbTb_base_3.NTSSetParam(oApp.Tr(Me, 128230023480540557, "Base quota rata 3"))
            cbTb_base_2.NTSSetParam(oApp.Tr(Me, 128230023480696730, "Base quota rata 2"))
            cbTb_base_1.NTSSetParam(oApp.Tr(Me, 128230023480852903, "Base quota rata 1"))

            edTb_desp_6.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481009076, "Descriz. rata 6"), 30, True)
            edTb_desp_5.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481165249, "Descriz. rata 5"), 30, True)
            edTb_desp_4.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481321422, "Descriz. rata 4"), 30, True)
            edTb_desp_3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481477595, "Descriz. rata 3"), 30, True)
            edTb_desp_2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481633768, "Descriz. rata 2"), 30, True)
            edTb_desp_1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481789941, "Descriz. rata 1"), 30, True)

            edTb_giorni_6.NTSSetParam(oMenu, oApp.Tr(Me, 128230023481946114, "Giorni rata 6"), "0", 3, 0, 999)
            edTb_giorni_5.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482102287, "Giorni rata 5"), "0", 3, 0, 999)
            edTb_giorni_4.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482258460, "Giorni rata 4"), "0", 3, 0, 999)
            edTb_giorni_3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482414633, "Giorni rata 3"), "0", 3, 0, 999)
            edTb_giorni_2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482570806, "Giorni rata 2"), "0", 3, 0, 999)
            edTb_giorni_1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482726979, "Giorni rata 1"), "0", 3, 0, 999)

            ' Instalment quotas use the application's discount format and are limited to the range
            ' 0 to 100.
            edTb_quota_6.NTSSetParam(oMenu, oApp.Tr(Me, 128230023482883152, "Quota rata 6"), oApp.FormatSconti, 6, 0, 100)
            edTb_quota_5.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483039325, "Quota rata 5"), oApp.FormatSconti, 6, 0, 100)
            edTb_quota_4.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483195498, "Quota rata 4"), oApp.FormatSconti, 6, 0, 100)
            edTb_quota_3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483351671, "Quota rata 3"), oApp.FormatSconti, 6, 0, 100)
            edTb_quota_2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483507844, "Quota rata 2"), oApp.FormatSconti, 6, 0, 100)
            edTb_quota_1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023483664017, "Quota rata 1"), oApp.FormatSconti, 6, 0, 100)

            ' The description editor always shows its zoom, and the code editor never does.
            ' tlbZoom_ItemClick treats a zoom from the focused description as a record search.
            CType(edTb_despaga, NTSTextBox).NTSSetParamZoom("")
            CType(edTb_despaga, NTSTextBox).NTSForzaVisZoom = True
            CType(edTb_concassp, NTSTextBox).NTSForzaVisZoom = True
            CType(edTb_codpaga, NTSTextBox).NTSForzaVisZoom = False

            CType(edTb_codpaga, NTSTextBox).NTSSetRichiesto()
            CType(edTb_despaga, NTSTextBox).NTSSetRichiesto()
            ' Runs only after every editor has been configured, still inside the Try, so a script
            ' failure is reported through GestError.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
    '------------------------------------------------------
    Public Overridable Sub FRM__PAGA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Order matters: combos and editors are set up before the data is opened, and binding
            ' happens only after dsPaga is filled.
            CaricaCombo()
            InitControls()
            ' If Apri fails, the form closes and nothing is bound.
            If oClePaga.Apri(DittaCorrente, dsPaga) = False Then
                Me.Close()
                Exit Sub
            End If
            dcPaga.DataSource = dsPaga.Tables("TABPAGA")
            ' AcceptChanges marks the loaded rows as unchanged, so only edits made afterwards
            ' count as pending changes.
            dsPaga.AcceptChanges()
            ' The code of an existing record is locked. Only the new, delete and restore paths
            ' unlock it.
            If dsPaga.Tables("TABPAGA").Rows.Count > 0 Then edTb_codpaga.Enabled = False
            Bindcontrols()
            GctlSetRoules()
            ' An empty table immediately gets a new record, so the bound controls always have a
            ' row to show.
            If dsPaga.Tables("TABPAGA").Rows.Count = 0 Then tlbNuovo_ItemClick(tlbNuovo, Nothing)
            dcPaga.ResetBindings(False)
            dcPaga.MoveFirst()
            ' Calling the handlers with Nothing brings the dependent controls in line with the
            ' first record's values.
            ckTb_flcondp_CheckedChanged(ckTb_flcondp, Nothing)
            cbTb_decpaga_SelectedValueChanged(cbTb_decpaga, Nothing)
            ' The bit test on ModuliSupDittaDitt keeps the web-visibility check box visible only
            ' when that bit is set and FRIENDLY is False. Otherwise the Else branch hides it.
            If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 4194304) <> 0 And FRIENDLY = False Then
            Else
                ckTb_webvis.Visible = False
            End If
            If Not oCallParams Is Nothing Then
                ' "NUOV;" requests a new record. It is skipped when the only row is already an
                ' added row, such as the one created when the table was empty.
                If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    If dsPaga.Tables("TABPAGA").Rows.Count = 1 And dsPaga.Tables("TABPAGA").Rows(0).RowState = DataRowState.Added Then
                        'Non faccio nulla
                    Else
                        tlbNuovo_ItemClick(Me, Nothing)
                    End If
                Else
                    ' Any other parameter is read from its sixth character on as a payment code.
                    ' For example, if the text from position 6 is "12", the row whose tb_codpaga
                    ' is "12" becomes current.
                    If Not Mid(oCallParams.strParam, 6) = "" Then
                        'E' stato passato 1 parametro , cerco il record
                        Dim nRow As Integer = dcPaga.Find("tb_codpaga", Mid(oCallParams.strParam, 6))
                        ' Find returns -1 when there is no match, which leaves the current
                        ' position unchanged.
                        If nRow >= 0 Then dcPaga.Position = nRow
                    End If
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRM__PAGA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' If Salva returns False, the close is cancelled and the form stays open with its
            ' edits.
            If Salva() = False Then e.Cancel = True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRM__PAGA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors raised while disposing are ignored, because the form is already closed.
            dcPaga.Dispose()
            dsPaga.Dispose()
        Catch ex As Exception
        End Try
    End Sub


    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' The pending record is saved first. If Salva returns False, no new row is created.
            If Salva() = False Then Exit Sub
            oClePaga.Nuovo()
            ' Assumes the row created by Nuovo is the last item in dcPaga, and moves there before
            ' the code is unlocked and defaults are applied.
            dcPaga.MoveLast()
            edTb_codpaga.Enabled = True
            CType(edTb_codpaga, NTSTextBox).Focus()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbDuplica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick
        Dim oDuar As FRM__DUAR = Nothing
        Dim Codice As String = ""
        Try
            If Salva() = False Then Exit Sub
            ' Duplication needs a current record whose code is neither "0" nor empty.
            If edTb_codpaga.Text = "0" Or edTb_codpaga.Text = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130723482390952496, "Posizionarsi su un record valido"))
                Exit Sub
            End If
            ' The source code is captured before the dialog opens, so the record being copied is
            ' the one current at the time of the click.
            Codice = edTb_codpaga.Text
            oDuar = CType(NTSNewFormModal("FRM__DUAR"), FRM__DUAR)
            oDuar.Init(oMenu, Nothing, DittaCorrente, Nothing)
            ' The dialog shares the same oClePaga instance as this form.
            oDuar.oClePaga = oClePaga
            oDuar.ShowDialog()
            ' Nothing is copied if the dialog was not confirmed or no target code was entered.
            If oDuar.bOk = False Or oDuar.strCodDupl = "" Then Exit Sub
            ' Arguments are passed as the target code, the source code, then the dialog's bLing
            ' flag.
            If oClePaga.Duplica(oDuar.strCodDupl, Codice, oDuar.bLing) = False Then Exit Sub
            dcPaga.MoveLast()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally block disposes the dialog on every path, including the early Exit Sub
            ' calls.
            If Not oDuar Is Nothing Then oDuar.Dispose()
            oDuar = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bSwt As Boolean = False
        Try
            ' NTSCInt converts the code text before the deletability check. If the check returns
            ' False, no confirmation is shown.
            If oClePaga.IsCodpagaDeletable(NTSCInt(edTb_codpaga.Text)) = False Then Exit Sub
            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952085312500, "Cancellare la forma di pagamento?"))
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Yes
                    ' When the last remaining row is being deleted, binding is removed first so
                    ' the controls are not left bound to an empty table. bSwt records that binding
                    ' must be restored.
                    If dsPaga.Tables("TABPAGA").Rows.Count = 1 Then
                        bSwt = True
                        NTSFormClearDataBinding(Me)
                    End If
                    dcPaga.RemoveAt(dcPaga.Position)
                    ' The removal is persisted immediately by calling Salva with True.
                    oClePaga.Salva(True)
                    If bSwt = True Then
                        ' After the last row is deleted, a fresh record is created before binding
                        ' is restored, so the code editor is unlocked for input.
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcPaga, Me)
                        bSwt = False
                        edTb_codpaga.Enabled = True
                    Else
                        edTb_codpaga.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            ' If the error happened while binding was removed, binding is restored before the
            ' error is reported.
            If bSwt = True Then NTSFormAddDataBinding(dcPaga, Me)
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim bSwt As Boolean = False
        Dim dlgRes As DialogResult
        Try
            ' Validating the focused control first makes any edit still inside it part of the
            ' restore.
            ValidaLastControl()
            ' A call with sender Nothing skips the confirmation and restores straight away.
            If Not sender Is Nothing Then
                dlgRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952835468750, "Ripristinare le modifiche apportate al pagamento?"))
            Else
                dlgRes = DialogResult.Yes
            End If
            Select Case dlgRes
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Yes
                    ' A table whose only row is an unsaved added row gets the same unbind,
                    ' new-record and rebind treatment as deleting the last row.
                    If dsPaga.Tables("TABPAGA").Rows.Count = 1 And dsPaga.Tables("TABPAGA").Rows(0).RowState = DataRowState.Added Then
                        bSwt = True
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The restore uses the current position and the current filter of dcPaga.
                    oClePaga.Ripristina(dcPaga.Position, dcPaga.Filter)
                    If bSwt = True Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcPaga, Me)
                        bSwt = False
                        edTb_codpaga.Enabled = True
                    Else
                        edTb_codpaga.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            ' If the error happened while binding was removed, binding is restored before the
            ' error is reported.
            If bSwt = True Then NTSFormAddDataBinding(dcPaga, Me)
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim nPos As Integer = 0
        Try
            ' A zoom from the description editor acts as a record search. A zoom from any other
            ' control uses the standard zoom.
            If CType(edTb_despaga, NTSTextBox).Focused Then
                Dim oPage As New CLE__PATB
                ' Validating first makes any pending edit in the focused control count toward
                ' RecordIsChanged.
                ValidaLastControl()
                If oClePaga.RecordIsChanged Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 127791222149531250, "Salvare o ripristinare le modifiche prima di selezionare una nuova forma di pagamento"))
                    Exit Sub
                End If
                ' strIn is primed with the current code. After the zoom it holds the chosen code.
                NTSZOOM.strIn = edTb_codpaga.Text
                NTSZOOM.ZoomStrIn("ZOOMTABPAGA", DittaCorrente, oPage)
                If NTSZOOM.strIn <> edTb_codpaga.Text Then
                    ' This is a linear scan comparing the text of tb_codpaga. If nothing matches,
                    ' the current record stays where it was.
                    For nPos = 0 To dcPaga.List.Count - 1
                        If CType(dcPaga.Item(nPos), DataRowView)("tb_codpaga").ToString = NTSZOOM.strIn Then
                            dcPaga.Position = nPos
                            Exit For
                        End If
                    Next
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
