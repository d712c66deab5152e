' Data-access methods for the CLDCSGCHI class. Each one builds a single SQL statement from its
' arguments, runs it, and either puts the result into the ByRef DataSet under a named table or
' executes an update. Every public method returns True when it finishes. Any exception is passed
' to GestError together with the statement text and rethrown as NTSException, so callers never see
' False and must catch to handle failure. The two NNRICAMBI update methods also copy the same
' values into the caller's in-memory NNRICAMBI and RICAMBI tables, keeping those rows in step with
' the database without leaving pending changes.
Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    Public Overridable Function GetTestOff(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal lCodattp As Integer, ByRef ds As DataSet) As Boolean

        ' strSQL is declared outside the Try so the Catch block can hand GestError whatever
        ' statement text was built before the failure.
        Dim strSQL As String = ""

        Try

            ' Same keys as OffertaOggertaCollegata, but this query matches td_flevas = 'S', also
            ' returns td_vers and has no ORDER BY, so row order is up to the database.
            strSQL = "SELECT td_anno, td_serie, td_numord, td_vers FROM testoff WHERE codditt = " & CStrSQL(strDitta) & " AND td_codchia = " & lCodchia & " AND td_codattp = " & lCodattp & " AND td_tipork = '!' AND td_flevas = 'S'"
            ds = OpenRecordset(strSQL, , "TESTOFF")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    Public Overridable Function OffertaGetLeadsAnagra(ByVal strDitta As String, ByVal strEdCodlead As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' With the LEFT JOIN, the lead row is still returned when no anagra row matches its
            ' le_conto; the anagra columns are then null. Compare GetAnagraFormLead, which drops
            ' such leads.
            strSQL = "SELECT leads.*, anagra.* FROM leads LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto WHERE leads.codditt = " & CStrSQL(strDitta) & " AND leads.le_codlead = " & CStrSQL(strEdCodlead)
            ds = OpenRecordset(strSQL, , "LEADS")
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function OffertaOggertaCollegata(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal lCodattp As Integer, ByRef ds As DataSet) As Boolean
        'apro "solo" offerte non evase
        Dim strSQL As String = ""

        Try

            ' The ORDER BY runs over the full document key, so the first row has the lowest year,
            ' series, number and version among the matching offers.
            strSQL = "SELECT td_anno, td_serie, td_numord FROM testoff WHERE codditt = " & CStrSQL(strDitta) & " AND td_codchia = " & lCodchia & " AND td_codattp = " & lCodattp & " AND td_tipork = '!' AND td_flevas = 'N' ORDER BY codditt, td_tipork, td_anno, td_serie, td_numord, td_vers"
            ds = OpenRecordset(strSQL, , "TESTOFF")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function OffertaGetMaxVers(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' MAX with no GROUP BY always yields exactly one row. When no offer matches, Revisione
            ' is DBNull rather than the row being absent, so callers must test for null and not
            ' for an empty table.
            strSQL = "SELECT Max(td_vers) As Revisione FROM testoff WHERE codditt = " & CStrSQL(strDitta) & " AND td_tipork = '!' AND td_anno = " & nAnno & " AND td_serie = " & CStrSQL(strSerie) & " AND td_numord = " & lNumord
            ds = OpenRecordset(strSQL, , "TESTOFF")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function OffertaGetFirstAcclead(ByVal strDitta As String, ByVal stredCodlead As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' TOP 1 with ORDER BY opcr_crmmod DESC keeps only the acclead row with the highest
            ' opcr_crmmod for this lead. The table is empty if the lead has none.
            strSQL = "SELECT TOP 1 * FROM acclead  WHERE codditt = " & CStrSQL(strDitta) & " AND opcr_codlead = " & CStrSQL(stredCodlead) & " ORDER BY opcr_crmmod DESC "
            ds = OpenRecordset(strSQL, , "ACCLEAD")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function OffertaGetArticoloRicambio(ByVal strDitta As String, ByVal stredCodtchi As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' Returns tb_codartri for the given tabtchi code. No row means the code is not present
            ' for this company.
            strSQL = "SELECT tb_codartri FROM tabtchi WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codtchi = " & CStrSQL(stredCodtchi)
            ds = OpenRecordset(strSQL, , "TABTCHI")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetTabTpbfCarScarMateriale(ByVal strDitta As String, ByVal nTipoBF As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' The INNER JOIN drops tabtpbf rows whose tb_tcaumag has no tabcaum match. Both <> 0
            ' filters exclude types with no warehouse or no causale, so an empty result means one
            ' of these is missing. Each row keeps all tabtpbf columns plus tb_causec.
            strSQL = "SELECT tabtpbf.*, tabcaum.tb_causec FROM tabtpbf INNER JOIN tabcaum ON tabtpbf.codditt = tabcaum.codditt AND tabtpbf.tb_tcaumag = tabcaum.tb_codcaum WHERE tabtpbf.codditt = " & CStrSQL(strDitta) & " AND tabtpbf.tb_codtpbf = " & nTipoBF & " AND tabtpbf.tb_tmagazz <> 0 AND tabtpbf.tb_tcaumag <> 0"
            ds = OpenRecordset(strSQL, , "TABTPBF")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetFlagArrRestMat(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' Reads the two flags op_arrmat and op_restmat of the nnchiam record for this code.
            strSQL = "SELECT op_arrmat, op_restmat FROM nnchiam WHERE codditt = " & CStrSQL(strDitta) & " AND op_codchia = " & lCodchia
            ds = OpenRecordset(strSQL, , "NNCHIAM")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' dtrTmp must contain a tb_tcaumag column, such as a row returned by
    ''' GetTabTpbfCarScarMateriale.
    ''' </summary>
    Public Overridable Function GetTabcaumCausec(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' tb_tcaumag is inserted through NTSCStr without CStrSQL, so it is compared as a
            ' number. A row comes back only when that causale has tb_causec <> 0; an empty table
            ' means it has none.
            strSQL = "SELECT tb_codcaum FROM tabcaum WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codcaum = " & NTSCStr(dtrTmp("tb_tcaumag")) & " AND tb_causec <> 0"
            ds = OpenRecordset(strSQL, , "TABCAUM")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetContoCoddestCodvett(ByVal strDitta As String, ByVal stredCodlead As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' The LEFT JOIN matches destdiv on both le_conto and le_coddest. If the lead has no
            ' matching destination, le_conto and le_coddest are still returned and dd_vett is
            ' null. The result table is named DESTDIV even though leads is the driving table.
            strSQL = "SELECT le_conto, le_coddest, dd_vett FROM leads LEFT JOIN destdiv ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest WHERE leads.codditt = " & CStrSQL(strDitta) & " AND le_codlead = " & CStrSQL(stredCodlead)
            ds = OpenRecordset(strSQL, , "DESTDIV")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetAnagraFormLead(ByVal strDitta As String, ByVal stredCodlead As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' The INNER JOIN plus le_conto <> 0 returns anagra rows only for leads already linked
            ' to an existing account. Otherwise the table is empty.
            strSQL = "SELECT anagra.* FROM leads INNER JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto" _
                & " WHERE leads.codditt = " & CStrSQL(strDitta) & " AND leads.le_codlead = " & CStrSQL(NTSCStr(stredCodlead)) & " AND leads.le_conto <> 0"
            ds = OpenRecordset(strSQL, , "ANAGRA")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetCodpagaFromClitpbf(ByVal strDitta As String, ByVal lConto As Integer, ByVal nTipoBF As Integer, ByVal bCodpagaNot0 As Boolean, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' When bCodpagaNot0 is False, a clitipb row with ctp_codpaga = 0 is returned as it is.
            ' When it is True, that same row is filtered out and the table comes back empty.
            strSQL = "SELECT ctp_codpaga FROM clitipb WHERE codditt = " & CStrSQL(strDitta) & " AND ctp_conto = " & lConto & " AND ctp_codtpbf = " & nTipoBF
            If bCodpagaNot0 Then strSQL &= " AND ctp_codpaga <> 0"
            ds = OpenRecordset(strSQL, , "CLITIPB")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetDestdiv(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' Returns both agent and both carrier columns of one destination, looked up by account
            ' and destination code.
            strSQL = "SELECT dd_agente, dd_agente2, dd_vett, dd_vett2 FROM destdiv" _
                    & " WHERE codditt = " & CStrSQL(strDitta) & " AND dd_conto = " & lConto & " AND dd_coddest = " & lCoddest
            ds = OpenRecordset(strSQL, , "DESTDIV")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetFirstCodstag(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' TOP 1 with ORDER BY tb_codstag returns the lowest tabstag code for the company, or
            ' no row if the table has none for it.
            strSQL = "SELECT TOP 1 tb_codstag FROM tabstag WHERE codditt = " & CStrSQL(strDitta) & " ORDER BY tb_codstag"
            ds = OpenRecordset(strSQL, , "TABSTAG")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetUbicazFromArtmaga(ByVal strDitta As String, ByVal strCodart As String, ByVal nTmagazz As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' nTmagazz is compared with am_codmaga as a number, while the article code goes
            ' through CStrSQL.
            strSQL = "SELECT am_ubicaz FROM artmaga" _
                & " WHERE codditt = " & CStrSQL(strDitta) & " AND am_codart = " & CStrSQL(strCodart) & " AND am_codmaga = " & nTmagazz _
                & " ORDER BY am_codart, am_codmaga"
            ds = OpenRecordset(strSQL, , "ARTMAGA")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function TestMovoff(ByVal strDitta As String, ByVal strCodattp As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' TOP 1 with no ORDER BY only shows whether any movoff row references this code. Which
            ' row comes back is not defined. The code here is a string passed through CStrSQL, not
            ' an integer as in GetTestOff.
            strSQL = "SELECT TOP 1 mo_anno, mo_serie, mo_numord, mo_vers FROM movoff WHERE codditt = " & CStrSQL(strDitta) & " AND mo_codattp = " & CStrSQL(strCodattp)
            ds = OpenRecordset(strSQL, , "MOVOFF")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetCodFornFromTabcage(ByVal strDitta As String, ByVal nOpinc As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' nOpinc is converted with NTSCStr and not passed through CStrSQL, so og_progr is
            ' compared as a number. The INNER JOIN and tb_codforn <> 0 return no row when the
            ' organig entry's tabcage has no supplier code.
            strSQL = "SELECT tb_codforn FROM organig INNER JOIN tabcage ON organig.codditt = tabcage.codditt AND organig.og_codcage = tabcage.tb_codcage WHERE organig.codditt = " _
                & CStrSQL(strDitta) _
                & " AND organig.og_progr = " & NTSCStr(nOpinc) _
                & " AND tabcage.tb_codforn <> 0"
            ds = OpenRecordset(strSQL, , "ORGANIG")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetArticoFaseConcova(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' The LEFT JOIN on ar_contros still returns the article fields when no tabcove row
            ' matches; tb_concova is then null.
            strSQL = "SELECT ar_unmis, ar_gesfasi, ar_ultfase, tb_concova FROM artico LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_contros = tabcove.tb_codcove WHERE artico.codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)
            ds = OpenRecordset(strSQL, , "ARTICO")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function AttconscdInserisciGetOrganig(ByVal strDitta As String, ByVal stredAc_Opinc As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' Here og_progr is compared with a CStrSQL string, unlike the numeric comparison in
            ' GetCodFornFromTabcage. With the LEFT JOIN, tb_ocodlavo is null when the organig row
            ' has no matching tabcope.
            strSQL = "SELECT tb_ocodlavo FROM organig" _
                & " LEFT JOIN tabcope ON organig.codditt = tabcope.codditt AND organig.og_codcope = tabcope.tb_codcope" _
                & " WHERE organig.codditt = " & CStrSQL(strDitta) & " AND og_progr = " & CStrSQL(stredAc_Opinc)
            ds = OpenRecordset(strSQL, , "ORGANIG")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' dtrTmp must expose ri_codrica, and dsGchi must contain both NNRICAMBI and RICAMBI tables. A
    ''' missing table makes Tables(...) return Nothing, and the Select call then fails into the
    ''' Catch.
    ''' </summary>
    Public Overridable Function AggiornaNnRicambiRirerimImpegno(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal dtrTmp As DataRow, ByRef dsGchi As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' The database row is written first. If the in-memory copy that follows throws, the
            ' database keeps the new values while the DataSet rows stay as they were.
            strSQL = "UPDATE NNRICAMBI" _
                & " SET ri_genimp = 'S', ri_motipork = '#', ri_moanno = " & nAnno & ", ri_moserie = " & CStrSQL(strSerie) & ", ri_monumord = " & lNumord & ", ri_moriga = " & lRiga _
                & " WHERE codditt = " & CStrSQL(strDitta) & " AND ri_codrica = " & NTSCStr(dtrTmp("ri_codrica"))
            Execute(strSQL)

            Dim drResort() As DataRow
            Dim drTrovati As DataRow
            Dim nConta As Integer

            ' The filter puts ri_codrica through CStrSQL, while the UPDATE above uses it without
            ' CStrSQL; the same code selects the matching rows in both places.
            drResort = dsGchi.Tables("NNRICAMBI").Select("ri_codrica" & " = " & CStrSQL(NTSCStr(dtrTmp("ri_codrica"))))
            For nConta = 0 To drResort.Length - 1
                drTrovati = drResort(nConta)
                drTrovati("ri_genimp") = "S"
                drTrovati("ri_motipork") = "#"
                drTrovati("ri_moanno") = nAnno
                drTrovati("ri_moserie") = strSerie
                drTrovati("ri_monumord") = lNumord
                drTrovati("ri_moriga") = lRiga
                ' AcceptChanges marks the row Unchanged, so a later adapter update of this DataSet
                ' does not treat values already in the database as pending edits.
                drTrovati.AcceptChanges()
            Next

            ' RICAMBI receives the same values as NNRICAMBI, so both views of the spare-part rows
            ' agree after the update.
            drResort = dsGchi.Tables("RICAMBI").Select("ri_codrica" & " = " & CStrSQL(NTSCStr(dtrTmp("ri_codrica"))))
            For nConta = 0 To drResort.Length - 1
                drTrovati = drResort(nConta)
                drTrovati("ri_genimp") = "S"
                drTrovati("ri_motipork") = "#"
                drTrovati("ri_moanno") = nAnno
                drTrovati("ri_moserie") = strSerie
                drTrovati("ri_monumord") = lNumord
                drTrovati("ri_moriga") = lRiga
                drTrovati.AcceptChanges()
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' strCodrica is a comma-separated list of codes. For example, "A, B" resets both rows with a
    ''' single UPDATE and the matching rows in both in-memory tables.
    ''' </summary>
    Public Overridable Function AggiornaStornaNnRicambiRirerimImpegno(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strCodrica As String, ByRef dsGchi As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' Resetting sets ri_genimp to 'N', the numeric reference fields to 0 and ri_moserie to
            ' a single space. ri_motipork stays '#'.
            strSQL = "UPDATE NNRICAMBI" _
                & " SET ri_genimp = 'N', ri_motipork = '#', ri_moanno = 0, ri_moserie = ' ', ri_monumord = 0, ri_moriga = 0"
            ' The list is built once and reused for the SQL IN clause and both DataTable.Select
            ' filters, because DataColumn expressions also accept IN with a list of literals.
            Dim strElencoCodrica As String = ElencoCodiciSQL(strCodrica)
            strSQL &= " WHERE codditt = " & CStrSQL(strDitta) & " AND ri_codrica IN (" & strElencoCodrica & ")"
            Execute(strSQL)

            Dim drResort() As DataRow
            Dim drTrovati As DataRow
            Dim nConta As Integer

            drResort = dsGchi.Tables("NNRICAMBI").Select("ri_codrica IN (" & strElencoCodrica & ")")
            For nConta = 0 To drResort.Length - 1
                drTrovati = drResort(nConta)
                drTrovati("ri_genimp") = "N"
                drTrovati("ri_motipork") = "#"
                drTrovati("ri_moanno") = 0
                drTrovati("ri_moserie") = " "
                drTrovati("ri_monumord") = 0
                drTrovati("ri_moriga") = 0
                ' As in AggiornaNnRicambiRirerimImpegno, AcceptChanges keeps the reset values from
                ' showing as pending changes.
                drTrovati.AcceptChanges()
            Next

            drResort = dsGchi.Tables("RICAMBI").Select("ri_codrica IN (" & strElencoCodrica & ")")
            For nConta = 0 To drResort.Length - 1
                drTrovati = drResort(nConta)
                drTrovati("ri_genimp") = "N"
                drTrovati("ri_motipork") = "#"
                drTrovati("ri_moanno") = 0
                drTrovati("ri_moserie") = " "
                drTrovati("ri_monumord") = 0
                drTrovati("ri_moriga") = 0
                drTrovati.AcceptChanges()
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function InserisciAttconsc(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            ' Only reads tb_codtacoscr and tb_oggettoscr for the tabpecs entry with tb_codpecs =
            ' 1; no row is inserted here.
            strSQL = "SELECT tb_codtacoscr, tb_oggettoscr FROM tabpecs WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codpecs = 1"
            ds = OpenRecordset(strSQL, , "TABPECS")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Turns a comma-separated string into a list of CStrSQL-converted items for an IN clause. For
    ''' "A, B", Split gives "A" and " B", Trim makes them "A" and "B", and each is converted and
    ''' joined with ", ".
    ''' </summary>
    Private Function ElencoCodiciSQL(ByVal strCodici As String) As String
        Dim strElementi() As String = NTSCStr(strCodici).Split(","c)
        For nIdx As Integer = 0 To strElementi.Length - 1
            strElementi(nIdx) = CStrSQL(strElementi(nIdx).Trim())
        Next
        Return String.Join(", ", strElementi)
    End Function

End Class
