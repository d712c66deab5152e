' Data-access methods of a CLD__BASE-derived class that read and delete work rows in TTMOPERNP and
' TTGEGNNP, and read order headers, order lines and module settings. Each method builds its SQL as
' concatenated text, running deletions through Execute and queries through OpenRecordset. Work
' rows are scoped by company code and an instance id (instid), so only the rows of one run are
' touched. Every method declares strSQL before its Try, so the catch can pass the statement that
' failed to GestError, which is rethrown as NTSException. As a result, the Boolean methods return
' True on success and never return False.
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLD__BASE
Imports System.Data.SqlClient

Partial Public Class CLDORGNNP
    Inherits CLD__BASE

    ''' <summary>
    ''' Elimina record TTMopernp
    ''' </summary>
    Public Overridable Function DeleteTTMopernp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal dtrTmp As DataRow) As Boolean
        ' Starting at "" means a failure before the statement is built reports an empty statement
        ' rather than a stale one.
        Dim strSQL As String = ""

        Try

            ' The key comes from the source row's fd_ columns, mapped onto mn_anno, mn_serie and
            ' mn_numord. The filter does not include tipork or line numbers, so every line of that
            ' order within this instance is removed.
            strSQL = "DELETE FROM TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND instid = " & lIITTMoPernp _
                   & " AND mn_anno = " & NTSCStr(dtrTmp("fd_anno")) _
                   & " AND mn_serie = " & CStrSQL(dtrTmp("fd_serie")) _
                   & " AND mn_numord = " & NTSCStr(dtrTmp("fd_numdoc"))

            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Ricerca date inizio e fine
    ''' </summary>
    Public Overridable Function GetDatiniDatfin(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal dtrTmp As DataRow, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            With dtrTmp
                ' The join matches movord on the full line key, including mn_riga. The filter also
                ' includes mn_rigaa, so only the dates of the line described by dtrTmp are
                ' returned.
                strSQL = "SELECT movord.mo_datini, movord.mo_datfin " _
                       & "FROM TTMOPERNP " _
                       & "INNER JOIN movord ON TTMOPERNP.codditt = movord.codditt AND TTMOPERNP.mn_tipork = movord.mo_tipork AND TTMOPERNP.mn_anno = movord.mo_anno AND TTMOPERNP.mn_serie = movord.mo_serie AND TTMOPERNP.mn_numord = movord.mo_numord AND TTMOPERNP.mn_riga = movord.mo_riga " _
                       & "WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) _
                       & " AND instid = " & lIITTMoPernp _
                       & " AND mn_anno = " & NTSCStr(.Item("mn_anno")) _
                       & " AND mn_serie = " & CStrSQL(NTSCStr(.Item("mn_serie"))) _
                       & " AND mn_numord = " & NTSCStr(.Item("mn_numord")) _
                       & " AND mn_riga = " & NTSCStr(.Item("mn_riga")) _
                       & " AND mn_rigaa = " & NTSCStr(.Item("mn_rigaa"))
            End With

            ' ds is replaced with a new DataSet, and the caller reads mo_datini and mo_datfin from
            ' its table named "TTMOPERNP". When nothing matches, that table is empty but the
            ' method still returns True.
            ds = OpenRecordset(strSQL, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Imposta piede documento
    ''' </summary>
    Public Overridable Function SettaPiede(ByVal strDitta As String, ByVal bDtacUnaNotaPerImpegno As Boolean, ByVal nSeicTipo As Integer, ByVal lIITTMoPernp As Integer, ByVal dtrImpCli As DataRow, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            With dtrImpCli
                ' In one-note-per-order mode, the charges come from the order header in testord.
                ' Otherwise they come from a work row that shares the grouping fields of
                ' dtrImpCli.
                If bDtacUnaNotaPerImpegno Then

                    strSQL = "SELECT td_speacc, td_speimb, td_speaccv, td_speimbv " _
                           & "FROM testord " _
                           & "WHERE codditt = " & CStrSQL(strDitta) _
                           & " AND td_anno = " & NTSCStr(.Item("mn_anno")) _
                           & " AND td_serie = " & CStrSQL(.Item("mn_serie")) _
                           & " AND td_numord = " & NTSCStr(.Item("mn_numord"))

                    ' nSeicTipo 1, 2 and 3 select tipork 'R', 'X' and 'Y'. Any other value adds no
                    ' tipork filter, so headers of every type with that year, series and number
                    ' can be returned.
                    Select Case nSeicTipo
                        Case 1
                            strSQL &= " AND td_tipork = 'R'"
                        Case 2
                            strSQL &= " AND td_tipork = 'X'"
                        Case 3
                            strSQL &= " AND td_tipork = 'Y'"
                    End Select

                    dttTmp = OpenRecordset(strSQL)

                Else

                    ' TOP 1 limits the result to at most one row. A row qualifies only if it
                    ' agrees with dtrImpCli on each field listed below.
                    strSQL = "SELECT TOP 1 mn_speacc, mn_speimb, mn_speaccv, mn_speimbv " _
                           & "FROM ttmopernp " _
                           & "WHERE codditt = " & CStrSQL(strDitta) _
                           & " AND instid = " & lIITTMoPernp _
                           & " AND mn_conto = " & NTSCStr(.Item("mn_conto")) _
                           & " AND mn_codagen = " & NTSCStr(.Item("mn_codagen")) _
                           & " AND mn_codagen2 = " & NTSCStr(.Item("mn_codagen2")) _
                           & " AND mn_tipobf = " & NTSCStr(.Item("mn_tipobf")) _
                           & " AND mn_codpaga = " & NTSCStr(.Item("mn_codpaga")) _
                           & " AND mn_codese = " & NTSCStr(.Item("mn_codese")) _
                           & " AND mn_tmscont1 = " & CDblSQL(NTSCDec(.Item("mn_tmscont1"))) _
                           & " AND mn_tmscont2 = " & CDblSQL(NTSCDec(.Item("mn_tmscont2"))) _
                           & " AND mn_scopag = " & CDblSQL(NTSCDec(.Item("mn_scopag"))) _
                           & " AND mn_valuta = " & NTSCStr(.Item("mn_valuta")) _
                           & " AND mn_scorpo = " & CStrSQL(.Item("mn_scorpo")) _
                           & If(NTSCStr(.Item("mn_datapag")) = "", " AND mn_datapag IS NULL ", " AND mn_datapag = " & CDataSQL(NTSCStr(.Item("mn_datapag")))) _
                           & " AND mn_flspinc = " & CStrSQL(.Item("mn_flspinc")) _
                           & " AND mn_flbolli = " & CStrSQL(.Item("mn_flbolli")) _
                           & " AND mn_coddest = " & NTSCStr(.Item("mn_coddest")) _
                           & " AND mn_coddest2 = " & NTSCStr(.Item("mn_coddest2")) _
                           & " AND mn_magaz2 = " & NTSCStr(.Item("mn_magaz2"))

                    ' dttTmp is replaced in both branches. The caller must check its row count,
                    ' because an empty table still returns True.
                    dttTmp = OpenRecordset(strSQL)

                End If

            End With

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Cancella righe ttmopernp elaborate
    ''' </summary>
    Public Overridable Function CancellaRigheElaborate(ByVal dttRighe As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim dtrRighe As DataRow

        Try

            ' One DELETE is issued per row, each keyed on that row's own codditt and instid plus
            ' the full line key down to mn_tcindtagl. Integer fields pass through NTSCInt before
            ' CStr, so a null value is written as whatever NTSCInt returns for it. An exception
            ' stops the loop at the failing row, and the catch reports that row's statement.
            For Each dtrRighe In dttRighe.Rows
                strSQL = "DELETE FROM ttmopernp WHERE codditt = " & CStrSQL(dtrRighe("codditt")) _
                    & " AND instid = " & CStr(NTSCInt(dtrRighe("instid"))) _
                    & " AND mn_tipork = " & CStrSQL(dtrRighe("mn_tipork")) _
                    & " AND mn_anno = " & CStr(NTSCInt(dtrRighe("mn_anno"))) _
                    & " AND mn_serie = " & CStrSQL(dtrRighe("mn_serie")) _
                    & " AND mn_numord = " & CStr(NTSCInt(dtrRighe("mn_numord"))) _
                    & " AND mn_riga = " & CStr(NTSCInt(dtrRighe("mn_riga"))) _
                    & " AND mn_rigaa = " & CStr(NTSCInt(dtrRighe("mn_rigaa"))) _
                    & " AND mn_tcindtagl = " & CStr(NTSCInt(dtrRighe("mn_tcindtagl")))
                Execute(strSQL)
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' cancella record TTMOPERNP
    ''' </summary>
    Public Overridable Function CancellaRecordTTMOPERNP(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Boolean
        Dim strSQL As String = ""

        Try

            ' This delete matches DeleteTTMopernp but takes explicit key values instead of a
            ' DataRow. The Integer parameters are concatenated directly as numbers.
            strSQL = "DELETE FROM TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND instid = " & lIITTMoPernp _
                   & " AND mn_anno = " & nAnno _
                   & " AND mn_serie = " & CStrSQL(strSerie) _
                   & " AND mn_numord = " & lNumord

            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Controlla se moduli picking sono attivi
    ''' </summary>
    Public Overridable Function ControllaModuliPickingAnazmod(ByVal strDitta As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' Only module rows flagged am_abilit = 'S' count, for either of the two module codes
            ' listed.
            strSQL = "SELECT * FROM anazmod " _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND am_modulo IN (37, 103) " _
                   & " AND am_abilit = 'S'"

            ' The result is True if at least one of the two modules is enabled for the company. No
            ' row, or only disabled rows, gives False.
            Return OpenRecordset(strSQL).Rows.Count > 0

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Elimina chiave ordine da ttmopernp e ttgegnnp
    ''' </summary>
    Public Overridable Function EscludiOrdineDaElaborazione(ByVal strDitta As String, ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lIITTMoPernp As Integer, ByVal lIITTGeGnnp As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            ' The TTMOPERNP delete filters on mn_tipork and its own instance id, removing every
            ' line of the order in this run.
            strSQL = "DELETE FROM TTMOPERNP " _
                       & " WHERE codditt = " & CStrSQL(strDitta) _
                       & " AND mn_tipork = " & CStrSQL(strTipoRk) _
                       & " AND mn_anno = " & lAnno _
                       & " AND mn_serie = " & CStrSQL(strSerie) _
                       & " AND mn_numord = " & lNum _
                       & " AND instid = " & lIITTMoPernp

            Execute(strSQL)

            ' strSQL is overwritten before the second statement runs, so the catch always reports
            ' the statement that actually failed. If this delete fails, the TTMOPERNP delete has
            ' already been executed. TTGEGNNP is keyed by fd_ columns with no tipork filter and
            ' uses the separate lIITTGeGnnp instance id.
            strSQL = "DELETE FROM TTGEGNNP " _
                       & " WHERE codditt = " & CStrSQL(strDitta) _
                       & " AND fd_anno = " & lAnno _
                       & " AND fd_serie = " & CStrSQL(strSerie) _
                       & " AND fd_numdoc = " & lNum _
                       & " AND instid = " & lIITTGeGnnp

            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
