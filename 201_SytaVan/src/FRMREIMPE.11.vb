Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__FRM

Partial Public Class FRMREIMPE
	Inherits FRM__CHIL

	Public Overridable Sub grvTesta_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvTesta.CustomDrawCell
		Dim dttEsist As New DataTable
		Try
			' disegno il fondo rosso per il controllo testo per una comanda di produzione
			Dim rec As Rectangle = e.Bounds

			' ******* COLONNA SELEZIONE ************************************
			If e.Column.FieldName = "xx_sel" Then
				' Rows tied to a production order get a 15-pixel gray square with a 13-pixel
				' salmon square inside, leaving a 1-pixel gray border. Handled = True stops the
				' grid drawing the usual check box there.
				If NTSCInt(grvTesta.GetRowCellValue(e.RowHandle, "xx_numcom")) <> 0 Then
					' Centres the square in the cell: for a cell 40 wide, X moves by 20 - 7 = 13.
					rec.X += NTSCInt(rec.Width / 2) - 7 : rec.Y += NTSCInt(rec.Height / 2) - 7 : rec.Width = 15 : rec.Height = 15
					e.Graphics.FillRectangle(Brushes.Gray, rec)

					rec.X += 1 : rec.Y += 1 : rec.Width = 13 : rec.Height = 13
					e.Graphics.FillRectangle(Brushes.Salmon, rec)
					e.Handled = True
				End If
			End If

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate

		Try
			' Salva also returns False when it throws, since the function then ends without a
			' Return, so a failed save keeps the row in edit.
			If Salva() = False Then e.Allow = False

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
		Dim dttEsist As New DataTable
		Dim intcount As Integer = 0
		Try
			If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

			' A line with a production order makes the whole row grid read-only while it is
			' focused.
			If NTSCInt(grvRighe.NTSGetCurrentDataRow("xx_comanda")) <> 0 Then
				grvRighe.Enabled = False
			Else
				grvRighe.Enabled = True
			End If
			' valorizzo il caption delle colonne data evasione con il nome dell'avanzamento
			If oCleGsre.bModTCO = True Then
				If NTSCInt(grvRighe.NTSGetCurrentDataRow("xx_codtagl")) <> 0 Then
					' disabilito la cella della data evasione uguale per tutti gli avanzamenti
					xx_quadaeva.Enabled = False
					' valorizzo il nome dell'avanzamento
					If oCleGsre.bModTCO = True Then
						oMenu.ValCodiceDb(NTSCInt(grvRighe.NTSGetCurrentDataRow("xx_codtagl")).ToString, DittaCorrente, "TABTAGL", "N", "", dttEsist, "", "", "")
						intcount = 1
						' The 24 per-size columns use the suffix for each index. A size is shown
						' only when the tb_dest name for that index in the TABTAGL row is not
						' blank, and that name goes into the captions.
						For intcount = 1 To 24
							If NTSCStr(dttEsist.Rows(0)("tb_dest" & oCleGsre.strSuffisso00(intcount))).Trim = "" Then
								CType(grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)), NTSGridColumn).Enabled = False
								grvRighe.Columns("mo_quant" & oCleGsre.strSuffisso00(intcount)).Visible = False
								grvRighe.Columns("mo_quaeva" & oCleGsre.strSuffisso00(intcount)).Visible = False
								grvRighe.Columns("mo_quapre" & oCleGsre.strSuffisso00(intcount)).Visible = False
								grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)).Visible = False
							Else
								GctlSetVisEnab(grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)), False)
								grvRighe.Columns("mo_quant" & oCleGsre.strSuffisso00(intcount)).Visible = True
								grvRighe.Columns("mo_quaeva" & oCleGsre.strSuffisso00(intcount)).Visible = True
								grvRighe.Columns("mo_quapre" & oCleGsre.strSuffisso00(intcount)).Visible = True
								grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)).Visible = True
								grvRighe.Columns("mo_quant" & oCleGsre.strSuffisso00(intcount)).Caption = oApp.Tr(Me, 129463774931382154, "Q.O. ") & dttEsist.Rows(0)("tb_dest" & oCleGsre.strSuffisso00(intcount)).ToString
								grvRighe.Columns("mo_quaeva" & oCleGsre.strSuffisso00(intcount)).Caption = oApp.Tr(Me, 129463774939349935, "Q.E. ") & dttEsist.Rows(0)("tb_dest" & oCleGsre.strSuffisso00(intcount)).ToString
								grvRighe.Columns("mo_quapre" & oCleGsre.strSuffisso00(intcount)).Caption = oApp.Tr(Me, 129463774945442944, "Q.P. ") & dttEsist.Rows(0)("tb_dest" & oCleGsre.strSuffisso00(intcount)).ToString
								grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)).Caption = oApp.Tr(Me, 129463774952942032, "Q.D. ") & dttEsist.Rows(0)("tb_dest" & oCleGsre.strSuffisso00(intcount)).ToString
							End If
						Next
						dttEsist.Clear()
					End If
				Else
					' Abilito la colonna xx_quadaeva generale
					GctlSetVisEnab(xx_quadaeva, False)
					' disabilito la cella della data avanzamento
					intcount = 1
					' Lines without a size-table code use only the general xx_quadaeva column, so
					' all 24 per-size columns are hidden.
					For intcount = 1 To 24
						CType(grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)), NTSGridColumn).Enabled = False
						grvRighe.Columns("mo_quant" & oCleGsre.strSuffisso00(intcount)).Visible = False
						grvRighe.Columns("mo_quaeva" & oCleGsre.strSuffisso00(intcount)).Visible = False
						grvRighe.Columns("mo_quapre" & oCleGsre.strSuffisso00(intcount)).Visible = False
						grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(intcount)).Visible = False
					Next

				End If
			End If

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub grvRighe_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvRighe.CustomDrawCell
		Dim dttEsist As New DataTable
		Try
			' disegno il fondo rosso per il controllo righe per una comanda di produzione
			Dim rec As Rectangle = e.Bounds

			' ******* COLONNA SELEZIONE ************************************
			If e.Column.FieldName = "xx_seleziona" Then
				If NTSCInt(grvRighe.GetRowCellValue(e.RowHandle, "xx_comanda")) <> 0 Then
					rec.X += NTSCInt(rec.Width / 2) - 7 : rec.Y += NTSCInt(rec.Height / 2) - 7 : rec.Width = 15 : rec.Height = 15
					e.Graphics.FillRectangle(Brushes.Gray, rec)

					rec.X += 1 : rec.Y += 1 : rec.Width = 13 : rec.Height = 13
					e.Graphics.FillRectangle(Brushes.Salmon, rec)
					e.Handled = True
				End If
			End If

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub grvRighe_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.CellValueChanged
		Dim intI As Integer
		Try
			' Se seleziono la riga, valorizzo la qta' da evadere e tutte le qta' da evadere xx_quadaevaxx
			If e.Column.Name = "xx_seleziona" Then
				If NTSCStr(grvRighe.GetRowCellValue(e.RowHandle, "xx_seleziona")) = "S" Then
					' Assegno la qta' da evadere/scaricare uguale alla qta' rimanente
					If NTSCDec(grvRighe.GetRowCellValue(e.RowHandle, "xx_quadaeva")) = 0 Then
						' The remaining quantity is filled in only when nothing has been entered,
						' so a typed quantity is kept.
						grvRighe.SetRowCellValue(e.RowHandle, "xx_quadaeva", grvRighe.GetRowCellValue(e.RowHandle, "xx_qtares"))
					End If
					intI = 1
					For intI = 1 To 24
						If NTSCDec(grvRighe.GetRowCellValue(e.RowHandle, "xx_quadaeva" & oCleGsre.strSuffisso00(intI))) = 0 Then
							' Each size still at zero gets ordered minus shipped: mo_quant 10 and
							' mo_quaeva 4 give 6.
							grvRighe.SetRowCellValue(e.RowHandle, "xx_quadaeva" & oCleGsre.strSuffisso00(intI), NTSCDec(grvRighe.GetRowCellValue(e.RowHandle, "mo_quant" & oCleGsre.strSuffisso00(intI))) - NTSCDec(grvRighe.GetRowCellValue(e.RowHandle, "mo_quaeva" & oCleGsre.strSuffisso00(intI))))
						End If
					Next
				End If
			End If

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub


	Public Overridable Sub grvAcc_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvAcc.NTSFocusedColumnChanged
		Try
			If e Is Nothing Then Exit Sub

			' Only the selection column can be edited; focus on any other column makes the grid
			' read-only.
			If e.FocusedColumn.Name = "xxa_seleziona" Then
				grvAcc.Enabled = True
			Else
				grvAcc.Enabled = False
			End If

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub grvAcc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvAcc.DoubleClick

		Try
			' Double-clicking a row acts like OK, but only when a row is focused.
			If grvAcc.NTSGetCurrentDataRow Is Nothing = False Then cmdOk_Click(Me, Nothing)

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub grvComm_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvComm.NTSFocusedColumnChanged

		Try
			If e Is Nothing Then Exit Sub

			' As in the down-payment grid, only the selection column can be edited.
			If e.FocusedColumn.Name = "xxt_sel" Then
				grvComm.Enabled = True
			Else
				grvComm.Enabled = False
			End If

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Overridable Sub VerificaBarcode()
		Dim Riga As DataRow = Nothing, intRif As Integer = 0, blnTrovato As Boolean = False, strBarcode As String

		Try
			' Inseriamo istruzioni di switch() e case: per l'esecuzione degli stessi metodi richiamati in abbinamento ai pulsanti della toolbar
			strBarcode = edBarcode.Text.ToUpper
			' The text is upper-cased first, so the command barcodes match in any letter case; any
			' other text is handled as an article barcode.
			Select Case strBarcode
				Case "XINSEX"
					cmdAcquisisci_Click(cmdAcquisisci, Nothing)
				Case "XCANCX"
					cmdCancella_Click(cmdCancella, Nothing)
				Case Else
					oCleGsre.ImpeProcessBarcode(edBarcode.Text.ToUpper, dttRighe, Riga)
					' CASI POSSIBILI PER IL PARAMETRO RIGA:
					' - Nothing: significa che c'è stato un errore generico e ho fatto già la msgbox, oppure che è letto un Qstar
					' - Argomento valorizzato, ma il DataRow vuoto (RIGA.ITEM.COUNT = 0) che posso provare ad attribuire come riferimento lì dove è possibile; se invece è vuoto senza possibilità di rif non segnalo nulla (quello l'ha già fatto ProcessBarcode), ma mi blocco lasciando il focus sull'edBarcode,
					' - Argomento valorizzato con almeno un campo valorizzato, faccio normali operazioni senza la msgbox di mancante. Quelli senza possibilità di riferimento bloccano e segnalano il mancato riferimento nella msgbox.
					If dttRighe.Rows.Count > 0 Then
						If Riga Is Nothing = False Then
							' Il datarow Riga è un oggetto valorizzato: vuol dire che non è un QStar, ma un Datamatrix che mi ha già fornito i campi chiave
							' e devo cercare quale sia la riga della griglia che lo rappresenta.
							For intRif = 0 To grvRighe.RowCount - 1
								' The row is read through the binding source at the same index, so
								' setting dcRighe.Position to that index focuses the matched row.
								Dim drrx As DataRow = CType(dcRighe.Item(intRif), DataRowView).Row
								' A grid row matches only when it has no production order
								' (xx_comanda = 0) and article, phase, type, year, series, number
								' and line all equal the scanned row, so rows already tied to an
								' order are never focused by a scan.
								If Not (NTSCInt(drrx("xx_comanda")) <> 0 OrElse _
									NTSCStr(drrx("mo_codart")) <> NTSCStr(Riga("mo_codart")) OrElse _
									NTSCInt(drrx("mo_fase")) <> NTSCInt(Riga("mo_fase")) OrElse _
									NTSCStr(drrx("mo_tipork")) <> NTSCStr(Riga("mo_tipork")) OrElse _
									NTSCInt(drrx("mo_anno")) <> NTSCInt(Riga("mo_anno")) OrElse _
									NTSCStr(drrx("mo_serie")) <> NTSCStr(Riga("mo_serie")) OrElse _
									NTSCInt(drrx("mo_numord")) <> NTSCInt(Riga("mo_numord")) OrElse _
									NTSCInt(drrx("mo_riga")) <> NTSCInt(Riga("mo_riga"))) Then
									' la riga è nel data-set della griglia
									dcRighe.Position = intRif ' verrà selezionata
									blnTrovato = True
									Exit For
								End If
								drrx = Nothing
							Next ' intRif
							' When no grid row matches the scanned keys, focus goes back to the
							' first row.
							If blnTrovato = False Then dcRighe.Position = 0
						Else
							' With no row returned by the scan there is nothing to look up, so the
							' first row is focused.
							dcRighe.Position = 0
						End If
					End If
			End Select

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	''' <summary>
	''' Only barcodes starting with the order marker are handled: leading zeros after the marker are
	''' dropped and every order row with that tc_numcom is selected. Other barcodes leave dttComande
	''' unchanged.
	''' </summary>
	Overridable Sub VerificaBarcodeComanda()
		Dim intNumcom As Integer, Riga As DataRow
		Try
			' Verifichiamo che il barcode corrisponda a una comanda di produzione, cioè che inizi con il marcatore delle comande
			If edBarcode.Text.StartsWith(oCleGsre.strMarcatoreBarcodeComande, StringComparison.CurrentCultureIgnoreCase) = False Then Exit Sub
			' Estraiamo il numero di comanda
			intNumcom = NTSCInt(edBarcode.Text.ToUpper.Replace(oCleGsre.strMarcatoreBarcodeComande, "").TrimStart("0"c))
			' Possiamo cominciare a selezionare le righe
			For Each Riga In dttComande.Select("tc_numcom = " & intNumcom)
				' Selezioniamo la riga
				Riga("xxt_sel") = "S" ' Per selezionare
			Next

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	''' <summary>
	''' The last edited control is validated first so its value is in dttRighe before checking and
	''' saving. Returns False on failed checks, failed save or any exception.
	''' </summary>
	Public Overridable Function Salva() As Boolean

		Try
			ValidaLastControl()
			' Controllo input effettuati
			If GctlControllaOutNotEqual() = False Then Return False
			If oCleGsre.SalvaIMPE(dttRighe) = False Then Return False
			Return True

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Function

	''' <summary>
	''' Shows only the grid for the given type (T headers, R lines, A down payments, C production
	''' orders) and fills the form with it. Any other type changes nothing and still returns True.
	''' </summary>
	Public Overridable Function CaricaGriglia(ByVal strTipo As String) As Boolean
		Dim rT As DataRow, rR As DataRow

		Try
			Select Case strTipo
				Case "T" ' Ricerco le testate con righe da evadere/caricare
					grRighe.Visible = False
					grAcc.Visible = False
					grComm.Visible = False
					grTesta.Visible = True
					grTesta.Dock = DockStyle.Fill
					' Ricerca effettua richiedendo dati solo i dati
					' Le griglie leggono i dati dai datatables e senza metadatatables
					oCleGsre.CercaTestateDaEvadere(dttTesta)
					' The selection colour column exists only when IsBis is set: gray for headers
					' with a production order, -1 for the rest.
					If IsBis = True Then
						dttTesta.Columns.Add("backcolor_xx_sel")
					End If
					dttTesta.Columns.Add("backcolor_row")
					For Each rT In dttTesta.Rows
						If IsBis = True Then
							If NTSCInt(rT("xx_numcom")) <> 0 Then
								rT("backcolor_xx_sel") = Color.Gray.ToArgb
							Else
								rT("backcolor_xx_sel") = -1
							End If
						End If
						' Type R headers are drawn in linen, Q in white, and all others get -1.
						Select Case NTSCStr(rT("td_tipork"))
							Case "R"
								rT("backcolor_row") = Color.Linen.ToArgb
							Case "Q"
								rT("backcolor_row") = Color.White.ToArgb
							Case Else
								rT("backcolor_row") = -1
						End Select
					Next
					' AcceptChanges marks the rows unchanged, so the colour values written here
					' are not taken as user edits.
					dttTesta.AcceptChanges()
					dcTesta.DataSource = dttTesta
					grTesta.DataSource = dcTesta
					dttTesta.AcceptChanges()

				Case "R" ' Ricerco le righe da evadere/caricare
					grTesta.Visible = False
					grAcc.Visible = False
					grComm.Visible = False
					grRighe.Visible = True
					grRighe.Dock = DockStyle.Fill
					oCleGsre.CercaRigheDaEvadere(dttRighe)
					If IsBis = True Then
						dttRighe.Columns.Add("backcolor_xx_seleziona")
						For Each rR In dttRighe.Rows
							If NTSCInt(rR("xx_comanda")) <> 0 Then
								rR("backcolor_xx_seleziona") = Color.Gray.ToArgb
							Else
								rR("backcolor_xx_seleziona") = -1
							End If
						Next
						' As for headers, the colour values just written are accepted so the rows
						' stay unchanged.
						dttRighe.AcceptChanges()
					End If
					dcRighe.DataSource = dttRighe
					grRighe.DataSource = dcRighe
					dttRighe.AcceptChanges()

				Case "A"
					grTesta.Visible = False
					grRighe.Visible = False
					grComm.Visible = False
					grAcc.Visible = True
					grAcc.Dock = DockStyle.Fill
					oCleGsre.CercaAcconti(dttAcconti)
					' faccio il bind della griglia
					dcAcconti.DataSource = dttAcconti
					grAcc.DataSource = dcAcconti

					dttAcconti.AcceptChanges()

				Case "C"
					grTesta.Visible = False
					grRighe.Visible = False
					grAcc.Visible = False
					grComm.Visible = True
					grComm.Dock = DockStyle.Fill
					' Ricerca effettua richiedendo dati solo i dati
					' Le griglie leggono i dati dai datatables e senza metadatatables
					oCleGsre.CercaComande(dttComande)
					' faccio il bind della griglia
					dcComande.DataSource = dttComande
					grComm.DataSource = dcComande
					dttComande.AcceptChanges()

			End Select

			Return True

		Catch EX As Exception
			Dim strTitolo As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Function

End Class
