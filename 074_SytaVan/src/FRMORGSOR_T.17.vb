' Serves the zoom (lookup) command of an order-entry form. It checks which header field or which
' grid column has focus, fills a CLE__PATB parameter object, calls NTSZOOM.ZoomStrIn with the
' matching zoom name, and writes the chosen code back into the field through NTSTextDB or into the
' grid through SetFocusedValue. A focused document number or type instead opens FRMORSEDO modally
' and then loads the chosen document through tlbApri_ItemClick. Selecting several articles at once
' appends rows to oCleGsor.dttEC and saves each one, with oCleGsor.bInInsertArticoDaZoom raised
' during the insert and lowered again in Finally. Some fields also reload the zoom cache tables
' afterwards, and every exception goes to GestError.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' Only the first focused control in the ElseIf chain is served, so the grid branch runs only
    ''' when none of the header fields tested before it has focus. Each branch fills
    ''' ParamAddizionali before the zoom call, and reads the result back from NTSZOOM.strIn,
    ''' ParamAddizionali.strOut or ParamAddizionali.oParam.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlFocused As Control = Nothing
        Dim STAM As String
        ' A new parameter object is made on every click, so settings made by one branch never
        ' carry over into a later zoom.
        Dim ParamAddizionali As New CLE__PATB()
        ' Declared outside the branch that creates it, so the Finally block can dispose the dialog
        ' whichever way the sub exits.
        Dim frmFrom As FRMORSEDO = Nothing
        Dim parForm As CLE__CLDP

        Try
            If edEt_conto.Focused Then
                ' strIn is set to the same text as the field, so the comparison after the zoom
                ' shows whether the user picked a different code.
                SetFastZoom(edEt_conto.Text, ParamAddizionali)
                NTSZOOM.strIn = edEt_conto.Text
                ParamAddizionali.bVisGriglia = True 'Visualizza Anagrafiche in griglia
                ParamAddizionali.bTipoProposto = True
                ParamAddizionali.nMastro = 0
                ' Row 0 of TESTA is the document header. Document types R, Q and V limit the
                ' account list to type "C", and every other type limits it to "F". For example,
                ' et_tipork "R" gives "C" and "H" gives "F".
                Select Case dsGsor.Tables("TESTA").Rows(0)("et_tipork").ToString()
                    Case "R", "Q", "V"
                        ParamAddizionali.strTipo = "C"
                    Case Else
                        ParamAddizionali.strTipo = "F"
                End Select
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ParamAddizionali)
                ' The field is assigned only when the zoom returns a different code, so an
                ' unchanged or cancelled selection leaves it as it is.
                If NTSZOOM.strIn <> edEt_conto.Text Then
                    edEt_conto.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edEt_coddest.Focused Or edEt_coddest2.Focused Then
                If edEt_coddest.Focused Then
                    SetFastZoom(edEt_coddest.Text, ParamAddizionali)
                    NTSZOOM.strIn = edEt_coddest.Text
                Else
                    SetFastZoom(edEt_coddest2.Text, ParamAddizionali)
                    NTSZOOM.strIn = edEt_coddest2.Text
                End If
                ParamAddizionali.lContoCF = oCleGsor.lContoCF
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, ParamAddizionali)
                If edEt_coddest.Focused Then
                    If NTSZOOM.strIn <> edEt_coddest.Text Then edEt_coddest.NTSTextDB = NTSZOOM.strIn
                Else
                    If NTSZOOM.strIn <> edEt_coddest2.Text Then edEt_coddest2.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edNumDoc.Focused Or cbTipoDoc.Focused Then
                ' While tsGsor is visible, the document search does nothing.
                If tsGsor.Visible Then Exit Sub
                ' The dialog gets the document type, series and year in strPar1 to strPar3, plus
                ' the entity oCleGsor. It reports back through parForm.bPar1 (confirmed), strPar2,
                ' strPar4 and dttOut.
                frmFrom = CType(NTSNewFormModal("FRMORSEDO"), FRMORSEDO)
                parForm = New CLE__CLDP
                parForm.strPar1 = cbTipoDoc.SelectedValue.ToString
                parForm.strPar2 = edSerieDoc.Text
                parForm.strPar3 = edAnnoDoc.Text
                frmFrom.Init(oMenu, parForm, DittaCorrente, Nothing)
                frmFrom.InitEntity(oCleGsor)
                frmFrom.ShowDialog()
                ' bPar1 stays False when the dialog is left with Esc, and then no document is
                ' opened.
                If Not parForm.bPar1 Then Exit Sub 'premuto esc
                ' The result is copied into dttOpens before the original is cleared and released,
                ' so the list outlives the dialog that Finally disposes.
                If Not frmFrom.dttOut Is Nothing Then
                    dttOpens = frmFrom.dttOut.Copy()
                    frmFrom.dttOut.Clear()
                    frmFrom.dttOut = Nothing
                End If
                ' With several selected documents, the first row fills type, year, series and
                ' number, and the previous/next buttons are passed to GctlSetVisEnab with False.
                ' For example, with 3 rows, row 0 is opened. With one row or none, the list is
                ' emptied, the buttons are disabled, and series and number come from strPar2 and
                ' strPar4.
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
                    edSerieDoc.Text = parForm.strPar2
                    edNumDoc.Text = parForm.strPar4
                End If
                ' Opens the document identified by the key fields just filled in.
                tlbApri_ItemClick(Me, Nothing)
            ElseIf edEt_cab.Focused Then
                ' The bank-branch zoom is filtered by the ABI code passed in strDescr. strIn
                ' starts empty, and an empty result is ignored, so the field is never blanked by a
                ' cancelled zoom.
                SetFastZoom(edEt_cab.Text, ParamAddizionali) 'Open
                ParamAddizionali.strDescr = edEt_abi.Text
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, ParamAddizionali)
                If NTSZOOM.strIn <> "" AndAlso NTSZOOM.strIn <> edEt_cab.Text Then edEt_cab.NTSTextDB = NTSZOOM.strIn
            ElseIf edEt_subcommeca.Focused Then
                ' A job code that converts to 0 stops the sub-job zoom with a message, because the
                ' sub-job list is filtered by lCommessa.
                If CLN__STD.NTSCInt(edEt_commeca.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776135620336000, "Indicare prima il codice commessa"))
                    Exit Sub
                End If
                SetFastZoom(edEt_subcommeca.Text, ParamAddizionali) 'Richiesta la sottocommessa
                ParamAddizionali.lCommessa = CLN__STD.NTSCInt(edEt_commeca.Text) 'Condizione addizionale
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, ParamAddizionali)
                If NTSZOOM.strIn <> edEt_subcommeca.Text And NTSZOOM.strIn <> "" Then
                    edEt_subcommeca.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edEt_contfatt.Focused Then
                ' The invoicing account follows the same type rules as the main account: R, Q and
                ' V give "C", and any other type gives "F".
                SetFastZoom(edEt_contfatt.Text, ParamAddizionali) 'Open
                NTSZOOM.strIn = edEt_contfatt.Text 'In
                ParamAddizionali.bVisGriglia = True 'Visualizza Anagrafiche in griglia
                ParamAddizionali.bTipoProposto = True
                ParamAddizionali.nMastro = 0
                Select Case dsGsor.Tables("TESTA").Rows(0)("et_tipork").ToString()
                    Case "R", "Q", "V"
                        ParamAddizionali.strTipo = "C"
                    Case Else
                        ParamAddizionali.strTipo = "F"
                End Select
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ParamAddizionali)
                If NTSZOOM.strIn <> edEt_contfatt.Text Then edEt_contfatt.NTSTextDB = NTSZOOM.strIn
            ElseIf edSerieDoc.Focused Then
                ' A year converting to 0 stops the series zoom. The generic fields carry the
                ' filters here: strDescr holds the document type and lContoCF holds the year. The
                ' result comes back in strOut rather than strIn.
                If CLN__STD.NTSCInt(edAnnoDoc.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno"))
                    Exit Sub
                End If
                SetFastZoom(edSerieDoc.Text, ParamAddizionali) 'Open
                ParamAddizionali.strDescr = CLN__STD.NTSCStr(cbTipoDoc.SelectedValue)
                ParamAddizionali.lContoCF = CLN__STD.NTSCInt(edAnnoDoc.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, ParamAddizionali)
                If ParamAddizionali.strOut <> "" Then edSerieDoc.NTSTextDB = ParamAddizionali.strOut
            ElseIf edEt_organig.Focused Then
                ' The list is scoped to the account in edEt_conto with strTipo "I". The field is
                ' written only when the result is nonzero and differs as an integer, so "007" and
                ' "7" count as the same code.
                SetFastZoom(edEt_organig.Text, ParamAddizionali)
                ParamAddizionali.lContoCF = CLN__STD.NTSCInt(edEt_conto.Text)
                ParamAddizionali.strTipo = "I"
                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, ParamAddizionali)
                If CLN__STD.NTSCInt(NTSZOOM.strIn) <> 0 AndAlso CLN__STD.NTSCInt(NTSZOOM.strIn) <> CLN__STD.NTSCInt(edEt_organig.Text) Then
                    edEt_organig.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                ' NTSFindControlForZoom picks the control to serve. If its type name contains
                ' "NTSGrid", the choice depends on the focused column of grvRighe; otherwise the
                ' standard zoom runs.
                ctlFocused = NTSFindControlForZoom()
                If ctlFocused Is Nothing Then Exit Sub
                If ctlFocused.GetType.ToString.IndexOf("NTSGrid") > -1 Then
                    SetFastZoom(CLN__STD.NTSCStr(grvRighe.EditingValue), ParamAddizionali) 'Open
                    If grvRighe.FocusedColumn.Equals(ec_codart) Then
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ' The article zoom is filtered by the header warehouse, the price list and
                        ' the current account.
                        ParamAddizionali.nMagaz = CLN__STD.NTSCInt(edEt_magaz.Text)
                        ParamAddizionali.nListino = CLN__STD.NTSCInt(edEt_listino.Text)
                        'se movimentazione conto potrò cercare fra quelli associati al conto, altrimenti fra le merci
                        ParamAddizionali.lContoCF = oCleGsor.lContoCF
                        ParamAddizionali.bTipoProposto = False
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, ParamAddizionali)
                        ' A result of "*" means several articles were chosen. They arrive in
                        ' oParam as a DataTable with a codart column.
                        If NTSZOOM.strIn = "*" Then
                            If ParamAddizionali.oParam IsNot Nothing Then
                                If DirectCast(ParamAddizionali.oParam, DataTable).Rows.Count > 0 Then
                                    ' The first chosen article replaces the current row's code if
                                    ' it differs. When more than one was chosen and the row has no
                                    ' xxo_codtagl, its quantity is set to 1.
                                    If CLN__STD.NTSCStr(DirectCast(ParamAddizionali.oParam, DataTable).Rows(0)("codart")) <> CLN__STD.NTSCStr(grvRighe.GetFocusedValue()) Then
                                        grvRighe.SetFocusedValue(CLN__STD.NTSCStr(DirectCast(ParamAddizionali.oParam, DataTable).Rows(0)("codart")))
                                        If DirectCast(ParamAddizionali.oParam, DataTable).Rows.Count > 1 Then
                                            If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("xxo_codtagl")) = 0 Then
                                                grvRighe.NTSGetCurrentDataRow()("ec_quant") = 1
                                            End If
                                        End If
                                    End If
                                    ' The first row is deleted and accepted, so what is left are
                                    ' the extra articles to append. For example, with 3 chosen,
                                    ' the first fills the current row and the other 2 become new
                                    ' rows.
                                    DirectCast(ParamAddizionali.oParam, DataTable).Rows(0).Delete()
                                    DirectCast(ParamAddizionali.oParam, DataTable).AcceptChanges()
                                    If DirectCast(ParamAddizionali.oParam, DataTable).Rows.Count > 0 Then
                                        ' Raised while rows are inserted from the zoom. It is
                                        ' lowered after the loop, and again in Finally, so an
                                        ' exception or the early Return cannot leave it set.
                                        oCleGsor.bInInsertArticoDaZoom = True
                                        'Salvataggio riga corrente
                                        If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                                            Return
                                        End If
                                        ' Each remaining article becomes a new dttEC row, with
                                        ' quantity 1 when it has no xxo_codtagl. The row is saved
                                        ' by its index, and a row that fails to save is deleted.
                                        For Each dr As DataRow In DirectCast(ParamAddizionali.oParam, DataTable).Rows
                                            oCleGsor.dttEC.Rows.Add(oCleGsor.dttEC.NewRow())
                                            With oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1)
                                                .Item("codditt") = "."
                                                .Item("codditt") = DittaCorrente
                                                .Item("ec_codart") = dr("codart").ToString()
                                                If CLN__STD.NTSCInt(.Item("xxo_codtagl")) = 0 Then
                                                    .Item("ec_quant") = 1
                                                End If
                                            End With
                                            If Not oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing) Then
                                                oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1).Delete()
                                            End If
                                        Next
                                        oCleGsor.bInInsertArticoDaZoom = False
                                    End If
                                    ' oParam is emptied, then the focused-row handler is run so
                                    ' the form reflects the row that now has focus.
                                    DirectCast(ParamAddizionali.oParam, DataTable).Clear()
                                    grvRighe_NTSFocusedRowChanged(Me, Nothing)
                                End If
                            End If
                        ElseIf NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_fase) Then
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ' The phase zoom is filtered by the article code of the focused row,
                        ' passed in strTipo.
                        ParamAddizionali.strTipo = CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, ParamAddizionali)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    ElseIf grvRighe.FocusedColumn.Equals(ec_subcommeca) Then
                        ' The sub-job column needs a job code on the same row, converting to
                        ' nonzero, before its zoom can run.
                        If CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca)) = 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129048478529410667, "Indicare prima il codice commessa"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ParamAddizionali.lCommessa = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca))
                        NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, ParamAddizionali)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    ElseIf grvRighe.FocusedColumn.Equals(xxo_lottox) Then
                        ' The lot zoom needs an article on the row. The article goes in strTipo
                        ' and the phase in nFase.
                        If CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776135459188000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ParamAddizionali.strTipo = CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        ParamAddizionali.nFase = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        ParamAddizionali.nAnno = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, ParamAddizionali)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    ElseIf grvRighe.FocusedColumn.Equals(ec_ubicaz) Then
                        ' The location zoom needs an article on the row, and is filtered by that
                        ' article and the row's warehouse.
                        If CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776135470888000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ParamAddizionali.strTipo = CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        ParamAddizionali.nMagaz = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
                        ParamAddizionali.nAnno = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMUBICAZ", DittaCorrente, ParamAddizionali)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    ElseIf grvRighe.FocusedColumn.Equals(ec_codclie) Then
                        'come toolbar testata
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ParamAddizionali.bVisGriglia = True 'Visualizza Anagrafiche in griglia
                        ParamAddizionali.bTipoProposto = True
                        ParamAddizionali.nMastro = 0
                        ' Unlike the header account, the row customer column always uses type "C",
                        ' whatever the document type.
                        ParamAddizionali.strTipo = "C"
                        NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ParamAddizionali)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezzo) Then
                        ' The price columns open ApriVisualizzaListini instead of a zoom. Mode 0
                        ' is used for the net price only when scorporo is unchecked and the
                        ' currency converts to 0. Mode 1 is used for the VAT-inclusive price when
                        ' scorporo is checked. Mode 2 is used for the currency price when the
                        ' currency is nonzero.
                        If Not ckEt_scorpo.Checked And CLN__STD.NTSCInt(edEt_valuta.Text) = 0 Then ApriVisualizzaListini(0)
                    ElseIf grvRighe.FocusedColumn.Equals(ec_preziva) Then
                        ' For document type "H" without bTerzista, the VAT-inclusive and currency
                        ' prices show an error and nothing opens.
                        If oCleGsor.dttET.Rows(0)("et_tipork").ToString() = "H" And Not oCleGsor.bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128569600217187500, "Prezzo IVA inclusa non modificabile per le righe di ordine di produzione interno."))
                            Exit Sub
                        ElseIf ckEt_scorpo.Checked Then
                            ApriVisualizzaListini(1)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezvalc) Then
                        If oCleGsor.dttET.Rows(0)("et_tipork").ToString() = "H" And Not oCleGsor.bTerzista Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129048478653007581, "Prezzo in valuta non modificabile per le righe di ordine di lavorazioni interne."))
                            Exit Sub
                        ElseIf CLN__STD.NTSCInt(edEt_valuta.Text) <> 0 Then
                            ApriVisualizzaListini(2)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_pmtaskid) Then
                        ' The task zoom is filtered by the row's job in lCommessa, with nTipologia
                        ' 0, bStanziamenti True and bLiv2 False.
                        SetFastZoom(CLN__STD.NTSCStr(grvRighe.EditingValue), ParamAddizionali) 'Open
                        NTSZOOM.strIn = CLN__STD.NTSCStr(grvRighe.EditingValue) 'In
                        ParamAddizionali.nTipologia = 0
                        ParamAddizionali.lCommessa = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_commeca")) 'Condizione addizionale
                        ParamAddizionali.bStanziamenti = True
                        ParamAddizionali.bLiv2 = False
                        Dim bSoloRilasciati As Boolean = True
                        Dim sCodart As String = "13578"
                        Dim bPMSoloTaskRilasciatiOR As Boolean = oCleGsor.bPMSoloTaskRilasciatiOR
                        ' An article code equal to "D" is sent as an empty string; any other code
                        ' is sent as it is.
                        Dim sCodartiatr As String = IIf(CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")) = "D", "", CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))).ToString
                        Dim nContocontr As Integer = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_contocontr"))
                        Dim nNeg1 As Integer = 0
                        Dim nNeg2 As Integer = 0
                        Dim nNeg3 As Integer = 0
                        Dim nCodCena As Integer = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codcena"))
                        Dim nContoCF As Integer = CLN__STD.NTSCInt(edEt_conto.Text)
                        Dim nFase As Integer = 4
                        Dim nNeg4 As Integer = 0
                        ' With bModPM set, strTipo packs twelve values joined by ";" in a fixed
                        ' order. The values are positional, so inserting or reordering one shifts
                        ' what every later position carries.
                        If oCleGsor.bModPM Then
                            ParamAddizionali.strTipo = CLN__STD.NTSCStr(bSoloRilasciati) & ";" & _
                                                        sCodart & ";" & _
                                                        CLN__STD.NTSCStr(bPMSoloTaskRilasciatiOR) & ";" & _
                                                        sCodartiatr & ";" & _
                                                        CLN__STD.NTSCStr(nContocontr) & ";" & _
                                                        CLN__STD.NTSCStr(nNeg1) & ";" & _
                                                        CLN__STD.NTSCStr(nNeg2) & ";" & _
                                                        CLN__STD.NTSCStr(nNeg3) & ";" & _
                                                        CLN__STD.NTSCStr(nCodCena) & ";" & _
                                                        CLN__STD.NTSCStr(nContoCF) & ";" & _
                                                        CLN__STD.NTSCStr(nFase) & ";" & _
                                                        CLN__STD.NTSCStr(nNeg4)
                        Else
                            ' Without bModPM, strTipo carries only the row's sub-job code.
                            ParamAddizionali.strTipo = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_subcommeca")) 'Condizione addizionale
                        End If
                        NTSZOOM.ZoomStrIn("ZOOMTASK", DittaCorrente, ParamAddizionali)
                        If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvRighe.EditingValue) Then grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    Else
                        NTSCallStandardZoom()
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If

            ' This check runs after every branch that did not exit early. It tests the header
            ' fields, and the grid columns when the grid holds focus.
            If edEt_codese.Focused Or edEt_controp.Focused Or edEt_magaz.Focused _
                Or edEt_magaz2.Focused Or edEt_magimp.Focused _
                Or (grRighe.ContainsFocus And (grvRighe.FocusedColumn.Equals(ec_magaz) Or grvRighe.FocusedColumn.Equals(ec_magaz2) _
                Or grvRighe.FocusedColumn.Equals(ec_controp) Or grvRighe.FocusedColumn.Equals(ec_codiva))) Then
                'Aggiorno la cache della zoom per le nuove anagrafiche inserite altrimenti la zoom va alla ricerca dei nuovi record
                'nelle tabelle principali del gestionale, cosa che rallenta di parecchio la ricerca.
                'Le tabelle aggiornate non sono oggetto diretto di modfica in questo gestionale per cui vado tranquillo.
                'Se do F8 su un codice conto nuovo entro nel metodo serve per agiornare il conto aggiunto nella tabella cache della zoom.
                oCleGsor.CaricaTabelleCache()
            End If

        Catch ex As Exception
            ' Any exception from any branch is passed to GestError with the form and the error log
            ' file, and the sub then ends normally.
            STAM = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Finally runs even after Exit Sub or Return. It disposes the document dialog if one
            ' was created and always lowers bInInsertArticoDaZoom.
            If Not frmFrom Is Nothing Then
                frmFrom.Dispose()
            End If
            frmFrom = Nothing
            oCleGsor.bInInsertArticoDaZoom = False
        End Try
    End Sub

End Class
