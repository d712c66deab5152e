' Reads and deletes rows of the movusat, prinot, moviva, tabduri, tabusat and tabcauc tables for
' the CLDCGLIQI partial class, which inherits from CLD__BASE. Each method builds one SQL statement
' by concatenating its arguments into the text, with strings passed through CStrSQL and dates
' through CDataSQL. Reads run through OpenRecordset and hand back a DataTable by reference or a
' Decimal, while deletes run through Execute. Every method catches any exception and rethrows it
' as an NTSException built by GestError, which receives the failing SQL text. Return conventions
' differ: some queries return False on an empty result, while others return True and leave the
' emptiness check to the caller.
Imports System.Data.Common

Imports Microsoft.VisualBasic
Imports System

Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Server

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDR
Imports SytaVan.CLE__CLSS
Imports System.Math
Imports SytaVan.CLEF__TOOLS

Partial Public Class CLDCGLIQI
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns a signed total from movusat for one mu_codusat. Rows whose mu_tipmov is 'V' are
    ''' counted only when they fall strictly before stredDatregini, and all other rows are counted
    ''' up to and including stredDatregfin.
    ''' </summary>
    Public Overridable Function GetDATIFromMovusatQ2(ByVal strDitta As String _
                                      , ByVal nCodusat As Integer _
                                      , ByVal stredDatregini As String _
                                      , ByVal stredDatregfin As String _
                                       ) As Decimal
        ' Initialised to an empty string so the Catch block can pass GestError a value even if
        ' building the SQL text throws.
        Dim strSQL As String = ""
        Dim dtrTmp As New DataTable
        Try

            ' Each row contributes mu_importo * mu_segno, negated unless mu_tipmov is 'A' or 'I'.
            ' For example, an 'A' row of 1000 with sign 1 and a 'V' row of 300 with sign 1 give
            ' 1000 - 300 = 700.
            strSQL = "SELECT SUM(mu_importo * mu_segno * CASE WHEN mu_tipmov = 'A' or mu_tipmov = 'I' THEN 1 ELSE -1 END) as COSTO FROM movusat WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND mu_codusat = " & nCodusat _
                        & " AND ((mu_tipmov = 'V' AND mu_datreg < " & CDataSQL(stredDatregini) _
                        & ") OR (mu_tipmov <> 'V' AND mu_datreg <= " & CDataSQL(stredDatregfin) & "))"


            dtrTmp = OpenRecordset(strSQL)

            ' A SUM with no GROUP BY yields one row even when nothing matches, so this branch
            ' covers only a recordset that comes back with no rows at all.
            If dtrTmp.Rows.Count = 0 Then
                Return 0
            End If

            ' When no movement matches, SUM yields NULL rather than zero, and this branch maps
            ' that NULL to 0.
            If dtrTmp.Rows(0).Item("COSTO").Equals(DBNull.Value) Then
                Return 0
            End If

            ' The value is converted before the Finally block clears and disposes the table, so
            ' the returned Decimal does not depend on the table afterwards.
            Return NTSCDec(dtrTmp.Rows(0).Item("COSTO"))

        Catch ex As Exception
            ' The SQL text is passed along so the wrapped error carries the statement that failed.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Runs on every exit path, including the Return statements above. If OpenRecordset
            ' throws, this disposes the table created at declaration; otherwise it disposes the
            ' recordset that replaced it.
            dtrTmp.Clear()
            dtrTmp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills dttOut with one row per mu_tipmov for a mu_codusat, joined to its tabusat row. Returns
    ''' True even when the result is empty, so callers must check Rows.Count.
    ''' </summary>
    Public Overridable Function GetDATIFromMovusatQ3(ByVal strDitta As String _
                                 , ByVal nCodusat As Integer _
                                 , ByRef dttOut As DataTable _
                                  ) As Boolean
        Dim strSQL As String = ""

        Try


            ' Rows appear only when the tabusat row has tb_ceduto = 'S'. Grouping by mu_tipmov
            ' gives each type's latest mu_datreg plus the minimum tb_desusat. Sorting descending
            ' puts, for example, 'V' ahead of 'A'.
            strSQL = "SELECT max(mu_datreg) as xx_datreg, mu_tipmov, min(tb_desusat) as xx_descr " _
                            & " FROM movusat INNER JOIN tabusat ON movusat.codditt = tabusat.codditt AND movusat.mu_codusat = tabusat.tb_codusat  WHERE movusat.codditt = " & CStrSQL(strDitta) _
                            & " AND mu_codusat = " & nCodusat _
                            & " AND tb_ceduto = 'S'" _
                            & " GROUP BY mu_tipmov " _
                            & " ORDER BY mu_tipmov DESC"

            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Deletes the prinot rows for one causale and one registration date that carry pn_opnome
    ''' 'BSCGLIQI', restricted by pn_alfdoc. GetDATIFromPrinotQ8 uses the same pn_opnome tag,
    ''' causale and date filter when it reads registrations.
    ''' </summary>
    Public Overridable Function DeletePrinotQ1(ByVal strDitta As String _
                                  , ByVal nCausale As Integer _
                                  , ByVal strDatreg As String _
                                     , ByVal strMentriinput As String _
                               ) As Boolean
        Dim strSQL As String = ""
        Try

            ' pn_alfdoc is matched to 'A' only when strMentriinput is exactly "A"; any other
            ' value, such as "B" or an empty string, matches a single space. IIf returns Object,
            ' hence the ToString before CStrSQL.
            strSQL = "DELETE FROM prinot WHERE codditt = " & CStrSQL(strDitta) _
                                & " AND pn_causale = " & nCausale _
                                & " AND pn_datreg = " & CDataSQL(strDatreg) _
                                & " AND pn_alfdoc = " & CStrSQL(IIf(strMentriinput = "A", "A", " ").ToString()) _
                                & " AND pn_opnome = 'BSCGLIQI'"

            ' The affected-row count is not inspected, so deleting zero rows still returns True.
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Deletes every prinot row of one registration, identified by causale, registration date and
    ''' pn_numreg. Every line of that registration is removed, not only one pn_riga.
    ''' </summary>
    Public Overridable Function DeletePrinotQ2(ByVal strDitta As String _
                                  , ByVal nCausale As Integer _
                                  , ByVal strDatreg As String _
                                  , ByVal lNumreg As Integer _
                               ) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM prinot WHERE codditt = " & CStrSQL(strDitta) _
                                & " AND pn_causale = " & nCausale _
                                & " AND pn_datreg = " & CDataSQL(strDatreg) _
                                & " AND pn_numreg = " & lNumreg.ToString()

            ' As with DeletePrinotQ1, True is returned whether or not any row matched.
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Pairs each prinot registration whose causale has tb_tipmov 'X' with every registration whose
    ''' causale has tb_tipmov 'O' on the same pn_conto and the same pn_annpar, pn_alfpar and
    ''' pn_numpar. Returns False when no pair exists.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ1(ByVal strDitta As String _
                                      , ByVal strDtini As String _
                                       , ByVal strDtfin As String _
                                        , ByRef dttTmp As DataTable _
                                       ) As Boolean
        Dim strSQL As String = ""

        Try

            ' The date range, which is inclusive at both ends through BETWEEN, applies only to the
            ' 'X' side, so an 'O' registration outside the range is still paired. Grouping on
            ' every selected column collapses the repeated rows that multi-line registrations
            ' would otherwise produce into one row per distinct pair.
            strSQL = "SELECT prinot.pn_datreg as datregpag, prinot.pn_numreg as numregpag, prinot.pn_causale as causalepag, prinot.pn_conto, prinot.pn_annpar, prinot.pn_alfpar, prinot.pn_numpar, pnf.pn_datreg as datregft, pnf.pn_numreg as numregft, pnf.pn_causale as causaleft" _
                            & " FROM (((prinot INNER JOIN tabcauc on prinot.pn_causale = tabcauc.tb_codcauc)" _
                            & " INNER JOIN prinot as pnf on prinot.codditt = pnf.codditt" _
                                                                & " AND prinot.pn_conto = pnf.pn_conto" _
                                                                & " AND prinot.pn_annpar = pnf.pn_annpar" _
                                                                & " AND prinot.pn_alfpar = pnf.pn_alfpar" _
                                                                & " AND prinot.pn_numpar = pnf.pn_numpar)" _
                            & " INNER JOIN tabcauc as tbf on pnf.pn_causale = tbf.tb_codcauc)" _
                            & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                                & " AND tabcauc.tb_tipmov = 'X'" _
                                & " AND tbf.tb_tipmov = 'O'" _
                                & " AND prinot.pn_datreg BETWEEN " & CDataSQL(strDtini) & " AND " & CDataSQL(strDtfin) _
                            & " GROUP BY prinot.pn_datreg, prinot.pn_numreg, prinot.pn_causale, prinot.pn_conto, prinot.pn_annpar, prinot.pn_alfpar, prinot.pn_numpar, pnf.pn_datreg, pnf.pn_numreg, pnf.pn_causale"

            dttTmp = OpenRecordset(strSQL)

            ' An empty result returns False, but dttTmp is still assigned the empty table.
            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Finds prinot rows in the date range whose pn_ieddatregr and pn_iednumregr point to a
    ''' registration of the same codditt that has no prinot row at all.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ2(ByVal strDitta As String _
                                          , ByVal strDtini As String _
                                           , ByVal strDtfin As String _
                                            , ByRef dttTmp As DataTable _
                                           ) As Boolean
        Dim strSQL As String = ""

        Try


            ' The left join combined with "pnf.pn_numreg is null" keeps only rows without a match.
            ' Rows with pn_iednumregr = 0 and rows that refer to their own registration are
            ' excluded first. There is no GROUP BY, so a registration with several qualifying
            ' lines yields several rows.
            strSQL = "SELECT prinot.pn_datreg as datapag, prinot.pn_numreg as numpag, prinot.pn_causale, prinot.pn_conto as clifor, prinot.pn_ieddatregr as datregfattura_orig, prinot.pn_iednumregr as numregfattura_orig" _
                            & " FROM prinot left join prinot as pnf" _
                                & " on prinot.codditt = pnf.codditt" _
                                & " AND prinot.pn_ieddatregr = pnf.pn_datreg" _
                                & " and prinot.pn_iednumregr = pnf.pn_numreg" _
                            & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                                & " AND prinot.pn_iednumregr <> 0" _
                                & " AND not (prinot.pn_datreg = prinot.pn_ieddatregr and prinot.pn_numreg = prinot.pn_iednumregr)" _
                                & " AND pnf.pn_numreg is null" _
                                & " AND prinot.pn_datreg BETWEEN " & CDataSQL(strDtini) & " AND " & CDataSQL(strDtfin)


            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns prinot rows in the date range that refer, through the pn_ied triple, to moviva rows
    ''' with mi_tipoivaed 'F' and the given mi_integr. Those moviva rows must sit on a tabduri
    ''' register of year nAnno and activity nCodatti. Only causali with a blank tb_tipreg are
    ''' included.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ3(ByVal strDitta As String _
                                          , ByVal strPnint As String _
                                          , ByVal nCodatti As Integer _
                                           , ByVal strDtini As String _
                                           , ByVal strDtfin As String _
                                           , ByVal nAnno As Integer _
                                            , ByRef dttTmp As DataTable _
                                           ) As Boolean
        Dim strSQL As String = ""
        Try


            ' EscludiRegIvaVendite's text is spliced between two AND conditions, so it must be
            ' empty or a complete clause beginning with AND. The last condition keeps a row of
            ' another registration in every case. It keeps a row of the referenced registration
            ' itself only when it points at riga 1 from a later riga: riga 3 pointing at riga 1 of
            ' its own registration passes, while riga 1 pointing at itself does not.
            strSQL = "SELECT pn_datreg, pn_numreg, pn_conto, pn_riga, pn_importo AS PAGATO, pn_ieddatregr, pn_iednumregr, pn_iedrigaregr" _
                                & " FROM ((prinot inner join moviva ON prinot.pn_ieddatregr = moviva.mi_ieddatregr AND prinot.pn_iednumregr = moviva.mi_iednumregr AND prinot.pn_iedrigaregr = moviva.mi_iedrigaregr)" _
                                & " INNER JOIN tabduri ON moviva.codditt = tabduri.codditt AND moviva.mi_tregiva=tabduri.tb_utipreg AND moviva.mi_nregiva=tabduri.tb_unumreg)" _
                                & " INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" _
                            & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                                & " AND mi_integr = " & CStrSQL(strPnint) _
                                & " AND tb_ucodatti = " & nCodatti _
                                & " AND mi_tipoivaed = 'F'" _
                                & " AND tb_tipreg = ' '" _
                                & EscludiRegIvaVendite() _
                                & " AND pn_datreg BETWEEN " & CDataSQL(strDtini) & " AND " & CDataSQL(strDtfin) _
                                & " AND ((pn_iedrigaregr = 1 AND pn_riga > 1) OR (NOT(pn_datreg = pn_ieddatregr AND pn_numreg = pn_iednumregr)))" _
                                & " AND tabduri.tb_anno = " & nAnno _
                            & " GROUP BY pn_datreg, pn_numreg, pn_conto, pn_riga, pn_importo, pn_ieddatregr, pn_iednumregr, pn_iedrigaregr" _
                            & " ORDER BY pn_datreg, pn_numreg, pn_conto, pn_riga"

            ' Ordering by date, number, conto and riga gives the same sequence that
            ' GetDATIFromPrinotQ4 uses to decide which rows came earlier.
            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Computes in RESIDUO the sum of pn_importo of prinot rows that refer to the same pn_ied
    ''' triple and pn_integr as the current row and that precede it. Rows whose causale has a
    ''' non-blank tb_tipreg are also counted up to strDtfin.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ4(ByVal strDitta As String _
                                      , ByVal strPnint As String _
                                      , ByVal strIeddatregr As String _
                                      , ByVal lIednumregr As Integer _
                                       , ByVal lIedrigaregr As Integer _
                                        , ByVal strDatreg As String _
                                        , ByVal lNumreg As Integer _
                                        , ByVal lRiga As Integer _
                                       , ByVal strDtfin As String _
                                        , ByRef dttTmp As DataTable _
                                       ) As Boolean
        Dim strSQL As String = ""
        Try


            ' The current row is (strDatreg, lNumreg, lRiga), compared in that order. For a
            ' current row (d, 7, 2), rows (earlier date, any), (d, 5, any) and (d, 7, 1) are
            ' summed, while (d, 7, 2) and (d, 8, 1) are not, unless their causale has a non-blank
            ' tb_tipreg and a date on or before strDtfin.
            strSQL = "SELECT sum(pn_importo) as RESIDUO" _
                            & " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" _
                            & " WHERE codditt = " & CStrSQL(strDitta) _
                                & " AND pn_integr = " & CStrSQL(strPnint) _
                                & " AND pn_ieddatregr = " & CDataSQL(strIeddatregr) _
                                & " AND pn_iednumregr = " & lIednumregr _
                                & " AND pn_iedrigaregr = " & lIedrigaregr _
                                    & " AND ((tb_tipreg <> ' ' AND pn_datreg <= " & CDataSQL(strDtfin) _
                                         & ") OR (pn_datreg < " & CDataSQL(strDatreg) _
                                            & ")  OR (pn_datreg = " & CDataSQL(strDatreg) & " AND pn_numreg < " & lNumreg _
                                            & ")  OR (pn_datreg = " & CDataSQL(strDatreg) & " AND pn_numreg = " & lNumreg & " AND pn_riga < " & lRiga _
                                        & "))"

            dttTmp = OpenRecordset(strSQL)

            ' A SUM with no GROUP BY returns one row even when nothing matches, so this normally
            ' returns True. When no row is summed, RESIDUO is DBNull and the caller must handle
            ' it.
            If dttTmp.Rows.Count = 0 Then Return False
            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns whole prinot rows, plus tabcauc.tb_tipmov, whose causale has tb_tipmov 'Q' and
    ''' pn_partite 'S' in the inclusive date range for the given pn_integr. Rows are ordered by
    ''' date, number and riga.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ5(ByVal strDitta As String _
                                       , ByVal strPnint As String _
                                       , ByVal strDatRegIni As String _
                                        , ByVal strDatRegFin As String _
                                         , ByRef dttTmp As DataTable _
                                      ) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT prinot.*, tabcauc.tb_tipmov FROM prinot" _
                           & " INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" _
                           & " WHERE prinot.codditt  = " & CStrSQL(strDitta) _
                               & " AND (tb_tipmov = 'Q' AND pn_partite = 'S')" _
                               & " AND pn_datreg BETWEEN " & CDataSQL(strDatRegIni) & " AND " & CDataSQL(strDatRegFin) _
                               & " AND pn_integr = " & CStrSQL(strPnint) _
                           & " ORDER BY pn_datreg, pn_numreg, pn_riga"


            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Uses pn_conto, pn_annpar, pn_numpar and pn_alfpar of dtrP, the columns a row from
    ''' GetDATIFromPrinotQ1 or GetDATIFromPrinotQ5 carries. They are matched against pn_contocf and
    ''' the partita fields of 'O' registrations on IVA registers 'V', 'C' or 'A' that belong to
    ''' tabduri year nAnno and activity nLcodatti.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ6(ByVal strDitta As String _
                                                , ByVal nAnno As Integer _
                                                , ByVal nLcodatti As Integer _
                                                , ByVal dtrP As DataRow _
                                                , ByRef dttTmp As DataTable _
                                               ) As Boolean
        Dim strSQL As String = ""

        Try


            ' dtrP's pn_conto is compared with pn_contocf, not pn_conto. Because pn_riga and
            ' pn_imponib are among the grouping columns, each group is normally a single prinot
            ' line: impiva is its pn_importo, and totdoc is pn_imponib + pn_importo, for example
            ' 100 + 22 = 122.
            strSQL = "SELECT Sum(pn_importo) As impiva, Sum(pn_imponib + pn_importo) As totdoc, max(pn_tregiva) as tregiva, pn_datreg, pn_numreg, pn_riga, pn_numdoc, pn_alfdoc, pn_datdoc," _
                                    & " pn_numpro, pn_conto, pn_codiva, pn_causale, pn_tregiva, pn_nregiva, pn_darave, pn_aliqiva, pn_imponib, pn_contocf" _
                                & " FROM (prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc)" _
                                & " INNER JOIN tabduri ON prinot.codditt = tabduri.codditt" _
                                    & " AND prinot.pn_tregiva = tabduri.tb_utipreg" _
                                    & " AND prinot.pn_nregiva = tabduri.tb_unumreg" _
                                & " WHERE pn_contocf = " & NTSCInt(dtrP.Item("pn_conto")) _
                                    & " AND pn_annpar = " & NTSCInt(dtrP.Item("pn_annpar")) _
                                    & " AND pn_numpar = " & NTSCInt(dtrP.Item("pn_numpar")) _
                                    & " AND pn_alfpar = " & CStrSQL(NTSCStr(dtrP.Item("pn_alfpar"))) _
                                    & " AND tb_tipmov = 'O'" _
                                    & " AND (pn_tregiva = 'V' OR pn_tregiva = 'C' OR pn_tregiva = 'A')" _
                                    & " AND prinot.codditt = " & CStrSQL(strDitta) _
                                    & " AND tabduri.tb_anno = " & nAnno _
                                    & " AND tabduri.tb_ucodatti = " & nLcodatti _
                             & " GROUP BY pn_datreg, pn_numreg, pn_riga, pn_numdoc, pn_alfdoc, pn_datdoc," _
                                        & " pn_numpro, pn_conto, pn_codiva, pn_causale, pn_tregiva, pn_nregiva, pn_darave, pn_aliqiva, pn_imponib, pn_contocf"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Same partita match as GetDATIFromPrinotQ6, but without the tabduri year and activity filter.
    ''' The grouping omits pn_riga, pn_codiva, pn_aliqiva and pn_imponib, so amounts are summed
    ''' across the lines of each registration. Returns True even when empty.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ7(ByVal strDitta As String _
                                        , ByVal dtrP As DataRow _
                                        , ByRef dttTmp As DataTable _
                                       ) As Boolean
        Dim strSQL As String = ""

        Try
            ' Lines with a non-zero pn_indetr count only their complement toward impiva. With
            ' pn_importo 220 and pn_indetr 40, 220 - 220 / 100 * 40 = 132 is added; with pn_indetr
            ' 0, the full 220 is added.
            strSQL = "SELECT Sum(CASE WHEN pn_indetr = 0 THEN pn_importo" _
                                    & " ELSE (pn_importo - (pn_importo / 100 * pn_indetr)) END) As impiva, Sum(pn_imponib + pn_importo) As totdoc, max(pn_tregiva) as tregiva, pn_datreg, pn_numreg, pn_numdoc, pn_alfdoc, pn_datdoc," _
                                    & " pn_numpro, pn_conto, pn_causale, pn_tregiva, pn_nregiva, pn_darave" _
                                & " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" _
                                & " WHERE pn_contocf = " & NTSCInt(dtrP.Item("pn_conto")) _
                                    & " AND pn_annpar = " & NTSCInt(dtrP.Item("pn_annpar")) _
                                    & " AND pn_numpar = " & NTSCInt(dtrP.Item("pn_numpar")) _
                                    & " AND pn_alfpar = " & CStrSQL(NTSCStr(dtrP.Item("pn_alfpar"))) _
                                    & " AND tb_tipmov = 'O'" _
                                    & " AND (pn_tregiva = 'V' OR pn_tregiva = 'C' OR pn_tregiva = 'A')" _
                                    & " AND codditt = " & CStrSQL(strDitta) _
                             & " GROUP BY pn_datreg, pn_numreg, pn_numdoc, pn_alfdoc, pn_datdoc," _
                             & " pn_numpro, pn_conto, pn_causale, pn_tregiva, pn_nregiva, pn_darave ORDER BY pn_datreg, pn_numreg"


            dttTmp = OpenRecordset(strSQL)
            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Lists each distinct registration (pn_datreg, pn_numreg) tagged with pn_opnome 'BSCGLIQI' for
    ''' one causale and date, the same filter DeletePrinotQ1 uses apart from pn_alfdoc. Returns True
    ''' even when nothing matches.
    ''' </summary>
    Public Overridable Function GetDATIFromPrinotQ8(ByVal strDitta As String _
                                      , ByVal nCausale As Integer _
                                      , ByVal strDatreg As String _
                                      , ByRef dttTmp As DataTable _
                                     ) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT pn_datreg, pn_numreg FROM prinot" _
                            & " WHERE codditt = " & CStrSQL(strDitta) _
                                & " AND pn_causale = " & nCausale _
                                & " AND pn_datreg = " & CDataSQL(strDatreg) _
                                & " AND pn_opnome = 'BSCGLIQI'" _
                             & " GROUP BY pn_datreg, pn_numreg" _
                             & " ORDER BY pn_datreg, pn_numreg"


            dttTmp = OpenRecordset(strSQL)
            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Finds registrations for one causale on pn_conto lConto whose registration date and pn_datdoc
    ''' both equal strDatreg. Each registration collapses to one row with the maximum pn_numpro and
    ''' the tabduri values linked to it.
    ''' </summary>
    Public Overridable Function GetRegPrinotErario(ByVal strDitta As String _
                                    , ByVal nCausale As Integer _
                                    , ByVal strDatreg As String _
                                    , ByVal lConto As Integer _
                                     , ByRef dttTmp As DataTable _
                                      ) As Boolean
        Dim strSQL As String = ""

        Try

            ' The tabduri match needs the same register number and type, and tb_anno equal to the
            ' year of pn_dtcomiva. Because the join is a LEFT JOIN, registrations without such a
            ' tabduri row are still returned, with NULL tb_udatreg and tb_unumreg. MAX also lets
            ' the non-grouped columns appear in the output.
            strSQL = "SELECT pn_datreg, pn_numreg, max(pn_numpro) as pn_numpro, " _
                        & " max(tabduri.tb_udatreg) as tb_udatreg, max(tabduri.tb_unumreg) as tb_unumreg " _
                        & " FROM prinot LEFT JOIN tabduri ON prinot.codditt = tabduri.codditt" _
                        & " AND tabduri.tb_unumreg = prinot.pn_nregiva " _
                        & " AND tabduri.tb_anno = year(prinot.pn_dtcomiva)" _
                        & " AND tabduri.tb_utipreg = prinot.pn_tregiva" _
                        & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                            & " AND pn_causale = " & nCausale _
                            & " AND pn_datreg = " & CDataSQL(strDatreg) _
                            & " AND pn_datdoc = " & CDataSQL(strDatreg) _
                            & " AND pn_conto = " & lConto _
                        & " GROUP BY pn_datreg, pn_numreg ORDER BY pn_datreg, pn_numreg"

            ' Returns True regardless of row count, so an empty dttTmp means no matching
            ' registration exists.
            dttTmp = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


End Class
