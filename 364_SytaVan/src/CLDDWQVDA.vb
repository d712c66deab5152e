Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Globalization
Imports SytaVan.CLN__STD

''' <summary>
''' The data class of the data-warehouse analyses (CLEDWQVDA, library BDDWQVDA): the saved
''' analyses of a company (tabdwim, key codditt + tb_coddwim) with their selected dimensions
''' (dwselect), filters (dwfilt), calculated fields (dwcamcal), detail visibility (dwselvis),
''' dashboards (dwcrus) and layouts (dwlayoute); the exclusions of operators and roles (dwescl);
''' the history snapshots (dwimsto and the *sto tables, key + the saving moment, the cells of the
''' result in dwdatisto); the parameter table (cod, val, ref) that the entity hands to the query
''' builder; the selected lists made from a result (tablsel/listsel, tablsar/listsar) and the
''' look-ups behind a result cell (article classes, VAT causal, journal lines, retail documents).
''' </summary>
Public Class CLDDWQVDA
  Inherits CLD__BASE

  ''' <summary>The tables of an analysis with the column that holds its code.</summary>
  Protected ReadOnly arrTabelleDoc As String(,) = {{"dwselect", "ds_coddwim"}, {"dwfilt", "fi_coddwim"}, {"dwcamcal", "cc_coddwim"},
                                                   {"dwselvis", "dsv_coddwim"}, {"dwcrus", "dd_coddwim"}, {"dwlayoute", "dl_coddwim"}}
  ''' <summary>The history copy of each table of arrTabelleDoc, with its column of the saving moment.</summary>
  Protected ReadOnly arrTabelleSto As String(,) = {{"dwselsto", "ds_dataora"}, {"dwfilsto", "fi_dataora"}, {"dwcamsto", "cc_dataora"},
                                                   {"dwsevsto", "dsv_dataora"}, {"", ""}, {"dwlaysto", "dl_dataora"}}

#Region " Parametri (dttPar: cod, val, ref) "
  ''' <summary>The value of strNomevar in dttPar; "" when it is not there.</summary>
  Public Overridable Function LeggidttPar(ByRef dttPar As DataTable, ByVal strNomevar As String) As String
    Try
      Dim arr() As DataRow = dttPar.Select("cod = " & CStrSQL(strNomevar))
      If arr.Length > 0 Then Return NTSCStr(arr(0)!val)
      Return ""
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Adds the row strNomevar = strValorevar to dttPar; strRef "R" marks a value that the callee
  ''' hands back (the builder rewrites it).
  ''' </summary>
  Public Overridable Function CreaRigadttPar(ByRef dttPar As DataTable, ByVal strNomevar As String, ByVal strValorevar As String, Optional ByVal strRef As String = "") As Boolean
    Try
      Dim dtr As DataRow = dttPar.NewRow
      dtr!cod = strNomevar
      dtr!val = NTSCStr(strValorevar)
      dtr!ref = strRef
      dttPar.Rows.Add(dtr)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Analisi "
  ''' <summary>The analyses of the company (tabdwim) as table DWQVDA.</summary>
  Public Overridable Function GetDataApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM tabdwim WHERE codditt = @p0 ORDER BY tb_coddwim"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
      dtt.TableName = "DWQVDA"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The empty structure of DWQVDA for a new analysis.</summary>
  Public Overridable Function GetDataNuovo(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      Dim dtt As DataTable = Nothing
      GetTableStructure("TABDWIM", False, dtt)
      dtt.TableName = "DWQVDA"
      dtt.DataSet.Tables.Remove(dtt)
      ds = New DataSet
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' The analyses of a scenario (all when nScenario is 0) as cod/descr/scenario, ordered by
  ''' strOrderBy (columns of tabdwim only).
  ''' </summary>
  Public Overridable Function GetTabdwim(ByVal strDitta As String, ByVal nScenario As Integer, ByRef dttOut As DataTable, ByVal strOrderBy As String) As Boolean
    Dim strSQL As String = ""
    Try
      If Not System.Text.RegularExpressions.Regex.IsMatch(NTSCStr(strOrderBy), "^\s*[A-Za-z_][A-Za-z0-9_]*(\s+(ASC|DESC))?(\s*,\s*[A-Za-z_][A-Za-z0-9_]*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        strOrderBy = "tb_coddwim"
      End If
      strSQL = "SELECT tb_coddwim AS cod, tb_desdwim AS descr, tb_dwscenario AS scenario, tb_coddwim, tb_desdwim, tb_dwscenario FROM tabdwim WHERE codditt = @p0"
      If nScenario <> 0 Then strSQL &= " AND tb_dwscenario = @p1"
      strSQL &= " ORDER BY " & strOrderBy
      dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, CType(IIf(nScenario <> 0, New Object() {strDitta, nScenario}, New Object() {strDitta}), Object()))
      dttOut.TableName = "TABDWIM"
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' The highest analysis code (column Masscodd of TABDWIM): with nMaxStd 0 over all codes,
  ''' otherwise over the standard ones (up to nMaxStd) and the range nDa..nA.
  ''' </summary>
  Public Overridable Function GetMaxTabdwim(ByVal strDitta As String, ByVal nMaxStd As Integer, ByRef ds As DataSet, ByVal nDa As Integer, ByVal nA As Integer) As Boolean
    Dim strSQL As String = "SELECT MAX(tb_coddwim) AS Masscodd FROM tabdwim WHERE codditt = @p0"
    Try
      If nMaxStd <> 0 Then strSQL &= " AND (tb_coddwim <= @p1 OR tb_coddwim BETWEEN @p2 AND @p3)"
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, CType(IIf(nMaxStd <> 0, New Object() {strDitta, nMaxStd, nDa, nA - 1}, New Object() {strDitta}), Object()))
      dtt.TableName = "TABDWIM"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Deletes the analysis lCoddwim: its selections, filters, calculated fields, visibility,
  ''' dashboards and layouts, and (unless bSoloDettagli) its header and exclusions.
  ''' </summary>
  Public Overridable Function DeleteDoc(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal nTipoScenario As Integer, ByVal bSoloDettagli As Boolean, ByVal dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      For i As Integer = 0 To arrTabelleDoc.GetUpperBound(0)
        strSQL = "DELETE FROM " & arrTabelleDoc(i, 0) & " WHERE codditt = @p0 AND " & arrTabelleDoc(i, 1) & " = @p1"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
      Next
      If Not bSoloDettagli Then
        strSQL = "DELETE FROM dwescl WHERE codditt = @p0 AND dw_coddwim = @p1"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
        strSQL = "DELETE FROM tabdwim WHERE codditt = @p0 AND tb_coddwim = @p1 AND tb_dwscenario = @p2"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, nTipoScenario)
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Saves the analysis of dsAggiorna: the header (TABDWIM, inserted when bNew or missing, else
  ''' updated), then its DWSELECT, DWFILT, DWCAMCAL, DWSELVIS, DWCRUS and DWLAYOUTE rows in place
  ''' of the old ones. TABDIME is the scenario's definition and is not written.
  ''' </summary>
  Public Overridable Function AggiornaDoc(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal nTipoScenario As Integer, ByVal bNew As Boolean, ByRef dsAggiorna As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      Dim dttTesta As DataTable = dsAggiorna.Tables("TABDWIM")
      If dttTesta Is Nothing OrElse dttTesta.Rows.Count = 0 Then Return False
      Dim bEsiste As Boolean = OpenRecordsetPar("SELECT tb_coddwim FROM tabdwim WHERE codditt = @p0 AND tb_coddwim = @p1",
                                                CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim).Rows.Count > 0
      If bNew And bEsiste Then Return False
      If bEsiste Then
        ExecutePar("DELETE FROM tabdwim WHERE codditt = @p0 AND tb_coddwim = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
      End If
      dttTesta.Rows(0)!codditt = strDitta
      dttTesta.Rows(0)!tb_coddwim = lCoddwim
      dttTesta.Rows(0)!tb_dwscenario = nTipoScenario
      InserisciRighe("tabdwim", dttTesta, strDitta)

      DeleteDoc(strDitta, lCoddwim, nTipoScenario, True, Nothing)
      For Each strTab As String In New String() {"DWSELECT", "DWFILT", "DWCAMCAL", "DWSELVIS", "DWCRUS", "DWLAYOUTE"}
        If dsAggiorna.Tables.Contains(strTab) Then InserisciRighe(strTab.ToLower, dsAggiorna.Tables(strTab), strDitta)
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Inserts the rows of dtt (not deleted) into strTabella, with the columns the table has
  ''' (unbound xx_ columns are left out) and codditt set to strDitta.
  ''' </summary>
  Protected Overridable Sub InserisciRighe(ByVal strTabella As String, ByVal dtt As DataTable, ByVal strDitta As String)
    Dim dttStru As DataTable = Nothing
    GetTableStructure(strTabella, False, dttStru)
    Dim lstCol As New List(Of String)
    For Each dc As DataColumn In dttStru.Columns
      If dtt.Columns.Contains(dc.ColumnName) OrElse dc.ColumnName.ToLower = "codditt" Then lstCol.Add(dc.ColumnName)
    Next
    Dim strPar As String = ""
    For i As Integer = 0 To lstCol.Count - 1
      strPar &= IIf(i = 0, "", ", ").ToString & "@p" & i
    Next
    Dim strSQL As String = "INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol.ToArray) & ") VALUES (" & strPar & ")"
    For Each dtr As DataRow In dtt.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      Dim arrVal(lstCol.Count - 1) As Object
      For i As Integer = 0 To lstCol.Count - 1
        If lstCol(i).ToLower = "codditt" Then
          arrVal(i) = strDitta
        Else
          arrVal(i) = ValoreColonna(dtr(lstCol(i)), dttStru.Columns(lstCol(i)).DataType)
        End If
      Next
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, arrVal)
    Next
  End Sub

  ''' <summary>A cell value in the type of the table's column (DBNull stays DBNull).</summary>
  Protected Overridable Function ValoreColonna(ByVal oVal As Object, ByVal tipo As Type) As Object
    If oVal Is Nothing OrElse IsDBNull(oVal) Then Return DBNull.Value
    If tipo Is GetType(String) Then Return NTSCStr(oVal)
    If tipo Is GetType(Integer) Then Return NTSCInt(oVal)
    If tipo Is GetType(Decimal) Then Return NTSCDec(oVal)
    If tipo Is GetType(Date) Then Return NTSCDate(oVal)
    Return oVal
  End Function

  ''' <summary>The exclusions of operators and roles (DWESCL) of lCoddwim, of all analyses when -1.</summary>
  Public Overridable Function GetLimitazioni(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM dwescl WHERE codditt = @p0"
    Try
      If lCoddwim <> -1 Then strSQL &= " AND dw_coddwim = @p1"
      strSQL &= " ORDER BY dw_coddwim, dw_opnome, dw_ruolo"
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, CType(IIf(lCoddwim <> -1, New Object() {strDitta, lCoddwim}, New Object() {strDitta}), Object()))
      dtt.TableName = "DWESCL"
      If ds Is Nothing Then ds = New DataSet
      If ds.Tables.Contains("DWESCL") Then ds.Tables.Remove("DWESCL")
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Makes the table tabdime (the dimensions and facts of the scenarios) when the database does
  ''' not have it yet.
  ''' </summary>
  Public Overridable Function CreaTabdime() As Boolean
    Dim strSQL As String = "SELECT COUNT(*) FROM information_schema.tables WHERE table_name = @p0"
    Try
      If NTSCInt(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, "tabdime").Rows(0)(0)) > 0 Then Return True
      strSQL = "CREATE TABLE tabdime (tb_scenario integer NOT NULL, tb_coddimd integer NOT NULL, tb_desdimd varchar(60), tb_gruppo integer," &
               " tb_fieldname varchar(255), tb_fieldnamd varchar(255), tb_alias varchar(60), tb_tipo varchar(1), tb_ndec varchar(2)," &
               " tb_flcombo varchar(1), tb_valtipo text, PRIMARY KEY (tb_scenario, tb_coddimd))"
      Execute(strSQL)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Storico "
  ''' <summary>The snapshots of lCoddwim (DWIMSTO), the latest first.</summary>
  Public Overridable Function GetDwimsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM dwimsto WHERE codditt = @p0 AND tb_coddwim = @p1 ORDER BY tb_dataora DESC"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
      dtt.TableName = "DWIMSTO"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The snapshot strDataora of lCoddwim (DWIMSTO, no row when there is none).</summary>
  Public Overridable Function CheckDwimsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM dwimsto WHERE codditt = @p0 AND tb_coddwim = @p1 AND tb_dataora = @p2"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, strDataora)
      dtt.TableName = "DWIMSTO"
      ds.Tables.Add(dtt)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Writes the snapshot header of lCoddwim taken at strDataora by strUtente (DWIMSTO, from
  ''' tabdwim) and copies its selections, filters, calculated fields, visibility and layouts into
  ''' their history tables.
  ''' </summary>
  Public Overridable Function SalvaStorico(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByVal strUtente As String, ByVal dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "INSERT INTO dwimsto (codditt, tb_coddwim, tb_dataora, tb_desdwim, tb_dwscenario, tb_dwtipo, tb_camcalc, tb_solofsel, tb_dwimnote, tb_multid, tb_selwherem, tb_opnome, tb_note1)" &
               " SELECT codditt, tb_coddwim, @p2, tb_desdwim, tb_dwscenario, tb_dwtipo, tb_camcalc, tb_solofsel, tb_dwimnote, tb_multid, tb_selwherem, @p3, ''" &
               " FROM tabdwim WHERE codditt = @p0 AND tb_coddwim = @p1"
      If ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, strDataora, strUtente) = 0 Then Return False
      For i As Integer = 0 To arrTabelleDoc.GetUpperBound(0)
        If arrTabelleSto(i, 0) = "" Then Continue For
        Dim dttStru As DataTable = Nothing
        GetTableStructure(arrTabelleDoc(i, 0), False, dttStru)
        Dim lstCol As New List(Of String)
        For Each dc As DataColumn In dttStru.Columns
          lstCol.Add(dc.ColumnName)
        Next
        strSQL = "INSERT INTO " & arrTabelleSto(i, 0) & " (" & String.Join(", ", lstCol.ToArray) & ", " & arrTabelleSto(i, 1) & ")" &
                 " SELECT " & String.Join(", ", lstCol.ToArray) & ", @p2 FROM " & arrTabelleDoc(i, 0) & " WHERE codditt = @p0 AND " & arrTabelleDoc(i, 1) & " = @p1"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, strDataora)
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Writes a batch of result cells of the snapshot (DWDATISTO rows of ds) for strDitta.</summary>
  Public Overridable Function SalvaStoricoDwdatisto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByVal strUtente As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "INSERT INTO dwdatisto (codditt, dds_coddwim, dds_dataora, dds_idrk, dds_nomecol, dds_valcol) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)"
    Try
      For Each dtr As DataRow In ds.Tables("DWDATISTO").Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, strDataora, NTSCInt(dtr!dds_idrk), NTSCStr(dtr!dds_nomecol), NTSCStr(dtr!dds_valcol))
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The cells of the snapshot (DWDATISTO) by row and in the order they were saved.</summary>
  Public Overridable Function CaricaStorico(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM dwdatisto WHERE codditt = @p0 AND dds_coddwim = @p1 AND dds_dataora = @p2 ORDER BY dds_idrk, dds_id"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, strDataora)
      dtt.TableName = "DWDATISTO"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Dettaglio e look-up "
  ''' <summary>
  ''' The detail rows behind a cell: strSQL (the builder's query, @p0 the company and @p1 the
  ''' scenario) limited to nMaxRighe rows, as table DETT.
  ''' </summary>
  Public Overridable Function GetDettCellDblClick(ByVal strDitta As String, ByVal nTipoScenario As Integer, ByVal strSQL As String, ByRef ds As DataSet, ByVal nMaxRighe As Integer) As Boolean
    Try
      ds = New DataSet
      If NTSCStr(strSQL).Trim = "" Then Return False
      Dim dtt As DataTable = OpenRecordsetPar("SELECT TOP " & Math.Max(nMaxRighe, 1).ToString(CultureInfo.InvariantCulture) & " * FROM (" & strSQL & ") dett",
                                              CLE__APP.DBTIPO.DBAZI, strDitta, nTipoScenario)
      dtt.TableName = "DETT"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The description of an article class: the deepest level given (1 to 5 codes).</summary>
  Public Overridable Function GetArtclasDescr(ByVal strDitta As String, ByVal strCod1 As String, ByVal strCod2 As String, ByVal strCod3 As String,
                                              ByVal strCod4 As String, ByVal strCod5 As String) As String
    Dim strSQL As String = ""
    Try
      Dim arrCod() As String = {strCod1, strCod2, strCod3, strCod4, strCod5}
      Dim nLiv As Integer = 0
      For i As Integer = 0 To 4
        If NTSCStr(arrCod(i)).Trim <> "" Then nLiv = i + 1 Else Exit For
      Next
      If nLiv = 0 Then Return ""
      Dim lstPar As New List(Of Object) From {strDitta}
      strSQL = "SELECT acl_descla" & nLiv & " FROM artclas" & nLiv & " WHERE codditt = @p0"
      For i As Integer = 1 To nLiv
        strSQL &= " AND acl_codcla" & i & " = @p" & i
        lstPar.Add(NTSCStr(arrCod(i - 1)).Trim)
      Next
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
      If dtt.Rows.Count = 0 Then Return ""
      Return NTSCStr(dtt.Rows(0)(0))
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The company a look-up reads: the row's one when given, else the current one.</summary>
  Protected Overridable Function DittaLettura(ByVal strDittaCorrente As String, ByVal strDittaAttuale As String) As String
    Return IIf(NTSCStr(strDittaAttuale).Trim = "", strDittaCorrente, strDittaAttuale).ToString
  End Function

  ''' <summary>The VAT lines (causal, VAT code) of the registration strDatReg/strNumReg (PRINOT).</summary>
  Public Overridable Function GetCausaleIva(ByVal strDittaCorrente As String, ByVal strDittaAttuale As String, ByVal strDatReg As String, ByVal strNumReg As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT pn_causale, pn_codiva, pn_riga FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2 AND pn_codiva <> 0 ORDER BY pn_riga"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, DittaLettura(strDittaCorrente, strDittaAttuale), NTSCDate(strDatReg), NTSCInt(strNumReg))
      dtt.TableName = "PRINOT"
      ds.Tables.Add(dtt)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>As GetCausaleIva, with the causal's description (tabcaus).</summary>
  Public Overridable Function GetCausaleIvaJoin(ByVal strDittaCorrente As String, ByVal strDittaAttuale As String, ByVal strDatReg As String, ByVal strNumReg As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT prinot.pn_causale, prinot.pn_codiva, prinot.pn_riga, tabcaus.tb_descaus FROM prinot" &
                           " LEFT JOIN tabcaus ON tabcaus.tb_codcaus = prinot.pn_causale" &
                           " WHERE prinot.codditt = @p0 AND prinot.pn_datreg = @p1 AND prinot.pn_numreg = @p2 AND prinot.pn_codiva <> 0 ORDER BY prinot.pn_riga"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, DittaLettura(strDittaCorrente, strDittaAttuale), NTSCDate(strDatReg), NTSCInt(strNumReg))
      dtt.TableName = "PRINOT"
      ds.Tables.Add(dtt)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The journal lines of registration strProgr (pn_numreg) as PRINOT.</summary>
  Public Overridable Function GetPrinot(ByVal strDittaCorrente As String, ByVal strDittaAttuale As String, ByVal strProgr As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM prinot WHERE codditt = @p0 AND pn_numreg = @p1 ORDER BY pn_datreg, pn_riga"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, DittaLettura(strDittaCorrente, strDittaAttuale), NTSCInt(strProgr))
      dtt.TableName = "PRINOT"
      ds.Tables.Add(dtt)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>As GetPrinot, the lines of the registration that carry a cost centre (analytic accounting).</summary>
  Public Overridable Function GetPrinotCADC(ByVal strDittaCorrente As String, ByVal strDittaAttuale As String, ByVal strProgr As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM prinot WHERE codditt = @p0 AND pn_numreg = @p1 AND pn_codccos <> 0 ORDER BY pn_datreg, pn_riga"
    Try
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, DittaLettura(strDittaCorrente, strDittaAttuale), NTSCInt(strProgr))
      dtt.TableName = "PRINOT"
      ds.Tables.Add(dtt)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Makes the selected list nCodLista titled strTitolo from the codes in the first column of dtt:
  ''' an article list (tablsar/listsar) when bArticoli, else a customer/supplier list
  ''' (tablsel/listsel; the codes are leads when bLead). A list of that code is replaced.
  ''' </summary>
  Public Overridable Function CreaListaSelez(ByVal strDitta As String, ByVal bArticoli As Boolean, ByVal nCodLista As Integer, ByVal strTitolo As String,
                                             ByVal strTipoLst As String, ByVal dtt As DataTable, ByVal bLead As Boolean) As Boolean
    Dim strSQL As String = ""
    Try
      If nCodLista <= 0 OrElse dtt Is Nothing OrElse dtt.Columns.Count = 0 Then Return False
      Dim nRiga As Integer = 0
      If bArticoli Then
        ExecutePar("DELETE FROM listsar WHERE codditt = @p0 AND lsa_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista)
        ExecutePar("DELETE FROM tablsar WHERE codditt = @p0 AND tb_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista)
        strSQL = "INSERT INTO tablsar (codditt, tb_codlsar, tb_deslsar, tb_dtcomp) VALUES (@p0, @p1, @p2, @p3)"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista, strTitolo, Now)
        strSQL = "INSERT INTO listsar (codditt, lsa_codlsar, lsa_riga, lsa_codart, lsa_fase) VALUES (@p0, @p1, @p2, @p3, 0)"
        For Each dtr As DataRow In dtt.Rows
          If NTSCStr(dtr(0)).Trim = "" Then Continue For
          nRiga += 1
          ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista, nRiga, NTSCStr(dtr(0)).Trim)
        Next
      Else
        ExecutePar("DELETE FROM listsel WHERE codditt = @p0 AND lse_codlsel = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista)
        ExecutePar("DELETE FROM tablsel WHERE codditt = @p0 AND tb_codlsel = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista)
        strSQL = "INSERT INTO tablsel (codditt, tb_codlsel, tb_deslsel, tb_dtcomp, tb_opnomeinc) VALUES (@p0, @p1, @p2, @p3, @p4)"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista, strTitolo, Now, oApp.User.Nome)
        strSQL = "INSERT INTO listsel (codditt, lse_codlsel, lse_conto, lse_codlead) VALUES (@p0, @p1, @p2, @p3)"
        For Each dtr As DataRow In dtt.Rows
          Dim lCod As Integer = NTSCInt(dtr(0))
          If lCod = 0 Then Continue For
          nRiga += 1
          ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nCodLista, lCod, IIf(bLead, lCod, 0))
        Next
      End If
      Return nRiga > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
#End Region

End Class
