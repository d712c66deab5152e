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

  ''' <summary>
  ''' Copies into the print work table ttscaden2, under instance lIITTscaden2, the authorised due dates of the batch
  ''' nTippag / nAnno / nNumero with the name and address of their account, the columns CLDCGDIST.RiempiTTScaden2 writes
  ''' for a bank batch (which finds its due dates by the registration that settled them; an authorisation has none).
  ''' </summary>
  Public Overridable Function RiempiTTScaden2Auto(ByVal strDitta As String, ByVal strPnint As String, ByVal nTippag As Integer, ByVal nAnno As Integer, _
                                                  ByVal nNumero As Integer, ByVal lIITTscaden2 As Integer) As Boolean
    Dim strCol As String = "sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_causale, sc_descr, sc_darave, sc_importo, sc_importoda, " & _
      "sc_datdoc, sc_alfdoc, sc_numdoc, sc_insolu, sc_codpaga, sc_tippaga, sc_codbanc, sc_sollec, sc_codvalu, sc_impval, sc_impvalda, sc_codcage, " & _
      "sc_abi, sc_cab, sc_numcc, sc_cin, sc_prefiban, sc_iban, sc_controp, sc_cambio, sc_impfat, sc_salcon, sc_banc1, sc_banc2, sc_flsta, sc_fldis, " & _
      "sc_flsaldato, sc_dtdist, sc_opdist, sc_dtsaldato, sc_coddest, sc_bolli, sc_speins, sc_anneff, sc_numeff, sc_anndist, sc_numdist, sc_datreg, " & _
      "sc_numreg, sc_rgsaldato, sc_integr, an_descr1, an_descr2, an_indir, an_cap, an_citta, an_prov, an_stato, sc_numprot, sc_ultagg, sc_caubloc, " & _
      "sc_opnome, sc_commeca, sc_subcommeca, sc_alfpro, sc_cauval, sc_tipcvs"
    ExecutePar("INSERT INTO ttscaden2 (codditt, instid, " & strCol & ") SELECT scaden.codditt, @p0, " & strCol & " FROM scaden" & _
      " LEFT JOIN anagra ON scaden.codditt = anagra.codditt" & _
      " AND CASE WHEN (scaden.sc_tippaga = 2 OR scaden.sc_tippaga = 1) AND scaden.sc_darave = 'D' THEN scaden.sc_controp ELSE scaden.sc_conto END = anagra.an_conto" & _
      " WHERE scaden.codditt = @p1 AND scaden.sc_integr = @p2 AND scaden.sc_tippaga = @p3 AND scaden.sc_anndist = @p4 AND scaden.sc_numdist = @p5" & _
      " AND scaden.sc_fldis = 'S'", CLE__APP.DBTIPO.DBPRC, lIITTscaden2, strDitta, strPnint, nTippag, nAnno, nNumero)
    Return True
  End Function
End Class
