' Handles the zoom (lookup) toolbar command for the order form. It picks one lookup by checking,
' in a fixed order, which header editor or grid column has focus. It fills a CLE__PATB parameter
' object and calls NTSZOOM.ZoomStrIn with a lookup name. NTSZOOM.strIn carries the current value
' in and the chosen value back, and the result is written to the control only when it differs.
' Focus on the document number or type instead opens the modal FRMORSEDO selection form, stores
' its rows in dttOpens and reopens the document through tlbApri_ItemClick. After the lookup, focus
' on certain warehouse, ledger or VAT fields makes oCleGsor reload its cached tables.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' The ElseIf chain runs at most one branch. Return and Exit Sub inside the Try still pass
    ''' through the Finally block, so the form disposal and flag reset at the end always happen.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        'ZOOM
        Dim oControlZoom As Control = Nothing
        ' oFrmArg is declared outside the Try so the Finally block can dispose the selection form
        ' even when a branch fails or leaves early.
        Dim oCleMenu As New CLE__PATB, oFrmArg As FRMORSEDO = Nothing
        Try
            If edEt_conto.Focused Then
                SetFastZoom(edEt_conto.Text, oCleMenu)
                NTSZOOM.strIn = edEt_conto.Text

                oCleMenu.bVisGriglia = True
                oCleMenu.bTipoProposto = True
                oCleMenu.nMastro = 0
                ' Row 0 of the TESTA table must already exist. The document kind picks the account
                ' type for the lookup: for example, et_tipork "R", "Q" or "V" gives strTipo "C",
                ' and any other value such as "O" gives "F".
                Select Case dsGsor.Tables("TESTA").Rows(0)("et_tipork").ToString
                    Case "R", "Q", "V"
                        oCleMenu.strTipo = "C"
                    Case Else
                        oCleMenu.strTipo = "F"
                End Select

                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oCleMenu)
                ' The editor is written only when the lookup returned a different value, so
                ' cancelling or picking the same code leaves the field as it was.
                If NTSZOOM.strIn <> edEt_conto.Text Then
                    edEt_conto.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edEt_coddest.Focused Or edEt_coddest2.Focused Then
                ' Both destination editors share one lookup; whichever is focused supplies the
                ' starting value and receives the result.
                If edEt_coddest.Focused Then
                    SetFastZoom(edEt_coddest.Text, oCleMenu)
                    NTSZOOM.strIn = edEt_coddest.Text
                Else
                    SetFastZoom(edEt_coddest2.Text, oCleMenu)
                    NTSZOOM.strIn = edEt_coddest2.Text
                End If

                ' The destinations are filtered by the account held in oCleGsor.lContoCF, not by
                ' the text currently typed in edEt_conto.
                oCleMenu.lContoCF = oCleGsor.lContoCF
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oCleMenu)

                If edEt_coddest.Focused Then
                    If NTSZOOM.strIn <> edEt_coddest.Text Then
                        edEt_coddest.NTSTextDB = NTSZOOM.strIn
                    End If
                Else
                    If NTSZOOM.strIn <> edEt_coddest2.Text Then
                        edEt_coddest2.NTSTextDB = NTSZOOM.strIn
                    End If
                End If
            ElseIf edNumDoc.Focused Or cbTipoDoc.Focused Then
                ' While tsGsor is visible, the document selection form is not offered at all.
                If tsGsor.Visible Then
                    Return
                End If

                ' strPar1 to strPar3 pass document type, series and year to the selection form. On
                ' return, bPar1 tells whether a choice was confirmed, and strPar2 and strPar4 hand
                ' back series and number.
                oFrmArg = CType(NTSNewFormModal("FRMORSEDO"), FRMORSEDO)
                Dim oCleDoPa As New CLE__CLDP
                oCleDoPa.strPar1 = cbTipoDoc.SelectedValue.ToString
                oCleDoPa.strPar2 = edSerieDoc.Text
                oCleDoPa.strPar3 = edAnnoDoc.Text

                oFrmArg.Init(oMenu, oCleDoPa, DittaCorrente, Nothing)
                oFrmArg.InitEntity(oCleGsor)

                oFrmArg.ShowDialog()

                If Not oCleDoPa.bPar1 Then
                    Return
                End If
                ' The rows are copied before the form's table is cleared and released, so dttOpens
                ' keeps them. If the form returned no table, dttOpens keeps what it held from an
                ' earlier selection.
                If Not (oFrmArg.dttOut Is Nothing) Then
                    dttOpens = CType(oFrmArg.dttOut.Copy, DataTable)
                    oFrmArg.dttOut.Clear()
                    oFrmArg.dttOut = Nothing
                End If
                ' With more than one selected document, the first one (row 0) fills the key fields
                ' and the previous/next buttons go through GctlSetVisEnab. With one or none, the
                ' list is emptied, both buttons are disabled and the series and number come from
                ' oCleDoPa.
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

                    edSerieDoc.Text = oCleDoPa.strPar2
                    edNumDoc.Text = oCleDoPa.strPar4
                End If
                ' Reopens the document now described by the type, year, series and number fields,
                ' passing Nothing as event arguments.
                tlbApri_ItemClick(Me, Nothing)

            ElseIf edEt_cab.Focused Then
                SetFastZoom(edEt_cab.Text, oCleMenu)
                oCleMenu.strDescr = edEt_abi.Text
                ' Unlike most branches, strIn starts empty and the ABI text travels in strDescr.
                ' An empty result is ignored, so a cancelled lookup never blanks the CAB.
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oCleMenu)

                If NTSZOOM.strIn <> edEt_cab.Text And NTSZOOM.strIn <> "" Then
                    edEt_cab.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edEt_subcommeca.Focused Then
                ' The sub-job lookup needs a job: when edEt_commeca converts to 0, a message is
                ' shown and nothing opens.
                If NTSCInt(edEt_commeca.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776135620336000, "Indicare prima il codice commessa"))
                    Exit Sub
                End If
                SetFastZoom(edEt_subcommeca.Text, oCleMenu)
                oCleMenu.lCommessa = NTSCInt(edEt_commeca.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oCleMenu)

                If NTSZOOM.strIn <> edEt_subcommeca.Text And NTSZOOM.strIn <> "" Then
                    edEt_subcommeca.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edEt_contfatt.Focused Then
                ' Same account lookup as for edEt_conto, applied to the invoicing account and
                ' using the same document-kind rule for "C" or "F".
                SetFastZoom(edEt_contfatt.Text, oCleMenu)
                NTSZOOM.strIn = edEt_contfatt.Text

                oCleMenu.bVisGriglia = True
                oCleMenu.bTipoProposto = True
                oCleMenu.nMastro = 0
                Select Case dsGsor.Tables("TESTA").Rows(0)("et_tipork").ToString
                    Case "R", "Q", "V"
                        oCleMenu.strTipo = "C"
                    Case Else
                        oCleMenu.strTipo = "F"
                End Select

                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oCleMenu)
                If NTSZOOM.strIn <> edEt_contfatt.Text Then
                    edEt_contfatt.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edEt_organig.Focused Then
                SetFastZoom(edEt_organig.Text, oCleMenu)
                ' The organisation chart lookup is filtered by the number typed in edEt_conto. The
                ' result is compared as an integer and ignored when it is 0.
                oCleMenu.lContoCF = NTSCInt(edEt_conto.Text)
                oCleMenu.strTipo = "I" 'ORGANIGRAMMA
                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oCleMenu)

                If NTSCInt(NTSZOOM.strIn) <> 0 AndAlso NTSCInt(NTSZOOM.strIn) <> NTSCInt(edEt_organig.Text) Then
                    edEt_organig.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edSerieDoc.Focused Then
                ' A series lookup needs a year. The year travels in lContoCF and the document type
                ' in strDescr, and the answer is read from oCleMenu.strOut rather than
                ' NTSZOOM.strIn.
                If NTSCInt(edAnnoDoc.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno"))
                    Exit Sub
                End If
                SetFastZoom(edSerieDoc.Text, oCleMenu)
                oCleMenu.strDescr = NTSCStr(cbTipoDoc.SelectedValue)
                oCleMenu.lContoCF = NTSCInt(edAnnoDoc.Text)

                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, oCleMenu)

                If oCleMenu.strOut <> "" Then
                    edSerieDoc.NTSTextDB = oCleMenu.strOut
                End If

            Else
                ' No dedicated branch matched, so the control to zoom is located. A control whose
                ' type name contains "NTSGrid" gets the row-level lookups, and any other control
                ' gets the standard zoom.
                oControlZoom = Me.NTSFindControlForZoom()
                If oControlZoom Is Nothing Then
                    Exit Sub
                End If

                If oControlZoom.GetType.ToString.IndexOf("NTSGrid") > -1 Then
                    SetFastZoom(NTSCStr(grvRighe.EditingValue), oCleMenu)

                    ' The article lookup is given the header warehouse, the price list and the
                    ' account, with bTipoProposto turned off.
                    If grvRighe.FocusedColumn.Equals(ec_codart) Then
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oCleMenu.nMagaz = NTSCInt(edEt_magaz.Text)
                        oCleMenu.nListino = NTSCInt(edEt_listino.Text)
                        oCleMenu.lContoCF = oCleGsor.lContoCF
                        oCleMenu.bTipoProposto = False
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oCleMenu)

                        ' A result of "*" means several articles were picked, listed in column
                        ' codart of the DataTable in oParam. For example, with A, B and C the
                        ' focused cell becomes A, and its quantity is set to 1 when xxo_codtagl is
                        ' 0. The row for A is then dropped, the current row is saved, and B and C
                        ' are appended as new rows.
                        If NTSZOOM.strIn = "*" Then
                            If oCleMenu.oParam IsNot Nothing Then
                                If CType(oCleMenu.oParam, DataTable).Rows.Count > 0 Then
                                    If NTSCStr(CType(oCleMenu.oParam, DataTable).Rows(0)("codart")) <> NTSCStr(grvRighe.GetFocusedValue()) Then
                                        grvRighe.SetFocusedValue(NTSCStr(CType(oCleMenu.oParam, DataTable).Rows(0)("codart")))

                                        If CType(oCleMenu.oParam, DataTable).Rows.Count > 1 Then
                                            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_codtagl")) = 0 Then
                                                grvRighe.NTSGetCurrentDataRow.Item("ec_quant") = 1
                                            End If
                                        End If
                                    End If

                                    ' Delete followed by AcceptChanges removes the first row for
                                    ' good, so the loop below sees only the extra codes.
                                    CType(oCleMenu.oParam, DataTable).Rows(0).Delete()
                                    CType(oCleMenu.oParam, DataTable).AcceptChanges()

                                    If CType(oCleMenu.oParam, DataTable).Rows.Count > 0 Then
                                        ' The flag is raised before any save and lowered after the
                                        ' loop. The Finally block lowers it too, so an early exit
                                        ' cannot leave it set.
                                        oCleGsor.bInInsertArticoDaZoom = True
                                        ' If saving the current row fails, none of the extra
                                        ' articles are added.
                                        If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                                            Exit Sub
                                        End If

                                        Dim drOc As DataRow
                                        For Each drOc In CType(oCleMenu.oParam, DataTable).Rows
                                            ' Each extra code gets a new row, which is then
                                            ' addressed as the last row of dttEC.
                                            oCleGsor.dttEC.Rows.Add(oCleGsor.dttEC.NewRow)

                                            With oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1)
                                                .Item("codditt") = "."
                                                .Item("codditt") = DittaCorrente
                                                .Item("ec_codart") = drOc.Item("codart").ToString
                                                If NTSCInt(.Item("xxo_codtagl")) = 0 Then
                                                    .Item("ec_quant") = 1
                                                End If
                                            End With

                                            ' Each appended row is saved by its index. A failed
                                            ' save deletes only that row, and the loop goes on
                                            ' with the next code.
                                            If Not oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing) Then
                                                oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1).Delete()
                                            End If
                                        Next

                                        oCleGsor.bInInsertArticoDaZoom = False
                                    End If

                                    ' The selection table is emptied, then the focused-row handler
                                    ' runs to refresh the form for the current row.
                                    CType(oCleMenu.oParam, DataTable).Clear()
                                    grvRighe_NTSFocusedRowChanged(Me, Nothing)
                                End If
                            End If
                        Else
                            ' A single article was chosen: it replaces the cell only if it differs
                            ' from the value being edited.
                            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                                grvRighe.SetFocusedValue(NTSZOOM.strIn)
                            End If
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_fase) Then
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        ' The phase lookup receives the row's article code through strTipo.
                        oCleMenu.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oCleMenu)

                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_subcommeca) Then
                        ' A sub-job on a row needs that row's job; with a job of 0 the lookup is
                        ' refused.
                        If NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca)) = 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129048478529410667, "Indicare prima il codice commessa"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oCleMenu.lCommessa = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca))
                        NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oCleMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(xxo_lottox) Then
                        ' Lots need an article. The article goes in strTipo and the row's phase in
                        ' nFase.
                        If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776135459188000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oCleMenu.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        oCleMenu.nFase = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        oCleMenu.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oCleMenu)

                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_ubicaz) Then
                        ' Locations need an article as well, and are filtered by the row's own
                        ' warehouse in nMagaz.
                        If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776135470888000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oCleMenu.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        oCleMenu.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
                        oCleMenu.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMUBICAZ", DittaCorrente, oCleMenu)

                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_codclie) Then
                        ' The customer column always searches accounts of type "C", whatever the
                        ' document kind.
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        oCleMenu.bVisGriglia = True
                        oCleMenu.bTipoProposto = True
                        oCleMenu.nMastro = 0
                        oCleMenu.strTipo = "C"
                        NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oCleMenu)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezzo) Then
                        ' The price columns open a price list view instead of a lookup. Mode 0 is
                        ' for the plain price when prices are not VAT-inclusive and edEt_valuta is
                        ' 0. Mode 1 is for the VAT-inclusive price when ckEt_scorpo is checked,
                        ' and mode 2 is for the currency price when edEt_valuta is not 0.
                        If Not ckEt_scorpo.Checked And NTSCInt(edEt_valuta.Text) = 0 Then
                            ApriVisualizzaListini(0)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_preziva) Then
                        ' On kind "H" documents the VAT-inclusive price cannot be edited unless
                        ' oCleGsor.bTerzista is set; an error is shown and no price list opens.
                        If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And Not oCleGsor.bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128569600217187500, "Prezzo IVA inclusa non modificabile per le righe di ordine di produzione interno."))
                            Exit Sub
                        End If
                        If Me.ckEt_scorpo.Checked Then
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
                        SetFastZoom(NTSCStr(grvRighe.EditingValue), oCleMenu)
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)

                        ' These locals become the task lookup filter. Most are fixed values; only
                        ' the job, article, organisation, cost centre and account are read from
                        ' the current row or the header.
                        Dim nCate As Integer = 0 'LIVELLO=INVISIBILE
                        Dim nComme As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_commeca"))
                        Dim bAccStanz As Boolean = True
                        Dim bAccLic As Boolean = False
                        Dim bAccSpese As Boolean = True
                        Dim sRifStanz As String = "13578" '<id ammortamento>
                        Dim bSoloTaskRilasciati As Boolean = oCleGsor.bPMSoloTaskRilasciatiOR
                        ' An article code of "D" is sent as an empty article filter.
                        Dim sCodart As String = IIf(NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")) = "D", "", NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))).ToString
                        Dim nOrgan As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_contocontr"))
                        Dim nTempEuro As Integer = 0 'PERCENTO/NULL/EURO ORARIO
                        Dim nTempOre As Integer = 0 'PERCENTO/NULL/ORE LAVORAZIONE
                        Dim nTempEuroOre As Integer = 0 'PERCENTO/NULL/ORE SECONDO TARIFFARIO
                        Dim nCentoCost As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_codcena"))
                        ' lNrCommessa is taken from the account editor edEt_conto, not from the
                        ' row's job.
                        Dim lNrCommessa As Integer = NTSCInt(edEt_conto.Text)
                        Dim nTipoRic As Integer = 4 'TUTTI
                        Dim nStato As Integer = 0 '_ANCORA DA RILASCIARE; 1_RILASCIATI; 2_CONSOLIDATI; 0_TUTTI

                        oCleMenu.nTipologia = nCate
                        oCleMenu.lCommessa = nComme
                        oCleMenu.bStanziamenti = bAccStanz

                        oCleMenu.bLiv2 = bAccLic
                        ' With oCleGsor.bModPM set, the filters are joined into strTipo as
                        ' semicolon-separated text in a fixed order: expense flag, sRifStanz,
                        ' released-only flag, article, organisation, three time values, cost
                        ' centre, account, search type 4 and state 0. Without it, strTipo carries
                        ' only the row's sub-job.
                        If oCleGsor.bModPM Then
                            oCleMenu.strTipo = NTSCStr(bAccSpese) & ";" & sRifStanz & ";" & NTSCStr(bSoloTaskRilasciati) & ";" & sCodart & ";" & NTSCStr(nOrgan) & ";" & NTSCStr(nTempEuro) & ";" & NTSCStr(nTempOre) & ";" & NTSCStr(nTempEuroOre) & ";" & NTSCStr(nCentoCost) & ";" & NTSCStr(lNrCommessa) & ";" & NTSCStr(nTipoRic) & ";" & NTSCStr(nStato)
                        Else
                            oCleMenu.strTipo = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_subcommeca"))
                        End If
                        NTSZOOM.ZoomStrIn("ZOOMTASK", DittaCorrente, oCleMenu)

                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    Else
                        NTSCallStandardZoom()
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If

            ' After whichever branch ran, the cached tables are reloaded when focus is on the
            ' exercise, ledger or warehouse header editors, or on the grid's warehouse, ledger or
            ' VAT columns.
            If edEt_codese.Focused Or edEt_controp.Focused _
                Or edEt_magaz.Focused Or edEt_magaz2.Focused Or edEt_magimp.Focused _
                Or ((grRighe.ContainsFocus) _
                    And ((grvRighe.FocusedColumn.Equals(ec_magaz) Or grvRighe.FocusedColumn.Equals(ec_magaz2) _
                        Or grvRighe.FocusedColumn.Equals(ec_controp) Or grvRighe.FocusedColumn.Equals(ec_codiva)))) Then

                oCleGsor.CaricaTabelleCache()
            End If
        Catch ex As Exception
            ' Any exception goes to GestError together with the form and the application's error
            ' settings.
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The selection form is disposed here on every path. bInInsertArticoDaZoom is cleared
            ' so later saves are not treated as inserts from the article lookup.
            If Not (oFrmArg Is Nothing) Then
                oFrmArg.Dispose()
            End If
            oFrmArg = Nothing
            oCleGsor.bInInsertArticoDaZoom = False
        End Try
    End Sub

End Class
