' Runs pre-save checks on a document whose data sits in class tables: the header (dttET), the
' account (dttEt_conto), the body rows (dttEC) and the CONAI detail (dttMOVCONA). The CONAI check
' groups the detail by article and unit of measure and compares each group with the matching body
' rows. When they differ it warns through ThrowRemoteEvent, or calls ScriviRigheDaConai to
' regenerate the rows. The reissue check validates fiscal receipts and writes reissue totals back
' into the header row. Each function returns True to let the save go on and False to stop it, and
' all of them read row 0 of the header and account tables, so those tables must be loaded first.
Imports System.Data.OleDb

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__CLAS
Imports SytaVan.CLD_PORTAFOGLIO
Imports SytaVan.CLM_MANMAG
Imports SytaVan.CLT_TEMPIART
Imports SytaVan.CLA_CENTRICOSTO
Imports SytaVan.NTSCalc
Imports SytaVan.NTSStrings
Imports SytaVan.NTSDate

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

  ''' <summary>
  ''' Returns True when the CONAI check does not apply or passes. Returns False when the detail is
  ''' inconsistent, when a grouping fails, or after rows were regenerated at the user's request, so
  ''' the save stops and the new rows can be reviewed.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckConai() As Boolean
    Dim clsGrpBy As New CLEGROUPBY
    Dim dttAggregato As New DataTable, dttDett As New DataTable
    Dim dr() As System.Data.DataRow = Nothing
    Dim nQuantXConai As Decimal = 0, nConaiUnaRiga As Decimal = 0
    Dim nMinContributoUnaRiga As Decimal = 0, nMaxContributoUnaRiga As Decimal = 0
    Dim i As Integer = 0, bi As System.Data.DataRow
    Dim ntse As NTSEventArgs = Nothing
    Dim dttAn As New DataTable, dttTB As New DataTable
    Dim bBNone As Boolean = False

    Try
      'Le repliche sono ok senza Conai
      bi = dttEt_conto.Rows(0)
      ' The check applies only when bConai is on, the account's an_gescon is not "N", the document
      ' is issued or the account type is "C", et_tipork is not T, W, ")" or Z, and et_scorpo is
      ' "N". Every other combination falls into the Else branch and the save goes on unchecked.
      If bConai AndAlso bi("an_gescon").ToString <> "N" _
         AndAlso (bDocEmesso OrElse (Not bDocEmesso AndAlso bi("an_tipo").ToString = "C")) _
         AndAlso (dttET.Rows(0).Item("et_tipork").ToString <> "T" _
                  AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "W" _
                  AndAlso dttET.Rows(0).Item("et_tipork").ToString <> ")" _
                  AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "Z") _
         AndAlso dttET.Rows(0).Item("et_scorpo").ToString = "N" Then
      Else
        Return True
      End If
      bi = Nothing

      With oCldBoll
        ' Looks up the document type in TABTPBF and then its stock cause in TABCAUM. A cause of
        ' type "V" or "S" exempts the document from the check.
        .ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttAn, "", "", "")
        If dttAn.Rows.Count > 0 Then
          .ValCodiceDb(NTSCStr(dttAn.Rows(0).Item("tb_tcaumag")), strDittaCorrente, "TABCAUM", "N", "", dttTB, "", "", "")
          If dttTB.Rows.Count > 0 AndAlso
            (NTSCStr(dttTB.Rows(0).Item("tb_tipcaum")) = "V" OrElse NTSCStr(dttTB.Rows(0).Item("tb_tipcaum")) = "S") Then
            Return True
          End If
        End If

        ' The setting is an optional list of document types to check. For example, " A, B" becomes
        ' ",A,B,", so type "A" matches ",A," while type "AB" does not match. An empty setting
        ' means every type is checked.
        Dim strElencoTipBf As String = NTSCStr(.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "TipiBFConai", "", ".", ""))
        If strElencoTipBf.Trim <> "" Then
          strElencoTipBf = "," & strElencoTipBf.Trim.Replace(" ", "") & ","
          If Not strElencoTipBf.Contains("," & NTSCStr(dttET.Rows(0).Item("et_tipobf")) & ",") Then
            Return True
          End If

        End If

      End With

      'Se il documento è vuoto non eseguo il test
      If dttMOVCONA.Rows.Count = 0 Then GoTo uscita

      'Controllo quantità
      If Not clsGrpBy.NTSGroupBy(dttMOVCONA, dttAggregato,
                                 "mma_codart, Sum(mma_quant) AS QuantConai, " &
                                 "Min(mma_prezzo) AS MinContrib,  Max(mma_prezzo) AS MaxContrib, Min(mma_perescon) AS MinPerescon, Max(mma_perescon) AS MaxPerescon, " &
                                 "Min(mma_conaiprod) AS ConaiProd, xx_unmis", "", "mma_codart, xx_unmis") Then Return False

      ' As with an empty detail, this jump skips the quantity and discount checks and runs only
      ' the final CONAI-prefix check.
      If dttAggregato.Rows.Count = 0 Then GoTo uscita

      ' Each aggregated row is one article and unit of measure, with its summed quantity, min/max
      ' contribution, min/max exemption percentage and the minimum ConaiProd flag.
      For Each bi In dttAggregato.Rows
        ' If the minimum and maximum contribution differ, the same article carries different
        ' contributions in the detail, and the save is blocked until the user corrects it.
        If NTSCDec(bi("MinContrib")) <> NTSCDec(bi("MaxContrib")) Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("",
                                                oApp.Tr(Me, 128668918000312500,
                                                        "Nel dettaglio CONAI è codificato l'articolo |" & UCase(bi("mma_codart").ToString) & "| più volte con contributi CONAI " &
                                                        "differenti. Entrare nel 'Dettaglio CONAI' e rettificare i contributi indicati.")))
          Return False
        End If

        ' Exemption percentages are compared after rounding to two decimals, so tiny differences
        ' are not reported.
        If ArrDbl(NTSCDec(bi("MinPerescon")), 2) <> ArrDbl(NTSCDec(bi("MaxPerescon")), 2) Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("",
                                                oApp.Tr(Me, 128668918445625000,
                                                        "Nel dettaglio CONAI è codificato l'articolo |" & UCase(bi("mma_codart").ToString) & "| più volte con percentuali esenzioni " &
                                                        "differenti. Entrare nel 'Dettaglio CONAI' e rettificare le percentuali esenzione indicate.")))
          Return False
        End If

        nQuantXConai = 0
        nConaiUnaRiga = NTSCDec(bi("QuantConai"))
        ' For accounts with an_gescon "E", the expected quantity is reduced by the exemption. For
        ' example, 200 with a 25% exemption gives 200 * 75 / 100 = 150, rounded to oApp.NDecQta
        ' decimals.
        If dttEt_conto.Rows(0).Item("an_gescon").ToString = "E" Then
          If NTSCDec(bi("MinPerescon")) <> 0 Then
            nConaiUnaRiga = ArrDbl(nConaiUnaRiga * ((100 - NTSCDec(bi("MinPerescon"))) / 100),
                                   oApp.NDecQta)
          End If
        End If

        ' When nNoConaiSuDestDiv1Estere is -1 and an_gescon is "S", the same reduction applies,
        ' but only if the header has a destination code and DestinazioneDiversaEstera reports that
        ' destination as foreign.
        If nNoConaiSuDestDiv1Estere = -1 AndAlso
           NTSCStr(dttEt_conto.Rows(0).Item("an_gescon")) = "S" Then
          If NTSCInt(dttET.Rows(0).Item("et_coddest")) <> 0 Then
            'Test sulla tabella destinazioni diverse
            If oCldBoll.DestinazioneDiversaEstera(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")),
                                                  NTSCInt(dttET.Rows(0).Item("et_coddest"))) Then
              nConaiUnaRiga = ArrDbl(nConaiUnaRiga * ((100 - NTSCDec(bi("MinPerescon"))) / 100),
                                               oApp.NDecQta)
            End If
          End If
        End If

        ' Sums the body rows for this article. When ConaiProd is "S", only rows with price 0 and
        ' quantity 0 are counted. Otherwise only rows with a non-zero price are counted.
        If Not clsGrpBy.NTSGroupBy(dttEC, dttDett,
                                   "SUM(ec_quant) AS QUANT, " &
                                   "MIN(ec_prezzo) AS MinPrezzo, " &
                                   "MAX(ec_prezzo) As MaxPrezzo",
                                   "ec_codart = " & CStrSQL(bi("mma_codart").ToString) &
                                   " AND ec_prezzo " & If(NTSCStr(bi("ConaiProd")) = "S", "=", "<>") & " 0" &
                                   If(NTSCStr(bi("ConaiProd")) = "S", " AND ec_quant = 0", ""),
                                   "") Then Return False

        bBNone = False
        ' For ConaiProd "S", the existence of any matching row is enough and the article skips the
        ' remaining checks. If no row matches, bBNone is set so the user is asked to generate the
        ' rows.
        If NTSCStr(bi("ConaiProd")) = "S" Then
          'è raggruppato (manca solo cercare se esiste su recepimenti per proseguire!
          'quantità
          If dttDett.Rows.Count = 0 Then
            'articolo mancante
            bBNone = True
          Else
            'prosecuzione
            Continue For
          End If
        End If

        ' When nothing matched, nQuantXConai keeps the 0 set at the start of this iteration.
        If dttDett.Rows.Count > 0 Then
          nQuantXConai = NTSCDec(dttDett.Rows(0).Item("QUANT"))
          nMinContributoUnaRiga = NTSCDec(dttDett.Rows(0).Item("MinPrezzo"))
          nMaxContributoUnaRiga = NTSCDec(dttDett.Rows(0).Item("MaxPrezzo"))
        End If
        ' Clearing the result table makes the next article's grouping start from an empty table.
        dttDett.Clear()

        ' Decimal places come from the article's unit of measure and are used to round both
        ' quantities before they are compared.
        Dim nNum As Integer = Me.NDecSuQtaDaUnMis(strDittaCorrente, bi("xx_unmis").ToString)
        ' Answering YES regenerates the rows and returns False so the save stops. Answering NO
        ' returns True at once, which also skips the remaining articles and the final checks.
        If bBNone Then
          'Righe mancanti per questioni raggruppamenti
          ntse = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 133947225832749046, "Nel corpo del documento non sono presenti, tutte o In parte, le righe di articoli relativi al 'Dettaglio CONAI'. Provvedere alla generazione di tali righe?."))
          MyBase.ThrowRemoteEvent(ntse)
          If ntse.RetValue = "YES" Then
            ScriviRigheDaConai(True)
            Return False
          Else
            Return True
          End If
        End If

        ' Enters when the expected and body quantities differ after rounding, or when the body
        ' holds no quantity at all.
        If ArrDbl(nConaiUnaRiga, nNum) <> ArrDbl(nQuantXConai, nNum) OrElse nQuantXConai = 0 Then
          ' With zero quantity, the prompt is skipped only when both exemptions are 100%, at least
          ' one zero-quantity row exists for the article, and the count of non-zero-quantity rows
          ' equals the count of zero-quantity rows.
          If nQuantXConai = 0 Then
            'le righe sono presenti ma senza quantità oppure non sono presenti righe
            'Esenzione al 100% non può scaricare almeno 1 riga a quantità 0
            If Not (NTSCDec(bi("MinPerescon")) = 100 AndAlso NTSCDec(bi("MaxPerescon")) = 100 AndAlso
               dttEC.Select(String.Format("ec_codart = {0} And ec_quant = 0", CStrSQL(bi("mma_codart")))).Length <> 0) _
               OrElse Not (dttEC.Select(String.Format("ec_codart = {0} And ec_quant <> 0", CStrSQL(bi("mma_codart")))).Length _
               = dttEC.Select(String.Format("ec_codart = {0} And ec_quant = 0", CStrSQL(bi("mma_codart")))).Length) Then
              ' Callers BNORGNNP and BNVEGNBF, and any caller whose name ends in RMPICK,
              ' regenerate the rows silently and keep looping without stopping the save. Other
              ' callers get a YES/NO prompt.
              If strProgChiamante IsNot Nothing AndAlso
                (Not (strProgChiamante <> "BNORGNNP" AndAlso strProgChiamante <> "BNVEGNBF") OrElse
                strProgChiamante.EndsWith("RMPICK")) Then
                ScriviRigheDaConai(True)
              Else
                ntse = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128668934802031250, "Nel corpo del documento non sono presenti, tutte o In parte, le righe di articoli relativi al 'Dettaglio CONAI'. Provvedere alla generazione di tali righe?."))
                MyBase.ThrowRemoteEvent(ntse)
                If ntse.RetValue = "YES" Then
                  ScriviRigheDaConai(True)
                  Return False
                Else
                  Return True
                End If
              End If
            End If
          Else
            'quantità diverse
            If ArrDbl((nConaiUnaRiga - nQuantXConai), nNum) > 0.001 OrElse ArrDbl((nConaiUnaRiga - nQuantXConai), nNum) < -0.001 Then
              ' Differences within ±0.001 after rounding are tolerated. Larger differences either
              ' regenerate the rows silently or prompt the user, using the same caller rule as
              ' above.
              If strProgChiamante IsNot Nothing AndAlso
                (Not (strProgChiamante <> "BNORGNNP" AndAlso strProgChiamante <> "BNVEGNBF") OrElse
                strProgChiamante.EndsWith("RMPICK")) Then
                ScriviRigheDaConai(True)
              Else
                ntse = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128668935482500000, "Nel corpo del documento sono presenti righe di articoli relativi al 'Dettaglio CONAI', ma con quantità diverse. Provvedere alla cancellazione di tali righe e " &
                                                                                                        "alla successiva generazione?"))
                MyBase.ThrowRemoteEvent(ntse)
                If ntse.RetValue = "YES" Then
                  ScriviRigheDaConai(True)
                  Return False
                Else
                  Return True
                End If
              End If
            End If
          End If
        End If

        ' Both the lowest and the highest body price must equal the detail contribution, otherwise
        ' the prices are treated as different.
        If nMaxContributoUnaRiga <> NTSCDec(bi("MinContrib")) _
           Or nMinContributoUnaRiga <> NTSCDec(bi("MinContrib")) Then
          'prezzi diversi
          If strProgChiamante IsNot Nothing _
          AndAlso (Not (strProgChiamante <> "BNORGNNP" AndAlso strProgChiamante <> "BNVEGNBF") _
          OrElse strProgChiamante.EndsWith("RMPICK")) Then
            ScriviRigheDaConai(True)
          ElseIf NTSCStr(dttEt_conto.Rows(0).Item("an_gescon")) <> "E" OrElse NTSCDec(dttEt_conto.Rows(0).Item("an_perescon")) <> 100 Then
            ntse = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128668935604375000, "Nel corpo del documento sono presenti righe di articoli relativi al 'Dettaglio CONAI', ma con prezzi (contributo) diversi. Provvedere alla cancellazione di tali righe e alla successiva generazione"))
            MyBase.ThrowRemoteEvent(ntse)
            If ntse.RetValue = "YES" Then
              ScriviRigheDaConai(True)
            End If
            Return False
          End If
        End If
      Next


      ' When bConaiDisableCheckCodart is set, the discount and code-origin checks are skipped
      ' entirely.
      If bConaiDisableCheckCodart Then Return True

      'Test che non siano stato messi sconti o provvigioni
      dr = dttEC.Select("ec_codart LIKE 'CONAI%' AND (ec_scont1 <> 0 OR ec_scont2 <> 0 OR ec_scont3 <> 0 OR ec_scont4 <> 0 OR ec_scont5 <> 0 OR ec_scont6 <> 0 OR ec_scontp <> 0 OR ec_scontv <> 0 OR ec_provv <> 0 OR ec_provv2 <> 0)")
      ' Body rows whose code starts with CONAI must have all discounts and commissions at zero.
      ' The first offending row is named in the message.
      If dr.Length > 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668922930625000,
                                                             "Nel corpo sono presenti articoli (riga |" & dr(0).Item("ec_riga").ToString & "|) di tipo CONAI, con sconti e/o provvigioni diversi da zero. Azzerare sconti/provvigioni su tali righe prima di salvare il documento.")))
        Return False
      End If

' Reached after the loop or through the jumps above. Every body row whose code starts with CONAI
' must appear in the CONAI detail.
uscita:
      'Test che non siano stati inseriti articoli non CONAI inclusi in DETTAGLIO CONAI
      If bConaiDisableCheckCodart Then Return True

      dr = dttEC.Select("ec_codart LIKE 'CONAI%'")
      For i = 0 To dr.Length - 1
        If dttMOVCONA.Select("mma_codart = " & CStrSQL(dr(i).Item("ec_codart"))).Length = 0 Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668925862812500,
                                                               "Nel corpo sono presenti articoli (riga |" & dr(i).Item("ec_riga").ToString & "|) il cui codice inizia con 'CONAI', non derivanti dal 'Dettaglio CONAI'. Eliminare tali righe prima di salvare il documento.")))
          Return False
        End If
      Next

      Return True

    Catch ex As Exception
      ' If GestErr returns, the function ends without a Return and yields False, so the save
      ' stops.
      GestErr(ex, Me, "")
    Finally
      ' The work tables are cleared on every exit path, including the early returns.
      dttAggregato.Clear()
      dttDett.Clear()
    End Try
  End Function

  ''' <summary>
  ''' Applies only to fiscal receipts (et_tipork "F") and reissue documents ("I"). It either blocks
  ''' the save or stores the reissue totals in the header row.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckRiemissione() As Boolean
    Dim dr() As System.Data.DataRow = Nothing, drET As System.Data.DataRow
    Dim nTotDoc As Decimal = 0, nTotDocV As Decimal = 0
    Dim nImpDoc As Decimal = 0, nImpDocV As Decimal = 0

    Try
      drET = dttET.Rows(0)
      If drET.Item("et_tipork").ToString = "F" Then
        'Verifico se Ricevuta fiscale salvabile
        If Not IsRFsalvabile() And Not bNew Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668956162031250, "La Ricevuta fiscale non può essere aggiornata in quanto è stata " &
                                                                                    "parzialmente o totalmente riemessa. E' possibile solo ripristinare.")))
          Return False
        End If

        ' A receipt still to be reissued may not contain gift rows whose ec_stasino is O, M or X.
        If IsRFdaRiemettere() Then
          dr = Me.dttEC.Select("ec_stasino = 'O' OR ec_stasino ='M' OR ec_stasino ='X'")
          If dr.Length > 0 Then
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668957733437500, "Per la riga |" & dr(0).Item("ec_riga").ToString & "| non possono essere " &
                                                                                           "indicati omaggi di tipo 'Sconto merce', 'Sconto merce NC' o 'Omaggio impon.' " &
                                                                                         "in quanto si tratta di Ricevuta fiscale da riemettere.")))
            Return False
          End If

          nTotDoc = 0
          nTotDocV = 0
          ' nImpDoc is the unpaid amount: the total, minus gifts, both payments and the rounding
          ' allowance, plus the change given. nImpDocV is the sum of the eight taxable amounts.
          nImpDoc = NTSCDec(drET.Item("et_totdoc")) - NTSCDec(drET.Item("et_totomag")) - NTSCDec(drET.Item("et_pagato")) - NTSCDec(drET.Item("et_pagato2")) + NTSCDec(drET.Item("et_resto")) - NTSCDec(drET.Item("et_abbuono"))
          nImpDocV = NTSCDec(drET.Item("et_imponib_1")) + NTSCDec(drET.Item("et_imponib_2")) + NTSCDec(drET.Item("et_imponib_3")) + NTSCDec(drET.Item("et_imponib_4")) + NTSCDec(drET.Item("et_imponib_5")) + NTSCDec(drET.Item("et_imponib_6")) + NTSCDec(drET.Item("et_imponib_7")) + NTSCDec(drET.Item("et_imponib_8"))
          If NTSCDec(drET.Item("et_totdoc")) <> 0 Then
            ' Removes the taxable share of the unpaid amount. For example, with a total of 122,
            ' taxable 100 and 61 unpaid, the result is 100 − 61 × 100 / 122 = 50. A zero total
            ' gives 0 and avoids dividing by zero.
            nTotDoc = nImpDocV - ArrDbl((nImpDoc * nImpDocV) / NTSCDec(drET.Item("et_totdoc")), oCldBoll.TrovaNdec(0))
          Else
            nTotDoc = 0
          End If
          ' For a foreign currency the same calculation uses the currency fields, without the
          ' change amount, and rounds to that currency's decimals.
          If NTSCInt(drET.Item("et_valuta")) > 0 Then
            nImpDoc = NTSCDec(drET.Item("et_totdocv")) - NTSCDec(drET.Item("et_totomagv")) - NTSCDec(drET.Item("et_pagatov")) - NTSCDec(drET.Item("et_abbuonov"))
            nImpDocV = NTSCDec(drET.Item("et_imponibv_1")) + NTSCDec(drET.Item("et_imponibv_2")) + NTSCDec(drET.Item("et_imponibv_3")) + NTSCDec(drET.Item("et_imponibv_4")) + NTSCDec(drET.Item("et_imponibv_5")) + NTSCDec(drET.Item("et_imponibv_6")) + NTSCDec(drET.Item("et_imponibv_7")) + NTSCDec(drET.Item("et_imponibv_8"))

            If NTSCDec(drET.Item("et_totdocv")) <> 0 Then
              nTotDocV = nImpDocV - ArrDbl((nImpDoc * nImpDocV) / NTSCDec(drET.Item("et_totdocv")), oCldBoll.TrovaNdec(NTSCInt(drET.Item("et_valuta"))))
            Else
              nTotDocV = 0
            End If
          End If
          drET.Item("et_totriemrf") = nTotDoc
          drET.Item("et_totriemrfv") = nTotDocV
        Else
          ' A receipt that need not be reissued has its reissue flag and both reissue totals
          ' reset.
          drET.Item("et_salriemrf") = "N"
          drET.Item("et_totriemrf") = 0
          drET.Item("et_totriemrfv") = 0
        End If
      End If

      'Test incasso su documento riemissione
      If drET.Item("et_tipork").ToString = "I" Then
        ' A reissue document must be fully collected, so both the domestic and the currency
        ' balances must be exactly zero.
        If NTSCDec(drET.Item("et_totdoc")) - NTSCDec(drET.Item("et_pagato")) - NTSCDec(drET.Item("et_pagato2")) + NTSCDec(drET.Item("et_resto")) - NTSCDec(drET.Item("et_abbuono")) - NTSCDec(drET.Item("et_totomag")) <> 0 _
           Or NTSCDec(drET.Item("et_totdocv")) - NTSCDec(drET.Item("et_pagatov")) - NTSCDec(drET.Item("et_abbuonov")) - NTSCDec(drET.Item("et_totomagv")) <> 0 Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668958599843750, "Una documento di Riemissione ricev. fiscali " &
                                                                                        "deve essere completamente incassato.")))
          Return False
        End If
      End If

      drET = Nothing
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckEsistFinale() As Boolean
    Try
      ' Delegates to the standard final-stock check. Any exception goes to GestErr, and the
      ' function then yields False.
      Return TestPreSalvaSTD_CheckEsistFinale()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

End Class
