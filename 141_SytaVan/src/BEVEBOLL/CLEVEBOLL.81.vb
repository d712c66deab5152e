' Handles column-change events on the tables of the shared Nufe dataset: it validates VAT codes,
' recomputes row totals, colours cells and fills article-dependent fields. Three public
' after-update dispatchers (generic, MOVMAG and DATIIVA) and one DATIIVA before-update dispatcher
' build a method name from the column name and invoke it by reflection when the runtime type
' defines it, so overriding classes can add per-column handlers. The before and after handlers
' share strPrevCelValue, a semicolon-separated list of upper-cased column names whose edit left
' the value unchanged. The after-update dispatchers consume that list to skip such edits. The flag
' bInAggCodivaControp_FE stops bulk propagation of a VAT code or contropartita from re-entering
' itself.
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDOCU

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

	''' <summary>
	''' Before a MOVMAG VAT code is accepted, a nonzero code is looked up in TABCIVA through
	''' ValCodiceDb, which fills dttT. A match copies its description and rate into xx_codiva and
	''' xx_aliq, no match raises a remote message, and a zero code clears both fields.
	''' </summary>
	Public Overridable Sub Nufe_BeforeColUpdate_MOVMAG_mm_codiva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim dttT As New DataTable
		Try
			If NTSCInt(e.ProposedValue) <> 0 Then
				oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCIVA", "N", "", dttT, "", "", "")
				If dttT.Rows.Count = 0 Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132158742875080693, "Codice iva inesistente.")))
				Else
					e.Row("xx_codiva") = NTSCStr(dttT.Rows(0).Item("tb_desciva"))
					e.Row("xx_aliq") = NTSCDec(dttT.Rows(0).Item("tb_aliq"))
				End If
			Else
				e.Row("xx_codiva") = ""
				e.Row("xx_aliq") = 0
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' Runs on every path, including the exception path handled by GestErr, so the lookup
			' table is always released.
			dttT.Clear()
			dttT.Dispose()
		End Try
	End Sub
	''' <summary>
	''' Sets mm_salcon to "S" when the delivered quantity reaches mm_quadaeva and to "C" otherwise,
	''' then prorates the row value. For example, valoreriga 200, quant 5, prezzo 10, qtaord 10 and
	''' przord 20 give 200*5*10/(10*20) = 50.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_MOVMAG_mm_quant(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			With e.Row
				If NTSCDec(.Item("mm_quant")) >= NTSCDec(.Item("mm_quadaeva")) Then
					.Item("mm_salcon") = "S"
				Else
					.Item("mm_salcon") = "C"
				End If
				' Guards the division: a zero ordered quantity or price would make the divisor
				' zero, so the total is forced to 0 instead.
				If NTSCDec(.Item("xx_valoreriga")) = 0 OrElse NTSCDec(.Item("xx_qtaord")) * NTSCDec(.Item("xx_przord")) = 0 Then
					.Item("mm_prztot") = 0
				Else
					.Item("mm_prztot") = (NTSCDec(.Item("xx_valoreriga")) * NTSCDec(.Item("mm_quant")) * NTSCDec(.Item("mm_prezzo"))) / (NTSCDec(.Item("xx_qtaord")) * NTSCDec(.Item("xx_przord")))
				End If
			End With
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Recomputes mm_prztot with the same formula as the quantity handler but leaves mm_salcon
	''' untouched; the two formulas must be kept identical.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_MOVMAG_mm_prezzo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			With e.Row
				If NTSCDec(.Item("xx_valoreriga")) = 0 OrElse NTSCDec(.Item("xx_qtaord")) * NTSCDec(.Item("xx_przord")) = 0 Then
					.Item("mm_prztot") = 0
				Else
					.Item("mm_prztot") = (NTSCDec(.Item("xx_valoreriga")) * NTSCDec(.Item("mm_quant")) * NTSCDec(.Item("mm_prezzo"))) / (NTSCDec(.Item("xx_qtaord")) * NTSCDec(.Item("xx_przord")))
				End If
			End With
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub


	''' <summary>
	''' Dispatcher for DATIIVA before-updates. When the proposed value equals the current one, it
	''' records "COLUMN;" in strPrevCelValue and stops, so the matching after-update dispatcher
	''' skips that column once.
	''' </summary>
	Public Overridable Sub Nufe_BeforeColUpdate_DATIIVA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim strErr As String = ""
		Try
			If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString, e) Then
				Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If
			' A failed short-cell check throws, and GestErr handles it, so the per-column handler
			' below is not reached for invalid input.
			If Not CheckCellaShort(e, strErr) Then Throw New NTSException(strErr)

			' For example, column tm_codiva resolves to Nufe_BeforeColUpdate_DATIIVA_tm_codiva.
			' GetMethod with only a name finds public methods, and the match is case-sensitive,
			' hence the lowercasing.
			Dim strNomeMetodo As String = "Nufe_BeforeColUpdate_DATIIVA_" & e.Column.ColumnName.ToLower
			Dim mi As Reflection.MethodInfo = Me.GetType.GetMethod(strNomeMetodo)
			If mi IsNot Nothing Then
				Dim paramsmi() As Object = {sender, e}
				mi.Invoke(Me, paramsmi)
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	''' <summary>
	''' Same TABCIVA validation as the MOVMAG handler, but the result goes into xx_desciva and
	''' tm_aliq of the DATIIVA row.
	''' </summary>
	Public Overridable Sub Nufe_BeforeColUpdate_DATIIVA_tm_codiva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim dttT As New DataTable
		Try
			If NTSCInt(e.ProposedValue) <> 0 Then
				oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCIVA", "N", "", dttT, "", "", "")
				If dttT.Rows.Count = 0 Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132162139327964558, "Codice iva inesistente.")))
				Else
					e.Row("xx_desciva") = NTSCStr(dttT.Rows(0).Item("tb_desciva"))
					e.Row("tm_aliq") = NTSCDec(dttT.Rows(0).Item("tb_aliq"))
				End If
			Else
				e.Row("xx_desciva") = ""
				e.Row("tm_aliq") = 0
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttT.Clear()
			dttT.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Generic after-update dispatcher: it marks the dataset as changed, raises a GRIAGG event
	''' carrying "table§column" and then calls Nufe_AfterColUpdate_ followed by the lowercased
	''' column name, if that method exists.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			' Removes one recorded occurrence of the column token; the length is the name plus one
			' for the trailing semicolon. The edit is then treated as no change.
			If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			Me.bNufeHasChanges = True
			Dim nee As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
			ThrowRemoteEvent(nee)
			e.Row.EndEdit()
			e.Row.EndEdit()
			Dim strNomeMetodo As String = "Nufe_AfterColUpdate_" & e.Column.ColumnName.ToLower
			Dim mi As Reflection.MethodInfo = Me.GetType.GetMethod(strNomeMetodo)
			If mi IsNot Nothing Then
				Dim paramsmi() As Object = {sender, e}
				mi.Invoke(Me, paramsmi)
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Stores an ARGB integer in the companion backcolor column: pink while the value is blank,
	''' green once it is filled.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_xx_feidcoll(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			If NTSCStr(e.Row.Item("xx_feidcoll")).Trim = "" Then
				e.Row.Item("backcolor_xx_feidcoll") = Color.LightPink.ToArgb
			Else
				e.Row.Item("backcolor_xx_feidcoll") = Color.LightGreen.ToArgb
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	''' <summary>
	''' When an article code is entered and found in ARTICO, copies its management flags and fills
	''' the VAT code, contropartita, warehouse and cost centre. A blank code resets those dependent
	''' fields to "N", 0 or blank, and the warehouse to the header's et_magaz. An unknown code exits
	''' and changes nothing.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_xx_fecodart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim dttT As New DataTable
		Try
			If NTSCStr(e.Row.Item("xx_fecodart")).Trim <> "" Then
				oCldBoll.ValCodiceDb(NTSCStr(e.Row.Item("xx_fecodart")), strDittaCorrente, "ARTICO", "S", "", dttT, "", "", "")
				If dttT.Rows.Count = 0 Then Exit Sub
				' Description rule: for "-" documents whose tm_statusinvio is not contained in
				' "NG", the description is copied only when ar_stainv is "S" and
				' nAggiornaDescrArticoloDocRic is -1. "+" documents never get it; any other
				' document type always gets it.
				If NTSCStr(dtrNufeFt.Item("tm_tipork")) = "-" AndAlso Not "NG".Contains(NTSCStr(dtrNufeFt.Item("tm_statusinvio"))) Then
					If NTSCStr(dttT.Rows(0).Item("ar_stainv")) = "S" Then
						If nAggiornaDescrArticoloDocRic <> -1 Then
							' Non scrivo la descrizione
						Else
							e.Row.Item("xx_fedesart") = NTSCStr(dttT.Rows(0).Item("ar_descr"))
						End If
					End If
				Else
					If NTSCStr(dtrNufeFt.Item("tm_tipork")) = "+" Then
						' nella 10 non va bene, campi bloccati
					Else
						e.Row.Item("xx_fedesart") = NTSCStr(dttT.Rows(0).Item("ar_descr"))
					End If
				End If

				e.Row.Item("xx_fegesfasi") = NTSCStr(dttT.Rows(0).Item("ar_gesfasi"))
				e.Row.Item("xx_fegestmatr") = NTSCStr(dttT.Rows(0).Item("ar_gestmatr"))
				e.Row.Item("xx_fegeslotti") = NTSCStr(dttT.Rows(0).Item("ar_geslotti"))
				e.Row.Item("xx_fegesubic") = NTSCStr(dttT.Rows(0).Item("ar_gesubic"))
				e.Row.Item("xx_fegescomm") = NTSCStr(dttT.Rows(0).Item("ar_gescomm"))
				' The VAT code and the contropartita are only defaulted when still zero, so values
				' the user already set survive a change of article. bDocEmesso picks ar_controp
				' over ar_controa.
				If NTSCInt(e.Row.Item("xx_fecodiva")) = 0 Then
					e.Row.Item("xx_fecodiva") = NTSCInt(dttT.Rows(0).Item("ar_codiva"))
				End If
				If NTSCInt(e.Row.Item("xx_fecontrop")) = 0 Then
					If Me.bDocEmesso Then
						e.Row.Item("xx_fecontrop") = NTSCInt(dttT.Rows(0).Item("ar_controp"))
					Else
						e.Row.Item("xx_fecontrop") = NTSCInt(dttT.Rows(0).Item("ar_controa"))
					End If
				End If
				' The article's own stock warehouse wins only when that option is on, the article
				' has no phase management and ar_magstock is nonzero; otherwise row 0 of dttET
				' supplies et_magaz.
				If Me.bUsaMagStockArticolo AndAlso NTSCStr(dttT.Rows(0).Item("ar_gesfasi")) = "N" AndAlso NTSCInt(dttT.Rows(0).Item("ar_magstock")) <> 0 Then
					e.Row.Item("xx_femagaz") = NTSCInt(dttT.Rows(0).Item("ar_magstock"))
				Else
					e.Row.Item("xx_femagaz") = NTSCInt(Me.dttET.Rows(0).Item("et_magaz"))
				End If
				If NTSCInt(dttT.Rows(0).Item("ar_numecr")) <> 0 Then
					e.Row.Item("xx_fecodcena") = NTSCInt(dttT.Rows(0).Item("ar_numecr"))
				Else
					e.Row.Item("xx_fecodcena") = NTSCInt(Me.dttET.Rows(0).Item("et_codcena"))
				End If
			Else
				e.Row.Item("xx_fegesfasi") = "N"
				e.Row.Item("xx_fefase") = 0
				e.Row.Item("xx_fegestmatr") = "N"
				e.Row.Item("xx_fegeslotti") = "N"
				e.Row.Item("xx_felotto") = 0
				e.Row.Item("xx_felottox") = ""
				e.Row.Item("xx_fegesubic") = "N"
				e.Row.Item("xx_feubic") = ""
				e.Row.Item("xx_fecomm") = 0
				e.Row.Item("xx_femagaz") = NTSCInt(Me.dttET.Rows(0).Item("et_magaz"))
				e.Row.Item("xx_fecodcena") = 0
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			dttT.Clear()
			dttT.Dispose()
		End Try
	End Sub
	''' <summary>
	''' After a nonzero VAT code is set, offers to copy it to every FEMOVMAG row that has no code
	''' but the same rate and natura, where a null natura counts as ''. Both values are quoted into
	''' the Select filter through CDblSQL and CStrSQL.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_xx_fecodiva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			If Me.bInAggCodivaControp_FE Then Exit Sub
			If NTSCInt(e.Row.Item("xx_fecodiva")) = 0 Then Exit Sub
			Dim drrT() As DataRow
			drrT = Me.dsSharedNufe.Tables("FEMOVMAG").Select("xx_fecodiva = 0 and xx_fealiq = " & CDblSQL(NTSCStr(e.Row.Item("xx_fealiq"))) & " and ISNULL(xx_fenatura, '') = " & CStrSQL(NTSCStr(e.Row.Item("xx_fenatura"))))
			If drrT.Length > 0 Then
				Dim nee As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132175275194683275, "Impostare questo codice IVA su tutte le righe" & vbCrLf & "SENZA codice IVA, con stessa aliquota e natura?"))
				Me.ThrowRemoteEvent(nee)
				' The flag is set around the loop so that column-change events raised by these
				' writes return at the first line instead of asking again. AcceptChanges then
				' commits each updated row.
				If nee.RetValue = "YES" Then
					Me.bInAggCodivaControp_FE = True
					For Each drr As DataRow In drrT
						drr.Item("xx_fecodiva") = NTSCInt(e.Row.Item("xx_fecodiva"))
						drr.AcceptChanges()
					Next
					Me.bInAggCodivaControp_FE = False
				End If
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	''' <summary>
	''' Same propagation as for the VAT code, but the filter is only a zero contropartita, so every
	''' such row is offered the value regardless of rate.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_xx_fecontrop(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			If Me.bInAggCodivaControp_FE Then Exit Sub
			If NTSCInt(e.Row.Item("xx_fecontrop")) = 0 Then Exit Sub
			Dim drrT() As DataRow
			drrT = Me.dsSharedNufe.Tables("FEMOVMAG").Select("xx_fecontrop = 0")
			If drrT.Length > 0 Then
				Dim nee As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132175278059658276, "Impostare questa contropartita su tutte le righe" & vbCrLf & "dove non è indicata?"))
				Me.ThrowRemoteEvent(nee)
				If nee.RetValue = "YES" Then
					Me.bInAggCodivaControp_FE = True
					For Each drr As DataRow In drrT
						drr.Item("xx_fecontrop") = NTSCInt(e.Row.Item("xx_fecontrop"))
						drr.AcceptChanges()
					Next
					Me.bInAggCodivaControp_FE = False
				End If
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' MOVMAG dispatcher: the same token check, change flag and GRIAGG event as the generic one.
	''' For example, column mm_quant resolves to Nufe_AfterColUpdate_MOVMAG_mm_quant.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_MOVMAG(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			Me.bNufeHasChanges = True
			Dim nee As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
			ThrowRemoteEvent(nee)
			e.Row.EndEdit()
			e.Row.EndEdit()
			Dim strNomeMetodo As String = "Nufe_AfterColUpdate_MOVMAG_" & e.Column.ColumnName.ToLower
			Dim mi As Reflection.MethodInfo = Me.GetType.GetMethod(strNomeMetodo)
			If mi IsNot Nothing Then
				Dim paramsmi() As Object = {sender, e}
				mi.Invoke(Me, paramsmi)
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub
	''' <summary>
	''' Unlike the electronic-row version, a blank value stores -1 rather than pink, and a filled
	''' one stores green.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_MOVMAG_xx_idcoll(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			If NTSCStr(e.Row.Item("xx_idcoll")).Trim = "" Then
				e.Row.Item("backcolor_xx_idcoll") = -1
			Else
				e.Row.Item("backcolor_xx_idcoll") = Color.LightGreen.ToArgb
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' DATIIVA dispatcher; it consumes the tokens written by the DATIIVA before-update handler and
	''' resolves names with the Nufe_AfterColUpdate_DATIIVA_ prefix.
	''' </summary>
	Public Overridable Sub Nufe_AfterColUpdate_DATIIVA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Try
			If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			Me.bNufeHasChanges = True
			Dim nee As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
			ThrowRemoteEvent(nee)
			e.Row.EndEdit()
			e.Row.EndEdit()
			Dim strNomeMetodo As String = "Nufe_AfterColUpdate_DATIIVA_" & e.Column.ColumnName.ToLower
			Dim mi As Reflection.MethodInfo = Me.GetType.GetMethod(strNomeMetodo)
			If mi IsNot Nothing Then
				Dim paramsmi() As Object = {sender, e}
				mi.Invoke(Me, paramsmi)
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Computes the Levenshtein edit distance between the two strings after trimming and
	''' lowercasing, so case and outer spaces never count. For example, "Casa" and "cosa " give 1.
	''' </summary>
	Private Function ComputeDistance_P(ByVal stringa1 As String, ByVal stringa2 As String) As Integer
		' stringa1 = stringa serializzata
		' stringa2 = stringa dialogo
		stringa1 = stringa1.Trim.ToLower
		stringa2 = stringa2.Trim.ToLower
		Dim lenStringa1 As Integer = stringa1.Length
		Dim lenStringa2 As Integer = stringa2.Length
		' VB bounds are upper indices, so the matrix is (len1+1) by (len2+1); row 0 and column 0
		' hold the cost of building each prefix from nothing.
		Dim guessN(lenStringa1, lenStringa2) As Integer
		Dim cost As Integer = 0
		' If either string is empty, the distance is simply the other's length.
		If (lenStringa1 = 0) Then Return lenStringa2
		If (lenStringa2 = 0) Then Return lenStringa1
		For guessI As Integer = 0 To lenStringa1
			guessN(guessI, 0) = guessI
		Next
		For guessJ As Integer = 0 To lenStringa2
			guessN(0, guessJ) = guessJ
		Next
		For guessI As Integer = 1 To lenStringa1
			For guessJ As Integer = 1 To lenStringa2
				If (stringa2.Substring(guessJ - 1, 1) = stringa1.Substring(guessI - 1, 1)) Then
					cost = 0
				Else
					cost = 1
				End If
				' Each cell takes the cheapest of a deletion (above + 1), an insertion (left + 1)
				' and a substitution or match (diagonal + cost).
				guessN(guessI, guessJ) = System.Math.Min(guessN(guessI - 1, guessJ) + 1, System.Math.Min(guessN(guessI, guessJ - 1) + 1, guessN(guessI - 1, guessJ - 1) + cost))
			Next
		Next
		Return guessN(lenStringa1, lenStringa2)
	End Function
End Class
