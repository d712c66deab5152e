' Fills the derived columns of the analytic journal rows held in table PRIANA2 of dsShared, checks
' their totals against the general ledger amounts, turns flag letters into labels and proposes
' rows from the split of a general ledger account. CompilaCampi walks the new and changed rows,
' calling CompilaCampiNonMappati before CompilaColonneRiga2, because the second copies pa2_ values
' that the first sets. CompilaDaAnacent2 adds one row per split line, saving each through Salva,
' then puts any small rounding remainder on the last row. Every method routes its errors through
' GestErrorCallThrow: either an NTSException is thrown, or a remote event is raised and a Boolean
' method returns its default False.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLD__PRIA
Imports SytaVan.CLE__CLISC
Imports SytaVan.CLD__BASE
Imports SytaVan.CLS__ENUMS

Partial Public Class CLECXPRIA
	Inherits CLE__BASN

	''' <summary>
	''' Stops at the first row that fails and returns False, so rows after it keep their old derived
	''' values.
	''' </summary>
	Public Overridable Function CompilaCampi() As Boolean
		Dim dtUltagg As DateTime
		Dim nI As Int32
		Dim draCampi() As DataRow


		' Taken once, so every row filled in one call gets the same pa2_ultagg.
		dtUltagg = DateTime.Now

		Try

			' Only added or modified rows are returned; unchanged and deleted rows are left as
			' they are.
			draCampi = dsShared.Tables("PRIANA2").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
			For nI = 0 To draCampi.Length - 1

				If Not CompilaCampiNonMappati(draCampi(nI), dtUltagg) Then Return False
				If Not CompilaColonneRiga2(draCampi(nI)) Then Return False

			Next

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Sets the columns the user doesn't enter: the company year from the first row of dttTabesco,
	''' the side markers and the signed amounts that are built from the entered ones.
	''' </summary>
	Public Overridable Function CompilaCampiNonMappati(ByRef dtrT As DataRow, ByVal dtUltagg As DateTime) As Boolean
		Try

			' Impostare le colonne non mappate della riga
			'(ovvero quelle che verrebbero inizializzate in una InitNewRowPrincipale che sovrascrittura
			dtrT("pa2_escomp") = NTSCInt(dttTabesco.Rows(0)("tb_codesco"))

			' Each side points to the other: the Dare row (D) refers to row 2, and the Avere row
			' (A) refers to row 1.
			dtrT("pa2_idrigacontrop") = 2
			dtrT("xx2_idrigacontrop") = 1
			dtrT("pa2_darave") = "D"
			dtrT("xx2_darave") = "A"
			dtrT("pa2_riga") = nRigaCg

			dtrT("pa2_integr") = strPnint

			' The Avere amounts are stored negated, so pa2_importoda 100 and xx2_importoda 100
			' give pa2_importo 100 and xx2_importo -100. A null input becomes 0 through NTSCDec.
			dtrT("pa2_importo") = NTSCDec(dtrT("pa2_importoda"))
			dtrT("xx2_importo") = NTSCDec(dtrT("xx2_importoda")) * -1

			dtrT("pa2_impval") = NTSCDec(dtrT("pa2_impvalda"))
			dtrT("xx2_impval") = NTSCDec(dtrT("xx2_impvalda")) * -1

			dtrT("pa2_quant") = NTSCDec(dtrT("pa2_quantda"))
			dtrT("xx2_quant") = NTSCDec(dtrT("xx2_quantda")) * -1

			dtrT("pa2_ultagg") = dtUltagg
			dtrT("pa2_opnome") = oApp.User.Nome

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Copies the entry's keys and header values from the Dare columns to their xx2_ twins, so both
	''' sides of one entry share progr, date, number, document and stamp. Run it after
	''' CompilaCampiNonMappati, or the old escomp, riga, integr, ultagg and opnome values are
	''' copied.
	''' </summary>
	Public Overridable Function CompilaColonneRiga2(ByRef dtrT As DataRow) As Boolean
		Try
			' Mappatura proprietà di CA in quelle di CG
			dtrT("xx2_progr") = dtrT("pa2_progr")
			dtrT("xx2_escomp") = dtrT("pa2_escomp")
			dtrT("xx2_datreg") = dtrT("pa2_datreg")
			dtrT("xx2_numreg") = dtrT("pa2_numreg")
			dtrT("xx2_riga") = dtrT("pa2_riga")
			dtrT("xx2_codcaca") = dtrT("pa2_codcaca")
			dtrT("xx2_codvalu") = dtrT("pa2_codvalu")
			dtrT("xx2_cambio") = dtrT("pa2_cambio")

			dtrT("xx2_origine") = dtrT("pa2_origine")
			dtrT("xx2_mastro") = dtrT("pa2_mastro")

			dtrT("xx2_datdoc") = dtrT("pa2_datdoc")
			dtrT("xx2_numdoc") = dtrT("pa2_numdoc")
			dtrT("xx2_alfdoc") = dtrT("pa2_alfdoc")

			dtrT("xx2_note") = dtrT("pa2_note")

			dtrT("xx2_integr") = dtrT("pa2_integr")

			dtrT("xx2_ultagg") = dtrT("pa2_ultagg")
			dtrT("xx2_opnome") = dtrT("pa2_opnome")

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Only callers PRIN and STPN are checked; any other caller passes. The sum covers every row of
	''' PRIANA2, not just the changed ones. Example: CG 100 with rows 60 and 39.99 gives 99.99,
	''' which does not match.
	''' </summary>
	Public Overridable Function TestGlobaliCgCa() As Boolean

		Dim nI As Int32 = 0
		Dim dTotImporto As Decimal = 0
		Dim dTotImpval As Decimal = 0
		Dim ntsM As NTSEventArgs = Nothing

		Try

			' PRIN asks the user and can go on; STPN only reports the mismatch and fails. With
			' dsShared Nothing, both totals stay 0 and are still compared.
			If strChiamante = "PRIN" Or strChiamante = "STPN" Then
				If Not dsShared Is Nothing Then
					For nI = 0 To dsShared.Tables("PRIANA2").Rows.Count - 1

						dTotImporto = dTotImporto + NTSCDec(dsShared.Tables("PRIANA2").Rows(nI)("pa2_importoda"))
						dTotImpval = dTotImpval + NTSCDec(dsShared.Tables("PRIANA2").Rows(nI)("pa2_impvalda"))

					Next
				End If

				If dTotImporto <> dImportoCG Then
					If strChiamante = "PRIN" Then
						ntsM = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129231609872597656, "Totale non corrispondente (CG: |" + dImportoCG.ToString(oApp.FormatImporti) + "|, CA: |" + dTotImporto.ToString(oApp.FormatImporti) + "|): confermi ugualmente ?"))
						ThrowRemoteEvent(ntsM)
						' Only an explicit "NO" reply stops the save; any other reply goes on.
						If ntsM.RetValue = "NO" Then Return False

					Else
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129235849376103515, "Totale non corrispondente (CG: |" + dImportoCG.ToString(oApp.FormatImporti) + "|, CA: |" + dTotImporto.ToString(oApp.FormatImporti) + "|).")))
						Return False
					End If
				End If
				If dTotImpval <> dImpvalCG Then
					If strChiamante = "PRIN" Then
						ntsM = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129231609890214843, "Totale in valuta non corrispondente (CG: |" + dImpvalCG.ToString(oApp.FormatImporti) + "|, CA: |" + dTotImpval.ToString(oApp.FormatImporti) + "|): confermi ugualmente ?"))
						ThrowRemoteEvent(ntsM)
						If ntsM.RetValue = "NO" Then Return False
					Else
						ThrowRemoteEvent(New NTSEventArgs("", "Totale in valuta non corrispondente (CG: |" + dImpvalCG.ToString(oApp.FormatImporti) + "|, CA: |" + dTotImpval.ToString(oApp.FormatImporti) + "|)."))
						Return False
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

	''' <summary>
	''' Case-insensitive: "s", "n" and "o" get the translated labels, and any other value comes back
	''' unchanged. After a handled error, strOut still holds strIn.
	''' </summary>
	Public Overridable Function ConvertiRichiesto(ByVal strIn As String) As String
		Dim strOut As String = strIn

		Try

			Select Case strIn.ToUpper
				Case "S"
					strOut = oApp.Tr(Me, 129234846179785156, "Si")              'SI
				Case "N"
					strOut = oApp.Tr(Me, 129234846302099609, "No")              'NO
				Case "O"
					strOut = oApp.Tr(Me, 129234846313212890, "Opz")              'OPZ
				Case Else
					strOut = strIn

			End Select

		Catch ex As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If

		End Try

		Return strOut

	End Function

	''' <summary>
	''' For PRIN only, adds one PRIANA2 row for each anacent2 line of account lContoCg, splitting
	''' dImportoCG and dImpvalCG by anc2_perc.
	''' </summary>
	Public Overridable Function CompilaDaAnacent2() As Boolean
		Dim drT As DataRow
		Dim drNewNrg As DataRow
		Dim drCurr As DataRow
		Dim dtAna2 As New DataTable
		' Nothing for a Decimal is 0, so both totals start from zero.
		Dim dTotRiaImpCA As Decimal = Nothing
		Dim dTotRiaImpvalCA As Decimal = Nothing


		Try

			If strChiamante <> "PRIN" Then Return True
			If nCodcacaNewRow = Nothing Then Return True

			If Not oCldPria.GetAnacent2(strDittaCorrente, lContoCg, dtAna2) Then Return False
			' If the account has no split lines, nothing is proposed and the call succeeds.
			If dtAna2.Rows.Count = 0 Then Return True
			If nCodcacaNewRow = Nothing Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129439794433330078, "Dovrebbero essere proposte delle righe di CA, ma nella causale di CG non è stata indicata la causale di CA da utilizzare.")))
				Return False
			End If

			For Each drT In dtAna2.Rows

				' Aggiunta di una riga in PRIANA2
				dsShared.Tables("PRIANA2").Rows.Add(dsShared.Tables("PRIANA2").NewRow)
				' Rows.Add appends, so the row just added is the last one.
				drNewNrg = dsShared.Tables("PRIANA2").Rows(dsShared.Tables("PRIANA2").Rows.Count - 1)

				drNewNrg("pa2_codcaca") = nCodcacaNewRow

				Me.MemTabcaca(dsShared.Tables("PRIANA2").Rows(dsShared.Tables("PRIANA2").Rows.Count - 1))

				' The analytic account goes on the same side as the general ledger line: the Dare
				' columns when strDaraveCG is "D", otherwise the Avere ones.
				If strDaraveCG = "D" Then
					drNewNrg("pa2_conto") = drT("anc2_contoca")
				Else
					drNewNrg("xx2_conto") = drT("anc2_contoca")
				End If

				' A code is copied only when the analytic causal enables it for that side ("S")
				' and the row's request flag is not "NO". The same rule is repeated for each code
				' and side below.
				If NTSCStr(dttCaca.Rows(0)("tb_dcena")).ToUpper = "S" And NTSCStr(drNewNrg("xx_richcena")).ToUpper <> "NO" Then
					drNewNrg("pa2_codcena") = drT("anc2_codcena")
				End If
				If NTSCStr(dttCaca.Rows(0)("tb_acena")).ToUpper = "S" And NTSCStr(drNewNrg("xxa_richcena")).ToUpper <> "NO" Then
					drNewNrg("xx2_codcena") = drT("anc2_codcena")
				End If

				If NTSCStr(dttCaca.Rows(0)("tb_dcfam")).ToUpper = "S" And NTSCStr(drNewNrg("xx_richcfam")).ToUpper <> "NO" Then
					drNewNrg("pa2_codcfam") = drT("anc2_codcfam")
				End If
				If NTSCStr(dttCaca.Rows(0)("tb_acfam")).ToUpper = "S" And NTSCStr(drNewNrg("xxa_richcfam")).ToUpper <> "NO" Then
					drNewNrg("xx2_codcfam") = drT("anc2_codcfam")
				End If

				If NTSCStr(dttCaca.Rows(0)("tb_ddivi")).ToUpper = "S" And NTSCStr(drNewNrg("xx_richdivi")).ToUpper <> "NO" Then
					drNewNrg("pa2_coddivi") = drT("anc2_coddivi")
				End If
				If NTSCStr(dttCaca.Rows(0)("tb_adivi")).ToUpper = "S" And NTSCStr(drNewNrg("xxa_richdivi")).ToUpper <> "NO" Then
					drNewNrg("xx2_coddivi") = drT("anc2_coddivi")
				End If

				If NTSCStr(dttCaca.Rows(0)("tb_dstab")).ToUpper = "S" And NTSCStr(drNewNrg("xx_richstab")).ToUpper <> "NO" Then
					drNewNrg("pa2_codstab") = drT("anc2_codstab")
				End If
				If NTSCStr(dttCaca.Rows(0)("tb_astab")).ToUpper = "S" And NTSCStr(drNewNrg("xxa_richstab")).ToUpper <> "NO" Then
					drNewNrg("xx2_codstab") = drT("anc2_codstab")
				End If

				' Calcola prima l'importo in valuta 
				drNewNrg("pa2_impvalda") = ArrDbl(dImpvalCG * NTSCDec(drT("anc2_perc")) / 100, oCldPria.TrovaNdec(0))
				' Calcola poi l'importo in euro e arrotondalo
				drNewNrg("pa2_importoda") = ArrDbl(dImportoCG * NTSCDec(drT("anc2_perc")) / 100, oCldPria.TrovaNdec(0))
				' Totalizza il dare in valuta e quello in euro

				dTotRiaImpCA = dTotRiaImpCA + ArrDbl(dImportoCG * NTSCDec(drT("anc2_perc")) / 100, oCldPria.TrovaNdec(0))
				' The totals add the rounded shares, so any gap from the CG amount is rounding
				' alone. Example: 100 split 33.33% three ways gives 33.33 each, a total of 99.99
				' and a gap of -0.01.
				dTotRiaImpvalCA = dTotRiaImpvalCA + ArrDbl(dImpvalCG * NTSCDec(drT("anc2_perc")) / 100, oCldPria.TrovaNdec(0))

				drNewNrg = Nothing

				' Each proposed row is saved as soon as it is built. On failure that row is
				' deleted and accepted, which drops it from the table, but rows saved earlier
				' stay.
				If Not Salva(False) Then
					dsShared.Tables("PRIANA2").Rows(dsShared.Tables("PRIANA2").Rows.Count - 1).Delete()
					dsShared.Tables("PRIANA2").AcceptChanges()
					Return False
				End If

			Next

			' Se la riga non e' in errore
			'	aggiungi la differenza da versare sull'ultima riga che ha ripartito la CG
			'	ignora quei casi in cui supera il margine consentito
			If dsShared.Tables("PRIANA2").Rows.Count > 0 Then

				' The last row of the table is the last proposed row, and it takes the remainder:
				' in the 99.99 example, 33.33 becomes 33.34.
				drCurr = dsShared.Tables("PRIANA2").Rows(dsShared.Tables("PRIANA2").Rows.Count - 1)

				' The adjustment is made only for a nonzero gap of at most 0.05; larger gaps are
				' left as computed.
				If dImportoCG <> 0 And dTotRiaImpCA - dImportoCG <> 0 And Math.Abs(dTotRiaImpCA - dImportoCG) <= 0.05 Then
					If (dTotRiaImpCA - dImportoCG) > 0 Then
						drCurr("pa2_importoda") = NTSCDec(drCurr("pa2_importoda")) - (dTotRiaImpCA - dImportoCG)
					Else
						drCurr("pa2_importoda") = NTSCDec(drCurr("pa2_importoda")) + (dImportoCG - dTotRiaImpCA)
					End If
				End If
				If dTotRiaImpvalCA <> 0 And dTotRiaImpvalCA - dImpvalCG <> 0 And Math.Abs(dTotRiaImpvalCA - dImpvalCG) <= 0.05 Then
					If (dTotRiaImpvalCA - dImpvalCG) > 0 Then
						drCurr("pa2_impvalda") = NTSCDec(drCurr("pa2_impvalda")) - (dTotRiaImpvalCA - dImpvalCG)
					Else
						drCurr("pa2_impvalda") = NTSCDec(drCurr("pa2_impvalda")) + (dImpvalCG - dTotRiaImpvalCA)
					End If
				End If

				' When the causal's tb_aval flag is "S", the Avere side takes the same amounts as
				' the adjusted Dare side.
				If dttCaca.Rows.Count > 0 Then
					If NTSCStr(dttCaca.Rows(0)("tb_aval")) = "S" Then
						drCurr("xx2_importoda") = NTSCDec(drCurr("pa2_importoda"))
						drCurr("xx2_impvalda") = NTSCDec(drCurr("pa2_impvalda"))
					End If
				End If

				' Re-derives the signed amounts of the adjusted row in the same way as
				' CompilaCampiNonMappati, with Avere negated.
				drCurr("pa2_importo") = NTSCDec(drCurr("pa2_importoda"))
				drCurr("xx2_importo") = NTSCDec(drCurr("xx2_importoda")) * -1

				drCurr = Nothing

				If Not Salva(False) Then Return False

			End If
			' Marks all rows unchanged, so a later CompilaCampi does not pick up the proposed rows
			' again.
			dsShared.Tables("PRIANA2").AcceptChanges()

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
			End If

		Finally
			' Runs on every exit, including the early returns and errors.
			dtAna2.Clear()
		End Try

	End Function


End Class
