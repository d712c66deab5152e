''' <summary>
''' Data class of CLERESTOR (441): a customer's purchase history at the shops, the sale document
''' rows (movmag) with their heads (testmag), the customer, shop, department and cash point.
''' </summary>
Public Class CLDRESTOR
    Inherits CLDRECORE

    ''' <summary>The sale documents that "all types" stands for in the history (the screen's type list).</summary>
    Public Const TIPIVENDITA As String = "'A','B','C','F','S'"

    ''' <summary>
    ''' The document rows that the filters in drFiltri pick (CONTO, ARTICOLO, DESCR part of the
    ''' description, DATA from date, OPERATORE, NEGOZIO, TIPODOC, ANNODOC, SERIEDOC, NUMDOC; an empty or
    ''' zero filter picks all), latest first, with xx_sel 'N' for the screen's selection.
    ''' </summary>
    Public Overridable Function GetPrecAcquisti(ByVal strDitta As String, ByVal drFiltri As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim lstPar As New List(Of Object)
        Dim i As Integer
        Try
            lstPar.Add(strDitta)
            strSQL = "SELECT 'N' AS xx_sel, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga," & _
                     " testmag.tm_datdoc, testmag.tm_conto, anagra.an_descr1 AS xx_conto, movmag.mm_codart, movmag.mm_descr," & _
                     " CASE"
            For i = 1 To 24
                strSQL &= " WHEN COALESCE(movmagtc.mm_quant" & i.ToString("00") & ", 0) <> 0 THEN '" & i.ToString("00") & "'"
            Next
            strSQL &= " ELSE '' END AS xx_taglia," & _
                     " movmag.mm_ump, movmag.mm_quant, movmag.mm_prezzo, movmag.mm_preziva, movmag.mm_scont1, movmag.mm_scont2," & _
                     " movmag.mm_scont3, movmag.mm_scont4, movmag.mm_scont5, movmag.mm_scont6, movmag.mm_scontv, movmag.mm_scontp," & _
                     " testmag.tm_opnome, testmag.tm_tipobf, tabtpbf.tb_destpbf AS xx_tipobf, testmag.tm_codstab, testmag.tm_codstab AS xx_codstab," & _
                     " tabstab.tb_desstab AS xx_desstab, tabrepc.tb_codrere, tabrere.tb_desrere AS xx_desrere, testmag.tm_codrepc," & _
                     " tabrepc.tb_desrepc AS xx_desrepc, testmag.tm_coddest, destdiv.dd_nomdest AS xx_coddest" & _
                     " FROM movmag INNER JOIN testmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork" & _
                     " AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc" & _
                     " LEFT JOIN movmagtc ON movmagtc.codditt = movmag.codditt AND movmagtc.mm_tipork = movmag.mm_tipork AND movmagtc.mm_anno = movmag.mm_anno" & _
                     " AND movmagtc.mm_serie = movmag.mm_serie AND movmagtc.mm_numdoc = movmag.mm_numdoc AND movmagtc.mm_riga = movmag.mm_riga" & _
                     " LEFT JOIN anagra ON anagra.codditt = testmag.codditt AND anagra.an_conto = testmag.tm_conto" & _
                     " LEFT JOIN tabtpbf ON tabtpbf.codditt = testmag.codditt AND tabtpbf.tb_codtpbf = testmag.tm_tipobf" & _
                     " LEFT JOIN tabstab ON tabstab.codditt = testmag.codditt AND tabstab.tb_codstab = testmag.tm_codstab" & _
                     " LEFT JOIN tabrepc ON tabrepc.codditt = testmag.codditt AND tabrepc.tb_codrepc = testmag.tm_codrepc" & _
                     " LEFT JOIN tabrere ON tabrere.codditt = tabrepc.codditt AND tabrere.tb_codrere = tabrepc.tb_codrere" & _
                     " LEFT JOIN destdiv ON destdiv.codditt = testmag.codditt AND destdiv.dd_conto = testmag.tm_conto AND destdiv.dd_coddest = testmag.tm_coddest" & _
                     " WHERE movmag.codditt = @p0"
            If NTSCInt(drFiltri!CONTO) <> 0 Then strSQL &= Filtro(" AND testmag.tm_conto = ", NTSCInt(drFiltri!CONTO), lstPar)
            If NTSCStr(drFiltri!ARTICOLO).Trim <> "" Then strSQL &= Filtro(" AND movmag.mm_codart = ", NTSCStr(drFiltri!ARTICOLO).Trim, lstPar)
            If NTSCStr(drFiltri!DESCR).Trim <> "" Then strSQL &= Filtro(" AND UPPER(movmag.mm_descr) LIKE ", "%" & NTSCStr(drFiltri!DESCR).Trim.ToUpper & "%", lstPar)
            If IsDate(drFiltri!DATA) Then strSQL &= Filtro(" AND testmag.tm_datdoc >= ", CDate(drFiltri!DATA), lstPar)
            If NTSCStr(drFiltri!OPERATORE).Trim <> "" Then strSQL &= Filtro(" AND testmag.tm_opnome = ", NTSCStr(drFiltri!OPERATORE).Trim, lstPar)
            If NTSCInt(drFiltri!NEGOZIO) <> 0 Then strSQL &= Filtro(" AND testmag.tm_codstab = ", NTSCInt(drFiltri!NEGOZIO), lstPar)
            If NTSCStr(drFiltri!TIPODOC).Trim <> "" Then
                strSQL &= Filtro(" AND movmag.mm_tipork = ", NTSCStr(drFiltri!TIPODOC).Trim, lstPar)
            Else
                strSQL &= " AND movmag.mm_tipork IN (" & TIPIVENDITA & ")"
            End If
            If NTSCInt(drFiltri!ANNODOC) <> 0 Then strSQL &= Filtro(" AND movmag.mm_anno = ", NTSCInt(drFiltri!ANNODOC), lstPar)
            If NTSCStr(drFiltri!SERIEDOC).Trim <> "" Then strSQL &= Filtro(" AND movmag.mm_serie = ", NTSCStr(drFiltri!SERIEDOC).Trim, lstPar)
            If NTSCInt(drFiltri!NUMDOC) <> 0 Then strSQL &= Filtro(" AND movmag.mm_numdoc = ", NTSCInt(drFiltri!NUMDOC), lstPar)
            strSQL &= " ORDER BY testmag.tm_datdoc DESC, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The condition strCond with the next parameter, whose value goes in lstPar.</summary>
    Private Function Filtro(ByVal strCond As String, ByVal oVal As Object, ByVal lstPar As List(Of Object)) As String
        lstPar.Add(oVal)
        Return strCond & "@p" & (lstPar.Count - 1).ToString
    End Function
End Class
