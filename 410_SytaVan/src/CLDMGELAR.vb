Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the bulk price list run (106 CLEMGELAR, forms 101 FRMMGELAR/FRMMGELAR_F): the
''' rows to compute (table LISTINI: the article with the list rows it starts from), the base
''' price (the article's cost progressives ARTPROX or a starting list), the current price of the
''' list being written, the article's VAT/markup/rounding data and the documents whose articles
''' the run may be limited to (TESTMAG/MOVMAG).
''' lTipoElaborazione: 1 generic, 2 customers' special lists, 3 suppliers' special lists, 4 generic
''' from the customers' lists, 5 generic from the suppliers' lists, 6 customer's list from the
''' generic one, 7 supplier's list from the generic one.
''' </summary>
Public Class CLDMGELAR
  Inherits CLD__BASE

  Private Const COLONNE_ARTICO As String = "artico.ar_codart, artico.ar_descr, artico.ar_desint, artico.ar_unmis, artico.ar_gesvar, artico.ar_codroot, artico.ar_prevar," &
    " artico.ar_codvar1, artico.ar_codpdon, artico.ar_unmis2, artico.ar_conver, artico.ar_confez2, artico.ar_qtacon2, artico.ar_ultfase"

  ''' <summary>The run type (1-5) of the form's option buttons: generic unless another is set.</summary>
  Public Overridable Function ConversioneOptionInCombo(ByVal bopGenerico As Boolean, ByVal bopClienti As Boolean, ByVal bopFornitori As Boolean,
                                                      ByVal bopGenericoDaClienti As Boolean, ByVal bopGenericoDaFornitori As Boolean) As Integer
    If bopClienti Then Return 2
    If bopFornitori Then Return 3
    If bopGenericoDaClienti Then Return 4
    If bopGenericoDaFornitori Then Return 5
    Return 1
  End Function

  ''' <summary>
  ''' The rows of the run in ds.Tables("LISTINI"). Types 1, 6 and 7 start from the articles, each
  ''' with the rows of the generic starting list stredListpar valid on strDataRif (none when the
  ''' base is a cost, stredListpar 0/-1/-2); types 2 to 5 start from the special lists of the
  ''' customers (2, 4) or suppliers (3, 5) valid on strDataRif, of account stredConto and
  ''' destination lCoddest when given. Both are narrowed by currency stredValpar, processing
  ''' stredCodlavo, phase (only stredFase, the article's last phase, or any), promotion
  ''' (strTipoPromo N none, P lPromo, T any) and by the caller's conditions: strWhereFiar (parts
  ''' joined by "§") when bSeleziona, and strAdocQuery (articles of the chosen documents).
  ''' </summary>
  Public Overridable Function GetElaboraEx(ByVal strDitta As String, ByVal lTipoElaborazione As Integer, ByVal bSeleziona As Boolean,
                                          ByVal strAdocQuery As String, ByVal strWhereFiar As String, ByVal stredConto As String,
                                          ByVal stredCodlavo As String, ByVal stredValpar As String, ByVal strDataRif As String,
                                          ByVal stredFase As String, ByVal stredListpar As String, ByVal bopUltimaFase As Boolean,
                                          ByVal bopSoloFase As Boolean, ByVal stredListelab As String, ByVal bopQualsiasiFase As Boolean,
                                          ByVal strTipoPromo As String, ByVal lPromo As Integer, ByRef ds As DataSet, ByVal lCoddest As Integer) As Boolean
    Dim dtRif As Date = DataRif(strDataRif)
    Dim strLc As String = "l.codditt = artico.codditt AND l.lc_codart = artico.ar_codart AND l.lc_codvalu = @p1 AND l.lc_codlavo = @p2" &
      " AND l.lc_datagg <= @p3 AND l.lc_datscad >= @p3"
    If bopSoloFase Then
      strLc &= " AND l.lc_fase = @p4"
    ElseIf bopUltimaFase Then
      strLc &= " AND l.lc_fase = COALESCE(artico.ar_ultfase, 0)"
    End If
    Select Case strTipoPromo
      Case "P" : strLc &= " AND l.lc_codtpro = @p5"
      Case "T" : strLc &= " AND l.lc_codtpro <> 0"
      Case Else : strLc &= " AND l.lc_codtpro = 0"
    End Select

    Dim strSQL As String
    Select Case lTipoElaborazione
      Case 2, 3, 4, 5
        ' the special lists: account rows of customers (an_tipo C) or suppliers (F)
        strLc &= " AND l.lc_conto <> 0 AND anagra.an_tipo = " & If(lTipoElaborazione = 2 OrElse lTipoElaborazione = 4, "'C'", "'F'")
        If NTSCInt(stredConto) <> 0 Then strLc &= " AND l.lc_conto = @p6"
        If lCoddest <> 0 Then strLc &= " AND l.lc_coddest = @p7"
        strSQL = "SELECT " & COLONNE_ARTICO & ", l.lc_codart, l.lc_daquant, l.lc_aquant, l.lc_unmis, l.lc_datagg, l.lc_datscad, l.lc_listino," &
          " CAST(l.lc_conto AS INTEGER) AS lc_conto, CAST(COALESCE(l.lc_coddest, 0) AS INTEGER) AS lc_coddest, CAST(COALESCE(l.lc_fase, 0) AS INTEGER) AS lc_fase, COALESCE(l.lc_netto, ' ') AS lc_netto," &
          " COALESCE(l.lc_perqta, 1) AS lc_perqta, COALESCE(l.lc_note, '') AS lc_note, COALESCE(l.lc_tipo, ' ') AS lc_tipo," &
          " COALESCE(l.lc_codtpro, 0) AS lc_codtpro, l.lc_prezzo, CAST(COALESCE(l.lc_codlavo, 0) AS INTEGER) AS lc_codlavo, COALESCE(l.lc_codvalu, 0) AS lc_codvalu" &
          " FROM listini l INNER JOIN artico ON " & strLc &
          " INNER JOIN anagra ON anagra.codditt = l.codditt AND anagra.an_conto = l.lc_conto" &
          " WHERE l.codditt = @p0"
      Case Else
        ' the articles, each with the generic starting list's rows (none when the base is a cost)
        strLc &= " AND l.lc_conto = 0 AND l.lc_listino = @p8"
        strSQL = "SELECT " & COLONNE_ARTICO & ", artico.ar_codart AS lc_codart, l.lc_daquant, l.lc_aquant," &
          " COALESCE(l.lc_unmis, artico.ar_unmis) AS lc_unmis, l.lc_datagg, l.lc_datscad, COALESCE(l.lc_listino, 0) AS lc_listino," &
          " CAST(COALESCE(l.lc_conto, 0) AS INTEGER) AS lc_conto, CAST(COALESCE(l.lc_coddest, 0) AS INTEGER) AS lc_coddest, CAST(COALESCE(l.lc_fase, 0) AS INTEGER) AS lc_fase," &
          " COALESCE(l.lc_netto, ' ') AS lc_netto, COALESCE(l.lc_perqta, 1) AS lc_perqta, COALESCE(l.lc_note, '') AS lc_note," &
          " COALESCE(l.lc_tipo, ' ') AS lc_tipo, COALESCE(l.lc_codtpro, 0) AS lc_codtpro, l.lc_prezzo," &
          " CAST(COALESCE(l.lc_codlavo, 0) AS INTEGER) AS lc_codlavo, COALESCE(l.lc_codvalu, 0) AS lc_codvalu" &
          " FROM artico LEFT JOIN listini l ON " & strLc &
          " WHERE artico.codditt = @p0"
    End Select

    ' the caller's conditions name the columns of the result (lc_codart, lc_fase, ar_codart ...)
    Dim strWhere As String = ""
    Dim strWhereArtico As String = ""
    If bSeleziona OrElse NTSCStr(strWhereFiar).Trim <> "" Then
      For Each strCond As String In NTSCStr(strWhereFiar).Split("§"c)
        strCond = strCond.Trim
        If strCond.ToUpper.StartsWith("AND ") Then strCond = strCond.Substring(4).Trim
        ' the article zoom's conditions (artico.ar_...) apply within the rows' query, where artico is joined
        If strCond <> "" AndAlso strCond.Contains("artico.") Then
          strWhereArtico &= " AND (" & strCond & ")"
        ElseIf strCond <> "" Then
          strWhere &= " AND (" & strCond & ")"
        End If
      Next
    End If
    If NTSCStr(strAdocQuery).Trim <> "" Then
      Dim strCond As String = strAdocQuery.Trim
      If strCond.ToUpper.StartsWith("AND ") Then strCond = strCond.Substring(4).Trim
      strWhere &= " AND (" & strCond & ")"
    End If
    strSQL = "SELECT * FROM (" & strSQL & strWhereArtico & ") x WHERE 1 = 1" & strWhere &
      " ORDER BY lc_codart, lc_conto, lc_coddest, lc_fase, lc_unmis, lc_daquant, lc_datagg"

    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(stredValpar), NTSCInt(stredCodlavo), dtRif,
                                            NTSCInt(stredFase), lPromo, NTSCInt(stredConto), lCoddest, NTSCInt(stredListpar))
    dtt.TableName = "LISTINI"
    ds = New DataSet
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The article with its VAT rate (tb_aliq) in ds.Tables("ARTICO").</summary>
  Public Overridable Function GetArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT artico.*, tabciva.tb_aliq FROM artico LEFT JOIN tabciva ON tabciva.tb_codciva = artico.ar_codiva" &
      " WHERE artico.codditt = @p0 AND artico.ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
    ds = InDataSet(dtt, "ARTICO")
    Return True
  End Function

  ''' <summary>The article with its markups (ar_flricmar, ar_ricar1/2), price group and VAT rate.</summary>
  Public Overridable Function GetArticoArrotonda(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
    Return GetArtico(strDitta, strCodart, ds)
  End Function

  ''' <summary>The list rows with exactly this key (start date strDatagg included) in ds.Tables("LISTINI").</summary>
  Public Overridable Function ListinoGiaPresente(ByVal strDitta As String, ByVal strCodart As String, ByVal strConto As String,
                                                ByVal strCodvalu As String, ByVal strCodtpro As String, ByVal strListino As String,
                                                ByVal strDatagg As String, ByVal dDaQuant As Decimal, ByVal strCodlavo As String,
                                                ByVal strUnmis As String, ByVal strFase As String, ByRef ds As DataSet,
                                                ByVal lCoddest As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_conto = @p2" &
      " AND lc_codvalu = @p3 AND lc_codtpro = @p4 AND lc_listino = @p5 AND lc_datagg = @p6 AND lc_daquant = @p7" &
      " AND lc_codlavo = @p8 AND lc_unmis = @p9 AND lc_fase = @p10 AND COALESCE(lc_coddest, 0) = @p11", CLE__APP.DBTIPO.DBAZI,
      strDitta, strCodart, NTSCInt(strConto), NTSCInt(strCodvalu), NTSCInt(strCodtpro), NTSCInt(strListino), NTSCDate(strDatagg),
      dDaQuant, NTSCInt(strCodlavo), strUnmis, NTSCInt(strFase), lCoddest)
    ds = InDataSet(dtt, "LISTINI")
    Return True
  End Function

  ''' <summary>
  ''' The cost progressives (ARTPROX: last cost, last cost with charges, loads and opening stock
  ''' with their values, last load date) of the row's article and phase, in ds.Tables("LISTINI").
  ''' </summary>
  Public Overridable Function GetPrezzoBase(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT apx_codart, apx_fase, apx_ultcos, apx_peucos, apx_qtalif, apx_vqtalif, apx_giaini, apx_vgiaini, apx_dtulcar" &
      " FROM artprox WHERE codditt = @p0 AND apx_codart = @p1 AND COALESCE(apx_fase, 0) = @p2", CLE__APP.DBTIPO.DBAZI,
      strDitta, NTSCStr(dtrTmp("ar_codart")), NTSCInt(dtrTmp("lc_fase")))
    ds = InDataSet(dtt, "LISTINI")
    Return True
  End Function

  ''' <summary>
  ''' The starting list's row for the article (strCodart, the code its list rows go under) valid on
  ''' stredDatagg whose quantity range holds dDaquant: generic list stredListpar (bGenerico), or
  ''' the special list of the account (stredConto, else the row's) and destination; currency
  ''' stredValpar, processing stredCodlavo, the row's phase and unit; promotion as strTipoPromo.
  ''' </summary>
  Public Overridable Function GetPrezzoBase2(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal strCodart As String, ByVal bGenerico As Boolean,
                                            ByVal stredListpar As String, ByVal stredConto As String, ByVal stredCodlavo As String,
                                            ByVal stredValpar As String, ByVal stredDatagg As String, ByVal dDaquant As Decimal,
                                            ByVal strTipoPromo As String, ByVal lPromo As Integer, ByRef ds As DataSet, ByVal lCoddest As Integer) As Boolean
    Dim lConto As Integer = If(NTSCInt(stredConto) <> 0, NTSCInt(stredConto), NTSCInt(dtrTmp("lc_conto")))
    Dim strSQL As String = "SELECT * FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_codvalu = @p2 AND lc_codlavo = @p3" &
      " AND lc_datagg <= @p4 AND lc_datscad >= @p4 AND lc_daquant <= @p5 AND lc_aquant >= @p5 AND lc_fase = @p6 AND lc_unmis = @p7"
    If bGenerico Then
      strSQL &= " AND lc_conto = 0 AND lc_listino = @p8"
    Else
      strSQL &= " AND lc_conto = @p9 AND COALESCE(lc_coddest, 0) = @p10"
    End If
    strSQL &= If(strTipoPromo = "N", " AND lc_codtpro = 0", " AND lc_codtpro = @p11") & " ORDER BY lc_daquant DESC, lc_datagg DESC"
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, NTSCInt(stredValpar), NTSCInt(stredCodlavo),
      DataRif(stredDatagg), dDaquant, NTSCInt(dtrTmp("lc_fase")), NTSCStr(dtrTmp("lc_unmis")), NTSCInt(stredListpar), lConto, lCoddest, lPromo)
    ds = InDataSet(dtt, "LISTINI")
    Return True
  End Function

  ''' <summary>
  ''' The current row (valid on stredDatagg, quantity range holding dDaquant) of the list being
  ''' written: generic list stredListelab for types 1, 4, 5; the account's list otherwise.
  ''' </summary>
  Public Overridable Function GetPrezzoAttualeEx(ByVal strDitta As String, ByVal strCodart As String, ByVal lTipoElaborazione As Integer,
                                                ByVal stredListelab As String, ByVal stredConto As String, ByVal stredDatagg As String,
                                                ByVal stredValelab As String, ByVal stredCodlavo As String, ByVal dDaquant As Decimal,
                                                ByVal strUnmis As String, ByVal strFase As String, ByRef ds As DataSet,
                                                ByVal strTipoPromo As String, ByVal lPromo As Integer, ByVal lCoddest As Integer) As Boolean
    Dim strSQL As String = "SELECT * FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_codvalu = @p2 AND lc_codlavo = @p3" &
      " AND lc_datagg <= @p4 AND lc_datscad >= @p4 AND lc_daquant <= @p5 AND lc_aquant >= @p5 AND lc_unmis = @p6 AND lc_fase = @p7"
    Select Case lTipoElaborazione
      Case 1, 4, 5
        strSQL &= " AND lc_conto = 0 AND lc_listino = @p8"
      Case Else
        strSQL &= " AND lc_conto = @p9 AND COALESCE(lc_coddest, 0) = @p10"
    End Select
    strSQL &= If(strTipoPromo = "N", " AND lc_codtpro = 0", " AND lc_codtpro = @p11") & " ORDER BY lc_daquant DESC, lc_datagg DESC"
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, NTSCInt(stredValelab), NTSCInt(stredCodlavo),
      DataRif(stredDatagg), dDaquant, strUnmis, NTSCInt(strFase), NTSCInt(stredListelab), NTSCInt(stredConto), lCoddest, lPromo)
    ds = InDataSet(dtt, "LISTINI")
    Return True
  End Function

  ''' <summary>The currency nCodVal in ds.Tables("TABVALU").</summary>
  Public Overridable Function GetTabvalu(ByVal nCodVal As Integer, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM tabvalu WHERE tb_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, nCodVal)
    ds = InDataSet(dtt, "TABVALU")
    Return True
  End Function

  ''' <summary>The price group strCodpdon (with its rounding per list, tb_arro_1 to 8) in ds.Tables("TABPDON").</summary>
  Public Overridable Function GetTabpdon(ByVal strDitta As String, ByVal strCodpdon As String, ByVal stredListelab As String, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM tabpdon WHERE codditt = @p0 AND tb_codpdon = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strCodpdon))
    ds = InDataSet(dtt, "TABPDON")
    Return True
  End Function

  ''' <summary>
  ''' The condition that limits the run to the articles of the documents chosen (type strcbTipork,
  ''' year, series and number ranges; a blank bound is open), on the documents' head table
  ''' strTestata and rows table strRighe.
  ''' </summary>
  Public Overridable Function ComponiQueryMovmag(ByVal strDitta As String, ByVal strcbTipork As String, ByVal stredAnno As String,
                                                ByVal stredSerieini As String, ByVal stredSeriefin As String, ByVal stredNumdocini As String,
                                                ByVal stredNumdocfin As String, ByVal strTestata As String, ByVal strRighe As String,
                                                ByRef strAdocQuery As String) As Boolean
    strAdocQuery = "ar_codart IN (SELECT mm_codart FROM " & strRighe & " WHERE " &
      CondizioneDocumenti(strDitta, strcbTipork, stredAnno, stredSerieini, stredSeriefin, stredNumdocini, stredNumdocfin, "mm") & ")"
    Return True
  End Function

  ''' <summary>The documents (heads of strTestata) that the same choice picks, in ds.Tables("TESTMAG").</summary>
  Public Overridable Function CheckMovimenti(ByVal strDitta As String, ByVal strcbTipork As String, ByVal stredAnno As String,
                                            ByVal stredSerieini As String, ByVal stredSeriefin As String, ByVal stredNumdocini As String,
                                            ByVal stredNumdocfin As String, ByVal strTestata As String, ByVal strRighe As String,
                                            ByRef ds As DataSet) As Boolean
    Dim lstVal As New List(Of Object)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc FROM " & strTestata & " WHERE " &
      CondizioneDocumenti(strDitta, strcbTipork, stredAnno, stredSerieini, stredSeriefin, stredNumdocini, stredNumdocfin, "tm", lstVal) &
      " ORDER BY tm_anno, tm_serie, tm_numdoc", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    ds = InDataSet(dtt, "TESTMAG")
    Return True
  End Function

  Private Function CondizioneDocumenti(ByVal strDitta As String, ByVal strTipork As String, ByVal strAnno As String, ByVal strSerieini As String,
                                       ByVal strSeriefin As String, ByVal strNumini As String, ByVal strNumfin As String, ByVal p As String,
                                       Optional ByVal lstVal As List(Of Object) = Nothing) As String
    Dim s As String = "codditt = " & Valore(strDitta, lstVal) & " AND " & p & "_tipork = " & Valore(strTipork, lstVal) & " AND " & p & "_anno = " & Valore(NTSCInt(strAnno), lstVal)
    If NTSCStr(strSerieini).Trim <> "" Then s &= " AND " & p & "_serie >= " & Valore(strSerieini, lstVal)
    If NTSCStr(strSeriefin).Trim <> "" Then s &= " AND " & p & "_serie <= " & Valore(strSeriefin, lstVal)
    If NTSCInt(strNumini) <> 0 Then s &= " AND " & p & "_numdoc >= " & Valore(NTSCInt(strNumini), lstVal)
    If NTSCInt(strNumfin) <> 0 Then s &= " AND " & p & "_numdoc <= " & Valore(NTSCInt(strNumfin), lstVal)
    Return s
  End Function

  ''' <summary>o as the next parameter of lstVal (@p0, @p1 ...), or without lstVal as an SQL literal (the condition ComponiQueryMovmag gives back as text).</summary>
  Private Function Valore(ByVal o As Object, ByVal lstVal As List(Of Object)) As String
    If lstVal Is Nothing Then Return If(TypeOf o Is String, CStrSQL(o), CStr(o))
    lstVal.Add(o)
    Return "@p" & (lstVal.Count - 1)
  End Function

  ''' <summary>The article's stock by warehouse (ARTPRO, largest first) and its cost progressives (ARTPROX).</summary>
  Public Overridable Function GetEsistenza(ByVal strDitta As String, ByVal stredCodart As String, ByRef ds As DataSet, ByRef ds1 As DataSet) As Boolean
    ds = InDataSet(OpenRecordsetPar("SELECT ap_magaz, ap_esist FROM artpro WHERE codditt = @p0 AND ap_codart = @p1 ORDER BY ap_esist DESC, ap_magaz",
      CLE__APP.DBTIPO.DBAZI, strDitta, stredCodart), "ARTPRO")
    ds1 = InDataSet(OpenRecordsetPar("SELECT apx_dtulcar FROM artprox WHERE codditt = @p0 AND apx_codart = @p1 ORDER BY apx_dtulcar DESC",
      CLE__APP.DBTIPO.DBAZI, strDitta, stredCodart), "ARTPROX")
    Return True
  End Function

  ''' <summary>The date prices are looked up on: the one given, today when blank (the runs that have no reference date).</summary>
  Private Shared Function DataRif(ByVal strData As String) As Date
    Return If(NTSCStr(strData).Trim = "", Date.Today, NTSCDate(strData))
  End Function

  Private Shared Function InDataSet(ByVal dtt As DataTable, ByVal strNome As String) As DataSet
    dtt.TableName = strNome
    Dim ds As New DataSet
    ds.Tables.Add(dtt)
    Return ds
  End Function

End Class
