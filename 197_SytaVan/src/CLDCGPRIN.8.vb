' Deletes the records that hang off an accounting registration, keyed by company code,
' registration date and registration number, and routes the registration update through a
' custom-function check. Each delete method builds its SQL text and runs it on the caller's
' connection. Where the rows being removed point to master records (used-goods codes, fixed
' assets), the codes are read first, and the master rows are then pruned once nothing references
' them. Every method wraps failures in NTSException, passing the last SQL text when there is one.
' The two AggiornaReg overloads share one argument list: the shorter one fills in defaults and
' calls the longer one.
Imports System.Data.Common

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    ''' <summary>
    ''' Takes the full context of a registration delete but runs no statement and returns True; any
    ''' exception is rethrown as NTSException without SQL text.
    ''' </summary>
    Public Overridable Function DeleteReg_Pers(ByRef dbConn As DbConnection, ByVal strDitta As String, ByRef ds As DataSet, ByVal strDatreg As String, ByVal lNumreg As Integer, _
        ByVal bModifica As Boolean, _
        ByVal bRegistrazIva As Boolean, _
        ByVal nIvaDiff As Integer, _
        ByVal strPnint As String, ByVal lConto As Integer, _
        ByVal nAnnpar As Integer, _
        ByVal strAlfpar As String, _
        ByVal lNumpar As Integer, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Integer) As Boolean


        Try

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Removes the priana rows of one registration in a single DELETE, with no key lists built and
    ''' no related tables touched.
    ''' </summary>
    Public Overridable Function DeleteRegCIPM(ByRef dbConn As DbConnection, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "DELETE priana " & _
                    "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " and pa_datreg = " & CLN__STD.CDataSQL(strDatreg) & _
                    " And pa_numreg = " & lNumreg.ToString
            Execute(strSQL, , dbConn)

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns False only when the group-by step fails. It returns True both when there is nothing
    ''' to delete and after both deletes have run.
    ''' </summary>
    Public Overridable Function DeleteRegCA2(ByRef dbConn As DbConnection, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
        Dim strSQL As String = ""
        Dim row() As DataRow
        Dim dbtReg As New DataTable
        Dim dbtdetail As New DataTable
        Dim rowDb As DataRow
        Dim rowAnaDett As DataRow
        Dim rowAnaDett2 As DataRow
        Dim strcomma As String = ""
        ' Holds the last progr added to the list, so that back-to-back repeats coming from the
        ' multi-column DISTINCT are added only once.
        Dim lNumProga2 As Decimal = 0

        Try
            row = Nothing
            strSQL = "SELECT DISTINCT pa2_progr, pa2_datreg, pa2_numreg, pa2_mmtipork, pa2_mmanno, pa2_mmserie, pa2_mmnumdoc " & _
                     " FROM priana2 " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " And pa2_datreg = " & _
                     CLN__STD.CDataSQL(strDatreg) & " And pa2_numreg = " & lNumreg.ToString
            dbtReg = OpenRecordset(strSQL)
            ' A registration with no priana2 rows has nothing to remove, so it ends here
            ' successfully.
            If dbtReg.Rows.Count = 0 Then
                Return True
            End If

            ' Builds a comma-separated key list with a trailing ", ". For example, progr values
            ' 10, 10, 12 in row order give "10, 12, ".
            For Each rowDb In dbtReg.Rows
                If Not lNumProga2 = CLN__STD.NTSCDec(rowDb("pa2_progr")) Then
                    strcomma = strcomma & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowDb("pa2_progr"))) & ", "
                    lNumProga2 = CLN__STD.NTSCDec(rowDb("pa2_progr"))
                End If
            Next

            ' Rows with document type 'T' lead to a further search. It finds every priana2 progr
            ' of the company tied to the same document (year, series, number), including progr
            ' from other registrations.
            row = dbtReg.Select("pa2_mmtipork = 'T'")

            If row.Length > 0 Then
                Dim GB As New CLEGROUPBY
                Dim dbt As New DataTable
                dbt.Clear()

                ' Groups the 'T' rows so that each distinct document is queried once. A failed
                ' grouping leaves through Exit Function, which returns the default False.
                If Not GB.NTSGroupBy(dbtReg, dbt, "pa2_mmanno, pa2_mmserie, pa2_mmnumdoc", "pa2_mmtipork = 'T'", "pa2_mmanno, pa2_mmserie, pa2_mmnumdoc") Then
                    Exit Function
                End If

                For Each rowAnaDett In dbt.Rows

                    strSQL = "SELECT DISTINCT pa2_progr " & _
                             " FROM priana2 " & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " And pa2_mmtipork = 'T'" & _
                             " And pa2_mmanno = " & rowAnaDett("pa2_mmanno").ToString & _
                             " And pa2_mmserie = " & CLN__STD.CStrSQL(rowAnaDett("pa2_mmserie")) & _
                             " And pa2_mmnumdoc = " & rowAnaDett("pa2_mmnumdoc").ToString

                    dbtdetail = OpenRecordset(strSQL)

                    For Each rowAnaDett2 In dbtdetail.Rows
                        ' Keys found here are appended even if they are already in the list. A
                        ' repeated value inside IN does not change which rows match.
                        strcomma = strcomma & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAnaDett2("pa2_progr"))) & ", "
                    Next
                    dbtdetail.Clear()
                Next
            End If

            ' Only the 'T' search could add keys beyond those already collected. An empty list
            ' here means there is nothing to delete.
            If strcomma.Trim = "" Then
                Return True
            End If

            ' Strips the trailing ", ", so "10, 12, " becomes "10, 12" for the IN clauses.
            strcomma = strcomma.Substring(0, strcomma.Length - 2)
            ' pria2comp rows are removed before their priana2 parents, matched on the same progr
            ' list.
            strSQL = "DELETE pria2comp WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pac_progr IN (" & strcomma & ")"
            Execute(strSQL, , dbConn)
            strSQL = "DELETE priana2 WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " and pa2_progr IN (" & strcomma & ")"
            Execute(strSQL, , dbConn)
            Return True
        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' When bModifica is False, the used-goods codes are collected before the movusat rows go.
    ''' Without that read-first order, the codes could no longer be found once the movements were
    ''' deleted.
    ''' </summary>
    Public Overridable Function DeleteRegMargine(ByVal strDitta As String, ByVal bModifica As Boolean, ByVal strDatreg As String, _
                                                 ByVal lNumreg As Integer, ByRef dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim strCodUsat As String = ""
        Dim dbt As New DataTable
        Dim intInd As Integer = 0

        Try

            If bModifica = False Then
                strSQL = "SELECT mu_codusat FROM movusat WHERE mu_datregr = " & CDataSQL(strDatreg) & " AND mu_numregr = " & lNumreg.ToString & " AND codditt = " & CStrSQL(strDitta)
                dbt = OpenRecordset(strSQL, , dbConn)
                ' Builds an OR filter. For codes 5 and 8: "(tb_codusat = 5 OR tb_codusat = 8 OR "
                ' has its last three characters "OR " cut, and ") " is appended, giving
                ' "(tb_codusat = 5 OR tb_codusat = 8 ) ". With no rows the text stays "(" and its
                ' length of 1 skips the cleanup below.
                strCodUsat = "("
                For intInd = 0 To dbt.Rows.Count - 1
                    strCodUsat = strCodUsat & "tb_codusat = " & dbt.Rows(intInd)("mu_codusat").ToString & " OR "
                Next
                dbt.Clear()
                If Len(strCodUsat) > 1 Then
                    strCodUsat = Left(strCodUsat, Len(strCodUsat) - 3) & ") "
                End If
            End If

            ' Runs whatever bModifica is, so an edit also drops the registration's movements. Only
            ' a full delete goes on to touch tabusat.
            strSQL = "DELETE movusat WHERE codditt = " & CStrSQL(strDitta) & " and mu_datregr =" & CDataSQL(strDatreg) & _
                         " And mu_numregr = " & lNumreg.ToString
            Execute(strSQL, , dbConn)

            If Len(strCodUsat) > 1 And bModifica = False Then
                ' Removes type 'A' tabusat entries among the collected codes that no movusat row
                ' references any more; the LEFT JOIN then leaves mu_progr null.
                strSQL = "DELETE tabusat FROM tabusat LEFT JOIN movusat ON tabusat.codditt = movusat.codditt AND " & _
                         " tabusat.tb_codusat = movusat.mu_codusat WHERE tabusat.codditt = " & CStrSQL(strDitta) & _
                         " AND mu_progr is null AND tb_tipo = 'A' AND " & strCodUsat
                Execute(strSQL, , dbConn)

                ' Listed codes that still exist after the delete above are marked with tb_ceduto =
                ' 'N'.
                strSQL = "UPDATE tabusat SET tb_ceduto = 'N' WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND " & strCodUsat
                Execute(strSQL, , dbConn)
            End If
            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Reverses collections recorded by this registration and then removes its own collection rows
    ''' and invoice lines.
    ''' </summary>
    Public Overridable Function DeleteRegProfess(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dbConn As DbConnection) As Boolean

        Dim strsql As String = ""
        Dim dbt As New DataTable
        Dim intInd As Integer = 0

        Try
            ' Sums the collected amounts per referenced invoice line (the rxp_*r columns). These
            ' totals must be read before princpag is deleted below.
            strsql = "SELECT rxp_datregr, rxp_numregr, rxp_rigaregr, sum(rxp_totincpag) as TOT FROM princpag WHERE rxp_datreg = " & CDataSQL(strDatreg) & " AND rxp_numreg = " & lNumreg.ToString & " AND codditt = " & CStrSQL(strDitta) & " GROUP BY rxp_datregr, rxp_numregr, rxp_rigaregr "

            dbt = OpenRecordset(strsql, , dbConn)

            ' One row per invoice line. The summed amount is subtracted from that line's collected
            ' net, and the line is reopened. Example: collections of 100.00 and 50.50 on the same
            ' line give TOT 150.50, so a net of 400.00 becomes 249.50. A negative total, as a
            ' reversed collection gives, adds its amount back.
            For intInd = 0 To dbt.Rows.Count - 1
                strsql = "UPDATE prfatt SET rx_flchiu = 'N', " & _
                         "rx_nettoinc = round(rx_nettoinc - " & CDblSQL(CLN__STD.NTSCDec(dbt.Rows(intInd)("tot")).ToString) & ", 2) " & _
                         "WHERE rx_datreg = " & CDataSQL(dbt.Rows(intInd)("rxp_datregr").ToString) & " AND rx_numreg = " & dbt.Rows(intInd)("rxp_numregr").ToString & _
                         " AND rx_rigareg = " & dbt.Rows(intInd)("rxp_rigaregr").ToString & _
                         " AND codditt = " & CStrSQL(strDitta)
                Execute(strsql, , dbConn)
            Next
            dbt.Clear()

            ' Each invoice line has been adjusted by now, so the collection rows of this
            ' registration can go.
            strsql = "DELETE FROM princpag WHERE rxp_datreg = " & CDataSQL(strDatreg) & _
                     " AND rxp_numreg = " & lNumreg.ToString & _
                     " AND codditt = " & CStrSQL(strDitta)
            Execute(strsql, , dbConn)

            ' Removes the invoice lines whose own date and number are this registration's. These
            ' are distinct from the lines reopened above, which are found through the rxp_*r
            ' references.
            strsql = "DELETE FROM prfatt WHERE rx_datreg = " & CDataSQL(strDatreg) & _
                     " AND rx_numreg = " & lNumreg.ToString & _
                     " AND codditt = " & CStrSQL(strDitta)
            Execute(strsql, , dbConn)

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strsql, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Removes withholding rows and their payment rows for one registration, one DELETE each.
    ''' dbConn is passed ByVal here, unlike the ByRef of the other methods.
    ''' </summary>
    Public Overridable Function DeleteRegRitenute(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM ritenut  WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND rt_datreg = " & CDataSQL(strDatreg) & _
                     " AND rt_numreg = " & lNumreg.ToString
            Execute(strSQL, , dbConn)

            strSQL = "DELETE FROM pagcomp  WHERE rtp_datreg = " & CDataSQL(strDatreg) & _
                    " AND rtp_numreg = " & lNumreg.ToString & _
                    " AND codditt = " & CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Works like the used-goods path. Only asset movements linked to a registration line
    ''' (me_rigaregpn &lt;&gt; 0) are read and deleted, and asset masters are pruned only when
    ''' bModifica is False.
    ''' </summary>
    Public Overridable Function DeleteRegCespiti(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bModifica As Boolean, ByRef dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim dbt As New DataTable
        Dim intInd As Integer = 0
        Dim strCodCesp As String = ""

        Try
            If Not bModifica Then
                strSQL = "SELECT me_codcesp FROM movcesp WHERE codditt = " & CStrSQL(strDitta) & " AND me_datregpn = " & CDataSQL(strDatreg) _
                        & " AND me_numregpn = " & lNumreg.ToString & " AND me_rigaregpn <> 0 "
                dbt = OpenRecordset(strSQL, , dbConn)
                ' Builds an IN list: codes 7 and 9 give "(7, 9, ", which becomes "(7, 9) " once
                ' the last two characters are dropped. With no rows it stays "(" and the pruning
                ' is skipped.
                strCodCesp = "("
                For intInd = 0 To dbt.Rows.Count - 1
                    strCodCesp = strCodCesp & dbt.Rows(intInd)("me_codcesp").ToString & ", "
                Next
                dbt.Clear()
                If Len(strCodCesp) > 1 Then
                    strCodCesp = Left(strCodCesp, Len(strCodCesp) - 2) & ") "
                End If
            End If

            strSQL = "DELETE FROM movcesp WHERE codditt = " & CStrSQL(strDitta) & " AND me_datregpn = " & CDataSQL(strDatreg) _
                    & " AND me_numregpn = " & lNumreg.ToString & " AND me_rigaregpn <> 0 "
            Execute(strSQL, , dbConn)

            If Len(strCodCesp) > 1 And Not bModifica Then
                ' anaccen rows are removed first, found by joining through anacesp for assets left
                ' with no movcesp row. If anacesp were deleted first, this join would find
                ' nothing.
                strSQL = "DELETE anaccen FROM anacesp LEFT JOIN movcesp ON anacesp.codditt = movcesp.codditt AND " & _
                        " anacesp.ae_codcesp = movcesp.me_codcesp " & _
                        " LEFT JOIN anaccen ON anacesp.codditt = anaccen.codditt AND anacesp.ae_codcesp = anaccen.apc_codcesp " & _
                        " WHERE anacesp.codditt = " & CStrSQL(strDitta) & " AND me_riga is null AND ae_codcesp IN " & strCodCesp
                Execute(strSQL, , dbConn)

                ' Then removes the asset masters themselves among the collected codes that no
                ' movement references any more.
                strSQL = "DELETE anacesp FROM anacesp LEFT JOIN movcesp ON anacesp.codditt = movcesp.codditt AND" & _
                        " anacesp.ae_codcesp = movcesp.me_codcesp WHERE anacesp.codditt = " & CStrSQL(strDitta) & _
                        " AND me_riga is null AND ae_codcesp IN " & strCodCesp
                Execute(strSQL, , dbConn)
            End If
            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Forwards to the full overload with bCa2 and bGestPrincomp set to False and lContoClientiCRB
    ''' set to 0.
    ''' </summary>
    Public Overridable Function AggiornaReg(ByRef dbConn As DbConnection, ByVal strDitta As String, ByRef ds As DataSet, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bRegistrazIva As Boolean, ByVal bNew As Boolean, ByRef dttTprin As DataTable, _
                                            ByVal strPnint As String, ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, ByVal strMargine As String, _
                                            ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, ByVal lModuliAbilitatiDitta As Integer, ByVal lCurContiva2 As Integer, ByVal strSegnoContiva2 As String, _
                                            ByVal strTregiva2 As String, ByVal nRegiva2 As Integer, ByVal lNumpro2 As Integer, ByVal strAlfpro2 As String, ByVal nIvaDiff As Integer, ByVal strDescauc As String, _
                                            ByVal nCodCcos As Integer, ByRef strErr As String) As Boolean

        Try
            Return AggiornaReg(dbConn, strDitta, ds, strDatreg, lNumreg, bRegistrazIva, bNew, dttTprin, strPnint, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, _
                               bGiroAutom, lModuliAbilitatiDitta, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, nIvaDiff, strDescauc, nCodCcos, strErr, False, False, 0)

        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))

        End Try

    End Function

    Public Overridable Function AggiornaReg(ByRef dbConn As DbConnection, ByVal strDitta As String, ByRef ds As DataSet, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bRegistrazIva As Boolean, ByVal bNew As Boolean, ByRef dttTprin As DataTable, _
                                            ByVal strPnint As String, ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, ByVal strMargine As String, _
                                            ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, ByVal lModuliAbilitatiDitta As Integer, ByVal lCurContiva2 As Integer, ByVal strSegnoContiva2 As String, _
                                            ByVal strTregiva2 As String, ByVal nRegiva2 As Integer, ByVal lNumpro2 As Integer, ByVal strAlfpro2 As String, ByVal nIvaDiff As Integer, ByVal strDescauc As String, _
                                            ByVal nCodCcos As Integer, ByRef strErr As String, ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Integer) As Boolean

        Dim oMeth As Object = Nothing
        Try


            ' Packs the arguments in declaration order, so strErr sits at index 25. The indices
            ' read back below depend on this exact order.
            Dim args() As Object = {dbConn, strDitta, ds, strDatreg, lNumreg, bRegistrazIva, bNew, dttTprin, strPnint, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lModuliAbilitatiDitta, _
                                    lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, nIvaDiff, strDescauc, nCodCcos, strErr, bCa2, bGestPrincomp, lContoClientiCRB}
            Dim argsCustom As New ArrayList(args)

            ' When the check returns True, the ByRef values dbConn, ds, dttTprin and strErr are
            ' copied back from the list, and oMeth becomes the result. Otherwise the call goes on
            ' to the overload that takes one more Boolean, passed as False.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, argsCustom, oMeth) Then

                dbConn = argsCustom(0)
                ds = argsCustom(2)
                dttTprin = argsCustom(7)
                strErr = CLN__STD.NTSCStr(argsCustom(25))

                Return CBool(oMeth)
            Else
                Return AggiornaReg(dbConn, strDitta, ds, strDatreg, lNumreg, bRegistrazIva, bNew, dttTprin, strPnint, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, _
                               bGiroAutom, lModuliAbilitatiDitta, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, nIvaDiff, strDescauc, nCodCcos, strErr, bCa2, bGestPrincomp, lContoClientiCRB, False)

            End If
        Catch ex As Exception
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))

        End Try

    End Function


End Class
