Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports SytaVan.CLN__STD
Imports SytaVan.CLDC__STD
Imports SytaVan.CLE__CLEV

Partial Public Class CLDPEM770
    Inherits CLD__BASE

    Public Overridable Function AggiornaCodiceAltriNonSogg(ByVal strDitta As String, ByVal lIDElab As Integer, ByVal nCodice As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "UPDATE curighe SET cu_hcodice = " & nCodice & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND cu_idelab = " & lIDElab & _
                        " AND cu_haltrinonsogg <> 0"

            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaCURIGHE_Raggr(ByVal strDitta As String, _
                                                       ByVal lIDElab As Integer, _
                                                       ByRef bTiposostA As Boolean, _
                                                       ByRef bTiposostS As Boolean, _
                                                       ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            bTiposostA = False
            bTiposostS = False

            strSQL = "SELECT TOP 1 cu_idelab FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                    " AND cu_dtiposost = 'A'"

            If OpenRecordset(strSQL).Rows.Count > 0 Then
                bTiposostA = True
            End If

            strSQL = "SELECT TOP 1 cu_idelab FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                    " AND cu_dtiposost = 'S'"

            If OpenRecordset(strSQL).Rows.Count > 0 Then
                bTiposostS = True
            End If


            strSQL = "SELECT cu_idelab, cu_dprogr, cu_dconto, cu_dcodfisdip, " & _
                                    "MIN(cu_dcodfisest) AS cu_dcodfisest, " & _
                                    "MIN(cu_bcodfisinter) AS cu_bcodfisinter, " & _
                                    "MIN(cu_bcodfis) AS cu_bcodfis, " & _
                                    "MIN(cu_bcodfissw) AS cu_bcodfissw, " & _
                                    "MIN(cu_bcognome) AS cu_bcognome, " & _
                                    "MIN(cu_bnome) AS cu_bnome, " & _
                                    "MIN(cu_bdenom) AS cu_bdenom, " & _
                                    "MIN(cu_bemail) AS cu_bemail, " & _
                                    "MIN(cu_btel) AS cu_btel, " & _
                                    "MIN(cu_bcodfisappr) AS cu_bcodfisappr, " & _
                                    "MIN(cu_bcodcarrappr) AS cu_bcodcarrappr, " & _
                                    "MIN(cu_bcognrappr) AS cu_bcognrappr, " & _
                                    "MIN(cu_bnomerappr) AS cu_bnomerappr, " & _
                                    "MIN(cu_bcodfisentedich) AS cu_bcodfisentedich, " & _
                                    "MIN(cu_bfirma) AS cu_bfirma, " & _
                                    "MIN(cu_bcodfisinter) AS cu_bcodfisinter, " & _
                                    "MIN(cu_bimpinter) AS cu_bimpinter, " & _
                                    "MIN(cu_bdatimp) AS cu_bdatimp, " & _
                                    "MIN(cu_bfirmaimp) AS cu_bfirmaimp " & _
                                        "FROM curighe" & _
                                        " WHERE codditt = " & CStrSQL(strDitta) & _
                                            " AND cu_idelab = " & lIDElab & _
                                        " GROUP BY cu_idelab, cu_dprogr, cu_dconto, cu_dcodfisdip"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaCURIGHE_Righe(ByVal strDitta As String, _
                                                   ByVal lIDElab As Integer, _
                                                   ByVal dtrT As DataRow, _
                                                   ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM curighe" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND cu_idelab = " & lIDElab & _
                        " AND cu_dconto = " & NTSCInt(dtrT("cu_dconto")) & _
                        " AND cu_dcodfisdip = " & CStrSQL(NTSCStr(dtrT("cu_dcodfisdip"))) & _
                        " AND cu_dprogr = " & NTSCInt(dtrT("cu_dprogr"))

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaCURIGHE_D(ByVal strDitta As String, _
                                                   ByVal dtrT As DataRow, _
                                                   ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 curighe.*, an_persfg FROM curighe" & _
                                        " LEFT JOIN anagra" & _
                                        " ON curighe.codditt = anagra.codditt" & _
                                            " AND curighe.cu_dconto = anagra.an_conto" & _
                                        " WHERE curighe.codditt = " & CStrSQL(strDitta) & _
                                            " AND cu_idelab = " & NTSCInt(dtrT("cu_idelab")) & _
                                            " AND cu_dconto = " & NTSCInt(dtrT("cu_dconto")) & _
                                            " AND cu_dprogr = " & NTSCInt(dtrT("cu_dprogr")) & _
                                        " ORDER BY cu_idelab, cu_riga"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaCURIGHEPerControlli2016(ByVal strDitta As String, _
                                                                 ByVal lIDElab As Integer, _
                                                                 ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM curighe" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND cu_idelab = " & lIDElab & _
                     " ORDER BY cu_dprogr"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaAnnoIDElaborazione(ByVal strDitta As String, _
                                                            ByVal lIDElab As Integer) As Integer

        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 cu_anno FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then Return 0

            Return NTSCInt(dttOut.Rows(0).Item("cu_anno"))

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function


    Public Overridable Function RitornaCURIGHEPdf(ByVal strDitta As String, _
                                                   ByVal lIDElab As Integer, _
                                                   ByVal lProgr As Integer, _
                                                   ByRef lRecordCount As Integer, _
                                                   ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            lRecordCount = 0

            If lProgr = 0 Then

                strSQL = "SELECT cu_dprogr FROM curighe" & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                        " AND cu_idelab = " & lIDElab & _
                                        " AND cu_bannull = 'N'" & _
                                    " GROUP BY cu_dprogr, cu_dconto"

                dttOut = OpenRecordset(strSQL)

                If dttOut.Rows.Count > 0 Then

                    If Not dttOut.Rows(0).Item("cu_dprogr").Equals(DBNull.Value) Then

                        lRecordCount = NTSCInt(dttOut.Rows.Count)

                    End If

                End If

                dttOut.Clear()
                dttOut.Dispose()

            End If

            strSQL = "SELECT * FROM curighe" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND cu_idelab = " & lIDElab & _
                            IIf(lProgr <> 0, " AND cu_dprogr = " & lProgr, "").ToString & _
                        " ORDER BY codditt, cu_idelab, cu_dconto, cu_riga"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaCURIGHEPdfRaggr(ByVal strDitta As String, _
                                                       ByVal lIDElab As Integer, _
                                                       ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT cu_dprogr FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                " GROUP BY cu_dprogr" & _
                                " ORDER BY cu_dprogr"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function PersoneFisicheConDatiNulli(ByVal strDitta As String, _
                                                               ByVal lIDElab As Integer, _
                                                               ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT cu_dprogr, cu_dconto FROM curighe" & _
                                " INNER JOIN anagra" & _
                                " ON curighe.codditt = anagra.codditt" & _
                                    " AND curighe.cu_dconto = anagra.an_conto" & _
                                " WHERE curighe.codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                    " AND an_persfg = 'F'" & _
                                    " AND ((cu_dcognomedip IS NULL OR LTRIM(RTRIM(cu_dcognomedip)) = '')" & _
                                    " OR (cu_dnomedip IS NULL OR LTRIM(RTRIM(cu_dnomedip)) = '')" & _
                                    " OR (cu_dsesso IS NULL OR LTRIM(RTRIM(cu_dsesso)) = '')" & _
                                    " OR (cu_ddatnasc IS NULL OR LTRIM(RTRIM(cu_ddatnasc)) = '')" & _
                                    " OR (cu_dcitnasc IS NULL OR LTRIM(RTRIM(cu_dcitnasc)) = ''))" & _
                                " GROUP BY cu_dprogr, cu_dconto" & _
                                " ORDER BY cu_dprogr, cu_dconto"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function


    Public Overridable Function AltriNonSoggConCodiceZero(ByVal strDitta As String, _
                                                                 ByVal lIDElab As Integer, _
                                                                 ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT cu_dprogr, cu_dconto FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                    " AND cu_hcodice = 0" & _
                                    " AND cu_haltrinonsogg <> 0" & _
                                    " AND cu_dflag = 0" & _
                                " GROUP BY cu_dprogr, cu_dconto" & _
                                " ORDER BY cu_dprogr, cu_dconto"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then

                dttOut.Clear()
                dttOut.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function UnaSolaRigaConCausaleNulla(ByVal strDitta As String, _
                                                           ByVal lIDElab As Integer, _
                                                           ByRef dttTmp As DataTable) As Boolean


        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 cu_dprogr, cu_dconto FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                    " AND cu_dtiposost = 'N'" & _
                                " GROUP BY cu_dprogr, cu_dconto" & _
                                " HAVING COUNT(*) = 1 AND (MIN(cu_hcausale) IS NULL OR LTRIM(RTRIM(MIN(cu_hcausale))) = '')" & _
                                " ORDER BY cu_dprogr, cu_dconto"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then

                dttTmp.Clear()
                dttTmp.Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function RitornaNumeroComunicazioni(ByVal strDitta As String, _
                                                           ByVal lIDElab As Integer) As Integer

        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try

            Dim nComun As Integer = 0

            strSQL = "SELECT cu_dprogr FROM curighe" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND cu_idelab = " & lIDElab & _
                                    " AND cu_bannull = 'N'" & _
                                " GROUP BY cu_dprogr, cu_dconto"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count > 0 Then

                If Not dttTmp.Rows(0).Item("cu_dprogr").Equals(DBNull.Value) Then

                    nComun = NTSCInt(dttTmp.Rows.Count)

                Else

                    nComun = 0

                End If

            Else

                nComun = 0

            End If

            Return nComun

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttTmp.Clear()
            dttTmp.Dispose()

        End Try

    End Function

    Public Overridable Function SalvaNomeFilePDFInCURIGHE(ByVal strDitta As String, ByVal lIDElab As Integer, ByVal lDprogr As Integer, ByVal strFiledich As String) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "UPDATE curighe SET cu_filedich = " & CStrSQL(strFiledich) & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND cu_idelab = " & lIDElab & _
                    " AND cu_dprogr = " & lDprogr

            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function CheckEsistenzaRitenut(ByVal strDitta As String, _
                                                        ByVal lProgr As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT rt_progr FROM ritenut" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND rt_progr = " & lProgr

            If OpenRecordset(strSQL).Rows.Count = 0 Then

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function VisualizzaApriMovimenti(ByVal strDitta As String, _
                                                        ByVal dtrIn As DataRow, _
                                                        ByRef dsOut As DataSet) As Boolean

        Dim bAnagra As Boolean = False
        Dim dttTmp As New DataTable
        Dim lConto As Integer = NTSCInt(dtrIn("cu_dconto"))
        Dim strSQL As String = ""

        Try

            'Verifico se ho una anagrafica collegata al conto
            strSQL = "SELECT an_codanag FROM anagra" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND an_conto = " & NTSCInt(dtrIn("cu_dconto")) & _
                                    " AND an_codanag <> 0"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count > 0 Then

                bAnagra = True
                lConto = NTSCInt(dttTmp.Rows(0).Item("an_codanag"))

            End If

            dttTmp.Clear()
            dttTmp.Dispose()

            strSQL = "SELECT pagcomp.*, (rtp_compens + rtp_nonsogg) AS rtp_lordocorr, rt_progr, rt_progr, rt_numdoc, rt_alfdoc, rt_datdoc FROM pagcomp" & _
                        " INNER JOIN ritenut" & _
                            " ON pagcomp.codditt = ritenut.codditt" & _
                            " AND pagcomp.rtp_progr = ritenut.rt_progr" & _
                        " INNER JOIN d7percip" & _
                            " ON ritenut.codditt = d7percip.codditt" & _
                            " AND ritenut.rt_conto = d7percip.pe_7codperc" & _
                        " WHERE pagcomp.codditt = " & CStrSQL(strDitta) & _
                            " AND " & (IIf(Not bAnagra, "pe_7conto", "pe_7codanag").ToString) & " = " & lConto & _
                            " AND rtp_7annoc = " & NTSCInt(dtrIn("cu_anno")) & _
                            " AND rtp_7cdcau IN" & _
                                " (SELECT DISTINCT tb_codcaus FROM tabcaus" & _
                                " WHERE tb_anno = " & NTSCInt(dtrIn("cu_anno")) & _
                                " AND tb_causa = " & CStrSQL(NTSCStr(dtrIn("cu_hcausale"))) & ")" & _
                        " ORDER BY rtp_progr"

            dsOut = OpenRecordset(strSQL, , "PAGCOMP")

            If dsOut.Tables("PAGCOMP").Rows.Count = 0 Then

                dsOut.Tables("PAGCOMP").Clear()
                dsOut.Tables("PAGCOMP").Dispose()

                Return False

            Else

                Return True

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttTmp.Clear()
            dttTmp.Dispose()

        End Try

    End Function

    Public Overridable Function CercaContoFornitoreDaCodiceFiscale(ByVal strDitta As String, ByVal strCodiceFiscale As String) As Integer

        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT an_conto FROM anagra" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND an_tipo = 'F'" & _
                                    " AND an_codfis = " & CStrSQL(strCodiceFiscale)

            dttTmp = OpenRecordset(strSQL)

            If dttTmp IsNot Nothing AndAlso dttTmp.Rows.Count > 0 Then

                Return NTSCInt(dttTmp.Rows(0).Item("an_conto"))

            Else

                Return 0

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttTmp.Clear()
            dttTmp.Dispose()

        End Try

    End Function

    Public Overridable Function CercaContoFornitoreDaPartitaIVA(ByVal strDitta As String, ByVal strPartitaIVA As String) As Integer

        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT an_conto FROM anagra" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND an_tipo = 'F'" & _
                                    " AND an_pariva = " & CStrSQL(strPartitaIVA)

            dttTmp = OpenRecordset(strSQL)

            If dttTmp IsNot Nothing AndAlso dttTmp.Rows.Count > 0 Then

                Return NTSCInt(dttTmp.Rows(0).Item("an_conto"))

            Else

                Return 0

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttTmp.Clear()
            dttTmp.Dispose()

        End Try

    End Function

    Public Overridable Function CercaContoFornitoreDaCodiceRiferimento(ByVal strDitta As String, ByVal strCodiceRiferimento As String, ByVal strCampoRif As String) As Integer

        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try

            If strCampoRif Is Nothing OrElse Not Regex.IsMatch(strCampoRif, "^[A-Za-z_][A-Za-z0-9_]*$") Then Return 0

            strSQL = "SELECT an_conto FROM anagra" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND an_tipo = 'F'" & _
                                    " AND " & strCampoRif & " = " & CStrSQL(strCodiceRiferimento)

            dttTmp = OpenRecordset(strSQL)

            If dttTmp IsNot Nothing AndAlso dttTmp.Rows.Count > 0 Then

                Return NTSCInt(dttTmp.Rows(0).Item("an_conto"))

            Else

                Return 0

            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttTmp.Clear()
            dttTmp.Dispose()

        End Try

    End Function

    Public Overridable Function VerificaCampoAnagra(ByVal strCampo As String) As Boolean

        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 0 * FROM anagra"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Columns.Contains(strCampo) Then
                If dttTmp.Columns(strCampo).DataType.Name = "String" Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        Finally

            dttTmp.Clear()
            dttTmp.Dispose()

        End Try

    End Function

End Class
