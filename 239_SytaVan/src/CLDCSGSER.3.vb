' Answers yes/no and single-value questions for CRM selections by building SQL text, running it
' through OpenRecordset and looking only at whether rows come back or at the first row. The two
' CheckSelezione methods turn filter arguments into WHERE conditions, one appended per active
' filter, and ask for TOP 1 so a match is known without loading the whole set. Every method
' reports errors through CLN__STD.GestError and then returns the default of its result type, False
' or 0, so a caller cannot tell a failed query from an empty one. Each method disposes its own
' DataTable in Finally, except RitornaAttprevc, which hands its table to the caller.
Partial Public Class CLDCSGSER
	Inherits CLD__BASE

	''' <summary>
	''' Returns True when at least one lead for the company matches the given filters, False when
	''' none does or the query fails. Integer filters set to 0 are ignored; the tri-state filters
	''' (contattato, nonint, tipo lead) act only for 0 or 1, so any other value means "any".
	''' </summary>
	Public Overridable Function CheckSelezioneLeads(ByVal strDitta As String, _
																	   ByVal bSleaFiltroStatusA As Boolean, ByVal bSleaFiltroStatusI As Boolean, ByVal bSleaFiltroStatusP As Boolean, _
																	   ByVal nSleaFiltroContattato As Integer, ByVal nSleaFiltroNonint As Integer, ByVal nSleaFiltroTipoLead As Integer, _
																	   ByVal strSleaFiltroDescr1 As String, ByVal strSleaFiltroSiglaric As String, ByVal nSleaFiltroCodcana As Integer, _
																	   ByVal nSleaFiltroAgente As Integer, ByVal nSleaFiltroAgente2 As Integer, ByVal strSleaFiltroCitta As String, ByVal strSleaFiltroProv As String, _
																	   ByVal nSleaFiltroZona As Integer, ByVal nSleaFiltroCateg As Integer, ByVal lSleaFiltroCodpartn As Integer, _
																	   ByVal nSleaFiltroCodperv As Integer, ByVal lSleaFiltroOpinc As Integer, ByVal bSleaFiltroAbilPrivacy As Boolean, ByVal strSleaFiltroPrivacy As String, _
																	   ByVal bOttimistico As Boolean, ByVal strWhereFxax As String, ByVal bIsCrmUser As Boolean, ByVal strSubQueryFiltroLeadVis As String, ByVal strSleaFiltroCap As String) _
                                                                       As Boolean

		Dim dtb As New DataTable
		Dim strSQL As String = ""
		Dim strTmp As String = ""
		Dim strDescr1 As String = ""

		Try

			Dim oParameters As ArrayList

			Dim oRet As Object
			oRet = Nothing
			' The argument array must list the parameters in declaration order, because it is
			' handed with the current method to the custom-function hook.
			Dim args() As Object = {strDitta, bSleaFiltroStatusA, bSleaFiltroStatusI, bSleaFiltroStatusP, nSleaFiltroContattato, nSleaFiltroNonint, nSleaFiltroTipoLead, _
						 strSleaFiltroDescr1, strSleaFiltroSiglaric, nSleaFiltroCodcana, nSleaFiltroAgente, nSleaFiltroAgente2, strSleaFiltroCitta, strSleaFiltroProv, _
						 nSleaFiltroZona, nSleaFiltroCateg, lSleaFiltroCodpartn, nSleaFiltroCodperv, lSleaFiltroOpinc, bSleaFiltroAbilPrivacy, strSleaFiltroPrivacy, _
						 bOttimistico, strWhereFxax, bIsCrmUser, strSubQueryFiltroLeadVis, strSleaFiltroCap}
			oParameters = New ArrayList(args)
			' When the hook reports that a custom implementation ran, its oRet becomes the result
			' and the standard query below is skipped; Finally still disposes the unused table.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oParameters, oRet) Then
				CheckSelezioneLeads = CBool(oRet)
				Exit Function
			End If

			' The translated extra condition lands in strTmp, which is empty when no condition is
			' given, so it can be concatenated unconditionally below.
			If strWhereFxax.Trim() <> "" Then
				TraduciWhere(strWhereFxax, strTmp)
			End If

			strSQL = "SELECT TOP 1 le_codlead FROM leads" & _
						IIf(strWhereFxax.Trim() <> "", " INNER JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead", "").ToString & _
						" WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
						IIf(bIsCrmUser, " AND le_codlead IN " & strSubQueryFiltroLeadVis, "").ToString & _
						strTmp & _
						IIf(Not bSleaFiltroStatusA, " AND le_status <> 'A'", "").ToString & _
						IIf(Not bSleaFiltroStatusI, " AND le_status <> 'I'", "").ToString & _
						IIf(Not bSleaFiltroStatusP, " AND le_status <> 'P'", "").ToString & _
						IIf(nSleaFiltroContattato = 0, " AND le_contattato = 'S'", "").ToString & _
						IIf(nSleaFiltroContattato = 1, " AND le_contattato = 'N'", "").ToString & _
						IIf(nSleaFiltroNonint = 0, " AND le_nonint = 'N'", "").ToString & _
						IIf(nSleaFiltroNonint = 1, " AND le_nonint = 'S'", "").ToString & _
						IIf(nSleaFiltroTipoLead = 0, " AND le_coddest = 0", "").ToString & _
						IIf(nSleaFiltroTipoLead = 1, " AND le_coddest <> 0", "").ToString & _
						IIf(nSleaFiltroCodcana <> 0, " AND le_codcana = " & nSleaFiltroCodcana, "").ToString & _
						IIf(nSleaFiltroAgente <> 0, " AND le_agente = " & nSleaFiltroAgente, "").ToString & _
						IIf(nSleaFiltroAgente2 <> 0, " AND le_agente2 = " & nSleaFiltroAgente2, "").ToString & _
						IIf(strSleaFiltroProv.Trim() <> "", " AND le_prov = " & CLN__STD.CStrSQL(strSleaFiltroProv), "").ToString & _
						IIf(strSleaFiltroCap.Trim() <> "", " AND le_cap = " & CLN__STD.CStrSQL(strSleaFiltroCap), "").ToString & _
						IIf(nSleaFiltroZona <> 0, " AND le_zona = " & nSleaFiltroZona, "").ToString & _
						IIf(nSleaFiltroCateg <> 0, " AND le_categ = " & nSleaFiltroCateg, "").ToString & _
						IIf(lSleaFiltroCodpartn <> 0, " AND le_codpartn = " & lSleaFiltroCodpartn, "").ToString & _
						IIf(nSleaFiltroCodperv <> 0, " AND le_codperv = " & nSleaFiltroCodperv, "").ToString & _
						IIf(lSleaFiltroOpinc <> 0, " AND le_opinc = " & lSleaFiltroOpinc, "").ToString & _
						IIf(bSleaFiltroAbilPrivacy, " AND le_privacy = " & CLN__STD.CStrSQL(strSleaFiltroPrivacy), "").ToString

			' Optimistic mode wraps the text in % for a contains-match. Without wildcards a short
			' text becomes a range on the uppercased column, e.g. "ROSSI" gives BETWEEN 'ROSSI'
			' AND 'ROSSI' followed by 45 Z's, which works as a prefix search; with optimistic mode
			' "rossi" becomes LIKE '%ROSSI%'.
			If strSleaFiltroDescr1.Trim() <> "" Then
				If bOttimistico Then
					If Left(strSleaFiltroDescr1, 1) <> "%" Then strSleaFiltroDescr1 = "%" & strSleaFiltroDescr1
					If Right(strSleaFiltroDescr1, 1) <> "%" Then strSleaFiltroDescr1 = strSleaFiltroDescr1 & "%"
				End If
				strDescr1 = strSleaFiltroDescr1.ToUpper
				' User wildcards * and ? are mapped to SQL LIKE's % and _ before deciding between
				' LIKE and BETWEEN.
				strDescr1 = strDescr1.Replace("*", "%")
				strDescr1 = strDescr1.Replace("?", "_")
				If InStr(strDescr1, "%") > 0 Or InStr(strDescr1, "_") > 0 Then
					strSQL = strSQL & " AND UPPER(le_descr1) LIKE " & CLN__STD.CStrSQL(strDescr1)
				Else
					' At 50 characters or more no padding room is left, so an exact LIKE without
					' wildcards is used instead.
					If strDescr1.Length < 50 Then
						strSQL = strSQL & " AND UPPER(le_descr1) BETWEEN " & CLN__STD.CStrSQL(strDescr1) & " AND " & CLN__STD.CStrSQL(Left(strDescr1 & "".PadLeft(50, "Z"c), 50))
					Else
						strSQL = strSQL & " AND UPPER(le_descr1) LIKE " & CLN__STD.CStrSQL(strDescr1)
					End If
				End If

			End If

			If strSleaFiltroSiglaric.Trim() <> "" Then
				If bOttimistico Then
					If Left(strSleaFiltroSiglaric, 1) <> "%" Then strSleaFiltroSiglaric = "%" & strSleaFiltroSiglaric
					If Right(strSleaFiltroSiglaric, 1) <> "%" Then strSleaFiltroSiglaric = strSleaFiltroSiglaric & "%"
				End If
				strDescr1 = strSleaFiltroSiglaric.ToUpper
				strDescr1 = strDescr1.Replace("*", "%")
				strDescr1 = strDescr1.Replace("?", "_")
				If InStr(strDescr1, "%") > 0 Or InStr(strDescr1, "_") > 0 Then
					strSQL = strSQL & " AND UPPER(le_siglaric) LIKE " & CLN__STD.CStrSQL(strDescr1)
				Else
					' Same scheme as the description, but the switch to plain LIKE happens at 20
					' characters while the upper bound is still padded to 50.
					If strDescr1.Length < 20 Then
						strSQL = strSQL & " AND UPPER(le_siglaric) BETWEEN " & CLN__STD.CStrSQL(strDescr1) & " AND " & CLN__STD.CStrSQL(Left(strDescr1 & "".PadLeft(50, "Z"c), 50))
					Else
						strSQL = strSQL & " AND UPPER(le_siglaric) LIKE " & CLN__STD.CStrSQL(strDescr1)
					End If
				End If

			End If

			' City has no optimistic mode: a pattern under 28 characters that neither starts nor
			' ends with a wildcard gets a trailing % for a prefix match, e.g. "mil" becomes LIKE
			' 'MIL%', while "*mil" stays '%MIL'. The column itself is not uppercased here.
			If strSleaFiltroCitta.Trim() <> "" Then
				strDescr1 = strSleaFiltroCitta.ToUpper
				strDescr1 = strDescr1.Replace("*", "%")
				strDescr1 = strDescr1.Replace("?", "_")
				If strDescr1.Length < 28 Then
					If Left(strDescr1, 1) <> "%" And Left(strDescr1, 1) <> "_" Then
						If Right(strDescr1, 1) <> "%" And Right(strDescr1, 1) <> "_" Then strDescr1 = strDescr1 & "%"
					End If
				End If
				strSQL = strSQL & " AND le_citta LIKE " & CLN__STD.CStrSQL(strDescr1)
			End If
			dtb = OpenRecordset(strSQL)

			' Only the presence of a row matters; TOP 1 keeps at most one.
			If dtb.Rows.Count = 0 Then
				CheckSelezioneLeads = False
				Exit Function
			End If

			CheckSelezioneLeads = True

		Catch ex As Exception

			Dim sKey As String
			sKey = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dtb.Clear()
			dtb.Dispose()

		End Try

	End Function

	''' <summary>
	''' Returns True when at least one offer matches the filters, joining opportun only to filter on
	''' campaign. For each S/N flag pair, an unchecked box excludes that value, so leaving both
	''' unchecked excludes both S and N for that column.
	''' </summary>
	Public Overridable Function CheckSelezioneOfferte(ByVal strDitta As String, _
																	   ByVal lSoffFiltroCodlead As Integer, ByVal lSoffFiltroCodoppo As Integer, ByVal strSoffFiltroDatordIni As String, ByVal strSoffFiltroDatordFin As String, _
																	   ByVal strSoffFiltroDatscadIni As String, ByVal strSoffFiltroDatscadFin As String, ByVal lSoffFiltroOpinc As Integer, _
																	   ByVal nSoffFiltroCodagen As Integer, ByVal nSoffFiltroCodagen2 As Integer, ByVal strSoffFiltroOggetto As String, ByVal nSoffFiltroCodcamp As Integer, _
																	   ByVal bSoffFiltroFlevasN As Boolean, ByVal bSoffFiltroFlevasS As Boolean, ByVal bSoffFiltroConfermatoN As Boolean, _
																	   ByVal bSoffFiltroConfermatoS As Boolean, ByVal bSoffFiltroRilasciatoN As Boolean, ByVal bSoffFiltroRilasciatoS As Boolean, _
																	   ByVal bSoffFiltroFlstamN As Boolean, ByVal bSoffFiltroFlstamS As Boolean, ByVal bSoffFiltroAbbandN As Boolean, ByVal bSoffFiltroAbbandS As Boolean, _
																	   ByVal bSoffFiltroAnnullN As Boolean, ByVal bSoffFiltroAnnullS As Boolean, ByVal bSoffFiltroChiusoN As Boolean, ByVal bSoffFiltroChiusoS As Boolean, _
																	   ByVal strAccvis As String, ByVal strRegvis As String, ByVal lCodorgaOperat As Integer, _
																	   ByVal bOttimistico As Boolean) _
                                                                       As Boolean

		Dim dtb As New DataTable
		Dim strSQL As String = ""
		Dim strDescr1 As String = ""

		Try

			' LEFT JOIN keeps offers without an opportunity; they drop out only when a campaign
			' filter is set, since op_codcamp is then null for them.
			strSQL = "SELECT TOP 1 td_codlead FROM testoff LEFT JOIN opportun ON testoff.codditt = opportun.codditt AND testoff.td_codoppo = opportun.op_codoppo WHERE testoff.codditt = " & CLN__STD.CStrSQL(strDitta) & _
						IIf(lSoffFiltroCodlead <> 0, " AND td_codlead = " & lSoffFiltroCodlead, "").ToString & _
						IIf(lSoffFiltroCodoppo <> 0, " AND td_codoppo = " & lSoffFiltroCodoppo, "").ToString & _
						IIf(lSoffFiltroOpinc <> 0, " AND td_opinc = " & lSoffFiltroOpinc, "").ToString & _
						IIf(nSoffFiltroCodagen <> 0, " AND td_codagen = " & nSoffFiltroCodagen, "").ToString & _
						IIf(nSoffFiltroCodagen2 <> 0, " AND td_codagen2 = " & nSoffFiltroCodagen2, "").ToString & _
						IIf(nSoffFiltroCodcamp <> 0, " AND op_codcamp = " & nSoffFiltroCodcamp, "").ToString & _
						IIf(Not bSoffFiltroFlevasN, " AND td_flevas <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroFlevasS, " AND td_flevas <> 'S'", "").ToString & _
						IIf(Not bSoffFiltroConfermatoN, " AND td_confermato <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroConfermatoS, " AND td_confermato <> 'S'", "").ToString & _
						IIf(Not bSoffFiltroRilasciatoN, " AND td_rilasciato <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroRilasciatoS, " AND td_rilasciato <> 'S'", "").ToString & _
						IIf(Not bSoffFiltroFlstamN, " AND td_flstam <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroFlstamS, " AND td_flstam <> 'S'", "").ToString & _
						IIf(Not bSoffFiltroAbbandN, " AND td_abband <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroAbbandS, " AND td_abband <> 'S'", "").ToString & _
						IIf(Not bSoffFiltroAnnullN, " AND td_annull <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroAnnullS, " AND td_annull <> 'S'", "").ToString & _
						IIf(Not bSoffFiltroChiusoN, " AND td_chiuso <> 'N'", "").ToString & _
						IIf(Not bSoffFiltroChiusoS, " AND td_chiuso <> 'S'", "").ToString

			' The order date range is applied only when either bound differs from the default
			' bounds the code compares against, so an untouched range adds no condition.
			If CLN__STD.NTSCDate(strSoffFiltroDatordIni) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
				CLN__STD.NTSCDate(strSoffFiltroDatordFin) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
				strSQL = strSQL & " AND td_datord BETWEEN " & CLN__STD.CDataSQL(strSoffFiltroDatordIni) & " AND " & CLN__STD.CDataSQL(strSoffFiltroDatordFin)
			End If

			If CLN__STD.NTSCDate(strSoffFiltroDatscadIni) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
				CLN__STD.NTSCDate(strSoffFiltroDatscadFin) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
				' Expiry is computed as order date plus td_validgg days, so the expiry range
				' filters on that derived date rather than a stored column.
				strSQL = strSQL & " AND DateAdd(day, td_validgg, td_datord) BETWEEN " & CLN__STD.CDataSQL(strSoffFiltroDatscadIni) & " AND " & CLN__STD.CDataSQL(strSoffFiltroDatscadFin)
			End If

			' Optimistic mode wraps with * before the * to % mapping; text without wildcards gets
			' a trailing % for a prefix match, e.g. "ordine" becomes LIKE 'ordine%'. Case is left
			' as typed.
			If strSoffFiltroOggetto.Trim() <> "" Then
				If bOttimistico Then
					If Left(strSoffFiltroOggetto, 1) <> "*" Then strSoffFiltroOggetto = "*" & strSoffFiltroOggetto
					If Right(strSoffFiltroOggetto, 1) <> "*" Then strSoffFiltroOggetto = strSoffFiltroOggetto & "*"
				End If
				strDescr1 = strSoffFiltroOggetto
				strDescr1 = strDescr1.Replace("*", "%")
				strDescr1 = strDescr1.Replace("?", "_")
				If InStr(strDescr1, "%") = 0 And InStr(strDescr1, "_") = 0 Then
					strDescr1 = strDescr1 & "%"
				End If
				strSQL = strSQL & " AND td_oggetto LIKE " & CLN__STD.CStrSQL(strDescr1)
			End If

			' Visibility: "T" adds nothing, "P" limits to the operator's own offers, "C" limits to
			' the listed operators only when strRegvis is not empty; any other code adds no limit.
			If strAccvis <> "T" Then
				Select Case strAccvis
					Case "P"
						strSQL = strSQL & " AND td_opinc = " & lCodorgaOperat
					Case "C"
						If strRegvis <> "" Then
							strSQL = strSQL & " AND td_opinc IN (" & strRegvis & ")"
						End If
				End Select
			End If

			dtb = OpenRecordset(strSQL)

			If dtb.Rows.Count = 0 Then
				CheckSelezioneOfferte = False
				Exit Function
			End If

			CheckSelezioneOfferte = True

		Catch ex As Exception

			Dim sKey As String

			sKey = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dtb.Clear()
			dtb.Dispose()

		End Try

	End Function

	''' <summary>
	''' Returns False only when the company has customers of type C but no leads at all; in every
	''' other case, including the check being disabled, it returns True, and False again on a query
	''' error.
	''' </summary>
	Public Overridable Function ControllaLeadClienti(ByVal strDitta As String, _
															ByVal bDisabilitaControlloLeadClienti As Boolean) As Boolean

		Dim dtb As New DataTable
		Dim lCliProsp As Integer = 0
		Dim lLeads As Integer = 0
		Dim strSQL As String = ""

		Try

			If bDisabilitaControlloLeadClienti Then
				ControllaLeadClienti = True
				Exit Function
			End If


			' Two separate counts are taken, each table disposed before the next query reuses the
			' variable; Finally disposes the last one.
			strSQL = "SELECT Count(*) As Records FROM anagra WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND an_tipo = 'C'"

			dtb = OpenRecordset(strSQL)

			If dtb.Rows.Count <> 0 Then
				lCliProsp = CLN__STD.NTSCInt(dtb.Rows(0)("Records"))
			End If

			dtb.Clear()
			dtb.Dispose()

			strSQL = "SELECT Count(*) As Records FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta)

			dtb = OpenRecordset(strSQL)

			If dtb.Rows.Count <> 0 Then
				lLeads = CLN__STD.NTSCInt(dtb.Rows(0)("Records"))
			End If

			dtb.Clear()
			dtb.Dispose()

			' Controllo che almeno un'azienda sia di tipo Clienti/Prospect
			' Controllo che almeno un lead sia in Anagrafica
			If lCliProsp <> 0 And lLeads = 0 Then
				ControllaLeadClienti = False
				Exit Function
			End If

			ControllaLeadClienti = True

		Catch ex As Exception

			Dim sKey As String
			sKey = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dtb.Clear()
			dtb.Dispose()

		End Try

	End Function

	''' <summary>
	''' Looks up the town for an ABI/CAB pair and writes it to strAbcComune only when a row exists;
	''' otherwise the ByRef value is left as the caller passed it.
	''' </summary>
	Public Overridable Function DecodificaABICAB(ByVal lAbcAbi As Integer, ByVal lAbcCab As Integer, ByRef strAbcComune As String) As Boolean
		Dim strSQL As String = ""
		Dim dtb As New DataTable

		DecodificaABICAB = False

		Try

			strSQL = "SELECT AbcComune FROM ABICAB WHERE AbcAbi = " & lAbcAbi & " AND AbcCab = " & lAbcCab
			' The DBAZI database type is passed here, unlike the one-argument OpenRecordset calls
			' of the other methods.
			dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

			If dtb.Rows.Count = 0 Then
				DecodificaABICAB = False
				Exit Function
			End If

			strAbcComune = CLN__STD.NTSCStr(dtb.Rows(0)("AbcComune"))
			DecodificaABICAB = True


		Catch ex As Exception

			Dim sKey As String
			sKey = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dtb.Clear()
			dtb.Dispose()
		End Try

	End Function

	''' <summary>
	''' Returns the lowest tb_codtaco flagged with tb_defE = 'S' for the company, or 0 when none
	''' exists or the query fails.
	''' </summary>
	Public Overridable Function RitornaCodtacoPerInvioEMail(ByVal strDitta As String) As Integer
		Dim strSQL As String = ""
		Dim dtbTabtaco As New DataTable

		RitornaCodtacoPerInvioEMail = 0

		Try

			strSQL = "SELECT TOP 1 tb_codtaco FROM tabtaco WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_defE = 'S' ORDER BY tb_codtaco"
			dtbTabtaco = OpenRecordset(strSQL)

			If dtbTabtaco.Rows.Count = 0 Then
				RitornaCodtacoPerInvioEMail = 0
				Exit Function
			End If

			RitornaCodtacoPerInvioEMail = CLN__STD.NTSCInt(dtbTabtaco.Rows(0)("tb_codtaco"))


		Catch ex As Exception

			Dim sKey As String
			sKey = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dtbTabtaco.Clear()
			dtbTabtaco.Dispose()
		End Try

	End Function

	''' <summary>
	''' On True the caller receives and owns dttTmp with all matching rows and must dispose it. On
	''' no rows the table is cleared and disposed before returning False, so it must not be used; on
	''' an exception dttTmp may already hold the result.
	''' </summary>
	Public Overridable Function RitornaAttprevc(ByVal strDitta As String, ByVal lCodattp As Integer, ByRef dttTmp As DataTable) As Boolean
		Dim strSQL As String = ""

		Try

			strSQL = "SELECT * FROM attprevc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ap_codattp = " & lCodattp
			dttTmp = OpenRecordset(strSQL)

			If dttTmp.Rows.Count = 0 Then
				dttTmp.Clear()
				dttTmp.Dispose()

				RitornaAttprevc = False
				Exit Function
			End If

			RitornaAttprevc = True

		Catch ex As Exception
			Dim sKey As String
			sKey = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Function

End Class
