' Checks, before a document head is saved, whether its rows are consistent with how its document
' type handles advance payments, and returns False to stop the save. It reads the head (first row
' of dttET), the body rows (dttEC) and dttETC, then looks up the type's tb_flacconto flag through
' oCldBoll.ValCodiceDb on TABTPBF. With flag S it checks that the document is itself a valid
' advance and fills the four head VAT slots et_accodiva..et_accodiva4 from the body. With flag E
' it may ask to pick advances for a new document, then checks each advance-reversal row against
' the residual that oCldBoll.GetValevaAcconti reports. Every refusal raises a remote event with a
' message, exceptions go to GestErr, and the work tables are cleared in Finally.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports SytaVan.CLE__STD
Imports SytaVan.CLN_OLDSTD__STD
Imports SytaVan.CLS__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


#Region "Variabili Private & Protected"

#End Region

#Region "Variabili Public"

#End Region

#Region "Test"
    ''' <summary>
    ''' Returns True when the save may go on. An exception leaves the result unassigned, so the
    ''' function then returns the Boolean default False.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckAcconti() As Boolean

        Dim dttAcc As New DataTable
        Dim strTipork As String = ""
        Dim clsGrpByIva As New CLEGROUPBY
        Dim dttGroupByIva As New DataTable
        Dim myEvent As NTSEventArgs = Nothing
        Dim dttRes As New DataTable
        Dim decTotAcc As Decimal = 0
        Dim decTotAccv As Decimal = 0
        Dim decTotRes As Decimal = 0
        Dim decTotResv As Decimal = 0

        Try

            ' Head types W and ")" skip every advance check and are accepted at once.
            If dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse _
                    dttET.Rows(0).Item("et_tipork").ToString = ")" Then
                TestPreSalvaTestmag_CheckAcconti = True
                Exit Function
            End If

            'Controllo Gestione Acconti del Tipo Files
            'TipoRec= N = "Valido ma non gestisce Acconti"
            'TipoRec= S = "Valido e gestisce Acconti"
            '           E = "Presenza Acconti solo con Verifica su Acconti registrati"

            oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, _
                             strDittaCorrente, _
                             "TABTPBF", _
                             "N", "", dttAcc, "", "", "")
            ' The lookup must return a row for the document type. An empty result throws here, and
            ' the Catch turns that into a False return. The flag is uppercased, so a lowercase
            ' value in the table matches the same branches.
            strTipork = dttAcc.Rows(0).Item("tb_flacconto").ToString.ToUpper
            dttAcc.Clear()

            ' Any flag other than N, S or E passes through both blocks below and reaches the final
            ' True.
            If strTipork = "N" Then
                TestPreSalvaTestmag_CheckAcconti = True
                Exit Function
            End If

            If strTipork = "S" Then

                ' A non-zero gift total, in either the base amount or the currency amount, refuses
                ' the save.
                If NTSCDec(dttET.Rows(0).Item("et_totomag")) <> 0 Or NTSCDec(dttET.Rows(0).Item("et_totomagv")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, 128668328612343750, _
                            "Per documenti di acconto non è possibile indicare righe con omaggi.")))
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                ' Abatements are refused only when bConsentiAbbuonoInAcconti is False; with it
                ' set, a non-zero abbuono is accepted.
                If (NTSCDec(dttET.Rows(0).Item("et_abbuono")) <> 0 Or _
                        NTSCDec(dttET.Rows(0).Item("et_abbuonov")) <> 0) _
                        And Not bConsentiAbbuonoInAcconti Then
                    ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, 128668328772656250, _
                            "Per documenti di acconto non è possibile indicare abbuoni.")))
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                ' Groups the body by VAT code while leaving out code 0, so the row count equals
                ' the number of distinct real codes. For example, rows with codes 10, 22, 22, 4
                ' and 0 give three groups.
                If Not clsGrpByIva.NTSGroupBy(dttEC, dttGroupByIva, "ec_codiva", "ec_codiva <> 0", "ec_codiva") Then
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                ' The limit of four matches the four head slots, et_accodiva through et_accodiva4,
                ' that the loop further down fills.
                If dttGroupByIva.Rows.Count > 4 Then
                    ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, 128668330312968750, _
                            "Per documenti di acconto sono ammessi al massimo 4 codici IVA nel corpo del documento")))
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                ' A non-zero second counter-account in dttETC means more than one was given, which
                ' is refused.
                If NTSCInt(dttETC.Rows(0).Item("tm_ccontr_2")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, 128668330957031250, _
                            "Per documenti di acconto è ammesso un solo codice contropartita.")))
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                ' For head types F and S the document must be fully collected. With a currency
                ' set, et_totdocv must equal et_pagatov. Otherwise et_totdoc must equal et_pagato
                ' + et_pagato2 - et_resto; for example 100 = 80 + 30 - 10 passes.
                If dttET.Rows(0).Item("et_tipork").ToString = "F" Or _
                    dttET.Rows(0).Item("et_tipork").ToString = "S" Then

                    If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                        If NTSCDec(dttET.Rows(0).Item("et_totdocv")) <> NTSCDec(dttET.Rows(0).Item("et_pagatov")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", _
                                    oApp.Tr(Me, 128734888333647839, _
                                    "Le Ricevute fiscali d'acconto devono essere completamente incassate (totale documento = incassato).")))
                            TestPreSalvaTestmag_CheckAcconti = False
                            Exit Function
                        End If
                    Else
                        If NTSCDec(dttET.Rows(0).Item("et_totdoc")) <> NTSCDec(dttET.Rows(0).Item("et_pagato")) + _
                                        NTSCDec(dttET.Rows(0).Item("et_pagato2")) - _
                                        NTSCDec(dttET.Rows(0).Item("et_resto")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", _
                                    oApp.Tr(Me, 128668331416406250, _
                                    "Le Ricevute fiscali d'acconto devono essere completamente incassate (totale documento = incassato).")))
                            TestPreSalvaTestmag_CheckAcconti = False
                            Exit Function
                        End If
                    End If

                End If

                ' Groups again, this time without the filter, so code 0 is also a group. In the
                ' loop below a 0 group never changes a slot: either a slot already holds 0, which
                ' counts as a match, or no slot is empty.
                dttGroupByIva.Clear()
                If Not clsGrpByIva.NTSGroupBy(dttEC, dttGroupByIva, "ec_codiva", "", "ec_codiva") Then
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                ' On an existing document, a slot is emptied when its code no longer appears in
                ' the body and its et_totacceva amount is zero. This frees the slot for the
                ' assignment loop. A slot that still carries an amount keeps its code even when
                ' the body no longer uses it.
                If Not bNew Then
                    If NTSCInt(dttET.Rows(0).Item("et_accodiva")) <> 0 Then
                        If NTSCDec(dttET.Rows(0).Item("et_totacceva")) = 0 Then
                            If dttGroupByIva.Select("ec_codiva = " & NTSCInt(dttET.Rows(0).Item("et_accodiva"))).Length = 0 Then
                                dttET.Rows(0).Item("et_accodiva") = 0
                            End If
                        End If
                    End If
                    If NTSCInt(dttET.Rows(0).Item("et_accodiva2")) <> 0 Then
                        If NTSCDec(dttET.Rows(0).Item("et_totacceva2")) = 0 Then
                            If dttGroupByIva.Select("ec_codiva = " & NTSCInt(dttET.Rows(0).Item("et_accodiva2"))).Length = 0 Then
                                dttET.Rows(0).Item("et_accodiva2") = 0
                            End If
                        End If
                    End If
                    If NTSCInt(dttET.Rows(0).Item("et_accodiva3")) <> 0 Then
                        If NTSCDec(dttET.Rows(0).Item("et_totacceva3")) = 0 Then
                            If dttGroupByIva.Select("ec_codiva = " & NTSCInt(dttET.Rows(0).Item("et_accodiva3"))).Length = 0 Then
                                dttET.Rows(0).Item("et_accodiva3") = 0
                            End If
                        End If
                    End If
                    If NTSCInt(dttET.Rows(0).Item("et_accodiva4")) <> 0 Then
                        If NTSCDec(dttET.Rows(0).Item("et_totacceva4")) = 0 Then
                            If dttGroupByIva.Select("ec_codiva = " & NTSCInt(dttET.Rows(0).Item("et_accodiva4"))).Length = 0 Then
                                dttET.Rows(0).Item("et_accodiva4") = 0
                            End If
                        End If
                    End If
                End If

                ' Codes are walked in ascending order. Each one not already held by a slot goes
                ' into the first empty slot, from et_accodiva to et_accodiva4. When all four slots
                ' are taken, the code is left unassigned.
                For Each objRow As DataRow In dttGroupByIva.Select("", "ec_codiva ASC")

                    If NTSCInt(dttET.Rows(0).Item("et_accodiva")) = NTSCInt(objRow.Item("ec_codiva")) Or _
                            NTSCInt(dttET.Rows(0).Item("et_accodiva2")) = NTSCInt(objRow.Item("ec_codiva")) Or _
                            NTSCInt(dttET.Rows(0).Item("et_accodiva3")) = NTSCInt(objRow.Item("ec_codiva")) Or _
                                 NTSCInt(dttET.Rows(0).Item("et_accodiva4")) = NTSCInt(objRow.Item("ec_codiva")) Then

                    Else
                        If NTSCInt(dttET.Rows(0).Item("et_accodiva")) = 0 Then
                            dttET.Rows(0).Item("et_accodiva") = NTSCInt(objRow.Item("ec_codiva"))
                        ElseIf NTSCInt(dttET.Rows(0).Item("et_accodiva2")) = 0 Then
                            dttET.Rows(0).Item("et_accodiva2") = NTSCInt(objRow.Item("ec_codiva"))
                        ElseIf NTSCInt(dttET.Rows(0).Item("et_accodiva3")) = 0 Then
                            dttET.Rows(0).Item("et_accodiva3") = NTSCInt(objRow.Item("ec_codiva"))
                        ElseIf NTSCInt(dttET.Rows(0).Item("et_accodiva4")) = 0 Then
                            dttET.Rows(0).Item("et_accodiva4") = NTSCInt(objRow.Item("ec_codiva"))
                        End If
                    End If

                Next

            End If

            ' Advance selection is offered only once, on a new document whose advances have not
            ' yet been checked (bAccontiVerificati).
            If strTipork = "E" And bNew _
                And Not bAccontiVerificati Then

                ' Silent creation and import/export creation skip the interactive prompt and go
                ' straight to the row checks below.
                If Not (bInNuovoDocSilent Or bNuovoDaImportExport) Then

                    Dim strMsg As String = ""
                    ' The extra filter text for CheckAcconti is built only when bModGds is set,
                    ' automatic reversal is off, and the document is an issued one.
                    If bModGds AndAlso Not bDS_StornoAutomAcc Then
                        If bDocEmesso Then
                            strMsg &= oCldBoll.DS_GetWhereHltmAcconti(strDittaCorrente, dttEC, nDS_FiltroSelezioneAcconti)
                        End If
                    End If
                    ' Verifica la presenza di righe di acconto sul corpo di Scegli e qualora il documento non è ok rinvio
                    If Not oCldBoll.CheckAcconti(strDittaCorrente, _
                            bDocEmesso, _
                            lContoCF, _
                            IIf(dttET.Rows(0).Item("et_scorpo").ToString = "S", True, False), _
                            NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCInt(dttET.Rows(0).Item("et_commeca")), NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, strMsg, NTSCInt(dttET.Rows(0).Item("et_contfatt"))) Then
                        ' When CheckAcconti returns False, there is nothing to propose, so the
                        ' save continues.
                        TestPreSalvaTestmag_CheckAcconti = True
                        Exit Function
                    Else
                        ' When advances are available, the ApriAccont: event is raised. A NO reply
                        ' lets the save continue; any other reply stops the save.
                        myEvent = New NTSEventArgs("ApriAccont:", "")
                        ThrowRemoteEvent(myEvent)
                        If myEvent.RetValue = "NO" Then
                            TestPreSalvaTestmag_CheckAcconti = True
                            Exit Function
                        Else
                            TestPreSalvaTestmag_CheckAcconti = False
                            Exit Function
                        End If

                    End If

                End If

            End If

            ' This block runs for flag E on new and existing documents alike, including after the
            ' prompt above.
            If strTipork = "E" Then

                ' Except on head types N and J, any row that references an advance year and number
                ' must carry a negative or zero value.
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "N" And _
                        NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "J" Then
                    If dttEC.Select("ec_acanno <> 0 and ec_acnum <> 0 and ec_valore > 0").Length > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", _
                                oApp.Tr(Me, 132640003091474814, _
                                "Sono presenti delle righe di storno acconti con valore riga NON NEGATIVO!")))
                        TestPreSalvaTestmag_CheckAcconti = False
                        Exit Function
                    End If
                End If

                ' This check is skipped only for type N when every body row references an advance,
                ' that is, when no row has ec_acnum = 0.
                If Not (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" AndAlso _
                    dttEC.Select("ec_acnum = 0").Length = 0) Then

                    dttGroupByIva.Clear()
                    If Not clsGrpByIva.NTSGroupBy( _
                        dttEC, dttGroupByIva, _
                        "ec_actipo, ec_acanno, ec_acserie, ec_acnum, ec_codiva ", "ec_acnum > 0", _
                        "ec_actipo, ec_acanno, ec_acserie, ec_acnum, ec_codiva") Then
                        TestPreSalvaTestmag_CheckAcconti = False
                        Exit Function
                    End If

                    'Verifico che i codici IVA delle righe di acconto siano presenti anche in una riga non di acconto.
                    For Each objRow As DataRow In dttGroupByIva.Rows

                        ' One question is asked for each advance/VAT group whose code has no
                        ' matching non-advance row. A NO reply stops the save; any other reply
                        ' moves on to the next group.
                        If dttEC.Select("ec_acnum = 0 AND ec_codiva = " & NTSCStr(objRow.Item("ec_codiva"))).Length = 0 Then

                            myEvent = New NTSEventArgs("MSG_NOYES", _
                                                        oApp.Tr(Me, 128668934802031251, _
                                                        "Nel corpo del documento sono presenti righe di acconto con codice IVA non presente in altre righe NON di tipo acconto." & vbCrLf & _
                                                        "Verificare la presenza di eventuali codici esenzione da sostituire." & vbCrLf & _
                                                        "Proseguo?"))
                            ThrowRemoteEvent(myEvent)
                            If myEvent.RetValue = "NO" Then
                                TestPreSalvaTestmag_CheckAcconti = False
                                Exit Function
                            End If

                        End If

                    Next

                End If

                dttGroupByIva.Clear()
                ' Sums the value of the advance rows for each advance document and advance VAT
                ' code. Consid is in base currency and Considv is in foreign currency. Reversal
                ' rows are normally negative, so these sums are normally negative too.
                If Not clsGrpByIva.NTSGroupBy( _
                                    dttEC, dttGroupByIva, _
                                    "ec_actipo, ec_acanno, ec_acserie, ec_acnum, ec_accodiva, " & _
                                    " Sum(ec_valore) AS Consid, Sum(ec_valorev) AS Considv", _
                                    "ec_acnum > 0", "ec_actipo, ec_acanno, ec_acserie, ec_acnum, ec_accodiva") Then
                    TestPreSalvaTestmag_CheckAcconti = False
                    Exit Function
                End If

                For Each objRow As DataRow In dttGroupByIva.Rows

                    Dim dttTmp As New DataTable
                    Dim dttAnagra As New DataTable
                    ' The account's registry row is read on every pass. Its first row must exist,
                    ' because an_tipo is read from it for types M and B.
                    oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_conto")), _
                                         strDittaCorrente, "ANAGRA", "N", _
                                         "Cliente", dttAnagra, "", "", "")
                    If Not (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Or _
                            NTSCStr(dttET.Rows(0).Item("et_tipork")) = "J") Then

                        ' For type M with a customer account, or type B with a supplier account,
                        ' the sign of the consumed sums is flipped before they are compared with
                        ' the residual.
                        If (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" AndAlso _
                            NTSCStr(dttAnagra.Rows(0).Item("an_tipo")) = "C") OrElse _
                        (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" AndAlso NTSCStr(dttAnagra.Rows(0).Item("an_tipo")) = "F") Then
                            objRow.Item("Consid") = NTSCDec(objRow.Item("Consid")) * -1
                            objRow.Item("Considv") = NTSCDec(objRow.Item("Considv")) * -1
                        End If
                    End If

                    ' On a new document, document number 0 is passed. The call fills dttRes and
                    ' also returns decTotAcc and decTotAccv, which are used below only when
                    ' editing an existing document.
                    If Not oCldBoll.GetValevaAcconti(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, _
                                                 NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, _
                                                 NTSCInt(IIf(bNew, 0, dttET.Rows(0).Item("et_numdoc"))), _
                                                 objRow.Item("ec_actipo").ToString, NTSCInt(objRow.Item("ec_acanno")), _
                                                 objRow.Item("ec_acserie").ToString, NTSCInt(objRow.Item("ec_acnum")), _
                                                 dttRes, decTotAcc, decTotAccv, NTSCInt(objRow.Item("ec_accodiva"))) Then
                        TestPreSalvaTestmag_CheckAcconti = False
                        Exit Function
                    End If

                    ' With no residual row, the group is not checked and the loop moves on to the
                    ' next group.
                    If dttRes.Rows.Count > 0 Then

                        ' Both residuals are rounded to three decimals before any amounts are
                        ' added to them.
                        decTotRes = ArrDbl(NTSCDec(dttRes.Rows(0).Item("Resid")), 3)
                        decTotResv = ArrDbl(NTSCDec(dttRes.Rows(0).Item("Residv")), 3)
                        ' When editing, the amounts returned by the call are added back for types
                        ' N and J and subtracted for all other types. This keeps the document
                        ' being edited from being counted twice.
                        If Not bNew Then
                            If (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Or NTSCStr(dttET.Rows(0).Item("et_tipork")) = "J") Then
                                decTotRes = decTotRes + decTotAcc
                                decTotResv = decTotResv + decTotAccv
                            Else
                                decTotRes = decTotRes - decTotAcc
                                decTotResv = decTotResv - decTotAccv
                            End If
                        End If


                        ' Example: a residual of 100 and a Consid of -120 give -20, which is below
                        ' zero and triggers the message below.
                        decTotRes = decTotRes + NTSCDec(objRow.Item("Consid"))
                        decTotResv = decTotResv + NTSCDec(objRow.Item("Considv"))

                        ' Documents with a currency are checked on the currency residual only; all
                        ' others are checked on the base residual only.
                        If NTSCInt(dttET.Rows(0).Item("et_valuta")) > 0 Then
                            ' When the residual comes from a single row, any negative result
                            ' fails. When it comes from several rows, results down to -0.01 are
                            ' allowed, so -0.005 passes and -0.02 fails.
                            If (NTSCInt(dttRes.Rows(0).Item("xx_numrighe")) = 1 AndAlso decTotResv < 0) OrElse _
                                (NTSCInt(dttRes.Rows(0).Item("xx_numrighe")) > 1 AndAlso decTotResv < -0.01D) Then
                                ' The message shows the consumed amount with its sign flipped
                                ' back, so it appears as a positive figure.
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668880341875000, _
                                                                              "L'importo in valuta considerato (|" & _
                                                                              (NTSCDec(objRow.Item("Considv")) * -1).ToString(oApp.FormatImpVal) & _
                                                                              "|), riferito al documento di acconto tipo '|" & _
                                                                              objRow.Item("ec_actipo").ToString & _
                                                                              "|', anno |" & objRow.Item("ec_acanno").ToString & _
                                                                              "|, serie '|" & objRow.Item("ec_acserie").ToString & _
                                                                              "|', numero |" & objRow.Item("ec_acnum").ToString & _
                                                                              "|, eccede la parte residua per il cod. IVA |" & NTSCStr(objRow.Item("ec_accodiva")) & "|.")))
                                TestPreSalvaTestmag_CheckAcconti = False
                                Exit Function
                            End If
                        Else
                            If (NTSCInt(dttRes.Rows(0).Item("xx_numrighe")) = 1 AndAlso decTotRes < 0) OrElse _
                                (NTSCInt(dttRes.Rows(0).Item("xx_numrighe")) > 1 AndAlso decTotRes < -0.01D) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668880604843750, _
                                                                              "L'importo considerato (|" & _
                                                                              (NTSCDec(objRow.Item("Consid")) * -1).ToString(oApp.FormatImporti) & _
                                                                              "|), riferito al documento di acconto tipo '|" & _
                                                                              objRow.Item("ec_actipo").ToString & _
                                                                              "|', anno |" & objRow.Item("ec_acanno").ToString & _
                                                                              "|, serie '|" & objRow.Item("ec_acserie").ToString & _
                                                                              "|', numero |" & objRow.Item("ec_acnum").ToString & _
                                                                              "|, eccede la parte residua per il cod. IVA |" & NTSCStr(objRow.Item("ec_accodiva")) & "|.")))
                                TestPreSalvaTestmag_CheckAcconti = False
                                Exit Function
                            End If
                        End If

                    End If

                Next

            End If

            ' Reached when no check refused the save, including for flags other than N, S and E.
            TestPreSalvaTestmag_CheckAcconti = True
            Exit Function

        Catch ex As Exception

            GestErr(ex, Me, "")
        Finally
            ' All three work tables are emptied on every exit path: normal returns, early returns
            ' and exceptions.
            dttAcc.Clear()
            dttGroupByIva.Clear()
            dttRes.Clear()
        End Try
    End Function

#End Region

End Class
