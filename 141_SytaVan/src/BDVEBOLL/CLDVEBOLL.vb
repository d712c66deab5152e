Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

<Serializable()> _
Partial Public Class CLDVEBOLL
	Inherits SytaVan.CLDMGDOCU


	''' <summary>
	''' Verifica se esiste almeno un documento con questa chiave
	''' e ultori info
	''' </summary>
	Public Overridable Function EsisteDoc(ByVal strDitta As String, ByVal strTipoDoc As String, _
												ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
												ByRef dttTmp As DataTable) As Boolean
		Dim strSQL As String = ""
		Dim StrTipo As Boolean = False
		Dim strTipork As String = ""

		Try

			Select Case strTipoDoc

				' The type code is widened to its family, so a number already used by any type in
				' the group counts as taken. strTipoDoc must be one of the listed codes, because
				' no other value gets a tm_tipork filter.
				Case "A", "D", "E", "N", "£" 'caso 13972 non bisogna prendere tutto
					strTipork = "(tm_tipork = 'A' OR tm_tipork = 'D' OR tm_tipork = 'E' OR tm_tipork = 'N' OR tm_tipork = '£')"

				Case "B"
					strTipork = "tm_tipork = 'B'"

				Case "C"
					strTipork = "tm_tipork = 'C'"

				Case "M"
					strTipork = "tm_tipork = 'M'"

				Case "Z"
					strTipork = "tm_tipork = 'Z'"

				Case "L", "K", "J", "("
					strTipork = "(tm_tipork = 'L' OR tm_tipork = 'K' OR tm_tipork = 'J' OR tm_tipork = '(')"

				Case "T"
					strTipork = "tm_tipork = 'T'"

				Case "U"
					strTipork = "tm_tipork = 'U'"

				Case "W"
					strTipork = "tm_tipork = 'W'"

				Case ")"
					strTipork = "tm_tipork = ')'"

				Case "F", "I"
					strTipork = "(tm_tipork = 'I' OR tm_tipork = 'F')"

				Case "S", "P"
					strTipork = "(tm_tipork = 'S' OR tm_tipork = 'P')"

			End Select

			' Types W and ) have their headers in testprb and every other type in testmag.
			' GetDatdocLastDoc and GetMovmag split the same way.
			strSQL = "SELECT top 1 tm_tipork FROM " & _
					 IIf(strTipoDoc = "W" Or strTipoDoc = ")", "testprb", "testmag").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 "   AND " & strTipork & _
					 "   AND tm_anno = " & nAnno & _
					 "   AND tm_serie = " & CStrSQL(strSerie) & _
					 "   AND tm_numdoc = " & lNumdoc.ToString
			dttTmp = OpenRecordSet(strSQL)

			Return (dttTmp.Rows.Count > 0)

		Catch ex As Exception
			' After GestErr the function returns False, so a failed query reads as "not found".
			GestErr(ex, Me)
		End Try


	End Function


	''' <summary>
	''' Cerca un documento in uno dei movimenti WPR o WDM o BOL/Fatture etc...
	''' Ritorna il tipo documento nella variabile passata per riferimento.
	''' Esempio: Cerco il WDM al doc. 27 e trovo il doc. W al n.10 della stessa ditt a/anno/serie... ritorna ) nella strTipoRestituito
	'''				Cerco il BL ** al doc. 1 e trovo il W al n. 1 della stessa ditta/anno/serie -> strTipoRestituito = B
	''' </summary>
	Public Overridable Function CheckEsist(ByVal strDitta As String, ByVal strTipo As String, _
									ByVal nAnno As Integer, ByVal strSerie As String, _
									ByVal lNumdoc As Integer, ByRef bEsiste As Boolean, _
									ByRef strTipoRestituito As String) As Boolean
		Dim strSQL As String = ""
		Dim strWhereTiporigne As String = ""
		Dim strWhereTipork As String = ""
		Dim dttTmp As New DataTable

		Try

			' An empty series is searched as a single space.
			If strSerie = "" Then strSerie = " "

			' Reset first, so the caller gets "" whenever no row is found or the query fails.
			strTipoRestituito = ""

			Select Case strTipo

				Case "A", "D", "E", "N", "£" 'caso 13972 non bisogna prendere tutto
					strWhereTipork = "(tm_tipork = 'A' OR tm_tipork = 'D' OR tm_tipork = 'E' OR tm_tipork = 'N' OR tm_tipork = '£')"

				Case "B"
					strWhereTipork = "tm_tipork = 'B'"

				Case "C"
					strWhereTipork = "tm_tipork = 'C'"

				Case "M"
					strWhereTipork = "tm_tipork = 'M'"

				Case "Z"
					strWhereTipork = "tm_tipork = 'Z'"

				Case "L", "K", "J", "("
					strWhereTipork = "(tm_tipork = 'L' OR tm_tipork = 'K' OR tm_tipork = 'J' OR tm_tipork = '(')"

				Case "T"
					strWhereTipork = "tm_tipork = 'T'"

				Case "U"
					strWhereTipork = "tm_tipork = 'U'"

				Case "W"
					strWhereTipork = "tm_tipork = 'W'"

				Case ")"
					strWhereTipork = "tm_tipork = ')'"

				Case "F", "I"
					strWhereTipork = "(tm_tipork = 'I' OR tm_tipork = 'F')"

				Case "S", "P"
					strWhereTipork = "(tm_tipork = 'S' OR tm_tipork = 'P')"

			End Select

			strSQL = "SELECT tm_tipork FROM " & _
					 IIf(strTipo = "W" Or strTipo = ")", "testprb", "testmag").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tm_numdoc = " & lNumdoc & _
					 " AND tm_anno = " & nAnno & _
					 " AND tm_serie = " & CStrSQL(strSerie) & _
					 " AND " & strWhereTipork

			dttTmp = OpenRecordset(strSQL)

			If dttTmp.Rows.Count = 0 Then
				bEsiste = False
			Else
				bEsiste = True
				' The query has no ORDER BY, so when several types in the family share the number,
				' which one is returned is not fixed.
				strTipoRestituito = dttTmp.Rows(0).Item("tm_tipork").ToString
			End If

			' True means the query ran and bEsiste holds the answer. False is returned only after
			' an exception.
			Return (True)

		Catch ex As Exception
			GestErr(ex, Me)
		Finally
			dttTmp.Clear()
		End Try

	End Function
	''' <summary>
	''' Verifica se esiste un movimento merce con questa chiave
	''' </summary>
	''' <returns>True esiste</returns>
	Public Overridable Function EsisteMovmagRiga(ByVal strDitta As String, ByVal strTipoDoc As String, _
												ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer) As Boolean
		Dim strSQL As String = ""
		Dim dttTmp As New DataTable

		Try

			' Types W and ) are read from movprb, every other type from movmag. The exact type is
			' matched, not its family.
			strSQL = "SELECT top 1 mm_tipork FROM " & IIf(strTipoDoc = "W" Or strTipoDoc = ")", "movprb", "movmag").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND mm_tipork = " & CStrSQL(strTipoDoc) & _
					 " AND mm_anno = " & nAnno & _
					 " AND mm_serie = " & CStrSQL(strSerie) & _
					 " AND mm_numdoc = " & lNumdoc.ToString & _
					 " AND mm_riga = " & lRiga.ToString

			dttTmp = OpenRecordSet(strSQL)

			'True esiste
			'False non esiste
			If dttTmp.Rows.Count = 0 Then
				Return (False)
			Else
				Return (True)
			End If


		Catch ex As Exception
			GestErr(ex, Me)
		Finally
			dttTmp.Clear()
		End Try

	End Function
	''' <summary>
	''' Torna il tipo documento/data doc. dell'ultimo della sequenza.
	''' Passare il nnumdoc = -1 per prendere l'ultimo della sequenza
	''' </summary>
	''' <remarks>alla create di una nuovo doc., si prende sempre l'ultimo nella sequenza.</remarks>
	Public Overridable Function GetDatdocLastDoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
												ByVal strSerie As String, ByRef strTiporkOut As String, ByVal lNumdoc As Integer, _
												ByRef strDatdocOut1 As String, ByRef strTiporkOut1 As String) As Date
		Dim strSQL As String = ""
		Dim strWhere As String = ""
		Dim dttTmp As New DataTable

		Try
			' Set before any query, so if nothing is found or an exception occurs the caller gets
			' 01/01/1900 and empty type strings.
			GetDatdocLastDoc = NTSCDate(IntSetDate("01/01/1900"))
			strTiporkOut = ""
			strDatdocOut1 = ""
			strTiporkOut1 = ""

			' A single code is quoted as it is. The four families below are replaced by their full
			' IN lists.
			strWhere = CStrSQL(strTipork)

			Select Case strTipork
				Case "A", "D", "E", "N", "£"
					strWhere = "'A', 'D', 'E', 'N', '£'"
				Case "L", "K", "J", "("
					strWhere = "'L', 'K', 'J', '('"
				Case "F", "I"
					strWhere = "'F', 'I'"
				Case "S", "P"
					strWhere = "'S', 'P'"
			End Select

			' Any negative number, not just -1, takes the highest-numbered document in the
			' sequence.
			If lNumdoc < 0 Then
				'Nuovo documento
				strSQL = "SELECT TOP 1 tm_datdoc, tm_tipork FROM " & _
					 IIf(strTipork = "W" Or strTipork = ")", "testprb", "testmag").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tm_tipork IN (" & strWhere & ") " & _
					 " AND tm_anno = " & nAnno.ToString & _
					 " AND tm_serie = " & CStrSQL(strSerie) & _
					 " ORDER BY tm_numdoc DESC"

				dttTmp = OpenRecordSet(strSQL)
				If dttTmp.Rows.Count > 0 Then
					GetDatdocLastDoc = NTSCDate(dttTmp.Rows(0).Item("tm_datdoc"))
					strTiporkOut = dttTmp.Rows(0).Item("tm_tipork").ToString
				End If
			Else
				'Nuova riga
				strSQL = "SELECT TOP 1 tm_datdoc, tm_tipork, tm_numdoc FROM " & _
					 IIf(strTipork = "W" Or strTipork = ")", "testprb", "testmag").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tm_tipork IN (" & strWhere & ")" & _
					 " AND tm_anno = " & nAnno & _
					 " AND tm_serie = " & CStrSQL(strSerie) & _
					 " AND tm_numdoc < " & lNumdoc & _
					 " ORDER BY tm_numdoc DESC"

				' This finds the nearest earlier document. For example, with lNumdoc = 27 it
				' matches numbers below 27 and takes the highest of them.
				dttTmp = OpenRecordSet(strSQL)
				If dttTmp.Rows.Count > 0 Then
					GetDatdocLastDoc = NTSCDate(dttTmp.Rows(0).Item("tm_datdoc"))
					strTiporkOut = NTSCStr(dttTmp.Rows(0).Item("tm_tipork"))
				End If

				'Fase della creazione nuova riga e voglio inserire un documento tra due esistenti
				'Utile per avere l'avvertimento del Wizard di inserimento documento che mette WTA e si si preme salva poi mette
				'il wizard del documento intermedio.
				strSQL = strSQL.Replace(" AND tm_numdoc < ", " AND tm_numdoc > ").Replace(" ORDER BY tm_numdoc DESC", " ORDER BY tm_numdoc ASC")
				' Same filters with the comparison flipped, so with lNumdoc = 27 only numbers
				' above 27 qualify. If none exist, strDatdocOut1 and strTiporkOut1 stay "".
				dttTmp = OpenRecordSet(strSQL)
				If dttTmp.Rows.Count > 0 Then
					' Unlike the earlier date, this one is passed back as a string.
					strDatdocOut1 = NTSCStr(dttTmp.Rows(0).Item("tm_datdoc"))
					strTiporkOut1 = NTSCStr(dttTmp.Rows(0).Item("tm_tipork"))
				End If

			End If


		Catch ex As Exception
			GestErr(ex, Me)
		Finally
			dttTmp.Clear()
			dttTmp.Dispose()
		End Try

	End Function
	''' <summary>
	''' Torna l'ultima numerazione per questo prorotcolllo.
	''' Esempio ultimo numprot assegnato nell'anno ecc..
	''' Utile per assegnare il numero protocollo in seguito.
	''' </summary>
	Public Overridable Function GetNregivaPerNumprot(ByVal strDitta As String, ByVal strSerie As String, ByVal nAnno As Integer, ByRef strAlfpro As String) As Integer
		Dim strSQL As String = ""
		Dim dttTmp As New DataTable

		Try
			strAlfpro = ""

			' The year is matched on tb_numcodl, and the numbering type is fixed to 'L'.
			strSQL = "SELECT tb_numval, tb_alfpro " & _
					 "FROM tabnuma " & _
					 "WHERE codditt = " & CStrSQL(strDitta) & _
					 "   AND tb_numtipo = 'L'" & _
					 "   AND tb_numserie = " & CStrSQL(strSerie) & _
					 "   AND tb_numcodl = " & nAnno
			dttTmp = OpenRecordSet(strSQL)

			If dttTmp.Rows.Count > 0 Then
				strAlfpro = NTSCStr(dttTmp.Rows(0).Item("tb_alfpro"))
				' With no matching row the function returns 0 and strAlfpro stays "".
				Return (NTSCInt(dttTmp.Rows(0).Item("tb_numval")))
			End If

		Catch ex As Exception
			GestErr(ex, Me)
		Finally
			dttTmp.Clear()
		End Try

	End Function

	''' <summary>
	''' Recupera le righe per il documento
	''' </summary>
	Public Overridable Function GetMovmag(ByVal strDitta As String, ByVal strTipoDoc As String, _
											ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Dim strTabMagazzino As String = "movmag"

		Try

			' The first argument is 1 for types W and ) and 0 otherwise. The last argument is
			' always 0.
			strSQL = "bussp_bsveboll_aprimovmag " & _
					 IIf(strTipoDoc = "W" Or strTipoDoc = ")", 1, 0).ToString & " , " & _
					 CStrSQL(strDitta) & ", " & _
					 CStrSQL(strTipoDoc) & ", " & _
					 nAnno & ", " & _
					 CStrSQL(strSerie) & ", " & _
					 lNumdoc.ToString & ", " & _
					 "0"

			dttOut = OpenRecordSet(strSQL)
			dttOut.TableName = "MOVMAG" 'Evitare di chiamarla movprb1 che da falsi errori in apertura su un documento mag. perchè deve esistere una tabella movprb e va cercata nel database di provenienza se diversa dal corrante
			Return (True)
		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Function
	''' <summary>
	''' Recupera il movimento magazzino selezionato
	''' </summary>
	Public Overridable Function GetMovmagRiga(ByVal strDitta As String, ByVal strTipoDoc As String, _
												ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer, _
												ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Dim strTabMagazzino As String = "movmag"

		Try

			' Rows of types W and ) are read from movprb and all others from movmag. The table is
			' still named MOVMAG below.
			If strTipoDoc = "W" OrElse strTipoDoc = ")" Then strTabMagazzino = "movprb"
			strSQL = "SELECT * FROM " & strTabMagazzino & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND mm_tipork = " & CStrSQL(strTipoDoc) & _
					 " AND mm_anno = " & nAnno & _
					 " AND mm_serie = " & CStrSQL(strSerie) & _
					 " AND mm_numdoc = " & lNumdoc & _
					 " AND mm_riga = " & lRiga

			dttOut = OpenRecordSet(strSQL)
			dttOut.TableName = "MOVMAG" 'Evitare di chiamarla movprb1 che da falsi errori in apertura su un documento mag. perchè deve esistere una tabella movprb e va cercata nel database di provenienza se diversa dal corrante
			Return (True)
		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Function

End Class
