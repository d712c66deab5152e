' Business logic for statistic definitions kept in TABDWIM. It checks whether a chosen scenario is
' allowed by the enabled modules, proposes and validates statistic numbers, and maintains the
' shared DWFILT filter table. GetMaxTabdwim feeds its proposed number into CheckAggg, which
' records the update type and number in nAggTipoAggiornamento and lAggNumord. AggioFiltri writes
' filter rows and RicercaDwfilt reads them back; both find the current row by company, lCoddwim
' and lInfiProgr. FiltriTipo and GetCodFromVal convert between one-letter condition codes and
' operator text. Each method either rethrows errors as NTSException or raises them as a remote
' event, depending on GestErrorCallThrow.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDDWQVDA
Imports System.Reflection

Partial Public Class CLEDWQVDA
	Inherits CLE__BASE


    ''' <summary>
    ''' Returns False and raises a remote message when the scenario's module is not enabled. Returns
    ''' True for any code not listed below, including 1 and 6.
    ''' </summary>
    Public Overridable Function CheckScenarioAttivo(ByVal strcbScenario As String) As Boolean
		Try
			' TIPI SCENARI:
			Select Case CLN__STD.NTSCInt(strcbScenario.Split(" "c)(0))
				Case 3, 4			'CRM
					If Not Me.bModuloCRM Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129138936640764156, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo crm non abilitato")))
						Return False
					End If
				Case 2, 5, 10	' CRM e Customer Service
					' This case is blocked only when both CRM and customer service are off; either
					' module alone is enough.
					If Not Me.bModuloCRM And Not Me.bSsceModuloAS Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129138937563022480, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo crm o customer service non abilitato")))
						Return False
					End If
				Case 7				'Contabilità analitica
					If Not Me.bModuloCI Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129138937721472148, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo contabilità analitica non abilitato")))
						Return False
					End If
				Case 8				'Contabilità
					' This passes when either general accounting module is on and bTrattaCG is
					' set. With bModuloCG False, bModuloCGE True and bTrattaCG True, the condition
					' is (False) Or False, so the scenario is allowed.
					If (Not Me.bModuloCG And Not Me.bModuloCGE) Or Not Me.bTrattaCG Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129138938142441976, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo contabilità generale o contabilità generale easy non abilitato o opzione registro non attivata")))
						Return False
					End If
				Case 9				'Customer Service
					If Not Me.bSsceModuloAS Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129138938270264292, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo customer service non abilitato")))
						Return False
					End If
				Case 11				'Contabilità generale - CE
					If (Not Me.bModuloCG And Not Me.bModuloCGE) Or Not Me.bTrattaCG Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129138939139549798, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo contabilità generale o contabilità generale easy non abilitato o opzione registro non attivata")))
						Return False
					End If
				Case 12				'Contabilità analitica DC
					If Not Me.bModSupCAE Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418237804122153, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo contabilità analitica DC non abilitato")))
						Return False
					End If

				Case 13				'Preconsuntivo DC
					If Not Me.bModSupCAE Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130051354402551280, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo contabilità analitica DC non abilitato")))
						Return False
					End If

				Case 14			'Tesoreria e Flussi Finanziari
					If Not Me.bModSupTEN Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130051354570052352, "Attenzione scenario non selezionabile" & vbCrLf & "Modulo tesoreria e flussi finanziari non abilitato")))
						Return False
					End If


			End Select
			Return True

		Catch ex As Exception
			' When the error is not rethrown it is raised as a remote event, and the function ends
			' without a Return, so a Boolean function yields False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

    Public Overridable Function GetMaxTabdwim(ByRef ds As DataSet) As Boolean
        Try
            ' The literal 0 is passed to the ByRef parameter, so the proposed number is thrown
            ' away and only ds and the success flag reach the caller.
            Return Me.GetMaxTabdwim(ds, 0)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                ' azioni nel caso di gestione errore.

            End If
        Finally

            'azioni in ogni caso.
        End Try
    End Function

	''' <summary>
	''' Fills ds with the highest statistic code found and sets nProposta to the next free number.
	''' It returns True on success.
	''' </summary>
	Public Overridable Function GetMaxTabdwim(ByRef ds As DataSet, ByRef nProposta As Integer) As Boolean
		Try
            Dim MyRetAl As New ArrayList(New Object() {ds, nProposta})
            Dim ret As Object = Nothing
            ' A custom override receives ds and nProposta in MyRetAl. Item 1 is copied back
            ' because the override may change the proposal.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), MyRetAl, ret) Then
                nProposta = CInt(MyRetAl.Item(1))
                Return CBool(ret)
            End If

            ' SOLNONEX users query with zero bounds, all other users with 1000 and the 10000 to
            ' 20000 range.
            If CheckUtenteNTS() Then
                ' The code after this call reads ds.Tables("TABDWIM"), so the query must leave ds
                ' filled with that table, even when ds arrives as Nothing.
                oCldQvda.GetMaxTabdwim(strDittaCorrente, 0, ds, 0, 0)
            Else
                oCldQvda.GetMaxTabdwim(strDittaCorrente, 1000, ds, lSOLNONEXTabdwimRange1Da, lSOLNONEXTabdwimRange1A)
            End If
            ' An empty table or a blank Masscodd counts as no statistic yet, and the proposal
            ' becomes 0.
            If ds.Tables("TABDWIM").Rows.Count = 0 Or (NTSCStr(ds.Tables("TABDWIM").Rows(0).Item("Masscodd")) = "") Then
                nProposta = 0
            Else
                Dim nMass As Integer = NTSCInt(ds.Tables("TABDWIM").Rows(0).Item("Masscodd"))
                ' A max of 1000 makes the proposal jump to lSOLNONEXTabdwimRange1Da (10000) rather
                ' than 1001.
                If nMass = 1000 Then
                    'raggiunto il massimo della gestione standard
                    nProposta = lSOLNONEXTabdwimRange1Da
                Else
                    ' For example, a Masscodd of 57 gives a proposal of 58.
                    nProposta = nMass + 1
                End If
            End If

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	Public Overridable Function GetTabdwim(ByVal stredNumord As String, ByRef ds As DataSet) As Boolean
		Try
			' The text number is converted to an integer for the lookup. Scenario 0 and False are
			' fixed here, unlike the scenario-specific lookup in CheckAggg.
			CType(oCleComm, CLELBMENU).GetTabdwim(strDittaCorrente, NTSCInt(stredNumord), 0, False, ds)
			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	''' <summary>
	''' Validates the statistic number before an update and records what kind of update to run. If
	''' neither option is set, it returns True and leaves both fields untouched.
	''' </summary>
	Public Overridable Function CheckAggg(ByVal stredNumord As String, ByVal bopStatistica0 As Boolean, ByVal bopStatistica1 As Boolean) As Boolean
		Dim dsTmp As DataSet = Nothing
		Dim nMaxNumord As Integer = 0
		Dim nProposta As Integer = 0
		Dim strMsg As String = ""
		Try
			' The first option wins: the update type is 0 and the number is not checked at all.
			If bopStatistica0 Then
				Me.nAggTipoAggiornamento = 0
				Return True
			End If
			If bopStatistica1 Then
				' Only the exact text "0" is rejected here.
				If stredNumord = "0" Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129150439179786872, "Statistica obbligatoria.")))
					Return False
				End If
				' A new record, or one being saved, is checked against the proposed next number.
				' An existing record being edited must instead already exist for the current
				' scenario.
				If bNew Or (Not bNew And bFileSalva) Then
					' dsTmp starts as Nothing and is filled here. The returned success flag is
					' ignored, so only nProposta matters.
					GetMaxTabdwim(dsTmp, nProposta)
					nMaxNumord = nProposta
					If Not CheckNumStatisticaStandardNTS(stredNumord) Then
						Return False
					End If
					' Typing the proposed number skips the existence check, because that number is
					' free by construction. For example, with proposal 58, typing 58 passes, while
					' typing 40 fails if statistic 40 already exists.
					If NTSCInt(stredNumord) <> nMaxNumord Then
						CType(oCleComm, CLELBMENU).GetTabdwim(strDittaCorrente, NTSCInt(stredNumord), 0, False, dsTmp)
						If dsTmp.Tables("TABDWIM").Rows.Count > 0 Then
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129150437536712972, "Statistica già esistente.")))
							Return False
						End If
					End If
				Else
					' Here the lookup is filtered by nTipoScenario, with True, so a statistic
					' belonging to another scenario counts as missing.
					CType(oCleComm, CLELBMENU).GetTabdwim(strDittaCorrente, NTSCInt(stredNumord), nTipoScenario, True, dsTmp)
					If dsTmp.Tables("TABDWIM").Rows.Count = 0 Then
						strMsg = oApp.Tr(Me, 130427230154222050, "Statistica inesistente per lo scenario indicato")
						' Only scenarios 1 to 5 and 7 get a descriptive suffix. Any other scenario
						' shows the bare message.
						Select Case nTipoScenario
							Case 1
								strMsg = strMsg & oApp.Tr(Me, 130427230376254721, " (Ciclo attivo/passivo)")
							Case 2
								strMsg = strMsg & oApp.Tr(Me, 130427230689694227, " (CRM Leads)")
							Case 3
								strMsg = strMsg & oApp.Tr(Me, 130427230715319391, " (CRM Opportunità)")
							Case 4
								strMsg = strMsg & oApp.Tr(Me, 130427230801726194, " (CRM Attività)")
							Case 5
								strMsg = strMsg & oApp.Tr(Me, 130427230781257313, " (CRM Offerta)")
							Case 7
								strMsg = strMsg & oApp.Tr(Me, 130427230835007657, " (Contabilità Analitica)")
						End Select
						ThrowRemoteEvent(New NTSEventArgs("", strMsg))
						Return False
					End If
				End If
				Me.nAggTipoAggiornamento = 1
				' In the edit branch nMaxNumord stays 0 and "0" was already rejected, so the typed
				' number is normally stored. In the new or saving branch, a typed number equal to
				' the proposal stores the proposal.
				If NTSCInt(stredNumord) <> nMaxNumord Then
					Me.lAggNumord = NTSCInt(stredNumord)
				Else
					stredNumord = NTSCStr(nMaxNumord)
					Me.lAggNumord = NTSCInt(nMaxNumord)
				End If
			End If
			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	Public Overridable Function CheckCalc() As Boolean
		Try
            ' Sets bColonneCalcolate according to whether any calculated-column rows are loaded.
            ' The return value is True whenever no error occurs.
            If dsDwcamcalShared.Tables("DWCAMCAL").Rows.Count = 0 Then
                bColonneCalcolate = False
            Else
                bColonneCalcolate = True
            End If

            Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	Public Overridable Function AggioFiltri(ByVal strNot As String, ByVal strNull As String, _
											ByVal strTipo As String, ByVal stredValore1 As String, ByVal stredValore2 As String, _
											ByVal strAppo As String, ByVal strAlias As String, _
											ByVal bckData1 As Boolean, ByVal bckData2 As Boolean, _
											ByVal strcbData1 As String, _
											ByVal strcbData2 As String) As Boolean
		Try
			' With bckFi_readonly passed as True, the filter is stored with fi_readonly "N".
			Return AggioFiltri(strNot, strNull, strTipo, stredValore1, stredValore2, strAppo, strAlias, bckData1, bckData2, strcbData1, strcbData2, True)
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

    ''' <summary>
    ''' Writes one filter condition into the shared DWFILT table, updating the current row in edit
    ''' mode 1 or appending a new row otherwise.
    ''' </summary>
    Public Overridable Function AggioFiltri(ByVal strNot As String, ByVal strNull As String, _
                                        ByVal strTipo As String, ByVal stredValore1 As String, ByVal stredValore2 As String, _
                                        ByVal strAppo As String, ByVal strAlias As String, _
                                        ByVal bckData1 As Boolean, ByVal bckData2 As Boolean, _
                                        ByVal strcbData1 As String, ByVal strcbData2 As String, _
                                        ByVal bckFi_readonly As Boolean) As Boolean
        Try
            Dim oRetAl As Object = Nothing
            Dim MyRetAl As New ArrayList(New Object() {strNot, strNull, strTipo, stredValore1, stredValore2, strAppo, strAlias, bckData1, bckData2, strcbData1, strcbData2, bckFi_readonly})
            ' When a custom override handles the call, its result is returned and none of the
            ' table work below runs.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), MyRetAl, oRetAl) Then
                Return CBool(oRetAl)
            End If
            Dim oRow() As DataRow
            Dim nMaxProgr As Integer = 0
            Dim strValore1 As String = ""
            Dim strValore2 As String = ""
            Dim dsTmp As DataSet = Nothing
            ' Each checkbox chooses whether its value comes from the date combo or from the free
            ' edit box.
            If bckData1 Then
                strValore1 = strcbData1
            Else
                strValore1 = stredValore1
            End If

            If bckData2 Then
                strValore2 = strcbData2
            Else
                strValore2 = stredValore2
            End If

            If Me.nInfiEditmode = 1 Then
                oRow = dsDwfiltShared.Tables("DWFILT").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND fi_coddwim = " & _
                                                                lCoddwim & " AND fi_progr = " & lInfiProgr)
                ' If no row matches, nothing is changed and the method still returns True.
                If oRow.Length <> 0 Then
                    oRow(0).Item("fi_not") = strNot
                    oRow(0).Item("fi_null") = strNull
                    ' fi_tipocond stores operator text such as " >= ", not the one-letter code.
                    ' GetCodFromVal maps it back.
                    oRow(0).Item("fi_tipocond") = FiltriTipo(strTipo)
                    oRow(0).Item("fi_val1") = strValore1
                    oRow(0).Item("fi_val2") = strValore2

                    oRow(0).Item("fi_descrval1") = strAppo

                    ' The flag is inverted: a checked bckFi_readonly stores "N" and an unchecked
                    ' one stores "S".
                    oRow(0).Item("fi_readonly") = IIf(bckFi_readonly, "N", "S").ToString

                End If
            Else
                ' Sorting by fi_progr descending puts the highest progressive first, whatever
                ' order the rows were added in.
                oRow = dsDwfiltShared.Tables("DWFILT").Select("", "fi_progr DESC")

                If oRow.Length > 0 Then
                    nMaxProgr = NTSCInt(oRow(0).Item("fi_progr"))
                Else
                    nMaxProgr = 0
                End If

                ' The new row goes to the end of Rows, so index Count - 1 addresses it in the With
                ' block.
                dsDwfiltShared.Tables("DWFILT").Rows.Add(dsDwfiltShared.Tables("DWFILT").NewRow)
                With dsDwfiltShared.Tables("DWFILT").Rows(dsDwfiltShared.Tables("DWFILT").Rows.Count - 1)
                    .Item("fi_coddwim") = lCoddwim
                    .Item("fi_coddimd") = Me.lInfiCoddimd
                    ' For example, existing progressives 1, 2 and 5 give 6, and an empty table
                    ' gives 1.
                    .Item("fi_progr") = nMaxProgr + 1
                    .Item("fi_not") = strNot
                    .Item("fi_null") = strNull
                    .Item("fi_tipocond") = FiltriTipo(strTipo)
                    .Item("fi_val1") = strValore1
                    .Item("fi_val2") = strValore2
                    .Item("fi_descrval1") = strAppo
                    ' The alias comes from the TABDIME entry for lInfiCoddimd. It is an empty
                    ' string when that lookup fails.
                    If RicercaTabdime(Me.lInfiCoddimd, dsTmp) Then
                        .Item("fi_alias") = NTSCStr(dsTmp.Tables("TABDIME").Rows(0).Item("tb_alias"))
                    Else
                        .Item("fi_alias") = ""
                    End If
                    .Item("fi_readonly") = IIf(bckFi_readonly, "N", "S").ToString
                End With
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                ' azioni nel caso di gestione errore.

            End If
        Finally

            'azioni in ogni caso.
        End Try
    End Function

	''' <summary>
	''' Maps a one-letter condition code to operator text padded with spaces. Any unknown code, or
	''' an error that is not rethrown, yields "".
	''' </summary>
	Public Overridable Function FiltriTipo(ByVal strcbTipo As String) As String
		Dim strTipo As String = ""
		Try
			Select Case strcbTipo
				Case "U"					'=
					strTipo = " = "
				Case "Z"					'<>
					strTipo = " <> "
				Case "A"					'>
					strTipo = " > "
				Case "B"					' <
					strTipo = " < "
				Case "C"					' >=
					strTipo = " >= "
				Case "D"					' <=
					strTipo = " <= "
				Case "L"					' like
					strTipo = " Like "
				Case "T"					' compreso
					strTipo = " Compreso "
			End Select
			Return strTipo
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.
				Return ""
			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	Public Overridable Function GetCodFromVal(ByVal strcbTipo As String) As String
		Dim strTipo As String = ""
		Try
			' Trimming lets the padded text produced by FiltriTipo, such as " <> ", map back to
			' its code "Z". Unmatched text yields "".
			Select Case Trim(strcbTipo)  'devo togliere spazi a sx e a dx
				Case "="
					strTipo = "U"
				Case "<>"
					strTipo = "Z"
				Case ">"
					strTipo = "A"
				Case "<"
					strTipo = "B"
				Case ">="
					strTipo = "C"
				Case "<="
					strTipo = "D"
				Case "Like"
					strTipo = "L"
				Case "Compreso"
					strTipo = "T"
			End Select
			Return strTipo
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.
				Return ""
			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	Public Overridable Function GetTabanaz(ByRef ds As DataSet) As Boolean
		Try
			' Loads the whole TABANAZ table for the current company into ds.
			oCldQvda.LeggiTabellaSemplice(strDittaCorrente, "TABANAZ", ds)
			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function


	Public Overridable Function RicercaDwfilt(ByRef dsTmp As DataSet) As Boolean
		Dim oRow() As DataRow
		Try
			' This uses the same company, lCoddwim and lInfiProgr key as the edit branch of
			' AggioFiltri.
			oRow = dsDwfiltShared.Tables("DWFILT").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND fi_coddwim = " & _
															lCoddwim & " AND fi_progr = " & lInfiProgr)
			If oRow.Length > 0 Then
				' Clone copies only the schema, so dsTmp ends up holding a copy of the single
				' matching row.
				dsTmp = dsDwfiltShared.Clone
				dsTmp.Tables("DWFILT").ImportRow(oRow(0))
				' AcceptChanges marks the imported row as unchanged, so dsTmp reads as a clean
				' snapshot rather than a pending insert.
				dsTmp.AcceptChanges()
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

	''' <summary>
	''' Returns True without doing any other work. Because it is Overridable, a derived class can
	''' supply behaviour here.
	''' </summary>
	Public Overridable Function RidefinisciNomeZoom() As Boolean
		Try

			Return True

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
				' azioni nel caso di gestione errore.

			End If
		Finally

			'azioni in ogni caso.
		End Try
	End Function

End Class
