' Data-access helpers for periodic VAT settlement that build SQL text from their arguments, run it
' through Execute or OpenRecordset, and hand back the affected result. Every method wraps any
' failure in an NTSException built by GestError, passing the SQL text that was being run.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Partial Public Class CLDCGLIQI
	Inherits CLD__BASE
	
	'Aggiornamento datatable istanze liquidazione periodica con le istanze IVA.
	Public Overridable Function UpdateTTPROVENTQ2(ByVal dtrTmp As DataRow) As Integer
		Dim strSQL As String = ""
		
		Try
			
			' The row is located by the four key columns codditt, instid, tt_nregcor and
			' tt_codiva; only the five amount and coefficient columns are rewritten.
			strSQL = "UPDATE TTPROVENT SET " & _
				"tt_imponper = " & CDblSQL(NTSCDec(dtrTmp.Item("tt_imponper"))) & ", " & _
				"tt_imposper = " & CDblSQL(NTSCDec(dtrTmp.Item("tt_imposper"))) & ", " & _
				"tt_imponpro = " & CDblSQL(NTSCDec(dtrTmp.Item("tt_imponpro"))) & ", " & _
				"tt_impospro = " & CDblSQL(NTSCDec(dtrTmp.Item("tt_impospro"))) & ", " & _
				"tt_coeff = " & CDblSQL(NTSCDec(dtrTmp.Item("tt_coeff"))) & " " & _
				"WHERE codditt = " & CStrSQL(dtrTmp.Item("codditt")) & " " & _
				"AND instid = " & NTSCInt(dtrTmp.Item("instid")) & " " & _
				"AND tt_nregcor = " & NTSCInt(dtrTmp.Item("tt_nregcor")) & " " & _
				"AND tt_codiva = " & NTSCInt(dtrTmp.Item("tt_codiva"))
			
			' The function returns whatever Execute returns for this statement.
			Return Execute(strSQL)
			
		Catch ex As Exception
			
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
			
		End Try
		
	End Function
	
	
	'Selezione registro della tabella Tablipe dove tb_lpmentri <> "A"
	Public Overridable Function SelectTablipe(ByVal nAnno As Integer, ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' Grouping on both selected columns yields one row per distinct tb_lpmentri value,
			' restricted to activity code 0.
			strSQL = "SELECT tb_lpmentri, tb_lipecodatti " & _
				" FROM tablipe " & _
				" WHERE codditt = " & CStrSQL(strDitta) & _
				" AND tb_lipeanno = " & nAnno & _
				" AND tb_lipecodatti = 0 " & _
				" AND tb_lpmentri <> 'A' GROUP BY tb_lpmentri, tb_lipecodatti"
			
			dttOut = OpenRecordset(strSQL)
			
			' Failures throw instead of returning False, so a caller only ever sees True.
			Return True
			
		Catch ex As Exception
			
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	'Selezione registro della tabella Tabatti
	Public Overridable Function SelectTabatti(ByVal nAnno As Integer, ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' Only activities flagged 'T' for the year are read, sorted by register number.
			strSQL = "SELECT tb_regautotr " & _
				"FROM tabatti " & _
				"WHERE codditt = " & CStrSQL(strDitta) & _
				" AND tb_atmentri = 'T'" & _
				" AND tb_anno = " & nAnno & _
				" ORDER BY tb_regautotr ASC"
			
			dttOut = OpenRecordset(strSQL)
			
			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function EscludiRegIvaVendite() As String
		Dim strSQL As String = ""
		Dim i As Integer = 0
		Dim strIgnoraRegAcqui As String = ""
		Dim strIgnoraRegVendite As String = ""
		Dim strAccodati As String = ""
		
		Try
			
			' Both options hold register numbers separated by semicolons.
			strIgnoraRegVendite = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegVendNum", " ", " ", " ")
			strIgnoraRegAcqui = GetSettingBus("BSCGLIQI", "OPZIONI", ".", "IgnoraRegAcqNum", " ", " ", " ")
			
			'Se non sono settate le opzioni Ignora registri vendite e Ignora registri acquisti esce
			If strIgnoraRegVendite.Trim = "" And strIgnoraRegAcqui.Trim = "" Then
				' With neither option set there is no extra condition to add.
				Return ""
			End If
			
			'Scansione delle stringhe delle opzioni ignora reg. vend e ignora reg. acq.
			Dim strIgnoraRegVen As String() = strIgnoraRegVendite.Split(";")
			For i = 0 To strIgnoraRegVen.Length - 1
				If strIgnoraRegVen(i).Trim <> "" Then
					' For setting "3;;5" the empty piece is skipped and two clauses are appended;
					' the CASE compares sales rows with 3 and 5, and rows of any other register
					' type with -1.
					strAccodati = strAccodati & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'V' THEN " & NTSCInt(strIgnoraRegVen(i).Trim) & " ELSE -1 END) "
				End If
			Next
			Dim strIgnoraRegAcq As String() = strIgnoraRegAcqui.Split(";")
			For i = 0 To strIgnoraRegAcq.Length - 1
				If strIgnoraRegAcq(i).Trim <> "" Then
					' Same scheme for purchase registers: only rows with mi_tregiva 'A' are
					' compared with the configured number.
					strAccodati = strAccodati & " AND mi_nregiva <> (CASE WHEN mi_tregiva = 'A' THEN " & NTSCInt(strIgnoraRegAcq(i).Trim) & " ELSE -1 END) "
				End If
			Next
			' The text starts with " AND", so it is meant to follow an existing WHERE condition.
			Return strAccodati
		Catch ex As Exception
			' No query runs here, so an empty string goes to GestError in place of SQL.
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
		
	End Function
	
	
	Public Overridable Function GetAttivitMensTrim(ByVal strDitta As String, ByVal nAnno As Integer) As Boolean
		Dim dttOut As New DataTable
		Dim strSQL As String = ""
		
		Try
			strSQL = "SELECT tb_atmentri " & _
				" FROM tabatti " & _
				" WHERE codditt = " & CStrSQL(strDitta) & _
				" AND tb_anno = " & nAnno & _
				" GROUP BY tb_atmentri"
			
			dttOut = OpenRecordset(strSQL)
			
			'Se la tabatti contiene sia "M" - "T" ritorna true
			If dttOut.Rows.Count > 1 Then
				Return True
			End If
			
			Return False
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
			
		Finally
			' The Finally block runs on every exit, including after Return, and empties the local
			' table.
			dttOut.Clear()
		End Try
		
	End Function
	
End Class
