Imports System.Data.Common
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the order lines to fulfil (CLEORHLMO, the zoom of the open order lines): the
''' lines of the orders (MOVORD with its head TESTORD), the movements of a document that already
''' fulfilled some of them, the kit children of a line, the parent article of a production
''' commitment.
''' </summary>
Public Class CLDORHLMO
  Inherits CLD__BASE

  ''' <summary>The columns of a MOVORD line as the zoom shows it (residual, proposed quantity, descriptions, the sizes' quantities of its MOVORDTC row) and as the documents take it (the order's account and kind of note, xx_conto, xx_tipobf).</summary>
  Protected Overridable Function SelectRighe(ByVal strTipork As String) As String
    Dim strResiduo As String = If(strTipork = "W", "(movord.mo_quant - movord.mo_quaeva - movord.mo_quapre)", "(movord.mo_quant - movord.mo_quaeva)")
    Dim strSQL As String = "SELECT movord.*, 'N' AS xx_seleziona, td_conto AS xx_conto, td_tipobf AS xx_tipobf, td_datord AS xx_datord, td_annpar AS xx_annpar," &
      " td_alfpar AS xx_alfpar, td_numpar AS xx_numpar, td_riferim AS xx_riferim, td_codagen AS xx_agente," &
      " ar_codappr AS xx_codappr, ar_codalt AS xx_codalt, an_descr1 AS xx_desconto, tb_descage AS xx_desagente, tb_desappr AS xx_desappr," &
      " tb_desmaga AS xx_magaz, co_descr1 AS xx_commeca, movord.mo_prezzo AS xx_prezzonetto," &
      " '' AS xx_articopadre, '' AS xx_desarticopadre, " & strResiduo & " AS xx_quadaeva, " & strResiduo & " AS xx_qtares," &
      " 'C' AS xx_flevasdaeva, ar_codtagl AS xx_codtagl"
    ' The size row's keys under names of their own, so that a condition on movord's columns stays unambiguous.
    Dim strTc As String = "SELECT codditt AS tc_codditt, mo_tipork AS tc_tipork, mo_anno AS tc_anno, mo_serie AS tc_serie, mo_numord AS tc_numord, mo_riga AS tc_riga"
    For i As Integer = 1 To 24
      Dim s As String = i.ToString("00")
      strTc &= ", mo_quant" & s & ", mo_quaeva" & s
      strSQL &= ", movordtc.mo_quant" & s & ", movordtc.mo_quaeva" & s &
        ", (CASE WHEN movordtc.mo_quant" & s & " - movordtc.mo_quaeva" & s & " < 0 THEN 0 ELSE movordtc.mo_quant" & s & " - movordtc.mo_quaeva" & s & " END) AS xx_quadaeva" & s
    Next
    strSQL &= " FROM movord" &
      " INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork" &
      "   AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord" &
      " LEFT JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto" &
      " LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart" &
      " LEFT JOIN commess ON movord.codditt = commess.codditt AND movord.mo_commeca = commess.co_comme" &
      " LEFT JOIN tabappr ON artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr" &
      " LEFT JOIN tabcage ON testord.codditt = tabcage.codditt AND testord.td_codagen = tabcage.tb_codcage" &
      " LEFT JOIN tabmaga ON movord.codditt = tabmaga.codditt AND movord.mo_magaz = tabmaga.tb_codmaga" &
      " LEFT JOIN (" & strTc & " FROM movordtc) movordtc ON movordtc.tc_codditt = movord.codditt AND movordtc.tc_tipork = movord.mo_tipork" &
      "   AND movordtc.tc_anno = movord.mo_anno AND movordtc.tc_serie = movord.mo_serie AND movordtc.tc_numord = movord.mo_numord AND movordtc.tc_riga = movord.mo_riga"
    Return strSQL
  End Function

  ''' <summary>
  ''' The open lines (not fulfilled to balance) of the orders of company strDitta that strQuery picks
  ''' (a condition on td_/mo_ columns the document entity builds; "" all), narrowed to a job order, a
  ''' purchaser, the confirmed lines, an article (and its phase); without the kit children when
  ''' bNoFigliKit. Into dsOut as table MOVORD, in delivery date order.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal strTipork As String, ByVal bModTCO As Boolean, ByVal lCommeca As Integer,
                                      ByVal nApprovvig As Integer, ByVal bConfermato As Boolean, ByVal strQuery As String, ByVal strCodart As String,
                                      ByVal nFase As Integer, ByRef dsOut As DataSet, ByVal bNoFigliKit As Boolean) As Boolean
    Dim strSQL As String = ""
    Try
      Dim lstPar As New List(Of Object)
      lstPar.Add(strDitta)
      strSQL = SelectRighe(strTipork) & " WHERE movord.codditt = @p0 AND movord.mo_flevas <> 'S'"
      ' The marker of the document-management program the entity may put before the condition.
      strQuery = NTSCStr(strQuery).Replace("§BNDSGEST§", "").Trim
      If strQuery <> "" Then strSQL &= " AND (" & strQuery & ")"
      If lCommeca <> 0 Then
        lstPar.Add(lCommeca)
        strSQL &= " AND movord.mo_commeca = @p" & (lstPar.Count - 1)
      End If
      If nApprovvig <> 0 Then
        lstPar.Add(nApprovvig)
        strSQL &= " AND artico.ar_codappr = @p" & (lstPar.Count - 1)
      End If
      If bConfermato Then strSQL &= " AND movord.mo_confermato = 'S'"
      If NTSCStr(strCodart).Trim <> "" Then
        lstPar.Add(strCodart)
        strSQL &= " AND movord.mo_codart = @p" & (lstPar.Count - 1)
        lstPar.Add(nFase)
        strSQL &= " AND movord.mo_fase = @p" & (lstPar.Count - 1)
      End If
      If bNoFigliKit Then strSQL &= " AND (movord.mo_ktriga IS NULL OR movord.mo_ktriga = 0 OR movord.mo_ktriga = movord.mo_riga)"
      strSQL &= " ORDER BY movord.mo_datcons, movord.mo_codart, movord.mo_fase, movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord, movord.mo_riga"

      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
      dtt.TableName = "MOVORD"
      For Each c As DataColumn In dtt.Columns
        c.ReadOnly = False
      Next
      If dsOut Is Nothing Then dsOut = New DataSet
      If dsOut.Tables.Contains("MOVORD") Then dsOut.Tables.Remove("MOVORD")
      dsOut.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The lines of the document strTipork/nAnno/strSerie/lNumdoc (MOVMAG) that fulfilled an order line.</summary>
  Public Overridable Function GetOrdiniEvasiDaMovmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                     ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = "SELECT mm_riga, mm_salcon, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, mm_quant, mm_npnum FROM movmag" &
      " WHERE codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 AND mm_ornum <> 0 ORDER BY mm_riga"
    Try
      dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The article (and its description) of the production order line a production commitment comes from.</summary>
  Public Overridable Function GetArticoPadre(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer,
                                             ByVal lRiga As Integer, ByRef strArticoPadre As String, ByRef strDesArticoPadre As String) As Boolean
    Dim strSQL As String = "SELECT movord.mo_codart, artico.ar_descr FROM movord LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart" &
      " WHERE movord.codditt = @p0 AND movord.mo_tipork = 'H' AND movord.mo_anno = @p1 AND movord.mo_serie = @p2 AND movord.mo_numord = @p3 AND movord.mo_riga = @p4"
    Try
      strArticoPadre = ""
      strDesArticoPadre = ""
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, strSerie, lNumord, lRiga)
      If dtt.Rows.Count = 0 Then Return False
      strArticoPadre = NTSCStr(dtt.Rows(0)!mo_codart)
      strDesArticoPadre = NTSCStr(dtt.Rows(0)!ar_descr)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Whether the order strTipork/nAnno/strSerie/lNumord still stands; lRigaOut is lRiga when its line
  ''' lRiga is still there, 0 when the line was taken away.
  ''' </summary>
  Public Overridable Function EsisteOrdineImpegno(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                  ByVal lNumord As Integer, ByVal lRiga As Integer, ByRef lRigaOut As Integer) As Boolean
    Dim strSQL As String = "SELECT mo_riga FROM movord WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2 AND mo_serie = @p3 AND mo_numord = @p4"
    Try
      lRigaOut = 0
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumord)
      If dtt.Rows.Count = 0 Then Return False
      If dtt.Select("mo_riga = " & lRiga).Length > 0 Then lRigaOut = lRiga
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The kit children (lines whose mo_ktriga is the parent's line) of the order line dtrRow, in the columns of GetData.</summary>
  Public Overridable Function TrovaFigliKit(ByVal dtrRow As DataRow, ByVal bModTCO As Boolean, ByVal strTipork As String) As DataTable
    Dim strSQL As String = SelectRighe(strTipork) &
      " WHERE movord.codditt = @p0 AND movord.mo_tipork = @p1 AND movord.mo_anno = @p2 AND movord.mo_serie = @p3 AND movord.mo_numord = @p4" &
      " AND movord.mo_ktriga = @p5 AND movord.mo_riga <> @p5 AND movord.mo_flevas <> 'S' ORDER BY movord.mo_riga"
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, NTSCStr(dtrRow!codditt), NTSCStr(dtrRow!mo_tipork), NTSCInt(dtrRow!mo_anno),
                                              NTSCStr(dtrRow!mo_serie), NTSCInt(dtrRow!mo_numord), NTSCInt(dtrRow!mo_riga))
      dtt.TableName = "MOVORD"
      For Each c As DataColumn In dtt.Columns
        c.ReadOnly = False
      Next
      For Each dtr As DataRow In dtt.Rows
        dtr!xx_seleziona = "S"
      Next
      Return dtt
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Made by the former point-of-sale program (not kept here: no order is).</summary>
  Public Overrides Function IsDocRetail(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Return False
  End Function

  ''' <summary>Made by the retail program: its head carries td_retail = 'S'.</summary>
  Public Overridable Function IsDocRetailNew(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Dim strSQL As String = "SELECT td_retail FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4"
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
      Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)!td_retail) = "S"
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
