' Reads accounting data from the DBAZI database through OpenRecordset and hands results back as a
' Boolean, a count, a value or ByRef arguments; one method, ControllaSeriedoc, also inserts into
' tabnuma. CaricaArrayCaucset fills the caller's CAUCSET table with the lines of one causale and
' pads it with blank rows, so callers can index it up to MAXARRAYITEM. The other methods are
' independent single-query lookups on moviva, tabduri, tabatti, prinot and anagra. Each builds its
' SQL by string concatenation; on any exception it passes the SQL text to GestError and throws an
' NTSException.
Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    ''' <summary>
    ''' ds must already hold a CAUCSET table with every cs_ column assigned below. When bNew is
    ''' True, only rows with cs_deleted = 'N' are read. The method returns True or throws.
    ''' </summary>
    Public Overridable Function CaricaArrayCaucset(ByVal nCausale As Integer, ByVal bNew As Boolean, ByRef ds As DataSet) As Boolean
        Dim lLast As Integer = 0
        Dim i As Integer = 0
        Dim lAct As Integer = -1
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim rwT As DataRow

        Dim rw As DataRow = Nothing
        Try
            ' Clearing first means a second call for another causale replaces the rows instead of
            ' appending to them.
            ds.Tables("CAUCSET").Clear()

            ' IIf returns Object, hence the ToString. The ORDER BY fixes the row index of each
            ' line: cs_order 1/cs_riga 5 comes before cs_order 2/cs_riga 1.
            strSQL = "SELECT * FROM caucset WHERE " _
                   & IIf(bNew, "cs_deleted = 'N' AND ", "").ToString _
                   & " cs_codcauc = " & nCausale.ToString _
                   & " ORDER BY cs_order ASC, cs_riga ASC"

            dtTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtTmp.Rows.Count > 0 Then
                ' The loop stops once lAct reaches MAXARRAYITEM, so template lines beyond that
                ' point are not loaded. lAct always holds the index of the last row copied and
                ' stays -1 when the query returns nothing.
                Do While lLast < dtTmp.Rows.Count And lAct < MAXARRAYITEM
                    lAct += 1
                    ' The new row is added first and then fetched back as the last row, so its
                    ' fields are filled in place.
                    ds.Tables("CAUCSET").Rows.Add(ds.Tables("CAUCSET").NewRow())
                    rw = ds.Tables("CAUCSET").Rows(ds.Tables("CAUCSET").Rows.Count - 1)

                    rw.Item("cs_riga") = dtTmp.Rows(lLast).Item("cs_riga")
                    ' Text columns pass through NTSCStr and the two codcaca columns through
                    ' NTSCInt. The remaining columns are assigned without conversion, so whatever
                    ' the source holds is carried over as is.
                    rw.Item("cs_darave") = NTSCStr(dtTmp.Rows(lLast).Item("cs_darave"))
                    rw.Item("cs_tcd") = NTSCStr(dtTmp.Rows(lLast).Item("cs_tcd"))
                    rw.Item("cs_cd") = dtTmp.Rows(lLast).Item("cs_cd")
                    rw.Item("cs_mastrod") = dtTmp.Rows(lLast).Item("cs_mastrod")
                    rw.Item("cs_ccd") = dtTmp.Rows(lLast).Item("cs_ccd")
                    rw.Item("cs_desriga") = NTSCStr(dtTmp.Rows(lLast).Item("cs_desriga"))
                    rw.Item("cs_helpriga") = NTSCStr(dtTmp.Rows(lLast).Item("cs_helpriga"))
                    rw.Item("cs_propobb") = NTSCStr(dtTmp.Rows(lLast).Item("cs_propobb"))
                    rw.Item("cs_movincp") = NTSCStr(dtTmp.Rows(lLast).Item("cs_movincp"))
                    rw.Item("cs_movcron") = NTSCStr(dtTmp.Rows(lLast).Item("cs_movcron"))
                    rw.Item("cs_descauc") = NTSCStr(dtTmp.Rows(lLast).Item("cs_descauc"))
                    rw.Item("cs_tipoop") = NTSCStr(dtTmp.Rows(lLast).Item("cs_tipoop"))
                    rw.Item("cs_autdescau") = NTSCStr(dtTmp.Rows(lLast).Item("cs_autdescau"))
                    rw.Item("cs_autimp") = dtTmp.Rows(lLast).Item("cs_autimp")
                    rw.Item("cs_incrtot1") = dtTmp.Rows(lLast).Item("cs_incrtot1")
                    rw.Item("cs_incrtot2") = dtTmp.Rows(lLast).Item("cs_incrtot2")
                    rw.Item("cs_autcontr") = dtTmp.Rows(lLast).Item("cs_autcontr")
                    rw.Item("cs_order") = dtTmp.Rows(lLast).Item("cs_order")
                    rw.Item("cs_deleted") = dtTmp.Rows(lLast).Item("cs_deleted")
                    rw.Item("cs_autimpss") = NTSCStr(dtTmp.Rows(lLast).Item("cs_autimpss"))
                    rw.Item("cs_tipmovr") = NTSCStr(dtTmp.Rows(lLast).Item("cs_tipmovr"))
                    rw.Item("cs_tipmovc") = NTSCStr(dtTmp.Rows(lLast).Item("cs_tipmovc"))

                    rw.Item("cs_impnonm") = NTSCStr(dtTmp.Rows(lLast).Item("cs_impnonm"))
                    rw.Item("cs_autconto") = NTSCStr(dtTmp.Rows(lLast).Item("cs_autconto"))
                    rw.Item("cs_codcacad") = NTSCInt(dtTmp.Rows(lLast).Item("cs_codcacad"))
                    rw.Item("cs_codcacaa") = NTSCInt(dtTmp.Rows(lLast).Item("cs_codcacaa"))
                    rw = Nothing
                    lLast += 1
                Loop
            End If

            dtTmp.Clear()

            ' Padding starts just after the last copied row. If 3 rows were read, lAct is 2 and
            ' indexes 3 to MAXARRAYITEM are filled. If none were read, lAct is -1 and padding
            ' starts at 0. Either way the table ends with MAXARRAYITEM + 1 rows.
            lLast = lAct + 1
            For i = lLast To MAXARRAYITEM
                ds.Tables("CAUCSET").Rows.Add(ds.Tables("CAUCSET").NewRow())
                rwT = ds.Tables("CAUCSET").Rows(ds.Tables("CAUCSET").Rows.Count - 1)
                ' Blank lines get cs_riga 0 and zero or empty values everywhere, so a caller can
                ' tell them apart from the real lines loaded above.
                rwT.Item("cs_riga") = 0
                rwT.Item("cs_darave") = ""
                rwT.Item("cs_tcd") = ""
                rwT.Item("cs_cd") = 0
                rwT.Item("cs_mastrod") = 0
                rwT.Item("cs_ccd") = 0
                rwT.Item("cs_desriga") = ""
                rwT.Item("cs_helpriga") = ""
                rwT.Item("cs_propobb") = ""
                rwT.Item("cs_movincp") = ""
                rwT.Item("cs_movcron") = ""
                rwT.Item("cs_descauc") = ""
                rwT.Item("cs_tipoop") = ""
                rwT.Item("cs_autdescau") = ""
                rwT.Item("cs_autimp") = 0
                rwT.Item("cs_incrtot1") = 0
                rwT.Item("cs_incrtot2") = 0
                rwT.Item("cs_autcontr") = 0
                rwT.Item("cs_order") = 0
                rwT.Item("cs_deleted") = 0
                rwT.Item("cs_autimpss") = ""
                rwT.Item("cs_tipmovr") = 0
                rwT.Item("cs_tipmovc") = 0
                ' cs_impnonm is the only padded column given a non-empty text default.
                rwT.Item("cs_impnonm") = "N"
                rwT.Item("cs_autconto") = 0
                rwT.Item("cs_codcacad") = 0
                rwT.Item("cs_codcacaa") = 0
                rwT = Nothing
            Next
            ' AcceptChanges marks every loaded and padded row as Unchanged, so later change
            ' tracking on CAUCSET sees only edits made after this load.
            ds.Tables("CAUCSET").AcceptChanges()

            Return True

        Catch ex As Exception
            ' GestError receives the SQL being built or run when the failure happened. The result
            ' is wrapped and thrown, so this function never returns False.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Collects the distinct mi_codiva values of one registration (mi_datreg and mi_numreg) whose
    ''' mi_indetr is 0. Codes are written from index 1 up, so two codes land in nCodIvaOk(1) and
    ''' nCodIvaOk(2). Index 0 and slots past the count keep their old values. The array must have at
    ''' least count + 1 slots, otherwise the index error surfaces as an NTSException.
    ''' </summary>
    Public Overridable Function GetNotaCredIEDCodIvaAllowed(ByVal strDitta As String, ByVal strIvadifDatregr As String, ByVal lIvadifNumregr As Integer, ByRef nCodIvaOk() As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttTmp As New DataTable
        Dim i As Integer = 0
        Try
            ' GROUP BY yields one row per code, so a code used on several lines of the
            ' registration is stored only once.
            strSQL = "SELECT mi_codiva " _
                            & "FROM moviva " _
                             & "WHERE codditt = " & CStrSQL(strDitta) _
                             & " AND mi_indetr = 0 " _
                             & " AND mi_datreg = " & CDataSQL(strIvadifDatregr) _
                             & " AND mi_numreg = " & lIvadifNumregr _
                             & " GROUP BY mi_codiva "

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' The loop bound comes from the row count, so an empty result writes nothing and still
            ' returns True.
            For i = 0 To dttTmp.Rows.Count - 1
                nCodIvaOk(i + 1) = NTSCInt(dttTmp.Rows(i).Item("mi_codiva"))
            Next
            dttTmp.Clear()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#Region " PRIVATE - BENI STRUMENTALI & TABATTI"

    ''' <summary>
    ''' Joins tabduri to tabatti on company, activity code (tb_ucodatti = tb_codatti) and year. It
    ''' selects the activity settings for register type strTregiva, number nRegiva and year nAnno.
    ''' dttOut is replaced by the table OpenRecordset returns, not merged into the caller's table.
    ''' </summary>
    Public Overridable Function GetTabduriTabatti(ByVal strDitta As String, _
                                                 ByVal strTregiva As String, _
                                                 ByVal nRegiva As Integer, _
                                                 ByVal nAnno As Integer, _
                                                 ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tb_ucodatti, tb_beniusat, tb_codusatdef, tb_desatti, tb_agricsem, tb_flvenesd, " _
                   & "tb_tiponume, tb_tipoprot, tb_serfatt, tb_sernoac, tb_sernoad, tb_prorata, " _
                   & "tb_aliqesen, tb_ventilcorr, tb_atmentri, " _
                   & " tb_regautotr, tb_subforn, tb_ftfig " _
                   & "FROM tabduri INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno " _
                   & "WHERE tabduri.tb_anno = " & nAnno.ToString _
                    & " AND tb_utipreg = " & CStrSQL(strTregiva) _
                    & " AND tb_unumreg = " & nRegiva.ToString _
                    & " AND tabduri.codditt = " & CStrSQL(strDitta)
            ' The year filter names tabduri.tb_anno, and the join condition keeps tabatti on that
            ' same year.
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Returns how many tabduri rows the company has for register type strTregiva in year nAnno,
    ''' across all register numbers.
    ''' </summary>
    Public Overridable Function GetnRegIvaPerAnno(ByVal strDitta As String, _
                                                 ByVal strTregiva As String, _
                                                 ByVal nAnno As Integer) As Integer

        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Dim nRec As Integer = 0
        Try
            strSQL = "SELECT count(*) as NREC FROM tabduri " _
                    & "WHERE tb_anno = " & nAnno.ToString _
                    & " AND tb_utipreg = " & CStrSQL(strTregiva) _
                    & " AND tabduri.codditt = " & CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' COUNT(*) without GROUP BY always yields one row, so nRec gets the count, which is 0
            ' when nothing matches.
            If dttOut.Rows.Count > 0 Then
                nRec = NTSCInt(dttOut.Rows(0).Item("NREC"))
            End If
            dttOut.Clear()

            Return nRec

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Returns True when any moviva row of the company carries protocol series strAlfpro and a
    ''' registration date in the calendar year of strDatreg. A date in year Y gives the range
    ''' 01/01/Y to 31/12/Y, both built through IntSetDate.
    ''' </summary>
    Public Overridable Function SerieProtocolloUsataNellAnno(ByVal strDitta As String, _
                                                 ByVal strAlfpro As String, ByVal strDatreg As String) As Boolean

        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Dim bRet As Boolean = False
        Try
            ' TOP 1 limits the query to an existence test; the returned mi_codiva is never read.
            strSQL = "SELECT top 1 mi_codiva FROM moviva " _
                    & "WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mi_datreg BETWEEN " & CDataSQL(IntSetDate("01/01/" & NTSCDate(strDatreg).Year.ToString)) _
                    & " AND " & CDataSQL(IntSetDate("31/12/" & NTSCDate(strDatreg).Year.ToString)) _
                    & " AND mi_alfpro = " & CStrSQL(strAlfpro)
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttOut.Rows.Count > 0 Then
                bRet = True
            End If
            dttOut.Clear()

            Return bRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Looks for a moviva row in the same register (type and number), year, protocol number and
    ''' series whose mi_iednumregr is 0.
    ''' </summary>
    Public Overridable Function ProtocolloUsatoNellAnno(ByVal strDitta As String, _
                                                 ByVal strTregiva As String, _
                                                 ByVal nRegiva As Integer, _
                                                 ByVal nAnnreg As Integer, _
                                                 ByVal nNumpro As Integer, _
                                                 ByVal strAlfpro As String, _
                                                 ByRef strDtreg As String, _
                                                 ByRef nNreg As Integer) As Boolean

        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Dim bRet As Boolean = False

        Try
            strSQL = "SELECT mi_datreg, mi_numreg, year(mi_datreg) as ANNO FROM moviva " _
                   & "WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mi_tregiva = " & CStrSQL(strTregiva) _
                    & " AND mi_nregiva = " & CStr(nRegiva) _
                    & " AND year(mi_datreg)= " & CStr(nAnnreg) _
                    & " AND mi_numpro = " & CStr(nNumpro) _
                    & " AND mi_alfpro = " & CStrSQL(strAlfpro) _
                    & " AND mi_iednumregr = 0 "
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' On a match, the first row's date and registration number are returned through
            ' strDtreg and nNreg. With no match, both ByRef arguments keep the caller's values.
            If dttOut.Rows.Count > 0 Then
                bRet = True
                ' The date is returned via ToString of the database value, so its text format
                ' follows the running culture.
                strDtreg = dttOut.Rows(0).Item("mi_datreg").ToString()
                nNreg = NTSCInt(dttOut.Rows(0).Item("mi_numreg"))
            End If
            dttOut.Clear()

            Return bRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Reads the highest mi_numpro for the register, year and series, leaving out rows whose
    ''' mi_tipoivaed is 'P' or 'N'.
    ''' </summary>
    Public Overridable Function ProtocolloInProgressione(ByVal strDitta As String, _
                                                 ByVal strTregiva As String, _
                                                 ByVal nRegiva As Integer, _
                                                 ByVal nAnnreg As Integer, _
                                                 ByVal strAlfpro As String, _
                                                 ByRef nNumpro As Integer) As Boolean

        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Dim bRet As Boolean = False

        Try
            ' nNumpro is reset before the query, so the caller's value never leaks into the
            ' result.
            nNumpro = 0
            strSQL = "SELECT MAX(mi_numpro) as nProt FROM moviva " _
                    & "WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mi_tregiva = " & CStrSQL(strTregiva) _
                    & " AND mi_nregiva = " & CStr(nRegiva) _
                    & " AND year(mi_datreg)= " & CStr(nAnnreg) _
                    & " AND mi_alfpro = " & CStrSQL(strAlfpro) _
                    & " AND mi_tipoivaed <> 'P' AND mi_tipoivaed <> 'N'"

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' MAX without GROUP BY always returns one row, so this branch is taken every time the
            ' query succeeds. With no matching rows the maximum is NULL and nNumpro receives
            ' NTSCInt of that NULL.
            If dttOut.Rows.Count > 0 Then
                bRet = True
                nNumpro = NTSCInt(dttOut.Rows(0).Item("nProt"))
            End If
            dttOut.Clear()

            Return bRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Checks whether the same register, year and series already holds a movement dated after
    ''' strDatreg. If so, it returns True and overwrites strDatreg with that row's date.
    ''' </summary>
    Public Overridable Function ProtEDatregInProgressione(ByVal strDitta As String, _
                                                 ByVal strTregiva As String, _
                                                 ByVal nRegiva As Integer, _
                                                 ByVal nAnnreg As Integer, _
                                                 ByVal strAlfpro As String, _
                                                 ByRef strDatreg As String) As Boolean

        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Dim bRet As Boolean = False

        Try
            ' There is no ORDER BY, so which later row supplies the returned date is left to the
            ' database.
            strSQL = "SELECT TOP 1 mi_datreg FROM moviva " _
                    & "WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mi_tregiva = " & CStrSQL(strTregiva) _
                    & " AND mi_nregiva = " & CStr(nRegiva) _
                    & " AND year(mi_datreg)= " & CStr(nAnnreg) _
                    & " AND mi_alfpro = " & CStrSQL(strAlfpro) _
                    & " AND mi_datreg > " & CDataSQL(strDatreg)

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttOut.Rows.Count > 0 Then
                bRet = True
                strDatreg = dttOut.Rows(0).Item("mi_datreg").ToString()
            End If
            dttOut.Clear()

            Return bRet

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns True when no other prinot registration on account lConto conflicts with the one
    ''' identified by strDatreg/lNumreg. Otherwise it returns False and strMsg describes the clash.
    ''' </summary>
    Public Overridable Function ControllaNumdoc(ByVal strDitta As String, _
                                               ByVal strDatreg As String, _
                                               ByVal lNumreg As Integer, _
                                               ByVal bControllaNumdoc As Boolean, _
                                               ByVal lConto As Integer, _
                                               ByVal lNumdoc As Integer, _
                                               ByVal strAlfdoc As String, _
                                               ByVal strDatdoc As String, _
                                                ByVal strAlfpro1 As String, _
                                               ByVal lNumprop1 As Integer, _
                                               ByVal nVerDocIva As Integer, _
                                               ByRef strMsg As String) As Boolean

        Dim strSQL As String = ""
        Dim dtt As New DataTable

        Try

            ' Only causali with a non-blank tb_tipreg are considered. The registration under check
            ' is excluded by its date and number, so saving it again does not match itself.
            strSQL = "SELECT pn_datreg, pn_numreg " _
                   & " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " _
                   & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                   & " AND tb_tipreg <> ' ' AND pn_conto = " & lConto.ToString _
                   & " AND not (pn_datreg = " & CDataSQL(strDatreg) & " AND pn_numreg = " & lNumreg.ToString & ")"

            strMsg = oApp.Tr(Me, 127984684567656250, "Esiste già una registrazione IVA con stesso conto")
            ' Worked cases. bControllaNumdoc False with nVerDocIva 2 adds both the document and
            ' the protocol criteria. Value 4 adds only the protocol. Value 3 adds only the
            ' document. bControllaNumdoc True adds the document criteria and never the protocol.
            ' Any other value with False checks the account alone.
            If bControllaNumdoc Or nVerDocIva = 3 Or nVerDocIva = 2 Then
                strSQL &= " AND pn_numdoc = " & lNumdoc.ToString & " AND pn_alfdoc = " & CStrSQL(strAlfdoc) & " AND pn_datdoc = " & CDataSQL(strDatdoc)
                strMsg &= oApp.Tr(Me, 127984684785937500, "/numero/alfa documento/data documento")
            End If
            ' Each block appends to strMsg the names of the fields it filtered on, so the message
            ' lists exactly the criteria that matched.
            If Not bControllaNumdoc And (nVerDocIva = 2 Or nVerDocIva = 4) Then
                strSQL &= " AND pn_numpro = " & lNumprop1.ToString & " AND pn_alfpro = " & CStrSQL(strAlfpro1)
                strMsg &= oApp.Tr(Me, 128794499618590000, "/numero protocollo/alfa protocollo")
            End If

            dtt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' strMsg is filled before the query, so it holds text even when True is returned;
            ' callers should read it only on False.
            If dtt.Rows.Count = 0 Then
                dtt.Clear()
                Return True
            End If

            ' Only the first conflicting row is reported, with its date and registration number
            ' placed between the pipe markers in the translated text.
            strMsg &= vbCrLf & oApp.Tr(Me, 127984684892343750, "Registrazione del |" & dtt.Rows(0).Item("pn_datreg").ToString & "| numero |" & dtt.Rows(0).Item("pn_numreg").ToString & "|")

            dtt.Clear()
            Return False

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Ensures tabnuma holds a row with tb_numtipo 'A', blank series and tb_numcodl equal to the
    ''' year of strDatreg. On exit, dttTmp holds every 'A' series row of that year for the company.
    ''' </summary>
    Public Overridable Function ControllaSeriedoc(ByVal strDitta As String, ByVal strDatreg As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            While True

                strSQL = "SELECT tb_numserie, tb_numprog, tb_numval FROM tabnuma " _
                       & "WHERE codditt = " & CStrSQL(strDitta) _
                       & " AND tb_numtipo = 'A' " _
                       & "AND tb_numcodl = " & NTSCDate(strDatreg).Year.ToString
                dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                ' Select on the loaded table looks for the blank-series row. When it is present
                ' the loop exits with that table as the result.
                If dttTmp.Select("tb_numserie = ' '").Length = 0 Then
                    ' The missing row is created with tb_numflag 'V' and tb_numval 1. The loop
                    ' then reads again, so the inserted row is part of the returned table.
                    strSQL = "INSERT INTO TABNUMA (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numflag, tb_numval) " _
                           & " VALUES (" & CStrSQL(strDitta) _
                           & ", 'A', ' ', " _
                           & NTSCDate(strDatreg).Year.ToString _
                           & ", 'V', 1)"
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                Else
                    Exit While
                End If
            End While

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Returns the lowest an_conto of the given account type whose VAT number matches, or whose
    ''' fiscal code matches when strPariva is empty. It returns 0 when nothing matches.
    ''' </summary>
    Public Overridable Function GetContoFromPiCf(ByVal strDitta As String, _
                                                ByVal strTipoConto As String, _
                                                ByVal strPariva As String, _
                                                ByVal strCodFisc As String, _
                                                ByRef nRecOut As Integer) As Integer

        Dim strSQL As String = ""
        Dim dtt As New DataTable
        Dim nConto As Integer = 0

        Try

            strSQL = "SELECT an_conto " _
                   & "FROM anagra " _
                   & "WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND an_tipo = " & CStrSQL(strTipoConto)

            ' A non-empty strPariva takes precedence, and strCodFisc is then ignored entirely.
            If strPariva = "" Then
                strSQL &= " AND an_codfis = " & CStrSQL(strCodFisc)
            Else
                strSQL &= " AND an_pariva = " & CStrSQL(strPariva)
            End If

            strSQL &= " ORDER BY an_conto "
            dtt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' nRecOut reports every match, so a caller can detect that several accounts share the
            ' same identifier even though only the first is returned.
            nRecOut = dtt.Rows.Count
            If dtt.Rows.Count > 0 Then
                nConto = NTSCInt(dtt.Rows(0).Item("an_conto"))
            End If

            dtt.Clear()

            Return nConto

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Sums pn_importo for account lConto in year nEscomp. Some accounts also include year
    ''' nEscompp.
    ''' </summary>
    Public Overridable Function CalcolaSaldoAttuale(ByVal strDitta As String, _
                                                     ByVal lConto As Integer, _
                                                     ByVal nEscomp As Integer, _
                                                     ByVal nEscompp As Integer, _
                                                     ByVal bDoppioes As Boolean) As Decimal

        Dim strSQL As String = ""
        Dim dtt As New DataTable
        Dim decTot As New Decimal
        Dim strTipoconto As String = ""
        Try

            ' The parenthesis opened here is closed in every branch below.
            strSQL = "SELECT sum(pn_importo) as SOMMA FROM prinot " _
                   & " WHERE codditt = " & CStrSQL(strDitta) _
                   & " AND pn_conto = " & lConto.ToString _
                   & " AND (pn_escomp = " & nEscomp

            ' With bDoppioes set and a type other than K or R, the filter becomes (pn_escomp =
            ' nEscomp OR pn_escomp = nEscompp). K, R, or bDoppioes False keeps only nEscomp.
            If bDoppioes Then
                strTipoconto = RitornaTipoConto(lConto, strDitta)
                If strTipoconto <> "K" And strTipoconto <> "R" Then
                    strSQL &= " OR pn_escomp = " & nEscompp & ")"
                Else
                    strSQL &= ")"
                End If
            Else
                strSQL &= ")"
            End If

            dtt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' SUM always returns one row, which is NULL when no movement matches; decTot then gets
            ' NTSCDec of that NULL.
            If dtt.Rows.Count > 0 Then
                decTot = NTSCDec(dtt.Rows(0).Item("SOMMA"))
            End If
            dtt.Clear()

            Return decTot

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

#End Region

End Class
