' Adds to the document class a price-comparison alert, the generation of a note document from
' order rows, and helpers for that generation. AlertConfrontoPrezzi reads the header in the first
' row of dttET, asks oCldBoll for rows whose price differs from the order, builds a translated
' message and passes it to the alert routine of oCleComm. CreaNotaDaImpCli runs a fixed sequence:
' ApriDoc, ResetVar, LegNuma, NuovoDocumento, SettaVarPassate, writing each row, and finally
' SalvaDocumento. Each step works on the header and numbering left by the one before it. The
' silent-insert flags set during generation are class-level state that stays set afterwards, while
' bCreaNotaDaImpCli is reset in Finally.
Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ''' <summary>
  ''' Returns True whenever it finishes without an exception, whether or not an alert was produced,
  ''' so the result does not tell the caller if an alert was raised; strState "D" skips the whole
  ''' check.
  ''' </summary>
  Public Overridable Function AlertConfrontoPrezzi(ByVal strState As String) As Boolean
    Dim strMsgAlr As String
    Dim dttRigheMag As DataTable
    Dim dtsMsg As DataTable

    Try

      If strState = "D" Then
        Return True
      End If

      ' strMsgAlr briefly holds the document type from the header; it is reset to empty before the
      ' message is built.
      strMsgAlr = dttET.Rows(0).Item("et_tipork").ToString
      ' le operazioni che devono generare l'alert sono: emissione e riemissione di ddt/fattura/ric.fiscale/nota di credito, caricamento da produzione
      If strMsgAlr = "U" OrElse strMsgAlr = "W" OrElse strMsgAlr = ")" OrElse strMsgAlr = "Z" Then
        Return True
      End If

      ' The per-type setting Conf_Prz_DocRic_DocEv defaults to "0", and CBool("0") is False, so
      ' without that setting the alert is skipped for the document's et_tipork.
      If Not CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Conf_Prz_DocRic_DocEv", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0")) Then
        Return True
      End If

      ' InStr returns 0 when the type is not found in the configured list, which defaults to
      ' "L,M,T". Example: type "B" gives 0 and the method exits; type "M" gives 3 and it goes on.
      ' The match is by substring, so the commas only separate the entries visually.
      If InStr(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "TipiDocumentiPerConfronto", "L,M,T", NTSCStr(dttET.Rows(0).Item("et_tipork")), "L,M,T").ToUpper, dttET.Rows(0).Item("et_tipork").ToString) = 0 Then
        Return True
      End If
      ' Type "T" goes on only when bTerzista is set.
      If dttET.Rows(0).Item("et_tipork").ToString = "T" And bTerzista = False Then Return True

      dttRigheMag = New DataTable
      ' If the rows cannot be read, the method exits quietly. If the call succeeds but returns no
      ' rows, the alert is still sent, with only the header text and an empty row list.
      If Not oCldBoll.GetRigheMovmagMovord(strDittaCorrente, dttET.Rows(0), dttRigheMag) Then
        Return True
      End If

      dtsMsg = New DataTable

      ' The empty table created above is replaced by the one CreaDynasetAlert returns; a single
      ' row then carries the company code and the message.
      dtsMsg = CType(oCleComm, CLELBMENU).CreaDynasetAlert
      dtsMsg.Rows.Add(dtsMsg.NewRow())
      dtsMsg.Rows(0).Item("codditt") = strDittaCorrente
      strMsgAlr = ""
      ' A type with no matching Case leaves the title empty, so the message starts directly with
      ' the number text.
      Select Case dttET.Rows(0).Item("et_tipork").ToString
        Case "A"
          strMsgAlr = oApp.Tr(Me, 130586171790040181, "Fattura Immediata Emessa")
        Case "B"
          strMsgAlr = oApp.Tr(Me, 130586171806763255, "D.D.T. Emesso")
        Case "C"
          strMsgAlr = oApp.Tr(Me, 130586171822471627, "Corrispettivo Emesso")
        Case "E"
          strMsgAlr = oApp.Tr(Me, 130586171837399459, "Nota di Addebito Emessa")
        Case "F"
          strMsgAlr = oApp.Tr(Me, 130586171852171183, "Ricevuta Fiscale Emessa")
        Case "I"
          strMsgAlr = oApp.Tr(Me, 130586171866942907, "Riemissione Ricevuta Fiscale")
        Case "J"
          strMsgAlr = oApp.Tr(Me, 130586171881129235, "Nota di Accredito Ricevuta")
        Case "L"
          strMsgAlr = oApp.Tr(Me, 130586171895900959, "Fattura Immediata Ricevuta")
        Case "M"
          strMsgAlr = oApp.Tr(Me, 130586171910672683, "D.D.T. Ricevuto")
        Case "N"
          strMsgAlr = oApp.Tr(Me, 130586171924819975, "Nota Accredito Emessa")
        Case "S"
          strMsgAlr = oApp.Tr(Me, 130586171939513647, "Fattura/Ricevuta Fiscale Emessa")
        Case "T"
          strMsgAlr = oApp.Tr(Me, 130586171956002559, "Carico da Produzuzione")
      End Select
      ' The pipes separate fixed text from inserted values inside the string given to oApp.Tr.
      ' Example: number 15 with serie "A" gives " N°|15/A| del |<date>|"; with a blank serie the
      ' slash is left out, giving " N°|15| del |<date>|".
      strMsgAlr = strMsgAlr & oApp.Tr(Me, 130586178180037684, " N°|" & dttET.Rows(0).Item("et_numdoc").ToString & _
                                                       IIf(dttET.Rows(0).Item("et_serie").ToString.Trim <> "", "/", "").ToString & _
                                                       dttET.Rows(0).Item("et_serie").ToString.Trim & "| del |" & _
                                                       NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString & "|" & vbCrLf & _
                                                       "con prezzi, al netto dei SOLI sconti di riga," & vbCrLf & _
                                                       "diversi da Ordine Fornitore." & vbCrLf & _
                                                       "Righe trovate:" & vbCrLf)

      ' Adds one line per row: row number, article code, the description after " - " when it is
      ' not blank, then the document price against the order price, both formatted with
      ' oApp.FormatPrzUn.
      For Each dtrTmpMag As DataRow In dttRigheMag.Rows
        strMsgAlr = strMsgAlr & oApp.Tr(Me, 130586178543478345, " . Riga: '|" & NTSCStr(dtrTmpMag.Item("mm_riga")) & _
                                                                            "|', articolo: '|" & NTSCStr(dtrTmpMag.Item("mm_codart")) & _
                                                                            "|'|" & IIf(NTSCStr(dtrTmpMag.Item("mm_descr")).Trim <> "", " - ", "").ToString & _
                                                                                    NTSCStr(dtrTmpMag.Item("mm_descr")).Trim & _
                                                                            "|, prezzo documento: |" & Format(NTSCDec(dtrTmpMag.Item("PrezzoDoc")), oApp.FormatPrzUn) & _
                                                                            "| <--> prezzo ordine: |" & Format(NTSCDec(dtrTmpMag.Item("PrezzoOrd")), oApp.FormatPrzUn) & "|")
      Next
      dttRigheMag.Clear()
      dttRigheMag.Dispose()

      dtsMsg.Rows(0).Item("strMsg") = strMsgAlr
      dtsMsg.AcceptChanges()
      ' Receives the one-row table holding codditt and strMsg; the AcceptChanges call above marks
      ' that row as unchanged first.
      CType(oCleComm, CLELBMENU).Verifica_Genera_Alert(2, strDittaCorrente, "BSVEBOLL", 3, 0, dtsMsg)
      dtsMsg.Clear()
      dtsMsg.Dispose()

      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try

  End Function

  ''' <summary>
  ''' Delegates to oCldBoll for the current company; on an exception the error goes to GestErr and
  ''' the function returns the Boolean default, False.
  ''' </summary>
  Public Overridable Function IsFatturaFigurativa(ByVal strTipork As String, _
                                                  ByVal nAnno As Integer, _
                                                  ByVal strSerie As String) As Boolean
    Try

      Return oCldBoll.IsFatturaFigurativa(strDittaCorrente, strTipork, nAnno, strSerie)

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Builds and saves one note from the rows of dttMovOrd with a positive xxo_qtadaass, taking
  ''' header values from the first row of dttGnno, and on success writes the new note's key back
  ''' into that row. When ec_tipork of the first order row is "O" or "H", the document is opened as
  ''' "M" and typed ")"; any other value gives "B" and "W".
  ''' </summary>
  Public Overridable Function CreaNotaDaImpCli(ByRef dttGnno As DataTable, ByRef dttMovOrd As DataTable) As Boolean

    Dim bIsNoteDiArrivo As Boolean
    Dim nNumDocNota As Integer
    Dim dtsMas As New DataSet

    Try
      bIsNoteDiArrivo = True
      nNumDocNota = 0

      If NTSCStr(dttMovOrd.Rows(0).Item("ec_tipork")) = "O" OrElse NTSCStr(dttMovOrd.Rows(0).Item("ec_tipork")) = "H" Then
        bIsNoteDiArrivo = False
      End If

      ' Set before any exit; the Finally block clears it on every return path, including the early
      ' ones.
      bCreaNotaDaImpCli = True

      ' spostamento per evitare situazione di inconsistenza dovuta al nuovo documento generato senza dati di testata
      If dttMovOrd.Select("xxo_qtadaass > 0").Length = 0 Then
        Return True
      End If

      ' verifica presenza articoli a taglie e colori.
      If Not ControllaPresenzaArtTC(dttMovOrd) Then
        If Not bIsNoteDiArrivo Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133159408791896629, "Impossibile utilizzare la funzione genera Note di Arrivo da Ordini," & vbCrLf & "quando nell'Ordine a Fornitore è presente un articolo a taglie e colori.")))
        Else
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699211594371688, "Impossibile utilizzare la funzione genera Note di Prelievo da Impegni," & vbCrLf & "quando nell'Impegno Cliente è presente un articolo a taglie e colori.")))
        End If
        Return False
      End If

      ' The serie is a single blank, made here by "".PadLeft(1) and in LegNuma by the literal " ",
      ' so opening, numbering and creation all use the same serie.
      InitExt()
      ' apertura doc
      ApriDoc(strDittaCorrente, _
              True, _
              IIf(bIsNoteDiArrivo, "B", "M").ToString, _
              0, _
               "".PadLeft(1), _
              0, _
               dtsMas)

      ResetVar()
      ' legge numerazione nota
      nNumDocNota = LegNuma(IIf(bIsNoteDiArrivo, "W", ")").ToString, _
                            " ", _
                            NTSCInt(dttGnno.Rows(0).Item("anno")))

      ' A zero from LegNuma means no number was obtained; the method returns False before
      ' NuovoDocumento, so no document is created.
      If nNumDocNota = 0 Then
        If bIsNoteDiArrivo Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133159412000050861, "Attenzione!" & vbCrLf & "Prima di creare una nuova Nota di Prelievo è necessario attivare la numerazione relativa al tipo documento.")))
        Else
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133159412304125143, "Attenzione!" & vbCrLf & "Prima di creare una nuova Nota di Arrivo è necessario attivare la numerazione relativa al tipo documento.")))
        End If
        Return False
      End If
      ' crea documento
      NuovoDocumento(strDittaCorrente, _
                     IIf(bIsNoteDiArrivo, "W", ")").ToString, _
                     NTSCInt(dttGnno.Rows(0).Item("anno")), _
                     "".PadLeft(1), _
                     nNumDocNota, _
                     NTSCStr(dttGnno.Rows(0).Item("modellidoc")))

      ' attivo inserimento silent per non far scattare trigger presenti in after_insert
      bInNuovoDocSilent = True
      ' Neither these flags nor bInNuovoDocSilent are reset in this method, so they stay True
      ' after it returns.
      bInCreaDocDaGnor = True
      bInDuplicadoc = True
      bSaltaAfterInsert = True
      ' Runs after NuovoDocumento because it writes into the header row that the new document
      ' prepared.
      SettaVarPassate(dttGnno)

      For nCnt As Integer = 0 To dttMovOrd.Rows.Count - 1
        ' Uses the same positive-quantity filter as the early exit, so rows with zero or negative
        ' quantity are never written.
        If NTSCDec(dttMovOrd.Rows(nCnt).Item("xxo_qtadaass")) > 0 Then
          ScriviRigaNotaDaImpCli(dttMovOrd.Rows(nCnt), dttGnno.Rows(0))
        End If
      Next

      SalvaDocumento("N")

      ' Records the type, year, single-blank serie and number of the saved note in the caller's
      ' row, so the caller can find it.
      With dttGnno.Rows(0)
        .Item("nota_tipork") = IIf(bIsNoteDiArrivo, "W", ")").ToString
        .Item("nota_anno") = NTSCInt(.Item("anno"))
        .Item("nota_serie") = "".PadLeft(1)
        .Item("nota_numdoc") = nNumDocNota
      End With

      Return True

    Catch Err As Exception
      ' Any failure from the steps above is reported through GestErr and the method returns False,
      ' while Finally still clears bCreaNotaDaImpCli.
      GestErr(Err, Me, "")
      Return False
    Finally
      bCreaNotaDaImpCli = False
      dtsMas = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Returns False when any row still to be assigned has a non-zero xxo_codtagl. Example: codtagl 3
  ''' with qtadaass 0 is ignored, while codtagl 3 with qtadaass 2 gives False.
  ''' </summary>
  Public Overridable Function ControllaPresenzaArtTC(ByVal dttMovOrd As DataTable) As Boolean

    Try
      If dttMovOrd.Select("xxo_codtagl <> 0 AND xxo_qtadaass > 0").Length > 0 Then
        Return False
      End If
      Return True
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try

  End Function

  ''' <summary>
  ''' Copies header values from the first row of dttGnno into the first row of dttET, mostly column
  ''' to matching et_ column; et_datdoc takes the order date datord.
  ''' </summary>
  Public Overridable Function SettaVarPassate(ByVal dttGnno As DataTable) As Boolean
    Dim dttGnmo As New DataTable

    Try
      dttET.Rows(0).Item("et_conto") = dttGnno.Rows(0).Item("conto")
      dttET.Rows(0).Item("et_tipobf") = dttGnno.Rows(0).Item("tipobf")
      dttET.Rows(0).Item("et_magaz") = dttGnno.Rows(0).Item("magaz")
      dttET.Rows(0).Item("et_magaz2") = dttGnno.Rows(0).Item("magaz2")
      dttET.Rows(0).Item("et_codese") = dttGnno.Rows(0).Item("codese")

      dttET.Rows(0).Item("et_flspinc") = dttGnno.Rows(0).Item("flspinc")
      dttET.Rows(0).Item("et_codpaga") = dttGnno.Rows(0).Item("codpaga")
      dttET.Rows(0).Item("et_datapag") = dttGnno.Rows(0).Item("datapag")
      dttET.Rows(0).Item("et_listino") = dttGnno.Rows(0).Item("listino")
      dttET.Rows(0).Item("et_scont1") = dttGnno.Rows(0).Item("scont1")

      dttET.Rows(0).Item("et_scont2") = dttGnno.Rows(0).Item("scont2")
      dttET.Rows(0).Item("et_scopag") = dttGnno.Rows(0).Item("scopag")
      dttET.Rows(0).Item("et_scopagaf") = dttGnno.Rows(0).Item("scopagaf")
      dttET.Rows(0).Item("et_porto") = dttGnno.Rows(0).Item("porto")
      dttET.Rows(0).Item("et_coddest") = dttGnno.Rows(0).Item("coddest")

      dttET.Rows(0).Item("et_coddest2") = dttGnno.Rows(0).Item("coddest2")
      ' prioritario is copied only when nEreditaPrioritaOrdiniSuNotePrelArr is non-zero; otherwise
      ' et_prioritario keeps its current value.
      If nEreditaPrioritaOrdiniSuNotePrelArr <> 0 Then dttET.Rows(0).Item("et_prioritario") = dttGnno.Rows(0).Item("prioritario")
      dttET.Rows(0).Item("et_codagen") = dttGnno.Rows(0).Item("codagen")
      dttET.Rows(0).Item("et_codagen2") = dttGnno.Rows(0).Item("codagen2")
      dttET.Rows(0).Item("et_codagen3") = dttGnno.Rows(0).Item("codagen3")
      dttET.Rows(0).Item("et_codagen4") = dttGnno.Rows(0).Item("codagen4")
      dttET.Rows(0).Item("et_codagen5") = dttGnno.Rows(0).Item("codagen5")
      dttET.Rows(0).Item("et_codagen6") = dttGnno.Rows(0).Item("codagen6")
      dttET.Rows(0).Item("et_codagen7") = dttGnno.Rows(0).Item("codagen7")
      dttET.Rows(0).Item("et_codagen8") = dttGnno.Rows(0).Item("codagen8")
      dttET.Rows(0).Item("et_codagen9") = dttGnno.Rows(0).Item("codagen9")
      dttET.Rows(0).Item("et_codagen10") = dttGnno.Rows(0).Item("codagen10")

      dttET.Rows(0).Item("et_vettor") = dttGnno.Rows(0).Item("vettor")
      dttET.Rows(0).Item("et_abi") = dttGnno.Rows(0).Item("abi")
      dttET.Rows(0).Item("et_cab") = dttGnno.Rows(0).Item("cab")
      dttET.Rows(0).Item("et_banc1") = dttGnno.Rows(0).Item("banc1")
      dttET.Rows(0).Item("et_banc2") = dttGnno.Rows(0).Item("banc2")

      dttET.Rows(0).Item("et_speacc") = dttGnno.Rows(0).Item("speacc")
      dttET.Rows(0).Item("et_speaccv") = dttGnno.Rows(0).Item("speaccv")
      dttET.Rows(0).Item("et_speimb") = dttGnno.Rows(0).Item("speimb")
      dttET.Rows(0).Item("et_speimbv") = dttGnno.Rows(0).Item("speimbv")
      dttET.Rows(0).Item("et_cambio") = dttGnno.Rows(0).Item("cambio")
      dttET.Rows(0).Item("et_riferim") = dttGnno.Rows(0).Item("riferim")
      dttET.Rows(0).Item("et_note") = dttGnno.Rows(0).Item("note")
      dttET.Rows(0).Item("et_commeca") = dttGnno.Rows(0).Item("commeca")
      dttET.Rows(0).Item("et_subcommeca") = dttGnno.Rows(0).Item("subcommeca")
      dttET.Rows(0).Item("et_coddivi") = dttGnno.Rows(0).Item("coddivi")

      dttET.Rows(0).Item("et_codcli") = dttGnno.Rows(0).Item("codcli")
      dttET.Rows(0).Item("et_codaspe") = dttGnno.Rows(0).Item("codaspe")
      dttET.Rows(0).Item("et_aspetto") = dttGnno.Rows(0).Item("aspetto")
      dttET.Rows(0).Item("et_caustra") = dttGnno.Rows(0).Item("caustra")
      dttET.Rows(0).Item("et_codcena") = dttGnno.Rows(0).Item("codcena")
      dttET.Rows(0).Item("et_datdoc") = dttGnno.Rows(0).Item("datord")
      dttET.Rows(0).Item("et_controp") = dttGnno.Rows(0).Item("controp")
      dttET.Rows(0).Item("et_bolli") = dttGnno.Rows(0).Item("bolli")
      dttET.Rows(0).Item("et_speinc") = dttGnno.Rows(0).Item("speinc")
      dttET.Rows(0).Item("et_valuta") = dttGnno.Rows(0).Item("valuta")
      dttET.Rows(0).Item("et_scorpo") = dttGnno.Rows(0).Item("scorpo")
      dttET.Rows(0).Item("et_acuradi") = dttGnno.Rows(0).Item("acuradi")
      dttET.Rows(0).Item("et_flboll") = dttGnno.Rows(0).Item("flboll")

      dttET.Rows(0).Item("et_bolliv") = dttGnno.Rows(0).Item("bolliv")
      dttET.Rows(0).Item("et_speincv") = dttGnno.Rows(0).Item("speincv")
      dttET.Rows(0).Item("et_pagatov") = dttGnno.Rows(0).Item("pagatov")
      dttET.Rows(0).Item("et_abbuonov") = dttGnno.Rows(0).Item("abbuonov")
      dttET.Rows(0).Item("et_totomagv") = dttGnno.Rows(0).Item("totomagv")
      dttET.Rows(0).Item("et_annotco") = dttGnno.Rows(0).Item("annotco")
      dttET.Rows(0).Item("et_codstag") = dttGnno.Rows(0).Item("codstag")
      dttET.Rows(0).Item("et_tipoprzstp") = dttGnno.Rows(0).Item("tipoprzstp")
      dttET.Rows(0).Item("et_przstp") = dttGnno.Rows(0).Item("przstp")
      ' cup, cig, riferimpa and datordpa are read only when dttGnno has a cup column, so tables
      ' without those columns still work; a blank datordpa leaves et_datordpa unchanged.
      If dttGnno.Columns.Contains("cup") Then
        dttET.Rows(0).Item("et_cup") = dttGnno.Rows(0).Item("cup")
        dttET.Rows(0).Item("et_cig") = dttGnno.Rows(0).Item("cig")
        dttET.Rows(0).Item("et_riferimpa") = dttGnno.Rows(0).Item("riferimpa")
        If NTSCStr(dttGnno.Rows(0).Item("datordpa")).Trim <> "" Then
          dttET.Rows(0).Item("et_datordpa") = dttGnno.Rows(0).Item("datordpa")
        End If
      End If

      Return True
    Catch Err As Exception
      ' A missing column or a value the target column rejects ends up here, and the method returns
      ' False.
      GestErr(Err, Me, "")
      Return False
    End Try
  End Function

End Class
