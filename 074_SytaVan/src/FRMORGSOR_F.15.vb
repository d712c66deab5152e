' Handles the zoom toolbar button by opening the lookup that fits whichever control has focus,
' then writing the chosen code back into that control. Header fields go through NTSZOOM.ZoomStrIn
' with a named lookup and the oMenu parameter object. The document type and number fields instead
' open FRMORSEDO modally, load the chosen document keys into the header and call
' tlbApri_ItemClick. Grid cells of grvRighe are handled by focused column; the article lookup can
' also return several articles, which are appended as new rows and saved through
' oCleGsor.RecordSalva. After a zoom on warehouse, VAT, counter-account or year fields,
' oCleGsor.CaricaTabelleCache reloads the cached tables.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQLC
Imports System.Math


Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

    ''' <summary>
    ''' Each branch reads NTSZOOM.strIn after ZoomStrIn as the lookup's result and writes it to the
    ''' field only when it differs from the current text, so an unchanged value is never written
    ''' back.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oCtrl As Control = Nothing
        ' A fresh parameter object for each click, filled differently by each branch; it hides the
        ' form's own oMenu, which is why the document lookup passes Me.oMenu explicitly.
        Dim oMenu As New CLE__PATB
        Dim strErrore As String
        Dim FRMORSEDO As FRMORSEDO = Nothing
        Dim oParamSedo As CLE__CLDP

        Try
            If edEt_conto.Focused = True Then
                SetFastZoom(edEt_conto.Text, oMenu)
                NTSZOOM.strIn = edEt_conto.Text
                oMenu.bVisGriglia = True
                oMenu.bTipoProposto = True
                oMenu.nMastro = 0
                ' Reads the document type from the first row of TESTA: types R, Q and V look up
                ' customers, every other type looks up suppliers.
                Select Case dsGsor.Tables("TESTA").Rows(0)("et_tipork").ToString
                    Case "R", "Q", "V"
                        oMenu.strTipo = "C" 'CLIENTI
                    Case Else
                        oMenu.strTipo = "F" 'Fornitori
                End Select
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oMenu)
                If NTSZOOM.strIn <> edEt_conto.Text Then
                    edEt_conto.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edEt_coddest.Focused = True Or edEt_coddest2.Focused = True Then
                ' Shared branch for both destination fields: the focused one supplies the starting
                ' text and receives the result.
                If edEt_coddest.Focused Then
                    SetFastZoom(edEt_coddest.Text, oMenu)
                    NTSZOOM.strIn = edEt_coddest.Text
                Else
                    SetFastZoom(edEt_coddest2.Text, oMenu)
                    NTSZOOM.strIn = edEt_coddest2.Text
                End If

                ' Limits the destination lookup to the account currently held by oCleGsor.
                oMenu.lContoCF = oCleGsor.lContoCF
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oMenu)
                If edEt_coddest.Focused Then
                    If NTSZOOM.strIn <> edEt_coddest.Text Then
                        edEt_coddest.NTSTextDB = NTSZOOM.strIn
                    End If
                Else
                    If NTSZOOM.strIn <> edEt_coddest2.Text Then
                        edEt_coddest2.NTSTextDB = NTSZOOM.strIn
                    End If
                End If

            ElseIf Me.edNumDoc.Focused = True Or cbTipoDoc.Focused Then
                ' While tsGsor is visible the document selection form is not opened.
                Dim bCnt As Boolean = tsGsor.Visible
                If bCnt Then Exit Sub
                FRMORSEDO = NTSNewFormModal("FRMORSEDO")
                oParamSedo = New CLE__CLDP
                oParamSedo.strPar1 = cbTipoDoc.SelectedValue.ToString
                oParamSedo.strPar2 = edSerieDoc.Text
                oParamSedo.strPar3 = edAnnoDoc.Text

                FRMORSEDO.Init(Me.oMenu, oParamSedo, DittaCorrente, Nothing)
                FRMORSEDO.InitEntity(oCleGsor)
                FRMORSEDO.ShowDialog()
                ' When bPar1 comes back False the form returned no choice, so no document is
                ' opened.
                If oParamSedo.bPar1 = False Then Exit Sub
                If FRMORSEDO.dttOut IsNot Nothing Then
                    ' Keeps a copy in dttOpens and empties the form's table before the form is
                    ' disposed in Finally.
                    dttOpens = FRMORSEDO.dttOut.Copy()
                    FRMORSEDO.dttOut.Clear()
                    FRMORSEDO.dttOut = Nothing
                End If

                ' With more than one selected document the header takes the keys of the first row
                ' and both navigation buttons are turned off through GctlSetVisEnab. Otherwise
                ' dttOpens is emptied and series and number come from strPar2 and strPar4 returned
                ' by the form.
                If dttOpens.Rows.Count > 1 Then
                    GctlSetVisEnab(tlbApriDocPrec, False)
                    GctlSetVisEnab(tlbApriDocSucc, False)

                    cbTipoDoc.SelectedValue = dttOpens.Rows(0)("td_tipork").ToString
                    edAnnoDoc.Text = dttOpens.Rows(0)("td_anno").ToString
                    edSerieDoc.Text = dttOpens.Rows(0)("td_serie").ToString
                    edNumDoc.Text = dttOpens.Rows(0)("td_numord").ToString

                Else
                    dttOpens.Clear()

                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False

                    edSerieDoc.Text = oParamSedo.strPar2
                    edNumDoc.Text = oParamSedo.strPar4
                End If

                ' Opens the document whose keys now sit in the header fields.
                tlbApri_ItemClick(Me, Nothing)

            ElseIf Me.edEt_cab.Focused = True Then
                ' The ABI text goes in strDescr to narrow the CAB lookup. strIn starts empty
                ' instead of holding the current code, and an empty result is ignored.
                SetFastZoom(Me.edEt_cab.Text, oMenu)
                oMenu.strDescr = edEt_abi.Text
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oMenu)
                If NTSZOOM.strIn <> edEt_cab.Text And NTSZOOM.strIn <> "" Then
                    edEt_cab.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf Me.edSerieDoc.Focused = True Then
                ' The series lookup needs a year; a year that converts to 0 stops with a message
                ' before any dialog opens.
                If NTSCInt(edAnnoDoc.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno"))
                    Exit Sub
                End If

                SetFastZoom(edSerieDoc.Text, oMenu)
                ' Document type travels in strDescr and the year in lContoCF; the result is read
                ' from oMenu.strOut rather than NTSZOOM.strIn.
                oMenu.strDescr = NTSCStr(cbTipoDoc.SelectedValue)
                oMenu.lContoCF = NTSCInt(edAnnoDoc.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, oMenu)

                If oMenu.strOut <> "" Then
                    edSerieDoc.NTSTextDB = oMenu.strOut
                End If
            Else
                ' Any other focused control: only a control whose type name contains NTSGrid gets
                ' the per-column handling below, and every other control gets the standard zoom.
                oCtrl = NTSFindControlForZoom()
                If oCtrl Is Nothing Then Exit Sub
                If oCtrl.GetType().ToString().IndexOf("NTSGrid") > -1 Then
                    SetFastZoom(NTSCStr(grvRighe.EditingValue), oMenu)
                    If grvRighe.FocusedColumn.Equals(ec_codart) Then
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        ' The article lookup receives warehouse and price list from the header and
                        ' the account from oCleGsor.
                        oMenu.nMagaz = NTSCInt(edEt_magaz.Text)
                        oMenu.nListino = NTSCInt(edEt_listino.Text)
                        oMenu.lContoCF = oCleGsor.lContoCF
                        oMenu.bTipoProposto = False
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oMenu)

                        'FIX ART. COMP.
                        If NTSZOOM.strIn = "*" Then

                            ' A result of "*" means oMenu.oParam holds a DataTable of articles.
                            ' Row 0 fills the focused row and is then deleted, and each remaining
                            ' row becomes a new line. For example, with 3 rows the focused cell
                            ' gets the first code and quantity 1 if xxo_codtagl is 0, the current
                            ' row is saved, and 2 rows are appended.
                            If oMenu.oParam IsNot Nothing Then
                                If DirectCast(oMenu.oParam, DataTable).Rows.Count > 0 Then

                                    ' If the first code already equals the focused value the cell
                                    ' is not rewritten, but row 0 is still removed below.
                                    If NTSCStr(DirectCast(oMenu.oParam, DataTable).Rows(0)("codart")) <> NTSCStr(grvRighe.GetFocusedValue) Then
                                        grvRighe.SetFocusedValue(NTSCStr(DirectCast(oMenu.oParam, DataTable).Rows(0)("codart")))
                                        If DirectCast(oMenu.oParam, DataTable).Rows.Count > 1 Then
                                            If NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) = 0 Then
                                                grvRighe.NTSGetCurrentDataRow("ec_quant") = 1
                                            End If
                                        End If
                                    End If
                                    DirectCast(oMenu.oParam, DataTable).Rows(0).Delete()
                                    DirectCast(oMenu.oParam, DataTable).AcceptChanges()

                                    ' bInInsertArticoDaZoom is set while component rows are
                                    ' inserted; Finally clears it again on early exit or
                                    ' exception.
                                    If DirectCast(oMenu.oParam, DataTable).Rows.Count > 0 Then
                                        'Salvo CONTESTO DOCUMENTO CORRENTE
                                        oCleGsor.bInInsertArticoDaZoom = True
                                        ' If the current row cannot be saved, no component is
                                        ' added.
                                        If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
                                            Exit Sub
                                        End If
                                        'Inserisco gli articoli componenti
                                        Dim row As DataRow
                                        ' Each component is appended to dttEC and filled through
                                        ' index Count - 1, which is the row just added.
                                        For Each row In DirectCast(oMenu.oParam, DataTable).Rows
                                            oCleGsor.dttEC.Rows.Add(oCleGsor.dttEC.NewRow)
                                            With oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1)
                                                .Item("codditt") = "."
                                                .Item("codditt") = DittaCorrente
                                                .Item("ec_codart") = row.Item("codart").ToString
                                                ' Quantity defaults to 1 only when xxo_codtagl is 0.
                                                If NTSCInt(.Item("xxo_codtagl")) = 0 Then
                                                    .Item("ec_quant") = 1
                                                End If

                                            End With
                                            'Salvo CONTESTO DOCUMENTO CORRENTE
                                            If oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing) = False Then
                                                ' A component row whose save fails is deleted so it
                                                ' does not stay in dttEC.
                                                oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1).Delete()
                                            End If
                                        Next

                                        oCleGsor.bInInsertArticoDaZoom = False
                                    End If

                                    ' Empties the returned table, then reruns the focused-row
                                    ' handler for the row now focused.
                                    DirectCast(oMenu.oParam, DataTable).Clear()
                                    grvRighe_NTSFocusedRowChanged(Me, Nothing)
                                End If
                            End If

                        Else
                            ' Ordinary single result from the article lookup.
                            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                                grvRighe.SetFocusedValue(NTSZOOM.strIn)
                            End If
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_fase) Then
                        ' The phase lookup is filtered by the row's article, which is passed in
                        ' strTipo.
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oMenu.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oMenu)

                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_subcommeca) Then
                        ' The subcommessa lookup needs a commessa; a commessa that converts to 0
                        ' stops with a message.
                        If NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca)) = 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129048478529410667, "Indicare prima il codice commessa"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        ' The row's commessa is passed in lCommessa so the lookup can use it.
                        oMenu.lCommessa = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca))
                        NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(xxo_lottox) Then
                        ' The lot lookup needs an article; the row's article and phase are passed
                        ' in strTipo, nFase and nAnno.
                        If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776135459188000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oMenu.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        oMenu.nFase = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        oMenu.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_ubicaz) Then
                        ' The location lookup needs an article; the row's article and warehouse
                        ' are passed.
                        If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776135470888000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oMenu.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        oMenu.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
                        oMenu.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMUBICAZ", DittaCorrente, oMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_codclie) Then
                        ' This column always looks up customers, whatever the document type,
                        ' unlike the header account.
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)

                        oMenu.bVisGriglia = True
                        oMenu.bTipoProposto = True
                        oMenu.nMastro = 0
                        oMenu.strTipo = "C" 'CLIENTI
                        NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If


                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezzo) Then 'Zoom su Listini

                        ' Price lists open from this column only when prices are not tax-inclusive
                        ' and the currency converts to 0. Mode 1 is used for the VAT-inclusive
                        ' column when ckEt_scorpo is checked, and mode 2 for the currency column
                        ' when a currency is set.
                        If ckEt_scorpo.Checked = False And NTSCInt(edEt_valuta.Text) = 0 Then
                            ApriVisualizzaListini(0)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_preziva) Then
                        ' For document type H without bTerzista the price column shows an error
                        ' and stays closed.
                        If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And Not oCleGsor.bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128569600217187500, "Prezzo IVA inclusa non modificabile per le righe di ordine di produzione interno."))
                            Exit Sub
                        End If

                        If ckEt_scorpo.Checked Then
                            ApriVisualizzaListini(1)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezvalc) Then
                        If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And Not oCleGsor.bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129048478653007581, "Prezzo in valuta non modificabile per le righe di ordine di lavorazioni interne."))
                            Exit Sub
                        End If

                        If NTSCInt(edEt_valuta.Text) <> 0 Then
                            ApriVisualizzaListini(2)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_pmtaskid) Then
                        ' Task lookup: the values below are gathered from the current row and the
                        ' header and passed through oMenu.
                        SetFastZoom(NTSCStr(grvRighe.EditingValue), oMenu)
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        Dim xntipotask As Integer = 0
                        Dim xcommeca As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_commeca"))
                        Dim xstanziamenti As Boolean = True
                        Dim xliv2 As Boolean = False

                        Dim xbModPM As Boolean = True
                        Dim xmacro As String = "13578"
                        Dim xbTipoTasksRilasciati As Boolean = oCleGsor.bPMSoloTaskRilasciatiOR
                        ' An article code of "D" is sent as an empty item type.
                        Dim xstrtipoitem As String = IIf(NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) = "D", "", NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart"))).ToString

                        Dim xncntr As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_contocontr"))

                        Dim xnfasetask As Integer = 0
                        Dim xnfasitemtask As Integer = 0
                        Dim xnoalloc As Integer = 0

                        Dim xncdctask As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codcena"))
                        ' The header account goes into the packed parameters.
                        Dim xncntpar As Integer = NTSCInt(edEt_conto.Text)
                        Dim xnprogetto As Integer = 4
                        Dim xcodliv1prg As Integer = 0


                        oMenu.nTipologia = xntipotask
                        oMenu.lCommessa = xcommeca

                        oMenu.bStanziamenti = xstanziamenti
                        oMenu.bLiv2 = xliv2
                        ' With bModPM set, strTipo packs twelve values joined by semicolons, in
                        ' the order of this concatenation. Otherwise it carries only the row's
                        ' subcommessa.
                        If oCleGsor.bModPM = True Then
                            oMenu.strTipo = NTSCStr(xbModPM) & ";" & xmacro & ";" & NTSCStr(xbTipoTasksRilasciati) & ";" & xstrtipoitem & ";" & NTSCStr(xncntr) & ";" & NTSCStr(xnfasetask) & ";" & NTSCStr(xnfasitemtask) & ";" & NTSCStr(xnoalloc) & ";" & NTSCStr(xncdctask) & ";" & NTSCStr(xncntpar) & ";" & NTSCStr(xnprogetto) & ";" & NTSCStr(xcodliv1prg)
                        Else
                            oMenu.strTipo = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_subcommeca"))
                        End If


                        NTSZOOM.ZoomStrIn("ZOOMTASK", DittaCorrente, oMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    Else
                        ' Grid columns not listed above use the standard zoom.
                        NTSCallStandardZoom()
                    End If

                Else
                    NTSCallStandardZoom()
                End If
            End If

            ' Runs only when no branch left early. VB's Or and And do not short-circuit, so every
            ' operand is evaluated, including FocusedColumn.
            If edEt_codese.Focused = True _
                 Or edEt_controp.Focused = True _
                 Or edEt_magaz.Focused = True _
                 Or edEt_magaz2.Focused = True _
                 Or (grRighe.ContainsFocus = True _
                         And (grvRighe.FocusedColumn.Equals(ec_magaz) _
                                   Or grvRighe.FocusedColumn.Equals(ec_magaz2) _
                                   Or grvRighe.FocusedColumn.Equals(ec_controp) _
                                   Or grvRighe.FocusedColumn.Equals(ec_codiva))) Then
                oCleGsor.CaricaTabelleCache()

            End If

        Catch err As Exception
            ' Any exception is passed to GestError with the form and the error log file and is not
            ' rethrown.
            strErrore = GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' On every exit path, including the early Exit Sub calls, disposes FRMORSEDO if it was
            ' created and clears bInInsertArticoDaZoom.
            If FRMORSEDO IsNot Nothing Then
                FRMORSEDO.Dispose()
            End If
            FRMORSEDO = Nothing

            'FIX ART. COMP.
            oCleGsor.bInInsertArticoDaZoom = False
        End Try

    End Sub
End Class
