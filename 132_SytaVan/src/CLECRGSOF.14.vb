' Column-change handlers for the header row of a quotation. Most of them check the proposed value
' of one et_ column, write readable text into the matching xx_ column, and set dependent header
' fields or, after asking, the lines. They share the header table dttET, the line table dttEC, the
' flags bNew, bInValidaLead and bModCCC, the account lContoCF and the company strDittaCorrente.
' Messages and yes/no questions go out through ThrowRemoteEvent, and the answer is read back from
' RetValue. Code lookups go through ValCodice or oCldGsof.ValCodiceDb, and every handler ends in
' the same catch, which either rethrows as NTSException or reports the error.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer__COMN
Imports SytaVan.CLDCRGSOF

Partial Public Class CLECRGSOF
   Inherits CLE__BASN

   '------------------------------------------------------------------------------------------
   '------------------------------------------------------------------------------------------




	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_datdoc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Dim args As NTSEventArgs = Nothing

		Try

			'***************************************************************************************************************
			If Not (bDisabilitaCheckAnnoData) Then
				' The proposed date must fall in the year already stored in et_anno, unless
				' bDisabilitaCheckAnnoData is set. For example, a date in the year after et_anno
				' raises the message and returns at once, so the lines warning and the et_datpromo
				' copy are skipped. The proposed date itself is left unchanged.
				Dim iAnnoTesta As Integer = NTSCInt(e.Row.Item("et_anno"))
				If NTSCDate(e.ProposedValue).Year <> iAnnoTesta Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222102500000, "La data del offerta non è inclusa nell'anno indicato")))
					Return True
				End If
			End If
			'***************************************************************************************************************

			If dttEC.Rows.Count > 0 And Not bInValidaLead Then
				' When the quotation already has lines and bInValidaLead is off, the user only
				' gets strMsgCambioDatiTestata, and the change goes on. The same warning appears
				' in several handlers below.
				ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
			End If

			' With bModCCC set, et_datpromo follows the document date.
			If bModCCC Then e.Row.Item("et_datpromo") = e.ProposedValue

			Return True

		Catch ex As Exception
			' Shared error pattern: either rethrow or notify. In the notify branch no Return runs,
			' so the function yields False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_coddest2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Dim blnRetorno As Boolean = False
		Dim strCampo As String = ""
		' dttValCodice is filled by ValCodiceDb with the destination row that is read below. The
		' Finally block releases it.
		Dim dttValCodice As New DataTable

		Try

			'------------------------------------------------------------------------------
			'In questo modo mi trovo quando viene impostato uno zero senza azionare l'errore 
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_coddest2") = ""
			Else
				' ValCodiceDb gets the code as text, the current company, table DESTDIV and
				' lContoCF as text. strCampo is passed along and is rebuilt below from the
				' returned row.
				blnRetorno = oCldGsof.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "DESTDIV", "N", strCampo, dttValCodice, lContoCF.ToString, "", "")
				If Not blnRetorno Then

					' Setting the proposed value back to the current one cancels the edit.
					e.ProposedValue = e.Row.Item(e.Column.ColumnName)

					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222104062500, "Codice destinazione diversa 2 inesistente (oppure codice cliente/fornitore non impostato)")))
					Return False
				End If

				' A successful lookup is expected to fill at least one row.
				With dttValCodice.Rows(0)

					' Description joins name, address and locality, skipping blank parts, e.g.
					' "Rossi", "", "Milano" gives "Rossi - Milano".
					strCampo = NTSCStr(.Item("dd_nomdest")).Trim & _
					IIf(NTSCStr(.Item("dd_inddest")).Trim <> "", " - " & NTSCStr(.Item("dd_inddest")).Trim, "").ToString & _
					IIf(NTSCStr(.Item("dd_locdest")).Trim <> "", " - " & NTSCStr(.Item("dd_locdest")).Trim, "").ToString
				End With

				' The composed text goes only into the display column xx_coddest2. The et_coddest2
				' value stays as proposed.
				e.Row.Item("xx_coddest2") = strCampo


				'------------------------------------------------------------------------------

			End If
			' Both a zero code and a found code end here as accepted.
			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If

		Finally
			' Runs on every exit path, including the early Return False.
			dttValCodice.Clear()
			dttValCodice.Dispose()
		End Try
	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_tipobf(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		' dttCLTIPREC receives the row that ValCodice finds for code TPBF. Its columns drive the
		' scorporo default below.
		Dim dttCLTIPREC As New DataTable
		Dim lCodPaga As Integer
		Dim blnRitorno As Boolean = False
		Try

			' The ValCodice result is not checked; the steps below run even for an invalid type.
			ValCodice(e, "TPBF", "xx_tipobf", oApp.Tr(Me, 127792254788750000, "Tipo bolla/fattura |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttCLTIPREC)

			' When the check fails, the type is reset to 0 and the change reported as rejected.
			If Not Accconf_CheckBeforecolupdate("BF", NTSCInt(e.ProposedValue)) Then
				e.ProposedValue = 0
				Return False
			End If

			' This warning comes after the Accconf check, so it is not shown when that check
			' rejects the type.
			If dttEC.Rows.Count > 0 And Not bInValidaLead Then
				ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
			End If

			' Defaults below apply only to a new quotation.
			If bNew Then 'in caso di nuovo offerta 
				' If the lookup found no row, the table is empty and no scorporo or payment
				' default is set, even for a new quotation.
				If Not dttCLTIPREC Is Nothing Then
					If dttCLTIPREC.Rows.Count > 0 Then

						' The flag is compared case-insensitively. "S" takes scorporo from the
						' type's tb_tscorpo, and any other value takes strPeveScorpo.
						If dttCLTIPREC.Rows(0).Item("tb_new506").ToString.ToUpper = "S" Then
							' Scorporo is only set while the quotation has no lines, so existing
							' line prices keep their basis.
							If dttEC.Rows.Count = 0 Then
								e.Row.Item("et_scorpo") = dttCLTIPREC.Rows(0).Item("tb_tscorpo") 'scorporo da xx_tbtipork
							End If
						Else
							If dttEC.Rows.Count = 0 Then
								e.Row.Item("et_scorpo") = strPeveScorpo 'scorporo da xx_ditte
							End If
						End If

						'Recupero codice pagamento
						'******************************************************************
						If lContoCF <> 0 Then
							' The payment code is looked up by company, account and the proposed
							' type. A result of 0 leaves et_codpaga as it was, and the lookup is
							' skipped when no account is set.
							lCodPaga = oCleComm.LeggiCodpagaCltipb(strDittaCorrente, NTSCInt(lContoCF), NTSCInt(e.ProposedValue))
							If lCodPaga <> 0 Then e.Row.Item("et_codpaga") = lCodPaga
						End If
						'******************************************************************


					End If
				End If
			End If

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		' dttValCodice receives the PAGA row that ValCodice finds. Its discount and
		' collection-charge columns are copied onto the header.
		Dim dttValCodice As New DataTable
		Dim strerror As String = ""

		Try

			ValCodice(e, "PAGA", "xx_codpaga", oApp.Tr(Me, 127792254824687500, "Codice pagamento |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttValCodice)

			' Nothing is copied when the code is not found.
			If dttValCodice.Rows.Count > 0 Then
				' The payment discount tb_scopaga becomes the header payment discount et_scopag.
				e.Row.Item("et_scopag") = NTSCDec(dttValCodice.Rows(0).Item("tb_scopaga"))

				' Collection charges apply only when et_flspinc is "S"; otherwise both the base
				' and the currency amounts are zeroed.
				If (e.Row.Item("et_flspinc").ToString = "S") Then
					e.Row.Item("et_speinc") = NTSCDec(dttValCodice.Rows(0).Item("tb_speinca"))
					' The currency amount is computed only when a currency is set.
					If NTSCInt(e.Row.Item("et_valuta")) <> 0 Then
						' The conversion uses the currency, document date and exchange rate from
						' the first row of dttET. The flag and currency tested just above come
						' from e.Row.
						e.Row.Item("et_speincv") = oCldGsof.ConvImpEur(False, NTSCDec(dttValCodice.Rows(0).Item("tb_speinca")) _
						  , NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
					End If
				Else
					e.Row.Item("et_speinc") = 0
					e.Row.Item("et_speincv") = 0
				End If

			End If
			If strerror <> "" Then ThrowRemoteEvent(New NTSEventArgs(strerror.Substring(0, strerror.Length - 1), ""))

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_codagen(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

		Try
			'------------------------------------------------------------------------------
			ValCodice(e, "CAGE", "xx_codagen", oApp.Tr(Me, 127792254860937500, "Codice agente |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", Nothing)

			' The agent lookup only fills xx_codagen. Its result does not stop the lines warning
			' or the True return.
			If dttEC.Rows.Count > 0 And Not bInValidaLead Then
				ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
			End If

			Return True
			'-----------------------------------------------------------------------------
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		'*****************************************************************************************

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_codagen2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

		Try

			'------------------------------------------------------------------------------
			ValCodice(e, "CAGE", "xx_codagen2", oApp.Tr(Me, 127792255233593750, "Codice agente 2 |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", Nothing)

			' This works like et_codagen, except that it fills xx_codagen2 and shows its own
			' message text.
			If dttEC.Rows.Count > 0 And Not bInValidaLead Then
				ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
			End If

			Return True
			'-----------------------------------------------------------------------------
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		'*****************************************************************************************

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_listino(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Dim strCampo As String = ""

		Try
			'------------------------------------------------------------------------------
			If NTSCInt(e.ProposedValue) < 0 And NTSCInt(e.ProposedValue) <> -2 Then
				' Negative price lists other than -2 are replaced by list 1 and the lookup is
				' skipped. For example, -1 becomes 1 with a message, while -2 goes through to the
				' TABLIST lookup as "-2".
				e.ProposedValue = 1
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128521417299944000, "Listino '-1' non valido")))
			Else
				' The description is written whatever the lookup returns.
				oCldGsof.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABLIST", "N", strCampo, Nothing, "", "", "")
				' strCampo starts empty, so xx_listino gets whatever text ValCodiceDb leaves in
				' it.
				e.Row.Item("xx_listino") = strCampo

				' The lines warning is raised only in this branch, so a list reset to 1 does not
				' also produce it.
				If dttEC.Rows.Count > 0 And Not bInValidaLead Then
					ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
				End If
			End If
			Return True
			'-----------------------------------------------------------------------------
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		'*****************************************************************************************

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_scont1(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Try
			' Both header discounts and the payment discount are handled by CambioScontiTest.
			CambioScontiTest()

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_scont2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Try
			' The proposed value is not passed on, so CambioScontiTest works only from data it
			' reads itself. The same holds for et_scont1 and et_scopag.
			CambioScontiTest()

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_scopag(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Try
			' This shares the discount recalculation with both header discounts.
			CambioScontiTest()

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_codese(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
		Dim args As NTSEventArgs
		' iRiga indexes dttEC while line VAT codes are reset.
		Dim iRiga As Integer = 0

		Try
			'------------------------------------------------------------------------------
			If NTSCInt(e.ProposedValue) = 0 And dttEC.Rows.Count > 0 Then
				' A zero code on a quotation with lines asks first. If the answer is YES, each
				' line gets the VAT code of its article, or 0 when GetMemDttArti finds no article.
				' For example, with three lines where one article is missing, two lines get their
				' article's ar_codiva and one gets 0.
				args = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128740035682583000, "Modificare il Codice IVA su tutte le righe di questa offerta?"))
				ThrowRemoteEvent(args)

				' Any answer other than "YES" leaves every line as it is.
				If args.RetValue = "YES" Then
					For iRiga = 0 To dttEC.Rows.Count - 1
						If GetMemDttArti(NTSCStr(dttEC.Rows(iRiga).Item("ec_codart"))).Rows.Count > 0 Then
							' Reads dttArti, not the table returned by GetMemDttArti, so it relies
							' on that call having loaded the article there.
							dttEC.Rows(iRiga).Item("ec_codiva") = NTSCInt(dttArti.Rows(0).Item("ar_codiva"))
						Else
							' A line whose article cannot be found gets VAT code 0 rather than
							' keeping its old code.
							dttEC.Rows(iRiga).Item("ec_codiva") = 0
						End If

					Next
				End If
			End If

			' Lines are updated only for a valid positive code, and never when et_tipork is "U".
			If ValCodice(e, "CIVA", "xx_codese", oApp.Tr(Me, 127792255204062500, "Codice IVA |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", Nothing) Then

				' A zero code fails the greater-than-zero test here, so after the zero branch
				' above the user is not asked a second time.
				If NTSCInt(e.ProposedValue) > 0 And dttEC.Rows.Count > 0 And dttET.Rows(0).Item("et_tipork").ToString <> "U" Then
					args = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791955669687500, "Modificare il Codice IVA su tutte le righe di questa offerta?"))
					ThrowRemoteEvent(args)

					If args.RetValue = "YES" Then
						' Only the VAT code argument is filled; the other arguments are passed
						' empty or zero.
						CambioDatiTestataInGriglia(NTSCInt(e.ProposedValue), "", "", "", 0, "")
					End If
				End If
			End If
			Return True
			'-----------------------------------------------------------------------------
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		'*****************************************************************************************

	End Function

	'========================================================================================
	Public Overridable Function BeforeColUpdate_TESTA_et_valuta(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

		Try

			' Unlike et_codese, the lookup result is ignored, so the scorporo check below runs
			' even for an unknown currency.
			ValCodice(e, "VALU", "xx_valuta", oApp.Tr(Me, 127792254993750000, "Codice valuta |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", Nothing)

			' Currency and scorporo cannot both be active: the currency is reset to 0 and its
			' description cleared.
			If e.Row.Item("et_scorpo").ToString = "S" And NTSCInt(e.ProposedValue) <> 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222103281250, "Impossibile utilizzare la valuta quando è attivo lo scorporo")))

				' Currency 0 is the value that passes the check, because the test only fires for a
				' non-zero currency.
				e.ProposedValue = 0
				e.Row.Item("xx_valuta") = ""

			End If

			Return True
			'-----------------------------------------------------------------------------
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		'*****************************************************************************************

	End Function


End Class
