' Copies order lines linked to an avlavp batch (company plus lce_progr) into the motrans work
' table, derives a ttartico work set from those copies, and writes edited values from that set
' back onto the motrans rows. The class also reads order headers, document-type rows, currency
' data and earlier quantities for a barcode. The ids lIIMotransY and lIIMotransH tag the two
' batches of motrans rows, and lIITTartico tags the ttartico batch, so callers must pass the same
' ids across calls. RecodVersaInsertMotrans fills motrans before
' ModificaScarichiCollegatiInsertTTArtico reads it, and GetTTArtico and UpdateMM work on what that
' insert produced. Every method returns True on success and otherwise throws an NTSException built
' by GestError from the exception and the last SQL text assigned to sSQL.
Imports Microsoft.VisualBasic
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDDBAVST
    Inherits CLD__BASE


    ''' <summary>
    ''' Runs two INSERT ... SELECT statements and one conditional UPDATE. The first copies the type
    ''' 'H' order lines joined to the avlavp rows of lProgr, tagged with lIIMotransY. The second
    ''' copies the order lines that point back to those H lines through their mo_*or fields, tagged
    ''' with lIIMotransH and scaled by the processed quantity. The UPDATE then caps some of the
    ''' second batch.
    ''' </summary>
    Public Overridable Function RecodVersaInsertMotrans(ByVal strDitta As String, ByVal lProgr As Integer, ByVal lIIMotransY As Integer, ByVal lIIMotransH As Integer) As Boolean

        Dim sSQL As String = "" 'CMD SQL
        Dim nRecordsAffected As Integer = 0
        ' Divisor used only by the second INSERT's scaling. The first INSERT always uses
        ' lce_qtaesdav alone.
        Dim strQtaEva As String = "lce_qtaesdav"

        Try

            ' The setting defaults to "0". The integer from NTSCInt is used as a Boolean, so any
            ' nonzero value adds scrap (lce_qtascart) to the processed quantity used for scaling.
            If CLN__STD.NTSCInt(GetSettingBus("BSDBAVMG", "Opzioni", ".", "ScaricaAncheScartiSingolaFase", "0", " ", "0")) Then strQtaEva = "(lce_qtaesdav + lce_qtascart)"


            '   INSERT MOTRANS PER RIGHE DI PRELIEVO H PER LAM (con articoli selezionati nella evasione di versamento)
            sSQL = "INSERT INTO motrans (codditt, instid, " & _
                                        "mo_codart, mo_colli, mo_quant, mo_ump, mo_unmis, mo_misura1, mo_misura2, mo_misura3, " & _
                                        "mo_quaeva, mo_coleva, mo_valoremm, mo_prezzo, mo_preziva, mo_prezvalc, mo_prelist, " & _
                                        "mo_scont1, mo_scont2, mo_scont3, mo_scont4, mo_scont5, mo_scont6, mo_provv, mo_provv2, " & _
                                        "mo_ricimp, mo_fase, mo_perqta, mo_descr, mo_desint, mo_note, mo_controp, " & _
                                        "mo_commen, mo_riga, mo_matric, mo_codcfam, mo_commeca, mo_subcommeca, mo_lotto, " & _
                                        "mo_contocontr, mo_codcena, mo_codclie, mo_flkit, mo_ktriga, mo_flprznet, mo_flforf, " & _
                                        "mo_verdb, mo_umprz, mo_przpval, mo_qtap, mo_przp, mo_przpiva, mo_codlavo, mo_pmtaskid, " & _
                                        "mo_ubicaz, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, mo_rigaor, mo_magaz, " & _
                                        "mo_codiva, mo_oqanno, mo_oqserie, mo_oqnum) " & _
                   "SELECT movord.codditt, " & lIIMotransY & ", " & _
                        "movord.mo_codart, " & _
                        "CASE WHEN movord.mo_colli <> 0 and lce_qtaesdav <> 0 THEN round(movord.mo_colli / (movord.mo_colli / lce_qtaesdav), 3) ELSE 0 END, " & _
                        "CASE WHEN movord.mo_quant <> 0 and lce_qtaesdav <> 0 THEN round(movord.mo_quant / (movord.mo_quant / lce_qtaesdav), 3) ELSE 0 END, " & _
                        "movord.mo_ump, movord.mo_unmis, movord.mo_misura1, movord.mo_misura2, movord.mo_misura3, " & _
                        "movord.mo_quaeva, movord.mo_coleva, movord.mo_valoremm, movord.mo_prezzo, movord.mo_preziva, movord.mo_prezvalc, movord.mo_prelist, " & _
                        "movord.mo_scont1, movord.mo_scont2, movord.mo_scont3, movord.mo_scont4, movord.mo_scont5, movord.mo_scont6, movord.mo_provv, movord.mo_provv2, " & _
                        "movord.mo_ricimp, movord.mo_fase, movord.mo_perqta, movord.mo_descr, movord.mo_desint, movord.mo_note, movord.mo_controp, " & _
                        "movord.mo_commen, movord.mo_riga, movord.mo_matric, movord.mo_codcfam, movord.mo_commeca, movord.mo_subcommeca, movord.mo_lotto, " & _
                        "movord.mo_contocontr, movord.mo_codcena, movord.mo_codclie, movord.mo_flkit, movord.mo_ktriga, movord.mo_flprznet, movord.mo_flforf, " & _
                        "movord.mo_verdb, movord.mo_umprz, movord.mo_przpval, movord.mo_qtap, movord.mo_przp, movord.mo_przpiva, movord.mo_codlavo, movord.mo_pmtaskid, ISNULL(mm_ubicaz, movord.mo_ubicaz), " & _
                        "movord.mo_tiporkor, movord.mo_annoor, movord.mo_serieor, movord.mo_numordor, movord.mo_rigaor, movord.mo_magaz, " & _
                        "movord.mo_codiva, movord.mo_anno, movord.mo_serie, movord.mo_numord " & _
                 "FROM avlavp " & _
                        "INNER JOIN movord ON avlavp.lce_orriga = movord.mo_riga AND avlavp.lce_ornum = movord.mo_numord AND avlavp.lce_orserie = movord.mo_serie " & _
                                                          "AND avlavp.lce_oranno = movord.mo_anno AND avlavp.lce_ortipo = movord.mo_tipork AND avlavp.codditt = movord.codditt " & _
                        "LEFT JOIN movprb ON movprb.codditt = movord.codditt AND mm_ortipo = mo_tipork AND mm_oranno = mo_anno AND mm_orserie = mo_serie " & _
                                                        "AND mm_ornum = mo_numord AND mm_orriga = mo_riga " & _
                 "WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   "   AND avlavp.lce_progr = " & lProgr & _
                   "   AND movord.mo_tipork = 'H'"

            ' Colli and quantity of each H line become round(x / (x / lce_qtaesdav), 3), which
            ' reduces to lce_qtaesdav. For example, mo_quant 10 and lce_qtaesdav 4 give 10 / 2.5 =
            ' 4. When either value is 0, the CASE yields 0 instead of dividing by zero. The
            ' location comes from a matching movprb row when one exists, else from the order line.
            ' mo_oqanno, mo_oqserie and mo_oqnum carry the H line's own order keys, and mo_oqtipo
            ' is not filled.
            nRecordsAffected = Execute(sSQL)

            '   INSERT MOTRANS PER RIGHE DI PRELIEVO H PER ODP DI FINITO COLLEGATI (NEL CASO SIANO PRESENTI)
            '   PER QUESTO INSERT HO NECESSITA' DI AVERE STESSO CONTEGGIO DI NUMERO MO_RIGA E MO_INSTID
            sSQL = "INSERT INTO motrans (codditt, instid, " & _
                        "mo_codart, mo_colli, mo_quant, mo_ump, mo_unmis, mo_misura1, mo_misura2, mo_misura3, " & _
                        "mo_quaeva, mo_coleva, mo_valoremm, mo_prezzo, mo_preziva, mo_prezvalc, mo_prelist, " & _
                        "mo_scont1, mo_scont2, mo_scont3, mo_scont4, mo_scont5, mo_scont6, mo_provv, mo_provv2, " & _
                        "mo_ricimp, mo_fase, mo_perqta, mo_descr, mo_desint, mo_note, mo_controp, " & _
                        "mo_commen, mo_riga, mo_matric, mo_codcfam, mo_commeca, mo_subcommeca, mo_lotto, " & _
                        "mo_contocontr, mo_codcena, mo_codclie, mo_flkit, mo_ktriga, mo_flprznet, mo_flforf, " & _
                        "mo_verdb, mo_umprz, mo_przpval, mo_qtap, mo_przp, mo_przpiva, mo_codlavo, mo_pmtaskid, " & _
                        "mo_ubicaz, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, mo_rigaor, mo_magaz, " & _
                        "mo_codiva, mo_oqtipo, mo_oqanno, mo_oqserie, mo_oqnum) " & _
                  "SELECT mY.codditt, " & lIIMotransH & ", " & _
                        "mY.mo_codart, " & _
                        "CASE WHEN movord.mo_colli <> 0 and " & strQtaEva & " <> 0 THEN round(mY.mo_colli / (movord.mo_colli / " & strQtaEva & "), 3) ELSE 0 END, " & _
                        "CASE WHEN movord.mo_quant <> 0 and " & strQtaEva & " <> 0 THEN round(mY.mo_quant / (movord.mo_quant / " & strQtaEva & "), 3) ELSE 0 END, " & _
                        "mY.mo_ump, mY.mo_unmis, mY.mo_misura1, mY.mo_misura2, mY.mo_misura3, " & _
                        "mY.mo_quaeva, mY.mo_coleva, mY.mo_valoremm, mY.mo_prezzo, mY.mo_preziva, mY.mo_prezvalc, mY.mo_prelist, " & _
                        "mY.mo_scont1, mY.mo_scont2, mY.mo_scont3, mY.mo_scont4, mY.mo_scont5, mY.mo_scont6, mY.mo_provv, mY.mo_provv2, " & _
                        "mY.mo_ricimp, mY.mo_fase, mY.mo_perqta, mY.mo_descr, mY.mo_desint, mY.mo_note, mY.mo_controp, " & _
                        "mY.mo_commen, mY.mo_riga, mY.mo_matric, mY.mo_codcfam, mY.mo_commeca, mY.mo_subcommeca, mY.mo_lotto, " & _
                        "mY.mo_contocontr, mY.mo_codcena, mY.mo_codclie, mY.mo_flkit, mY.mo_ktriga, mY.mo_flprznet, mY.mo_flforf, " & _
                        "mY.mo_verdb, mY.mo_umprz, mY.mo_przpval, mY.mo_qtap, mY.mo_przp, mY.mo_przpiva, mY.mo_codlavo, mY.mo_pmtaskid, ISNULL(mm_ubicaz, mY.mo_ubicaz), " & _
                        "mY.mo_tiporkor, mY.mo_annoor, mY.mo_serieor, mY.mo_numordor, mY.mo_rigaor, mY.mo_magaz, " & _
                        "mY.mo_codiva, my.mo_tipork, mY.mo_anno, mY.mo_serie, mY.mo_numord " & _
                   "FROM avlavp " & _
                        "INNER JOIN movord ON avlavp.lce_orriga = movord.mo_riga AND avlavp.lce_ornum = movord.mo_numord AND avlavp.lce_orserie = movord.mo_serie " & _
                                                          "AND avlavp.lce_oranno = movord.mo_anno AND avlavp.lce_ortipo = movord.mo_tipork AND avlavp.codditt = movord.codditt " & _
                        "INNER JOIN movord AS mY ON movord.codditt = mY.codditt AND movord.mo_tipork = mY.mo_tiporkor AND movord.mo_anno = mY.mo_annoor " & _
                                                         "AND movord.mo_serie = mY.mo_serieor AND movord.mo_numord = mY.mo_numordor AND movord.mo_riga = mY.mo_rigaor " & _
                        "LEFT JOIN movprb ON movprb.codditt = mY.codditt AND mm_ortipo = mY.mo_tipork AND mm_oranno = mY.mo_anno AND mm_orserie = mY.mo_serie " & _
                                                        "AND mm_ornum = mY.mo_numord AND mm_orriga = mY.mo_riga " & _
                    "WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                      "   AND avlavp.lce_progr = " & lProgr & _
                      "   AND movord.mo_tipork = 'H'"

            ' The alias mY is each movord line whose mo_tiporkor, mo_annoor, mo_serieor,
            ' mo_numordor and mo_rigaor equal the keys of an H line in the batch. Its colli and
            ' quantity are scaled by the share processed. For example, H quantity 100 with
            ' strQtaEva 30 and mY quantity 200 gives 200 / (100 / 30) = 60. mo_oqtipo is set to
            ' mY's own type so the UPDATE below can join back to it. This assignment overwrites
            ' the count from the first INSERT.
            nRecordsAffected = Execute(sSQL)

            '   Aggiorno Impegnato e modifico i Rif. Doc. dell'ordine y (righe di input)
            If nRecordsAffected > 0 Then

                '   Aggiorna quantit e colli in impegnato con evaso preconsuntivo
                sSQL = "UPDATE motrans " & _
                       "SET  mo_quant = CASE WHEN movord.mo_quapre <> 0 AND motrans.mo_quant > movord.mo_quapre THEN movord.mo_quapre ELSE motrans.mo_quant END, " & _
                        " mo_colli = CASE WHEN movord.mo_colpre <> 0 AND motrans.mo_colli > movord.mo_colpre THEN movord.mo_colpre ELSE motrans.mo_colli END " & _
                       " FROM movord INNER JOIN motrans ON movord.codditt = motrans.codditt AND movord.mo_tipork = motrans.mo_oqtipo AND movord.mo_anno = motrans.mo_oqanno " & _
                           "AND movord.mo_serie = motrans.mo_oqserie AND movord.mo_numord = motrans.mo_oqnum AND movord.mo_riga = motrans.mo_riga " & _
                       " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND movord.mo_tipork = 'Y' " & _
                       " AND movord.mo_flevapre = 'S'" & _
                       " AND movord.mo_quapre <> 0" & _
                       " AND motrans.instid = " & lIIMotransH

                ' Runs only if the second INSERT added rows, and touches only lIIMotransH rows
                ' whose source line is type 'Y', has mo_flevapre 'S' and has nonzero mo_quapre.
                ' Quantity is lowered to mo_quapre when larger: 60 with mo_quapre 50 becomes 50.
                ' Colli is capped by mo_colpre the same way, but only when mo_colpre is nonzero.
                Execute(sSQL)

            End If


            ' No count is checked, so True is returned even when no rows were inserted.
            Return True

        Catch ex As Exception

            ' sSQL holds the statement being built or run when the error occurred, so the report
            ' shows the statement that failed.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function ModificaScarichiCollegatiInsertTTArtico(ByVal strDitta As String, ByVal lIIMotransY As Integer, ByVal lIIMotransH As Integer, ByVal lIITTartico As Integer, ByRef nRecordsAffected As Integer) As Boolean

        ' Builds ttartico rows from the lIIMotransH batch of motrans, joined to artico and, when a
        ' phase row matches, to artfasi. ttartico columns are reused to carry motrans values that
        ' GetTTArtico and UpdateMM read back. The row count is returned through nRecordsAffected.
        Dim sSQL As String = "" 'CMD SQL
        Dim strFld As String = ""
        Dim strFld2 As String = ""

        Try

            'Controllo se su tabella articolo avanzate  presente ubicazione
            sSQL = "SELECT 1 FROM sys.columns WHERE Name = 'ar_ubicaz' AND " & _
                    "Object_ID = Object_ID('TTARTICO')"
            ' The column check runs on DBAZI. strFld and strFld2 are both set or both left empty,
            ' so the INSERT column list and the SELECT list always have the same length.
            If OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI).Rows.Count > 0 Then
                strFld = ", ar_ubicaz"
                strFld2 = ", mo_ubicaz"
            End If


            sSQL = "INSERT INTO ttartico (codditt, instid, " & _
                    "ar_codart, ar_descr, ar_codvar1, ar_codvar2, ar_codvar3, " & _
                    "ar_scomin, ar_maxlotto, ar_desint, ar_inesaur, ar_ripriord, ar_sublotto, ar_formula, ar_perragg, " & _
                    "ar_scomax, ar_scosic, ar_ggragg, ar_minord" + strFld & ")  " & _
                    "SELECT motrans.codditt, " & lIITTartico & ", " & _
                                "mo_codart, mo_descr, mo_riga, instid, mo_fase, mo_quant, " & _
                                "0, ' ', ar_geslotti, ar_gestmatr, mo_magaz, af_descr, 'M', 0, 0, mo_oqanno, mo_oqnum " + strFld2 & _
                            " FROM artico " & _
                                "INNER JOIN motrans ON artico.codditt = motrans.codditt AND artico.ar_codart = motrans.mo_codart " & _
                               "LEFT JOIN artfasi ON motrans.codditt = artfasi.codditt AND motrans.mo_codart = artfasi.af_codart AND motrans.mo_fase = artfasi.af_fase " & _
                            " WHERE motrans.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                               "  AND instid = " & lIIMotransH

            ' The mapping is positional: ar_codvar1 = mo_riga, ar_codvar2 = instid, ar_codvar3 =
            ' mo_fase, ar_scomin = mo_quant, ar_inesaur = ar_geslotti, ar_ripriord = ar_gestmatr,
            ' ar_sublotto = mo_magaz, ar_formula = af_descr, ar_ggragg = mo_oqanno and ar_minord =
            ' mo_oqnum. ar_formula is NULL when no artfasi row matches. ar_scosic and ar_scomax
            ' start at 0.
            nRecordsAffected = Execute(sSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function ModificaScarichiCollegatiGetTTArtico(ByVal strDitta As String, ByVal lIITTartico As Integer, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try

            ' Rows are inserted with ar_scosic 0, so only rows whose ar_scosic was later set to
            ' nonzero come back. ar_codiva, ar_contros and ar_perqta are taken from artico, not
            ' from ttartico.
            sSQL = "SELECT ttartico.*, ar_codiva, ar_contros, ar_perqta FROM ttartico INNER JOIN artico ON ttartico.codditt = artico.codditt AND ttartico.ar_codart = artico.ar_codart " & _
                   " WHERE ttartico.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND instid = " & lIITTartico & _
                   " AND ttartico.ar_scosic <> 0"

            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "TTARTICO")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function ModificaScarichiCollegatiGetTestord(ByVal strDitta As String, ByVal lProgr As Integer, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try

            'ds.Tables(0) = TESTORD ODP FINITO COLLEGATO
            sSQL = "SELECT testord.*  FROM testord " & _
                   "INNER JOIN avlavp ON testord.codditt = avlavp.codditt " & _
                   " AND testord.td_tipork = avlavp.lce_ortipo " & _
                   " AND testord.td_anno = avlavp.lce_oranno " & _
                   " AND testord.td_serie = avlavp.lce_orserie " & _
                   " AND testord.td_numord = avlavp.lce_ornum " & _
                   " WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND lce_progr = " & lProgr

            ' The join is per avlavp row, so a header repeats once for each avlavp row of lProgr
            ' that refers to the same order.
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "TESTORD")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function ModificaScarichiCollegatiGetMotrans(ByVal strDitta As String, ByVal lIIMotransY As Integer, ByVal lIIMotransH As Integer, ByVal strCodvar1 As String, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try
            'Total motrans input e output
            sSQL = "SELECT * FROM motrans " & _
                   " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND (instid = " & lIIMotransY & " OR instid = " & lIIMotransH & ")" & _
                   " AND mo_riga = " & CLN__STD.NTSCInt(strCodvar1)


            ' strCodvar1 is expected to hold a ttartico ar_codvar1 value, which is a motrans
            ' mo_riga. The result therefore holds the rows of both batches that share that line
            ' number.
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "MOTRANS")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function GetTabvalu(ByVal nCodVal As Integer, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try
            'Devo individuare la ue della valuta
            sSQL = "SELECT tb_ue, tb_cambeuro FROM tabvalu WHERE tb_codvalu = " & nCodVal

            ' There is no company filter here. The lookup is by currency code alone and may return
            ' no rows.
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "TABVALU")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function ModificaScarichiCollegatiUpdateMM(ByVal dtrTmp As DataRow, ByVal dColli As Decimal, ByVal dQuant As Decimal, ByVal strUmprz As String, ByVal dPrezzo As Decimal, ByVal dPrezvalc As Decimal, ByVal dPreziva As Decimal, ByVal dPrelist As Decimal, ByVal nCodiva As Integer, ByVal nControp As Integer, ByVal lContoContr As Integer, ByVal strDitta As String, ByVal lIIMotransY As Integer, ByVal lIIMotransH As Integer) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try

            ' Writes one ttartico row's values, plus the caller's prices, VAT code and accounts,
            ' onto motrans. The row is read back through the same column reuse as the insert:
            ' ar_codvar3 becomes the phase, ar_formula the phase description and ar_scomax
            ' mo_qtap.
            With dtrTmp

                'Update dei dati per input
                sSQL = "UPDATE motrans SET mo_codart = " & CLN__STD.CStrSQL(.Item("ar_codart")) & _
                    ",     mo_descr = " & CLN__STD.CStrSQL(.Item("ar_descr")) & _
                    ",     mo_desint = " & CLN__STD.CStrSQL(.Item("ar_desint")) & _
                    ",     mo_fase = " & NTSCInt(.Item("ar_codvar3")) & _
                    ",     mo_desfase = " & CLN__STD.CStrSQL(.Item("ar_formula")) & _
                    ",     mo_perqta = " & CLN__STD.CDblSQL(NTSCDec(.Item("ar_perqta"))) & _
                    ",     mo_qtap = " & CLN__STD.CDblSQL(NTSCDec(.Item("ar_scomax"))) & _
                    ",     mo_colli = " & CLN__STD.CDblSQL(dColli) & _
                    ",     mo_quant = " & CLN__STD.CDblSQL(dQuant) & _
                    ",     mo_umprz = " & CLN__STD.CStrSQL(strUmprz) & _
                    ",      mo_prezzo = " & CLN__STD.CDblSQL(dPrezzo) & _
                    ",      mo_prezvalc = " & CLN__STD.CDblSQL(dPrezvalc) & _
                    ",      mo_preziva = " & CLN__STD.CDblSQL(dPreziva) & _
                    ",      mo_prelist = " & CLN__STD.CDblSQL(dPrelist) & _
                    ",      mo_codiva = " & nCodiva & _
                    ",      mo_controp = " & nControp & _
                    ",      mo_contocontr = " & lContoContr

                ' The column exists in the DataRow only when ttartico has ar_ubicaz, since
                ' GetTTArtico selects ttartico.*. The SET fragment must be appended before the
                ' WHERE clause is added below.
                If dtrTmp.Table.Columns.Contains("ar_ubicaz") Then
                    sSQL = sSQL + ", mo_ubicaz = " & CLN__STD.CStrSQL(.Item("ar_ubicaz"))
                End If

                ' Matching both instids on mo_riga gives the lIIMotransY and lIIMotransH rows with
                ' that line number the same article, prices and quantities.
                sSQL = sSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    "   AND (instid = " & lIIMotransY & " OR instid = " & lIIMotransH & ")" & _
                                    "   AND mo_riga = " & CLN__STD.NTSCInt(.Item("ar_codvar1"))

            End With

            Execute(sSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function RecodVersaGetTestord(ByVal strDitta As String, ByVal strlce_oranno As String, ByVal strlce_orserie As String, ByVal strlce_ornum As String, ByRef ds As DataSet) As Boolean

        ' Legge da testord
        Dim sSQL As String = "" 'CMD SQL

        Try

            ' The order type is fixed to 'H', and the year and number strings are converted
            ' through NTSCInt before use.
            sSQL = "SELECT * FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                       " AND td_tipork = 'H'" & _
                                       " AND td_anno = " & CLN__STD.NTSCInt(strlce_oranno) & _
                                       " AND td_serie = " & CLN__STD.CStrSQL(strlce_orserie) & _
                                       " AND td_numord = " & CLN__STD.NTSCInt(strlce_ornum)

            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "TESTORD")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try


    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function RecodVersaGetTabtpbf(ByVal strDitta As String, ByVal strtd_tipobf As String, ByRef ds As DataSet) As Boolean

        ' LEGGE DA TABELLA TABTBPF

        Dim sSQL As String = "" 'CMD SQL

        Try

            sSQL = "SELECT tb_tcaumag, tb_tcauscap FROM tabtpbf" & _
                   " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND tb_codtpbf = " & CLN__STD.NTSCInt(strtd_tipobf)

            ' Returns the two causal fields for the document type. The type code string is
            ' converted through NTSCInt.
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "TABTPBF")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function RecodVersaGetAvlavp(ByVal strDitta As String, ByVal strlce_progr As String, ByRef ds As DataSet) As Boolean

        ' Leggo da Avlavp, Movord ed Artico (congiunzione)
        Dim sSQL As String = "" 'CMD SQL

        Try


            sSQL = "SELECT avlavp.*, movord.*, artico.ar_percvst, artico.ar_pesonet, artico.ar_paeorig, artico.ar_codnomc FROM (avlavp INNER JOIN movord " & _
                   " ON (avlavp.lce_orriga = movord.mo_riga) AND (avlavp.lce_ornum = movord.mo_numord) " & _
                           "AND (avlavp.lce_orserie = movord.mo_serie) AND (avlavp.lce_oranno = movord.mo_anno) AND (avlavp.lce_ortipo = movord.mo_tipork) " & _
                           "AND (avlavp.codditt = movord.codditt)) INNER JOIN artico ON (avlavp.lce_codart = artico.ar_codart) " & _
                           "AND (avlavp.codditt = artico.codditt) " & _
                     " WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND lce_progr = " & CLN__STD.NTSCInt(strlce_progr)

            ' Inner joins drop avlavp rows that have no matching order line or article. The result
            ' table is named MOVORD even though it also holds avlavp and artico columns.
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "MOVORD")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function RecodVersaGetEvasoAvlavp(ByVal strDitta As String, ByVal strlce_barcode As String, ByVal strlce_progr As String, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try

            ' The strict lce_progr < filter sums only records earlier than the current one for the
            ' barcode. With no such rows, SUM yields one row with NULL in both columns.
            sSQL = "SELECT sum(lce_qtaes) as EVASO, sum(lce_qtascart) as SCARTOEVASO" & _
                   " FROM avlavp" & _
                   " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND lce_barcode = " & CLN__STD.CStrSQL(strlce_barcode) & _
                   " AND lce_progr < " & CLN__STD.NTSCInt(strlce_progr)

            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Function RecodVersaGetScartoVersatoAvlavp(ByVal strDitta As String, ByVal strlce_barcode As String, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = "" 'CMD SQL

        Try

            'Valorizzo anche scarto precedentemente versato
            sSQL = "SELECT sum(lce_qtascart) as SCARTOEVASO FROM avlavp WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND lce_barcode = " & CLN__STD.CStrSQL(strlce_barcode) & _
                    " AND lce_stato = 'V'"

            ' Unlike RecodVersaGetEvasoAvlavp, there is no lce_progr bound here. All records for
            ' the barcode in state 'V' are summed, and with none the result is one row with NULL.
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP")

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
