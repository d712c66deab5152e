Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Data.SqlClient

Partial Public Class CLECXPRIA
	Inherits CLE__BASN

	''===============================================================================
	'''<summary>
	''' Routine di controllo del campo pa2_codcaca secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_codcaca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim Testo As String = ""
		Dim Tabella As DataTable = New DataTable
		Try
			' A zero code means no posting rule: the description is cleared and the value accepted
			' without a lookup.
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_codcaca") = ""
				Return True
			End If
			
			If Not (oCldPria.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCACA", "N", Testo, Tabella) = True) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129219545205849610, "Causale contabile inesistente")))
				' Putting the current value back as the proposed value leaves the column unchanged
				' when the rule is rejected.
				e.ProposedValue = e.Row.Item("pa2_codcaca")
				Return False
			End If
			
			' deve essere prevista una causale contabile che movimenta sia il DARE che l'AVERE
			If Tabella.Rows(0).Item("tb_pdoppia").ToString.ToUpper <> "E" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129229019660000000, "Sono ammesse solo causali contabili che movimentano sia il DARE che l'AVERE (causale selezionata |" & e.ProposedValue.ToString & "|)")))
				e.ProposedValue = e.Row.Item("pa2_codcaca")
				Return False
			End If
			
			' controllo piano dei conti
			If Tabella.Rows(0).Item("tb_codpcca").ToString.Trim <> "" Then
				' The chart check runs only when the rule names a chart; comparison is
				' case-insensitive and trims the rule's code only.
				If Tabella.Rows(0).Item("tb_codpcca").ToString.Trim.ToUpper <> dttDitta.Rows(0).Item("tb_azcodpcca").ToString.ToUpper Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129229041833251953, "La causale selezionata (|" & e.ProposedValue.ToString & "|) è associata ad un piano dei conti diverso da quello utilizzato dalla ditta in uso!")))
					e.ProposedValue = e.Row.Item("pa2_codcaca")
					Return False
				End If
			End If
			
			' Calls from "PRIN" or "STPN" also require tb_dval and tb_aval both set to "S".
			If strChiamante = "PRIN" Or strChiamante = "STPN" Then ' chiamata da prima nota contabilità generale
				If Tabella.Rows(0).Item("tb_dval").ToString.ToUpper <> "S" Or Tabella.Rows(0).Item("tb_aval").ToString.ToUpper <> "S" Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129231551545742187, "Se chiamato dal programma di 'Prima Nota contabilità generale' la causale selezionata (|" & e.ProposedValue.ToString & "|) deve movimentare il 'Valore' sia in DARE che in AVERE")))
					e.ProposedValue = e.Row.Item("pa2_codcaca")
					Return False
				End If
			End If

			' The description is written only after every check has passed, so a rejected rule
			' leaves the old description.
			e.Row.Item("xx_codcaca") = NTSCStr(Tabella.Rows(0).Item("tb_descaca"))
			Return True

		Catch ex As Exception
			' When the error is raised as an event instead of thrown, the function ends without a
			' Return and yields False, rejecting the change.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		Finally
			' Finally also runs on the early returns, so the lookup table is cleared on every
			' path.
			Tabella.Clear()
		End Try
	End Function

	'''<summary>
	''' Routine di controllo del campo pa2_conto secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		'TESTATA
		Dim Testo As String = ""
		Dim Tabella As DataTable = New DataTable
		Try
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_conto") = ""
				Return True
			End If
			' On success Tabella holds the account row; the fields below read Rows(0) of it.
			If Not (oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGCA", "N", Testo, Tabella) = True) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228723562275390, "Conto DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
				e.ProposedValue = e.Row.Item("pa2_conto").ToString
				Return False
			End If

			MemTabcaca(e.Row)

			e.Row.Item("xx_conto") = Testo
			e.Row.Item("xx_accperi") = NTSCStr(Tabella.Rows(0).Item("ac_accperi"))
			e.Row.Item("xx_richcena") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richcena")))
			e.Row.Item("xx_richcomm") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richcomm")))
			e.Row.Item("xx_richcfam") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richcfam")))
			e.Row.Item("xx_richdivi") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richdivi")))
			e.Row.Item("xx_richstab") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richstab")))
			e.Row.Item("xx_richarti") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richarti")))
			e.Row.Item("xx_richcli") = ConvertiRichiesto(NTSCStr(Tabella.Rows(0).Item("ac_richcli")))

			' An account with no unit of measure stores a single space rather than an empty
			' string.
			e.Row.Item("pa2_unmis") = IIf(NTSCStr(Tabella.Rows(0).Item("ac_unmis")) = "", " ", NTSCStr(Tabella.Rows(0).Item("ac_unmis"))).ToString

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		Finally
			Tabella.Clear()
		End Try
	End Function

	'''<summary>
	''' Routine di controllo del campo pa2_codcena secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_codcena(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim Testo As String = ""
		Try
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_codcena") = ""
				Return True
			End If
			' Only the description is needed here, so no table is passed to the lookup.
			If Not (oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABCENA", "N", Testo) = True) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228187566005859, "Codice centro DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
				e.ProposedValue = e.Row.Item("pa2_codcena").ToString
				Return False
			End If

			e.Row.Item("xx_codcena") = Testo

			' Copying to the counter-entry happens only while its field is still empty, so a value
			' already set there is never overwritten.
			If NTSCInt(e.Row.Item("xx2_codcena")) = 0 Then
				MemTabcaca(e.Row)
				If dttCaca.Rows.Count > 0 Then
					' The copy needs the posting rule flag at "S" and xxa_richcena not "NO"; the
					' next test also excludes "N" and a counter-entry with no account.
					If NTSCStr(dttCaca.Rows(0).Item("tb_acena")) = "S" And NTSCStr(e.Row.Item("xxa_richcena")).ToUpper <> "NO" Then
						If NTSCInt(e.Row.Item("xx2_conto")) <> 0 And NTSCStr(e.Row.Item("xxa_richcena")) <> "N" Then
							e.Row.Item("xx2_codcena") = NTSCInt(e.ProposedValue)
						End If
					End If
				End If
			End If

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

	'''<summary>
	''' Routine di controllo del campo pa2_codcfam secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_codcfam(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim Testo As String = ""
		Try
			' Blank codes are kept as a single space, so an empty entry is turned into " " before
			' the blank test.
			If e.ProposedValue.ToString = "" Then
				e.ProposedValue = " "
			End If
			If e.ProposedValue.ToString = " " Then
				e.Row.Item("xx_codcfam") = ""
				Return True
			End If
			' The value is upper-cased before the lookup, so both this row and the counter-entry
			' receive the upper-case code.
			e.ProposedValue = e.ProposedValue.ToString.ToUpper
			If Not (oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCFAM", "S", Testo) = True) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228204397695312, "Codice linea/famiglia DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
				e.ProposedValue = e.Row.Item("pa2_codcfam").ToString
				Return False
			End If

			e.Row.Item("xx_codcfam") = Testo

			If NTSCStr(e.Row.Item("xx2_codcfam")).Trim = "" Then
				MemTabcaca(e.Row)
				If dttCaca.Rows.Count > 0 Then
					If NTSCStr(dttCaca.Rows(0).Item("tb_acfam")) = "S" And NTSCStr(e.Row.Item("xxa_richcfam")).ToUpper <> "NO" Then
						If NTSCInt(e.Row.Item("xx2_conto")) <> 0 And NTSCStr(e.Row.Item("xxa_richcfam")) <> "N" Then
							e.Row.Item("xx2_codcfam") = NTSCStr(e.ProposedValue)
						End If
					End If
				End If
			End If

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

	'''<summary>
	''' Routine di controllo del campo pa2_commeca secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_commeca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim Testo As String = ""
		Try
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_commeca") = ""
			Else
				If Not (oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "COMMESS", "N", Testo) = True) Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228193980556640, "Codice commessa DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
					e.ProposedValue = e.Row.Item("pa2_commeca").ToString
					Return False
				End If

				e.Row.Item("xx_commeca") = Testo
			End If

			' Sub-job, WBS id and project quantities, values and times belong to the previous job
			' order, so they are reset on every change, including a change to zero.
			e.Row.Item("pa2_subcommeca") = " "
			e.Row.Item("pa2_idwbs") = 0
			e.Row.Item("xx_pmqtares") = 0
			e.Row.Item("xx_pmqtarim") = 0
			e.Row.Item("pa2_pmsalcon") = "C"
			e.Row.Item("xx_pmvalres") = 0
			e.Row.Item("xx_pmvalrim") = 0
			e.Row.Item("xx_pmqtadisda") = 0
			e.Row.Item("xx_pmvaldisda") = 0
			e.Row.Item("xx_pmtemprim") = 0
			' The row still holds the old job order here, so this warning appears only when a
			' non-zero job order is being replaced while bModPM is set.
			If NTSCInt(e.Row.Item("pa2_commeca")) <> 0 And bModPM = True Then
				ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129418065278408203, "Attenzione ! cambiando n. commessa vengono eliminati riferimenti al task-id della commessa !! ")))
			End If
			' Only a non-zero job order is copied to the counter-entry; clearing it here leaves
			' xx2_commeca unchanged.
			If NTSCInt(e.ProposedValue) <> 0 Then
				If NTSCInt(e.Row.Item("xx2_commeca")) = 0 Then
					MemTabcaca(e.Row)
					If dttCaca.Rows.Count > 0 Then
						If NTSCStr(dttCaca.Rows(0).Item("tb_acomm")) = "S" And NTSCStr(e.Row.Item("xxa_richcomm")).ToUpper <> "NO" Then
							If NTSCInt(e.Row.Item("xx2_conto")) <> 0 And NTSCStr(e.Row.Item("xxa_richcomm")) <> "N" Then
								e.Row.Item("xx2_commeca") = NTSCInt(e.ProposedValue)
							End If
						End If
					End If
				End If
			End If
			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

	'''<summary>
	''' Routine di controllo del campo pa2_subcommeca secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_subcommeca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim Testo As String = ""
		Try
			' An empty value is stored as a single space, the blank form used for codes in this
			' row; both blank forms clear the WBS id.
			If NTSCStr(e.ProposedValue) = "" Then
				e.ProposedValue = " "
				e.Row.Item("pa2_idwbs") = 0
				Return True
			ElseIf NTSCStr(e.ProposedValue) = " " Then
				e.Row.Item("pa2_idwbs") = 0
				Return True
			End If
			
			' The sub-job is checked against the job order already in the row, so the job order
			' must be set first.
			If Not (oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "SUBCOMM", "S", Testo, Nothing, e.Row.Item("pa2_commeca").ToString) = True) Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129830365730128492, "Codice subcommessa '|" & e.ProposedValue.ToString & "|' non corretto per la commessa indicata in DARE")))
				e.ProposedValue = e.Row.Item("pa2_subcommeca").ToString
				Return False
			End If

			' A new valid sub-job invalidates any WBS id chosen for the old one, since WBS ids are
			' checked against job order and sub-job together.
			e.Row.Item("pa2_idwbs") = 0

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

	'''<summary>
	''' Routine di controllo del campo pa2_idwbs secondo le norme ntsmodel > da test
	'''La Routine è richiamata dal designer
	''' </summary>
	''' <param name="sender">parametro previsto per modello evento ntsmodel</param>
	''' <param name="e">parametro previsto per modello evento ntsmodel</param>
	'''<history>
	''' </history> ''' <revisionHistory>
	''' <revision date="30/08/2011">
	''' <strong>Estrazione per Bond Eventi ed Errori usati (SSS/NTSMODEL)</strong>
	''' </revision>
	''' </revisionHistory>
	''' <remarks></remarks>
	Public Overridable Function BeforeColUpdate_pa2_idwbs(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim Testo As String = ""
		Try
			' Without bModPM the WBS id is looked up in COMWBS for the row's job order and
			' sub-job; with it, validation is handed to BeforecolUpdate_CheckTaskId.
			If bModPM = False Then
				If NTSCInt(e.ProposedValue) = 0 Then
					e.Row.Item("xx_idwbs") = ""
					Return True
				End If
				If Not (oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "COMWBS", "N", Testo, Nothing, e.Row.Item("pa2_commeca").ToString, e.Row.Item("pa2_subcommeca").ToString) = True) Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129830372048887648, "Codice ID WBS/Task '|" & e.ProposedValue.ToString & "|' non corretto per la commessa e subcommessa indicata in DARE")))
					e.ProposedValue = e.Row.Item("pa2_idwbs").ToString
					Return False
				End If
				e.Row.Item("xx_idwbs") = Testo
			Else
				Return BeforecolUpdate_CheckTaskId(sender, e, True)
			End If

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If
		End Try
	End Function
End Class
