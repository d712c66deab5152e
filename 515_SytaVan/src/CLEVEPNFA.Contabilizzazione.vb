Option Strict Off
Option Explicit On

''' <summary>
''' The batch posting of the professional-billing documents (the FRMPAPNPA screen, BNPAPNPA):
''' the selection the screen hands over (fields below), edEscomp_Validated / edTipobf_Validated for
''' its editors, and Elabora, which posts every document of the selection with ElaboraSingoloDoc.
''' Document types of the selection (strTiporks, "1;3" ...): 1 invoice and invoice on account
''' (tm_tipork 1 and 6), 2 credit note/reversal, 3 fee notice, 4 credit note, 5 receipt.
''' </summary>
Partial Public Class CLEVEPNFA
  Public bInt As Boolean = False
  Public nEscomp As Integer = 0
  Public strDatregForm As String = ""
  Public strTiporks As String = ""
  Public bDerogaIva As Boolean = False
  Public strDtcomivaForm As String = ""
  Public bAutorizzato As Boolean = False
  Public nAnnoDoc As Integer = 0
  Public strDatdocDa As String = ""
  Public strDatdocA As String = ""
  Public strSeriedocDa As String = " "
  Public strSeriedocA As String = "Z"
  Public lNumdocDa As Integer = 0
  Public lNumdocA As Integer = 999999999
  Public nTipobf As Integer = 0
  Public bRielab As Boolean = False
  Public bIncassi As Boolean = False
  Public bCa As Boolean = False
  Public bContIncDDT As Boolean = False
  Public bContCompensDDT As Boolean = False
  Public bContCompensNoteAcc As Boolean = False
  Public bBnrepnco As Boolean = False
  Public strPrgParent As String = ""

  ''' <summary>Financial year nCodesco (tabesco) of the company: its description in strDescr; 0 is none.</summary>
  Public Overridable Function edEscomp_Validated(ByVal nCodesco As Integer, ByRef strDescr As String) As Boolean
    Try
      strDescr = ""
      If nCodesco = 0 Then Return True
      Dim dtt As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tb_desesco FROM tabesco WHERE codditt = @p0 AND tb_codesco = @p1", DBTIPO.DBAZI, strDittaCorrente, nCodesco)
      If dtt.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134015000000000101, "Esercizio |" & nCodesco & "| inesistente.")))
        Return False
      End If
      strDescr = NTSCStr(dtt.Rows(0)("tb_desesco"))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Document type nCodtpbf (tabtpbf) of the company: its description in strDescr; 0 is all types.</summary>
  Public Overridable Function edTipobf_Validated(ByVal nCodtpbf As Integer, ByRef strDescr As String) As Boolean
    Try
      strDescr = ""
      If nCodtpbf = 0 Then Return True
      Dim dtt As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tb_destpbf FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = @p1", DBTIPO.DBAZI, strDittaCorrente, nCodtpbf)
      If dtt.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134015000000000102, "Tipo bolla/fattura |" & nCodtpbf & "| inesistente.")))
        Return False
      End If
      strDescr = NTSCStr(dtt.Rows(0)("tb_destpbf"))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Posts every document of the selection (year nAnnoDoc, types strTiporks, series, numbers, dates,
  ''' type of document nTipobf; those posted before only with bRielab) on date strDatregForm, year of
  ''' competence nEscomp; bInt marks the entries as supplementary, bDerogaIva gives them the VAT date
  ''' strDtcomivaForm. What stops a document goes to the run log (strPrgParent, LogFileName) with
  ''' LogError set; the others are posted. False when the selection itself is refused.
  ''' </summary>
  Public Overridable Function Elabora() As Boolean
    Try
      LogError = False
      Dim lstTipork As New List(Of String)
      For Each strT As String In strTiporks.Split(";"c)
        Select Case strT.Trim
          Case "1" : lstTipork.Add("1") : lstTipork.Add("6")
          Case "2", "3", "4", "5" : lstTipork.Add(strT.Trim)
        End Select
      Next
      Dim strErr As String = ""
      If lstTipork.Count = 0 Then
        strErr = oApp.Tr(Me, 134015000000000103, "Selezionare almeno un tipo di documento da elaborare")
      ElseIf strDatregForm.Trim <> "" AndAlso Not IsDate(strDatregForm) Then
        strErr = oApp.Tr(Me, 134015000000000104, "Indicare una data di registrazione valida")
      ElseIf nAnnoDoc = 0 Then
        strErr = oApp.Tr(Me, 134015000000000105, "Indicare l'anno dei documenti da contabilizzare")
      ElseIf bDerogaIva AndAlso Not IsDate(strDtcomivaForm) Then
        strErr = oApp.Tr(Me, 134015000000000106, "Indicare una data di competenza IVA valida")
      End If
      If strErr <> "" Then
        ThrowRemoteEvent(New NTSEventArgs("", strErr))
        Return False
      End If

      Dim lstPar As New List(Of Object) From {strDittaCorrente, nAnnoDoc, strSeriedocDa, strSeriedocA, lNumdocDa, If(lNumdocA = 0, 999999999, lNumdocA)}
      Dim strSql As String = "SELECT tm_tipork, tm_serie, tm_numdoc, tm_flcont FROM testmag WHERE codditt = @p0 AND tm_anno = @p1" &
                             " AND tm_serie >= @p2 AND tm_serie <= @p3 AND tm_numdoc >= @p4 AND tm_numdoc <= @p5 AND tm_tipork IN ("
      For i As Integer = 0 To lstTipork.Count - 1
        strSql &= If(i > 0, ", ", "") & "@p" & lstPar.Count
        lstPar.Add(lstTipork(i))
      Next
      strSql &= ")"
      If IsDate(strDatdocDa) Then strSql &= " AND tm_datdoc >= @p" & lstPar.Count : lstPar.Add(CDate(strDatdocDa).Date)
      If IsDate(strDatdocA) Then strSql &= " AND tm_datdoc <= @p" & lstPar.Count : lstPar.Add(CDate(strDatdocA).Date)
      If nTipobf <> 0 Then strSql &= " AND tm_tipobf = @p" & lstPar.Count : lstPar.Add(nTipobf)
      If Not bRielab Then strSql &= " AND COALESCE(tm_flcont, 'N') <> 'S'"
      Dim dttDoc As DataTable = oCldPnfa.OpenRecordsetPar(strSql & " ORDER BY tm_datdoc, tm_tipork, tm_serie, tm_numdoc", DBTIPO.DBAZI, lstPar.ToArray)

      ' ElaboraSingoloDoc keeps a log of its own per document: what it writes for the documents it
      ' refuses is gathered into the run's log.
      Dim lstLog As New List(Of String)
      Dim nOk As Integer = 0, nKo As Integer = 0
      For Each dtrD As DataRow In dttDoc.Rows
        Dim strTipork As String = NTSCStr(dtrD("tm_tipork")), strSerie As String = NTSCStr(dtrD("tm_serie")), lNumdoc As Integer = NTSCInt(dtrD("tm_numdoc"))
        ThrowRemoteEvent(New NTSEventArgs("AGGIOLABEL", oApp.Tr(Me, 134015000000000108, "Contabilizzazione documento |" & strTipork & " " & nAnnoDoc & "/" & strSerie & "/" & lNumdoc & "|")))
        If ElaboraSingoloDoc(If(strPrgParent = "", "BNPAPNPA", strPrgParent), strTipork, nAnnoDoc, strSerie, lNumdoc, strDatregForm, nEscomp, NTSCStr(dtrD("tm_flcont")) = "S") Then
          nOk += 1
          If bInt OrElse bDerogaIva Then
            Dim dttTm As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tm_datregef, tm_numregef FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
                                                               DBTIPO.DBAZI, strDittaCorrente, strTipork, nAnnoDoc, strSerie, lNumdoc)
            Dim dtReg As Date = NTSCDate(dttTm.Rows(0)("tm_datregef")), lNumreg As Integer = NTSCInt(dttTm.Rows(0)("tm_numregef"))
            If bInt Then oCldPnfa.ExecutePar("UPDATE prinot SET pn_integr = 'S' WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2", DBTIPO.DBAZI, strDittaCorrente, dtReg, lNumreg)
            If bInt Then oCldPnfa.ExecutePar("UPDATE moviva SET mi_integr = 'S' WHERE codditt = @p0 AND mi_datreg = @p1 AND mi_numreg = @p2", DBTIPO.DBAZI, strDittaCorrente, dtReg, lNumreg)
            If bDerogaIva Then oCldPnfa.ExecutePar("UPDATE prinot SET pn_dtcomiva = @p3 WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2", DBTIPO.DBAZI,
                                                   strDittaCorrente, dtReg, lNumreg, CDate(strDtcomivaForm).Date)
            If bDerogaIva Then oCldPnfa.ExecutePar("UPDATE moviva SET mi_dtcomiva = @p3 WHERE codditt = @p0 AND mi_datreg = @p1 AND mi_numreg = @p2", DBTIPO.DBAZI,
                                                   strDittaCorrente, dtReg, lNumreg, CDate(strDtcomivaForm).Date)
          End If
        Else
          nKo += 1
          If LogFileName <> "" AndAlso IO.File.Exists(LogFileName) Then
            For Each strRiga As String In IO.File.ReadAllLines(LogFileName)
              If Not strRiga.StartsWith("---") AndAlso Not strRiga.StartsWith("Operazione ") AndAlso Not strRiga.StartsWith("Contabilizzazione documento") Then lstLog.Add(strRiga)
            Next
          End If
        End If
      Next

      LogStart(If(strPrgParent = "", "BNPAPNPA", strPrgParent).Replace("BN", "BS"), oApp.Tr(Me, 134015000000000109, "Contabilizzazione documenti dell'anno |" & nAnnoDoc & "|"), False)
      For Each strRiga As String In lstLog
        LogWrite(strRiga, True)
      Next
      LogWrite(oApp.Tr(Me, 134015000000000110, "Documenti contabilizzati: |" & nOk & "|; non contabilizzati: |" & nKo & "|."), False)
      LogStop()
      LogError = nKo > 0 OrElse lstLog.Count > 0
      ThrowRemoteEvent(New NTSEventArgs("AGGIOLABEL", ""))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
