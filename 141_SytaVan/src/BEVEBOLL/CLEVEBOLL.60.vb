' Writes labour rows for the document line lRigaT into the shared table dttLAVCENT, working from
' an order phase row dtrAt and the body row dtrCorpT. Unless bTerzista is set, ScriviRigaLav first
' loads the order's production labour rows through oCldBoll.GetLavcentFromOrd and spreads the
' quantity over them, one new row per production row it touches. If quantity remains, or the whole
' residual is asked for, it then writes one more row from the order phase, with times and values
' computed through oCleComm. While rows are added it sets the shared fields dtrHT and
' bInOnEditLavcent, and it reads the flags bTerzista, bConsMultiEvasRigheOrdNote and
' bRiportaCostiLavOPT. On refusal or error every row added during the call is removed before the
' table is committed with AcceptChanges.
Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True when the labour rows for lRigaT were written or nothing more was needed, and
    ''' False on refusal or error. dQuaDaEva is the quantity to cover and bTuttoIlResiduo asks for
    ''' every open residual instead. dRapporto scales the order-phase times when only part is
    ''' covered, and strFlevasDaeva becomes the evasion flag of that partial order-phase row.
    ''' </summary>
    Public Overridable Function ScriviRigaLav( _
        ByRef dtrCorpT As DataRow, _
        ByRef dtrAt As DataRow, _
        ByVal lRigaT As Integer, _
        ByVal dQuaDaEva As Decimal, _
        ByVal strFlevasDaeva As String, _
        ByVal bTuttoIlResiduo As Boolean, _
        ByVal dRapporto As Decimal) As Boolean

        Dim dttLvcT As New DataTable
        Dim dtrLvc As DataRow
        Dim dQuaEva As Decimal
        Dim dQuaDaEsc As Decimal = 0
        Dim dQuaDaEv As Decimal
        Dim dTempAttPrCol As Decimal
        Dim dTempAttPrColU As Decimal
        Dim dTempEsePrCol As Decimal
        Dim dTempEsePrColU As Decimal
        Dim dValMacc As Decimal
        Dim dValUomo As Decimal
        Dim dValManodOpt As Decimal
        Dim strFlevas As String = "C"
        Dim dRapportoGlob As Decimal = 0
        Dim strErrConvUm As String = ""
        ' Set once a row has been added to dttLAVCENT and cleared only after the final
        ' AcceptChanges, so the Catch knows that the last row belongs to this call and must go.
        Dim bInTryDaMettereInTraDTTLAVCENT As Boolean = False
        ' Row count of dttLAVCENT on entry. The Finally removes every row at or above this index
        ' when the call fails, and a value of -1 disables that cleanup.
        Dim iRigheIniziali As Integer = -1

        Dim dTmpUn As Decimal
        Dim dTmpCOptCOC As Decimal
        Dim dTmpCMACOPTCO As Decimal

        ' Stays False on every path except the three explicit successes, and the Finally tests it
        ' to decide whether to roll back added rows.
        ScriviRigaLav = False

        Try

            iRigheIniziali = dttLAVCENT.Rows.Count
            dQuaDaEsc = dQuaDaEva

            ' dtrHT points at the body row only for the duration of the call, and the Finally sets
            ' it back to Nothing on every exit.
            dtrHT = dtrCorpT

            ' When bTerzista is set the production rows are skipped entirely, and the whole
            ' dQuaDaEva goes to the single order-phase row written below.
            If (Not bTerzista) Then

                ' Loads into dttLvcT the production labour rows tied to this order type, year,
                ' series, number, row and phase. If the load fails the call returns False before
                ' touching dttLAVCENT.
                If Not oCldBoll.GetLavcentFromOrd(strDittaCorrente, dtrAt("at_tipork").ToString, _
                                                    NTSCInt(dtrAt("at_anno")), dtrAt("at_serie").ToString, NTSCInt(dtrAt("at_numord")), _
                                                    NTSCInt(dtrAt("at_riga")), NTSCInt(dtrAt("at_fase")), dttLvcT) Then
                    ScriviRigaLav = False
                    Exit Function
                End If

                ' Each production row receives a share of dQuaDaEsc in table order. Rows are
                ' covered whole while the remainder reaches their residual, and the first row
                ' whose residual exceeds it takes the rest proportionally.
                For Each dtrLvc In dttLvcT.Rows

                    'Per ogni riga della produzione:

                    With dtrLvc

                        ' Example: dQuaDaEva 10 and a first row with lce_qtaes 6 and lce_grqtaeva
                        ' 2 give a residual of 4, covered whole, leaving 6. A second row with
                        ' residual 8 exceeds 6 and goes to the Else branch.
                        If bTuttoIlResiduo Or (dQuaDaEsc >= NTSCDec(.Item("lce_qtaes")) - NTSCDec(.Item("lce_grqtaeva"))) Then

                            ' The full residual is taken, so scrap and both times are also their
                            ' full open amounts, and a negative setup time becomes 0.
                            dQuaEva = NTSCDec(.Item("lce_qtaes")) - NTSCDec(.Item("lce_grqtaeva"))
                            dQuaDaEsc = dQuaDaEsc - dQuaEva

                            dQuaDaEv = NTSCDec(.Item("lce_qtascart")) - NTSCDec(.Item("lce_grqtaevasca"))
                            dTempAttPrCol = NTSCDec(.Item("lce_tempatte")) - NTSCDec(.Item("lce_grtatteva"))
                            If dTempAttPrCol < 0 Then dTempAttPrCol = 0
                            dTempEsePrCol = NTSCDec(.Item("lce_tempese")) - NTSCDec(.Item("lce_grteseeva"))

                            ' Machine and labour values combine setup and running hours with their
                            ' hourly rates, rounded to the decimals returned by
                            ' oCldBoll.TrovaNdec(0).
                            dValMacc = ArrDbl(dTempAttPrCol * NTSCDec(.Item("lce_cmacoratt")) + dTempEsePrCol * NTSCDec(.Item("lce_cmacora")), oCldBoll.TrovaNdec(0))
                            dValUomo = ArrDbl(dTempAttPrCol * NTSCDec(.Item("lce_pagaoratt")) + dTempEsePrCol * NTSCDec(.Item("lce_pagaora")), oCldBoll.TrovaNdec(0))
                            ' Marks the row as fully covered, so the written lce_flevas copies the
                            ' production row's own flag instead of forcing C.
                            strFlevas = "S"


                        Else

                            ' Partial coverage: everything left goes to this row and dQuaDaEsc
                            ' drops to 0, which ends the loop after the row is written.
                            dQuaEva = dQuaDaEsc
                            dQuaDaEsc = 0

                            ' Continuing the example, 6 / 8 gives dRapportoGlob 0.75, which then
                            ' scales scrap and both times of this row. A zero residual gives ratio
                            ' 0 instead of dividing by zero.
                            If (NTSCDec(.Item("lce_qtaes")) - NTSCDec(.Item("lce_grqtaeva"))) <> 0 Then
                                dRapportoGlob = dQuaEva / (NTSCDec(.Item("lce_qtaes")) - NTSCDec(.Item("lce_grqtaeva")))
                            Else
                                dRapportoGlob = 0
                            End If
                            'Calcolo le quantità proporzionali...

                            dQuaDaEv = dRapportoGlob * (NTSCDec(.Item("lce_qtascart")) - NTSCDec(.Item("lce_grqtaevasca")))

                            'Calcolo le ore proporzionali dal tempo attrezzaggio ed esercizio
                            dTempAttPrCol = ArrDbl(dRapportoGlob * (NTSCDec(.Item("lce_tempatte")) - NTSCDec(.Item("lce_grtatteva"))), 4)

                            If (dTempAttPrCol < 0) Then dTempAttPrCol = 0

                            ' Both times are rounded to 4 decimals before costing, so the values
                            ' below use the rounded hours while scrap stays unrounded.
                            dTempEsePrCol = ArrDbl(dRapportoGlob * (NTSCDec(.Item("lce_tempese")) - NTSCDec(.Item("lce_grteseeva"))), 4)

                            dValMacc = ArrDbl(dTempAttPrCol * NTSCDec(.Item("lce_cmacoratt")) + dTempEsePrCol * NTSCDec(.Item("lce_cmacora")), oCldBoll.TrovaNdec(0))
                            dValUomo = ArrDbl(dTempAttPrCol * NTSCDec(.Item("lce_pagaoratt")) + dTempEsePrCol * NTSCDec(.Item("lce_pagaora")), oCldBoll.TrovaNdec(0))
                            strFlevas = "C"

                        End If

                        ' Unless bConsMultiEvasRigheOrdNote allows it, a matching row already in
                        ' dttLAVCENT refuses the call. Matching is on the order key of dtrAt plus
                        ' the production document key G, year, series, number, row and sub-row of
                        ' dtrLvc.
                        If Not bConsMultiEvasRigheOrdNote Then
                            If dttLAVCENT.Select("lce_ortipo = '" & dtrAt.Item("at_tipork").ToString & _
                                                 "' AND lce_oranno = " & dtrAt.Item("at_anno").ToString & _
                                                 " AND lce_orserie = '" & dtrAt.Item("at_serie").ToString & _
                                                 "' AND lce_ornum = " & dtrAt.Item("at_numord").ToString & _
                                                 " AND lce_orriga = " & dtrAt.Item("at_riga").ToString & _
                                                 " AND lce_orfase = " & dtrAt.Item("at_fase").ToString & _
                                                 " AND lce_gtipork = 'G" & _
                                                 "' AND lce_ganno = " & dtrLvc.Item("lce_anno").ToString & _
                                                 " AND lce_gserie = '" & dtrLvc.Item("lce_serie").ToString & _
                                                 "' AND lce_gnumdoc = " & dtrLvc.Item("lce_numdoc").ToString & _
                                                 " AND lce_griga = " & dtrLvc.Item("lce_riga").ToString & _
                                                 " AND lce_grigaa = " & dtrLvc.Item("lce_rigaa").ToString).Length > 0 Then
                                ScriviRigaLav = False
                                Exit Function
                            End If
                        End If

                    End With

                    Try

                        ' Raised while the new row is added and filled, and lowered in the Finally
                        ' even when filling throws.
                        bInOnEditLavcent = True

                        ' The new row is appended and then addressed as the last row of
                        ' dttLAVCENT, so nothing may add rows between these two steps.
                        dttLAVCENT.Rows.Add(dttLAVCENT.NewRow)
                        bInTryDaMettereInTraDTTLAVCENT = True
                        With dttLAVCENT.Rows(dttLAVCENT.Rows.Count - 1)

                            ' codditt is assigned twice, first a dot and then the current company,
                            ' and only the second value remains in the row.
                            .Item("codditt") = "."
                            .Item("codditt") = strDittaCorrente
                            .Item("lce_riga") = lRigaT

                            'Inserimento dati:
                            'Dati corpo ordine:
                            .Item("lce_codart") = dtrCorpT.Item("ec_codart")
                            ' Centre, rates, notes and flags are copied from the production row,
                            ' while article and job fields come from the body row dtrCorpT.
                            .Item("lce_codlavo") = dtrLvc.Item("lce_codlavo")
                            .Item("lce_qtaes") = dQuaEva
                            .Item("lce_qtascart") = dQuaDaEv
                            .Item("lce_tempatte") = dTempAttPrCol
                            .Item("lce_tempese") = dTempEsePrCol
                            .Item("lce_tempattees") = dTempAttPrCol
                            .Item("lce_tempesees") = dTempEsePrCol
                            .Item("lce_flevas") = IIf(strFlevas = "C", "C", dtrLvc.Item("lce_flevas")).ToString
                            .Item("lce_codcent") = dtrLvc.Item("lce_codcent")
                            .Item("lce_controp") = dtrLvc.Item("lce_controp")
                            .Item("lce_codcena") = dtrLvc.Item("lce_codcena")
                            .Item("lce_start") = dtrLvc.Item("lce_start")
                            .Item("lce_stop") = dtrLvc.Item("lce_stop")
                            .Item("lce_cmacora") = dtrLvc.Item("lce_cmacora")
                            .Item("lce_pagaora") = dtrLvc.Item("lce_pagaora")
                            .Item("lce_cmacoratt") = dtrLvc.Item("lce_cmacoratt")
                            .Item("lce_pagaoratt") = dtrLvc.Item("lce_pagaoratt")
                            .Item("lce_valore") = dValMacc
                            .Item("lce_valmo") = dValUomo
                            .Item("lce_valorev") = dtrLvc.Item("lce_valorev")
                            .Item("lce_commeca") = dtrCorpT.Item("ec_commeca")
                            .Item("lce_subcommeca") = dtrCorpT.Item("ec_subcommeca")
                            .Item("lce_codcfam") = dtrCorpT.Item("ec_codcfam")
                            .Item("lce_note") = dtrLvc.Item("lce_note")
                            .Item("lce_flelab") = dtrLvc.Item("lce_flelab")
                            .Item("lce_flcom") = dtrLvc.Item("lce_flcom")
                            .Item("lce_unlav") = dtrLvc.Item("lce_unlav")
                            .Item("lce_codcope") = dtrLvc.Item("lce_codcope")

                            ' The order key comes from the production row, and the G key points
                            ' back at that production row, which is the key the duplicate check
                            ' above searches for.
                            .Item("lce_ortipo") = dtrLvc.Item("lce_ortipo")
                            .Item("lce_oranno") = dtrLvc.Item("lce_oranno")
                            .Item("lce_orserie") = dtrLvc.Item("lce_orserie")
                            .Item("lce_ornum") = dtrLvc.Item("lce_ornum")
                            .Item("lce_orriga") = dtrLvc.Item("lce_orriga")
                            .Item("lce_orfase") = dtrLvc.Item("lce_orfase")
                            .Item("lce_gtipork") = "G"
                            .Item("lce_ganno") = dtrLvc.Item("lce_anno")
                            .Item("lce_gserie") = dtrLvc.Item("lce_serie")
                            .Item("lce_gnumdoc") = dtrLvc.Item("lce_numdoc")
                            .Item("lce_griga") = dtrLvc.Item("lce_riga")
                            .Item("lce_grigaa") = dtrLvc.Item("lce_rigaa")

                            .Item("lce_ciclo") = dtrLvc.Item("lce_ciclo")
                            .Item("lce_cicloriga") = dtrLvc.Item("lce_cicloriga")

                        End With

                    Finally
                        bInOnEditLavcent = False
                    End Try


                    ' Stops once the quantity is used up, while with bTuttoIlResiduo every
                    ' production row is written.
                    If dQuaDaEsc <= 0 And Not bTuttoIlResiduo Then
                        Exit For
                    End If

                Next

                ' Quantity fully spread over production rows means no order-phase row is needed.
                ' Otherwise control falls through to the order phase, either because quantity
                ' remains or because the whole residual was asked for.
                If dQuaDaEsc <= 0 And Not bTuttoIlResiduo Then
                    ScriviRigaLav = True
                    Exit Function
                End If


            End If

            With dtrAt

                ' A phase already flagged S gets no order-phase row, and the rows written from
                ' production above are kept.
                If .Item("at_flevas").ToString = "S" Then
                    ScriviRigaLav = True
                    Exit Function
                End If

                If bTuttoIlResiduo Then

                    ' Open quantity of the phase, never negative: planned 100 with 120 already
                    ' evaded gives 0 rather than -20.
                    dQuaEva = NTSCDec(.Item("at_qtapr")) - NTSCDec(.Item("at_qtaes"))
                    If dQuaEva < 0 Then dQuaEva = 0

                    ' When ec_umprz is S the quantity goes through oCleComm.ConvQuantUM to the
                    ' body row's unit. A failure reports strErrConvUm, if any, through a remote
                    ' event and returns False.
                    If dtrCorpT.Item("ec_umprz").ToString = "S" Then
                        If Not oCleComm.ConvQuantUM(strDittaCorrente, dtrCorpT.Item("ec_codart").ToString, _
                                        dtrCorpT.Item("ec_ump").ToString, _
                                        dQuaEva, 0, 0, 0, dtrCorpT.Item("ec_unmis").ToString, _
                                        dTmpUn, strErrConvUm, _
                                        Me.NDecSuQtaDaUnMis(strDittaCorrente, dtrCorpT.Item("ec_unmis").ToString), _
                                        ".", ".", -1, ".", -1, ".", ".") Then

                            If strErrConvUm <> "" Then
                                Dim e As New NTSEventArgs("", strErrConvUm)
                                MyBase.ThrowRemoteEvent(e)
                            End If
                            ScriviRigaLav = False
                            Exit Function
                        End If
                    End If

                    ' Each open time is planned minus already evaded, clamped at 0. The U variants
                    ' are passed alongside the plain ones to the labour value calculation.
                    dTempAttPrColU = NTSCDec(.Item("at_tempattpru")) - NTSCDec(.Item("at_tempatteesu"))
                    If dTempAttPrColU < 0 Then dTempAttPrColU = 0
                    dTempAttPrCol = NTSCDec(.Item("at_tempattpr")) - NTSCDec(.Item("at_tempattees"))
                    If dTempAttPrCol < 0 Then dTempAttPrCol = 0

                    dTempEsePrColU = NTSCDec(.Item("at_tempesepru")) - NTSCDec(.Item("at_tempeseesu"))
                    If dTempEsePrColU < 0 Then dTempEsePrColU = 0
                    dTempEsePrCol = NTSCDec(.Item("at_tempesepr")) - NTSCDec(.Item("at_tempesees"))
                    If dTempEsePrCol < 0 Then dTempEsePrCol = 0

                    ' Unlike the production branch, values come from oCleComm using the centre
                    ' as_codcent, the phase rates and, for labour, the operator counts
                    ' at_operattpr and at_operesepr.
                    dValMacc = oCleComm.CalcolaValoreMacchina(strDittaCorrente, NTSCInt(.Item("as_codcent")), dTempAttPrCol, NTSCDec(.Item("as_cmacoratt")), dTempEsePrCol, NTSCDec(.Item("as_cmacora")))

                    dValUomo = oCleComm.CalcolaValoreUomo(strDittaCorrente, NTSCInt(.Item("as_codcent")), _
                                                dTempAttPrColU, dTempAttPrCol, NTSCInt(.Item("at_operattpr")), NTSCDec(.Item("as_pagaoratt")), dTempEsePrColU, dTempEsePrCol, NTSCInt(.Item("at_operesepr")), NTSCDec(.Item("as_pagaora")))

                    dValManodOpt = 0
                    dTmpCMACOPTCO = 0

                    ' For bTerzista with bRiportaCostiLavOPT, the body row's ec_prezzo and
                    ' ec_prezvalc are read here and written back to the same columns when the row
                    ' is filled.
                    If bTerzista Then
                        If bRiportaCostiLavOPT Then
                            dTmpCOptCOC = NTSCDec(dtrCorpT.Item("ec_prezzo"))
                            dTmpCMACOPTCO = NTSCDec(dtrCorpT.Item("ec_prezvalc"))
                        End If
                    End If

                    ' The whole residual is taken, so the order-phase row is flagged S whatever
                    ' strFlevasDaeva holds.
                    strFlevas = "S"

                Else

                    ' dQuaDaEsc is what the production rows left over, or all of dQuaDaEva when
                    ' bTerzista skipped them.
                    dQuaEva = dQuaDaEsc

                    ' Same unit conversion check as in the whole-residual branch, with the same
                    ' refusal on failure.
                    If dtrCorpT.Item("ec_umprz").ToString = "S" Then
                        If Not oCleComm.ConvQuantUM(strDittaCorrente, dtrCorpT.Item("ec_codart").ToString, _
                                        dtrCorpT.Item("ec_ump").ToString, _
                                        dQuaEva, 0, 0, 0, dtrCorpT.Item("ec_unmis").ToString, _
                                        dTmpUn, strErrConvUm, _
                                        Me.NDecSuQtaDaUnMis(strDittaCorrente, dtrCorpT.Item("ec_unmis").ToString), _
                                        ".", ".", -1, ".", -1, ".", ".") Then

                            If strErrConvUm <> "" Then
                                Dim e As New NTSEventArgs("", strErrConvUm)
                                MyBase.ThrowRemoteEvent(e)
                            End If
                            ScriviRigaLav = False
                            Exit Function
                        End If
                    End If

                    dQuaDaEv = 0

                    ' Open setup time is scaled by dRapporto and kept between 0 and the open
                    ' amount. An open 2 with ratio 0.5 gives 1, and with ratio 1.5 gives 3, cut
                    ' back to 2.
                    dTempAttPrColU = (NTSCDec(.Item("at_tempattpru")) - NTSCDec(.Item("at_tempatteesu"))) * dRapporto
                    If dTempAttPrColU < 0 Then dTempAttPrColU = 0
                    If dTempAttPrColU > (NTSCDec(.Item("at_tempattpru")) - NTSCDec(.Item("at_tempatteesu"))) Then _
                        dTempAttPrColU = (NTSCDec(.Item("at_tempattpru")) - NTSCDec(.Item("at_tempatteesu")))
                    If dTempAttPrColU < 0 Then dTempAttPrColU = 0

                    dTempAttPrCol = (NTSCDec(.Item("at_tempattpr")) - NTSCDec(.Item("at_tempattees"))) * dRapporto
                    If dTempAttPrCol < 0 Then dTempAttPrCol = 0
                    If dTempAttPrCol > (NTSCDec(.Item("at_tempattpr")) - NTSCDec(.Item("at_tempattees"))) Then _
                        dTempAttPrCol = (NTSCDec(.Item("at_tempattpr")) - NTSCDec(.Item("at_tempattees")))
                    If dTempAttPrCol < 0 Then dTempAttPrCol = 0


                    ' Running times are scaled by dRapporto and clamped at 0 only.
                    dTempEsePrColU = (NTSCDec(.Item("at_tempesepru")) - NTSCDec(.Item("at_tempeseesu"))) * dRapporto
                    If dTempEsePrColU < 0 Then dTempEsePrColU = 0

                    dTempEsePrCol = (NTSCDec(.Item("at_tempesepr")) - NTSCDec(.Item("at_tempesees"))) * dRapporto
                    If dTempEsePrCol < 0 Then dTempEsePrCol = 0


                    ' Values are computed from the scaled hours with the same oCleComm calls as
                    ' the whole-residual branch.
                    dValMacc = oCleComm.CalcolaValoreMacchina(strDittaCorrente, NTSCInt(.Item("as_codcent")), dTempAttPrCol, NTSCDec(.Item("as_cmacoratt")), dTempEsePrCol, NTSCDec(.Item("as_cmacora")))

                    dValUomo = oCleComm.CalcolaValoreUomo(strDittaCorrente, NTSCInt(.Item("as_codcent")), _
                                        dTempAttPrColU, dTempAttPrCol, NTSCInt(.Item("at_operattpr")), NTSCDec(.Item("as_pagaoratt")), dTempEsePrColU, dTempEsePrCol, NTSCInt(.Item("at_operesepr")), NTSCDec(.Item("as_pagaora")))
                    dValManodOpt = 0
                    dTmpCMACOPTCO = 0
                    If bTerzista Then
                        If bRiportaCostiLavOPT Then
                            dTmpCOptCOC = NTSCDec(dtrCorpT.Item("ec_prezzo"))
                            dTmpCMACOPTCO = NTSCDec(dtrCorpT.Item("ec_prezvalc"))
                        End If
                    End If
                    ' Partial coverage uses the caller's flag strFlevasDaeva for lce_flevas.
                    strFlevas = strFlevasDaeva
                End If

                ' Without bConsMultiEvasRigheOrdNote, an existing row for this phase with
                ' lce_gnumdoc = 0 is tolerated only when the body table dttEC holds several
                ' suitable lines for the same order row.
                If Not bConsMultiEvasRigheOrdNote Then
                    If dttLAVCENT.Select("lce_ortipo = '" & dtrAt.Item("at_tipork").ToString & _
                                                "' AND lce_oranno = " & dtrAt.Item("at_anno").ToString & _
                                                " AND lce_orserie = '" & dtrAt.Item("at_serie").ToString & _
                                                "' AND lce_ornum = " & dtrAt.Item("at_numord").ToString & _
                                                " AND lce_orriga = " & dtrAt.Item("at_riga").ToString & _
                                                " AND lce_orfase = " & dtrAt.Item("at_fase").ToString & _
                                                " AND lce_gnumdoc = 0").Length > 0 Then

                        ' Collects all body lines pointing at the same order row, and a single
                        ' match or none returns False.
                        Dim dTTECTmp As DataRow() = dttEC.Select("ec_ortipo = '" & dtrAt.Item("at_tipork").ToString & _
                                            "' AND ec_oranno = " & dtrAt.Item("at_anno").ToString & _
                                            " AND ec_orserie = '" & dtrAt.Item("at_serie").ToString & _
                                            "' AND ec_ornum = " & dtrAt.Item("at_numord").ToString & _
                                            " AND ec_orriga = " & dtrAt.Item("at_riga").ToString)
                        If dTTECTmp.Length > 1 Then

                            Dim bSonoNuvolaDocValida As Boolean = True
                            ' Consecutive body lines are compared on ec_nptipo, ec_npanno,
                            ' ec_npserie, ec_npnum and ec_npriga. Two neighbours equal on all five
                            ' refuse the call. Only adjacent pairs in Select order are compared.
                            For iRigaTmp As Integer = 1 To dTTECTmp.Length - 1
                                'Controllo se è la stessa scheda: tipo, anno, serie, numero e riga
                                If Not (NTSCStr(dTTECTmp(iRigaTmp).Item("ec_nptipo")) = NTSCStr(dTTECTmp(iRigaTmp - 1).Item("ec_nptipo")) AndAlso _
                                    NTSCInt(dTTECTmp(iRigaTmp).Item("ec_npanno")) = NTSCInt(dTTECTmp(iRigaTmp - 1).Item("ec_npanno")) AndAlso _
                                    NTSCStr(dTTECTmp(iRigaTmp).Item("ec_npserie")) = NTSCStr(dTTECTmp(iRigaTmp - 1).Item("ec_npserie")) AndAlso _
                                    NTSCInt(dTTECTmp(iRigaTmp).Item("ec_npnum")) = NTSCInt(dTTECTmp(iRigaTmp - 1).Item("ec_npnum"))) OrElse _
                                    Not (NTSCInt(dTTECTmp(iRigaTmp).Item("ec_npriga")) = NTSCInt(dTTECTmp(iRigaTmp - 1).Item("ec_npriga"))) Then
                                Else
                                    bSonoNuvolaDocValida = False
                                End If

                                If Not bSonoNuvolaDocValida Then
                                    ScriviRigaLav = False
                                    Exit Function
                                End If

                            Next
                        Else
                            ScriviRigaLav = False
                            Exit Function
                        End If

                    End If
                End If

            End With

            ' Same add-then-fill pattern as in the loop, this time filling from the order phase
            ' dtrAt and its centre fields.
            Try
                bInOnEditLavcent = True

                dttLAVCENT.Rows.Add(dttLAVCENT.NewRow)
                bInTryDaMettereInTraDTTLAVCENT = True

                With dttLAVCENT.Rows(dttLAVCENT.Rows.Count - 1)

                    .Item("codditt") = "."
                    .Item("codditt") = strDittaCorrente
                    .Item("lce_riga") = lRigaT

                    'Inserimento dati:
                    'Dati corpo ordine:
                    .Item("lce_codart") = dtrCorpT.Item("ec_codart")
                    .Item("lce_codlavo") = dtrAt.Item("at_codlavo")

                    .Item("lce_tempatteu") = dTempAttPrColU
                    .Item("lce_tempatte") = dTempAttPrCol

                    .Item("lce_operatte") = dtrAt.Item("at_operattpr")

                    .Item("lce_tempeseu") = dTempEsePrColU
                    .Item("lce_tempese") = dTempEsePrCol
                    .Item("lce_operese") = dtrAt.Item("at_operesepr")


                    ' With GestioneTempiUomoMacchina set to S, the evaded times lce_tempattees and
                    ' lce_tempesees start at 0. Otherwise they equal the machine times just
                    ' written.
                    If oApp.oGvar.GestioneTempiUomoMacchina = "S" Then
                        .Item("lce_tempattees") = 0D
                        .Item("lce_tempesees") = 0D

                    Else
                        .Item("lce_tempattees") = dTempAttPrCol
                        .Item("lce_tempesees") = dTempEsePrCol
                    End If

                    .Item("lce_flevas") = strFlevas

                    .Item("lce_codcent") = NTSCInt(dtrAt.Item("as_codcent"))
                    .Item("lce_codmacc") = NTSCStr(dtrAt.Item("as_codmacc"))


                    ' Order-phase rows get lce_qtadisimp equal to the evaded quantity and a scrap
                    ' of 0.
                    .Item("lce_qtaes") = dQuaEva
                    .Item("lce_qtascart") = 0
                    .Item("lce_qtadisimp") = dQuaEva


                    If bTerzista And bRiportaCostiLavOPT Then
                        dtrCorpT.Item("ec_prezvalc") = dTmpCMACOPTCO
                        dtrCorpT.Item("ec_prezzo") = dTmpCOptCOC
                    End If

                    ' Without a work centre (as_codcent 0), every rate, value, counter-entry and
                    ' cost-centre field is zeroed, and the values computed above are discarded.
                    If NTSCInt(dtrAt.Item("as_codcent")) = 0 Then
                        .Item("lce_cmacora") = 0
                        .Item("lce_pagaora") = 0
                        .Item("lce_cmacoratt") = 0
                        .Item("lce_pagaoratt") = 0
                        .Item("lce_valore") = 0
                        .Item("lce_valmo") = 0
                        .Item("lce_controp") = 0
                        .Item("lce_codcena") = 0
                    Else
                        .Item("lce_cmacora") = dtrAt.Item("as_cmacora")
                        .Item("lce_pagaora") = dtrAt.Item("as_pagaora")
                        .Item("lce_cmacoratt") = dtrAt.Item("as_cmacoratt")
                        .Item("lce_pagaoratt") = dtrAt.Item("as_pagaoratt")
                        .Item("lce_valore") = dValMacc
                        .Item("lce_valmo") = dValUomo
                        .Item("lce_controp") = dtrAt.Item("as_controp")
                        .Item("lce_codcena") = dtrAt.Item("as_codcena")
                    End If


                    ' lce_valorev receives dValManodOpt, which both branches set to 0.
                    .Item("lce_valorev") = dValManodOpt
                    .Item("lce_commeca") = dtrCorpT.Item("ec_commeca")
                    .Item("lce_subcommeca") = dtrCorpT.Item("ec_subcommeca")
                    .Item("lce_codcfam") = dtrCorpT.Item("ec_codcfam")

                    .Item("lce_note") = dtrAt.Item("at_note")

                    .Item("lce_ortipo") = dtrAt.Item("at_tipork")
                    .Item("lce_oranno") = dtrAt.Item("at_anno")
                    .Item("lce_orserie") = dtrAt.Item("at_serie")
                    .Item("lce_ornum") = dtrAt.Item("at_numord")
                    .Item("lce_orriga") = dtrAt.Item("at_riga")
                    .Item("lce_orfase") = dtrAt.Item("at_fase")

                    .Item("lce_ciclo") = dtrAt.Item("at_ciclo")
                    .Item("lce_cicloriga") = dtrAt.Item("at_cicloriga")

                End With
            Finally
                bInOnEditLavcent = False
            End Try
            ' Committing the new rows and clearing the flag marks the success path, so past this
            ' point the Catch no longer deletes the last row.
            dttLAVCENT.AcceptChanges()
            bInTryDaMettereInTraDTTLAVCENT = False

            ScriviRigaLav = True
            Exit Function

        Catch ex As Exception

            ' Only the last row is deleted here. The Finally removes any earlier rows of this call
            ' because ScriviRigaLav is still False.
            If bInTryDaMettereInTraDTTLAVCENT Then dttLAVCENT.Rows(dttLAVCENT.Rows.Count - 1).Delete()

            ' GestErr handles the exception, and the function result stays False.
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit, releasing dtrHT and emptying the scratch table dttLvcT.
            dtrHT = Nothing
            dttLvcT.Clear()
            ' This Finally also runs on every Exit Function inside the Try. Rows added for earlier
            ' production rows before a refusal are removed here before the commit.
            If Not ScriviRigaLav AndAlso iRigheIniziali >= 0 Then
                For iRigaDel As Integer = dttLAVCENT.Rows.Count - 1 To iRigheIniziali Step -1
                    dttLAVCENT.Rows.RemoveAt(iRigaDel)
                Next
            End If
            ' Runs on success and failure alike, so the rows kept or removed above are committed
            ' before the method returns.
            dttLAVCENT.AcceptChanges()
        End Try

    End Function

End Class
