Imports System.Data.Common
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the task progress entry (CLEPMAVUT, 234; screens FRMPMAVUT/FRMPMSEOM/FRMPMINDT/
''' FRMPMAGCS, 102). The hours an operator (pa_codcope) spends on the tasks of a job are analytic
''' rows of priana (pa_commeca/pa_pmtaskid); the screen edits a work copy of them in ttprianax
''' (one set per instance id), and FileSalva carries the copy to priana, posting each row's
''' execution of its task to proeseb and to the actual/remaining figures of tasks.
''' </summary>
Public Class CLDPMAVUT
  Inherits CLD__BASE

  Private Const PROG As String = "BNPMAVUT"

  ''' <summary>The pa_ columns that priana and ttprianax share (the rest of ttprianax are descriptions and task residuals).</summary>
  Private Const CAMPI As String = "pa_progr, pa_datreg, pa_escomp, pa_commeca, pa_subcommeca, pa_pmtaskid, pa_codcope, pa_codlavo, pa_unmis, pa_tipore," &
    " pa_daore, pa_aore, pa_quant, pa_quantda, pa_darave, pa_pmsalcon, pa_note, pa_importo, pa_importoda, pa_impolist, pa_impolistda, pa_impval, pa_impvalda," &
    " pa_codvalu, pa_cambio, pa_controp, pa_datdoc, pa_numdoc, pa_alfdoc, pa_codart, pa_desart, pa_origine, pa_numreg, pa_riga, pa_mastro, pa_datini, pa_datfin," &
    " pa_integr, pa_contocg, pa_livrib, pa_codcenaorig, pa_contoorig, pa_conto, pa_codcena, pa_codcfam, pa_pmqtadis, pa_pmvaldis"

#Region "Avanzamento (FRMPMAVUT)"
  ''' <summary>
  ''' Open: the progress rows already entered (rows of priana on a task) of operator nCodcope
  ''' (0: all), year nEscomp, registered from strDatregini to strDatregfin, of job lComme (0: all)
  ''' and, when lNumdoc is given, of document lNumdoc/strAlfdoc; supplementary rows (pa_integr "S")
  ''' only when strPnint is "S". They go into ttprianax, instance lInstPrianax, with the task's
  ''' residuals, and from there into ds (table TTPRIANAX). strListaRkAperti gets the pa_progr of
  ''' the rows loaded (what FileSalva/FileCancella replace); the five totals are the remaining
  ''' quantity, the remaining hours, the quantity and value drawn from the tasks and the
  ''' remaining cost of the rows loaded.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal lInstPrianax As Integer, ByVal lInstEsec As Integer, ByVal nEscomp As Integer,
                                      ByVal strPnint As String, ByVal strDatregini As String, ByVal strDatregfin As String, ByVal lComme As Integer,
                                      ByVal nCodcope As Integer, ByVal lNumdoc As Integer, ByVal strAlfdoc As String, ByRef strListaRkAperti As String,
                                      ByRef dFQtarim As Decimal, ByRef dFWorkrim As Decimal, ByRef dFQtadisda As Decimal, ByRef dFValdisda As Decimal,
                                      ByRef dFCostorim As Decimal, ByVal lInstTasks As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      ExecutePar("DELETE FROM ttprianax WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInstPrianax)
      Dim strCampiP As String = "p." & CAMPI.Replace(", ", ", p.")
      strSQL = "INSERT INTO ttprianax (codditt, instid, " & CAMPI & ", pa_descomme, pa_destask, pa_descope, pa_prevgrup, pa_gestcost," &
        " pa_pmqtares, pa_pmvalres, pa_pmqtarim, pa_pmvalrim, pa_pmqtadisda, pa_pmvaldisda, pa_lotto)" &
        " SELECT p.codditt, @p1, " & strCampiP & ", c.co_descr1, t.tsk_descr, o.tb_descope, COALESCE(t.tsk_prevgrup, 'N'), t.tsk_gestcost," &
        " COALESCE(t.tsk_remqta, 0) + COALESCE(p.pa_pmqtadis, 0), COALESCE(t.tsk_remcost, 0) + COALESCE(p.pa_pmvaldis, 0)," &
        " COALESCE(t.tsk_remqta, 0), COALESCE(t.tsk_remcost, 0), p.pa_pmqtadis, p.pa_pmvaldis, 0" &
        " FROM priana p LEFT JOIN commess c ON c.codditt = p.codditt AND c.co_comme = p.pa_commeca" &
        " LEFT JOIN tasks t ON t.codditt = p.codditt AND t.tsk_commeca = p.pa_commeca AND t.tsk_taskid = p.pa_pmtaskid" &
        " LEFT JOIN tabcope o ON o.codditt = p.codditt AND o.tb_codcope = p.pa_codcope" &
        " WHERE p.codditt = @p0 AND COALESCE(p.pa_pmtaskid, 0) <> 0 AND p.pa_escomp = @p2 AND p.pa_datreg >= @p3 AND p.pa_datreg <= @p4" &
        " AND (@p5 = 0 OR p.pa_commeca = @p5) AND (@p6 = 0 OR p.pa_codcope = @p6)" &
        " AND (@p7 = 0 OR (p.pa_numdoc = @p7 AND p.pa_alfdoc = @p8)) AND (@p9 = 'S' OR COALESCE(p.pa_integr, 'N') <> 'S')"
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lInstPrianax, nEscomp, NTSCDate(If(strDatregini = "", "01/01/1900", strDatregini)),
                 NTSCDate(If(strDatregfin = "", "31/12/2099", strDatregfin)), lComme, nCodcope, lNumdoc, If(strAlfdoc = "", " ", strAlfdoc), If(strPnint = "S", "S", "N"))
      ds = LeggiTtprianax(strDitta, lInstPrianax, ds)

      strListaRkAperti = ""
      dFQtarim = 0 : dFWorkrim = 0 : dFQtadisda = 0 : dFValdisda = 0 : dFCostorim = 0
      For Each dtr As DataRow In ds.Tables("TTPRIANAX").Rows
        strListaRkAperti &= If(strListaRkAperti = "", "", ",") & NTSCInt(dtr!pa_progr).ToString
        dFQtarim += NTSCDec(dtr!pa_pmqtarim)
        dFWorkrim += NTSCDec(dtr!pa_pmqtarim)
        dFQtadisda += NTSCDec(dtr!pa_pmqtadisda)
        dFValdisda += NTSCDec(dtr!pa_pmvaldisda)
        dFCostorim += NTSCDec(dtr!pa_pmvalrim)
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' New: a row for each task that operator nCodcope (tsk_codcope; 0: any) still has to advance
  ''' (not evaded) on job lComme (0: all), with pa_progr numbers past those of priana, dated
  ''' strDatreg, year nEscomp, its job's account and centre, and the task's residuals as the
  ''' starting remaining quantity/value. Filters: planned end (tsk_datfinprev) and scheduled end
  ''' (tsk_datfinprog) between the dates given when their flag is set, released tasks only
  ''' (bSolorilasciati), cancelled ones left out (bEscludiAnnullati), approved budgets only
  ''' (bPrevapprovati: tsk_approvato "S"). Supplementary (strPnint "S") rows get pa_integr "S".
  ''' With bGestTabcont the account comes from the table of counter-entries of the job
  ''' (co_conto) as well; it is the account of the job either way. The totals are as GetData.
  ''' </summary>
  Public Overridable Function GetDataNew(ByVal strDitta As String, ByVal lInstPrianax As Integer, ByVal lInstEsec As Integer, ByVal nEscomp As Integer,
                                         ByVal strPnint As String, ByVal strDatregini As String, ByVal strDatregfin As String, ByVal lComme As Integer,
                                         ByVal nCodcope As Integer, ByVal lNumdoc As Integer, ByVal strAlfdoc As String, ByRef strListaRkAperti As String,
                                         ByRef dFQtarim As Decimal, ByRef dFWorkrim As Decimal, ByRef dFQtadisda As Decimal, ByRef dFValdisda As Decimal,
                                         ByRef dFCostorim As Decimal, ByVal lInstTasks As Integer, ByVal bGestTabcont As Boolean, ByVal strDatreg As String,
                                         ByRef ds As DataSet, ByVal bDatafineprevista As Boolean, ByVal strDatfinprevini As String, ByVal strDatfinprevfin As String,
                                         ByVal bDatafineprogrammata As Boolean, ByVal strDatfinprogini As String, ByVal strDatfinprogfin As String,
                                         ByVal bSolorilasciati As Boolean, ByVal bEscludiAnnullati As Boolean, ByVal bPrevapprovati As Boolean) As Boolean
    Dim strSQL As String = ""
    Try
      ExecutePar("DELETE FROM ttprianax WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInstPrianax)
      Dim lProgr As Integer = UltimoProgr(strDitta)
      Dim strDesope As String = ""
      Dim dttOpe As DataTable = OpenRecordsetPar("SELECT tb_descope FROM tabcope WHERE codditt = @p0 AND tb_codcope = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodcope)
      If dttOpe.Rows.Count > 0 Then strDesope = NTSCStr(dttOpe.Rows(0)!tb_descope)
      Dim dtData As Date = If(strDatreg = "", Now.Date, NTSCDate(strDatreg))

      strSQL = "SELECT t.tsk_commeca, t.tsk_taskid, t.tsk_descr, t.tsk_darave, t.tsk_gestcost, t.tsk_prevgrup, COALESCE(t.tsk_remqta, 0) AS remqta," &
        " COALESCE(t.tsk_remcost, 0) AS remcost, c.co_descr1, c.co_conto, c.co_codcena" &
        " FROM tasks t INNER JOIN commess c ON c.codditt = t.codditt AND c.co_comme = t.tsk_commeca" &
        " WHERE t.codditt = @p0 AND COALESCE(t.tsk_flevas, 'N') <> 'S' AND (@p1 = 0 OR t.tsk_commeca = @p1) AND (@p2 = 0 OR t.tsk_codcope = @p2)" &
        ""
      Dim lstPar As New List(Of Object) From {strDitta, lComme, nCodcope}
      ' The end-date filters apply only when their flag is set.
      If bDatafineprevista Then
        strSQL &= " AND t.tsk_datfinprev >= @p" & lstPar.Count & " AND t.tsk_datfinprev <= @p" & (lstPar.Count + 1)
        lstPar.Add(NTSCDate(strDatfinprevini)) : lstPar.Add(NTSCDate(strDatfinprevfin))
      End If
      If bDatafineprogrammata Then
        strSQL &= " AND t.tsk_datfinprog >= @p" & lstPar.Count & " AND t.tsk_datfinprog <= @p" & (lstPar.Count + 1)
        lstPar.Add(NTSCDate(strDatfinprogini)) : lstPar.Add(NTSCDate(strDatfinprogfin))
      End If
      If bSolorilasciati Then strSQL &= " AND t.tsk_rilasciato = 'S'"
      If bEscludiAnnullati Then strSQL &= " AND COALESCE(t.tsk_annullato, 'N') <> 'S'"
      If bPrevapprovati Then strSQL &= " AND t.tsk_approvato = 'S'"
      strSQL &= " ORDER BY t.tsk_commeca, t.tsk_taskid"
      Dim dttTask As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
      For Each dtr As DataRow In dttTask.Rows
        lProgr += 1
        strSQL = "INSERT INTO ttprianax (codditt, instid, pa_progr, pa_datreg, pa_escomp, pa_commeca, pa_subcommeca, pa_pmtaskid, pa_codcope, pa_descope," &
          " pa_descomme, pa_destask, pa_darave, pa_tipore, pa_unmis, pa_pmsalcon, pa_prevgrup, pa_gestcost, pa_conto, pa_codcena, pa_codcfam, pa_livrib, pa_integr," &
          " pa_origine, pa_numdoc, pa_alfdoc, pa_datini, pa_datfin, pa_pmqtares, pa_pmvalres, pa_pmqtarim, pa_pmvalrim, pa_lotto)" &
          " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, ' ', @p6, @p7, @p8, @p9, @p10, @p11, 'N', 'h', 'C', @p12, @p13, @p14, @p15, ' ', 0, @p16," &
          " 'T', @p17, @p18, @p3, @p3, @p19, @p20, @p19, @p20, 0)"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lInstPrianax, lProgr, dtData, nEscomp, NTSCInt(dtr!tsk_commeca), NTSCInt(dtr!tsk_taskid), nCodcope, strDesope,
                   NTSCStr(dtr!co_descr1), NTSCStr(dtr!tsk_descr), If(NTSCStr(dtr!tsk_darave) = "", "D", NTSCStr(dtr!tsk_darave)),
                   If(NTSCStr(dtr!tsk_prevgrup) = "", "N", NTSCStr(dtr!tsk_prevgrup)), NTSCStr(dtr!tsk_gestcost), NTSCInt(dtr!co_conto), NTSCInt(dtr!co_codcena),
                   If(strPnint = "S", "S", "N"), lNumdoc, If(strAlfdoc = "", " ", strAlfdoc), NTSCDec(dtr!remqta), NTSCDec(dtr!remcost))
      Next
      ds = LeggiTtprianax(strDitta, lInstPrianax, ds)
      strListaRkAperti = ""
      dFQtarim = 0 : dFWorkrim = 0 : dFQtadisda = 0 : dFValdisda = 0 : dFCostorim = 0
      For Each dtr As DataRow In ds.Tables("TTPRIANAX").Rows
        dFQtarim += NTSCDec(dtr!pa_pmqtarim)
        dFWorkrim += NTSCDec(dtr!pa_pmqtarim)
        dFCostorim += NTSCDec(dtr!pa_pmvalrim)
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The highest pa_progr of priana and of the work copies (new rows take the following numbers).</summary>
  Private Function UltimoProgr(ByVal strDitta As String) As Integer
    Return Math.Max(NTSCInt(OpenRecordsetPar("SELECT MAX(pa_progr) FROM priana WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0)),
                    NTSCInt(OpenRecordsetPar("SELECT MAX(pa_progr) FROM ttprianax WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0)))
  End Function

  ''' <summary>The rows of instance lInst of ttprianax into ds (table TTPRIANAX), with the unbound columns the screen edits (hours as hh.mm).</summary>
  Private Function LeggiTtprianax(ByVal strDitta As String, ByVal lInst As Integer, ByVal ds As DataSet) As DataSet
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("TTPRIANAX") Then ds.Tables.Remove("TTPRIANAX")
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM ttprianax WHERE codditt = @p0 AND instid = @p1 ORDER BY pa_progr", CLE__APP.DBTIPO.DBAZI, strDitta, lInst)
    dtt.TableName = "TTPRIANAX"
    For Each strCol As String In New String() {"xx_dalle", "xx_alle", "xx_quant", "xx_tempotask"}
      dtt.Columns.Add(strCol, GetType(Decimal))
    Next
    ds.Tables.Add(dtt)
    Return ds
  End Function

  ''' <summary>Takes back from tasks the execution that priana row lProgr posted, and removes it from proeseb.</summary>
  Private Sub TogliEsecuzione(ByVal strDitta As String, ByVal lProgr As Integer)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT pes_commeca, pes_taskid, pes_qta, pes_valore FROM proeseb WHERE codditt = @p0 AND pes_prog = @p1 AND pes_paprogr = @p2",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, PROG, lProgr)
    For Each dtr As DataRow In dtt.Rows
      AggiornaTask(strDitta, NTSCInt(dtr!pes_commeca), NTSCInt(dtr!pes_taskid), -NTSCDec(dtr!pes_qta), -NTSCDec(dtr!pes_valore))
    Next
    ExecutePar("DELETE FROM proeseb WHERE codditt = @p0 AND pes_prog = @p1 AND pes_paprogr = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, PROG, lProgr)
  End Sub

  ''' <summary>Adds an execution of dQta/dValore to the actual figures of a task and takes it from the remaining ones.</summary>
  Private Sub AggiornaTask(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskid As Integer, ByVal dQta As Decimal, ByVal dValore As Decimal)
    ExecutePar("UPDATE tasks SET tsk_actqta = COALESCE(tsk_actqta, 0) + @p3, tsk_remqta = COALESCE(tsk_remqta, 0) - @p3," &
               " tsk_actcost = COALESCE(tsk_actcost, 0) + @p4, tsk_remcost = COALESCE(tsk_remcost, 0) - @p4" &
               " WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, dQta, dValore)
  End Sub

  ''' <summary>An authorised overrun (FRMPMAUTS): the task's budget cost and what remains of it grow by dSforamento.</summary>
  Public Overridable Function AutorizzaSforamento(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskid As Integer, ByVal dSforamento As Decimal) As Boolean
    Dim strSQL As String = "UPDATE tasks SET tsk_basecost = COALESCE(tsk_basecost, 0) + @p3, tsk_remcost = COALESCE(tsk_remcost, 0) + @p3" &
                           " WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2"
    Try
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, dSforamento)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Saves the entry: the rows of dttDeleted leave priana (with their executions); each row of
  ''' ttprianax, instance lInst, that the entity checked (pa_lotto -1) or repriced replaces its priana row
  ''' (pa_progr), and its quantity/value drawn from the task (pa_pmqtadis/pa_pmvaldis, positive on
  ''' Dare, negative on Avere) is posted to proeseb and to the task; a pa_pmsalcon "S" row closes
  ''' the task (tsk_flevas). strListaRkAperti gets the rows saved. strA changes nothing here.
  ''' </summary>
  Public Overridable Function FileSalva(ByVal strDitta As String, ByVal bNuovo As Boolean, ByRef strListaRkAperti As String, ByVal strA As String,
                                        ByVal lInst As Integer, ByVal dttDeleted As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      If Not dttDeleted Is Nothing Then
        For Each dtr As DataRow In dttDeleted.Rows
          If dtr.RowState = DataRowState.Deleted Then Continue For
          Dim lProgr As Integer = NTSCInt(dtr!pa_progr)
          TogliEsecuzione(strDitta, lProgr)
          ExecutePar("DELETE FROM priana WHERE codditt = @p0 AND pa_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
          ExecutePar("DELETE FROM ttprianax WHERE codditt = @p0 AND instid = @p1 AND pa_progr = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lInst, lProgr)
        Next
      End If
      ' Besides the rows checked, the one repriced after an authorised overrun (the entity's check ends there, leaving it
      ' unmarked): a row with hours or an amount that its priana row does not have.
      Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM ttprianax t WHERE codditt = @p0 AND instid = @p1 AND (pa_lotto = -1 OR" &
        " ((COALESCE(pa_quantda, 0) <> 0 OR COALESCE(pa_importoda, 0) <> 0) AND NOT EXISTS (SELECT 1 FROM priana p WHERE p.codditt = t.codditt" &
        " AND p.pa_progr = t.pa_progr AND COALESCE(p.pa_quantda, 0) = COALESCE(t.pa_quantda, 0) AND COALESCE(p.pa_importoda, 0) = COALESCE(t.pa_importoda, 0)" &
        " AND COALESCE(p.pa_pmqtadis, 0) = COALESCE(t.pa_pmqtadis, 0) AND COALESCE(p.pa_pmvaldis, 0) = COALESCE(t.pa_pmvaldis, 0)" &
        " AND COALESCE(p.pa_pmsalcon, ' ') = COALESCE(t.pa_pmsalcon, ' ')))) ORDER BY pa_progr", CLE__APP.DBTIPO.DBAZI, strDitta, lInst)
      Dim lEsecid As Integer = NTSCInt(OpenRecordsetPar("SELECT MAX(pes_esecid) FROM proeseb WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0))
      For Each dtr As DataRow In dtt.Rows
        Dim lProgr As Integer = NTSCInt(dtr!pa_progr)
        TogliEsecuzione(strDitta, lProgr)
        ExecutePar("DELETE FROM priana WHERE codditt = @p0 AND pa_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
        strSQL = "INSERT INTO priana (codditt, " & CAMPI & ", pa_lotto) SELECT codditt, " & CAMPI & ", 0 FROM ttprianax" &
          " WHERE codditt = @p0 AND instid = @p1 AND pa_progr = @p2"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lInst, lProgr)
        Dim lCommeca As Integer = NTSCInt(dtr!pa_commeca)
        Dim lTaskid As Integer = NTSCInt(dtr!pa_pmtaskid)
        If lCommeca <> 0 AndAlso lTaskid <> 0 Then
          Dim dSegno As Decimal = If(NTSCStr(dtr!pa_darave) = "A", -1D, 1D)
          Dim dQta As Decimal = NTSCDec(dtr!pa_pmqtadis) * dSegno
          Dim dValore As Decimal = NTSCDec(dtr!pa_pmvaldis) * dSegno
          lEsecid += 1
          strSQL = "INSERT INTO proeseb (codditt, pes_esecid, pes_commeca, pes_taskid, pes_datreg, pes_qta, pes_valore, pes_prog, pes_padatreg, pes_panumreg, pes_paprogr)" &
            " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p4, @p8, @p9)"
          ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lEsecid, lCommeca, lTaskid, NTSCDate(dtr!pa_datreg), dQta, dValore, PROG, NTSCInt(dtr!pa_numreg), lProgr)
          AggiornaTask(strDitta, lCommeca, lTaskid, dQta, dValore)
          If NTSCStr(dtr!pa_pmsalcon) = "S" Then
            ExecutePar("UPDATE tasks SET tsk_flevas = 'S' WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid)
          End If
        End If
        If ("," & strListaRkAperti & ",").IndexOf("," & lProgr.ToString & ",") < 0 Then strListaRkAperti &= If(strListaRkAperti = "", "", ",") & lProgr.ToString
      Next
      ExecutePar("UPDATE ttprianax SET pa_lotto = 0 WHERE codditt = @p0 AND instid = @p1 AND pa_lotto = -1", CLE__APP.DBTIPO.DBAZI, strDitta, lInst)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Deletes the entry: an opened one (not bNuovo) takes its rows strListaRkAperti out of priana
  ''' with their executions; the work copy of instance lInst is emptied either way.
  ''' </summary>
  Public Overridable Function FileCancella(ByVal strDitta As String, ByVal bNuovo As Boolean, ByRef strListaRkAperti As String, ByVal strA As String, ByVal lInst As Integer) As Boolean
    Try
      If Not bNuovo Then
        For Each strProgr As String In strListaRkAperti.Split(","c)
          If NTSCInt(strProgr) = 0 Then Continue For
          TogliEsecuzione(strDitta, NTSCInt(strProgr))
          ExecutePar("DELETE FROM priana WHERE codditt = @p0 AND pa_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strProgr))
        Next
        strListaRkAperti = ""
      End If
      ExecutePar("DELETE FROM ttprianax WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInst)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Whether the company has an analytic budget (cabudget) for the destination of type strTipork:
  ''' "E" cost centre nCodcena, "L" line strCodcfam, "C" job nCommeca (any year unless bTestEscomp).
  ''' </summary>
  Public Overridable Function EsisteBudget(ByVal strDitta As String, ByVal strTipork As String, ByVal lConto As Integer, ByVal nCodcena As Integer,
                                           ByVal strCodcfam As String, ByVal nCommeca As Integer, ByVal strSubcomm As String,
                                           ByVal nEscomp As Integer, ByVal bTestEscomp As Boolean) As Boolean
    Dim lstPar As New List(Of Object) From {strDitta, strTipork}
    Dim strSQL As String = "SELECT COUNT(*) AS quanti FROM cabudget WHERE codditt = @p0 AND bu_tipork = @p1"
    Select Case strTipork
      Case "E" : strSQL &= " AND bu_codcena = @p2" : lstPar.Add(nCodcena)
      Case "L" : strSQL &= " AND bu_codcfam = @p2" : lstPar.Add(strCodcfam)
      Case "C" : strSQL &= " AND bu_commeca = @p2" : lstPar.Add(nCommeca)
    End Select
    If bTestEscomp Then strSQL &= " AND bu_escomp = @p" & lstPar.Count : lstPar.Add(nEscomp)
    Return NTSCInt(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray).Rows(0)!quanti) > 0
  End Function

#End Region

#Region "Documenti della commessa (FRMPMINDT) e attributi del task (FRMPMAGCS)"
  ''' <summary>The job lCommessa (table COMMESS of ds): whether it is open for editing (co_apmod) and by whom (co_opnomeap).</summary>
  Public Overridable Function GetOk(ByVal strDitta As String, ByVal lCommessa As Integer, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT co_comme, co_descr1, co_apmod, co_opnomeap, co_cartella FROM commess WHERE codditt = @p0 AND co_comme = @p1",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, lCommessa)
    dtt.TableName = "COMMESS"
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>Opens job lCommessa for editing by the operator (co_apmod "S"); nRetorno is the rows changed, 1 when it was free.</summary>
  Public Overridable Function GetOk2(ByVal strDitta As String, ByVal lCommessa As Integer, ByRef nRetorno As Integer, ByRef ds As DataSet) As Boolean
    Return Load(strDitta, lCommessa, nRetorno)
  End Function

  ''' <summary>
  ''' Records the document stredDocumento of job lCommessa (task, subfolder, template and file
  ''' name, recipients, carbon copies, the seven ways of sending, done flag, date, operator,
  ''' subject, customer reference, series/number/year, attachments, sending mode) in doccomm and
  ''' frees the job again (co_apmod "N").
  ''' </summary>
  Public Overridable Function GetOk3(ByVal strDitta As String, ByVal lCommessa As Integer, ByVal stredDocumento As String, ByVal stredCommessa As String, ByVal stredTask As String,
                                     ByVal stredSottocartella As String, ByVal stredNomemod As String, ByVal stredNomedoc As String, ByVal stredDestin1 As String,
                                     ByVal stredDestin2 As String, ByVal stredDestin3 As String, ByVal stredDesCC1 As String, ByVal stredDesCC2 As String,
                                     ByVal stredDesCC3 As String, ByVal stredDesCC4 As String, ByVal strcbTipotrasm1 As String, ByVal strcbTipotrasm2 As String,
                                     ByVal strcbTipotrasm3 As String, ByVal strcbTipotrasm4 As String, ByVal strcbTipotrasm5 As String, ByVal strcbTipotrasm6 As String,
                                     ByVal strcbTipotrasm7 As String, ByVal bckEseguito As Boolean, ByVal stredDataelab As String, ByVal stredOperat As String,
                                     ByVal stredOggetto As String, ByVal stredRifCliente As String, ByVal stredSerie As String, ByVal stredNumero As String,
                                     ByVal stredAnno As String, ByVal stredAllegati As String, ByVal strcbInvio As String) As Boolean
    ExecutePar("DELETE FROM doccomm WHERE codditt = @p0 AND dc_documento = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(stredDocumento))
    ExecutePar("INSERT INTO doccomm (codditt, dc_documento, dc_commeca, dc_taskid, dc_sottocart, dc_nomemod, dc_nomedoc, dc_destin1, dc_destin2, dc_destin3," &
               " dc_descc1, dc_descc2, dc_descc3, dc_descc4, dc_tiptras1, dc_tiptras2, dc_tiptras3, dc_tiptras4, dc_tiptras5, dc_tiptras6, dc_tiptras7," &
               " dc_eseguito, dc_dataelab, dc_operat, dc_oggetto, dc_rifcli, dc_serie, dc_numero, dc_anno, dc_allegati, dc_invio)" &
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23," &
               " @p24, @p25, @p26, @p27, @p28, @p29, @p30)", CLE__APP.DBTIPO.DBAZI,
               strDitta, NTSCInt(stredDocumento), lCommessa, NTSCInt(stredTask), stredSottocartella, stredNomemod, stredNomedoc, stredDestin1, stredDestin2, stredDestin3,
               stredDesCC1, stredDesCC2, stredDesCC3, stredDesCC4, NTSCStr(strcbTipotrasm1), NTSCStr(strcbTipotrasm2), NTSCStr(strcbTipotrasm3), NTSCStr(strcbTipotrasm4),
               NTSCStr(strcbTipotrasm5), NTSCStr(strcbTipotrasm6), NTSCStr(strcbTipotrasm7), If(bckEseguito, "S", "N"),
               If(stredDataelab.Trim = "", DBNull.Value, CObj(NTSCDate(stredDataelab))), stredOperat, stredOggetto, stredRifCliente, stredSerie, NTSCInt(stredNumero),
               NTSCInt(stredAnno), stredAllegati, NTSCStr(strcbInvio))
    Return Closeing(strDitta, lCommessa)
  End Function

  ''' <summary>Opens job lCommessa for editing by the operator (co_apmod "S", co_opnomeap); nRetorno is 1 when it was free, 0 when another had it.</summary>
  Public Overridable Function Load(ByVal strDitta As String, ByVal lCommessa As Integer, ByRef nRetorno As Integer) As Boolean
    nRetorno = ExecutePar("UPDATE commess SET co_apmod = 'S', co_opnomeap = @p2 WHERE codditt = @p0 AND co_comme = @p1" &
                          " AND (COALESCE(co_apmod, 'N') <> 'S' OR co_opnomeap = @p2)", CLE__APP.DBTIPO.DBAZI, strDitta, lCommessa, oApp.User.Nome)
    Return True
  End Function

  ''' <summary>Frees job lCommessa (co_apmod "N").</summary>
  Public Overridable Function Closeing(ByVal strDitta As String, ByVal lCommessa As Integer) As Boolean
    ExecutePar("UPDATE commess SET co_apmod = 'N', co_opnomeap = ' ' WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCommessa)
    Return True
  End Function

  ''' <summary>The attribute values of task lTaskid of job lCommessa (table VALTASK of ds, alv_ columns) with the unbound columns xx_valore and xx_valcombo.</summary>
  Public Overridable Function ApriFilesAzienda(ByVal strDitta As String, ByVal lCommessa As Integer, ByVal lTaskid As Integer, ByRef ds As DataSet) As Boolean
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("VALTASK") Then ds.Tables.Remove("VALTASK")
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM valtask WHERE codditt = @p0 AND alv_commeca = @p1 AND alv_taskid = @p2 ORDER BY alv_codttas, alv_ncampo",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, lCommessa, lTaskid)
    dtt.TableName = "VALTASK"
    dtt.Columns.Add("xx_valore", GetType(String))
    dtt.Columns.Add("xx_valcombo", GetType(String))
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The description (vt_desval, table COMTTAS of ds) of value strValcombo of combo field strNcampo of attribute table strCodttas.</summary>
  Public Overridable Function GetComttas(ByVal strDitta As String, ByVal strCodttas As String, ByVal strNcampo As String, ByVal strValcombo As String, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT vt_desval FROM comttas WHERE codditt = @p0 AND vt_codttas = @p1 AND vt_ncampo = @p2 AND vt_valcombo = @p3",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, strCodttas, NTSCInt(strNcampo), strValcombo)
    dtt.TableName = "COMTTAS"
    ds.Tables.Add(dtt)
    Return True
  End Function
#End Region
End Class
