Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the bill-of-materials explosion (CLEDBTRDB): what the walk over a bill reads.
''' A bill (distbas, db_coddb) is named by artico.ar_coddb (the article's own code when blank);
''' its materials are the rows of movdis (md_coddb, md_riga), its work phases the rows of cicli
''' (dd_coddb, dd_riga). Rows are valid from md_dtinval/dd_dtinval to md_dtfival/dd_dtfival
''' (no date: always); a row for a job (md_commeca/dd_commeca) or a customer (md_coclie/dd_coclie)
''' applies only to that job or customer, a row with none to all.
''' </summary>
Public Class CLDDBTRDB
  Inherits CLD__BASE

  ''' <summary>The bill of an article: its ar_coddb, its own code when that is blank.</summary>
  Public Overridable Function CodiceDistinta(ByVal strDitta As String, ByVal strCodart As String) As String
    Dim dtt As DataTable = OpenRecordsetPar("SELECT ar_coddb FROM artico WHERE codditt = @p0 AND ar_codart = @p1",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
    If dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)!ar_coddb).Trim <> "" Then Return NTSCStr(dtt.Rows(0)!ar_coddb).Trim
    Return strCodart
  End Function

  ''' <summary>
  ''' The materials of bill strCoddb valid at dtDataVal (all dates with bNoFiltroData) for job
  ''' nCommeca and customer nCodclie, each with its article (ar_descr, ar_coddb, ar_livmindb) and
  ''' xx_haddb 1 when the component has a bill of its own with materials or phases. Order: nSort
  ''' 0 by row, 1 by kind of component (md_tipofigl) then row, 2 by component code then row.
  ''' </summary>
  Public Overridable Function LeggiFigli(ByVal strDitta As String, ByVal strCoddb As String, ByVal dtDataVal As Date, ByVal bNoFiltroData As Boolean,
                                         ByVal nCommeca As Integer, ByVal nCodclie As Integer, ByVal nSort As Integer) As DataTable
    Dim strSQL As String = "SELECT movdis.*, ar_descr, ar_coddb, ar_livmindb," &
      " CASE WHEN EXISTS (SELECT 1 FROM movdis m2 WHERE m2.codditt = movdis.codditt AND m2.md_coddb = COALESCE(NULLIF(RTRIM(artico.ar_coddb), ''), movdis.md_codfigli))" &
      "   OR EXISTS (SELECT 1 FROM cicli c2 WHERE c2.codditt = movdis.codditt AND c2.dd_coddb = COALESCE(NULLIF(RTRIM(artico.ar_coddb), ''), movdis.md_codfigli))" &
      " THEN 1 ELSE 0 END AS xx_haddb" &
      " FROM movdis LEFT JOIN artico ON artico.codditt = movdis.codditt AND artico.ar_codart = movdis.md_codfigli" &
      " WHERE movdis.codditt = @p0 AND movdis.md_coddb = @p1" &
      " AND COALESCE(md_commeca, 0) IN (0, @p3) AND COALESCE(md_coclie, 0) IN (0, @p4)"
    If Not bNoFiltroData Then
      strSQL &= " AND (md_dtinval IS NULL OR md_dtinval <= @p2) AND (md_dtfival IS NULL OR md_dtfival >= @p2)"
    End If
    Select Case nSort
      Case 1 : strSQL &= " ORDER BY md_tipofigl, md_riga"
      Case 2 : strSQL &= " ORDER BY md_codfigli, md_riga"
      Case Else : strSQL &= " ORDER BY md_riga"
    End Select
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dtDataVal.Date, nCommeca, nCodclie)
  End Function

  ''' <summary>The work phases of bill strCoddb, valid as LeggiFigli's rows, by phase and row.</summary>
  Public Overridable Function LeggiCiclo(ByVal strDitta As String, ByVal strCoddb As String, ByVal dtDataVal As Date, ByVal bNoFiltroData As Boolean,
                                         ByVal nCommeca As Integer, ByVal nCodclie As Integer) As DataTable
    Dim strSQL As String = "SELECT * FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1" &
      " AND COALESCE(dd_commeca, 0) IN (0, @p3) AND COALESCE(dd_coclie, 0) IN (0, @p4)"
    If Not bNoFiltroData Then
      strSQL &= " AND (dd_dtinval IS NULL OR dd_dtinval <= @p2) AND (dd_dtfival IS NULL OR dd_dtfival >= @p2)"
    End If
    strSQL &= " ORDER BY dd_fase, dd_riga"
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dtDataVal.Date, nCommeca, nCodclie)
  End Function
End Class
