Option Strict Off
Imports System.Data.Common

''' <summary>
''' The data class of the due-dates program (162 CLECGSCAD, 192 FRMCGSCAD): reads the company's
''' due dates (scaden) with the descriptions of their codes, writes them back by their key
''' (codditt, account, year/series/number of the item, instalment, integrative flag), and posts
''' the registrations of the set-off of items (prinot).
''' </summary>
Public Class CLDCGSCAD
  Inherits CLD__BASE

  ''' <summary>The columns of scaden that identify a due date.</summary>
  Private ReadOnly strChiave() As String = {"codditt", "sc_conto", "sc_annpar", "sc_alfpar", "sc_numpar", "sc_numrata", "sc_integr"}

  ''' <summary>
  ''' The due dates of strDitta that strWhere selects (conditions joined by "§", as the selection
  ''' screen gives them) and of the integrative flag strPnint, into the table SCADEN of ds, with the
  ''' descriptions of their codes (xx_*) and the selection flag xx_selriga "N".
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal strPnint As String, ByVal strWhere As String, ByRef ds As DataSet) As Boolean
    ' Only the columns of the due date (codditt, sc_*): scaden may hold others of the same names as the joined ones.
    Dim strCol As String = ""
    For Each dc As DataColumn In OpenRecordset("SELECT * FROM scaden WHERE 1 = 0").Columns
      If dc.ColumnName.ToLower = "codditt" OrElse dc.ColumnName.ToLower.StartsWith("sc_") Then strCol &= "scaden." & dc.ColumnName & ", "
    Next
    Dim strSQL As String = "SELECT " & strCol & "'N' AS xx_selriga, an1.an_descr1 AS xx_conto, an1.an_tipo AS xx_tipoconto, an1.an_destpag AS xx_destpag," & _
      " c1.tb_descauc AS xx_causale, c1.tb_tipmov AS xx_tipmov, tabpaga.tb_despaga AS xx_codpaga, tabbanc.tb_desbanc AS xx_codbanc," & _
      " an2.an_descr1 AS xx_controp, tabvalu.tb_desvalu AS xx_codvalu, tabcage.tb_descage AS xx_codcage, destdiv.dd_nomdest AS xx_coddest," & _
      " commess.co_descr1 AS xx_commeca, c2.tb_descauc AS xx_caubloc, tabstpg.tb_desstpg AS xx_codstpg, tabnaut.tb_desnaut AS xx_codnaut" & _
      " FROM scaden" & _
      " LEFT JOIN anagra an1 ON an1.codditt = scaden.codditt AND an1.an_conto = scaden.sc_conto" & _
      " LEFT JOIN anagra an2 ON an2.codditt = scaden.codditt AND an2.an_conto = scaden.sc_controp" & _
      " LEFT JOIN tabcauc c1 ON c1.tb_codcauc = scaden.sc_causale" & _
      " LEFT JOIN tabcauc c2 ON c2.tb_codcauc = scaden.sc_caubloc" & _
      " LEFT JOIN tabpaga ON tabpaga.tb_codpaga = scaden.sc_codpaga" & _
      " LEFT JOIN tabbanc ON tabbanc.codditt = scaden.codditt AND tabbanc.tb_codbanc = scaden.sc_codbanc" & _
      " LEFT JOIN tabvalu ON tabvalu.codditt = scaden.codditt AND tabvalu.tb_codvalu = scaden.sc_codvalu" & _
      " LEFT JOIN tabcage ON tabcage.codditt = scaden.codditt AND tabcage.tb_codcage = scaden.sc_codcage" & _
      " LEFT JOIN destdiv ON destdiv.codditt = scaden.codditt AND destdiv.dd_conto = scaden.sc_conto AND destdiv.dd_coddest = scaden.sc_coddest" & _
      " LEFT JOIN commess ON commess.codditt = scaden.codditt AND commess.co_comme = scaden.sc_commeca" & _
      " LEFT JOIN tabstpg ON tabstpg.tb_codstpg = scaden.sc_codstpg" & _
      " LEFT JOIN tabnaut ON tabnaut.tb_codnaut = scaden.sc_codnaut" & _
      " WHERE scaden.codditt = @p0 AND scaden.sc_integr = @p1"
    For Each strCond As String In strWhere.Split("§"c)
      If strCond.Trim <> "" Then strSQL &= " AND scaden." & strCond.Trim
    Next
    strSQL &= " ORDER BY scaden.sc_conto, scaden.sc_annpar, scaden.sc_alfpar, scaden.sc_numpar, scaden.sc_numrata"
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("SCADEN") Then ds.Tables.Remove("SCADEN")
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPnint)
    dtt.TableName = "SCADEN"
    ds.Tables.Add(dtt)
    ' The descriptions are read only; the flag is the operator's selection.
    For Each dc As DataColumn In ds.Tables("SCADEN").Columns
      dc.ReadOnly = False
      If dc.ColumnName.StartsWith("xx_") Then dc.AllowDBNull = True
    Next
    ds.Tables("SCADEN").Columns("xx_selriga").DefaultValue = "N"
    Return True
  End Function

  ''' <summary>
  ''' Writes the added, changed and deleted rows of SCADEN (only the columns of scaden, codditt and
  ''' sc_*) by the key they had when read; other tables go the common way.
  ''' </summary>
  Public Overrides Function ScriviTabellaSemplice(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dttTable As DataTable, ByVal strActLogProg As String, ByVal strActLogNomOggLog As String, ByVal strActLogDesLog As String) As Boolean
    If strNomeTabella.ToUpper <> "SCADEN" Then Return MyBase.ScriviTabellaSemplice(strDitta, strNomeTabella, dttTable, strActLogProg, strActLogNomOggLog, strActLogDesLog)
    Dim dbConn As DbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)
    Try
      ApriTrans(dbConn)
      ScriviScaden(dttTable, dbConn)
      ChiudiTrans()
      dttTable.AcceptChanges()
      Return True
    Catch
      If IsInTrans Then AnnullaTrans()
      Throw
    Finally
      dbConn.Close()
    End Try
  End Function

  ''' <summary>The columns of dtt that scaden has.</summary>
  Private Function ColonneScaden(ByVal dtt As DataTable, ByVal dbConn As DbConnection) As List(Of String)
    Dim dttDb As DataTable = OpenRecordsetParConn("SELECT * FROM scaden WHERE 1 = 0", dbConn)
    Dim lst As New List(Of String)
    For Each dc As DataColumn In dtt.Columns
      Dim n As String = dc.ColumnName.ToLower
      If (n = "codditt" OrElse n.StartsWith("sc_")) AndAlso dttDb.Columns.Contains(n) AndAlso dc.Expression = "" Then lst.Add(dc.ColumnName)
    Next
    Return lst
  End Function

  Private Function WhereChiave(ByVal dtr As DataRow, ByVal ver As DataRowVersion, ByVal nPrimo As Integer, ByVal valori As List(Of Object)) As String
    Dim strW As String = ""
    For i As Integer = 0 To strChiave.Length - 1
      strW &= IIf(i = 0, "", " AND ").ToString & strChiave(i) & " = @p" & (nPrimo + i)
      valori.Add(dtr(strChiave(i), ver))
    Next
    Return strW
  End Function

  ''' <summary>Deletes, updates and inserts the rows of dtt in scaden, on dbConn.</summary>
  Public Overridable Sub ScriviScaden(ByVal dtt As DataTable, ByVal dbConn As DbConnection)
    Dim lstCol As List(Of String) = ColonneScaden(dtt, dbConn)
    For Each dtr As DataRow In dtt.Select("", "", DataViewRowState.Deleted)
      Dim valori As New List(Of Object)
      ExecuteParConn("DELETE FROM scaden WHERE " & WhereChiave(dtr, DataRowVersion.Original, 0, valori), dbConn, valori.ToArray)
    Next
    For Each dtr As DataRow In dtt.Select("", "", DataViewRowState.ModifiedCurrent)
      Dim valori As New List(Of Object)
      Dim strSet As String = ""
      For Each c As String In lstCol
        strSet &= IIf(strSet = "", "", ", ").ToString & c.ToLower & " = @p" & valori.Count
        valori.Add(dtr(c))
      Next
      ExecuteParConn("UPDATE scaden SET " & strSet & " WHERE " & WhereChiave(dtr, DataRowVersion.Original, valori.Count, valori), dbConn, valori.ToArray)
    Next
    For Each dtr As DataRow In dtt.Select("", "", DataViewRowState.Added)
      Dim valori As New List(Of Object)
      Dim strNomi As String = "", strVal As String = ""
      For Each c As String In lstCol
        strNomi &= IIf(strNomi = "", "", ", ").ToString & c.ToLower
        strVal &= IIf(strVal = "", "", ", ").ToString & "@p" & valori.Count
        valori.Add(dtr(c))
      Next
      ExecuteParConn("INSERT INTO scaden (" & strNomi & ") VALUES (" & strVal & ")", dbConn, valori.ToArray)
    Next
  End Sub

  ''' <summary>Whether scaden holds the due date of that key already.</summary>
  Public Overridable Function CheckScadenzaEsistente(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, _
                                                     ByVal lNumpar As Integer, ByVal nNumrata As Integer, ByVal strPnint As String) As Boolean
    Return OpenRecordsetPar("SELECT sc_numrata FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 AND sc_alfpar = @p3" & _
                            " AND sc_numpar = @p4 AND sc_numrata = @p5 AND sc_integr = @p6", CLE__APP.DBTIPO.DBAZI, _
                            strDitta, lConto, nAnnpar, strAlfpar, lNumpar, nNumrata, strPnint).Rows.Count > 0
  End Function

  ''' <summary>The highest instalment number of the item in scaden (0 when it has none).</summary>
  Public Overridable Function GetScadenNumMaxRata(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, _
                                                  ByVal lNumpar As Integer, ByVal strPnint As String) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT MAX(sc_numrata) FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 AND sc_alfpar = @p3" & _
                                    " AND sc_numpar = @p4 AND sc_integr = @p5", CLE__APP.DBTIPO.DBAZI, _
                                    strDitta, lConto, nAnnpar, strAlfpar, lNumpar, strPnint).Rows(0)(0))
  End Function

  ''' <summary>An amount in currency in the company's currency, at the rate given or of the date.</summary>
  Public Overridable Overloads Function ConvImpValuta(ByVal strDitta As String, ByVal bPrezzo As Boolean, ByVal dImpval As Decimal, ByVal nCodVal As Integer, _
                                                      ByVal dtData As DateTime, ByVal dCambio As Decimal) As Decimal
    Dim bCancel As Boolean = False
    Return ConvImpValuta(strDitta, bPrezzo, dImpval, nCodVal, dtData, dCambio, bCancel)
  End Function

  ''' <summary>
  ''' The delivery-address table by its key (the address within the account strPar1); the others
  ''' (ABI, CAB within the ABI strPar1 among them) go the common way.
  ''' </summary>
  Public Overrides Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, _
                                        Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing, Optional ByVal strPar1 As String = "", _
                                        Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "", Optional ByVal dbConn As DbConnection = Nothing) As Boolean
    Select Case strTabella.ToUpper
      Case "DESTDIV"
        dttOut = OpenRecordsetPar("SELECT * FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strPar1), NTSCInt(strCodice))
        strDescr = If(dttOut.Rows.Count > 0, NTSCStr(dttOut.Rows(0)("dd_nomdest")), "")
        Return dttOut.Rows.Count > 0
    End Select
    Return MyBase.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3, dbConn)
  End Function

  ''' <summary>
  ''' The rows of the registration strDatreg/lNumreg (of the integrative flag strPnint) in dttOut;
  ''' with bTestata only its first row.
  ''' </summary>
  Public Overridable Function GetRegPrinot(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strPnint As String, _
                                           ByVal bTestata As Boolean, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2 AND pn_integr = @p3 ORDER BY pn_riga", _
                              CLE__APP.DBTIPO.DBAZI, strDitta, NTSCDate(strDatreg), lNumreg, strPnint)
    If bTestata Then
      For i As Integer = dttOut.Rows.Count - 1 To 1 Step -1
        dttOut.Rows.RemoveAt(i)
      Next
      dttOut.AcceptChanges()
    End If
    Return True
  End Function

  ''' <summary>
  ''' Writes the set-off in one transaction: the rows of the registration dttPrinot (added,
  ''' changed, deleted, by codditt/pn_datreg/pn_numreg/pn_riga) and the due dates dttScaden.
  ''' </summary>
  Public Overridable Function CompensaScadenze_GeneraReg(ByVal strDitta As String, ByRef dttPrinot As DataTable, ByRef dttScaden As DataTable) As Boolean
    Dim dbConn As DbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)
    Try
      ApriTrans(dbConn)
      Dim dttDb As DataTable = OpenRecordsetParConn("SELECT * FROM prinot WHERE 1 = 0", dbConn)
      Dim lstCol As New List(Of String)
      For Each dc As DataColumn In dttPrinot.Columns
        If dttDb.Columns.Contains(dc.ColumnName) AndAlso (dc.ColumnName.ToLower = "codditt" OrElse dc.ColumnName.ToLower.StartsWith("pn_")) Then lstCol.Add(dc.ColumnName)
      Next
      For Each dtr As DataRow In dttPrinot.Select("", "", DataViewRowState.Deleted)
        ExecuteParConn("DELETE FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2 AND pn_riga = @p3", dbConn, _
                       dtr("codditt", DataRowVersion.Original), dtr("pn_datreg", DataRowVersion.Original), dtr("pn_numreg", DataRowVersion.Original), dtr("pn_riga", DataRowVersion.Original))
      Next
      For Each dtr As DataRow In dttPrinot.Select("", "", DataViewRowState.ModifiedCurrent)
        Dim valori As New List(Of Object)
        Dim strSet As String = ""
        For Each c As String In lstCol
          strSet &= IIf(strSet = "", "", ", ").ToString & c.ToLower & " = @p" & valori.Count
          valori.Add(dtr(c))
        Next
        Dim n As Integer = valori.Count
        valori.AddRange(New Object() {dtr("codditt", DataRowVersion.Original), dtr("pn_datreg", DataRowVersion.Original), dtr("pn_numreg", DataRowVersion.Original), dtr("pn_riga", DataRowVersion.Original)})
        ExecuteParConn("UPDATE prinot SET " & strSet & " WHERE codditt = @p" & n & " AND pn_datreg = @p" & (n + 1) & " AND pn_numreg = @p" & (n + 2) & " AND pn_riga = @p" & (n + 3), dbConn, valori.ToArray)
      Next
      For Each dtr As DataRow In dttPrinot.Select("", "", DataViewRowState.Added)
        Dim valori As New List(Of Object)
        Dim strNomi As String = "", strVal As String = ""
        For Each c As String In lstCol
          strNomi &= IIf(strNomi = "", "", ", ").ToString & c.ToLower
          strVal &= IIf(strVal = "", "", ", ").ToString & "@p" & valori.Count
          valori.Add(dtr(c))
        Next
        ExecuteParConn("INSERT INTO prinot (" & strNomi & ") VALUES (" & strVal & ")", dbConn, valori.ToArray)
      Next
      ScriviScaden(dttScaden, dbConn)
      ChiudiTrans()
      dttPrinot.AcceptChanges()
      dttScaden.AcceptChanges()
      Return True
    Catch
      If IsInTrans Then AnnullaTrans()
      Throw
    Finally
      dbConn.Close()
    End Try
  End Function

  ''' <summary>
  ''' Joins the two due dates dtrT: the first (its amounts already summed by the entity) is
  ''' written, the second deleted, in one transaction.
  ''' </summary>
  Public Overridable Function UnisciScadenze(ByVal strDitta As String, ByRef dtrT() As DataRow) As Boolean
    Dim dtt As DataTable = dtrT(0).Table.Clone
    dtt.ImportRow(dtrT(0))
    dtt.ImportRow(dtrT(1))
    dtt.Rows(1).AcceptChanges()
    dtt.Rows(1).Delete()
    Dim dbConn As DbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)
    Try
      ApriTrans(dbConn)
      ScriviScaden(dtt, dbConn)
      ChiudiTrans()
    Catch
      If IsInTrans Then AnnullaTrans()
      Throw
    Finally
      dbConn.Close()
    End Try
    dtrT(0).AcceptChanges()
    dtrT(1).Delete()
    dtrT(1).AcceptChanges()
    Return True
  End Function
End Class
