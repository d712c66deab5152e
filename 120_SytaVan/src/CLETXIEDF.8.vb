' Records a payment installment against a withholding-tax record for one journal line. The
' installment goes into the PAGCOMP table of the shared dataset dsShared, and the withheld amount
' is then balanced with extra lines in PRINOT. RitenutePag finds the percipient for the account
' and keeps or drops any PAGCOMP row already stored for the same registration and line. If no row
' is kept, it picks the withholding from the original due-date entry when run silently, otherwise
' from the VISSERITF remote event. It then writes an installment prorated on what is still unpaid,
' or a plain payment row when no withholding applies. Totals come from that row or from the
' VISRITPAG event and go into the class fields dTotRitenuta770, dTotEnasarco and dTotContrpercip.
' When the withheld amount is positive, the method rebuilds the PRINOT lines tagged with
' xx_codriten and xx_rigariten.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASE

Partial Public Class CLETXIEDF
    Inherits CLE__BASE


    ''' <summary>
    ''' Procedura di scarico delle ritenute/percipienti dell'e-fatture/iedf
    ''' in associazione alla pagina prima nota.
    ''' (con o senza ritenuta già presente).
    ''' </summary>
    Public Overridable Sub RitenutePag(ByVal lConto As Integer, ByVal strDesconto As String, ByVal lTipmovr As Integer, ByVal nRiga As Integer,
                                       ByVal dImporto As Decimal, ByVal strSegno As String, ByVal bCancPrecRk As Boolean,
                                       ByRef dtrRiga As DataRow, ByVal bTotDoc As Boolean, ByVal bSilent As Boolean,
                                       ByVal strDatreg As String, ByVal lNumeroReg As Integer, ByVal strTregiva1 As String)

        ' Used for two events, VISSERITF and then VISRITPAG. RetValue is read right after
        ' ThrowRemoteEvent returns, so the code relies on the handler filling it before returning.
        Dim evRitenut As NTSEventArgs = Nothing
        ' Percipient code found for lConto. It is compared with rtp_conto when deciding whether to
        ' keep an existing row, and it is stored as rtp_conto on the plain payment row.
        Dim nRiteneta As Integer = 0
        ' True when this line has a usable installment row or a withholding has been chosen. It
        ' decides whether a prorated installment or a plain payment row is written.
        Dim bPresenzaRitenuta As Boolean = True
        Dim dtrRitenuta As DataRow() = Nothing
        ' True only for movement type 5. It is passed to GetSaldiFattureRitenute and sent in the
        ' VISSERITF payload as "-1" or "0".
        Dim bAggiornaSessiune As Boolean = False
        Dim strTypeScadenzario As String = ""
        ' Reused: it first holds the ANAGRA row for lConto and later the withholding rows from
        ' RitenuteLegRitenutaRkAll. It is cleared between the two uses.
        Dim dtrRt As DataTable = New DataTable()
        Dim strTipocon As String = ""
        Dim strScadenza As String = ""
        Dim nNumr As Integer = 0
        ' Registration line of the chosen withholding. It is used only to find the record in the
        ' RITENUT table when RitenuteLegRitenutaRkAll returns nothing.
        Dim nRigar As Integer = 0
        ' Key of the withholding record. It links new PAGCOMP rows through rtp_progr and tags the
        ' PRINOT lines through xx_codriten.
        Dim nProgr As Integer = 0
        Dim nNumeroRata As Integer = 0
        Dim strScadenzaGrouped As String = ""
        ' Reused: it first holds the database sums and then the in-memory group-by sums. It is
        ' cleared after each use.
        Dim dtrSomme As DataTable = New DataTable()
        Dim dtrEle As CLEGROUPBY = Nothing
        Dim dtrRitenutModificabile As DataRow = Nothing
        Dim calcoloPercentuale As Decimal = 0
        Dim bCaricaDatiDaSchermata As Boolean = False
        Dim dtrRitenutSoloLettoGiaSpezzato As DataRow() = Nothing
        Dim dtrRitenutRata As DataRow() = Nothing
        ' These totals start with what the database has already paid for nProgr, excluding this
        ' registration. Amounts from the other PAGCOMP rows in memory are then added. Each total
        ' is subtracted from the matching original withholding amount before prorating.
        Dim dPagato As Decimal = 0
        Dim dCompens As Decimal = 0
        Dim dNonsogg As Decimal = 0
        Dim dIva As Decimal = 0
        Dim dRitenut As Decimal = 0
        Dim dPrrie As Decimal = 0
        Dim dPrrip As Decimal = 0
        Dim dAltriprev As Decimal = 0
        Dim dNonsoggiva As Decimal = 0
        Dim dNoncon As Decimal = 0
        Dim dQuopro As Decimal = 0
        Dim dRitsos As Decimal = 0
        Dim dImpenp As Decimal = 0
        Dim dAltsom As Decimal = 0
        Dim dRegtra As Decimal = 0
        Dim dRegsos As Decimal = 0
        Dim dImpopr As Decimal = 0
        Dim dRitpre As Decimal = 0
        Dim dImppre As Decimal = 0
        Dim dTotfat As Decimal = 0
        ' Name of the withholding column that gives the denominator of the ratio. It is rt_7totfat
        ' when bTotDoc is set, otherwise rt_totdoc.
        Dim strField As String = ""
        Dim dtrSottoConto As DataTable = New DataTable()
        Try
            ' Tests bit 512 of ModuliExtDittaDitt for the current company. The result only changes
            ' the Boolean passed to RitenuteGetCodPercipiente.
            If CBool(ModuliExtDittaDitt(strDittaCorrente) And 512) Then
                nRiteneta = oCldIedf.RitenuteGetCodPercipiente(strDittaCorrente, True, lConto, Nothing)
            Else
                nRiteneta = oCldIedf.RitenuteGetCodPercipiente(strDittaCorrente, False, lConto, Nothing)
            End If
            ' Zero means no percipient matches the account. A message is raised and the method
            ' returns before touching PAGCOMP or PRINOT.
            If nRiteneta = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128153300786634289, "Gestione ritenute/percipienti: Non è stato trovato nessun percipiente nella rispettiva anagrafica con codice uguale a quello impostato! Impossibile aprire la schermata per l'inserimento dei dati relativi al pagamento della ritenuta.")))
                Return
            End If

            'Carico le informazioni dal dataset
            bPresenzaRitenuta = True
            ' An installment row is keyed by registration date, registration number and line.
            ' CDataSQL formats the date for the Select filter.
            dtrRitenuta = dsShared.Tables("PAGCOMP").Select("rtp_datreg = " + CDataSQL(strDatreg) + " AND rtp_numreg = " + lNumeroReg.ToString() + " AND rtp_rigareg = " + nRiga.ToString())

            If dtrRitenuta.Length = 0 Then
                bPresenzaRitenuta = False
            Else
                ' The stored row is dropped if any condition holds: rtp_numrata is -1 (a plain
                ' payment row), the stored amount differs from dImporto after rounding to
                ' TrovaNdec(0) decimals, the percipient changed, or bCancPrecRk is set. The
                ' retained amount counts only when lTipmovr is 5. Example: imppag 800, retained
                ' 200, dImporto 1000 → kept for type 5, dropped for any other type. Or evaluates
                ' every operand.
                If NTSCInt(dtrRitenuta(0)("rtp_numrata")) = -1 Or ArrDbl(NTSCDec(dtrRitenuta(0)("rtp_imppag")) + NTSCDec(IIf(lTipmovr = 5, dtrRitenuta(0)("rtp_impritenut"), 0)), oCldIedf.TrovaNdec(0)) <> ArrDbl(dImporto, oCldIedf.TrovaNdec(0)) Or nRiteneta <> NTSCInt(dtrRitenuta(0)("rtp_conto")) Or bCancPrecRk Then
                    ' Delete marks the row as deleted, and the AcceptChanges calls further down
                    ' make the removal final. A new row is then built because bPresenzaRitenuta
                    ' becomes False.
                    dtrRitenuta(0).Delete()
                    bPresenzaRitenuta = False
                End If
            End If

            ' Movement type 5 turns the session update on and sets the type to "4" when
            ' strTregiva1 is "A", otherwise "2". Other movements get "3" for a line with pn_dare
            ' above zero, otherwise "1".
            If lTipmovr = 5 Then
                bAggiornaSessiune = True
                If strTregiva1 = "A" Then
                    strTypeScadenzario = "4"
                Else
                    strTypeScadenzario = "2"
                End If
            Else
                bAggiornaSessiune = False
                If NTSCDec(dtrRiga("pn_dare")) > 0 Then
                    strTypeScadenzario = "3"
                Else
                    strTypeScadenzario = "1"
                End If
            End If

            ' Reached only when no matching installment row survived the check above.
            If Not bPresenzaRitenuta Then
                'Carico il record che non c'è già!
                oCldIedf.ValCodiceDb(lConto.ToString(), strDittaCorrente, "ANAGRA", "N", "", dtrRt, "", "", "")
                strTipocon = dtrRt.Rows(0)("an_tipo").ToString()
                dtrRt.Clear()

                ' Accounts of type "S" skip the withholding lookup entirely. They fall through to
                ' the plain payment row written further down.
                If strTipocon <> "S" Then

                    ' Drops any earlier SALDI table so GetSaldiFattureRitenute builds it again.
                    ' The silent branch below reads its row count.
                    If dsShared.Tables.Contains("SALDI") Then
                        dsShared.Tables("SALDI").Clear()
                        dsShared.Tables.Remove("SALDI")
                    End If
                    ' The Boolean argument is True only when the account type is "C".
                    ' bAggiornaSessiune is passed through unchanged.
                    oCldIedf.GetSaldiFattureRitenute(strDittaCorrente, nRiteneta, strSegno, dsShared, dImporto, strDatreg, lNumeroReg, nRiga,
                                                     CBool(IIf(strTipocon = "C", True, False)), False, bAggiornaSessiune)

                    bCaricaDatiDaSchermata = False
                    ' In silent mode the withholding is recovered from the original due-date
                    ' entry, so no screen is shown. This happens only when SALDI has rows and the
                    ' journal line is a due-date line (pn_scadenz = "S").
                    If bSilent Then
                        If dsShared.Tables("SALDI").Rows.Count > 0 Then
                            If dtrRiga("pn_scadenz").ToString() = "S" Then
                                Dim anConto, anAnnpar, anAlfpar, anNumpar, anNumrata, anIntegr As String
                                ' xx_line is read as a fixed-width record. Positions 208–216 go to
                                ' anConto, 217–220 to anAnnpar, 221 to anAlfpar, 222–230 to
                                ' anNumpar, 231–232 to anNumrata and 233 to anIntegr. A line
                                ' shorter than 234 characters makes Substring throw, and the Catch
                                ' block handles it.
                                anConto = dtrRiga("xx_line").ToString().Substring(208, 9)
                                anAnnpar = dtrRiga("xx_line").ToString().Substring(217, 4)
                                anAlfpar = dtrRiga("xx_line").ToString().Substring(221, 1)
                                anNumpar = dtrRiga("xx_line").ToString().Substring(222, 9)
                                anNumrata = dtrRiga("xx_line").ToString().Substring(231, 2)
                                anIntegr = dtrRiga("xx_line").ToString().Substring(233, 1)
                                Dim dtrScadenz As DataTable = New DataTable()
                                ' Fills dtrScadenz with the due-date entry. The next statement
                                ' reads Rows(0) of it.
                                oCldIedf.LeggiScadenPerTestDati(NTSCStr(dtrRiga("codditt")), anConto, anAnnpar, anAlfpar, anNumpar, anNumrata, anIntegr, dtrScadenz, Nothing)


                                ' When ControllaSeRitenuta returns True, it fills dtrSottoConto
                                ' with the linked withholding. Its keys then take the place of the
                                ' values the VISSERITF event would return.
                                If oCldIedf.ControllaSeRitenuta(NTSCStr(dtrScadenz.Rows(0)("codditt")), NTSCStr(dtrScadenz.Rows(0)("sc_conto")), NTSCStr(dtrScadenz.Rows(0)("sc_annpar")), NTSCStr(dtrScadenz.Rows(0)("sc_alfpar")), NTSCStr(dtrScadenz.Rows(0)("sc_numpar")), NTSCStr(dtrScadenz.Rows(0)("sc_numrata")), NTSCStr(dtrScadenz.Rows(0)("sc_integr")), dtrSottoConto) Then
                                    bCaricaDatiDaSchermata = True
                                    bPresenzaRitenuta = True
                                    'Ripresa dei valori della ritenuta originale
                                    strScadenza = NTSCDate(dtrSottoConto.Rows(0)("rt_datreg")).ToShortDateString()
                                    nNumr = NTSCInt(dtrSottoConto.Rows(0)("rt_numreg"))
                                    nRigar = NTSCInt(dtrSottoConto.Rows(0)("rt_rigareg"))
                                    nProgr = NTSCInt(dtrSottoConto.Rows(0)("rt_progr"))
                                End If
                            End If
                        End If
                    End If


                    ' Runs for interactive calls, and for silent calls that found no linked
                    ' withholding.
                    If Not bCaricaDatiDaSchermata Then
                        'Gestione dell'EVENTO per il caricamento delle ritenute !!!
                        evRitenut = New NTSEventArgs("VISSERITF:", dImporto.ToString() & "|" & lConto.ToString() & "|" & strDesconto & "|" & IIf(bAggiornaSessiune, "-1", "0").ToString())
                        ThrowRemoteEvent(evRitenut)

                        ' An empty reply means no withholding was picked. The warning is raised
                        ' and the keys are reset, so the plain payment row with rtp_numrata -1 is
                        ' written below.
                        If evRitenut.RetValue = "" Then
                            'NON è stata selezionata la ritenuta/percipiente
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128153371091638339, "Gestione ritenute/percipienti:" & vbCrLf &
                                                               "attenzione la registrazione |" &
                                                               NTSCDate(dtrRiga("pn_datreg")).ToShortDateString() & "| num. |" & NTSCInt(dtrRiga("pn_numreg")) & "| alla riga |" & NTSCInt(dtrRiga("pn_riga")) &
                                                               "|" & vbCrLf & "relativa al conto |" & lConto.ToString() & "| - |" & strDesconto & "|" & vbCrLf & "prevede la selezione di una ritenuta." & vbCrLf & "Riaprire la schermata e selezionare un documento.")))
                            bPresenzaRitenuta = False
                            strScadenza = ""
                            nNumr = 0
                            nRigar = 0
                            nProgr = 0
                        Else
                            bPresenzaRitenuta = True
                            ' The reply is "date|registration|line|key", e.g. "d|12|3|45" gives
                            ' nNumr 12, nRigar 3, nProgr 45. A reply with fewer than four parts
                            ' throws, and the Catch block handles it.
                            strScadenza = evRitenut.RetValue.Split("|")(0)
                            nNumr = NTSCInt(evRitenut.RetValue.Split("|")(1))
                            nRigar = NTSCInt(evRitenut.RetValue.Split("|")(2))
                            nProgr = NTSCInt(evRitenut.RetValue.Split("|")(3))
                        End If

                    End If
                End If

                ' Both operands are evaluated. Only a non-"S" account with a chosen withholding
                ' gets a prorated installment.
                If strTipocon <> "S" And bPresenzaRitenuta Then
                    'Individuazione delle rate di pagamento già esistenti
                    dtrRitenuta = dsShared.Tables("PAGCOMP").Select("rtp_progr = " & nProgr.ToString(), "rtp_numrata DESC")
                    If dtrRitenuta.Length > 0 Then
                        nNumeroRata = NTSCInt(dtrRitenuta(0)("rtp_numrata"))
                    Else
                        nNumeroRata = oCldIedf.RitenuteGetMaxNumrataPag(strDittaCorrente, nProgr)
                    End If

                    nNumeroRata = nNumeroRata + 1
                    ' The due date is 16 days after the date FineMese returns for strDatreg. It is
                    ' written to both rtp_datscad and rtp_prdatscad.
                    strScadenzaGrouped = NTSCDate(FineMese(strDatreg)).AddDays(16).ToShortDateString()

                    'Somme già pagate escludendo la registrazione corrente
                    If Not oCldIedf.RitenuteGetSummPagatoNoRegCorr(strDittaCorrente, nProgr, strDatreg, lNumeroReg, dtrSomme) Then Return

                    ' Columns are looked up by name without regard to case, so "Pagato" matches
                    ' the alias "PAGATO" used by the group-by below.
                    If dtrSomme.Rows.Count > 0 Then
                        With dtrSomme.Rows(0)
                            dPagato = NTSCDec(.Item("Pagato"))
                            dCompens = NTSCDec(.Item("Compens"))
                            dNonsogg = NTSCDec(.Item("Nonsogg"))
                            dIva = NTSCDec(.Item("IVA"))
                            dRitenut = NTSCDec(.Item("Ritenut"))
                            dPrrie = NTSCDec(.Item("Prritenutdit"))
                            dPrrip = NTSCDec(.Item("Prritenutper"))
                            dAltriprev = NTSCDec(.Item("Altriprev"))
                            dNonsoggiva = NTSCDec(.Item("Nonsoggiva"))
                            dNoncon = NTSCDec(.Item("Noncon"))
                            dQuopro = NTSCDec(.Item("Quopro"))
                            dRitsos = NTSCDec(.Item("Ritsos"))
                            dImpenp = NTSCDec(.Item("Impenp"))
                            dAltsom = NTSCDec(.Item("Altsom"))
                            dRegtra = NTSCDec(.Item("Regtra"))
                            dRegsos = NTSCDec(.Item("Regsos"))
                            dImpopr = NTSCDec(.Item("Impopr"))
                            dRitpre = NTSCDec(.Item("Ritpre"))
                            dImppre = NTSCDec(.Item("Imppre"))
                            dTotfat = NTSCDec(.Item("Totfat"))
                        End With
                    End If

                    'Pulisco il datatable e lo riutilizzo
                    dtrSomme.Clear()

                    'Somme delle rate presenti nel dataset, esclusa la riga corrente
                    dtrEle = New CLEGROUPBY()
                    ' Sums the PAGCOMP rows in memory that share nProgr, excluding the row keyed
                    ' by this registration and line. Installments not yet saved are therefore
                    ' counted too.
                    If Not dtrEle.NTSGroupBy(dsShared.Tables("PAGCOMP"), dtrSomme,
                                             "sum(rtp_imppag) as PAGATO, " &
                                             "sum(rtp_compens) as compens, " &
                                             "sum(rtp_nonsogg) as nonsogg, " &
                                             "sum(rtp_iva) as iva, " &
                                             "sum(rtp_impritenut) as ritenut, " &
                                             "sum(rtp_prritendit) as prritenutdit, " &
                                             "sum(rtp_prritenper) as prritenutper, " &
                                             "sum(rtp_altriprev) as altriprev, " &
                                             "sum(rtp_nonsoggiva) as nonsoggiva, " &
                                             "sum(rtp_7noncon) as noncon, " &
                                             "sum(rtp_7quopro) as quopro, " &
                                             "sum(rtp_7ritsos) as ritsos, " &
                                             "sum(rtp_7impenp) as impenp, " &
                                             "sum(rtp_7altsom) as altsom, " &
                                             "sum(rtp_7regtra) as regtra, " &
                                             "sum(rtp_7regsos) as regsos, " &
                                             "sum(rtp_7impopr) as impopr, " &
                                             "sum(rtp_7ritpre) as ritpre, " &
                                             "sum(rtp_7imppre) as imppre, " &
                                             "sum(rtp_7totfat) as totfat ",
                                             "rtp_progr = " & nProgr.ToString() & " AND NOT (rtp_datreg = " & CDataSQL(strDatreg) & " AND rtp_numreg = " & lNumeroReg.ToString() & " AND rtp_rigareg = " & nRiga.ToString() & ") ", "") Then
                        ' A failed group-by returns without writing a new installment.
                        Return
                    End If

                    If dtrSomme.Rows.Count > 0 Then
                        With dtrSomme.Rows(0)

                            ' Adds the in-memory sums to the database sums. Example: database paid
                            ' 300, other rows in memory 200 → dPagato 500.
                            dPagato = dPagato + NTSCDec(.Item("Pagato"))
                            dCompens = dCompens + NTSCDec(.Item("Compens"))
                            dNonsogg = dNonsogg + NTSCDec(.Item("Nonsogg"))
                            dIva = dIva + NTSCDec(.Item("IVA"))
                            dRitenut = dRitenut + NTSCDec(.Item("Ritenut"))
                            dPrrie = dPrrie + NTSCDec(.Item("Prritenutdit"))
                            dPrrip = dPrrip + NTSCDec(.Item("Prritenutper"))
                            dAltriprev = dAltriprev + NTSCDec(.Item("Altriprev"))
                            dNonsoggiva = dNonsoggiva + NTSCDec(.Item("Nonsoggiva"))
                            dNoncon = dNoncon + NTSCDec(.Item("Noncon"))
                            dQuopro = dQuopro + NTSCDec(.Item("Quopro"))
                            dRitsos = dRitsos + NTSCDec(.Item("Ritsos"))
                            dImpenp = dImpenp + NTSCDec(.Item("Impenp"))
                            dAltsom = dAltsom + NTSCDec(.Item("Altsom"))
                            dRegtra = dRegtra + NTSCDec(.Item("Regtra"))
                            dRegsos = dRegsos + NTSCDec(.Item("Regsos"))
                            dImpopr = dImpopr + NTSCDec(.Item("Impopr"))
                            dRitpre = dRitpre + NTSCDec(.Item("Ritpre"))
                            dImppre = dImppre + NTSCDec(.Item("Imppre"))
                            dTotfat = dTotfat + NTSCDec(.Item("Totfat"))

                        End With
                    End If

                    ' Cleared so the table does not carry stale sums.
                    dtrSomme.Clear()

                    'Due diversi modi di trattare il campo 7totfat
                    If bTotDoc Then
                        ' With bTotDoc, both sides of the ratio measure the same total: rt_7totfat
                        ' minus the rt_7totfat shares already paid, rather than rt_totdoc minus
                        ' the amounts paid.
                        strField = "rt_7totfat"
                        dPagato = dTotfat
                    Else
                        strField = "rt_totdoc"
                    End If

                    'Inserimento della nuova rata di pagamento
                    dsShared.Tables("PAGCOMP").Rows.Add(dsShared.Tables("PAGCOMP").NewRow())
                    ' The row just added is always the last one, so it is addressed by Count - 1.
                    With dsShared.Tables("PAGCOMP").Rows(dsShared.Tables("PAGCOMP").Rows.Count - 1)

                        .Item("codditt") = strDittaCorrente
                        ' Fixed defaults for every new installment. They are set before any
                        ' withholding data is read.
                        .Item("rtp_flcont") = "S"
                        .Item("rtp_7prost") = 0
                        .Item("rtp_7procb") = 0
                        .Item("rtp_7indep") = "N"
                        .Item("rtp_7annop") = 0
                        .Item("rtp_7verra") = "A"
                        .Item("rtp_7codage") = 0
                        .Item("rtp_7impage") = 0
                        .Item("rtp_7cdstra") = 0
                        .Item("rtp_7contra") = "N"
                        .Item("rtp_7cdstpr") = 0
                        .Item("rtp_7contpr") = "N"

                        'Recupero la ritenuta e ripartisco i valori in proporzione all'importo pagato
                        If Not RitenuteLegRitenutaRkAll(nProgr, dtrRt) Then Return
                        If dtrRt.Rows.Count > 0 Then
                            dtrRitenutModificabile = dtrRt.Rows(0)
                            ' The ratio is dImporto divided by what is still unpaid, and is forced
                            ' to 0 when nothing remains so there is no division by zero. Example:
                            ' total 1000, paid 400, dImporto 300 → 0.5.
                            If NTSCDec(dtrRitenutModificabile(strField)) - dPagato = 0 Then
                                calcoloPercentuale = 0
                            Else
                                calcoloPercentuale = dImporto / (NTSCDec(dtrRitenutModificabile(strField)) - dPagato)
                            End If
                            .Item("rtp_progr") = dtrRitenutModificabile("rt_progr")
                            .Item("rtp_numrata") = nNumeroRata
                            .Item("rtp_imppag") = dImporto
                            .Item("rtp_datpag") = NTSCDate(strDatreg)
                            ' Each amount is (original − already paid) × ratio, rounded to two
                            ' decimals. Math.Round on Decimal rounds half to even. Example:
                            ' withheld 200, paid 80, ratio 0.5 → 60.
                            .Item("rtp_impritenut") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_ritenut")) - dRitenut) * calcoloPercentuale, 2)
                            .Item("rtp_prritendit") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_prritenutdit")) - dPrrie) * calcoloPercentuale, 2)
                            .Item("rtp_prritenper") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_prritenutper")) - dPrrip) * calcoloPercentuale, 2)
                            .Item("rtp_datscad") = NTSCDate(strScadenzaGrouped)
                            .Item("rtp_prdatscad") = NTSCDate(strScadenzaGrouped)
                            .Item("rtp_datreg") = NTSCDate(strDatreg)
                            .Item("rtp_numreg") = lNumeroReg
                            .Item("rtp_rigareg") = nRiga
                            .Item("rtp_7tipo") = dtrRitenutModificabile("rt_7tipo")
                            .Item("rtp_7seqfil") = dtrRitenutModificabile("rt_7seqfil")
                            .Item("rtp_7annoc") = dtrRitenutModificabile("rt_7annoc")
                            ' The cause code comes from rt_codtpco, not from a column of the same
                            ' name.
                            .Item("rtp_7cdcau") = dtrRitenutModificabile("rt_codtpco")
                            .Item("rtp_7cdtri") = dtrRitenutModificabile("rt_7cdtri")
                            .Item("rtp_7alicom") = dtrRitenutModificabile("rt_7alicom")
                            .Item("rtp_7totfat") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7totfat")) - dTotfat) * calcoloPercentuale, 2)
                            .Item("rtp_iva") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_iva")) - dIva) * calcoloPercentuale, 2)
                            .Item("rtp_nonsogg") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_nonsogg")) - dNonsogg) * calcoloPercentuale, 2)
                            .Item("rtp_nonsoggiva") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_nonsoggiva")) - dNonsoggiva) * calcoloPercentuale, 2)
                            .Item("rtp_compens") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_compens")) - dCompens) * calcoloPercentuale, 2)
                            .Item("rtp_altriprev") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_altriprev")) - dAltriprev) * calcoloPercentuale, 2)
                            .Item("rtp_7noncon") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7noncon")) - dNoncon) * calcoloPercentuale, 2)
                            .Item("rtp_7quopro") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7quopro")) - dQuopro) * calcoloPercentuale, 2)
                            .Item("rtp_7ritsos") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7ritsos")) - dRitsos) * calcoloPercentuale, 2)
                            .Item("rtp_7impenp") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7impenp")) - dImpenp) * calcoloPercentuale, 2)
                            .Item("rtp_7altsom") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7altsom")) - dAltsom) * calcoloPercentuale, 2)
                            .Item("rtp_7regtra") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7regtra")) - dRegtra) * calcoloPercentuale, 2)
                            .Item("rtp_7regsos") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7regsos")) - dRegsos) * calcoloPercentuale, 2)
                            .Item("rtp_7impopr") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7impopr")) - dImpopr) * calcoloPercentuale, 2)
                            .Item("rtp_7ritpre") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7ritpre")) - dRitpre) * calcoloPercentuale, 2)
                            .Item("rtp_7imppre") = Math.Round((NTSCDec(dtrRitenutModificabile("rt_7imppre")) - dImppre) * calcoloPercentuale, 2)
                            .Item("rtp_7alipre") = dtrRitenutModificabile("rt_7alipre")
                            ' "P" marks the row as a payment installment.
                            .Item("rtp_tipomov") = "P"
                            .Item("rtp_perrite") = dtrRitenutModificabile("rt_perrite")
                            .Item("rtp_percomp") = dtrRitenutModificabile("rt_percomp")
                            .Item("rtp_prperritedit") = dtrRitenutModificabile("rt_prperritedit")
                            .Item("rtp_prperriteper") = dtrRitenutModificabile("rt_prperriteper")
                            .Item("rtp_prpercomp") = dtrRitenutModificabile("rt_prpercomp")
                            .Item("rtp_conto") = dtrRitenutModificabile("rt_conto")

                            ' With bTotDoc, the paid amount is rebuilt from the prorated parts:
                            ' compens + nonsogg − altriprev + iva − withheld − prritenper +
                            ' nonsoggiva. Example: 500 + 0 − 0 + 110 − 100 − 0 + 0 = 510.
                            If bTotDoc Then
                                .Item("rtp_imppag") = Math.Round(NTSCDec(.Item("rtp_compens")) + NTSCDec(.Item("rtp_nonsogg")) - NTSCDec(.Item("rtp_altriprev")) + NTSCDec(.Item("rtp_iva")) - NTSCDec(.Item("rtp_impritenut")) - NTSCDec(.Item("rtp_prritenper")) + NTSCDec(.Item("rtp_nonsoggiva")), 2)
                            End If

                            ' Cleared before dtrRt is used again.
                            dtrRt.Clear()
                        Else

                            'Recupero dalla tabella RITENUT
                            dtrRitenuta = dsShared.Tables("RITENUT").Select("rt_datreg = " + CDataSQL(strDatreg) + " AND rt_numreg = " + lNumeroReg.ToString() + " AND rt_rigareg = " + nRigar.ToString())
                            dtrRitenutModificabile = dtrRitenuta(0)
                            ' Earlier payments are not subtracted on this path: ratio = dImporto /
                            ' rt_totdoc. Example: 250 / 1000 = 0.25, so withheld 200 → 50. A zero
                            ' rt_totdoc throws DivideByZeroException, which the Catch block
                            ' handles.
                            calcoloPercentuale = dImporto / NTSCDec(dtrRitenutModificabile("rt_totdoc"))
                            .Item("rtp_progr") = dtrRitenutModificabile("rt_progr")
                            .Item("rtp_numrata") = nNumeroRata
                            .Item("rtp_imppag") = dImporto
                            .Item("rtp_datpag") = NTSCDate(strDatreg)
                            .Item("rtp_impritenut") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_ritenut")) * calcoloPercentuale, 2)
                            .Item("rtp_prritendit") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_prritenutdit")) * calcoloPercentuale, 2)
                            .Item("rtp_prritenper") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_prritenutper")) * calcoloPercentuale, 2)
                            .Item("rtp_datscad") = NTSCDate(strScadenzaGrouped)
                            .Item("rtp_prdatscad") = NTSCDate(strScadenzaGrouped)
                            .Item("rtp_datreg") = NTSCDate(strDatreg)
                            .Item("rtp_numreg") = lNumeroReg
                            .Item("rtp_rigareg") = nRiga
                            .Item("rtp_7tipo") = dtrRitenutModificabile("rt_7tipo")
                            .Item("rtp_7seqfil") = dtrRitenutModificabile("rt_7seqfil")
                            .Item("rtp_7annoc") = dtrRitenutModificabile("rt_7annoc")
                            .Item("rtp_7cdcau") = dtrRitenutModificabile("rt_codtpco")
                            .Item("rtp_7cdtri") = dtrRitenutModificabile("rt_7cdtri")
                            .Item("rtp_7alicom") = dtrRitenutModificabile("rt_7alicom")
                            ' Same proportion applied to every amount column, each rounded to two
                            ' decimals.
                            .Item("rtp_7totfat") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7totfat")) * calcoloPercentuale, 2)
                            .Item("rtp_iva") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_iva")) * calcoloPercentuale, 2)
                            .Item("rtp_nonsogg") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_nonsogg")) * calcoloPercentuale, 2)
                            .Item("rtp_nonsoggiva") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_nonsoggiva")) * calcoloPercentuale, 2)
                            .Item("rtp_compens") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_compens")) * calcoloPercentuale, 2)
                            .Item("rtp_altriprev") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_altriprev")) * calcoloPercentuale, 2)
                            .Item("rtp_7noncon") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7noncon")) * calcoloPercentuale, 2)
                            .Item("rtp_7quopro") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7quopro")) * calcoloPercentuale, 2)
                            .Item("rtp_7ritsos") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7ritsos")) * calcoloPercentuale, 2)
                            .Item("rtp_7impenp") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7impenp")) * calcoloPercentuale, 2)
                            .Item("rtp_7altsom") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7altsom")) * calcoloPercentuale, 2)
                            .Item("rtp_7regtra") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7regtra")) * calcoloPercentuale, 2)
                            .Item("rtp_7regsos") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7regsos")) * calcoloPercentuale, 2)
                            .Item("rtp_7impopr") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7impopr")) * calcoloPercentuale, 2)
                            .Item("rtp_7ritpre") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7ritpre")) * calcoloPercentuale, 2)
                            .Item("rtp_7imppre") = Math.Round(NTSCDec(dtrRitenutModificabile("rt_7imppre")) * calcoloPercentuale, 2)
                            .Item("rtp_7alipre") = dtrRitenutModificabile("rt_7alipre")
                            .Item("rtp_tipomov") = "P"
                            .Item("rtp_perrite") = dtrRitenutModificabile("rt_perrite")
                            .Item("rtp_percomp") = dtrRitenutModificabile("rt_percomp")
                            .Item("rtp_prperritedit") = dtrRitenutModificabile("rt_prperritedit")
                            .Item("rtp_prperriteper") = dtrRitenutModificabile("rt_prperriteper")
                            .Item("rtp_prpercomp") = dtrRitenutModificabile("rt_prpercomp")
                            .Item("rtp_conto") = dtrRitenutModificabile("rt_conto")

                        End If
                    End With

                    'ACCEPT
                    dsShared.Tables("PAGCOMP").AcceptChanges()

                Else
                    'Inserisco la riga di pagamento senza riferimento alla ritenuta
                    dsShared.Tables("PAGCOMP").Rows.Add(dsShared.Tables("PAGCOMP").NewRow())
                    ' A payment row with no withholding link has key 0 and installment -1. The -1
                    ' makes the check at the start of the next call discard it.
                    With dsShared.Tables("PAGCOMP").Rows(dsShared.Tables("PAGCOMP").Rows.Count - 1)
                        .Item("codditt") = strDittaCorrente
                        .Item("rtp_datreg") = NTSCDate(strDatreg)
                        .Item("rtp_numreg") = lNumeroReg
                        .Item("rtp_rigareg") = nRiga
                        .Item("rtp_conto") = nRiteneta
                        .Item("rtp_progr") = 0
                        .Item("rtp_numrata") = -1
                        .Item("rtp_imppag") = dImporto
                        .Item("rtp_datpag") = NTSCDate(strDatreg)
                    End With

                    'ACCEPT
                    dsShared.Tables("PAGCOMP").AcceptChanges()

                    ' Ends here, so no totals are read and no balancing lines are written for this
                    ' case.
                    Return
                End If
            End If

            ' In the silent path, the totals come from the installment row just written for this
            ' line, instead of from a screen.
            If bCaricaDatiDaSchermata Then
                ' The line number comes from dtrRiga("pn_riga") here, while the installment row
                ' was keyed by nRiga.
                dtrRitenutSoloLettoGiaSpezzato = dsShared.Tables("PAGCOMP").Select("rtp_datreg = " + CDataSQL(strDatreg) + " AND rtp_numreg = " + lNumeroReg.ToString() + " AND rtp_rigareg = " + dtrRiga("pn_riga").ToString())
                If dtrRitenutSoloLettoGiaSpezzato.Length > 0 Then
                    ' Sets the year field to the year of the payment date stored on the row.
                    dtrRitenutSoloLettoGiaSpezzato(0)("rtp_7annoc") = NTSCDate(dtrRitenutSoloLettoGiaSpezzato(0)("rtp_datpag")).Year
                    ' These are class-level fields. The balancing lines below use dTotRitenuta770.
                    dTotRitenuta770 = NTSCDec(dtrRitenutSoloLettoGiaSpezzato(0)("rtp_impritenut"))
                    dTotEnasarco = NTSCDec(dtrRitenutSoloLettoGiaSpezzato(0)("rtp_prritendit"))
                    dTotContrpercip = NTSCDec(dtrRitenutSoloLettoGiaSpezzato(0)("rtp_prritenper"))
                End If

                'ACCEPT
                dsShared.Tables("PAGCOMP").AcceptChanges()
            Else
                'Gestione dell'EVENTO per i dati restituiti per la ritenuta
                evRitenut = New NTSEventArgs("VISRITPAG:", nRiga.ToString() & "|" & strDesconto & "|" & strDatreg & "|" & lNumeroReg)
                ' The payload is "line|description|date|registration". The reply must hold three
                ' '|'-separated amounts, read in order into the three total fields.
                ThrowRemoteEvent(evRitenut)
                dTotRitenuta770 = NTSCDec(evRitenut.RetValue.Split("|")(0))
                dTotEnasarco = NTSCDec(evRitenut.RetValue.Split("|")(1))
                dTotContrpercip = NTSCDec(evRitenut.RetValue.Split("|")(2))
            End If

            ' Balancing lines are written only for a positive withheld amount. A zero or negative
            ' total leaves PRINOT unchanged.
            If dTotRitenuta770 > 0 Then
                Dim dtrRitenutSoloLetto As DataTable = New DataTable
                ' Adds the two tag columns on first use. They mark the generated lines so a later
                ' call can find and replace them.
                If Not dsShared.Tables("PRINOT").Columns.Contains("xx_codriten") Then
                    dsShared.Tables("PRINOT").Columns.Add("xx_codriten", GetType(Integer))
                End If
                If Not dsShared.Tables("PRINOT").Columns.Contains("xx_rigariten") Then
                    dsShared.Tables("PRINOT").Columns.Add("xx_rigariten", GetType(Integer))
                End If
                ' A key found in this call is stored on the journal row. When the key is 0 (the
                ' existing row was kept), it is read back from the tag an earlier call stored.
                ' Example: first call stores 45, and a later call with nProgr 0 gets 45.
                If nProgr <> 0 Then
                    dtrRiga("xx_codriten") = nProgr
                Else
                    nProgr = NTSCInt(dtrRiga("xx_codriten"))
                End If
                ' rt_7tipo "1" selects the first account pair, any other value the second. If the
                ' chosen withholding account is 0, it is derived from tb_contrerar and tb_conerar.
                ' The transit account has no such fallback.
                oCldIedf.GetRitenutDaContabilizzare(nProgr, dtrRitenutSoloLetto, strDittaCorrente)
                Dim nContoRit As Integer = 0
                Dim nContoTransitoRit As Integer = 0
                If dtrRitenutSoloLetto.Rows.Count > 0 Then
                    If NTSCStr(dtrRitenutSoloLetto.Rows(0)("rt_7tipo")) = "1" Then
                        nContoRit = nContoAutonomi
                        nContoTransitoRit = nContoTransitoRitenuteAutonomi
                    Else
                        nContoRit = nContoProvvigioni
                        nContoTransitoRit = nContoTransitoRitenuteProvvigioni
                    End If
                    If nContoRit = 0 Then
                        nContoRit = oCldIedf.TrovaContoDaContrEConto(strDittaCorrente, NTSCInt(dtrRitenutSoloLetto.Rows(0)("tb_contrerar")), NTSCInt(dtrRitenutSoloLetto.Rows(0)("tb_conerar")))
                    End If
                End If

                Dim bPresenzaContoProvv As Boolean
                Dim bPresenzaContoTransito As Boolean

                'Verifica dei conti già usati nella registrazione indicata sulla ritenuta
                bPresenzaContoProvv = oCldIedf.VerificaEsistenzaContoNellElencoContiUsatiInPrinotDellaRegistrIndicataSuRitenut(nProgr, nContoRit, strDittaCorrente)
                bPresenzaContoTransito = oCldIedf.VerificaEsistenzaContoNellElencoContiUsatiInPrinotDellaRegistrIndicataSuRitenut(nProgr, nContoTransitoRit, strDittaCorrente)

                ' Two posting schemes. The transit scheme always adds a credit line on the
                ' withholding account and a debit line on the transit account. The direct scheme
                ' adds its two lines only when the withholding account is set and not already
                ' used.
                If bContoTransitoRitenute Then

                    'Rimuovo i legs precedenti relativi a questa ritenuta e a questa riga
                    While dsShared.Tables("PRINOT").Select("xx_codriten = " & nProgr & " AND xx_rigariten = " & dtrRiga("pn_riga").ToString() & " AND pn_numreg = " & dtrRiga("pn_numreg").ToString() & " AND pn_datreg = " & CStrSQL(dtrRiga("pn_datreg"))).Length > 0
                        dsShared.Tables("PRINOT").Select("xx_codriten = " & nProgr & " AND xx_rigariten = " & dtrRiga("pn_riga").ToString() & " AND pn_numreg = " & dtrRiga("pn_numreg").ToString() & " AND pn_datreg = " & CStrSQL(dtrRiga("pn_datreg")))(0).Delete()
                    End While

                    'ACCEPT
                    dsShared.Tables("PRINOT").AcceptChanges()

                    '-----------------------------------------------------
                    'Riga del conto ritenuta in avere
                    '-----------------------------------------------------
                    dsShared.Tables("PRINOT").Rows.Add(New Object() {})

                    ' Fills the last row column by column. Columns not named in a Case are copied
                    ' from the lowest-numbered line of the registration with pn_scadenz = 'N'.
                    ' Indexing (0) throws if no such line exists.
                    For Each col As DataColumn In dsShared.Tables("PRINOT").Columns
                        Select Case col.ColumnName.ToLower
                            Case "xx_codriten"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nProgr
                            Case "xx_rigariten"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrRiga("pn_riga")
                            Case "pn_riga"
                                ' The line number is one more than the highest pn_riga in the same
                                ' registration, e.g. 7 → 8.
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = NTSCInt(dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString(), "pn_riga desc")(0).Item("pn_riga")) + 1
                            ' Empty case so the Case Else copy does not overwrite amounts already
                            ' set under pn_darave, whatever the column order.
                            Case "pn_importo", "pn_dare", "pn_avere"
                                'Impostati insieme a pn_darave
                            Case "pn_darave"
                                ' Credit line: pn_importo holds the negative amount. Example: 200
                                ' → importo −200, dare 0, avere 200.
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "A"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = -1 * dTotRitenuta770
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = 0
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = dTotRitenuta770
                            Case "xx_line"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = ""
                            ' Empty case: xx_controp is left unset rather than copied.
                            Case "xx_controp"
                            Case "pn_controp"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nContoTransitoRit
                            Case "pn_conto"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nContoRit
                            Case "xx_conto"
                                Dim dtrTemp As New DataTable
                                ' The description stays unset if the ANAGRA lookup fails or
                                ' returns no rows.
                                If oCldIedf.ValCodiceDb(NTSCStr(nContoRit), strDittaCorrente, "ANAGRA", "N", "", dtrTemp, "", "", "") AndAlso Not dtrTemp Is Nothing AndAlso dtrTemp.Rows.Count > 0 Then
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrTemp.Rows(0)("an_descr1")
                                End If
                            Case Else
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_scadenz='N'", "pn_riga asc")(0).Item(col.ColumnName)
                        End Select
                    Next

                    '------------------------------------------------
                    'Riga del conto transitorio in dare
                    '------------------------------------------------
                    dsShared.Tables("PRINOT").Rows.Add(New Object() {})

                    ' Mirror of the line above, with the account and contra account swapped. The
                    ' flag columns are reset explicitly so flags copied from the source line do
                    ' not carry over.
                    For Each col As DataColumn In dsShared.Tables("PRINOT").Columns
                        Select Case col.ColumnName.ToLower
                            Case "xx_codriten"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nProgr
                            Case "xx_rigariten"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrRiga("pn_riga")
                            Case "pn_riga"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = NTSCInt(dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString(), "pn_riga desc")(0).Item("pn_riga")) + 1
                            Case "pn_importo", "pn_dare", "pn_avere"
                                'Impostati insieme a pn_darave
                            Case "pn_darave"
                                ' Debit line: 200 → importo 200, dare 200, avere 0.
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "D"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = dTotRitenuta770
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = dTotRitenuta770
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = 0
                            Case "xx_spezzascad"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "N"
                            Case "xx_line"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = ""
                            Case "xx_flagritenuta"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = " "
                            Case "xx_flagnotula"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "N"
                            Case "xx_ivadifferita"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "N"
                            Case "xx_controp"
                            Case "pn_controp"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nContoRit
                            Case "pn_conto"
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nContoTransitoRit
                            Case "xx_conto"
                                Dim dtrTemp As New DataTable
                                If oCldIedf.ValCodiceDb(NTSCStr(nContoTransitoRit), strDittaCorrente, "ANAGRA", "N", "", dtrTemp, "", "", "") AndAlso Not dtrTemp Is Nothing AndAlso dtrTemp.Rows.Count > 0 Then
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrTemp.Rows(0)("an_descr1")
                                End If
                            Case Else
                                dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_scadenz='N'", "pn_riga asc")(0).Item(col.ColumnName)
                        End Select
                    Next

                Else

                    'Rimuovo i legs precedenti relativi a questa ritenuta e a questa riga
                    While dsShared.Tables("PRINOT").Select("xx_codriten = " & nProgr & " AND xx_rigariten = " & dtrRiga("pn_riga").ToString() & " AND pn_numreg = " & dtrRiga("pn_numreg").ToString() & " AND pn_datreg = " & CStrSQL(dtrRiga("pn_datreg"))).Length > 0
                        ' Same removal loop as in the transit scheme, run before the direct lines
                        ' are rebuilt.
                        dsShared.Tables("PRINOT").Select("xx_codriten = " & nProgr & " AND xx_rigariten = " & dtrRiga("pn_riga").ToString() & " AND pn_numreg = " & dtrRiga("pn_numreg").ToString() & " AND pn_datreg = " & CStrSQL(dtrRiga("pn_datreg")))(0).Delete()
                    End While

                    'ACCEPT
                    dsShared.Tables("PRINOT").AcceptChanges()

                    ' Both operands are evaluated. With no withholding account, or one already
                    ' used in that registration, only the removal above takes effect.
                    If nContoRit > 0 And Not bPresenzaContoProvv Then
                        '------------------------------------------------------------------------------------
                        'Riga del conto ritenuta, con il segno della prima riga senza scadenza
                        '------------------------------------------------------------------------------------
                        dsShared.Tables("PRINOT").Rows.Add(New Object() {})

                        For Each col As DataColumn In dsShared.Tables("PRINOT").Columns
                            Select Case col.ColumnName.ToLower
                                Case "xx_codriten"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nProgr
                                Case "xx_rigariten"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrRiga("pn_riga")
                                Case "pn_riga"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = NTSCInt(dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString(), "pn_riga desc")(0).Item("pn_riga")) + 1
                                Case "pn_importo", "pn_dare", "pn_avere"
                                    'Impostati insieme a pn_darave
                                Case "pn_darave"
                                    ' The sign comes from the lowest-numbered line with pn_scadenz
                                    ' = 'N'. "A" gives a credit (negative importo), any other
                                    ' value a debit.
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_scadenz='N'", "pn_riga asc")(0).Item(col.ColumnName)
                                    If dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName).ToString() = "A" Then
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = -1 * dTotRitenuta770
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = 0
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = dTotRitenuta770
                                    Else
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = dTotRitenuta770
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = dTotRitenuta770
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = 0
                                    End If
                                Case "xx_controp"
                                Case "pn_controp"
                                    ' The contra account is copied from the payment line itself,
                                    ' selected by its pn_riga.
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_riga=" + NTSCInt(dtrRiga("pn_riga")).ToString(), "")(0).Item(col.ColumnName)
                                Case "pn_conto"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nContoRit
                                Case "xx_line"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = ""
                                Case "xx_conto"
                                    'Recupero la descrizione del conto ritenuta
                                    Dim dtrTemp As New DataTable
                                    If oCldIedf.ValCodiceDb(NTSCStr(nContoRit), strDittaCorrente, "ANAGRA", "N", "", dtrTemp, "", "", "") AndAlso Not dtrTemp Is Nothing AndAlso dtrTemp.Rows.Count > 0 Then
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrTemp.Rows(0)("an_descr1")
                                    End If
                                Case Else
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_scadenz='N'", "pn_riga asc")(0).Item(col.ColumnName)
                            End Select
                        Next

                        '------------------------------------------------------------------------------------
                        'Contropartita sul conto della riga di pagamento, con il segno di quella riga
                        '------------------------------------------------------------------------------------
                        dsShared.Tables("PRINOT").Rows.Add(New Object() {})

                        ' Every column of this line not named in a Case is copied from the payment
                        ' line rather than from the first line without a due date.
                        For Each col As DataColumn In dsShared.Tables("PRINOT").Columns
                            Select Case col.ColumnName.ToLower
                                Case "xx_codriten"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nProgr
                                Case "xx_rigariten"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dtrRiga("pn_riga")
                                Case "pn_riga"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = NTSCInt(dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString(), "pn_riga desc")(0).Item("pn_riga")) + 1
                                Case "pn_importo", "pn_dare", "pn_avere"
                                    'Impostati insieme a pn_darave
                                Case "pn_darave"
                                    ' The sign follows the payment line. Example: payment line "D"
                                    ' and first line without a due date "A" give a withholding
                                    ' line with avere 200 and this line with dare 200.
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_riga=" + NTSCInt(dtrRiga("pn_riga")).ToString(), "")(0).Item(col.ColumnName)
                                    If dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName).ToString() = "A" Then
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = -1 * dTotRitenuta770
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = 0
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = dTotRitenuta770
                                    Else
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_importo") = dTotRitenuta770
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_dare") = dTotRitenuta770
                                        dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item("pn_avere") = 0
                                    End If
                                Case "xx_spezzascad"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "N"
                                Case "xx_line"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = ""
                                Case "xx_flagritenuta"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = " "
                                Case "xx_flagnotula"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "N"
                                Case "xx_ivadifferita"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = "N"
                                Case "xx_controp"
                                Case "pn_controp"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = nContoRit
                                Case "pn_conto"
                                    ' Account and description come from the payment line. The
                                    ' contra account points at the withholding account.
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_riga=" + NTSCInt(dtrRiga("pn_riga")).ToString(), "")(0).Item(col.ColumnName)
                                Case "xx_conto"
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_riga=" + NTSCInt(dtrRiga("pn_riga")).ToString(), "")(0).Item(col.ColumnName)
                                Case Else
                                    dsShared.Tables("PRINOT").Rows(dsShared.Tables("PRINOT").Rows.Count - 1).Item(col.ColumnName) = dsShared.Tables("PRINOT").Select("pn_datreg=" + CDataSQL(NTSCDate(dtrRiga("pn_datreg"))) + " AND pn_numreg=" + NTSCInt(dtrRiga("pn_numreg")).ToString() + " AND pn_riga=" + NTSCInt(dtrRiga("pn_riga")).ToString(), "")(0).Item(col.ColumnName)
                            End Select
                        Next

                    End If

                End If

            End If

            ' Both conditions are checked as exact string matches. Only then does
            ' CreaScadenzaFittizia receive the journal row.
            If (dtrRiga("xx_flagnotula").ToString = "S") And (dtrRiga("xx_errore").ToString() = "errore - scadenza non rilevata") Then
                'Creo la scadenza fittizia
                CreaScadenzaFittizia(dtrRiga)
            End If

        Catch exError As Exception
            ' The error text includes the raw xx_line of the row being processed.
            Dim strError As String = oApp.Tr(Me, 128759032637712300, "elaborando il record '|" & NTSCStr(dtrRiga("xx_line")) & "|'")
            ' GestErrorCallThrow decides between rethrowing as NTSException and raising a remote
            ' event. In the event case the method returns normally.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exError, Me, strError, oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exError, Me, strError, oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

End Class
