' Builds and runs SQL against the tablipe table for one codditt. Each Overridable method assembles
' a SELECT or DELETE string from its arguments, wrapping text values in CStrSQL and appending
' numbers directly, then runs it through Execute or OpenRecordset on the DBAZI database. Most read
' methods pass the resulting DataTable back through a ByRef parameter and return True when it
' holds at least one row. GetDATIFromTablipeQ1 and GetDATIFromTablipeQ3 instead extract a single
' value into a ByRef argument and dispose their own table. The methods share no state beyond the
' inherited CLD__BASE helpers and need no particular call order. Every failure is rethrown as an
' NTSException, whose text GestError builds from the exception and the SQL being run.
Imports System.Data.Common

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCGLIQI
    Inherits CLD__BASE

    '*******************************************************************************
    'Cancella i record del tabelle tablipe per le attivita' del periodo selezionato
    'Parametri: Codice ditta, anno, mese, metodo di liquidazione input
    'Ritorna:   True  se cancellazione riuscita,
    '*******************************************************************************
    Public Overridable Function DeleteTablipeQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentriinput As String) As Boolean
        ' cSQL is declared before the Try and starts empty, so the Catch block always has a string
        ' to pass to GestError, even when the failure happens before the statement is built; every
        ' method below follows the same pattern.
        Dim cSQL As String = ""
        Try
            ' Only slots 0 to 4 are filled. String.Concat treats the unused Nothing slots as empty
            ' strings, so they add nothing to the statement.
            Dim strSQLTips(7) As String

            'Preparo SQL DELETE da eseguire.
            strSQLTips(0) = "DELETE FROM tablipe WHERE tb_lipeanno = "
            ' nAnno and nMese are stored into the String array by implicit conversion, so the year
            ' and the month reach the SQL as bare numerals without quotes.
            strSQLTips(1) = nAnno
            strSQLTips(2) = " AND tb_lipemese = "
            strSQLTips(3) = nMese
            ' The tb_lipecodatti <> 0 condition removes the activity rows of the period for the
            ' given codditt and tb_lpmentri, but keeps the row with tb_lipecodatti = 0. Example:
            ' year 2024, month 3, 'M' deletes the March 2024 rows with codatti 1, 2 or -1 and
            ' keeps codatti 0.
            strSQLTips(4) = " AND tb_lipecodatti <> 0 " & _
                            " AND tb_lpmentri = " & CStrSQL(strMentriinput) & _
                            " AND codditt = " & CStrSQL(strDitta)

            cSQL = String.Concat(strSQLTips)
            Execute(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Failures never return False; they surface as NTSException, which carries the SQL
            ' text passed to GestError.
            Return True

        Catch ex As Exception
            Dim objTmp As Object = Me
            ' The exception is wrapped together with cSQL, so the statement that failed reaches
            ' the caller inside the NTSException.
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo DAVERSARE e VERSATO della tabella Tablipe
    '*************************************************************************************
    Public Overridable Function GetDAVERSARE_VERSATOFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strLpmentri As String, ByVal bCapogruppo As Boolean, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""
        Try
            ' The whole statement is built in slot 0. The remaining slots stay Nothing, and
            ' String.Concat leaves them out.
            Dim strSQLTips(9) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT round(SUM(tb_ivadavers), 2) as DAVERSARE, round(sum(CASE " & _
                            "WHEN tb_versimpo > 0 THEN tb_versimpo-tb_interessi " & _
                            "ELSE 0 " & _
                            "END), 2) as VERSATO FROM tablipe " & _
                            "WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tb_lipemese < " & nMese & _
                            " AND tb_lpmentri <> " & CStrSQL(strLpmentri) & _
                            " AND tb_lipecodatti = " & NTSCInt(IIf(bCapogruppo = False, "0", "-1")) & _
                            " AND tb_lipeanno = " & nAnno

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The SELECT aggregates without GROUP BY, so the database returns one row even when no
            ' record matches, with null totals. A True result therefore does not by itself show
            ' that matching records exist.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo RESIDUO della tabella Tablipe
    '*************************************************************************************
    Public Overridable Function GetRESIDUOFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodoprec As Integer, _
                                                    ByVal bCapogruppo As Boolean, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""
        Try
            Dim strSQLTips(8) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT sum(tb_ivaacredi - tb_rimbinfan) as RESIDUO FROM tablipe WHERE " & _
                            "codditt = " & CStrSQL(strDitta) & _
                            " AND tb_lipeanno = " & nAnno & _
                            " AND tb_lipemese = " & nPeriodoprec & _
                            " AND tb_lipecodatti = " & NTSCInt(IIf(bCapogruppo, "-1", "0")) & _
                            IIf(strMentriinput <> "A", " AND tb_lpmentri = " & CStrSQL(strMentriinput), "").ToString

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' As with any aggregate without GROUP BY, one row comes back even when nothing
            ' matches, and RESIDUO is then null. The caller has to handle that null value.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '***********************************************************************************************
    'Legge il campo RESIDUO della tabella Tablipe dall'anno precedente anche solo per alcuni mentri
    '**********************************************************************************************
    Public Overridable Function GetRESIDUOAnnoPrecFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                    ByVal nLipecodatti As Integer, ByVal bMentriinput As Boolean, _
                                                    ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        ' Slots 0, 1, 2, 7 and 8 are used, and the gaps stay Nothing. These fixed positions keep
        ' the extra column before FROM, the optional filter after the WHERE conditions, and GROUP
        ' BY last.
        Dim strSQLTips(9) As String
        Dim cSQL As String = ""
        Try
            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT sum(tb_ivaacredi - tb_rimbann) as RESIDUO "
            ' With strMentriinput "*", the tb_lpmentri column is selected and, through slot 8,
            ' grouped on, giving one RESIDUO row per tb_lpmentri value. Any other value yields a
            ' single total row.
            strSQLTips(1) = IIf(strMentriinput = "*", ", tb_lpmentri", "").ToString
            strSQLTips(2) = " FROM tablipe WHERE tb_lipeanno = " & nAnno & _
                            " AND tb_lipemese = " & nMese & _
                            " AND tb_lipecodatti = " & nLipecodatti & _
                            " AND codditt = " & CStrSQL(strDitta)
            'Aggiungo eventuale condizione su mentri input
            If bMentriinput Then strSQLTips(7) = " AND tb_lpmentri = " & CStrSQL(strMentriinput)
            If strMentriinput = "*" Then strSQLTips(8) = " GROUP BY tb_lpmentri"

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' Without the "*" grouping, the aggregate still returns one row when nothing matches.
            ' With grouping, having no matching record means no rows and a False result.
            If dttTmp.Rows.Count = 0 Then Return False
            Return True
        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns every column of tablipe rows for one codditt, year and tb_lipecodatti. When
    ''' strMentriinput is not "A", it reads the single month nPeriodo for tb_lpmentri strMentri.
    ''' When it is "A", it reads every month numbered below nPeriodo for any tb_lpmentri, and
    ''' strMentri is not used. Example: "A" with nPeriodo 13 returns each row of months 1 to 12.
    ''' </summary>
    Public Overridable Function GetDATIFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal nAttivita As Integer, ByVal strMentriinput As String, ByVal strMentri As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(9) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT * FROM tablipe WHERE codditt = " & CStrSQL(strDitta) & " AND tb_lipeanno = " & nAnno & " AND tb_lipemese" & IIf(strMentriinput <> "A", " = ", " < ").ToString & nPeriodo & " AND tb_lipecodatti = " & nAttivita & IIf(strMentriinput <> "A", " AND tb_lpmentri = " & CStrSQL(strMentri), "").ToString

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' True means at least one row matched. The rows remain in dttTmp for the caller to
            ' read.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' This overload needs an exact key: codditt, year, month, tb_lipecodatti and tb_lpmentri must
    ''' all match. There is no special handling of "A" here, so "A" is matched literally.
    ''' </summary>
    Public Overridable Function GetDATIFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nCodatti As Integer, ByVal strLpmentri As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(9) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT * FROM tablipe WHERE codditt = " & CStrSQL(strDitta) & " AND tb_lipeanno = " & nAnno & " AND tb_lipemese = " & nMese & " AND tb_lipecodatti = " & nCodatti & " AND tb_lpmentri = " & CStrSQL(strLpmentri)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function


    '**************************************************************************************
    'Legge il campo mese e anno dell'ultima liquidazione definitiva
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ1(ByVal strDitta As String, ByVal strMentriinput As String, ByRef stredDtuliqi As String) As Boolean
        Dim cSQL As String = ""
        ' The table is created up front so that the Finally block has an object to clear even if
        ' OpenRecordset throws. On success, it is replaced by the table that OpenRecordset
        ' returns, and that table is the one cleared and disposed.
        Dim dttTmp As New DataTable

        Try
            ' The 01/01/1900 default is set before querying, so a False return leaves the caller
            ' with that value.
            stredDtuliqi = IntSetDate("01/01/1900")

            'Preparo SQL SELECT da eseguire.
            cSQL = "SELECT top 1 tb_lipemese as MESE, tb_lipeanno as ANNO FROM tablipe " & _
                   "WHERE tb_lipecodatti = -1 AND codditt = " & CStrSQL(strDitta) & _
                   " AND tb_lpmentri = " & CStrSQL(strMentriinput) & _
                   " AND tb_prodef = 'D' AND tb_lipemese <> 13 GROUP BY tb_lipeanno, tb_lipemese ORDER BY tb_lipeanno " & _
                   "DESC, tb_lipemese DESC"

            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            End If

            ' Month 14 maps directly to 31 December of that year. Example: MESE 14 and ANNO 2023
            ' give "31/12/2023".
            If NTSCInt(dttTmp.Rows(0)("MESE")) = 14 Then
                stredDtuliqi = "31/12/" & dttTmp.Rows(0)("ANNO").ToString
            Else
                ' Any other month becomes day 28 of that month with a two-digit year, which is
                ' then passed to FineMese. Right("0" & ..., 2) pads a one-digit month and keeps
                ' the last two digits of the year. Example: MESE 3 and ANNO 2023 give "28/03/23".
                stredDtuliqi = "28/" & Right("0" & dttTmp.Rows(0)("MESE").ToString, 2) & "/" & _
                                Right("0" & dttTmp.Rows(0)("ANNO").ToString, 2)
                stredDtuliqi = FineMese(stredDtuliqi)
            End If

            Return True

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        Finally
            ' The local table is cleared and disposed on every path, including after each Return,
            ' since the caller only receives the date string.
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try
    End Function

    '********************************************************************
    'Legge i campi totivadov, ivaautoue, totivaded della tabella Tablipe
    '********************************************************************
    Public Overridable Function GetDATIFromTablipeQ2(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""
        Try
            Dim strSQLTips(8) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT tb_totivadov as tb_totivadov, tb_ivaautoue, " & _
                            "tb_totivaded - tb_totivaindes as totivaded, tb_interessi, " & _
                            "tb_prodef, tb_fill1val FROM tablipe WHERE " & _
                            "codditt = " & CStrSQL(strDitta) & _
                            " AND tb_lipeanno = " & nAnno & _
                            " AND tb_lipemese = " & nPeriodo & _
                            " AND tb_lpmentri = " & CStrSQL(strMentriinput) & _
                            " AND tb_lipecodatti = 0"

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo tb_crecosbu del mese o trimetre precedente
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ3(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal nLcodatti As Integer, ByVal strMentri As String, ByRef dCreprec As Decimal) As Boolean
        Dim cSQL As String = ""
        Dim dttTmp As New DataTable

        Try
            'Preparo SQL SELECT da eseguire.
            cSQL = "SELECT tb_crecosbu FROM tablipe WHERE " & _
                    "codditt = " & CStrSQL(strDitta) & _
                    " AND tb_lipeanno = " & nAnno & _
                    " AND tb_lipemese = " & nPeriodo & _
                    " AND tb_lipecodatti = " & nLcodatti & _
                    " AND tb_lpmentri = " & CStrSQL(strMentri)

            ' The local DataTable from the declaration is replaced here. The Finally block then
            ' clears and disposes whichever table dttTmp holds at that point.
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                ' Only the first row's tb_crecosbu is read, converted by NTSCDec. When no row
                ' matches, dCreprec keeps whatever value the caller passed in.
                dCreprec = NTSCDec(dttTmp.Rows(0)("tb_crecosbu"))
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        Finally
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo tb_imponcorvent della tabella Tablipe per l'anno precedente
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ4(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nLcodatti As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""
        Try
            Dim strSQLTips(5) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT sum(tb_imponcorvent) as TOTIMP, sum(tb_imposcorvent) as TOTIVA FROM tablipe " & _
                            "WHERE tb_lipemese < 13 AND tb_lpmentri <> 'A' AND tb_lipecodatti = " & nLcodatti & _
                            " AND tb_lipeanno = " & nAnno & _
                            " AND codditt = " & CStrSQL(strDitta)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Being an aggregate without grouping, this query returns one row even when nothing
            ' matches, with null totals in that case.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il saldo di dicembre dell'anno precedente dalla tabella Tablipe
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ5(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(6) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT (tb_ivadavers + tb_acdicembre + (tb_ivaacredi * -1)) AS SALDO FROM tablipe " & _
                            "WHERE tb_lipeanno = " & nAnno - 1 & _
                            " AND tb_lipemese = 12 " & _
                            " AND tb_lipecodatti = 0 " & _
                            " AND tb_lpmentri = " & CStrSQL(strMentriinput) & _
                            " AND codditt = " & CStrSQL(strDitta) & _
                            " ORDER BY tb_lipemese ASC "

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' This query has no aggregate, so False does mean that no matching December row
            ' exists.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il saldo dell'ultimo trimestre dell'anno precedente dalla tabella Tablipe
    'per le liquidazioni con periodicita' diversa da quella in input
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ6(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(9) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT round(sum(tb_ivadavers + tb_acdicembre + (tb_ivaacredi * -1)) / " & IIf(strMentriinput = "T", 1, 3).ToString & ", 2) AS SALDO FROM tablipe " & _
                            "WHERE tb_lipeanno = " & nAnno - 1 & _
                            " AND tb_lipecodatti = 0 " & _
                            "AND tb_lpmentri = " & CStrSQL(IIf(strMentriinput = "T", "M", "T").ToString) & _
                            " AND (tb_lipemese = 12 " & IIf(strMentriinput = "T", "OR tb_lipemese = 10 OR tb_lipemese = 11)", ")").ToString & _
                            " AND codditt = " & CStrSQL(strDitta)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The sum has no GROUP BY, so a row is returned even when nothing matched, and SALDO
            ' is then null.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo tb_prodef della tabella Tablipe per un dato mese
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ7(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(7) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT tb_prodef FROM tablipe WHERE tb_lipeanno = " & nAnno & _
                            " AND tb_lipemese = " & nPeriodo & _
                            " AND tb_lpmentri = " & CStrSQL(strMentriinput) & _
                            " AND tb_lipecodatti = 0 " & _
                            " AND codditt = " & CStrSQL(strDitta)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '***********************************************************************************
    'Legge i campi tb_darielab e tb_lpmentri della Tablipe
    'dove le liquidazioni sono provvisorie e da rielaborare dall'anno iniziale
    'all'anno finale per ciascun mentri
    '***********************************************************************************
    Public Overridable Function GetTablipeRielab(ByVal strDitta As String, ByVal nAnnoIni As Integer, ByVal nAnnoFin As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(5) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT tb_darielab, tb_lpmentri, tb_lipemese, tb_lipeanno FROM tablipe " & _
                            "WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tb_lipecodatti <= 0 AND tb_lpmentri <> 'A' " & _
                            "AND tb_darielab = 'S' AND tb_prodef = 'P' AND tb_lipeanno >= " & nAnnoIni & _
                            " AND tb_lipeanno <= " & nAnnoFin

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '***********************************************************************************
    'Legge i campi tb_darielab e tb_lpmentri della Tablipe
    'dove le liquidazioni sono provvisorie e da rielaborare per un anno
    '***********************************************************************************
    Public Overridable Function GetTablipeRielabAnno(ByVal strDitta As String, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(4) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT tb_darielab, tb_lpmentri, tb_lipemese, tb_lipeanno FROM tablipe " & _
                            "WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tb_lipecodatti <= 0 AND tb_darielab = 'S' " & _
                            "AND tb_prodef = 'P' AND tb_lipeanno = " & nAnno & _
                            " AND tb_lipemese = 14"

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' True is returned whatever the row count, so callers have to inspect dttTmp.Rows
            ' themselves.
            Return True

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '***********************************************************************************
    'Legge i campi tb_darielab e tb_lpmentri, tb_lipemese, tb_lipeanno della Tablipe
    'per un mese e una data tipologia di mentri
    '***********************************************************************************
    Public Overridable Function GetDATIFromTablipeQ8(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(7) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT tb_darielab, tb_lpmentri, tb_lipemese, tb_lipeanno FROM tablipe " & _
                            "WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tb_lipecodatti <= 0 AND tb_lipeanno = " & nAnno & _
                            " AND tb_lipemese = " & nPeriodo & _
                            " AND tb_lpmentri = " & CStrSQL(strMentriinput)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo tb_crecos74t della tabella Tablipe
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ9(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            cSQL = "SELECT tb_crecos74t FROM tablipe WHERE tb_lipecodatti = 0 " & _
                   " AND codditt = " & CStrSQL(strDitta)

            ' The first period of the year (month 1 for "M", period 3 for "T") and any "A" input
            ' look back to the previous year. Example: "M", period 1 and nAnno 2024 query 2023.
            If (nPeriodo = 1 And strMentriinput = "M") Or (nPeriodo = 3 And strMentriinput = "T") Or strMentriinput = "A" Then
                cSQL &= " AND tb_lipeanno = " & (nAnno - 1)
            Else
                cSQL &= " AND tb_lipeanno = " & nAnno
            End If

            If (nPeriodo = 1 And strMentriinput = "M") Or (nPeriodo = 3 And strMentriinput = "T") Or strMentriinput = "A" Then
                ' In that case both the month 12 rows and the month 14 rows are accepted, so more
                ' than one row per tb_lpmentri can come back.
                cSQL &= " AND (tb_lipemese = 12 OR tb_lipemese = 14)"
            Else
                If strMentriinput = "M" Then
                    ' Otherwise "M" steps back one month, and every other value steps back three.
                    ' Examples: "T" with period 9 reads month 6 of nAnno, and "M" with period 5
                    ' reads month 4.
                    cSQL &= " AND tb_lipemese = " & (nPeriodo - 1)
                Else
                    cSQL &= " AND tb_lipemese = " & (nPeriodo - 3)
                End If
            End If

            ' No tb_lpmentri filter is applied, so rows for all tb_lpmentri values are returned,
            ' ordered by tb_lpmentri.
            cSQL &= " ORDER BY tb_lpmentri ASC"

            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge i campi tb_74tbaselorda, tb_74timponib e tb_74timposta della tabella Tablipe
    'per un anno
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ10(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nLcodatti As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""
        Try
            Dim strSQLTips(5) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT sum(tb_74tbaselorda) as BASELORDA, sum(tb_74timponib) as IMPONIB, sum(tb_74timposta) as IVA FROM tablipe " & _
                            "WHERE tb_lipemese < 13 AND tb_lpmentri <> 'A' AND tb_lipecodatti = " & nLcodatti & _
                            " AND tb_lipeanno = " & nAnno & _
                            " AND codditt = " & CStrSQL(strDitta)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The aggregate yields one row even when nothing matches, so False is not reached for
            ' a year without data, and the sums are then null.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************
    'Legge il campo tb_totivaindes della tabella Tablipe per l'anno precedente
    '*************************************************************************************
    Public Overridable Function GetDATIFromTablipeQ11(ByVal strDitta As String, ByVal nEscomp As Integer, ByVal nCodatti As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim cSQL As String = ""

        Try
            Dim strSQLTips(5) As String

            'Preparo SQL SELECT da eseguire.
            strSQLTips(0) = "SELECT sum(tb_totivaindes) as TOTIMP FROM tablipe " & _
                            "WHERE tb_lipemese < 13 AND tb_lpmentri <> 'A' AND tb_lipecodatti = " & nCodatti & _
                            " AND tb_lipeanno = " & nEscomp & _
                            " AND codditt = " & CStrSQL(strDitta)

            cSQL = String.Concat(strSQLTips)
            dttTmp = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' As in the other annual sums, the result always holds one row. An empty year gives a
            ' null TOTIMP rather than a False return.
            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objTmp As Object = Me
            Throw New NTSException(GestError(ex, objTmp, cSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
