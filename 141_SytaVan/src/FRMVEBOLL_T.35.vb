' Prints the loaded sales document and saves its per-line price conditions. Stampa reads the type,
' currency and scorporo flag from header row 0 of TESTA to choose a report set and a report file.
' It builds a selection over MOVMAG and runs every report that ReportPEInit returns. It then
' optionally writes the cash register file, opens the label dialogs and prints the transport
' sheet. SalvaCondizioniFinali creates a conditions entity and, for each eligible document line,
' passes it a one-row table to process. Both methods need a header row to be loaded, and both send
' exceptions to GestError instead of rethrowing them.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region "Dichiarazione variabili"

#End Region

  ''' <summary>
  ''' nDestin is passed unchanged to both ReportPEInit calls. An error never reaches the caller
  ''' because it is caught and reported through GestError at the end.
  ''' </summary>
  Public Overridable Sub Stampa(ByVal nDestin As Integer)
    Dim strSelection, strCodFiscPIVA As String
    Dim i, nRetFormula, x As Integer
    Dim vetKeyLabel As Object
    Dim strLaunchFile As String
    Dim strNumDoc As String

        strSelection = "" : strLaunchFile = "" : strCodFiscPIVA = ""
        Dim nReportPE As Integer = 0
        Dim strReportPE As String = ""
        ' Default file for any type not matched by the Select Case below. For example, an unlisted
        ' type such as "X" keeps BSVEBOLL.rpt.
        strLaunchFile = "BSVEBOLL.rpt"

        strNumDoc = "" 'condizione per la stampa dei documenti
        Try
            ' A second document number widens the IN list of both selections. With et_numdoc 15
            ' and lDeteriorNumDoc 16 the list becomes "[15, 16]", so both documents print
            ' together.
            If oCleBoll.lDeteriorNumDoc <> 0 Then strNumDoc = ", " & oCleBoll.lDeteriorNumDoc

            ' Exit Try skips everything that follows, including the labels and the transport
            ' sheet, so nothing is printed for type "U".
            If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "U" Then
                '//nei documenti scarichi a produzione non ci sono prezzi
                oApp.MsgBoxErr(oApp.Tr(Me, 128659597701562500, "Non si possono stampare documenti di tipo 'Scarichi a produzione'"))
                Exit Try
            End If

            ' A non-zero currency takes precedence over scorporo. For example, valuta 2 with
            ' et_scorpo "S" still gives Reports3; only a valuta of 0 lets the scorpo flag choose
            ' between Reports2 and Reports1.
            If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                strReportPE = "Reports3"
            Else
                If dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                    strReportPE = "Reports2"
                Else
                    strReportPE = "Reports1"
                End If
            End If

            ' Each group picks among three file variants using the same precedence as the report
            ' set above: currency first, then scorpo, then the plain file.
            Select Case dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString
                'prezzi valorizzati


                Case "A", "N", "C", "E", "J", "L" '//aggiunto l'ordine dei lavoro

                    '//rapporto dei prezzi e scconti
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        strLaunchFile = "BSVEFATV.RPT"

                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        strLaunchFile = "BSVEFATC.RPT"

                    Else
                        strLaunchFile = "BSVEFATI.RPT"
                    End If

                    'Bolle
                Case "B", "M", "T", "Z"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        strLaunchFile = "BSVEBOLV.RPT"

                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        strLaunchFile = "BSVEBOLC.RPT"

                    Else
                        strLaunchFile = "BSVEBOLL.RPT"
                    End If

                Case "W"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        strLaunchFile = "BSVEPRBV.RPT"

                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        strLaunchFile = "BSVEPRBC.RPT"

                    Else
                        strLaunchFile = "BSVEPRBN.RPT"
                    End If

                    ' Richiesta fornitura
                Case "F", "I"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        strLaunchFile = "BSVERIFV.RPT"

                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        strLaunchFile = "BSVERIFC.RPT"

                    Else
                        strLaunchFile = "BSVERIFI.RPT"
                    End If

                    'fornitura a effetto
                Case "S"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        strLaunchFile = "BSVEFRFV.RPT"

                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        strLaunchFile = "BSVEFRFC.RPT"

                    Else
                        strLaunchFile = "BSVEFRFI.RPT"
                    End If

            End Select

            ' The PVR code is built only for type "A" with bGestPVR set. In every other case
            ' NUMCLIPVR is either not sent or is sent empty.
            strCodFiscPIVA = ""
            If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" Then


                If CType(oCleBoll, CLEMGDOCU).bGestPVR = True Then

                    strCodFiscPIVA = oMenu.GetSettingBusDitt(Me.DittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")

                    ' Left-pads the setting with zeros to six characters, so "1234" becomes
                    ' "001234". A value longer than six gives a negative count, the loop does not
                    ' run, and nothing is truncated.
                    nRetFormula = 6 - Len(strCodFiscPIVA)
                    For i = 1 To nRetFormula
                        strCodFiscPIVA = "0" & strCodFiscPIVA
                    Next i

                    ' The two-digit prefix depends on both the document currency and
                    ' oApp.ValutaCorrente. A document with valuta 0 under EUR gets "03", and a
                    ' foreign-currency document under EUR gets "01". A non-EUR current currency
                    ' swaps the two.
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) = 0 Then
                        strCodFiscPIVA = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & strCodFiscPIVA
                    Else
                        strCodFiscPIVA = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & strCodFiscPIVA
                    End If
                    ' The value returned by calcolaPVRCheck is appended after the prefix and the
                    ' padded number, for example "03001234" followed by that result.
                    strCodFiscPIVA = strCodFiscPIVA & calcolaPVRCheck(strCodFiscPIVA)

                End If

            End If

            ' Runs before the selection is built and before any report is started, so the reports
            ' read whatever this query prepares.
            CType(oCleBoll, CLEMGDOCU).RunQueryBeforePrint("BSVEBOLL")
            ' Field references use braces and the values are concatenated in. The year is left
            ' unquoted as a number, while the firm, series and type are quoted strings. Lines
            ' whose mm_stasino is 'N' are always excluded.
            strSelection = "{MOVMAG.codditt} = '" & Me.DittaCorrente _
                          & "' And {MOVMAG.mm_anno} = " & dsBoll.Tables("TESTA").Rows(0).Item("et_anno").ToString _
                          & " AND {MOVMAG.mm_numdoc} IN [" & dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & strNumDoc & "]" _
                          & " AND {MOVMAG.mm_serie} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_serie").ToString _
                          & "' AND {MOVMAG.mm_tipork} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString _
                          & "' AND {MOVMAG.mm_stasino} <> 'N'"
            'carico condizione per magazzino
            If CType(oCleBoll, CLEMGDOCU).bUsaKeyMag Then
                ' Adds a join condition so KEYMAG rows match the line's warehouse whenever
                ' bUsaKeyMag is set.
                strSelection = strSelection & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
            End If
            ' Reads the type from the entity's dttET rather than from dsBoll. For type "B" it also
            ' excludes lines whose mm_stasino is 'D'.
            If CType(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "B" Then
                strSelection = strSelection & " AND {MOVMAG.mm_stasino}<>'D'"
            End If

            'Report Personalizzati
            'inizializzaz. report personal. 
            vetKeyLabel = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", strReportPE,
                                             dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0,
                                             nDestin, strLaunchFile, False, "Stampa documento", False)

            ' If no report is returned, the whole method ends here, skipping the cash register
            ' file, the labels and the transport sheet.
            If vetKeyLabel Is Nothing Then Exit Try

            ' The loop starts at 1. In each column i, entry 0 is the report handle, entry 2 is the
            ' selection template, and entries 3 to 12 hold formula names whose values sit ten
            ' entries later.
            Dim nUBound As Integer = UBound(vetKeyLabel, 2)

            For i = 1 To nUBound

                ' Type "B" passes strLastPrezzoInbolla to the report as the quoted formula
                ' PREZZOINBOLLA.
                If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "B" Then
                    nReportPE = oMenu.PESetFormula(NTSCInt(vetKeyLabel.GetValue(0, i)), "PREZZOINBOLLA",
                                                      "'" & strLastPrezzoInbolla & "'")
                End If

                ' Type "A" always sends NUMCLIPVR. When bGestPVR is false the value is the empty
                ' string in quotes.
                If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" Then
                    nReportPE = oMenu.PESetFormula(NTSCInt(vetKeyLabel.GetValue(0, i)), "NUMCLIPVR",
                                                      "'" & strCodFiscPIVA & "'")
                End If

                ' CrpeResolveFormula merges the report's own selection template from entry 2 with
                ' the selection built above.
                nReportPE = oMenu.PESetSelectionFormula(NTSCInt(vetKeyLabel.GetValue(0, i)),
                                                        CrpeResolveFormula(
                                                            Me, vetKeyLabel.GetValue(2, i),
                                                            strSelection))

                ' Pairs each name entry with the value entry ten positions later. For example, x=3
                ' reads its value from entry 13, and x=12 reads from entry 22.
                For x = 3 To 12

                    ' Blank name slots are skipped, so a report may define fewer than ten
                    ' formulas.
                    If Trim(vetKeyLabel.GetValue(x, i)) <> "" Then
                        nReportPE = oMenu.PESetFormula(NTSCInt(vetKeyLabel.GetValue(0, i)),
                                                          vetKeyLabel.GetValue(x, i),
                                                          CrpeResolveFormula(
                                                              Me, vetKeyLabel.GetValue(x + 10, i), ""))
                    End If

                Next x

                ' Starts the report only after its selection and all of its formulas have been
                ' set.
                nReportPE = oMenu.ReportPEVai(NTSCInt(vetKeyLabel.GetValue(0, i)))
            Next i

            ' Runs once, after all document reports have been started.
            If CType(oCleBoll, CLEMGDOCU).bDopoStpChiamaStpRegCassa Then
                FileRegcassa(True)
            End If

            ' Each label dialog opens only when its toolbar item is checked, and only after the
            ' document itself has printed.
            If tlbStampaEtichetteFinale.Checked Then
                ApriEtichette(1)
            End If

            If tlbStampaEtichetteSovrac.Checked Then
                ApriEtichetteSovracollo()
            End If

            '--- Gestione scheda di trasporto
            If CType(oCleBoll, CLEMGDOCU).dttSCHETRASP.Rows.Count > 0 Then
                ' The transport sheet prints only when the entity holds transport rows. It reuses
                ' strNumDoc, so a second document number also applies here.
                strReportPE = "Reports4"
                strLaunchFile = "BSVESCTR.RPT"
                ' Same key fields as the MOVMAG selection, but with no stasino or warehouse
                ' filters.
                strSelection = "{SCHETRASP.codditt} = '" & Me.DittaCorrente _
                    & "' And {SCHETRASP.sct_anno} = " & dsBoll.Tables("TESTA").Rows(0).Item("et_anno").ToString _
                    & " AND {SCHETRASP.sct_numdoc} IN [" & dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & strNumDoc & "]" _
                    & " AND {SCHETRASP.sct_serie} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_serie").ToString _
                    & "' AND {SCHETRASP.sct_tipork} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "'"

                'inizializzaz. report personal. 
                vetKeyLabel = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", strReportPE,
                                                 dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0,
                                                 nDestin, strLaunchFile, False, "Stampa scheda di trasporto", False)

                ' At this point the document reports have already run, so an empty result skips
                ' only the transport sheet.
                If vetKeyLabel Is Nothing Then Exit Try

                Dim nUBound2 As Integer = UBound(vetKeyLabel, 2)

                ' Same name/value layout as the first loop, but without the PREZZOINBOLLA or
                ' NUMCLIPVR formulas.
                For i = 1 To nUBound2
                    nReportPE = oMenu.PESetSelectionFormula(NTSCInt(vetKeyLabel.GetValue(0, i)),
                                                        CrpeResolveFormula(
                                                            Me, vetKeyLabel.GetValue(2, i),
                                                            strSelection))

                    For x = 3 To 12

                        If Trim(vetKeyLabel.GetValue(x, i)) <> "" Then
                            nReportPE = oMenu.PESetFormula(NTSCInt(vetKeyLabel.GetValue(0, i)),
                                                              vetKeyLabel.GetValue(x, i),
                                                              CrpeResolveFormula(
                                                                  Me, vetKeyLabel.GetValue(x + 10, i), ""))
                        End If

                    Next x
                    nReportPE = oMenu.ReportPEVai(NTSCInt(vetKeyLabel.GetValue(0, i)))
                Next i
            End If

        Catch ex As Exception
            ' The error is logged and shown without being rethrown, so whatever printed before the
            ' failure stays printed.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when all lines are processed, and also when saving is skipped because of a
    ''' non-subcontractor type "T" or the user answering No. It returns False when creating or
    ''' initialising the entity fails. After a caught exception it falls through to the Boolean
    ''' default, False.
    ''' </summary>
    Public Overridable Function SalvaCondizioniFinali() As Boolean

        Dim dtCondizioniGridECCliente As New DataTable
        Dim oRowCliente As DataRow

        Dim lNumRighe As Integer = 0
        Dim nCodice As Integer

        Dim nNumLavo As Integer
        Dim nCodagen As Integer

        Dim arrRegistroColloCliente() As DataRow = Nothing
        Dim nCodAgent As Integer
        Dim nCodLavo As Integer
        Dim dPrezzo As Decimal

        ' Starting as Nothing lets the Finally block tell whether a handler was ever attached.
        Dim oEntityCondClienti As CLEVECOPA = Nothing

        Try

            '19/10/2011 abilito nel caso di C/LAVORAZIONE Terzista.
            If CType(CType(oCleBoll, CLEMGDOCU), CLEVEBOLL).dttET.Rows(0).Item("et_tipork").ToString = "T" And _
               Not CType(oCleBoll, CLEMGDOCU).bTerzista Then Return True

            '-creo l'entity 
            Dim strFun As String = ""
            Dim oEnt As Object = Nothing
            ' Loads the BEVECOPA entity from the BNVEBOLL library into oEnt. On failure, strFun
            ' carries the text shown between the bars.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVECOPA", oEnt, strFun) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776114517034000, _
                               "ERRORE in fase di creazione Entity:" & vbCrLf & _
                               "|" & DirectCast(strFun, String) & "|"))
                Return False
            End If
            ' A wrong object type makes DirectCast throw, which the Catch block turns into a False
            ' result.
            oEntityCondClienti = DirectCast(oEnt, CLEVECOPA)

            '-imposto l'evento legato all'entity
            AddHandler oEntityCondClienti.RemoteEvent, AddressOf GestisciEventiEntity

            ' The handler is already attached here. Returning False still goes through Finally,
            ' which detaches it.
            If Not oEntityCondClienti.Init(oApp, oScript, _
                                           oMenu.oCleComm, _
                                           "", False, _
                                           "", "") Then Return False

            '-selezione parametro "Conf_salv_cond_part"           
            If oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "Conf_salv_cond_part", "S", " ", "S").ToUpper = "S" Then
                ' The question is asked only while Conf_salv_cond_part is "S", which is also its
                ' default. The default button is No, and answering No returns True without saving
                ' anything.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbCrLf & _
                               "(prezzi, sconti, provvigioni)" & vbCrLf & _
                               "su tutte le righe del documento?")) = DialogResult.No Then Return True
            End If

            '-definisco i nomi delle colonne della griglia
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("conto", GetType(Integer)))
            ' These column names and types form the table passed to InitEx. It never holds more
            ' than one row at a time.
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("coddest", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("valuta", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("agente", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("agente2", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("datdoc", GetType(String)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("codart", GetType(String)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("fase", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("quant", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("prezzo", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("prezvalc", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("prznet", GetType(String)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("perqta", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("ump", GetType(String)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("scont1", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("scont2", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("scont3", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("scont4", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("scont5", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("scont6", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("provv", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("provv2", GetType(Decimal)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("codlavo", GetType(Integer)))
            dtCondizioniGridECCliente.Columns.Add(New DataColumn("codtpro", GetType(Integer)))

            ' Walks every document line, but only lines whose trimmed ec_umprz is "N" are sent to
            ' the entity.
            For i As Integer = 0 To CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1
                If NTSCStr(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_umprz")).Trim = "N" Then
                    ' Clearing and accepting before each add ensures Rows(0) below is always the
                    ' current line's fresh row.
                    dtCondizioniGridECCliente.Clear()
                    dtCondizioniGridECCliente.AcceptChanges()

                    ' nNumLavo is reset only for type "T". For other types it is never assigned,
                    ' so it stays 0.
                    If CType(oCleBoll, CLEVEBOLL).dttET.Rows(0).Item("et_tipork").ToString = "T" Then 'carico il lavoro dal centro solo per le bolle in entrata a Terzisti
                        nNumLavo = 0
                        arrRegistroColloCliente = _
                            dsBoll.Tables("LAVCENT").Select("lce_riga = " & CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_riga").ToString, "lce_riga, lce_rigaa")
                        If (arrRegistroColloCliente.Length) > 0 Then
                            nNumLavo = NTSCInt(arrRegistroColloCliente(0).Item("lce_codlavo"))
                        End If
                    End If

                    '-se sono sulla gestione dei prezzi scorporati, leggo la colonna prezzo netto iva altrimenti prezzo di riga  
                    If CType(ckEt_scorpo, DevExpress.XtraEditors.CheckEdit).Checked Then
                        ' With the scorporo box checked, the saved price is the VAT-inclusive
                        ' column ec_preziva instead of ec_prezzo.
                        dPrezzo = NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_preziva"))
                    Else
                        dPrezzo = NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_prezzo"))
                    End If

                    '-carico le colonne dei dati in griglia Ent.Condizioni
                    dtCondizioniGridECCliente.Rows.Add(dtCondizioniGridECCliente.NewRow)
                    ' Customer, destination, currency, agents and date come from the form's
                    ' editors, not from dttET. The date is stored as a short-date string in the
                    ' current culture.
                    With dtCondizioniGridECCliente.Rows(0)
                        .Item("conto") = CLN__STD.NTSCInt(edEt_conto.Text)
                        .Item("coddest") = CLN__STD.NTSCInt(edEt_coddest.Text)
                        .Item("valuta") = CLN__STD.NTSCInt(edEt_valuta.Text)
                        .Item("agente") = CLN__STD.NTSCInt(edEt_codagen.Text)
                        .Item("agente2") = CLN__STD.NTSCInt(edEt_codagen2.Text)
                        .Item("datdoc") = CLN__STD.NTSCDate(edet_datdoc.Text).ToShortDateString
                        .Item("codart") = CLN__STD.NTSCStr(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_codart"))
                        .Item("fase") = CLN__STD.NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_fase"))
                        .Item("quant") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_quant"))
                        .Item("prezzo") = dPrezzo
                        .Item("prezvalc") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_prezvalc"))
                        .Item("prznet") = CLN__STD.NTSCStr(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_flprznet"))
                        .Item("perqta") = CLN__STD.NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_perqta"))
                        .Item("ump") = CLN__STD.NTSCStr(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_ump"))
                        .Item("scont1") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont1"))
                        .Item("scont2") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont2"))
                        .Item("scont3") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont3"))
                        .Item("scont4") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont4"))
                        .Item("scont5") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont5"))
                        .Item("scont6") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont6"))
                        .Item("provv") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_provv"))
                        .Item("provv2") = CLN__STD.NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_provv2"))
                        .Item("codlavo") = nNumLavo
                        .Item("codtpro") = CLN__STD.NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_codtpro"))
                    End With

                    '-assegnamento dati dalla griglia all'entity
                    '-accetto le modifiche alla tabella in memoria
                    dtCondizioniGridECCliente.AcceptChanges()

                    '-init dell'entity
                    oEntityCondClienti.InitEx(dtCondizioniGridECCliente)

                    ' Suppresses the entity's own confirmation, since a single question for the
                    ' whole document was already asked above.
                    oEntityCondClienti.nNoMsgConfermaAggCond = 1 'no msg di conferma
                    ' Processes one line per call, so a failure on any line jumps to Catch and
                    ' skips the remaining lines.
                    oEntityCondClienti.Elabora()
                End If
            Next    'scansiono documento

            ' Reached also when no line has ec_umprz "N", in which case nothing is sent to the
            ' entity.
            Return True

        Catch ex As Exception
            ' Logged and shown only; the function then returns False.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            '-Rimuove handle evento sull'entity
            If oEntityCondClienti IsNot Nothing Then
                ' Runs on every exit path after the entity was assigned, including the early
                ' Return statements.
                RemoveHandler oEntityCondClienti.RemoteEvent, AddressOf GestisciEventiEntity
            End If
        End Try

    End Function

End Class
