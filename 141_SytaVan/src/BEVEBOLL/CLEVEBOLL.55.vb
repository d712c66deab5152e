' Compares the header of an order being imported (first row of dttTd, plus dtrOrd for drop
' shipping) with the current document header held in dttET.Rows(0). It builds a translated list of
' the fields that differ. A few empty fields in the current header (payment code, ABI, CAB) are
' filled from the order instead of being reported. The first method's outputs (strHead, strMess,
' bMessaggioSuMagimp) are meant to be passed to ImportaOrdino_ForzaInserimento. That method asks
' the user, through a remote yes/no event, whether to keep the current header, and records the
' answer in bMantieniDatiDiTestata.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Data.SqlClient
Imports SytaVan.CLN_SQL
Imports SytaVan.CLU_STRINGSQL
Imports SytaVan.CLVB_DATTILOSCR
Imports SytaVan.CLVB_SCALEARRAY
Imports SytaVan.CLG_EXPIMP_DEF

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ''' <summary>
  ''' strHead is always rebuilt and strMess is reset to empty and then appended to, one line per
  ''' differing field. bMessaggioSuMagimp is only ever set to True here, so the caller must
  ''' initialise it. Besides building the message, the method can write to dttET.Rows(0)
  ''' (et_codpaga, et_abi, et_cab). On an exception GestErr handles it, and strMess may hold a
  ''' partial list.
  ''' </summary>
  Public Overridable Sub ImportaOrdini_SegnalaDifferenzaDati(ByVal dttTd As DataTable, ByVal dtrOrd As DataRow,
                                                             ByVal dttSelord As DataTable, ByVal strTipodoc As String,
                                                             ByVal nDecpaga As Integer, ByVal bDaDropShipping As Boolean,
                                                             ByVal bTipoBFProforma As Boolean,
                                                             ByRef bMessaggioSuMagimp As Boolean,
                                                             ByRef strHead As String,
                                                             ByRef strMess As String)
    Dim dtrTt As DataRow
    Try

      ' Only the first row of dttTd is compared. An empty table raises an exception, which the
      ' Catch block hands to GestErr.
      dtrTt = dttTd.Rows(0)

      ' The header is kept apart from strMess so the caller can prepend it only when at least one
      ' difference was found.
      strHead = oApp.Tr(Me, 128705520786718750, "Attenzione! I seguenti campi del |" + strTipodoc + "| serie '|" + dtrTt("td_serie").ToString + "|' numero |" + dtrTt("td_numord").ToString + "| differiscono dal documento corrente:" + vbCrLf + vbCrLf)
      strMess = ""
      If NTSCDec(dtrTt("td_scont1")) <> NTSCDec(dttET.Rows(0)("et_scont1")) Then
        strMess = strMess + oApp.Tr(Me, 128581679715156250, "- Sconto 1 di testata |" + NTSCDec(dtrTt("td_scont1")).ToString(oApp.FormatSconti) + "%|" + vbCrLf)
      End If
      If NTSCDec(dtrTt("td_scont2")) <> NTSCDec(dttET.Rows(0)("et_scont2")) Then
        strMess = strMess + oApp.Tr(Me, 128581679729687500, "- Sconto 2 di testata |" + NTSCDec(dtrTt("td_scont2")).ToString(oApp.FormatSconti) + "%|" + vbCrLf)
      End If
      ' For drop shipping the order's payment code comes from tt_dscodpaga on dtrOrd rather than
      ' td_codpaga.
      If bDaDropShipping Then
        If NTSCInt(dtrOrd("tt_dscodpaga")) <> NTSCInt(dttET.Rows(0)("et_codpaga")) Then
          ' A zero payment code in the current header is silently replaced by the order's. A zero
          ' code on the order is never reported. Example: et_codpaga 0 and order 12 gives
          ' et_codpaga 12 and no message; et_codpaga 5 and order 12 lists 12.
          If NTSCInt(dttET.Rows(0)("et_codpaga")) = 0 And NTSCInt(dtrOrd("tt_dscodpaga")) <> 0 Then
            dttET.Rows(0)("et_codpaga") = NTSCInt(dtrOrd("tt_dscodpaga"))
          Else
            If NTSCInt(dtrOrd("tt_dscodpaga")) <> 0 Then
              strMess = strMess + oApp.Tr(Me, 132354944655351572, "- Codice pagamento (da spedizione) |" + NTSCInt(dtrOrd("tt_dscodpaga")).ToString + "|" + vbCrLf)
            End If
          End If
        End If
      Else
        If NTSCInt(dtrTt("td_codpaga")) <> NTSCInt(dttET.Rows(0)("et_codpaga")) Then
          If NTSCInt(dttET.Rows(0)("et_codpaga")) = 0 And NTSCInt(dtrTt("td_codpaga")) <> 0 Then
            dttET.Rows(0)("et_codpaga") = NTSCInt(dtrTt("td_codpaga"))
          Else
            If NTSCInt(dtrTt("td_codpaga")) <> 0 Then
              strMess = strMess + oApp.Tr(Me, 128734889413257839, "- Codice pagamento |" + NTSCInt(dtrTt("td_codpaga")).ToString + "|" + vbCrLf)
            End If
          End If
        End If
      End If
      ' The payment date is checked only when nDecpaga is 4. It is reported only when
      ' nEvasione_RiportaDataPagamentoDiversa is -1 and the document date is not later than the
      ' order's payment date. Example: et_datdoc 10 March and td_datapag 5 March produce no line.
      If nDecpaga = 4 Then
        If (NTSCDate(dtrTt("td_datapag")) <> NTSCDate(dttET.Rows(0)("et_datapag"))) Then
          If Me.nEvasione_RiportaDataPagamentoDiversa = -1 AndAlso
             NTSCDate(dttET.Rows(0)("et_datdoc")) <= NTSCDate(dtrTt("td_datapag")) Then
            strMess = strMess + oApp.Tr(Me, 132615615093078298, "- Data pagamento |" + NTSCDate(dtrTt("td_datapag")).ToShortDateString + "|" + vbCrLf)
          End If
        End If
      End If
      ' A value of -1 skips the Bolla/Fattura type check. A value of -2 skips it only for proforma
      ' types. Any other value always compares.
      If nIgnoraTipobfTestata1Ordine <> -1 Then
        If nIgnoraTipobfTestata1Ordine <> -2 Or bTipoBFProforma = False Then
          If NTSCInt(dtrTt("td_tipobf")) <> NTSCInt(dttET.Rows(0)("et_tipobf")) Then
            strMess = strMess + oApp.Tr(Me, 128734889472537839, "- Codice tipo Bolla/Fattura |" + NTSCInt(dtrTt("td_tipobf")).ToString + "|" + vbCrLf)
          End If
        End If
      End If
      If NTSCDec(dtrTt("td_scopag")) <> NTSCDec(dttET.Rows(0)("et_scopag")) Then
        strMess = strMess + oApp.Tr(Me, 128734889538993839, "- Sconto pagamento |" + NTSCDec(dtrTt("td_scopag")).ToString + "|" + vbCrLf)
      End If
      If NTSCDec(dtrTt("td_scopagaf")) <> NTSCDec(dttET.Rows(0)("et_scopagaf")) Then
        strMess = strMess + oApp.Tr(Me, 128734889538993840, "- Sconto pagamento finanziario |" + NTSCDec(dtrTt("td_scopagaf")).ToString + "|" + vbCrLf)
      End If
      ' The five agent codes are compared only when bMandati is False.
      If bMandati = False Then
        If NTSCInt(dtrTt("td_codagen")) <> NTSCInt(dttET.Rows(0)("et_codagen")) Then
          strMess = strMess + oApp.Tr(Me, 128734889603265839, "- Codice agente |" + NTSCInt(dtrTt("td_codagen")).ToString + "|" + vbCrLf)
        End If
        If NTSCInt(dtrTt("td_codagen2")) <> NTSCInt(dttET.Rows(0)("et_codagen2")) Then
          strMess = strMess + oApp.Tr(Me, 128734889676117839, "- Codice agente2 |" + NTSCInt(dtrTt("td_codagen2")).ToString + "|" + vbCrLf)
        End If
        If NTSCInt(dtrTt("td_codagen3")) <> NTSCInt(dttET.Rows(0)("et_codagen3")) Then
          strMess = strMess + oApp.Tr(Me, 130915354582172463, "- Codice agente3 |" + NTSCInt(dtrTt("td_codagen3")).ToString + "|" + vbCrLf)
        End If
        If NTSCInt(dtrTt("td_codagen4")) <> NTSCInt(dttET.Rows(0)("et_codagen4")) Then
          strMess = strMess + oApp.Tr(Me, 130915354934562373, "- Codice agente4 |" + NTSCInt(dtrTt("td_codagen4")).ToString + "|" + vbCrLf)
        End If
        If NTSCInt(dtrTt("td_codagen5")) <> NTSCInt(dttET.Rows(0)("et_codagen5")) Then
          strMess = strMess + oApp.Tr(Me, 130915355171099682, "- Codice agente5 |" + NTSCInt(dtrTt("td_codagen5")).ToString + "|" + vbCrLf)
        End If
      End If
      If NTSCInt(dtrTt("td_codese")) <> NTSCInt(dttET.Rows(0)("et_codese")) Then
        strMess = strMess + oApp.Tr(Me, 128734889740233839, "- Codice esenzione |" + NTSCInt(dtrTt("td_codese")).ToString + "|" + vbCrLf)
      End If
      If NTSCInt(dtrTt("td_magaz")) <> NTSCInt(dttET.Rows(0)("et_magaz")) Then
        strMess = strMess + oApp.Tr(Me, 128734889809653839, "- Codice 1° magazzino |" + NTSCInt(dtrTt("td_magaz")).ToString + "|" + vbCrLf)
      End If
      If NTSCInt(dtrTt("td_magaz2")) <> NTSCInt(dttET.Rows(0)("et_magaz2")) Then
        strMess = strMess + oApp.Tr(Me, 128734889868933839, "- Codice 2° magazzino |" + NTSCInt(dtrTt("td_magaz2")).ToString + "|" + vbCrLf)
      End If
      ' The storage-commitment warehouse is skipped only when the order's tipork is "Y" and the
      ' current tipork is "Z", "W" or ")". A difference also raises bMessaggioSuMagimp, which
      ' later affects bMantieniDatiDiTestata.
      If dtrTt("td_tipork").ToString <> "Y" OrElse
        (dttET.Rows(0)("et_tipork").ToString <> "Z" AndAlso
         dttET.Rows(0)("et_tipork").ToString <> "W" AndAlso
         dttET.Rows(0)("et_tipork").ToString <> ")") Then

        If NTSCInt(dtrTt("td_magimp")) <> NTSCInt(dttET.Rows(0)("et_magimp")) Then
          strMess = strMess + oApp.Tr(Me, 128734889887341839, "- Codice magazzino impegni |" + NTSCInt(dtrTt("td_magimp")).ToString + "|" + vbCrLf)
          bMessaggioSuMagimp = True
        End If
      End If
      ' Job and sub-job codes are compared only when bNoMsgCommessaDiversa is True. The sub-job is
      ' compared as a string.
      If bNoMsgCommessaDiversa = True Then
        If NTSCInt(dtrTt("td_commeca")) <> NTSCInt(dttET.Rows(0)("et_commeca")) Then
          strMess = strMess + oApp.Tr(Me, 128700021577500000, "- Codice commessa |" + NTSCInt(dtrTt("td_commeca")).ToString + "|" + vbCrLf)
        End If
        If NTSCStr(dtrTt("td_subcommeca")) <> NTSCStr(dttET.Rows(0)("et_subcommeca")) Then
          strMess = strMess + oApp.Tr(Me, 128700021911875000, "- Codice sub-commessa |" + NTSCStr(dtrTt("td_subcommeca")) + "|" + vbCrLf)
        End If
      End If
      If NTSCInt(dtrTt("td_contodest")) <> NTSCInt(dttET.Rows(0)("et_contodest")) Then
        strMess = strMess + oApp.Tr(Me, 128581684888906251, "- Conto destinazione |" + NTSCInt(dtrTt("td_contodest")).ToString + "|" + vbCrLf)
      End If
      ' Both destination codes are ignored when nNonRilevareCodDestInEvasione is 1.
      If nNonRilevareCodDestInEvasione <> 1 AndAlso
         NTSCInt(dtrTt("td_coddest")) <> NTSCInt(dttET.Rows(0)("et_coddest")) Then
        strMess = strMess + oApp.Tr(Me, 128581684888906250, "- Codice 1° destinazione |" + NTSCInt(dtrTt("td_coddest")).ToString + "|" + vbCrLf)
      End If
      If nNonRilevareCodDestInEvasione <> 1 AndAlso
         NTSCInt(dtrTt("td_coddest2")) <> NTSCInt(dttET.Rows(0)("et_coddest2")) Then
        strMess = strMess + oApp.Tr(Me, 128581685136562500, "- Codice 2° destinazione |" + NTSCInt(dtrTt("td_coddest2")).ToString + "|" + vbCrLf)
      End If
      If NTSCInt(dtrTt("td_codcena")) <> NTSCInt(dttET.Rows(0)("et_codcena")) Then
        strMess = strMess + oApp.Tr(Me, 128700021042187500, "-  Codice centro C.A. |" + NTSCInt(dtrTt("td_codcena")).ToString + "|" + vbCrLf)
      End If
      If NTSCInt(dtrTt("td_coddivi")) <> NTSCInt(dttET.Rows(0)("et_coddivi")) Then
        strMess = strMess + oApp.Tr(Me, 129446833335126953, "-  Codice divisione C.A. |" + NTSCInt(dtrTt("td_coddivi")).ToString + "|" + vbCrLf)
      End If
      If NTSCInt(dtrTt("td_codcli")) <> NTSCInt(dttET.Rows(0)("et_codcli")) Then
        strMess = strMess + oApp.Tr(Me, 129446833348330078,
                                    "-  Codice cliente C.A. |" + NTSCInt(dtrTt("td_codcli")).ToString + "|" + vbCrLf)
      End If
      ' The collection-expense VAT code is compared only when the global option
      ' IvaSpeseIncassoDaImponibMaggiore is False.
      If oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore = False Then
        If NTSCInt(dtrTt("td_codivaspeinc")) <> NTSCInt(dttET.Rows(0)("et_codivaspeinc")) Then
          strMess = strMess + oApp.Tr(Me, 130918949114020479, "-  Codice iva spese incasso. |" + NTSCInt(dtrTt("td_codivaspeinc")).ToString + "|" + vbCrLf)
        End If
      End If
      ' A contract code is reported only when the order has one and it differs. There must also
      ' already be rows in dttEC or more than one selected order, so a single order imported into
      ' a document with no dttEC rows never triggers it.
      If NTSCInt(dtrTt("td_codappa")) <> 0 Then
        If (NTSCInt(dttET.Rows(0)("et_codappa")) <>
            NTSCInt(dtrTt("td_codappa")) AndAlso
            (dttEC.Rows.Count > 0 Or dttSelord.Rows.Count > 1)) Then

          strMess = strMess + oApp.Tr(Me, 132811794883959932,
                                      "-  Codice appalto |" + NTSCInt(dtrTt("td_codappa")).ToString + "|" +
                                      vbCrLf)
        End If
      End If

      ' Bank coordinates are handled only when bInsertInEvasioneAbiCabIC is True and
      ' bNonRiportareAbiCabBancaInEvasione is False. The ElseIf fills at most one empty field per
      ' call. Example: et_abi 0, et_cab 0 and order 1234/5678 sets et_abi to 1234 only, leaving
      ' et_cab 0 with no message. Otherwise both values are listed if either is nonzero on the
      ' order.
      If bInsertInEvasioneAbiCabIC AndAlso bNonRiportareAbiCabBancaInEvasione = False Then
        If NTSCInt(dtrTt("td_abi")) <> NTSCInt(dttET.Rows(0)("et_abi")) OrElse
           NTSCInt(dtrTt("td_cab")) <> NTSCInt(dttET.Rows(0)("et_cab")) Then
          If NTSCInt(dttET.Rows(0)("et_abi")) = 0 And NTSCInt(dtrTt("td_abi")) <> 0 Then
            dttET.Rows(0)("et_abi") = NTSCInt(dtrTt("td_abi"))
          ElseIf NTSCInt(dttET.Rows(0)("et_cab")) = 0 And NTSCInt(dtrTt("td_cab")) <> 0 Then
            dttET.Rows(0)("et_cab") = NTSCInt(dtrTt("td_cab"))
          Else
            If NTSCInt(dtrTt("td_abi")) <> 0 OrElse NTSCInt(dtrTt("td_cab")) <> 0 Then
              strMess = strMess + oApp.Tr(Me, 128734889413257819, "- Coordinate bancarie: ABI |" +
                                                                  NTSCInt(dtrTt("td_abi")).ToString + "| - CAB |" +
                                                                  NTSCInt(dtrTt("td_cab")).ToString + "|" + vbCrLf)
            End If
          End If
        End If
      End If
      dtrTt = Nothing

    Catch ex As Exception
      GestErr(ex, Me, "")

    End Try
  End Sub

  ''' <summary>
  ''' Returns True when insertion may proceed and False when the user refuses or an error occurs.
  ''' The question is asked only when strMess is not empty and bNoMessaggioCambioDatiTestInEvasione
  ''' is False; otherwise it returns True without asking.
  ''' </summary>
  Public Overridable Function ImportaOrdino_ForzaInserimento(ByVal strTipodoc As String, ByVal bMessaggioSuMagimp As Boolean, ByVal strHead As String, ByRef strMess As String) As Boolean
    Dim myEvent As NTSEventArgs = Nothing
    Try
      If strMess <> "" AndAlso bNoMessaggioCambioDatiTestInEvasione = False Then
        strMess = strHead + strMess + vbCrLf + oApp.Tr(Me, 128706363720937500, "Forzare l'inserimento dell'|" + strTipodoc + "| mantenendo i dati di testata presenti nel documento?")
        ' The full header, difference list and question are sent as a MSG_YESNO event, and the
        ' user's answer is read back from RetValue.
        myEvent = New NTSEventArgs("MSG_YESNO", strMess)
        ThrowRemoteEvent(myEvent)
        ' Only the exact answer "NO" refuses. Any other reply continues. bMantieniDatiDiTestata is
        ' set True only when the storage-commitment warehouse was among the differences, and is
        ' otherwise left unchanged.
        If myEvent.RetValue = "NO" Then
          strMess = ""
          bMantieniDatiDiTestata = False
          Return False
        ElseIf bMessaggioSuMagimp = True Then
          'facciamo in modo che tanto poi lo vedono tra gli impegni
          bMantieniDatiDiTestata = True
        End If
      End If
      ' strMess is cleared on every path that returns True, so the caller never shows the list
      ' again.
      strMess = ""
      Return True

    Catch ex As Exception
      GestErr(ex, Me, "")
      ' On an exception strMess keeps whatever text it held, and False stops the insertion.
      Return False
    Finally
      myEvent = Nothing
    End Try
  End Function
End Class
