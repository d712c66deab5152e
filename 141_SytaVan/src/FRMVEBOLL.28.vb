' Toolbar handlers for the body-row grid of the document form. Deleting or restoring a row changes
' the CORPO table in dsBoll at the dcBollRighe position and tells oCleBoll about it. The import
' commands (notes, corrispettivi, orders, project rows) share one order: validate, save the
' current row through oCleBoll.RecordSalva, open an NTSZOOM picker that returns its selection in a
' CLE__CLDP, import that selection through oCleBoll, then move grid focus back to an entry column.
' Errors in every handler go to GestErr, and the handlers that set the wait cursor restore it in
' Finally.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL


    ''' <summary>
    ''' Deletes the focused body row in this order: grid-focus and MES-status guards, the
    ''' CorpoTestPreCancella check, the grid delete, RecordSalva, then follow-up on linked order
    ''' rows and kit children, the MES notice, and header fields once the body is empty.
    ''' bInDeleteRow and bSbDeleted stay raised for the whole run and are cleared in Finally, even
    ''' after an early Exit Sub.
    ''' </summary>
    Public Overridable Sub tlbRecordCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim row As DataRow = Nothing
        Dim lRiga As Integer = 0
        Dim n As Integer = 0

        Try

            bInDeleteRow = True

            ' The delete acts on the focused grid row, so the grid must have focus for that row to
            ' be the one the user chose.
            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183334459246, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
                Exit Sub
            End If

            'Attiva la funzionalità solo se il tipork è "Nota di Prelievo"
            If oCleBoll.bModMES AndAlso NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = NTSTipoRk.Tipi.Nota_Prel__W AndAlso grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
                ' With MES active on this note type, a row whose trimmed ec_statusmes is non-blank
                ' cannot be deleted on its own.
                If NTSCStr(grvRighe.GetFocusedDataRow()("ec_statusmes")).Trim <> "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 133171302911617357, "Non è possibile cancellare le righe inviate al MES delle Note di Prelievo, occorre cancellare l'intera Nota."))
                    Exit Sub
                End If
            End If

            ' For this type, rows with a MES status are blocked unless the status is "SC". For
            ' example, "SC" and all-blank pass, and any other value blocks. In every other type
            ' with MES active, any non-blank status blocks the delete.
            If oCleBoll.bModMES AndAlso NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa Then
                If grvRighe.NTSGetCurrentDataRow IsNot Nothing _
                    AndAlso NTSCStr(grvRighe.GetFocusedDataRow()("ec_statusmes")).Trim <> "" Then
                    If NTSCStr(grvRighe.GetFocusedDataRow()("ec_statusmes")).Trim <> "SC" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 133171323150080770, "Non è possibile cancellare le righe inviate al MES dei DDT Ricevuti, occorre chiudere il riscontro dal MES."))
                        Exit Sub
                    End If
                End If
            ElseIf oCleBoll.bModMES Then
                If grvRighe.NTSGetCurrentDataRow IsNot Nothing _
                    AndAlso NTSCStr(grvRighe.GetFocusedDataRow()("ec_statusmes")).Trim <> "" Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 133852260583536163, "Nelle righe selezionate sono incluse righe gestite dal MES. Non è quindi possibile procedere con la cancellazione"))
                    Exit Sub
                End If
            End If

            ' Tells oCleBoll that a delete is in progress. It is cleared on success below and
            ' again in Finally.
            oCleBoll.bSbDeleted = True

            Cursor = Cursors.WaitCursor

            ' Business-side check on the current position before anything is removed. False leaves
            ' the row in place.
            If Not oCleBoll.CorpoTestPreCancella(dcBollRighe.Position) Then
                Exit Sub
            End If

            ' The index is captured before the grid delete, because dcBollRighe.Position points
            ' elsewhere once the row is gone.
            lRiga = dcBollRighe.Position

            ' The rest of the method reads the deleted row's values through row.
            If Not grvRighe.NTSDeleteRigaCorrente(dcBollRighe, True, row) Then
                Exit Sub
            End If

            ' Passes the saved index, the True flag and the deleted row to RecordSalva.
            oCleBoll.RecordSalva(lRiga, True, row)

            With row
                'Se è un Giroconto e se la riga corrente è collegata ad un ordine, chiede se desidera esguire il ripristino dell'ordine collegato
                If NTSCStr(.Item("ec_salcon")) = "C" AndAlso NTSCInt(.Item("ec_oranno")) <> 0 Then
                    ' Collects the other body rows tied to the same order line (type, year,
                    ' series, number, line) that still have ec_salcon 'S'. The string keys are
                    ' quoted with CStrSQL and the numeric keys are inlined.
                    Dim aRowsOrdini() As DataRow = dsBoll.Tables("CORPO").Select("ec_ortipo = " & CStrSQL(NTSCStr(.Item("ec_ortipo"))) &
                                            " and ec_oranno = " & NTSCInt(.Item("ec_oranno")) &
                                            " and ec_orserie = " & CStrSQL(NTSCStr(.Item("ec_orserie"))) &
                                            " and ec_ornum = " & NTSCInt(.Item("ec_ornum")) &
                                            " and ec_orriga = " & NTSCInt(.Item("ec_orriga")) & " and ec_salcon = 'S'")
                    If aRowsOrdini.Length > 0 Then
                        ' The prompt defaults to No. Only a Yes switches those rows to "C".
                        If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132089639795854209, "Nel corpo sono presenti altre righe riferite alla" & vbCrLf &
                                      "stessa riga d'ordine della riga eliminata." & vbCrLf &
                                      "Rimuovere da esse la spunta di 'Saldo ordine'?")) = DialogResult.Yes Then
                            For Each row3 As DataRow In aRowsOrdini
                                row3("ec_salcon") = "C"
                            Next
                        End If
                    End If
                End If
            End With

            'Cancella eventuali articoli figli di un kit
            If oCleBoll.bCancRigheFigliKit AndAlso NTSCStr(row("ec_flkit")).Trim <> "" Then
                ' Kit children are rows whose ec_ktriga equals the deleted row's ec_riga. The
                ' prompt appears only when at least one child exists.
                If dsBoll.Tables("CORPO").Select("ec_ktriga = " & NTSCInt(row("ec_riga"))).Length > 0 Then
                    ' Cancel matches no Case, so the children stay exactly as they are.
                    Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 130390078404355234, "Eliminare anche gli articoli figli del Kit?" & vbCrLf &
                                                                         "Sì: elimina gli articoli dal corpo del documento" & vbCrLf &
                                                                         "No: toglie agli articoli i riferimenti alla riga kit appena eliminata"))
                        Case Windows.Forms.DialogResult.Yes
                            ' Walking from the last index down keeps the indexes still to be
                            ' visited from shifting after Delete. A child that fails
                            ' CorpoTestPreCancella is kept.
                            For n = dsBoll.Tables("CORPO").Rows.Count - 1 To 0 Step -1
                                If NTSCInt(dsBoll.Tables("CORPO").Rows(n)("ec_ktriga")) = NTSCInt(row("ec_riga")) Then
                                    If Not oCleBoll.CorpoTestPreCancella(n) Then Continue For
                                    dsBoll.Tables("CORPO").Rows(n).Delete()
                                End If
                            Next
                            ' Commits the deletions so the deleted rows leave CORPO before the
                            ' empty-body check below.
                            dsBoll.Tables("CORPO").AcceptChanges()

                        Case Windows.Forms.DialogResult.No
                            ' No keeps the children but detaches them from the kit: ec_ktriga
                            ' becomes 0, ec_stasino "S" and ec_flkit a blank.
                            Dim aRowsFigli() As DataRow = dsBoll.Tables("CORPO").Select("ec_ktriga = " & NTSCInt(row("ec_riga")))
                            For Each row2 As DataRow In aRowsFigli
                                row2("ec_ktriga") = 0
                                row2("ec_stasino") = "S"
                                row2("ec_flkit") = " "
                            Next

                    End Select
                End If

            End If

            ' With MES_WMS active, the deleted row is sent with direction "OU" when et_tipork is
            ' "W" and "IN" otherwise.
            If oCleBoll.bModMES_WMS Then oCleBoll.InvioAMes("", NTSCStr(IIf(NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "W", "OU", "IN")), row)

            ' These header-field updates happen only when no body rows remain.
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                'Se non ci sono più righe, abilita il campo valuta ed il toggle di segno nel corpo
                If Not ckEt_scorpo.Checked Then
                    ' The currency field is left alone when bModPM is set and the type is "T".
                    If oCleBoll.bModPM And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
                        'non fare niente
                    Else
                        GctlSetVisEnab(edEt_valuta, False)
                    End If
                End If
                'Disabilita il campo scorporo imposte
                If edEt_valuta.Text = "0" Then
                    ' Scorporo is touched only when the currency field text is exactly "0".
                    GctlSetVisEnab(ckEt_scorpo, False)
                End If
            End If

            'Riposiziona il focused cell
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ' Scrolls back to the first column and focuses the serial column when visible,
            ' otherwise the article code.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

            ' Cleared here on success; the Finally block repeats it for error and early-exit
            ' paths.
            oCleBoll.bSbDeleted = False

            'Non dovrebbe servire, visto che la cancella è bloccata, ma è comunque corretto impostare questo flag...
            oCleBoll.bModificheDopoApplPromo = True

        Catch ex As Exception

            ' Exceptions are reported here; Finally still resets both flags and the cursor.
            GestErr(ex, Me, "")

        Finally

            bInDeleteRow = False
            oCleBoll.bSbDeleted = False

            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Restores the focused row. The grid's Before step can stop it, oCleBoll.RecordRipristina does
    ''' the work with the position and current filter, and the grid's After step runs only when that
    ''' returns True. GestisciGrigliaTCO runs whenever the Before step passed, whatever the restore
    ''' result.
    ''' </summary>
    Public Overridable Sub tlbRecordRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick

        Try
            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115937500, "Posizionarsi prima nella griglia e selezionare la riga da ripristinare"))
                Exit Sub
            End If

            ' The second argument is False when the handler is called with e Nothing, and True
            ' when it comes from a toolbar click with event args.
            If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcBollRighe, CBool(IIf(e Is Nothing, False, True))) Then
                Exit Sub
            End If

            If oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter) Then

                grvRighe.NTSRipristinaRigaCorrenteAfter()

            End If

            GestisciGrigliaTCO()

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try

    End Sub
    ''' <summary>
    ''' Imports rows from notes chosen in the ZOOMTESTMAG picker. The current row must save and
    ''' TestPreImportaNote must pass before the picker opens.
    ''' </summary>
    Public Overridable Sub tlbNotaPrel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNotaPrel.ItemClick

        Dim nSer As Integer = 0
        Dim strTipo As String = "W"
        Dim oCldp As New CLE__CLDP
        Dim oDtRighe As New DataTable

        Try
            ValidaLastControl()

            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            If Not oCleBoll.TestPreImportaNote() Then Exit Sub

            ' Contains on "MLT" matches the single letters M, L or T. For example, "L" selects ")"
            ' while "A" keeps "W".
            If ("MLT").Contains(NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork"))) Then
                strTipo = ")"
            End If

            With oCldp
                ' The picker filter comes from the type, currency, account and scorporo flag. The
                ' destination code is appended only when bApplicafiltrodestinselNota is set.
                .strDescr = oCleBoll.GetWhereHltm(strTipo, NTSCInt(edEt_valuta.Text), NTSCInt(edEt_conto.Text), oCleBoll.dttET.Rows(0)("et_scorpo").ToString)

                If oCleBoll.bApplicafiltrodestinselNota Then .strDescr &= String.Format(" AND tm_coddest = {0}", NTSCInt(edEt_coddest.Text))

                .nTipologia = 1
                .strNomProg = "BNVEBOLL"
                .strTipo = strTipo
                .nCodStab = oCleBoll.dtoGestStab.nCodStab

                ' The picker returns its selection as a DataTable in oParam. Nothing or zero rows
                ' ends the import.
                NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, oCldp)
                If .oParam Is Nothing Then Exit Sub
                If DirectCast(.oParam, DataTable).Rows.Count = 0 Then Exit Sub
            End With

            Cursor = Cursors.WaitCursor

            ' On a successful import, a new empty row is started, RitornaRigheAcconti runs and
            ' focus moves to the serial or article column.
            If Not oCleBoll.ImportaNote(DirectCast(oCldp.oParam, DataTable)) Then Exit Sub

            grvRighe.NTSNuovo("")
            oCleBoll.RitornaRigheAcconti()
            If ec_matric.Visible AndAlso oCleBoll.bDisabilitaDecodificaBarcode = False Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception

            GestErr(ex, Me, "")

        Finally

            Cursor = Cursors.Default
            oCldp = Nothing
            oDtRighe.Clear()
            oDtRighe.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Imports corrispettivi into a figurative invoice. It requires an empty body, an account and a
    ''' valid header (otherwise the header tab gets focus), and the current row must save first.
    ''' </summary>
    Public Overridable Sub tlbAggCorrFF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggCorrFF.ItemClick

        Dim ocldp As New CLE__CLDP

        Try

            If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130628666260755831, "Per utilizzare questa funzionalità non devono essere presenti righe nel corpo."))
                Exit Sub
            End If

            If edEt_conto.TextInt = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130628667279030573, "Prima indicare il conto."))
                Exit Sub
            End If

            If Not oCleBoll.OkTestata() Then
                tsBoll.Focus()
                Exit Sub
            End If

            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            ocldp.strDescr = oCleBoll.GetWhereHltmFatturaFigurativa()
            ' Type "N" lists only documents with negative totals (for example -50). Every other
            ' type lists totals of zero or more.
            If NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "N" Then 'note di accredito
                ocldp.strDescr &= " AND tm_totdoc < 0"
            Else
                ocldp.strDescr &= " AND tm_totdoc >= 0"
            End If

            ocldp.nTipologia = 1
            ocldp.strTipo = "C"
            ocldp.nCodStab = oCleBoll.dtoGestStab.nCodStab
            ' Passes the date one month before now to the picker as strDatreg.
            ocldp.strDatreg = Now.AddMonths(-1).ToShortDateString
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, ocldp)
            If ocldp.oParam Is Nothing Then Exit Sub
            If DirectCast(ocldp.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Cursor = Cursors.WaitCursor

            If Not oCleBoll.ImportaCorrispettivoInFatFigurativa(ocldp.oParam) Then Exit Sub

            'Blocca il corpo dopo la prima importazione
            grvRighe.NTSAllowInsert = False
            ' After the import the body is locked. Because the body now has rows, the empty-body
            ' guard above also blocks a second import.
            grvRighe.Enabled = False
            tlbRecordCancella.Enabled = False
            oCleBoll.bInEvasioneDaFattFigurativa = True

        Catch ex As Exception

            GestErr(ex, Me, "")

        Finally

            Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Opens order selection in header mode "T" after validating the last edited control. It then
    ''' refreshes availability for the focused row's article.
    ''' </summary>
    Public Overridable Sub tlbSelOrdini_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelOrdini.ItemClick

        Try

            ValidaLastControl()

            SelezionaOrdini("T") : 'T=Testata da toolbar

            If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) <> "" Then
                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString),
                                           NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
            ElseIf grvRighe.RowCount >= 2 Then

                ' When the focused article is blank and the grid has at least two rows, the row at
                ' index RowCount-2 is read instead. With 5 rows, that is index 3.
                LeggiDisponibilitaArticolo(NTSCStr(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_codart)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_magaz)),
                                           NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_fase)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_commeca)),
                                           "?")
            End If

            ' Starts a new row and focuses the serial column only when it is visible and barcode
            ' decoding is not disabled.
            grvRighe.NTSNuovo("")
            If ec_matric.Visible And oCleBoll.bDisabilitaDecodificaBarcode = False Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try
    End Sub
    ''' <summary>
    ''' Imports project rows through the ZOOMRIGHEPROGETTO picker with multi-selection. This is
    ''' refused for type "T".
    ''' </summary>
    Public Overridable Sub tlbSelRigheProj_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelRigheProj.ItemClick

        Dim oCldp As New CLE__CLDP

        Try

            If oCleBoll.dttET.Rows.Count = 0 Then Exit Sub

            If NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132243333903746486, "Funzionalità non consentita per i carichi da produzione."))
                Exit Sub
            End If

            oCldp.bAbilitaMultiSelezione = True

            oCldp.lContoCF = NTSCInt(edEt_conto.Text)
            oCldp.strTipo = oCleBoll.GetTipoCollImpiantisti(NTSCInt(edEt_causale.Text))
            ' The job order comes from the focused row's ec_commeca, else its ec_commeca2, else
            ' the header field.
            If NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca)) <> 0 Then
                oCldp.lCommessa = NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca))
            ElseIf NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca2)) <> 0 Then
                oCldp.lCommessa = NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca2))
            Else
                oCldp.lCommessa = NTSCInt(edEt_commeca.Text)
            End If
            oCldp.bPar1 = True


            NTSZOOM.ZoomStrIn("ZOOMRIGHEPROGETTO", DittaCorrente, oCldp)
            If oCldp Is Nothing Then Exit Sub

            ' A strOut of "0" or all blank means nothing was chosen.
            If oCldp.strOut <> "0" And oCldp.strOut.Trim <> "" Then
                If oCleBoll.ImportaRigheProgetto(oCldp) Then
                    With grvRighe.NTSGetCurrentDataRow
                        ' After the import, the current row is removed if its code and description
                        ' are blank and both quantity and price are zero.
                        If String.IsNullOrWhiteSpace(NTSCStr(.Item("ec_codart"))) AndAlso String.IsNullOrWhiteSpace(NTSCStr(.Item("ec_descr"))) AndAlso NTSCDec(.Item("ec_quant")) = 0 AndAlso NTSCDec(.Item("ec_prezzo")) = 0 Then
                            If Not grvRighe.NTSDeleteRigaCorrente(dcBollRighe, False, grvRighe.NTSGetCurrentDataRow()) Then Exit Sub
                        End If
                    End With
                End If
            End If

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as header order selection, but in row mode "R" and without validating the last
    ''' edited control first.
    ''' </summary>
    Public Overridable Sub tlbSelRigheOrdini_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelRigheOrdini.ItemClick

        Try

            SelezionaOrdini("R") : 'R=Righe ordini da toolbar

            If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) <> "" Then
                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString),
                                           NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
            ElseIf grvRighe.RowCount >= 2 Then
                ' Falls back to the row at index RowCount-2, as in the header-mode handler.
                LeggiDisponibilitaArticolo(NTSCStr(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_codart)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_magaz)),
                                           NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_fase)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_commeca)),
                                           "?")
            End If

            ' New row and focus column follow the same rule as in the header-mode handler.
            grvRighe.NTSNuovo("")
            If ec_matric.Visible And oCleBoll.bDisabilitaDecodificaBarcode = False Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try
    End Sub

End Class
