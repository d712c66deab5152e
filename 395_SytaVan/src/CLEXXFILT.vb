Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the extended filters control (NTSXXFILT): it keeps the tables whose fields may be
''' filtered, loads their fields (campi, through CLDXXFILT), holds the filter rows that the grid
''' edits (a fixed number of rows, "-" where no field is chosen), saves and reloads them among the
''' calling program's options (RECENT) and turns them into a SQL condition or a report selection.
''' </summary>
Public Class CLEXXFILT
  Inherits CLE__BASE

  ''' <summary>Rows of the filter grid (the grid allows no insert or delete).</summary>
  Public Const NUMFILTRI As Integer = 20

  Public oCldFilt As CLDXXFILT
  ''' <summary>The program that hosts the control: its options hold the saved filters.</summary>
  Public strProgrChiamante As String = ""
  ''' <summary>The fields of the tables added with AggiungiTabella (rows of campi).</summary>
  Public dttCampiTabelle As New DataTable
  Public arTabelle As New ArrayList
  Public dttFiltri As DataTable = Nothing

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXFILT"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldFilt = CType(MyBase.ocldBase, CLDXXFILT)
    oCldFilt.Init(oApp)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  Public Overridable Function AggiungiTabella(ByVal strTabella As String) As Boolean
    Try
      If strTabella.Trim = "" Then Return False
      For Each st As String In arTabelle
        If st.ToLower = strTabella.Trim.ToLower Then Return True
      Next
      arTabelle.Add(strTabella.Trim)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function RimuoviTabella(ByVal strTabella As String) As Boolean
    Try
      For i As Integer = arTabelle.Count - 1 To 0 Step -1
        If CStr(arTabelle(i)).ToLower = strTabella.Trim.ToLower Then
          arTabelle.RemoveAt(i)
          Return True
        End If
      Next
      Return False
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Loads the fields of the tables added (campi), each with its name qualified by its table.</summary>
  Public Overridable Function CaricaCampiTabelle() As Boolean
    Try
      dttCampiTabelle = New DataTable
      If Not oCldFilt.CaricaCampiTabelle(strDittaCorrente, arTabelle, dttCampiTabelle) Then Return False
      If Not dttCampiTabelle.Columns.Contains("xx_nome") Then dttCampiTabelle.Columns.Add("xx_nome", GetType(String))
      For Each dtr As DataRow In dttCampiTabelle.Rows
        Dim st As String = NTSCStr(dtr!cb_nomcampo)
        If st.IndexOf("."c) < 0 Then st = NTSCStr(dtr!cb_nomtab) & "." & st
        dtr!xx_nome = st
      Next
      dttCampiTabelle.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Makes the filter rows: those saved with SalvaFiltri (values too if they were saved), then
  ''' empty rows ("-") up to NUMFILTRI.
  ''' </summary>
  Public Overridable Function PreparaDatiIniziali(ByRef dttFilt As DataTable) As Boolean
    Try
      dttFilt = New DataTable("FILTRI")
      dttFilt.Columns.Add("xx_nome", GetType(String))
      dttFilt.Columns.Add("xx_descampo", GetType(String))
      dttFilt.Columns.Add("xx_tipo", GetType(String))
      dttFilt.Columns.Add("xx_valore", GetType(String))
      dttFilt.Columns.Add("xx_valorea", GetType(String))
      dttFilt.Columns.Add("xx_tipocampo", GetType(Integer))
      dttFilt.Columns.Add("xx_size", GetType(Integer))

      Dim strSalvati As String = LeggiImpostazione("Filtri", "")
      For Each strRiga As String In strSalvati.Split(New Char() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
        Dim arCampi() As String = strRiga.Split(ChrW(9))
        If dttFilt.Rows.Count >= NUMFILTRI Then Exit For
        Dim dtrCampo As DataRow = TrovaCampo(arCampi(0))
        If dtrCampo Is Nothing Then Continue For
        Dim dtr As DataRow = dttFilt.NewRow
        ImpostaCampo(dtr, dtrCampo)
        If arCampi.Length > 1 AndAlso arCampi(1) <> "" Then dtr!xx_tipo = arCampi(1)
        If arCampi.Length > 2 Then dtr!xx_valore = arCampi(2)
        If arCampi.Length > 3 Then dtr!xx_valorea = arCampi(3)
        dttFilt.Rows.Add(dtr)
      Next
      Do While dttFilt.Rows.Count < NUMFILTRI
        dttFilt.Rows.Add(New Object() {"-", "", "=", "", "", 0, 0})
      Loop
      dttFilt.AcceptChanges()

      dttFiltri = dttFilt
      AddHandler dttFilt.ColumnChanged, AddressOf AfterColUpdate
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>A field chosen on a row (its name, or its description typed in) brings its description, type and size.</summary>
  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim dtrCampo As DataRow = Nothing
    Select Case e.Column.ColumnName.ToLower
      Case "xx_nome"
        If NTSCStr(e.Row!xx_nome) = "-" Then Return
        dtrCampo = TrovaCampo(NTSCStr(e.Row!xx_nome))
      Case "xx_descampo"
        Dim st As String = NTSCStr(e.Row!xx_descampo).Trim
        If st = "" Then Return
        For Each dtr As DataRow In dttCampiTabelle.Rows
          If NTSCStr(dtr!cb_descampo).Trim.ToLower = st.ToLower Then dtrCampo = dtr : Exit For
        Next
        If dtrCampo Is Nothing OrElse NTSCStr(dtrCampo!xx_nome) = NTSCStr(e.Row!xx_nome) Then Return
      Case Else
        Return
    End Select
    If dtrCampo Is Nothing Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130416000000000001, "Campo |'" & NTSCStr(e.Row(e.Column)) & "'| non presente tra i campi filtrabili.")))
      RemoveHandler dttFiltri.ColumnChanged, AddressOf AfterColUpdate
      e.Row!xx_nome = "-"
      e.Row!xx_descampo = ""
      AddHandler dttFiltri.ColumnChanged, AddressOf AfterColUpdate
      Return
    End If
    RemoveHandler dttFiltri.ColumnChanged, AddressOf AfterColUpdate
    ImpostaCampo(e.Row, dtrCampo)
    AddHandler dttFiltri.ColumnChanged, AddressOf AfterColUpdate
  End Sub

  Public Overridable Function TrovaCampo(ByVal strNome As String) As DataRow
    strNome = strNome.Trim.ToLower
    If strNome = "" Then Return Nothing
    For Each dtr As DataRow In dttCampiTabelle.Rows
      If NTSCStr(dtr!xx_nome).ToLower = strNome OrElse NTSCStr(dtr!cb_nomcampo).ToLower = strNome Then Return dtr
    Next
    Return Nothing
  End Function

  Public Overridable Sub ImpostaCampo(ByVal dtr As DataRow, ByVal dtrCampo As DataRow)
    dtr!xx_nome = dtrCampo!xx_nome
    dtr!xx_descampo = NTSCStr(dtrCampo!cb_descampo)
    dtr!xx_tipocampo = NTSCInt(dtrCampo!cb_tipocampo)
    dtr!xx_size = NTSCInt(dtrCampo!cb_size)
    If NTSCStr(dtr!xx_tipo) = "" Then dtr!xx_tipo = If(NTSCInt(dtrCampo!cb_tipocampo) = 12, "LIKE", "=")
  End Sub

  ''' <summary>Saves the chosen filters (fields and operators, values too if asked) among the calling program's options.</summary>
  Public Overridable Function SalvaFiltri(ByVal bAncheValori As Boolean) As Boolean
    Try
      Dim sb As New System.Text.StringBuilder
      If dttFiltri IsNot Nothing Then
        For Each dtr As DataRow In dttFiltri.Select("xx_nome <> '-'")
          sb.Append(NTSCStr(dtr!xx_nome)).Append(ChrW(9)).Append(NTSCStr(dtr!xx_tipo))
          If bAncheValori Then sb.Append(ChrW(9)).Append(NTSCStr(dtr!xx_valore)).Append(ChrW(9)).Append(NTSCStr(dtr!xx_valorea))
          sb.Append(ChrW(10))
        Next
      End If
      ocldBase.SaveSettingBus(strProgrChiamante, "RECENT", ".", "Filtri", sb.ToString, ".")
      ocldBase.SaveSettingBus(strProgrChiamante, "RECENT", ".", "AncheValori", If(bAncheValori, "S", "N"), ".")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function LeggiImpostazione(ByVal strNomprop As String, ByVal strDefault As String) As String
    Return ocldBase.GetSettingBus(strProgrChiamante, "RECENT", ".", strNomprop, strDefault, ".", strDefault)
  End Function

  Public Overridable Function GeneraQuerySQL(ByVal dtrFiltri() As DataRow) As String
    Return oCldFilt.GeneraQuerySQL(dtrFiltri)
  End Function

  ''' <summary>The same conditions as GeneraQuerySQL as a report selection formula ({table.field} ...).</summary>
  Public Overridable Function GeneraQueryReport(ByVal dtrFiltri() As DataRow) As String
    Dim strOut As String = ""
    Try
      For Each dtr As DataRow In dtrFiltri
        If NTSCStr(dtr!xx_valore) = "" Then Continue For
        Dim nTipo As Integer = NTSCInt(dtr!xx_tipocampo)
        Dim strCampo As String = "{" & NTSCStr(dtr!xx_nome) & "}"
        Dim strVal As String = ValoreReport(NTSCStr(dtr!xx_valore), nTipo)
        Dim strCond As String = ""
        Select Case NTSCStr(dtr!xx_tipo)
          Case "=", "<>", "<", "<=", ">", ">="
            strCond = strCampo & " " & NTSCStr(dtr!xx_tipo) & " " & strVal
          Case "IN", "NOT IN"
            Dim arVal As New List(Of String)
            For Each st As String In NTSCStr(dtr!xx_valore).Split(";"c)
              arVal.Add(ValoreReport(st.Trim, nTipo))
            Next
            strCond = strCampo & " in [" & String.Join(", ", arVal.ToArray) & "]"
            If NTSCStr(dtr!xx_tipo) = "NOT IN" Then strCond = "not (" & strCond & ")"
          Case "BET", "NOT BET"
            strCond = strCampo & " in " & strVal & " to " & ValoreReport(NTSCStr(dtr!xx_valorea), nTipo)
            If NTSCStr(dtr!xx_tipo) = "NOT BET" Then strCond = "not (" & strCond & ")"
          Case "START", "NOT START"
            strCond = strCampo & " startswith " & strVal
            If NTSCStr(dtr!xx_tipo) = "NOT START" Then strCond = "not (" & strCond & ")"
          Case "LIKE", "NOT LIKE"
            strCond = strCampo & " like " & ValoreReport("*" & NTSCStr(dtr!xx_valore) & "*", 10)
            If NTSCStr(dtr!xx_tipo) = "NOT LIKE" Then strCond = "not (" & strCond & ")"
        End Select
        If strCond = "" Then Continue For
        If strOut <> "" Then strOut &= " AND "
        strOut &= strCond
      Next
      Return strOut
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strOut, oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function ValoreReport(ByVal strValore As String, ByVal nTipo As Integer) As String
    Select Case nTipo
      Case 3, 4, 5, 6, 7
        Return NTSCDec(strValore).ToString(System.Globalization.CultureInfo.InvariantCulture)
      Case 8
        Dim d As Date = NTSCDate(strValore)
        Return "Date(" & d.Year & ", " & d.Month & ", " & d.Day & ")"
      Case Else
        Return "'" & strValore.Replace("'", "''") & "'"
    End Select
  End Function
End Class
