Imports System.IO
Imports SytaVan.CLN__STD

Partial Public Class FRMRMINVE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Leaves the detail view by showing the list panel again; a failure is reported through
    ''' GestError with the form, the application's error settings and its log file.
    ''' </summary>
    Public Overridable Sub cmdAnnullaInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnullaInfo.Click
        Try
            PannelloVisibile("list")
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as cmdAnnullaInfo_Click: both buttons only switch back to the list panel.
    ''' </summary>
    Public Overridable Sub cmdIndinfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndinfo.Click
        Try
            PannelloVisibile("list")
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows stock quantities for an article in grInfo, placing the detail grid over the
    ''' article-info panel.
    ''' </summary>
    Public Overridable Sub cmdEsistenza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsistenza.Click
        Dim dtEsist As New DataTable
        Dim bsEsist As New BindingSource
        Try
            ' A grid row must be selected even when the lookup ends up using the scanned code
            ' rather than the row.
            If grvInve Is Nothing Then Exit Sub
            If grvInve.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973551409566068, "Selezionare una riga per proseguire."))
                Exit Sub
            End If
            ' pnGrigliaDett takes the exact size and place of pnDettArt, so the two panels swap in
            ' the same area of the form.
            pnGrigliaDett.Size = pnDettArt.Size
            pnGrigliaDett.Location = pnDettArt.Location
            pnGrigliaDett.Visible = True
            pnGrigliaDett.Enabled = True
            lbDettaglioArtico.Visible = False
            pnDettArt.Visible = False
            pnDettArt.Enabled = False
            pnGrigliaDett.BringToFront()
            ' Exactly one of the four tab labels is green, marking which detail is on screen.
            lbInfo.BackColor = Color.Transparent
            lbEsistArt.BackColor = Color.Green
            lbUbicart.BackColor = Color.Transparent
            lbBarcode.BackColor = Color.Transparent
            ' If the info label still shows the selected row's article code, the whole row is
            ' passed and the code argument is empty. Otherwise a different code is on the label,
            ' for example one read by edArtiDett_KeyDown, and the lookup gets no row and only that
            ' code. A False result leaves the grid bound to what it showed before.
            If lbInfoArt.Text = NTSCStr(grvInve.NTSGetCurrentDataRow()("lsa_codart")) Then
                If Not oCleInve.TrovaEsistArt(grvInve.NTSGetCurrentDataRow, dtEsist, "") Then Exit Sub
            Else
                If Not oCleInve.TrovaEsistArt(Nothing, dtEsist, lbInfoArt.Text) Then Exit Sub
            End If
            ' The stock view shows the warehouse and quantity columns and hides location and
            ' barcode.
            xx_ubicaz.Visible = False
            xx_barcode.Visible = False
            xx_maga.Visible = True
            xx_quant.Visible = True
            bsEsist.DataSource = dtEsist
            ' Rows coming from the lookup are marked unchanged before the grid is bound to them.
            dtEsist.AcceptChanges()
            grInfo.DataSource = bsEsist
            If ckBestfit.Checked Then grvInfo.BestFitColumns()
            ' Records the shown detail as stock per article.
            strTipoDett = "A"
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as cmdEsistenza_Click, but stock is split by location and the location column is
    ''' shown as well.
    ''' </summary>
    Public Overridable Sub cmdEsisubic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsisubic.Click
        Dim dtEsist As New DataTable
        Dim bsEsist As New BindingSource
        Try
            If grvInve Is Nothing Then Exit Sub
            If grvInve.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973551350032532, "Selezionare una riga per proseguire."))
                Exit Sub
            End If
            pnGrigliaDett.Size = pnDettArt.Size
            pnGrigliaDett.Location = pnDettArt.Location
            pnGrigliaDett.Visible = True
            pnGrigliaDett.Enabled = True
            pnDettArt.Visible = False
            pnDettArt.Enabled = False
            pnGrigliaDett.BringToFront()
            lbInfo.BackColor = Color.Transparent
            lbEsistArt.BackColor = Color.Transparent
            lbUbicart.BackColor = Color.Green
            lbBarcode.BackColor = Color.Transparent
            ' When the label matches the selected row, lbDettaglioArtico is placed right after
            ' lbInfoArt and lists the row's lot and job. For example, an empty lot and job 7 give
            ' only "Comm: 7" with the default texts. In the other branch this label keeps whatever
            ' state it had.
            If lbInfoArt.Text = NTSCStr(grvInve.NTSGetCurrentDataRow()("lsa_codart")) Then
                lbDettaglioArtico.Visible = True
                lbDettaglioArtico.Left = lbInfoArt.Left + lbInfoArt.Width
                lbDettaglioArtico.Text = ""
                If NTSCStr(grvInve.NTSGetCurrentDataRow()("xx_lottox")) <> "" Then
                    lbDettaglioArtico.Text &= oApp.Tr(Me, 129192510104910364, "Lotto: ") & NTSCStr(grvInve.NTSGetCurrentDataRow()("xx_lottox"))
                End If
                ' A job of 0 is treated as no job and adds nothing.
                If NTSCInt(grvInve.NTSGetCurrentDataRow()("lsa_commeca")) <> 0 Then
                    lbDettaglioArtico.Text &= oApp.Tr(Me, 129192510314441614, "Comm: ") & NTSCInt(grvInve.NTSGetCurrentDataRow()("lsa_commeca"))
                End If
                If Not oCleInve.TrovaEsistUbic(grvInve.NTSGetCurrentDataRow, dtEsist, "") Then Exit Sub
            Else
                If Not oCleInve.TrovaEsistUbic(Nothing, dtEsist, lbInfoArt.Text) Then Exit Sub
            End If
            xx_barcode.Visible = False
            xx_maga.Visible = True
            xx_quant.Visible = True
            xx_ubicaz.Visible = True
            bsEsist.DataSource = dtEsist
            dtEsist.AcceptChanges()
            grInfo.DataSource = bsEsist
            If ckBestfit.Checked Then grvInfo.BestFitColumns()
            ' Records the shown detail as stock by location.
            strTipoDett = "U"
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the barcodes of the article code on the info label; the selected row is only checked,
    ''' not passed.
    ''' </summary>
    Public Overridable Sub cmdBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBarcode.Click
        Dim dtEsist As New DataTable
        Dim bsEsist As New BindingSource
        Try
            If grvInve Is Nothing Then Exit Sub
            If grvInve.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973551239403212, "Selezionare una riga per proseguire."))
                Exit Sub
            End If
            pnGrigliaDett.Size = pnDettArt.Size
            pnGrigliaDett.Location = pnDettArt.Location
            pnGrigliaDett.Visible = True
            pnGrigliaDett.Enabled = True
            lbDettaglioArtico.Visible = False
            pnDettArt.Visible = False
            pnDettArt.Enabled = False
            pnGrigliaDett.BringToFront()
            lbInfo.BackColor = Color.Transparent
            lbEsistArt.BackColor = Color.Transparent
            lbUbicart.BackColor = Color.Transparent
            lbBarcode.BackColor = Color.Green
            ' Only the barcode column stays visible for this lookup.
            If Not oCleInve.TrovaBC(lbInfoArt.Text, dtEsist) Then Exit Sub
            xx_ubicaz.Visible = False
            xx_maga.Visible = False
            xx_quant.Visible = False
            xx_barcode.Visible = True
            bsEsist.DataSource = dtEsist
            dtEsist.AcceptChanges()
            grInfo.DataSource = bsEsist
            If ckBestfit.Checked Then grvInfo.BestFitColumns()
            strTipoDett = "B"
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Prints article labels through a report that reads the TTSTMATS work table, filtered by
    ''' company and by an instance id taken for this print.
    ''' </summary>
    Public Overridable Sub cmdEticArti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEticArti.Click
        Dim iEtic As Integer = 0
        Dim strQuery As String = ""
        Dim dtrArr(0) As DataRow, dtrArr2() As DataRow
        Dim intNumAReport As Integer
        Dim intLoop As Integer

        Try

            ' This check calls into grvInve without the Nothing test used by the detail buttons.
            If grvInve.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973551465505716, "Selezionare una riga per proseguire."))
                Exit Sub
            End If

            ' The instance id is taken and reset before any rows are written, and reset again
            ' after printing.
            Dim nNum As Integer = oMenu.GetTblInstId("TTSTMATS", False)
            oMenu.ResetTblInstId("TTSTMATS", False, nNum)
            If grvInve.RowCount = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835871272489908, "Non ci sono righe da stampare."))
                Exit Sub
            End If

            ' Yes prints only the selected row, wrapped in the one-element array dtrArr. No prints
            ' every row of LISTSAR, since Select with an empty filter returns them all.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128835872733758612, "Stampo solo la riga selezionata (""SI"") o tutto (""NO"")")) = Windows.Forms.DialogResult.Yes Then
                dtrArr2 = dsInve.Tables("LISTSAR").Select("")

                dtrArr(0) = grvInve.NTSGetCurrentDataRow()
            Else
                dtrArr = dsInve.Tables("LISTSAR").Select("")
            End If

            ' Only the "all rows" branch can give an empty array, when LISTSAR has no rows.
            If dtrArr.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835873912836204, "Non c'è nulla da stampare"))
                Exit Sub
            End If

            ' The choice becomes a number for InserisciTTSTMATS: 0 for one label per row, 1 for as
            ' many labels as the quantity.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128835875307229052, "Stampo una etichetta (""SI"") o lo stesso numero della quantità (""NO"")")) = Windows.Forms.DialogResult.Yes Then
                intNumAReport = 0
            Else
                intNumAReport = 1
            End If

            If Not oCleInve.InserisciTTSTMATS(nNum, intNumAReport, dtrArr) Then Exit Sub

            ' The printer flags are switched only for this print and set back after the loop, also
            ' when the report setup or a report call does not complete.
            oMenu.ReportUseLastPrinter = True
            oMenu.ReportSetprinter = False
            Try

            ' Crystal selection formula limited to this company and instance. For example, company
            ' ABC and id 42 give {TTSTMATS.codditt} = 'ABC' AND {TTSTMATS.instid} = 42.
            strQuery = "{TTSTMATS.codditt} = '" & DittaCorrente & "' AND " & _
                       "{TTSTMATS.instid} = " & nNum

            Dim rptinfo As Object
            ' A Nothing result stops here; the Finally block still puts the printer flags back.
            rptinfo = oMenu.ReportPEInit(oApp.Ditta, Me, "Bspkstet", "Reports2", " ", 0, 1, "BSMGETTE.RPT", False, "Etichette Articolo", False)
            If rptinfo Is Nothing Then Exit Sub

            ' rptinfo is a two-dimensional array with one column per report to run. Row 0 holds
            ' the report handle and row 2 a formula that CrpeResolveFormula combines with strQuery
            ' before the report is started.
            For intLoop = LBound(rptinfo, 2) To UBound(rptinfo, 2)
                iEtic = oMenu.PESetSelectionFormula(NTSCInt(rptinfo(0, intLoop)), CrpeResolveFormula(Me, CStr(rptinfo(2, intLoop)), strQuery))
                iEtic = oMenu.ReportPEVai(NTSCInt(rptinfo(0, intLoop)))
            Next

            Finally
            oMenu.ReportSetprinter = True
            oMenu.ReportUseLastPrinter = False
            End Try

            ' Waits two seconds after the reports are started, then resets the instance id taken
            ' at the beginning.
            Threading.Thread.Sleep(2000)
            oMenu.ResetTblInstId("TTSTMATS", False, nNum)

        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Brings back the article-info panel in place of the detail grid and marks the info tab as the
    ''' active detail.
    ''' </summary>
    Public Overridable Sub cmdInfoArticolo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoArticolo.Click
        Try
            pnDettArt.Visible = True
            pnDettArt.Enabled = True
            pnGrigliaDett.Visible = False
            pnGrigliaDett.Enabled = False
            lbDettaglioArtico.Visible = False
            lbInfo.BackColor = Color.Green
            lbEsistArt.BackColor = Color.Transparent
            lbUbicart.BackColor = Color.Transparent
            lbBarcode.BackColor = Color.Transparent
            strTipoDett = "I"
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' On Enter, looks up the typed or scanned code in the warehouse from edMaga. The article code,
    ''' description and stock values go to the labels, and the picture is loaded if one is named.
    ''' </summary>
    Public Overridable Sub edArtiDett_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edArtiDett.KeyDown
        Dim strImg As String = ""

        Try
            If Not e.KeyCode = Keys.Enter Then Exit Sub

            ' A code that is not found clears the entry and plays the error sound; the labels and
            ' picture are left as they were.
            If Not oCleInve.VerificaBarcodeArticolo(edArtiDett.Text, NTSCInt(edMaga.Text), lbInfoArt.Text, lbDesart.Text, lbEsist.Text, lbDispo.Text, lbDispoNetta.Text, strImg) Then
                edArtiDett.Text = ""
                SuonoErrore()
                Exit Sub
            End If

            ' The picture box starts at the full panel size, and the previous bitmap is detached
            ' and disposed so its memory and file handle are released.
            imArtico.Size = pnImgArti.Size
            Dim imgOld As System.Drawing.Image = imArtico.Image
            imArtico.Image = Nothing
            If imgOld IsNot Nothing Then imgOld.Dispose()

            ' The stored image name is relative to the images folder from oCleInve; a missing file
            ' leaves the box empty.
            If Not strImg.Trim = "" Then
                strImg = oCleInve.SetImagesDir & strImg
                If Not File.Exists(strImg) Then imArtico.Image = Nothing : Exit Sub
                imArtico.Image = New Bitmap(strImg)

                ' Fits the picture to the panel while keeping its aspect ratio. For example, a
                ' 400x300 box and a 300x600 image give a height of 800, which is clamped to 300,
                ' and the width becomes 300*300/600 = 150. A tall box fits the width from the
                ' height in the same way.
                If imArtico.Size.Width > imArtico.Size.Height Then
                    imArtico.Height = NTSCInt((imArtico.Width * imArtico.Image.Height) / imArtico.Image.Width)
                    If imArtico.Height > pnImgArti.Height Then
                        imArtico.Height = pnImgArti.Height
                        imArtico.Width = NTSCInt((imArtico.Height * imArtico.Image.Width) / imArtico.Image.Height)
                    End If
                Else
                    imArtico.Width = NTSCInt((imArtico.Height * imArtico.Image.Width) / imArtico.Image.Height)
                    If imArtico.Width > pnImgArti.Width Then
                        imArtico.Width = pnImgArti.Width
                        imArtico.Height = NTSCInt((imArtico.Width * imArtico.Image.Height) / imArtico.Image.Width)
                    End If
                End If
            Else
                imArtico.Image = Nothing
            End If
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the article picture over the whole start area, hiding the information panel; nothing
    ''' happens when no picture is loaded.
    ''' </summary>
    Public Overridable Sub cmdFullScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFullScreen.Click
        Try
            If imArtico.Image Is Nothing Then Exit Sub
            pnImage.Location = pnInizio.Location
            pnImage.Size = pnInizio.Size
            pnInformazioni.Visible = False
            pnInformazioni.Enabled = False
            pnImage.Visible = True
            pnImage.Enabled = True
            imFullScreen.Size = pnImage.Size
            Dim imgOld As System.Drawing.Image = imFullScreen.Image
            ' A copy is shown, so the rotation below and the later dispose of the old full-screen
            ' image never touch the picture in imArtico.
            imFullScreen.Image = New Bitmap(imArtico.Image)
            If imgOld IsNot Nothing Then imgOld.Dispose()

            ' The copy is turned 90 degrees when its orientation differs from the screen area's.
            ' For example, a 1000x600 area and a 300x500 image become 500x300.
            If imFullScreen.Width > imFullScreen.Height Then
                If imFullScreen.Image.Width < imFullScreen.Image.Height Then imFullScreen.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Else
                If imFullScreen.Image.Width > imFullScreen.Image.Height Then imFullScreen.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            End If

            ' Same aspect-ratio fit as in edArtiDett_KeyDown, done against pnImage. In the example
            ' above, the height is 1000*300/500 = 600, which fits a 600-high panel.
            If imFullScreen.Size.Width > imFullScreen.Size.Height Then
                imFullScreen.Height = NTSCInt((imFullScreen.Size.Width * imFullScreen.Image.Height) / imFullScreen.Image.Width)
                If imFullScreen.Height > pnImage.Height Then
                    imFullScreen.Height = pnImage.Height
                    imFullScreen.Width = NTSCInt((imFullScreen.Height * imFullScreen.Image.Width) / imFullScreen.Image.Height)
                End If
            Else
                imFullScreen.Width = NTSCInt((imFullScreen.Size.Height * imFullScreen.Image.Width) / imFullScreen.Image.Height)
                If imFullScreen.Width > pnImage.Width Then
                    imFullScreen.Width = pnImage.Width
                    imFullScreen.Height = NTSCInt((imFullScreen.Width * imFullScreen.Image.Height) / imFullScreen.Image.Width)
                End If
            End If
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the full-screen picture closes it and brings back the information panel.
    ''' </summary>
    Public Overridable Sub imFullScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imFullScreen.Click
        Try
            pnInformazioni.Visible = True
            pnInformazioni.Enabled = True
            pnImage.Enabled = False
            pnImage.Visible = False
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " Sub cancella e sospendi "

    ''' <summary>
    ''' After a confirmation that defaults to No, deletes the list through oCleInve. The form
    ''' returns to the initial panel only when the delete succeeds.
    ''' </summary>
    Public Overridable Sub cmdCancella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128877318804903768, "ATTENZIONE!" & vbCrLf & "Sei davvero sicuro di voler cancellare la lista?")) = Windows.Forms.DialogResult.No Then Exit Sub
            If Not oCleInve.Cancella() Then Exit Sub
            PannelloVisibile("iniz")
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Suspends the list after confirmation; as with delete, a False result leaves the form as it
    ''' is.
    ''' </summary>
    Public Overridable Sub cmdSospendi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSospendi.Click
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128877341252716268, "Sei sicuro di voler sospendere la lista?")) = Windows.Forms.DialogResult.No Then Exit Sub
            If Not oCleInve.Sospendi() Then Exit Sub
            PannelloVisibile("iniz")
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Completes the document, optionally exporting it to a file, and returns to the initial panel;
    ''' an empty list makes the button do nothing.
    ''' </summary>
    Public Overridable Sub cmdCompleta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompleta.Click
        Dim strNomeFile As String = ""
        Dim nNumThread As Integer = 0

        Try
            If dsInve.Tables("LISTSAR").Rows.Count = 0 Then Exit Sub

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128877341300372518, "ATTENZIONE!" & vbCrLf & "Sei sicuro di voler completare questo documento?" & vbCrLf & "Non potrà più essere modificato tramite questo programma!")) = Windows.Forms.DialogResult.No Then Exit Sub

            ' The file name is only needed when export is checked. With mode S the user's name is
            ' proposed, with P the user's name plus a number from TrovaNuma (USER and 15 give
            ' USER_15), and with B an empty name. In all three modes the user can edit the name.
            ' Any other mode uses the user's name without asking.
            If ckGenera.Checked Then
                If strChiediNomeFile = "S" Or strChiediNomeFile = "B" Or strChiediNomeFile = "P" Then
                    If strChiediNomeFile = "S" Then strNomeFile = oApp.User.Nome
                    If strChiediNomeFile = "P" Then
                        If Not oCleInve.TrovaNuma(nNumThread) Then Exit Sub
                        strNomeFile = oApp.User.Nome & "_" & nNumThread
                    End If
                    strNomeFile = oApp.InputBoxNew("Inserire il nome dei file in cui esportare i dati", strNomeFile)
                Else
                    strNomeFile = oApp.User.Nome
                End If
                ' A blank name cancels the whole completion, so nothing is completed.
                If strNomeFile.Trim = "" Then oApp.MsgBoxErr(oApp.Tr(Me, 128879032553321250, "Operazione annullata")) : Exit Sub
            End If

            ' When export is unchecked, the name stays empty.
            If Not oCleInve.Completa(ckGenera.Checked, bBarcode, strNomeFile) Then Exit Sub
            If ckGenera.Checked Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128879036212227500, "File '|" & strNomeFile & "|' generato correttamente"))

                ' The list is deleted only when a file was exported and bCancellaLIsta is set.
                If bCancellaLIsta Then
                    oCleInve.Cancella()
                End If

            End If
            PannelloVisibile("iniz")
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

End Class
