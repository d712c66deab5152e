' Holds data-access helpers for a document class: overridable hooks that run around saving and
' deleting, SQL builders that select document headers for PDF printing, lookups of a work centre's
' third-party warehouse and of an item's component rows, and queries of how much of an order line,
' note line or activity phase is still open and how much the current document already takes from
' it. Every method catches exceptions and passes them to GestErr. Queries run through
' OpenRecordset against DBAZI. Document types "W" and ")" move the reads from testmag/movmag to
' testprb/movprb. The GetArticoFigliconai overloads chain from four to five to six arguments, and
' each one first lets CheckInvokeCustomFunction handle the call.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

#Region "Documenti interni"

    ''' <summary>
    ''' The base version accepts every delete by returning True without using its arguments. An
    ''' override can block the delete by returning False and putting the reason in strError.
    ''' </summary>
    Overridable Function SalvaDocumentoBeforeDelete(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dbConn As DbConnection) As Boolean

		Dim strMessErr As String = ""

		Try
			' ***********************************************
			' funzione richiamata prima di cancellare il documento.
			' Arguments
			' ds: Dataset che verrà generato con le tabelle interessate al salvataggio
			' strState : "I" in fase di inserimento o "U" in fase di aggiornamento
			' in uscita strError: bisogna tornare il messaggio di errore
			' Return
			' Boolean : True se tutto andato ok, False se ci sono problemi
			' ***********************************************
			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	''' <summary>
	''' The base version always returns True. An override receives the same DataSet, state and
	''' connection as the save, so it can add its own checks before the save transaction is closed,
	''' or refuse the save with False and strError.
	''' </summary>
	Overridable Function SalvaDocumentoBeforeChiudiTrans(ByRef ds As DataSet, ByVal strState As String, ByRef strError As String, ByRef dbConn As DbConnection) As Boolean

		Dim strMessErr As String = ""

		Try
			' ***********************************************
			' funzione richiamata prima di chiudere la transazione di salvataggio del documento.
			' Arguments
			' ds: Dataset che verrà generato con le tabelle interessate al salvataggio
			' strState : "I" in fase di inserimento o "U" in fase di aggiornamento
			' in uscita strError: bisogna tornare il messaggio di errore
			' Return
			' Boolean : True se tutto andato ok, False se ci sono problemi
			' ***********************************************
			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function
	''' <summary>
	''' Selects one document header by its full key (company, type, year, series, number) through
	''' the shared SELECT in GetQueryStampaPdf_Generica.
	''' </summary>
	Overridable Function GetQueryStampaPdf(ByVal strDitta As String, _
										   ByVal strTipoDoc As String, _
										   ByVal nAnno As Integer, _
										   ByVal strSerie As String, _
										   ByVal lNumdoc As Integer) As String
		'
		Dim strSQL As String = ""
		Try

			strSQL = GetQueryStampaPdf_Generica(" WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipoDoc) & " AND tm_anno = " & nAnno & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & lNumdoc.ToString)

			' Replace works on the whole SQL text, so every "testmag" in FROM, in the JOIN
			' conditions and in the WHERE prefix becomes "testprb". The tm_ column names do not
			' contain that word, so they stay as they are.
			If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
				strSQL = strSQL.Replace("testmag", "testprb")
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

		Return strSQL

	End Function
	''' <summary>
	''' Builds a single WHERE that ORs one key group per selected row, so the print covers all of
	''' them in one query.
	''' </summary>
	Overridable Function GetQueryStampaPdf_MultiSel(ByVal strDitta As String, _
													ByVal dtrT() As DataRow) As String
		'
		Dim strSQL As String = ""
		Dim dtrTmp As DataRow
		Try

			Dim strWhere As String = " WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND ("
			For Each dtrTmp In dtrT
				' Each pass appends "(...) OR ". With two rows the text ends "...(key1) OR (key2)
				' OR ".
				strWhere = strWhere & "(tm_tipork = " & CStrSQL(dtrTmp("tm_tipork")) & " AND tm_anno = " & NTSCInt(dtrTmp("tm_anno")) & " AND tm_serie = " & CStrSQL(dtrTmp("tm_serie")) & " AND tm_numdoc = " & NTSCInt(dtrTmp("tm_numdoc")) & ") OR "
			Next

			' Remove(Length - 3) drops the final "OR " and the appended ")" closes the group
			' opened after "AND (". For the two-row example this gives "AND ((key1) OR (key2) )".
			strSQL = GetQueryStampaPdf_Generica(strWhere.Remove(strWhere.Length - 3) & ")")

			' The switch to testprb depends only on the first row's type. The selected rows are
			' expected to share that table.
			If NTSCStr(dtrT(0)("tm_tipork")) = "W" OrElse NTSCStr(dtrT(0)("tm_tipork")) = ")" Then
				strSQL = strSQL.Replace("testmag", "testprb")
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

		Return strSQL

	End Function

	''' <summary>
	''' strWhere is appended right after the last JOIN, so it must begin with " WHERE". The ten
	''' TABCAGE aliases each join one agent column. Because they are LEFT joins, a document with
	''' empty agent slots is still returned, with null descriptions. DESTDIV matches on company,
	''' destination code and account together. The ORDER BY puts currency and tm_scorpo first, so
	''' documents sharing both come out next to each other.
	''' </summary>
	Overridable Function GetQueryStampaPdf_Generica(ByVal strWhere As String) As String
		'
		Dim strSQL As String = ""
		Try

			strSQL = " SELECT tm_tipork as tipork, tm_anno as anno, tm_serie as serie, tm_numdoc as numero, " & _
					 "        tm_conto as conto, tm_valuta as valuta, tm_scorpo as scorpo, tm_codagen as agente, tm_coddest AS destin, " & _
					 "        tm_modellidoc as modello, tm_codagen as codagen1, tm_codagen2 as codagen2, tm_codagen3 as codagen3, " & _
					 "        tm_codagen4 as codagen4, tm_codagen5 as codagen5, tm_codagen6 as codagen6, tm_codagen7 as codagen7, " & _
					 "        tm_codagen8 as codagen8, tm_codagen9 as codagen9, tm_codagen10 as codagen10, tabcage_1.tb_descage as descrcodagen1, " & _
					 "        tabcage_2.tb_descage as descrcodagen2, tabcage_3.tb_descage as descrcodagen3, tabcage_4.tb_descage as descrcodagen4, " & _
					 "        tabcage_5.tb_descage as descrcodagen5, tabcage_6.tb_descage as descrcodagen6, tabcage_7.tb_descage as descrcodagen7, " & _
					 "        tabcage_8.tb_descage as descrcodagen8, tabcage_9.tb_descage as descrcodagen9, tabcage_10.tb_descage as descrcodagen10, " & _
					 "        tm_coddest as coddest, destdiv.dd_nomdest as descrdest " & _
					 "        , tm_commeca as commessa, tm_controp as contropartita " & _
					 " FROM testmag " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_1 ON tabcage_1.codditt = testmag.codditt and tabcage_1.tb_codcage = testmag.tm_codagen " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_2 ON tabcage_2.codditt = testmag.codditt and tabcage_2.tb_codcage = testmag.tm_codagen2 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_3 ON tabcage_3.codditt = testmag.codditt and tabcage_3.tb_codcage = testmag.tm_codagen3 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_4 ON tabcage_4.codditt = testmag.codditt and tabcage_4.tb_codcage = testmag.tm_codagen4 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_5 ON tabcage_5.codditt = testmag.codditt and tabcage_5.tb_codcage = testmag.tm_codagen5 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_6 ON tabcage_6.codditt = testmag.codditt and tabcage_6.tb_codcage = testmag.tm_codagen6 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_7 ON tabcage_7.codditt = testmag.codditt and tabcage_7.tb_codcage = testmag.tm_codagen7 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_8 ON tabcage_8.codditt = testmag.codditt and tabcage_8.tb_codcage = testmag.tm_codagen8 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_9 ON tabcage_9.codditt = testmag.codditt and tabcage_9.tb_codcage = testmag.tm_codagen9 " & _
					 " LEFT JOIN TABCAGE AS TABCAGE_10 ON tabcage_10.codditt = testmag.codditt and tabcage_10.tb_codcage = testmag.tm_codagen10 " & _
					 " LEFT JOIN DESTDIV ON destdiv.codditt = testmag.codditt and testmag.tm_coddest = destdiv.dd_coddest and testmag.tm_conto = destdiv.dd_conto" & _
					 strWhere & " ORDER BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc "
			Return strSQL
		Catch ex As Exception
			GestErr(ex, Me, "")
			Return strSQL
		End Try

	End Function
	''' <summary>
	''' Reads the warehouse named in the centre's tb_magterz. Because the join is a LEFT join, a
	''' centre whose tb_magterz matches no warehouse still gives one row with every tabmaga column
	''' null. A centre code that does not exist gives an empty table.
	''' </summary>
	Overridable Function GetTebmagaTerzFormTabcent(ByVal strDitta As String, ByVal nCodcent As Integer, ByRef dttOut As DataTable) As Boolean
		'
		Dim strSQL As String = ""
		Try
			'
			strSQL = "SELECT tabmaga.*  FROM tabcent LEFT JOIN TABMAGA ON tabcent.codditt = TABMAGA.codditt " & _
					 " AND tabcent.tb_magterz = TABMAGA.tb_codmaga WHERE tabcent.codditt  =" & CStrSQL(strDitta) & _
					 " AND tb_codcent = " & nCodcent.ToString()
			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			Return True
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
#End Region

#Region "Restituisce i figli/conai di un articolo"
    <Obsolete()>
    Overridable Function GetArticoFigliconai(ByVal strDitta As String, _
											 ByVal strCodart As String, _
											 ByRef dttOut As DataTable, _
											 ByVal nCodFase As Integer) As Boolean

		Try
			' Passes "" as the validity date, which turns the date filter off in the full
			' overload.
			Return GetArticoFigliconai(strDitta, strCodart, dttOut, nCodFase, "")
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
    <Obsolete()>
    Overridable Function GetArticoFigliconai(ByVal strDitta As String, _
											 ByVal strCodart As String, _
											 ByRef dttOut As DataTable, _
											 ByVal nCodFase As Integer, _
											 ByVal strDatValid As String) As Boolean
		Try
			Dim ris As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, strCodart, dttOut, nCodFase, strDatValid})
			' When the custom handler takes the call, the table it leaves in args(2) becomes the
			' output and its result is converted to Boolean.
			If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, ris)) Then
				dttOut = CType(args(2), DataTable)
				Return CBool(ris)
			End If
			' A utilisation type of 0 asks for generic component rows only.
			Return GetArticoFigliconai(strDitta, strCodart, dttOut, nCodFase, strDatValid, 0)

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
	Overridable Function GetArticoFigliconai(ByVal strDitta As String,
											 ByVal strCodart As String,
											 ByRef dttOut As DataTable,
											 ByVal nCodFase As Integer,
											 ByVal strDatValid As String,
											  ByVal nCodutcn As Integer) As Boolean
		' Any nonzero value of the SelTipiUtilizzoSpecifici setting makes a specific utilisation
		' type exclude the generic rows.
		Dim TipiUtilizzoSpecifici As Boolean = Val(GetSettingBusDitt(strDitta, _
																	 "BSVEBOLL", _
																	 "OPZIONI", _
																	 ".", _
																	 "SelTipiUtilizzoSpecifici", _
																	 "0", _
																	 "".PadLeft(1), _
																	 "0")) <> 0

		Dim strSQL As String = ""
		Try
			Dim ris As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, strCodart, dttOut, nCodFase, strDatValid, nCodutcn})
			If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, ris)) Then
				dttOut = CType(args(2), DataTable)
				Return CBool(ris)
			End If

			' Component rows are joined to their item so that ar_perqta comes back as xx_perqta,
			' and items whose ar_gescon is 'N' are excluded. A non-empty strDatValid adds a
			' BETWEEN filter, so the date must fall within ak_datini and ak_datfin, both included.
			strSQL = "SELECT artcona.*, ar_perqta AS xx_perqta FROM artcona " & _
					 "INNER JOIN artico ON artcona.codditt = artico.codditt AND artcona.ak_codart = artico.ar_codart " & _
					 "WHERE artcona.codditt = " & CStrSQL(strDitta) & " AND ak_codart = " & CStrSQL(strCodart) & " AND ak_fase = " & nCodFase.ToString & " AND ar_gescon <> 'N'" & _
					 IIf(strDatValid <> "", " AND " & CDataSQL(NTSCDate(strDatValid)) & " BETWEEN ak_datini AND ak_datfin", "").ToString
			' Example: with nCodutcn 5 and the setting off, the filter is "(ak_codutcn = 5 OR
			' ak_codutcn = 0)". With the setting on, it is "(ak_codutcn = 5)". With nCodutcn 0,
			' only rows with type 0 match.
			If nCodutcn = 0 Then
				strSQL &= " AND ak_codutcn = 0"
			Else
				strSQL &= " AND (ak_codutcn = " & nCodutcn & IIf(TipiUtilizzoSpecifici = False, " OR ak_codutcn = 0", "").ToString & ")"
			End If
			' Rows come back in their stored line order.
			strSQL &= " ORDER BY ak_riga"
			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			Return True
		Catch ex As Exception
			GestErr(ex, Me, "")
			Return False
		End Try
	End Function
#End Region

#Region "Campi presenti su articolo"

	''' <summary>
	''' The base version returns True without assigning dtrOut, so the caller's row is unchanged.
	''' </summary>
	Overridable Function GetArticoPesoNetto(ByVal strDitta As String, _
										  ByVal strCodart As String, _
										  ByRef dtrOut As DataRow) As Boolean
		'
		Try

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

#End Region

	''' <summary>
	''' Returns the open remainder of one order line in dttOut. When a document number is given, it
	''' also sums the quantities that document already draws from that line into the ByRef outputs.
	''' </summary>
	Overridable Function GetQuaevaORD(ByVal strDitta As String, _
									  ByVal strTipoDoc As String, _
									  ByVal nAnno As Integer, _
									  ByVal strSerie As String, _
									  ByVal lNumdoc As Integer, _
									  ByVal strTipoDocORD As String, _
									  ByVal nAnnoORD As Integer, _
									  ByVal strSerieORD As String, _
									  ByVal lNumdocORD As Integer, _
									  ByVal nRigaORD As Integer, _
									  ByRef QuaEvasa As Decimal, _
									  ByRef QuaDisEvasa As Decimal, _
									  ByRef ColDisEvasa As Decimal, _
									  ByRef ValDisEvasa As Decimal, _
									  ByRef dttOut As DataTable, _
									  ByVal strTipoCL As String, _
									  ByVal nAnnoCL As Integer, _
									  ByVal strSerieCL As String, _
									  ByVal lNumdocCL As Integer, _
									  ByVal nRigaCL As Integer) As Boolean
		'
		Dim strSQL As String = ""
		Dim dttTmp As New DataTable
		Dim myTable As String = ""

		Try

			' Document types "W" and ")" keep their lines in movprb, and all other types keep them
			' in movmag. This table is used only by the second query.
			If strTipoDoc <> "W" AndAlso strTipoDoc <> ")" Then
				myTable = "movmag"
			Else
				myTable = "movprb"
			End If

			' Example: mo_quant 10, mo_quaeva 4, mo_quapre 3 gives QuaDiff 6 for an ordinary type
			' and 3 for "W" or ")". Those two types also subtract what is already pre-fulfilled.
			' Colli follow the same rule.
			strSQL = "SELECT mo_quant - mo_quaeva " & _
					  IIf(strTipoDoc = "W" Or strTipoDoc = ")", "- mo_quapre", "").ToString & " as QuaDiff, " & _
					   " mo_colli - mo_coleva " & _
					   IIf(strTipoDoc = "W" Or strTipoDoc = ")", "- mo_colpre", "").ToString & " AS ColDiff, " & _
					   " mo_valore, "

			' mo_flevapre is aliased as mo_flevas, so callers read the same column name whichever
			' flag was chosen.
			If strTipoDoc <> "W" AndAlso strTipoDoc <> ")" Then
				strSQL &= "mo_flevas"
			Else
				strSQL &= "mo_flevapre"
			End If
			strSQL &= " as mo_flevas, "

			strSQL = strSQL & " mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga " & _
					 " FROM movord" & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND mo_tipork = " & CStrSQL(strTipoDocORD) & _
					 " AND mo_anno = " & nAnnoORD.ToString & _
					 " AND mo_serie = " & CStrSQL(strSerieORD) & _
					 " AND mo_numord = " & lNumdocORD.ToString & _
					 " AND mo_riga = " & nRigaORD.ToString
			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' With lNumdoc 0 (a document not yet numbered), the sums are skipped and the four
			' ByRef totals keep whatever values the caller passed in.
			If lNumdoc <> 0 Then
				' Only lines of this document whose mm_or* fields point at the given order line
				' are summed.
				strSQL = "SELECT Sum(mm_quant) AS QuaEvasa, Sum(mm_qtadisimp) AS QuaDisEvasa, Sum(mm_coldisimp) AS ColDisEvasa, " & _
						 " Sum(mm_valdisimp) AS ValDisEvasa " & _
						 " FROM " & myTable & _
						 " WHERE codditt = " & CStrSQL(strDitta) & _
						 " AND mm_tipork = " & CStrSQL(strTipoDoc) & _
						 " AND mm_anno = " & nAnno.ToString & _
						 " AND mm_serie = " & CStrSQL(strSerie) & _
						 " AND mm_numdoc = " & lNumdoc.ToString & _
						 " AND mm_ortipo = " & CStrSQL(strTipoDocORD) & _
						 " AND mm_oranno = " & nAnnoORD.ToString & _
						 " AND mm_orserie = " & CStrSQL(strSerieORD) & _
						 " AND mm_ornum = " & lNumdocORD.ToString & _
						 " AND mm_orriga = " & nRigaORD.ToString

				dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				' An aggregate with no GROUP BY returns one row even when no lines match, so this
				' test normally passes. The values then go through NTSCDec.
				If dttTmp.Rows.Count > 0 Then
					QuaEvasa = NTSCDec(dttTmp.Rows(0)("QuaEvasa"))
					QuaDisEvasa = NTSCDec(dttTmp.Rows(0)("QuaDisEvasa"))
					ColDisEvasa = NTSCDec(dttTmp.Rows(0)("ColDisEvasa"))
					ValDisEvasa = NTSCDec(dttTmp.Rows(0)("ValDisEvasa"))
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' The temporary table is emptied on every exit path, including after an exception.
			dttTmp.Clear()
		End Try
	End Function

	''' <summary>
	''' Works like GetQuaevaORD, but the source line is a line of a note in movprb. Its open
	''' remainder goes to dttOut, and the movmag lines of the current document that point at it
	''' through the mm_np* fields are summed.
	''' </summary>
	Overridable Function GetQuaevaNOTA(ByVal strDitta As String, _
									   ByVal strTipoDoc As String, _
									   ByVal nAnno As Integer, _
									   ByVal strSerie As String, _
									   ByVal lNumdoc As Integer, _
									   ByVal strTipoDocNOTA As String, _
									   ByVal nAnnoNOTA As Integer, _
									   ByVal strSerieNOTA As String, _
									   ByVal lNumdocNOTA As Integer, _
									   ByVal nRigaNOTA As Integer, _
									   ByRef QuaEvasa As Decimal, _
									   ByRef QuaDisEvasa As Decimal, _
									   ByRef ColDisEvasa As Decimal, _
									   ByRef ValDisEvasa As Decimal, _
									   ByRef dttOut As DataTable) As Boolean
		'
		Dim strSQL As String = ""
		Dim dttTmp As New DataTable

		Try

			' A note of type "W" uses the mm_npr* progress columns and any other type uses
			' mm_inar*. Example: mm_quant 12 with 5 already fulfilled gives QuaDiff 7.
			strSQL = "SELECT mm_quant - " & _
					 IIf(strTipoDocNOTA = "W", "mm_nprquaeva", "mm_inarquaeva").ToString & " AS QuaDiff, " & _
					 "mm_colli - " & IIf(strTipoDocNOTA = "W", "mm_nprcoleva", "mm_inarcoleva").ToString & " AS ColDiff, " & _
					 IIf(strTipoDocNOTA = "W", "mm_nprvalore", "mm_inarvalore").ToString & " AS ValoreNota," & _
					 IIf(strTipoDocNOTA = "W", "mm_nprflevas", "mm_inarflevas").ToString & " AS FlevasNota," & _
					 " mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga" & _
					 " FROM movprb" & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND mm_tipork = " & CStrSQL(strTipoDocNOTA) & _
					 " AND mm_anno = " & CStr(nAnnoNOTA) & _
					 " AND mm_serie = " & CStrSQL(strSerieNOTA) & _
					 " AND mm_numdoc = " & CStr(lNumdocNOTA) & _
					 " AND mm_riga = " & CStr(nRigaNOTA)

			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			If lNumdoc <> 0 Then
				' The same "W" test also chooses the mm_np* or mm_inar* columns that are summed on
				' the current document's lines.
				strSQL = "SELECT SUM(mm_quant) AS QuaEvasa, " & _
						 "SUM(" & IIf(strTipoDocNOTA = "W", "mm_npqtadis", "mm_inarqtadis").ToString & ") AS QuaDisEvasa, " & _
						 "SUM(" & IIf(strTipoDocNOTA = "W", "mm_npcoldis", "mm_inarcoldis").ToString & ") AS ColDisEvasa, " & _
						 "SUM(" & IIf(strTipoDocNOTA = "W", "mm_npvaldis", "mm_inarvaldis").ToString & ") AS ValDisEvasa" & _
						 " FROM movmag " & _
						 " WHERE codditt = " & CStrSQL(strDitta) & _
						 " AND mm_tipork = " & CStrSQL(strTipoDoc) & _
						 " AND mm_anno = " & CStr(nAnno) & _
						 " AND mm_serie = " & CStrSQL(strSerie) & _
						 " AND mm_numdoc = " & CStr(lNumdoc) & _
						 " AND mm_nptipo = " & CStrSQL(strTipoDocNOTA) & _
						 " AND mm_npanno = " & CStr(nAnnoNOTA) & _
						 " AND mm_npserie = " & CStrSQL(strSerieNOTA) & _
						 " AND mm_npnum = " & CStr(lNumdocNOTA) & _
						 " AND mm_npriga = " & CStr(nRigaNOTA)

				dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

				If dttTmp.Rows.Count > 0 Then
					With dttTmp.Rows(0)
						QuaEvasa = NTSCDec(.Item("QuaEvasa"))
						QuaDisEvasa = NTSCDec(.Item("QuaDisEvasa"))
						ColDisEvasa = NTSCDec(.Item("ColDisEvasa"))
						ValDisEvasa = NTSCDec(.Item("ValDisEvasa"))
					End With
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
			' Unlike the order version, this one returns False explicitly when an exception is
			' caught.
			Return False
		Finally
			' The temporary table is both cleared and disposed on every exit path.
			dttTmp.Clear()
			dttTmp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Works like the order version, applied to one production phase. attivit gives the remaining
	''' quantity and lavcent gives what the current document declares against that order, line and
	''' phase.
	''' </summary>
	Overridable Function GetQuaevaAttivit(ByVal strDitta As String, _
										  ByVal strTipoDoc As String, _
										  ByVal nAnno As Integer, _
										  ByVal strSerie As String, _
										  ByVal lNumdoc As Integer, _
										  ByVal strTipoDocORD As String, _
										  ByVal nAnnoORD As Integer, _
										  ByVal strSerieORD As String, _
										  ByVal lNumdocORD As Integer, _
										  ByVal nRigaORD As Integer, _
										  ByVal nFaseORD As Integer, _
										  ByRef QuaEvasa As Decimal, _
										  ByRef QuaDisEvasa As Decimal, _
										  ByRef dttOut As DataTable) As Boolean
		'
		Dim strSQL As String = ""
		Dim dttTmp As New DataTable

		Try

			' Example: at_qtapr 100 and at_qtaes 40 give QuantDiff 60.
			strSQL = "SELECT at_qtapr - at_qtaes AS QuantDiff, " & _
					 "at_flevas " & _
					 " FROM attivit" & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND at_tipork = " & CStrSQL(strTipoDocORD) & _
					 " AND at_anno = " & nAnnoORD.ToString & _
					 " AND at_serie = " & CStrSQL(strSerieORD) & _
					 " AND at_numord = " & lNumdocORD.ToString & _
					 " AND at_riga = " & nRigaORD.ToString & _
					 " AND at_fase = " & nFaseORD.ToString

			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			If lNumdoc <> 0 Then
				strSQL = "SELECT Sum(lce_qtaes) AS QuantBuonaEva, Sum(lce_qtascart) AS QuantScartEva, " & _
						 " Sum(lce_qtadisimp) AS QuantEvasa " & _
						 " FROM lavcent " & _
						 " WHERE codditt = " & CStrSQL(strDitta) & _
						 " AND lce_tipork = " & CStrSQL(strTipoDoc) & _
						 " AND lce_anno = " & nAnno.ToString & _
						 " AND lce_serie = " & CStrSQL(strSerie) & _
						 " AND lce_numdoc = " & lNumdoc.ToString & _
						 " AND lce_ortipo = " & CStrSQL(strTipoDocORD) & _
						 " AND lce_oranno = " & nAnnoORD.ToString & _
						 " AND lce_orserie = " & CStrSQL(strSerieORD) & _
						 " AND lce_ornum = " & lNumdocORD.ToString & _
						 " AND lce_orriga = " & nRigaORD.ToString & _
						 " AND lce_orfase = " & nFaseORD.ToString

				dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If dttTmp.Rows.Count > 0 Then
					' The fulfilled quantity counts good pieces and scrap together. For example,
					' lce_qtaes 8 and lce_qtascart 2 give QuaEvasa 10. QuaDisEvasa comes from
					' lce_qtadisimp alone.
					QuaEvasa = NTSCDec(dttTmp.Rows(0)("QuantBuonaEva")) + NTSCDec(dttTmp.Rows(0)("QuantScartEva"))
					QuaDisEvasa = NTSCDec(dttTmp.Rows(0)("QuantEvasa"))
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' Clears the temporary lavcent result whether or not the queries succeeded.
			dttTmp.Clear()
		End Try
	End Function

End Class
