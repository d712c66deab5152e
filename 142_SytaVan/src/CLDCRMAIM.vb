' Builds and runs the SQL behind a mass fax/e-mail send, as the subject text written into new
' activities says. It reads tabmaim definitions with their descriptions, their maimall rows, and
' the recipient rows of a selection list (listsel) drawn from anagra or leads, optionally widened
' with organig contacts, orgaruoli roles and anaext data. It also writes opportun, cract and
' cractopp rows and updates existing cract rows. Every query goes through the inherited
' OpenRecordset or Execute on CLE__APP.DBTIPO.DBAZI. A Boolean method either returns True or
' throws an NTSException that carries the SQL text being run.
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Inherits OpenRecordset, Execute, GetSettingBus, DataGMT and oApp from CLD__BASE. Every method is
''' Overridable, so a derived class can replace single queries and keep the rest.
''' </summary>
Public Class CLDCRMAIM
    Inherits CLD__BASE

#Region " Metodi "
    ''' <summary>
    ''' Loads every tabmaim row of company strDitta into ds, under the table name "TABMAIM". The
    ''' company key is the only filter, so the caller gets all definitions and picks among them
    ''' itself.
    ''' </summary>
    Public Overridable Function GetTabmaim(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""


        Try
            ' Each LEFT JOIN brings one description column under an xx_ alias, so a definition
            ' whose code has no match in the lookup table still comes back, with a NULL
            ' description. The two '' columns are constants that give the result set those column
            ' names without reading any table. The joins are nested in parentheses one level per
            ' join, so a new join needs one more opening parenthesis at the front.
            strSQL = "SELECT tabmaim.*, " & _
                        " '' as xx_opnomeinc, " & _
                        "tabcamp.tb_descamp as xx_opcodcamp, " & _
                        "artico.ar_descr as xx_opcodart, " & _
                        "tabtopp.tb_destopp as xx_opcodtopp, " & _
                        "tabperv.tb_desperv as xx_opcodperv, " & _
                        "tabtaco.tb_destaco as xx_cacodtaco, " & _
                        "'' as xx_capopincpr, " & _
                        "tabruaz.tb_desruaz as xx_codruaz, " & _
                        "tablsel.tb_deslsel as xx_codlsel " & _
                        "FROM ((((((tabmaim  " & _
                        "LEFT JOIN tabcamp ON tabmaim.codditt = tabcamp.codditt AND tabmaim.tb_opcodcamp = tabcamp.tb_codcamp) " & _
                        "LEFT JOIN artico ON tabmaim.codditt = artico.codditt AND tabmaim.tb_opcodart = artico.ar_codart) " & _
                        "LEFT JOIN tabtopp ON tabmaim.codditt = tabtopp.codditt AND tabmaim.tb_opcodtopp = tabtopp.tb_codtopp) " & _
                        "LEFT JOIN tabperv ON tabmaim.codditt = tabperv.codditt AND tabmaim.tb_opcodperv = tabperv.tb_codperv) " & _
                        "LEFT JOIN tabtaco ON tabmaim.codditt = tabtaco.codditt AND tabmaim.tb_cacodtaco = tabtaco.tb_codtaco) " & _
                        "LEFT JOIN tabruaz ON tabmaim.tb_codruaz = tabruaz.tb_codruaz) " & _
                        "LEFT JOIN tablsel ON tabmaim.codditt = tablsel.codditt AND tabmaim.tb_codlsel = tablsel.tb_codlsel " & _
                        "WHERE tabmaim.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' The "TABMAIM" argument names the table inside the returned DataSet, and callers
            ' reach it by that name.
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABMAIM", Nothing, Nothing)

            Return True
        Catch ex As Exception
            ' Every method in the class uses this same pattern. GestError gets the exception, this
            ' object and the SQL text, and builds the message for the NTSException, so the failing
            ' statement travels with the error. When the method returns normally it has returned
            ' True.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DCRMAIM_TABMAIM_GET
        End Try
    End Function

    ''' <summary>
    ''' Returns the maimall rows that belong to definition nCodmaim of company strDitta. The rows
    ''' are sorted by ma_riga, so their order is stable for anyone who processes them in sequence.
    ''' </summary>
    Public Overridable Function GetMaimall(ByVal strDitta As String, ByVal nCodmaim As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""


        Try
            ' The INNER JOIN to tabmaim means maimall rows appear only while their parent
            ' definition still exists. The constant xx_nomedoc column is added to every row.
            ' nCodmaim is an Integer, so its ToString text goes into the SQL unquoted.
            strSQL = "SELECT maimall.*, " & _
                        "'' as xx_nomedoc " & _
                        "FROM maimall " & _
                        "INNER JOIN tabmaim ON maimall.codditt = tabmaim.codditt AND maimall.ma_codmaim = tabmaim.tb_codmaim " & _
                        " WHERE tabmaim.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND tabmaim.tb_codmaim = " & nCodmaim.ToString() & _
                        " ORDER BY maimall.ma_riga"

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "MAIMALL", Nothing, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DCRMAIM_TABMAIM_GET
        End Try
    End Function

    ''' <summary>
    ''' Deletes maimall rows whose ma_codmaim no longer matches any tb_codmaim. Calling it after
    ''' definitions are removed clears the detail rows they leave behind. The statement runs alone
    ''' and returns True once Execute completes.
    ''' </summary>
    Public Overridable Function CalcellaMaimall() As Boolean

        Dim strSQL As String = ""


        Try
            ' Neither the outer DELETE nor the subquery filters on codditt. A row stays if its
            ' code exists in tabmaim under any company.
            strSQL = "DELETE FROM maimall WHERE ma_codmaim NOT IN (SELECT tb_codmaim FROM tabmaim)"
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DCRMAIM_TABMAIM_GET
        End Try
    End Function


    ''' <summary>
    ''' Creates a new CRM activity with status 'E' and its matching cractopp row, both keyed by the
    ''' caller-supplied lcod. The method does not generate the key, so lcod must already be unique
    ''' in cract. The planned date and time come from strDtElabMaim. The execution date, the
    ''' execution time and the last-update stamp come from the current clock.
    ''' </summary>
    Public Overridable Function InsertCract(ByVal strDitta As String, ByVal lcod As Integer, ByVal lCodlead As Integer, ByVal lSharecodoppo As Integer, ByVal nCodtaco As Integer, ByVal lElseCodorgaOperat As Integer, ByVal strOp_opnomeinc As String, ByVal strDtElabMaim As String) As Boolean
        Dim strSQL As String = ""
        Dim nCodcamp As Integer
        Dim dtb As New DataTable
        Try
            ' When an opportunity code is given, its op_codcamp is copied into the activity's
            ' ca_codcamp. If lSharecodoppo is zero or negative, or no opportun row matches,
            ' nCodcamp keeps its default of 0. Because of this lookup, inserting the opportunity
            ' before the activity is what carries its campaign across.
            If lSharecodoppo > 0 Then
                strSQL = "SELECT op_codcamp " & _
                            "FROM opportun " & _
                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND op_codoppo = " & lSharecodoppo
                dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dtb.Rows.Count > 0 Then
                    nCodcamp = CLN__STD.NTSCInt(dtb.Rows(0).Item("op_codcamp"))
                End If
            End If


            ' The values follow the column list by position, 39 of each, so adding a column means
            ' adding a value at the same place. Time fields are built as a two-digit "hh,mm"
            ' string: at 9:05 this gives "09,05". That string goes through NTSCDec and then
            ' ConvOra60Ora100 with oApp.NDecSuTempiDiba decimals. If strOp_opnomeinc is blank
            ' after Trim, ca_opnomeinc falls back to the current user's name. If strOp_opnomeinc
            ' is Nothing, Trim throws and the error comes back as an NTSException.
            strSQL = "INSERT INTO CRACT " & _
                    "(codditt, ca_codcrac, ca_codlead, ca_codoppo, ca_oggetto, ca_codtaco, ca_codsatc, ca_status, ca_opinc, ca_note, ca_modoppo, ca_ultagg, ca_opnome, ca_dataes, ca_oraes, ca_tempes, ca_libstr1, ca_libint1, ca_dataprev, ca_oraprev, ca_opincpr, " & _
                    "ca_luogo, ca_altrep, ca_opincpr2, ca_opincpr3, ca_opincpr4, ca_persona, ca_opinc2, ca_opinc3, ca_opinc4, ca_temppr, ca_servdtua, ca_servdeleted, ca_clircodcprov, ca_clirdeleted, ca_clirupdated, ca_clirdtua, ca_opnomeinc, ca_codcamp)" & _
                    " VALUES " & _
                    "(" & CLN__STD.CStrSQL(strDitta) & _
                    ", " & lcod & _
                    ", " & lCodlead & _
                    ", " & lSharecodoppo & _
                    "," & CLN__STD.CStrSQL("Invio automatico da invio massivo fax/email") & _
                    ", " & nCodtaco & _
                    ", 0, 'E', " & lElseCodorgaOperat & _
                    ", Null" & _
                    ",  ' ', " & CLN__STD.CDataOraSQL(Now()) & _
                    ", " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                    ", " & CLN__STD.CDataSQL(Now) & _
                    ", " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(Right("0" & Hour(CLN__STD.NTSCDate(Now())), 2) & "," & Right("0" & Minute(CLN__STD.NTSCDate(Now())), 2)), oApp.NDecSuTempiDiba)) & _
                    ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(0)) & _
                    ", " & CLN__STD.CStrSQL("") & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(strDtElabMaim)) & _
                    ", " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(Right("0" & Hour(CLN__STD.NTSCDate(strDtElabMaim)), 2) & "," & Right("0" & Minute(CLN__STD.NTSCDate(strDtElabMaim)), 2)), oApp.NDecSuTempiDiba)) & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.CStrSQL("") & _
                    ", " & CLN__STD.CStrSQL("") & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.CStrSQL("...") & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.NTSCInt(0) & _
                    ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(0)) & _
                    ", " & CLN__STD.CDataOraSQL(DataGMT()) & _
                    ", " & CLN__STD.CStrSQL("N") & _
                    ", " & 0 & _
                    ", " & CLN__STD.CStrSQL("N") & _
                    ", " & CLN__STD.CStrSQL("N") & _
                    ", " & CLN__STD.CDataOraSQL(CLN__STD.IntSetDate("01/01/1900")) & _
                    ", " & CLN__STD.CStrSQL(IIf(strOp_opnomeinc.Trim() = "", oApp.User.Nome, strOp_opnomeinc)) & _
                    ", " & nCodcamp & _
                    ")"
            ' The cract row is written first. The cractopp insert below reuses its ca_codcrac
            ' value (lcod) as cap_codcrac.
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Adds the per-operator row for the same activity, with status 'E' like its parent.
            ' cap_opcrmincpr gets the same name-or-current-user choice used for ca_opnomeinc.
            ' cap_dataes and cap_oraes come from the current clock, so they match the execution
            ' stamp written to cract only when both statements run within the same minute.
            strSQL = "INSERT INTO cractopp (codditt, cap_codcrac, cap_opcrmincpr, cap_status, cap_dataes, " & _
                      " cap_oraes, cap_tempes, cap_note) VALUES (" & _
                      CLN__STD.CStrSQL(strDitta) & _
                      ", " & lcod & _
                      ", " & CLN__STD.CStrSQL(IIf(strOp_opnomeinc.Trim() = "", oApp.User.Nome, strOp_opnomeinc)) & _
                      ",  'E', " & CLN__STD.CDataSQL(Now) & _
                      ", " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(Right("0" & Hour(Now()), 2) & "," & Right("0" & Minute(Now()), 2)), oApp.NDecSuTempiDiba)) & _
                      ",  0, NULL)"
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            ' The error path is the same as in the other methods. Because of the two separate
            ' Execute calls, a failure in the second insert can leave the cract row already
            ' written.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_ADD
        End Try
    End Function

    ''' <summary>
    ''' Creates a new activity with status 'D' and its cractopp row. The subject, type, planned
    ''' date, planned time (converted with ConvOra60Ora100), the responsible code and the person
    ''' text are all supplied by the caller. Unlike InsertCract, no ca_dataes value is written, and
    ''' the execution time and duration are 0. The primary key is again the caller's lcod.
    ''' </summary>
    Public Overridable Function InsertIntoCract(ByVal strDitta As String, ByVal lcod As Integer, ByVal lCodlead As Integer, ByVal lCodoppo As Integer, ByVal strStawCa_Oggetto As String, ByVal nStawCa_Codtaco As Integer, ByVal strStawCa_Dataperv As String, ByVal dStawCa_Oraprev As Decimal, ByVal lStawCa_Opincpr As Integer, ByVal strPersona As String, ByRef nRecordsAffected As Integer, ByVal strOp_opnomeinc As String, ByVal strDtElabMaim As String) As Boolean
        Dim strSQL As String = ""
        Dim nCodcamp As Integer = 0
        Dim dta As DataTable = Nothing
        Try
            ' This campaign lookup works the same way as the one in InsertCract: nCodcamp stays 0
            ' unless lCodoppo is positive and its opportun row exists.
            If lCodoppo > 0 Then
                strSQL = "SELECT op_codcamp " & _
                                  "FROM opportun " & _
                                  " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                  " AND op_codoppo = " & lCodoppo
                dta = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dta.Rows.Count > 0 Then
                    nCodcamp = CLN__STD.NTSCInt(dta.Rows(0).Item("op_codcamp"))
                End If
            End If

            ' The 38 values line up with the 38 columns by position. ca_opinc is written as 0
            ' here, where InsertCract writes an operator code. strStawCa_Dataperv goes straight to
            ' CDataSQL without NTSCDate, so its format must suit CDataSQL. The fixed date literal
            ' fills ca_clirdtua, the same as in InsertCract.
            strSQL = "INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_codoppo, ca_oggetto, ca_codtaco, ca_codsatc, ca_status, " & _
                        "ca_opinc, ca_note, ca_modoppo, ca_ultagg, ca_opnome, ca_oraes, ca_tempes, ca_libstr1, ca_libint1, ca_dataprev, " & _
                        "ca_oraprev, ca_opincpr, ca_luogo, ca_altrep, ca_opincpr2, ca_opincpr3, ca_opincpr4, ca_persona, ca_servdtua, " & _
                        "ca_servdeleted, ca_clircodcprov, ca_clirdeleted, ca_clirupdated, ca_clirdtua, ca_opinc2, ca_opinc3, ca_opinc4, " & _
                        "ca_temppr, ca_opnomeinc, ca_codcamp) VALUES " & _
                        "(" & CLN__STD.CStrSQL(strDitta) & _
                          ", " & lcod & _
                          ", " & lCodlead & _
                          ", " & lCodoppo & _
                          ", " & CLN__STD.CStrSQL(strStawCa_Oggetto) & _
                          ", " & nStawCa_Codtaco & _
                          ", 0, 'D', 0, NULL, ' '" & _
                          ", " & CLN__STD.CDataOraSQL(Now) & _
                          ", " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                          ",0, 0, NULL, 0, " & CLN__STD.CDataSQL(strStawCa_Dataperv) & _
                          ", " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(dStawCa_Oraprev, oApp.NDecSuTempiDiba)) & _
                          ", " & lStawCa_Opincpr & _
                            ", NULL, NULL, 0, 0, 0, " & _
                            CLN__STD.CStrSQL(strPersona) & _
                            ", " & CLN__STD.CDataOraSQL(DataGMT()) & _
                            ", 'N', 0, 'N', 'N', " & _
                            CLN__STD.CDataOraSQL(CLN__STD.IntSetDate("01/01/1900")) & _
                            ", 0, 0, 0, 0, " & _
                          CLN__STD.CStrSQL(IIf(strOp_opnomeinc.Trim() = "", oApp.User.Nome, strOp_opnomeinc)) & _
                          ", " & nCodcamp & _
                          ")"


            ' nRecordsAffected gets the Execute result for the cract insert, but the next
            ' statement overwrites it.
            nRecordsAffected = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The cractopp row copies status 'D' and the operator choice from the activity.
            ' cap_dataes is absent from the column list, and the execution time and duration are
            ' 0.
            strSQL = "INSERT INTO cractopp (codditt, cap_codcrac, cap_opcrmincpr, cap_status, cap_oraes, cap_tempes, cap_note) VALUES " & _
                      "(" & CLN__STD.CStrSQL(strDitta) & _
                      ", " & lcod & _
                      ", " & CLN__STD.CStrSQL(IIf(strOp_opnomeinc.Trim() = "", oApp.User.Nome, strOp_opnomeinc)) & _
                      ",  'D', 0, 0, NULL)"
            ' After this line nRecordsAffected reports only the cractopp insert, so callers see
            ' the count of the second statement.
            nRecordsAffected = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_ADD
        End Try
    End Function

    ''' <summary>
    ''' Inserts an opportunity with status 'D', using the caller's lcod as op_codoppo and the
    ''' caller's lead, subject, article, operator, codes and campaign. op_datopp is today's date and
    ''' op_ultagg is the current date and time. The agent codes, partner codes and op_conseg are
    ''' zeroed. op_datchiu is left NULL, so the opportunity is created open. nRecordsAffected
    ''' returns what Execute reports for this single statement.
    ''' </summary>
    Public Overridable Function InsertIntoOpportun(ByVal strDitta As String, ByVal lcod As Integer, ByVal lCodlead As Integer, ByVal strStawOp_Oggetto As String, ByVal strStawOp_Codart As String, ByVal lStawOp_Opinc As Integer, ByVal nStawOp_Codperv As Integer, ByVal nStawOp_Codtopp As Integer, ByVal nStawOp_Codcamp As Integer, ByRef nRecordsAffected As Integer, ByVal strOp_opnomeinc As String) As Boolean

        Dim strSQL As String = ""

        Try
            ' The 30 values match the 30 columns by position. op_clirdtua gets the fixed date
            ' through CDataSQL, while the cract inserts use CDataOraSQL for the same kind of
            ' field. The ca_opnomeinc fallback rule applies to op_opnomeinc too: blank after Trim
            ' means the current user's name.
            strSQL = "INSERT INTO opportun " & _
                        "(codditt, op_codoppo, op_codlead, op_oggetto, op_codart, op_status, op_opinc, op_note, op_codperv, op_codtopp, op_codmsos, op_ultagg, op_opnome, op_conseg, " & _
                        "op_agente, op_agente2, op_libstr1, op_libint1, op_codcptr, op_codpartn, op_datopp, op_servdtua, op_servdeleted, op_clircodoprov, op_clirdeleted, " & _
                        "op_clirupdated, op_clirdtua, op_datchiu, op_codcamp, op_opnomeinc) " & _
                        "VALUES " & _
                        "(" & CLN__STD.CStrSQL(strDitta) & _
                          ", " & lcod & _
                          ", " & lCodlead & _
                          ", " & CLN__STD.CStrSQL(strStawOp_Oggetto) & _
                          ", " & CLN__STD.CStrSQL(strStawOp_Codart) & _
                          ", 'D', " & lStawOp_Opinc & _
                          ", NULL, " & nStawOp_Codperv & _
                          ", " & nStawOp_Codtopp & _
                          ", 0, " & CLN__STD.CDataOraSQL(Now) & _
                          ", " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                          ", 0, 0, 0, NULL, 0, 0, 0, " & _
                          CLN__STD.CDataSQL(Now) & _
                          ", " & CLN__STD.CDataOraSQL(DataGMT()) & _
                            ", 'N', 0, 'N', 'N', " & _
                            CLN__STD.CDataSQL(CLN__STD.IntSetDate("01/01/1900")) & _
                            ", NULL, " & nStawOp_Codcamp & _
                          ", " & CLN__STD.CStrSQL(IIf(strOp_opnomeinc.Trim() = "", oApp.User.Nome, strOp_opnomeinc)) & _
                          ")"

            ' Nothing here checks for an existing op_codoppo. A duplicate key surfaces as a
            ' database error wrapped in NTSException.
            nRecordsAffected = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_ADD
        End Try
    End Function

    ''' <summary>
    ''' Marks an existing activity as done: status 'E', operator lElseCodorgaOperat, the current
    ''' user as ca_opnome, and today's date and time as the execution stamp. These are the same
    ''' fields InsertCract fills for a new 'E' row, so both paths leave an activity looking alike.
    ''' Only the row with lCodcrac in company strDitta is touched. A missing row updates nothing and
    ''' still returns True.
    ''' </summary>
    Public Overridable Function UpdateCract(ByVal strDitta As String, ByVal lElseCodorgaOperat As Integer, ByVal lCodcrac As Integer) As Boolean
        Dim strSQL As String = ""
        Try

            ' The hour and minute are padded with "00" and the last two characters kept, so 7 and
            ' 3 become "07" and "03", giving "07,03". For values from 0 to 59 this matches the
            ' single "0" padding used in the insert methods.
            strSQL = "UPDATE CRACT SET  ca_status = 'E', ca_opinc = " & lElseCodorgaOperat & _
                    ", ca_ultagg = " & CLN__STD.CDataOraSQL(Now()) & _
                    ", ca_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                    ", ca_dataes = " & CLN__STD.CDataSQL(Now()) & _
                    ", ca_oraes = " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(Right("00" & CLN__STD.NTSCStr(Hour(Now())), 2) & "," & Right("00" & CLN__STD.NTSCStr(Minute(Now())), 2)), oApp.NDecSuTempiDiba)) & _
                    ", ca_servdtua = " & CLN__STD.CDataOraSQL(DataGMT()) & _
                    "  WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ca_codcrac = " & lCodcrac
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_UPDATE
        End Try
    End Function

    ''' <summary>
    ''' Reads the anaext rows for one recipient row dtr. For type "C" it uses the an_conto column
    ''' with ax_tipork 'C'. For type "L" it uses le_codlead with ax_tipork 'L'. Each branch runs
    ''' only when its matching flag is on. dtr must hold the column for whichever branch applies, or
    ''' the Item lookup throws.
    ''' </summary>
    Public Overridable Function GetAnaext(ByVal strDitta As String, ByVal strElseTipocl As String, ByVal bGestAnaExtAnagra As Boolean, ByVal bGestAnaExtLeads As Boolean, ByVal dtr As DataRow, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            ' VB's And evaluates both sides, but it only compares a string with a Boolean here, so
            ' nothing beyond the flag test is evaluated.
            If strElseTipocl = "C" And bGestAnaExtAnagra Then
                'Diamo per scontato che occorra sempre mettere il tipo CLIENTE per la gestione della anagrafica estesa
                strSQL = "SELECT * FROM anaext" & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND ax_conto = " & CLN__STD.NTSCInt(dtr.Item("an_conto")) & _
                        " AND ax_tipork = 'C'"
            End If

            ' The two tests look for different letters, so at most one of the two queries is
            ' built.
            If strElseTipocl = "L" And bGestAnaExtLeads Then
                strSQL = "SELECT * FROM anaext" & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND ax_codlead = " & CLN__STD.NTSCInt(dtr.Item("le_codlead")) & _
                        " AND ax_tipork = 'L'"
            End If

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAEXT", Nothing, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function

    ''' <summary>
    ''' Returns the recipient table for selection list strCodLSel. When bStawckRuolodest is False,
    ''' the caller's strSQL is used as it stands. Otherwise the query is rebuilt from customers
    ''' (strElseTipocl "C") or leads (any other value). bStawckDestconruolo picks between listing
    ''' only organig contacts and a UNION that also lists recipients with no matching contact.
    ''' strStawCodruolo "*" turns off the role filter. Extra select text, the extended-data flags
    ''' and the multiple-roles setting change the query further. The finished table gets seven extra
    ''' xx_ columns.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByVal bStawckRuolodest As Boolean, ByVal bStawckDestconruolo As Boolean, ByVal strElseTipocl As String, ByVal bGestAnaExtAnagra As Boolean, ByVal bGestAnaExtLeads As Boolean, ByVal strCodLSel As String, ByVal strStawCodruolo As String, ByRef dttOut As DataTable) As Boolean

        Dim nRow = 0

        Dim bAttivaRuoliMultipli As Boolean
        Dim strSQLAnagra, strSQLLeads, strSQLAnagraW, strSQLLeadsW As String

        Try

            ' The company setting decides whether orgaruoli is joined and searched as a second
            ' source of roles. Its default text "0" converts through CBool to False, so the
            ' single-role filters are used unless the setting is on.
            bAttivaRuoliMultipli = CBool(GetSettingBus("OPZIONI", ".", ".", "AttivaRuoliMultipli", "0", ".", "0"))

            ' Turning the list code into integer text lets it be placed unquoted into the listsel
            ' join and the IN subqueries below.
            strCodLSel = CLN__STD.NTSCInt(strCodLSel).ToString()

            ' Only this block rewrites strSQL. When the flag is False, the caller's own query
            ' flows unchanged to the strSelectEx step and to OpenRecordset.
            If bStawckRuolodest Then
                ' This branch returns one row per organig contact, because anagra or leads is
                ' INNER JOINed to organig. Accounts or leads with no contact row are left out
                ' entirely.
                If bStawckDestconruolo Then
                    If strElseTipocl = "C" Then
                        ' og_usaem is returned under the name an_usaem, so the e-mail flag comes
                        ' from the contact rather than the account. anagra_1 and anagra_2 are the
                        ' anagra rows that the two agents' tb_codforn point to. anaext.* sits in
                        ' the middle of the list when enabled.
                        strSQL = "SELECT anagra.an_conto, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, " & _
                                "anagra.an_prov, anagra.an_stato, anagra.an_telef, anagra.an_faxtlx, anagra.an_email, anagra.an_website, " & _
                                "anagra.an_blocco, anagra.an_gcons, anagra.an_codfis, anagra.an_pariva, anagra.an_contatt, anagra.an_zona, " & _
                                "anagra.an_categ, anagra.an_codpag, anagra.an_valuta, anagra.an_agente, anagra.an_agente2, anagra.an_banc1, " & _
                                "anagra.an_banc2, anagra.an_abi, anagra.an_cab, anagra.an_rifriba, anagra.an_datdic, anagra.an_numdic, " & _
                                "anagra.an_note, anagra.an_note2, anagra.an_fido, anagra.an_datdicp, anagra.an_numdicp, anagra.an_maxdic, " & _
                                "anagra.an_scaddic, anagra.an_rating, anagra.an_dtaper, anagra.an_ultagg, anagra.an_stato, organig.og_usaem As an_usaem, anagra.an_privacy, anagra.an_codnscol," & CLN__STD.NTSCStr(IIf(bGestAnaExtAnagra, " anaext.*,", "")) & _
                                " tabzone.tb_deszone, " & _
                                "tabcate.tb_descate, tabpaga.tb_despaga, tabvalu.tb_desvalu, tabstat.tb_desstat, tabcage.tb_descage, " & _
                                "tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, " & _
                                "anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, " & _
                                "anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, " & _
                                "anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, " & _
                                "anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, " & _
                                "anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, " & _
                                "anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, " & _
                                "anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, " & _
                                "anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, " & _
                                "anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, " & _
                                "tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, " & _
                                "organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, " & _
                                "organig.og_descont As og_descont, organig.og_descont2 As og_descont2, " & _
                                "organig.og_titolo As og_titolo, organig.og_progr, lse_ogprogr " & _
                                " FROM"

                        ' The parentheses close one join each up to tabstat, and the anagra_1 and
                        ' listsel joins follow without a closing parenthesis. The listsel LEFT
                        ' JOIN fetches this account's entry in the chosen list, so that
                        ' lse_ogprogr is available to the role filter. The IN clause further down
                        ' does the actual limiting to list members.
                        strSQLAnagra = " ((((((((((anagra INNER JOIN organig ON anagra.codditt = organig.codditt AND anagra.an_conto = organig.og_conto) " & _
                                    "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt AND tabcont.tb_codcont = organig.og_codcont) " & _
                                    "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt AND anagra.an_zona = tabzone.tb_codzone) " & _
                                    "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate) " & _
                                    "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) " & _
                                    "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage) " & _
                                    "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu) " & _
                                    "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt AND anagra.an_agente2 = tabcage_1.tb_codcage) " & _
                                    "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                    "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) " & _
                                    "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto " & _
                                    "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = anagra.codditt AND listsel.lse_conto = anagra.an_conto "

                        ' The existing join text is wrapped in one more pair of parentheses before
                        ' anaext is added. The match uses an_tipo against ax_tipork, so only
                        ' extended rows of the account's own type attach.
                        If bGestAnaExtAnagra Then
                            ' Diamo per scontato che occorra sempre mettere il tipo CLIENTE per la gestione della anagrafica estesa
                            strSQLAnagra = " (" & strSQLAnagra & ") LEFT JOIN anaext ON anagra.codditt = anaext.codditt AND anagra.an_conto = anaext.ax_conto AND anagra.an_tipo = anaext.ax_tipork"
                        End If

                        ' orgaruoli is joined by og_progr. A contact with several extra roles can
                        ' therefore appear on several rows before filtering.
                        If bAttivaRuoliMultipli Then
                            strSQLAnagra = strSQLAnagra & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
                        End If


                        strSQL = strSQL & strSQLAnagra & " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta)

                        ' A contact passes if it holds the role, either in organig or, with
                        ' multiple roles, in orgaruoli. It also passes if its list entry has a
                        ' nonzero lse_ogprogr. When the listsel join finds no entry, lse_ogprogr
                        ' is NULL, the comparison is not true, and only the role test counts.
                        If strStawCodruolo <> "*" Then
                            If bAttivaRuoliMultipli Then
                                strSQL = strSQL & " AND ((organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & ") OR lse_ogprogr <> 0) "
                            Else
                                strSQL = strSQL & " AND (organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR lse_ogprogr <> 0)"
                            End If
                        End If

                        ' This restricts the result to accounts that are members of the list in
                        ' this company. It applies whether or not a role was given.
                        strSQL = strSQL & " AND anagra.an_conto IN (SELECT lse_conto FROM listsel WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ")"

                    Else
                        ' This is the lead counterpart of the customer query: le_usaem again comes
                        ' from organig. It adds the destination name, channel, partner, source and
                        ' language descriptions that the leads joins supply.
                        strSQL = "SELECT leads.le_codlead, leads.le_titolo, leads.le_descr1, leads.le_descr2, leads.le_indir, " & _
                                         "leads.le_cap, leads.le_citta, leads.le_prov, leads.le_stato, leads.le_codfis, " & _
                                         "leads.le_pariva, leads.le_opinc, leads.le_siglaric, leads.le_telef, leads.le_faxtlx, " & _
                                         "leads.le_cell, leads.le_email, organig.og_usaem As le_usaem, leads.le_contatt, leads.le_status, " & _
                                         "leads.le_conto, leads.le_coddest, leads.le_zona, leads.le_categ, leads.le_agente, " & _
                                         "leads.le_agente2, leads.le_codcana, leads.le_codcptr, leads.le_codpartn, leads.le_codperv, " & _
                                         "leads.le_codling, leads.le_note, leads.le_abi, leads.le_banc1, leads.le_cab, leads.le_banc2, " & _
                                         "leads.le_listino, leads.le_clascon, leads.le_website, leads.le_webuid, leads.le_webpwd, " & _
                                         "leads.le_note2, leads.le_ultagg, leads.le_opnome," & CLN__STD.NTSCStr(IIf(bGestAnaExtLeads, " anaext.*,", "")) & _
                                         " tabzone.tb_deszone, tabcate.tb_descate, tabstat.tb_desstat, tabcage.tb_descage, " & _
                                         "tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, " & _
                                         "anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, " & _
                                         "anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, " & _
                                         "anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, " & _
                                         "anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, " & _
                                         "anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, " & _
                                         "anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, " & _
                                         "anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, " & _
                                         "anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, " & _
                                         "anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, " & _
                                         "anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, " & _
                                         "anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, " & _
                                         "anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, " & _
                                         "tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, " & _
                                         "organig.og_sede as og_sede, organig.og_divis as og_divis, " & _
                                         "organig.og_rep as og_rep, organig.og_telef as og_telef, " & _
                                         "organig.og_fax as og_fax, organig.og_email as og_email, " & _
                                         "organig.og_descont As og_descont, organig.og_descont2 As og_descont2, " & _
                                         "organig.og_titolo As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, " & _
                                         "tb_desperv, tb_desling, organig.og_progr, lse_ogprogr " & _
                                                 "FROM"

                        ' Fifteen opening parentheses pair with the fifteen joins from organig to
                        ' tabperv. Each later join is appended without a parenthesis. The plain
                        ' anagra alias is the customer account linked through le_conto, and
                        ' destdiv is matched on that account plus le_coddest.
                        strSQLLeads = " (((((((((((((((leads INNER JOIN organig ON leads.codditt = organig.codditt " & _
                                     "AND leads.le_codlead = organig.og_codlead) LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                     "AND tabcont.tb_codcont = organig.og_codcont) LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                     "AND leads.le_zona = tabzone.tb_codzone) LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                     "AND leads.le_categ = tabcate.tb_codcate) LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                     "AND leads.le_agente = tabcage.tb_codcage) LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                     "AND leads.le_agente2 = tabcage_1.tb_codcage) LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                     "AND tabcage_1.tb_codforn = anagra_2.an_conto) LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                     "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                     "LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto) " & _
                                     "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                     "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana) " & _
                                     "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                     "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt AND leads.le_codpartn = anagra_3.an_conto) " & _
                                     "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv) " & _
                                     "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling " & _
                                     "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = leads.codditt AND listsel.lse_codlead = leads.le_codlead"

                        ' The anaext join matches on ax_codlead only, without a type column,
                        ' unlike the customer version.
                        If bGestAnaExtLeads Then
                            strSQLLeads = "(" & strSQLLeads & ") LEFT JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead"
                        End If

                        If bAttivaRuoliMultipli Then
                            strSQLLeads = strSQLLeads & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
                        End If

                        ' The WHERE clause limits rows to the company. The role and list
                        ' conditions below are ANDed on in the same order as in the customer
                        ' branch.
                        strSQL = strSQL & strSQLLeads & " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta)

                        ' The role test here is the same one used in the customer branch, applied
                        ' to leads contacts.
                        If strStawCodruolo <> "*" Then
                            If bAttivaRuoliMultipli Then
                                strSQL = strSQL & " AND ((organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & ") OR lse_ogprogr <> 0)"
                            Else
                                strSQL = strSQL & " AND (organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR lse_ogprogr <> 0)"
                            End If
                        End If

                        ' The result is limited to leads that are members of the chosen list,
                        ' through lse_codlead.
                        strSQL = strSQL & " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ")"
                    End If
                Else
                    ' The rows come from two halves joined by UNION. The first half returns
                    ' accounts that have no organig contact with the role (with "*", no contact at
                    ' all), using anagra's own data in the og_ columns. The second half returns
                    ' the contacts that do have the role. For example, with role R, account 100
                    ' has a contact holding R and appears once, through that contact. Account 200
                    ' has contacts but none with R, so it appears once with its own data.
                    If strElseTipocl = "C" Then

                        ' an_contatt stands in for both tb_descont and og_divis, and an_telef,
                        ' an_faxtlx and an_email fill the contact phone, fax and e-mail fields.
                        ' og_progr is NULL. The second half must list its columns in the same
                        ' order, since UNION matches them by position. anaext.* comes last in both
                        ' halves.
                        strSQL = "SELECT anagra.an_conto, anagra.an_tipo, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, " & _
                                        "anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_codfis, anagra.an_pariva, " & _
                                        "anagra.an_controp, anagra.an_telef, anagra.an_faxtlx, anagra.an_contatt, anagra.an_zona, " & _
                                        "anagra.an_categ, anagra.an_codese, anagra.an_codpag, anagra.an_scont1, anagra.an_scont2, " & _
                                        "anagra.an_agente, anagra.an_banc1, anagra.an_banc2, anagra.an_abi, anagra.an_cab, " & _
                                        "anagra.an_rifriba, anagra.an_numdic, anagra.an_datdic, anagra.an_listino, anagra.an_valuta, " & _
                                        "anagra.an_claprov, anagra.an_clascon, anagra.an_note, anagra.an_porto, " & _
                                        "anagra.an_vett, anagra.an_fido, anagra.an_destin, anagra.an_stato, " & _
                                        "anagra.an_agente2, anagra.an_blocco, anagra.an_gcons, anagra.an_email, " & _
                                        "anagra.an_website, anagra.an_usaem, anagra.an_codling, anagra.an_codbanc, " & _
                                        "anagra.an_privacy, anagra.an_codnscol, anagra.an_numdicp, anagra.an_datdicp, anagra.an_scaddic, " & _
                                        "anagra.an_maxdic, anagra.an_codanag, anagra.an_codpcon, anagra.an_cell, anagra.an_titolo, " & _
                                        "tb_deszone, tb_descate, tb_despaga, tb_desvalu, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, " & _
                                        "anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, " & _
                                        "anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, " & _
                                        "anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, " & _
                                        "anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, " & _
                                        "anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, " & _
                                        "anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, " & _
                                        "anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, " & _
                                        "anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, " & _
                                        "anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, " & _
                                        "anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, " & _
                                        "anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, " & _
                                        "anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, " & _
                                        "anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, anagra.an_contatt as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, " & _
                                        "anagra.an_contatt as og_divis, '' as og_rep, anagra.an_telef as og_telef, " & _
                                        "anagra.an_faxtlx as og_fax, anagra.an_email as og_email, " & _
                                        "'' As og_descont, '' As og_descont2, '' As og_titolo, Null AS og_progr, lse_ogprogr" & CLN__STD.NTSCStr(IIf(bGestAnaExtAnagra, ", anaext.*", "")) & _
                                        " FROM"


                        ' This first half does not join organig, so each listed account yields at
                        ' most one row here, apart from any multiplication caused by the anaext
                        ' join.
                        strSQLAnagra = " ((((((((anagra LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt " & _
                                        "AND anagra.an_zona = tabzone.tb_codzone) LEFT JOIN tabcate " & _
                                        "ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate) " & _
                                        "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) LEFT JOIN tabcage " & _
                                        "ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage) LEFT JOIN tabvalu " & _
                                        "ON anagra.an_valuta = tabvalu.tb_codvalu) LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt " & _
                                        "AND anagra.an_agente2 = tabcage_1.tb_codcage) LEFT JOIN anagra AS anagra_2 " & _
                                        "ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                        "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) LEFT JOIN anagra AS anagra_1 " & _
                                        "ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto " & _
                                        "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = anagra.codditt AND listsel.lse_conto = anagra.an_conto "

                        If bGestAnaExtAnagra Then
                            ' Diamo per scontato che occorra sempre mettere il tipo CLIENTE per la gestione della anagrafica estesa
                            strSQLAnagra = strSQLAnagra & " LEFT JOIN anaext ON anagra.codditt = anaext.codditt AND anagra.an_conto = anaext.ax_conto AND anagra.an_tipo = anaext.ax_tipork"
                        End If

                        ' The NOT IN subquery is left open on purpose. The role condition below
                        ' completes it, and the parenthesis is closed after that.
                        strSQL = strSQL & strSQLAnagra & _
                                    " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    " AND anagra.an_conto IN (SELECT lse_conto FROM listsel WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    " AND lse_codlsel = " & strCodLSel & _
                                    ") AND anagra.an_conto NOT IN (SELECT organig.og_conto FROM organig"

                        ' With a role, the subquery keeps only contacts holding it, optionally
                        ' through orgaruoli. With "*", the subquery returns every og_conto, which
                        ' removes any account that has a contact at all.
                        If strStawCodruolo <> "*" Then
                            If bAttivaRuoliMultipli Then
                                strSQL = strSQL & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
                                strSQL = strSQL & " WHERE (organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & ")"
                            Else
                                strSQL = strSQL & " WHERE organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo)
                            End If
                        End If

                        ' This closes the NOT IN subquery opened above. Any clause appended before
                        ' this line ends up inside the subquery.
                        strSQL = strSQL & ")"

                        ' UNION without ALL removes rows that are identical in every column. The
                        ' position of each column matches the first half: organig.og_usaem lines
                        ' up with an_usaem, and organig.og_progr with the NULL og_progr.
                        strSQLAnagraW = " UNION SELECT anagra.an_conto, anagra.an_tipo, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, " & _
                            "anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_codfis, anagra.an_pariva, " & _
                            "anagra.an_controp, anagra.an_telef, anagra.an_faxtlx, anagra.an_contatt, anagra.an_zona, " & _
                            "anagra.an_categ, anagra.an_codese, anagra.an_codpag, anagra.an_scont1, anagra.an_scont2, " & _
                            "anagra.an_agente, anagra.an_banc1, anagra.an_banc2, anagra.an_abi, anagra.an_cab, " & _
                            "anagra.an_rifriba, anagra.an_numdic, anagra.an_datdic, anagra.an_listino, anagra.an_valuta, " & _
                            "anagra.an_claprov, anagra.an_clascon, anagra.an_note, anagra.an_porto, " & _
                            "anagra.an_vett, anagra.an_fido, anagra.an_destin, anagra.an_stato, " & _
                            "anagra.an_agente2, anagra.an_blocco, anagra.an_gcons, anagra.an_email, " & _
                            "anagra.an_website, organig.og_usaem, anagra.an_codling, anagra.an_codbanc, " & _
                            "anagra.an_privacy, anagra.an_codnscol, anagra.an_numdicp, anagra.an_datdicp, anagra.an_scaddic, " & _
                            "anagra.an_maxdic, anagra.an_codanag, anagra.an_codpcon, anagra.an_cell, anagra.an_titolo, " & _
                            "tabzone.tb_deszone, tabcate.tb_descate, tabpaga.tb_despaga, tabvalu.tb_desvalu, " & _
                            "tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, " & _
                            "anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, " & _
                            "anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, " & _
                            "anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, " & _
                            "anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, " & _
                            "anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, " & _
                            "anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, " & _
                            "anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, " & _
                            "anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, " & _
                            "anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, " & _
                            "anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, " & _
                            "anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, " & _
                            "anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, " & _
                            "anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, " & _
                            "tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, " & _
                            "organig.og_rep as og_rep, organig.og_telef as og_telef, " & _
                            "organig.og_fax as og_fax, organig.og_email as og_email, " & _
                            "organig.og_descont As og_descont, organig.og_descont2 As og_descont2, " & _
                            "organig.og_titolo As og_titolo, organig.og_progr, lse_ogprogr" & CLN__STD.NTSCStr(IIf(bGestAnaExtAnagra, ", anaext.*", "")) & _
                            " FROM"

                        ' This half INNER JOINs organig, so it yields one row per contact of each
                        ' listed account.
                        strSQLAnagraW = strSQLAnagraW & " ((((((((((anagra INNER JOIN organig ON anagra.codditt = organig.codditt " & _
                                        "AND anagra.an_conto = organig.og_conto) LEFT JOIN tabcont ON tabcont.codditt = organig.codditt AND tabcont.tb_codcont = organig.og_codcont) " & _
                                        "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt AND anagra.an_zona = tabzone.tb_codzone) " & _
                                        "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate) " & _
                                        "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) LEFT JOIN tabcage " & _
                                        "ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage) " & _
                                        "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu) " & _
                                        "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt " & _
                                        "AND anagra.an_agente2 = tabcage_1.tb_codcage) LEFT JOIN anagra AS anagra_2 " & _
                                        "ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                        "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) LEFT JOIN anagra AS anagra_1 " & _
                                        "ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto " & _
                                        "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = anagra.codditt AND listsel.lse_conto = anagra.an_conto "

                        If bGestAnaExtAnagra Then
                            strSQLAnagraW = strSQLAnagraW & " LEFT JOIN anaext ON anagra.codditt = anaext.codditt " & _
                                           "AND anagra.an_conto = anaext.ax_conto AND anagra.an_tipo = anaext.ax_tipork"
                        End If

                        If bAttivaRuoliMultipli Then
                            strSQLAnagraW = strSQLAnagraW & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
                        End If

                        ' These filters must select the same contacts that the first half's NOT IN
                        ' excluded. That way each account shows up in exactly one of the two
                        ' halves.
                        strSQL = strSQL & strSQLAnagraW & " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta)

                        ' Without the nonzero lse_ogprogr escape used in the contact-only branch,
                        ' only the role decides here.
                        If strStawCodruolo <> "*" Then
                            If bAttivaRuoliMultipli Then
                                strSQL = strSQL & " AND (organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & ")"
                            Else
                                strSQL = strSQL & " AND organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo)
                            End If
                        End If

                        ' List membership is checked once more for this half, since UNION applies
                        ' no shared WHERE.
                        strSQL = strSQL & " AND anagra.an_conto IN (SELECT lse_conto FROM listsel " & _
                                    " WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    " AND lse_codlsel = " & strCodLSel & ")"


                    Else
                        ' This is the lead version of the first half. The account's an_contatt,
                        ' an_telef, an_faxtlx and an_email stand in for contact data, and le_usaem
                        ' is read from the lead itself. The column order must stay aligned with
                        ' the second lead select below.
                        strSQL = "SELECT leads.le_codlead, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, " & _
                                            "leads.le_citta, leads.le_prov, leads.le_codfis, leads.le_pariva, leads.le_telef, " & _
                                            "leads.le_faxtlx, leads.le_contatt, leads.le_ultagg, leads.le_zona, leads.le_categ, " & _
                                            "leads.le_agente, leads.le_banc1, leads.le_banc2, leads.le_abi, leads.le_cab, " & _
                                            "leads.le_note, leads.le_stato, leads.le_agente2, leads.le_email, " & _
                                            "leads.le_website, leads.le_usaem, leads.le_codling, leads.le_status, leads.le_codcana, " & _
                                            "leads.le_opnome, leads.le_webuid, leads.le_webpwd, leads.le_conto, leads.le_siglaric, " & _
                                            "leads.le_cell, leads.le_titolo, leads.le_codcptr, leads.le_codpartn, leads.le_opinc, " & _
                                            "leads.le_codperv, leads.le_coddest, leads.le_clascon, leads.le_listino, " & _
                                            "tb_deszone, tb_descate, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, " & _
                                            "anagra.an_descr1, anagra_1.an_conto AS an_conto_1, " & _
                                            "anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, " & _
                                            "anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, " & _
                                            "anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, " & _
                                            "anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, " & _
                                            "anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, " & _
                                            "anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, " & _
                                            "anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, " & _
                                            "anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, " & _
                                            "anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, " & _
                                            "anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, " & _
                                            "anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, " & _
                                            "anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, anagra.an_contatt as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, " & _
                                            "anagra.an_contatt as og_divis, '' as og_rep, anagra.an_telef as og_telef, " & _
                                            "anagra.an_faxtlx as og_fax, anagra.an_email as og_email, " & _
                                             "'' As og_descont, '' As og_descont2, '' As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, " & _
                                            "tb_desperv, tb_desling, Null AS og_progr, lse_ogprogr" & CLN__STD.NTSCStr(IIf(bGestAnaExtLeads, ", anaext.*", "")) & _
                                            " FROM"

                        ' Thirteen opening parentheses close the joins from tabzone to tabperv.
                        ' tabling and listsel follow them unparenthesised.
                        strSQLLeads = " (((((((((((((leads LEFT JOIN tabzone ON leads.codditt = tabzone.codditt AND leads.le_zona = tabzone.tb_codzone) " & _
                                    "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt AND leads.le_categ = tabcate.tb_codcate) " & _
                                    "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt AND leads.le_agente = tabcage.tb_codcage) " & _
                                    "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                    "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                    "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) LEFT JOIN anagra AS anagra_1 " & _
                                    "ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto) LEFT JOIN anagra " & _
                                    "ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto) LEFT JOIN destdiv " & _
                                    "ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                    "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana) " & _
                                    "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                    "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt AND leads.le_codpartn = anagra_3.an_conto) " & _
                                    "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv) " & _
                                    "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling " & _
                                    "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = leads.codditt AND listsel.lse_codlead = leads.le_codlead"

                        If bGestAnaExtLeads Then
                            strSQLLeads = strSQLLeads & " LEFT JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead"
                        End If

                        strSQL = strSQL & strSQLLeads & _
                                            " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                            " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                            " AND lse_codlsel = " & strCodLSel & _
                                            ") AND leads.le_codlead NOT IN (SELECT og_codlead FROM organig"

                        ' Here orgaruoli is joined inside the subquery even when the role is "*".
                        ' In that case it does not change which og_codlead values come out.
                        If bAttivaRuoliMultipli Then
                            strSQL = strSQL & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
                        End If

                        ' Unlike the customer subquery, this one always limits organig to the
                        ' current company.
                        strSQL = strSQL & " WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta)

                        If strStawCodruolo <> "*" Then
                            If bAttivaRuoliMultipli Then
                                strSQL = strSQL & " AND (organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & ")"
                            Else
                                strSQL = strSQL & " AND organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo)
                            End If
                        End If

                        ' This closes the NOT IN subquery.
                        strSQL = strSQL & ")"

                        ' The lead contact half takes le_usaem from organig, and keeps the
                        ' position of every column from the first lead select so the UNION stays
                        ' aligned.
                        strSQLLeadsW = " UNION SELECT leads.le_codlead, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, leads.le_citta, " & _
                            "leads.le_prov, leads.le_codfis, leads.le_pariva, leads.le_telef, leads.le_faxtlx, " & _
                            "leads.le_contatt, leads.le_ultagg, leads.le_zona, leads.le_categ, leads.le_agente, " & _
                            "leads.le_banc1, leads.le_banc2, leads.le_abi, leads.le_cab, leads.le_note, " & _
                            "leads.le_stato, leads.le_agente2, leads.le_email, leads.le_website, " & _
                            "organig.og_usaem As le_usaem, leads.le_codling, leads.le_status, " & _
                            "leads.le_codcana, leads.le_opnome, leads.le_webuid, leads.le_webpwd, leads.le_conto, " & _
                            "leads.le_siglaric, leads.le_cell, leads.le_titolo, " & _
                            "leads.le_codcptr, leads.le_codpartn, leads.le_opinc, leads.le_codperv, " & _
                            "leads.le_coddest, leads.le_clascon, leads.le_listino, tabzone.tb_deszone, " & _
                            "tabcate.tb_descate, tabstat.tb_desstat, tabcage.tb_descage, " & _
                            "tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra_1.an_conto AS an_conto_1, " & _
                            "anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, " & _
                            "anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, " & _
                            "anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, " & _
                            "anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, " & _
                            "anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, " & _
                            "anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, " & _
                            "anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, " & _
                            "anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, " & _
                            "anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, " & _
                            "anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, " & _
                            "anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, " & _
                            "anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, " & _
                            "anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, " & _
                            "tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, " & _
                            "organig.og_sede as og_sede, organig.og_divis as og_divis, " & _
                            "organig.og_rep as og_rep, organig.og_telef as og_telef, " & _
                            "organig.og_fax as og_fax, organig.og_email as og_email, " & _
                            "organig.og_descont As og_descont, organig.og_descont2 As og_descont2, " & _
                            "organig.og_titolo As og_titolo, dd_nomdest, tb_descana, tb_descptr, " & _
                            "anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, organig.og_progr, lse_ogprogr" & CLN__STD.NTSCStr(IIf(bGestAnaExtLeads, ", anaext.*", "")) & _
                            " FROM"

                        ' This uses the same join chain as the contact-only leads branch, starting
                        ' from an INNER JOIN to organig.
                        strSQLLeadsW = strSQLLeadsW & " (((((((((((((((leads INNER JOIN organig ON leads.codditt = organig.codditt " & _
                                       "AND leads.le_codlead = organig.og_codlead) LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                       "AND tabcont.tb_codcont = organig.og_codcont) LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                       "AND leads.le_zona = tabzone.tb_codzone) LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                       "AND leads.le_categ = tabcate.tb_codcate) LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                       "AND leads.le_agente = tabcage.tb_codcage) LEFT JOIN tabcage AS tabcage_1 " & _
                                       "ON leads.codditt = tabcage_1.codditt AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                       "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                       "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) LEFT JOIN anagra AS anagra_1 " & _
                                       "ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                                                    "LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto) " & _
                                       "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                       "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana) " & _
                                       "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                       "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt AND leads.le_codpartn = anagra_3.an_conto) " & _
                                       "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv) " & _
                                       "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling " & _
                                       "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = leads.codditt AND listsel.lse_codlead = leads.le_codlead"

                        If bGestAnaExtLeads Then
                            strSQLLeadsW = strSQLLeadsW & " LEFT JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead"
                        End If

                        If bAttivaRuoliMultipli Then
                            strSQLLeadsW = strSQLLeadsW & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
                        End If


                        ' The role filter below must mirror the one inside the NOT IN subquery, so
                        ' that each lead comes from exactly one half.
                        strSQL = strSQL & strSQLLeadsW & " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta)

                        If strStawCodruolo <> "*" Then
                            If bAttivaRuoliMultipli Then
                                strSQL = strSQL & " AND (organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo) & ")"
                            Else
                                strSQL = strSQL & " AND organig.og_codruaz = " & CLN__STD.CStrSQL(strStawCodruolo)
                            End If
                        End If

                        strSQL = strSQL & " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel " & _
                                           " WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                           " AND lse_codlsel = " & strCodLSel & ")"
                    End If
                End If
            End If

            ' This puts caller columns at the front of the first select. Substring(7) skips the
            ' seven characters "SELECT " (six letters and a space). If strSelectEx is "'X' AS
            ' xx_k", the text "SELECT anagra.an_conto, ..." becomes "SELECT 'X' AS xx_k,
            ' anagra.an_conto, ...". Any query reaching here, including one passed in by the
            ' caller, must start with exactly those seven characters. Only the first select of a
            ' UNION gets the extra columns.
            If strSelectEx.Trim <> "" Then

                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If


            ' The query runs on the company database and returns a DataTable, not a DataSet.
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Columns.Add with only a name creates String columns. They are left empty here, and
            ' each row has one slot per new column for codes set after the query returns.
            dttOut.Columns.Add("xx_lcodoppo")
            dttOut.Columns.Add("xx_lcodlead")
            dttOut.Columns.Add("xx_lcodcract")
            dttOut.Columns.Add("xx_persona")
            dttOut.Columns.Add("xx_bnewcract")
            dttOut.Columns.Add("xx_lcodcrac")
            dttOut.Columns.Add("xx_lcodtaco")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function


    ''' <summary>
    ''' Returns the le_conto of the lead whose le_codlead equals lConto. The parameter holds a lead
    ''' code even though its name suggests an account. An unknown code yields an empty "LEADS"
    ''' table, not an error.
    ''' </summary>
    Public Overridable Function CercaContoDaLead(ByVal strDitta As String, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT le_conto FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
              " AND le_codlead = " & lConto

            ' The "LEADS" argument names the table inside the returned DataSet, and callers reach
            ' it by that name.
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LEADS", Nothing, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function

    ''' <summary>
    ''' Builds and returns, without running it, a query of every listed customer ("C") or lead (any
    ''' other value) for list strCodLSel. The query uses full anagra.* or leads.* rows plus lookup
    ''' descriptions. All organig fields come back as constants, so no contact data is included.
    ''' ComponiWhereStampaWord is called with the same list code. The string returned here is the
    ''' query built in the branches below.
    ''' </summary>
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal strCodLSel As String, ByVal strElseTipocl As String, ByVal bGestAnaExtAnagra As Boolean, ByVal bGestAnaExtLeads As Boolean) As String

        Dim strSQL As String = ""
        Dim strCond As String = ""
        Dim strJ As String = ""
        Try
            strCodLSel = CLN__STD.NTSCInt(strCodLSel).ToString()
            strCond = ComponiWhereStampaWord(strDitta, strCodLSel)
            ' With anaext enabled, anaext.* follows anagra.* or leads.* directly. Both tables then
            ' share column names such as codditt in the result.
            If strElseTipocl = "C" Then
                strSQL = "SELECT anagra.*," & CLN__STD.NTSCStr(IIf(bGestAnaExtAnagra, " anaext.*,", "")) & _
                         " tb_deszone, tb_descate, tb_despaga, tb_desvalu, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, " & _
                         "anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, " & _
                         "anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, " & _
                         "anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, " & _
                         "anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, '' as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, '' as og_divis, '' as og_rep, '' as og_telef, '' as og_fax, '' as og_email, " & _
                         "'' As og_descont, '' As og_descont2, '' As og_titolo, Null AS og_progr, lse_ogprogr FROM"

                ' This is the same eight-level join chain as GetData's first customer half. The
                ' listsel LEFT JOIN only supplies lse_ogprogr.
                strJ = "((((((((anagra LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt AND anagra.an_zona = tabzone.tb_codzone) LEFT JOIN tabcate " & _
                     "ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate) LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) LEFT JOIN tabcage " & _
                     "ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage) LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu) LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt " & _
                     "AND anagra.an_agente2 = tabcage_1.tb_codcage) LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto) LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto " & _
                     "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = anagra.codditt AND listsel.lse_conto = anagra.an_conto "
                If bGestAnaExtAnagra Then
                    ' Diamo per scontato che occorra sempre mettere il tipo CLIENTE per la gestione della anagrafica estesa
                    strJ = "(" & strJ & ") LEFT JOIN anaext ON anagra.codditt = anaext.codditt AND anagra.an_conto = anaext.ax_conto AND anagra.an_tipo = anaext.ax_tipork"
                End If

                ' Rows are limited to the company and to accounts in the list, with no role logic.
                strSQL = strSQL & strJ & _
                         " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND anagra.an_conto IN (SELECT lse_conto FROM listsel WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND lse_codlsel = " & strCodLSel & ")"

            Else
                ' The lead account's an_descr1, an_descr2, an_indir, an_cap, an_citta and an_prov
                ' come from the anagra row linked by le_conto. They are NULL when the lead has no
                ' account.
                strSQL = "SELECT leads.*," & CLN__STD.NTSCStr(IIf(bGestAnaExtLeads, " anaext.*,", "")) & _
                         " tb_deszone, tb_descate, " & _
                         "tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, " & _
                        "anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, " & _
                        "anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, " & _
                        "anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, " & _
                        "anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, " & _
                        "anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, '' as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, '' as og_divis, '' as og_rep, '' as og_telef, '' as og_fax, '' as og_email, " & _
                        "'' As og_descont, '' As og_descont2, '' As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, " & _
                        "tb_desperv, tb_desling, Null As og_progr, lse_ogprogr FROM"

                strJ = " (((((((((((((leads LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                        "AND leads.le_zona = tabzone.tb_codzone) LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                        "AND leads.le_categ = tabcate.tb_codcate) LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                        "AND leads.le_agente = tabcage.tb_codcage) LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                        "AND leads.le_agente2 = tabcage_1.tb_codcage) LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                        "AND tabcage_1.tb_codforn = anagra_2.an_conto) LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                        "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                        "LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto) " & _
                        "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                        "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana) " & _
                        "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                        "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt AND leads.le_codpartn = anagra_3.an_conto) " & _
                        "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv) " & _
                        "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling " & _
                        "LEFT JOIN listsel ON listsel.lse_codlsel = " & strCodLSel & " AND listsel.codditt = leads.codditt AND listsel.lse_codlead = leads.le_codlead "

                ' The join chain is wrapped in parentheses before anaext is added, matching on
                ' ax_codlead only.
                If bGestAnaExtLeads Then
                    strJ = " (" & strJ & ") LEFT JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead"
                End If

                strSQL = strSQL & strJ & _
                    " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel WHERE listsel.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND lse_codlsel = " & strCodLSel & ")"

            End If


            ' The text goes back as is. Running it is left to the caller.
            Return strSQL

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function

    ''' <summary>
    ''' Returns strWhere as it was initialised. Being Overridable, a derived class can supply its
    ''' own condition for the list code.
    ''' </summary>
    Public Overridable Function ComponiWhereStampaWord(ByVal strDitta As String, ByVal strCodLSel As String) As String

        Dim strWhere As String = ""

        Try

            Return strWhere

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strWhere, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function


    ''' <summary>
    ''' Reads le_contatt for one lead into dttOut. An unknown lCodlead yields an empty table.
    ''' </summary>
    Public Overridable Function GetLeads(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT le_contatt FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
              " AND le_codlead = " & lCodlead
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function


    ''' <summary>
    ''' Returns the activity's status with the tb_tipolc and tb_prevcons settings of its type. The
    ''' INNER JOIN to tabtaco returns no row if the activity is missing or its ca_codtaco has no
    ''' tabtaco entry. The company filter is applied on tabtaco.codditt, and the join makes it equal
    ''' cract.codditt.
    ''' </summary>
    Public Overridable Function GetCract(ByVal strDitta As String, ByVal lCodcrac As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "select tb_tipolc, tb_prevcons, ca_status from  cract inner join tabtaco" & _
                        " on cract.codditt = tabtaco.codditt and cract.ca_codtaco = tabtaco.tb_codtaco " & _
                        " where  tabtaco.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " and ca_codcrac = " & lCodcrac
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "CRACT", Nothing, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function


    ''' <summary>
    ''' Returns the tabtaco codes whose flag column tb_def plus strTipo holds 'S'. The caller's text
    ''' becomes part of a column name, so it must match an existing tb_def column. More than one row
    ''' can come back if several types carry the flag.
    ''' </summary>
    Public Overridable Function GetTabtaco(ByVal strDitta As String, ByVal strTipo As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            ' strTipo is placed unquoted, as an identifier suffix, not as a value.
            strSQL = "SELECT tb_codtaco from tabtaco" & _
                        " where codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " and tb_def" & strTipo & " = 'S' "

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABTACO", Nothing, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function

    ''' <summary>
    ''' Lists the operator names in acclead that have both opcr_crmvis and opcr_crmmod set to 'S'
    ''' for a lead, sorted by name. strCodLead is a string and goes through NTSCInt, so the code is
    ''' placed unquoted in the SQL.
    ''' </summary>
    Public Overridable Function GetOpincaricato(ByVal strDitta As String, ByVal strCodLead As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT opcr_opnome from acclead where codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND opcr_codlead = " & CLN__STD.NTSCInt(strCodLead) & _
                        " AND opcr_crmvis = 'S' AND opcr_crmmod = 'S' ORDER BY opcr_opnome "

            ' The "ACCLEAD" argument names the table in the DataSet. An empty table means no
            ' operator has both flags for that lead.
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ACCLEAD", Nothing, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False)) 'MSG000_ERR_DOPPORUN_GET
        End Try
    End Function

#End Region

End Class
