' Drives an editable price-list grid. The zoom button opens a lookup chosen by the focused column
' and writes the picked code back into the cell. The exit button and every row commit both run
' Salva first, and a failed save blocks them. Row and column focus changes rebuild the
' unit-of-measure dropdown for the focused article. Starting a new row locks the header filter
' controls, and SettaVisibilitaColonne shows or hides key columns from oCleList.strChildParent and
' the selected list type. cmdSconto packs the current row into a §-separated string and raises it
' through VaiScontoCollegato.
Partial Public Class NTSXXLIST
    Inherits SytaVan.NTSUserControl

#Region " Zoom "
    Public Overridable Sub tlbListZoom_Click(ByVal sender As System.Object, _
                                   ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListZoom.ItemClick
        Dim obj As Object
        Dim oDescole As New CLE__PATB
        Dim GesMessage As String
        ' The click is ignored while the control is not visible to the user.
        If NTSVisibleToUser = False Then Exit Sub
        Try
            If grvList.FocusedColumn.Name = "lc_conto" Then
                ' The account lookup runs only for customer- or supplier-specific lists, meaning
                ' strTipork "C" or "F". Any other list type only shows an info message.
                If oCleList.strTipork = "C" Or oCleList.strTipork = "F" Then
                    ' The current editor text seeds the lookup. NTSZOOM.strIn carries the code in
                    ' and brings the chosen code back out.
                    oParent.SetFastZoom(NTSCStr(grvList.EditingValue), oDescole)
                    NTSZOOM.strIn = NTSCStr(grvList.EditingValue)
                    oDescole.bVisGriglia = True
                    oDescole.strTipo = oCleList.strTipork
                    oDescole.bTipoProposto = True
                    NTSZOOM.ZoomStrIn("ZOOMANAGRA", oParent.DittaCorrente, oDescole)
                    ' The cell is written only when the lookup returned a different code, so an
                    ' unchanged result leaves the cell as it is.
                    If NTSZOOM.strIn <> NTSCStr(grvList.EditingValue) Then
                        grvList.SetFocusedValue(NTSZOOM.strIn)
                    End If
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128473058636877164, "Lo zoon Clienti/fornitori è abilitato solo per listini specifici Clienti/fornitori"))
                End If
            Else
                If grvList.FocusedColumn.Name = "lc_coddest" Then
                    ' With no current data row, the account comes from oCleList.lConto. Otherwise
                    ' it comes from the row's lc_conto. A zero in either source stops the
                    ' destination lookup with an error; for example, a row whose lc_conto is 0
                    ' never opens ZOOMDESTDIV.
                    If grvList.NTSGetCurrentDataRow Is Nothing Then
                        If oCleList.lConto = 0 Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130584383594525492, "Indicare prima il codice cliente/fornitore"))
                            Exit Sub
                        End If
                    Else
                        If NTSCInt(grvList.NTSGetCurrentDataRow("lc_conto")) = 0 Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130584383594525491, "Indicare prima il codice cliente/fornitore"))
                            Exit Sub
                        End If
                    End If
                    oParent.SetFastZoom(NTSCStr(grvList.EditingValue), oDescole)
                    NTSZOOM.strIn = NTSCStr(grvList.EditingValue)
                    If grvList.NTSGetCurrentDataRow Is Nothing Then
                        ' The destination lookup is scoped to the account through lContoCF, chosen
                        ' from the same source as the check above.
                        oDescole.lContoCF = oCleList.lConto
                    Else
                        oDescole.lContoCF = NTSCInt(grvList.NTSGetCurrentDataRow("lc_conto"))
                    End If
                    NTSZOOM.ZoomStrIn("ZOOMDESTDIV", oParent.DittaCorrente, oDescole)
                    If NTSZOOM.strIn <> NTSCStr(grvList.EditingValue) Then
                        grvList.SetFocusedValue(NTSZOOM.strIn)
                    End If
                Else
                    If grvList.FocusedColumn.Name = "lc_fase" Then
                        ' Without a row there is no article to scope the phases, so the method
                        ' exits without a message.
                        If grvList.NTSGetCurrentDataRow Is Nothing Then
                            Exit Sub
                        Else
                            If NTSCStr(grvList.NTSGetCurrentDataRow("lc_codart")).Trim = "" Then
                                oApp.MsgBoxErr(oApp.Tr(Me, 128473637654151389, "Indicare prima il codice articolo"))
                                Exit Sub
                            End If
                        End If
                        oParent.SetFastZoom(NTSCStr(grvList.EditingValue), oDescole)
                        NTSZOOM.strIn = NTSCStr(grvList.EditingValue)
                        ' strTipo is reused here to pass the trimmed article code to the phase
                        ' lookup.
                        oDescole.strTipo = NTSCStr(grvList.NTSGetCurrentDataRow("lc_codart")).Trim
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", oParent.DittaCorrente, oDescole)
                        If NTSZOOM.strIn <> NTSCStr(grvList.EditingValue) Then
                            grvList.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    Else
                        ' Any other column falls back to the parent's standard zoom.
                        oParent.NTSCallStandardZoom()
                    End If
                End If
            End If
            ' Focus goes back to the last focused control. The error branches above exit before
            ' reaching this line.
            oParent.NTSLastControlFocussed.Focus()
        Catch ex As Exception
            ' Exceptions are logged through GestError, and its returned message is not used.
            GesMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub
#End Region
    Public Overridable Sub tlbListEsci_ItemClick(ByVal sender As System.Object, _
                                       ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListEsci.ItemClick
        If NTSVisibleToUser = False Then Exit Sub
        ' The form closes only when Salva succeeds, so a failed save keeps the user on the list.
        If Salva() = False Then Exit Sub
        Me.FindForm.Close()
    End Sub
    Public Overridable Sub grvList_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvList.NTSBeforeRowUpdate
        Dim GesMessage As String
        Try
            If oParent Is Nothing Then Exit Sub
            ' Setting e.Allow to False vetoes the grid's row commit when saving fails. The whole
            ' check is skipped when oParent is Nothing.
            If Salva() = False Then e.Allow = False
        Catch Ex As Exception
            GesMessage = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub grvList_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvList.NTSFocusedRowChanged
        Try
            ' A negative handle means focus sits on a non-data row, such as the new-item row, so
            ' the first column is focused.
            If grvList.FocusedRowHandle < 0 Then
                grvList.NTSMoveFirstColunn()
            End If
            ' After any row change the unit dropdown is rebuilt for the newly focused row.
            GrvList_RowColChange()
        Catch Ex As Exception
            Dim GesMessage As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub grvList_NTSNewRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grvList.NTSNewRow
        Try
            ' Once a new row is started, the validity, promo, list-type and currency header
            ' controls are disabled, so they cannot change while the row is being entered.
            opValTutti.Enabled = False
            opValDay.Enabled = False
            edDtval.Enabled = False
            ckPromo.Enabled = False
            cbTipolistino.Enabled = False
            opValEur.Enabled = False
            opValAltro.Enabled = False
            edCodvalu.Enabled = False
        Catch Ex As Exception
            Dim GesMessage As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub grvList_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvList.NTSFocusedColumnChanged
        Try
            GrvList_RowColChange()
        Catch Ex As Exception
            Dim GesMessage As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True early when oCleList or dttUm is missing or LcCodart is empty. Otherwise it
    ''' resets lc_unmis to the full dttUm list. When the unit column is focused on a row with an
    ''' article, it replaces that list with the article's own units and shows liListCmb positioned
    ''' on the cell's current unit. An exception leaves the result at its default False.
    ''' </summary>
    Public Overridable Function GrvList_RowColChange() As Boolean
        Dim dtRowView As New System.Data.DataTable
        Dim bndCmbButtonEdit As New BindingSource
        Dim strArray() As String
        Dim strUmis As String = ""
        Dim NI As Integer
        Dim GesMessage As String
        Try
            If oCleList Is Nothing Then Return True
            If dttUm Is Nothing Then Return True
            If LcCodart = "" Then Return True
            If grvList.NTSGetCurrentDataRow Is Nothing Then
                If Not lc_unmis.ColumnEdit Is Nothing Then
                    CType(lc_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                End If
                ' With no data row the unit column is disabled directly. With a row,
                ' GctlSetVisEnab decides.
                lc_unmis.Enabled = False
            Else
                oParent.GctlSetVisEnab(lc_unmis, False)
            End If
            If Not lc_unmis.ColumnEdit Is Nothing Then
                CType(lc_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                ' The per-article list is built only when the unit column has focus and the row's
                ' article code is non-blank after trimming.
                If grvList.FocusedColumn.Name = "lc_unmis" And grvList.GetFocusedRowCellValue(lc_codart).ToString <> "" And NTSCStr(grvList.GetFocusedRowCellValue(lc_codart)).Trim <> "" Then
                    ' liListCmb is hidden while it is rebound and shown again once positioned.
                    grvList.liListCmb.Visible = False
                    grList.Refresh()
                    ' A non-blank strCodartRoot overrides the row's article, so units are read for
                    ' the root article instead.
                    If oCleList.strCodartRoot.Trim = "" Then
                        strUmis = oCleList.GetArticoUnMis(NTSCStr(grvList.GetFocusedRowCellValue(lc_codart)))
                    Else
                        strUmis = oCleList.GetArticoUnMis(oCleList.strCodartRoot)
                    End If
                    ' The units string is split on §. For example "PZ§KG" gives two rows, PZ and
                    ' KG, while an empty string gives a single empty row.
                    strArray = strUmis.Split("§")
                    dtRowView.Columns.Add("tb_codumis", GetType(String))
                    For NI = 0 To strArray.Length - 1
                        dtRowView.Rows.Add(strArray(NI))
                    Next
                    dtRowView.AcceptChanges()
                    CType(lc_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dtRowView
                    bndCmbButtonEdit.DataSource = dtRowView
                    NI = 0
                    ' The loop advances Current until its unit matches the cell value, ignoring
                    ' case. With units PZ, KG and a cell value "kg", it stops on the second row.
                    ' With no match, Current stays on the last row because MoveNext cannot pass
                    ' the end.
                    While NI <= bndCmbButtonEdit.List.Count - 1
                        If NTSCStr(CType(bndCmbButtonEdit.Current, System.Data.DataRowView).Row("tb_codumis")).ToUpper <> NTSCStr(grvList.GetFocusedRowCellValue(lc_unmis)).ToUpper Then
                            bndCmbButtonEdit.MoveNext()
                        Else
                            Exit While
                        End If
                        NI += 1
                    End While
                    grvList.liListCmb.DataSource = bndCmbButtonEdit
                    grvList.liListCmb.Visible = True
                End If
            End If
            ' True is assigned only after every step has succeeded.
            GrvList_RowColChange = True
        Catch Ex As Exception
            GesMessage = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Shows or hides the article, account, destination and list-code columns from
    ''' oCleList.strChildParent. BN__CLIE shows the article column. BNMGARTI, BNMGARTV, BNTCARTV and
    ''' BNCPIMCO switch on cbTipolistino: "C" or "F" shows the account column, and " " shows the
    ''' list code. BNMGHLAR and BNVEBOLX show account and list code. Any other value changes
    ''' nothing.
    ''' </summary>
    Public Overridable Sub SettaVisibilitaColonne()
        Dim strTipo As String
        Dim GesMessage As String
        Try
            strTipo = oCleList.strChildParent
            If strTipo = "BN__CLIE" Then
                oParent.GctlSetVisEnab(lc_codart, True)
                oParent.GctlSetVisEnab(xx_codart, True)
                lc_conto.Visible = False
                xx_conto.Visible = False
                ' codice destinazione non deve uscire
                If FRIENDLY Then
                    lc_coddest.Visible = False
                    xx_coddest.Visible = False
                Else
                    ' When FRIENDLY is off, the destination columns go through GctlSetVisEnab
                    ' rather than being forced visible.
                    oParent.GctlSetVisEnab(lc_coddest, True)
                    oParent.GctlSetVisEnab(xx_coddest, True)
                End If
                lc_listino.Visible = False
                lbtipolist.Visible = False
                cbTipolistino.Visible = False
            Else
                If strTipo = "BNMGARTI" OrElse strTipo = "BNMGARTV" OrElse strTipo = "BNTCARTV" Then
                    ' SelectedValue is matched against "C", "F" and " ". Any other value leaves
                    ' column visibility unchanged.
                    Select Case cbTipolistino.SelectedValue
                        Case "C", "F"
                            lc_codart.Visible = False
                            xx_codart.Visible = False
                            oParent.GctlSetVisEnab(lc_conto, True)
                            oParent.GctlSetVisEnab(xx_conto, True)
                            ' codice destinazione non deve uscire
                            If FRIENDLY Then
                                lc_coddest.Visible = False
                                xx_coddest.Visible = False
                            Else
                                oParent.GctlSetVisEnab(lc_coddest, True)
                                oParent.GctlSetVisEnab(xx_coddest, True)
                            End If
                            lc_listino.Visible = False
                            xx_listino.Visible = False
                        Case " "
                            lc_codart.Visible = False
                            xx_codart.Visible = False
                            lc_conto.Visible = False
                            xx_conto.Visible = False
                            lc_coddest.Visible = False
                            xx_coddest.Visible = False
                            oParent.GctlSetVisEnab(lc_listino, True)
                            oParent.GctlSetVisEnab(xx_listino, True)
                    End Select
                Else
                    If strTipo = "BNMGHLAR" OrElse strTipo = "BNVEBOLX" Then
                        oParent.GctlSetVisEnab(lc_conto, True)
                        oParent.GctlSetVisEnab(xx_conto, True)
                        ' codice destinazione non deve uscire
                        If FRIENDLY Then
                            lc_coddest.Visible = False
                            xx_coddest.Visible = False
                        Else
                            oParent.GctlSetVisEnab(lc_coddest, True)
                            oParent.GctlSetVisEnab(xx_coddest, True)
                        End If
                        oParent.GctlSetVisEnab(lc_listino, True)
                        oParent.GctlSetVisEnab(xx_listino, True)
                        lc_codart.Visible = False
                        xx_codart.Visible = False
                        lbtipolist.Visible = False
                        cbTipolistino.Visible = False
                    Else
                        If strTipo = "BNCPIMCO" Then
                            ' Unlike the article case above, BNCPIMCO hides the destination
                            ' columns whatever FRIENDLY is.
                            Select Case cbTipolistino.SelectedValue
                                Case "C", "F"
                                    lc_codart.Visible = False
                                    xx_codart.Visible = False
                                    oParent.GctlSetVisEnab(lc_conto, True)
                                    oParent.GctlSetVisEnab(xx_conto, True)
                                    lc_coddest.Visible = False
                                    xx_coddest.Visible = False
                                    lc_listino.Visible = False
                                    xx_listino.Visible = False
                                Case " "
                                    lc_codart.Visible = False
                                    xx_codart.Visible = False
                                    lc_conto.Visible = False
                                    xx_conto.Visible = False
                                    lc_coddest.Visible = False
                                    xx_coddest.Visible = False
                                    oParent.GctlSetVisEnab(lc_listino, True)
                                    oParent.GctlSetVisEnab(xx_listino, True)
                            End Select
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            GesMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub
    Public Overridable Sub cmdSconto_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles cmdSconto.Click
        Dim myEvent As NTSEventArgs
        Dim GesMessage As String
        Try
            ' Pending edits are saved first, so the linked discount is opened on stored data; a
            ' failed save aborts.
            If Salva() = False Then Exit Sub
            If grvList.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130438572832911429, "Posizionarsi prima su una riga di griglia"))
                Exit Sub
            End If
            ' The payload under the "APRI" action is: account, article, promo flag ("-1" when
            ' checked, "0" otherwise), the row's from-quantity formatted by CDblSQL, and the
            ' header validity date as a short date string, all joined by §. For example, account
            ' 1001, article A1, promo checked and quantity 5 give "1001§A1§-1§", then the
            ' formatted quantity, "§", and the date.
            myEvent = New NTSEventArgs("APRI", grvList.NTSGetCurrentDataRow("lc_conto").ToString & "§" & _
                                       grvList.NTSGetCurrentDataRow("lc_codart").ToString & "§" & _
                                       IIf(ckPromo.Checked, "-1", "0").ToString & "§" & _
                                       CDblSQL(NTSCDec(grvList.NTSGetCurrentDataRow("lc_daquant"))) & "§" & _
                                       NTSCDate(edDtval.Text).ToShortDateString)
            ' Opening the linked discount is left to whoever handles VaiScontoCollegato.
            RaiseEvent VaiScontoCollegato(Me, myEvent)
        Catch Ex As Exception
            GesMessage = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub
End Class
