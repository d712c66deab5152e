Option Strict Off
Option Explicit On

''' <summary>
''' The posting of sales documents to the journal (BEVEPNFA), on CLDVEPNFA: ElaboraSingoloDoc posts
''' one invoice as the documents program saves it: the customer's account in debit for the total,
''' the revenue account of the document's counterpart (tabcove) in credit for its taxable amounts,
''' the VAT account of the posting causal (tabcauc, from the document's type, tabtpbf) in credit
''' for its tax; the lines are numbered with the journal counter (tabnuma "PN" of the year) and the
''' document takes the entry's date and number (tm_flcont, tm_datregef, tm_numregef). A document
''' posted before has its old entry taken off first. What stops a posting is written to the run log
''' (LogFileName) and LogError is set.
''' </summary>
Partial Public Class CLEVEPNFA
  Inherits CLE__BASN

  Public oCldPnfa As CLDVEPNFA

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEPNFA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldPnfa = CType(ocldBase, CLDVEPNFA)
    If strDittaCorrente = "" Then strDittaCorrente = App.Ditta
    Return True
  End Function

  ''' <summary>Init as the callers make it: the application, the script engine and the common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, Optional ByVal strTabella As String = "") As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  Private Sub Errore(ByVal strMsg As String)
    LogWrite(strMsg, True)
    LogError = True
  End Sub

  ''' <summary>
  ''' Posts document strTipork/nAnno/strSerie/lNumdoc of the current company with entry date
  ''' strDatreg and year of competence nEscomp (0: the entry's year); bModifica: the document was
  ''' posted before. strProg names the calling program in the log. True when posted; False, with
  ''' LogError set and the reason in the log, when it can't be.
  ''' </summary>
  Public Overridable Function ElaboraSingoloDoc(ByVal strProg As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                ByVal lNumdoc As Integer, ByVal strDatreg As String, ByVal nEscomp As Integer, ByVal bModifica As Boolean) As Boolean
    Dim dbConn As System.Data.Common.DbConnection = Nothing
    Try
      LogError = False
      Dim strDoc As String = strTipork & " " & nAnno & "/" & strSerie & "/" & lNumdoc
      LogStart("BSVEPNFA", oApp.Tr(Me, 134015000000000001, "Contabilizzazione documento |" & strDoc & "| (|" & strProg & "|)"), False)
      Dim dttTm As DataTable = oCldPnfa.OpenRecordsetPar("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
                                                         DBTIPO.DBAZI, strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc)
      If dttTm.Rows.Count = 0 Then
        Errore(oApp.Tr(Me, 134015000000000002, "Documento |" & strDoc & "| inesistente."))
        Return False
      End If
      Dim dtrTm As DataRow = dttTm.Rows(0)
      Dim lConto As Integer = NTSCInt(dtrTm("tm_conto"))
      Dim dttTpbf As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tabcauc.* FROM tabtpbf INNER JOIN tabcauc ON tabcauc.tb_codcauc = tabtpbf.tb_codcauc" &
                                                           " WHERE tabtpbf.codditt = @p0 AND tabtpbf.tb_codtpbf = @p1", DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dtrTm("tm_tipobf")))
      Dim dttCove As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tb_concove FROM tabcove WHERE codditt = @p0 AND tb_codcove = @p1", DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dtrTm("tm_controp")))
      If lConto = 0 Then Errore(oApp.Tr(Me, 134015000000000003, "Documento |" & strDoc & "|: conto del cliente non indicato."))
      If dttTpbf.Rows.Count = 0 Then Errore(oApp.Tr(Me, 134015000000000004, "Documento |" & strDoc & "|: il tipo bolla/fattura |" & NTSCInt(dtrTm("tm_tipobf")) & "| non ha una causale contabile."))
      If dttCove.Rows.Count = 0 OrElse NTSCInt(dttCove.Rows(0)("tb_concove")) = 0 Then Errore(oApp.Tr(Me, 134015000000000005, "Documento |" & strDoc & "|: la contropartita |" & NTSCInt(dtrTm("tm_controp")) & "| non ha un conto di ricavo."))
      If LogError Then Return False
      Dim nCausale As Integer = NTSCInt(dttTpbf.Rows(0)("tb_codcauc"))
      Dim lContoIva As Integer = NTSCInt(dttTpbf.Rows(0)("tb_contiva"))
      Dim lContoRic As Integer = NTSCInt(dttCove.Rows(0)("tb_concove"))
      Dim dImponib As Decimal = 0, dImposta As Decimal = 0
      For i As Integer = 1 To 8
        dImponib += NTSCDec(dtrTm("tm_imponib_" & i))
        dImposta += NTSCDec(dtrTm("tm_imposta_" & i))
      Next
      If dImposta <> 0 AndAlso lContoIva = 0 Then
        Errore(oApp.Tr(Me, 134015000000000006, "Documento |" & strDoc & "|: la causale |" & nCausale & "| non ha il conto IVA."))
        Return False
      End If
      Dim dTotale As Decimal = NTSCDec(dtrTm("tm_totdoc"))
      If dTotale <> dImponib + dImposta Then
        Errore(oApp.Tr(Me, 134015000000000007, "Documento |" & strDoc & "|: il totale |" & dTotale & "| non è pari a imponibile più imposta (|" & (dImponib + dImposta) & "|)."))
        Return False
      End If

      Dim dtDatreg As Date = NTSCDate(strDatreg)
      If nEscomp = 0 Then nEscomp = dtDatreg.Year
      dbConn = oCldPnfa.ApriDB()
      oCldPnfa.ApriTrans(dbConn)
      If bModifica AndAlso NTSCInt(dtrTm("tm_numregef")) <> 0 Then
        oCldPnfa.ExecuteParConn("DELETE FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2", dbConn,
                                strDittaCorrente, NTSCDate(dtrTm("tm_datregef")), NTSCInt(dtrTm("tm_numregef")))
      End If
      Dim strErr As String = ""
      Dim lNumreg As Integer = oCldPnfa.LegNuma(strDittaCorrente, "PN", " ", dtDatreg.Year, True, dbConn)
      oCldPnfa.AggNuma(strDittaCorrente, "PN", " ", dtDatreg.Year, lNumreg, True, True, strErr, dbConn)
      Dim strDescr As String = "Doc. " & strTipork & " n. " & lNumdoc & If(strSerie.Trim <> "", "/" & strSerie, "") & " del " & NTSCDate(dtrTm("tm_datdoc")).ToShortDateString
      Dim nRiga As Integer = 0
      Dim Riga = Sub(lCnt As Integer, strDarAve As String, dImp As Decimal, lContocf As Integer)
                   If dImp = 0 Then Exit Sub
                   nRiga += 1
                   oCldPnfa.ExecuteParConn("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_darave, pn_importo, pn_dare, pn_avere," &
                                           " pn_descr, pn_escomp, pn_integr, pn_contocf, pn_datdoc, pn_numdoc, pn_alfdoc, pn_tmtipork, pn_tmanno, pn_tmserie, pn_tmnumdoc, pn_opnome)" &
                                           " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, 'N', @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20)", dbConn,
                                           strDittaCorrente, dtDatreg, lNumreg, nRiga, lCnt, nCausale, strDarAve, Math.Abs(dImp),
                                           If(strDarAve = "D", Math.Abs(dImp), 0D), If(strDarAve = "A", Math.Abs(dImp), 0D), strDescr, nEscomp, lContocf,
                                           NTSCDate(dtrTm("tm_datdoc")), lNumdoc, strSerie, strTipork, nAnno, strSerie, lNumdoc, oApp.User.Nome)
                 End Sub
      ' A credit note (total below zero) swaps the sides.
      Dim bNota As Boolean = dTotale < 0
      Riga(lConto, If(bNota, "A", "D"), dTotale, 0)
      Riga(lContoRic, If(bNota, "D", "A"), dImponib, lConto)
      Riga(lContoIva, If(bNota, "D", "A"), dImposta, lConto)
      oCldPnfa.ExecuteParConn("UPDATE testmag SET tm_flcont = 'S', tm_datregef = @p5, tm_numregef = @p6 WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2" &
                              " AND tm_serie = @p3 AND tm_numdoc = @p4", dbConn, strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, dtDatreg, lNumreg)
      oCldPnfa.ChiudiTrans()
      LogWrite(oApp.Tr(Me, 134015000000000008, "Documento |" & strDoc & "| contabilizzato: registrazione |" & lNumreg & "| del |" & dtDatreg.ToShortDateString & "|."), False)
      Return True
    Catch ex As Exception
      If oCldPnfa IsNot Nothing AndAlso oCldPnfa.IsInTrans Then oCldPnfa.AnnullaTrans()
      Errore(ex.Message)
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    Finally
      If dbConn IsNot Nothing Then dbConn.Close()
      LogStop()
    End Try
  End Function
End Class
