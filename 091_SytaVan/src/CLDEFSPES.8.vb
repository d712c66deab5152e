' Turns VAT register movements into rows of the SPRIGHE table of the caller's DataSet, all tagged
' with quadro "FE". EstraiDatiFE adds filter conditions to the extraction query it is given, runs
' the query and walks the ordered result. Consecutive result rows with the same registration date,
' registration number and xx_ftfig are summed into the SPRIGHE row added just before, so each
' registration gets one row. lProgr is passed by reference, so the caller's progressive counter
' moves on across calls. VAT numbers and fiscal codes are checked with oApp.CheckCfpi, and can be
' replaced by ANASTO data.
Imports Declarations

Partial Public Class CLDEFSPES
    Inherits CLD__BASE
    Public Overridable Function EstraiDatiFE(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String _
                                           , ByVal bConsentiPIeCFNulli As Boolean _
                                           , ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean _
                                           , ByVal nUsa As Integer _
                                           , ByVal strPartitaIvaAzienda As String _
                                           , ByVal strCodiceFiscaleAzienda As String _
                                           , ByRef lProgr As Integer _
                           , ByRef ds As DataSet _
                           ) As Boolean

        Dim nriga As Integer, dr As DataRow, drdoc As DataRow
        Dim strSQL As String = ""
        Dim adoVett As New DataTable
        Dim adoANASTO As New DataTable
        Dim sStmt As String = ""
        Dim strTmp As String
        Dim strFlCee As String

        Try
            ' Base filter: subject type N or L, nation code not 'S', no EORI code type, VAT
            ' document type '1', and either a sales register ('V') with blank tb_tipreg2 or a
            ' purchase register ('C') whose an_pariva is neither null nor '0'.
            sStmt = " AND an_tpsogiva IN ('N', 'L') AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')" _
                & " AND (mi_tregiva = 'V' AND tabcauc.tb_tipreg2 = ' ' OR (mi_tregiva = 'C' AND (an_pariva IS NOT NULL AND an_pariva <> '0')))" _
                & " AND tabcauc.tb_tdociva = '1'"

            ' nUsa 0 drops VAT codes of type 4 and 8, and nUsa 1 drops codes whose tb_estrdat2 is
            ' '6'. Any other value adds no further condition.
            Select Case nUsa
                Case 0 'listino fel
                    sStmt &= " AND tabciva.tb_tipiva NOT IN (4, 8)"
                Case 1 'Spesometrolight
                    sStmt &= " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' The release number is read from the first two characters of Release. For example,
            ' "21..." gives 21 and takes the UNION branch. Below 21 the query is treated as a
            ' single SELECT.
            If CLN__STD.NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) < 21 Then
                strSQL = strQueryEstrazione & sStmt
            Else
                ' The query must contain " UNION ". It is split at the first occurrence, and the
                ' +7 skips the seven characters of " UNION ". The filter is added to each SELECT
                ' so that both halves are restricted, not just the last one.
                strSQL = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & sStmt & " UNION " _
                             & Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & sStmt
            End If
            ' The merge below compares only adjacent rows, so this ordering must keep the lines of
            ' one registration together.
            strSQL = strSQL & strOrderBy
            adoVett = OpenRecordset(strSQL)
            For nriga = 0 To adoVett.Rows.Count - 1
                If nriga > 0 Then
                    ' Example: two consecutive rows dated the same, both with mi_numreg 15 and the
                    ' same xx_ftfig. The second row's taxable amount and tax are added to the last
                    ' SPRIGHE row instead of creating a new one.
                    If CLN__STD.NTSCDate(adoVett.Rows(nriga - 1)("mi_datreg")) = CLN__STD.NTSCDate(adoVett.Rows(nriga)("mi_datreg")) And CLN__STD.NTSCInt(adoVett.Rows(nriga - 1)("mi_numreg")) = CLN__STD.NTSCInt(adoVett.Rows(nriga)("mi_numreg")) And CLN__STD.NTSCStr(adoVett.Rows(nriga - 1)("xx_ftfig")) = CLN__STD.NTSCStr(adoVett.Rows(nriga)("xx_ftfig")) Then
                        drdoc = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                        drdoc("sp_imponibatt") = CLN__STD.NTSCDec(drdoc("sp_imponibatt")) + CLN__STD.NTSCDec(adoVett.Rows(nriga)("mi_imponib"))
                        drdoc("sp_impostaatt") = CLN__STD.NTSCDec(drdoc("sp_impostaatt")) + CLN__STD.NTSCDec(adoVett.Rows(nriga)("mi_importo"))
                        ' During a merge the flag can only be raised to "S", never reset, so a
                        ' single line with tb_estrdat2 "4" marks the whole document.
                        If nUsa = 1 And CLN__STD.NTSCStr(adoVett.Rows(nriga)("tb_estrdat2")) = "4" Then
                            drdoc("sp_ivanonesp") = "S"
                        End If
                        drdoc = Nothing
                        ' Skips row creation but still reaches AcceptChanges.
                        GoTo leggiRiga
                    End If
                End If
                ' The counter is incremented before use, so the first new row gets the caller's
                ' value plus one.
                lProgr = lProgr + 1
                ds.Tables("SPRIGHE").Rows.Add()
                dr = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                dr("codditt") = strDitta
                dr("sp_progr") = lProgr
                dr("sp_idelab") = lIdelab
                dr("sp_quadro") = "FE"
                dr("sp_tipmov") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_tregiva"))
                strTmp = CLN__STD.NTSCStr(adoVett.Rows(nriga)("tb_tdociva"))
                If strTmp = "1" Then
                    dr("sp_tipdoc") = "F"
                ElseIf strTmp = "2" Then
                    dr("sp_tipdoc") = "N"
                ElseIf strTmp = "3" Then
                    dr("sp_tipdoc") = "D"
                ElseIf strTmp = "4" Then
                    dr("sp_tipdoc") = "C"
                End If
                dr("sp_idenCF") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_conto"))
                dr("sp_tipoconto") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_tipo"))
                dr("sp_conto") = CLN__STD.NTSCInt(adoVett.Rows(nriga)("an_conto"))
                ' Defaults to "S". Each later check overwrites it, so the last check performed
                ' decides the flag. A valid fiscal code checked after an invalid VAT number leaves
                ' "S".
                dr("sp_picfok") = "S"
                ' A VAT number of "0" is treated as absent, like a blank one.
                If CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_pariva")).Trim <> "" And CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_pariva")).Trim <> "0" Then
                    dr("sp_pariva") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_pariva"))
                    If Not oApp.CheckCfpi(2, CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_pariva"))) Then
                        dr("sp_picfok") = "N"
                    Else
                        dr("sp_picfok") = "S"
                    End If
                End If
                If CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_codfis")).Trim <> "" Then
                    dr("sp_codfis") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_codfis"))
                    If Not oApp.CheckCfpi(3, CLN__STD.NTSCStr(adoVett.Rows(nriga)("an_codfis"))) Then
                        dr("sp_picfok") = "N"
                    Else
                        dr("sp_picfok") = "S"
                    End If
                End If
                ' The ANASTO override happens only when both flags are set. as_pariva is copied
                ' and checked even when blank, while as_codfis is used only when non-blank.
                If bModuloANG And bAggiornaDaANASTO Then
                    If RitornaDatiDaANASTO(strDitta, CLN__STD.NTSCInt(adoVett.Rows(nriga)("an_codanag")), CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_datreg")), adoANASTO) Then
                        dr("sp_pariva") = CLN__STD.NTSCStr(adoANASTO.Rows(0)("as_pariva"))
                        If Not oApp.CheckCfpi(2, CLN__STD.NTSCStr(adoANASTO.Rows(0)("as_pariva"))) Then
                            dr("sp_picfok") = "N"
                        Else
                            dr("sp_picfok") = "S"
                        End If
                        If CLN__STD.NTSCStr(adoANASTO.Rows(0)("as_codfis")).Trim <> "" Then
                            dr("sp_codfis") = CLN__STD.NTSCStr(adoANASTO.Rows(0)("as_codfis"))
                            If Not oApp.CheckCfpi(3, CLN__STD.NTSCStr(adoANASTO.Rows(0)("as_codfis"))) Then
                                dr("sp_picfok") = "N"
                            Else
                                dr("sp_picfok") = "S"
                            End If
                        End If
                    End If
                    adoANASTO.Clear()
                    adoANASTO.Dispose()
                End If
                dr("sp_statestnasc") = 0
                dr("sp_statest") = 0
                ' A blank document date leaves sp_datdoc unset.
                If CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_datdoc")).Trim <> "" Then
                    dr("sp_datdoc") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_datdoc"))
                End If
                dr("sp_datreg") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_datreg3"))
                ' When tb_tipreg2 is not blank, the protocol series and number
                ' (mi_alfpar/mi_numpar) are used. Otherwise the document's own series and number
                ' are used.
                If CLN__STD.NTSCStr(adoVett.Rows(nriga)("tb_tipreg2")) <> " " Then
                    dr("sp_alfdoc") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_alfpar"))
                    dr("sp_numdoc") = CLN__STD.NTSCInt(adoVett.Rows(nriga)("mi_numpar"))
                Else
                    dr("sp_alfdoc") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_alfdoc"))
                    dr("sp_numdoc") = CLN__STD.NTSCInt(adoVett.Rows(nriga)("mi_numdoc"))
                End If
                strFlCee = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_flcee"))
                ' Flags "M" and "S" become a blank. Any other mi_flcee value is copied as is.
                If strFlCee = "M" OrElse strFlCee = "S" Then
                    dr("sp_nolleas") = " "
                Else
                    dr("sp_nolleas") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_flcee"))
                End If
                dr("sp_ivanonesp") = "N"
                If nUsa = 1 Then
                    dr("sp_ivanonesp") = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(adoVett.Rows(nriga)("tb_estrdat2")) = "4", "S", "N"))
                End If
                dr("sp_revcharge") = "N"
                dr("sp_autfatt") = "N"
                ' The row is marked as a self-invoice when the counterpart's VAT number or fiscal
                ' code equals the company's own. Blank company values never match.
                If (CLN__STD.NTSCStr(dr("sp_pariva")) = strPartitaIvaAzienda And strPartitaIvaAzienda.Trim <> "") _
                    Or (CLN__STD.NTSCStr(dr("sp_codfis")) = strCodiceFiscaleAzienda And strCodiceFiscaleAzienda.Trim <> "") Then
                    dr("sp_autfatt") = "S"
                End If
                ' Only the active-side amounts come from the movement. Passive, variation and
                ' manual totals start at zero, and later merged lines add only to the active
                ' taxable amount and tax.
                dr("sp_imponibatt") = CLN__STD.NTSCDec(adoVett.Rows(nriga)("mi_imponib"))
                dr("sp_impostaatt") = CLN__STD.NTSCDec(adoVett.Rows(nriga)("mi_importo"))
                dr("sp_ivanonespatt") = 0
                dr("sp_impserv") = 0
                dr("sp_imponibvaratt") = 0
                dr("sp_impvaratt") = 0
                dr("sp_imponibpass") = 0
                dr("sp_impostapass") = 0
                dr("sp_ivanonesppass") = 0
                dr("sp_imponibvarpass") = 0
                dr("sp_impvarpass") = 0
                dr("sp_tipopbl") = " "
                dr("sp_datregpn") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_datreg"))
                dr("sp_numregpn") = CLN__STD.NTSCInt(adoVett.Rows(nriga)("mi_numreg"))
                dr("sp_insmanuale") = "N"
                dr("sp_opattiveman") = 0
                dr("sp_oppassiveman") = 0
                dr("sp_riepilogativo") = "N"
                dr("xx_darave") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("mi_darave"))
                ' sp_ftfg is filled only on release 21 or higher, the same threshold that selects
                ' the UNION query.
                If CLN__STD.NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) >= 21 Then
                    dr("sp_ftfg") = CLN__STD.NTSCStr(adoVett.Rows(nriga)("xx_ftfig"))
                End If
                dr = Nothing
leggiRiga:
                ' Runs for both new and merged rows, so every change in SPRIGHE is accepted at
                ' once.
                ds.Tables("SPRIGHE").AcceptChanges()
            Next
            Return True
        Catch ex As Exception
            ' The error is rewrapped together with the SQL that was executed, to help diagnose a
            ' failing query.
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, "EstraiDatiFE" & vbCrLf & strSQL, oApp.InfoError))
        Finally
            ' Runs on success and on error, releasing both work tables.
            adoVett.Clear()
            adoVett.Dispose()
            adoANASTO.Clear()
            adoANASTO.Dispose()
        End Try
    End Function

End Class
