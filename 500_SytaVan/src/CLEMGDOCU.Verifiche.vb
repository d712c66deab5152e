Option Strict Off
Option Explicit On

''' <summary>
''' Members of the document entity reached on side paths (checks of other modules, MES, contracts, promotions,
''' locks ...); those serving a module the company's key lacks (MES, PM, OSS/IOSS,
''' workflow, cloud, CRM) answer as the module being off.
''' </summary>
Partial Public Class CLEMGDOCU
  ''' <summary>The document type (B/F) the open document had when it was opened (Accconf_CheckVis): a change of it is checked on save too.</summary>
  Public nCodtpbfOpen As Integer = 0

  ''' <summary>
  ''' The operator's locks (accconf, through 267 AccconfCheck) on a code typed in the head: strTipo
  ''' "BF" a document type, "CA"/"CS" a stock causal, "MA"/"M2"/"MS" a warehouse, each checked only
  ''' under the kind of locks the company keeps (nGestAccconfMagaz 0, 1, 2); False with a message
  ''' when the operator may not use it in a new (or changed) document.
  ''' </summary>
  Public Overridable Function Accconf_CheckBeforecolupdate(ByVal strTipo As String, ByVal nCod As Integer) As Boolean
    Dim strMsg As String
    Try
      If nCod = 0 Then Return True
      If oApp.oGvar.bGestAccconf = False Then Return True
      If strTipo = "BF" AndAlso oApp.oGvar.nGestAccconfMagaz <> 0 Then Return True
      If (strTipo = "CA" OrElse strTipo = "CS") AndAlso oApp.oGvar.nGestAccconfMagaz <> 1 Then Return True
      If (strTipo = "MA" OrElse strTipo = "M2" OrElse strTipo = "MS") AndAlso oApp.oGvar.nGestAccconfMagaz <> 2 Then Return True

      If oCleComm.AccconfCheck(dttAccconf, If(bNew, "INS", "MOD"), strDittaCorrente, NTSCStr(dttET.Rows(0)!et_tipork), NTSCStr(dttET.Rows(0)!et_serie),
                                                 If(strTipo = "BF", nCod, 0), If(strTipo = "MA" OrElse strTipo = "M2" OrElse strTipo = "MS", nCod, 0),
                                                 If(strTipo = "CA" OrElse strTipo = "CS", nCod, 0), 0) = False Then
        strMsg = oApp.Tr(Me, 129543542396289063, "Utente non abilitato all'utilizzo")
        If bNew Then
          strMsg &= oApp.Tr(Me, 129544092200263672, " in nuovi documenti")
        Else
          strMsg &= oApp.Tr(Me, 129544092327705078, " in documenti in modifica")
        End If
        Select Case strTipo
          Case "BF" : strMsg &= oApp.Tr(Me, 129543542722119141, " del tipo bolla/fattura")
          Case "CA", "CS" : strMsg &= oApp.Tr(Me, 129543543818261719, " della causale di magazzino")
          Case "MA", "M2", "MS" : strMsg &= oApp.Tr(Me, 129543543806660157, " del magazzino")
        End Select
        ThrowRemoteEvent(New NTSEventArgs("", strMsg & " '" & nCod.ToString & "'"))
        Return False
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The operator's locks (accconf, through 267 AccconfCheck) on saving (strOperaz "INS", "MOD")
  ''' or deleting ("CANC") the document of its series and document type (B/F), and of the type it
  ''' was opened with when that changed; strModello names the document model the locks were read
  ''' for (a new document from a model). False with a message when a lock forbids it.
  ''' </summary>
  Public Overridable Function Accconf_CheckSalvaCancella(ByVal strOperaz As String, ByVal strModello As String) As Boolean
    Dim strMsg As String = ""
    Try
      If oApp.oGvar.bGestAccconf = False Then Return True
      Select Case strOperaz
        Case "INS" : strMsg = oApp.Tr(Me, 129543555604824219, "Utente non abilitato ad inserire documenti con ")
        Case "MOD" : strMsg = oApp.Tr(Me, 129543555591464844, "Utente non abilitato a modificare documenti con ")
        Case "CANC" : strMsg = oApp.Tr(Me, 129543555578984375, "Utente non abilitato a cancellare documenti con ")
      End Select
      If strModello.Trim <> "" Then strMsg = oApp.Tr(Me, 500000000000000101, "(modello |" & strModello.Trim & "|) ") & strMsg
      If oApp.oGvar.nGestAccconfMagaz = 0 Then
        Dim dtrT As DataRow = dttET.Rows(0)
        Dim strOp As String = If(strOperaz = "CANC", "CAN", strOperaz)
        If NTSCInt(dtrT!et_tipobf) <> 0 Then
          If oCleComm.AccconfCheck(dttAccconf, strOp, strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_tipobf), 0, 0, 0) = False Then
            ThrowRemoteEvent(New NTSEventArgs("", strMsg & oApp.Tr(Me, 129543555544023438, "tipo B/F |'" & NTSCInt(dtrT!et_tipobf).ToString & "'|")))
            Return False
          End If
          If Not bNew AndAlso nCodtpbfOpen <> 0 AndAlso nCodtpbfOpen <> NTSCInt(dtrT!et_tipobf) Then
            If oCleComm.AccconfCheck(dttAccconf, strOp, strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCStr(dtrT!et_serie), nCodtpbfOpen, 0, 0, 0) = False Then
              ThrowRemoteEvent(New NTSEventArgs("", strMsg & oApp.Tr(Me, 129543555522421875, "tipo B/F di origine |'" & nCodtpbfOpen.ToString & "'|")))
              Return False
            End If
          End If
        End If
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The operator's locks (accconf, through 267 AccconfCheck) on viewing the document just opened,
  ''' by its document type (B/F); the type is kept (nCodtpbfOpen) for the checks of its save.
  ''' False with a message when the operator may not see it.
  ''' </summary>
  Public Overridable Function Accconf_CheckVis() As Boolean
    Try
      If oApp.oGvar.bGestAccconf = False Then Return True
      If bNew Then Return True
      Dim dtrT As DataRow = dsShared.Tables("TESTA").Rows(0)
      If oApp.oGvar.nGestAccconfMagaz = 0 AndAlso NTSCInt(dtrT!et_tipobf) <> 0 Then
        If oCleComm.AccconfCheck(dttAccconf, "VIS", strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_tipobf), 0, 0, 0) = False Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129543506273583985, "Utente non abilitato a visualizzare documenti con tipo B/F |'" & NTSCInt(dtrT!et_tipobf).ToString & "'|")))
          Return False
        End If
      End If
      nCodtpbfOpen = NTSCInt(dtrT!et_tipobf)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The rows' columns the tables don't hold (as 132 CLECRGSOF's): net price (xxo_prznet), markup and margin per cent and
  ''' margin value (xxo_percricarico, xxo_percmargine, xxo_marginevalore) against the cost of the list the document type
  ''' names (ListinoCalcoloRicaricoMargine); added when missing, computed for every row.
  ''' </summary>
  Public Overridable Sub AggiungiColonneUnbound(ByRef ds As DataSet)
    Try
      Dim dtc As DataColumnCollection = ds.Tables("CORPO").Columns
      For Each strCol As String In New String() {"xxo_prznet", "xxo_percricarico", "xxo_percmargine", "xxo_marginevalore"}
        If Not dtc.Contains(strCol) Then dtc.Add(strCol, GetType(Decimal))
      Next
      For Each dtr As DataRow In ds.Tables("CORPO").Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        CalcolaMargineRicarico(dtr, NTSCDate(ds.Tables("TESTA").Rows(0)!et_datdoc))
        CalcolaPrezzoNetto(dtr)
      Next
    Catch ex As Exception
      GestisciErrore(ex)
    End Try
  End Sub

  ''' <summary>Markup and margin of a row against the cost of list nListinoCalcoloRicaricoMargine (0 the last cost, negative the average ones), as 132's.</summary>
  Public Overridable Sub CalcolaMargineRicarico(ByVal dtrRow As DataRow, ByVal dtDataDoc As DateTime)
    With dtrRow
      If NTSCDec(!ec_quant) = 0 Then
        !xxo_percricarico = 0
        !xxo_percmargine = 0
        !xxo_marginevalore = 0
        Return
      End If
      Dim dCosto As Decimal = oCldDocu.RitornaPrezzoPerCalcoloRic_Marg(strDittaCorrente, NTSCStr(!ec_codart), 0, 0, nListinoCalcoloRicaricoMargine, 0, 0, dtDataDoc.ToShortDateString,
                                                                      NTSCDec(!ec_quant), NTSCInt(!ec_fase), NTSCStr(!ec_ump))
      Dim dUnitario As Decimal = NTSCDec(!ec_valore) / NTSCDec(!ec_quant)
      If dCosto <> 0 Then !xxo_percricarico = (dUnitario - dCosto) / dCosto * 100
      If dUnitario <> 0 Then !xxo_percmargine = (dUnitario - dCosto) / dUnitario * 100
      !xxo_marginevalore = If(bMargineValoreUnitario, dUnitario - dCosto, NTSCDec(!ec_valore) - dCosto * NTSCDec(!ec_quant))
    End With
  End Sub

  ''' <summary>The net unit price of a row, as 132's: its value by quantity and price unit, or without a quantity its price net of the row's and the head's discounts.</summary>
  Public Overridable Sub CalcolaPrezzoNetto(ByVal dtrEc As DataRow)
    With dtrEc
      If NTSCDec(!ec_quant) = 0 Then
        Dim dT As DataRow = dttET.Rows(0)
        !xxo_prznet = ArrDbl(ArrDbl(NTSCDec(!ec_prezzo) * (100 - NTSCDec(!ec_scont1)) / 100 * (100 - NTSCDec(!ec_scont2)) / 100 * (100 - NTSCDec(!ec_scont3)) / 100 *
                                    (100 - NTSCDec(!ec_scont4)) / 100 * (100 - NTSCDec(!ec_scont5)) / 100 * (100 - NTSCDec(!ec_scont6)) / 100 * (100 - NTSCDec(!ec_scontp)) / 100, oCldDocu.TrovaNdec(0)) *
                             (100 - NTSCDec(dT!et_scont1)) / 100 * (100 - NTSCDec(dT!et_scont2)) / 100 * (100 - NTSCDec(dT!et_scopag)) / 100, oCldDocu.TrovaNdec(0))
      Else
        !xxo_prznet = NTSCDec(!ec_valore) / NTSCDec(!ec_quant) * If(NTSCDec(!ec_perqta) = 0, 1D, NTSCDec(!ec_perqta))
      End If
    End With
  End Sub

  ''' <summary>
  ''' The project management's residuals of the other rows of a task (bModPM, after a row of dttCorpo linked to a task is
  ''' saved): the company's key holds no PM, nothing to update.
  ''' </summary>
  Public Overridable Function AggResAltriRkCorpo(ByVal nRigaDa As Integer, ByVal nRigaA As Integer, ByVal dttCorpo As DataTable, ByVal dtrRiga As DataRow, ByRef dQtadispass As Decimal, ByRef dValdispass As Decimal) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' On save, with the register's option Rip_spesa_acc "S" (strRipartiSpeaccSuValstat), the head's accessory expenses
  ''' (et_speacc) are spread over the rows' statistical value (ec_valstat) in proportion to their value; the rounding
  ''' remainder goes to the last row with a value.
  ''' </summary>
  Public Overridable Function AggSpeaccRiga() As Boolean
    Try
      If strRipartiSpeaccSuValstat <> "S" Then Return True
      Dim dSpeacc As Decimal = NTSCDec(dttET.Rows(0)!et_speacc)
      Dim dTot As Decimal = 0
      Dim dtrUltima As DataRow = Nothing
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted OrElse NTSCDec(dtr!ec_valore) = 0 Then Continue For
        dTot += NTSCDec(dtr!ec_valore)
        dtrUltima = dtr
      Next
      Dim dResto As Decimal = dSpeacc
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        Dim dQuota As Decimal = 0
        If dTot <> 0 AndAlso NTSCDec(dtr!ec_valore) <> 0 Then
          dQuota = If(dtr Is dtrUltima, dResto, CDec(ArrDbl(dSpeacc * NTSCDec(dtr!ec_valore) / dTot, oCldDocu.TrovaNdec(0))))
          dResto -= dQuota
        End If
        dtr!ec_valstat = DeterminaValoreStatistico(dtr, 0D) + dQuota
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' After a save, with the alerts on (Abilita_Alert): the rows of the saved document (not of a kit) that sell below cost
  ''' under the document type's below-cost check (its mode for a new or a changed document, SottoCosto), told in one alert
  ''' of the common entity (Verifica_Genera_Alert); none, no alert.
  ''' </summary>
  Public Overridable Function AlertSottoCosto() As Boolean
    Dim dNetto As Decimal, dCosto As Decimal
    Dim strMsg As String = "", strRighe As String = ""
    Try
      Dim strModo As String = If(bNew, strTestSottoCosto, strTestSottoCostoModifica)
      If strModo <> "A" AndAlso strModo <> "P" AndAlso strModo <> "B" Then Return True
      Dim dtrT As DataRow = dttET.Rows(0)
      For Each dtrEC As DataRow In dttEC.Select("ec_flkit <> 'A' AND ec_flkit <> 'T'")
        If SottoCosto(NTSCStr(dtrEC!ec_codart), NTSCInt(dtrEC!ec_fase), NTSCDec(dtrEC!ec_quant), NTSCDec(dtrEC!ec_prezzo), NTSCDate(dtrT!et_datdoc), NTSCInt(dtrT!et_valuta),
                      New Decimal() {NTSCDec(dtrEC!ec_scont1), NTSCDec(dtrEC!ec_scont2), NTSCDec(dtrEC!ec_scont3), NTSCDec(dtrEC!ec_scont4), NTSCDec(dtrEC!ec_scont5), NTSCDec(dtrEC!ec_scont6),
                                     NTSCDec(dtrT!et_scont1), NTSCDec(dtrT!et_scont2), NTSCDec(dtrT!et_scopag), NTSCDec(dtrEC!ec_scontp)}, NTSCDec(dtrEC!ec_scontv),
                      strTestSottoCostoTipo, strTestSottoCostoZero, dTestSottoCostoRicaricoMinimo, If(NTSCStr(dtrEC!ec_umprz) = "S", NTSCStr(dtrEC!ec_unmis), Nothing), dNetto, dCosto, strMsg) Then
          strRighe &= oApp.Tr(Me, 130586178543478346, " . Riga: '|" & NTSCStr(dtrEC!ec_riga) & "|', articolo: '|" & NTSCStr(dtrEC!ec_codart) & "|', prezzo netto: |" & dNetto.ToString(oApp.FormatPrzUn) &
                              "| <--> costo|" & strMsg & "|: |" & If(bTestSottoCostoOscuraCosto, "*********", dCosto.ToString(oApp.FormatPrzUn)) & "|") & vbCrLf
        End If
      Next
      If strRighe = "" Then Return True
      Dim dttAlert As DataTable = CType(oCleComm, CLELBMENU).CreaDynasetAlert
      dttAlert.Rows.Add(dttAlert.NewRow)
      dttAlert.Rows(0)!codditt = strDittaCorrente
      dttAlert.Rows(0)!strMsg = oApp.Tr(Me, 130586178180037685, "Documento tipo '|" & NTSCStr(dtrT!et_tipork) & "|' anno |" & NTSCStr(dtrT!et_anno) & "| serie '|" & NTSCStr(dtrT!et_serie) &
                                        "|' numero |" & NTSCStr(dtrT!et_numdoc) & "| salvato con righe vendute sotto costo:") & vbCrLf & strRighe
      dttAlert.AcceptChanges()
      CType(oCleComm, CLELBMENU).Verifica_Genera_Alert(2, strDittaCorrente, "BSVEBOLL", 1, 0, dttAlert)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' After the save's check of the declarations of intent: declaration nAnno/nNumero has used dPercUso per cent of its
  ''' plafond, past the company's threshold (dPercControlloImportoDich); told in an alert of the common entity.
  ''' </summary>
  Public Overridable Function AlertSuperamentoSogliaDichint(ByVal nAnno As Integer, ByVal nNumero As Integer, ByVal dPercUso As Decimal) As Boolean
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      Dim dttAlert As DataTable = CType(oCleComm, CLELBMENU).CreaDynasetAlert
      dttAlert.Rows.Add(dttAlert.NewRow)
      dttAlert.Rows(0)!codditt = strDittaCorrente
      dttAlert.Rows(0)!strMsg = oApp.Tr(Me, 132725483245554767, "La dichiarazione d'intento |" & nNumero & "/" & nAnno & "| del conto |" & NTSCInt(dtrT!et_conto) & "| ha raggiunto il |" &
                                        dPercUso.ToString("0.00") & "|% del plafond, oltre la soglia del |" & dPercControlloImportoDich.ToString("0.00") & "|% (documento tipo '|" & NTSCStr(dtrT!et_tipork) &
                                        "|' anno |" & NTSCStr(dtrT!et_anno) & "| serie '|" & NTSCStr(dtrT!et_serie) & "|' numero |" & NTSCStr(dtrT!et_numdoc) & "|).")
      dttAlert.AcceptChanges()
      CType(oCleComm, CLELBMENU).Verifica_Genera_Alert(2, strDittaCorrente, "BSVEBOLL", 4, 0, dttAlert)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The date the first payment of a document of kind strTipork runs from (et_datapag, "data decorrenza primo
  ''' pagamento"): the departure date of the goods strDatpar when the document has one, else the document date strDatdoc.
  ''' </summary>
  Public Overridable Function CalcolaDataScadenza(ByVal strTipork As String, ByVal strDatpar As String, ByVal strDatdoc As String) As String
    If IsDate(strDatpar) AndAlso CDate(strDatpar).Year > 1900 Then Return CDate(strDatpar).ToShortDateString
    Return strDatdoc
  End Function

  ''' <summary>
  ''' The economic competence dates of the rows (ec_datini, ec_datfin) taken from a document dated dtDataOrig move with
  ''' the new document's date dtDataNuova (option DataCompAggiornaSempre 1): each set date by the days between the two.
  ''' </summary>
  Public Overridable Function CalcolaDateCompletenza_DeterminaNuoveDateDiRiga(ByVal dtDataOrig As Date, ByVal dtDataNuova As Date) As Boolean
    Try
      Dim nGiorni As Integer = CInt((dtDataNuova.Date - dtDataOrig.Date).TotalDays)
      If nGiorni = 0 OrElse dtDataOrig = Date.MinValue OrElse dtDataNuova = Date.MinValue Then Return True
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        For Each strCol As String In New String() {"ec_datini", "ec_datfin"}
          If Not IsDBNull(dtr(strCol)) AndAlso NTSCDate(dtr(strCol)) > New Date(1900, 1, 1) Then dtr(strCol) = NTSCDate(dtr(strCol)).AddDays(nGiorni)
        Next
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The sign document type strTipork gives the plafond of a declaration of intent (the data class's: notes of credit take it back).</summary>
  Public Overridable Function CalcolaImportiDichint_GetSegno(ByVal strTipork As String) As Integer
    Return oCldDocu.Dichint_CalcolaSegnoSingoloDocumento(strDittaCorrente, strTipork)
  End Function

  ''' <summary>The check digit of a payment slip's reference number (CLN__STD's).</summary>
  Public Overridable Function calcolaPVRCheck(ByVal strNum As String) As Integer
    Return CLN__STD.calcolaPVRCheck(strNum)
  End Function

  ''' <summary>
  ''' The instalments of the document (et_tippaga_n, et_datsca_n, et_impsca_n, et_impscav_n, n 1..8) from its payment
  ''' terms et_codpaga through the common entity's CalcolaScad (tabpaga), as 132 CLECRGSOF does: the balance to pay is
  ''' the total less the rounding discount and the free goods, the dates run from the document date (et_datapag for a
  ''' payment of kind 4).
  ''' A zero balance clears them (False with a message when bVisMessageSaldo0); more than 8 instalments are refused
  ''' with bVisMessageSaldo0. Instalments changed by hand (bModifCastScad) stay, as 181 CLEPABOLL's do, while their sum is
  ''' still the balance to pay; otherwise the operator is told and they are computed again.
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
      If bModifCastScad Then
        Dim dRate As Decimal = 0
        For i = 1 To 8
          dRate += NTSCDec(dtrT("et_impsca_" & i))
        Next
        If dTotfat = CDec(ArrDbl(dRate, oCldDocu.TrovaNdec(0))) Then Return True
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000006101, "L'importo precedentemente ripartito sulle rate di scadenza è modificato pertanto le rate verranno ricalcolate.")))
        bModifCastScad = False
      End If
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

  ''' <summary>
  ''' Whether the transport sheet (SCHETRASP, FRMMGSCTR) is to be opened: it belongs to a transport by carrier (et_acuradi
  ''' "V"), and needs the carrier (et_vettor). From the toolbar (not bInSalva) False tells why it can't be opened. On saving
  ''' (bInSalva) True asks the screen to open it while the document has none (with the option ConfermacompilazioneSchedaTrasp
  ''' the operator is asked first); a carrier transport without its carrier sets bBloccaSalva, and the save stops.
  ''' </summary>
  Public Overridable Function CheckAperturaSchetrasp(ByVal bInSalva As Boolean, ByRef bBloccaSalva As Boolean) As Boolean
    bBloccaSalva = False
    If dttET.Rows.Count = 0 Then Return False
    With dttET.Rows(0)
      If NTSCStr(!et_acuradi) <> "V" Then
        If Not bInSalva Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000121, "La scheda di trasporto si compila per il trasporto a cura del vettore.")))
        Return False
      End If
      If NTSCInt(!et_vettor) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000122, "Trasporto a cura del vettore: indicare il vettore.")))
        bBloccaSalva = bInSalva
        Return False
      End If
    End With
    If Not bInSalva Then Return True
    If dttSCHETRASP.Rows.Count > 0 Then Return False
    If bConfermacompilazioneSchedaTrasp Then
      Dim evnt As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 500000000000000123, "Trasporto a cura del vettore: compilare la scheda di trasporto?"))
      ThrowRemoteEvent(evnt)
      Return evnt.RetValue = "YES"
    End If
    Return True
  End Function

  ''' <summary>The CRM's check of the operator's access to the document's account on opening (extended module 32): the company's key holds no CRM, the document opens (bRipristina stays).</summary>
  Public Overridable Function CheckCrm(ByRef bRipristina As Boolean) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The credit check of account lConto for the document dttEt (as 132's CheckFidoInsol): the
  ''' entity of the check (302 CLECGDCST, BECGDCST) is asked the exposure against the credit
  ''' limit, the unpaid items and the overdue direct remittances, with the document at its total;
  ''' before a save (not bDopo) it may block the account (its options), after it only reports.
  ''' bBloccaCli says the account was blocked; objParamFido tells what was exceeded and whether the
  ''' document's options (Bl_cliente_sup_fido, Bl_cliente_per_insol, Bl_cliente_RD_scadute) stop
  ''' its save. False on error.
  ''' </summary>
  Public Overridable Function CheckFidoInsol(ByVal bDopo As Boolean, ByVal lConto As Integer, ByRef dttEt As DataTable, ByRef bBloccaCli As Boolean,
                                             Optional ByRef objParamFido As DTOMGDOCU_ParamFido = Nothing) As Boolean
    Dim oDcst As New CLE__DCST
    Dim eEntity As CLECGDCST = Nothing
    Dim nEscomp As Integer = 0
    Dim strErr As String = ""
    Dim objTmp As Object = Nothing
    Try
      If objParamFido Is Nothing Then objParamFido = New DTOMGDOCU_ParamFido
      oCldDocu.EscompFromDate(strDittaCorrente, NTSCDate(dttEt.Rows(0)!et_datdoc), nEscomp)
      With oDcst
        .lConto = lConto
        .nEscomp = nEscomp
        .strData = NTSCDate(dttEt.Rows(0)!et_datdoc).ToShortDateString
        .bControllaFido = True
        .bControllaInsoluti = True
        .bStatPagamenti = True
        .dttMotrans = dttEC
        .dImpOdierno = NTSCDec(dttEt.Rows(0)!et_totdoc)
        .bOpendoc = Not bNew
        .strTipork = NTSCStr(dttEt.Rows(0)!et_tipork)
        .nAnno = NTSCInt(dttEt.Rows(0)!et_anno)
        .strSerie = NTSCStr(dttEt.Rows(0)!et_serie)
        .lNumdoc = NTSCInt(dttEt.Rows(0)!et_numdoc)
        .bBlocca = Not bDopo
        .bVisForm = False
        .bVismess = True
      End With
      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGDOCU", "BECGDCST", objTmp, strErr, False) Then
        Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      End If
      eEntity = CType(objTmp, CLECGDCST)
      AddHandler eEntity.RemoteEvent, AddressOf GestisciEventiEntityDcst
      If Not eEntity.Init(oApp, oScript, oCleComm, "") Then Return True
      eEntity.oDcst = oDcst
      If Not eEntity.Esegui(strDittaCorrente) Then Return False
      bBloccaCli = oDcst.bClienteBloccatoOut
      With objParamFido
        .bSforamentoFido = eEntity.bFidoSuperato
        .bSforamentoInsoluti = eEntity.lNumeroInsoluti > 0
        .bSforamentoRD = eEntity.dRDScadute <> 0
        .bBloccaSalvataggio = (.bSforamentoFido AndAlso strBloccaSforamFido.Trim <> "") OrElse
                              (.bSforamentoInsoluti AndAlso strBloccainsolu.Trim <> "") OrElse
                              (.bSforamentoRD AndAlso strBloccaRDscadute.Trim.ToUpper = "S")
      End With
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    Finally
      If eEntity IsNot Nothing Then RemoveHandler eEntity.RemoteEvent, AddressOf GestisciEventiEntityDcst
    End Try
  End Function

  ''' <summary>The messages of the credit check's entity, passed on as this entity's own.</summary>
  Public Overridable Sub GestisciEventiEntityDcst(ByVal sender As Object, ByRef e As NTSEventArgs)
    ThrowRemoteEvent(e)
  End Sub

  ''' <summary>
  ''' The passive subcontracting of the document (as CheckScaricoCLavAttivo for the active one): the head's warehouse
  ''' when it is kept at a subcontractor (tabmaga tb_flclavo F or X), with bScaricoLavPass set; 0 (ControlloMagazClav
  ''' NON_GESTIRE) otherwise.
  ''' </summary>
  Public Overridable Function CheckScaricoLavorazione(ByRef bScaricoLavPass As Boolean) As Integer
    Return CheckScaricoLavorazioneRiga(NTSCInt(dttET.Rows(0)!et_magaz), bScaricoLavPass)
  End Function

  ''' <summary>The passive subcontracting of warehouse nMagaz (a row's): nMagaz when it is kept at a subcontractor (tb_flclavo F or X), with bScaricoLavoraz set; 0 otherwise.</summary>
  Public Overridable Function CheckScaricoLavorazioneRiga(ByVal nMagaz As Integer, ByRef bScaricoLavoraz As Boolean) As Integer
    Try
      bScaricoLavoraz = False
      If nMagaz = 0 Then Return 0
      Dim dtrMaga As DataRow = GetTabmagaRow(nMagaz)
      If dtrMaga Is Nothing Then Return 0
      If NTSCStr(dtrMaga!tb_flclavo) <> "F" AndAlso NTSCStr(dtrMaga!tb_flclavo) <> "X" Then Return 0
      bScaricoLavoraz = True
      Return nMagaz
    Catch ex As Exception
      GestisciErrore(ex)
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Whether the warehouses of the head (strTipo "T") are checked against the operator's plant (OkTestata): when the
  ''' company keeps stock by plant and the operator works on one (dtoGestStab.nCodStab).
  ''' </summary>
  Public Overridable Function CheckStabMaga(ByVal dtrTesta As DataRow, ByVal strTipo As String) As Boolean
    Return dtoGestStab.bGestStab AndAlso dtoGestStab.nCodStab <> 0
  End Function

  ''' <summary>
  ''' The colours of a row in the grid (backcolor_row and backcolor_&lt;column&gt;, added when missing), as 132 CLECRGSOF's:
  ''' kit components (B, T) and the kinds of row (M, S, O) their own; a price, discount or commission changed by hand
  ''' (ec_flprzmod, ec_flsc1mod .. 6, ec_flprov1mod/2mod S) light blue.
  ''' </summary>
  Public Overridable Function ColoraCelle(ByVal dtrRow As DataRow) As Boolean
    Try
      Dim dtc As DataColumnCollection = dtrRow.Table.Columns
      Dim lMod As Integer = System.Drawing.Color.LightBlue.ToArgb, lBianco As Integer = System.Drawing.Color.White.ToArgb
      ' Each coloured column and the flag telling it was changed by hand.
      Dim aCol()() As String = {New String() {"ec_prezzo", "ec_flprzmod"}, New String() {"ec_preziva", "ec_flprzmod"}, New String() {"ec_prezvalc", "ec_flprzmod"},
                                New String() {"ec_scont1", "ec_flsc1mod"}, New String() {"ec_scont2", "ec_flsc2mod"}, New String() {"ec_scont3", "ec_flsc3mod"},
                                New String() {"ec_scont4", "ec_flsc4mod"}, New String() {"ec_scont5", "ec_flsc5mod"}, New String() {"ec_scont6", "ec_flsc6mod"},
                                New String() {"ec_provv", "ec_flprov1mod"}, New String() {"ec_vprovv", "ec_flprov1mod"}, New String() {"ec_provv2", "ec_flprov2mod"},
                                New String() {"ec_vprovv2", "ec_flprov2mod"}}
      If Not dtc.Contains("backcolor_row") Then dtc.Add("backcolor_row")
      For Each a As String() In aCol
        If Not dtc.Contains("backcolor_" & a(0)) Then dtc.Add("backcolor_" & a(0))
      Next
      Dim lRiga As Integer = If(NTSCStr(dtrRow!ec_flkit) = "B" OrElse NTSCStr(dtrRow!ec_flkit) = "T", System.Drawing.Color.FromArgb(-3604536).ToArgb, lBianco)
      If dtc.Contains("ec_tiporiga") Then
        Select Case NTSCStr(dtrRow!ec_tiporiga)
          Case "M" : lRiga = System.Drawing.Color.LightGreen.ToArgb
          Case "S" : lRiga = System.Drawing.Color.DodgerBlue.ToArgb
          Case "O" : lRiga = System.Drawing.Color.MediumSeaGreen.ToArgb
        End Select
      End If
      dtrRow!backcolor_row = lRiga
      For Each a As String() In aCol
        dtrRow("backcolor_" & a(0)) = If(dtc.Contains(a(1)) AndAlso NTSCStr(dtrRow(a(1))) = "S", lMod, lBianco)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The summary boxes of a document whose boxes were unlocked (et_flscdb S, TestPreSalvaTestmag_ControllaCastelletti,
  ''' CastControllaCastelletti): the counter-accounts' amounts must add up to the VAT boxes' taxable amount, in the
  ''' company's currency and in the document's; False with a message when they don't.
  ''' </summary>
  Public Overridable Function ControllaCastelletti(ByVal dTotImponib As Decimal, ByVal dTotContr As Decimal, ByVal dTotImponibVal As Decimal, ByVal dTotContrVal As Decimal) As Boolean
    If dTotImponib <> dTotContr Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667188606562501, "Il totale delle contropartite (|" & dTotContr.ToString(oApp.FormatImporti) &
                                                   "|) non coincide con il totale imponibile dei castelletti IVA (|" & dTotImponib.ToString(oApp.FormatImporti) & "|).")))
      Return False
    End If
    If dTotImponibVal <> dTotContrVal Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667188606562502, "Il totale in valuta delle contropartite (|" & dTotContrVal.ToString(oApp.FormatImporti) &
                                                   "|) non coincide con il totale imponibile in valuta dei castelletti IVA (|" & dTotImponibVal.ToString(oApp.FormatImporti) & "|).")))
      Return False
    End If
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

  ''' <summary>
  ''' The check of a row before it goes into the rows (as 132 CLECRGSOF's): unless lTipo is 1, its price against the cost
  ''' (TestSottoCostoSTD) when the document type checks it on the rows (TestSottoCostoQuando A or C), in the mode of a new
  ''' or a changed document; kit components (ec_flkit A, T) are not checked.
  ''' </summary>
  Public Overridable Function CorpoCheckRiga(ByVal lTipo As Integer, ByRef dtrEC As DataRow) As Boolean
    Try
      If lTipo = 1 Then Return True
      Dim strModo As String = If(bNew, strTestSottoCosto, strTestSottoCostoModifica)
      If strModo <> "A" AndAlso strModo <> "P" AndAlso strModo <> "B" Then Return True
      If strTestSottoCostoQuando <> "A" AndAlso strTestSottoCostoQuando <> "C" Then Return True
      If NTSCStr(dtrEC!ec_flkit) = "A" OrElse NTSCStr(dtrEC!ec_flkit) = "T" Then Return True
      Dim dtrT As DataRow = dttET.Rows(0)
      If strTestSottoPWD = "" Then strTestSottoPWD = UCase(oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "TestSottoCostoPWD", "CHANGEME", NTSCStr(dtrT!et_tipork), "CHANGEME"))
      Return TestSottoCostoSTD(NTSCStr(dtrEC!ec_codart), NTSCInt(dtrEC!ec_fase), NTSCDec(dtrEC!ec_quant), NTSCDec(dtrEC!ec_prezzo), NTSCDate(dtrT!et_datdoc), NTSCInt(dtrT!et_valuta),
                               NTSCDec(dtrEC!ec_scont1), NTSCDec(dtrEC!ec_scont2), NTSCDec(dtrEC!ec_scont3), NTSCDec(dtrEC!ec_scont4), NTSCDec(dtrEC!ec_scont5), NTSCDec(dtrEC!ec_scont6),
                               NTSCDec(dtrT!et_scont1), NTSCDec(dtrT!et_scont2), NTSCDec(dtrT!et_scopag), NTSCStr(dtrEC!ec_flkit), strTestSottoPWD, strModo, strTestSottoCostoTipo,
                               strTestSottoCostoZero, strTestSottoCostoQuando, False, dTestSottoCostoRicaricoMinimo, bTestSottoCostoOscuraCosto, NTSCInt(dtrEC!ec_riga),
                               NTSCInt(dtrEC!ec_codtpro), NTSCStr(dtrEC!ec_flprznet), NTSCDec(dtrEC!ec_scontp), NTSCDec(dtrEC!ec_scontv),
                               If(NTSCStr(dtrEC!ec_umprz) = "S", NTSCStr(dtrEC!ec_unmis), Nothing))
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Saves row nRow of the unloads of a production document (CORPOIMP, dttECIMP) as RecordSalva saves a row of the
  ''' body: with bDelete it is deleted, otherwise its value is computed (SettaValoriRiga); the document has changes.
  ''' </summary>
  Public Overridable Function CorpoImpRecordSalva(ByVal nRow As Integer, Optional ByVal bDelete As Boolean = False, Optional ByVal dtrRiga As DataRow = Nothing) As Boolean
    Try
      If dttECIMP Is Nothing OrElse nRow < 0 OrElse nRow >= dttECIMP.Rows.Count Then Return True
      Dim dtr As DataRow = dttECIMP.Rows(nRow)
      If dtr.RowState = DataRowState.Deleted OrElse dtr.RowState = DataRowState.Detached Then Return True
      If bDelete Then
        dtr.Delete()
      Else
        SettaValoriRiga(dtr)
      End If
      bHasChanges = True
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The company's counter-account nCodcove moved by the account's offset (an_agcontrop, lAgControp) when the moved code
  ''' is one of the company's counter-accounts (dsTabcove), as 172 CLDVEPNFA's does on posting; else nCodcove.
  ''' </summary>
  Public Overridable Function CoveAggControp(ByVal nCodcove As Integer) As Integer
    If lAgControp = 0 OrElse nCodcove = 0 Then Return nCodcove
    If dsTabcove Is Nothing OrElse Not dsTabcove.Tables.Contains("TABCOVE") Then Return nCodcove
    If dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & (nCodcove + lAgControp).ToString).Length > 0 Then Return nCodcove + lAgControp
    Return nCodcove
  End Function

  ''' <summary>Whether some pair of dtCodArfo (ec_codart, ec_codarfo: the rows' articles and the account's own codes for them) is not yet among the codes of account lConto (codarfo): the save then asks to create them (InserisciCodArfo).</summary>
  Public Overridable Function CreaArticoliSuCodarfo(ByVal lConto As Integer, ByVal dtCodArfo As DataTable) As Boolean
    Try
      For Each dtr As DataRow In dtCodArfo.Rows
        If NTSCStr(dtr!ec_codarfo).Trim = "" OrElse NTSCStr(dtr!ec_codart).Trim = "" Then Continue For
        If oCldDocu.GetArticoloDaCodarfo(strDittaCorrente, lConto, NTSCStr(dtr!ec_codarfo)) = "" Then Return True
      Next
      Return False
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The name of a customer block of an order's head (td_blocco), as the orders' screen lists them.</summary>
  Public Overridable Function DescrBlocco(ByVal strBlocco As String) As String
    Select Case strBlocco
      Case "N" : Return oApp.Tr(Me, 128705506979843751, "Nessun blocco")
      Case "B" : Return oApp.Tr(Me, 128705506979843752, "Blocco fisso")
      Case "F" : Return oApp.Tr(Me, 128705506979843753, "Blocco fuori Fido")
      Case "I" : Return oApp.Tr(Me, 128705506979843754, "Blocco insoluti")
      Case "R" : Return oApp.Tr(Me, 128705506979843755, "Blocco RD Scadute")
    End Select
    Return strBlocco
  End Function

  ''' <summary>
  ''' The statistical value of a row: its value (dValore, or the row's ec_valore when 0) raised by its percentage
  ''' of statistical value (ec_percvst), rounded to the currency's decimals: value 1000 at 10% gives 1100.
  ''' </summary>
  Public Overridable Function DeterminaValoreStatistico(ByVal dtrEC As DataRow, ByVal dValore As Decimal) As Decimal
    If dValore = 0 Then dValore = NTSCDec(dtrEC!ec_valore)
    Return CDec(ArrDbl(dValore * (100 + NTSCDec(dtrEC!ec_percvst)) / 100, oCldDocu.TrovaNdec(0)))
  End Function

  ''' <summary>The renumbering of a new document whose number another took is not told (option DisabilitaMsgCambioNumDoc): the save goes on with the new number.</summary>
  Public Overridable Function DisabilitaMsgCambioNumDoc() As Boolean
    Return nDisabilitaMsgCambioNumDoc <> 0
  End Function

  ''' <summary>The document locks this entity holds (doclock, by their moment): the one of the open document is dtControllaConcorrenzaOggettiDataLock.</summary>
  Public lstDocumentLock As New List(Of Date)
  Public dtControllaConcorrenzaOggettiDataLock As Date = Date.MinValue

  ''' <summary>
  ''' With the company's option ControllaConcorrenzaOggetti (1 or -1) the operator takes a lock
  ''' (doclock) on document strTipork/nAnno/strSerie/lNumdoc (lVers 0): the one open on the screen
  ''' (bDocumentoAperto) or another one the document takes rows from (orders, notes). The locks go
  ''' with DocumentLockRemove; DocumentLockCheck shows those of the others.
  ''' </summary>
  Public Overridable Function DocumentLockAdd(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                              ByVal lVers As Integer, ByVal bDocumentoAperto As Boolean) As Boolean
    Try
      If Not (nControllaConcorrenzaOggetti = 1 OrElse nControllaConcorrenzaOggetti = -1) Then Return True
      ' A new document (no number yet) has nothing to lock.
      If lNumdoc = 0 Then Return True
      ' Each lock has its own moment (the key of doclock with the operator).
      Dim dtLock As Date = Date.Now
      If lstDocumentLock.Count > 0 AndAlso dtLock <= lstDocumentLock(lstDocumentLock.Count - 1) Then dtLock = lstDocumentLock(lstDocumentLock.Count - 1).AddMilliseconds(10)
      If Not oCldDocu.DocumentLockAdd(strDittaCorrente, dtLock, strTipork, nAnno, strSerie, lNumdoc, lVers) Then Return False
      lstDocumentLock.Add(dtLock)
      If bDocumentoAperto Then dtControllaConcorrenzaOggettiDataLock = dtLock
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Whether other operators (or other screens) hold document strTipork/nAnno/strSerie/lNumdoc:
  ''' strMsgOut names the first such lock, "" when there is none (this entity's own locks don't
  ''' count). bDocumentLockNoSave is cleared first; the callers set it by the option.
  ''' </summary>
  Public Overridable Function DocumentLockCheck(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                                ByVal lVers As Integer, ByRef strMsgOut As String) As Boolean
    Try
      strMsgOut = ""
      bDocumentLockNoSave = False
      If Not (nControllaConcorrenzaOggetti = 1 OrElse nControllaConcorrenzaOggetti = -1) Then Return True
      Return oCldDocu.DocumentLockCheck(strDittaCorrente, lstDocumentLock, strTipork, nAnno, strSerie, lNumdoc, lVers, strMsgOut)
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>Gives back the document locks this entity holds (DocumentLockAdd).</summary>
  Public Overridable Function DocumentLockRemove() As Boolean
    Try
      If Not (nControllaConcorrenzaOggetti = 1 OrElse nControllaConcorrenzaOggetti = -1) Then Return True
      For Each dtLock As Date In lstDocumentLock
        If Not oCldDocu.DocumentLockRemove(strDittaCorrente, dtLock) Then Return False
      Next
      lstDocumentLock.Clear()
      dtControllaConcorrenzaOggettiDataLock = Date.MinValue
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The project management's file of the document (bModPM): the company's key holds no PM, nothing to load.</summary>
  Public Overridable Sub FileApriCaricaPM()
  End Sub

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

  ''' <summary>The notes of a new document: the notes that new documents of its type take (strTestoNote, 267 GetNoteCF) added after those already typed (strNoteCf), on a new line; either alone when the other is empty.</summary>
  Public Overridable Function GetNoteCfNuovoDocumento(ByVal strTestoNote As String, ByVal strNoteCf As String) As String
    If strTestoNote.Trim = "" Then Return strNoteCf
    If strNoteCf.Trim = "" Then Return strTestoNote
    If strNoteCf.Contains(strTestoNote) Then Return strNoteCf
    Return strNoteCf.TrimEnd & vbCrLf & strTestoNote
  End Function

  ''' <summary>The row of counter-account nCodcove in the cached table (dsTabcove, CaricaTabelleCache), Nothing when unknown.</summary>
  Public Overridable Function GetTabcoveRow(ByVal nCodcove As Integer) As DataRow
    If dsTabcove Is Nothing OrElse Not dsTabcove.Tables.Contains("TABCOVE") Then Return Nothing
    Dim dtr() As DataRow = dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & nCodcove.ToString)
    Return If(dtr.Length > 0, dtr(0), Nothing)
  End Function

  ''' <summary>The row of warehouse nCodmaga in the cached table (dsTabmaga, CaricaTabelleCache), Nothing when unknown.</summary>
  Public Overridable Function GetTabmagaRow(ByVal nCodmaga As Integer) As DataRow
    If dsTabmaga Is Nothing OrElse Not dsTabmaga.Tables.Contains("TABMAGA") Then Return Nothing
    Dim dtr() As DataRow = dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & nCodmaga.ToString)
    Return If(dtr.Length > 0, dtr(0), Nothing)
  End Function

  ''' <summary>The format the rows' stock is shown in (strFormatQtaEsistCorpo, the screen reads it): the document type's FormatQtaEsistCorpo, else the program's quantities'.</summary>
  Public Overridable Sub ImpostaFormatQtaEsistCorpo(ByVal strFormat As String)
    strFormatQtaEsistCorpo = If(NTSCStr(strFormat).Trim = "", oApp.FormatQta, strFormat)
  End Sub

  ''' <summary>
  ''' What the document entity reads of the company once (the screens call it after choosing the company): its module
  ''' masks, its data (tabanaz), the cached tables, its options (LeggiRegistro) and the sales and purchase settings.
  ''' </summary>
  Public Overridable Function InitExt() As Boolean
    ' The company's module masks, read as the orders' entity reads the first (CLEORGSOR.Init) and CLEVEBOLL asks them.
    lModuliDittaDitt = ModuliDittaDitt(strDittaCorrente)
    lModuliExtDittaDitt = ModuliExtDittaDitt(strDittaCorrente)
    lModuliSupDittaDitt = ModuliSupDittaDitt(strDittaCorrente)
    ' The company's data (tabanaz) the save checks read.
    Dim dsAnaz As New DataSet
    oCldDocu.LeggiTabellaSemplice(strDittaCorrente, "tabanaz", dsAnaz)
    dttAnaz = dsAnaz.Tables("TABANAZ")
    CaricaTabelleCache()
    ' Of the modules of the activation key: contracts and commercial conditions (33554432).
    bModCCC = (lModuliSupDittaDitt And 33554432) <> 0
    LeggiRegistro()
    ' The sales and purchase settings a new document starts from (the document screen reads them no other way).
    Return LeggePevePeac()
  End Function

  ''' <summary>The rows sent to the shop-floor system (MES, bModMES_WMS): the company's key holds no MES, nothing is sent (True, no message).</summary>
  Public Overridable Function InvioAMes(ByVal strPar As String, ByVal strTipo As String, ByVal oRiga As Object, ByRef strMsg As String) As Boolean
    strMsg = ""
    Return True
  End Function

  ''' <summary>Whether the open document is one of the OSS/IOSS schemes (bsModOSS): the company's key holds no OSS, it isn't.</summary>
  Public Overridable Function IsDocumentoOSS_IOSS() As Boolean
    Return False
  End Function

  ''' <summary>Whether row nRow may change its causal (rows sent to the MES keep theirs): without the MES in the company's key, every row.</summary>
  Public Overridable Function IsRowMesEnable(ByVal nRow As Integer) As Boolean
    Return True
  End Function

  ''' <summary>The job (and in strSubComm its sub-job) of row lRiga of document strTipoDoc/nAnno/strSerie/lNumdoc (movmag), 0 when the row isn't there.</summary>
  Public Overridable Function LeggiCommessaRiga(ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer,
                                                ByRef strSubComm As String) As Integer
    Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT mm_commeca, mm_subcommeca FROM movmag WHERE codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 AND mm_riga = @p5",
                                                     CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strTipoDoc, nAnno, strSerie, lNumdoc, lRiga)
    strSubComm = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!mm_subcommeca), "")
    Return If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!mm_commeca), 0)
  End Function

  ''' <summary>The lot of row lRiga of document strTipoDoc/nAnno/strSerie/lNumdoc (the data class's).</summary>
  Public Overridable Function LeggiLottoRiga(ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer) As Integer
    Return oCldDocu.LeggiLottoRiga(strDittaCorrente, strTipoDoc, nAnno, strSerie, lNumdoc, lRiga)
  End Function

  ''' <summary>
  ''' The VAT code of the collection and transport charges of a sales document on its date, from the company's sales
  ''' settings (tabpeve) as 181 CLEPABOLL reads them: before the end of the third code's validity that one, before the end
  ''' of the second's that one, else tb_ivainc.
  ''' </summary>
  Public Overridable Function RitornaCodIvaSpeseIncasso() As Integer
    If dttPeve Is Nothing OrElse dttPeve.Rows.Count = 0 Then Return 0
    Dim dtrP As DataRow = dttPeve.Rows(0)
    Dim dtDoc As Date = NTSCDate(dttET.Rows(0)!et_datdoc)
    If Not IsDBNull(dtrP!tb_datfinivainc3) AndAlso dtDoc < NTSCDate(dtrP!tb_datfinivainc3) Then Return NTSCInt(dtrP!tb_ivainc3)
    If Not IsDBNull(dtrP!tb_datfinivainc2) AndAlso dtDoc < NTSCDate(dtrP!tb_datfinivainc2) Then Return NTSCInt(dtrP!tb_ivainc2)
    Return NTSCInt(dtrP!tb_ivainc)
  End Function

  ''' <summary>The VAT of an OSS row taken out of its price: without OSS in the company's key the row keeps its VAT.</summary>
  Public Overridable Function ScorporaIVASuArticolo_OSS(ByVal dtrEC As DataRow, ByVal bRicalcola As Boolean) As Boolean
    Return True
  End Function

  ''' <summary>Whether year nAnno and series strSerie are an OSS/IOSS series (its document types in dtt): without OSS in the company's key, none is.</summary>
  Public Overridable Function SerieOSS_IOSS_Valida(ByVal nAnno As Integer, ByVal strSerie As String, ByRef dtt As DataTable) As Boolean
    dtt = New DataTable
    Return False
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
        ' The row takes the promotion it names (FRMMGPROA's choice) and no other: none chosen, the list price.
        .bConspromo = NTSCInt(dtrEC!ec_codtpro) <> 0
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

  ''' <summary>A new document's creation date and time (et_datcreaz, et_orcreaz as hhmmss), which order the movements of one day (serial numbers).</summary>
  Public Overridable Sub SettaDatiCreazione()
    Dim dtNow As DateTime = DateTime.Now
    If dttET.Columns.Contains("et_datcreaz") Then dttET.Rows(0)!et_datcreaz = dtNow.Date
    If dttET.Columns.Contains("et_orcreaz") Then dttET.Rows(0)!et_orcreaz = CDec(dtNow.ToString("HHmmss"))
  End Sub

  ''' <summary>
  ''' A production load row (T) closed at balance (ec_salcon, or ec_npsalcon for a pick note's) closes its unloads too
  ''' (the CORPOIMP rows whose ec_prriga is its ec_riga).
  ''' </summary>
  Public Overridable Function SettaSaldoRigaScarichiELavorazioni(ByVal dtrEC As DataRow) As Boolean
    Try
      If dttECIMP Is Nothing Then Return True
      For Each dtr As DataRow In dttECIMP.Select("ec_prriga = " & NTSCInt(dtrEC!ec_riga))
        For Each strCol As String In New String() {"ec_salcon", "ec_npsalcon"}
          If dtrEC.Table.Columns.Contains(strCol) AndAlso dttECIMP.Columns.Contains(strCol) AndAlso NTSCStr(dtrEC(strCol)) = "S" Then dtr(strCol) = "S"
        Next
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The project management's residuals of a row from its quantity (ec_pm*, bModPM): the company's key holds no PM, the row stays as it is.</summary>
  Public Overridable Sub SistemaPMSalconDaQta(ByVal dtrEC As DataRow)
  End Sub

  ''' <summary>The project management's split of a row taken up (dFCostores, dFQtares) by its quantity and value: without PM in the company's key, nothing to split.</summary>
  Public Overridable Sub SistemaPMSalconDaQta_VarF(ByVal dQuant As Decimal, ByVal dValore As Decimal)
  End Sub

  ''' <summary>
  ''' With the document type's option SpeseIncSoloSuPrimaFatt, an invoice gets no collection charges (the caller clears
  ''' et_flspinc) when another invoice of the same account and month already bears them (tm_flspinc S).
  ''' </summary>
  Public Overridable Function SpeseIncSoloSuPrimaFatt() As Boolean
    Try
      If Not bSpeseIncSoloSuPrimaFatt Then Return False
      Dim dtrT As DataRow = dttET.Rows(0)
      If Not "ADS".Contains(NTSCStr(dtrT!et_tipork)) OrElse NTSCStr(dtrT!et_tipork) = "" OrElse NTSCInt(dtrT!et_conto) = 0 Then Return False
      Dim dtDoc As Date = NTSCDate(dtrT!et_datdoc)
      Dim dtInizio As New Date(dtDoc.Year, dtDoc.Month, 1)
      Return oCldDocu.OpenRecordsetPar("SELECT tm_numdoc FROM testmag WHERE codditt = @p0 AND tm_tipork IN ('A', 'D', 'S') AND tm_conto = @p1 AND tm_flspinc = 'S'" &
                                       " AND tm_datdoc >= @p2 AND tm_datdoc < @p3 AND NOT (tm_tipork = @p4 AND tm_anno = @p5 AND tm_serie = @p6 AND tm_numdoc = @p7)", CLE__APP.DBTIPO.DBAZI,
                                       strDittaCorrente, NTSCInt(dtrT!et_conto), dtInizio, dtInizio.AddMonths(1), NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno),
                                       NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc)).Rows.Count > 0
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The checks of a delete: the operator's locks on deleting
  ''' (Accconf_CheckSalvaCancella "CANC"), then those of the document program when it has them
  ''' (the sales documents: TestPreCancellaTestmag_CheckCa2 for the second analytical accounting,
  ''' _GPV for the point of sale's documents, _ACCONTI for advance invoices). False at the first
  ''' that fails.
  ''' </summary>
  Public Overridable Function TestPreCancellaTestmag() As Boolean
    Dim oMe As Object = Me
    Try
      If Not Accconf_CheckSalvaCancella("CANC", "") Then Return False
      If Me.GetType.GetMethod("TestPreCancellaTestmag_CheckCa2") IsNot Nothing Then
        Dim bBloccoxCg As Boolean = False
        If Not CBool(oMe.TestPreCancellaTestmag_CheckCa2(False, False, bBloccoxCg)) Then Return False
      End If
      If Me.GetType.GetMethod("TestPreCancellaTestmag_GPV") IsNot Nothing AndAlso Not CBool(oMe.TestPreCancellaTestmag_GPV()) Then Return False
      If Me.GetType.GetMethod("TestPreCancellaTestmag_ACCONTI") IsNot Nothing AndAlso Not CBool(oMe.TestPreCancellaTestmag_ACCONTI()) Then Return False
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The licence's expiry check of a save (as 132 and 181 make it): a new document dated after
  ''' the expiry of the activation key (ActKey.DataScad) is refused, and a demonstration key
  ''' refuses it beyond 500 rows of documents (GetNrecTot of the data class: movmag, or movord for
  ''' orders). True when the save must be blocked (a message says why); existing documents pass.
  ''' </summary>
  Public Overridable Function CheckExpireDate(ByVal strDatdoc As String) As Boolean
    Dim lNumRec As Integer = 0
    Try
      If Not bNew Then Return False
      If NTSCDate(strDatdoc) > NTSCDate(oApp.ActKey.DataScad) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128526534944286000, "La data del documento, che si cerca di salvare, (|" & NTSCDate(strDatdoc).ToShortDateString &
                                                                              "|) è succesiva alla data di scadenza della chiave di attivazione del programma (|" &
                                                                              NTSCDate(oApp.ActKey.DataScad).ToShortDateString & "|)." & vbCrLf & vbCrLf & "Impossibile proseguire.")))
        Return True
      End If
      If oApp.ActKey.Demo = "S" Then
        lNumRec = oCldDocu.GetNrecTot(strDittaCorrente)
        If lNumRec > 500 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709347416594556, "Questa è una versione dimostrativa del prodotto pertanto non consente di inserire oltre le 500 righe di documento: attualmente sono presenti |" &
                                                                                lNumRec & "| righe." & vbCrLf & vbCrLf & "Impossibile proseguire.")))
          Return True
        End If
      End If
      Return False
    Catch ex As Exception
      GestisciErrore(ex)
      Return True
    End Try
  End Function

  ''' <summary>
  ''' The standard checks of a save (TestPreSalvaTestmag calls them after its own, as 132's
  ''' TestPreSalvaSTD): a head to save, no VAT-inclusive new document under an exemption, an
  ''' exchange rate for a foreign currency, no row without article, the operator's locks (Accconf_CheckSalvaCancella), then the licence's expiry
  ''' (CheckExpireDate). False with a message at the first that fails.
  ''' </summary>
  Public Overridable Function TestPreSalvaSTD() As Boolean
    Try
      If bInUnload Then Return False
      If dttET.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222099843750, "Impossibile salvare: non è presente nessun documento da trattare")))
        Return False
      End If
      Dim dtrT As DataRow = dttET.Rows(0)
      If bNew AndAlso NTSCInt(dtrT!et_codese) <> 0 AndAlso NTSCStr(dtrT!et_scorpo) = "S" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523713058482000, "Un documento in esenzione non può essere di tipo IVA inclusa (scorporo)")))
        Return False
      End If
      If NTSCInt(dtrT!et_valuta) <> 0 AndAlso NTSCDec(dtrT!et_cambio) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523168912287500, "Il cambio deve essere diverso da 0 quando è indicata la valuta")))
        Return False
      End If
      If dttEC.Select("ec_codart = ' ' OR ec_codart = ''").Length > 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128547908506380000, "Impossibile salvare: nel corpo del documento sono presenti righe senza codice articolo")))
        Return False
      End If
      If Not Accconf_CheckSalvaCancella(If(bNew, "INS", "MOD"), "") Then Return False
      'Testiamo la data di scadenza chiave
      If CheckExpireDate(NTSCDate(dtrT!et_datdoc).ToShortDateString) Then Return False
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The final stock on save (TestPreSalvaTestmag_CheckEsistFinale), with the document type's stock check on (Test_esistenza
  ''' not N; on a saved document only with Test_esistenza_modif): what the save unloads by article, phase and warehouse (rows
  ''' whose causal takes from the stock, tb_esist -1, less what the saved document took, its movmag rows) against the stock of
  ''' artpro (ChekEsistenzaFinale; with TestEsistCome D the net availability, stock less committed). Stock left below zero:
  ''' B refuses, any other setting asks whether to go on.
  ''' </summary>
  Public Overridable Function TestPreSalvaSTD_CheckEsistFinale() As Boolean
    Try
      If strTestEsist.Trim = "" OrElse UCase(strTestEsist) = "N" Then Return True
      If Not bNew AndAlso nTestEsistModif = 0 Then Return True
      Dim dicEsist As New Dictionary(Of Integer, Integer)
      Dim dicQta As New Dictionary(Of String, Decimal)
      Dim Aggiungi = Sub(oCodart As Object, oFase As Object, oMagaz As Object, oCaus As Object, dQuant As Decimal)
                       Dim strCodart As String = NTSCStr(oCodart).Trim
                       If strCodart = "" OrElse strCodart = "D" OrElse strCodart = "M" Then Return
                       Dim nCaus As Integer = NTSCInt(oCaus)
                       If Not dicEsist.ContainsKey(nCaus) Then
                         Dim dttCaum As New DataTable
                         oCldDocu.ValCodiceDb(nCaus.ToString, strDittaCorrente, "TABCAUM", "N", "", dttCaum, "", "", "")
                         dicEsist(nCaus) = If(dttCaum.Rows.Count > 0, NTSCInt(dttCaum.Rows(0)!tb_esist), 0)
                       End If
                       If dicEsist(nCaus) <> -1 Then Return
                       Dim strKey As String = strCodart & ControlChars.Tab & NTSCInt(oFase) & ControlChars.Tab & NTSCInt(oMagaz)
                       dicQta(strKey) = If(dicQta.ContainsKey(strKey), dicQta(strKey), 0D) + dQuant
                     End Sub
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState <> DataRowState.Deleted Then Aggiungi(dtr!ec_codart, dtr!ec_fase, dtr!ec_magaz, dtr!ec_causale, NTSCDec(dtr!ec_quant))
      Next
      If Not bNew Then
        ' What the saved document already took from the stock.
        Dim dtrT As DataRow = dttET.Rows(0)
        For Each dtr As DataRow In oCldDocu.OpenRecordsetPar("SELECT mm_codart, mm_fase, mm_magaz, mm_causale, mm_quant FROM movmag WHERE codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4",
                                                             CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc)).Rows
          Aggiungi(dtr!mm_codart, dtr!mm_fase, dtr!mm_magaz, dtr!mm_causale, -NTSCDec(dtr!mm_quant))
        Next
      End If
      For Each kv As KeyValuePair(Of String, Decimal) In dicQta
        If kv.Value <= 0 Then Continue For
        Dim aKey() As String = kv.Key.Split(ControlChars.Tab)
        Dim dtt As New DataTable
        oCldDocu.ChekEsistenzaFinale(strDittaCorrente, aKey(0), NTSCInt(aKey(1)), NTSCInt(aKey(2)), dtt)
        If dtt.Rows.Count = 0 Then Continue For
        Dim dEsist As Decimal = NTSCDec(dtt.Rows(0)!ap_esist)
        If UCase(strTestEsistCome) = "D" Then dEsist -= NTSCDec(dtt.Rows(0)!ap_impeg)
        If dEsist - kv.Value >= 0 Then Continue For
        Dim strMsg As String = oApp.Tr(Me, 128667379321093751, "L'esistenza finale dell'articolo |" & aKey(0) & "|" & If(NTSCInt(aKey(1)) <> 0, " (fase |" & aKey(1) & "|)", "") &
                                       " nel magazzino |" & aKey(2) & "| sarebbe negativa: |" & dEsist.ToString(oApp.FormatQta) & "| disponibili, |" & kv.Value.ToString(oApp.FormatQta) & "| scaricati dal documento.")
        If UCase(strTestEsist) = "B" Then
          ThrowRemoteEvent(New NTSEventArgs("", strMsg))
          Return False
        End If
        Dim oEvt As New NTSEventArgs("MSG_NOYES", strMsg & vbCrLf & oApp.Tr(Me, 131713701021527392, "Proseguire ugualmente?"))
        ThrowRemoteEvent(oEvt)
        If oEvt.RetValue = "NO" Then Return False
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The rows taken from documents on approval (ec_cvtipo/anno/serie/num): those documents must be of the account of this
  ''' one (the head's account can't change while such rows stand, BeforeColUpdate_TESTA_et_conto); False with a message
  ''' naming the first row of another account's.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckContoVisione() As Boolean
    Try
      If Not dttEC.Columns.Contains("ec_cvanno") Then Return True
      Dim lConto As Integer = NTSCInt(dttET.Rows(0)!et_conto)
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted OrElse NTSCInt(dtr!ec_cvanno) = 0 Then Continue For
        Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT tm_conto FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
                                                         CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(dtr!ec_cvtipo), NTSCInt(dtr!ec_cvanno), NTSCStr(dtr!ec_cvserie), NTSCInt(dtr!ec_cvnum))
        If dtt.Rows.Count > 0 AndAlso NTSCInt(dtt.Rows(0)!tm_conto) = lConto Then Continue For
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133264527563684843, "La riga |" & NTSCInt(dtr!ec_riga) & "| si riferisce al documento di conto visione |" & NTSCStr(dtr!ec_cvtipo) & " " &
                                                     NTSCInt(dtr!ec_cvanno) & "/" & NTSCStr(dtr!ec_cvserie).Trim & "/" & NTSCInt(dtr!ec_cvnum) & "|, che non è intestato al conto |" & lConto & "| del documento.")))
        Return False
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The credit check of a save (CheckFidoInsol) of an issued document with an account, when the
  ''' document type asks for it (option Contr_fido_insol_doc not "N"; quotations skipped with
  ''' bNoCheckFidoSuPrev). Before the save a limit
  ''' exceeded that the options block refuses it with a message; strDopoSalva "DopoSalva" (after
  ''' the save) only reports.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckFido(ByVal strDopoSalva As String) As Boolean
    Dim bDopo As Boolean = (strDopoSalva = "DopoSalva")
    Dim bBloccaCli As Boolean = False
    Dim objParamFido As New DTOMGDOCU_ParamFido
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      If strContrFidoInsolinInsDoc = "N" OrElse strContrFidoInsolinInsDoc = "" Then Return True
      If Not bDocEmesso OrElse NTSCInt(dtrT!et_conto) = 0 Then Return True
      If NTSCStr(dtrT!et_tipork) = "Q" AndAlso bNoCheckFidoSuPrev Then Return True
      If Not CheckFidoInsol(bDopo, NTSCInt(dtrT!et_conto), dttET, bBloccaCli, objParamFido) Then Return bDopo
      If bDopo OrElse Not objParamFido.bBloccaSalvataggio Then Return True
      Dim strMsg As String = oApp.Tr(Me, 132654579616118119, "Attenzione! A causa dello sforamento ")
      If objParamFido.bSforamentoFido Then strMsg &= "FIDO/"
      If objParamFido.bSforamentoInsoluti Then strMsg &= "Insoluti/"
      If objParamFido.bSforamentoRD Then strMsg &= "RD/"
      strMsg = strMsg.Substring(0, strMsg.Length - 1) & oApp.Tr(Me, 132654698566040880, " non è possibile salvare il documento.")
      ThrowRemoteEvent(New NTSEventArgs("", strMsg))
      Return False
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The rows' expense types of the health card's system (bsModTS): the company's key holds no TS module, nothing to check.</summary>
  Public Overridable Function TestPreSalvaTestmag_CheckRigheTipoSpesaTS() As Boolean
    Return True
  End Function

  ''' <summary>The workflow's check of a save (extended module 4): the company's key holds no workflow, the save goes on.</summary>
  Public Overridable Function TestWorkFlow(ByVal strState As String, ByRef AllWfDT As ArrayList) As Boolean
    Return True
  End Function

  ''' <summary>The numerator of document type strTipork (TipoNuma).</summary>
  Public Overridable Function TipoNumaDaTipoRk(ByVal strTipork As String) As String
    Return TipoNuma(strTipork)
  End Function

  ''' <summary>
  ''' TrascodificaUbicazione (p055) where bAmmettiTutte tells whether the pattern of all dashes, any location of the
  ''' warehouse, stands for a location typed; without it such a pattern is refused.
  ''' </summary>
  Public Overridable Function TrascodificaUbicazione(ByVal lMaga As Integer, ByRef strUbicaz As String, ByVal bConFigli As Boolean, ByVal bTrascoBarcode As Boolean, ByVal bAmmettiTutte As Boolean) As Boolean
    If Not TrascodificaUbicazione(lMaga, strUbicaz, bConFigli, bTrascoBarcode) Then Return False
    Return bAmmettiTutte OrElse strUbicaz <> "".PadRight(12, "-"c)
  End Function

  ''' <summary>
  ''' The loyalty card lCodtes typed in column strCampo of the document's extension row dtrRow
  ''' (TESTAC tm_codtes .. tm_codtes6): a known card (refites) gives its description to
  ''' strCampoDescr and is the value to keep; an unknown one is refused with a message and the
  ''' column keeps its value; 0 clears the description.
  ''' </summary>
  Public Overridable Function ValidaContratto(ByVal dtrRow As DataRow, ByVal lCodtes As Integer, ByVal strCampo As String, ByVal strCampoDescr As String) As Integer
    Try
      Dim bDescr As Boolean = dtrRow.Table.Columns.Contains(strCampoDescr)
      If lCodtes = 0 Then
        If bDescr Then dtrRow(strCampoDescr) = ""
        Return 0
      End If
      Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT ret_destes FROM refites WHERE codditt = @p0 AND ret_codtes = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lCodtes)
      If dtt.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000102, "Codice tessera |" & lCodtes.ToString & "| inesistente.")))
        Return NTSCInt(dtrRow(strCampo))
      End If
      If bDescr Then dtrRow(strCampoDescr) = NTSCStr(dtt.Rows(0)!ret_destes)
      Return lCodtes
    Catch ex As Exception
      GestisciErrore(ex)
      Return NTSCInt(dtrRow(strCampo))
    End Try
  End Function

  ''' <summary>
  ''' The load row of a production document (T) is valued at the cost of its unloads (the CORPOIMP rows whose
  ''' ec_prriga is its ec_riga): their value over its quantity gives its price, so that SettaValoriRiga, which the
  ''' callers run next, makes its value the unloads' value. A row without unloads or quantity keeps its price.
  ''' </summary>
  Public Overridable Sub ValorizzaProduzione(ByVal dtrEC As DataRow)
    Try
      If dtrEC Is Nothing OrElse dttECIMP Is Nothing OrElse NTSCStr(dttET.Rows(0)!et_tipork) <> "T" Then Return
      If dtrEC.RowState = DataRowState.Deleted OrElse dtrEC.RowState = DataRowState.Detached Then Return
      Dim dQuant As Decimal = NTSCDec(dtrEC!ec_quant)
      Dim aImp() As DataRow = dttECIMP.Select("ec_prriga = " & NTSCInt(dtrEC!ec_riga))
      If aImp.Length = 0 OrElse dQuant = 0 Then Return
      Dim dValore As Decimal = 0
      For Each dtr As DataRow In aImp
        dValore += NTSCDec(dtr!ec_valore)
      Next
      Dim dPerqta As Decimal = If(NTSCDec(dtrEC!ec_perqta) = 0, 1D, NTSCDec(dtrEC!ec_perqta))
      dtrEC!ec_prezzo = CDec(ArrDbl(dValore * dPerqta / dQuant, oCldDocu.TrovaNdecSuPrzUn(0)))
    Catch ex As Exception
      GestisciErrore(ex)
    End Try
  End Sub

  ''' <summary>
  ''' An order taken up by a document whose prices are (or are not) with VAT (et_scorpo): the order (testord td_scorpo)
  ''' is turned to the document's way, its rows keeping their net price and getting the price with VAT of their VAT
  ''' code (mo_preziva; 0 without). 1 when turned (or already so), 0 when it can't be (strOut says why: not found, or
  ''' an order already taken up in part by other documents).
  ''' </summary>
  Public Overridable Function VariazioneScorporo(ByRef oParam As DTOMGDOCU_ParamVariazScorpo) As Integer
    Return VariaScorporo(oParam, "testord", "td", "td_numord", "movord", "mo", "mo_numord", "mo_quaeva")
  End Function

  ''' <summary>VariazioneScorporo for a document (a note taken up: testmag tm_scorpo, movmag mm_preziva).</summary>
  Public Overridable Function VariazioneScorporoDoc(ByRef oParam As DTOMGDOCU_ParamVariazScorpo) As Integer
    Return VariaScorporo(oParam, "testmag", "tm", "tm_numdoc", "movmag", "mm", "mm_numdoc", "")
  End Function

  Protected Overridable Function VariaScorporo(ByRef oParam As DTOMGDOCU_ParamVariazScorpo, ByVal strTesta As String, ByVal t As String, ByVal strNumT As String,
                                               ByVal strCorpo As String, ByVal m As String, ByVal strNumM As String, ByVal strEvasa As String) As Integer
    Try
      Dim strS As String = If(oParam.bConScorporo, "S", "N")
      Dim strKeyT As String = " WHERE codditt = @p0 AND " & t & "_tipork = @p1 AND " & t & "_anno = @p2 AND " & t & "_serie = @p3 AND " & strNumT & " = @p4"
      Dim strKeyM As String = " WHERE codditt = @p0 AND " & m & "_tipork = @p1 AND " & m & "_anno = @p2 AND " & m & "_serie = @p3 AND " & strNumM & " = @p4"
      Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT " & t & "_scorpo FROM " & strTesta & strKeyT, CLE__APP.DBTIPO.DBAZI, strDittaCorrente, oParam.strTipoRk, oParam.nAnno, oParam.strSerie, oParam.lNumdoc)
      If dtt.Rows.Count = 0 Then
        oParam.strOut = oApp.Tr(Me, 133094516917987626, "documento non trovato.")
        Return 0
      End If
      If NTSCStr(dtt.Rows(0)(0)) = strS Then Return 1
      If strEvasa <> "" AndAlso oCldDocu.OpenRecordsetPar("SELECT " & m & "_riga FROM " & strCorpo & strKeyM & " AND " & strEvasa & " <> 0", CLE__APP.DBTIPO.DBAZI,
                                   strDittaCorrente, oParam.strTipoRk, oParam.nAnno, oParam.strSerie, oParam.lNumdoc).Rows.Count > 0 Then
        oParam.strOut = oApp.Tr(Me, 133094516917987627, "il documento è già stato evaso in parte da altri documenti.")
        Return 0
      End If
      oCldDocu.ExecutePar("UPDATE " & strTesta & " SET " & t & "_scorpo = @p5" & strKeyT, CLE__APP.DBTIPO.DBAZI, strDittaCorrente, oParam.strTipoRk, oParam.nAnno, oParam.strSerie, oParam.lNumdoc, strS)
      Dim dttRighe As DataTable = oCldDocu.OpenRecordsetPar("SELECT " & m & "_riga, " & m & "_prezzo, " & m & "_codiva FROM " & strCorpo & strKeyM, CLE__APP.DBTIPO.DBAZI,
                                                            strDittaCorrente, oParam.strTipoRk, oParam.nAnno, oParam.strSerie, oParam.lNumdoc)
      For Each dtr As DataRow In dttRighe.Rows
        Dim dPreziva As Decimal = 0
        If oParam.bConScorporo Then
          Dim dtrIva As DataRow = Nothing
          If dsTabciva IsNot Nothing AndAlso dsTabciva.Tables.Contains("TABCIVA") Then
            Dim a() As DataRow = dsTabciva.Tables("TABCIVA").Select("tb_codciva = " & NTSCInt(dtr(2)).ToString)
            If a.Length > 0 Then dtrIva = a(0)
          End If
          dPreziva = CDec(ArrDbl(NTSCDec(dtr(1)) * (100 + If(dtrIva Is Nothing, 0D, NTSCDec(dtrIva!tb_aliq))) / 100, oCldDocu.TrovaNdecSuPrzUn(0)))
        End If
        oCldDocu.ExecutePar("UPDATE " & strCorpo & " SET " & m & "_preziva = @p6" & strKeyM & " AND " & m & "_riga = @p5", CLE__APP.DBTIPO.DBAZI,
                            strDittaCorrente, oParam.strTipoRk, oParam.nAnno, oParam.strSerie, oParam.lNumdoc, NTSCInt(dtr(0)), dPreziva)
      Next
      oParam.strOut = ""
      Return 1
    Catch ex As Exception
      GestisciErrore(ex)
      Return -2
    End Try
  End Function



  ''' <summary>The cloud module (bModuloNCT): the company's key doesn't hold it; False, strMsg says so.</summary>
  Public Overridable Function VerificaAutorizzazioneModuloCloud(ByRef strMsg As String) As Boolean
    strMsg = oApp.Tr(Me, 129588241428593751, "Modulo cloud non attivo per la ditta.")
    Return False
  End Function

  ''' <summary>Whether payment code nCodpaga is paid in cash: its instalment kind (tabpaga tb_tippaga) is cash (4, "rimessa diretta contanti", as the data class's PagamentoInContanti reads it). False for no code or an unknown one.</summary>
  Public Overridable Function VerificaCodicePagamentoContanti(ByVal nCodpaga As Integer) As Boolean
    Dim dtt As New DataTable
    Try
      If nCodpaga = 0 Then Return False
      If Not oCldDocu.ValCodiceDb(nCodpaga.ToString, strDittaCorrente, "TABPAGA", "N", "", dtt, "", "", "") OrElse dtt.Rows.Count = 0 Then Return False
      Return NTSCInt(dtt.Rows(0)!tb_tippaga) = 4
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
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

  ''' <summary>
  ''' Whether the checks of a row may stop the user with a message (as 181 CLEPABOLL's): not while rows are made by the
  ''' program (an article inserted from a lookup, a document duplicated, rows pasted).
  ''' </summary>
  Public Overridable Function VisMsg() As Boolean
    Return Not (bInInsertArticoDaZoom OrElse bInDuplicadoc OrElse bInIncollaRiga)
  End Function
End Class
