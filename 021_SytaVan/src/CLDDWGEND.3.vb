' Rebuilds scenarios 11 and 14 of the dwarehe table from the rows of scaden, and for scenario 14
' also scadenec, and decides whether a requested scenario may be launched. Each rebuild first
' deletes the rows an earlier run wrote for the company, then copies source rows with INSERT …
' SELECT, splitting dates into year, month, period and weekday columns. Parameters such as
' company, date range and scenario code are read from and written back to the dttPar table, the
' state all methods share. CheckLancioSc runs the launch gate in order: CheckLancioScDefault
' accepts the scenario and sets strDadata and strAdata, a log line is appended, then
' CheckLancioSc_ runs a per-scenario check found by reflection. Errors are rethrown as
' NTSException carrying the last SQL text.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDDWGEND
    Inherits CLD__BASE

    'Scenario generazione scadenzario temp
    Overridable Function ElaboraSc11(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        ' Rebuilds scenario 11 for one company over one registration-date range, both read from
        ' dttPar. The delete removes rows whose dw_datini lies in the range, and the insert writes
        ' dw_datini = sc_datreg under the same range filter, so rerunning over the same range
        ' replaces the earlier rows instead of adding copies. sSQL is declared outside Try so the
        ' catch block can hand the statement that failed to GestError.
        Dim sSQL As String = ""
        Try

            'Cancella dati nuova stampa scadenzario
            sSQL = "DELETE FROM dwarehe WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) + _
                   " AND dw_scenario = 11" + _
                   " AND dw_datini BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
                   " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
            ' The delete has to come first: run after the insert, its filter would match and
            ' remove the rows just written.
            Execute(sSQL)


            'Importa dati
            sSQL = "INSERT INTO dwarehe (codditt, dw_scenario, dw_tipo, dw_colli, dw_valore, dw_valordi, dw_valfatt, dw_vprovv, dw_vprovv2, dw_conto, dw_serie, dw_numdoc, dw_riga, dw_unmis, dw_annotco, dw_integr, dw_datini, dw_datmov, dw_anno, dw_mese, dw_giorno, dw_sem, dw_quad, dw_trim, dw_settim, dw_giosett, dw_datmov2, dw_anno2, dw_mese2, dw_giorno2, dw_sem2, dw_quad2, dw_trim2, dw_settim2, dw_giosett2)"
            ' Items map to the INSERT list by position, so the SELECT must keep the same order and
            ' count of 35. The day count in dw_colli runs from sc_datreg to sc_datsca for a 'D'
            ' row with sc_tippaga 1 or 2, otherwise to sc_dtsaldato, and an unsettled row gets
            ' DATEDIFF of sc_datreg with itself, which is 0. Example: a 'D' row with sc_tippaga 2,
            ' due 30 days after registration, sc_importo 500, gives dw_colli 30 and dw_vprovv2 30
            ' * 500 = 15000; an 'A' row settled after 40 days gives 40 and 20000.
            sSQL += " SELECT " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", 11, 'SCA', CASE WHEN (sc_darave = 'D' AND sc_tippaga < 3) THEN DATEDIFF(day, sc_datreg, sc_datsca) " & _
                    " ELSE DATEDIFF(day, sc_datreg, CASE WHEN sc_dtsaldato IS NULL THEN sc_datreg ELSE sc_dtsaldato END) END, " & _
                    "sc_importo, CASE WHEN sc_darave = 'D' THEN sc_importoda ELSE 0 END, CASE WHEN sc_darave = 'A' THEN sc_importoda ELSE 0 END, sc_importoda," & _
                    " CASE WHEN (sc_darave = 'D' AND sc_tippaga < 3) THEN DATEDIFF(day, sc_datreg, sc_datsca) " & _
                    " ELSE DATEDIFF(day, sc_datreg, CASE WHEN sc_dtsaldato IS NULL THEN sc_datreg ELSE sc_dtsaldato END) END * sc_importo, " & _
                    "sc_conto, sc_alfpar, sc_numpar, sc_numrata, " & _
                    " CASE WHEN sc_tippaga = 1 THEN 'TR' " & _
                    "     WHEN sc_tippaga = 2 THEN 'RB' " & _
                    "     WHEN sc_tippaga = 3 THEN 'RD' " & _
                    "     WHEN sc_tippaga = 4 THEN 'CO' " & _
                    "     WHEN sc_tippaga = 5 THEN 'BB' END, " & _
                    "sc_annpar, sc_integr, sc_datreg,"
            ' Splits sc_datsca into the date, year, month, day, half-year (months 1-6 give 1),
            ' four-month period (1-4, 5-8, 9-12) and quarter; month 10 gives 2, 3 and 4. A null
            ' sc_datsca fills these columns with fixed placeholders, date 1900-01-01, year 1900
            ' and 1 elsewhere, instead of NULL, although the day count of a 'D' row with
            ' sc_tippaga 1 or 2 then stays NULL.
            sSQL += " CASE WHEN sc_datsca IS NULL THEN '1900-01-01' ELSE sc_datsca END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1900 ELSE DATEPART(year, sc_datsca) END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1 ELSE DATEPART(month, sc_datsca) END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1 ELSE DATEPART(day, sc_datsca) END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_datsca) <= 6 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_datsca) > 6 THEN 2 END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 1 AND 4 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 5 AND 8 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 9 AND 12 THEN 3 END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 1 AND 3 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 4 AND 6 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 7 AND 9 THEN 3 " & _
                    "     WHEN DATEPART(mm, sc_datsca) BETWEEN 10 AND 12 THEN 4 END," & _
                    " CASE WHEN sc_datsca IS NULL THEN 1 ELSE DATEPART(wk, sc_datsca) END,"
            ' The weekday labels assume DATEPART(dw) numbers Sunday as 1, which holds under SQL
            ' Server's default DATEFIRST of 7; another DATEFIRST setting on the connection shifts
            ' every label. The numeric prefix makes a text sort run Monday to Sunday.
            sSQL += " CASE WHEN sc_datsca IS NULL THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 1 THEN '7- domenica' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 2 THEN '1- lunedì' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 3 THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 4 THEN '3- mercoledì' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 5 THEN '4- giovedì' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 6 THEN '5- venerdì' " & _
                    "     WHEN DATEPART(dw, sc_datsca) = 7 THEN '6- sabato' END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN '1900-01-01' ELSE sc_dtsaldato END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1900 ELSE DATEPART(year, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(month, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(day, sc_dtsaldato) END,"
            ' The same breakdown is repeated for sc_dtsaldato into the columns ending in 2, with
            ' the same placeholders when the row has no settlement date.
            sSQL += " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) <= 6 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) > 6 THEN 2 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 1 AND 4 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 5 AND 8 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 9 AND 12 THEN 3 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 1 AND 3 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 4 AND 6 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 7 AND 9 THEN 3 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 10 AND 12 THEN 4 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(wk, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 1 THEN '7- domenica' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 2 THEN '1- lunedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 3 THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 4 THEN '3- mercoledì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 5 THEN '4- giovedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 6 THEN '5- venerdì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 7 THEN '6- sabato' END"
            ' Only the company's rows with a non-null sc_datreg inside the range are read, the
            ' same company and range the delete used.
            sSQL += " FROM scaden WHERE scaden.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                    " AND sc_datreg IS NOT NULL AND sc_datreg BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
                    " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
            Execute(sSQL)

            ' Reached only when both statements complete; failures leave through the catch, so
            ' callers never get False from this method.
            Return True
        Catch ex As Exception
            ' GestError receives the exception, this object, the text of the statement being built
            ' or run, and oApp.InfoError; its result becomes the message of the NTSException
            ' thrown to the caller.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function


    'Scenario generazione scadenzario prov-ecc
    Overridable Function ElaboraSc14(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        ' Rebuilds scenario 14 from two sources: rows of scaden registered in the dttPar range,
        ' and every row of scadenec for the company. Two deletes clear what earlier runs wrote,
        ' then the two inserts add rows back, all four in this order on each call.
        Dim sSQL As String = ""
        Try
            'Cancella dati nuova stampa scadenzario
            sSQL = "DELETE FROM dwarehe WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) + _
                   " AND dw_scenario = 14" + _
                   " AND dw_datini BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
                   " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
            Execute(sSQL)

            ' Scadenec rows are inserted without a date filter and carry sc_progr in dw_coddest2,
            ' which the scaden insert does not set, so this delete clears rows from earlier
            ' scadenec imports whatever their date. A scadenec row whose sc_progr is 0 escapes it
            ' and is removed only by the first delete, when its sc_datdoc lies in the range.
            sSQL = "DELETE FROM dwarehe WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) + _
                   " AND dw_scenario = 14 AND dw_coddest2 <> 0"
            Execute(sSQL)

            'Importa dati regcont
            sSQL = "INSERT INTO dwarehe (codditt, dw_scenario, dw_tipo, dw_colli, dw_valore, dw_valordi, dw_valfatt, dw_vprovv, dw_vprovv2, dw_conto, dw_serie, dw_numdoc, dw_riga, dw_unmis, dw_annotco, dw_integr, dw_datini, dw_datmov, dw_anno, dw_mese, dw_giorno, dw_sem, dw_quad, dw_trim, dw_settim, dw_giosett, dw_datmov2, dw_anno2, dw_mese2, dw_giorno2, dw_sem2, dw_quad2, dw_trim2, dw_settim2, dw_giosett2, dw_tipore, dw_datfin, dw_codcage, dw_codlavo, dw_codpaga, dw_origca, dw_magaz)"
            ' Here the day count runs from sc_datdoc to sc_dtprevip for a 'D' row with sc_tippaga
            ' 1 or 2, otherwise to sc_dtsaldato or, if unsettled, to sc_dtprevip, and ISNULL turns
            ' a missing date into 0 days. Example: document on day 0, sc_dtprevip on day 60,
            ' settled on day 45, sc_importo 200: a 'D' row with sc_tippaga 1 gives 60 and 12000,
            ' an 'A' row gives 45 and 9000. A sc_tippaga outside 1 to 5 leaves dw_unmis NULL, as
            ' the CASE has no ELSE.
            sSQL += " SELECT " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", 14, 'FLF', ISNULL((CASE WHEN (sc_darave = 'D' AND sc_tippaga < 3) THEN DATEDIFF(day, sc_datdoc, sc_dtprevip) " & _
                    " ELSE DATEDIFF(day, sc_datdoc, CASE WHEN sc_dtsaldato IS NULL THEN sc_dtprevip ELSE sc_dtsaldato END) END), 0), " & _
                    "sc_importo, CASE WHEN sc_darave = 'D' THEN sc_importoda ELSE 0 END, CASE WHEN sc_darave = 'A' THEN sc_importoda ELSE 0 END, sc_importoda," & _
                    " ISNULL((CASE WHEN (sc_darave = 'D' AND sc_tippaga < 3) THEN DATEDIFF(day, sc_datdoc, sc_dtprevip) " & _
                    " ELSE DATEDIFF(day, sc_datdoc, CASE WHEN sc_dtsaldato IS NULL THEN sc_dtprevip ELSE sc_dtsaldato END) END), 0) * sc_importo, " & _
                    "sc_conto, sc_alfpar, sc_numpar, sc_numrata, " & _
                    " CASE WHEN sc_tippaga = 1 THEN 'TR' " & _
                    "     WHEN sc_tippaga = 2 THEN 'RB' " & _
                    "     WHEN sc_tippaga = 3 THEN 'RD' " & _
                    "     WHEN sc_tippaga = 4 THEN 'CO' " & _
                    "     WHEN sc_tippaga = 5 THEN 'BB' END, " & _
                    "sc_annpar, sc_integr, sc_datreg,"
            ' In this scenario the first date block, dw_datmov to dw_giosett, is built from
            ' sc_dtprevip, while sc_datsca goes only to dw_datfin at the end of the list.
            sSQL += " CASE WHEN sc_dtprevip IS NULL THEN '1900-01-01' ELSE sc_dtprevip END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1900 ELSE DATEPART(year, sc_dtprevip) END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 ELSE DATEPART(month, sc_dtprevip) END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 ELSE DATEPART(day, sc_dtprevip) END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) <= 6 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) > 6 THEN 2 END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 1 AND 4 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 5 AND 8 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 9 AND 12 THEN 3 END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 1 AND 3 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 4 AND 6 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 7 AND 9 THEN 3 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 10 AND 12 THEN 4 END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 ELSE DATEPART(wk, sc_dtprevip) END,"
            sSQL += " CASE WHEN sc_dtprevip IS NULL THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 1 THEN '7- domenica' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 2 THEN '1- lunedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 3 THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 4 THEN '3- mercoledì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 5 THEN '4- giovedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 6 THEN '5- venerdì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 7 THEN '6- sabato' END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN '1900-01-01' ELSE sc_dtsaldato END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1900 ELSE DATEPART(year, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(month, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(day, sc_dtsaldato) END,"
            ' The trailing items fill dw_tipore with the constant 'C', then dw_datfin, dw_codcage,
            ' dw_codlavo, dw_codpaga, dw_origca and dw_magaz from sc_datsca, sc_codcage,
            ' sc_codbanc, sc_codpaga, sc_darave and sc_codstpg, in that positional order.
            sSQL += " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) <= 6 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) > 6 THEN 2 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 1 AND 4 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 5 AND 8 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 9 AND 12 THEN 3 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 1 AND 3 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 4 AND 6 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 7 AND 9 THEN 3 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 10 AND 12 THEN 4 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(wk, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 1 THEN '7- domenica' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 2 THEN '1- lunedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 3 THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 4 THEN '3- mercoledì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 5 THEN '4- giovedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 6 THEN '5- venerdì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 7 THEN '6- sabato' END, " & _
                    " 'C', sc_datsca, sc_codcage, sc_codbanc, sc_codpaga, sc_darave, sc_codstpg"
            ' Uses the same company and sc_datreg range as the first delete, whose dw_datini test
            ' matches the sc_datreg written here.
            sSQL += " FROM scaden WHERE scaden.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                    " AND sc_datreg IS NOT NULL AND sc_datreg BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
                    " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
            Execute(sSQL)

            'Importa dati regcontec
            ' Ma non tutte le scadenze dei documenti confermati, ma solo quelle delle rate liquidabili e perciò non solo da fatture
            sSQL = "INSERT INTO dwarehe (codditt, dw_scenario, dw_tipo, dw_colli, dw_valore, dw_valordi, dw_valfatt, dw_vprovv, dw_vprovv2, dw_conto, dw_serie, dw_numdoc, dw_riga, dw_unmis, dw_annotco, dw_integr, dw_datini, dw_datmov, dw_anno, dw_mese, dw_giorno, dw_sem, dw_quad, dw_trim, dw_settim, dw_giosett, dw_datmov2, dw_anno2, dw_mese2, dw_giorno2, dw_sem2, dw_quad2, dw_trim2, dw_settim2, dw_giosett2, dw_tipore, dw_datfin, dw_codcage, dw_codlavo, dw_codpaga, dw_origca, dw_magaz, dw_coddest2)"
            ' Same layout as the scaden insert with three differences: the day count has no
            ' ISNULL, so a missing date leaves dw_colli and dw_vprovv2 NULL; dw_datini takes
            ' sc_datdoc rather than sc_datreg; and dw_tipore takes sc_origine, with sc_progr added
            ' as dw_coddest2.
            sSQL += " SELECT " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", 14, 'FLF', CASE WHEN (sc_darave = 'D' AND sc_tippaga < 3) THEN DATEDIFF(day, sc_datdoc, sc_dtprevip) " & _
                    " ELSE DATEDIFF(day, sc_datdoc, CASE WHEN sc_dtsaldato IS NULL THEN sc_dtprevip ELSE sc_dtsaldato END) END, " & _
                    "sc_importo, CASE WHEN sc_darave = 'D' THEN sc_importoda ELSE 0 END, CASE WHEN sc_darave = 'A' THEN sc_importoda ELSE 0 END, sc_importoda," & _
                    " CASE WHEN (sc_darave = 'D' AND sc_tippaga < 3) THEN DATEDIFF(day, sc_datdoc, sc_dtprevip) " & _
                    " ELSE DATEDIFF(day, sc_datdoc, CASE WHEN sc_dtsaldato IS NULL THEN sc_dtprevip ELSE sc_dtsaldato END) END * sc_importo, " & _
                    "sc_conto, sc_alfpar, sc_numpar, sc_numrata, " & _
                    " CASE WHEN sc_tippaga = 1 THEN 'TR' " & _
                    "     WHEN sc_tippaga = 2 THEN 'RB' " & _
                    "     WHEN sc_tippaga = 3 THEN 'RD' " & _
                    "     WHEN sc_tippaga = 4 THEN 'CO' " & _
                    "     WHEN sc_tippaga = 5 THEN 'BB' END, " & _
                    "sc_annpar, sc_integr, sc_datdoc,"
            sSQL += " CASE WHEN sc_dtprevip IS NULL THEN '1900-01-01' ELSE sc_dtprevip END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1900 ELSE DATEPART(year, sc_dtprevip) END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 ELSE DATEPART(month, sc_dtprevip) END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 ELSE DATEPART(day, sc_dtprevip) END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) <= 6 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) > 6 THEN 2 END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 1 AND 4 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 5 AND 8 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 9 AND 12 THEN 3 END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 1 AND 3 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 4 AND 6 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 7 AND 9 THEN 3 " & _
                    "     WHEN DATEPART(mm, sc_dtprevip) BETWEEN 10 AND 12 THEN 4 END," & _
                    " CASE WHEN sc_dtprevip IS NULL THEN 1 ELSE DATEPART(wk, sc_dtprevip) END,"
            sSQL += " CASE WHEN sc_dtprevip IS NULL THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 1 THEN '7- domenica' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 2 THEN '1- lunedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 3 THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 4 THEN '3- mercoledì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 5 THEN '4- giovedì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 6 THEN '5- venerdì' " & _
                    "     WHEN DATEPART(dw, sc_dtprevip) = 7 THEN '6- sabato' END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN '1900-01-01' ELSE sc_dtsaldato END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1900 ELSE DATEPART(year, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(month, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(day, sc_dtsaldato) END,"
            sSQL += " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) <= 6 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) > 6 THEN 2 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 1 AND 4 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 5 AND 8 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 9 AND 12 THEN 3 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 1 AND 3 THEN 1 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 4 AND 6 THEN 2 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 7 AND 9 THEN 3 " & _
                    "     WHEN DATEPART(mm, sc_dtsaldato) BETWEEN 10 AND 12 THEN 4 END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN 1 ELSE DATEPART(wk, sc_dtsaldato) END," & _
                    " CASE WHEN sc_dtsaldato IS NULL THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 1 THEN '7- domenica' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 2 THEN '1- lunedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 3 THEN '2- martedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 4 THEN '3- mercoledì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 5 THEN '4- giovedì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 6 THEN '5- venerdì' " & _
                    "     WHEN DATEPART(dw, sc_dtsaldato) = 7 THEN '6- sabato' END, " & _
                    " sc_origine, sc_datsca, sc_codcage, sc_codbanc, sc_codpaga, sc_darave, sc_codstpg, sc_progr"
            ' No date condition: every scadenec row of the company is copied on each run, which is
            ' why the delete on dw_coddest2 has to precede this insert.
            sSQL += " FROM scadenec WHERE scadenec.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta"))
            Execute(sSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    'Scenario personalizzabile
    Overridable Function ElaboraPers(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        ' Returns True without running any statement; being Overridable, a derived class can
        ' replace it with its own scenario.
        Dim sSQL As String = ""
        Try

            'di esempio non esegue nulla
            Return True
        Catch ex As Exception
            'gest error
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Gates a scenario launch in a fixed order: CheckLancioScDefault must accept it and also sets
    ''' strDadata and strAdata, a launch line is appended to strErr, then CheckLancioSc_ runs the
    ''' scenario's own check. Returns False only when the default check rejects, since
    ''' CheckLancioSc_ returns True or throws.
    ''' </summary>
    Overridable Function CheckLancioSc(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        Dim sSQL As String = ""
        Try
            If Not CheckLancioScDefault(dttPar, dsTabScen) Then Return False


            ' The launch line is added only when bInImport holds exactly the text 0, and it shows
            ' the dates after CheckLancioScDefault may have rewritten them.
            If LeggidttPar(dttPar, "bInImport") = "0" Then
                AccodadttPar(dttPar, "strErr", "Lancio scenario: " & LeggidttPar(dttPar, "strScenarioLancio") & " Da Data: " & LeggidttPar(dttPar, "strDadata") & " A Data: " & LeggidttPar(dttPar, "strAdata") + vbCrLf)
            End If

            If Not CheckLancioSc_(dttPar, dsTabScen) Then Return False

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Decides whether the scenario in strScenarioLancio runs and sets the date range it covers.
    ''' Two paths are tried in turn: the TABSCEN path when bopImpostElab is true, then the print
    ''' path when bopSoloScenario is true; if neither accepts, the result is False. Both flags go
    ''' through CBool, so they must hold text CBool accepts, such as True, False or a number.
    ''' </summary>
    Overridable Function CheckLancioScDefault(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        Dim sSQL As String = ""
        Try

            'elabora senza courier ma lavora sulla variabili del courier
            If CBool(LeggidttPar(dttPar, "bopImpostElab")) Then
                ' The filter appends the scenario code unquoted, so the code is read as a literal
                ' of the filter expression, such as a number, against tb_codscen; only the first
                ' matching row is used.
                Dim dtsScen() As DataRow = dsTabScen.Tables("TABSCEN").Select("tb_codscen = " & LeggidttPar(dttPar, "strScenarioLancio"))
                If dtsScen.Length > 0 Then ' passa per il default solo se c'è lo scenario da elaborare
                    ' Only a tb_elabora of exactly S takes this path; any other value, or no
                    ' matching row, falls through to the bopSoloScenario test.
                    If CLN__STD.NTSCStr(dtsScen(0)("tb_elabora")) = "S" Then
                        'Lancio fornito con il nuovo elabora replica scadenzario
                        ScrividttPar(dttPar, "strDadata", DateAdd(DateInterval.Day, CLN__STD.NTSCInt(dtsScen(0)("tb_da")), Now).ToShortDateString)
                        ' Dates are relative to today: tb_da -30 and tb_a 0 give a range from 30
                        ' days ago to today, written as short date strings in the current culture.
                        ScrividttPar(dttPar, "strAdata", DateAdd(DateInterval.Day, CLN__STD.NTSCInt(dtsScen(0)("tb_a")), Now).ToShortDateString)
                        Return True
                    End If
                End If
            End If

            If CBool(LeggidttPar(dttPar, "bopSoloScenario")) Then
                'Lancio fornito con la nuova stampa
                ScrividttPar(dttPar, "strDadata", LeggidttPar(dttPar, "stredDadata"))
                ' These dates are written even when the comparison below fails, so a False return
                ' can still leave strDadata and strAdata changed.
                ScrividttPar(dttPar, "strAdata", LeggidttPar(dttPar, "stredAdata"))
                ' The scenario runs on this path only when it equals strcbScenario, compared as
                ' plain strings.
                If (LeggidttPar(dttPar, "strScenarioLancio") = LeggidttPar(dttPar, "strcbScenario")) Then

                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
            'gest error
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    Overridable Function CheckLancioSc_(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        Dim sSQL As String = ""
        Dim mtd As System.Reflection.MethodInfo
        Dim methodName As String
        Dim args() As Object
        Try
            ' Finds the per-scenario check by name: scenario code 7 maps to CheckLancioSc_7. A
            ' code with no matching public method is accepted without any check.
            methodName = "CheckLancioSc_" & LeggidttPar(dttPar, "strScenarioLancio")
            mtd = Me.GetType().GetMethod(methodName)
            If Not mtd Is Nothing Then
                ' The argument array must match the signature (String, ByRef DataTable) of the
                ' per-scenario methods, scenario code first.
                args = New Object() {LeggidttPar(dttPar, "strScenarioLancio"), dttPar}
                mtd.Invoke(Me, args)
                ' Invoke copies a ByRef argument's final value back into args, so reading args(1)
                ' picks up a DataTable the check replaced.
                dttPar = CType(args(1), DataTable)
            End If
            ' The invoked check's Boolean is not read; a check such as CheckLancioSc_7 reports
            ' refusal through strErr and bErr in dttPar instead.
            Return True
        Catch ex As Exception
            ' An exception thrown inside the invoked method arrives wrapped in a
            ' TargetInvocationException before it is passed to GestError.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Check for scenario 7, reached through CheckLancioSc_ with the scenario code as strTb_alias:
    ''' it passes when bModuloCI converts to True, otherwise it appends a message naming the
    ''' scenario to strErr and sets bErr to -1.
    ''' </summary>
    Overridable Function CheckLancioSc_7(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            If CBool(LeggidttPar(dttPar, "bModuloCI")) Then Return True
            AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Contabilità analitica" + vbCrLf)
            ScrividttPar(dttPar, "bErr", "-1")
            Return False
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

End Class
