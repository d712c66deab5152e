' These methods build SQL text from caller values and run it against the company database
' (CLE__APP.DBTIPO.DBAZI). Reads go through OpenRecordset, and the result comes back in the ByRef
' DataSet under a table named after the main table. Each method returns True when it finishes; any
' exception goes to GestError with the SQL built so far and is rethrown wrapped in NTSException,
' so callers never receive False. The lookups cover serial numbers, open offers, leads, contracts
' in force on a date, prepaid packages with their consumed totals, and SLA codes. UpdateOfferta is
' the one method that writes, both to testoff and to rows of a DataSet the caller passes in.
Imports System.Data.Common

Partial Public Class CLDCSGCHI
    Inherits CLD__BASE


    ''' <summary>
    ''' Finds nnmatrics rows whose rl_matric matches strTmp without regard to case, because both
    ''' sides are upper-cased: "ab12" and "AB12" give the same rows. The inner join on anagra
    ''' supplies an_tipo and also drops any row whose rl_conto has no anagra entry for the company.
    ''' rl_conto &lt;&gt; 0 leaves out rows with no account. Rows are sorted by rl_dtrilascio
    ''' descending, so row 0 has the latest date.
    ''' </summary>
    Public Overridable Function GetMatricole(ByVal strDitta As String, ByVal strTmp As String, _
                                             ByRef ds As DataSet) As Boolean
        ' strSQL starts empty so that the Catch always has a string to pass to GestError, even
        ' when the failure happens before the query text is built.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT rl_codart, rl_matric, rl_conto, rl_coddest, an_tipo FROM nnmatrics " + _
                     "INNER JOIN anagra ON nnmatrics.codditt = anagra.codditt AND nnmatrics.rl_conto = anagra.an_conto " + _
                     "WHERE nnmatrics.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND UPPER(rl_matric) = " + CLN__STD.CStrSQL(UCase(strTmp)) + _
                     " AND rl_conto <> 0 ORDER BY rl_dtrilascio DESC"
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNMATRICS")
            GetMatricole = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Because of TOP 1 the result holds zero or one row, so callers can use it as an existence
    ''' test. It checks for any testoff row in the company that is not abandoned, cancelled or
    ''' closed and has no td_codchia or td_codattp link yet. Only td_tipork is returned.
    ''' </summary>
    Public Overridable Function GetOfferte(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 td_tipork FROM testoff " + _
                    "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                    " AND td_abband = 'N' AND td_annull = 'N' AND td_chiuso = 'N' " + _
                    "AND td_codchia = 0 AND td_codattp = 0"
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TESTOFF")
            GetOfferte = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Links one testoff row, found by company, td_tipork '!', year, series, number and version, to
    ''' lCodchia and lCodattpTEMP. It then sets ap_conferm and ri_conferm to "S" in dsShared on
    ''' every ATTPREVC and NNRICAMBI row whose activity code equals lCodattpTEMP. dsShared must
    ''' contain both tables; if one is missing, Select fails after the UPDATE has already run, and
    ''' the caller gets an NTSException.
    ''' </summary>
    Public Overridable Function UpdateOfferta(ByVal strDitta As String, _
                                               ByVal lCodattpTEMP As Integer, _
                                               ByVal lCodchia As Integer, _
                                               ByVal nAnno As Integer, _
                                               ByVal strSerie As String, _
                                               ByVal lNumord As Integer, _
                                               ByVal lVers As Integer, _
                                               ByRef dsShared As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim rwM As DataRow
        Dim rwR As DataRow

        Try
            strSQL = "UPDATE testoff SET" & _
                     " td_codchia = " & lCodchia & ", td_codattp = " & lCodattpTEMP & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_tipork = '!'" & _
                     " AND td_anno = " & nAnno & " AND td_serie = " & CLN__STD.CStrSQL(strSerie) & _
                     " AND td_numord = " & lNumord & " AND td_vers = " & lVers
            ' The database UPDATE runs before any DataSet row is touched, so an error here leaves
            ' dsShared unchanged.
            Execute(strSQL)

            Dim rwM_ As DataRow()
            ' The filter is built from an Integer, so it needs no quoting. If no row matches,
            ' Select returns an empty array and the loop does nothing.
            rwM_ = dsShared.Tables("ATTPREVC").Select("ap_codattp = " & lCodattpTEMP)

            For Each rwM In rwM_
                rwM.Item("ap_conferm") = "S"
                ' AcceptChanges makes "S" the row's original value and marks the row Unchanged. A
                ' later data-adapter update of dsShared will therefore not write this change back;
                ' it stays only in memory.
                rwM.AcceptChanges()
            Next


            Dim rwR_ As DataRow()
            rwR_ = dsShared.Tables("NNRICAMBI").Select("ri_codattp = " & lCodattpTEMP)
            For Each rwR In rwR_
                rwR.Item("ri_conferm") = "S"
                rwR.AcceptChanges()
            Next

            Execute(strSQL)
            UpdateOfferta = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Returns only a condition fragment, with no WHERE keyword or leading AND, for the caller to
    ''' use as a filter. For lCodlead 15 it starts " td_codlead = 15 AND td_codchia = 0 AND
    ''' td_codattp = 0". The open, unlinked checks match those in GetOfferte, with the lead added.
    ''' It does not touch the database.
    ''' </summary>
    Public Overridable Function GetQueryOfferteDaAgganciare(ByVal lCodlead As Integer) As String

        Try
            Return " td_codlead = " & lCodlead & " AND td_codchia = 0 AND td_codattp = 0" + _
                            " AND td_abband = 'N' AND td_annull = 'N' AND td_chiuso = 'N'"

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' stredOp_codlead arrives as text and goes through CLN__STD.NTSCInt before concatenation, so
    ''' the SQL compares le_codlead with a number. The result holds the lead's le_conto and
    ''' le_coddest.
    ''' </summary>
    Public Overridable Function GetLeads(ByVal strDitta As String, ByVal stredOp_codlead As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT le_conto, le_coddest FROM leads " + _
                    "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND le_codlead = " & CLN__STD.NTSCInt(stredOp_codlead)
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LEADS")
            GetLeads = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Proposes the lowest nnc_numcontr that covers article stredCodart and serial stredMatric on
    ''' stredDatchia. The contract must have status C, D or S and nnc_clifor 'F', and its renewal
    ''' must be in status 'C'. The renewal must start on or before the date and end on or after it.
    ''' The movement must start on or before the date and have a cancellation date on or after it,
    ''' or none.
    ''' </summary>
    Public Overridable Function PropostaIDContratto(ByVal strDitta As String, _
                                                ByVal stredDatchia As String, _
                                                ByVal stredCodart As String, _
                                                ByVal stredMatric As String, _
                                                ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim strTIPinizCONTR As String = ""
        Dim bProponiContrattiCostoCopiaNoRinnovo As Boolean

        Try
            ' GetSettingBus defaults to "0" here, so CBool gives False when the option has never
            ' been set.
            bProponiContrattiCostoCopiaNoRinnovo = CBool(GetSettingBus("BSCSGCHI", "OPZIONI", ".", "ProponiContrattiCostoCopiaNoRinnovo", "0", ".", "0"))

            If bProponiContrattiCostoCopiaNoRinnovo Then
                ' When the option is on, this OR is placed just before the closing parenthesis of
                ' both end-date tests, so it loosens only those tests and not the whole WHERE. For
                ' example, with date 10 March and a renewal that expired 1 February, the contract
                ' is excluded by default. With the option on, it is included if its type has
                ' tb_gescontat 'S'.
                strTIPinizCONTR = "OR tb_gescontat = 'S'"
            End If

            strSQL = "SELECT TOP 1 nnc_numcontr FROM nncontras " + _
                        "  INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr " + _
                        "  INNER JOIN nnmovctra ON nncontras.codditt = nnmovctra.codditt AND nncontras.nnc_numcontr = nnmovctra.nnr_numcontr " + _
                        "  INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc " + _
                        " WHERE nncontras.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                            "   AND nncontras.nnc_status IN ('C', 'D', 'S') " + _
                            "  AND nnrinnovi.nnr_datadec <= " + CLN__STD.CDataSQL(stredDatchia) + _
                            "   AND (nnrinnovi.nnr_datascad >= " + CLN__STD.CDataSQL(stredDatchia) + _
                            "     " + strTIPinizCONTR + ") " + _
                            "   AND nnrinnovi.nnr_statusp = 'C' " + _
                            "  AND nnmovctra.nnr_datiniz <= " + CLN__STD.CDataSQL(stredDatchia) + _
                            "   AND (nnmovctra.nnr_datdisd >= " + CLN__STD.CDataSQL(stredDatchia) + _
                            "     OR nnmovctra.nnr_datdisd IS NULL " + _
                            "     " + strTIPinizCONTR + ")" + _
                            "   AND nnr_codart = " + CLN__STD.CStrSQL(stredCodart) + _
                            "   AND nnmovctra.nnr_matric = " + CLN__STD.CStrSQL(stredMatric) + _
                            "   AND nnc_clifor = 'F'" + _
                        " ORDER BY nncontras.codditt, nncontras.nnc_numcontr"
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS")
            PropostaIDContratto = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Uses the same status and date rules as PropostaIDContratto, but filters on the customer
    ''' account lConto instead of nnc_clifor. It returns status, cancellation date, nnc_assbloc and
    ''' article as well as the number. The query has no ORDER BY, so when several contracts match,
    ''' which one TOP 1 returns is not fixed by the query.
    ''' </summary>
    Public Overridable Function PropostaIDContratto2(ByVal strDitta As String, _
                                                ByVal stredDatchia As String, _
                                                ByVal stredCodart As String, _
                                                ByVal stredMatric As String, _
                                                ByVal lConto As Integer, _
                                                ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim strTIPinizCONTR As String = ""
        Dim strTIPinizCONTR_2 As String = ""
        Dim bOk As Boolean

        Try
            ' bOk is reused for two settings; each read overwrites it before its own If, so the
            ' first setting does not leak into the second.
            bOk = CBool(GetSettingBus("BSCSGCHI", "OPZIONI", ".", "ProponiContrattiCostoCopiaNoRinnovo", "0", ".", "0"))

            If bOk Then
                strTIPinizCONTR = " OR tb_gescontat = 'S'"
            End If

            bOk = CBool(GetSettingBus("BSCSGCHI", "OPZIONI", ".", "SecondaPropostaContrattoFiltraArticolo", "0", ".", "0"))

            If bOk Then
                ' The article filter carries its own leading " AND" and is appended at the very
                ' end, after the serial condition. When the setting is off, the empty string
                ' leaves the query valid and any article on that serial qualifies.
                strTIPinizCONTR_2 = " AND nnr_codart = " + CLN__STD.CStrSQL(stredCodart)
            End If

            strSQL = "SELECT TOP 1 nnc_numcontr, nnc_status, nnc_datdisd, nnc_assbloc, nnr_codart FROM nncontras " & _
                        "  INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr " & _
                        "  INNER JOIN nnmovctra ON nncontras.codditt = nnmovctra.codditt AND nncontras.nnc_numcontr = nnmovctra.nnr_numcontr " & _
                        "  INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc " & _
                        " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            "   AND nncontras.nnc_status IN ('C', 'D', 'S') " & _
                            "  AND nncontras.nnc_conto = " & lConto & _
                            "   AND nnrinnovi.nnr_datadec <= " & CLN__STD.CDataSQL(stredDatchia) & _
                            "   AND (nnrinnovi.nnr_datascad >= " & CLN__STD.CDataSQL(stredDatchia) & _
                            " " & strTIPinizCONTR & ") " & _
                            "  AND nnrinnovi.nnr_statusp = 'C' " & _
                            "  AND nnmovctra.nnr_datiniz <= " & CLN__STD.CDataSQL(stredDatchia) & _
                            "   AND (nnmovctra.nnr_datdisd >= " & CLN__STD.CDataSQL(stredDatchia) & _
                            "     OR nnmovctra.nnr_datdisd IS NULL " & _
                            strTIPinizCONTR & ")" & _
                            "   AND nnmovctra.nnr_matric = " & CLN__STD.CStrSQL(stredMatric) & _
                            strTIPinizCONTR_2

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS")
            PropostaIDContratto2 = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Looser fallback than the other proposals: no date, article or serial tests. It takes any
    ''' contract for the account with status C, D or S and a renewal in status 'C'. The query has no
    ''' ORDER BY.
    ''' </summary>
    Public Overridable Function PropostaIDContratto3(ByVal strDitta As String, _
                                                      ByVal lConto As Integer, _
                                                      ByVal bConsideraCoddestPerNumcontr As Boolean, _
                                                      ByVal lCoddest As Integer, _
                                                      ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 nnc_numcontr FROM nncontras" &
                      " INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND" &
                      " nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr" &
                      " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) &
                      " AND nncontras.nnc_status IN ('C', 'D', 'S')" &
                      " AND nncontras.nnc_conto = " & lConto &
                      " AND nnrinnovi.nnr_statusp = 'C'"

            ' The destination filter applies only when the caller asks for it and lCoddest is
            ' non-zero. With lCoddest 0, every destination of the account qualifies even if the
            ' flag is True.
            If bConsideraCoddestPerNumcontr And lCoddest <> 0 Then
                strSQL = strSQL + " AND nncontras.nnc_coddest = " & lCoddest
            End If

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS")
            PropostaIDContratto3 = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Maps a contract number to the tabtchi row reached through the contract type: nnc_codnntc
    ''' leads to tabnntc, and tabnntc.tb_codtchi leads to tabtchi. If the type has no matching
    ''' tabtchi row, the inner join returns an empty table. The parentheses group the first join for
    ''' engines that need them.
    ''' </summary>
    Public Overridable Function PropostaIDContratto4(ByVal strDitta As String, _
                                                      ByVal stredNumcontr As String, _
                                                      ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tabtchi.tb_codtchi, tabtchi.tb_destchi" + _
                      " FROM (nncontras" + _
                      " INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND" + _
                      " nncontras.nnc_codnntc = tabnntc.tb_codnntc)" + _
                      " INNER JOIN tabtchi ON tabnntc.codditt = tabtchi.codditt AND" + _
                      " tabnntc.tb_codtchi = tabtchi.tb_codtchi" + _
                      " WHERE nncontras.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                      " AND nncontras.nnc_numcontr = " & CLN__STD.NTSCInt(stredNumcontr)
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS")
            PropostaIDContratto4 = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Uses the same joins and key as PropostaIDContratto4 and adds nnc_cup, nnc_cig and
    ''' nnc_riferimpa from the contract. Callers that also need those three fields can use this
    ''' instead.
    ''' </summary>
    Public Overridable Function GetNumContr(ByVal strDitta As String, _
                                            ByVal stredNumcontr As String, _
                                            ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tabtchi.tb_codtchi, tabtchi.tb_destchi, nncontras.nnc_cup, nncontras.nnc_cig, nncontras.nnc_riferimpa " +
                      " FROM (nncontras" + _
                      " INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND" + _
                      " nncontras.nnc_codnntc = tabnntc.tb_codnntc)" + _
                      " INNER JOIN tabtchi ON tabnntc.codditt = tabtchi.codditt AND" + _
                      " tabnntc.tb_codtchi = tabtchi.tb_codtchi" + _
                      " WHERE nncontras.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                      " AND nncontras.nnc_numcontr = " & CLN__STD.NTSCInt(stredNumcontr)
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS")
            GetNumContr = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Returns every column of the account's open prepaid rows (nnp_chiuso 'N') whose period
    ''' contains stredDatchia, counting both nnp_datastip and nnp_datascan as inside the period.
    ''' Rows are sorted by nnp_numprep, so the lowest number comes first.
    ''' </summary>
    Public Overridable Function PropostaPrepagato(ByVal strDitta As String, _
                                                    ByVal lConto As Integer, _
                                                    ByVal stredDatchia As String, _
                                                    ByVal bConsideraCoddestPerPrepag As Boolean, _
                                                    ByVal lCoddest As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM nnprepag" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnp_conto = " & lConto & _
                     " AND nnp_datastip <= " & CLN__STD.CDataSQL(stredDatchia) & _
                     " AND nnp_datascan >= " & CLN__STD.CDataSQL(stredDatchia) & _
                     " AND nnp_chiuso = 'N'"

            ' Same rule as in PropostaIDContratto3: the destination filter needs both the flag and
            ' a non-zero lCoddest.
            If bConsideraCoddestPerPrepag And lCoddest <> 0 Then
                strSQL = strSQL + " AND nnp_coddest = " & lCoddest
            End If
            ' ORDER BY is appended only after the optional destination condition, so that
            ' condition still lands inside the WHERE clause.
            strSQL = strSQL + " ORDER BY codditt, nnp_numprep"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNPREPAG")
            PropostaPrepagato = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Totals acd_quantfa as SommaOre and acd_valorefa as SommaValore over detail rows of type 'O'
    ''' with acd_tipoadde 'R'. The rows must belong to attconsc headers charged to the given prepaid
    ''' number whose ac_codchia exists in nnchiam. With no GROUP BY the result always has exactly
    ''' one row; when nothing matches, both sums are NULL, so callers see DBNull rather than zero.
    ''' </summary>
    Public Overridable Function PropostaPrepagato2(ByVal strDitta As String, _
                                                    ByVal strnnp_numprep As String, _
                                                    ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Sum(acd_quantfa) As SommaOre, Sum(acd_valorefa) As SommaValore FROM (attconscd" + _
                     " INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt AND attconscd.acd_codattc = attconsc.ac_codattc) " + _
                     "INNER JOIN nnchiam ON attconsc.codditt = nnchiam.codditt AND attconsc.ac_codchia = nnchiam.op_codchia" + _
                     " WHERE attconscd.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                     " AND attconscd.acd_tiporiga = 'O' AND attconscd.acd_tipoadde = 'R' " + _
                     "AND attconsc.ac_idprepag = " & CLN__STD.NTSCInt(strnnp_numprep)
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTCONSCD")
            PropostaPrepagato2 = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Reads the SLA code of the contract's type, but only when tabnntc.tb_codtsla is non-zero and
    ''' at least one of tb_ngioorebas, tb_ngiooremed or tb_ngioorealt is non-zero. Otherwise the
    ''' table is empty. CalcolaGiorniOre2 applies the same non-zero test to a code the caller
    ''' supplies.
    ''' </summary>
    Public Overridable Function CalcolaGiorniOre(ByVal strDitta As String, _
                                                  ByVal stredNumcontr As String, _
                                                  ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tabtsla.tb_codtsla" & _
                        " FROM (nncontras" & _
                        " INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND" & _
                        " nncontras.nnc_codnntc = tabnntc.tb_codnntc)" & _
                        " INNER JOIN tabtsla ON tabnntc.codditt = tabtsla.codditt AND" & _
                        " tabnntc.tb_codtsla = tabtsla.tb_codtsla" & _
                        " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND nncontras.nnc_numcontr = " & CLN__STD.NTSCInt(stredNumcontr) & _
                        " AND tabnntc.tb_codtsla <> 0 AND (tabtsla.tb_ngioorebas <> 0 OR tabtsla.tb_ngiooremed <> 0 OR tabtsla.tb_ngioorealt <> 0)"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABTSLA")
            CalcolaGiorniOre = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Checks whether SLA code nSLADefault exists for the company with at least one non-zero
    ''' tb_ngioore value. The code is returned if so, otherwise an empty table.
    ''' </summary>
    Public Overridable Function CalcolaGiorniOre2(ByVal strDitta As String, _
                                                    ByVal nSLADefault As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_codtsla FROM tabtsla" & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND tb_codtsla = " & nSLADefault & _
                        " AND (tb_ngioorebas <> 0 OR tb_ngiooremed <> 0 OR tb_ngioorealt <> 0)"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABTSLA")
            CalcolaGiorniOre2 = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


    ''' <summary>
    ''' Loads every column of SLA code nCodSLA without the non-zero tests of the two methods above,
    ''' so a code whose three values are all zero still comes back. A code that does not exist gives
    ''' an empty table.
    ''' </summary>
    Public Overridable Function CalcolaGiorniOre3(ByVal strDitta As String, _
                                                    ByVal nCodSLA As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM tabtsla" + _
                        " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                        " AND tb_codtsla = " & nCodSLA

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABTSLA")
            CalcolaGiorniOre3 = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


End Class
