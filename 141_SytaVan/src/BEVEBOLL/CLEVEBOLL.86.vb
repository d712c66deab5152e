' Imports the lines of a selected electronic invoice into the current warehouse document, then
' aligns its payment schedule and checks its VAT breakdown against the invoice. Order-linked
' movements from the shared MOVMAG table are handed to ImportaOrdini first. Invoice lines from
' FEMOVMAG are then appended after the highest existing document row, either in one block or
' grouped under descriptive "Rif. DDT" rows when the invoice is deferred. Totals are recomputed
' before the payment installments are rewritten from FEDATIPAG. Any mismatch in currency, payment
' code, VAT or totals is written to the log string rather than stopping the import; only a failed
' sub-step or an exception makes the function return False.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing

Imports Bnmgdocu
Imports SytaVan.CLN__STD
Imports SytaVan.CLDOCUMENTO

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region "Variabili"

#End Region

#Region "Metodi Public - Nufe"

  '---------------------------------------------------------------------------------------
  ' Modulo   : Nufe_ImportazioneRighe
  ' Date     : 16/02/2021
  '---------------------------------------------------------------------------------------
  '
  Public Overridable Function Nufe_ImportazioneRighe(ByRef strLogImportRighe As String) As Boolean

    Dim mcls As CLEGROUPBY
    Dim dttAppoggio As DataTable
    Dim strSql As String = ""
    Dim drsSel() As DataRow = Nothing
    Dim dttAppoggio2 As DataTable

    Try

      strLogImportRighe = ""

      ' dttAppoggio2 is reused later as the result table of the ValCodiceDb lookups, so its DDT
      ' grouping content is overwritten once the line import is done.
      mcls = New CLEGROUPBY()
      dttAppoggio = New DataTable
      dttAppoggio2 = New DataTable

      Dim dtrSel As DataRow

      ''************************************** //GESTIONE RIGHE NUFE\\ ******************************************************************

      Dim drEcSel() As DataRow = Nothing

      ' Order-linked movements are imported only when MOVMAG has rows; otherwise the function goes
      ' straight to appending invoice lines.
      If dsSharedNufe.Tables("MOVMAG").Rows.Count > 0 Then

        ' Staging table in the column layout passed to ImportaOrdini: order key (type, year,
        ' series, number, row), quantity to fulfil, the flag from mm_salcon, item data, and the
        ' invoice price kept apart in xx_newprezzo.
        Dim dtSumMovmag As DataTable = New DataTable
        dtSumMovmag.Columns.Add("mo_tipork", GetType(String))
        dtSumMovmag.Columns.Add("mo_anno", GetType(Integer))
        dtSumMovmag.Columns.Add("mo_serie", GetType(String))
        dtSumMovmag.Columns.Add("mo_numord", GetType(Integer))
        dtSumMovmag.Columns.Add("mo_riga", GetType(Integer))
        dtSumMovmag.Columns.Add("xx_quadaeva", GetType(Decimal))
        dtSumMovmag.Columns.Add("xx_flevasdaeva", GetType(String))

        dtSumMovmag.Columns.Add("mo_codart", GetType(String))
        dtSumMovmag.Columns.Add("mo_fase", GetType(Integer))
        dtSumMovmag.Columns.Add("mo_lotto", GetType(Integer))
        dtSumMovmag.Columns.Add("mo_commeca", GetType(Integer))
        dtSumMovmag.Columns.Add("mo_ubicaz", GetType(String))
        dtSumMovmag.Columns.Add("xx_conto", GetType(Integer))
        dtSumMovmag.Columns.Add("xx_tipobf", GetType(Integer))
        dtSumMovmag.Columns.Add("xx_newprezzo", GetType(Decimal))

        dtSumMovmag.AcceptChanges()


        ' When the flag is off, movements sharing the same order key are merged into one row with
        ' summed quantity. When it is on, each movement stays a separate row, so the same order
        ' row can appear several times.
        If Not bConsMultiEvasRigheOrdNote Then

          mcls.NTSGroupBy(dsSharedNufe.Tables("MOVMAG"), dttAppoggio, "mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, " &
                                     "SUM(mm_quant) as mm_quant, mm_salcon, " &
                                     "mm_codart, mm_fase, mm_lotto, mm_commeca, mm_ubicaz, xx_conto, xx_tipobf, mm_prezzo",
                                     , "mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga")

        Else

          ' 11/05/2023 - riporto diettamente la riga senza raggruppare se non consentito da parcomm
          dttAppoggio = dsSharedNufe.Tables("MOVMAG").Copy

        End If

        ' Copies each grouped or raw movement into the staging table, renaming mm_* columns to
        ' their mo_* and xx_* counterparts.
        For Each drwMovMag As DataRow In dttAppoggio.Rows

          Dim drwNewRow As DataRow = dtSumMovmag.Rows.Add()


          'righe 
          drwNewRow.Item("mo_tipork") = drwMovMag.Item("mm_ortipo")
          drwNewRow.Item("mo_anno") = drwMovMag.Item("mm_oranno")
          drwNewRow.Item("mo_serie") = drwMovMag.Item("mm_orserie")
          drwNewRow.Item("mo_numord") = drwMovMag.Item("mm_ornum")
          drwNewRow.Item("mo_riga") = drwMovMag.Item("mm_orriga")
          drwNewRow.Item("xx_quadaeva") = drwMovMag.Item("mm_quant")
          drwNewRow.Item("xx_flevasdaeva") = drwMovMag.Item("mm_salcon")

          drwNewRow.Item("mo_codart") = drwMovMag.Item("mm_codart")
          drwNewRow.Item("mo_fase") = drwMovMag.Item("mm_fase")
          drwNewRow.Item("mo_lotto") = drwMovMag.Item("mm_lotto")
          drwNewRow.Item("mo_commeca") = drwMovMag.Item("mm_commeca")
          drwNewRow.Item("mo_ubicaz") = drwMovMag.Item("mm_ubicaz")

          drwNewRow.Item("xx_conto") = drwMovMag.Item("xx_conto")
          drwNewRow.Item("xx_tipobf") = drwMovMag.Item("xx_tipobf")
          drwNewRow.Item("xx_newprezzo") = drwMovMag.Item("mm_prezzo")

        Next

        ' A failed order import aborts the whole function, leaving the log as filled so far.
        If Not ImportaOrdini("R", dtSumMovmag) Then
          Return False
        End If

        '11/05/2023 - riporto i prezzi delle righe quando non è consetito modificarli
        If nConsentiModificaPrezzoOrdine_FE = -1 Then

          ' Tracks document rows (ec_riga) that have already received a price. With ungrouped
          ' input, two movements on the same order row then land on two successive document rows
          ' instead of both overwriting the first.
          Dim lstRC As New List(Of Integer)

          For Each drwSum As DataRow In dtSumMovmag.Rows

            ' Finds the document rows generated from this order row by matching all five order-key
            ' fields.
            drEcSel = dttEC.Select(String.Format("ec_ortipo = {0} and ec_oranno = {1} and ec_orserie = {2} ",
                                                 CStrSQL(drwSum.Item("mo_tipork")),
                                                 NTSCInt(drwSum.Item("mo_anno")),
                                                 CStrSQL(drwSum.Item("mo_serie"))) &
                                   String.Format("and ec_ornum = {0} and ec_orriga = {1}",
                                                 NTSCInt(drwSum.Item("mo_numord")),
                                                 NTSCInt(drwSum.Item("mo_riga"))))

            If drEcSel.Length > 0 Then

              For Each drwSEC As DataRow In drEcSel

                ' Only the first not-yet-priced matching row takes the invoice price, then the
                ' loop exits. For example, with matches ec_riga 3 and 4 and 3 already used, row 4
                ' gets the price.
                If lstRC.Contains(NTSCInt(drwSEC("ec_riga"))) Then
                  Continue For
                End If

                drwSEC.Item("ec_prezzo") = drwSum.Item("xx_newprezzo")
                lstRC.Add(NTSCInt(drwSEC("ec_riga")))
                Exit For

              Next

            End If

          Next

        End If

        ' The staging table is released before verifying the imported data; the verification step
        ' works on what ImportaOrdini placed in the document.
        dtSumMovmag.Clear()
        dtSumMovmag.Dispose()

        '''ricerca e caaricamento dati riferimento ordine articolo fase lotto ubicazione per determinare i parametri import sui dati caricati
        If Not Nufe_VerificaDatiImportati(strLogImportRighe) Then
          Return False
        End If

      End If

      ' Highest row number already in the document, or 0 if it is empty; every appended row is
      ' numbered from here.
      Dim intNumRiga As Integer = 0

      ''verifico la massima riga inserita in bolla
      If dttEC.Rows.Count > 0 Then
        intNumRiga = NTSCInt(dttEC.Compute("MAX(ec_riga)", ""))
      End If

      ' A non-deferred invoice, or any invoice with order-linked movements, gets its unlinked
      ' lines in one block. Only a deferred invoice without MOVMAG rows takes the per-DDT branch
      ' below.
      If NTSCStr(dtrNufeFt("xx_differito")) = "N" OrElse
        dsSharedNufe.Tables("MOVMAG").Rows.Count > 0 Then

        ''ciclo su movimenti della fattura elettronica non collegati
        For Each drwFeMovMag As DataRow In dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll =''", "xx_feriga")

          ' Only FEMOVMAG rows with an empty xx_feidcoll are imported here, in xx_feriga order.
          If Not Nufe_ImportaRigaFe(intNumRiga, drwFeMovMag, strLogImportRighe) Then
            Return False
          End If

        Next

        ' A deferred invoice in this branch still lists its DDT references, after a dashed
        ' separator row, as descriptive rows.
        If NTSCStr(dtrNufeFt("xx_differito")) = "S" Then

          If Not Nufe_ImportaRigaDescrittiva(intNumRiga, "--------------------", strLogImportRighe) Then
            Return False
          End If

          ' Groups FEDATIDDT to one row per distinct DDT number and date. xx_ordin will hold the
          ' order in which each DDT first appears.
          mcls.NTSGroupBy(dsSharedNufe.Tables("FEDATIDDT"), dttAppoggio2, "dd_num, dd_data", , "dd_num, dd_data")
          dttAppoggio2.Columns.Add("xx_ordin", GetType(Integer))
          Dim intOrdin As Integer = 0

          ' Walks the references in dd_riga, dd_rigaa order and numbers each DDT the first time it
          ' is met. References A, B, A give A=1 and B=2, so later repeats keep the earlier rank.
          For Each drsRif As DataRow In dsSharedNufe.Tables("FEDATIDDT").Select("", "dd_riga, dd_rigaa")

            drsSel = dttAppoggio2.Select("dd_num = " & CStrSQL(drsRif("dd_num")) & " and " &
                                        "dd_data = " & CDataSQL(drsRif("dd_data")))

            If drsSel.Length > 0 AndAlso NTSCInt(drsSel(0).Item("xx_ordin")) = 0 Then

              intOrdin += 1
              drsSel(0).Item("xx_ordin") = intOrdin

            End If

          Next

          ' AcceptChanges clears the pending changes left by setting xx_ordin.
          dttAppoggio2.AcceptChanges()

          ' Emits one descriptive row per DDT in first-appearance order, with number and short
          ' date in the translated text.
          For Each dtrSel In dttAppoggio2.Select("", "xx_ordin")

            If Not Nufe_ImportaRigaDescrittiva(intNumRiga, oApp.Tr(Me, 132405914177327481, "Rif. DDT |" & NTSCStr(dtrSel("dd_num")) & "| del |" & NTSCDate(dtrSel("dd_data")).ToShortDateString & "|"), strLogImportRighe) Then
              Return False
            End If

          Next

        End If

      Else

        ' Consente di attualizzare i riferimenti in corso se l'ordine viaggia con più DDT
        ' e la fattura elettronica è differita.

        ''ciclo su riferimenti ddt evasi   raggruppati per dm sum qta per conto serial 
        mcls.NTSGroupBy(dsSharedNufe.Tables("FEDATIDDT"), dttAppoggio2, "dd_num, dd_data", , "dd_num, dd_data")
        ' Same first-appearance numbering as the branch above, used here to group the invoice
        ' lines under their DDT.
        dttAppoggio2.Columns.Add("xx_ordin", GetType(Integer))
        Dim intOrdin As Integer = 0

        For Each drsRif As DataRow In dsSharedNufe.Tables("FEDATIDDT").Select("", "dd_riga, dd_rigaa")

          drsSel = dttAppoggio2.Select("dd_num = " & CStrSQL(drsRif("dd_num")) & " and " &
                                      "dd_data = " & CDataSQL(drsRif("dd_data")))

          If drsSel.Length > 0 AndAlso NTSCInt(drsSel(0).Item("xx_ordin")) = 0 Then

            intOrdin += 1
            drsSel(0).Item("xx_ordin") = intOrdin

          End If

        Next

        ' AcceptChanges clears the pending changes left by setting xx_ordin.
        dttAppoggio2.AcceptChanges()

        ' For each DDT the descriptive header row is written first, then the invoice lines it
        ' references, so lines sit under their DDT in the document.
        For Each dtrSel In dttAppoggio2.Select("", "xx_ordin")

          If Not Nufe_ImportaRigaDescrittiva(intNumRiga, oApp.Tr(Me, 132405914633547936, "Rif. DDT |" & NTSCStr(dtrSel("dd_num")) & "| del |" & NTSCDate(dtrSel("dd_data")).ToShortDateString & "|"), strLogImportRighe) Then
            Return False
          End If

          ''ora in base alla dnumord raggruppata devo importare le righe femovmag che mi danno riferimento con ddt
          strSql = ""

          ' Collects every reference line of this DDT; dd_rifnum holds the invoice line number
          ' (xx_feriga) each one points to.
          drsSel = dsSharedNufe.Tables("FEDATIDDT").Select("dd_num = " & CStrSQL(dtrSel("dd_num")) & " and " &
                                                                                                    "dd_data = " & CDataSQL(dtrSel("dd_data")))

          ' Builds a list such as "4, 7, " for the IN filter. The trailing comma and space are cut
          ' by Substring(0, Length - 2), giving "4, 7".
          For intBfr As Integer = 0 To drsSel.Length - 1
            strSql = strSql & NTSCInt(drsSel(intBfr)("dd_rifnum")) & ", "
          Next intBfr

          ' An empty list would give an invalid "IN ()" filter, so the import is skipped when the
          ' DDT has no references.
          If strSql <> "" Then

            For Each drwFeMovMag As DataRow In dsSharedNufe.Tables("FEMOVMAG").Select("xx_feriga IN (" & strSql.Substring(0, strSql.Length - 2) & ")", "xx_feriga")

              If Not Nufe_ImportaRigaFe(intNumRiga, drwFeMovMag, strLogImportRighe) Then
                Return False
              End If

              ' Marking the line with xx_ddt = 0 excludes it from the final pass over unreferenced
              ' lines; AcceptChanges commits the flag on that row.
              drwFeMovMag("xx_ddt") = 0
              drwFeMovMag.AcceptChanges()

            Next

          End If

        Next

        ' Lines still flagged xx_ddt = -1 were not referenced by any DDT. They are appended after
        ' a dashed separator so none is lost.
        If dsSharedNufe.Tables("FEMOVMAG").Select("xx_ddt = -1").Length > 0 Then

          If Not Nufe_ImportaRigaDescrittiva(intNumRiga, "--------------------", strLogImportRighe) Then
            Return False
          End If

          For Each drwFeMovMag As DataRow In dsSharedNufe.Tables("FEMOVMAG").Select("xx_ddt = -1", "xx_feriga")

            If Not Nufe_ImportaRigaFe(intNumRiga, drwFeMovMag, strLogImportRighe) Then
              Return False
            End If

          Next

        End If

      End If

      ''verifica sulla valuta 
      If (NTSCInt(dttET.Rows(0)("et_valuta")) <> 0 AndAlso
          (NTSCStr(dtrNufeFt("tm_divisa")).Trim.ToUpper = "EUR")) _
         OrElse (NTSCInt(dttET.Rows(0)("et_valuta")) = 0 AndAlso
                                        (NTSCStr(dtrNufeFt("tm_divisa")).Trim.ToUpper <> "EUR")) Then

        ' Reached when one side is in EUR and the other is not: document in foreign currency with
        ' an EUR invoice, or document in EUR (et_valuta 0) with a non-EUR invoice. Only a warning
        ' with the currency code and description is logged.
        Dim strDescrValuta As String = ""

        oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_valuta")), strDittaCorrente, "TABVALU", "N", strDescrValuta)
        strLogImportRighe &=
            "------------------------------------------------------" & vbNewLine &
            oApp.Tr(Me, 132175919773911816, "Attenzione! Verificare la valuta del documento:" & vbNewLine &
                                            "Documento di magazzino: |" & NTSCInt(dttET.Rows(0)("et_valuta")) & "| " & strDescrValuta & vbNewLine &
                                            "Fattura elettronica selezionata: |" & NTSCStr(dtrNufeFt("tm_divisa")))
        strLogImportRighe &= vbNewLine &
            "Gli importi delle scadenze e del castelletto IVA potrebbero quindi non coincidere con quanto indicato in fattura elettronica." &
            vbNewLine &
            "------------------------------------------------------" & vbNewLine

      End If

      ''imposto le scadenze senza richiamo di ce.update (evento Calcolo doc dal tasto c)
      CalcolaTotali()

      ''mi calcolo la di scontistica, spese, bollli e compagnia la metto in abbuono 
      Dim dblImpAbbuono As Decimal = 0

      ' Non gestisco casi in valuta: il programma non consente più di emettere documenti compilati parte in EUR e parte in Valuta
      ' All'interno del C.O. l'abbuono, quindi, non è mai in valuta
      dblImpAbbuono =
        NTSCDec(dttET.Rows(0)("et_totdoc")) - NTSCDec(dttET.Rows(0)("et_pagato")) - NTSCDec(dttET.Rows(0)("et_pagato2")) + NTSCDec(dttET.Rows(0)("et_resto")) - NTSCDec(dttET.Rows(0)("et_abbuono")) - NTSCDec(dttET.Rows(0)("et_totomag"))

      ' Amount still open after totals are recomputed. Example: totdoc 122.00, pagato 100.00,
      ' other terms 0 gives 22.00, so the installments are rewritten. A fully settled document
      ' gives 0 and keeps its standard installments.
      If dblImpAbbuono <> 0 Then

        ' Installments are never rewritten for a simplified invoice.
        If Not bNufeFt_IsSemplificata Then

          If dsSharedNufe.Tables("FEDATIPAG").Rows.Count = 0 Then

            strLogImportRighe &= "------------------------------------------------------" & vbNewLine &
                                 oApp.Tr(Me, 132175950797745326, "Sulla fattura elettronica selezionata non sono presenti i dati pagamento. Le scadenze, quindi, saranno calcolate con le logiche standard di Business.") & vbCrLf

          Else


            ' The payment code is taken from the invoice header first. Next comes the code mapped
            ' from the first payment row's mode. The customer's default code is used only if
            ' et_codpaga is still 0.
            If NTSCInt(dtrNufeFt("tm_codpaga")) <> 0 Then

              ''sovrascrittura eventuale codice pagamento
              dttET.Rows(0)("et_codpaga") = NTSCInt(dtrNufeFt("tm_codpaga"))

            Else

              ''se esiste codpag relativo attributo OF del DM procede seno no continua
              Dim intFirstCodPag As Integer = oCldBoll.Nufe_GetFirstCodpagaFe(NTSCStr(dsSharedNufe.Tables("FEDATIPAG").Rows(0)("pg_modpag")))

              ' A zero mapping leaves et_codpaga at its current value, which may already be
              ' non-zero.
              If intFirstCodPag <> 0 Then

                dttET.Rows(0)("et_codpaga") = intFirstCodPag

              End If

              ''Alternativo codice pagamento sul cliente se presente
              If NTSCInt(dttET.Rows(0)("et_codpaga")) = 0 Then

                ''in alternativa sul cliente se valorizzato
                oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_conto")), strDittaCorrente, "ANAGRA", "N", "", dttAppoggio2)

                ' Rows(0) of dttAppoggio2 is read as the customer record returned by the lookup on
                ' et_conto.
                If NTSCInt(dttAppoggio2.Rows(0)("an_codpag")) <> 0 Then
                  dttET.Rows(0)("et_codpaga") = NTSCInt(dttAppoggio2.Rows(0)("an_codpag"))
                End If

              End If

            End If

            ' With no payment code the standard installments cannot be computed, so the invoice
            ' schedule is dropped and only a message is logged.
            If NTSCInt(dttET.Rows(0)("et_codpaga")) = 0 Then

              strLogImportRighe &= oApp.Tr(Me, 132175971836646731, "Non è stato possibile determinare il codice pagamento da applicare al documento, quindi non è possibile riportare le scadenze indicate nella fattura elettronica.") & vbCrLf

            Else

              ' The standard calculation runs first, so installments without a due date on the
              ' invoice can keep the date it produced.
              If Not CalcolaScadenzeStandard(False) Then
                Return False
              End If

              '' imposto il documento  
              With dttET.Rows(0)

                ' Resets all eight installment slots to type 0 and amounts 0. Dates are cleared
                ' only for slots beyond the number of invoice payment rows; with 3 rows, slots 4
                ' to 8 lose their date.
                For intBrf As Integer = 1 To 8

                  'imposto tutto sulla prima scadenza
                  .Item("et_tippaga_" & intBrf.ToString) = 0
                  .Item("et_impsca_" & intBrf.ToString) = 0
                  .Item("et_impscav_" & intBrf.ToString) = 0
                  If intBrf > dsSharedNufe.Tables("FEDATIPAG").Rows.Count Then
                    .Item("et_datsca_" & intBrf.ToString) = DBNull.Value
                  End If

                Next

                ''distribuisco le scadenze 

                For intBrf As Integer = 0 To dsSharedNufe.Tables("FEDATIPAG").Rows.Count - 1

                  ' At most eight invoice payment rows fit into the slots; from the ninth on they
                  ' are ignored. After the loop, bModifCastScad is set to force the schedule data
                  ' to be recalculated.
                  If intBrf > 7 Then Exit For

                  With dsSharedNufe.Tables("FEDATIPAG").Rows(intBrf)

                    ' Maps the invoice payment mode to the document installment type: MP06 to 1,
                    ' MP11/MP12 to 2, MP01/MP04 to 4, MP05 to 5, any other code to 3.
                    Select Case NTSCStr(.Item("pg_modpag"))

                      Case "MP06" 'assegno
                        dttET.Rows(0)("et_tippaga_" & (intBrf + 1).ToString) = 1

                      Case "MP11", "MP12" 'vaglia  banc.
                        dttET.Rows(0)("et_tippaga_" & (intBrf + 1).ToString) = 2

                      Case "MP01", "MP04" 'carta
                        dttET.Rows(0)("et_tippaga_" & (intBrf + 1).ToString) = 4

                      Case "MP05" 'bonifico
                        dttET.Rows(0)("et_tippaga_" & (intBrf + 1).ToString) = 5

                      Case Else
                        dttET.Rows(0)("et_tippaga_" & (intBrf + 1).ToString) = 3

                    End Select

                    ' The invoice due date wins. Without it, the date from the standard
                    ' calculation is kept, and only an empty slot gets today's date.
                    If NTSCStr(.Item("pg_datascad")).Trim <> "" Then

                      dttET.Rows(0)("et_datsca_" & (intBrf + 1).ToString) = NTSCDate(.Item("pg_datascad")).ToShortDateString

                    Else

                      If NTSCStr(dttET.Rows(0)("et_datsca_" & (intBrf + 1).ToString)).Trim = "" Then

                        dttET.Rows(0)("et_datsca_" & (intBrf + 1).ToString) = Today.ToShortDateString

                      End If

                    End If

                    ' EUR document: the invoice amount goes straight into the base-currency
                    ' amount, leaving the currency amount at 0.
                    If NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Then

                      dttET.Rows(0)("et_impsca_" & (intBrf + 1).ToString) = NTSCDec(.Item("pg_importo"))

                    ElseIf NTSCStr(dtrNufeFt("tm_divisa")).Trim.ToUpper = "EUR" Then

                      ' Foreign-currency document with an EUR invoice: the amount is the EUR
                      ' value, and the currency value is converted from it.
                      dttET.Rows(0)("et_impsca_" & (intBrf + 1).ToString) = NTSCDec(.Item("pg_importo"))
                      dttET.Rows(0)("et_impscav_" & (intBrf + 1).ToString) = ConvImpValuta(NTSCDec(.Item("pg_importo")))

                    Else

                      ' Both in foreign currency: the amount is the currency value, and the EUR
                      ' value is converted with the document exchange rate at the invoice date.
                      dttET.Rows(0)("et_impscav_" & (intBrf + 1).ToString) = NTSCDec(.Item("pg_importo"))
                      dttET.Rows(0)("et_impsca_" & (intBrf + 1).ToString) = CType(oCleComm, CLELBMENU).ConvImpEur(False, NTSCDec(.Item("pg_importo")), NTSCInt(dttET.Rows(0)("et_valuta")), NTSCDate(dtrNufeFt("tm_datadoc")), NTSCDec(dttET.Rows(0)("et_cambio")))

                    End If

                  End With

                Next

                ' forzo la modifica della scadenza in modo da ricalcolare i dati 
                bModifCastScad = True

              End With

            End If

          End If

        End If

      End If

      ' The VAT check runs only for ordinary invoices, whatever the payment outcome above.
      If Not bNufeFt_IsSemplificata Then

        Dim blnVerificaOK As Boolean = True

        ' Collects the document's VAT breakdown with each code's rate, so it can be matched to the
        ' invoice breakdown, which is keyed by rate.
        Dim dttSEIva As DataTable = New DataTable
        dttSEIva.Columns.Add("tm_codiva", GetType(Integer))
        dttSEIva.Columns.Add("xx_aliq", GetType(Decimal))
        dttSEIva.Columns.Add("tm_imponib", GetType(Decimal))
        dttSEIva.Columns.Add("tm_imponibv", GetType(Decimal))
        dttSEIva.Columns.Add("tm_imposta", GetType(Decimal))
        dttSEIva.Columns.Add("tm_impostav", GetType(Decimal))

        ' Slots with VAT code 0 are empty and skipped.
        For intBrf As Integer = 1 To 8

          If NTSCInt(dttET.Rows(0)("et_codiva_" & intBrf.ToString)) = 0 Then Continue For

          ' Rows(0) of dttAppoggio2 is read as the VAT code record, whose tb_aliq gives the rate.
          oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_codiva_" & intBrf.ToString)), strDittaCorrente, "TABCIVA", "N", "", dttAppoggio2)

          dttSEIva.Rows.Add(NTSCInt(dttET.Rows(0)("et_codiva_" & intBrf.ToString)), NTSCDec(dttAppoggio2.Rows(0)("tb_aliq")),
                            NTSCDec(dttET.Rows(0)("et_imponib_" & intBrf.ToString)), NTSCDec(dttET.Rows(0)("et_imponibv_" & intBrf.ToString)),
                            NTSCDec(dttET.Rows(0)("et_imposta_" & intBrf.ToString)), NTSCDec(dttET.Rows(0)("et_impostav_" & intBrf.ToString)))

        Next

        ' Each invoice VAT row with a non-zero base or tax must match the first document row with
        ' the same rate. The comparison uses base-currency amounts for EUR documents and currency
        ' amounts otherwise.
        For Each drsIva As DataRow In dsSharedNufe.Tables("FEDATIIVA").Select("ri_imponib <> 0 or ri_iva <> 0")

          ' If two document codes share a rate, only the first found is compared.
          drsSel = dttSEIva.Select("xx_aliq = " & CDblSQL(NTSCDec(drsIva("ri_aliq"))))

          ' Se trovo l'aliquota
          If drsSel.Length Then

            ' Caso Euro
            If NTSCInt(dttET.Rows(0)("et_valuta")) = 0 AndAlso
               (NTSCDec(drsSel(0)("tm_imponib")) = NTSCDec(drsIva("ri_imponib"))) AndAlso
               (NTSCDec(drsSel(0)("tm_imposta")) = NTSCDec(drsIva("ri_iva"))) Then

              ' Caso Valuta
            ElseIf NTSCInt(dttET.Rows(0)("et_valuta")) <> 0 AndAlso
                   ((NTSCDec(drsSel(0)("tm_imponibv")) = NTSCDec(drsIva("ri_imponib"))) AndAlso
                    (NTSCDec(drsSel(0)("tm_impostav")) = NTSCDec(drsIva("ri_iva")))) Then

            Else

              ' The first mismatch ends the check.
              blnVerificaOK = False
              Exit For

            End If

          Else

            ' An invoice rate absent from the document also fails the check.
            blnVerificaOK = False
            Exit For

          End If

        Next

        If blnVerificaOK Then

          ' Even when every VAT row matches, the document total must equal the invoice total, in
          ' the currency the document is kept in.
          If (NTSCInt(dttET.Rows(0)("et_valuta")) = 0 AndAlso
              NTSCDec(dtrNufeFt("tm_totdoc")) <> NTSCDec(dttET.Rows(0)("et_totdoc"))) OrElse
             (NTSCInt(dttET.Rows(0)("et_valuta")) <> 0 AndAlso
              NTSCDec(dttET.Rows(0)("et_totdocv")) <> NTSCDec(dtrNufeFt("tm_totdoc"))) Then

            blnVerificaOK = False

          End If

        End If

        ' On failure, both totals and both VAT breakdowns are appended to the log so the user can
        ' compare them. The import itself still succeeds.
        If Not blnVerificaOK Then

          strLogImportRighe &=
            "------------------------------------------------------" & vbNewLine &
            oApp.Tr(Me, 132175938429374902, "Attenzione! Ci sono delle differenze tra gli importi totali del documento e quelli " &
                                            "della fattura elettronica selezionata." & vbNewLine &
                                            "Totale documento di magazzino: " & If(NTSCInt(dttET.Rows(0)("et_valuta")) = 0, NTSCDec(dttET.Rows(0)("et_totdoc")), NTSCDec(dttET.Rows(0)("et_totdocv"))) & vbNewLine &
                                            "Totale fattura elettronica: " & NTSCDec(dtrNufeFt("tm_totdoc")) & vbNewLine &
                                            vbNewLine &
                                            "Documento di magazzino:" & vbNewLine &
                                            "Codice IVA - Aliquota - Imponibile - Imposta " & If(NTSCInt(dttET.Rows(0)("et_valuta")) = 0, "", "- Imponibile in valuta - Imposta in valuta")) & vbNewLine
          ' Lists every document VAT slot, adding currency amounts only for foreign-currency
          ' documents.
          For Each dtrSeIva As DataRow In dttSEIva.Rows

            With dtrSeIva

              strLogImportRighe &= NTSCInt(.Item("tm_codiva")) & " - " & NTSCDec(.Item("xx_aliq")) & " - " & NTSCDec(.Item("tm_imponib")) & " - " & NTSCDec(.Item("tm_imposta")) & If(NTSCInt(dttET.Rows(0)("et_valuta")) = 0, "", " - " & NTSCDec(.Item("tm_imponibv")) & " - " & NTSCDec(.Item("tm_impostav"))) & vbCrLf

            End With

          Next

          strLogImportRighe &= vbNewLine & oApp.Tr(Me, 132175941034769009, "Fattura elettronica:" & vbNewLine &
                               " Aliquota - Imponibile - Imposta") & vbNewLine

          ' Lists all invoice VAT rows, including zero ones skipped by the check.
          For Each drsIva As DataRow In dsSharedNufe.Tables("FEDATIIVA").Rows

            With drsIva

              ' riga di castelletto
              strLogImportRighe &= NTSCDec(.Item("ri_aliq")) & " - " & NTSCDec(.Item("ri_imponib")) & " - " & NTSCDec(.Item("ri_iva")) & vbCrLf

            End With

          Next

        End If

      End If

      ' Reached only when no sub-step failed; any warnings are left in strLogImportRighe.
      Return True

    Catch ex As Exception
      ' Exceptions are reported through GestErr, and the function then falls through to return
      ' False.
      GestErr(ex, Me)
    End Try

    Return False

  End Function

#End Region

#Region "Metodi Protected - Nufe"

#End Region

#Region "Metodi Private - Nufe"

#End Region

End Class
