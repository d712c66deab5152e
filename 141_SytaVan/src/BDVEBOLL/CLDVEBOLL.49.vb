' Opens a warehouse document by loading its related tables into one shared DataSet and adding
' decode columns to the movement rows. Each ApriDocumento_* method reads the DataSet passed ByRef
' and adds or extends one named table: MOVMAG, MOVMATR, MOVCLA with its MOVCLAORIG copy, MOVCONA,
' PROESEC, SCHETRASP or ACCONTI. For a new document, queries ask for document number -1, or use
' another key value no row has, so the table is created with its schema but no rows. The MOVMAG
' decode step reads TESTMAG row 0, so TESTMAG must already be loaded. DeleteDoc_Intrastat_NCT
' removes a document's Intrastat rows on a connection the caller supplies.
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports SytaVan.CLE__CLasse


Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU
	''' <summary>
	''' Adds display columns to MOVMAG and fills them per row from lookups. It then copies proforma
	''' references, reloads the timestamp, and maps supplier article codes. Next it computes
	''' VAT-inclusive row values when scorporo is active, and finally decodes contracts. It returns
	''' False if the timestamp reload fails or any exception is caught.
	''' </summary>
	Public Overridable Function ApriDocumento_AggiungiColonneDecodificaMOVMAG(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strMovmag As String, ByRef ds As DataSet) As Boolean
		'***********************************************************************************************************
		'Se sono presenti Movimenti di Magazzino, allora aggiunge Colonne di Decodifica ai Movimenti
		'***********************************************************************************************************
		Dim strSQL As String = ""
		Dim tb As New DataTable
		Dim tb1 As New DataTable
		Dim dsrCodArf() As DataRow = Nothing
		
		Try
			
			' Only xxo_blocco is checked for existence, and DataColumnCollection.Add throws on a
			' duplicate name, so this must run once per DataSet.
			With ds.Tables("MOVMAG").Columns
				.Add("xxo_valoreiva", GetType(System.Decimal))
				.Add("xx_desappa", GetType(System.String))
				.Add("xx_codcesp", GetType(System.String))
				.Add("xx_codcamc", GetType(System.String))
				.Add("xxo_conaicodimb", GetType(System.String))
				.Add("xxo_codutcn", GetType(System.String))
				.Add("xxo_apcdp", GetType(System.String))
				If Not .Contains("xxo_blocco") Then .Add("xxo_blocco", GetType(System.String))
			End With
			
			' The columns are added before this exit, so an empty document still has the full
			' schema for binding.
			If ds.Tables("MOVMAG").Rows.Count = 0 Then Return True
			
			'Trattamento Movimenti Magazzino
			Dim dsRow As DataRow
			For Each dsrRowMovmag As DataRow In ds.Tables("MOVMAG").Rows
				dsRow = dsrRowMovmag
				'Abilitaz. Blocco Ricerca da Item Durante Inserim. Documenti
				ValCodiceDb(NTSCStr(dsRow("mm_codart")), strDitta, "ARTICO", "S", "", tb, "", "", "")
				If tb.Rows.Count > 0 Then
					dsRow("xxo_blocco") = NTSCStr(tb.Rows(0).Item("ar_blocco"))
					dsRow("xxo_conaicodimb") = NTSCStr(tb.Rows(0).Item("ar_conaicodimb"))
				Else
					dsRow("xxo_blocco") = "N"
				End If
				' The shared table is emptied after each lookup so the next lookup's row count
				' reflects only its own result.
				tb.Clear() : tb.Dispose()
				' Asset and cost-centre codes are decoded only when non-zero; otherwise their
				' description columns stay null.
				If NTSCInt(dsRow("mm_codcesp")) <> 0 Then
					ValCodiceDb(NTSCStr(dsRow("mm_codcesp")), strDitta, "ANACESP", "N", "", tb, "", "", "")
					If tb.Rows.Count > 0 Then
						dsRow("xx_codcesp") = NTSCStr(tb.Rows(0).Item("ae_descr1"))
					End If
					tb.Clear() : tb.Dispose()
				End If
				
				If NTSCInt(dsRow("mm_codcamc")) <> 0 Then
					ValCodiceDb(NTSCStr(dsRow("mm_codcamc")), strDitta, "TABCAMC", "N", "", tb, "", "", "")
					If tb.Rows.Count > 0 Then
						dsRow("xx_codcamc") = NTSCStr(tb.Rows(0).Item("tb_descamc"))
					End If
					tb.Clear() : tb.Dispose()
				End If
				
				'carico decodisfica utente
				If NTSCInt(dsRow("mm_codutcn")) > 0 AndAlso ValCodiceDb(NTSCStr(dsRow("mm_codutcn")), strDitta, "TABUTCN", "N", "", tb, "", "", "") AndAlso tb.Rows.Count > 0 Then
					dsRow("xxo_codutcn") = NTSCStr(tb.Rows(0).Item("tb_desutcn"))
				End If
				tb.Clear() : tb.Dispose()
				
				' The article is read again to fetch ar_flapcdp; a missing article defaults to
				' "N".
				ValCodiceDb(NTSCStr(dsRow("mm_codart")), strDitta, "ARTICO", "S", "", tb, "", "", "")
				If tb.Rows.Count > 0 Then
					dsRow("xxo_apcdp") = NTSCStr(tb.Rows(0).Item("ar_flapcdp"))
				Else
					dsRow("xxo_apcdp") = "N"
				End If
				tb.Clear() : tb.Dispose()
				
			Next
			'Riferimento preventivo in caso di documento proforma.
			If NTSCStr(ds.Tables("TESTMAG").Rows(0)("tm_proforma")) = "S" Then
				' Only rows with a non-zero mm_commen are selected; their mm_ornum is overwritten
				' with that value.
				dsrCodArf = ds.Tables("MOVMAG").Select("mm_commen <> 0")
				For i As Integer = 0 To dsrCodArf.Length - 1
					With dsrCodArf(i)
						.Item("mm_ornum") = .Item("mm_commen")
					End With
				Next
			End If
			
			'riprendo il documento per verificare se qualcuno ha modificato questo documento
			If Not ApriDocumentoCaricaTimestamp(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, ds, strMovmag) Then Return False
			
			' Fetches supplier article codes for the header account, restricted to articles that
			' appear in the movement table of that type, year and series. Each movement row is
			' then matched by article code and given the first match.
			strSQL = "SELECT caf_codart, caf_codarfo FROM codarfo WHERE codditt = " & CStrSQL(strDitta) & " AND caf_conto = " & NTSCInt(ds.Tables("TESTMAG").Rows(0)("tm_conto")) & " AND caf_codart IN (SELECT mm_codart FROM " & strMovmag & " WHERE " & strMovmag & ".codditt = " & CStrSQL(strDitta) & " AND " & strMovmag & ".mm_tipork = " & CStrSQL(strTipoDoc) & " AND " & strMovmag & ".mm_anno = " & nAnno & " AND " & strMovmag & ".mm_serie = " & CStrSQL(strSerie) & " GROUP BY mm_codart)"
			tb = Me.OpenRecordset(strSQL)
			If tb.Rows.Count > 0 Then
				For Each dsRow In ds.Tables("MOVMAG").Rows
					dsrCodArf = tb.Select("caf_codart = " & CStrSQL(dsRow("mm_codart")))
					If dsrCodArf.Length > 0 Then
						dsRow("xxo_codarfo") = NTSCStr(dsrCodArf(0).Item("caf_codarfo"))
					End If
				Next
			End If
			tb.Clear() : tb.Clear()
			'Sconto a scorporo
			If NTSCStr(ds.Tables("TESTMAG").Rows(0)("tm_scorpo")) = "S" Then
				For Each dsRow In ds.Tables("MOVMAG").Rows
					With dsRow
						' Applies the row discounts to price incl. VAT times quantity over perqta,
						' subtracts the value discount and rounds. It then applies the two header
						' discounts and the payment discount and rounds again. Example: price 10,
						' qty 3, perqta 1, scont1 10, others 0: 30×0.90 = 27; with tm_scont1 5
						' this gives 27×0.95 = 25.65.
						.Item("xxo_valrigaic") = ArrDbl(ArrDbl((((NTSCDec(.Item("mm_preziva")) * NTSCDec(.Item("mm_quant"))) / NTSCDec(.Item("mm_perqta")) * (100 - NTSCDec(.Item("mm_scont1"))) / 100 * (100 - NTSCDec(.Item("mm_scont2"))) / 100 * (100 - NTSCDec(.Item("mm_scont3"))) / 100 * (100 - NTSCDec(.Item("mm_scont4"))) / 100 * (100 - NTSCDec(.Item("mm_scont5"))) / 100 * (100 - NTSCDec(.Item("mm_scont6"))) / 100 * (100 - NTSCDec(.Item("mm_scontp"))) / 100) - NTSCDec(.Item("mm_scontv"))), TrovaNdec()) * (100 - NTSCDec(ds.Tables("TESTMAG").Rows(0)("tm_scont1"))) / 100 * (100 - NTSCDec(ds.Tables("TESTMAG").Rows(0)("tm_scont2"))) / 100 * (100 - NTSCDec(ds.Tables("TESTMAG").Rows(0)("tm_scopag"))) / 100, TrovaNdec())
					End With
				Next
			End If
			
			'Trattamento Movimenti Contratti
			For Each dsRow In ds.Tables("MOVMAG").Rows
				With dsRow
					.Item("xx_desappa") = ""
					' A contract is decoded only when the code is non-zero numerically and not
					' blank as text.
					If NTSCInt(.Item("mm_codappa")) <> 0 AndAlso NTSCStr(.Item("mm_codappa")).Trim <> "" Then
						If ControllaAppalto(NTSCInt(.Item("mm_codappa")), NTSCInt(ds.Tables("TESTMAG").Rows(0)("tm_conto")), tb1, strDitta) Then
							.Item("xx_desappa") = tb1.Rows(0)("tb_desappa")
						Else
							' A contract that ControllaAppalto cannot find gets a translated
							' marker text instead of a description.
							.Item("xx_desappa") = oApp.Tr(Me, 132726335543804434, "(appalto non più esistente)")
						End If
					End If
					tb1.Clear() : tb1.Dispose()
				End With
			Next
			Return True
		Catch ex As Exception
			' The error is reported and execution falls through to Return False.
			GestErr(ex, Me)
		Finally
			' Runs on every path, including the successful Return True.
			tb.Clear() : tb.Dispose()
			tb1.Clear() : tb1.Dispose()
			dsrCodArf = Nothing
		End Try
		Return False
		
	End Function
	
	Public Overridable Function ApriDocumento_AggiungiTabellaMOVMATR(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' For type "T" the filter also accepts type "U", e.g. (mma_tipork = 'T' Or mma_tipork
			' = 'U'); for other types only the given type matches. Rows are ordered by row and
			' sub-row.
			strSQL = "SELECT * FROM movmatr WHERE codditt = " & CStrSQL(strDitta) & " AND (mma_tipork = " & CStrSQL(strTipoDoc) & IIf(strTipoDoc = "T", " Or mma_tipork = 'U')", ")").ToString & " AND mma_anno = " & nAnno & " AND mma_serie = " & CStrSQL(strSerie) & " AND mma_numdoc = " & IIf(bNew, -1, lNumdoc).ToString & " ORDER BY mma_riga ASC, mma_rigaa ASC "
			ds = Me.OpenRecordset(strSQL, , "MOVMATR", ds)
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False
	End Function
	
	Public Overridable Function ApriDocumento_AggiungiTabellaMOVCLA(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' MOVCLA is keyed by the mc_ou* fields; a new document asks for number -1 and gets an
			' empty table.
			strSQL = "SELECT * FROM movcla " & _
			"WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
			"mc_outipo = " & CStrSQL(strTipoDoc) & " AND " & _
			"mc_ouanno = " & nAnno & " AND " & _
			"mc_ouserie = " & CStrSQL(strSerie) & " AND " & _
			"mc_ounum = " & IIf(bNew, -1, lNumdoc).ToString
			ds = Me.OpenRecordset(strSQL, , "MOVCLA", ds)
			
			
			With ds.Tables("MOVCLA").Columns
				' Working columns are added before the copy below, so the copy has the same
				' schema.
				.Add("xx_inquant", GetType(System.Decimal))
				.Add("xxo_lottox", GetType(System.String))      ' Classificazione movimenti causali OF, PF con produz. in serie
			End With
			
			' DataTable.Copy duplicates schema and rows, so MOVCLAORIG keeps the rows as loaded
			' even after MOVCLA is edited.
			Dim dtMOVCLAorig As DataTable = ds.Tables("MOVCLA").Copy
			dtMOVCLAorig.TableName = "MOVCLAORIG"
			ds.Tables.Add(dtMOVCLAorig)
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False
	End Function
	
	Public Overridable Function ApriDocumento_AggiungiTabellaMOVCONA(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' Left joins keep movements whose article or phase has no master row; their
			' description columns then come back null.
			strSQL = _
			"SELECT movcona.*, " & _
			"ar_descr as xx_codart, " & _
			"ar_unmis as xx_unmis, " & _
			"artfasi.af_descr as xx_desfase " & _
			"FROM movcona " & _
			"LEFT JOIN artico ON movcona.codditt = artico.codditt AND movcona.mma_codart = artico.ar_codart " & _
			"LEFT JOIN artfasi ON movcona.codditt = artfasi.codditt AND movcona.mma_codart = artfasi.af_codart AND movcona.mma_fase = artfasi.af_fase " & _
			"WHERE movcona.codditt = " & CStrSQL(strDitta) & " AND " & _
			"mma_tipork = " & CStrSQL(strTipoDoc) & " AND " & _
			"mma_anno = " & nAnno & " AND " & _
			"mma_serie = " & CStrSQL(strSerie) & " AND " & _
			"mma_numdoc = " & IIf(bNew, -1, lNumdoc).ToString & " ORDER BY mma_riga ASC, mma_rigaa ASC "
			ds = Me.OpenRecordset(strSQL, , "MOVCONA", ds)
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False
		
	End Function
	
	Public Overridable Function ApriDocumento_AggiungiTabellaPROESEC(ByVal strDitta As String, ByVal bModPM As Boolean, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' PROESEC is loaded only in PM mode or when there is no document number. pes_commeca =
			' -1 yields the structure; in the other cases no PROESEC table is added.
			If bModPM OrElse lNumdoc = 0 Then
				strSQL = "SELECT * FROM proesec WHERE proesec.codditt = " & CStrSQL(strDitta) & " AND pes_commeca = -1"
				ds = Me.OpenRecordset(strSQL, , "PROESEC", ds)
			End If
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False
		
	End Function
	
	Public Overridable Function ApriDocumento_AggiungiTabellaSCHETRASP(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' The xx_ columns come back as empty strings so they exist in the table and can be
			' filled later.
			strSQL = "SELECT schetrasp.*, " & _
			"'' AS xx_vettcod, " & _
			"'' AS xx_commstat, " & _
			"'' AS xx_caristat, " & _
			"'' AS xx_propstat, " & _
			"'' AS xx_lcstat, " & _
			"'' AS xx_lsstat, " & _
			"'' AS xx_datcomp, " & _
			"'' AS xx_riferim " & _
			"FROM schetrasp " & _
			" WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
			"sct_tipork = " & CStrSQL(strTipoDoc) & " AND " & _
			"sct_anno = " & nAnno & " AND " & _
			"sct_serie = " & CStrSQL(strSerie) & " AND " & _
			"sct_numdoc = " & NTSCInt(IIf(bNew, "-1", lNumdoc).ToString)
			ds = Me.OpenRecordset(strSQL, , "SCHETRASP", ds)
			
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False
	End Function
	
	Public Overridable Function ApriDocumento_AggiungiTabellaACCONTI(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			
			' xx_valresiduo is the linked invoice's merchandise total minus the movement values
			' already drawn against this advance, with no movements counting as 0. When no invoice
			' header joins, it is 0.
			strSQL = "SELECT 'N' AS xx_sel, " & _
			"acconti.*, " & _
			"anagra.an_descr1 AS xx_conto, " & _
			"tabciva.tb_desciva AS xx_codciva1, " & _
			"CASE WHEN tabciva.tb_aliq IS NULL THEN 0.00 ELSE tabciva.tb_aliq END AS xx_aliq1, " & _
			"tabciva_1.tb_desciva AS xx_codciva2, " & _
			"CASE WHEN tabciva_1.tb_aliq IS NULL THEN 0.00 ELSE tabciva_1.tb_aliq END AS xx_aliq2, " & _
			"tb_desvalu AS xx_codvalu, " & _
			"CASE WHEN testmag.tm_tipork IS NULL THEN 0.00 ELSE tm_totmerce - " & _
			" ISNULL((SELECT SUM(mm_valore) FROM movmag WHERE codditt = acconti.codditt AND mm_actipo = ac_tmtiporkfatt AND mm_acanno = ac_tmannofatt AND mm_acserie = ac_tmseriefatt AND mm_acnum = ac_tmnumdocfatt), 0) END AS xx_valresiduo " & _
			"FROM acconti " & _
			"LEFT JOIN anagra ON acconti.codditt = anagra.codditt AND acconti.ac_conto = anagra.an_conto " & _
			"LEFT JOIN tabciva ON acconti.ac_codciva1 = tabciva.tb_codciva " & _
			"LEFT JOIN tabciva AS tabciva_1 ON acconti.ac_codciva2 = tabciva_1.tb_codciva " & _
			"LEFT JOIN tabvalu ON acconti.ac_codvalu = tabvalu.tb_codvalu " & _
			"LEFT JOIN testmag ON acconti.codditt = testmag.codditt AND acconti.ac_tmtiporkfatt = testmag.tm_tipork AND acconti.ac_tmannofatt = testmag.tm_anno AND acconti.ac_tmseriefatt = testmag.tm_serie AND acconti.ac_tmnumdocfatt = testmag.tm_numdoc " & _
			"WHERE acconti.codditt = " & CStrSQL(strDitta)
			
			' New documents and types other than B or M filter on ac_progr = -10000, giving an
			' empty ACCONTI table with the full column set.
			If bNew OrElse (strTipoDoc <> "B" AndAlso strTipoDoc <> "M") Then
				strSQL = strSQL & " AND ac_progr = -10000"
			Else
				' With no header row the account filter uses 0; otherwise it uses the header
				' account plus this document's type, year, series and number.
				If ds.Tables("TESTMAG").Rows.Count = 0 Then
					strSQL = strSQL & " AND ac_conto = 0 "
				Else
					strSQL = strSQL & " AND ac_conto = " & NTSCInt(ds.Tables("TESTMAG").Rows(0)("tm_conto"))
				End If
				strSQL = strSQL & 	" AND ac_tmtipork = " & CStrSQL(strTipoDoc) & _
				" AND ac_tmanno = " & nAnno & _
				" AND ac_tmserie = " & CStrSQL(strSerie) & _
				" AND ac_tmnumdoc = " & lNumdoc
			End If
			
			strSQL = strSQL & " ORDER BY codditt, ac_progr"
			
			ds = Me.OpenRecordset(strSQL, , "ACCONTI", ds)
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False
	End Function

    ''' <summary>
    ''' Deletes the document's Intrastat detail rows (MOVMAGINTRA) before its header rows
    ''' (TESTMAGINTRA). The keys come from TESTA row 0 and both statements run on dbConn. After an
    ''' exception it reaches End Function and returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function DeleteDoc_Intrastat_NCT(ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strDelSQL As String = ""
        Try
            Dim dsrTESTA As DataRow = ds.Tables("TESTA").Rows(0)
            strDelSQL = String.Format("DELETE FROM MOVMAGINTRA WHERE codditt = {0} and mmi_tipork = {1} ", CStrSQL(dsrTESTA("codditt")), CStrSQL(dsrTESTA("et_tipork"))) & _
                        String.Format("and mmi_anno = {0} and mmi_serie = {1} and mmi_numdoc = {2}", NTSCInt(dsrTESTA("et_anno")), CStrSQL(dsrTESTA("et_serie")), NTSCInt(dsrTESTA("et_numdoc")))
            Execute(strDelSQL, , dbConn)
            strDelSQL = String.Format("DELETE FROM TESTMAGINTRA WHERE codditt = {0} and tmi_tipork = {1} ", CStrSQL(dsrTESTA("codditt")), CStrSQL(dsrTESTA("et_tipork"))) & _
                        String.Format("and tmi_anno = {0} and tmi_serie = {1} and tmi_numdoc = {2}", NTSCInt(dsrTESTA("et_anno")), CStrSQL(dsrTESTA("et_serie")), NTSCInt(dsrTESTA("et_numdoc")))
            Execute(strDelSQL, , dbConn)
            dsrTESTA = Nothing

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
