' These methods read and write shop-floor phase progress rows in avlavp and work rows in mmlavce.
' Each builds SQL text by concatenation and runs it through OpenRecordset or Execute on the DBAZI
' database. The "RighePrec" group selects a line's earlier phases, marks one as settled ('V')
' against a document row, and writes the matching mmlavce row. ScriviLavcentRiordinaRigheLavcent
' then renumbers lce_rigaa within one document row. Each avlavp update first saves the current row
' into dsMemoAvlavp through MemorizzaAvlavp, and every method turns any exception into an
' NTSException that carries the SQL text.
Option Strict Off
Option Explicit On

Imports System.Data.Common

Partial Public Class CLDDBAVST
	Inherits CLD__BASE

    ''' <summary>
    ''' Selects the earlier phases of the order line found in the first MOVORD row of dsMovord,
    ''' joined to assris and attivit on firm, order type, year, series, number, line and phase. Only
    ''' rows of order type 'H' are kept, with a phase number below nFaseFinale, a stop before
    ''' dtstopFaseFinale and state 'C' or 'V'. The rows are returned in ds as table "AVLAVP". The
    ''' result is True whenever the method returns, because failures are raised rather than returned
    ''' as False.
    ''' </summary>
    Public Overridable Function ScriviLavcentRighePrecGetAvlavp(ByVal strDitta As String, ByRef dsMovord As DataSet, ByVal dtstopFaseFinale As String, ByVal nFaseFinale As Integer, ByRef ds As DataSet) As Boolean

        ' strSQL is declared outside the Try so the Catch can hand the statement text to
        ' GestError, even when the failure happens while it is still being built.
        Dim strSQL As String = ""


        Try

            ' Rows(0) throws if MOVORD is empty, and the Catch reports that with a still-empty
            ' strSQL.
            Dim dtrTemp As DataRow = dsMovord.Tables("MOVORD").Rows(0)

            'devo leggermi tutte le fasi precedenti che hanno lce_stop < lce_stop della fase da avanzare
            strSQL = "SELECT * FROM (avlavp INNER JOIN assris ON " & _
                                    " avlavp.codditt = assris.codditt " & _
                                    " AND avlavp.lce_ortipo = assris.as_tipork" & _
                                    " AND avlavp.lce_oranno = assris.as_anno" & _
                                    " AND avlavp.lce_orserie = assris.as_serie" & _
                                    " AND avlavp.lce_ornum = assris.as_numord" & _
                                    " AND avlavp.lce_orriga = assris.as_riga" & _
                                    " AND avlavp.lce_orfase = assris.as_fase) " & _
                                    " INNER JOIN attivit ON " & _
                                    " avlavp.codditt = attivit.codditt " & _
                                    " AND avlavp.lce_ortipo = attivit.at_tipork" & _
                                    " AND avlavp.lce_oranno = attivit.at_anno" & _
                                    " AND avlavp.lce_orserie = attivit.at_serie" & _
                                    " AND avlavp.lce_ornum = attivit.at_numord" & _
                                    " AND avlavp.lce_orriga = attivit.at_riga" & _
                                    " AND avlavp.lce_orfase = attivit.at_fase" & _
                            " WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    " AND lce_ortipo = 'H'" & _
                                    " AND lce_oranno = " & CLN__STD.NTSCStr(dtrTemp!mo_anno) & _
                                    " AND lce_orserie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrTemp!mo_serie)) & _
                                    " AND lce_ornum = " & CLN__STD.NTSCStr(dtrTemp!mo_numord) & _
                                    " AND lce_orriga = " & CLN__STD.NTSCStr(dtrTemp!mo_riga) & _
                                    " AND lce_orfase < " & nFaseFinale
            ' The comparison is strict, so a phase that stopped at exactly the same instant as the
            ' final phase is left out; the barcode query below uses <= instead.
            strSQL = strSQL & " AND lce_stop < " & CLN__STD.CDataOraSQL(dtstopFaseFinale)
            ' Sorting by lce_stato descending puts 'V' rows before 'C' rows within each phase, and
            ' phases come from the highest number down, so the phase closest to the final one is
            ' read first.
            strSQL = strSQL & " AND (lce_stato = 'C' OR lce_stato = 'V') " & _
                                " ORDER BY lce_orfase DESC, lce_stato DESC, lce_flevas, lce_stop "

            ' The row values are already copied into the SQL text, so dropping the reference does
            ' not affect the query.
            dtrTemp = Nothing

            'leggo il record
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP")

            Return True

        Catch ex As Exception
            ' GestError receives the statement text and the application error info, so the
            ' rethrown exception shows which SQL failed.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Marks one avlavp phase, chosen by firm and the lce_progr of dtrFasi, as settled ('V'). It
    ''' links the phase to document row T/current year/strSerieDoc/lNumT/lMmriga/lRigaa. The year
    ''' comes from the system clock at run time, not from the document. When strFlevas is "S" the
    ''' column is set to the literal 'S'; otherwise it is assigned to itself. For example, strFlevas
    ''' "N" leaves a stored 'S' as 'S'.
    ''' </summary>
    Public Overridable Function ScriviLavcentRighePrecUpdateAvlavp(ByVal strDitta As String, ByVal dtrFasi As DataRow, ByVal strSerieDoc As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal lRigaa As Integer, ByVal strFlevas As String, ByRef dsMemoAvlavp As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            'memorizzo contenuto attuale di avlavp
            MemorizzaAvlavp(strDitta, CLN__STD.NTSCInt(dtrFasi("lce_progr")), dsMemoAvlavp)

            'scrittura di lce_stato = V
            strSQL = "UPDATE avlavp SET " & _
                                        " lce_tipork = 'T', " & _
                                        " lce_anno = " & CStr(CLN__STD.NTSCInt(Year(Now))) & ", " & _
                                        " lce_serie = " & CLN__STD.CStrSQL(strSerieDoc) & ", " & _
                                        " lce_numdoc = " & CStr(lNumT) & ", " & _
                                        " lce_riga = " & CStr(lMmriga) & ", " & _
                                        " lce_rigaa = " & CStr(lRigaa) & ", " & _
                                        " lce_stato = 'V', " & _
                                        " lce_flevas = " & CLN__STD.NTSCStr(IIf(strFlevas = "S", "'S'", "lce_flevas"))

            ' Only firm and lce_progr identify the row, so the order fields of dtrFasi play no
            ' part in which row changes.
            strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND lce_progr = " & CLN__STD.NTSCStr(dtrFasi("lce_progr"))

            'aggiorno record
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Writes one mmlavce row for a previous phase. Header fields come from the first MOVORD row,
    ''' phase data from dtrFasi (an avlavp/assris/attivit row), and quantities and values from the
    ''' parameters. The VALUES list is matched to strCampi purely by position, so a column added to
    ''' or removed from one list must be added to or removed from the other at the same place.
    ''' </summary>
    Public Overridable Function ScriviLavcentRighePrecInsertLavcent(ByVal strDitta As String, ByVal strSerieDoc As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal lRigaa As Integer, ByRef dsMovord As DataSet, ByRef dtrFasi As DataRow, ByVal dTempodaEva As Decimal, ByVal dTempodaEvaes As Decimal, ByVal strFlevas As String, ByVal dScarto As Decimal, ByVal dValore As Decimal, ByVal dValmo As Decimal, ByVal dQtadisimp As Decimal, ByVal lIITTMmlavceT As Integer, ByVal dQtaFaseResidua As Decimal, ByVal dQtaDisimpNetta As Decimal) As Boolean

        Dim strSQL As String = ""
        Dim strCampi As String = ""

        Try

            strCampi = "codditt, " & _
                       "instid, " & _
                       "lce_riga, " & _
                       "lce_rigaa, " & _
                       "lce_ortipo, " & _
                       "lce_oranno, " & _
                       "lce_orserie, " & _
                       "lce_ornum, " & _
                       "lce_orriga, " & _
                       "lce_orfase, " & _
                       "lce_codart, " & _
                       "lce_codlavo, " & _
                       "lce_tempatte, " & _
                       "lce_tempese, " & _
                       "lce_tempattees, " & _
                       "lce_tempesees, " & _
                       "lce_flevas, " & _
                       "lce_codcent, " & _
                       "lce_qtaes, " & _
                       "lce_qtascart, " & _
                       "lce_start, " & _
                       "lce_stop, " & _
                       "lce_valore, " & _
                       "lce_valmo, " & _
                       "lce_commeca, " & _
                       "lce_subcommeca, " & _
                       "lce_controp, " & _
                       "lce_contocontr, " & _
                       "lce_codcena, " & _
                       "lce_codcfam, " & _
                       "lce_gtipork, " & _
                       "lce_ganno, " & _
                       "lce_gserie, " & _
                       "lce_gnumdoc, " & _
                       "lce_griga, " & _
                       "lce_grigaa, " & _
                       "lce_grqtaeva, " & _
                       "lce_grqtaevasca, " & _
                       "lce_grtatteva, " & _
                       "lce_grteseeva, " & _
                       "lce_grflevas, " & _
                       "lce_cmacora, " & _
                       "lce_pagaora, " & _
                       "lce_note, " & _
                       "lce_pagaoratt, " & _
                       "lce_cmacoratt, " & _
                       "lce_flelab, " & _
                       "lce_flcom, " & _
                       "lce_unlav, " & _
                       "lce_codcope, " & _
                       "lce_valorev, " & _
                       "lce_pmtaskid, " & _
                       "lce_pmsalcon, " & _
                       "lce_pmqtadis, " & _
                       "lce_pmvaldis, " & _
                        " lce_pmqtadisq, " & _
                       "lce_qtadisimp "

            ' lce_flattrezz routes the time. With "S" the converted dTempodaEva goes to
            ' lce_tempatte and lce_tempese gets 0. With "N" it is the reverse, and any other flag
            ' writes 0 to both. ConvOra60Ora100 converts the time from base-60 minutes to base-100
            ' using oApp.NDecSuTempiDiba decimals.
            strSQL = "INSERT INTO mmlavce (" & strCampi & ") VALUES (" & _
                                        CLN__STD.CStrSQL(strDitta) & ", " & _
                                        CStr(lIITTMmlavceT) & ", " & _
                                        CStr(lMmriga) & ", " & _
                                        CStr(lRigaa) & ", " & _
                                        CLN__STD.CStrSQL(CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("lce_ortipo"))) & ", " & _
                                        CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("lce_oranno")) & ", " & _
                                        CLN__STD.CStrSQL(CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("lce_orserie"))) & ", " & _
                                        CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("lce_ornum")) & ", " & _
                                        CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("lce_orriga")) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("lce_orfase")) & ", " & _
                                        CLN__STD.CStrSQL(CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("lce_codart"))) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("lce_codlavo")) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCStr(dtrFasi("lce_flattrezz")) = "S", CLN__STD.NTSCDec(CLN__STD.ConvOra60Ora100(dTempodaEva, oApp.NDecSuTempiDiba)), 0))) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCStr(dtrFasi("lce_flattrezz")) = "N", CLN__STD.NTSCDec(CLN__STD.ConvOra60Ora100(dTempodaEva, oApp.NDecSuTempiDiba)), 0))) & ", "

            ' The same flag split applies to dTempodaEvaes, filling lce_tempattees and
            ' lce_tempesees.
            strSQL = strSQL & CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCStr(dtrFasi("lce_flattrezz")) = "S", CLN__STD.NTSCDec(CLN__STD.ConvOra60Ora100(dTempodaEvaes, oApp.NDecSuTempiDiba)), 0))) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCStr(dtrFasi("lce_flattrezz")) = "N", CLN__STD.NTSCDec(CLN__STD.ConvOra60Ora100(dTempodaEvaes, oApp.NDecSuTempiDiba)), 0))) & ", "

            ' lce_qtaes takes the smaller of dQtaFaseResidua and dQtaDisimpNetta. For example,
            ' residual 10 with net 7 writes 7, and residual 5 with net 7 writes 5. lce_codcent is
            ' placed unquoted, so its text must be a valid number.
            strSQL = strSQL & CLN__STD.CStrSQL(strFlevas) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("lce_codcent")) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(dQtaFaseResidua <= dQtaDisimpNetta, dQtaFaseResidua, dQtaDisimpNetta))) & ", " & _
                                        CLN__STD.CDblSQL(dScarto) & ", " & _
                                        CLN__STD.CDataOraSQL(CLN__STD.NTSCStr(dtrFasi("LCE_START"))) & ", " & _
                                        CLN__STD.CDataOraSQL(CLN__STD.NTSCStr(dtrFasi("LCE_STOP"))) & ", "

            ' lce_commeca, lce_controp, lce_contocontr, lce_codcena, lce_unlav and lce_codcope are
            ' also written as bare text. The g* document-link fields are set to blanks and zeros,
            ' lce_grflevas and lce_pmsalcon to 'C', and lce_flelab and lce_flcom to 'N'. Cost
            ' rates come from the as_ fields and the note from at_note.
            strSQL = strSQL & CLN__STD.CDblSQL(dValore) & ", " & _
                                        CLN__STD.CDblSQL(dValmo) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("lce_commeca")) & ", " & _
                                        CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrFasi("lce_subcommeca"))) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("as_controp")) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("as_contocontr")) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("as_codcena")) & ", " & _
                                        CLN__STD.CStrSQL(CLN__STD.NTSCStr((dsMovord.Tables("MOVORD").Rows(0)).Item("mo_codcfam"))) & ", " & _
                                        "' ', " & _
                                        "0, " & _
                                        "' ', " & _
                                        "0, " & _
                                        "0, " & _
                                        "0, " & _
                                        "0, " & _
                                        "0, " & _
                                        "0, " & _
                                        "0, " & _
                                        "'C', " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrFasi("as_cmacora"))) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrFasi("as_pagaora"))) & ", " & _
                                        CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrFasi("at_note"))) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrFasi("as_pagaoratt"))) & ", " & _
                                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrFasi("as_cmacoratt"))) & ", " & _
                                        "'N', " & _
                                        "'N', " & _
                                        CLN__STD.NTSCStr(dtrFasi("lce_unlav")) & ", " & _
                                        CLN__STD.NTSCStr(dtrFasi("lce_codcope")) & ", " & _
                                        "0, " & _
                                        "0, " & _
                                        "'C', " & _
                                        "0, " & _
                                        "0, " & _
                                        "0, " & _
                                        CLN__STD.CDblSQL(dQtadisimp) & ")"


            'eseguo la query
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Renumbers lce_rigaa to 1..n for the mmlavce rows of one firm, instid and lce_riga, ordered
    ''' by phase and then by old lce_rigaa. It reads an ordered snapshot, negates every lce_rigaa in
    ''' the group, then finds each row by its negated old value and sets its new number. An empty
    ''' group skips the loop and still returns True.
    ''' </summary>
    Public Overridable Function ScriviLavcentRiordinaRigheLavcent(ByVal strDitta As String, ByVal lMmriga As Integer, ByVal lIITTMmlavceT As Integer) As Boolean

        Dim strSQL As String = ""
        ' The snapshot is taken before the negation, so it keeps the original positive values that
        ' the loop negates again to locate each row.
        Dim dtbTmpLce As New DataTable
        Dim i As Integer

        Try

            strSQL = "SELECT * FROM mmlavce " & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND instid = " & CStr(lIITTMmlavceT) & _
                    " AND lce_riga = " & CStr(lMmriga) & _
                    " ORDER BY lce_orfase ASC, lce_rigaa ASC"

            'leggo il recordset
            dtbTmpLce = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            'rendo negativi i valori di lce_rigaa
            strSQL = "UPDATE mmlavce" & _
                    " SET lce_rigaa = lce_rigaa * -1" & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND instid = " & CStr(lIITTMmlavceT) & _
                    " AND lce_riga = " & CStr(lMmriga)

            'aggiorno
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            'aggiorno l'ordinamento
            For i = 0 To dtbTmpLce.Rows.Count - 1

                'aggiornmento
                strSQL = "UPDATE mmlavce" & _
                    " SET lce_rigaa = " & (i + 1).ToString & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND instid = " & CStr(lIITTMmlavceT) & _
                    " AND lce_riga = " & CStr(lMmriga) & _
                    " AND lce_rigaa = " & (CLN__STD.NTSCInt((dtbTmpLce.Rows(i)).Item("lce_rigaa")) * -1).ToString

                'aggiorno
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Next i

            ' Negating first stops a new number from matching an old one. Take phase 10 with rigaa
            ' 3 and phase 20 with rigaa 1. Setting the first row to 1 directly would let the next
            ' UPDATE WHERE lce_rigaa = 1 hit both rows. If two rows of the group share an old
            ' value, the first update renumbers both and the second matches nothing.
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Selects avlavp rows in state 'S' whose lce_barcode equals strBarcode and whose
    ''' lce_codcopesup equals nOperaio, returned in ds as table "AVLAVP".
    ''' </summary>
    Public Overridable Function ScaricaRigheSGetAvlavp(ByVal strDitta As String, ByVal strBarcode As String, ByVal nOperaio As Integer, ByVal strDtstop As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            'devo leggermi tutte le fasi codice carico che hanno lce_stop < dtstop e lce_barcode pari a barcode
            strSQL = "SELECT * FROM avlavp WHERE " & _
                            " codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND lce_stato = 'S' AND lce_barcode = " & CLN__STD.CStrSQL(strBarcode) & _
                            " AND lce_codcopesup = " & nOperaio
            ' Inclusive bound: a row whose stop equals strDtstop is included.
            strSQL = strSQL & " AND lce_stop <= " & CLN__STD.CDataOraSQL(strDtstop)

            'leggo il record
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP")

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Applies the same settlement UPDATE as ScriviLavcentRighePrecUpdateAvlavp, to the row whose
    ''' lce_progr is in dtrTmp. It has the same current-year rule and the same keep-or-'S' rule for
    ''' lce_flevas.
    ''' </summary>
    Public Overridable Function ScaricaRigheSUpdateAvlavp(ByVal strDitta As String, ByVal strSerieDoc As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal lRigaa As Integer, ByVal strFlevas As String, ByVal dtrTmp As DataRow, ByRef dsMemoAvlavp As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            'memorizzo contenuto attuale di avlavp
            MemorizzaAvlavp(strDitta, CLN__STD.NTSCInt(dtrTmp("lce_progr")), dsMemoAvlavp)

            'scrittura uscita
            strSQL = "UPDATE avlavp SET " & _
                                        " lce_tipork = 'T', " & _
                                        " lce_anno = " & CStr(CLN__STD.NTSCInt(Year(Now))) & ", " & _
                                        " lce_serie = " & CLN__STD.CStrSQL(strSerieDoc) & ", " & _
                                        " lce_numdoc = " & CStr(lNumT) & ", " & _
                                        " lce_riga = " & CStr(lMmriga) & ", " & _
                                        " lce_rigaa = " & CStr(lRigaa) & ", " & _
                                        " lce_stato = 'V', " & _
                                        " lce_flevas = " & CLN__STD.NTSCStr(IIf(strFlevas = "S", "'S'", "lce_flevas")) & _
                                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND lce_progr = " & CLN__STD.NTSCStr(dtrTmp("lce_progr"))

            'aggiorno record
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Converts a count of seconds to an h.mmss decimal rather than decimal hours. Tracing 3725 s:
    ''' the seconds part is 3725 - 62*60 = 5, the total minutes are 62, the minutes part is 2 and
    ''' the hours are 1. The result is 1 + 0.02 + 0.0005 = 1.0205, rounded to four decimals by
    ''' ArrDbl. Fix truncates toward zero, so a negative input gives negative parts.
    ''' </summary>
    Public Overridable Function ConvertiSecondiinOre(ByVal dTempo As Decimal) As Decimal

        Dim dOre As Decimal
        Dim dMinuti As Decimal
        Dim dSecondi As Decimal
        ' strSQL is never filled here; it exists only so the Catch can call GestError like the
        ' other methods.
        Dim strSQL As String = ""

        Try

            'calcolo secondi
            dSecondi = dTempo - (Fix(dTempo / 60) * 60)

            'calcolo i minuti
            dTempo = Fix(dTempo / 60)

            'calcolo minuti residui
            dMinuti = dTempo - (Fix(dTempo / 60) * 60)

            'calcolo ore residue
            dOre = Fix(dTempo / 60)

            'ritorno la durata in ore
            Return CLN__STD.ArrDbl(dOre + (dMinuti / 100) + (dSecondi / 10000), 4)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Applies the same settlement UPDATE as the other two avlavp updates, to the row given
    ''' directly by lAvlavpProgr. MemorizzaAvlavp saves that same row first.
    ''' </summary>
    Public Overridable Function ScriviLavcentUpdateAvlavp(ByVal strDitta As String, ByVal strSerieDoc As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal lRigaa As Integer, ByVal strFlevas As String, ByVal lAvlavpProgr As Integer, ByRef dsMemoAvlavp As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            'memorizzo contenuto attuale di avlavp
            MemorizzaAvlavp(strDitta, lAvlavpProgr, dsMemoAvlavp)

            'scrittura uscita
            strSQL = "UPDATE avlavp SET " & _
                                        " lce_tipork = 'T', " & _
                                        " lce_anno = " & CStr(CLN__STD.NTSCInt(Year(Now))) & ", " & _
                                        " lce_serie = " & CLN__STD.CStrSQL(strSerieDoc) & ", " & _
                                        " lce_numdoc = " & CStr(lNumT) & ", " & _
                                        " lce_riga = " & CStr(lMmriga) & ", " & _
                                        " lce_rigaa = " & CStr(lRigaa) & ", " & _
                                        " lce_stato = 'V', " & _
                                        " lce_flevas = " & CLN__STD.NTSCStr(IIf(strFlevas = "S", "'S'", "lce_flevas")) & _
                                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND lce_progr = " & CStr(lAvlavpProgr)

            'aggiorno il record
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
