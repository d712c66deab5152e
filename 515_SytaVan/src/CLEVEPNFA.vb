Option Strict Off
Option Explicit On

''' <summary>
''' The posting of sales documents to the journal (BEVEPNFA), on CLDVEPNFA: ElaboraSingoloDoc posts
''' one invoice as the documents program saves it: the customer's account in debit for the total,
''' the revenue account of the document's counterpart (tabcove) in credit for its taxable amounts,
''' the VAT account of the posting causal (tabcauc, from the document's type, tabtpbf) in credit
''' for its tax, one VAT line per VAT code (pn_codiva, pn_imponib ... and its moviva line on the
''' causal's VAT register); the customer's item gets the document's due dates (scaden). The lines
''' are numbered with the journal counter (tabnuma "PN" of the year) and the document takes the
''' entry's date and number (tm_flcont, tm_datregef, tm_numregef); with bIncassi a document paid in
''' cash (its tabpaga's cash account) gets its receipt entry too (tm_datregin, tm_numrgin), which
''' settles its due dates. A document posted before has its old entries and due dates taken off first. What stops a posting is written to the run log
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
  ''' strDatreg (blank: the document's date) and year of competence nEscomp (0: the entry's year);
  ''' bModifica: the document was posted before. strProg names the calling program in the log. True
  ''' when posted; False, with LogError set and the reason in the log, when it can't be.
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
      ' The VAT register of the causal (tb_tipreg, tb_numregi; sales when its type is not given).
      Dim strTregiva As String = NTSCStr(dttTpbf.Rows(0)("tb_tipreg")).Trim
      If strTregiva = "" Then strTregiva = "V"
      Dim nRegiva As Integer = NTSCInt(dttTpbf.Rows(0)("tb_numregi"))
      ' The VAT of each code of the document: code, taxable, tax, with its rate and non-deductible share (tabciva).
      Dim lstIva As New List(Of Object())
      Dim dImponib As Decimal = 0, dImposta As Decimal = 0
      For i As Integer = 1 To 8
        Dim dImp As Decimal = NTSCDec(dtrTm("tm_imponib_" & i)), dIva As Decimal = NTSCDec(dtrTm("tm_imposta_" & i))
        dImponib += dImp
        dImposta += dIva
        If dImp = 0 AndAlso dIva = 0 Then Continue For
        Dim nCodiva As Integer = NTSCInt(dtrTm("tm_codiva_" & i))
        Dim dttCiva As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tb_aliq, tb_inded FROM tabciva WHERE tb_codciva = @p0", DBTIPO.DBAZI, nCodiva)
        lstIva.Add(New Object() {nCodiva, dImp, dIva, If(dttCiva.Rows.Count > 0, NTSCDec(dttCiva.Rows(0)("tb_aliq")), 0D), If(dttCiva.Rows.Count > 0, NTSCDec(dttCiva.Rows(0)("tb_inded")), 0D)})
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
      ' The receipt (a credit note: the payment) asked by the screen is posted when the document's
      ' payment term (tabpaga) is paid in cash: on its cash account, with its causal.
      Dim lContoCassa As Integer = 0, nCausaleInc As Integer = 0
      If bIncassi Then
        Dim dttPaga As DataTable = oCldPnfa.OpenRecordsetPar("SELECT tb_concassp, tb_codcauc FROM tabpaga WHERE tb_codpaga = @p0", DBTIPO.DBAZI, NTSCInt(dtrTm("tm_codpaga")))
        If dttPaga.Rows.Count > 0 Then lContoCassa = NTSCInt(dttPaga.Rows(0)("tb_concassp")) : nCausaleInc = NTSCInt(dttPaga.Rows(0)("tb_codcauc"))
        If lContoCassa <> 0 AndAlso nCausaleInc = 0 Then
          Errore(oApp.Tr(Me, 134015000000000009, "Documento |" & strDoc & "|: il pagamento |" & NTSCInt(dtrTm("tm_codpaga")) & "| non ha la causale dell'incasso."))
          Return False
        End If
      End If

      Dim dtDatreg As Date = If(IsDate(strDatreg), NTSCDate(strDatreg), NTSCDate(dtrTm("tm_datdoc")))
      If nEscomp = 0 Then nEscomp = dtDatreg.Year
      dbConn = oCldPnfa.ApriDB()
      oCldPnfa.ApriTrans(dbConn)
      If bModifica AndAlso NTSCInt(dtrTm("tm_numregef")) <> 0 Then
        ' The old entry with its VAT lines, the receipt posted with it and the due dates of the document go.
        For Each strTab As String In New String() {"prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2", "moviva WHERE codditt = @p0 AND mi_datreg = @p1 AND mi_numreg = @p2"}
          oCldPnfa.ExecuteParConn("DELETE FROM " & strTab, dbConn, strDittaCorrente, NTSCDate(dtrTm("tm_datregef")), NTSCInt(dtrTm("tm_numregef")))
        Next
        If NTSCInt(dtrTm("tm_numrgin")) <> 0 Then oCldPnfa.ExecuteParConn("DELETE FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2", dbConn,
                                                                            strDittaCorrente, NTSCDate(dtrTm("tm_datregin")), NTSCInt(dtrTm("tm_numrgin")))
        oCldPnfa.ExecuteParConn("DELETE FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 AND sc_alfpar = @p3 AND sc_numpar = @p4", dbConn,
                                strDittaCorrente, lConto, nAnno, strSerie, lNumdoc)
      End If
      Dim strErr As String = ""
      Dim lNumreg As Integer = oCldPnfa.LegNuma(strDittaCorrente, "PN", " ", dtDatreg.Year, True, dbConn)
      oCldPnfa.AggNuma(strDittaCorrente, "PN", " ", dtDatreg.Year, lNumreg, True, True, strErr, dbConn)
      Dim strDescr As String = "Doc. " & strTipork & " n. " & lNumdoc & If(strSerie.Trim <> "", "/" & strSerie, "") & " del " & NTSCDate(dtrTm("tm_datdoc")).ToShortDateString
      Dim nRiga As Integer = 0, lReg As Integer = lNumreg, nCau As Integer = nCausale
      ' A line of entry lReg; the customer's line (lContocf 0) carries the document's item (year,
      ' series, number) with its due dates, a VAT line (oIva) its code, rate, taxable and register.
      Dim Riga = Sub(lCnt As Integer, strDarAve As String, dImp As Decimal, lContocf As Integer, oIva As Object())
                   If dImp = 0 Then Exit Sub
                   nRiga += 1
                   Dim bCf As Boolean = lContocf = 0
                   oCldPnfa.ExecuteParConn("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_darave, pn_importo, pn_dare, pn_avere," &
                                           " pn_descr, pn_escomp, pn_integr, pn_contocf, pn_datdoc, pn_numdoc, pn_alfdoc, pn_tmtipork, pn_tmanno, pn_tmserie, pn_tmnumdoc, pn_opnome," &
                                           " pn_annpar, pn_alfpar, pn_numpar, pn_scadenz, pn_codiva, pn_aliqiva, pn_indetr, pn_imponib, pn_tregiva, pn_nregiva, pn_numpro, pn_dtcomiva, pn_rigaiva)" &
                                           " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, 'N', @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20," &
                                           " @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33)", dbConn,
                                           strDittaCorrente, dtDatreg, lReg, nRiga, lCnt, nCau, strDarAve, Math.Abs(dImp),
                                           If(strDarAve = "D", Math.Abs(dImp), 0D), If(strDarAve = "A", Math.Abs(dImp), 0D), strDescr, nEscomp, lContocf,
                                           NTSCDate(dtrTm("tm_datdoc")), lNumdoc, strSerie, strTipork, nAnno, strSerie, lNumdoc, oApp.User.Nome,
                                           If(bCf, nAnno, 0), If(bCf, strSerie, " "), If(bCf, lNumdoc, 0), If(bCf, "S", "N"),
                                           If(oIva Is Nothing, 0, oIva(0)), If(oIva Is Nothing, 0D, oIva(3)), If(oIva Is Nothing, 0D, oIva(4)), If(oIva Is Nothing, 0D, Math.Abs(CDec(oIva(1)))),
                                           If(oIva Is Nothing, " ", strTregiva), If(oIva Is Nothing, 0, nRegiva), If(oIva Is Nothing, 0, lNumdoc),
                                           If(oIva Is Nothing, CObj(DBNull.Value), dtDatreg), If(oIva Is Nothing, 0, 1))
                 End Sub
      ' A credit note (total below zero) swaps the sides.
      Dim bNota As Boolean = dTotale < 0
      Riga(lConto, If(bNota, "A", "D"), dTotale, 0, Nothing)
      Riga(lContoRic, If(bNota, "D", "A"), dImponib, lConto, Nothing)
      Dim nRigaIva As Integer = 0
      For Each oIva As Object() In lstIva
        Riga(lContoIva, If(bNota, "D", "A"), CDec(oIva(2)), lConto, oIva)
        ' The VAT book's line of the code (moviva), read by the VAT settlement: sales in credit, with the sign of the credit.
        nRigaIva += 1
        oCldPnfa.ExecuteParConn("INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, mi_rigareg, mi_datreg3, mi_dtcomiva, mi_tregiva, mi_nregiva, mi_codiva, mi_aliqiva," &
                                " mi_indetr, mi_conto, mi_contocf, mi_imponib, mi_importo, mi_darave, mi_integr, mi_tipoivaed, mi_causale, mi_datdoc, mi_numdoc, mi_alfdoc," &
                                " mi_numpro, mi_annpar, mi_alfpar, mi_numpar, mi_escomp)" &
                                " VALUES (@p0, @p1, @p2, @p3, @p4, @p1, @p1, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, 'N', ' ', @p15, @p16, @p17, @p18, @p17, @p19, @p18, @p17, @p20)", dbConn,
                                strDittaCorrente, dtDatreg, lNumreg, nRigaIva, nRiga, strTregiva, nRegiva, oIva(0), oIva(3), oIva(4), lContoIva, lConto,
                                -CDec(oIva(1)), -CDec(oIva(2)), If(bNota, "D", "A"), nCausale, NTSCDate(dtrTm("tm_datdoc")), lNumdoc, strSerie, nAnno, nEscomp)
      Next
      ' The due dates of the document (tm_datsca_N, tm_impsca_N), or one on the document's date for its total.
      Dim lstScad As New List(Of Object())
      For i As Integer = 1 To 8
        If NTSCDec(dtrTm("tm_impsca_" & i)) <> 0 Then lstScad.Add(New Object() {NTSCDate(dtrTm("tm_datsca_" & i)), NTSCDec(dtrTm("tm_impsca_" & i)), NTSCInt(dtrTm("tm_tippaga_" & i))})
      Next
      If lstScad.Count = 0 AndAlso dTotale <> 0 Then lstScad.Add(New Object() {NTSCDate(dtrTm("tm_datdoc")), dTotale, 0})
      For i As Integer = 0 To lstScad.Count - 1
        oCldPnfa.ExecuteParConn("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr, sc_datsca, sc_importo, sc_darave, sc_flsaldato," &
                                " sc_codpaga, sc_tippaga, sc_datreg, sc_numreg, sc_causale, sc_datdoc, sc_numdoc, sc_alfdoc, sc_descr, sc_insolu, sc_opnome)" &
                                " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'N', @p6, @p7, @p8, 'N', @p9, @p10, @p11, @p12, @p13, @p14, @p4, @p3, @p15, 'N', @p16)", dbConn,
                                strDittaCorrente, lConto, nAnno, strSerie, lNumdoc, i + 1, lstScad(i)(0), Math.Abs(CDec(lstScad(i)(1))), If(bNota, "A", "D"),
                                NTSCInt(dtrTm("tm_codpaga")), lstScad(i)(2), dtDatreg, lNumreg, nCausale, NTSCDate(dtrTm("tm_datdoc")), strDescr, oApp.User.Nome)
      Next
      oCldPnfa.ExecuteParConn("UPDATE testmag SET tm_flcont = 'S', tm_datregef = @p5, tm_numregef = @p6, tm_datregin = NULL, tm_numrgin = 0 WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2" &
                              " AND tm_serie = @p3 AND tm_numdoc = @p4", dbConn, strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, dtDatreg, lNumreg)
      If lContoCassa <> 0 AndAlso dTotale <> 0 Then
        ' The receipt: its own entry, the cash account against the customer's item, which it settles.
        lReg = oCldPnfa.LegNuma(strDittaCorrente, "PN", " ", dtDatreg.Year, True, dbConn)
        oCldPnfa.AggNuma(strDittaCorrente, "PN", " ", dtDatreg.Year, lReg, True, True, strErr, dbConn)
        nRiga = 0 : nCau = nCausaleInc
        Riga(lContoCassa, If(bNota, "A", "D"), dTotale, lConto, Nothing)
        Riga(lConto, If(bNota, "D", "A"), dTotale, 0, Nothing)
        oCldPnfa.ExecuteParConn("UPDATE scaden SET sc_flsaldato = 'S', sc_dtsaldato = @p5, sc_rgsaldato = @p6 WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2" &
                                " AND sc_alfpar = @p3 AND sc_numpar = @p4 AND sc_integr = 'N'", dbConn, strDittaCorrente, lConto, nAnno, strSerie, lNumdoc, dtDatreg, lReg)
        oCldPnfa.ExecuteParConn("UPDATE testmag SET tm_datregin = @p5, tm_numrgin = @p6 WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2" &
                                " AND tm_serie = @p3 AND tm_numdoc = @p4", dbConn, strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, dtDatreg, lReg)
      End If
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
