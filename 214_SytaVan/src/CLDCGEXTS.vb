' Runs read-only queries against the company database (DBAZI) and hands the results back as
' DataTables, or as one Decimal in CercaIncassato. GetDatiContabili lists the date, number and
' causale keys of prinot registrations within a range. Most other methods take one such date and
' number and read that registration's rows, joined to anagra accounts or tabcauc causali, its
' testmag amount or its intrac rows. The valvari lookups and GetEstremiDocumento are keyed by
' codes and partite instead. Each method builds its SQL by concatenating values formatted by
' CStrSQL, CDataSQL or CStr(NTSCInt(...)). Each one turns any failure into an NTSException that
' carries the SQL text.
Imports SytaVan.CLN__STD

''' <summary>
''' Every method is Overridable, so a derived class can replace one query and keep the rest.
''' </summary>
Public Class CLDCGEXTS
    Inherits CLD__BASE

    ''' <summary>
    ''' Two SELECTs joined by UNION ALL let the scan resume partway through the first day. Example:
    ''' start 10 Jan, xx_numreg 5, end 12 Jan gives numbers 5 and up on 10 Jan, then every number on
    ''' 11 and 12 Jan. Both halves keep only rows with pn_integr = 'N'.
    ''' </summary>
    Public Overridable Function GetDatiContabili(ByVal strCodditt As String, ByVal drFiltri As DataRow) As DataTable
        Dim strSQL As String = ""
        Dim strSQL1 As String = ""
        Dim drData As DataTable

        Try
            strSQL = "SELECT pn_datreg, pn_numreg, pn_causale " & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_integr = 'N'" & _
                     " AND pn_datreg = " & CDataSQL(NTSCDate(drFiltri("xx_datregini"))) & _
                     " AND pn_numreg >= " & NTSCInt(drFiltri("xx_numreg"))
            ' xx_exp 0 keeps only rows with a nonzero pn_nregiva, and 1 keeps only causali whose
            ' tb_numregi is 0. Any other value leaves strSQL1 empty, so no extra filter is added.
            ' The same filter is appended to both halves.
            Select Case NTSCInt(drFiltri("xx_exp"))
                Case 0
                    strSQL1 = " AND pn_nregiva <> 0 "
                Case 1
                    strSQL1 = " AND tb_numregi = 0 "
            End Select
            strSQL = strSQL & strSQL1
            ' GROUP BY reduces each registration's many rows to one key row. UNION ALL does not
            ' remove duplicates, but the halves cannot overlap: the first matches the start date
            ' exactly, and the second only later dates up to the end date inclusive.
            strSQL = strSQL & " GROUP BY pn_datreg, pn_numreg, pn_causale"
            strSQL = strSQL & " UNION ALL" & _
                     " SELECT pn_datreg, pn_numreg, pn_causale" & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_integr = 'N'" & _
                     " AND pn_datreg > " & CDataSQL(NTSCDate(drFiltri("xx_datregini"))) & _
                     " AND pn_datreg <= " & CDataSQL(NTSCDate(drFiltri("xx_datregfin")))
            strSQL = strSQL & strSQL1
            ' This ORDER BY sorts the whole union, so the result runs in date and number order
            ' across both halves.
            strSQL = strSQL & " GROUP BY pn_datreg, pn_numreg, pn_causale ORDER BY pn_datreg, pn_numreg"
            drData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return drData
        Catch ex As Exception
            ' GestError receives strSQL, so the message shows the query text as far as it had been
            ' built. The same pattern closes every method here.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function ApriRegistrazioneCorrente(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal lNumreg As Integer) As DataTable
        Dim strSQL As String = ""
        Dim drData As DataTable = Nothing

        Try
            ' Inner joins drop any prinot row whose account has no anagra row or whose causale has
            ' no tabcauc row. Rows come back in pn_riga order within the registration.
            strSQL = "SELECT prinot.*, an_conto, an_tipo, an_codnscol, an_descr1, an_indir, an_cap, an_citta, " & _
                     "an_prov, an_codfis, an_pariva, an_persfg, an_telef, an_faxtlx, an_note2, an_stato, an_tpsogiva, tb_tipreg, tb_numregi2" & _
                     " FROM (prinot INNER JOIN ANAGRA ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto)" & _
                     " INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_datreg = " & CDataSQL(dDatreg) & _
                     " AND pn_numreg = " & CStr(NTSCInt(lNumreg)) & _
                     " ORDER BY pn_datreg, pn_numreg, pn_riga"
            drData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return drData
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    'Cerca Incassato
    Public Overridable Function CercaIncassato(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal lNumreg As Integer) As Decimal
        Dim strSQL As String = ""
        Dim drData As DataTable = Nothing
        Dim num As Decimal = 0

        Try
            ' Only the first testmag row linked to the registration is read. With no match the
            ' method returns 0.
            strSQL = "SELECT tm_pagato" & _
                     " FROM testmag" & _
                     " WHERE codditt = " & CStrSQL(strCodditt) & _
                     " AND tm_datregef = " & CDataSQL(dDatreg) & _
                     " AND tm_numregef = " & CStr(NTSCInt(lNumreg))
            drData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If drData.Rows.Count <> 0 Then
                ' The amount is rounded by ArrDbl to the decimals that TrovaNdec(0) returns. A
                ' NULL tm_pagato makes CDec fail, and that failure is rethrown as an NTSException.
                num = ArrDbl(CDec(drData.Rows(0)("tm_pagato")), (TrovaNdec(0)))
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

        Return num
    End Function
    'Verifica se registrazione ha almeno un cliente/fornitore
    Public Overridable Function RegistrazioneConContiNonValidi(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal iNumreg As Integer) As DataTable
        Dim drDataFor As DataTable = Nothing
        Dim strSQL As String = ""

        Try
            ' Counts, for each tb_tipmov, the rows whose account has an_tipo other than 'S'. The
            ' result has one row per distinct tb_tipmov, and no rows when every account is 'S'.
            strSQL = "SELECT Count(pn_conto) As xx_records, tb_tipmov" & _
                     " FROM (prinot INNER JOIN anagra ON prinot.codditt  = anagra.codditt AND prinot.pn_conto = anagra.an_conto)" & _
                     " INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_datreg = " & CDataSQL(dDatreg) & _
                     " AND pn_numreg = " & CStr(NTSCInt(iNumreg)) & _
                     " AND an_tipo <> 'S' GROUP BY tb_tipmov"
            drDataFor = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return drDataFor
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    'Verifica se registrazione ha più di una riga di DARE/AVERE
    Public Overridable Function RegistrazioneConPiuOttoSottoconti(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal iNumreg As Integer) As DataTable
        Dim drDataMast As DataTable = Nothing
        Dim strSQL As String = ""

        Try
            ' COUNT without GROUP BY always yields exactly one row, with xx_records = 0 when the
            ' registration has no 'S' accounts. Callers can therefore read row 0 without checking
            ' the row count.
            strSQL = "SELECT Count(pn_conto) As xx_records" & _
                     " FROM prinot INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto" & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_datreg = " & CDataSQL(dDatreg) & _
                     " AND pn_numreg = " & CStr(NTSCInt(iNumreg)) & _
                     " AND an_tipo = 'S'"
            drDataMast = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return drDataMast
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    'Verifica se c'è un cliente o un fornitore senza codice contabile
    Public Overridable Function ContoSenzaCodnscol(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal lNumreg As Integer) As DataTable
        Dim drDataFor As DataTable = Nothing
        Dim strSQL As String = ""

        Try
            ' Nothing filters an_codnscol here: every non-'S' row is returned, and the caller must
            ' inspect an_codnscol itself.
            strSQL = "SELECT an_tipo, an_codnscol, pn_numpro, pn_conto " & _
                     " FROM prinot INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto" & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_datreg = " & CDataSQL(dDatreg) & _
                     " AND pn_numreg = " & CStr(NTSCInt(lNumreg)) & _
                     " AND an_tipo <> 'S'"
            drDataFor = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return drDataFor
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    'Verifica se c'è una causale usata come insoluto
    Public Overridable Function RegistrazioneConCausaleInsoluto(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal lNumreg As Integer) As DataTable
        Dim drDataMast As DataTable = Nothing
        Dim strSQL As String = ""

        Try
            ' Returns the tabcauc row of the registration's causale. With no ORDER BY, if the rows
            ' carry different causali, the database decides which one TOP 1 picks. An unknown
            ' registration gives an empty table.
            strSQL = "SELECT TOP 1 tabcauc.*" & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " WHERE prinot.codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_datreg = " & CDataSQL(dDatreg) & _
                     " AND pn_numreg = " & CStr(NTSCInt(lNumreg))
            drDataMast = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return drDataMast
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' CausaleMappata, StatoMappato, NTMappata and ValutaMappata share one lookup that differs only
    ''' in the vv_codvari key. UPPER makes that key match regardless of case, while vv_valvari must
    ''' match exactly. An empty table means no mapped value.
    ''' </summary>
    Public Overridable Function CausaleMappata(ByVal strCodditt As String, ByVal lCodiceCausale As Integer) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing
        Try
            strSQL = "SELECT vv_desvvar " & _
                     "FROM valvari " & _
                     "WHERE valvari.codditt = " & CStrSQL(strCodditt) & _
                     " AND UPPER(vv_codvari) = 'CAUS' " & _
                     "AND vv_valvari = " & CStrSQL(Right(New String("0"c, 4) & CStr(lCodiceCausale), 4))
            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    'Trova il registro IVA della registrazione
    Public Overridable Function GetRegistroIva(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal lNumreg As Integer) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing

        Try
            ' Returns one row per prinot line with a nonzero pn_nregiva, so one registration can
            ' yield several identical rows. An empty table means none of its rows has pn_nregiva
            ' set.
            strSQL = "SELECT pn_nregiva FROM prinot " & _
                     "WHERE pn_datreg = " & CDataSQL(dDatreg) & _
                     " AND pn_numreg = " & CStr(NTSCInt(lNumreg)) & _
                     " AND codditt = " & CStrSQL(strCodditt) & _
                     " AND pn_nregiva <> 0"
            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function GetEstremiDocumento(ByVal strCodditt As String, ByVal lConto As Integer, ByVal lAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing

        Try
            ' Finds document data through the partita (year, letters, number) on one account. With
            ' no ORDER BY, TOP 1 takes whichever matching row the database returns first.
            strSQL = "SELECT TOP 1 pn_datdoc, pn_numdoc, pn_alfdoc, pn_numpro FROM prinot " & _
                     "WHERE pn_conto = " & CStr(NTSCInt(lConto)) & _
                     " AND pn_annpar = " & CStr(NTSCInt(lAnnpar)) & _
                     " AND pn_alfpar = " & CStrSQL(strAlfpar) & _
                     " AND pn_numpar = " & CStr(NTSCInt(lNumpar)) & _
                     " AND codditt = " & CStrSQL(strCodditt)

            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    'verifico esistenza codice stato
    Public Overridable Function StatoMappato(ByVal strCodditt As String, ByVal strCodiceStato As String) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing
        Try
            strSQL = "SELECT vv_desvvar " & _
                     "FROM valvari " & _
                     "WHERE valvari.codditt = " & CStrSQL(strCodditt) & _
                     " AND UPPER(vv_codvari) = 'INTRST' " & _
                     "AND vv_valvari = " & CStrSQL(NTSCStr(strCodiceStato).Trim)

            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function


    Public Overridable Function NTMappata(ByVal strCodditt As String, ByVal strNT As String) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing
        Try
            strSQL = "SELECT vv_desvvar " & _
                     "FROM valvari " & _
                     "WHERE valvari.codditt = " & CStrSQL(strCodditt) & _
                     " AND UPPER(vv_codvari) = 'INTRNT' " & _
                     "AND vv_valvari = " & CStrSQL(NTSCStr(strNT).Trim)

            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function ValutaMappata(ByVal strCodditt As String, ByVal strValuta As String) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing
        Try
            strSQL = "SELECT vv_desvvar " & _
                     "FROM valvari " & _
                     "WHERE valvari.codditt = " & CStrSQL(strCodditt) & _
                     " AND UPPER(vv_codvari) = 'INTRVL' " & _
                     "AND vv_valvari = " & CStrSQL(NTSCStr(strValuta).Trim)

            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function GetDatiIntrastat(ByVal strCodditt As String, ByVal dDatreg As Date, ByVal lNumreg As Integer) As DataTable
        Dim strSQL As String = ""
        Dim dr As DataTable = Nothing
        Try
            ' The LEFT JOIN keeps intrac rows that have no tabrsta match, and tb_ccond is NULL for
            ' them. Rows are ordered by ik_progr.
            strSQL = "SELECT intrac.*, tb_ccond FROM intrac" & _
                     " LEFT JOIN tabrsta ON intrac.ik_codrsta = tabrsta.tb_codrsta" & _
                     " WHERE intrac.codditt = " & CStrSQL(strCodditt) & _
                     " AND ik_pndatreg = " & CDataSQL(dDatreg) & _
                     " AND ik_pnnumreg = " & CStr(NTSCInt(lNumreg)) & _
                     " ORDER BY ik_progr"
            dr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return dr
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
