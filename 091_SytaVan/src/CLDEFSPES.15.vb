' Turns purchase VAT registrations into SE-quadro rows in the SPRIGHE table of a caller-supplied
' DataSet. It adds a fixed filter to the caller's extraction query, runs it, and copies each
' result row's counterpart, document and amount data into a new SPRIGHE row. Consecutive result
' rows with equal mi_datreg, mi_numreg and xx_ftfig are folded into the previous SPRIGHE row by
' summing their amounts, so the grouping depends on the order strOrderBy gives. The database
' release read from oApp.DB.Release changes how the query is assembled, how the address is cut and
' whether sp_ftfg is filled.
Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region "Estrazione Dati"

    ''' <summary>
    ''' ds must already hold an SPRIGHE table, and lProgr is passed by reference so numbering
    ''' continues across calls. Any exception is wrapped and rethrown, so the function returns True
    ''' or throws and never returns False.
    ''' </summary>
    Public Overridable Function EstraiDatiSE_2(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, _
                                               ByVal bConsentiPIeCFNulli As Boolean, ByVal nMese As Integer, ByVal nUsa As Integer, _
                                               ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
        'RICERCA ElEMENTI DA ESTRARRE ED ALIMENTAZIONE TABELLE

        'VARIABILI UTILIZZATE PER RECORDSET
        Dim strQuery As String = ""
        Dim adoIVA1 As New DataTable
        Dim adoIVA As New DataTable
        Dim i As Integer


        'IVA ACQUISTI------------------------------------------------------------------------------------

        Dim strCodNSColLibero As String = ""
        Try

            strCodNSColLibero = " AND (tb_tdociva = '1' AND mi_tregiva = 'A' AND (((an_tpsogiva = 'E' OR " & _
                                "(an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg3 < " & _
                                                                                    CDataSQL(IntSetDate("01/07/2013")) & ")) AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S')" & _
                                " AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')) OR " & _
                                "(an_tpsogiva IN ('E', 'I', 'R') AND " & _
                                "an_codnscol = 'PRBL') OR (an_tpsogiva = 'R' AND " & _
                                "(an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL')) AND" & _
                                        " mi_flrsm2 <> 'A' AND mi_datreg3 >= " & CDataSQL(IntSetDate("24/02/2014")) & "))"

            ' nUsa 0 drops VAT types 4 and 8, and nUsa 1 drops tb_estrdat2 '6'. Each clause also
            ' supplies the final closing parenthesis of the filter.
            Select Case nUsa
                Case 0
                    strCodNSColLibero += " AND tb_tipiva NOT IN (4, 8))"
                Case 1
                    strCodNSColLibero += " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
            End Select

            ' The first two characters of the release string decide the path, so a release string
            ' starting "20" takes the single-append branch.
            If NTSCInt(Microsoft.VisualBasic.Left(oApp.DB.Release.ToString, 2)) < 21 Then
                strQuery = strQueryEstrazione & strCodNSColLibero
            Else
                ' From release 21 the query is split at its first " UNION ", and the +7 skips that
                ' seven-character separator. The first branch gets the filter on mi_datreg3 and
                ' the second gets the same filter on mi_datreg. With no " UNION " present, InStr
                ' gives 0 and Mid receives length -1, which raises an error.
                strQuery = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & strCodNSColLibero & _
                " UNION " & _
                Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & _
                " AND (tb_tdociva = '1' AND mi_tregiva = 'A' AND (((an_tpsogiva = 'E' OR " & _
            "(an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg < " & _
                                                                CDataSQL(IntSetDate("01/07/2013")) & ")) AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S')" & _
            " AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')) OR " & _
            "(an_tpsogiva IN ('E', 'I', 'R') AND " & _
                    "an_codnscol = 'PRBL') OR (an_tpsogiva = 'R' AND " & _
            "(an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL')) AND" & _
                            " mi_flrsm2 <> 'A' AND mi_datreg >= " & CDataSQL(IntSetDate("24/02/2014")) & "))"
                Select Case nUsa
                    Case 0
                        strQuery += " AND tb_tipiva NOT IN (4, 8))"
                    Case 1
                        strQuery += " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
                End Select
            End If

            ' The ordering goes last, so it follows the filter in either path.
            strQuery = strQuery & strOrderBy

            adoIVA = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

            For i = 0 To adoIVA.Rows.Count - 1

                If i > 0 Then

                    ' This compares against the previous query row, while the sum goes into the
                    ' last SPRIGHE row. That last row is always the one this loop created or
                    ' updated for row i-1. Example: two rows with the same date, number 5 and
                    ' equal xx_ftfig, carrying 100/22 and 50/11, yield one SPRIGHE row of 150/33,
                    ' and lProgr grows once.
                    If (NTSCDate(adoIVA.Rows(i - 1).Item("mi_datreg")) = NTSCDate(adoIVA.Rows(i).Item("mi_datreg")) And _
                        NTSCInt(adoIVA.Rows(i - 1).Item("mi_numreg")) = NTSCInt(adoIVA.Rows(i).Item("mi_numreg")) And _
                        NTSCStr(adoIVA.Rows(i - 1).Item("xx_ftfig")) = NTSCStr(adoIVA.Rows(i).Item("xx_ftfig"))) Then

                        Dim rwOld As DataRow = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)

                        With rwOld
                            .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) + NTSCDec(adoIVA.Rows(i).Item("mi_imponib"))
                            .Item("sp_impostaatt") = NTSCDec(.Item("sp_impostaatt")) + NTSCDec(adoIVA.Rows(i).Item("mi_importo"))
                        End With

                        ' AcceptChanges leaves the rows Unchanged, so the table's change tracking
                        ' does not flag them as added or modified.
                        ds.Tables("SPRIGHE").AcceptChanges()
                        Continue For

                    End If

                End If

                ' The progressive advances only for rows that are not merged.
                lProgr = lProgr + 1
                ds.Tables("SPRIGHE").Rows.Add()
                Dim rs As DataRow = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                Dim strTipoDoc As String
                Dim strFlcee As String
                rs("codditt") = strDitta
                rs("sp_progr") = lProgr
                rs("sp_idelab") = lIdelab
                rs("sp_quadro") = "SE"
                rs("sp_tipmov") = NTSCStr(adoIVA.Rows(i).Item("mi_tregiva"))
                strTipoDoc = NTSCStr(adoIVA.Rows(i).Item("tb_tdociva"))

                ' Codes 1 to 4 map to F, N, D and C, and any other code leaves sp_tipdoc unset.
                If strTipoDoc = "1" Then
                    rs("sp_tipdoc") = "F"
                ElseIf strTipoDoc = "2" Then
                    rs("sp_tipdoc") = "N"
                ElseIf strTipoDoc = "3" Then
                    rs("sp_tipdoc") = "D"
                ElseIf strTipoDoc = "4" Then
                    rs("sp_tipdoc") = "C"
                End If

                ' The same an_conto value fills both the string identifier and the integer
                ' account.
                rs("sp_idenCF") = NTSCStr(adoIVA.Rows(i).Item("an_conto"))
                rs("sp_tipoconto") = NTSCStr(adoIVA.Rows(i).Item("an_tipo"))
                rs("sp_conto") = NTSCInt(adoIVA.Rows(i).Item("an_conto"))
                rs("sp_picfok") = "S"
                rs("sp_statestnasc") = 0
                rs("sp_statest") = 0

                ' F fills personal data and G fills company data. Any other value leaves both sets
                ' unset, and the country fields keep the 0 set above.
                Select Case NTSCStr(adoIVA.Rows(i).Item("an_persfg"))
                    Case "F"
                        rs("sp_cognome") = NTSCStr(adoIVA.Rows(i).Item("an_cognome"))
                        rs("sp_nome") = NTSCStr(adoIVA.Rows(i).Item("an_nome"))

                        If NTSCStr(adoIVA.Rows(i).Item("an_datnasc")).Trim <> "" Then
                            rs("sp_datanasc") = NTSCStr(adoIVA.Rows(i).Item("an_datnasc"))
                        End If

                        rs("sp_comuest") = NTSCStr(adoIVA.Rows(i).Item("an_citnasc"))
                        rs("sp_provest") = NTSCStr(adoIVA.Rows(i).Item("an_pronasc"))

                        ' The default 0 is replaced only when tb_cod770 is non-empty.
                        If NTSCStr(adoIVA.Rows(i).Item("tb_cod770")) <> "" Then
                            rs("sp_statestnasc") = NTSCInt(adoIVA.Rows(i).Item("tb_cod770"))
                        End If

                    Case "G"
                        rs("sp_ragsoc") = NTSCStr(adoIVA.Rows(i).Item("an_descr1"))
                        rs("sp_cittest") = NTSCStr(adoIVA.Rows(i).Item("an_citta"))

                        If NTSCStr(adoIVA.Rows(i).Item("tb_cod770")) <> "" Then
                            rs("sp_statest") = NTSCInt(adoIVA.Rows(i).Item("tb_cod770"))
                        End If

                        ' Below release 21 the address is cut to 50 characters, so a 60-character
                        ' address keeps its first 50.
                        If NTSCInt(Microsoft.VisualBasic.Left(oApp.DB.Release.ToString, 2)) < 21 Then
                            rs("sp_indirest") = IIf(NTSCStr(adoIVA.Rows(i).Item("an_indir")).Length > 50, _
                                                    Microsoft.VisualBasic.Left(NTSCStr(adoIVA.Rows(i).Item("an_indir")), 50), _
                                                    NTSCStr(adoIVA.Rows(i).Item("an_indir"))).ToString
                        Else
                            rs("sp_indirest") = NTSCStr(adoIVA.Rows(i).Item("an_indir"))
                        End If


                End Select

                ' Priority is foreign VAT number, then foreign fiscal code, then fiscal code. If
                ' all three are blank, the field stays "".
                rs("sp_idiva") = ""

                If NTSCStr(adoIVA.Rows(i).Item("an_estpariva")).Trim <> "" Then
                    rs("sp_idiva") = NTSCStr(adoIVA.Rows(i).Item("an_estpariva"))
                ElseIf NTSCStr(adoIVA.Rows(i).Item("an_codfisest")).Trim <> "" Then
                    rs("sp_idiva") = NTSCStr(adoIVA.Rows(i).Item("an_codfisest"))
                ElseIf NTSCStr(adoIVA.Rows(i).Item("an_codfis")).Trim <> "" Then
                    rs("sp_idiva") = NTSCStr(adoIVA.Rows(i).Item("an_codfis"))
                End If

                ' A blank document date leaves sp_datdoc unset.
                If NTSCStr(adoIVA.Rows(i).Item("mi_datdoc")).Trim <> "" Then
                    rs("sp_datdoc") = NTSCStr(adoIVA.Rows(i).Item("mi_datdoc"))
                End If

                'nel terzo registro per pr2 si prende la data di competenza
                'nel minischema del 2011 l'informazione non era presente e quindi si usa la data di registrazione IVA

                rs("sp_datreg") = NTSCStr(adoIVA.Rows(i).Item("mi_datreg3"))

                ' Any tb_tipreg2 other than a single space takes the mi_alfpar/mi_numpar pair
                ' instead of the document's own series and number.
                If NTSCStr(adoIVA.Rows(i).Item("tb_tipreg2")) <> " " Then
                    rs("sp_alfdoc") = NTSCStr(adoIVA.Rows(i).Item("mi_alfpar"))
                    rs("sp_numdoc") = NTSCInt(adoIVA.Rows(i).Item("mi_numpar"))
                Else
                    rs("sp_alfdoc") = NTSCStr(adoIVA.Rows(i).Item("mi_alfdoc"))
                    rs("sp_numdoc") = NTSCInt(adoIVA.Rows(i).Item("mi_numdoc"))
                End If

                strFlcee = NTSCStr(adoIVA.Rows(i).Item("mi_flcee"))

                ' When mi_flcee is M or S the field is blanked, and any other value is copied
                ' unchanged.
                If Not (strFlcee <> "M" AndAlso strFlcee <> "S") Then
                    rs("sp_nolleas") = " "
                Else
                    rs("sp_nolleas") = NTSCStr(adoIVA.Rows(i).Item("mi_flcee"))
                End If

                rs("sp_ivanonesp") = "N"
                rs("sp_revcharge") = "N"
                rs("sp_autfatt") = "N"

                ' These starting amounts are what later merged rows add to.
                rs("sp_imponibatt") = NTSCDec(adoIVA.Rows(i).Item("mi_imponib"))
                rs("sp_impostaatt") = NTSCDec(adoIVA.Rows(i).Item("mi_importo"))

                ' Only the active taxable and tax amounts carry data, and every passive and
                ' variation amount starts at zero.
                rs("sp_ivanonespatt") = 0
                rs("sp_impserv") = 0
                rs("sp_imponibvaratt") = 0
                rs("sp_impvaratt") = 0
                rs("sp_imponibpass") = 0
                rs("sp_impostapass") = 0
                rs("sp_ivanonesppass") = 0
                rs("sp_imponibvarpass") = 0
                rs("sp_impvarpass") = 0
                rs("sp_tipopbl") = " "

                ' These are two of the three columns used by the merge test above.
                rs("sp_datregpn") = NTSCStr(adoIVA.Rows(i).Item("mi_datreg"))
                rs("sp_numregpn") = NTSCInt(adoIVA.Rows(i).Item("mi_numreg"))
                rs("sp_insmanuale") = "N"
                rs("sp_opattiveman") = 0
                rs("sp_oppassiveman") = 0
                rs("sp_riepilogativo") = "N"

                ' xx_ftfig is part of the merge test on every release, but it is stored only from
                ' release 21.
                If NTSCInt(Microsoft.VisualBasic.Left(oApp.DB.Release.ToString, 2)) >= 21 Then
                    rs("sp_ftfg") = NTSCStr(adoIVA.Rows(i).Item("xx_ftfig"))
                End If

                ' Each new row is accepted straight away, like merged rows.
                ds.Tables("SPRIGHE").AcceptChanges()
            Next

            Return True

        Catch ex As Exception
            ' The wrapped error names the method and carries the query text as assembled so far,
            ' which is empty or partial if the failure came before the query was built.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiSE" & vbCrLf & strQuery, oApp.InfoError, "", False))
        Finally
            ' Both work tables are cleared and disposed whether the loop succeeded or threw.
            adoIVA.Clear()
            adoIVA.Dispose()
            adoIVA1.Clear()
            adoIVA1.Dispose()
        End Try

    End Function

#End Region
End Class
