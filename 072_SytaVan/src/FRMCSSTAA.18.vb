' Builds the SQL filter condition for this print form from the state of its option buttons, check
' boxes and edit fields. The checked opTipoStampa option picks the table whose company code starts
' the condition. It also decides which groups of column filters are appended with " AND ".
' oCleStaa is shared state: it supplies saved filter strings, which its TraduciWhere method merges
' in, and the CRM access settings that add a final restriction. The result is either a complete
' condition or, after any exception, an empty string.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNS_GLOB
Imports SytaVan.CLN__SQL
Imports SytaVan.CLNSVAR_BASE


Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

	''' <summary>
	''' Returns a condition fragment without the WHERE keyword, built up in strSql. Numeric boxes
	''' use 0 to mean no filter and text boxes use blank. Date and number ranges use their full
	''' default bounds to mean no filter. Value check boxes work by exclusion: an unticked box
	''' removes rows with that value. On any exception the error goes to CLN__STD.GestError and the
	''' function returns "", so callers never receive a partial condition.
	''' </summary>
	Public Overridable Function ComponiWhere() As String
		' fLen and i are reused in each subject-text block. They first hold the positions of "*"
		' and "?" from InStr, which is 0 when the character is absent. After that, fLen becomes
		' the padding count and i the loop counter.
		Dim fLen, i As Integer
		Dim strSql As String
		Dim strMaxstr, strStrAppo As String
		Try
			' Starting from an empty string matters because the origin blocks below assign strSql
			' instead of appending to it.
			strSql = ""
			'*********************************************************
			'***   Origine  -  Leads
			'*********************************************************
			If CBool(opTipoStampa0.Checked) Or CBool(opTipoStampa1.Checked) Or CBool(opTipoStampa12.Checked) Then
				' Options 0, 1 and 12 base the condition on nnchiam. The origin blocks assign
				' rather than append, so if several of these tests were true, the last one's table
				' prefix would be the one kept. DittaCorrente passes through CStrSQL, as every
				' text value in this method does, to become an SQL string literal.
				strSql = " nnchiam.codditt = " & CLN__STD.CStrSQL(DittaCorrente)
			End If

			'*********************************************************
			'***   Origine  -  Mailings
			'*********************************************************
			If CBool(opTipoStampa2.Checked) Or CBool(opTipoStampa4.Checked) Then
				' Options 2 and 4 base the condition on attprevc.
				strSql = " attprevc.codditt = " & CLN__STD.CStrSQL(DittaCorrente)

			End If

			'*********************************************************
			'***   Origine  -  Attivita' conclusa
			'*********************************************************
			If CBool(opTipoStampa3.Checked) Or CBool(opTipoStampa5.Checked) Then
				' Options 3 and 5 base the condition on attconsc.
				strSql = " attconsc.codditt = " & CLN__STD.CStrSQL(DittaCorrente)

			End If

			'*********************************************************
			'***   Origine  -  Contatti
			'*********************************************************
			If CBool(opTipoStampa6.Checked) Or CBool(opTipoStampa7.Checked) Or CBool(opTipoStampa8.Checked) Or CBool(opTipoStampa9.Checked) Then
				' Options 6 to 9 base the condition on nnmatrics.
				strSql = " nnmatrics.codditt = " & CLN__STD.CStrSQL(DittaCorrente)

			End If

			'*********************************************************
			'***   Origine  -  Contratti
			'*********************************************************
			If CBool(opTipoStampa10.Checked) Or CBool(opTipoStampa11.Checked) Then
				' Options 10 and 11 base the condition on nncontras.
				strSql = " nncontras.codditt = " & CLN__STD.CStrSQL(DittaCorrente)

			End If


			' The saved lead filter and the two code filters apply to options 0 to 5 and 12 only.
			' Options 6 to 11 skip this block.
			If CBool(opTipoStampa0.Checked) Or CBool(opTipoStampa1.Checked) Or CBool(opTipoStampa2.Checked) _
				 Or CBool(opTipoStampa3.Checked) Or CBool(opTipoStampa4.Checked) Or CBool(opTipoStampa5.Checked) Or CBool(opTipoStampa12.Checked) Then
				' The saved filter is used only when its check box is ticked and the string is not
				' blank. TraduciWhere receives the clause built so far, and its return value
				' replaces strSql entirely. So this call must come right after the base condition
				' and before the appended terms below, or those terms would be handed to it as
				' well.
				If CBool(ckSelFiltriLeads.Checked) And (Trim(oCleStaa.strWhereSQLFxle) <> "") Then
					strSql = oCleStaa.TraduciWhere(oCleStaa.strWhereSQLFxle, strSql)
				End If
				' The box text goes through CLng, and zero means no filter. Text that CLng cannot
				' convert raises an exception, which ends the method through the Catch with an
				' empty result. The same holds for every CLng and CInt field below.
				If CLng(edCodlead.Text) <> 0 Then
					strSql = strSql & " AND " & "op_codlead" & " = " & CLng(edCodlead.Text)
				End If
				If CLng(edCodchia.Text) <> 0 Then
					strSql = strSql & " AND " & "op_codchia" & " = " & CLng(edCodchia.Text)
				End If
			End If

			'*********************************************************
			'***   Ricerca per Contatto
			'*********************************************************
			If CBool(opTipoStampa6.Checked) Or CBool(opTipoStampa7.Checked) Or CBool(opTipoStampa8.Checked) Or CBool(opTipoStampa9.Checked) Then
				' For contact options 6 to 9, a non-zero account filters rl_conto.
				If CLng(edConto.Text) <> 0 Then
					strSql = strSql & " AND " & "rl_conto" & " = " & CLng(edConto.Text)
				End If
				' The destination filter is driven by its check box, not by a zero test. A ticked
				' box with 0 in edCoddest therefore still adds rl_coddest = 0.
				If CBool(ckCoddest.Checked) Then
					strSql = strSql & " AND " & "rl_coddest" & " = " & CLng(edCoddest.Text)
				End If
			End If

			'*********************************************************
			'***   Ricerca per Contratto
			'*********************************************************
			If CBool(opTipoStampa10.Checked) Or CBool(opTipoStampa11.Checked) Then
				' These are the same two filters as the contact block, but written against the
				' nncontras columns for contract options 10 and 11.
				If CLng(edConto.Text) <> 0 Then
					strSql = strSql & " AND " & "nncontras.nnc_conto" & " = " & CLng(edConto.Text)
				End If
				If CBool(ckCoddest.Checked) Then
					strSql = strSql & " AND " & "nncontras.nnc_coddest" & " = " & CLng(edCoddest.Text)
				End If
			End If

			'*********************************************************
			'***   Ricerca per ATTIVITA'
			'*********************************************************
			If CBool(opTipoStampa0.Checked) Or CBool(opTipoStampa1.Checked) Or CBool(opTipoStampa2.Checked) _
				 Or CBool(opTipoStampa3.Checked) Or CBool(opTipoStampa4.Checked) Or CBool(opTipoStampa5.Checked) _
				 Or CBool(opTipoStampa8.Checked) Or CBool(opTipoStampa9.Checked) Or CBool(opTipoStampa12.Checked) Then
				' The activity filters cover options 0 to 5, 8, 9 and 12. Article and serial text
				' are compared exactly after CStrSQL quoting, with no wildcard handling.
				If Trim(edOp_Codart.Text) <> "" Then
					strSql = strSql & " AND " & "op_codart" & " = " & CStrSQL(edOp_Codart.Text)
				End If
				If Trim(edOp_Matric1.Text) <> "" Then
					strSql = strSql & " AND " & "op_matric1" & " = " & CStrSQL(edOp_Matric1.Text)
				End If
				If Trim(edOp_Oggetto.Text) <> "" Then
					' Upper-casing the input here and wrapping the column in UPPER() makes the
					' subject match ignore case.
					strStrAppo = UCase(edOp_Oggetto.Text)
					fLen = InStr(strStrAppo, "*")
					i = InStr(strStrAppo, "?")
					' If the text holds "*" or "?", it goes to LIKE after upper-casing, with "*"
					' and "?" turned into "%" and "_". Otherwise it is treated as a prefix search.
					If fLen > 0 Or i > 0 Then
						' Example: "mo*re?" becomes "MO*RE?", then "MO%RE_", giving
						' UPPER(op_oggetto) LIKE 'MO%RE_'.
						strSql = strSql & " AND " & "UPPER(op_oggetto)" & " LIKE " & CLN__STD.CStrSQL(Replace(Replace(strStrAppo, "*", "%"), "?", "_"))
					Else
						' Without wildcards the text acts as a prefix, and the upper bound is the
						' text padded with "Z" to 255 characters. Example: "ABC" has length 3, so
						' fLen = 252 and the condition is BETWEEN 'ABC' AND 'ABC' followed by 252
						' Zs. That range takes subjects starting with ABC whose following
						' characters sort no higher than "Z".
						If Len(strStrAppo) < 255 Then
							fLen = 255 - CLN__STD.NTSCInt(Len(strStrAppo))
							strMaxstr = strStrAppo
							For i = 1 To fLen
								strMaxstr = strMaxstr & "Z"
							Next i
							strSql = strSql & " AND " & "UPPER(op_oggetto)" & " BETWEEN " & CLN__STD.CStrSQL(strStrAppo) & _
											 " AND " & CStrSQL(strMaxstr)
						Else
							' Text of 255 characters or more leaves no room for padding, so only
							' an exact match on the upper-cased text is used.
							strSql = strSql & " AND " & "UPPER(op_oggetto)"
							strSql = strSql & " = " & CLN__STD.CStrSQL(strStrAppo)
						End If
					End If
				End If
				' op_opresp, op_opinc and op_opricc each follow the zero-means-no-filter rule and
				' are compared as plain numbers.
				If CLng(edOp_Opresp.Text) <> 0 Then
					strSql = strSql & " AND " & "op_opresp" & " = " & CLng(edOp_Opresp.Text)
				End If
				If CLng(edOp_Opinc.Text) <> 0 Then
					strSql = strSql & " AND " & "op_opinc" & " = " & CLng(edOp_Opinc.Text)
				End If

				If CLng(edOp_Opricc.Text) <> 0 Then
					strSql = strSql & " AND " & "op_opricc" & " = " & CLng(edOp_Opricc.Text)
				End If

				' This date range is added as soon as either bound differs from the defaults
				' 01/01/1900 and 31/12/2099, with no check box needed. Both bounds then go into
				' BETWEEN, so narrowing only the start keeps the default end. Example: a start of
				' 01/03/2020 with the default end gives op_datchia BETWEEN the CDataSQL forms of
				' 01/03/2020 and 31/12/2099.
				If CLN__STD.NTSCDate(edOp_Datchiaini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
					 CLN__STD.NTSCDate(edOp_Datchiafin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
					strSql = strSql & " AND " & "op_datchia" & " BETWEEN " & CLN__STD.CDataSQL(edOp_Datchiaini.Text) & " AND " & CDataSQL(edOp_Datchiafin.Text)
				End If

				' The three identifier fields op_numcontr, op_idprepag and op_numcontrp add an
				' equality only when non-zero.
				If CLng(edOp_Numcontr.Text) <> 0 Then
					strSql = strSql & " AND " & "op_numcontr" & " = " & CLng(edOp_Numcontr.Text)
				End If

				If CLng(edOp_Idprepag.Text) <> 0 Then
					strSql = strSql & " AND " & "op_idprepag" & " = " & CLng(edOp_Idprepag.Text)
				End If

				If CLng(edOp_Numcontrp.Text) <> 0 Then
					strSql = strSql & " AND " & "op_numcontrp" & " = " & CLng(edOp_Numcontrp.Text)
				End If

				' *******************************************
				'	'***   Stato operativo
				If Not CBool(ckOp_Status0.Checked) Then
					' Each status box works by exclusion: an unticked box adds op_status <> its
					' letter. Example: with only ckOp_Status0 and ckOp_Status1 unticked, the
					' clause gains op_status <> 'D' AND op_status <> 'A'. With all twelve ticked,
					' no status term is added; with all unticked, every listed letter is excluded,
					' but other values still pass.
					strSql = strSql & " AND " & "op_status" & " <> " & "'D'"
				End If
				If Not CBool(ckOp_Status1.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'A'"
				End If
				If Not CBool(ckOp_Status2.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'O'"
				End If
				If Not CBool(ckOp_Status3.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'S'"
				End If
				If Not CBool(ckOp_Status4.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'C'"
				End If
				If Not CBool(ckOp_Status5.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'Z'"
				End If
				If Not CBool(ckOp_Status6.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'E'"
				End If
				If Not CBool(ckOp_Status7.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'H'"
				End If
				If Not CBool(ckOp_Status8.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'I'"
				End If
				If Not CBool(ckOp_Status9.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'Q'"
				End If
				If Not CBool(ckOp_Status10.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'R'"
				End If
				If Not CBool(ckOp_Status11.Checked) Then
					strSql = strSql & " AND " & "op_status" & " <> " & "'B'"
				End If

				'***   Assegnaz. Automat.
				If Not CBool(ckOp_Assegnato0.Checked) Then
					' The same exclusion pattern applies to each two-valued N/S flag. Unticking
					' both boxes of a pair excludes both 'N' and 'S'.
					strSql = strSql & " AND " & "op_assegnato" & " <> " & "'N'"
				End If
				If Not CBool(ckOp_Assegnato1.Checked) Then
					strSql = strSql & " AND " & "op_assegnato" & " <> " & "'S'"
				End If

				'***   Rma
				If Not CBool(ckOp_Rma0.Checked) Then
					strSql = strSql & " AND " & "op_rma" & " <> " & "'N'"
				End If
				If Not CBool(ckOp_Rma1.Checked) Then
					strSql = strSql & " AND " & "op_rma" & " <> " & "'S'"
				End If

				'***   Richiesta
				If Not CBool(ckOp_Arrmat0.Checked) Then
					strSql = strSql & " AND " & "op_arrmat" & " <> " & "'N'"
				End If
				If Not CBool(ckOp_Arrmat1.Checked) Then
					strSql = strSql & " AND " & "op_arrmat" & " <> " & "'S'"
				End If

				'***   Consegna Materiale
				If Not CBool(ckOp_Restmat0.Checked) Then
					strSql = strSql & " AND " & "op_restmat" & " <> " & "'N'"
				End If
				If Not CBool(ckOp_Restmat1.Checked) Then
					strSql = strSql & " AND " & "op_restmat" & " <> " & "'S'"
				End If

				' ****************************************
				'	'***   Priorita'
				If Not CBool(ckOp_Prior0.Checked) Then
					' Priorities are compared as numbers, so these literals carry no quotes. Only
					' 0.5, 1 and 2 can be excluded by these boxes.
					strSql = strSql & " AND " & "op_prior" & " <> " & "0.5"
				End If
				If Not CBool(ckOp_Prior1.Checked) Then
					strSql = strSql & " AND " & "op_prior" & " <> " & "1"
				End If
				If Not CBool(ckOp_Prior2.Checked) Then
					strSql = strSql & " AND " & "op_prior" & " <> " & "2"
				End If

				' Unlike op_datchia, the closing and due dates need their check box ticked as well
				' as a range that differs from the defaults.
				If CBool(ckOp_Datchiu.Checked) Then
					If CLN__STD.NTSCDate(edOp_Datchiuini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						CLN__STD.NTSCDate(edOp_Datchiufin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "op_datchiu" & " BETWEEN " & CLN__STD.CDataSQL(edOp_Datchiuini.Text) & " AND " & CDataSQL(edOp_Datchiufin.Text)
					End If
				End If

				If CBool(ckOp_Datscad.Checked) Then
					If CLN__STD.NTSCDate(edOp_Datscadini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						CLN__STD.NTSCDate(edOp_Datscadfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "op_datscad" & " BETWEEN " & CLN__STD.CDataSQL(edOp_Datscadini.Text) & " AND " & CDataSQL(edOp_Datscadfin.Text)
					End If
				End If

				' *******************************************
				'***   Tipo Commessa
				If Not CBool(ckOp_Apcomm0.Checked) Then
					strSql = strSql & " AND " & "op_apcomm" & " <> " & "'N'"
				End If
				' When ckOp_Apcomm1 is unticked, 'S' rows are excluded and no op_commeca range is
				' applied. When it is ticked, the op_commeca range is added unless it is the full
				' 0 to 999999999. Example: 100 to 999999999 gives op_commeca BETWEEN 100 AND
				' 999999999.
				If Not CBool(ckOp_Apcomm1.Checked) Then
					strSql = strSql & " AND " & "op_apcomm" & " <> " & "'S'"
				Else
					If CLng(edOp_Commecaini.Text) <> 0 Or CLng(edOp_Commecafin.Text) <> 999999999 Then
						strSql = strSql & " AND " & "op_commeca" & " BETWEEN " & CLng(edOp_Commecaini.Text) & " AND " & CLng(edOp_Commecafin.Text)
					End If
				End If
			End If

			'*******************************************************************************************
			'***  filtri per verificare AC_CHIAMATE 
			'*******************************************************************************************
			If CBool(opTipoStampa1.Checked) Or CBool(opTipoStampa2.Checked) Or CBool(opTipoStampa4.Checked) Then
				' The ap_ filters reach the clause only for options 1, 2 and 4.
				If CBool(opTipoStampa1.Checked) Or CBool(opTipoStampa2.Checked) Or CBool(opTipoStampa4.Checked) Then
					If CLN__STD.NTSCInt(edAp_Commeca.Text) <> 0 Then
						strSql = strSql & " AND " & "ap_commeca" & " = " & CLng(edAp_Commeca.Text)
					End If
					If CInt(edAp_Codtaco.Text) <> 0 Then
						strSql = strSql & " AND " & "ap_codtaco" & " = " & CInt(edAp_Codtaco.Text)
					End If
					' The ap_oggetto subject follows the same three rules as op_oggetto: LIKE with
					' wildcards, a Z-padded prefix range below 255 characters, and an exact match
					' otherwise.
					If Trim(edAp_Oggetto.Text) <> "" Then
						strStrAppo = UCase(edAp_Oggetto.Text)
						fLen = InStr(strStrAppo, "*")
						i = InStr(strStrAppo, "?")
						If fLen > 0 Or i > 0 Then
							strSql = strSql & " AND " & "UPPER(ap_oggetto)" & " LIKE " & CLN__STD.CStrSQL(Replace(Replace(strStrAppo, "*", "%"), "?", "_"))
						Else
							If Len(strStrAppo) < 255 Then
								fLen = 255 - CLN__STD.NTSCInt(Len(strStrAppo))
								strMaxstr = strStrAppo
								For i = 1 To fLen
									strMaxstr = strMaxstr & "Z"
								Next i
								strSql = strSql & " AND " & "UPPER(ap_oggetto)" & " BETWEEN " & CLN__STD.CStrSQL(strStrAppo) & _
												 " AND " & CStrSQL(strMaxstr)
							Else
								strSql = strSql & " AND " & "UPPER(ap_oggetto)"
								strSql = strSql & " = " & CLN__STD.CStrSQL(strStrAppo)
							End If
						End If
					End If
					' The parentheses keep the OR chain as one term inside the AND list. A row
					' matches when the code equals any of the nine columns, ap_opinc and ap_opinc1
					' through ap_opinc8.
					If CLng(edAp_Opinc.Text) <> 0 Then
						strSql = strSql & " And (ap_opinc" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc1" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc2" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc3" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc4" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc5" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc6" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc7" & " = " & CLng(edAp_Opinc.Text) & " OR " & _
							"ap_opinc8" & " = " & CLng(edAp_Opinc.Text) & ")"
					End If

					' ap_codcena, ap_codtchi and ap_idprepag go through CInt, so values outside
					' the Integer range raise an exception and produce the empty result.
					If CInt(edAp_Codcena.Text) <> 0 Then
						strSql = strSql & " AND " & "ap_codcena" & " = " & CInt(edAp_Codcena.Text)
					End If

					If CInt(edAp_Codtchi.Text) <> 0 Then
						strSql = strSql & " AND " & "ap_codtchi" & " = " & CInt(edAp_Codtchi.Text)
					End If

					If CInt(edAp_Idprepag.Text) <> 0 Then
						strSql = strSql & " AND " & "ap_idprepag" & " = " & CInt(edAp_Idprepag.Text)
					End If

					' A selected value of "E" adds no condition. Any other selected value must
					' equal ap_confermato exactly.
					If cbAp_confermato.SelectedValue <> "E" Then
						strSql = strSql & " AND " & "ap_confermato" & " = " & CLN__STD.CStrSQL(cbAp_confermato.SelectedValue)
					End If

					' The two boxes exclude 'C' and 'S' from ap_flevas when unticked.
					If Not CBool(ckAp_Flevas0.Checked) Then
						strSql = strSql & " AND " & "ap_flevas" & " <> " & "'C'"
					End If
					If Not CBool(ckAp_Flevas1.Checked) Then
						strSql = strSql & " AND " & "ap_flevas" & " <> " & "'S'"
					End If

					'***   Data prevista
					If CBool(ckAp_Dataprev.Checked) Then
						' The planned-date range is added whenever its check box is ticked, even
						' if both bounds are still at their defaults.
						strSql = strSql & " AND " & "ap_dataprev" & " BETWEEN " & CLN__STD.CDataSQL(edAp_Dataprevini.Text) & " AND " & CDataSQL(edAp_Dataprevfin.Text)
					End If
				End If
			End If

			'**************************************************************************************************
			'****  filtri per verificare AC_CONTATTI
			'**************************************************************************************************
			If CBool(opTipoStampa3.Checked) Or CBool(opTipoStampa5.Checked) Or CBool(opTipoStampa9.Checked) Or CBool(opTipoStampa12.Checked) Then
				' The ac_ filters apply to options 3, 5, 9 and 12. Options 9 and 12 therefore also
				' collect terms from the contact and activity groups respectively.
				If CLng(edAc_Codattp.Text) <> 0 Then
					strSql = strSql & " AND " & "ac_codattp" & " = " & CLng(edAc_Codattp.Text)
				End If
				If CLng(edAc_Commeca.Text) <> 0 Then
					strSql = strSql & " AND " & "ac_commeca" & " = " & CLng(edAc_Commeca.Text)
				End If
				If CInt(edAc_Codtaco.Text) <> 0 Then
					strSql = strSql & " AND " & "ac_codtaco" & " = " & CInt(edAc_Codtaco.Text)
				End If
				' The ac_oggetto subject uses the same LIKE, prefix-range and exact-match rules
				' shown for op_oggetto.
				If Trim(edAc_Oggetto.Text) <> "" Then
					strStrAppo = UCase(edAc_Oggetto.Text)
					fLen = InStr(strStrAppo, "*")
					i = InStr(strStrAppo, "?")
					If fLen > 0 Or i > 0 Then
						strSql = strSql & " AND " & "UPPER(ac_oggetto)" & " LIKE " & CLN__STD.CStrSQL(Replace(Replace(strStrAppo, "*", "%"), "?", "_"))
					Else
						If Len(strStrAppo) < 255 Then
							fLen = 255 - CLN__STD.NTSCInt(Len(strStrAppo))
							strMaxstr = strStrAppo
							For i = 1 To fLen
								strMaxstr = strMaxstr & "Z"
							Next i
							strSql = strSql & " AND " & "UPPER(ac_oggetto)" & " BETWEEN " & CLN__STD.CStrSQL(strStrAppo) & _
												" AND " & CStrSQL(strMaxstr)
						Else
							strSql = strSql & " AND " & "UPPER(ac_oggetto)"
							strSql = strSql & " = " & CLN__STD.CStrSQL(strStrAppo)
						End If
					End If
				End If
				' This builds one parenthesised OR term matching the code against ac_opinc and
				' ac_opinc1 through ac_opinc8.
				If CLng(edAc_Opinc.Text) <> 0 Then
					strSql = strSql & " And (ac_opinc" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc1" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc2" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc3" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc4" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc5" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc6" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc7" & " = " & CLng(edAc_Opinc.Text) & " OR " & _
					"ac_opinc8" & " = " & CLng(edAc_Opinc.Text) & ")"
				End If

				If CInt(edAc_Codcena.Text) <> 0 Then
					strSql = strSql & " AND " & "ac_codcena" & " = " & CInt(edAc_Codcena.Text)
				End If

				If CInt(edAc_Codtchi.Text) <> 0 Then
					strSql = strSql & " AND " & "ac_codtchi" & " = " & CInt(edAc_Codtchi.Text)
				End If

				If CInt(edAc_Idprepag.Text) <> 0 Then
					strSql = strSql & " AND " & "ac_idprepag" & " = " & CInt(edAc_Idprepag.Text)
				End If

				' The execution-date range needs its check box and at least one bound moved off
				' the default dates.
				If CBool(ckAc_Dataesec.Checked) Then
					If CLN__STD.NTSCDate(edAc_Dataesecini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
					CLN__STD.NTSCDate(edAc_Dataesecfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "ac_dataesec" & " BETWEEN " & CLN__STD.CDataSQL(edAc_Dataesecini.Text) & " AND " & CDataSQL(edAc_Dataesecfin.Text)
					End If
				End If

				' The ac_salcon and ac_fatturato boxes exclude their value when unticked, as in
				' the other flag groups.
				If Not CBool(ckAc_Salcon0.Checked) Then
					strSql = strSql & " AND " & "ac_salcon" & " <> " & "'C'"
				End If
				If Not CBool(ckAc_Salcon1.Checked) Then
					strSql = strSql & " AND " & "ac_salcon" & " <> " & "'S'"
				End If


				If Not CBool(ckAc_Fatturato0.Checked) Then
					strSql = strSql & " AND " & "ac_fatturato" & " <> " & "'N'"
				End If
				If Not CBool(ckAc_Fatturato1.Checked) Then
					strSql = strSql & " AND " & "ac_fatturato" & " <> " & "'S'"
				End If
			End If


			'**************************************************************************************************
			'****  filtri per verificare RL_LEADS
			'**************************************************************************************************
			If CBool(opTipoStampa6.Checked) Or CBool(opTipoStampa7.Checked) Or CBool(opTipoStampa8.Checked) _
				 Or CBool(opTipoStampa9.Checked) Or CBool(opTipoStampa11.Checked) Then
				' The rl_ filters apply to options 6 to 9 and 11; option 10 gets the contract
				' filters but not these. Each saved filter passed to TraduciWhere replaces strSql
				' with the result. Both run before the field-based rl_ terms are appended.
				If CBool(ckRl_SelCodart.Checked) And (Trim(oCleStaa.strWhereFiarSQL) <> "") Then
					strSql = strSql & " "
					strSql = oCleStaa.TraduciWhere(oCleStaa.strWhereFiarSQL, strSql)
				End If
				If CBool(ckRl_Estensioni.Checked) And (Trim(oCleStaa.strFxaxWhereSQLMatr) <> "") Then
					strSql = oCleStaa.TraduciWhere(oCleStaa.strFxaxWhereSQLMatr, strSql)
				End If

				If Trim(edRl_Codart.Text) <> "" Then
					strSql = strSql & " AND " & "rl_codart" & " = " & CStrSQL(edRl_Codart.Text)
				End If

				' The serial range defaults are 30 spaces and 30 lowercase "z" characters. The
				' BETWEEN is added as soon as either box differs from those strings.
				If CStr(edRl_Matricini.Text) <> "".PadLeft(30, " "c) Or CStr(edRl_Matricfin.Text) <> "".PadLeft(30, "z"c) Then
					strSql = strSql & " AND " & "rl_matric" & " BETWEEN " & CStrSQL(edRl_Matricini.Text) & " AND " & CStrSQL(edRl_Matricfin.Text)
				End If

				' **************************************************
				' *** INCARICATO ASSEGNATARIO
				If CLng(edRl_Incarass.Text) <> 0 Then
					' The assigned-operator filter follows the zero-means-no-filter rule.
					strSql = strSql & " AND " & "rl_incarass" & " = " & CLng(edRl_Incarass.Text)
				End If

				' Each of the five rl_ date ranges is added only when its check box is ticked and
				' at least one bound differs from 01/01/1900 or 31/12/2099.
				If CBool(ckRl_Dtrilascio.Checked) Then
					If CLN__STD.NTSCDate(edRl_Dtrilascioini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						CLN__STD.NTSCDate(edRl_Dtrilasciofin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "rl_dtrilascio" & " BETWEEN " & CLN__STD.CDataSQL(edRl_Dtrilascioini.Text) & " AND " & CDataSQL(edRl_Dtrilasciofin.Text)
					End If
				End If

				' *** DATA ACQUISIZIONE ***
				If CBool(ckRl_dtacqf.Checked) Then
					If CLN__STD.NTSCDate(edRl_Dtacqfini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						CLN__STD.NTSCDate(edRl_Dtacqffin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "rl_dtacqf" & " BETWEEN " & CLN__STD.CDataSQL(edRl_Dtacqfini.Text) & " AND " & CDataSQL(edRl_Dtacqffin.Text)
					End If
				End If

				' *******************************************************
				' **** MAILINGS CON DATA SPEDIZIONE
				If CBool(ckRl_Datman1.Checked) Then
					If CLN__STD.NTSCDate(edRl_Datman1ini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						 CLN__STD.NTSCDate(edRl_Datman1fin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "rl_datman1" & " BETWEEN " & CLN__STD.CDataSQL(edRl_Datman1ini.Text) & " AND " & CDataSQL(edRl_Datman1fin.Text)
					End If
				End If


				If CBool(ckRl_Datman2.Checked) Then
					If CLN__STD.NTSCDate(edRl_Datman2ini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						 CLN__STD.NTSCDate(edRl_Datman2fin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "rl_datman2" & " BETWEEN " & CLN__STD.CDataSQL(edRl_Datman2ini.Text) & " AND " & CDataSQL(edRl_Datman2fin.Text)
					End If
				End If

				If CBool(ckRl_Dtdisin.Checked) Then
					If CLN__STD.NTSCDate(edRl_Dtdisinini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
						 CLN__STD.NTSCDate(edRl_Dtdisinfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
						strSql = strSql & " AND " & "rl_dtdisin" & " BETWEEN " & CLN__STD.CDataSQL(edRl_Dtdisinini.Text) & " AND " & CDataSQL(edRl_Dtdisinfin.Text)
					End If
				End If

				' *******************************************
				'***   Stato
				If Not CBool(ckRl_Status0.Checked) Then
					' The first status box stands for the single-space value ' '. When unticked,
					' it excludes rows whose rl_status is that blank code.
					strSql = strSql & " AND " & "rl_status" & " <> " & "' '"
				End If
				If Not CBool(ckRl_Status1.Checked) Then
					strSql = strSql & " AND " & "rl_status" & " <> " & "'A'"
				End If
				If Not CBool(ckRl_Status2.Checked) Then
					strSql = strSql & " AND " & "rl_status" & " <> " & "'B'"
				End If
				If Not CBool(ckRl_Status3.Checked) Then
					strSql = strSql & " AND " & "rl_status" & " <> " & "'C'"
				End If
				If Not CBool(ckRl_Status4.Checked) Then
					strSql = strSql & " AND " & "rl_status" & " <> " & "'D'"
				End If

				' *** TIPO MATRICOLA ***
				If Not CBool(ckRl_Tipomatr0.Checked) Then
					' Unticking a type box excludes 'P' or 'A' from rl_tipomatr.
					strSql = strSql & " AND " & "rl_tipomatr" & " <> " & "'P'"
				End If
				If Not CBool(ckRl_Tipomatr1.Checked) Then
					strSql = strSql & " AND " & "rl_tipomatr" & " <> " & "'A'"
				End If
				' ***
				If CBool(ckRl_Codartp.Checked) Then
					' With ckRl_Codartp ticked, rl_codartp is compared even when edRl_Codartp is
					' blank. rl_matricp is added only when its box holds text.
					strSql = strSql & " AND " & "rl_codartp" & " = " & CStrSQL(edRl_Codartp.Text)
					If CStr(edRl_Matricp.Text) <> "" Then
						strSql = strSql & " AND " & "rl_matricp" & " = " & CStrSQL(edRl_Matricp.Text)
					End If
				End If
			End If

			'**************************************************************************************************
			'****  filtri per verificare NNC_CONTRAT
			'**************************************************************************************************
			If CBool(opTipoStampa10.Checked) Or CBool(opTipoStampa11.Checked) Then
				' ** numero contratto
				If CLng(edNnc_Numcontrini.Text) <> 0 Or CLng(edNnc_Numcontrfin.Text) <> 999999999 Then
					' The contract-number range is added unless it spans the full 0 to 999999999.
					strSql = strSql & " AND " & "nnc_numcontr" & " BETWEEN " & CLng(edNnc_Numcontrini.Text) & " AND " & CLng(edNnc_Numcontrfin.Text)
				End If
				If CInt(edNnc_Codnntc.Text) <> 0 Then
					strSql = strSql & " AND " & "nnc_codnntc" & " = " & CInt(edNnc_Codnntc.Text)
				End If

				' ** data stipula
				If CLN__STD.NTSCDate(edNnc_Datastipini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
					CLN__STD.NTSCDate(edNnc_Datastipfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
					' The three contract dates (stipula, decorrenza, scadenza) have no check box.
					' Each range is added as soon as either of its bounds leaves the default.
					strSql = strSql & " AND " & "nnc_datastip" & " BETWEEN " & CLN__STD.CDataSQL(edNnc_Datastipini.Text) & " AND " & CDataSQL(edNnc_Datastipfin.Text)
				End If

				' ** data decorrenza
				If CLN__STD.NTSCDate(edNnc_Datadec1ini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
					CLN__STD.NTSCDate(edNnc_Datadec1fin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
					strSql = strSql & " AND " & "nnc_datadec1" & " BETWEEN " & CLN__STD.CDataSQL(edNnc_Datadec1ini.Text) & " AND " & CDataSQL(edNnc_Datadec1fin.Text)
				End If
				' ** data scandenza
				If CLN__STD.NTSCDate(edNnc_Datascanini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
					CLN__STD.NTSCDate(edNnc_Datascanfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
					strSql = strSql & " AND " & "nnc_datascan" & " BETWEEN " & CLN__STD.CDataSQL(edNnc_Datascanini.Text) & " AND " & CDataSQL(edNnc_Datascanfin.Text)
				End If

				' *** SELEZIONA FILIALE GESTIONALE
				If CInt(edNnc_Codcena.Text) <> 0 Then
					' nnc_codcena and nnc_opabit add an equality only when non-zero.
					strSql = strSql & " AND " & "nnc_codcena" & " = " & CInt(edNnc_Codcena.Text)
				End If

				' *** causale ***
				If CLng(edNnc_Opabit.Text) <> 0 Then
					strSql = strSql & " AND " & "nnc_opabit" & " = " & CLng(edNnc_Opabit.Text)
				End If

				' *** STATUS ***
				If Not CBool(ckNnc_Status0.Checked) Then
					' The nnc_ status, type, flag and clifor boxes all use the exclusion pattern.
					' Example: unticking ckNnc_Tipocon2 alone adds nnc_tipocon <> 'I'.
					strSql = strSql & " AND " & "nnc_status" & " <> " & "'C'"
				End If
				If Not CBool(ckNnc_Status1.Checked) Then
					strSql = strSql & " AND " & "nnc_status" & " <> " & "'A'"
				End If
				If Not CBool(ckNnc_Status2.Checked) Then
					strSql = strSql & " AND " & "nnc_status" & " <> " & "'S'"
				End If
				If Not CBool(ckNnc_Status3.Checked) Then
					strSql = strSql & " AND " & "nnc_status" & " <> " & "'D'"
				End If
				If Not CBool(ckNnc_Status4.Checked) Then
					strSql = strSql & " AND " & "nnc_status" & " <> " & "'Z'"
				End If
				If Not CBool(ckNnc_Status5.Checked) Then
					strSql = strSql & " AND " & "nnc_status" & " <> " & "'X'"
				End If

				' *** TIPO ***
				If Not CBool(ckNnc_Tipocon0.Checked) Then
					strSql = strSql & " AND " & "nnc_tipocon" & " <> " & "'P'"
				End If
				If Not CBool(ckNnc_Tipocon1.Checked) Then
					strSql = strSql & " AND " & "nnc_tipocon" & " <> " & "'S'"
				End If
				If Not CBool(ckNnc_Tipocon2.Checked) Then
					strSql = strSql & " AND " & "nnc_tipocon" & " <> " & "'I'"
				End If

				' *** ASSEGNAZ. AUTOMATICA ***
				If Not CBool(ckNnc_Assbloc0.Checked) Then
					strSql = strSql & " AND " & "nnc_assbloc" & " <> " & "'S'"
				End If
				If Not CBool(ckNnc_Assbloc1.Checked) Then
					strSql = strSql & " AND " & "nnc_assbloc" & " <> " & "'N'"
				End If

				' *** CASSA MUTUA ***
				If Not CBool(ckNnc_Flag10.Checked) Then
					strSql = strSql & " AND " & "nnc_flag1" & " <> " & "'S'"
				End If
				If Not CBool(ckNnc_Flag11.Checked) Then
					strSql = strSql & " AND " & "nnc_flag1" & " <> " & "'N'"
				End If

				' *** EQUO CANONE ***
				If Not CBool(ckNnc_Flag20.Checked) Then
					strSql = strSql & " AND " & "nnc_flag2" & " <> " & "'S'"
				End If
				If Not CBool(ckNnc_Flag21.Checked) Then
					strSql = strSql & " AND " & "nnc_flag2" & " <> " & "'N'"
				End If

				' *** SUBAPPALTO ***
				If Not CBool(ckNnc_Clifor0.Checked) Then
					strSql = strSql & " AND " & "nnc_clifor" & " <> " & "'C'"
				End If
				If Not CBool(ckNnc_Clifor1.Checked) Then
					strSql = strSql & " AND " & "nnc_clifor" & " <> " & "'F'"
				End If

				' ** FILTRO ASSEGNAZ. NOLEGGIO **
				If Not CBool(ckNnc_Assnol0.Checked) Then
					' This pair filters the tb_assnol column, not an nnc_ column, using the same
					' exclusion pattern.
					strSql = strSql & " AND " & "tb_assnol" & " <> " & "'A'"
				End If
				If Not CBool(ckNnc_Assnol1.Checked) Then
					strSql = strSql & " AND " & "tb_assnol" & " <> " & "'N'"
				End If

				'***********************************************************************************************************
				' *** Condizione che va valutata solo qualora il check Rinnovi sia attivo **
				'***********************************************************************************************************
				If CBool(ckRinnovi.Checked) Then

					'*** STATUS ***
					If Not CBool(ckNnr_Statusp0.Checked) Then
						' The nnr_ terms are added only when ckRinnovi is ticked, and only inside
						' the contract options 10 and 11.
						strSql = strSql & " AND " & "nnr_statusp" & " <> " & "'C'"
					End If
					If Not CBool(ckNnr_Statusp1.Checked) Then
						strSql = strSql & " AND " & "nnr_statusp" & " <> " & "'Z'"
					End If
					If Not CBool(ckNnr_Statusp2.Checked) Then
						strSql = strSql & " AND " & "nnr_statusp" & " <> " & "'X'"
					End If

					'*** PERIODO CORRENTE
					If CBool(ckNnr_SelezionaPeriodo.Checked) Then
						' Period and year are matched together: both CInt values must be equal for
						' a row to pass.
						strSql = strSql & " AND " & "nnr_percorr" & " = " & CInt(edNnr_Percorr.Text) & " AND " & "nnr_annocorr" & " = " & CInt(edNnr_Annocorr.Text)
					End If

					' ** FREQUENZA ***
					If Not CBool(ckNnr_Periodfc0.Checked) Then
						' The six frequency boxes exclude their letter from nnr_periodfc when
						' unticked.
						strSql = strSql & " AND " & "nnr_periodfc" & " <> " & "'A'"
					End If
					If Not CBool(ckNnr_Periodfc1.Checked) Then
						strSql = strSql & " AND " & "nnr_periodfc" & " <> " & "'U'"
					End If
					If Not CBool(ckNnr_Periodfc2.Checked) Then
						strSql = strSql & " AND " & "nnr_periodfc" & " <> " & "'R'"
					End If
					If Not CBool(ckNnr_Periodfc3.Checked) Then
						strSql = strSql & " AND " & "nnr_periodfc" & " <> " & "'T'"
					End If
					If Not CBool(ckNnr_Periodfc4.Checked) Then
						strSql = strSql & " AND " & "nnr_periodfc" & " <> " & "'B'"
					End If
					If Not CBool(ckNnr_Periodfc5.Checked) Then
						strSql = strSql & " AND " & "nnr_periodfc" & " <> " & "'M'"
					End If

					'*** CODICE CONTABILE
					If CInt(edNnr_Codcage.Text) <> 0 Then
						' nnr_codcage and nnr_codcage2 each add an equality only when non-zero.
						strSql = strSql & " AND " & "nnr_codcage" & " = " & CInt(edNnr_Codcage.Text)
					End If

					'*** CODICE CONTABILE
					If CInt(edNnr_Codcage2.Text) <> 0 Then
						strSql = strSql & " AND " & "nnr_codcage2" & " = " & CInt(edNnr_Codcage2.Text)
					End If

					'*** DATA DECORRENZA ***
					If CBool(ckNnr_Datadec.Checked) Then
						If CLN__STD.NTSCDate(edNnr_Datadecini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
							CLN__STD.NTSCDate(edNnr_Datadecfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
							' The renewal start and expiry ranges each need their check box and a
							' non-default range.
							strSql = strSql & " AND " & "nnr_datadec" & " BETWEEN " & CLN__STD.CDataSQL(edNnr_Datadecini.Text) & " AND " & CDataSQL(edNnr_Datadecfin.Text)
						End If
					End If

					'*** DATA SCADENZA ***
					If CBool(ckNnr_Datascad.Checked) Then
						If CLN__STD.NTSCDate(edNnr_Datascadini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
							CLN__STD.NTSCDate(edNnr_Datascadfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
							strSql = strSql & " AND " & "nnr_datascad" & " BETWEEN " & CLN__STD.CDataSQL(edNnr_Datascadini.Text) & " AND " & CDataSQL(edNnr_Datascadfin.Text)
						End If
					End If

				End If ' **** CheckBox RINNOVI 
			End If ' **** Check per i vari tipi di stampa: CONTRATTI

			'*******************************************************************************************
			'*** Condizioni sulle varie tabelle per CRM 
			'*** valutate qualora sia attivo il controllo di sicurezza sui Call Center
			'*******************************************************************************************
			If oCleStaa.bIsCrmUser = True Then

				' The CRM restriction is checked for every option once bIsCrmUser is true, and it
				' is appended last. "P" limits leads.le_opinc to lCodorgaoperat, and "C" places
				' strRegvis inside IN (...). Any other strAccvis value adds nothing.
				Dim strAccvis As String = oCleStaa.strAccvis

				' *** Pripietario
				If strAccvis = "P" Then
					strSql = strSql & " AND " & "leads" & "." & "le_opinc" & " = " & oCleStaa.lCodorgaoperat
				ElseIf strAccvis = "C" Then
					' strRegvis is inserted as it stands, without CStrSQL. It must therefore
					' already be a list that SQL accepts inside the parentheses.
					strSql = strSql & " AND " & "leads" & "." & "le_opinc" & " IN " & "(" & oCleStaa.strRegvis & ")"
				End If
			End If



			' Assigning to the function name sets the return value, which here is the full
			' condition.
			ComponiWhere = strSql

		Catch ex As Exception
			' The exception is passed to CLN__STD.GestError along with this form and oApp's error
			' settings. The method then returns an empty string instead of whatever strSql held.
			Dim strAppoMsgErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
			ComponiWhere = ""
		End Try
	End Function

End Class
