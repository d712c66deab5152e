Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the predefined parametric prints (FRM__SPAF, BN__SPAF). A print format is a PARSTAF row
''' (pf_codform, its predefined query pf_codquery, title and default filters) with its columns in
''' PARSTCA (pfc_codform, pfc_riga: field, size, type, format); PARSTAFX holds the format's filters on
''' the additional customer data (anaext), its first two columns being the key (codditt, pfx_codform).
''' StampaDati writes the print lines into TTSTAF (instance lIITTstaf) through CLD__SPAF, fills in the
''' "#" total fields and the totals line, and for the grid splits the lines into dttDatiGriglia.
''' </summary>
Public Class CLE__SPAF
  Inherits CLE__BASE

  Public oCldSpaf As CLD__SPAF

  Public bGestAnaext As Boolean = False
  Public bModuloANG As Boolean = False
  Public bAggzzdcst As Boolean = False
  Public nDecSuPrzUn As Integer = 2

  ''' <summary>Instance ids of the temporary tables TTSTAF, TTARTPRO, TTARTPROX (from CLE__MENU.GetTblInstId).</summary>
  Public lIITTstaf As Integer = 0
  Public lIITTArtpro As Integer = 0
  Public lIITTArtprox As Integer = 0

  ''' <summary>Print format chosen (pf_codform), print date, dates of the accounting year (queries 14, 15).</summary>
  Public lCodform As Integer = 0
  Public strData As String = ""
  Public strDtineser As String = ""
  Public strDtfieser As String = ""

  ''' <summary>The heading line of the fields, handed to the report.</summary>
  Public strIntestazioneCampi As String = ""
  ''' <summary>Names of the "#" total fields of the last print, "|" separated.</summary>
  Public strSomma As String = ""

  ''' <summary>Row 0: the filters of the format (a copy of its PARSTAF row) as the user refined them.</summary>
  Public dttFiltri As New DataTable
  ''' <summary>Row 0: the filters on the additional customer data (PARSTAFX layout).</summary>
  Public dttFiltriX As New DataTable
  ''' <summary>The last print, one column per field of the format, for the grid.</summary>
  Public dttDatiGriglia As DataTable = Nothing

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BD__SPAF"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldSpaf = CType(ocldBase, CLD__SPAF)
    Return True
  End Function

  ''' <summary>The company of the print: the one the form set, else the operator's.</summary>
  Public Overridable ReadOnly Property Ditta() As String
    Get
      If strDittaCorrente <> "" Then Return strDittaCorrente
      Return oApp.Ditta
    End Get
  End Property

  ''' <summary>The print formats (pf_codform, Titolo "code - title"), in code order. False when there is none.</summary>
  Public Overridable Function CaricaCbParstaf(ByRef dtt As DataTable) As Boolean
    Try
      dtt = oCldSpaf.OpenRecordsetPar("SELECT pf_codform, pf_titstam FROM parstaf ORDER BY pf_codform", CLE__APP.DBTIPO.DBAZI)
      dtt.Columns.Add("Titolo", GetType(String))
      For Each dtr As DataRow In dtt.Rows
        dtr!Titolo = NTSCInt(dtr!pf_codform).ToString & " - " & NTSCStr(dtr!pf_titstam).Trim
      Next
      dtt.AcceptChanges()
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The PARSTAF row of the chosen format (lCodform). False when it doesn't exist.</summary>
  Public Overridable Function ApriParstaf(ByRef dtt As DataTable) As Boolean
    Try
      dtt = oCldSpaf.OpenRecordsetPar("SELECT * FROM parstaf WHERE pf_codform = @p0", CLE__APP.DBTIPO.DBAZI, lCodform)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The PARSTAFX row of the chosen format for the company. False when it has none.</summary>
  Public Overridable Function ApriParstafx(ByRef dtt As DataTable) As Boolean
    Try
      dtt = oCldSpaf.OpenRecordsetPar("SELECT * FROM parstafx WHERE codditt = @p0 AND pfx_codform = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lCodform)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Fills dttFiltri with the format's own filters, unless it already holds those of the chosen
  ''' format (the user's refinements stay). Without a format it stays empty.
  ''' </summary>
  Public Overridable Function ApriDataTableFiltri() As Boolean
    Dim dtt As DataTable = Nothing
    If dttFiltri.Rows.Count > 0 AndAlso dttFiltri.Columns.Contains("pf_codform") AndAlso _
       NTSCInt(dttFiltri.Rows(0)!pf_codform) = lCodform Then Return True
    If ApriParstaf(dtt) = False Then
      dttFiltri.Clear()
      Return False
    End If
    dttFiltri = dtt
    Return True
  End Function

  ''' <summary>As ApriDataTableFiltri, for the filters on the additional customer data.</summary>
  Public Overridable Function ApriDataTableFiltriX() As Boolean
    Dim dtt As DataTable = Nothing
    If dttFiltriX.Rows.Count > 0 AndAlso dttFiltriX.Columns.Contains("pfx_codform") AndAlso _
       NTSCInt(dttFiltriX.Rows(0)!pfx_codform) = lCodform Then Return True
    Dim bRet As Boolean = ApriParstafx(dtt)
    If dtt IsNot Nothing Then dttFiltriX = dtt
    Return bRet
  End Function

  ''' <summary>The columns of the chosen format (PARSTCA) in their order.</summary>
  Public Overridable Function ApriParstca() As DataTable
    Return oCldSpaf.OpenRecordsetPar("SELECT * FROM parstca WHERE pfc_codform = @p0 ORDER BY pfc_riga", CLE__APP.DBTIPO.DBAZI, lCodform)
  End Function

  ''' <summary>Offset of each column of the format in a print line (query 3 starts with the 9-digit account).</summary>
  Private Function Posizioni(ByVal dttParstca As DataTable, ByVal nCodquery As Integer, ByRef nLunghezza As Integer) As Integer()
    Dim nPos(dttParstca.Rows.Count - 1) As Integer
    nLunghezza = IIf(nCodquery = 3, 10, 0)
    For i As Integer = 0 To dttParstca.Rows.Count - 1
      nPos(i) = nLunghezza
      nLunghezza += NTSCInt(dttParstca.Rows(i)!pfc_size) + 1
    Next
    If nLunghezza > 0 Then nLunghezza -= 1
    Return nPos
  End Function

  ''' <summary>True when a line of the chosen format (fields and their separating blanks) is longer than 255 characters.</summary>
  Public Overridable Function LunghezzaCampiSuperioriA255() As Boolean
    Dim dttParstaf As DataTable = Nothing
    Dim nLunghezza As Integer = 0
    Try
      If ApriParstaf(dttParstaf) = False Then Return False
      Posizioni(ApriParstca(), NTSCInt(dttParstaf.Rows(0)!pf_codquery), nLunghezza)
      Return nLunghezza > 255
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Extracts the print of the chosen format into TTSTAF (instance lIITTstaf): fills TTARTPRO /
  ''' TTARTPROX first for the stock queries (14, 15), writes the lines (CLD__SPAF.RiempiTmpTable),
  ''' puts the value of the "#" total fields into them, adds the totals line when the format asks
  ''' for it (pf_statot "S"), and for the grid (bStampaSuGriglia) splits the lines into
  ''' dttDatiGriglia. False when the format doesn't exist or nothing is to be printed.
  ''' </summary>
  Public Overridable Function StampaDati(ByVal bStampaSuGriglia As Boolean) As Boolean
    Dim dttParstaf As DataTable = Nothing
    Dim dttParstca As DataTable = Nothing
    Dim dtrFiltriX As DataRow = Nothing
    Dim strTemp As String = ""
    Dim bEsistonoTotaliDcst As Boolean = False
    Try
      If ApriParstaf(dttParstaf) = False Then Return False
      dttParstca = ApriParstca()
      If dttParstca.Rows.Count = 0 Then Return False
      ApriDataTableFiltri()
      ApriDataTableFiltriX()
      If dttFiltri.Rows.Count = 0 Then Return False
      If dttFiltriX.Rows.Count > 0 Then dtrFiltriX = dttFiltriX.Rows(0)
      Dim nCodquery As Integer = NTSCInt(dttParstaf.Rows(0)!pf_codquery)

      ThrowRemoteEvent(New NTSEventArgs("RIEMPITMP:", ""))
      Select Case nCodquery
        Case 14, 15
          RiempiTTArtpro(dttFiltri.Rows(0))
      End Select

      If oCldSpaf.RiempiTmpTable(Ditta, dttParstaf.Rows(0), dttParstca, dttFiltri.Rows(0), dtrFiltriX, strIntestazioneCampi, _
                                 bGestAnaext, strData, lIITTstaf, lIITTArtpro, lIITTArtprox, bAggzzdcst, nDecSuPrzUn, _
                                 strSomma, strTemp, bEsistonoTotaliDcst) = False Then Return False

      Dim dttRighe As DataTable = LeggiRighe()
      If dttRighe.Rows.Count = 0 Then Return False

      Dim nLunghezza As Integer = 0
      Dim nPos() As Integer = Posizioni(dttParstca, nCodquery, nLunghezza)
      Dim decTotali(dttParstca.Rows.Count - 1) As Decimal
      If bEsistonoTotaliDcst Then
        ThrowRemoteEvent(New NTSEventArgs("CALCOLOST:", ""))
        CalcolaTotaliDcst(dttParstaf.Rows(0), dttParstca, dttRighe, nPos, decTotali)
      End If

      If NTSCStr(dttParstaf.Rows(0)!pf_statot) = "S" AndAlso strSomma <> "" Then
        ThrowRemoteEvent(New NTSEventArgs("RIGATOTAL:", ""))
        Dim strRiga As String = "TOTALE".PadRight(nLunghezza)
        For nCol As Integer = 0 To dttParstca.Rows.Count - 1
          If NTSCStr(dttParstca.Rows(nCol)!pfc_nomcampo).StartsWith("#") Then
            Dim nSize As Integer = NTSCInt(dttParstca.Rows(nCol)!pfc_size)
            strRiga = strRiga.Remove(nPos(nCol), nSize).Insert(nPos(nCol), Right(Space(nSize) & Format(decTotali(nCol), "#,##0.00"), nSize))
          End If
        Next
        oCldSpaf.ExecutePar("INSERT INTO ttstaf (codditt, instid, tt_riga, tt_desstampa) VALUES (@p0, @p1, @p2, @p3)", CLE__APP.DBTIPO.DBAZI, _
                            Ditta, lIITTstaf, dttRighe.Rows.Count + 1, Left(strRiga.TrimEnd, 255))
      End If

      If bStampaSuGriglia Then
        dttDatiGriglia = New DataTable
        For nCol As Integer = 0 To dttParstca.Rows.Count - 1
          Dim strNome As String = NTSCStr(dttParstca.Rows(nCol)!pfc_nomcampo).Trim.Replace("#", "")
          If strNome.IndexOf("."c) >= 0 Then strNome = strNome.Substring(strNome.LastIndexOf("."c) + 1)
          If dttDatiGriglia.Columns.Contains(strNome) Then strNome &= "_" & nCol.ToString
          dttDatiGriglia.Columns.Add(strNome, GetType(String))
        Next
        For Each dtr As DataRow In LeggiRighe().Rows
          Dim strRiga As String = NTSCStr(dtr!tt_desstampa)
          Dim dtrGriglia As DataRow = dttDatiGriglia.NewRow
          For nCol As Integer = 0 To dttParstca.Rows.Count - 1
            If nPos(nCol) < strRiga.Length Then
              dtrGriglia(nCol) = Mid(strRiga, nPos(nCol) + 1, NTSCInt(dttParstca.Rows(nCol)!pfc_size)).Trim
            End If
          Next
          dttDatiGriglia.Rows.Add(dtrGriglia)
        Next
        dttDatiGriglia.AcceptChanges()
      End If

      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The TTSTAF lines of this print, in order.</summary>
  Public Overridable Function LeggiRighe() As DataTable
    Return oCldSpaf.OpenRecordsetPar("SELECT tt_riga, tt_desstampa FROM ttstaf WHERE codditt = @p0 AND instid = @p1 ORDER BY tt_riga", _
                                     CLE__APP.DBTIPO.DBAZI, Ditta, lIITTstaf)
  End Function

  ''' <summary>
  ''' The stock of the articles for queries 14 and 15: TTARTPRO from the progressives per store
  ''' (artpro, stores pf_magazini..pf_magazfin), TTARTPROX from the overall ones (artprox).
  ''' </summary>
  Public Overridable Sub RiempiTTArtpro(ByVal dtrFiltri As DataRow)
    Dim nMagazini As Integer = NTSCInt(dtrFiltri!pf_magazini)
    Dim nMagazfin As Integer = NTSCInt(dtrFiltri!pf_magazfin)
    If nMagazfin = 0 Then nMagazfin = 9999
    oCldSpaf.ExecutePar("INSERT INTO ttartpro (codditt, instid, ap_codart, ap_magaz, ap_fase, ap_esist, ap_prenot, ap_ordin, ap_impeg)" & _
                        " SELECT codditt, @p1, ap_codart, ap_magaz, ap_fase, ap_esist, ap_prenot, ap_ordin, ap_impeg FROM artpro" & _
                        " WHERE codditt = @p0 AND ap_magaz BETWEEN @p2 AND @p3", CLE__APP.DBTIPO.DBAZI, Ditta, lIITTArtpro, nMagazini, nMagazfin)
    oCldSpaf.ExecutePar("INSERT INTO ttartprox (codditt, instid, apx_codart, apx_fase, apx_esist, apx_prenot, apx_ordin, apx_impeg, apx_dtulsca)" & _
                        " SELECT codditt, @p1, apx_codart, apx_fase, apx_esist, apx_prenot, apx_ordin, apx_impeg, apx_dtulsca FROM artprox" & _
                        " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta, lIITTArtprox)
  End Sub

  ''' <summary>
  ''' Puts into the lines the value of the "#" total fields of the account each line is about (the
  ''' selection of the format read again, in the same order), keeping the account's figures in
  ''' zzdcst (emptied first when bAggzzdcst), and sums them in decTotali: the credit figures of the
  ''' account (FigureConto) under the names of CLD__SPAF.MarcatoreCampoSomma.
  ''' </summary>
  Public Overridable Sub CalcolaTotaliDcst(ByVal dtrParstaf As DataRow, ByVal dttParstca As DataTable, ByVal dttRighe As DataTable, _
                                           ByVal nPos() As Integer, ByRef decTotali() As Decimal)
    Dim dtt As DataTable = Nothing
    Dim strSQL As String = ""
    Dim strSommaSel As String = ""
    Dim dtrFiltriX As DataRow = Nothing
    If dttFiltriX.Rows.Count > 0 Then dtrFiltriX = dttFiltriX.Rows(0)
    If oCldSpaf.SelezionaDati(Ditta, dtrParstaf, dttParstca, dttFiltri.Rows(0), dtrFiltriX, strIntestazioneCampi, bGestAnaext, strData, _
                              lIITTArtpro, lIITTArtprox, strSommaSel, strSQL, dtt) = False Then Exit Sub
    If Not dtt.Columns.Contains("an_conto") Then Exit Sub

    For nRow As Integer = 0 To Math.Min(dtt.Rows.Count, dttRighe.Rows.Count) - 1
      Dim lConto As Integer = NTSCInt(dtt.Rows(nRow)!an_conto)
      Dim strRiga As String = NTSCStr(dttRighe.Rows(nRow)!tt_desstampa)
      For nCol As Integer = 0 To dttParstca.Rows.Count - 1
        Dim strNome As String = NTSCStr(dttParstca.Rows(nCol)!pfc_nomcampo).Trim
        If Not strNome.StartsWith("#") Then Continue For
        Dim nSize As Integer = NTSCInt(dttParstca.Rows(nCol)!pfc_size)
        If nPos(nCol) + nSize > strRiga.Length Then Continue For
        Dim strValore As String = Space(nSize)
        Dim strColonna As String = "zz_" & strNome.Substring(1).ToLower
        Dim dtrFig As DataRow = FigureConto(lConto)
        If dtrFig IsNot Nothing AndAlso dtrFig.Table.Columns.Contains(strColonna) Then
          Dim decValore As Decimal = NTSCDec(dtrFig(strColonna))
          decTotali(nCol) += decValore
          strValore = Right(Space(nSize) & Format(decValore, If(strNome.ToLower.StartsWith("#l"), "#,##0", "#,##0.00")), nSize)
        End If
        strRiga = strRiga.Remove(nPos(nCol), nSize).Insert(nPos(nCol), strValore)
      Next
      oCldSpaf.ExecutePar("UPDATE ttstaf SET tt_desstampa = @p0 WHERE codditt = @p1 AND instid = @p2 AND tt_riga = @p3", CLE__APP.DBTIPO.DBAZI, _
                          strRiga, Ditta, lIITTstaf, dttRighe.Rows(nRow)!tt_riga)
    Next
  End Sub

  ''' <summary>
  ''' The figures of the "#" fields of account lConto (its zzdcst row, worked out and kept there the
  ''' first time), as 302 CLECGDCST reads them from 185 CLDCGDCST at the print date: the accounting
  ''' balance (prinot up to the date), the bank receipts at risk on the effects account (TABPECG 1),
  ''' the RD in a batch and overdue, the invoices not posted and of the year, the delivery notes to
  ''' invoice, the orders to deliver, the unpaid of the last 12 months and still to collect (amount
  ''' and number); first risk = balance + receipts at risk, total risk = that + invoices not posted
  ''' + delivery notes + orders (CLECGDCST's exposure), overrun = total risk beyond the credit limit
  ''' (an_fido, when set). Nothing when the account does not exist.
  ''' </summary>
  Public Overridable Function FigureConto(ByVal lConto As Integer) As DataRow
    Dim dtt As DataTable = oCldSpaf.OpenRecordsetPar("SELECT * FROM zzdcst WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lConto)
    If dtt.Rows.Count > 0 Then Return dtt.Rows(0)
    Dim dttConto As DataTable = oCldSpaf.OpenRecordsetPar("SELECT an_tipo, an_fido FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lConto)
    If dttConto.Rows.Count = 0 Then Return Nothing
    Dim strTipo As String = NTSCStr(dttConto.Rows(0)!an_tipo)
    Dim decFido As Decimal = NTSCDec(dttConto.Rows(0)!an_fido)
    Dim dtData As Date = IIf(IsDate(strData), NTSCDate(strData), Date.Today)
    Dim strDataX As String = dtData.ToShortDateString
    Dim oCldDcst As New CLDCGDCST
    oCldDcst.Init(oApp)

    Dim dttSaldo As DataTable = oCldSpaf.OpenRecordsetPar("SELECT SUM(pn_dare) AS dare, SUM(pn_avere) AS avere FROM prinot WHERE codditt = @p0 AND pn_conto = @p1 AND pn_datreg <= @p2", _
                                                          CLE__APP.DBTIPO.DBAZI, Ditta, lConto, dtData)
    Dim decSaldo As Decimal = NTSCDec(dttSaldo.Rows(0)!dare) - NTSCDec(dttSaldo.Rows(0)!avere)
    Dim decRB As Decimal = 0
    Dim dttPecg As New DataTable
    If oCldDcst.ValCodiceDb("1", Ditta, "TABPECG", "N", "", dttPecg) Then
      Dim lConeff As Integer = oCldDcst.TrovaContoDaContrEConto(Ditta, NTSCInt(dttPecg.Rows(0)!tb_contreff), NTSCInt(dttPecg.Rows(0)!tb_coneff))
      If lConeff <> 0 Then decRB = oCldDcst.GetRBrischio(Ditta, lConto, lConeff, strDataX, 0)
    End If
    Dim decFattNonCont As Decimal = oCldDcst.GetFattureNonContab(Ditta, lConto, strTipo, strDataX)
    Dim decBolle As Decimal = oCldDcst.GetBolleDaFatturare(Ditta, lConto, strTipo, strDataX)
    ' -999999999 says that there is no delivery note to invoice.
    If decBolle = -999999999 Then decBolle = 0
    Dim decOrdini As Decimal = oCldDcst.GetOrdiniDaEvadere(Ditta, lConto, strTipo, strDataX, False, False, False, False, "", 0, "", 0)
    Dim strInizio As String = If(IsDate(strDtineser), strDtineser, "01/01/" & dtData.Year)
    Dim decFattTot As Decimal = oCldDcst.GetFatturato(Ditta, lConto, NTSCDate(strInizio).Year, strInizio, strDataX)
    Dim lNinsol12 As Integer = 0
    Dim decInsol12 As Decimal = oCldDcst.GetInsolutiUmtimiMesi(Ditta, lConto, lNinsol12, strDataX)
    Dim lNinsolTot As Integer = 0
    Dim decInsolTot As Decimal = oCldDcst.GetInsolutiTot(Ditta, lConto, lNinsolTot, strDataX)
    Dim decRDDist As Decimal = oCldDcst.GetRimesseDiretteNoDistinta(Ditta, lConto)
    Dim decRDScad As Decimal = oCldDcst.GetRDscadute(Ditta, lConto, True, strDataX)
    Dim decRischioPrimo As Decimal = decSaldo + decRB
    Dim decRischioTot As Decimal = decRischioPrimo + decFattNonCont + decBolle + decOrdini
    Dim decSforamento As Decimal = If(decFido > 0 AndAlso decRischioTot > decFido, decRischioTot - decFido, 0D)

    oCldSpaf.ExecutePar("INSERT INTO zzdcst (codditt, an_conto, zz_dsaldocontabile, zz_dbolledafatt, zz_dfattnoncont, zz_dfatttotale, zz_dimpinsol12mesi," & _
                        " zz_dimpinsolinessere, zz_dordinidaevad, zz_drbrischio, zz_drdindistinta, zz_drdscadute, zz_drischioprimo, zz_drischiototale," & _
                        " zz_dsforamento, zz_lninsol12mesi, zz_lninsolinessere) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16)", _
                        CLE__APP.DBTIPO.DBAZI, Ditta, lConto, decSaldo, decBolle, decFattNonCont, decFattTot, decInsol12, decInsolTot, decOrdini, decRB, _
                        decRDDist, decRDScad, decRischioPrimo, decRischioTot, decSforamento, lNinsol12, lNinsolTot)
    Return oCldSpaf.OpenRecordsetPar("SELECT * FROM zzdcst WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lConto).Rows(0)
  End Function
End Class
