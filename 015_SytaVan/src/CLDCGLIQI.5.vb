' Builds SQL text from caller values and runs it through OpenRecordset and Execute from CLD__BASE,
' to maintain REGRIEP rows and to read tabciva, tabanaz, tabatti and prinot. REGRIEP rows are
' keyed by company code (codditt), instid, register type, register number and VAT code.
' InsertIntoREGRIEPQ1 and Q2 create a row with zero amounts and with the description and rate
' copied from tabciva. UpdateREGRIEPQ1 then adds amounts to the row with the same key, and
' GetDatiFromREGRIEPQ1 reports whether that row exists. The Q3 insert and update write register
' type 'C' rows with totals already summed by the caller. Every method catches any exception and
' rethrows it as an NTSException built by GestError, which receives the SQL text being run.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.Common

Partial Public Class CLDCGLIQI
	Inherits CLD__BASE

    '-------------------------------------------------------------------------------
    Public Overridable Function InsertIntoREGRIEPQ1(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByVal dtrP As DataRow) As Boolean
        '-------------------------------------------------------------------------------
        Dim lRecord As DataTable
        ' Declared before Try so the Catch block can pass the statement that was being built or
        ' run to GestError.
        Dim strSQL As String = ""
        Dim strDesciva As String = ""
        Dim dAliq As Decimal = 0
        lRecord = New DataTable
        Try

            ' Looks up the description and rate of the source row's VAT code; NTSCInt converts the
            ' code, and it is placed unquoted in the SQL.
            strSQL = "SELECT tb_desciva, tb_aliq" & _
                    " FROM tabciva" & _
                    " WHERE tb_codciva = " & NTSCInt(dtrP("ti_codiva"))
            lRecord = Me.OpenRecordset(strSQL)
            ' If the code is missing from tabciva, strDesciva and dAliq keep their initial values
            ' (rate 0), and the REGRIEP row is still inserted.
            If lRecord.Rows.Count > 0 Then
                ' Only the first returned row is read.
                strDesciva = NTSCStr(lRecord.Rows(0).Item("tb_desciva"))
                dAliq = NTSCDec(lRecord.Rows(0).Item("tb_aliq"))
            End If
            lRecord.Clear()
            lRecord.Dispose()

            ' The row starts with TI_IMPONPE and TI_IMPOSPE at 0. UpdateREGRIEPQ1 later adds
            ' amounts by matching the same codditt, instid, TI_TREGIVA, TI_NREGIVA and TI_CODIVA.
            ' The VAT code is written through NTSCStr without quotes, while the lookup above used
            ' NTSCInt.
            strSQL = "INSERT INTO REGRIEP" & _
                     " (codditt, instid, TI_TREGIVA, TI_NREGIVA, TI_CODIVA," & _
                     " TI_DESIVA, TI_ALIQ, TI_IMPONPE, TI_IMPOSPE)" & _
                     " VALUES (" & _
                     CStrSQL(strDitta) & ", " & lIIRegriep & ", " & CStrSQL(NTSCStr(dtrP("ti_tregiva"))) & ", " & NTSCInt(dtrP("ti_nregiva")) & ", " & NTSCStr(dtrP("ti_codiva")) & ", " & CStrSQL(strDesciva) & ", " & CDblSQL(dAliq) & ", 0, 0)"
            ' The outcome of Execute is not inspected, so True below only means that no exception
            ' was raised.
            Me.Execute(strSQL)

            InsertIntoREGRIEPQ1 = True
        Catch appException As Exception
            ' A failure in either the tabciva lookup or the insert lands here. strSQL holds
            ' whichever statement had been built last.
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        Finally
            lRecord.Clear()
            lRecord.Dispose()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function InsertIntoREGRIEPQ2(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByVal dtrMoviva As DataRow) As Boolean
        '-------------------------------------------------------------------------------
        Dim lRecord As DataTable
        Dim strSQL As String = ""
        Dim strDesciva As String = ""
        Dim dAliq As Decimal = 0
        lRecord = New DataTable
        Try
            ' Does the same as InsertIntoREGRIEPQ1, but reads the register type, number and VAT
            ' code from the mi_ columns of a movement row.
            strSQL = "SELECT tb_desciva, tb_aliq" & _
                    " FROM tabciva" & _
                    " WHERE tb_codciva = " & NTSCInt(dtrMoviva("mi_codiva"))
            lRecord = Me.OpenRecordset(strSQL)
            If lRecord.Rows.Count > 0 Then
                strDesciva = NTSCStr(lRecord.Rows(0).Item("tb_desciva"))
                dAliq = NTSCDec(lRecord.Rows(0).Item("tb_aliq"))
            End If
            lRecord.Clear()
            lRecord.Dispose()
            ' Builds the same column layout as InsertIntoREGRIEPQ1, so rows from either source can
            ' be found and updated by the same five-column key.
            strSQL = "INSERT INTO REGRIEP" & _
                    " (codditt, instid, TI_TREGIVA, TI_NREGIVA, TI_CODIVA," & _
                    " TI_DESIVA, TI_ALIQ, TI_IMPONPE, TI_IMPOSPE)" & _
                    " VALUES (" & _
                     CStrSQL(strDitta) & ", " & lIIRegriep & ", " & CStrSQL(NTSCStr(dtrMoviva("mi_tregiva"))) & ", " & NTSCInt(dtrMoviva("mi_nregiva")) & ", " & NTSCStr(dtrMoviva("mi_codiva")) & ", " & CStrSQL(strDesciva) & ", " & CDblSQL(dAliq) & ", 0, 0)"
            Me.Execute(strSQL)
            InsertIntoREGRIEPQ2 = True
        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        Finally
            lRecord.Clear()
            lRecord.Dispose()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function InsertIntoREGRIEPQ3(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByVal dtrTmp As DataRow) As Boolean
        '-------------------------------------------------------------------------------

        'INSERIMENTO DELLE IVA CORRISPETTIVO

        Dim strSQL As String = ""
        Try

            ' Unlike Q1 and Q2, there is no tabciva lookup here. The register type is fixed to
            ' 'C', the number comes from tt_nregcor, and description, rate and both amounts come
            ' from the row. Amounts are the caller's totals (sommaimpon, sommaimpos), so the row
            ' is inserted complete rather than at zero.
            strSQL = "INSERT INTO REGRIEP" & _
                     " (codditt, instid, ti_tregiva, ti_nregiva, ti_codiva," & _
                     " ti_desiva, ti_aliq, ti_imponpe, ti_impospe)" & _
                     " VALUES (" & _
                     CStrSQL(strDitta) & ", " & lIIRegriep & _
                     ", 'C', " & NTSCInt(dtrTmp("tt_nregcor")) & ", " & NTSCInt(dtrTmp("tt_codiva")) & ", " & CStrSQL(dtrTmp("tt_desiva")) & ", " & CDblSQL(NTSCDec(dtrTmp("tt_aliq"))) & ", " & CDblSQL(NTSCDec(dtrTmp("sommaimpon"))) & ", " & CDblSQL(NTSCDec(dtrTmp("sommaimpos"))) & ")"

            Me.Execute(strSQL)

            InsertIntoREGRIEPQ3 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function DeleteREGRIEP(ByVal lIIRegriep As Integer, ByVal strDitta As String) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""

        Try

            ' Removes every REGRIEP row for one instid and company, the same pair that all the
            ' insert methods write.
            strSQL = "DELETE FROM REGRIEP" & _
                     " WHERE instid = " & lIIRegriep & _
                     " AND codditt = " & CStrSQL(strDitta)

            Me.Execute(strSQL)

            DeleteREGRIEP = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function GetDatiFromREGRIEPQ1(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByVal dtrP As DataRow) As Boolean
        '-------------------------------------------------------------------------------
        Dim lRecord As DataTable
        Dim strSQL As String = ""
        lRecord = New DataTable
        Try
            ' Filters on all five key columns, so the result shows whether UpdateREGRIEPQ1, which
            ' matches on the same columns, would find a row.
            strSQL = "SELECT *" & _
                     " FROM REGRIEP" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND instid = " & lIIRegriep & _
                     " AND TI_TREGIVA = " & CStrSQL(NTSCStr(dtrP("ti_tregiva"))) & _
                    " AND TI_NREGIVA = " & NTSCInt(dtrP("ti_nregiva")) & _
                    " AND TI_CODIVA = " & NTSCInt(dtrP("ti_codiva"))
            lRecord = Me.OpenRecordset(strSQL)


            ' Only the row count matters; the selected data is discarded in Finally.
            If lRecord.Rows.Count = 0 Then
                GetDatiFromREGRIEPQ1 = False
                Exit Function
            End If
            GetDatiFromREGRIEPQ1 = True


        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        Finally
            lRecord.Clear()
            lRecord.Dispose()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function GetDatiFromREGRIEPQ2(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try

            ' dttTmp is assigned even when the query returns nothing, so callers get a table in
            ' both cases and False only signals that it is empty.
            strSQL = "SELECT *" & _
                     " FROM REGRIEP" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND instid = " & lIIRegriep

            dttTmp = Me.OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then
                GetDatiFromREGRIEPQ2 = False
                Exit Function
            End If

            GetDatiFromREGRIEPQ2 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function UpdateREGRIEPQ1(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByVal dtrP As DataRow) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try

            ' Adds the row's taxable and tax amounts to the stored totals instead of replacing
            ' them, so calling twice with the same source row counts it twice. Each sum is rounded
            ' to TrovaNdec(0) decimals; if that returns 2, then 10.00 + 2.345 is stored as
            ' ROUND(12.345, 2).
            strSQL = "UPDATE REGRIEP SET" & _
                    " TI_IMPONPE = ROUND(TI_IMPONPE + " & CDblSQL(NTSCDec(dtrP("ti_imponib"))) & ", " & TrovaNdec(0) & ")," & _
                    " TI_IMPOSPE = ROUND(TI_IMPOSPE + " & CDblSQL(NTSCDec(dtrP("ti_imposta"))) & ", " & TrovaNdec(0) & ") " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND instid = " & lIIRegriep & _
                    " AND TI_TREGIVA = " & CStrSQL(NTSCStr(dtrP("ti_tregiva"))) & _
                    " AND TI_NREGIVA = " & NTSCInt(dtrP("ti_nregiva")) & _
                    " AND TI_CODIVA = " & NTSCInt(dtrP("ti_codiva"))

            Me.Execute(strSQL)

            UpdateREGRIEPQ1 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function UpdateREGRIEPQ2(ByVal dtrRegriep As DataRow) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try
            With dtrRegriep


                ' Overwrites the three amounts with the values already in the row, each rounded to
                ' TrovaNdec(0) decimals. This includes TI_IMPOSPEINDET, which none of the inserts
                ' set. The key, including codditt and instid, is taken from the row itself, so the
                ' row must carry those columns.
                strSQL = "UPDATE REGRIEP SET" & _
                " TI_IMPONPE = ROUND(" & CDblSQL(NTSCDec(.Item("TI_IMPONPE"))) & ", " & TrovaNdec(0) & ")," & _
                " TI_IMPOSPE = ROUND(" & CDblSQL(NTSCDec(.Item("TI_IMPOSPE"))) & ", " & TrovaNdec(0) & ")," & _
                " TI_IMPOSPEINDET = ROUND(" & CDblSQL(NTSCDec(.Item("TI_IMPOSPEINDET"))) & ", " & TrovaNdec(0) & ")" & _
                " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                " AND instid = " & NTSCInt(.Item("instid")) & _
                " AND TI_TREGIVA = " & CStrSQL(NTSCStr(.Item("ti_tregiva"))) & _
                " AND TI_NREGIVA = " & NTSCInt(.Item("ti_nregiva")) & _
              " AND TI_CODIVA = " & NTSCInt(.Item("ti_codiva"))

            End With


            Me.Execute(strSQL)

            UpdateREGRIEPQ2 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function UpdateREGRIEPQ3(ByVal strDitta As String, ByVal lIIRegriep As Integer, ByVal dtrTmp As DataRow) As Integer
        '-------------------------------------------------------------------------------
        'AGGIORNAMENTO RIGHE IVA CORRISPETTIVI
        Dim strSQL As String = ""
        Try

            ' Replaces the two amounts with the caller's totals without rounding, for the 'C' row
            ' with the same instid, number and VAT code that InsertIntoREGRIEPQ3 creates.
            strSQL = "UPDATE REGRIEP SET " & _
                " REGRIEP.ti_imponpe = " & CDblSQL(NTSCDec(dtrTmp("sommaimpon"))) & ", REGRIEP.ti_impospe = " & CDblSQL(NTSCDec(dtrTmp("sommaimpos"))) & _
                " WHERE REGRIEP.instid = " & lIIRegriep & " AND REGRIEP.ti_codiva = " & NTSCInt(dtrTmp("tt_codiva")) & " AND REGRIEP.ti_nregiva = " & NTSCInt(dtrTmp("tt_nregcor")) & " AND REGRIEP.ti_tregiva = " & "'C' AND codditt = " & CStrSQL(strDitta)

            ' Returns what Execute yields, converted to Integer under Option Strict Off, rather
            ' than a fixed True.
            UpdateREGRIEPQ3 = Execute(strSQL)

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromRitenutQ1(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer) As Decimal
        '-------------------------------------------------------------------------------

        'Leggo solo da prinot le ritenute

        Dim lRecord As DataTable
        Dim strSQL As String = ""
        lRecord = New DataTable
        Try

            strSQL = "SELECT SUM(pn_importo) as ritenut" & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc WHERE codditt = " & CStrSQL(strDitta) & " AND tb_tipmov = 'O' AND pn_conto = " & lConto & " AND pn_annpar = " & nAnnpar & " AND pn_numpar = " & lNumpar & " AND pn_alfpar = " & CStrSQL(strAlfpar) & " AND pn_riga > 1"

            lRecord = Me.OpenRecordset(strSQL)
            ' An aggregate without GROUP BY returns one row even when nothing matches, so the
            ' empty case depends on how NTSCDec treats the null sum.
            If lRecord.Rows.Count > 0 Then
                GetDATIFromRitenutQ1 = NTSCDec(lRecord.Rows(0).Item("ritenut"))
            Else
                GetDATIFromRitenutQ1 = 0
            End If
        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        Finally
            lRecord.Clear()
            lRecord.Dispose()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromTabanaz(ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try
            ' Returns all tabanaz columns for the company; False means the company has no rows
            ' there.
            strSQL = "SELECT * FROM tabanaz WHERE codditt = " & CStrSQL(strDitta)
            dttTmp = OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                GetDATIFromTabanaz = False
                Exit Function
            End If
            GetDATIFromTabanaz = True
        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromTabatti(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try
            ' The value "A" selects every activity of the year; any other value must match
            ' tb_atmentri exactly. ToString is needed because IIf returns Object.
            strSQL = "SELECT * FROM tabatti WHERE codditt = " & CStrSQL(strDitta) & " AND tb_anno = " & nAnno & IIf(strMentriinput <> "A", " AND tb_atmentri = " & CStrSQL(strMentriinput), "").ToString & " ORDER BY tb_codatti "
            dttTmp = OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                GetDATIFromTabatti = False
                Exit Function
            End If
            GetDATIFromTabatti = True
        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromTabattiQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try
            ' Reads only the activity code and tb_atmentri for every activity of the year, ordered
            ' by code.
            strSQL = "SELECT tb_codatti, tb_atmentri FROM tabatti WHERE codditt = " & CStrSQL(strDitta) & " AND tb_anno = " & nAnno & " ORDER BY tb_codatti ASC"
            dttTmp = OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                GetDATIFromTabattiQ1 = False
                Exit Function
            End If
            GetDATIFromTabattiQ1 = True
        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromTabattiQ2(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM tabatti WHERE codditt = " & CStrSQL(strDitta) & " and tb_anno = " & nAnno
            ' Only "T" and "M" filter exactly. Any other value, "A" included, keeps every activity
            ' whose tb_atmentri is not 'N', unlike GetDATIFromTabatti, where any value other than
            ' "A" is matched exactly.
            If strMentriinput = "T" Or strMentriinput = "M" Then
                strSQL &= " and tb_atmentri = " & CStrSQL(strMentriinput)
            Else
                strSQL &= " and tb_atmentri <> 'N'"
            End If
            strSQL &= " ORDER BY tb_codatti "
            dttTmp = OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                GetDATIFromTabattiQ2 = False
                Exit Function
            End If
            GetDATIFromTabattiQ2 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromTabattiQ3(ByVal strDitta As String, ByVal nAnnoulliq As Integer, ByVal strMentriForm As String, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try

            ' Runs the same query as GetAUTOTRASPORTATOREFromTabatti. The ascending order puts the
            ' lowest tb_regautotr first.
            strSQL = "SELECT tb_regautotr FROM tabatti WHERE codditt = " & CStrSQL(strDitta) & " AND tb_atmentri = " & CStrSQL(strMentriForm) & " AND tb_anno = " & nAnnoulliq & " ORDER BY tb_regautotr ASC"
            dttTmp = OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                GetDATIFromTabattiQ3 = False
                Exit Function
            End If
            GetDATIFromTabattiQ3 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetAUTOTRASPORTATOREFromTabatti(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strMentriinput As String, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------

        Dim strSQL As String = ""

        Try

            ' Filters on the exact tb_atmentri value passed, so "A" has no special meaning here.
            strSQL = "SELECT tb_regautotr FROM tabatti WHERE codditt = " & CStrSQL(strDitta) & " AND tb_atmentri = " & CStrSQL(strMentriinput) & " AND tb_anno = " & nAnno & " ORDER BY tb_regautotr ASC"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then
                GetAUTOTRASPORTATOREFromTabatti = False
                Exit Function
            End If

            GetAUTOTRASPORTATOREFromTabatti = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function UpdateTabattiQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nCodatti As Integer, ByVal dNewaliqesen As Decimal) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try

            ' Writes the new rate into the following year: a call for year N changes rows of
            ' tb_anno N+1. Only activities with the given code whose tb_prorata is not 'N' are
            ' changed. True is returned even if no row matched.
            strSQL = "UPDATE tabatti SET tb_aliqesen = " & CDblSQL(dNewaliqesen) & " WHERE tb_prorata <> 'N' AND codditt = " & CStrSQL(strDitta) & " AND tb_codatti = " & nCodatti & " AND tb_anno = " & nAnno + 1
            Execute(strSQL)
            UpdateTabattiQ1 = True

        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetDATIFromTabciva(ByVal nCodciva As Integer, ByRef dttTmp As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSQL As String = ""
        Try
            ' There is no row-count check, so True only means the query ran; callers must test
            ' dttTmp.Rows.Count themselves.
            strSQL = "SELECT * FROM tabciva WHERE tb_codciva = " & nCodciva
            dttTmp = OpenRecordset(strSQL)
            GetDATIFromTabciva = True
        Catch appException As Exception
            Throw New NTSException(GestError(appException, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
