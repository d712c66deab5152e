Imports SytaVan.CLN__STD

''' <summary>
''' The settlement of one company as FRMCGLIQI (220) runs it: CalcolaLiquidazione and, after a run
''' that ended well, CalcolaLiqIvaAggdef. They join the
''' steps the class has: per VAT activity EseguiElaborazioni (and Ventilazione), saved with
''' AggTablipe; then the activities summed (EseguiElabMultatt), the previous credit
''' (TrovaCredivaPrec), the balance (TrattaSaldoIva) and the company row (AggTablipe, activity 0),
''' as CalcolaLiqIvaGruppo does for a group.
''' </summary>
Partial Public Class CLECGLIQI

  ''' <summary>
  ''' nRc tells the screen how to go on: 0 print everything, 1 skip the company (the log says
  ''' why), 2 print the settlement only. strlIIregriep gets the summary-register instances made,
  ''' each followed by a comma; lCountLog the warnings written to the log.
  ''' </summary>
  Public Overridable Function CalcolaLiquidazione(ByVal strProdefx As String, ByVal nPeriodox As Integer, ByVal strDtIni As String, ByVal strDtFin As String,
                                                  ByVal strCodDittCg As String, ByVal strUtilcredx As String, ByVal bInsertRegRiep As Boolean,
                                                  ByVal strSezliqriepx As String, ByRef strDataLiqIni As String, ByRef strDataLiqFin As String,
                                                  ByRef nMeseLiq As Integer, ByRef nAnnoLiq As Integer, ByVal strCalcacc12x As String,
                                                  ByVal bCreditoAnni As Boolean, ByVal strAta As String, ByRef strTest As String, ByVal dPercintx As Decimal,
                                                  ByRef dAlipVersimpo As Decimal, ByRef strAlipVersdata As String, ByRef strAlipVersazcr As String,
                                                  ByRef lAlipVersdipe As Integer, ByRef lAlipVersazie As Integer, ByVal bIvaGruppo As Boolean,
                                                  ByVal nAnnox As Integer, ByVal bSoloCalcolo As Boolean, ByVal strMentrix As String,
                                                  ByVal nPeriodicita As Integer, ByRef strlIIregriep As String, ByVal bGenStorniVentilazione As Boolean,
                                                  ByVal bGenRysConProrata As Boolean, ByVal bDittaCorrente As Boolean, ByVal bStampaIncassi As Boolean,
                                                  ByRef nRc As Integer, ByRef lCountLog As Integer) As Boolean
    Dim dttAtti As New DataTable
    Dim bUltimaLiqui As Boolean
    Dim strMsg As String = ""
    Try
      nRc = 1
      strProdef = strProdefx
      nPeriodo = nPeriodox
      nAnno = nAnnox
      strMentri = strMentrix
      strMentriinput = strMentrix
      strMentriForm = strMentrix
      strUtilcred = strUtilcredx
      strSezliqriep = strSezliqriepx
      strCalcacc12 = strCalcacc12x
      strCodditcg = strCodDittCg
      dPercint = dPercintx
      If strPnint = "" Then strPnint = "N"
      stredDatregini = strDtIni
      stredDatregfin = strDtFin
      strDataLiqIni = strDtIni
      strDataLiqFin = strDtFin
      nMeseLiq = nPeriodox
      nAnnoLiq = nAnnox
      strTest = ""
      bRegriep = bInsertRegRiep
      ' A trial run (P) saves the figures as provisional and posts nothing.
      bUltimaLiqui = (strProdef <> "P")
      PreparaAmbiente74Ter()
      ' The screen reads three 74-ter rows whatever the activities are (none of them 74-ter: zeros).
      While dtt74Ter.Rows.Count < 3
        dtt74Ter.Rows.Add(dtt74Ter.NewRow())
        For Each col As DataColumn In dtt74Ter.Columns
          If col.DataType Is GetType(Decimal) Then dtt74Ter.Rows(dtt74Ter.Rows.Count - 1)(col) = 0D
        Next
      End While
      If dttRegErario.Columns.Count = 0 Then
        dttRegErario.Columns.Add("conto", GetType(Integer))
        dttRegErario.Columns.Add("tipo", GetType(String))
        dttRegErario.Columns.Add("importo", GetType(Decimal)).DefaultValue = 0D
        dttRegErario.Columns.Add("impattcorr", GetType(Decimal)).DefaultValue = 0D
      End If
      dttRegErario.Clear()
      If bGenRegErario Then oCldLiqi.ValCodiceDb("1", strDitta, "TABPECG", "N", "", dttPecg, "", "", "")

      If bIvaGruppo Then
        If CalcolaLiqIvaGruppo(strProdef, strMentrix, nPeriodox, nAnnox, strDtIni, strDtFin, strCodDittCg, strUtilcredx,
                               dAlipVersimpo, strAlipVersdata, strAlipVersazcr, lAlipVersdipe, lAlipVersazie) Then nRc = 0
        Return nRc = 0
      End If

      LogWrite("Elaborazione ditta '" & strDitta & "': liquidazione tipo '" & strMentriinput & "', anno " & nAnno & ", periodo " & nPeriodo, False)

      ' A definitive settlement of the period is not done again unless reprocessing (R) is asked.
      ' (the company's row is activity 0; GetDEFINITIVOFromTablipe reads a group's, activity -1)
      If strProdef <> "R" AndAlso oCldLiqi.GetDATIFromTablipe(strDitta, nAnno, nPeriodo, 0, strMentriinput, dttAtti) AndAlso
         NTSCStr(dttAtti.Rows(0)!tb_prodef) = "D" Then
        LogWrite("Elaborazione interrotta. La liquidazione richiesta è già stata stampata in definitivo! Se necessario eseguire una rielaborazione.", True)
        Return False
      End If

      dttAtti.Clear()
      If Not oCldLiqi.GetDATIFromTabatti(strDitta, nAnno, strMentriinput, dttAtti) Then
        LogWrite("Elaborazione interrotta: per la ditta '" & strDitta & "' non è stata trovata nessuna attività IVA dell'anno " & nAnno &
                 IIf(strMentriinput <> "A", " con periodicità '" & strMentriinput & "'", "").ToString, True)
        Return False
      End If

      '--- each VAT activity: its movements, its settlement rows, its tablipe row
      For Each dtrAtti As DataRow In dttAtti.Rows
        nLcodatti = NTSCInt(dtrAtti!tb_codatti)
        strMentri = IIf(NTSCStr(dtrAtti!tb_atmentri) = "", strMentriinput, NTSCStr(dtrAtti!tb_atmentri)).ToString
        strProrata = IIf(NTSCStr(dtrAtti!tb_prorata) = "", "N", NTSCStr(dtrAtti!tb_prorata)).ToString
        strVentilazione = IIf(NTSCStr(dtrAtti!tb_ventilcorr) = "S", "S", "N").ToString
        strAgric = IIf(NTSCStr(dtrAtti!tb_agricsem) = "S", "S", "N").ToString
        strMargine = IIf(NTSCStr(dtrAtti!tb_beniusat) = "", "N", NTSCStr(dtrAtti!tb_beniusat)).ToString
        dedPercesen = NTSCDec(dtrAtti!tb_aliqesen)
        If bRegriep Then
          lIIRegriep = oCldLiqi.GetTblInstId("REGRIEP", False)
          strlIIregriep &= lIIRegriep.ToString & ","
        End If

        EseguiElaborazioni(bUltimaLiqui)
        If strVentilazione = "S" Then Ventilazione(bGenStorniVentilazione And bUltimaLiqui)

        dTotIVADeb = dTotIvadov - dTotIvasplit
        dTotivadetr = dTotivaded
        dSaldoiva = ArrDbl(dTotIVADeb - dTotivadetr, oCldLiqi.TrovaNdec(0))
        LogWrite("Attività " & nLcodatti & ": IVA dovuta " & dTotIvadov.ToString("#,##0.00") & ", IVA detraibile " & dTotivaded.ToString("#,##0.00"), False)
        If Not AggTablipe(False, bUltimaLiqui, dAlipVersimpo, strAlipVersdata, strAlipVersazcr, lAlipVersdipe, lAlipVersazie, False) Then Return False
      Next

      '--- the company: the activities summed, the previous credit, the balance
      nLcodatti = 0
      strMentri = strMentriinput
      EseguiElabMultatt(False, dAlipVersimpo, strAlipVersdata, strAlipVersazcr, lAlipVersdipe, lAlipVersazie)
      dTotIVADeb = dTotIvadov - dTotIvasplit
      dTotivadetr = dTotivaded
      TrovaCredivaPrec(False, strCodDittCg)
      dSaldoiva = ArrDbl(dTotIVADeb - dTotivadetr - dCredspeciali - dCredVersLiqPrec + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0))

      If bUltimaLiqui Then
        ' The payment data and the credit to use are confirmed on FRMCGLIQ3, as for a group.
        fmAlip_strMentri = strMentriForm
        fmAlip_nCodatti = 0
        fmAlip_nAnno = nAnno
        fmAlip_nMese = NTSCDate(stredDatregfin).Month
        fmAlip_dCrediva = dTotivadetr
        fmAlip_dSaldoiva = dSaldoiva
        fmAlip_dCredebpre = dCredebpre
        fmAlip_dCrcompus = dCrcompus
        fmAlip_dResiduo = ArrDbl(dTotIVADeb - dTotivadetr - dCredebpre - dCredspeciali - dCredVersLiqPrec + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0))
        If fmAlip_dResiduo < 0 Then fmAlip_dResiduo = 0
        fmAlip_dInteressi = dInteressi
        fmAlip_dAccontodic = dAcdicembre
        fmAlip_dPercint = IIf(strMentriForm = "T" And nPeriodo <> ACCONTODICEMBRE, dPercint, 0D)
        fmAlip_dCrivacompres = dCrivacomp - dCrivaCut
        fmAlip_bBloccaCredComp = (nPeriodo = 12 Or nPeriodo = 14 Or (nPeriodo = ACCONTODICEMBRE And strCalcacc12 = "D"))
        fmAlip_gnAnno = nAnno
        fmAlip_bCapog = False
        fmAlip_gdAlipVersimpo = dAlipVersimpo
        fmAlip_gstrAlipVersdata = strAlipVersdata
        fmAlip_gstrAlipVersazcr = strAlipVersazcr
        fmAlip_glAlipVersdipe = lAlipVersdipe
        fmAlip_glAlipVersazie = lAlipVersazie
        ThrowRemoteEvent(New NTSEventArgs("SHOWFORM.:", ""))
        dCrcompus = fmAlip_dCrcompus
        dCrivaCut = ArrDbl(dCrivaCut + fmAlip_dDiffCrivacut, oCldLiqi.TrovaNdec(0))
        dInteressi = fmAlip_dInteressi
        dAlipVersimpo = fmAlip_gdAlipVersimpo
        strAlipVersdata = fmAlip_gstrAlipVersdata
        strAlipVersazcr = fmAlip_gstrAlipVersazcr
        lAlipVersdipe = fmAlip_glAlipVersdipe
        lAlipVersazie = fmAlip_glAlipVersazie
        dSaldoiva = ArrDbl(dTotIVADeb - dTotivadetr - dCrcompus - dCredVersLiqPrec + dDebNonVersLiqPrec - dCredspeciali, oCldLiqi.TrovaNdec(0))
      Else
        fmAlip_gdAlipVersimpo = dAlipVersimpo
        fmAlip_gstrAlipVersdata = strAlipVersdata
        fmAlip_gstrAlipVersazcr = strAlipVersazcr
        fmAlip_glAlipVersdipe = lAlipVersdipe
        fmAlip_glAlipVersazie = lAlipVersazie
      End If

      TrattaSaldoIva(False, True, bUltimaLiqui)
      If Not AggTablipe(True, bUltimaLiqui, dAlipVersimpo, strAlipVersdata, strAlipVersazcr, lAlipVersdipe, lAlipVersazie, bUltimaLiqui) Then Return False
      If bGenRegErario And bUltimaLiqui Then GenRegErario(strDitta, stredDatregfin)

      lCountLog = nCountLog
      nRc = 0
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    Finally
      dttAtti.Clear()
      dttAtti.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' After a definitive run: the company's last settlement date (tabanaz.tb_dtulliq, or
  ''' tb_dtulliqtri for quarterly ones) moves to the end of the period, and the settlements of
  ''' the later periods of the year are marked to be done again (tb_darielab).
  ''' </summary>
  Public Overridable Function CalcolaLiqIvaAggdef(ByVal strMentrix As String, ByVal nPeriodox As Integer, ByVal bIvaGruppo As Boolean,
                                                  ByVal nMeseLiq As Integer, ByVal nAnnoLiq As Integer) As Boolean
    Try
      If strProdef = "P" Or nPeriodox = ACCONTODICEMBRE Then Return True
      oCldLiqi.ExecutePar("UPDATE tabanaz SET " & IIf(strMentrix = "T", "tb_dtulliqtri", "tb_dtulliq").ToString & " = @p0 WHERE codditt = @p1",
                          CLE__APP.DBTIPO.DBAZI, NTSCDate(stredDatregfin), strDitta)
      oCldLiqi.ExecutePar("UPDATE tablipe SET tb_darielab = 'S' WHERE codditt = @p0 AND tb_lipeanno = @p1 AND tb_lipemese > @p2" &
                          " AND tb_lipemese <> @p3 AND tb_lipecodatti = @p4", CLE__APP.DBTIPO.DBAZI,
                          strDitta, nAnnoLiq, nMeseLiq, ACCONTODICEMBRE, IIf(bIvaGruppo, -1, 0))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

End Class
