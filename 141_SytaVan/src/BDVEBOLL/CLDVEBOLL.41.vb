' Links a warehouse document, identified by the et_ fields of dtrET, to an accounting registration
' already present for an incoming electronic invoice. The invoice row dtrNufeFt supplies the
' account, document date and external document number used to find matching prinot/pnnote rows.
' For tm_tipork "-" the matches are also narrowed by causal type against the invoice's tm_tipodoc.
' When a match is found, the first row's registration keys, VAT register and protocol data are
' written into TESTMAG, the registration is back-linked in PRINOT, and with bIntrastat
' TESTMAGINTRA gets the same keys. A caller can ask for a check-only run through dsParam, which
' adds an OUTPUT table instead of writing.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDserver
Imports System.Data.Common

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region "NufeFT ritorno merce"
    ''' <summary>
    ''' Returns True when no registration matches, in check mode and after the updates; an exception
    ''' is passed to GestErr and the function then falls through, returning the default False.
    ''' </summary>
    Public Overridable Function Nufe_FEPresenteInCG_AggiornaDoc(ByVal strDitta As String, ByVal dtrNufeFt As DataRow, ByVal dtrET As DataRow, ByRef dbConn As DbConnection, ByVal bIntrastat As Boolean, ByRef dsParam As DataSet) As Boolean

        Try
            Dim Args As Object = Nothing
            Dim Arr As New ArrayList(New Object() {strDitta, dtrNufeFt, dtrET, dbConn, bIntrastat, dsParam})
            ' A custom class can replace the whole method; the ByRef connection and dataset are
            ' read back from Arr at positions 3 and 5, so the order in Arr must match the
            ' signature.
            If CheckInvokeCustomFunction(CustomClass, CType(Me, Object), System.Reflection.MethodBase.GetCurrentMethod, Arr, Args) Then
                dbConn = CType(Arr(3), DbConnection)
                dsParam = CType(Arr(5), DataSet)
                Return CBool(Args)
            End If
            Dim strSql As String = ""
            Dim dtbPn As New DataTable
            ' Any tm_tipork other than "+" or "-" leaves dtbPn empty, so nothing is updated and
            ' True is returned.
            Select Case NTSCStr(dtrNufeFt("tm_tipork"))
                Case "+"
                    ' Matches on firm, customer/supplier account, document date and the external
                    ' document number kept in pnnote; all prinot columns are loaded, but only the
                    ' first row is read later.
                    strSql = "select prinot.* from prinot " _
                        & "inner join pnnote on pnnote.codditt = prinot.codditt and pnnote.py_numreg = prinot.pn_numreg and pnnote.py_datreg = prinot.pn_datreg " _
                        & String.Format("where prinot.codditt = {0} and prinot.pn_contocf = {1} ", CStrSQL(strDitta), NTSCInt(dtrNufeFt("tm_conto"))) _
                        & String.Format("and prinot.pn_datdoc = {0} and pnnote.py_numdocex = {1}", CDataSQL(dtrNufeFt("tm_datadoc")), CStrSQL(dtrNufeFt("tm_numerodoc")))
                    dtbPn = OpenRecordset(strSql, DBTIPO.DBAZI, dbConn)
                Case "-"
                    ' Keeps only rows on the causal's primary VAT register (tb_tipreg) and,
                    ' through outer apply, adds the lowest-pn_riga row of the same registration on
                    ' the causal's second register (tb_tipreg2); the _2 columns are null when no
                    ' such row exists.
                    strSql = "select prinot.pn_datreg, prinot.pn_numreg, prinot.pn_causale, prinot.pn_tregiva, prinot.pn_nregiva, prinot.pn_alfpro, prinot.pn_numpro, prinot.pn_numdoc," _
                        & " prinot_2.pn_tregiva as pn_tregiva_2, prinot_2.pn_nregiva as pn_nregiva_2, prinot_2.pn_alfpro as pn_alfpro_2, prinot_2.pn_numpro as pn_numpro_2, prinot_2.pn_numdoc as pn_numdoc_2," _
                        & " tabcauc.tb_tdociva, tabcauc.tb_segnoiva from prinot " _
                        & "inner join pnnote on pnnote.codditt = prinot.codditt And pnnote.py_numreg = prinot.pn_numreg and pnnote.py_datreg = prinot.pn_datreg " _
                        & "inner join tabcauc on tabcauc.tb_codcauc = prinot.pn_causale " _
                        & "outer apply (select top 1 prinot_2.* from prinot as prinot_2 " _
                        & "where prinot_2.codditt = prinot.codditt and prinot_2.pn_numreg = prinot.pn_numreg and prinot_2.pn_datreg = prinot.pn_datreg and prinot_2.pn_tregiva = tabcauc.tb_tipreg2 order by prinot_2.pn_riga) as prinot_2 " _
                        & String.Format("where prinot.codditt = {0} and prinot.pn_contocf = {1} ", CStrSQL(strDitta), NTSCInt(dtrNufeFt("tm_conto"))) _
                        & String.Format("and prinot.pn_datdoc = {0} and pnnote.py_numdocex = {1} ", CDataSQL(dtrNufeFt("tm_datadoc")), CStrSQL(dtrNufeFt("tm_numerodoc"))) _
                        & "and prinot.pn_tregiva = tabcauc.tb_tipreg "
                    dtbPn = OpenRecordset(strSql, DBTIPO.DBAZI, dbConn)
                    If dtbPn.Rows.Count > 0 Then
                        'se la NuFe è simile ad un documento di vendita senza IVA, tolgo dal DataTable la riga della causale che sottende i costi merce acquistata
                        If OpenRecordset(String.Format("select tm_tipork from fetestmag where codditt = {0} ", CStrSQL(strDitta)) _
                                         & String.Format("And tm_conto = {0} And tm_datadoc = {1} ", NTSCInt(dtrNufeFt("tm_conto")), CDataSQL(NTSCDate(dtrNufeFt("tm_datadoc")))) _
                                         & String.Format("And tm_numerodoc = {0} And tm_tipodoc <> {1}", CStrSQL(dtrNufeFt("tm_numerodoc")), CStrSQL(dtrNufeFt("tm_tipodoc"))), DBTIPO.DBAZI, dbConn).Rows.Count > 0 Then
                            ' Each branch deletes rows whose causal VAT document type does not
                            ' suit the invoice type: TD04 keeps tb_tdociva '2' or '0' with sign
                            ' 'A', TD05 keeps '3', any other type keeps '0' or '1'.
                            Select Case NTSCStr(dtrNufeFt("tm_tipodoc"))
                                Case "TD04" 'Nota di credito
                                    For Each dtr As DataRow In dtbPn.Select("Not (tb_tdociva = '2' or (tb_tdociva = '0' and tb_segnoiva = 'A'))")
                                        dtr.Delete()
                                    Next
                                Case "TD05"
                                    For Each dtr As DataRow In dtbPn.Select("tb_tdociva <> '3'")
                                        dtr.Delete()
                                    Next
                                Case Else
                                    For Each dtr As DataRow In dtbPn.Select("tb_tdociva <> '0' and tb_tdociva <> '1'")
                                        dtr.Delete()
                                    Next
                            End Select
                            ' Commits the deletions so Rows.Count and Rows(0) below see only
                            ' surviving rows; without it Rows(0) could be a deleted row and
                            ' reading its fields would throw.
                            dtbPn.AcceptChanges()
                        End If
                    End If
            End Select
            If dtbPn.Rows.Count > 0 Then
                ' Check mode: when INPUT.xx_check is "S", an OUTPUT table holding xx_aggnumpro =
                ' "N" is added to dsParam and the method returns before any update.
                If Not dsParam Is Nothing AndAlso dsParam.Tables.Contains("INPUT") AndAlso dsParam.Tables("INPUT").Columns.Contains("xx_check") AndAlso dsParam.Tables("INPUT").Rows.Count > 0 AndAlso NTSCStr(dsParam.Tables("INPUT").Rows(0)("xx_check")) = "S" Then
                    Dim dtOutput As New DataTable
                    dtOutput.Columns.Add("xx_aggnumpro", GetType(String))
                    dtOutput.Rows.Add("N")
                    dtOutput.TableName = "OUTPUT"
                    dsParam.Tables.Add(dtOutput.Copy)
                    dsParam.AcceptChanges()
                    dtOutput.Clear()
                    dtOutput.Dispose()
                    Return True
                End If

                ' Sets tm_flcont to 'S' and copies registration number, date, VAT register number,
                ' protocol suffix and protocol number from the first surviving row; tm_alfpro2 is
                ' blanked.
                strSql = String.Format("UPDATE TESTMAG SET tm_flcont = 'S', tm_numregef = {0}, ", NTSCInt(dtbPn.Rows(0)("pn_numreg"))) _
                    & String.Format("tm_datregef = {0}, ", CDataSQL(NTSCDate(dtbPn.Rows(0)("pn_datreg")))) _
                    & String.Format("tm_nregiva = {0}, ", NTSCInt(dtbPn.Rows(0)("pn_nregiva"))) _
                    & String.Format("tm_alfpro = {0}, ", CStrSQL(dtbPn.Rows(0)("pn_alfpro"))) _
                    & String.Format("tm_numprot = {0}, ", NTSCInt(dtbPn.Rows(0)("pn_numpro"))) _
                    & "tm_alfpro2 = ' ' "
                ' For "-" the second-register protocol and document number are written only when
                ' et_tipork is one of the listed codes; for any other type the case expression
                ' rewrites the current value, leaving it unchanged.
                If NTSCStr(dtrNufeFt("tm_tipork")) = "-" Then
                    strSql &= String.Format(", tm_numpro2 = case when {0} IN ('K', 'L', 'J', '(') then {1} else tm_numpro2 end, ", CStrSQL(dtrET("et_tipork")), NTSCInt(dtbPn.Rows(0)("pn_numpro_2"))) _
                        & String.Format("tm_numdoc2 = case when {0} IN ('K', 'L', 'J', '(') then {1} else tm_numdoc2 end ", CStrSQL(dtrET("et_tipork")), NTSCInt(dtbPn.Rows(0)("pn_numdoc_2")))
                End If
                strSql &= String.Format("WHERE codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) _
                    & String.Format("And tm_serie = {0} And tm_numdoc = {1}", CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc")))
                Execute(strSql, DBTIPO.DBAZI, dbConn)

                ' Back-links the registration: every prinot row with this date and number receives
                ' the document keys, register type 'F', today's date and the current user name.
                strSql = String.Format("UPDATE PRINOT SET pn_tmtipork = {0}, pn_tmanno = {1}, ", CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) _
                    & String.Format("pn_tmserie = {0}, pn_tmnumdoc = {1}, pn_tmtipreg = 'F', ", CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) _
                    & String.Format("pn_ultagg = {0}, pn_opnome = {1} ", CDataSQL(Now.ToShortDateString), CStrSQL(oApp.User.Nome)) _
                    & String.Format("WHERE prinot.codditt = {0} And pn_datreg = {1} ", CStrSQL(strDitta), CDataSQL(NTSCDate(dtbPn.Rows(0)("pn_datreg")))) _
                    & String.Format("And pn_numreg = {0}", NTSCInt(dtbPn.Rows(0)("pn_numreg")))
                Execute(strSql, DBTIPO.DBAZI, dbConn)
                ' The Intrastat header of the same document gets the same registration number and
                ' date.
                If bIntrastat Then
                    strSql = String.Format("UPDATE TESTMAGINTRA SET tmi_numregef = {0}, tmi_datregef = {1} ", NTSCInt(dtbPn.Rows(0)("pn_numreg")), CDataSQL(NTSCDate(dtbPn.Rows(0)("pn_datreg")))) _
                        & String.Format("WHERE codditt = {0} And tmi_tipork = {1} And tmi_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) _
                        & String.Format("and tmi_serie = {0} And tmi_numdoc = {1}", CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc")))
                    Execute(strSql, DBTIPO.DBAZI, dbConn)
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, CType(Me, Object), "")
        End Try

    End Function
#End Region

End Class
