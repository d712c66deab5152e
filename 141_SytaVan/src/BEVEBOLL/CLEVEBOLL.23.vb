' Runs the pre-save checks that compare the current document's detail rows and linked processing
' rows against production orders, contrasting partial ("C") with closing ("S") evasion. The checks
' read the shared tables dttEC, dttECIMP, dttLAVCENT and dttET. They regroup dttLAVCENT into the
' scratch table dttAppoggio several times and ask oCldBoll for the reference quantities and times,
' passing document number 0 when bNew is set. Warnings go out as MSG_CANCOK events that the user
' may override, while blocking errors go out as plain events and end the check with False. True
' comes back only when every stage passes in turn.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BUILDSQL

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Test Pre salvataggio"

    ''' <summary>
    ''' Returns True when the document may be saved. The stages run in a fixed order, and the first
    ''' blocking error or CANCEL answer skips the rest. An exception goes to GestErr, and because
    ''' the Catch has no Return, the function then yields the default False.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckEvasioneSaldo2() As Boolean
        Dim dr1() As DataRow = Nothing
        Dim drv() As DataRow = Nothing
        Dim e As NTSEventArgs = Nothing
        Dim oCLEGROUPBY As New CLEGROUPBY
        Dim dttAppoggio As New DataTable
        Dim dtQuaes As New DataTable
        ' The four ...ContoLav values are output arguments of the oCldBoll lookups. They are added
        ' back into the differences only when the document already exists (bNew False).
        Dim dQuantContoLav As Decimal = 0
        Dim dQuascartContoLav As Decimal = 0
        Dim dTempContoLav As Decimal = 0
        Dim dTesContoLav As Decimal = 0
        Dim dTotQuaEva As Decimal = 0
        Dim dTotquascarEva As Decimal = 0
        Dim dTotTempEva As Decimal = 0
        Dim dTotTesEva As Decimal = 0
        Dim nCont = 0
        ' Reset for each load-row group in the last stage. It can only relax the time check, never
        ' the quantity check.
        Dim bTolleranza As Boolean = False
        Dim dDiffTempoOrainCentesimi As Decimal = 0
        Try
            '------------------------------------
            ' controllo dettagli
            '------------------------------------
            If Not bModTCO Then
                '----------------------------------------------------
                'Caso Conto (Carico di produzione)
                '----------------------------------------------------
                dr1 = dttEC.Select("ec_salcon = 'C' AND ec_ornum > 0")
                ' Runs only when bModTCO is False. A warning is raised when a closing row in
                ' dttECIMP points back, through ec_prriga, to a partial detail row linked to an
                ' order.
                For Each dr2 As DataRow In dr1
                    drv = dttECIMP.Select("ec_salcon = 'S' AND ec_ornum > 0 AND ec_prriga = " & NTSCInt(dr2("ec_riga")).ToString)
                    ' Uses And rather than AndAlso, so both sides are evaluated.
                    ' bNpienpSaltaControlli set to True suppresses this warning. Only the first
                    ' match, drv(0), is named in the message.
                    If drv.Length > 0 And bNpienpSaltaControlli = False Then
                        e = New NTSEventArgs("MSG_CANCOK", oApp.Tr(Me, 128668207093906250, "Controllo evasione Ordini di Produzione:" & vbCrLf & "La riga |" & drv(0)("ec_riga").ToString & "| dello SCARICO DI PRODUZIONE" & vbCrLf & "è evasa a SALDO," & vbCrLf & "mentre la riga |" & dr2("ec_riga").ToString & "|" & vbCrLf & "del CARICO DI PRODUZIONE N°|" & NTSCStr(dr2("ec_numdoc")) & IIf(NTSCStr(dr2("ec_serie")).Trim <> "", "/" & NTSCStr(dr2("ec_serie")).Trim, "").ToString & "|del |" & NTSCStr(dr2("ec_anno")) & "|" & vbCrLf & "(a cui è collegata) è evasa in CONTO." & vbCrLf & vbCrLf & "Premere SALVA per proseguire comunque" & vbCrLf & "o ANNULLA per annullare il salvataggio."))
                        ThrowRemoteEvent(e)
                        ' Any answer other than CANCEL moves on to the next partial row.
                        If e.RetValue = "CANCEL" Then
                            Return False
                        End If
                    End If
                Next
            End If
            '----------------------------------------------------
            'Caso Saldo (Scarico di produzione)
            '----------------------------------------------------
            dr1 = dttEC.Select("ec_salcon = 'S' AND ec_ornum > 0")
            Dim intOccorrenze As Integer
            For Each dr2 In dr1
                ' Sorting by the order keys and then by ec_salcon descending places "S" rows ahead
                ' of the "C" rows of the same order line, because "S" sorts after "C".
                drv = dttECIMP.Select("ec_ornum > 0 AND ec_prriga = " & NTSCInt(dr2("ec_riga")).ToString, "ec_oranno, ec_orserie, ec_ornum, ec_orriga, ec_salcon DESC")
                If drv.Length > 0 Then
                    intOccorrenze = drv.Length - 1
                    For nCont = 0 To intOccorrenze
                        ' Example: rows for order line A sorted as S, C, C both have a same-line
                        ' predecessor, so both C rows are skipped. A line whose rows start with C,
                        ' and so has no closing row, triggers the warning once for its first row.
                        If drv(nCont)("ec_salcon").ToString = "C" Then
                            'controllo movimenti a saldo successivi a movimenti-conto. non ci devono essere.
                            If nCont > 0 Then
                                ' The predecessor test also compares ec_ortipo, which is not part
                                ' of the sort order.
                                If (NTSCInt(drv(nCont)("ec_ornum")) = NTSCInt(drv(nCont - 1)("ec_ornum"))) And (NTSCInt(drv(nCont)("ec_oranno")) = NTSCInt(drv(nCont - 1)("ec_oranno"))) And (NTSCInt(drv(nCont)("ec_orriga")) = NTSCInt(drv(nCont - 1)("ec_orriga"))) And (NTSCStr(drv(nCont)("ec_orserie")) = NTSCStr(drv(nCont - 1)("ec_orserie"))) And (NTSCStr(drv(nCont)("ec_ortipo")) = NTSCStr(drv(nCont - 1)("ec_ortipo"))) Then
                                    Continue For
                                End If
                            End If
                            ' CANCEL aborts the save. Any other answer continues with the
                            ' remaining rows.
                            e = New NTSEventArgs("MSG_CANCOK", oApp.Tr(Me, 128668207112656250, "Controllo evasione ordini di produzione:" & vbCrLf & "La riga |" & drv(nCont)("ec_riga").ToString & "| dello SCARICO DI PRODUZIONE" & vbCrLf & "è evasa IN CONTO," & vbCrLf & "mentre la riga |" & dr2("ec_riga").ToString & "|del CARICO DI PRODUZIONE N°|" & NTSCStr(dr2("ec_numdoc")) & IIf(NTSCStr(dr2("ec_serie")).Trim <> "", "/" & NTSCStr(dr2("ec_serie")).Trim, "").ToString & "| del |" & NTSCStr(dr2("ec_anno")) & "|" & vbCrLf & "(a cui è collegata) è evasa A SALDO." & vbCrLf & vbCrLf & "Premere SALVA per proseguire comunque" & vbCrLf & "o ANNULLA per annullare il salvataggio."))
                            ThrowRemoteEvent(e)
                            If e.RetValue = "CANCEL" Then
                                Return False
                            End If
                        End If
                    Next
                End If
            Next
            '------------------------------------------------
            'CONTROLLO SU PIU' MOVIMENTI AD EVADERE A SALDO.
            '------------------------------------------------
            dttAppoggio.Clear()
            ' Keeps only rows with lce_flevas "S" and groups them per order type, year, series,
            ' number, line and phase. Each count is therefore the number of closing rows for one
            ' phase. A False from NTSGroupBy ends the check.
            If Not oCLEGROUPBY.NTSGroupBy(dttLAVCENT, dttAppoggio, ("Min(lce_ortipo) AS Tipo, " & "Min(lce_oranno), " & "Min(lce_orserie) AS Serie, " & "Min(lce_ornum) AS Num, " & "Min(lce_orriga) AS Riga, " & "Min(lce_orfase) AS Fase, " & "Min(lce_flevas), " & "Count(lce_ortipo) AS NumDuplicati, " & "Min(lce_riga) AS RigaT, " & "Min(lce_rigaa) AS Rigaa, count(lce_flevas) as CountDuplicati "), "lce_flevas='S'", "lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, lce_flevas") Then
                Return False
            End If
            ' Example: two rows both flagged "S" for the same phase of the same order line give
            ' NumDuplicati 2, which fails. Only the first failing group is reported, and the user
            ' cannot override it.
            dr1 = dttAppoggio.Select("NumDuplicati > 1 AND CountDuplicati > 1")
            If dr1.Length > 0 Then
                e = New NTSEventArgs("", oApp.Tr(Me, 128668209709375000, "La fase |" & dr1(0)("FASE").ToString & "| dell'ATTIVITA' n° |" & dr1(0)("num").ToString & "|, riga |" & dr1(0)("RIGA").ToString & "|, è stata evasa a saldo |" & dr1(0)("NumDuplicati").ToString & "| volte nelle LAVORAZIONI COLLEGATE associato alla riga di carico n° |" & dr1(0)("RigaT").ToString & "|. E' possibile evadere solo una volta a saldo."))
                ThrowRemoteEvent(e)
                Return False
            End If
            '----------------------------------------------
            ' RIGHE DI CARICO E SCARICO A SALDO TOTALMENTE 
            ' EVASE, MA CON MOVIMENTI DI CARICO COLLEGATI PIU' 
            ' BASSI RISPETTO QUELLI EFFETTIVI SULLE LAVORAZIONI
            ' MA CONSUNTIVATE 
            '----------------------------------------------
            dttAppoggio.Clear()
            ' Regroups every order-linked processing row per phase, summing good and scrap
            ' quantities. Max(lce_flevas) yields "S" if any row in the group is closing, and "C"
            ' only when none is.
            If Not oCLEGROUPBY.NTSGroupBy(dttLAVCENT, dttAppoggio, "lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, Sum(lce_qtaes) AS QuantBuonaEva, Sum(lce_qtascart) AS QuantScartEva, Min(lce_riga) AS RigaT, Min(lce_rigaa) AS Rigaa, Max(lce_flevas) AS Salcon", "lce_ornum > 0", "lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase") Then
                Return False
            End If
            For Each drGrp As DataRow In dttAppoggio.Rows
                Dim dEsis As Decimal = 0
                ' Looks up the reference quantity for the phase. dtQuaes receives the QuantDiff
                ' row, and dQuantContoLav receives the amount added back for an existing document.
                If Not oCldBoll.GetQuaevaAttivit(strDittaCorrente, dttET.Rows(0)("et_tipork").ToString, NTSCInt(dttET.Rows(0)("et_anno")), dttET.Rows(0)("et_serie").ToString, NTSCInt(IIf(bNew, 0, dttET.Rows(0)("et_numdoc"))), drGrp("lce_ortipo").ToString, NTSCInt(drGrp("lce_oranno")), drGrp("lce_orserie").ToString, NTSCInt(drGrp("lce_ornum")), NTSCInt(drGrp("lce_orriga")), NTSCInt(drGrp("lce_orfase")), dQuantContoLav, dEsis, dtQuaes) Then
                    Return False
                End If
                '-----------------------------------------------------------
                If dtQuaes.Rows.Count > 0 Then
                    ' Remaining quantity is QuantDiff minus this document's good plus scrap.
                    ' Example: QuantDiff 10, good 7 and scrap 3 give 0, so a phase still marked
                    ' "C" must be closed.
                    dTotQuaEva = NTSCDec(dtQuaes.Rows(0)("QuantDiff")) - (NTSCDec(drGrp("QuantBuonaEva")) + NTSCDec(drGrp("QuantScartEva")))
                    ' For a saved document, dQuantContoLav is added back before the sign test.
                    If Not bNew Then
                        dTotQuaEva += dQuantContoLav
                    End If
                    '-----------------------------------------
                    'CONTROLLO CHE LA RIGA SIA CHIUSA E CONTO, 
                    'MA TOTALE CONSUNTIVATO MINORE DEL CONSUNTIVATO
                    '------------------------------------------
                    If dTotQuaEva <= 0 And NTSCStr(drGrp("Salcon")) = "C" Then
                        'AVANZAMENTI DI LAVORAZIONI COLLEGATI, NELLE LAV. COLLEGAT è MENU
                        If bNpienpSaltaControlli Then
                            ' When bNpienpSaltaControlli is set, the first dttLAVCENT row of that
                            ' phase is flagged "S" instead of raising an error. String keys go
                            ' through CStrSQL to build the filter. The group came from dttLAVCENT,
                            ' so at least one row matches.
                            dttLAVCENT.Select("lce_ortipo = " & CStrSQL(drGrp("lce_ortipo")) & "" & " AND lce_oranno = " & drGrp("lce_oranno").ToString _
                                              & " AND lce_orserie = " & CStrSQL(drGrp("lce_orserie")) & " AND lce_ornum = " & drGrp("lce_ornum").ToString _
                                              & " AND lce_orriga = " & drGrp("lce_orriga").ToString _
                                             & " AND lce_orfase = " & drGrp("lce_orfase").ToString)(0)("lce_flevas") = "S"
                        Else
                            ' Blocking. The difference is negated for display, so dTotQuaEva -2
                            ' shows as 2, formatted with oApp.FormatQta.
                            e = New NTSEventArgs("", oApp.Tr(Me, 128668224471250000, "E' obbligatorio evadere a saldo la fase |" & drGrp("lce_orfase").ToString & "|, riga |" & drGrp("lce_orriga").ToString & "| dell'ATTIVITA' n° |" & drGrp("lce_ornum").ToString & "|, nelle LAVORAZIONI associato alla riga n° |" & drGrp("RigaT").ToString & "| del carico, in quanto la quantità lavorata (buona + scartata) è uguale o supera quella originariamente preventivata (differenza |" & (dTotQuaEva * -1).ToString(oApp.FormatQta) & "|)."))
                            ThrowRemoteEvent(e)
                            Return False
                        End If
                    End If
                End If
            Next
            '-------------------------------------------------
            'CONTROLLO SUI TEMPI: SOMMA TEMPI CONSUNTIVATI IN LAVORAZIONI COLLEGATE
            'NON DEVE ESSERE MINORE DI QUELLA DI CARICO.
            '-------------------------------------------------
            dttAppoggio.Clear()
            ' The final stage groups rows by the load document row they came from (the lce_g...
            ' keys, line and progressive). It sums both quantities and both time fields.
            If Not oCLEGROUPBY.NTSGroupBy(dttLAVCENT, dttAppoggio, "lce_gtipork, lce_ganno, lce_gserie, lce_gnumdoc, lce_griga, lce_grigaa, Sum(lce_qtaes) AS QuaEva, Sum(lce_qtascart) AS QuascaEva, Sum(lce_tempatte) AS TattEva, Sum(lce_tempese) AS TeseEva", "lce_gnumdoc > 0", "lce_gtipork, lce_ganno, lce_gserie, lce_gnumdoc, lce_griga, lce_grigaa") Then
                Return False
            End If
            For Each drGrp As DataRow In dttAppoggio.Rows
                'DA RIGA CARICO A RIGA SCARICO, CONTROLLO TEMPI E QUANTITA'.
                bTolleranza = False
                ' Fills dtQuaes with the reference values QuaDiff, QuascaDiff, TattDiff and
                ' TeseDiff for that load row. It also sets the four ...ContoLav outputs.
                If Not oCldBoll.GetQuaevaLavcentG(strDittaCorrente, dttET.Rows(0)("et_tipork").ToString, NTSCInt(dttET.Rows(0)("et_anno")), dttET.Rows(0)("et_serie").ToString, NTSCInt(IIf(bNew, 0, dttET.Rows(0)("et_numdoc"))), drGrp("lce_gtipork").ToString, NTSCInt(drGrp("lce_ganno")), drGrp("lce_gserie").ToString, NTSCInt(drGrp("lce_gnumdoc")), NTSCInt(drGrp("lce_griga")), NTSCInt(drGrp("lce_grigaa")), dtQuaes, dQuantContoLav, dQuascartContoLav, dTempContoLav, dTesContoLav) Then
                    Return False
                End If
                If dtQuaes.Rows.Count > 0 Then
                    dTotQuaEva = NTSCDec(dtQuaes.Rows(0)("QuaDiff")) - NTSCDec(drGrp("QUAEVA"))
                    dTotquascarEva = NTSCDec(dtQuaes.Rows(0)("QuascaDiff")) - NTSCDec(drGrp("QuascaEva"))
                    ' Both time differences are rounded to 4 decimals with ArrDbl before the sign
                    ' tests below.
                    dTotTempEva = ArrDbl(NTSCDec(dtQuaes.Rows(0)("TattDiff")) - NTSCDec(drGrp("TattEva")), 4)
                    dTotTesEva = ArrDbl(NTSCDec(dtQuaes.Rows(0)("TeseDiff")) - NTSCDec(drGrp("TeseEva")), 4)
                    ' For a saved document, all four ...ContoLav values are added back.
                    If Not bNew Then
                        dTotQuaEva = dTotQuaEva + dQuantContoLav
                        dTotquascarEva = dTotquascarEva + dQuascartContoLav
                        dTotTempEva = dTotTempEva + dTempContoLav
                        dTotTesEva = dTotTesEva + dTesContoLav
                    End If
                    '----------------------------------------------------------------------------------------------------------------------
                    'FS 701: Esempio: in una riga di carico, creo 2 righe a saldo. Con poca tolleranza nei tempi della maschera LoopEditTemp()
                    'non accettiamo il salvataggio. Pertanto inserisco al prossimo salvataggio tutti i tempi della maschera a 0, in modo tale 
                    'da essere sia minori che maggiori.
                    '--------------------------------
                    'Soglia di tolleranza
                    If dTollAvlava > 0 Then
                        ' Tolerance is considered only when dTollAvlava is positive and some time
                        ' difference is negative. Both absolute differences must fit the
                        ' threshold. Example: with a threshold of 0.5, differences -0.3 and -0.4
                        ' pass, but -0.3 and 0.7 do not and the save is blocked.
                        If dTotTempEva < 0 Or dTotTesEva < 0 Then
                            ' dTollAvlava is converted with ConvOra60Ora100, using
                            ' oApp.NDecSuTempiDiba decimals, before it is compared with the time
                            ' differences.
                            dDiffTempoOrainCentesimi = ConvOra60Ora100(dTollAvlava, oApp.NDecSuTempiDiba)
                            If Math.Abs(dTotTempEva) <= dDiffTempoOrainCentesimi And Math.Abs(dTotTesEva) <= dDiffTempoOrainCentesimi Then
                                bTolleranza = True
                            End If
                        End If
                    End If
                    '----------------------------------------------------------------------------------------------------------------------

                    If Not bTolleranza Then
                        ' Without tolerance, any negative time difference blocks the save.
                        If dTotTempEva < 0 Or dTotTesEva < 0 Then
                            e = New NTSEventArgs("", oApp.Tr(Me, 128668239501406250, "I tempi indicati nelle LAVORAZIONI superano quelli indicati originariamente nell'AVANZAMENTO DI LAVORAZIONE n° |" & drGrp("lce_gnumdoc").ToString & "|, Riga |" & drGrp("lce_griga").ToString & "|, Progr. |" & drGrp("lce_grigaa").ToString & "|"))
                            ThrowRemoteEvent(e)
                            Return False
                        End If
                    End If
                    ' Quantities get no tolerance, so a negative good or scrap difference always
                    ' blocks.
                    If dTotQuaEva < 0 Or dTotquascarEva < 0 Then
                        e = New NTSEventArgs("", oApp.Tr(Me, 132360842890298086, "Le quantità indicate nelle LAVORAZIONI superano quelli indicate originariamente nell'AVANZAMENTO DI LAVORAZIONE n° |" & drGrp("lce_gnumdoc").ToString & "|, Riga |" & drGrp("lce_griga").ToString & "|, Progr. |" & drGrp("lce_grigaa").ToString & "|"))
                        ThrowRemoteEvent(e)
                        Return False
                    End If

                End If
            Next
            ' Reached only when no stage returned early.
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit path, including the early returns, so both scratch tables are
            ' left empty.
            dtQuaes.Clear()
            dttAppoggio.Clear()
        End Try
    End Function
#End Region

End Class
