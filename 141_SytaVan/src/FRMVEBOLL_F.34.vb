' Extends the document form with helpers that open child forms and copy their results back into
' the CLEMGDOCU object held in oCleBoll. Each helper fills a CLE__CLDP parameter object, runs the
' child form through oMenu.RunChild and then reads its fields back. The transport-sheet helper
' adds up packages, quantity and weight from the CORPO rows and replaces the shared SCHETRASP row
' with what the child returns. Other helpers check the activation-key deadline, colour the bank
' code fields, open the supplier catalogue and reset the form for a new document. Exceptions are
' passed to GestError, and the routine then returns its default value.
Imports SytaVan.CLN__STD

Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True once the child form has closed and SCHETRASP has been updated, and returns
    ''' False if an exception occurs.
    ''' </summary>
    Public Overridable Function ApriSchedaTrasp(ByVal bInSalva As Boolean) As Boolean

        Dim bEseguiCalcolaTotali As Boolean
        Dim oDsAR As DataTable
        Dim nColli, nPesoColli As Decimal
        Dim nQuant As Decimal

        Dim xPar As CLE__CLDP = Nothing

        Dim strErr As String
        Dim i As Integer
        Dim r As DataRow


        oDsAR = New DataTable

        Try
            '
            If Not bInSalva Then
                ' During save (bInSalva True) the totals are not recalculated here.
                CType(Me.oCleBoll, CLEMGDOCU).CalcolaTotali()
            End If

            '''''''''''''''''''''CALCOLAZIONE COLLI,PESI E QUANTITA 
            ' ESCLUSE LE RIGHE CONAI

            If CType(Me.oCleBoll, CLEMGDOCU).bConai Then

                ' When bConai is False the three totals are passed as 0 and bEseguiCalcolaTotali
                ' stays False.
                For i = 0 To Me.dsBoll.Tables("CORPO").Rows.Count - 1

                    r = Me.dsBoll.Tables("CORPO").Rows(i)

                    ' Skips any row whose article code starts with CONAI in any letter case, so
                    ' "conai01" is left out of the totals and sets bEseguiCalcolaTotali instead.
                    If Strings.Left(NTSCStr(r.Item("ec_codart")), 5).ToUpper <> "CONAI" Then

                        nColli = nColli + NTSCDec(r.Item("ec_colli"))

                        nQuant = nQuant + NTSCDec(r.Item("ec_quant"))

                        If CType(Me.oCleBoll, CLEMGDOCU).strCalcPesi = "S" Then

                            If oMenu.ValCodiceDb(NTSCStr(r.Item("ec_codart")), DittaCorrente, "ARTICO", "S", "", oDsAR) Then
                                ' Adds the unit gross weight times the quantity, so ar_pesolor 2.5
                                ' with ec_quant 4 adds 10. The row is counted only if the lookup
                                ' finds the article, and oDsAR is reused for every row.
                                nPesoColli = nPesoColli + (NTSCDec(oDsAR.Rows(0).Item("ar_pesolor")) * NTSCDec(r.Item("ec_quant")))
                            End If
                        End If

                    Else

                        bEseguiCalcolaTotali = True

                    End If
                    r = Nothing
                Next
            End If

            xPar = New CLE__CLDP

            xPar.Ditta = DittaCorrente
            xPar.strNomProg = "BSVEBOLL"

            ' The child form works on these tables through ctlPar1 and ctlPar2, and ctlPar1 is
            ' read back after RunChild returns.
            xPar.ctlPar1 = Me.dsBoll.Tables("SCHETRASP")
            xPar.ctlPar2 = Me.dsBoll.Tables("TESTA")

            xPar.dPar1 = nColli
            xPar.dPar2 = nQuant
            xPar.dPar3 = nPesoColli

            xPar.bPar1 = bEseguiCalcolaTotali

            oMenu.RunChild("SytaVan", "FRMMGSCTR", "", DittaCorrente, "", "BNMGDOCU", xPar, "", True, True)

            ' Only the first returned row goes into the shared SCHETRASP. An empty result clears
            ' it. In both cases bHasChangesET is set so the change is saved.
            If CType(xPar.ctlPar1, DataTable).Rows.Count > 0 Then

                CType(Me.oCleBoll, CLEMGDOCU).dsShared.Tables("SCHETRASP").Clear()

                If CType(xPar.ctlPar1, DataTable).Rows.Count > 0 Then
                    CType(Me.oCleBoll, CLEMGDOCU).dsShared.Tables("SCHETRASP").ImportRow(CType(xPar.ctlPar1, DataTable).Rows(0))
                End If
                CType(Me.oCleBoll, CLEMGDOCU).bHasChangesET = True
            Else
                CType(Me.oCleBoll, CLEMGDOCU).dsShared.Tables("SCHETRASP").Clear()
                CType(Me.oCleBoll, CLEMGDOCU).bHasChangesET = True
            End If

            Return True

        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    ''' <summary>
    ''' Blocks the operation only when FRIENDLY is set and both today and the document date are past
    ''' DataScad. A document dated before the deadline is still allowed after it has passed.
    ''' </summary>
    Public Overridable Function OperazioneConsentita() As Boolean
        Try
            OperazioneConsentita = True

            ' Se attivazione precedente a fine-manutenzione, blocca registrazione di documenti oltre il termine del sw

            If FRIENDLY _
               And NTSCDate(Now.ToShortDateString) > NTSCDate(oApp.ActKey.DataScad) _
               And NTSCDate(Me.edet_datdoc.Text) > NTSCDate(oApp.ActKey.DataScad) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130161960628802790, "Attenzione!" + vbNewLine + _
                            "Chiave di attivazione scaduta!" + vbNewLine + _
                            "Operazione NON consentita su registrazioni posteriori al " + "'|" + oApp.ActKey.DataScad + "|'."))
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' The function was already set to True, so an exception here lets the operation go
            ' ahead.
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Function

    ''' <summary>
    ''' Reads ABI and CAB from the dttET row at dcBoll.Position. A code of 0 counts as empty and
    ''' stays transparent. A nonzero code turns salmon when the lookup finds no row or its check
    ''' flag is 1.
    ''' </summary>
    Public Overridable Sub ColoraCampoAbiCab()
        Dim tmpDs As New DataTable
        Dim strErr As String
        Dim nEt_abi, nEt_cab As Integer

        Try

            nEt_abi = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(dcBoll.Position)("et_abi"))
            nEt_cab = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttET.Rows(dcBoll.Position)("et_cab"))

            If nEt_abi = 0 Then
                edEt_abi.BackColor = System.Drawing.Color.Transparent
                edEt_banc1.BackColor = System.Drawing.Color.Transparent
            Else
                oMenu.ValCodiceDb(nEt_abi.ToString, DittaCorrente, "ABI", "N", "", tmpDs)

                If tmpDs.Rows.Count = 0 OrElse NTSCInt(tmpDs.Rows(0)("abiabichk")) = 1 Then
                    edEt_abi.BackColor = System.Drawing.Color.Salmon
                    edEt_banc1.BackColor = System.Drawing.Color.Salmon
                Else
                    edEt_abi.BackColor = System.Drawing.Color.Transparent
                    edEt_banc1.BackColor = System.Drawing.Color.Transparent
                End If
            End If

            If nEt_cab = 0 Then
                edEt_cab.BackColor = System.Drawing.Color.Transparent
                edEt_banc2.BackColor = System.Drawing.Color.Transparent
            Else
                ' The CAB lookup also passes the ABI, so it is checked against that bank. tmpDs is
                ' reused from the ABI lookup.
                oMenu.ValCodiceDb(nEt_cab.ToString, DittaCorrente, "CAB", "N", "", tmpDs, nEt_abi.ToString)

                If tmpDs.Rows.Count = 0 OrElse NTSCInt(tmpDs.Rows(0)("abcabichk")) = 1 Then
                    edEt_cab.BackColor = System.Drawing.Color.Salmon
                    edEt_banc2.BackColor = System.Drawing.Color.Salmon
                Else
                    edEt_cab.BackColor = System.Drawing.Color.Transparent
                    edEt_banc2.BackColor = System.Drawing.Color.Transparent
                End If
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub SelezionaCatalogoFornitori(ByVal strCodartf As String)
        Dim xPar As CLE__CLDP = Nothing
        Dim strErr As String

        Try
            xPar = New CLE__CLDP
            xPar.Ditta = DittaCorrente
            ' Sends the code from its eleventh character on, so "ABCDEFGHIJ123" becomes "123".
            xPar.strPar1 = Mid(strCodartf, 11)

            oMenu.RunChild("SytaVan", "FRMMGCACL", "", DittaCorrente, "", "BNMGDOCU", xPar, "", True, True)
            ' After the child closes, its cancel flag, supplier and brand code are copied into the
            ' document object.
            CType(Me.oCleBoll, CLEMGDOCU).bCaclAnnullato = xPar.bPar1
            CType(Me.oCleBoll, CLEMGDOCU).lCaclForn = NTSCInt(xPar.dPar1)
            CType(Me.oCleBoll, CLEMGDOCU).nCaclCodmarc = NTSCInt(xPar.dPar2)

        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub RipristinaInterfaccia()
        Try
            ' Crea Interfaccia x Inserimento Nuovo Documento
            SetStato(0, False)

            edNumDoc.TextInt = 0
            ' Selects the cleared number so the next keystrokes replace it.
            edNumDoc.SelectAll()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
