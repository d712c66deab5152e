' A child window that shows a read-only grid of VAT rows, with the taxable amount, tax and total
' for documents and for receipts (scontrini) side by side for each VAT code. Init must run first:
' it sets the menu, application and company context and only then builds the designer components.
' The caller also supplies dttIva before the form loads, because Load binds it through dcIva to
' the grid. Load configures the controls, applies the user's font settings, and relies on
' CustomDrawCell to give each column group its own look. Exceptions are routed to GestError
' instead of propagating.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRMRECIVA
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oCleChic As CLERECHIC
    Public dttIva As DataTable
    Public dcIva As New BindingSource

    ''' <summary>
    ''' Stores menu, application and call parameters before InitializeComponent so later setup can
    ''' read oApp. Always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        'inizializza la variabile DittaCorrente
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        InitializeComponent()
        ' The designed size becomes the minimum, so the window can grow but not shrink below its
        ' layout.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    Public Overridable Sub InitEntity(ByVal cleGsre As CLERECHIC)
        Try
            oCleChic = cleGsre
            ' Subscribes the form to the entity's RemoteEvent, so entity notifications reach
            ' GestisciEventiEntity.
            AddHandler oCleChic.RemoteEvent, AddressOf GestisciEventiEntity
        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Public Overridable Sub InitControls()

        '***Codice NON modificabile
        InitControlsBeginEndInit(Me, False)
        Try
            ' Failing to load exit.gif is swallowed, so the button just has no image and the rest
            ' of the setup still runs.
            Try
                cmdEsci.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.gif")
            Catch ex As Exception

            End Try
            ' Captions come from oApp.Tr, using a numeric key and an Italian fallback text.
            grvCiva.NTSSetParam(oMenu, oApp.Tr(Me, 129422410035292231, "Griglia"))
            ci_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130269201431290621, "Codice Iva"), 110)
            xx_desiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130269201431434323, "Descr. Iva"), 0, True)
            ci_impdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269201431578048, "Imponibile documenti"), oApp.FormatImporti, 15)
            ci_ivadoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269201431721758, "Iva documenti"), oApp.FormatImporti, 15)
            ci_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269201431865453, "Totale documenti"), oApp.FormatImporti, 15)
            ci_impsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269201432009155, "Imponibile scontrini"), oApp.FormatImporti, 15)
            ci_ivasco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269201432152861, "Iva scontrini"), oApp.FormatImporti, 15)
            ci_totsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269201432296563, "Totale scontrini"), oApp.FormatImporti, 15)
            ' With edits off and the grid disabled, the grid is display-only.
            grvCiva.NTSAllowDelete = False
            grvCiva.NTSAllowUpdate = False
            grvCiva.NTSAllowInsert = False
            grvCiva.Enabled = False

            NTSScriptExec("InitControls", Me, )
        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

        ' Called outside the Try, so the closing half of the begin/end pair runs even when a
        ' parameter call throws.
        InitControlsBeginEndInit(Me, True)

    End Sub


    ''' <summary>
    ''' Order matters: controls get their parameters before fonts are changed, and dttIva is bound
    ''' last. dttIva must already be set by the caller.
    ''' </summary>
    Public Overridable Sub FRMRETEST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            bTouchModeManual = True
            InitControls()
            ModificaMaschera()
            dcIva.DataSource = dttIva
            grCiva.DataSource = dcIva
            GctlSetRoules()
        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    Public Overridable Function ModificaMaschera() As Boolean
        Try
            ' The default "8,25" uses a comma decimal separator, which NTSCDec converts.
            Dim nDimFont As Decimal = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", _
                            "DimFont", "8,25", ".", "8,25"))
            Dim xFTNM As String = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            ' Only a size or face different from the design default (8.25 Tahoma) triggers the
            ' recursive font walk.
            If Convert.ToDouble(nDimFont) <> 8.25 Or xFTNM <> "Tahoma" Then
                ImpostaFont(Me, xFTNM, nDimFont)
            End If

        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' Recursive. Only one style survives, taken in the order bold, italic, strikeout, underline,
    ''' so a bold italic font becomes just bold.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Try
            Dim nDimFont As Single
            Dim newFontStyle As FontStyle = New FontStyle
            newFontStyle = FontStyle.Regular
            If oControl.Font.Bold Then
                newFontStyle = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                newFontStyle = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                newFontStyle = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                newFontStyle = FontStyle.Underline
            End If
            ' Only controls still at the design size take the user size. For example, an 8.25
            ' control with user size 10 gets 10, while a 12 control keeps 12.
            If oControl.Font.Size = 8.25 Then
                nDimFont = Convert.ToSingle(dFont)
            Else
                nDimFont = oControl.Font.Size
            End If

            ' Types are matched by their full name string, so subclasses of these controls fall to
            ' the Else branch.
            If oControl.GetType().ToString() = "SytaVan.SOLNONEXComboBox" Or _
               oControl.GetType().ToString() = "SytaVan.SOLNONEXTextBoxNum" Or _
               oControl.GetType().ToString() = "SytaVan.SOLNONEXTextBoxStr" Or _
               oControl.GetType().ToString() = "SytaVan.SOLNONEXTextBoxData" Or _
               oControl.GetType().ToString() = "SytaVan.SOLNONEXMemoBox" Then
                oControl.Font = New Font(strFontName, nDimFont, newFontStyle)
            ElseIf oControl.GetType().ToString() = "SytaVan.SOLNONEXGrid" Then
                ' For the grid, the font is set on the main view's row and header appearance
                ' rather than on the control itself.
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, nDimFont, newFontStyle)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, nDimFont, newFontStyle)
            Else
                ' All other controls keep their own size and take only the new face and style.
                oControl.Font = New Font(strFontName, oControl.Font.Size, newFontStyle)
            End If

            For i As Integer = 0 To oControl.Controls.Count - 1
                ' Children get the original dFont, so each child applies the 8.25 rule against its
                ' own size.
                ImpostaFont(oControl.Controls.Item(i), strFontName, dFont)
            Next

            Return True
        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Close()
        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvCiva_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvCiva.CustomDrawCell
        Dim sf As New System.Drawing.StringFormat
        Try
            Dim rect As Rectangle = e.Bounds
            ' Shrinks the drawing area by one pixel on the right before filling and drawing.
            rect.Width -= 1
            sf.LineAlignment = StringAlignment.Center
            Select Case e.Column.FieldName
                Case "ci_codiva", "xx_desiva"
                    ' The bold font is derived from cmdEsci's font, which ImpostaFont has already
                    ' updated. It is disposed right after drawing.
                    Using boldFont As New Font(cmdEsci.Font, FontStyle.Bold)
                        e.Appearance.DrawString(e.Cache, e.DisplayText, rect, boldFont, _
                                                System.Drawing.Brushes.Black, sf)
                    End Using
                    ' Handled suppresses the default painting. Columns not listed here are drawn
                    ' normally.
                    e.Handled = True
                Case "ci_impsco", "ci_ivasco", "ci_totsco"
                    ' Receipt columns get a beige background and document columns a
                    ' blanched-almond one, with amounts right-aligned.
                    e.Graphics.FillRectangle(Brushes.Beige, rect)
                    sf.Alignment = StringAlignment.Far
                    e.Appearance.DrawString(e.Cache, e.DisplayText, rect, cmdEsci.Font, _
                                            System.Drawing.Brushes.Black, sf)
                    e.Handled = True
                Case "ci_impdoc", "ci_ivadoc", "ci_totdoc"
                    e.Graphics.FillRectangle(Brushes.BlanchedAlmond, rect)
                    sf.Alignment = StringAlignment.Far
                    e.Appearance.DrawString(e.Cache, e.DisplayText, rect, cmdEsci.Font, _
                                            System.Drawing.Brushes.Black, sf)
                    e.Handled = True
            End Select

        Catch ex As Exception
            Dim strRerrore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Disposed in Finally, so the StringFormat is released on every path, including
            ' errors.
            sf.Dispose()
        End Try
    End Sub
End Class
