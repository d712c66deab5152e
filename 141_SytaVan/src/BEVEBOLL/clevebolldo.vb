' Before a document is saved, checks each document row's unit load cost against prices from up to
' two configured price lists and warns the user about each row outside the allowed range. Rows
' come from dttEC and are skipped when their divisor is zero. oCleComm looks up a price per list
' through oCondCommerciali, and the unit cost is derived from the row value. A failing row raises
' a yes/no/cancel message through ThrowRemoteEvent, and the answer decides whether the check ends
' with True, ends with False, or moves to the next row. The flags, list numbers and percentage it
' reads are members of the class.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports SytaVan.CLN_STR
Imports DevExpress.XtraEditors
Imports SytaVan.CLE__CLISOC
Imports DevExpress.XtraBars

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    '------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function TestPreSalvaTestmag_CheckCostoCaricoFinale() As Boolean

        Dim nIndexRighe As Integer = 0
        Dim nControlloKO As Boolean = False
        Dim dCostoCarico As Decimal = 0
        Dim dCostoCarico1 As Decimal = 0
        Dim dCostoCarico2 As Decimal = 0
        Dim dPrezzo1 As Decimal = 0
        Dim dPrezzo2 As Decimal = 0
        Dim dTotaleRiga As Decimal = 0
        Dim dQuantita As Decimal = 0
        Dim dProvv As Decimal = 0
        Dim dRiga1 As Decimal = 0
        Dim dRiga2 As Decimal = 0
        Dim strAlertMsg As String = ""
        Dim dEnne As Decimal = 0
        Dim oMyRow As DataRow = Nothing
        Dim dtrowsTmp() As DataRow = Nothing
        Dim nRowIndex As Integer = 0
        Dim strTipoCosto As String = ""

        Try
            ' When the check is disabled, the function returns True at once and never blocks the
            ' save.
            If Not bTestCostoCaricoFinale Then TestPreSalvaTestmag_CheckCostoCaricoFinale = True : Exit Function


            ' When bTestCostoCaricoAncheSL is False, only rows with xxo_tipoopz = 'O' are checked;
            ' when it is True, the empty filter selects every row. Sorting by ec_riga makes the
            ' warnings appear in row order.
            dtrowsTmp = dttEC.Select(IIf(Not (bTestCostoCaricoAncheSL), "xxo_tipoopz = 'O'", "").ToString, "ec_riga")

            For nRowIndex = 0 To dtrowsTmp.Length - 1

                oMyRow = dtrowsTmp(nRowIndex)

                ' Reset for each row so that an earlier row's failure does not carry over.
                nControlloKO = False

                ' The divisor used later depends on ec_umprz: with "S" the price is per package
                ' (ec_colli), otherwise per quantity (ec_quant). Skipping rows whose divisor is
                ' zero avoids a division by zero in the cost calculation.
                If oMyRow("ec_umprz").ToString <> "S" Then
                    If NTSCDec(oMyRow("ec_quant")) = 0 Then Continue For
                Else
                    If NTSCDec(oMyRow("ec_colli")) = 0 Then Continue For
                End If

                dTotaleRiga = NTSCDec(oMyRow("ec_valore"))
                dQuantita = NTSCDec(oMyRow("ec_quant"))
                dPrezzo1 = 0
                dPrezzo2 = 0

                ' Called for each row before the input fields are filled, so each lookup uses only
                ' this row's article, units, phase and quantities.
                Call SettaCondCommerciali_IstanziaNTSCondCommerciali()
                oCondCommerciali.bCalcolaPrezzo = True

                With oCondCommerciali.Input
                    .strDitta = strDittaCorrente
                    .strCodart = NTSCStr(oMyRow("ec_codart"))
                    .strUnmis = oMyRow("ec_unmis").ToString
                    .strUmp = oMyRow("ec_ump").ToString
                    .nFase = NTSCInt(oMyRow("ec_fase"))
                    .strTipoval = "P"
                    .bConspromo = True
                    ' The document date comes from the first row of dttET, so dttET must hold at
                    ' least one row or this line throws and ends in the Catch.
                    .dtDatdoc = NTSCDate(dttET.Rows(0).Item("et_datdoc"))

                    .dColli = NTSCDec(oMyRow("ec_colli"))
                    .dQuant = NTSCDec(oMyRow("ec_quant"))

                    .bConsideraPrezziUnmis = True
                    .bPrezziPerUnmis = oMyRow("ec_umprz").ToString = "S"
                End With

                ' A list number of 0 means the list is not looked up and its price stays 0. The
                ' same input object serves both lookups with only nListino changed, so each
                ' OutputPrezzo is read right after its own call.
                If nTestCostoCaricoListino1 <> 0 Then
                    oCondCommerciali.Input.nListino = nTestCostoCaricoListino1
                    oCleComm.CercaCondCommerciali(oCondCommerciali)
                    dPrezzo1 = oCondCommerciali.OutputPrezzo.dPrezzo
                End If

                If nTestCostoCaricoListino2 <> 0 Then
                    oCondCommerciali.Input.nListino = nTestCostoCaricoListino2
                    oCleComm.CercaCondCommerciali(oCondCommerciali)
                    dPrezzo2 = oCondCommerciali.OutputPrezzo.dPrezzo
                End If

                ' Unit cost is row value divided by the divisor, times ec_perqta, rounded to the
                ' decimals from TrovaNdecSuPrzUn(0). For example, value 120, quantity 10 and
                ' ec_perqta 1 give 12.
                If oMyRow("ec_umprz").ToString = "S" Then
                    'prezzo ragguagliato
                    dCostoCarico = ArrDbl((NTSCDec(oMyRow("ec_valore")) / NTSCDec(oMyRow("ec_colli"))) * NTSCDec(oMyRow("ec_perqta")), oCldBoll.TrovaNdecSuPrzUn(0))
                Else
                    dCostoCarico = ArrDbl((NTSCDec(oMyRow("ec_valore")) / NTSCDec(oMyRow("ec_quant"))) * NTSCDec(oMyRow("ec_perqta")), oCldBoll.TrovaNdecSuPrzUn(0))
                End If

                ' In "lower" mode a row fails when its cost minus a tolerance is below a list
                ' price. With cost 12 and a 10 percent difference, dEnne is 1.2, so a list price
                ' of 11 fails because 10.8 < 11. Only positive list numbers take part in the
                ' comparison.
                If bTestCostoCaricoInferiore Then

                    dEnne = 0
                    If dTestCostoCaricoPercDiff <> 0 Then
                        dEnne = ArrDbl((dCostoCarico * dTestCostoCaricoPercDiff) / 100, oCldBoll.TrovaNdecSuPrzUn(0))
                    End If

                    If nTestCostoCaricoListino1 > 0 Then
                        If (dCostoCarico - dEnne) < dPrezzo1 Then nControlloKO = True
                    End If

                    If nTestCostoCaricoListino2 > 0 Then
                        If (dCostoCarico - dEnne) < dPrezzo2 Then nControlloKO = True
                    End If

                Else   'caso di costo carico superiore

                    ' In "higher" mode a row fails when both prices are zero, which includes the
                    ' case where no list is configured. Otherwise it fails when the cost exceeds a
                    ' non-zero price from a positive list.
                    If (dPrezzo1 + dPrezzo2) = 0 Then : nControlloKO = True
                    Else

                        If nTestCostoCaricoListino1 > 0 Then
                            If dCostoCarico > dPrezzo1 And dPrezzo1 <> 0 Then nControlloKO = True
                        End If

                        If nTestCostoCaricoListino2 > 0 Then
                            If dCostoCarico > dPrezzo2 And dPrezzo2 <> 0 Then nControlloKO = True
                        End If

                        If (nTestCostoCaricoListino1 + nTestCostoCaricoListino2) > 0 And (dPrezzo1 + dPrezzo2) = 0 Then : nControlloKO = True
                        End If

                    End If


                End If

                If nControlloKO Then
                    ' The translated word ("lower" or "higher") is inserted into the message so
                    ' that one text serves both modes.
                    strTipoCosto = IIf(bTestCostoCaricoInferiore, oApp.Tr(Me, 128667349779062500, "inferiore"), oApp.Tr(Me, 128667349923437500, "superiore")).ToString
                    ' The message variant depends on which list numbers are positive. Each
                    ' variable value is wrapped in Chr(124) between the fixed text pieces passed
                    ' to oApp.Tr.
                    If nTestCostoCaricoListino1 > 0 And nTestCostoCaricoListino2 > 0 Then strAlertMsg = oApp.Tr(Me, 128667359428906250, "Attenzione!" & vbCrLf & "Il costo di carico per l'articolo '" & Chr(124) & oMyRow("ec_codart").ToString & Chr(124) & "' prezzo: " & Chr(124) & dCostoCarico.ToString(oApp.FormatPrzUn) & vbCrLf & Chr(124) & " nella riga '" & Chr(124) & oMyRow("ec_riga").ToString & Chr(124) & "'" & vbCrLf & "è " & Chr(124) & strTipoCosto & Chr(124) & " al listino '" & Chr(124) & NTSCStr(nTestCostoCaricoListino1) & Chr(124) & "' prezzo: " & Chr(124) & dPrezzo1.ToString(oApp.FormatPrzUn) & vbCrLf & Chr(124) & " e/o al listino '" & Chr(124) & NTSCStr(nTestCostoCaricoListino2) & Chr(124) & "' prezzo: " & Chr(124) & dPrezzo2.ToString(oApp.FormatPrzUn) & Chr(124) & "." & vbCrLf & vbCrLf & "Continuare il controllo?")
                    If nTestCostoCaricoListino1 > 0 And nTestCostoCaricoListino2 = 0 Then strAlertMsg = oApp.Tr(Me, 128667359412187500, "Attenzione!" & vbCrLf & "Il costo di carico per l'articolo '" & Chr(124) & oMyRow("ec_codart").ToString & Chr(124) & "' prezzo: " & Chr(124) & dCostoCarico.ToString(oApp.FormatPrzUn) & vbCrLf & Chr(124) & " nella riga '" & Chr(124) & oMyRow("ec_riga").ToString & Chr(124) & "'" & vbCrLf & "è " & Chr(124) & strTipoCosto & Chr(124) & " al listino '" & Chr(124) & NTSCStr(nTestCostoCaricoListino1) & Chr(124) & "' prezzo: " & Chr(124) & dPrezzo1.ToString(oApp.FormatPrzUn) & Chr(124) & "." & vbCrLf & vbCrLf & "Continuare il controllo?")
                    If nTestCostoCaricoListino1 = 0 And nTestCostoCaricoListino2 > 0 Then strAlertMsg = oApp.Tr(Me, 128667359399531250, "Attenzione!" & vbCrLf & "Il costo di carico per l'articolo '" & Chr(124) & oMyRow("ec_codart").ToString & Chr(124) & "' prezzo: " & Chr(124) & dCostoCarico.ToString(oApp.FormatPrzUn) & vbCrLf & Chr(124) & " nella riga '" & Chr(124) & oMyRow("ec_riga").ToString & Chr(124) & "'" & vbCrLf & "è " & Chr(124) & strTipoCosto & Chr(124) & " al listino '" & Chr(124) & NTSCStr(nTestCostoCaricoListino2) & Chr(124) & "' prezzo: " & Chr(124) & dPrezzo2.ToString(oApp.FormatPrzUn) & Chr(124) & "." & vbCrLf & vbCrLf & "Continuare il controllo?")
                    If nTestCostoCaricoListino1 = 0 And nTestCostoCaricoListino2 = 0 Then strAlertMsg = oApp.Tr(Me, 128667359184375000, "Attenzione!" & vbCrLf & "Il costo di carico per l'articolo '" & Chr(124) & oMyRow("ec_codart").ToString & Chr(124) & "' prezzo: " & Chr(124) & dCostoCarico.ToString(oApp.FormatPrzUn) & vbCrLf & Chr(124) & " nella riga '" & Chr(124) & oMyRow("ec_riga").ToString & Chr(124) & "'" & vbCrLf & "è " & Chr(124) & strTipoCosto & Chr(124) & " al listino '" & Chr(124) & NTSCStr(nTestCostoCaricoListino1) & Chr(124) & "' prezzo: " & Chr(124) & dPrezzo1.ToString(oApp.FormatPrzUn) & vbCrLf & Chr(124) & " e al listino '" & Chr(124) & NTSCStr(nTestCostoCaricoListino2) & Chr(124) & "' prezzo: " & Chr(124) & dPrezzo2.ToString(oApp.FormatPrzUn) & Chr(124) & "." & vbCrLf & vbCrLf & "Continuare il controllo?")

                    ' The user's answer comes back in RetValue. "NO" ends the check with True,
                    ' leaving later rows unchecked, and "CANCEL" ends it with False. Any other
                    ' answer continues with the next row.
                    Dim oEvent As New NTSEventArgs("MSG_YESNOCANC", strAlertMsg)
                    MyBase.ThrowRemoteEvent(oEvent)
                    If oEvent.RetValue = "NO" Then : TestPreSalvaTestmag_CheckCostoCaricoFinale = True : Exit Function
                    ElseIf oEvent.RetValue = "CANCEL" Then : TestPreSalvaTestmag_CheckCostoCaricoFinale = False : Exit Function
                    End If

                End If


            Next

            ' Reached only when every row passed or the user chose to continue after each warning.
            TestPreSalvaTestmag_CheckCostoCaricoFinale = True

        Catch ex As Exception
            ' After GestErr handles the exception, the function returns the Boolean default,
            ' False.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function


End Class
