Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' Generation of bills of exchange (effetti attivi) from customers' due dates, as the due-dates
''' program (162 CLECGSCAD.GeneraEffetto) asks for it: the selected due dates (dttBecgscad) of one
''' customer are closed by one registration (the customer in credit, the bills account in debit)
''' and replaced by one due date, the bill, of their total. Its data class is CLDCGSCAD (590).
''' </summary>
Public Class CLECGGNEF
  Inherits CLE__BASE

  Public oCldScad As CLDCGSCAD
  ''' <summary>One bill for all the due dates given (not one per due date).</summary>
  Public bScadEffUnica As Boolean = False
  ''' <summary>The due dates to bill (the columns of scaden, the descriptions as an_descr1, an_tipo, tb_tipmov, an_destpag).</summary>
  Public dttBecgscad As DataTable = Nothing
  Public dttAnaz As New DataTable
  Public nEscompCorr As Integer = 0
  Public strProgrammaChiamante As String = ""
  ''' <summary>The bill made by the last Elabora: year and number.</summary>
  Public nAnnoEff As Integer = 0
  Public lNumEff As Integer = 0

  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCGSCAD"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, "SCADEN", False, "", "")
    oCldScad = CType(ocldBase, CLDCGSCAD)
    Return True
  End Function

  ''' <summary>
  ''' The company's data (dttAnaz) and, from the accounting settings (tabpecg), the reason code of
  ''' the bills' registration (tb_cauraggef) and the bills account (tb_coneff).
  ''' </summary>
  Public Overridable Function LeggiDatiDitta(ByVal strDitta As String, ByRef nCauEffR As Integer, ByRef lCpAttivo As Integer) As Boolean
    Try
      strDittaCorrente = strDitta
      oCldScad.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", , dttAnaz)
      Dim ds As New DataSet
      oCldScad.LeggiTabellaSemplice(strDitta, "TABPECG", ds)
      If ds.Tables("TABPECG").Rows.Count > 0 Then
        nCauEffR = NTSCInt(ds.Tables("TABPECG").Rows(0)("tb_cauraggef"))
        lCpAttivo = NTSCInt(ds.Tables("TABPECG").Rows(0)("tb_coneff"))
      Else
        nCauEffR = 0
        lCpAttivo = 0
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Bills the due dates of dttBecgscad that strWhere picks (conditions joined by "§", after ";"
  ''' the calling program): registration strDatreg with reason nCausale (described strDescauc), the
  ''' bills account lCpAttivo in debit and the customer in credit item by item; the due dates are
  ''' marked paid by it and authorised, and one due date of the bill (its number from the counter
  ''' "EF" of the year) takes their total, falling due on the last of them. The other arguments
  ''' (print, bank, instalment range nRataDa-nRataA, currency, type) keep the caller's call form;
  ''' the instalment range picks the due dates.
  ''' </summary>
  Public Overridable Function Elabora(ByVal nCausale As Integer, ByVal lCpAttivo As Integer, ByVal strDatreg As String, ByVal bStampa As Boolean, _
                                      ByVal nBanca As Integer, ByVal strDescauc As String, ByVal nRataDa As Integer, ByVal nRataA As Integer, _
                                      ByVal strWhere As String, ByVal nCodvalu As Integer, ByVal strTipo As String) As Boolean
    Try
      Dim strFiltro As String = "sc_numrata >= " & nRataDa & " AND sc_numrata <= " & nRataA
      Dim strCond As String = strWhere.Split(";"c)(0)
      For Each s As String In strCond.Split("§"c)
        If s.Trim <> "" Then strFiltro &= " AND " & s.Trim
      Next
      Dim dtrSel() As DataRow = dttBecgscad.Select(strFiltro, "sc_datsca")
      If dtrSel.Length = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044700000000001, "Nessuna scadenza da cui generare l'effetto")))
        Return False
      End If
      If Not bScadEffUnica Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044700000000002, "Generazione di un effetto per scadenza non gestita")))
        Return False
      End If

      Dim dTot As Decimal = 0
      For Each dtr As DataRow In dtrSel
        dTot += NTSCDec(dtr("sc_importo"))
      Next
      Dim dtData As Date = NTSCDate(strDatreg)
      nAnnoEff = dtData.Year
      lNumEff = oCldScad.LegNuma(strDittaCorrente, "EF", " ", nAnnoEff)
      Dim strErr As String = ""
      oCldScad.AggNuma(strDittaCorrente, "EF", " ", nAnnoEff, lNumEff, True, True, strErr)
      Dim lNumreg As Integer = oCldScad.LegAggRegcDitt(strDittaCorrente, strDatreg)

      Dim dttPrinot As DataTable = Nothing
      oCldScad.GetTableStructure("PRINOT", False, dttPrinot)
      Dim nRiga As Integer = 0
      Dim lConto As Integer = NTSCInt(dtrSel(0)("sc_conto"))
      strIntegr = NTSCStr(dtrSel(0)("sc_integr"))
      ' The bills account in debit of the total, then the customer in credit item by item.
      RigaPrinot(dttPrinot, dtData, lNumreg, nRiga, nCausale, strDescauc, lCpAttivo, lConto, dTot, "D", 0, " ", 0)
      For Each dtr As DataRow In dtrSel
        RigaPrinot(dttPrinot, dtData, lNumreg, nRiga, nCausale, strDescauc, lConto, lCpAttivo, NTSCDec(dtr("sc_importo")), "A", _
                   NTSCInt(dtr("sc_annpar")), NTSCStr(dtr("sc_alfpar")), NTSCInt(dtr("sc_numpar")))
      Next

      Dim dttScad As DataTable = dttBecgscad.Clone
      For Each dtr As DataRow In dtrSel
        dttScad.ImportRow(dtr)
        Dim r As DataRow = dttScad.Rows(dttScad.Rows.Count - 1)
        If r.RowState = DataRowState.Added Then r.AcceptChanges()
        r("sc_flsaldato") = "S"
        r("sc_dtsaldato") = dtData
        r("sc_rgsaldato") = lNumreg
        r("sc_fldis") = "S"
        r("sc_dtdist") = dtData
        r("sc_opdist") = oApp.User.Nome
        r("sc_anneff") = nAnnoEff
        r("sc_numeff") = lNumEff
      Next
      ' The bill: one due date of the total, on the last date of those it replaces.
      dttScad.ImportRow(dtrSel(dtrSel.Length - 1))
      Dim e As DataRow = dttScad.Rows(dttScad.Rows.Count - 1)
      e.AcceptChanges()
      e.SetAdded()
      e("sc_annpar") = nAnnoEff
      e("sc_alfpar") = " "
      e("sc_numpar") = lNumEff
      e("sc_numrata") = 1
      e("sc_importo") = dTot
      e("sc_importoda") = dTot
      e("sc_impval") = 0
      e("sc_impvalda") = 0
      e("sc_causale") = nCausale
      e("sc_descr") = oApp.Tr(Me, 130044700000000003, "Effetto n. |" & lNumEff & "|/|" & nAnnoEff & "|")
      e("sc_datreg") = dtData
      e("sc_numreg") = lNumreg
      e("sc_flsaldato") = "N"
      e("sc_dtsaldato") = DBNull.Value
      e("sc_rgsaldato") = 0
      e("sc_fldis") = "N"
      e("sc_dtdist") = DBNull.Value
      e("sc_opdist") = ""
      e("sc_anneff") = nAnnoEff
      e("sc_numeff") = lNumEff
      e("sc_ultagg") = Date.Now.Date
      e("sc_opnome") = oApp.User.Nome

      If Not oCldScad.CompensaScadenze_GeneraReg(strDittaCorrente, dttPrinot, dttScad) Then Return False
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044700000000004, "Generato l'effetto n. |" & lNumEff & "|/|" & nAnnoEff & "| di |" & dTot.ToString(oApp.FormatImporti) & "|")))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private strIntegr As String = "N"

  Private Sub RigaPrinot(ByVal dtt As DataTable, ByVal dtData As Date, ByVal lNumreg As Integer, ByRef nRiga As Integer, ByVal nCausale As Integer, _
                         ByVal strDescauc As String, ByVal lConto As Integer, ByVal lControp As Integer, ByVal dImporto As Decimal, ByVal strDarave As String, _
                         ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer)
    Dim r As DataRow = dtt.NewRow
    nRiga += 1
    r("codditt") = strDittaCorrente
    r("pn_datreg") = dtData
    r("pn_numreg") = lNumreg
    r("pn_riga") = nRiga
    r("pn_escomp") = nEscompCorr
    r("pn_causale") = nCausale
    r("pn_descauc") = strDescauc
    r("pn_conto") = lConto
    r("pn_controp") = lControp
    r("pn_darave") = strDarave
    r("pn_dare") = If(strDarave = "D", dImporto, 0D)
    r("pn_avere") = If(strDarave = "A", dImporto, 0D)
    r("pn_importo") = If(strDarave = "D", dImporto, -dImporto)
    r("pn_impval") = 0
    r("pn_dareval") = 0
    r("pn_avereval") = 0
    r("pn_codvalu") = 0
    r("pn_cambio") = 0
    r("pn_annpar") = nAnnpar
    r("pn_alfpar") = strAlfpar
    r("pn_numpar") = lNumpar
    r("pn_partite") = If(lNumpar <> 0, "S", "N")
    r("pn_scadenz") = If(lNumpar <> 0, "S", "N")
    r("pn_integr") = strIntegr
    r("pn_descr") = oApp.Tr(Me, 130044700000000005, "Emissione effetto n. |" & lNumEff & "|")
    r("pn_dtcomiva") = dtData
    r("pn_dtvaluta") = dtData
    r("pn_ultagg") = Date.Now.Date
    r("pn_opnome") = oApp.User.Nome
    dtt.Rows.Add(r)
  End Sub
End Class
