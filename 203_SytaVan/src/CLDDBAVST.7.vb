' Writes one new mmtrans row from a mix of explicit arguments and columns of a source DataRow,
' reads pairs of records from mmtrans, ttmovmatr and mmlavce by instid, and converts a packed
' hours-minutes-seconds decimal into seconds. The inserted row is typed 'U' and, through its
' mm_pr* columns, points at row lMmriga of the 'T' document lNumT in the same series and year, so
' the caller must know both document numbers and the instid before calling. Each reader fills two
' ByRef DataSets, one for the T instid and one for the U instid. Every method runs against DBAZI
' and reports failures as an NTSException that carries the SQL text being built or run, so callers
' see exceptions rather than a False result.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports System.Runtime.InteropServices

Partial Public Class CLDDBAVST
    Inherits CLD__BASE

    '----------------------------------------------------------------------------
    Public Overridable Function RecodVersaInsertMotransU(ByVal strDitta As String,
                                                         ByVal nMag1 As Integer,
                                                         ByVal nMag2 As Integer,
                                                         ByVal nCauscap As Integer,
                                                         ByVal dColli As Decimal,
                                                         ByVal dQuant As Decimal,
                                                         ByVal dPrezzo As Decimal,
                                                         ByVal dScont1 As Decimal,
                                                         ByVal dScont2 As Decimal,
                                                         ByVal dScont3 As Decimal,
                                                         ByVal nCodiva As Integer,
                                                         ByVal dPreziva As Decimal,
                                                         ByVal dPrezvalc As Decimal,
                                                         ByVal dProvv1 As Decimal,
                                                         ByVal strFlstat As String,
                                                         ByVal dProvv2 As Decimal,
                                                         ByVal dPrelist As Decimal,
                                                         ByVal dMassaKg As Decimal,
                                                         ByVal dMassaUM2 As Decimal,
                                                         ByVal dValstat As Decimal,
                                                         ByVal strProorig As String,
                                                         ByVal dmmValore As Decimal,
                                                         ByVal dQtadisimp As Decimal,
                                                         ByVal dColdisimp As Decimal,
                                                         ByVal dValdisimp As Decimal,
                                                         ByVal dVProvv As Decimal,
                                                         ByVal dVProvv2 As Decimal,
                                                         ByVal dMmValorev As Decimal,
                                                         ByVal dScont4 As Decimal,
                                                         ByVal dScont5 As Decimal,
                                                         ByVal dScont6 As Decimal, ByVal lIIMotransY As Integer, ByVal dtrMovordY As DataRow, ByVal strSerieDoc As String, ByVal lNumU As Integer, ByVal lMmrigaY As Integer, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByVal lIIMmtransU As Integer) As Boolean
        ' SQL is declared outside the Try so the Catch can pass whatever text was built so far to
        ' GestError. The VALUES list is positional: the nth value must match the nth name in
        ' StrField, so adding, removing or moving a column means editing both lists at the same
        ' position. The row's instid is lIIMmtransU exactly as given, because nothing here
        ' allocates it.
        Dim SQL As String = ""
        Dim StrField As String = ""

        ' Any failure ends in the Catch below, including a column name that dtrMovordY does not
        ' contain, which the DataRow indexer rejects. The method therefore never returns False.
        Try
            StrField = "codditt, instid, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_magaz, mm_magaz2, mm_causale, mm_causale2, " &
                "mm_codart, mm_unmis, mm_descr, mm_colli, mm_quant , mm_prezzo, mm_scont1, mm_scont2, mm_scont3, mm_codiva, mm_preziva, mm_prezvalc, " &
                "mm_controp, mm_provv, mm_commen, mm_flelab, mm_flcom, mm_flstat, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, " &
                "mm_salcon, mm_matric, mm_stasino, mm_prelist, mm_codnomc, mm_massakg, mm_massaum2, mm_valstat, mm_proorig, mm_provv2, mm_percvst, " &
                "mm_codcfam, mm_commeca, mm_subcommeca, mm_valore, mm_qtadisimp, mm_coldisimp, mm_valdisimp, mm_lotto, mm_qtafatt, mm_contocontr, " &
                "mm_codcena, mm_desint, mm_codvuo, mm_vprovv, mm_vprovv2, mm_ump, mm_note, mm_numpac, mm_codclie, " &
                "mm_prtipo, mm_pranno, mm_prserie, mm_prnum, mm_prriga, mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga, " &
                "mm_nptipo, mm_npanno, mm_npserie, mm_npnum, mm_npriga, mm_npqtadis, mm_npcoldis, mm_npvaldis, mm_npsalcon, mm_nprcoleva, " &
                "mm_nprquaeva, mm_nprflevas, mm_nprvalore, mm_misura1, mm_misura2, mm_misura3, mm_ultagg, mm_perqta, mm_flkit, mm_ktriga, " &
                "mm_prezivav, mm_valorev, mm_valdisimpv, mm_numpacv, mm_npvaldisv, mm_nprvalorev, mm_costorel, mm_datini, mm_datfin, mm_actipo, " &
                "mm_acanno, mm_acserie, mm_acnum, mm_scont4, mm_scont5, mm_scont6, " &
                "mm_cctipo, mm_ccanno, mm_ccserie, mm_ccnum, mm_ccriga, mm_numpex, " &
                "mm_flprznet, mm_flforf, mm_verdb, mm_umprz, mm_qtap, mm_przp, mm_przpval, mm_przpiva, mm_qtapdis, mm_npqtapdis, mm_nprqtapeva, mm_fase, mm_codlavo, mm_pmtaskid, mm_pmsalcon, mm_pmqtadis, mm_pmvaldis, mm_ubicaz"

            ' The head of the row holds the company, instid lIIMmtransU, type 'U', the calendar
            ' year of the system clock (not a document date), series strSerieDoc, number lNumU,
            ' row lMmrigaY, the two warehouses and nCauscap, with mm_causale2 fixed at 0. Article
            ' code, unit and description are copied from dtrMovordY rather than passed in.
            ' mm_ortipo 'Y' with lce_oranno, lce_orserie, lce_ornum and mo_riga points back at the
            ' source row. mm_salcon becomes 'C' only when lce_flevas is "C"; any other value,
            ' empty included, gives 'S'. IIf evaluates both branches, but each one only reads the
            ' row.
            SQL = "INSERT INTO mmtrans (" & StrField & ") VALUES (" &
                                         CStrSQL(strDitta) & ", " &
                                         lIIMmtransU & ", " &
                                         "'U', " &
                                         NTSCInt(Year(Now())) & ", " & CStrSQL(strSerieDoc) & ", " &
                                         lNumU & ", " &
                                         lMmrigaY & ", " &
                                         nMag1 & ", " &
                                         nMag2 & ", " &
                                         nCauscap & ", " &
                                         "0, " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_codart"))) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_unmis"))) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_descr"))) & ", " &
                                         CDblSQL(dColli) & ", " &
                                         CDblSQL(dQuant) & ", " &
                                         CDblSQL(dPrezzo) & ", " &
                                         CDblSQL(dScont1) & ", " &
                                         CDblSQL(dScont2) & ", " &
                                         CDblSQL(dScont3) & ", " &
                                         nCodiva & ", " &
                                         CDblSQL(dPreziva) & ", " &
                                         CDblSQL(dPrezvalc) & ", " &
                                         NTSCInt(dtrMovordY("mo_controp")) & ", " &
                                         CDblSQL(dProvv1) & ", " &
                                         NTSCInt(dtrMovordY("mo_commen")) & ", " &
                                         "'N', " &
                                         "'N', " &
                                         CStrSQL(strFlstat) & ", " &
                                         "'Y', " &
                                         NTSCInt(dtrMovordY("lce_oranno")) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("lce_orserie"))) & ", " &
                                         NTSCInt(dtrMovordY("lce_ornum")) & ", " &
                                         NTSCInt(dtrMovordY("mo_riga")) & ", " &
                                         CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dtrMovordY("lce_flevas")) = "C", CStrSQL(CLN__STD.NTSCStr(dtrMovordY("lce_flevas"))), "'S'")) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_matric"))) & ", " &
                                         "'S', " &
                                         CDblSQL(dPrelist) & "," &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("ar_codnomc"))) & ", " &
                                         CDblSQL(dMassaKg) & ", " &
                                         CDblSQL(dMassaUM2) & ", " &
                                         CDblSQL(dValstat) & ", " &
                                         CStrSQL(strProorig) & ", " &
                                         CDblSQL(dProvv2) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("ar_percvst"))) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_codcfam"))) & ", " &
                                         NTSCInt(dtrMovordY("mo_commeca")) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_subcommeca"))) & "," &
                                         CDblSQL(dmmValore) & ", "
            ' mm_qtadisimp, mm_coldisimp and mm_valdisimp come from the arguments in that order.
            ' SQL is built through several appends, which together form a single INSERT statement.
            SQL = SQL & CDblSQL(dQtadisimp) & ", " &
                                         CDblSQL(dColdisimp) & ", " &
                                         CDblSQL(dValdisimp) & ", "
            ' From mm_lotto onward, mm_qtafatt, mm_codvuo and mm_numpac are fixed at 0. The mm_pr*
            ' group gets 'T', the current year, strSerieDoc, lNumT and lMmriga, which ties this
            ' 'U' row to one row of the 'T' document. mm_ktriga stores the row's own mo_riga when
            ' mo_flkit is "A" or "S" and mo_ktriga otherwise. For example, flkit "S" with mo_riga
            ' 3 and mo_ktriga 1 stores 3, while flkit "N" stores 1. mm_ultagg takes the date and
            ' time of Now, while mm_datini and mm_datfin take only its date.
            SQL = SQL & NTSCInt(dtrMovordY("mo_lotto")) & ", " &
                                         "0, " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_contocontr"))) & ", " &
                                         NTSCInt(dtrMovordY("mo_codcena")) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_desint"))) & ", " &
                                         "0, " &
                                         CDblSQL(dVProvv) & ", " &
                                         CDblSQL(dVProvv2) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_ump"))) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("lce_note"))) & ", " &
                                         "0, " &
                                         NTSCInt(dtrMovordY("mo_codclie")) & ", " &
                                         "'T', " &
                                         NTSCInt(Year(Now())) & ", " & CStrSQL(strSerieDoc) & ", " &
                                         lNumT & ", " &
                                         lMmriga & ", " &
                                         "NULL, " &
                                         "0, " &
                                         "NULL, " &
                                         "0, " &
                                         "0, " &
                                         "NULL, " &
                                         "0, " &
                                         "NULL, " &
                                         "0, " &
                                         "0, " &
                                         "0, " &
                                         "0, " &
                                         "0, " &
                                         "'C', " &
                                         "0, " &
                                         "0, " &
                                         "'C', " &
                                         "0, " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_misura1"))) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_misura2"))) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_misura3"))) & ", " &
                                         CDataOraSQL(Now) & ", " &
                          CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_perqta"))) & ", " &
                          CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_flkit"))) & ", " &
                          NTSCInt(IIf(CLN__STD.NTSCStr(dtrMovordY("mo_flkit")) = "A" Or CLN__STD.NTSCStr(dtrMovordY("mo_flkit")) = "S", dtrMovordY("mo_riga"), dtrMovordY("mo_ktriga"))) & ", " &
                          "0, " &
                          CDblSQL(dMmValorev) & ", " &
                          "0, " &
                          "0, " &
                          "0, " &
                          "0, " &
                          "0, " &
                          CDataSQL(Now) & ", " &
                          CDataSQL(Now) & ", " &
                          "NULL, " &
                          "0, " &
                          "NULL, " &
                          "0, " &
                          CDblSQL(dScont4) & ", " &
                          CDblSQL(dScont5) & ", " &
                          CDblSQL(dScont6) & ", " &
                                         "NULL, " &
                                         "0, " &
                                         "NULL, " &
                                         "0, " &
                                         "0, " &
                                         "0, " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_flprznet"))) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_flforf"))) & ", " &
                                         NTSCInt(dtrMovordY("mo_verdb")) & ", " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_umprz"))) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_qtap"))) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_przp"))) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_przpval"))) & ", " &
                                         CDblSQL(CLN__STD.NTSCDec(dtrMovordY("mo_przpiva"))) & ", " &
                                         "0, " &
                                         "0, " &
                                         "0, " &
                                         NTSCInt(dtrMovordY("mo_fase")) & ", " &
                                         NTSCInt(dtrMovordY("mo_codlavo")) & ", " &
                                         NTSCInt(dtrMovordY("mo_pmtaskid")) & ", " &
                                         "'C', " &
                                         "0, " &
                                         "0, " &
                                         CStrSQL(CLN__STD.NTSCStr(dtrMovordY("mo_ubicaz"))) & ")"
            'esegue la insert
            Me.Execute(SQL, DBTIPO.DBAZI, Nothing)

            ' Reached only when Execute returns without throwing. The True value adds no other
            ' information.
            Return True

        Catch excp As Exception
            ' The SQL passed to GestError may be only a partial statement if the failure happened
            ' while reading dtrMovordY, before Execute was called.
            Throw New NTSException(GestError(excp, Me, SQL, oApp.InfoError, "", False))
        End Try
    End Function
    '----------------------------------------------------------------------------
    Public Overridable Function RecordVersaGetMmtransTU(ByVal strDitta As String,
                                                        ByVal lIIMmtransT As Integer, ByVal lIIMmtransU As Integer,
                                                        ByRef dsT As DataSet, ByRef dsU As DataSet) As Boolean
        ' strSQL lives outside the Try so the Catch reports whichever of the two queries was
        ' current when the failure happened.
        Dim strSQL As String = ""

        Try
            'RECORD
            strSQL = "SELECT * FROM mmtrans WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIMmtransT
            ' dsT replaces whatever DataSet the caller passed in. Both queries use the same
            ' "MOVMAG" argument.
            dsT = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG", Nothing, Nothing)
            ' strSQL is reassigned before the second open, so an error there is reported with the
            ' U query text. If the first open throws, dsU keeps the value the caller passed.
            strSQL = "SELECT * FROM mmtrans WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIMmtransU
            dsU = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG", Nothing, Nothing)

            ' Nothing here checks how many rows each query returned, so callers must inspect dsT
            ' and dsU themselves.
            Return True

        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    '----------------------------------------------------------------------------
    Public Overridable Function RecordVersaGetTTMovmatrTU(ByVal strDitta As String,
                                                        ByVal lIITTMovmatrT As Integer, ByVal lIITTMovmatrU As Integer,
                                                        ByRef dsT As DataSet, ByRef dsU As DataSet) As Boolean
        ' Same two-query pattern as the mmtrans reader, applied to ttmovmatr with the "MOVMATR"
        ' argument.
        Dim strSQL As String = ""

        Try
            'RECORD
            strSQL = "SELECT * FROM ttmovmatr WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMovmatrT
            ' The T record is read first. A failure here leaves dsU untouched and reports the T
            ' query text.
            dsT = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMATR", Nothing, Nothing)
            strSQL = "SELECT * FROM ttmovmatr WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMovmatrU
            ' Reusing strSQL keeps the error report aligned with the query that was actually
            ' running.
            dsU = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMATR", Nothing, Nothing)

            ' True only confirms that both opens completed. Empty results are not detected here.
            Return True

        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function RecordVersaGetMMLavceTU(ByVal strDitta As String,
                                                     ByVal lIITTMmlavceT As Integer, ByVal lIITTMmlavceU As Integer,
                                                     ByRef dsT As DataSet, ByRef dsU As DataSet) As Boolean
        ' Same pattern again, this time on mmlavce with the "LAVCENT" argument for both DataSets.
        Dim strSQL As String = ""

        Try
            'RECORD
            strSQL = "SELECT * FROM mmlavce WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMmlavceT
            ' dsT is filled from lIITTMmlavceT before dsU, so an exception here leaves dsU as the
            ' caller passed it.
            dsT = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "LAVCENT", Nothing, Nothing)
            strSQL = "SELECT * FROM mmlavce WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMmlavceU
            ' The U query overwrites strSQL, so a failure reported from this point shows the
            ' mmlavce U query.
            dsU = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "LAVCENT", Nothing, Nothing)

            Return True

        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    '-------------------------------------------------------------------------------------
    Public Overridable Function ConvertiTempoinSecondi(ByVal dTempo As Decimal) As Decimal

        ' dTempo is read as hours in the integer part, minutes in the first two decimal digits and
        ' seconds in the rest. For example, 1.3045 gives 3600 + 30*60 + 45 = 5445. Because minutes
        ' always take two digits, 1.3 means 30 minutes, not 3.
        Dim decTheTime As Decimal = 0, decSecondi As Decimal = 0
        Dim decMinuti As Decimal = 0, decOre As Decimal = 0
        Dim strErr As String = ""

        Try

            ' The input is copied so the working value can be reduced step by step while dTempo
            ' keeps the original.
            decTheTime = dTempo

            'calcola totale in secondi
            decOre = Fix(decTheTime) * 3600
            ' Fix truncates toward zero, so negative values convert symmetrically. For example,
            ' -1.30 gives -3600 and -1800, for a total of -5400.
            decTheTime = (decTheTime - Fix(decTheTime)) * 100
            ' Minutes are not checked against 59: 0.75 yields 75 minutes, which is 4500 seconds.
            decMinuti = Fix(decTheTime) * 60
            decTheTime = (decTheTime - Fix(decTheTime)) * 100
            ' Digits beyond the fourth decimal remain as a fraction of a second. For example,
            ' 1.30455 gives 30.455 after the first shift, then 45.5 seconds, for a total of
            ' 5445.5.
            decSecondi = decTheTime
            ' The result is assigned to the function name rather than returned with Return, so the
            ' function yields this value when it ends normally.
            ConvertiTempoinSecondi = decOre + decMinuti + decSecondi

        Catch excp As Exception
            ' strErr is never filled, so the error report for this method carries no extra text. A
            ' Decimal overflow on a very large input would surface here.
            Throw New NTSException(GestError(excp, Me, strErr, oApp.InfoError, "", False))
        End Try
    End Function
End Class
