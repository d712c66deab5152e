' Expands a root article into variant articles in the artico table for a given company: one
' article is created for each level 1/2/3 variant combination, or for each selected level-1
' variant. Each variant article's code is the trimmed root code followed by the trimmed variant
' codes. Each worker method first lets a custom implementation take over, then opens its own
' connection and transaction. It inserts the root article from row 0 of ds "ARTICO" if it is
' absent, and inserts only the variant articles that do not exist yet. It optionally generates an
' EAN13 barcode for each new article and copies root parameters to it through
' AggiornaArticoliDaArticoloRoot. The transaction is committed only after the whole loop; on an
' exception it is rolled back, the connection is closed and the error is rethrown wrapped in
' NTSException.
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDMGARTV
	Inherits CLD__BASE

	''' <summary>
	''' Builds every level1 × level2 × level3 combination for the root, for example 2 colours × 3
	''' sizes × 1 finish = 6 articles. strMsg returns one " --&gt; code" line for each new article
	''' whose barcode could not be generated. The method returns True when the loop completes.
	''' </summary>
	Public Overridable Function Var3Esplodi(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal ds As DataSet, ByRef strMsg As String) As Boolean
		Dim cnDB As DbConnection
		Dim dtsArticoTmp As DataSet
		Dim dtsArtvarTmp As DataSet
		Dim nCountCodvar1 As Integer = 0
		Dim nCount As Integer = 0
		Dim strSQL As String = ""

		cnDB = Nothing
		dtsArticoTmp = Nothing
		dtsArtvarTmp = Nothing

		Try
			Dim oRis As Object = Nothing
			' The list order matches the parameters, so index 8 is strMsg; it is read back from
			' the list because a ByRef argument cannot flow back through the array any other way.
			Dim LocalObjList As New ArrayList(New Object() {strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVarTmp, ds, strMsg})
			' When a custom implementation handles the call, its result and message are returned
			' and none of the standard logic below runs.
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), LocalObjList, oRis) Then
				strMsg = NTSCStr(LocalObjList(8))
				Return CBool(oRis)
			End If

			' Cleared so that only barcode failures from this run are reported.
			strMsg = ""

			'Apro una connessione
			cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)

			'Apro una transazione
			ApriTrans(cnDB)

			'Verifico se l'articolo root esiste
			strSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtvCodroot)
			dtsArtvarTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, cnDB)
			' The root insert reads ds.Tables("ARTICO").Rows(0) and its "ar_" columns, so ds must
			' hold that row whenever the root is missing.
			If dtsArtvarTmp.Tables("ARTICO").Rows.Count = 0 Then
				'Inserisco il record
				strSQL = "INSERT INTO artico " & _
						GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & " VALUES " & _
						GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cnDB)
			End If

			'Carico le combinazioni delle varianti di livello 1, 2 e 3
			strSQL = "SELECT artvar.arv_codvar as codvar1, artvar.arv_descr as descr1, " & _
					"artvar2.arv_codvar as codvar2, artvar2.arv_descr as descr2, " & _
					"artvar3.arv_codvar as codvar3, artvar3.arv_descr as descr3 " & _
					"FROM artvar, artvar as artvar2, artvar as artvar3 WHERE artvar.codditt = " & CStrSQL(strDitta) & " AND artvar2.codditt = " & CStrSQL(strDitta) & _
					" AND artvar3.codditt = " & CStrSQL(strDitta) & _
					" AND artvar.arv_livello = 1 AND artvar2.arv_livello = 2 AND artvar3.arv_livello = 3 " & _
					"AND artvar.arv_codroot = " & CStrSQL(strArtvCodroot) & " AND artvar2.arv_codroot = " & CStrSQL(strArtvCodroot) & " AND artvar3.arv_codroot = " & CStrSQL(strArtvCodroot)
			' The three aliases are joined only on company, level and root, which yields a
			' Cartesian product; if any level has no variants, the result is empty and only the
			' root article is ensured.
			dtsArtvarTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTVAR", Nothing, cnDB)

			For nCountCodvar1 = 0 To dtsArtvarTmp.Tables("ARTVAR").Rows.Count - 1
				With dtsArtvarTmp.Tables("ARTVAR").Rows(nCountCodvar1)
					' The lookup uses the concatenated code, for example root "MAGLIA" + "RO" +
					' "M" + "01" gives "MAGLIAROM01". Because of this check, running the method
					' again inserts only the missing combinations and leaves existing ones
					' untouched.
					strSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
							" AND ar_codart = " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(.Item("codvar1"))) & Trim(NTSCStr(.Item("codvar2"))) & Trim(NTSCStr(.Item("codvar3"))))
					dtsArticoTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, cnDB)

					If dtsArticoTmp.Tables("ARTICO").Rows.Count = 0 Then
						'Inserisco il record
						strSQL = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, ar_descr, ar_desint, ar_scomin," & _
								" ar_scomax, ar_minord, ar_inesaur, ar_note, ar_codart, ar_formula, ar_codroot)" & _
								" VALUES ( " & CStrSQL(strDitta) & ", " & CStrSQL(.Item("codvar1")) & ", " & CStrSQL(.Item("codvar2")) & ", " & _
								CStrSQL(.Item("codvar3")) & ", " & CStrSQL(Trim(Left(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(.Item("descr1")) & " " & NTSCStr(.Item("descr2")) & " " & NTSCStr(.Item("descr3")), 40))) & ","

						' The combined text is the root description and the three variant
						' descriptions joined by spaces. Characters 1–40 go to ar_descr and
						' characters 41–80 go to ar_desint, for example 55 characters give 40 +
						' 15. ar_desint is NULL when the text is 40 characters or shorter, and
						' anything beyond character 80 is dropped.
						If Mid(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(.Item("descr1")) & " " & NTSCStr(.Item("descr2")) & " " & NTSCStr(.Item("descr3")), 41, 40) = "" Then
							strSQL &= "NULL"
						Else
							strSQL &= CStrSQL(Trim(Mid(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(.Item("descr1")) & " " & NTSCStr(.Item("descr2")) & " " & NTSCStr(.Item("descr3")), 41, 40)))
						End If

						' The discounts, minimum order, stock flag, notes and formula are copied
						' from the root row dtrTmp; ar_codroot stores the trimmed root code.
						strSQL &= "," & CDblSQL(NTSCDec(dtrTmp.Item("ar_scomin"))) & ", " & CDblSQL(NTSCDec(dtrTmp.Item("ar_scomax"))) & ", " & CDblSQL(NTSCDec(dtrTmp.Item("ar_minord"))) & ", '" & NTSCStr(dtrTmp.Item("ar_inesaur")) & "', " & CStrSQL(NTSCStr(dtrTmp.Item("ar_note"))) & ", " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(.Item("codvar1"))) & Trim(NTSCStr(.Item("codvar2"))) & Trim(NTSCStr(.Item("codvar3")))) & ", " & CStrSQL(dtrTmp.Item("ar_formula")) & ", " & CStrSQL(Trim(strArtvCodroot)) & ")"
						' nCount holds the rows affected by the insert, and it gates barcode
						' creation below.
						nCount = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cnDB)

						'Genero i barcode solo dei nuovi inserimenti
						If bCreaBarcodeE13 And (nCount > 0) Then
							' Barcodes run on the same connection, inside the transaction. A
							' failure does not stop the loop; it is only appended to strMsg.
							If GeneraBarcode(strDitta, Trim(strArtvCodroot) & Trim(NTSCStr(.Item("codvar1"))) & Trim(NTSCStr(.Item("codvar2"))) & Trim(NTSCStr(.Item("codvar3"))), NTSCStr(dtrTmp.Item("ar_unmis")), strPrefixEAN13, bIndicod, cnDB) = False Then
								strMsg &= " --> " & Trim(strArtvCodroot) & Trim(NTSCStr(.Item("codvar1"))) & Trim(NTSCStr(.Item("codvar2"))) & Trim(NTSCStr(.Item("codvar3"))) & vbCrLf
							End If
						End If

						'Gestire l'aggiornamento dei vari parametri presi dal record root
						AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & Trim(NTSCStr(.Item("codvar1"))) & Trim(NTSCStr(.Item("codvar2"))) & Trim(NTSCStr(.Item("codvar3"))), ds, cnDB)
					End If
				End With
			Next
			' A single commit for the root and all variants, so an error in any iteration undoes
			' every insert of the run.
			ChiudiTrans()

			'Chiudo la connessione
			cnDB.Close()
			Return True


		Catch Err As Exception
			' Undoes everything written in this call before the connection is closed and the error
			' is rewrapped with the last SQL text.
			If IsInTrans() Then AnnullaTrans()
			If cnDB IsNot Nothing AndAlso cnDB.State = ConnectionState.Open Then cnDB.Close()
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Same as the overload below, but the barcode-failure message is discarded.
	''' </summary>
	Public Overridable Function Var1EspSel(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVar1Tmp As DataRow, ByVal dttVar1 As DataTable, ByVal ds As DataSet) As Boolean
		Try
			Return Var1EspSel(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVar1Tmp, dttVar1, ds, "")
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
		End Try
	End Function
	''' <summary>
	''' Expands only level-1 variants, limited to the rows of dttVar1 whose xx_seleziona1 is "S";
	''' xx_codvar1 supplies the codes. Connection, transaction, root check and error handling follow
	''' Var3Esplodi.
	''' </summary>
	Public Overridable Function Var1EspSel(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVar1Tmp As DataRow, ByVal dttVar1 As DataTable, ByVal ds As DataSet, ByRef strMsg As String) As Boolean
		Dim cnDB As DbConnection
		Dim dtsArticoTmp As DataSet
		Dim dtsArtvarTmp As DataSet
		Dim nCountCodvar1 As Integer = 0
		Dim nCount As Integer = 0
		Dim strSQL As String = ""

		cnDB = Nothing
		dtsArticoTmp = Nothing
		dtsArtvarTmp = Nothing

		Try
			Dim oRis As Object = Nothing
			Dim LocalObjList As New ArrayList(New Object() {strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVar1Tmp, dttVar1, ds, strMsg})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), LocalObjList, oRis) Then
				' Index 9 is strMsg in this parameter list.
				strMsg = NTSCStr(LocalObjList(9))
				Return CBool(oRis)
			End If

			strMsg = ""

			'Apro una connessione
			cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)

			'Apro una transazione
			ApriTrans(cnDB)

			'Verifico se l'articolo root esiste
			strSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtvCodroot)
			dtsArtvarTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, cnDB)
			If dtsArtvarTmp.Tables("ARTICO").Rows.Count = 0 Then
				'Inserisco il record
				strSQL = "INSERT INTO artico " & _
						GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & " VALUES " & _
						GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cnDB)
			End If

			'Carico le varianti di livello 1
			strSQL = "SELECT artvar.* FROM artvar WHERE codditt = " & CStrSQL(strDitta) & " AND arv_livello = 1 AND arv_codroot = " & CStrSQL(strArtvCodroot)

			' Each selected code is appended with a trailing comma.
			strSQL &= " AND artvar.arv_codvar IN ( "
			For nCountCodvar1 = 0 To dttVar1.Rows.Count - 1
				If NTSCStr(dttVar1.Rows(nCountCodvar1).Item("xx_seleziona1")) = "S" Then
					strSQL &= CStrSQL(dttVar1.Rows(nCountCodvar1).Item("xx_codvar1")) & ","
				End If
			Next
			' Drops the last character, the trailing comma after the final code, before closing
			' the IN list.
			strSQL = Mid(strSQL, 1, Len(strSQL) - 1) & ")"
			dtsArtvarTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTVAR", Nothing, cnDB)

			' Only level-1 variants that exist in artvar and were also selected are processed.
			For nCountCodvar1 = 0 To dtsArtvarTmp.Tables("ARTVAR").Rows.Count - 1
				With dtsArtvarTmp.Tables("ARTVAR").Rows(nCountCodvar1)
					strSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
							" AND ar_codart = " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(.Item("arv_codvar"))))
					dtsArticoTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, cnDB)

					If dtsArticoTmp.Tables("ARTICO").Rows.Count = 0 Then
						'Inserisco il record
						strSQL = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, ar_descr, ar_desint, ar_scomin," & _
								" ar_scomax, ar_minord, ar_inesaur, ar_note, ar_codart, ar_formula, ar_codroot)" & _
								" VALUES ( " & CStrSQL(strDitta) & ", " & CStrSQL(.Item("arv_codvar")) & ", ' ', ' ',"

						' The description is the root description plus arv_descr, split into
						' ar_descr and ar_desint at 40 characters, as in Var3Esplodi.
						strSQL &= CStrSQL(Trim(Left(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(.Item("arv_descr")), 40))) & ","

						If Mid(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(.Item("arv_descr")), 41, 40) = "" Then
							strSQL &= "NULL"
						Else
							strSQL &= CStrSQL(Trim(Mid(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(.Item("arv_descr")), 41, 40)))
						End If

						' The article code is the trimmed root plus the trimmed arv_codvar, for
						' example "MAGLIA" + "RO" = "MAGLIARO"; the remaining values are copied
						' from dtrTmp.
						strSQL &= "," & CDblSQL(NTSCDec(dtrTmp.Item("ar_scomin"))) & ", " & CDblSQL(NTSCDec(dtrTmp.Item("ar_scomax"))) & ", " & CDblSQL(NTSCDec(dtrTmp.Item("ar_minord"))) & ", '" & NTSCStr(dtrTmp.Item("ar_inesaur")) & "', " & CStrSQL(NTSCStr(dtrTmp.Item("ar_note"))) & ", " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(.Item("arv_codvar")))) & "," & CStrSQL(dtrTmp.Item("ar_formula")) & "," & CStrSQL(Trim(strArtvCodroot)) & ")"
						nCount = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cnDB)

						'Genero i barcode solo dei nuovi inserimenti
						If bCreaBarcodeE13 And (nCount > 0) Then
							' Same code as the insert, so the barcode is attached to the article
							' just created.
							If GeneraBarcode(strDitta, Trim(strArtvCodroot) & Trim(NTSCStr(.Item("arv_codvar"))), NTSCStr(dtrTmp.Item("ar_unmis")), strPrefixEAN13, bIndicod, cnDB) = False Then
								strMsg &= " --> " & Trim(strArtvCodroot) & Trim(NTSCStr(.Item("arv_codvar"))) & vbCrLf
							End If
						End If

						'Gestire l'aggiornamento dei vari parametri presi dal record root
						AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & Trim(NTSCStr(.Item("arv_codvar"))), ds, cnDB)
					End If
				End With
			Next
			' Commits the root and all selected variants together.
			ChiudiTrans()

			'Chiudo la connessione
			cnDB.Close()
			Return True


		Catch Err As Exception
			If IsInTrans() Then AnnullaTrans()
			If cnDB IsNot Nothing AndAlso cnDB.State = ConnectionState.Open Then cnDB.Close()
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Forwards every argument plus an empty message to the overload that takes strMsg ByRef; the
	''' message it fills is not returned to this caller, and any exception is rewrapped as
	''' NTSException.
	''' </summary>
	Public Overridable Function Var2EspSel(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal dttVar1 As DataTable, ByVal dttVar2 As DataTable, ByVal ds As DataSet) As Boolean
		Try
			Return Var2EspSel(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVarTmp, dttVar1, dttVar2, ds, "")
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
		End Try
	End Function
End Class
