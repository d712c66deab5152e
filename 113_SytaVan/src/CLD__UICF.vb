' Reads and writes rows of the uiconf table, addressed by child, form, control name, grid column
' and combo item, and also the related regprop, regdir and menupop rows. Readers concatenate SQL
' text and return what OpenRecordset yields; writers run each statement through Execute against
' the DBAZI database, and only ImportaImpostazioni uses its own connection and transaction.
' SaveData consumes the DataSet that GetData produces, since both use the table name UICONF.
' GetPersGregUiconf reads the row sets that DeletePersGregUiConf removes, and SavePresGregUiconf
' inserts such sets back. Every function turns a failure into an NTSException built by
' CLN__STD.GestError, passing the query text being built when there is one.
#Region "Imports"

Imports System.Data.Common
Imports System.Reflection


#End Region

''' <summary>
''' OpenRecordset, Execute, GetQueryInsertField, GetQueryInsertValue, GetQueryUpdate, ApriDB and the
''' transaction calls are used on Me without being defined here, so they come from CLD__BASE; every
''' public function is Overridable and returns True on success, signalling failure only by throwing.
''' </summary>
Public Class CLD__UICF
	Inherits CLD__BASE

#Region " Costruttori e Distruttori"

	'NOTA: non cambiarel'ordine delle dichiarazioni

#End Region


	''' /// <summary>
	''' /// Funzione di lettura parametrica
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetChilds(ByVal nTipo As Integer, ByRef dttOut As DataTable) As Boolean

		Try

			' Passing "*" selects the real five key columns and, because "*" is excluded from the
			' child filter in the overload, returns all children without a ui_child condition.
			Return GetChilds(nTipo, dttOut, "*")

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Funzione di lettura parametrica
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetChilds(ByVal nTipo As Integer, ByRef dttOut As DataTable, ByVal strChild As String) As Boolean

		' strQuery is declared outside the Try so the Catch can hand the text built so far to
		' GestError.
		Dim strQuery As String = ""

		Try

			Dim oRet As Object = Nothing

			'create argument list
			Dim myArgs() As Object = New Object() {nTipo, dttOut, strChild}
			' The argument order matters: a custom implementation receives this list, and the
			' caller's output table is read back from index 1, the position of dttOut.
			Dim myAList As ArrayList = New ArrayList(myArgs)

			' When CheckInvokeCustomFunction reports that a custom class handled the call, its
			' result replaces the standard query: dttOut comes from the list and oRet is converted
			' to the Boolean returned.
			If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod(), myAList, oRet) Then

				dttOut = CType(myAList(1), DataTable)
				Return CBool(oRet)

			End If

			' An empty strChild yields one row per child with the other four key columns returned
			' as empty literals, so both branches produce the same column set; any other value
			' selects the real columns.
			If strChild = "" Then
				strQuery = "SELECT ui_child, '' as ui_form, '' as ui_ctrlname, '' as ui_gridcol, '' as ui_comboitem "
			Else
				strQuery = "SELECT ui_child, ui_form, ui_ctrlname, ui_gridcol, ui_comboitem "
			End If

			strQuery = strQuery & " FROM uiconf "

			' nTipo 0 adds no filter; 1, 3, 4 and 5 restrict ui_nomprop to a fixed set and 2
			' restricts ui_codling. The text after each WHERE ends without a trailing space, which
			' is why the child condition below begins with one.
			If nTipo <> 0 Then

				Select Case nTipo

					Case 1 'Proprietà form
						strQuery = strQuery & "WHERE ui_nomprop IN ('EXT', 'ZTOP', 'ZLEFT', 'ZHEIGHT', 'ZWIDTH', 'ZDOCK', 'ZANCHOR', " & _
															 "'ZZMULTILINE', 'ZZAUTOSIZE', 'ZBORDER', 'ZVISLABEL', 'ZPARAMS', 'ZZPARENT') "

					Case 2 'Define
						strQuery = strQuery & "WHERE ui_codling <> 0"

					Case 3 'Validita
						strQuery = strQuery & "WHERE ui_nomprop IN ('BOLD', 'TEXT', 'ERRORTEXT', 'OUTNOTEQUAL')"

					Case 4 'Attivabilita
						strQuery = strQuery & "WHERE ui_nomprop IN ('ENABLE', 'VISIBLE')"

					Case 5 'Inizializzazione
						strQuery = strQuery & "WHERE ui_nomprop IN ('DEFAULT', 'CHECKED')"

				End Select

			End If

			' The child condition joins with AND when a type filter was added, otherwise it opens
			' the WHERE. Example: GetChilds(4, dtt, "MAIN") produces ... WHERE ui_nomprop IN
			' ('ENABLE', 'VISIBLE') AND ui_child = CStrSQL("MAIN"), followed by the five-column
			' GROUP BY.
			If strChild <> "" And strChild <> "*" Then
				strQuery = strQuery & IIf(nTipo <> 0, " AND", " WHERE").ToString & _
					" ui_child = " & CLN__STD.CStrSQL(strChild)
			End If

			' GROUP BY acts as a DISTINCT here: with an empty strChild it collapses to one row per
			' ui_child, otherwise one row per distinct key combination, both sorted by the grouped
			' columns.
			If strChild = "" Then
				strQuery = strQuery & " GROUP BY ui_child ORDER BY ui_child"
			Else

				strQuery = strQuery & " GROUP BY ui_child, ui_form, ui_ctrlname, ui_gridcol, ui_comboitem " & _
						" ORDER BY ui_child, ui_form, ui_ctrlname, ui_gridcol, ui_comboitem "

			End If

			' The result replaces whatever table the caller passed in dttOut.
			dttOut = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Funzione di lettura parametrica
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetData(ByVal strChild As String, ByVal strForm As String, ByVal strCtrl As String, _
								 ByVal strGridCol As String, ByVal strCmbItem As String, _
								 ByVal nTipo As Integer, ByRef dsOut As DataSet) As Boolean

		Dim strQuery As String = ""

		Try

			' All five key columns are compared with equality and none is skipped when its
			' argument is empty, unlike the optional filters of CancellaCartella and the two
			' export readers.
			strQuery = "SELECT ui_db, ui_ditta, ui_child, ui_form, ui_tipodoc, ui_ruolo, ui_opnome, ui_codling, " & _
								"ui_ctrltype, ui_ctrlname, ui_gridcol, ui_comboitem, ui_nomprop, ui_valprop, " & _
								"ui_usascript, ui_script, ui_parent " & _
					 " FROM uiconf " & _
					 " WHERE ui_child = " & CLN__STD.CStrSQL(strChild) & _
						 " AND ui_form = " & CLN__STD.CStrSQL(strForm) & _
						 " AND ui_ctrlname = " & CLN__STD.CStrSQL(strCtrl) & _
						 " AND ui_gridcol = " & CLN__STD.CStrSQL(strGridCol) & _
						 " AND ui_comboitem = " & CLN__STD.CStrSQL(strCmbItem)

			' The nTipo cases repeat the property sets of GetChilds, appended with AND after the
			' key conditions.
			If nTipo <> 0 Then

				Select Case nTipo
					Case 1 'Proprietà form
						strQuery = strQuery & "AND ui_nomprop IN ('EXT', 'ZTOP', 'ZLEFT', 'ZHEIGHT', 'ZWIDTH', 'ZDOCK', 'ZANCHOR', " & _
															 "'ZZMULTILINE', 'ZZAUTOSIZE', 'ZBORDER', 'ZVISLABEL', 'ZPARAMS', 'ZZPARENT') "

					Case 2 'Define
						strQuery = strQuery & "AND ui_codling <> 0"

					Case 3 'Validita
						strQuery = strQuery & "AND ui_nomprop IN ('BOLD', 'TEXT', 'ERRORTEXT', 'OUTNOTEQUAL')"

					Case 4 'Attivabilita
						strQuery = strQuery & "AND ui_nomprop IN ('ENABLE', 'VISIBLE')"

					Case 5 'Inizializzazione
						strQuery = strQuery & "AND ui_nomprop IN ('DEFAULT', 'CHECKED')"

				End Select

			End If

			' The DataSet's table is named UICONF, the name SaveData looks up, so a set read here
			' can be edited and passed straight to SaveData.
			dsOut = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "UICONF", Nothing)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function

	''' /// <summary>
	''' /// Funzione di scrittura parametrica
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function SaveData(ByRef dsUiconf As DataSet) As Boolean

		Dim strK As String = ""
		Dim strQuery As String = ""
		Dim arrRows() As DataRow
		Dim nIndice As Integer

		' Changes are applied as deletions, then insertions, then updates, so a row deleted and
		' re-added with the same values in one DataSet is removed from the database before it is
		' inserted again.
		Try

			'*** DATA TABLE PER UICONF ***

			'Gestione righe cancellate
			arrRows = dsUiconf.Tables("UICONF").Select(Nothing, Nothing, DataViewRowState.Deleted)
			' Deleted rows only expose their Original version, so every value is read with
			' DataRowVersion.Original; the row is matched on twelve columns, ui_codling is
			' concatenated as a bare number, and ui_gridcol is lower-cased before comparison, as
			' in the UPDATE below.
			For nIndice = 0 To arrRows.Length - 1
				'preparo lo statement
				strQuery = "DELETE FROM uiconf " & _
					 "WHERE ui_child = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_child", DataRowVersion.Original).ToString) & _
					 " AND ui_form = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_form", DataRowVersion.Original).ToString) & _
					 " AND ui_ctrlname = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_ctrlname", DataRowVersion.Original).ToString) & _
					 " AND ui_gridcol = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_gridcol", DataRowVersion.Original).ToString.ToLower) & _
					 " AND ui_comboitem = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_comboitem", DataRowVersion.Original).ToString) & _
					 " AND ui_codling = " & arrRows(nIndice).Item("ui_codling", DataRowVersion.Original).ToString & _
					 " AND ui_nomprop = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_nomprop", DataRowVersion.Original).ToString) & _
					 " AND ui_db = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_db", DataRowVersion.Original).ToString) & _
					 " AND ui_ditta = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_ditta", DataRowVersion.Original).ToString) & _
					 " AND ui_tipodoc = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_tipodoc", DataRowVersion.Original).ToString) & _
					 " AND ui_ruolo = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_ruolo", DataRowVersion.Original).ToString) & _
					 " AND ui_opnome = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_opnome", DataRowVersion.Original).ToString)

				'eseguo
				Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)

				' AcceptChanges on a deleted row detaches it from the table; the loop walks the
				' array returned by Select, so the removal does not disturb the iteration. Rows
				' processed before a failing statement stay accepted.
				arrRows(nIndice).AcceptChanges()

			Next

			' Gestione delle righe inserite
			arrRows = dsUiconf.Tables("UICONF").Select(Nothing, Nothing, DataViewRowState.Added)

			' The column list comes from the table's schema and is built once, only when there is
			' something to insert; each row then adds its own VALUES clause.
			If arrRows.Length > 0 Then
				strQuery = "INSERT INTO UICONF " & GetQueryInsertField(dsUiconf.Tables("UICONF"), "ui_")
			End If
			For nIndice = 0 To arrRows.Length - 1
				strK = GetQueryInsertValue(dsUiconf.Tables("UICONF"), arrRows(nIndice), "ui_")
				Me.Execute(strQuery & " VALUES " & strK, CLE__APP.DBTIPO.DBAZI)
				' Accepting an added row makes it Unchanged, so the ModifiedCurrent selection
				' below does not pick it up again.
				arrRows(nIndice).AcceptChanges()
			Next

			' Gestione delle righe modificate
			arrRows = dsUiconf.Tables("UICONF").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)

			For nIndice = 0 To arrRows.Length - 1
				' The SET list carries current values while the WHERE uses the Original ones, so
				' an edit that changes key columns still finds the database row as it was read.
				strQuery = "UPDATE UICONF SET " & GetQueryUpdate(dsUiconf.Tables("UICONF"), arrRows(nIndice), "ui_")
				strQuery = strQuery & " WHERE ui_child = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_child", DataRowVersion.Original).ToString) & _
					 " AND ui_form = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_form", DataRowVersion.Original).ToString) & _
					 " AND ui_ctrlname = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_ctrlname", DataRowVersion.Original).ToString) & _
					 " AND ui_gridcol = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_gridcol", DataRowVersion.Original).ToString.ToLower) & _
					 " AND ui_comboitem = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_comboitem", DataRowVersion.Original).ToString) & _
					 " AND ui_codling = " & arrRows(nIndice).Item("ui_codling", DataRowVersion.Original).ToString & _
					 " AND ui_nomprop = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_nomprop", DataRowVersion.Original).ToString) & _
					 " AND ui_db = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_db", DataRowVersion.Original).ToString) & _
					 " AND ui_ditta = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_ditta", DataRowVersion.Original).ToString) & _
					 " AND ui_tipodoc = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_tipodoc", DataRowVersion.Original).ToString) & _
					 " AND ui_ruolo = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_ruolo", DataRowVersion.Original).ToString) & _
					 " AND ui_opnome = " & CLN__STD.CStrSQL(arrRows(nIndice).Item("ui_opnome", DataRowVersion.Original).ToString)
				'eseguo
				Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)
				' After this the processed rows have no pending changes, so a second SaveData call
				' issues no statements for them.
				arrRows(nIndice).AcceptChanges()

			Next

			Return True

		Catch Exception As System.Exception

			' strQuery holds the last statement built; during the insert loop that is the column
			' part only, without its VALUES clause.
			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Funzione di cancellazione delle cartelle
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function CancellaCartella(ByVal strChild As String, ByVal strForm As String, ByVal strCtrl As String, _
										  ByVal strGridCol As String, ByVal strCmbItem As String) As Boolean

		Dim strQuery As String = ""

		Try

			' An empty child returns True without deleting anything, so the DELETE always carries
			' at least the ui_child condition.
			If strChild = "" Then
				'Cancellazione non consentita
				Return True
			End If

			'creo la query di cancellazione
			strQuery = "DELETE FROM uiconf WHERE ui_child = " & CLN__STD.CStrSQL(strChild)
			' Each further argument narrows the delete only when non-empty. Example: ("C1", "F1",
			' "", "", "") removes every row of form F1 under child C1, whatever the control, grid
			' column or combo item.
			If strForm <> "" Then strQuery = strQuery & " AND ui_form = " & CLN__STD.CStrSQL(strForm)

			If strCtrl <> "" Then strQuery = strQuery & " AND ui_ctrlname = " & CLN__STD.CStrSQL(strCtrl)
			If strGridCol <> "" Then strQuery = strQuery & " AND ui_gridcol = " & CLN__STD.CStrSQL(strGridCol)
			If strCmbItem <> "" Then strQuery = strQuery & " AND ui_comboitem = " & CLN__STD.CStrSQL(strCmbItem)
			'lancio l'istruzione
			Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)
			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Estrazione di una cartella/form/controllo di una frm__Uiconf
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetCartellaPerExport(ByVal strChild As String, ByVal strForm As String, _
															ByVal strCtrl As String, ByVal strGridCol As String, ByVal strCmbItem As String, _
															 ByRef dttOut As DataTable) As Boolean

		Dim strQuery As String = ""


		Try

			' With an empty child dttOut is left as passed and True is still returned.
			If strChild = "" Then
				'Estrazione non consentita
				Return True
			End If

			'creo la query di estrazione
			strQuery = "SELECT * FROM uiconf " & _
					 " WHERE substring(ui_nomprop, 1, 2) <> 'F2' AND ui_child = " & CLN__STD.CStrSQL(strChild)
			' The base query excludes properties whose name starts with F2, the exact complement
			' of GetCartellaGriglia; the optional filters behave as in CancellaCartella.
			If strForm <> "" Then strQuery = strQuery & " AND ui_form = " & CLN__STD.CStrSQL(strForm)
			If strCtrl <> "" Then strQuery = strQuery & " AND ui_ctrlname = " & CLN__STD.CStrSQL(strCtrl)
			If strGridCol <> "" Then strQuery = strQuery & " AND ui_gridcol = " & CLN__STD.CStrSQL(strGridCol)
			If strCmbItem <> "" Then strQuery = strQuery & " AND ui_comboitem = " & CLN__STD.CStrSQL(strCmbItem)
			' Rows come back grouped by control and grid column, with properties in name order.
			strQuery = strQuery & " ORDER BY ui_ctrlname, ui_gridcol, ui_nomprop"

			dttOut = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function

	''' /// <summary>
	''' /// Estrazione di una colonna della griglia degli input della regola
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetCartellaGriglia(ByVal strChild As String, ByVal strForm As String, _
												   ByVal strCtrl As String, ByVal strGridCol As String, _
												   ByVal strCmbItem As String, _
												   ByRef dttOut As DataTable) As Boolean

		Dim strQuery As String = ""

		Try

			' Same empty-child rule, optional filters and ordering as GetCartellaPerExport, but
			' only properties whose name starts with F2 are returned.
			If strChild = "" Then
				'Estrazione non consentita
				Return True
			End If

			'creo la query di estrazione
			strQuery = "SELECT * FROM uiconf " & _
					 " WHERE substring(ui_nomprop, 1, 2) = 'F2' AND ui_child = " & CLN__STD.CStrSQL(strChild)
			If strForm <> "" Then strQuery = strQuery & " AND ui_form = " & CLN__STD.CStrSQL(strForm)
			If strCtrl <> "" Then strQuery = strQuery & " AND ui_ctrlname = " & CLN__STD.CStrSQL(strCtrl)
			If strGridCol <> "" Then strQuery = strQuery & " AND ui_gridcol = " & CLN__STD.CStrSQL(strGridCol)
			If strCmbItem <> "" Then strQuery = strQuery & " AND ui_comboitem = " & CLN__STD.CStrSQL(strCmbItem)
			strQuery = strQuery & " ORDER BY ui_ctrlname, ui_gridcol, ui_nomprop"

			dttOut = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Importazione delle impostazioni in UICONF
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function ImportaImpostazioni(ByRef dttIn As DataTable) As Boolean

		Dim DBPers As DbConnection = Nothing
		Dim strQuery As String = ""
		Dim myUtil As New CLEGROUPBY
		Dim arrRows() As DataRow = Nothing
		Dim RowGrid As DataRow
		Dim Rtnttime As Integer = 0
		Dim dttDist As New DataTable
		Dim strInsert As String = ""

		Try
			' ui_progr is removed from the input table itself, so the insert field and value lists
			' below omit it; the caller's table loses the column as well.
			If dttIn.Columns.Contains("ui_progr") Then dttIn.Columns.Remove("ui_progr")

			'prelevo le righe della tavola in input
			arrRows = dttIn.Select("")
			'apro il database e la transazione
			DBPers = Me.ApriDB(CLE__APP.DBTIPO.DBAZI)
			' The deletes and the inserts both run on DBPers inside this transaction, so the Catch
			' can call AnnullaTrans for the whole batch rather than leave controls deleted but not
			' re-inserted.
			Me.ApriTrans(DBPers)

			'mi preparo il datatable dei controlli distinti
			myUtil.NTSGroupBy(dttIn, dttDist, "ui_child, ui_form, ui_ctrlname", "", "ui_child, ui_form, ui_ctrlname")

			'cancello le impostazioni dei controlli presenti in input
			For Rtnttime = 0 To dttDist.Rows.Count - 1
				'impostazioni e le istruzioni sql
				RowGrid = dttDist.Rows(Rtnttime)
				' For each distinct child, form and control found in the input, existing rows are
				' removed except properties starting with GROUPBOX or F2, which survive the
				' import; the input rows are then inserted.
				strQuery = "DELETE FROM uiconf   " & _
						 "WHERE ui_child = " & CLN__STD.CStrSQL(RowGrid("ui_child")) & _
						 " AND ui_form = " & CLN__STD.CStrSQL(RowGrid("ui_form")) & _
						 " AND ui_ctrlname = " & CLN__STD.CStrSQL(RowGrid("ui_ctrlname")) & _
						 " AND ui_nomprop NOT LIKE 'GROUPBOX%' " & _
						 " AND ui_nomprop NOT LIKE 'F2%'"
				'eseguo
				RowGrid = Nothing
				Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI, DBPers)

			Next Rtnttime

			dttDist.Clear()

			'creo la query di inserimento
			strQuery = "INSERT INTO UICONF " & Me.GetQueryInsertField(dttIn, "ui_")

			' arrRows was captured before the deletes, and the insert column list comes from dttIn
			' after ui_progr was dropped.
			For Rtnttime = 0 To arrRows.Length - 1

				' Empty values in these eight columns are overwritten with a single space in dttIn
				' before the VALUES clause is built. Example: a row with an empty ui_ruolo is
				' inserted with ui_ruolo = ' ', and the caller's row now holds that space.
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_db")) = "" Then arrRows(Rtnttime).Item("ui_db") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_ditta")) = "" Then arrRows(Rtnttime).Item("ui_ditta") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_tipodoc")) = "" Then arrRows(Rtnttime).Item("ui_tipodoc") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_ruolo")) = "" Then arrRows(Rtnttime).Item("ui_ruolo") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_opnome")) = "" Then arrRows(Rtnttime).Item("ui_opnome") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_valprop")) = "" Then arrRows(Rtnttime).Item("ui_valprop") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_script")) = "" Then arrRows(Rtnttime).Item("ui_script") = " "
				If CLN__STD.NTSCStr(arrRows(Rtnttime).Item("ui_parent")) = "" Then arrRows(Rtnttime).Item("ui_parent") = " "

				strInsert = Me.GetQueryInsertValue(dttIn, arrRows(Rtnttime), "ui_")
				'eseguo la query di insert
				Me.Execute(strQuery & " VALUES " & strInsert, CLE__APP.DBTIPO.DBAZI, DBPers)
			Next
			'chiudo la transazione
			Me.ChiudiTrans()
			'chiudo la connection
			DBPers.Close()

			Return True

		Catch Exception As System.Exception

			' IsInTrans guards AnnullaTrans because the failure may come before ApriTrans, for
			' example in ApriDB; DBPers is closed only if it was obtained.
			If Me.IsInTrans Then Me.AnnullaTrans()
			If Not DBPers Is Nothing Then DBPers.Close()
			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Get dei menu personalizzati presenti su MENUPOP.
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetDllPersMenupop(ByRef dttOut As DataTable) As Boolean

		Dim strQuery As String = ""

		Try

			'Estraggo i menu
			strQuery = "SELECT mnProgr FROM menupop WHERE mnLiv1 = 17"
			' Returns only mnProgr of the menupop rows with mnLiv1 = 17, the same subset that
			' DeletePersGregUiConf deletes and GetPersGregUiconf reads.
			dttOut = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function

	''' /// <summary>
	''' /// Get delle info presenti su REGPROP relative
	''' /// alle personalizzazioni.
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetDllPersGreg(ByRef dttOut As DataTable) As Boolean

		Dim strQuery As String = ""

		Try


			'Estraggo tutti i child della applicazione ed i parametri relativi alla 
			'visualizzazione dello zoom.
			strQuery = "SELECT rp_nomprop, rp_valprop FROM regprop" & _
							 " WHERE rp_liv1 = 'OPZIONI'" & _
							 " AND (rp_nomprop LIKE 'CHILD_%' OR rp_nomprop LIKE 'ZOOM%')"
			' The regprop filter is shared with DeletePersGregUiConf and GetPersGregUiconf; in
			' LIKE the underscore of 'CHILD_%' matches any single character, so it selects CHILD
			' followed by at least one more character.
			dttOut = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function

	''' /// <summary>
	''' /// Cancellazione delle informazioni in REGPROP e UICONF relative
	''' /// alle personalizzazioni.
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function DeletePersGregUiConf() As Boolean

		Dim strQuery As String = ""
		Dim dttControls As New DataTable
		Dim rowControl As DataRow

		Try

			'Cancello la configurazione relativa alle personalizzazioni.
			strQuery = "DELETE FROM regprop" & _
							 " WHERE rp_liv1 = 'OPZIONI'" & _
							 " AND (rp_nomprop LIKE 'CHILD_%' OR rp_nomprop LIKE 'ZOOM%')"
			' No transaction is opened here and the Catch only rethrows, unlike
			' ImportaImpostazioni.
			Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)


			'Cancello le cartelle dalla tabella UICONF
			'Leggo tutti i controlli della tabella UICONF per cancellare 
			'tutte le informazioni collegate ai controlli che creerei orfani.
			strQuery = "SELECT * FROM uiconf WHERE ui_nomprop = 'EXT'" & _
				" AND ui_ctrltype = 'SytaVan.NTSGridColumn'"
			' Grid columns are found through their EXT row and the control type
			' SytaVan.NTSGridColumn; each found name is then deleted across every child and form,
			' including its F2 and GROUPBOX rows that the bulk delete below would keep.
			dttControls = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)
			For Each rowControl In dttControls.Rows
				strQuery = "DELETE FROM uiconf WHERE ui_ctrlname = " & _
					CLN__STD.CStrSQL(rowControl("ui_ctrlname"))
				Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)
			Next

			'Ora cancello tutte le informazioni relative alle cartelle
			'ed ai campi usati nel Zoom di Gestione cartelle.
			strQuery = "DELETE FROM uiconf" & _
			" WHERE substring(ui_nomprop, 1, 2) <> 'F2'" & _
			" AND ui_nomprop NOT LIKE 'GROUPBOX%'"
			' This bulk delete keeps only F2 and GROUPBOX properties, the same rows
			' GetPersGregUiconf leaves out.
			Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)

			strQuery = "DELETE FROM menupop" & _
					 " WHERE mnLiv1 = 17"
			' The menupop subset removed is the one GetDllPersMenupop lists.
			Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		Finally

			' dttControls is created at declaration, so this Clear is reachable even when the
			' first query fails.
			dttControls.Clear()

		End Try


	End Function


	''' /// <summary>
	''' /// Ritorna la parte di UICONF, REGPROP e MENUPOP delle personalizzazioni.
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function GetPersGregUiconf(ByRef dttGreg As DataTable, ByRef dttUicf As DataTable, ByRef dttMenu As DataTable) As Boolean

		Dim strQuery As String = ""

		Try

			'Estraggo la configurazione relativa alle personalizzazioni.
			strQuery = "SELECT * FROM regprop" & _
							 " WHERE rp_liv1 = 'OPZIONI'" & _
							 " AND (rp_nomprop LIKE 'CHILD_%' OR rp_nomprop LIKE 'ZOOM%')"
			' Each of the three reads uses the filter of the matching delete in
			' DeletePersGregUiConf, so the tables hold what that method removes, apart from the
			' grid-column rows it removes by name.
			dttGreg = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			'Ricavo le cartelle (reinserisco tutto); vedere se togliere gli adattamenti.
			strQuery = "SELECT * FROM uiconf WHERE substring(ui_nomprop, 1, 2) <> 'F2'" & _
			" AND ui_nomprop NOT LIKE 'GROUPBOX%'"
			' ui_progr is part of SELECT *, and SavePresGregUiconf names ui_progr as the extra
			' argument when reinserting these rows.
			dttUicf = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			'Estraggo tutte le informazioni relative ai menu personalizzati.
			strQuery = "SELECT * FROM menupop WHERE mnLiv1 = 17"
			dttMenu = Me.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI)

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


	''' /// <summary>
	''' /// Salva il pacchetto delle personalizzazioni .
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function SavePresGregUiconf(ByRef dttGreg As DataTable, ByRef dttUicf As DataTable, ByRef dttMenu As DataTable) As Boolean

		Dim i As Integer
		Dim strQuery As String = ""
		Dim strK As String = ""

		i = 0
		Try

			' Only inserts are issued; rows already present in the three tables are not removed
			' first, and each table is skipped when its input has no rows.
			If dttGreg.Rows.Count > 0 Then

				'Aggiungo il record nella tabella regdir.
				Try

					' The regdir row is attempted first and its own empty Catch swallows any
					' failure, so the regprop inserts that follow still run.
					strQuery = "INSERT INTO regdir (rd_liv1, rd_liv2, rd_liv3, rd_diput, rd_dipaz, rd_diptdoc) VALUES ('OPZIONI', '.', '.', 'N', 'N', 'N')"
					Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)

				Catch

				End Try

				' The column list is built once per table with the given prefix, and each row's
				' VALUES clause is built with the same prefix and extra argument so the two stay
				' aligned.
				strQuery = "INSERT INTO REGPROP " & GetQueryInsertField(dttGreg, "rp_", "")
				For i = 0 To dttGreg.Rows.Count - 1
					strK = Me.GetQueryInsertValue(dttGreg, dttGreg.Rows(i), "rp_", "")
					Me.Execute(strQuery & " VALUES " & strK, CLE__APP.DBTIPO.DBAZI)
				Next

			End If

			' For UICONF the extra argument is ui_progr in both the field and the value calls.
			If dttUicf.Rows.Count > 0 Then

				'Aggiungo i record nella tabella UICONF.
				strQuery = "INSERT INTO UICONF " & GetQueryInsertField(dttUicf, "ui_", "ui_progr")
				For i = 0 To dttUicf.Rows.Count - 1
					strK = Me.GetQueryInsertValue(dttUicf, dttUicf.Rows(i), "ui_", "ui_progr")
					Me.Execute(strQuery & " VALUES " & strK, CLE__APP.DBTIPO.DBAZI)
				Next

			End If

			' menupop uses the prefix mn, matching column names such as mnLiv1 and mnProgr.
			If dttMenu.Rows.Count > 0 Then

				strQuery = "INSERT INTO MENUPOP " & GetQueryInsertField(dttMenu, "mn", "")
				For i = 0 To dttMenu.Rows.Count - 1
					strK = Me.GetQueryInsertValue(dttMenu, dttMenu.Rows(i), "mn", "")
					Me.Execute(strQuery & " VALUES " & strK, CLE__APP.DBTIPO.DBAZI)
				Next

			End If

			Return True

		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function

	''' /// <summary>
	''' /// Dato il progr del child da cui partire imposta lo stesso
	''' /// config di quello sul child destinazione senza continuare 
	''' /// con le copie
	''' /// </summary>
	''' /// <returns>Boolean</returns>
	Public Overridable Function TrasferisciConfigurazione(ByVal strPrgDa As String, ByVal strPrgA As String) As Boolean


		Dim strQuery As String = ""

		Try
			' One INSERT ... SELECT copies every uiconf row of child strPrgDa with strPrgA written
			' as ui_child, and ui_progr is in neither column list. The NOT EXISTS skips a source
			' row when the target child already has a row equal on the twelve other compared
			' columns, so existing target settings are kept. Example: if both children have ENABLE
			' for control X, the target's ui_valprop stays; a VISIBLE row only in the source is
			' copied.
			strQuery = "INSERT INTO UICONF (ui_db, ui_ditta, ui_child, ui_form, ui_tipodoc, ui_ruolo, ui_opnome, ui_codling, ui_ctrltype, ui_ctrlname, " & _
								"                    ui_gridcol, ui_comboitem, ui_nomprop, ui_valprop, ui_usascript, ui_script, ui_parent) " & _
								"SELECT ui_db, ui_ditta, " & CLN__STD.CStrSQL(strPrgA) & _
								", ui_form, ui_tipodoc, ui_ruolo, ui_opnome, ui_codling, ui_ctrltype, ui_ctrlname, ui_gridcol, " & _
								"        ui_comboitem, ui_nomprop, ui_valprop, ui_usascript, ui_script, ui_parent " & _
								" FROM UICONF " & _
								" WHERE ui_child = " & CLN__STD.CStrSQL(strPrgDa) & _
								" AND NOT EXISTS (SELECT ui_child FROM UICONF AS UICONF2 " & _
								"				         WHERE UICONF2.ui_db = UICONF.ui_db AND " & _
								"		        		 UICONF2.ui_ditta = UICONF.ui_ditta AND " & _
								"		        		 UICONF2.ui_child = " & CLN__STD.CStrSQL(strPrgA) & " AND " & _
								"		        		 UICONF2.ui_form = UICONF.ui_form AND " & _
								"		        		 UICONF2.ui_tipodoc = UICONF.ui_tipodoc AND " & _
								"		        		 UICONF2.ui_ruolo = UICONF.ui_ruolo AND " & _
								"		        		 UICONF2.ui_opnome = UICONF.ui_opnome AND " & _
								"		        		 UICONF2.ui_codling = UICONF.ui_codling AND " & _
								"		        		 UICONF2.ui_ctrltype = UICONF.ui_ctrltype AND " & _
								"		        		 UICONF2.ui_ctrlname = UICONF.ui_ctrlname AND " & _
								"		        		 UICONF2.ui_gridcol = UICONF.ui_gridcol AND " & _
								"		        		 UICONF2.ui_comboitem = UICONF.ui_comboitem AND " & _
								"		        		 UICONF2.ui_nomprop = UICONF.ui_nomprop) "

			Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI)
			Return True
		Catch Exception As System.Exception

			Throw New NTSException(CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

		End Try

	End Function


End Class
