' Edits the lines of a sale document held in the CORPO and TESTA tables of dsGsre, with the
' oCleGsre entity doing saves, totals, points and promotions. Typing an article code either reuses
' an empty last row or saves the current row and appends a new one, then writes the code into that
' row. The quantity, discount, price and allowance fields write into the current row, and a gift
' row can be deleted by its barcode. Buttons, total labels and links in the promotion text open
' child windows or dialogs, and the entity's points or promotions are refreshed when they close.
' The bSkipValidation, strRecent and ptMouseRichTextBox fields carry state between handlers.
Imports SytaVan.CLN__STD


Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " CAMPI "

#End Region


#Region " METODI "
    ''' <summary>
    ''' Deletes only the first CORPO row whose ec_matric matches the barcode. A row still in Added
    ''' state is removed outright, while a loaded row is only marked Deleted.
    ''' </summary>
    Public Overridable Sub cmdCancellaGift(ByVal strBarcode As String)
        Dim dtrGift() As DataRow

        Try
            dtrGift = dsGsre.Tables("CORPO").Select("ec_matric = " & CStrSQL(strBarcode))
            If dtrGift.Length > 0 Then dtrGift(0).Delete()

            ' Totals are recalculated even when no row matched, so this call is harmless on an
            ' unknown barcode.
            oCleGsre.CalcolaTotali()

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region


#Region " EVENTI "

    ''' <summary>
    ''' When the table is empty or its last row already has an article code, the current row is
    ''' saved and a new row is appended. When the last row's ec_codart is blank, that row is reused
    ''' instead. For example, with three rows and "ABC" in the last one, row 0-based 2 is saved, a
    ''' fourth row is added and the typed code lands in row index 3.
    ''' </summary>
    Public Overridable Sub edCodart_Validated(sender As Object, e As EventArgs) Handles edCodart.Validated

        Dim dttTemp As New DataTable
        Dim nCountAnagr As Integer
        Dim strErr As String

        Try
            ' Blank input leaves both the rows and the field untouched.
            If edCodart.Text.Trim = "" Then Exit Sub

            'Si è sporcato il record precedente
            If dsGsre.Tables("CORPO").Rows.Count <> 0 AndAlso NTSCStr(dsGsre.Tables("CORPO").Rows(dsGsre.Tables("CORPO").Rows.Count - 1)("ec_codart")).Trim = "" Then
                nCountAnagr = 0
            Else
                nCountAnagr = 1
            End If

            If nCountAnagr <> 0 Then
                ' The save must run before Rows.Add, while the current grid row is still the one
                ' being left.
                oCleGsre.RecordSalva(dcCorpo.Position, False, Me.grvRighe.NTSGetCurrentDataRow)
                dsGsre.Tables("CORPO").Rows.Add()
            End If

            ' The flag is raised only around this single column assignment, so any column-change
            ' handling reached through the assignment sees it set, and later changes do not.
            oCleGsre.bDaEdCodart = True
            dsGsre.Tables("CORPO").Rows(dsGsre.Tables("CORPO").Rows.Count - 1)("ec_codart") = edCodart.Text
            oCleGsre.bDaEdCodart = False

            ' With no current grid row, the field is cleared and the second save and focus move
            ' are skipped.
            If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
                edCodart.Text = ""
                Exit Sub
            End If

            ' Kept set while focus moves and the row is saved. It is reset again in Finally, so an
            ' exception cannot leave validation switched off.
            bSkipValidation = True

            ' Focus goes to the handle two below the row count. For example, a RowCount of 5
            ' focuses handle 3.
            Me.grvRighe.FocusedRowHandle = Me.grvRighe.RowCount - 2
            ' Only a successful save flips xxo_bnew to "N"; a failed save leaves the row's flag as
            ' it was.
            If oCleGsre.RecordSalva(dcCorpo.Position, False, Me.grvRighe.NTSGetCurrentDataRow) Then
                Me.grvRighe.NTSGetCurrentDataRow!xxo_bnew = "N"
            End If

            bSkipValidation = False

            ' With a single row, the focused-row handler is invoked directly, with Nothing as its
            ' event arguments.
            If dsGsre.Tables("CORPO").Rows.Count = 1 Then
                Me.grvRighe_NTSFocusedRowChanged(Me, Nothing)
            End If

            edCodart.Text = ""

            'Forzo aggiornamento righe
            If IsBis() Then
                ' Rebinding the grid forces it to redraw its rows. The binding position is saved
                ' first and restored afterwards, so the current row does not jump.
                Dim ActIndex As Integer = dcCorpo.Position
                grRighe.DataSource = Nothing
                grRighe.DataSource = dcCorpo
                dcCorpo.Position = ActIndex
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bSkipValidation = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the numeric conversion of the text into ec_quant. When there is no current row,
    ''' nothing is written.
    ''' </summary>
    Public Overridable Sub edQuant_Validated(sender As Object, e As EventArgs) Handles edQuant.Validated
        Dim objRow As DataRow

        Try
            objRow = GetCurrentCorpoRow()
            If objRow Is Nothing Then Exit Sub

            objRow("ec_quant") = NTSCDec(edQuant.Text)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the quantity field, targeting ec_scont1.
    ''' </summary>
    Public Overridable Sub edSconto_Validated(sender As Object, e As EventArgs) Handles edSconto.Validated
        Dim objRow As DataRow

        Try
            objRow = GetCurrentCorpoRow()
            If objRow Is Nothing Then Exit Sub

            objRow("ec_scont1") = NTSCDec(edSconto.Text)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The first TESTA row's et_scorpo chooses the column. "N" writes ec_prezzo, and any other
    ''' value writes ec_preziva; for example, "S" stores the typed amount as the VAT-inclusive
    ''' price.
    ''' </summary>
    Public Overridable Sub edPrezzo_Validated(sender As Object, e As EventArgs) Handles edPrezzo.Validated
        Dim objRow As DataRow

        Try
            objRow = GetCurrentCorpoRow()
            If objRow Is Nothing Then Exit Sub

            If NTSCStr(dsGsre.Tables("TESTA").Rows(0)("et_scorpo")) = "N" Then
                objRow("ec_prezzo") = NTSCDec(edPrezzo.Text)
            Else
                objRow("ec_preziva") = NTSCDec(edPrezzo.Text)
            End If

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, writing the allowance into ec_scontv.
    ''' </summary>
    Public Overridable Sub edAbbuono_Validated(sender As Object, e As EventArgs) Handles edAbbuono.Validated
        Dim objRow As DataRow

        Try
            objRow = GetCurrentCorpoRow()
            If objRow Is Nothing Then Exit Sub

            objRow("ec_scontv") = NTSCDec(edAbbuono.Text)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Every label listed here routes to the totals button, so a click on any of them opens the
    ''' same totals view.
    ''' </summary>
    Public Overridable Sub lbXx_dapagare_Click(sender As Object, e As EventArgs) _
        Handles lbXx_dapagare.Click, _
                lbDescTotimpon.Click, lbDescTotiva.Click, lbXx_totiva.Click, lbXx_totimpon.Click, _
                lbNotAvailable.Click, lbCalcResi.Click, lbCalcQta.Click, lbXx_calcqtatot.Click, lbXx_calcresitot.Click

        Try
            Call cmdTotale_Click(Me, Nothing)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Routes the click to the totals button like the shared label handler.
    ''' </summary>
    Public Overridable Sub lbXx_totimpon_Click(sender As Object, e As EventArgs) Handles lbXx_totimpon.Click
        Try
            Call cmdTotale_Click(Me, Nothing)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Routes the click to the totals button like the shared label handler.
    ''' </summary>
    Public Overridable Sub lbDescTotimpon_Click(sender As Object, e As EventArgs) Handles lbDescTotimpon.Click
        Try
            Call cmdTotale_Click(Me, Nothing)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Routes the click to the totals button like the shared label handler.
    ''' </summary>
    Public Overridable Sub lbXx_totiva_Click(sender As Object, e As EventArgs) Handles lbXx_totiva.Click
        Try
            Call cmdTotale_Click(Me, Nothing)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Routes the click to the totals button like the shared label handler.
    ''' </summary>
    Public Overridable Sub lbDescTotiva_Click(sender As Object, e As EventArgs) Handles lbDescTotiva.Click
        Try
            Call cmdTotale_Click(Me, Nothing)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the totals through ApriTotali with argument 0.
    ''' </summary>
    Public Overridable Sub cmdTotale_Click(sender As Object, e As EventArgs) Handles cmdTotale.Click
        Try
            ApriTotali(0)
        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The text is reassigned only when it differs from its "#,##0.00" form, so the TextChanged
    ''' raised by that assignment finds the text already formatted and stops.
    ''' </summary>
    Public Overridable Sub lbEt_totdoc_TextChanged(sender As Object, e As EventArgs) Handles lbXx_dapagare.TextChanged
        Try
            If Me.lbXx_dapagare.Text <> Format(NTSCDec(Me.lbXx_dapagare.Text), "#,##0.00") Then Me.lbXx_dapagare.Text = Format(NTSCDec(Me.lbXx_dapagare.Text), "#,##0.00")

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same formatting rule for the taxable total label.
    ''' </summary>
    Public Overridable Sub lbXx_totimpon_TextChanged(sender As Object, e As EventArgs) Handles lbXx_totimpon.TextChanged
        Try
            If Me.lbXx_totimpon.Text <> Format(NTSCDec(Me.lbXx_totimpon.Text), "#,##0.00") Then Me.lbXx_totimpon.Text = Format(NTSCDec(Me.lbXx_totimpon.Text), "#,##0.00")

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same formatting rule for the VAT total label.
    ''' </summary>
    Public Overridable Sub lbXx_totiva_TextChanged(sender As Object, e As EventArgs) Handles lbXx_totiva.TextChanged
        Try
            If Me.lbXx_totiva.Text <> Format(NTSCDec(Me.lbXx_totiva.Text), "#,##0.00") Then Me.lbXx_totiva.Text = Format(NTSCDec(Me.lbXx_totiva.Text), "#,##0.00")

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Passes the selected card number when it is nonzero, otherwise the customer account from the
    ''' first dttClie row. After the rewards window closes, points are refreshed with lTessera, even
    ''' when it is 0, and then redisplayed.
    ''' </summary>
    Public Overridable Sub cmdPremi_Click(sender As Object, e As EventArgs) Handles cmdPremi.Click
        Dim ClauPar As New CLE__CLDP

        Try

            If oCleGsre.lTessera <> 0 Then
                ClauPar.dPar1 = oCleGsre.lTessera
            Else
                ClauPar.dPar1 = NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto"))
            End If

            oMenu.RunChild("SytaVan", "FRMRERITP", "", DittaCorrente, "", "BNRERITP", ClauPar, "", True, True)

            oCleGsre.AggiornaPuntiEPremi(oCleGsre.lTessera)
            VisualizzaPuntiEPremi()

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the customer's cards and stops if ApriTessere returns False. The dialog only updates
    ''' lTessera and the points when it ends with bOk.
    ''' </summary>
    Public Overridable Sub cmdTessera_Click(sender As Object, e As EventArgs) Handles cmdTessera.Click
        Dim objTess As FRMRETESS
        Dim dttTess As New DataTable
        Dim ClauPar As New CLE__CLDP
        Dim strFiltro As String
        Dim objRw As DataRow

        Try
            If Not oCleGsre.ApriTessere(NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto")), dttTess) Then Exit Sub

            'Filtrare tessere promo in destinazione diversa dalla corrente
            strFiltro = ""
            ' The filter keeps cards whose destination is in the list. With et_coddest 5 and
            ' bSoloPromoDestinazione False, the expression is "ret_coddest NOT IN (0, 5)", so
            ' destinations 0 and 5 survive. When the flag is True it becomes "NOT IN (5)", and
            ' cards with destination 0 are dropped too.
            If Not oCleGsre.bSoloPromoDestinazione Then strFiltro = "0, "
            For Each objRw In dttTess.Select("ret_coddest NOT IN (" & strFiltro & NTSCInt(oCleGsre.dttEt.Rows(0)("et_coddest")) & ")")
                objRw.Delete()
            Next
            ' Commits the deletions so the removed rows no longer appear in the table handed to
            ' the dialog.
            dttTess.AcceptChanges()

            ClauPar.dPar1 = NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto"))
            ClauPar.ctlPar1 = dttTess

            ' If Init fails, the method exits and Finally disposes the form.
            objTess = NTSNewFormModal("FRMRETESS")
            If Not objTess.Init(oMenu, ClauPar, DittaCorrente, Nothing) Then Exit Sub

            objTess.InitEntity(oCleGsre)
            objTess.ShowDialog()

            If objTess.bOk Then
                oCleGsre.lTessera = objTess.lTessera
                oCleGsre.AggiornaPuntiEPremi(oCleGsre.lTessera)
                VisualizzaPuntiEPremi()
            End If

            objTess.Dispose()
            ' Setting the reference to Nothing after Dispose stops Finally from disposing the form
            ' a second time.
            objTess = Nothing

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not objTess Is Nothing Then objTess.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Passes the document's et_conto to the child window. Whatever ClauPar.ctlPar1 holds after
    ''' RunChild returns is then handed to ImportaPrecAcquisti.
    ''' </summary>
    Public Overridable Sub cmdPrecAcquisti_Click(sender As Object, e As EventArgs) Handles cmdPrecAcquisti.Click
        Dim ClauPar As New CLE__CLDP

        Try
            ClauPar.dPar1 = NTSCInt(oCleGsre.dttEt.Rows(0)("et_conto"))
            oMenu.RunChild("SytaVan", "FRMRESTOR", "", DittaCorrente, "", "BNRESTOR", ClauPar, "", True, False)

            oCleGsre.ImportaPrecAcquisti(ClauPar.ctlPar1)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same child window and import as the previous-purchases button, but without setting
    ''' dPar1.
    ''' </summary>
    Public Overridable Sub cmdVendite_Click(sender As Object, e As EventArgs) Handles cmdVendite.Click
        Dim ClauPar As New CLE__CLDP

        Try
            oMenu.RunChild("SytaVan", "FRMRESTOR", "", DittaCorrente, "", "BNRESTOR", ClauPar, "", True, False)

            oCleGsre.ImportaPrecAcquisti(ClauPar.ctlPar1)

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The form is created before the Try, so it exists in every path that reaches Finally.
    ''' Promotions are refreshed only after the dialog has closed.
    ''' </summary>
    Public Overridable Sub cmdPromo_Click(sender As Object, e As EventArgs) Handles cmdPromo.Click
        Dim objFrm As FRMREDETP

        objFrm = NTSNewFormModal("FRMREDETP")

        Try
            If Not objFrm.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub

            objFrm.InitEntity(oCleGsre)
            objFrm.ShowDialog()
            objFrm.Dispose()
            objFrm = Nothing

            AggiornaPromozioni()

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not objFrm Is Nothing Then objFrm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' After the graphic search, focus returns to the article code field for the next entry.
    ''' </summary>
    Public Overridable Sub cmdZoomGrafico_Click(sender As Object, e As EventArgs) Handles cmdZoomGrafico.Click
        Try
            RicercaGrafica()
            CType(edCodart, NTSTextBox).Focus()
        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the application's autocomplete setting in strRecent and switches it to "N" while the
    ''' account field has focus.
    ''' </summary>
    Public Overridable Sub edEt_conto_Enter(sender As Object, e As EventArgs) Handles edEt_conto.Enter
        Try
            strRecent = oApp.StyleAutocompleteRecent
            oApp.StyleAutocompleteRecent = "N"

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the value saved on Enter. The restore relies on Enter having run first for this
    ''' field.
    ''' </summary>
    Public Overridable Sub edEt_conto_Leave(sender As Object, e As EventArgs) Handles edEt_conto.Leave
        Try
            oApp.StyleAutocompleteRecent = strRecent

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the entry mode to gift card sales.
    ''' </summary>
    Public Overridable Sub lbAttivaGiftCard_Click(sender As Object, e As EventArgs) Handles cmdAttivaGiftCard.Click
        Try
            AttivaVenditaGiftCard()

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Switches the entry mode back from gift card sales.
    ''' </summary>
    Public Overridable Sub lbAttivaArticolo_Click(sender As Object, e As EventArgs) Handles cmdAttivaArticolo.Click
        Try
            DisattivaVenditaGiftCard()

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Highlight colour while the pointer is over the button; the MouseLeave handler puts back
    ''' LemonChiffon.
    ''' </summary>
    Public Overridable Sub cmdAttivaGiftCard_MouseEnter(sender As Object, e As EventArgs) Handles cmdAttivaGiftCard.MouseEnter
        Try
            Me.cmdAttivaGiftCard.Appearance.BackColor = Color.Gold

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAttivaGiftCard_MouseLeave(sender As Object, e As EventArgs) Handles cmdAttivaGiftCard.MouseLeave
        Try
            Me.cmdAttivaGiftCard.Appearance.BackColor = Color.LemonChiffon

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Highlight colour while the pointer is over the button; the MouseLeave handler puts back
    ''' LightCyan.
    ''' </summary>
    Public Overridable Sub cmdAttivaArticolo_MouseEnter(sender As Object, e As EventArgs) Handles cmdAttivaArticolo.MouseEnter
        Try
            Me.cmdAttivaArticolo.Appearance.BackColor = Color.PaleTurquoise

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAttivaArticolo_MouseLeave(sender As Object, e As EventArgs) Handles cmdAttivaArticolo.MouseLeave
        Try
            Me.cmdAttivaArticolo.Appearance.BackColor = Color.LightCyan

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edInfoPromoRich_MouseClick(sender As Object, e As MouseEventArgs) Handles edInfoPromoRich.MouseClick
        Dim nLineFromPos As Integer
        Dim nLine As Integer
        Dim strLine As String

        Try
            If edInfoPromoRich.SelectionFont.Underline And edInfoPromoRich.SelectionColor = Color.Blue Then
                nLineFromPos = edInfoPromoRich.GetLineFromCharIndex(edInfoPromoRich.SelectionStart)

                For nLine = nLineFromPos - 1 To 0 Step -1
                    strLine = edInfoPromoRich.Lines(nLine)
                    Select Case True
                        Case strLine.Contains("OMAGGI")
                            OpzOmaggi(edInfoPromoRich.Lines(nLineFromPos))
                            Exit For

                        Case strLine.Contains("GIFT CARD") Or strLine.Contains("BUONI")
                            OpzGiftCard(edInfoPromoRich.Lines(nLineFromPos))
                            Exit For

                    End Select
                Next

            End If

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edInfoPromoRich_MouseMove(sender As Object, e As MouseEventArgs) Handles edInfoPromoRich.MouseMove
        Dim tmpRtb As NTSRichTextBox

        Try
            ' Repeated events at the same point are skipped, so the RTF copy below runs only when
            ' the pointer actually moves.
            If e.Location = ptMouseRichTextBox Then Exit Sub

            ptMouseRichTextBox = e.Location

            ' The formatting is probed in a throwaway copy of the text, so the visible box's
            ' selection and caret never move while the pointer hovers.
            tmpRtb = New NTSRichTextBox
            tmpRtb.Rtf = edInfoPromoRich.Rtf

            tmpRtb.SelectionStart = edInfoPromoRich.GetCharIndexFromPosition(New Point(e.X, e.Y))

            ' The cursor is assigned only when it must change, and uses the same
            ' underline-and-blue rule as the click handler.
            If tmpRtb.SelectionFont.Underline And tmpRtb.SelectionColor = Color.Blue Then
                If edInfoPromoRich.Cursor <> Cursors.Hand Then
                    edInfoPromoRich.Cursor = Cursors.Hand
                End If
            Else
                If edInfoPromoRich.Cursor <> Cursors.Arrow Then
                    edInfoPromoRich.Cursor = Cursors.Arrow
                End If
            End If

            tmpRtb.Dispose()
            tmpRtb = Nothing

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region


End Class
