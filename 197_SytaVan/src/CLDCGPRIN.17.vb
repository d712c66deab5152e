' Data-access methods for the CLD__BASE subclass CLDCGPRIN. Each method builds SQL text, runs it
' with OpenRecordset against DBTIPO.DBAZI, and then returns a scalar, fills a ByRef DataTable, or
' writes flags into rows of a table the caller passes in. The methods share no fields and can be
' called in any order. Most filter on codditt using strDitta. ProfessGetFattura and
' ProfessGetTotaleIncassato pass the caller's dbConn to OpenRecordset instead of Nothing. Each
' method catches any exception, passes it with the SQL text to GestError, and rethrows the result
' as an NTSException.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    '-----------------------------------------------------------------------------------------------
    Public Overridable Function CheckScadenInRitenut(ByVal strDitta As String, ByRef dsScad As DataTable) As Boolean
        ' Starts empty so the Catch block can report an empty string when the failure happens
        ' before any query text exists.
        Dim sSQL As String = ""
        Dim nCt As Integer = 0
        ' Reused for two purposes in each pass: first ValCodiceDb fills it with the ANAGRA row for
        ' the account, then OpenRecordset replaces it with the ritenut match.
        Dim dtt As New DataTable
        Dim c As Integer = 0

        Try
            ' For each scaden row, sets xx_ritenut to the rt_progr of a ritenut record with the
            ' same sc_datreg and sc_numreg. Rows with no match keep whatever xx_ritenut value they
            ' already had, so dsScad must already contain that column.
            For nCt = 0 To dsScad.Rows.Count - 1
                ' Looks up sc_conto in ANAGRA. An unknown account leaves dtt empty, so both checks
                ' below are skipped.
                ValCodiceDb(dsScad.Rows(nCt).Item("sc_conto").ToString, strDitta, "ANAGRA", "N", "", dtt, "", "", "")
                If dtt.Rows.Count > 0 Then
                    ' The join to d7percip links the ritenut account to a percipient code, so the
                    ' percipient conditions added below can filter on it.
                    sSQL = "SELECT rt_progr FROM ritenut INNER JOIN d7percip ON ritenut.codditt = d7percip.codditt  AND ritenut.rt_conto = d7percip.pe_7codperc " & _
                              " WHERE ritenut.codditt = " & CStrSQL(strDitta) & _
                              " AND rt_datreg = " & CDataSQL(NTSCDate(dsScad.Rows(nCt).Item("sc_datreg"))) & _
                              " AND rt_numreg = " & CDblSQL(NTSCInt(dsScad.Rows(nCt).Item("sc_numreg")))

                    ' A positive an_codanag lets the percipient match either by that code or by
                    ' the account itself. Otherwise only pe_7conto is compared, so an an_codanag
                    ' of 0 cannot match unrelated percipients that also have code 0.
                    If NTSCInt(dtt.Rows(0).Item("an_codanag")) > 0 Then
                        sSQL = sSQL & " AND (pe_7codanag = " & NTSCInt(dtt.Rows(0).Item("an_codanag")) & _
                                    " OR  pe_7conto = " & NTSCInt(dtt.Rows(0).Item("an_conto")) & ") "
                    Else
                        sSQL = sSQL & " AND pe_7conto = " & NTSCInt(dtt.Rows(0).Item("an_conto"))
                    End If
                    ' dtt now refers to the ritenut result, and the check below reads rt_progr
                    ' from it. Only the first matching row is used.
                    dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
                End If

                If dtt.Rows.Count > 0 Then
                    dsScad.Rows(nCt).Item("xx_ritenut") = NTSCInt(dtt.Rows(0).Item("rt_progr"))
                End If

                ' Clearing is needed because dtt is tested again next pass. Without it, rows left
                ' from this account could mark the next scaden row.
                dtt.Clear()
            Next
            ' The result is always True on success. Failures surface only as the rethrown
            ' exception.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dtt.Clear()
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------
    Public Overridable Function CheckScadenInIvadiff(ByVal strDitta As String, ByRef dsScad As DataTable) As Boolean
        Dim sSQL As String = ""
        Dim nCt As Integer = 0
        Dim dtt As New DataTable
        Try
            ' For each row, sets xx_ivadiff to -1 when the row's sc_causale exists in tabcauc with
            ' tb_tipmov 'O', and to 0 otherwise. Every row gets a value, so the column must exist
            ' beforehand.
            For nCt = 0 To dsScad.Rows.Count - 1
                ' This lookup filters tabcauc only by causale code and tipmov, not by codditt.
                sSQL = "SELECT tb_tipmov FROM tabcauc WHERE tb_tipmov = 'O' AND tb_codcauc = " & NTSCInt(dsScad.Rows(nCt).Item("sc_causale"))
                dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

                If dtt.Rows.Count > 0 Then
                    dsScad.Rows(nCt).Item("xx_ivadiff") = -1
                Else
                    dsScad.Rows(nCt).Item("xx_ivadiff") = 0
                End If

                dtt.Clear()
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dtt.Clear()

        End Try

    End Function
    ''' <summary>
    ''' Returns the counterpart account most recently used with causale nCausale in registrations
    ''' that also touch lContoCF. Returns 0 when no such registration exists.
    ''' </summary>
    Public Overridable Function RegIvaGetLastContropUsata(ByVal strDitta As String, ByVal lContoCF As Integer, ByVal nCausale As Integer) As Integer
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Try
            RegIvaGetLastContropUsata = 0
            ' When pn_contodef is 0 the row's own pn_conto is returned, otherwise pn_contodef. The
            ' pn_darave test picks the side opposite the customer/supplier: D when
            ' tabcauc.tb_tipreg is 'A', A otherwise (a null tb_tipreg also gives A). Rows with
            ' pn_riga 1 and accounts with an_accperi 'I' are excluded.
            sSQL = "SELECT top 1 CASE WHEN pn_contodef = 0 THEN pn_conto ELSE pn_contodef END as pn_conto FROM (prinot" & _
                    " INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc) " & _
                    " INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto " & _
                    " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
                    " AND pn_causale = " & nCausale.ToString & _
                    " AND pn_riga > 1 AND an_accperi <> 'I' AND pn_darave = CASE WHEN isnull(tb_tipreg, '') = 'A' THEN 'D' ELSE 'A' END " & _
                    " AND (CONVERT(varchar(10), pn_datreg, 126) + cast(pn_numreg as varchar(9))) IN " & _
                    " (SELECT (CONVERT(varchar(10), pn_datreg, 126) + cast(pn_numreg as varchar(9))) FROM prinot as prinot1 " & _
                    " WHERE prinot1.codditt = " & CStrSQL(strDitta) & _
                    " AND prinot1.pn_causale = " & nCausale.ToString & _
                    " AND prinot1.pn_conto = " & lContoCF.ToString & ") " & _
                    "ORDER BY pn_datreg DESC, pn_numreg DESC, pn_riga ASC"
            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                RegIvaGetLastContropUsata = NTSCInt(dtt.Rows(0).Item("pn_conto"))
            Else
                RegIvaGetLastContropUsata = 0
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dtt.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Finds open scaden entries of the opposite sign for lConto and returns them in dttOut. The
    ''' result is True when at least one entry exists.
    ''' </summary>
    Public Overridable Function CheckAccontiNoteAccred(ByVal strDitta As String, ByVal lConto As Integer, _
                                           ByVal strDarave As String, ByVal strInt As String, _
                                           ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            ' Only entries not yet settled (sc_flsaldato 'N'), belonging to the given sc_integr,
            ' and linked to a registration (sc_numreg other than 0) are eligible.
            sSQL = "SELECT sc_importo, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca FROM scaden " & _
                    "WHERE codditt = " & CStrSQL(strDitta) & _
                    "AND sc_conto = " & lConto & _
                    "AND sc_flsaldato = 'N'" & _
                    "AND sc_integr = " & CStrSQL(strInt) & _
                    "AND sc_numreg <> 0 "

            ' With strDarave "D" the query looks for negative amounts on side A. Any other value,
            ' including an empty one, looks for positive amounts on side D.
            If strDarave = "D" Then
                sSQL = sSQL & "AND sc_importo < 0 AND sc_darave = 'A'"
            Else
                sSQL = sSQL & "AND sc_importo > 0 AND sc_darave = 'D'"
            End If

            ' Ordering by sc_annpar, sc_alfpar, sc_numpar and then sc_numrata returns the
            ' instalments of each partita together and in sequence.
            sSQL = sSQL & " ORDER BY sc_annpar, sc_alfpar, sc_numpar, sc_numrata"
            dttOut = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            If dttOut.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns the lowest tb_codpaga whose tb_tippaga is 3, or 0 when there is none. The query does
    ''' not filter by company.
    ''' </summary>
    Public Overridable Function GetCodpagAcconti() As Integer
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Dim nReturn As Integer = 0
        Try
            sSQL = "SELECT TOP 1 tb_codpaga FROM tabpaga WHERE tb_tippaga = 3 " & "ORDER BY tb_codpaga ASC"
            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                nReturn = NTSCInt(dtt.Rows(0).Item("tb_codpaga"))
            Else
                ' Exit Try skips the rest of the Try block but still runs Finally. nReturn stays 0
                ' and is returned below.
                Exit Try
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dtt.Clear()
        End Try
        GetCodpagAcconti = nReturn
    End Function

    ''' <summary>
    ''' Returns the highest sc_numrata recorded for the partita identified by account, year, alpha
    ''' part and number. A caller can add 1 to this value to number a new instalment.
    ''' </summary>
    Public Overridable Function GetMaxRataScaden(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, _
                                                 ByVal strAlfpar As String, ByVal lNumpar As Integer) As Integer
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Dim lRata As Integer = 0

        Try
            GetMaxRataScaden = 0
            sSQL = "SELECT Max(sc_numrata) As Rata FROM Scaden WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND sc_conto = " & lConto.ToString & _
                    " AND sc_annpar = " & nAnnpar.ToString & _
                    " AND sc_alfpar = " & CStrSQL(strAlfpar) & _
                    " AND sc_numpar = " & lNumpar.ToString

            ' An aggregate without GROUP BY returns a single row even when nothing matches, so
            ' Rata can be null there. lRata starts at 0 for the case where no row is read.
            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            If dtt.Rows.Count > 0 Then
                lRata = NTSCInt(dtt.Rows(0).Item("Rata"))
            End If

            dtt.Clear()

            GetMaxRataScaden = lRata

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Loads every scaden instalment created by one registration (date, number and sc_integr) into
    ''' dttOut. The result is True even when the table is empty, so callers must check the row
    ''' count.
    ''' </summary>
    Public Overridable Function GetScadenOpen(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, _
                                              ByVal strPnInt As String, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_importo, " & _
                    " sc_flsaldato, sc_dtsaldato, sc_rgsaldato, sc_fldis, sc_numdist, sc_darave, " & _
                    " sc_tippaga, sc_codincdiff, sc_datreg, sc_numreg " & _
                    " FROM scaden" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND sc_datreg = " & CDataSQL(strDatreg) & _
                    " AND sc_numreg = " & lNumreg & _
                    " AND sc_integr = " & CStrSQL(strPnInt)

            dttOut = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Reports whether an intrac record is linked to the registration. When one is, it writes the
    ''' first row's ik_progr into lProgr. On False, lProgr keeps the caller's value.
    ''' </summary>
    Public Overridable Function GetIntrac(ByVal strDitta As String, ByVal strDatreg As String, _
                                          ByVal lNumreg As Integer, ByRef lProgr As Integer) As Boolean
        Dim sSQL As String = "" : Dim dtt As New DataTable
        Try
            sSQL = "SELECT ik_progr FROM intrac WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND ik_pndatreg = " & CDataSQL(strDatreg) & _
                   " AND ik_pnnumreg = " & lNumreg
            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count = 0 Then Return False
            lProgr = NTSCInt(dtt.Rows(0).Item("ik_progr"))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on the early Return False path as well, so the table is always released.
            dtt.Clear() : dtt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds display text listing the princpag payments or collections linked to one row of an
    ''' invoice registration. When there are none, it returns a translated notice instead.
    ''' </summary>
    Public Overridable Function ProfessGetMgsboxIncassiAssociati(ByVal strDitta As String, ByVal strDatreg As String, _
                                                ByVal lNumreg As Integer, ByVal nRiga As Integer) As String
        Dim sSQL As String = "" : Dim dtt As New DataTable
        Dim sMsg As String = "" : Dim x As Integer = 0

        Try
            sSQL = "SELECT rxp_datreg, rxp_numreg, rxp_totincpag" & _
                   " FROM princpag" & _
                   " WHERE rxp_datregr = " & CDataSQL(strDatreg) & _
                   " AND rxp_numregr = " & lNumreg.ToString & _
                   " AND rxp_rigaregr = " & nRiga.ToString & _
                   " AND codditt = " & CStrSQL(strDitta)

            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                ' The translated header is followed by one line per payment: date, number and
                ' amount, separated by " - ".
                sMsg = oApp.Tr(Me, 128794499680054000, "Elenco incassi/pagamenti (data/numero reg./importo):") & vbCrLf
                For x = 0 To dtt.Rows.Count - 1
                    With dtt.Rows(x)
                        ' Right() pads each field to a fixed width for column alignment. A number
                        ' 42 becomes three spaces then 42 (five characters), and an amount
                        ' formatted with FormatImporti is right-aligned in 12 characters. Longer
                        ' values lose their leading characters.
                        sMsg &= NTSCDate(.Item("rxp_datreg")).ToShortDateString & " - " & _
                                Right("     " & .Item("rxp_numreg").ToString, 5) & " - " & _
                                Right("            " & NTSCDec(.Item("rxp_totincpag")).ToString(oApp.FormatImporti), 12) & _
                                vbCrLf
                    End With
                Next
                Return sMsg
            Else
                Return oApp.Tr(Me, 128127492029938515, "Per la fattura selezionata non risultano incassi/pagamenti")
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns every prfatt column for one row of a registration. The result is always True on
    ''' success, whether or not a row was found.
    ''' </summary>
    Public Overridable Function ProfessLegPrfattRkAll(ByVal strDitta As String, ByVal strDatreg As String, _
                                               ByVal lNumreg As Integer, ByVal nRiga As Integer, _
                                               ByRef dttPrfatt As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            sSQL = "SELECT * FROM prfatt" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND rx_datreg = " & CDataSQL(strDatreg) & _
                    " AND rx_numreg = " & lNumreg.ToString & _
                    " AND rx_rigareg = " & nRiga.ToString
            dttPrfatt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' Returns the an_conto codes of accounts whose an_totcron is 16, as a comma-separated list, or
    ''' an empty string when there are none.
    ''' </summary>
    Public Overridable Function ProfessGetAnagra_totcron16(ByVal strDitta As String) As String
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Dim sReturn As String = ""
        Dim x As Integer = 0

        Try
            sSQL = "SELECT an_conto FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_totcron = 16 "
            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            For x = 0 To dtt.Rows.Count - 1
                sReturn &= dtt.Rows(x).Item("an_conto").ToString & ", "
            Next
            ' Removes the trailing ", " left by the loop. For accounts 101 and 205 the text "101,
            ' 205, " becomes "101, 205". An empty result is left as it is, so Substring never
            ' receives a negative length.
            If sReturn.Length > 0 Then sReturn = sReturn.Substring(0, sReturn.Length - 2)
            ProfessGetAnagra_totcron16 = sReturn

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Joins the invoice's prfatt rows to the princpag rows that refer back to them, keeping only
    ''' rows with a non-zero rx_nettoinc.
    ''' </summary>
    Public Overridable Function ProfessGetRegIncassiDaFattura(ByVal strDitta As String, ByVal strDatregFattura As String, _
                                                     ByVal lNumregFattura As Integer, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT * FROM prfatt" & _
                        " INNER JOIN princpag ON prfatt.rx_rigareg = princpag.rxp_rigaregr" & _
                        " AND prfatt.rx_numreg = princpag.rxp_numregr" & _
                        " AND prfatt.rx_datreg = princpag.rxp_datregr" & _
                        " AND prfatt.codditt = princpag.codditt" & _
                    " WHERE prfatt.codditt = " & CStrSQL(strDitta) & _
                    " AND rx_nettoinc <> 0 " & _
                    " AND rx_datreg = " & CDataSQL(strDatregFattura) & _
                    " AND rx_numreg = " & lNumregFattura.ToString & _
                    " AND  NOT (rx_datreg = rxp_datreg AND rx_numreg = rxp_numreg) "
            dttOut = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' Loads all prfatt rows of one invoice registration. It uses the caller's dbConn so the read
    ''' can share the caller's connection.
    ''' </summary>
    Public Overridable Function ProfessGetFattura(ByVal strDitta As String, ByVal strDatregFattura As String, _
                                                     ByVal lNumregFattura As Integer, ByRef dttOut As DataTable, ByRef dbConn As DbConnection) As Boolean
        Dim sSQL As String = ""

        Try
            sSQL = "SELECT * FROM prfatt " & _
                    " WHERE prfatt.codditt = " & CStrSQL(strDitta) & _
                    " AND rx_datreg = " & CDataSQL(strDatregFattura) & _
                    " AND rx_numreg = " & lNumregFattura.ToString

            dttOut = OpenRecordset(sSQL, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Sums the princpag amounts recorded against one invoice row into a single row with the
    ''' columns TOT, IMP, COMP, NONSOG, IVA and RIT.
    ''' </summary>
    Public Overridable Function ProfessGetTotaleIncassato(ByVal strDitta As String, ByVal strDatregInc As String, _
                                                ByVal lNumregInc As Integer, ByVal lRigaregInc As Integer, _
                                                ByRef dttOut As DataTable, ByRef dbConn As DbConnection) As Boolean
        Dim sSQL As String = ""
        Try
            ' The aggregates always produce one row. When no payment matches, each sum is null
            ' rather than 0, so readers must convert before using them.
            sSQL = "SELECT sum(rxp_totincpag) as TOT, sum(rxp_impdoc) as IMP, sum(rxp_compens) as COMP, " & _
                        "sum(rxp_nonsogg) as NONSOG, sum(rxp_iva) as IVA, sum(rxp_ritenut) as RIT FROM princpag " & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   "  AND rxp_datregr = " & CDataSQL(strDatregInc) & _
                   "  AND rxp_numregr = " & lNumregInc.ToString & _
                   " AND rxp_rigaregr = " & lRigaregInc.ToString
            dttOut = OpenRecordset(sSQL, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' Returns only the SELECT and FROM part of a ritenut query, without a WHERE clause. Callers
    ''' append their own conditions and ordering.
    ''' </summary>
    Public Overridable Function RitenutQueryLoadRitenut() As String
        Dim sSQL As String = ""
        Try
            ' The LEFT JOINs keep ritenut rows whose rt_codtpco or rt_7cdtri has no table entry;
            ' xx_codtpco and xx_7cdtri are then null. xx_nettoimp is rt_7totfat minus rt_iva,
            ' rt_nonsogg, rt_nonsoggiva and rt_7quopro, rounded to 2 decimals. For example, 1220 -
            ' 220 - 0 - 0 - 0 = 1000.
            sSQL = "SELECT codditt, rt_progr, rt_conto, rt_annpar, rt_alfpar, rt_numpar, rt_codtpco, rt_compens, " & _
                   "rt_nonsogg, rt_iva, rt_ritenut, rt_prritenutdit, rt_prritenutper, rt_altriprev, rt_totdoc, " & _
                   "rt_perrite, rt_percomp, rt_prperritedit, rt_prperriteper, rt_prpercomp, rt_datdoc, rt_flcont, " & _
                   "rt_datreg, rt_numreg, rt_codpaga, rt_codcena, rt_codcfam, rt_commeca, rt_subcommeca, rt_nonsoggiva, " & _
                   "rt_alfdoc, rt_numdoc, rt_avvparc, rt_ricfatt, rt_7tipo, rt_7seqfil, rt_7annoc, rt_7numnot, " & _
                   "rt_7alfnot, rt_7datnot, rt_7alicom, rt_7noncon, rt_7quopro, rt_7ritsos, rt_7impenp, " & _
                   "rt_7altsom, rt_7regtra, rt_7regsos, rt_7impopr, rt_7ritpre, rt_7abbuo, rt_7codass, " & _
                   "rt_7iniatt, rt_7finatt, rt_7imppre, rt_7alipre, rt_rigareg, rt_7totfat, rt_7cdtri, " & _
                   "tb_destpco as xx_codtpco, tb_destrib as xx_7cdtri, " & _
                   "round(rt_7totfat - rt_iva - rt_nonsogg - rt_nonsoggiva - rt_7quopro, 2) as xx_nettoimp " & _
                   "FROM ((ritenut LEFT JOIN tabtpco ON ritenut.rt_codtpco = tabtpco.tb_codtpco) " & _
                        "LEFT JOIN tabtrib ON ritenut.rt_7cdtri = tabtrib.tb_codtrib) "

            Return sSQL

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when withholding progressive nRtProgr has a pagcomp payment from any
    ''' registration other than the invoice's own (strDatregFt plus lNumregFt).
    ''' </summary>
    Public Overridable Function RitenuteFatturaIsPagata(ByVal strDitta As String, ByVal nRtProgr As Integer, ByVal strDatregFt As String, ByVal lNumregFt As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        RitenuteFatturaIsPagata = False

        Try
            ' The NOT clause drops payments recorded in the invoice registration itself, so a
            ' payment made together with the invoice does not count as paid afterwards.
            sSQL = "SELECT rtp_progr FROM pagcomp WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                    "rtp_progr = " & nRtProgr.ToString & " AND " & _
                    "NOT (rtp_datreg = " & CDataSQL(strDatregFt) & " AND rtp_numreg = " & lNumregFt.ToString & ")"
            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                RitenuteFatturaIsPagata = True
            Else
                RitenuteFatturaIsPagata = False
            End If
            dtt.Clear()
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the pagcomp rows of the invoice's withholdings that were paid by other
    ''' registrations. This follows the same exclusion rule as RitenuteFatturaIsPagata.
    ''' </summary>
    Public Overridable Function RitenuteGetPagamDaFattura(ByVal strDitta As String, ByVal strDatregFt As String, _
                                                          ByVal lNumregFt As Integer, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT pagcomp.* FROM ritenut INNER JOIN pagcomp ON ritenut.rt_progr = pagcomp.rtp_progr AND ritenut.codditt = pagcomp.codditt" & _
                   " WHERE ritenut.codditt = " & CStrSQL(strDitta) & _
                   " AND rt_datreg = " & CDataSQL(strDatregFt) & _
                   " AND rt_numreg = " & lNumregFt.ToString & _
                   " AND  NOT (rt_datreg = rtp_datreg AND rt_numreg = rtp_numreg) "
            dttOut = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowest pe_7codperc linked to account lContoCF, or 0 when none is found. When
    ''' dttD7Percip is supplied, it also receives a copy of that percipient's full row.
    ''' </summary>
    Public Overridable Function RitenuteGetCodPercipiente(ByVal strDitta As String, ByVal bAnagen As Boolean, ByVal lContoCF As Integer, Optional ByRef dttD7Percip As DataTable = Nothing) As Integer
        Dim sSQL As String = ""
        Dim dtt As New DataTable : Dim nCodperc As Integer = 0
        Dim lCodAnag As Integer = 0
        Try
            ' Cleared first so that, when no percipient is found, the caller's table is left empty
            ' instead of holding an earlier result.
            If dttD7Percip IsNot Nothing Then dttD7Percip.Clear()
            ' With bAnagen the account's an_codanag is read first, and the percipient may match
            ' either that code or the account. Otherwise only pe_7conto is compared.
            If bAnagen Then
                sSQL = "SELECT an_codanag FROM anagra WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND an_conto = " & lContoCF.ToString
                dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
                ' Only the first anagra row is read.
                lCodAnag = NTSCInt(dtt.Rows(0).Item("an_codanag"))
                dtt.Clear()
                sSQL = "SELECT top 1 * FROM d7percip WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND (pe_7codanag = " & lCodAnag.ToString & _
                        " OR pe_7conto = " & lContoCF.ToString & ") ORDER BY pe_7codperc"
            Else
                sSQL = "SELECT top 1 * FROM d7percip WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND pe_7conto = " & lContoCF.ToString & " ORDER BY pe_7codperc"
            End If

            dtt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                nCodperc = NTSCInt(dtt.Rows(0).Item("pe_7codperc"))
                If dttD7Percip IsNot Nothing Then
                    ' Clone copies the structure without data, so ImportRow adds exactly one row.
                    ' Because the parameter is ByRef, the caller's variable now points to this new
                    ' table rather than the one it passed.
                    dttD7Percip = dtt.Clone
                    dttD7Percip.ImportRow(dtt.Rows(0))
                End If
            End If
            dtt.Clear()
            Return nCodperc
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
