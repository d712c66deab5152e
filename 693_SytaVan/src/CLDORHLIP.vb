Option Strict Off
Option Explicit On

''' <summary>
''' The data of FRMORHLIP (689) and its entity CLEORHLIP (692), the production-commitment rows to assign: the open rows of the commitments (MOVORD with its
''' head TESTORD) and the quantity already assigned to each by the DDTs and moves of the warehouse (the MOVMAG rows that
''' name it in mm_ipcl*, signed by KEYMAG's km_carscar, as CLDVEBOLL.IPCL_QtaAssegnata sums them).
''' </summary>
Public Class CLDORHLIP
  Inherits CLD__BASE

  ''' <summary>
  ''' The open commitment rows of warehouse nMagaz that strQuery picks (a condition on td_/mo_ columns the document
  ''' screen builds), of job order lCommessa when not 0, with xx_qtaass the quantity assigned and xx_quadaass what is
  ''' left: for nTipologia -1 (the rows assigned) the quantity assigned less the one fulfilled, else (the rows to assign)
  ''' the row's quantity less the one assigned; only rows with some left, in delivery date order.
  ''' </summary>
  Public Overridable Function RigheImpegni(ByVal strDitta As String, ByVal nMagaz As Integer, ByVal lCommessa As Integer, ByVal nTipologia As Integer,
                                           ByVal strQuery As String, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT x.*, " & If(nTipologia = -1, "x.xx_qtaass - x.mo_quaeva", "x.mo_quant - x.xx_qtaass") & " AS xx_quadaass FROM (" &
        "SELECT 'N' AS xx_seleziona, movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord, movord.mo_riga, movord.mo_codart, movord.mo_fase," &
        " movord.mo_descr, movord.mo_datcons, movord.mo_commeca, movord.mo_subcommeca, movord.mo_lotto, movord.mo_quant, ISNULL(movord.mo_quaeva, 0) AS mo_quaeva," &
        " artico.ar_codtagl, ISNULL((SELECT SUM(mm_quant * km_carscar) FROM movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND km_tipork = mm_tipork" &
        " AND km_anno = mm_anno AND km_serie = mm_serie AND km_numdoc = mm_numdoc AND km_riga = mm_riga" &
        " WHERE movmag.codditt = movord.codditt AND mm_ipcltipo = movord.mo_tipork AND mm_ipclanno = movord.mo_anno AND mm_ipclserie = movord.mo_serie" &
        " AND mm_ipclnum = movord.mo_numord AND mm_ipclriga = movord.mo_riga AND km_magaz = @p1 AND km_tipork IN ('B', 'M')), 0) AS xx_qtaass" &
        " FROM movord INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno" &
        " AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord" &
        " LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart" &
        " WHERE movord.codditt = @p0 AND movord.mo_magaz = @p1 AND movord.mo_flevas <> 'S'" &
        If(NTSCStr(strQuery).Trim <> "", " AND (" & strQuery & ")", "") & If(lCommessa <> 0, " AND movord.mo_commeca = @p2", "") &
        ") x WHERE " & If(nTipologia = -1, "x.xx_qtaass - x.mo_quaeva", "x.mo_quant - x.xx_qtaass") & " > 0" &
        " ORDER BY x.mo_datcons, x.mo_tipork, x.mo_anno, x.mo_serie, x.mo_numord, x.mo_riga"
      dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, If(lCommessa <> 0, New Object() {strDitta, nMagaz, lCommessa}, New Object() {strDitta, nMagaz}))
      For Each dc As DataColumn In dttOut.Columns
        dc.ReadOnly = False
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
