Imports SytaVan.CLN__STD

''' <summary>
''' The MRP navigation of 126 FRMDBNMRP, on CLDDBNMRP (520) and the allocations of the MRP run
''' (ttallmrp). A row gives a quantity of a supply line (ds side) to a requirement line (fa side).
''' Direction "O" starts from supplies (how they will be used), "I" from requirements (how they will
''' be met); the side the search starts from is S, the other T:
''' - CaricaDocs: the lines of side S that the filters pick (grid DOCS);
''' - CaricaGrigliaImpegni: for a line of S, the lines of T it is allocated to (grid IMPEGNI);
''' - CaricaGrigliaOrdini: for a line of T, the S documents tied to it: in "O" the order that a
'''   production/transfer commitment belongs to, in "I" the commitments of a production/transfer
'''   order (grid ORDINI); RitornaNewProgr goes on from such a line to the next level;
''' - PreparaStampa: that whole chain as a tree of nodes (ttstnmrp, for the print and the drawing).
''' </summary>
Public Class CLEDBNMRP
  Inherits CLE__BASN

  Public oCldNmrp As CLDDBNMRP
  ''' <summary>The instance of ttstnmrp of this window (0 until the first flow is prepared).</summary>
  Public lIITTstnmrp As Integer = 0
  ''' <summary>The level of the navigation shown (0 the document picked).</summary>
  Public nLiv As Integer = 0
  ''' <summary>Per level shown: liv, the query of its commitments grid and its caption ("head | detail").</summary>
  Public dttQueryHistory As New DataTable("HISTORY")
  ''' <summary>Direction of the last load ("O" or "I").</summary>
  Public strDirezione As String = "O"
  ''' <summary>CaricaDocs's "exclude fully evaded rows" for the orders grid.</summary>
  Public bEscludiSaldate As Boolean = False

  Private ReadOnly arTipiDs() As String = {"Esist.", "OF", "OFA", "POF", "OP", "POP", "IT(C)", "PIT(C)"}
  Private ReadOnly arTipiFa() As String = {"IC", "ICA", "ICO", "LP", "FI", "TASK", "IP", "PIP", "IT(S)", "PIT(S)"}
  Private Const MAXLIVFLUSSO As Integer = 20

  Public Sub New()
    MyBase.New()
    dttQueryHistory.Columns.Add("liv", GetType(Integer))
    dttQueryHistory.Columns.Add("query", GetType(String))
    dttQueryHistory.Columns.Add("label", GetType(String))
  End Sub

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDDBNMRP"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldNmrp = CType(ocldBase, CLDDBNMRP)
    oCldNmrp.Init(oApp)
    If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
    Return True
  End Function

#Region "Filtri"
  Public Overridable Function edArticolo_ValidatedAndChanged(ByVal strCodart As String, ByRef strErr As String) As Boolean
    Return Valida(strCodart.Trim = "", "SELECT ar_descr FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strErr, _
                  oApp.Tr(Me, 130000000000520001, "Articolo |" & strCodart & "| inesistente"), strDittaCorrente, strCodart)
  End Function

  Public Overridable Function edFase_ValidatedAndChanged(ByVal nFase As Integer, ByVal strCodart As String, ByRef strErr As String) As Boolean
    Return Valida(nFase = 0, "SELECT af_descr FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", strErr, _
                  oApp.Tr(Me, 130000000000520002, "Fase |" & nFase & "| inesistente per l'articolo |" & strCodart & "|"), strDittaCorrente, strCodart, nFase)
  End Function

  Public Overridable Function edMagaz_ValidatedAndChanged(ByVal nMagaz As Integer, ByRef strErr As String) As Boolean
    Return Valida(nMagaz = 0, "SELECT tb_desmaga FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = @p1", strErr, _
                  oApp.Tr(Me, 130000000000520003, "Magazzino |" & nMagaz & "| inesistente"), strDittaCorrente, nMagaz)
  End Function

  Public Overridable Function edCommeca_ValidatedAndChanged(ByVal nCommeca As Integer, ByRef strErr As String) As Boolean
    Return Valida(nCommeca = 0, "SELECT co_descr1 FROM commess WHERE codditt = @p0 AND co_comme = @p1", strErr, _
                  oApp.Tr(Me, 130000000000520004, "Commessa |" & nCommeca & "| inesistente"), strDittaCorrente, nCommeca)
  End Function

  ''' <summary>An empty code is valid with no description; else the code must exist (strErr its description).</summary>
  Private Function Valida(ByVal bVuoto As Boolean, ByVal strSQL As String, ByRef strErr As String, ByVal strMsg As String, ByVal ParamArray valori() As Object) As Boolean
    Try
      strErr = ""
      If bVuoto Then Return True
      If Not oCldNmrp.LeggiDescr(strSQL, strErr, valori) Then
        ThrowRemoteEvent(New NTSEventArgs("", strMsg))
        Return False
      End If
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region

#Region "Righe"
  Private Function LatoS() As String
    Return If(strDirezione = "O", "ds", "fa")
  End Function
  Private Function LatoT() As String
    Return If(strDirezione = "O", "fa", "ds")
  End Function

  ''' <summary>The type of the line of side s ("ds"/"fa") as the grids show it (OF, POF, IC, IP ...).</summary>
  Public Overridable Function TipoDoc(ByVal s As String, ByVal strTipork As String, ByVal lNumord As Integer, ByVal lProgrol As Integer) As String
    Dim bProp As Boolean = (lNumord = 0 AndAlso lProgrol <> 0)
    If s = "ds" Then
      Select Case strTipork.Trim
        Case "O" : Return If(bProp, "POF", "OF")
        Case "$" : Return "OFA"
        Case "H" : Return If(bProp, "POP", "OP")
        Case "X" : Return If(bProp, "PIT(C)", "IT(C)")
        Case Else : Return "Esist."
      End Select
    End If
    Select Case strTipork.Trim
      Case "R" : Return "IC"
      Case "V" : Return "ICA"
      Case "#" : Return "ICO"
      Case "L" : Return "LP"
      Case "F" : Return "FI"
      Case "T" : Return "TASK"
      Case "Y" : Return If(bProp, "PIP", "IP")
      Case "X" : Return If(bProp, "PIT(S)", "IT(S)")
      Case Else : Return "LIBERA"
    End Select
  End Function

  ''' <summary>The document type letter of a grid type (OP/POP: H, IC: R ...).</summary>
  Public Overridable Function TiporkDaTipo(ByVal strTipo As String) As String
    Select Case strTipo
      Case "OF", "POF" : Return "O"
      Case "OFA" : Return "$"
      Case "OP", "POP" : Return "H"
      Case "IT(C)", "PIT(C)", "IT(S)", "PIT(S)" : Return "X"
      Case "IC" : Return "R"
      Case "ICA" : Return "V"
      Case "ICO" : Return "#"
      Case "LP" : Return "L"
      Case "FI" : Return "F"
      Case "TASK" : Return "T"
      Case "IP", "PIP" : Return "Y"
      Case Else : Return " "
    End Select
  End Function

  Private Function V(ByVal dr As DataRow, ByVal strCol As String) As Object
    Return dr(strCol)
  End Function

  ''' <summary>
  ''' The condition (on ttallmrp, alias a) that picks the line of side s of row dr; with valori its
  ''' values go into valori, as @p1, @p2 ... of LeggiAllocazioni, else into the text (the condition
  ''' the history and the drawing's nodes keep).
  ''' </summary>
  Public Overridable Function ChiaveRiga(ByVal s As String, ByVal dr As DataRow, Optional ByVal strPre As String = "", Optional ByVal valori As List(Of Object) = Nothing) As String
    Dim str As String = "a.tta_" & s & "tipork = " & Valore(NTSCStr(dr(strPre & "tta_" & s & "tipork")), valori) & _
                        " AND a.tta_" & s & "anno = " & Valore(NTSCInt(dr(strPre & "tta_" & s & "anno")), valori) & _
                        " AND a.tta_" & s & "serie = " & Valore(NTSCStr(dr(strPre & "tta_" & s & "serie")), valori) & _
                        " AND a.tta_" & s & "numord = " & Valore(NTSCInt(dr(strPre & "tta_" & s & "numord")), valori) & _
                        " AND a.tta_" & s & "riga = " & Valore(NTSCInt(dr(strPre & "tta_" & s & "riga")), valori) & _
                        " AND a.tta_" & s & "progrol = " & Valore(NTSCInt(dr(strPre & "tta_" & s & "progrol")), valori) & _
                        " AND a.tta_codart = " & Valore(NTSCStr(dr(strPre & "tta_codart")), valori) & _
                        " AND a.tta_fase = " & Valore(NTSCInt(dr(strPre & "tta_fase")), valori) & _
                        " AND a.tta_codmaga = " & Valore(NTSCInt(dr(strPre & "tta_codmaga")), valori)
    If s = "fa" Then str &= " AND a.tta_fataskid = " & Valore(NTSCInt(dr(strPre & "tta_fataskid")), valori)
    Return str
  End Function

  ''' <summary>o as the next of valori (@p1, @p2 ...), or without valori as an SQL literal.</summary>
  Private Function Valore(ByVal o As Object, ByVal valori As List(Of Object)) As String
    If valori Is Nothing Then Return If(TypeOf o Is String, CStrSQL(o), CStr(o))
    valori.Add(o)
    Return "@p" & valori.Count
  End Function

  Private Function IdRiga(ByVal s As String, ByVal dr As DataRow) As String
    Return ChiaveRiga(s, dr)
  End Function

  ''' <summary>
  ''' The S documents tied to the T line of row dr (columns strPre + tta_...): in direction "O" the
  ''' production (H) or transfer (X) order that a commitment Y/X belongs to (a proposal of ordlist:
  ''' its ol_olprogr, a transfer proposal the same progr); in "I" the commitments Y/X of such an
  ''' order. "" when the line has none (customer commitments, stock, supplier orders). Its values go into
  ''' valori, as @p1, @p2 ... of LeggiAllocazioni.
  ''' </summary>
  Public Overridable Function CondCollegati(ByVal dr As DataRow, ByVal strPre As String, ByVal valori As List(Of Object)) As String
    Dim t As String = LatoT(), s As String = LatoS()
    Dim strTipork As String = NTSCStr(dr(strPre & "tta_" & t & "tipork")).Trim
    Dim lNumord As Integer = NTSCInt(dr(strPre & "tta_" & t & "numord"))
    Dim lProgrol As Integer = NTSCInt(dr(strPre & "tta_" & t & "progrol"))
    Dim strTipoS As String
    If t = "fa" Then
      Select Case strTipork
        Case "Y" : strTipoS = "H"
        Case "X" : strTipoS = "X"
        Case Else : Return ""
      End Select
    Else
      Select Case strTipork
        Case "H" : strTipoS = "Y"
        Case "X" : strTipoS = "X"
        Case Else : Return ""
      End Select
    End If
    Dim str As String = "a.tta_" & s & "tipork = @p1"
    valori.Add(strTipoS)
    If lNumord <> 0 Then
      valori.AddRange(New Object() {NTSCInt(dr(strPre & "tta_" & t & "anno")), NTSCStr(dr(strPre & "tta_" & t & "serie")), lNumord})
      Return str & " AND a.tta_" & s & "anno = @p2 AND a.tta_" & s & "serie = @p3 AND a.tta_" & s & "numord = @p4"
    End If
    If lProgrol = 0 Then Return ""
    str &= " AND a.tta_" & s & "numord = 0"
    If strTipork = "X" Then valori.Add(lProgrol) : Return str & " AND a.tta_" & s & "progrol = @p2"
    If t = "fa" Then
      Dim lPadre As Integer = oCldNmrp.GetOlprogr(strDittaCorrente, lProgrol)
      If lPadre = 0 Then Return ""
      valori.Add(lPadre) : Return str & " AND a.tta_dsprogrol = @p2"
    End If
    valori.Add(lProgrol)
    Return str & " AND a.tta_faprogrol IN (SELECT ol_progr FROM ordlist WHERE codditt = @p0 AND ol_olprogr = @p2)"
  End Function

  ''' <summary>The rows of dtt grouped by their line of side s (the first row of each, tta_quant summed).</summary>
  Private Function Raggruppa(ByVal dtt As DataTable, ByVal s As String) As List(Of KeyValuePair(Of DataRow, Decimal))
    Dim lst As New List(Of KeyValuePair(Of DataRow, Decimal))
    Dim idx As New Dictionary(Of String, Integer)
    For Each dr As DataRow In dtt.Rows
      Dim strId As String = IdRiga(s, dr)
      If idx.ContainsKey(strId) Then
        lst(idx(strId)) = New KeyValuePair(Of DataRow, Decimal)(lst(idx(strId)).Key, lst(idx(strId)).Value + NTSCDec(dr("tta_quant")))
      Else
        idx(strId) = lst.Count
        lst.Add(New KeyValuePair(Of DataRow, Decimal)(dr, NTSCDec(dr("tta_quant"))))
      End If
    Next
    Return lst
  End Function

  ''' <summary>What a line of side s says, by name: type, identifier, quantities, dates, account ...</summary>
  Public Overridable Function DatiRiga(ByVal s As String, ByVal dr As DataRow, ByVal dQuant As Decimal) As Dictionary(Of String, Object)
    Dim d As New Dictionary(Of String, Object)
    Dim lNumord As Integer = NTSCInt(dr("tta_" & s & "numord"))
    Dim lProgrol As Integer = NTSCInt(dr("tta_" & s & "progrol"))
    d("tipo") = TipoDoc(s, NTSCStr(dr("tta_" & s & "tipork")), lNumord, lProgrol)
    If lNumord <> 0 Then
      d("ident") = NTSCStr(dr("tta_" & s & "tipork")).Trim & " " & NTSCInt(dr("tta_" & s & "anno")) & "/" & NTSCStr(dr("tta_" & s & "serie")).Trim & _
                   " n. " & lNumord & " r. " & NTSCInt(dr("tta_" & s & "riga"))
    ElseIf lProgrol <> 0 Then
      d("ident") = "Prop. n. " & lProgrol
    ElseIf s = "fa" AndAlso NTSCInt(dr("tta_fataskid")) <> 0 Then
      d("ident") = "Task " & NTSCInt(dr("tta_fataskid"))
    Else
      d("ident") = "Mag. " & NTSCInt(dr("tta_codmaga"))
    End If
    d("quant") = dQuant
    Dim dQtaord As Decimal = If(lNumord <> 0, NTSCDec(dr(s & "_moquant")), If(lProgrol <> 0, NTSCDec(dr(s & "_olquant")), dQuant))
    d("qtaord") = dQtaord
    d("quaeva") = NTSCDec(dr(s & "_quaeva"))
    d("flevas") = If(NTSCStr(dr(s & "_flevas")).Trim = "", "C", NTSCStr(dr(s & "_flevas")))
    d("quapre") = NTSCDec(dr(s & "_quapre"))
    d("flevapre") = NTSCStr(dr(s & "_flevapre"))
    d("qtares") = dQtaord - NTSCDec(dr(s & "_quaeva"))
    d("codmaga") = NTSCInt(dr("tta_codmaga"))
    d("desmaga") = NTSCStr(dr("xx_desmaga"))
    d("commeca") = NTSCInt(dr("tta_commeca"))
    d("descomm") = NTSCStr(dr("xx_descomm"))
    Dim oDat As Object = If(Not IsDBNull(dr(s & "_modatcons")), dr(s & "_modatcons"), If(Not IsDBNull(dr(s & "_oldatcons")), dr(s & "_oldatcons"), dr("tta_" & s & "datcons")))
    d("datcons") = oDat
    d("datord") = dr(s & "_datord")
    d("conto") = If(IsDBNull(dr(s & "_tdconto")), NTSCInt(dr(s & "_olconto")), NTSCInt(dr(s & "_tdconto")))
    d("desconto") = NTSCStr(dr(s & "_desconto"))
    d("tctaglia") = NTSCStr(dr("tta_tctaglia"))
    d("codart") = NTSCStr(dr("tta_codart"))
    d("ardescr") = NTSCStr(dr("xx_ardescr"))
    d("fase") = NTSCInt(dr("tta_fase"))
    d("afdescr") = NTSCStr(dr("xx_afdescr"))
    d("progr") = NTSCInt(dr("tta_progr"))
    d("numord") = lNumord
    d("riga") = NTSCInt(dr("tta_" & s & "riga"))
    d("progrol") = lProgrol
    d("anno") = NTSCInt(dr("tta_" & s & "anno"))
    d("serie") = NTSCStr(dr("tta_" & s & "serie"))
    d("indicetaglia") = NTSCInt(dr("tta_indicetaglia"))
    Return d
  End Function

  ' Grid column <- DatiRiga name: the documents grid (prefix d), the commitments grid (i), the orders grid.
  Private ReadOnly arColDoc(,) As String = {{"tta_progr", "progr"}, {"xx_dstipork", "tipo"}, {"xx_ident", "ident"}, {"tta_quant", "quant"}, _
    {"xx_qtaord", "qtaord"}, {"mo_quaeva", "quaeva"}, {"mo_flevas", "flevas"}, {"mo_quapre", "quapre"}, {"mo_flevapre", "flevapre"}, _
    {"xx_qtares", "qtares"}, {"tta_codmaga", "codmaga"}, {"xx_codmaga", "desmaga"}, {"tta_commeca", "commeca"}, {"xx_commeca", "descomm"}, _
    {"xx_datcons", "datcons"}, {"xx_datord", "datord"}, {"xx_conto", "conto"}, {"xx_desconto", "desconto"}, {"tta_tctaglia", "tctaglia"}}
  Private ReadOnly arColOrd(,) As String = {{"oxx_tipork", "tipo"}, {"oxx_ident", "ident"}, {"ocodart", "codart"}, {"oar_descr", "ardescr"}, _
    {"ofase", "fase"}, {"oaf_descr", "afdescr"}, {"oxx_qtaord", "qtaord"}, {"oxx_quaeva", "quaeva"}, {"omo_flevas", "flevas"}, {"oxx_qtapre", "quapre"}, _
    {"omo_flevapre", "flevapre"}, {"oxx_qtares", "qtares"}, {"ocodmaga", "codmaga"}, {"oxx_codmaga", "desmaga"}, {"ocommeca", "commeca"}, _
    {"oxx_descomme", "descomm"}, {"odatcons", "datcons"}, {"odatord", "datord"}, {"oconto", "conto"}, {"oxx_desconto", "desconto"}, _
    {"otctaglia", "tctaglia"}, {"oprogr", "progr"}, {"onumord", "numord"}, {"origa", "riga"}, {"oprogrol", "progrol"}, {"oanno", "anno"}, _
    {"oserie", "serie"}, {"oindicetaglia", "indicetaglia"}, {"oquant", "quant"}}

  Private Function TipoCol(ByVal strNome As String) As Type
    Select Case strNome
      Case "quant", "qtaord", "quaeva", "quapre", "qtares" : Return GetType(Decimal)
      Case "progr", "codmaga", "commeca", "conto", "fase", "numord", "riga", "progrol", "anno", "indicetaglia" : Return GetType(Integer)
      Case "datcons", "datord" : Return GetType(DateTime)
      Case Else : Return GetType(String)
    End Select
  End Function

  ''' <summary>A grid table strNome (replacing the one in ds) of the lines lst of side s; strPre the prefix of DOCS/IMPEGNI, "" the orders grid.</summary>
  Private Function CreaGriglia(ByVal strNome As String, ByVal strPre As String, ByVal s As String, ByVal lst As List(Of KeyValuePair(Of DataRow, Decimal)), ByVal dttSrc As DataTable, ByRef ds As DataSet) As DataTable
    Dim ar(,) As String = If(strPre = "", arColOrd, arColDoc)
    Dim dtt As New DataTable(strNome)
    For i As Integer = 0 To ar.GetLength(0) - 1
      dtt.Columns.Add(strPre & ar(i, 0), TipoCol(ar(i, 1)))
    Next
    If strPre <> "" Then
      dtt.Columns.Add(strPre & "xx_visto", GetType(String))
      dtt.Columns.Add(strPre & "xx_canc", GetType(String))
      For Each dc As DataColumn In dttSrc.Columns
        If dc.ColumnName.StartsWith("tta_") AndAlso Not dtt.Columns.Contains(strPre & dc.ColumnName) Then dtt.Columns.Add(strPre & dc.ColumnName, dc.DataType)
      Next
    End If
    For Each kv As KeyValuePair(Of DataRow, Decimal) In lst
      Dim d As Dictionary(Of String, Object) = DatiRiga(s, kv.Key, kv.Value)
      Dim drN As DataRow = dtt.NewRow
      For i As Integer = 0 To ar.GetLength(0) - 1
        Dim o As Object = d(ar(i, 1))
        drN(strPre & ar(i, 0)) = If(o Is Nothing, DBNull.Value, o)
      Next
      If strPre <> "" Then
        drN(strPre & "xx_visto") = "N"
        drN(strPre & "xx_canc") = "N"
        For Each dc As DataColumn In dttSrc.Columns
          If dc.ColumnName.StartsWith("tta_") AndAlso dc.ColumnName <> "tta_quant" AndAlso dc.ColumnName <> "tta_progr" Then drN(strPre & dc.ColumnName) = kv.Key(dc.ColumnName)
        Next
      End If
      dtt.Rows.Add(drN)
    Next
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strNome) Then ds.Tables.Remove(strNome)
    ds.Tables.Add(dtt)
    Return dtt
  End Function
#End Region

#Region "Griglie"
  ''' <summary>
  ''' The lines of side S (direction strDirezione) that the filters pick: article and phase (needed
  ''' unless strDocsAddWhere names the document), size, store, job, delivery dates, the types
  ''' flagged in strCheckData (supplies: Esist., OF, OFA, POF, OP, POP, IT(C), PIT(C)) or
  ''' strCheckImpegni (requirements: IC, ICA, ICO, LP, FI, TASK, IP, PIP, IT(S), PIT(S)), and the
  ''' conditions of strDocsAddWhere (joined by "§"). Fills ds.Tables("DOCS").
  ''' </summary>
  Public Overridable Function CaricaDocs(ByVal strDir As String, ByVal strCodart As String, ByVal nFase As Integer, ByVal strTaglia As String, _
                                         ByVal nMagaz As Integer, ByVal nCommeca As Integer, ByVal strDadata As String, ByVal strAdata As String, _
                                         ByVal bEscludi As Boolean, ByVal strCheckData As String, ByVal strCheckImpegni As String, _
                                         ByVal strDocsAddWhere As String, ByRef ds As DataSet) As Boolean
    Try
      strDirezione = If(NTSCStr(strDir) = "I", "I", "O")
      bEscludiSaldate = bEscludi
      Dim s As String = LatoS()
      If strCodart.Trim = "" AndAlso strDocsAddWhere.Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000520005, "Indicare il codice articolo da analizzare")))
        Return False
      End If
      Dim dtDa As DateTime = NTSCDate(strDadata), dtA As DateTime = NTSCDate(strAdata)
      ' an empty "a data" sets no upper limit
      If dtA.Year <= 1900 Then dtA = New DateTime(2099, 12, 31)
      If dtDa > dtA Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000520006, "La data iniziale è successiva alla data finale")))
        Return False
      End If
      Dim par As New List(Of Object)
      Dim strWhere As String = "(a.tta_" & s & "datcons IS NULL OR (a.tta_" & s & "datcons >= @p1 AND a.tta_" & s & "datcons < @p2))"
      par.Add(dtDa.Date) : par.Add(dtA.Date.AddDays(1))
      If strCodart.Trim <> "" Then
        strWhere &= " AND a.tta_codart = @p" & (par.Count + 1) & " AND a.tta_fase = @p" & (par.Count + 2)
        par.Add(strCodart.Trim) : par.Add(nFase)
      End If
      If strTaglia.Trim <> "" Then strWhere &= " AND a.tta_tctaglia = @p" & (par.Count + 1) : par.Add(strTaglia.Trim)
      If nMagaz <> 0 Then strWhere &= " AND a.tta_codmaga = @p" & (par.Count + 1) : par.Add(nMagaz)
      If nCommeca <> 0 Then strWhere &= " AND a.tta_commeca = @p" & (par.Count + 1) : par.Add(nCommeca)
      For Each strCond As String In strDocsAddWhere.Split("§"c)
        If strCond.Trim = "" Then Continue For
        ' the conditions name the columns of ttallmrp (tta_..., instid)
        strWhere &= " AND a." & strCond.Trim
      Next
      Dim dtt As DataTable = oCldNmrp.LeggiAllocazioni(strDittaCorrente, strWhere, "", par.ToArray)
      Dim lst As List(Of KeyValuePair(Of DataRow, Decimal)) = Raggruppa(dtt, s)
      Dim arTipi() As String = If(s = "ds", arTipiDs, arTipiFa)
      Dim strFlag As String = If(s = "ds", strCheckData, strCheckImpegni)
      lst.RemoveAll(Function(kv As KeyValuePair(Of DataRow, Decimal))
                      Dim n As Integer = Array.IndexOf(arTipi, TipoDoc(s, NTSCStr(kv.Key("tta_" & s & "tipork")), NTSCInt(kv.Key("tta_" & s & "numord")), NTSCInt(kv.Key("tta_" & s & "progrol"))))
                      Return n >= 0 AndAlso (strFlag.Length <= n OrElse strFlag.Substring(n, 1) <> "S")
                    End Function)
      CreaGriglia("DOCS", "d", s, lst, dtt, ds)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The condition and the caption of the commitments grid of row lProgr (its line of side S, in dr); False when no such row.</summary>
  Private Function QueryDaProgr(ByVal lProgr As Integer, ByRef strQuery As String, ByRef strLabel As String, Optional ByRef dr As DataRow = Nothing) As Boolean
    Dim dtt As DataTable = oCldNmrp.LeggiAllocazioni(strDittaCorrente, "a.tta_progr = @p1", "", lProgr)
    If dtt.Rows.Count = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000520007, "Riga |" & lProgr & "| dell'elaborazione MRP inesistente")))
      Return False
    End If
    Dim s As String = LatoS()
    Dim d As Dictionary(Of String, Object) = DatiRiga(s, dtt.Rows(0), NTSCDec(dtt.Rows(0)("tta_quant")))
    strQuery = ChiaveRiga(s, dtt.Rows(0))
    dr = dtt.Rows(0)
    strLabel = NTSCStr(d("tipo")) & " " & NTSCStr(d("ident")) & " | " & oApp.Tr(Me, 130000000000520008, "Articolo ") & NTSCStr(d("codart")) & _
               " " & NTSCStr(d("ardescr")) & oApp.Tr(Me, 130000000000520009, " fase ") & NTSCStr(d("fase")) & oApp.Tr(Me, 130000000000520010, " - Q.tà ord. ") & NTSCDec(d("qtaord")).ToString("0.###")
    Return True
  End Function

  ''' <summary>
  ''' The lines of side T that the line of side S of row dr gives quantities to (grouped), with the
  ''' rows read; without dr, those of the condition strQuery (a drawing's node or the history).
  ''' </summary>
  Private Function RigheImpegni(ByVal strQuery As String, ByRef dtt As DataTable, Optional ByVal dr As DataRow = Nothing) As List(Of KeyValuePair(Of DataRow, Decimal))
    Dim valori As New List(Of Object)
    If dr IsNot Nothing Then strQuery = ChiaveRiga(LatoS(), dr, "", valori)
    dtt = oCldNmrp.LeggiAllocazioni(strDittaCorrente, strQuery, "", valori.ToArray)
    Return Raggruppa(dtt, LatoT())
  End Function

  ''' <summary>
  ''' The commitments grid (IMPEGNI) of level nLiv: for row lProgr, the lines of side T that its line
  ''' of side S is allocated to; lProgr 0 reloads the level from dttQueryHistory; strQueryNodo (a
  ''' node of the drawing) gives the condition itself and starts the history again.
  ''' </summary>
  Public Overridable Function CaricaGrigliaImpegni(ByVal lProgr As Integer, ByVal strDsTipork As String, ByVal strDir As String, ByVal nLivello As Integer, _
                                                   ByRef ds As DataSet, ByVal strQueryNodo As String) As Boolean
    Try
      strDirezione = If(NTSCStr(strDir) = "I", "I", "O")
      Dim strQuery As String = "", strLabel As String = ""
      Dim drS As DataRow = Nothing
      If strQueryNodo <> "" Then
        strQuery = strQueryNodo
        If lProgr <> 0 Then
          Dim strQ As String = ""
          If Not QueryDaProgr(lProgr, strQ, strLabel) Then Return False
        End If
        dttQueryHistory.Clear()
        nLiv = nLivello
      ElseIf lProgr = 0 Then
        Dim drLiv() As DataRow = dttQueryHistory.Select("liv = " & nLivello)
        If drLiv.Length = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000520011, "Livello |" & nLivello & "| non ancora visualizzato")))
          Return False
        End If
        strQuery = NTSCStr(drLiv(0)("query"))
        strLabel = NTSCStr(drLiv(0)("label"))
      Else
        If Not QueryDaProgr(lProgr, strQuery, strLabel, drS) Then Return False
      End If
      For Each dr As DataRow In dttQueryHistory.Select("liv >= " & nLivello)
        dttQueryHistory.Rows.Remove(dr)
      Next
      dttQueryHistory.Rows.Add(nLivello, strQuery, strLabel)
      Dim dtt As DataTable = Nothing
      Dim lst As List(Of KeyValuePair(Of DataRow, Decimal)) = RigheImpegni(strQuery, dtt, drS)
      CreaGriglia("IMPEGNI", "i", LatoT(), lst, dtt, ds)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The S lines tied to the T line of drRif (a row of IMPEGNI), grouped; empty when it has none.</summary>
  Private Function RigheOrdini(ByVal drRif As DataRow, ByVal strPre As String, ByRef dtt As DataTable) As List(Of KeyValuePair(Of DataRow, Decimal))
    Dim lstVal As New List(Of Object)
    Dim strCond As String = CondCollegati(drRif, strPre, lstVal)
    If strCond = "" Then
      dtt = oCldNmrp.LeggiAllocazioni(strDittaCorrente, "1 = 0", "")
      Return New List(Of KeyValuePair(Of DataRow, Decimal))
    End If
    dtt = oCldNmrp.LeggiAllocazioni(strDittaCorrente, strCond, "", lstVal.ToArray)
    Dim s As String = LatoS()
    Dim lst As List(Of KeyValuePair(Of DataRow, Decimal)) = Raggruppa(dtt, s)
    If bEscludiSaldate Then lst.RemoveAll(Function(kv As KeyValuePair(Of DataRow, Decimal)) NTSCStr(kv.Key(s & "_flevas")) = "S")
    Return lst
  End Function

  ''' <summary>The orders grid (ORDINI) of the commitment drRif: the S documents tied to it (see CondCollegati).</summary>
  Public Overridable Function CaricaGrigliaOrdini(ByVal drRif As DataRow, ByVal strPar As String, ByVal strDir As String, ByRef ds As DataSet) As Boolean
    Try
      strDirezione = If(NTSCStr(strDir) = "I", "I", "O")
      Dim dtt As DataTable = Nothing
      Dim lst As List(Of KeyValuePair(Of DataRow, Decimal)) = RigheOrdini(drRif, "i", dtt)
      CreaGriglia("ORDINI", "", LatoS(), lst, dtt, ds)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The row (lowest progr) of the S line of an orders grid row, that the next level starts from; 0 when none.</summary>
  Public Overridable Function RitornaNewProgr(ByVal strTipo As String, ByVal nIndTaglia As Integer, ByVal lNumord As Integer, ByVal nAnno As Integer, _
                                              ByVal strSerie As String, ByVal lRiga As Integer, ByVal lProgrol As Integer, ByRef nIITImp As Integer) As Boolean
    Try
      nIITImp = 0
      Dim s As String = LatoS()
      Dim dtt As DataTable = oCldNmrp.LeggiAllocazioni(strDittaCorrente, "a.tta_" & s & "tipork = @p1 AND a.tta_" & s & "anno = @p2 AND a.tta_" & s & "serie = @p3" & _
                                                       " AND a.tta_" & s & "numord = @p4 AND a.tta_" & s & "riga = @p5 AND a.tta_" & s & "progrol = @p6 AND a.tta_indicetaglia = @p7", _
                                                       "a.tta_progr", TiporkDaTipo(strTipo), nAnno, NTSCStr(strSerie), lNumord, lRiga, lProgrol, nIndTaglia)
      If dtt.Rows.Count > 0 Then nIITImp = NTSCInt(dtt.Rows(0)("tta_progr"))
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The production order proposal a production commitment proposal (ordlist, PIP) belongs to; itself when none.</summary>
  Public Overridable Function GetOrdlistProgrHFromY(ByVal lProgr As Integer) As Integer
    Try
      Dim lPadre As Integer = oCldNmrp.GetOlprogr(strDittaCorrente, lProgr)
      Return If(lPadre = 0, lProgr, lPadre)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return lProgr
    End Try
  End Function
#End Region

#Region "Flusso"
  ''' <summary>
  ''' The whole chain of row lProgr as a tree (dttFlusso: xx_id, xx_idparent, tts_liv, xx_idnodo,
  ''' xx_numprogr, xx_tipork, xx_query, xx_note, xx_descr, xx_quant), written as instance
  ''' lIITTstnmrp of ttstnmrp for the print: the T lines of its S line on level 0 (roots), under each
  ''' the S documents tied to it, under each of those its own T lines, and so on (a line is opened
  ''' once).
  ''' </summary>
  Public Overridable Function PreparaStampa(ByVal lProgr As Integer, ByVal strDsTipork As String, ByVal strDir As String, ByRef dttFlusso As DataTable) As Boolean
    Try
      strDirezione = If(NTSCStr(strDir) = "I", "I", "O")
      Dim strQuery As String = "", strLabel As String = ""
      Dim drS As DataRow = Nothing
      If Not QueryDaProgr(lProgr, strQuery, strLabel, drS) Then Return False
      Dim dtt As New DataTable("TTSTNMRP")
      For Each strCol As String In New String() {"xx_id", "xx_idparent", "tts_liv", "xx_numprogr"}
        dtt.Columns.Add(strCol, GetType(Integer))
      Next
      For Each strCol As String In New String() {"xx_idnodo", "xx_tipork", "xx_query", "xx_note", "xx_descr"}
        dtt.Columns.Add(strCol, GetType(String))
      Next
      dtt.Columns.Add("xx_quant", GetType(Decimal))
      Dim hsVisti As New HashSet(Of String)
      hsVisti.Add(strQuery)
      Espandi(lProgr, strQuery, drS, 0, 0, dtt, hsVisti)
      If lIITTstnmrp = 0 Then lIITTstnmrp = oCldNmrp.GetTblInstId("TTSTNMRP")
      oCldNmrp.ScriviTtstnmrp(strDittaCorrente, lIITTstnmrp, dtt)
      dttFlusso = oCldNmrp.LeggiTtstnmrp(strDittaCorrente, lIITTstnmrp)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private Function NuovoNodo(ByVal dtt As DataTable, ByVal lParent As Integer, ByVal nLivello As Integer, ByVal strIdNodo As String, ByVal lNumprogr As Integer, _
                             ByVal d As Dictionary(Of String, Object), ByVal strQuery As String) As Integer
    Dim lId As Integer = dtt.Rows.Count + 1
    dtt.Rows.Add(lId, lParent, nLivello, lNumprogr, strIdNodo, NTSCStr(d("tipo")), strQuery, _
                 NTSCStr(d("codart")) & " " & NTSCStr(d("ardescr")) & vbCrLf & oApp.Tr(Me, 130000000000520012, "Q.tà ") & NTSCDec(d("quant")).ToString("0.###") & _
                 oApp.Tr(Me, 130000000000520013, " residua ") & NTSCDec(d("qtares")).ToString("0.###") & vbCrLf & NTSCStr(d("desconto")), _
                 NTSCStr(d("tipo")) & " " & NTSCStr(d("ident")), NTSCDec(d("quant")))
    Return lId
  End Function

  Private Sub Espandi(ByVal lProgr As Integer, ByVal strQuery As String, ByVal drS As DataRow, ByVal lParent As Integer, ByVal nLivello As Integer, ByVal dtt As DataTable, ByVal hsVisti As HashSet(Of String))
    If nLivello > MAXLIVFLUSSO Then Exit Sub
    Dim dttImp As DataTable = Nothing
    For Each kvI As KeyValuePair(Of DataRow, Decimal) In RigheImpegni(strQuery, dttImp, drS)
      Dim dImp As Dictionary(Of String, Object) = DatiRiga(LatoT(), kvI.Key, kvI.Value)
      Dim lIdImp As Integer = NuovoNodo(dtt, lParent, nLivello, NTSCInt(dImp("progr")).ToString("000000000") & "_000000000", lProgr, dImp, strQuery)
      Dim dttOrd As DataTable = Nothing
      For Each kvO As KeyValuePair(Of DataRow, Decimal) In RigheOrdini(kvI.Key, "", dttOrd)
        Dim dOrd As Dictionary(Of String, Object) = DatiRiga(LatoS(), kvO.Key, kvO.Value)
        Dim lSec As Integer = If(NTSCInt(dOrd("numord")) = 0, NTSCInt(dOrd("progrol")), NTSCInt(dOrd("riga")))
        Dim lIdOrd As Integer = NuovoNodo(dtt, lIdImp, nLivello + 1, NTSCInt(dOrd("progr")).ToString("000000000") & "_" & lSec.ToString("000000000"), NTSCInt(dOrd("progr")), dOrd, "")
        Dim strQ As String = ChiaveRiga(LatoS(), kvO.Key)
        If hsVisti.Add(strQ) Then Espandi(NTSCInt(dOrd("progr")), strQ, kvO.Key, lIdOrd, nLivello + 2, dtt, hsVisti)
      Next
    Next
  End Sub
#End Region
End Class
