Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Data layer of the minimum stock recalculation (FRMMGRCSM, FRMMGLIAR): the articles (or the
''' article/warehouse rows of ARTMAGA) that the selection picks, their unloads of the period from
''' the warehouse movements (MOVMAG on TESTMAG, the unload kinds of the reason TABCAUM), their
''' stock (ARTPRO) and customer order commitments (MOVORD on TESTORD), the work table TTARTINVF
''' of one window (instid) and the writing of the new minimum stock.
''' </summary>
Public Class CLDMGRCSM
  Inherits CLD__BASE

  ''' <summary>The article filter of the conditional zoom ("§" between its conditions), as a condition on ARTICO.</summary>
  Public Overridable Function WhereArtico(ByVal strWhereFiar As String) As String
    If strWhereFiar.Trim = "" Then Return ""
    Return " AND (" & Replace(strWhereFiar, "§", " AND ") & ")"
  End Function

  ''' <summary>The conditions on the article's reorder policy (reorder point: M, N) and its minimum stock (zero).</summary>
  Public Overridable Function WhereArticoFlag(ByVal bPolriord As Boolean, ByVal bScomin As Boolean, ByVal strColScomin As String) As String
    Dim strSQL As String = ""
    If bPolriord Then strSQL &= " AND artico.ar_polriord IN ('M', 'N')"
    If bScomin Then strSQL &= " AND COALESCE(" & strColScomin & ", 0) = 0"
    Return strSQL
  End Function

  ''' <summary>The warehouse condition on column strCol: own goods (not held for or by third parties) or a range.</summary>
  Public Overridable Function WhereMagaz(ByVal strCol As String, ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                         ByVal nMagIni As Integer, ByVal nMagFin As Integer) As String
    If bSoloPropria Then
      Return " AND " & strCol & " IN (SELECT tb_codmaga FROM tabmaga WHERE tabmaga.codditt = @p0 AND tb_flclavo <> 'C' AND tb_flclavo <> 'X')"
    ElseIf bSelMag Then
      Return " AND " & strCol & " BETWEEN " & nMagIni & " AND " & nMagFin
    End If
    Return ""
  End Function

  Public Overridable Function ContaArticoli(ByVal strDitta As String, ByVal strWhereFiar As String, _
                                            ByVal bPolriord As Boolean, ByVal bScomin As Boolean) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS n FROM artico WHERE artico.codditt = @p0" & _
                                    WhereArtico(strWhereFiar) & WhereArticoFlag(bPolriord, bScomin, "artico.ar_scomin"), _
                                    CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)!n)
  End Function

  Public Overridable Function ContaArticoliARTMAGA(ByVal strDitta As String, ByVal strWhereFiar As String, _
                                                   ByVal bPolriord As Boolean, ByVal bScomin As Boolean, _
                                                   ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                                   ByVal nMagIni As Integer, ByVal nMagFin As Integer) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS n FROM artmaga INNER JOIN artico ON artico.codditt = artmaga.codditt AND artico.ar_codart = artmaga.am_codart" & _
                                    " WHERE artmaga.codditt = @p0" & WhereArtico(strWhereFiar) & _
                                    WhereArticoFlag(bPolriord, bScomin, "artmaga.am_scomin") & _
                                    WhereMagaz("artmaga.am_codmaga", bSoloPropria, bSelMag, nMagIni, nMagFin), _
                                    CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)!n)
  End Function

  ''' <summary>The articles to work on, one row each (ar_magaz and ar_fase 0), or one row per ARTMAGA row with its own stock levels.</summary>
  Public Overridable Function LeggiArticoli(ByVal strDitta As String, ByVal strWhereFiar As String, _
                                            ByVal bPolriord As Boolean, ByVal bScomin As Boolean, ByVal bArtmaga As Boolean, _
                                            ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                            ByVal nMagIni As Integer, ByVal nMagFin As Integer) As DataTable
    If Not bArtmaga Then
      Return OpenRecordsetPar("SELECT ar_codart, ar_descr, ar_polriord, COALESCE(ar_scomin, 0) AS ar_scomin, COALESCE(ar_scomax, 0) AS ar_scomax," & _
                              " COALESCE(ar_minord, 0) AS ar_minord, COALESCE(ar_rrfence, 0) AS ar_rrfence, 0 AS ar_magaz, 0 AS ar_fase, '' AS xx_magaz" & _
                              " FROM artico WHERE artico.codditt = @p0" & WhereArtico(strWhereFiar) & _
                              WhereArticoFlag(bPolriord, bScomin, "artico.ar_scomin") & " ORDER BY ar_codart", CLE__APP.DBTIPO.DBAZI, strDitta)
    End If
    Return OpenRecordsetPar("SELECT ar_codart, ar_descr, ar_polriord, COALESCE(am_scomin, 0) AS ar_scomin, COALESCE(am_scomax, 0) AS ar_scomax," & _
                            " COALESCE(am_minord, 0) AS ar_minord, COALESCE(ar_rrfence, 0) AS ar_rrfence, am_codmaga AS ar_magaz, COALESCE(am_fase, 0) AS ar_fase," & _
                            " tb_desmaga AS xx_magaz" & _
                            " FROM artmaga INNER JOIN artico ON artico.codditt = artmaga.codditt AND artico.ar_codart = artmaga.am_codart" & _
                            " LEFT JOIN tabmaga ON tabmaga.codditt = artmaga.codditt AND tabmaga.tb_codmaga = artmaga.am_codmaga" & _
                            " WHERE artmaga.codditt = @p0" & WhereArtico(strWhereFiar) & _
                            WhereArticoFlag(bPolriord, bScomin, "artmaga.am_scomin") & _
                            WhereMagaz("artmaga.am_codmaga", bSoloPropria, bSelMag, nMagIni, nMagFin) & _
                            " ORDER BY ar_codart, am_codmaga, am_fase", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>
  ''' The unloads of the period by article and warehouse: the quantity of each movement times the
  ''' unload sign of its reason for the kinds asked (sales, to production, others).
  ''' </summary>
  Public Overridable Function LeggiScarichi(ByVal strDitta As String, ByVal dtIni As Date, ByVal dtFin As Date, _
                                            ByVal bVendite As Boolean, ByVal bProduzione As Boolean, ByVal bAltri As Boolean, _
                                            ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                            ByVal nMagIni As Integer, ByVal nMagFin As Integer) As DataTable
    Dim strSegno As String = "0"
    If bVendite Then strSegno &= " + COALESCE(tb_scacli, 0)"
    If bProduzione Then strSegno &= " + COALESCE(tb_scapro, 0)"
    If bAltri Then strSegno &= " + COALESCE(tb_scavar, 0)"
    Return OpenRecordsetPar("SELECT mm_codart, mm_magaz, SUM(mm_quant * (" & strSegno & ")) AS xx_scarichi" & _
                            " FROM movmag INNER JOIN testmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork" & _
                            " AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc" & _
                            " INNER JOIN tabcaum ON tabcaum.codditt = movmag.codditt AND tabcaum.tb_codcaum = movmag.mm_causale" & _
                            " WHERE movmag.codditt = @p0 AND testmag.tm_datdoc >= @p1 AND testmag.tm_datdoc <= @p2" & _
                            WhereMagaz("movmag.mm_magaz", bSoloPropria, bSelMag, nMagIni, nMagFin) & _
                            " GROUP BY mm_codart, mm_magaz", CLE__APP.DBTIPO.DBAZI, strDitta, dtIni.Date, dtFin.Date)
  End Function

  ''' <summary>The stock, commitments and orders by article and warehouse (ARTPRO, all phases).</summary>
  Public Overridable Function LeggiProgressivi(ByVal strDitta As String, ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                               ByVal nMagIni As Integer, ByVal nMagFin As Integer) As DataTable
    Return OpenRecordsetPar("SELECT ap_codart, ap_magaz, SUM(COALESCE(ap_esist, 0)) AS ap_esist, SUM(COALESCE(ap_impeg, 0)) AS ap_impeg," & _
                            " SUM(COALESCE(ap_ordin, 0)) AS ap_ordin FROM artpro WHERE artpro.codditt = @p0" & _
                            WhereMagaz("artpro.ap_magaz", bSoloPropria, bSelMag, nMagIni, nMagFin) & _
                            " GROUP BY ap_codart, ap_magaz", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>
  ''' The customer order rows (R) of the period by article and warehouse, the period on the order
  ''' date or on the delivery date: the quantity ordered and the part still to be delivered.
  ''' </summary>
  Public Overridable Function LeggiImpegni(ByVal strDitta As String, ByVal dtIni As Date, ByVal dtFin As Date, ByVal bDataConsegna As Boolean, _
                                           ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                           ByVal nMagIni As Integer, ByVal nMagFin As Integer) As DataTable
    Dim strData As String = If(bDataConsegna, "movord.mo_datcons", "testord.td_datord")
    Return OpenRecordsetPar("SELECT mo_codart, mo_magaz, SUM(COALESCE(mo_quant, 0)) AS xx_totale," & _
                            " SUM(CASE WHEN COALESCE(mo_flevas, 'C') <> 'S' THEN COALESCE(mo_quant, 0) - COALESCE(mo_quaeva, 0) ELSE 0 END) AS xx_residuo" & _
                            " FROM movord INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork" & _
                            " AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord" & _
                            " WHERE movord.codditt = @p0 AND movord.mo_tipork = 'R' AND " & strData & " >= @p1 AND " & strData & " <= @p2" & _
                            WhereMagaz("movord.mo_magaz", bSoloPropria, bSelMag, nMagIni, nMagFin) & _
                            " GROUP BY mo_codart, mo_magaz", CLE__APP.DBTIPO.DBAZI, strDitta, dtIni.Date, dtFin.Date)
  End Function

  ''' <summary>The description of warehouse nCodmaga; False when it does not exist.</summary>
  Public Overridable Function DesMagazzino(ByVal strDitta As String, ByVal nCodmaga As Integer, ByRef strDescr As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_desmaga FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = @p1", _
                                            CLE__APP.DBTIPO.DBAZI, strDitta, nCodmaga)
    If dtt.Rows.Count = 0 Then Return False
    strDescr = NTSCStr(dtt.Rows(0)!tb_desmaga)
    Return True
  End Function

  Public Overridable Function SvuotaTmpTable(ByVal strDitta As String, ByVal strTabella As String, ByVal lInstId As Integer) As Boolean
    ExecutePar("DELETE FROM " & strTabella & " WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInstId)
    Return True
  End Function

  ''' <summary>Writes the rows of dtt (TTARTINVF's columns) as this window's rows.</summary>
  Public Overridable Function ScriviTTARTINVF(ByVal strDitta As String, ByVal lInstId As Integer, ByVal dtt As DataTable) As Boolean
    Dim lstCol As New List(Of String)
    For Each dc As DataColumn In dtt.Columns
      If dc.ColumnName <> "codditt" AndAlso dc.ColumnName <> "instid" Then lstCol.Add(dc.ColumnName)
    Next
    Dim strPar As String = ""
    For i As Integer = 0 To lstCol.Count - 1
      strPar &= ", @p" & (i + 2)
    Next
    Dim strSQL As String = "INSERT INTO ttartinvf (codditt, instid, " & String.Join(", ", lstCol.ToArray) & ") VALUES (@p0, @p1" & strPar & ")"
    For Each dtr As DataRow In dtt.Rows
      Dim valori As New List(Of Object)
      valori.Add(strDitta)
      valori.Add(lInstId)
      For Each strCol As String In lstCol
        valori.Add(dtr(strCol))
      Next
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, valori.ToArray)
    Next
    Return True
  End Function

  Public Overridable Function ApriTTARTINVF(ByVal strDitta As String, ByVal lInstId As Integer, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM ttartinvf WHERE codditt = @p0 AND instid = @p1 ORDER BY ar_codart, ar_magaz, ar_fase", _
                                            CLE__APP.DBTIPO.DBAZI, strDitta, lInstId)
    dtt.TableName = "TTARTINVF"
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("TTARTINVF") Then ds.Tables.Remove("TTARTINVF")
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>
  ''' Writes the new minimum stock (ar_pesoca) of this window's rows into ARTICO, or into ARTMAGA
  ''' for the article/warehouse/phase rows; the number of rows written.
  ''' </summary>
  Public Overridable Function AggiornaScortaMinima(ByVal strDitta As String, ByVal lInstId As Integer, ByVal bArtmaga As Boolean, _
                                                   ByVal strOpnome As String) As Integer
    Dim nAgg As Integer = 0
    Dim dtt As DataTable = OpenRecordsetPar("SELECT ar_codart, ar_magaz, ar_fase, ar_pesoca FROM ttartinvf WHERE codditt = @p0 AND instid = @p1", _
                                            CLE__APP.DBTIPO.DBAZI, strDitta, lInstId)
    For Each dtr As DataRow In dtt.Rows
      If bArtmaga Then
        nAgg += ExecutePar("UPDATE artmaga SET am_scomin = @p0, am_ultagg = @p1, am_opnome = @p2 WHERE codditt = @p3 AND am_codart = @p4" & _
                           " AND am_codmaga = @p5 AND COALESCE(am_fase, 0) = @p6", CLE__APP.DBTIPO.DBAZI, _
                           NTSCDec(dtr!ar_pesoca), Now, strOpnome, strDitta, NTSCStr(dtr!ar_codart), NTSCInt(dtr!ar_magaz), NTSCInt(dtr!ar_fase))
      Else
        nAgg += ExecutePar("UPDATE artico SET ar_scomin = @p0, ar_ultagg = @p1, ar_opnome = @p2 WHERE codditt = @p3 AND ar_codart = @p4", _
                           CLE__APP.DBTIPO.DBAZI, NTSCDec(dtr!ar_pesoca), Now, strOpnome, strDitta, NTSCStr(dtr!ar_codart))
      End If
    Next
    Return nAgg
  End Function
End Class
