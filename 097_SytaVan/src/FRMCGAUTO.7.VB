#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__SAFE
Imports SytaVan.CLN__ARC
Imports SytaVan.CLE__LKUP

#End Region

Partial Public Class FRMCGAUTO
    Inherits FRM__CHIL

#Region " Metodi UPDCGDIS "

    Public Sub Stampa(ByVal nDestin As Integer)

        Dim nTTSCADEN2 As Integer
        Dim RetStmp As Object
        Dim CondAggiuntiva As String = ""
        Dim i As Integer
        Dim nRetPE As Integer = 0
        Dim strDescrizione As String = ""
        Dim strValutaBon As String = ""
        Dim strModRep As String = ""
        Dim strReportFile As String = ""

        Try

            If ((oCleAuto.strDistTipo = "1" Or oCleAuto.strDistTipo = "2") And oCleAuto.strTipoScadenze = "A") = True Then
                strDescrizione = oApp.Tr(Me, 128238587654288287, "Effetti")
                If NTSCInt(edValuta.Text) <> 0 Then
                    strReportFile = "BSCGDIST.RPT"
                    strModRep = "Reports4"
                Else
                    strReportFile = "BSCGDIST.RPT"
                    strModRep = "Reports3"
                End If
            Else
                If ((oCleAuto.strDistTipo <> "1" And oCleAuto.strDistTipo <> "2") And oCleAuto.strTipoScadenze = "A") = True Then
                    strDescrizione = oApp.Tr(Me, 128238587777875709, "Incassi")
                Else
                    strDescrizione = oApp.Tr(Me, 128238587796624749, "Pagamenti")
                End If

                If NTSCInt(edValuta.Text) <> 0 Then
                    strReportFile = "BSCGAUTV.RPT"
                    strModRep = "Reports2"
                Else
                    strReportFile = "BSCGAUTO.RPT"
                    strModRep = "Reports1"
                End If
            End If

            If oCleAuto.strDistTipo = "5" And oCleAuto.bUsaDataValBon Then
                Do
                    strValutaBon = oApp.InputBoxNew(oApp.Tr(Me, 128914296619751150, "Inserisci la data di valuta:"), strValutaBon)
                    If Not IsDate(strValutaBon) And Not strValutaBon = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128914296734138360, "La data inserita non è corretta!"))
                    End If
                Loop Until strValutaBon = "" Or IsDate(strValutaBon)
            Else
                strValutaBon = ""
            End If

            nTTSCADEN2 = oMenu.GetTblInstId("TTSCADEN2", False)
            oMenu.ResetTblInstId("TTSCADEN2", False, nTTSCADEN2)
            If oCleAuto.RiempiTTScaden2(nTTSCADEN2) = False Then
                Exit Sub
            End If

            CondAggiuntiva = "{TTSCADEN2.codditt} = " & CStrSQL(DittaCorrente) & " and " & _
                             "{TTSCADEN2.instid} = " & nTTSCADEN2

            RetStmp = oMenu.ReportPEInit(oApp.Ditta, Me, "BSCGAUTO", strModRep, " ", 0, nDestin, strReportFile, False, "Stampa Distinta Pagamenti", False)

            If IsNothing(RetStmp) Then
                oMenu.ResetTblInstId("TTSCADEN2", False, nTTSCADEN2)
                Exit Sub
            End If

            Dim strCodIban As String = _
            NTSCStr(oCleAuto.dttTabbanc.Rows(0).Item("tb_prefiban")).Trim() & _
            NTSCStr(oCleAuto.dttTabbanc.Rows(0).Item("tb_cin")).Trim() & _
            NTSCStr(oCleAuto.dttTabbanc.Rows(0).Item("tb_abi")).Trim().PadLeft(5, "0"c) & _
            NTSCStr(oCleAuto.dttTabbanc.Rows(0).Item("tb_cab")).Trim().PadLeft(5, "0"c) & _
            NTSCStr(oCleAuto.dttTabbanc.Rows(0).Item("tb_csbf")).Trim().PadLeft(9, "0"c)


            For i = LBound(RetStmp, 2) To UBound(RetStmp, 2)
                nRetPE = oMenu.PESetSelectionFormula(NTSCInt(RetStmp(0, i)), CrpeResolveFormula(Me, CStr(RetStmp(2, i)), CondAggiuntiva))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "TIPODIST", "'" & strDescrizione & "'")
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "ANNDIST", "'" & oCleAuto.nDistAnno.ToString & "'")
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "NUMDIST", "'" & oCleAuto.lDistNum.ToString & "'")
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "DATDIST", "'" & edDtdist.Text & "'")

                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "DESBANC", ConvStrRpt(lbBanca.Text))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "NUMCC", "'__________'")

                If oCleAuto.strDistTipo = "1" And oCleAuto.bGestRid Then
                    nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "TIPPAGA", "'RID'")
                Else
                    nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "TIPPAGA", "'" & strDescrDist & "'")
                End If


                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "AZRAGS1", ConvStrRpt(CStr(oCleAuto.dttAnaz.Rows(0).Item("tb_azrags1").ToString())))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "AZRAGS2", ConvStrRpt(CStr(oCleAuto.dttAnaz.Rows(0).Item("tb_azrags2").ToString())))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "AZCAP", "'" & oCleAuto.dttAnaz.Rows(0).Item("tb_azcap").ToString() & "'")
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "AZINDIR", ConvStrRpt(CStr(oCleAuto.dttAnaz.Rows(0).Item("tb_azindir").ToString())))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "AZCITTA", ConvStrRpt(CStr(oCleAuto.dttAnaz.Rows(0).Item("tb_azcitta").ToString())))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "AZPROV", "'" & oCleAuto.dttAnaz.Rows(0).Item("tb_azprov").ToString() & "'")

                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "CSBF", "'" & oCleAuto.dttTabbanc.Rows(0).Item("tb_csbf").ToString() & "'")
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "CODIBAN", ConvStrRpt(strCodIban))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "CODSIA", ConvStrRpt(CStr(oCleAuto.dttTabbanc.Rows(0).Item("tb_rifriba").ToString())))
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "DATAVALBON", "'" & strValutaBon & "'")
                nRetPE = oMenu.PESetFormula(NTSCInt(RetStmp(0, i)), "VALUTADISTINTA", edValuta.Text)
                nRetPE = oMenu.ReportPEVai(NTSCInt(RetStmp(0, i)))
            Next

            oMenu.ResetTblInstId("TTSCADEN2", False, nTTSCADEN2)

        Catch Er As Exception

            oMenu.ResetTblInstId("TTSCADEN2", False, nTTSCADEN2)
            Dim strFunzione As String
            strFunzione = GestError(Er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Function ColoraGriglia() As Boolean
        Dim rowIns As DataRow
        Dim dtAbi, dtCab As DataTable
        Dim strFunzione As String
        Try
            If dsAuto Is Nothing Then
                ColoraGriglia = True
                Exit Function
            End If
            If dsAuto.Tables.Count = 0 Then
                ColoraGriglia = True
                Exit Function
            End If

            If dsAuto.Tables("SCADEN").Columns.Contains("backcolor_sc_abi") = False Then
                dsAuto.Tables("SCADEN").Columns.Add("backcolor_sc_abi", GetType(Integer))
                dsAuto.Tables("SCADEN").Columns.Add("backcolor_sc_cab", GetType(Integer))
                dsAuto.Tables("SCADEN").Columns.Add("backcolor_sc_banc1", GetType(Integer))
                dsAuto.Tables("SCADEN").Columns.Add("backcolor_sc_banc2", GetType(Integer))
            End If


            For Each rowIns In dsAuto.Tables("SCADEN").Select("", "", DataViewRowState.CurrentRows)

                rowIns("backcolor_sc_abi") = -1
                rowIns("backcolor_sc_cab") = -1
                rowIns("backcolor_sc_banc1") = -1
                rowIns("backcolor_sc_banc2") = -1

                If NTSCInt(rowIns("sc_abi")) <> 0 Then
                    dtAbi = New DataTable
                    oMenu.ValCodiceDb(NTSCStr(rowIns("sc_abi")), DittaCorrente, "ABI", "N", "", dtAbi, "", "", "")
                    If (dtAbi.Rows.Count = 0) OrElse (NTSCInt(dtAbi.Rows(0).Item("abiabichk")) = 1) Then
                        rowIns("backcolor_sc_abi") = System.Drawing.Color.Salmon.ToArgb
                        rowIns("backcolor_sc_banc1") = System.Drawing.Color.Salmon.ToArgb
                    End If
                End If

                If NTSCInt(rowIns("sc_cab")) <> 0 Then
                    dtCab = New DataTable
                    oMenu.ValCodiceDb(NTSCStr(rowIns("sc_cab")), DittaCorrente, "CAB", "N", "", dtCab, NTSCStr(rowIns("sc_abi")), "", "")
                    If (dtCab.Rows.Count = 0) OrElse (NTSCInt(dtCab.Rows(0).Item("abcabichk")) = 1) Then
                        rowIns("backcolor_sc_cab") = System.Drawing.Color.Salmon.ToArgb
                        rowIns("backcolor_sc_banc2") = System.Drawing.Color.Salmon.ToArgb
                    End If
                End If
            Next
            dsAuto.Tables("SCADEN").AcceptChanges()
            ColoraGriglia = True
        Catch Er As Exception
            strFunzione = GestError(Er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Function GetNomeFile(ByVal strFile As String) As String
        Dim strRet As String = strFile
        Dim pind As Integer = 0

        Try
            pind = strFile.ToLower.IndexOf("e copiato in")
            If pind > -1 Then
                strRet = (strFile.Substring(0, pind)).Trim
            End If
        Catch Er As Exception
            Dim strFunzione As String
            strFunzione = GestError(Er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Return strRet

    End Function

#End Region

End Class
