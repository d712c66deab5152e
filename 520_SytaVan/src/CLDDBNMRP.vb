Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the MRP navigation (126 FRMDBNMRP, entity CLEDBNMRP 521): the allocations of the
''' MRP run (ttallmrp, designed here: db/schema/520.sql) with what the documents on both sides say
''' (movord/testord for orders, ordlist for proposals), the descriptions of the filter codes, and
''' the print's work table ttstnmrp.
''' </summary>
Public Class CLDDBNMRP
  Inherits CLD__BASE

  ''' <summary>
  ''' The allocations of strDitta that strWhere picks (a condition on the columns of ttallmrp,
  ''' alias a; values as @p1, @p2 ... in valori), with the descriptions of article, phase, store and
  ''' job, and per side (ds_ / fa_) the order line (quantities, delivery, evasion), its head (date,
  ''' account) or the proposal (ordlist), and the account's name.
  ''' </summary>
  Public Overridable Function LeggiAllocazioni(ByVal strDitta As String, ByVal strWhere As String, ByVal strOrder As String, ByVal ParamArray valori() As Object) As DataTable
    Dim strSQL As String = "SELECT a.*, ar.ar_descr AS xx_ardescr, af.af_descr AS xx_afdescr, mg.tb_desmaga AS xx_desmaga, co.co_descr1 AS xx_descomm"
    For Each s As String In New String() {"ds", "fa"}
      strSQL &= ", m" & s & ".mo_quant AS " & s & "_moquant, m" & s & ".mo_quaeva AS " & s & "_quaeva, m" & s & ".mo_flevas AS " & s & "_flevas" & _
                ", m" & s & ".mo_quapre AS " & s & "_quapre, m" & s & ".mo_flevapre AS " & s & "_flevapre, m" & s & ".mo_datcons AS " & s & "_modatcons" & _
                ", t" & s & ".td_datord AS " & s & "_datord, t" & s & ".td_conto AS " & s & "_tdconto, o" & s & ".ol_quant AS " & s & "_olquant" & _
                ", o" & s & ".ol_datcons AS " & s & "_oldatcons, o" & s & ".ol_conto AS " & s & "_olconto, n" & s & ".an_descr1 AS " & s & "_desconto"
    Next
    strSQL &= " FROM ttallmrp a" & _
              " LEFT JOIN artico ar ON ar.codditt = a.codditt AND ar.ar_codart = a.tta_codart" & _
              " LEFT JOIN artfasi af ON af.codditt = a.codditt AND af.af_codart = a.tta_codart AND af.af_fase = a.tta_fase" & _
              " LEFT JOIN tabmaga mg ON mg.codditt = a.codditt AND mg.tb_codmaga = a.tta_codmaga" & _
              " LEFT JOIN commess co ON co.codditt = a.codditt AND co.co_comme = a.tta_commeca"
    For Each s As String In New String() {"ds", "fa"}
      Dim strDoc As String = " = a.tta_" & s & "tipork AND {0}_anno = a.tta_" & s & "anno AND {0}_serie = a.tta_" & s & "serie AND {0}_numord = a.tta_" & s & "numord"
      strSQL &= " LEFT JOIN movord m" & s & " ON m" & s & ".codditt = a.codditt AND a.tta_" & s & "numord <> 0 AND m" & s & ".mo_tipork" & _
                String.Format(strDoc, "m" & s & ".mo") & " AND m" & s & ".mo_riga = a.tta_" & s & "riga" & _
                " LEFT JOIN testord t" & s & " ON t" & s & ".codditt = a.codditt AND a.tta_" & s & "numord <> 0 AND t" & s & ".td_tipork" & _
                String.Format(strDoc, "t" & s & ".td") & _
                " LEFT JOIN ordlist o" & s & " ON o" & s & ".codditt = a.codditt AND a.tta_" & s & "numord = 0 AND a.tta_" & s & "progrol <> 0 AND o" & s & ".ol_progr = a.tta_" & s & "progrol" & _
                " LEFT JOIN anagra n" & s & " ON n" & s & ".codditt = a.codditt AND n" & s & ".an_conto = COALESCE(t" & s & ".td_conto, o" & s & ".ol_conto)"
    Next
    strSQL &= " WHERE a.codditt = @p0"
    If strWhere.Trim <> "" Then strSQL &= " AND (" & strWhere & ")"
    strSQL &= " ORDER BY " & If(strOrder = "", "a.tta_progr", strOrder)
    Dim par As New List(Of Object)
    par.Add(strDitta)
    If valori IsNot Nothing Then par.AddRange(valori)
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par.ToArray)
  End Function

  ''' <summary>The description of a code (strSQL reads one column; @p0 the company, @p1 ... the key); False when no row has it.</summary>
  Public Overridable Function LeggiDescr(ByVal strSQL As String, ByRef strDescr As String, ByVal ParamArray valori() As Object) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
    strDescr = ""
    If dtt.Rows.Count = 0 Then Return False
    strDescr = NTSCStr(dtt.Rows(0)(0))
    Return True
  End Function

  ''' <summary>The proposal (ol_olprogr) a production commitment proposal of ordlist belongs to; 0 when none.</summary>
  Public Overridable Function GetOlprogr(ByVal strDitta As String, ByVal lProgr As Integer) As Integer
    Dim dtt As DataTable = OpenRecordsetPar("SELECT ol_olprogr FROM ordlist WHERE codditt = @p0 AND ol_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
    If dtt.Rows.Count = 0 Then Return 0
    Return NTSCInt(dtt.Rows(0)(0))
  End Function

  ''' <summary>Writes the flow dttFlusso (xx_ columns) as instance lInstid of ttstnmrp, emptied first.</summary>
  Public Overridable Function ScriviTtstnmrp(ByVal strDitta As String, ByVal lInstid As Integer, ByVal dttFlusso As DataTable) As Boolean
    ExecutePar("DELETE FROM ttstnmrp WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInstid)
    For Each dr As DataRow In dttFlusso.Rows
      ExecutePar("INSERT INTO ttstnmrp (codditt, instid, tts_id, tts_idparent, tts_liv, tts_idnodo, tts_numprogr, tts_tipork, tts_query, tts_note, tts_descr, tts_quant)" & _
                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)", CLE__APP.DBTIPO.DBAZI, _
                 strDitta, lInstid, NTSCInt(dr("xx_id")), NTSCInt(dr("xx_idparent")), NTSCInt(dr("tts_liv")), NTSCStr(dr("xx_idnodo")), _
                 NTSCInt(dr("xx_numprogr")), NTSCStr(dr("xx_tipork")), NTSCStr(dr("xx_query")), NTSCStr(dr("xx_note")), NTSCStr(dr("xx_descr")), NTSCDec(dr("xx_quant")))
    Next
    Return True
  End Function

  ''' <summary>Reads instance lInstid of ttstnmrp back with the column names the drawing uses (xx_).</summary>
  Public Overridable Function LeggiTtstnmrp(ByVal strDitta As String, ByVal lInstid As Integer) As DataTable
    Return OpenRecordsetPar("SELECT tts_id AS xx_id, tts_idparent AS xx_idparent, tts_liv, tts_idnodo AS xx_idnodo, tts_numprogr AS xx_numprogr," & _
                            " tts_tipork AS xx_tipork, tts_query AS xx_query, tts_note AS xx_note, tts_descr AS xx_descr, tts_quant AS xx_quant" & _
                            " FROM ttstnmrp WHERE codditt = @p0 AND instid = @p1 ORDER BY tts_id", CLE__APP.DBTIPO.DBAZI, strDitta, lInstid)
  End Function
End Class
