' Validates and completes edits to the xx_fe* columns of a row and to the MOVMAG row columns, as
' column-change handlers that take the changing row and its proposed value. Most Before handlers
' follow one pattern: look the code up with ValCodiceDb, then either fill the matching description
' column or raise a remote message and put the row's current value back as the proposed one. The
' lot fields come in a pair kept in step: the numeric xx_felotto and the text xx_felottox. Each
' has Before and After handlers, and each After handler writes the other field.
' Nufe_BeforeColUpdate_MOVMAG dispatches by reflection to a per-column method named after the
' changed column.
Imports System
Imports System.Data
Imports System.Data.OleDb

Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLU_STRINGS
Imports SytaVan.CLU_DATETIME

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

	'==========================================================================================

	'==========================================================================================
	Public Overridable Sub Nufe_BeforeColUpdate_xx_fefase(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim dttFase As New DataTable
		Try

			' NTSCInt is used as a Boolean here, so any non-zero phase is validated and a phase of
			' 0 only clears the phase description.
			If NTSCInt(e.ProposedValue) Then
				If NTSCStr(e.Row("xx_fecodart")).Trim = "" Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132163014935911011, "Indicare il codice articolo prima di indicare la fase.")))
					' Reassigning the row's current value as the proposed value rejects the edit,
					' so the column keeps what it had before.
					e.ProposedValue = e.Row("xx_fefase")
					Exit Sub
				Else
					' The article code is passed as an extra argument, so the phase lookup is
					' scoped to the row's article.
					oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTFASI",
										   "N", "", dttFase, NTSCStr(e.Row("xx_fecodart")), "", "")
					If dttFase.Rows.Count = 0 Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132163015671585456, "Fase inesistente per l'articolo |" & NTSCStr(e.Row("xx_fecodart")) & "|.")))
						e.ProposedValue = e.Row("xx_fefase")
					Else
						e.Row("xx_fedesfase") = dttFase.Rows(0)("af_descr")
						' The phase's stock warehouse replaces xx_femagaz only when
						' bUsaMagStockArticolo is set and af_magstock is non-zero; otherwise the
						' warehouse is left unchanged.
						If bUsaMagStockArticolo AndAlso NTSCInt(dttFase.Rows(0)("af_magstock")) <> 0 Then
							e.Row("xx_femagaz") = NTSCInt(dttFase.Rows(0)("af_magstock"))
						End If
					End If
				End If
			Else
				e.Row("xx_fedesfase") = ""
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' The Finally block runs even after the early Exit Sub, so the lookup table is
			' released on every path.
			dttFase.Clear()
			dttFase.Dispose()
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_xx_felotto(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			If NTSCStr(e.Row("xx_fecodart")).Trim = "" Then
				' With no article, the lot is forced to 0 before the message is raised.
				e.ProposedValue = 0
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132564117657216920, "Attenzione!" & vbCrLf &
										  "Prima di indicare il lotto inserire il cod. articolo")))
				Exit Sub
			End If
			' A non-blank lot is refused when xx_fegeslotti is anything other than "S", and the
			' lot is reset to 0.
			If NTSCStr(e.ProposedValue).Trim <> "" AndAlso NTSCStr(e.Row("xx_fegeslotti")) <> "S" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133882360311581816, "Attenzione!" & vbCrLf &
										  "Impossibile indicare il lotto su un articolo non gestito a lotti.")))
				e.ProposedValue = 0
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_AfterColUpdate_xx_felotto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim dttAnaLotti As New DataTable
		Try
			' A lot of 0 clears both the text lot and its description, and no lookup is made.
			If NTSCInt(e.ProposedValue.ToString) = 0 Then
				e.Row("xx_felottox") = ""
				e.Row("xx_fedeslotto") = ""
				Return
			End If
			oCldDocu.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANALOTTI", "S",
								   "", dttAnaLotti, NTSCStr(e.Row("xx_fecodart")), "", "")
			If dttAnaLotti.Rows.Count = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132564113876640550, "Attenzione!" & vbCrLf &
										  "Codice lotto inesistente")))
				' When the lot code is unknown, the row's lot is written back as 0 instead of
				' keeping the rejected number.
				e.Row("xx_felotto") = 0
				e.Row("xx_fedeslotto") = ""
				Return
			End If
			e.Row("xx_fedeslotto") = NTSCStr(dttAnaLotti.Rows(0)("alo_descr"))
			' xx_felottox is assigned only when it differs from the stored alo_lottox, so an
			' unchanged text lot is not written again.
			If NTSCStr(e.Row("xx_felottox")) <> NTSCStr(dttAnaLotti.Rows(0)("alo_lottox")) Then
				e.Row("xx_felottox") = NTSCStr(dttAnaLotti.Rows(0)("alo_lottox"))
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttAnaLotti.Clear()
			dttAnaLotti.Dispose()
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_xx_felottox(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strRetTrovato As String = ""
		Dim dttAnaLotti As New DataTable
		Try

			' The article check and the lots-managed check apply only to a non-blank value, so
			' clearing the lot is always accepted.
			If NTSCStr(e.ProposedValue).Trim <> "" AndAlso NTSCStr(e.Row("xx_fecodart")).Trim = "" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132564083215831492, "Attenzione!" & vbCrLf &
										  "Indicare il codice articolo prima di indicare il lotto.")))
				e.ProposedValue = e.Row("xx_felottox")
				Exit Sub
			End If
			If NTSCStr(e.ProposedValue).Trim <> "" AndAlso NTSCStr(e.Row("xx_fegeslotti")) <> "S" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133882359194178036, "Attenzione!" & vbCrLf &
										  "Impossibile indicare il lotto su un articolo non gestito a lotti.")))
				e.ProposedValue = e.Row("xx_felottox")
				Exit Sub
			End If
			' The uniqueness test runs only with bLottoUnivoco set, and only when documents
			' already issued are included or the document is not issued. On failure the proposed
			' lot becomes blank and the remaining formatting is skipped.
			If bLottoUnivoco Then
				If bLottoUnivocoCheckDocEmessi OrElse Not bDocEmesso Then
					If oCldDocu.LottoxCheckLottoUnivoco(strDittaCorrente, NTSCStr(e.Row("ec_codart")), NTSCStr(e.ProposedValue), strRetTrovato) = False Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129526281562842028, "Attenzione!" & vbCrLf &
												  "Test lotto univoco:" & vbCrLf &
												  "Il lotto |" & NTSCStr(e.ProposedValue) & "|, impostato sull'articolo |" & strCodart & "|, è già stato utilizzato per l'articolo |" & strRetTrovato & "|.")))
						e.ProposedValue = ""
						Exit Sub
					End If
				End If
			End If

			' When bLottoNew is False, the text lot must be numeric.
			If bLottoNew = False AndAlso NTSCStr(e.ProposedValue) <> "" Then
				If Not IsNumeric(e.ProposedValue) Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132564083636401040, "Attenzione!" & vbCrLf &
										  "Il codice lotto deve essere un numero compreso tra 0 e 999999999")))
					e.ProposedValue = ""
					Return
				End If
				' The number is formatted with a nine-zero mask, so "123" becomes "000000123".
				e.ProposedValue = NTSCInt(e.ProposedValue).ToString("".PadLeft(9, "0"c))
				' A value that reduces to zero, such as "0" (formatted as "000000000"), is stored
				' as blank instead.
				If NTSCInt(e.ProposedValue) = 0 Then
					e.ProposedValue = ""
				End If
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttAnaLotti.Clear()
			dttAnaLotti.Dispose()
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_AfterColUpdate_xx_felottox(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim nLotto As Integer = 0
		Dim strCodiceStato As String = ""

		Dim strMsg As String = ""
		Dim dttAnaLotti As New DataTable
		Try
			' A blank text lot means no lot, so the numeric lot is set to 0.
			If NTSCStr(e.ProposedValue) = "" Then
				e.Row("xx_felotto") = 0
				Exit Sub
			End If
			oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ANALOTTIX", "S",
								  "", dttAnaLotti, NTSCStr(e.Row("xx_fecodart")), "", "")
			' An unknown text lot is created rather than rejected. The state code comes from the
			' account in the first header row, and the creation uses the document date from that
			' same row.
			If dttAnaLotti.Rows.Count = 0 Then
				dttAnaLotti.Clear()
				dttAnaLotti.Dispose()
				oCldDocu.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_conto")), strDittaCorrente, "ANAGRA", "N",
											  "", dttAnaLotti, "", "", "")
				If dttAnaLotti.Rows.Count > 0 Then
					strCodiceStato = NTSCStr(dttAnaLotti.Rows(0)("an_stato")).Trim
				End If
				dttAnaLotti.Clear()
				dttAnaLotti.Dispose()
				' CreaAnalottiDaLottox returns the new numeric lot through nLotto and a message
				' through strMsg. A False result is reported together with that message.
				If oCleComm.CreaAnalottiDaLottox(strDittaCorrente,
												 NTSCStr(e.Row("xx_fecodart")),
												 NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString,
												 NTSCStr(e.ProposedValue), strCodiceStato, nLotto, strMsg) = False Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132564089974290714, "Attenzione!" & vbCrLf &
										  "Codice lotto inesistente.") & vbCrLf & strMsg))
					e.Row("xxo_lottox") = ""
					Exit Sub
				End If
				' A non-empty strMsg after a successful creation is still shown to the user.
				If strMsg <> "" Then
					ThrowRemoteEvent(New NTSEventArgs("", strMsg))
				End If
				'== se guardando in input dal generatore di righe da ordini ==
				If (bInImportRigheOrd OrElse VisMsg()) AndAlso Not oApp.Batch AndAlso bApriAnalottiDopoNew Then
					ThrowRemoteEvent(New NTSEventArgs("APRIANALO:", NTSCStr(e.Row("ec_codart")) & "§" &
														NTSCStr(nLotto) & "§" & If(Not bAnalottiDopoNewInModifica, "0", "1")))
				End If
			Else
				nLotto = NTSCInt(dttAnaLotti.Rows(0)("alo_lotto"))
			End If

			' The numeric lot is written only when it changes, whether it came from an existing
			' lot or from the newly created one.
			If NTSCInt(e.Row("xx_felotto")) = nLotto Then Exit Sub
			e.Row("xx_felotto") = nLotto
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttAnaLotti.Clear()
			dttAnaLotti.Dispose()
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_xx_fecomm(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim dttComm As New DataTable
		Try
			' A non-zero job is validated against COMMESS and its co_descr1 fills xx_fedescomm; a
			' zero job clears that description.
			If NTSCInt(e.ProposedValue) Then
				oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "COMMESS", "N",
										   "", dttComm, "", "", "")
				If dttComm.Rows.Count = 0 Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132173329131551890, "Commessa inesistente.")))
					e.ProposedValue = e.Row("xx_fecomm")
				Else
					e.Row("xx_fedescomm") = dttComm.Rows(0)("co_descr1")
				End If
			Else
				e.Row("xx_fedescomm") = ""
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttComm.Clear()
			dttComm.Dispose()
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_xx_feubic(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		' strUbica starts as the proposed location and is passed to TrascodificaUbicazione. Its
		' value after the call decides the stored location.
		Dim strUbica As String = e.ProposedValue.ToString
		
		Try
						
			If NTSCStr(e.ProposedValue) <> "" Then
				If NTSCStr(e.Row("xx_fecodart")).Trim = "" Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132163017482704967, "Indicare il codice articolo prima di indicare l'ubicazione.")))
					e.ProposedValue = e.Row("xx_feubic")
					Exit Sub
				End If
				' A location is accepted only for articles whose xx_fegesubic is "S"; any other
				' article gets a message and the edit is reverted.
				If NTSCStr(e.Row("xx_fegesubic")) = "S" Then
					If TrascodificaUbicazione(NTSCInt(e.Row("xx_femagaz")), strUbica, True, True, True) Then
						' When the converted location equals twelve dashes, the proposed value is
						' left as typed; otherwise the converted text replaces it.
						If strUbica <> "".PadRight(12, "-"c) Then
							e.ProposedValue = strUbica
						End If
					Else
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128874502996866378, "Ubicazione inesistente per il magazzino |" & NTSCInt(e.Row("xx_femagaz")) & "|.")))
						e.ProposedValue = e.Row("xx_feubic")
					End If
				Else
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132163055874951601, "L'articolo |" & NTSCStr(e.Row("xx_fecodart")) & "| non gestisce le ubicazioni, impossibile indicarla.")))
					e.ProposedValue = e.Row("xx_feubic")
				End If
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_xx_femagaz(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strMsg As String = ""
		Dim dttTabMaga As DataTable
		Try
			' Here validity comes from ValCodiceDb's Boolean result rather than from a row count.
			' On success, the strMsg it returns is used as the warehouse description.
			If NTSCInt(e.ProposedValue) Then
				If Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABMAGA", "N",
										  strMsg, dttTabMaga, "", "", "") Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132163089801074430, "Codice magazzino inesistente.")))
					e.ProposedValue = e.Row("xx_femagaz")
				Else
					e.Row("xx_fedesmagaz") = strMsg
				End If
			Else
				e.Row("xx_fedesmagaz") = ""
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	'--------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_xx_fecodcena(ByVal sendeer As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strMsg As String = ""
		Dim dttTabCena As DataTable
		Try
			' This follows the same pattern as the warehouse handler, applied to the cost centre
			' and its description column xx_fedescena.
			If NTSCInt(e.ProposedValue) Then
				If Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCENA", "N",
										  strMsg, dttTabCena, "", "", "") Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132515457879846235, "Codice centro CA inesistente.")))
					e.ProposedValue = e.Row("xx_fecodcena")
				Else
					e.Row("xx_fedescena") = strMsg
				End If
			Else
				e.Row("xx_fedescena") = ""
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	'==========================================================================================
	Public Overridable Sub Nufe_BeforeColUpdate_MOVMAG(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strMsg As String = ""
		Try
			' When the value is unchanged, the column name is recorded in upper case in
			' strPrevCelValue, followed by ";" (for example "MM_CODART;"), and no further check
			' runs.
			If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString, e) Then
				strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If
			' A failed CheckCellaShort is turned into an exception, which the Catch below passes
			' to GestErr, so no per-column handler runs.
			If Not CheckCellaShort(e, strMsg) Then Throw New NTSException(strMsg)

			' ---- Routing sulla colonna cambiata
			Dim strFuncName As String = "Nufe_BeforeColUpdate_MOVMAG_" & e.Column.ColumnName.ToLower
			Dim CustomFunction As Reflection.MethodInfo = Me.GetType().GetMethod(strFuncName)
			If CustomFunction IsNot Nothing Then
				CustomFunction.Invoke(Me, New Object() {sender, e})
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	'------------------------------------------------------------------------------------------
	Public Overridable Sub Nufe_BeforeColUpdate_MOVMAG_mm_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim dttArtico As New DataTable
		Try
			' A blank article code means the article is not coded, so its description and unit of
			' measure are cleared.
			If NTSCStr(e.ProposedValue).Trim = "" Then
				' --- articolo non codificato
				e.Row("mm_desart") = ""
				e.Row("mm_ump") = ""
			Else
				' --- Controllo esistenza in archivio articoli
				oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S",
									  "", dttArtico, "", "", "")
				' An unknown article only raises a message. The proposed code stays in place, and
				' mm_desart and mm_ump keep their previous values.
				If dttArtico.Rows.Count = 0 Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132162193908200860, "Codice articolo inesistente.")))
				Else
					e.Row("mm_desart") = NTSCStr(dttArtico.Rows(0)("ar_descr"))
					e.Row("mm_ump") = NTSCStr(dttArtico.Rows(0)("ar_unmis"))
				End If
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttArtico.Clear()
			dttArtico.Dispose()
		End Try
	End Sub
	'-------------------------------------------------------------------------------------------

End Class
