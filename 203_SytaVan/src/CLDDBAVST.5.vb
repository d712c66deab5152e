' Writes and reads work-centre booking data with SQL built by string concatenation. One method
' inserts a row into mmlavce. Its values come from the first MOVORD row of a DataSet, from a
' per-phase DataRow and from times, values and quantities computed by the caller. The two query
' methods return their results through a DataSet passed by reference. Each method runs its SQL
' through the base class's Execute or OpenRecordset and rethrows any failure as an NTSException
' that carries the SQL text.
#Region "Imports"
Imports System.data.common
Imports System.Runtime.InteropServices
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CNFG
Imports SytaVan.CLE__CORC

#End Region

Partial Public Class CLDDBAVST
	Inherits CLD__BASE

	''' <summary>
	''' Inserts one mmlavce row and returns True. The order header fields come from Rows(0) of the
	''' MOVORD table in dsMovord, so that table must hold at least one row. lIITTMmlavceT is written
	''' as instid, and lMmriga and lRigaa are written as lce_riga and lce_rigaa.
	''' </summary>
	Public Overridable Function ScriviLavcentInsertLavcent(ByVal strDitta As String, _
														   ByVal strSerieDoc As String, _
														   ByVal lNumT As Integer, _
														   ByVal lMmriga As Integer, _
														   ByVal lRigaa As Integer, _
														   ByRef dsMovord As DataSet, _
														   ByRef dtrAvlavpX As DataRow, _
														   ByVal dTempoese As Decimal, _
														   ByVal dTempoesees As Decimal, _
														   ByVal strFlevas As String, _
														   ByVal dScartoLav As Decimal, _
														   ByVal dValore As Decimal, _
														   ByVal dValmo As Decimal, _
														   ByVal dQtadisimp As Decimal, _
														   ByVal lIITTMmlavceT As Integer) As Boolean

		' Starts empty so the catch block can hand GestError whatever SQL was built before the
		' failure.
		Dim sSQL As String = ""
		Dim strFields As String = ""
		Try
			' Column order must match the VALUES list below position by position; adding a column
			' means adding its value at the same position.
			strFields = "codditt, instid, lce_riga, lce_rigaa, lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, " & _
						"lce_codart, lce_codlavo, lce_tempatte, lce_tempese, lce_tempattees, lce_tempesees, lce_flevas, lce_codcent, lce_qtaes, " & _
						"lce_qtascart, lce_start, lce_stop, lce_valore, lce_valmo, lce_commeca, lce_subcommeca, lce_controp, lce_contocontr, " & _
						"lce_codcena, lce_codcfam, lce_gtipork, lce_ganno, lce_gserie, lce_gnumdoc, lce_griga, lce_grigaa, lce_grqtaeva, " & _
						"lce_grqtaevasca, lce_grtatteva, lce_grteseeva, lce_grflevas, lce_cmacora, lce_pagaora, lce_note, lce_pagaoratt, " & _
						"lce_cmacoratt, lce_flelab, lce_flcom, lce_unlav, lce_codcope, lce_valorev, lce_pmtaskid, lce_pmsalcon, lce_pmqtadis, " & _
						"lce_pmvaldis, " & _
						" lce_pmqtadisq, lce_qtadisimp "

			' Order year, number, line, phase and lavoration code are concatenated without quotes,
			' as numeric literals. The time goes to one of two columns by lce_flattrezz: with "S",
			' dTempoese goes into lce_tempatte and 0 into lce_tempese; "N" does the reverse; any
			' other flag writes 0 to both.
			sSQL = "INSERT INTO mmlavce (" & strFields & ") " & _
					"VALUES (" & _
						CStrSQL(strDitta) & ", " & _
						lIITTMmlavceT & ", " & _
						lMmriga & ", " & _
						lRigaa & ", " & _
						CStrSQL(NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_ortipo"))) & ", " & _
						NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_oranno")) & ", " & _
						CStrSQL(NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_orserie"))) & ", " & _
						NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_ornum")) & ", " & _
						NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_orriga")) & ", " & _
						NTSCStr(dtrAvlavpX.Item("lce_orfase")) & ", " & _
						CStrSQL(NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_codart"))) & ", " & _
						NTSCStr(dtrAvlavpX.Item("lce_codlavo")) & ", " & _
						CDblSQL(NTSCDec(IIf(NTSCStr(dtrAvlavpX.Item("lce_flattrezz")) = "S", NTSCDec(ConvOra60Ora100(dTempoese, oApp.NDecSuTempiDiba)), 0))) & ", " & _
						CDblSQL(NTSCDec(IIf(NTSCStr(dtrAvlavpX.Item("lce_flattrezz")) = "N", NTSCDec(ConvOra60Ora100(dTempoese, oApp.NDecSuTempiDiba)), 0))) & ", "
			' The same flag split applied to dTempoesees, filling lce_tempattees and
			' lce_tempesees.
			sSQL = sSQL & _
						CDblSQL(NTSCDec(IIf(NTSCStr(dtrAvlavpX.Item("lce_flattrezz")) = "S", NTSCDec(ConvOra60Ora100(dTempoesees, oApp.NDecSuTempiDiba)), 0))) & ", " & _
						CDblSQL(NTSCDec(IIf(NTSCStr(dtrAvlavpX.Item("lce_flattrezz")) = "N", NTSCDec(ConvOra60Ora100(dTempoesees, oApp.NDecSuTempiDiba)), 0))) & ", "
			' If strFlevas is "S", lce_flevas is forced to "S"; otherwise the row's own flag is
			' kept. lce_qtaes gets the row's quantity minus its scrap, for example 10 - 2 = 8,
			' while lce_qtascart gets dScartoLav instead of the row's scrap.
			sSQL = sSQL & _
						CStrSQL(IIf(strFlevas = "S", "S", NTSCStr(dtrAvlavpX.Item("lce_flevas")))) & ", " & _
						NTSCStr(dtrAvlavpX.Item("lce_codcent")) & ", " & _
						CDblSQL(NTSCDec(dtrAvlavpX.Item("lce_qtaes")) - NTSCDec(dtrAvlavpX.Item("lce_qtascart"))) & ", " & _
						CDblSQL(dScartoLav) & ", " & _
						CDataOraSQL(NTSCStr(dtrAvlavpX.Item("LCE_START"))) & ", " & _
						CDataOraSQL(NTSCStr(dtrAvlavpX.Item("LCE_STOP"))) & ", "
			' Cost accounts and hourly rates come from the row's as_ fields and the note from
			' at_note. The lce_g document link is set to blanks and zeros with lce_grflevas 'C'.
			' lce_flelab and lce_flcom are 'N', and the lce_pm columns are zeros except
			' lce_pmsalcon 'C'.
			sSQL = sSQL & _
						CDblSQL(dValore) & ", " & _
						CDblSQL(dValmo) & ", " & _
						NTSCStr(dtrAvlavpX.Item("lce_commeca")) & ", " & _
						CStrSQL(NTSCStr(dtrAvlavpX.Item("lce_subcommeca"))) & ", " & _
						NTSCStr(dtrAvlavpX.Item("as_controp")) & ", " & _
						NTSCStr(dtrAvlavpX.Item("as_contocontr")) & ", " & _
						NTSCStr(dtrAvlavpX.Item("as_codcena")) & ", " & _
						CStrSQL(NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("mo_codcfam"))) & ", " & _
						"' ', " & _
						0 & ", " & _
						"' ', " & _
						0 & ", " & _
						0 & ", " & _
						0 & ", " & _
						0 & ", " & _
						0 & ", " & _
						0 & ", " & _
						0 & ", " & _
						"'C', " & _
						CDblSQL(NTSCDec(dtrAvlavpX.Item("as_cmacora"))) & ", " & _
						CDblSQL(NTSCDec(dtrAvlavpX.Item("as_pagaora"))) & ", " & _
						CStrSQL(NTSCStr(dtrAvlavpX.Item("at_note"))) & ", " & _
						CDblSQL(NTSCDec(dtrAvlavpX.Item("as_pagaoratt"))) & ", " & _
						CDblSQL(NTSCDec(dtrAvlavpX.Item("as_cmacoratt"))) & ", " & _
						"'N', " & _
						"'N', " & _
						NTSCStr(dtrAvlavpX.Item("lce_unlav")) & ", " & _
						NTSCStr(dtrAvlavpX.Item("lce_codcope")) & ", " & _
						"0, " & _
						"0, " & _
						"'C', " & _
						"0, " & _
						"0, " & _
						"0, " & _
						CDblSQL(dQtadisimp) & ")"
			' This method has no False path; any failure reaches the caller as an NTSException.
			Me.Execute(sSQL)

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

		End Try

	End Function

	''' <summary>
	''' Reads ap_esist for the article, phase and warehouse taken from the row's mo_codart, mo_fase
	''' and mo_magaz. The join to artico keeps only articles whose ar_stainv is 'S'. The result is
	''' placed in the "ARTPRO" table of ds.
	''' </summary>
	Public Overridable Function RecordVersaGetArtpro(ByVal strDitta As String, _
													 ByRef dtrAvlavpX As DataRow, _
													 ByRef ds As DataSet) As Boolean
		Dim sSQL As String = ""

		Try
			' mo_codart is quoted by CStrSQL, while phase and warehouse are inserted as unquoted
			' numbers.
			sSQL = "SELECT ap_esist FROM artpro " & _
				   "INNER JOIN artico " & _
				   "ON artpro.codditt = artico.codditt " & _
				   "AND artpro.ap_codart = artico.ar_codart " & _
				   " WHERE artpro.codditt = " & _
				   CStrSQL(strDitta) & _
				   " AND ap_codart = " & CStrSQL(dtrAvlavpX.Item("mo_codart")) & _
				   " AND ap_fase = " & NTSCStr(dtrAvlavpX.Item("mo_fase")) & _
				   " AND ap_magaz = " & NTSCStr(dtrAvlavpX.Item("mo_magaz")) & _
					" AND ar_stainv = 'S'"

			ds = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "ARTPRO")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

		End Try

	End Function

	''' <summary>
	''' Loads the avlavp rows for dtrTtstq's lce_progr, joined to their order line in movord and to
	''' the motrans lines whose mo_*or columns point back at that order line. Only motrans rows
	''' whose instid equals lIIMotransY or lIIMotransH are kept, with artico data for each motrans
	''' article.
	''' </summary>
	Public Overridable Function RecodVersaGetAvlavpMotrans(ByVal strDitta As String, _
														   ByRef dtrTtstq As DataRow, _
														   ByVal lIIMotransY As Integer, _
														   ByVal lIIMotransH As Integer, _
														   ByRef ds As DataSet) As Boolean
		Dim sSQL As String = ""

		Try

			' The order line's mo_quant and mo_colli are aliased QTAPADRE and COLLIPADRE, which
			' keeps them apart from any same-named columns brought in by motrans.*.
			sSQL = "SELECT avlavp.*, motrans.*, artico.ar_percvst, " & _
				   "artico.ar_pesonet, artico.ar_paeorig, artico.ar_codnomc, " & _
				   "movord.mo_quant as QTAPADRE, movord.mo_colli as COLLIPADRE " & _
				   "FROM ((avlavp " & _
				   "INNER JOIN movord " & _
				   "ON (avlavp.lce_orriga = movord.mo_riga) " & _
				   "AND (avlavp.lce_ornum = movord.mo_numord) " & _
				   "AND (avlavp.lce_orserie = movord.mo_serie) " & _
				   "AND (avlavp.lce_oranno = movord.mo_anno) " & _
				   "AND (avlavp.lce_ortipo = movord.mo_tipork) " & _
				   "AND (avlavp.codditt = movord.codditt))  " & _
				   "INNER JOIN motrans  " & _
				   "ON (movord.codditt = motrans.codditt) " & _
				   "AND (movord.mo_tipork = motrans.mo_tiporkor) " & _
				   "AND (movord.mo_anno = motrans.mo_annoor) " & _
				   "AND (movord.mo_serie = motrans.mo_serieor) " & _
				   "AND (movord.mo_numord = motrans.mo_numordor) " & _
				   "AND (movord.mo_riga = motrans.mo_rigaor))  " & _
				   "INNER JOIN artico " & _
				   "ON (motrans.mo_codart = artico.ar_codart) " & _
				   "AND (motrans.codditt = artico.codditt) " & _
				   "WHERE avlavp.codditt = " & _
				   CStrSQL(strDitta) & _
				   " AND avlavp.lce_progr = " & NTSCStr(dtrTtstq.Item("lce_progr")) & _
				   " AND (motrans.instid = " & lIIMotransY & _
				   " OR motrans.instid = " & lIIMotransH & _
				   ") ORDER BY motrans.mo_riga"

			' Rows come back ordered by motrans.mo_riga, in the "MOVORD" table of ds.
			ds = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "MOVORD")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

		End Try

	End Function

End Class
