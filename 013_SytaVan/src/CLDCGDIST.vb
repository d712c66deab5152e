' Reads, writes and deletes one accounting registration, identified by company, registration date
' and number, together with the scaden rows it settles, grouped by payment type, year and number.
' CaricaReg builds a DataSet with an SCADEN table and, unless only testing, PNNOTE, PRIANA and,
' for an existing registration, PRINOT and possibly PRIANA2; CaricaReg_Carica_Ttproesec then fills
' the computed xx_pm columns of the analytic rows. SaveReg takes that DataSet back and rewrites
' everything in one transaction. When editing, it first calls DeleteReg on the same connection to
' remove the old lines. Several methods first hand their arguments to
' CLN__STD.CheckInvokeCustomFunction; when that returns True they copy the ByRef values back from
' the argument list and return its result instead of running their own code. The shorter overloads
' forward to the longest one with fixed defaults.
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Threading
Imports System.Reflection

Public Class CLDCGDIST
  Inherits CLD__BASE

  ''' <summary>
  ''' Passes the application object straight to the base Init and adds no setup of its own.
  ''' </summary>
  Public Overrides Sub Init(ByVal Applic As CLE__APP)
    MyBase.Init(Applic)
  End Sub

  ''' <summary>
  ''' Returns True when the company has at least one anagra account whose an_tipo is not 'S' and
  ''' whose an_scaden is 'S'. Only existence matters, so TOP 1 keeps the result to a single row.
  ''' </summary>
  Public Overridable Function CheckContiScad(ByVal strDitta As String) As Boolean
    Dim strSQLKEY As String = ""
    Dim dttScad As DataTable = New DataTable
    Dim bRet As Boolean = False

    Try
      strSQLKEY = "SELECT top 1 an_conto FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND an_tipo <> 'S' AND an_scaden = 'S'"
      dttScad = OpenRecordset(strSQLKEY)

      If dttScad.Rows.Count > 0 Then
        bRet = True
      End If

      ' The answer is already held in bRet, so the rows can be cleared before returning.
      dttScad.Clear()

      Return bRet

    Catch ex As Exception
      ' The failure is wrapped in an NTSException built by GestError, which receives the SQL text
      ' that was being run so the failing query travels with the error.
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
    End Try
  End Function


  ''' <summary>
  ''' Returns True when some scaden row of the company, for the given sc_integr value, already
  ''' carries this payment type, year and number. It does not look at whether the row is settled.
  ''' </summary>
  Public Overridable Function DistintaEsistente(ByVal strDitta As String, ByVal strTipPaga As String, ByVal nAnndist As Integer, ByVal nNumdist As Integer, ByVal strPnint As String) As Boolean
    Dim strSQLKEY As String = ""
    Dim dttScad As DataTable = New DataTable
    Dim bRet As Boolean = False

    Try
      ' strTipPaga arrives as text but is written through NTSCInt, so sc_tippaga is compared as a
      ' number, for example "2" becomes 2. The year and number are inlined as integers.
      strSQLKEY = "SELECT top 1 sc_conto FROM scaden WHERE " + _
                  "codditt = " + CLN__STD.CStrSQL(strDitta) + _
                  " AND sc_integr = " + CLN__STD.CStrSQL(strPnint) + _
                  " And sc_tippaga = " + CLN__STD.NTSCInt(strTipPaga).ToString + _
                  " AND sc_anndist = " + nAnndist.ToString + _
                  " AND sc_numdist = " + nNumdist.ToString

      dttScad = OpenRecordset(strSQLKEY)

      If dttScad.Rows.Count > 0 Then
        bRet = True
      End If

      dttScad.Clear()

      Return bRet

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
    End Try
  End Function


  ''' <summary>
  ''' Finds the registration that settled the group. Among rows with this payment type, year and
  ''' number and sc_flsaldato 'S', the first row returned gives sc_dtsaldato and sc_rgsaldato back
  ''' through strDatreg and lNumreg. With no matching row it returns False and leaves both ByRef
  ''' values as the caller passed them.
  ''' </summary>
  Public Overridable Function GetDatregNumregDaDist(ByVal strDitta As String, ByVal strTipPaga As String, ByVal nAnndist As Integer, ByVal nNumdist As Integer, ByVal strPnint As String, ByRef strDatreg As String, ByRef lNumreg As Integer) As Boolean
    Dim strSQLKEY As String = ""
    Dim dttScad As DataTable = New DataTable
    Dim bRet As Boolean = False

    Try
      strSQLKEY = "SELECT top 1 sc_dtsaldato, sc_rgsaldato " + _
                  "FROM scaden WHERE " + _
                  "codditt = " + CLN__STD.CStrSQL(strDitta) + _
                  " AND sc_integr = " + CLN__STD.CStrSQL(strPnint) + _
                  " And sc_tippaga = " + CLN__STD.NTSCInt(strTipPaga).ToString + _
                  " AND sc_anndist = " + nAnndist.ToString + _
                  " AND sc_numdist = " + nNumdist.ToString + _
                  " AND sc_flsaldato = 'S'"

      dttScad = OpenRecordset(strSQLKEY)

      If dttScad.Rows.Count > 0 Then
        bRet = True
        ' The date is handed back as a short date string, the same text form that CaricaReg and
        ' SaveReg take as strDatreg and pass to CDataSQL.
        strDatreg = CLN__STD.NTSCDate(dttScad.Rows(0).Item("sc_dtsaldato")).ToShortDateString
        lNumreg = CLN__STD.NTSCInt(dttScad.Rows(0).Item("sc_rgsaldato"))
      End If

      dttScad.Clear()

      Return bRet

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
    End Try
  End Function


  ''' <summary>
  ''' Simplest overload. It forwards with bModuliAcquistati True, bCa2 False and lDocNum 0. Because
  ''' bCa2 and lDocNum are passed as literals, whatever the callee writes into them is not returned
  ''' here; only bTestDist and dsOut come back.
  ''' </summary>
  Public Overridable Function CaricaReg(ByVal strDitta As String, ByVal bNew As Boolean, _
                                        ByVal strTipPaga As String, ByVal nAnndist As Integer, _
                                        ByVal nNumdist As Integer, ByVal strPnint As String, _
                                        ByVal strWhereNew As String, ByRef bTestDist As Boolean, _
                                        ByVal strDatreg As String, ByVal lNumreg As Integer, _
                                        ByRef dsOut As DataSet) As Boolean
    Try
      Return CaricaReg(strDitta, bNew, strTipPaga, nAnndist, nNumdist, strPnint, strWhereNew, bTestDist, strDatreg, lNumreg, True, dsOut, False, 0)

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function


  ''' <summary>
  ''' Adds the flag, bCa2 and lDocNum. After the customization check it forwards with 0 for both
  ''' instance ids and bModPM True. Because lIIttproesebappo is 0, the PM loading step in the full
  ''' overload does not run.
  ''' </summary>
  Public Overridable Function CaricaReg(ByVal strDitta As String, ByVal bNew As Boolean, _
                                        ByVal strTipPaga As String, ByVal nAnndist As Integer, _
                                        ByVal nNumdist As Integer, ByVal strPnint As String, _
                                        ByVal strWhereNew As String, ByRef bTestDist As Boolean, _
                                        ByVal strDatreg As String, ByVal lNumreg As Integer, _
                                        ByVal bModuliAcquistati As Boolean, ByRef dsOut As DataSet, _
                                        ByRef bCa2 As Boolean, ByRef lDocNum As Integer) As Boolean
    Try
      ' Each slot mirrors the parameter order. The slot index is what ties a ByRef parameter to
      ' the value read back below: 7 for bTestDist, 11 for dsOut, 12 for bCa2 and 13 for lDocNum.
      Dim values(13) As Object

      values(0) = strDitta
      values(1) = bNew
      values(2) = strTipPaga
      values(3) = nAnndist
      values(4) = nNumdist
      values(5) = strPnint
      values(6) = strWhereNew
      values(7) = bTestDist
      values(8) = strDatreg
      values(9) = lNumreg
      values(10) = True
      values(11) = dsOut
      values(12) = bCa2
      values(13) = lDocNum

      Dim ToReturn As Object = Nothing
      Dim al As New ArrayList(values)

      ' When the customization hook handles the call, the ByRef results are taken from the list
      ' slots it may have changed, and its return value replaces the normal load.
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
        bTestDist = CType(al(7), Boolean)
        dsOut = CType(al(11), DataSet)
        bCa2 = CType(al(12), Boolean)
        lDocNum = CLN__STD.NTSCInt(al(13))
        Return ToReturn
      End If

      Return CaricaReg(strDitta, bNew, strTipPaga, nAnndist, nNumdist, strPnint, strWhereNew, bTestDist, strDatreg, lNumreg, True, dsOut, False, lDocNum, 0, 0, True)

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Adds the two instance ids for the PM work tables and forwards with bModPM True. With a
  ''' non-zero lIIttproesebappo, the full overload therefore also runs CaricaReg_Carica_Ttproesec.
  ''' </summary>
  Public Overridable Function CaricaReg(ByVal strDitta As String, ByVal bNew As Boolean, _
                                        ByVal strTipPaga As String, ByVal nAnndist As Integer, _
                                        ByVal nNumdist As Integer, ByVal strPnint As String, _
                                        ByVal strWhereNew As String, ByRef bTestDist As Boolean, _
                                        ByVal strDatreg As String, ByVal lNumreg As Integer, _
                                        ByVal bModuliAcquistati As Boolean, ByRef dsOut As DataSet, _
                                        ByRef bCa2 As Boolean, ByRef lDocNum As Integer, _
                                        ByVal lIIttproesebappo As Integer, _
                                        ByVal lIItttasks As Integer) As Boolean
    Try
      ' Same slot layout as the shorter overload, extended with the two instance ids at 14 and 15.
      ' The read-back indexes below stay unchanged.
      Dim values(15) As Object

      values(0) = strDitta
      values(1) = bNew
      values(2) = strTipPaga
      values(3) = nAnndist
      values(4) = nNumdist
      values(5) = strPnint
      values(6) = strWhereNew
      values(7) = bTestDist
      values(8) = strDatreg
      values(9) = lNumreg
      values(10) = True
      values(11) = dsOut
      values(12) = bCa2
      values(13) = lDocNum

      values(14) = lIIttproesebappo
      values(15) = lIItttasks

      Dim ToReturn As Object = Nothing
      Dim al As New ArrayList(values)

      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
        bTestDist = CType(al(7), Boolean)
        dsOut = CType(al(11), DataSet)
        bCa2 = CType(al(12), Boolean)
        lDocNum = CLN__STD.NTSCInt(al(13))
        Return ToReturn
      End If

      Return CaricaReg(strDitta, bNew, strTipPaga, nAnndist, nNumdist, strPnint, strWhereNew, bTestDist, strDatreg, lNumreg, True, dsOut, False, lDocNum, lIIttproesebappo, lIItttasks, True)

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function


  'L'ultima versione viene applicata per default anche dalla versioni precedenti della PM che non vengono aggiornate
  Public Overridable Function CaricaReg(ByVal strDitta As String, ByVal bNew As Boolean, _
                                        ByVal strTipPaga As String, ByVal nAnndist As Integer, _
                                        ByVal nNumdist As Integer, ByVal strPnint As String, _
                                        ByVal strWhereNew As String, ByRef bTestDist As Boolean, _
                                        ByVal strDatreg As String, ByVal lNumreg As Integer, _
                                        ByVal bModuliAcquistati As Boolean, ByRef dsOut As DataSet, _
                                        ByRef bCa2 As Boolean, ByRef lDocNum As Integer, _
                                        ByVal lIIttproesebappo As Integer, _
                                        ByVal lIItttasks As Integer, ByVal bModPM As Boolean) As Boolean
    ' Full loader. It puts the scaden rows, with descriptions from anagra (account and
    ' counter-account), tabpaga, tabvalu and commess, into table SCADEN of dsOut. It adds
    ' xx_spezza 'N' and xx_rataold 0 as working columns that SaveReg later reads. With bTestDist
    ' only the first row is fetched and nothing else is loaded. Otherwise it adds PNNOTE and
    ' PRIANA, optionally runs the PM step, and for an existing registration adds PRINOT and then
    ' PRIANA2 while bCa2 stays True.
    Dim strSQLKEY As String = ""
    Dim strWhereSplit() As String = Nothing
    Dim intIndex As Integer = 0
    Dim strWhereOrSplit() As String = Nothing
    Dim intIndexOr As Integer = 0
    Dim dttCommesseCa2 As New DataTable

    Try
      ' Seventeen slots, the last holding bModPM. The hook sees the same order as the parameter
      ' list.
      Dim values(16) As Object

      values(0) = strDitta
      values(1) = bNew
      values(2) = strTipPaga
      values(3) = nAnndist
      values(4) = nNumdist
      values(5) = strPnint
      values(6) = strWhereNew
      values(7) = bTestDist
      values(8) = strDatreg
      values(9) = lNumreg
      values(10) = True
      values(11) = dsOut
      values(12) = bCa2
      values(13) = lDocNum

      values(14) = lIIttproesebappo
      values(15) = lIItttasks
      values(16) = bModPM

      Dim ToReturn As Object = Nothing
      Dim al As New ArrayList(values)

      ' Same hook contract as the shorter overloads: slots 7, 11, 12 and 13 come back to the
      ' caller.
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
        bTestDist = CType(al(7), Boolean)
        dsOut = CType(al(11), DataSet)
        bCa2 = CType(al(12), Boolean)
        lDocNum = CLN__STD.NTSCInt(al(13))
        Return ToReturn
      End If

      ' TOP 1 is added only when bTestDist is set, so a test call reads at most one row. The
      ' aliased xx_ columns give the caller display texts without further lookups. The LEFT JOINs
      ' keep scaden rows even when a description is missing, leaving that column NULL.
      strSQLKEY = "SELECT " + IIf(bTestDist, " TOP 1 ", "").ToString + " scaden.*, anagra.an_descr1 as xx_conto, anagControp.an_descr1 as xx_controp, " + _
        " tb_despaga as xx_codpaga, tb_desvalu as xx_codvalu, co_descr1 as xx_commeca, 'N' as xx_spezza, 0 as xx_rataold " + _
        " FROM ((((scaden " + _
        " LEFT JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto) " + _
        " LEFT JOIN anagra As anagControp ON scaden.codditt = anagControp.codditt AND scaden.sc_controp = anagControp.an_conto) " + _
        " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " + _
        " LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu) " + _
        " LEFT JOIN commess ON scaden.codditt = commess.codditt AND scaden.sc_commeca = commess.co_comme "

      ' A new registration is filtered by the conditions the caller packs into strWhereNew. An
      ' existing one is filtered by the registration that settled the rows or that created them.
      If bNew Then
        strSQLKEY = strSQLKEY + " WHERE scaden.codditt = " + CLN__STD.CStrSQL(strDitta) + _
          " AND sc_integr = " + CLN__STD.CStrSQL(strPnint)
        If strWhereNew.Split("§"c).Length > 0 Then
          '19/04/2010 *** Modifica Saldo Conto Multipla Integrata .
          strWhereSplit = strWhereNew.Split("§"c)
          For intIndex = 0 To strWhereSplit.Length - 1
            ' Example: "sc_conto = 5§sc_tippaga = 1çsc_numpar = 3|sc_tippaga = 2" appends " AND
            ' sc_conto = 5 AND ((sc_tippaga = 1 AND sc_numpar = 3) OR (sc_tippaga = 2) ) ".
            If strWhereSplit(intIndex).IndexOf("|") = -1 Then
              strSQLKEY = strSQLKEY & " AND " & strWhereSplit(intIndex)
            Else
              strSQLKEY = strSQLKEY & " AND " & "("
              strWhereOrSplit = strWhereSplit(intIndex).Split("|"c)
              For intIndexOr = 0 To strWhereOrSplit.Length - 1
                strSQLKEY = strSQLKEY & "(" + strWhereOrSplit(intIndexOr).Replace("ç", " AND ") + ") OR "
              Next
              ' Cuts the last three characters, which are the "OR " left after the final group,
              ' and then closes the outer bracket.
              strSQLKEY = strSQLKEY.Substring(0, strSQLKEY.Length - 3) & ") "
            End If
          Next
        End If
      Else
        ' An existing registration picks two kinds of rows. The first is rows it settled:
        ' sc_dtsaldato and sc_rgsaldato equal to it, with sc_flsaldato 'S'. The second is rows it
        ' created: sc_datreg and sc_numreg equal to it. Both kinds must have sc_fldis 'S'.
        strSQLKEY = strSQLKEY + " WHERE scaden.codditt = " + CLN__STD.CStrSQL(strDitta) + _
          " AND sc_integr = " + CLN__STD.CStrSQL(strPnint) + _
          " AND ((sc_dtsaldato = " + CLN__STD.CDataSQL(strDatreg) + _
          " AND sc_rgsaldato = " + lNumreg.ToString + _
          " AND sc_flsaldato = 'S') " + _
          " OR (sc_datreg = " + CLN__STD.CDataSQL(strDatreg) + _
          " AND sc_numreg = " + lNumreg.ToString + "))" + _
          " AND sc_fldis = 'S'"
      End If

      ' When the flag is set, rows with sc_numreg 0 are left out of the load.
      If bModuliAcquistati Then
        strSQLKEY = strSQLKEY + " AND sc_numreg <> 0 "
      End If

      ' This order fixes the row order of SCADEN. SaveReg numbers the prinot lines of the settled
      ' rows in this same order.
      strSQLKEY = strSQLKEY + " ORDER BY sc_codvalu, sc_datsca, sc_conto, sc_controp "

      ' This call returns a new DataSet whose table is named SCADEN. The later calls pass dsOut in
      ' so that their tables are added to the same DataSet.
      dsOut = OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, "SCADEN", Nothing, Nothing)

      ' A test load stops here, leaving only SCADEN, with at most one row, in dsOut.
      If Not bTestDist Then

        ' Notes attached to the registration. For a new registration the caller's strDatreg and
        ' lNumreg decide which notes, if any, are read.
        strSQLKEY = "SELECT * FROM pnnote WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
                    " AND py_datreg = " + CLN__STD.CDataSQL(strDatreg) +
                    " AND py_numreg = " & lNumreg

        OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, "PNNOTE", dsOut, Nothing)

        'Imposto il documento iniziale della distinta
        strSQLKEY = "SELECT priana.*, anagca.ac_descr1 as xx_conto, tb_descena as xx_codcena, tb_descfam as xx_codcfam, " +
                " co_descr1 as xx_commeca, anagracontrop.an_descr1 as xx_controp, " +
                " tsk_descr as xx_taskid, " +
                " 0.0 as xx_pmqtares, 0.0 as xx_pmqtarim, 0.0 as xx_pmvalres, 0.0 as xx_pmvalrim, " +
                "  0.0 as xx_pmqtadisda, 0.0 as xx_pmvaldisda, '' as xx_gestcost, '' as xx_prevgrup " +
                " FROM ((((((priana " +
                " INNER JOIN anagca ON priana.codditt = anagca.codditt AND priana.pa_conto = anagca.ac_conto) " +
                " INNER JOIN prinot ON priana.codditt = prinot.codditt AND priana.pa_datreg = prinot.pn_datreg AND priana.pa_numreg = prinot.pn_numreg AND priana.pa_riga = prinot.pn_riga) " +
                " LEFT JOIN tabcena ON priana.codditt = tabcena.codditt AND priana.pa_codcena = tabcena.tb_codcena) " +
                " LEFT JOIN tabcfam ON priana.codditt = tabcfam.codditt AND priana.pa_codcfam = tabcfam.tb_codcfam) " +
                " LEFT JOIN commess ON priana.codditt = commess.codditt AND priana.pa_commeca = commess.co_comme) " +
                " LEFT JOIN anagra as anagracontrop ON priana.codditt = anagracontrop.codditt AND priana.pa_controp = anagracontrop.an_conto) " +
                " LEFT JOIN tasks ON priana.codditt = tasks.codditt AND priana.pa_commeca = tasks.tsk_commeca and priana.pa_pmtaskid = tasks.tsk_taskid " +
                " WHERE pa_datreg = " + CLN__STD.CDataSQL(strDatreg) +
                " AND pa_numreg = " & lNumreg &
                " AND priana.codditt = " + CLN__STD.CStrSQL(strDitta) +
                " AND prinot.pn_causale <> 9999 " +
                " ORDER BY pa_riga, pa_progr "

        ' PRIANA holds the analytic rows of the registration. The INNER JOINs drop rows with no
        ' anagca account or no matching prinot line, and the causale filter drops rows whose
        ' prinot line has causale 9999. The zero and empty xx_ columns are placeholders filled by
        ' CaricaReg_Carica_Ttproesec.
        OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, "PRIANA", dsOut, Nothing)

        ' Runs only with a non-zero instance id and bModPM, and a False result ends the whole load
        ' with False. The bCa2 passed here is still the caller's value, because the tabesco check
        ' further down, which may clear it, has not run yet.
        If lIIttproesebappo <> 0 And bModPM Then
          If Not CaricaReg_Carica_Ttproesec(dsOut, strDitta, strDatreg, lNumreg, lIIttproesebappo, lIItttasks, bCa2) Then Return False
        End If


        ' Starts from 0, so lDocNum stays 0 for a new registration or when no PRINOT row is found.
        lDocNum = 0
        If Not bNew Then
          strSQLKEY = "SELECT * FROM prinot " _
          + " WHERE pn_datreg = " + CLN__STD.CDataSQL(strDatreg) _
          + " AND pn_numreg = " & lNumreg _
          & " AND codditt = " + CLN__STD.CStrSQL(strDitta) _
          + " AND pn_riga < 3 " _
          + " AND pn_scadenz = 'N' ORDER BY pn_riga "

          OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, "PRINOT", dsOut, Nothing)

          If dsOut.Tables("PRINOT").Rows.Count > 0 Then lDocNum = CLN__STD.NTSCInt(dsOut.Tables("PRINOT").Rows(0)("pn_numdoc"))

          ' When bCa2 is requested, tabesco decides. The tabesco row whose tb_codesco equals
          ' pn_escomp of the first PRINOT line is read, and tb_gestcadp 'N' (in any case) turns
          ' bCa2 off. That skips PRIANA2 and is reported back through the ByRef parameter.
          If bCa2 And dsOut.Tables("PRINOT").Rows.Count > 0 Then
            strSQLKEY = "SELECT tb_gestcadp FROM tabesco " + _
            "WHERe codditt = " + CLN__STD.CStrSQL(strDitta) + " AND tb_codesco = " + _
            dsOut.Tables("PRINOT").Rows(0)("pn_escomp").ToString
            dttCommesseCa2 = OpenRecordset(strSQLKEY)

            If dttCommesseCa2.Rows.Count > 0 Then
              If CLN__STD.NTSCStr(dttCommesseCa2.Rows(0).Item("tb_gestcadp")).ToUpper() = "N" Then
                bCa2 = False
              End If
            End If

            ' The lookup table is emptied here, and again in Finally, which covers the exit paths
            ' that do not reach this line.
            dttCommesseCa2.Clear()
          End If
        End If

        ' strSelectPriana2 supplies the select and FROM part. Only rows with pa2_origine 'C' whose
        ' prinot line is not of causale 9999 are read, ordered like PRIANA by line and progressive
        ' number.
        If bCa2 Then
          'Archivio analitica da 2 a 10
          strSQLKEY = strSelectPriana2 + _
                      " INNER JOIN prinot ON priana2.codditt = prinot.codditt AND priana2.pa2_datreg = prinot.pn_datreg AND priana2.pa2_numreg = prinot.pn_numreg AND priana2.pa2_riga = prinot.pn_riga " + _
                      " WHERE priana2.codditt = " + CLN__STD.CStrSQL(strDitta) + _
                      " AND pa2_datreg = " + CLN__STD.CDataSQL(strDatreg) + _
                      " AND pa2_numreg = " & lNumreg & _
                      " AND prinot.pn_causale <> 9999 " + _
                      " AND pa2_origine = 'C' ORDER BY pa2_riga, pa2_progr "

          OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, "PRIANA2", dsOut, Nothing)
        End If

      End If

      ' Reaching here means every requested table was loaded. A test call also returns True even
      ' when no row matched.
      Return True

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
    Finally
      ' Runs on every exit, including the return from the customization hook and the early False
      ' from the PM step.
      dttCommesseCa2.Clear()
    End Try

  End Function

#Region "Carica reg metodi"
  ''' <summary>
  ''' Forwards with bCa2 False, so only PRIANA is processed.
  ''' </summary>
  Public Overridable Function CaricaReg_Carica_Ttproesec(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal lIIttproesebappo As Integer, ByVal lIItttasks As Integer) As Boolean
    Try
      Return CaricaReg_Carica_Ttproesec(ds, strDitta, strDatreg, lNumreg, lIIttproesebappo, lIItttasks, False)
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Fills the xx_pm columns of each analytic row that has a task. It first resets the TTPROESEC
  ''' and TTTASKS entries for the given ids and loads them via Caricattproesebappo for each row with
  ''' non-zero task keys. It then asks LegTasksCompleteDao, row by row, for the residual quantity
  ''' and value, and writes the residual, the remaining amount and the row's own signed amount back
  ''' into the row.
  ''' </summary>
  Public Overridable Function CaricaReg_Carica_Ttproesec(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal lIIttproesebappo As Integer, ByVal lIItttasks As Integer, ByVal bCa2 As Boolean) As Boolean
    Dim strSQLKEY As String = ""
    Dim i As Integer = 0
    Dim decPMQTArim As Decimal = 0
    Dim decPMQTArimdisda As Decimal = 0
    Dim decPMQTAres As Decimal = 0
    Dim decPMVALrim As Decimal = 0
    Dim decPMVALres As Decimal = 0
    Dim decQtaCardisda As Decimal = 0
    Dim decValCar As Decimal = 0

    Dim strCostRev As String = ""
    Dim strRevGP As String = ""
    Dim strTCostRev As String = ""
    Dim strDescCompl As String = ""

    Dim decTOTpmqtares As Decimal = 0
    Dim decTOTpmvalres As Decimal = 0
    Dim decTOTpmqtaresdisda As Decimal = 0
    Dim decTOTpmvalresdisda As Decimal = 0
    Dim decTOTpmqtarim As Decimal = 0
    Dim decTOTpmvalrim As Decimal = 0
    Dim strCACRCFU As String = ""
    Dim lIttproesec As Integer = 0

    Try
      ' Slot 0 carries the DataSet, and it is the only value read back when the hook handles the
      ' call.
      Dim values(6) As Object

      values(0) = ds
      values(1) = strDitta
      values(2) = strDatreg
      values(3) = lNumreg
      values(4) = lIIttproesebappo
      values(5) = lIItttasks
      values(6) = bCa2

      Dim ToReturn As Object = Nothing
      Dim al As New ArrayList(values)

      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
        ds = CType(al(0), DataSet)
        Return ToReturn
      End If

      ' Returns True without touching anything when the table that will receive figures is empty:
      ' PRIANA2 when bCa2 is set, otherwise PRIANA.
      If bCa2 Then
        If ds.Tables("PRIANA2").Rows.Count = 0 Then
          Return True
        End If
      Else
        If ds.Tables("PRIANA").Rows.Count = 0 Then
          Return True
        End If
      End If

      ' The resets come before the Caricattproesebappo calls below, which use the same instance
      ' id.
      ResetTblInstId("TTPROESEC", False, lIIttproesebappo)
      ResetTblInstId("TTTASKS", False, lIItttasks)

      ' PRIANA rows are loaded in both modes. A row counts only when both pa_commeca and
      ' pa_pmtaskid are non-zero.
      For i = 0 To ds.Tables("PRIANA").Rows.Count - 1

        If CLN__STD.NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_commeca")) <> 0 And
            CLN__STD.NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_pmtaskid")) <> 0 Then
          Caricattproesebappo(strDitta, lIIttproesebappo, CLN__STD.NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_commeca")), CLN__STD.NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_pmtaskid")), Nothing)
        End If

      Next

      If bCa2 Then
        ' PRIANA2 rows are loaded as well, with pa2_idwbs in the place that pa_pmtaskid has for
        ' PRIANA.
        For i = 0 To ds.Tables("PRIANA2").Rows.Count - 1

          If CLN__STD.NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_commeca")) <> 0 And
              CLN__STD.NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_idwbs")) <> 0 Then
            Caricattproesebappo(strDitta, lIIttproesebappo, CLN__STD.NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_commeca")), CLN__STD.NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_idwbs")), Nothing)
          End If

        Next


        For i = 0 To ds.Tables("PRIANA2").Rows.Count - 1
          With ds.Tables("PRIANA2").Rows(i)
            ' The numeric results start at zero for each row, so a row whose lookup fails ends up
            ' with zero remaining and signed amounts instead of the previous row's figures.
            decPMQTArim = 0
            decPMQTArimdisda = 0
            decPMVALrim = 0
            decPMQTAres = 0
            decPMVALres = 0
            decQtaCardisda = 0
            decValCar = 0

            ' Rows without pa2_idwbs are skipped entirely and keep the zero placeholders set by
            ' the load query.
            If CLN__STD.NTSCInt(.Item("pa2_idwbs")) <> 0 Then
              ' Finds the TTPROESEC id for this row from pa2_commeca and pa2_progr, and hands it
              ' to LegTasksCompleteDao below.
              lIttproesec = TrovaEsecIdDaPriana(strDitta, "TTPROESEC", lIIttproesebappo, CLN__STD.NTSCInt(.Item("pa2_commeca")), CLN__STD.NTSCInt(.Item("pa2_progr")))
              ' Only the Else branch computes the signed and remaining amounts; on a False result
              ' the empty Then leaves them at zero. The residual and the two strings written below
              ' are whatever the call leaves in decPMQTAres, decPMVALres, strCostRev and strRevGP.
              If Not LegTasksCompleteDao(strDitta, "TTPROESEC", lIIttproesebappo, lIItttasks, CLN__STD.NTSCInt(.Item("pa2_commeca")), CLN__STD.NTSCInt(.Item("pa2_idwbs")), lIttproesec, CLN__STD.IntSetDate("31/12/2099"), False, strCACRCFU, strDescCompl, strTCostRev, strCostRev, decPMQTAres, decTOTpmqtares, decPMVALres, decTOTpmqtaresdisda, decTOTpmvalresdisda, decTOTpmqtarim, decTOTpmvalrim, strRevGP, False, "") Then
              Else
                ' The sign follows pa2_darave: 'D' keeps the quantity and value, and anything else
                ' negates them. Example: a residual of 10 with pa2_pmQTADIS 4 and 'A' gives a
                ' signed amount of -4 and a remaining of 10 - (-4) = 14. With 'D' the remaining
                ' would be 6.
                If .Item("pa2_darave").ToString = "D" Then
                  decQtaCardisda = CLN__STD.NTSCDec(.Item("pa2_pmQTADIS"))
                  decValCar = CLN__STD.NTSCDec(.Item("pa2_pmVALDIS"))
                Else
                  decQtaCardisda = CLN__STD.NTSCDec(.Item("pa2_pmQTADIS")) * -1
                  decValCar = CLN__STD.NTSCDec(.Item("pa2_pmVALDIS")) * -1
                End If
                decPMQTArim = decPMQTAres - decQtaCardisda
                decPMVALrim = decPMVALres - decValCar
              End If
              .Item("xx_pmqtares") = decPMQTAres
              .Item("xx_pmvalres") = decPMVALres
              .Item("xx_pmqtarim") = decPMQTArim
              .Item("xx_pmvalrim") = decPMVALrim
              .Item("xx_pmqtadisda") = decQtaCardisda
              .Item("xx_pmvaldisda") = decValCar
              .Item("xx_gestcost") = strCostRev
              .Item("xx_prevgrup") = strRevGP
              ' AcceptChanges marks the row unchanged, so these computed columns do not appear as
              ' pending edits of the DataSet.
              .AcceptChanges()

            End If
          End With
        Next


      Else
        ' Same computation on PRIANA when bCa2 is off, keyed by pa_pmtaskid and pa_progr.
        For i = 0 To ds.Tables("PRIANA").Rows.Count - 1
          With ds.Tables("PRIANA").Rows(i)
            decPMQTArim = 0
            decPMQTArimdisda = 0
            decPMVALrim = 0
            decPMQTAres = 0
            decPMVALres = 0
            decQtaCardisda = 0
            decValCar = 0

            If CLN__STD.NTSCInt(.Item("pa_pmtaskid")) <> 0 Then
              lIttproesec = TrovaEsecIdDaPriana(strDitta, "TTPROESEC", lIIttproesebappo, CLN__STD.NTSCInt(.Item("pa_commeca")), CLN__STD.NTSCInt(.Item("pa_progr")))
              If Not LegTasksCompleteDao(strDitta, "TTPROESEC", lIIttproesebappo, lIItttasks, CLN__STD.NTSCInt(.Item("pa_commeca")), CLN__STD.NTSCInt(.Item("pa_pmtaskid")), lIttproesec, CLN__STD.IntSetDate("31/12/2099"), False, strCACRCFU, strDescCompl, strTCostRev, strCostRev, decPMQTAres, decTOTpmqtares, decPMVALres, decTOTpmqtaresdisda, decTOTpmvalresdisda, decTOTpmqtarim, decTOTpmvalrim, strRevGP, False, "") Then
              Else
                ' Same sign rule as for PRIANA2, using pa_darave.
                If .Item("pa_darave").ToString = "D" Then
                  decQtaCardisda = CLN__STD.NTSCDec(.Item("pa_pmQTADIS"))
                  decValCar = CLN__STD.NTSCDec(.Item("pa_pmVALDIS"))
                Else
                  decQtaCardisda = CLN__STD.NTSCDec(.Item("pa_pmQTADIS")) * -1
                  decValCar = CLN__STD.NTSCDec(.Item("pa_pmVALDIS")) * -1
                End If
                decPMQTArim = decPMQTAres - decQtaCardisda
                decPMVALrim = decPMVALres - decValCar
              End If
              .Item("xx_pmqtares") = decPMQTAres
              .Item("xx_pmvalres") = decPMVALres
              .Item("xx_pmqtarim") = decPMQTArim
              .Item("xx_pmvalrim") = decPMVALrim
              .Item("xx_pmqtadisda") = decQtaCardisda
              .Item("xx_pmvaldisda") = decValCar
              .Item("xx_gestcost") = strCostRev
              .Item("xx_prevgrup") = strRevGP
              ' As above, the computed figures are not left as row changes.
              .AcceptChanges()

            End If
          End With
        Next
      End If

      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
    End Try
  End Function


#End Region



    ''' <summary>
    ''' Forwards with lNumdoc 0 and bModPM False, so no PM update is made and prinot lines carry
    ''' document number 0.
    ''' </summary>
    Public Overridable Function SaveReg(ByVal strDitta As String, ByVal bGestabp As Boolean, ByVal strTipPaga As String, ByVal nAnndist As Integer, ByRef nNumdist As Integer, ByVal strPnint As String, ByVal strOperat As String, ByVal nBanca As Integer, ByVal strDtDist As String, ByVal bNew As Boolean, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dsDist As DataSet, ByVal bConfnumpro As Boolean, ByVal bModuliAcquistati As Boolean, ByRef dttConto As DataTable, ByRef dttContoSpese As DataTable, ByRef dttTabcauc As DataTable, ByVal strTipoScadenze As String, ByVal dTotConto As Decimal, ByVal dTotContoV As Decimal, ByVal dTotContoSpese As Decimal, ByVal dTotContoSpeseV As Decimal, ByVal nEscomp As Integer, ByVal nValuta As Integer, ByVal dCambio As Decimal, ByVal strDescrPn As String, ByVal bRiferimFattureInCG As Boolean, ByVal strDtvalutaCon As String, ByVal strDatiniCon As String, ByVal strDatfinCon As String, ByVal strSpuntaCon As String, ByVal strChiusecbCon As String, ByVal strDtvalutaAcc As String, ByVal strDatiniAcc As String, ByVal strDatfinAcc As String, ByVal strSpuntaAcc As String, ByVal strChiusecbAcc As String, ByRef strMsgout As String) As Boolean
        Try
            Return SaveReg(strDitta, bGestabp, strTipPaga, nAnndist, nNumdist, strPnint, strOperat, nBanca, strDtDist, bNew, strDatreg, lNumreg, dsDist, bConfnumpro, bModuliAcquistati, dttConto, dttContoSpese, dttTabcauc, strTipoScadenze, dTotConto, dTotContoV, dTotContoSpese, dTotContoSpeseV, nEscomp, nValuta, dCambio, strDescrPn, bRiferimFattureInCG, strDtvalutaCon, strDatiniCon, strDatfinCon, strSpuntaCon, strChiusecbCon, strDtvalutaAcc, strDatiniAcc, strDatfinAcc, strSpuntaAcc, strChiusecbAcc, strMsgout, 0, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function



    'Questa metodo è attivo per la contabilità analitica duplice contabile

    Public Overridable Function SaveReg(ByVal strDitta As String, ByVal bGestabp As Boolean, ByVal strTipPaga As String, ByVal nAnndist As Integer, ByRef nNumdist As Integer, ByVal strPnint As String, ByVal strOperat As String, ByVal nBanca As Integer, ByVal strDtDist As String, ByVal bNew As Boolean, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dsDist As DataSet, ByVal bConfnumpro As Boolean, ByVal bModuliAcquistati As Boolean, ByRef dttConto As DataTable, ByRef dttContoSpese As DataTable, ByRef dttTabcauc As DataTable, ByVal strTipoScadenze As String, ByVal dTotConto As Decimal, ByVal dTotContoV As Decimal, ByVal dTotContoSpese As Decimal, ByVal dTotContoSpeseV As Decimal, ByVal nEscomp As Integer, ByVal nValuta As Integer, ByVal dCambio As Decimal, ByVal strDescrPn As String, ByVal bRiferimFattureInCG As Boolean, ByVal strDtvalutaCon As String, ByVal strDatiniCon As String, ByVal strDatfinCon As String, ByVal strSpuntaCon As String, ByVal strChiusecbCon As String, ByVal strDtvalutaAcc As String, ByVal strDatiniAcc As String, ByVal strDatfinAcc As String, ByVal strSpuntaAcc As String, ByVal strChiusecbAcc As String, ByRef strMsgout As String, ByVal lNumdoc As Integer) As Boolean
        ' Forwards with bModPM False. The caller's lNumdoc becomes pn_numdoc of the account and
        ' charges lines.
        Try
            Dim values(39) As Object

            values(0) = strDitta
            values(1) = bGestabp
            values(2) = strTipPaga
            values(3) = nAnndist
            values(4) = nNumdist
            values(5) = strPnint
            values(6) = strOperat
            values(7) = nBanca
            values(8) = strDtDist
            values(9) = bNew
            values(10) = strDatreg
            values(11) = lNumreg
            values(12) = dsDist
            values(13) = bConfnumpro
            values(14) = bModuliAcquistati
            values(15) = dttConto
            values(16) = dttContoSpese
            values(17) = dttTabcauc
            values(18) = strTipoScadenze
            values(19) = dTotConto
            values(20) = dTotContoV
            values(21) = dTotContoSpese
            values(22) = dTotContoSpeseV
            values(23) = nEscomp
            values(24) = nValuta
            values(25) = dCambio
            values(26) = strDescrPn
            values(27) = bRiferimFattureInCG
            values(28) = strDtvalutaCon
            values(29) = strDatiniCon
            values(30) = strDatfinCon
            values(31) = strSpuntaCon
            values(32) = strChiusecbCon
            values(33) = strDtvalutaAcc
            values(34) = strDatiniAcc
            values(35) = strDatfinAcc
            values(36) = strSpuntaAcc
            values(37) = strChiusecbAcc
            values(38) = strMsgout
            values(39) = lNumdoc

            Dim ToReturn As Object = Nothing
            Dim al As New ArrayList(values)

            ' When the hook handles the call, the group number, the DataSet and the three lookup
            ' tables come back from slots 4, 12, 15, 16 and 17.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
                nNumdist = CLN__STD.NTSCInt(al(4))
                dsDist = CType(al(12), DataSet)
                dttConto = CType(al(15), DataTable)
                dttContoSpese = CType(al(16), DataTable)
                dttTabcauc = CType(al(17), DataTable)
                Return ToReturn
            End If

            Return SaveReg(strDitta, bGestabp, strTipPaga, nAnndist, nNumdist, strPnint, strOperat, nBanca, strDtDist, bNew, strDatreg, lNumreg, dsDist, bConfnumpro, bModuliAcquistati, dttConto, dttContoSpese, dttTabcauc, strTipoScadenze, dTotConto, dTotContoV, dTotContoSpese, dTotContoSpeseV, nEscomp, nValuta, dCambio, strDescrPn, bRiferimFattureInCG, strDtvalutaCon, strDatiniCon, strDatfinCon, strSpuntaCon, strChiusecbCon, strDtvalutaAcc, strDatiniAcc, strDatfinAcc, strSpuntaAcc, strChiusecbAcc, strMsgout, lNumdoc, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' Writes the registration in one transaction on a connection it opens itself. The steps are:
    ''' an optional PM update via AggProeseb; group numbering, or deletion of the old registration;
    ''' updates and inserts on scaden; and, with bModuliAcquistati, the prinot lines (1 account, 2
    ''' charges, then one per settled row), princomp, pnnote, priana and priana2. An exception rolls
    ''' everything back, and a False from AggProeseb or DeleteReg rolls back and returns False.
    ''' </summary>
    Public Overridable Function SaveReg(ByVal strDitta As String, ByVal bGestabp As Boolean, ByVal strTipPaga As String, ByVal nAnndist As Integer, ByRef nNumdist As Integer, ByVal strPnint As String, ByVal strOperat As String, ByVal nBanca As Integer, ByVal strDtDist As String, ByVal bNew As Boolean, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dsDist As DataSet, ByVal bConfnumpro As Boolean, _
                                ByVal bModuliAcquistati As Boolean, ByRef dttConto As DataTable, _
                                    ByRef dttContoSpese As DataTable, ByRef dttTabcauc As DataTable, _
                                    ByVal strTipoScadenze As String, ByVal dTotConto As Decimal, _
                                    ByVal dTotContoV As Decimal, ByVal dTotContoSpese As Decimal, _
                                    ByVal dTotContoSpeseV As Decimal, ByVal nEscomp As Integer, _
                                    ByVal nValuta As Integer, _
                                ByVal dCambio As Decimal, ByVal strDescrPn As String, ByVal bRiferimFattureInCG As Boolean, _
                                     ByVal strDtvalutaCon As String, _
                                    ByVal strDatiniCon As String, ByVal strDatfinCon As String, _
                                    ByVal strSpuntaCon As String, ByVal strChiusecbCon As String, _
                                    ByVal strDtvalutaAcc As String, _
                                    ByVal strDatiniAcc As String, ByVal strDatfinAcc As String, _
                                    ByVal strSpuntaAcc As String, ByVal strChiusecbAcc As String, ByRef strMsgout As String, ByVal lNumdoc As Integer, ByVal bModPM As Boolean) As Boolean

        Dim strSQLKEY As String = ""
        Dim strCodCaus As String = ""
        ' With the default 'N' the princomp stored procedure is not called, unless ANADITAC
        ' supplies 'S'.
        Dim strSegno As String = "N"
        Dim strCodCom As String = ""
        Dim strRiga As String = ""
        Dim dbConn As System.Data.Common.DbConnection = Nothing
        Dim strScaden() As System.Data.DataRow = Nothing

        Dim dttConto2 As New DataTable
        Dim i As Integer = 0
        Dim ii As Integer = 0
        Dim strDescr As String = ""
        Dim dDare As Decimal = 0
        Dim dDareval As Decimal = 0
        Dim dAvere As Decimal = 0
        Dim dAvereval As Decimal = 0
        Dim dImporto As Decimal = 0
        Dim dImpval As Decimal = 0
        Dim strDareAv As String = ""
        Dim strDareAvPN As String = ""
        Dim strDareAvSpese As String = ""
        Dim strDareAvCf As String = ""
        Dim strSelCont As String = ""
        Dim strInsertValue As String = ""
        Dim dttTabstr As New DataTable
        Dim bTestValDic As Boolean = False
        ' Replaced below by the setting value. Only rows whose upper-cased sc_alfpar equals it
        ' take the extra bank-code steps.
        Dim strEscludiAlfparx As String = "X"
        Dim lContoRb As Integer = 0

        Try
            Dim values(40) As Object

            values(0) = strDitta
            values(1) = bGestabp
            values(2) = strTipPaga
            values(3) = nAnndist
            values(4) = nNumdist
            values(5) = strPnint
            values(6) = strOperat
            values(7) = nBanca
            values(8) = strDtDist
            values(9) = bNew
            values(10) = strDatreg
            values(11) = lNumreg
            values(12) = dsDist
            values(13) = bConfnumpro

            values(14) = bModuliAcquistati
            values(15) = dttConto
            values(16) = dttContoSpese
            values(17) = dttTabcauc
            values(18) = strTipoScadenze
            values(19) = dTotConto
            values(20) = dTotContoV
            values(21) = dTotContoSpese
            values(22) = dTotContoSpeseV
            values(23) = nEscomp
            values(24) = nValuta
            values(25) = dCambio
            values(26) = strDescrPn
            values(27) = bRiferimFattureInCG
            values(28) = strDtvalutaCon
            values(29) = strDatiniCon
            values(30) = strDatfinCon
            values(31) = strSpuntaCon
            values(32) = strChiusecbCon
            values(33) = strDtvalutaAcc
            values(34) = strDatiniAcc
            values(35) = strDatfinAcc
            values(36) = strSpuntaAcc
            values(37) = strChiusecbAcc
            values(38) = strMsgout
            values(39) = lNumdoc
            values(40) = bModPM

            Dim ToReturn As Object = Nothing
            Dim al As New ArrayList(values)

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
                nNumdist = CLN__STD.NTSCInt(al(4))
                dsDist = CType(al(12), DataSet)
                dttConto = CType(al(15), DataTable)
                dttContoSpese = CType(al(16), DataTable)
                dttTabcauc = CType(al(17), DataTable)
                Return ToReturn
            End If

            strDareAv = "A"
            strDareAvCf = "A"
            If strTipoScadenze = "A" Then
                strDareAv = "D"
            End If
            If strTipoScadenze = "A" Then
                strDareAvCf = "D"
            End If

            strEscludiAlfparx = GetSettingBus("BSCGINSO", "OPZIONI", ".", "RiapriPartiteRaggPartita", "X", " ", "X")
            ' ANADITAC for the company gives ac_gprincomp, copied as is into strSegno, and
            ' ac_gestefcc, where 'N' sets bTestValDic. With no row both keep their defaults.
            ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttTabstr, "", "", "")
            If dttTabstr.Rows.Count > 0 Then
                strSegno = CLN__STD.NTSCStr(dttTabstr.Rows(0)("ac_gprincomp"))
                bTestValDic = IIf(CLN__STD.NTSCStr(dttTabstr.Rows(0)("ac_gestefcc")) = "N", True, False)
            End If


            ' For an existing registration the change is logged before anything is written. If
            ' logging fails, the method returns False before a connection is opened.
            If Not bNew Then
                ' The log key is the company, date and number as SQL literals joined by commas.
                ' The pieces of the message text are separated by '|'.
                strCodCom = "" & CLN__STD.CStrSQL(strDitta) & "" + "," + CLN__STD.CDataSQL(strDatreg) + "," + lNumreg.ToString
                strRiga = "Modifica distinta effetti/incassi/pagamenti n°" + "|" + lNumreg.ToString + _
                "| del " + "|" + CLN__STD.NTSCDate(strDatreg).ToShortDateString + "|"

                If Not ScriviActLog(strDitta, "BSCGDIST", "prinot", "prinot", strCodCom, "M", "D", strRiga, False) Then
                    Return False
                End If
            End If

            ' Everything from here to ChiudiTrans runs on this connection and its transaction,
            ' including the DeleteReg call below.
            dbConn = ApriDB(CLE__APP.DBTIPO.DBPRC)

            ApriTrans(dbConn)

            '******** MODIFICA 17/02/2010
            If bModuliAcquistati Then
                ' With PRIANA2 present, a copy is renamed to the PRIANA layout so AggProeseb
                ' receives pa_ names. pa2_idwbs is renamed to pa2_pmtaskid first, so the prefix
                ' loop turns it into pa_pmtaskid. The mode is 'N' for a new registration and 'U'
                ' for an existing one.
                If bModPM Then
                    If dsDist.Tables.Contains("PRIANA2") Then
                        Dim dttScritture As New DataTable
                        ' Working on a copy leaves the PRIANA2 table of dsDist with its pa2_ names
                        ' for SaveReg_AggPriana2 later.
                        dttScritture = dsDist.Tables("PRIANA2").Copy
                        dttScritture.Columns("pa2_idwbs").ColumnName = "pa2_pmtaskid"

                        For Each col As DataColumn In dttScritture.Columns
                            If col.ColumnName.StartsWith("pa2_") Then
                                ' Example: pa2_riga becomes pa_riga, because Substring(4) drops
                                ' the four-character prefix.
                                col.ColumnName = "pa_" + col.ColumnName.Substring(4)
                            End If
                        Next

                        If Not AggProeseb("BNCGDIST", dbConn, strDitta, strDatreg, lNumreg, dttScritture, IIf(bNew, "N", "U").ToString) Then
                            ' Rolls back only if the transaction is still open, then returns False
                            ' without closing the connection.
                            If IsInTrans Then AnnullaTrans()
                            Return False
                        End If
                    Else
                        If Not AggProeseb("BNCGDIST", dbConn, strDitta, strDatreg, lNumreg, dsDist.Tables("PRIANA"), IIf(bNew, "N", "U").ToString) Then
                            If IsInTrans Then AnnullaTrans()
                            Return False
                        End If
                    End If
                End If
            End If

            ' A new registration gets its group number from AggNuma only when bConfnumpro is set,
            ' and the ByRef nNumdist carries it back to the caller; otherwise the caller's number
            ' is used.
            If bNew Then
                If bConfnumpro Then
                    nNumdist = AggNuma(strDitta, "DA", strTipPaga, nAnndist, nNumdist, True, True, strMsgout, dbConn)
                End If
            Else
                ' An existing registration is removed first, inside this transaction (bPerModif
                ' True), so its old scaden, prinot and analytic rows are gone before they are
                ' written again. bModPM is False there, since the PM update was already made above
                ' with mode 'U'.
                If Not DeleteReg(strDitta, strPnint, strDatreg, lNumreg, True, dbConn, False, Nothing) Then
                    AnnullaTrans()
                    Return False
                End If
            End If


            'Aggiunta del 02/11/2006 sc_tipcvs
            'Modifica del 08/02/2007 NO solo le rate spezzate devono essere aggiornate con la distinta
            strScaden = dsDist.Tables("SCADEN").Select("xx_spezza = 'O'")
            ' Rows marked 'O' in xx_spezza update the stored row whose sc_conto equals their
            ' sc_controp, with the same partita fields and instalment number. The four amounts are
            ' written as held in the DataSet.
            For i = 0 To strScaden.Length - 1
                strSQLKEY = "UPDATE scaden SET " & _
                                    " sc_importo = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strScaden(i).Item("sc_importo"))) + _
                                    ",  sc_importoda = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strScaden(i).Item("sc_importoda"))) + _
                                    ",  sc_impval = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strScaden(i).Item("sc_impval"))) + _
                                    ",  sc_impvalda = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(strScaden(i).Item("sc_impvalda"))) + _
                                    "  WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                                    " AND sc_conto = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_controp")) + _
                                    " AND sc_annpar = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_annpar")) + _
                                    " AND sc_alfpar = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(strScaden(i).Item("sc_alfpar"))) + _
                                    " AND sc_numpar = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_numpar")) + _
                                    " AND sc_numrata = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_numrata"))

                Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)
            Next

            'Inserimento righe scadenze sospese
            strScaden = dsDist.Tables("SCADEN").Select("xx_spezza = 'S'")
            ' Rows marked 'S' in xx_spezza are new rows. The column list is built once from the
            ' SCADEN table with prefix sc_ and reused for each insert.
            strSQLKEY = "INSERT INTO scaden " + GetQueryInsertField(dsDist.Tables("SCADEN"), "sc_", "")

            For i = 0 To strScaden.Length - 1

                ' A row that is not settled must not carry a settlement date or number, so both
                ' are cleared before the insert.
                If CLN__STD.NTSCStr(strScaden(i).Item("sc_flsaldato")) = "N" Then
                    strScaden(i).Item("sc_dtsaldato") = System.DBNull.Value
                    strScaden(i).Item("sc_rgsaldato") = 0
                End If
                strSelCont = GetQueryInsertValue(dsDist.Tables("SCADEN"), strScaden(i), "sc_", "")

                Execute(strSQLKEY + " VALUES " + strSelCont, CLE__APP.DBTIPO.DBPRC, dbConn)

                ' Once inserted, the row is marked 'N' and accepted, so the update loop below
                ' treats it like any other row.
                strScaden(i).Item("xx_spezza") = "N"
                strScaden(i).AcceptChanges()

                ' Reads the counter-account row that holds the old instalment number xx_rataold,
                ' and copies it with the new bank, instalment number and amounts. Example: a row
                ' with xx_rataold 1 and sc_numrata 2 inserts a copy of instalment 1 of sc_controp
                ' as instalment 2.
                strSelCont = "SELECT * FROM scaden " + _
                    " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                    " AND sc_conto = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_controp")) + _
                    " AND sc_annpar = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_annpar")) + _
                    " AND sc_alfpar = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(strScaden(i).Item("sc_alfpar"))) + _
                    " AND sc_numpar = " + CLN__STD.NTSCStr(strScaden(i).Item("sc_numpar")) + _
                    " AND sc_numrata = " + CLN__STD.NTSCStr(strScaden(i).Item("xx_rataold"))

                dttConto2 = New DataTable
                ' Rows(0) needs that counter-account row to exist. It is read on dbConn, inside
                ' the open transaction.
                dttConto2 = OpenRecordset(strSelCont, CLE__APP.DBTIPO.DBPRC, dbConn)

                dttConto2.Rows(0).Item("sc_codbanc") = CLN__STD.NTSCDec(strScaden(i).Item("sc_codbanc"))
                dttConto2.Rows(0).Item("sc_numrata") = CLN__STD.NTSCDec(strScaden(i).Item("sc_numrata"))
                dttConto2.Rows(0).Item("sc_importo") = CLN__STD.NTSCDec(strScaden(i).Item("sc_importo"))
                dttConto2.Rows(0).Item("sc_importoda") = CLN__STD.NTSCDec(strScaden(i).Item("sc_importoda"))
                dttConto2.Rows(0).Item("sc_impval") = CLN__STD.NTSCDec(strScaden(i).Item("sc_impval"))
                dttConto2.Rows(0).Item("sc_impvalda") = CLN__STD.NTSCDec(strScaden(i).Item("sc_impvalda"))

                strSelCont = "INSERT INTO scaden " + _
                    GetQueryInsertField(dttConto2, "sc_", "")
                Dim RowInsert As DataRow = dttConto2.Rows(0)
                strInsertValue = GetQueryInsertValue(dttConto2, RowInsert, "sc_", "")

                Execute(strSelCont + " VALUES " + strInsertValue, CLE__APP.DBTIPO.DBPRC, dbConn)

                ' Emptied per row, because the next iteration assigns a fresh table from
                ' OpenRecordset.
                dttConto2.Clear()

            Next


            'Aggiornamento scadenze raggruppate
            strScaden = dsDist.Tables("SCADEN").Select()

            ' Every SCADEN row, including those just inserted, gets its amounts, due date,
            ' sc_cauval, sc_tipcvs and sc_descr written back. The row is located by account,
            ' partita fields, instalment and sc_integr.
            For i = 0 To strScaden.Length - 1

                strSQLKEY = "UPDATE SCADEN SET sc_importo = " + CLN__STD.CDblSQL(strScaden(i).Item("sc_importo").ToString) _
                        + ", sc_impval = " + CLN__STD.CDblSQL(strScaden(i).Item("sc_impval").ToString) _
                        + ", sc_importoda = " + CLN__STD.CDblSQL(strScaden(i).Item("sc_importoda").ToString) _
                        + ", sc_impvalda = " + CLN__STD.CDblSQL(strScaden(i).Item("sc_impvalda").ToString) _
                        + ", sc_datsca = " + CLN__STD.CDataSQL(strScaden(i).Item("sc_datsca").ToString) + ", "

                ' A settled row is stamped with this registration as its settlement date and
                ' number. It also receives the group date (the registration date), year, number,
                ' bank and operator, plus the bank and mandate details copied from the row. An
                ' empty sc_dtmandrid is written as SQL null.
                If strScaden(i).Item("sc_flsaldato").ToString = "S" Then
                    strSQLKEY = strSQLKEY & "sc_flsaldato = 'S', sc_fldis = 'S', sc_dtsaldato = " + CLN__STD.CDataSQL(strDatreg) + ", sc_rgsaldato = " + lNumreg.ToString + ", sc_dtdist = " + CLN__STD.CDataSQL(strDatreg) + ", sc_anndist = " + nAnndist.ToString + ", sc_numdist = " + nNumdist.ToString + ", sc_codbanc = " + nBanca.ToString + _
                                ", sc_opdist = " + CLN__STD.CStrSQL(strOperat) + _
                         ", sc_abi = " + strScaden(i).Item("sc_abi").ToString + _
                         ", sc_cab = " + strScaden(i).Item("sc_cab").ToString + _
                         ", sc_banc1 = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_banc1").ToString) + _
                         ", sc_banc2 = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_banc2").ToString) + _
                         ", sc_numcc = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_numcc").ToString) + _
                         ", sc_cin = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_cin").ToString) + _
                         ", sc_prefiban = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_prefiban").ToString) + _
                         ", sc_swift = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_swift").ToString) + _
                            ", sc_tiporid = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_tiporid").ToString) + _
                         ", sc_tiposeqrid = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_tiposeqrid").ToString) + _
                         ", sc_idmandrid = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(strScaden(i).Item("sc_idmandrid"))) + _
                                ", sc_dtmandrid = " + IIf(CLN__STD.NTSCStr(strScaden(i).Item("sc_dtmandrid")) = "", "null", CLN__STD.CDataSQL(CLN__STD.NTSCDate(strScaden(i).Item("sc_dtmandrid")))).ToString + _
                        ", sc_iban = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_iban").ToString) + _
                         ", sc_cup = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_cup").ToString) + _
                         ", sc_cig = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_cig").ToString) + _
                         ", sc_riferimpa = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_riferimpa").ToString) + ", "
                End If

                strSQLKEY = strSQLKEY + "sc_cauval = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_cauval").ToString) + _
                         ", sc_tipcvs = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_tipcvs").ToString) + _
                ", sc_descr = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(strScaden(i).Item("sc_descr")))


                strSQLKEY = strSQLKEY + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                    " AND sc_conto = " + strScaden(i).Item("sc_conto").ToString + _
                    " AND sc_annpar = " + strScaden(i).Item("sc_annpar").ToString + _
                    " AND sc_alfpar = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_alfpar").ToString) + _
                    " AND sc_numpar = " + strScaden(i).Item("sc_numpar").ToString + _
                    " AND sc_numrata = " + strScaden(i).Item("sc_numrata").ToString + _
                    " AND sc_integr = " + CLN__STD.CStrSQL(strPnint)

                Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                ' For a settled row, related rows get this group's bank code, chosen by one of the
                ' rules below.
                If strScaden(i).Item("sc_flsaldato").ToString = "S" Then
                    'Aggiornamento scadenza partita chiusa a conto patrimoniale è per il caso della distinta effetti dove si debbono aggiornare 
                    'le scadenze RB e create delle altre partite saldate che vengono raggruppate sotto un'unica scadenza 
                    '(Data saldaza e numero di registrazione)
                    If bTestValDic Then
                        ValCodiceDb("1", strDitta, "TABPECG", "N", "", dttConto2, "", "", "")
                        lContoRb = TrovaContoDaContrEConto(strDitta, CLN__STD.NTSCInt(dttConto2.Rows(0)("tb_conclabpd")), CLN__STD.NTSCInt(dttConto2.Rows(0)("tb_conclrb")))
                        dttConto2.Clear()

                        strSQLKEY = "UPDATE scaden SET sc_codbanc = " & _
                            nBanca.ToString & _
                            " WHERE " & _
                            "codditt = " & _
                            CLN__STD.CStrSQL(strDitta) & _
                            " AND CASE WHEN sc_conto = " & _
                            lContoRb & " THEN 'S' ELSE sc_fldis END = 'S' AND sc_numdist = 0 AND (sc_conto = " & _
                            strScaden(i).Item("sc_controp").ToString & " OR sc_conto = " & _
                            lContoRb & ") " + _
                            " AND sc_annpar = " + strScaden(i).Item("sc_annpar").ToString + _
                            " AND sc_alfpar = " + CLN__STD.CStrSQL(strScaden(i).Item("sc_alfpar").ToString) + _
                            " AND sc_numpar = " + strScaden(i).Item("sc_numpar").ToString + _
                            " AND sc_numrata = " + strScaden(i).Item("sc_numrata").ToString + _
                            " AND sc_integr = " + CLN__STD.CStrSQL(strPnint)
                    Else
                        ' Otherwise the bank goes on the settled counter-account rows whose
                        ' settlement is the registration that created this row, that is, its own
                        ' sc_datreg and sc_numreg.
                        strSQLKEY = "UPDATE scaden SET sc_codbanc = " & _
                               nBanca.ToString & _
                               " WHERE " & _
                               "codditt = " & _
                               CLN__STD.CStrSQL(strDitta) & _
                               " AND sc_dtsaldato = " & _
                              CLN__STD.CDataSQL(CLN__STD.NTSCDate(strScaden(i).Item("sc_datreg"))) & _
                                " AND sc_rgsaldato = " & _
                                CLN__STD.NTSCInt(strScaden(i).Item("sc_numreg")).ToString & _
                                " AND sc_conto = " & _
                                strScaden(i).Item("sc_controp").ToString & _
                                " AND sc_flsaldato = 'S' AND sc_integr = " & CLN__STD.CStrSQL(strPnint)
                    End If

                    Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)


                    'In questo caso (File Lite attivo) l'aggiornamento in cg della distinta effetti viene fatto per riferimento e non per data di saldaccio
                    'come nell'altro caso. Il riferimento è il numero del documento iniziale facente parte del RB.
                    If bTestValDic And CLN__STD.NTSCStr(strScaden(i).Item("sc_alfpar")).ToUpper = strEscludiAlfparx Then

                        strSQLKEY = "SELECT sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata " & _
                                    " FROM scaden " & _
                                    " WHERE " & _
                                    "codditt = " & _
                                    CLN__STD.CStrSQL(strDitta) & _
                                    " AND sc_datreg = " & _
                                      CLN__STD.CDataSQL(CLN__STD.NTSCDate(strScaden(i).Item("sc_datreg"))) & _
                                      " AND sc_numreg = " & _
                                      CLN__STD.NTSCInt(strScaden(i).Item("sc_numreg")).ToString & _
                                      " AND sc_conto = " & _
                                      lContoRb.ToString & _
                                      " AND sc_alfpar <> " & _
                                      CLN__STD.CStrSQL(strEscludiAlfparx) & _
                                      " AND sc_integr = " & CLN__STD.CStrSQL(strPnint)

                        ' lContoRb here is the value computed a few lines above in the same
                        ' iteration, because both blocks require bTestValDic.
                        dttConto2 = OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                        For Each varContoSpese As DataRow In dttConto2.Rows

                            strSQLKEY = "UPDATE scaden SET sc_codbanc = " & _
                            nBanca.ToString() & _
                            " WHERE " & _
                            "codditt = " & _
                            CLN__STD.CStrSQL(strDitta) & _
                            " AND (sc_conto = " & _
                            strScaden(i).Item("sc_controp").ToString & _
                            " OR sc_conto = " & _
                            lContoRb & ") " + _
                            " AND sc_annpar = " + varContoSpese("sc_annpar").ToString + _
                            " AND sc_alfpar = " + CLN__STD.CStrSQL(varContoSpese("sc_alfpar").ToString) + _
                            " AND sc_numpar = " + varContoSpese("sc_numpar").ToString + _
                            " AND sc_numrata = " + varContoSpese("sc_numrata").ToString + _
                            " AND sc_integr = " + CLN__STD.CStrSQL(strPnint)

                            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                        Next

                        dttConto2.Clear()

                    End If

                    ' For a settled row whose alfpar equals the setting: looks up the
                    ' registrations that created this row's settled counter-account rows,
                    ' restricted to causali with tb_tipmov 'X'. The counter-account rows settled
                    ' by the first registration returned get the bank.
                    If CLN__STD.NTSCStr(strScaden(i).Item("sc_alfpar")).ToUpper = strEscludiAlfparx Then

                        strSQLKEY = "SELECT DISTINCT sc_datreg, sc_numreg " & _
                                    " FROM scaden " & _
                                    " INNER JOIN tabcauc ON scaden.sc_causale = tabcauc.tb_codcauc" & _
                                    " WHERE " & _
                                    "codditt = " & _
                                    CLN__STD.CStrSQL(strDitta) & _
                                    " AND sc_dtsaldato = " & _
                                    CLN__STD.CDataSQL(CLN__STD.NTSCDate(strScaden(i).Item("sc_datreg"))) & _
                                    " AND sc_rgsaldato = " & _
                                    CLN__STD.NTSCInt(strScaden(i).Item("sc_numreg")).ToString & _
                                    " AND sc_conto = " & _
                                    strScaden(i).Item("sc_controp").ToString & _
                                    " AND sc_flsaldato = 'S' AND sc_integr = " & CLN__STD.CStrSQL(strPnint) & _
                                    " AND tabcauc.tb_tipmov = 'X'"

                        dttConto2 = OpenRecordset(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                        If dttConto2.Rows.Count > 0 Then

                            strSQLKEY = "UPDATE scaden SET sc_codbanc = " & _
                            nBanca.ToString & _
                                " WHERE " & _
                                "codditt = " & _
                                CLN__STD.CStrSQL(strDitta) & _
                                " AND sc_flsaldato = 'S' AND sc_dtsaldato = " & _
                                CLN__STD.CDataSQL(CLN__STD.NTSCDate(dttConto2.Rows(0).Item("sc_datreg"))) & _
                                " AND sc_rgsaldato = " & _
                                CLN__STD.NTSCInt(dttConto2.Rows(0).Item("sc_numreg")).ToString & _
                                " AND sc_conto = " & _
                                strScaden(i).Item("sc_controp").ToString & _
                                " AND sc_integr = " & CLN__STD.CStrSQL(strPnint)

                            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                        End If

                        dttConto2.Clear()

                    End If

                End If
            Next

            ' The prinot, pnnote, priana and priana2 lines are written only with
            ' bModuliAcquistati. Without it only the scaden changes are saved.
            If bModuliAcquistati Then

                'scrittura riga di contropartita
                i = 1
                If strDareAv = "D" Then
                    dImporto = dTotConto
                    dDare = dTotConto
                    dDareval = dTotContoV
                    dImpval = dTotContoV
                    dAvere = 0
                    dAvereval = 0
                Else
                    dImporto = dTotConto * -1
                    dAvere = dTotConto
                    dAvereval = dTotContoV
                    dImpval = dTotContoV * -1
                    dDare = 0
                    dDareval = 0
                End If
                strSQLKEY = "Insert into PRINOT ( codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, " & _
                                " pn_causale, pn_partite, pn_darave, pn_importo, pn_dare, pn_avere, pn_datdoc, pn_alfdoc, " & _
                                " pn_numdoc, pn_annpar, pn_alfpar, pn_numpar, pn_descr, pn_scadenz, pn_escomp, pn_controp, " & _
                                " pn_fllg, pn_flri, pn_flst, pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, " & _
                                " pn_indetr, pn_numpro, pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, pn_impval, pn_dareval, " & _
                                " pn_avereval, pn_codccos, pn_ultdesc, pn_cambio, pn_integr ,  pn_dtcomiva, pn_dtvaluta, pn_datini, " & _
                                "pn_datfin, pn_ultagg, pn_opnome, " & _
                                " pn_spunta, pn_chiusecb, pn_descauc, pn_alfpro)"
                ' dttConto and dttTabcauc must each have a first row. pn_numdoc is lNumdoc, which
                ' CaricaReg later reads back as lDocNum. The value date and period come from the
                ' Con arguments, and today's date and the user name fill pn_ultagg and pn_opnome.
                strSQLKEY = strSQLKEY & " values ( " _
                        & CLN__STD.CStrSQL(strDitta) _
                        & ", " & CLN__STD.CDataSQL(strDatreg) _
                        & ", " & lNumreg.ToString _
                        & ", 1, " & dttConto.Rows(0).Item("an_conto").ToString _
                        & ", " & dttTabcauc.Rows(0).Item("tb_codcauc").ToString _
                        & ", 'N', '" & strDareAv & "', " _
                        & CLN__STD.CDblSQL(dImporto.ToString) _
                        & ", " & CLN__STD.CDblSQL(dDare.ToString) _
                        & ", " & CLN__STD.CDblSQL(dAvere.ToString) _
                        & ", " & CLN__STD.CDataSQL(strDtDist) _
                        & ", ' ', " & lNumdoc & ", 0, ' ', 0, " _
                        & CLN__STD.CStrSQL(strDescrPn) _
                        & ", 'N', " _
                        & nEscomp.ToString _
                        & ", 0, " _
                                & " ' ', ' ', ' ', 0, ' ', 0, 0, " _
                                & "0,  0, 0, 0, 0, ' ', " _
                                & nValuta.ToString & ", " _
                                & CLN__STD.CDblSQL(dImpval.ToString) _
                                & ", " _
                                & CLN__STD.CDblSQL(dDareval.ToString) _
                                & ", " _
                                & CLN__STD.CDblSQL(dAvereval.ToString) _
                                & ", 0, ' ', " _
                                & CLN__STD.CDblSQL(dCambio.ToString) & ", " & CLN__STD.CStrSQL(strPnint) & " , " _
                                & CLN__STD.CDataSQL(strDatreg) & "," _
                            & CLN__STD.CDataSQL(strDtvalutaCon) & "," & CLN__STD.CDataSQL(strDatiniCon) & "," & CLN__STD.CDataSQL(strDatfinCon) & "," _
                            & CLN__STD.CDataSQL(System.DateTime.Now.ToShortDateString) & "," & CLN__STD.CStrSQL(oApp.User.Nome) _
                            & ", " & CLN__STD.CStrSQL(strSpuntaCon) & ", " & CLN__STD.CStrSQL(strChiusecbCon) & ", " _
                            & CLN__STD.CStrSQL(dttTabcauc.Rows(0).Item("tb_descauc").ToString) & ", ' ')"

                Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                ''SPESE ACCONTO
                If Not dttContoSpese.Rows.Count = 0 And Not dTotContoSpese = 0 Then
                    ' The charges line is written only with a charges account row and a non-zero
                    ' total. i becomes 2 here, matching the literal 2 written as pn_riga.
                    i = i + 1
                    ' A positive total takes its side from strDareAvCf. A negative total takes the
                    ' side opposite strDareAv, with dare or avere made positive. Example: -20 with
                    ' strDareAv 'D' gives 'A', pn_avere 20, pn_importo -20. A total of 20 with
                    ' strDareAvCf 'A' also gives pn_avere 20 and pn_importo -20.
                    If dTotContoSpese > 0 Then
                        strDareAvSpese = strDareAvCf
                        If strDareAvCf = "D" Then
                            dDare = dTotContoSpese
                            dAvere = 0
                            dImporto = dTotContoSpese
                            dDareval = dTotContoSpeseV
                            dAvereval = 0
                            dImpval = dTotContoSpeseV

                        Else
                            dDare = 0
                            dAvere = dTotContoSpese
                            dImporto = dTotContoSpese * -1
                            dDareval = 0
                            dAvereval = dTotContoSpeseV
                            dImpval = dTotContoSpeseV * -1
                        End If
                    Else
                        If strDareAv = "D" Then
                            strDareAvSpese = "A"
                            dDare = 0
                            dAvere = dTotContoSpese * -1
                            dAvereval = dTotContoSpeseV * -1
                            dDareval = 0
                            dImporto = dTotContoSpese
                            dImpval = dTotContoSpeseV
                        Else
                            strDareAvSpese = "D"
                            '**** attenzione per le esclusioni solo di dare importo
                            dImporto = dTotContoSpese * -1
                            dImpval = dTotContoSpeseV * -1
                            dDare = dTotContoSpese * -1
                            dAvere = 0
                            dDareval = dTotContoSpeseV * -1
                            dAvereval = 0
                        End If
                    End If
                    strSQLKEY = "insert into PRINOT ( codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, " & _
                                " pn_causale, pn_partite, pn_darave, pn_importo, pn_dare, pn_avere, pn_datdoc, pn_alfdoc, " & _
                                " pn_numdoc, pn_annpar, pn_alfpar, pn_numpar, pn_descr, pn_scadenz, pn_escomp, pn_controp, " & _
                                " pn_fllg, pn_flri, pn_flst, pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, " & _
                                " pn_indetr, pn_numpro, pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, pn_impval, pn_dareval, " & _
                                " pn_avereval, pn_codccos, pn_ultdesc, pn_cambio, pn_integr ,   pn_dtcomiva, pn_dtvaluta, pn_datini, " & _
                                "pn_datfin, pn_ultagg, pn_opnome, " & _
                                " pn_spunta, pn_chiusecb, pn_descauc, pn_alfpro)"

                    strSQLKEY = strSQLKEY & " values ( " _
                            & CLN__STD.CStrSQL(strDitta) _
                            & ", " & CLN__STD.CDataSQL(strDatreg) _
                            & ", " & lNumreg.ToString _
                            & ", 2, " & dttContoSpese.Rows(0).Item("an_conto").ToString _
                            & ", " & dttTabcauc.Rows(0).Item("tb_codcauc").ToString _
                            & ", 'N', '" & strDareAvSpese & "', " _
                            & CLN__STD.CDblSQL(dImporto.ToString) _
                            & ", " & CLN__STD.CDblSQL(dDare.ToString) _
                            & ", " & CLN__STD.CDblSQL(dAvere.ToString) _
                            & ", " & CLN__STD.CDataSQL(strDtDist) _
                            & ", ' ', " & lNumdoc & ", 0, ' ', 0, " _
                            & CLN__STD.CStrSQL(strDescrPn) _
                            & ", 'N', " _
                            & nEscomp.ToString _
                                & ", 0, " _
                                    & " ' ', ' ', ' ', 0, ' ', 0, 0, " _
                                    & "0,  0, 0, 0, 0, ' ', " _
                                    & nValuta.ToString & ", " _
                                    & CLN__STD.CDblSQL(dImpval.ToString) _
                                    & ", " _
                                    & CLN__STD.CDblSQL(dDareval.ToString) _
                                    & ", " _
                                    & CLN__STD.CDblSQL(dAvereval.ToString) _
                                    & ", 0, ' ', " _
                                    & CLN__STD.CDblSQL(dCambio.ToString) & ", " & CLN__STD.CStrSQL(strPnint) & " , " _
                                    & CLN__STD.CDataSQL(strDatreg) & "," _
                            & CLN__STD.CDataSQL(strDtvalutaAcc) & "," & CLN__STD.CDataSQL(strDatiniAcc) & "," & CLN__STD.CDataSQL(strDatfinAcc) & "," _
                            & CLN__STD.CDataSQL(System.DateTime.Now.ToShortDateString) & "," & CLN__STD.CStrSQL(oApp.User.Nome) _
                            & ", " & CLN__STD.CStrSQL(strSpuntaAcc) & ", " & CLN__STD.CStrSQL(strChiusecbAcc) & ", " _
                            & CLN__STD.CStrSQL(dttTabcauc.Rows(0).Item("tb_descauc").ToString) & ", ' ')"

                    Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                End If

                'NOTE DELLA PARTITA SALDATE
                strScaden = dsDist.Tables("SCADEN").Select("sc_flsaldato = 'S'")
                For ii = 0 To strScaden.Length - 1

                    i = i + 1
                    ' Each line takes the side opposite the row's sc_darave. pn_importo is minus
                    ' sc_importo, while dare or avere take sc_importoda. Example: 'A' with
                    ' sc_importo 50 and sc_importoda 50 gives 'D', pn_importo -50 and pn_dare 50.
                    If CLN__STD.NTSCStr(strScaden(ii).Item("sc_darave")) = "A" Then
                        strDareAvPN = "D"
                        dImporto = CLN__STD.NTSCDec(strScaden(ii).Item("sc_importo")) * -1
                        dDare = CLN__STD.NTSCDec(strScaden(ii).Item("sc_importoda"))
                        dDareval = CLN__STD.NTSCDec(strScaden(ii).Item("sc_impvalda"))
                        dImpval = CLN__STD.NTSCDec(strScaden(ii).Item("sc_impval")) * -1
                        dAvere = 0
                        dAvereval = 0
                        'scrittura riga di conto
                    Else
                        strDareAvPN = "A"
                        dImporto = CLN__STD.NTSCDec(strScaden(ii).Item("sc_importo")) * -1
                        dAvere = CLN__STD.NTSCDec(strScaden(ii).Item("sc_importoda"))
                        dAvereval = CLN__STD.NTSCDec(strScaden(ii).Item("sc_impvalda"))
                        dImpval = CLN__STD.NTSCDec(strScaden(ii).Item("sc_impval")) * -1
                        dDare = 0
                        dDareval = 0
                        'scrittura riga di conto
                    End If

                    ' The line's description comes either from the row's own sc_descr or from the
                    ' common strDescrPn.
                    If bRiferimFattureInCG Then
                        strDescr = strScaden(ii).Item("sc_descr").ToString
                    Else
                        strDescr = strDescrPn
                    End If

                    strSQLKEY = "insert into PRINOT ( codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, " & _
                                " pn_causale, pn_partite, pn_darave, pn_importo, pn_dare, pn_avere, pn_datdoc, pn_alfdoc, " & _
                                " pn_numdoc, pn_annpar, pn_alfpar, pn_numpar, pn_descr, pn_scadenz, pn_escomp, pn_controp, " & _
                                " pn_fllg, pn_flri, pn_flst, pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, " & _
                                " pn_indetr, pn_numpro, pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, pn_impval, pn_dareval, " & _
                                " pn_avereval, pn_codccos, pn_ultdesc, pn_cambio, pn_integr ,  pn_dtcomiva, pn_dtvaluta, pn_datini, " & _
                                "pn_datfin, pn_ultagg, pn_opnome, " & _
                                " pn_spunta, pn_chiusecb, pn_descauc, pn_alfpro)"

                    ' The line carries the row's partita fields, pn_partite and pn_scadenz 'S',
                    ' the account line's an_conto as pn_controp, and the row's own currency and
                    ' rate. All of its dates are the registration date.
                    strSQLKEY = strSQLKEY & " values ( " _
                            & CLN__STD.CStrSQL(strDitta) _
                            & ", " & CLN__STD.CDataSQL(strDatreg) _
                            & ", " & lNumreg.ToString _
                            & ", " + i.ToString _
                            & ", " & strScaden(ii).Item("sc_conto").ToString _
                            & ", " & dttTabcauc.Rows(0).Item("tb_codcauc").ToString _
                            & ", 'S', '" & strDareAvPN & "', " _
                            & CLN__STD.CDblSQL(dImporto.ToString) _
                            & ", " & CLN__STD.CDblSQL(dDare.ToString) _
                            & ", " & CLN__STD.CDblSQL(dAvere.ToString) _
                            & ", " & CLN__STD.CDataSQL(strDtDist) _
                            & ", ' ', 0, " + strScaden(ii).Item("sc_annpar").ToString _
                            & ", " & CLN__STD.CStrSQL(strScaden(ii).Item("sc_alfpar").ToString) & ", " _
                            & strScaden(ii).Item("sc_numpar").ToString _
                            & ", " & CLN__STD.CStrSQL(strDescr) _
                            & ", 'S', " _
                            & nEscomp.ToString & ", " & dttConto.Rows(0).Item("an_conto").ToString _
                            & ",  ' ', ' ', ' ', 0, ' ', 0, 0, " _
                                & "0,  0, 0, 0, 0, ' ', " _
                                & strScaden(ii).Item("sc_codvalu").ToString & ", " _
                                & CLN__STD.CDblSQL(dImpval.ToString) _
                                & ", " _
                                & CLN__STD.CDblSQL(dDareval.ToString) _
                                & ", " _
                                & CLN__STD.CDblSQL(dAvereval.ToString) _
                                & ", 0, ' ', " _
                                & CLN__STD.CDblSQL(strScaden(ii).Item("sc_cambio").ToString) & ", " & CLN__STD.CStrSQL(strPnint) & " , " _
                                & CLN__STD.CDataSQL(strDatreg) & "," _
                            & CLN__STD.CDataSQL(strDatreg) & "," & CLN__STD.CDataSQL(strDatreg) & "," & CLN__STD.CDataSQL(strDatreg) & "," _
                            & CLN__STD.CDataSQL(System.DateTime.Now.ToShortDateString) & "," & CLN__STD.CStrSQL(oApp.User.Nome) _
                            & ", 'N', 'N', " _
                            & CLN__STD.CStrSQL(dttTabcauc.Rows(0).Item("tb_descauc").ToString) & ", " & CLN__STD.CStrSQL(strScaden(ii).Item("sc_alfpro").ToString) & " )"

                    Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                Next


                ' Only when ANADITAC gave 'S'. The stored procedure receives the company, date,
                ' number and TrovaNdec(0). DeleteReg removes the matching princomp rows.
                If strSegno = "S" Then
                    ' Chiamo insert sql per scrivere il principale commerciale
                    strSQLKEY = "bussp_aggprincomp " & _
                                CLN__STD.CStrSQL(strDitta) & ", " & _
                                CLN__STD.CDataSQL(strDatreg) & ", " & _
                                lNumreg.ToString & ", " & _
                                TrovaNdec(0)
                    Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)
                End If

                ' Only the first PNNOTE row is written back.
                If dsDist.Tables("PNNOTE").Rows.Count > 0 Then

                    strSQLKEY = "INSERT INTO pnnote " + _
                                GetQueryInsertField(dsDist.Tables("PNNOTE"), "py_", "") + _
                                " VALUES " + _
                                GetQueryInsertValue(dsDist.Tables("PNNOTE"), dsDist.Tables("PNNOTE").Rows(0), "py_", "")
                    Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

                End If

                'Prima riga
                strSQLKEY = "INSERT INTO priana " + _
                            GetQueryInsertField(dsDist.Tables("PRIANA"), "pa_", "")

                ' Only PRIANA rows with pa_riga 2 are inserted. The column list is built once and
                ' reused for each row.
                strScaden = dsDist.Tables("PRIANA").Select("pa_riga = 2")

                For i = 0 To strScaden.Length - 1

                    strSelCont = GetQueryInsertValue(dsDist.Tables("PRIANA"), strScaden(i), "pa_", "")

                    Execute(strSQLKEY + " VALUES " + strSelCont, CLE__APP.DBTIPO.DBPRC, dbConn)

                Next

                If dsDist.Tables.Contains("PRIANA2") Then
                    SaveReg_AggPriana2(dbConn, dsDist, 2)
                End If
            End If

            ' Commits and closes the connection. These lines are reached only when no step above
            ' returned or threw.
            ChiudiTrans()

            dbConn.Close()

            Return True

        Catch ex As Exception
            ' Any exception undoes every write made since ApriTrans, including those done by
            ' DeleteReg and AggProeseb.
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
        Finally
            dttConto2.Clear()
        End Try


    End Function

    ''' <summary>
    ''' Crea le scritture su archivio analitica duplice a partire dalla contabilità principale.
    ''' </summary>
    ''' <param name="dbConn">Connessione al database</param>
    ''' <param name="ds">Dataset contenente le righe dell'analitica duplice (tabella PRIANA2)</param>
    ''' <param name="nPn_riga">Numero della riga della contabilità principale da gestire</param>
    Public Overridable Function SaveReg_AggPriana2(ByRef dbConn As System.Data.Common.DbConnection, ByRef ds As DataSet, ByVal nPn_riga As Integer) As Boolean


        Dim strSQLKEY As String = ""
        Dim strSelCont As String = ""
        Dim strExeQuery As String = ""
        Dim rowsScaden As DataRow() = Nothing
        Dim i As Integer = 0
        Dim nExecute As Integer = 0
        Try

            strSQLKEY = "INSERT INTO priana2 " + _
                        GetQueryInsertField(ds.Tables("PRIANA2"), "pa2_", "")

            ' Rows are picked by pa2_riga. SaveReg passes 2, matching the priana rows it writes.
            rowsScaden = ds.Tables("PRIANA2").Select("pa2_riga = " & nPn_riga)

            For i = 0 To rowsScaden.Length - 1
                strSelCont = GetQueryInsertValue(ds.Tables("PRIANA2"), rowsScaden(i), "pa2_", "")
                strExeQuery = strSQLKEY + " VALUES " + strSelCont
                nExecute = Execute(strExeQuery, CLE__APP.DBTIPO.DBPRC, dbConn)

                ' An Execute result of -1 is raised as an error. The caller's catch then turns it
                ' into a rollback.
                If nExecute = -1 Then
                    Throw New NTSException(oApp.Tr(Me, 129230791789277344, "Si è verificato un errore in fase di scrittura nella tabella della contabilità analitica duplice contabile."))
                End If

            Next

            'CALCOLO COSTI/RICAVI OGGETTI ALTERNATI
            rowsScaden = ds.Tables("PRIANA2").Select("pa2_riga = " & nPn_riga & " AND pa2_rigarg = 1")

            ' Rows of that line with pa2_rigarg 1 run the stored procedure bussp_aggpria2comp,
            ' with pa2_progr passed twice and TrovaNdec(0). DeleteReg removes the pria2comp rows
            ' it creates.
            For i = 0 To rowsScaden.Length - 1
                strExeQuery = "bussp_aggpria2comp " & _
                             CLN__STD.CStrSQL(rowsScaden(i).Item("codditt")) & ", " & _
                             CLN__STD.NTSCInt(rowsScaden(i).Item("pa2_progr")).ToString & ", " & _
                             CLN__STD.NTSCInt(rowsScaden(i).Item("pa2_progr")).ToString & ", " & _
                             TrovaNdec(0)
                Execute(strExeQuery, CLE__APP.DBTIPO.DBPRC, dbConn)
            Next
            Return True
        Catch ex As Exception
            ' The error carries strExeQuery, which holds the last statement built, whether an
            ' insert or a procedure call.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strExeQuery, oApp.InfoError, "", False))
        End Try


    End Function

    ''' <summary>
    ''' With bPerModif False the full overload logs the deletion and opens, commits and closes its
    ''' own connection. With True it runs on the caller's dbConn. It forwards bModPM False, so no PM
    ''' reversal is made.
    ''' </summary>
    Public Overridable Function DeleteReg(ByVal strDitta As String, _
                                          ByVal strPnint As String, _
                                          ByVal strDatreg As String, _
                                          ByVal lNumreg As Integer, _
                                          ByVal bPerModif As Boolean, _
                                          Optional ByVal dbConn As System.Data.Common.DbConnection = Nothing) As Boolean

        Try
            Return DeleteReg(strDitta, strPnint, strDatreg, lNumreg, bPerModif, dbConn, False, Nothing)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Removes a registration. It puts back the bank of settled rows, reopens those rows, and
    ''' deletes the unsettled rows it created along with its pnnote, priana, prinot, princomp,
    ''' pria2comp and priana2 rows. With bPerModif True it runs on the caller's dbConn and leaves
    ''' commit and close to the caller, as SaveReg does.
    ''' </summary>
    Public Overridable Function DeleteReg(ByVal strDitta As String, _
                                          ByVal strPnint As String, _
                                          ByVal strDatreg As String, _
                                          ByVal lNumreg As Integer, _
                                          ByVal bPerModif As Boolean, _
                                              ByRef dbConn As System.Data.Common.DbConnection, ByVal bModPM As Boolean, _
                                              ByRef dsDist As DataSet) As Boolean

        Dim strSQLKEY As String = ""
        Dim strCodCom As String = ""
        Dim strRiga As String = ""

        Try
            Dim values(7) As Object

            values(0) = strDitta
            values(1) = strPnint
            values(2) = strDatreg
            values(3) = lNumreg
            values(4) = bPerModif
            values(5) = dbConn
            values(6) = bModPM
            values(7) = dsDist

            Dim ToReturn As Object = Nothing
            Dim al As New ArrayList(values)

            ' When the hook handles the call, the connection and the DataSet come back from slots
            ' 5 and 7.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, al, ToReturn) Then
                dbConn = CType(al(5), System.Data.Common.DbConnection)
                dsDist = CType(al(7), DataSet)
                Return ToReturn
            End If

            ' Only a standalone deletion logs and opens its own connection and transaction. A
            ' failed log returns False before anything is opened.
            If Not bPerModif Then
                strCodCom = "" & CLN__STD.CStrSQL(strDitta) & "" + "," + CLN__STD.CDataSQL(strDatreg) + "," + lNumreg.ToString
                strRiga = "Cancellazione distinta effetti/incassi/pagamenti n°" + "|" + lNumreg.ToString + _
                "| del " + "|" + CLN__STD.NTSCDate(strDatreg).ToShortDateString + "|"

                If Not ScriviActLog(strDitta, "BSCGDIST", "prinot", "prinot", strCodCom, "M", "D", strRiga, False) Then
                    Return False
                End If

                dbConn = ApriDB(CLE__APP.DBTIPO.DBPRC)
                ApriTrans(dbConn)
            End If

            '20090327 metto a posto lo storno banca verso il conto eventuale
            strSQLKEY = "UPDATE scaden SET sc_codbanc = sc1.sc_codbanc " & _
                " FROM scaden INNER JOIN scaden as sc1 ON scaden.codditt = sc1.codditt " & _
                "AND scaden.sc_controp = sc1.sc_conto " & _
                "AND scaden.sc_annpar = sc1.sc_annpar AND scaden.sc_alfpar = sc1.sc_alfpar " & _
                "AND scaden.sc_numpar = sc1.sc_numpar AND scaden.sc_numrata = sc1.sc_numrata " & _
                "WHERE scaden.codditt = " & _
                CLN__STD.CStrSQL(strDitta) & _
                " And scaden.sc_flsaldato = 'S' " & _
                " And scaden.sc_dtsaldato = " + CLN__STD.CDataSQL(strDatreg) + _
                " And scaden.sc_rgsaldato = " + lNumreg.ToString + _
                " And scaden.sc_integr = " + CLN__STD.CStrSQL(strPnint)

            ' Must run before the reopening below, because its filter needs sc_flsaldato 'S' and
            ' the settlement stamp that the next update clears. Each settled row takes back
            ' sc_codbanc from the row on its counter-account with the same partita and instalment.
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)


            'riapre la riga della partita saldata 
            'PRIMA DI EFFETTUARE QUESTA MODIFICA LO STORNO VERSO IL CLIENTE CON BANCA VENIVA "SCUCITO" DELLO STORNO BANCA
            'ORA VIENE FATTO AVENDO BREAK WHERE, QUINDI LE MODIFICHE INERENTI LA DISTINTA EFFETTI DEVONO ESSERE ATTENUATE IN QUESTO CASO  
            strSQLKEY = "UPDATE SCADEN SET sc_dtsaldato = null, sc_rgsaldato = 0," & _
                        " sc_flsaldato = 'N', sc_opdist = null, sc_dtdist = null, " & _
                        "sc_numdist = 0, sc_anndist = 0, " & _
                        "sc_fldis = 'N' " & _
                         " WHERE " & _
                        "codditt = " & _
                        CLN__STD.CStrSQL(strDitta) & _
                        " And sc_flsaldato = 'S' " & _
                        " And sc_dtsaldato = " + CLN__STD.CDataSQL(strDatreg) + _
                        " And sc_rgsaldato = " + lNumreg.ToString + _
                        " and sc_integr = " + CLN__STD.CStrSQL(strPnint)

            ' Reopens every row this registration settled: no settlement date or number, flag 'N',
            ' and no group data.
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            strSQLKEY = "DELETE FROM scaden " & " WHERE " & _
                        "codditt = " & _
                        CLN__STD.CStrSQL(strDitta) & _
                        " And sc_flsaldato = 'N' " & _
                        " And sc_datreg = " + CLN__STD.CDataSQL(strDatreg) + _
                        " And sc_numreg = " + lNumreg.ToString + _
                        " and sc_integr = " + CLN__STD.CStrSQL(strPnint)

            ' Deletes the rows this registration created that are still unsettled. Created rows
            ' already settled by another registration stay.
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            strSQLKEY = "DELETE pnnote WHERE codditt = " & CLN__STD.CStrSQL(strDitta) + _
                        " and py_datreg=" + CLN__STD.CDataSQL(strDatreg) & _
                         " And py_numreg = " & lNumreg.ToString

            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            If bModPM Then
                'nome del dataset da passare non codificato nella generale.
                If dsDist.Tables.Contains("PRIANA2") Then
                    ' Same copy and rename as in SaveReg. pa2_idwbs becomes pa2_pmtaskid before
                    ' the prefix loop, so the loop turns it into pa_pmtaskid. When bModPM is True,
                    ' dsDist must be a DataSet with PRIANA or PRIANA2; the reversal ("D") takes
                    ' back the proeseb rows that the entry posted.
                    Dim dttScritture As New DataTable
                    dttScritture = dsDist.Tables("PRIANA2").Copy
                    dttScritture.Columns("pa2_idwbs").ColumnName = "pa2_pmtaskid"

                    For Each col As DataColumn In dttScritture.Columns
                        If col.ColumnName.StartsWith("pa2_") Then
                            col.ColumnName = "pa_" + col.ColumnName.Substring(4)
                        End If
                    Next

                    If Not AggProeseb("BNCGDIST", dbConn, strDitta, strDatreg, lNumreg, dttScritture, "D") Then
                        If IsInTrans Then AnnullaTrans()
                        Return False
                    End If
                Else
                    ' Without PRIANA2, the PRIANA table of dsDist goes straight to AggProeseb with
                    ' reversal mode 'D'.
                    If Not AggProeseb("BNCGDIST", dbConn, strDitta, strDatreg, lNumreg, dsDist.Tables("PRIANA"), "D") Then
                        If IsInTrans Then AnnullaTrans()
                        Return False
                    End If
                End If
            End If

            strSQLKEY = "DELETE priana WHERE codditt = " & CLN__STD.CStrSQL(strDitta) + _
                        " and pa_datreg=" + CLN__STD.CDataSQL(strDatreg) & _
                         " And pa_numreg = " & lNumreg.ToString
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            strSQLKEY = "DELETE prinot WHERE codditt = " & CLN__STD.CStrSQL(strDitta) + _
                        " and pn_datreg =" + CLN__STD.CDataSQL(strDatreg) & _
                        " And pn_numreg = " & lNumreg.ToString + _
                        " and pn_integr = " + CLN__STD.CStrSQL(strPnint) + " "
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            strSQLKEY = "DELETE princomp WHERE codditt = " & CLN__STD.CStrSQL(strDitta) + _
                        " and pnc_datreg =" + CLN__STD.CDataSQL(strDatreg) & _
                        " And pnc_numreg = " & lNumreg.ToString
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)
            'aggiunta 08022010
            strSQLKEY = "DELETE pria2comp WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND pac_progr IN (SELECT pa2_progr FROM  priana2 " & _
                        "                   WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        "                   AND pa2_datreg = " + CLN__STD.CDataSQL(strDatreg) & _
                        "                   AND pa2_numreg = " & lNumreg.ToString & ")"

            ' pria2comp rows are found through priana2, so this delete must run before the priana2
            ' rows are removed.
            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            strSQLKEY = "DELETE priana2 WHERE codditt = " & CLN__STD.CStrSQL(strDitta) +
                         " and pa2_datreg = " + CLN__STD.CDataSQL(strDatreg) & _
                         " And pa2_numreg = " & lNumreg.ToString

            Execute(strSQLKEY, CLE__APP.DBTIPO.DBPRC, dbConn)

            '*** 22/07/10 Aggiunta if per compilare la distinta senza aprire le transazioni ***
            If Not bPerModif Then
                ' Commits and closes only the connection this method opened. With bPerModif True
                ' the caller's transaction stays open.
                ChiudiTrans()
                dbConn.Close()
            End If

            Return True

        Catch ex As Exception
            ' On error the transaction is rolled back, and only a connection this method opened is
            ' closed.
            If IsInTrans Then AnnullaTrans()
            If Not bPerModif AndAlso dbConn IsNot Nothing Then dbConn.Close()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Copies into ttscaden2, under instance id lIITTscaden2, every scaden row settled by the given
    ''' registration, together with anagra names and address. For rows with sc_tippaga 1 or 2 and
    ''' sc_darave 'D' the anagra lookup uses sc_controp; otherwise it uses sc_conto.
    ''' </summary>
    Public Overridable Function RiempiTTScaden2(ByVal strDitta As String, _
    ByVal strPnint As String, ByVal strDatreg As String, ByVal lNumreg As Integer, _
    ByVal lIITTscaden2 As Integer) As Boolean
        Dim sttExec As String = ""
        Try

            sttExec = "INSERT INTO ttscaden2 " & _
                        "(codditt, instid, sc_conto, sc_annpar, sc_alfpar, " & _
                        "sc_numpar, sc_numrata, sc_datsca, sc_causale, sc_descr, " & _
                        "sc_darave, sc_importo, sc_importoda, sc_datdoc, sc_alfdoc, " & _
                        "sc_numdoc, sc_insolu, sc_codpaga, sc_tippaga, sc_codbanc, " & _
                        "sc_sollec, sc_codvalu, sc_impval, sc_impvalda, sc_codcage, " & _
                        "sc_abi, sc_cab, sc_numcc, sc_cin, " & _
                        "sc_prefiban, sc_iban, " & _
                        "sc_controp, sc_cambio, sc_impfat, sc_salcon, sc_banc1, " & _
                        "sc_banc2, sc_flsta, sc_fldis, sc_flsaldato, " & _
                        "sc_dtdist, sc_opdist, sc_dtsaldato, sc_coddest, " & _
                        "sc_bolli, sc_speins, sc_anneff, sc_numeff, sc_anndist, " & _
                        "sc_numdist, sc_datreg, sc_numreg, sc_rgsaldato, sc_integr, " & _
                        "an_descr1, an_descr2, an_indir, an_cap, " & _
                        "an_citta, an_prov, an_stato, " & _
                        "sc_numprot, sc_ultagg, sc_caubloc, sc_opnome, sc_commeca, " & _
                        "sc_subcommeca, sc_alfpro, sc_cauval, sc_tipcvs) " & _
                       " SELECT scaden.codditt, " & _
                       lIITTscaden2.ToString & ", " & _
                       "sc_conto, sc_annpar, sc_alfpar, " & _
                       "sc_numpar, sc_numrata, sc_datsca, sc_causale, sc_descr, " & _
                       "sc_darave, sc_importo, sc_importoda, " & _
                       "sc_datdoc, sc_alfdoc, " & _
                       "sc_numdoc, sc_insolu, sc_codpaga, sc_tippaga, " & _
                       "sc_codbanc, sc_sollec, sc_codvalu, sc_impval, " & _
                       "sc_impvalda, sc_codcage, sc_abi, sc_cab, sc_numcc, " & _
                       "sc_cin, sc_prefiban, sc_iban, sc_controp, sc_cambio, sc_impfat, sc_salcon, " & _
                       "sc_banc1, sc_banc2, sc_flsta, sc_fldis, sc_flsaldato, " & _
                       "sc_dtdist, sc_opdist, sc_dtsaldato, sc_coddest, " & _
                       "sc_bolli, sc_speins, sc_anneff, sc_numeff, sc_anndist, " & _
                       "sc_numdist, sc_datreg, sc_numreg, " & _
                       "sc_rgsaldato, sc_integr, an_descr1, an_descr2, an_indir, " & _
                       "an_cap, an_citta, an_prov, an_stato, sc_numprot, " & _
                       "sc_ultagg, sc_caubloc, sc_opnome, sc_commeca, " & _
                       "sc_subcommeca, sc_alfpro, sc_cauval, sc_tipcvs " & _
                       " FROM scaden " & _
                       "LEFT JOIN anagra ON scaden.codditt = anagra.codditt " & _
                       " AND CASE WHEN (scaden.sc_tippaga= 2 or scaden.sc_tippaga = 1 ) and scaden.sc_darave = 'D' THEN scaden.sc_controp ELSE scaden.sc_conto END = anagra.an_conto " & _
                       "WHERE " & _
                       "scaden.codditt = " & _
                       CLN__STD.CStrSQL(strDitta) & _
                       " And sc_flsaldato = 'S' " & _
                       " And sc_dtsaldato = " + CLN__STD.CDataSQL(strDatreg) + _
                       " And sc_rgsaldato = " + lNumreg.ToString + _
                       " and sc_integr = " + CLN__STD.CStrSQL(strPnint)

            ' Runs with no connection argument, as a single INSERT ... SELECT, so no rows pass
            ' through memory.
            Execute(sttExec, CLE__APP.DBTIPO.DBPRC, Nothing)
            '* il Controp deve sostituire il conto.
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sttExec, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Same target table as RiempiTTScaden2, but fed from an in-memory table. Each row of dttScad
    ''' with sc_flsaldato 'S' is written with the anagra data of its sc_controp, sc_fldis 'S',
    ''' sc_flsaldato 'N', no settlement date, the given group date, operator, year and number, and
    ''' zero sc_anneff and sc_numeff.
    ''' </summary>
    Public Overridable Function RiempiTTScaden2NoSalva(ByVal strDitta As String, _
    ByVal strPnint As String, ByVal lIITTscaden2 As Integer, ByRef dttScad As DataTable, ByVal strDtDist As String, _
    ByVal nAnnDist As Integer, ByVal nNumDist As Integer, ByVal strOpDist As String) As Boolean

        Dim sttExec As String = ""
        Dim dttAnagraContr As New DataTable
        Dim nExecute As Integer = 0
        Try

            Dim drRow As DataRow
            Dim nIndex As Integer = 0

            Dim arrRows As DataRow() = dttScad.Select("sc_flsaldato = 'S'")
            For nIndex = 0 To arrRows.Length - 1
                drRow = arrRows(nIndex)

                ' The anagra row is looked up by the row's counter-account, so the descriptive
                ' columns describe sc_controp while sc_conto is copied unchanged.
                ValCodiceDb(drRow("sc_controp").ToString, strDitta, "ANAGRA", "N", "", dttAnagraContr, "", "", "")
                If dttAnagraContr.Rows.Count > 0 Then


                    sttExec = "INSERT INTO ttscaden2 " & _
                                "(codditt, instid, sc_conto, sc_annpar, sc_alfpar, " & _
                                "sc_numpar, sc_numrata, sc_datsca, sc_causale, sc_descr, " & _
                                "sc_darave, sc_importo, sc_importoda, sc_datdoc, sc_alfdoc, " & _
                                "sc_numdoc, sc_insolu, sc_codpaga, sc_tippaga, sc_codbanc, " & _
                                "sc_sollec, sc_codvalu, sc_impval, sc_impvalda, sc_codcage, " & _
                                "sc_abi, sc_cab, sc_numcc, sc_cin, " & _
                                "sc_prefiban, sc_iban, " & _
                                "sc_controp, sc_cambio, sc_impfat, sc_salcon, sc_banc1, " & _
                                "sc_banc2, sc_flsta, sc_fldis, sc_flsaldato, " & _
                                "sc_dtdist, sc_opdist, sc_dtsaldato, sc_coddest, " & _
                                "sc_bolli, sc_speins, sc_anneff, sc_numeff, sc_anndist, " & _
                                "sc_numdist, sc_datreg, sc_numreg, sc_rgsaldato, sc_integr, " & _
                                "an_descr1, an_descr2, an_indir, an_cap, " & _
                                "an_citta, an_prov, an_stato, " & _
                                "sc_numprot, sc_ultagg, sc_caubloc, sc_opnome, sc_commeca, " & _
                                "sc_subcommeca, sc_alfpro, sc_cauval, sc_tipcvs) " & _
                               " VALUES (" & _
                                CLN__STD.CStrSQL(strDitta) & ", " & _
                                lIITTscaden2.ToString & ", " & _
                               drRow("sc_conto").ToString & ", " & drRow("sc_annpar").ToString & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_alfpar")) & ", " & drRow("sc_numpar").ToString & ", " & _
                               drRow("sc_numrata").ToString & ", " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drRow("sc_datsca"))) & ", " & _
                               drRow("sc_causale").ToString & ", " & CLN__STD.CStrSQL(drRow("sc_descr")) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_darave")) & ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_importo"))) & ", " & _
                               CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_importoda"))) & ", " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drRow("sc_datdoc"))) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_alfdoc")) & ", " & drRow("sc_numdoc").ToString & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_insolu")) & ", " & drRow("sc_codpaga").ToString & ", " & _
                               drRow("sc_tippaga").ToString & ", " & drRow("sc_codbanc").ToString & ", " & _
                               drRow("sc_sollec").ToString & ", " & drRow("sc_codvalu").ToString & ", " & _
                               CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_impval"))) & ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_impvalda"))) & ", " & _
                               drRow("sc_codcage").ToString & ", " & drRow("sc_abi").ToString & ", " & _
                               drRow("sc_cab").ToString & ", " & CLN__STD.CStrSQL(drRow("sc_numcc")) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_cin")) & ", " & CLN__STD.CStrSQL(drRow("sc_prefiban")) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_iban")) & ", " & _
                               drRow("sc_controp").ToString & ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_cambio"))) & ", " & _
                               CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_impfat"))) & ", " & CLN__STD.CStrSQL(drRow("sc_salcon")) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_banc1")) & ", " & CLN__STD.CStrSQL(drRow("sc_banc2")) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_flsta")) & ", 'S', 'N', " & _
                               CLN__STD.CDataSQL(strDtDist) & ", " & CLN__STD.CStrSQL(strOpDist) & ", null, " & _
                               drRow("sc_coddest").ToString & ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_bolli"))) & ", " & _
                               CLN__STD.CDblSQL(CLN__STD.NTSCDec(drRow("sc_speins"))) & ", 0, 0, " & _
                               nAnnDist.ToString & ", " & nNumDist.ToString & ", " & _
                               CLN__STD.CDataSQL(CLN__STD.NTSCDate(drRow("sc_datreg"))) & ", " & _
                               drRow("sc_numreg").ToString & ", " & _
                               drRow("sc_rgsaldato").ToString & ", " & CLN__STD.CStrSQL(drRow("sc_integr")) & ", " & _
                               CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_descr1")) & ", " & _
                               CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_descr2")) & ", " & CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_indir")) & ", " & _
                               CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_cap")) & ", " & CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_citta")) & ", " & _
                               CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_prov")) & ", " & CLN__STD.CStrSQL(dttAnagraContr.Rows(0)("an_stato")) & ", " & _
                               drRow("sc_numprot").ToString & ", " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drRow("sc_ultagg"))) & ", " & _
                               drRow("sc_caubloc").ToString & ", " & CLN__STD.CStrSQL(drRow("sc_opnome")) & ", " & _
                               drRow("sc_commeca").ToString & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_subcommeca")) & ", " & CLN__STD.CStrSQL(drRow("sc_alfpro")) & ", " & _
                               CLN__STD.CStrSQL(drRow("sc_cauval").ToString) & ", " & CLN__STD.CStrSQL(drRow("sc_tipcvs")) & ")"

                End If

                nExecute = Execute(sttExec, CLE__APP.DBTIPO.DBPRC, Nothing)
            Next

            '* il Controp deve sostituire il conto.
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sttExec, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest sc_numrata of one partita on an account for the given sc_integr value.
    ''' MAX over no rows still returns one row, holding NULL, which goes through NTSCInt. When no
    ''' row comes back, nRet stays 0.
    ''' </summary>
    Public Overridable Function GetScadenNumMaxRata(ByVal strDitta As String, _
    ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, _
    ByVal lNumpar As Integer, ByVal strIntegr As String) As Integer

        Dim strSQLKEY As String = ""
        Dim dttAppoggio As New DataTable
        Dim nRet As Integer = 0


        Try

            strSQLKEY = "SELECT max(sc_numrata) as RATA FROM scaden " +
                        " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + _
                        " AND sc_conto = " & lConto & _
                        " AND sc_annpar = " & nAnnpar & _
                        " AND sc_alfpar = " + CLN__STD.CStrSQL(strAlfpar) + _
                        " AND sc_numpar = " & lNumpar & _
                        " AND sc_integr = " + CLN__STD.CStrSQL(strIntegr)

            dttAppoggio = OpenRecordset(strSQLKEY)

            If dttAppoggio.Rows.Count > 0 Then

                nRet = CLN__STD.NTSCInt(dttAppoggio.Rows(0).Item("RATA"))

            End If

            dttAppoggio.Clear()

            Return nRet

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLKEY, oApp.InfoError, "", False))
        End Try

    End Function

End Class
