' Prints sales documents through the report engine, either the single document open in the edit
' tab or the documents ticked in the list. Stampa picks the source. When tsBoll is hidden it works
' from SEDOC rows flagged xx_selzoom, drops documents with no printable rows, requires one
' type/year/series, and gets a dataset of tables split by xx_przbol; otherwise it uses the TESTA
' and CORPO tables. Each resulting table goes to Stampa_Avvia, which picks the report section and
' RPT file, builds the selection formula and runs one job per entry returned by ReportPEInit.
' Stampa_Avvia sets bStampaAnnullata, and Stampa reads it afterwards to decide on automatic final
' labels; labels, saved options and the transport form are handled only from the tab.
Imports System.Threading
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BSDocu
Imports SytaVan.CLN_CPAZ
Imports SytaVan.CLN_SAVE

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    '--------------------------------------------
    '--dichiarazione delle variabili del master 

    '--oCleBoll

    '--------------------------------------------------------------------------------
    '-- metodo di stampa
    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim dttStampaHeaderBollaSingola As New DataTable()
        Dim dttStampaHeaderBollaPerDoc As New DataTable()
        Dim dttStampaHeaderBollaScorporoIva As New DataTable()
        Dim nCifreDecPrezzi As Integer = 1
        Dim dsDoc As New DataSet()
        Try
            ' Asks for a printer choice each time instead of reusing the last printer.
            oMenu.ReportSetprinter = True
            oMenu.ReportUseLastPrinter = False

            'Se il tab della bolla non è visibile allora sto stampando dalla lista dei documenti
            If tsBoll.Visible = False Then

                ValidaLastControl()

                ' Commits the row states after the last grid edit has been validated, so the
                ' selection flags read below count as current unchanged values.
                dsSedo.Tables("SEDOC").AcceptChanges()
                ' A table with rows but no current position (Position -1) also stops here, because
                ' the row at dcSedo.Position is needed below.
                If dsSedo.Tables("SEDOC").Rows.Count = 0 OrElse dcSedo.Position < 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 127791432114843801, "Attenzione!" + vbCrLf + "Non esistono Documenti da stampare."))
                    Return
                End If
                ' With nothing ticked, the current row is flagged so the same loop prints just
                ' that document; AcceptChanges keeps the flag from showing up as a pending
                ' modification.
                If dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length = 0 Then

                    With dsSedo.Tables("SEDOC")
                        .Rows(dcSedo.Position)("xx_selzoom") = "S"
                        .AcceptChanges()
                    End With
                End If

                ' Each selected document is checked against its movement rows; if one load fails,
                ' the whole print stops without a message here.
                For Each drwSel As DataRow In dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'")
                    Dim dttTmp As DataTable = New DataTable()
                    Dim bRit As Boolean = oCleBoll.oCldBoll.GetMovmag(DittaCorrente, _
                                                                      NTSCStr(drwSel("tm_tipork")), _
                                                                      NTSCInt(drwSel("tm_anno")), _
                                                                      NTSCStr(drwSel("tm_serie")), _
                                                                      NTSCInt(drwSel("tm_numdoc")), _
                                                                      dttTmp)

                    If Not bRit Then
                        Return
                    End If

                    ' A row counts as printable when mm_stasino is not 'N', and for type "B" also
                    ' not 'D'. A "B" document whose rows are all 'D' is therefore unticked, while
                    ' another type with the same rows stays selected.
                    If dttTmp.Select("mm_stasino <> 'N'" & If(NTSCStr(drwSel("tm_tipork")) = "B", " and mm_stasino <> 'D'", "")).Length = 0 Then
                        oApp.MsgBoxInfoPopUp(oApp.TraduciTipoRk(NTSCStr(drwSel("tm_tipork")), False) & " " & NTSCInt(drwSel("tm_numdoc")) & If(NTSCStr(drwSel("tm_serie")).Trim <> "", "/" & NTSCStr(drwSel("tm_serie")), "") & oApp.Tr(Me, 133948767412505291, " non contiene righe da stampare: verrà deselezionato."), 5000)
                        ' Only the flag is cleared; the document is not otherwise changed, and the
                        ' popup closes by itself after 5000 ms.
                        drwSel("xx_selzoom") = "N"
                        drwSel.AcceptChanges()
                    End If


                Next

                'esco poiché ho deselezionato tutti i documenti
                If dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length = 0 Then
                    Return
                End If


                If dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length > 0 Then

                    Dim dttRecordSelezionati As New DataTable()
                    Dim ClsDataTab As New CLEGROUPBY()
                    ' Groups the ticked rows by type, year and series into one output row per
                    ' distinct combination. Two documents that differ only in series ("" and "A")
                    ' give two rows and are rejected below.
                    ClsDataTab.NTSGroupBy(dsSedo.Tables("SEDOC"), dttRecordSelezionati, "tm_tipork, tm_anno, tm_serie", "xx_selzoom = 'S'", "tm_tipork, tm_anno, tm_serie")


                    If dttRecordSelezionati.Rows.Count > 1 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128750375189278000, "E' possibile trattare contemporaneamente solo documenti dello stesso anno/serie."))
                        Return
                    End If

                    'ricavo la tabella con i dati selezionati
                    Dim bRit As Boolean = oCleBoll.RitornaDataTablePerStampaDaCheckSuReport(dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'"), dsDoc)

                    ' The loop below reads dsDoc.Tables(Ind - 1) for Ind 1 to 3, so this path
                    ' relies on the call leaving at least three tables in dsDoc.
                    If bRit = False Then
                        Return
                    End If

                    'imposto il numero delle query da eseguire
                    nCifreDecPrezzi = 3
                End If

            End If

            ' In each pass only the header tables filled for that pass contain rows; Stampa_Avvia
            ' returns at once for empty ones.
            For Ind As Integer = 1 To nCifreDecPrezzi

                If Not tsBoll.Visible Then
                    If nCifreDecPrezzi > 1 Then

                        'svuoto le tabelle dell'array di stampa
                        dttStampaHeaderBollaPerDoc.Clear()
                        ' Clear then Clone replaces both work tables with empty copies of the
                        ' current dsDoc table's schema, so rows from the previous pass never carry
                        ' over.
                        dttStampaHeaderBollaScorporoIva.Clear()

                        'ricavo lo schema delle tabelle di appoggio
                        dttStampaHeaderBollaPerDoc = dsDoc.Tables(Ind - 1).Clone
                        dttStampaHeaderBollaScorporoIva = dsDoc.Tables(Ind - 1).Clone

                        'carico nelle tabelle di appoggio i dati da stampare
                        For Each drwTmp As DataRow In dsDoc.Tables(Ind - 1).Select("xx_przbol = 'S'")
                            ' Rows flagged xx_przbol 'S' go to the priced table and 'N' rows to
                            ' the other; rows with any other value are printed in neither.
                            dttStampaHeaderBollaPerDoc.ImportRow(drwTmp)
                        Next
                        For Each drwTmp As DataRow In dsDoc.Tables(Ind - 1).Select("xx_przbol = 'N'")
                            dttStampaHeaderBollaScorporoIva.ImportRow(drwTmp)
                        Next
                        ' A dsDoc table with no rows of either kind is skipped without calling the
                        ' printer.
                        If dttStampaHeaderBollaScorporoIva.Rows.Count = 0 And dttStampaHeaderBollaPerDoc.Rows.Count = 0 Then
                            Continue For
                        End If

                    Else

                        If dsSedo.Tables("SEDOC").Rows.Count = 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 127791432114843801, "Attenzione!" + vbCrLf + "Non esistono Documenti da stampare."))
                            Return
                        End If
                        Dim drwSedo As DataRow = dsSedo.Tables("SEDOC").Rows(dcSedo.Position)
                        If Not oCleBoll.RitornaDataTablePerStampaSuReport(NTSCStr(drwSedo("tm_tipork")), NTSCInt(drwSedo("tm_anno")), NTSCStr(drwSedo("tm_serie")), NTSCInt(drwSedo("tm_numdoc")), dttStampaHeaderBollaSingola) Then
                            Return
                        End If
                        drwSedo = Nothing
                    End If

                Else
                    ' The tab path uses the first TESTA row as the header. It checks CORPO with
                    ' the same stasino rule as the list, where 'D' is also excluded for type "B",
                    ' and cancels the whole print rather than deselecting.
                    Dim drwDocDaStampare As DataRow = dsBoll.Tables("TESTA").Rows(0)
                    'aggiungo controllo che verifichi che almeno una riga sia da stampare
                    If dsBoll.Tables("CORPO").Select("ec_stasino <> 'N'" & If(NTSCStr(drwDocDaStampare("et_tipork")) = "B", " and ec_stasino <> 'D'", "")).Length = 0 Then
                        oApp.MsgBoxInfoPopUp(oApp.TraduciTipoRk(NTSCStr(drwDocDaStampare("et_tipork")), False) & " " & NTSCInt(drwDocDaStampare("et_numdoc")) & If(NTSCStr(drwDocDaStampare("et_serie")).Trim <> "", "/" & NTSCStr(drwDocDaStampare("et_serie")), "") & oApp.Tr(Me, 133948770228150785, " non contiene righe da stampare: operazione annullata."), 5000)
                        Return
                    End If

                    If Not oCleBoll.RitornaDataTablePerStampaSuReport(NTSCStr(drwDocDaStampare("et_tipork")), NTSCInt(drwDocDaStampare("et_anno")), NTSCStr(drwDocDaStampare("et_serie")), NTSCInt(drwDocDaStampare("et_numdoc")), dttStampaHeaderBollaSingola) Then
                        Return
                    End If
                    drwDocDaStampare = Nothing
                End If

                ' The tab path prints only the single-document table with the stored price option.
                ' The list path prints the priced table with "S" and the unpriced one with "N",
                ' because the single table stays empty there.
                Stampa_Avvia(nDestin, dttStampaHeaderBollaSingola, strLastPrezzoInbolla)
                'stampo le eventuali bolle con prezzi
                Stampa_Avvia(nDestin, dttStampaHeaderBollaPerDoc, "S")
                'stampo le eventuali bolle senza prezzi
                Stampa_Avvia(nDestin, dttStampaHeaderBollaScorporoIva, "N")

                If nDestin = 0 Then
                    ' With destination 0 the method pauses one second after submitting the pass
                    ' before going on.
                    System.Threading.Thread.Sleep(1000)
                End If

                If Not tsBoll.Visible Then
                    ' Everything after this point (cash-register file, saved options, labels,
                    ' transport form) runs only when printing from the document tab.
                    Continue For
                End If

                If oCleBoll.bDopoStpChiamaStpRegCassa Then
                    FileRegcassa(True)
                End If


                'salva le opzioni di stampa
                oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "ReportStampaEtiFin", NTSCStr(IIf(DirectCast(tlbStampaEtichetteFinale, BarCheckItem).Checked, "-1", "0")), NTSCStr(cbTipoDoc.SelectedValue), True, True, True)
                ' Both label options are stored under BSVEBOLL/RECENT as "-1" or "0", keyed by the
                ' selected document type, so they are restored for that type next time.
                oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "ReportStampaEtiFinAutomatica", NTSCStr(IIf(DirectCast(tlbStampaEtichetteFinaleAutomatica, BarCheckItem).Checked, "-1", "0")), NTSCStr(cbTipoDoc.SelectedValue), True, True, True)

                'Devo stamapre l'etichetta finale al click sul menu
                If DirectCast(tlbStampaEtichetteFinale, BarCheckItem).Checked Then
                    ApriEtichette(1)
                End If

                ' bStampaAnnullata comes from the last Stampa_Avvia call that reached
                ' ReportPEInit. On the tab path that is the single-document call, so a cancelled
                ' report also suppresses automatic labels.
                If DirectCast(tlbStampaEtichetteFinaleAutomatica, BarCheckItem).Checked AndAlso bStampaAnnullata = False Then
                    ApriEtichetteAutomatica(nDestin)
                End If

                If DirectCast(tlbStampaEtichetteSovrac, BarCheckItem).Checked Then
                    ' The manual overpack label option wins over the automatic one; the second
                    ' argument is True only when the destination is 1.
                    ApriEtichetteSovracollo(False, IIf(nDestin = 1, True, False))
                ElseIf DirectCast(tlbStampaEtichetteSovracAutomatica, BarCheckItem).Checked Then
                    ApriEtichetteSovracollo(True, IIf(nDestin = 1, True, False))
                End If


                ' The transport form is printed only when the business object holds transport
                ' rows, and its keys come from the first row of the single-document table printed
                ' above.
                If oCleBoll.dttSCHETRASP.Rows.Count > 0 Then

                    Dim strReport As String = "Reports4"
                    Dim strFileRpt As String = "BSVESCTR.RPT"
                    Dim strSelectionFormula As String
                    Dim datPEArray As Object
                    Dim drwDocDaStampare As DataRow = dttStampaHeaderBollaSingola.Rows(0)

                    ' The document number list in brackets is the current number followed by
                    ' whatever Stampa_NumDocAggiuntivo appends, so that text has to fit inside the
                    ' IN [...] list.
                    strSelectionFormula = "{SCHETRASP.codditt} = " & ConvStrRpt(DittaCorrente) & _
                      " AND {SCHETRASP.sct_tipork} = " & ConvStrRpt(NTSCStr(drwDocDaStampare("tm_tipork"))) & _
                      " AND {SCHETRASP.sct_anno} = " & NTSCInt(drwDocDaStampare("tm_anno")) & _
                      " AND {SCHETRASP.sct_serie} = " & ConvStrRpt(NTSCStr(drwDocDaStampare("tm_serie"))) & _
                      " AND {SCHETRASP.sct_numdoc} IN [" & NTSCInt(drwDocDaStampare("tm_numdoc")) & Stampa_NumDocAggiuntivo() & "]"

                    datPEArray = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", strReport, NTSCStr(drwDocDaStampare("tm_tipork")), 0, nDestin, strFileRpt, False, "Stampa scheda di trasporto", False)
                    drwDocDaStampare = Nothing

                    ' A Nothing result from ReportPEInit ends the whole method, including any
                    ' remaining passes.
                    If datPEArray Is Nothing Then Return

                    ' datPEArray is two-dimensional: for each job index i, element 0 is the job
                    ' handle, 2 the selection formula template, 3 to 12 formula names and 13 to 22
                    ' their values (j = 3 pairs with 13, j = 12 with 22).
                    For i As Integer = 1 To UBound(datPEArray, 2)
                        Dim nRet As Integer = oMenu.PESetSelectionFormula _
                                      (NTSCInt(datPEArray.GetValue(0, i)), _
                                       CrpeResolveFormula(Me, datPEArray.GetValue(2, i), strSelectionFormula))

                        For j As Integer = 3 To 12
                            If Trim(datPEArray.GetValue(j, i)) <> "" Then
                                nRet = oMenu.PESetFormula _
                                        (NTSCInt(datPEArray.GetValue(0, i)), _
                                         datPEArray.GetValue(j, i), _
                                         CrpeResolveFormula(Me, datPEArray.GetValue(j + 10, i), ""))
                            End If
                        Next

                        nRet = oMenu.ReportPEVai(NTSCInt(datPEArray.GetValue(0, i)))
                    Next
                End If

            Next
        Catch ex As Exception
            ' Any exception is passed to GestErr and ends the print; the Finally block still
            ' releases the single-document table.
            GestErr(ex, Me, "")
        Finally
            dttStampaHeaderBollaSingola.Clear()
            dttStampaHeaderBollaSingola.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Prints one document table. Only its first row decides the document type, report section and
    ''' RPT file, while the selection formula is built from the whole table.
    ''' </summary>
    Public Overridable Sub Stampa_Avvia(ByVal nDestin As Integer, ByVal dttDocDaStampare As DataTable, ByVal strStampaPrzInBolla As String)

        Dim nc As Integer = 0
        Dim nn As Integer = 0
        Dim nRet As Integer = 0
        Dim strSelectionFormula As String = ""
        Dim strPVRCode As String = ""
        Dim strReport As String = ""
        Dim strFileRpt As String = "BSVEBOLL.rpt"
        Dim strCaption As String = ""

        Try
            Dim datPEArray As Object
            Dim drwTemp As DataRow

            ' An empty table returns before bStampaAnnullata is touched, so the caller keeps the
            ' value from the previous call.
            If dttDocDaStampare.Rows.Count = 0 Then
                Exit Sub
            End If

            drwTemp = dttDocDaStampare.Rows(0)

            If NTSCStr(drwTemp("tm_tipork")) = "U" Then
                'NON SI POSSONO STAMPARE DOCUMENTI DI TIPO SCARICHI A PRODUZIONE
                oApp.MsgBoxInfo(oApp.Tr(Me, 128659597701562500, "Attenzione!" + vbCrLf + "Non si possono stampare documenti di tipo 'Scarichi a produzione'"))
                Exit Sub
            Else

                ' Currency takes priority over VAT-inclusive pricing: tm_valuta 0 with tm_scorpo
                ' "S" gives Reports2, and any non-zero tm_valuta gives Reports3 whatever tm_scorpo
                ' holds.
                If NTSCInt(drwTemp("tm_valuta")) <> 0 Then
                    strReport = "Reports3"
                ElseIf NTSCStr(drwTemp("tm_scorpo")) = "S" Then
                    strReport = "Reports2"
                Else
                    strReport = "Reports1"
                End If

                ' The file follows the same priority within each type group. A type not listed
                ' keeps the default BSVEBOLL.rpt.
                Select Case NTSCStr(drwTemp("tm_tipork"))
                    Case "A", "N", "E", "C", "J", "L"
                        If NTSCInt(drwTemp("tm_valuta")) <> 0 Then
                            strFileRpt = "BSVEFATV.RPT"
                        ElseIf NTSCStr(drwTemp("tm_scorpo")) = "S" Then
                            strFileRpt = "BSVEFATC.RPT"
                        Else
                            strFileRpt = "BSVEFATI.RPT"
                        End If

                    Case "B", "M", "Z", "T"
                        If NTSCInt(drwTemp("tm_valuta")) <> 0 Then
                            strFileRpt = "BSVEBOLV.RPT"
                        ElseIf NTSCStr(drwTemp("tm_scorpo")) = "S" Then
                            strFileRpt = "BSVEBOLC.RPT"
                        Else
                            strFileRpt = "BSVEBOLL.RPT"
                        End If
                    Case "W", ")"
                        If NTSCInt(drwTemp("tm_valuta")) <> 0 Then
                            strFileRpt = "BSVEPRBV.RPT"
                        ElseIf NTSCStr(drwTemp("tm_scorpo")) = "S" Then
                            strFileRpt = "BSVEPRBC.RPT"
                        Else
                            strFileRpt = "BSVEPRBN.RPT"
                        End If
                    Case "F", "I"
                        If NTSCInt(drwTemp("tm_valuta")) <> 0 Then
                            strFileRpt = "BSVERIFV.RPT"
                        ElseIf NTSCStr(drwTemp("tm_scorpo")) = "S" Then
                            strFileRpt = "BSVERIFC.RPT"
                        Else
                            strFileRpt = "BSVERIFI.RPT"
                        End If
                    Case "S"
                        If NTSCInt(drwTemp("tm_valuta")) <> 0 Then
                            strFileRpt = "BSVEFRFV.RPT"
                        ElseIf NTSCStr(drwTemp("tm_scorpo")) = "S" Then
                            strFileRpt = "BSVEFRFC.RPT"
                        Else
                            strFileRpt = "BSVEFRFI.RPT"
                        End If
                End Select

                strPVRCode = ""

                ' For type "A" with PVR management, the stored number is left-padded with zeros to
                ' six characters, e.g. "1234" becomes "001234". A document with tm_valuta 0 under
                ' EUR gets prefix "03" ("03001234"), and the check value from calcolaPVRCheck is
                ' appended. A setting longer than six characters is left unpadded.
                If NTSCStr(drwTemp("tm_tipork")) = "A" Then
                    If oCleBoll.bGestPVR Then

                        strPVRCode = oMenu.GetSettingBusDitt(DittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
                        For nc = 1 To 6 - Len(strPVRCode)
                            strPVRCode = "0" & strPVRCode
                        Next
                        If NTSCInt(drwTemp("tm_valuta")) = 0 Then
                            strPVRCode = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & strPVRCode
                        Else
                            strPVRCode = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & strPVRCode
                        End If
                        strPVRCode = strPVRCode & calcolaPVRCheck(strPVRCode)
                    End If
                End If

                ' The pre-print query runs once for every non-empty table sent to print, before
                ' the selection formula is built.
                oCleBoll.RunQueryBeforePrint("BSVEBOLL")

                '--formulo la selection formula 
                strSelectionFormula = Stampa_SelectionFormula(dttDocDaStampare, Stampa_NumDocAggiuntivo())

                ' An empty selection formula ends the print without changing bStampaAnnullata.
                If strSelectionFormula.Length = 0 Then
                    Exit Sub
                End If
                datPEArray = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", strReport, NTSCStr(drwTemp("tm_tipork")), 0, nDestin, strFileRpt, False, "Stampa documento", False)

                ' Nothing from ReportPEInit marks the print as cancelled, which the caller uses to
                ' skip automatic final labels.
                If datPEArray Is Nothing Then
                    bStampaAnnullata = True
                    Exit Sub
                Else
                    bStampaAnnullata = False
                End If

                For nc = 1 To UBound(datPEArray, 2)

                    '--se il tipo rk è una bolla passo l'indicazione sulla stampa dei prezzi
                    If NTSCStr(drwTemp("tm_tipork")) = "B" Then
                        ' Only type "B" receives the price option, passed as a quoted report
                        ' string such as 'S' or 'N'.
                        nRet = oMenu.PESetFormula _
                                       (NTSCInt(datPEArray.GetValue(0, nc)), _
                                        "PREZZOINBOLLA", _
                                        "'" & strStampaPrzInBolla & "'")
                    End If

                    '--verifico il tipo di rk e se è fattura allora passo il numerio partita vat return 
                    If NTSCStr(drwTemp("tm_tipork")) = "A" Then
                        ' The PVR code is passed for every type "A" document, and is an empty
                        ' quoted string when PVR management is off.
                        nRet = oMenu.PESetFormula _
                                    (NTSCInt(datPEArray.GetValue(0, nc)), _
                                      "NUMCLIPVR", "'" & strPVRCode & "'")
                    End If

                    ' The shared selection formula is merged with each job's own template from
                    ' element 2 before it is applied.
                    nRet = oMenu.PESetSelectionFormula _
                                        (NTSCInt(datPEArray.GetValue(0, nc)), _
                                         CrpeResolveFormula(Me, datPEArray.GetValue(2, nc), strSelectionFormula))

                    ' The signature flag is 'S' whenever the business object holds a signature
                    ' object; both the name and the value end in Chr(0).
                    nRet = oMenu.PESetFormula _
                                        (NTSCInt(datPEArray.GetValue(0, nc)), _
                                         "NTSSTAMPAFIRMA" & Chr(0), _
                                          IIf(oCleBoll.oFirma Is Nothing, "'N'", "'S'").ToString & Chr(0))

                    ' The extra formulas follow the same layout as in the transport form: names in
                    ' elements 3 to 12, values 10 positions further on. Blank names are skipped.
                    For nn = 3 To 12
                        If Trim(datPEArray.GetValue(nn, nc)) <> "" Then
                            nRet = oMenu.PESetFormula _
                                    (NTSCInt(datPEArray.GetValue(0, nc)), _
                                     datPEArray.GetValue(nn, nc), _
                                     CrpeResolveFormula(Me, datPEArray.GetValue(nn + 10, nc), ""))
                        End If
                    Next
                    nRet = oMenu.ReportPEVai(NTSCInt(datPEArray.GetValue(0, nc)))
                Next
            End If

            drwTemp = Nothing
        Catch ex As Exception
            ' Errors are reported through GestErr and not rethrown, so the caller carries on with
            ' its next table.
            GestErr(ex, Me, "")
        End Try

    End Sub

End Class
