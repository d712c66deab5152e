' Handles the cash count, the detail grid and the custom cell painting for this form. Typing
' banknote and coin counts sets lbTotaleCont; that change sets lbContantiDiff against the expected
' cash in the dttChic row whose cd_causale is 'T', and that change colours the difference. Moving
' the focus in grvChic reloads grDett through oCleChic, picking document or cash detail by the
' row's cd_causale, then shows or hides columns by their name prefix. Both grids' CustomDrawCell
' handlers paint amounts green or crimson by sign and row type, and draw black bars to set certain
' rows apart.
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__TABB
Imports SytaVan.CLN__SOTC
Imports SytaVan.CLE__MANA
Imports SytaVan.CLE__BASE
Imports SytaVan.CLNServerModule
Imports system.ComponentModel.Design
Imports System.Drawing

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "ClickEnter Gestione della riga di chic"

    ''' <summary>
    ''' Recomputes the counted cash whenever any of the fifteen denomination boxes changes,
    ''' multiplying each count by its face value and summing. For example, 3 in ed5e and 2 in ed50c
    ''' give 3*5 + 2*0.5 = 16. Setting lbTotaleCont.Text then triggers lbTotaleCont_TextChanged,
    ''' which updates the difference, so the whole chain runs on every keystroke.
    ''' </summary>
    Public Overridable Sub CalcoloContanti_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed5e.TextChanged, _
                                                                                                               ed10e.TextChanged, _
                                                                                                               ed20e.TextChanged, _
                                                                                                               ed50e.TextChanged, _
                                                                                                               ed1e.TextChanged, _
                                                                                                               ed2e.TextChanged, _
                                                                                                               ed5c.TextChanged, _
                                                                                                               ed10c.TextChanged, _
                                                                                                               ed20c.TextChanged, _
                                                                                                               ed50c.TextChanged, _
                                                                                                               ed1c.TextChanged, _
                                                                                                               ed2c.TextChanged, _
                                                                                                               ed500e.TextChanged, _
                                                                                                               ed200e.TextChanged, _
                                                                                                               ed100e.TextChanged
        Try
            lbTotaleCont.Text = NTSCStr((NTSCInt(ed1c.Text) * 0.01) + (NTSCInt(ed2c.Text) * 0.02) + _
                                                (NTSCInt(ed5c.Text) * 0.05) + (NTSCInt(ed10c.Text) * 0.1) + _
                                                (NTSCInt(ed20c.Text) * 0.2) + (NTSCInt(ed50c.Text) * 0.5) + _
                                                (NTSCInt(ed1e.Text) * 1) + (NTSCInt(ed2e.Text) * 2) + _
                                                (NTSCInt(ed5e.Text) * 5) + (NTSCInt(ed10e.Text) * 10) + _
                                                (NTSCInt(ed20e.Text) * 20) + (NTSCInt(ed50e.Text) * 50) + _
                                                (NTSCInt(ed100e.Text) * 100) + (NTSCInt(ed200e.Text) * 200) + _
                                                (NTSCInt(ed500e.Text) * 500))

        Catch ex As Exception
            ' Any exception is handed to GestError with this form and the application's error
            ' settings instead of escaping the event handler; every handler below does the same.
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub lbTotaleCont_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTotaleCont.TextChanged
        Try
            ' The denomination boxes can fire before the chic table is loaded, so with no table
            ' there is nothing to compare against.
            If dttChic Is Nothing Then Exit Sub
            Dim oRowSel() As DataRow = Nothing
            ' The expected cash comes from the row with causale 'T'; only the first match is used,
            ' and with no such row the difference label keeps its old value.
            oRowSel = dttChic.Select("cd_causale = 'T'")
            If oRowSel.Length > 0 Then
                ' In currency mode the expected amount is read from cd_contnoval instead of
                ' cd_contanti.
                If oCleChic.bInValuta = True Then
                    ' The difference is counted minus expected, written as the negated
                    ' expected-minus-counted. For example, expected 100 and counted 95 give -5.00,
                    ' which lbContantiDiff_TextChanged then shows in crimson.
                    lbContantiDiff.Text = (-(NTSCDec(oRowSel(0)("cd_contnoval")) - NTSCDec(lbTotaleCont.Text))).ToString("#,##0.00")
                Else
                    lbContantiDiff.Text = (-(NTSCDec(oRowSel(0)("cd_contanti")) - NTSCDec(lbTotaleCont.Text))).ToString("#,##0.00")
                End If
            End If
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every new difference: negative means less cash was counted than expected.
    ''' </summary>
    Public Overridable Sub lbContantiDiff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbContantiDiff.TextChanged
        Try
            'Colo il campo in rosso o in nero se negativo o positivo
            If NTSCDec(lbContantiDiff.Text) < 0 Then
                lbContantiDiff.ForeColor = Color.Crimson
            Else
                lbContantiDiff.ForeColor = Color.Black
            End If
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the total in the "#,##0.00" pattern of the current culture, e.g. 1234.5 becomes
    ''' 1,234.50 under an English culture.
    ''' </summary>
    Public Overridable Sub lbXx_totale_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbXx_totale.TextChanged
        Try
            ' Setting Text inside its own TextChanged handler fires this handler again; the
            ' comparison makes the second call find the text already formatted and stop, which
            ' prevents endless recursion.
            If lbXx_totale.Text <> NTSCDec(lbXx_totale.Text).ToString("#,##0.00") Then
                lbXx_totale.Text = NTSCDec(lbXx_totale.Text).ToString("#,##0.00")
            End If
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail grid for the newly focused chic row, choosing the loader and the visible
    ''' columns from the row's cd_causale. A fresh table and BindingSource are bound on each call,
    ''' so no previous detail rows are carried over.
    ''' </summary>
    Public Overridable Sub grvChic_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvChic.NTSFocusedRowChanged
        Dim dttDett As New DataTable
        Dim oBS As New BindingSource

        Try

            ' Causale values not listed in any Case leave grDett bound to whatever it showed
            ' before, and AbilitaGriglia still runs.
            Select Case NTSCStr(grvChic.NTSGetCurrentDataRow!cd_causale)
                Case "D", "N" 'Per il documento carico i dettagli
                    ' If the document detail cannot be loaded the handler exits early, leaving the
                    ' grid as it was and skipping AbilitaGriglia.
                    If Not oCleChic.DettDocu(NTSCStr(grvChic.NTSGetCurrentDataRow!cd_causale), dttDett) Then
                        Exit Sub
                    End If

                    ColoraDettaglioDocumento(dttDett, "")
                    ' Accepting the changes commits whatever ColoraDettaglioDocumento altered in
                    ' the table, so those edits are not left as pending row changes.
                    dttDett.AcceptChanges()

                    oBS.DataSource = dttDett
                    grDett.DataSource = oBS
                    ' Column visibility follows the first three characters of the column name:
                    ' document columns (tm_) are shown and cash columns (mc_) hidden. Every column
                    ' name must be at least three characters long; a shorter one makes Substring
                    ' throw, and the catch then ends the whole handler partway through the loop.
                    For iInd As Integer = 0 To grvDett.Columns.Count - 1
                        Select Case grvDett.Columns(iInd).Name.Substring(0, 3)
                            Case "tm_"
                                GctlSetVisEnab(grvDett.Columns(iInd), True)
                            Case "mc_"
                                grvDett.Columns(iInd).Visible = False
                            Case "xx_"
                                ' The empty branches are deliberate: the listed xx_ columns fall
                                ' through to GctlSetVisEnab below, while every other xx_ column is
                                ' hidden and skips it through Continue For.
                                If grvDett.Columns(iInd).Name = "xx_incassato" OrElse grvDett.Columns(iInd).Name = "xx_noincassato" Then
                                ElseIf grvDett.Columns(iInd).Name = "xx_codpaga" Then
                                ElseIf grvDett.Columns(iInd).Name = "xx_codpaga2" Then
                                ElseIf grvDett.Columns(iInd).Name = "xx_desvalu" Then
                                ElseIf grvDett.Columns(iInd).Name = "xx_totdoc" Then
                                ElseIf grvDett.Columns(iInd).Name = "xx_conto" Then
                                Else
                                    grvDett.Columns(iInd).Visible = False
                                    Continue For
                                End If

                                GctlSetVisEnab(grvDett.Columns(iInd), True)
                        End Select
                    Next

                ' For cash causali the prefix rules are reversed: mc_ columns are shown, tm_
                ' columns are hidden, and so are the document-only xx_ columns.
                Case "V", "A", "I", "F", "P", "E"   'Per una vendita cash chic dettaglio solo se SBF
                    If Not oCleChic.DettCassa(NTSCStr(grvChic.NTSGetCurrentDataRow!cd_causale), dttDett) Then
                        Exit Sub
                    End If

                    oBS.DataSource = dttDett
                    grDett.DataSource = oBS
                    For iInd As Integer = 0 To grvDett.Columns.Count - 1
                        Select Case grvDett.Columns(iInd).Name.Substring(0, 3)
                            Case "tm_"
                                grvDett.Columns(iInd).Visible = False
                            Case "mc_"
                                GctlSetVisEnab(grvDett.Columns(iInd), True)
                            Case "xx_"
                                If grvDett.Columns(iInd).Name = "xx_incassato" OrElse grvDett.Columns(iInd).Name = "xx_noincassato" _
                                OrElse grvDett.Columns(iInd).Name = "xx_codpaga" _
                                OrElse grvDett.Columns(iInd).Name = "xx_codpaga2" _
                                OrElse grvDett.Columns(iInd).Name = "xx_desvalu" _
                                OrElse grvDett.Columns(iInd).Name = "xx_totdoc" Then
                                    grvDett.Columns(iInd).Visible = False
                                Else
                                    GctlSetVisEnab(grvDett.Columns(iInd), True)
                                End If
                        End Select

                        ' The account columns are shown only for causale 'I'. The check is
                        ' repeated on every pass of the column loop, but its result is the same
                        ' each time.
                        If NTSCStr(grvChic.NTSGetCurrentDataRow!cd_causale) = "I" Then
                            GctlSetVisEnab(mc_conto, True)
                            GctlSetVisEnab(xx_conto, True)
                        Else
                            mc_conto.Visible = False
                            xx_conto.Visible = False
                        End If
                    Next
                ' Summary rows such as 'S' and 'T' have no detail, so an empty table is bound to
                ' clear the grid.
                Case "S", "T"
                    dttDett = New DataTable
                    oBS.DataSource = dttDett
                    grDett.DataSource = oBS
            End Select

            AbilitaGriglia()

        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grvChic_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvChic.NTSFocusedColumnChanged
        Try
            ' The enabled state depends on the focused column as well as the row, so it is
            ' recalculated here too.
            AbilitaGriglia()
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvChic_NTSCellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvChic.NTSCellValueChanged
        Try
            ' Passes the edited column's name so CalcoloTotaliGriglia can update the totals tied
            ' to that column.
            CalcoloTotaliGriglia(e.Column.Name)
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Colours every cell except the causale column according to the row's xx_operaz. Rows with any
    ''' other xx_operaz value fall through with e.Handled left unset and are drawn by the grid as
    ''' usual.
    ''' </summary>
    Public Overridable Sub grvChic_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvChic.CustomDrawCell
        Try
            Dim sFoundNonConf As String

            If e.Column.FieldName <> "cd_causale" Then
                sFoundNonConf = NTSCStr(grvChic.GetRowCellValue(e.RowHandle, "xx_operaz"))
                Select Case sFoundNonConf
                    ' For 'D' the sign is read the other way round from 'A': a non-negative amount
                    ' is crimson and a negative one is green.
                    Case "D"
                        If NTSCDec(grvChic.GetRowCellValue(e.RowHandle, e.Column.FieldName)) >= 0 Then
                            ColoraRigaEAllinea(e, Brushes.Crimson)
                        Else
                            ColoraRigaEAllinea(e, Brushes.LimeGreen)
                        End If
                    Case "A"
                        If NTSCDec(grvChic.GetRowCellValue(e.RowHandle, e.Column.FieldName)) >= 0 Then
                            ColoraRigaEAllinea(e, Brushes.LimeGreen)
                        Else
                            ColoraRigaEAllinea(e, Brushes.Crimson)
                        End If
                    ' For 'N' the whole cell background is filled, unlike 'D' and 'A', which only
                    ' colour bold text.
                    Case "N" 'Non c'è documento mettilo rosso
                        If NTSCDec(grvChic.GetRowCellValue(e.RowHandle, e.Column.FieldName)) >= 0 Then
                            ColoraRiga(e, Brushes.LimeGreen)
                        Else
                            ColoraRiga(e, Brushes.Crimson)
                        End If

                        ' Adds a black bar 3 pixels high along the top edge of the cell, starting
                        ' 2 pixels above and to the left of it, which marks the row as having no
                        ' document.
                        e.Graphics.FillRectangle(Brushes.Black, New RectangleF(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 10, 3))
                End Select
            End If

        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the cell's text in bold, right-aligned and vertically centred, in the given brush. It
    ''' takes the font size from ed1c, not from the grid.
    ''' </summary>
    Public Overridable Sub ColoraRigaEAllinea(ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs, ByVal oColor As Brush)
        Try
            Dim rctPaint As Rectangle = e.Bounds
            Using f As New StringFormat, fntBold As New Font(ed1c.Font, FontStyle.Bold)

            f.Alignment = StringAlignment.Far
            f.LineAlignment = StringAlignment.Center

            ' Narrowing the rectangle by one pixel keeps right-aligned text just inside the cell
            ' border.
            rctPaint.Width -= 1
            e.Appearance.DrawString(e.Cache, e.DisplayText, rctPaint, fntBold, oColor, f)
            End Using
            ' Marks the cell as drawn so the grid does not paint its default text over this one.
            e.Handled = True
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the cell background with the brush and draws the text in the appearance's normal font
    ''' and colour on top of it.
    ''' </summary>
    Public Overridable Sub ColoraRiga(ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs, ByVal oColor As Brush)
        Try
            Dim rctPaint As Rectangle = e.Bounds

            e.Graphics.FillRectangle(oColor, rctPaint)
            rctPaint.Width -= 1
            e.Appearance.DrawString(e.Cache, e.DisplayText, rctPaint)
            e.Handled = True
        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Highlights positive collected and uncollected amounts in the detail grid. Rows whose
    ''' tm_tipork is 'T' get a filled background, and other rows get bold coloured text.
    ''' </summary>
    Public Overridable Sub grvDett_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvDett.CustomDrawCell
        Dim myRect As Rectangle
        Try
            myRect = e.Bounds
            ' Zero and negative amounts are not handled here and keep the default drawing.
            If e.Column.FieldName = "xx_noincassato" Then
                If NTSCDec(grvDett.GetRowCellValue(e.RowHandle, e.Column.FieldName)) > 0 Then
                    If NTSCStr(grvDett.GetRowCellValue(e.RowHandle, "tm_tipork")) = "T" Then
                        e.Graphics.FillRectangle(Brushes.Crimson, myRect)
                        myRect.Width -= 1
                        e.Appearance.DrawString(e.Cache, e.DisplayText, myRect)
                        e.Handled = True
                    Else
                        Using f As New StringFormat, fntBold As New Font(ed1c.Font, FontStyle.Bold)
                        f.Alignment = StringAlignment.Far
                        f.LineAlignment = StringAlignment.Center
                        myRect.Width -= 1
                        e.Appearance.DrawString(e.Cache, e.DisplayText, myRect, fntBold, Brushes.Crimson, f)
                        End Using
                        e.Handled = True
                    End If
                End If

            ElseIf e.Column.FieldName = "xx_incassato" Then

                If NTSCDec(grvDett.GetRowCellValue(e.RowHandle, e.Column.FieldName)) > 0 Then
                    If NTSCStr(grvDett.GetRowCellValue(e.RowHandle, "tm_tipork")) = "T" Then
                        e.Graphics.FillRectangle(Brushes.LimeGreen, myRect)
                        myRect.Width -= 1
                        e.Appearance.DrawString(e.Cache, e.DisplayText, myRect)
                        e.Handled = True
                    Else
                        Using f As New StringFormat, fntBold As New Font(ed1c.Font, FontStyle.Bold)
                        f.Alignment = StringAlignment.Far
                        f.LineAlignment = StringAlignment.Center
                        myRect.Width -= 1
                        e.Appearance.DrawString(e.Cache, e.DisplayText, myRect, fntBold, Brushes.LimeGreen, f)
                        End Using
                        e.Handled = True
                    End If
                End If
            End If

            ' Runs after the colouring above for any column, even when that cell is already marked
            ' handled. It draws a 3-pixel black bar on top of the amount and type columns of 'T'
            ' rows, so those rows stand apart from the rows around them.
            If NTSCStr(grvDett.GetRowCellValue(e.RowHandle, "tm_tipork")) = "T" Then
                If e.Column.FieldName = "xx_noincassato" _
                Or e.Column.FieldName = "xx_incassato" _
                Or e.Column.FieldName = "xx_totdoc" _
                Or e.Column.FieldName = "tm_tipork" _
                Or e.Column.FieldName = "tm_totdoc" Then
                    e.Graphics.FillRectangle(Brushes.Black, New RectangleF(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 3, 3))
                End If
            End If

        Catch ex As Exception
            Dim ErrorId As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
