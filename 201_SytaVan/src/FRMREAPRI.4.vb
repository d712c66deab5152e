' Lets the user search documents of one or more chosen types, filtered by client, date range,
' year, series, number and further flags, and pick one of the results. The search runs through
' oCleGsre.CercaDoc, which fills the form-level dttZoom; each row then gets a background colour
' from its et_tipork before the table is bound to grZoom through dcZoom. Confirming a row copies
' its type, year, series and number into strTipoRk, lAnno, strSerie and lNum and then closes the
' form. Each handler passes exceptions to CLN__STD.GestError.
#Region "Imports"

Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLDP__STD
Imports SytaVan.CLI__STD

#End Region

Partial Public Class FRMREAPRI
	Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region

	Public Overridable Sub cmdCerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCerca.Click
		Try
			' At least one of the ten document-type boxes must be ticked; ckOperatCorr and
			' ckQuestoPc are filters and do not count toward this check.
			If Not (ckBollaMov.Checked OrElse
			  ckComanda.Checked OrElse
			  ckCorrispettivo.Checked OrElse
			  ckDDT.Checked OrElse
			  ckFattRicFis.Checked OrElse
			  ckFattura.Checked OrElse
			  ckImpClie.Checked OrElse
			  ckNotaAcc.Checked OrElse
			  ckPreventivo.Checked OrElse
			  ckRicFisc.Checked) Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129422508703658402, "Selezionare almeno un tipo documento sul quale effettuare la ricerca."))
			Else
				' Text fields are converted with NTSCInt/NTSCDate before the call, and CercaDoc
				' fills dttZoom; when it returns False the grid is left as it was.
				If Not oCleGsre.CercaDoc(
						NTSCInt(edCliente.Text),
						NTSCDate(edDaData.Text),
						NTSCDate(edAData.Text),
						NTSCInt(edAnno.Text),
						edSerie.Text,
						NTSCInt(edNum.Text),
						ckBollaMov.Checked,
						ckComanda.Checked,
						ckCorrispettivo.Checked,
						ckDDT.Checked,
						ckFattRicFis.Checked,
						ckFattura.Checked,
						ckImpClie.Checked,
						ckNotaAcc.Checked,
						ckPreventivo.Checked,
						ckRicFisc.Checked,
						ckOperatCorr.Checked,
						ckQuestoPc.Checked,
						NTSCInt(edNumSco.Text),
						dttZoom) Then
					Exit Sub
				End If

				''''Nuova colonna per cambiare colore''''
				dttZoom.Columns.Add("backcolor_row", GetType(Integer))
				Dim tipork As String
				' The row colour depends on et_tipork: a single space gives LightCyan, "Q" or "R"
				' give White, and any other value, e.g. "F", gives Linen. It is stored as an ARGB
				' integer in backcolor_row.
				For Each dr As DataRow In dttZoom.Rows
					tipork = NTSCStr(dr("et_tipork"))
					If tipork = " " Then
						dr("backcolor_row") = Color.LightCyan.ToArgb
					ElseIf tipork = "Q" OrElse tipork = "R" Then
						dr("backcolor_row") = Color.White.ToArgb
					Else
						dr("backcolor_row") = Color.Linen.ToArgb
					End If
				Next
				' Committing here keeps the colour assignments from staying as pending row
				' modifications.
				dttZoom.AcceptChanges()

				' The grid is bound through dcZoom rather than to the table directly.
				dcZoom.DataSource = dttZoom
				grZoom.DataSource = dcZoom

				dttZoom.AcceptChanges()
			End If

		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try

	End Sub

	''' <summary>
	''' Closes without writing strTipoRk, lAnno, strSerie or lNum, so they keep whatever values they
	''' held before.
	''' </summary>
	Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEsci.Click
		Try
			Me.Close()
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		Try
			' With no current row, the form stays open and the selection fields are untouched.
			If grvZoom.NTSGetCurrentDataRow Is Nothing Then
				Exit Sub
			End If

			' These four values identify the chosen document; they are all set before the form
			' closes.
			strTipoRk = NTSCStr(grvZoom.NTSGetCurrentDataRow("et_tipork"))
			lAnno = NTSCInt(grvZoom.NTSGetCurrentDataRow("et_anno"))
			strSerie = NTSCStr(grvZoom.NTSGetCurrentDataRow("et_serie"))
			lNum = NTSCInt(grvZoom.NTSGetCurrentDataRow("et_numcom"))

			Me.Close()
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	''' <summary>
	''' One handler serves all ten document-type boxes, so each one repaints on every change of
	''' state.
	''' </summary>
	Public Overridable Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckBollaMov.CheckedChanged, ckComanda.CheckedChanged, ckCorrispettivo.CheckedChanged, ckDDT.CheckedChanged, ckFattRicFis.CheckedChanged, ckFattura.CheckedChanged, ckImpClie.CheckedChanged, ckNotaAcc.CheckedChanged, ckPreventivo.CheckedChanged, ckRicFisc.CheckedChanged
		Try
			CambiaColoreCheck(sender)
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	''' <summary>
	''' Leaving a box repaints it as well, reapplying the colour that matches its current state.
	''' </summary>
	Public Overridable Sub NTSCheckBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckBollaMov.Leave, ckComanda.Leave, ckCorrispettivo.Leave, ckDDT.Leave, ckFattRicFis.Leave, ckFattura.Leave, ckImpClie.Leave, ckNotaAcc.Leave, ckPreventivo.Leave, ckRicFisc.Leave
		Try
			CambiaColoreCheck(sender)
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	''' <summary>
	''' A ticked box gets PaleGreen with a Simple border, and an unticked one gets LemonChiffon with
	''' a HotFlat border.
	''' </summary>
	Public Overridable Sub CambiaColoreCheck(ByVal ckRadio As NTSCheckBox)
		Try
			If ckRadio.Checked Then
				ckRadio.BackColor = Color.PaleGreen
				ckRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
			Else
				ckRadio.BackColor = Color.LemonChiffon
				ckRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
			End If
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdSelTutti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelTutti.Click
		Try
			' Setting Checked raises CheckedChanged on each box, which recolours it through
			' CambiaColoreCheck.
			ckBollaMov.Checked = True
			ckComanda.Checked = True
			ckCorrispettivo.Checked = True
			ckDDT.Checked = True
			ckFattRicFis.Checked = True
			ckFattura.Checked = True
			ckImpClie.Checked = True
			ckNotaAcc.Checked = True
			ckPreventivo.Checked = True
			ckRicFisc.Checked = True
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdDeselTutti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeselTutti.Click
		Try
			' Clearing every box leaves cmdCerca refusing to search until at least one type is
			' ticked again.
			ckBollaMov.Checked = False
			ckComanda.Checked = False
			ckCorrispettivo.Checked = False
			ckDDT.Checked = False
			ckFattRicFis.Checked = False
			ckFattura.Checked = False
			ckImpClie.Checked = False
			ckNotaAcc.Checked = False
			ckPreventivo.Checked = False
			ckRicFisc.Checked = False
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdSx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSx.Click
		Try
			' The four arrow buttons move the grid's focus by column (cmdSx, cmdDx) or by row
			' (cmdSu, cmdGiu).
			grvZoom.NTSMovePreviousColunn()
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdSu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSu.Click
		Try
			grvZoom.MovePrev()
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdGiu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGiu.Click
		Try
			grvZoom.MoveNext()
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub cmdDx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDx.Click
		Try
			grvZoom.NTSMoveNextColunn()
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub edCliente_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCliente.ValidatedAndChanged
		' This local dttZoom shadows the form-level results table, so the card lookup below leaves
		' the search results untouched.
		Dim dttZoom As New DataTable
		Dim dttCli As New DataTable

		Try
			' "0" means no client, so the description is cleared and no lookup is made.
			If edCliente.Text = "0" Then
				lbDesClie.Text = ""
				Exit Sub
			End If

			' If the text matches a card, it is replaced by the account in ret_conto of the first
			' returned row before the client check runs.
			If oCleGsre.ValidaTessera(edCliente.Text, dttZoom) Then
				edCliente.Text = NTSCStr(dttZoom.Rows(0)("ret_conto"))
			End If

			' Looks up the code in ANAGRA for the current company, and on success fills dttCli
			' with the account row.
			If oMenu.ValCodiceDb(edCliente.Text,
								DittaCorrente,
								"ANAGRA",
								"N",
								"",
								dttCli) = False Then


				oApp.MsgBoxErr(oApp.Tr(Me, 129400086848543667, "Cliente non valido"))
				edCliente.Text = "0"
			ElseIf NTSCStr(dttCli.Rows(0)("an_tipo")) <> "C" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 129400088265238466, "Cliente non valido"))
				edCliente.Text = "0"
			Else
				lbDesClie.Text = NTSCStr(dttCli.Rows(0)("an_descr1"))
			End If
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								  oApp.InfoError,
								  oApp.ErrorLogFile)
		End Try

	End Sub

	Public Overridable Sub edSerie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.Validated
		Dim sTrasformato As String = ""
		Try
			' The series text is normalised through TestSerieMaxLen and written back only when the
			' result differs from what was typed.
			sTrasformato = TestSerieMaxLen(edSerie.Text, True)
			If sTrasformato <> edSerie.Text Then
				edSerie.Text = sTrasformato
			End If
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

	Public Overridable Sub grvZoom_DoubleClick(sender As Object, e As EventArgs) Handles grvZoom.DoubleClick
		Try
			' A double-click behaves exactly like OK, including doing nothing when no row is
			' current.
			cmdOk_Click(Me, Nothing)
		Catch ex As Exception
			CLN__STD.GestError(ex, Me, ,
								   oApp.InfoError,
								   oApp.ErrorLogFile)
		End Try
	End Sub

End Class
