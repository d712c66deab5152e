' Lets the user filter a document history, list the matching rows in a grid, preview the image of
' the focused row's article, print the result and hand selected rows back to the caller. The
' filter controls, filled by hand or decoded from a document barcode, feed RiempiGriglie. It packs
' them into a one-row table and passes that to oCleStor, which supplies the grid rows and the
' print query. Moving the grid focus reloads the article image, and resizing the panel rescales
' it. Printing needs strQueryStampa, so a search must run before Stampa. Importing closes the form
' and leaves the rows marked xx_sel = 'S' in oCallParams.ctlPar1.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing
Imports System.Text.RegularExpressions

Partial Public Class FRMRESTOR
  Inherits FRM__CHIL

  ''' <summary>
  ''' Applies the font name to oControl and to every child control by recursion, keeping one style
  ''' flag. The size rule depends on the control's type. The recursive calls' results are ignored.
  ''' An exception is logged through GestError, and the function then returns False, the Boolean
  ''' default.
  ''' </summary>
  Public Overridable Function ImpostaFont(ByVal oControl As Control, _
                                          ByVal strFontName As String, _
                                          ByVal dFont As Decimal) As Boolean
    Dim nCont As Integer
    Dim X As Single
    Dim oFont As System.Drawing.FontStyle

    Dim strErrore As String

    Try

      oFont = System.Drawing.FontStyle.Regular

      ' Only the first matching flag is kept, in the order bold, italic, strikeout, underline, so
      ' a bold italic font becomes plain bold.
      If oControl.Font.Bold Then
        oFont = System.Drawing.FontStyle.Bold
      ElseIf oControl.Font.Italic Then
        oFont = System.Drawing.FontStyle.Italic
      ElseIf oControl.Font.Strikeout Then
        oFont = System.Drawing.FontStyle.Strikeout
      ElseIf oControl.Font.Underline Then
        oFont = System.Drawing.FontStyle.Underline
      End If

      ' dFont replaces only the default 8.25 size. A control at 8.25 with dFont 10 gets 10, while
      ' a control already at 12 stays at 12.
      If oControl.Font.Size = 8.25 Then
        X = Convert.ToSingle(dFont)
      Else
        X = oControl.Font.Size
      End If

      ' Compares full type names as strings, so only these exact classes match. Subclasses of them
      ' fall through to the final branch.
      If oControl.GetType().ToString() = "SytaVan.NTSComboBox" _
        Or oControl.GetType().ToString() = "SytaVan.NTSTextBoxNum" _
        Or oControl.GetType().ToString() = "SytaVan.NTSTextBoxStr" _
        Or oControl.GetType().ToString() = "SytaVan.NTSTextBoxData" _
        Or oControl.GetType().ToString() = "SytaVan.NTSMemoBox" Then

        oControl.Font = New Font(strFontName, X, oFont)

      ElseIf oControl.GetType().ToString() = "SytaVan.NTSGrid" Then

        ' On the grid the font goes on the view's row and header appearances. This cast requires
        ' MainView to be an NTSGridView.
        CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, X, oFont)
        CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, X, oFont)

      Else
        ' Other controls take the new name and style but keep their own size, so dFont never
        ' applies to them.
        oControl.Font = New Font(strFontName, oControl.Font.Size, oFont)
      End If

      ' Children get the same dFont, so each nested control applies the same 8.25 rule to its own
      ' size.
      For nCont = 0 To oControl.Controls().Count - 1
        ImpostaFont(oControl.Controls(nCont), _
                    strFontName, _
                    dFont)

      Next

      Return True

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  ''' <summary>
  ''' Each of the four arrow buttons moves the focus in grvPrec: left and right by column, up and
  ''' down by row.
  ''' </summary>
  Public Overridable Sub cmdSx_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles cmdSx.Click
    Dim strErrore As String

    Try

      Me.grvPrec.NTSMovePreviousColunn()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub cmdSu_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles cmdSu.Click
    Dim strErrore As String

    Try

      Me.grvPrec.MovePrev()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub cmdGiu_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles cmdGiu.Click
    Dim strErrore As String

    Try

      Me.grvPrec.MoveNext()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub cmdDx_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles cmdDx.Click
    Dim strErrore As String

    Try

      Me.grvPrec.NTSMoveNextColunn()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Rebuilds the filter table, reloads the grid and regenerates the print query, returning True on
  ''' success and False if anything throws.
  ''' </summary>
  Public Overridable Function RiempiGriglie() As Boolean
    Dim strErrore As String

    Try

      ' Commits the value of the control being edited, so that its text is current when read
      ' below.
      ValidaLastControl()

      ' A new table is created on each search. Columns added by name alone are String columns, so
      ' the numeric and combo values below are stored as text.
      dttFiltri = New DataTable
      dttFiltri.Columns.Add("CONTO")
      dttFiltri.Columns.Add("ARTICOLO")
      dttFiltri.Columns.Add("DESCR")
      dttFiltri.Columns.Add("DATA")
      dttFiltri.Columns.Add("OPERATORE")
      dttFiltri.Columns.Add("NEGOZIO")
      dttFiltri.Columns.Add("TIPODOC")
      dttFiltri.Columns.Add("ANNODOC")
      dttFiltri.Columns.Add("SERIEDOC")
      dttFiltri.Columns.Add("NUMDOC")

      dttFiltri.Rows.Add()
      dttFiltri.Rows(0)("CONTO") = lConto
      dttFiltri.Rows(0)("ARTICOLO") = edArticolo.Text
      dttFiltri.Rows(0)("DESCR") = edDescr.Text
      dttFiltri.Rows(0)("DATA") = edData.Text
      dttFiltri.Rows(0)("OPERATORE") = edOperatore.Text
      dttFiltri.Rows(0)("NEGOZIO") = edNegozio.Text
      dttFiltri.Rows(0)("TIPODOC") = cbTipoDoc.SelectedValue
      dttFiltri.Rows(0)("ANNODOC") = edAnnoDoc.TextInt
      dttFiltri.Rows(0)("SERIEDOC") = edSerieDoc.Text
      dttFiltri.Rows(0)("NUMDOC") = edNumDoc.TextInt

      ' The single filter row is the whole query input. dttPrec is then bound to the grid through
      ' dcPrec.
      Me.oCleStor.GetPrecAcquisti(dttFiltri.Rows(0), dttPrec)

      dcPrec.DataSource = Nothing
      dcPrec.DataSource = New BindingSource
      dcPrec.DataSource = dttPrec

      Me.grPrec.DataSource = dcPrec

      CType(Me.grvPrec, GridView).OptionsSelection.EnableAppearanceFocusedRow = True

      ' The print query is built from the same filter row, so a printout matches the last search
      ' and not any later edits to the filters.
      Me.oCleStor.GeneraQueryStampa(dttFiltri.Rows(0), strQueryStampa)

      Return True

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  Public Overridable Sub cmdEsci_Click(sender As System.Object, _
                                       e As System.EventArgs) _
                                       Handles cmdEsci.Click
    Dim strErrore As String

    Try

      Close()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub cmdCerca_Click(sender As System.Object, _
                                        e As System.EventArgs) _
                                        Handles cmdCerca.Click
    Dim strErrore As String

    Try

      RiempiGriglie()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Select returns every row whose xx_sel is 'S', as a DataRow array that is empty when nothing is
  ''' marked. The caller reads it after the form closes.
  ''' </summary>
  Public Overridable Sub cmdImporta_Click(sender As System.Object, _
                                          e As System.EventArgs) _
                                          Handles cmdImporta.Click
    Dim strErrore As String

    Try

      oCallParams.ctlPar1 = dttPrec.Select("xx_sel = 'S'")

      Me.Close()

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Reruns the focused-row handler, which recomputes the image size for the new panel dimensions.
  ''' That handler never reads its event arguments, so passing Nothing is harmless.
  ''' </summary>
  Public Overridable Sub pnImage_Resize(sender As System.Object, _
                                        e As System.EventArgs) _
                                        Handles pnImage.Resize
    Dim strErrore As String

    Try

      grvPrec_NTSFocusedRowChanged(Me, Nothing)

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' A shop code that converts to 0 clears the description and skips the lookup. Any other code is
  ''' checked against TABSTAB, and an unknown code shows an error and resets the field to "0".
  ''' </summary>
  Public Overridable Sub edNegozio_Validated(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) _
                                             Handles edNegozio.Validated
    Dim strErrore As String

    Try

      If CLN__STD.NTSCInt(edNegozio.Text) = 0 Then

        lbDesNegozio.Text = ""
        Exit Sub

      End If

      If Not oMenu.ValCodiceDb(edNegozio.Text, _
                               DittaCorrente, _
                               "TABSTAB", _
                               "N", _
                               lbDesNegozio.Text, _
                               Nothing, _
                               "", _
                               "", _
                               "") Then

        oApp.MsgBoxErr(oApp.Tr(Me, 129706669230921871, "Negozio inesistente"))

        edNegozio.Text = "0"

      End If

    Catch ex As Exception
      strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Shows the focused row's article image scaled to fit pnImage with its aspect ratio kept. The
  ''' panel is hidden when no image loads. With no focused row it returns early, leaving the current
  ''' image and panel state as they are.
  ''' </summary>
  Public Overridable Sub grvPrec_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) _
                                                      Handles grvPrec.NTSFocusedRowChanged
    Dim dttTmp As New DataTable
    Dim strImage As String = ""
    Dim strErrore As String

    Try

      If grvPrec.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

      ' The previous bitmap is detached and disposed before any new load. A Bitmap built from a
      ' file keeps that file locked until it is disposed.
      Dim oOldImage As Image = pbArti.Image
      pbArti.Image = Nothing
      If oOldImage IsNot Nothing Then oOldImage.Dispose()

      If oMenu.ValCodiceDb(CLN__STD.NTSCStr(grvPrec.NTSGetCurrentDataRow()("mm_codart")), _
                           DittaCorrente, _
                           "ARTICO", _
                           "S", _
                           "", _
                           dttTmp, _
                           "", _
                           "", _
                           "") Then
        ' ar_gif2 takes priority. ar_gif1 is used only when ar_gif2 is blank.
        strImage = CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_gif2"))
        If strImage.Trim = "" Then
          strImage = CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_gif1"))
        End If

        If strImage.Trim <> "" Then
          ' The stored name is appended straight to SetImagesDir, so any path separator must come
          ' from one of the two.
          strImage = oCleStor.SetImagesDir & strImage
          If System.IO.File.Exists(strImage) Then
            pbArti.Image = New Bitmap(strImage)
            ' Wide panel, 400x200 with a 100x100 image: the height 400*100/100=400 is capped to
            ' 200, then the width becomes 200*100/100=200, giving 200x200. With a 200x50 image the
            ' height is 100, and the width 800 exceeds 400, so the width becomes 400 and the
            ' height is recomputed as 100.
            If pnImage.Width > pnImage.Height Then
              pbArti.Height = CLN__STD.NTSCInt(pnImage.Width * pbArti.Image.Height / pbArti.Image.Width)
              If pbArti.Height > pnImage.Height Then
                pbArti.Height = pnImage.Height
              End If
              pbArti.Width = CLN__STD.NTSCInt(pnImage.Height * pbArti.Image.Width / pbArti.Image.Height)
              If pbArti.Width > pnImage.Width Then
                pbArti.Width = pnImage.Width
                pbArti.Height = CLN__STD.NTSCInt(pnImage.Width * pbArti.Image.Height / pbArti.Image.Width)
              End If
            Else
              ' Tall or square panel, handled the same way with the axes swapped: fit the width to
              ' the height first, then fit the height and recompute the width if it overflows.
              pbArti.Width = CLN__STD.NTSCInt(pnImage.Height * pbArti.Image.Width / pbArti.Image.Height)
              If pbArti.Width > pnImage.Width Then
                pbArti.Width = pnImage.Width
              End If
              pbArti.Height = CLN__STD.NTSCInt(pnImage.Width * pbArti.Image.Height / pbArti.Image.Width)
              If pbArti.Height > pnImage.Height Then
                pbArti.Height = pnImage.Height
                pbArti.Width = CLN__STD.NTSCInt(pnImage.Height * pbArti.Image.Width / pbArti.Image.Height)
              End If
            End If
          End If

        End If

      End If

      If pbArti.Image IsNot Nothing Then
        pnImage.Visible = True
      Else
        pnImage.Visible = False
      End If

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' The grid view is enabled only while its focused column is xx_sel. Moving focus to any other
  ''' column disables it.
  ''' </summary>
  Public Overridable Sub grvPrec_NTSFocusedColumnChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) _
                                                         Handles grvPrec.NTSFocusedColumnChanged
    Dim strErrore As String

    Try

      If e.FocusedColumn.Name = xx_sel.Name Then

        grvPrec.Enabled = True

      Else

        grvPrec.Enabled = False

      End If

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' A double click marks the current row and imports at once, closing the form. Rows marked
  ''' earlier are returned with it.
  ''' </summary>
  Public Overridable Sub grvPrec_DoubleClick(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) _
                                             Handles grvPrec.DoubleClick
    Dim strErrore As String

    Try

      If Me.grvPrec.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      grvPrec.NTSGetCurrentDataRow()("xx_sel") = "S"
      cmdImporta_Click(Me, Nothing)

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' While the article field has focus, autocompletion always searches ARTICO, whatever table the
  ''' caller asked for. Otherwise the request passes through unchanged.
  ''' </summary>
  Public Overrides Function NTSGetDataAutocompletamento(strTabName As String, _
                                                        strDescr As String, _
                                                        IsCrmUser As Boolean, _
                                                        ByRef dsOut As DataSet) As Boolean
    Dim strErrore As String
    Try

      If edArticolo.ContainsFocus Then
        strTabName = "ARTICO"
      End If

      Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Sub cmdStampa_Click(sender As System.Object, _
                                         e As System.EventArgs) _
                                         Handles cmdStampa.Click
    Dim strErrore As String

    Try

      ' Destination code 1 goes to ReportPEInit. The other print button passes 0.
      Stampa(1)

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub cmdStampaVideo_Click(sender As System.Object, _
                                              e As System.EventArgs) _
                                              Handles cmdStampaVideo.Click
    Dim strErrore As String

    Try

      Stampa(0)

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Prints BSRESTOR.rpt with the last search's query. It stops with a message if no search has run
  ''' yet, and stops silently if ReportPEInit returns Nothing.
  ''' </summary>
  Public Overridable Sub Stampa(ByVal nDestin As Integer)
    Dim oParams As Object
    Dim nRet As Integer
    Dim strClienteDescr As String
    Dim strSql As String
    Dim nI As Integer
    Dim strErrore As String

    Try

      If strQueryStampa = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130389206788477513, "Prima eseguire una ricerca."))
        Exit Sub
      End If

      strSql = strQueryStampa

      oParams = oMenu.ReportPEInit(DittaCorrente, _
                                   Me, _
                                   "BSRESTOR", _
                                   "Reports1", _
                                   ".", _
                                   0, _
                                   nDestin, _
                                   "BSRESTOR.rpt", _
                                   False, _
                                   "Storico acquisti", _
                                   False)
      If oParams Is Nothing Then
        Exit Sub
      End If

      strClienteDescr = ""

      ' A positive lConto is looked up in ANAGRA for the CLIENTE formula. Zero or a negative value
      ' prints the translated "Non definito".
      If lConto > 0 Then
        oMenu.ValCodiceDb(lConto.ToString(), _
                          DittaCorrente, _
                          "ANAGRA", _
                          "N", _
                          strClienteDescr, _
                          Nothing, _
                          "", _
                          "", _
                          "")
      Else
        strClienteDescr = oApp.Tr(Me, 130905210593713414, "Non definito")
      End If

      ' oParams is a two-dimensional array walked from index 1 along its second dimension. Entry 0
      ' gives the report handle and entry 2 the selection formula, which is resolved against
      ' strSql. Each report gets both formulas and is then run.
      For nI = 1 To UBound(oParams, 2)
        nRet = oMenu.PESetFormula(CLN__STD.NTSCInt(oParams(0, nI)), _
                                  "CLIENTE", CLN__STD.CStrSQL(strClienteDescr))

        nRet = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(oParams(0, nI)), _
                                           CrpeResolveFormula(Me, CStr(oParams(2, nI)), strSql))

        nRet = oMenu.ReportPEVai(CLN__STD.NTSCInt(oParams(0, nI)))
      Next nI

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Decodes a document barcode into the type, year, series and number filters, then runs the
  ''' search. A blank barcode does nothing.
  ''' </summary>
  Public Overridable Sub edBarcodeDoc_ValidatedAndChanged(sender As Object, e As System.EventArgs) Handles edBarcodeDoc.ValidatedAndChanged
    Dim strErrore As String
    Dim ma As Match

    Try

      If edBarcodeDoc.Text.Trim = "" Then
        Exit Sub
      End If

      ' The pattern is not anchored. The first match is one character for the type, two digits for
      ' the year, three characters for the series, then as many digits as follow. For example,
      ' "A24XYZ123" gives type A, year 2024, series XYZ and number 123.
      ma = Regex.Match(edBarcodeDoc.Text, "(.)([0-9][0-9])(...)([0-9]+)")

      If ma.Success Then

        cbTipoDoc.SelectedValue = ma.Groups(1).Value
        edAnnoDoc.TextInt = CLN__STD.NTSCInt(ma.Groups(2).Value) + 2000
        edSerieDoc.Text = ma.Groups(3).Value
        edNumDoc.Text = ma.Groups(4).Value
        ' The date filter becomes January 1 of the decoded year.
        edData.TextData = New Date(edAnnoDoc.TextInt, 1, 1)

        ' The field is cleared before searching, so the next scan starts from an empty box.
        edBarcodeDoc.Text = ""

        cmdCerca_Click(Nothing, Nothing)

      Else
        oApp.MsgBoxErr(oApp.Tr(Me, 130905230667757973, "Barcode non valido"))
      End If

    Catch er As Exception
      strErrore = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

End Class
