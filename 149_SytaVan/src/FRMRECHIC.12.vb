' Code-behind for a cash-register closing form that builds, shows and saves a till closing. Nuovo
' builds a new closing from the business object oCleChic, and ApriChiusura loads a stored one.
' Both bind dttChic, the per-document breakdown and the totals table dttTotDoc to grids and
' controls. When a grid cell changes, CalcoloTotaliGriglia recomputes the row picked by
' oCleChic.nRigaPrelChius, then calls CalcoloTotaleColonna to rebuild the total row at
' oCleChic.nRigaTotale. Salva asks for confirmation, then passes the four tables to oCleChic to
' save them.
Imports SytaVan.CLN__STD

Partial Public Class FRMRECHIC
	Inherits FRM__CHIL

#Region " Variabili "

#End Region

#Region "Dichiarazioni griglia grChic"
#End Region

#Region " Funzioni Private "
	''' <summary>
	''' Rebuilds cd_contanti and cd_totale on the row at oCleChic.nRigaPrelChius, then refreshes the
	''' column totals. On any exception the error goes to GestError and the function returns False,
	''' the Boolean default.
	''' </summary>
	Public Overridable Function CalcoloTotaliGriglia(ByVal strColName As String) As Boolean

		Dim nTot As Decimal = 0
		Dim i As Integer

		Try

			' Exchange rates come from the first row of dttTotDoc. For example, cd_contnoval 100,
			' cd_contval1 50 and xx_cambio1 2 give cd_contanti = 100 + 50 × 2 = 200.
			With dttChic.Rows(oCleChic.nRigaPrelChius)
				' se si è modificata una valuta nei totali devo ricalcolare il contanti da giornata
				nTot = NTSCDec(.Item("cd_contnoval")) + NTSCDec(.Item("cd_contval1")) * NTSCDec(dttTotDoc.Rows(0).Item("xx_cambio1")) + _
					NTSCDec(.Item("cd_contval2")) * NTSCDec(dttTotDoc.Rows(0).Item("xx_cambio2")) + _
					NTSCDec(.Item("cd_contval3")) * NTSCDec(dttTotDoc.Rows(0).Item("xx_cambio3")) + _
					NTSCDec(.Item("cd_contval4")) * NTSCDec(dttTotDoc.Rows(0).Item("xx_cambio4")) + _
					NTSCDec(.Item("cd_contval5")) * NTSCDec(dttTotDoc.Rows(0).Item("xx_cambio5"))
				' A zero result is stored as DBNull, so the cell shows empty rather than 0.
				' CalcoloTotaleColonna uses the same rule.
				If nTot = 0 Then
					.Item("cd_contanti") = DBNull.Value
				Else
					.Item("cd_contanti") = nTot
				End If

				' inizializzo il totale
				nTot = 0
				Dim nColori As Integer = 0
				Dim nPos As Integer = 0
				' Colour columns exist only when Nuovo ran with IsBis(). A closing opened by
				' ApriChiusura has none, so nColori is 0 there.
				For i = 0 To dttChic.Columns.Count - 1
					If dttChic.Columns(i).ColumnName.StartsWith("backcolor_") Then nColori = nColori + 1
				Next i
				' calcolo il totale delle colonne del dettaglio
				For i = 0 To dttChic.Columns.Count - 1
					' Colour columns are skipped; the other columns are summed by position, from
					' index 8 up to the fourth-last of them. Adding, removing or reordering any
					' other column in dttChic changes what goes into cd_totale.
					If Not dttChic.Columns(i).ColumnName.StartsWith("backcolor_") Then
						' nPos counts only non-colour columns, while i indexes all columns. With
						' 35 columns of which 15 are colours, the bound is 35 − 15 − 4 = 16, so
						' non-colour positions 8 to 16 (nine columns) are added.
						If nPos >= 8 AndAlso nPos <= dttChic.Columns.Count - nColori - 4 Then
							nTot = nTot + NTSCDec(dttChic.Rows(oCleChic.nRigaPrelChius).item(i))
						End If
						nPos = nPos + 1
					End If
				Next i

				If nTot = 0 Then
					.Item("cd_totale") = DBNull.Value
				Else
					.Item("cd_totale") = nTot
				End If

			End With

			' Ricalcolo il totale della colonna
			CalcoloTotaleColonna(strColName)
			' IndexOf is case-sensitive. cd_contnoval and cd_contval1 to cd_contval5 all match, so
			' editing any currency amount also refreshes the cd_contanti total that the first step
			' rewrote.
			If strColName.IndexOf("val") > -1 Then CalcoloTotaleColonna("cd_contanti")
			' cd_totale was rewritten above, so its total is always refreshed. The row values must
			' be set before these calls, because CalcoloTotaleColonna reads them.
			CalcoloTotaleColonna("cd_totale")

			Return True

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Function

	''' <summary>
	''' Rebuilds one column of the total row as a signed sum of the detail rows. Returns False
	''' through GestError if, for example, nRigaTotale is outside the table.
	''' </summary>
	Public Overridable Function CalcoloTotaleColonna(ByVal strColName As String) As Boolean

		Dim nTot As Decimal = 0
		Dim i As Integer
		Dim strOper As String

		Try


			' calcolo il totale della colonna considerando prima le
			' operazioni di avere, poi quelle di dare.
			nTot = 0
			' Count − 2 leaves out the last row. With fewer than two rows the loop does not run
			' and the total becomes DBNull.
			For i = 0 To dttChic.Rows.Count - 2
				strOper = NTSCStr(dttChic.Rows(i).item("xx_operaz"))
				' "A" rows add and "D" rows subtract; any other code, such as "N", is ignored. For
				' example, A 100, D 30 and N 50 give 70.
				If strOper = "A" Then
					nTot = nTot + NTSCDec(dttChic.Rows(i).item(strColName))
				ElseIf strOper = "D" Then
					nTot = nTot - NTSCDec(dttChic.Rows(i).item(strColName))
				End If
			Next i

			If nTot <> 0 Then
				dttChic.Rows(oCleChic.nRigaTotale).item(strColName) = nTot
			Else
				dttChic.Rows(oCleChic.nRigaTotale).item(strColName) = DBNull.Value
			End If

			Return True

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Function

#End Region

#Region " Funzioni Protected "

	''' <summary>
	''' Builds a fresh closing: it generates the tables, adds colour columns when IsBis() is true,
	''' binds grids, fills labels and sets the buttons. Any failure closes the form and returns
	''' False.
	''' </summary>
	Public Overridable Function Nuovo() As Boolean
		Try

			' Every later step reads dttChic and dttTotDoc, so a failed generation closes the form
			' at once.
			If Not oCleChic.GeneraDataTable(dttChic, dttTotDoc) Then
				Me.Close()
				Return False
			End If

			' >>> BisChanged
			If IsBis() Then
				' These Int32 columns hold ARGB cell colours. Their names start with backcolor_ so
				' that CalcoloTotaliGriglia can skip them when summing by position.
				dttChic.Columns.Add("backcolor_cd_contanti", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_cartecredito", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_bancomat", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_assegni", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_buonipasto", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_finanziamento", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_altro", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_tessera", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_totale", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_contnoval", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_contval1", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_contval2", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_contval3", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_contval4", GetType(System.Int32))
				dttChic.Columns.Add("backcolor_cd_contval5", GetType(System.Int32))

				Dim drChic As DataRow
				For Each drChic In dttChic.Rows
					With drChic
						' Each row first gets −1 in every colour column. Only rows with xx_operaz
						' "N" then get green or red below.
						.Item("backcolor_cd_contanti") = -1
						.Item("backcolor_cd_cartecredito") = -1
						.Item("backcolor_cd_bancomat") = -1
						.Item("backcolor_cd_assegni") = -1
						.Item("backcolor_cd_buonipasto") = -1
						.Item("backcolor_cd_finanziamento") = -1
						.Item("backcolor_cd_altro") = -1
						.Item("backcolor_cd_tessera") = -1
						.Item("backcolor_cd_totale") = -1
						.Item("backcolor_cd_contnoval") = -1
						.Item("backcolor_cd_contval1") = -1
						.Item("backcolor_cd_contval2") = -1
						.Item("backcolor_cd_contval3") = -1
						.Item("backcolor_cd_contval4") = -1
						.Item("backcolor_cd_contval5") = -1

						If NTSCStr(.item("xx_operaz")) = "N" Then
							' Zero counts as non-negative and is shown green; only a negative
							' amount turns Crimson.
							If NTSCDec(.Item("cd_contanti")) >= 0 Then
								.Item("backcolor_cd_contanti") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contanti") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_cartecredito")) >= 0 Then
								.Item("backcolor_cd_cartecredito") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_cartecredito") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_bancomat")) >= 0 Then
								.Item("backcolor_cd_bancomat") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_bancomat") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_assegni")) >= 0 Then
								.Item("backcolor_cd_assegni") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_assegni") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_buonipasto")) >= 0 Then
								.Item("backcolor_cd_buonipasto") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_buonipasto") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_finanziamento")) >= 0 Then
								.Item("backcolor_cd_finanziamento") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_finanziamento") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_altro")) >= 0 Then
								.Item("backcolor_cd_altro") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_altro") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_tessera")) >= 0 Then
								.Item("backcolor_cd_tessera") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_tessera") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_totale")) >= 0 Then
								.Item("backcolor_cd_totale") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_totale") = System.Drawing.Color.Crimson.ToArgb
							End If

							' Valute
							If NTSCDec(.Item("cd_contnoval")) >= 0 Then
								.Item("backcolor_cd_contnoval") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contnoval") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_contval1")) >= 0 Then
								.Item("backcolor_cd_contval1") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contval1") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_contval2")) >= 0 Then
								.Item("backcolor_cd_contval2") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contval2") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_contval3")) >= 0 Then
								.Item("backcolor_cd_contval3") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contval3") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_contval4")) >= 0 Then
								.Item("backcolor_cd_contval4") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contval4") = System.Drawing.Color.Crimson.ToArgb
							End If

							If NTSCDec(.Item("cd_contval5")) >= 0 Then
								.Item("backcolor_cd_contval5") = System.Drawing.Color.LimeGreen.ToArgb
							Else
								.Item("backcolor_cd_contval5") = System.Drawing.Color.Crimson.ToArgb
							End If
						End If

					End With
				Next
				' Accepting the changes keeps the colour values from showing up as pending row
				' edits.
				dttChic.AcceptChanges()
			End If
			' <<< BisChanged

			dcChic.DataSource = dttChic
			grChic.DataSource = dcChic

			If Not oCleChic.GetSpaccatoPerDocumento(dttSpacPerDoc) Then
				Me.Close()
				Return False
			End If

			' >>> BisChanged
			If IsBis() Then
				dttSpacPerDoc.Columns.Add("backcolor_cd_valsco", GetType(System.Int32))
				dttSpacPerDoc.Columns.Add("backcolor_cd_incsco", GetType(System.Int32))
				dttSpacPerDoc.Columns.Add("backcolor_cd_noincsco", GetType(System.Int32))
				dttSpacPerDoc.Columns.Add("backcolor_cd_valdoc", GetType(System.Int32))
				dttSpacPerDoc.Columns.Add("backcolor_cd_incdoc", GetType(System.Int32))
				dttSpacPerDoc.Columns.Add("backcolor_cd_noincdoc", GetType(System.Int32))

				Dim drDocum As DataRow
				For Each drDocum In dttSpacPerDoc.Rows
					' These colours are fixed by column group: Beige for the sco columns and
					' BlanchedAlmond for the doc columns, whatever the values.
					drDocum.Item("backcolor_cd_valsco") = System.Drawing.Color.Beige.ToArgb
					drDocum.Item("backcolor_cd_incsco") = System.Drawing.Color.Beige.ToArgb
					drDocum.Item("backcolor_cd_noincsco") = System.Drawing.Color.Beige.ToArgb

					drDocum.Item("backcolor_cd_valdoc") = System.Drawing.Color.BlanchedAlmond.ToArgb
					drDocum.Item("backcolor_cd_incdoc") = System.Drawing.Color.BlanchedAlmond.ToArgb
					drDocum.Item("backcolor_cd_noincdoc") = System.Drawing.Color.BlanchedAlmond.ToArgb
				Next
				dttSpacPerDoc.AcceptChanges()
			End If
			' <<< BisChanged

			dcSpacPerDoc.DataSource = dttSpacPerDoc
			grDocumenti.DataSource = dcSpacPerDoc

			' dttSpacPerIva is filled here but not bound to a grid in this method. SalvaChiusura
			' still receives it.
			If Not oCleChic.GetSpaccatoPerIva(dttSpacPerIva) Then
				Me.Close()
				Return False
			End If

			' aggiungo le colonne con il numero di pezzi o il corrispettivo in valuta
			AggiungiColonneValuta()

			' A second AcceptChanges also covers the columns just added by AggiungiColonneValuta.
			dttChic.AcceptChanges()

			' The TextChanged handler is called directly with Nothing as event args, so its logic
			' runs once on the loaded data. It must cope with a null e.
			lbTotaleCont_TextChanged(Me, Nothing)

			lbXx_totale.Text = NTSCStr(dttTotDoc.Rows(0).item("xx_totale"))
			' The number is the translation key; the string is the fallback title.
			Me.Text = oApp.Tr(Me, _
															 129727325479781359, _
															 "CHIUSURE DI CASSA")

			GctlSetVisEnab(cmdPreleva, False)
			GctlSetVisEnab(cmdMovimenti, False)
			' On a fictitious till point the save and print buttons stay but are disabled.
			' Otherwise they go through GctlSetVisEnab with False, like cmdPreleva and
			' cmdMovimenti.
			If PuntoCassaFittizio() Then
				cmdSalva.Enabled = False
				cmdStampa.Enabled = False
				cmdStampaVideo.Enabled = False
			Else
				GctlSetVisEnab(cmdSalva, False)
				GctlSetVisEnab(cmdStampa, False)
				GctlSetVisEnab(cmdStampaVideo, False)
			End If

			' The table is named before dcTotDoc gets it and Bindcontrols runs; ApriChiusura keeps
			' the same order.
			dttTotDoc.TableName = "RECHIUSC"
			dcTotDoc.DataSource = dttTotDoc

			Bindcontrols()

			Return True

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Function

	''' <summary>
	''' Loads a stored closing by progressive number, date and time into the four tables and shows
	''' it. No colour columns are added on this path.
	''' </summary>
	Public Overridable Sub ApriChiusura(ByVal lProgr As Integer, ByVal dtDataChiusura As DateTime, ByVal dOraChiusura As Decimal)

		Try

			If Not oCleChic.ApriChiusura(lProgr, dtDataChiusura, dOraChiusura, _
																	 dttChic, dttTotDoc, dttSpacPerDoc, dttSpacPerIva) Then
				' On failure the form stays as it is and nothing is bound.
				Exit Sub
			End If

			' aggiungo le colonne con il numero di pezzi o il corrispettivo in valuta
			AggiungiColonneValuta()

			dttTotDoc.TableName = "RECHIUSC"
			dcTotDoc.DataSource = dttTotDoc

			Bindcontrols()

			dcChic.DataSource = dttChic
			grChic.DataSource = dcChic
			dttChic.AcceptChanges()
			' The focused-row handler is called directly after binding, so its state matches the
			' first row without waiting for a user event.
			grvChic_NTSFocusedRowChanged(Me, Nothing)

			' The documents tab is disabled only when both breakdowns are empty. Otherwise the
			' per-document grid is bound and the tab enabled.
			If dttSpacPerDoc.Rows.Count = 0 AndAlso dttSpacPerIva.Rows.Count = 0 Then
				Me.tpDocumenti.Enable = False
			Else
				dcSpacPerDoc.DataSource = dttSpacPerDoc
				grDocumenti.DataSource = dcSpacPerDoc
				dttSpacPerDoc.AcceptChanges()
				Me.tpDocumenti.Enable = True
			End If

			lbXx_totale.Text = NTSCStr(dttTotDoc.Rows(0).item("xx_totale"))
			' The title adds the closing date and time. CStr formats the decimal time in the
			' current culture.
			Me.Text = oApp.Tr(Me, _
															 129727324635562609, _
															 "CHIUSURE DI CASSA") & _
				" - " & dtDataChiusura.ToShortDateString & _
				" " & CStr(dOraChiusura)
			' Save, withdrawal and movement buttons are disabled directly; print buttons go
			' through GctlSetVisEnab.
			cmdSalva.Enabled = False
			cmdPreleva.Enabled = False
			cmdMovimenti.Enabled = False
			GctlSetVisEnab(cmdStampa, False)
			GctlSetVisEnab(cmdStampaVideo, False)

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub

	''' <summary>
	''' Saves the closing after confirmation and optionally deletes open orders. It returns True on
	''' success or when there is nothing to save, and False on refusal or failure.
	''' </summary>
	Public Overridable Function Salva(ByVal bInStampa As Boolean) As Boolean
		Try

			' Validating the last control first commits any edit in progress, so the tables are
			' complete before they are saved.
			ValidaLastControl()

			' nel caso la cassa sia aperta senza prelievo non salvo (la chiusura è quella aperta)
			If oCleChic.lChiusura <> 0 Then
				' This returns True without asking, so callers treat the case as success.
				Return True
			End If

			' The default answer is No; any answer other than Yes aborts with False and nothing is
			' written.
			If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, _
																										 129491489334646079, _
																										 "Confermi la chiusura di cassa?")) <> Windows.Forms.DialogResult.Yes Then
				Return False
			End If

			If Not oCleChic.SalvaChiusura(dttChic, dttTotDoc, _
																		dttSpacPerDoc, dttSpacPerIva) Then
				Return False
			End If

			' This runs only after a successful save. Answering No here still ends with True.
			If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, _
																										 129491683957440391, _
																										 "Procedere con la cancellazione delle comande rimaste aperte per questa cassa?")) = System.Windows.Forms.DialogResult.Yes Then
				If Not oCleChic.CancellaComande() Then
					Return False
				End If
			End If

			' nel caso sia chiamata dal pannello chiusure non devo chiudere il form!
			If Not bInStampa Then
				Me.Close()
			End If

			Return True

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Function

#End Region
	
End Class
