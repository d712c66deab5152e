' Event handlers for a form that sets up a price-list elaboration. Each field handler reads a
' control, asks the shared oCleElar object to check the value, then shows the returned description
' or resets the field. The two selection buttons store an article filter in oCleElar, either from
' the article zoom or from the FRMMGADOC dialog. cbTipoElaborazione dispatches codes 1 to 7 to
' layout routines that reset, enable or hide fields. Currency and date handlers all call
' CercaCambioDiOggi, and every handler catches exceptions and passes them to GestError.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports System.Drawing
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__MENU

Partial Public Class FRMMGELAR
	Inherits SytaVan.FRM__CHIL
#Region " Var "

#End Region

#Region " Gestione Controlli "
#End Region

	''' <summary>
	''' Opens the article zoom with the grid hidden and type "N", then copies the trimmed strOut
	''' into strWhereFiar. strAdocQuery is cleared so only this filter source stays active.
	''' bSeleziona is True only when the zoom returned a non-blank filter, so a blank result turns
	''' selection off.
	''' </summary>
	Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
		Dim strRes As String

		Try
			Dim oParArt As New CLE__PATB
			oParArt.bVisGriglia = False
			oParArt.strTipoArticolo = "N"
			' Reset before each zoom so an input from an earlier call is not carried into this
			' one.
			NTSZOOM.strIn = ""
			NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oParArt)
			oCleElar.strWhereFiar = oParArt.strOut.Trim
			oCleElar.strAdocQuery = ""
			oCleElar.bSeleziona = oCleElar.strWhereFiar <> ""
		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Gets the selection from the FRMMGADOC dialog instead of the zoom. The dialog gets oCleElar
	''' through InitEntity, so it works on the same object this form later reads. The Finally block
	''' disposes the dialog even when opening or showing it fails.
	''' </summary>
	Public Overridable Sub cmdArticoliDaDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArticoliDaDoc.Click
		Dim frmParRic As FRMMGADOC
		Dim oAdoc As New CLE__CLDP
		Dim strRes As String

		frmParRic = Nothing
		Try
			oCleElar.strAdocQuery = ""
			'************** Apertura Form *****************************************
			frmParRic = NTSNewFormModal("FRMMGADOC")
			' Init runs first, then InitEntity, and both run before ShowDialog, because the dialog
			' needs oCleElar while it is shown.
			frmParRic.Init(oMenu, oAdoc, DittaCorrente, Nothing)
			'************************ Init entità e visualizzazione form
			frmParRic.InitEntity(oCleElar)
			frmParRic.ShowDialog()

			' Clearing strWhereFiar after the dialog closes keeps a filter from an earlier zoom
			' from mixing with the document-based selection.
			oCleElar.strWhereFiar = ""
			' bSeleziona ends up equal to bAdocAnnullato.
			If oCleElar.bAdocAnnullato = True Then
				oCleElar.bSeleziona = True
			Else
				oCleElar.bSeleziona = False
			End If
		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			If Not frmParRic Is Nothing Then
				frmParRic.Dispose()
			End If
			frmParRic = Nothing
		End Try
	End Sub

	''' <summary>
	''' A value that converts to 0 is rejected. The field is then restored from oCleElar.strArroPrx
	''' through IntSetNum. Any non-zero value, including a negative one, passes unchanged.
	''' </summary>
	Public Overridable Sub edArrotond_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edArrotond.Validated
		Dim strRes As String
		Try
			If NTSCDec(edArrotond.Text) = 0 Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128695998129835058, "L'arrotondamento non può essere pari a zero."))
				edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
				Exit Sub
			End If
		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edCodlavo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edCodlavo.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try

			' The lookup returns False and puts its message in strRes. On failure the code goes
			' back to "0" and its label is cleared. On success sDescriz fills the label.
			' edCodlavOut, edCodlsar and edPromo use the same pattern.
			If Not oCleElar.edCodlavo_Validated(NTSCInt(edCodlavo.Text), sDescriz, strRes) Then
				oApp.MsgBoxErr(strRes)
				edCodlavo.Text = "0"
				lbXx_Codlavo.Text = ""
			Else
				lbXx_Codlavo.Text = sDescriz
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edCodlavOut_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edCodlavOut.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try

			' Same check and reset pattern as edCodlavo_Validated, using
			' oCleElar.edCodlavOut_Validated.
			If Not oCleElar.edCodlavOut_Validated(NTSCInt(edCodlavOut.Text), sDescriz, strRes) Then
				oApp.MsgBoxErr(strRes)
				edCodlavOut.Text = "0"
				lbXx_CodlavOut.Text = ""
			Else
				lbXx_CodlavOut.Text = sDescriz
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edCodtpro_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodtpro.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try
			' A failed lookup and a valid code of "0" both leave edScadprom set to the literal
			' 31/12/2099 and disabled. Only a valid non-zero code passes edScadprom to
			' GctlSetVisEnab.
			If Not oCleElar.edCodtpro_Validated(NTSCInt(edCodtpro.Text), sDescriz, strRes) Then
				oApp.MsgBoxErr(strRes)
				edCodtpro.Text = "0"
				lbXx_Codtpro.Text = ""
				edScadprom.Text = IntSetDate("31/12/2099")
				edScadprom.Enabled = False
			Else
				lbXx_Codtpro.Text = sDescriz
				' Compares the raw text, so after a failed lookup the text is "0" and both
				' branches give the same result for edScadprom.
				If edCodtpro.Text = "0" Then
					edScadprom.Text = IntSetDate("31/12/2099")
					edScadprom.Enabled = False
				Else
					GctlSetVisEnab(edScadprom, False)
				End If
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edConto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edConto.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try

			' Two extra flags come from the elaboration type. The first is 1 for types 3 and 7,
			' the second is 1 for types 2 and 6, otherwise each is 0. For example, type 6 passes
			' (0, 1), and type 1 passes (0, 0).
			If Not oCleElar.edConto_Validated(NTSCInt(edConto.Text), _
										sDescriz, strRes, _
										If(NTSCInt(cbTipoElaborazione.SelectedValue) = 3 OrElse NTSCInt(cbTipoElaborazione.SelectedValue) = 7, 1, 0), _
										If(NTSCInt(cbTipoElaborazione.SelectedValue) = 2 OrElse NTSCInt(cbTipoElaborazione.SelectedValue) = 6, 1, 0)) Then
				oApp.MsgBoxErr(strRes)
				edConto.Text = "0"
				lbXx_Conto.Text = ""
			Else
				lbXx_Conto.Text = sDescriz
			End If
			' The destination is reset to -1 after every account validation, passed or failed.
			' edCoddest_Validated looks destinations up against edConto.Text, so a destination
			' kept from the previous account would not be checked again.
			edCoddest.Text = "-1"
			lbDescoddest.Text = ""
		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edCoddest_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edCoddest.Validated
		Dim sDescriz1 As String = ""
		Dim oTb1 As DataTable
		Dim StrErr As String

		Try
			'condizione inserita col F9 per avviare il filtro Destinazioni diverse
			'ma il filtro ha i due textzoomda testo ancora vuoti (senza conti di default di testata
			'documento), qui si esce e non si  propone niente nell'edit e semre col F9,
			'non si apre la parte xtraFiltra, intanto si esce, X NON AFFOGARE (cit.)
			If oCleElar Is Nothing Then Exit Sub

			' Zero and negative codes, including the -1 set by the resets, only clear the label
			' and skip the database lookup.
			If NTSCInt(edCoddest.Text) <= 0 Then
				lbDescoddest.Text = ""
				Exit Sub
			End If

			oTb1 = Nothing
			' Looks the code up in "DESTDIV" and passes the current account text as an extra
			' argument. A failed lookup resets the field to -1, not 0, which matches the other
			' resets of this field.
			If Not oMenu.ValCodiceDb(edCoddest.Text, DittaCorrente, _
														   "DESTDIV", "N", _
														   sDescriz1, oTb1, _
														   edConto.Text, "", "") Then
				oApp.MsgBoxInfo(oApp.Tr(Me, 130584436125707623, "Attenzione!" & ControlChars.CrLf & _
																"Destinazione diversa inesistente."))
				edCoddest.Text = "-1"
				lbDescoddest.Text = ""
			Else
				lbDescoddest.Text = sDescriz1
			End If
		Catch Err As Exception
			StrErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edDatagg_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edDatagg.Validated
		Dim strRes As String
		Try


			'Setta Precedente cambio del listino Partenza
			If NTSCInt(edValpar.Text) <> 0 Then
				oCleElar.CercaCambioDiOggi(NTSCInt(edValpar.Text), edDatagg.Text, edCambiopar.Text)
			End If

			'Setta Precedente cambio del listino Elaborazione
			If NTSCInt(edValelab.Text) <> 0 Then
				oCleElar.CercaCambioDiOggi(NTSCInt(edValelab.Text), edDatagg.Text, edCambioelab.Text)
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edListelab_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
		Handles edListelab.Validated
		Try
			' ckAggiornalistini is offered only when the elaboration list is 1, and a box that is
			' already checked is left alone. Any other list value unchecks and hides it, so it
			' cannot stay checked while hidden.
			If NTSCInt(edListelab.Text) = 1 Then
				If ckAggiornalistini.Checked = False Then
					GctlSetVisEnab(ckAggiornalistini, True)
				End If
			Else
				ckAggiornalistini.Checked = False
				ckAggiornalistini.Visible = False
			End If
		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edValelab_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edValelab.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try
			' Compares the raw text with "0", so "00" still goes to the lookup. Exactly "0" skips
			' it, fixes the rate at "1" and disables the rate field.
			If edValelab.Text <> "0" Then
				If Not oCleElar.edValelab_Validated(NTSCInt(edValelab.Text), sDescriz, strRes) Then
					oApp.MsgBoxErr(strRes)
					edValelab.Text = "0"
					lbXx_Valelab.Text = ""
					edCambioelab.Text = "1"
					edCambioelab.Enabled = False

				Else
					' After a valid currency, the rate field is passed to GctlSetVisEnab and
					' CercaCambioDiOggi is called with the current date, the same call
					' edDatagg_Validated makes.
					GctlSetVisEnab(edCambioelab, False)
					oCleElar.CercaCambioDiOggi(NTSCInt(edValelab.Text), edDatagg.Text, edCambioelab.Text)
					lbXx_Valelab.Text = sDescriz
				End If
			Else
				edValelab.Text = "0"
				lbXx_Valelab.Text = ""
				edCambioelab.Text = "1"
				edCambioelab.Enabled = False
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edValpar_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edValpar.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try
			' Same flow as edValelab_Validated, for the starting currency and its rate field
			' edCambiopar.
			If edValpar.Text <> "0" Then
				If Not oCleElar.edValpar_Validated(NTSCInt(edValpar.Text), sDescriz, strRes) Then
					oApp.MsgBoxErr(strRes)
					edValpar.Text = "0"
					lbXx_Valpar.Text = ""
					edCambiopar.Text = "1"
					edCambiopar.Enabled = False

				Else

					GctlSetVisEnab(edCambiopar, False)
					oCleElar.CercaCambioDiOggi(NTSCInt(edValpar.Text), edDatagg.Text, edCambiopar.Text)

					lbXx_Valpar.Text = sDescriz

				End If
			Else
				edValpar.Text = "0"
				lbXx_Valpar.Text = ""
				edCambiopar.Text = "1"
				edCambiopar.Enabled = False
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edPromo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPromo.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""

		Try

			'controllo che ci sia una promozione passata dalla dittattice a sar
			If Not oCleElar.edCodtpro_Validated(NTSCInt(edPromo.Text), sDescriz, strRes) Then
				oApp.MsgBoxErr(strRes)
				edPromo.Text = "0"
				lbDesPromo.Text = ""
			Else
				lbDesPromo.Text = sDescriz
			End If
			' Runs after the reset, so lPromo becomes 0 when validation fails and the entered code
			' when it passes.
			oCleElar.lPromo = NTSCInt(edPromo.Text)

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub edCodlsar_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles edCodlsar.Validated
		Dim sDescriz As String = ""
		Dim strRes As String = ""
		Try

			' Same check and reset pattern as edCodlavo_Validated, using
			' oCleElar.edCodlsar_Validated.
			If Not oCleElar.edCodlsar_Validated(NTSCInt(edCodlsar.Text), sDescriz, strRes) Then
				oApp.MsgBoxErr(strRes)
				edCodlsar.Text = "0"
				lbDescodlsar.Text = ""
			Else
				lbDescodlsar.Text = sDescriz
			End If

		Catch Err As Exception
			strRes = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub cbTipoElaborazione_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
				Handles cbTipoElaborazione.SelectedValueChanged
		Try
			' Maps type 1 to opGenerico, 2 to opClienti, 3 to opFornitori, 4 to
			' opGenericoDaClienti, 5 to opGenericoDaFornitori, and 6 and 7 to the two
			' CampiSpeciale routines. Any other value changes nothing.
			Select Case NTSCInt(cbTipoElaborazione.SelectedValue)
				Case 1
					opGenerico_CheckedChanged(Nothing, Nothing)

				Case 2
					opClienti_CheckedChanged(Nothing, Nothing)

				Case 3
					opFornitori_CheckedChanged(Nothing, Nothing)

				Case 4
					opGenericoDaClienti_CheckedChanged(Nothing, Nothing)

				Case 5
					opGenericoDaFornitori_CheckedChanged(Nothing, Nothing)

				Case 6
					CampiSpecialeClienteDaGenerico()

				Case 7
					CampiSpecialeFornitoreDaGenerico()

			End Select

		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Not bound with Handles here; the type combo calls it with Nothing arguments. Both list
	''' fields are forced to "1" and disabled, ckAggiornalistini is hidden and unchecked, ckNetto is
	''' cleared, and condition discounts are turned off.
	''' </summary>
	Public Overridable Sub opClienti_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			lbListpar.Enabled = False
			lbListelab.Enabled = False

			GctlSetVisEnab(lbConto, False)
			lbConto.Text = oApp.Tr(Me, 128450577437473574, "Cliente")

			lbListpar1.Enabled = False
			lbListpar2.Enabled = False
			lbListpar3.Enabled = False
			edListpar.Text = "1"
			edListpar.Enabled = False
			edListelab.Text = "1"
			edListelab.Enabled = False

			GctlSetVisEnab(edConto, False)
			GctlSetVisEnab(edCoddest, False)

			' opPercentuale is selected before opRicarico is unchecked and disabled, so the option
			' group still has a choice after opRicarico is switched off.
			If opRicarico.Checked = True Then
				opPercentuale.Checked = True
			End If
			opRicarico.Checked = False
			opRicarico.Enabled = False

			ckAggiornalistini.Checked = False
			ckAggiornalistini.Visible = False
			ckNetto.Enabled = False
			ckNetto.Checked = False

			AbilitaDisabilitaScontiDaCondComm(False)

		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Does the same as opClienti_CheckedChanged and differs only in the translated label key and
	''' text, so changes to one usually belong in both.
	''' </summary>
	Public Overridable Sub opFornitori_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			lbListpar.Enabled = False

			lbListelab.Enabled = False

			GctlSetVisEnab(lbConto, False)
			lbConto.Text = oApp.Tr(Me, 128686435287556449, "Fornitore")

			lbListpar1.Enabled = False
			lbListpar2.Enabled = False
			lbListpar3.Enabled = False
			edListpar.Text = "1"
			edListpar.Enabled = False
			edListelab.Text = "1"
			edListelab.Enabled = False

			GctlSetVisEnab(edConto, False)
			GctlSetVisEnab(edCoddest, False)

			If opRicarico.Checked = True Then
				opPercentuale.Checked = True
			End If
			opRicarico.Checked = False
			opRicarico.Enabled = False

			ckAggiornalistini.Checked = False
			ckAggiornalistini.Visible = False
			ckNetto.Enabled = False
			ckNetto.Checked = False

			AbilitaDisabilitaScontiDaCondComm(False)

		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Unlike the customer and supplier layouts, this leaves the list field values as they are. It
	''' resets the account to "0" and the destination to -1 and clears both labels, so no
	''' account-bound destination is left over.
	''' </summary>
	Public Overridable Sub opGenerico_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			GctlSetVisEnab(lbListpar, False)
			GctlSetVisEnab(lbListelab, False)

			lbConto.Text = oApp.Tr(Me, 128686435412088589, "Conto")
			lbConto.Enabled = False

			GctlSetVisEnab(lbListpar1, False)
			GctlSetVisEnab(lbListpar2, False)
			GctlSetVisEnab(lbListpar3, False)
			GctlSetVisEnab(edListpar, False)
			GctlSetVisEnab(edListelab, False)

			edConto.Text = "0"
			edConto.Enabled = False
			lbXx_Conto.Text = ""
			edCoddest.Text = "-1"
			lbDescoddest.Text = ""

			edCoddest.Enabled = False

			GctlSetVisEnab(opRicarico, False)
			' Set directly, with no check of opRicarico first.
			opPercentuale.Checked = True

			GctlSetVisEnab(ckAggiornalistini, True)

			ckNetto.Enabled = False
			ckNetto.Checked = False

			AbilitaDisabilitaScontiDaCondComm(False)

		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Forces edListpar to "1" and disables it. The elaboration list field is passed to
	''' GctlSetVisEnab instead of being fixed. This is one of the two layouts that call
	''' AbilitaDisabilitaScontiDaCondComm with True.
	''' </summary>
	Public Overridable Sub opGenericoDaClienti_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try

			lbListpar.Enabled = False

			GctlSetVisEnab(lbConto, False)
			lbConto.Text = oApp.Tr(Me, 128686435797032049, "Cliente")

			lbListpar1.Enabled = False
			lbListpar2.Enabled = False
			lbListpar3.Enabled = False
			edListpar.Text = "1"
			edListpar.Enabled = False
			GctlSetVisEnab(edConto, False)
			GctlSetVisEnab(edCoddest, False)

			GctlSetVisEnab(lbListelab, False)
			GctlSetVisEnab(edListelab, False)

			GctlSetVisEnab(ckAggiornalistini, True)
			GctlSetVisEnab(opRicarico, False)
			GctlSetVisEnab(ckNetto, False)
			ckNetto.Checked = False

			AbilitaDisabilitaScontiDaCondComm(True)

		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Same as opGenericoDaClienti_CheckedChanged except that lbListpar is enabled and the label
	''' text differs.
	''' </summary>
	Public Overridable Sub opGenericoDaFornitori_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try

			lbListpar.Enabled = True

			GctlSetVisEnab(lbConto, False)
			lbConto.Text = oApp.Tr(Me, 130372807711481724, "Fornitore")

			lbListpar1.Enabled = False
			lbListpar2.Enabled = False
			lbListpar3.Enabled = False
			edListpar.Text = "1"
			edListpar.Enabled = False
			GctlSetVisEnab(edConto, False)
			GctlSetVisEnab(edCoddest, False)

			GctlSetVisEnab(lbListelab, False)
			GctlSetVisEnab(edListelab, False)

			GctlSetVisEnab(ckAggiornalistini, True)
			GctlSetVisEnab(opRicarico, False)
			GctlSetVisEnab(ckNetto, False)
			ckNetto.Checked = False

			AbilitaDisabilitaScontiDaCondComm(True)

		Catch Err As Exception
			Dim strRes As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

End Class
