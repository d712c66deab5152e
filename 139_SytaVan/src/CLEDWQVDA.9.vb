' Manages a data-warehouse view's dimension codes and its grid of TABDIME rows, and exchanges
' parameters with the data-layer object oCldQvda through a three-column cod/val/ref DataTable. The
' usual sequence is CreadttPar, then PopoladttPar, then the data-layer work, then RiassegnadttPar,
' which reads back strSQLV or strSQLH and can log the SQL and any error. CaricaGriDati copies the
' grid rows from dsTabDimeShared into dsDatiShared, renames their columns for the grid and
' attaches column-change handlers. Those handlers share the bDatiHasChanges flag and the
' strPrevCelValue string to track real edits. Exceptions go through GestError and are either
' rethrown or raised as a remote event, depending on GestErrorCallThrow.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLDDWQVDA

Partial Public Class CLEDWQVDA
	Inherits CLE__BASE
	
	' Inizio Gestione Query:
	' Fine Gestione Query.
	
	Public Overridable Function LayouteProprietaDeleteAll(ByVal strAlias As String, ByVal bAll As Boolean) As Boolean
		Try
			With Me
				' When bAll is True, all six properties stored under "DimFact" for the alias are
				' deleted; when it is False, only InvertFilterSelection and Filter go, and Axis,
				' Pos, Descending and Visible are kept.
				If bAll Then
					.GetLayouteProprietaDelete("DimFact", strAlias, "Axis")
					.GetLayouteProprietaDelete("DimFact", strAlias, "Pos")
					.GetLayouteProprietaDelete("DimFact", strAlias, "Descending")
					.GetLayouteProprietaDelete("DimFact", strAlias, "Visible")
				End If
				.GetLayouteProprietaDelete("DimFact", strAlias, "InvertFilterSelection")
				.GetLayouteProprietaDelete("DimFact", strAlias, "Filter")
				LayouteProprietaDeleteAll = True
			End With
		Catch ex As Exception
			' When GestErrorCallThrow is set, the error is rethrown wrapped in NTSException;
			' otherwise it is sent as a remote event and the function returns its default False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function GetDataTypeNameInDataSet(ByVal strAlis As String, ByRef strType As String) As Boolean
		Try
			' strType is written only when DWAREHE has the column, so on False the caller's value
			' is unchanged; a Decimal column, for example, yields "Decimal".
			If dsDwarehe.Tables("DWAREHE").Columns.Contains(strAlis) Then
				strType = dsDwarehe.Tables("DWAREHE").Columns(strAlis).DataType.Name
				GetDataTypeNameInDataSet = True
			Else
				GetDataTypeNameInDataSet = False
			End If
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function IsTabdimeCustom(ByVal strCoddimd As String) As Boolean
		Try
			With Me
				' Custom codes run from 20001 through 100000 inclusive: "20001" gives True, while
				' "20000" and "100001" give False.
				If NTSCInt(strCoddimd) < 20001 Or NTSCInt(strCoddimd) > 100000 Then
					IsTabdimeCustom = False
				Else
					IsTabdimeCustom = True
				End If
			End With
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function IsTabdimeAnaext(ByVal strCoddimd As String) As Boolean
		Try
			With Me
				' True only with bGestAnaextC set and a code from 51 through 96; And does not
				' short-circuit, so both conversions run even when the flag is off.
				If .bGestAnaextC And NTSCInt(strCoddimd) >= 51 And NTSCInt(strCoddimd) <= 96 Then
					IsTabdimeAnaext = True
				Else
					IsTabdimeAnaext = False
				End If
			End With
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function IsTabdimeArtext(ByVal strCoddimd As String) As Boolean
		Try
			With Me
				' Seven ranges of 46 codes each qualify, but only while bGestAnaextA is set: 150
				' with the flag on gives True, and 173 always gives False.
				Select Case NTSCInt(strCoddimd)
					Case 127 To 172, 2123 To 2168, 6123 To 6168, 8127 To 8172, 9127 To 9172, 11123 To 11168, 12123 To 12168
						If .bGestAnaextA Then
							IsTabdimeArtext = True
						Else
							IsTabdimeArtext = False
						End If
					Case Else
						IsTabdimeArtext = False
						
				End Select
			End With
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function CreaTabdime() As Boolean
		Try
			' The result comes entirely from the data-layer object.
			CreaTabdime = oCldQvda.CreaTabdime()
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	' funzione di creazione dtt per passaggio dei parametri:
	Public Overridable Function CreadttPar() As Boolean
		Try
			' Replaces any earlier parameter table, so no rows from a previous call survive.
			dttPar = Nothing
			dttPar = New DataTable
			
			' Each parameter is one row: cod holds its name, val its value as text, and ref an
			' extra marker such as the "R" passed with the SQL strings.
			dttPar.Columns.Add("cod",GetType(String))
			dttPar.Columns.Add("val",GetType(String))
			dttPar.Columns.Add("ref",GetType(String))
			dttPar.AcceptChanges
			
			CreadttPar = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function PopoladttPar() As Boolean
		Try
			With Me
				
				' Booleans travel as the text "-1" or "0" so that every value fits the string val
				' column; the same codes are compared when the table is read back.
				oCldQvda.CreaRigadttPar(dttPar, "nTipoScenario", NTSCStr(nTipoScenario))
				oCldQvda.CreaRigadttPar(dttPar, "bCellDblClick", NTSCStr(IIf(bCellDblClick, "-1", "0")))
				oCldQvda.CreaRigadttPar(dttPar, "bGestAnaextC", NTSCStr(IIf(bGestAnaextC, "-1", "0")))
				oCldQvda.CreaRigadttPar(dttPar, "bGestAnaextA", NTSCStr(IIf(bGestAnaextA, "-1", "0")))
				' Reads back the bCellDblClick row written above, so the strAlimSolofsel value
				' sent depends on that flag.
				If oCldQvda.LeggidttPar(dttPar, "bCellDblClick") = "0" Then
					' Passo le query di alimentazione solo in caso sia richiesta una griglia in fase di Selezione.
					oCldQvda.CreaRigadttPar(dttPar, "strAlimSolofsel", strAlimSolofsel)
				Else
					' Nel caso di Variazione passo una stringa Nulla.
					oCldQvda.CreaRigadttPar(dttPar, "strAlimSolofsel", "N")
				End If
				
				oCldQvda.CreaRigadttPar(dttPar, "strSQLH", strSQLH, "R")
				oCldQvda.CreaRigadttPar(dttPar, "strDitta", strDittaCorrente)
				oCldQvda.CreaRigadttPar(dttPar, "lCoddwim", NTSCStr(lCoddwim))
				
				oCldQvda.CreaRigadttPar(dttPar, "strAlimSelwherem", strAlimSelwherem)
				oCldQvda.CreaRigadttPar(dttPar, "strAlimMultid", strAlimMultid)
				
				
				oCldQvda.CreaRigadttPar(dttPar, "bGestJoinMov",NTSCStr(IIf(bGestJoinMov, "-1", "0")))
				oCldQvda.CreaRigadttPar(dttPar, "bLikeNonOttimistico",NTSCStr(IIf(bLikeNonOttimistico, "-1", "0")))
				oCldQvda.CreaRigadttPar(dttPar, "strSQLV", strSQLH, "R")
				' Faccio così solo per evitare che venga sovrascritta.
				If (bStoricoCaricato And Not bRiporta) Then
					oCldQvda.CreaRigadttPar(dttPar, "bTop0", "-1")
				Else
					oCldQvda.CreaRigadttPar(dttPar, "bTop0", "0")
				End If
				oCldQvda.CreaRigadttPar(dttPar, "bEscludiValZero",NTSCStr(IIf(bEscludiValZero, "-1", "0")))
				oCldQvda.CreaRigadttPar(dttPar, "bGestJoinMov2", NTSCStr(IIf(bGestJoinMov2, "-1", "0")))
				' The scenario's FROM text is taken from GetFromTabscen for the current
				' nTipoScenario.
				oCldQvda.CreaRigadttPar(dttPar, "strSQLFromScenario", NTSCStr(.GetFromTabscen(nTipoScenario)))
			End With
			' Committed only after all rows are added, so the table reaches the data layer with no
			' pending changes.
			dttPar.AcceptChanges
			
			PopoladttPar = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function RiassegnadttPar() As Boolean
		Dim strSQL As String = ""
		Dim strErr As String = ""
		Try
			With Me
				
				
				' The bCellDblClick row decides which SQL is read back: "-1" refreshes strSQLV,
				' and anything else refreshes strSQLH; strSQL keeps the chosen one for logging.
				If oCldQvda.LeggidttPar(dttPar, "bCellDblClick") = "-1" Then
					' Se è stata richiesta una griglia in fase di Variazione.
					
					strSQLV = oCldQvda.LeggidttPar(dttPar, "strSQLV")
					strSQL = strSQLV
				Else
					' Se è stata richiesta una griglia in fase di Selezione.
					strSQLH = oCldQvda.LeggidttPar(dttPar, "strSQLH")
					strSQL = strSQLH
				End If
				' Logging runs only when strActLog is "-1"; the SQL and the strErr row are written
				' as separate entries, each only when non-empty.
				If strActLog = "-1" Then
					If strSQL <> "" Then
						oCldQvda.ScriviActLog(strDittaCorrente, strActLogProg, strActLogNomOggLog, strActLogNomOggLog, strSQL, "M", "E", strActLogDesLog, False)
						
					End If
					strErr = oCldQvda.LeggidttPar(dttPar, "strErr")
					
					If strErr <> "" Then
						oCldQvda.ScriviActLog(strDittaCorrente, strActLogProg, strActLogNomOggLog, strActLogNomOggLog, strErr, "M", "E", strActLogDesLog, False)
						
					End If
					
				End If
				
				RiassegnadttPar = True
				
			End With
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function CreadttParCrus(ByRef dttParCrus As DataTable) As Boolean
		Try
			' Same cod/val/ref layout as CreadttPar, but built on a caller-owned table passed
			' ByRef, so dttPar is untouched.
			dttParCrus = Nothing
			dttParCrus = New DataTable
			
			dttParCrus.Columns.Add("cod",GetType(String))
			dttParCrus.Columns.Add("val",GetType(String))
			dttParCrus.Columns.Add("ref",GetType(String))
			dttParCrus.AcceptChanges
			
			CreadttParCrus = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function PopoladttParCrus(ByRef dttParCrus As DataTable, ByRef dtrCrus As DataRow) As Boolean
		Try
			With Me
				' The row must have codditt and dd_coddwim columns; it supplies the company and
				' the lCoddwim value.
				oCldQvda.CreaRigadttPar(dttParCrus, "strDitta", NTSCStr(dtrCrus("codditt")))
				oCldQvda.CreaRigadttPar(dttParCrus, "lCoddwim", NTSCStr(dtrCrus("dd_coddwim")))
			End With
			dttParCrus.AcceptChanges
			
			PopoladttParCrus = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function CaricaGriDati(ByRef dsDati As DataSet) As Boolean
		Dim drows() As DataRow
		Dim i As Integer = 0
		Try
			' Clone copies only the schema of dsTabDimeShared, so dsDati holds just the rows
			' imported below.
			dsDati = dsTabDimeShared.Clone
			
			' Carico i record ammessi a griglia:
			drows = dsTabDimeShared.Tables("TABDIME").Select("tb_gruppo = 5 AND xx_visdet = 'S'", "tb_coddimd")
			For i = 0 To drows.Length - 1
				dsDati.Tables("TABDIME").ImportRow(drows(i))
			Next
			RinominaColonneDati(dsDati)
			
			' dsDatiShared and the caller's dsDati point to the same DataSet, so grid edits fire
			' the handlers attached next.
			dsDatiShared = dsDati
			' Each call attaches the handlers to the newly cloned table; a table loaded earlier
			' keeps its own.
			AddHandler dsDatiShared.Tables("TABDIME").ColumnChanging, AddressOf DatiBeforeColUpdate
			AddHandler dsDatiShared.Tables("TABDIME").ColumnChanged, AddressOf DatiAfterColUpdate
			
			' A fresh load starts with no recorded changes.
			bDatiHasChanges = False
			
			CaricaGriDati = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function DatiRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
		Dim ex As System.Exception
		Try
			
			' nRow indexes the array of rows matching strFilter; RejectChanges restores that row's
			' last accepted values, and any exception, such as nRow out of range, is ignored, so
			' the function returns False.
			dsDatiShared.Tables("TABDIME").Select(strFilter)(nRow).RejectChanges
			bDatiHasChanges = False
			
			DatiRipristina = True
		Catch ex
			'non fa niente...
		End Try
	End Function
	
	Public Overridable Function DatiTestPreSalva() As Boolean
		Dim i As Integer
		Dim drows() As DataRow
		Dim ex As System.Exception
		' The selection of Added rows and the current version of Modified rows runs before the
		' Try, so an exception here reaches the caller directly.
		drows = dsDatiShared.Tables("TABDIME").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
		i = 0
		Try
			For i = 0 To drows.Length - 1
			Next
			
			DatiTestPreSalva = True
		Catch ex
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
				DatiTestPreSalva = False
			End If
		End Try
	End Function
	
	Public Overridable Function DatiSalva(ByVal bDelete As Boolean) As Boolean
		Try
			' Deletes skip the pre-save test; other saves stop with False when DatiTestPreSalva
			' fails.
			If Not bDelete Then
				If Not DatiTestPreSalva Then
					Return False
				End If
			End If
			
			DatiSalva = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function RinominaColonneDati(ByRef dsDati As DataSet, Optional ByVal bSalva As Boolean = False) As Boolean
		Dim dtb, dtbd As DataTable
		Try
			' bSalva picks the direction: False maps database names to grid names after loading,
			' and True maps them back before saving, reversing both steps.
			dtb = dsDati.Tables("TABDIME")
			If Not bSalva Then
				' Rinomino i campi da BD alla griglia:
				' Da rinominare solo quelli da visualizzare in griglia, ma sarebbe meglio eseguirlo su tutto.
				dtb.Columns("xx_selez").ColumnName = "xx_datselez"
				dtb.Columns("xx_nascondi").ColumnName = "xx_datnascondi"
				' AcceptChanges on the table also marks every row Unchanged, clearing any Added or
				' Modified state the rows carried in.
				dtb.AcceptChanges()
				
				' dtbd is the same table as dtb; CambiaPrefissoCampiDatatable swaps the tb_ prefix
				' for dat_, and the False result stops the rename.
				dtbd = dsDati.Tables("TABDIME")
				If Not CambiaPrefissoCampiDatatable(dtbd, "TABDIME", "TABDIME", "tb_", "dat_") Then
					Return False
				End If
				dtb.AcceptChanges()
				
			Else
				' Rinomino i campi dalla griglia al BD:
				' Da rinominare solo quelli da visualizzare in griglia, ma sarebbe meglio eseguirlo su tutto.
				dtb.Columns("xx_datselez").ColumnName = "xx_selez"
				dtb.Columns("xx_datnascondi").ColumnName = "xx_nascondi"
				dtb.AcceptChanges()
				
				dtbd = dsDati.Tables("TABDIME")
				If Not CambiaPrefissoCampiDatatable(dtbd, "TABDIME", "TABDIME", "dat_", "tb_") Then
					Return False
				End If
				dtb.AcceptChanges()
			End If
			dtb = Nothing
			
			RinominaColonneDati = True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public ReadOnly Property DatiRecordIsChanged() As Boolean
		Get
			' Set by DatiAfterColUpdate and cleared by loading or restoring.
			Return bDatiHasChanges
		End Get
	End Property
	
	Public Overridable Sub DatiBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim strErr As String = ""
		
		' Provo a valorizzare la variabile che tiene conto della cella corrente modificata.
		Dim strNomeMetodo As String
		Dim Metodo As System.Reflection.MethodInfo
		
		Try
			
			' Setting the same text is not treated as a change: the upper-case column name plus
			' ";" is queued in strPrevCelValue so that DatiAfterColUpdate skips the matching
			' ColumnChanged event.
			If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
				' Valori uguali, esco senza fare nulla ma devo tener conto che esco
				strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If
			
			' Controlli al Salvataggio
			If Not CheckCellaShort(e, strErr) Then Throw New NTSException(strErr)
			
			
			' Eventuali controlli specifici, anche con versione "Long"
			strNomeMetodo = "DatiBeforeColUpdate_" & e.Column.ColumnName.ToLower
			Metodo = Me.GetType.GetMethod(strNomeMetodo)
			If Not (Metodo Is Nothing) Then
				Metodo.Invoke(Me, New Object() {sender, e})
			End If
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Sub
	
	Public Overridable Sub DatiAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim strNomeMetodo As String
		Dim Metodo As System.Reflection.MethodInfo
		Try
			' A queued column consumes one entry and ends the handler: for xx_datselez,
			' "XX_DATSELEZ;" is cut out, which is 11 characters plus the separator.
			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			
			' A real change sets the flag and notifies listeners with "GRIAGG" and the table and
			' column names joined by "§".
			bDatiHasChanges = True
			
			ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
			e.Row.EndEdit()
			e.Row.EndEdit()
			
			' Eventuali controlli specifici:
			strNomeMetodo = "DatiAfterColUpdate_" & e.Column.ColumnName.ToLower
			Metodo = Me.GetType.GetMethod(strNomeMetodo)
			If Not (Metodo Is Nothing) Then
				Metodo.Invoke(Me, New Object() {sender, e})
			End If
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Sub
	
End Class
