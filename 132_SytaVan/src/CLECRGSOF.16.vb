' Validates and propagates edits to the header row of an offer whose lines live in dttEC. Most
' BeforeColUpdate handlers reject a value by putting the current column value back into
' e.ProposedValue and returning False. Some ask the user through a MSG_YESNO remote event and, on
' "YES", copy the new header value onto every line. AfterColUpdate_TESTA is the shared
' after-change entry point: it marks the header as changed, notifies the UI, then uses reflection
' to call the AfterColUpdate_TESTA_<column> handler if one exists. The handlers share flags such
' as bInSalvataggio, bModCCC, bNonDisabilita, bNoCambioDataContratto and strPrevCelValue.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

#Region "Varibili Pubbliche"

#End Region


#Region "Events"

#Region "BeforeColUpdate"


	''' <summary>
	''' When the offer has lines, asks whether to copy the new delivery-days value, converted with
	''' NTSCInt, into ec_consggconf on every line. Answering no changes only the header, and the
	''' header change is accepted in both cases.
	''' </summary>
	Public Overridable Function BeforeColUpdate_TESTA_et_consggconf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			If dttEC.Rows.Count > 0 Then
				Dim args As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128928283843283751, "Modificare il campo 'GG di consegna da conferma' su tutte le righe di questa offerta?"))
				Me.ThrowRemoteEvent(args)
				If args.RetValue = "YES" Then
					For i As Int32 = 0 To dttEC.Rows.Count - 1
						dttEC.Rows(i).Item("ec_consggconf") = NTSCInt(e.ProposedValue)
					Next
				End If
			End If
			Return True

		Catch ex As Exception
			' Shared error path: rethrow as NTSException when GestErrorCallThrow asks for it,
			' otherwise report through a remote event. The function then ends without a Return, so
			' VB gives back the default False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	''' <summary>
	''' Skipped while bInSalvataggio is set, so values written during save are not checked. Setting
	''' the column to "S" is refused only when et_rilasciato is exactly "N"; the old value is
	''' restored.
	''' </summary>
	Public Overridable Function BeforeColUpdate_TESTA_et_abband(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			If bInSalvataggio = True Then Return True
			If dttEC.Rows.Count > 0 Then
				If e.ProposedValue.ToString = "S" Then
					If NTSCStr(e.Row.Item("et_rilasciato")) = "N" Then
						Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128928119700525890, "Non è possibile rifiutare una offerta" & vbNewLine & "che non sia rilasciata.")))
						e.ProposedValue = e.Row.Item(e.Column.ColumnName)
						Return False
					Else
						Dim args As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128928283804689754, "Modificare il campo 'rifiutato' su tutte le righe di questa offerta?"))
						Me.ThrowRemoteEvent(args)
						' Only the last argument carries the new value, and the other arguments
						' are passed as zero or empty strings.
						If args.RetValue = "YES" Then CambioDatiTestataInGriglia(0, "", "", "", 0, e.ProposedValue.ToString)
					End If
				Else
					' Clearing the flag asks about the lines only when the header is released;
					' otherwise only the header changes.
					If NTSCStr(e.Row.Item("et_rilasciato")) = "S" Then
						Dim args As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128928283887659035, "Modificare il campo 'rifiutato' su tutte le righe di questa offerta?"))
						Me.ThrowRemoteEvent(args)
						If args.RetValue = "YES" Then CambioDatiTestataInGriglia(0, "", "", "", 0, e.ProposedValue.ToString)
					End If
				End If
			End If
			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_rilasciato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			If bInSalvataggio = True Then Return True

			' Reset on every call so that only the rejection below leaves bNonDisabilita True for
			' the caller to read afterwards.
			bNonDisabilita = False
			If e.ProposedValue.ToString = "S" Then
				' Releasing stamps the current user's name and today's short date string on the
				' header.
				e.Row.Item("et_oprila") = oApp.User.Nome
				e.Row.Item("et_datrila") = Now.ToShortDateString
			Else
				' se ho delle righe confermate e/o rifiutate, non posso togliere il campo rilasciato
				Dim arr As DataRow()
				' Any line with ec_confermato or ec_abband equal to 'S' blocks un-releasing.
				arr = dttEC.Select("(ec_confermato = 'S' Or ec_abband = 'S')")
				If arr.Length > 0 Then
					Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128928283978753368, "L'offerta presenta righe confermate e/o rifiutate," & vbNewLine & "pertanto deve rimanere nello stato rilasciato.")))
					e.ProposedValue = e.Row.Item(e.Column.ColumnName)
					bNonDisabilita = True
					Return False
				Else
					' A successful un-release clears the release stamp to DBNull rather than an
					' empty value.
					e.Row.Item("et_oprila") = System.DBNull.Value
					e.Row.Item("et_datrila") = System.DBNull.Value
				End If
			End If
			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_datconf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			If dttEC.Rows.Count > 0 Then
				' The date is offered for propagation only when the header is confirmed and the
				' new value is not blank. Clearing the date or editing an unconfirmed offer never
				' touches the lines.
				If NTSCStr(e.Row.Item("et_confermato")) = "S" Then
					If NTSCStr(e.ProposedValue) <> "" Then
						Dim args As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128941303518805268, "Modificare la data di conferma su tutte le righe di questa offerta?"))
						Me.ThrowRemoteEvent(args)
						If args.RetValue = "YES" Then
							For i As Int32 = 0 To dttEC.Rows.Count - 1
								dttEC.Rows(i).Item("ec_datconf") = NTSCDate(e.ProposedValue)
							Next
						End If
					End If
				End If
			End If
			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_opnomeinc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim args As NTSEventArgs = Nothing
		Try

			'Se inserito valore blank metto uno spazio altrimenti mi da id su secondo e settimo digit
			If e.ProposedValue.ToString = "" Then
				e.ProposedValue = " "
			End If

			' The operator name is checked by the UI through the CHKOPERAT: event. A "NO" reply
			' blanks the value to a single space and rejects the change.
			args = New NTSEventArgs("CHKOPERAT:", e.ProposedValue.ToString())
			Me.ThrowRemoteEvent(args)
			If args.RetValue = "NO" Then
				e.ProposedValue = " "
				Return False
			End If

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_organig(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim dt As New DataTable
		Try
			' Zero means no person, so the description column is cleared and the change is
			' accepted without a lookup.
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_organig") = ""
				Return True
			End If

			' GetOrganig fills dt. Only the first returned row is used below.
			GetOrganig(NTSCStr(e.ProposedValue), dt)

			If dt.Rows.Count = 0 Then
				Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130474639785441882, "La persona non esiste")))
				e.ProposedValue = e.Row.Item("et_organig")
				Return False
			End If

			'Controllo se azienda della persona = lead dell'OFF
			If (NTSCInt(dt.Rows(0).Item("og_codlead")) <> NTSCInt(e.Row.Item("et_codlead"))) Then
				Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130474640355904363, "Questa persona lavora per un'altra azienda.")))
				e.ProposedValue = e.Row.Item("et_organig")
				Return False
			End If

			' Builds the display text from the two description fields with a space between them,
			' then trims. For example, "A" and "" gives "A", not "A ".
			e.Row.Item("xx_organig") = (NTSCStr(dt.Rows(0).Item("og_descont")) + " " + NTSCStr(dt.Rows(0).Item("og_descont2"))).Trim()

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function


	Public Overridable Function BeforeColUpdate_TESTA_et_codtes(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			' ValidaContratto decides the value that is finally stored, using the value column and
			' its matching xx_ display column. The codtes2 to codtes6 handlers below follow the
			' same pattern with their own column pair.
			e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "et_codtes", "xx_codtes")

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_codtes2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "et_codtes2", "xx_codtes2")

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_codtes3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "et_codtes3", "xx_codtes3")

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_codtes4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "et_codtes4", "xx_codtes4")

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_codtes5(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "et_codtes5", "xx_codtes5")

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_codtes6(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "et_codtes6", "xx_codtes6")

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_datpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			' Asks for confirmation only when bModCCC is set and the offer already has lines.
			If bModCCC = False Then Return True
			If dttEC.Rows.Count = 0 Then Return True

			Dim args As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130597599410480073, "Il cambio della data promozione comporterà il caricamento dei contratti validi a quella data e l'annullamento delle promozioni precedentemente applicate." & vbNewLine & "Procedere con il cambio di data?"))
			Me.ThrowRemoteEvent(args)
			If args.RetValue = "YES" Then
			Else
				' Declining restores the old date but still returns True, so the edit is reverted
				' rather than refused. bNoCambioDataContratto records the refusal for later code.
				e.ProposedValue = e.Row.Item("et_datpromo")
				bNoCambioDataContratto = True
			End If
			Return True

		Catch ex As Exception
			' Unlike the other handlers, an error here is only logged through GestError, with no
			' rethrow and no remote event.
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Function

	Public Overridable Function BeforeColUpdate_TESTA_et_orpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			If bModCCC = False Then Return True
			If dttEC.Rows.Count = 0 Then Return True

			' Same flow as the promotion date: a "NO" restores et_orpromo and sets
			' bNoCambioDataContratto, and "YES" lets the new time through.
			Dim args As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130597607273744390, "Il cambio dell'ora promozione comporterà il caricamento delle promozioni valide in quella fascia oraria e quindi l'annullamento delle promozioni precedentemente applicate." & vbNewLine & "Procedere con il cambio di orario?"))
			Me.ThrowRemoteEvent(args)
			If args.RetValue = "YES" Then
			Else
				e.ProposedValue = e.Row.Item("et_orpromo")
				bNoCambioDataContratto = True
			End If
			Return True

		Catch ex As Exception
			Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Function
#End Region

#Region "AfterColUpdate"

	Public Overridable Sub AfterColUpdate_TESTA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

		' Changes made while unloading or with validation switched off skip all after-change
		' processing, including the change flag.
		If bInUnload = True Then Exit Sub
		If bNonValidare = True Then Exit Sub

		Try
			' strPrevCelValue holds uppercase column names, each ended by ";". A listed column is
			' removed once and its change is ignored. For example, with "ET_CODLEAD;ET_SCONT1;"
			' and column et_scont1, IndexOf gives 11 and 10 characters are removed, leaving
			' "ET_CODLEAD;".
			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If

			bHasChangesET = True
			' The UI is told which table and column changed, with the two names joined by "§".
			Me.ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName))

			If bEndEditET = True Then
				e.Row.EndEdit()
				e.Row.EndEdit()
			End If

			' The handler name uses the lowercase column name, and GetMethod only finds public
			' members with that exact spelling. A column without a matching handler is simply not
			' processed further.
			Dim strMethodName As String = "AfterColUpdate_TESTA_" + e.Column.ColumnName.ToLower
			Dim mi As Reflection.MethodInfo = Me.GetType().GetMethod(strMethodName)
			If Not mi Is Nothing Then
				' Exec Method
				mi.Invoke(Me, New Object() {sender, e})
			End If
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Sub

	Public Overridable Function AfterColUpdate_TESTA_et_codlead(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			' A new lead clears the contact person, because that person belongs to the previous
			' company. The customer's contracts are then reloaded.
			e.Row.Item("et_organig") = 0
			CaricaContrattiCliente()

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function

	Public Overridable Function AfterColUpdate_TESTA_et_scont1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Try
			Dim drEC As DataRow
			' Every line is recalculated with the new header discount before CalcolaTotali runs.
			' Reversing this order would compute totals from stale line values.
			For Each drEC In dttEC.Rows
				SettaValoriRiga(drEC)
			Next
			CalcolaTotali()
			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			End If
			Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
		End Try
	End Function
#End Region

#End Region

End Class
