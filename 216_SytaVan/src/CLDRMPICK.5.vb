' Reads the picking data for a package and writes the rows that describe its parcels: one ttstco
' row per parcel and one TTMOVPAC line per picked item, each tagged with the company code and an
' instance id. The two read methods return the package's testpic rows and a document header
' (account, date, carrier) from testprb. The ttstco insert methods take that header table and an
' address table, and read only Rows(0) of each, so both must hold a row. Every method builds its
' SQL by string concatenation through the CStrSQL, NTSCInt and CDblSQL helpers. On any exception
' it rethrows an NTSException built by GestError from the last SQL text.
Imports SytaVan.CLN__STD

Partial Public Class CLDRMPICK
	Inherits CLD__BASE

#Region "TTSTCO -> Cliente prelievo"

#Region "Funzioni GET"

	''' <summary>
	''' Returns in dttOut the testpic rows of the company that match a movpic line of package
	''' strPacco on both pick id and pick row, ordered by tp_rigapick; throws instead of returning
	''' False.
	''' </summary>
	Public Overridable Function LeggiTestPic(ByVal strDitta As String, ByVal strPacco As String, ByRef dttOut As DataTable) As Boolean
		' Holds the SQL so that the Catch block can pass the failing statement to GestError.
		Dim k As String = ""
		Try
			' A row qualifies only when one movpic line of the package carries both its tp_idpick
			' and its tp_rigapick.
			k = "SELECT testpic.*, " & _
				"(SELECT SUM(mp_colliriscr) FROM movpic WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpall = " & CStrSQL(strPacco) & ") AS xx_colli " & _
				" FROM testpic WHERE testpic.codditt = " & CStrSQL(strDitta) & _
				" AND EXISTS (SELECT 1 FROM movpic WHERE movpic.codditt = " & _
				" " & CStrSQL(strDitta) & " AND movpic.mp_idpall = " & CStrSQL(strPacco) & _
				" AND movpic.mp_idpick = testpic.tp_idpick AND movpic.mp_rigapick = testpic.tp_rigapick" & _
				") ORDER BY tp_rigapick"
			' The xx_colli subquery is not tied to the outer row, so every returned row carries
			' the same package total of mp_colliriscr (for example lines with 2 and 3 parcels give
			' 5 on each row), and it is NULL when the package has no movpic lines.
			dttOut = OpenRecordset(k)
			Return True
		Catch ex As Exception
			Throw New SytaVan.NTSException(GestError(ex, Me, k, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Loads account, destination, document date and carrier of the type-W document identified by
	''' year, series and number into dttOut; an unknown key yields an empty table, not an error.
	''' </summary>
	Public Overridable Function LeggiContoEDest(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Year and number go through NTSCInt and the series through CStrSQL, so the key is
            ' built the same way as the inserts below build it.
            strSQL = "SELECT tm_conto, tm_coddest, tm_datdoc, tm_vettor FROM testprb WHERE codditt = " & CStrSQL(strDitta) & _
                " AND tm_anno =  " & NTSCInt(lAnno) & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & NTSCInt(lNum) & _
                " AND tm_tipork = " & CStrSQL("W")
            dttOut = OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
        Return True
    End Function

#End Region

#Region "Funzioni di Inserimento"

	''' <summary>
	''' Inserts lQuant ttstco rows for one picked line, numbered 1 to lQuant, all carrying lQuant as
	''' the total parcel count; zero or a negative quantity inserts nothing and still returns True.
	''' </summary>
	Public Overridable Function InserisciTTSTCO_Articolo(ByVal strDitta As String, ByVal lInstId As Integer, _
                        ByVal lQuant As Integer, ByVal dtrRow As DataRow, _
                        ByVal dttDocu As DataTable, ByVal dttDati As DataTable, ByVal strDesvett As String) As Boolean

		Dim k As String = ""
		Dim i As Integer
		Dim lgh As Integer
		Dim dtrCliDest As DataRow
		Try
			' Only the first row of dttDati supplies the recipient, so the caller must pass a
			' table with at least one row or the indexer throws into the Catch.
			dtrCliDest = dttDati.Rows(0)
			i = 1
			lgh = lQuant
			' Each pass writes one parcel row and takes i, passed as a quoted string, as
			' tmt_numcollo; with lQuant = 3 this gives parcels 1, 2 and 3 of 3.
			While i <= lgh
				' A descr2 longer than 50 characters is cut to its first 50, since PadLeft(50)
				' does nothing to a longer string (60 characters give the first 50); shorter
				' values pass through unchanged. Carrier text comes from strDesvett, weight and
				' total are 0, and mp_fase is placed into tmt_tippaga without quoting.
				k = "INSERT INTO ttstco (codditt, instid, tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, " & _
					" tmt_numcollo, tmt_conto, tmt_datdoc, tmt_totcolli, tmt_descr1, tmt_descr2, tmt_indir, " & _
					" tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, tmt_desporto, tmt_peso, " & _
					" tmt_totdoc, tmt_tippaga, tmt_stpeso) VALUES (" & _
				CStrSQL(strDitta) & ", " & lInstId & _
				", " & CStrSQL("W") & _
				", " & NTSCInt(dtrRow("mp_mxanno")) & _
				", " & CStrSQL(dtrRow("mp_mxserie")) & _
				", " & NTSCInt(dtrRow("mp_mxnumdoc")) & _
				", " & CStrSQL(i) & _
				", " & NTSCInt(dttDocu.Rows(0).Item("tm_conto")) & _
                ", " & CDataSQL(NTSCDate(dttDocu.Rows(0).Item("tm_datdoc"))) & _
                ", " & lQuant & _
				", " & CStrSQL(dtrCliDest("xx_descr1")) & _
				", " & CStrSQL(IIf(NTSCStr(dtrCliDest("xx_descr2")).Length > 50, NTSCStr(dtrCliDest("xx_descr2")).PadLeft(50).Substring(0, 50), dtrCliDest("xx_descr2"))) & _
				", " & CStrSQL(dtrCliDest("xx_indir")) & _
				", " & CStrSQL(dtrCliDest("xx_cap")) & _
				", " & CStrSQL(dtrCliDest("xx_citta")) & _
				", " & CStrSQL(dtrCliDest("xx_prov")) & _
				", " & CStrSQL(strDesvett) & _
				", " & CStrSQL(dtrRow("mp_riga")) & _
				", " & CStrSQL(" ") & _
				", 0, 0, " & NTSCStr(dtrRow("mp_fase")) & _
				", " & CStrSQL("N") & ")"
				Execute(k)
				i += 1
			End While
			dtrCliDest = Nothing
			Return True
		Catch ex As Exception
			Throw New SytaVan.NTSException(GestError(ex, Me, k, oApp.InfoError))
		End Try
	End Function

    ''' <summary>
    ''' Copies each given pick row into TTMOVPAC with INSERT ... SELECT, so item code, unit,
    ''' description, notes and sizes come from the matching movprb line, while parcels, quantity,
    ''' serial, lot and barcode come from the pick row.
    ''' </summary>
    Public Overridable Function InserisciTTMOVPAC_Packing(ByVal strDitta As String, _
                                    ByVal lInstID As Integer, ByVal dtrRow() As DataRow) As Boolean
        Dim k As String = ""
        Dim i As Integer
        Try
            ' An empty array runs no insert and returns True; each element gives its zero-based
            ' index as mp_riga, so the first line gets 0.
            For i = 0 To dtrRow.Length - 1
                With dtrRow(i)
                    ' When no movprb line matches the document and row key from mp_mxanno,
                    ' mp_mxserie, mp_mxnumdoc and mp_mxriga, the SELECT yields nothing and the
                    ' statement inserts no row without raising an error.
                    k = "INSERT INTO TTMOVPAC (" & _
                        "codditt, " & _
                        "instid, " & _
                        "mp_anno, " & _
                        "mp_serie, " & _
                        "mp_numdoc, " & _
                        "mp_riga, " & _
                        "mp_numpack, " & _
                        "mp_despack, " & _
                        "mp_codart, " & _
                        "mp_unmis, " & _
                        "mp_descr, " & _
                        "mp_colli, " & _
                        "mp_quant, " & _
                        "mp_matric, " & _
                        "mp_peso, " & _
                        "mp_pesonetto, " & _
                        "mp_lotto, " & _
                        "mp_desint, " & _
                        "mp_codvuo, " & _
                        "mp_ump, " & _
                        "mp_note, " & _
                        "mp_misura1, " & _
                        "mp_misura2, " & _
                        "mp_misura3, " & _
                        "mp_mmtipork, " & _
                        "mp_mmanno, " & _
                        "mp_mmserie, " & _
                        "mp_mmnumdoc, " & _
                        "mp_mmriga, " & _
                        "mp_volume, " & _
                        "mp_code) " & _
                        "SELECT " & CStrSQL(strDitta) & ", " & lInstID & ", " & _
                        "mm_anno, " & _
                        "mm_serie, " & _
                        "mm_numdoc, " & _
                        i & ", " & _
                        CStrSQL(.Item("mp_idpall")) & ", " & CStrSQL("Pacco " & NTSCStr(.Item("mp_idpall"))) & ", " & _
                        " mm_codart, mm_unmis, mm_descr, " & CDblSQL(NTSCDec(.Item("mp_colliriscr"))) & ", " & CDblSQL(NTSCDec(.Item("mp_quantriscr"))) & ", " & CStrSQL(.Item("mp_matric")) & ", 0, 0, " & _
                        NTSCInt(.Item("mp_lotto")) & ", " & _
                        "mm_desint, " & _
                        "0, " & _
                        "mm_ump, " & _
                        "mm_note, " & _
                        "mm_misura1, " & _
                        "mm_misura2, " & _
                        "mm_misura3, " & _
                        "mm_tipork, " & _
                        "mm_anno, " & _
                        "mm_serie, " & _
                        "mm_numdoc, " & _
                        "mm_riga, " & _
                        "0, " & _
                        CStrSQL(.Item("mp_barcode")) & _
                        " FROM movprb " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND mm_tipork = " & CStrSQL("W") & _
                        " AND mm_anno = " & NTSCInt(.Item("mp_mxanno")) & _
                        " AND mm_serie = " & CStrSQL(.Item("mp_mxserie")) & _
                        " AND mm_numdoc = " & NTSCInt(.Item("mp_mxnumdoc")) & _
                        " AND mm_riga = " & NTSCInt(.Item("mp_mxriga"))
                End With
                Execute(k)
            Next
            Return True
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, k, oApp.InfoError))
        End Try
	End Function

	''' <summary>
	''' Inserts NTSCInt(dColli) ttstco parcel rows for one overpack row, numbered from 1, with the
	''' weight tp_peso repeated on each row and dColli as the total.
	''' </summary>
	Public Overridable Function InserisciTTSTCO_Sovraccollo(ByVal strDitta As String, ByVal lInstId As Integer, ByVal i As Integer, _
										 ByVal dColli As Decimal, ByVal dttDati As DataTable, ByVal dttDocu As DataTable, _
										 ByVal dtrRow As DataRow) As Boolean

		Dim strSQL As String = ""
		Dim lRow As Integer
		Dim lLim As Integer
		Dim dtrPacc As DataRow
		Try
			lRow = 1
			' The loop bound comes from converting dColli, while tmt_totcolli below keeps dColli
			' itself through CDblSQL.
			lLim = NTSCInt(dColli)
			While lRow <= lLim
				dtrPacc = dtrRow

				' Carrier descriptions and terms of carriage are read in SQL from tabvett and
				' tabport through LEFT JOINs on the document header, so a document with no
				' matching carrier or port still inserts a row with those columns NULL. If the
				' header itself is missing, nothing is inserted.
				strSQL = "INSERT INTO ttstco (codditt, instid, tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, " & _
					" tmt_numcollo, tmt_conto, tmt_datdoc, tmt_totcolli, tmt_descr1, tmt_descr2, tmt_indir, " & _
					" tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, tmt_desporto, tmt_peso, " & _
					" tmt_totdoc, tmt_tippaga, tmt_stpeso) SELECT " & _
					CStrSQL(strDitta) & ", " & lInstId & _
					", " & CStrSQL("W") & _
					", " & NTSCInt(dtrPacc("tp_mxanno")) & _
					", " & CStrSQL(dtrPacc("tp_mxserie")) & _
					", " & NTSCInt(dtrPacc("tp_mxnumdoc")) & _
					", " & lRow & _
					", " & NTSCInt(dttDocu.Rows(0).Item("tm_conto")) & _
                    ", " & CDataSQL(NTSCDate(dttDocu.Rows(0).Item("tm_datdoc"))) & _
                    ", " & CDblSQL(dColli) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_descr1")) & _
					", " & CStrSQL(IIf(NTSCStr(dttDati.Rows(0).Item("xx_descr2")).Length > 50, NTSCStr(dttDati.Rows(0).Item("xx_descr2")).PadLeft(50).Substring(0, 50), dttDati.Rows(0).Item("xx_descr2"))) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_indir")) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_cap")) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_citta")) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_prov")) & _
					", tb_desvett, tb_desvet2, tb_desport, " & _
					CDblSQL(NTSCDec(dtrPacc("tp_peso"))) & _
					", 0, 0, " & CStrSQL("N") & _
					" FROM (testprb LEFT JOIN tabvett ON testprb.codditt = tabvett.codditt AND " & _
					" testprb.tm_vettor = tabvett.tb_codvett)  LEFT JOIN tabport ON testprb.codditt = tabport.codditt AND " & _
					" testprb.tm_porto = tabport.tb_codport " & " WHERE testprb.codditt = " & CStrSQL(strDitta) & _
					" AND tm_tipork = " & CStrSQL("W") & _
					" AND tm_anno = " & NTSCInt(dtrPacc("tp_mxanno")) & _
					" AND tm_serie = " & CStrSQL(dtrPacc("tp_mxserie")) & _
					" AND tm_numdoc = " & NTSCInt(dtrPacc("tp_mxnumdoc"))
				Execute(strSQL)
				dtrPacc = Nothing
				lRow += 1
			End While
			Return True
		Catch ex As Exception
			Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Works like InserisciTTSTCO_Sovraccollo, but the second carrier description of each parcel
	''' comes from dttPacchi instead of tabvett.
	''' </summary>
	Public Overridable Function InserisciTTSTCO_SovraccolloConPacco(ByVal strDitta As String, ByVal lInstId As Integer, ByVal i As Integer, _
										 ByVal dColli As Decimal, ByVal dttPacchi As DataTable, ByVal dttDati As DataTable, ByVal dttDocu As DataTable, _
										 ByVal dtrRow As DataRow) As Boolean

		Dim strSQL As String = ""
		Dim lRow As Integer
		Dim lLim As Integer
		Dim dtrPacc As DataRow
		Try
			lRow = 1
			lLim = NTSCInt(dColli)
			While lRow <= lLim
				dtrPacc = dtrRow

				' Parcel lRow reads dttPacchi.Rows(lRow - 1), so with dColli = 3 rows 0, 1 and 2
				' label parcels 1, 2 and 3; dttPacchi needs at least that many rows, or the
				' indexer throws and the error reaches the Catch.
				strSQL = "INSERT INTO ttstco (codditt, instid, tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, " & _
					" tmt_numcollo, tmt_conto, tmt_datdoc, tmt_totcolli, tmt_descr1, tmt_descr2, tmt_indir, " & _
					" tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, tmt_desporto, tmt_peso, " & _
					" tmt_totdoc, tmt_tippaga, tmt_stpeso) SELECT " & _
					CStrSQL(strDitta) & ", " & lInstId & _
					", " & CStrSQL("W") & _
					", " & NTSCInt(dtrPacc("tp_mxanno")) & _
					", " & CStrSQL(dtrPacc("tp_mxserie")) & _
					", " & NTSCInt(dtrPacc("tp_mxnumdoc")) & _
					", " & lRow & _
					", " & NTSCInt(dttDocu.Rows(0).Item("tm_conto")) & _
                    ", " & CDataSQL(NTSCDate(dttDocu.Rows(0).Item("tm_datdoc"))) & _
                    ", " & CDblSQL(dColli) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_descr1")) & _
					", " & CStrSQL(IIf(NTSCStr(dttDati.Rows(0).Item("xx_descr2")).Length > 50, NTSCStr(dttDati.Rows(0).Item("xx_descr2")).PadLeft(50).Substring(0, 50), dttDati.Rows(0).Item("xx_descr2"))) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_indir")) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_cap")) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_citta")) & _
					", " & CStrSQL(dttDati.Rows(0).Item("xx_prov")) & _
					", tb_desvett, " & CStrSQL(dttPacchi.Rows(lRow - 1).Item("xx_pacco")) & _
					", tb_desport, " & _
					CDblSQL(NTSCDec(dtrPacc("tp_peso"))) & _
					", 0, 0, " & CStrSQL("N") & _
					" FROM (testprb LEFT JOIN tabvett ON testprb.codditt = tabvett.codditt AND " & _
					" testprb.tm_vettor = tabvett.tb_codvett)  LEFT JOIN tabport ON testprb.codditt = tabport.codditt AND " & _
					" testprb.tm_porto = tabport.tb_codport " & " WHERE testprb.codditt = " & CStrSQL(strDitta) & _
					" AND tm_tipork = " & CStrSQL("W") & _
					" AND tm_anno = " & NTSCInt(dtrPacc("tp_mxanno")) & _
					" AND tm_serie = " & CStrSQL(dtrPacc("tp_mxserie")) & _
					" AND tm_numdoc = " & NTSCInt(dtrPacc("tp_mxnumdoc"))
				' Each statement runs on its own within the loop, so when a later parcel fails,
				' the parcels inserted before it have already been executed.
				Execute(strSQL)
				dtrPacc = Nothing
				lRow += 1
			End While
			Return True
		Catch ex As Exception
			Throw New SytaVan.NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

#End Region

#End Region

End Class
