' Reads external data for an import scenario from Excel sheets, Access tables or SQL Server tables
' over OLE DB or ImportRecordset, and writes it into dwarehe, with the parameter table dttPar as
' the shared state that carries connection settings, query fragments and accumulated error text
' between calls. SettaVariabiliConnessione fills the provider and data-source keys that the Leggi*
' readers then use to open the source. AggiungiQueryInsertValues maps each TABDIME code to a
' dwarehe column and appends column and SQL-formatted value to two growing lists, and
' ScriviSuDatabase trims them and runs one INSERT. ElaboraImportComponiDate then derives date
' columns from the year, month and day parts. Read failures append a message to strErrImport and
' return False; other exceptions are rethrown as NTSException through GestError.
Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class CLDDWGEND
	Inherits CLD__BASE

	' ----------------------------------------------
	' Routine che setta le variabili di connessione 
	' a seconda del tipo di formato utilizzato
	' ----------------------------------------------
	Public Overridable Function SettaVariabiliConnessione(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow) As Boolean
		' strNomeSub stays empty here, so GestError gets no routine name.
		Dim strNomeSub As String = ""

		Try
            ' A sce_tipoext of "E" means Excel, "A" means Access and "S" means SQL Server; any
            ' other value writes no key and still returns True, so earlier values in dttPar are
            ' left in place.
            If NTSCStr(dtrDwimpsce("sce_tipoext")) = "E" Then
                ' HDR=NO makes the first sheet row data rather than column names, and IMEX=1 makes
                ' the driver read mixed-type columns as text. An "E" scenario with an unrecognised
                ' version writes only the data source and keeps whatever provider was set before.
                If NTSCStr(dtrDwimpsce("sce_versexclacc")) = "E2003" Then
                    ' Jet 4.0 exists only as a 32-bit provider, so a 64-bit process falls back to
                    ' the ACE provider.
                    If IsWin64Bit() = True Then
                        Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.ACE.OLEDB.12.0;Jet OLEDB:Engine Type=4")
                    Else
                        Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.Jet.OLEDB.4.0")
                    End If
                    Call ScrividttPar(dttPar, "strImportExtendedProperties", "EXCEL 8.0;HDR=NO;IMEX=1;")
                ElseIf NTSCStr(dtrDwimpsce("sce_versexclacc")) = "E2007" Then
                    Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.ACE.OLEDB.12.0")
                    Call ScrividttPar(dttPar, "strImportExtendedProperties", "EXCEL 12.0;HDR=NO;IMEX=1;")
                End If
                Call ScrividttPar(dttPar, "strImportDataSource", NTSCStr(dtrDwimpsce("sce_nomfile")))
            ElseIf NTSCStr(dtrDwimpsce("sce_tipoext")) = "A" Then
                If NTSCStr(dtrDwimpsce("sce_versexclacc")) = "A1997" Then
                    If IsWin64Bit() = True Then
                        Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.ACE.OLEDB.12.0;Jet OLEDB:Engine Type=4")
                    Else
                        Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Engine Type=4")
                    End If
                ElseIf NTSCStr(dtrDwimpsce("sce_versexclacc")) = "A2000" Then
                    If IsWin64Bit() = True Then
                        Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.ACE.OLEDB.12.0;Jet OLEDB:Engine Type=5")
                    Else
                        Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Engine Type=5")
                    End If
                ElseIf NTSCStr(dtrDwimpsce("sce_versexclacc")) = "A2007" Then
                    Call ScrividttPar(dttPar, "strImportProvider", "Microsoft.ACE.OLEDB.12.0")
                End If
                Call ScrividttPar(dttPar, "strImportDataSource", NTSCStr(dtrDwimpsce("sce_nomfile")))
                Call ScrividttPar(dttPar, "strImportExtendedProperties", "")
            ElseIf NTSCStr(dtrDwimpsce("sce_tipoext")) = "S" Then
                ' For SQL Server the whole connection string is kept under strImportProvider, and
                ' the data source and extended properties are cleared so stale file values do not
                ' remain.
                Call ScrividttPar(dttPar, "strImportProvider", NTSCStr(dtrDwimpsce("sce_connstr")))
                Call ScrividttPar(dttPar, "strImportDataSource", "")
                Call ScrividttPar(dttPar, "strImportExtendedProperties", "")
            End If

            SettaVariabiliConnessione = True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try

	End Function

	' -------------------------------------------
	' Routine che verifica se il campo selezionato
	' esiste o meno
	' -------------------------------------------
	Public Overridable Function ControlloCampoPresente(ByVal strStringa1 As String, ByVal strStringa2 As String) As Boolean
		Dim strNomeSub As String = ""
		Try

            ' InStr returns a 1-based position, or 0 when there is no match, and it compares
            ' case-sensitively under the default binary comparison. An empty strStringa2 gives
            ' position 1, so the result is True, while an empty strStringa1 with a non-empty
            ' strStringa2 gives False.
            If InStr(strStringa1, strStringa2) > 0 Then
                ControlloCampoPresente = True
             Else
                ControlloCampoPresente = False
            End If


		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' The body is empty, so the function returns its default False. ScriviSuDatabase calls it and
	''' ignores the result, which leaves it as an overridable step that runs before the INSERT is
	''' assembled.
	''' </summary>
	Public Overridable Function TestElaboraImportCampiObbligatori(ByRef dttPar As DataTable) As Boolean
		Dim strNomeSub As String = ""
		Try

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function LeggiCampoDaTabdime(ByRef dttPar As DataTable, ByVal strCodice As String, ByRef dtrTmp As DataRow, ByRef dsTabdime As DataSet) As Boolean
		Dim strNomeSub As String = ""
		Dim DrTmp As DataRow()

		Try
			' strCodice goes into the filter unquoted and compared as a value, so "15" gives the
			' filter tb_coddimd = 15. Only the first matching row is returned, and dtrTmp is left
			' untouched when nothing matches.
			DrTmp = dsTabdime.Tables("TABDIME").Select("tb_coddimd = " & strCodice)
			If DrTmp.Length > 0 Then
				dtrTmp = DrTmp(0)
				LeggiCampoDaTabdime = True
			Else
				LeggiCampoDaTabdime = False
			End If
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function RitornaNomeCampo(ByRef dttPar As DataTable, ByVal strCodice As String, ByRef dsTabdime As DataSet) As String
		Dim strNomeSub As String = ""
		Dim dtrTmp As DataRow = Nothing

		Try
			If LeggiCampoDaTabdime(dttPar, strCodice, dtrTmp, dsTabdime) = True Then
				RitornaNomeCampo = NTSCStr(dtrTmp("tb_fieldname"))
			Else
				RitornaNomeCampo = ""
			End If
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try

	End Function

	Public Overridable Function RitornaValoreDefault(ByRef dttPar As DataTable, ByVal strCodice As String, ByRef dsTabdime As DataSet) As String
		Dim strNomeSub As String = ""
		Dim dtrTmp As DataRow = Nothing

		Try
			If LeggiCampoDaTabdime(dttPar, strCodice, dtrTmp, dsTabdime) = True Then
				' Unknown codes and unknown types both give an empty string, so a caller cannot
				' tell a text default from a missing definition.
				Select Case NTSCStr(dtrTmp("tb_tipo"))
					Case "N"
						RitornaValoreDefault = "0"
					Case "S"
						RitornaValoreDefault = ""
					Case "D"
						RitornaValoreDefault = "01/01/1900"
					Case Else
						RitornaValoreDefault = ""
				End Select

			Else
				RitornaValoreDefault = ""
			End If

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try

	End Function

	Public Overridable Function AggiungiQueryInsertValues(ByRef dttPar As DataTable, ByVal strColonna As String, ByVal strValore As String, ByRef dsTabdime As DataSet) As Boolean
		Dim strNomeSub As String = ""
		Dim StrTmp As String
		Dim dtrTmp As DataRow = Nothing

		Try
			' A code that is not found in TABDIME adds nothing, yet the function still returns
			' True.
			If LeggiCampoDaTabdime(dttPar, strColonna, dtrTmp, dsTabdime) = True Then
				StrTmp = NTSCStr(dtrTmp("tb_fieldname"))
				' The year, month and day values are also saved separately, apart from the column
				' lists, so they can be read back from dttPar.
				Select Case StrTmp
					Case "dwarehe.dw_anno"
						Call ScrividttPar(dttPar, "strValAnno", strValore)
					Case "dwarehe.dw_mese"
						Call ScrividttPar(dttPar, "strValMese", strValore)
					Case "dwarehe.dw_giorno"
						Call ScrividttPar(dttPar, "strValGiorno", strValore)
                End Select

                ' strSQLInsertNome holds the name of the key that contains the column list, which
                ' is why the key is read twice. Putting ", " in front of the list and the column
                ' name lets the first column match as well. For example, ", dw_anno, dw_mese, "
                ' contains ", dw_mese, ", so a repeated column is skipped together with its value,
                ' and the two lists stay aligned.
                If ControlloCampoPresente(", " & LeggidttPar(dttPar, LeggidttPar(dttPar, "strSQLInsertNome")), ", " & StrTmp & ", ") = False Then
                    Call AccodadttPar(dttPar, LeggidttPar(dttPar, "strSQLInsertNome"), StrTmp & ", ")
                    Select Case NTSCStr(dtrTmp("tb_tipo"))
                        Case "N"
                            Call AccodadttPar(dttPar, LeggidttPar(dttPar, "strSQLValuesNome"), CDblSQL(strValore) & ", ")
                        Case "S"
                            Call AccodadttPar(dttPar, LeggidttPar(dttPar, "strSQLValuesNome"), CStrSQL(strValore) & ", ")
                        Case "D"
                            Call AccodadttPar(dttPar, LeggidttPar(dttPar, "strSQLValuesNome"), CDataSQL(strValore) & ", ")
                        ' Types other than N, S and D are formatted as numbers.
                        Case Else
                            Call AccodadttPar(dttPar, LeggidttPar(dttPar, "strSQLValuesNome"), CDblSQL(strValore) & ", ")
                    End Select
                End If

            End If
            AggiungiQueryInsertValues = True


		Catch Err As Exception

			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function ScriviSuDatabase(ByRef dttPar As DataTable) As Boolean
		Dim strNomeSub As String = ""

		Try

			' The two lists are read from the fixed keys strSQLInsert and strSQLValues, so the
			' names stored under strSQLInsertNome and strSQLValuesNome must point to these keys
			' for the collected columns to be used here.
			Call TestElaboraImportCampiObbligatori(dttPar)


			' Faccio un'ultima verifica che campo e valore cadano bene
			' Lo faccio qui perchè alcuni campi vengono inseriti tramite calcolo, anche se costanti
			If Len(LeggidttPar(dttPar, "strSQLInsert")) > 0 Then Call ScrividttPar(dttPar, "strSQLInsert", Left(LeggidttPar(dttPar, "strSQLInsert"), Len(LeggidttPar(dttPar, "strSQLInsert")) - 2))
			' Each list ends with the ", " that AggiungiQueryInsertValues appends, so two
			' characters are removed: "a, b, " becomes "a, b". Empty lists are left as they are,
			' and the statement then has empty parentheses.
			If Len(LeggidttPar(dttPar, "strSQLValues")) > 0 Then Call ScrividttPar(dttPar, "strSQLValues", Left(LeggidttPar(dttPar, "strSQLValues"), Len(LeggidttPar(dttPar, "strSQLValues")) - 2))

			Call ScrividttPar(dttPar, "strSQLElaboraImport", "INSERT INTO dwarehe (")
			Call AccodadttPar(dttPar, "strSQLElaboraImport", LeggidttPar(dttPar, "strSQLInsert"))
			Call AccodadttPar(dttPar, "strSQLElaboraImport", ")  VALUES (")
			Call AccodadttPar(dttPar, "strSQLElaboraImport", LeggidttPar(dttPar, "strSQLValues"))
            Call AccodadttPar(dttPar, "strSQLElaboraImport", ")")

            ' Every call inserts exactly one row, into the database selected by DBAZI.
            Execute(LeggidttPar(dttPar, "strSQLElaboraImport"), CLE__APP.DBTIPO.DBAZI, Nothing)

			ScriviSuDatabase = True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function CaricaCoddimdCollegati(ByRef dttPar As DataTable, ByRef dttTmp As DataTable, ByRef dsM As DataSet, ByVal dtrDwimpdime As DataRow, ByVal dsTabScen As DataSet, ByVal y As Integer) As Boolean
		Dim dttExcel As New DataTable
		Dim dttDefault As New DataTable
		Dim strNColonna As String = ""
		Dim strValore As String = ""
		Dim strNomeSub As String = ""

		Try
			' y picks one numbered set of columns: with y = 2 the code is read from
			' scd_coddimdas2, the cell from scd_idcellaas2 and the constant from scd_valcostanas2.
			' A code of 0 skips the whole set and still returns True.
			If NTSCInt(dtrDwimpdime("scd_coddimdas" & y)) <> 0 Then

				strNColonna = NTSCStr(dtrDwimpdime("scd_coddimdas" & y))

				If NTSCStr(dtrDwimpdime("scd_idcellaas" & y)) <> "" Then
					' The same cell id is used as both the start and the end of the range, so
					' LeggiExcel queries a single cell, for example [Foglio$B3:B3].
					Call ScrividttPar(dttPar, "strRigaExcel", NTSCStr(dtrDwimpdime("scd_idcellaas" & y)))
					Call ScrividttPar(dttPar, "strColonnaExcel", NTSCStr(dtrDwimpdime("scd_idcellaas" & y)))
					If LeggiExcel(dttPar, dsTabScen, dttExcel) = False Then Return False
					' Rows(0) needs at least one row. When LeggiExcel fails it leaves dttExcel
					' empty, so False is returned before this line.
					strValore = NTSCStr(dttExcel.Rows(0).Item(0))
				Else
					' When no cell is given, the constant value is used, and it may be empty.
					strValore = NTSCStr(dtrDwimpdime("scd_valcostanas" & y))
				End If
				' The new column is named after the code. dttTmp must already have a row 0, and
				' adding a column name that already exists throws, which ends up as an
				' NTSException.
				dttTmp.Columns.Add(strNColonna)
				dttTmp.Rows(0).Item(strNColonna) = strValore
				dttTmp.AcceptChanges()

            End If
			CaricaCoddimdCollegati = True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try

	End Function

    Public Overridable Function LeggiExcel(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dttOut As DataTable) As Boolean
        Dim cnTmp As System.Data.OleDb.OleDbConnection = Nothing
        Dim dadTmp As System.Data.OleDb.OleDbDataAdapter = Nothing

        Dim strSQL As String = ""

        Try
            ' A missing file is reported in strErrImport and ends the read before any connection
            ' is created.
            If System.IO.File.Exists(LeggidttPar(dttPar, "strImportDataSource")) = False Then
                Call AccodadttPar(dttPar, "strErrImport", oApp.Tr(Me, 130776340082700335, "Il file di Excel |" & LeggidttPar(dttPar, "strImportDataSource") & "| non esiste. Impossibile importare i dati esterni." & vbCrLf))
                LeggiExcel = False
                Exit Function
            End If

            cnTmp = New OleDb.OleDbConnection("Provider=" & LeggidttPar(dttPar, "strImportProvider") & ";Data Source='" & LeggidttPar(dttPar, "strImportDataSource") & _
                "';Extended Properties='" & LeggidttPar(dttPar, "strImportExtendedProperties") & "';")

            ' Eseguo la query verificando prima l'apertura della connessione
            strSQL = "SELECT * FROM ["
            ' With sheet "Dati", row "B3" and column "B3" the query becomes SELECT * FROM
            ' [Dati$B3:B3];. With no sheet name, the row and column are ignored and the brackets
            ' stay empty.
            If LeggidttPar(dttPar, "strFoglioExcel") <> "" Then
                strSQL = strSQL & LeggidttPar(dttPar, "strFoglioExcel")
                strSQL = strSQL & "$"
                If LeggidttPar(dttPar, "strRigaExcel") <> "" Then strSQL = strSQL & LeggidttPar(dttPar, "strRigaExcel")
                If LeggidttPar(dttPar, "strColonnaExcel") <> "" Then
                    strSQL = strSQL & ":"
                    strSQL = strSQL & LeggidttPar(dttPar, "strColonnaExcel")
                End If
            End If
            strSQL = strSQL & "];"

            dadTmp = New OleDbDataAdapter(strSQL, cnTmp)
            ' Riempio i dataset
            Try
                cnTmp.Open()
                dadTmp.Fill(dttOut)
                cnTmp.Close()
            Catch Err As System.Data.OleDb.OleDbException
                cnTmp.Close()
                dadTmp.Dispose()
                Call AccodadttPar(dttPar, "strErrImport", oApp.Tr(Me, 129272224442258247, "Errore |" & Err.Message & "| durante l'apertura del file di Excel |" & LeggidttPar(dttPar, "strImportDataSource") & _
                                  "|. Controllare che il file sia corretto e contenga il foglio di lavoro di nome '|" & LeggidttPar(dttPar, "strFoglioExcel") & _
                                  "|'." & vbCrLf))
                LeggiExcel = False
                ' The jump skips the line that sets True, so the function returns False.
                GoTo ExitSub
            End Try

            LeggiExcel = True

ExitSub:

        Catch Err As Exception

            ' The query text, instead of a routine name, goes to GestError, so the failing SELECT
            ' appears in the error.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function LeggiAccess(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dttOut As DataTable) As Boolean
        Dim cnTmp As System.Data.OleDb.OleDbConnection = Nothing
        Dim dadTmp As System.Data.OleDb.OleDbDataAdapter = Nothing

        Dim strSQL As String = ""

        Try

            ' Unlike LeggiExcel, this connection uses no extended properties and does not check
            ' that the file exists first.
            cnTmp = New OleDb.OleDbConnection("Provider=" & LeggidttPar(dttPar, "strImportProvider") & ";Data Source=" & LeggidttPar(dttPar, "strImportDataSource") & ";")

            ' Eseguo la query verificando prima l'apertura della connessione
            strSQL = "SELECT " & LeggidttPar(dttPar, "strCampoAccess") & " FROM " & LeggidttPar(dttPar, "strTabellaAccess")

            dadTmp = New OleDbDataAdapter(strSQL, cnTmp)
            ' Riempio i dataset
            Try
                cnTmp.Open()
                dadTmp.Fill(dttOut)
                cnTmp.Close()
            Catch Err As System.Data.OleDb.OleDbException
                cnTmp.Close()
                Call AccodadttPar(dttPar, "strErrImport", oApp.Tr(Me, 129272224484435487, "Errore |" & Err.Message & "| durante l'apertura del file di Access |" & LeggidttPar(dttPar, "strImportDataSource") & _
                                  "|. Controllare che il file sia corretto e contenga la tabella |" & LeggidttPar(dttPar, "strTabellaAccess") & "| e il campo |" & LeggidttPar(dttPar, "strCampoAccess") & _
                                  "|." & vbCrLf))
                LeggiAccess = False
                GoTo ExitSub
            End Try

            LeggiAccess = True

ExitSub:
        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function LeggiSqlServer(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dttOut As DataTable) As Boolean

        Dim dsTmp As System.Data.DataSet = Nothing

        Dim strSQL As String = ""

        Try

            ' Eseguo la query verificando prima l'apertura della connessione
            strSQL = "SELECT " & LeggidttPar(dttPar, "strCampoSqlServer") & " FROM " & LeggidttPar(dttPar, "strTabellaSqlServer")
            ' The query is stored under strSQLElaboraImport before ImportRecordset is called with
            ' the same parameter table.
            Call ScrividttPar(dttPar, "strSQLElaboraImport", strSQL)
            Try
                ' Riempio i dataset
                dsTmp = ImportRecordset(dttPar)
            Catch Err As Exception
                Call AccodadttPar(dttPar, "strErrImport", oApp.Tr(Me, 129279793498250977, "Errore |" & Err.Message & "| durante la connessione al database Sql Server |" & LeggidttPar(dttPar, "strImportDataSource") & _
                                  "|. Controllare che il file sia corretto e contenga la tabella |" & LeggidttPar(dttPar, "strTabellaSqlServer") & "| e il campo |" & LeggidttPar(dttPar, "strCampoSqlServer") & "|."))
                LeggiSqlServer = False
                GoTo ExitSub
            End Try
            ' dttOut is ByRef and is replaced by a copy of the first result table, so the caller
            ' receives a new table object rather than rows added to its own, and the copy's name
            ' is cleared.
            dttOut = dsTmp.Tables(0).Copy
            dttOut.TableName = ""

            LeggiSqlServer = True

ExitSub:
        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

	''' <summary>
	''' This hook has no logic of its own and always returns True. A subclass can override it to add
	''' its own processing.
	''' </summary>
	Public Overridable Function ElaboraImportPers(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
		Dim strNomeSub As String = ""
		Try

			Return True

		Catch Err As Exception

			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Like ElaboraImportPers, this hook only returns True, so an override can add processing at
	''' this point.
	''' </summary>
	Public Overridable Function ElaboraImportDwimpscePers(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
		Dim strNomeSub As String = ""
		Try

			Return True

		Catch Err As Exception

			Throw New NTSException(GestError(Err, Me, strNomeSub, oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function ElaboraImportComponiDate(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			' Only rows of the current company (strDitta) with a non-zero dw_sceprogr are updated.
			' A date is composed only when year, month and day are all non-zero; otherwise
			' 01/01/1900 is written. dw_datord is filled for every scenario except 2 and 11,
			' dw_datini only for scenario 11, and the two WHEN branches of dw_datmov together
			' cover every scenario except 2. For example, scenario 11 with all three parts set
			' gives dw_datord 01/01/1900 and the composed date in dw_datini and dw_datmov.
			strSQL = " UPDATE dwarehe SET " & _
					 " dw_datord = " & _
					 " CASE WHEN (dw_anno <> 0 AND dw_mese <> 0 AND dw_giorno <> 0) THEN " & _
					 "  CASE WHEN NOT (dw_scenario = 2 OR dw_scenario = 11) THEN CAST(STR(dw_anno) + '-' + STR(dw_mese) + '-' + STR(dw_giorno) AS datetime) " & _
					 "   ELSE " & CDataSQL("01/01/1900") & _
					 " END ELSE " & CDataSQL("01/01/1900") & " END, " & _
					 " dw_datini = " & _
					 " CASE WHEN (dw_anno <> 0 AND dw_mese <> 0 AND dw_giorno <> 0) THEN " & _
					 "  CASE WHEN dw_scenario = 11 THEN CAST(STR(dw_anno) + '-' + STR(dw_mese) + '-' + STR(dw_giorno) AS datetime) " & _
					 "   ELSE " & CDataSQL("01/01/1900") & _
					 " END ELSE " & CDataSQL("01/01/1900") & " END, " & _
					 " dw_datmov = " & _
					 " CASE WHEN (dw_anno <> 0 AND dw_mese <> 0 AND dw_giorno <> 0) THEN " & _
					 "  CASE WHEN NOT (dw_scenario = 2 OR dw_scenario = 11) THEN CAST(STR(dw_anno) + '-' + STR(dw_mese) + '-' + STR(dw_giorno) AS datetime)" & _
					 "    WHEN dw_scenario = 11 THEN CAST(STR(dw_anno) + '-' + STR(dw_mese) + '-' + STR(dw_giorno) AS datetime)" & _
					 "    ELSE " & CDataSQL("01/01/1900") & _
					 " END ELSE " & CDataSQL("01/01/1900") & " END" & _
					 " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
					 " AND dw_sceprogr <> 0"

			' This one UPDATE rewrites the three columns for all matching rows, including rows
			' inserted by earlier imports.
			Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			ElaboraImportComponiDate = True

		Catch Err As Exception

			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

End Class
