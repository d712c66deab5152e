' Event handlers for a form that searches documents and walks through the links between
' requirements and the orders that cover them, passing every validation and load to oCleNmrp. Tab
' 0 holds the filters. Leaving it for tab 1 loads the results grid through CaricaDocs. Tab 2 loads
' the impegni and ordini grids for the focused result row and can draw the flow. The level buttons
' move nLiv up and down, checking dttQueryHistory. bChiamatoDaChild and oCallParams let a caller
' skip straight to tab 2. The "exclude settled rows" flag is read on load and saved on closing.
Imports System
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports System.Data

Partial Public Class FRMDBNMRP
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    '****************************************************
    '*  Form Load - 06/2006
    '****************************************************
    Public Overridable Sub FRMDBNMRP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '
        Dim dttTemp As New DataTable
        '
        Try
            '
            Call InitControls()

            ' The setting is stored as "-1" or "0" by FormClosing, so CBool("-1") gives True and
            ' the default "0" gives False when nothing was saved yet.
            ckEscludi.Checked = CBool(oMenu.GetSettingBus("BSDBNMRP", "RECENT", ".", "Escludi_Righe_Saldate", "0", " ", "0"))

            ' Fills dttTemp with the current company's TABANAZ record. Only its first row is read,
            ' for the date of the last MRP run.
            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", "", dttTemp, "", "", "")
            If dttTemp.Rows.Count > 0 Then
                ' If no record is returned the label keeps its designer text, so the prefix is
                ' never shown without a date.
                lbLastElab.Text = oApp.Tr(Me, 128804881707757500, "Ultima elaborazione MRP: ") & dttTemp.Rows(0).Item("tb_dtulmrp").ToString
            End If
            ' dttTemp is only a scratch table here. Clearing it drops the row once the label has
            ' been built.
            dttTemp.Clear()
            '
            Call cbDirezione_SelectedIndexChanged(cbDirezione, Nothing)
            '
            Call GctlSetRoules()
            '
            tsNmrp.SelectedTabPageIndex = 0

            ' Default values are applied only when the form was opened without call parameters, so
            ' a caller's parameters are not overwritten before ActivatedFirst uses them.
            If oCallParams Is Nothing Then
                Call GctlApplicaDefaultValue(False)
            End If

        Catch exc As Exception
            ' Errors during load are reported, and the form still opens with whatever was set
            ' before the failure.
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '****************************************************
    '*  Form Shown - 06/2006
    '****************************************************
    Public Overridable Sub FRMDBNMRP_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        ' Runs once, on first activation, after Load, so any parameter passed by a calling program
        ' can jump straight to the flow tab.
        Try
            '
            bChiamatoDaChild = False
            '
            If oCallParams IsNot Nothing Then
                ' An empty strParam means a normal opening, and the user starts from the filters
                ' on tab 0.
                If oCallParams.strParam <> "" Then
                    ' Raised before the tab change so tsNmrp_SelectedPageChanged accepts a jump
                    ' from tab 0 directly to tab 2, instead of showing the "select a row first"
                    ' error.
                    bChiamatoDaChild = True

                    Me.Cursor = Cursors.WaitCursor

                    ' The results grid is filled from the caller's parameter rather than from the
                    ' filters on tab 0.
                    Call CaricaDocs(oCallParams.strParam)

                    ' Setting the index raises tsNmrp_SelectedPageChanged, which loads the impegni
                    ' and ordini grids from the focused result row while the flag is still True.
                    tsNmrp.SelectedTabPageIndex = 2
                End If
            End If
            '
        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Always lowered afterwards, so later manual 0→2 changes are checked again.
            bChiamatoDaChild = False

            If oCallParams IsNot Nothing Then
                ' Clearing strParam consumes the parameter, so it is not applied a second time.
                oCallParams.strParam = ""
            End If

            ' Restored here because the wait cursor is set only on the parameter path, and an
            ' exception must not leave it showing.
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    '
    '****************************************************
    '*  Form Closing
    '****************************************************
    Public Overridable Sub FRMDBNMRP_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Saving happens on every close, even if the user never touched the checkbox.
        Try
            ' Writes "-1" for checked and "0" for unchecked, the values Load turns back into a
            ' Boolean with CBool.
            oMenu.SaveSettingBus("BSDBNMRP", "RECENT", ".", _
                                    "Escludi_Righe_Saldate", _
                                    IIf(ckEscludi.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")


            ' A non-zero instance id means a TTSTNMRP instance was taken during this session. Zero
            ' means there is nothing to release.
            If oCleNmrp.lIITTstnmrp <> 0 Then
                oMenu.ResetTblInstId("TTSTNMRP", False, oCleNmrp.lIITTstnmrp)
            End If

        Catch exc As Exception
            ' A failure while saving or releasing is only reported. The close is not cancelled
            ' because e.Cancel is never set.
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '
    Public Overridable Sub FRMDBNMRP_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Keeps the scroll bars and the node panel in step when the form is resized.
        Try
            ' Scroll range is the part of the node panel that does not fit. For example, a panel
            ' 1200 high in a form 800 high gives a maximum of 400.
            VScrool.Maximum = pnNodi.Height - Me.Height
            HScrool.Maximum = pnNodi.Width - Me.Width

            ' Moving the panel by the negative scroll value scrolls it. With VScrool at 150,
            ' pnNodi.Top becomes -150 and the top 150 pixels are hidden.
            pnNodi.Top = VScrool.Value * -1
            pnNodi.Left = HScrool.Value * -1

            ' Sent to the back so the scroll bars stay drawn over the panel.
            pnNodi.SendToBack()

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Releases the form's data containers after closing. Any exception from disposal is swallowed
    ''' so closing always completes.
    ''' </summary>
    Public Overridable Sub FRMDBNMRP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcDocs.Dispose()
            dcImp.Dispose()
            dcOrd.Dispose()
            dsGri.Dispose()
        Catch ex As Exception

        End Try

    End Sub
#End Region

    '**************************************************** 
    'Zoom 
    '****************************************************
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        ' NTSFindControlForZoom picks the control to zoom on. When none is found the click does
        ' nothing.
        Dim objControl As Control
        Dim oPatb As CLE__PATB

        Try
            objControl = NTSFindControlForZoom()
            If objControl Is Nothing Then Exit Sub

            oPatb = New CLE__PATB

            ' The phase field needs its own zoom, because phases are looked up for the chosen
            ' article.
            If edFase.Focused Then
                ' Without an article there is nothing to list phases for, so the zoom stops with a
                ' message.
                If edArticolo.Text.Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128804833465231000, "Indicare un codice articolo valido prima di passare alla selezione delle fasi"))
                    Exit Sub
                End If
                '
                Call SetFastZoom(edFase.Text, oPatb)

                NTSZOOM.strIn = NTSCStr(edFase.Text)
                ' The article code is passed in strTipo to restrict the ZOOMARTFASI lookup.
                oPatb.strTipo = edArticolo.Text 'setto il tipo
                NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oPatb)
                ' The field is written back only when the zoom returned a different value, so an
                ' unchanged or cancelled choice does not raise a new change event.
                If NTSZOOM.strIn <> edFase.Text Then
                    edFase.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                ' Every other field uses the standard zoom for that control.
                Call NTSCallStandardZoom()
            End If
            '
        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Goes back one level in the flow navigation by reloading the grids for nLiv - 1.
    ''' </summary>
    Public Overridable Sub tlbLivPrec_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLivPrec.ItemClick
        Dim drLiv() As DataRow = Nothing
        Try
            ' At level 0 there is no previous level.
            If oCleNmrp.nLiv < 1 Then Exit Sub
            '
            If oCleNmrp.dttQueryHistory.Columns.Count = 0 Then Exit Sub
            ' An empty history, such as the one just cleared on entering tab 2, leaves nothing to
            ' go back to.
            If oCleNmrp.dttQueryHistory.Rows.Count = 0 Then Exit Sub

            ' Looks up the history row saved for the current level. For example, at nLiv = 2 it
            ' filters "liv = 2".
            drLiv = oCleNmrp.dttQueryHistory.Select("liv = " & oCleNmrp.nLiv.ToString)
            If drLiv.Length = 0 Then Exit Sub

            ' A level whose stored query is blank cannot be replayed, so the level is left
            ' unchanged.
            If NTSCStr(drLiv(0).Item("query")).Trim = "" Then Exit Sub

            ' The level goes down before reloading, so CaricaGrigliaImpegni receives the target
            ' level, 0 as progressive and empty strings, unlike tlbLivSucc which passes a new
            ' progressive.
            oCleNmrp.nLiv -= 1
            '
            Me.Cursor = Cursors.WaitCursor
            '
            If Not CaricaGrigliaImpegni(0, "", oCleNmrp.nLiv, "") Then Exit Sub
            ' The ordini grid is reloaded only after the impegni grid loaded successfully.
            If Not CaricaGrigliaOrdini() Then Exit Sub
            '
            grvImp.NTSMoveFirstRowColunn()
            ' Both grids go to their first row before the node is highlighted, so the highlight
            ' matches row 0.
            grvOrd.NTSMoveFirstRowColunn()
            grvImp.Focus()
            ' Highlights in the flow the node matching the current grid row.
            EvidenziaNodoDaGri(0)
            '
            If oCleNmrp.nLiv < 1 Then
                ' Reaching level 0 disables the button. For example, going from nLiv 1 to 0 turns
                ' it off.
                tlbLivPrec.Enabled = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Restored in Finally because every Exit Sub above would otherwise leave the wait
            ' cursor on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '********************************************************************
    'Pulsante -> cerca livelli successivi alla riga corrente di griglia 
    '********************************************************************
    Public Overridable Sub tlbLivSucc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLivSucc.ItemClick

        ' Filled by RitornaNewProgr. It stays 0 when the focused order leads to no further level.
        Dim nIITImp As Integer = 0
        Dim drImp As DataRow

        Try
            ' With no order rows there is no row to follow.
            If grvOrd.RowCount = 0 Then Exit Sub

            ' If nothing is focused, the first row is focused so the next read returns a row.
            If grvOrd.NTSGetCurrentDataRow Is Nothing Then grvOrd.FocusedRowHandle = 0

            Me.Cursor = Cursors.WaitCursor

            drImp = grvOrd.NTSGetCurrentDataRow

            ' The order's type, size index, number, year, series, line and rolling progressive
            ' identify it for RitornaNewProgr. A False result leaves the level unchanged.
            If Not oCleNmrp.RitornaNewProgr(NTSCStr(drImp.Item("oxx_tipork")), NTSCInt(drImp.Item("oindicetaglia")), NTSCInt(drImp.Item("onumord")), NTSCInt(drImp.Item("oanno")), NTSCStr(drImp.Item("oserie")), NTSCInt(drImp.Item("origa")), NTSCInt(drImp.Item("oprogrol")), nIITImp) Then Exit Sub

            ' No new progressive means the order has no next level, so nLiv is not raised.
            If nIITImp = 0 Then Exit Sub

            ' The level is raised only after a next level was found, so nLiv counts the levels
            ' actually entered.
            oCleNmrp.nLiv += 1

            'carico la griglia con i documenti di origine dei fabbisogni e i relativi
            'ordini a fornitore/produzione che li hanno soddisfatti

            If Not CaricaGrigliaImpegni(nIITImp, NTSCStr(drImp.Item("oxx_tipork")), oCleNmrp.nLiv, "") Then Exit Sub

            ' As in tlbLivPrec, the ordini grid is reloaded only when the impegni grid loaded.
            If Not CaricaGrigliaOrdini() Then Exit Sub

            ' Once a deeper level exists, the previous-level button is handled again through
            ' GctlSetVisEnab.
            Call GctlSetVisEnab(tlbLivPrec, False)

            ' The reference to the old order row is dropped before the grid moves to its first
            ' row.
            drImp = Nothing

            grvImp.NTSMoveFirstRowColunn()
            grvOrd.NTSMoveFirstRowColunn()

            ' Focus goes to the impegni grid, whose row 0 is the one highlighted next.
            grvImp.Focus()

            Call EvidenziaNodoDaGri(0)

        Catch exc As Exception

            ' Any error leaves nLiv as already changed. The cursor is reset in Finally.
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            '
            Me.Cursor = Cursors.Default
            '
        End Try

    End Sub
    '
    '****************************************************
    'Pulsante .: info documento
    '25/07/06 spostato al clickItem per x-fix
    '****************************************************
    Public Overridable Sub tlbApriDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
        ' Opens the document of whichever grid holds focus: 0 for impegni, 1 for ordini. If
        ' neither has focus, nothing happens.
        Try

            If grImp.ContainsFocus Then
                Call ApriDoc(0)
            End If
            If grOrd.ContainsFocus Then
                Call ApriDoc(1)
            End If

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '
    '****************************************************
    '* Crea Grafico 
    '****************************************************
    Public Overridable Sub tlbCreaGrafico_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaGrafico.ItemClick

        ' Builds the flow graph on demand. This is the path used when automatic graph creation is
        ' off.
        Try
            Me.Cursor = Cursors.WaitCursor

            Call CalcolaFlusso()

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    '
    '****************************************************
    '*  Legenda
    '****************************************************
    Public Overridable Sub tlbLegenda_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLegenda.ItemClick
        ' Shows the meaning of the order and requirement abbreviations used in the grids and the
        ' graph. The text goes through oApp.Tr.
        Try
            oApp.MsgBoxInfo(oApp.Tr(Me, 128807388474916000, "Tipi ordini/disponibilità" & Chr(13) & Chr(10) & _
                                                                                    "Esist. = Esistenza" & Chr(13) & Chr(10) & _
                                                                                    "OF = Ordine a fornitore" & Chr(13) & Chr(10) & _
                                                                                    "OFA = Ordine fornitore aperto" & Chr(13) & Chr(10) & _
                                                                                    "POF = Prop. d'ordine a fornitore" & Chr(13) & Chr(10) & _
                                                                                    "OP = Ordine di produzione" & Chr(13) & Chr(10) & _
                                                                                    "POP = Prop. d'ordine di produzione" & Chr(13) & Chr(10) & _
                                                                                    "IT(C) = Impegno di trasferimento (carico)" & Chr(13) & Chr(10) & _
                                                                                    "PIT(C) = Prop. impegno di trasferimento (carico)" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                                                                    "Tipi fabbisogni/impegni" & Chr(13) & Chr(10) & _
                                                                                    "IC = Impegno cliente" & Chr(13) & Chr(10) & _
                                                                                    "ICA = Impegno cliente aperto" & Chr(13) & Chr(10) & _
                                                                                    "ICO = Impegno di commessa" & Chr(13) & Chr(10) & _
                                                                                    "LP = Lista di produzione" & Chr(13) & Chr(10) & _
                                                                                    "FI = Fabbisogno implicito (esistenza negativa)" & Chr(13) & Chr(10) & _
                                                                                    "TASK = Approvv. interni da Project management" & Chr(13) & Chr(10) & _
                                                                                    "IP = Impegno di produzione" & Chr(13) & Chr(10) & _
                                                                                    "PIP = Prop. d'ordine di produzione" & Chr(13) & Chr(10) & _
                                                                                    "IT = Impegno di trasferimento (scarico)" & Chr(13) & Chr(10) & _
                                                                                    "PIT = Prop. impegno di trasferimento (scarico)" & Chr(13) & Chr(10) & _
                                                                                    "LIBERA = Disponibilità inutilizzata/scorta"))

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '   
    '****************************************************
    '*  Stampa singola
    '****************************************************
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        ' Argument 1 is used for the single print button and argument 0 for the video print
        ' button.
        Try
            Call Stampa(1)

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '
    '****************************************************
    '* Stampa Video 
    '****************************************************
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick

        Try

            Call Stampa(0)

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '
    '****************************************************
    'Pulsante  imposta stampante
    '****************************************************
    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick

        ' Unlike the other toolbar handlers, this call is not wrapped in Try, so an exception from
        ' ReportImposta is not passed to GestError.
        Call oMenu.ReportImposta(Me)

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the focused control, so help opens the same way as pressing the key.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Close raises FormClosing and FormClosed, which save the setting, release the instance
        ' and dispose the data.
        Close()
    End Sub
    '****************************************************
    'Cod.articolo
    '****************************************************
    Public Overridable Sub edArticolo_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edArticolo.ValidatedAndChanged
        Dim strErr As String = ""

        Try
            ' Until oCleNmrp exists, such as during initialisation, changes are not validated.
            If oCleNmrp Is Nothing Then Exit Sub

            ' Codes are validated in upper case. Text is reassigned only when it differs, which
            ' avoids a needless change.
            If edArticolo.Text <> edArticolo.Text.ToUpper Then
                edArticolo.Text = edArticolo.Text.ToUpper
            End If

            ' On success strErr holds the text shown in lbArticolo. On failure the previous value
            ' is restored.
            If Not oCleNmrp.edArticolo_ValidatedAndChanged(edArticolo.Text, strErr) Then
                edArticolo.Text = NTSCStr(edArticolo.OldEditValue)
            Else
                lbArticolo.Text = strErr
            End If

            ' The phase is reset to "0" after every article change, valid or not, because phases
            ' belong to the article.
            edFase.Text = "0"

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '****************************************************
    'Fase
    '****************************************************
    Public Overridable Sub edFase_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edFase.ValidatedAndChanged
        Dim strErr As String = ""

        Try
            If oCleNmrp Is Nothing Then Exit Sub

            ' The phase is checked together with the current article code. An invalid phase puts
            ' back the old value.
            If Not oCleNmrp.edFase_ValidatedAndChanged(NTSCInt(edFase.Text), edArticolo.Text, strErr) Then
                edFase.Text = NTSCStr(edFase.OldEditValue)
            Else
                lbFase.Text = strErr
            End If

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '****************************************************
    'Magazzino
    '****************************************************
    Public Overridable Sub edMagaz_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edMagaz.ValidatedAndChanged
        Dim strErr As String = ""

        Try
            If oCleNmrp Is Nothing Then Exit Sub

            ' Works like the phase check: a rejected warehouse restores OldEditValue, and an
            ' accepted one shows strErr in lbMagaz.
            If Not oCleNmrp.edMagaz_ValidatedAndChanged(NTSCInt(edMagaz.Text), strErr) Then
                edMagaz.Text = NTSCStr(edMagaz.OldEditValue)
            Else
                lbMagaz.Text = strErr
            End If

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '****************************************************
    'Commessa
    '****************************************************
    Public Overridable Sub edCommeca_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCommeca.ValidatedAndChanged
        Dim strErr As String = ""

        Try
            If oCleNmrp Is Nothing Then Exit Sub

            ' Same pattern for the job order code. The label shows what the check returned in
            ' strErr.
            If Not oCleNmrp.edCommeca_ValidatedAndChanged(NTSCInt(edCommeca.Text), strErr) Then
                edCommeca.Text = NTSCStr(edCommeca.OldEditValue)
            Else
                lbCommeca.Text = strErr
            End If

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '
    '****************************************************
    '* Cambio direzione 
    '****************************************************

    Public Overridable Sub cbDirezione_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDirezione.SelectedIndexChanged
        Try
            ' Direction "O" disables the impegno frame. Any other value disables the ordine frame.
            ' The other frame is passed to GctlSetVisEnab. Load also runs this to set the starting
            ' state.
            If cbDirezione.SelectedValue <> "O" Then
                fmOrdine.Enabled = False
                Call GctlSetVisEnab(fmImpegno, False)
            Else
                Call GctlSetVisEnab(fmOrdine, False)
                fmImpegno.Enabled = False
            End If

            Exit Sub
        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '
    '****************************************************
    'Cambio delle finestre 
    '****************************************************
    Public Overridable Sub tsNmrp_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsNmrp.SelectedPageChanged

        Dim bResetTab As Boolean = False

        Try
            '
            tlbLivPrec.Enabled = False
            ' All buttons that depend on a page are switched off on every change. Only the tab 2
            ' branch turns some of them back on.
            tlbLivSucc.Enabled = False
            tlbApriDoc.Enabled = False
            tlbCreaGrafico.Enabled = False
            tlbStampa.Enabled = False
            tlbStampaVideo.Enabled = False

            ' The caption is cleared on every change and is not set again in this handler.
            lbCaption.Text = ""
            '
            If e.PrevPage.Equals(tsNmrp.TabPages(0)) And _
                            e.Page.Equals(tsNmrp.TabPages(2)) And Not bChiamatoDaChild Then
                '
                oApp.MsgBoxErr(oApp.Tr(Me, 128804873334317500, "Prima di passare alla visualizzazione del flusso occorre selezionare la riga di griglia da utilizzare come nodo di partenza"))
                ' Going from filters straight to the flow is refused unless bChiamatoDaChild is
                ' set. Setting tab 0 raises this handler again, and that inner call matches none
                ' of the branches.
                bResetTab = VaiTabZero()
                '
            ElseIf e.Page.Equals(tsNmrp.TabPages(1)) Then
                '
                If e.PrevPage.Equals(tsNmrp.TabPages(0)) Then
                    '
                    If Not CaricaDocs("") Then
                        ' Results are loaded each time tab 1 is entered from tab 0. If loading
                        ' fails the user is sent back to the filters.
                        bResetTab = VaiTabZero()
                        Exit Sub
                    End If

                ElseIf e.PrevPage.Equals(tsNmrp.TabPages(2)) Then

                    ' Coming back from the flow keeps the loaded results and only gives the grid
                    ' focus.
                    grDocs.Focus()

                End If

            ElseIf e.Page.Equals(tsNmrp.TabPages(2)) Then
                '
                oCleNmrp.nLiv = 0
                ' Entering the flow always restarts at level 0 with an empty history, so
                ' tlbLivPrec finds nothing to go back to at first.
                oCleNmrp.dttQueryHistory.Clear()
                '
                If grvDocs.RowCount = 0 Then
                    ' Reached from tab 1, or from tab 0 when called by a child. An empty results
                    ' grid sends the user back to tab 0.
                    oApp.MsgBoxErr(oApp.Tr(Me, 128807413350824000, "Nella griglia dei risultati non sono presenti righe"))
                    bResetTab = VaiTabZero()
                    Exit Sub
                End If

                ' A result row must be focused, because its progressive and type drive the load
                ' below.
                If grvDocs.NTSGetCurrentDataRow Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128807466965942000, "Posizionarsi prima su una riga della griglia 'Risultati ricerca'"))
                    bResetTab = VaiTabZero()
                    Exit Sub
                End If

                '
                If Not CaricaGrigliaImpegni(NTSCInt(grvDocs.NTSGetCurrentDataRow()("dtta_progr")), NTSCStr(grvDocs.NTSGetCurrentDataRow()("dxx_dstipork")), oCleNmrp.nLiv, "") Then
                    ' The focused row's dtta_progr and dxx_dstipork start the impegni load at
                    ' level 0. If the load fails, the user goes back to tab 0.
                    bResetTab = VaiTabZero()
                    Exit Sub
                Else
                    grvDocs.NTSGetCurrentDataRow()("dxx_visto") = "S"
                    ' The row is marked as viewed. AcceptChanges stops that mark from counting as
                    ' a pending change of the table.
                    grvDocs.NTSGetCurrentDataRow.AcceptChanges()
                    Call CaricaGrigliaOrdini()
                End If
                '
                Call GctlSetVisEnab(tlbApriDoc, False)
                ' Only the document, graph and print buttons are offered again. The level buttons
                ' stay off until tlbLivSucc is used.
                Call GctlSetVisEnab(tlbCreaGrafico, False)
                Call GctlSetVisEnab(tlbStampa, False)
                Call GctlSetVisEnab(tlbStampaVideo, False)

                If tlbAutoCreaGrafico.Checked Then
                    ' tlbAutoCreaGrafico chooses between drawing the flow now and clearing any
                    ' previous drawing.
                    Call CalcolaFlusso()
                Else
                    Call PulisciFlusso()
                End If
            End If
            '
        Catch exc As Exception
            ' An error leaves the tab selected with whatever was loaded.
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            '
            Me.Cursor = Cursors.Default
            '
        End Try

    End Sub

    ''' <summary>
    ''' Selecting tab 0 raises tsNmrp_SelectedPageChanged. The function returns True, or False by
    ''' default when an exception is caught.
    ''' </summary>
    Public Overridable Function VaiTabZero() As Boolean
        Try
            tsNmrp.SelectedTabPageIndex = 0
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '****************************************************
    'Doppio click su riga griglia documenti trovati
    '****************************************************
    Public Overridable Sub grvDocs_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grvDocs.DoubleClick
        ' A double click with no focused row does nothing.
        Try
            If grvDocs.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            ' Selecting tab 2 runs the same checks and loads as choosing the tab by hand.
            tsNmrp.SelectedTabPageIndex = 2

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '****************************************************
    'Enter sulla griglia impegni
    '****************************************************
    Public Overridable Sub grImp_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grImp.Enter
        Try
            ' The flow highlight follows the impegni grid each time it receives focus.
            Call EvidenziaNodoDaGri(0)
        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '****************************************************
    'Change riga griglia impegni
    '****************************************************
    Public Overridable Sub grvImp_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvImp.NTSFocusedRowChanged
        Try
            ' Every change of the focused impegni row reloads the ordini grid and then moves the
            ' highlight, so both stay in line with the selected row.
            Call CaricaGrigliaOrdini()

            Call EvidenziaNodoDaGri(0)

        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
