' Checks whether at least one record matches a set of search filters, for two record tables:
' attconsc and attprevc. Each check builds a single SELECT TOP 1 as a string, with the company
' code as the fixed condition and one optional clause per filter. It runs the query through
' OpenRecordset on the DBAZI database and turns "any row returned" into True. The attprevc check
' has two overloads: the shorter one forwards to the full one with "E", and the full one first
' lets CheckInvokeCustomFunction supply the answer.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports Microsoft.VisualBasic
Imports SytaVan.CLE__APP

Partial Public Class CLDCSGSER
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True when attconsc holds at least one row for strDitta that passes every filter. A
    ''' numeric filter of 0, a blank string filter or a False date flag adds no clause. Each status,
    ''' salcon and fatturato flag that is False excludes that one code value. bOttimistico turns the
    ''' oggetto text into a contains-match.
    ''' </summary>
    Public Overridable Function CheckSelezioneAttconsc(ByVal strDitta As String, ByVal lSatcFiltroCodattp As Integer, _
                                         ByVal lSatcFiltroCodlead As Integer, ByVal lSatcFiltroCodchia As Integer, _
                                         ByVal lSatcFiltroCommeca As Integer, ByVal nSatcFiltroCodtaco As Integer, _
                                         ByVal lSatcFiltroOpinc As Integer, ByVal strSatcFiltroOggetto As String, _
                                         ByVal bSatcFiltroSalconC As Boolean, ByVal bSatcFiltroSalconS As Boolean, _
                                         ByVal bSatcFiltroDataesec As Boolean, _
                                         ByVal strSatcFiltroDataesecIni As String,
                                         ByVal strSatcFiltroDataesecFin As String, _
                                         ByVal strSatcFiltroCitta As String, _
                                         ByVal strSatcFiltroProv As String, ByVal nSatcFiltroZona As Integer, _
                                         ByVal strSatcFiltroCodart As String, ByVal lSatcFiltroCodprob As Integer, _
                                         ByVal bSatcFiltroStatusA As Boolean, _
                                         ByVal bSatcFiltroStatusS As Boolean, ByVal bSatcFiltroStatusO As Boolean, _
                                         ByVal bSatcFiltroStatusC As Boolean, ByVal bSatcFiltroStatusZ As Boolean, _
                                         ByVal bSatcFiltroStatusD As Boolean, ByVal bSatcFiltroStatusE As Boolean, _
                                         ByVal bSatcFiltroStatusH As Boolean, ByVal bSatcFiltroStatusI As Boolean, _
                                         ByVal bSatcFiltroStatusQ As Boolean, ByVal bSatcFiltroStatusR As Boolean, ByVal bSatcFiltroStatusB As Boolean, _
                                         ByVal bSatcFiltroFatturatoS As Boolean, ByVal bSatcFiltroFatturatoN As Boolean, _
                                         ByVal bOttimistico As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim strOggetto As String = ""
        ' Created up front rather than left Nothing, so the Finally block can always call Clear
        ' and Dispose, even when an error occurs before OpenRecordset assigns it.
        Dim odtbAppoInter As DataTable = New DataTable

        Try

            ' TOP 1 is enough because callers only learn whether a match exists. With the LEFT
            ' JOINs, a record that has no leads or nnchiam row gets NULL in le_ and op_ columns. A
            ' NULL never satisfies = or <>, so any active prov, zona, codart, codprob or status
            ' clause drops such records. For example, bSatcFiltroStatusA = False appends " AND
            ' op_status <> 'A'" and so also removes rows with no call.
            strSQL = "SELECT TOP 1 ac_codattc FROM attconsc " & _
                    "LEFT JOIN leads ON attconsc.codditt = leads.codditt AND attconsc.ac_codlead = leads.le_codlead " & _
                    "LEFT JOIN nnchiam ON attconsc.codditt = nnchiam.codditt AND attconsc.ac_codchia = nnchiam.op_codchia " & _
                    "WHERE attconsc.codditt = " & CStrSQL(strDitta) & _
                    CStr(IIf(lSatcFiltroCodattp <> 0, " AND ac_codattp = " & CStr(lSatcFiltroCodattp), "")).ToString & _
                    CStr(IIf(lSatcFiltroCodlead <> 0, " AND ac_codlead = " & CStr(lSatcFiltroCodlead), "")).ToString & _
                    CStr(IIf(lSatcFiltroCodchia <> 0, " AND ac_codchia = " & CStr(lSatcFiltroCodchia), "")).ToString & _
                    CStr(IIf(lSatcFiltroCommeca <> 0, " AND ac_commeca = " & CStr(lSatcFiltroCommeca), "")).ToString & _
                    CStr(IIf(nSatcFiltroCodtaco <> 0, " AND ac_codtaco = " & CStr(nSatcFiltroCodtaco), "")).ToString & _
                    CStr(IIf(bSatcFiltroSalconC = False, " AND ac_salcon <> 'C'", "")).ToString & _
                    CStr(IIf(bSatcFiltroSalconS = False, " AND ac_salcon <> 'S'", "")).ToString & _
                    CStr(IIf(bSatcFiltroFatturatoS = False, " AND ac_fatturato <> 'S'", "")).ToString & _
                    CStr(IIf(bSatcFiltroFatturatoN = False, " AND ac_fatturato <> 'N'", "")).ToString & _
                    CStr(IIf(strSatcFiltroProv.Trim <> "", " AND le_prov = " & CStrSQL(strSatcFiltroProv), "")).ToString & _
                    CStr(IIf(nSatcFiltroZona <> 0, " AND le_zona = " & CStr(nSatcFiltroZona), "")).ToString & _
                    CStr(IIf(strSatcFiltroCodart.Trim <> "", " AND op_codart = " & CStrSQL(strSatcFiltroCodart.ToUpper), "")).ToString & _
                    CStr(IIf(lSatcFiltroCodprob <> 0, " AND op_codprob = " & CStr(lSatcFiltroCodprob), "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusA = False, " AND op_status <> 'A'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusS = False, " AND op_status <> 'S'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusO = False, " AND op_status <> 'O'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusC = False, " AND op_status <> 'C'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusZ = False, " AND op_status <> 'Z'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusD = False, " AND op_status <> 'D'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusE = False, " AND op_status <> 'E'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusH = False, " AND op_status <> 'H'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusI = False, " AND op_status <> 'I'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusQ = False, " AND op_status <> 'Q'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusR = False, " AND op_status <> 'R'", "")).ToString & _
                    CStr(IIf(bSatcFiltroStatusB = False, " AND op_status <> 'B'", "")).ToString

            ' An operator code matches if it appears in any of the nine slots, ac_opinc through
            ' ac_opinc8. The OR chain is wrapped in parentheses so it binds as one condition among
            ' the ANDs. A value of 0 skips the filter entirely.
            If lSatcFiltroOpinc <> 0 Then
                strSQL = strSQL & " AND (ac_opinc = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc1 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc2 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc3 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc4 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc5 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc6 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc7 = " & lSatcFiltroOpinc.ToString & _
                    " OR ac_opinc8 = " & lSatcFiltroOpinc.ToString & ") "
            End If

            ' The oggetto filter is skipped when the text is blank or only spaces. Otherwise the
            ' text is compared against UPPER(ac_oggetto), so the matching ignores case.
            If strSatcFiltroOggetto.Trim <> "" Then
                ' In optimistic mode the text is wrapped in % on each side that lacks one, so
                ' "abc" becomes "%abc%" and is found anywhere in the field. This runs before the *
                ' and ? conversion, so a leading * still gets an extra % in front.
                If bOttimistico Then
                    If Left(strSatcFiltroOggetto, 1) <> "%" Then
                        strSatcFiltroOggetto = "%" & strSatcFiltroOggetto
                    End If
                    If Right(strSatcFiltroOggetto, 1) <> "%" Then
                        strSatcFiltroOggetto = strSatcFiltroOggetto & "%"
                    End If
                End If
                ' The text is uppercased to match UPPER(ac_oggetto). User wildcards * and ? are
                ' mapped to SQL LIKE's % and _, so "a*b?" becomes "A%B_".
                strOggetto = strSatcFiltroOggetto.ToUpper()
                strOggetto = strOggetto.Replace("*", "%")
                strOggetto = strOggetto.Replace("?", "_")

                ' Any % or _ left after conversion means a pattern, so LIKE is used. Text without
                ' wildcards gets a prefix search instead.
                If InStr(strOggetto, "%") > 0 Or InStr(strOggetto, "_") > 0 Then
                    strSQL = strSQL & " AND UPPER(ac_oggetto) LIKE " & CStrSQL(strOggetto)
                Else
                    ' A prefix search without LIKE. "ABC" yields BETWEEN 'ABC' AND 'ABC' followed
                    ' by Z's, cut to 255 characters in total. That range covers values starting
                    ' with ABC followed by characters that sort at or before Z. "".PadLeft(255,
                    ' "Z"c) builds the 255 Z's, and Left trims the combined string to 255.
                    If strOggetto.Length < 50 Then
                        strSQL = strSQL & " AND UPPER(ac_oggetto) BETWEEN " & CStrSQL(strOggetto) & " AND " & _
                            CStrSQL(Left(strOggetto & "".PadLeft(255, "Z"c), 255))
                    Else
                        ' At 50 characters or more, a wildcard-free text goes to LIKE without any
                        ' % or _, which makes it an exact comparison rather than a prefix range.
                        strSQL = strSQL & " AND UPPER(ac_oggetto) LIKE " & CStrSQL(strOggetto)
                    End If
                End If
            End If

            ' Inclusive date range on ac_dataesec, applied only when the flag is set. Both bounds
            ' are strings converted by CDataSQL, so they must be in a form that CDataSQL accepts.
            If bSatcFiltroDataesec Then
                strSQL = strSQL & " AND ac_dataesec BETWEEN " & _
                    CDataSQL(strSatcFiltroDataesecIni) & " AND " & _
                    CDataSQL(strSatcFiltroDataesecFin)
            End If

            ' The city filter reuses strOggetto as scratch space, after the oggetto clause has
            ' already been appended. It gets the same uppercase and * / ? conversion.
            If strSatcFiltroCitta.Trim <> "" Then
                strOggetto = strSatcFiltroCitta.ToUpper()
                strOggetto = strOggetto.Replace("*", "%")
                strOggetto = strOggetto.Replace("?", "_")
                ' Short city texts with no wildcard at either end become a prefix match: "ROM"
                ' becomes "ROM%". A text such as "%MA" or "RO_", or any text of 28 characters or
                ' more, is used as typed. A wildcard only in the middle still gets the % appended,
                ' since just the first and last characters are checked.
                If strOggetto.Length < 28 Then
                    If (Left(strOggetto, 1) <> "%" And Left(strOggetto, 1) <> "_") Then
                        If (Right(strOggetto, 1) <> "%" And Right(strOggetto, 1) <> "_") Then
                            strOggetto = strOggetto & "%"
                        End If
                    End If
                End If
                ' Unlike the oggetto clause, le_citta is compared as stored, without UPPER,
                ' against the uppercased pattern.
                strSQL = strSQL & " AND le_citta LIKE " & CStrSQL(strOggetto)
            End If

            ' Runs the finished statement on the DBAZI connection. Every clause has been appended
            ' by this point, so this is the only round trip to the database.
            odtbAppoInter = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Any returned row means a match. Because of TOP 1, the count here is 0 or 1.
            If odtbAppoInter.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If


        Catch ex As Exception
            ' GestError handles and logs the exception, with oApp.ErrorLogFile as the log target.
            ' No Return follows, so on this path the function ends with the Boolean default,
            ' False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on success, early return and error alike, emptying and releasing the scratch
            ' DataTable.
            odtbAppoInter.Clear()
            odtbAppoInter.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Short overload without the confermato argument. It forwards every filter unchanged and
    ''' passes "E", which the full overload treats as "do not filter on ap_confermato".
    ''' </summary>
    Public Overridable Function CheckSelezioneAttprevc(ByVal strDitta As String, ByVal lSatpFiltroCodlead As Integer, _
                                         ByVal lSatpFiltroCodchia As Integer, _
                                         ByVal lSatpFiltroCommeca As Integer, ByVal nSatpFiltroCodtaco As Integer, _
                                         ByVal bSatpFiltroSelOpinc As Boolean, _
                                         ByVal lSatpFiltroOpinc As Integer, _
                                         ByVal strSatpFiltroOggetto As String, _
                                         ByVal bSatpFiltroSchedulateN As Boolean, ByVal bSatpFiltroSchedulateS As Boolean, _
                                         ByVal bSatpFiltroDataprev As Boolean, ByVal strSatpFiltroDataprevIni As String, _
                                         ByVal strSatpFiltroDataprevFin As String, _
                                         ByVal bSatpFiltroFlevasC As Boolean, ByVal bSatpFiltroFlevasS As Boolean, _
                                         ByVal strSatpFiltroCitta As String, _
                                         ByVal strSatpFiltroProv As String, ByVal nSatpFiltroZona As Integer, _
                                         ByVal strSatpFiltroCodart As String, ByVal lSatpFiltroCodprob As Integer, _
                                         ByVal lSatpFiltroOpresp As Integer, _
                                         ByVal bSatpFiltroStatusA As Boolean, _
                                         ByVal bSatpFiltroStatusS As Boolean, ByVal bSatpFiltroStatusO As Boolean, _
                                         ByVal bSatpFiltroStatusC As Boolean, ByVal bSatpFiltroStatusZ As Boolean, _
                                         ByVal bSatpFiltroStatusD As Boolean, ByVal bSatpFiltroStatusE As Boolean, _
                                         ByVal bSatpFiltroStatusH As Boolean, ByVal bSatpFiltroStatusI As Boolean, _
                                         ByVal bSatpFiltroStatusQ As Boolean, ByVal bSatpFiltroStatusR As Boolean, ByVal bSatpFiltroStatusB As Boolean, _
                                         ByVal bOttimistico As Boolean) As Boolean

        Try
            ' Arguments are forwarded positionally in the same order as the full overload's
            ' parameters. Reordering either signature without the other would silently swap
            ' filters of the same type.
            Return CheckSelezioneAttprevc(strDitta, lSatpFiltroCodlead, lSatpFiltroCodchia, _
                                          lSatpFiltroCommeca, nSatpFiltroCodtaco, bSatpFiltroSelOpinc, lSatpFiltroOpinc, _
                                          strSatpFiltroOggetto, _
                                          bSatpFiltroSchedulateN, bSatpFiltroSchedulateS, _
                                          bSatpFiltroDataprev, strSatpFiltroDataprevIni, strSatpFiltroDataprevFin, _
                                          bSatpFiltroFlevasC, bSatpFiltroFlevasS, _
                                          strSatpFiltroCitta, strSatpFiltroProv, nSatpFiltroZona, _
                                          strSatpFiltroCodart, lSatpFiltroCodprob, lSatpFiltroOpresp, _
                                          bSatpFiltroStatusA, _
                                          bSatpFiltroStatusS, bSatpFiltroStatusO, bSatpFiltroStatusC, bSatpFiltroStatusZ, _
                                          bSatpFiltroStatusD, bSatpFiltroStatusE, bSatpFiltroStatusH, bSatpFiltroStatusI, _
                                          bSatpFiltroStatusQ, bSatpFiltroStatusR, bSatpFiltroStatusB, _
                                                 bOttimistico, "E")

        Catch ex As Exception
            ' Errors are routed through GestError with no log file, and its result is rethrown as
            ' an NTSException, so callers of this overload see an exception rather than a False
            ' result.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns True when attprevc holds at least one row for strDitta that passes the filters. The
    ''' rules differ from the attconsc check in four ways: the operator filter is driven by its own
    ''' flag, there is an opresp filter, there is an optional exact ap_confermato value, and there
    ''' is a scheduled / unscheduled split on ap_dataprev.
    ''' </summary>
    Public Overridable Function CheckSelezioneAttprevc(ByVal strDitta As String, ByVal lSatpFiltroCodlead As Integer, _
                                         ByVal lSatpFiltroCodchia As Integer, _
                                         ByVal lSatpFiltroCommeca As Integer, ByVal nSatpFiltroCodtaco As Integer, _
                                         ByVal bSatpFiltroSelOpinc As Boolean, _
                                         ByVal lSatpFiltroOpinc As Integer, _
                                         ByVal strSatpFiltroOggetto As String, _
                                         ByVal bSatpFiltroSchedulateN As Boolean, ByVal bSatpFiltroSchedulateS As Boolean, _
                                         ByVal bSatpFiltroDataprev As Boolean, ByVal strSatpFiltroDataprevIni As String, _
                                         ByVal strSatpFiltroDataprevFin As String, _
                                         ByVal bSatpFiltroFlevasC As Boolean, ByVal bSatpFiltroFlevasS As Boolean, _
                                         ByVal strSatpFiltroCitta As String, _
                                         ByVal strSatpFiltroProv As String, ByVal nSatpFiltroZona As Integer, _
                                         ByVal strSatpFiltroCodart As String, ByVal lSatpFiltroCodprob As Integer, _
                                         ByVal lSatpFiltroOpresp As Integer, _
                                         ByVal bSatpFiltroStatusA As Boolean, _
                                         ByVal bSatpFiltroStatusS As Boolean, ByVal bSatpFiltroStatusO As Boolean, _
                                         ByVal bSatpFiltroStatusC As Boolean, ByVal bSatpFiltroStatusZ As Boolean, _
                                         ByVal bSatpFiltroStatusD As Boolean, ByVal bSatpFiltroStatusE As Boolean, _
                                         ByVal bSatpFiltroStatusH As Boolean, ByVal bSatpFiltroStatusI As Boolean, _
                                         ByVal bSatpFiltroStatusQ As Boolean, ByVal bSatpFiltroStatusR As Boolean, ByVal bSatpFiltroStatusB As Boolean, _
                                         ByVal bOttimistico As Boolean, _
                                         ByVal strAttprevcConfermato As String) As Boolean
        Dim strSQL As String = ""
        Dim strOggetto As String = ""
        Dim odtbAppoInter As DataTable = New DataTable

        Try

            ' oArguments receives the result from a custom implementation, if one handles the
            ' call.
            Dim oArguments As Object = Nothing
            ' The parameter list mirrors this method's signature in order, strAttprevcConfermato
            ' included, because it is handed to CheckInvokeCustomFunction together with the
            ' current method's reflection info.
            Dim alParameters As ArrayList = New ArrayList(New Object() { _
                                                              strDitta, lSatpFiltroCodlead, lSatpFiltroCodchia, _
                                                              lSatpFiltroCommeca, nSatpFiltroCodtaco, bSatpFiltroSelOpinc, _
                                                              lSatpFiltroOpinc, strSatpFiltroOggetto, _
                                                              bSatpFiltroSchedulateN, bSatpFiltroSchedulateS, _
                                                              bSatpFiltroDataprev, strSatpFiltroDataprevIni, strSatpFiltroDataprevFin, _
                                                              bSatpFiltroFlevasC, bSatpFiltroFlevasS, _
                                                              strSatpFiltroCitta, strSatpFiltroProv, nSatpFiltroZona, _
                                                              strSatpFiltroCodart, lSatpFiltroCodprob, lSatpFiltroOpresp, _
                                                              bSatpFiltroStatusA, _
                                                              bSatpFiltroStatusS, bSatpFiltroStatusO, bSatpFiltroStatusC, bSatpFiltroStatusZ, _
                                                              bSatpFiltroStatusD, bSatpFiltroStatusE, bSatpFiltroStatusH, bSatpFiltroStatusI, _
                                                              bSatpFiltroStatusQ, bSatpFiltroStatusR, bSatpFiltroStatusB, _
                                                              bOttimistico, strAttprevcConfermato})
            ' When a custom class handles this method, its result, converted with CBool, is
            ' returned at once, and none of the query below is built or run.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, alParameters, oArguments) Then
                Return CBool(oArguments)
            End If

            ' Same join layout and existence-only TOP 1 as the attconsc check, with ap_ columns
            ' instead. Any active le_ or op_ filter drops rows whose LEFT JOIN found nothing,
            ' since NULL columns never match. ap_flevas flags that are False exclude 'C' or 'S'.
            strSQL = "SELECT TOP 1 ap_codattp FROM attprevc " & _
                    "LEFT JOIN leads ON attprevc.codditt = leads.codditt AND attprevc.ap_codlead = leads.le_codlead " & _
                    "LEFT JOIN nnchiam ON attprevc.codditt = nnchiam.codditt AND attprevc.ap_codchia = nnchiam.op_codchia " & _
                    "WHERE attprevc.codditt = " & CStrSQL(strDitta) & _
                    CStr(IIf(lSatpFiltroCodlead <> 0, " AND ap_codlead = " & CStr(lSatpFiltroCodlead), "")).ToString & _
                    CStr(IIf(lSatpFiltroCodchia <> 0, " AND ap_codchia = " & CStr(lSatpFiltroCodchia), "")).ToString & _
                    CStr(IIf(lSatpFiltroCommeca <> 0, " AND ap_commeca = " & CStr(lSatpFiltroCommeca), "")).ToString & _
                    CStr(IIf(nSatpFiltroCodtaco <> 0, " AND ap_codtaco = " & CStr(nSatpFiltroCodtaco), "")).ToString & _
                    CStr(IIf(bSatpFiltroFlevasC = False, " AND ap_flevas <> 'C'", "")).ToString & _
                    CStr(IIf(bSatpFiltroFlevasS = False, " AND ap_flevas <> 'S'", "")).ToString & _
                    CStr(IIf(strSatpFiltroProv.Trim <> "", " AND le_prov = " & CStrSQL(strSatpFiltroProv), "")).ToString & _
                    CStr(IIf(nSatpFiltroZona <> 0, " AND le_zona = " & CStr(nSatpFiltroZona), "")).ToString & _
                    CStr(IIf(strSatpFiltroCodart.Trim <> "", " AND op_codart = " & CStrSQL(strSatpFiltroCodart.ToUpper), "")).ToString & _
                    CStr(IIf(lSatpFiltroCodprob <> 0, " AND op_codprob = " & CStr(lSatpFiltroCodprob), "")).ToString & _
                    CStr(IIf(lSatpFiltroOpresp <> 0, " AND op_opresp = " & CStr(lSatpFiltroOpresp), "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusA = False, " AND op_status <> 'A'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusS = False, " AND op_status <> 'S'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusO = False, " AND op_status <> 'O'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusC = False, " AND op_status <> 'C'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusZ = False, " AND op_status <> 'Z'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusD = False, " AND op_status <> 'D'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusE = False, " AND op_status <> 'E'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusH = False, " AND op_status <> 'H'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusI = False, " AND op_status <> 'I'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusQ = False, " AND op_status <> 'Q'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusR = False, " AND op_status <> 'R'", "")).ToString & _
                    CStr(IIf(bSatpFiltroStatusB = False, " AND op_status <> 'B'", "")).ToString

            ' Here the operator clause depends on bSatpFiltroSelOpinc, not on the code being
            ' nonzero. With the flag set and lSatpFiltroOpinc = 0, the query looks for 0 in the
            ' nine ap_opinc slots.
            If bSatpFiltroSelOpinc Then
                strSQL = strSQL & " AND (ap_opinc = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc1 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc2 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc3 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc4 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc5 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc6 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc7 = " & lSatpFiltroOpinc.ToString & _
                    " OR ap_opinc8 = " & lSatpFiltroOpinc.ToString & ") "
            End If

            ' "E" is the sentinel for "any value"; every other string, including an empty one, is
            ' matched exactly against ap_confermato.
            If strAttprevcConfermato <> "E" Then
                strSQL = strSQL & " AND ap_confermato = " & CStrSQL(strAttprevcConfermato)
            End If

            ' Same oggetto handling as in the attconsc check: optional % wrapping, uppercase and
            ' wildcard mapping. It then chooses LIKE for patterns, BETWEEN with Z padding for
            ' texts under 50 characters, and a wildcard-free LIKE for longer ones.
            If strSatpFiltroOggetto.Trim <> "" Then
                If bOttimistico Then
                    If Left(strSatpFiltroOggetto, 1) <> "%" Then
                        strSatpFiltroOggetto = "%" & strSatpFiltroOggetto
                    End If
                    If Right(strSatpFiltroOggetto, 1) <> "%" Then
                        strSatpFiltroOggetto = strSatpFiltroOggetto & "%"
                    End If
                End If
                strOggetto = strSatpFiltroOggetto.ToUpper()
                strOggetto = strOggetto.Replace("*", "%")
                strOggetto = strOggetto.Replace("?", "_")
                If InStr(strOggetto, "%") > 0 Or InStr(strOggetto, "_") > 0 Then
                    strSQL = strSQL & " AND UPPER(ap_oggetto) LIKE " & CStrSQL(strOggetto)
                Else
                    If strOggetto.Length < 50 Then
                        strSQL = strSQL & " AND UPPER(ap_oggetto) BETWEEN " & CStrSQL(strOggetto) & " AND " & _
                            CStrSQL(Left(strOggetto & "".PadLeft(255, "Z"c), 255))
                    Else
                        strSQL = strSQL & " AND UPPER(ap_oggetto) LIKE " & CStrSQL(strOggetto)
                    End If
                End If
            End If

            ' The scheduling flags and the date range build one bracketed group, opened here and
            ' closed further down. Selecting unscheduled records opens "(ap_dataprev IS NULL".
            If bSatpFiltroSchedulateN Then
                strSQL = strSQL & " AND (ap_dataprev IS NULL"
            End If

            ' With both flags set, the scheduled branch becomes a nested OR group, so that the
            ' date range, appended next, applies only to scheduled rows. With only this flag set,
            ' it is a plain AND.
            If bSatpFiltroSchedulateS Then
                If bSatpFiltroSchedulateN Then
                    strSQL = strSQL & " OR (ap_dataprev IS NOT NULL"
                Else
                    strSQL = strSQL & " AND ap_dataprev IS NOT NULL"
                End If
            End If

            ' Appended inside any bracket opened above. With both scheduling flags set, the final
            ' text reads "(ap_dataprev IS NULL OR (ap_dataprev IS NOT NULL AND ap_dataprev BETWEEN
            ' ...))". That keeps unscheduled rows and scheduled rows in range.
            If bSatpFiltroDataprev Then
                strSQL = strSQL & " AND ap_dataprev BETWEEN " & _
                    CDataSQL(strSatpFiltroDataprevIni) & " AND " & _
                    CDataSQL(strSatpFiltroDataprevFin)
            End If

            ' Closes exactly the brackets opened above: two when both flags are set, one when only
            ' the unscheduled flag is set, and none otherwise. Any change to the opening branches
            ' must keep this count in step.
            If bSatpFiltroSchedulateN And bSatpFiltroSchedulateS Then
                strSQL = strSQL & "))"
            ElseIf bSatpFiltroSchedulateN Then
                strSQL = strSQL & ")"
            End If

            ' City filter identical to the attconsc check. Short texts without a wildcard at
            ' either end get a trailing %, and le_citta is compared as stored against the
            ' uppercased pattern.
            If strSatpFiltroCitta.Trim <> "" Then
                strOggetto = strSatpFiltroCitta.ToUpper()
                strOggetto = strOggetto.Replace("*", "%")
                strOggetto = strOggetto.Replace("?", "_")
                If strOggetto.Length < 28 Then
                    If (Left(strOggetto, 1) <> "%" And Left(strOggetto, 1) <> "_") Then
                        If (Right(strOggetto, 1) <> "%" And Right(strOggetto, 1) <> "_") Then
                            strOggetto = strOggetto & "%"
                        End If
                    End If
                End If
                strSQL = strSQL & " AND le_citta LIKE " & CStrSQL(strOggetto)
            End If

            ' Executed only when no custom implementation answered. It is the only query this
            ' overload sends to DBAZI.
            odtbAppoInter = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' A returned row means at least one attprevc record matches, so the result is True.
            If odtbAppoInter.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' The exception is logged through GestError, and execution falls off the end of the
            ' function, which returns the Boolean default, False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Also runs after the early return from the custom hook, where the table is still the
            ' empty one created at the start.
            odtbAppoInter.Clear()
            odtbAppoInter.Dispose()
        End Try

    End Function

End Class
