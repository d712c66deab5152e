' Answers whether at least one service-call row in nnchiam matches a set of status and flag
' filters, code and date ranges and a text pattern, and offers the same kind of yes/no check for
' leads. The short call overload forwards to the full one with the call-type exclusion switched
' off. The full overload first gives CheckInvokeCustomFunction the chance to supply the answer,
' and only builds SQL when that call declines. Every filter clause is appended to strQueryBasic,
' which then goes either into a plain TOP 1 query on nnchiam or into both halves of a UNION with
' attprevc. The call checks log errors and yield False, while the lead check rethrows them as
' NTSException.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCSGSER
    Inherits CLD__BASE

    ''' <summary>
    ''' Controlla se esiste almeno una chiamata (nnchiam) che possiede le caratteristiche passate in ingresso
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <returns>Restituisce True se esiste almeno una chiamata con tali caratteristiche</returns>
    Public Overridable Function CheckSelezioneChiamate(ByVal strDitta As String, _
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
                                                       ByVal strSnncTabella As String) As Boolean
      ' Forwards every argument unchanged and adds bSnncFiltroEsclTchi = False with four empty
      ' codes, so the NOT IN block of the full overload is skipped and the result matches the full
      ' overload with that filter off.
      Try
        Return CheckSelezioneChiamate(strDitta, bSnncFiltroStatusA, bSnncFiltroStatusB, bSnncFiltroStatusC, bSnncFiltroStatusD, bSnncFiltroStatusE, bSnncFiltroStatusH, bSnncFiltroStatusI, bSnncFiltroStatusO, bSnncFiltroStatusQ, bSnncFiltroStatusR, bSnncFiltroStatusS, bSnncFiltroStatusZ, bSnncFiltroPriorA, bSnncFiltroPriorB, bSnncFiltroPriorN, bSnncFiltroAssegnatoN, bSnncFiltroAssegnatoS, bSnncFiltroRmaN, bSnncFiltroRmaS, bSnncFiltroArrmatN, bSnncFiltroArrmatS, bSnncFiltroRestmatN, bSnncFiltroRestmatS, lSnncFiltroCodlead, strSnncFiltroCodart, strSnncFiltroOggetto, lSnncFiltroOpinc, lSnncFiltroOpresp, lSnncFiltroRespcl, strSnncFiltroDatchiaIni, strSnncFiltroDatchiaFin, nSnncFiltroCodtchiIni, nSnncFiltroCodtchiFin, bSnncFiltroDatchiu, strSnncFiltroDatchiuIni, strSnncFiltroDatchiuFin, bSnncFiltroApcommN, bSnncFiltroApcommS, lSnncFiltroCommecaIni, lSnncFiltroCommecaFin, bSnncOttimistico, strSnncTabella, False, "", "", "", "")
      Catch ex As Exception
        ' GestError logs the failure, and the function then ends without a Return, so Visual Basic
        ' yields the Boolean default False; callers cannot tell an error apart from "no matching
        ' call".
        Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
    End Function


    ''' <summary>
    ''' Controlla se esiste almeno una chiamata (nnchiam) che possiede le caratteristiche passate in ingresso
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <returns>Restituisce True se esiste almeno una chiamata con tali caratteristiche</returns>
    Public Overridable Function CheckSelezioneChiamate(ByVal strDitta As String, _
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
                                                       ByVal bSnncFiltroEsclTchi As Boolean, _
                                                       ByVal strSnncFiltroEsclTchi1 As String, _
                                                       ByVal strSnncFiltroEsclTchi2 As String, _
                                                       ByVal strSnncFiltroEsclTchi3 As String, _
                                                       ByVal strSnncFiltroEsclTchi4 As String) As Boolean

      ' strQuery receives the finished statement, strQueryBasic gathers the " AND ..." filter
      ' fragments shared by every query shape, and strSql holds the transformed text for the
      ' op_oggetto pattern.
      Dim strQuery As String = ""
      Dim strQueryBasic As String
      Dim strSql As String = ""
      strQueryBasic = ""

      ' Created before the Try so that the Finally block always has an instance to clear and
      ' dispose, even when an exception or an early Return leaves the Try.
      Dim objTable As New DataTable

      Try

        Dim oList As ArrayList

        Dim objReturn As Object = Nothing

        ' Packs every argument in declaration order so that a custom implementation can receive
        ' exactly the parameters of this overload.
        oList = New ArrayList(New Object() {strDitta, _
                                            bSnncFiltroStatusA, _
                                            bSnncFiltroStatusB, _
                                            bSnncFiltroStatusC, _
                                            bSnncFiltroStatusD, _
                                            bSnncFiltroStatusE, _
                                            bSnncFiltroStatusH, _
                                            bSnncFiltroStatusI, _
                                            bSnncFiltroStatusO, _
                                            bSnncFiltroStatusQ, _
                                            bSnncFiltroStatusR, _
                                            bSnncFiltroStatusS, _
                                            bSnncFiltroStatusZ, _
                                            bSnncFiltroPriorA, _
                                            bSnncFiltroPriorB, _
                                            bSnncFiltroPriorN, _
                                            bSnncFiltroAssegnatoN, _
                                            bSnncFiltroAssegnatoS, _
                                            bSnncFiltroRmaN, _
                                            bSnncFiltroRmaS, _
                                            bSnncFiltroArrmatN, _
                                            bSnncFiltroArrmatS, _
                                            bSnncFiltroRestmatN, _
                                            bSnncFiltroRestmatS, _
                                            lSnncFiltroCodlead, _
                                            strSnncFiltroCodart, _
                                            strSnncFiltroOggetto, _
                                            lSnncFiltroOpinc, _
                                            lSnncFiltroOpresp, _
                                            lSnncFiltroRespcl, _
                                            strSnncFiltroDatchiaIni, _
                                            strSnncFiltroDatchiaFin, _
                                            nSnncFiltroCodtchiIni, _
                                            nSnncFiltroCodtchiFin, _
                                            bSnncFiltroDatchiu, _
                                            strSnncFiltroDatchiuIni, _
                                            strSnncFiltroDatchiuFin, _
                                            bSnncFiltroApcommN, _
                                            bSnncFiltroApcommS, _
                                            lSnncFiltroCommecaIni, _
                                            lSnncFiltroCommecaFin, _
                                            bSnncOttimistico, _
                                            strSnncTabella, _
                                            bSnncFiltroEsclTchi, _
                                            strSnncFiltroEsclTchi1, _
                                            strSnncFiltroEsclTchi2, _
                                            strSnncFiltroEsclTchi3, _
                                            strSnncFiltroEsclTchi4})

        ' When this call returns True, objReturn is taken as the answer and none of the SQL below
        ' is built or run; otherwise the built-in query decides.
        If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oList, objReturn) Then

          ' CBool converts whatever the custom function placed in objReturn, so that value must be
          ' convertible to Boolean or the Catch handles the failure.
          Return CBool(objReturn)

        Else

          ' Dati opzionali
          strQueryBasic &= IIf(bSnncFiltroStatusD = False, " AND op_status <> 'D'", "").ToString
          ' Each status flag left False excludes its letter, and a flag set True adds nothing, so
          ' with all twelve True there is no status clause at all. With only A and C True, ten
          ' "<>" conditions are added. Once any clause is present, rows whose op_status is NULL
          ' also drop out, because a SQL comparison with NULL is never true.
          strQueryBasic &= IIf(bSnncFiltroStatusA = False, " AND op_status <> 'A'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusE = False, " AND op_status <> 'E'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusH = False, " AND op_status <> 'H'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusI = False, " AND op_status <> 'I'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusO = False, " AND op_status <> 'O'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusS = False, " AND op_status <> 'S'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusQ = False, " AND op_status <> 'Q'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusR = False, " AND op_status <> 'R'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusC = False, " AND op_status <> 'C'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusZ = False, " AND op_status <> 'Z'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroStatusB = False, " AND op_status <> 'B'", "").ToString

          ' Priority is compared as a number: flag B excludes 0.5, flag N excludes 1 and flag A
          ' excludes 2. A row with any other op_prior value passes all three tests.
          strQueryBasic &= IIf(bSnncFiltroPriorB = False, " AND op_prior <> 0.5", "").ToString
          strQueryBasic &= IIf(bSnncFiltroPriorN = False, " AND op_prior <> 1", "").ToString
          strQueryBasic &= IIf(bSnncFiltroPriorA = False, " AND op_prior <> 2", "").ToString

          ' Each column below has a pair of N/S flags. Clearing one excludes that value, and
          ' clearing both excludes both, so only rows holding some third non-NULL value would
          ' still match.
          strQueryBasic &= IIf(bSnncFiltroAssegnatoN = False, " AND op_assegnato <> 'N'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroAssegnatoS = False, " AND op_assegnato <> 'S'", "").ToString

          strQueryBasic &= IIf(bSnncFiltroRmaN = False, " AND op_rma <> 'N'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroRmaS = False, " AND op_rma <> 'S'", "").ToString

          strQueryBasic &= IIf(bSnncFiltroArrmatN = False, " AND op_arrmat <> 'N'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroArrmatS = False, " AND op_arrmat <> 'S'", "").ToString

          strQueryBasic &= IIf(bSnncFiltroRestmatN = False, " AND op_restmat <> 'N'", "").ToString
          strQueryBasic &= IIf(bSnncFiltroRestmatS = False, " AND op_restmat <> 'S'", "").ToString

          ' Zero means "no filter" for these numeric codes. For example, lSnncFiltroCodlead = 42
          ' appends " AND op_codlead = 42". IIf evaluates both branches, but building the unused
          ' string has no side effect.
          strQueryBasic &= IIf(lSnncFiltroCodlead <> 0, " AND op_codlead = " & lSnncFiltroCodlead, "").ToString
          ' An empty or blank article code adds nothing; otherwise the value goes through CStrSQL
          ' before being placed in the text. Calling Trim on a Nothing string throws, and that
          ' exception ends in the Catch with a False result.
          strQueryBasic &= IIf(strSnncFiltroCodart.Trim <> "", " AND op_codart = " & CStrSQL(strSnncFiltroCodart), "").ToString
          strQueryBasic &= IIf(lSnncFiltroOpinc <> 0, " AND op_opinc = " & lSnncFiltroOpinc, "").ToString
          strQueryBasic &= IIf(lSnncFiltroOpresp <> 0, " AND op_opresp = " & lSnncFiltroOpresp, "").ToString
          strQueryBasic &= IIf(lSnncFiltroRespcl <> 0, " AND op_respcl = " & lSnncFiltroRespcl, "").ToString

          ' Varaibile
          If strSnncFiltroOggetto.Trim <> "" Then
            ' In optimistic mode the text gets a leading and a trailing asterisk unless it already
            ' has them. For example, "pump" becomes "*pump*" and then the pattern "%PUMP%", a
            ' contains-search. The check uses the untrimmed value, so surrounding spaces remain
            ' part of the pattern.
            If bSnncOttimistico Then
              If Left(strSnncFiltroOggetto, 1) <> "*" Then
                strSnncFiltroOggetto = "*" & strSnncFiltroOggetto
              End If
              If Right(strSnncFiltroOggetto, 1) <> "*" Then
                strSnncFiltroOggetto = strSnncFiltroOggetto & "*"
              End If
            End If
            ' Both the pattern and the column are upper-cased, so the match ignores letter case.
            ' The user wildcards * and ? are mapped to the SQL LIKE wildcards % and _.
            strSql = strSnncFiltroOggetto.ToUpper
            strSql = strSql.Replace("*", "%")
            strSql = strSql.Replace("?", "_")
            ' A literal % or _ typed by the user also counts as a wildcard here, because the test
            ' runs after the replacement.
            If InStr(strSql, "%") > 0 Or InStr(strSql, "_") > 0 Then
              strQueryBasic &= " AND UPPER(op_oggetto) LIKE " & CStrSQL(strSql)
            Else
              If strSql.Length < 255 Then
                ' Without wildcards, the range from the text up to the text padded with Z to 255
                ' characters acts as a starts-with search. For example, "PUMP" gives BETWEEN
                ' 'PUMP' AND 'PUMP' followed by 251 Z's. Text of 255 characters or more falls to
                ' LIKE without wildcards, which behaves as an equality test.
                strQueryBasic &= " AND UPPER(op_oggetto) BETWEEN " & CStrSQL(strSql) & " AND " & CStrSQL(Left(strSql & "".PadLeft(255, "Z"c), 255))
              Else
                strQueryBasic &= " AND UPPER(op_oggetto) LIKE " & CStrSQL(strSql)
              End If
            End If
          End If
          ' The opening-date clause is added only when either bound differs from the default span
          ' 01/01/1900–31/12/2099. When it is added, both bounds are used, so changing only the
          ' start still sends the end as given.
          If NTSCDate(strSnncFiltroDatchiaIni) <> NTSCDate(IntSetDate("01/01/1900")) Or _
             NTSCDate(strSnncFiltroDatchiaFin) <> NTSCDate(IntSetDate("31/12/2099")) Then
            strQueryBasic &= " AND op_datchia BETWEEN " & CDataSQL(strSnncFiltroDatchiaIni) & " AND " & CDataSQL(strSnncFiltroDatchiaFin)
          End If
          ' The default type-code span is 0..9999, and anything else adds a BETWEEN on op_codtchi.
          ' Because both values are Integers, they are concatenated straight into the SQL.
          If nSnncFiltroCodtchiIni <> 0 Or nSnncFiltroCodtchiFin <> 9999 Then
            strQueryBasic &= " AND op_codtchi BETWEEN " & nSnncFiltroCodtchiIni & " AND " & nSnncFiltroCodtchiFin
          End If
          ' The closing-date range depends only on this flag, with no default-bound test, so
          ' whatever bounds are passed are applied as given.
          If bSnncFiltroDatchiu Then
            strQueryBasic &= " AND op_datchiu BETWEEN " & CDataSQL(strSnncFiltroDatchiuIni) & " AND " & CDataSQL(strSnncFiltroDatchiuFin)
          End If

          ' op_apcomm follows the same N/S exclusion pattern as the flags above. The op_commeca
          ' range is considered only when S values are allowed, because it refers to rows tied to
          ' a commessa.
          If bSnncFiltroApcommN = False Then
            strQueryBasic &= " AND op_apcomm <> 'N'"
          End If
          If bSnncFiltroApcommS = False Then
            strQueryBasic &= " AND op_apcomm <> 'S'"
          Else
            ' The default span 0..999999999 leaves op_commeca unfiltered; any other pair adds a
            ' BETWEEN on it.
            If lSnncFiltroCommecaIni <> 0 Or lSnncFiltroCommecaFin <> 999999999 Then
              strQueryBasic &= " AND op_commeca BETWEEN " & lSnncFiltroCommecaIni & " AND " & lSnncFiltroCommecaFin
            End If
          End If

          ' Each of the four codes whose NTSCInt value is non-zero is appended with a trailing
          ' comma. For example, if the four values give 3, 0, 7 and 0, the clause becomes " AND
          ' op_codtchi NOT IN (3,7)".
          If bSnncFiltroEsclTchi Then

            strQueryBasic += " AND op_codtchi NOT IN ("

            If CLN__STD.NTSCInt(strSnncFiltroEsclTchi1) <> 0 Then strQueryBasic += CLN__STD.NTSCInt(strSnncFiltroEsclTchi1) & ","
            If CLN__STD.NTSCInt(strSnncFiltroEsclTchi2) <> 0 Then strQueryBasic += CLN__STD.NTSCInt(strSnncFiltroEsclTchi2) & ","
            If CLN__STD.NTSCInt(strSnncFiltroEsclTchi3) <> 0 Then strQueryBasic += CLN__STD.NTSCInt(strSnncFiltroEsclTchi3) & ","
            If CLN__STD.NTSCInt(strSnncFiltroEsclTchi4) <> 0 Then strQueryBasic += CLN__STD.NTSCInt(strSnncFiltroEsclTchi4) & ","
            ' This drops the last character, which is the comma after the final listed code,
            ' before the list is closed. With no code kept, the opening of the clause is removed.
            If Right(strQueryBasic, 1) = "," Then
              strQueryBasic = Left(strQueryBasic, Len(strQueryBasic) - 1)

              ' Closes the list only in the branch where at least one code was written, so a NOT
              ' IN with an empty list is never produced.
              strQueryBasic += ")"
            Else
              strQueryBasic = Left(strQueryBasic, Len(strQueryBasic) - Len(" AND op_codtchi NOT IN ("))
            End If

          End If

          ' The literal "CHIAMATA" selects a plain search on nnchiam. Any other value of
          ' strSnncTabella, including an empty one, takes the UNION form below.
          If strSnncTabella = "CHIAMATA" Then

            ' TOP 1 is enough because the caller only needs to know whether a row exists, not how
            ' many there are.
            strQuery = "SELECT TOP 1 op_codchia FROM nnchiam" & _
              " WHERE codditt = " & CStrSQL(strDitta) & strQueryBasic

          Else

            ' The first half takes calls that have an attprevc row with ap_flevas = 'C', and the
            ' second takes calls with no attprevc row at all for the company. strQueryBasic is
            ' appended to both halves, so every filter applies to each. With TOP 1 on each side,
            ' at most two rows come back.
            strQuery = "SELECT TOP 1 op_codchia FROM nnchiam" & _
              " INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia" & _
              " WHERE attprevc.codditt = " & CStrSQL(strDitta) & _
              " AND attprevc.ap_flevas = 'C'" & strQueryBasic & _
              " UNION ALL SELECT TOP 1 op_codchia FROM nnchiam" & _
              " WHERE nnchiam.codditt = " & CStrSQL(strDitta) & strQueryBasic & _
              " AND nnchiam.op_codchia NOT IN (" & _
              "SELECT ap_codchia FROM attprevc WHERE attprevc.codditt = " & CStrSQL(strDitta) & ")"

          End If

          ' The query runs against the DBAZI database, and the row count alone decides the result:
          ' zero rows gives False and any row gives True.
          objTable = OpenRecordSet(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
          If objTable.Rows.Count = 0 Then
            Return False
          Else
            Return True
          End If

        End If

      Catch ex As Exception
        ' As in the short overload, the error is logged and execution leaves the function without
        ' a Return, so the result is False.
        Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
        ' Runs on every exit path, including the early Returns and the custom-function path, and
        ' releases the table that was created before the Try.
        objTable.Clear()
        objTable.Dispose()
      End Try

    End Function


    ''' <summary>
    ''' Controlla se esitono dei lead che rispondono ai filtri impostati
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="bIsCrmUser">Se T trattasi di un utente crm</param>
    ''' <param name="strSubQueryFiltroLeadVis">Subquery sulla tabella nclieni per i filtri sulla visibilità dei clienti</param>
    ''' <returns>Restituisce True se esiste almeno un lead che rispetta le caratteristiche specificate</returns>
    Public Overridable Function CheckSelezioneLeads(ByVal strDitta As String, _
                                          ByVal bSleaFiltroStatusA As Boolean, _
                                          ByVal bSleaFiltroStatusI As Boolean, _
                                          ByVal bSleaFiltroStatusP As Boolean, _
                                          ByVal nSleaFiltroContattato As Integer, _
                                          ByVal nSleaFiltroNonint As Integer, _
                                          ByVal nSleaFiltroTipoLead As Integer, _
                                          ByVal strSleaFiltroDescr1 As String, _
                                          ByVal strSleaFiltroSiglaric As String, _
                                          ByVal nSleaFiltroCodcana As Integer, _
                                          ByVal nSleaFiltroAgente As Integer, _
                                          ByVal nSleaFiltroAgente2 As Integer, _
                                          ByVal strSleaFiltroCitta As String, _
                                          ByVal strSleaFiltroProv As String, _
                                          ByVal nSleaFiltroZona As Integer, _
                                          ByVal nSleaFiltroCateg As Integer, _
                                          ByVal lSleaFiltroCodpartn As Integer, _
                                          ByVal nSleaFiltroCodperv As Integer, _
                                          ByVal lSleaFiltroOpinc As Integer, _
                                          ByVal bSleaFiltroAbilPrivacy As Boolean, _
                                          ByVal strSleaFiltroPrivacy As String, _
                                          ByVal bOttimistico As Boolean, _
                                          ByVal strWhereFxax As String, _
                                          ByVal bIsCrmUser As Boolean, _
                                          ByVal strSubQueryFiltroLeadVis As String) As Boolean
      ' Forwards every argument to the overload that takes one more string, passing an empty
      ' string for it.
      Try
        Return CheckSelezioneLeads(strDitta, bSleaFiltroStatusA, bSleaFiltroStatusI, bSleaFiltroStatusP, nSleaFiltroContattato, nSleaFiltroNonint, nSleaFiltroTipoLead, strSleaFiltroDescr1, strSleaFiltroSiglaric, nSleaFiltroCodcana, nSleaFiltroAgente, nSleaFiltroAgente2, strSleaFiltroCitta, strSleaFiltroProv, nSleaFiltroZona, nSleaFiltroCateg, lSleaFiltroCodpartn, nSleaFiltroCodperv, lSleaFiltroOpinc, bSleaFiltroAbilPrivacy, strSleaFiltroPrivacy, bOttimistico, strWhereFxax, bIsCrmUser, strSubQueryFiltroLeadVis, "")
      Catch ex As Exception
        ' Unlike the call checks, a failure here is rethrown as NTSException built from
        ' GestError's text, with no log file passed, so the caller sees the error instead of a
        ' False result.
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End Try
    End Function

  End Class
