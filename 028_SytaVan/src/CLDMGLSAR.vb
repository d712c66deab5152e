''' <summary>
''' Reads and writes stock-check lists, each kept as a header in tablsar and as numbered rows in
''' listsar, both keyed by company code (codditt) and list code, on the database chosen by
''' CLE__APP.DBTIPO.DBAZI. Every query is built as SQL text, with values formatted through
''' CLN__STD.CStrSQL or CLN__STD.CDblSQL(CLN__STD.NTSCDec(...)), and run through the inherited
''' OpenRecordset or Execute. A typical fill first reads the highest row number of a list, then lets
''' Seleziona append candidate articles numbered after it; the rows can then be loaded for display,
''' checked for duplicates, marked, exported or copied under a new code. Each method wraps a failure
''' in an NTSException built by CLN__STD.GestError together with the SQL text being run, so the
''' failing statement travels with the error. Some methods first offer the call to CustomClass
''' through CLN__STD.CheckInvokeCustomFunction and return its result in place of the standard logic
''' when that call reports True.
''' </summary>
Public Class CLDMGLSAR
    Inherits CLD__BASE

    ''' <summary>
    ''' Loads every list header of the company, ordered by list code, into a DataSet table named
    ''' TABLSAR; True is returned whenever no exception occurs.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' The LEFT JOIN on company and warehouse code adds the warehouse description as
            ' xx_codmagap; a header whose tb_codmagap has no tabmaga row is still returned, with a
            ' null description.
            strSQL = "SELECT tablsar.*, tabmaga.tb_desmaga as xx_codmagap FROM (tablsar LEFT JOIN tabmaga ON tablsar.codditt = tabmaga.codditt AND tablsar.tb_codmagap = tabmaga.tb_codmaga) WHERE tablsar.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                   " ORDER BY tablsar.codditt, tb_codlsar"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABLSAR")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Removes only the rows of the list from listsar; the tablsar header stays, so afterwards the
    ''' list exists but is empty and can be refilled.
    ''' </summary>
    Public Overridable Function DeleteListSar(ByVal strDitta As String, ByVal strCodLsar As String) As Boolean
        Dim strSQL As String = ""
        Try
            ' The list code arrives as text and is converted to a decimal before being written as
            ' a numeric literal, the same pattern every list-code filter in this class uses.
            strSQL = "DELETE FROM listsar WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodLsar))

            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Older signature kept by passing -1 as nOrdin, which makes the ordering fall back to
    ''' bOrdinaCodart: True sorts the rows by article code, False by row number.
    ''' </summary>
    Public Overridable Function ElsaGetData(ByVal strDitta As String, ByVal strCodlsar As String, ByVal bOrdinaCodart As Boolean, ByRef ds As DataSet) As Boolean
        Try
            Return ElsaGetData(strDitta, strCodlsar, bOrdinaCodart, ds, -1)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    'richiamo function ElsaGetData con parametro nOrdin
    Public Overridable Function ElsaGetData(ByVal strDitta As String, ByVal strCodlsar As String, ByVal bOrdinaCodart As Boolean, ByRef ds As DataSet, ByVal nOrdin As Integer) As Boolean
        Dim strSQL As String = ""
        'Personalizzazioni Esterne
        Try
            Dim collMethodParameters As ArrayList
            Dim obj As Object = Nothing
            collMethodParameters = New ArrayList(New Object() {strDitta, strCodlsar, bOrdinaCodart, ds, nOrdin})
            ' When the custom class handles the call, ds is read back from position 3 of the
            ' parameter list, the slot where it was placed, so a DataSet produced there reaches
            ' the caller.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, collMethodParameters, obj) Then
                ds = CType(collMethodParameters.Item(3), DataSet)
                Return CBool(obj)
            End If
            ' A constant 'N' column xx_sel is added to every row; the four LEFT JOINs keep rows
            ' lacking a match in a lookup table, while the closing IN subquery drops rows whose
            ' article no longer exists in artico for this company.
            strSQL = _
            "SELECT 'N' AS xx_sel, listsar.*, ar_descr as xx_descr, ar_desint as xx_desint, ar_unmis as xx_unmis, " & _
            " af_descr as xx_fase, co_descr1 as xx_commeca, alo_lottox as xx_lottox  " & _
            " FROM ((((listsar LEFT JOIN artico ON artico.codditt = listsar.codditt AND artico.ar_codart = listsar.lsa_codart)" & _
            " LEFT JOIN artfasi ON artfasi.codditt = listsar.codditt AND artfasi.af_codart = listsar.lsa_codart AND artfasi.af_fase = listsar.lsa_fase)" & _
            " LEFT JOIN commess ON commess.codditt = listsar.codditt AND commess.co_comme = listsar.lsa_commeca)" & _
            " LEFT JOIN analotti ON listsar.codditt = analotti.codditt AND listsar.lsa_codart = analotti.alo_codart AND listsar.lsa_lotto = analotti.alo_lotto) WHERE listsar.codditt = " + CLN__STD.CStrSQL(strDitta) + _
            " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
            " AND lsa_codart IN (SELECT ar_codart FROM artico WHERE artico.codditt = " + CLN__STD.CStrSQL(strDitta) + ")"

            ' nOrdin -1 defers to the flag; 0 orders by row, 1 by article code, 2 by the
            ' description through the alias xx_descr, 3 by artico.ar_codalt; any other value adds
            ' no ORDER BY, leaving the order to the database.
            If nOrdin = -1 Then
                If Not bOrdinaCodart Then
                    strSQL = strSQL & " ORDER BY listsar.codditt, listsar.lsa_codlsar, listsar.lsa_riga"
                Else
                    strSQL = strSQL & " ORDER BY listsar.codditt, listsar.lsa_codlsar, listsar.lsa_codart"
                End If
            Else
                Select Case nOrdin
                    Case 0
                        strSQL = strSQL & " ORDER BY listsar.codditt, listsar.lsa_codlsar, listsar.lsa_riga"
                    Case 1
                        strSQL = strSQL & " ORDER BY listsar.codditt, listsar.lsa_codlsar, listsar.lsa_codart"
                    Case 2
                        strSQL = strSQL & " ORDER BY listsar.codditt, listsar.lsa_codlsar, xx_descr"
                    Case 3
                        strSQL = strSQL & " ORDER BY listsar.codditt, listsar.lsa_codlsar, artico.ar_codalt"
                End Select
            End If

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTSAR")
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Writes the same lsa_trattato value to every row of the list in one statement, with no filter
    ''' beyond company and list code.
    ''' </summary>
    Public Overridable Function ImpostaTrattatoElsa(ByVal strDitta As String, ByVal strCodlsar As String, _
                                                    ByVal strTrattato As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE listsar SET lsa_trattato = " + CLN__STD.CStrSQL(strTrattato) + _
                     " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar))
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Returns one row whose column Riga holds the highest lsa_riga of the list; for a list with no
    ''' rows MAX still yields one row, with Riga null, which the caller must handle before using it
    ''' as the starting dMaxRiga for Seleziona.
    ''' </summary>
    Public Overridable Function GetMaxListsar(ByVal strDitta As String, ByVal strCodlsar As String, _
                                                ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Max(lsa_riga) As Riga FROM listsar WHERE codditt = " + _
                     CLN__STD.CStrSQL(strDitta) + " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar))

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTSAR")
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Shortest overload: nOrdin 1, all option flags False and warehouse 0, which sends the full
    ''' overload to its plain artico branch ordered by ar_codart.
    ''' </summary>
    Public Overridable Function Seleziona(ByVal strDitta As String, _
                                            ByVal strCodlsar As String, _
                                            ByVal dMaxRiga As Decimal, _
                                            ByVal strQuery As String, _
                                             ByVal btlbImpostaStato As Boolean) As Boolean
        Try
            Return Seleziona(strDitta, strCodlsar, dMaxRiga, strQuery, btlbImpostaStato, 1, False, False, False, False, False, 0)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same defaults as the shortest overload but with the caller's nCodMagP passed through; the
    ''' custom class is offered the call first with these six values.
    ''' </summary>
    Public Overridable Function Seleziona(ByVal strDitta As String, _
                                           ByVal strCodlsar As String, _
                                           ByVal dMaxRiga As Decimal, _
                                           ByVal strQuery As String, _
                                           ByVal btlbImpostaStato As Boolean, _
                                           ByVal nCodMagP As Integer) As Boolean
        Try

            'Personalizzazioni Esterne
            Dim collMethodParameters As ArrayList
            Dim obj As Object = Nothing
            collMethodParameters = New ArrayList(New Object() {strDitta, _
                                                               strCodlsar, _
                                                               dMaxRiga, _
                                                               strQuery, _
                                                               btlbImpostaStato, _
                                                               nCodMagP})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, collMethodParameters, obj) Then
                Return CBool(obj)
            End If

            Return Seleziona(strDitta, strCodlsar, dMaxRiga, strQuery, btlbImpostaStato, 1, False, False, False, False, False, nCodMagP)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Appends to a list one row for each candidate article not already present, numbering the new
    ''' rows from dMaxRiga + 1, then, when phase-managed articles are requested, adds one row per
    ''' phase of those articles.
    ''' </summary>
    Public Overridable Function Seleziona(ByVal strDitta As String, _
                                            ByVal strCodlsar As String, _
                                            ByVal dMaxRiga As Decimal, _
                                            ByVal strQuery As String, _
                                             ByVal btlbImpostaStato As Boolean, _
                                             ByVal nOrdin As Integer, _
                                             ByVal bMovimentazione As Boolean, _
                                             ByVal bEsplComb As Boolean, _
                                             ByVal bEsistMagZero As Boolean, _
                                             ByVal bEsistMinZero As Boolean, _
                                             ByVal bEsplFasi As Boolean, _
                                             ByVal nCodMagP As Integer) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim strCodLottiWhere As String = ""
        Dim strOrdin As String = ""
        Dim strGesFasi As String = ""
        Dim nLoop As Integer = 0
        Dim strCommeca As String = ""
        Try

            'Personalizzazioni Esterne
            Dim collMethodParameters As ArrayList
            Dim obj As Object = Nothing
            collMethodParameters = New ArrayList(New Object() {strDitta, _
                                                               strCodlsar, _
                                                               dMaxRiga, _
                                                               strQuery, _
                                                               btlbImpostaStato, _
                                                               nOrdin, _
                                                               bMovimentazione, _
                                                               bEsplComb, _
                                                               bEsistMagZero, _
                                                               bEsplFasi, _
                                                               nCodMagP})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, collMethodParameters, obj) Then
                Return CBool(obj)
            End If

            ' TraduciWhere receives strQuery and strCodLottiWhere; whatever strCodLottiWhere holds
            ' afterwards is appended after the fixed conditions of every candidate query,
            ' including the per-phase pass further down.
            TraduciWhere(strQuery, strCodLottiWhere)

            ' Sort column for the candidate queries: ar_codart by default, ar_descr for nOrdin 2
            ' and ar_codalt for nOrdin 3, so 0 and 1 both sort by article code here.
            strOrdin = "ar_codart"

            If nOrdin = 2 Then
                strOrdin = "ar_descr"
            End If

            If nOrdin = 3 Then
                strOrdin = "ar_codalt"
            End If


            ' "ar_gesfasi = " has 13 characters, so offset 14 skips them and the opening quote and
            ' reads the one-character flag; a filter containing ar_gesfasi = 'S' gives S. Without
            ' that text strGesFasi stays empty and no phase handling is done.
            If strQuery.IndexOf("ar_gesfasi = ") > -1 Then
                strGesFasi = strQuery.Substring(strQuery.IndexOf("ar_gesfasi = ") + 14, 1)
            End If

            ' With bMovimentazione the candidates come from stock records of warehouse nCodMagP:
            ' with bEsplComb from lotcpro, one per phase, lot, commessa and location, otherwise
            ' from artpro, one per phase with lot and commessa 0 and a blank location; the stock
            ' quantity travels in the lsa_note alias.
            If bMovimentazione Then
                If bEsplComb Then
                    strSQL = "SELECT ar_codart As lsa_codart, lp_fase As lsa_fase, lp_lotto As lsa_lotto, lp_commeca As lsa_commeca, " + _
                                "lp_ubicaz As lsa_ubicaz, lp_esist AS lsa_note FROM artico JOIN lotcpro" + _
                             " ON artico.codditt = lotcpro.codditt " + _
                             "AND artico.ar_codart = lotcpro.lp_codart" + _
                             " WHERE artico.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                             " AND ar_tipoopz IN (' ', 'O') AND lp_magaz = " + CStr(nCodMagP) + " " + strCodLottiWhere

                    ' When the flag read from the filter is S, this pass takes only articles with
                    ' ar_gesfasi = 'N'; the phase-managed ones are added afterwards, one row per
                    ' phase, by the second pass.
                    If strGesFasi = "S" Then
                        strSQL = strSQL + " AND ar_gesfasi = 'N'"
                    End If

                    ' Stock filter: only bEsistMagZero keeps positive stock, only bEsistMinZero
                    ' keeps negative stock, both keep any nonzero stock, neither applies no
                    ' filter; values within 0.0000001 of zero count as zero.
                    If (bEsistMagZero And Not bEsistMinZero) Then
                        strSQL = strSQL + " AND lp_esist > 0.0000001"
                    ElseIf (bEsistMinZero And Not bEsistMagZero) Then
                        strSQL = strSQL + " AND lp_esist < -0.0000001"
                    ElseIf (bEsistMinZero And bEsistMagZero) Then
                        strSQL = strSQL + " AND ABS(lp_esist) > 0.0000001"
                    End If
                    ' Excludes combinations already in the list by comparing a dotted key; article
                    ' A1 in phase 0, lot 5, commessa 0, location X gives A1.0.5.0.X, so running
                    ' the selection again does not add a combination that is already present.
                    strSQL = strSQL + " AND (ar_codart+'.'+(CONVERT(varchar(5), lp_fase))+'.'+(CONVERT(varchar(10), lp_lotto))+'.'+(CONVERT(varchar(10), lp_commeca))+'.'+ lp_ubicaz)" + _
                            " NOT IN (SELECT (lsa_codart+'.'+(CONVERT(varchar(5), lsa_fase))+'.'+(CONVERT(varchar(10), lsa_lotto))+'.'+(CONVERT(varchar(10), lsa_commeca))+'.'+ lsa_ubicaz) FROM listsar WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                            " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                         ") ORDER BY " + strOrdin
                Else
                    strSQL = "SELECT ar_codart As lsa_codart, ap_fase As lsa_fase, 0 As lsa_lotto, 0 As lsa_commeca, " + _
                                "' ' As lsa_ubicaz, ap_esist AS lsa_note FROM artico JOIN artpro" + _
                             " ON artico.codditt = artpro.codditt" + _
                             " AND artico.ar_codart = artpro.ap_codart" + _
                             " WHERE artico.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                             " AND ar_tipoopz IN (' ', 'O') AND ap_magaz = " + CStr(nCodMagP) + " " + strCodLottiWhere
                    If strGesFasi = "S" Then
                        strSQL = strSQL + " AND ar_gesfasi = 'N' "
                    End If
                    If (bEsistMagZero And Not bEsistMinZero) Then
                        strSQL = strSQL + " AND ap_esist > 0.0000001"
                    ElseIf (bEsistMinZero And Not bEsistMagZero) Then
                        strSQL = strSQL + " AND ap_esist < -0.0000001"
                    ElseIf (bEsistMinZero And bEsistMagZero) Then
                        strSQL = strSQL + " AND ABS(ap_esist) > 0.0000001"
                    End If
                    ' Here the key is only article and phase, e.g. A1.0, so an article already
                    ' present in that phase is skipped whatever its lot or location.
                    strSQL = strSQL + " AND (ar_codart+'.'+(CONVERT(varchar(5), ap_fase)))" + _
                            " NOT IN (SELECT (lsa_codart+'.'+(CONVERT(varchar(5), lsa_fase))) FROM listsar WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                            " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                         ") ORDER BY " + strOrdin
                End If
            Else

                ' Without stock movement the candidates come from the article master: with
                ' bEsplFasi one row per artfasi phase, falling back to ar_ultfase through ISNULL
                ' when an article has no phase rows, otherwise one row per article in its
                ' ar_ultfase.
                If bEsplFasi Then
                    strSQL = "SELECT ar_codart As lsa_codart, ISNULL(af_fase,ar_ultfase) As lsa_fase, 0 As lsa_lotto, 0 As lsa_commeca, ' ' As lsa_ubicaz, '' AS lsa_note FROM artico LEFT JOIN artfasi" + _
                                 " ON artico.ar_codart = artfasi.af_codart" + _
                                 " AND artico.codditt = artfasi.codditt" + _
                                 " WHERE artico.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                                 " AND ar_tipoopz IN (' ', 'O') " + strCodLottiWhere
                    If strGesFasi = "S" Then
                        strSQL = strSQL + " AND ar_gesfasi = 'N' "
                    End If
                    strSQL = strSQL + " AND (ar_codart+'.'+(CONVERT(varchar(5), ISNULL(af_fase, ar_ultfase))))" + _
                                 " NOT IN (SELECT (lsa_codart+'.'+(CONVERT(varchar(5), lsa_fase))) FROM listsar WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                                 " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                                 ") ORDER BY " + strOrdin
                Else
                    strSQL = "SELECT ar_codart As lsa_codart, ar_ultfase As lsa_fase, 0 As lsa_lotto, 0 As lsa_commeca, ' ' As lsa_ubicaz, '' AS lsa_note FROM artico" + _
                                 " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                                 " AND ar_tipoopz IN (' ', 'O') " + strCodLottiWhere
                    If strGesFasi = "S" Then
                        strSQL = strSQL + " AND ar_gesfasi = 'N' "
                    End If
                    ' This branch excludes by article code alone, so an article already present in
                    ' any phase is not added again.
                    strSQL = strSQL + " AND ar_codart NOT IN (SELECT lsa_codart FROM listsar WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                                 " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                                 ") ORDER BY " + strOrdin
                End If
            End If

            ' Candidate rows are read into the ARTICO table; each branch aliases its columns to
            ' the listsar names, so the one insert loop below serves all four queries.
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO")

            For nLoop = 0 To ds.Tables("ARTICO").Rows.Count - 1
                ' dMaxRiga is incremented before each insert, so a caller passing 10 gets rows 11,
                ' 12 and so on; the parameter is ByVal, so the caller's own variable still holds
                ' 10 afterwards.
                dMaxRiga = dMaxRiga + 1
                With ds.Tables("ARTICO").Rows(nLoop)
                    ' A non-empty lsa_note, the stock quantity, becomes Giac.Contabile: followed
                    ' by the quantity formatted with oApp.FormatQta, otherwise the note is empty;
                    ' commessa and lot go in unquoted as numbers, lsa_matric is NULL, lsa_esist 0
                    ' and lsa_trattato S or N from btlbImpostaStato.
                    strSQL = "INSERT INTO listsar (codditt, lsa_codart, lsa_note, lsa_codlsar, lsa_riga, lsa_flag, lsa_fase, lsa_commeca, lsa_lotto, " + _
                             "lsa_ubicaz, lsa_matric, lsa_esist, lsa_trattato, lsa_int1) VALUES (" + _
                             CLN__STD.CStrSQL(strDitta) + ", " + CLN__STD.CStrSQL(.Item("lsa_codart")) + ", " + _
                             CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(.Item("lsa_note")) <> "", "Giac.Contabile: " & CLN__STD.NTSCDec(.Item("lsa_note")).ToString(oApp.FormatQta), "")) + ", " + _
                             CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + ", " + CLN__STD.CDblSQL(dMaxRiga) + _
                             ", 'N', " + CLN__STD.CStrSQL(.Item("lsa_fase")) + _
                             ", " + CLN__STD.NTSCStr(.Item("lsa_commeca")) + _
                             ", " + CLN__STD.NTSCStr(.Item("lsa_lotto")) + _
                             ", " + CLN__STD.CStrSQL(.Item("lsa_ubicaz")) + _
                             ", NULL, 0, " + CLN__STD.CStrSQL(IIf(btlbImpostaStato, "S", "N")) + _
                             ", 0)"
                    Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)
                End With
            Next

            ' Second pass for phase-managed articles: every artfasi phase of each article with
            ' ar_gesfasi = 'S' that is not yet in the list is inserted, numbering on from where
            ' the first pass stopped, with lot and commessa 0, a blank location and a NULL note.
            If strGesFasi = "S" Then
                strSQL = _
                "SELECT ar_codart, af_fase FROM artico INNER JOIN artfasi" + _
                     " ON (artico.ar_codart = artfasi.af_codart) AND (artico.codditt = artfasi.codditt)" + _
                     " WHERE artico.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " " + strCodLottiWhere + " AND ar_gesfasi = 'S' AND ar_codart" + _
                     " NOT IN (SELECT lsa_codart FROM listsar WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                     ") ORDER BY " + strOrdin

                ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO")

                For nLoop = 0 To ds.Tables("ARTICO").Rows.Count - 1
                    dMaxRiga = dMaxRiga + 1
                    With ds.Tables("ARTICO").Rows(nLoop)
                        strSQL = _
                        "INSERT INTO listsar (codditt, lsa_codart, lsa_note, lsa_codlsar, lsa_riga, lsa_flag, lsa_fase, lsa_commeca, lsa_lotto, " + _
                                 "lsa_ubicaz, lsa_matric, lsa_esist, lsa_trattato, lsa_int1) VALUES (" + _
                                 CLN__STD.CStrSQL(strDitta) + ", " + CLN__STD.CStrSQL(.Item("ar_codart")) + ", NULL, " + _
                                 CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + ", " + CLN__STD.CDblSQL(dMaxRiga) + _
                                 ", 'N', " + CLN__STD.NTSCStr(.Item("af_fase")) + _
                                 ", 0, 0, ' ', NULL, 0, " + CLN__STD.CStrSQL(IIf(btlbImpostaStato, "S", "N")) + _
                                 ", 0)"
                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)
                    End With
                Next
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sets ar_blocco to 'S' on every article that has at least one row in the list, through an
    ''' UPDATE joined to listsar on company and article code.
    ''' </summary>
    Public Overridable Function RecordBlocca(ByVal strDitta As String, ByVal strCodlsar As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE artico SET ar_blocco = 'S' " + _
                     "FROM artico INNER JOIN listsar" + _
                     " ON (artico.ar_codart=lsa_codart) AND (artico.codditt = listsar.codditt)" + _
                     " WHERE listsar.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar))
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Counterpart of RecordBlocca: writes 'N' to ar_blocco for every article in the list, whatever
    ''' value it held before.
    ''' </summary>
    Public Overridable Function RecordSblocca(ByVal strDitta As String, ByVal strCodlsar As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE artico SET ar_blocco = 'N' " + _
                     "FROM artico INNER JOIN listsar" + _
                     " ON (artico.ar_codart=lsa_codart) AND (artico.codditt = listsar.codditt)" + _
                     " WHERE listsar.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar))
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'Lista di Controllo dei Materiali da Inventariare
    Public Overridable Function GetListsar(ByVal strDitta As String, ByVal strCodlsar As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 lsa_codart FROM listsar " + _
                     "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar))

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTSAR")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per distinct article and phase of the list, with the article management
    ''' flags, description and unit data, into the ARTICO table.
    ''' </summary>
    Public Overridable Function GeneraFileGetListSar(ByVal strDitta As String, ByVal strCodlsar As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' The barcode join adds no selected column but can repeat rows, and the GROUP BY over
            ' every selected column folds those repeats, and rows differing only in lot, location
            ' or commessa, into one; the INNER JOIN drops rows whose article is missing from
            ' artico.
            strSQL = "SELECT lsa_codart, lsa_fase, ar_descr, af_descr, ar_geslotti, ar_gescomm, ar_gestmatr, ar_gesubic, ar_gesfasi, lsa_codlsar, ar_unmis, " & _
                     "ar_confez2, ar_qtacon2, ar_unmis2, ar_conver " & _
                     "FROM ((listsar INNER JOIN artico ON listsar.codditt = artico.codditt AND listsar.lsa_codart = artico.ar_codart) " & _
                     "LEFT JOIN barcode ON listsar.codditt = barcode.codditt AND listsar.lsa_codart = barcode.bc_codart AND listsar.lsa_fase = barcode.bc_fase) " & _
                     "LEFT JOIN artfasi ON listsar.codditt = artfasi.codditt AND listsar.lsa_codart = artfasi.af_codart AND listsar.lsa_fase = artfasi.af_fase " & _
                     "WHERE listsar.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                     " GROUP BY lsa_codart, lsa_fase, ar_descr, af_descr, ar_geslotti, ar_gescomm, ar_gestmatr, ar_gesubic, ar_gesfasi, lsa_codlsar, ar_unmis, " & _
                     "ar_confez2, ar_qtacon2, ar_unmis2, ar_conver"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads ap_esist for one article, warehouse and phase, converting the warehouse and phase text
    ''' to numbers first; the ARTPRO table is empty when no such stock record exists.
    ''' </summary>
    Public Overridable Function GetArtPro(ByVal strDitta As String, ByVal strLsa_codart As String, ByVal strTb_codmagap As String, ByVal strLsa_fase As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT ap_esist FROM artpro " + _
                     "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND ap_codart = " + CLN__STD.CStrSQL(strLsa_codart) + _
                     " AND ap_magaz = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strTb_codmagap)) + _
                     " AND ap_fase = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strLsa_fase))

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTPRO")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns every barcode of every article in the list, for all phases, including bc_fase so a
    ''' barcode can be matched to the phase of a row.
    ''' </summary>
    Public Overridable Function GetBarcode(ByVal strDitta As String, ByVal strCodlsar As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT bc_codart, bc_code, bc_unmis, bc_quant, bc_fase FROM barcode " + _
                     "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND bc_codart IN (SELECT lsa_codart FROM listsar " + _
                     "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
                     ")"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stores a file name on one list header; here the list code is an Integer written with CStr,
    ''' while the other methods take it as text.
    ''' </summary>
    Public Overridable Function UpdateTablsar(ByVal strDitta As String, ByVal strnomfileinv As String, ByVal nCodlsarTmp As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE tablsar SET tb_nomfileinv = " + CLN__STD.CStrSQL(strnomfileinv) + _
                     " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND tb_codlsar = " + CStr(nCodlsarTmp)
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Inserts one listsar row from the fields of a split line: index 1 company, 2 article, 3
    ''' phase, 19 quantity for lsa_esist, 20 lot, 21 serial, 22 commessa, 23 location, 24
    ''' lsa_trattato; the row number is dRiga and lsa_flag is 'N'.
    ''' </summary>
    Public Overridable Function InsertIntoListsar(ByVal strDitta As String, ByVal strLineFile As String(), _
                                                                    ByVal dRiga As Decimal, ByVal strCodlsar As String) As Boolean
        Dim strSQL As String = ""
        Dim strCampi As String
        Try

            strCampi = "codditt, lsa_codart, lsa_note, lsa_codlsar, lsa_riga, lsa_flag, lsa_fase, lsa_commeca, lsa_lotto, lsa_ubicaz, lsa_matric, lsa_esist, lsa_trattato, lsa_int1"

            ' CInt and CLng throw on non-numeric phase, commessa or lot text, and a line with
            ' fewer than 25 fields fails on indexing; both land in the catch as an NTSException.
            ' An empty location is written as a single space, the same blank Seleziona uses.
            strSQL = "INSERT INTO listsar (" & strCampi & ") VALUES (" + _
                            CLN__STD.CStrSQL(strLineFile(1)) + ", " + CLN__STD.CStrSQL(strLineFile(2)) + ", NULL, " + _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + ", " + CLN__STD.CDblSQL(dRiga) + ", 'N', " + CStr(CInt(strLineFile(3))) + _
                            ", " + CStr(CLng(strLineFile(22))) + ", " + CStr(CLng(strLineFile(20))) + ", " + CLN__STD.CStrSQL(IIf(strLineFile(23) = "", " ", strLineFile(23))) + _
                            ", " + CLN__STD.CStrSQL(strLineFile(21)) + ", " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strLineFile(19))) + _
                            ", " + CLN__STD.CStrSQL(strLineFile(24)) + ", 0)"
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds, without running it, the SQL for the Word print: each list row joined to its full
    ''' article record plus descriptions from the lookup tables, returned as text.
    ''' </summary>
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal strCodLSar As String) As String
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Try

            strWhere = ComponiWhereStampaWord(strDitta, strCodLSar)

            strSQL = "SELECT listsar.lsa_fase, artico.*, anagra.an_descr1 AS an_descr1, anagra_1.an_descr1 AS an_descr1_1, tabciva.tb_desciva, tabgmer.tb_desgmer, tabsgme.tb_dessgme," + _
                                " tabcove.tb_descove AS tb_descove, tabcpar.tb_descpar, tabcsar.tb_descsar, tabcove_1.tb_descove AS tb_descove_1," + _
                                " tabcfam.tb_descfam, tabcena.tb_descena, tabpdon.tb_despdon, tabcove_2.tb_descove AS tb_descove_2, tabappr.tb_desappr, tabmarc.tb_desmarc"

            ' The fifteen leading parentheses close one join each, all but the last of the
            ' sixteen; anagra is joined twice for ar_forn and ar_forn2 and tabcove three times for
            ' ar_controp, ar_controa and ar_contros, each under its own alias so their
            ' descriptions come out as separate columns.
            strSQL = strSQL + " FROM (((((((((((((((artico INNER JOIN listsar ON (artico.codditt = listsar.codditt) AND (artico.ar_codart = listsar.lsa_codart)) LEFT JOIN anagra ON (artico.codditt = anagra.codditt) AND (artico.ar_forn = anagra.an_conto))" + _
                    " LEFT JOIN anagra AS anagra_1 ON (artico.codditt = anagra_1.codditt) AND (artico.ar_forn2 = anagra_1.an_conto)) LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva) LEFT JOIN tabgmer ON (artico.codditt = tabgmer.codditt) AND (artico.ar_gruppo = tabgmer.tb_codgmer)) LEFT JOIN tabsgme ON (artico.codditt = tabsgme.codditt) AND (artico.ar_sotgru = tabsgme.tb_codsgme))" + _
                    " LEFT JOIN tabcove ON (artico.codditt = tabcove.codditt) AND (artico.ar_controp = tabcove.tb_codcove)) LEFT JOIN tabcpar ON (artico.codditt = tabcpar.codditt) AND (artico.ar_claprov = tabcpar.tb_codcpar)) LEFT JOIN tabcsar ON (artico.codditt = tabcsar.codditt) AND (artico.ar_clascon = tabcsar.tb_codcsar))" + _
                    " LEFT JOIN tabcove AS tabcove_1 ON (artico.codditt = tabcove_1.codditt) AND (artico.ar_controa = tabcove_1.tb_codcove)) LEFT JOIN tabcfam ON (artico.codditt = tabcfam.codditt) AND (artico.ar_famprod = tabcfam.tb_codcfam)) LEFT JOIN tabcena ON (artico.codditt = tabcena.codditt) AND (artico.ar_numecr = tabcena.tb_codcena))" + _
                    " LEFT JOIN tabpdon ON (artico.codditt = tabpdon.codditt) AND (artico.ar_codpdon = tabpdon.tb_codpdon)) LEFT JOIN tabcove AS tabcove_2 ON (artico.codditt = tabcove_2.codditt) AND (artico.ar_contros = tabcove_2.tb_codcove))" + _
                    " LEFT JOIN tabappr ON (artico.codditt = tabappr.codditt) AND (artico.ar_codappr = tabappr.tb_codappr)) LEFT JOIN tabmarc ON (artico.codditt = tabmarc.codditt) AND (artico.ar_codmarc = tabmarc.tb_codmarc)"


            ' The WHERE text comes from the Overridable ComponiWhereStampaWord, so an override
            ' there changes the filter without touching this query.
            strSQL = strSQL + " WHERE  " + strWhere

            Return strSQL
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Restricts the print query to the company's articles in the given list; the columns are
    ''' qualified with artico and listsar, so the text fits only queries using those table names.
    ''' </summary>
    Public Overridable Function ComponiWhereStampaWord(ByVal strDitta As String, ByVal strCodLSar As String) As String
        Dim strWhere As String = ""
        Try

            strWhere = " artico.codditt = " + CLN__STD.CStrSQL(strDitta) + " And listsar.lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodLSar))

            Return strWhere
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strWhere, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Looks for another row of the same list with the same article and phase, excluding the row
    ''' numbered strRiga so that the row being edited does not match itself; a non-empty LISTSAR
    ''' table signals a duplicate.
    ''' </summary>
    Public Overridable Function ControllaFasLotUbiComMat(ByVal strDitta As String, _
                                                        ByVal bGesfasi As Boolean, _
                                                        ByVal bGeslotti As Boolean, _
                                                        ByVal bGesubic As Boolean, _
                                                        ByVal bGescomm As Boolean, _
                                                        ByVal bGestmatr As Boolean, _
                                                        ByVal strCodart As String, _
                                                        ByVal strCodlsar As String, _
                                                        ByVal strFase As String, _
                                                        ByVal strRiga As String, _
                                                        ByVal bMsgArticoloDuplicato As Boolean, _
                                                        ByVal strLotto As String, _
                                                        ByVal strUbicaz As String, _
                                                        ByVal strCommeca As String, _
                                                        ByVal strMatric As String, _
                                                        ByRef ds As DataSet) As Boolean
        ' Controllo su articolo gia' inserito
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT lsa_codart FROM listsar WHERE listsar.codditt = " + CLN__STD.CStrSQL(strDitta) + _
              " AND lsa_codart = " + CLN__STD.CStrSQL(strCodart) + _
              " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlsar)) + _
              " AND lsa_fase = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strFase)) + _
              " AND lsa_riga <> " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strRiga))

            ' Only with bMsgArticoloDuplicato do the managed attributes narrow the match: each
            ' enabled flag adds its column, so with lots managed, article A phase 0 lot 5 on row 3
            ' clashes with row 7 only if row 7 also has lot 5.
            If bMsgArticoloDuplicato = True Then
                If bGeslotti = True Then
                    strSQL = strSQL + " AND lsa_lotto = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strLotto))
                End If

                If bGesubic = True Then
                    strSQL = strSQL + " AND lsa_ubicaz = " + CLN__STD.CStrSQL(strUbicaz)
                End If

                If bGescomm = True Then
                    strSQL = strSQL + " AND lsa_commeca = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCommeca))
                End If

                If bGestmatr = True Then
                    ' A blank serial is tested with IS NULL, the value Seleziona and the file
                    ' import leave when there is no serial, because an equality test against NULL
                    ' never matches in SQL.
                    If Trim(strMatric) = "" Then
                        strSQL = strSQL + " AND lsa_matric IS NULL"
                    Else
                        strSQL = strSQL + " AND lsa_matric = " + CLN__STD.CStrSQL(strMatric)
                    End If

                End If
            End If

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTSAR")
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists the tabrepr entries whose tb_codlsar or tb_lsaromg equals the given code, returned
    ''' directly as a DataTable; an empty table means the code appears in neither column.
    ''' </summary>
    Public Overridable Function CheckInPromozioni(ByVal strDitta As String, ByVal lCod As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT tb_codrepr, tb_desrepr FROM tabrepr " + _
                        " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                        " AND (tb_codlsar = " & lCod & _
                        "   OR tb_lsaromg = " & lCod & ")"
            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Copies a list header and all its rows under a new code within the same company, header first
    ''' and rows second, each with one INSERT ... SELECT.
    ''' </summary>
    Public Overridable Function Duplica(ByVal strDitta As String, ByVal strCodlistsel As String, ByVal strNewCodlistsel As String) As Boolean
        Dim strSQL As String = ""
        Dim strFieldtablsar As String
        Dim strFieldlistsar As String
        Try

            strFieldtablsar = "codditt, tb_codlsar, tb_deslsar, tb_lsarnote, tb_dtcomp, tb_status, tb_nomfileinv, tb_codmagap, tb_opnomest"
            strFieldlistsar = "codditt, lsa_codart, lsa_note, lsa_codlsar, lsa_riga, lsa_flag, lsa_fase, lsa_commeca, lsa_lotto, lsa_ubicaz, lsa_matric, lsa_esist, lsa_trattato, lsa_int1"

            strSQL = "INSERT INTO tablsar (" & strFieldtablsar & ") "
            ' Replace swaps the code column in the select list for the new code as a literal, so
            ' for new code 7 the header is copied by SELECT codditt, 7, tb_deslsar, ... while
            ' every other column keeps its value.
            strSQL = strSQL + "SELECT " & strFieldtablsar.Replace("tb_codlsar", CLN__STD.CDblSQL(CLN__STD.NTSCDec(strNewCodlistsel))) + " FROM tablsar "
            strSQL = strSQL + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta)
            strSQL = strSQL + " AND tb_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlistsel))

            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            strSQL = "INSERT INTO listsar (" & strFieldlistsar & ") "
            ' The same substitution on lsa_codlsar copies every row, row numbers, notes and flags
            ' included, under the new list code.
            strSQL = strSQL + "SELECT " & strFieldlistsar.Replace("lsa_codlsar", CLN__STD.CDblSQL(CLN__STD.NTSCDec(strNewCodlistsel))) + " FROM listsar "
            strSQL = strSQL + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta)
            strSQL = strSQL + " AND lsa_codlsar = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strCodlistsel))


            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Returns each distinct rp_liv2 under BSMGLSAR that begins with Terminale, leaving out the one
    ''' named just terminale in any letter case; the GROUP BY lists each name once.
    ''' </summary>
    Public Overridable Function GetImpostazioniFile(ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT rp_liv2 FROM REGPROP WHERE rp_liv1 = 'BSMGLSAR' AND rp_liv2 LIKE 'Terminale%' AND LOWER(rp_liv2) <> 'terminale' GROUP BY rp_liv1, rp_liv2"
            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' True when a REGPROP entry under BSMGLSAR has the given name, compared in lower case on both
    ''' sides, so Terminale1 and TERMINALE1 count as the same name.
    ''' </summary>
    Public Overridable Function ImpostazioneFileGiaEsistente(ByVal strNome As String) As Boolean
        Dim strSQL As String = ""
        Dim dttOut As Data.DataTable = New Data.DataTable

        Try

            strSQL = "SELECT TOP 1 rp_liv2 FROM REGPROP WHERE rp_liv1 = 'BSMGLSAR' AND LOWER(rp_liv2) = " + CLN__STD.CStrSQL(strNome.ToLower) + " GROUP BY rp_liv1, rp_liv2"
            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            If dttOut.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' The return value is fixed before Finally runs, so clearing and disposing the table
            ' here does not alter it; dttOut is the table OpenRecordset returned, or the initial
            ' empty one if that call failed.
            dttOut.Clear()
            dttOut.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Removes a named setting under BSMGLSAR from REGPROP and then from REGDIR, matching the name
    ''' in lower case and the level-one key in upper case; if the first delete fails, the second is
    ''' not run.
    ''' </summary>
    Public Overridable Function DeleteImpostazioniFile(ByVal strTmp As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM REGPROP WHERE UPPER(rp_liv1) = 'BSMGLSAR' AND LOWER(rp_liv2) = " + CLN__STD.CStrSQL(strTmp.ToLower)
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            strSQL = "DELETE FROM REGDIR WHERE UPPER(rd_liv1) = 'BSMGLSAR' AND LOWER(rd_liv2) = " + CLN__STD.CStrSQL(strTmp.ToLower)
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
