' Runs the toolbar commands of a document form that act on its line grid. The commands are:
' opening the collaudo sheet of the focused line in a child form, deleting the lines flagged in
' xx_sel, and importing or assigning production commitment lines picked in a zoom child form. Each
' handler first checks form state, such as the focused row, OkTestata on the header, or the
' warehouse flags read from TABCAUM and TABMAGA through oMenu.ValCodiceDb. It then passes its
' inputs to oMenu.RunChild in a CLE__CLDP object, and the chosen rows are read back from that
' object's oParam as a DataTable. Line and header changes go through oCleBoll, and header values
' are read from row 0 of oCleBoll.dttET.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraGrid

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region " Toolbar Collaudi "

    ''' <summary>
    ''' Opens the collaudo sheet of the focused line in a child form, keyed by the document header
    ''' fields plus the line's ec_riga; it exits with a message when no grid row is focused or no
    ''' sheet exists for that line.
    ''' </summary>
    Public Overridable Sub tlbCollaudi_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCollaudi.ItemClick

        Dim oParam As CLE__CLDP = Nothing

        Try

            ValidaLastControl()

            ' Two separate checks are needed: the grid control must hold focus, and it must also
            ' have a focused data row.
            If grRighe.Focused = False Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129727371904827736, "Attenzione!" & vbCrLf & "Posizionarsi prima su una riga di griglia."))
                Exit Sub
            End If

            If grvRighe.GetFocusedDataRow Is Nothing Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129727371933774160, "Attenzione!" & vbCrLf & "Posizionarsi prima su una riga di griglia."))
                Exit Sub
            End If

            ' The sheet is looked up by the focused row's ec_riga; as the message says, a line
            ' that has not been saved yet has no sheet to open.
            If Not oCleBoll.EsisteCollaudo(NTSCInt(grvRighe.GetFocusedDataRow("ec_riga"))) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129727371956968410, "Attenzione!" & vbCrLf & "Scheda collaudo inesistente per questa riga relativa al documento corrente." & vbCrLf & "Salvare il documento e riaprirlo per poter accedere alla scheda di collaudo compilata."))
                Exit Sub
            End If

            oParam = New CLE__CLDP

            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BSVEBOLL"
            ' strParam is a semicolon-separated list in a fixed order: the keyword VEBOLLAPRI,
            ' et_tipork, et_anno, et_serie, et_numdoc, then the line number ec_riga; the child
            ' form reads the parameters positionally, so this order must not change.
            oParam.strParam = "VEBOLLAPRI;" & oCleBoll.dttET.Rows(0).Item("et_tipork").ToString & ";" & oCleBoll.dttET.Rows(0).Item("et_anno").ToString & ";" & oCleBoll.dttET.Rows(0).Item("et_serie").ToString & ";" & oCleBoll.dttET.Rows(0).Item("et_numdoc").ToString & ";" & grvRighe.GetFocusedDataRow("ec_riga").ToString

            oMenu.RunChild("SytaVan", "FRMSQCOLL", "", DittaCorrente, "", "BNSQCOLL", oParam, "", True, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

#End Region

#Region " Toolbar "

    ''' <summary>
    ''' Deletes every line of the CORPO table whose xx_sel is "S" after user confirmation, letting
    ''' oCleBoll veto each row, then resets header editors and grid focus; bInDeleteRow stays True
    ''' for the whole run and is cleared in Finally even on early exits.
    ''' </summary>
    Public Overridable Sub tlbCancRigheSel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancRigheSel.ItemClick
        Dim drRow As DataRow = Nothing

        Dim lNumRows As Integer = 0

        Try
            grvRighe.LeftCoord = 0
            grvRighe.FocusedColumn = ec_codart

            grvRighe.LeftCoord = 0
            grvRighe.FocusedColumn = xx_sel
            'se è attiva la gestione in modalità mes non consento la cancellazione
            If oCleBoll.bModMES_WMS AndAlso grvRighe.GetFocusedDataRow IsNot Nothing AndAlso
               NTSCInt(grvRighe.GetFocusedDataRow.Item("ec_npriga")) <> 0 AndAlso
               DirectCast(oCleBoll.oCleSbDocu, CLESBDOCU).IsArtGesMes(oCleBoll.strDittaCorrente, NTSCStr(grvRighe.GetFocusedDataRow.Item("ec_codart")), Nothing) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 133347713324082570, "Non è possibile cancellare righe che sono state riscontrate dal MES, risultano quindi collegate ad una nota di prelievo."))
                Exit Sub
            End If

            ' The focused line is saved first; if that save fails nothing is deleted.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            ' The confirmation defaults to No, so pressing Enter cancels the deletion.
            If oApp.MsgBoxInfoRedYesNo_DefNo(oApp.Tr(Me, 130390078404355233, "Confermi la cancellazione delle righe selezionate?")) = DialogResult.No Then Exit Sub
            bInDeleteRow = True
            'gestione MES
            If oCleBoll.bModMES AndAlso NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork")) = NTSTipoRk.Tipi.Nota_Prel__W Then
                'solo per note di prelievo la cancellazione delle singole righe
                'è permessa solo alle righe non gestite in mes
                If dsBoll.Tables("CORPO").Select("xx_sel = 'S' AND ec_statusmes <> ''").Length > 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 133171282466558173, "Nelle righe selezionate sono incluse righe inviate al MES. Per le Note di Prelievo non è possibile cancellare le singole righe, occorre cancellare l'intero documento"))
                    Exit Sub
                Else
                    ' The direction argument is "OU" when et_tipork is "W" and "IN" otherwise.
                    oCleBoll.InvioAMes("", NTSCStr(IIf(NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork")) = "W", "OU", "IN")), Nothing)
                End If
            ElseIf dsBoll.Tables("CORPO").Select(String.Format("xx_sel = 'S' AND ec_statusmes <> {0}", CStrSQL(String.Empty))).Length > 0 Then
                'se è dentro nel mes non permetto la cancellazione
                oApp.MsgBoxErr(oApp.Tr(Me, 133852260617298978, "Nelle righe selezionate sono incluse righe gestite dal MES. Non è quindi possibile procedere con la cancellazione"))
                Exit Sub
            End If

            oCleBoll.bSbDeleted = True

            Cursor = Cursors.WaitCursor

            ' The loop runs from the last index down because each Delete plus AcceptChanges
            ' removes the row from the collection and shifts later indexes. With rows 1 and 2 of
            ' three selected, deleting index 2 and then index 1 hits both; going upwards, deleting
            ' row 1 would move row 2 to index 1 and the loop would pass over it.
            For lNumRows = dsBoll.Tables("CORPO").Rows.Count - 1 To 0 Step -1
                If NTSCStr(dsBoll.Tables("CORPO").Rows(lNumRows).Item("xx_sel")) = "S" Then

                    drRow = dsBoll.Tables("CORPO").Rows(lNumRows)

                    ' CorpoTestPreCancella can refuse a row; a refused row stays in the table and
                    ' no message is shown here.
                    If oCleBoll.CorpoTestPreCancella(lNumRows) Then

                        ' RecordSalva receives the row while it is still present in the table,
                        ' before it is removed on the next line.
                        oCleBoll.RecordSalva(lNumRows, True, drRow)
                        dsBoll.Tables("CORPO").Rows(lNumRows).Delete()
                        ' AcceptChanges right after Delete detaches the row at once, so Rows.Count
                        ' shrinks during the loop rather than leaving rows in the Deleted state.
                        dsBoll.Tables("CORPO").AcceptChanges()
                    End If
                End If
            Next

            ' Once no lines remain, the currency editor is disabled unless scorporo is checked,
            ' with an exception when bModPM is set and et_tipork is "T". The scorporo checkbox is
            ' disabled when the currency text is "0".
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                If Not ckEt_scorpo.Checked Then
                    If oCleBoll.bModPM And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    Else
                        GctlSetVisEnab(edEt_valuta, False)
                    End If
                End If
                If edEt_valuta.Text = "0" Then
                    GctlSetVisEnab(ckEt_scorpo, False)
                End If
            End If

            ' The focused-row-changed handler is invoked by hand with no event args so that
            ' whatever depends on the focused line is refreshed after rows disappear.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            grvRighe.LeftCoord = 0
            ' Focus goes back to the first grid column the user types into: ec_matric when it is
            ' shown, otherwise ec_codart.
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

            oCleBoll.bSbDeleted = False

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            bInDeleteRow = False
            Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " Toolbar Impegni "

    ''' <summary>
    ''' Opens the commitment zoom with nTipologia 0 for the header's warehouse and customer filter,
    ''' then imports every row chosen there as new document lines through ImportaRigheImpProd.
    ''' </summary>
    Public Overridable Sub tlbIpclSelRighe_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIpclSelRighe.ItemClick

        Dim oParam As New CLE__CLDP
        Dim lMagaz As Integer = 0

        Dim cdtMagaz As DataTable
        Dim oRowET As DataRow

        Try

            ' NTSZOOM.strIn is cleared so that no value from an earlier zoom is carried into this
            ' one.
            NTSZOOM.strIn = ""

            ValidaLastControl()

            ' An invalid header stops the command and sends focus to tsBoll.
            If Not oCleBoll.OkTestata() Then
                tsBoll.Focus()
                Exit Sub
            End If

            cdtMagaz = New DataTable

            lMagaz = NTSCInt(edEt_magaz.Text)

            ' The causale is looked up in TABCAUM; if it is not found, the handler exits without a
            ' message.
            oMenu.ValCodiceDb(edEt_causale.Text, DittaCorrente, "TABCAUM", "N", "", cdtMagaz, "", "", "")

            If cdtMagaz.Rows.Count = 0 Then Exit Sub

            ' When the causale's tb_esist is 1, the first warehouse edEt_magaz is used; any other
            ' value, for example -1, switches to edEt_magaz2.
            If NTSCInt(cdtMagaz.Rows(0).Item("tb_esist")) = 1 Then

            Else
                lMagaz = NTSCInt(edEt_magaz2.Text)
            End If

            ' cdtMagaz is reused for the TABMAGA lookup of the chosen warehouse; the command ends
            ' silently when that warehouse is missing or its tb_gestipcl is "N".
            oMenu.ValCodiceDb(lMagaz.ToString, DittaCorrente, "TABMAGA", "N", "", cdtMagaz, "", "", "")

            If cdtMagaz.Rows.Count = 0 OrElse
               NTSCStr(cdtMagaz.Rows(0).Item("tb_gestipcl")) = "N" Then

                Exit Sub

            End If

            If grvRighe.GetFocusedDataRow IsNot Nothing Then

                ' Only a focused line in a state other than Added or Unchanged is saved here; an
                ' Added line is dealt with after the zoom returns.
                Select Case oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState

                    Case DataRowState.Added

                    Case DataRowState.Unchanged

                    Case Else

                        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

                End Select
            End If

            oRowET = oCleBoll.dttET.Rows(0)

            ' Builds the filter for the zoom from the header. For example, conto 1001 and valuta 0
            ' give "td_conto = 1001 and td_scorpo = … and td_valuta = 0 and td_tipork = 'Y' ",
            ' with scorpo passed through CStrSQL.
            oParam.strDescr = "td_conto = " & NTSCInt(oRowET.Item("et_conto")) & _
                              " and td_scorpo = " & CStrSQL(oRowET.Item("et_scorpo")) & _
                              " and td_valuta = " & NTSCInt(oRowET.Item("et_valuta")) & _
                              " and td_tipork = 'Y' "

            oRowET = Nothing

            If oCleBoll.bApplicaFiltroDestInSelOrd Then
                ' When bApplicaFiltroDestInSelOrd is set, the destination code from edEt_coddest
                ' is appended to the filter.
                oParam.strDescr += " and td_coddest = " & NTSCInt(edEt_coddest.Text)
            End If

            oParam.nTipologia = 0
            oParam.nMagaz = lMagaz
            oParam.strTipo = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork"))
            oParam.lCommessa = NTSCInt(oCleBoll.dttET.Rows(0).Item("et_commeca"))
            ' The article and quantity of the focused line are handed to the zoom only when the
            ' grid itself has focus. If the cursor is on ec_codart, the grid first moves to the
            ' next column before the values are read.
            If grRighe.Focused AndAlso grvRighe.GetFocusedDataRow IsNot Nothing Then
                If grvRighe.FocusedColumn.Name = "ec_codart" Then
                    grvRighe.NTSMoveNextColunn()
                End If
                oParam.strCodart = NTSCStr(grvRighe.GetFocusedDataRow.Item("ec_codart"))
                oParam.dImporto = NTSCDec(grvRighe.GetFocusedDataRow.Item("ec_quant"))
            End If

            oMenu.RunChild("SytaVan", "FRMORHLIP", oApp.Tr(Me, 132433360740548279, "Zoom righe impegni di produzione da assegnare"), DittaCorrente, "", "BNORHLIP", oParam, "", True, True)


            ' The selection is read back from oParam.oParam as a DataTable. The handler exits when
            ' the zoom returned no table or an empty one, and AcceptChanges is applied before the
            ' rows are counted.
            If oParam Is Nothing Then Exit Sub
            If oParam.oParam Is Nothing Then Exit Sub

            CType(oParam.oParam, DataTable).AcceptChanges()

            If oParam.oParam Is Nothing Then Exit Sub
            If Not CType(oParam.oParam, DataTable).Rows.Count > 0 Then Exit Sub

            Cursor = Cursors.WaitCursor

            If grvRighe.GetFocusedDataRow IsNot Nothing Then
                ' An Added focused line, for example a blank new line, is rolled back with
                ' RecordRipristina under the binding's current filter before the imported lines
                ' are added.
                If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then
                    oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter)
                End If
            End If

            oCleBoll.ImportaRigheImpProd(CType(oParam.oParam, DataTable))

            ' After the import, NTSNuovo("") is called on the grid.
            grvRighe.NTSNuovo("")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the previous handler, but the zoom is opened with nTipologia -1 and the
    ''' warehouse rule is inverted.
    ''' </summary>
    Public Overridable Sub tlbIpclRigheAssegnate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIpclRigheAssegnate.ItemClick

        Dim oParam As New CLE__CLDP
        Dim lMagaz As Integer = 0

        Dim cdtMagaz As DataTable
        Dim oRowET As DataRow

        Try

            NTSZOOM.strIn = ""

            ValidaLastControl()

            If Not oCleBoll.OkTestata() Then
                tsBoll.Focus()
                Exit Sub
            End If

            cdtMagaz = New DataTable

            lMagaz = NTSCInt(edEt_magaz.Text)

            oMenu.ValCodiceDb(edEt_causale.Text, DittaCorrente, "TABCAUM", "N", "", cdtMagaz, "", "", "")

            If cdtMagaz.Rows.Count = 0 Then Exit Sub

            ' Here edEt_magaz is kept only when tb_esist is -1. For tb_esist 1 this handler uses
            ' edEt_magaz2, whereas the handler above would keep edEt_magaz.
            If NTSCInt(cdtMagaz.Rows(0).Item("tb_esist")) = -1 Then

            Else
                lMagaz = NTSCInt(edEt_magaz2.Text)
            End If

            oMenu.ValCodiceDb(lMagaz.ToString, DittaCorrente, "TABMAGA", "N", "", cdtMagaz, "", "", "")

            If cdtMagaz.Rows.Count = 0 OrElse
               NTSCStr(cdtMagaz.Rows(0).Item("tb_gestipcl")) = "N" Then

                Exit Sub

            End If

            If grvRighe.GetFocusedDataRow IsNot Nothing Then

                Select Case oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState

                    Case DataRowState.Added

                    Case DataRowState.Unchanged

                    Case Else

                        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

                End Select
            End If

            oRowET = oCleBoll.dttET.Rows(0)

            oParam.strDescr = "td_conto = " & NTSCInt(oRowET.Item("et_conto")) & _
                              " and td_scorpo = " & CStrSQL(oRowET.Item("et_scorpo")) & _
                              " and td_valuta = " & NTSCInt(oRowET.Item("et_valuta")) & _
                              " and td_tipork = 'Y' "

            oRowET = Nothing

            If oCleBoll.bApplicaFiltroDestInSelOrd Then
                oParam.strDescr += " and td_coddest = " & NTSCInt(edEt_coddest.Text)
            End If

            oParam.nTipologia = -1
            oParam.nMagaz = lMagaz
            oParam.strTipo = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork"))
            oParam.lCommessa = NTSCInt(oCleBoll.dttET.Rows(0).Item("et_commeca"))
            If grRighe.Focused AndAlso grvRighe.GetFocusedDataRow IsNot Nothing Then
                If grvRighe.FocusedColumn.Name = "ec_codart" Then
                    grvRighe.NTSMoveNextColunn()
                End If
                oParam.strCodart = NTSCStr(grvRighe.GetFocusedDataRow.Item("ec_codart"))
                oParam.dImporto = NTSCDec(grvRighe.GetFocusedDataRow.Item("ec_quant"))
            End If

            oMenu.RunChild("SytaVan", "FRMORHLIP", oApp.Tr(Me, 132433612162639121, "Zoom righe impegni di produzione da assegnare"), DittaCorrente, "", "BNORHLIP", oParam, "", True, True)


            If oParam Is Nothing Then Exit Sub
            If oParam.oParam Is Nothing Then Exit Sub

            CType(oParam.oParam, DataTable).AcceptChanges()

            If oParam.oParam Is Nothing Then Exit Sub
            If Not CType(oParam.oParam, DataTable).Rows.Count > 0 Then Exit Sub

            Cursor = Cursors.WaitCursor

            If grvRighe.GetFocusedDataRow IsNot Nothing Then
                If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then
                    oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter)
                End If
            End If

            oCleBoll.ImportaRigheImpProd(CType(oParam.oParam, DataTable))

            grvRighe.NTSNuovo("")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Links the focused line to a single production commitment chosen in the zoom (nTipologia 1),
    ''' copying the commitment's key fields and possibly its commessa into the line; it requires a
    ''' focused line.
    ''' </summary>
    Public Overridable Sub tlbIpclAssegnaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIpclAssegnaRiga.ItemClick

        Dim oParam As New CLE__CLDP
        Dim rowMag As DataRow = Nothing
        Dim lMagaz As Integer = 0
        Dim dttMagaz As New DataTable

        Try

            NTSZOOM.strIn = ""

            ValidaLastControl()

            If Not oCleBoll.OkTestata() Then
                tsBoll.Focus()
                Exit Sub
            End If

            If grvRighe.GetFocusedDataRow Is Nothing Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 132433505173942324, "Posizionarsi prima su una riga del corpo."))
                Exit Sub
            End If

            ' The warehouse comes from the line's own ec_magaz and ec_magaz2, not from the header
            ' editors.
            lMagaz = NTSCInt(grvRighe.GetFocusedDataRow.Item("ec_magaz"))

            oMenu.ValCodiceDb(edEt_causale.Text, DittaCorrente, "TABCAUM", "N", "", dttMagaz, "", "", "")

            If dttMagaz.Rows.Count = 0 Then Exit Sub

            ' For et_tipork "B", ec_magaz is kept when tb_esist is 1. For any other type it is
            ' kept when tb_esist is -1. In every other case the line's ec_magaz2 is used.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "B" Then
                If NTSCInt(dttMagaz.Rows(0).Item("tb_esist")) = 1 Then
                Else
                    lMagaz = NTSCInt(grvRighe.GetFocusedDataRow.Item("ec_magaz2"))
                End If
            Else
                If NTSCInt(dttMagaz.Rows(0).Item("tb_esist")) = -1 Then
                Else
                    lMagaz = NTSCInt(grvRighe.GetFocusedDataRow.Item("ec_magaz2"))
                End If
            End If

            'In caso di doc. con causale batt. deve controllare anche il magazzino di arrivo
            oMenu.ValCodiceDb(lMagaz.ToString, DittaCorrente, "TABMAGA", "N", "", dttMagaz, "", "", "")

            ' The tb_gestipcl check reads the row returned by GetTabmagaRow; when that row is
            ' Nothing or its tb_gestipcl is "N", the command ends silently.
            rowMag = oCleBoll.GetTabmagaRow(lMagaz)

            If rowMag Is Nothing OrElse _
               NTSCStr(rowMag.Item("tb_gestipcl")) = "N" Then

                Exit Sub

            End If

            Dim rowET As DataRow = oCleBoll.dttET.Rows(0)

            ' The filter also restricts the zoom to commitments for the focused line's article,
            ' passed through CStrSQL as mo_codart.
            oParam.strDescr = "td_conto = " & NTSCInt(rowET.Item("et_conto")) & _
                              " and td_scorpo = " & CStrSQL(rowET.Item("et_scorpo")) & _
                              " and td_valuta = " & NTSCInt(rowET.Item("et_valuta")) & _
                              " and td_tipork = 'Y' " & _
                              "and mo_codart = " & CStrSQL(NTSCStr(grvRighe.GetFocusedDataRow.Item("ec_codart")))

            rowET = Nothing

            If oCleBoll.bApplicaFiltroDestInSelOrd Then
                oParam.strDescr += " and td_coddest = " & NTSCInt(edEt_coddest.Text)
            End If

            oParam.nTipologia = 1
            oParam.nMagaz = lMagaz
            oParam.strTipo = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork"))
            oParam.lCommessa = NTSCInt(oCleBoll.dttET.Rows(0).Item("et_commeca"))

            oMenu.RunChild("SytaVan", "FRMORHLIP", oApp.Tr(Me, 132433505750289089, "Zoom righe impegni di produzione da assegnare"), DittaCorrente, "", "BNORHLIP", oParam, "", True, True)

            If oParam Is Nothing Then Exit Sub
            If oParam.oParam Is Nothing Then Exit Sub

            CType(oParam.oParam, DataTable).AcceptChanges()

            If oParam.oParam Is Nothing Then Exit Sub
            If Not CType(oParam.oParam, DataTable).Rows.Count > 0 Then Exit Sub

            Cursor = Cursors.WaitCursor

            ' Only the first returned row is used, even if the zoom hands back more than one.
            Dim drImp As DataRow = CType(oParam.oParam, DataTable).Rows(0)

            ' Copies the commitment key (type, year, series, number, line) into the ec_ipcl fields
            ' of the focused line.
            grvRighe.GetFocusedDataRow.Item("ec_ipcltipo") = drImp.Item("mo_tipork")
            grvRighe.GetFocusedDataRow.Item("ec_ipclanno") = drImp.Item("mo_anno")
            grvRighe.GetFocusedDataRow.Item("ec_ipclserie") = drImp.Item("mo_serie")
            grvRighe.GetFocusedDataRow.Item("ec_ipclnum") = drImp.Item("mo_numord")
            grvRighe.GetFocusedDataRow.Item("ec_ipclriga") = drImp.Item("mo_riga")

            ' The job is changed only when the commitment has one. It then overwrites the job of
            ' the line. The header warning is checked only when the line
            ' warning did not fire.
            If NTSCInt(drImp.Item("mo_commeca")) <> 0 Then
                If NTSCInt(grvRighe.GetFocusedDataRow.Item("ec_commeca")) <> 0 AndAlso
                   NTSCInt(drImp.Item("mo_commeca")) <> NTSCInt(grvRighe.GetFocusedDataRow.Item("ec_commeca")) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 133668015895794626, "Attenzione: sulla riga corrente è già presente una commessa diversa da quella indicata sulle righe impegni selezionate. " & vbCrLf & "Verrà forzato l'inserimento della commessa indicata negli impegni di produzione."))
                ElseIf NTSCInt(oCleBoll.dttET.Rows(0).Item("et_commeca")) <> 0 AndAlso
                   NTSCInt(drImp.Item("mo_commeca")) <> NTSCInt(oCleBoll.dttET.Rows(0).Item("et_commeca")) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 133667984054515809, "Attenzione: sulla testata del documento è indicata una commessa diversa da quella indicata sulle righe impegni selezionate. " & vbCrLf & "Verrà forzato l'inserimento della commessa indicata negli impegni di produzione."))
                End If
                grvRighe.GetFocusedDataRow.Item("ec_commeca") = drImp.Item("mo_commeca")
            End If

            drImp = Nothing

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

#End Region

End Class
