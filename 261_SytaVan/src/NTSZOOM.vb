' The zoom: a window that lists the rows of the table a zoom names ("ZOOM" + table name, e.g.
' ZOOMTABCIVA lists tabciva) for the current company, and gives back the code picked in strIn.
' OpenChildGest opens the program that manages a table zoom's rows (ZOOMTABxxxx -> the menu's program for tabxxxx, else BN__xxxx/FRM__xxxx).
' A module, as the forms name its members both as NTSZOOM.strIn and plain strIn / ZoomStrIn.
Imports System.Drawing

Public Module NTSZOOM
  ''' <summary>The code going into the zoom (the one to show first) and, after it, the code picked.</summary>
  Public strIn As String = ""
  ''' <summary>The text typed in the field before the zoom (SetFastZoom): the zoom opens filtered on it.</summary>
  Public strFastZoom As String = ""
  ''' <summary>The parameters of the zoom strFastZoom was set for (SetFastZoom).</summary>
  Private oFastZoomParam As Object
  ''' <summary>The menu the zoom reaches the database and the programs through; the forms set it (Init).</summary>
  Public oMenu As CLE__MENU

  Public Sub Init(ByVal Menu As CLE__MENU)
    If Menu IsNot Nothing Then oMenu = Menu
  End Sub

  ''' <summary>The next zoom, the one given oParam, opens filtered on strTesto (what was typed in the field before F5).</summary>
  Public Sub SetFastZoom(ByVal strTesto As String, ByRef oParam As Object)
    strFastZoom = If(strTesto, "").Trim
    oFastZoomParam = oParam
  End Sub

  ''' <summary>The table a zoom lists: the name after "ZOOM", in lower case.</summary>
  Public Function TabellaZoom(ByVal strZoom As String) As String
    Dim s As String = If(strZoom, "").Trim
    If s.ToUpper.StartsWith("ZOOM") Then s = s.Substring(4)
    Return s.ToLower
  End Function

  ''' <summary>
  ''' The zoom of table number nTabe (NTSSetParamNUMTabe / NTSSetParamSTRTabe / NTSSetParamTabe): the
  ''' table the same fields are checked against (their ValCodiceDb calls, the zooms and joins beside
  ''' them). "" for a number no file ties to a table.
  ''' </summary>
  Public Function ZoomDiTabe(ByVal nTabe As Integer) As String
    Select Case nTabe
      Case 1, 355 : Return "ZOOMARTICO"
      Case 2 : Return "ZOOMARTFASI"
      Case 3, 4, 5, 6, 7, 356 : Return "ZOOMANAGRA"
      Case 8 : Return "ZOOMDESTDIV"
      Case 10 : Return "ZOOMCOMMESS"
      Case 11 : Return "ZOOMSUBCOMM"
      Case 12, 327 : Return "ZOOMANAGCA"
      Case 14 : Return "ZOOMLEADS"
      Case 48 : Return "ZOOMABI"
      Case 49 : Return "ZOOMCAB"
      Case 57 : Return "ZOOMTABAPPR"
      Case 59 : Return "ZOOMTABASPE"
      Case 62 : Return "ZOOMTABBANC"
      Case 69 : Return "ZOOMTABCAGE"
      Case 72 : Return "ZOOMTABCAMC"
      Case 74 : Return "ZOOMTABCAMP"
      Case 75 : Return "ZOOMTABCANA"
      Case 81 : Return "ZOOMTABCATE"
      Case 86 : Return "ZOOMTABCAUC"
      Case 87 : Return "ZOOMTABCAUM"
      Case 97 : Return "ZOOMTABCENA"
      Case 98 : Return "ZOOMTABCENT"
      Case 99 : Return "ZOOMTABCFAM"
      Case 110 : Return "ZOOMTABCIVA"
      Case 125 : Return "ZOOMTABCOPE"
      Case 127 : Return "ZOOMTABCOVE"
      Case 138 : Return "ZOOMTABCSCL"
      Case 170 : Return "ZOOMTABESCO"
      Case 173 : Return "ZOOMTABGMER"
      Case 175 : Return "ZOOMTABGRUA"
      Case 190 : Return "ZOOMTABLAVO"
      Case 191 : Return "ZOOMTABLING"
      Case 193 : Return "ZOOMTABLIST"
      Case 200 : Return "ZOOMTABMAGA"
      Case 202 : Return "ZOOMTABMACA"
      Case 205 : Return "ZOOMTABMPOR"
      Case 206 : Return "ZOOMTABMSOS"
      Case 208 : Return "ZOOMTABNNTC"
      Case 211 : Return "ZOOMTABNTRA"
      Case 39, 215 : Return "ZOOMTABPAGA"
      Case 223 : Return "ZOOMTABPERV"
      Case 225 : Return "ZOOMTABPORT"
      Case 226 : Return "ZOOMTABPQUA"
      Case 247 : Return "ZOOMTABRSTA"
      Case 256 : Return "ZOOMTABSMEL"
      Case 263 : Return "ZOOMTABSTAG"
      Case 268 : Return "ZOOMTABTACO"
      Case 269 : Return "ZOOMTABTACQ"
      Case 283 : Return "ZOOMTABTPBF"
      Case 288 : Return "ZOOMTABTPRO"
      Case 301 : Return "ZOOMTABVALU"
      Case 304 : Return "ZOOMTABVETT"
      Case 306 : Return "ZOOMTABZONE"
      Case 309 : Return "ZOOMANACESP"
      Case 312 : Return "ZOOMOPPORTUN"
      Case 315 : Return "ZOOMTABSTAB"
      Case 317 : Return "ZOOMCRACT"
      Case 318 : Return "ZOOMNNCHIAM"
      Case 328 : Return "ZOOMTABDICA"
      Case 329 : Return "ZOOMTABTCDC"
      Case 334 : Return "ZOOMTABESCG"
      Case 335 : Return "ZOOMTABDIVI"
      Case 340 : Return "ZOOMTABRERE"
      Case 341 : Return "ZOOMTABREEC"
      Case 342 : Return "ZOOMTABREPR"
      Case 344 : Return "ZOOMTABRETT"
      Case 345 : Return "ZOOMTABTSLA"
      Case 346 : Return "ZOOMTABTCHI"
      Case 347 : Return "ZOOMTABSTPG"
      Case 348 : Return "ZOOMTABNAUT"
      Case 351 : Return "ZOOMTABMODI"
      Case 364 : Return "ZOOMTABCPOS"
      Case 422 : Return "ZOOMTABMACC"
      Case 432 : Return "ZOOMTABUTCN"
    End Select
    Return ""
  End Function

  ''' <summary>
  ''' The filters of a field's own zoom (NTSCallZoom): the customer whose destinations it lists
  ''' (the field CliePerDestdiv names) and the article whose phases it lists (ArtiPerFase); the
  ''' zoom's outputs come back in it as in the callers' CLE__PATB.
  ''' </summary>
  Public Class FiltriZoom
    Public lContoCF As Integer = 0
    Public strCodart As String = ""
    Public CANCELZOOM As Boolean = False
    Public strOut As String = ""
  End Class

  ''' <summary>The filters a caller puts in oParam (CLE__PATB, CLE__CLDP): its member and the column (by its ending) it narrows.</summary>
  Private ReadOnly FiltriParam As String(,) = {{"lContoCF", "_conto"}, {"nMagaz", "_magaz"}, {"strCodart", "_codart"}, {"lCommessa", "_commeca"},
                                               {"nFase", "_fase"}, {"strCodPdc", "_codpcon"}, {"nMastro", "_codmast"}}

  ''' <summary>
  ''' The zooms that are windows of their own (zoom, part, class): the order rows to take, also by barcode (ZOOMMOVORD,
  ''' ZOOMMOVORDBARCODE: 164 FRMORHLMO, which gives the rows picked back in oParam.oParam).
  ''' </summary>
  Private ReadOnly ZoomFinestra As String(,) = {{"ZOOMMOVORD", "BNORHLMO", "FRMORHLMO"}, {"ZOOMMOVORDBARCODE", "BNORHLMO", "FRMORHLMO"},
                                                {"ZOOMMATRICOLE", "BNCSHLMA", "FRMCSHLMA"}}

  ''' <summary>
  ''' The zooms whose name is no table (zoom, table, its key with the code last ("" for the table's own), the columns
  ''' shown beside it, the condition on its rows, with {member} for the value of the caller's oParam member, and the
  ''' member of oParam that holds the caller's own condition on the table): the customers' and suppliers' accounts
  ''' (ZOOMANAGRAC, ZOOMANAGRAF: anagra but the subaccounts; ZOOMANAGRAS: the subaccounts), as the autocomplete reads
  ''' ANAGRAC, ANAGRAF and ANAGRAS (CLD__MENU.GetDataAutocompletamento); the CAB codes (abicab; ZOOMABICAB: of the ABI in strDescr); the series of a
  ''' document type (strDescr) in a year (lContoCF: tabnuma's tb_numcodl); the locations (anaubic) of the warehouse
  ''' nMagaz; the contracts (nncontras) the caller's strAlfpar selects; the tasks of the job lCommessa; the configurator's
  ''' procedures (confproc) of the context strTipoSezione, functions only (pr_tipo not E) unless strTipo is E, as the fields
  ''' that take them check; the serial numbers (nnmatrics) of the article the caller's strTipo names (";article;"); the
  ''' prepaid cards (nnprepag) the caller's strAlfpar selects; the documents (testmag) of the type strTipo, year nAnno and
  ''' series strAlfpar, the number picked given back in lNumpar; the roles (ruoli) whose group the menu access screen
  ''' filters by (ZOOMORUOLIPERAT); the articles of the retail screens (ZOOMRETAILARTICO); the provinces, by their
  ''' towns (comuni's co_prov, as CLD__MENU.GetProvince reads them: ZOOMTABPROV); the offers' rows (movoff) of the article
  ''' strCodartAcc in phase lCommessa made out to the lead lContoCF (ZOOMARTRIGHEOFF).
  ''' </summary>
  Private ReadOnly ZoomTabella As String(,) = {{"ZOOMANAGRAC", "anagra", "", "", "an_tipo <> 'S'", ""},
                                               {"ZOOMANAGRAF", "anagra", "", "", "an_tipo <> 'S'", ""},
                                               {"ZOOMANAGRAS", "anagra", "", "", "an_tipo = 'S'", ""},
                                               {"ZOOMCAB", "abicab", "abcabi,abccab", "abccomune", "", ""},
                                               {"ZOOMABICAB", "abicab", "abcabi,abccab", "abccomune", "abcabi = {strDescr}", ""},
                                               {"ZOOMSERIE", "tabnuma", "tb_numserie", "tb_numcodl", "tb_numtipo = {strDescr} AND tb_numcodl = {lContoCF}", ""},
                                               {"ZOOMUBICAZ", "anaubic", "au_magaz,au_ubicaz", "au_zona", "", ""},
                                               {"ZOOMTESTATECONTRATTI", "nncontras", "nnc_numcontr", "nnc_conto,nnc_tipocon,nnc_status", "", "strAlfpar"},
                                               {"ZOOMTASK", "tasks", "tsk_commeca,tsk_taskid", "", "", ""},
                                               {"ZOOMPROCEDCONFIG", "confproc", "pr_codice", "pr_context,pr_tipo", "pr_context = {strTipoSezione} AND (COALESCE(pr_tipo, '') <> 'E' OR {strTipo} = 'E')", ""},
                                               {"ZOOMSCHEDEARTMATR", "nnmatrics", "rl_codart,rl_matric", "rl_conto,rl_status", "CHARINDEX(';' + rl_codart + ';', {strTipo}) > 0", ""},
                                               {"ZOOMTESTATEPREPAGATI", "nnprepag", "nnp_numprep", "nnp_conto,nnp_coddest,nnp_datastip,nnp_qtaore,nnp_chiuso", "", "strAlfpar"},
                                               {"ZOOMDOCUMENTI", "testmag", "tm_numdoc", "tm_serie,tm_conto,tm_datdoc", "tm_tipork = {strTipo} AND tm_anno = {nAnno} AND tm_serie = {strAlfpar}", ""},
                                               {"ZOOMORUOLIPERAT", "ruoli", "ru_codruol", "ru_gruppo", "", ""},
                                               {"ZOOMRETAILARTICO", "artico", "", "", "", ""},
                                               {"ZOOMTABPROV", "comuni", "co_prov", "", "", ""},
                                               {"ZOOMARTRIGHEOFF", "movoff", "", "mo_codart,mo_quant,mo_prezzo", "mo_codart = {strCodartAcc} AND mo_fase = {lCommessa} AND EXISTS (SELECT 1 FROM testoff" &
                                                " WHERE testoff.codditt = movoff.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                " AND td_vers = mo_vers AND td_codlead = {lContoCF})", ""}}

  ''' <summary>
  ''' Opens the zoom window strClasse of part strAssembly on zoom strZoom, modal, as RunChild finds and creates a program:
  ''' Init(Menu, NomeZoom, Param, Ditta), the caller's oParam given to it and read back after. True when the window
  ''' opened and was not cancelled (CANCELZOOM, when oParam has it).
  ''' </summary>
  Private Function ApriZoomFinestra(ByVal strZoom As String, ByVal strAssembly As String, ByVal strClasse As String, ByVal strDitta As String, ByRef oParam As Object) As Boolean
    Dim frm As Object = Nothing
    Try
      Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(CLN__STD.DirParti(oMenu.App.NetDir, strAssembly), strAssembly & ".dll"))
      Dim t As Type = asm.GetType("SytaVan." & strClasse, True, True)
      frm = Activator.CreateInstance(t)
      Dim mi As Reflection.MethodInfo = t.GetMethods.First(Function(m) m.Name = "Init" AndAlso m.GetParameters.Length = 5 AndAlso m.GetParameters(1).ParameterType Is GetType(String))
      ' The window's own parameters (CLE__PATB); a caller that hands a CLE__CLDP gives and gets back the members of the same name.
      Dim tPar As Type = mi.GetParameters(2).ParameterType.GetElementType
      Dim oPar As Object = oParam
      If oParam IsNot Nothing AndAlso Not tPar.IsInstanceOfType(oParam) Then
        oPar = Activator.CreateInstance(tPar)
        CopiaParam(oParam, oPar)
      End If
      Dim aArg() As Object = {oMenu, strZoom, oPar, If(strDitta = "", oMenu.App.Ditta, strDitta), Nothing}
      If Not CBool(mi.Invoke(frm, aArg)) Then Return False
      MsgBoxNew.Modale(Function() frm.ShowDialog())
      If oPar IsNot oParam Then CopiaParam(oPar, oParam)
      Return Not CBool(If(ValoreParam(oParam, "CANCELZOOM"), False))
    Catch ex As Exception
      Dim exMsg As Exception = If(TypeOf ex Is Reflection.TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
      oMenu.App.MsgBoxErr("Zoom " & strZoom & " non disponibile: " & exMsg.Message)
      Return False
    Finally
      If frm IsNot Nothing Then frm.Dispose()
    End Try
  End Function

  ''' <summary>The members of oDa that oA has too, of the same name and a type they fit, copied into oA.</summary>
  Private Sub CopiaParam(ByVal oDa As Object, ByVal oA As Object)
    For Each fi As Reflection.FieldInfo In oDa.GetType.GetFields
      Dim fiA As Reflection.FieldInfo = oA.GetType.GetField(fi.Name)
      If fiA IsNot Nothing AndAlso fiA.FieldType.IsAssignableFrom(fi.FieldType) Then fiA.SetValue(oA, fi.GetValue(oDa))
    Next
  End Sub

  ''' <summary>The value of member strNome of oParam (Nothing when it has none).</summary>
  Private Function ValoreParam(ByVal oParam As Object, ByVal strNome As String) As Object
    If oParam Is Nothing Then Return Nothing
    Dim fi As Reflection.FieldInfo = oParam.GetType.GetField(strNome)
    Return If(fi Is Nothing, Nothing, fi.GetValue(oParam))
  End Function

  Private Sub ImpostaParam(ByVal oParam As Object, ByVal strNome As String, ByVal oVal As Object)
    If oParam Is Nothing Then Return
    Dim fi As Reflection.FieldInfo = oParam.GetType.GetField(strNome)
    If fi IsNot Nothing Then fi.SetValue(oParam, If(fi.FieldType Is GetType(Object), oVal, Convert.ChangeType(oVal, fi.FieldType)))
  End Sub

  ''' <summary>
  ''' The key of table strTab without the company: its primary key's columns, the code last (destdiv:
  ''' dd_conto, dd_coddest); without one, the named key ValCodiceDb takes (tb_codxxxx), else the
  ''' table's first column.
  ''' </summary>
  Private Function ChiaveTabella(ByVal oCld As CLD__BASE, ByVal strTab As String, ByVal dttStru As DataTable) As List(Of String)
    Dim lst As New List(Of String)
    Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT k.column_name FROM information_schema.table_constraints c INNER JOIN information_schema.key_column_usage k" &
                                                 " ON k.constraint_name = c.constraint_name AND k.table_name = c.table_name" &
                                                 " WHERE c.constraint_type = 'PRIMARY KEY' AND c.table_name = @p0 ORDER BY k.ordinal_position", CLE__APP.DBTIPO.DBAZI, strTab)
    For Each r As DataRow In dtt.Rows
      If NTSCStr(r(0)).ToLower <> "codditt" Then lst.Add(NTSCStr(r(0)).ToLower)
    Next
    If lst.Count = 0 AndAlso strTab.StartsWith("tab") AndAlso dttStru.Columns.Contains("tb_cod" & strTab.Substring(3)) Then lst.Add("tb_cod" & strTab.Substring(3))
    If lst.Count = 0 Then
      For Each c As DataColumn In dttStru.Columns
        If c.ColumnName.ToLower <> "codditt" Then
          lst.Add(c.ColumnName.ToLower)
          Exit For
        End If
      Next
    End If
    Return lst
  End Function

  ''' <summary>The first column of dttStru whose name ends with strFine, "" when none.</summary>
  Private Function ColonnaFine(ByVal dttStru As DataTable, ByVal strFine As String) As String
    For Each c As DataColumn In dttStru.Columns
      If c.ColumnName.ToLower.EndsWith(strFine) Then Return c.ColumnName.ToLower
    Next
    Return ""
  End Function

  ''' <summary>
  ''' Opens the zoom strZoom on company strDitta: the rows of its table narrowed by the filters the
  ''' caller put in oParam (account, warehouse, article ...: FiltriParam) are listed with their key
  ''' and descriptions, the one whose code is strIn comes first focused; the key of the row picked
  ''' (Enter, double click or OK) goes into strIn. oParam gets back CANCELZOOM, strOut (the code;
  ''' with no grid asked for, bVisGriglia False on a CLE__PATB, the condition on the table that
  ''' selects the rows picked), nAnnpar and dCambio (the row's year and its exchange rate or, for
  ''' a declaration of intent, its amount), lNumpar (a document's number picked); the orders' zoom (ZOOMTESTORD) takes the caller's strDescr as its
  ''' condition and gives back in oParam the orders picked, whole. True when a row was picked; with Annulla strIn stays.
  ''' The zooms that are windows of their own (ZoomFinestra) open that window instead.
  ''' </summary>
  Public Function ZoomStrIn(ByVal strZoom As String, ByVal strDitta As String, ByRef oParam As Object) As Boolean
    ' The text typed before the zoom is for the zoom given the same parameters only, and for none after it, also when its query fails.
    Dim strFiltro As String = If(oParam Is oFastZoomParam, strFastZoom, "")
    strFastZoom = ""
    oFastZoomParam = Nothing
    If oMenu Is Nothing Then Return False
    For i As Integer = 0 To ZoomFinestra.GetUpperBound(0)
      If NTSCStr(strZoom).Trim.ToUpper = ZoomFinestra(i, 0) Then Return ApriZoomFinestra(ZoomFinestra(i, 0), ZoomFinestra(i, 1), ZoomFinestra(i, 2), strDitta, oParam)
    Next
    Dim oApp As CLE__APP = oMenu.App
    Dim strTab As String = TabellaZoom(strZoom)
    Dim nZoomTab As Integer = -1
    For i As Integer = 0 To ZoomTabella.GetUpperBound(0)
      If NTSCStr(strZoom).Trim.ToUpper = ZoomTabella(i, 0) Then
        nZoomTab = i
        strTab = ZoomTabella(i, 1)
      End If
    Next
    ' ZOOMHLVL: the values of the field its caller names in strDescr ("table.field" or "db.table.field", as
    ' CLELBMENU.TrovaNomeZoomHlvl takes it), each once.
    Dim strCampoHlvl As String = ""
    If NTSCStr(strZoom).Trim.ToUpper = "ZOOMHLVL" Then
      Dim arParti() As String = NTSCStr(ValoreParam(oParam, "strDescr")).Trim.ToLower.Split("."c)
      If arParti.Length >= 2 Then
        strTab = arParti(arParti.Length - 2).Trim
        strCampoHlvl = arParti(arParti.Length - 1).Trim
      End If
    End If
    Dim dtt As DataTable = Nothing
    Dim strCodCol As String = ""
    Dim strAnno As String = ""
    Dim strCambio As String = ""
    Dim dttOrdini As DataTable = Nothing
    Try
      Dim oCld As New CLD__BASE
      oCld.Init(oApp)
      Dim dttStru As DataTable = oCld.OpenRecordset("SELECT * FROM " & strTab & " WHERE 1 = 0")
      If strCampoHlvl <> "" AndAlso Not dttStru.Columns.Contains(strCampoHlvl) Then Throw New ArgumentException("il campo " & strCampoHlvl & " non è della tabella " & strTab)
      Dim lstCol As List(Of String) = If(strCampoHlvl <> "", New List(Of String)({strCampoHlvl}), Nothing)
      If lstCol Is Nothing Then lstCol = If(nZoomTab >= 0 AndAlso ZoomTabella(nZoomTab, 2) <> "", New List(Of String)(ZoomTabella(nZoomTab, 2).Split(","c)), ChiaveTabella(oCld, strTab, dttStru))
      strCodCol = lstCol(lstCol.Count - 1)
      strAnno = ColonnaFine(dttStru, "_anno")
      strCambio = ColonnaFine(dttStru, "_cambio")
      If strCambio = "" Then strCambio = ColonnaFine(dttStru, "_impmaxplaf")
      If strCampoHlvl <> "" Then strAnno = "" : strCambio = ""
      Dim nChiave As Integer = lstCol.Count
      If nZoomTab >= 0 AndAlso ZoomTabella(nZoomTab, 3) <> "" Then lstCol.AddRange(ZoomTabella(nZoomTab, 3).Split(","c))
      For Each c As DataColumn In dttStru.Columns
        Dim n As String = c.ColumnName.ToLower
        If strCampoHlvl = "" AndAlso Not lstCol.Contains(n) AndAlso (n.Contains("des") OrElse n.Contains("nom") OrElse n = strAnno OrElse n = strCambio) Then lstCol.Add(n)
      Next
      Dim lstWhere As New List(Of String)
      Dim lstPar As New List(Of Object)
      If dttStru.Columns.Contains("codditt") Then
        lstWhere.Add("codditt = @p0")
        lstPar.Add(If(strDitta = "", oApp.Ditta, strDitta))
      End If
      If nZoomTab >= 0 AndAlso ZoomTabella(nZoomTab, 4) <> "" Then
        Dim strCond As String = ZoomTabella(nZoomTab, 4)
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(ZoomTabella(nZoomTab, 4), "\{(\w+)\}")
          strCond = strCond.Replace(m.Value, "@p" & lstPar.Count)
          lstPar.Add(If(ValoreParam(oParam, m.Groups(1).Value), ""))
        Next
        lstWhere.Add("(" & strCond & ")")
      End If
      If nZoomTab >= 0 AndAlso ZoomTabella(nZoomTab, 5) <> "" AndAlso NTSCStr(ValoreParam(oParam, ZoomTabella(nZoomTab, 5))).Trim <> "" Then lstWhere.Add("(" & NTSCStr(ValoreParam(oParam, ZoomTabella(nZoomTab, 5))) & ")")
      For i As Integer = 0 To FiltriParam.GetUpperBound(0)
        Dim v As Object = ValoreParam(oParam, FiltriParam(i, 0))
        Dim strCol As String = ColonnaFine(dttStru, FiltriParam(i, 1))
        If v Is Nothing OrElse NTSCStr(v).Trim = "" OrElse NTSCStr(v) = "0" OrElse strCol = "" OrElse strCol = strCodCol Then Continue For
        lstWhere.Add(strCol & " = @p" & lstPar.Count)
        lstPar.Add(v)
      Next
      ' The orders' zoom (ZOOMTESTORD): its callers hand the orders they may take as a condition on testord in strDescr,
      ' and read the orders picked back whole (their td_ columns) in oParam; so does the receipts' zoom of a figurative invoice
      ' (ZOOMTESTMAG given strDatreg, which FRMVEBOLL's "Aggiungi Corrispettivo a Fattura Figurativa" alone hands it).
      Dim bInteri As Boolean = strTab = "testord" OrElse (strTab = "testmag" AndAlso NTSCStr(ValoreParam(oParam, "strDatreg")) <> "")
      Dim strOrdine As String = " ORDER BY " & String.Join(", ", lstCol.GetRange(0, nChiave))
      If bInteri AndAlso NTSCStr(ValoreParam(oParam, "strDescr")).Trim <> "" Then lstWhere.Add("(" & NTSCStr(ValoreParam(oParam, "strDescr")) & ")")
      Dim strSQL As String = " FROM " & strTab
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", lstWhere)
      If bInteri Then
        ' The orders read once, whole; the list shows their key and descriptions.
        dttOrdini = oCld.OpenRecordsetPar("SELECT *" & strSQL & strOrdine, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
        dtt = dttOrdini.DefaultView.ToTable(False, lstCol.ToArray)
      Else
        dtt = oCld.OpenRecordsetPar("SELECT " & If(strCampoHlvl <> "", "DISTINCT ", "") & String.Join(", ", lstCol) & strSQL & strOrdine, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
      End If
    Catch ex As Exception
      oApp.MsgBoxErr("Zoom " & strZoom & " non disponibile: " & ex.Message)
      Return False
    End Try

    ' ZOOMSCHEDEARTMATR's callers read the serial number picked back as the first field of strOut, not a selection.
    Dim bFiltro As Boolean = oParam IsNot Nothing AndAlso oParam.GetType.Name = "CLE__PATB" AndAlso Not CBool(ValoreParam(oParam, "bVisGriglia")) AndAlso NTSCStr(strZoom).Trim.ToUpper <> "ZOOMSCHEDEARTMATR"
    ImpostaParam(oParam, "CANCELZOOM", True)
    Using frm As New FrmZoom(strZoom, dtt, strCodCol, strIn, strFiltro, bFiltro)
      If MsgBoxNew.Modale(Function() frm.ShowDialog()) = DialogResult.OK AndAlso frm.lstScelti.Count > 0 Then
        Dim r As DataRow = frm.lstScelti(0)
        strIn = NTSCStr(r(strCodCol))
        ImpostaParam(oParam, "CANCELZOOM", False)
        If bFiltro Then
          Dim lstCod As New List(Of String)
          For Each rs As DataRow In frm.lstScelti
            lstCod.Add(If(TypeOf rs(strCodCol) Is String, CStrSQL(NTSCStr(rs(strCodCol))), Convert.ToString(rs(strCodCol), Globalization.CultureInfo.InvariantCulture)))
          Next
          ImpostaParam(oParam, "strOut", strTab & "." & strCodCol & " IN (" & String.Join(", ", lstCod) & ")")
        Else
          ImpostaParam(oParam, "strOut", strIn)
        End If
        If strAnno <> "" Then ImpostaParam(oParam, "nAnnpar", NTSCInt(r(strAnno)))
        If strCodCol.EndsWith("_numdoc") Then ImpostaParam(oParam, "lNumpar", NTSCInt(r(strCodCol)))
        If strCambio <> "" Then ImpostaParam(oParam, "dCambio", NTSCDec(r(strCambio)))
        If dttOrdini IsNot Nothing Then
          Dim dttScelti As DataTable = dttOrdini.Clone
          For Each rs As DataRow In frm.lstScelti
            dttScelti.ImportRow(dttOrdini.Rows(dtt.Rows.IndexOf(rs)))
          Next
          ImpostaParam(oParam, "oParam", dttScelti)
        End If
        Return True
      End If
    End Using
    Return False
  End Function

  ''' <summary>
  ''' Opens the program that manages the rows of a table zoom (ZOOMTABxxxx: the one the menu names for tabxxxx, else FRM__xxxx of BN__xxxx), with
  ''' the code of ctl as parameter: "APRI;" + code to show it (bMod False), "NUOV;" to start a new one.
  ''' </summary>
  Public Function OpenChildGest(ByVal ctl As Control, ByVal strZoom As String, ByVal strDitta As String, ByVal bMod As Boolean, ByVal oParam As Object) As Boolean
    If oMenu Is Nothing Then Return False
    Dim strTab As String = TabellaZoom(strZoom)
    If Not strTab.StartsWith("tab") OrElse strTab.Length <= 3 Then
      oMenu.App.MsgBoxErr("Gestione collegata allo zoom " & strZoom & " non disponibile.")
      Return False
    End If
    Dim strSig As String = strTab.Substring(3).ToUpper
    Dim strParam As String = ""
    If oParam Is Nothing Then strParam = If(bMod, "NUOV;", "APRI;") & If(ctl Is Nothing, "", ctl.Text)
    Dim strAsm As String = "BN__" & strSig, strCls As String = "FRM__" & strSig
    ' The program the menu names for the table (menupop's mnnomtabella: tabmaga is BNMGMAGA's FRMMGMAGA).
    Dim oCld As New CLD__BASE
    oCld.Init(oMenu.App)
    Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mnprogr, mnparam FROM menupop WHERE UPPER(mnnomtabella) = @p0 AND mnparam IS NOT NULL" &
                                                 " ORDER BY mnlivello, mnliv1, mnliv2, mnliv3", CLE__APP.DBTIPO.DBPRC, strTab.ToUpper)
    If dtt.Rows.Count > 0 Then strAsm = NTSCStr(dtt.Rows(0)!mnprogr).Trim : strCls = NTSCStr(dtt.Rows(0)!mnparam).Trim
    Return oMenu.RunChild(strAsm, strCls, "", strDitta, "", strAsm, oParam, strParam, True)
  End Function

  ''' <summary>
  ''' The zoom window: a list of the table's rows with a search box, OK and Annulla. With bFiltro
  ''' (the caller asks for a selection) several rows may be picked.
  ''' </summary>
  Public Class FrmZoom
    Inherits NTSForm

    Public ReadOnly grid As New DataGridView
    Public ReadOnly edCerca As New TextBox
    Public ReadOnly cmdOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
    Public ReadOnly cmdAnnulla As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}
    Private ReadOnly dv As DataView
    Private ReadOnly strCodCol As String
    ''' <summary>The rows picked (in the grid's order).</summary>
    Public lstScelti As New List(Of DataRow)

    Public Sub New(ByVal strZoom As String, ByVal dtt As DataTable, ByVal strCod As String, ByVal strIniziale As String, ByVal strFiltro As String, ByVal bFiltro As Boolean)
      strCodCol = strCod
      dv = dtt.DefaultView
      Text = "Zoom " & strZoom
      Size = New Size(640, 420)
      StartPosition = FormStartPosition.CenterParent
      KeyPreview = True
      Dim pnTop As New Panel With {.Dock = DockStyle.Top, .Height = 28}
      Dim lb As New Label With {.Text = "Cerca:", .AutoSize = True, .Location = New Point(6, 7)}
      edCerca.Location = New Point(56, 4)
      edCerca.Width = 260
      pnTop.Controls.Add(lb)
      pnTop.Controls.Add(edCerca)
      Dim pnBot As New Panel With {.Dock = DockStyle.Bottom, .Height = 30, .Padding = New Padding(3)}
      pnBot.Controls.Add(cmdOk)
      pnBot.Controls.Add(cmdAnnulla)
      CancelButton = cmdAnnulla
      grid.Dock = DockStyle.Fill
      grid.ReadOnly = True
      grid.AllowUserToAddRows = False
      grid.AllowUserToDeleteRows = False
      grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      grid.MultiSelect = bFiltro
      grid.RowHeadersVisible = False
      grid.DataSource = dv
      Controls.Add(grid)
      Controls.Add(pnTop)
      Controls.Add(pnBot)
      AddHandler cmdOk.Click, Sub() Scegli()
      AddHandler grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then Scegli()
      AddHandler edCerca.TextChanged, Sub() Filtra()
      AddHandler Shown, Sub()
                          If strFiltro <> "" AndAlso Not TrovaCodice(strFiltro) Then edCerca.Text = strFiltro
                          Posiziona(strIniziale)
                          edCerca.Focus()
                        End Sub
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
      If e.KeyCode = Keys.Enter Then
        Scegli()
        e.Handled = True
      ElseIf (e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up) AndAlso edCerca.Focused Then
        grid.Focus()
      End If
      MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>Keeps the rows where some text column contains what was typed.</summary>
    Private Sub Filtra()
      Dim s As String = edCerca.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
      If s = "" Then
        dv.RowFilter = ""
        Return
      End If
      Dim parti As New List(Of String)
      For Each c As DataColumn In dv.Table.Columns
        parti.Add("CONVERT([" & c.ColumnName & "], 'System.String') LIKE '%" & s & "%'")
      Next
      dv.RowFilter = String.Join(" OR ", parti)
    End Sub

    Private Function TrovaCodice(ByVal strCod As String) As Boolean
      For Each r As DataRow In dv.Table.Rows
        If NTSCStr(r(strCodCol)).Trim = strCod.Trim Then Return True
      Next
      Return False
    End Function

    Private Sub Posiziona(ByVal strCod As String)
      If strCod Is Nothing OrElse strCod.Trim = "" Then Return
      For i As Integer = 0 To grid.Rows.Count - 1
        If NTSCStr(grid.Rows(i).Cells(strCodCol).Value).Trim = strCod.Trim Then
          grid.CurrentCell = grid.Rows(i).Cells(strCodCol)
          Exit For
        End If
      Next
    End Sub

    Private Sub Scegli()
      If grid.CurrentRow Is Nothing Then Return
      lstScelti.Clear()
      For Each gr As DataGridViewRow In grid.Rows
        If gr.Selected OrElse gr Is grid.CurrentRow Then
          If gr Is grid.CurrentRow Then lstScelti.Insert(0, CType(gr.DataBoundItem, DataRowView).Row) Else lstScelti.Add(CType(gr.DataBoundItem, DataRowView).Row)
        End If
      Next
      DialogResult = DialogResult.OK
      Close()
    End Sub
  End Class
End Module
