' Read and write access to company VAT data: four GetDATIFrom... readers and one writer,
' AggiornaTablipe. Each reader concatenates its filter values into a SQL string, escaping them
' with CStrSQL, CDataSQL or CDblSQL. It runs the string through OpenRecordset, hands the table
' back through the ByRef DataTable argument, and returns True only when that table has rows.
' AggiornaTablipe runs the INSERT or UPDATE it builds through Execute. Every method keeps its SQL
' in a local that the Catch block passes to GestError, so errors reach callers as NTSException. No
' method keeps state between calls, so they can be called in any order.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__FRAMEWORK
Imports SytaVan.CLDCVARIAB


Partial Public Class CLDCGLIQI
    Inherits CLD__BASE

    ''' <summary>
    ''' Reads the fiscal year containing strDatfin, with the flat-rate settings joined from tabdfor.
    ''' </summary>
    Public Overridable Function GetDATIFromTabdforQ1(ByVal strDitta As String, ByVal strDatfin As String, ByRef dttTmp As DataTable) As Boolean
        ' Declared before Try so the Catch block below can still read it.
        Dim strSQL As String = ""
        Try
            ' The date must fall between tb_dtineser and tb_dtfieser, both ends included. For a
            ' year running 1 Jan to 31 Dec, a strDatfin of 31 Dec still matches because of the >=
            ' test. The LEFT JOIN keeps the fiscal-year row when tb_forfctre has no match in
            ' tabdfor; tb_pecforf and tb_desdfor then come back NULL. If several fiscal years
            ' contain the date, the ORDER BY puts the lowest tb_codesco first. Within one year the
            ' higher tb_forfflge and tb_forfctre values come first.
            strSQL = "SELECT tb_forfflge, tb_forfctre, tb_pecforf, tb_desdfor" & _
                     " FROM tabesco LEFT JOIN tabdfor ON tabesco.tb_forfctre = tabdfor.tb_coddfor" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tb_dtfieser >= " & CDataSQL(strDatfin) & _
                     " AND tb_dtineser <= " & CDataSQL(strDatfin) & _
                     " ORDER BY tb_codesco, tb_forfflge DESC, tb_forfctre DESC"
            ' Assigning to the ByRef parameter lets the caller use the rows even when the function
            ' returns False.
            dttTmp = OpenRecordset(strSQL)
            ' On no rows the function returns False, but dttTmp still receives the empty table,
            ' never Nothing.
            If dttTmp.Rows.Count = 0 Then GetDATIFromTabdforQ1 = False : Exit Function
            ' True here means at least one row was found.
            GetDATIFromTabdforQ1 = True
        Catch ex As Exception
            ' strSQL starts as "" so the error handler always gets a string, even if the failure
            ' happens before the query is built.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' All columns of the receipt registers (tb_utipreg = 'C') for one activity and year.
    ''' </summary>
    Public Overridable Function GetDATIFromTabduriQ1(ByVal strDitta As String, ByVal nLcodatti As Integer, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
        ' Holds the text of the query so a failure can be reported with it.
        Dim strSQL As String = ""
        Try
            ' nLcodatti and nAnno are Integers, so they go into the SQL unquoted. Only the company
            ' code needs CStrSQL. The 'C' filter is a fixed literal, so callers cannot ask for
            ' other register types.
            strSQL = "SELECT * FROM tabduri" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tb_ucodatti = " & nLcodatti & _
                     " AND tb_anno = " & nAnno & _
                     " AND tb_utipreg = 'C'"
            ' Returns every tabduri column, so callers read fields by name from the row.
            dttTmp = OpenRecordset(strSQL)
            ' An activity or year with no receipt registers gives False. The empty table still
            ' reaches the caller, as in GetDATIFromTabdforQ1.
            If dttTmp.Rows.Count = 0 Then GetDATIFromTabduriQ1 = False : Exit Function
            GetDATIFromTabduriQ1 = True
        Catch ex As Exception
            ' Rethrows as NTSException built by GestError, which also receives the failing SQL
            ' text and oApp.InfoError.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sums taxable amount and tax per VAT code for one ttprovent record (by instid). Only receipt
    ''' registers ('C') of the given activity and year that are flagged for ventilation count. There
    ''' is one result row per tt_codiva, tt_desiva, tt_aliq group.
    ''' </summary>
    Public Overridable Function GetDATIFromTabduriQ2(ByVal strDitta As String, ByVal lIITTProvent As Integer, ByVal nLcodatti As Integer, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
        ' Kept outside Try so its value is available in the Catch block.
        Dim strSQL As String = ""
        Try
            ' tabatti is joined on company, activity code and year, and ttprovent on company and
            ' tt_nregcor = tb_unumreg. Only ventilated receipt registers of one activity can
            ' therefore feed the sums. For example, two ttprovent lines with the same tt_codiva,
            ' tt_desiva and tt_aliq and tt_imponper of 100 and 50 give one row with sommaimpon
            ' 150. A line that differs only in tt_desiva becomes a separate row.
            strSQL = "SELECT sum(tt_imponper) as sommaimpon, sum(tt_imposper) as sommaimpos, tt_codiva, tt_desiva, tt_aliq" & _
                     " FROM (tabduri INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno)" & _
                     " INNER JOIN ttprovent ON ttprovent.codditt = tabduri.codditt AND ttprovent.tt_nregcor = tabduri.tb_unumreg" & _
                     " WHERE ttprovent.codditt = " & CStrSQL(strDitta) & _
                     " AND ttprovent.instid = " & lIITTProvent & _
                     " AND tabduri.tb_anno = " & nAnno & _
                     " AND tabduri.tb_utipreg = 'C' AND tb_ventilcorr = 'S' AND tabatti.tb_codatti = " & nLcodatti & _
                     " GROUP BY tt_codiva, tt_desiva, tt_aliq"
            ' Each result row has five columns: the two sums plus the three grouping columns.
            dttTmp = OpenRecordset(strSQL)
            ' False means no ventilated line of this ttprovent record matched the activity and
            ' year. An empty table still comes back.
            If dttTmp.Rows.Count = 0 Then GetDATIFromTabduriQ2 = False : Exit Function
            ' Reached only when at least one VAT group was produced.
            GetDATIFromTabduriQ2 = True
        Catch ex As Exception
            ' Any SQL or conversion failure surfaces as NTSException; the function never returns
            ' False for an error.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Registration dates and numbers of ventilated receipt registers for the year, newest first,
    ''' so row 0 holds the latest tb_udatreg.
    ''' </summary>
    Public Overridable Function GetDATIFromTabduriQ3(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        ' The string begins empty so GestError always gets text.
        Dim strSQL As String = ""
        Try
            ' The value "A" drops the tb_atmentri filter and keeps all rows; any other value adds
            ' an equality test on it. For example, "M" appends " AND tb_atmentri = " plus
            ' CStrSQL("M"). IIf evaluates both branches and returns Object, which is why .ToString
            ' is needed before concatenation.
            strSQL = "SELECT tb_udatreg, tb_unureg FROM tabduri" & _
                     " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno" & _
                     " WHERE tabatti.codditt = " & CStrSQL(strDitta) & _
                     " AND tb_utipreg = 'C'" & _
                     " AND tabduri.tb_anno = " & nAnno & _
                     IIf(strMentriinput <> "A", " AND tb_atmentri = " & CStrSQL(strMentriinput), "").ToString & _
                     " AND tb_ventilcorr = 'S' " & _
                     " ORDER BY tb_udatreg DESC"
            ' Only two columns are returned. Callers wanting the latest date read row 0, thanks to
            ' the DESC ordering.
            dttTmp = OpenRecordset(strSQL)
            ' False when the year has no ventilated receipt registers for the chosen tb_atmentri
            ' value.
            If dttTmp.Rows.Count = 0 Then GetDATIFromTabduriQ3 = False : Exit Function
            ' True guarantees row 0 exists, so callers may read it without checking Count.
            GetDATIFromTabduriQ3 = True
        Catch ex As Exception
            ' Errors are wrapped together with the SQL that was being run.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the fiscal year code and accounting type for the fiscal year that contains
    ''' stredDatregfin. The bounds are inclusive on both ends.
    ''' </summary>
    Public Overridable Function GetDATIFromTabescoQ1(ByVal strDitta As String, ByVal stredDatregfin As String, ByRef dttTmp As DataTable) As Boolean
        ' Declared outside the Try block so the handler can pass it on.
        Dim strSQL As String = ""
        Try
            ' The same inclusive date test as GetDATIFromTabdforQ1, but without the tabdfor join.
            ' There is no ORDER BY, so if several fiscal years contain the date, SQL does not fix
            ' which one comes first.
            strSQL = "SELECT tb_codesco, tb_aztipcont" & _
                     " FROM tabesco" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tb_dtineser <= " & CDataSQL(stredDatregfin) & _
                     " AND tb_dtfieser >= " & CDataSQL(stredDatregfin)
            ' The table is returned through the ByRef argument whatever the row count.
            dttTmp = OpenRecordset(strSQL)
            ' False when no fiscal year covers the date, for example a date before the first year
            ' is defined.
            If dttTmp.Rows.Count = 0 Then GetDATIFromTabescoQ1 = False : Exit Function
            ' True means at least one fiscal year contains the date.
            GetDATIFromTabescoQ1 = True
        Catch ex As Exception
            ' Failures are not swallowed; they are rethrown as NTSException.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '**************************************************************
    ' Procedura che si occupa di riempire la tabella TABLIPE con i
    ' dati di uno specifico MESE
    '**************************************************************

    Public Overridable Function AggiornaTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal bTablipeNuovo As Boolean, ByVal bTablipeAttZero As Boolean, ByVal nMese As Integer, ByVal dttTablipe As DataTable) As Boolean
        ' Holds the last statement built, so an error in the second Execute is reported with the
        ' flag UPDATE, not the row write.
        Dim strSQL As String = ""
        Try
            ' Only the first row of dttTablipe is written. An empty table raises an error, which
            ' the Catch below rethrows as NTSException.
            With dttTablipe.Rows(0)
                ' The caller decides between INSERT and UPDATE. An UPDATE whose WHERE matches no
                ' row changes nothing in the database.
                If bTablipeNuovo = True Then
                    ' The column list and the VALUES list must stay in the same order, one value
                    ' per column. A new field has to be added to both, and to the UPDATE branch.
                    ' Amounts pass through NTSCDec then CDblSQL, counters through NTSCInt, and the
                    ' payment date through NTSCStr then CDataSQL. Text columns go through CStrSQL
                    ' directly.
                    strSQL = "INSERT INTO tablipe (codditt, tb_lipeanno, tb_lipemese, tb_lipecodatti, tb_lpmentri" & _
                             ", tb_versimpo, tb_versdata, tb_versazcr, tb_versdipe, tb_versazie" & _
                             ", tb_totivadov, tb_totivaded, tb_totivadovnoint, tb_totivadednoint" & _
                             ", tb_credebpre, tb_interessi, tb_altriimpo, tb_ivadavers, tb_totivaindes" & _
                             ", tb_acdicembre" & _
                             ", tb_totivsosp, tb_totivincs, tb_totivsospacq, tb_totivincsacq, tb_prodef, tb_crepreccomp" & _
                             ", tb_ivanoregsiliqi, tb_ivasiregnoliqi, tb_debnoverslp, tb_credeccvlp, tb_crecosbu" & _
                             ", tb_crecos74t, tb_imponcorvent, tb_imposcorvent, tb_ivadiffvent, tb_aliqesendef, tb_totivaindesprec" & _
                             ", tb_74tbaselorda, tb_74timponib, tb_74timposta" & _
                             ", tb_ivaacredi, tb_tipoimp, " & _
                             " tb_ivaautoue, tb_darielab, tb_fill1val, tb_fill2val, tb_fill3val) " & _
                             "VALUES (" & _
                             CStrSQL(.Item("codditt")) & ", " & _
                             NTSCInt(.Item("tb_lipeanno")) & ", " & NTSCInt(.Item("tb_lipemese")) & ", " & NTSCInt(.Item("tb_lipecodatti")) & ", " & _
                             CStrSQL(.Item("tb_lpmentri")) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_versimpo"))) & ", " & _
                             CDataSQL(NTSCStr(.Item("tb_versdata"))) & ", " & _
                             CStrSQL(.Item("tb_versazcr")) & ", " & NTSCInt(.Item("tb_versdipe")) & ", " & NTSCInt(.Item("tb_versazie")) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivadov"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivaded"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivadovnoint"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivadednoint"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_credebpre"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_interessi"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_altriimpo"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_ivadavers"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivaindes"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_acdicembre"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivsosp"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivincs"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivsospacq"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivincsacq"))) & ", " & _
                             CStrSQL(.Item("tb_prodef")) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_crepreccomp"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_ivanoregsiliqi"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_ivasiregnoliqi"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_debnoverslp"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_credeccvlp"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_crecosbu"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_crecos74t"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_imponcorvent"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_imposcorvent"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_ivadiffvent"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_aliqesendef"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_totivaindesprec"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_74tbaselorda"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_74timponib"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_74timposta"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_ivaacredi"))) & ", " & _
                             CStrSQL(.Item("tb_tipoimp")) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_ivaautoue"))) & ", " & _
                             CStrSQL(.Item("tb_darielab")) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_fill1val"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_fill2val"))) & ", " & _
                             CDblSQL(NTSCDec(.Item("tb_fill3val"))) & ")"
                Else
                    ' The update leaves the key columns (codditt, year, month, activity,
                    ' tb_lpmentri) unchanged.
                    strSQL = "UPDATE tablipe" & _
                             " SET tb_versimpo = " & CDblSQL(NTSCDec(.Item("tb_versimpo"))) & _
                             ", tb_versdata = " & CDataSQL(NTSCStr(.Item("tb_versdata"))) & _
                             ", tb_versazcr = " & CStrSQL(NTSCStr(.Item("tb_versazcr"))) & _
                             ", tb_versdipe = " & NTSCInt(.Item("tb_versdipe")) & _
                             ", tb_versazie = " & NTSCInt(.Item("tb_versazie")) & _
                             ", tb_totivadov = " & CDblSQL(NTSCDec(.Item("tb_totivadov"))) & _
                             ", tb_totivaded = " & CDblSQL(NTSCDec(.Item("tb_totivaded"))) & _
                             ", tb_totivadovnoint = " & CDblSQL(NTSCDec(.Item("tb_totivadovnoint"))) & _
                             ", tb_totivadednoint = " & CDblSQL(NTSCDec(.Item("tb_totivadednoint"))) & _
                             ", tb_credebpre = " & CDblSQL(NTSCDec(.Item("tb_credebpre"))) & _
                             ", tb_interessi = " & CDblSQL(NTSCDec(.Item("tb_interessi"))) & _
                             ", tb_altriimpo = " & CDblSQL(NTSCDec(.Item("tb_altriimpo"))) & _
                             ", tb_ivadavers = " & CDblSQL(NTSCDec(.Item("tb_ivadavers"))) & _
                             ", tb_totivaindes = " & CDblSQL(NTSCDec(.Item("tb_totivaindes"))) & _
                             ", tb_acdicembre = " & CDblSQL(NTSCDec(.Item("tb_acdicembre"))) & _
                             ", tb_totivsosp = " & CDblSQL(NTSCDec(.Item("tb_totivsosp"))) & _
                             ", tb_totivincs = " & CDblSQL(NTSCDec(.Item("tb_totivincs"))) & _
                             ", tb_totivsospacq = " & CDblSQL(NTSCDec(.Item("tb_totivsospacq"))) & _
                             ", tb_totivincsacq = " & CDblSQL(NTSCDec(.Item("tb_totivincsacq"))) & _
                             ", tb_prodef = " & CStrSQL(.Item("tb_prodef")) & _
                             ", tb_crepreccomp = " & CDblSQL(NTSCDec(.Item("tb_crepreccomp"))) & _
                             ", tb_ivanoregsiliqi = " & CDblSQL(NTSCDec(.Item("tb_ivanoregsiliqi"))) & _
                             ", tb_ivasiregnoliqi = " & CDblSQL(NTSCDec(.Item("tb_ivasiregnoliqi"))) & _
                             ", tb_debnoverslp = " & CDblSQL(NTSCDec(.Item("tb_debnoverslp"))) & _
                             ", tb_credeccvlp = " & CDblSQL(NTSCDec(.Item("tb_credeccvlp"))) & _
                             ", tb_crecosbu = " & CDblSQL(NTSCDec(.Item("tb_crecosbu"))) & _
                             ", tb_crecos74t = " & CDblSQL(NTSCDec(.Item("tb_crecos74t"))) & _
                             ", tb_imponcorvent = " & CDblSQL(NTSCDec(.Item("tb_imponcorvent"))) & _
                             ", tb_imposcorvent = " & CDblSQL(NTSCDec(.Item("tb_imposcorvent"))) & _
                             ", tb_ivadiffvent = " & CDblSQL(NTSCDec(.Item("tb_ivadiffvent"))) & _
                             ", tb_aliqesendef  =" & CDblSQL(NTSCDec(.Item("tb_aliqesendef"))) & _
                             ", tb_totivaindesprec = " & CDblSQL(NTSCDec(.Item("tb_totivaindesprec"))) & _
                             ", tb_74tbaselorda = " & CDblSQL(NTSCDec(.Item("tb_74tbaselorda"))) & _
                             ", tb_74timponib = " & CDblSQL(NTSCDec(.Item("tb_74timponib"))) & _
                             ", tb_74timposta = " & CDblSQL(NTSCDec(.Item("tb_74timposta"))) & _
                             ", tb_darielab = " & CStrSQL(.Item("tb_darielab")) & _
                             ", tb_ivaacredi = " & CDblSQL(NTSCDec(.Item("tb_ivaacredi"))) & _
                             ", tb_tipoimp = " & CStrSQL(.Item("tb_tipoimp")) & _
                             ", tb_ivaautoue = " & CDblSQL(NTSCDec(.Item("tb_ivaautoue"))) & _
                             ", tb_fill1val = " & CDblSQL(NTSCDec(.Item("tb_fill1val"))) & _
                             ", tb_fill2val = " & CDblSQL(NTSCDec(.Item("tb_fill2val"))) & _
                             ", tb_fill3val = " & CDblSQL(NTSCDec(.Item("tb_fill3val"))) & _
                             " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                             " AND tb_lipeanno = " & .Item("tb_lipeanno").ToString & _
                             " AND tb_lipemese = " & .Item("tb_lipemese").ToString & _
                             " AND tb_lipecodatti = " & .Item("tb_lipecodatti").ToString & _
                             " AND tb_lpmentri = " & CStrSQL(.Item("tb_lpmentri"))
                End If
                ' Runs whichever statement was built, INSERT or UPDATE, as a single command.
                Execute(strSQL)
            End With

            ' Year-end step: when period 13 is saved and bTablipeAttZero is set, the period-14
            ' rows of the same company and year are flagged with tb_darielab = 'S' so they get
            ' reprocessed.
            If bTablipeAttZero = True And nMese = 13 Then
                ' The filter takes strDitta and nAnno from the parameters, not from the saved row,
                ' and matches every row with tb_lipecodatti <= 0, so more than one row can be
                ' flagged.
                strSQL = "UPDATE tablipe SET tb_darielab = 'S'" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_lipeanno = " & nAnno & _
                         " AND tb_lipemese = 14 AND tb_lipecodatti <= 0"
                ' This runs after the insert or update above, so it only happens if that statement
                ' did not throw.
                Execute(strSQL)
            End If
            ' Every failure leaves through the Catch block as an exception, so a normal return is
            ' always True.
            AggiornaTablipe = True
        Catch ex As Exception
            ' The SQL passed here is whichever statement was built last when the error occurred.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
