' Runs filtered SQL queries over attprevc, joined to leads and several lookup tables, and returns
' the rows as a DataSet table named "DATI". Each method builds its SQL by string concatenation and
' runs it through OpenRecordset. It then rewrites non-zero ap_oraprev values with ConvOra100Ora60.
' SelezionaAttprevc first offers the call to CheckInvokeCustomFunction and runs its own query only
' when that returns False. SelezionaAttprevcInApertura applies a fixed filter and reports an empty
' result as False. The short SelezionaChiamate overload forwards to a longer overload. Every
' method catches exceptions, logs them with GestError and then returns False, the Boolean default.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class CLDCSGSER
    Inherits CLD__BASE


    ''' <summary>
    ''' Selects attprevc rows that match many optional filters. A zero number or blank string adds
    ''' no condition. Each Flevas or Status flag set to False adds a "&lt;&gt; letter" exclusion;
    ''' True leaves that letter allowed. On success ds holds "DATI" and the result is True. On an
    ''' exception the error is logged and the function ends with no Return, so it yields False.
    ''' </summary>
    Public Overridable Function SelezionaAttprevc(ByVal strDitta As String, _
    ByVal lSatpFiltroCodlead As Integer, _
    ByVal lSatpFiltroCodchia As Integer, _
    ByVal lSatpFiltroCommeca As Integer, _
    ByVal nSatpFiltroCodtaco As Integer, _
    ByVal bSatpFiltroSelOpinc As Boolean, _
    ByVal lSatpFiltroOpinc As Integer, _
    ByVal strSatpFiltroOggetto As String, _
    ByVal bSatpFiltroSchedulateN As Boolean, _
    ByVal bSatpFiltroSchedulateS As Boolean, _
    ByVal bSatpFiltroDataprev As Boolean, _
    ByVal strSatpFiltroDataprevIni As String, _
    ByVal strSatpFiltroDataprevFin As String, _
    ByVal bSatpFiltroFlevasC As Boolean, _
    ByVal bSatpFiltroFlevasS As Boolean, _
    ByVal strSatpFiltroCitta As String, _
    ByVal strSatpFiltroProv As String, _
    ByVal nSatpFiltroZona As Integer, _
    ByVal strSatpFiltroCodart As String, _
    ByVal lSatpFiltroCodprob As Integer, _
    ByVal lSatpFiltroOpresp As Integer, _
    ByVal bSatpFiltroStatusA As Boolean, _
    ByVal bSatpFiltroStatusS As Boolean, _
    ByVal bSatpFiltroStatusO As Boolean, _
    ByVal bSatpFiltroStatusC As Boolean, _
    ByVal bSatpFiltroStatusZ As Boolean, _
    ByVal bSatpFiltroStatusD As Boolean, _
    ByVal bSatpFiltroStatusE As Boolean, _
    ByVal bSatpFiltroStatusH As Boolean, _
    ByVal bSatpFiltroStatusI As Boolean, _
    ByVal bSatpFiltroStatusQ As Boolean, _
    ByVal bSatpFiltroStatusR As Boolean, _
    ByVal bSatpFiltroStatusB As Boolean, _
    ByVal bOttimistico As Boolean, _
    ByRef ds As DataSet, _
    ByVal strAttprevcConfermato As String, _
    ByVal strWhereLeads As String, _
    ByVal bCheckOrd As Boolean, _
    ByVal bCheckInso As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim r As Int32
        Dim d As DataRow
        Dim strError As String
        Dim strSearch As String = ""
        Dim strTemp As String = ""

        Try

            Dim pars As New ArrayList(New Object() {strDitta, lSatpFiltroCodlead, lSatpFiltroCodchia, lSatpFiltroCommeca, nSatpFiltroCodtaco, _
                                                    bSatpFiltroSelOpinc, lSatpFiltroOpinc, strSatpFiltroOggetto, bSatpFiltroSchedulateN, bSatpFiltroSchedulateS, bSatpFiltroDataprev, strSatpFiltroDataprevIni, strSatpFiltroDataprevFin, _
                                                    bSatpFiltroFlevasC, bSatpFiltroFlevasS, strSatpFiltroCitta, strSatpFiltroProv, nSatpFiltroZona, strSatpFiltroCodart, _
                                                    lSatpFiltroCodprob, lSatpFiltroOpresp, bSatpFiltroStatusA, bSatpFiltroStatusS, bSatpFiltroStatusO, bSatpFiltroStatusC, bSatpFiltroStatusZ, bSatpFiltroStatusD, bSatpFiltroStatusE, _
                                                    bSatpFiltroStatusH, bSatpFiltroStatusI, bSatpFiltroStatusQ, bSatpFiltroStatusR, bSatpFiltroStatusB, bOttimistico, ds, strAttprevcConfermato, strWhereLeads, bCheckOrd, bCheckInso})

            Dim ret As Object = Nothing
            ' When a custom function handles the call, its DataSet is read back from pars(34),
            ' because a ByRef argument cannot flow back through the ArrayList. Its result is then
            ' returned and the built-in query is skipped.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, pars, ret) Then
                ds = DirectCast(pars(34), System.Data.DataSet)
                Return CType(ret, Boolean)
            End If

            ' isnull turns each missing description part into an empty string. A LEFT JOIN that
            ' finds no organig row therefore yields a single space in the ap_desopinc columns
            ' instead of NULL. The trailing comma is needed because xx_ord and xx_inso always
            ' follow.
            strSQL = "SELECT attprevc.*, le_descr1 AS ap_descodlead, " & _
                     "op_oggetto AS ap_descodchia, co_descr1 AS ap_descommeca, " & _
                     "tb_destaco AS ap_descodtaco, tb_color AS ap_color, op_prior, " & _
                     "isnull(organig.og_descont, '') + ' ' + isnull(organig.og_descont2, '') AS ap_desopinc, " & _
                     "tb_descena AS ap_descodcena, " & _
                    " le_indir, le_cap, le_citta, le_prov, le_telef, le_cell, le_latitud, le_longitud, " & _
                    " isnull(og1.og_descont, '') + ' ' + isnull(og1.og_descont2, '') AS ap_desopinc1, " & _
                    " isnull(og2.og_descont, '') + ' ' + isnull(og2.og_descont2, '') AS ap_desopinc2, " & _
                    " isnull(og3.og_descont, '') + ' ' + isnull(og3.og_descont2, '') AS ap_desopinc3, " & _
                    " isnull(og4.og_descont, '') + ' ' + isnull(og4.og_descont2, '') AS ap_desopinc4, " & _
                    " isnull(og5.og_descont, '') + ' ' + isnull(og5.og_descont2, '') AS ap_desopinc5, " & _
                    " isnull(og6.og_descont, '') + ' ' + isnull(og6.og_descont2, '') AS ap_desopinc6, " & _
                    " isnull(og7.og_descont, '') + ' ' + isnull(og7.og_descont2, '') AS ap_desopinc7, " & _
                    " isnull(og8.og_descont, '') + ' ' + isnull(og8.og_descont2, '') AS ap_desopinc8,  "
            ' With bCheckOrd, xx_ord counts testord rows with td_flevas = 'N' for the lead's
            ' le_conto. The td_conto <> 0 test gives leads whose conto is 0 a count of 0. When the
            ' check is off, the constant 0 keeps the column present, so the result schema does not
            ' depend on the flag.
            If bCheckOrd Then
                strSQL &= "isnull((SELECT count(0) FROM testord WHERE codditt = leads.codditt AND " & _
                    "        td_conto = leads.le_conto AND td_conto <> 0 AND td_flevas = 'N'), 0) as xx_ord, "
            Else
                strSQL &= "0 as xx_ord, "
            End If
            ' xx_inso is the last select item, so neither branch ends with a comma before FROM. It
            ' counts scaden rows with sc_flsaldato = 'N' and sc_insolu = 'S' for the lead's conto.
            If bCheckInso Then
                strSQL &= "isnull((SELECT count(sc_insolu) FROM scaden WHERE codditt = leads.codditt AND " & _
                    "        sc_conto = leads.le_conto AND sc_flsaldato = 'N' AND sc_insolu = 'S' AND sc_conto <> 0), 0) as xx_inso "
            Else
                strSQL &= "0 as xx_inso"
            End If

            ' The INNER JOIN on leads drops attprevc rows with no matching lead. The other LEFT
            ' JOINs keep rows even when the lookup is missing. Every join also matches codditt.
            ' organig is joined nine times under aliases, once per ap_opinc column. The op_status,
            ' op_codart, op_codprob and op_opresp conditions test nnchiam columns. An attprevc row
            ' with no nnchiam match has NULL there, so under SQL three-valued logic any "<>"
            ' status exclusion also removes that row. Codart is uppercased before comparison; Prov
            ' is compared as given.
            strSQL &= " FROM attprevc INNER JOIN leads ON attprevc.codditt = leads.codditt AND attprevc.ap_codlead = leads.le_codlead " & _
                                   "LEFT JOIN nnchiam ON attprevc.codditt = nnchiam.codditt AND attprevc.ap_codchia = nnchiam.op_codchia " & _
                                   "LEFT JOIN commess ON attprevc.codditt = commess.codditt AND attprevc.ap_commeca = commess.co_comme " & _
                                   "LEFT JOIN tabtaco ON attprevc.codditt = tabtaco.codditt AND attprevc.ap_codtaco = tabtaco.tb_codtaco " & _
                                   "LEFT JOIN organig ON attprevc.codditt = organig.codditt AND attprevc.ap_opinc = organig.og_progr " & _
                                   "LEFT JOIN organig as og1 ON attprevc.codditt = og1.codditt AND attprevc.ap_opinc1 = og1.og_progr " & _
                                   "LEFT JOIN organig as og2 ON attprevc.codditt = og2.codditt AND attprevc.ap_opinc2 = og2.og_progr " & _
                                   "LEFT JOIN organig as og3 ON attprevc.codditt = og3.codditt AND attprevc.ap_opinc3 = og3.og_progr " & _
                                   "LEFT JOIN organig as og4 ON attprevc.codditt = og4.codditt AND attprevc.ap_opinc4 = og4.og_progr " & _
                                   "LEFT JOIN organig as og5 ON attprevc.codditt = og5.codditt AND attprevc.ap_opinc5 = og5.og_progr " & _
                                   "LEFT JOIN organig as og6 ON attprevc.codditt = og6.codditt AND attprevc.ap_opinc6 = og6.og_progr " & _
                                   "LEFT JOIN organig as og7 ON attprevc.codditt = og7.codditt AND attprevc.ap_opinc7 = og7.og_progr " & _
                                   "LEFT JOIN organig as og8 ON attprevc.codditt = og8.codditt AND attprevc.ap_opinc8 = og8.og_progr " & _
                                   "LEFT JOIN tabcena ON attprevc.codditt = tabcena.codditt AND attprevc.ap_codcena = tabcena.tb_codcena " & _
                          "WHERE attprevc.codditt = " & CStrSQL(strDitta) & _
                               IIf(lSatpFiltroCodlead <> 0, " AND ap_codlead = " & lSatpFiltroCodlead, "").ToString & _
                               IIf(lSatpFiltroCodchia <> 0, " AND ap_codchia = " & lSatpFiltroCodchia, "").ToString & _
                               IIf(lSatpFiltroCommeca <> 0, " AND ap_commeca = " & lSatpFiltroCommeca, "").ToString & _
                               IIf(nSatpFiltroCodtaco <> 0, " AND ap_codtaco = " & nSatpFiltroCodtaco, "").ToString & _
                               IIf(bSatpFiltroFlevasC = False, " AND ap_flevas <> 'C'", "").ToString & _
                               IIf(bSatpFiltroFlevasS = False, " AND ap_flevas <> 'S'", "").ToString & _
                               IIf(strSatpFiltroProv.Trim <> "", " AND le_prov = " & CStrSQL(strSatpFiltroProv), "").ToString & _
                               IIf(nSatpFiltroZona <> 0, " AND le_zona = " & nSatpFiltroZona, "").ToString & _
                               IIf(strSatpFiltroCodart.Trim <> "", " AND op_codart = " & CStrSQL(strSatpFiltroCodart.ToUpper), "").ToString & _
                               IIf(lSatpFiltroCodprob <> 0, " AND op_codprob = " & lSatpFiltroCodprob, "").ToString & _
                               IIf(lSatpFiltroOpresp <> 0, " AND op_opresp = " & lSatpFiltroOpresp, "").ToString & _
                               IIf(bSatpFiltroStatusA = False, " AND op_status <> 'A'", "").ToString & _
                               IIf(bSatpFiltroStatusS = False, " AND op_status <> 'S'", "").ToString & _
                               IIf(bSatpFiltroStatusO = False, " AND op_status <> 'O'", "").ToString & _
                               IIf(bSatpFiltroStatusC = False, " AND op_status <> 'C'", "").ToString & _
                               IIf(bSatpFiltroStatusZ = False, " AND op_status <> 'Z'", "").ToString & _
                               IIf(bSatpFiltroStatusD = False, " AND op_status <> 'D'", "").ToString & _
                               IIf(bSatpFiltroStatusE = False, " AND op_status <> 'E'", "").ToString & _
                               IIf(bSatpFiltroStatusH = False, " AND op_status <> 'H'", "").ToString & _
                               IIf(bSatpFiltroStatusI = False, " AND op_status <> 'I'", "").ToString & _
                               IIf(bSatpFiltroStatusQ = False, " AND op_status <> 'Q'", "").ToString & _
                               IIf(bSatpFiltroStatusR = False, " AND op_status <> 'R'", "").ToString & _
                               IIf(bSatpFiltroStatusB = False, " AND op_status <> 'B'", "").ToString

            ' Matches the chosen operator in any of the nine ap_opinc columns. The surrounding
            ' parentheses stop the OR from escaping the chain of ANDs built above.
            If bSatpFiltroSelOpinc Then
                strSQL &= " AND (ap_opinc = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc1 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc2 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc3 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc4 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc5 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc6 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc7 = " & lSatpFiltroOpinc.ToString & _
                          " OR ap_opinc8 = " & lSatpFiltroOpinc.ToString & _
                          ") "
            End If

            ' The value "E" turns this filter off. Any other value must equal ap_confermato
            ' exactly.
            If strAttprevcConfermato <> "E" Then
                strSQL &= " AND ap_confermato = " & CStrSQL(strAttprevcConfermato)
            End If

            ' In optimistic mode the subject is wrapped in % at both ends, so "pump" becomes
            ' "%pump%". It is then uppercased, and * and ? become % and _. Because the wrapped
            ' text always holds a wildcard, the BETWEEN branch is only reachable when bOttimistico
            ' is False.
            If strSatpFiltroOggetto.Trim <> "" Then

                If bOttimistico Then
                    If Left(strSatpFiltroOggetto, 1) <> "%" Then
                        strSatpFiltroOggetto = "%" & strSatpFiltroOggetto
                    End If
                    If Right(strSatpFiltroOggetto, 1) <> "%" Then
                        strSatpFiltroOggetto = strSatpFiltroOggetto & "%"
                    End If
                End If
                strSearch = strSatpFiltroOggetto.ToUpper
                strSearch = strSearch.Replace("*", "%")
                strSearch = strSearch.Replace("?", "_")
                ' Text holding any wildcard is matched with LIKE against the uppercased
                ' ap_oggetto.
                If InStr(strSearch, "%") > 0 Or InStr(strSearch, "_") > 0 Then
                    strSQL &= " AND UPPER(ap_oggetto) LIKE " & CStrSQL(strSearch)
                Else

                    If strSearch.Length < 50 Then ' se la stringa è troppo lunga va in errore la stringa delle condizioni
                        ' Text without wildcards becomes a prefix range. For "PUMP", the upper
                        ' bound is "PUMP" followed by 251 Z characters, cut to 255 in total.
                        ' Subjects from "PUMP" up to that bound, such as "PUMP A", fall inside the
                        ' range.
                        strSQL &= " AND UPPER(ap_oggetto) BETWEEN " & CStrSQL(strSearch) & " AND " & CStrSQL(Left(strSearch & "".PadLeft(255, "Z"c), 255))
                    Else
                        ' From 50 characters up the text goes to LIKE unchanged. With no wildcard
                        ' in it, this matches only the exact uppercased subject.
                        strSQL &= " AND UPPER(ap_oggetto) LIKE " & CStrSQL(strSearch)
                    End If

                End If
            End If

            If bSatpFiltroSchedulateN Then strSQL &= " AND (ap_dataprev IS NULL"
            If bSatpFiltroSchedulateS Then
                If bSatpFiltroSchedulateN Then
                    strSQL &= " OR (ap_dataprev IS NOT NULL"
                Else
                    strSQL &= " AND ap_dataprev IS NOT NULL"
                End If
            End If
            If bSatpFiltroDataprev Then
                strSQL &= " AND ap_dataprev BETWEEN " & CDataSQL(strSatpFiltroDataprevIni) & " AND " & CDataSQL(strSatpFiltroDataprevFin)
            End If
            ' Closes exactly what was opened: two parentheses when both flags are set, one when
            ' only N is set. Moving the date filter after these lines would move it outside the
            ' group.
            If bSatpFiltroSchedulateN And bSatpFiltroSchedulateS Then strSQL &= "))"
            If bSatpFiltroSchedulateN And Not bSatpFiltroSchedulateS Then strSQL &= ")"

            ' The city is uppercased and wildcards are mapped as for the subject. Under 28
            ' characters, with no wildcard at either end, a % is added at the end, so "ROM" becomes
            ' "ROM%" and matches as a prefix.
            If strSatpFiltroCitta.Trim <> "" Then
                strSearch = strSatpFiltroCitta.ToUpper

                strSearch = strSearch.Replace("*", "%")
                strSearch = strSearch.Replace("?", "_")

                If strSearch.Length < 28 Then ' se la stringa è troppo lunga va in errore la stringa delle condizioni
                    If Left(strSearch, 1) <> "%" And Left(strSearch, 1) <> "_" Then
                        If Right(strSearch, 1) <> "%" And Right(strSearch, 1) <> "_" Then
                            strSearch &= "%"
                        End If
                    End If
                End If
                ' Unlike the subject, le_citta is not wrapped in UPPER, so case handling rests on
                ' the column's collation. Text of 28 or more characters is used as given.
                strSQL &= " AND le_citta LIKE " & CStrSQL(strSearch)
            End If

            ' strTemp is cleared before the call, and whatever TraduciWhere leaves in it is
            ' appended verbatim to the WHERE clause. It must therefore start with its own
            ' connective, such as AND.
            If strWhereLeads.Trim <> "" Then
                strTemp = ""
                TraduciWhere(strWhereLeads, strTemp)
                strSQL &= strTemp
            End If

            ' OpenRecordset names the result table "DATI"; the loop below and the callers read it
            ' by that name.
            ds = OpenRecordset(strSQL, , "DATI")

            ' Each non-zero ap_oraprev is replaced in place with ConvOra100Ora60 of its decimal
            ' value; a value of zero is left as read. The write through Rows(r) targets the same
            ' row that d refers to.
            For r = 0 To ds.Tables("DATI").Rows.Count - 1
                d = ds.Tables("DATI").Rows(r)
                If NTSCDec(d!ap_oraprev) <> 0 Then
                    ds.Tables("DATI").Rows(r)!ap_oraprev = ConvOra100Ora60(NTSCDec(d!ap_oraprev))
                End If
                d = Nothing
            Next
            Return True


        Catch ex As Exception
            ' The error is only logged. Control leaves the Try and reaches End Function without a
            ' Return, so the caller gets False. ds may still hold whatever was assigned before the
            ' failure.
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Loads attprevc rows whose ap_flevas is not 'S'. Unless bVisAttPrevChiamateChiuse is set,
    ''' rows whose call status is 'C' or 'Z' are excluded as well. Unlike SelezionaAttprevc, there
    ''' is no custom-function hook. The description is built without isnull, so a NULL in either
    ''' og_descont part gives a NULL ap_desopinc.
    ''' </summary>
    Public Overridable Function SelezionaAttprevcInApertura(ByVal strDitta As String, _
                                                            ByVal bVisAttPrevChiamateChiuse As Boolean, _
                                                            ByRef ds As DataSet) As Boolean


        Dim strSQL As String = ""
        Dim i As Int32
        Dim d As DataRow
        Dim strError As String

        Try

            ' ap_color comes from tb_color in tabtaco, the only joined table whose columns are
            ' selected with no prefix here.
            strSQL = "SELECT attprevc.*, le_descr1 AS ap_descodlead, " & _
                     "op_oggetto AS ap_descodchia, co_descr1 AS ap_descommeca, " & _
                     "tb_destaco AS ap_descodtaco, tb_color AS ap_color, " & _
                     "organig.og_descont + ' ' + organig.og_descont2 AS ap_desopinc, " & _
                     "tb_descena AS ap_descodcena " & _
                     " FROM attprevc INNER JOIN leads ON attprevc.codditt = leads.codditt AND attprevc.ap_codlead = leads.le_codlead " & _
                                   "LEFT JOIN nnchiam ON attprevc.codditt = nnchiam.codditt AND attprevc.ap_codchia = nnchiam.op_codchia " & _
                                   "LEFT JOIN commess ON attprevc.codditt = commess.codditt AND attprevc.ap_commeca = commess.co_comme " & _
                                   "LEFT JOIN tabtaco ON attprevc.codditt = tabtaco.codditt AND attprevc.ap_codtaco = tabtaco.tb_codtaco " & _
                                   "LEFT JOIN organig ON attprevc.codditt = organig.codditt AND attprevc.ap_opinc = organig.og_progr " & _
                                   "LEFT JOIN tabcena ON attprevc.codditt = tabcena.codditt AND attprevc.ap_codcena = tabcena.tb_codcena " & _
                          "WHERE attprevc.codditt = " & CStrSQL(strDitta) & _
                                " AND ap_flevas <> 'S'" & _
                               IIf(bVisAttPrevChiamateChiuse = False, " AND nnchiam.op_status NOT IN ('C', 'Z')", "").ToString

            ' ds is assigned before the row count is checked, so a caller that gets False because
            ' nothing matched still receives the empty "DATI" table.
            ds = OpenRecordset(strSQL, , "DATI")

            ' An empty result returns False, the same value an exception produces. Callers cannot
            ' tell "no rows" from "failed" by the return value alone.
            If ds.Tables("DATI").Rows.Count = 0 Then
                Return False
            End If

            ' Same in-place ap_oraprev conversion as in SelezionaAttprevc; rows with zero are
            ' untouched.
            For i = 0 To ds.Tables("DATI").Rows.Count - 1
                d = ds.Tables("DATI").Rows(i)
                If NTSCDec(d!ap_oraprev) <> 0 Then
                    ds.Tables("DATI").Rows(i)!ap_oraprev = ConvOra100Ora60(NTSCDec(d!ap_oraprev))
                End If
                d = Nothing
            Next
            Return True

        Catch ex As Exception
            ' Logged like the other methods; with no Return reached, the result is False.
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Takes the same filters as the longer overload of SelezionaChiamate, except for its last five
    ''' arguments. It passes False and four empty strings for those and returns the longer
    ''' overload's result unchanged.
    ''' </summary>
    Public Overridable Function SelezionaChiamate(ByVal strDitta As String, _
    ByVal bSnncFiltroStatusA As Boolean, _
    ByVal bSnncFiltroStatusB As Boolean, _
    ByVal bSnncFiltroStatusC As Boolean, _
    ByVal bSnncFiltroStatusD As Boolean, _
    ByVal bSnncFiltroStatusE As Boolean, _
    ByVal bSnncFiltroStatusH As Boolean, _
    ByVal bSnncFiltroStatusI As Boolean, _
    ByVal bSnncFiltroStatusO As Boolean, _
    ByVal bSnncFiltroStatusQ As Boolean, _
    ByVal bSnncFiltroStatusR As Boolean, _
    ByVal bSnncFiltroStatusS As Boolean, _
    ByVal bSnncFiltroStatusZ As Boolean, _
    ByVal bSnncFiltroPriorA As Boolean, _
    ByVal bSnncFiltroPriorB As Boolean, _
    ByVal bSnncFiltroPriorN As Boolean, _
    ByVal bSnncFiltroAssegnatoN As Boolean, _
    ByVal bSnncFiltroAssegnatoS As Boolean, _
    ByVal bSnncFiltroRmaN As Boolean, _
    ByVal bSnncFiltroRmaS As Boolean, _
    ByVal bSnncFiltroArrmatN As Boolean, _
    ByVal bSnncFiltroArrmatS As Boolean, _
    ByVal bSnncFiltroRestmatN As Boolean, _
    ByVal bSnncFiltroRestmatS As Boolean, _
    ByVal lSnncFiltroCodlead As Integer, _
    ByVal strSnncFiltroCodart As String, _
    ByVal strSnncFiltroOggetto As String, _
    ByVal lSnncFiltroOpinc As Integer, _
    ByVal lSnncFiltroOpresp As Integer, _
    ByVal lSnncFiltroRespcl As Integer, _
    ByVal strSnncFiltroDatchiaIni As String, _
    ByVal strSnncFiltroDatchiaFin As String, _
    ByVal nSnncFiltroCodtchiIni As Integer, _
    ByVal nSnncFiltroCodtchiFin As Integer, _
    ByVal bSnncFiltroDatchiu As Boolean, _
    ByVal strSnncFiltroDatchiuIni As String, _
    ByVal strSnncFiltroDatchiuFin As String, _
    ByVal bSnncFiltroApcommN As Boolean, _
    ByVal bSnncFiltroApcommS As Boolean, _
    ByVal lSnncFiltroCommecaIni As Integer, _
    ByVal lSnncFiltroCommecaFin As Integer, _
    ByVal bSnncOttimistico As Boolean, _
    ByVal strSnncTabella As String, _
    ByRef ds As DataSet) As Boolean

        Try


            ' ds is passed ByRef straight through, so the DataSet the longer overload assigns
            ' reaches this method's caller.
            Return SelezionaChiamate(strDitta, bSnncFiltroStatusA, bSnncFiltroStatusB, bSnncFiltroStatusC, bSnncFiltroStatusD, bSnncFiltroStatusE, bSnncFiltroStatusH, bSnncFiltroStatusI, bSnncFiltroStatusO, _
              bSnncFiltroStatusQ, bSnncFiltroStatusR, bSnncFiltroStatusS, bSnncFiltroStatusZ, bSnncFiltroPriorA, bSnncFiltroPriorB, bSnncFiltroPriorN, bSnncFiltroAssegnatoN, bSnncFiltroAssegnatoS, bSnncFiltroRmaN, _
              bSnncFiltroRmaS, bSnncFiltroArrmatN, bSnncFiltroArrmatS, bSnncFiltroRestmatN, bSnncFiltroRestmatS, lSnncFiltroCodlead, strSnncFiltroCodart, strSnncFiltroOggetto, lSnncFiltroOpinc, lSnncFiltroOpresp, lSnncFiltroRespcl, _
              strSnncFiltroDatchiaIni, strSnncFiltroDatchiaFin, nSnncFiltroCodtchiIni, nSnncFiltroCodtchiFin, bSnncFiltroDatchiu, strSnncFiltroDatchiuIni, strSnncFiltroDatchiuFin, bSnncFiltroApcommN, bSnncFiltroApcommS, _
              lSnncFiltroCommecaIni, lSnncFiltroCommecaFin, bSnncOttimistico, strSnncTabella, ds, False, "", "", "", "")


        Catch ex As Exception
            ' An exception raised by the forwarded call is logged here, and the method then
            ' returns False.
            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        Finally
        End Try

    End Function

End Class
