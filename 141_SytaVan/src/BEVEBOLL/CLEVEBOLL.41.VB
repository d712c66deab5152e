Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CONV
Imports SytaVan.CLN_DATE
Imports SytaVan.CLN_STR
Imports System.Data.SqlClient
Imports SytaVan.CLE_SETV
Imports SytaVan.CLU_SKCO
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    Public Overridable Function VerificaDocTrasf(ByVal nCodMaga As Integer, ByVal nCodTpbf As Integer) As Boolean
        Dim CDCLFO As New DataTable
        Try

            If nCodMaga = 0 Then
                Return True
            End If
            Call oCldBoll.ValCodiceDb(nCodTpbf.ToString, strDittaCorrente, "TABTPBF", "N", "", CDCLFO, "", "", "")
            If CDCLFO.Rows.Count = 0 Then Return False
            If NTSCStr(CDCLFO.Rows(0).Item("tb_flresocl")) = "N" Then
                Return False
            End If
            Return True

        Catch Err As Exception
            GestErr(Err, Me, "")
        End Try

    End Function

    Public Overridable Function CalcolaScontiTestata() As Boolean
        Dim dSconto1 As Decimal = 0, dSconto2 As Decimal = 0
        Dim dQuantita As Decimal = 0
        Dim i As Integer = 0
        Dim bTruncate As Boolean = False

        Try
            If Not (dttET.Rows(0).Item("et_tipork").ToString = "A" Or dttET.Rows(0).Item("et_tipork").ToString = "B" Or dttET.Rows(0).Item("et_tipork").ToString = "C" Or dttET.Rows(0).Item("et_tipork").ToString = "W") Then Return True
            For i = 0 To dttEC.Rows.Count - 1
                dQuantita = dQuantita + NTSCDec(dttEC.Rows(i).Item("ec_quant"))
            Next
            If lContoCF = 0 Then Return True
            If Not oCldBoll.CalcolaScontiTestataTrovaSconti(strDittaCorrente, lContoCF, NTSCStr(dttET.Rows(0).Item("et_datdoc")), dQuantita, dSconto1, dSconto2, NTSCInt(dttEt_conto.Rows(0).Item("an_clascon")), bTruncate) Then Return False

            If dSconto1 > 0 Then
                dttET.Rows(0).Item("et_scont1") = dSconto1
            End If
            If dSconto2 > 0 Then
                dttET.Rows(0).Item("et_scont2") = dSconto2
            End If
            Return True
        Catch Err As Exception
            GestErr(Err, Me, "")
        End Try

    End Function

    Public Overridable Function CalcolaArrotondamento(ByVal dPartedecimale As Decimal, ByRef dPrezzoarr As Decimal, ByRef dArrotondamento As Decimal) As Boolean
        Dim dTMPdecimale As Decimal = 0

        Try

            dArrotondamento = 0
            dTMPdecimale = dPartedecimale * 10
            dTMPdecimale = dTMPdecimale - NTSCDec(Fix(dTMPdecimale))

            If dTMPdecimale > 0 And dTMPdecimale <= NTSCDec(0.2) Then

                dTMPdecimale = (0 - dTMPdecimale) / 10
                dPrezzoarr = Fix(NTSCDec(dttET.Rows(0).Item("et_totdoc")))
                dArrotondamento = dTMPdecimale
                CalcolaArrotondamento = True
                Exit Function

            ElseIf dTMPdecimale > NTSCDec(0.2) And dTMPdecimale <= NTSCDec(0.7) Then
                dTMPdecimale = NTSCDec((0.5 - CDbl(dTMPdecimale)) / 10)
                dPrezzoarr = NTSCDec(NTSCDec(dttET.Rows(0).Item("et_totdoc"))) + dTMPdecimale
                dArrotondamento = dTMPdecimale
                CalcolaArrotondamento = True
                Exit Function

            ElseIf dTMPdecimale > NTSCDec(0.7) Then
                dTMPdecimale = (1 - dTMPdecimale) / 10
                dPrezzoarr = NTSCDec(Fix(NTSCDec(dttET.Rows(0).Item("et_totdoc"))) + 1)
                dArrotondamento = dTMPdecimale
                CalcolaArrotondamento = True
                Exit Function

            End If

            If dTMPdecimale = 0 Then

                dPrezzoarr = NTSCDec(dttET.Rows(0).Item("et_totdoc"))

            End If

            Return True

        Catch Err As Exception
            GestErr(Err, Me, "")
        End Try

    End Function

    Public Overridable Function AggiornaDisimpegno() As Boolean
        Try

            If Not AggDisimpegno(dttET.Rows(0).Item("et_tipork").ToString, dttEC) Then Return False

            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                If Not AggDisimpegno("U", dttECIMP) Then Return False
            End If

            If bModTCO Then
                If Not AggDisimpegnoTc(dttET.Rows(0).Item("et_tipork").ToString, dttEC, dttECTC) Then Return False
                If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    If Not AggDisimpegnoTc("U", dttECIMP, dttECIMPTC) Then Return False
                End If
            End If
            dsShared.AcceptChanges()

            Return True

        Catch Err As Exception
            GestErr(Err, Me, "")
        End Try

    End Function

    Public Overridable Function CalcolaStringaPVR() As String
        Dim dTIm As String
        Dim i As Integer
        Dim Val_PVR, Val_nr_contrif, Val_pre_contrif, Serie As String

        Dim CDPAGA As New DataTable

        Try
            Val_PVR = ""
            If Not (dttET.Rows(0).Item("et_tipork").ToString() = "A" Or dttET.Rows(0).Item("et_tipork").ToString() = "L") Then
                Val_PVR = ""
                Return Val_PVR
            End If

            If dttEt_conto.Rows(0).Item("an_scaden").ToString() <> "S" Then
                Val_PVR = ""
                Return Val_PVR
            End If

            Call oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", CDPAGA, "", "", "")

            'Verifica metodo pagamento PVR e SDD
            If NTSCInt(CDPAGA.Rows(0).Item("tb_tippaga")) <> 4 Or NTSCInt(CDPAGA.Rows(0).Item("tb_numrate")) <> 1 Then
                Val_PVR = ""
                Return Val_PVR
            End If

            CDPAGA.Clear()

            If dttET.Rows(0).Item("et_tipork").ToString() = "L" Then
                Val_PVR = dttET.Rows(0).Item("et_andescr2").ToString() & dttET.Rows(0).Item("et_anindir").ToString()
                Return Val_PVR
            End If

            'recupero del numero cliente
            Val_nr_contrif = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", NTSCStr(dttET.Rows(0).Item("et_tipork")), "")
            Val_pre_contrif = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "PrefixFreeStringPVR", "", NTSCStr(dttET.Rows(0).Item("et_tipork")), "")
            For i = 1 To 6 - Len(Val_nr_contrif)
                Val_nr_contrif = "0" & Val_nr_contrif
            Next
            For i = 1 To 6 - Len(Val_pre_contrif)
                Val_pre_contrif = "0" & Val_pre_contrif
            Next

            If NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 Then
                Val_PVR = IIf(oApp.ValutaCorrente = "EUR", "21", "01").ToString
                Val_nr_contrif = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & Val_nr_contrif
            Else
                Val_PVR = IIf(oApp.ValutaCorrente = "EUR", "01", "21").ToString
                Val_nr_contrif = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & Val_nr_contrif
            End If
            'calcolo chiave
            Val_nr_contrif = Val_nr_contrif & calcolaPVRCheck(Val_nr_contrif)

            With dttET.Rows(0)

                If NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 Then
                    dTIm = NTSCInt((((NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_pagato")) - NTSCDec(.Item("et_abbuono"))) - NTSCDec(.Item("et_totomag"))) * 100)).ToString
                Else
                    dTIm = NTSCInt((((NTSCDec(.Item("et_totdocv")) - NTSCDec(.Item("et_pagatov")) - NTSCDec(.Item("et_abbuonov"))) - NTSCDec(.Item("et_totomagv"))) * 100)).ToString
                End If

            End With

            For i = 1 To 10 - Len(dTIm)
                dTIm = "0" & dTIm
            Next
            Val_PVR = Val_PVR & dTIm

            'calcolo chiave
            Val_PVR = Val_PVR & calcolaPVRCheck(Val_PVR)
            Val_PVR = Val_PVR & ">"

            'contrif ditta fittizia
            Val_PVR = Val_PVR & Val_pre_contrif & lContoCF.ToString("000000000") & NTSCDate(dttET.Rows(0).Item("et_datdoc")).Year.ToString().Substring(2)

            If dttET.Rows(0).Item("et_serie").ToString = " " Then
                Serie = "00"
            Else
                If Asc(dttET.Rows(0).Item("et_serie").ToString) > 90 Then
                    Serie = Chr(Asc(dttET.Rows(0).Item("et_serie").ToString) - 97 + 48)
                Else
                    Serie = Chr(Asc(dttET.Rows(0).Item("et_serie").ToString) - 65 + 48)
                End If

            End If
            Val_PVR = Val_PVR & Serie
            Val_PVR = Val_PVR & NTSCInt(dttET.Rows(0).Item("et_numdoc")).ToString("00000")
            Val_PVR = Val_PVR & "01"
            Val_PVR = Val_PVR & calcolaPVRCheck(Mid(Val_PVR, 15, 27))
            Val_PVR = Val_PVR & "+ "
            Val_PVR = Val_PVR & Val_nr_contrif
            Val_PVR = Val_PVR & ">"

            Return Val_PVR

        Catch Err As Exception
            GestErr(Err, Me, "")
            Return ""
        End Try

    End Function

End Class
