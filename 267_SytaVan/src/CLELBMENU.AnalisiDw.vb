Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' What the data-warehouse analyses entity (139, CLEDWQVDA) calls on the common entity: the
''' scenarios and their dimensions (TABDIME, with the unbound columns of the grids: xx_selez,
''' xx_nascondi, xx_order, xx_valcombo, xx_visdet), the saved analyses and their detail and history
''' tables, the relative dates of the filters, and the query builder (CreaQuery) that turns the
''' selected dimensions, facts, filters and calculated fields into the query on the fact table
''' dwarehe and fills DWAREHE.
''' </summary>
Partial Public Class CLELBMENU

#Region " Caricamenti "
  ''' <summary>Puts dtt into ds (made when Nothing) under strNome, in place of a table of that name.</summary>
  Protected Overridable Sub MettiInDataset(ByRef ds As DataSet, ByVal dtt As DataTable, ByVal strNome As String)
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strNome) Then ds.Tables.Remove(strNome)
    dtt.TableName = strNome
    ds.Tables.Add(dtt)
    dtt.AcceptChanges()
  End Sub

  ''' <summary>Adds the unbound column strNome (type tipo, default oDefault) to dtt and fills it.</summary>
  Protected Overridable Sub AggiungiColonnaUnbound(ByVal dtt As DataTable, ByVal strNome As String, ByVal tipo As Type, ByVal oDefault As Object)
    If Not dtt.Columns.Contains(strNome) Then dtt.Columns.Add(strNome, tipo)
    dtt.Columns(strNome).DefaultValue = oDefault
    For Each dtr As DataRow In dtt.Rows
      If IsDBNull(dtr(strNome)) Then dtr(strNome) = oDefault
    Next
  End Sub

  ''' <summary>The scenarios (TABSCEN) into dsTabScen.</summary>
  Public Overridable Function CheckTabscen(ByRef dsTabScen As DataSet) As Boolean
    Try
      MettiInDataset(dsTabScen, oCldLbme.LeggiTabscen(), "TABSCEN")
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The dimensions and facts of scenario nTipoScenario (TABDIME) with the grids' unbound columns:
  ''' nothing selected (xx_selez N), shown (xx_nascondi N), order 0, combo value blank, detail
  ''' visible (xx_visdet S).
  ''' </summary>
  Public Overridable Function GetTabdime(ByVal nTipoScenario As Integer, ByRef ds As DataSet) As Boolean
    Try
      Dim dtt As DataTable = oCldLbme.LeggiTabdime(nTipoScenario)
      AggiungiColonnaUnbound(dtt, "xx_selez", GetType(String), "N")
      AggiungiColonnaUnbound(dtt, "xx_nascondi", GetType(String), "N")
      AggiungiColonnaUnbound(dtt, "xx_order", GetType(Integer), 0)
      AggiungiColonnaUnbound(dtt, "xx_valcombo", GetType(String), " ")
      AggiungiColonnaUnbound(dtt, "xx_visdet", GetType(String), "S")
      MettiInDataset(ds, dtt, "TABDIME")
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The analysis lCoddwim (TABDWIM), only when of scenario nTipoScenario if bFiltraScenario.</summary>
  Public Overridable Function GetTabdwim(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal nTipoScenario As Integer, ByVal bFiltraScenario As Boolean, ByRef ds As DataSet) As Boolean
    Try
      MettiInDataset(ds, oCldLbme.LeggiTabdwim(strDitta, lCoddwim, nTipoScenario, bFiltraScenario), "TABDWIM")
      Return ds.Tables("TABDWIM").Rows.Count > 0
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>One table of analysis lCoddwim (live, or the history snapshot strDataora) into ds as strNome.</summary>
  Protected Overridable Function CaricaDw(ByVal strTabella As String, ByVal strColCod As String, ByVal strDitta As String, ByVal lCoddwim As Integer,
                                          ByVal strColDataora As String, ByVal strDataora As String, ByVal strOrderBy As String, ByRef ds As DataSet) As Boolean
    Try
      MettiInDataset(ds, oCldLbme.LeggiDwAnalisi(strTabella, strColCod, strDitta, lCoddwim, strColDataora, strDataora, strOrderBy), strTabella.ToUpper)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overridable Function GetDwselect(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwselect", "ds_coddwim", strDitta, lCoddwim, "", "", "ds_order, ds_coddimd", ds)
  End Function

  Public Overridable Function GetDwselsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwselsto", "ds_coddwim", strDitta, lCoddwim, "ds_dataora", strDataora, "ds_order, ds_coddimd", ds)
  End Function

  Public Overridable Function GetDwimsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwimsto", "tb_coddwim", strDitta, lCoddwim, "tb_dataora", strDataora, "tb_coddwim", ds)
  End Function

  Public Overridable Function GetDwlayoute(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwlayoute", "dl_coddwim", strDitta, lCoddwim, "", "", "dl_progr", ds)
  End Function

  Public Overridable Function GetDwlaysto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwlaysto", "dl_coddwim", strDitta, lCoddwim, "dl_dataora", strDataora, "dl_progr", ds)
  End Function

  Public Overridable Function GetDwselvis(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwselvis", "dsv_coddwim", strDitta, lCoddwim, "", "", "dsv_coddimd", ds)
  End Function

  Public Overridable Function GetDwsevsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    Return CaricaDw("dwsevsto", "dsv_coddwim", strDitta, lCoddwim, "dsv_dataora", strDataora, "dsv_coddimd", ds)
  End Function

  ''' <summary>The dashboards (DWCRUS) of analysis lCoddwim, of all the company's analyses when bTutte.</summary>
  Public Overridable Function GetDwcrus(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal bTutte As Boolean, ByRef ds As DataSet) As Boolean
    Try
      MettiInDataset(ds, oCldLbme.LeggiDwcrus(strDitta, CInt(IIf(bTutte, 0, lCoddwim))), "DWCRUS")
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The calculated fields (DWCAMCAL) with the grid's unbound xx_tipocalcolo.</summary>
  Public Overridable Function CaricaCalc(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    If Not CaricaDw("dwcamcal", "cc_coddwim", strDitta, lCoddwim, "", "", "cc_progr", ds) Then Return False
    AggiungiColonnaUnbound(ds.Tables("DWCAMCAL"), "xx_tipocalcolo", GetType(String), "")
    ds.Tables("DWCAMCAL").AcceptChanges()
    Return True
  End Function

  Public Overridable Function CaricaDwcamsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    If Not CaricaDw("dwcamsto", "cc_coddwim", strDitta, lCoddwim, "cc_dataora", strDataora, "cc_progr", ds) Then Return False
    AggiungiColonnaUnbound(ds.Tables("DWCAMSTO"), "xx_tipocalcolo", GetType(String), "")
    ds.Tables("DWCAMSTO").AcceptChanges()
    Return True
  End Function

  ''' <summary>The filters (DWFILT) with the grid's unbound xx_valore and xx_alias.</summary>
  Public Overridable Function CaricaFiltri(ByVal strDitta As String, ByVal lCoddwim As Integer, ByRef ds As DataSet) As Boolean
    If Not CaricaDw("dwfilt", "fi_coddwim", strDitta, lCoddwim, "", "", "fi_progr", ds) Then Return False
    AggiungiColonnaUnbound(ds.Tables("DWFILT"), "xx_valore", GetType(String), "")
    AggiungiColonnaUnbound(ds.Tables("DWFILT"), "xx_alias", GetType(String), "")
    ds.Tables("DWFILT").AcceptChanges()
    Return True
  End Function

  Public Overridable Function CaricaDwfilsto(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal strDataora As String, ByRef ds As DataSet) As Boolean
    If Not CaricaDw("dwfilsto", "fi_coddwim", strDitta, lCoddwim, "fi_dataora", strDataora, "fi_progr", ds) Then Return False
    AggiungiColonnaUnbound(ds.Tables("DWFILSTO"), "xx_valore", GetType(String), "")
    AggiungiColonnaUnbound(ds.Tables("DWFILSTO"), "xx_alias", GetType(String), "")
    ds.Tables("DWFILSTO").AcceptChanges()
    Return True
  End Function

  ''' <summary>The extra-field captions (TABAEXT) of record type strTipo; True when the company has them.</summary>
  Public Overridable Function GetTabaext(ByVal strDitta As String, ByVal strTipo As String, ByRef ds As DataSet) As Boolean
    Try
      MettiInDataset(ds, oCldLbme.LeggiTabaext(strDitta, strTipo), "TABAEXT")
      Return ds.Tables("TABAEXT").Rows.Count > 0
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Marks in TABDIME the dimensions of a saved selection (DWSELECT): selected, with its order
  ''' and combo value; the others unselected.
  ''' </summary>
  Public Overridable Function CaricaUpdateTabdime(ByVal dttTabdime As DataTable, ByVal dttDwselect As DataTable) As Boolean
    Try
      For Each dtr As DataRow In dttTabdime.Rows
        Dim arr() As DataRow = dttDwselect.Select("ds_coddimd = " & NTSCInt(dtr!tb_coddimd))
        If arr.Length > 0 Then
          dtr!xx_selez = "S"
          dtr!xx_order = NTSCInt(arr(0)!ds_order)
          dtr!xx_valcombo = IIf(NTSCStr(arr(0)!ds_valcombo) = "", " ", NTSCStr(arr(0)!ds_valcombo))
        Else
          dtr!xx_selez = "N"
          dtr!xx_order = 0
        End If
      Next
      dttTabdime.AcceptChanges()
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Sets the detail visibility (xx_visdet) of the TABDIME rows saved in DWSELVIS; the others keep theirs.</summary>
  Public Overridable Function AggiornaTabdimeVisDet(ByVal dttTabdime As DataTable, ByVal dttDwselvis As DataTable) As Boolean
    Try
      For Each dtr As DataRow In dttDwselvis.Rows
        For Each dtrDime As DataRow In dttTabdime.Select("tb_coddimd = " & NTSCInt(dtr!dsv_coddimd))
          dtrDime!xx_visdet = IIf(NTSCStr(dtr!dsv_visdet).Trim = "", "S", NTSCStr(dtr!dsv_visdet))
        Next
      Next
      dttTabdime.AcceptChanges()
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region

#Region " Date dei filtri "
  ''' <summary>
  ''' The date (dd/MM/yyyy) of a filter value: a date as it stands, or a relative one counted from
  ''' oDataRif (today when Nothing): OGGI, INIMESE, FINMESE, INIANNO, FINANNO, each optionally
  ''' followed by +n or -n days (OGGI-30). Anything else sets strMsg and gives "".
  ''' </summary>
  Public Overridable Function ConvertiInData(ByVal oDataRif As Object, ByVal strValore As String, ByRef strMsg As String) As String
    strMsg = ""
    Try
      Dim dtRif As Date = IIf(oDataRif Is Nothing OrElse IsDBNull(oDataRif), Date.Today, NTSCDate(oDataRif))
      Dim strVal As String = NTSCStr(strValore).Trim.ToUpper
      Dim dtOut As Date
      If strVal = "" Then Return ""
      If Date.TryParseExact(strVal, New String() {"dd/MM/yyyy", "d/M/yyyy", "yyyy-MM-dd", "yyyyMMdd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, dtOut) Then
        Return dtOut.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
      End If
      Dim m As Match = Regex.Match(strVal, "^(OGGI|INIMESE|FINMESE|INIANNO|FINANNO)\s*(([+-])\s*(\d+))?$")
      If Not m.Success Then
        strMsg = oApp.Tr(Me, 139000000000000001, "Valore non riconosciuto come data: |" & strValore & "|")
        Return ""
      End If
      Select Case m.Groups(1).Value
        Case "OGGI" : dtOut = dtRif
        Case "INIMESE" : dtOut = New Date(dtRif.Year, dtRif.Month, 1)
        Case "FINMESE" : dtOut = New Date(dtRif.Year, dtRif.Month, 1).AddMonths(1).AddDays(-1)
        Case "INIANNO" : dtOut = New Date(dtRif.Year, 1, 1)
        Case "FINANNO" : dtOut = New Date(dtRif.Year, 12, 31)
      End Select
      If m.Groups(2).Success Then
        dtOut = dtOut.AddDays(CInt(m.Groups(4).Value) * IIf(m.Groups(3).Value = "-", -1, 1))
      End If
      Return dtOut.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return ""
    End Try
  End Function
#End Region

#Region " Query "
  ''' <summary>Writes strValore as the value of strNome in dttPar (adding the row when missing).</summary>
  Protected Overridable Sub ScriviParDw(ByVal dttPar As DataTable, ByVal strNome As String, ByVal strValore As String)
    Dim arr() As DataRow = dttPar.Select("cod = " & CStrSQL(strNome))
    If arr.Length > 0 Then
      arr(0)!val = strValore
    Else
      dttPar.Rows.Add(New Object() {strNome, strValore, "R"})
    End If
    dttPar.AcceptChanges()
  End Sub

  Protected Overridable Function LeggiParDw(ByVal dttPar As DataTable, ByVal strNome As String) As String
    Dim arr() As DataRow = dttPar.Select("cod = " & CStrSQL(strNome))
    If arr.Length = 0 Then Return ""
    Return NTSCStr(arr(0)!val)
  End Function

  ''' <summary>Whether tb_tipo is a number (N, Q quantity, P price, I amount, V, L currency amounts).</summary>
  Protected Overridable Function TipoDwNumerico(ByVal strTipo As String) As Boolean
    Return "NQPIVL".Contains(NTSCStr(strTipo).Trim.ToUpper) AndAlso NTSCStr(strTipo).Trim <> ""
  End Function

  ''' <summary>A filter value as an SQL literal of the dimension's type (dates through ConvertiInData).</summary>
  Protected Overridable Function LiteraleDw(ByVal strValore As String, ByVal strTipo As String, ByRef strErr As String) As String
    Select Case NTSCStr(strTipo).Trim.ToUpper
      Case "D"
        Dim strMsg As String = ""
        Dim strData As String = ConvertiInData(Nothing, strValore, strMsg)
        If strMsg <> "" Then strErr &= strMsg & vbCrLf
        Return CDataSQL(Date.ParseExact(IIf(strData = "", "01/01/1900", strData), "dd/MM/yyyy", CultureInfo.InvariantCulture))
      Case Else
        If TipoDwNumerico(strTipo) Then Return CDblSQL(strValore)
        Return CStrSQL(strValore)
    End Select
  End Function

  ''' <summary>
  ''' The query of an analysis. From dsAggiorna: TABDIME (the scenario's dimensions and facts:
  ''' tb_fieldname the column of the fact table, tb_fieldnamd its description, tb_alias the
  ''' result's column, tb_gruppo 5 for facts), DWSELECT (the selected ones, by ds_order, with
  ''' ds_valcombo: C code, D description, otherwise code - description), DWFILT (conditions) and
  ''' DWCAMCAL (calculated columns over the aliases). From dttPar: strDitta, nTipoScenario,
  ''' strSQLFromScenario (the FROM of a user scenario, dwarehe otherwise), bTop0 (structure only),
  ''' bEscludiValZero (no rows whose facts are all zero) and bCellDblClick (the query is the detail
  ''' one, strSQLV). Dimensions are grouped and facts summed; the query (@p0 company, @p1
  ''' scenario) goes back in dttPar as strSQLH or strSQLV, and its rows into dsDwarehe (DWAREHE)
  ''' when dsDwarehe is given (a new DataSet when Nothing). False when nothing is selected.
  ''' </summary>
  Public Overridable Function CreaQuery(ByVal dsAggiorna As DataSet, ByRef dsDwarehe As DataSet, ByRef dttPar As DataTable) As Boolean
    Dim strSQL As String = ""
    Dim strErr As String = ""
    Try
      Dim strDitta As String = LeggiParDw(dttPar, "strDitta")
      Dim nScenario As Integer = NTSCInt(LeggiParDw(dttPar, "nTipoScenario"))
      Dim bCell As Boolean = LeggiParDw(dttPar, "bCellDblClick") = "-1"
      Dim strFrom As String = LeggiParDw(dttPar, "strSQLFromScenario").Trim
      If strFrom = "" Then strFrom = "dwarehe"
      Dim dttDime As DataTable = dsAggiorna.Tables("TABDIME")
      Dim dttSel As DataTable = dsAggiorna.Tables("DWSELECT")
      If dttDime Is Nothing OrElse dttSel Is Nothing OrElse dttSel.Rows.Count = 0 Then Return False

      Dim lstCol As New List(Of String)
      Dim lstGroup As New List(Of String)
      Dim lstFatti As New List(Of String)
      For Each dtrSel As DataRow In dttSel.Select("", "ds_order, ds_coddimd")
        Dim dtrDime As DataRow = RigaTabdime(dttDime, NTSCInt(dtrSel!ds_coddimd), nScenario)
        If dtrDime Is Nothing Then Continue For
        Dim strCampo As String = NTSCStr(dtrDime!tb_fieldname).Trim
        Dim strAlias As String = "[" & NTSCStr(dtrDime!tb_alias).Trim.Replace("]", "") & "]"
        If strCampo = "" Or strAlias = "[]" Then Continue For
        If NTSCInt(dtrDime!tb_gruppo) = 5 Then
          lstCol.Add("SUM(" & strCampo & ") AS " & strAlias)
          lstFatti.Add("SUM(" & strCampo & ")")
        Else
          Dim strExpr As String = strCampo
          Dim strDescr As String = CampoDescrizione(NTSCStr(dtrDime!tb_fieldnamd), strFrom)
          If strDescr <> "" Then
            Select Case NTSCStr(dtrSel!ds_valcombo).Trim.ToUpper
              Case "C"
              Case "D" : strExpr = strDescr
              Case Else : strExpr = "CONCAT(" & strCampo & ", ' - ', " & strDescr & ")"
            End Select
          End If
          lstCol.Add(strExpr & " AS " & strAlias)
          lstGroup.Add(strExpr)
        End If
      Next
      If lstCol.Count = 0 Then Return False

      Dim strWhere As String = " WHERE dwarehe.codditt = @p0 AND dwarehe.dw_scenario = @p1"
      Dim dttFil As DataTable = dsAggiorna.Tables("DWFILT")
      If dttFil IsNot Nothing Then
        For Each dtrFil As DataRow In dttFil.Rows
          If dtrFil.RowState = DataRowState.Deleted Then Continue For
          Dim dtrDime As DataRow = RigaTabdime(dttDime, NTSCInt(dtrFil!fi_coddimd), nScenario)
          If dtrDime Is Nothing OrElse NTSCStr(dtrDime!tb_fieldname).Trim = "" Then Continue For
          Dim strCond As String = CondizioneFiltro(dtrFil, NTSCStr(dtrDime!tb_fieldname).Trim, NTSCStr(dtrDime!tb_tipo), strErr)
          If strCond <> "" Then strWhere &= " AND " & strCond
        Next
      End If

      strSQL = "SELECT " & IIf(LeggiParDw(dttPar, "bTop0") = "-1", "TOP 0 ", "").ToString & String.Join(", ", lstCol.ToArray) & " FROM " & strFrom & strWhere
      If lstGroup.Count > 0 Then strSQL &= " GROUP BY " & String.Join(", ", lstGroup.ToArray)
      If LeggiParDw(dttPar, "bEscludiValZero") = "-1" AndAlso lstFatti.Count > 0 Then
        strSQL &= " HAVING " & String.Join(" OR ", lstFatti.ConvertAll(Function(s) "COALESCE(" & s & ", 0) <> 0").ToArray)
      End If
      If lstGroup.Count > 0 Then strSQL &= " ORDER BY " & String.Join(", ", lstGroup.ToArray)
      ScriviParDw(dttPar, IIf(bCell, "strSQLV", "strSQLH").ToString, strSQL)

      Dim dtt As DataTable = oCldLbme.LeggiQueryDw(strSQL, strDitta, nScenario)
      AggiungiCampiCalcolati(dtt, dsAggiorna.Tables("DWCAMCAL"), strErr)
      If strErr <> "" Then ScriviParDw(dttPar, "strErr", strErr)
      If dsDwarehe Is Nothing Then dsDwarehe = New DataSet
      MettiInDataset(dsDwarehe, dtt, "DWAREHE")
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, strSQL, oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The TABDIME row of a code, of the scenario when TABDIME holds several.</summary>
  Protected Overridable Function RigaTabdime(ByVal dttDime As DataTable, ByVal nCoddimd As Integer, ByVal nScenario As Integer) As DataRow
    Dim arr() As DataRow = dttDime.Select("tb_coddimd = " & nCoddimd & " AND tb_scenario = " & nScenario)
    If arr.Length = 0 Then arr = dttDime.Select("tb_coddimd = " & nCoddimd)
    If arr.Length = 0 Then Return Nothing
    Return arr(0)
  End Function

  ''' <summary>
  ''' The description column of a dimension when the query can read it: a CASE expression, or a
  ''' column of a table the FROM names; "" otherwise (the code is shown).
  ''' </summary>
  Protected Overridable Function CampoDescrizione(ByVal strFieldnamd As String, ByVal strFrom As String) As String
    strFieldnamd = NTSCStr(strFieldnamd).Trim
    If strFieldnamd = "" Then Return ""
    If strFieldnamd.ToUpper.StartsWith("CASE WHEN") Then Return strFieldnamd
    Dim nPunto As Integer = strFieldnamd.IndexOf(".")
    If nPunto <= 0 Then Return ""
    Dim strTab As String = strFieldnamd.Substring(0, nPunto)
    If Regex.IsMatch(strFrom, "\b" & Regex.Escape(strTab) & "\b", RegexOptions.IgnoreCase) Then Return strFieldnamd
    Return ""
  End Function

  ''' <summary>
  ''' The condition of a filter row on strCampo: fi_null S tests for no value; otherwise
  ''' fi_tipocond (=, <>, >, <, >=, <=, Like, Compreso = between fi_val1 and fi_val2) on fi_val1;
  ''' fi_not S negates it.
  ''' </summary>
  Protected Overridable Function CondizioneFiltro(ByVal dtrFil As DataRow, ByVal strCampo As String, ByVal strTipo As String, ByRef strErr As String) As String
    Dim strCond As String
    If NTSCStr(dtrFil!fi_null).Trim.ToUpper = "S" Then
      strCond = strCampo & " IS NULL"
    Else
      Dim strOp As String = NTSCStr(dtrFil!fi_tipocond).Trim.ToUpper
      Dim strVal1 As String = NTSCStr(dtrFil!fi_val1)
      Select Case strOp
        Case "COMPRESO"
          strCond = strCampo & " BETWEEN " & LiteraleDw(strVal1, strTipo, strErr) & " AND " & LiteraleDw(NTSCStr(dtrFil!fi_val2), strTipo, strErr)
        Case "LIKE"
          strCond = strCampo & " LIKE " & CStrSQL(strVal1)
        Case "<>", ">", "<", ">=", "<="
          strCond = strCampo & " " & strOp & " " & LiteraleDw(strVal1, strTipo, strErr)
        Case Else
          strCond = strCampo & " = " & LiteraleDw(strVal1, strTipo, strErr)
      End Select
    End If
    If NTSCStr(dtrFil!fi_not).Trim.ToUpper = "S" Then strCond = "NOT (" & strCond & ")"
    Return "(" & strCond & ")"
  End Function

  ''' <summary>The calculated fields (cc_alias = cc_formula over the result's aliases) as columns of dtt.</summary>
  Protected Overridable Sub AggiungiCampiCalcolati(ByVal dtt As DataTable, ByVal dttCalc As DataTable, ByRef strErr As String)
    If dttCalc Is Nothing Then Exit Sub
    For Each dtr As DataRow In dttCalc.Select("", "cc_progr")
      Dim strAlias As String = NTSCStr(dtr!cc_alias).Trim
      Dim strFormula As String = NTSCStr(dtr!cc_formula).Trim
      If strAlias = "" Or strFormula = "" Or dtt.Columns.Contains(strAlias) Then Continue For
      Try
        dtt.Columns.Add(strAlias, GetType(Decimal), strFormula)
      Catch ex As Exception
        strErr &= strAlias & ": " & ex.Message & vbCrLf
        If dtt.Columns.Contains(strAlias) Then dtt.Columns.Remove(strAlias)
      End Try
    Next
  End Sub

  ''' <summary>
  ''' Runs the saved analysis of dttPar (strDitta, lCoddwim): its scenario, selection, filters and
  ''' calculated fields, through CreaQuery; the rows in ds (DWAREHE). False when the analysis is
  ''' not there or selects nothing.
  ''' </summary>
  Public Overridable Function LeggiStatistica(ByRef dttPar As DataTable, ByRef ds As DataSet) As Boolean
    Try
      Dim strDitta As String = LeggiParDw(dttPar, "strDitta")
      Dim lCoddwim As Integer = NTSCInt(LeggiParDw(dttPar, "lCoddwim"))
      Dim dsAgg As DataSet = Nothing
      If Not GetTabdwim(strDitta, lCoddwim, 0, False, dsAgg) Then Return False
      Dim nScenario As Integer = NTSCInt(dsAgg.Tables("TABDWIM").Rows(0)!tb_dwscenario)
      GetTabdime(nScenario, dsAgg)
      GetDwselect(strDitta, lCoddwim, dsAgg)
      CaricaFiltri(strDitta, lCoddwim, dsAgg)
      CaricaCalc(strDitta, lCoddwim, dsAgg)
      Dim strFrom As String = ""
      If nScenario > 1000 Then
        Dim dsScen As DataSet = Nothing
        CheckTabscen(dsScen)
        Dim arr() As DataRow = dsScen.Tables("TABSCEN").Select("tb_codscen = " & nScenario)
        If arr.Length > 0 Then strFrom = NTSCStr(arr(0)!tb_from)
      End If
      ScriviParDw(dttPar, "nTipoScenario", NTSCStr(nScenario))
      ScriviParDw(dttPar, "bCellDblClick", "0")
      ScriviParDw(dttPar, "strSQLFromScenario", strFrom)
      ds = Nothing
      Return CreaQuery(dsAgg, ds, dttPar)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region

End Class
