' Handles the toolbar zoom (lookup) command of a document-entry form. It checks which header field
' or grid column holds focus, fills a fresh CLE__PATB with the context that lookup needs, and runs
' the matching named zoom through NTSZOOM.ZoomStrIn. The chosen code is written back into the
' field or focused grid cell only when it differs from what is there. Values go out through
' NTSZOOM.strIn and come back through NTSZOOM.strIn, oParamZoom.strOut or a DataTable left in
' oParamZoom.oParam. The document-number branch reopens a document through tlbApri_ItemClick, and
' the article column can insert several rows into oCleBoll.dttEC.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.CLESTATI
Imports SytaVan.CLS__LOGIC
Imports SytaVan.CLS__STDCLS
Imports SytaVan.CLS_PATRGEN
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Windows.Forms
Imports System.Drawing
Imports SytaVan.CLE__CLDC
Imports SytaVan.CLN_SOCI
Imports DevExpress.XtraBars

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL


#Region "Events ItemClick click"

    ''' <summary>
    ''' Exactly one branch runs per click, picked by testing focus in a fixed order: header fields
    ''' first, then the grid column found through NTSFindControlForZoom. Any exception goes to
    ''' GestError. Finally always resets bInInsertArticoDaZoom, so a failure during the multi-row
    ''' article insert cannot leave that flag set.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlTmp As Control = Nothing
        ' A new parameter object is built on every click, so settings from an earlier zoom cannot
        ' carry into this one.
        Dim oParamZoom As New CLE__PATB
        Try
            Dim drNew As DataRow
            If edEt_conto.Focused Then
                ' SetFastZoom receives the typed text and the parameter object before the branch
                ' adds its own settings; the same call opens most branches below.
                SetFastZoom(edEt_conto.Text, oParamZoom)
                '*** 20120720 - Doc.elett.BOLL
                NTSZOOM.strIn = edEt_conto.Text
                oParamZoom.bVisGriglia = True
                oParamZoom.bTipoProposto = True
                oParamZoom.nMastro = 0
                'FIX 22.08.2014
                If oCleBoll.IsDocumentoEmesso(dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, False) Then
                    oParamZoom.strTipo = "C"
                Else
                    oParamZoom.strTipo = "F"
                End If

                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParamZoom)
                ' Writing through NTSTextDB only when strIn changed means an unchanged or
                ' cancelled zoom leaves the field and its stored value alone.
                If NTSZOOM.strIn <> edEt_conto.Text Then edEt_conto.NTSTextDB = NTSZOOM.strIn

            ElseIf edEt_coddest.Focused Or edEt_coddest2.Focused Then

                ' Focus is tested again here to decide which of the two destination fields
                ' supplies the starting text and which one receives the result.
                If edEt_coddest.Focused Then
                    SetFastZoom(edEt_coddest.Text, oParamZoom)
                    NTSZOOM.strIn = edEt_coddest.Text
                Else
                    SetFastZoom(edEt_coddest2.Text, oParamZoom)
                    NTSZOOM.strIn = edEt_coddest2.Text
                End If
                ' The destination lookup is limited by the account held in oCleBoll.lContoCF.
                oParamZoom.lContoCF = oCleBoll.lContoCF
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oParamZoom)
                If edEt_coddest.Focused Then
                    If NTSZOOM.strIn <> edEt_coddest.Text Then edEt_coddest.NTSTextDB = NTSZOOM.strIn
                Else
                    If NTSZOOM.strIn <> edEt_coddest2.Text Then edEt_coddest2.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edNumDoc.Focused Or cbTipoDoc.Focused Then
                ' While tsBoll is visible, the document-number zoom does nothing.
                If tsBoll.Visible Then Exit Sub
                oParamZoom.nTipologia = 1
                oParamZoom.strTipo = cbTipoDoc.SelectedValue.ToString
                oParamZoom.strAlfpar = edSerieDoc.Text
                oParamZoom.nAnno = CLN__STD.NTSCInt(edAnnoDoc.Text)
                ' strIn is cleared before the call, so an empty value on return means nothing was
                ' chosen and the branch stops without reopening anything.
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMDOCUMENTI", DittaCorrente, oParamZoom)
                If NTSZOOM.strIn = "" Then Exit Sub

                ' The returned table is copied into dttOpens, and the original is then cleared and
                ' detached from the parameter object. The form keeps its own list of documents to
                ' open.
                If Not oParamZoom.oParam Is Nothing Then
                    dttOpens = CType(oParamZoom.oParam, DataTable).Copy
                    CType(oParamZoom.oParam, DataTable).Clear()
                    oParamZoom.oParam = Nothing
                End If

                ' With more than one document returned, the previous/next buttons are switched off
                ' and the header key fields take the values of row 0. For example, with three rows
                ' the first document is opened. With one row or none, dttOpens is emptied, and the
                ' series and number come from strAlfpar and lNumpar.
                If dttOpens.Rows.Count > 1 Then
                    GctlSetVisEnab(tlbApriDocPrec, False)
                    GctlSetVisEnab(tlbApriDocSucc, False)
                    cbTipoDoc.SelectedValue = dttOpens.Rows(0)!tm_tipork.ToString
                    edAnnoDoc.Text = dttOpens.Rows(0)!tm_anno.ToString
                    edSerieDoc.Text = dttOpens.Rows(0)!tm_serie.ToString
                    edNumDoc.Text = dttOpens.Rows(0)!tm_numdoc.ToString
                Else
                    dttOpens.Clear()
                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    edSerieDoc.Text = oParamZoom.strAlfpar
                    edNumDoc.Text = oParamZoom.lNumpar.ToString
                End If
                ' Passing Nothing as the event arguments runs the open command on the key fields
                ' just filled in.
                tlbApri_ItemClick(Me, Nothing)

            ElseIf edEt_cab.Focused Then
                ' The ABI code is passed in strDescr to go with the CAB lookup. The result is
                ' written only when it is non-empty and different.
                SetFastZoom(edEt_cab.Text, oParamZoom)
                oParamZoom.strDescr = edEt_abi.Text
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oParamZoom)
                If NTSZOOM.strIn <> edEt_cab.Text And NTSZOOM.strIn <> "" Then edEt_cab.NTSTextDB = NTSZOOM.strIn

            ElseIf edEt_subcommeca.Focused Then
                ' The sub-lookup needs a non-zero code in edEt_commeca; text that NTSCInt turns
                ' into 0 stops the zoom with a message.
                If CLN__STD.NTSCInt(edEt_commeca.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776115155766000, "Indicare prima il codice commessa"))
                    Exit Sub
                End If

                SetFastZoom(edEt_subcommeca.Text, oParamZoom)
                oParamZoom.lCommessa = CLN__STD.NTSCInt(edEt_commeca.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oParamZoom)
                If Not NTSZOOM.strIn = edEt_subcommeca.Text And Not NTSZOOM.strIn = "" Then edEt_subcommeca.NTSTextDB = NTSZOOM.strIn

            ElseIf edEt_contfatt.Focused Then

                ' Uses the same setup as the edEt_conto branch, including the C/F choice from the
                ' document kind, but writes the result into edEt_contfatt.
                SetFastZoom(edEt_contfatt.Text, oParamZoom)
                NTSZOOM.strIn = edEt_contfatt.Text
                oParamZoom.bVisGriglia = True
                oParamZoom.bTipoProposto = True
                oParamZoom.nMastro = 0
                'FIX 22.08.2014
                If oCleBoll.IsDocumentoEmesso(dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, False) Then
                    oParamZoom.strTipo = "C"
                Else
                    oParamZoom.strTipo = "F"
                End If
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParamZoom)
                If NTSZOOM.strIn <> edEt_contfatt.Text Then edEt_contfatt.NTSTextDB = NTSZOOM.strIn

            ElseIf edSerieDoc.Focused Then

                ' The series zoom needs a year. The year travels in lContoCF and the document type
                ' in strDescr, and the result is read from strOut, not from strIn.
                If CLN__STD.NTSCInt(edAnnoDoc.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno"))
                    Exit Sub
                End If
                SetFastZoom(edSerieDoc.Text, oParamZoom)
                oParamZoom.strDescr = CLN__STD.NTSCStr(cbTipoDoc.SelectedValue)
                oParamZoom.lContoCF = CLN__STD.NTSCInt(edAnnoDoc.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, oParamZoom)
                If oParamZoom.strOut <> "" Then edSerieDoc.NTSTextDB = oParamZoom.strOut

            Else

                ' Fallback branch: if no control is found nothing happens. A control whose type
                ' name contains "NTSGrid" gets column-specific handling, and anything else goes to
                ' the standard zoom.
                ctlTmp = NTSFindControlForZoom()
                If ctlTmp Is Nothing Then Exit Sub
                If ctlTmp.GetType.ToString.IndexOf("NTSGrid") > -1 Then
                    SetFastZoom(CLN__STD.NTSCStr(grvRighe.EditingValue), oParamZoom)

                    '----------------------------------------------
                    '-- Ctrl C Ctrl V
                    '----------------------------------------------
                    If CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_codart) Then


                        ' For the article column, a returned strIn of "*" signals a multiple
                        ' selection that comes back as rows of the DataTable in oParam.
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        oParamZoom.nMagaz = CLN__STD.NTSCInt(edEt_magaz.Text)
                        oParamZoom.nListino = CLN__STD.NTSCInt(edEt_listino.Text)
                        oParamZoom.lContoCF = oCleBoll.lContoCF
                        oParamZoom.bTipoProposto = False
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn = "*" Then
                            If Not oParamZoom.oParam Is Nothing Then
                                If CType(oParamZoom.oParam, DataTable).Rows.Count > 0 Then
                                    ' The first selected article replaces the focused cell only if
                                    ' it differs. Quantity is set to 1 only when several articles
                                    ' were chosen and xxo_codtagl is 0.
                                    If Not CLN__STD.NTSCStr(CType(oParamZoom.oParam, DataTable).Rows(0).Item("codart")) = CLN__STD.NTSCStr(grvRighe.GetFocusedValue) Then
                                        grvRighe.SetFocusedValue(CLN__STD.NTSCStr(CType(oParamZoom.oParam, DataTable).Rows(0).Item("codart")))
                                        If CType(oParamZoom.oParam, DataTable).Rows.Count > 1 Then
                                            If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow!xxo_codtagl) = 0 Then
                                                grvRighe.NTSGetCurrentDataRow!ec_quant = 1
                                            End If
                                        End If

                                    End If

                                    ' Deleting the first row and accepting changes leaves only the
                                    ' extra articles. For example, choosing three codes fills the
                                    ' focused row with the first and adds two new rows.
                                    CType(oParamZoom.oParam, DataTable).Rows(0).Delete()
                                    CType(oParamZoom.oParam, DataTable).AcceptChanges()
                                    If CType(oParamZoom.oParam, DataTable).Rows.Count > 0 Then
                                        '----------------------------------------
                                        '---- CtrlC CtrlV
                                        '----------------------------------------
                                        oCleBoll.bInInsertArticoDaZoom = True
                                        ' The current row is saved first at dcBollRighe.Position.
                                        ' If that save fails the method exits, and Finally clears
                                        ' the flag set just above.
                                        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                                            Exit Sub
                                        End If
                                        ' Each extra article is appended to dttEC with the current
                                        ' company and the article code, and quantity 1 when
                                        ' xxo_codtagl is 0. The row is then saved, and a row whose
                                        ' save fails is deleted again.
                                        For Each drNew In CType(oParamZoom.oParam, DataTable).Rows
                                            oCleBoll.dttEC.Rows.Add(oCleBoll.dttEC.NewRow)
                                            With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count() - 1)
                                                !codditt = "."
                                                !codditt = DittaCorrente
                                                !ec_codart = drNew("codart").ToString
                                                If CLN__STD.NTSCInt(!xxo_codtagl) = 0 Then
                                                    !ec_quant = 1
                                                End If
                                            End With
                                            If Not oCleBoll.RecordSalva(oCleBoll.dttEC.Rows.Count() - 1, False, Nothing) Then
                                                oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count() - 1).Delete()
                                            End If
                                        Next
                                        oCleBoll.bInInsertArticoDaZoom = False
                                    End If
                                    ' The selection table is emptied, and the focused-row handler
                                    ' is re-run so the grid's dependent state follows the row now
                                    ' focused.
                                    CType(oParamZoom.oParam, DataTable).Clear()
                                    grvRighe_NTSFocusedRowChanged(Me, Nothing)
                                End If
                            End If
                        Else
                            ' Qui la gestione classica da quello che restituisce lo zoom...
                            If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then
                                ' Single selection: only a changed code is pushed into the focused
                                ' cell.
                                grvRighe.SetFocusedValue(NTSZOOM.strIn)
                            End If


                        End If

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_fase) Then
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        ' The phase lookup is limited by the row's article code, passed in
                        ' strTipo.
                        oParamZoom.strTipo = CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_subcommeca) Then
                        ' A sub-code zoom in the grid needs a non-zero ec_commeca on the same row.
                        If CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca)) = 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776115180102000, "Indicare prima il codice commessa"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        oParamZoom.lCommessa = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca))
                        NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(xxo_lottox) Then
                        ' Lot lookup needs an article on the row. The article goes in strTipo and
                        ' the row's ec_fase goes in nAnno.
                        If CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776114956390000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        oParamZoom.strTipo = CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        oParamZoom.nAnno = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_ubicaz) Then
                        ' Location lookup needs an article. Article, the row's ec_magaz and
                        ' ec_fase are passed in strTipo, nMagaz and nAnno.
                        If CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776114971210000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        oParamZoom.strTipo = CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        oParamZoom.nMagaz = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
                        oParamZoom.nAnno = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMUBICAZ", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_codclie) Then
                        ' Unlike the header account fields, this column always uses lookup type
                        ' "C".
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        oParamZoom.bVisGriglia = True
                        oParamZoom.bTipoProposto = True
                        oParamZoom.nMastro = 0
                        oParamZoom.strTipo = "C"
                        NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_prezzo) Then
                        ' The three price columns open ApriVisualizzaListini in different modes.
                        ' Mode 0 here runs only when ckEt_scorpo is unchecked and edEt_valuta is
                        ' 0. Mode 1 runs for ec_preziva when ckEt_scorpo is checked. Mode 2 runs
                        ' for ec_prezvalc when edEt_valuta is non-zero.
                        If Not ckEt_scorpo.Checked And CLN__STD.NTSCInt(edEt_valuta.Text) = 0 Then
                            ApriVisualizzaListini(0)
                        End If

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_preziva) Then

                        ' For documents of kind "T" that are not marked bTerzista, this price
                        ' cannot be edited, so the zoom stops with an error message.
                        If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not CType(oCleBoll, CLEVEBOLL).bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128569600217187500, "Prezzo IVA inclusa non modificabile per le righe di caricho da produzione interno."))
                            Exit Sub
                        End If

                        If ckEt_scorpo.Checked Then
                            ApriVisualizzaListini(1)
                        End If

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_prezvalc) Then
                        ' Same "T" / bTerzista block as for ec_preziva, applied to the currency
                        ' price column.
                        If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not CType(oCleBoll, CLEVEBOLL).bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129055183188166190, "Prezzo in valuta non modificabile per le righe di caricho da produzione interno."))
                            Exit Sub
                        End If

                        If CLN__STD.NTSCInt(edEt_valuta.Text) <> 0 Then
                            ApriVisualizzaListini(2)
                        End If

                    ElseIf CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_pmtaskid) Then
                        ' Task zoom: the project comes from the row's ec_commeca, and the source
                        ' account and ec_codcena come from the row. The destination account comes
                        ' from edEt_conto.
                        SetFastZoom((CLN__STD.NTSCStr(grvRighe.EditingValue)), oParamZoom)
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue)
                        Dim nTipoZoom As Integer = 0
                        Dim lProgetto As Integer = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_commeca)
                        Dim bStanz As Boolean = True
                        Dim bVisLiv2 As Boolean = False
                        Dim bMostraTaskRilasciati As Boolean = True
                        Dim strVisStatiV As String = "1345678BC"
                        Dim bSoloCirginiOTaskRilasciatiMG As Boolean = oCleBoll.bPMSoloTaskRilasciatiMG
                        ' An article code of "D" is sent as an empty task filter; any other code
                        ' is passed as it is.
                        Dim strTask As String = IIf(CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_codart) = "D", "", CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_codart)).ToString
                        Dim lContoSorgente As Integer = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_contocontr)
                        Dim lConto As Integer = 0
                        Dim lCodPaga As Integer = 0
                        Dim lCodSoll As Integer = 0
                        Dim lCodCena As Integer = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_codcena)
                        Dim lContoDestinazione As Integer = CLN__STD.NTSCInt(edEt_conto.Text)
                        Dim lVisOperazione As Integer = 5
                        Dim lKeyField As Integer = 0
                        oParamZoom.nTipologia = nTipoZoom
                        oParamZoom.lCommessa = lProgetto
                        oParamZoom.bStanziamenti = bStanz
                        oParamZoom.bLiv2 = bVisLiv2
                        If oCleBoll.bModPM Then
                            ' With bModPM set, strTipo carries twelve semicolon-separated values
                            ' in the fixed order built here, so adding or moving one shifts every
                            ' later position. Otherwise it carries only the row's ec_subcommeca.
                            oParamZoom.strTipo = CLN__STD.NTSCStr(bMostraTaskRilasciati) & ";" & strVisStatiV & ";" & CLN__STD.NTSCStr(bSoloCirginiOTaskRilasciatiMG) & ";" & strTask & ";" & CLN__STD.NTSCStr(lContoSorgente) & ";" & CLN__STD.NTSCStr(lConto) & ";" & CLN__STD.NTSCStr(lCodPaga) & ";" & CLN__STD.NTSCStr(lCodSoll) & ";" & CLN__STD.NTSCStr(lCodCena) & ";" & CLN__STD.NTSCStr(lContoDestinazione) & ";" & CLN__STD.NTSCStr(lVisOperazione) & ";" & CLN__STD.NTSCStr(lKeyField)
                        Else
                            oParamZoom.strTipo = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_subcommeca)
                        End If
                        NTSZOOM.ZoomStrIn("ZOOMTASK", DittaCorrente, oParamZoom)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    Else
                        ' Grid columns without special handling use the standard zoom.
                        NTSCallStandardZoom()
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If

            ' This runs after whichever branch finished without Exit Sub. When focus is on
            ' edEt_codese, edEt_controp, edEt_magaz, edEt_magaz2 or edEt_magimp, or on grid
            ' columns ec_magaz, ec_magaz2, ec_controp or ec_codiva, the cached tables are
            ' reloaded.
            If edEt_codese.Focused Or edEt_controp.Focused Or edEt_magaz.Focused Or edEt_magaz2.Focused Or edEt_magimp.Focused Or _
                (grRighe.ContainsFocus And (CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_magaz) Or _
                                            CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_magaz2) Or _
                                            CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_controp) Or _
                                            CType(grvRighe.FocusedColumn, DevExpress.XtraGrid.Columns.GridColumn).Equals(ec_codiva))) Then
                    oCleBoll.CaricaTabelleCache()
            End If


        Catch ex As Exception
            ' Exceptions are handed to GestError with the application's error info and log file,
            ' instead of propagating out of the event handler.
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Reset on every exit path, including early Exit Sub and exceptions, so later row
            ' saves are not treated as zoom inserts.
            CType(oCleBoll, CLEVEBOLL).bInInsertArticoDaZoom = False
        End Try
    End Sub

#End Region

    
End Class
