Imports SytaVan.CLN__STD

' The members of the due-dates window that its handlers call
' (state of the toolbar, save, company data, colours, total of the ticked rows), and the handlers
' of the toolbar items that no code joined (Strumenti menu, e-mail, exit).
Partial Public Class FRMCGSCAD
    Inherits FRM__CHIL

    ''' <summary>0: no due dates open (only Nuovo/Apri); 1: due dates open in the grid.</summary>
    Public Overridable Sub SetStato(ByVal nStato As Integer)
        Dim bAperto As Boolean = (nStato = 1)
        If Not bAperto Then
            grScad.DataSource = Nothing
            If Not dsScad Is Nothing Then dsScad.Clear()
            strLastWhereOpen = ""
            edTotSel.Text = "0"
        End If
        tlbNuovo.Enabled = Not bAperto
        If FRIENDLY = True AndAlso NTSCDate(Now.ToShortDateString) > NTSCDate(oApp.ActKey.DataScad) Then tlbNuovo.Enabled = False
        tlbApri.Enabled = Not bAperto
        tlbIntegr.Enabled = Not bAperto
        tlbRipristina.Enabled = bAperto
        tlbRecNuovo.Enabled = bAperto
        tlbRecSalva.Enabled = bAperto
        tlbRecCancella.Enabled = bAperto
        tlbRecRipristina.Enabled = bAperto
        tlbRecDividi.Enabled = bAperto
        tlbNavigazione.Enabled = bAperto
        tlbRigheSel.Enabled = bAperto
        tlbRigheDesel.Enabled = bAperto
        tlbRigheCambioSca.Enabled = bAperto
        tlbJoinScad.Enabled = bAperto
        tlbCompensa.Enabled = bAperto
        tlbGenEffetto.Enabled = bAperto
        tlbGetAssegno.Enabled = bAperto
        tlbEmail.Enabled = bAperto
        grvScad.Enabled = bAperto
        If bAperto Then ColoraGriglia()
        CalcolaSaldoSpunte()
    End Sub

    ''' <summary>
    ''' Saves the edits of the grid (asking first); False when the operator cancels or the entity
    ''' refuses them, so that the caller stops.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Return True
            Select Case grvScad.NTSSalvaRigaCorrente(dcScad, oCleScad.RecordIsChanged, False)
                Case NTSTipoSave.nts_NoSave
                    Return False
                Case NTSTipoSave.nts_Ripristina
                    oCleScad.Ripristina()
                    ColoraGriglia()
                    CalcolaSaldoSpunte()
                Case NTSTipoSave.nts_Record
                    If Not oCleScad.Salva(False) Then Return False
                    ColoraGriglia()
                    CalcolaSaldoSpunte()
            End Select
            Return True
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Return False
        End Try
    End Function

    ''' <summary>The window's title without its company.</summary>
    Public strTitolo As String = ""

    ''' <summary>
    ''' The company's data for the entity (and the window's title), through oMenu.CambioDitta as
    ''' 075 FRMVEBANC does: on loading the window's company; with bCambio the one the operator picks
    ''' (allowed for the program's modules; none picked: the window stays on its own). The switch is
    ''' shown when there are companies to go to.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(Optional ByVal bCambio As Boolean = False) As Boolean
        Dim bCambioVisibile As Boolean = False
        Dim bCambioAbilitato As Boolean = False
        Try
            Dim strDitta As String = oMenu.CambioDitta(oCallParams, If(bCambio, "", DittaCorrente), "BNCGSCAD", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, _
                                                       ModuliPtn, ModuliPtnExt, bCambioVisibile, bCambioAbilitato)
            If strDitta = "" Then Return bCambio
            If Not bCambioVisibile Or Not bCambioAbilitato Then
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(tlbCambioDitta, True)
            End If
            If strTitolo = "" Then strTitolo = Me.Text
            DittaCorrente = strDitta
            oCleScad.strDittaCorrente = DittaCorrente
            ' The new treasury follows the company's module mask, as Init reads it.
            bNuovaTesoreria = (oMenu.ModuliSupDittaDitt(DittaCorrente) And 1024) <> 0
            oCleScad.IsNuovaTesoreria = bNuovaTesoreria
            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, strTitolo)
            If Not oCleScad.LeggiDatiDitta(DittaCorrente) Then Return False
            If oCleScad.dttAnaz.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130047100000000001, "Dati della ditta |" & DittaCorrente & "| non trovati"))
                Return False
            End If
            Return True
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Return False
        End Try
    End Function

    ''' <summary>The colours of every row (amount sign, overdue, payment type, ABI/CAB check, unpaid).</summary>
    Public Overridable Sub ColoraGriglia()
        If dsScad Is Nothing OrElse Not dsScad.Tables.Contains("SCADEN") Then Exit Sub
        For Each dtr As DataRow In dsScad.Tables("SCADEN").Rows
            If dtr.RowState <> DataRowState.Deleted Then oCleScad.ColoraGriglia_Riga(dtr)
        Next
    End Sub

    ''' <summary>The sum of the amounts of the ticked rows into edTotSel.</summary>
    Public Overridable Sub CalcolaSaldoSpunte()
        Dim dTot As Decimal = 0
        If Not dsScad Is Nothing AndAlso dsScad.Tables.Contains("SCADEN") AndAlso dsScad.Tables("SCADEN").Columns.Contains("xx_selriga") Then
            For Each dtr As DataRow In dsScad.Tables("SCADEN").Select("xx_selriga = 'S'")
                dTot += NTSCDec(dtr("sc_importo"))
            Next
        End If
        edTotSel.Text = dTot.ToString(oApp.FormatImporti)
    End Sub

    ''' <summary>
    ''' Whether the current row may be deleted: a row in a presentation batch or already paid is
    ''' deleted only when the operator confirms.
    ''' </summary>
    Public Overridable Function OperazioneConsentita() As Boolean
        Dim dtr As DataRow = grvScad.NTSGetCurrentDataRow()
        If dtr Is Nothing Then Return False
        If NTSCStr(dtr("sc_fldis")) = "S" OrElse NTSCStr(dtr("sc_flsaldato")) = "S" Then
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130047100000000002, "La scadenza è autorizzata o saldata. Eliminarla comunque?")) <> DialogResult.Yes Then Return False
        End If
        Return True
    End Function

    ''' <summary>The columns of the new treasury (sub-type, authorisation note, expected date ...) only when it is on.</summary>
    Public Overridable Sub SetVisibilitaNuovaTesoreria()
        For Each col As NTSGridColumn In New NTSGridColumn() {sc_codstpg, xx_codstpg, sc_codnaut, xx_codnaut, sc_dtprevip, sc_fldatprbl, sc_datscadorig}
            col.Visible = bNuovaTesoreria
        Next
    End Sub

    ''' <summary>Opens again the due dates of the last filter (after a job that wrote them).</summary>
    Public Overridable Sub RiapriScadenze()
        If oCleScad.Apri(strLastWhereOpen, dsScad) = False Then Exit Sub
        dcScad.DataSource = dsScad.Tables("SCADEN")
        dsScad.AcceptChanges()
        grScad.DataSource = dcScad
        SetStato(1)
    End Sub

    Public Overridable Sub ImpostaSelezione(ByVal strVal As String)
        If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Exit Sub
        grvScad.NTSSalvaCella()
        Dim bChanges As Boolean = oCleScad.bHasChanges
        For Each drv As DataRowView In dcScad.List
            Dim st As DataRowState = drv.Row.RowState
            drv.Row("xx_selriga") = strVal
            If st = DataRowState.Unchanged Then drv.Row.AcceptChanges()
        Next
        oCleScad.bHasChanges = bChanges
        CalcolaSaldoSpunte()
    End Sub

    Public Overridable Sub tlbRigheSel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRigheSel.ItemClick
        Try
            ImpostaSelezione("S")
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRigheDesel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRigheDesel.ItemClick
        Try
            ImpostaSelezione("N")
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>A new due date, asked once, for all the ticked rows; then saved.</summary>
    Public Overridable Sub tlbRigheCambioSca_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRigheCambioSca.ItemClick
        Try
            If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Exit Sub
            grvScad.NTSSalvaCella()
            Dim dtrSel() As DataRow = dsScad.Tables("SCADEN").Select("xx_selriga = 'S'")
            If dtrSel.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130047100000000003, "Selezionare prima le scadenze da modificare"))
                Exit Sub
            End If
            Dim strData As String = oApp.InputBoxNew(oApp.Tr(Me, 130047100000000004, "Nuova data di scadenza"), NTSCDate(dtrSel(0)("sc_datsca")).ToShortDateString)
            If strData = "" Then Exit Sub
            If Not IsDate(strData) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130047100000000005, "Data non valida"))
                Exit Sub
            End If
            For Each dtr As DataRow In dtrSel
                dtr("sc_datsca") = NTSCDate(strData)
            Next
            If Not oCleScad.Salva(False) Then Exit Sub
            ColoraGriglia()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbJoinScad_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbJoinScad.ItemClick
        Try
            If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Exit Sub
            If Salva() = False Then Exit Sub
            If Not oCleScad.UnisciScadenze() Then Exit Sub
            ColoraGriglia()
            CalcolaSaldoSpunte()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbCompensa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCompensa.ItemClick
        Try
            If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Exit Sub
            If Salva() = False Then Exit Sub
            If Not oCleScad.CompensaScadenze() Then Exit Sub
            RiapriScadenze()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbGenEffetto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenEffetto.ItemClick
        Try
            If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Exit Sub
            If Salva() = False Then Exit Sub
            If Not oCleScad.GeneraEffetto() Then Exit Sub
            RiapriScadenze()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The cheque received for the ticked rows (or the current one): bank, branch and number asked
    ''' in FRMCGVIAS, written on the rows and saved.
    ''' </summary>
    Public Overridable Sub tlbGetAssegno_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGetAssegno.ItemClick
        Dim frmVias As FRMCGVIAS = Nothing
        Try
            If dsScad Is Nothing OrElse grScad.DataSource Is Nothing Then Exit Sub
            grvScad.NTSSalvaCella()
            Dim dtrSel() As DataRow = dsScad.Tables("SCADEN").Select("xx_selriga = 'S'")
            If dtrSel.Length = 0 AndAlso Not grvScad.NTSGetCurrentDataRow() Is Nothing Then dtrSel = New DataRow() {grvScad.NTSGetCurrentDataRow()}
            If dtrSel.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130047100000000006, "Selezionare prima le scadenze pagate con l'assegno"))
                Exit Sub
            End If
            frmVias = CType(NTSNewFormModal("FRMCGVIAS"), FRMCGVIAS)
            frmVias.Init(oMenu, oCallParams, DittaCorrente)
            frmVias.oClescad = oCleScad
            frmVias.ShowDialog()
            If Not frmVias.bOk Then Exit Sub
            For Each dtr As DataRow In dtrSel
                dtr("sc_abi") = NTSCInt(frmVias.edAbi.Text)
                dtr("sc_cab") = NTSCInt(frmVias.edCab.Text)
                dtr("sc_banc1") = frmVias.edBanc1.Text
                dtr("sc_banc2") = frmVias.edBanc2.Text
                dtr("sc_numcc") = frmVias.edNum.Text
            Next
            If Not oCleScad.Salva(False) Then Exit Sub
            ColoraGriglia()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            If Not frmVias Is Nothing Then frmVias.Dispose()
        End Try
    End Sub

    ''' <summary>The e-mail console on the account of the current due date.</summary>
    Public Overridable Sub tlbEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick
        Dim oDp As New CLE__CLDP
        Try
            Dim dtr As DataRow = grvScad.NTSGetCurrentDataRow()
            If dtr Is Nothing Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128252614393996000, "Posizionarsi prima su una scadenza"))
                Exit Sub
            End If
            oDp.strPar1 = "BNCGSCAD"
            oDp.dPar1 = NTSCInt(dtr("sc_conto"))
            oMenu.RunChild("SytaVan", "FRMEMCMAI", oApp.Tr(Me, 129048283640958247, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", oDp, "", False, False)
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            If Salva() = False Then Exit Sub
            If Not LeggiDatiDitta(True) Then Exit Sub
            SetStato(0)
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' The FormClosing handler saves (or stops the close).
            Me.Close()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>The total of the ticked rows follows the ticks.</summary>
    Public Overridable Sub grvScad_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvScad.CellValueChanged
        Try
            If Not e.Column Is Nothing AndAlso e.Column.FieldName = "xx_selriga" Then CalcolaSaldoSpunte()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
End Class
