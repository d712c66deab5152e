Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The values of a contract line (a NNMOVCTRA row) for the document line that ScriviRigaCreaDocumento
''' writes after the first one, as InserisciPrimaRigaMOVMAG and DeterminaPrezzoPrimaRiga do for the first.
''' </summary>
Partial Public Class CLECSFACA

    ''' <summary>
    ''' Sets strCodartTmp, the descriptions, unit, quantity and price of a contract line. The line's
    ''' share of the fee for the period (dPrezzoM) is what UpdateNnmovctra adds to its invoiced
    ''' amount; only analytic renewals ("A") bill it on the line (dPrezzo, dPrezzoRighe, quantity 1),
    ''' the others list the line at zero quantity and price, their fee standing on the first line.
    ''' </summary>
    Public Overridable Function InserisciAltreRigheMOVMAG(ByVal dtrRinnovi As DataRow, ByVal dtrRighe As DataRow) As Boolean
        Dim dtbArtico As New DataTable
        Dim strTpdetcan As String
        Try
            strTpdetcan = NTSCStr(dtrRinnovi.Item("nnr_tpdetcan"))
            ' The article as AggiungiRighePerScaglioni takes it: the contract's for "M" and "S",
            ' the line's fee article for "A", the one of the window when blank.
            strCodartTmp = ""
            Select Case strTpdetcan
                Case "M", "S"
                    strCodartTmp = Trim(NTSCStr(dtrRinnovi.Item("nnc_cartcanas")))
                Case "A"
                    strCodartTmp = Trim(NTSCStr(dtrRighe.Item("nnr_cartcanas")))
            End Select
            If strCodartTmp = "" Then strCodartTmp = strDatiCodart

            DeterminaValoriArticolo(strCodartTmp, False, dtrRinnovi, dtrRighe)

            dPrezzoM = QuotaCanoneRiga(dtrRinnovi, NTSCDec(dtrRighe.Item("nnr_canone")), _
                NTSCDec(dtrRighe.Item("nnr_canonean")), NTSCDec(dtrRighe.Item("nnr_canonefat")))
            If strTpdetcan = "A" Then
                dPrezzo = dPrezzoM
                dQuant = 1
            Else
                dPrezzo = 0
                dQuant = 0
            End If
            dPrezzoRighe = dPrezzo
            LogWrite(oApp.Tr(Me, 130697673318604819, "Inserimento riga contratto |" & NTSCStr(dtrRighe.Item("nnr_riga")) & "|: Articolo '|" & strCodartTmp & "|', Quantità |" & dQuant.ToString(oApp.FormatQta) & "|, Prezzo |" & dPrezzoRighe.ToString(oApp.FormatPrzUn) & "|"), False)

            ' Commissions as on the first line, on the line's price: only analytic lines carry one.
            dProvv = 0
            dProvv2 = 0
            dVprovv = 0
            dVprovv2 = 0
            strFlstat = "N"
            If strTpdetcan = "A" Then
                If NTSCDec(dtrRinnovi.Item("nnr_provv")) <> 0 And NTSCInt(dtrRinnovi.Item("nnr_codcage")) <> 0 Then
                    dProvv = NTSCDec(dtrRinnovi.Item("nnr_provv"))
                    dVprovv = ArrDbl(dPrezzoRighe * (dProvv / 100), oCldFaca.TrovaNdec(0))
                    If NTSCDec(dtrRinnovi.Item("nnr_provv2")) <> 0 And NTSCInt(dtrRinnovi.Item("nnr_codcage2")) <> 0 Then
                        dProvv2 = NTSCDec(dtrRinnovi.Item("nnr_provv2"))
                        dVprovv2 = ArrDbl(dPrezzoRighe * (dProvv2 / 100), oCldFaca.TrovaNdec(0))
                    End If
                ElseIf NTSCDec(dtrRinnovi.Item("nnr_vprovv")) <> 0 And NTSCInt(dtrRinnovi.Item("nnr_codcage")) <> 0 Then
                    strFlstat = "S"
                    dProvv = NTSCDec(dtrRinnovi.Item("nnr_vprovv"))
                    dVprovv = dProvv
                    If NTSCDec(dtrRinnovi.Item("nnr_vprovv2")) <> 0 And NTSCInt(dtrRinnovi.Item("nnr_codcage2")) <> 0 Then
                        dProvv2 = NTSCDec(dtrRinnovi.Item("nnr_vprovv2"))
                        dVprovv2 = dProvv2
                    End If
                End If
            End If

            strCodcfam = " "
            If strCodartTmp <> "" Then
                If oCldFaca.ValCodiceDb(strCodartTmp, strDittaCorrente, "ARTICO", "S", "", dtbArtico) Then strCodcfam = NTSCStr(dtbArtico.Rows(0).Item("ar_famprod"))
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' A line's share of the fee for the period strDatini-strDatfin, by the rules of
    ''' DeterminaPrezzoPrimaRiga: what is left of the fee when the line covers the whole duration or
    ''' the period reaches the expiry; otherwise the monthly fee times the instalments.
    ''' </summary>
    Protected Overridable Function QuotaCanoneRiga(ByVal dtrRinnovi As DataRow, ByVal dCanac As Decimal, ByVal dCanan As Decimal, ByVal dCanfat As Decimal) As Decimal
        Dim nNumMesi, nNumGgResidui As Integer
        Dim dNumRate, dQuota As Decimal
        Dim strPer As String = NTSCStr(dtrRinnovi("nnr_periodfc"))
        If strPer = "U" Then strPer = "S"
        If strPer = "R" Then strPer = "Q"
        If NTSCStr(dtrRinnovi("nnc_durata")) = strPer Or strPer = "X" Then
            dQuota = dCanac - dCanfat
            If dQuota < 0 Then dQuota = 0
            Return dQuota
        End If
        If NTSCDate(strDatfin) = NTSCDate(dtrRinnovi("nnr_datascad")) Then Return dCanac - dCanfat
        Select Case NTSCStr(dtrRinnovi("nnc_durata"))
            Case "A" : dCanan = dCanan / 12
            Case "S" : dCanan = dCanan / 6
            Case "Q" : dCanan = dCanan / 4
            Case "T" : dCanan = dCanan / 3
            Case "B" : dCanan = dCanan / 2
        End Select
        nNumMesi = NTSCInt(DateDiff("m", CDate(strDatini), DateAdd("d", 1, NTSCDate(strDatfin))))
        If NTSCStr(dtrRinnovi("nnc_fatratei")) = "S" Then
            If DateAndTime.Day(NTSCDate(strDatini)) > 1 Then
                nNumMesi = nNumMesi - 1
                nNumGgResidui = NTSCInt(DateDiff("d", NTSCDate(strDatini), DateAdd("m", -nNumMesi, DateAdd("d", 1, NTSCDate(strDatfin)))))
            End If
            dNumRate = nNumMesi + ArrDbl(NTSCDec(nNumGgResidui / 30), 4)
        Else
            dNumRate = nNumMesi
        End If
        Return ArrDbl(dCanan * dNumRate, 2)
    End Function

End Class
