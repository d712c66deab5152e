' Copies open order lines for one company into the TTMOPERNP work table, tagging every inserted
' row with the caller's instance id so later steps can find this batch. Order headers, lines,
' customers, delivery types, payment terms and articles are joined and filtered by status flags
' plus a caller-supplied condition. Lines for articles without a size table are copied once each.
' When extended size handling is on, lines for sized articles are split into one row per non-zero
' size quantity. After any insert, the payment date is cleared on rows whose payment term does not
' use scadenza code 4.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLN
Imports SytaVan.CLN__TOL
Imports SytaVan.CLE__APP

Partial Public Class CLDORGNNP
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True when every statement succeeds and throws otherwise. lRecordAf comes back with
    ''' the total Execute reports across all inserts. strSeicQuery is placed verbatim inside
    ''' parentheses in each WHERE clause, so it must be a complete boolean SQL condition; an empty
    ''' string leaves "AND ()" and the statement fails.
    ''' </summary>
    Public Overridable Function SelezionaMovord(ByVal strDitta As String, ByRef lRecordAf As Integer, ByVal lIITTMoPernp As Integer, ByVal bModExtTCO As Boolean, ByVal strSeicQuery As String) As Boolean
        Dim bElaboraClientiBloccati As Boolean
        Dim lConta As Integer
        Dim strSQL As String = "", strIgnoraDisp As String = ""

        Try
            ' When this option is off, lines of customers with an_blocco other than 'N' are
            ' excluded; when on, the an_blocco test is dropped from both inserts.
            bElaboraClientiBloccati = GetSettingBus("BSORGNNP", "OPZIONI", ".", "ElaboraClientiBloccati", "0", ".", "0")

            ' Chooses what fills mn_flkit in the first insert: the line's own mo_flkit when
            ' availability is ignored, otherwise the literal blank built below. The per-size
            ' insert does not write mn_flkit at all.
            If GetSettingBus("BSORGNNP", "OPZIONI", ".", "IgnoraDisponibilita", "0", " ", "0") Then
                strIgnoraDisp = "mo_flkit"
            Else
                ' The value includes its own quotes, so it is concatenated into the SELECT list as
                ' the SQL literal ' '.
                strIgnoraDisp = "' '"
            End If

            ' Reset first, because the per-size loop adds to this value rather than assigning it.
            lRecordAf = 0

            ' Column order here must match the SELECT list position by position. mn_tmscont1/2
            ' receive td_scont1/2, mn_commen receives the commessa only for articles with
            ' ar_gescomm = 'S' (else 0), and mn_flstat receives mo_ricimp.
            strSQL = " INSERT INTO TTMOPERNP (codditt, instid, mn_conto , mn_codagen, mn_codagen2, mn_tipobf," &
                     " mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2," &
                     " mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc," &
                     " mn_flbolli, mn_abi, mn_cab, mn_coddest, mn_coddest2, mn_datord," &
                     " mn_descr1, mn_tddatcons, mn_soloasa, mn_despaga, mn_destpbf, mn_rating, mn_banc1, mn_banc2," &
                     " mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_codart," &
                     " mn_datcons, mn_magaz, mn_magaz2, " &
                     " mn_unmis, mn_descr, mn_colli, mn_coleva, mn_quant," &
                     " mn_quaeva, mn_flevas, mn_colpre, mn_quapre, mn_flevapre," &
                     " mn_prezzo, mn_scont1, mn_scont2, mn_scont3, mn_provv, mn_codiva, mn_preziva, mn_prezvalc," &
                     " mn_commen, mn_note, mn_controp, mn_stasino," &
                     " mn_provv2, mn_tiporkor, mn_annoor, mn_serieor, mn_numordor, " &
                     " mn_rigaor, mn_prelist, mn_codcfam, mn_commeca, mn_subcommeca, mn_valore, " &
                     " mn_contocontr, mn_codcena, mn_desint, mn_codvuo, mn_vprovv, mn_vprovv2, mn_ump, " &
                     " mn_confermato, mn_lotto, mn_mmquant, mn_mmcolli, mn_mmflevas, mn_mmvalore, mn_mmvprovv, mn_mmvprovv2, mn_mmqtadisimp, mn_mmcoldisimp, mn_mmvaldisimp, " &
                     " mn_perqta, mn_pagato, mn_pagatov, mn_abbuono, mn_abbuonov, mn_speacc," &
                     " mn_speaccv, mn_speimb, mn_speimbv, mn_cambio, mn_scont4, mn_scont5, mn_scont6, mn_flstat, mn_misura1, mn_misura2, mn_misura3, mn_pmtaskid, mn_pmsalcon, mn_pmqtadis, mn_pmvaldis, mn_fase, mn_ubicaz, mn_codtpro, mn_flprznet, mn_ultagg, " &
                     " mn_scontp, mn_scontv, " &
                     " mn_umprz, mn_flkit)"

            strSQL = strSQL & " SELECT " &
                CStrSQL(strDitta) & ", " & lIITTMoPernp & "," &
                " td_conto, td_codagen, td_codagen2, td_tipobf, td_codpaga, td_codese, td_scont1, td_scont2," &
                " td_scopag, td_valuta, td_scorpo, td_datapag, td_flspinc, " &
                " td_flboll, td_abi, td_cab, td_coddest, td_coddest2, td_datord," &
                " an_descr1, td_datcons, td_soloasa, tb_despaga, tb_destpbf, an_rating, td_banc1, td_banc2, " &
                " mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, " &
                " mo_datcons, mo_magaz, td_magaz2, " &
                " mo_unmis, mo_descr, mo_colli, mo_coleva, mo_quant," &
                " mo_quaeva, mo_flevas, mo_colpre, mo_quapre, mo_flevapre," &
                " mo_prezzo, mo_scont1, mo_scont2, mo_scont3, mo_provv, mo_codiva, mo_preziva, mo_prezvalc, " &
                "CASE WHEN artico.ar_gescomm = 'S' THEN mo_commeca ELSE 0 END"

            ' Position-for-position, mn_lotto, mn_mmquant and mn_mmcolli get 0, mn_mmflevas gets
            ' 'C', and the six mm_ value and disimp columns get 0. The filter takes only
            ' unblocked, non-suspended orders whose line is not flagged evaded (mo_flevas) or
            ' pre-evaded (mo_flevapre), and only articles with ar_codtagl = 0, so sized articles
            ' never enter through this statement.
            strSQL = strSQL & ", mo_note, mo_controp, mo_stasino ," &
                " mo_provv2, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, " &
                " mo_rigaor, mo_prelist, mo_codcfam, mo_commeca, mo_subcommeca, mo_valore, " &
                " mo_contocontr, mo_codcena, mo_desint, mo_codvuo, mo_vprovv, mo_vprovv2,  mo_ump, " &
                " mo_confermato, 0, 0, 0, 'C' , 0 , 0, 0, 0, 0, 0, " &
                "  mo_perqta, td_pagato, td_pagatov, td_abbuono, td_abbuonov, " &
                " td_speacc, td_speaccv, td_speimb, td_speimbv, td_cambio, " &
                " mo_scont4, mo_scont5, mo_scont6, mo_ricimp, mo_misura1, mo_misura2, mo_misura3, mo_pmtaskid, mo_pmsalcon, mo_pmqtadis, mo_pmvaldis, mo_fase, mo_ubicaz, mo_codtpro, mo_flprznet, mo_ultagg, " &
                "  mo_scontp, mo_scontv, " &
                " mo_umprz, " & strIgnoraDisp &
                " FROM ((((testord INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord) INNER JOIN anagra ON anagra.codditt = testord.codditt AND anagra.an_conto = testord.td_conto) INNER JOIN tabtpbf on tabtpbf.codditt = testord.codditt AND tabtpbf.tb_codtpbf = testord.td_tipobf) INNER JOIN tabpaga ON tabpaga.tb_codpaga = testord.td_codpaga) INNER JOIN artico ON movord.codditt = artico.codditt AND movord.mo_codart = artico.ar_codart" &
                " WHERE testord.codditt = " & CStrSQL(strDitta) &
                " AND td_blocco = 'N' " & NTSCStr(IIf(bElaboraClientiBloccati, "", "AND an_blocco = 'N'")) &
                " and td_sospeso = 'N' AND mo_flevas <> 'S' AND mo_flevapre <> 'S' AND (" & strSeicQuery &
                ")" &
                " AND ar_codtagl = 0" &
                " ORDER BY td_conto, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga "

            ' First assignment of the count; the value Execute returns becomes the starting total.
            lRecordAf = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Without this flag, lines of sized articles (ar_codtagl <> 0) are not copied at all.
            If bModExtTCO Then
                ' One INSERT per size slot 1 to 24. Each pass reads the matching numbered columns
                ' of movordtc and tabtagl.
                For lConta = 1 To 24
                    ' Same target columns as the first insert, except that mn_flkit is absent and
                    ' mn_tctaglia and mn_tcindtagl are added to record which size the row stands
                    ' for.
                    strSQL = " INSERT INTO TTMOPERNP (codditt, instid, mn_conto , mn_codagen, mn_codagen2, mn_tipobf," &
                     " mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2," &
                     " mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc," &
                     " mn_flbolli, mn_abi, mn_cab, mn_coddest, mn_coddest2, mn_datord," &
                     " mn_descr1, mn_tddatcons, mn_soloasa, mn_despaga, mn_destpbf, mn_rating, mn_banc1, mn_banc2," &
                     " mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_codart," &
                     " mn_datcons, mn_magaz, mn_magaz2, " &
                     " mn_unmis, mn_descr, mn_colli, mn_coleva, mn_quant," &
                     " mn_quaeva, mn_flevas, mn_colpre, mn_quapre, mn_flevapre," &
                     " mn_prezzo, mn_scont1, mn_scont2, mn_scont3, mn_provv, mn_codiva, mn_preziva, mn_prezvalc," &
                     " mn_commen, mn_note, mn_controp, mn_stasino," &
                     " mn_provv2, mn_tiporkor, mn_annoor, mn_serieor, mn_numordor, " &
                     " mn_rigaor, mn_prelist, mn_codcfam, mn_commeca, mn_subcommeca, mn_valore, " &
                     " mn_contocontr, mn_codcena, mn_desint, mn_codvuo, mn_vprovv, mn_vprovv2, mn_ump, " &
                     " mn_confermato, mn_lotto, mn_mmquant, mn_mmcolli, mn_mmflevas, mn_mmvalore, mn_mmvprovv, mn_mmvprovv2, mn_mmqtadisimp, mn_mmcoldisimp, mn_mmvaldisimp, " &
                     " mn_perqta, mn_pagato, mn_pagatov, mn_abbuono, mn_abbuonov, mn_speacc," &
                     " mn_speaccv, mn_speimb, mn_speimbv, mn_cambio, mn_scont4, mn_scont5, mn_scont6, mn_flstat, mn_misura1, mn_misura2, mn_misura3, mn_pmtaskid, mn_pmsalcon, mn_pmqtadis, mn_pmvaldis, mn_fase, mn_ubicaz, mn_codtpro, mn_flprznet, mn_ultagg, mn_tctaglia, mn_tcindtagl, " &
                     " mn_scontp, mn_scontv)"

                    ' Right("00" & CStr(lConta), 2) builds the two-digit suffix. For example,
                    ' lConta = 7 gives "007" and then "07", selecting mo_quant07, and lConta = 12
                    ' gives "0012" and then "12". Quantity, evaded and pre-evaded quantity come
                    ' from that size column. mn_valore is recomputed as mo_prezzo times that size
                    ' quantity rather than copied from mo_valore. mn_tctaglia takes
                    ' tabtagl.tb_destNN and mn_tcindtagl the slot number. The inner joins to
                    ' tabtagl and movordtc drop any line lacking either row. The extra quantity
                    ' test skips empty sizes, so a line with non-zero quantities in sizes 2, 5 and
                    ' 9 yields three rows.
                    strSQL = strSQL & " SELECT " &
                        CStrSQL(strDitta) & ", " & lIITTMoPernp & "," &
                        " td_conto, td_codagen, td_codagen2, td_tipobf, td_codpaga, td_codese, td_scont1, td_scont2," &
                        " td_scopag, td_valuta, td_scorpo, td_datapag, td_flspinc, " &
                        " td_flboll, td_abi, td_cab, td_coddest, td_coddest2, td_datord," &
                        " an_descr1, td_datcons, td_soloasa, tb_despaga, tb_destpbf, an_rating, td_banc1, td_banc2, " &
                        " movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord, movord.mo_riga, mo_codart, " &
                        " mo_datcons, mo_magaz, td_magaz2, " &
                        " mo_unmis, mo_descr, mo_colli, mo_coleva, movordtc.mo_quant" & Right("00" & CStr(lConta), 2) & "," &
                        " movordtc.mo_quaeva" & Right("00" & CStr(lConta), 2) & ", mo_flevas, mo_colpre, movordtc.mo_quapre" & Right("00" & CStr(lConta), 2) & "," &
                        " mo_flevapre, mo_prezzo, mo_scont1, mo_scont2, mo_scont3, mo_provv, mo_codiva, mo_preziva, mo_prezvalc, " &
                    "CASE WHEN artico.ar_gescomm = 'S' THEN mo_commeca ELSE 0 END" &
                    ", mo_note, mo_controp, mo_stasino ," &
                        " mo_provv2, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, " &
                        " mo_rigaor, mo_prelist, mo_codcfam, mo_commeca, mo_subcommeca, mo_prezzo * movordtc.mo_quant" & Right("00" & CStr(lConta), 2) & "," &
                        " mo_contocontr, mo_codcena, mo_desint, mo_codvuo, mo_vprovv, mo_vprovv2,  mo_ump, " &
                        " mo_confermato, 0, 0, 0, 'C' , 0 , 0, 0, 0, 0, 0, " &
                        "  mo_perqta, td_pagato, td_pagatov, td_abbuono, td_abbuonov, " &
                        " td_speacc, td_speaccv, td_speimb, td_speimbv, td_cambio, " &
                        " mo_scont4, mo_scont5, mo_scont6, mo_ricimp, mo_misura1, mo_misura2, mo_misura3, mo_pmtaskid, mo_pmsalcon, mo_pmqtadis, mo_pmvaldis, mo_fase, mo_ubicaz, mo_codtpro, mo_flprznet, mo_ultagg, tabtagl.tb_dest" & Right("00" & CStr(lConta), 2) & ", " & CStr(lConta) &
                        ", mo_scontp, mo_scontv " &
                        " FROM ((((((testord INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord) INNER JOIN anagra ON anagra.codditt = testord.codditt AND anagra.an_conto = testord.td_conto) INNER JOIN tabtpbf on tabtpbf.codditt = testord.codditt AND tabtpbf.tb_codtpbf = testord.td_tipobf) INNER JOIN tabpaga ON tabpaga.tb_codpaga = testord.td_codpaga) INNER JOIN artico ON movord.codditt = artico.codditt AND movord.mo_codart = artico.ar_codart) INNER JOIN tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl) INNER JOIN movordtc ON movord.codditt = movordtc.codditt AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord AND movord.mo_riga = movordtc.mo_riga" &
                        " WHERE testord.codditt = " & CStrSQL(strDitta) &
                        " AND td_blocco = 'N' " & NTSCStr(IIf(bElaboraClientiBloccati, "", "AND an_blocco = 'N'")) &
                        " and td_sospeso = 'N' AND mo_flevas <> 'S' AND mo_flevapre <> 'S' AND (" & strSeicQuery &
                        ")" &
                        " AND ar_codtagl <> 0" &
                        " AND movordtc.mo_quant" & Right("00" & CStr(lConta), 2) & " <> 0" &
                        " ORDER BY td_conto, movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord, movord.mo_riga "

                    ' Accumulates the counts so lRecordAf totals plain and per-size rows.
                    lRecordAf = lRecordAf + Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                Next
            End If ' bModExtTCO

            ' The cleanup runs only when at least one row was inserted. With a zero count no row
            ' carries this instance id from this call.
            If lRecordAf <> 0 Then
                'Attenzione in TABPAGA questo campo (TB_DECPAGA) diventa il codice della scadenza
                'Riposizioniamo il Calcolo della data pagamento successivamente SOLO per una raccolta di una scadenza singola 
                strSQL = "UPDATE ttmopernp SET mn_datapag = null " &
                         " FROM ttmopernp LEFT JOIN tabpaga ON ttmopernp.mn_codpaga = tabpaga.tb_codpaga " &
                         " WHERE ttmopernp.codditt = " & CStrSQL(strDitta) &
                         " AND instid = " & lIITTMoPernp &
                         " AND isnull(tb_decpaga, 0) <> 4" 'Casi Solari di fine mese

                ' The LEFT JOIN with isnull(tb_decpaga, 0) also clears mn_datapag on rows whose
                ' payment code has no tabpaga row, because the missing value counts as 0. The
                ' WHERE on codditt and instid limits the update to this call's batch.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            ' This is the only normal exit, so the method never returns False.
            Return True

        Catch Err As Exception
            ' strSQL still holds the statement being built or run when the error occurred, so the
            ' wrapped error carries that SQL text.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

End Class
