' Handlers for the menu and toolbar buttons of a counter-sale document form. Every action works on
' the shared entity oCleGsre, the grid grvRighe over dsGsre's CORPO table, and the binding
' position dcCorpo. Handlers that open a modal form follow the same sequence: NTSNewFormModal,
' Init, InitEntity with oCleGsre, ShowDialog, read bOk, then Dispose in Finally. Handlers that
' change the mode save the current grid row with RecordSalva first. The Strumenti popup returns a
' method name that is then invoked on this form by reflection, which is how cmdEleva, cmdSintesi,
' cmdLottiAperti and cmdCreaClie can be reached.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Declarations "


#End Region
#Region " Form Init "
#End Region
#Region " Const "
#End Region
#Region " MENU "
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdEvadi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEvadi.Click
        ' The form is built before the Try, so the Finally disposes it on every exit from the Try,
        ' including the Exit Sub paths.
        Dim oFrm As FRMREIMPE = Nothing
        oFrm = DirectCast(NTSNewFormModal("FRMREIMPE"), FRMREIMPE)
        Dim oPar As New CLE__CLDP

        Try
            'CHIUSURA RETTIFICA PREVENTIVI
            If oCleGsre.strTipo = "O" And NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "Q" Then
                ' Import is refused when the entity type is "O" and the header et_tipork is "Q",
                ' as the message says for editing a preventivo.
                oApp.MsgBoxErr(oApp.Tr(Me, 129749996061966581, "Non è possibile evadere degli impegni\documenti in modifica di un preventivo"))
                Exit Sub
            End If
            ' If Init fails, the handler ends without showing the dialog; the Finally still
            ' disposes the form.
            If oFrm.Init(oMenu, oPar, DittaCorrente, Nothing) = False Then Exit Sub

            oFrm.InitEntity(oCleGsre)

            oFrm.ShowDialog()

            ' Only a confirmed dialog imports, passing the chosen type strTipo and the selected
            ' rows dttZoom to ImportaOrdini.
            If oFrm.bOk Then
                ' The wait cursor is reset in Finally, so it also clears when ImportaOrdini
                ' returns False or throws.
                Cursor = Cursors.WaitCursor
                If oCleGsre.ImportaOrdini(oFrm.strTipo, oFrm.dttZoom) = False Then Exit Sub
                ' BlocchiSaldoAcconto runs only for type "A" and only after a successful import.
                If oFrm.strTipo = "A" Then
                    BlocchiSaldoAcconto()
                End If
            End If

        Catch ex As Exception
            ' Each handler in this class sends any exception from its Try body to GestError in the
            ' same way, so none leaves the click event.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
            If Not oFrm Is Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try
    End Sub
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdGuida_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGuida.Click
        Try
            ' The help button sends an F1 keystroke, so help goes through whatever F1 handling the
            ' form already has.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Close()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdSx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSx.Click
        Try
            ' The four arrow buttons drive grvRighe: left and right move by column, up and down
            ' move by row.
            grvRighe.NTSMovePreviousColunn()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdSu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSu.Click
        Try
            grvRighe.MovePrev()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdGiu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGiu.Click
        Try
            grvRighe.MoveNext()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''------------------------------------------------------------------------
    Public Overridable Sub cmdDx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDx.Click
        Try
            grvRighe.NTSMoveNextColunn()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''------------------------------------------------------------------------
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' ec_riga is read before the row is restored or deleted, because afterwards the current
        ' row is a different one and CancellaSubTotale needs this line's number.
        Dim nRiga As Integer
        Try
            ' The untouched new-item row (*) is no line: nothing to cancel.
            If grvRighe.NTSGetCurrentDataRow Is Nothing = True OrElse grvRighe.IsNewItemRow(grvRighe.FocusedRowHandle) Then Exit Sub

            nRiga = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga"))

            ' A row in state Added has never been accepted into dsGsre, so it is restored. Any
            ' other row is deleted and saved.
            If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                ' Detached while the row is restored, so focus changes during the restore do not
                ' run the handler. It is attached again on every exit path and called once by hand.
                RemoveHandler grvRighe.NTSFocusedRowChanged, AddressOf grvRighe_NTSFocusedRowChanged
                Try
                    ' If the pre-restore check fails, the handler exits. The Finally still
                    ' reattaches the focus handler, but the manual refresh call after it is
                    ' skipped.
                    If grvRighe.NTSRipristinaRigaCorrenteBefore(dcCorpo, True) = False Then
                        Exit Sub
                    End If
                    ' RecordRipristina uses the binding position and filter; the grid's after-step
                    ' runs only when it succeeds.
                    If oCleGsre.RecordRipristina(dcCorpo.Position, dcCorpo.Filter) Then
                        grvRighe.NTSRipristinaRigaCorrenteAfter()
                    End If
                    'azzero il prezzo della progressiva se rifaccio i conteggi mi ricalcola i prezzi e mi si perde l'associazione giftcard
                    oCleGsre.AzzeraPrezziGiftCard()
                    oCleGsre.CalcolaTotali()
                    ' The subtotal tied to the cancelled line is removed using the number captured
                    ' before the restore.
                    oCleGsre.CancellaSubTotale(nRiga)
                Finally
                    AddHandler grvRighe.NTSFocusedRowChanged, AddressOf grvRighe_NTSFocusedRowChanged
                End Try
                ' The focus handler runs once by hand, after it has been reattached, so the
                ' refresh uses the row that ends up focused.
                grvRighe_NTSFocusedRowChanged(Me, Nothing)
            Else
                ' If the delete is refused, the handler exits with totals and subtotals unchanged.
                If grvRighe.NTSDeleteRigaCorrente(dcCorpo, True, Nothing) = False Then
                    Exit Sub
                End If
                'azzero il prezzo della progressiva se rifaccio i conteggi mi ricalcola i prezzi e mi si perde l'associazione giftcard
                oCleGsre.AzzeraPrezziGiftCard()
                oCleGsre.CalcolaTotali()
                oCleGsre.CancellaSubTotale(nRiga)
                ' After the delete, the row now current is saved with the flag set to True.
                ' AcceptChanges then marks every dsGsre row Unchanged, so a later cancel on these
                ' rows takes the delete branch.
                oCleGsre.RecordSalva(dcCorpo.Position, True, grvRighe.NTSGetCurrentDataRow)
                dsGsre.AcceptChanges()
                grvRighe_NTSFocusedRowChanged(Me, Nothing)
            End If
            ' The flag is recomputed from the body table after either branch. For example, rows
            ' with ec_ornum 0 and 15 give True; cancelling the 15 row leaves False.
            oCleGsre.bBlocchiEvasioneImp = (Me.oCleGsre.dttEc.Select("ec_ornum > 0").Length > 0)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " RESO"
    ' ----------------------------------------------------------------------
    Public Overridable Sub cmdReso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReso.Click
        Try
            ' se ho fatto modifiche nella riga salvo prima
            If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                ' Pending edits on the current row are saved first; if the save fails, the mode is
                ' not toggled.
                If oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow) = False Then
                    Exit Sub
                End If
                ' After the save, the grid moves to a new empty line before the mode changes.
                grvRighe.NTSNuovo("")
            End If
            ' se il reso è attivato disattivo
            If oCleGsre.bReso Then
                ' The button toggles return mode: if bReso is on, it is switched off; otherwise
                ' AttivaReso runs with the clicked control.
                DisattivaReso()

            Else
                AttivaReso(sender)
            End If

            ' Focus returns to the article code field so the next line can be typed at once.
            edCodart.Focus()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region
#Region "Difetttoso"
    ''------------------------------------------------------------------------	
    Public Overridable Sub cmdDifetto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDifetto.Click
        Try
            ' se ho fatto modifiche nella riga salvo prima
            If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                If oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow) = False Then
                    Exit Sub
                End If
                grvRighe.NTSNuovo("")
            End If
            ' se il difettoso è attivato disattivo
            If oCleGsre.bDifetto Then
                ' This works the same as the return toggle, but on bDifetto.
                DisattivaDifetto()
            Else
                AttivaDifetto(sender)
            End If
            edCodart.Focus()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------
    Public Overridable Sub cmdDettaglio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDettaglio.Click
        ' The form is created outside the Try, so the Finally disposes it even on the early exits
        ' below.
        Dim oFrm As FRMREARTI = Nothing
        oFrm = CType(NTSNewFormModal("FRMREARTI"), FRMREARTI)
        Dim oPar As New CLE__CLDP
        Dim drArray() As DataRow
        Dim i As Integer

        Try
            ' Without a current row there is nothing to detail. The row is also saved first, and a
            ' failed save stops here.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow) = False Then
                Exit Sub
            End If
            ' The detail form receives the CORPO table, the current row and the binding position.
            oPar.ctlPar1 = dsGsre.Tables("CORPO")
            oPar.ctlPar2 = grvRighe.NTSGetCurrentDataRow
            oPar.dPar1 = dcCorpo.Position
            If oFrm.Init(oMenu, oPar, DittaCorrente, Nothing) = False Then Exit Sub

            oFrm.InitEntity(oCleGsre)

            oFrm.ShowDialog()

            If oFrm.bOk Then
                If Not oFrm.dsArti Is Nothing Then
                    ' Each row of COLL with xx_sel = 'S' becomes a new CORPO row at the end, with
                    ' only ec_codart set, from apa_codartas. For example, three selected rows
                    ' append three lines.
                    drArray = oFrm.dsArti.Tables("COLL").Select("xx_sel = 'S'")
                    For i = 0 To drArray.Length - 1
                        dsGsre.Tables("CORPO").Rows.Add()
                        dsGsre.Tables("CORPO").Rows(dsGsre.Tables("CORPO").Rows.Count - 1).Item("ec_codart") = drArray(i).Item("apa_codartas")
                    Next
                End If
            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrm Is Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try
    End Sub
    '-----------------------------------------------------------------------------
    Public Overridable Sub cmdSubtotale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSubtotale.Click
        Try
            ' The subtotal and cash-drawer buttons pass straight to the entity.
            oCleGsre.Subtotale()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-----------------------------------------------------------------------
    Public Overridable Sub cmdApriCassetto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApriCassetto.Click
        Try
            oCleGsre.ApriCassetto()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
    ''-----------------------------------------------------------------------
    Public Overridable Sub cmdStrumenti_Click( _
                                  ByVal sender As Object, ByVal e As System.EventArgs) _
                                  Handles cmdStrumenti.Click, cmdStrumenti.MouseEnter
        ' This runs on click and also on mouse enter, so simply hovering can open the popup.
        Dim oFrm As FRMRESTRU = Nothing
        oFrm = CType(NTSNewFormModal("FRMRESTRU"), FRMRESTRU)
        Dim oPar As New CLE__CLDP
        Dim oP As Point
        Dim oMethodInfo As System.Reflection.MethodInfo

        Try
            ' After a 50 ms pause, the popup opens only if the cursor is still inside the button
            ' bounds, edges included, or if IsBis() is true. And binds tighter than Or, so IsBis()
            ' alone is enough. For example, with a button at (100,200) sized 80x30, the point
            ' (150,215) passes and (185,215) fails.
            System.Threading.Thread.Sleep(50)
            oP = cmdStrumenti.PointToScreen(New Point(0, 0))
            If oP.X <= Cursor.Position.X And (oP.X + cmdStrumenti.Width) >= Cursor.Position.X And oP.Y <= Cursor.Position.Y And (oP.Y + cmdStrumenti.Height) >= Cursor.Position.Y Or IsBis() Then
                ' The popup is placed 1 pixel below the button and centred on it. The same button
                ' gives dPar1 = 231 and dPar2 = 140.
                oPar.dPar1 = cmdStrumenti.PointToScreen(New Point(0, 0)).Y + cmdStrumenti.Height + 1
                oPar.dPar2 = cmdStrumenti.PointToScreen(New Point(0, 0)).X + NTSCInt(cmdStrumenti.Width / 2)
                ' bPar1 is True when the customer is the generic one or has account 0.
                oPar.bPar1 = NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")) = oCleGsre.lClienteGenerico Or NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")) = 0

                If oFrm.Init(oMenu, oPar, DittaCorrente, Nothing) = False Then Exit Sub

                oFrm.InitEntity(oCleGsre)

                oFrm.ShowDialog()

                If oFrm.bOk Then
                    'Catena Exec (PARTE DA ESEGUIRE)
                    oMethodInfo = Me.GetType.GetMethod(oFrm.strPulsante)
                    If Not oMethodInfo Is Nothing Then
                        oMethodInfo.Invoke(Me, Nothing)
                    End If
                End If
            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrm Is Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    Public Overridable Sub cmdEleva()
        Dim oPar As CLE__CLDP
        Try
            oPar = New CLE__CLDP
            ' The button toggles elevation. With no elevated user, FRMRECAMU runs and its strPar1
            ' is kept only if bPar1 comes back True. Otherwise the elevated user is cleared.
            ' ModificaMaschera runs in both cases.
            If strElevaUtente = "" Then
                oMenu.RunChild("SytaVan", "FRMRECAMU", "", DittaCorrente, "", "BNRECORE", oPar, "", True, True)
                If oPar.bPar1 Then strElevaUtente = oPar.strPar1
            Else
                strElevaUtente = ""
            End If
            ModificaMaschera()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " Menu -> Strumenti "
    '------------------------------------------------------------------------
    Public Overridable Sub cmdSintesi()
        Dim lNumdoc As Integer
        Dim oPar As New CLE__CLDP
        Dim oCgdcst As New CLE__DCST
        Dim dt As DataTable

        Try
            ' Without a customer account the summary is skipped, and it is also skipped if the
            ' totals cannot be computed.
            If NTSCInt(edEt_conto.Text) = 0 Then Exit Sub

            If oCleGsre.CalcolaTotali() = False Then Exit Sub

            ' The column rename is made on a copy, so dttEc keeps its own column names.
            dt = oCleGsre.dttEc.Copy
            dt.Columns("ec_numcom").ColumnName = "ec_numdoc"

            ' lNumdoc, passed here together with et_datcom, is what goes to nEscomp.
            oMenu.EscompFromDate(DittaCorrente, NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")), lNumdoc, Nothing)

            With oCgdcst
                .lConto = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto"))
                .nEscomp = lNumdoc
                .strData = NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")).ToShortDateString
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
                .dttMmtrans = dt
                ' The amount due is read from the label text shown on the form, not from the
                ' entity.
                .dImpOdierno = NTSCDec(lbXx_dapagare.Text)
                ' bOpendoc is True for a document that already exists, that is, not new.
                .bOpendoc = Not oCleGsre.bNew
                .strTipork = oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString
                .nAnno = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_anno"))
                .strSerie = oCleGsre.dttEt.Rows(0).Item("et_serie").ToString
                .lNumdoc = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_numcom"))
                .bBlocca = False
                .bVisForm = True
                .bVismess = True
            End With
            oPar.ctlPar1 = oCgdcst
            oPar.Ditta = DittaCorrente
            oPar.strNomProg = "BNVEBOLL"
            ' The child program receives the filled CLE__DCST through ctlPar1.
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", oPar, "", True, True)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '---------------------------------------------------------
    Public Overridable Sub cmdLottiAperti()
        Dim dt As New DataTable
        Dim oPar As New CLE__PATB

        Try
            'controllo se l'articolo è settato 
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                ' The lot zoom needs an article on the focused row.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776114985406000, "Indicare prima il codice articolo"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow().Item("ec_umprz").ToString = "S" Then
                ' Lot selection is refused when ec_umprz is "S".
                oApp.MsgBoxInfo(oApp.Tr(Me, 129055183487316734, "Selezione non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                 "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            ' The zoom takes the article, the warehouse, ec_fase in nAnno and the document date as
            ' its filters.
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            oPar.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
            oPar.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
            oPar.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
            oPar.strDatreg = NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")).ToShortDateString
            NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oPar)
            ' If bFlag1 is False, nothing was picked and the row is left unchanged.
            If oPar.bFlag1 = False Then Exit Sub
            ' The lot is written only for rows whose xxo_geslotti is "S", after converting strOut
            ' to an integer.
            If grvRighe.NTSGetCurrentDataRow.Item("xxo_geslotti").ToString = "S" Then grvRighe.NTSGetCurrentDataRow.Item("ec_lotto") = NTSCInt(oPar.strOut)
            oMenu.ValCodiceDb(NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)), DittaCorrente, "ARTICO", "S", "", dt, "", "", "")
            If dt.Rows.Count > 0 Then
                ' The location from strDescr is copied only when the article record has ar_gesubic
                ' "S".
                If dt.Rows(0).Item("ar_gesubic").ToString = "S" Then grvRighe.NTSGetCurrentDataRow.Item("ec_ubicaz") = oPar.strDescr
            End If
            ' The returned amount fills ec_colli, and sets ec_unmis to ec_ump, only when the line
            ' quantity is still 0. For example, dImporto 12 with ec_quant 0 gives colli 12; with
            ' ec_quant 5 the row is untouched.
            If oPar.dImporto > 0 Then
                If NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_quant")) = 0 Then
                    grvRighe.NTSGetCurrentDataRow.Item("ec_unmis") = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_ump"))
                    grvRighe.NTSGetCurrentDataRow.Item("ec_colli") = oPar.dImporto
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------
    Public Overridable Sub cmdCreaClie()
        Dim cSQL As String = ""
        Dim oPar As New CLE__CLDP
        Try

            ' The last edited control is validated first, so the customer data read below is up to
            ' date.
            ValidaLastControl()
            ' For a generic customer or account 0, the card opens in new mode with the header
            ' table. Otherwise it opens on the account, for example "APRI;C;1050".
            If NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")) = oCleGsre.lClienteGenerico Or NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")) = 0 Then
                cSQL = "NUOV;C"
                oPar.ctlPar1 = oCleGsre.dttEt
            Else
                cSQL = "APRI;C;" & NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto"))
            End If
            oMenu.RunChild("SytaVan", "FRMRECLIE", "", DittaCorrente, "", "BNRECLIE", oPar, cSQL, True, True)

            ' Only a positive account returned in dPar5 replaces et_conto; 0 leaves the header as
            ' it was.
            If NTSCInt(oPar.dPar5) > 0 Then
                oCleGsre.dttEt.Rows(0).Item("et_conto") = NTSCInt(oPar.dPar5)
            End If

            ' The card display is refreshed in both cases.
            VisualizzaTessera()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

#End Region

#Region " ToolBar "
#End Region

#Region " STANDARD LISTENERS "
#End Region

End Class
