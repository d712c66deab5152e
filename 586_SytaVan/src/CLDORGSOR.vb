Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' The data class of the orders (CLEORGSOR): an order's head (testord, td_) and rows (movord, mo_)
''' loaded as the document tables TESTA (et_) and CORPO (ec_) of CLEMGDOCU, the number and date of
''' the order as et_numdoc/et_datdoc (ec_numdoc on the rows), and saved back in one transaction.
''' </summary>
Public Class CLDORGSOR
  Inherits CLDMGDOCU

  ''' <summary>The rows of orders of the company (movord; the demo version allows 500).</summary>
  Public Overrides Function GetNrecTot(ByVal strDitta As String) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS quanti FROM movord WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)!quanti)
  End Function

  ''' <summary>The document names of the order's key columns (td_numord, td_datord, mo_numord).</summary>
  Private Shared ReadOnly dicAliasTesta As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"et_numord", "et_numdoc"}, {"et_datord", "et_datdoc"}}
  Private Shared ReadOnly dicAliasCorpo As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"ec_numord", "ec_numdoc"}}

  ' The head comes with the descriptions the screen shows beside its customer, kind of note, warehouse and payment (xx_, as the
  ' documents' head gives them; the head's hooks fill them when a code is typed).
  Private Const strSelTesta As String = "SELECT testord.*, LTRIM(RTRIM(ISNULL(anagra.an_descr1, '') + ' ' + ISNULL(anagra.an_descr2, ''))) AS xx_conto," &
    " tabtpbf.tb_destpbf AS xx_tipobf, tabmaga.tb_desmaga AS xx_magaz, tabpaga.tb_despaga AS xx_codpaga FROM testord" &
    " LEFT JOIN anagra ON anagra.codditt = testord.codditt AND anagra.an_conto = testord.td_conto" &
    " LEFT JOIN tabtpbf ON tabtpbf.codditt = testord.codditt AND tabtpbf.tb_codtpbf = testord.td_tipobf" &
    " LEFT JOIN tabmaga ON tabmaga.codditt = testord.codditt AND tabmaga.tb_codmaga = testord.td_magaz" &
    " LEFT JOIN tabpaga ON tabpaga.tb_codpaga = testord.td_codpaga" &
    " WHERE testord.codditt = @p0 AND testord.td_tipork = @p1 AND testord.td_anno = @p2 AND testord.td_serie = @p3 AND testord.td_numord = @p4"
  ' The rows come with the article's job and size-table flags (xxo_gescomm, xxo_codtagl) that the callers read,
  ' and the quantity to assign with its settle flag (xxo_qtadaass, xxo_flevasass: none, on account) the screen fills, and the
  ' description of the VAT code (xxo_codiva).
  Private Const strSelCorpo As String = "SELECT movord.*, artico.ar_gescomm AS xxo_gescomm, artico.ar_codtagl AS xxo_codtagl, CAST(0 AS decimal(18,6)) AS xxo_qtadaass, 'C' AS xxo_flevasass," &
    " tabciva.tb_desciva AS xxo_codiva FROM movord LEFT JOIN tabciva ON tabciva.tb_codciva = movord.mo_codiva" &
    " LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart" &
    " WHERE movord.codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2 AND mo_serie = @p3 AND mo_numord = @p4 ORDER BY mo_riga"

  ''' <summary>
  ''' Loads order strTipork/nAnno/strSerie/lNumord of strDitta into ds: TESTA, TESTAC (none for
  ''' orders: empty), CORPO, CORPOIMP (empty, shaped as CORPO), CORPOTC and CORPOIMPTC (movordtc),
  ''' ATTIVIT and ASSRIS. The tables are empty when no such order exists (bNew or not): the
  ''' caller tells a free number so.
  ''' </summary>
  Public Overridable Function ApriOrdine(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                         ByVal lNumord As Integer, ByRef ds As DataSet) As Boolean
    Try
      ds = New DataSet
      Dim oPar() As Object = {strDitta, strTipork, nAnno, strSerie, lNumord}
      Dim dttT As DataTable = OpenRecordsetPar(strSelTesta, CLE__APP.DBTIPO.DBAZI, oPar)
      dttT.TableName = "TESTORD"
      CLN__STD.CambiaPrefissoCampiDatatable(dttT, "TESTORD", "TESTA", "td_", "et_")
      Rinomina(dttT, dicAliasTesta)
      ' The names of its destinations beside their codes, as the documents' head gives them (141 CLDVEBOLL).
      dttT.Columns.Add("xx_coddest", GetType(String))
      dttT.Columns.Add("xx_coddest2", GetType(String))
      For Each dtr As DataRow In dttT.Rows
        dtr!xx_coddest = DescrDestinazione(strDitta, NTSCInt(dtr!et_conto), NTSCInt(dtr!et_coddest), True)
        dtr!xx_coddest2 = DescrDestinazione(strDitta, NTSCInt(dtr!et_conto), NTSCInt(dtr!et_coddest2), False)
      Next
      ' ... and those of its other codes that the screen shows (the head's hooks fill them when a code is typed).
      Dim strDes As String = ""
      For Each a As String() In New String()() {New String() {"xx_codagen", "et_codagen", "TABCAGE"}, New String() {"xx_codagen2", "et_codagen2", "TABCAGE"},
                                                New String() {"xx_magaz2", "et_magaz2", "TABMAGA"}, New String() {"xx_magimp", "et_magimp", "TABMAGA"},
                                                New String() {"xx_vettor", "et_vettor", "TABVETT"}, New String() {"xx_vettor2", "et_vettor2", "TABVETT"},
                                                New String() {"xx_porto", "et_porto", "TABPORT"}, New String() {"xx_codbanc", "et_codbanc", "TABBANC"},
                                                New String() {"xx_valuta", "et_valuta", "TABVALU"}, New String() {"xx_codese", "et_codese", "TABCIVA"},
                                                New String() {"xx_codcena", "et_codcena", "TABCENA"}, New String() {"xx_codcfam", "et_codcfam", "TABCFAM"},
                                                New String() {"xx_codstag", "et_codstag", "TABSTAG"}, New String() {"xx_controp", "et_controp", "TABCOVE"}}
        dttT.Columns.Add(a(0), GetType(String))
        For Each dtr As DataRow In dttT.Rows
          strDes = ""
          ValCodiceDb(NTSCStr(dtr(a(1))), strDitta, a(2), If(a(1) = "et_codcfam", "S", "N"), strDes)
          dtr(a(0)) = strDes
        Next
      Next
      ds.Tables.Add(dttT)
      ds.Tables.Add(New DataTable("TESTAC"))

      Dim dttC As DataTable = OpenRecordsetPar(strSelCorpo, CLE__APP.DBTIPO.DBAZI, oPar)
      dttC.TableName = "MOVORD"
      CLN__STD.CambiaPrefissoCampiDatatable(dttC, "MOVORD", "CORPO", "mo_", "ec_")
      Rinomina(dttC, dicAliasCorpo)
      ds.Tables.Add(dttC)
      Dim dttCI As DataTable = dttC.Clone
      dttCI.TableName = "CORPOIMP"
      ds.Tables.Add(dttCI)

      Dim dttTC As DataTable = OpenRecordsetPar("SELECT * FROM movordtc WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2 AND mo_serie = @p3 AND mo_numord = @p4",
                                                CLE__APP.DBTIPO.DBAZI, oPar)
      dttTC.TableName = "MOVORDTC"
      CLN__STD.CambiaPrefissoCampiDatatable(dttTC, "MOVORDTC", "CORPOTC", "mo_", "ec_")
      Rinomina(dttTC, dicAliasCorpo)
      ds.Tables.Add(dttTC)
      Dim dttTCI As DataTable = dttTC.Clone
      dttTCI.TableName = "CORPOIMPTC"
      ds.Tables.Add(dttTCI)

      Dim dttA As DataTable = OpenRecordsetPar("SELECT * FROM attivit WHERE codditt = @p0 AND at_tipork = @p1 AND at_anno = @p2 AND at_serie = @p3 AND at_numord = @p4",
                                               CLE__APP.DBTIPO.DBAZI, oPar)
      dttA.TableName = "ATTIVIT"
      ds.Tables.Add(dttA)
      Dim dttR As DataTable = OpenRecordsetPar("SELECT * FROM assris WHERE codditt = @p0 AND as_tipork = @p1 AND as_anno = @p2 AND as_serie = @p3 AND as_numord = @p4",
                                               CLE__APP.DBTIPO.DBAZI, oPar)
      dttR.TableName = "ASSRIS"
      ds.Tables.Add(dttR)

      ' New rows start from blanks and zeros as the database's columns would give them.
      For Each strTab As String In New String() {"TESTA", "CORPO", "CORPOIMP", "CORPOTC", "CORPOIMPTC"}
        SetTableDefaultValueFromDB(strTab, ds)
      Next
      ds.AcceptChanges()
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function

  Private Shared Sub Rinomina(ByVal dtt As DataTable, ByVal dicAlias As Dictionary(Of String, String))
    For Each kv As KeyValuePair(Of String, String) In dicAlias
      If dtt.Columns.Contains(kv.Key) AndAlso Not dtt.Columns.Contains(kv.Value) Then dtt.Columns(kv.Key).ColumnName = kv.Value
    Next
  End Sub

  ''' <summary>True when order strTipork/nAnno/strSerie/lNumord of strDitta is in testord.</summary>
  Public Overridable Function EsisteOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Boolean
    Return OpenRecordsetPar("SELECT td_numord FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumord).Rows.Count > 0
  End Function

  ''' <summary>
  ''' Saves the order of ds in one transaction: its rows in testord/movord (and movordtc, keyord) are
  ''' replaced by the head and the rows of ds; strState "D" deletes the order. The columns of ds
  ''' that the tables lack (decodes, xx_/xxo_) are not written. strErr gets the error.
  ''' </summary>
  Public Overridable Function SalvaOrdine(ByRef ds As DataSet, ByVal strState As String, ByRef strErr As String) As Boolean
    Dim dbConn As DbConnection = Nothing
    Dim bTrans As Boolean = False
    Try
      Dim dtrT As DataRow = Nothing
      For Each dtr As DataRow In ds.Tables("TESTA").Rows
        If dtr.RowState <> DataRowState.Deleted Then dtrT = dtr : Exit For
      Next
      If dtrT Is Nothing Then
        strErr = "Testata dell'ordine mancante."
        Return False
      End If
      Dim oKey() As Object = {NTSCStr(dtrT!codditt), NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc)}

      dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
      ApriTrans(dbConn)
      bTrans = True
      Const strWhereMo As String = " WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2 AND mo_serie = @p3 AND mo_numord = @p4"
      ExecuteParConn("DELETE FROM movordtc" & strWhereMo, dbConn, oKey)
      ExecuteParConn("DELETE FROM movord" & strWhereMo, dbConn, oKey)
      ExecuteParConn("DELETE FROM keyord WHERE codditt = @p0 AND ko_tipork = @p1 AND ko_anno = @p2 AND ko_serie = @p3 AND ko_numord = @p4", dbConn, oKey)
      ExecuteParConn("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4", dbConn, oKey)

      If strState <> "D" Then
        Inserisci("testord", "td_", dtrT, "et_", dicAliasTesta, dbConn)
        For Each dtr As DataRow In ds.Tables("CORPO").Rows
          If dtr.RowState = DataRowState.Deleted Then Continue For
          Inserisci("movord", "mo_", dtr, "ec_", dicAliasCorpo, dbConn)
        Next
        If ds.Tables.Contains("CORPOTC") Then
          For Each dtr As DataRow In ds.Tables("CORPOTC").Rows
            If dtr.RowState = DataRowState.Deleted Then Continue For
            Inserisci("movordtc", "mo_", dtr, "ec_", dicAliasCorpo, dbConn)
          Next
        End If
        ' The rows' keys (keyord, as the stock and the print read them): the row's article, warehouse, phase, job and lot of
        ' its progressives, account, delivery date, and the factor that makes it ordered (O, H) or committed (R, Y) while open.
        ExecuteParConn("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga, ko_codart, ko_magaz, ko_fase, ko_conto, ko_datcons," &
                       " ko_ordin, ko_impeg, ko_commecap, ko_lottop, ko_ubicaz) SELECT movord.codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga," &
                       " mo_codart, mo_magaz, COALESCE(mo_fase, 0), td_conto, mo_datcons, CASE WHEN mo_tipork IN ('O', 'H') AND COALESCE(mo_flevas, ' ') <> 'S' THEN 1 ELSE 0 END," &
                       " CASE WHEN mo_tipork IN ('R', 'Y') AND COALESCE(mo_flevas, ' ') <> 'S' THEN 1 ELSE 0 END, CASE WHEN ar_gescomm = 'S' THEN COALESCE(mo_commeca, 0) ELSE 0 END," &
                       " CASE WHEN ar_geslotti = 'S' THEN COALESCE(mo_lotto, 0) ELSE 0 END, mo_ubicaz FROM movord INNER JOIN testord ON testord.codditt = movord.codditt" &
                       " AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                       " LEFT JOIN artico ON artico.codditt = movord.codditt AND ar_codart = mo_codart" & strWhereMo.Replace(" codditt", " movord.codditt"), dbConn, oKey)
      End If
      ChiudiTrans()
      bTrans = False
      Return True
    Catch ex As Exception
      If bTrans Then AnnullaTrans()
      strErr = ex.Message
      Return False
    Finally
      ChiudiDB(dbConn)
    End Try
  End Function

  Private ReadOnly dicColonne As New Dictionary(Of String, HashSet(Of String))

  ''' <summary>The columns of database table strTabella.</summary>
  Private Function ColonneTabella(ByVal strTabella As String, ByVal dbConn As DbConnection) As HashSet(Of String)
    Dim hs As HashSet(Of String) = Nothing
    If dicColonne.TryGetValue(strTabella, hs) Then Return hs
    hs = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    For Each dc As DataColumn In OpenRecordsetParConn("SELECT * FROM " & strTabella & " WHERE 1 = 0", dbConn).Columns
      hs.Add(dc.ColumnName)
    Next
    dicColonne(strTabella) = hs
    Return hs
  End Function

  ''' <summary>Inserts row dtr (columns strPrefDs..., named back to strPrefDb... and through dicAlias) into strTabella.</summary>
  Private Sub Inserisci(ByVal strTabella As String, ByVal strPrefDb As String, ByVal dtr As DataRow, ByVal strPrefDs As String,
                        ByVal dicAlias As Dictionary(Of String, String), ByVal dbConn As DbConnection)
    Dim hsDb As HashSet(Of String) = ColonneTabella(strTabella, dbConn)
    Dim lstCol As New List(Of String)
    Dim lstVal As New List(Of Object)
    For Each dc As DataColumn In dtr.Table.Columns
      Dim strNome As String = dc.ColumnName
      For Each kv As KeyValuePair(Of String, String) In dicAlias
        If String.Equals(kv.Value, strNome, StringComparison.OrdinalIgnoreCase) Then strNome = kv.Key
      Next
      If strNome.StartsWith(strPrefDs, StringComparison.OrdinalIgnoreCase) Then strNome = strPrefDb & strNome.Substring(strPrefDs.Length)
      If Not hsDb.Contains(strNome) Then Continue For
      lstCol.Add(strNome)
      lstVal.Add(dtr(dc))
    Next
    Dim arPar As New List(Of String)
    For i As Integer = 0 To lstCol.Count - 1
      arPar.Add("@p" & i)
    Next
    ExecuteParConn("INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", arPar) & ")", dbConn, lstVal.ToArray)
  End Sub

  ''' <summary>
  ''' bGestDateComp: the revenue account of counterpart nControp (or, with bCa, its analytic
  ''' account) wants accrual dates (an_accperi / ac_accperi 'S').
  ''' </summary>
  Public Overridable Function SalvaDocumentoTestDataComp(strDitta As String, nControp As Integer, bCa As Boolean, ByRef bGestDateComp As Boolean) As Boolean
    Try
      bGestDateComp = False
      Dim dtt As DataTable = OpenRecordsetPar("SELECT an_accperi, ac_accperi FROM (tabcove LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto)" &
                                              " LEFT JOIN anagca ON tabcove.codditt = anagca.codditt AND tabcove.tb_concova = anagca.ac_conto" &
                                              " WHERE tabcove.codditt = @p0 AND tb_codcove = @p1 AND (an_accperi = 'S' OR (@p2 = 1 AND ac_accperi = 'S'))",
                                              CLE__APP.DBTIPO.DBAZI, strDitta, nControp, If(bCa, 1, 0))
      If dtt.Rows.Count > 0 Then
        If NTSCStr(dtt.Rows(0)!an_accperi) = "S" OrElse NTSCStr(dtt.Rows(0)!ac_accperi) = "S" Then bGestDateComp = True
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function
End Class
