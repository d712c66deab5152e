' Maintains two work tables for one company and instance number. TTMOPERNP holds order lines,
' keyed down to mn_riga and mn_rigaa. TTGEGNNP holds one header per order, built by grouping those
' lines and totalling mn_mmvalore into fd_totdoc. Every method builds SQL text from its arguments,
' runs it on the DBAZI database and returns True, or throws an NTSException carrying the last
' statement built. Headers are created with fd_tdflevas 'N', SettaOrdiniNonASaldo sets qualifying
' ones to 'S', and EliminaOrdiniNonasaldo removes those still at 'N', so the delete only reflects
' line state after that flag pass. Where lines and headers are both deleted, lines go first,
' because the line deletes either join to the headers or are keyed from them.
Partial Public Class CLDORGNNP
    Inherits CLD__BASE

    ''' <summary>
    ''' Adds a copy of one existing line of instance lIITTMoPernp as a new sub-line of the same
    ''' order line. Most fields are copied from the stored source row, while quantities, value and
    ''' progress fields are replaced. dtrTmp only supplies the source's key values and its mn_rigaa.
    ''' </summary>
    Public Overridable Function AssegnaMovordInsertTTMopernp(ByVal strDitta As String _
                                                             , ByVal lIITTMoPernp As Integer _
                                                             , ByVal dColli As Decimal _
                                                             , ByVal dResordine As Decimal _
                                                             , ByVal dResiduo As Decimal _
                                                             , ByVal dValore As Decimal _
                                                             , ByVal dtrTmp As DataRow) As Boolean

        Dim strSQLTTMOPERNP As String = ""
        Dim strCampi As String
        strCampi = ""

        Try
            ' The SELECT list built next is positional, so its values must stay in the same order
            ' as these column names; adding or moving a column means changing both lists together.
            strCampi = "codditt, instid, mn_conto, mn_codagen, mn_codagen2, mn_tipobf, mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2, mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc, mn_flbolli, mn_abi, mn_cab, mn_coddest, mn_coddest2, mn_datord, mn_descr1, mn_tddatcons, mn_soloasa, mn_despaga, mn_destpbf, mn_rating, mn_banc1, mn_banc2, mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_codart, mn_datcons, mn_magaz, mn_magaz2, mn_unmis, mn_descr, mn_colli, mn_coleva, mn_quant, mn_quaeva, mn_flevas, mn_colpre, mn_quapre, mn_flevapre, mn_prezzo, mn_scont1, mn_scont2, mn_scont3, mn_provv, mn_codiva, mn_preziva, mn_prezvalc, mn_commen, mn_note, mn_controp, mn_stasino, mn_provv2, mn_tiporkor, mn_annoor, mn_serieor, mn_numordor, mn_rigaor, mn_prelist, mn_codcfam, mn_commeca, mn_subcommeca, mn_valore, mn_contocontr, mn_codcena, mn_desint, mn_codvuo, mn_vprovv, mn_vprovv2, mn_ump, mn_confermato, mn_lotto, mn_mmquant, mn_mmcolli, mn_mmflevas, mn_mmvalore, mn_mmvprovv, mn_mmvprovv2, mn_mmqtadisimp, mn_mmcoldisimp, mn_mmvaldisimp, mn_perqta , mn_pagato, mn_pagatov, mn_abbuono, mn_abbuonov, mn_speacc, mn_speaccv, mn_speimb, mn_speimbv, mn_cambio, mn_scont4, mn_scont5, mn_scont6, mn_misura1, mn_misura2, mn_misura3, mn_mmmisura1, mn_mmmisura2, mn_mmmisura3, mn_flstat, mn_pmtaskid, mn_pmsalcon, mn_pmqtadis, mn_pmvaldis, mn_mmvalorev, mn_ubicaz, mn_fase, mn_flkit, mn_ktriga, mn_rigaa, mn_codtpro, mn_flprznet, mn_ultagg,  mn_scontp, mn_scontv"
            With dtrTmp
                ' Not copied: mn_colli takes dColli, and mn_quant takes dResordine minus dResiduo
                ' (10 and 4 give 6). mn_valore takes dValore, and mn_coleva, mn_quaeva, mn_colpre,
                ' mn_quapre, mn_lotto and the mn_mm quantity and value fields are zeroed.
                ' mn_flevapre and mn_mmflevas become 'C', and mn_rigaa is the source value plus
                ' one, so a source at 0 yields a copy at 1. mn_flevas is copied unchanged.
                strSQLTTMOPERNP = "INSERT INTO TTMOPERNP (" & strCampi & ") SELECT " & CLN__STD.CStrSQL(strDitta) _
                                    & ", " & lIITTMoPernp & ", mn_conto, mn_codagen, mn_codagen2, mn_tipobf, mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2, mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc, mn_flbolli, mn_abi, mn_cab, mn_coddest, mn_coddest2, mn_datord, mn_descr1, mn_tddatcons, mn_soloasa, mn_despaga, mn_destpbf, mn_rating, mn_banc1, mn_banc2" _
                                    & ", mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_codart, mn_datcons, mn_magaz, mn_magaz2, mn_unmis, mn_descr," _
                                    & CLN__STD.CDblSQL(dColli) & " , 0, " & CLN__STD.CDblSQL((dResordine - dResiduo)) & _
                                    ", 0, mn_flevas, 0, 0, 'C', mn_prezzo, mn_scont1, mn_scont2, mn_scont3, mn_provv, mn_codiva, mn_preziva, mn_prezvalc, mn_commen, mn_note, mn_controp, mn_stasino" _
                                    & ", mn_provv2" _
                                    & ", mn_tiporkor, mn_annoor, mn_serieor, mn_numordor, mn_rigaor" _
                                    & ", mn_prelist" _
                                    & ", mn_codcfam" _
                                    & ", mn_commeca" _
                                    & ", mn_subcommeca" _
                                    & ", " & CLN__STD.CDblSQL(dValore) & ", mn_contocontr, mn_codcena, mn_desint, mn_codvuo, mn_vprovv" _
                                    & ", mn_vprovv2" _
                                    & ", mn_ump" _
                                    & ", mn_confermato" _
                                    & ", 0, 0, 0, 'C', 0, 0, 0, 0, 0, 0" _
                                    & ", mn_perqta, mn_pagato, mn_pagatov, mn_abbuono, mn_abbuonov, mn_speacc, mn_speaccv, mn_speimb, mn_speimbv, mn_cambio, mn_scont4, mn_scont5, mn_scont6" _
                                    & ", mn_misura1, mn_misura2, mn_misura3, mn_mmmisura1, mn_mmmisura2, mn_mmmisura3, mn_flstat, mn_pmtaskid" _
                                    & ", mn_pmsalcon, mn_pmqtadis, mn_pmvaldis, mn_mmvalorev, mn_ubicaz, mn_fase, mn_flkit" _
                                    & ", mn_ktriga" _
                                    & ", " & (CLN__STD.NTSCInt(!mn_rigaa) + 1) & ", mn_codtpro, mn_flprznet, mn_ultagg, mn_scontp, mn_scontv"

                ' Pins the source row by company, instance and the full line key taken from
                ' dtrTmp, down to mn_rigaa; the new mn_rigaa is derived from the same dtrTmp
                ' value, so dtrTmp must match the stored row.
                strSQLTTMOPERNP += " FROM TTMOPERNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                    & " AND instid = " & lIITTMoPernp _
                    & " AND mn_tipork = " & CLN__STD.CStrSQL(!mn_tipork) _
                    & " AND mn_anno = " & CLN__STD.NTSCStr(!mn_anno) _
                    & " AND mn_serie = " & CLN__STD.CStrSQL(!mn_serie) _
                    & " AND mn_numord = " & CLN__STD.NTSCStr(!mn_numord) _
                    & " AND mn_riga = " & CLN__STD.NTSCStr(!mn_riga) _
                    & " AND mn_rigaa = " & CLN__STD.NTSCStr(!mn_rigaa)

            End With

            ' Runs as one INSERT ... SELECT, so copied fields are read from the database row at
            ' execution time, not from dtrTmp.
            Execute(strSQLTTMOPERNP, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True

        Catch ex As Exception
            ' Any failure, including one while the text is being built, reports whatever
            ' strSQLTTMOPERNP held at that moment, possibly an empty string.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLTTMOPERNP, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Builds one TTGEGNNP header per order found in line instance lIITTMoPernp and stores it under
    ''' header instance lIITTGeGnnp. fd_totdoc is the sum of mn_mmvalore, fd_flsel starts at 'S' and
    ''' fd_tdflevas at 'N', and the remaining header fields take the MIN over the group. Because
    ''' grouping also includes mn_conto, mn_datord and mn_descr1, an order whose lines differ in any
    ''' of these produces more than one header. Existing headers are not removed first, unlike in
    ''' FileRielabora.
    ''' </summary>
    Public Overridable Function NuovoInsertTTGegnnp(ByVal strDitta As String _
                                               , ByVal lIITTGeGnnp As Integer _
                                               , ByVal lIITTMoPernp As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO TTGEGNNP (codditt, instid, fd_anno, fd_serie, fd_numdoc, fd_datdoc, fd_conto, fd_descr, fd_totdoc, fd_flsel, fd_soloasa, fd_tdflevas, fd_codpaga, fd_despaga, fd_codtpbf, fd_destpbf, fd_datcons) SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & lIITTGeGnnp & ", mn_anno, mn_serie, mn_numord, mn_datord, mn_conto, mn_descr1, Sum(mn_mmvalore), 'S', MIN(mn_soloasa), 'N', MIN(mn_codpaga), MIN(mn_despaga), MIN(mn_tipobf), MIN(mn_destpbf), MIN(mn_tddatcons) FROM TTMOPERNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND TTMOPERNP.instid = " & lIITTMoPernp & " GROUP BY mn_conto, mn_anno, mn_serie, mn_numord , mn_datord, mn_descr1 ORDER BY mn_conto, mn_datord"

            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Decides per header of instance lIITTGeGnnp whether fd_tdflevas ends as 'S' or 'N'. All
    ''' headers are reset to 'N', then each one is reread. A header becomes 'S' only if none of its
    ''' lines of type strGndtTipork in instance lIITTMoPernp, grouped by line number and
    ''' mn_tcindtagl, has 'C' as its largest mn_mmflevas.
    ''' </summary>
    Public Overridable Function SettaOrdiniNonASaldo(ByVal strDitta As String _
                                               , ByVal lIITTGeGnnp As Integer _
                                               , ByVal strGndtTipork As String _
                                               , ByVal lIITTMoPernp As Integer) As Boolean

        Dim strSQL As String = ""
        Dim R As Integer
        Dim dtsTmp As DataSet = Nothing

        Try
            Dim dtrTmp As DataRow
            ' Resetting first makes the outcome independent of earlier runs, since the loop below
            ' only ever sets 'S'.
            strSQL = "UPDATE TTGEGNNP SET fd_tdflevas = 'N' WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTGeGnnp
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' GESTIONE UPDATE
            strSQL = "SELECT * FROM TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTGeGnnp & " ORDER BY fd_anno, fd_serie, fd_numdoc"

            ' One UPDATE runs per header, in anno, serie, numdoc order; an instance with no
            ' headers skips the loop and still returns True.
            dtsTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTGEGNNP", Nothing, Nothing)
            For R = 0 To dtsTmp.Tables("TTGEGNNP").Rows.Count - 1
                dtrTmp = dtsTmp.Tables("TTGEGNNP").Rows(R)
                ' NOT EXISTS applies the update only when the subquery finds no qualifying group,
                ' so a single line group whose maximum mn_mmflevas is 'C' keeps the whole header
                ' at 'N'. Lines of other mn_tipork values never affect the result.
                strSQL = "UPDATE TTGEGNNP SET fd_tdflevas = 'S' WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                            & " AND fd_anno = " & CLN__STD.NTSCStr(dtrTmp("fd_anno")) _
                                            & " AND fd_serie = " & CLN__STD.CStrSQL(dtrTmp("fd_serie")) _
                                            & " AND fd_numdoc = " & CLN__STD.NTSCStr(dtrTmp("fd_numdoc")) _
                                            & " AND instid = " & lIITTGeGnnp _
                                            & " AND NOT EXISTS (SELECT mn_riga" _
                                            & " from TTMOPERNP" _
                                                & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                                & " AND " & CLN__STD.CStrSQL(strGndtTipork) & " = mn_tipork " _
                                                & " and fd_anno = mn_anno " _
                                                & " and fd_serie = mn_serie " _
                                                & " and fd_numdoc = mn_numord" _
                                                & " AND instid = " & lIITTMoPernp & " " _
                                            & " GROUP BY mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_tcindtagl " _
                                            & " HAVING Max(mn_mmflevas) ='C')"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Next R

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns in ds one row whose column Valore is the sum of fd_totdoc over header instance
    ''' lIITTGeGnnp. strDitta does not enter the filter. With no matching headers SQL SUM yields
    ''' NULL, so a reader of Valore must handle DBNull. ds is replaced by the new DataSet.
    ''' </summary>
    Public Overridable Function CalcolaValoreMerce(ByVal strDitta As String _
                                               , ByVal lIITTGeGnnp As Integer _
                                               , ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Sum(fd_totdoc) As Valore FROM TTGEGNNP WHERE instid = " & lIITTGeGnnp

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTGEGNNP", Nothing, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Removes each order whose header in instance lIITTGeGnnp has fd_tdflevas 'N', together with
    ''' its lines in instance lIITTMoPernp. When bCancellaNonASaldoNew is False only headers with
    ''' fd_soloasa 'S' qualify; when True every 'N' header does.
    ''' </summary>
    Public Overridable Function EliminaOrdiniNonasaldo(ByVal strDitta As String _
                                               , ByVal lIITTMoPernp As Integer _
                                               , ByVal lIITTGeGnnp As Integer _
                                               , ByVal bCancellaNonASaldoNew As Boolean) As Boolean

        Dim strSQL As String = ""

        Try
            ' The join matches company, anno, serie and order number but not mn_tipork, so every
            ' line of a matching order is deleted whatever its type. This delete has to run before
            ' the header delete because it finds its rows through the headers.
            strSQL = "DELETE TTMOPERNP FROM TTMOPERNP INNER JOIN TTGEGNNP" _
                & " ON TTMOPERNP.codditt = TTGEGNNP.codditt" _
                & " AND TTMOPERNP.mn_anno = TTGEGNNP.fd_anno" _
                & " AND TTMOPERNP.mn_serie = TTGEGNNP.fd_serie" _
                & " AND TTMOPERNP.mn_numord = TTGEGNNP.fd_numdoc" _
                & " WHERE TTGEGNNP.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND fd_tdflevas = 'N' AND TTMOPERNP.instid = " & lIITTMoPernp & " AND TTGEGNNP.instid = " & lIITTGeGnnp
            ' fd_soloasa exists only in TTGEGNNP, so the unqualified name refers to the joined
            ' header.
            If Not bCancellaNonASaldoNew Then
                strSQL = strSQL & " AND fd_soloasa = 'S'"
            End If
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Uses the same conditions as the line delete, so the headers removed are those whose
            ' lines were just removed.
            strSQL = "DELETE FROM TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND fd_tdflevas = 'N' AND TTGEGNNP.instid = " & lIITTGeGnnp
            If Not bCancellaNonASaldoNew Then
                strSQL = strSQL & " AND fd_soloasa = 'S'"
            End If
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Keeps at most nSeicMaxnumord orders with a nonzero total, counted in the row order of ds,
    ''' and deletes the lines and header of every later one. Headers with fd_totdoc 0 are neither
    ''' counted nor deleted. With a limit of 2 and totals 5, 0, 3, 7, 2, the count runs 1, skipped,
    ''' 2, 3, 4, and the last two orders are deleted. A limit of 0 or less deletes every nonzero
    ''' order.
    ''' </summary>
    Public Overridable Function EliminaOrdiniOltremax(ByVal strDitta As String _
                                               , ByVal nSeicMaxnumord As Integer _
                                               , ByVal lIITTMoPernp As Integer _
                                               , ByVal lIITTGeGnnp As Integer _
                                               , ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim nContaDoc As Integer
        Dim n As Integer

        Try

            Dim dtrTmp As DataRow

            ' Scorro il dataset dei documenti da elaborare e controllo il contatore dei documenti
            nContaDoc = 0
            ' ds must contain a table named TTGEGNNP, and which orders survive depends wholly on
            ' the order of its rows. Deleted orders stay in ds; only the database changes.
            For n = 0 To ds.Tables("TTGEGNNP").Rows.Count - 1
                dtrTmp = ds.Tables("TTGEGNNP").Rows(n)
                If CLN__STD.NTSCDec(dtrTmp("fd_totdoc")) <> 0 Then
                    nContaDoc += 1
                    If nContaDoc > nSeicMaxnumord Then
                        ' Se il documento supera il contatore lo cancello
                        strSQL = "DELETE from TTMOPERNP" _
                                        & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                        & " AND TTMOPERNP.mn_anno = " & CLN__STD.NTSCDec(dtrTmp("fd_anno")) _
                                        & " AND TTMOPERNP.mn_serie = " & CLN__STD.CStrSQL(dtrTmp("fd_serie")) _
                                        & " AND TTMOPERNP.mn_numord = " & CLN__STD.NTSCDec(dtrTmp("fd_numdoc")) _
                                        & " AND instid = " & lIITTMoPernp

                        ' Lines are matched on order key and instance without mn_tipork, before
                        ' the header that supplied the key is removed.
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                        strSQL = "DELETE from TTGEGNNP" _
                                        & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                        & " AND TTGEGNNP.fd_anno = " & CLN__STD.NTSCDec(dtrTmp("fd_anno")) _
                                        & " AND TTGEGNNP.fd_serie = " & CLN__STD.CStrSQL(dtrTmp("fd_serie")) _
                                        & " AND TTGEGNNP.fd_numdoc = " & CLN__STD.NTSCDec(dtrTmp("fd_numdoc")) _
                                        & " AND instid = " & lIITTGeGnnp

                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                    End If
                End If
            Next n
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Deletes each order whose header in instance lIITTGeGnnp has fd_totdoc 0: first its lines,
    ''' found through the join without regard to mn_tipork, then the headers themselves.
    ''' </summary>
    Public Overridable Function EliminaOrdiniAvalorezero(ByVal strDitta As String _
                                               , ByVal lIITTMoPernp As Integer _
                                               , ByVal lIITTGeGnnp As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "DELETE TTMOPERNP FROM TTMOPERNP INNER JOIN TTGEGNNP" _
                & " ON TTMOPERNP.codditt = TTGEGNNP.codditt" _
                & " AND TTMOPERNP.mn_anno = TTGEGNNP.fd_anno" _
                & " AND TTMOPERNP.mn_serie = TTGEGNNP.fd_serie" _
                & " AND TTMOPERNP.mn_numord = TTGEGNNP.fd_numdoc" _
                & " WHERE TTGEGNNP.codditt = " & CLN__STD.CStrSQL(strDitta) _
                & " AND fd_totdoc = 0 AND TTMOPERNP.instid = " & lIITTMoPernp & " AND TTGEGNNP.instid = " & lIITTGeGnnp
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            strSQL = "DELETE from TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                         & " AND fd_totdoc = 0 AND instid = " & lIITTGeGnnp
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds header instance lIITTGeGnnp from the lines now in instance lIITTMoPernp, deleting
    ''' the company's headers and regenerating them as NuovoInsertTTGegnnp does. Every rebuilt
    ''' header restarts at fd_flsel 'S' and fd_tdflevas 'N', so earlier flag results are lost and
    ''' SettaOrdiniNonASaldo has to run again if they are needed.
    ''' </summary>
    Public Overridable Function FileRielabora(ByVal strDitta As String _
                                               , ByVal lIITTMoPernp As Integer _
                                               , ByVal lIITTGeGnnp As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTGeGnnp
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Column list and SELECT repeat those of NuovoInsertTTGegnnp, so headers match
            ' whichever method built them; changing one without the other breaks that.
            strSQL = "INSERT INTO TTGEGNNP (codditt, instid, fd_anno, fd_serie, fd_numdoc, fd_datdoc, fd_conto, fd_descr, fd_totdoc, fd_flsel, fd_soloasa, fd_tdflevas, fd_codpaga, fd_despaga, fd_codtpbf, fd_destpbf, fd_datcons ) "

            strSQL = strSQL & " SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & lIITTGeGnnp & ", mn_anno, mn_serie, mn_numord, mn_datord, mn_conto, mn_descr1, sum(mn_mmvalore), 'S', MIN(mn_soloasa), 'N', MIN(mn_codpaga), MIN(mn_despaga), MIN(mn_tipobf), MIN(mn_destpbf), MIN(mn_tddatcons) FROM TTMOPERNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTMoPernp & " GROUP BY mn_conto, mn_anno, mn_serie, mn_numord , mn_datord, mn_descr1 ORDER BY mn_conto, mn_datord "
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Empties both instances for the company, all lines of lIITTMoPernp and then all headers of
    ''' lIITTGeGnnp; other instances and companies are untouched.
    ''' </summary>
    Public Overridable Function DeleteAllRighe(ByVal strDitta As String _
                                               , ByVal lIITTMoPernp As Integer _
                                               , ByVal lIITTGeGnnp As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM TTMOPERNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTMoPernp
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            strSQL = "DELETE FROM TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTGeGnnp
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch Em As Exception
            Throw New NTSException(CLN__STD.GestError(Em, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Deletes one order from both instances, identified by the current fd_anno, fd_serie and
    ''' fd_numdoc of a header row. Its lines of every mn_tipork go first, then the matching header.
    ''' </summary>
    Public Overridable Function DeleteRighe(ByVal strDitta As String _
                                            , ByVal lIITTMoPernp As Integer _
                                            , ByVal lIITTGeGnnp As Integer _
                                            , ByVal dtrTmp As System.Data.DataRow) As Boolean

        Dim strSQL As String = ""

        Try
            With dtrTmp

                strSQL = "DELETE FROM TTMOPERNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                    & " AND instid = " & lIITTMoPernp _
                    & " AND mn_anno = " & CLN__STD.NTSCStr(!fd_anno) _
                    & " AND mn_serie = " & CLN__STD.CStrSQL(!fd_serie) _
                    & " AND mn_numord = " & CLN__STD.NTSCStr(!fd_numdoc)
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                strSQL = "DELETE FROM TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTGeGnnp _
                    & " AND fd_anno = " & CLN__STD.NTSCStr(!fd_anno) _
                    & " AND fd_serie = " & CLN__STD.CStrSQL(!fd_serie) _
                    & " AND fd_numdoc = " & CLN__STD.NTSCStr(!fd_numdoc)
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            End With

            Return True

        Catch Em As Exception
            Throw New NTSException(CLN__STD.GestError(Em, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Same deletion as DeleteRighe, but the key comes from the DataRowVersion.Original values of
    ''' dtrTmp. This handles a row already marked Deleted in its DataTable, whose current values
    ''' cannot be read, and a row whose key was edited, so the stored key is the one removed. A
    ''' newly added row has no Original version, so reading it throws and surfaces as an
    ''' NTSException.
    ''' </summary>
    Public Overridable Function DeleteRigheInSalva(ByVal strDitta As String _
                                            , ByVal lIITTMoPernp As Integer _
                                            , ByVal lIITTGeGnnp As Integer _
                                            , ByVal dtrTmp As System.Data.DataRow) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM TTMOPERNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                & " AND instid = " & lIITTMoPernp _
                & " AND mn_anno = " & CLN__STD.NTSCStr(dtrTmp("fd_anno", DataRowVersion.Original)) _
                & " AND mn_serie = " & CLN__STD.CStrSQL(dtrTmp("fd_serie", DataRowVersion.Original)) _
                & " AND mn_numord = " & CLN__STD.NTSCStr(dtrTmp("fd_numdoc", DataRowVersion.Original))
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            strSQL = "DELETE FROM TTGEGNNP WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITTGeGnnp _
                & " AND fd_anno = " & CLN__STD.NTSCStr(dtrTmp("fd_anno", DataRowVersion.Original)) _
                & " AND fd_serie = " & CLN__STD.CStrSQL(dtrTmp("fd_serie", DataRowVersion.Original)) _
                & " AND fd_numdoc = " & CLN__STD.NTSCStr(dtrTmp("fd_numdoc", DataRowVersion.Original))
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch Em As Exception
            Throw New NTSException(CLN__STD.GestError(Em, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

End Class
