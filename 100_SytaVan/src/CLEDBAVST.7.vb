' Builds the time and cost lines for an order line's work phases. ScriviLavcent reads the AVLAVP
' rows supplied by oCldAvst and, for each one, first lets ScriviLavcentRighePrec spread the
' produced quantity over the rows of the earlier phases, then writes the row itself. Both methods
' share one line counter passed ByRef, so the lines of earlier phases and of the current row are
' numbered in the order they are written. Costs come either from the order price less discounts
' (bTerzista) or from hourly rates times converted time. Errors are either rethrown as
' NTSException or raised as a remote event, as GestErrorCallThrow decides.
Option Strict Off
Option Explicit On

Partial Public Class CLEDBAVST
	Inherits CLE__BASN
	
	''' <summary>
	''' Shorter overload that runs the full ScriviLavcent with a produced quantity of zero. When an
	''' error is raised as a remote event instead of thrown, the function ends without a Return and
	''' so yields False.
	''' </summary>
	Public Overridable Function ScriviLavcent(ByRef dsMovord As DataSet, ByVal strFlevas As String, ByVal dQtadisimp As Decimal, ByVal lAvlavpProgr As Integer, ByVal strSerieDoc As String, ByVal dQtaordEvasa As Decimal, ByVal strDitta As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal dScont1 As Decimal, ByVal dScont2 As Decimal, ByVal dScont3 As Decimal, ByVal dScont4 As Decimal, ByVal dScont5 As Decimal, ByVal dScont6 As Decimal, ByVal dedScont1 As Decimal, ByVal dedScont2 As Decimal, ByVal dedScopag As Decimal, ByVal bTerzista As Boolean, ByVal lIITTMmlavceT As Integer, ByRef dsMemoAvlavp As DataSet) As Boolean
		Try
			Return ScriviLavcent(dsMovord, strFlevas, dQtadisimp, lAvlavpProgr, strSerieDoc, dQtaordEvasa, strDitta, lNumT, lMmriga, dScont1, dScont2, dScont3, dScont4, dScont5, dScont6, dedScont1, dedScont2, dedScopag, bTerzista, lIITTMmlavceT, dsMemoAvlavp, 0)
		Catch ex As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function
	
	''' <summary>
	''' dQtaProd is added to each AVLAVP row's lce_qtascart to give the quantity that
	''' ScriviLavcentRighePrec spreads over that row's earlier phases. The method returns False as
	''' soon as any helper reports failure.
	''' </summary>
	Public Overridable Function ScriviLavcent(ByRef dsMovord As DataSet, ByVal strFlevas As String, ByVal dQtadisimp As Decimal, ByVal lAvlavpProgr As Integer, ByVal strSerieDoc As String, ByVal dQtaordEvasa As Decimal, ByVal strDitta As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal dScont1 As Decimal, ByVal dScont2 As Decimal, ByVal dScont3 As Decimal, ByVal dScont4 As Decimal, ByVal dScont5 As Decimal, ByVal dScont6 As Decimal, ByVal dedScont1 As Decimal, ByVal dedScont2 As Decimal, ByVal dedScopag As Decimal, ByVal bTerzista As Boolean, ByVal lIITTMmlavceT As Integer, ByRef dsMemoAvlavp As DataSet, ByVal dQtaProd As Decimal) As Boolean
		Dim dsAvlavp As DataSet = Nothing
		Dim dRgon As Decimal
		Dim dRgoff As Decimal
		Dim dTotpag As Decimal
		Dim dTotcma As Decimal
		Dim lRiga As Integer
		Dim i As Integer
		Dim nFaseCopSup As Integer
		Dim dScartoPrimaFase As Decimal
		Dim dScartoUsato As Decimal
		
		Try
			
			Dim dtMyDati() As Object = {dsMovord, strFlevas, dQtadisimp, lAvlavpProgr, strSerieDoc, dQtaordEvasa, strDitta, lNumT, lMmriga, dScont1, dScont2, dScont3, dScont4, dScont5, dScont6, dedScont1, dedScont2, dedScopag, bTerzista, lIITTMmlavceT, dsMemoAvlavp}
			Dim myArList As New ArrayList(dtMyDati)
			Dim objOutParams As Object = Nothing
			' When a custom class supplies this method, it runs instead of the code below. The two
			' ByRef DataSets are copied back from positions 0 and 20 of the list, and the custom
			' output becomes the result, so none of the standard writes happen.
			If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArList, objOutParams) = True Then
				' parameters
				dsMovord = myArList(0)
				dsMemoAvlavp = myArList(20)
				
				' return value
				Return objOutParams
			End If
			
			' Fills dsAvlavp with the rows to process. Each row supplies the phase (lce_orfase),
			' LCE_STOP, times, scrap, barcode and rates used below.
			Call oCldAvst.ScriviLavcentGetAvlavp(strDitta, dsMovord, lAvlavpProgr, dsAvlavp)
			
			i = 0
			' i counts written lines. It goes ByRef into ScriviLavcentRighePrec, which adds one
			' per line it writes, and is then raised once more for the current row. Example:
			' starting from 0 with two earlier-phase lines, the current row gets number 3.
			For lRiga = 0 To dsAvlavp.Tables("AVLAVP").Rows.Count - 1 Step 1
				
                ' Earlier phases are handled first, so their lines take the lower numbers.
                ' dScartoUsato accumulates across all rows of this loop.
                If Not ScriviLavcentRighePrec(dsMovord, strFlevas, dQtaProd + NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtascart")), lAvlavpProgr, strSerieDoc, dQtaordEvasa, i, dScartoUsato, NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_orfase")), NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("LCE_STOP")), strDitta, lNumT, lMmriga, bTerzista, dScont1, dScont2, dScont3, dScont4, dScont5, dScont6, dedScont1, dedScont2, dedScopag, lIITTMmlavceT, dsMemoAvlavp) Then
                    Return False
                End If
				
				i = i + 1
				
				' Stamps the AVLAVP record with the document keys, strFlevas and line number i
				' before the line itself is inserted.
				Call oCldAvst.ScriviLavcentUpdateAvlavp(strDitta, strSerieDoc, lNumT, lMmriga, i, strFlevas, lAvlavpProgr, dsMemoAvlavp)
				
				' The current row keeps its full recorded times, while earlier-phase lines get
				' times scaled to the quantity they take.
				dRgon = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_tempese"))
				dRgoff = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_tempesees"))
				
				nFaseCopSup = NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_codcopesup"))
				If Not ScaricaRigheS(dRgon, dRgoff, NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_codcopesup")), NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_barcode")), NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("LCE_STOP")), strFlevas, strSerieDoc, strDitta, lNumT, lMmriga, dsMemoAvlavp) Then
					Return False
				End If
				
				' Negative scrap is written as zero.
				dScartoPrimaFase = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtascart"))
				If dScartoPrimaFase < 0 Then dScartoPrimaFase = 0
				
				If bTerzista Then
					' Subcontractor cost is price × lce_qtaes / mo_perqta, reduced by the six
					' discounts in sequence and rounded, then reduced by dedScont1, dedScont2 and
					' dedScopag and rounded again. No pay is recorded. Example: price 10, qtaes 5,
					' perqta 1, dScont1 10 and every other discount 0 gives 10×5/1×0.9 = 45.
					dTotcma = ArrDbl(ArrDbl(NTSCDec(dsMovord.Tables("MOVORD").Rows(0).Item("mo_prezzo")) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaes")) / NTSCDec(dsMovord.Tables("MOVORD").Rows(0).Item("mo_perqta")) * (100 - dScont1) / 100 * (100 - dScont2) / 100 * (100 - dScont3) / 100 * (100 - dScont4) / 100 * (100 - dScont5) / 100 * (100 - dScont6) / 100, oCldAvst.TrovaNdec(0)) * (100 - dedScont1) / 100 * (100 - dedScont2) / 100 * (100 - dedScopag) / 100, oCldAvst.TrovaNdec(0))
					dTotpag = 0
				Else
					' For internal work, the ON time (dRgon) is converted with ConvOra60Ora100 and
					' multiplied by hourly rates. Flag "S" selects as_pagaoratt and as_cmacoratt
					' instead of as_pagaora and as_cmacora. Both amounts are rounded to
					' TrovaNdec(0) decimals.
					If NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_flattrezz")) = "S" Then
						dTotpag = ArrDbl(ConvOra60Ora100(dRgon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_pagaoratt")), oCldAvst.TrovaNdec(0))
						dTotcma = ArrDbl(ConvOra60Ora100(dRgon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_cmacoratt")), oCldAvst.TrovaNdec(0))
					Else
						dTotpag = ArrDbl(ConvOra60Ora100(dRgon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_pagaora")), oCldAvst.TrovaNdec(0))
						dTotcma = ArrDbl(ConvOra60Ora100(dRgon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_cmacora")), oCldAvst.TrovaNdec(0))
					End If
				End If
				
				' Inserts line i with the row's full times, the clamped scrap, both amounts and
				' dQtadisimp.
				Call oCldAvst.ScriviLavcentInsertLavcent(strDitta, strSerieDoc, lNumT, lMmriga, i, dsMovord, dsAvlavp.Tables("AVLAVP").Rows(lRiga), dRgon, dRgoff, strFlevas, dScartoPrimaFase, dTotcma, dTotpag, dQtadisimp, lIITTMmlavceT)
				
			Next 
			
			' An empty dsAvlavp reaches here with nothing written and still returns True.
			Return True
			
		Catch ex As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Spreads dQtaProd over the rows of the phases before nFaseFinale, writing a line for each row
	''' not already covered by quantity evaded earlier. lRigaa (the line counter) and dScartoUsato
	''' are shared ByRef with ScriviLavcent. Returns True also when it stops early after the
	''' quantity warning.
	''' </summary>
	Public Overridable Function ScriviLavcentRighePrec(ByRef dsMovord As DataSet, ByVal strFlevas As String, ByVal dQtaProd As Decimal, ByVal lAvlavpProgr As Integer, ByVal strSerieDoc As String, ByVal dQtaGiaEvaFaseFinale As Decimal, ByRef lRigaa As Integer, ByRef dScartoUsato As Decimal, ByVal nFaseFinale As Integer, ByVal dtstopFaseFinale As String, ByVal strDitta As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal bTerzista As Boolean, ByVal dScont1 As Decimal, ByVal dScont2 As Decimal, ByVal dScont3 As Decimal, ByVal dScont4 As Decimal, ByVal dScont5 As Decimal, ByVal dScont6 As Decimal, ByVal dedScont1 As Decimal, ByVal dedScont2 As Decimal, ByVal dedScopag As Decimal, ByVal lIITTMmlavceT As Integer, ByRef dsMemoAvlavp As DataSet) As Boolean
		Dim dsAvlavp As DataSet = Nothing
        Dim dResiduoGia As Decimal
        Dim dEvasoSuRigaCorr As Decimal = 0
        Dim dResiduoRiga As Decimal
        Dim dEvasoBufferCorr As Decimal = 0
        Dim dQtaMoonrCalcolata As Decimal
        Dim dTempoPrecGon As Decimal
        Dim dTempoPrecGoff As Decimal
        Dim dTempo As Decimal
        Dim dQtaMaxRiga As Decimal
        Dim dQtaTempo As Decimal
        Dim dTotpag As Decimal
        Dim dTotcma As Decimal
        Dim lRiga As Integer
        Dim i As Integer
        Dim nFaseCopSup As Integer
        Dim dScartoPrimaFase As Decimal = 0
        Dim dScartoRiga As Decimal

        Dim dsScartoVers As DataSet = Nothing

        Try

            ' dQtaMoonrCalcolata is the quantity still to assign within the current phase; each
            ' phase starts again from dQtaProd.
            dQtaMoonrCalcolata = dQtaProd
            ' -1 means no phase has been seen yet. Afterwards i holds the current lce_orfase,
            ' unlike the caller's i, which counts lines.
            i = -1

            ' CorreggiRigheS runs before the rows are read, and a failure stops here with False.
            If Not CorreggiRigheS(dsMovord, nFaseFinale, dtstopFaseFinale, strDitta, dsMemoAvlavp) Then
                Return False
            End If

            ' With bCheckQtaFasiFinale set, the stop-date filter is widened to 31/12/2099 and the
            ' already-evaded quantity comes from mo_quaeva instead of the parameter. When that
            ' quantity is non-zero, the scrap already recorded for the order's barcode is added.
            ' Example: mo_quaeva 8 plus SCARTOEVASO 2 gives 10.
            If bCheckQtaFasiFinale Then
                dtstopFaseFinale = IntSetDate("31/12/2099")
                dQtaGiaEvaFaseFinale = NTSCDec(dsMovord.Tables("MOVORD").Rows(0).Item("mo_quaeva"))
                If Not dQtaGiaEvaFaseFinale = 0 Then
                    Call oCldAvst.RecodVersaGetScartoVersatoAvlavp(strDitta, NTSCStr(dsMovord.Tables("MOVORD").Rows(0).Item("lce_barcode")), dsScartoVers)
                    dQtaGiaEvaFaseFinale = dQtaGiaEvaFaseFinale + NTSCDec(dsScartoVers.Tables("AVLAVP").Rows(0).Item("SCARTOEVASO"))
                    dsScartoVers = New DataSet
                End If
            End If

            ' dResiduoGia is the already-evaded quantity not yet matched against rows; rows in
            ' state "V" consume it.
            dResiduoGia = dQtaGiaEvaFaseFinale

            Call oCldAvst.ScriviLavcentRighePrecGetAvlavp(strDitta, dsMovord, dtstopFaseFinale, nFaseFinale, dsAvlavp)

            For lRiga = 0 To dsAvlavp.Tables("AVLAVP").Rows.Count - 1 Step 1

                ' The first row opens the first phase and fetches that phase's scrap budget from
                ' GetScartoLavcent.
                If i = -1 Then
                    i = NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_orfase"))
                    dScartoPrimaFase = oCldAvst.GetScartoLavcent(strDitta, dsAvlavp.Tables("AVLAVP").Rows(lRiga))
                End If

                ' On a phase change, the already-evaded amount restarts from dQtaGiaEvaFaseFinale
                ' plus the scrap counted in earlier phases, or from zero when nothing was evaded.
                ' The quantity to assign restarts at dQtaProd plus dEvasoSuRigaCorr. Example:
                ' dQtaProd 10 and 1 of scrap kept on earlier lines give 11 for the next phase.
                If Not NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_orfase")) = i Then

                    If Not dQtaGiaEvaFaseFinale = 0 Then
                        dResiduoGia = dQtaGiaEvaFaseFinale + dEvasoSuRigaCorr + dEvasoBufferCorr
                    Else
                        dResiduoGia = 0
                    End If

                    dQtaMoonrCalcolata = dQtaProd
                    dQtaMoonrCalcolata = dQtaMoonrCalcolata + dEvasoSuRigaCorr

                    i = NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_orfase"))
                    dScartoPrimaFase = oCldAvst.GetScartoLavcent(strDitta, dsAvlavp.Tables("AVLAVP").Rows(lRiga))

                End If

                ' A "V" row consumes its lce_qtaesdav from the already-evaded amount, rounded to 3
                ' decimals, and its scrap from the phase budget.
                If NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_stato")) = "V" Then
                    dResiduoGia = ArrDbl(dResiduoGia - NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaesdav")), 3)
                    dScartoPrimaFase = dScartoPrimaFase - NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtascart"))
                End If

                ' A "V" row that is still fully covered gets no line.
                If dResiduoGia >= 0 And NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_stato")) = "V" Then
                    Continue For
                End If

                ' This is the part of the row's lce_qtaesdav not covered by the already-evaded
                ' remainder. It is negative when the remainder exceeds the row.
                dResiduoRiga = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaesdav")) - dResiduoGia

                ' A negative remainder means a "V" row consumed more than was left. If even the
                ' row's own quantity cannot absorb the excess, a warning about quantities that
                ' differ from the order line is raised, and the method returns True, skipping the
                ' remaining rows and the renumbering. Otherwise only the uncovered part is
                ' processed. Example: remainder 3 and row 5 give -2, so the row residue becomes 2.
                If dResiduoGia < 0 Then
                    If dResiduoGia + NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaesdav")) < 0 Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128877408944707000, "Sono state trovate lavorazioni che evadono l'ordine (anno/numero/serie/riga)|" & NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_oranno")) & "|/|" & NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_ornum")) & "|/|" & NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_orserie")) & "|/|" & NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_orriga")) & "| per un quantitativo diverso rispetto a quello indicato nella riga dell'ordine: il carico da produzione generato potrebbe non essere corretto. Verificare ed eventualmente sistemare manualmente le righe delle lavorazioni collegate!")))
                        Return True
                    Else
                        dResiduoRiga = dResiduoGia * (-1)
                    End If
                End If

                ' If the remainder is larger than a non-"V" row, the whole row is covered and the
                ' rest carries over to the following rows.
                If dResiduoRiga < 0 Then
                    'devo evadere la prossima avvolgendomi eventualmente sulle successive
                    dResiduoGia = dResiduoGia - NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaesdav"))
                Else
                    ' The remainder is used up here. Later rows draw only on dQtaMoonrCalcolata
                    ' and are skipped once it reaches zero.
                    dResiduoGia = 0
                    If dQtaMoonrCalcolata <= 0 Then
                        Continue For
                    End If
                    '--------------------------------------------------ATTIVA
                    dScartoRiga = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtascart"))

                    ' Row scrap that fits within the phase budget is absorbed into
                    ' dEvasoBufferCorr and left off this line. Larger scrap stays on the line and
                    ' adds to dEvasoSuRigaCorr, which raises the quantity assigned in the next
                    ' phase.
                    If dScartoRiga > 0 Then
                        If dScartoRiga <= dScartoPrimaFase Then
                            dEvasoBufferCorr = dEvasoBufferCorr + dScartoRiga
                            dScartoPrimaFase = dScartoPrimaFase - dScartoRiga
                            dScartoRiga = 0
                        Else
                            dEvasoSuRigaCorr = dEvasoSuRigaCorr + dScartoRiga
                        End If
                    End If



                    If dResiduoRiga > 0 Then

                        '-------------------------------------------------
                        ' grandezze da bufferizzare prima dell'inserimento
                        '-------------------------------------------------

                        dQtaMaxRiga = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaesdav")) + dScartoRiga
                        ' The time quantity is the smaller of the row's uncovered quantity and the
                        ' quantity left, plus scrap, capped at the row quantity plus scrap.
                        ' Example: qtaesdav 6, residue 6, left 4, scrap 1 gives min(6,4)+1 = 5,
                        ' under the cap of 7.
                        dQtaTempo = NTSCDec(IIf(dResiduoRiga <= dQtaMoonrCalcolata, dResiduoRiga, dQtaMoonrCalcolata)) + dScartoRiga
                        dQtaTempo = NTSCDec(IIf(dQtaMaxRiga <= dQtaTempo, dQtaMaxRiga, dQtaTempo))

                        ' bufferizzo il tempo sulla riga precedente perchè il Tempo GIA EVASO potrebbe essere successivamente estratto dai tempi residui da produrre sulla lavorazione corrente!
                        dTempo = ConvOra60Ora100(NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_tempese")), oApp.NDecSuTempiDiba)
                        ' The time is the time per unit of lce_qtaes times dQtaTempo, rounded to 4
                        ' decimals and converted back with ConvOra100Ora60. Example: 2 hours over
                        ' a qtaes of 10 with dQtaTempo 5 gives 1. lce_tempesees is scaled the same
                        ' way.
                        dTempo = ArrDbl(dTempo / NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaes")) * dQtaTempo, 4)
                        dTempoPrecGon = ConvOra100Ora60(dTempo)


                        dTempo = ConvOra60Ora100(NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_tempesees")), oApp.NDecSuTempiDiba)
                        dTempo = ArrDbl(dTempo / NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaes")) * dQtaTempo, 4)
                        dTempoPrecGoff = ConvOra100Ora60(dTempo)

                    End If

                    ' When the quantity left exceeds this row's need and the row is the last of
                    ' its phase or of all rows, its full scrap is put back on the line and added
                    ' to dScartoUsato.
                    If dQtaMoonrCalcolata > dResiduoRiga Then

                        If lRiga = dsAvlavp.Tables("AVLAVP").Rows.Count - 1 Then
                            dScartoRiga = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtascart"))
                            dScartoUsato = dScartoUsato + dScartoRiga
                        Else
                            If Not NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga + 1).Item("lce_orfase")) = i Then
                                dScartoRiga = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtascart"))
                                dScartoUsato = dScartoUsato + dScartoRiga
                            End If
                        End If

                    End If


                    ' The shared line counter is advanced before ScaricaRigheS and the insert use
                    ' it.
                    lRigaa = lRigaa + 1
                    nFaseCopSup = NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_codcopesup"))

                    If Not ScaricaRigheS(dTempoPrecGon, dTempoPrecGoff, NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_codcopesup")), NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_barcode")), NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("LCE_STOP")), strFlevas, strSerieDoc, strDitta, lNumT, lMmriga, dsMemoAvlavp) Then
                        Return False
                    End If

                    ' The AVLAVP record is updated only when the quantity left covers the row's
                    ' whole uncovered part.
                    If dResiduoRiga <= dQtaMoonrCalcolata Then
                        Call oCldAvst.ScriviLavcentRighePrecUpdateAvlavp(strDitta, dsAvlavp.Tables("AVLAVP").Rows(lRiga), strSerieDoc, lNumT, lMmriga, lRigaa, strFlevas, dsMemoAvlavp)
                    End If

                    ' The cost rules match ScriviLavcent, but internal amounts use the scaled ON
                    ' time dTempoPrecGon.
                    If bTerzista Then
                        dTotcma = ArrDbl(ArrDbl(NTSCDec(dsMovord.Tables("MOVORD").Rows(0).Item("mo_prezzo")) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_qtaes")) / NTSCDec(dsMovord.Tables("MOVORD").Rows(0).Item("mo_perqta")) * (100 - dScont1) / 100 * (100 - dScont2) / 100 * (100 - dScont3) / 100 * (100 - dScont4) / 100 * (100 - dScont5) / 100 * (100 - dScont6) / 100, oCldAvst.TrovaNdec(0)) * (100 - dedScont1) / 100 * (100 - dedScont2) / 100 * (100 - dedScopag) / 100, oCldAvst.TrovaNdec(0))
                        dTotpag = 0
                    Else
                        If NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("lce_flattrezz")) = "S" Then
                            dTotpag = ArrDbl(ConvOra60Ora100(dTempoPrecGon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_pagaoratt")), oCldAvst.TrovaNdec(0))
                            dTotcma = ArrDbl(ConvOra60Ora100(dTempoPrecGon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_cmacoratt")), oCldAvst.TrovaNdec(0))
                        Else
                            dTotpag = ArrDbl(ConvOra60Ora100(dTempoPrecGon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_pagaora")), oCldAvst.TrovaNdec(0))
                            dTotcma = ArrDbl(ConvOra60Ora100(dTempoPrecGon, oApp.NDecSuTempiDiba) * NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(lRiga).Item("as_cmacora")), oCldAvst.TrovaNdec(0))
                        End If
                    End If

                    ' The line gets the scaled times, the possibly zeroed scrap, and both
                    ' dResiduoRiga and dQtaMoonrCalcolata as they stand before the reduction
                    ' below.
                    Call oCldAvst.ScriviLavcentRighePrecInsertLavcent(strDitta, strSerieDoc, lNumT, lMmriga, lRigaa, dsMovord, dsAvlavp.Tables("AVLAVP").Rows(lRiga), dTempoPrecGon, dTempoPrecGoff, strFlevas, dScartoRiga, dTotcma, dTotpag, dQtaProd, lIITTMmlavceT, dResiduoRiga, dQtaMoonrCalcolata)
                    ' The assigned amount is taken from the quantity left. When the row needs more
                    ' than is left, everything is used. Example: 4 left and a row needing 6 leave
                    ' 0.
                    If dResiduoRiga <= dQtaMoonrCalcolata Then
                        dQtaMoonrCalcolata = ArrDbl(dQtaMoonrCalcolata - dResiduoRiga, 3)
                    Else
                        dQtaMoonrCalcolata = 0
                    End If
                End If

            Next

            ' The lines of lMmriga are reordered once every row has been processed; the early
            ' return after the warning skips this.
            Call oCldAvst.ScriviLavcentRiordinaRigheLavcent(strDitta, lMmriga, lIITTMmlavceT)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

   

End Class
