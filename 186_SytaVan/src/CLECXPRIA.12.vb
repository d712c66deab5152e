' Checks the project-management task data on the added or modified rows of the shared PRIANA2
' table before a save, when the PM module flag bModPM is on. TestPreSalvaPM walks those rows
' twice. The first pass applies a chain of rules to the DARE columns (pa2_ and xx_ prefixes), and
' the second pass applies the same chain to the AVERE columns (xx2_ and xxa_ prefixes). The first
' broken rule is reported through ThrowRemoteEvent and ends the check with False; only a clean run
' through both passes returns True. Some rules ask oCldPria for the cost-management type, the
' decimal count and the state of sibling tasks. A budget overrun opens a question-and-answer
' exchange through events whose RetValue the handler fills in.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLECXPRIA
	Inherits CLE__BASN

    'PM
    Public Overridable Function TestPreSalvaPM() As Boolean
        ' appoErr carries the question events whose RetValue is read back. messaggioErr receives
        ' extra detail from ControllaSalconFratelliDao and is appended to that rule's error text.
        Dim appoErr As NTSEventArgs = Nothing, messaggioErr As String = ""
        Dim oRig As DataRow, oRig2 As DataRow

        Try
            ' With the PM module off, nothing is checked and the save may proceed.
            If bModPM = False Then Return True

            ' Only rows in the Added or ModifiedCurrent state are examined, so unchanged and
            ' deleted rows are skipped. The empty filter with no sort takes every row in those
            ' states.
            For Each oRig In dsShared.Tables("PRIANA2").Select("", Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
                'SIR 19427 introdotti controlli
                If NTSCInt(oRig("pa2_idwbs")) <> 0 And NTSCInt(oRig("xx2_idwbs")) <> 0 Then
                    ' A row may carry a WBS/task id on the DARE side or on the AVERE side, but not
                    ' on both. A row with both ids nonzero fails here, before any other rule.
                    If bModPM Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023932986410816, _
                                      "Non è possibile indicare l'ID WBS/Task sia in DARE che in AVERE con il modulo Project Management attivo!")))
                        Return False
                    End If
                End If


                ' The rules below apply only to rows with a DARE task id. pa2_pmsalcon is compared
                ' against C, S, V and Q, while xx_pmvalrim and xx_pmqtarim are the remaining value
                ' and remaining quantity named in the messages.
                If NTSCInt(oRig("pa2_idwbs")) <> 0 Then
                    ' Mode C with a zero remaining value is rejected, for example xx_pmvalrim = 0
                    ' with pa2_pmsalcon = "C".
                    If NTSCDec(oRig("xx_pmvalrim")) = 0 And NTSCStr(oRig("pa2_pmsalcon")) = "C" Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418274822128906, _
                                      "Modulo PM riferito a riga DARE: Non è coerente un valore rimanente di zero con una evasione task in conto.")))
                        Return False
                    End If

                    ' Modes S and V require a zero remaining value, so 5 remaining with mode S
                    ' fails here.
                    If NTSCDec(oRig("xx_pmvalrim")) <> 0 And (NTSCStr(oRig("pa2_pmsalcon")) = "S" Or NTSCStr(oRig("pa2_pmsalcon")) = "V") Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418275652119140, _
                                      "Modulo PM riferito a riga DARE: Non è coerente un valore rimanente diverso da zero con una evasione task a saldo per valori.")))
                        Return False
                    End If

                    ' A nonzero remaining quantity with mode S or Q fails only when
                    ' LegGestCostPadreDao returns "2" for the row's pa2_commeca and pa2_idwbs.
                    If NTSCDec(oRig("xx_pmqtarim")) <> 0 And (NTSCStr(oRig("pa2_pmsalcon")) = "S" Or NTSCStr(oRig("pa2_pmsalcon")) = "Q") And oCldPria.LegGestCostPadreDao(strDittaCorrente, NTSCInt(oRig("pa2_commeca")), NTSCInt(oRig("pa2_idwbs"))) = "2" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418276098750000, _
                                      "Modulo PM riferito a riga DARE: Non è coerente una qta rimanente diversa da  zero con una evasione task a saldo per quantità.")))
                        Return False
                    End If

                    ' A zero remaining value with a nonzero remaining quantity is allowed only in
                    ' mode V. For example, value 0, quantity 3 and mode C fails.
                    If NTSCDec(oRig("xx_pmvalrim")) = 0 And NTSCDec(oRig("xx_pmqtarim")) <> 0 And NTSCStr(oRig("pa2_pmsalcon")) <> "V" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418277780097656, _
                                      "Modulo PM riferito a riga DARE: Non è coerente un valore rimanente di zero con una qta rimanente diversa da zero.")))
                        Return False
                    End If

                    ' Modes Q and V are refused when xx_prevgrup is "N".
                    If (NTSCStr(oRig("pa2_pmsalcon")) = "Q" Or NTSCStr(oRig("pa2_pmsalcon")) = "V") And NTSCStr(oRig("xx_prevgrup")) = "N" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418278782402343, _
                                      "Modulo PM riferito a riga DARE: Non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) su flag saldo task su task non Figlio di task preventivazione di gruppo!")))
                        Return False
                    End If

                    If (NTSCStr(oRig("pa2_pmsalcon")) = "Q" And NTSCDec(oRig("xx_pmvalrim")) = 0) Or (NTSCStr(oRig("pa2_pmsalcon")) = "V" And NTSCDec(oRig("xx_pmqtarim")) = 0) _
                      And NTSCStr(oRig("xx_gestcost")) = "3" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418279158642578, _
                                      "Modulo PM riferito a riga DARE: Non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) con i campi importo rimanente o qta rimanente = 0 !")))
                        Return False
                    End If

                    'Nuovo IF, rif. PM gruppo 11-01-2013
                    If NTSCStr(oRig("pa2_pmsalcon")) = "V" And NTSCStr(oRig("xx_gestcost")) = "2" Then
                        ' Mode V is refused when xx_gestcost is "2", the case the message calls a
                        ' cost-only task.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418279917509765, _
                                      "Modulo PM riferito a riga DARE: Non è coerente un valore  SaldoBudget (B) con task gestito a solo costo !")))
                        Return False
                    End If


                    ' A negative remaining value is never accepted, whatever the mode.
                    If NTSCDec(oRig("xx_pmvalrim")) < 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418279906630859, _
                                      "Modulo PM riferito a riga DARE: Non è ammesso un valore rimanente minore di zero .")))
                        Return False
                    End If

                    ' With bPMControllaBaseCost on, the row amount plus the remaining value is
                    ' compared with xx_pmvalres, both passed through ArrDbl with the decimal count
                    ' from TrovaNdec(0). For example, pa2_importoda 100 plus xx_pmvalrim 30 gives
                    ' 130 > 120 against xx_pmvalres 120, which starts the overrun dialogue, while
                    ' 90 + 30 = 120 passes.
                    If bPMControllaBaseCost AndAlso ArrDbl(NTSCDec(oRig("pa2_importoda")) + NTSCDec(oRig("xx_pmvalrim")), oCldPria.TrovaNdec(0)) > ArrDbl(NTSCDec(oRig("xx_pmvalres")), oCldPria.TrovaNdec(0)) Then
                        appoErr = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129418282978046875, _
                                        "Modulo PM riferito a riga DARE: Superamento costo a budget: impossibile salvare." & vbCrLf & _
                                        "Si vuole autorizzare uno sforamento a budget?"))
                        ThrowRemoteEvent(appoErr)

                        ' RetValue is read right after the event is raised, so the handler has to
                        ' answer before ThrowRemoteEvent returns. The answer NO ends the check
                        ' with False.
                        If appoErr.RetValue = "NO" Then Return False

                        ' The DOAUTS___: request carries commeca, idwbs, difference and gestcost
                        ' separated by semicolons. Subtraction binds tighter than &, so with the
                        ' figures above the difference is 100 - 120 = -20, giving something like
                        ' 42;7;-20;2 for commeca 42, task 7 and gestcost 2.
                        appoErr = New NTSEventArgs("DOAUTS___:", NTSCInt(oRig("pa2_commeca")).ToString & ";" & NTSCInt(oRig("pa2_idwbs")).ToString & ";" & NTSCDec(oRig("pa2_importoda")) - NTSCDec(oRig("xx_pmvalres")) & ";" & NTSCStr(oRig("xx_gestcost")))
                        ThrowRemoteEvent(appoErr)
                        If appoErr.RetValue = "OK" Then ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129418289802451171, "Per ricalcolare il budget a disposizione, azzerare e digitare nuovamente il Task-id nella apposita colonna in griglia.")))

                        ' Whatever the answers, the save is still refused here. The remaining
                        ' budget is not recomputed in this method, so the user is told to re-enter
                        ' the task id to refresh it.
                        Return False
                    End If

                    ' For a task with xx_prevgrup "F" closed in mode S, ControllaSalconFratelliDao
                    ' checks the other tasks that draw on the same cost budget. Any detail it
                    ' leaves in messaggioErr is appended to the error text.
                    If NTSCStr(oRig("xx_prevgrup")) = "F" And NTSCStr(oRig("pa2_pmsalcon")) = "S" Then
                        If Not oCldPria.ControllaSalconFratelliDao(strDittaCorrente, "TTPROESEC", lIITtproesebappo, "TTTASKS", lIItttasks, NTSCInt(oRig("pa2_commeca")), NTSCInt(oRig("pa2_idwbs")), False, messaggioErr, Nothing) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418290627714843, _
                                          "Modulo PM riferito a riga DARE: Ci sono altri task facenti capo allo stesso budget di costo che non sono chiusi !") & messaggioErr))
                            Return False
                        End If
                    End If

                End If

            Next


            ' The second pass repeats the rules for the AVERE side. The both-ids rule is not
            ' repeated, because the first pass has already run it on the same set of rows.
            For Each oRig2 In dsShared.Tables("PRIANA2").Select("", Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)

                If NTSCInt(oRig2("xx2_idwbs")) <> 0 Then
                    ' Same rule as on the DARE side: mode C with a zero xxa_pmvalrim is rejected.
                    If NTSCDec(oRig2("xxa_pmvalrim")) = 0 And NTSCStr(oRig2("xx2_pmsalcon")) = "C" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883579150376, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente un valore rimanente di zero con una evasione task in conto.")))
                        Return False
                    End If

                    If NTSCDec(oRig2("xxa_pmvalrim")) <> 0 And (NTSCStr(oRig2("xx2_pmsalcon")) = "S" Or NTSCStr(oRig2("xx2_pmsalcon")) = "V") Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883593278508, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente un valore rimanente diverso da zero con una evasione task a saldo per valori.")))
                        Return False
                    End If

                    ' This uses the same LegGestCostPadreDao gate as the DARE side, here with
                    ' xx2_commeca and xx2_idwbs.
                    If NTSCDec(oRig2("xxa_pmqtarim")) <> 0 And (NTSCStr(oRig2("xx2_pmsalcon")) = "S" Or NTSCStr(oRig2("xx2_pmsalcon")) = "Q") And oCldPria.LegGestCostPadreDao(strDittaCorrente, NTSCInt(oRig2("xx2_commeca")), NTSCInt(oRig2("xx2_idwbs"))) = "2" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883608345490, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente una qta rimanente diversa da  zero con una evasione task a saldo per quantità.")))
                        Return False
                    End If

                    If NTSCDec(oRig2("xxa_pmvalrim")) = 0 And NTSCDec(oRig2("xxa_pmqtarim")) <> 0 And NTSCStr(oRig2("xx2_pmsalcon")) <> "V" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883625939880, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente un valore rimanente di zero con una qta rimanente diversa da zero.")))
                        Return False
                    End If

                    If (NTSCStr(oRig2("xx2_pmsalcon")) = "Q" Or NTSCStr(oRig2("xx2_pmsalcon")) = "V") And NTSCStr(oRig2("xxa_prevgrup")) = "N" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883640979865, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) su flag saldo task su task non Figlio di task preventivazione di gruppo!")))
                        Return False
                    End If

                    If (NTSCStr(oRig2("xx2_pmsalcon")) = "Q" And NTSCDec(oRig2("xxa_pmvalrim")) = 0) Or (NTSCStr(oRig2("xx2_pmsalcon")) = "V" And NTSCDec(oRig2("xxa_pmqtarim")) = 0) _
                      And NTSCStr(oRig2("xxa_gestcost")) = "3" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883654002940, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) con i campi importo rimanente o qta rimanente = 0 !")))
                        Return False
                    End If

                    '18-01-2013 RIF.PM GRUPPO)
                    If NTSCStr(oRig2("xx2_pmsalcon")) = "V" And NTSCStr(oRig2("xxa_gestcost")) = "2" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883676017323, _
                                      "Modulo PM riferito a riga AVERE: Non è coerente un valore  SaldoBudget (B) con task gestito a solo costo !")))
                        Return False
                    End If


                    ' Negative remaining values are refused on the AVERE side too.
                    If NTSCDec(oRig2("xxa_pmvalrim")) < 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883701542178, _
                                      "Modulo PM riferito a riga AVERE: Non è ammesso un valore rimanente minore di zero .")))
                        Return False
                    End If

                    ' The overrun test adds xx2_importoda and xxa_pmvalrim and compares the sum
                    ' with xxa_pmvalres, rounded the same way as on the DARE side.
                    If bPMControllaBaseCost AndAlso ArrDbl(NTSCDec(oRig2("xx2_importoda")) + NTSCDec(oRig2("xxa_pmvalrim")), oCldPria.TrovaNdec(0)) > ArrDbl(NTSCDec(oRig2("xxa_pmvalres")), oCldPria.TrovaNdec(0)) Then
                        appoErr = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130023883731561263, _
                                      "Modulo PM riferito a riga AVERE: Superamento costo a budget: impossibile salvare." & vbCrLf & _
                                        "Si vuole autorizzare uno sforamento a budget?"))
                        ThrowRemoteEvent(appoErr)

                        If appoErr.RetValue = "NO" Then Return False

                        ' The payload mirrors the DARE one, using xx2_importoda minus xxa_pmvalres
                        ' as the difference.
                        appoErr = New NTSEventArgs("DOAUTS___:", NTSCInt(oRig2("xx2_commeca")).ToString & ";" & NTSCInt(oRig2("xx2_idwbs")).ToString & ";" & NTSCDec(oRig2("xx2_importoda")) - NTSCDec(oRig2("xxa_pmvalres")) & ";" & NTSCStr(oRig2("xxa_gestcost")))
                        ThrowRemoteEvent(appoErr)
                        If appoErr.RetValue = "OK" Then ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130023883799179006, "Per ricalcolare il budget a disposizione, azzerare e digitare nuovamente il Task-id nella apposita colonna in griglia.")))

                        Return False
                    End If

                    If NTSCStr(oRig2("xxa_prevgrup")) = "F" And NTSCStr(oRig2("xx2_pmsalcon")) = "S" Then
                        ' The sibling-task check uses the same table names and arguments as the
                        ' DARE pass, but with the AVERE commeca and task id.
                        If Not oCldPria.ControllaSalconFratelliDao(strDittaCorrente, "TTPROESEC", lIITtproesebappo, "TTTASKS", lIItttasks, NTSCInt(oRig2("xx2_commeca")), NTSCInt(oRig2("xx2_idwbs")), False, messaggioErr, Nothing) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023883834084027, _
                                        "Modulo PM riferito a riga AVERE: Ci sono altri task facenti capo allo stesso budget di costo che non sono chiusi !") & messaggioErr))
                            Return False
                        End If
                    End If

                End If

            Next
            ' This is reached only when no row broke any rule in either pass.
            Return True

        Catch eexc As Exception
            ' When GestErrorCallThrow is true, the formatted error goes up as an NTSException.
            ' Otherwise it is raised as an event, and Exit Try leaves the function without a
            ' Return, so it yields False, the Boolean default.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(eexc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(eexc, Me, "", oApp.InfoError, "", False)))
            Exit Try
        End Try
    End Function


End Class
