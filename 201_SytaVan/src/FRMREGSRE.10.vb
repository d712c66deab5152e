' Adds touch-keyboard toggling, price hiding and a promotions summary to the FRMREGSRE form.
' AggiornaPromozioni drives the summary: it sets the cmdPromo caption, lets AggiungiGiftCardRtf
' append a gift card count, and invalidates cmdPromo so cmdPromo_Paint redraws three gold boxes
' with discount, points and free-item totals. It then builds formatted text in a throwaway rich
' text box through MostraTesserePrepagate, MostraGiftCard and CalcoloResiduoGiftCardRtf, which all
' write through AggiungiTestoRtf, and copies the result into edInfoPromoRich. Every part reads the
' shared dsGsre TESTA/CORPO tables and oCleGsre, and the et_scorpo flag chooses between the
' iva-suffixed amount columns and the plain ones. BloccaVisPrezzi and SbloccaVisPrezzi hide and
' restore the price fields as a pair, and errors are handed to CLN__STD.GestError and not
' rethrown.
Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Grid column bound by name to ec_tiporiga, the same CORPO field the 'S' and 'O' filters below
    ''' select on.
    ''' </summary>
    Public WithEvents ec_tiporiga As NTSGridColumn

    Public Overridable Sub lbDescTotiva_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDescTotiva.MouseUp
        Try
            ' Colours the amount-due label when the mouse is released over lbDescTotiva; nothing
            ' in this file sets the colour back.
            lbXx_dapagare.BackColor = Color.GreenYellow
        Catch ex As Exception
            Dim sScript As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '*** mostra/nasconde la tastiera
    Public Overridable Sub cmdTastiera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTastiera.Click
        Try
            Dim pnKeyb As Object

            ' The keyboard panel is toggled between two fixed heights, 0 (closed) and 227 (open),
            ' and pnTouch absorbs the difference so the two panels keep the same combined height.
            pnKeyb = NTSFindControlByName(Me, "pnKeyb")
            If Not pnKeyb Is Nothing Then
                If CType(pnKeyb, NTSPanel).Height = 0 Then
                    ' pnTouch is resized before pnKeyb, so if pnTouch cannot be found the cast
                    ' throws and pnKeyb keeps its current height.
                    CType(NTSFindControlByName(Me, "pnTouch"), NTSPanel).Height -= 227
                    CType(pnKeyb, NTSPanel).Height = 227
                Else
                    CType(NTSFindControlByName(Me, "pnTouch"), NTSPanel).Height += 227
                    CType(pnKeyb, NTSPanel).Height = 0
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub pcBack_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oPanel As Object
            Dim pnKeyb As NTSPanel

            ' The panel is cast straight to NTSPanel, so if pnKeyb is missing, reading Height
            ' throws and the error goes to GestError.
            pnKeyb = NTSFindControlByName(Me, "pnKeyb")
            ' A height above 0 means the keyboard is open. Because the
            ' height is not 0, the toggle below closes it fully and returns 227 pixels to pnTouch.
            If pnKeyb.Height > 0 Then
                cmdTastiera_Click(Me, Nothing)
                ' Hiding pcBack raises VisibleChanged again, but by then pnKeyb has height 0, so
                ' the second call does nothing.
                oPanel = NTSFindControlByName(Me, "pcBack")
                If Not oPanel Is Nothing Then
                    CType(oPanel, Control).Visible = False
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '*** Fine

    Public Overridable Sub cmdPromo_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles cmdPromo.Paint
        Dim nShowSx As Integer
        Dim sTot As Decimal = 0
        Dim dOmaggi As Decimal = 0
        Dim nPunti As Integer = 0
        Dim sEt_Col As String = ""
        Dim drwRows() As DataRow
        Dim i As Integer

        Try
            ' The button is split into three equal columns. Width 300 gives nShowSx 100, outlines
            ' at x 4, 104 and 204 with widths 96, 96 and 91, and gold fills drawn one pixel inside
            ' each.
            nShowSx = CLN__STD.NTSCInt(cmdPromo.Width / 3)
            e.Graphics.DrawRectangle(Pens.Black, New Rectangle(4, 19, nShowSx - 4, cmdPromo.Height - 24))
            e.Graphics.DrawRectangle(Pens.Black, New Rectangle(4 + nShowSx, 19, nShowSx - 4, cmdPromo.Height - 24))
            e.Graphics.DrawRectangle(Pens.Black, New Rectangle(4 + nShowSx * 2, 19, nShowSx - 9, cmdPromo.Height - 24))

            ' Fills start one pixel right of and below each outline and are one pixel narrower and
            ' shorter, so the black border stays visible.
            e.Graphics.FillRectangle(Brushes.Gold, New Rectangle(5, 20, nShowSx - 5, cmdPromo.Height - 25))
            e.Graphics.FillRectangle(Brushes.Gold, New Rectangle(5 + nShowSx, 20, nShowSx - 5, cmdPromo.Height - 25))
            e.Graphics.FillRectangle(Brushes.Gold, New Rectangle(5 + nShowSx * 2, 20, nShowSx - 10, cmdPromo.Height - 25))
            ' The boxes are drawn before these checks, so an empty receipt or a CORPO table
            ' without xxo_valoreiva still shows three empty gold boxes.
            If dsGsre.Tables("TESTA").Rows.Count = 0 Then Exit Sub
            If Not dsGsre.Tables("CORPO").Columns.Contains("xxo_valoreiva") Then Exit Sub
            ' et_scorpo "S" sums the xxo_valoreiva column; any other value sums ec_valore.
            If CLN__STD.NTSCStr(dsGsre.Tables("TESTA").Rows(0).Item("et_scorpo")) = "S" Then
                sEt_Col = "xxo_valoreiva"
            Else
                sEt_Col = "ec_valore"
            End If
            ' Sconti
            drwRows = dsGsre.Tables("CORPO").Select("ec_tiporiga = '" & "S" & "'")
            For i = 0 To drwRows.Length - 1
                sTot = sTot - CLN__STD.NTSCDec(drwRows(i).Item(sEt_Col))
            Next i
            ' Omaggi
            drwRows = dsGsre.Tables("CORPO").Select("ec_tiporiga = '" & "O" & "'")
            For i = 0 To drwRows.Length - 1
                ' Each quantity goes through NTSCInt before it is added, so the total is a sum of
                ' whole numbers.
                dOmaggi = dOmaggi + CLN__STD.NTSCInt(drwRows(i).Item("ec_quant"))
            Next i
            ' Punti
            If dsGsre.Tables("TESTA").Columns.Contains("xx_totpunti") Then
                nPunti = CLN__STD.NTSCInt(dsGsre.Tables("TESTA").Rows(0).Item("xx_totpunti"))
            Else
                nPunti = 0
            End If
            ' The discount label shifts left as the number grows: "-12.50" has 6 characters, 6/3*2
            ' gives 4, and the text starts at x 6 instead of 10.
            e.Graphics.DrawString(oApp.Tr(Me, 129478479887068675, "Sconto: ") & sTot, cmdPromo.Appearance.Font, System.Drawing.Brushes.Black, 10 - CLN__STD.NTSCInt(sTot.ToString.Length / 3 * 2), 26)
            e.Graphics.DrawString(oApp.Tr(Me, 129478481157283267, "Punti: ") & nPunti, cmdPromo.Appearance.Font, System.Drawing.Brushes.Black, 20 + nShowSx, 26)
            e.Graphics.DrawString(oApp.Tr(Me, 129478481166506206, "Omaggi: ") & dOmaggi, cmdPromo.Appearance.Font, System.Drawing.Brushes.Black, 13 + nShowSx * 2, 26)
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub fmDettaglio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fmDettaglio.Resize
        Try
            ' Resize can fire before oCleGsre exists, so nothing is done until it is set.
            If oCleGsre Is Nothing Then Exit Sub
            ' The height threshold scales with the interface multiplier: a multiplier of 1.5 needs
            ' more than 90 pixels.
            If Me.fmDettaglio.Height > 60 * CLN__STD.dMoltiplicatoreInterfaccia Then
                If oCleGsre.bModGPE Then Call GctlSetVisEnab(Me.fmDettaglio, True)
            End If

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once edInfoPromoRich is updated. After any exception it returns the Boolean
    ''' default False, and the Finally block disposes the temporary box on every path, including
    ''' both Returns.
    ''' </summary>
    Public Overridable Function AggiornaPromozioni() As Boolean
        Dim drCorpo() As DataRow
        Dim edTmp As NTSRichTextBox
        Dim i As Integer
        Dim sCol_Imp As String
        Dim sStrTmp As String

        edTmp = New NTSRichTextBox
        Try
            ' If the font cannot be created, the box keeps its default font; the column padding
            ' below lines up only with a fixed-width font.
            Try
                edTmp.Font = New Font("Courier New", 9)
            Catch ex As Exception
                ' Nothing
            End Try
            edTmp.Text = ""
            ' Promotions count as blocked only when the promo date is 1900-01-01 and the promo
            ' value is 0. A TESTA table with no rows makes Rows(0) throw, so the function returns
            ' False.
            If CLN__STD.NTSCDate(dsGsre.Tables("TESTA").Rows(0).Item("et_datpromo")) = New Date(1900, 1, 1) _
                And CLN__STD.NTSCDec(dsGsre.Tables("TESTA").Rows(0).Item("et_orpromo")) = 0 Then
                ' The blocked branch shows gift cards only, and it does so even when
                ' edInfoPromoRich is hidden.
                cmdPromo.Text = oApp.Tr(Me, 129591918590625000, "PROMOZIONI BLOCCATE")
                AggiungiGiftCardRtf()
                cmdPromo.Invalidate()
                MostraGiftCard(edTmp)
                If edInfoPromoRich.Text <> edTmp.Text Then
                    edInfoPromoRich.Rtf = edTmp.Rtf
                End If
                Return True
            End If
            ' The caption is rebuilt from scratch on every call before AggiungiGiftCardRtf appends
            ' to it, so the gift card suffix never piles up.
            cmdPromo.Text = oApp.Tr(Me, 129478546966996048, "Promozioni attive: ") & oCleGsre.dttPromo.Rows.Count
            AggiungiGiftCardRtf()
            cmdPromo.Invalidate()
            ' The detailed text is built only while the info box is visible; otherwise the box is
            ' compared against an empty edTmp.
            If edInfoPromoRich.Visible Then
                MostraTesserePrepagate(edTmp)
                MostraGiftCard(edTmp)
                ' Omaggi
                drCorpo = dsGsre.Tables("CORPO").Select("ec_tiporiga = '" & "O" & "'")
                If drCorpo.Length > 0 Then
                    AggiungiTestoRtf(oApp.Tr(Me, 129992681651349307, "OMAGGI") & Chr(13) & Chr(10), Color.Black, True, True, edTmp, False)
                End If
                For i = 0 To drCorpo.Length - 1
                    sStrTmp = CLN__STD.NTSCStr(drCorpo(i).Item("ec_codart")) & " - " & CLN__STD.NTSCStr(drCorpo(i).Item("ec_descr"))
                    ' Code and description are cut to 30 characters so the unit and quantity fit
                    ' in the fixed-width line.
                    If sStrTmp.Length > 30 Then
                        sStrTmp = sStrTmp.Substring(0, 30)
                    End If
                    AggiungiTestoRtf(sStrTmp, Color.Black, False, False, edTmp, True)
                    ' Pads the line to 34 columns. "ART1 - Pen" has 10 characters, so "PZ   2"
                    ' (quantity 2 padded to "  2") is padded to 24. A 30-character name leaves 4
                    ' columns, so nothing is padded and the line runs to 36.
                    AggiungiTestoRtf((CLN__STD.NTSCStr(drCorpo(i).Item("ec_ump")) & " " & CLN__STD.NTSCInt(drCorpo(i).Item("ec_quant")).ToString.PadLeft(3)).PadLeft(34 - sStrTmp.Length) & Chr(13) & Chr(10), Color.Black, False, False, edTmp, False)
                Next i
                ' Sconti
                If CLN__STD.NTSCStr(dsGsre.Tables("TESTA").Rows(0).Item("et_scorpo")) = "S" Then
                    sCol_Imp = "xxo_valoreiva"
                Else
                    sCol_Imp = "ec_valore"
                End If
                drCorpo = dsGsre.Tables("CORPO").Select("ec_tiporiga = '" & "S" & "'")
                If drCorpo.Length > 0 Then
                    AggiungiTestoRtf(oApp.Tr(Me, 129992681737122322, "SCONTI") & Chr(13) & Chr(10), Color.Black, True, True, edTmp, False)
                End If
                For i = 0 To drCorpo.Length - 1
                    ' Descriptions are padded to 20 characters but not cut, so a longer
                    ' description pushes its amount to the right.
                    AggiungiTestoRtf(CLN__STD.NTSCStr(drCorpo(i).Item("ec_descr")).PadRight(20) & " " & CLN__STD.NTSCDec(drCorpo(i).Item(sCol_Imp)) & Chr(13) & Chr(10), Color.Black, False, False, edTmp, False)
                Next i
                ' Promozioni
                If oCleGsre.dttPromo.Rows.Count > 0 Then
                    AggiungiTestoRtf(oApp.Tr(Me, 129992681571669457, "PROMOZIONI") & Chr(13) & Chr(10), Color.Black, True, True, edTmp, False)
                End If
                Dim oRow As DataRow
                For i = 0 To oCleGsre.dttPromo.Rows.Count - 1
                    oRow = oCleGsre.dttPromo.Rows(i)
                    AggiungiTestoRtf(CLN__STD.NTSCStr(oRow.Item("tb_codrepr")) & " - " & CLN__STD.NTSCStr(oRow.Item("tb_desrepr")) & Chr(13) & Chr(10), Color.Black, False, False, edTmp, False)
                    oRow = Nothing
                Next i
            End If
            ' The box is replaced only when its plain text changes, so edits that change
            ' formatting alone do not refresh it.
            If edInfoPromoRich.Text <> edTmp.Text Then
                edInfoPromoRich.Rtf = edTmp.Rtf
            End If
            Return True
        Catch ex As Exception
            Dim sScript As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            edTmp.Dispose()
            edTmp = Nothing
        End Try
    End Function

    Public Overridable Sub MostraTesserePrepagate(ByRef edTmp As NTSRichTextBox)
        Try
            Dim sStrTmp As Decimal
            ' Nothing is shown unless a card table exists, has at least one row, and its first row
            ' is not marked "N" in tb_prepagata.
            If oCleGsre.dttTessera Is Nothing Then
                Exit Sub
            End If
            If oCleGsre.dttTessera.Rows.Count = 0 OrElse CLN__STD.NTSCStr(oCleGsre.dttTessera.Rows(0).Item("tb_prepagata")) = "N" Then
                Exit Sub
            End If
            AggiungiTestoRtf(oApp.Tr(Me, 130271809326707632, "TESSERA PREPAGATA") & Chr(13) & Chr(10), Color.Black, True, True, edTmp, False)
            ' Only the first card row's remaining balance is shown, formatted with the
            ' application's amount format.
            sStrTmp = CLN__STD.NTSCDec(oCleGsre.dttTessera.Rows(0).Item("xx_residuo"))
            AggiungiTestoRtf(oApp.Tr(Me, 130271809881505126, "Residuo") & " " & sStrTmp.ToString(oApp.FormatImporti) & Chr(13) & Chr(10), Color.Black, False, False, edTmp, False)
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rows marked 'S' are listed under GIFT CARD only when oCleGsre is not selling a gift card,
    ''' while rows marked 'B' are always listed under BUONI. Returns False only after an exception.
    ''' </summary>
    Public Overridable Function MostraGiftCard(ByRef edTmp As NTSRichTextBox) As Boolean
        Dim drXx As DataRow()
        Try
            If Not oCleGsre.bInVenditaGiftCard Then
                drXx = dsGsre.Tables("CORPO").Select("xxo_gift = 'S'")
                If drXx.Length > 0 Then
                    AggiungiTestoRtf(oApp.Tr(Me, 129993483187231153, "GIFT CARD") & Chr(13) & Chr(10), Color.Black, True, True, edTmp, False)
                    CalcoloResiduoGiftCardRtf(drXx, edTmp)
                End If
            End If
            drXx = dsGsre.Tables("CORPO").Select("xxo_gift = 'B'")
            If drXx.Length > 0 Then
                AggiungiTestoRtf(oApp.Tr(Me, 130827273051779222, "BUONI") & Chr(13) & Chr(10), Color.Black, True, True, edTmp, False)
                CalcoloResiduoGiftCardRtf(drXx, edTmp)
            End If
            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub AggiungiGiftCardRtf()
        Dim nGiftCard As Integer
        Try
            If Not oCleGsre.bInVenditaGiftCard Then
                ' Counts every CORPO row whose xxo_gift is not 'N', so both 'S' and 'B' rows are
                ' included.
                nGiftCard = dsGsre.Tables("CORPO").Select("xxo_gift <> 'N'").Length
                If nGiftCard > 0 Then
                    ' Appends to the current caption, so it must run after AggiornaPromozioni has
                    ' set cmdPromo.Text.
                    cmdPromo.Text += "   -   " & oApp.Tr(Me, 129997931352719536, "Gift Card: ") & nGiftCard
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes three coloured lines for each row: available, in use and remaining.
    ''' </summary>
    Public Overridable Sub CalcoloResiduoGiftCardRtf(ByVal dtrRows() As DataRow, ByVal edTmp As NTSRichTextBox)
        Dim drRow As DataRow
        Dim dtrTmp As DataRow


        Dim nGift_Disp As Decimal
        Dim nGift_Inuso As Decimal
        Dim nGift_Residuo As Decimal

        Try
            For Each drRow In dtrRows
                dtrTmp = drRow
                AggiungiTestoRtf(CLN__STD.NTSCStr(dtrTmp.Item("ec_descr")) & " - " & CLN__STD.NTSCStr(dtrTmp.Item("ec_matric")) & Chr(13) & Chr(10), Color.Black, False, False, edTmp, True)

                ' Unlike the other methods, this branch tests for "N": "N" uses the plain columns,
                ' and any other value uses the iva-suffixed ones.
                If CLN__STD.NTSCStr(dsGsre.Tables("TESTA").Rows(0).Item("et_scorpo")) = "N" Then
                    nGift_Disp = CLN__STD.NTSCDec(dtrTmp.Item("xxo_giftres"))
                    ' The row price is negated to give the amount in use. With xxo_giftres 50 and
                    ' ec_prezzo -20, in use is 20 and the remainder is 30.
                    nGift_Inuso = -CLN__STD.NTSCDec(dtrTmp.Item("ec_prezzo"))
                    nGift_Residuo = CLN__STD.NTSCDec(dtrTmp.Item("xxo_giftres")) - nGift_Inuso
                Else
                    nGift_Disp = CLN__STD.NTSCDec(dtrTmp.Item("xxo_giftresiva"))
                    nGift_Inuso = -CLN__STD.NTSCDec(dtrTmp.Item("ec_preziva"))
                    nGift_Residuo = CLN__STD.NTSCDec(dtrTmp.Item("xxo_giftresiva")) - nGift_Inuso
                End If
                ' Gift cards marked "S" in xxo_giftasaldo get a translated suffix. PadLeft(6)
                ' turns "30.00" into " 30.00" but leaves "1,250.00" as it is.
                AggiungiTestoRtf("Disponibile: " & nGift_Disp.ToString("#,##0.00").PadLeft(6) & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dtrTmp.Item("xxo_giftasaldo")) = "S", " " & oApp.Tr(Me, 129993718662474042, "Solo a saldo"), "")) & Chr(13) & Chr(10), Color.DarkGreen, False, False, edTmp, False)
                AggiungiTestoRtf("In Uso:      " & nGift_Inuso.ToString("#,##0.00").PadLeft(6) & Chr(13) & Chr(10), Color.Crimson, False, False, edTmp, False)
                AggiungiTestoRtf("Residuo:     " & nGift_Residuo.ToString("#,##0.00").PadLeft(6) & Chr(13) & Chr(10), Color.DarkGreen, False, False, edTmp, False)
                dtrTmp = Nothing

            Next

        Catch ex As Exception
            Dim sScript As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one formatted fragment at the end of edTmp and returns True, or False after an
    ''' exception. bLink always gives blue underlined text, and oColor and bBold are then ignored.
    ''' </summary>
    Public Overridable Function AggiungiTestoRtf(ByVal strTesto As String, ByVal oColor As System.Drawing.Color, ByVal bBold As Boolean, ByVal bCenter As Boolean, ByRef edTmp As NTSRichTextBox, ByVal bLink As Boolean) As Boolean
        Try
            edTmp.DeselectAll()
            edTmp.SelectionStart = edTmp.Text.Length
            If Not bLink Then
                edTmp.SelectionColor = oColor
                ' The new font takes its style from the flag alone, so bold replaces any style the
                ' selection font had rather than adding to it.
                edTmp.SelectionFont = New Font(edTmp.SelectionFont, IIf(bBold, FontStyle.Bold, FontStyle.Regular))
            Else
                edTmp.SelectionColor = System.Drawing.Color.Blue
                edTmp.SelectionFont = New Font(edTmp.SelectionFont, FontStyle.Underline)
            End If
            If bCenter Then
                edTmp.SelectionAlignment = HorizontalAlignment.Center
            Else
                edTmp.SelectionAlignment = HorizontalAlignment.Left
            End If
            edTmp.SelectedText = strTesto
            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Hides every price, amount and total field and shows the "price not available" label instead.
    ''' </summary>
    Public Overridable Function BloccaVisPrezzi() As Boolean
        Try
            ' Both the plain and the iva-suffixed columns are hidden here; SbloccaVisPrezzi brings
            ' back only the pair that et_scorpo selects.
            ec_prezzo.Visible = False
            ec_preziva.Visible = False
            ec_valore.Visible = False
            xxo_valoreiva.Visible = False
            edPrezzo.Visible = False
            lbXx_totimpon.Visible = False
            lbXx_totiva.Visible = False
            lbXx_dapagare.Visible = False
            GctlSetVisEnab(lbNotAvailable, True)                                                'VISUALIZZO IL MESSAGGIO DI PREZZO NON DISPONIBILE
            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function SbloccaVisPrezzi() As Boolean
        Try
            ' Reads et_scorpo from oCleGsre.dttEt rather than dsGsre. "N" restores ec_prezzo and
            ' ec_valore, and any other value restores the iva-suffixed pair.
            If CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo")) = "N" Then
                GctlSetVisEnab(ec_prezzo, True)                                                                                 'SBLOCCO NUOVAMENTE I CAMPI DI VISUALIZZAZIONE DELLE IMMISSIONI
                GctlSetVisEnab(ec_valore, True)
            Else
                GctlSetVisEnab(ec_preziva, True)                                                                                 'SBLOCCO NUOVAMENTE I CAMPI DI VISUALIZZAZIONE DELLE IMMISSIONI
                GctlSetVisEnab(xxo_valoreiva, True)
            End If
            GctlSetVisEnab(edPrezzo, True)
            GctlSetVisEnab(lbXx_dapagare, True)
            ' The taxable and tax total labels come back only when the TotaleConImpEIva option is
            ' set. Otherwise they stay hidden, as BloccaVisPrezzi left them.
            If oMenu.GetSettingBus("BSREGSRE", "OPZIONI", ".", "TotaleConImpEIva", "0", ".", "0") Then
                GctlSetVisEnab(lbXx_totimpon, True)
                GctlSetVisEnab(lbXx_totiva, True)
            End If
            lbNotAvailable.Visible = False
            Return True
        Catch ex As Exception
            Dim sScript As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
End Class
