' Builds SQL for order-phase records in avlavp and the related tabcent, keyord, attivit and
' testord tables, and runs it through the inherited OpenRecordset (filling the ByRef DataSet) or
' Execute. TTSTQ and TTTABCENT act as work tables keyed by codditt plus an instid supplied by the
' caller. PreparaRecordVersabiliInsertTTStq packs phase keys into generic TTSTQ columns, and the
' ControllaCoeranzaTraFasi and RecordVersa readers alias them back to lce_ names, so writer and
' readers must keep the same column mapping. Every method returns True or rethrows as an
' NTSException built by GestError with the SQL text, so False is never returned.
Option Strict Off
Option Explicit On
Imports System.Data.Common

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient


Partial Public Class CLDDBAVST
    Inherits CLD__BASE

    ''' <summary>
    ''' Lists the work centres that have final phases (lce_flfinale 'S') in state C or S, with their
    ''' tabcent description. The inner join drops any avlavp centre that has no tabcent row for the
    ''' same codditt.
    ''' </summary>
    Public Overridable Function SelezioneDatiGetAvlavp(ByVal strDitta As String, ByVal lProgr As Integer, ByVal strElencoCentri As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT lce_codcent, tb_descent" & " FROM " & "avlavp INNER JOIN tabcent ON avlavp.codditt = tabcent.codditt AND avlavp.lce_codcent = tabcent.tb_codcent"
            ' The company, state and final-phase filters are always applied; the progress number
            ' and centre list below only narrow this base set.
            strSQL = strSQL & " WHERE avlavp.codditt = " & CStrSQL(strDitta) & " AND (lce_stato = '" & "C" & "' Or lce_stato = '" & "S" & "') AND lce_flfinale = " & "'S'"
            ' A zero lProgr means no filter on progress number rather than a search for progress
            ' 0.
            If lProgr <> 0 Then ' rif a: PrevistoControlloProgrPresnteAvlfasm
                strSQL = strSQL & " AND lce_progr = " & CStr(lProgr)
            End If
            If strElencoCentri <> "" Then
                ' Both this list filter and the progress filter can be active together, since each
                ' is appended with AND.
                strSQL = strSQL & " AND lce_codcent IN (" & ElencoCentriSQL(strElencoCentri) & ")"
            End If
            ' Grouping on code and description yields one row per centre even when it has many
            ' phases, ordered by centre code.
            strSQL = strSQL & " GROUP BY lce_codcent, tb_descent ORDER BY lce_codcent"
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "AVLAVP")

            Return True
        Catch ex As Exception
            ' Because the SQL is built step by step, strSQL holds only the text built so far if
            ' the failure happens while building it.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes one work row into TTTABCENT under the given instid. Only company, centre code and
    ''' description come from the caller; the 22 values line up with the 22 listed columns: four
    ''' zeros, tb_critico 'N', nine zeros, then NULL for the four description columns.
    ''' </summary>
    Public Overridable Function SelezioneDatiInsertTTTabcent(ByVal strDitta As String, ByVal lIITTTabcent As Integer, ByVal strLce_codcent As String, ByVal strTb_descent As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO TTTABCENT (codditt, instid, tb_codcent, tb_descent, tb_codrepacen, tb_pagaora, tb_cmacora, tb_capprod, tb_critico, tb_ccodcontr, tb_ccodcena," & _
                     " tb_cprzora, tb_magterz, tb_codcale, tb_pagaoratt, tb_cmacoratt, tb_nturni, tb_priorassop, tb_desrepacen, tb_descenacen, tb_descontrce, tb_desmagacen) VALUES (" & _
                     CStrSQL(strDitta) & ", " & lIITTTabcent & ", " & _
                     NTSCInt(strLce_codcent) & ", " & _
                     CStrSQL(strTb_descent) & ", " & _
                     "0, 0, 0, 0, " & "'N'" & ", 0, 0, 0, 0, 0, 0, 0, 0, 0, " & _
                     "NULL, NULL, NULL, NULL)"
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns the full avlavp rows of final phases in state C only, narrower than
    ''' SelezioneDatiGetAvlavp, which also accepts S, each with the ko_conto of its keyord order
    ''' line. The inner join on the six order-key columns drops any phase whose order line has no
    ''' keyord row.
    ''' </summary>
    Public Overridable Function RecordVersaGetAvlavp(ByVal strDitta As String, ByVal lProgr As Integer, ByVal strElencoCentri As String, ByVal nCodcent As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT avlavp.*, ko_conto FROM avlavp INNER JOIN keyord ON avlavp.codditt = keyord.codditt" & _
                                                         " AND avlavp.lce_ortipo = keyord.ko_tipork" & _
                                                         " AND avlavp.lce_oranno = keyord.ko_anno" & _
                                                         " AND avlavp.lce_orserie = keyord.ko_serie" & _
                                                         " AND avlavp.lce_ornum = keyord.ko_numord" & _
                                                         " AND avlavp.lce_orriga = keyord.ko_riga" & _
                           " WHERE avlavp.codditt = " & CStrSQL(strDitta) & _
                           " AND lce_stato = " & "'C'" & " AND lce_flfinale = " & "'S'" & _
                           IIf(lProgr <> 0, " AND lce_progr = " & CStr(lProgr), "").ToString & _
                           IIf(nCodcent <> 0, " AND lce_codcent = " & CStr(nCodcent), "").ToString & _
                           IIf(strElencoCentri <> "", " AND lce_codcent IN (" & ElencoCentriSQL(strElencoCentri) & ")", "").ToString & _
                           " ORDER BY lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase"
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "AVLAVP")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Finds the attivit phases of one order line that have no avlavp row for the same phase, using
    ''' a left join with an IS NULL test on the joined side. Year, number and line arrive as strings
    ''' and pass through NTSCInt; type and series pass through CStrSQL.
    ''' </summary>
    Public Overridable Function PreparaRecordVersabiliGetAttivit(ByVal strDitta As String, ByVal strlce_ortipo As String, ByVal strlce_oranno As String, ByVal strlce_orserie As String, _
                                                                 ByVal strlce_ornum As String, ByVal strlce_orriga As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try


            ' In the rows returned lce_orfase is always NULL, because only unmatched attivit rows
            ' pass the WHERE clause.
            strSQL = "SELECT at_tipork, at_fase, at_qtapr, at_qtaes, lce_orfase " _
                       & " FROM attivit LEFT JOIN avlavp ON attivit.codditt = avlavp.codditt" _
                                                     & " AND attivit.at_tipork = avlavp.lce_ortipo" _
                                                     & " AND attivit.at_anno = avlavp.lce_oranno" _
                                                     & " AND attivit.at_serie = avlavp.lce_orserie" _
                                                     & " AND attivit.at_numord = avlavp.lce_ornum" _
                                                     & " AND attivit.at_riga = avlavp.lce_orriga" _
                                                     & " AND attivit.at_fase = avlavp.lce_orfase" _
                    & " WHERE attivit.codditt = " & CStrSQL(strDitta) _
                   & " AND attivit.at_tipork = " & CStrSQL(strlce_ortipo) _
                   & " AND attivit.at_anno = " & NTSCInt(strlce_oranno) _
                   & " AND attivit.at_serie = " & CStrSQL(strlce_orserie) _
                   & " AND attivit.at_numord = " & NTSCInt(strlce_ornum) _
                   & " AND attivit.at_riga = " & NTSCInt(strlce_orriga) _
                   & " AND avlavp.lce_ortipo IS NULL"

            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "ATTIVIT")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns the other phases of the same order line (lce_orfase differs from the given one)
    ''' whose state is not C, S or V.
    ''' </summary>
    Public Overridable Function PreparaRecordVersabiliGetAvlavp(ByVal strDitta As String, ByVal strlce_ortipo As String, ByVal strlce_oranno As String, ByVal strlce_orserie As String, _
                                                                ByVal strlce_ornum As String, ByVal strlce_orriga As String, ByVal strlce_orfase As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "SELECT lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase" _
                   & " FROM avlavp" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND lce_ortipo = " & CStrSQL(strlce_ortipo) _
                   & " AND lce_oranno = " & NTSCInt(strlce_oranno) _
                   & " AND lce_orserie = " & CStrSQL(strlce_orserie) _
                   & " AND lce_ornum = " & NTSCInt(strlce_ornum) _
                   & " AND lce_orriga = " & NTSCInt(strlce_orriga) _
                   & " AND lce_orfase <> " & NTSCInt(strlce_orfase) _
                       & " AND (lce_stato <> 'C' AND lce_stato <> 'S' AND lce_stato <> 'V')"

            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "AVLAVP")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads customer account and td_magimp from the order header. The order type is fixed to 'H'
    ''' here rather than passed in, so it only finds headers of that type.
    ''' </summary>
    Public Overridable Function PreparaRecordVersabiliGetTestord(ByVal strDitta As String, ByVal strlce_oranno As String, _
                                                                 ByVal strlce_orserie As String, ByVal strlce_ornum As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "SELECT td_conto, td_magimp FROM testord " _
                   & "WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND td_tipork = 'H'" _
                   & " AND td_anno = " & NTSCInt(strlce_oranno) _
                   & " AND td_serie = " & CStrSQL(strlce_orserie) _
                   & " AND td_numord = " & NTSCInt(strlce_ornum)
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "TESTORD")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Stores one row per phase in TTSTQ under instid, reusing generic columns: tt_liv1 gets
    ''' lMmriga as text, tt_liv2 and tt_liv3 a single space, then centre, progress and flevas go to
    ''' tt_desliv1 to tt_desliv3, and series, year, number, line and phase to tt_unmis, tt_qtaric,
    ''' tt_qtacontr, tt_qtaconf and tt_qtanonc.
    ''' </summary>
    Public Overridable Function PreparaRecordVersabiliInsertTTStq(ByVal strDitta As String, ByVal lIITTStq As Integer, ByVal lMmriga As Integer, ByVal strlce_codcent As String, _
                                                                  ByVal strlce_progr As String, ByVal strlce_flevas As String, ByVal strlce_orserie As String, _
                                                                  ByVal strlce_oranno As String, ByVal strlce_ornum As String, ByVal strlce_orriga As String, _
                                                                  ByVal strlce_orfase As String) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "INSERT INTO TTSTQ (codditt, instid, tt_liv1, tt_liv2, tt_liv3, tt_desliv1, tt_desliv2, tt_desliv3, tt_unmis, tt_qtaric, " _
                                    & "tt_qtacontr, tt_qtaconf, tt_qtanonc) VALUES (" _
                                    & CStrSQL(strDitta) & ", " _
                                    & lIITTStq & ", " _
                                    & CStrSQL(NTSCStr(lMmriga)) & ", " _
                                    & "' ', ' ', " _
                                    & CStrSQL(NTSCStr(strlce_codcent)) & ", " _
                                    & CStrSQL(NTSCStr(strlce_progr)) & ", " _
                                    & CStrSQL(NTSCStr(strlce_flevas)) & ", " _
                                    & CStrSQL(strlce_orserie) & ", " _
                                    & NTSCInt(strlce_oranno) & ", " _
                                    & NTSCInt(strlce_ornum) & ", " _
                                    & NTSCInt(strlce_orriga) & ", " _
                                    & NTSCInt(strlce_orfase) & ")"
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads back every TTSTQ row for instid, aliasing each generic column to the lce_ name it was
    ''' filled from, so callers can treat the rows like avlavp data. No ORDER BY, unlike
    ''' RecordVersaGetTTStq.
    ''' </summary>
    Public Overridable Function ControllaCoeranzaTraFasiGetTTStq(ByVal strDitta As String, ByVal lIITTStq As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT tt_desliv1 As lce_codcent, tt_desliv2 As lce_progr, tt_desliv3 as lce_flevas, " & _
                     " tt_unmis As lce_orserie, tt_qtaric As lce_oranno, tt_qtacontr As lce_ornum, tt_qtaconf As lce_orriga, tt_qtanonc As lce_orfase" & _
                     " FROM TTSTQ WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTStq
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "TTSTQ")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Deletes the attivit phases of one order line that have no avlavp row and no executed
    ''' quantity. It is the same left-join test as PreparaRecordVersabiliGetAttivit plus at_qtaes =
    ''' 0, written in the SQL Server DELETE ... FROM join form.
    ''' </summary>
    Public Overridable Function PreparaRecordVersabiliCancellaFasiNonLavorate(ByVal strDitta As String, ByVal strlce_ortipo As String, _
                                                                              ByVal strlce_oranno As String, ByVal strlce_orserie As String, _
                                                                              ByVal strlce_ornum As String, ByVal strlce_orriga As String) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "DELETE attivit " _
                   & " FROM attivit LEFT JOIN avlavp ON attivit.codditt = avlavp.codditt" _
                                                     & " AND attivit.at_tipork = avlavp.lce_ortipo" _
                                                     & " AND attivit.at_anno = avlavp.lce_oranno" _
                                                     & " AND attivit.at_serie = avlavp.lce_orserie" _
                                                     & " AND attivit.at_numord = avlavp.lce_ornum" _
                                                     & " AND attivit.at_riga = avlavp.lce_orriga" _
                                                     & " AND attivit.at_fase = avlavp.lce_orfase" _
                    & " WHERE attivit.codditt = " & CStrSQL(strDitta) _
                   & " AND attivit.at_tipork = " & CStrSQL(strlce_ortipo) _
                   & " AND attivit.at_anno = " & NTSCInt(strlce_oranno) _
                   & " AND attivit.at_serie = " & CStrSQL(strlce_orserie) _
                   & " AND attivit.at_numord = " & NTSCInt(strlce_ornum) _
                   & " AND attivit.at_riga = " & NTSCInt(strlce_orriga) _
                       & " AND attivit.at_qtaes = 0" _
                   & " AND avlavp.lce_ortipo IS NULL"
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Totals quantities per phase of one 'H' order line over records in state V or C. Despite its
    ''' prefix, strlce_oranno is an Integer and is appended as is, while number and line still go
    ''' through NTSCInt.
    ''' </summary>
    Public Overridable Function ControllaCoeranzaTraFasiGetAvlavp(ByVal strDitta As String, ByVal strlce_oranno As Integer, _
                                                                  ByVal strlce_orserie As String, ByVal strlce_ornum As String, _
                                                                  ByVal strlce_orriga As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "SELECT sum(lce_qtaesdav) as QTAESDAV, sum(lce_qtaes) as QTAES, sum(lce_qtascart) as QTASCART, lce_orfase" _
                   & " FROM avlavp" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND (lce_stato = 'V' OR lce_stato = 'C') " _
                   & " AND lce_ortipo = 'H' AND lce_oranno = " & strlce_oranno _
                   & " AND lce_orserie = " & CStrSQL(strlce_orserie) _
                   & " AND lce_ornum = " & NTSCInt(strlce_ornum) _
                   & " AND lce_orriga = " & NTSCInt(strlce_orriga) _
                   & " GROUP BY lce_orfase ORDER BY lce_orfase DESC"
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "AVLAVP")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Removes from the TTSTQ work set the rows of one progress number, which
    ''' PreparaRecordVersabiliInsertTTStq stored in tt_desliv2. The value is compared in its NTSCInt
    ''' form, unquoted.
    ''' </summary>
    Public Overridable Function ControllaCoeranzaTraFasiDeleteTTStq(ByVal strDitta As String, ByVal lIITTStq As Integer, ByVal strlce_progr As String) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "DELETE FROM ttstq " _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND instid = " & lIITTStq _
                   & " AND tt_desliv2 = " & NTSCInt(strlce_progr)


            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Counts the TTSTQ rows left for instid; COUNT(*) returns one row with NREC, 0 when the set is
    ''' empty, so the DataSet always has exactly one row.
    ''' </summary>
    Public Overridable Function ControllaCoeranzaTraFasiSelectTTStq(ByVal strDitta As String, ByVal lIITTStq As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "SELECT count(*) as NREC" _
                   & " FROM ttstq" _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND instid = " & lIITTStq

            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "TTSTQ")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Same column aliasing as ControllaCoeranzaTraFasiGetTTStq, but sorted by tt_desliv2, the
    ''' stored progress number, so rows come grouped by progress.
    ''' </summary>
    Public Overridable Function RecordVersaGetTTStq(ByVal strDitta As String, ByVal lIITTStq As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT tt_desliv1 As lce_codcent, tt_desliv2 As lce_progr, tt_desliv3 as lce_flevas, " & _
                                 " tt_unmis As lce_orserie, tt_qtaric As lce_oranno, tt_qtacontr As lce_ornum, tt_qtaconf As lce_orriga, tt_qtanonc As lce_orfase" & _
                                 " FROM TTSTQ" & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                     " AND instid = " & lIITTStq & _
                                 " ORDER BY tt_desliv2 "
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "TTSTQ")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Returns lce_modmat for every avlavp row of the company with the given progress number;
    ''' lProgr is appended directly with no zero check, so 0 looks for progress 0.
    ''' </summary>
    Public Overridable Function RecordVersaGetAvlavpModMat(ByVal strDitta As String, ByVal lProgr As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "SELECT lce_modmat FROM avlavp WHERE codditt = " & CStrSQL(strDitta) & " AND lce_progr = " & lProgr
            ds = OpenRecordset(strSQL, DBTIPO.DBPRC, "AVLAVP")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Turns a comma-separated centre list into text for an SQL IN clause. Each piece is trimmed,
    ''' passed through NTSCInt and back to text, and joined with ", ", so "3, 7" splits into "3" and
    ''' " 7", then trims to "3" and "7".
    ''' </summary>
    Private Function ElencoCentriSQL(ByVal strElencoCentri As String) As String
        Dim strRis As String = ""
        For Each strCentro As String In strElencoCentri.Split(","c)
            ' The separator goes in only before the second and later items, so the result has no
            ' leading or trailing comma.
            If strRis <> "" Then strRis &= ", "
            strRis &= CStr(NTSCInt(strCentro.Trim))
        Next
        Return strRis
    End Function

End Class
