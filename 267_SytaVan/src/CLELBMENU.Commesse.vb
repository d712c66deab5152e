' GeneraNumCommeca, which the point of sale (part 201) calls to open a job for a document line.
Partial Public Class CLELBMENU

  ''' <summary>
  ''' Opens a new job (COMMESS, the next co_comme of the company) for the document
  ''' strTipork/nAnno/strSerie/lNumdoc (line nRiga, 0 for the header) of customer lConto: its
  ''' description is the line's (else the document's key), the internal description and the note
  ''' follow. Returns the job's number, 0 on failure with the reason in strEsito; strCommesaR gets
  ''' the job's description, strSubcommeca the sub-job (0: none).
  ''' </summary>
  Public Overridable Function GeneraNumCommeca(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                               ByVal lNumdoc As Integer, ByVal nRiga As Integer, ByVal nTipobf As Integer, ByVal lConto As Integer, _
                                               ByVal strCodart As String, ByVal strDescr As String, ByVal strDesint As String, ByVal strNote As String, _
                                               ByVal strData As String, ByRef strSubcommeca As String, ByVal strTipo As String, ByRef strCommesaR As String, _
                                               ByRef strEsito As String) As Integer
    Try
      strEsito = ""
      Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT MAX(co_comme) AS maxnum FROM commess WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
      Dim lComme As Integer = 1
      If dtt.Rows.Count > 0 AndAlso Not IsDBNull(dtt.Rows(0)!maxnum) Then lComme = NTSCInt(dtt.Rows(0)!maxnum) + 1
      Dim strDes As String = NTSCStr(strDescr).Trim
      If strDes = "" Then strDes = strTipork & " " & nAnno.ToString & "/" & NTSCStr(strSerie).Trim & "/" & lNumdoc.ToString & If(nRiga > 0, " riga " & nRiga.ToString, "")
      ocldBase.ExecutePar("INSERT INTO commess (codditt, co_comme, co_descr1, co_descr2, co_conto, co_note) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", CLE__APP.DBTIPO.DBAZI, _
                          strDitta, lComme, strDes, NTSCStr(strDesint).Trim, lConto, NTSCStr(strNote).Trim & If(NTSCStr(strData).Trim <> "", " (" & strData & ")", ""))
      strCommesaR = strDes
      strSubcommeca = "0"
      Return lComme
    Catch ex As Exception
      strEsito = ex.Message
      Return 0
    End Try
  End Function
End Class
