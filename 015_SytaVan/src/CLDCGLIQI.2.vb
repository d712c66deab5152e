' Partial data-access layer for the class that builds SQL text by concatenation over the anaziva,
' estromis and LIQIVA tables, running reads through OpenRecordset and writes through Execute. Read
' methods return their DataTable through a ByRef argument and return True only when it holds at
' least one row. Several estromis methods have a short overload that passes bCapog = False, so
' they work on rows with es_capog = 'N'. The long overload first offers the call to a custom
' function and only then runs its own SQL. Every method turns any exception into an NTSException
' through GestError.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__APP.DBBASE

Partial Public Class CLDCGLIQI
    Inherits CLD__BASE

    ''' <summary>
    ''' Loads every column of the anaziva rows for the company and year; dttTmp is replaced by the
    ''' new table, and False means no row matched.
    ''' </summary>
    Public Overridable Function GetDATIFromAnazivaQ2(ByVal strDitta As String, _
                                      ByVal nAnno As Integer, _
                                      ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' The company code is a string and goes through CStrSQL, while the Integer year is
            ' concatenated straight into the text.
            strSQL = "SELECT * from anaziva where " & _
                    "codditt = " & CStrSQL(strDitta) & _
                    " And ai_aanno = " & nAnno

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            ' strSQL is passed to GestError so the error report carries the statement that failed;
            ' it is still empty if the failure came before the text was built.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Reads only ai_tpliqui for the company and year, with the same filter as
    ''' GetDATIFromAnazivaQ2.
    ''' </summary>
    Public Overridable Function GetDATIFromAnazivaQ3(ByVal strDitta As String, _
                                      ByVal nAnno As Integer, _
                                      ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT ai_tpliqui from anaziva where " & _
                    "codditt = " & CStrSQL(strDitta) & _
                    " And ai_aanno = " & nAnno

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Builds exactly the same query as GetDATIFromAnazivaQ3, so both return the same result for
    ''' the same arguments.
    ''' </summary>
    Public Overridable Function GetDATIFromAnazivaQ4(ByVal strDitta As String, _
                                      ByVal nAnno As Integer, _
                                      ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT ai_tpliqui from anaziva where " & _
                    "codditt = " & CStrSQL(strDitta) & _
                    " And ai_aanno = " & nAnno

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Short form that forwards to the five-argument overload with bCapog = False, so only rows
    ''' with es_capog = 'N' are deleted.
    ''' </summary>
    Public Overridable Function DeleteEstromisQ1(ByVal strDitta As String, _
                                     ByVal nAnno As Integer, _
                                     ByVal nMese As Integer, _
                                     ByVal strMentri As String) As Boolean
        Try
            Return DeleteEstromisQ1(strDitta, nAnno, nMese, strMentri, False)
        Catch Err As Exception
            ' The SQL argument is empty here because the statement is built inside the overload,
            ' and that overload reports its own errors with the text.
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Deletes the es_origestr = 'I' rows for one company, year, month and es_lpmentri value, split
    ''' by the es_capog flag. Its filter covers exactly the key columns that InsertIntoEstromisQ1
    ''' writes, so a delete followed by an insert with the same arguments leaves only the new row
    ''' for that key. It returns True whenever the statement runs, whether or not any row was
    ''' removed.
    ''' </summary>
    Public Overridable Function DeleteEstromisQ1(ByVal strDitta As String, _
                                     ByVal nAnno As Integer, _
                                     ByVal nMese As Integer, _
                                     ByVal strMentri As String, _
                                     ByVal bCapog As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim arlCustomParams As ArrayList
        Dim oCustomReturn As Object

        Try

            '_____________________________________________________
            '
            ' se è stata definita una funzione custom
            ' ne viene richiesta l'esecuzione
            '_____________________________________________________
            '
            oCustomReturn = Nothing
            ' The values are listed in the method's parameter order and handed to
            ' CheckInvokeCustomFunction together with the current method's reflection info.
            arlCustomParams = New ArrayList(New Object() {strDitta, nAnno, nMese, strMentri, bCapog})
            ' When the custom function ran, its result is converted with CBool and returned, and
            ' the DELETE below is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, arlCustomParams, oCustomReturn) Then Return CBool(oCustomReturn)
            '_____________________________________________________
            '
            strSQL = "DELETE FROM estromis WHERE " & _
                     "codditt = " & CStrSQL(strDitta) & _
                     " AND es_lipeanno = " & nAnno & _
                     " AND es_lipemese = " & nMese & _
                     " AND es_lpmentri = " & CStrSQL(strMentri) & _
                     " AND es_origestr = 'I'" & _
                     " AND es_capog = " & CStrSQL(IIf(bCapog, "S", "N").ToString)

            ' The es_capog filter is 'S' when bCapog is True and 'N' otherwise; IIf returns
            ' Object, so its result is turned into a String before it goes to CStrSQL.
            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Sums es_importo into AGGIUNTO for the rows selected by strWhereStd and one es_origestr code.
    ''' strWhereStd is placed into the statement as given, so it must be a complete condition with
    ''' no leading WHERE, because the text appends ' AND es_origestr' directly after it.
    ''' </summary>
    Public Overridable Function GetAGGIUNTOFromEstromis(ByVal strWhereStd As String, _
                                            ByVal strOrigestr As String, _
                                            ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sum(es_importo) as AGGIUNTO " & _
                     "FROM estromis WHERE " & strWhereStd & _
                     " AND es_origestr = " & CStrSQL(strOrigestr)

            dttTmp = OpenRecordset(strSQL)

            ' A SUM without GROUP BY returns one row even when no record matches, with AGGIUNTO
            ' null, so a True result alone does not mean a total was found.
            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Short form that forwards with bCapog = False, so only rows with es_capog = 'N' are read.
    ''' </summary>
    Public Overridable Function GetDatiFromEstromisQ1(ByVal strDitta As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal nMese As Integer, _
                                    ByVal strMentri As String, _
                                              ByRef dttTmp As DataTable) As Boolean
        Try
            Return GetDatiFromEstromisQ1(strDitta, nAnno, nMese, strMentri, dttTmp, False)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Loads the es_origestr = 'I' rows that use the same key as DeleteEstromisQ1 and
    ''' InsertIntoEstromisQ1.
    ''' </summary>
    Public Overridable Function GetDatiFromEstromisQ1(ByVal strDitta As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal nMese As Integer, _
                                    ByVal strMentri As String, _
                                              ByRef dttTmp As DataTable, _
                                    ByVal bCapog As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim arlCustomParams As ArrayList
        Dim oCustomReturn As Object

        Try

            '_____________________________________________________
            '
            ' se è stata definita una funzione custom
            ' ne viene richiesta l'esecuzione
            '_____________________________________________________
            '
            oCustomReturn = Nothing
            ' dttTmp sits at index 4 so that a table set by the custom function can be read back
            ' from the list afterwards.
            arlCustomParams = New ArrayList(New Object() {strDitta, nAnno, nMese, strMentri, dttTmp, bCapog})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, arlCustomParams, oCustomReturn) Then
                ' This index must stay in step with the position of dttTmp in the array above;
                ' moving it would return the wrong object or fail the cast.
                dttTmp = CType(arlCustomParams(4), DataTable)
                Return CBool(oCustomReturn)
            End If
            '_____________________________________________________
            '
            strSQL = "SELECT * FROM estromis WHERE " & _
                     "codditt = " & CStrSQL(strDitta) & _
                     " AND es_lipeanno = " & nAnno & _
                     " AND es_lipemese = " & nMese & _
                     " AND es_lpmentri = " & CStrSQL(strMentri) & _
                     " AND es_origestr = 'I'" & _
                     " AND es_capog = " & CStrSQL(IIf(bCapog, "S", "N").ToString)

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Totals the manual rows (es_autom = 'N') of origins C and D for one month and es_lpmentri
    ''' value. Because of GROUP BY es_origestr, the result has one row per origin present, so it
    ''' holds zero, one or two rows, and False means neither origin had any. For example, rows C
    ''' 100, C 50 and D 30 give IMP 150 for C and 30 for D.
    ''' </summary>
    Public Overridable Function GetIMPFromEstromis(ByVal strDitta As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal nPeriodo As Integer, _
                                    ByVal strMentriinput As String, _
                                    ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sum(es_importo) as IMP, es_origestr " & _
                     "FROM estromis WHERE " & _
                     "codditt = " & CStrSQL(strDitta) & _
                     " AND es_autom = 'N'" & _
                     " AND es_lipeanno = " & nAnno & _
                     " AND es_lipemese = " & nPeriodo & _
                     " AND es_lpmentri = " & CStrSQL(strMentriinput) & _
                     " AND es_origestr IN ('C', 'D') " & _
                     "GROUP BY es_origestr"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Sums es_importo into NEWCRED for one company, year and origin code, with the month window
    ''' chosen by bValutaMese and strMentriinput.
    ''' </summary>
    Public Overridable Function GetNEWCREDFromEstromis(ByVal strDitta As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal bValutaMese As Boolean, _
                                    ByVal nPeriodo As Integer, _
                                    ByVal strMentriinput As String, _
                                    ByVal strOrigestr As String, _
                                    ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' The es_lpmentri filter is added only when strMentriinput is not 'A', so 'A' sums
            ' across every es_lpmentri value.
            strSQL = "SELECT sum(es_importo) as NEWCRED " & _
                     "FROM estromis WHERE " & _
                     "codditt = " & CStrSQL(strDitta) & _
                     " AND es_lipeanno = " & nAnno & _
                     " AND es_origestr = " & CStrSQL(strOrigestr) & _
                     IIf(strMentriinput <> "A", " AND es_lpmentri = " & CStrSQL(strMentriinput), "").ToString

            ' Without bValutaMese the sum runs from the start of the year: nPeriodo 6 gives
            ' es_lipemese <= 6, which covers every month number up to 6, 0 included.
            If Not bValutaMese Then

                strSQL &= " AND es_lipemese <= " & nPeriodo

            Else

                Select Case strMentriinput

                    ' 'A' takes every month above 0, so it leaves out month 0 rows and ignores
                    ' nPeriodo.
                    Case "A"

                        strSQL &= " AND es_lipemese > 0"

                    Case "M"

                        ' 'M' restricts the sum to the single month nPeriodo.
                        strSQL &= " AND es_lipemese = " & nPeriodo

                    ' Any code other than 'A' or 'M' is treated as a three-month window ending at
                    ' nPeriodo, so nPeriodo 9 gives BETWEEN 7 AND 9.
                    Case Else

                        strSQL &= " AND es_lipemese BETWEEN " & nPeriodo - 2 & " AND " & nPeriodo

                End Select

            End If

            dttTmp = OpenRecordset(strSQL)

            ' As with the other ungrouped sums, True can come with a null NEWCRED when no row
            ' matches.
            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Totals the origin 'H' rows selected by strWhereStd into USATO; strWhereStd must be a full
    ''' condition that the fixed ' AND es_origestr' clause can follow.
    ''' </summary>
    Public Overridable Function GetUSATOCompensabileFromEstromis(ByVal strWhereStd As String, _
                                            ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sum(es_importo) as USATO " & _
                     "FROM estromis WHERE " & strWhereStd & _
                     " AND es_origestr = 'H'"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Short form that forwards with bCapog = False, so only rows with es_capog = 'N' are summed.
    ''' </summary>
    Public Overridable Function GetUSATOCompensabileAnnoPrecFromEstromis(ByVal strWhereStd As String, _
                                            ByRef dttTmp As DataTable) As Boolean
        Try
            Return GetUSATOCompensabileAnnoPrecFromEstromis(strWhereStd, dttTmp, False)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Computes net use over the rows selected by strWhereStd and the es_capog flag: origin 'I'
    ''' amounts add and origin 'F' amounts subtract.
    ''' </summary>
    Public Overridable Function GetUSATOCompensabileAnnoPrecFromEstromis(ByVal strWhereStd As String, _
                                            ByRef dttTmp As DataTable, _
                                            ByVal bCapog As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim arlCustomParams As ArrayList
        Dim oCustomReturn As Object

        Try

            '_____________________________________________________
            '
            ' se è stata definita una funzione custom
            ' ne viene richiesta l'esecuzione
            '_____________________________________________________
            '
            oCustomReturn = Nothing
            ' dttTmp is at index 1, the position that is read back after a custom call.
            arlCustomParams = New ArrayList(New Object() {strWhereStd, dttTmp, bCapog})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, arlCustomParams, oCustomReturn) Then
                dttTmp = CType(arlCustomParams(1), DataTable)
                Return CBool(oCustomReturn)
            End If
            '_____________________________________________________
            '
            strSQL = "SELECT sum(es_importo * CASE WHEN es_origestr = 'F' THEN -1 ELSE 1 END) as USATO " & _
                     "FROM estromis WHERE " & strWhereStd & _
                     " AND es_origestr IN ('F', 'I')" & _
                     " AND es_capog = " & CStrSQL(IIf(bCapog, "S", "N").ToString)

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Nets origin 'T' rows against origin 'M' rows for one company and year, with both the sign
    ''' and the month window set by strMentriinput.
    ''' </summary>
    Public Overridable Function GetUSATOTrimestraleFromEstromis(ByVal strDitta As String, _
                                        ByVal strMentriinput As String, _
                                        ByVal nAnno As Integer, _
                                        ByVal nPeriodo As Integer, _
                                        ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sum(es_importo * "

            ' For 'T', the 'T' rows subtract and the 'M' rows add; for any other value the signs
            ' are reversed. For example, T 300 and M 1000 give 700 for 'T' and -700 otherwise.
            If strMentriinput = "T" Then

                strSQL &= "CASE WHEN es_origestr = 'T' THEN -1 ELSE 1 END) as USATO "

            Else

                strSQL &= "CASE WHEN es_origestr = 'T' THEN 1 ELSE -1 END) as USATO "

            End If

            strSQL &= "FROM estromis WHERE " & _
                      "codditt = " & CStrSQL(strDitta) & _
                      " AND es_lipeanno = " & nAnno & _
                      " AND es_origestr IN ('T', 'M')"

            ' For 'T', nPeriodo is the last month of a three-month window, so nPeriodo 6 gives IN
            ' (4,5,6); any other value uses only month nPeriodo.
            If strMentriinput = "T" Then

                strSQL &= " AND es_lipemese IN (" & _
                          (nPeriodo - 2).ToString & "," & _
                          (nPeriodo - 1).ToString & "," & _
                          nPeriodo.ToString & _
                          ")"

            Else

                strSQL &= " AND es_lipemese = " & nPeriodo

            End If

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Short form that forwards with bCapog = False, so the row is written with es_capog = 'N'.
    ''' </summary>
    Public Overridable Function InsertIntoEstromisQ1(ByVal strDitta As String, _
                                         ByVal nAnno As Integer, _
                                         ByVal nMese As Integer, _
                                         ByVal strMentri As String, _
                                         ByVal dCredCompInF24 As Decimal, _
                                         ByVal strDesEstromis As String) As Boolean
        Try
            Return InsertIntoEstromisQ1(strDitta, nAnno, nMese, strMentri, dCredCompInF24, strDesEstromis, False)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Writes one manual (es_autom = 'N') origin 'I' row, with dCredCompInF24 as es_importo and
    ''' strDesEstromis as es_note. Nothing here checks for an existing row with the same key;
    ''' DeleteEstromisQ1 with the same arguments removes such rows.
    ''' </summary>
    Public Overridable Function InsertIntoEstromisQ1(ByVal strDitta As String, _
                                         ByVal nAnno As Integer, _
                                         ByVal nMese As Integer, _
                                         ByVal strMentri As String, _
                                         ByVal dCredCompInF24 As Decimal, _
                                         ByVal strDesEstromis As String, _
                                         ByVal bCapog As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim arlCustomParams As ArrayList
        Dim oCustomReturn As Object

        Try
            '_____________________________________________________
            '
            ' se è stata definita una funzione custom
            ' ne viene richiesta l'esecuzione
            '_____________________________________________________
            '
            oCustomReturn = Nothing
            arlCustomParams = New ArrayList(New Object() {strDitta, nAnno, nMese, strMentri, dCredCompInF24, strDesEstromis, bCapog})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, arlCustomParams, oCustomReturn) Then Return CBool(oCustomReturn)
            '_____________________________________________________
            '
            strSQL = "INSERT INTO estromis " & _
              "(codditt, es_lipeanno, es_lipemese, es_lpmentri, es_origestr, es_autom, es_importo, es_note, es_capog) VALUES (" _
              & CStrSQL(strDitta) _
              & ", " & nAnno _
              & ", " & nMese _
              & ", " & CStrSQL(strMentri) _
              & ", 'I', 'N'" _
              & ", " & CDblSQL(dCredCompInF24) _
              & ", " & CStrSQL(strDesEstromis) _
              & ", " & CStrSQL(IIf(bCapog, "S", "N").ToString) _
              & ")"

            ' The Decimal amount goes through CDblSQL and the strings through CStrSQL, while the
            ' year and month are concatenated as plain integers.
            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Removes every LIQIVA row for the given instid, company and activity code. Here instid is the
    ''' first parameter, but it is the second in DeleteLIQIVAQ2, so positional calls must follow
    ''' each signature.
    ''' </summary>
    Public Overridable Function DeleteLIQIVAQ1(ByVal lIILiqiva As Integer, _
                             ByVal strDitta As String, _
                             ByVal nLcodatti As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM LIQIVA WHERE " & _
                     "instid = " & lIILiqiva & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " AND li_codatti = " & nLcodatti

            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Removes the rows for the instid, company and activity code only when all six
    ''' LI_IMPON/LI_IMPOS columns ending in AC, VE and CO are zero; a row with any non-zero amount
    ''' among them is kept. li_imponacind and li_imposacind are not part of the condition.
    ''' </summary>
    Public Overridable Function DeleteLIQIVAQ2(ByVal strDitta As String, _
                                   ByVal lIILiqiva As Integer, _
                                   ByVal nLcodatti As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM LIQIVA WHERE " & _
                     "instid = " & lIILiqiva & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " AND LI_CODATTI = " & nLcodatti & _
                     " AND LI_IMPONAC = 0 AND LI_IMPOSAC = 0 AND LI_IMPONVE = 0 AND LI_IMPOSVE = 0 AND LI_IMPONCO = 0 AND LI_IMPOSCO = 0"

            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Loads every LIQIVA column for the company, instid and activity code; False means no row
    ''' matched.
    ''' </summary>
    Public Overridable Function GetDATIFromLIQIVAQ1(ByVal strDitta As String, _
                                        ByVal lIILiqiva As Integer, _
                                        ByVal nLcodatti As Integer, _
                                        ByRef dttTmp As DataTable) As Boolean


        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM LIQIVA WHERE codditt = " & CStrSQL(strDitta) & _
                      " AND instid = " & lIILiqiva & _
                     " AND li_codatti = " & nLcodatti

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False
            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Inserts one LIQIVA row from a DataRow that must hold ti_codiva, tb_desciva, tb_aliq,
    ''' ti_tregiva, ti_imponib and ti_imposta. Each value is read through NTSCInt, NTSCStr or
    ''' NTSCDec before it goes into the text.
    ''' </summary>
    Public Overridable Function InsertIntoLIQIVAQ1(ByVal strDitta As String, _
                                ByVal lIILiqiva As Integer, _
                                ByVal nLcodatti As Integer, _
                                ByVal dtrP As DataRow) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "INSERT INTO LIQIVA (codditt, li_codatti, instid, " & _
                     "li_codiva, li_desiva, li_aliq, " & _
                     "li_imponac, li_imposac, li_imponve, li_imposve, li_imponco, li_imposco) VALUES (" _
                      & CStrSQL(strDitta) _
                      & ", " & nLcodatti _
                      & ", " & lIILiqiva _
                      & ", " & NTSCInt(dtrP("ti_codiva")) _
                      & ", " & CStrSQL(NTSCStr(dtrP("tb_desciva"))) _
                      & ", " & CDblSQL(NTSCDec(dtrP("tb_aliq"))) & ", "

            ' When ti_tregiva is 'V', the taxable amount and the tax go into li_imponve and
            ' li_imposve; otherwise they go into li_imponac and li_imposac. li_imponco and
            ' li_imposco are always 0. For example, a 'V' row with imponib 1000 and imposta 220
            ' gives 0, 0, 1000, 220, 0, 0.
            If NTSCStr(dtrP("ti_tregiva")) = "V" Then

                ' The opening text ends with ", ", so each branch must supply exactly the six
                ' amount values and the closing parenthesis.
                strSQL &= "0, 0, " & CDblSQL(NTSCDec(dtrP("ti_imponib"))) & _
                          ", " & CDblSQL(NTSCDec(dtrP("ti_imposta"))) & ", 0, 0)"

            Else

                strSQL &= CDblSQL(NTSCDec(dtrP("ti_imponib"))) & _
                          ", " & CDblSQL(NTSCDec(dtrP("ti_imposta"))) & _
                          ", 0, 0, 0, 0)"

            End If

            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Inserts a LIQIVA row for one VAT code taken from dtrMoviva (mi_codiva, tb_desciva,
    ''' mi_aliqiva), with all eight amount columns, li_imponacind and li_imposacind included, set to
    ''' 0. Such a row has every amount checked by DeleteLIQIVAQ2 at zero, so that method removes it
    ''' unless those amounts change first.
    ''' </summary>
    Public Overridable Function InsertIntoLIQIVAQ2(ByVal strDitta As String, _
                               ByVal lIILiqiva As Integer, _
                               ByVal nLcodatti As Integer, _
                               ByVal dtrMoviva As DataRow) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "INSERT INTO LIQIVA (codditt, li_codatti, instid, " & _
                     "li_codiva, li_desiva, li_aliq, " & _
                     "li_imponac, li_imposac, li_imponve, li_imposve, " & _
                     "li_imponco, li_imposco, li_imponacind, li_imposacind) VALUES (" _
                      & CStrSQL(strDitta) _
                      & ", " & nLcodatti _
                      & ", " & lIILiqiva _
                      & ", " & NTSCInt(dtrMoviva("mi_codiva")) _
                      & ", " & CStrSQL(NTSCStr(dtrMoviva("tb_desciva"))) _
                      & ", " & CDblSQL(NTSCDec(dtrMoviva("mi_aliqiva"))) _
                      & ", 0, 0, 0, 0, 0, 0, 0, 0)"

            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function

End Class
