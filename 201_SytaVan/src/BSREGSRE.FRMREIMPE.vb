' Lets the user choose what to bring into the current document: headers, rows, down-payments or
' orders, each with its own radio button and grid. Load decides which options are enabled from
' oCleGsre (strTipo, the first dttEt row, bModOR) and oCallParams, and restores the last choice
' saved under BSREGSRE/RECENT; FormClosing saves it back with the same encoding. Checking a radio
' button reloads the matching grid through CaricaGriglia and enables or disables the barcode and
' file-import controls. OK copies the chosen table into dttZoom and strTipo and sets bOk before
' closing. Barcode entry and file import pass their work to oCleGsre.
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__BASE
Imports SytaVan.CLE__APP


Partial Public Class FRMREIMPE
	Inherits FRM__CHIL


	''' <summary>
	''' The rules run in a fixed order and later ones override earlier ones: first the saved or
	''' type-driven choice, then the generic-customer and bModOR limits, then the strTipo "C" limit,
	''' and finally bPar1, which forces down-payments. Setting Checked here raises
	''' optButton_CheckedChanged, so grids load during Load itself.
	''' </summary>
	Public Overridable Sub FRMRETEST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try

			' The panel stays hidden while controls are built and fonts and window size are
			' applied, and is shown again only after that.
			pnAll.Visible = False


			Me.bTouchModeManual = True

            Me.InitControls()

            Me.ImpostaMascheraRetail()
            Me.ModificaMaschera()

            Me.cmdDaFile.Visible = oCleGsre.bAcquisisciDaFile


            pnAll.Visible = True

            If oCleGsre.strTipo = "O" Then
                ' oCleGsre must hold at least one dttEt row, or Rows(0)
                ' throws.
                Dim sRecore As String = NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork"))
                ' Type "Q" shows the error and closes the form, but the rest of Load still runs
                ' after Close returns, because nothing exits here.
                If sRecore = "Q" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129749996061966581, "Non è possibile evadere degli impegni\documenti in modifica di un preventivo"))
                    Me.Close()
                ElseIf sRecore = "R" Then
                    ' Type "R" leaves only headers and orders selectable, and headers are forced
                    ' as the choice.
                    Me.opRighe.Enabled = False
                    Me.opAcconti.Enabled = False
                    Me.opTestate.Checked = True
                End If
            Else
                ' Imposta il radio button dell'ultima selezione
                Select Case NTSCInt(Me.oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "TestateImpegni", "-1", ".", "-1"))
                    ' Stored values map -1 to headers, 0 to rows, 1 to down-payments and 2 to
                    ' orders, matching what FormClosing writes; any other value checks no button
                    ' here.
                    Case -1
                        Me.opTestate.Checked = True
                        Me.grvTesta.Focus()
                    Case 0
                        Me.opRighe.Checked = True
                        Me.grvRighe.Focus()
                    Case 1
                        Me.opAcconti.Checked = True
                        Me.grvAcc.Focus()
                    Case 2
                        Me.opComande.Checked = True
                        Me.grvComm.Focus()
                End Select

            End If

            If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto")) = oCleGsre.lClienteGenerico Then 'Cliente sconosciuto 
                '...allora disabilito le opzioni di generazione 
                Me.opTestate.Enabled = False
                ' With the generic customer only orders remain selectable, and the orders grid
                ' gets focus.
                Me.opRighe.Enabled = False
                Me.opAcconti.Enabled = False
                Me.opComande.Checked = True
                Me.grvComm.Focus()
            ElseIf Not oCleGsre.bModOR Then
                ' Without bModOR, headers and rows are disabled, and down-payments become the
                ' choice unless orders were already checked.
                Me.opTestate.Enabled = False
                Me.opRighe.Enabled = False
                If Not Me.opComande.Checked Then
                    Me.opAcconti.Checked = True
                End If
            End If

            ' Orders are offered only when strTipo is "C"; if orders had been picked by an earlier
            ' rule, the choice falls back to headers.
            If Not oCleGsre.strTipo = "C" Then
                Me.opComande.Enabled = False
                If Me.opComande.Checked Then
                    Me.opTestate.Checked = True
                End If
            End If

            ' Every button is recoloured, because the CheckedChanged handler recolours only its
            ' sender and some buttons may have been switched off without raising it.
            Me.CambiaColoreRadio(Me.opTestate)
            Me.CambiaColoreRadio(Me.opRighe)
            Me.CambiaColoreRadio(Me.opAcconti)
            Me.CambiaColoreRadio(Me.opComande)


            GctlSetRoules()
            ' Applied last, so it overrides the saved choice and every rule above.
            If oCallParams.bPar1 Then
                Me.opAcconti.Checked = True
                Me.grvAcc.Focus()
            End If


		Catch Ex As Exception
			GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

    Public Overridable Sub FRMREIMPE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' IIf returns Object, hence ToString; when none of the first three buttons is checked,
            ' "2" (orders) is stored.
            Me.oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "TestateImpegni", IIf(Me.opTestate.Checked, "-1", IIf(Me.opRighe.Checked, "0", IIf(Me.opAcconti.Checked, "1", "2"))).ToString, ".", "NS.", "NS.", "NNN")
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


	''' <summary>
	''' Skips everything when IsBis returns True. Otherwise NascondiBarraTitolo (default "0")
	''' removes the border and maximises the form, and SempreTuttoSchermo (default "-1", which CBool
	''' reads as True) maximises it.
	''' </summary>
	Public Overridable Sub ImpostaMascheraRetail()
		Try
			' Retail
			Dim bModRetail As Boolean = IsBis()
			If bModRetail Then Exit Sub
			If CBool(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0")) Then
				Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
				Me.WindowState = FormWindowState.Maximized
			End If
			If CBool(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1")) Then
				Me.WindowState = FormWindowState.Maximized
			End If

		Catch Ex As Exception
			GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Function ModificaMaschera() As Boolean
		Try
			Dim dDimFont As Decimal = NTSCDec(Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
			Dim strFont As String = Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
			' Fonts are rewritten only when the size or the family differs from 8.25 Tahoma, so
			' with default settings the designer fonts stay untouched.
			If dDimFont <> 8.25 Or strFont <> "Tahoma" Then
				ImpostaFont(Me, strFont, dDimFont)
			End If
			Return True

		Catch Ex As Exception
			GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Function

	''' <summary>
	''' Walks the control tree recursively and keeps one style per control: the first of bold,
	''' italic, strikeout and underline that is set, so a bold italic font becomes plain bold.
	''' </summary>
	Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim fStile As FontStyle = FontStyle.Regular
		Try
			fStile = FontStyle.Regular
			If oControl.Font.Bold Then
				fStile = FontStyle.Bold
			ElseIf oControl.Font.Italic Then
				fStile = FontStyle.Italic
			ElseIf oControl.Font.Strikeout Then
				fStile = FontStyle.Strikeout
			ElseIf oControl.Font.Underline Then
				fStile = FontStyle.Underline
			End If

            Dim sng As Single

            ' Only controls still at 8.25 take the new size; for example with dFont 10, an 8.25
            ' textbox becomes 10 while a 12 textbox stays 12.
            If oControl.Font.Size = 8.25 Then
                sng = CSng(dFont)
            Else
                sng = oControl.Font.Size
            End If

            ' The match is on the exact full type name, so a subclass with another name falls into
            ' the last branch and keeps its own size.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" _
            Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, sng, fStile)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                ' Grids take the new font on the rows and headers of their main view, cast to
                ' GridView, and not on the control itself.
                CType(CType(oControl, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView).Appearance.Row.Font = New Font(strFontName, sng, fStile)
                CType(CType(oControl, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView).Appearance.HeaderPanel.Font = New Font(strFontName, sng, fStile)
            Else
                ' Any other control changes only family and style and keeps its current size.
                oControl.Font = New Font(strFontName, oControl.Font.Size, fStile)
            End If


			Dim iInd As Integer

			' Children receive the original dFont, not the size just chosen for their parent.
			For iInd = 0 To oControl.Controls.Count - 1
				Me.ImpostaFont(oControl.Controls(iInd), strFontName, dFont)
			Next iInd

			Return True

		Catch Ex As Exception
			GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Function

	Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
		Try
			Me.Close()
		Catch Ex As Exception
			GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub


	Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		Try

            ' Commits the value still being edited, so a selection typed into a grid just before
            ' OK is counted.
            Me.ValidaLastControl()

            If Me.opTestate.Checked Then
                Me.dttZoom = Me.dttTesta
                Me.strTipo = "T"
            ElseIf Me.opRighe.Checked Then
                Me.dttZoom = Me.dttRighe
                Me.strTipo = "R"
            ElseIf Me.opAcconti.Checked Then
                ' With no focused down-payment row the form stays open and bOk stays False.
                If Me.grvAcc.NTSGetCurrentDataRow Is Nothing Then
                    Exit Sub
                End If
                Me.grvAcc.NTSGetCurrentDataRow()("xxa_seleziona") = "S"
                Me.dttZoom = Me.dttAcconti
                Me.strTipo = "A"
            Else 'comande
                Dim dRows() As DataRow
                ' The filter string is built by concatenating the generic customer code, so orders
                ' for that customer are left out of the same-customer check.
                dRows = Me.dttComande.Select("xxt_sel = 'S' AND tc_conto <> " & oCleGsre.lClienteGenerico)  'seleziono le righe del dataltable che sono state selezionate dall'utente 
                'faccio il ciclo per vedere se ci sono righe selezionate che hanno conti diversi...
                Dim i As Integer
                ' Compares each selected order with the previous one; for example accounts 5, 5, 7
                ' fail at i = 2. With zero or one selected row the loop does not run and the check
                ' passes.
                For i = 1 To dRows.Length - 1
                    If NTSCInt(dRows(i)("tc_conto")) <> NTSCInt(dRows(i - 1)("tc_conto")) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130794482920674045, "Sono state selezionate comande intestate a clienti diversi."))
                        Exit Sub 'esco senza fare il dataview per il frmzoomview che visualirazza solo le righe...
                    End If
                Next
                Me.dttZoom = Me.dttComande
                Me.strTipo = "C"
            End If

			' Marks pending edits, such as the selection flag set above, as accepted before the
			' table is handed over through dttZoom.
			Me.dttZoom.AcceptChanges()
            ' bOk is set only on this path; every early exit above leaves it unchanged.
            Me.bOk = True
            Me.Close()

        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    Public Overridable Sub cmdDaFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDaFile.Click
        Try
            Dim strImportazione() As String
            Dim strPath As String = ""
            Dim strNomeFile As String = ""
            ' The import setting is one string whose fields are separated by "|".
            Dim strCatena As String = Me.oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "Terminale", ".", "Import01", "", " ", "")

            strImportazione = strCatena.Split(New [Char]() {"|"c})

            ' With at most one field the setting is treated as missing and a built-in default
            ' string is used instead.
            If strImportazione.Length <= 1 Then
                strCatena = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG"
                strImportazione = strCatena.Split(New [Char]() {"|"c})
            End If

            ' Field 3 holds the file path, split here into folder and file name.
            oCleGsre.SeparatePathAndFileName(strImportazione(3), strPath, strNomeFile)

            ' A file name beginning with "?" asks the user for the file; the dialog opens in the
            ' folder and is prefilled with the name after the "?". Cancelling aborts the whole
            ' import.
            If Strings.Left(strNomeFile, 1) = "?" Then
                Dim objOFD As NTSOpenFileDialog = New NTSOpenFileDialog
                With objOFD
                    .Multiselect = False
                    .ShowHelp = False
                    .Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
                    .DefaultExt = "TXT"
                    .Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                    .InitialDirectory = strPath

                    .FileName = Mid(strNomeFile, 2)
                    If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        .Dispose()
                        Exit Sub
                    End If

                    If .FileName <> "" Then strImportazione(3) = .FileName

                    .Dispose()
                End With
                objOFD = Nothing
            End If

            oCleGsre.ImportaRighe(strImportazione, "EVADI_DA_FILE")

            ' The log opens in Notepad when field 9 is true or when the import wrote any log
            ' entries.
            If CBool(strImportazione(9)) Or oCleGsre.nCountLog <> 0 Then
                NTSProcessStart("notepad", oCleGsre.LogFileName)
            End If


        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Switches to add mode: the rows grid is locked, a blue label shows the mode, and operation
    ''' code 1 is stored in oCleGsre for the barcodes that follow.
    ''' </summary>
    Public Overridable Sub cmdAcquisisci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAcquisisci.Click
        Try
            Me.grvRighe.Enabled = False
            Me.lbTipo.Visible = True
            Me.lbTipo.ForeColor = Color.Blue
            Me.lbTipo.Text = oApp.Tr(Me, 128710681492806156, "Modalità: ACQUISISCI")
            Me.edBarcode.Visible = True
            oCleGsre.nHlbcTipoOperaz = 1
            Me.edBarcode.Focus()


        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Same as add mode but in red, with operation code 2 for removing rows by barcode.
    ''' </summary>
    Public Overridable Sub cmdCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
        Try
            Me.grvRighe.Enabled = False
            Me.lbTipo.Visible = True
            Me.lbTipo.ForeColor = Color.Red
            Me.lbTipo.Text = oApp.Tr(Me, 128710681322493656, "Modalità: CANCELLA")
            Me.edBarcode.Visible = True
            oCleGsre.nHlbcTipoOperaz = 2
            Me.edBarcode.Focus()

        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Each grid whose table exists gets its own selection column set to "S": xx_seleziona for
    ''' rows, xx_sel for headers, xxt_sel for orders. The down-payments grid is not touched.
    ''' </summary>
    Public Overridable Sub cmdSelTutti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelTutti.Click
        Dim i As Integer = 0
        Try
            If Not Me.dttRighe Is Nothing Then
                For i = 0 To Me.grvRighe.RowCount - 1
                    Me.grvRighe.SetRowCellValue(i, "xx_seleziona", "S")
                Next
            End If

            If Not Me.dttTesta Is Nothing Then
                For i = 0 To Me.grvTesta.RowCount - 1
                    Me.grvTesta.SetRowCellValue(i, "xx_sel", "S")
                Next
            End If
            If Not Me.dttComande Is Nothing Then
                For i = 0 To Me.grvComm.RowCount - 1
                    Me.grvComm.SetRowCellValue(i, "xxt_sel", "S")
                Next
            End If

        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of the select-all handler, writing "N" into the same three columns.
    ''' </summary>
    Public Overridable Sub cmdDeselTutti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeselTutti.Click
        Dim i As Integer = 0
        Try
            If Not Me.dttRighe Is Nothing Then
                For i = 0 To Me.grvRighe.RowCount - 1
                    Me.grvRighe.SetRowCellValue(i, "xx_seleziona", "N")
                Next
            End If

            If Not Me.dttTesta Is Nothing Then
                For i = 0 To Me.grvTesta.RowCount - 1
                    Me.grvTesta.SetRowCellValue(i, "xx_sel", "N")
                Next
            End If

            If Not Me.dttComande Is Nothing Then
                For i = 0 To Me.grvComm.RowCount - 1
                    Me.grvComm.SetRowCellValue(i, "xxt_sel", "N")
                Next
            End If

        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four buttons and acts on whichever is checked now, not on the sender.
    ''' Only rows allow add, remove, barcode and file import; orders allow the barcode only.
    ''' </summary>
    Public Overridable Sub optButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opTestate.CheckedChanged, opRighe.CheckedChanged, opAcconti.CheckedChanged, opComande.CheckedChanged
        Try


            If Me.opTestate.Checked Then
                Me.CaricaGriglia("T")
                Me.grvTesta_NTSFocusedRowChanged(Me, Nothing)
                Me.cmdAcquisisci.Enabled = False
                Me.cmdCancella.Enabled = False
                Me.edBarcode.Enabled = False
                Me.cmdDaFile.Enabled = False
            ElseIf Me.opRighe.Checked Then
                Me.CaricaGriglia("R")
                Me.grvRighe_NTSFocusedRowChanged(Me, Nothing)
                Me.cmdAcquisisci.Enabled = True
                Me.cmdCancella.Enabled = True
                Me.edBarcode.Enabled = True
                Me.cmdDaFile.Enabled = True
            ElseIf Me.opAcconti.Checked Then 'acconti
                Me.CaricaGriglia("A")
                Me.grvAcc_NTSFocusedColumnChanged(Me, Nothing)
                Me.cmdAcquisisci.Enabled = False
                Me.cmdCancella.Enabled = False
                Me.edBarcode.Enabled = False
                Me.cmdDaFile.Enabled = False
            Else 'comande
                Me.CaricaGriglia("C")
                Me.grvAcc_NTSFocusedColumnChanged(Me, Nothing)
                Me.cmdAcquisisci.Enabled = False
                Me.cmdCancella.Enabled = False
                Me.edBarcode.Enabled = True
                Me.cmdDaFile.Enabled = False
            End If

            ' Only the sender is recoloured; Load recolours all four itself.
            Me.CambiaColoreRadio(sender)

        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Only headers and rows are recoloured on leaving; the other two buttons have no Leave handler
    ''' here.
    ''' </summary>
    Public Overridable Sub NTSRadioButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles opTestate.Leave, opRighe.Leave
        Try
            Me.CambiaColoreRadio(sender)
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub CambiaColoreRadio(ByVal opRadio As NTSRadioButton)
        Try
            If opRadio.Checked Then
                opRadio.BackColor = Color.PaleGreen
                opRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
            Else
                opRadio.BackColor = Color.LemonChiffon
                opRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Non-blank input goes to the order check when orders are selected and to the row check
    ''' otherwise; the box then keeps focus for the next scan.
    ''' </summary>
    Public Overridable Sub edBarcode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edBarcode.Validated
        Try
            If Me.edBarcode.Text.Trim <> "" Then
                If Me.opComande.Checked Then
                    Me.VerificaBarcodeComanda()
                Else
                    Me.VerificaBarcode()
                End If
                Me.edBarcode.Focus()
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' In Finally, so the box is cleared after blank input, after a successful check and
            ' after an error alike.
            Me.edBarcode.Text = ""
        End Try
        
    End Sub


    ''' <summary>
    ''' Accepting changes before each row update keeps header edits from staying pending in
    ''' dttTesta.
    ''' </summary>
    Public Overridable Sub grvTesta_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvTesta.NTSBeforeRowUpdate
        Try
            Me.dttTesta.AcceptChanges()
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvTesta_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvTesta.NTSFocusedRowChanged
        Dim dttNew As New DataTable
        Dim nRigaTesta As Integer = 0
        Try
            If grvTesta.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' A header row with a non-zero xx_numcom disables the whole header grid, not just that
            ' row, and any other row enables it again.
            If NTSCInt(grvTesta.NTSGetCurrentDataRow("xx_numcom")) <> 0 Then
                grvTesta.Enabled = False
            Else
                grvTesta.Enabled = True
            End If
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


End Class
