' Validates article codes for a configurator and manages the working table ttcompcax, where one
' set of configuration cells is held under an instance id (instid). The two Val functions check an
' article in artico and its linked artconf or composix rows. They pass the rows back ByRef, log
' any exception and return False. One of the two Riempi methods fills ttcompcax for an instid. The
' compcax variant copies an article's stored cells as they are, and the casellx variant builds
' fresh cells from a template, one level at a time. The two Leggi methods then read that instid
' back, as a keyed and labelled list for a tree or as one cell by casid. The fill and read methods
' rethrow every error as NTSException and carry the failing SQL with it.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCPCONP
    Inherits CLD__BASE

    Public oMsScriptNetCp As INT__SCRIPT = Nothing

    ' Strutture campi per le query dinamiche
    Public strCampiCompcax As String = " codditt, cca_riga, cca_codart, cca_codconf, cca_casid, cca_descompcas, " & _
                                       " cca_prezzo, cca_selez, cca_misura, cca_livello, cca_posiz, cca_summary, cca_codcas, cca_uidpadre, " & _
                                       " cca_descase, cca_desridot, cca_uid0, cca_uid1, cca_uid2, cca_uid3, cca_uid4, cca_uid5, cca_insobbcas, " & _
                                       " cca_casobbcas, cca_quotaz, cca_indtesto, cca_indnum, cca_default, cca_mispred, cca_fvalcas, cca_codinscorr, " & _
                                       " cca_codcascorr, cca_conssel, cca_consmis, cca_editsel, cca_edittesto, cca_editmis, cca_editprz, cca_posiz0, " & _
                                       " cca_posiz1, cca_posiz2, cca_posiz3, cca_posiz4, cca_posiz5, cca_fprezzo "

    ''' <summary>
    ''' Comma-separated artico columns, company key first, for splicing into dynamic SQL. The
    ''' fragments keep their separators at the joins, so an edit must keep exactly one comma between
    ''' names.
    ''' </summary>
    Public strCampiArtico As String = "codditt, ar_codart, ar_codalt, ar_descr, ar_desint, ar_tipo, ar_unmis, ar_unmis2 " & _
                                      ", ar_conver, ar_confez2, ar_qtacon2, ar_forn, ar_forn2, ar_codiva, ar_gruppo " & _
                                      ", ar_sotgru, ar_controp, ar_catlifo, ar_claprov, ar_clascon, ar_ubicaz, ar_scomin " & _
                                      ", ar_scomax, ar_minord, ar_ggrior, ar_sostit, ar_controa, ar_reparto, ar_stalist " & _
                                      ", ar_ultagg, ar_contriva, ar_oragg, ar_datins, ar_orins, ar_tipprom, ar_famprod " & _
                                      ", ar_numecr, ar_areacm3, ar_codvuo, ar_flricmar, ar_codpdon, ar_ricar1, ar_ricar2 " & _
                                      ", ar_garacq, ar_garven, ar_gesvar, ar_prevar, ar_prorig, ar_percvst, ar_codnomc " & _
                                      ", ar_pesolor, ar_pesonet, ar_paeorig, ar_livmindb, ar_coddb, ar_stainv, ar_stasche " & _
                                      ", ar_geslotti, ar_inesaur, ar_note, ar_tipoopz, ar_polriord, ar_gescomm, ar_fpfence " & _
                                      ", ar_rrfence, ar_sostituito, ar_critico, ar_codroot, ar_codvar1, ar_codvar2 " & _
                                      ", ar_codvar3, ar_formula, ar_nummisure, ar_contros, ar_pesoca, ar_gestmatr " & _
                                      ", ar_umdapr, ar_magstock, ar_magprod, ar_magvend, ar_umintra2, ar_codappr " & _
                                      ", ar_codmarc, ar_tipokit, ar_perqta, ar_fcorrlt, ar_magnoconf, ar_codtipa " & _
                                      ", ar_verdb, ar_blocco, ar_um4, ar_umdapra, ar_umpdapr, ar_umpdapra, ar_opnome " & _
                                      ", ar_gif1, ar_gif2, ar_ggant, ar_ggpost, ar_gescon, ar_flmod, ar_codimba " & _
                                      ", ar_misura1, ar_misura2, ar_misura3, ar_gesubic, ar_gesfasi, ar_ultfase " & _
                                      ", ar_volume, ar_makebuy, ar_sublotto, ar_maxlotto, ar_ggragg, ar_ripriord " & _
                                      ", ar_perragg, ar_gestser, ar_tipitemcp3, ar_codtagl, ar_anno, ar_codstag, ar_cartric, " & _
                                      "ar_cartcanas, ar_cartcanol, ar_scosic, ar_ubicst, ar_ubicpr, ar_ubicri, ar_ubicus, " & _
                                      "ar_staeti, ar_codgrlo, ar_indrot, ar_scominpk, ar_converp, ar_staetip, ar_coddica, " & _
                                      "ar_coddicv, ar_codtcdc, ar_codcla1, ar_codcla2, ar_codcla3, ar_codcla4, ar_codtlox, " & _
                                      "ar_tipscarlotx, ar_flgift, ar_codcla5, ar_consmrp "

    ''' <summary>
    ''' Like the other lists below, this starts with codditt, the company column that every query in
    ''' this class filters on.
    ''' </summary>
    Public strCampiArtfasi As String = "codditt, af_codart, af_fase, af_descr, af_codlavo, af_ultagg, af_opnome, af_livmindb, af_rrfence, af_fcorrlt, af_makebuy, af_coddica, af_coddicv, af_codtcdc "

    Public strCampiArtmaga As String = "codditt, am_codart, am_codmaga, am_ubicaz, am_scomin, am_scomax, am_minord, am_polriord, " & _
                                       "am_ultagg, am_opnome, am_sublotto, am_maxlotto, am_ggragg, am_perragg, am_scosic, am_fase, am_ubicst, " & _
                                       "am_ubicpr, am_ubicri, am_ubicus, am_indrot, am_scominpk "

    Public strCampiArtval As String = "codditt, ax_codart, ax_codvalu, ax_descr, ax_desint, ax_ultagg, ax_note "

    Public strCampiArtcona As String = "codditt, ak_codart, ak_riga, ak_codfigli, ak_ump, ak_quant, ak_desfigli "

    ''' <summary>
    ''' The composix columns here include the co_codconf, co_codart, co_codartp, co_conto and
    ''' co_codvalu keys. ValCodiceArticolo joins on these keys to fetch descriptions.
    ''' </summary>
    Public strCampiComposix As String = "codditt, co_codart, co_codconf, co_speciale, co_codest1, co_descomp, " & _
            "co_dtinval, co_dtfival, co_confermato, co_conto, co_listino, co_ultagg, co_quant, co_codvalu, co_cambio, " & _
            "co_codartp, co_codcombin, co_opnome, co_note "

    Public strCampiDistbas As String = "codditt, db_coddb, db_fantasma, db_fascialiv, db_gruppo"

    Public strCampiMovdis As String = "codditt, md_coddb, md_riga, md_codfigli, md_unmis, md_quant, md_ump, md_quantump, " & _
            "md_tipofigl, md_sfrido, md_sottopr, md_perpz, md_note, md_formula, md_dtinval, md_dtfival, md_proven, " & _
            "md_codmaga, md_ultmaga, md_commeca, md_filtart, md_filtart2, md_perpian, md_perpian2, md_ritardo, md_faseiniz, " & _
            "md_coclie, md_lottoin, md_lottofi, md_misura1, md_misura2, md_misura3, md_interr, md_fasefigli, " & _
            "md_formqta, md_formmis1, md_formmis2, md_formmis3, md_fvallegame, md_fistanza, md_fllapcp3, md_flconvccp3, " & _
            "md_flqtavcp3, md_flqtaccp3, md_moltform, md_notemolt, md_tctipo, md_tccodvar, md_tctaglia, md_tcindtagl, " & _
            "md_tccodtap, md_tccodtaf, md_ultagg, md_opnome, md_aggcp2"

    ''' <summary>
    ''' Several fragments end with a comma and no space, for example "dd_codlavo," followed by
    ''' "dd_temptra". The SQL stays valid because commas alone separate the names.
    ''' </summary>
    Public strCampiCicli As String = "codditt, dd_codrepa, dd_codcent, dd_coddb, dd_riga, dd_fase, dd_codlavo," & _
        "dd_temptra, " & _
        "dd_tempatt, dd_tempese, dd_indfraz, dd_indsovr, dd_livrecu," & _
        "dd_disegno, dd_dtinval, dd_dtfival, dd_tempattmo, dd_tempesemo, dd_note," & _
        "dd_commeca, dd_filtart, dd_filtart2, dd_coclie, dd_relazsuc, dd_terzista," & _
        "dd_costopz, dd_codterz, dd_lottoin, dd_lottofi, dd_perqta, dd_unlav," & _
        "dd_magcent, dd_magtran, dd_fvallegame, dd_fdesnote, dd_ftempatt, dd_ftempese, " & _
        "dd_aggcp2"

    ''' <summary>
    ''' Checks that strCodice exists for the company, has ar_tipoopz 'B' or 'Q', and has at least
    ''' one artconf row. On success, dttTmp holds the article row and dttTmp2 its artconf rows. When
    ''' this returns False because of an exception, strError is not set.
    ''' </summary>
    Public Overridable Function ValCodiceConfiguratore(ByVal strCodice As String, ByVal strCodditt As String, ByRef strError As String, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' Only the columns that callers read are selected, not the whole artico row. Company
            ' and code both go through CStrSQL before they are concatenated into the text.
            strSQL = " SELECT ar_tipoopz, ar_descr, ar_gruppo, ar_sotgru, ar_unmis, ar_ultfase FROM artico" & _
                     " WHERE codditt = " & CStrSQL(strCodditt) & " AND ar_codart = " & CStrSQL(strCodice)
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' No row means the code is unknown for this company. dttTmp is then left as the empty
            ' table, and dttTmp2 is not assigned.
            If dttTmp.Rows.Count = 0 Then
                strError = "ATTENZIONE" & vbCrLf & "Il codice articolo indicato è inesistente."
                ValCodiceConfiguratore = False
                Exit Function
            ElseIf NTSCStr(dttTmp.Rows(0)("ar_tipoopz")) <> "B" And NTSCStr(dttTmp.Rows(0)("ar_tipoopz")) <> "Q" Then
                ' Only the codes 'B' and 'Q' in ar_tipoopz are accepted, and any other value is
                ' rejected with this message. dttTmp still holds the article row when this branch
                ' returns.
                strError = "ATTENZIONE" & vbCrLf & "Il codice articolo indicato non è di tipo:" & vbCrLf & "'Neutro SL/PF' oppure 'Neutro MP'" & vbCrLf & "come deve obbligatoriamente essere affinchè" & vbCrLf & "possa esserci agganciato un configuratore."
                ValCodiceConfiguratore = False
                Exit Function
            End If

            ' SELECT * is used, so dttTmp2 carries every artconf column. Callers can then read any
            ' configurator field without another query.
            strSQL = " SELECT * FROM artconf" & _
                     " WHERE codditt = " & CStrSQL(strCodditt) & " AND ac_codart = " & CStrSQL(strCodice)
            dttTmp2 = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' The article passed the type check but has no artconf row, so it is rejected. Both
            ' tables are filled at this point, and dttTmp2 is empty.
            If dttTmp2.Rows.Count = 0 Then
                strError = "ATTENZIONE" & vbCrLf & "Il codice articolo indicato non ha alcun configuratore agganciato."
                ValCodiceConfiguratore = False
                Exit Function
            End If

            ' Reached only after all three checks pass. strError is not touched on success, so it
            ' keeps whatever the caller passed in.
            ValCodiceConfiguratore = True

        Catch ex As Exception
            ' The exception is logged but not rethrown, so the function returns the Boolean
            ' default, False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Checks that strCodice is a configured item (ar_gesvar = 'J') with at least one composix row.
    ''' The two tables are returned ByRef, as in ValCodiceConfiguratore.
    ''' </summary>
    Public Overridable Function ValCodiceArticolo(ByVal strCodice As String, ByVal strCodditt As String, ByRef strError As String, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' Same lookup as in ValCodiceConfiguratore, but this one reads ar_gesvar instead of
            ' ar_tipoopz. The check here is whether the article is configured, not whether it is
            ' neutral.
            strSQL = " SELECT ar_gesvar, ar_descr, ar_gruppo, ar_sotgru, ar_unmis, ar_ultfase FROM artico" & _
                     " WHERE codditt = " & CStrSQL(strCodditt) & " AND ar_codart = " & CStrSQL(strCodice)
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTmp.Rows.Count = 0 Then
                strError = "ATTENZIONE" & vbCrLf & "Il codice articolo indicato è inesistente."
                ValCodiceArticolo = False
                Exit Function
            ElseIf NTSCStr(dttTmp.Rows(0)("ar_gesvar")) <> "J" Then
                ' Only 'J' in ar_gesvar passes, and every other value gives this message.
                strError = "ATTENZIONE" & vbCrLf & "Il codice articolo indicato non è un codice articolo configurato."
                ValCodiceArticolo = False
                Exit Function
            End If

            ' LEFT JOINs keep a composix row even when the linked item, account or currency has no
            ' match; the joined description is then Null.
            strSQL = " SELECT composix.*, artico_1.ar_descr as ar_descr1, artico_2.ar_descr as ar_descr2, artico_3.ar_descr as ar_descr3, an_descr1, tb_desvalu" & _
                     " FROM ((((composix" & _
                     " LEFT JOIN artico As artico_1 ON composix.codditt = artico_1.codditt And composix.co_codconf = artico_1.ar_codart)" & _
                     " LEFT JOIN artico As artico_2 ON composix.codditt = artico_2.codditt And composix.co_codart = artico_2.ar_codart)" & _
                     " LEFT JOIN artico As artico_3 ON composix.codditt = artico_3.codditt And composix.co_codartp = artico_3.ar_codart)" & _
                     " LEFT JOIN anagra ON composix.codditt = anagra.codditt AND composix.co_conto = anagra.an_conto)" & _
                     " LEFT JOIN tabvalu ON composix.co_codvalu = tabvalu.tb_codvalu" & _
                     " WHERE composix.codditt = " & CStrSQL(strCodditt) & " AND co_codart = " & CStrSQL(strCodice)
            ' Besides the composix columns, each row carries up to five descriptions. These are
            ' ar_descr1 for co_codconf, ar_descr2 for co_codart, ar_descr3 for co_codartp,
            ' an_descr1 for the account co_conto and tb_desvalu for the currency co_codvalu.
            dttTmp2 = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTmp2.Rows.Count = 0 Then
                strError = "ATTENZIONE" & vbCrLf & "Il codice articolo indicato non ha alcuna configurazione associata."
                ValCodiceArticolo = False
                Exit Function
            End If

            ' True only when the article exists, has ar_gesvar 'J' and has at least one composix
            ' row.
            ValCodiceArticolo = True

        Catch ex As Exception
            ' As in ValCodiceConfiguratore, an exception gives False and leaves strError unset.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Copies the stored compcax cells of one company and article into ttcompcax under
    ''' lInstidTTCompcax, keeping their selections, prices and edit flags unchanged. If no compcax
    ''' row matches, the INSERT adds nothing and the function still returns True. It never returns
    ''' False, because any failure is thrown.
    ''' </summary>
    Public Overridable Function RiempiTTCompcaxFromCompcax(ByVal lInstidTTCompcax As Integer, _
                                               ByVal strDitta As String, ByVal strArticolo As String) As Boolean

        ' Declared outside the Try so the Catch can hand the failing statement to GestError.
        Dim strInsert As String = ""

        Try

            ' The same column list is used on both sides, so compcax and ttcompcax must have these
            ' columns with the same names. Every copied row is tagged with lInstidTTCompcax.
            strInsert = " INSERT INTO TTCOMPCAX (instid, " & strCampiCompcax & ")" & _
                        " SELECT " & lInstidTTCompcax & ", " & strCampiCompcax & _
                        " FROM compcax " & _
                        " WHERE compcax.codditt = " & CStrSQL(strDitta) & " And compcax.cca_codart = " & CStrSQL(strArticolo)

            ' Nothing here clears existing rows for this instid, so a second call adds the same
            ' rows again.
            Execute(strInsert, CLE__APP.DBTIPO.DBAZI, Nothing)

            RiempiTTCompcaxFromCompcax = True

        Catch ex As Exception
            ' These errors are not swallowed as they are in the Val functions. GestError's result
            ' is wrapped in an NTSException, which reaches the caller with the SQL text attached.
            Throw New NTSException(GestError(ex, Me, strInsert, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Fills ttcompcax from the casellx template of strConf, keeping only the cells valid on
    ''' strDtinval. Rows are copied level by level, so a child is stored only after its parent.
    ''' </summary>
    Public Overridable Function RiempiTTCompcaxFromCasellx(ByVal lInstidTTCompcax As Integer, ByVal bTestoEditabile As Boolean, _
                                               ByVal strDitta As String, ByVal strConf As String, ByVal strDtinval As String) As Boolean

        Dim strInsert As String = ""
        ' Level counter for the loop. Its values 1 to 5 match the ancestor columns ca_uid1 to
        ' ca_uid5 that the SELECT copies.
        Dim lLivello As Integer

        ' Edit flags are derived as follows. cca_edittesto uses the test "ca_indtesto = 'S' Or N =
        ' 1", where N is 1 or 0 from bTestoEditabile. With bTestoEditabile True the text becomes
        ' "Or 1 = 1", so every cell gets 'S'. With False it becomes "Or 0 = 1", so the flag simply
        ' follows ca_indtesto. cca_editmis is 'S' only when ca_indnum is 'S'.
        Try

            ' The SELECT list is matched to strCampiCompcax by position, not by name. Working
            ' values start as row 0, cca_codart a single space, no description, price 0, not
            ' selected, measure from ca_mispred, and selection editable. Price is never editable
            ' here.
            strInsert = " INSERT INTO ttcompcax (instid, " & strCampiCompcax & ")" & _
                        " SELECT " & lInstidTTCompcax & ", codditt, 0, " & " ' ', ca_codconf, ca_casid, " & _
                        "Null, 0, 'N', ca_mispred, " & _
                        " ca_livello, ca_posiz, ca_summary, ca_codcas, ca_uidpadre, ca_descase, ca_desridot, " & _
                        " ca_uid0, ca_uid1, ca_uid2, ca_uid3, ca_uid4, ca_uid5, ca_insobbcas, ca_casobbcas, " & _
                        " ca_quotaz, ca_indtesto, ca_indnum, ca_default, ca_mispred, ca_fvalcas, ca_codinscorr, " & _
                        " ca_codcascorr, ca_conssel, ca_consmis, " & _
                        " 'S', CASE WHEN (ca_indtesto = 'S' Or " & NTSCStr(IIf(bTestoEditabile = True, 1, 0)) & " = 1) THEN 'S' ELSE 'N' END, CASE WHEN ca_indnum = 'S' THEN 'S' ELSE 'N' END, 'N', " & _
                        " ca_posiz0, ca_posiz1, ca_posiz2, ca_posiz3, ca_posiz4, ca_posiz5, ca_fprezzo " & _
                        " FROM casellx " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & " AND ca_codconf = " & CStrSQL(strConf) & _
                        " AND ca_dtinval <= " & CDataSQL(strDtinval) & _
                        " AND ca_dtfival >= " & CDataSQL(strDtinval) & _
                        " AND ca_livello = '0'"

            ' Level 0 has no parent filter and must be inserted before the loop, because level 1
            ' looks up its parents among these rows.
            Execute(strInsert, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Levels 1 to 5 are copied one pass at a time, in ascending order. Each pass takes
            ' only the cells whose ca_uidpadre is a casid already in ttcompcax for this instid. If
            ' a parent is missing, for example because it is outside its validity dates, its whole
            ' subtree is left out. Levels above 5 are never copied.
            For lLivello = 1 To 5

                ' This statement matches the level 0 INSERT except for the level filter and the
                ' parent subquery, so any change to one must be made to the other.
                ' CStrSQL(lLivello) compares ca_livello with the level as quoted text, the same
                ' form as the '0' literal above. Both date bounds are inclusive, so a cell valid
                ' only on strDtinval itself is kept.
                strInsert = " INSERT INTO ttcompcax (instid, " & strCampiCompcax & ")" & _
                            " SELECT " & lInstidTTCompcax & ", codditt, 0, " & " ' ', ca_codconf, ca_casid, " & _
                            "Null, 0, 'N', ca_mispred, " & _
                            " ca_livello, ca_posiz, ca_summary, ca_codcas, ca_uidpadre, ca_descase, ca_desridot, " & _
                            " ca_uid0, ca_uid1, ca_uid2, ca_uid3, ca_uid4, ca_uid5, ca_insobbcas, ca_casobbcas, " & _
                            " ca_quotaz, ca_indtesto, ca_indnum, ca_default, ca_mispred, ca_fvalcas, ca_codinscorr, " & _
                            " ca_codcascorr, ca_conssel, ca_consmis, " & _
                            " 'S', CASE WHEN (ca_indtesto = 'S' Or " & NTSCStr(IIf(bTestoEditabile = True, 1, 0)) & " = 1) THEN 'S' ELSE 'N' END, CASE WHEN ca_indnum = 'S' THEN 'S' ELSE 'N' END, 'N', " & _
                            " ca_posiz0, ca_posiz1, ca_posiz2, ca_posiz3, ca_posiz4, ca_posiz5, ca_fprezzo " & _
                            " FROM casellx " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & " AND ca_codconf = " & CStrSQL(strConf) & _
                            " AND ca_dtinval <= " & CDataSQL(strDtinval) & _
                            " AND ca_dtfival >= " & CDataSQL(strDtinval) & _
                            " AND ca_livello = " & CStrSQL(lLivello) & _
                            " AND ca_uidpadre IN (" & _
                            " SELECT cca_casid FROM ttcompcax " & _
                            " WHERE instid = " & lInstidTTCompcax & ")"

                ' Each pass runs only after the previous one has finished, so its subquery already
                ' sees the rows that pass inserted. For example, a level 2 cell whose ca_uidpadre
                ' is 4 is copied in pass 2 because pass 1 already stored the level 1 cell with
                ' casid 4.
                Execute(strInsert, CLE__APP.DBTIPO.DBAZI, Nothing)

            Next lLivello

            ' Returns True even when no template cell matched the configurator and date, which
            ' leaves ttcompcax empty for this instid.
            RiempiTTCompcaxFromCasellx = True

        Catch ex As Exception
            ' The failing statement is passed to GestError and the error is rethrown. Levels
            ' inserted before the failure are not removed here.
            Throw New NTSException(GestError(ex, Me, strInsert, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns one row per cell stored under this instid and company, with its tree key, its node
    ''' kinds and its six ancestor ids.
    ''' </summary>
    Public Overridable Function LeggiTTCompcaxForTreeview(ByVal lInstidTTCompcax As Integer, _
                                              ByVal strDitta As String, _
                                              ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        ' TipoNodo combines five flags. cca_editsel other than 'S' adds "Disabilitata/o".
        ' cca_summary 'N' makes a leaf ("Foglia"), and any other value makes a branch ("Ramo").
        ' cca_casobbcas 'S' adds "Obbligatoria/o". For branches, cca_insobbcas 'A' gives
        ' Alternativo, 'O' gives Multiplo and anything else gives Facoltativo. cca_selez 'S' adds
        ' "Scelta/o". For example, editsel 'S', summary 'S', casobbcas 'S', insobbcas 'A' and
        ' selez 'N' give 'Ramo Alternativo Obbligatorio'. TipoNodoAperto is built the same way,
        ' with "Aperto" added to branch labels only, so leaf labels are identical in both columns.
        Try

            ' Chiave is seven 9-digit, zero-padded blocks: uid0 to uid5, then casid. Str() puts a
            ' leading space in front of the number and Replace strips it. Right(..., 9) pads or
            ' cuts to 9 characters. For example, uid0 = 12 gives '000000012', so every key is 63
            ' characters long. Ids longer than 9 digits lose their leading digits, so keys are
            ' only distinct while every id fits in 9 digits.
            strSQL = " SELECT (Right('000000000' + Replace(Str(cca_uid0), ' ', ''), 9) + Right('000000000' + Replace(Str(cca_uid1), ' ', ''), 9) + Right('000000000' + Replace(Str(cca_uid2), ' ', ''), 9) + " & _
                     " Right('000000000' + Replace(Str(cca_uid3), ' ', ''), 9) + Right('000000000' + Replace(Str(cca_uid4), ' ', ''), 9) + Right('000000000' + Replace(Str(cca_uid5), ' ', ''), 9) + " & _
                     " Right('000000000' + Replace(Str(cca_casid), ' ', ''), 9)) AS Chiave, cca_descase AS Descrizione, " & _
                     " cca_livello AS LivelloNodo, CASE WHEN cca_editsel = 'S' THEN (CASE WHEN cca_summary = 'N' THEN (CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_selez = 'S' THEN 'Foglia Obbligatoria Scelta' ELSE 'Foglia Obbligatoria' END) ELSE (CASE WHEN cca_selez = 'S' THEN 'Foglia Scelta' ELSE 'Foglia' END) END)" & _
                     "      ELSE ( CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Obbligatorio Scelto' ELSE 'Ramo Alternativo Obbligatorio' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Obbligatorio Scelto' ELSE 'Ramo Multiplo Obbligatorio' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Obbligatorio Scelto' ELSE 'Ramo Facoltativo Obbligatorio' END) END) END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Scelto' ELSE 'Ramo Alternativo' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Scelto' ELSE 'Ramo Multiplo' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Scelto' ELSE 'Ramo Facoltativo' END) END) END) END) END)" & _
                     " ELSE (CASE WHEN cca_summary = 'N' THEN (CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_selez = 'S' THEN 'Foglia Obbligatoria Scelta Disabilitata' ELSE 'Foglia Obbligatoria Disabilitata' END) ELSE (CASE WHEN cca_selez = 'S' THEN 'Foglia Scelta Disabilitata' ELSE 'Foglia Disabilitata' END) END)" & _
                     "      ELSE ( CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Obbligatorio Scelto Disabilitato' ELSE 'Ramo Alternativo Obbligatorio Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Obbligatorio Scelto Disabilitato' ELSE 'Ramo Multiplo Obbligatorio Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Obbligatorio Scelto Disabilitato' ELSE 'Ramo Facoltativo Obbligatorio Disabilitato' END) END) END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Scelto Disabilitato' ELSE 'Ramo Alternativo Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Scelto Disabilitato' ELSE 'Ramo Multiplo Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Scelto Disabilitato' ELSE 'Ramo Facoltativo Disabilitato' END) END) END) END) END) END AS TipoNodo, " & _
                     "CASE WHEN cca_editsel = 'S' THEN (CASE WHEN cca_summary = 'N' THEN (CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_selez = 'S' THEN 'Foglia Obbligatoria Scelta' ELSE 'Foglia Obbligatoria' END) ELSE (CASE WHEN cca_selez = 'S' THEN 'Foglia Scelta' ELSE 'Foglia' END) END)" & _
                     "      ELSE ( CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Obbligatorio Aperto Scelto' ELSE 'Ramo Alternativo Obbligatorio Aperto' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Obbligatorio Aperto Scelto' ELSE 'Ramo Multiplo Obbligatorio Aperto' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Obbligatorio Aperto Scelto' ELSE 'Ramo Facoltativo Obbligatorio Aperto' END) END) END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Aperto Scelto' ELSE 'Ramo Alternativo Aperto' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Aperto Scelto' ELSE 'Ramo Multiplo Aperto' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Aperto Scelto' ELSE 'Ramo Facoltativo Aperto' END) END) END) END) END)" & _
                     " ELSE (CASE WHEN cca_summary = 'N' THEN (CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_selez = 'S' THEN 'Foglia Obbligatoria Scelta Disabilitata' ELSE 'Foglia Obbligatoria Disabilitata' END) ELSE (CASE WHEN cca_selez = 'S' THEN 'Foglia Scelta Disabilitata' ELSE 'Foglia Disabilitata' END) END)" & _
                     "      ELSE ( CASE WHEN cca_casobbcas = 'S' THEN (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Obbligatorio Aperto Scelto Disabilitato' ELSE 'Ramo Alternativo Obbligatorio Aperto Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Obbligatorio Aperto Scelto Disabilitato' ELSE 'Ramo Multiplo Obbligatorio Aperto Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Obbligatorio Aperto Scelto Disabilitato' ELSE 'Ramo Facoltativo Obbligatorio Aperto Disabilitato' END) END) END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'A' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Alternativo Aperto Scelto Disabilitato' ELSE 'Ramo Alternativo Aperto Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_insobbcas = 'O' THEN (CASE WHEN cca_selez ='S' THEN 'Ramo Multiplo Aperto Scelto Disabilitato' ELSE 'Ramo Multiplo Aperto Disabilitato' END)" & _
                     " ELSE (CASE WHEN cca_selez ='S' THEN 'Ramo Facoltativo Aperto Scelto Disabilitato' ELSE 'Ramo Facoltativo Aperto Disabilitato' END) END) END) END) END) END AS TipoNodoAperto, " & _
                     "cca_uid0 As IdCasella1, cca_uid1 As IdCasella2, cca_uid2 As IdCasella3, cca_uid3 As IdCasella4, cca_uid4 As IdCasella5, cca_uid5 As IdCasella6" & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " ORDER BY cca_livello, cca_posiz, cca_casid"

            ' Rows come sorted by cca_livello, then position, then casid. When ttcompcax was
            ' filled from casellx, every parent therefore comes before its children, because each
            ' child was copied at a higher level than its parent. IdCasella1 to IdCasella6 expose
            ' cca_uid0 to cca_uid5 in that order.
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' True is returned even when the instid has no rows for this company, and dttTmp then
            ' holds an empty table with the same columns.
            LeggiTTCompcaxForTreeview = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns all columns of one cell. The table is empty when the casid is not present, and the
    ''' function still returns True.
    ''' </summary>
    Public Overridable Function LeggiTTCompcaxCasid(ByVal lInstidTTCompcax As Integer, _
                                        ByVal strDitta As String, _
                                        ByVal nCasid As Integer, _
                                        ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' instid and nCasid are concatenated as unquoted numbers, and only the company goes
            ' through CStrSQL. Every row that matches all three filters is returned.
            strSQL = " SELECT * FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CStrSQL(strDitta) & _
                     " And cca_casid = " & nCasid

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            LeggiTTCompcaxCasid = True

        Catch ex As Exception
            ' Errors are rethrown here as in the other read and fill methods, never reported
            ' through the Boolean result.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

End Class
