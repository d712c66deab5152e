' Builds and runs SQL reads for the partial class: a list of calls from nnchiam with their
' attprevc activities, and a filtered list of leads with lookup descriptions. Each read method
' assembles one SQL string from the company code and the caller's filters. It then asks
' OpenRecordset for a DataSet holding a table named DATI, which goes back through the ByRef ds,
' and returns True; on an exception it logs through GestError and returns False. The call list
' first passes its comma-separated code list through NormalizzaElencoCodiciChiamata, and its rows
' go through CompletaDatiChiamateAttivita before AcceptChanges. The shorter SelezionaLeads
' overload forwards to the full one with an empty CAP filter, and the full one first offers its
' arguments to a custom function, which can supply the result instead.
Option Strict Off
Option Explicit On


Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports Microsoft.VisualBasic


Partial Public Class CLDCSGSER
	Inherits CLD__BASE
	
	''' <summary>
	''' Fills ds with one row for each call of company strDitta and each of its activities flagged
	''' 'C', plus one row for each call that has no such activity. An empty strElencoChiamate
	''' selects all calls; otherwise only the listed codes are read. Returns True on success; on any
	''' exception, including a malformed code list, it logs and returns False.
	''' </summary>
	Public Overridable Function SelezionaElencoChiamateAttivita(ByVal strDitta As String, ByVal strElencoChiamate As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Dim strCodiciChiamate As String = ""

        Try
            ' The list is normalized only when it is non-empty. An item that is not a whole number
            ' makes Long.Parse throw, so the whole selection ends in the catch and returns False.
            ' The normalized text, not the raw input, is what goes into the IN clauses below.
            If strElencoChiamate <> "" Then strCodiciChiamate = NormalizzaElencoCodiciChiamata(strElencoChiamate)

            ' The two SELECTs are joined with UNION ALL, so they must keep the same number and
            ' order of columns; the result takes its column names from the first one, which is why
            ' its unaliased ap_oraprev can line up with a bare 0 in the second. The first half
            ' inner-joins attprevc and keeps only activities with ap_flevas = 'C'. The second half
            ' takes calls with no 'C' activity, through the NOT IN subquery, and fills the
            ' activity columns with empty strings and zeros, so a call never appears in both
            ' halves. The optional IN filter is added to both halves.
            strSQL = "SELECT " & _
                     "op_codchia AS op1_codchia, " & _
                     "op_datchia AS op1_datchia, " & _
                     "op_prior AS op1_prior, " & _
                     "op_codlead AS op1_codlead, " & _
                     "op_numcontr AS op1_numcontr, " & _
                     "op_respcl AS op1_respcl, " & _
                     "op_persona AS op1_persona, " & _
                     "op_oggetto AS op1_oggetto, " & _
                     "op_codart AS op_codart, " & _
                     "op_quant AS op1_quant, " & _
                     "op_codtchi AS op1_codtchi, " & _
                     "op_codprob AS op1_codprob, " & _
                     "op_codperv AS op_codperv, " & _
                     "op_opresp AS op1_opresp, " & _
                     "op_assegnato AS op1_assegnato, " & _
                     "op_opinc AS op1_opinc, " & _
                     "op_apcomm AS op1_apcomm, " & _
                     "op_commeca AS op1_commeca, " & _
                     "op_status AS op1_status, " & _
                     "op_codmsos AS op1_codmsos, " & _
                     "op_datchiu AS op1_datchiu, " & _
                     "op_contofat AS op1_contofat, " & _
                     "op_contofatf AS op1_contofatf, " & _
                     "op_idprepag AS op1_idprepag, " & _
                     "op_codcena AS op1_codcena, " & _
                     "op_codcfam AS op1_codcfam, " & _
                     "'' AS op1_note, " & _
                     "op_rma AS op1_rma, " & _
                     "op_arrmat AS op1_arrmat, " & _
                     "op_restmat AS op1_restmat, " & _
                     "ap_codattp AS op1_apcodattp, " & _
                     "ap_oggetto AS op1_apoggetto, " & _
                     "ap_dataprev AS op1_apdataprev, " & _
                     "ap_oraprev, " & _
                     "0.00 AS op1_aporaprev, " & _
                     "ap_opinc AS op1_apopinc, " & _
                     "ap_persona AS op1_appersona, " & _
                     "ap_luogo AS op1_apluogo, " & _
                     "ap_unmis AS op1_apunmis, " & _
                     "ap_seqgiro AS op1_apseqgiro, " & _
                     "'' AS op1_apnote, " & _
                     "le_descr1 AS op1_descodlead, " & _
                     "ar_descr AS op1_descodart, " & _
                     "tb_destchi AS op1_descodtchi, " & _
                     "tb_desprob AS op1_descodprob, " & _
                     "tb_desperv AS op1_descodperv, " & _
                     "commess.co_descr1 AS op1_descommeca, " & _
                     "tb_desmsos AS op1_descodmsos, " & _
                     "anagra.an_descr1 AS op1_descontofat, " & _
                     "anagra_1.an_descr1 AS op1_descontofatf, " & _
                     "tb_descena AS op1_descodcena, " & _
                     "tb_descfam AS op1_descodcfam, " & _
                     "'' AS op1_desopinc, " & _
                     "'' AS op1_desopresp, " & _
                     "'' AS op1_desrespcl, " & _
                     "'' AS op1_apdesopinc, " & _
                     "'N' AS op1_sel, " & _
                     "op_datscad AS op1_datscad, " & _
                     "op_orascad AS op1_orascad " & _
                     "FROM nnchiam " & _
                     "INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia " & _
                     "LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead " & _
                     "LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart " & _
                     "LEFT JOIN tabperv ON nnchiam.codditt = tabperv.codditt AND nnchiam.op_codperv = tabperv.tb_codperv " & _
                     "LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi " & _
                     "LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos " & _
                     "LEFT JOIN commess ON nnchiam.codditt = commess.codditt AND nnchiam.op_commeca = commess.co_comme " & _
                     "LEFT JOIN tabcfam ON nnchiam.codditt = tabcfam.codditt AND nnchiam.op_codcfam = tabcfam.tb_codcfam " & _
                     "LEFT JOIN tabcena ON nnchiam.codditt = tabcena.codditt AND nnchiam.op_codcena = tabcena.tb_codcena " & _
                     "LEFT JOIN anagra ON nnchiam.codditt = anagra.codditt AND nnchiam.op_contofat = anagra.an_conto " & _
                     "LEFT JOIN anagra As anagra_1 ON nnchiam.codditt = anagra_1.codditt AND nnchiam.op_contofatf = anagra_1.an_conto " & _
                     "LEFT JOIN tabprob ON nnchiam.codditt = tabprob.codditt AND nnchiam.op_codprob = tabprob.tb_codprob " & _
                     "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND attprevc.ap_flevas = 'C'" & _
                     IIf(strElencoChiamate <> "", " AND op_codchia IN (" & strCodiciChiamate & ")", "").ToString & _
                     " UNION ALL " & _
                     "SELECT op_codchia AS op1_codchia, " & _
                     "op_datchia AS op1_datchia, " & _
                     "op_prior AS op1_prior, " & _
                     "op_codlead AS op1_codlead, " & _
                     "op_numcontr AS op1_numcontr, " & _
                     "op_respcl AS op1_respcl, " & _
                     "op_persona AS op1_persona, " & _
                     "op_oggetto AS op1_oggetto, " & _
                     "op_codart AS op_codart, " & _
                     "op_quant AS op1_quant, " & _
                     "op_codtchi AS op1_codtchi, " & _
                     "op_codprob AS op1_codprob, " & _
                     "op_codperv AS op_codperv, " & _
                     "op_opresp AS op1_opresp, " & _
                     "op_assegnato AS op1_assegnato, " & _
                     "op_opinc AS op1_opinc, " & _
                     "op_apcomm AS op1_apcomm, " & _
                     "op_commeca AS op1_commeca, " & _
                     "op_status AS op1_status, " & _
                     "op_codmsos AS op1_codmsos, " & _
                     "op_datchiu AS op1_datchiu, " & _
                     "op_contofat AS op1_contofat, " & _
                     "op_contofatf AS op1_contofatf, " & _
                     "op_idprepag AS op1_idprepag, " & _
                     "op_codcena AS op1_codcena, " & _
                     "op_codcfam AS op1_codcfam, " & _
                     "'' AS op1_note, " & _
                     "op_rma AS op1_rma, " & _
                     "op_arrmat AS op1_arrmat, " & _
                     "op_restmat AS op1_restmat, " & _
                     "0 AS op1_apcodattp, " & _
                     "'' AS op1_apoggetto, " & _
                     "'' AS op1_apdataprev, " & _
                     "0, " & _
                     "0.00 AS op1_aporaprev, " & _
                     "0 AS op1_apopinc, " & _
                     "'' AS op1_appersona, " & _
                     "'' AS op1_apluogo, " & _
                     "'' AS op1_apunmis, " & _
                     "0 AS op1_apseqgiro, " & _
                     "'' AS op1_apnote, " & _
                     "le_descr1 AS op1_descodlead, " & _
                     "ar_descr AS op1_descodart, " & _
                     "tb_destchi AS op1_descodtchi, " & _
                     "tb_desprob AS op1_descodprob, " & _
                     "tb_desperv AS op1_descodperv, " & _
                     "commess.co_descr1 AS op1_descommeca, " & _
                     "tb_desmsos AS op1_descodmsos, " & _
                     "anagra.an_descr1 AS op1_descontofat, " & _
                     "anagra_1.an_descr1 AS op1_descontofatf, " & _
                     "tb_descena AS op1_descodcena, " & _
                     "tb_descfam AS op1_descodcfam, " & _
                     "'' AS op1_desopinc, " & _
                     "'' AS op1_desopresp, " & _
                     "'' AS op1_desrespcl, " & _
                     "'' AS op1_apdesopinc, " & _
                     "'N' AS op1_sel, " & _
                     "op_datscad AS op1_datscad, " & _
                     "op_orascad AS op1_orascad " & _
                     "FROM nnchiam " & _
                     "LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead " & _
                     "LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart " & _
                     "LEFT JOIN tabperv ON nnchiam.codditt = tabperv.codditt AND nnchiam.op_codperv = tabperv.tb_codperv " & _
                     "LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi " & _
                     "LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos " & _
                     "LEFT JOIN commess ON nnchiam.codditt = commess.codditt AND nnchiam.op_commeca = commess.co_comme " & _
                     "LEFT JOIN tabcfam ON nnchiam.codditt = tabcfam.codditt AND nnchiam.op_codcfam = tabcfam.tb_codcfam " & _
                     "LEFT JOIN tabcena ON nnchiam.codditt = tabcena.codditt AND nnchiam.op_codcena = tabcena.tb_codcena " & _
                     "LEFT JOIN anagra ON nnchiam.codditt = anagra.codditt AND nnchiam.op_contofat = anagra.an_conto " & _
                     "LEFT JOIN anagra As anagra_1 ON nnchiam.codditt = anagra_1.codditt AND nnchiam.op_contofatf = anagra_1.an_conto " & _
                     "LEFT JOIN tabprob ON nnchiam.codditt = tabprob.codditt AND nnchiam.op_codprob = tabprob.tb_codprob " & _
                     "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     IIf(strElencoChiamate <> "", " AND op_codchia IN (" & strCodiciChiamate & ")", "").ToString & _
                     " AND op_codchia NOT IN" & _
                     " (SELECT ap_codchia FROM attprevc WHERE attprevc.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND attprevc.ap_flevas = 'C')"

            ' OpenRecordset runs the query and returns a DataSet whose table is named DATI; the
            ' next steps look the table up by that name.
            ds = OpenRecordset(strSQL, , "DATI")
            ' The completion step gets the same company code and the freshly read table, before
            ' any row is accepted.
            CompletaDatiChiamateAttivita(strDitta, ds.Tables("DATI"))
            ' AcceptChanges marks every row as Unchanged, so any edits made by the completion step
            ' are not seen as pending changes by code that later inspects row states.
            ds.Tables("DATI").AcceptChanges()

            Return True

        Catch ex As Exception
            ' The error is logged through GestError and not rethrown. The function then ends
            ' without a Return, so it yields False. If the failure came after OpenRecordset, ds
            ' already holds the table that was read; otherwise ds keeps its previous value.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)


        Finally
            dt.Clear()
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Turns a comma-separated list of call codes into a canonical list of integers for an SQL IN
    ''' clause. Each item is trimmed and parsed as a Long under the invariant culture, then written
    ''' back in canonical form: " 12, +7 ,-3" becomes "12,7,-3". An empty item, as in "1,,2" or a
    ''' trailing comma, spaces inside a number, decimals, thousands separators, or a value outside
    ''' the Long range make Long.Parse throw, and the exception goes to the caller.
    ''' </summary>
    Private Function NormalizzaElencoCodiciChiamata(ByVal strElenco As String) As String
        Dim strCodici() As String = strElenco.Split(","c)
        For i As Integer = 0 To strCodici.Length - 1
            ' Trim is needed because AllowLeadingSign alone rejects surrounding white space.
            ' Leading zeros disappear in the output, so "007" becomes "7".
            strCodici(i) = Long.Parse(strCodici(i).Trim, Globalization.NumberStyles.AllowLeadingSign, _
                                      Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
        Next
        ' Items keep their input order, and duplicates are not removed; a duplicate inside IN does
        ' not change which rows match.
        Return String.Join(",", strCodici)
    End Function

    ''' <summary>
    ''' Overload without the CAP filter: it forwards every argument unchanged to the full overload,
    ''' passing an empty strSleaFiltroCap, which adds no CAP condition.
    ''' </summary>
    Public Overridable Function SelezionaLeads(ByVal strDitta As String, ByVal bSleaFiltroStatusA As Boolean, _
                                               ByVal bSleaFiltroStatusI As Boolean, ByVal bSleaFiltroStatusP As Boolean, _
                                               ByVal nSleaFiltroContattato As Integer, ByVal nSleaFiltroNonint As Integer, _
                                               ByVal nSleaFiltroTipoLead As Integer, ByVal strSleaFiltroDescr1 As String, _
                                               ByVal strSleaFiltroSiglaric As String, ByVal nSleaFiltroCodcana As Integer, _
                                               ByVal nSleaFiltroAgente As Integer, ByVal nSleaFiltroAgente2 As Integer, ByVal strSleaFiltroCitta As String, _
                                               ByVal strSleaFiltroProv As String, ByVal nSleaFiltroZona As Integer, _
                                               ByVal nSleaFiltroCateg As Integer, ByVal lSleaFiltroCodpartn As Integer, _
                                               ByVal nSleaFiltroCodperv As Integer, ByVal lSleaFiltroOpinc As Integer, _
                                               ByVal bSleaFiltroAbilPrivacy As Boolean, ByVal strSleaFiltroPrivacy As String, _
                                               ByVal bOttimistico As Boolean, _
                                               ByVal strWhereFxax As String, ByVal bIsCrmUser As Boolean, ByVal strSubQueryFiltroLeadVis As String, _
                                               ByRef ds As DataSet) As Boolean
        Try
            Return SelezionaLeads(strDitta, bSleaFiltroStatusA, bSleaFiltroStatusI, bSleaFiltroStatusP, _
                                  nSleaFiltroContattato, nSleaFiltroNonint, nSleaFiltroTipoLead, strSleaFiltroDescr1, _
                                  strSleaFiltroSiglaric, nSleaFiltroCodcana, nSleaFiltroAgente, nSleaFiltroAgente2, strSleaFiltroCitta, _
                                  strSleaFiltroProv, nSleaFiltroZona, nSleaFiltroCateg, lSleaFiltroCodpartn, _
                                  nSleaFiltroCodperv, lSleaFiltroOpinc, bSleaFiltroAbilPrivacy, strSleaFiltroPrivacy, _
                                  bOttimistico, strWhereFxax, bIsCrmUser, strSubQueryFiltroLeadVis, ds, "")
        Catch ex As Exception
            ' An exception that escapes the full overload is rethrown as an NTSException carrying
            ' the message returned by GestError, so callers of this overload see a throw instead
            ' of a False.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Fills ds with the leads of company strDitta, each with descriptions from the joined lookup
    ''' tables, filtered by the caller's flags and values. Numeric filters equal to 0 and blank
    ''' string filters add no condition. Returns True after the read, or the custom function's
    ''' result when one handles the call; on an exception it logs and returns False.
    ''' </summary>
    Public Overridable Function SelezionaLeads(ByVal strDitta As String, ByVal bSleaFiltroStatusA As Boolean, _
                                               ByVal bSleaFiltroStatusI As Boolean, ByVal bSleaFiltroStatusP As Boolean, _
                                               ByVal nSleaFiltroContattato As Integer, ByVal nSleaFiltroNonint As Integer, _
                                               ByVal nSleaFiltroTipoLead As Integer, ByVal strSleaFiltroDescr1 As String, _
                                               ByVal strSleaFiltroSiglaric As String, ByVal nSleaFiltroCodcana As Integer, _
                                               ByVal nSleaFiltroAgente As Integer, ByVal nSleaFiltroAgente2 As Integer, ByVal strSleaFiltroCitta As String, _
                                               ByVal strSleaFiltroProv As String, ByVal nSleaFiltroZona As Integer, _
                                               ByVal nSleaFiltroCateg As Integer, ByVal lSleaFiltroCodpartn As Integer, _
                                               ByVal nSleaFiltroCodperv As Integer, ByVal lSleaFiltroOpinc As Integer, _
                                               ByVal bSleaFiltroAbilPrivacy As Boolean, ByVal strSleaFiltroPrivacy As String, _
                                               ByVal bOttimistico As Boolean, _
                                               ByVal strWhereFxax As String, _
                                               ByVal bIsCrmUser As Boolean, ByVal strSubQueryFiltroLeadVis As String, _
                                               ByRef ds As DataSet, ByVal strSleaFiltroCap As String) As Boolean

        Dim strSQL As String = ""
        Dim strWhereSTBackup As String = ""
        ' Reused as scratch space for the name, code and city patterns in turn.
        Dim strSDLFiltroDescr1 As String = ""
        ' parametri di richiamo di eventuale customfunction
        Dim objParamCustom As Object = Nothing
        Dim arlParams As ArrayList
        ' All arguments are packed in declaration order for the custom-function hook. Positions
        ' matter, because ds is read back from index 25 below, so adding or reordering parameters
        ' must keep this array and that index in step.
        Dim curArg As Object() = {strDitta, bSleaFiltroStatusA, bSleaFiltroStatusI, bSleaFiltroStatusP, _
                                        nSleaFiltroContattato, nSleaFiltroNonint, nSleaFiltroTipoLead, strSleaFiltroDescr1, _
                                        strSleaFiltroSiglaric, nSleaFiltroCodcana, nSleaFiltroAgente, nSleaFiltroAgente2, strSleaFiltroCitta, _
                                        strSleaFiltroProv, nSleaFiltroZona, nSleaFiltroCateg, lSleaFiltroCodpartn, _
                                        nSleaFiltroCodperv, lSleaFiltroOpinc, bSleaFiltroAbilPrivacy, strSleaFiltroPrivacy, _
                                        bOttimistico, strWhereFxax, bIsCrmUser, strSubQueryFiltroLeadVis, ds, strSleaFiltroCap}
        arlParams = New ArrayList(curArg)

        Try
            ' When CheckInvokeCustomFunction reports that a custom function handled the call, its
            ' output replaces the standard query: ds comes back from the argument list, and the
            ' return value comes from objParamCustom.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, arlParams, objParamCustom) Then
                ds = arlParams(25)
                Return CBool(objParamCustom)
            End If

            ' A non-blank extra-field filter is handed to TraduciWhere. Whatever strWhereSTBackup
            ' then holds is appended straight after the WHERE conditions, so it has to be empty or
            ' start with a connective such as AND. The same non-blank test adds the INNER JOIN on
            ' anaext below, which drops leads that have no anaext row.
            If strWhereFxax.Trim <> "" Then TraduciWhere(strWhereFxax, strWhereSTBackup)


            ' A status flag set to False excludes that status. nSleaFiltroContattato keeps 'S'
            ' rows at 0 and 'N' rows at 1; nSleaFiltroNonint keeps 'N' at 0 and 'S' at 1.
            ' nSleaFiltroTipoLead keeps le_coddest = 0 at 0 and the rest at 1, and any other value
            ' of these three adds nothing. For CRM users strSubQueryFiltroLeadVis follows IN
            ' directly, so it must bring its own parentheses. Integer filters are concatenated as
            ' literals, while string filters go through CStrSQL.
            strSQL = _
                    "SELECT leads.*, " & _
                     "tb_desstat AS le_desstato, " & _
                     "tb_deszone AS le_deszona, " & _
                     "tb_descate AS le_descateg, " & _
                     "tabcage.tb_descage AS le_desagente, " & _
                     "tabcage_1.tb_descage AS le_desagente2, " & _
                     "tb_desling AS le_descodling, " & _
                     "tb_descana AS le_descodana, " & _
                     "anagra.an_descr1 AS le_desconto, " & _
                     "tb_descptr AS le_descodcptr, " & _
                     "anagra_1.an_descr1 AS le_descodpartn, " & _
                     "og_descont + ' ' + og_descont2 AS le_desopinc, " & _
                     "tb_desperv AS le_descodperv, " & _
                     "dd_nomdest AS le_descoddest, " & _
                     "tb_descscl AS le_desclascon, " & _
                     "tb_deslist AS le_deslistino " & _
                     "FROM leads " & _
                     "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat " & _
                     "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt AND leads.le_zona = tabzone.tb_codzone " & _
                     "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt AND leads.le_categ = tabcate.tb_codcate " & _
                     "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt AND leads.le_agente = tabcage.tb_codcage " & _
                     "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt AND leads.le_agente2 = tabcage_1.tb_codcage " & _
                     "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling " & _
                     "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana " & _
                     "LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto " & _
                     "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt AND leads.le_codcptr = tabcptr.tb_codcptr " & _
                     "LEFT JOIN anagra As anagra_1 ON leads.codditt = anagra_1.codditt AND leads.le_codpartn = anagra_1.an_conto " & _
                     "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest " & _
                     "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv " & _
                     "LEFT JOIN tabcscl ON leads.codditt = tabcscl.codditt AND leads.le_clascon = tabcscl.tb_codcscl " & _
                     "LEFT JOIN tablist ON leads.codditt = tablist.codditt AND leads.le_listino = tablist.tb_codlist " & _
                     "LEFT JOIN organig ON leads.codditt = organig.codditt AND leads.le_opinc = organig.og_progr" & _
                     IIf(strWhereFxax.Trim <> "", " INNER JOIN anaext ON leads.codditt = anaext.codditt AND leads.le_codlead = anaext.ax_codlead", "").ToString & _
                     " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     IIf(bIsCrmUser = True, " AND le_codlead IN " & strSubQueryFiltroLeadVis, "").ToString & _
                     strWhereSTBackup & _
                     IIf(bSleaFiltroStatusA = False, " AND le_status <> 'A'", "").ToString & _
                     IIf(bSleaFiltroStatusI = False, " AND le_status <> 'I'", "").ToString & _
                     IIf(bSleaFiltroStatusP = False, " AND le_status <> 'P'", "").ToString & _
                     IIf(nSleaFiltroContattato = 0, " AND le_contattato = 'S'", "").ToString & _
                     IIf(nSleaFiltroContattato = 1, " AND le_contattato = 'N'", "").ToString & _
                     IIf(nSleaFiltroNonint = 0, " AND le_nonint = 'N'", "").ToString & _
                     IIf(nSleaFiltroNonint = 1, " AND le_nonint = 'S'", "").ToString & _
                     IIf(nSleaFiltroTipoLead = 0, " AND le_coddest = 0", "").ToString & _
                     IIf(nSleaFiltroTipoLead = 1, " AND le_coddest <> 0", "").ToString & _
                     IIf(nSleaFiltroCodcana <> 0, " AND le_codcana = " & nSleaFiltroCodcana, "").ToString & _
                     IIf(nSleaFiltroAgente <> 0, " AND le_agente = " & nSleaFiltroAgente, "").ToString & _
                     IIf(nSleaFiltroAgente2 <> 0, " AND le_agente2 = " & nSleaFiltroAgente2, "").ToString & _
                     IIf(strSleaFiltroProv.Trim <> "", " AND le_prov = " & CLN__STD.CStrSQL(strSleaFiltroProv), "").ToString & _
                     IIf(strSleaFiltroCap.Trim <> "", " AND le_cap = " & CLN__STD.CStrSQL(strSleaFiltroCap), "").ToString & _
                     IIf(nSleaFiltroZona <> 0, " AND le_zona = " & nSleaFiltroZona, "").ToString & _
                     IIf(nSleaFiltroCateg <> 0, " AND le_categ = " & nSleaFiltroCateg, "").ToString & _
                     IIf(lSleaFiltroCodpartn <> 0, " AND le_codpartn = " & lSleaFiltroCodpartn, "").ToString & _
                     IIf(nSleaFiltroCodperv <> 0, " AND le_codperv = " & nSleaFiltroCodperv, "").ToString & _
                     IIf(lSleaFiltroOpinc <> 0, " AND le_opinc = " & lSleaFiltroOpinc, "").ToString & _
                     IIf(bSleaFiltroAbilPrivacy = True, " AND le_privacy = " & CLN__STD.CStrSQL(strSleaFiltroPrivacy), "").ToString

            ' The name filter applies only when it is non-blank. In optimistic mode the value gets
            ' a leading and a trailing % where missing, so it always takes the LIKE path below:
            ' "rossi" becomes "%ROSSI%".
            If strSleaFiltroDescr1.Trim <> "" Then
                If bOttimistico = True Then
                    If Left(strSleaFiltroDescr1, 1) <> "%" Then strSleaFiltroDescr1 = "%" & strSleaFiltroDescr1
                    If Right(strSleaFiltroDescr1, 1) <> "%" Then strSleaFiltroDescr1 = strSleaFiltroDescr1 & "%"
                End If
                ' The pattern is upper-cased to match UPPER(le_descr1), and the user wildcards *
                ' and ? are mapped to SQL % and _.
                strSDLFiltroDescr1 = strSleaFiltroDescr1.ToUpper
                strSDLFiltroDescr1 = strSDLFiltroDescr1.Replace("*", "%")
                strSDLFiltroDescr1 = strSDLFiltroDescr1.Replace("?", "_")
                ' Any % or _ after mapping, whether typed or added by the optimistic wrapping,
                ' sends the value to LIKE as a pattern.
                If InStr(strSDLFiltroDescr1, "%") > 0 Or InStr(strSDLFiltroDescr1, "_") > 0 Then
                    strSQL = strSQL & " AND UPPER(le_descr1) LIKE " & CLN__STD.CStrSQL(strSDLFiltroDescr1)
                Else
                    ' Without wildcards, a value shorter than 50 characters becomes a prefix
                    ' range. "ROSSI" gives BETWEEN 'ROSSI' AND 'ROSSI' followed by 45 Z's, 50
                    ' characters in all, so names starting with ROSSI fall inside it as long as
                    ' their next characters sort no higher than Z. At 50 characters or more, LIKE
                    ' without wildcards works as an exact match.
                    If strSDLFiltroDescr1.Length < 50 Then
                        strSQL = strSQL & " AND UPPER(le_descr1) BETWEEN " & CLN__STD.CStrSQL(strSDLFiltroDescr1) & " AND " & CLN__STD.CStrSQL(Microsoft.VisualBasic.Left(strSDLFiltroDescr1 & "".PadLeft(50, "Z"c), 50))
                    Else
                        strSQL = strSQL & " AND UPPER(le_descr1) LIKE " & CLN__STD.CStrSQL(strSDLFiltroDescr1)
                    End If
                End If
            End If

            ' The search-code filter is handled like the name: the same optimistic wrapping,
            ' upper-casing and wildcard mapping, compared with UPPER(le_siglaric).
            If strSleaFiltroSiglaric.Trim <> "" Then
                If bOttimistico = True Then
                    If Left(strSleaFiltroSiglaric, 1) <> "%" Then strSleaFiltroSiglaric = "%" & strSleaFiltroSiglaric
                    If Right(strSleaFiltroSiglaric, 1) <> "%" Then strSleaFiltroSiglaric = strSleaFiltroSiglaric & "%"
                End If
                strSDLFiltroDescr1 = strSleaFiltroSiglaric.ToUpper
                strSDLFiltroDescr1 = strSDLFiltroDescr1.Replace("*", "%")
                strSDLFiltroDescr1 = strSDLFiltroDescr1.Replace("?", "_")
                If InStr(strSDLFiltroDescr1, "%") > 0 Or InStr(strSDLFiltroDescr1, "_") > 0 Then
                    strSQL = strSQL & " AND UPPER(le_siglaric) LIKE " & CLN__STD.CStrSQL(strSDLFiltroDescr1)
                Else
                    ' Here the prefix range is used below 20 characters, yet the upper bound is
                    ' still padded to 50: "AB" gives BETWEEN 'AB' AND 'AB' followed by 48 Z's.
                    ' From 20 characters on, LIKE without wildcards is an exact match.
                    If strSDLFiltroDescr1.Length < 20 Then
                        strSQL = strSQL & " AND UPPER(le_siglaric) BETWEEN " & CLN__STD.CStrSQL(strSDLFiltroDescr1) & " AND " & CLN__STD.CStrSQL(Microsoft.VisualBasic.Left(strSDLFiltroDescr1 & "".PadLeft(50, "Z"c), 50))
                    Else
                        strSQL = strSQL & " AND UPPER(le_siglaric) LIKE " & CLN__STD.CStrSQL(strSDLFiltroDescr1)
                    End If
                End If
            End If
            ' The city filter has no optimistic wrapping and always ends in LIKE.
            If strSleaFiltroCitta.Trim <> "" Then
                strSDLFiltroDescr1 = strSleaFiltroCitta.ToUpper
                strSDLFiltroDescr1 = strSDLFiltroDescr1.Replace("*", "%")
                strSDLFiltroDescr1 = strSDLFiltroDescr1.Replace("?", "_")
                ' Below 28 characters a trailing % is appended when neither end is a wildcard, so
                ' "ROMA" searches "ROMA%" and "ROMA%" stays as typed. From 28 characters on, the
                ' value is used as typed.
                If strSDLFiltroDescr1.Length < 28 Then
                    If Left(strSDLFiltroDescr1, 1) <> "%" And Left(strSDLFiltroDescr1, 1) <> "_" Then
                        If Right(strSDLFiltroDescr1, 1) <> "%" And Right(strSDLFiltroDescr1, 1) <> "_" Then
                            strSDLFiltroDescr1 = strSDLFiltroDescr1 & "%"
                        End If
                    End If
                End If
                ' Unlike the name and code filters, le_citta is not wrapped in UPPER. Whether
                ' stored lower-case cities match the upper-cased pattern therefore depends on the
                ' column's collation.
                strSQL = strSQL & " AND le_citta LIKE " & CLN__STD.CStrSQL(strSDLFiltroDescr1)
            End If

            ' No completion step or AcceptChanges follows here; the DataSet from OpenRecordset,
            ' with its DATI table, goes back to the caller as read.
            ds = OpenRecordset(strSQL, , "DATI")

            Return True

        Catch ex As Exception
            ' The error is logged through GestError and not rethrown. The function ends without a
            ' Return and yields False, and ds keeps its previous value when the failure happens
            ' before OpenRecordset returns.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)


        End Try
    End Function

End Class
