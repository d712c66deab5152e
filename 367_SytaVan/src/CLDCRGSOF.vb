Option Strict Off
Option Explicit On
Imports System.Data.Common
Imports SytaVan.CLE__APP

''' <summary>
''' The data class of the quotations (CLECRGSOF, 132): the quotation's header (testoff, td_) and
''' rows (movoff, mo_) keyed by type, year, series, number (td_numord) and revision (td_vers), the
''' lookups the entity makes while it is edited (leads, destinations, kits, attachments, agents,
''' promotions), the document locks (doclock) and the print queries. The entity renames td_/mo_
''' to et_/ec_ (td_datord to et_datdoc, td_numord to et_numdoc) after ApriOfferta; SalvaOfferta
''' maps the names back.
''' </summary>
Public Class CLDCRGSOF
  Inherits CLD__BASE

  ''' <summary>The descriptions of the header's codes (xx_); those no join gives start blank and the entity fills them.</summary>
  Protected Const SelectTestoff As String = "SELECT testoff.*, age1.tb_descage AS xx_codagen, age2.tb_descage AS xx_codagen2," &
    " tabtpbf.tb_destpbf AS xx_tipobf, tabvalu.tb_desvalu AS xx_valuta, '' AS xx_conto, '' AS xx_coddest, '' AS xx_coddest2," &
    " '' AS xx_lead, '' AS xx_lead1, '' AS xx_listino, '' AS xx_codoppo, '' AS xx_porto, '' AS xx_organig, '' AS xx_contfatt," &
    " '' AS xx_codese, '' AS xx_codcamp, '' AS xx_codpaga, '' AS xx_codcrac, '' AS xx_codchia, '' AS xx_codcfam," &
    " '' AS xx_codtes, '' AS xx_codtes2, '' AS xx_codtes3, '' AS xx_codtes4, '' AS xx_codtes5, '' AS xx_codtes6" &
    " FROM testoff" &
    " LEFT JOIN tabcage age1 ON testoff.codditt = age1.codditt AND testoff.td_codagen = age1.tb_codcage" &
    " LEFT JOIN tabcage age2 ON testoff.codditt = age2.codditt AND testoff.td_codagen2 = age2.tb_codcage" &
    " LEFT JOIN tabtpbf ON testoff.codditt = tabtpbf.codditt AND testoff.td_tipobf = tabtpbf.tb_codtpbf" &
    " LEFT JOIN tabvalu ON testoff.td_valuta = tabvalu.tb_codvalu"

  ''' <summary>The rows with the descriptions (xxo_) that the entity fills as codes change; the article's phases flag from its master.</summary>
  Protected Const SelectMovoff As String = "SELECT movoff.*, artico.ar_gesfasi AS xxo_gesfasi, '' AS xxo_codcfam, '' AS xxo_codforn, '' AS xxo_codiva," &
    " '' AS xxo_codmsos, '' AS xxo_codtpro, '' AS xxo_fase FROM movoff LEFT JOIN artico ON movoff.codditt = artico.codditt AND movoff.mo_codart = artico.ar_codart"

  Protected Const WhereTestoff As String = " WHERE testoff.codditt = @p0 AND testoff.td_tipork = @p1 AND testoff.td_anno = @p2" &
    " AND testoff.td_serie = @p3 AND testoff.td_numord = @p4 AND testoff.td_vers = @p5"

  Protected Const WhereMovoff As String = " WHERE movoff.codditt = @p0 AND movoff.mo_tipork = @p1 AND movoff.mo_anno = @p2" &
    " AND movoff.mo_serie = @p3 AND movoff.mo_numord = @p4 AND movoff.mo_vers = @p5"

#Region " Apertura e salvataggio "
  ''' <summary>
  ''' Loads the quotation into ds as TESTOFF (with the xx_ descriptions) and MOVOFF (in row
  ''' order; nOrdrig 1 orders by article); with bNew both are empty, shaped as the tables.
  ''' </summary>
  Public Overridable Function ApriOfferta(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer,
                                          ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRevisione As Integer,
                                          ByRef ds As DataSet, ByVal nOrdrig As Integer) As Boolean
    Dim strSQL As String = ""
    Try
      If ds Is Nothing Then ds = New DataSet
      For Each strTab As String In New String() {"TESTOFF", "MOVOFF"}
        If ds.Tables.Contains(strTab) Then ds.Tables.Remove(strTab)
      Next
      Dim strNessuna As String = If(bNew, " AND 1 = 0", "")

      strSQL = SelectTestoff & WhereTestoff & strNessuna
      Dim dttT As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, lRevisione)
      dttT.TableName = "TESTOFF"
      ds.Tables.Add(dttT)

      strSQL = SelectMovoff & WhereMovoff & strNessuna &
               If(nOrdrig = 1, " ORDER BY movoff.mo_codart, movoff.mo_riga", " ORDER BY movoff.mo_riga")
      Dim dttC As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, lRevisione)
      dttC.TableName = "MOVOFF"
      ds.Tables.Add(dttC)

      ds.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Whether the quotation strTipoDoc/nAnno/strSerie/lNumdoc revision lRevisione is there.</summary>
  Public Overridable Function EsisteOfferta(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                            ByVal lNumdoc As Integer, ByVal lRevisione As Integer) As Boolean
    Dim strSQL As String = "SELECT td_numord FROM testoff" & WhereTestoff
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, lRevisione).Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>When the quotation was last saved (td_ultagg), 01/01/1900 when it is not there.</summary>
  Public Overridable Function GetTimeStampTestoff(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                  ByVal lNumdoc As Integer, ByVal lVers As Integer) As Date
    Dim strSQL As String = "SELECT td_ultagg FROM testoff" & WhereTestoff
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
      If dtt.Rows.Count > 0 Then Return NTSCDate(dtt.Rows(0)!td_ultagg)
      Return IntSetDate("01/01/1900")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The table column of a TESTA/CORPO column (et_datdoc is td_datord ...); Nothing for the entity's own columns.</summary>
  Protected Overridable Function ColonnaDb(ByVal strCol As String, ByVal strPrefEnt As String, ByVal strPrefDb As String) As String
    If strCol = "codditt" Then Return strCol
    If Not strCol.StartsWith(strPrefEnt) Then Return Nothing
    Dim strNome As String = strCol.Substring(strPrefEnt.Length)
    If strNome = "numdoc" Then strNome = "numord"
    If strNome = "datdoc" AndAlso strPrefDb = "td_" Then strNome = "datord"
    Return strPrefDb & strNome
  End Function

  ''' <summary>INSERT of the row dtr of dtt into strTabella (the columns that the table has), with its values.</summary>
  Protected Overridable Function InsertRiga(ByVal strTabella As String, ByVal dttDb As DataTable, ByVal dtr As DataRow, ByVal strPrefEnt As String,
                                            ByVal strPrefDb As String, ByVal lstVal As List(Of Object)) As String
    Dim lstCol As New List(Of String)
    Dim lstPar As New List(Of String)
    For Each dc As DataColumn In dtr.Table.Columns
      Dim strDb As String = ColonnaDb(dc.ColumnName, strPrefEnt, strPrefDb)
      If strDb Is Nothing OrElse Not dttDb.Columns.Contains(strDb) OrElse lstCol.Contains(strDb) Then Continue For
      lstCol.Add(strDb)
      lstPar.Add("@p" & lstVal.Count)
      lstVal.Add(dtr(dc))
    Next
    Return "INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")"
  End Function

  ''' <summary>
  ''' Writes the quotation of ds (TESTA, CORPO with the entity's names) in one transaction, or
  ''' deletes it (strState "D": its rows, its header, its attachments). A new one (bNew) whose key
  ''' is already taken gets the next number of its counter ("!"), and strMsg says so ("*N*..."),
  ''' and its counter is brought up to it. The rows are written anew each time. A new revision
  ''' (nAggTipoAggiornamento 2) cancels the revision it comes from (nAggAnno, strAggSerie,
  ''' lAggNumord, lAggVers: td_annull "S"), and bAggAnnullaOk says it did. bOrdineChiuso: the
  ''' quotation is marked closed (td_chiuso "S").
  ''' </summary>
  Public Overridable Function SalvaOfferta(ByRef ds As DataSet, ByVal strState As String, ByRef bOrdineChiuso As Boolean, ByRef strMsg As String,
                                           ByVal bNuovaOfferta As Boolean, ByVal bNuovaRevisione As Boolean, ByRef bAggAnnullaOk As Boolean,
                                           ByVal bNew As Boolean, ByVal bProgrCambiato As Boolean, ByVal nAggTipoAggiornamento As Integer,
                                           ByVal lAggVersione As Integer, ByVal nAggAnno As Integer, ByVal strAggSerie As String,
                                           ByVal lAggNumord As Integer, ByVal lAggVers As Integer) As Boolean
    Dim strSQL As String = ""
    Dim dbConn As DbConnection = Nothing
    Try
      Dim dtrT As DataRow = ds.Tables("TESTA").Rows(0)
      Dim strDitta As String = NTSCStr(dtrT!codditt)
      Dim strTipork As String = NTSCStr(dtrT!et_tipork)
      Dim nAnno As Integer = NTSCInt(dtrT!et_anno)
      Dim strSerie As String = NTSCStr(dtrT!et_serie)
      Dim lNumdoc As Integer = NTSCInt(dtrT!et_numdoc)
      Dim lVers As Integer = NTSCInt(dtrT!et_vers)
      strMsg = ""

      If strState <> "D" Then
        ' The database keeps what a later check reads back: whole seconds.
        Dim dtUlt As Date = NTSCDate(dtrT!et_ultagg)
        dtrT!et_ultagg = New Date(dtUlt.Year, dtUlt.Month, dtUlt.Day, dtUlt.Hour, dtUlt.Minute, dtUlt.Second)
        If bNew AndAlso EsisteOfferta(strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers) Then
          lNumdoc = LegNuma(strDitta, strTipork, strSerie, nAnno, True)
          Do While EsisteOfferta(strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
            lNumdoc += 1
          Loop
          dtrT!et_numdoc = lNumdoc
          For Each dtr As DataRow In ds.Tables("CORPO").Rows
            If dtr.RowState <> DataRowState.Deleted Then dtr!ec_numdoc = lNumdoc
          Next
          strMsg = "*N*" & oApp.Tr(Me, 0, "Il numero dell'offerta è già in uso: l'offerta è stata salvata con il numero |" & lNumdoc & "|")
        End If
      End If

      Dim dttTestoff As DataTable = Nothing, dttMovoff As DataTable = Nothing
      GetTableStructure("testoff", False, dttTestoff)
      GetTableStructure("movoff", False, dttMovoff)

      dbConn = ApriDB(DBTIPO.DBAZI)
      ApriTrans(dbConn)

      strSQL = "DELETE FROM movoff" & WhereMovoff
      ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)

      If strState = "D" Then
        strSQL = "DELETE FROM testoff" & WhereTestoff
        ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
        DeleteDocAllole(strDitta, strTipork, nAnno, strSerie, lNumdoc, True, dbConn, lVers)
      Else
        Dim lstVal As New List(Of Object)
        If Not bNew Then
          strSQL = "DELETE FROM testoff" & WhereTestoff
          ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
        End If
        If bOrdineChiuso AndAlso ds.Tables("TESTA").Columns.Contains("et_chiuso") Then dtrT!et_chiuso = "S"
        strSQL = InsertRiga("testoff", dttTestoff, dtrT, "et_", "td_", lstVal)
        ExecuteParConn(strSQL, dbConn, lstVal.ToArray)

        For Each dtr As DataRow In ds.Tables("CORPO").Rows
          If dtr.RowState = DataRowState.Deleted Then Continue For
          lstVal.Clear()
          strSQL = InsertRiga("movoff", dttMovoff, dtr, "ec_", "mo_", lstVal)
          ExecuteParConn(strSQL, dbConn, lstVal.ToArray)
        Next

        If bNew Then AggNuma(strDitta, strTipork, strSerie, nAnno, lNumdoc, True, True, "", dbConn)

        If bNew AndAlso nAggTipoAggiornamento = 2 AndAlso Not (nAggAnno = nAnno AndAlso strAggSerie = strSerie AndAlso lAggNumord = lNumdoc AndAlso lAggVers = lVers) Then
          strSQL = "UPDATE testoff SET td_annull = 'S'" & WhereTestoff
          bAggAnnullaOk = ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAggAnno, strAggSerie, lAggNumord, lAggVers) > 0
        End If
      End If

      ChiudiTrans()
      ChiudiDB(dbConn)
      dbConn = Nothing
      ds.AcceptChanges()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      If dbConn IsNot Nothing Then ChiudiDB(dbConn)
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Writes where the quotation's final document goes (td_pathfilefin: the offers folder of the settings, else the print folder) and returns it.</summary>
  Public Overridable Function UpdateTestoffPath(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                ByVal lNumdoc As Integer, ByVal lVers As Integer) As String
    Dim strSQL As String = ""
    Try
      Dim strDir As String = GetSettingBusDitt(strDitta, "BSCRGSOF", "OPZIONI", ".", "PathOfferte", oApp.RptDir, " ", oApp.RptDir)
      If strDir <> "" AndAlso Not strDir.EndsWith("\") AndAlso Not strDir.EndsWith("/") Then strDir &= "\"
      Dim strPath As String = strDir & "OFF_" & nAnno & "_" & strSerie.Trim & "_" & lNumdoc & "_" & lVers & ".pdf"
      strSQL = "UPDATE testoff SET td_pathfilefin = @p6" & WhereTestoff
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers, strPath)
      Return strPath
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Marks the quotation printed (td_flstam "S").</summary>
  Public Overridable Function AggiornaFlagStampato(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                   ByVal lNumdoc As Integer, ByVal lVers As Integer) As Boolean
    Dim strSQL As String = "UPDATE testoff SET td_flstam = 'S'" & WhereTestoff
    Try
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The revisions of quotation nAnno/strSerie/nNumord (newest first) into ds as TESTOFF.</summary>
  Public Overridable Function GetRevisioneDaDoc(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumord As Integer,
                                                ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM testoff WHERE codditt = @p0 AND td_tipork = '!' AND td_anno = @p1 AND td_serie = @p2 AND td_numord = @p3 ORDER BY td_vers DESC"
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, nAnno, strSerie, nNumord), "TESTOFF")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Revision nRev of quotation nAnno/strSerie/nOff into ds as TESTOFF (no row when it is not there).</summary>
  Public Overridable Function CheckOffertaRevisione(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nOff As Integer,
                                                    ByVal nRev As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM testoff" & WhereTestoff
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, "!", nAnno, strSerie, nOff, nRev), "TESTOFF")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The rows of instance lInstId of the work table ttmovoff into ds as TTMOVOFF.</summary>
  Public Overridable Function GetTTMovoff(ByVal strDitta As String, ByVal lInstId As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM ttmovoff WHERE codditt = @p0 AND instid = @p1 ORDER BY mo_riga"
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lInstId), "TTMOVOFF")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The quotation rows of the company (the demo version allows 500).</summary>
  Public Overridable Function GetNrecTot(ByVal strDitta As String) As Integer
    Dim strSQL As String = "SELECT COUNT(*) AS quanti FROM movoff WHERE codditt = @p0"
    Try
      Return NTSCInt(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta).Rows(0)!quanti)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  Protected Overridable Function DataSetDi(ByVal dtt As DataTable, ByVal strNome As String) As DataSet
    Dim ds As New DataSet
    dtt.TableName = strNome
    ds.Tables.Add(dtt)
    Return ds
  End Function
#End Region

#Region " Zoom e stampe "
  ''' <summary>
  ''' The quotations that fit the search (year and series, customer range, date ranges as
  ''' dd/mm/yyyy, subject; "" or 0 leaves a filter out), into a DataSet as TESTOFF. A CRM operator
  ''' (bModuloCRM and bIsCRMUser) with an agent (nSedoCodageAccdito) sees only that agent's ones.
  ''' The extended filters are pieces of WHERE on testoff and on movoff (any row of it fitting).
  ''' </summary>
  Public Overridable Function ZoomSeor(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer,
                                       ByVal strDataDa As String, ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String,
                                       ByVal strOggetto As String, ByVal strDitta As String, ByVal bModuloCRM As Boolean, ByVal bIsCRMUser As Boolean,
                                       ByVal nSedoCodageAccdito As Integer, ByVal strWhereFiltriEstesi As String, ByVal strWhereFiltriEstesiRighe As String) As DataSet
    Dim strSQL As String = ""
    Try
      Dim lstVal As New List(Of Object) From {strDitta}
      Dim sb As New System.Text.StringBuilder("SELECT testoff.*, anagra.an_descr1 AS xx_conto FROM testoff" &
        " LEFT JOIN anagra ON testoff.codditt = anagra.codditt AND testoff.td_conto = anagra.an_conto WHERE testoff.codditt = @p0")
      Dim fAdd = Sub(strCond As String, oVal As Object)
                   sb.Append(" AND " & strCond.Replace("@p", "@p" & lstVal.Count))
                   lstVal.Add(oVal)
                 End Sub
      If nAnno <> 0 Then fAdd("td_anno = @p", nAnno)
      If strSerie <> "" Then fAdd("td_serie = @p", strSerie)
      If lContoDa <> 0 Then fAdd("td_conto >= @p", lContoDa)
      If lContoA <> 0 Then fAdd("td_conto <= @p", lContoA)
      If strDataDa.Trim <> "" Then fAdd("td_datord >= @p", NTSCDate(strDataDa))
      If strDataA.Trim <> "" Then fAdd("td_datord <= @p", NTSCDate(strDataA))
      If strDatConsDa.Trim <> "" Then fAdd("td_datcons >= @p", NTSCDate(strDatConsDa))
      If strDatConsA.Trim <> "" Then fAdd("td_datcons <= @p", NTSCDate(strDatConsA))
      If strOggetto.Trim <> "" Then fAdd("UPPER(td_oggetto) LIKE @p", "%" & strOggetto.Trim.ToUpper & "%")
      If bModuloCRM AndAlso bIsCRMUser AndAlso nSedoCodageAccdito <> 0 Then fAdd("td_codagen = @p", nSedoCodageAccdito)
      If strWhereFiltriEstesi.Trim <> "" Then sb.Append(" AND (" & strWhereFiltriEstesi & ")")
      If strWhereFiltriEstesiRighe.Trim <> "" Then
        sb.Append(" AND EXISTS (SELECT 1 FROM movoff WHERE movoff.codditt = testoff.codditt AND movoff.mo_tipork = testoff.td_tipork" &
                  " AND movoff.mo_anno = testoff.td_anno AND movoff.mo_serie = testoff.td_serie AND movoff.mo_numord = testoff.td_numord" &
                  " AND movoff.mo_vers = testoff.td_vers AND (" & strWhereFiltriEstesiRighe & "))")
      End If
      sb.Append(" ORDER BY td_anno, td_serie, td_numord, td_vers")
      strSQL = sb.ToString
      Return DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, lstVal.ToArray), "TESTOFF")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The WHERE that picks the quotation out of the Word print's SELECT (CLDORCONF): a query handed on as text, so its values are literals.</summary>
  Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                 ByVal lNumdoc As Integer, ByVal lVers As Integer) As String
    Return " WHERE testoff.codditt = " & CStrSQL(strDitta) & " AND testoff.td_tipork = " & CStrSQL(strTipork) &
           " AND testoff.td_anno = " & nAnno & " AND testoff.td_serie = " & CStrSQL(strSerie) &
           " AND testoff.td_numord = " & lNumdoc & " AND testoff.td_vers = " & lVers
  End Function

  ''' <summary>The rows' order of the Word print: by row, or (nOrdrig 1) by article then row.</summary>
  Public Overridable Function getqueryorderstampaword(ByVal nOrdrig As Integer) As String
    Return If(nOrdrig = 1, " ORDER BY movoff.mo_codart, movoff.mo_riga", " ORDER BY movoff.mo_riga")
  End Function

  ''' <summary>The query of the PDF print: the quotation's header with its rows (a query handed on as text, so its values are literals).</summary>
  Public Overridable Function GetQueryStampaPdf(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                ByVal lNumdoc As Integer, ByVal lVers As Integer) As String
    Return "SELECT testoff.*, movoff.* FROM testoff INNER JOIN movoff ON testoff.codditt = movoff.codditt AND testoff.td_tipork = movoff.mo_tipork" &
           " AND testoff.td_anno = movoff.mo_anno AND testoff.td_serie = movoff.mo_serie AND testoff.td_numord = movoff.mo_numord" &
           " AND testoff.td_vers = movoff.mo_vers" & GetQueryStampaWord(strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers) &
           " ORDER BY movoff.mo_riga"
  End Function

  ''' <summary>Runs the queries the company configured for the print program strChild (the base data class's RunQueryBeforePrint, one copy for every print).</summary>
  Public Overridable Overloads Function RunQueryBeforePrint(ByVal strChild As String) As Boolean
    MyBase.RunQueryBeforePrint(oApp.Ditta, strChild)
    Return True
  End Function
#End Region

#Region " Controlli e ricerche "
  ''' <summary>
  ''' Splits the gross dTotale at the rate of VAT code nCodiva (tabciva.tb_aliq) into taxable
  ''' dImponibile (rounded to nDec) and VAT dIva, the rest: 122 at 22% gives 100 and 22.
  ''' </summary>
  Public Overridable Sub Scorporo(ByVal dTotale As Decimal, ByVal nCodiva As Integer, ByRef dImponibile As Decimal, ByRef dIva As Decimal, ByVal nDec As Integer)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0", DBTIPO.DBAZI, nCodiva)
    Dim dAliq As Decimal = If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!tb_aliq), 0D)
    dImponibile = Math.Round(dTotale * 100D / (100D + dAliq), nDec, MidpointRounding.AwayFromZero)
    dIva = dTotale - dImponibile
  End Sub

  ''' <summary>The lead strCodlead with the customer (anagra) and destination (destdiv) it points to, into ds as LEADS.</summary>
  Public Overridable Function GetLeads(ByVal strDitta As String, ByVal strCodlead As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT leads.*, anagra.an_descr1, anagra.an_note2, anagra.an_blocco, anagra.an_bolli, anagra.an_codese, anagra.an_codpag," &
      " anagra.an_codtpbf, anagra.an_contfatt, anagra.an_numdic, anagra.an_porto, anagra.an_scaddic, anagra.an_spinc, anagra.an_valuta, destdiv.dd_nomdest" &
      " FROM leads LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto" &
      " LEFT JOIN destdiv ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest" &
      " WHERE leads.codditt = @p0 AND leads.le_codlead = @p1"
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, NTSCInt(strCodlead)), "LEADS")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>How many destinations customer lConto has, into ds as DESTDIV (xx_count).</summary>
  Public Overridable Function IsCodleadWithDestdiv(ByVal strDitta As String, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT COUNT(*) AS xx_count FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1"
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lConto), "DESTDIV")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The planned activity strCodattp of the service call strCodchia, into ds as ATTPREVC.</summary>
  Public Overridable Function GetAttprevc(ByVal strDitta As String, ByVal strCodattp As String, ByVal strCodchia As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM attprevc WHERE codditt = @p0 AND ap_codattp = @p1 AND ap_codchia = @p2"
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, NTSCInt(strCodattp), NTSCInt(strCodchia)), "ATTPREVC")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The article attachments (allole, ao_tipo "A") of strCodart, into ds as ALLOLE.</summary>
  Public Overridable Function GetAllole(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM allole WHERE codditt = @p0 AND ao_tipo = 'A' AND ao_strcod = @p1 ORDER BY ao_progress"
    Try
      ds = DataSetDi(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart), "ALLOLE")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Deletes the attachments of the quotation (allole of type strTipork, revision lVers in
  ''' ao_rigadoc); bTutti False keeps those that stand for a file of their own (ao_nomedoc set).
  ''' </summary>
  Public Overridable Function DeleteDocAllole(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                              ByVal lNumdoc As Integer, ByVal bTutti As Boolean, ByVal dbConn As DbConnection,
                                              Optional ByVal lVers As Integer = 0) As Boolean
    Dim strSQL As String = "DELETE FROM allole WHERE codditt = @p0 AND ao_tipo = @p1 AND ao_annodoc = @p2 AND ao_seriedoc = @p3" &
      " AND ao_numdoc = @p4 AND COALESCE(ao_rigadoc, 0) = @p5" & If(bTutti, "", " AND COALESCE(ao_nomedoc, '') = ''")
    Try
      If dbConn Is Nothing Then
        ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
      Else
        ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The components of kit article strCodart (artkit, in row order).</summary>
  Public Overridable Function GetArticoFigliKit(ByVal strDitta As String, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = "SELECT * FROM artkit WHERE codditt = @p0 AND ak_codart = @p1 ORDER BY ak_riga"
    Try
      dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' The supplier articles (artest) that strCodArtf names by any of their three codes and that
  ''' are not coded yet (no ae_codart).
  ''' </summary>
  Public Overridable Function GetArticoFromArttest(ByVal strDitta As String, ByVal strCodArtf As String, ByRef dtOut As DataTable) As Boolean
    Dim strSQL As String = "SELECT * FROM artest WHERE codditt = @p0 AND @p1 IN (ae_codartf, ae_codeump, ae_codeconf) AND ae_codart IS NULL" &
      " ORDER BY codditt, ae_codartf, ae_forn, ae_codmarc"
    Try
      dtOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodArtf)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Whether document type nTipobf posts with a split-payment causal (tabcauc.tb_tipmov "P").</summary>
  Public Overridable Function CheckCausaleSplitPaymentFromTpbf(ByVal strDitta As String, ByVal nTipobf As Integer) As Boolean
    Dim strSQL As String = "SELECT tabtpbf.tb_codtpbf FROM tabtpbf INNER JOIN tabcauc ON tabtpbf.tb_codcauc = tabcauc.tb_codcauc" &
      " WHERE tabtpbf.codditt = @p0 AND tabtpbf.tb_codtpbf = @p1 AND tabcauc.tb_tipmov = 'P'"
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, nTipobf).Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The operator in charge of agent nCodagen (tabcage.tb_opnomeinc), "" when none.</summary>
  Public Overridable Function TrovaOperatoreAgente(ByVal strDitta As String, ByVal nCodagen As Integer) As String
    Dim strSQL As String = "SELECT tb_opnomeinc FROM tabcage WHERE codditt = @p0 AND tb_codcage = @p1"
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, nCodagen)
      Return If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!tb_opnomeinc), "")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Whether article strCodart has a promotion (a price-list row of a promotion type, lc_codtpro) in force on strData.</summary>
  Public Overridable Function VerificaPresenzaPromozioni(ByVal strDitta As String, ByVal strCodart As String, ByVal strData As String) As Boolean
    Dim strSQL As String = "SELECT lc_codart FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND COALESCE(lc_codtpro, 0) <> 0" &
      " AND @p2 BETWEEN lc_datagg AND lc_datscad"
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart, NTSCDate(strData)).Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' The reference price of the markup and margin: from price list nListino (the newest row in
  ''' force on strDatagg for the quantity), or with nListino 0 the last cost, -1 the weighted
  ''' cost, below that the value of the last loads per unit; 0 when there is none.
  ''' </summary>
  Public Overridable Function RitornaPrezzoPerCalcoloRic_Marg(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer,
                                                              ByVal lConto As Integer, ByVal nListino As Integer, ByVal nCodvalu As Integer,
                                                              ByVal nCodtpro As Integer, ByVal strDatagg As String, ByVal dDaquant As Decimal,
                                                              ByVal nFase As Integer, ByVal strUnmis As String) As Decimal
    Dim strSQL As String = ""
    Dim dtt As DataTable
    Try
      If nListino > 0 Then
        strSQL = "SELECT lc_prezzo AS prezzo FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_codlavo = @p2 AND lc_conto = @p3" &
                 " AND lc_listino = @p4 AND lc_codvalu = @p5 AND lc_codtpro = @p6 AND @p7 BETWEEN lc_datagg AND lc_datscad" &
                 " AND @p8 BETWEEN lc_daquant AND lc_aquant AND lc_fase = @p9 AND lc_unmis = @p10 ORDER BY lc_datagg DESC, lc_daquant"
        dtt = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart, nCodlavo, lConto, nListino, nCodvalu, nCodtpro, NTSCDate(strDatagg),
                               dDaquant, nFase, strUnmis)
      ElseIf nListino >= -1 Then
        strSQL = "SELECT " & If(nListino = 0, "apx_ultcos", "apx_peucos") & " AS prezzo FROM artprox WHERE codditt = @p0 AND apx_codart = @p1 AND apx_fase = @p2"
        dtt = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart, nFase)
      Else
        strSQL = "SELECT CASE WHEN apx_qtalif <> 0 THEN apx_vqtalif / apx_qtalif ELSE CASE WHEN apx_giaini <> 0 THEN apx_vgiaini / apx_giaini ELSE 0 END END" &
                 " * ar_perqta AS prezzo FROM artprox INNER JOIN artico ON artico.codditt = artprox.codditt AND apx_codart = ar_codart" &
                 " WHERE artprox.codditt = @p0 AND apx_codart = @p1 AND apx_fase = @p2"
        dtt = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart, nFase)
      End If
      If dtt.Rows.Count > 0 AndAlso Not IsDBNull(dtt.Rows(0)!prezzo) Then Return NTSCDec(dtt.Rows(0)!prezzo)
      Return 0D
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Blocco documenti "
  ''' <summary>Takes the lock dtDataLock of the current operator on the quotation (doclock).</summary>
  Public Overridable Function DocumentLockAdd(ByVal strDitta As String, ByVal dtDataLock As Date, ByVal strTipork As String, ByVal nAnno As Integer,
                                              ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lVers As Integer) As Boolean
    Dim strSQL As String = "INSERT INTO doclock (codditt, dl_datalock, dl_opnome, dl_tipork, dl_anno, dl_serie, dl_numdoc, dl_vers)" &
      " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)"
    Try
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, dtDataLock, oApp.User.Nome, strTipork, nAnno, strSerie, lNumdoc, lVers)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Gives back the lock dtDataLock of the current operator.</summary>
  Public Overridable Function DocumentLockRemove(ByVal strDitta As String, ByVal dtDataLock As Date) As Boolean
    Dim strSQL As String = "DELETE FROM doclock WHERE codditt = @p0 AND dl_datalock = @p1 AND dl_opnome = @p2"
    Try
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, dtDataLock, oApp.User.Nome)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Whether others hold the quotation: strMsgOut names the first other lock (operator and
  ''' since when), "" when there is none. Locks other than dtDataLock of this operator count.
  ''' </summary>
  Public Overridable Function DocumentLockCheck(ByVal strDitta As String, ByVal dtDataLock As Date, ByVal strTipork As String, ByVal nAnno As Integer,
                                                ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lVers As Integer, ByRef strMsgOut As String) As Boolean
    Dim strSQL As String = "SELECT dl_opnome, dl_datalock FROM doclock WHERE codditt = @p0 AND dl_tipork = @p1 AND dl_anno = @p2 AND dl_serie = @p3" &
      " AND dl_numdoc = @p4 AND dl_vers = @p5 AND NOT (dl_datalock = @p6 AND dl_opnome = @p7) ORDER BY dl_datalock"
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers, dtDataLock, oApp.User.Nome)
      strMsgOut = ""
      If dtt.Rows.Count > 0 Then
        strMsgOut = oApp.Tr(Me, 0, "Il documento è già aperto dall'operatore '|" & NTSCStr(dtt.Rows(0)!dl_opnome) & "|' dal |" &
                                   NTSCDate(dtt.Rows(0)!dl_datalock).ToString & "|.")
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
#End Region
End Class
