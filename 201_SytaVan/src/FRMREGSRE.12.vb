' Partial form code for a touch-oriented entry screen. It relabels configured buttons on three
' panels and adjusts the layout when an on-screen keyboard panel exists. Keypad clicks become
' simulated keystrokes sent to whichever control has focus. Command buttons for opening,
' suspending, restoring, deleting, looking up and header totals are routed to the shared entity
' oCleGsre or to dialogs. What the keypad and the zoom button affect depends on the editor or grid
' column focused at click time. Handlers catch exceptions and pass them to GestError with the
' form, so a failing click is reported instead of propagated.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__EVNT
Imports SytaVan.CLE__TOOL
Imports SytaVan.CLE__LOG
Imports SytaVan.CLE__MODU
Imports SytaVan.CLE__TADO
Imports SytaVan.CLE_STAT
Imports SytaVan.CLE__FORN
Imports SytaVan.CLE__PERM
Imports SytaVan.CLE__REPO
Imports SytaVan.CLE__RECORE
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLE__PATB
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

	''' <summary>
	''' Target panels for configured buttons: the rb_pannello codes "A", "B" and "C" map to pnFunc,
	''' pnBar1 and pnBar2.
	''' </summary>
	Public WithEvents pnBar2 As NTSPanel
	Public WithEvents pnBar1 As NTSPanel
	Public WithEvents pnFunc As NTSPanel

	''' <summary>
	''' Takes the rows of oCleGsre.dttConfPulsanti whose rb_funzione equals strTipo. For each row it
	''' finds the buttons in the panel named by rb_pannello whose Tag matches rb_bottone and sets
	''' their caption to rb_testo. The only changes made are Text, ImageText for panel "A", and a
	''' Refresh. It returns True when the table is Nothing, when no row matches, or after
	''' relabelling. After an exception reported by GestError it returns the default False.
	''' </summary>
	Function DisattivaOmaggiResiDifettiConfigurabili(ByVal strTipo As String) As Boolean
		Dim i As Integer
		Dim oRowConfPuls As DataRow
		Dim dttConfPulsanti() As DataRow
		Dim strPannello As String
		Dim oPnPulsanti As NTSPanel
		Dim oEnum As System.Collections.IEnumerator
		Dim oCntButton As NTSButton
		Try


			If oCleGsre.dttConfPulsanti Is Nothing Then
				DisattivaOmaggiResiDifettiConfigurabili = True
				Exit Function
			End If
			' Select returns an array that may be empty, in which case no button changes and the
			' result is still True.
			dttConfPulsanti = oCleGsre.dttConfPulsanti.Select("rb_funzione = " & CStrSQL(strTipo))
			If dttConfPulsanti.Length > 0 Then

				For Each oRowConfPuls In dttConfPulsanti
					strPannello = NTSCStr(oRowConfPuls.Item("rb_pannello"))
					Select Case strPannello
						Case "A"
							oPnPulsanti = pnFunc
						Case "B"
							oPnPulsanti = pnBar1
						Case "C"
							oPnPulsanti = pnBar2
						' Rows naming any other panel code are skipped entirely.
						Case Else
							Continue For
					End Select

					' Every child control of the panel is visited, so several buttons sharing one
					' Tag would all be relabelled by the same row.
					oEnum = oPnPulsanti.Controls.GetEnumerator
					Do While oEnum.MoveNext
						oCntButton = CType(oEnum.Current, NTSButton)
						If NTSCStr(oRowConfPuls.Item("rb_bottone")) <> NTSCStr(oCntButton.Tag) Then Continue Do

						oCntButton.Text = NTSCStr(oRowConfPuls.Item("rb_testo"))
						' Only buttons whose parent panel is tagged "A" also get the image
						' caption.
						If NTSCStr(oCntButton.Parent.Tag) = "A" Then oCntButton.ImageText = NTSCStr(oRowConfPuls.Item("rb_testo"))
						oCntButton.Refresh()
					Loop

				Next

			End If

			DisattivaOmaggiResiDifettiConfigurabili = True
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Runs only when a control named pnKeyb exists. It collapses that panel to zero height, grows
	''' pnTouch by 48 pixels, sets the window to Normal and subscribes pcBack_VisibleChanged to
	''' pcBack. A second call would add the handler again and grow pnTouch by another 48, so it is
	''' meant to run once.
	''' </summary>
	Sub GestioneTastieraTouch()
		Try
			Dim pnKeyb As NTSPanel
			pnKeyb = CType(NTSFindControlByName(Me, "pnKeyb"), NTSPanel)
			If Not pnKeyb Is Nothing Then
				Dim pnTouch As NTSPanel = CType(NTSFindControlByName(Me, "pnTouch"), NTSPanel)
				pnTouch.Height = pnTouch.Height + 48
				pnKeyb.Height = 0
				Me.WindowState = System.Windows.Forms.FormWindowState.Normal
				Dim oPcBack As PictureBox = CType(NTSFindControlByName(Me, "pcBack"), PictureBox)
				AddHandler oPcBack.VisibleChanged, AddressOf pcBack_VisibleChanged
			End If
		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' The digit buttons do not write to a field directly: each sends its character as a keystroke,
	''' so the digit lands in whatever editor or grid cell currently holds focus.
	''' </summary>
	Sub cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd1.Click
		Try
			SendKey("1")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd2.Click
		Try
			SendKey("2")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd3.Click
		Try
			SendKey("3")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd4.Click
		Try
			SendKey("4")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd5.Click
		Try
			SendKey("5")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd6.Click
		Try
			SendKey("6")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd7.Click
		Try
			SendKey("7")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd8.Click
		Try
			SendKey("8")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd9.Click
		Try
			SendKey("9")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' The decimal key sends a comma, not a period.
	''' </summary>
	Sub cmdPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPunto.Click
		Try
			SendKey(",")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmd0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd0.Click
		Try
			SendKey("0")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Two separate zero keystrokes, so typing 5 and then 00 gives 500.
	''' </summary>
	Sub cmd00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd00.Click
		Try
			SendKey("0")
			SendKey("0")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Deletes the last character in the focused editor.
	''' </summary>
	Sub cmdC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdC.Click
		Try
			SendKey("{BACKSPACE}")
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Moves focus to the quantity editor so that the following keypad keys fill the quantity.
	''' </summary>
	Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
		Try
			edQuant.Focus()
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Toggles between the discount and rebate editors. From any other control it goes to edSconto,
	''' a second press moves to edAbbuono, and a third returns to edSconto.
	''' </summary>
	Sub cmdScn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScn.Click
		Try
			If edSconto.Focused Then
				edAbbuono.Focus()
			Else
				edSconto.Focus()
			End If
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		Try
			' ENTER is sent before saving so the focused editor commits its pending value first.
			' RecordSalva then gets the dcCorpo position and the current grid row, and focus goes
			' back to the article code for the next line.
			SendKey("{ENTER}")
			oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow)
			edCodart.Focus()
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Returns True once NTSSendKeys.SendWait completes. After an exception it reports the error
	''' and returns the default False.
	''' </summary>
	Function SendKey(ByVal strKey As String) As Boolean
		Try
			NTSSendKeys.SendWait(0, strKey)
			Return (True)
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Shows FRMREAPRI modally on the same oCleGsre entity. A positive lNum with a non-empty
	''' strTipoRk loads that document through ApriDocu. Any other result shows lbN and hides the
	''' series, year and type labels. The Finally block disposes the dialog and restores the cursor
	''' on every path.
	''' </summary>
	Sub cmdApri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApri.Click
		Dim oformApri As FRMREAPRI = Nothing
		oformApri = CType(NTSNewFormModal("FRMREAPRI"), FRMREAPRI)
		Try
			' Exit Sub inside the Try still runs the Finally block, so the dialog is disposed even
			' when Init fails.
			If Not oformApri.Init(oMenu, Nothing, "", Nothing) Then Exit Sub
			oformApri.InitEntity(oCleGsre)
			oformApri.ShowDialog()
			If oformApri.lNum > 0 Then
				' The wait cursor set here is reset in Finally, including when ApriDocu throws.
				Me.Cursor = Cursors.WaitCursor
				If Not oformApri.strTipoRk = "" Then
					ApriDocu(oformApri.strTipoRk, oformApri.lAnno, oformApri.strSerie, oformApri.lNum)
				End If
			Else
				lbN.Visible = True
				lbEt_serie.Visible = False
				lbEt_anno.Visible = False
				lbXx_tipork.Visible = False
			End If
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		Finally
			If Not oformApri Is Nothing Then
				oformApri.Dispose()
			End If
			oformApri = Nothing
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Sub cmdSospendi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSospendi.Click
		Try
			Salva(False)
		Catch ex As Exception
			Dim strRet As String = GestError(ex, Me)
		End Try
	End Sub

	Sub cmdRipristina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRipristina.Click
		Try
			' The confirmation defaults to No; only Yes starts a new document.
			If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129409455680325810, "Ripristinare il documento?")) = Windows.Forms.DialogResult.Yes Then
				NuovaComanda()
			End If
		Catch ex As Exception
			Dim strRet = GestError(ex, Me)
		End Try
	End Sub

	Sub cmdCancella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
		Try
			If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129409460456320180, "Cancellare il documento?")) = Windows.Forms.DialogResult.Yes Then
				' A new document starts only if CancellaComanda returns True, so a failed delete
				' leaves the current document on screen.
				If oCleGsre.CancellaComanda Then NuovaComanda()
			End If
		Catch ex As Exception
			Dim strRet = GestError(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Chooses a lookup by focus. The city or postal code editors open the municipality list. The
	''' destination code opens destinations for the account. Grid columns for phase, lot, serial
	''' number, article and the two price columns each open their own lookup. edPrezzo opens a price
	''' list, and anything else falls back to the standard zoom.
	''' </summary>
	Sub cmdZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoom.Click
		Dim oPat As New CLE__PATB
		Dim dttTemp As System.Data.DataTable
		Dim dttTemp1 As System.Data.DataTable
		Dim dttTemp2 As System.Data.DataTable
		Dim strMsg As String
		Dim strTemp As String
		Dim mskDati As DevExpress.XtraEditors.TextEdit

		dttTemp = New System.Data.DataTable
		Try
            If edEt_ancitta.ContainsFocus = True Or edEt_ancap.ContainsFocus = True Then
                NTSZOOM.ZoomStrIn("ZOOMCOMUNI", DittaCorrente, oPat)
                ' ValCodiceDb fills dttTemp with the chosen municipality; with no rows the address
                ' fields keep their values.
                oMenu.ValCodiceDb(NTSZOOM.strIn, DittaCorrente, "COMUNI", "S", "", dttTemp, "", "", "")
                If dttTemp.Rows.Count > 0 Then
                    edEt_ancap.NTSTextDB = NTSCStr(dttTemp.Rows(0).Item("co_cap"))
                    ' Names longer than 50 characters are cut, so a 60-character name keeps its
                    ' first 50.
                    If NTSCStr(dttTemp.Rows(0).Item("co_denom")).Length > 50 Then
                        edEt_ancitta.NTSTextDB = NTSCStr(dttTemp.Rows(0).Item("co_denom")).Substring(0, 50)
                    Else
                        edEt_ancitta.NTSTextDB = NTSCStr(dttTemp.Rows(0).Item("co_denom"))
                    End If
                    edEt_anprov.NTSTextDB = NTSCStr(dttTemp.Rows(0).Item("co_prov"))
                End If
            ElseIf edEt_coddest.Focused Then
                SetFastZoom(edEt_coddest.Text, oPat)
                NTSZOOM.strIn = edEt_coddest.Text
                ' The destination lookup is restricted to the account typed in edEt_conto.
                oPat.lContoCF = NTSCInt(edEt_conto.Text)

                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPat)
                ' The field is written only when the lookup returned a different code.
                If Not NTSZOOM.strIn = edEt_coddest.Text Then
                    edEt_coddest.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                If grvRighe.FocusedColumn.Equals(ec_fase) Then
                    NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                    ' The phase lookup receives the row's article code through oPat.strTipo.
                    oPat.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                    NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oPat)
                    If Not NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue) Then
                        grvRighe.SetFocusedValue(NTSZOOM.strIn)
                    End If
                Else
                    If grvRighe.FocusedColumn.Equals(xxo_lottox) Then
                        ' A lot lookup needs an article on the row; a blank or whitespace code
                        ' shows a message and stops.
                        If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128776114956390000, "Indicare prima il codice articolo"))
                            Exit Sub
                        Else
                            dttTemp1 = New System.Data.DataTable
                            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                            oPat.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                            ' nAnno carries the row's phase number into the lot lookup.
                            oPat.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
                            NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oPat)
                            If Not NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue) Then
                                grvRighe.SetFocusedValue(NTSZOOM.strIn)
                            End If
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_nmatric) Then
                        If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                            ' Builds a semicolon-separated parameter string from constants, the
                            ' current row's article code and warehouse, a run of empty fields, and
                            ' the row's phase twice.
                            strMsg = "BNVEBOLL;"

                            strMsg &= NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) & ";"
                            strMsg &= NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")) & ";"
                            strMsg &= "2;"
                            strMsg &= "TTSTMATR;"
                            strMsg &= "TTSTMATS;"
                            strMsg &= ";;;;;;;;;;;;;"
                            strMsg &= NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase")) & ";"
                            strMsg &= NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase")) & ";"
                            oPat.strTipo = strMsg
                            NTSZOOM.ZoomStrIn("ZOOMSCHEDEARTMATR", DittaCorrente, oPat)
                            ' Only the first semicolon-separated field of the result goes into the
                            ' cell; an empty result leaves the cell unchanged.
                            If Not oPat.strOut.Trim = "" Then grvRighe.SetFocusedValue(oPat.strOut.Split(";"c)(0))
                        End If

                    ElseIf (grvRighe.Focused And grvRighe.FocusedColumn.Equals(ec_codart)) Or (edCodart.Focused) Then
                        ZoomArticolo(oPat)
                    ElseIf (grvRighe.Focused And grvRighe.FocusedColumn.Equals(ec_prezzo)) Then
                        ' When the RetailListiniNoPrezzi setting has a non-blank value, the price
                        ' list lookup is suppressed.
                        If oCleGsre.LeggiPers("RetailListiniNoPrezzi", dttTemp) Then
                            If NTSCStr(dttTemp.Rows(0).Item("val")).Trim <> "" Then
                                Exit Sub
                            End If
                        End If
                        ' The net price column opens list view 0 only when et_scorpo is "N", and
                        ' the VAT-inclusive column opens view 1 only when it is "S". Otherwise the
                        ' click does nothing.
                        If NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo")) = "N" Then
                            ApriVisualizzaListini(0)
                        End If

                    ElseIf (grvRighe.Focused And grvRighe.FocusedColumn.Equals(ec_preziva)) Then
                        If oCleGsre.LeggiPers("RetailListiniNoPrezzi", dttTemp) Then
                            If NTSCStr(dttTemp.Rows(0).Item("val")).Trim <> "" Then
                                Exit Sub
                            End If
                        End If
                        If NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo")) = "S" Then
                            ApriVisualizzaListini(1)
                        End If
                    ElseIf (edPrezzo.Focused) Then
                        If oCleGsre.LeggiPers("RetailListiniNoPrezzi", dttTemp) Then
                            If NTSCStr(dttTemp.Rows(0).Item("val")).Trim <> "" Then
                                Exit Sub
                            End If
                        End If
                        ' edPrezzo always opens a price list, choosing view 0 or 1 by et_scorpo.
                        If NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo")) = "N" Then
                            ApriVisualizzaListini(0)
                        Else
                            ApriVisualizzaListini(1)
                        End If
                    Else
                        NTSCallStandardZoom()
                    End If
                End If
            End If
		Catch ex As Exception
			Dim strRet = GestError(ex, Me)
		End Try

    End Sub

    Sub cmdTestata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestata.Click
        Try
            ' Opens the totals view with argument 2, the value this button always passes.
            ApriTotali(2)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me)
        End Try
    End Sub

End Class
