Option Strict Off
Option Explicit On

''' <summary>
''' Side jobs of the document entity written from their callers (FRMVEBOLL/FRMORGSOR):
''' the rows of an article's bill of materials added to the document, and the availability of
''' an article for a job (commessa).
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>
  ''' Adds to the document one row per material of the bill of strCodart (artico.ar_coddb, the
  ''' article's own code when blank; strVers, when given, names the bill instead) valid at
  ''' strDataVal: component (md_codfigli) and its phase, quantity md_quant times dColli (the
  ''' quantity of the article asked for), the material's warehouse when it has one; each row is
  ''' saved as the grid saves it. The materials of the head's job (et_commeca) or of none only.
  ''' False, with a message, when the bill has no materials or a row is refused.
  ''' </summary>
  Public Overridable Function CaricaCorpoDaDB(ByVal strCodart As String, ByVal nFase As Integer, ByVal strUnmis As String, ByVal dColli As Decimal, ByVal strDataVal As String, ByVal strVers As String) As Boolean
    Try
      If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then Return False
      Dim strCoddb As String = NTSCStr(strVers).Trim
      If strCoddb = "" Then
        Dim dttArt As DataTable = oCldDocu.OpenRecordsetPar("SELECT ar_coddb FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCodart)
        If dttArt.Rows.Count > 0 Then strCoddb = NTSCStr(dttArt.Rows(0)!ar_coddb).Trim
        If strCoddb = "" Then strCoddb = strCodart
      End If
      Dim dtVal As Date = If(IsDate(strDataVal), NTSCDate(strDataVal), Date.Today)
      Dim nCommeca As Integer = If(dttET.Columns.Contains("et_commeca"), NTSCInt(dttET.Rows(0)!et_commeca), 0)
      Dim dttFigli As DataTable = oCldDocu.OpenRecordsetPar("SELECT md_codfigli, md_fasefigli, md_quant, md_codmaga FROM movdis" &
        " WHERE codditt = @p0 AND md_coddb = @p1 AND COALESCE(md_commeca, 0) IN (0, @p3)" &
        " AND (md_dtinval IS NULL OR md_dtinval <= @p2) AND (md_dtfival IS NULL OR md_dtfival >= @p2) ORDER BY md_riga",
        CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCoddb, dtVal.Date, nCommeca)
      If dttFigli.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000570, "La distinta base |" & strCoddb & "| non ha componenti validi alla data |" & dtVal.ToShortDateString & "|.")))
        Return False
      End If
      If dColli = 0 Then dColli = 1
      For Each dtrF As DataRow In dttFigli.Rows
        If Not AggiungiRigaCorpo(False, NTSCStr(dtrF!md_codfigli), NTSCInt(dtrF!md_fasefigli)) Then Return False
        Dim n As Integer = dttEC.Rows.Count - 1
        dttEC.Rows(n)!ec_quant = NTSCDec(dtrF!md_quant) * dColli
        If NTSCInt(dtrF!md_codmaga) <> 0 Then dttEC.Rows(n)!ec_magaz = NTSCInt(dtrF!md_codmaga)
        If Not RecordSalva(n, False, Nothing) Then
          dttEC.Rows(n).Delete()
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Shows (a message) the availability of the article/phase in warehouse nMagaz for job
  ''' lCommessa: the stock of the job (the warehouse movements of the job, signed by their
  ''' causal's tb_esist), the residual ordered (supplier and production orders O/H) and
  ''' committed (customer orders and production commitments R/Y) of open order rows of the job.
  ''' False, with a message, when the article does not exist.
  ''' </summary>
  Public Overridable Function GetDisponibilitaCommessa(ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagaz As Integer, ByVal lCommessa As Integer) As Boolean
    Try
      If oCldDocu.OpenRecordsetPar("SELECT ar_codart FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCodart).Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000571, "Articolo |" & strCodart & "| inesistente.")))
        Return False
      End If
      Dim dttEs As DataTable = oCldDocu.OpenRecordsetPar("SELECT COALESCE(SUM(mm_quant * COALESCE(tb_esist, 0)), 0) AS esist FROM movmag" &
        " LEFT JOIN tabcaum ON tabcaum.codditt = movmag.codditt AND tabcaum.tb_codcaum = movmag.mm_causale" &
        " WHERE movmag.codditt = @p0 AND mm_codart = @p1 AND COALESCE(mm_fase, 0) = @p2 AND mm_magaz = @p3 AND mm_commeca = @p4",
        CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCodart, nFase, nMagaz, lCommessa)
      Dim dttOr As DataTable = oCldDocu.OpenRecordsetPar("SELECT" &
        " COALESCE(SUM(CASE WHEN mo_tipork IN ('O', 'H') THEN mo_quant - COALESCE(mo_quaeva, 0) ELSE 0 END), 0) AS ordin," &
        " COALESCE(SUM(CASE WHEN mo_tipork IN ('R', 'Y') THEN mo_quant - COALESCE(mo_quaeva, 0) ELSE 0 END), 0) AS impeg FROM movord" &
        " WHERE codditt = @p0 AND mo_codart = @p1 AND COALESCE(mo_fase, 0) = @p2 AND mo_magaz = @p3 AND mo_commeca = @p4 AND COALESCE(mo_flevas, '') <> 'S'",
        CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCodart, nFase, nMagaz, lCommessa)
      Dim dEsist As Decimal = NTSCDec(dttEs.Rows(0)!esist)
      Dim dOrdin As Decimal = NTSCDec(dttOr.Rows(0)!ordin)
      Dim dImpeg As Decimal = NTSCDec(dttOr.Rows(0)!impeg)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000572, "Articolo |" & strCodart & "| magazzino |" & nMagaz & "| commessa |" & lCommessa & "|:" & vbCrLf &
        "Esistenza: |" & dEsist.ToString("0.###") & "|" & vbCrLf & "Ordinato: |" & dOrdin.ToString("0.###") & "|" & vbCrLf &
        "Impegnato: |" & dImpeg.ToString("0.###") & "|" & vbCrLf & "Disponibilità: |" & (dEsist + dOrdin - dImpeg).ToString("0.###") & "|")))
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
