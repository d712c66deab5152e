' Queries rows of the nnchiam table for one company (codditt), joined to lookup tables for their
' descriptions, and returns them in a DataSet whose table is named DATI. SelezionaChiamate turns a
' long set of include flags and ranges into a WHERE suffix and, depending on strSnncTabella,
' returns either one row per nnchiam record or rows expanded by their attprevc records.
' SelezionaElencoChiamate returns the first shape, restricted to an explicit code list that
' ElencoCodiciSQL checks and rebuilds. Both run the SQL through the inherited OpenRecordset, pass
' the DATI table to a completion routine and then call AcceptChanges. An exception is handed to
' CLN__STD.GestError and the method returns False, while True means ds holds the loaded data.
Partial Public Class CLDCSGSER

  Inherits CLD__BASE

#Region "Public Method (Sicurezza)"
#End Region


#Region "Public Method (Database)"
  ''' <summary>
  ''' Returns True after loading the filtered rows into ds, or False after an exception has been
  ''' logged through GestError; on False, ds may already be assigned if the failure came after
  ''' OpenRecordset. Each Boolean filter is an include switch: True lets rows with that value
  ''' through and False adds an exclusion. So with every flag True and every range at its default,
  ''' no filter is applied besides the company.
  ''' </summary>
  Public Overridable Function SelezionaChiamate(ByVal strDitta As String, ByVal bSnncFiltroStatusA As Boolean, ByVal bSnncFiltroStatusB As Boolean, _
                                                ByVal bSnncFiltroStatusC As Boolean, ByVal bSnncFiltroStatusD As Boolean, ByVal bSnncFiltroStatusE As Boolean, _
                                                ByVal bSnncFiltroStatusH As Boolean, ByVal bSnncFiltroStatusI As Boolean, ByVal bSnncFiltroStatusO As Boolean, _
                                                ByVal bSnncFiltroStatusQ As Boolean, ByVal bSnncFiltroStatusR As Boolean, ByVal bSnncFiltroStatusS As Boolean, _
                                                ByVal bSnncFiltroStatusZ As Boolean, ByVal bSnncFiltroPriorA As Boolean, ByVal bSnncFiltroPriorB As Boolean, _
                                                ByVal bSnncFiltroPriorN As Boolean, ByVal bSnncFiltroAssegnatoN As Boolean, ByVal bSnncFiltroAssegnatoS As Boolean, _
                                                ByVal bSnncFiltroRmaN As Boolean, ByVal bSnncFiltroRmaS As Boolean, ByVal bSnncFiltroArrmatN As Boolean, _
                                                ByVal bSnncFiltroArrmatS As Boolean, ByVal bSnncFiltroRestmatN As Boolean, ByVal bSnncFiltroRestmatS As Boolean, _
                                                ByVal lSnncFiltroCodlead As Integer, ByVal strSnncFiltroCodart As String, ByVal strSnncFiltroOggetto As String, _
                                                ByVal lSnncFiltroOpinc As Integer, ByVal lSnncFiltroOpresp As Integer, ByVal lSnncFiltroRespcl As Integer, _
                                                ByVal strSnncFiltroDatchiaIni As String, ByVal strSnncFiltroDatchiaFin As String, ByVal nSnncFiltroCodtchiIni As Integer, _
                                                ByVal nSnncFiltroCodtchiFin As Integer, ByVal bSnncFiltroDatchiu As Boolean, ByVal strSnncFiltroDatchiuIni As String, _
                                                ByVal strSnncFiltroDatchiuFin As String, ByVal bSnncFiltroApcommN As Boolean, ByVal bSnncFiltroApcommS As Boolean, _
                                                ByVal lSnncFiltroCommecaIni As Integer, ByVal lSnncFiltroCommecaFin As Integer, ByVal bSnncOttimistico As Boolean, _
                                                ByVal strSnncTabella As String, ByRef ds As DataSet, ByVal bSnncFiltroEsclTchi As Boolean, _
                                                ByVal strSnncFiltroEsclTchi1 As String, ByVal strSnncFiltroEsclTchi2 As String, ByVal strSnncFiltroEsclTchi3 As String, ByVal strSnncFiltroEsclTchi4 As String) As Boolean
    Dim sSQLSel As String = ""
    Dim strSQLWHERE As String = ""
    ' Holds the description filter after wildcard translation, while strSnncFiltroOggetto keeps
    ' the caller's text plus any * padding added in optimistic mode.
    Dim strSQLWHERESearch As String = "" 'x stringa passata alla ricerca

    Try

      ' The order of this list mirrors the parameter order and must stay in step with it, because
      ' a custom implementation reads and writes arguments by position; ds sits at index 43 and is
      ' read back from there below.
      Dim oArgs As New ArrayList(New Object() {strDitta, _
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
                                               ds, _
                                               bSnncFiltroEsclTchi, _
                                               strSnncFiltroEsclTchi1, _
                                               strSnncFiltroEsclTchi2, _
                                               strSnncFiltroEsclTchi3, _
                                               strSnncFiltroEsclTchi4})
      Dim oRet As Object = Nothing

      ' When a custom implementation handles the call, its result replaces this whole method. ds
      ' is taken back from the argument list, so the custom code can hand back a different
      ' DataSet, and its return value is converted to Boolean; otherwise the built-in query below
      ' runs.
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oArgs, oRet) = True Then
        ds = CType(oArgs(43), DataSet)
        Return CBool(oRet)
      End If

      ' Every fragment starts with " AND " so the accumulated text can be appended directly after
      ' the codditt condition in each SELECT. Example: with only StatusD and StatusZ False, the
      ' suffix is " AND op_status <> 'D' AND op_status <> 'Z'". Once any exclusion on a column is
      ' added, rows with NULL in that column are dropped too, since a comparison with NULL is not
      ' true.
      strSQLWHERE &= IIf(Not bSnncFiltroStatusD, " AND op_status <> 'D'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusA, " AND op_status <> 'A'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusE, " AND op_status <> 'E'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusH, " AND op_status <> 'H'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusI, " AND op_status <> 'I'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusO, " AND op_status <> 'O'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusS, " AND op_status <> 'S'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusQ, " AND op_status <> 'Q'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusR, " AND op_status <> 'R'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusC, " AND op_status <> 'C'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusZ, " AND op_status <> 'Z'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroStatusB, " AND op_status <> 'B'", "").ToString
      ' Priority flags map to numeric op_prior values: B excludes 0.5, N excludes 1 and A excludes
      ' 2. Rows holding any other op_prior value are never removed by these three flags.
      strSQLWHERE &= IIf(Not bSnncFiltroPriorB, " AND op_prior <> 0.5", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroPriorN, " AND op_prior <> 1", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroPriorA, " AND op_prior <> 2", "").ToString
      ' Each N/S pair excludes one letter per False flag. With both flags of a pair False, both
      ' 'N' and 'S' are excluded, so only rows holding some other value in that column pass.
      strSQLWHERE &= IIf(Not bSnncFiltroAssegnatoN, " AND op_assegnato <> 'N'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroAssegnatoS, " AND op_assegnato <> 'S'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroRmaN, " AND op_rma <> 'N'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroRmaS, " AND op_rma <> 'S'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroArrmatN, " AND op_arrmat <> 'N'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroArrmatS, " AND op_arrmat <> 'S'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroRestmatN, " AND op_restmat <> 'N'", "").ToString
      strSQLWHERE &= IIf(Not bSnncFiltroRestmatS, " AND op_restmat <> 'S'", "").ToString
      ' For these numeric codes zero means no filter. Any other value is concatenated as a literal
      ' number for an equality test, so a code of 0 itself cannot be searched for this way.
      strSQLWHERE &= IIf(lSnncFiltroCodlead <> 0, " AND op_codlead = " & lSnncFiltroCodlead, "").ToString
      ' The article code is tested only when it is not blank after trimming, but the untrimmed
      ' value is the one put into the comparison. A Nothing value throws on Trim and ends in the
      ' error path.
      strSQLWHERE &= IIf(strSnncFiltroCodart.Trim <> "", " AND op_codart = " & CLN__STD.CStrSQL(strSnncFiltroCodart), "").ToString
      strSQLWHERE &= IIf(lSnncFiltroOpinc <> 0, " AND op_opinc = " & lSnncFiltroOpinc, "").ToString
      strSQLWHERE &= IIf(lSnncFiltroOpresp <> 0, " AND op_opresp = " & lSnncFiltroOpresp, "").ToString
      strSQLWHERE &= IIf(lSnncFiltroRespcl <> 0, " AND op_respcl = " & lSnncFiltroRespcl, "").ToString

      If strSnncFiltroOggetto.Trim <> "" Then

        ' In optimistic mode the text is wrapped in * at both ends unless it already has them,
        ' which turns it into a contains search: "pump" becomes "*pump*" and then "%PUMP%" below.
        ' The ends are checked on the untrimmed text, so surrounding spaces stay inside the
        ' pattern.
        If bSnncOttimistico Then
          If Left(strSnncFiltroOggetto, 1) <> "*" Then strSnncFiltroOggetto = "*" & strSnncFiltroOggetto
          If Right(strSnncFiltroOggetto, 1) <> "*" Then strSnncFiltroOggetto &= "*"
        End If

        'converto i caratteri * in % x la ricerca sul db
        'converto i caratteri ? in _ x la ricerca sul db
        strSQLWHERESearch = strSnncFiltroOggetto.ToUpper
        ' * and ? become the SQL LIKE wildcards % and _. The text is upper-cased and compared with
        ' UPPER(op_oggetto), so letter case does not affect the match.
        strSQLWHERESearch = strSQLWHERESearch.Replace("*", "%")
        strSQLWHERESearch = strSQLWHERESearch.Replace("?", "_")

        ' A % or _ anywhere in the translated text selects a LIKE comparison, including one the
        ' user typed literally.
        If InStr(strSQLWHERESearch, "%") > 0 Or InStr(strSQLWHERESearch, "_") > 0 Then
          strSQLWHERE &= " AND UPPER(op_oggetto) LIKE " & CLN__STD.CStrSQL(strSQLWHERESearch)
        Else
          ' Without wildcards, a prefix search is written as a range: the lower bound is the text,
          ' the upper bound is the text padded with Z to 255 characters. Example: "PUMP" gives
          ' BETWEEN 'PUMP' AND 'PUMP' followed by 251 Z's. That matches descriptions that begin
          ' with PUMP and whose remaining characters sort no higher than that bound.
          If strSQLWHERESearch.Length < 255 Then
            strSQLWHERE &= " AND UPPER(op_oggetto) BETWEEN " & CLN__STD.CStrSQL(strSQLWHERESearch) & _
                           " AND " & CLN__STD.CStrSQL(Left(strSQLWHERESearch & "".PadLeft(255, "Z"c), 255))
          Else
            ' At 255 characters or more no room is left for padding, so a LIKE with no wildcard is
            ' used, which compares the whole text.
            strSQLWHERE &= " AND UPPER(op_oggetto) LIKE " & CLN__STD.CStrSQL(strSQLWHERESearch)
          End If
        End If

      End If
      ' The creation-date range is added only when at least one bound differs from the default
      ' span 01/01/1900 to 31/12/2099. Once it is added both bounds are used, so changing only the
      ' start still keeps the default end in the BETWEEN.
      If CLN__STD.NTSCDate(strSnncFiltroDatchiaIni) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or _
           CLN__STD.NTSCDate(strSnncFiltroDatchiaFin) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then strSQLWHERE &= " AND op_datchia BETWEEN " & CLN__STD.CDataSQL(strSnncFiltroDatchiaIni) & " AND " & CLN__STD.CDataSQL(strSnncFiltroDatchiaFin)

      ' The same default-range rule applies to op_codtchi: 0 to 9999 means no filter, and any
      ' other pair puts both bounds into the BETWEEN.
      If nSnncFiltroCodtchiIni <> 0 Or nSnncFiltroCodtchiFin <> 9999 Then strSQLWHERE &= " AND op_codtchi BETWEEN " & nSnncFiltroCodtchiIni & " AND " & nSnncFiltroCodtchiFin

      ' The closing-date range has its own switch instead of default bounds; when the switch is
      ' on, both strings go to CDataSQL exactly as given.
      If bSnncFiltroDatchiu Then strSQLWHERE &= " AND op_datchiu BETWEEN " & CLN__STD.CDataSQL(strSnncFiltroDatchiuIni) & " AND " & CLN__STD.CDataSQL(strSnncFiltroDatchiuFin)

      If Not bSnncFiltroApcommN Then strSQLWHERE &= " AND op_apcomm <> 'N'"
      ' The op_commeca range is applied only when S rows are allowed, and only when it differs
      ' from 0 to 999999999; with S excluded the range is ignored. When it applies it is ANDed to
      ' the whole clause, so rows with op_apcomm 'N' must also fall inside it.
      If Not bSnncFiltroApcommS Then
        strSQLWHERE &= " AND op_apcomm <> 'S'"
      ElseIf lSnncFiltroCommecaIni <> 0 Or Not lSnncFiltroCommecaFin = 999999999 Then
        strSQLWHERE &= " AND op_commeca BETWEEN " & lSnncFiltroCommecaIni & " AND " & lSnncFiltroCommecaFin
      End If

      ' Entries that NTSCInt turns into 0 are left out of the list. When none of the four gives a
      ' nonzero code, the clause is left out too.
      If bSnncFiltroEsclTchi Then
        ' The clause opening is appended first, and each nonzero code is followed by a comma;
        ' whether the text then ends in a comma decides how it is closed. Example: codes "3", "0",
        ' "7", "0" give " AND op_codtchi NOT IN (3,7)".
        strSQLWHERE &= " AND op_codtchi NOT IN ("
        If CLN__STD.NTSCInt(strSnncFiltroEsclTchi1) <> 0 Then strSQLWHERE &= CLN__STD.NTSCInt(strSnncFiltroEsclTchi1) & ","
        If CLN__STD.NTSCInt(strSnncFiltroEsclTchi2) <> 0 Then strSQLWHERE &= CLN__STD.NTSCInt(strSnncFiltroEsclTchi2) & ","
        If CLN__STD.NTSCInt(strSnncFiltroEsclTchi3) <> 0 Then strSQLWHERE &= CLN__STD.NTSCInt(strSnncFiltroEsclTchi3) & ","
        If CLN__STD.NTSCInt(strSnncFiltroEsclTchi4) <> 0 Then strSQLWHERE &= CLN__STD.NTSCInt(strSnncFiltroEsclTchi4) & ","
        If Right(strSQLWHERE, 1) = "," Then
          strSQLWHERE = Left(strSQLWHERE, Len(strSQLWHERE) - 1)
          strSQLWHERE &= ")"
        Else
          ' With no code added, the text ends with the bare opening, so cutting off exactly its
          ' length restores the clause as it was before this block.
          strSQLWHERE = Left(strSQLWHERE, Len(strSQLWHERE) - Len(" AND op_codtchi NOT IN ("))
        End If
      End If

      ' Only the value "CHIAMATA" selects the one-row-per-record query; any other value selects
      ' the activity-expanded query.
      If strSnncTabella = "CHIAMATA" Then
        ' Returns one row per nnchiam record. The lookups are LEFT JOINs on codditt plus the code,
        ' so a record with no matching lookup row still appears, with a NULL description. anagra
        ' is joined twice because op_contofat and op_contofatf each need their own description.
        ' The empty op_desopinc, op_desopresp and op_desrespcl columns and op_sel set to 'N' put
        ' these columns into the result from the start.
        sSQLSel = "SELECT nnchiam.*, le_descr1 AS op_descodlead, ar_descr AS op_descodart, " & _
                  "tb_destchi AS op_descodtchi, tb_desprob AS op_descodprob, " & _
                  "tb_desperv AS op_descodperv, co_descr1 AS op_descommeca, " & _
                  "tb_desmsos AS op_descodmsos, anagra.an_descr1 As op_descontofat, " & _
                  "anagra_1.an_descr1 AS op_descontofatf, " & _
                  "tb_descena AS op_descodcena, tb_descfam AS op_descodcfam, " & _
                  "'' AS op_desopinc, '' AS op_desopresp, '' AS op_desrespcl, 'N' AS op_sel " & _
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
                  "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & strSQLWHERE
      Else
        ' Two SELECTs are joined by UNION ALL, with strSQLWHERE applied to both. The first gives
        ' one row per attprevc record with ap_flevas = 'C', so a call with several such records
        ' repeats. The second gives calls with no attprevc record at all for the company, with the
        ' activity columns filled by constants. A call whose attprevc records all have another
        ' ap_flevas value appears in neither part. Both lists must keep the same column count and
        ' order, and result names come from the first list, where ap_oraprev lines up with the
        ' bare 0 of the second.
        sSQLSel = "SELECT op_codchia AS op1_codchia, op_datchia AS op1_datchia, op_prior AS op1_prior, " & _
                  "op_codlead AS op1_codlead, op_numcontr AS op1_numcontr, op_respcl AS op1_respcl, " & _
                  "op_persona AS op1_persona, op_oggetto AS op1_oggetto, op_codart AS op1_codart, " & _
                  "op_quant AS op1_quant, op_codtchi AS op1_codtchi, op_codprob AS op1_codprob, " & _
                  "op_codperv AS op1_codperv, op_opresp AS op1_opresp, op_assegnato AS op1_assegnato, " & _
                  "op_opinc AS op1_opinc, op_apcomm AS op1_apcomm, op_commeca AS op1_commeca, " & _
                  "op_status AS op1_status, op_codmsos AS op1_codmsos, op_datchiu AS op1_datchiu, " & _
                  "op_contofat AS op1_contofat, op_contofatf AS op1_contofatf, op_idprepag AS op1_idprepag, " & _
                  "op_codcena AS op1_codcena, op_codcfam AS op1_codcfam, '' AS op1_note, op_rma AS op1_rma, " & _
                  "op_arrmat AS op1_arrmat, op_restmat AS op1_restmat, ap_codattp AS op1_apcodattp, " & _
                  "ap_oggetto AS op1_apoggetto, ap_dataprev AS op1_apdataprev, ap_oraprev, " & _
                  "0.00 AS op1_aporaprev, ap_opinc AS op1_apopinc, ap_persona AS op1_appersona, " & _
                  "ap_luogo AS op1_apluogo, ap_unmis AS op1_apunmis, ap_seqgiro AS op1_apseqgiro, " & _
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
                  "op_datscad AS op1_datscad, op_orascad AS op1_orascad " & _
                  "FROM nnchiam INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia " & _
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
                  "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND attprevc.ap_flevas = 'C'" & strSQLWHERE & _
                  " UNION ALL " & _
                  "SELECT op_codchia AS op1_codchia, op_datchia AS op1_datchia, op_prior AS op1_prior, " & _
                  "op_codlead AS op1_codlead, op_numcontr AS op1_numcontr, op_respcl AS op1_respcl, " & _
                  "op_persona AS op1_persona, op_oggetto AS op1_oggetto, op_codart AS op1_codart, " & _
                  "op_quant AS op1_quant, op_codtchi AS op1_codtchi, op_codprob AS op1_codprob, " & _
                  "op_codperv AS op1_codperv, op_opresp AS op1_opresp, op_assegnato AS op1_assegnato, " & _
                  "op_opinc AS op1_opinc, op_apcomm AS op1_apcomm, op_commeca AS op1_commeca, " & _
                  "op_status AS op1_status, op_codmsos AS op1_codmsos, op_datchiu AS op1_datchiu, " & _
                  "op_contofat AS op1_contofat, op_contofatf AS op1_contofatf, op_idprepag AS op1_idprepag, " & _
                  "op_codcena AS op1_codcena, op_codcfam AS op1_codcfam, '' AS op1_note, op_rma AS op1_rma, " & _
                  "op_arrmat AS op1_arrmat, op_restmat AS op1_restmat, " & _
                  "0 AS op1_apcodattp, " & _
                  "'' AS op1_apoggetto, " & _
                  "'' AS op1_apdataprev, 0, " & _
                  "0.00 AS op1_aporaprev, 0 AS op1_apopinc, " & _
                  "'' AS op1_appersona, " & _
                  "'' AS op1_apluogo, '' AS op1_apunmis, 0 AS op1_apseqgiro, '' AS op1_apnote, " & _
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
                  "'N' AS op1_sel, op_datscad AS op1_datscad, op_orascad AS op1_orascad " & _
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
                  "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & strSQLWHERE & " AND op_codchia NOT IN (SELECT ap_codchia FROM attprevc WHERE attprevc.codditt = " & CLN__STD.CStrSQL(strDitta) & ")"

      End If

      ' Runs on the company database (DBAZI) and names the result table DATI, the name that both
      ' completion routines and the AcceptChanges call below rely on.
      ds = Me.OpenRecordset(sSQLSel, CLE__APP.DBTIPO.DBAZI, "DATI", Nothing, Nothing)

      ' The completion routine is picked by the same test as the query, because the two result
      ' shapes use different column names (op_ against op1_).
      If strSnncTabella = "CHIAMATA" Then
        CompletaDatiChiamate(strDitta, ds.Tables("DATI"))
      Else
        CompletaDatiChiamateAttivita(strDitta, ds.Tables("DATI"))
      End If

      ' Marks every row as unchanged after loading and completion, so values set during completion
      ' do not show as pending edits to later change tracking.
      ds.Tables("DATI").AcceptChanges()

      Return True

    Catch ex As Exception
      ' The logged error text is kept only in this local variable. The function then ends without
      ' a Return and so yields False.
      Dim strInfoErr As String
      strInfoErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Function

  ''' <summary>
  ''' Loads the same columns as the CHIAMATA query of SelezionaChiamate, restricted only by company
  ''' and an optional comma-separated list of op_codchia codes. An empty list returns every record
  ''' of the company. An invalid code makes ElencoCodiciSQL throw, which is logged and gives False.
  ''' </summary>
  Public Overridable Function SelezionaElencoChiamate(ByVal strDitta As String, ByVal strElencoChiamate As String, ByRef ds As DataSet) As Boolean

    Dim sSQLSel As String = ""
    Dim dtTest As New DataTable

    Try
      Try

        ' The codes reach the IN list only after ElencoCodiciSQL has validated and rewritten them.
        ' Example: "12, 40" gives " AND op_codchia IN (12,40)".
        sSQLSel = "SELECT nnchiam.*, le_descr1 AS op_descodlead, ar_descr AS op_descodart, " & _
                  "tb_destchi AS op_descodtchi, tb_desprob AS op_descodprob, " & _
                  "tb_desperv AS op_descodperv, co_descr1 AS op_descommeca, " & _
                  "tb_desmsos AS op_descodmsos, anagra.an_descr1 As op_descontofat, " & _
                  "anagra_1.an_descr1 AS op_descontofatf, " & _
                  "tb_descena AS op_descodcena, tb_descfam AS op_descodcfam, " & _
                  "'' AS op_desopinc, '' AS op_desopresp, '' AS op_desrespcl, 'N' AS op_sel " & _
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
                  "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & If(strElencoChiamate <> "", " AND op_codchia IN (" & ElencoCodiciSQL(strElencoChiamate) & ")", "")

        ds = Me.OpenRecordset(sSQLSel, CLE__APP.DBTIPO.DBAZI, "DATI", Nothing, Nothing)
        ' Uses the same completion routine as the CHIAMATA branch of SelezionaChiamate, since the
        ' column layout is the same.
        CompletaDatiChiamate(strDitta, ds.Tables("DATI"))

        ds.Tables("DATI").AcceptChanges()

        Return True

      Catch ex As Exception
        Dim strInfoErr As String
        ' As in SelezionaChiamate, the error is logged and the function falls through to return
        ' False.
        strInfoErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try
    Finally
      dtTest.Clear()
      dtTest.Dispose()
    End Try

  End Function

  ''' <summary>
  ''' Splits on commas, trims each entry and parses it as a Long with the invariant culture. Any
  ''' entry that does not parse throws an ArgumentException naming strElencoChiamate, including the
  ''' empty entry produced by "12,,40" or by a trailing comma. The output is built from the parsed
  ''' numbers rewritten in invariant form, so "007, -3" becomes "7,-3" and the caller's raw text
  ''' never reaches the SQL.
  ''' </summary>
  Private Function ElencoCodiciSQL(ByVal strElenco As String) As String
    Dim lstCodici As New System.Collections.Generic.List(Of String)
    For Each strCodice As String In strElenco.Split(","c)
      Dim lCodice As Long
      ' NumberStyles.Integer accepts only surrounding white space and a leading sign around the
      ' digits; thousands separators, decimal points and exponents make the parse fail.
      If Not Long.TryParse(strCodice.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, lCodice) Then
        Throw New ArgumentException("Codice chiamata non valido: " & strCodice, "strElencoChiamate")
      End If
      lstCodici.Add(lCodice.ToString(System.Globalization.CultureInfo.InvariantCulture))
    Next
    Return String.Join(",", lstCodici)
  End Function
#End Region

End Class
