Option Strict Off
Option Explicit On

''' <summary>
''' The automatic accruals of delivery notes (BEVEPNSX), on CLDVEPNFA: a delivery note not yet
''' invoiced is accrued as revenue (issued notes: invoices to issue) or cost (received notes:
''' invoices to receive). ElaboraSingoloDoc prepares the accrual entry of one note in the
''' document's DataSet (table PRINOTSTANZ, journal lines) that the documents' data class writes in
''' the same transaction as the note (CLDVEBOLL.ScriviStanziamentiAutomatici). The accounts and the
''' causal come from the options BSVEPNSX/OPZIONI (ContoFattureDaEmettere, ContoFattureDaRicevere,
''' CausaleStanziamenti, CausaleStornoStanziamenti), which the caller may change. What stops an
''' accrual is written to the run log (LogFileName) and LogError is set.
''' </summary>
Partial Public Class CLEVEPNSX
  Inherits CLE__BASN

  Public oCldPnsx As CLDVEPNFA
  Public lContoFattureDaEmettere As Integer = 0
  Public lContoFattureDaRicevere As Integer = 0
  Public nCausaleStanziamenti As Integer = 0
  Public nCausaleStornoStanziamenti As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEPNFA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldPnsx = CType(ocldBase, CLDVEPNFA)
    If strDittaCorrente = "" Then strDittaCorrente = App.Ditta
    lContoFattureDaEmettere = NTSCInt(oCldPnsx.GetSettingBusDitt(strDittaCorrente, "BSVEPNSX", "OPZIONI", ".", "ContoFattureDaEmettere", "0", " ", "0"))
    lContoFattureDaRicevere = NTSCInt(oCldPnsx.GetSettingBusDitt(strDittaCorrente, "BSVEPNSX", "OPZIONI", ".", "ContoFattureDaRicevere", "0", " ", "0"))
    nCausaleStanziamenti = NTSCInt(oCldPnsx.GetSettingBusDitt(strDittaCorrente, "BSVEPNSX", "OPZIONI", ".", "CausaleStanziamenti", "0", " ", "0"))
    nCausaleStornoStanziamenti = NTSCInt(oCldPnsx.GetSettingBusDitt(strDittaCorrente, "BSVEPNSX", "OPZIONI", ".", "CausaleStornoStanziamenti", "0", " ", "0"))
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
  ''' Prepares in ds (table PRINOTSTANZ) the accrual entry of delivery note strTipork/nAnno/strSerie/
  ''' lNumdoc of strDitta, whose header is ds's TESTA (et_ columns), dated strDataComp, with the
  ''' note's type nTipobf (a return, tb_flresocl 'S', swaps the sides). Issued notes (B) go to the
  ''' invoices to issue, received ones to the invoices to receive; the other side is the revenue or
  ''' cost account of the note's counterpart (tabcove). True when prepared (or nothing to accrue);
  ''' False, with LogError set and the reason in the log, when an account or the causal is missing.
  ''' </summary>
  Public Overridable Function ElaboraSingoloDoc(ByVal strProg As String, ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer,
                                                ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strDataComp As String, ByVal nTipobf As Integer,
                                                ByRef ds As DataSet) As Boolean
    Try
      LogError = False
      Dim strDoc As String = strTipork & " " & nAnno & "/" & strSerie & "/" & lNumdoc
      LogStart("BSVEPNSX", oApp.Tr(Me, 134016000000000001, "Stanziamento documento |" & strDoc & "| (|" & strProg & "|)"), False)
      If ds.Tables.Contains("PRINOTSTANZ") Then ds.Tables.Remove("PRINOTSTANZ")
      Dim dtrT As DataRow = ds.Tables("TESTA").Rows(0)
      Dim dImponib As Decimal = 0
      For i As Integer = 1 To 8
        If ds.Tables("TESTA").Columns.Contains("et_imponib_" & i) Then dImponib += NTSCDec(dtrT("et_imponib_" & i))
      Next
      If dImponib = 0 Then Return True
      Dim bEmesso As Boolean = ("BZ").Contains(strTipork)
      Dim lContoStanz As Integer = If(bEmesso, lContoFattureDaEmettere, lContoFattureDaRicevere)
      Dim dttCove As DataTable = oCldPnsx.OpenRecordsetPar("SELECT tb_concove, tb_concova FROM tabcove WHERE codditt = @p0 AND tb_codcove = @p1", DBTIPO.DBAZI, strDitta, NTSCInt(dtrT("et_controp")))
      Dim lContoCove As Integer = If(dttCove.Rows.Count = 0, 0, NTSCInt(dttCove.Rows(0)(If(bEmesso, "tb_concove", "tb_concova"))))
      If lContoStanz = 0 Then Errore(oApp.Tr(Me, 134016000000000002, "Documento |" & strDoc & "|: conto delle fatture da " & If(bEmesso, "emettere", "ricevere") & " non indicato (opzione BSVEPNSX)."))
      If nCausaleStanziamenti = 0 Then Errore(oApp.Tr(Me, 134016000000000003, "Documento |" & strDoc & "|: causale degli stanziamenti non indicata (opzione BSVEPNSX)."))
      If lContoCove = 0 Then Errore(oApp.Tr(Me, 134016000000000004, "Documento |" & strDoc & "|: la contropartita |" & NTSCInt(dtrT("et_controp")) & "| non ha il conto."))
      If LogError Then Return False
      Dim dttTpbf As DataTable = oCldPnsx.OpenRecordsetPar("SELECT tb_flresocl FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = @p1", DBTIPO.DBAZI, strDitta, nTipobf)
      Dim bReso As Boolean = dttTpbf.Rows.Count > 0 AndAlso NTSCStr(dttTpbf.Rows(0)("tb_flresocl")) = "S"
      ' Issued: the invoices to issue in debit, the revenue in credit; received the other way round.
      Dim strLatoStanz As String = If(bEmesso Xor bReso, "D", "A")
      Dim strLatoCove As String = If(strLatoStanz = "D", "A", "D")

      Dim dtData As Date = If(strDataComp.Trim = "", NTSCDate(dtrT("et_datdoc")), NTSCDate(strDataComp))
      Dim strErr As String = ""
      Dim lNumreg As Integer = oCldPnsx.LegNuma(strDitta, "PN", " ", dtData.Year, True)
      oCldPnsx.AggNuma(strDitta, "PN", " ", dtData.Year, lNumreg, True, True, strErr)
      Dim dtt As DataTable = oCldPnsx.OpenRecordset("SELECT * FROM prinot WHERE 1 = 0")
      dtt.TableName = "PRINOTSTANZ"
      dtt.Columns.Add("xx_tipocaus", GetType(String))
      dtt.Columns.Add("xx_contocaupes", GetType(String))
      Dim strDescr As String = "Stanz. doc. " & strTipork & " n. " & lNumdoc & If(strSerie.Trim <> "", "/" & strSerie, "") & " del " & NTSCDate(dtrT("et_datdoc")).ToShortDateString
      Dim nRiga As Integer = 0
      For Each oLato As Object() In New Object()() {New Object() {lContoStanz, strLatoStanz}, New Object() {lContoCove, strLatoCove}}
        nRiga += 1
        Dim dtr As DataRow = dtt.NewRow
        dtr("codditt") = strDitta : dtr("pn_datreg") = dtData : dtr("pn_numreg") = lNumreg : dtr("pn_riga") = nRiga
        dtr("pn_conto") = oLato(0) : dtr("pn_causale") = nCausaleStanziamenti : dtr("pn_darave") = oLato(1)
        dtr("pn_importo") = dImponib : dtr("pn_dare") = If(CStr(oLato(1)) = "D", dImponib, 0D) : dtr("pn_avere") = If(CStr(oLato(1)) = "A", dImponib, 0D)
        dtr("pn_descr") = strDescr : dtr("pn_escomp") = dtData.Year : dtr("pn_integr") = "N" : dtr("pn_contocf") = NTSCInt(dtrT("et_conto"))
        dtr("pn_tmtipork") = strTipork : dtr("pn_tmanno") = nAnno : dtr("pn_tmserie") = strSerie : dtr("pn_tmnumdoc") = lNumdoc
        dtr("pn_datdoc") = NTSCDate(dtrT("et_datdoc")) : dtr("pn_numdoc") = lNumdoc : dtr("pn_alfdoc") = strSerie : dtr("pn_opnome") = oApp.User.Nome
        dtr("xx_tipocaus") = "S" : dtr("xx_contocaupes") = lContoStanz.ToString
        dtt.Rows.Add(dtr)
      Next
      ds.Tables.Add(dtt)
      LogWrite(oApp.Tr(Me, 134016000000000005, "Documento |" & strDoc & "|: stanziamento di |" & dImponib & "| preparato (registrazione |" & lNumreg & "| del |" & dtData.ToShortDateString & "|)."), False)
      Return True
    Catch ex As Exception
      Errore(ex.Message)
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    Finally
      LogStop()
    End Try
  End Function
End Class
