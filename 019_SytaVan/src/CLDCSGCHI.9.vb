' Data-access routines for the nnchiam calls and the tables around them (attprevc activities,
' NNMATRICS serials, leads, organig operators, testoff offers), working on the DBAZI database.
' Each method concatenates SQL text with values passed through CStrSQL, CDataSQL or NTSCInt, runs
' it through OpenRecordset or Execute, and hands back a DataSet, DataTable, scalar or WHERE
' fragment. Every method wraps any exception in an NTSException built by GestError. Several
' queries share the attprevc filter ap_flevas = 'C' AND ap_confermato = 'S', so the activity
' count, lowest activity code and activity list agree with the calls listed by ApriElencoChiamate.
' AggiornaStatusChiamata opens and commits its own transaction, while DeleteChiamataVeloce runs on
' a connection the caller supplies.
Imports SytaVan.CLN__STD
Imports System.Data.Common

Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    ''' <summary>
    ''' Builds only the condition text, without the WHERE keyword, for NNMATRICS rows of one conto
    ''' and coddest, leaving out the serials in dttNnchimat's cm_matric column and optionally
    ''' narrowing to one article. For example, lConto 10, lCoddest 0, no rows and a blank article
    ''' give just "rl_conto = 10 AND rl_coddest = 0".
    ''' </summary>
    Public Overridable Function GetQuerySelezMatricole(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String, ByRef dttNnchimat As DataTable) As String
        Dim strRet As String = ""

        Dim strWhere As String = ""

        Try

            strWhere = "rl_conto = " & lConto & " AND rl_coddest = " & lCoddest

            'carica la lista delle matricole da escludere
            If dttNnchimat.Rows.Count > 0 Then
                ' Entered only when there is at least one row, so the clause never ends up as an
                ' empty NOT IN (). A dttNnchimat of Nothing fails on Rows and is rethrown as an
                ' NTSException.
                strWhere += " AND rl_matric NOT IN ("
                Dim dtr As DataRow

                For Each dtr In dttNnchimat.Rows
                    strWhere += CStrSQL(dtr("cm_matric")) & ", "
                Next

                ' Every loop pass appends the value plus ", ", so cutting the last two characters
                ' removes the final separator before the parenthesis closes, e.g. "NOT IN (x, y, "
                ' becomes "NOT IN (x, y)".
                strWhere = strWhere.Substring(0, strWhere.Length - 2) & ")"
            End If

            ' The article is trimmed only for this test, so a code of spaces adds no filter, while
            ' a non-blank code goes into the SQL untrimmed.
            If Not strCodart.Trim() = "" Then
                strWhere += " AND rl_codart = " & CStrSQL(strCodart)
            End If

            strRet = strWhere

        Catch ex As Exception
            ' The partly built condition is handed to GestError so the error report shows how far
            ' the text had got.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strWhere, oApp.InfoError, "", False))
        End Try

        Return strRet

    End Function

    ''' <summary>
    ''' Sets op_status, op_ultagg and op_opnome on one call and, when the ScriviActlog option is on,
    ''' records the same UPDATE text through ScriviActLog. Both steps share one transaction, so the
    ''' status change is committed only if the log write also succeeds.
    ''' </summary>
    Public Overridable Function AggiornaStatusChiamata(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal strStatus As String) As Boolean

        Dim flgRet As Boolean = False

        Dim sSQLUpdate As String = ""
        Dim strValue As String = ""
        Dim dbConnLoc As DbConnection = Nothing

        Try

            ' The connection and transaction are opened here rather than taken from the caller, so
            ' this method alone decides the commit or rollback.
            dbConnLoc = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(dbConnLoc)
            ' op_ultagg receives the current local time and op_opnome the logged-in user's name,
            ' so each status change also stamps who made it and when.
            sSQLUpdate = "UPDATE nnchiam " & _
                        " SET op_status = " & CStrSQL(strStatus) & "," & _
                        " op_ultagg = " & CDataOraSQL(Now) & "," & _
                        " op_opnome = " & CStrSQL(oApp.User.Nome) & _
                          " WHERE codditt = " & CStrSQL(strDitta) & " AND op_codchia = " & lCodchia

            Execute(sSQLUpdate, CLE__APP.DBTIPO.DBAZI, dbConnLoc)

            ' Verifica su BSCSGCHI, OPZIONI, Scriviactlog se devo scrivere actlog
            strValue = GetSettingBus("BSCSGCHI", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            ' A single-space result is treated as "option not set" and falls back to
            ' oApp.ScriviActlogD, mapped to "-1" or "0" so that CBool can read it. "-1" gives True
            ' and "0" gives False; a stored value CBool cannot parse throws and rolls the update
            ' back.
            If strValue = " " Then
                strValue = IIf(oApp.ScriviActlogD, "-1", "0").ToString
            End If

            flgRet = CBool(strValue)

            ' When logging is required and ScriviActLog reports failure, the UPDATE already
            ' executed is rolled back with it and the method returns False instead of throwing.
            If flgRet Then
                'aggiorna ACTLOG --> nnchiam 
                If Not ScriviActLog(strDitta, "BSCSGCHI", "nnchiam", "nnchiam", "", "M", "D", sSQLUpdate, False) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConnLoc.Close()
                    Return False
                End If
            End If

            ' Commit comes before closing the connection. True is returned both when the log was
            ' written and when logging is off.
            ChiudiTrans()
            dbConnLoc.Close()

            Return True

        Catch ex As Exception

            ' The failure may happen before a transaction or connection exists, so each is undone
            ' only if it is still active or open.
            If Me.IsInTrans Then Me.AnnullaTrans()
            If dbConnLoc IsNot Nothing AndAlso dbConnLoc.State = ConnectionState.Open Then dbConnLoc.Close()
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Loads into ds.ATTPREVC, replacing whatever ds held, the confirmed activities of one call
    ''' with ap_flevas 'C', ordered by ap_codattp, then rewrites the forecast date and time for
    ''' display.
    ''' </summary>
    Public Overridable Function ApriElencoAttprevc(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQLSelect As String = ""

        Try

            'carica la tabella ATTPREVC
            strSQLSelect = "SELECT * FROM attprevc" & _
                           " WHERE codditt = " & CStrSQL(strDitta) & _
                           " AND ap_codchia = " & lCodchia & " AND ap_flevas = 'C'" & _
                           " AND ap_confermato = 'S' ORDER BY ap_codattp"

            ds = OpenRecordset(strSQLSelect, CLE__APP.DBTIPO.DBAZI, "ATTPREVC", Nothing, Nothing)

            ' converte la data di prevista 
            Dim nRow As Integer
            For nRow = 0 To ds.Tables("ATTPREVC").Rows.Count - 1
                With ds.Tables("ATTPREVC").Rows(nRow)
                    ' The forecast date becomes its short date string in the current culture, and
                    ' the forecast time is passed through ConvOra100Ora60 after conversion to
                    ' Decimal.
                    .Item("ap_dataprev") = NTSCDate(.Item("ap_dataprev")).ToShortDateString
                    .Item("ap_oraprev") = ConvOra100Ora60(NTSCDec(.Item("ap_oraprev")))
                End With
            Next

            ' Accepting the changes marks the converted values as unchanged, so later change
            ' tracking on this DataSet does not treat the display conversion as user edits.
            ds.AcceptChanges()
            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Fills ds.NNCHIAM with calls in one of the listed op_status values for which the logged-in
    ''' user, matched case-insensitively on og_coperat, is the assigned operator (ap_opinc) on at
    ''' least one confirmed activity with ap_flevas 'C'. Returns False when there are none. The
    ''' inner join with attprevc yields one row per matching activity, so grouping by op_codchia
    ''' with MIN on every other column collapses them to one row per call. Empty or zero columns
    ''' such as op_prior, op_note and xx_desprob are placeholders that the loop below fills in.
    ''' </summary>
    Public Overridable Function ApriElencoChiamate(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim tabToClose As New DataTable
        Dim strSQL As String = ""
        Dim dtrNew As DataRow
        Dim nRow As Integer

        Try

            'carica le chiamate con gli stati previsti
            strSQL = "SELECT MIN(nnchiam.codditt) AS codditt, op_codchia, MIN(op_codlead) AS op_codlead, MIN(op_conto) AS op_conto, " &
                        "MIN(op_coddest) AS op_coddest, MIN(op_oggetto) AS op_oggetto, MIN(op_codart) AS op_codart, MIN(op_status) AS op_status, MIN(op_opinc) AS op_opinc, " &
                        "MIN(op_codperv) AS op_codperv, MIN(op_codtchi) AS op_codtchi, MIN(op_codmsos) AS op_codmsos, MIN(op_datchia) AS op_datchia, " &
                        "MIN(op_datchiu) AS op_datchiu, MIN(op_apcomm) AS op_apcomm, MIN(op_commeca) AS op_commeca, " &
                        "MIN(op_codcfam) AS op_codcfam, MIN(op_codcena) AS op_codcena, MIN(op_quant) AS op_quant, MIN(op_numcontr) AS op_numcontr, " &
                        "MIN(op_idprepag) AS op_idprepag, MIN(op_libstr1) AS op_libstr1, MIN(op_libint1) AS op_libint1, " &
                        "MIN(op_opresp) AS op_opresp, MIN(op_prior) AS Priorita, " &
                        "MIN(op_contofat) AS op_contofat, MIN(op_contofatf) AS op_contofatf, MIN(op_respcl) AS op_respcl, " &
                        "MIN(op_assegnato) AS op_assegnato, MIN(op_codprob) AS op_codprob, " &
                        "MIN(op_persona) AS op_persona, MIN(op_rma) AS op_rma, MIN(op_arrmat) AS op_arrmat, " &
                        "MIN(op_restmat) AS op_restmat, MIN(op_datscad) AS op_datscad, " &
                        "MIN(op_orachia) AS op_orachia, MIN(op_orascad) AS op_orascad, " &
                        "MIN(op_orachiu) AS op_orachiu, MIN(op_opricc) AS op_opricc, MIN(op_matric1) AS op_matric1, " &
                        "MIN(op_numcontrp) AS op_numcontrp, '' AS op_prior, '' AS op_note, " & _
                        "MIN(le_descr1) AS xx_codlead, MIN(le_citta) AS xx_citta, MIN(le_indir) AS xx_indir, " &
                        "MIN(ar_descr) AS xx_descr, '' AS xx_desprob, MIN(le_telef) AS  xx_telef, " & _
                        " 0.00 as xx_orachia, 0.00 as xx_orascad, 0.00 as xx_orachiu, MIN(op_ultagg) AS op_ultagg," & _
                        " MIN(le_email) AS  xx_email " & _
                     " FROM nnchiam INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia" & _
                     " INNER JOIN organig ON attprevc.codditt = organig.codditt AND attprevc.ap_opinc = organig.og_progr" & _
                     " INNER JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead" & _
                     " LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart" & _
                     " LEFT JOIN tabprob ON nnchiam.codditt = tabprob.codditt AND nnchiam.op_codprob = tabprob.tb_codprob" & _
                     " WHERE nnchiam.codditt = " & CStrSQL(strDitta) & _
                     " AND op_status IN ('A', 'E', 'H', 'O', 'S', 'Q', 'R')" & _
                     " AND UPPER(og_coperat) = " & CStrSQL(oApp.User.Nome.ToUpper) & _
                     " AND ap_flevas = 'C'" & _
                     " AND ap_confermato = 'S'" & _
                     " GROUP BY op_codchia"

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCHIAM", Nothing, Nothing)

            ' With no calls the empty table is cleared and disposed but stays in ds, and False
            ' tells the caller there is nothing to show.
            If ds.Tables("NNCHIAM").Rows.Count = 0 Then
                ds.Tables("NNCHIAM").Clear()
                ds.Tables("NNCHIAM").Dispose()
                Return False
            End If

            Dim nPriorita As Decimal

            For nRow = 0 To ds.Tables("NNCHIAM").Rows.Count - 1
                dtrNew = ds.Tables("NNCHIAM").Rows.Item(nRow)

                'gestione priorita
                nPriorita = NTSCDec(dtrNew("Priorita"))
                ' Turns the numeric priority, read back through the Priorita alias, into text: 0.5
                ' gives "Bassa", 1 "Normale", 2 "Alta". Any other value leaves op_prior as the
                ' empty string from the query, e.g. a priority of 3 shows blank.
                If nPriorita = NTSCDec(0.5) Then
                    dtrNew("op_prior") = "Bassa"
                ElseIf nPriorita = 1 Then
                    dtrNew("op_prior") = "Normale"
                ElseIf nPriorita = 2 Then
                    dtrNew("op_prior") = "Alta"
                End If

                ' gestione problema se esiste
                If NTSCInt(dtrNew("op_codprob")) <> 0 Then
                    strSQL = "SELECT tb_desprob FROM tabprob" & _
                             " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codprob = " & NTSCInt(dtrNew("op_codprob"))
                    tabToClose = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    If tabToClose.Rows.Count <> 0 Then
                        If NTSCStr(tabToClose.Rows(0)("tb_desprob")).Trim <> "" Then
                            dtrNew("xx_desprob") = NTSCStr(tabToClose.Rows(0)("tb_desprob")).Trim
                        End If
                    End If
                    tabToClose.Clear()
                    tabToClose.Dispose()
                End If

                ' The note is read per call with its own query rather than through the grouped
                ' SELECT, and only a non-blank trimmed note replaces the empty placeholder.
                strSQL = "SELECT op_note FROM nnchiam" & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & " AND op_codchia = " & NTSCInt(dtrNew("op_codchia")) & " AND op_note IS NOT NULL"
                tabToClose = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If tabToClose.Rows.Count <> 0 Then
                    If NTSCStr(tabToClose.Rows(0)("op_note")).Trim <> "" Then
                        dtrNew("op_note") = NTSCStr(tabToClose.Rows(0)("op_note")).Trim
                    End If
                End If
                ' The per-row table is cleared and disposed on each pass, and the variable is
                ' reassigned by the next query.
                tabToClose.Clear()
                tabToClose.Dispose()
                dtrNew = Nothing
            Next

            ' Marks the priority, problem and note values written in the loop as unchanged.
            ds.AcceptChanges()
            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        Finally

            ' Runs on every exit, including the early Return False. It disposes the table the
            ' variable holds at that moment: the initial empty one, or the last one fetched in the
            ' loop.
            tabToClose.Clear()
            tabToClose.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Counts the confirmed activities with ap_flevas 'C' for a call. COUNT returns a single row
    ''' even when nothing matches, so the zero-row branch is only a fallback and no activities
    ''' normally yields 0 through the Numero column.
    ''' </summary>
    Public Overridable Function AttivitaDaSvolgere(ByVal strDitta As String, ByVal lCodchia As Integer) As Integer

        Dim sSQLSelect As String = ""

        Dim dttAttivita As New DataTable

        Try

            'conta le attività che hanno conferma = S
            sSQLSelect = "SELECT Count(ap_codattp) AS Numero FROM attprevc" & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND ap_codchia = " & lCodchia & " AND ap_flevas = 'C'" & _
                         " AND ap_confermato = 'S'"

            dttAttivita = OpenRecordset(sSQLSelect, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttAttivita.Rows.Count = 0 Then
                Return 0
            Else
                Return NTSCInt(dttAttivita.Rows(0)("Numero"))
            End If

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        Finally

            dttAttivita.Clear()
            dttAttivita.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Deletes the nnricambi rows of the call in the first row of ds.NNCHIAM, taking codditt and
    ''' op_codchia from it. It runs on the connection passed in, so any transaction on it is
    ''' committed or rolled back by the caller. An empty NNCHIAM table makes Rows(0) throw, and that
    ''' is rethrown as an NTSException.
    ''' </summary>
    Public Overridable Function DeleteChiamataVeloce(ByRef ds As DataSet, dbConn As DbConnection) As Boolean

        Dim sSQLDelete As String = ""

        Try

            sSQLDelete = "DELETE FROM nnricambi WHERE codditt = " & CStrSQL(ds.Tables("NNCHIAM").Rows(0)("codditt").ToString) & " AND ri_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString
            Execute(sSQLDelete, CLE__APP.DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQLDelete, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Looks up a single activity by company and ap_codattp alone, with none of the flevas or
    ''' confirmation filters used elsewhere. When nothing is found the table is disposed and False
    ''' returned, though dttTmp still refers to that disposed table.
    ''' </summary>
    Public Overridable Function RitornaAttprevc(ByVal strDitta As String, ByVal nCodattp As Integer, ByRef dttTmp As DataTable) As Boolean

        Dim strSQLSelect As String = ""

        Try

            strSQLSelect = "SELECT * FROM attprevc" & _
                           " WHERE codditt = " & CStrSQL(strDitta) & _
                           " AND ap_codattp = " & nCodattp

            dttTmp = OpenRecordset(strSQLSelect, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Returns the lowest activity code among the call's confirmed activities with ap_flevas 'C',
    ''' or 0 when the query gives back no row at all.
    ''' </summary>
    Public Overridable Function RitornaAttprevcDaChiamata(ByVal strDitta As String, ByVal lCodchia As Integer) As Integer

        Dim dttAttprevc As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT MIN(ap_codattp) AS ap_codattp FROM attprevc" & _
                      " WHERE codditt = " & CStrSQL(strDitta) & _
                      " AND ap_codchia = " & lCodchia & _
                      " AND ap_flevas = 'C'" & _
                      " AND ap_confermato = 'S'"

            dttAttprevc = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttAttprevc.Rows.Count = 0 Then
                Return 0
            Else
                Return NTSCInt(dttAttprevc.Rows(0)("ap_codattp"))
            End If

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        Finally

            dttAttprevc.Clear()
            dttAttprevc.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' strOpinc is converted with NTSCInt to match og_progr, and only agent categories with a
    ''' non-zero tb_codforn are returned in ds.TABCAGE. The method returns True even when no row
    ''' matches, so callers have to check the row count.
    ''' </summary>
    Public Overridable Function GetFornOrganigAge(ByVal strDitta As String, ByVal strOpinc As String, ByRef ds As DataSet) As Boolean

        Dim sSQLQuery As String = ""

        Try

            sSQLQuery = "SELECT tb_codforn FROM organig INNER JOIN tabcage ON organig.codditt = tabcage.codditt" & _
                        " AND organig.og_codcage = tabcage.tb_codcage WHERE organig.codditt = " & CStrSQL(strDitta) & _
                        " AND organig.og_progr = " & NTSCInt(strOpinc) & " AND tabcage.tb_codforn <> 0"

            ds = OpenRecordset(sSQLQuery, CLE__APP.DBTIPO.DBAZI, "TABCAGE", Nothing, Nothing)
            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQLQuery, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Finds NNMATRICS rows by serial, with lead and article descriptions joined in. The LEFT JOINs
    ''' keep serials that have no matching lead or article, returning NULL descriptions for them.
    ''' The article filter is added only when strCodart is not an empty string, and here it is not
    ''' trimmed.
    ''' </summary>
    Public Overridable Function RitornaNNMATRICSDaMatricola(ByVal strDitta As String, ByVal nOrigine As Integer, ByVal strIn As String, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT NNMATRICS.*, le_descr1, ar_descr FROM NNMATRICS" & _
                     " LEFT JOIN leads ON NNMATRICS.codditt = leads.codditt AND NNMATRICS.rl_conto = leads.le_conto" & _
                     " AND NNMATRICS.rl_coddest = leads.le_coddest" & _
                     " LEFT JOIN artico ON NNMATRICS.codditt = artico.codditt AND NNMATRICS.rl_codart = artico.ar_codart" & _
                     " WHERE NNMATRICS.codditt = " & CStrSQL(strDitta) & _
                     IIf(strCodart <> "", " AND rl_codart = " & CStrSQL(strCodart), "").ToString
            ' nOrigine selects the compared column: 1 searches rl_matric, 2 searches rl_matrprod.
            ' The value from strIn is appended right after, so only these two values produce a
            ' comparison.
            Select Case nOrigine
                Case 1 ' <-- matricola
                    strSQL = strSQL & " AND rl_matric = "
                Case 2 ' <-- matricola del prodotto associato per il contratto prepagata
                    strSQL = strSQL & " AND rl_matrprod = "
            End Select
            strSQL = strSQL & CStrSQL(strIn) & " ORDER BY codditt, rl_codart, rl_matric"
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' dtrT must carry rl_conto and rl_coddest, as the rows from RitornaNNMATRICSDaMatricola do.
    ''' When several leads share them, TOP 1 with ORDER BY picks the lowest le_codlead.
    ''' </summary>
    Public Overridable Function RitornaLeads(ByVal strDitta As String, ByVal dtrT As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 * FROM leads" & _
                               " WHERE codditt = " & CStrSQL(strDitta) & " AND le_conto = " & NTSCInt(dtrT.Item("rl_conto")) & _
                               " AND le_coddest = " & NTSCInt(dtrT.Item("rl_coddest")) & _
                               " ORDER BY codditt, le_codlead"
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Reads the hourly cost and hourly price of the operator category linked to organig entry
    ''' nOpinc, returning them through the ByRef arguments. An nOpinc of 0 returns False without
    ''' querying. An entry without a positive og_codcope, or with no match, also returns False, and
    ''' in both cases the ByRef values keep what the caller passed in.
    ''' </summary>
    Public Overridable Function RitornaPrezziOperaioAssociato(ByVal strDitta As String, ByVal nOpinc As Integer, ByRef dCostoUnitario As Decimal, ByRef dPrezzo As Decimal) As Boolean

        Dim strSQL As String = ""

        Dim dttOperaio As New DataTable
        Try

            If nOpinc = 0 Then
                Return False
            Else
                strSQL = "SELECT tb_ocosora, tb_oprzora FROM organig" & _
                                " INNER JOIN tabcope ON organig.codditt = tabcope.codditt AND organig.og_codcope = tabcope.tb_codcope" & _
                                " WHERE organig.codditt = " & CStrSQL(strDitta) & " AND og_progr = " & nOpinc & _
                                " AND og_codcope > 0"

                dttOperaio = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                If dttOperaio.Rows.Count = 0 Then
                    Return False
                End If

                dCostoUnitario = NTSCDec(dttOperaio.Rows(0)("tb_ocosora"))
                dPrezzo = NTSCDec(dttOperaio.Rows(0)("tb_oprzora"))

            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' The Finally also runs on the early returns, so the table is always released,
            ' including the empty one created when no query ran.
            dttOperaio.Clear()
            dttOperaio.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Always returns True on success. The real answer is whether dttOut holds a row: an offer for
    ''' the lead whose td_flevas, td_abband, td_annull and td_chiuso are all not 'S'. Under SQL
    ''' comparison rules, a NULL flag also fails &lt;&gt; 'S' and excludes the row.
    ''' </summary>
    Public Overridable Function CheckOfferteAperte(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' Expiry is td_datord plus td_validgg days, and it must fall from one month ago
            ' onward. For example, an offer dated 50 days ago with 30 days of validity expired 20
            ' days ago and counts, while one with 10 days expired 40 days ago and does not.
            strSQL = "SELECT top 1 td_codlead " &
                     " FROM testoff" &
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND td_codlead = " & lCodlead.ToString &
                     " AND td_flevas <> 'S' AND td_abband <> 'S' AND td_annull <> 'S' AND td_chiuso <> 'S' " &
                     " AND DateAdd(day, td_validgg, td_datord) BETWEEN " & CDataSQL(DateTime.Now.AddMonths(-1)) & " AND '2099-12-31'"

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
