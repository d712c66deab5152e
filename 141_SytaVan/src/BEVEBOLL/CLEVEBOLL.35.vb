' Rebuilds, for one outgoing document, the in-memory table dttMOVCLA that links document lines to
' the incoming load movements they consume or create. It runs in stages, in order: it drops old
' links, returns early when no relevant line exists, allocates returned articles against the load
' each line references, allocates phase lines against loads found by article, phase and commessa,
' and finally writes one-to-one links for causal types K and F. Data flows from dttEC through a
' grouping helper and the oCldBoll query methods into the scratch tables dtAppo1 to dtAppo4, which
' every stage reuses and which are cleared between stages and in Finally. Each need is covered
' greedily from query rows in the order they arrive, and shortfalls or article mismatches are
' raised through ThrowRemoteEvent as a blocking message or a yes/no question depending on
' bRendiBloccantiAlertCLavoro.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU
    ''' <summary>
    ''' Returns True only when every stage completes; a NO answer, a failed oCldBoll or grouping
    ''' call, or an exception handed to GestErr returns without setting True. strTipo, nAnno,
    ''' strSerie and lNumdoc become the mc_ou keys of every new link, and dtDatdoc becomes
    ''' mc_oudatdoc. bInsNoteInMovcla only affects links built from the referenced loads, and lConto
    ''' is only passed on to AggMovcla7. The method also reads instance state (bClavMan, dttEC,
    ''' dttET, bNew and the option flags) and writes dttMOVCLA in place, so callers see the rebuilt
    ''' links there.
    ''' </summary>
    Public Overridable Function AggMovcla(ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bInsNoteInMovcla As Boolean, ByVal dtDatdoc As Date, ByVal lConto As Integer) As Boolean
        ' Quantity of the same article, phase and commessa already returned, whether stored or in
        ' other lines of this document; used only for the phase availability question.
        Dim affected As Decimal
        ' Consumption coefficient: quantity of the used article per unit of the loaded article,
        ' rounded to 8 decimals, or 0 when the loaded quantity is 0.
        Dim inUMA As Decimal
        ' Quantity of the used article still to allocate for the current line; each link created
        ' reduces it, and what is left at the end is the shortfall.
        Dim inUMU As Decimal
        ' Returned-article quantity that matches the slice of inUMU written on one link, expressed
        ' in that article's own unit of measure.
        Dim outUMB As Decimal
        ' Set per phase line when at least one load row has the same phase; if it stays False, a
        ' "no loads found" message is raised for that line.
        Dim bAlmenouno As Boolean
        ' Availability of the current referenced load row as seen from this document: mm_quant
        ' reduced by links already built here for lines pointing at the same load.
        Dim qtaCarBolla As Decimal
        ' Holds the ec_riga already checked. It is reset to 0 for each grouped line, so the
        ' article comparison runs only for the first dtAppo2 row of that line.
        Dim nRigaPrec As Integer
        Dim drsT() As DataRow = Nothing
        Dim drsA() As DataRow = Nothing
        Dim drsB() As DataRow = Nothing
        ' Quantity that may still be taken from the current load row; after the comparison with
        ' qtaCarBolla it is the smaller of the two figures.
        Dim maxQuantCarMovCla As Decimal

        ' Grouping helper that turns a filtered dttEC into one aggregated row per key in dtAppo1.
        Dim myggrouper As New CLEGROUPBY
        Dim dtAppo1 As New DataTable
        Dim dtEC_InCorso As New DataTable
        Dim dtAppo2 As New DataTable
        Dim dtAppo3 As New DataTable
        Dim dtAppo4 As New DataTable
        ' Reused for every yes/no question; RetValue is read after ThrowRemoteEvent returns, and
        ' only "NO" stops the save.
        Dim oEventArgs As NTSEventArgs = Nothing
        Dim ii, jj As Integer
        ' Indexes over the drsA and drsB row arrays, reused by several stages.
        Dim Kii, Kjj As Integer
        Try
            ' For these two document types no link is built and dttMOVCLA is left untouched.
            If strTipo = "W" OrElse strTipo = ")" Then
                AggMovcla = True
                Exit Function
            End If

            'PULISCE LA TABELLA DEI MOVIMENTI DI CLA
            '---------------------------------------
            If bClavMan Then
                ' Manual mode: if no line uses causal type E, every link is rebuilt. Otherwise
                ' only the links whose outgoing keys match a line with causal type F or K are removed,
                ' so the other links in dttMOVCLA are kept as they are.
                If dttEC.Select("xxo_tipcaum = 'E'").Length = 0 Then
                    dttMOVCLA.Clear()
                Else
                    ' Each line of causal type F or K identifies, by its own company, type, year,
                    ' series, number and row, the links it produced earlier as outgoing document.
                    For Each DrEC As DataRow In dttEC.Select("xxo_tipcaum = 'F' OR xxo_tipcaum = 'K'")
                        With DrEC
                            ' String keys are quoted through CStrSQL and numeric keys are forced
                            ' to integers through NTSCInt, so the filter is a valid DataTable
                            ' expression.
                            For Each DrMOVCLA As DataRow In dttMOVCLA.Select(String.Format( _
                                        "codditt = {0} AND mc_outipo = {1} " & vbCrLf & _
                                        "                                                               AND mc_ouanno = {2} AND mc_ouserie = {3}" & vbCrLf & _
                                        "                                                               AND mc_ounum = {4} AND mc_ouriga = {5}", _
                                        CStrSQL(.Item("codditt")), _
                                        CStrSQL(.Item("ec_tipork")), _
                                        NTSCInt(.Item("ec_anno")), _
                                        CStrSQL(.Item("ec_serie")), _
                                        NTSCInt(.Item("ec_numdoc")), _
                                        NTSCInt(.Item("ec_riga"))))
                                ' Only rows whose outgoing keys match the F or K line are marked
                                ' deleted here.
                                DrMOVCLA.Delete()
                            Next
                        End With
                    Next
                    ' Physically removes the rows marked deleted and marks the rows kept as
                    ' unchanged, so no pending deletion stays in the table before new links are
                    ' added.
                    dttMOVCLA.AcceptChanges()
                End If
            Else
                ' In automatic mode every link is regenerated from the document, so the table
                ' always starts empty.
                dttMOVCLA.Clear()
            End If

            'SE NON CI SONO RIGHE CON CONTO LAVORO o clavo (compreso x) E TIPO CAUSALE = C CARICO IN CL 
            '                                                          E TIPO CAUSALE = K TRASFERIMENTO IN CL (BOLLA DI TRASF.)
            '                                                          E TIPO CAUSALE = F CARICO IN CL (FATTURA ACQ.) 
            'ESCE SUBITO
            '-----------------------------------------------------------------------------------------------------------------------
            If dttEC.Select("(xxo_flclavo = 'C' OR xxo_flclavo = 'X') AND (xxo_tipcaum = 'E' OR xxo_tipcaum = 'K' OR xxo_tipcaum = 'F')").Length = 0 Then
                ' Nothing to link, which counts as success. In manual mode the clear or the
                ' partial deletion done above has already taken effect.
                AggMovcla = True
                Exit Function
            End If


            'CON GESTIONE CLAVORO MANUALE LA TABELLA DOCUMENTO NON DEVE ESSERE ANALIZZATA
            '----------------------------------------------------------------------------
            If Not bClavMan Then
                'PER CAUSALI DI MOVIMENTO CON CONTO LAVORO (TIPOCAU = E)
                '------------------------------------------------------------------------
                If Not myggrouper.NTSGroupBy(dttEC, dtAppo1, "ec_riga, " & _
                                            "Min(ec_codart) AS CodartB, " & _
                                            "Min(ec_quant) AS QuantB, " & _
                                            " Min(ec_ccriga) AS RigaT, Min(ec_cctipo) AS TipoT, Min(ec_ccanno) AS AnnoT, " & _
                                            " Min(ec_ccserie) AS SerieT, Min(ec_ccnum) AS NumeroT", _
                                            "xxo_flclavo = 'C' AND xxo_tipcaum = 'E'", _
                                            "ec_riga") Then
                    ' The grouping above gives one dtAppo1 row per ec_riga for lines flagged C
                    ' (not X) with causal E, taking the minimum of article, quantity and the
                    ' referenced load keys TipoT, AnnoT, SerieT, NumeroT and RigaT. A failed
                    ' grouping ends the method with False.
                    AggMovcla = False
                    Exit Function
                End If

                'ESEGUE UN CICLO PER CIASCUNA RIGA DI EC DOVE  C'E
                'UN CONTO LAVORO (ESCLUSI CLAVORI MANUALI) E 
                'L'ARTICOLO RESO ' diverso da vuoto
                '---------------------------------------------------------------
                drsT = dtAppo1.Select("", "ec_riga")
                ' Grouped lines are handled in ascending ec_riga order, so earlier lines take
                ' available load first.
                For Each DrAppoT As DataRow In drsT

                    'Crea un dtAppo2 contenente la testata della bolla
                    '-------------------------------------------------
                    nRigaPrec = 0
                    ' AggMovcla1 fills dtAppo2 from the load line that this document line
                    ' references; the loop below reads CodartT, QuantT, SommaQuantU, UmpU and
                    ' CodartU from its rows.
                    If Not oCldBoll.AggMovcla1(strDittaCorrente, NTSCStr(DrAppoT.Item("TipoT")), _
                                                    NTSCInt(DrAppoT.Item("AnnoT")), _
                                                    NTSCStr(DrAppoT.Item("SerieT")), _
                                                    NTSCInt(DrAppoT.Item("NumeroT")), _
                                                    NTSCInt(DrAppoT.Item("RigaT")), _
                                                    dtAppo2) Then
                        AggMovcla = False
                        Exit Function
                    End If

                    ' Each dtAppo2 row is one used article (CodartU) that must be allocated for
                    ' the current returned line.
                    For Each dr As DataRow In dtAppo2.Rows

                        'Il controllo dell'articolo viene eseguito una sola volta per riga
                        '================================================================
                        If nRigaPrec <> NTSCInt(DrAppoT.Item("ec_riga")) Then
                            'Controlla che l articolo sia uguale a quello memorizzato sulla riga carico 
                            '==========================================================================
                            If DrAppoT.Item("CodartB").ToString.ToUpper <> dr.Item("CodartT").ToString.ToUpper Then

                                ' The option decides whether a mismatch between the returned
                                ' article and the loaded article blocks the save outright or
                                ' becomes a question the user can override.
                                If bRendiBloccantiAlertCLavoro Then
                                    'TRADUZIONI OK - 21/08/2006
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128673515839375000, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: l'articolo reso '|" & DrAppoT.Item("CodartB").ToString.ToUpper & "|', " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, non concide con l'articolo indicato " & _
"nel carico di produzione a cui quetsa riga è riferita: |" & dr.Item("CodartT").ToString.ToUpper & "|. " & _
"Salvataggio del documento non consentito.")))
                                    AggMovcla = False
                                    Exit Function
                                Else
                                    'TRADUZIONI OK - 21/08/2006
                                    oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128734888489335839, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: l'articolo reso '|" & DrAppoT.Item("CodartB").ToString.ToUpper & "|', " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, non concide con l'articolo indicato " & _
"nel carico di produzione a cui quetsa riga è riferita: |" & dr.Item("CodartT").ToString.ToUpper & "|. " & _
"Procedere comunque al salvataggio del documento?"))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    ' Any answer other than "NO" continues with the allocation
                                    ' even though the articles differ.
                                    If oEventArgs.RetValue = "NO" Then
                                        AggMovcla = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If

                        ' Marks this line as checked, so the remaining dtAppo2 rows of the same
                        ' line skip the article comparison.
                        nRigaPrec = NTSCInt(DrAppoT.Item("ec_riga"))

                        'Imposta al coeffciente di consumo della UMU
                        '===========================================
                        If NTSCDec(dr.Item("QuantT")) <> 0 Then
                            ' Example: SommaQuantU 30 and QuantT 10 give inUMA 3, meaning 3 units
                            ' of used article per loaded unit.
                            inUMA = ArrDbl(NTSCDec(dr.Item("SommaQuantU")) / NTSCDec(dr.Item("QuantT")), 8)
                        Else
                            inUMA = 0
                        End If

                        'Quantita da generare con riferimento al carico
                        '==============================================
                        If NTSCDec(dr.Item("QuantT")) = NTSCDec(DrAppoT.Item("quantB")) Then
                            ' When the whole loaded quantity is returned, the stored total is
                            ' taken as is and no rounding is needed. Otherwise the need is quantB
                            ' times inUMA, rounded in the unit UmpU. For example, quantB 4 with
                            ' inUMA 3 gives 12.
                            inUMU = NTSCDec(dr.Item("SommaQuantU"))
                        Else
                            inUMU = ArrQtaDaUM(strDittaCorrente, NTSCStr(dr.Item("UmpU")), _
                                               (NTSCDec(DrAppoT.Item("quantB")) * inUMA))
                        End If


                        ' Zero need means no link and no shortfall check for this used article;
                        ' control goes on to the next dtAppo2 row.
                        If inUMU = 0 Then
                            'Passa alla riga successiva 
                            '=====================================================

                        Else
                            'Crea un dtAppo3 contenente i riferimenti alle bolle di carico 
                            'in cl di RIGA
                            '================================================================
                            If Not oCldBoll.AggMovcla2(strDittaCorrente, NTSCStr(DrAppoT.Item("TipoT")), _
                                                         NTSCInt(DrAppoT.Item("AnnoT")), _
                                                         NTSCStr(DrAppoT.Item("serieT")), _
                                                         NTSCInt(DrAppoT.Item("NumeroT")), _
                                                         NTSCInt(DrAppoT.Item("RigaT")), _
                                                         NTSCStr(dr.Item("CodartU")), dtAppo3) Then
                                ' AggMovcla2 fills dtAppo3 with the load rows usable for this used
                                ' article under the referenced load line; each row carries mm_cl
                                ' keys, mm_quant and mm_note.
                                AggMovcla = False
                                Exit Function
                            End If

                            'Per ogni riferimento ad un movimento di carico
                            'usato genera un movimento di scarico
                            '=============================================
                            ii = 0
                            ' Walks the load rows in order until they run out or the need inUMU
                            ' reaches zero.
                            Do While ii <> dtAppo3.Rows.Count And inUMU <> 0

                                maxQuantCarMovCla = 0
                                ' Starts this row's availability from its loaded quantity; the
                                ' links made by this document are subtracted from it below.
                                qtaCarBolla = NTSCDec(dtAppo3.Rows(ii).Item("mm_quant"))

                                'Cerca i carichi effettuati per l'articolo
                                'e per il documento in corso
                                '================================================
                                Dim qtaMovimentata As Decimal = 0
                                With dtAppo3.Rows(ii)
                                    ' AggMovcla3Scar fills dtAppo4 with movements already recorded
                                    ' against this load row. Summing mc_inquant times mc_carscar
                                    ' gives their net effect, negative for discharges.
                                    If Not oCldBoll.AggMovcla3Scar(strDittaCorrente, NTSCStr(DrAppoT.Item("TipoT")), _
                                                         NTSCInt(DrAppoT.Item("AnnoT")), _
                                                         NTSCStr(DrAppoT.Item("serieT")), _
                                                         NTSCInt(DrAppoT.Item("NumeroT")), _
                                                         NTSCInt(DrAppoT.Item("RigaT")), _
                                                         NTSCStr(.Item("mm_cltipo")), _
                                                         NTSCInt(.Item("mm_clanno")), _
                                                         NTSCStr(.Item("mm_clserie")), _
                                                         NTSCInt(.Item("mm_clnum")), _
                                                         NTSCInt(.Item("mm_clriga")), dtAppo4, _
                                                         strTipo, nAnno, strSerie, lNumdoc, NTSCInt(DrAppoT.Item("ec_riga"))) Then
                                        AggMovcla = False
                                        Exit Function
                                    End If
                                End With
                                For kk As Integer = 0 To dtAppo4.Rows.Count - 1
                                    qtaMovimentata += NTSCDec(dtAppo4.Rows(kk).Item("mc_inquant")) * NTSCDec(dtAppo4.Rows(kk).Item("mc_carscar"))
                                Next
                                ' Example: mm_quant 100 and two recorded discharges of 20 and 15
                                ' give qtaMovimentata -35, so 65 remains available.
                                maxQuantCarMovCla = NTSCDec(dtAppo3.Rows(ii).Item("mm_quant")) + qtaMovimentata
                                ' dtAppo4 is cleared for each load row so the next AggMovcla3Scar
                                ' result is not added to this one.
                                dtAppo4.Clear()

                                'Carica le quantita gia utiliazzate per il carico corrente
                                '=========================================================
                                drsA = dttEC.Select("ec_tipork = '" & strTipo & "' " & _
                                            " AND ec_cctipo = '" & DrAppoT.Item("TipoT").ToString & "'" & _
                                            " AND ec_ccanno = " & DrAppoT.Item("AnnoT").ToString & _
                                            " AND ec_ccserie = '" & DrAppoT.Item("serieT").ToString & "'" & _
                                            " AND ec_ccnum = " & DrAppoT.Item("NumeroT").ToString & _
                                            " AND ec_ccriga = " & DrAppoT.Item("RigaT").ToString)
                                ' drsA holds every line of this document type that references the
                                ' same load line, including the current one; their links already
                                ' in dttMOVCLA also reduce what is left.
                                For Kii = 0 To drsA.Length - 1

                                    'Cerca i movimenti di carico dell'articolo di testata utilizzati
                                    'per lo scarico dell'articolo della riga
                                    '================================================================
                                    With dtAppo3.Rows(ii)
                                        ' Selects links created in this call from the current load
                                        ' row to one of those lines, matched on mc_ouriga.
                                        drsB = dttMOVCLA.Select("mc_intipo = '" & .Item("mm_cltipo").ToString & "'" & _
                                                                " AND mc_inanno = " & .Item("mm_clanno").ToString & _
                                                                " AND mc_inserie = '" & .Item("mm_clserie").ToString & "'" & _
                                                                " AND mc_innum = " & .Item("mm_clnum").ToString & _
                                                                " AND mc_inriga = " & .Item("mm_clriga").ToString & _
                                                                " AND mc_ouriga = " & drsA(Kii)("ec_riga").ToString)
                                        'Carica la quantita del movimento di scarico 
                                        '================================================================
                                        For Kjj = 0 To drsB.Length - 1
                                            ' Links carry mc_carscar -1, so each one lowers
                                            ' qtaCarBolla. For example, 100 loaded minus a 40 link
                                            ' gives 60.
                                            qtaCarBolla += NTSCDec(drsB(Kjj).Item("mc_inquant")) * NTSCDec(drsB(Kjj).Item("mc_carscar"))
                                        Next
                                    End With
                                Next

                                'Carica le nuove quantita
                                '========================
                                If maxQuantCarMovCla > qtaCarBolla Then maxQuantCarMovCla = qtaCarBolla

                                'Elabora solo se la quantita memorizzata è maggiore di zero
                                '==========================================================
                                If maxQuantCarMovCla > 0 Then

                                    ' After taking the smaller availability, a row with nothing
                                    ' left is skipped. If the remaining need fits in this row, one
                                    ' link for the full inUMU closes the need.
                                    If inUMU <= maxQuantCarMovCla Then
                                        'Quantita resa corrispondente nell'unita di misura dell'articolo reso
                                        '====================================================================
                                        If inUMA = 0 Then
                                            outUMB = 0
                                        Else
                                            ' The returned quantity is inUMU divided by the
                                            ' coefficient, rounded in the returned article's unit
                                            ' from GetMemDttArti. For example, 12 divided by 3
                                            ' gives 4. A zero coefficient gives 0 instead of a
                                            ' division.
                                            outUMB = ArrQtaDaUM(strDittaCorrente, NTSCStr(GetMemDttArti(NTSCStr(DrAppoT.Item("CodartB"))).Rows(0).Item("ar_unmis")), inUMU / inUMA)
                                        End If

                                        'Aggiunge il riferimento al carico
                                        '======================================================
                                        dttMOVCLA.Rows.Add(dttMOVCLA.NewRow)
                                        ' The new row is always the last one in Rows, so the index
                                        ' Count - 1 addresses it.
                                        With dttMOVCLA.Rows(dttMOVCLA.Rows.Count - 1)
                                            .Item("codditt") = strDittaCorrente
                                            .Item("mc_outipo") = strTipo
                                            .Item("mc_ouanno") = nAnno
                                            .Item("mc_ouserie") = strSerie
                                            .Item("mc_ounum") = lNumdoc
                                            .Item("mc_oudatdoc") = dtDatdoc


                                            .Item("mc_intipo") = dtAppo3.Rows(ii).Item("mm_cltipo").ToString
                                            .Item("mc_inanno") = NTSCInt(dtAppo3.Rows(ii).Item("mm_clanno"))
                                            .Item("mc_inserie") = dtAppo3.Rows(ii).Item("mm_clserie").ToString
                                            .Item("mc_innum") = NTSCInt(dtAppo3.Rows(ii).Item("mm_clnum"))
                                            ' The incoming document date is read from storage
                                            ' through GetMovclaDatdoc for the load row's keys, not
                                            ' taken from this document.
                                            .Item("mc_indatdoc") = oCldBoll.GetMovclaDatdoc(strDittaCorrente, _
                                                                                                NTSCStr(dtAppo3.Rows(ii).Item("mm_cltipo")), _
                                                                                                NTSCInt(dtAppo3.Rows(ii).Item("mm_clanno")), _
                                                                                                NTSCStr(dtAppo3.Rows(ii).Item("mm_clserie")), _
                                                                                                NTSCInt(dtAppo3.Rows(ii).Item("mm_clnum")))
                                            .Item("mc_inriga") = NTSCInt(dtAppo3.Rows(ii).Item("mm_clriga"))
                                            .Item("mc_ouriga") = NTSCInt(DrAppoT.Item("ec_riga"))

                                            ' A sign of -1 marks consumption of the load; the
                                            ' availability sums above multiply by this sign.
                                            .Item("mc_carscar") = -1

                                            .Item("mc_incodart") = dr.Item("CodartU")
                                            .Item("mc_inquant") = inUMU
                                            .Item("mc_incolli") = 0

                                            .Item("mc_oucodart") = DrAppoT.Item("CodartB")
                                            .Item("mc_ouquant") = outUMB
                                            .Item("mc_oucolli") = 0

                                            .Item("mc_coefcons") = inUMA
                                            ' The note of the load row is copied only when
                                            ' requested; otherwise the column is set to DBNull.
                                            .Item("mc_note") = IIf(bInsNoteInMovcla, dtAppo3.Rows(ii).Item("mm_note"), DBNull.Value)
                                        End With

                                        'Svuota il dtAppo3 
                                        '=================
                                        dtAppo3.Clear()

                                        ' Continue For skips the ii increment and the shortfall
                                        ' check and moves straight to the next dtAppo2 row of the
                                        ' enclosing For Each; dtAppo3 has just been cleared.
                                        Continue For
                                    End If

                                    'Quantita resa corrispondente nell'unita di misura dell'articolo reso
                                    '====================================================================
                                    If inUMA = 0 Then
                                        outUMB = 0
                                    Else
                                        ' Partial cover: the whole available quantity is linked
                                        ' and the rest of the need moves on to the next load row.
                                        ' For example, a need of 50 against 30 available links 30
                                        ' and leaves 20.
                                        outUMB = ArrQtaDaUM(strDittaCorrente, NTSCStr(GetMemDttArti(NTSCStr(DrAppoT.Item("CodartB"))).Rows(0).Item("ar_unmis")), maxQuantCarMovCla / inUMA)
                                    End If

                                    'Aggiunge il riferimento al carico
                                    '======================================================
                                    dttMOVCLA.Rows.Add(dttMOVCLA.NewRow)
                                    With dttMOVCLA.Rows(dttMOVCLA.Rows.Count - 1)
                                        .Item("codditt") = strDittaCorrente
                                        .Item("mc_outipo") = strTipo
                                        .Item("mc_ouanno") = nAnno
                                        .Item("mc_ouserie") = strSerie
                                        .Item("mc_ounum") = lNumdoc
                                        .Item("mc_oudatdoc") = dtDatdoc


                                        .Item("mc_intipo") = dtAppo3.Rows(ii).Item("mm_cltipo").ToString
                                        .Item("mc_inanno") = NTSCInt(dtAppo3.Rows(ii).Item("mm_clanno"))
                                        .Item("mc_inserie") = dtAppo3.Rows(ii).Item("mm_clserie").ToString
                                        .Item("mc_innum") = NTSCInt(dtAppo3.Rows(ii).Item("mm_clnum"))
                                        .Item("mc_indatdoc") = oCldBoll.GetMovclaDatdoc(strDittaCorrente, _
                                                                                            NTSCStr(dtAppo3.Rows(ii).Item("mm_cltipo")), _
                                                                                            NTSCInt(dtAppo3.Rows(ii).Item("mm_clanno")), _
                                                                                            NTSCStr(dtAppo3.Rows(ii).Item("mm_clserie")), _
                                                                                            NTSCInt(dtAppo3.Rows(ii).Item("mm_clnum")))
                                        .Item("mc_inriga") = NTSCInt(dtAppo3.Rows(ii).Item("mm_clriga"))
                                        .Item("mc_ouriga") = NTSCInt(DrAppoT.Item("ec_riga"))

                                        .Item("mc_carscar") = -1

                                        .Item("mc_incodart") = dr.Item("CodartU")
                                        .Item("mc_inquant") = maxQuantCarMovCla
                                        .Item("mc_incolli") = 0

                                        .Item("mc_oucodart") = DrAppoT.Item("CodartB")
                                        .Item("mc_ouquant") = outUMB
                                        .Item("mc_oucolli") = 0

                                        .Item("mc_coefcons") = inUMA
                                        .Item("mc_note") = IIf(bInsNoteInMovcla, dtAppo3.Rows(ii).Item("mm_note"), DBNull.Value)
                                    End With

                                    'Decrementa le quantita da elaborare e passa 
                                    'ad elaborare il numero successivo fino ad 
                                    'alncare la quantita da generare resa
                                    '===========================================
                                    inUMU -= maxQuantCarMovCla
                                End If

                                ' Only reached when the need was not closed on this row, whether
                                ' or not something was linked.
                                ii += 1
                            Loop
                            ' Clears the load rows, so the next used article gets a fresh
                            ' AggMovcla2 result.
                            dtAppo3.Clear()

                            'Sscarnca la quantita mancante
                            '=============================
                            If CDbl(inUMU) > 0.001 Then
                                ' A remainder above 0.001 counts as missing load. As with the
                                ' article check, the option chooses between a blocking message and
                                ' an override question.
                                If bRendiBloccantiAlertCLavoro Then
                                    'TRADUZIONI OK - 21/08/2006
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128674037495308750, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo reso '|" & NTSCStr(DrAppoT.Item("CodartB")) & "|', " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non ci sono sufficienti carichi di " & _
"conto lavorazione nel magazzino indicato dell'articolo '|" & NTSCStr(dr.Item("CodartU")) & "|'. " & _
"Quantità mancante |" & inUMU.ToString(oApp.FormatQta) & "|. " & _
"Salvataggio del documento non consentito.")))
                                    AggMovcla = False
                                    Exit Function
                                Else
                                    'TRADUZIONI OK - 21/08/2006
                                    oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128673517368906250, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo reso '|" & NTSCStr(DrAppoT.Item("CodartB")) & "|', " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non ci sono sufficienti carichi di " & _
"conto lavorazione nel magazzino indicato dell'articolo '|" & NTSCStr(dr.Item("CodartU")) & "|'. " & _
"Quantità mancante |" & inUMU.ToString(oApp.FormatQta) & "|. " & _
"Procedere comunque al salvataggio del documento?"))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    ' Answering anything but "NO" keeps the links created so far
                                    ' and goes on, leaving the remainder uncovered.
                                    If oEventArgs.RetValue = "NO" Then
                                        AggMovcla = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            End If


            'PER CAUSALI DI MOVIMENTO CON LAVORO A FASE (TIPOCAU = E)
            '-----------------------------------------------------------------------------
            dtAppo1.Clear()
            ' Scratch tables are emptied so the phase stage does not read rows left by the
            ' previous stage.
            dtEC_InCorso.Clear()
            dtAppo2.Clear()
            dtAppo3.Clear()
            dtAppo4.Clear()

            'CON GESTIONE CLAVORO MANUALE LA TABELLA DOCUMENTO NON DEVE ESSERE ANALIZZATA
            '----------------------------------------------------------------------------
            If Not bClavMan Then
                ' Phase stage: lines of this document type with a non-zero phase, flagged C or X,
                ' with causal E. Unlike the previous stage, X lines are included and lines are not
                ' grouped.
                drsT = dttEC.Select("ec_tipork = '" & strTipo & "' " & _
                                    "AND ec_fase <> 0 " & _
                                    " AND (xxo_flclavo = 'C' OR xxo_flclavo = 'X') " & _
                                    "AND xxo_tipcaum = 'E'")

                For Each DrAppoT As DataRow In drsT

                    'Carica il dtAppo2 con i riferimenti ai carichi di produzione
                    '=============================================================================
                    bAlmenouno = False
                    ' AggMovcla4 fills dtAppo2 with production loads for the line's article, phase
                    ' and commessa; each row carries mm_fase and QuantT.
                    If Not oCldBoll.AggMovcla4(strDittaCorrente, _
                                                DrAppoT.Item("ec_codart").ToString, _
                                                NTSCInt(DrAppoT.Item("ec_fase")), _
                                                NTSCInt(DrAppoT.Item("ec_commeca")), dtAppo2) Then
                        AggMovcla = False
                        Exit Function
                    End If
                    For Each dr As DataRow In dtAppo2.Rows
                        ' Only load rows with the same phase run the availability question, but
                        ' the allocation below runs for every dtAppo2 row.
                        If NTSCInt(dr.Item("mm_fase")) = NTSCInt(DrAppoT.Item("ec_fase")) Then
                            ' affected is then built from two sources: the quantity already
                            ' returned as read by AggMovcla5 into dtAppo3, and the returns in
                            ' other lines of this document.
                            bAlmenouno = True

                            '---------------------------------------------------- 11/04/2006
                            'Dichiarazione nuova
                            '-------------------
                            affected = 0
                            'Lettura quantità già reso da aggiungere a quella trovata 
                            'nel documento in chiusura
                            '-------------------------
                            If Not oCldBoll.AggMovcla5(strDittaCorrente, strTipo, _
                                        nAnno, strSerie, lNumdoc, DrAppoT.Item("ec_codart").ToString, _
                                        NTSCInt(DrAppoT.Item("ec_fase")), _
                                        NTSCInt(DrAppoT.Item("ec_commeca")), _
                                        bNew, dtAppo3) Then
                                AggMovcla = False
                                Exit Function
                            End If
                            'Se la reso è stato trovato sulla tabella attiva documento-fasi
                            If dtAppo3.Rows.Count > 0 Then _
                                affected = NTSCDec(dtAppo3.Rows(0).Item("QtaGiaResa"))

                            'Lettura resi fatti in altri documenti ancora inseriti e 
                            'quindi non in tabella TDOCUMENTIFASI
                            dtAppo3.Clear()
                            ' Sums ec_quant of the other lines of this document with the same
                            ' article, phase and commessa, excluding the current ec_riga; the
                            ' result is one row in dtAppo1 when any line matches.
                            If Not myggrouper.NTSGroupBy(dttEC, dtAppo1, _
                                                        "Sum(ec_quant) AS QtaGiaResa", _
                                                        "ec_tipork = '" & strTipo & "' " & _
                                                        "AND (xxo_flclavo = 'C' OR xxo_flclavo = 'X') " & _
                                                        "AND xxo_tipcaum = 'E' " & _
                                                        "AND ec_riga <> " & DrAppoT.Item("ec_riga").ToString & _
                                                        " AND ec_codart = " & CStrSQL(DrAppoT.Item("ec_codart")) & _
                                                        " AND ec_fase = " & DrAppoT.Item("ec_fase").ToString & _
                                                        " AND ec_commeca = " & DrAppoT.Item("ec_commeca").ToString, "") Then
                                AggMovcla = False
                                Exit Function
                            End If

                            ' dtAppo1 is cleared at once because the next phase line reuses it for
                            ' the same grouping.
                            If dtAppo1.Rows.Count > 0 Then _
                                            affected += NTSCDec(dtAppo1.Rows(0).Item("QtaGiaResa"))
                            dtAppo1.Clear()

                            '-----------------------------modifica del 09/08/05--------------------------------
                            'Aggiunge le quantita gia rese anche nel carico
                            If NTSCDec(dr.Item("QuantT")) - affected < NTSCDec(DrAppoT.Item("ec_quant")) Then
                                oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128674094480308750, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo A FASE reso '|" & NTSCStr(DrAppoT.Item("ec_codart")) & "|', fase |" & DrAppoT.Item("ec_fase").ToString & "|, " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non ci sono sufficienti carichi di " & _
"produzione. " & _
"Quantità resa sulla riga corrente |" & NTSCDec(DrAppoT.Item("ec_quant")).ToString(oApp.FormatQta) & "|, " & _
"quantità caricata |" & NTSCDec(dr.Item("QuantT")).ToString(oApp.FormatQta) & "|, " & _
"quantità già resa |" & affected.ToString(oApp.FormatQta) & "|. " & _
"Procedere comunque al salvataggio del documento?"))
                                MyBase.ThrowRemoteEvent(oEventArgs)
                                If oEventArgs.RetValue = "NO" Then
                                    AggMovcla = False
                                    Exit Function
                                End If
                            End If
                        End If

                        'Carica il dtAppo3 con i riferimenti ai clavorio rispetto 
                        'al riferimento con la stessa FASE (i carichi di una fase 
                        'non possono essere usati per resi di altre fasi)
                        '=============================================================================
                        If Not oCldBoll.AggMovcla6(strDittaCorrente, _
                                                   DrAppoT.Item("ec_codart").ToString, _
                                                   NTSCInt(dr.Item("mm_fase")), _
                                                   NTSCInt(DrAppoT.Item("ec_commeca")), dtAppo3) Then
                            ' AggMovcla6 fills dtAppo3 with the used articles for the load row's
                            ' own phase (mm_fase), so loads of one phase are never matched with
                            ' returns of another.
                            AggMovcla = False
                            Exit Function
                        End If
                        ' Each DrT is one used article (mm_codart with QuantU) that the phase line
                        ' must cover.
                        For Each DrT As DataRow In dtAppo3.Rows
                            If NTSCDec(dr.Item("QuantT")) <> 0 Then
                                ' For example, QuantU 8 and QuantT 4 give inUMA 2. A zero loaded
                                ' quantity gives 0.
                                inUMA = ArrDbl(NTSCDec(DrT.Item("QuantU")) / NTSCDec(dr.Item("QuantT")), 8)
                            Else
                                inUMA = 0
                            End If
                            If NTSCDec(dr.Item("QuantT")) = NTSCDec(DrAppoT.Item("ec_quant")) Then
                                ' When the full loaded quantity is returned, QuantU is used
                                ' directly. Otherwise ec_quant times inUMA is rounded in the
                                ' line's unit ec_ump.
                                inUMU = NTSCDec(DrT.Item("QuantU"))
                            Else
                                inUMU = ArrQtaDaUM(strDittaCorrente, NTSCStr(DrAppoT.Item("ec_ump")), (NTSCDec(DrAppoT.Item("ec_quant")) * inUMA))
                            End If
                            ' No need for this used article, so no link and no shortfall check.
                            If inUMU = 0 Then Continue For

                            'Carica il dtAppo4 con i carichi disponibili
                            '=============================================================================
                            If Not oCldBoll.AggMovcla7(strDittaCorrente, strTipo, nAnno, strSerie, lNumdoc, _
                                                       DrT.Item("mm_codart").ToString, _
                                                       NTSCInt(DrAppoT.Item("ec_commeca")), _
                                                       NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, _
                                                       bAggMovClaFasiPerCommessa, bNew, dtAppo4, bAggMovClaFasiFiltroCliente, lConto) Then
                                AggMovcla = False
                                Exit Function
                            End If

                            ' AggMovcla7 has filled dtAppo4 with available loads of the used
                            ' article, filtered by commessa, the date of the first dttET row as a
                            ' short date string, and the option flags, bNew and lConto. Each row
                            ' carries QuantCar and mc_in keys.
                            jj = 0
                            Do While jj <> dtAppo4.Rows.Count And inUMU <> 0

                                ' Availability starts from the row's QuantCar. Links already in
                                ' dttMOVCLA for the same incoming line, from any outgoing line,
                                ' are then subtracted through their -1 sign.
                                maxQuantCarMovCla = NTSCDec(dtAppo4.Rows(jj).Item("QuantCar"))

                                'Cerca i carichi effettuati per l'articolo
                                'e per il documento in corso
                                '================================================
                                With dtAppo4.Rows(jj)
                                    drsA = dttMOVCLA.Select("mc_intipo = '" & .Item("mc_intipo").ToString & "'" & _
                                                            " AND mc_inanno = " & .Item("mc_inanno").ToString & _
                                                            " AND mc_inserie = '" & .Item("mc_inserie").ToString & "'" & _
                                                            " AND mc_innum = " & .Item("mc_innum").ToString & _
                                                            " AND mc_inriga = " & .Item("mc_inriga").ToString)
                                End With
                                For Kii = 0 To drsA.Length - 1
                                    maxQuantCarMovCla += NTSCDec(drsA(Kii).Item("mc_inquant")) * NTSCDec(drsA(Kii).Item("mc_carscar"))
                                Next

                                'Calcola la quantita da scaricare
                                '(limita il carico al disponibile)
                                If maxQuantCarMovCla > 0 Then
                                    ' Non-positive availability skips the row. If the need fits,
                                    ' one link for inUMU closes it.
                                    If inUMU <= maxQuantCarMovCla Then
                                        'Quantita resa corrispondente nell'unita di misura dell'articolo reso
                                        '====================================================================
                                        If inUMA = 0 Then
                                            outUMB = 0
                                        Else
                                            ' The returned quantity is expressed in the unit of
                                            ' the phase line's article, ec_codart.
                                            outUMB = ArrQtaDaUM(strDittaCorrente, NTSCStr(GetMemDttArti(NTSCStr(DrAppoT.Item("ec_codart"))).Rows(0).Item("ar_unmis")), inUMU / inUMA)
                                        End If

                                        dttMOVCLA.Rows.Add(dttMOVCLA.NewRow)
                                        With dttMOVCLA.Rows(dttMOVCLA.Rows.Count - 1)
                                            .Item("codditt") = strDittaCorrente
                                            .Item("mc_outipo") = strTipo
                                            .Item("mc_ouanno") = nAnno
                                            .Item("mc_ouserie") = strSerie
                                            .Item("mc_ounum") = lNumdoc
                                            .Item("mc_oudatdoc") = dtDatdoc

                                            .Item("mc_intipo") = dtAppo4.Rows(jj).Item("mc_intipo").ToString
                                            .Item("mc_inanno") = NTSCInt(dtAppo4.Rows(jj).Item("mc_inanno"))
                                            .Item("mc_inserie") = dtAppo4.Rows(jj).Item("mc_inserie").ToString
                                            .Item("mc_innum") = NTSCInt(dtAppo4.Rows(jj).Item("mc_innum"))
                                            .Item("mc_indatdoc") = oCldBoll.GetMovclaDatdoc(strDittaCorrente, _
                                                                                                NTSCStr(dtAppo4.Rows(jj).Item("mc_intipo")), _
                                                                                                NTSCInt(dtAppo4.Rows(jj).Item("mc_inanno")), _
                                                                                                NTSCStr(dtAppo4.Rows(jj).Item("mc_inserie")), _
                                                                                                NTSCInt(dtAppo4.Rows(jj).Item("mc_innum")))
                                            .Item("mc_inriga") = NTSCInt(dtAppo4.Rows(jj).Item("mc_inriga"))
                                            .Item("mc_ouriga") = NTSCInt(DrAppoT.Item("ec_riga"))

                                            .Item("mc_carscar") = -1

                                            .Item("mc_incodart") = DrT.Item("mm_codart")
                                            .Item("mc_inquant") = inUMU
                                            .Item("mc_incolli") = 0

                                            .Item("mc_oucodart") = DrAppoT.Item("ec_codart")
                                            .Item("mc_ouquant") = outUMB
                                            .Item("mc_oucolli") = 0

                                            .Item("mc_coefcons") = inUMA
                                            ' Notes are never copied in the phase stage.
                                            .Item("mc_note") = DBNull.Value
                                        End With

                                        'Svuota il dtAppo4 
                                        '=================
                                        dtAppo4.Clear()

                                        ' Continue For skips the jj increment and the shortfall
                                        ' check and moves to the next DrT row; dtAppo4 was cleared
                                        ' first.
                                        Continue For
                                    End If

                                    'Quantita resa corrispondente nell'unita di misura dell'articolo reso
                                    '====================================================================
                                    If inUMA = 0 Then
                                        outUMB = 0
                                    Else
                                        ' Partial cover: all of maxQuantCarMovCla is linked, and
                                        ' the remaining need goes on to the next dtAppo4 row.
                                        outUMB = ArrQtaDaUM(strDittaCorrente, NTSCStr(GetMemDttArti(NTSCStr(DrAppoT.Item("ec_codart"))).Rows(0).Item("ar_unmis")), maxQuantCarMovCla / inUMA)
                                    End If

                                    dttMOVCLA.Rows.Add(dttMOVCLA.NewRow)
                                    With dttMOVCLA.Rows(dttMOVCLA.Rows.Count - 1)
                                        .Item("codditt") = strDittaCorrente
                                        .Item("mc_outipo") = strTipo
                                        .Item("mc_ouanno") = nAnno
                                        .Item("mc_ouserie") = strSerie
                                        .Item("mc_ounum") = lNumdoc
                                        .Item("mc_oudatdoc") = dtDatdoc


                                        .Item("mc_intipo") = dtAppo4.Rows(jj).Item("mc_intipo").ToString
                                        .Item("mc_inanno") = NTSCInt(dtAppo4.Rows(jj).Item("mc_inanno"))
                                        .Item("mc_inserie") = dtAppo4.Rows(jj).Item("mc_inserie").ToString
                                        .Item("mc_innum") = NTSCInt(dtAppo4.Rows(jj).Item("mc_innum"))
                                        .Item("mc_indatdoc") = oCldBoll.GetMovclaDatdoc(strDittaCorrente, _
                                                                                            NTSCStr(dtAppo4.Rows(jj).Item("mc_intipo")), _
                                                                                            NTSCInt(dtAppo4.Rows(jj).Item("mc_inanno")), _
                                                                                            NTSCStr(dtAppo4.Rows(jj).Item("mc_inserie")), _
                                                                                            NTSCInt(dtAppo4.Rows(jj).Item("mc_innum")))
                                        .Item("mc_inriga") = NTSCInt(dtAppo4.Rows(jj).Item("mc_inriga"))
                                        .Item("mc_ouriga") = NTSCInt(DrAppoT.Item("ec_riga"))

                                        .Item("mc_carscar") = -1

                                        .Item("mc_incodart") = DrT.Item("mm_codart")
                                        .Item("mc_inquant") = maxQuantCarMovCla
                                        .Item("mc_incolli") = 0

                                        .Item("mc_oucodart") = DrAppoT.Item("ec_codart")
                                        .Item("mc_ouquant") = outUMB
                                        .Item("mc_oucolli") = 0

                                        .Item("mc_coefcons") = inUMA
                                        .Item("mc_note") = DBNull.Value
                                    End With
                                    'Decrementa le quantita da elaborare e passa 
                                    'ad elaborare il numero successivo fino ad 
                                    'alncare la quantita da generare reso
                                    '===========================================
                                    inUMU -= maxQuantCarMovCla
                                End If

                                jj += 1
                            Loop
                            ' Clears the loads, so the next used article reads a fresh AggMovcla7
                            ' result.
                            dtAppo4.Clear()

                            'Sscarnca la quantità mancante
                            '=============================
                            If CDbl(inUMU) > 0.000001 Then
                                ' Shortfall threshold here is 0.000001, smaller than the 0.001
                                ' used in the previous stage.
                                If bRendiBloccantiAlertCLavoro Then
                                    '---------------------------------------------------- 11/04/2006
                                    'TRADUZIONI OK - 21/08/2006
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128674099323277500, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo A FASE reso '|" & NTSCStr(DrAppoT.Item("ec_codart")) & "|', riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non ci sono sufficienti carichi di " & _
"conto lavorazione nel magazzino indicato dell'articolo '|" & NTSCStr(DrT.Item("mm_codart")) & "|'. " & _
"Quantità mancante |" & inUMU.ToString(oApp.FormatQta) & "|. " & _
"Salvataggio del documento non consentito.")))
                                    '---------------------------------------------------- 11/04/2006
                                    AggMovcla = False
                                    Exit Function
                                Else
                                    '---------------------------------------------------- 11/04/2006
                                    'TRADUZIONI OK - 21/08/2006
                                    oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128674100195465000, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo A FASE reso '|" & NTSCStr(DrAppoT.Item("ec_codart")) & "|', riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non ci sono sufficienti carichi di " & _
"conto lavorazione nel magazzino indicato dell'articolo '|" & NTSCStr(DrT.Item("mm_codart")) & "|'. " & _
"Quantità mancante |" & inUMU.ToString(oApp.FormatQta) & "|. " & _
"Procedere comunque al salvataggio del documento?"))
                                    '---------------------------------------------------- 11/04/2006
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    If oEventArgs.RetValue = "NO" Then
                                        AggMovcla = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        Next
                        ' dtAppo3 is rebuilt by AggMovcla6 for each dtAppo2 row, so it is emptied
                        ' after each one.
                        dtAppo3.Clear()
                    Next

                    ' Emptied per phase line before the next AggMovcla4 call.
                    dtAppo2.Clear()

                    '---------------------------------------------------- 11/04/2006
                    'Dichiarazione nuova
                    '-------------------
                    If Not bAlmenouno Then
                        ' No load row had the line's phase. The message reports a loaded quantity
                        ' of 0 and, like the shortfall check, is blocking or an override question
                        ' depending on the option.
                        If bRendiBloccantiAlertCLavoro Then
                            'TRADUZIONI OK - 21/08/2006
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128674087436402500, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo A FASE reso '|" & NTSCStr(DrAppoT.Item("ec_codart")) & "|', fase |" & DrAppoT.Item("ec_fase").ToString & "|, " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non sono stati trovati carichi di produzione. " & _
"Quantità resa |" & NTSCDec(DrAppoT.Item("ec_quant")).ToString(oApp.FormatQta) & "|, " & _
"quantità caricata |" & (0).ToString(oApp.FormatQta) & "|. " & _
"Salvataggio del documento non consentito.")))
                            '---------------------------------------------------- 11/04/2006
                            AggMovcla = False
                            Exit Function
                        Else
                            '---------------------------------------------------- 11/04/2006
                            'TRADUZIONI OK - 21/08/2006
                            oEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128674087451715000, _
"Determinazione dei riferimenti alle bolle di carico in conto lavoro attivo: " & _
"per l'articolo A FASE reso '|" & NTSCStr(DrAppoT.Item("ec_codart")) & "|', fase |" & DrAppoT.Item("ec_fase").ToString & "|, " & _
"riga documento |" & DrAppoT.Item("ec_riga").ToString & "|, " & _
"non sono stati trovati carichi di produzione. " & _
"Quantità resa |" & NTSCDec(DrAppoT.Item("ec_quant")).ToString(oApp.FormatQta) & "|, " & _
"quantità caricata |" & (0).ToString(oApp.FormatQta) & "|. " & _
"Procedere comunque al salvataggio del documento?"))
                            '---------------------------------------------------- 11/04/2006
                            MyBase.ThrowRemoteEvent(oEventArgs)
                            If oEventArgs.RetValue = "NO" Then
                                AggMovcla = False
                                Exit Function
                            End If
                        End If
                    End If
                Next
            End If


            '-----------------------------------------------------------------------
            '-----------------------------------------------------------------------
            'PER CAUSALI DI MOVIMENTO DI TRASFERIMENTO ART. PER CONTO LAVORO  (TIPOCAU = K)
            '-----------------------------------------------------------------------
            '-----------------------------------------------------------------------
            drsA = dttEC.Select("ec_tipork = '" & strTipo & "' " & _
                                "AND (xxo_flclavo = 'C' OR xxo_flclavo = 'X') " & _
                                " AND xxo_tipcaum = 'K'")
            ' Runs in both manual and automatic mode. Each K line becomes a self-link in which
            ' incoming and outgoing keys are this document and row, with sign +1 (a load) and
            ' coefficient 1, copying quantity and colli to both sides.
            For Kii = 0 To drsA.Length - 1
                dttMOVCLA.Rows.Add(dttMOVCLA.NewRow)
                With dttMOVCLA.Rows(dttMOVCLA.Rows.Count - 1)
                    .Item("codditt") = strDittaCorrente
                    .Item("mc_outipo") = strTipo
                    .Item("mc_ouanno") = nAnno
                    .Item("mc_ouserie") = strSerie
                    .Item("mc_ounum") = lNumdoc
                    .Item("mc_oudatdoc") = dtDatdoc


                    .Item("mc_intipo") = strTipo
                    .Item("mc_inanno") = nAnno
                    .Item("mc_inserie") = strSerie
                    .Item("mc_innum") = lNumdoc
                    .Item("mc_indatdoc") = dtDatdoc
                    .Item("mc_inriga") = NTSCInt(drsA(Kii).Item("ec_riga"))
                    .Item("mc_ouriga") = NTSCInt(drsA(Kii).Item("ec_riga"))

                    .Item("mc_carscar") = 1

                    .Item("mc_incodart") = NTSCStr(drsA(Kii).Item("ec_codart"))
                    .Item("mc_inquant") = NTSCDec(drsA(Kii).Item("ec_quant"))
                    .Item("mc_incolli") = NTSCDec(drsA(Kii).Item("ec_colli"))

                    .Item("mc_oucodart") = NTSCStr(drsA(Kii).Item("ec_codart"))
                    .Item("mc_ouquant") = NTSCDec(drsA(Kii).Item("ec_quant"))
                    .Item("mc_oucolli") = NTSCDec(drsA(Kii).Item("ec_colli"))

                    .Item("mc_coefcons") = 1
                    .Item("mc_note") = DBNull.Value
                End With
            Next


            '-----------------------------------------------------------------------
            '-----------------------------------------------------------------------
            'GENERA RIFERIMENTO AL CARICO
            'AL DI FUORI DEL DOCUEMNTO CORRENTE
            '-----------------------------------------------------------------------
            '-----------------------------------------------------------------------
            drsA = dttEC.Select("ec_tipork = '" & strTipo & "' " & _
                                "AND (xxo_flclavo = 'C' OR xxo_flclavo = 'X') " & _
                                "AND xxo_tipcaum = 'F' " & _
                                "AND ec_clnum <> 0")
            ' Each F line with a referenced incoming number gets a discharge link (sign -1) to the
            ' incoming document keys stored on the line itself; quantities, colli and article are
            ' copied unchanged to both sides.
            For Kii = 0 To drsA.Length - 1

                dttMOVCLA.Rows.Add(dttMOVCLA.NewRow)
                With dttMOVCLA.Rows(dttMOVCLA.Rows.Count - 1)
                    'Chiavi documento in uscita
                    '==========================
                    .Item("codditt") = strDittaCorrente
                    .Item("mc_outipo") = strTipo
                    .Item("mc_ouanno") = nAnno
                    .Item("mc_ouserie") = strSerie
                    .Item("mc_ounum") = lNumdoc
                    .Item("mc_oudatdoc") = dtDatdoc

                    'Chiavi documento in ingresso
                    '==============================
                    .Item("mc_intipo") = NTSCStr(drsA(Kii).Item("ec_cltipo"))
                    .Item("mc_inanno") = NTSCInt(drsA(Kii).Item("ec_clanno"))
                    .Item("mc_inserie") = NTSCStr(drsA(Kii).Item("ec_clserie"))
                    .Item("mc_innum") = NTSCInt(drsA(Kii).Item("ec_clnum"))
                    .Item("mc_indatdoc") = oCldBoll.GetMovclaDatdoc(strDittaCorrente, NTSCStr(drsA(Kii).Item("ec_cltipo")), NTSCInt(drsA(Kii).Item("ec_clanno")), NTSCStr(drsA(Kii).Item("ec_clserie")), NTSCInt(drsA(Kii).Item("ec_clnum")))
                    .Item("mc_inriga") = NTSCInt(drsA(Kii).Item("ec_clriga"))
                    .Item("mc_ouriga") = NTSCInt(drsA(Kii).Item("ec_riga"))

                    .Item("mc_carscar") = -1

                    .Item("mc_incodart") = NTSCStr(drsA(Kii).Item("ec_codart"))
                    .Item("mc_inquant") = NTSCDec(drsA(Kii).Item("ec_quant"))
                    .Item("mc_incolli") = NTSCDec(drsA(Kii).Item("ec_colli"))

                    .Item("mc_oucodart") = NTSCStr(drsA(Kii).Item("ec_codart"))
                    .Item("mc_ouquant") = NTSCDec(drsA(Kii).Item("ec_quant"))
                    .Item("mc_oucolli") = NTSCDec(drsA(Kii).Item("ec_colli"))

                    .Item("mc_coefcons") = 1
                    .Item("mc_note") = DBNull.Value
                End With
            Next
            ' Marks every row now in the table as unchanged, so the rebuilt links carry no pending
            ' Added state.
            dttMOVCLA.AcceptChanges()

            ' Reached only when every stage has finished without an abort.
            AggMovcla = True
        Catch ex As System.Exception
            ' The error goes to GestErr and the result is not set to True.
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit, including the early Exit Function paths, so no scratch rows stay
            ' in the local tables.
            dtAppo1.Clear()
            dtEC_InCorso.Clear()
            dtAppo2.Clear()
            dtAppo3.Clear()
            dtAppo4.Clear()
        End Try
    End Function
End Class
