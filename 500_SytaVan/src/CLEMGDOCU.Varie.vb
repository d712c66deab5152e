Option Strict Off
Option Explicit On

''' <summary>
''' Members of the document entity reached only on side paths (checks of other modules, MES, contracts,
''' promotions, locks ...): plain bodies, a check passes (True), a lookup gives Nothing.
''' </summary>
Partial Public Class CLEMGDOCU
  Public Overridable Function Accconf_CheckBeforecolupdate(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function Accconf_CheckSalvaCancella(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function Accconf_CheckVis(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggDisimpegnoTc(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggiungiColonneUnbound(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggResAltriRkCorpo(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, ByRef p6 As Object, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggSpeaccRiga(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AlertSottoCosto(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AlertSuperamentoSogliaDichint(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ApriSaldiClavEx(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing, Optional ByRef p13 As Object = Nothing, Optional ByRef p14 As Object = Nothing, Optional ByRef p15 As Object = Nothing, Optional ByRef p16 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ApriSaldiClavExRESO(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, ByRef p6 As Object, ByRef p7 As Object, ByRef p8 As Object, ByRef p9 As Object, ByRef p10 As Object, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing, Optional ByRef p13 As Object = Nothing, Optional ByRef p14 As Object = Nothing, Optional ByRef p15 As Object = Nothing, Optional ByRef p16 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ApriSaldiClavProd(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The date the first payment of a document of kind strTipork runs from (et_datapag, "data decorrenza primo
  ''' pagamento"): the departure date of the goods strDatpar when the document has one, else the document date strDatdoc.
  ''' </summary>
  Public Overridable Function CalcolaDataScadenza(ByVal strTipork As String, ByVal strDatpar As String, ByVal strDatdoc As String) As String
    If IsDate(strDatpar) AndAlso CDate(strDatpar).Year > 1900 Then Return CDate(strDatpar).ToShortDateString
    Return strDatdoc
  End Function

  Public Overridable Function CalcolaDateCompletenza_DeterminaNuoveDateDiRiga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CalcolaImportiDichint_GetSegno(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function calcolaPVRCheck(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  ''' <summary>
  ''' The instalments of the document (et_tippaga_n, et_datsca_n, et_impsca_n, et_impscav_n, n 1..8) from its payment
  ''' terms et_codpaga through the common entity's CalcolaScad (tabpaga), as 132 CLECRGSOF does: the balance to pay is
  ''' the total less the rounding discount and the free goods, the dates run from the document date (et_datapag for a
  ''' payment of kind 4).
  ''' A zero balance clears them (False with a message when bVisMessageSaldo0); more than 8 instalments are refused
  ''' with bVisMessageSaldo0.
  ''' </summary>
  Public Overridable Function CalcolaScadenzeStandard(ByVal bVisMessageSaldo0 As Boolean) As Boolean
    Dim i As Integer
    Dim lRate As Integer
    Dim nTippaga(0 To 60) As Integer
    Dim strDatsca() As String = Nothing
    Dim dImpsca() As Decimal = Nothing
    Dim dImpscaval() As Decimal = Nothing
    Dim strErr As String = ""
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      Dim dTotfat As Decimal = NTSCDec(dtrT("et_totdoc")) - NTSCDec(dtrT("et_abbuono")) - NTSCDec(dtrT("et_totomag"))
      Dim dTotfatval As Decimal = NTSCDec(dtrT("et_totdocv")) - NTSCDec(dtrT("et_abbuonov")) - NTSCDec(dtrT("et_totomagv"))
      ' All eight slots are cleared first: a shorter plan leaves no old instalment behind.
      For i = 1 To 8
        dtrT("et_tippaga_" & i) = 0
        dtrT("et_datsca_" & i) = DBNull.Value
        dtrT("et_impsca_" & i) = 0
        dtrT("et_impscav_" & i) = 0
      Next
      If dTotfat = 0 Then
        If bVisMessageSaldo0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669130316250000, "La modifica delle rate di scadenza è consentita solo documenti dove la rimanenza a pagare è maggiore di zero.")))
          Return False
        End If
        Return True
      End If
      Dim dIva As Decimal = 0, dIvaval As Decimal = 0
      For i = 1 To 8
        dIva += NTSCDec(dtrT("et_imposta_" & i))
        dIvaval += NTSCDec(dtrT("et_impostav_" & i))
      Next
      Dim dSpese As Decimal = NTSCDec(dtrT("et_speacc")) + NTSCDec(dtrT("et_speinc")) + NTSCDec(dtrT("et_bolli")) + NTSCDec(dtrT("et_speimb"))
      Dim dSpeseval As Decimal = NTSCDec(dtrT("et_speaccv")) + NTSCDec(dtrT("et_speincv")) + NTSCDec(dtrT("et_bolliv")) + NTSCDec(dtrT("et_speimbv"))
      ' The instalments run from the document date; from the date of the first payment (et_datapag) for the
      ' payments of kind 4, the only ones whose date the screen lets the user set.
      Dim strDatrif As String = NTSCDate(dtrT("et_datdoc")).ToShortDateString
      If GetTipoPag(NTSCStr(dtrT("et_codpaga"))) = 4 AndAlso IsDate(dtrT("et_datapag")) AndAlso NTSCDate(dtrT("et_datapag")).Year > 1900 Then strDatrif = NTSCDate(dtrT("et_datapag")).ToShortDateString
      lRate = CType(oCleComm, CLELBMENU).CalcolaScad(strDittaCorrente, NTSCInt(dtrT("et_codpaga")), strDatrif, dTotfat, dTotfatval, dIva, dIvaval, dSpese, dSpeseval,
                                                     strDatsca, dImpsca, dImpscaval, nTippaga, strErr, NTSCInt(dtrT("et_valuta")), lContoCF)
      If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))
      If (lRate < 1 OrElse lRate > 8) AndAlso bVisMessageSaldo0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669136551718750, "E' possibile modificare pagamenti con al massimo 8 rate.")))
        Return False
      End If
      For i = 1 To Math.Min(lRate, 8)
        dtrT("et_tippaga_" & i) = nTippaga(i)
        dtrT("et_datsca_" & i) = strDatsca(i)
        dtrT("et_impsca_" & i) = dImpsca(i)
        dtrT("et_impscav_" & i) = dImpscaval(i)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  Public Overridable Function CalcolaSpeseTrasportoDaOrdiniCollegati(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The payment terms by amount of the customer (an_codpaga2 up to an_codpagscagl1, an_codpaga3 from an_codpagscagl2,
  ''' an_codpag between): the code of the band the document total falls in replaces et_codpaga, asking first unless
  ''' bForza, once per document (bCodicePagamentoRicalcolato, which the callers clear to ask again). The bands are read
  ''' by the heir's RitornaCodicePagamentoPerScaglioni; an entity without one keeps its code.
  ''' </summary>
  Public Overridable Function CambiaFormaDiPagamento(ByVal bForza As Boolean) As Boolean
    Dim oMe As Object = Me
    Dim dImportoMin As Decimal = 0, dImportoMax As Decimal = 0
    Dim nCodpaga As Integer = 0
    Dim strDespaga As String = ""
    Dim bInfMin As Boolean = False, bInfMax As Boolean = False
    Try
      If dttET Is Nothing OrElse dttET.Rows.Count = 0 OrElse NTSCInt(dttET.Rows(0)!et_conto) = 0 Then Return True
      If Me.GetType.GetMethod("RitornaCodicePagamentoPerScaglioni") Is Nothing Then Return True
      If CBool(oMe.bCodicePagamentoRicalcolato) AndAlso Not bForza Then Return True
      With dttET.Rows(0)
        If Not CBool(oMe.RitornaCodicePagamentoPerScaglioni(NTSCStr(!et_tipork), NTSCInt(!et_tipobf), NTSCInt(!et_conto), NTSCDec(!et_totdoc), dImportoMin,
                                                           NTSCInt(!et_codpaga), nCodpaga, strDespaga, bInfMin, dImportoMax, bInfMax, False)) Then Return True
        If nCodpaga = 0 OrElse nCodpaga = NTSCInt(!et_codpaga) Then Return True
        If Not bForza Then
          Dim evt As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 500000000000006001, "Il totale del documento rientra nello scaglione del pagamento |" & nCodpaga & "| " & strDespaga & " del cliente." & vbCrLf & "Applicarlo al documento?"))
          ThrowRemoteEvent(evt)
          If evt.RetValue <> "YES" Then Return True
        End If
        !et_codpaga = nCodpaga
        oMe.bCodicePagamentoRicalcolato = True
      End With
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  Public Overridable Function CaricaContrattiCliente(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CaricaPromozioni(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckAperturaSchetrasp(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckCrm(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckFidoInsol(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckScaricoLavorazione(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CheckScaricoLavorazioneRiga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CheckStabMaga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckValidità(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ChiudiIpApertiSuOpChiusiCollegati(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ChiudiNpAperteSuIpDaChiudere(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ColoraCelle(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ColoraGrigliaPromozioni(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ControllaCastelletti(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ControllaCoerenzaSerieTipoBFInDuplica(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  ''' <summary>dImporto, in the currency of the document (et_valuta), in the company's currency at the document's rate et_cambio (else the rate of its date).</summary>
  Public Overridable Function ConvImpValuta(ByVal dImporto As Decimal) As Decimal
    Try
      With dttET.Rows(0)
        Return oCldDocu.ConvImpValuta(strDittaCorrente, False, dImporto, NTSCInt(!et_valuta), NTSCDate(!et_datdoc), NTSCDec(!et_cambio), False)
      End With
    Catch ex As Exception
      GestisciErrore(ex)
      Return 0
    End Try
  End Function

  Public Overridable Function CorpoCheckRiga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CorpoImpRecordSalva(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CoveAggControp(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CreaArticoliSuCodarfo(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DescrBlocco(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function DeterminaValoreStatistico(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function DisabilitaMsgCambioNumDoc(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DocumentLockAdd(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DocumentLockCheck(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DocumentLockRemove(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function FileApriCaricaPM(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GAP_GetCorrispondenzaCampi_Evasione(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GAP_GetCorrispondenzaCampi_Evasione_ProduzioneCollegata(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GAP_SetCorrispondenzaCampi_Evasione(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The units of measure a row of article strCodart may take, joined by "§" (the main one, the second, the package
  ''' and the fourth), as the unit combo and the import read them; "" when there is no such article. With bAvvisa an
  ''' unknown article is told.
  ''' </summary>
  Public Overridable Function GetArticoUnMis(ByVal strCodart As String, Optional ByVal bAvvisa As Boolean = False) As String
    Try
      Dim dtt As DataTable = GetMemDttArti(strCodart)
      If dtt.Rows.Count = 0 Then
        If bAvvisa Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000006002, "Articolo |" & strCodart & "| inesistente.")))
        Return ""
      End If
      Dim lst As New List(Of String)
      For Each strCol As String In New String() {"ar_unmis", "ar_unmis2", "ar_confez2", "ar_um4"}
        If dtt.Columns.Contains(strCol) AndAlso NTSCStr(dtt.Rows(0)(strCol)).Trim <> "" AndAlso Not lst.Contains(NTSCStr(dtt.Rows(0)(strCol)).Trim) Then lst.Add(NTSCStr(dtt.Rows(0)(strCol)).Trim)
      Next
      Return String.Join("§", lst)
    Catch ex As Exception
      GestisciErrore(ex)
      Return ""
    End Try
  End Function

  Public Overridable Function GetNoteCfNuovoDocumento(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function GetTabcoveRow(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function GetTabmagaRow(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ImpostaFormatQtaEsistCorpo(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function InitExt(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    ' The company's data (tabanaz) the save checks read.
    Dim dsAnaz As New DataSet
    oCldDocu.LeggiTabellaSemplice(strDittaCorrente, "tabanaz", dsAnaz)
    dttAnaz = dsAnaz.Tables("TABANAZ")
    CaricaTabelleCache()
    ' The sales and purchase settings a new document starts from (the document screen reads them no other way).
    Return LeggePevePeac()
  End Function

  Public Overridable Function InvioAMes(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function IsDocumentoOSS_IOSS(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function IsRowMesEnable(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function LeggiCommessaRiga(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function LeggiLottoRiga(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function PropostaUbicazione(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, ByRef p6 As Object, ByRef p7 As Object, ByRef p8 As Object, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing, Optional ByRef p13 As Object = Nothing, Optional ByRef p14 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function RitornaCodIvaSpeseIncasso(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ScorporaIVASuArticolo_OSS(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ScriviMovCla(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SerieOSS_IOSS_Valida(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  ''' <summary>The article code is being validated (AfterColUpdate_CORPO_ec_codart): the conditions are read again also on a saved row.</summary>
  Public bInValidazCodart As Boolean = False
  ''' <summary>A customisation declares its own SettaPrezzo / SettaSconti / SettaProvv (VerificaUsoSettaCondCommerciali): that part is left to it.</summary>
  Public bUsaVecchiaSettaPrezzo As Boolean = False
  Public bUsaVecchiaSettaSconti As Boolean = False
  Public bUsaVecchiaSettaProvvigioni As Boolean = False

  ''' <summary>
  ''' The commercial conditions of row dtrEC, as 132 CLECRGSOF: with bSettaPrezzo its price and list price (the head's
  ''' price list, account, destination, currency and date), with bSettaSconti its six discounts (article class
  ''' nClascon, customer class nClscan), with bSettaProvv the two agents' commissions (et_codagen, et_codagen2), each
  ''' found by the common entity's CercaCondCommerciali (listini, sconti, perprov). On a row already saved they are
  ''' read again only with bRicalcola, while the article is validated or the document recalculated, or when the
  ''' quantity forces it.
  ''' </summary>
  Public Overridable Function SettaCondCommerciali(ByVal bSettaPrezzo As Boolean, ByVal bSettaSconti As Boolean, ByVal bSettaProvv As Boolean, ByVal dtrEC As DataRow,
                                                   ByVal nClascon As Integer, ByVal nClscanIn As Integer, Optional ByVal bRicalcola As Boolean = False) As Boolean
    Try
      If bSettaPrezzo AndAlso bUsaVecchiaSettaPrezzo Then CallByName(Me, "SettaPrezzo", CallType.Method, dtrEC) : bSettaPrezzo = False
      If bSettaSconti AndAlso bUsaVecchiaSettaSconti Then CallByName(Me, "SettaSconti", CallType.Method, dtrEC) : bSettaSconti = False
      If bSettaProvv AndAlso bUsaVecchiaSettaProvvigioni Then CallByName(Me, "SettaProvv", CallType.Method, dtrEC) : bSettaProvv = False
      If dtrEC Is Nothing OrElse NTSCStr(dtrEC!ec_codart).Trim = "" Then Return False
      If dtrEC.Table.Columns.Contains("ec_flkit") AndAlso NTSCStr(dtrEC!ec_flkit) = "A" Then Return False
      If dtrEC.RowState <> DataRowState.Added AndAlso Not bRicalcola AndAlso Not bInValidazCodart AndAlso Not bRicalcolaValoriRiga Then
        If Not bForzaLetturaPrezziQta Then bSettaPrezzo = False
        If Not bForzaLetturaScontiQta Then bSettaSconti = False
        bSettaProvv = False
      End If
      If Not bSettaPrezzo AndAlso Not bSettaSconti AndAlso Not bSettaProvv Then Return False
      If Not SettaCondCommerciali_IstanziaNTSCondCommerciali() Then Return False

      Dim dtrT As DataRow = dttET.Rows(0)
      ' The row's article, leaving dttArti (the article the hooks read last) as it was.
      Dim dttArtiPrima As DataTable = dttArti
      Dim dttArt As DataTable = GetMemDttArti(dtrEC!ec_codart)
      dttArti = dttArtiPrima
      Dim oCond As NTSCondCommerciali = CType(oCondCommerciali, NTSCondCommerciali)
      oCond.bCalcolaPrezzo = bSettaPrezzo
      oCond.bCalcolaSconti = bSettaSconti
      oCond.bCalcolaProvvigioni = bSettaProvv
      With oCond.Input
        .strDitta = strDittaCorrente
        .strTipoRk = NTSCStr(dtrEC!ec_tipork)
        .strCodart = NTSCStr(dtrEC!ec_codart)
        .nFase = NTSCInt(dtrEC!ec_fase)
        .dColli = NTSCDec(dtrEC!ec_colli)
        .dQuant = NTSCDec(dtrEC!ec_quant)
        .strUnmis = NTSCStr(dtrEC!ec_unmis)
        .strUmp = NTSCStr(dtrEC!ec_ump)
        .bPrezziPerUnmis = NTSCStr(dtrEC!ec_umprz) = "S"
        .bConsideraPrezziUnmis = True
        .strTipoval = "P"
        .bConspromo = True
        .nCodpromo = NTSCInt(dtrEC!ec_codtpro)
        .dtDatdoc = NTSCDate(dtrT!et_datdoc)
        .nCodvalu = NTSCInt(dtrT!et_valuta)
        .nListino = NTSCInt(dtrT!et_listino)
        .strPrzNet = NTSCStr(dtrEC!ec_flprznet)
        .lConto = NTSCInt(dtrT!et_conto)
        .lDestdiv = NTSCInt(dtrT!et_coddest)
        .nClscar = If(nClascon = 0 AndAlso dttArt.Rows.Count > 0, NTSCInt(dttArt.Rows(0)!ar_clascon), nClascon)
        .nClscan = If(nClscanIn = 0, nClscan, nClscanIn)
        If dttArt.Rows.Count > 0 Then .nClprar = NTSCInt(dttArt.Rows(0)!ar_claprov)
        If dttEt_conto IsNot Nothing AndAlso dttEt_conto.Rows.Count > 0 AndAlso dttEt_conto.Columns.Contains("an_claprov") Then .nClpran = NTSCInt(dttEt_conto.Rows(0)!an_claprov)
        .nCodage1 = NTSCInt(dtrT!et_codagen)
        .nCodage2 = NTSCInt(dtrT!et_codagen2)
      End With
      CType(oCleComm, CLELBMENU).CercaCondCommerciali(oCond)
      If oCond.OutputPrezzo.strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", oCond.OutputPrezzo.strErr))

      If bSettaPrezzo Then
        nPrperqta = If(bForzaLetturaPrezziQta, 2, oCond.OutputPrezzo.nPerqta)
        dtrEC!ec_prelist = oCond.OutputPrezzo.dPrelist
        If NTSCInt(dtrT!et_valuta) <> 0 Then
          ' In a foreign currency the price stays in ec_prezvalc, ec_prezzo takes it at the document's rate.
          dtrEC!ec_prezvalc = oCond.OutputPrezzo.dPrezzo
          dtrEC!ec_prezzo = oCldDocu.ConvImpValuta(strDittaCorrente, True, oCond.OutputPrezzo.dPrezzo, NTSCInt(dtrT!et_valuta), NTSCDate(dtrT!et_datdoc), NTSCDec(dtrT!et_cambio), False)
        ElseIf NTSCStr(dtrT!et_scorpo) = "S" Then
          ' Prices with VAT: the gross one in ec_preziva, the net one in ec_prezzo.
          Dim dNetto As Object = 0
          dtrEC!ec_preziva = oCond.OutputPrezzo.dPrezzo
          Scorporo(oCond.OutputPrezzo.dPrezzo, NTSCInt(dtrEC!ec_codiva), dNetto, oCldDocu.TrovaNdecSuPrzUn(0))
          dtrEC!ec_prezzo = dNetto
        Else
          dtrEC!ec_prezzo = oCond.OutputPrezzo.dPrezzo
        End If
        dtrEC!ec_flprznet = If(oCond.OutputPrezzo.strPrzNet = "", "N", oCond.OutputPrezzo.strPrzNet)
        dtrEC!ec_flprzmod = "N"
      End If
      If bSettaSconti Then
        For i As Integer = 1 To 6
          dtrEC("ec_scont" & i) = CallByName(oCond.OutputSconti, "dSconto" & i, CallType.Get)
          If dtrEC.Table.Columns.Contains("ec_flsc" & i & "mod") Then dtrEC("ec_flsc" & i & "mod") = "N"
        Next
        nScperqta = If(bForzaLetturaScontiQta, 2, oCond.OutputSconti.nPerqta)
      End If
      If bSettaProvv Then
        dtrEC!ec_provv = oCond.OutputProvvAgente1.dProvv
        dtrEC!ec_vprovv = oCond.OutputProvvAgente1.dVprovv
        dtrEC!ec_provv2 = oCond.OutputProvvAgente2.dProvv
        dtrEC!ec_vprovv2 = oCond.OutputProvvAgente2.dVprovv
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The conditions object of the document (oCondCommerciali): made once (BN__STD.NTSCondCommerciali), emptied on the next uses.</summary>
  Public Overridable Function SettaCondCommerciali_IstanziaNTSCondCommerciali() As Boolean
    Dim oTmp As Object = Nothing
    Dim strErr As String = ""
    Try
      If oCondCommerciali IsNot Nothing Then
        CType(oCondCommerciali, NTSCondCommerciali).SvuotaDati()
        Return True
      End If
      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGDOCU", "BN__STD.NTSCondCommerciali", oTmp, strErr, False, "", "") Then
        Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & ControlChars.CrLf & "|" & strErr & "|"))
      End If
      oCondCommerciali = CType(oTmp, NTSCondCommerciali)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  Public Overridable Function SettaDatiCreazione(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function SettaSaldoRigaScarichiELavorazioni(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SistemaPMSalconDaQta(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SistemaPMSalconDaQta_VarF(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SommaSpeseTrasporto(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SpeseIncSoloSuPrimaFatt(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreCancellaTestmag(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalva_CheckContropCADCImpCollegati(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaSTD(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaSTD_CheckEsistFinale(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return True ' a check: it passes
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckContoVisione(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckFido(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckRigheTipoSpesaTS(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestWorkFlow(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TipoNumaDaTipoRk(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function TrascodificaUbicazione(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ValidaContratto(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ValorizzaProduzione(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VariazioneScorporo(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VariazioneScorporoDoc(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VerificaAutorizzazioneModuloCloud(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VerificaCodicePagamentoContanti(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' A customisation (a class outside the program's own CLE ones) that declares SettaPrezzo, SettaSconti or SettaProvv
  ''' keeps that part of the commercial conditions: SettaCondCommerciali calls it instead of the search.
  ''' </summary>
  Public Overridable Sub VerificaUsoSettaCondCommerciali()
    Try
      If Me.GetType.ToString.StartsWith("SytaVan.CLE") Then Exit Sub
      For Each m As System.Reflection.MethodInfo In Me.GetType.GetMethods(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        Select Case m.Name.ToLower
          Case "settaprezzo" : bUsaVecchiaSettaPrezzo = True
          Case "settasconti" : bUsaVecchiaSettaSconti = True
          Case "settaprovv" : bUsaVecchiaSettaProvvigioni = True
        End Select
      Next
    Catch ex As Exception
      GestisciErrore(ex)
    End Try
  End Sub

  Public Overridable Function VisMsg(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function
End Class
