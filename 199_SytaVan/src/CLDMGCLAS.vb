' Reads and maintains a five-level article classification: the per-level tables artclas1 to
' artclas5, their language tables artclasNlin, and the five codes ar_codcla1 to ar_codcla5 stored
' on each article in artico. A level N row is keyed by the company code codditt plus the codes of
' levels 1 to N, so most statements filter by company and by the parent codes of the level they
' touch. Statements are built as strings with the CStrSQL, CDblSQL and CDataSQL helpers and run
' through the inherited Execute and OpenRecordset. Every error is rethrown as NTSException
' carrying the SQL being run. EliminaNodo and SalvaDescrizioneInLingua use their own connection
' and transaction; the other writes run each statement on its own.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


''' <summary>
''' Every article update here also stamps ar_ultagg with today's date and ar_oragg with the time as
''' HHMM.
''' </summary>
Public Class CLDMGCLAS
	Inherits CLD__BASE

	''' <summary>
	''' Assigns the same class path to every article listed in dttTmp, which must have a codat
	''' column named "codart". It sends one UPDATE per row with no transaction, so a failure part
	''' way leaves the earlier articles already changed. An empty table sends nothing and still
	''' returns True.
	''' </summary>
	Public Overridable Function AssociaArticoli(ByVal strDitta As String, ByVal nLivello As Integer, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String, ByVal dttTmp As DataTable) As Boolean
		Dim strSQL As String = ""
		Try

			strSQL = "UPDATE artico SET " & _
					"ar_ultagg = " & CDataSQL(Now.ToShortDateString) & ", " & _
					"ar_oragg = " & CDblSQL(NTSCDec(Now.Hour * 100) + Now.Minute) & ", " & _
					"ar_codcla1 = " & CStrSQL(strCodcla1)

			' A code is written only when its level is within nLivello and it is not blank;
			' otherwise the article keeps its current value for that level. For example, nLivello
			' = 2 with strCodcla2 = "B" sets ar_codcla1 and ar_codcla2 only.
			If nLivello > 1 And strCodcla2.Trim <> "" Then
				strSQL = strSQL & ", ar_codcla2 = " & CStrSQL(strCodcla2)
			End If
			If nLivello > 2 And strCodcla3.Trim <> "" Then
				strSQL = strSQL & ", ar_codcla3 = " & CStrSQL(strCodcla3)
			End If
			If nLivello > 3 And strCodcla4.Trim <> "" Then
				strSQL = strSQL & ", ar_codcla4 = " & CStrSQL(strCodcla4)
			End If
			If nLivello > 4 And strCodcla5.Trim <> "" Then
				strSQL = strSQL & ", ar_codcla5 = " & CStrSQL(strCodcla5)
			End If

			strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta)

			' The shared SET/WHERE text is built once and gets only the article filter appended
			' per row.
			For i As Integer = 0 To dttTmp.Rows.Count - 1
				Execute(strSQL & " AND ar_codart = " & CStrSQL(dttTmp.Rows(i).Item("codart")))
			Next

			Return True
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	''' <summary>
	''' Loads the entries of one level, limited to the children of the given parent path and sorted
	''' by that level's order column. The result is returned in dsOut under the table name ARTCLAS
	''' plus the level number.
	''' </summary>
	Public Overridable Function GetData(ByVal strDitta As String, ByVal nLivello As Integer, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByRef dsOut As DataSet) As Boolean
		Dim sSQL As String = ""
		Try
			' Only the codes of levels above nLivello are filtered. For nLivello = 3 the query
			' adds acl_codcla1 and acl_codcla2, while strCodcla3 and strCodcla4 are ignored; level
			' 1 is filtered by company only.
			sSQL = "SELECT * FROM artclas" & nLivello.ToString & " WHERE codditt = " & CStrSQL(strDitta)
			If nLivello > 1 Then sSQL = sSQL & " AND acl_codcla1 = " & CStrSQL(strCodcla1)
			If nLivello > 2 Then sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(strCodcla2)
			If nLivello > 3 Then sSQL = sSQL & " AND acl_codcla3 = " & CStrSQL(strCodcla3)
			If nLivello > 4 Then sSQL = sSQL & " AND acl_codcla4 = " & CStrSQL(strCodcla4)
			' The sort column is chosen by level, for example acl_ordin3 for artclas3.
			sSQL = sSQL & " ORDER BY acl_ordin" & nLivello

			dsOut = OpenRecordset(sSQL, DBTIPO.DBAZI, "ARTCLAS" & nLivello.ToString)
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Loads all entries of a level for the company, without any parent filter, in the same order
	''' and under the same table name as GetData.
	''' </summary>
	Public Overridable Function GetDataLivello(ByVal strDitta As String, ByVal nLivello As Integer, ByRef dsOut As DataSet) As Boolean
		Dim sSQL As String = ""
		Try
			sSQL = "SELECT *  FROM artclas" & nLivello.ToString & " WHERE codditt = " & CStrSQL(strDitta) _
			& " ORDER BY acl_ordin" & nLivello

			dsOut = OpenRecordset(sSQL, DBTIPO.DBAZI, "ARTCLAS" & nLivello.ToString)
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Lists the articles whose five codes equal the given path exactly. A constant 'N' column
	''' xx_seleziona is added to every returned row.
	''' </summary>
	Public Overridable Function GetDataArtAssociati(ByVal strDitta As String, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String, ByRef dsOut As DataSet) As Boolean
		Dim sSQL As String = ""
		Try
			sSQL = "SELECT codditt, ar_codart, ar_descr, ar_desint, 'N' AS xx_seleziona FROM artico " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
					"ar_codcla1 = " & CStrSQL(strCodcla1) & " AND " & _
					"ar_codcla2 = " & CStrSQL(IIf(strCodcla2.Trim <> "", strCodcla2, " ").ToString) & " AND " & _
					"ar_codcla3 = " & CStrSQL(IIf(strCodcla3.Trim <> "", strCodcla3, " ").ToString) & " AND " & _
					"ar_codcla4 = " & CStrSQL(IIf(strCodcla4.Trim <> "", strCodcla4, " ").ToString) & " AND " & _
					"ar_codcla5 = " & CStrSQL(IIf(strCodcla5.Trim <> "", strCodcla5, " ").ToString)

			dsOut = OpenRecordset(sSQL, DBTIPO.DBAZI, "ARTICO")
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Single-article form of AssociaArticoli, but with no level limit: every non-blank code is
	''' written and blank ones leave the article's field unchanged.
	''' </summary>
	Public Overridable Function SaveDataArtAssociati(ByVal strDitta As String, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String, ByVal strCodart As String) As Boolean
		Dim sSQL As String = ""
		Try
			sSQL = "UPDATE artico SET " & _
					"ar_ultagg = " & CDataSQL(Now.ToShortDateString) & ", " & _
					"ar_oragg = " & CDblSQL(NTSCDec(Now.Hour * 100) + Now.Minute) & ", " & _
					"ar_codcla1 = " & CStrSQL(strCodcla1) & _
					IIf(strCodcla2.Trim <> "", ", ar_codcla2 = " & CStrSQL(strCodcla2), "").ToString & _
					IIf(strCodcla3.Trim <> "", ", ar_codcla3 = " & CStrSQL(strCodcla3), "").ToString & _
					IIf(strCodcla4.Trim <> "", ", ar_codcla4 = " & CStrSQL(strCodcla4), "").ToString & _
					IIf(strCodcla5.Trim <> "", ", ar_codcla5 = " & CStrSQL(strCodcla5), "").ToString & _
					" WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)

			Execute(sSQL)
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Detaches one article from any class by setting all five codes to a single space.
	''' </summary>
	Public Overridable Function DeleteDataArtAssociati(ByVal strDitta As String, ByVal strCodart As String) As Boolean
		Dim sSQL As String = ""
		Try
			sSQL = "UPDATE artico SET " & _
					"ar_ultagg = " & CDataSQL(Now.ToShortDateString) & ", " & _
					"ar_oragg = " & CDblSQL(NTSCDec(Now.Hour * 100) + Now.Minute) & _
					", ar_codcla1 = ' ', ar_codcla2 = ' ', ar_codcla3 = ' ', ar_codcla4 = ' ', ar_codcla5 = ' ' " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)

			Execute(sSQL)
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Clears the codes of every article of the company that sits under the given path. Blank codes
	''' add no filter, so passing only strCodcla1 detaches every article under that first-level
	''' code, whatever its lower levels.
	''' </summary>
	Public Overridable Function EliminaAssociazione(ByVal strDitta As String, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String) As Boolean
		Dim sSQL As String = ""
		Try
			sSQL = "UPDATE artico SET " & _
			"ar_ultagg = " & CDataSQL(Now.ToShortDateString) & ", " & _
			"ar_oragg = " & CDblSQL(NTSCDec(Now.Hour * 100) + Now.Minute) & _
			", ar_codcla1 = ' ', ar_codcla2 = ' ', ar_codcla3 = ' ', ar_codcla4 = ' ', ar_codcla5 = ' ' " & _
			"WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codcla1 = " & CStrSQL(strCodcla1) & _
			IIf(strCodcla2.Trim <> "", " AND ar_codcla2 = " & CStrSQL(strCodcla2), "").ToString & _
			IIf(strCodcla3.Trim <> "", " AND ar_codcla3 = " & CStrSQL(strCodcla3), "").ToString & _
			IIf(strCodcla4.Trim <> "", " AND ar_codcla4 = " & CStrSQL(strCodcla4), "").ToString & _
			IIf(strCodcla5.Trim <> "", " AND ar_codcla5 = " & CStrSQL(strCodcla5), "").ToString

			Execute(sSQL)
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the entries of the class tables belonging to a classification row being removed.
	''' dtrRow is read through DataRowVersion.Original, so the row may already be marked Deleted, a
	''' state in which its current values cannot be read. Its own code is in acl_codcla and its
	''' parent codes are in acl_codcla1 and the following columns.
	''' </summary>
	Public Overridable Function CancellaLivelliSotto(ByVal nLivello As Integer, ByVal dtrRow As DataRow) As Boolean
		Dim sSQL As String = ""
		Try

			' Level 1 has no branch of its own and goes on to the loop after this Select. Levels 2
			' to 5 run the branches below, which delete from artclas5 down to artclas<nLivello>,
			' and then return. A value of 6 or more matches no If and returns without deleting
			' anything.
			Select Case nLivello
				Case Is = 1
				Case Else
					If nLivello < 6 Then
						sSQL = "DELETE FROM artclas5 WHERE codditt = " & CStrSQL(dtrRow.Item("codditt", DataRowVersion.Original)) _
						& " AND acl_codcla1 = " & CStrSQL(dtrRow.Item("acl_codcla1", DataRowVersion.Original))
						' nLivello - 1 is the number of parent codes. The row's own code in
						' acl_codcla is compared with the column for its own level. For a level 2
						' row, acl_codcla1 = parent and acl_codcla2 = own code are used in every
						' table from artclas5 down to artclas2.
						Select Case nLivello - 1
							Case Is = 1
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 2
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 3
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla3", DataRowVersion.Original)) _
								& " AND acl_codcla4 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 4
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla3", DataRowVersion.Original)) _
								& " AND acl_codcla4 = " & CStrSQL(dtrRow.Item("acl_codcla4", DataRowVersion.Original)) _
								& " AND acl_codcla5 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
						End Select

						Execute(sSQL)
					End If
					If nLivello < 5 Then
						sSQL = "DELETE FROM artclas4 WHERE codditt = " & CStrSQL(dtrRow.Item("codditt", DataRowVersion.Original)) _
						& " AND acl_codcla1 = " & CStrSQL(dtrRow.Item("acl_codcla1", DataRowVersion.Original))
						Select Case nLivello - 1
							Case Is = 1
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 2
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 3
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla3", DataRowVersion.Original)) _
								& " AND acl_codcla4 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
						End Select
						Execute(sSQL)
					End If
					If nLivello < 4 Then
						sSQL = "DELETE FROM artclas3 WHERE codditt = " & CStrSQL(dtrRow.Item("codditt", DataRowVersion.Original)) _
						& " AND acl_codcla1 = " & CStrSQL(dtrRow.Item("acl_codcla1", DataRowVersion.Original))
						Select Case nLivello - 1
							Case Is = 1
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 2
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))
							Case Is = 3
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla2", DataRowVersion.Original)) _
								& " AND acl_codcla3 = " & CStrSQL(dtrRow.Item("acl_codcla3", DataRowVersion.Original))
						End Select

						Execute(sSQL)
					End If
					If nLivello < 3 Then
						sSQL = "DELETE FROM artclas2 WHERE codditt = " & CStrSQL(dtrRow.Item("codditt", DataRowVersion.Original)) _
						& " AND acl_codcla1 = " & CStrSQL(dtrRow.Item("acl_codcla1", DataRowVersion.Original))
						Select Case nLivello - 1
							Case Is = 1
								sSQL = sSQL & " AND acl_codcla2 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))

						End Select

						Execute(sSQL)
					End If

					Return True
			End Select

			' Level 1 case: removes every entry of tables 5 down to 2 whose first-level code is
			' this row's own code, deepest level first. artclas1 itself is not touched here.
			For i As Integer = 5 To 2 Step -1

				sSQL = "DELETE FROM artclas" & i.ToString & " WHERE codditt = " & CStrSQL(dtrRow.Item("codditt", DataRowVersion.Original)) _
				& " AND acl_codcla1 = " & CStrSQL(dtrRow.Item("acl_codcla", DataRowVersion.Original))

				Execute(sSQL)
			Next

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Builds a readable path such as "Desc A / Desc B" for an article row from its five codes.
	''' Each level is looked up with all the codes above it, and blank codes are skipped. A code
	''' whose entry is not found adds nothing. If every code is blank, the result is "".
	''' </summary>
	Public Overridable Function RitornaDescrClass(ByVal strDitta As String, ByVal dtrT As DataRow) As String
		Dim dtTmp As DataTable
		Dim strDescr As String
		Dim strSQL As String = ""
		dtTmp = New DataTable

		Try
			strDescr = ""
			If NTSCStr(dtrT.Item("ar_codcla1")).Trim <> "" Then
				strSQL = "SELECT acl_descla1 FROM artclas1 " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
					"acl_codcla1 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla1")))
				dtTmp = OpenRecordset(strSQL)
				If dtTmp.Rows.Count > 0 Then
					' The " / " separator is added only once something has been collected, so the
					' result never starts with it.
					strDescr = strDescr & IIf(strDescr.Trim <> "", " / ", "").ToString & NTSCStr(dtTmp.Rows(0).Item("acl_descla1"))
				End If

				dtTmp.Clear()
				dtTmp.Dispose()
			End If

			' The level 2 lookup includes ar_codcla1 even when that code is blank, so it matches
			' only an entry stored under the same (blank) parent.
			If NTSCStr(dtrT.Item("ar_codcla2")).Trim <> "" Then
				strSQL = "SELECT acl_descla2 FROM artclas2 " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
					"acl_codcla1 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla1"))) & " AND " & _
					"acl_codcla2 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla2")))
				dtTmp = OpenRecordset(strSQL)
				If dtTmp.Rows.Count > 0 Then
					strDescr = strDescr & IIf(strDescr.Trim <> "", " / ", "").ToString & NTSCStr(dtTmp.Rows(0).Item("acl_descla2"))
				End If

				dtTmp.Clear()
				dtTmp.Dispose()
			End If

			If NTSCStr(dtrT.Item("ar_codcla3")).Trim <> "" Then
				strSQL = "SELECT acl_descla3 FROM artclas3 " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
					"acl_codcla1 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla1"))) & " AND " & _
					"acl_codcla2 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla2"))) & " AND " & _
					"acl_codcla3 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla3")))
				dtTmp = OpenRecordset(strSQL)
				If dtTmp.Rows.Count > 0 Then
					strDescr = strDescr & IIf(strDescr.Trim <> "", " / ", "").ToString & NTSCStr(dtTmp.Rows(0).Item("acl_descla3"))
				End If

				dtTmp.Clear()
				dtTmp.Dispose()
			End If

			If NTSCStr(dtrT.Item("ar_codcla4")).Trim <> "" Then
				strSQL = "SELECT acl_descla4 FROM artclas4 " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
					"acl_codcla1 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla1"))) & " AND " & _
					"acl_codcla2 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla2"))) & " AND " & _
					"acl_codcla3 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla3"))) & " AND " & _
					"acl_codcla4 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla4")))
				dtTmp = OpenRecordset(strSQL)
				If dtTmp.Rows.Count > 0 Then
					strDescr = strDescr & IIf(strDescr.Trim <> "", " / ", "").ToString & NTSCStr(dtTmp.Rows(0).Item("acl_descla4"))
				End If

				dtTmp.Clear()
				dtTmp.Dispose()
			End If

			If NTSCStr(dtrT.Item("ar_codcla5")).Trim <> "" Then
				strSQL = "SELECT acl_descla5 FROM artclas5 " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
					"acl_codcla1 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla1"))) & " AND " & _
					"acl_codcla2 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla2"))) & " AND " & _
					"acl_codcla3 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla3"))) & " AND " & _
					"acl_codcla4 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla4"))) & " AND " & _
					"acl_codcla5 = " & CStrSQL(NTSCStr(dtrT.Item("ar_codcla5")))
				dtTmp = OpenRecordset(strSQL)
				If dtTmp.Rows.Count > 0 Then
					strDescr = strDescr & IIf(strDescr.Trim <> "", " / ", "").ToString & NTSCStr(dtTmp.Rows(0).Item("acl_descla5"))
				End If

				dtTmp.Clear()
				dtTmp.Dispose()
			End If
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		Finally
			dtTmp.Clear()
			dtTmp.Dispose()
		End Try

		Return strDescr

	End Function

	''' <summary>
	''' Removes a node of the class tree and everything under it, inside one transaction. strTag
	''' holds the node's path as codes separated by "|", one per level starting at level 1.
	''' </summary>
	Public Overridable Function EliminaNodo(ByVal strDitta As String, ByVal strTag As String) As Boolean
		Dim cn As DbConnection = Nothing
		Dim i As Integer = 0
		Dim strCodclas() As String
		Dim j As Integer = 0
		Dim strSQL As String = ""
		Try
			' The number of parts is the node's level. For example, "A|B" gives 2 parts, so the
			' node is at level 2.
			strCodclas = strTag.Split("|"c)

			cn = ApriDB()
			ApriTrans(cn)

			' The loop builds " ar_codcla1 = ' ', ... ar_codcla5 = ' '", with a comma after each
			' field except the fifth.
			strSQL = "UPDATE artico SET"
			i = 1
			Do
				strSQL &= " ar_codcla" & i.ToString & " = ' '" & _
				IIf(i < 5, ",", "").ToString
				i = i + 1
			Loop While i <= 5
			strSQL &= " WHERE codditt = " & CStrSQL(strDitta)
			' Filters articles on every code of the path, from the deepest first. For "A|B" this
			' adds AND ar_codcla2 = B, then AND ar_codcla1 = A, so only articles under that node
			' are cleared.
			For i = strCodclas.Length - 1 To 0 Step -1
				strSQL &= " AND ar_codcla" & (i + 1).ToString & " = " & CStrSQL(strCodclas(i))
			Next

			Execute(strSQL, DBTIPO.DBAZI, cn)

			' Deletes from the deepest table up to the node's own level. For "A|B", i runs 5, 4,
			' 3, 2, and each table gets acl_codcla1 = A AND acl_codcla2 = B, which removes the
			' node and all its descendants. A single-part tag also reaches artclas1.
			For i = 5 To strCodclas.Length Step -1
				strSQL = "DELETE FROM artclas" & i.ToString & " WHERE codditt = " & CStrSQL(strDitta)
				For j = 0 To strCodclas.Length - 1
					strSQL &= " AND acl_codcla" & (j + 1).ToString & " = " & CStrSQL(strCodclas(j))
				Next
				Execute(strSQL, DBTIPO.DBAZI, cn)

				' The matching language rows go too, and their code columns use the acx_ prefix.
				strSQL = "DELETE FROM artclas" & i.ToString & "lin WHERE codditt = " & CStrSQL(strDitta)
				For j = 0 To strCodclas.Length - 1
					strSQL = strSQL & " AND acx_codcla" & (j + 1).ToString & " = " & CStrSQL(strCodclas(j))
				Next
				Execute(strSQL, DBTIPO.DBAZI, cn)
			Next

			' The transaction is committed only after the articles and every table level have been
			' handled, so a failure in any statement rolls all of them back in the Catch.
			ChiudiTrans()
			cn.Close()

			Return True

		Catch Err As Exception
			' Rolls back and closes the connection before rethrowing, so no transaction or
			' connection is left open.
			If IsInTrans Then AnnullaTrans()
			If Not cn Is Nothing Then If cn.State = ConnectionState.Open Then cn.Close()
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Loads the language descriptions of one classification entry and adds them to dsShared as a
	''' table named ARTCLASLIN. Each row carries the language description from tabling in
	''' xx_codvalu. dsShared must not already hold a table named ARTCLASLIN, or the Add call throws.
	''' </summary>
	Public Overridable Sub GetDataInLingua(ByVal strDitta As String, ByVal nLivello As Integer, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String, ByVal dsShared As DataSet)

		Dim strSQL As String = ""
		Dim dttArtClasLin As DataTable = Nothing
		Dim dsArtClasLin As DataSet = Nothing
		Dim strDesTable As String = ""
		Try

			strDesTable = "ARTCLAS" & nLivello.ToString & "LIN"

			' The inner join keeps only language rows whose acx_codvalu exists in tabling as
			' tb_codling.
			strSQL = "SELECT " & strDesTable & ".*, tb_desling AS xx_codvalu FROM " & strDesTable _
			& " INNER JOIN tabling ON " & strDesTable & ".acx_codvalu = tabling.tb_codling WHERE codditt = " & CStrSQL(strDitta)
			' The code of the requested level is filtered here together with the codes of the
			' upper levels.
			If nLivello >= 1 Then strSQL = strSQL & " AND acx_codcla1 = " & CStrSQL(strCodcla1)
			If nLivello >= 2 Then strSQL = strSQL & " AND acx_codcla2 = " & CStrSQL(strCodcla2)
			If nLivello >= 3 Then strSQL = strSQL & " AND acx_codcla3 = " & CStrSQL(strCodcla3)
			If nLivello >= 4 Then strSQL = strSQL & " AND acx_codcla4 = " & CStrSQL(strCodcla4)
			If nLivello = 5 Then strSQL = strSQL & " AND acx_codcla5 = " & CStrSQL(strCodcla5)

			' Column defaults are read from the database, so rows added later to this table start
			' with the database's default values.
			OpenRecordset(strSQL, , strDesTable, dsArtClasLin)
			SetTableDefaultValueFromDB(strDesTable, dsArtClasLin)

			' A copy is taken because a DataTable can belong to only one DataSet, and the original
			' still belongs to dsArtClasLin.
			dttArtClasLin = dsArtClasLin.Tables(strDesTable).Copy()
			dttArtClasLin.TableName = "ARTCLASLIN"
			dsShared.Tables.Add(dttArtClasLin)

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Sub

	''' <summary>
	''' Deletes the description of one entry in one language, using the statement built by
	''' CancellaDescrizioneInLingua_ComponiSQL.
	''' </summary>
	Public Overridable Sub CancellaDescrizioneInLingua(ByVal strDitta As String, ByVal nLivello As Integer, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String, ByVal nLingua As Integer)
		Dim strSQL As String = ""
		Try
			strSQL = CancellaDescrizioneInLingua_ComponiSQL(strDitta, nLivello, strCodcla1, strCodcla2, strCodcla3, strCodcla4, strCodcla5, nLingua)
			Execute(strSQL)

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Sub

	''' <summary>
	''' Returns the DELETE statement for the language row that matches the entry's full path and the
	''' language code. Unlike GetData, the codes of the requested level itself are included. Level 2
	''' with codes A and B and language 3 gives DELETE FROM artclas2lin filtered on company,
	''' acx_codcla1, acx_codcla2 and acx_codvalu = 3.
	''' </summary>
	Public Overridable Function CancellaDescrizioneInLingua_ComponiSQL(ByVal strDitta As String, ByVal nLivello As Integer, ByVal strCodcla1 As String, ByVal strCodcla2 As String, ByVal strCodcla3 As String, ByVal strCodcla4 As String, ByVal strCodcla5 As String, ByVal nLingua As Integer) As String
		Dim strSQL As String = ""
		Try

			strSQL = "DELETE FROM artclas" & nLivello.ToString & "lin WHERE codditt = " & CStrSQL(strDitta)
			If nLivello >= 1 Then strSQL = strSQL & " AND acx_codcla1 = " & CStrSQL(strCodcla1)
			If nLivello >= 2 Then strSQL = strSQL & " AND acx_codcla2 = " & CStrSQL(strCodcla2)
			If nLivello >= 3 Then strSQL = strSQL & " AND acx_codcla3 = " & CStrSQL(strCodcla3)
			If nLivello >= 4 Then strSQL = strSQL & " AND acx_codcla4 = " & CStrSQL(strCodcla4)
			If nLivello = 5 Then strSQL = strSQL & " AND acx_codcla5 = " & CStrSQL(strCodcla5)
			' The language code is numeric and is appended without CStrSQL.
			strSQL = strSQL & " AND acx_codvalu = " & nLingua

			Return strSQL

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Saves one language description row for a level by deleting any existing row with the same
	''' path and language, then inserting dtrN. Both steps run in one transaction, so the result is
	''' a single row per path and language.
	''' </summary>
	Public Overridable Sub SalvaDescrizioneInLingua(ByVal strDitta As String, ByVal nLivello As Integer, ByVal dtrN As DataRow)

		Dim strSQL As String = ""
		Dim nRec As Integer = 0
		Dim cn As DbConnection = Nothing
		Dim strCampi As String = ""
		Dim strCodCla1 As String = ""
		Dim strCodCla2 As String = ""
		Dim strCodCla3 As String = ""
		Dim strCodCla4 As String = ""
		Dim strCodCla5 As String = ""
		Dim nLingua As Integer = 0

		Try

			cn = ApriDB()
			ApriTrans(cn)
			' The key is taken from dtrN's own acx_ columns, and only up to nLivello, so dtrN must
			' contain those columns for the given level.
			If nLivello >= 1 Then strCodCla1 = NTSCStr(dtrN.Item("acx_codcla1"))
			If nLivello >= 2 Then strCodCla2 = NTSCStr(dtrN.Item("acx_codcla2"))
			If nLivello >= 3 Then strCodCla3 = NTSCStr(dtrN.Item("acx_codcla3"))
			If nLivello >= 4 Then strCodCla4 = NTSCStr(dtrN.Item("acx_codcla4"))
			If nLivello = 5 Then strCodCla5 = NTSCStr(dtrN.Item("acx_codcla5"))
			nLingua = NTSCInt(dtrN.Item("acx_codvalu"))

			' The delete reuses the shared builder, so it matches the same key that
			' GetDataInLingua and CancellaDescrizioneInLingua use.
			strSQL = CancellaDescrizioneInLingua_ComponiSQL(strDitta, nLivello, strCodCla1, strCodCla2, strCodCla3, strCodCla4, strCodCla5, nLingua)
			nRec = Execute(strSQL, , cn)
			' An Execute result of -1 is treated as a failure: the transaction is rolled back and
			' the connection closed before throwing. Zero rows deleted is the normal case for a
			' new description.
			If nRec = -1 Then
				If IsInTrans Then AnnullaTrans()
				cn.Close()
				Throw New NTSException(strSQL)
			End If

			' The column list and the values are both built from dtrN's table using the "acx_"
			' prefix, so every column of that table with that prefix must exist in artclasNlin.
			strCampi = GetQueryInsertField(dtrN.Table, "acx_")
			strSQL = "INSERT INTO artclas" & nLivello.ToString & "lin " & strCampi & " VALUES " & GetQueryInsertValue(dtrN.Table, dtrN, "acx_")
			nRec = Execute(strSQL, , cn)
			If nRec = -1 Then
				If IsInTrans Then AnnullaTrans()
				cn.Close()
				Throw New NTSException(strSQL)
			End If

			ChiudiTrans()
			cn.Close()

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
		Finally
			' If something failed before ChiudiTrans, the transaction is still open, so it is
			' rolled back here. After a successful commit, both checks find nothing left to do.
			If IsInTrans Then AnnullaTrans()
			If Not cn Is Nothing Then If cn.State = ConnectionState.Open Then cn.Close()
		End Try

	End Sub

End Class
