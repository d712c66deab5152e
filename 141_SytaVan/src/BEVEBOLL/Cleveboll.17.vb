' Adds pre-save checks on a document, reading its first header row from dttET and its line rows
' from dttEC, plus a helper that picks the account number to use. Each check returns True to let
' saving go on, or sends a message through ThrowRemoteEvent and returns False to stop it.
' Exceptions are passed to GestErr. Settings fields of the class decide which checks apply, and
' data-layer lookups go through oCldBoll. Of these methods, only the commission reset writes to
' dttEC; the rest only read the tables.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLU_STDPORDtype

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Only gives information and never blocks saving, because both message branches still reach
    ''' Return True. On an exception, GestErr handles it and the function returns False, the default
    ''' Boolean value.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_VerificaPriorità() As Boolean
        Dim dttNotePreliev As System.Data.DataTable = New System.Data.DataTable
        Dim PrioritarioMax As Integer = 0
        Dim row As DataRow

        Try

            row = dttET.Rows(0)

            ' Any other document type skips the check entirely.
            If row("et_tipork").ToString() <> "W" AndAlso row("et_tipork").ToString() <> ")" Then
                Return True
            End If

            ' Needs at least one line with a non-zero ec_oranno before the priorities are fetched.
            If dttEC.Select("ec_oranno <> 0").Length > 0 Then
                ' Esegue il controllo solo se siamo in presenza di righe ORDINATO
                oCldBoll.GetPriorità(strDittaCorrente, dsShared, dttNotePreliev)
                If Not dttNotePreliev Is Nothing AndAlso dttNotePreliev.Rows.Count > 0 Then
                    ' The setting chooses whether the header priority is compared with the highest
                    ' or the lowest value found; with NO, nothing is compared.
                    Select Case nEreditaPrioritaOrdiniSuNotePrelArr
                        Case EreditaPrioritaOrdiniSuNotePrel.NO
                        Case EreditaPrioritaOrdiniSuNotePrel.Massima
                            ' The aggregate filter returns every row holding the maximum, and the
                            ' first one supplies the value. For example, priorities 1, 3, 3 give
                            ' 3, so a header priority of 2 raises the message.
                            PrioritarioMax = NTSCInt(dttNotePreliev.Select("MAX(td_prioritario) = td_prioritario")(0).Item("td_prioritario"))
                            If NTSCInt(row("et_prioritario")) <> PrioritarioMax Then
                                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133748347429197586, String.Format("Il valore di priorità indicato in testata non è il massimo riportato dagli ordini ({0})", PrioritarioMax.ToString()))))
                            End If
                        Case EreditaPrioritaOrdiniSuNotePrel.Minima
                            PrioritarioMax = NTSCInt(dttNotePreliev.Select("MIN(td_prioritario) = td_prioritario")(0).Item("td_prioritario"))
                            ' Unlike the maximum case, a minimum of 0 is ignored and raises no
                            ' message.
                            If PrioritarioMax <> 0 AndAlso NTSCInt(row("et_prioritario")) <> PrioritarioMax Then
                                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133748347449814107, String.Format("Il valore di priorità indicato in testata non è il minimo riportato dagli ordini ({0})", PrioritarioMax.ToString()))))
                            End If
                    End Select
                End If
            End If
            row = Nothing

            Return True

        Catch Ex As Exception
            GestErr(Ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Clears all ten commission fields, five percentages and five amounts, on lines marked
    ''' ec_stasino = 'X'. Only lines whose ten fields add up to a non-zero total are selected.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_AzzeraProvvSuRigheScontoMerceNC() As Boolean
        Try
            Dim Rows() As DataRow = Nothing
            If Not dttEC Is Nothing AndAlso dttEC.Rows.Count > 0 Then
                Rows = dttEC.Select("ec_stasino = 'X' AND (ec_provv + ec_provv2 + ec_provv3 + ec_provv4 + ec_provv5 + ec_vprovv + ec_vprovv2 + ec_vprovv3 + ec_vprovv4 + ec_vprovv5) <> 0")
                If Rows.Length > 0 Then
                    For i As Integer = 0 To Rows.Length - 1
                        Dim dtr As DataRow = Rows(i)
                        dtr("ec_provv") = 0
                        dtr("ec_provv2") = 0
                        dtr("ec_provv3") = 0
                        dtr("ec_provv4") = 0
                        dtr("ec_provv5") = 0
                        dtr("ec_vprovv") = 0
                        dtr("ec_vprovv2") = 0
                        dtr("ec_vprovv3") = 0
                        dtr("ec_vprovv4") = 0
                        dtr("ec_vprovv5") = 0
                        dtr = Nothing
                    Next
                    ' AcceptChanges commits pending edits on the whole dttEC table, not only on
                    ' the zeroed rows. Afterwards every row's RowState reads Unchanged.
                    dttEC.AcceptChanges()
                End If
            End If
            Return True

        Catch Ex As Exception
            GestErr(Ex, Me, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stops saving when the document has stamp or footer charges but no valid VAT code is set for
    ''' them. The whole check is skipped when the global flag IvaSpeseIncassoDaImponibMaggiore is
    ''' on.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_TestSpesePiede() As Boolean
        Dim dtrET As DataRow

        Try

            dtrET = dttET.Rows(0)
            If Not oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore Then
                ' Test sulla bolli....
                If NTSCDec(dtrET("et_bolli")) + NTSCDec(dtrET("et_bolliv")) <> 0 Then
                    ' The purchase-side code nPeacIva15 is only examined when the sales-side code
                    ' nPeveIva15 is also 0. If nPeveIva15 is set, the stamp test passes for both
                    ' kinds of document.
                    If nPeveIva15 = 0 Then
                        If bDocEmesso Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133420145723149688, "Esistono delle spese di bollo, mentre non è stato indicato un codice Iva valido in 'Personalizzazione Vendite'.")))
                            Return False
                        Else
                            If (NTSCDec(dtrET("et_bolli")) <> 0 OrElse NTSCDec(dtrET("et_bolliv")) <> 0) AndAlso nPeacIva15 = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133420145758903519, "Esistono delle spese di bollo, mentre non è stato indicato un codice Iva valido in 'Personalizzazione Acquisti'.")))
                                Return False
                            End If
                        End If
                    End If
                End If
                ' Adds up the accessory, packing and collection charges in both value sets. Any
                ' non-zero total triggers the VAT code check.
                If NTSCDec(dtrET("et_speacc")) + NTSCDec(dtrET("et_speimb")) + NTSCDec(dtrET("et_speinc")) + NTSCDec(dtrET("et_speaccv")) + NTSCDec(dtrET("et_speimbv")) + NTSCDec(dtrET("et_speincv")) <> 0 Then
                    If bDocEmesso Then
                        ' Reperimento dell'aliquota attiva TEST SE DOC EMESSO
                        If (DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeveIvaInc3Fine)) < 0 And nPeveIvaInc3 = 0) Or (DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeveIvaInc3Fine)) >= 0 And DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeveIvaInc2Fine)) < 0 And nPeveIvaInc2 = 0) Or (DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeveIvaInc2Fine)) >= 0 And nPeveIvainc = 0) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296153374657049, "Attenzione!" & vbCrLf & "Esistono delle spese di piede, mentre non è stato indicato un codice Iva valido alla data del documento in 'Personalizzazione Vendite'.")))
                            Return False
                        End If
                    Else
                        ' Same three date bands as the sales case, but using the purchase settings
                        ' fields.
                        If (DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeacIvaInc3Fine)) < 0 And nPeacIvaInc3 = 0) Or (DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeacIvaInc3Fine)) >= 0 And DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeacIvaInc2Fine)) < 0 And nPeacIvaInc2 = 0) Or (DateTime.Compare(NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDate(strPeacIvaInc2Fine)) >= 0 And nPeacIvainc = 0) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129636574972998047, "Attenzione!" & vbCrLf & "Esistono delle spese di piede, mentre non è stato indicato un codice Iva valido alla data del documento in 'Personalizzazione Acquisti'.")))
                            Return False
                        End If
                    End If
                End If
            End If
            dtrET = Nothing
            Return True
        Catch Ex As Exception
            GestErr(Ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Applies only when bCodFisObbligatorioSuCorrRicFisACredito is set and the document type is C
    ''' or F.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_TEstCFSeCredito() As Boolean
        Try
            If Not bCodFisObbligatorioSuCorrRicFisACredito Then Return True
            If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "C" OrElse NTSCStr(dttET.Rows(0).Item("et_tipork")) = "F" Then
                ' The unpaid part is the total minus the rebate, the omaggio total and both paid
                ' amounts. For example, with a total of 100, 60 paid and the rest 0, the credit of
                ' 40 is above 0, so a tax code is required.
                If NTSCDec(dttET.Rows(0).Item("et_totdoc")) - NTSCDec(dttET.Rows(0).Item("et_abbuono")) - NTSCDec(dttET.Rows(0).Item("et_totomag")) - NTSCDec(dttET.Rows(0).Item("et_pagato")) - NTSCDec(dttET.Rows(0).Item("et_pagato2")) > 0 Then
                    ' Either the code on the header or the one on the account row in dttEt_conto
                    ' is enough.
                    If String.IsNullOrWhiteSpace(NTSCStr(dttET.Rows(0).Item("et_ancodfis"))) AndAlso String.IsNullOrWhiteSpace(NTSCStr(dttEt_conto.Rows(0).Item("an_codfis"))) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132212377300050301, "Nei corrispettivi e nelle ricevute fiscali a credito è obbligatorio indicare il codice fiscale del cliente.")))
                        Return False
                    End If
                End If
            End If
            Return True
        Catch Ex As Exception
            GestErr(Ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns nConto unchanged unless nContoFatt is non-zero and the company's scenario is not
    ''' "0".
    ''' </summary>
    Public Overridable Function DeterminaContoDic(nConto As Integer, nContoFatt As Integer, strTipork As String) As Integer
        Dim nContoDocumento As Integer = nConto
        Dim strScenarioContoFatt As String

        Try
            If nContoFatt <> 0 Then
                strScenarioContoFatt = oCldBoll.GetScenarioContoFatt(strDittaCorrente)
                If strScenarioContoFatt <> "0" Then
                    Dim FlagScontiSeparati As Boolean
                    Select Case strTipork
                        Case "A", "C", "N", "E", "L", "J"
                            FlagScontiSeparati = True
                        Case Else
                            FlagScontiSeparati = False
                    End Select

                    ' Scenario "-1" replaces the account only for document types outside the list
                    ' above. Any other scenario value always replaces it. For example, with
                    ' scenario "-1", type A keeps nConto and type B gets nContoFatt.
                    If strScenarioContoFatt <> "-1" Or (strScenarioContoFatt = "-1" And Not FlagScontiSeparati) Then
                        nContoDocumento = nContoFatt
                    End If
                End If
            End If

            Return nContoDocumento

        Catch Ex As Exception
            GestErr(Ex, Me, "")
            ' On an error, the value assigned so far is returned, usually nConto.
            Return nContoDocumento
        End Try
    End Function

    ''' <summary>
    ''' Runs only when the type, year and series mark the document as figurative. It then applies
    ''' four rules in order, stopping at the first one broken: the type must be A or N, no line may
    ''' fulfil an order or pick note, every line reason must be one that moves no stock, and the
    ''' document must be fully paid.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmagFatturaFigurativa() As Boolean
        Dim dttGroupBy As System.Data.DataTable = New System.Data.DataTable
        Dim oCleGroupBy As CLEGROUPBY = Nothing

        Try
            If Not oCldBoll.IsFatturaFigurativa(strDittaCorrente, TipoNumaDaTipoRk(NTSCStr(dttET.Rows(0).Item("et_tipork"))), NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie"))) Then
                Return True
            End If

            If NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "A" AndAlso NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "N" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131979986303272772, "Attenzione!" & vbCrLf & "Il documento che si intende salvare è di tipo:" & vbCrLf & " . 'Fattura Figurativa'" & vbCrLf &
                                                                                       "pertanto il tipo documento deve essere solo 'Fattura immediata emessa' oppure 'Nota accredito emessa'.")))
                Return False
            End If

            ' Lines with ec_ornum or ec_npnum above 0 come from orders or pick notes, which this
            ' document type may not fulfil.
            If dttEC.Select("ec_ornum > 0 OR ec_npnum > 0").Length > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130619076903325622, "Attenzione!" & vbCrLf & "Il documento che si intende salvare è di tipo:" & vbCrLf & " . 'Fattura Figurativa'" & vbCrLf &
                                                                                       "pertanto non è possibile evadere Ordini/Impegni/Note di Prelievo.")))
                Return False
            End If

            oCleGroupBy = New CLEGROUPBY
            ' Groups dttEC by ec_causale, leaving out 0, so each distinct reason is checked
            ' against the data layer only once.
            If oCleGroupBy.NTSGroupBy(dttEC, dttGroupBy, "ec_causale", "ec_causale <> 0", "ec_causale") Then
                For i As Integer = 0 To dttGroupBy.Rows.Count - 1
                    If Not oCldBoll.IsCausaleNulla(NTSCInt(dttGroupBy.Rows(i).Item("ec_causale"))) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130619076936890518, "Attenzione!" & vbCrLf & "Il documento che si intende salvare è di tipo:" & vbCrLf & " . 'Fattura Figurativa'" & vbCrLf &
                                                                                               "pertanto la causale indicata sulle righe NON deve movimentare i progressivi di carico/scarico e valorizzazione." & vbCrLf &
                                                                                               "Impostare il campo 'Esistenza attuale' a '(no)'," & vbCrLf &
                                                                                               "nel programma che gestisce le 'Causali di Magazzino'.")))
                        Return False
                    End If
                Next
            End If

            With dttET.Rows(0)
                ' Both the base amounts and the value-set amounts must leave an unpaid balance of
                ' exactly 0. For example, a total of 100 with 100 paid passes, while 100 with 90
                ' paid is rejected.
                If NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_pagato")) - NTSCDec(.Item("et_abbuono")) - NTSCDec(.Item("et_totomag")) <> 0 Or
                   NTSCDec(.Item("et_totdocv")) - NTSCDec(.Item("et_pagatov")) - NTSCDec(.Item("et_abbuonov")) - NTSCDec(.Item("et_totomagv")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130619127824693248, "Attenzione!" & vbCrLf & "Il documento che si intende salvare è di tipo:" & vbCrLf & " . 'Fattura Figurativa'" & vbCrLf &
                                                                                           "pertanto deve essere totalmente incassato.")))
                    Return False
                End If
            End With

            Return True
        Catch Ex As Exception
            GestErr(Ex, Me, "")
            Return False
        End Try
    End Function

End Class
