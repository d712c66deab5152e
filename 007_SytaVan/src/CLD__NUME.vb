' Reads and writes tabnuma rows, each identified by codditt, tb_numtipo, tb_numserie and
' tb_numcodl, by building SQL text and passing it to OpenRecordset or Execute. LeggiTabella picks
' a SELECT by type code and joins description columns for some codes. CheckTable tests a key for
' duplicates, and ScriviTabella sends a DataTable's deleted, added and modified rows back as
' DELETE, INSERT and UPDATE statements. FileElaboraGetTabNuma lists key triples for one tb_numcodl
' value, and FileElaboraSetTabNuma copies one of them to another tb_numcodl value. Every method
' rethrows any exception as an NTSException built by GestError.
Imports System.Data.Common
Imports System.Data
Imports SytaVan.CLN__STD


Public Class CLD__NUME
	Inherits CLD__BASE
	
	' ''' <summary>
	' ''' Legge un record della tabella da datadictionary andando sul database
	' ''' </summary>
	' ''' <param name="strDitta">Ditta da leggere</param>
	' ''' <param name="ds">Dataset destinazione</param>
	' ''' <returns>True or False</returns>
	Public Overridable Function LeggiTabella(ByVal strDitta As String, ByVal strFiltroTipo As String, _
	ByRef ds As DataSet, ByVal strCodpcon As String) As Boolean
		
		Dim strSQL As String = ""
		Dim ErrExc As Exception
		Dim strAppoggio() As String
		
		Try
			' Most branches filter on codditt and on tb_numtipo equal to strFiltroTipo. They
			' differ in the extra aliased columns, the joined description table and the sort
			' order.
			Select Case strFiltroTipo
					'#Uso Case x Agganciare la Select
				Case "CC", "FF", "SS"
					' Only this branch uses strCodpcon. The joined tabmast row is matched on
					' tb_codpcon rather than on codditt.
					strSQL ="SELECT tabnuma.*, tabnuma.tb_numcodl AS xx_mastro, tabmast.tb_desmast AS xx_numcodl FROM tabnuma"
					strSQL = strSQL & " LEFT JOIN tabmast ON tabnuma.tb_numcodl = tabmast.tb_codmast AND tabmast.tb_codpcon = " & CStrSQL(strCodpcon)
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
					
				Case "SA"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numcodl AS xx_mastro, tabmaca.tb_desmaca AS xx_numcodl FROM tabnuma"
					strSQL = strSQL & " LEFT JOIN tabmaca ON tabnuma.tb_numcodl = tabmaca.tb_codmaca AND tabnuma.codditt = tabmaca.codditt"
					strAppoggio = { strSQL, " WHERE tabnuma.codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "CQ"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numserie AS xx_codart, artico.ar_descr AS xx_numcodl FROM tabnuma"
					strSQL = strSQL & " LEFT JOIN artico ON tabnuma.codditt = artico.codditt AND tabnuma.tb_numserie = artico.ar_codart"
					strAppoggio = { strSQL, " WHERE tabnuma.codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "CP"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numserie AS xx_codfam, tabcfam.tb_descfam AS xx_numcodl FROM tabnuma"
					strSQL = strSQL & " LEFT JOIN tabcfam ON tabnuma.codditt = tabcfam.codditt AND tabnuma.tb_numserie = tabcfam.tb_codcfam"
					strAppoggio = { strSQL, " WHERE tabnuma.codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " AND tb_numserie <> ' '"
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "P"
					' For tb_numserie "B7", xx_tipo is "B" and RIGHT('000' + 'B7', 3) gives "0B7".
					' For "A12345", SUBSTRING from position 2 for LEN - 4 = 2 characters gives
					' "12".
					strSQL = "SELECT tabnuma.*, LEFT(tb_numserie,1) AS xx_tipo, RIGHT('000' + tb_numserie, 3) AS xx_num,"
					strSQL = strSQL & " SUBSTRING(tb_numserie, 2, LEN(tb_numserie) - 4) AS xx_numserie2  FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "R", "O", "Q", "A", "L", "B", "M", "C", "Z", "Y", "H", "W", "X", "T", "U", "G", "F", "S", "V", "CL", "NC", "$", "VV", "#", "P1", "P2", "P3", "!", "PD"
					strSQL = "SELECT tabnuma.* FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					' X, V, CL and NC are in the outer list but in neither inner list, so they
					' fall to the ascending Case Else order. The codes in the first list sort
					' tb_numcodl and tb_numserie descending.
					Select Case strFiltroTipo
						Case "$", "A", "B", "C", "F", "G", "H", "L", "M", "O", "Q", "R", "S", "T", "U", "VV", "W", "Y", "Y", "Z", "#"
							strSQL = strSQL & " ORDER BY tb_numtipo, tb_numcodl DESC, tb_numserie DESC"
						Case "P1", "P2", "P3", "!", "PD"
							strSQL = strSQL & " ORDER BY codditt, tb_numtipo, tb_numserie, tb_numcodl"
						Case Else
							strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
					End Select
					
				Case "SM"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numserie AS xx_numserie1 FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "DA", "EA"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numserie AS xx_numserie FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "DI"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numserie AS xx_numserie3 FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				' strFiltroTipo is not put into the SQL here. The four type codes RO, RH, SO and
				' SH are always read together.
				Case "RO"
					strSQL = "SELECT tabnuma.* FROM tabnuma"
					strSQL = strSQL & " WHERE codditt = " & CStrSQL( strDitta) & " AND tb_numtipo IN ('RO', 'RH', 'SO', 'SH')"
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "AA"
					strSQL = "SELECT tabnuma.*, tabnuma.tb_numserie AS xx_codroot FROM tabnuma"
					strAppoggio = { strSQL, " WHERE tabnuma.codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				' CQ2 and CP2 land here rather than in the CQ and CP branches. RimappaNomiUguali
				' turns them into CQ and CP, so the same stored rows are read without the joined
				' description columns.
				Case "PA", "OP", "OL", "OO", "CO", "LO", "BC", "BG", "RT", "CE", "IC", "EL", "MF", "FL", "MT", "CP2", "DT", _
				"OG", "CQ2", "SP", "AP", "TP", "MA", "IM", "F4", "V1", "PK", "C8", "C7", "C9", "C6", "C3", "C4", "C5", "C2", "C1", "GP", "PR", "UC", "ID"
					strSQL = "SELECT tabnuma.* FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" , RimappaNomiUguali(strFiltroTipo) , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case "AD", "AF"
					strSQL = "SELECT tabnuma.* FROM tabnuma"
					strAppoggio = { strSQL, " WHERE codditt = ", CStrSQL( strDitta), " AND tb_numtipo = '" ,  strFiltroTipo , "'"}
					strSQL = String.Concat( strAppoggio )
					strSQL = strSQL & " ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
				Case Else
					Throw New NTSException(oApp.Tr("", 128302564510781250, _
					"ERRORE filtro non riconosciuto: |" & strFiltroTipo & "|"))
			End Select
			
			ds = OpenRecordset(strSQL, , "TABNUMA")
			Return True
			
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, , oApp.InfoError))
		End Try
		
		
	End Function
	
	
		
	''' <summary>
	''' Returns one row per distinct tb_numtipo, tb_numserie and tb_numcodl triple for the listed
	''' type codes, with tb_numcodl equal to strAnnoIni. Codes such as CC, SA, CQ, CP, AA, CL and NC
	''' are not in the list.
	''' </summary>
	Public Overridable Function FileElaboraGetTabNuma(ByVal strDitta As String, ByVal strAnnoIni As String, ByRef ds As DataSet) As Boolean
		
		Dim strSQL As String = ""
		Dim ErrExc As Exception
		
		Try
			' CStr(CInt(strAnnoIni)) turns "007" into 7. A non-numeric value makes CInt throw, and
			' that ends in the Catch.
			strSQL = "SELECT tb_numtipo, tb_numserie, tb_numcodl FROM tabnuma " & _
			"WHERE codditt = " & CStrSQL(strDitta) & _
			" AND tb_numtipo IN ('A', 'B', 'C', 'F', 'G', 'H', 'L', 'M', 'O', 'P' , 'Q', 'R', 'S', 'T', 'U', 'V', 'W', 'X', 'Y', 'Z', 'RH', 'RO', 'SH', 'SO', 'VV', '$', 'EA', 'DA', 'SM', '#', 'P1', 'P2', 'P3', '!', 'PD', 'DI') AND tb_numcodl = " & CStr(CInt(strAnnoIni)) & _
			" GROUP BY tb_numtipo, tb_numserie, tb_numcodl ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
			ds = OpenRecordset(strSQL, , "TABNUMA")
			
			Return True
			
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, strSQL, oApp.InfoError))
		End Try
		
	End Function
	
	''' <summary>
	''' Creates the strAnnoFin row for one type and series by copying the strAnnoIni row. tb_numcodl
	''' becomes strAnnoFin and tb_numprog restarts at 0. An existing target row is left untouched.
	''' </summary>
	Public Overridable Function FileElaboraSetTabNuma(ByVal strDitta As String, ByVal strAnnoIni As String, _
	ByVal strAnnoFin As String, ByVal strtb_numtipo As String, ByVal strtb_numserie As String) As Boolean
		
		Dim strSQL As String = ""
		Dim ds As DataSet
		Dim ErrExc As Exception
		
		Try
			strSQL = " SELECT tb_numtipo FROM tabnuma WHERE tb_numtipo = " & CStrSQL(strtb_numtipo) & " AND " & _
			"tb_numserie = " & CStrSQL(strtb_numserie) & " AND tb_numcodl = " & CStr(CInt(strAnnoFin)) & " AND " & _
			"codditt = " & CStrSQL(strDitta)
			ds = OpenRecordset(strSQL, , "TABNUMA")
			
			' The INSERT runs only when no target row exists, so calling this again for the same
			' key adds nothing. If the strAnnoIni source row is missing, the INSERT ... SELECT
			' inserts zero rows.
			If ds.Tables("TABNUMA").Rows.Count = 0 Then
				' tb_note is not among the copied columns, so the new row does not take the source
				' row's note.
				strSQL = "INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog, " & _
				"tb_numprog2, tb_numdata, tb_numdata2, tb_numflag, tb_numflag2, tb_numval, tb_numval2, tb_alfpro) " & _
				"SELECT " & CStrSQL(strDitta) & ", tb_numtipo, tb_numserie, " & CStr(CInt(strAnnoFin)) & ", 0, tb_numprog2, tb_numdata, tb_numdata2, " & _
				"tb_numflag, tb_numflag2, tb_numval, tb_numval2, tb_alfpro FROM tabnuma " & _
				"WHERE tb_numtipo = " & CStrSQL(strtb_numtipo) & " AND tb_numserie = " & CStrSQL(strtb_numserie) & _
				" AND tb_numcodl = " & CStr(CInt(strAnnoIni)) & " AND codditt = " & CStrSQL(strDitta)
				Execute(strSQL)
			End If
			
			Return True
			
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, strSQL, oApp.InfoError))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns True only when the tabmast row for lMastro exists and its tb_tipomast equals strTipo
	''' exactly. A missing row returns False.
	''' </summary>
	Public Overridable Function EstMastroCFSDitt(ByVal strDitta As String, ByVal strTipo As String, ByVal lMastro As Integer) As Boolean
		
		Dim dsTemp As DataSet
		Dim strSQL As String = ""
		Dim strCodpcon As String
		Dim ErrExc As Exception
		
		Try
			strSQL = "SELECT tb_azcodpcon FROM tabanaz " & _
			"where codditt = " & CStrSQL(strDitta)
			
			dsTemp = OpenRecordset(strSQL, , "TABANAZ")
			' When tabanaz has no row for strDitta, strDitta itself is used as the tb_codpcon
			' value for the tabmast lookup.
			If dsTemp.Tables("TABANAZ").Rows.Count > 0 Then
				strCodpcon = NTSCStr(dsTemp.Tables("TABANAZ").Rows(0).Item("tb_azcodpcon"))
			Else
				strCodpcon = strDitta
			End If
			
			strSQL = "SELECT tb_tipomast FROM tabmast WHERE tb_codpcon = " & _
			CStrSQL(strCodpcon) & " and tb_codmast = " & CStr(lMastro)
			dsTemp = OpenRecordset(strSQL, , "TABMAST")
			If dsTemp.Tables("TABMAST").Rows.Count > 0 Then
				' Only the first returned row is compared.
				If strTipo = NTSCStr(dsTemp.Tables("TABMAST").Rows(0).Item("tb_tipomast")) Then
					Return True
				Else
					Return False
				End If
			Else
				Return False
			End If
			
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, strSQL, oApp.InfoError))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns True even when no tabmast row matches. Callers must check the row count of the
	''' TABMAST table in ds.
	''' </summary>
	Public Overridable Function GetMastro(ByVal strCodpcon As String, ByVal nCodmast As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		Dim ErrExc As Exception
		
		Try
			strSQL = "SELECT tb_desmast FROM tabmast WHERE tb_codpcon = " & CStrSQL(strCodpcon) & " AND tb_codmast = " & CStr(nCodmast)
			ds = OpenRecordset(strSQL, , "TABMAST")
			Return True
			
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Returns False when saving the given key would create a duplicate. dvrs decides how many
	''' existing rows are tolerated.
	''' </summary>
	Public Overridable Function CheckTable(ByVal strDitta As String, ByVal strTipo As String, ByVal strSerie As String, _
	ByVal nAnno As Integer, ByVal dvrs As DataRowState) As Boolean
		Dim ds As DataSet
		Dim strSQL As String = ""
		Dim bRes As Boolean = True
		Dim ErrExc As Exception
		
		Try
			' The type is remapped first, so checking CQ2 looks for existing CQ rows. This matches
			' the key LeggiTabella reads for those codes.
			strSQL = "SELECT tb_numtipo FROM tabnuma WHERE codditt = " & _
			CStrSQL(strDitta) & " AND tb_numtipo = " & CStrSQL(RimappaNomiUguali(strTipo)) & " AND " & _
			"tb_numserie = " & CStrSQL(strSerie) & " AND tb_numcodl = " & nAnno & _
			" ORDER BY tb_numtipo, tb_numserie, tb_numcodl"
			
			ds = OpenRecordset(strSQL, , "TABNUMA")
			
			' A new row must not match any stored row. An edited row may match one stored row,
			' presumably its own, so it fails only at two or more. For example, one matching row
			' gives False for Added and True otherwise.
			If dvrs = DataRowState.Added Then
				If ds.Tables("TABNUMA").Rows.Count <> 0 Then bRes = False
			Else
				If ds.Tables("TABNUMA").Rows.Count > 1 Then bRes = False
			End If
			
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, strSQL, oApp.InfoError))
		End Try
		
		Return bRes
	End Function
	
	''' <summary>
	''' Maps CQ2 to CQ and CP2 to CP. Any other value, including Nothing, comes back unchanged.
	''' </summary>
	Public Overridable Function RimappaNomiUguali(ByVal strNome As String) As String
		Dim strSQL As String = ""
		Dim ErrExc As Exception
		Dim strStringaRit As String = ""
		
		Try
			Select Case strNome	
				Case "CQ2" 
					strStringaRit = "CQ"
				Case "CP2" 
					strStringaRit = "CP"
				Case Else
					strStringaRit = strNome
			End Select
			Return strStringaRit
		Catch ErrExc
			Throw New NTSException(GestError(ErrExc, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Deleted, added and modified rows are processed in that order, one statement per row. Each
	''' row is accepted as soon as its statement succeeds, so after a failure the earlier rows no
	''' longer count as pending and will not be sent again.
	''' </summary>
	Public Overridable Function ScriviTabella(ByVal strDitta As String, ByRef dttTable As DataTable) As Boolean
		
		Dim rowDelTable() As DataRow
		Dim strSQL As String = ""
		Dim strValue As String = ""
		Dim ErrExc As Exception
		Dim i As Integer
		
		Try
			
			'Provvedo alle Delete
			rowDelTable = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)
			' Deleted rows only expose their Original version, so the key values for the WHERE are
			' read with DataRowVersion.Original.
			For i = 0 To rowDelTable.Length - 1
				strSQL = "DELETE FROM tabnuma WHERE "
				strSQL = strSQL & " codditt = " & CStrSQL( strDitta) & _
				" AND  tb_numtipo = " & CStrSQL(rowDelTable(i).Item("tb_numtipo", DataRowVersion.Original).ToString) & _
				" AND  tb_numserie = " & CStrSQL(rowDelTable(i).Item("tb_numserie", DataRowVersion.Original).ToString) & _
				" AND  tb_numcodl = " & rowDelTable(i).Item("tb_numcodl", DataRowVersion.Original).ToString
				Execute(strSQL)
				
				' After AcceptChanges a deleted row is removed from dttTable, and an added or
				' modified row becomes Unchanged.
				rowDelTable(i).AcceptChanges()
			Next i
			
			'Provvedo alle Insert
			rowDelTable = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)
			' Only the column list is built once. Each row's VALUES part is appended to it at the
			' Execute call.
			strSQL = "INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog, tb_numprog2, tb_numdata, tb_numdata2, tb_numflag, tb_numflag2, " & _
			" tb_numval, tb_numval2, tb_alfpro, tb_note)"
			For i = 0 To rowDelTable.Length - 1
				' Dates pass through NTSCDate and CDataSQL, and the tb_numval pair passes through
				' CDblSQL. tb_numcodl, tb_numprog and tb_numprog2 are written as their raw
				' ToString text.
				strValue = "(" & CStrSQL(strDitta) & ", " & CStrSQL(rowDelTable(i).Item("tb_numtipo").ToString) & ", " & CStrSQL(rowDelTable(i).Item("tb_numserie").ToString) & ", " & _
				rowDelTable(i).Item("tb_numcodl").ToString & ", " & rowDelTable(i).Item("tb_numprog").ToString & ", " & rowDelTable(i).Item("tb_numprog2").ToString & ", " & _
				CDataSQL(NTSCDate(rowDelTable(i).Item("tb_numdata").ToString)) & ", " & CDataSQL(NTSCDate(rowDelTable(i).Item("tb_numdata2").ToString)) & _
				", " & CStrSQL(rowDelTable(i).Item("tb_numflag").ToString) & ", " & CStrSQL(rowDelTable(i).Item("tb_numflag2").ToString) & _
				", " & CDblSQL(rowDelTable(i).Item("tb_numval").ToString) & ", " & CDblSQL(rowDelTable(i).Item("tb_numval2").ToString) & _
				", " & CStrSQL(rowDelTable(i).Item("tb_alfpro").ToString) & ", " & CStrSQL(rowDelTable(i).Item("tb_note")) & ")"
				Execute(strSQL & " VALUES " & strValue)
				rowDelTable(i).AcceptChanges()
			Next i
			
			'Provvedo agli Update
			rowDelTable = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
			For i = 0 To rowDelTable.Length - 1
				' Every column, including the key columns, is rewritten from the current values,
				' so a row whose key was edited is saved under its new key.
				strSQL = "UPDATE tabnuma SET " & _
				" codditt = " & CStrSQL(strDitta) & ", " & _
				" tb_numtipo = " & CStrSQL(rowDelTable(i).Item("tb_numtipo").ToString) & ", " & _
				" tb_numserie = " & CStrSQL(rowDelTable(i).Item("tb_numserie").ToString) & ", " & _
				" tb_numcodl = " & rowDelTable(i).Item("tb_numcodl").ToString & ", " & _
				" tb_numprog = " & rowDelTable(i).Item("tb_numprog").ToString & ", " & _
				" tb_numprog2 = " & rowDelTable(i).Item("tb_numprog2").ToString & ", " & _
				" tb_numdata = " & CDataSQL(NTSCDate(rowDelTable(i).Item("tb_numdata").ToString)) & ", " & _
				" tb_numdata2 = " & CDataSQL(NTSCDate(rowDelTable(i).Item("tb_numdata2").ToString)) & ", " & _
				" tb_numflag = " & CStrSQL(rowDelTable(i).Item("tb_numflag").ToString) & ", " & _
				" tb_numflag2 = " & CStrSQL(rowDelTable(i).Item("tb_numflag2").ToString) & ", " & _
				" tb_numval = " & CDblSQL(rowDelTable(i).Item("tb_numval").ToString) & ", " & _
				" tb_numval2 = " & CDblSQL(rowDelTable(i).Item("tb_numval2").ToString) & ", " & _
				" tb_alfpro = " & CStrSQL(rowDelTable(i).Item("tb_alfpro").ToString) & ", " & _
				" tb_note = " & CStrSQL(rowDelTable(i).Item("tb_note"))
				
				'Aggiungo la Where
				strSQL = strSQL & " WHERE " & _
				" codditt = " & CStrSQL(strDitta) & _
				" AND  tb_numtipo = " & CStrSQL(rowDelTable(i).Item("tb_numtipo", DataRowVersion.Original).ToString) & _
				" AND  tb_numserie = " & CStrSQL(rowDelTable(i).Item("tb_numserie", DataRowVersion.Original).ToString) & _
				" AND  tb_numcodl = " & rowDelTable(i).Item("tb_numcodl", DataRowVersion.Original).ToString
				Execute(strSQL)
				
				rowDelTable(i).AcceptChanges()
			Next i
			
			Return True
			
		Catch ErrExc
			Try
				' This tries to undo the in-memory changes of the row at index i, which is the row
				' whose statement failed when the error came from a loop. Any error from this
				' attempt is swallowed, so the original exception is the one rethrown.
				rowDelTable(i).RejectChanges()
			Catch
			End Try
			Throw New NTSException(GestError(ErrExc, Me, , oApp.InfoError))
		End Try
	End Function
	
End Class
