' Runs the IVA settlement for one ditta or a list of ditte and prints its reports. Stampa checks
' the form choices and works out a start date and a settlement date for the chosen period. It then
' loops over the ditte. For each one it loads header data, calls oCleLiqi.CalcolaLiquidazione and
' copies the results into form-level fields. It prints the optional IVA di cassa, deferred,
' ventilation, summary-register and margin reports before the main settlement report. One page
' counter, nRisaliti, runs through every report of a ditta and may be stored back, and START/STOP
' log markers bracket the loop.
#Region " Imports "

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD

#End Region

Partial Public Class FRMCGLIQI
    Inherits SytaVan.FRM__CHIL

#Region " Stampa "

    'Routine relativa ad un evento sul bottone
    Public Overridable Sub Stampa(ByVal nDestin As Integer, ByVal bForzaVb6 As Boolean)

        ' aDitte is used twice: first for the ditta codes split from strDitteDaElab, later for the
        ' instance ids split from strlIIregriep when the summary-register filter is built.
        Dim aDitte() As String = Nothing
        Dim nR As Integer = 0
        Dim dtTemp As New DataTable
        Dim nPeriodo As Integer = 0
        Dim strDtIni As String = ""
        Dim strDtLiqIni As String = ""
        Dim bStampaLiq As Boolean = True
        Dim bInsertRegRiep As Boolean = False
        Dim dtAzi As New DataTable
        Dim strRags1 As String = ""
        Dim strRags2 As String = ""
        Dim strCap As String = ""
        Dim strCitta As String = ""
        Dim strProv As String = ""
        Dim strCodfi As String = ""
        Dim strPariva As String = ""
        Dim strIndir As String = ""
        Dim bCreditoAnni As Boolean = False
        Dim strDtIniGr As String = ""
        Dim strDtFinGr As String = ""
        Dim strControllante As String = ""
        Dim strCodDittCg As String = ""
        ' These four values are set back to the same defaults for every ditta before ANAZIVA is
        ' read. A ditta with no ANAZIVA row therefore runs with utilcred A, calcacc12 M, section R
        ' and nUltPagOk 1.
        Dim strSaveUtilcred As String = "A"
        Dim nRisaliti As Integer = 0
        Dim strSaveCalcacc12 As String = "M"
        Dim strSezIVARiepDfFinPre As String = "R" 'D=Definitivo - F=Finale - P=Preliminare
        Dim nUltPagOk As Integer = 1
        Dim strAta As String = ""
        Dim nPeriodicita As Integer = 0
        Dim strTest As String = ""
        Dim strDataLiqIni As String = ""
        Dim strDataLiqFin As String = ""
        Dim nRc As Integer = 0
        Dim strDatiAggiornamento As String = ""
        Dim bGenRy As Boolean = False
        Dim bLiquSuRegriep As Boolean = False
        Dim bStampaIncassi As Boolean = False
        Dim bGenStorniVentilazione As Boolean = False
        Dim bGenRysConProrata As Boolean = False
        Dim bGenRegErario As Boolean = False
        Dim nMeseLiq, nAnnoLiq As Integer
        Dim nI, nP, nT As Integer
        Dim nRet As Integer = 0
        Dim strFiltroTrapiva As String = ""
        Dim aReport As Array
        Dim strErr As String

        bGenRy = False

        ' Every Exit Sub inside this block still passes through Finally. The status text, cursor
        ' and printer flags are therefore reset on early returns as well as on exceptions.
        Try

            ValidaLastControl()

            'se il controllo ha il focus avviso ed esco
            If edAnno.Focused Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128304361374261000, "Uscire dal campo 'Anno' prima di lanciare la stampa."))
                Exit Sub
            End If
            lbStatus.Focus()

            'recupero parametri della amministrazione
            oMenu.ValCodiceDb("1", "", "TABPECG", "N", "", dtTemp, "", "", "")
            ' Five administration flags come from the first TABPECG row. Each is True only when
            ' its column holds exactly S, and with no row they all stay False. dtTemp is emptied
            ' right after so it can be reused for the header lookups.
            If dtTemp.Rows.Count > 0 Then
                bLiquSuRegriep = IIf(NTSCStr(dtTemp.Rows(0)("tb_liqstregriep")) = "S", True, False)
                bStampaIncassi = IIf(NTSCStr(dtTemp.Rows(0)("tb_liqstivadiff")) = "S", True, False)
                bGenStorniVentilazione = IIf(NTSCStr(dtTemp.Rows(0)("tb_liqgenrgventil")) = "S", True, False)
                bGenRysConProrata = IIf(NTSCStr(dtTemp.Rows(0)("tb_liqaggprorata")) = "S", True, False)
                bGenRegErario = IIf(NTSCStr(dtTemp.Rows(0)("tb_liqgenrgerario")) = "S", True, False)
            End If
            dtTemp.Clear()

            ' The prorata update survives only when FRIENDLY is off, bAnagen is on, the
            ' current-ditta option is chosen and the periodicity is annual. Any other combination
            ' forces it off, whatever TABPECG says.
            If CLN__STD.FRIENDLY Or Not bAnagen Or Not opDittacorrente.Checked Or Not cbPeriodicita.SelectedValue = "A" Then
                bGenRysConProrata = False
            End If
            bGenRy = False

            ' For anything but the test mode P, the December advance period is refused with a
            ' message. That period is 13 for monthly and 5 for quarterly. In test mode it falls
            ' through and is processed like any other period.
            If cbTipostampa.SelectedValue <> "P" Then
                Select Case cbPeriodicita.SelectedValue
                    Case "M"
                        If NTSCInt(cbPeriodo.SelectedValue) = 13 Then
                            bGenRy = True
                        End If
                    Case "T"
                        If NTSCInt(cbPeriodoT.SelectedValue) = 5 Then
                            bGenRy = True
                        End If
                End Select

                If bGenRy Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776144311214000, "L'acconto di dicembre può essere stampato solo in prova." & vbCrLf & _
                        "Qualora si voglia forzare il risultato dell'elaborazione, intervenire manualmente nell'archivio delle liquidazioni periodiche sulla riga dell'acconto appena calcolato, modificare gli importi ed impostare lo status su 'Definitiva'. Si rammenta che la liquidazione contenente il calcolo dell'acconto di dicembre non deve essere necessariamente riportata sui registri IVA"))
                    Exit Sub
                End If
            End If

            ' A definitive run, meaning any type other than P, needs an explicit Yes with No as
            ' default. When nDestin is 0 the user must confirm a second time, about page
            ' numbering.
            If cbTipostampa.SelectedValue <> "P" Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128304323437195000, "ATTENZIONE: E' stata chiesta una elaborazione definitiva (o rielaborazione). Proseguo?")) = DialogResult.No Then Exit Sub
                If nDestin = 0 Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128304380219857000, "ATTENZIONE: La stampa su carta da anteprima su video può sfalsare la corretta numerazione delle pagine. Proseguo?")) = DialogResult.No Then Exit Sub
                End If
            End If

            ' Determino le date del periodo
            Select Case cbPeriodicita.SelectedValue
                ' Monthly: for period 3 of year yyyy, strDtIni is 01/03/yyyy and strDtLiqIni is
                ' what FineMese returns for that date. Period 13 instead spans 01/12 to 20/12 of
                ' the typed year.
                Case "M"
                    nPeriodo = NTSCInt(cbPeriodo.SelectedValue)
                    If nPeriodo = 13 Then
                        strDtIni = IntSetDate("01/12/" & edAnno.Text)
                        strDtLiqIni = IntSetDate("20/12/" & edAnno.Text)
                    Else
                        strDtIni = IntSetDate("01/" & nPeriodo.ToString.PadLeft(2, "0"c) & "/" & edAnno.Text)
                        strDtLiqIni = FineMese(strDtIni)
                    End If
                Case "T"
                    ' Quarters 1 to 4 map to their last month (3, 6, 9 or 12), and 5 maps to 13.
                    ' Any other value leaves nPeriodo at 0. For quarter 2, nPeriodo is 6, strDtIni
                    ' is 01/04/yyyy (6 - 2, padded to 04) and strDtLiqIni is FineMese of
                    ' 01/06/yyyy. Period 13 starts on 01/10.
                    Select Case NTSCInt(cbPeriodoT.SelectedValue)
                        Case 1
                            nPeriodo = 3
                        Case 2
                            nPeriodo = 6
                        Case 3
                            nPeriodo = 9
                        Case 4
                            nPeriodo = 12
                        Case 5
                            nPeriodo = 13
                    End Select
                    If nPeriodo = 13 Then
                        strDtIni = IntSetDate("01/10/" & edAnno.Text)
                        strDtLiqIni = IntSetDate("20/12/" & edAnno.Text)
                    Else
                        strDtIni = IntSetDate("01/" & (nPeriodo - 2).ToString.PadLeft(2, "0"c) & "/" & edAnno.Text)
                        strDtLiqIni = IntSetDate("01/" & nPeriodo.ToString.PadLeft(2, "0"c) & "/" & edAnno.Text)
                        strDtLiqIni = FineMese(strDtLiqIni)
                    End If
                ' Annual runs use nPeriodo 14 over the whole calendar year. Later, CREDEBPRE
                ' prints dIvaVersata rather than dCredebpre when nPeriodo is 14. If no periodicity
                ' matches, both dates stay empty.
                Case "A"
                    nPeriodo = 14
                    strDtIni = IntSetDate("01/01/" & edAnno.Text)
                    strDtLiqIni = IntSetDate("31/12/" & edAnno.Text)
            End Select

            ' strAta records the page-heading option as S, P or N, and stays empty if none is
            ' checked. N makes definitive runs ask for the pre-headed register to be loaded. Only
            ' S allows the last printed page number to be stored at the end of each ditta.
            If optIntestazione0.Checked Then
                strAta = "S"
            ElseIf optIntestazione1.Checked Then
                strAta = "P"
            ElseIf optIntestazione2.Checked Then
                strAta = "N"
            End If

            Cursor.Current = Cursors.WaitCursor

            'Determina l'anno IVA
            If Not oCleLiqi.GetAnazivaAndTestIvaGruppo(DittaCorrente, NTSCInt(edAnno.Text), strDtIni, strDtLiqIni, ckIvaDiGruppo.Checked, dtAzi) Then
                ' This returns before the START marker is written, so no log bracket is opened.
                ' dtAzi is passed again to the per-ditta ANAZIVA lookup later.
                Exit Sub
            End If

            ' Carica array con le ditte da elaborare
            strDitte.Clear()
            ' strDitte is form-level and rebuilt on each run. It holds either DittaCorrente alone
            ' or the trimmed comma-separated entries of strDitteDaElab. Blank entries are dropped
            ' and duplicates are kept, so 'A1, ,B2,' yields A1 and B2, and a repeated code is
            ' processed twice.
            If opDittacorrente.Checked Then
                strDitte.Add(DittaCorrente)
            Else
                If strDitteDaElab = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 127939871078593750, "Selezionare le ditte da elaborare o impostare l'elaborazione sulla ditta corrente"))
                    Exit Sub
                End If

                aDitte = strDitteDaElab.Split(","c)
                For nI = 0 To aDitte.Length - 1
                    If aDitte(nI).Trim <> "" Then
                        strDitte.Add(aDitte(nI).Trim)
                    End If
                Next
            End If

            ' The START marker must be written before any ditta is processed. The matching STOP is
            ' written only when the loop finishes normally, not on the Exit Sub paths inside it or
            ' on an exception.
            If Not oCleLiqi.LogWrite("START", False) Then Exit Sub
            ' bStampaLiq stays True until the first ditta reaches the printing stage. The printer
            ' handling further down uses it to treat that first ditta differently from the rest.
            bStampaLiq = True

            ' Each pass handles one ditta end to end: header data, calculation, copying results,
            ' printing, page-number update and activity log. nR can also be moved inside the loop
            ' when the calculation returns code 3.
            For nR = 0 To strDitte.Count - 1
                ' Ditte for which CanExecuteDitt returns False are skipped with no message and no
                ' log entry.
                If Not CanExecuteDitt(strDitte(nR).ToString, False) Then Continue For

                lbStatus.Text = oApp.Tr(Me, 128304380937613000, "Elaborazione ditta |'" & strDitte(nR) & "'| in corso...")
                Refresh()

                ' These payment and other-tax credit fields are passed into CalcolaLiquidazione
                ' and read back from oCleLiqi afterwards. Zeroing them here stops one ditta's
                ' values from being fed into the next.
                dAlipVersimpo = 0 : strAlipVersdata = "" : strAlipVersazcr = "" : lAlipVersdipe = 0 : lAlipVersazie = 0
                dCredaimp = 0 : strDescredaimp = ""

                'Recupero gli altri dati dell'anagrafica ditta-azienda
                oMenu.ValCodiceDb(strDitte(nR), strDitte(nR), "TABANAZ", "S", "", dtTemp, "", "", "")
                ' The header fields come from row 0 of the TABANAZ lookup for this ditta. That row
                ' is read without checking Rows.Count, so the lookup must return a row for every
                ' ditta in the list.
                strRags1 = NTSCStr(dtTemp.Rows(0)("tb_azrags1"))
                strRags2 = NTSCStr(dtTemp.Rows(0)("tb_azrags2"))
                strCap = NTSCStr(dtTemp.Rows(0)("tb_azcap"))
                strCitta = NTSCStr(dtTemp.Rows(0)("tb_azcitta"))
                strProv = NTSCStr(dtTemp.Rows(0)("tb_azprov"))
                strCodfi = NTSCStr(dtTemp.Rows(0)("tb_azcodf"))
                strPariva = NTSCStr(dtTemp.Rows(0)("tb_azpiva"))
                strIndir = NTSCStr(dtTemp.Rows(0)("tb_azindir"))

                ' When bAnagen is on and the ditta links to a positive tb_azcodanag, the ANASTO
                ' record overrides all eight header fields. That record is looked up with
                ' strDtLiqIni as an extra argument. If ANASTO returns no row, the TABANAZ values
                ' stay.
                If bAnagen And NTSCInt(dtTemp.Rows(0)("tb_azcodanag")) > 0 Then
                    oMenu.ValCodiceDb(NTSCInt(dtTemp.Rows(0)("tb_azcodanag")).ToString, "", "ANASTO", "N", "", dtTemp, strDtLiqIni, "", "")
                    If dtTemp.Rows.Count > 0 Then
                        strRags1 = NTSCStr(dtTemp.Rows(0)("as_descr1"))
                        strRags2 = NTSCStr(dtTemp.Rows(0)("as_descr2"))
                        strCap = NTSCStr(dtTemp.Rows(0)("as_cap"))
                        strCitta = NTSCStr(dtTemp.Rows(0)("as_citta"))
                        strProv = NTSCStr(dtTemp.Rows(0)("as_prov"))
                        strCodfi = NTSCStr(dtTemp.Rows(0)("as_codfis"))
                        strPariva = NTSCStr(dtTemp.Rows(0)("as_pariva"))
                        strIndir = NTSCStr(dtTemp.Rows(0)("as_indir"))
                    End If
                End If
                dtTemp.Clear()

                ' Skipped for period 13. The condition does not depend on the ditta, so
                ' bInsertRegRiep is either recomputed for every ditta or stays False for the whole
                ' run.
                If bLiquSuRegriep And nPeriodo <> 13 Then
                    bInsertRegRiep = oCleLiqi.LiquiSuRegriep(strDitte(nR), NTSCInt(edAnno.Text), cbPeriodicita.SelectedValue)
                End If

                'Recupera i dati per la stampa del registro riepilogativo nella app della iva
                nRisaliti = 1 : bCreditoAnni = False
                ' Per-ditta defaults: without an ANAZIVA row the page counter starts at 1, the
                ' section is R and there is no controlling-ditta note.
                strControllante = "" : strSaveUtilcred = "A" : strSaveCalcacc12 = "M" : strSezIVARiepDfFinPre = "R" : nUltPagOk = 1
                ' A failed ANAZIVA lookup skips the ditta entirely, before any calculation or
                ' printing.
                If Not oMenu.ValCodiceDb(edAnno.Text, strDitte(nR), "ANAZIVA", "N", "", dtAzi, "", "", "") Then
                    Continue For
                End If
                If dtAzi.Rows.Count > 0 Then
                    strSaveUtilcred = NTSCStr(dtAzi.Rows(0)("ai_utilcred"))
                    strSaveCalcacc12 = NTSCStr(dtAzi.Rows(0)("ai_calcacc12"))
                    strSezIVARiepDfFinPre = NTSCStr(dtAzi.Rows(0)("ai_sezliqriep"))
                    ' For section R or a group run, the start page is ai_pgulrir plus one, so
                    ' ai_pgulrir 40 gives nRisaliti 41. Other sections get their numbering from
                    ' GetNumregNumpagStampa after the calculation. Section G without the group box
                    ' keeps the default 1 at this point.
                    If (strSezIVARiepDfFinPre = "R" Or ckIvaDiGruppo.Checked) Then
                        nRisaliti = NTSCInt(dtAzi.Rows(0)("ai_pgulrir")) + 1
                        nUltPagOk = 1
                    End If
                    strDtIniGr = NTSCStr(dtAzi.Rows(0)("ai_dtinivgr"))
                    strDtFinGr = NTSCStr(dtAzi.Rows(0)("ai_dtfiivgr"))
                    ' Empty group dates are widened to 01/01/1900 and 31/12/2099, so a missing
                    ' bound never excludes the period from the check below.
                    If strDtIniGr = "" Then strDtIniGr = "01/01/1900"
                    If strDtFinGr = "" Then strDtFinGr = "31/12/2099"
                    strCodDittCg = NTSCStr(dtAzi.Rows(0)("ai_codditcg"))

                    ' bCreditoAnni needs a non-empty ai_codditcg and strDtIniGr <= strDtIni <
                    ' strDtFinGr. A group starting 01/01/yyyy with no end date and a period
                    ' starting 01/04/yyyy qualifies. The controlling ditta's name and VAT number
                    ' go into strControllante. If that ditta has no TABANAZ row, blank underlines
                    ' are used instead.
                    If Not (NTSCStr(dtAzi.Rows(0)("ai_codditcg")) = "") And NTSCDate(strDtIniGr) <= NTSCDate(strDtIni) And NTSCDate(strDtFinGr) > NTSCDate(strDtIni) Then
                        bCreditoAnni = True
                        oMenu.ValCodiceDb(NTSCStr(dtAzi.Rows(0)("ai_codditcg")), "", "TABANAZ", "S", "", dtTemp, "", "", "")
                        If dtTemp.Rows.Count > 0 Then
                            strControllante = oApp.Tr(Me, 128304456990942000, "Il saldo è stato trasferito alla società controllante |" & NTSCStr(dtTemp.Rows(0)("tb_azrags1")) & "| P.IVA |" & NTSCStr(dtTemp.Rows(0)("tb_azpiva")) & "|")
                        Else
                            strControllante = oApp.Tr(Me, 128304456882834000, "Il saldo è stato trasferito alla società controllante _________________________________ P.IVA __________________")
                        End If
                        dtTemp.Clear()
                        ' In a group run the note is cleared. CONTROLLATA then prints N even
                        ' though bCreditoAnni is True.
                        If ckIvaDiGruppo.Checked Then strControllante = ""
                    End If

                End If

                ' nPeriodicita encodes M, T and A as 0, 1 and 3 for CalcolaLiquidazione. Any other
                ' selection keeps the previous value, which is 0 on the first ditta.
                Select Case cbPeriodicita.SelectedValue
                    Case "M"
                        nPeriodicita = 0
                    Case "T"
                        nPeriodicita = 1
                    Case "A"
                        nPeriodicita = 3
                End Select
                'Recupero il tipo stampa
                strProdef = cbTipostampa.SelectedValue
                strlIIregriep = strlIIregriep

                'Valorizzo la classe della liquidazione
                oCleLiqi.strDitta = strDitte(nR)
                ' The 74Ter accumulators on oCleLiqi are zeroed before every ditta. The form's lII
                ' instance ids are then handed over. The same ids later appear as instid in the
                ' report selection formulas.
                oCleLiqi.str74Ter = ""
                oCleLiqi.dCredcosto74tprec = 0
                oCleLiqi.dCredcosto74t = 0
                oCleLiqi.d74TerBaseImpLorda = 0 : oCleLiqi.d74TerBaseImpNetta = 0 : oCleLiqi.d74TerIva = 0
                oCleLiqi.d74TerBaseImpLordax = 0 : oCleLiqi.d74TerBaseImpNettax = 0 : oCleLiqi.d74TerIvax = 0
                oCleLiqi.lIILiqiva = lIILiqiva
                oCleLiqi.lIITTProvent = lIITTProvent
                oCleLiqi.lIITTIncsosp = lIITTIncsosp
                oCleLiqi.lIITrapiva = lIITrapiva
                oCleLiqi.lIITtliqusat = lIITtliqusat
                oCleLiqi.lIITrapiva2 = lIITrapiva2
                oCleLiqi.bIvaCassaRilevatutto = ckIvaCassaRilevatutto.Checked
                oCleLiqi.bGenRegErario = bGenRegErario
                'Lancio l'elaborazione della classe
                oCleLiqi.CalcolaLiquidazione(strProdef, nPeriodo, strDtIni, strDtLiqIni, strCodDittCg, strSaveUtilcred, _
                                             bInsertRegRiep, strSezIVARiepDfFinPre, strDataLiqIni, strDataLiqFin, nMeseLiq, nAnnoLiq, _
                                             strSaveCalcacc12, bCreditoAnni, strAta, strTest, dPercint, dAlipVersimpo, strAlipVersdata, _
                                             strAlipVersazcr, lAlipVersdipe, lAlipVersazie, _
                                             ckIvaDiGruppo.Checked, NTSCInt(edAnno.Text), False, cbPeriodicita.SelectedValue, _
                                             nPeriodicita, strlIIregriep, bGenStorniVentilazione, bGenRysConProrata, _
                                             opDittacorrente.Checked, bStampaIncassi, nRc, lCountLog)

                ' CalcolaLiqIvaAggdef runs only when nRc is 0. It uses nMeseLiq and nAnnoLiq as
                ' they stand after CalcolaLiquidazione, and those same two values later select the
                ' TABLIPE rows of the main report.
                If nRc = 0 Then oCleLiqi.CalcolaLiqIvaAggdef(cbPeriodicita.SelectedValue, nPeriodo, ckIvaDiGruppo.Checked, nMeseLiq, nAnnoLiq)
                ' Results are copied from oCleLiqi into form-level fields. The payment fields are
                ' read back from the fmAlip_ members, and the report formulas and the activity log
                ' below read these copies.
                dAlipVersimpo = oCleLiqi.fmAlip_gdAlipVersimpo : strAlipVersdata = oCleLiqi.fmAlip_gstrAlipVersdata : strAlipVersazcr = oCleLiqi.fmAlip_gstrAlipVersazcr
                lAlipVersdipe = oCleLiqi.fmAlip_glAlipVersdipe : lAlipVersazie = oCleLiqi.fmAlip_glAlipVersazie
                dCredebpre = oCleLiqi.dCredebpre : dCrivacomp = oCleLiqi.dCrivacomp : dCrcompus = oCleLiqi.dCrcompus : dCrivaCut = oCleLiqi.dCrivaCut
                dSaldoiva = oCleLiqi.dSaldoiva : dAcdicembre = oCleLiqi.dAcdicembre : dCrediva = oCleLiqi.dCrediva : dInteressi = oCleLiqi.dInteressi
                dCredaimp = oCleLiqi.dCredaimp : strDescredaimp = oCleLiqi.strDescredaimp : dCredmarglob = oCleLiqi.dCredmarglob : dImponcorvent = oCleLiqi.dImponcorvent : dImposcorvent = oCleLiqi.dImposcorvent
                dTotIvadov = oCleLiqi.dTotIvadov : dTotivaded = oCleLiqi.dTotivaded : dTotivaindes = oCleLiqi.dTotivaindes : dIvaVersata = oCleLiqi.dIvaVersata : dDebNonVersLiqPrec = oCleLiqi.dDebNonVersLiqPrec : dCredVersLiqPrec = oCleLiqi.dCredVersLiqPrec
                dRimbann = oCleLiqi.dRimbann : dRimbinfran = oCleLiqi.dRimbinfran : dTotivsosp = oCleLiqi.dTotivsosp : dTotivincs = oCleLiqi.dTotivincs : dTotivsospacq = oCleLiqi.dTotivsospacq : dTotivincsacq = oCleLiqi.dTotivincsacq
                dIvaCompensaz = oCleLiqi.dIvaCompensaz : dTotimpatt = oCleLiqi.dTotimpatt : dTotimpattIC = oCleLiqi.dTotimpattIC : dTotimppas = oCleLiqi.dTotimppas : dTotimppasIC = oCleLiqi.dTotimppasIC : dTotIVADeb = oCleLiqi.dTotIVADeb : dTotivadetr = oCleLiqi.dTotivadetr : dCredspeciali = oCleLiqi.dCredspeciali
                str74Ter = oCleLiqi.str74Ter
                ' dtt74Ter is read by fixed row index whatever nRc is. Row 2 feeds the unsuffixed
                ' 74Ter fields, row 1 the fields ending in 2 and row 0 those ending in 3. The
                ' table must therefore hold at least three rows once the calculation returns.
                dAliq74ter = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("aliq"))
                dCredcosto74tprec = oCleLiqi.dCredcosto74tprec : dCredcosto74t = oCleLiqi.dCredcosto74t : dPercCosti74t = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("PercCosti"))
                dVen74terUE = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("ven_UE"))
                dVen74terExUE = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("ven_ExUE"))
                dVen74terMisti = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("ven_Misti"))
                dAcq74terUE = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("acq_UE"))
                dAcq74terExUE = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("acq_ExUE"))
                dAcq74terUEvm = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("acq_UEvm"))
                dAcq74terExUEvm = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("acq_ExUEvm"))
                dVend74terMistiNetti = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("venMistiNetti")) : d74terTotCorrCee = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("TotCorrCee")) : d74terTotCorrNoCee = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("TotCorrNoCee")) : d74TerTotCostiDed = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("TotCostiDed")) : d74TerBaseImpLorda = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("BaseImpLorda")) : d74TerBaseImpNetta = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("BaseImpNetta")) : d74TerIva = NTSCDec(oCleLiqi.dtt74Ter.Rows(2).Item("Iva"))
                ' The X totals are copied from oCleLiqi members rather than from dtt74Ter rows,
                ' and they are printed only for annual runs.
                d74TerBaseImpLordax = oCleLiqi.d74TerBaseImpLordax : d74TerBaseImpNettax = oCleLiqi.d74TerBaseImpNettax : d74TerIvax = oCleLiqi.d74TerIvax


                dAliq74ter2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("aliq"))
                ' The second and third credit-cost values are always 0. Only the first,
                ' dCredcosto74t, comes from oCleLiqi.
                dCredcosto74t2 = 0
                dPercCosti74t2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("PercCosti"))
                dVen74terUE2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("ven_UE"))
                dVen74terExUE2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("ven_ExUE"))
                dVen74terMisti2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("ven_Misti"))
                dAcq74terUE2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("acq_UE"))
                dAcq74terExUE2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("acq_ExUE"))
                dAcq74terUEvm2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("acq_UEvm"))
                dAcq74terExUEvm2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("acq_ExUEvm"))
                dVend74terMistiNetti2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("venMistiNetti"))
                d74terTotCorrCee2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("TotCorrCee"))
                d74terTotCorrNoCee2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("TotCorrNoCee"))
                d74TerTotCostiDed2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("TotCostiDed"))
                d74TerBaseImpLorda2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("BaseImpLorda"))
                d74TerBaseImpNetta2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("BaseImpNetta"))
                d74TerIva2 = NTSCDec(oCleLiqi.dtt74Ter.Rows(1).Item("Iva"))

                dAliq74ter3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("aliq"))
                dCredcosto74t3 = 0
                dPercCosti74t3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("PercCosti"))
                dVen74terUE3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("ven_UE"))
                dVen74terExUE3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("ven_ExUE"))
                dVen74terMisti3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("ven_Misti"))
                dAcq74terUE3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("acq_UE"))
                dAcq74terExUE3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("acq_ExUE"))
                dAcq74terUEvm3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("acq_UEvm"))
                dAcq74terExUEvm3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("acq_ExUEvm"))
                dVend74terMistiNetti3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("venMistiNetti"))
                d74terTotCorrCee3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("TotCorrCee"))
                d74terTotCorrNoCee3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("TotCorrNoCee"))
                d74TerTotCostiDed3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("TotCostiDed"))
                d74TerBaseImpLorda3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("BaseImpLorda"))
                d74TerBaseImpNetta3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("BaseImpNetta"))
                d74TerIva3 = NTSCDec(oCleLiqi.dtt74Ter.Rows(0).Item("Iva"))

                Cursor = Cursors.WaitCursor

                ' nRc decides the ditta's path. 0 prints everything, and 1 goes on to the next
                ' ditta with nothing printed or logged. 2 jumps straight to the main settlement
                ' report. 3 sets nR to strDitte.Count so that Next pushes it past the end and no
                ' later ditta runs. Any other value falls through like 0.
                Select Case nRc
                    Case 0
                    Case 1
                        Continue For
                    Case 2
                        GoTo SaltaAllaStampaVB6
                    Case 3
                        nR = strDitte.Count
                        Continue For
                End Select

                'Setto il numero e la pagina di partenza
                If strSezIVARiepDfFinPre <> "R" And strSezIVARiepDfFinPre <> "G" Then
                    ' Sections other than R and G take their register and start-page numbers from
                    ' GetNumregNumpagStampa, which is handed nUltPagOk and nRisaliti.
                    oCleLiqi.GetNumregNumpagStampa(strDitte(nR), NTSCInt(edAnno.Text), strSezIVARiepDfFinPre, nUltPagOk, nRisaliti)
                End If

                ' The first ditta that prints keeps the normal printer flags. Each later one waits
                ' two seconds, then switches ReportSetprinter off and ReportUseLastPrinter on, so
                ' the printer chosen earlier is reused.
                If bStampaLiq Then
                    bStampaLiq = False
                Else
                    System.Threading.Thread.Sleep(2000)
                    oMenu.ReportSetprinter = False
                    oMenu.ReportUseLastPrinter = True
                End If

                ' Credit and balance are passed through ArrDbl with oCleLiqi.TrovaNdec before they
                ' reach the CREDIVA and SALDOIVA formulas.
                dCrediva = ArrDbl(dCrediva, oCleLiqi.TrovaNdec)
                dSaldoiva = ArrDbl(dSaldoiva, oCleLiqi.TrovaNdec)

                ' With strAta N on a non-test run the user must load the pre-headed register
                ' first. The section letter picks the name shown: R, V and A each name one
                ' register, and any other letter names the fourth.
                If strAta = "N" And cbTipostampa.SelectedValue <> "P" Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128304515378004000, "Inserire il registro |" & IIf(strSezIVARiepDfFinPre = "R", "RIEPILOGATIVO", _
                        IIf(strSezIVARiepDfFinPre = "V", "VENDITE DELLA PRIMA ATTIVITA'", IIf(strSezIVARiepDfFinPre = "A", _
                        "ACQUISTI DELLA PRIMA ATTIVITA'", "CORRISPETTIVI DELLA PRIMA ATTIVITA'"))).ToString & "| preintestato per la ditta |'" & strDitte(nR) & "'| e premere INVIO"))
                End If

                ' Period 13 skips the cash, deferred, ventilation and summary-register reports. It
                ' still reaches the margin prospectus and the main settlement report.
                If nPeriodo = 13 Then
                    GoTo SaltaLaStampaRegRiep
                End If


                ' Stampa IVA di cassa Incassi
                If oCleLiqi.TTIncsospHasRecord(strDitte(nR), lIITTIncsosp, False, True) Then
                    ' Every report block follows one pattern. ReportPEInit returns a
                    ' two-dimensional array whose row 0, in columns 1 to UBound(aReport, 2), holds
                    ' job numbers. Each job gets a selection formula, the shared header formulas
                    ' from SetReportFormule, its own formulas and the start page NUMERO, and is
                    ' then run. A Nothing result ends the whole Sub, so later ditte and the STOP
                    ' marker are not reached.
                    aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports7", " ", 0, nDestin, "BSCGLIED.RPT", False, "Stampa Inc. Fatture IVA di cassa", False)
                    If aReport Is Nothing Then Exit Sub
                    oMenu.ReportSetprinter = False
                    oMenu.ReportUseLastPrinter = True
                    For nP = 1 To UBound(aReport, 2)
                        ' Cash-basis receipts select this ditta's TTINCSOSP rows for instance
                        ' lIITTIncsosp whose ti_tregiva is not A and whose ti_numregor is 0.
                        ' TTIncsospHasRecord is called with the flags False, True for this block.
                        nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TTINCSOSP.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TTINCSOSP.instid} = " & lIITTIncsosp.ToString & " AND {TTINCSOSP.ti_tregiva} <> 'A' AND {TTINCSOSP.ti_numregor} = 0")
                        SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VENDACQ", "'IVA di cassa'")
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTESTAZIONE", "'Stampa incassi fatture IVA di cassa'")
                        nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                        ' Pages are added to nRisaliti only when ReportPEVai returns -1. A start
                        ' of 41 and a 3-page job make the next report start at 44. Any other
                        ' return leaves the counter unchanged.
                        If nRet = -1 Then
                            nRisaliti += oMenu.ReportPEGetNPages
                        End If
                    Next
                End If

                ' Stampa IVA di cassa Pagamenti
                If oCleLiqi.TTIncsospHasRecord(strDitte(nR), lIITTIncsosp, True, True) Then
                    aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports7", " ", 0, nDestin, "BSCGLIED.RPT", False, "Stampa pag. Fatture IVA di cassa", False)
                    If aReport Is Nothing Then Exit Sub
                    oMenu.ReportSetprinter = False
                    oMenu.ReportUseLastPrinter = True
                    For nP = 1 To UBound(aReport, 2)
                        ' Cash-basis payments use the same instance with ti_tregiva equal to A and
                        ' ti_numregor 0, paired with the flags True, True.
                        nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TTINCSOSP.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TTINCSOSP.instid} = " & lIITTIncsosp.ToString & " AND {TTINCSOSP.ti_tregiva} = 'A' AND {TTINCSOSP.ti_numregor} = 0")
                        SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VENDACQ", "'IVA di cassa'")
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTESTAZIONE", "'Stampa pagamenti fatture IVA di cassa'")
                        nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                        If nRet = -1 Then
                            nRisaliti += oMenu.ReportPEGetNPages
                        End If
                    Next
                End If


                ' Stampa IVA ad esigibilità differita
                If bStampaIncassi Then
                    ' Deferred reports print only when the TABPECG flag tb_liqstivadiff was S.
                    ' Receipts and payments each print a TTINCSOSP detail with ti_numregor not 0
                    ' and then a per-code totals report from TRAPIVA.
                    If oCleLiqi.TTIncsospHasRecord(strDitte(nR), lIITTIncsosp, False, False) Then
                        aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports1", " ", 0, nDestin, "BSCGLIED.RPT", False, "Stampa Inc. Fatture ad Esigibilità differita", False)
                        If aReport Is Nothing Then Exit Sub
                        oMenu.ReportSetprinter = False
                        oMenu.ReportUseLastPrinter = True
                        For nP = 1 To UBound(aReport, 2)
                            nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TTINCSOSP.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TTINCSOSP.instid} = " & lIITTIncsosp.ToString & " AND {TTINCSOSP.ti_tregiva} <> 'A' AND {TTINCSOSP.ti_numregor} <> 0")
                            SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VENDACQ", "'ad esigibilità'")
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTESTAZIONE", "'Stampa incassi fatture ad esigibilità differita'")
                            nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                            If nRet = -1 Then
                                nRisaliti += oMenu.ReportPEGetNPages
                            End If
                        Next

                        aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports2", " ", 0, nDestin, "BSCGSTRD.RPT", False, "Stampa Inc. Fatture ad Esigibilità differita", False)
                        If aReport Is Nothing Then Exit Sub
                        oMenu.ReportSetprinter = False
                        oMenu.ReportUseLastPrinter = True
                        For nP = 1 To UBound(aReport, 2)
                            ' Totals for deferred receipts filter TRAPIVA on lIITrapiva, while the
                            ' payment totals further down filter on lIITrapiva2.
                            nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TRAPIVA.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TRAPIVA.instid} = " & lIITrapiva.ToString)
                            SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTESTAZIONE", "'Totale codici IVA incassi fatture ad esigibilità differita'")
                            nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                            If nRet = -1 Then
                                nRisaliti += oMenu.ReportPEGetNPages
                            End If
                        Next
                    End If

                    ' Stampa IVA deducibilità differita
                    If oCleLiqi.TTIncsospHasRecord(strDitte(nR), lIITTIncsosp, True, False) Then
                        aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports1", " ", 0, nDestin, "BSCGLIED.RPT", False, "Stampa pag. Fatture a deducibilità differita", False)
                        If aReport Is Nothing Then Exit Sub
                        oMenu.ReportSetprinter = False
                        oMenu.ReportUseLastPrinter = True
                        For nP = 1 To UBound(aReport, 2)
                            ' Deferred payments are the TTINCSOSP rows with ti_tregiva A and
                            ' ti_numregor not 0, paired with the flags True, False.
                            nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TTINCSOSP.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TTINCSOSP.instid} = " & lIITTIncsosp.ToString & " AND {TTINCSOSP.ti_tregiva} = 'A' AND {TTINCSOSP.ti_numregor} <> 0")
                            SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VENDACQ", "'a deducibilità'")
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTESTAZIONE", "'Stampa pagamenti fatture a deducibilità differita'")
                            nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                            If nRet = -1 Then
                                nRisaliti += oMenu.ReportPEGetNPages
                            End If
                        Next

                        aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports2", " ", 0, nDestin, "BSCGSTRD.RPT", False, "Stampa pag. Fatture a deducibilità differita", False)
                        If aReport Is Nothing Then Exit Sub
                        oMenu.ReportSetprinter = False
                        oMenu.ReportUseLastPrinter = True
                        For nP = 1 To UBound(aReport, 2)
                            nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TRAPIVA.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TRAPIVA.instid} = " & lIITrapiva2.ToString)
                            SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                            nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTESTAZIONE", "'Totale codici IVA pagamenti fatture a deducibilità differita'")
                            nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                            If nRet = -1 Then
                                nRisaliti += oMenu.ReportPEGetNPages
                            End If
                        Next
                    End If
                End If


                ' Stampa Ventilazione
                If oCleLiqi.TTProventHasRecord(strDitte(nR), lIITTProvent) Then
                    ' The ventilation prospectus filters TTPROVENT on lIITTProvent and sets no
                    ' VENDACQ or INTESTAZIONE formula. It prints whenever TTProventHasRecord
                    ' reports rows, whatever the TABPECG flags are.
                    aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports3", " ", 0, nDestin, "BSCGPVEN.RPT", False, "Prospetto di ventilazione", False)
                    If aReport Is Nothing Then Exit Sub
                    oMenu.ReportSetprinter = False
                    oMenu.ReportUseLastPrinter = True
                    For nP = 1 To UBound(aReport, 2)
                        nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TTPROVENT.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TTPROVENT.instid}=" & lIITTProvent.ToString)
                        SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                        nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                        If nRet = -1 Then
                            nRisaliti += oMenu.ReportPEGetNPages
                        End If
                    Next
                End If

                'Stampa registro riepilogativo
                If Not bInsertRegRiep Then GoTo SaltaLaStampaRegRiep
                ' Reached only with bInsertRegRiep set. The last character of strlIIregriep is
                ' dropped before it is split on commas, so aDitte now holds summary-register
                ' instance ids rather than ditta codes.
                strlIIregriep = strlIIregriep.Substring(0, strlIIregriep.Length - 1)
                aDitte = Split(strlIIregriep, ",")

                ' With the RegistroRiepSempre setting on, the register prints whenever
                ' MovivaHasRecord finds entries between strDtIni and strDtLiqIni. With it off, it
                ' prints only when RegriepHasRecord finds rows for the ids in strlIIregriep.
                If oMenu.GetSettingBusDitt(DittaCorrente, "BSCGLIQI", "OPZIONI", ".", "RegistroRiepSempre", "0", " ", "0") Then
                    'Controlla se ci sono registrazioni nel periodo
                    If Not oCleLiqi.MovivaHasRecord(strDitte(nR), strDtIni, strDtLiqIni, "N", nAnnoLiq) Then
                        GoTo SaltaLaStampaRegRiep
                    End If
                Else
                    'Controlla che solo se c'è qualche registro preintestato per la ditta
                    If Not oCleLiqi.RegriepHasRecord(strDitte(nR), strlIIregriep) Then
                        GoTo SaltaLaStampaRegRiep
                    End If
                End If
                ' A ditta whose liquidation section is not R gets a log warning instead of the
                ' summary register, and printing carries on with the margin prospectus.
                If strSezIVARiepDfFinPre <> "R" Then
                    oCleLiqi.LogWrite(oApp.Tr(Me, 128304549683258000, "ATTENZIONE: dovrebbe essere stampato il registro riepilogativo. Non verrà stampato in quanto per la ditta è stato impostato che la stampa della liquidazione deve avvenire su un registro diverso da quello riepilogativo."), True)
                    GoTo SaltaLaStampaRegRiep
                End If

                aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports4", " ", 0, nDestin, "BSCGLIQ2.RPT", False, "Registro Riepilogativo Iva", False)
                If aReport Is Nothing Then Exit Sub
                oMenu.ReportSetprinter = False
                oMenu.ReportUseLastPrinter = True
                For nP = 1 To UBound(aReport, 2)
                    ' With ids 5 and 7 the loop builds '{REGRIEP.codditt} = <ditta> AND (
                    ' {REGRIEP.instid}= 5 OR  {REGRIEP.instid}= 7 OR '. Cutting the last four
                    ' characters, ' OR ', and appending ')' closes the group.
                    strFiltroTrapiva = "{REGRIEP.codditt} = " & CStrSQL(strDitte(nR)) & " AND ("
                    For nT = 0 To aDitte.Length - 1
                        strFiltroTrapiva = strFiltroTrapiva & " {REGRIEP.instid}= " & aDitte(nT) & " OR "
                    Next
                    strFiltroTrapiva = strFiltroTrapiva.Substring(0, strFiltroTrapiva.Length - 4) & ")"
                    nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), strFiltroTrapiva)
                    SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                    nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                    If nRet = -1 Then
                        nRisaliti += oMenu.ReportPEGetNPages
                    End If
                Next
' Period 13, a summary register that was not needed, and a section other than R all land here. The
' margin prospectus prints whenever TTLiqusatHasRecord finds rows for this instance and the typed
' year.
SaltaLaStampaRegRiep:

                ' Stampa prospetto calcolo margine
                If oCleLiqi.TTLiqusatHasRecord(strDitte(nR), lIITtliqusat, NTSCInt(edAnno.Text)) Then
                    aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports5", " ", 0, nDestin, "BSCGLIQ3.RPT", False, "Prospetto calcolo margine", False)
                    If aReport Is Nothing Then Exit Sub
                    oMenu.ReportSetprinter = False
                    oMenu.ReportUseLastPrinter = True
                    For nP = 1 To UBound(aReport, 2)
                        nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TTLIQUSAT.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TTLIQUSAT.instid}=" & lIITtliqusat.ToString & " AND {TTLIQUSAT.lu_anno}=" & edAnno.Text)
                        SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                        nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                        If nRet = -1 Then
                            nRisaliti += oMenu.ReportPEGetNPages
                        End If
                    Next
                End If

                'Stampa liquidazione vera e propria
SaltaAllaStampaVB6:
                ' Reached by every ditta whose nRc was 0 or 2. The main settlement report always
                ' prints for these, unless ReportPEInit returns Nothing.
                aReport = oMenu.ReportPEInit(strDitte(nR), Me, "BSCGLIQI", "Reports6", " ", 0, nDestin, "BSCGLIQ0.RPT", False, "Stampa Liquidazione IVA", False)
                If aReport Is Nothing Then Exit Sub
                oMenu.ReportSetprinter = False
                oMenu.ReportUseLastPrinter = True
                For nP = 1 To UBound(aReport, 2)
                    ' TABLIPE rows are chosen by nAnnoLiq and nMeseLiq. tb_lipecodatti must be > 0
                    ' for a single ditta or = -1 for a group run. Except for annual runs,
                    ' tb_lpmentri must equal the periodicity. A monthly run without the group box
                    ' ends in '> 0  and {TABLIPE.tb_lpmentri} = 'M''.
                    nRet = oMenu.PESetSelectionFormula(NTSCInt(aReport.GetValue(0, nP)), "{TABLIPE.codditt} = " & CStrSQL(strDitte(nR)) & " AND {TABLIPE.tb_lipeanno}=" & nAnnoLiq & " and {TABLIPE.tb_lipemese}=" & nMeseLiq & " and {TABLIPE.tb_lipecodatti} " & IIf(Not ckIvaDiGruppo.Checked, "> 0 ", "= -1 ").ToString & IIf(cbPeriodicita.SelectedValue <> "A", " and {TABLIPE.tb_lpmentri} = '" & cbPeriodicita.SelectedValue & "'", "").ToString)
                    SetReportFormule(NTSCInt(aReport.GetValue(0, nP)), strRags1, strRags2, strCap, strIndir, strCitta, strProv, strCodfi, strPariva, strSezIVARiepDfFinPre, nUltPagOk, nPeriodo, strSaveCalcacc12)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "LIQIVAID", lIILiqiva.ToString)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "DTLIQINI", ConvDataRpt(strDataLiqIni))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "DTLIQFIN", ConvDataRpt(strDataLiqFin))

                    ' Due and deductible VAT print net of dTotivincs and dTotivincsacq. Those two
                    ' amounts also get their own formulas, TOTIVINCS and TOTIVINCSACQ, below.
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVADOV", CDblSQL((dTotIvadov - dTotivincs).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVASPLIT", CDblSQL((oCleLiqi.dTotIvasplit).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIMPIVASPLIT", CDblSQL((oCleLiqi.dTotImponIvasplit).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVADED", CDblSQL((dTotivaded - dTotivincsacq).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVADOVP1", CDblSQL((dTotIVADeb).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVADEDP1", CDblSQL((dTotivadetr).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVSOSP", CDblSQL((dTotivsosp).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVINCS", CDblSQL((dTotivincs).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVSOSPACQ", CDblSQL((dTotivsospacq).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVINCSACQ", CDblSQL((dTotivincsacq).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "TOTIVAINDES", CDblSQL((dTotivaindes).ToString))

                    ' CREDEBPRE shows dIvaVersata for the annual period 14 and dCredebpre for
                    ' every other period.
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDEBPRE", CDblSQL(IIf(nPeriodo <> 14, dCredebpre, dIvaVersata).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "AC12IVA", CDblSQL((dAcdicembre).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "SALDOIVA", CDblSQL((dSaldoiva).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDIVA", CDblSQL((dCrediva).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "INTERESSI", CDblSQL((dInteressi).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOMPENS", CDblSQL(dCrivacomp.ToString))

                    ' CREDCOMPRES is dCrivacomp minus dCrivaCut, rounded with the same ArrDbl and
                    ' TrovaNdec as the credit. For example, 1000 and 250 print 750.
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOMPRES", CDblSQL((ArrDbl(dCrivacomp - dCrivaCut, oCleLiqi.TrovaNdec)).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOMPUSATO", CDblSQL((dCrcompus).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDAIMP", CDblSQL((dCredaimp).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "DESCREDAIMP", ConvStrRpt(strDescredaimp))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDSPECIALI", CDblSQL((dCredspeciali).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "LIQPRECDEBNONVERS", CDblSQL((dDebNonVersLiqPrec).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "LIQPRECCREDVERS", CDblSQL((dCredVersLiqPrec).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "RIMBANN", CDblSQL((dRimbann).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "RIMBINFRAN", CDblSQL((dRimbinfran).ToString))

                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VERSIMPO", CDblSQL((dAlipVersimpo).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VERSDATA", ConvStrRpt(strAlipVersdata))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VERSAZCR", ConvStrRpt(strAlipVersazcr))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VERSDIPE", lAlipVersdipe.ToString)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VERSAZIE", lAlipVersazie.ToString)

                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "STR74TER", ConvStrRpt(str74Ter))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ALIQ74TER", CDblSQL((dAliq74ter).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOSTOPREC74TER", CDblSQL((dCredcosto74tprec).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOSTO74TER", CDblSQL((dCredcosto74t).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "PERCOSTI74TER", CDblSQL((dPercCosti74t).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERUE", CDblSQL((dVen74terUE).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TEREXUE", CDblSQL((dVen74terExUE).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERMISTI", CDblSQL((dVen74terMisti).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TERUE", CDblSQL((dAcq74terUE).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TEREXUE", CDblSQL((dAcq74terExUE).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TERUEVM", CDblSQL((dAcq74terUEvm).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TEREXUEVM", CDblSQL((dAcq74terExUEvm).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERMISTINETTI", CDblSQL((dVend74terMistiNetti).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCORRCE", CDblSQL((d74terTotCorrCee).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCORREXCE", CDblSQL((d74terTotCorrNoCee).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCOSDED", CDblSQL((d74TerTotCostiDed).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPLORDA", CDblSQL((d74TerBaseImpLorda).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPNETTA", CDblSQL((d74TerBaseImpNetta).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "IVA74TER", CDblSQL((d74TerIva).ToString))

                    ' The X totals are set only for annual runs. Other periodicities leave these
                    ' three formulas as the report defines them.
                    If cbPeriodicita.SelectedValue = "A" Then
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPLORDAX", CDblSQL((d74TerBaseImpLordax).ToString))
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPNETTAX", CDblSQL((d74TerBaseImpNettax).ToString))
                        nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "IVA74TERX", CDblSQL((d74TerIvax).ToString))
                    End If

                    ' The fields ending in 2 come from dtt74Ter row 1, and those ending in 3
                    ' further down come from row 0.
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ALIQ74TER2", CDblSQL((dAliq74ter2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOSTO74TER2", CDblSQL((dCredcosto74t2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "PERCOSTI74TER2", CDblSQL((dPercCosti74t2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERUE2", CDblSQL((dVen74terUE2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TEREXUE2", CDblSQL((dVen74terExUE2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERMISTI2", CDblSQL((dVen74terMisti2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TERUE2", CDblSQL((dAcq74terUE2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TEREXUE2", CDblSQL((dAcq74terExUE2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TERUEVM2", CDblSQL((dAcq74terUEvm2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TEREXUEVM2", CDblSQL((dAcq74terExUEvm2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERMISTINETTI2", CDblSQL((dVend74terMistiNetti2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCORRCE2", CDblSQL((d74terTotCorrCee2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCORREXCE2", CDblSQL((d74terTotCorrNoCee2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCOSDED2", CDblSQL((d74TerTotCostiDed2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPLORDA2", CDblSQL((d74TerBaseImpLorda2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPNETTA2", CDblSQL((d74TerBaseImpNetta2).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "IVA74TER2", CDblSQL((d74TerIva2).ToString))

                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ALIQ74TER3", CDblSQL((dAliq74ter3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CREDCOSTO74TER3", CDblSQL((dCredcosto74t3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "PERCOSTI74TER3", CDblSQL((dPercCosti74t3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERUE3", CDblSQL((dVen74terUE3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TEREXUE3", CDblSQL((dVen74terExUE3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERMISTI3", CDblSQL((dVen74terMisti3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TERUE3", CDblSQL((dAcq74terUE3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TEREXUE3", CDblSQL((dAcq74terExUE3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TERUEVM3", CDblSQL((dAcq74terUEvm3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ACQ74TEREXUEVM3", CDblSQL((dAcq74terExUEvm3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "VEN74TERMISTINETTI3", CDblSQL((dVend74terMistiNetti3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCORRCE3", CDblSQL((d74terTotCorrCee3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCORREXCE3", CDblSQL((d74terTotCorrNoCee3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERTOTCOSDED3", CDblSQL((d74TerTotCostiDed3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPLORDA3", CDblSQL((d74TerBaseImpLorda3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "74TERBASEIMPNETTA3", CDblSQL((d74TerBaseImpNetta3).ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "IVA74TER3", CDblSQL((d74TerIva3).ToString))

                    ' NUMERO is the start page for this report. CONTROLLATA is S only when
                    ' bCreditoAnni held and the run is not a group run, and IVADIGRUPPO mirrors
                    ' the group checkbox.
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "ANNOPAG", edAnno.Text)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "NUMERO", nRisaliti.ToString)
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "IVAGRUPPOControllante", ConvStrRpt(strControllante))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "CONTROLLATA", ConvStrRpt(IIf(bCreditoAnni And Not ckIvaDiGruppo.Checked, "S", "N").ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "IVADIGRUPPO", ConvStrRpt(IIf(ckIvaDiGruppo.Checked, "S", "N").ToString))
                    nRet = oMenu.PESetFormula(NTSCInt(aReport.GetValue(0, nP)), "MINVIVAP", CDblSQL(oCleLiqi.dMinvivap))

                    ' As in every block, a -1 return adds this job's pages. nRisaliti then points
                    ' one past the last page printed for the ditta.
                    nRet = oMenu.ReportPEVai(NTSCInt(aReport.GetValue(0, nP)))
                    If nRet = -1 Then
                        nRisaliti += oMenu.ReportPEGetNPages
                    End If
                Next

                'Aggiorno l'ultimo numero di pagina stampato sul registro tipo riepilogativo o sul registro tipo previsto
                'solo se ho scelto una stampa definitiva o una rielaborazione in prova
                If cbTipostampa.SelectedValue <> "P" And strAta = "S" Then
                    ' For non-test runs with automatic numbering (strAta S), the last printed
                    ' page, nRisaliti - 1, is stored. A start of 41 with 3 pages printed in all
                    ' stores 43. If the update fails, only a log warning is written and the ditta
                    ' still completes.
                    If Not oCleLiqi.AggiornaNumerazionePagine(strDitte(nR), strSezIVARiepDfFinPre, NTSCInt(edAnno.Text), nUltPagOk, (nRisaliti - 1)) Then
                        oCleLiqi.LogWrite(oApp.Tr(Me, 128304576491568000, "ATTENZIONE: non è stato possibile aggiornare l'ultimo numero di pagina stampato sul registro tipo |'" & IIf(strSezIVARiepDfFinPre = "R" Or strSezIVARiepDfFinPre = "G", "Riepilogativo", strSezIVARiepDfFinPre).ToString & "'|. Controllare che tale registro sia presente in anagrafica ditta per l'anno IVA elaborato e correggere il numero di pagina manualmente."), False)
                    Else

                    End If
                End If

                ' The activity log text lists the run options and the payment data, with numbers
                ' joined using default string conversion. The Capogruppo line appears only for
                ' current-ditta runs.
                strDatiAggiornamento = "Stampa Liquidazione Iva" & vbCrLf & vbCrLf
                If opDittacorrente.Checked Then
                    strDatiAggiornamento = strDatiAggiornamento & " - Capogruppo.................................................: " & IIf(ckIvaDiGruppo.Checked, "'Sì'", "'No'").ToString & vbCrLf
                End If
                strDatiAggiornamento = strDatiAggiornamento & " - Periodicità................................................: "
                If cbPeriodicita.SelectedValue = "M" Then strDatiAggiornamento = strDatiAggiornamento & "'Mensile'" & vbCrLf
                If cbPeriodicita.SelectedValue = "T" Then strDatiAggiornamento = strDatiAggiornamento & "'Trimestrale'" & vbCrLf
                If cbPeriodicita.SelectedValue = "A" Then strDatiAggiornamento = strDatiAggiornamento & "'Annuale'" & vbCrLf
                strDatiAggiornamento = strDatiAggiornamento & " - Anno.......................................................: '" & edAnno.Text & "'" & vbCrLf & _
                                                            " - Periodo....................................................: '" & IIf(cbPeriodicita.SelectedValue = "A", "ANNUALE", IIf(cbPeriodicita.SelectedValue = "T", cbPeriodoT.Text, cbPeriodo.Text)).ToString & "'" & vbCrLf & _
                                                            " - Tipo stampa................................................: '" & cbTipostampa.Text & "'" & vbCrLf & _
                                                            " - Genera registrazione Erario c/to IVA.......................: " & IIf(bGenRegErario, "'Sì'", "'No'").ToString & vbCrLf & _
                                                            " - Stampa Registro Riepilogativo..............................: " & IIf(bLiquSuRegriep, "'Sì'", "'No'").ToString & vbCrLf & _
                                                            " - Stampa Incassi fatture ad esigibilità differita............: " & IIf(bStampaIncassi, "'Sì'", "'No'").ToString & vbCrLf & _
                                                            " - Aggiorna percentuale di indeducibilità su operazioni esenti: " & IIf(bGenRysConProrata, "'Sì'", "'No'").ToString & vbCrLf & _
                                                            " - Genera registrazioni di storno corr. per ventilazione......: " & IIf(bGenStorniVentilazione, "'Sì'", "'No'").ToString & vbCrLf & _
                                                            " - IVA di cassa: considera tutta l'IVA a credito/debito.......: " & IIf(ckIvaCassaRilevatutto.Checked, "'Sì'", "'No'").ToString & vbCrLf & _
                                                            " - Numerazione pagine.........................................: "
                If optIntestazione0.Checked Then strDatiAggiornamento = strDatiAggiornamento & "'Intestazione e numerazione automatiche'" & vbCrLf
                If optIntestazione1.Checked Then strDatiAggiornamento = strDatiAggiornamento & "'Intestazione (libro già prenumerato)'" & vbCrLf
                If optIntestazione2.Checked Then strDatiAggiornamento = strDatiAggiornamento & "'Libro già intestato e prenumerato'" & vbCrLf
                strDatiAggiornamento = strDatiAggiornamento & " - Dati di aggiornamento......................................: " & vbCrLf & _
                                                            "                 . Importo versato............................: '" & dAlipVersimpo & "'" & vbCrLf & _
                                                            "                 . Data versamento............................: '" & strAlipVersdata & "'" & vbCrLf & _
                                                            "                 . Azienda di credito.........................: '" & strAlipVersazcr & "'" & vbCrLf & _
                                                            "                 . Codice dipendenza..........................: '" & lAlipVersdipe & "'" & vbCrLf & _
                                                            "                 . Codice azienda.............................: '" & lAlipVersazie & "'" & vbCrLf & _
                                                            "                 . Usa credito compensabile per...............: '" & dCrcompus & "'" & vbCrLf & _
                                                            "                 . Usa credito altre imposte per..............: '" & dCredaimp & "'" & vbCrLf & _
                                                            "                 . Interessi..................................: '" & dInteressi & "'" & vbCrLf
                ' Written once for each ditta that reached printing. Ditte skipped by
                ' CanExecuteDitt, the ANAZIVA lookup, nRc 1 or nRc 3 get no entry.
                oCleLiqi.ScriviActLog(strDitte(nR), strDatiAggiornamento)
            Next

            ' STOP closes the bracket opened by START. It is not written if the loop was left
            ' through Exit Sub or an exception.
            oCleLiqi.LogWrite("STOP", False)
            lbStatus.Text = ""

            Cursor.Current = Cursors.Default ' reimposto il cursore del mouse (una volta uscito dalla routine)

            ' The completion message appears only for multi-ditta runs. A current-ditta run ends
            ' silently apart from the log prompt.
            If Not opDittacorrente.Checked Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128304382570309000, "Elaborazione/stampa completata."))
            End If
            ' The log file is offered when either oCleLiqi's nCountLog or the form's lCountLog
            ' counted messages. It opens BSCGLIQI.log from oApp.Dir in notepad.
            If CType(oCleLiqi, CLE__BASN).nCountLog > 0 Or lCountLog > 0 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128142144012755551, "Esistono dei messaggi nel file di log della Liquidazione IVA. Visualizzare il file?")) = DialogResult.Yes Then
                    NTSProcessStart("notepad", oApp.Dir & "\BSCGLIQI.log")
                End If
            End If

        Catch ex As Exception
            ' Exceptions are reported through GestError. The run stops at the failing ditta and no
            ' STOP marker is written.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            lbStatus.Text = ""              ' Imposto la messaggistica sulla stato in una stringa vuota
            Cursor = Cursors.Default        ' reimposto il cursore del mouse (una volta uscito dalla routine)
            ' The printer flags go back to ReportSetprinter on and ReportUseLastPrinter off on
            ' every exit path, undoing the per-report settings made above.
            oMenu.ReportSetprinter = True
            oMenu.ReportUseLastPrinter = False
        End Try

    End Sub


#End Region

End Class
