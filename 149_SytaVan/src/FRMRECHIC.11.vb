' Event handlers for the FRMRECHIC form, working on the shared oCleChic object and the dttChic
' table. Choosing a row in grvDocumenti loads its detail rows into grDettDoc. The two
' CustomDrawCell handlers then paint both grids by type code and amount. The buttons open
' FRMREAPRC, FRMREMOCA and FRMRECIVA, save, print or reset through Nuovo, and add the total row
' into the withdrawal row. When oCleChic.lChiusura is 0, cmdMovimenti keeps the 'F' row and the
' fifteen integer edit fields across its call to Nuovo, and AbilitaGriglia only lets grvChic be
' edited in that state.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class FRMRECHIC
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Picks the filter for oCleChic.DettDocu from the focused row's cd_tipork: "1" becomes "D",
    ''' "2" becomes the quoted list 'A', 'B', 'C', 'F', 'S', 'N', and any other code is passed as it
    ''' is. If DettDocu returns False the sub exits before rebinding, so grDettDoc keeps whatever it
    ''' showed before.
    ''' </summary>
    Public Overridable Sub grvDocumenti_NTSFocusedRowChanged(ByVal sender As Object, _
                             ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvDocumenti.NTSFocusedRowChanged
        Dim strErrore As String
        Dim Tab1 As New DataTable
        Dim bsAppoggio As New BindingSource
        Dim strTipoDoc As String

        Try
             strTipoDoc = NTSCStr(grvDocumenti.NTSGetCurrentDataRow()("cd_tipork"))
             Select Case strTipoDoc
                Case "1"
                    If Not oCleChic.DettDocu("D", Tab1) Then
                        Exit Sub
                    End If
                Case "2"
                    ' This branch passes a list of quoted codes rather than a single code, so one
                    ' call covers all six types that grvDocumenti_CustomDrawCell colours green or
                    ' red.
                    If Not oCleChic.DettDocu("'A', 'B', 'C', 'F', 'S', 'N'", Tab1) Then
                        Exit Sub
                    End If
                Case Else
                    'sempre documenti da fatture registrate
                    If Not oCleChic.DettDocu(NTSCStr(grvDocumenti.NTSGetCurrentDataRow()("cd_tipork")), Tab1) Then
                        Exit Sub
                    End If
            End Select

            ' Colouring runs on the table before the renames, so it still sees the original column
            ' names.
            ColoraDettaglioDocumento(Tab1, "1")
            ' The renames turn prefixes such as tm_tipork into tm1_tipork and xx_incassato into
            ' xx1_incassato. grvDettDoc_CustomDrawCell looks only for the tm1_ and xx1_ names, so
            ' its highlighting depends on these two calls.
            CambiaPrefissoCampiDatatable(Tab1, "Tab1", "DOC", "tm_", "tm1_")
            CambiaPrefissoCampiDatatable(Tab1, "DOC", "DOC", "xx_", "xx1_")
            ' A new BindingSource is made on each row change, so the grid always binds to the
            ' table just loaded.
            bsAppoggio.DataSource = Tab1
            grDettDoc.DataSource = bsAppoggio

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only three groups of columns are drawn by hand: cd_tipork as bold coloured text, the three
    ''' cd_*sco amounts on beige, and the three cd_*doc amounts on blanched almond. Every other
    ''' column keeps default drawing because e.Handled stays False.
    ''' </summary>
    Public Overridable Sub grvDocumenti_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvDocumenti.CustomDrawCell
        Dim sFormat As New StringFormat
        Dim bounds As Rectangle
        Dim br As Brush
        Dim strErrore As String

        Try
            bounds = e.Bounds
            ' Narrowing the copy of the bounds by one pixel keeps the text off the cell's right
            ' edge. The fills below use the same narrowed rectangle.
            bounds.Width -= 1
            sFormat.LineAlignment = StringAlignment.Center
            Select Case e.Column.FieldName
                Case "cd_tipork"
                    ' Types A, B, C, F, S are green, N is crimson and 1, 2 are black. Any other
                    ' code leaves through Exit Sub before Handled is set, so the cell is drawn
                    ' normally. The Finally block still disposes sFormat.
                    Select Case NTSCStr(grvDocumenti.GetRowCellValue(e.RowHandle, "cd_tipork"))
                        Case "A", "B", "C", "F", "S"
                            br = Brushes.LimeGreen
                        Case "N"
                            br = Brushes.Crimson
                        Case "1", "2"
                            br = Brushes.Black
                        Case Else
                            Exit Sub
                    End Select
                    ' The bold font is built from ed1c's font for each cell and disposed by Using,
                    ' so no font objects pile up across repaints.
                    Using fntBold As New Font(ed1c.Font, FontStyle.Bold)
                        e.Appearance.DrawString(e.Cache, e.DisplayText, bounds, fntBold, br, sFormat)
                    End Using
                    ' Setting Handled stops the grid from painting its own text over the custom
                    ' drawing.
                    e.Handled = True

                Case "cd_valsco", "cd_incsco", "cd_noincsco"
                    e.Graphics.FillRectangle(Brushes.Beige, bounds)
                    sFormat.Alignment = StringAlignment.Far
                    e.Appearance.DrawString(e.Cache, e.DisplayText, bounds, ed1c.Font, Brushes.Black, sFormat)
                    e.Handled = True

                Case "cd_valdoc", "cd_incdoc", "cd_noincdoc"
                    e.Graphics.FillRectangle(Brushes.BlanchedAlmond, bounds)
                    sFormat.Alignment = StringAlignment.Far
                    e.Appearance.DrawString(e.Cache, e.DisplayText, bounds, ed1c.Font, Brushes.Black, sFormat)
                    e.Handled = True
            End Select

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            sFormat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only positive values in xx1_noincassato (crimson) and xx1_incassato (green) are highlighted;
    ''' zero or negative amounts get default drawing. Rows whose tm1_tipork is "T" get a filled
    ''' cell. Other rows get bold, right-aligned coloured text.
    ''' </summary>
    Public Overridable Sub grvDettDoc_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvDettDoc.CustomDrawCell
        Dim bounds As Rectangle
        ' sFormat is only created in the non-"T" branches, which is why the Finally block checks
        ' it for Nothing before disposing.
        Dim sFormat As StringFormat
        Dim strErrore As String

        Try
            bounds = e.Bounds
            Select Case e.Column.FieldName
                Case "xx1_noincassato"
                    If NTSCDec(grvDettDoc.GetRowCellValue(e.RowHandle, e.Column.FieldName)) > 0 Then
                        If NTSCStr(grvDettDoc.GetRowCellValue(e.RowHandle, "tm1_tipork")) = "T" Then
                            e.Graphics.FillRectangle(Brushes.Crimson, bounds)
                            bounds.Width -= 1
                            ' In the "T" branch the text uses the appearance's own font and
                            ' format, drawn over the fill.
                            e.Appearance.DrawString(e.Cache, e.DisplayText, bounds)
                            e.Handled = True
                        Else
                            sFormat = New StringFormat
                            sFormat.Alignment = StringAlignment.Far
                            sFormat.LineAlignment = StringAlignment.Center
                            bounds.Width -= 1
                            Using fntBold As New Font(ed1c.Font, FontStyle.Bold)
                                e.Appearance.DrawString(e.Cache, e.DisplayText, bounds, _
                                                      fntBold, Brushes.Crimson, sFormat)
                            End Using
                            e.Handled = True
                        End If
                    End If

                Case "xx1_incassato"
                    If NTSCDec(grvDettDoc.GetRowCellValue(e.RowHandle, e.Column.FieldName)) > 0 Then
                        If NTSCStr(grvDettDoc.GetRowCellValue(e.RowHandle, "tm1_tipork")) = "T" Then
                            e.Graphics.FillRectangle(Brushes.LimeGreen, bounds)
                            bounds.Width -= 1
                            e.Appearance.DrawString(e.Cache, e.DisplayText, bounds)
                            e.Handled = True
                        Else
                            sFormat = New StringFormat
                            sFormat.Alignment = StringAlignment.Far
                            sFormat.LineAlignment = StringAlignment.Center
                            bounds.Width -= 1
                            Using fntBold As New Font(ed1c.Font, FontStyle.Bold)
                                e.Appearance.DrawString(e.Cache, e.DisplayText, bounds, _
                                                      fntBold, Brushes.LimeGreen, sFormat)
                            End Using
                            e.Handled = True
                        End If
                    End If
            End Select

            ' For "T" rows a black bar 3 pixels high is drawn across the top of five columns,
            ' reaching 2 pixels above and left of the cell. For example, a cell at X=100, Y=40,
            ' width 80 gets a bar at (98, 38) that is 83 wide.
            If NTSCStr(grvDettDoc.GetRowCellValue(e.RowHandle, "tm1_tipork")) = "T" Then
                If e.Column.FieldName = "xx1_noincassato" Or e.Column.FieldName = "xx1_incassato" _
                    Or e.Column.FieldName = "xx1_totdoc" Or e.Column.FieldName = "tm1_tipork" Or e.Column.FieldName = "tm1_totdoc" Then
                    e.Graphics.FillRectangle(Brushes.Black, New RectangleF(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 3, 3))
                End If
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If sFormat IsNot Nothing Then sFormat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is created before the Try, so a failure in NTSNewFormModal is not reported by
    ''' this handler. Once inside the Try, an early Exit Sub after a failed Init still reaches the
    ''' Finally that disposes it.
    ''' </summary>
    Public Overridable Sub cmdApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApri.Click
        Dim strErrore As String
        Dim frmApertura As FRMREAPRC = Nothing

        frmApertura = NTSNewFormModal("FRMREAPRC")
        Try
            If frmApertura.Init(oMenu, Nothing, DittaCorrente, Nothing) = False Then Exit Sub

            frmApertura.InitEntity(oCleChic)
            frmApertura.ShowDialog()

            ' A non-zero lProgr from the dialog opens that closing with its date and time. Zero
            ' leaves no document loaded, so saving and both print buttons are turned off.
            If frmApertura.lProgr <> 0 Then
                ApriChiusura(frmApertura.lProgr, frmApertura.dtDataChiusura, frmApertura.dOraChiusura)
            Else
                ' The fictitious-point case sets Enabled directly. The other case goes through
                ' GctlSetVisEnab.
                If PuntoCassaFittizio() = True Then
                    cmdSalva.Enabled = False
                    cmdStampa.Enabled = False
                    cmdStampaVideo.Enabled = False
                Else
                    'SALVA MODIFICHE veniva abilitato x errore il giorno prima
                    'rimaneva visualizzato il Documento stampato fino al giorno prima e questo era un errore
                    GctlSetVisEnab(cmdSalva, False)
                    GctlSetVisEnab(cmdStampa, False)
                    GctlSetVisEnab(cmdStampaVideo, False)
                End If
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If frmApertura IsNot Nothing Then frmApertura.Dispose()
            frmApertura = Nothing
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Dim strErrore As String

        Try
            Me.Close()
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdRipristina_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRipristina.Click
        Dim strErrore As String

        Try
            Nuovo()
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalva.Click
        Dim strErrore As String

        Try
            ' False here, while both print handlers call Salva(True) and only print when it
            ' returns True.
            Salva(False)
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When no closing is open (lChiusura = 0), the fifteen integer edit values are read before
    ''' FRMREMOCA runs. They are written back after Nuovo, and the 'F' row is carried over too. With
    ''' a closing open, only Nuovo runs after the movements form.
    ''' </summary>
    Public Overridable Sub cmdMovimenti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMovimenti.Click
        Dim strErrore As String
        Dim dr() As DataRow
        Dim dr1() As DataRow
        Dim nPrg1 As Integer, nPrg2 As Integer, nPrg5 As Integer, nPrg10 As Integer
        Dim nPrg20 As Integer, nPrg50 As Integer, nPrgE1 As Integer, nPrgE2 As Integer
        Dim nPrgE5 As Integer, nPrgE10 As Integer, nPrgE20 As Integer, nPrgE50 As Integer
        Dim nPrgE100 As Integer, nPrgE200 As Integer, nPrgE500 As Integer

        Try
            If oCleChic.lChiusura = 0 Then
                nPrg1 = ed1c.TextInt
                nPrg2 = ed2c.TextInt
                nPrg5 = ed5c.TextInt
                nPrg10 = ed10c.TextInt
                nPrg20 = ed20c.TextInt
                nPrg50 = ed50c.TextInt
                nPrgE1 = ed1e.TextInt
                nPrgE2 = ed2e.TextInt
                nPrgE5 = ed5e.TextInt
                nPrgE10 = ed10e.TextInt
                nPrgE20 = ed20e.TextInt
                nPrgE50 = ed50e.TextInt
                nPrgE100 = ed100e.TextInt
                nPrgE200 = ed200e.TextInt
                nPrgE500 = ed500e.TextInt
            End If

            'apertura maschera movimenti
            oMenu.RunChild("SytaVan", "FRMREMOCA", "", DittaCorrente, "", _
                             "BNREMOCA", Nothing, "", True, True)

            If oCleChic.lChiusura = 0 Then
                ' These rows are selected before Nuovo so that their values can be copied onto the
                ' 'F' row selected again after it.
                dr = dttChic.Select("cd_causale = 'F'") 'univoco x definizione
                Nuovo()

                If dr.Length > 0 Then
                    dr1 = dttChic.Select("cd_causale = 'F'") 'univoco x definizione
                    If dr1.Length > 0 Then
                        ' Assigning ItemArray copies every column value of the old 'F' row into
                        ' the new one in a single step.
                        dr1(0).ItemArray = dr(0).ItemArray
                        ' Each column total is recomputed because the copied row has changed the
                        ' column values, and cd_totale is recomputed last.
                        CalcoloTotaleColonna("cd_contnoval")
                        CalcoloTotaleColonna("cd_assegni")
                        CalcoloTotaleColonna("cd_buonipasto")
                        CalcoloTotaleColonna("cd_contval1")
                        CalcoloTotaleColonna("cd_contval2")
                        CalcoloTotaleColonna("cd_contval3")
                        CalcoloTotaleColonna("cd_contval4")
                        CalcoloTotaleColonna("cd_contval5")
                        CalcoloTotaleColonna("cd_contanti")
                        CalcoloTotaliGriglia("cd_totale")
                    End If
                End If
                ' Written back after Nuovo, so the values the user typed before opening the
                ' movements form are kept.
                ed1c.TextInt = nPrg1
                ed2c.TextInt = nPrg2
                ed5c.TextInt = nPrg5
                ed10c.TextInt = nPrg10
                ed20c.TextInt = nPrg20
                ed50c.TextInt = nPrg50
                ed1e.TextInt = nPrgE1
                ed2e.TextInt = nPrgE2
                ed5e.TextInt = nPrgE5
                ed10e.TextInt = nPrgE10
                ed20e.TextInt = nPrgE20
                ed50e.TextInt = nPrgE50
                ed100e.TextInt = nPrgE100
                ed200e.TextInt = nPrgE200
                ed500e.TextInt = nPrgE500
            Else
                Nuovo()
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStampa.Click
        Dim strErrore As String

        Try
            If Salva(True) = False Then Exit Sub
            ' The argument to Stampa is the only difference between this button and
            ' cmdStampaVideo, which passes 0.
            Stampa(1)
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdStampaVideo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStampaVideo.Click
        Dim strErrore As String

        Try
            If Salva(True) = False Then Exit Sub
            Stampa(0)
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'somma i totali nella riga di prelievo in chiusura
    Public Overridable Sub cmdPreleva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPreleva.Click
        Dim bRe As Boolean
        Dim nRiga As Integer = 0
        Dim ex As Exception
        Dim strErrore As String

        bRe = False

        Try
            ' Each call adds the total row into the withdrawal row for one column. cd_contanti is
            ' not in this list, unlike the recalculation in cmdMovimenti. cd_totale is
            ' recalculated once at the end.
            CalcolaPreleva("cd_contnoval")
            CalcolaPreleva("cd_assegni")
            'buoni pasto
            CalcolaPreleva("cd_buonipasto")

            CalcolaPreleva("cd_contval1")
            CalcolaPreleva("cd_contval2")
            CalcolaPreleva("cd_contval3")
            CalcolaPreleva("cd_contval4")
            CalcolaPreleva("cd_contval5")
            CalcoloTotaliGriglia("cd_totale")

        Catch ex
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdCastelletti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCastelletti.Click
        Dim strErrore As String
        Dim FrmCasIva As FRMRECIVA = Nothing

        Try
            ' Unlike cmdApri_Click, the form is created inside the Try, so a creation failure is
            ' reported here too.
            FrmCasIva = NTSNewFormModal("FRMRECIVA")
            If FrmCasIva.Init(oMenu, Nothing, DittaCorrente, Nothing) = False Then Exit Sub

            FrmCasIva.InitEntity(oCleChic)
            'passa alla maschera la riga contente l'iva da prendere
            FrmCasIva.dttIva = dttSpacPerIva
            FrmCasIva.ShowDialog()

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If FrmCasIva IsNot Nothing Then FrmCasIva.Dispose()
            FrmCasIva = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True on success, including when nothing is added. After an exception, GestError
    ''' reports it and Exit Function leaves the default False.
    ''' </summary>
    Public Overridable Function CalcolaPreleva(ByVal strNomeCol As String) As Boolean
        Dim strErrore As String

        Try
            ' Only a positive total is added. For example, with a total of 150 and a withdrawal of
            ' 20, the withdrawal becomes 170. A total of 0 or -5 leaves it unchanged and skips the
            ' column recalculation.
            If NTSCDec(dttChic.Rows(oCleChic.nRigaTotale)(strNomeCol)) > 0 Then
                dttChic.Rows(oCleChic.nRigaPrelChius)(strNomeCol) = _
                               NTSCDec(dttChic.Rows(oCleChic.nRigaPrelChius)(strNomeCol)) + _
                               NTSCDec(dttChic.Rows(oCleChic.nRigaTotale)(strNomeCol))
                CalcoloTotaliGriglia(strNomeCol)
            End If
            CalcolaPreleva = True
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try
    End Function


    'serve x gestire l'abilitazione solo alle colonne di inserimento ovvero di lettura e inserimento e non di sola lettura
    Public Overridable Function AbilitaGriglia() As Boolean
        Dim strErrore As String

        Try
            ' With no focused row there is nothing to test, so the grid's enabled state is left as
            ' it is and True is returned.
            If grvChic.NTSGetCurrentDataRow Is Nothing Then
                Return True
            End If

            ' grvChic is enabled only when no closing is loaded, the focused row has cause F, and
            ' the focused column's Name (not its FieldName) is one of these eight. Any other
            ' combination disables it. And/Or do not short-circuit, so every part is evaluated
            ' even when lChiusura is non-zero. An exception here is reported and the function
            ' returns False.
            If oCleChic.lChiusura = 0 And _
                                    NTSCStr(grvChic.NTSGetCurrentDataRow()("cd_causale")) = "F" And _
                                    (grvChic.FocusedColumn.Name = "cd_contnoval" Or _
                                    grvChic.FocusedColumn.Name = "cd_contval1" Or _
                                    grvChic.FocusedColumn.Name = "cd_contval2" Or _
                                    grvChic.FocusedColumn.Name = "cd_contval3" Or _
                                    grvChic.FocusedColumn.Name = "cd_contval4" Or _
                                    grvChic.FocusedColumn.Name = "cd_contval5" Or _
                                    grvChic.FocusedColumn.Name = "cd_assegni" Or _
                                    grvChic.FocusedColumn.Name = "cd_buonipasto") Then
                grvChic.Enabled = True
            Else
                grvChic.Enabled = False
            End If

            Return True

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try
    End Function
End Class
