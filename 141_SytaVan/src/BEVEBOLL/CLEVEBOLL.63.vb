' Adds document-processing routines to a partial class that works on a header row (dttET.Rows(0))
' and a body table (dttEC). ScaricaMagaz fills an empty body with one line per article held in
' stock in a warehouse. IntegraRighe merges a table of article and quantity rows into the body.
' The three GetWhere functions build SQL filter fragments from header values. Both row-producing
' routines set bInImportKit while they work and reset it in Finally, send every new line through
' RecordSalva, and report to the caller through ThrowRemoteEvent, reading yes/no answers back from
' RetValue.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Elaborazioni"

    ''' <summary>
    ''' Checks the header causale and warehouses, asks for confirmation, loads stock rows for the
    ''' unloading warehouse and adds one body line per article with non-zero stock. Returns False on
    ''' a failed check or an empty article code; after an exception it returns False once GestErr
    ''' has run. Returns True when the user answers NO, when nothing is found, or when processing
    ''' ends.
    ''' </summary>
    Public Overridable Function ScaricaMagaz() As Boolean
        Dim dttEsist As New DataTable, dttEsistDett As New DataTable, bMgzMgz As Boolean = False
        Dim oEventArgs As NTSEventArgs = Nothing, nMagz2 As Integer = 0, nMagzCarico As Integer = 0, nMgzScarico As Integer = 0
        ' The header causale is copied unchanged onto every generated line as ec_causale.
        Dim nCausCarico As Integer = NTSCInt(dttET.Rows(0).Item("et_causale")), bValNegSN As Boolean = False
        Dim nNumArtDaScaricare As Integer = 0
        ' et_magaz and et_magaz2 are copied as they are onto every line; the causale setup below
        ' decides only which of them is read for stock.
        Dim nMagzSingle As Integer = NTSCInt(dttET.Rows(0).Item("et_magaz")), nMagzMaggiore As Integer = NTSCInt(dttET.Rows(0).Item("et_magaz2"))
        Dim nIndice As Integer = 0, bInsRighe As Boolean = False, nCont As Integer = 0

        Try
            ' Documents of type "T" are rejected before any lookup is done.
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698288089218750, "Funzionalità non disponibile sui documenti di tipo 'Carico di produzione'.")))
                Return False
            End If

            'Controllo se la causale è impostata come scarica + o scarica - + carica...
            oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_causale")).ToString, strDittaCorrente, "TABCAUM", "N", "", dttEsist)
            ' dttEsist holds the TABCAUM record of the header causale; tb_esist = 0 means the
            ' causale does not move stock, as the message states.
            If NTSCInt(dttEsist.Rows(0).Item("tb_esist")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698292701093750, "Non è possibile eseguire l'elaborazione in quanto la causale |" & NTSCInt(dttET.Rows(0).Item("et_causale")).ToString & "| non movimenta l'esistenza")))
                Return False
            End If
            ' When the ABilCausaliSemplici option is on, a causale without a linked causale
            ' (tb_causec = 0) is accepted and stock is read from et_magaz alone; when it is off,
            ' such a causale is rejected.
            bMgzMgz = CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsvebolx", "Opzioni", ".", "ABilCausaliSemplici", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0"))
            If NTSCInt(dttEsist.Rows(0).Item("tb_causec")) = 0 Then
                If bMgzMgz Then
                    nMagz2 = 0
                    nMagzMaggiore = 0
                    nMagzCarico = 0
                    nMgzScarico = nMagzSingle
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698294111250000, "Non è possibile eseguire l'elaborazione in quanto la causale  |" & NTSCInt(dttET.Rows(0).Item("et_causale")).ToString & "| non movimenta due magazzini")))
                    Return False
                End If
            Else
                ' nMagz2 is still 0 at this point, so it always takes the linked causale from
                ' tb_causec.
                If nMagz2 = 0 Then nMagz2 = NTSCInt(dttEsist.Rows(0).Item("tb_causec"))
                ' tb_esist = 1 makes et_magaz the loading side and et_magaz2 the unloading side;
                ' any other value swaps them. Example: et_magaz = 1, et_magaz2 = 5, tb_esist = 1
                ' reads stock from warehouse 5.
                If NTSCInt(dttEsist.Rows(0).Item("tb_esist")) = 1 Then
                    nMagzCarico = nMagzSingle
                    nMgzScarico = nMagzMaggiore
                Else
                    nMagzCarico = nMagzMaggiore
                    nMgzScarico = nMagzSingle
                End If
            End If
            ' dttEsist is reused for the linked causale lookup, so it is emptied first.
            dttEsist.Clear()

            'Verifico anche l'eventuale causale 'vecchia'...
            If nMagz2 <> 0 Then
                oCldBoll.ValCodiceDb(nMagz2.ToString, strDittaCorrente, "TABCAUM", "N", "", dttEsist)
                If NTSCInt(dttEsist.Rows(0).Item("tb_esist")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698294914843750, "Non è possibile eseguire l'elaborazione in quanto la causale |" & nMagz2.ToString & "| non movimenta l'esistenza")))
                    Return False
                End If
                dttEsist.Clear()
            End If

            ' Single-warehouse mode needs only a non-zero et_magaz. Otherwise both warehouses must
            ' be non-zero and different.
            If bMgzMgz And nMagz2 = 0 Then
                If nMagzSingle = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698295259218750, "Non è possibile eseguire l'elaborazione in quanto il magazzino ha codice = 0")))
                    Return False
                End If
            Else
                If nMagzSingle = 0 Or nMagzMaggiore = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698295538125000, "Non è possibile eseguire l'elaborazione in quanto uno dei due magazzini ha codice = 0")))
                    Return False
                End If
                If nMagzSingle = nMagzMaggiore Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698295677656250, "Non è possibile eseguire l'elaborazione in quanto il magazzino di carico e scarico sono identici")))
                    Return False
                End If
            End If

            ' The body must be empty, so that generated lines never mix with lines already on the
            ' document.
            If dttEC.Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698296177812500, "Non è possibile eseguire l'elaborazione in quanto nel corpo del documento sono presenti delle righe")))
                Return False
            End If

            oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128698290195937500, "Procedere con lo scarico delle giacenze?"))
            ThrowRemoteEvent(oEventArgs)

            ' Declining is treated as a normal end, not as a failure.
            If oEventArgs.RetValue = "NO" Then
                Return True
            End If

            ' IncludiNegativi keeps articles with negative stock. ScaricaMagazMaxRighe caps how
            ' many stock rows are examined, and 0 means no cap.
            bValNegSN = CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsvebolx", "Opzioni", ".", "IncludiNegativi", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0"))
            nNumArtDaScaricare = CInt(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsvebolx", "Opzioni", ".", "ScaricaMagazMaxRighe", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0"))

            ' Fills dttEsistDett with lp_ stock columns for the unloading warehouse; a False
            ' result ends the run with False.
            If Not oCldBoll.ScaricaMagazGetEsist(strDittaCorrente, nMgzScarico, dttEsistDett) Then
                Return False
            End If

            ' The question is asked only when negative rows exist. Those rows are deleted whether
            ' or not it was asked.
            If Not bValNegSN Then
                Dim oRow() As DataRow
                oRow = dttEsistDett.Select("lp_esist < 0")
                If oRow.Length > 0 Then
                    oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128698300834687500, "Sul magazzino |" & nMgzScarico.ToString & "| sono presenti articoli con esistenza negativa. " & _
                                                        "Questi articoli non verranno considerati dall'elaborazione. Proseguo ugualmente? "))
                    ThrowRemoteEvent(oEventArgs)
                    If oEventArgs.RetValue = "NO" Then Return True
                End If
                For nIndice = 0 To oRow.Length - 1
                    oRow(nIndice).Delete()
                Next
            End If
            ' Commits the deletions so the removed rows leave Rows before the count check and the
            ' loop below.
            dttEsistDett.AcceptChanges()

            If dttEsistDett.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128698299830781250, "Nessun articolo trovato.")))
                Return True
            End If

            bInImportKit = True
            For Each oRow As DataRow In dttEsistDett.Rows
                ' Every stock row is counted, including zero-stock rows that create no line, so
                ' both the cap and the final message count rows examined.
                nCont += 1
                ' Only rows whose rounded stock is non-zero produce a body line.
                If ArrDbl(NTSCDec(oRow.Item("lp_esist")), 3) <> 0 Then
                    dttEC.Rows.Add(dttEC.NewRow)
                    bInsRighe = True
                    With dttEC.Rows(dttEC.Rows.Count - 1)
                        .Item("codditt") = "."
                        .Item("codditt") = strDittaCorrente
                        .Item("ec_magaz") = nMagzSingle
                        .Item("ec_magaz2") = nMagzMaggiore
                        .Item("ec_causale") = nCausCarico
                        ' ec_causale2 receives the linked causale, which is 0 in single-warehouse
                        ' mode.
                        .Item("ec_causale2") = nMagz2
                        .Item("ec_codart") = NTSCStr(oRow.Item("lp_codart"))
                        ' A line without an article code is rejected; RejectChanges on an added
                        ' row removes it from dttEC, and the whole run returns False.
                        If NTSCStr(.Item("ec_codart")).Trim = "" Then
                            dttEC.Rows(dttEC.Rows.Count - 1).RejectChanges()
                            Return False
                        End If

                        .Item("ec_fase") = NTSCInt(oRow.Item("lp_fase"))

                        ' The full stock quantity becomes the line quantity.
                        .Item("ec_quant") = NTSCDec(oRow.Item("lp_esist"))

                        .Item("ec_commeca") = NTSCInt(oRow.Item("lp_commeca"))
                        .Item("ec_lotto") = NTSCInt(oRow.Item("lp_lotto"))
                        .Item("ec_ubicaz") = oRow.Item("lp_ubicaz")

                        ' For articles with a non-zero ar_codtagl, the 24 per-size stock values
                        ' lp_esist01..lp_esist24 are copied into ec_quant01..ec_quant24 of the
                        ' dttECTC row that has this line's ec_riga.
                        If NTSCInt(oRow.Item("ar_codtagl")) <> 0 Then
                            Dim orow1() As DataRow = dttECTC.Select("ec_riga = " & CStr(NTSCInt(.Item("ec_riga"))))
                            For nIndice = 1 To 24
                                orow1(0).Item("ec_quant" & nIndice.ToString("00")) = oRow.Item("lp_esist" & nIndice.ToString("00"))
                            Next
                        End If

                    End With

                    ' A line that RecordSalva refuses is reported and deleted, and the loop goes
                    ' on with the next article.
                    If RecordSalva(dttEC.Rows.Count - 1) = False Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128698331542031250, "L'articolo |" & NTSCStr(oRow.Item("lp_codart")) & "| verrà scartato")))
                        dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                    End If

                    ' Cleared so that Catch deletes a line only while one is still being built.
                    bInsRighe = False
                End If
                ' Example: with a cap of 50, the loop stops after the 50th stock row, whether or
                ' not that row produced a line.
                If nNumArtDaScaricare <> 0 And nNumArtDaScaricare = nCont Then
                    Exit For
                End If
            Next
            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128698332776875000, "Elaborazione completata: trattati |" & nCont.ToString & "| articoli")))
            Return True
        Catch ex As Exception
            ' Removes the half-built line left by an exception.
            If bInsRighe Then
                dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            End If
            GestErr(ex, Me)
        Finally
            ' The flag is always reset and both work tables are emptied, whatever the outcome.
            bInImportKit = False
            dttEsistDett.Clear()
            dttEsist.Clear()
        End Try
    End Function

    ''' <summary>
    ''' For each input row (ak_codart, ak_unmis, ak_colli, ak_quant) this either adds the quantity
    ''' to the body line already holding the same article or appends a new line through RecordSalva.
    ''' It then empties the input table and deletes every body line with zero quantity. After an
    ''' exception it returns False once GestErr has run.
    ''' </summary>
    Public Overridable Function IntegraRighe(ByRef dttAdrg As DataTable) As Boolean

        Dim bRicalcolaPrezzi As Boolean = False, bRicalcolaSconti As Boolean = False
        Dim bRicalcolaProvv As Boolean = False, dttComCred As New DataTable
        Dim oGroupBy As New CLEGROUPBY, oRowTemp() As DataRow, nPrezzo As Decimal = 0, nPrezzoValC As Decimal = 0, nPrezzoIva As Decimal = 0, nPrezListino As Decimal,
        nSconto1 As Decimal = 0, nSconto2 As Decimal = 0, nSconto3 As Decimal = 0, nSconto4 As Decimal = 0, nSconto5 As Decimal = 0, nSconto6 As Decimal = 0,
        nProvv1 As Decimal = 0, nProvv2 As Decimal = 0, nProvv3 As Decimal = 0, nIndice As Integer = 0, bInsRiga As Boolean = False, bVerificaCommessa As Boolean

        Try
            ' An empty input table returns True without showing any message.
            If dttAdrg.Rows.Count = 0 Then Return True

            ' These three options decide whether prices, discounts and commissions recomputed for
            ' merged lines are kept or replaced by their previous values.
            bRicalcolaPrezzi = CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsvebolx", "Opzioni", ".", "RicalcolaPrezzi", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0"))

            bRicalcolaSconti = CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsvebolx", "Opzioni", ".", "RicalcolaSconti", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0"))

            bRicalcolaProvv = CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsvebolx", "Opzioni", ".", "RicalcolaProvv", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0"))


            bInImportKit = True

            For Each oRow As DataRow In dttAdrg.Rows
                bInsRiga = False
                oGroupBy.NTSGroupBy(dttEC, dttComCred, "count(ec_codart) as NRIGHE, MIN(ec_riga) as RIGA", "ec_codart = " & CStrSQL(oRow.Item("ak_codart")), "ec_codart")

                ' Riga già presente...
                If dttComCred.Rows.Count > 0 Then
                    oRowTemp = dttEC.Select("ec_riga = " & dttComCred.Rows(0).Item("RIGA").ToString)

                    ' Salvo il prezzo attuale...
                    nPrezzo = NTSCDec(oRowTemp(0).Item("ec_prezzo"))
                    ' The current values are saved before SettaCondCommerciali can overwrite them.
                    nPrezzoValC = NTSCDec(oRowTemp(0).Item("ec_prezvalc"))
                    nPrezzoIva = NTSCDec(oRowTemp(0).Item("ec_preziva"))
                    nPrezListino = NTSCDec(oRowTemp(0).Item("ec_prelist"))

                    ' Salvo gli sconti attuali...
                    nSconto1 = NTSCDec(oRowTemp(0).Item("ec_scont1"))
                    nSconto2 = NTSCDec(oRowTemp(0).Item("ec_scont2"))
                    nSconto3 = NTSCDec(oRowTemp(0).Item("ec_scont3"))
                    nSconto4 = NTSCDec(oRowTemp(0).Item("ec_scont4"))
                    nSconto5 = NTSCDec(oRowTemp(0).Item("ec_scont5"))
                    nSconto6 = NTSCDec(oRowTemp(0).Item("ec_scont6"))

                    ' Salvo le provvigioni attuali...
                    nProvv1 = NTSCDec(oRowTemp(0).Item("ec_provv"))
                    nProvv2 = NTSCDec(oRowTemp(0).Item("ec_provv2"))
                    nProvv3 = NTSCDec(oRowTemp(0).Item("ec_provv3"))

                    ' Quantities are summed. Example: 4 on the line plus 6 in input gives 10; an
                    ' input of -4 would give 0 and the line would be removed below.
                    oRowTemp(0).Item("ec_quant") = NTSCDec(oRowTemp(0).Item("ec_quant")) + NTSCDec(oRow.Item("ak_quant"))

                    bVerificaCommessa = False
                    ' bVerificaCommessa is True only when discounts are recalculated and
                    ' GetMemDttArti returns rows for the article.
                    If bRicalcolaSconti Then
                        If Me.GetMemDttArti(oRowTemp(0).Item("ec_codart").ToString).Rows.Count > 0 Then
                            bVerificaCommessa = True
                        End If
                    End If

                    ' Ricalcolo condizioni commerciali...
                    SettaCondCommerciali(bRicalcolaPrezzi, bVerificaCommessa, bRicalcolaProvv, oRowTemp(0),
                                                 NTSCInt(dttArti.Rows(0).Item("ar_clascon")), nClscan, True)

                    ' Se non devo ricalcolare risetto i prezzi originali...
                    If bRicalcolaPrezzi = False Then
                        ' Without price recalculation the four saved price fields are written
                        ' back, so for prices only the quantity changes.
                        oRowTemp(0).Item("ec_prezvalc") = nPrezzoValC
                        oRowTemp(0).Item("ec_preziva") = nPrezzoIva
                        oRowTemp(0).Item("ec_prezzo") = nPrezzo
                        oRowTemp(0).Item("ec_prelist") = nPrezListino
                    End If

                    ' Se non devo ricalcolare risetto gli sconti originali...
                    If bRicalcolaSconti = False Then
                        ' Without discount recalculation all six saved discounts are written back.
                        oRowTemp(0).Item("ec_scont1") = nSconto1
                        oRowTemp(0).Item("ec_scont2") = nSconto2
                        oRowTemp(0).Item("ec_scont3") = nSconto3
                        oRowTemp(0).Item("ec_scont4") = nSconto4
                        oRowTemp(0).Item("ec_scont5") = nSconto5
                        oRowTemp(0).Item("ec_scont6") = nSconto6
                    End If

                    'Se non devo ricalcolare risetto anche le provvigioni originali...
                    If bRicalcolaProvv = False Then
                        ' Without commission recalculation the three saved commissions are written
                        ' back.
                        oRowTemp(0).Item("ec_provv") = nProvv1
                        oRowTemp(0).Item("ec_provv2") = nProvv2
                        oRowTemp(0).Item("ec_provv3") = nProvv3
                    End If

                    ' The merged line is marked unchanged right away.
                    oRowTemp(0).AcceptChanges()
                Else
                    'Aggiungo una nuova riga
                    dttEC.Rows.Add(dttEC.NewRow)
                    bInsRiga = True

                    With dttEC.Rows(dttEC.Rows.Count - 1)
                        .Item("codditt") = "."
                        .Item("codditt") = strDittaCorrente
                        .Item("ec_codart") = oRow.Item("ak_codart")
                        .Item("ec_unmis") = oRow.Item("ak_unmis")
                        .Item("ec_colli") = oRow.Item("ak_colli")
                        .Item("ec_quant") = oRow.Item("ak_quant")
                    End With
                    ' A new line that RecordSalva refuses is deleted; no message is shown here,
                    ' unlike in ScaricaMagaz.
                    If RecordSalva(dttEC.Rows.Count - 1) = False Then
                        dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                    End If
                    bInsRiga = False
                End If
            Next

            ' dttAdrg is passed ByRef and is emptied, so the caller gets back an empty table once
            ' the merge succeeds.
            dttAdrg.Clear()

            ' This covers every body line, not only merged ones: any line whose quantity is now 0
            ' is deleted.
            oRowTemp = dttEC.Select("ec_quant = 0")
            For nIndice = 0 To oRowTemp.Length - 1
                oRowTemp(nIndice).Delete()
            Next

            ' Commits the deletions so the removed lines leave the body table.
            dttEC.AcceptChanges()

            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128705278484531250, "Elaborazione completata")))

            Return True

        Catch ex As Exception
            ' Removes a new line still being built when the exception happened.
            If bInsRiga Then dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            GestErr(ex, Me)
        Finally
            bInImportKit = False
            ' Changes to dttEC are committed even after an error.
            dttEC.AcceptChanges()
            dttComCred.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns the filter for selecting down payments, or an empty string after an error.
    ''' </summary>
    Public Overridable Function GetWhereHltmAcconti() As String
        Dim strWhere As String = "", strWhereGds As String = ""

        Try

            ' The header currency, account, scorpo flag, commessa, document date as a short date
            ' string and contfatt are passed on, together with the list of models that oCleComm,
            ' cast to CLELBMENU, returns for et_modellidoc.
            strWhere = oCldBoll.GetWhereHltmAcconti(strDittaCorrente, bDocEmesso, NTSCInt(dttET.Rows(0).Item("et_valuta")), _
                                                    NTSCInt(dttET.Rows(0).Item("et_conto")), dttET.Rows(0).Item("et_scorpo").ToString, _
                                                    NTSCInt(dttET.Rows(0).Item("et_commeca")), NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, _
                                                    NTSCInt(dttET.Rows(0).Item("et_contfatt")), _
                                                    CType(oCleComm, CLELBMENU).ListaModelliCheSonoEvasiDaModello(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_modellidoc"))))

            ' Controllo se devo impostare il filtro per la selezione degli acconti
            If bModGds AndAlso Not bDS_StornoAutomAcc AndAlso bDocEmesso = True Then
                ' The extra condition is appended only when bModGds is on, bDS_StornoAutomAcc is
                ' off and the document is issued.
                strWhere &= oCldBoll.DS_GetWhereHltmAcconti(strDittaCorrente, dttEC, nDS_FiltroSelezioneAcconti)
            End If

            Return strWhere
        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds an EXISTS clause on TESTSPEDAC that matches any (ta_anno, ta_progr) pair listed in
    ''' dttDropShip_Evasione, joined to testmag by company, type, year, series and number. Returns
    ''' an empty string when there are no rows or after an error.
    ''' </summary>
    Public Overridable Function DS_GetWhereHltmAcconti() As String
        Dim strWhere As String = ""
        Try
            If dttDropShip_Evasione.Rows.Count > 0 Then
                strWhere = " AND EXISTS (SELECT testspedac.codditt FROM TESTSPEDAC WHERE testspedac.codditt = testmag.codditt " & _
                         " and testspedac.ta_tipork = testmag.tm_tipork and testspedac.ta_annoac = testmag.tm_anno " & _
                         " and testspedac.ta_serie = testmag.tm_serie and testspedac.ta_numdoc = testmag.tm_numdoc " & _
                         " and ("
                For Each oRow As DataRow In dttDropShip_Evasione.Rows
                    ' Each pair is an integer from NTSCInt, so the values are joined in as numbers
                    ' without quotes.
                    strWhere &= "(testspedac.ta_anno = " & NTSCInt(oRow.Item("ts_anno")) & _
                        " and ta_progr = " & NTSCInt(oRow.Item("ts_progr")) & ") OR "

                Next
                ' Cuts the trailing " OR " (4 characters) and closes the OR group and the EXISTS.
                ' Example: two rows give "... and ((testspedac.ta_anno = 1 and ta_progr = 10) OR
                ' (testspedac.ta_anno = 1 and ta_progr = 11)))".
                strWhere = strWhere.Substring(0, strWhere.Length - 4) & "))"
            End If
            Return strWhere

        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Passes the same header values as GetWhereHltmAcconti except the commessa, with Nothing in
    ''' place of the model list; returns an empty string after an error.
    ''' </summary>
    Public Overridable Function GetWhereHltmFdin() As String
        Try
            Return oCldBoll.GetWhereHltmFdin(strDittaCorrente, bDocEmesso, NTSCInt(dttET.Rows(0).Item("et_valuta")), _
                                                    NTSCInt(dttET.Rows(0).Item("et_conto")), dttET.Rows(0).Item("et_scorpo").ToString, _
                                                    NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, _
                                                    NTSCInt(dttET.Rows(0).Item("et_contfatt")), Nothing)
        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try
    End Function


#End Region

End Class
