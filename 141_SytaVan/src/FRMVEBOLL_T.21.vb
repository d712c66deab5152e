' Keeps the editing form's row grid, its side panels and its toolbar in step with the focused row,
' focused column and selected tab page. A row change resets focus on an empty new row and
' refreshes the article figures and the quantity lock, then calls GrvRighe_RowColChange and
' AbilitaCellaCodart; a column change calls the same pair around its own TCO and barcode handling.
' The flags bInAbilitaCellaEnter and bInCambioTab stop grid and tab events that these handlers
' raise themselves from running the handler again. Switching tabs checks the header or saves the
' current row first, and key presses on header totals turn off their automatic recalculation.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_PROD
Imports SytaVan.CLN_VEND
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMVEBOLL_T
	Inherits SytaVan.FRM__CHIL
	
	'                                 in quanto il current editing non è ben rilevato
	
	
    Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Dim strErrore As String = ""
		' -----------------------------------------------------------------------------------------------------
		' Se il focused row changed si verifica in corrispondeza di una riga vuota e senza residenza su data row
		' e contemporanei siamo in fase di newMode setto grvRigheBolla a colonna materricola e colonna 1 d'immissione
		' -----------------------------------------------------------------------------------------------------
		
        Try
            'E' possibile ricevere l'evento di cambiamento riga anche quando il tab boll non è ancora stato caricato. In quel caso
            'la tabella dei dati non è pronta
            If dsBoll.Tables("CORPO") Is Nothing Then Exit Sub
            ' With no rows loaded there is nothing to read or enable.
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then Exit Sub
            ' Returns when the focused row has no ec_riga value, for example when no row is
            ' focused.
            If grvRighe.GetFocusedRowCellValue(ec_riga) Is Nothing Then Exit Sub

            ' An empty row number with no backing DataRow marks the grid's new-item row, so the
            ' grid is scrolled fully left. The focus then goes to the last edited column if one is
            ' recorded, else to ec_matric when it is visible, else to ec_codart.
            If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_riga)) = "" And grvRighe.NTSGetCurrentDataRow Is Nothing Then
                grvRighe.LeftCoord = 0
                If ec_matric.Visible Then
                    If strLastColEdited <> "" Then
                        grvRighe.FocusedColumn = grvRighe.Columns(strLastColEdited)
                    Else
                        grvRighe.FocusedColumn = ec_matric
                    End If
                Else
                    grvRighe.FocusedColumn = ec_codart
                End If
            End If

            ' Runs for every focused row, empty or not, before the article check.
            GestisciGrigliaTCO()

            ' An empty article code sets all seven price and stock fields to zero, so figures from
            ' the previously focused row do not stay on screen.
            If grvRighe.GetFocusedRowCellValue(ec_codart).ToString.Trim = "" Then
                edPreList.Text = "0"
                edUltCost.Text = "0"
                edSconto.Text = "0"
                edDispon.Text = "0"
                edDispNetta.Text = "0"
                edImpegnato.Text = "0"
                edOrdinato.Text = "0"
            Else
                ' Quantity is locked in three cases, tested in this order: a nonzero xxo_codtagl;
                ' an existing document with bCarProdInAvlavp set, header et_tipork "T" and not
                ' bTerzista; or tm_retail "S" or bCa2InCG. In any other case the column is passed
                ' to GctlSetVisEnab.
                If NTSCInt(grvRighe.GetFocusedRowCellValue(xxo_codtagl).ToString.Trim) <> 0 Then
                    ec_quant.Enabled = False
                ElseIf oCleBoll.bNew = False And oCleBoll.bCarProdInAvlavp And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
                    ec_quant.Enabled = False
                ElseIf NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Or bCa2InCG Then
                    ec_quant.Enabled = False
                Else
                    GctlSetVisEnab(ec_quant, False)
                End If
                ' Availability is read from the row's ec_codart, ec_magaz, ec_fase and ec_commeca,
                ' with "?" as the last argument. CalcolaSceffAppl then runs with the row's ec_riga
                ' number.
                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
                CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga)))

                GrvRighe_RowColChange()
            End If

            ' Runs for empty and filled rows alike, so an empty ec_codart cell can still get its
            ' editor opened.
            AbilitaCellaCodart()

        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            strErrore = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
		
	End Sub
	
    Public Overridable Sub grvRighe_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvRighe.NTSFocusedColumnChanged
		
        Dim strErrore As String

        Try

            ' Runs before the document-number check, so the unit and balance columns are set up
            ' even while edNumDoc is 0.
            GrvRighe_RowColChange()

            If NTSCInt(edNumDoc.Text) = 0 Then Exit Sub ' Sono in accodamento nuovo record

            ' With bModTCO set, moving into ec_quant on a row still in Added state with a nonzero
            ' xxo_codtagl opens the TCO detail, as if its toolbar button were clicked. Rows that
            ' are already saved do not trigger it.
            If oCleBoll.bModTCO Then
                If grvRighe.FocusedColumn.Name = "ec_quant" Then
                    If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                            If NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) <> 0 Then
                                tlbDettaglioTCO_ItemClick(tlbDettaglioTCO, Nothing)
                            End If
                        End If
                    End If
                End If
            End If

            ' Barcode confirmation: the move must go from ec_matric to the column just to its
            ' right. For example, index 3 to 4 qualifies and 3 to 6 does not. A row with a
            ' non-empty ec_matric and pending changes is then confirmed with a Down key, and focus
            ' returns to ec_matric for the next scan. Rows in Unchanged state are left alone.
            If Not e Is Nothing AndAlso Not e.PrevFocusedColumn Is Nothing AndAlso oCleBoll.bConfermaRigaBarcode Then
                If e.PrevFocusedColumn.Name = "ec_matric" And oCleBoll.bConfermaRigaBarcode And e.PrevFocusedColumn.AbsoluteIndex = e.FocusedColumn.AbsoluteIndex - 1 Then
                    If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                        If (Not grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_matric").ToString.Trim = "") And (Not grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Unchanged) Then
                            NTSSendKeys.SendWait(0, "{Down}")
                            grvRighe.FocusedColumn = ec_matric
                        End If
                    End If
                End If
            End If

            AbilitaCellaCodart()

        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            strErrore = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
		
	End Sub

    ''' <summary>
    ''' Acts only when bCodartDaBarcode is set, ec_codart is the focused column, both column and
    ''' grid are enabled and the cell is empty. It then opens the editor as a mouse click would and
    ''' sends Down into it. Returns True on every path except the Catch, which falls through and
    ''' returns the default False.
    ''' </summary>
    Public Overridable Function AbilitaCellaCodart() As Boolean
        Dim bImpostato As Boolean = False

        Try
            If oCleBoll Is Nothing Then Return True
            If bInAbilitaCellaEnter Then Return True

            If oCleBoll.bCodartDaBarcode Then
                'UPGRADE_WARNING: L'impostazione predefinita della proprietà Column.Name ha un comportamento modificato. Fare clic qui per ottenere ulteriori informazioni: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                If grvRighe.FocusedColumn IsNot Nothing AndAlso grvRighe.FocusedColumn.Name = "ec_codart" AndAlso ec_codart.Enabled AndAlso grvRighe.Enabled Then
                    If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_codart")) = "" Then
                        bInAbilitaCellaEnter = True
                        bImpostato = True
                        grvRighe.ShowEditorByMouse()
                        If grvRighe.ActiveEditor IsNot Nothing Then NTSSendKeys.SendWait(0, "{Down}")
                    End If
                End If
            End If

            Return True
        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            Dim strErrore As String = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Only the call that set the flag clears it, so it never stays on after that
            ' call. It is set before the editor opens so that a column or row change raised by
            ' opening the editor or by the Down key returns at the guard above instead of opening
            ' it again.
            If bImpostato Then bInAbilitaCellaEnter = False
        End Try

    End Function

    ''' <summary>
    ''' Sets the enablement of the unit-of-measure, row-number and two balance columns from the
    ''' current DataRow, then narrows the unit combo for the focused article.
    ''' </summary>
    Public Overridable Function GrvRighe_RowColChange() As Boolean

        Try

            If oCleBoll Is Nothing Then Return True
            ' dttUm is the unit list bound to the ec_unmis combo, so nothing can be set up without
            ' it.
            If dttUm Is Nothing Then Return True

            ' On the new-item row the unit column is locked and bound to the full list. Otherwise
            ' it goes to GctlSetVisEnab here, and may be locked again below.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                If Not ec_unmis.ColumnEdit Is Nothing Then CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(ec_unmis, False)
            End If

            AbilitaDisabilitaRigaNum()

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                ec_salcon.Enabled = False
                ec_npsalcon.Enabled = False
            Else
                ' Units are fixed on rows with a positive ec_ornum or ec_npnum.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ornum")) > 0 Or NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npnum")) > 0 Then
                    If Not ec_unmis.ColumnEdit Is Nothing Then CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                    ec_unmis.Enabled = False
                Else
                    GctlSetVisEnab(ec_unmis, False)
                End If

                ' ec_salcon is usable only when ec_ornum is nonzero, and ec_npsalcon only when
                ' ec_npnum is nonzero. Example: ec_ornum 0 and ec_npnum 5 lock the unit, disable
                ' ec_salcon and pass ec_npsalcon to GctlSetVisEnab.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ornum")) = 0 Then
                    ec_salcon.Enabled = False
                Else
                    GctlSetVisEnab(ec_salcon, False)
                End If

                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npnum")) = 0 Then
                    ec_npsalcon.Enabled = False
                Else
                    GctlSetVisEnab(ec_npsalcon, False)
                End If

            End If

            ' The data source is reset to the full dttUm on every call. Only when ec_unmis is
            ' focused on a row with an article is the dropdown list hidden and the accepted values
            ' set to the article's units from GetArticoUnMis.
            If Not ec_unmis.ColumnEdit Is Nothing Then
                CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                If grvRighe.FocusedColumn.Name = "ec_unmis" And Not grvRighe.GetFocusedRowCellValue(ec_codart).ToString = "" And Not NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim = "" Then
                    grvRighe.liListCmb.Visible = False
                    ec_unmis.NTSComboValueOk = oCleBoll.GetArticoUnMis(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)))
                End If
            End If

            Return True

        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            Dim strErrore As String = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    Public Overridable Sub xxo_lottox_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest

        Dim clePar As CLE__CZOO
        Dim obj As Control
        Dim blnApri As Boolean
        Dim clePar2 As CLE__CLDP

        clePar = New CLE__CZOO
        blnApri = True
        obj = New Control
        clePar2 = New CLE__CLDP

        Try
            Call ValidaLastControl()

            ' Needs a row with an article code. Each failing check shows its message and exits
            ' without setting ZoomHandled.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183074695294, "Posizionarsi prima su una riga con codice articolo impostato"))
                Exit Sub
            End If
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115002254000, "Indicare prima il codice articolo"))
                Exit Sub
            End If

            ' OPEN builds an "APRI;" parameter with the row's lot left-padded with zeros to nine
            ' digits, so lot 42 becomes "000000042". Any other event builds "NUOV;" with nine
            ' zeros. The article code is right-padded to CodartMaxLen, which keeps the fields at
            ' fixed width.
            If e.TipoEvento = "OPEN" Then
                blnApri = False
                'UPGRADE_WARNING: L'impostazione predefinita della proprietà oggetto() clePar2.strParam potrebbe aver necessità di essere impostata. Fare clic qui per ottenere ulteriori informazioni: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                clePar2.strParam = "APRI;" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).PadRight(CodartMaxLen) & ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_lotto")).PadLeft(9, "0"c) & ";"
            Else
                'UPGRADE_WARNING: L'impostazione predefinita della proprietà oggetto() clePar2.strParam potrebbe aver necessità di essere impostata. Fare clic qui per ottenere ulteriori informazioni: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                clePar2.strParam = "NUOV;" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).PadRight(CodartMaxLen) & ";" & "000000000" & ";"
            End If

            ' obj is a throwaway control that only carries the row's xxo_lottox text into
            ' OpenChildGest.
            obj.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_lottox"))

            Call NTSZOOM.OpenChildGest(obj, "ZOOMANALOTTI", DittaCorrente, blnApri, clePar2)
            e.ZoomHandled = True

            Me.grRighe.Focus()
        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            Dim strErrore As String = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
	
    ''' <summary>
    ''' Any key other than Enter turns off automatic recalculation of the package total, so a value
    ''' typed by hand is kept. Enter alone leaves it on.
    ''' </summary>
    Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_totcoll.KeyPress
        If e.KeyChar <> ControlChars.Cr Then
            oCleBoll.bCalcolaColli = False
        End If
    End Sub
	
    ''' <summary>
    ''' Same rule for the net weight.
    ''' </summary>
    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_pesonetto.KeyPress
        If e.KeyChar <> ControlChars.Cr Then
            oCleBoll.bCalcolaPesoNetto = False
        End If
    End Sub
	
    ''' <summary>
    ''' Same rule for the gross weight.
    ''' </summary>
    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_peso.KeyPress
        If e.KeyChar <> ControlChars.Cr Then
            oCleBoll.bCalcolaPesoLordo = False
        End If
    End Sub

    Public Overridable Sub tsBoll_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsBoll.SelectedPageChanged
        Dim r As System.Data.DataRow

        Try
            ' Does nothing while the form is unloading or while this handler is itself changing
            ' the tab.
            If oCleBoll.bInUnload Then Exit Sub
            If bInCambioTab Then Exit Sub

            Cursor = Cursors.WaitCursor
            ' Leaving any page other than index 1 while pnCorpo is visible requires OkTestata. On
            ' failure the page goes back to 0, and bInCambioTab makes the event raised by that
            ' switch return at once.
            If Not e.PrevPage.Equals(tsBoll.TabPages.Item(1)) And pnCorpo.Visible Then
                If Not oCleBoll.OkTestata() Then
                    bInCambioTab = True
                    tsBoll.SelectedTabPageIndex = 0
                    bInCambioTab = False
                    Exit Sub
                End If
            End If
            ' Leaving page 1 on a numbered document saves the row at dcBollRighe.Position. On
            ' failure it returns to page 1 the same guarded way.
            If e.PrevPage.Equals(tsBoll.TabPages.Item(1)) Then
                If NTSCInt(edNumDoc.Text) <> 0 Then
                    r = Nothing
                    If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, r) Then
                        bInCambioTab = True
                        tsBoll.SelectedTabPageIndex = 1
                        bInCambioTab = False
                        Exit Sub
                    End If

                    ' Bindings are removed before CalcolaTotali and rebuilt by Bindcontrols after
                    ' it.
                    NTSFormClearDataBinding(Me)

                    'chiamo CalcolaTotali perchè serve a calcolare i pesi netti e qualche totale
                    oCleBoll.CalcolaTotali()

                    Bindcontrols()
                End If
            End If

            ' Entering page 1 passes the row toolbar buttons to GctlSetVisEnab. Record menu and
            ' restore are included only when cbTipoDoc is not "I". Delete and TCO detail are
            ' included only when the document is not retail, bCa2InCG is off and
            ' bInEvasioneDaFattFigurativa is off.
            If e.Page.Equals(tsBoll.TabPages.Item(1)) Then
                GctlSetVisEnab(tlbStampaEtichetteRiga, False)

                If cbTipoDoc.SelectedValue.ToString <> "I" Then
                    GctlSetVisEnab(tlbMnuRecord, False)
                    GctlSetVisEnab(tlbRecordRipristina, False)
                End If

                If Not (NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S") And Not bCa2InCG AndAlso Not oCleBoll.bInEvasioneDaFattFigurativa Then
                    GctlSetVisEnab(tlbRecordCancella, False)
                    GctlSetVisEnab(tlbDettaglioTCO, False)
                End If

            Else
                'all'uscita della testata diasbilito i tasti della barra degli strumenti
                tlbStampaEtichetteRiga.Enabled = False
                tlbMnuRecord.Enabled = False
                tlbRecordCancella.Enabled = False
                tlbRecordRipristina.Enabled = False
                tlbDettaglioTCO.Enabled = False
            End If
        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            Dim strErrore As String = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Also runs on the Exit Sub paths above, so the wait cursor never stays on.
            Cursor = Cursors.Default
        End Try
    End Sub
	
    ''' <summary>
    ''' The row-number column is disabled first. It is passed to GctlSetVisEnab only when
    ''' oCleBoll.AbilitaDisabilitaRigaNum returns True for the current DataRow, which is Nothing on
    ''' the new-item row.
    ''' </summary>
    Public Overridable Function AbilitaDisabilitaRigaNum() As Boolean
        Try
            ec_riga.Enabled = False

            If oCleBoll.AbilitaDisabilitaRigaNum(grvRighe.NTSGetCurrentDataRow) Then
                GctlSetVisEnab(ec_riga, False)
            End If
            Return True
        Catch ex As System.Exception
            Dim Oggetto As Object = Me
            Dim strErrore As String = GestError(ex, Oggetto, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function
End Class
