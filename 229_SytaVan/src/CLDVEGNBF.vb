' Gathers type 'W' documents from testprb and their lines from movprb into the work tables GEGNBF,
' GEGNBMM, GEGNBTD and GEGNBMO, where each row carries codditt and an instid number supplied by
' the caller. ComponiQuerySebp turns the screen filters into one WHERE fragment. FileNuovo and
' CreaGegnbmm then apply that same fragment: the first writes one GEGNBF row per document and
' linked order, the second a copy of each matching line. SettaOrdiniNonASaldo reads those rows to
' rebuild the linked orders, add the lines' quantities to them and set per-order flags.
' GetTestateTemp, GetTestmag, GetMovmag, GetMatricole and GetMovmagtc read the prepared data back,
' UpdateGegnbf copies td_ultagg into fd_ordata, and EsisteDoc checks whether a document number is
' taken; the methods rethrow failures from their Try blocks as NTSException built by GestError.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' Rows of different runs are kept apart by instid: each INSERT writes the instid it is given, and
''' every later query on a work table filters on an instid. The caller must therefore pass the same
''' instid values to each step of one run.
''' </summary>
Public Class CLDVEGNBF
    Inherits CLD__BASE

    ''' <summary>
    ''' Reads the GEGNBF rows of lIIGegnbf into ds as a table named GEGNBF. They are ordered by
    ''' customer, document and then order key, so all the rows of one document sit together. The
    ''' WHERE has no codditt test of its own; any extra condition comes from GetData_CreaWhere.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal lIIGegnbf As Integer, ByVal strSebpQuery As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Try
            strSQL = "SELECT GEGNBF.* "

            ' GetData_CreaWhere returns its fragment in strWhere, which is appended straight after
            ' the instid test, so a non-empty fragment must begin with AND. If the hook returns
            ' False, this method returns False without querying.
            If Not GetData_CreaWhere(strDitta, strWhere) Then Return False

            strSQL &= " FROM GEGNBF " & _
                       " where instid = " & lIIGegnbf & _
                       strWhere & _
                       " order by fd_conto, fd_anno, fd_serie, fd_numdoc, fd_ortipo, fd_oranno, fd_orserie, fd_ornum "

            ds = OpenRecordset(strSQL, , "GEGNBF")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#Region " Where di getdata "

    ''' <summary>
    ''' Extension point for GetData. As shown it returns True and leaves strWhereOut as the caller
    ''' set it, which in GetData is an empty string, so no condition is added. Overrides can add
    ''' conditions or return False to stop GetData.
    ''' </summary>
    Public Overridable Function GetData_CreaWhere(ByVal strDitta As String, ByRef strWhereOut As String) As Boolean
        Dim strSQL As String = ""
        Try
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "Costruzione query strSebpQuery"

    ''' <summary>
    ''' Short form that passes 0 and 9999 for both carrier ranges. The full overload treats exactly
    ''' that pair as no filter, so callers without carrier fields get no tm_vettor or tm_vettor2
    ''' condition.
    ''' </summary>
    Public Overridable Function ComponiQuerySebp(ByVal stredAnnoBolle As String, ByVal bckTutto As Boolean, _
                                                 ByVal bopTuttiClienti As Boolean, ByVal stredDalcliente As String, ByVal stredAlcliente As String, _
                                                 ByVal bopTutteBolle As Boolean, ByVal stredTipobf As String, _
                                                 ByVal bopTuttiAgenti As Boolean, ByVal stredCodcage As String, _
                                                 ByVal bopTutteZone As Boolean, ByVal stredCodzona As String, ByVal bckVistate As Boolean, _
                                                 ByVal stredNumpar As String, _
                                                 ByVal bopTutteDate As Boolean, ByVal bckAnchealtre As Boolean, ByVal stredDalladata As String, ByVal stredAlladata As String, ByVal bckConssoloasa As Boolean, ByRef bSebpConssoloasa As Boolean, ByRef strSebpQuery As String) As Boolean
        Try
            Return ComponiQuerySebp(stredAnnoBolle, bckTutto, bopTuttiClienti, stredDalcliente, stredAlcliente, bopTutteBolle, stredTipobf, _
                                            bopTuttiAgenti, stredCodcage, bopTutteZone, stredCodzona, bckVistate, stredNumpar, bopTutteDate, bckAnchealtre, stredDalladata, stredAlladata, bckConssoloasa, bSebpConssoloasa, strSebpQuery, 0, 9999, 0, 9999)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    Public Overridable Function ComponiQuerySebp(ByVal stredAnnoBolle As String, ByVal bckTutto As Boolean, _
                                                 ByVal bopTuttiClienti As Boolean, ByVal stredDalcliente As String, ByVal stredAlcliente As String, _
                                                 ByVal bopTutteBolle As Boolean, ByVal stredTipobf As String, _
                                                 ByVal bopTuttiAgenti As Boolean, ByVal stredCodcage As String, _
                                                 ByVal bopTutteZone As Boolean, ByVal stredCodzona As String, ByVal bckVistate As Boolean, _
                                                 ByVal stredNumpar As String, _
                                                 ByVal bopTutteDate As Boolean, ByVal bckAnchealtre As Boolean, ByVal stredDalladata As String, ByVal stredAlladata As String, ByVal bckConssoloasa As Boolean, ByRef bSebpConssoloasa As Boolean, ByRef strSebpQuery As String, ByVal lDaVett1 As Integer, ByVal lAVett1 As Integer, ByVal lDaVett2 As Integer, ByVal lAVett2 As Integer) As Boolean
        ' Builds strSebpQuery, a condition fragment that starts with " AND " so FileNuovo and
        ' CreaGegnbmm can append it directly after their codditt test. It also copies
        ' bckConssoloasa into bSebpConssoloasa. The type 'W' and year conditions always apply, and
        ' tm_numpar only when nonzero. The remaining filters apply only when bckTutto is False,
        ' and each one is skipped when its own "all" option is set.
        Dim strSQL As String = ""
        Dim strSQL_dawhere As String = ""
        Dim strSQL_daghanda As String = ""
        Dim oRet As Object = Nothing
        ' The list holds the arguments in declaration order, so index 18 is bSebpConssoloasa and
        ' index 19 is strSebpQuery; adding a parameter shifts these indexes. When
        ' CheckInvokeCustomFunction reports that a custom implementation handled the call, those
        ' two ByRef results and its return value are taken from it and nothing below runs.
        Dim lista As New ArrayList(New Object() {stredAnnoBolle, bckTutto, bopTuttiClienti, stredDalcliente, stredAlcliente, bopTutteBolle, stredTipobf, bopTuttiAgenti, stredCodcage, bopTutteZone, stredCodzona, bckVistate, stredNumpar, bopTutteDate, bckAnchealtre, stredDalladata, stredAlladata, bckConssoloasa, bSebpConssoloasa, strSebpQuery, lDaVett1, lAVett1, lDaVett2, lAVett2})
        If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), lista, oRet) Then
            bSebpConssoloasa = CBool(lista(18))
            strSebpQuery = CStr(lista(19))
            Return CBool(oRet)
        End If
        Try
            strSQL_dawhere = " AND tm_tipork = 'W'"
            strSQL_dawhere &= " AND tm_anno = " & NTSCInt(stredAnnoBolle)
            'se stredNumpar è vuoto allora ritorna 0
            If NTSCInt(stredNumpar) <> 0 Then
                strSQL_dawhere &= " AND tm_numpar = " & NTSCInt(stredNumpar)
            End If
            ' With bckTutto set, every block below is skipped, including the vistato, carrier and
            ' date filters. The fragment then holds only the type, year and optional tm_numpar
            ' conditions.
            If Not bckTutto Then
                If Not bopTuttiClienti Then
                    strSQL_dawhere &= " AND tm_conto >= " & NTSCInt(stredDalcliente)
                    strSQL_dawhere &= " AND tm_conto <= " & NTSCInt(stredAlcliente)
                End If
                If Not bopTutteBolle Then
                    strSQL_dawhere &= " AND tm_tipobf = " & NTSCInt(stredTipobf)
                End If
                If Not bopTuttiAgenti Then
                    strSQL_dawhere &= " AND tm_codagen = " & NTSCInt(stredCodcage)
                End If
                If Not bopTutteZone Then
                    strSQL_dawhere &= " AND an_zona = " & NTSCInt(stredCodzona)
                End If
                ' The vistato test is always bracketed. With bckVistate set it is (tm_vistato =
                ' 'S'); otherwise it is (tm_vistato = 'S' OR tm_vistato = 'N'). In both cases rows
                ' with any other value or with NULL are excluded.
                strSQL_dawhere &= " AND (tm_vistato = 'S'"
                If Not bckVistate Then
                    strSQL_dawhere &= " OR tm_vistato = 'N'"
                End If
                strSQL_dawhere &= ") "
                ' A carrier range is added only when it differs from the 0 to 9999 default, and
                ' BETWEEN includes both ends. For example, lDaVett1 = 3 with lAVett1 = 9999 gives
                ' " AND tm_vettor BETWEEN 3 AND 9999", while 0 with 9999 adds nothing.
                If lDaVett1 > 0 Or lAVett1 < 9999 Then
                    strSQL_dawhere &= " AND tm_vettor BETWEEN " & lDaVett1 & " AND " & lAVett1
                End If
                If lDaVett2 > 0 Or lAVett2 < 9999 Then
                    strSQL_dawhere &= " AND tm_vettor2 BETWEEN " & lDaVett2 & " AND " & lAVett2
                End If

                ' The date part is kept apart in strSQL_daghanda and appended after
                ' strSQL_dawhere, so the customer subquery below is built from the non-date
                ' filters only. With bopTutteDate set, no date condition is added at all.
                If Not bopTutteDate Then
                    If Not bckAnchealtre Then
                        strSQL_daghanda = " AND tm_datdoc >= " & CDataSQL(stredDalladata)
                        strSQL_daghanda &= " AND tm_datdoc <= " & CDataSQL(stredAlladata)
                    Else
                        ' Mid from position 5 drops the leading " AND" of strSQL_dawhere, so " AND
                        ' tm_tipork = 'W' AND ..." becomes " tm_tipork = 'W' AND ...", which is
                        ' valid right after WHERE. Each document that passes the other filters is
                        ' then kept with no date limit, provided its customer appears in the
                        ' subquery.
                        strSQL_daghanda = " AND tm_conto in ( select tm_conto from testprb where " & Mid(strSQL_dawhere, 5) & " )"
                    End If
                Else
                    strSQL_daghanda = ""
                End If
            End If

            ' bSebpConssoloasa is set on every path, including when bckTutto is set. It is the
            ' value SettaOrdiniNonASaldo takes as its last argument to decide whether to run its
            ' deletions.
            If bckConssoloasa Then
                bSebpConssoloasa = True
            Else
                bSebpConssoloasa = False
            End If

            strSebpQuery = strSQL_dawhere & strSQL_daghanda

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region "Routine crea Movimenti"

    ''' <summary>
    ''' Copies into GEGNBMM, under lIIGegnbmm, each movprb line with mm_nprflevas = 'C' whose
    ''' testprb header passes strSebpQuery, then rewrites the copied quantities. The INSERT column
    ''' list and the SELECT list are matched by position, so a column added to one must go in the
    ''' same place in the other. The inner joins drop documents without a matching anagra, tabpaga
    ''' or tabtpbf row, while the left join to testord keeps lines that have no order.
    ''' </summary>
    Public Overridable Function CreaGegnbmm(ByVal strDitta As String, ByVal lIIGegnbmm As Integer, ByVal strSebpQuery As String) As Boolean
        Dim strSQL As String = ""
        Dim strSQL_insert As String = ""
        Dim strSQL_totale As String = ""
        Try
            strSQL_insert = "insert into GEGNBMM " & _
                     "(codditt, instid, mm_tipork , mm_anno, mm_serie, mm_numdoc, mm_riga, mm_magaz, mm_magaz2, mm_causale, mm_causale2, mm_codart, mm_unmis, mm_descr, mm_colli, mm_quant, " & _
                      "mm_prezzo, mm_scont1, mm_scont2, mm_scont3, mm_codiva, mm_preziva, mm_prezvalc,  mm_controp, mm_provv, mm_commen, mm_flelab, mm_flcom, mm_flstat, mm_ortipo, mm_oranno, mm_orserie, " & _
                      "mm_ornum, mm_orriga, mm_salcon, mm_matric, mm_stasino, mm_prelist, mm_codnomc, mm_massakg, mm_massaum2, mm_valstat, mm_proorig, mm_provv2, mm_percvst, mm_codcfam, mm_commeca, " & _
                      " mm_subcommeca, mm_valore, mm_qtadisimp, mm_coldisimp, mm_valdisimp, mm_lotto, mm_qtafatt, mm_contocontr, mm_codcena, mm_desint, mm_codvuo, mm_vprovv, mm_vprovv2, mm_ump, mm_note, " & _
                      "mm_numpac, mm_codclie, mm_prtipo, mm_pranno, mm_prserie, mm_prnum, mm_prriga, " & _
                      "mm_cltipo, mm_clanno,  mm_clserie, mm_clnum, mm_clriga, " & _
                      "mm_nptipo, mm_npanno, mm_npserie, mm_npnum, mm_npriga, mm_npqtadis, mm_npcoldis, mm_npvaldis, mm_npsalcon, " & _
                      "mm_nprcoleva, mm_nprquaeva,   " & _
                      " mm_nprflevas,  mm_nprvalore,  mm_misura1,  mm_misura2,  mm_misura3,  mm_ultagg , mm_perqta, mm_scont4, mm_scont5, mm_scont6, " & _
                      " mm_pmtaskid, mm_pmsalcon, mm_pmqtadis, mm_pmvaldis, mm_ubicaz, mm_fase, mm_flkit, mm_codtpro, mm_flprznet, mm_datini, mm_datfin, mm_scontp, mm_scontv, mm_valorev)"
            strSQL = "SELECT " & CStrSQL(strDitta) & ", " & lIIGegnbmm & _
                     ", movprb.mm_tipork , movprb.mm_anno, movprb.mm_serie, movprb.mm_numdoc, movprb.mm_riga, movprb.mm_magaz,movprb.mm_magaz2 , movprb.mm_causale, movprb.mm_causale2, movprb.mm_codart, movprb.mm_unmis, movprb.mm_descr, movprb.mm_colli , movprb.mm_quant, " & _
                       "movprb.mm_prezzo, movprb.mm_scont1, movprb.mm_scont2, movprb.mm_scont3, movprb.mm_codiva, movprb.mm_preziva , movprb.mm_prezvalc, movprb.mm_controp, movprb.mm_provv, movprb.mm_commen, movprb.mm_flelab, movprb.mm_flcom , movprb.mm_flstat, movprb.mm_ortipo, movprb.mm_oranno, movprb.mm_orserie, " & _
                       "movprb.mm_ornum, movprb.mm_orriga , movprb.mm_salcon, movprb.mm_matric, movprb.mm_stasino, movprb.mm_prelist, movprb.mm_codnomc, movprb.mm_massakg , movprb.mm_massaum2, movprb.mm_valstat, movprb.mm_proorig, movprb.mm_provv2, movprb.mm_percvst, "
            strSQL &= " movprb.mm_codcfam , movprb.mm_commeca, movprb.mm_subcommeca, movprb.mm_valore, movprb.mm_qtadisimp, movprb.mm_coldisimp, movprb.mm_valdisimp , movprb.mm_lotto, movprb.mm_qtafatt, movprb.mm_contocontr, movprb.mm_codcena, movprb.mm_desint, movprb.mm_codvuo, movprb.mm_vprovv, movprb.mm_vprovv2, movprb.mm_ump, movprb.mm_note, movprb.mm_numpac, movprb.mm_codclie, movprb.mm_prtipo , " & _
                       "movprb.mm_pranno, movprb.mm_prserie, movprb.mm_prnum, movprb.mm_prriga, movprb.mm_cltipo, movprb.mm_clanno, movprb.mm_clserie , " & _
                       "movprb.mm_clnum, movprb.mm_clriga, movprb.mm_nptipo, movprb.mm_npanno, movprb.mm_npserie, movprb.mm_npnum,  movprb.mm_npriga , movprb.mm_npqtadis, movprb.mm_npcoldis, movprb.mm_npvaldis, movprb.mm_npsalcon, movprb.mm_nprcoleva,  " & _
                       "movprb.mm_nprquaeva ,  movprb.mm_nprflevas, movprb.mm_nprvalore, movprb.mm_misura1, movprb.mm_misura2,  movprb.mm_misura3 , movprb.mm_ultagg, movprb.mm_perqta, movprb.mm_scont4, movprb.mm_scont5, movprb.mm_scont6, "
            strSQL &= "  movprb.mm_pmtaskid, movprb.mm_pmsalcon, movprb.mm_pmqtadis, movprb.mm_pmvaldis, movprb.mm_ubicaz, movprb.mm_fase, movprb.mm_flkit, movprb.mm_codtpro, movprb.mm_flprznet, movprb.mm_datini, movprb.mm_datfin, movprb.mm_scontp, movprb.mm_scontv, movprb.mm_valorev"
            strSQL &= " from (((((testprb " & _
                     "inner join anagra on testprb.codditt = anagra.codditt AND testprb.tm_conto = anagra.an_conto)  " & _
                      " INNER JOIN TABPAGA on testprb.tm_codpaga = tabpaga.tb_codpaga)" & _
                      " INNER JOIN TABTPBF on testprb.codditt = tabtpbf.codditt AND testprb.tm_tipobf = tabtpbf.tb_codtpbf)"
            ' These joins and conditions are the same as in FileNuovo, so the lines copied here
            ' belong to the documents and orders written into GEGNBF. Changing one query without
            ' the other leaves lines that GetMovmag can no longer join to a GEGNBF row.
            strSQL &= " INNER JOIN movprb on testprb.codditt = movprb.codditt AND testprb.tm_tipork=movprb.mm_tipork and  " & _
                      "testprb.tm_anno=movprb.mm_anno and testprb.tm_serie=movprb.mm_serie and testprb.tm_numdoc=movprb.mm_numdoc  ) " & _
                      "LEFT JOIN TESTORD on movprb.codditt = testord.codditt AND movprb.mm_ortipo=testord.td_tipork and movprb.mm_oranno=testord.td_anno and " & _
                      "movprb.mm_orserie=testord.td_serie and movprb.mm_ornum=testord.td_numord  )" & _
                      " WHERE testprb.codditt = " & CStrSQL(strDitta) & strSebpQuery & " AND mm_nprflevas = 'C'" & _
                      " order by tm_conto, tm_anno, tm_serie, tm_numdoc"
            strSQL_totale = strSQL_insert & strSQL

            Execute(strSQL_totale)

            'Aggiornamento delle Qta e colli sui movimenti generati. (ATTENZIONE: queste qta e colli sono quelli residui non evasi: 
            'nella variabile [mm_npquadis] è già state salvata la quantità evadibile. ES. (qta ordinata 8, qtaevasa 5 => qta residua 3)
            strSQL = "UPDATE GEGNBMM " & _
                      "SET mm_quant = mm_quant - mm_nprquaeva, " & _
                      "mm_colli = mm_colli - mm_nprcoleva , " & _
                      " mm_nptipo= mm_tipork, " & _
                      "mm_npanno = mm_anno, " & _
                      "mm_npserie = mm_serie, " & _
                      "mm_npnum = mm_numdoc, " & _
                      "mm_npriga=mm_riga, " & _
                      " mm_npqtadis = mm_quant - mm_nprquaeva, " & _
                      "mm_npcoldis = mm_colli - mm_nprcoleva, " & _
                      "mm_npvaldis = mm_nprvalore, " & _
                      " mm_npsalcon = 'S' , " & _
                      " mm_nprcoleva = 0, " & _
                      "mm_nprquaeva = 0, " & _
                      "mm_nprvalore = 0, " & _
                      "mm_nprflevas = 'C' " & _
                      " WHERE codditt = " & CStrSQL(strDitta) & " AND GEGNBMM.instid = " & lIIGegnbmm
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Uses the GEGNBF and GEGNBMM rows written by FileNuovo and CreaGegnbmm, so it must run after
    ''' both. It writes the linked order headers into GEGNBTD and their MOVORD lines into GEGNBMO,
    ''' then adds the GEGNBMM quantities onto those lines and sets per-order flags. When
    ''' bSebpConssoloasa is True, it then removes rows for soloasa orders that stay unflagged.
    ''' </summary>
    Public Overridable Function SettaOrdiniNonASaldo(ByVal strDitta As String, ByVal lIIGegnbmm As Integer, ByVal strSebpQuery As String, ByVal lIIGegnbtd As Integer, ByVal lIIGegnbf As Integer, ByVal lIIGegnbmo As Integer, ByVal bSebpConssoloasa As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim strSQL_last As String = ""
        Dim strSQL_insert As String = ""
        Dim docordered As DataSet = Nothing
        Try
            'Crea le testate degli ordini collegati ai documenti
            strSQL = "INSERT INTO GEGNBTD (codditt, instid, fdo_tipork, fdo_anno, fdo_serie, fdo_numord, fdo_soloasa, fdo_tdflevas ) " & _
                     " SELECT DISTINCT " & CStrSQL(strDitta) & ", " & lIIGegnbtd & _
                     ", fd_ortipo, fd_oranno, fd_orserie, fd_ornum, fd_soloasa, fd_tdflevas FROM GEGNBF WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND instid = " & lIIGegnbf & " AND fd_ornum <> 0"
            ' DISTINCT collapses GEGNBF rows that share one order, such as several documents
            ' linked to the same order, into a single GEGNBTD header. Rows with fd_ornum = 0 carry
            ' no order and are left out. fdo_tdflevas starts from the fd_tdflevas value, which is
            ' 'N' as FileNuovo writes it.
            Execute(strSQL)

            strSQL = "INSERT INTO GEGNBMO " & _
            "(codditt, instid, mo_tipork, " & _
            " mo_anno, " & _
            " mo_serie, " & _
            " mo_numord, " & _
            " mo_riga, " & _
            " mo_codart, " & _
            " mo_datcons, " & _
            " mo_magaz, " & _
            " mo_magaz2, " & _
            " mo_unmis, " & _
            " mo_descr, " & _
            " mo_colli, " & _
            " mo_coleva, " & _
            " mo_quant, " & _
            " mo_quaeva, " & _
            " mo_flevas, " & _
            " mo_colpre, " & _
            " mo_quapre, " & _
            " mo_flevapre, " & _
            " mo_prezzo, " & _
            " mo_scont1, " & _
            "mo_scont2, " & _
            " mo_scont3, " & _
            " mo_provv, " & _
            " mo_codiva, " & _
            " mo_preziva, " & _
            " mo_prezvalc, " & _
            " mo_commen, " & _
            " mo_note, " & _
            " mo_controp, " & _
            " mo_stasino, " & _
            " mo_provv2, " & _
            " mo_tiporkor, " & _
            "mo_annoor, " & _
            " mo_serieor, " & _
            " mo_numordor, " & _
            " mo_rigaor, " & _
            " mo_prelist, " & _
            " mo_codcfam, " & _
            " mo_commeca, " & _
            " mo_subcommeca, " & _
            " mo_valore, " & _
            " mo_contocontr, " & _
            " mo_codcena, " & _
            "mo_desint, " & _
            " mo_codvuo, " & _
            " mo_vprovv, " & _
            " mo_vprovv2, " & _
            " mo_ump, " & _
            " mo_confermato, " & _
            " mo_lotto, " & _
            " mo_rilasciato, " & _
            " mo_aperto, " & _
            " mo_ricimp, " & _
            " mo_datconsor, " & _
            " mo_codclie, " & _
            "mo_misura1, " & _
            " mo_misura2, " & _
            " mo_misura3, " & _
            " mo_ultagg, mo_perqta, mo_scont4, mo_scont5, mo_scont6, mo_datini, mo_datfin, mo_scontp, mo_scontv)"

            strSQL &= " SELECT " & CStrSQL(strDitta) & ", " & lIIGegnbmo & ", mo_tipork, " & _
                     " mo_anno, " & _
                     " mo_serie, " & _
                     " mo_numord, " & _
                     " mo_riga, " & _
                     " mo_codart, " & _
                     " mo_datcons, " & _
                     " mo_magaz, " & _
                     " mo_magaz2, " & _
                     "mo_unmis, " & _
                     " mo_descr, " & _
                     " mo_colli, " & _
                     " mo_coleva, " & _
                     " mo_quant, " & _
                     " mo_quaeva, " & _
                     " mo_flevas, " & _
                     " mo_colpre, " & _
                     " mo_quapre, " & _
                     " mo_flevapre, " & _
                     " mo_prezzo, " & _
                     " mo_scont1, " & _
                     "mo_scont2, " & _
                     " mo_scont3, " & _
                     " mo_provv, " & _
                     " mo_codiva, " & _
                     " mo_preziva, " & _
                     " mo_prezvalc, " & _
                     " mo_commen, " & _
                     " mo_note, " & _
                     " mo_controp, " & _
                     " mo_stasino, " & _
                     " mo_provv2, " & _
                     " mo_tiporkor, " & _
                     "mo_annoor, " & _
                     " mo_serieor, " & _
                     " mo_numordor, " & _
                     " mo_rigaor, " & _
                     " mo_prelist, " & _
                     " mo_codcfam, " & _
                     " mo_commeca, " & _
                     " mo_subcommeca, " & _
                     " mo_valore, " & _
                     " mo_contocontr, " & _
                     " mo_codcena, " & _
                     "mo_desint, " & _
                     " mo_codvuo, " & _
                     " mo_vprovv, " & _
                     " mo_vprovv2, " & _
                     " mo_ump, " & _
                     " mo_confermato, " & _
                     " mo_lotto, " & _
                     " mo_rilasciato, " & _
                     " mo_aperto, " & _
                     " mo_ricimp, " & _
                     " mo_datconsor, " & _
                     " mo_codclie, " & _
                     "mo_misura1, " & _
                     " mo_misura2, " & _
                     " mo_misura3, " & _
                     " mo_ultagg, mo_perqta, mo_scont4, mo_scont5, mo_scont6, mo_datini, mo_datfin, mo_scontp, mo_scontv"

            ' Joining MOVORD to GEGNBTD copies every line of each referenced order, including
            ' lines that no GEGNBMM row touches. Those lines keep their MOVORD mo_flevas and
            ' quantities, and they still count in the per-order checks below.
            strSQL &= " FROM MOVORD INNER JOIN GEGNBTD ON " & _
                      "MOVORD.codditt = GEGNBTD.codditt AND MOVORD.mo_tipork = GEGNBTD.fdo_tipork AND MOVORD.mo_anno = GEGNBTD.fdo_anno AND MOVORD.mo_serie = GEGNBTD.fdo_serie AND " & _
                      "MOVORD.mo_numord = GEGNBTD.fdo_numord " & _
                      " WHERE GEGNBTD.codditt = " & CStrSQL(strDitta) & " AND GEGNBTD.instid = " & lIIGegnbtd & " "
            'Crea i mo_ relativi agli ordini da controllare
            Execute(strSQL)

            'Aggiorna le qta evase sugli ordini. 
            strSQL = "UPDATE GEGNBMO SET " & _
                        "mo_flevas = mm_salcon, " & _
                        "mo_quaeva = mo_quaeva + mm_quant, " & _
                        "mo_coleva = mo_coleva + mm_colli, " & _
                        "mo_valore = mo_valore - mm_valdisimp, " & _
                        "mo_ultagg = " & CDataSQL(Now.ToShortDateString) & _
                     " FROM GEGNBMM INNER JOIN GEGNBMO " & _
                     "ON (GEGNBMM.codditt = GEGNBMO.codditt) AND (GEGNBMM.mm_ortipo = GEGNBMO.mo_tipork) " & _
                     "AND (GEGNBMM.mm_oranno = GEGNBMO.mo_anno) AND (GEGNBMM.mm_orserie = GEGNBMO.mo_serie) " & _
                     "AND (GEGNBMM.mm_ornum = GEGNBMO.mo_numord) AND (GEGNBMM.mm_orriga = GEGNBMO.mo_riga) " & _
                     "WHERE GEGNBMM.codditt = " & CStrSQL(strDitta) & " AND GEGNBMM.instid = " & lIIGegnbmm & " and GEGNBMO.instid = " & lIIGegnbmo & _
                     " and mm_salcon = 'C' AND mm_ornum > 0"
            ' Applies the GEGNBMM lines with mm_salcon = 'C' to the order line with the same full
            ' key, including mm_orriga = mo_riga. Quantity and colli are added, mm_valdisimp is
            ' subtracted from mo_valore, and mm_salcon is copied into mo_flevas. For example,
            ' mo_quaeva 2 plus mm_quant 3 gives 5, and mo_valore 100 minus mm_valdisimp 30 gives
            ' 70. Lines with mm_ornum 0 are excluded.
            Execute(strSQL)

            'Aggiorna le qta evase sugli ordini. 
            strSQL = "UPDATE GEGNBMO SET " & _
                        "mo_flevas = mm_salcon, " & _
                        "mo_quaeva = mo_quaeva + mm_quant, " & _
                        "mo_coleva = mo_coleva + mm_colli, " & _
                        "mo_valore = mo_valore - mm_valdisimp, " & _
                        "mo_ultagg = " & CDataOraSQL(Now.ToShortDateString) & _
                     " FROM GEGNBMM INNER JOIN GEGNBMO " & _
                     "ON (GEGNBMM.codditt = GEGNBMO.codditt) AND (GEGNBMM.mm_ortipo = GEGNBMO.mo_tipork) " & _
                     "AND (GEGNBMM.mm_oranno = GEGNBMO.mo_anno) AND (GEGNBMM.mm_orserie = GEGNBMO.mo_serie) " & _
                     "AND (GEGNBMM.mm_ornum = GEGNBMO.mo_numord) AND (GEGNBMM.mm_orriga = GEGNBMO.mo_riga) " & _
                     "WHERE GEGNBMM.codditt = " & CStrSQL(strDitta) & " AND GEGNBMM.instid = " & lIIGegnbmm & " and GEGNBMO.instid = " & lIIGegnbmo & _
                     " and mm_salcon = 'S' AND mm_ornum > 0"
            ' Same update for mm_salcon = 'S', with the date literal from CDataOraSQL instead of
            ' CDataSQL. It runs after the 'C' pass, so an order line matched by one row of each
            ' kind receives both quantities and ends with mo_flevas 'S'.
            Execute(strSQL)

            'Verifica se l'ordine è evaso o evaso parzialmente
            strSQL = "SELECT * from GEGNBTD WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIGegnbtd
            ' Reads back the headers just inserted for lIIGegnbtd. If there are none, because no
            ' GEGNBF row carried an order, the method returns at once, which also skips the
            ' soloasa deletions below.
            docordered = OpenRecordset(strSQL, , "GEGNBTD")

            If docordered.Tables("GEGNBTD").Rows.Count = 0 Then
                Return True
            End If

            ' For each order, both updates set the 'S' flag only when no GEGNBMO line of that
            ' order under lIIGegnbmo still has mo_flevas = 'C'. Otherwise fd_tdflevas and
            ' fdo_tdflevas keep 'N'. For example, an order whose lines end as S, S, C stays 'N',
            ' while S, S becomes 'S'.
            For i As Integer = 0 To docordered.Tables("GEGNBTD").Rows.Count - 1
                With docordered.Tables("GEGNBTD").Rows(i)
                    'Aggiorna i gegnbf nella colonna dello stato degli ordini evasi se il dettaglio non è 'parziale'
                    strSQL = "UPDATE GEGNBF SET fd_tdflevas = 'S' WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIGegnbf & _
                             " AND fd_ortipo = " & CStrSQL(.Item("fdo_tipork")) & " AND fd_oranno = " & NTSCStr(.Item("fdo_anno")) & " AND fd_orserie = " & CStrSQL(.Item("fdo_serie")) & " AND fd_ornum = " & NTSCStr(.Item("fdo_numord")) & _
                             " AND NOT EXISTS (SELECT mo_riga FROM GEGNBMO WHERE codditt = " & CStrSQL(strDitta) & " AND GEGNBMO.instid = " & lIIGegnbmo & " AND fd_ortipo = mo_tipork AND fd_oranno = mo_anno AND fd_orserie = mo_serie AND fd_ornum = mo_numord AND mo_flevas ='C')"
                    Execute(strSQL)

                    strSQL = "UPDATE GEGNBTD SET fdo_tdflevas = 'S' WHERE codditt = " & CStrSQL(strDitta) & " AND GEGNBTD.instid = " & lIIGegnbtd & _
                             " AND fdo_tipork = " & CStrSQL(.Item("fdo_tipork")) & " AND fdo_anno = " & NTSCStr(.Item("fdo_anno")) & " AND fdo_serie = " & CStrSQL(.Item("fdo_serie")) & " AND fdo_numord = " & NTSCStr(.Item("fdo_numord")) & _
                             " AND NOT EXISTS (SELECT mo_riga FROM GEGNBMO WHERE codditt = " & CStrSQL(strDitta) & " AND GEGNBMO.instid = " & lIIGegnbmo & " AND fdo_tipork = mo_tipork AND fdo_anno = mo_anno AND fdo_serie = mo_serie AND fdo_numord = mo_numord AND mo_flevas ='C')"
                    Execute(strSQL)
                End With
            Next

            ' The deletions depend on the flags set in the loop, so this block must stay after it.
            ' GEGNBF rows are deleted when their own fd_soloasa is 'S' and fd_tdflevas is still
            ' 'N'. GEGNBMM lines are deleted when the GEGNBTD header of their order has
            ' fdo_soloasa 'S' and fdo_tdflevas 'N'. GEGNBTD and GEGNBMO rows are kept.
            If bSebpConssoloasa Then
                'Elimina i documenti che hanno tutti gli ordini non evasi
                strSQL = "DELETE GEGNBF from GEGNBF INNER JOIN GEGNBTD " & _
                         "on GEGNBF.codditt = GEGNBTD.codditt " & _
                         "AND GEGNBF.fd_ortipo = GEGNBTD.fdo_tipork " & _
                         "AND GEGNBF.fd_oranno = GEGNBTD.fdo_anno " & _
                         "AND GEGNBF.fd_orserie = GEGNBTD.fdo_serie " & _
                         "AND GEGNBF.fd_ornum = GEGNBTD.fdo_numord " & _
                         " WHERE GEGNBF.codditt = " & CStrSQL(strDitta) & " AND GEGNBF.instid = " & lIIGegnbf & _
                         " and GEGNBTD.instid = " & lIIGegnbtd & " and fd_soloasa = 'S' and fd_tdflevas = 'N' "
                Execute(strSQL)
                'Elimina tutti i dettagli dell'ordine se tutti gli ordini non sono evasi
                strSQL = "DELETE GEGNBMM from GEGNBMM INNER JOIN GEGNBTD " & _
                         "on GEGNBMM.codditt = GEGNBTD.codditt " & _
                         "AND GEGNBMM.mm_ortipo = GEGNBTD.fdo_tipork " & _
                         "AND GEGNBMM.mm_oranno = GEGNBTD.fdo_anno " & _
                         "AND GEGNBMM.mm_orserie = GEGNBTD.fdo_serie " & _
                         "AND GEGNBMM.mm_ornum = GEGNBTD.fdo_numord " & _
                         " WHERE GEGNBMM.codditt = " & CStrSQL(strDitta) & " AND GEGNBMM.instid = " & lIIGegnbmm & _
                         " and GEGNBTD.instid = " & lIIGegnbtd & " and fdo_soloasa = 'S' and fdo_tdflevas = 'N' "
                Execute(strSQL)
            End If


            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "Operazioni su database per creare docs"

    ''' <summary>
    ''' Writes one GEGNBF row under lIIGegnbf for each customer, document and linked order among the
    ''' lines that pass strSebpQuery and mm_nprflevas = 'C'. Header values are read with MIN so they
    ''' fit the GROUP BY, and within one group MIN sees a single document or order header. For
    ''' example, a document whose lines refer to two orders yields two rows with the same fd_totdoc.
    ''' Each row starts with fd_flsel 'S' and fd_tdflevas 'N'.
    ''' </summary>
    Public Overridable Function FileNuovo(ByVal strDitta As String, ByVal lIIGegnbf As Integer, ByVal strSebpQuery As String) As Boolean
        Dim strSQL As String = ""
        Dim strSQL_insert As String = ""
        Dim strSQL_totale As String = ""
        Try
            strSQL_insert = "INSERT INTO GEGNBF (codditt, instid, fd_anno, fd_serie, fd_numdoc, fd_datdoc, fd_conto, fd_descr, fd_totdoc, fd_flsel, fd_ortipo, fd_oranno, fd_orserie, fd_ornum, fd_soloasa, fd_tdflevas, fd_codpaga, fd_despaga, fd_codtpbf, fd_destpbf, fd_ordata, fd_ultagg) "
            ' A NULL order type or series, as on a line with no order, is stored as a single
            ' space, and td_soloasa falls back to 'N' under the left join. GetMovmag compares
            ' ISNULL(mm_ortipo, '') with this space; the two match because SQL Server ignores
            ' trailing spaces when comparing strings.
            strSQL = "select " & CStrSQL(strDitta) & ", " & lIIGegnbf & ", tm_anno, tm_serie, tm_numdoc, MIN(tm_datdoc), tm_conto, MIN(an_descr1), MIN(tm_totdoc), 'S', " & _
                     " CASE WHEN mm_ortipo is null THEN ' ' ELSE mm_ortipo END as ortipo, mm_oranno, CASE WHEN mm_orserie is null THEN ' ' ELSE mm_orserie END as orserie, mm_ornum, " & _
                     "MIN(CASE WHEN td_soloasa is null THEN 'N' ELSE td_soloasa END), 'N', MIN(tm_codpaga), MIN(tb_despaga), MIN(tm_tipobf), MIN(tb_destpbf), MIN(td_ultagg), MIN(tm_ultagg) "
            strSQL &= " FROM (((((testprb " & _
                     "inner join anagra on testprb.codditt = anagra.codditt AND testprb.tm_conto = anagra.an_conto)  " & _
                      " INNER JOIN TABPAGA on testprb.tm_codpaga = tabpaga.tb_codpaga)" & _
                      " INNER JOIN TABTPBF on testprb.codditt = tabtpbf.codditt AND testprb.tm_tipobf = tabtpbf.tb_codtpbf)"
            strSQL &= " INNER JOIN movprb on testprb.codditt = movprb.codditt AND testprb.tm_tipork=movprb.mm_tipork and  " & _
                      "testprb.tm_anno=movprb.mm_anno and testprb.tm_serie=movprb.mm_serie and testprb.tm_numdoc=movprb.mm_numdoc  ) " & _
                      "LEFT JOIN TESTORD on movprb.codditt = testord.codditt AND movprb.mm_ortipo=testord.td_tipork and movprb.mm_oranno=testord.td_anno and " & _
                      "movprb.mm_orserie=testord.td_serie and movprb.mm_ornum=testord.td_numord)" & _
                      " WHERE testprb.codditt = " & CStrSQL(strDitta) & strSebpQuery & " and mm_nprflevas = 'C' " & _
                      " group by tm_conto, tm_anno, tm_serie, tm_numdoc,mm_ortipo, mm_oranno, mm_orserie, mm_ornum " & _
                      " order by tm_conto, tm_anno, tm_serie, tm_numdoc,mm_ortipo, mm_oranno, mm_orserie, mm_ornum "

            strSQL_totale = strSQL_insert & strSQL

            Execute(strSQL_totale)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "GET DATA PER CREARE DOCS"

#Region "GET DATA TESTATE"

    ''' <summary>
    ''' Same as the five-argument form with bRaggruppa False.
    ''' </summary>
    Public Overridable Function GetTestateTemp(ByVal strDitta As String, ByVal lIIGegnbf As Integer, ByVal lIIGegnbmm As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            Return GetTestateTemp(strDitta, lIIGegnbf, lIIGegnbmm, dttTmp, False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    'Get delle testate dei documenti da creare temporaneamente.
    Public Overridable Function GetTestateTemp(ByVal strDitta As String, ByVal lIIGegnbf As Integer, ByVal lIIGegnbmm As Integer, ByRef dttTmp As DataTable, ByVal bRaggruppa As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim strSQL_tbnull As String
        ' strSQL_tbnull is the quoted literal of nine zeros. Prefixing it to a number cast to text
        ' and keeping the rightmost nine characters pads the number to nine digits, so conto 1234
        ' with coddest 5 gives the CHIAVE '000001234000000005'. A value with more than nine digits
        ' keeps only its last nine.
        strSQL_tbnull = "'" & "".PadLeft(9, "0"c) & "'"
        Try
            Dim oRet As Object = Nothing
            Dim lista As New ArrayList(New Object() {strDitta, lIIGegnbf, lIIGegnbmm, dttTmp, bRaggruppa})
            ' When CheckInvokeCustomFunction reports a custom implementation, dttTmp is taken from
            ' lista(3) and the result from oRet. In that case neither the deletion nor the query
            ' below runs.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), lista, oRet) Then
                dttTmp = CType(lista(3), DataTable)
                Return CBool(oRet)
            End If
            ' Permanently removes the GEGNBF rows whose fd_flsel is not 'S'. Their lines then no
            ' longer join here or in GetMovmag, so the selection must already be stored in GEGNBF
            ' when this is called.
            strSQL = "DELETE FROM GEGNBF WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIGegnbf & " AND fd_flsel <> 'S'"
            Execute(strSQL)
            ' Both branches return one row per testprb header and keep only documents whose
            ' GEGNBMM lines sum to a positive mm_quant, so documents reduced to zero by
            ' CreaGegnbmm drop out. In this branch the IIf yields an empty string, so tm_datapag
            ' is kept only when tb_decpaga is 4, and rows are sorted by CHIAVE, meaning customer
            ' then destination. The other branch keeps tm_datapag for tb_decpaga 3 or 4 and sorts
            ' by customer and the header fields.
            If bRaggruppa Then
                strSQL = "SELECT [Tmp].* FROM (SELECT DISTINCT tm_conto, tm_anno, tm_serie, tm_numdoc, tm_codagen, tm_codagen2, tm_tipobf, tm_codpaga, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_scorpo, tm_listino, tm_cup, tm_cig, tm_riferimpa, " & _
                             " CASE WHEN (" & IIf(bRaggruppa = False, "tb_decpaga = 3 OR", "").ToString & " tb_decpaga = 4) THEN tm_datapag ELSE NULL END AS datapag, " & _
                             "tm_flspinc, tm_flbolli, tm_coddest, tm_coddest2, MIN(tm_banc1) AS banc1, MIN(tm_banc2) AS banc2, " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_conto AS VARCHAR(9)), 9) + " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_coddest AS VARCHAR(9)), 9) AS CHIAVE" & _
                             " FROM GEGNBMM INNER JOIN GEGNBF" & _
                             " ON GEGNBF.codditt = GEGNBMM.codditt AND GEGNBF.fd_anno = GEGNBMM.mm_anno AND GEGNBF.fd_serie = GEGNBMM.mm_serie AND GEGNBF.fd_numdoc = GEGNBMM.mm_numdoc" & _
                             " INNER JOIN testprb ON testprb.codditt = GEGNBMM.codditt AND testprb.tm_tipork = GEGNBMM.mm_tipork AND testprb.tm_anno = GEGNBMM.mm_anno AND testprb.tm_serie = GEGNBMM.mm_serie AND testprb.tm_numdoc = GEGNBMM.mm_numdoc" & _
                             " INNER JOIN tabpaga ON tabpaga.tb_codpaga = TESTPRB.tm_codpaga" & _
                             " WHERE GEGNBMM.codditt = " & CStrSQL(strDitta) & " AND GEGNBMM.instid = " & lIIGegnbmm & " AND GEGNBF.instid = " & lIIGegnbf & " AND mm_tipork = 'W'" & _
                             " GROUP BY tm_conto, tm_anno, tm_serie, tm_numdoc, tm_codagen, tm_codagen2, tm_tipobf, tm_codpaga, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_scorpo, tm_listino, tm_cup, tm_cig, tm_riferimpa, " & _
                             " CASE WHEN (" & IIf(bRaggruppa = False, "tb_decpaga = 3 OR", "").ToString & " tb_decpaga = 4) THEN tm_datapag ELSE NULL END, " & _
                             "tm_flspinc, tm_flbolli, tm_coddest, tm_coddest2, " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_conto AS VARCHAR(9)), 9) + " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_coddest AS VARCHAR(9)), 9)" & _
                             " HAVING SUM(mm_quant) > 0 ) AS Tmp ORDER BY [Tmp].CHIAVE"
            Else
                strSQL = "SELECT DISTINCT tm_conto, tm_anno, tm_serie, tm_numdoc, tm_codagen, tm_codagen2, tm_tipobf, tm_codpaga, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_scorpo, tm_listino, tm_cup, tm_cig, tm_riferimpa, " & _
                             " CASE WHEN (" & IIf(bRaggruppa = False, "tb_decpaga = 3 OR", "").ToString & " tb_decpaga = 4) THEN tm_datapag ELSE NULL END AS datapag, " & _
                             "tm_flspinc, tm_flbolli, tm_coddest, tm_coddest2, MIN(tm_banc1) AS banc1, MIN(tm_banc2) AS banc2, " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_conto AS VARCHAR(9)), 9) + " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_coddest AS VARCHAR(9)), 9) AS CHIAVE" & _
                             " FROM GEGNBMM INNER JOIN GEGNBF" & _
                             " ON GEGNBF.codditt = GEGNBMM.codditt AND GEGNBF.fd_anno = GEGNBMM.mm_anno AND GEGNBF.fd_serie = GEGNBMM.mm_serie AND GEGNBF.fd_numdoc = GEGNBMM.mm_numdoc" & _
                             " INNER JOIN testprb ON testprb.codditt = GEGNBMM.codditt AND testprb.tm_tipork = GEGNBMM.mm_tipork AND testprb.tm_anno = GEGNBMM.mm_anno AND testprb.tm_serie = GEGNBMM.mm_serie AND testprb.tm_numdoc = GEGNBMM.mm_numdoc" & _
                             " INNER JOIN tabpaga ON tabpaga.tb_codpaga = TESTPRB.tm_codpaga" & _
                             " WHERE GEGNBMM.codditt = " & CStrSQL(strDitta) & " AND GEGNBMM.instid = " & lIIGegnbmm & " AND GEGNBF.instid = " & lIIGegnbf & " AND mm_tipork = 'W'" & _
                             " GROUP BY tm_conto, tm_anno, tm_serie, tm_numdoc, tm_codagen, tm_codagen2, tm_tipobf, tm_codpaga, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_scorpo, tm_listino, tm_cup, tm_cig, tm_riferimpa, " & _
                             " CASE WHEN (" & IIf(bRaggruppa = False, "tb_decpaga = 3 OR", "").ToString & " tb_decpaga = 4) THEN tm_datapag ELSE NULL END, " & _
                             "tm_flspinc, tm_flbolli, tm_coddest, tm_coddest2, " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_conto AS VARCHAR(9)), 9) + " & _
                             "RIGHT(" & strSQL_tbnull & " + CAST(tm_coddest AS VARCHAR(9)), 9)" & _
                             " HAVING SUM(mm_quant) > 0 " & _
                             "ORDER BY tm_conto, tm_codagen, tm_codagen2, tm_tipobf, tm_codpaga, tm_codese, tm_scont1, " & _
                             "tm_scont2, tm_scopag, tm_valuta, tm_scorpo, CASE WHEN (tb_decpaga = 3 Or tb_decpaga = 4) THEN " & _
                             "tm_datapag ELSE NULL END, tm_flspinc, tm_flbolli, tm_coddest, tm_coddest2"
            End If
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reads the type 'W' testprb header whose year, series and number come from dtrNotaPre.
    ''' dtrNotaPre needs the tm_anno, tm_serie and tm_numdoc columns, as in the rows GetTestateTemp
    ''' returns. The inner join to tabpaga returns nothing when the header's payment code has no
    ''' tabpaga row.
    ''' </summary>
    Public Overridable Function GetTestmag(ByVal strDitta As String, ByVal dtrNotaPre As DataRow, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT testprb.* FROM testprb INNER JOIN tabpaga ON tabpaga.tb_codpaga = testprb.tm_codpaga " & _
                     "WHERE TESTPRB.codditt = " & CStrSQL(strDitta) & " AND " & _
                     "tm_tipork = 'W' AND tm_anno = " & NTSCStr(dtrNotaPre.Item("tm_anno")) & " AND tm_serie = " & CStrSQL(dtrNotaPre.Item("tm_serie")) & " AND tm_numdoc = " & NTSCStr(dtrNotaPre.Item("tm_numdoc"))
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the GEGNBMM lines of one header under lIIGegnbmm, with the header key taken from
    ''' dtrTestMag, plus mm_coddivi from the matching movprb line. The join to GEGNBF on both
    ''' document key and order key keeps only lines whose GEGNBF row still exists under lIIGegnbf.
    ''' Lines removed from selection by GetTestateTemp, or by the soloasa deletion, are therefore
    ''' left out.
    ''' </summary>
    Public Overridable Function GetMovmag(ByVal strDitta As String, ByVal dtrTestMag As DataRow, ByVal lIIGegnbf As Integer, ByVal lIIGegnbmm As Integer, ByVal bScriviRigheZero As Boolean, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT GEGNBMM.*, mm_coddivi  FROM GEGNBMM" _
                     & " inner join movprb on GEGNBMM.codditt = movprb.codditt " _
                     & " AND GEGNBMM.mm_tipork = movprb.mm_tipork AND GEGNBMM.mm_anno = movprb.mm_anno AND GEGNBMM.mm_serie = movprb.mm_serie AND GEGNBMM.mm_numdoc = movprb.mm_numdoc AND GEGNBMM.mm_riga = movprb.mm_riga" _
                     & " INNER JOIN GEGNBF" _
                     & " ON GEGNBMM.codditt = GEGNBF.codditt AND GEGNBF.instid = " & lIIGegnbf & " " _
                     & " AND GEGNBMM.mm_anno = GEGNBF.fd_anno AND GEGNBMM.mm_serie = GEGNBF.fd_serie " _
                     & " AND GEGNBMM.mm_numdoc = GEGNBF.fd_numdoc " _
                     & " AND ISNULL(GEGNBMM.mm_ortipo, '') = GEGNBF.fd_ortipo" _
                     & " AND GEGNBMM.mm_oranno = GEGNBF.fd_oranno " _
                     & " AND ISNULL(GEGNBMM.mm_orserie, '') = GEGNBF.fd_orserie " _
                     & "And GEGNBMM.mm_ornum = GEGNBF.fd_ornum " _
                    & "WHERE GEGNBMM.codditt = " & CStrSQL(strDitta) & " " _
                    & "AND GEGNBMM.instid = " & lIIGegnbmm & " and GEGNBMM.mm_tipork = " & CStrSQL(dtrTestMag.Item("tm_tipork")) & " AND GEGNBMM.mm_anno = " & NTSCStr(dtrTestMag.Item("tm_anno")) & " AND GEGNBMM.mm_serie = " & CStrSQL(dtrTestMag.Item("tm_serie")) & " AND GEGNBMM.mm_numdoc = " & NTSCStr(dtrTestMag.Item("tm_numdoc"))
            ' Without bScriviRigheZero, only positive quantities pass, plus mm_codart 'D' lines at
            ' zero. With it, every zero-quantity line passes as well. Negative quantities such as
            ' -1 are excluded in both cases.
            If Not bScriviRigheZero Then
                strSQL &= " and ( GEGNBMM.mm_quant > 0 or ( GEGNBMM.mm_codart = 'D' and GEGNBMM.mm_quant = 0 ) ) "
            Else
                strSQL &= " and ( GEGNBMM.mm_quant >= 0 or (GEGNBMM. mm_codart = 'D' and GEGNBMM.mm_quant = 0 ) ) "
            End If

            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' Reads the movmatr rows of one line, keyed by the mm_tipork, mm_anno, mm_serie, mm_numdoc and
    ''' mm_riga of dtrMm, as found on the rows GetMovmag returns.
    ''' </summary>
    Public Overridable Function GetMatricole(ByVal strDitta As String, ByVal dtrMm As DataRow, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT movmatr.* FROM movmatr WHERE codditt = " & CStrSQL(strDitta) & _
                " AND mma_tipork = " & CStrSQL(dtrMm("mm_tipork")) & _
                " AND mma_anno = " & NTSCInt(dtrMm("mm_anno")) & _
                " AND mma_serie = " & CStrSQL(dtrMm("mm_serie")) & _
                " AND mma_numdoc = " & NTSCInt(dtrMm("mm_numdoc")) & _
                " AND mma_riga = " & NTSCInt(dtrMm("mm_riga"))
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Reads the movmagtc rows of one line key. Year, number and row arrive as strings and pass
    ''' through NTSCInt, while type and series are quoted with CStrSQL.
    ''' </summary>
    Public Overridable Function GetMovmagtc(ByVal strDitta As String, _
                               ByVal strTipork As String, ByVal strAnno As String, _
                               ByVal strSerie As String, ByVal strNumdoc As String, _
                               ByVal strRiga As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM movmagtc " & _
                     " WHERE codditt  =" & CStrSQL(strDitta) & _
                     " AND mm_tipork = " & CStrSQL(strTipork) & _
                     " AND mm_anno  =" & NTSCInt(strAnno) & _
                     " AND mm_serie = " & CStrSQL(strSerie) & _
                     " AND mm_numdoc  =" & NTSCInt(strNumdoc) & _
                     " AND mm_riga = " & NTSCInt(strRiga) & _
                     " ORDER BY mm_riga"
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "UPDATE GEGNBF"

    ''' <summary>
    ''' Reads the distinct order keys referenced by the movmag lines of the document given by type,
    ''' year, series and number. For each key it copies testord.td_ultagg into fd_ordata on the
    ''' GEGNBF rows of lIIGegnbf for that order, running one UPDATE per key. A document with no
    ''' movmag lines yields no keys and changes nothing.
    ''' </summary>
    Public Overridable Function UpdateGegnbf(ByVal strDitta As String, ByVal lIIGegnbf As Integer, _
                                ByVal strFdTipork As String, ByVal nFdAnnoFat As String, _
                                ByVal strFdSerieFat As String, ByVal lNumFat As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dstResult As DataSet = Nothing
        Dim dtrResult As DataRow
        Try
            'Leggiamo l'ordine, la serie dell'ordine e il num dell'ordine del documento
            strSQL = "SELECT DISTINCT mm_ortipo, mm_oranno, mm_orserie, mm_ornum " & _
                     "FROM movmag" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND mm_tipork = " & CStrSQL(strFdTipork) & _
                     " AND mm_anno = " & NTSCInt(nFdAnnoFat) & " AND mm_serie = " & CStrSQL(strFdSerieFat) & _
                     " AND mm_numdoc = " & lNumFat
            dstResult = OpenRecordset(strSQL, , "MOVMAG")
            For i As Integer = 0 To dstResult.Tables("MOVMAG").Rows.Count - 1
                dtrResult = dstResult.Tables("MOVMAG").Rows(i)
                strSQL = "UPDATE GEGNBF SET fd_ordata = td_ultagg " & _
                         "FROM testord " & _
                         "WHERE GEGNBF.codditt = testord.codditt AND GEGNBF.fd_ortipo = testord.td_tipork " & _
                            "AND GEGNBF.fd_oranno = testord.td_anno " & _
                            "AND GEGNBF.fd_orserie = testord.td_serie " & _
                            "AND GEGNBF.fd_ornum = testord.td_numord " & _
                            "AND GEGNBF.codditt = " & CStrSQL(strDitta) & " " & _
                            "AND instid = " & lIIGegnbf & _
                            " AND fd_ortipo = " & CStrSQL(dtrResult.Item("mm_ortipo")) & " AND fd_oranno = " & NTSCStr(dtrResult.Item("mm_oranno")) & " AND fd_orserie = " & CStrSQL(dtrResult.Item("mm_orserie")) & " AND fd_ornum = " & NTSCStr(dtrResult.Item("mm_ornum"))
                dtrResult = Nothing
                Execute(strSQL)
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Returns True when a header with the given type group, year, series and number exists; type
    ''' 'W' is looked up in testprb and every other type in testmag. Types listed in the same Case
    ''' share a check, so asking for 'D' also finds an 'A', 'E', 'N' or '£' with the same year,
    ''' series and number. TOP 1 reads at most one row, since only presence matters.
    ''' </summary>
    Public Overridable Function EsisteDoc(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
        Dim strSQL As String = ""
        Dim bEsisteDoc As Boolean = False
        Dim sqlWhereAgg As String = ""
        Dim dsTemp As New DataTable
        Try
            ' A type outside these cases leaves sqlWhereAgg empty, which puts " AND  AND " into
            ' the statement. The database then rejects it, and the error comes back through the
            ' Catch as NTSException.
            Select Case strTipoDoc
                Case "A", "D", "E", "N", "£"
                    sqlWhereAgg = "(tm_tipork = 'A' OR tm_tipork = 'D' OR tm_tipork = 'E' OR tm_tipork = 'N' OR tm_tipork = '£')"
                Case "B"
                    sqlWhereAgg = "tm_tipork = 'B'"
                Case "C"
                    sqlWhereAgg = "tm_tipork = 'C'"
                Case "M"
                    sqlWhereAgg = "tm_tipork = 'M'"
                Case "Z"
                    sqlWhereAgg = "tm_tipork = 'Z'"
                Case "L", "K", "J", "("
                    sqlWhereAgg = "(tm_tipork = 'L' OR tm_tipork = 'K' OR tm_tipork = 'J' OR tm_tipork = '(')"
                Case "T"
                    sqlWhereAgg = "tm_tipork = 'T'"
                Case "U"
                    sqlWhereAgg = "tm_tipork = 'U'"
                Case "W"
                    sqlWhereAgg = "tm_tipork = 'W'"
                Case "F", "I"
                    sqlWhereAgg = "(tm_tipork = 'I' OR tm_tipork = 'F')"
                Case "S", "P"
                    sqlWhereAgg = "(tm_tipork = 'S' OR tm_tipork = 'P')"
            End Select

            strSQL = "SELECT top 1 tm_tipork" & _
                " FROM " & IIf(strTipoDoc = "W", "testprb", "testmag").ToString & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND " & sqlWhereAgg & _
                " AND tm_anno = " & nAnno & _
                " AND tm_serie = " & CStrSQL(strSerie) & _
                " AND tm_numdoc = " & lNumdoc.ToString
            dsTemp = OpenRecordset(strSQL)
            If dsTemp.Rows.Count > 0 Then
                bEsisteDoc = True
            End If

            Return bEsisteDoc
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' Finally runs after the return value is fixed, so clearing dsTemp does not change the
            ' result.
            dsTemp.Clear()
        End Try
    End Function

End Class
