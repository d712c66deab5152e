Option Strict Off
Imports System.Data.Common

''' <summary>
''' The data class of the authorisation batches of due dates (097 FRMCGAUTO on 592 CLECGAUTO): on
''' the bank batches' data class (013 CLDCGDIST), the due dates a batch picks or holds (scaden with
''' the descriptions of their codes) and their writing back by key.
''' </summary>
Public Class CLDCGAUTO
  Inherits CLDCGDIST

  Private ReadOnly strChiave() As String = {"codditt", "sc_conto", "sc_annpar", "sc_alfpar", "sc_numpar", "sc_numrata", "sc_integr"}

  ''' <summary>
  ''' The due dates of strDitta (integrative flag strPnint) that strWhere picks (conditions joined
  ''' by "§"; @p2, @p3 ... in them take valori in order), into the table SCADEN of ds, with the descriptions of their codes (xx_*).
  ''' </summary>
  Public Overridable Function GetScadenAuto(ByVal strDitta As String, ByVal strPnint As String, ByVal strWhere As String, ByRef ds As DataSet, ByVal ParamArray valori() As Object) As Boolean
    Dim strCol As String = ""
    For Each dc As DataColumn In OpenRecordset("SELECT * FROM scaden WHERE 1 = 0").Columns
      If dc.ColumnName.ToLower = "codditt" OrElse dc.ColumnName.ToLower.StartsWith("sc_") Then strCol &= "scaden." & dc.ColumnName & ", "
    Next
    Dim strSQL As String = "SELECT " & strCol & "an1.an_descr1 AS xx_conto, an2.an_descr1 AS xx_controp, tabpaga.tb_despaga AS xx_codpaga," & _
      " tabvalu.tb_desvalu AS xx_codvalu, commess.co_descr1 AS xx_commeca" & _
      " FROM scaden" & _
      " LEFT JOIN anagra an1 ON an1.codditt = scaden.codditt AND an1.an_conto = scaden.sc_conto" & _
      " LEFT JOIN anagra an2 ON an2.codditt = scaden.codditt AND an2.an_conto = scaden.sc_controp" & _
      " LEFT JOIN tabpaga ON tabpaga.tb_codpaga = scaden.sc_codpaga" & _
      " LEFT JOIN tabvalu ON tabvalu.codditt = scaden.codditt AND tabvalu.tb_codvalu = scaden.sc_codvalu" & _
      " LEFT JOIN commess ON commess.codditt = scaden.codditt AND commess.co_comme = scaden.sc_commeca" & _
      " WHERE scaden.codditt = @p0 AND scaden.sc_integr = @p1"
    For Each strCond As String In strWhere.Split("§"c)
      If strCond.Trim <> "" Then strSQL &= " AND scaden." & strCond.Trim
    Next
    strSQL &= " ORDER BY scaden.sc_datsca, scaden.sc_conto, scaden.sc_annpar, scaden.sc_alfpar, scaden.sc_numpar, scaden.sc_numrata"
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("SCADEN") Then ds.Tables.Remove("SCADEN")
    Dim lstPar As New List(Of Object) From {strDitta, strPnint}
    lstPar.AddRange(valori)
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
    dtt.TableName = "SCADEN"
    ds.Tables.Add(dtt)
    For Each dc As DataColumn In ds.Tables("SCADEN").Columns
      dc.ReadOnly = False
      If dc.ColumnName.StartsWith("xx_") Then dc.AllowDBNull = True
    Next
    Return True
  End Function

  ''' <summary>Writes the changed rows of dtt (the columns of scaden) by the key they had when read, in one transaction.</summary>
  Public Overridable Function ScriviScadenAuto(ByVal dtt As DataTable) As Boolean
    Dim dbConn As DbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)
    Try
      ApriTrans(dbConn)
      Dim dttDb As DataTable = OpenRecordsetParConn("SELECT * FROM scaden WHERE 1 = 0", dbConn)
      Dim lstCol As New List(Of String)
      For Each dc As DataColumn In dtt.Columns
        Dim n As String = dc.ColumnName.ToLower
        If (n = "codditt" OrElse n.StartsWith("sc_")) AndAlso dttDb.Columns.Contains(n) AndAlso dc.Expression = "" Then lstCol.Add(dc.ColumnName)
      Next
      For Each dtr As DataRow In dtt.Select("", "", DataViewRowState.ModifiedCurrent)
        Dim valori As New List(Of Object)
        Dim strSet As String = ""
        For Each c As String In lstCol
          strSet &= IIf(strSet = "", "", ", ").ToString & c.ToLower & " = @p" & valori.Count
          valori.Add(dtr(c))
        Next
        Dim strW As String = ""
        For i As Integer = 0 To strChiave.Length - 1
          strW &= IIf(i = 0, "", " AND ").ToString & strChiave(i) & " = @p" & valori.Count
          valori.Add(dtr(strChiave(i), DataRowVersion.Original))
        Next
        ExecuteParConn("UPDATE scaden SET " & strSet & " WHERE " & strW, dbConn, valori.ToArray)
      Next
      ChiudiTrans()
      dtt.AcceptChanges()
      Return True
    Catch
      If IsInTrans Then AnnullaTrans()
      Throw
    Finally
      dbConn.Close()
    End Try
  End Function
End Class
