' Methods of the order form that open the transport sheet, check the activation-key date, colour
' the bank fields, reset the form and decide whether to reopen a document after saving.
' ApriSchedaTrasp sums the body rows of dsGsor and passes them, with the SCHETRASP and TESTA
' tables, to the FRMMGSCTR child form through a CLE__CLDP object. It then copies the returned
' sheet into oCleGsor.dsShared. ColoraCampoAbiCab reads the header row of oCleGsor.dttET at the
' current dcGsor position. Each method logs exceptions through GestError and does not rethrow
' them.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Partial Public Class FRMORGSOR_F
    Inherits SytaVan.FRM__CHIL

#Region " Fields & Controls Mapping "

#End Region 'Fields & Controls Mapping

    Public Overridable Function ApriSchedaTrasp(ByVal bInSalva As Boolean) As Boolean

        Dim strErr As String
        Dim clePar As CLE__CLDP = Nothing
        Dim dttArtico As New DataTable
        Dim i As Integer
        Dim rwCorpo As DataRow
        Dim bNoPeso As Boolean
        Dim decColliConai As Decimal
        Dim decPesoConai As Decimal
        Dim decQuantConai As Decimal

        Try

            ' Totals are recalculated here only when the call does not come from the save path.
            If Not bInSalva Then oCleGsor.CalcolaTotali()

            If oCleGsor.bConai Then
                ' For a body row whose article code begins with "CONAI" (compared upper-case),
                ' nothing is added to the sums; the row only sets bNoPeso. For example, two other
                ' rows with 2 and 3 packages plus one CONAI row give decColliConai = 5 and bNoPeso
                ' = True.
                For i = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
                    rwCorpo = dsGsor.Tables("CORPO").Rows(i)
                    If Strings.Left(NTSCStr(rwCorpo("ec_codart")), 5).ToUpper <> "CONAI" Then
                        decColliConai = decColliConai + NTSCDec(rwCorpo("ec_colli"))
                        decQuantConai = decQuantConai + NTSCDec(rwCorpo("ec_quant"))
                        If oCleGsor.strCalcPesi = "S" Then
                            'prelevo i pesi dall'archivio articoli
                            If oMenu.ValCodiceDb(NTSCStr(rwCorpo("ec_codart")), DittaCorrente, "ARTICO", "S", "", dttArtico) Then
                                decPesoConai = decPesoConai + NTSCDec(dttArtico.Rows(0).Item("ar_pesolor")) * NTSCDec(rwCorpo("ec_quant"))
                            End If
                        End If
                    Else
                        bNoPeso = True
                    End If
                    rwCorpo = Nothing
                Next
            End If

            ' The child form receives the sheet and header tables as objects, the three sums in
            ' dPar1 to dPar3 and the flag in bPar1.
            clePar = New CLE__CLDP
            clePar.Ditta = DittaCorrente
            clePar.strNomProg = "BSORGSOR"
            clePar.ctlPar1 = dsGsor.Tables("SCHETRASP")
            clePar.ctlPar2 = dsGsor.Tables("TESTA")
            clePar.dPar1 = decColliConai
            clePar.dPar2 = decQuantConai
            clePar.dPar3 = decPesoConai
            clePar.bPar1 = bNoPeso

            oMenu.RunChild("SytaVan", "FRMMGSCTR", "", DittaCorrente, "", "BNMGDOCU", clePar, "", True, True)

            ' Only the first returned row replaces the shared SCHETRASP content. An empty result
            ' clears it. In both cases bHasChangesET is set, so the header counts as changed.
            If CType(clePar.ctlPar1, DataTable).Rows.Count > 0 Then
                oCleGsor.dsShared.Tables("SCHETRASP").Clear()
                If CType(clePar.ctlPar1, DataTable).Rows.Count > 0 Then
                    oCleGsor.dsShared.Tables("SCHETRASP").ImportRow(CType(clePar.ctlPar1, DataTable).Rows(0))
                End If
                oCleGsor.bHasChangesET = True
            Else
                oCleGsor.dsShared.Tables("SCHETRASP").Clear()
                oCleGsor.bHasChangesET = True
            End If

            Return True

        Catch ex As Exception
            ' After an exception the function ends without Return and yields False, the Boolean
            ' default.
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    Public Overridable Function OperazioneConsentita() As Boolean
        Dim strErr As String
        Try
            OperazioneConsentita = True

            ' The operation is blocked only when FRIENDLY is set and both today and the document
            ' date are later than DataScad. A document dated on or before DataScad stays allowed
            ' after the key has expired.
            If FRIENDLY And _
                  NTSCDate(Now.ToShortDateString) > NTSCDate(oApp.ActKey.DataScad) And _
                  NTSCDate(edet_datdoc.Text) > NTSCDate(oApp.ActKey.DataScad) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130161960628802790, "Attenzione!" & vbCrLf & _
                                            "Chiave di attivazione scaduta!" & vbCrLf & _
                                            "Operazione NON consentita su Ordini/Impegni posteriori al '|" & oApp.ActKey.DataScad & "|'."))
                OperazioneConsentita = False
                Exit Function
            End If

            Return True

        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    Public Overridable Sub ColoraCampoAbiCab()
        Dim dtt As New DataTable
        Dim intAbi As Integer
        Dim intCab As Integer
        Dim strErr As String

        Try
            ' A zero ABI or CAB means no code was entered, and that field's colour is reset.
            intAbi = NTSCInt(oCleGsor.dttET.Rows(dcGsor.Position)("et_abi"))
            intCab = NTSCInt(oCleGsor.dttET.Rows(dcGsor.Position)("et_cab"))
            If intAbi = 0 Then
                edEt_abi.BackColor = Color.Transparent
                edEt_banc1.BackColor = Color.Transparent
            Else
                oMenu.ValCodiceDb(intAbi.ToString, DittaCorrente, "ABI", "N", "", dtt)
                ' The ABI field turns Salmon when the lookup finds no row or abiabichk is 1.
                If dtt.Rows.Count = 0 OrElse NTSCInt(dtt.Rows(0)("abiabichk")) = 1 Then
                    edEt_abi.BackColor = Color.Salmon
                    edEt_banc1.BackColor = Color.Salmon
                Else
                    edEt_abi.BackColor = Color.Transparent
                    edEt_banc1.BackColor = Color.Transparent
                End If
            End If
            If intCab = 0 Then
                edEt_cab.BackColor = Color.Transparent
                edEt_banc2.BackColor = Color.Transparent
            Else
                ' The CAB is looked up with the ABI as an extra argument. It reuses dtt from the
                ' ABI lookup.
                oMenu.ValCodiceDb(intCab.ToString, DittaCorrente, "CAB", "N", "", dtt, intAbi.ToString)
                If dtt.Rows.Count = 0 OrElse NTSCInt(dtt.Rows(0)("abcabichk")) = 1 Then
                    edEt_cab.BackColor = Color.Salmon
                    edEt_banc2.BackColor = Color.Salmon
                Else
                    edEt_cab.BackColor = Color.Transparent
                    edEt_banc2.BackColor = Color.Transparent
                End If
            End If
        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub

    Public Overridable Sub RipristinaInterfaccia()
        Try
            ' The form goes back to state 0 with the number at zero and selected, so a new number
            ' can be typed at once.
            SetStato(0)
            edNumDoc.TextInt = 0
            edNumDoc.SelectAll()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Function CheckRiapriDocSuSalva() As Boolean
        Dim strErr As String
        Try

            ' A value of -1 always reopens the document, and 1 reopens it only when the toolbar
            ' toggle is checked. Any other value never reopens it.
            If oCleGsor.bRiapriDocSuSalva = -1 Then
                Return True
            End If
            If oCleGsor.bRiapriDocSuSalva = 1 And tlbRiapriDopoSalva.Checked Then
                Return True
            End If
            Return False
        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

End Class
