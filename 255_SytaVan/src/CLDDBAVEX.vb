' Reads and writes production-progress rows in avlavp, plus the phase rows in attivit and the
' order tables joined to them, by building SQL text for the DBTIPO.DBAZI database and returning
' results through ByRef DataSets, DataTables or Booleans. An avlavp row is opened by InserisciRiga
' with lce_stato 'A'. CompletaRiga or EseguiUpdateAvlavp then closes it as 'C', 'S' or 'V', and
' AnnullaUltimoComandoGetAttivit or Cancella reopen it or delete it. Rows are grouped by storing a
' main row's lce_progr in their lce_progrgrup, with 0 meaning not a child. CompletaRiga opens a
' transaction on one connection and can pass it to CompletaRigaMultipla, which splits the recorded
' time across the group using weights from CalcolaTempoPrevistoOrd and CalcolaDisimpegno. Most
' methods rethrow any failure as NTSException carrying the SQL text, while
' QuantitaResiduaGetAvlavp, QtaTotfaseprecGetAvlavp and QtaTotfaseprecSumGetAvlavp return False
' instead.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Every member is Overridable, so a subclass can replace any single query. InserisciRiga and the
''' long overloads of CheckCodcopeSupp and CheckIdriga first offer the call to
''' CheckInvokeCustomFunction and skip their own SQL when it handles the call.
''' </summary>
Public Class CLDDBAVEX
Inherits CLDDBAVST

  ''' <summary>
  ''' Reads planned quantity (at_qtapr as QtaTot) and at_qtaes (as QtaRes) for one phase, keyed by
  ''' company, type, year, series, order, line and phase. It returns True whenever the query runs,
  ''' even with no matching row, so callers must check ds.Tables("ATTIVIT").Rows.Count before
  ''' reading Rows(0).
  ''' </summary>
  Public Overridable Function QuantitaResiduaGetAttivit(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT at_qtapr As QtaTot, at_qtaes as QtaRes" & _
               " FROM attivit" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & _
               " AND at_anno = " & nAnno & " AND at_serie = " & CStrSQL(strSerie) & _
               " AND at_numord = " & lNumord & " AND at_riga = " & lRiga & " AND at_fase = " & nFase


      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      ' Any failure is rethrown as NTSException built by GestError with the SQL text, so callers
      ' see an exception and never False. Most methods below follow the same pattern.
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function


  ''' <summary>
  ''' Returns, in ds.Tables("AVLAVP") column QtaFatta, the quantity already done on a phase: the
  ''' avlavp sum of lce_qtaes for rows not in state 'A', plus the lavcent sum of lce_qtaes for rows
  ''' whose lce_start is null.
  ''' </summary>
  Public Overridable Function QuantitaResiduaGetAvlavp(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""
    Dim dt As New DataTable

    'Fixed bug #3129
    Dim dQtaUguali As Decimal = 0


    Try

      ' Rows still in state 'A' are excluded, so only recorded progress counts toward the sum.
      sSQL = "SELECT Sum(lce_qtaes) As QtaFatta" & _
             " FROM avlavp" & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = " & CStrSQL(strTipork) & _
             " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) & _
             " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & " AND lce_orfase = " & nFase & _
             " AND lce_stato <> 'A'"

      ds = OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      ' The lavcent query always filters on type 'H' whatever strTipork holds, while the avlavp
      ' query above uses strTipork.
      sSQL = "SELECT sum(lce_qtaes) as qta" & _
             " FROM lavcent " & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = 'H' AND lce_oranno = " & nAnno & _
             " AND lce_orserie = " & CStrSQL(strSerie) & " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & _
             " AND lce_orfase = " & nFase & " AND lce_start is null"
      dt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
      ' SUM with no GROUP BY yields exactly one row even when nothing matches, so Rows(0) exists
      ' and carries a NULL sum that goes through NTSCDec.
      If dt.Rows.Count > 0 Then
        dQtaUguali = NTSCDec(dt.Rows(0).Item("qta"))
      End If

      ' Writes the combined figure back into the first query's row. For example, an avlavp sum of
      ' 40 and a lavcent sum of 5 give QtaFatta 45. AcceptChanges then clears the row's modified
      ' state, so the in-memory edit is not left pending.
      ds.Tables("AVLAVP").Rows(0).Item("QtaFatta") = NTSCDec(ds.Tables("AVLAVP").Rows(0).Item("QtaFatta")) + dQtaUguali
      ds.AcceptChanges()

      Return True

    Catch objEx As Exception
      ' Unlike most methods here, a failure returns False rather than throwing, and ds may already
      ' hold the first query's result.
      Return False
    Finally
      ' Runs on both success and failure, emptying the lavcent DataTable after its value has been
      ' copied into dQtaUguali.
      dt.Clear()
    End Try

  End Function

  ''' <summary>
  ''' Finds the phase immediately before nFase on the same order line: TOP 1 over at_fase &lt;
  ''' nFase, ordered descending. With phases 10, 20 and 30 and nFase 30 the row holds 20, and with
  ''' nFase 10 the table is empty.
  ''' </summary>
  Public Overridable Function QtaTotfaseprecGetAttivit(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT TOP 1 at_fase" & _
               " FROM attivit " & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & _
               " AND at_anno = " & nAnno & " AND at_serie = " & CStrSQL(strSerie) & _
               " AND at_numord = " & lNumord & " AND at_riga = " & lRiga & " AND at_fase < " & nFase & _
               " ORDER BY at_fase DESC"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function


  ''' <summary>
  ''' Sums lce_qtaesdav from avlavp rows not in state 'A' into column Qta, then adds the lavcent
  ''' lce_qtaes sum for rows with a null lce_start. Both queries fix the type to 'H', and strTipork
  ''' does not appear in either.
  ''' </summary>
  Public Overridable Function QtaTotfaseprecGetAvlavp(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""
    Dim dt As New DataTable

    'Fixed bug #3129
    Dim dQtaUguali As Decimal = 0


    Try

      sSQL = "SELECT sum(lce_qtaesdav) As Qta" & _
             " FROM avlavp" & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = 'H' AND lce_oranno = " & nAnno & _
             " AND lce_orserie = " & CStrSQL(strSerie) & " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & _
             " AND lce_orfase = " & nFase & " AND lce_stato <> 'A'"

      ds = OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      sSQL = "SELECT sum(lce_qtaes) as qta" & _
             " FROM lavcent " & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = 'H' AND lce_oranno = " & nAnno & _
             " AND lce_orserie = " & CStrSQL(strSerie) & " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & _
             " AND lce_orfase = " & nFase & " AND lce_start is null"
      dt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
      If dt.Rows.Count > 0 Then
        dQtaUguali = NTSCDec(dt.Rows(0).Item("qta"))
      End If

      ' As in QuantitaResiduaGetAvlavp, the single SUM row always exists, so Rows(0) is written
      ' directly. For example, 30 from avlavp plus 0 from lavcent leaves Qta at 30.
      ds.Tables("AVLAVP").Rows(0).Item("Qta") = NTSCDec(ds.Tables("AVLAVP").Rows(0).Item("Qta")) + dQtaUguali
      ds.AcceptChanges()

      Return True

    Catch objEx As Exception
      Return False
    Finally
      dt.Clear()
    End Try

  End Function

  ''' <summary>
  ''' Same shape as QuantitaResiduaGetAvlavp, but the result lands in column Somma. InserisciRiga
  ''' reads it to subtract already-done quantity when the RigheCompletateInQtaGriglia option is on.
  ''' </summary>
  Public Overridable Function QtaTotfaseprecSumGetAvlavp(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""
    Dim dt As New DataTable

    'Fixed bug #3129
    Dim dQtaUguali As Decimal = 0


    Try

      sSQL = "SELECT Sum(lce_qtaes) As Somma" & _
             " FROM avlavp" & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = " & CStrSQL(strTipork) & _
             " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) & _
             " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & " AND lce_orfase = " & nFase & _
             " AND lce_stato <> 'A' "

      ds = OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      sSQL = "SELECT sum(lce_qtaes) as qta" & _
             " FROM lavcent " & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = 'H' AND lce_oranno = " & nAnno & _
             " AND lce_orserie = " & CStrSQL(strSerie) & " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & _
             " AND lce_orfase = " & nFase & " AND lce_start is null"
      dt = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
      If dt.Rows.Count > 0 Then
        dQtaUguali = NTSCDec(dt.Rows(0).Item("qta"))
      End If

      ' Somma ends up as the avlavp lce_qtaes sum of non-'A' rows plus the lavcent sum of rows
      ' with no start; for example 20 + 5 gives 25.
      ds.Tables("AVLAVP").Rows(0).Item("Somma") = NTSCDec(ds.Tables("AVLAVP").Rows(0).Item("Somma")) + dQtaUguali
      ds.AcceptChanges()

      Return True

    Catch objEx As Exception
      ' Failure yields False. InserisciRiga ignores the return value and only reads dsTmp if it
      ' was assigned and has rows.
      Return False
    Finally
      dt.Clear()
    End Try

  End Function

  ''' <summary>
  ''' Reads planned execution time at_tempesepr and planned quantity at_qtapr for one phase. An
  ''' empty table means the phase key matched nothing.
  ''' </summary>
  Public Overridable Function CheckQtaBuona(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT at_tempesepr, at_qtapr" & _
               " FROM attivit" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & _
               " AND at_anno = " & nAnno & " AND at_serie = " & CStrSQL(strSerie) & _
               " AND at_numord = " & lNumord & " AND at_riga = " & lRiga & " AND at_fase = " & nFase


      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function


  ''' <summary>
  ''' Returns only the avlavp rows of this phase whose lce_flevas is 'S', so a non-empty table tells
  ''' the caller that some progress on the phase was flagged with 'S'.
  ''' </summary>
  Public Overridable Function LeggiAttivitGetAvlavp2(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT lce_flevas" & _
               " FROM avlavp " & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = " & CStrSQL(strTipork) & _
               " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) & _
               " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & " AND lce_orfase = " & nFase & _
               " AND lce_flevas = 'S'"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' SELECT count(*) always returns one row, so NREC in Rows(0) is 0 rather than missing when the
  ''' phase has no progress rows.
  ''' </summary>
  Public Overridable Function LeggiAttivitGetAvlavpCount(ByVal strDitta As String, ByVal strTipork As String, _
    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT count(*) as NREC" & _
               " FROM avlavp " & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = " & CStrSQL(strTipork) & _
               " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) & _
               " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & " AND lce_orfase = " & nFase

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Finds open ('A') rows on a barcode where the given operator is the support operator
  ''' (lce_codcopesup) but not the row's own operator. stredCodcope is converted with NTSCInt before
  ''' being placed in the SQL.
  ''' </summary>
  Public Overridable Function EseguiGetAvlavp(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = " SELECT * from avlavp " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_barcode = " & CStrSQL(stredIdRiga) & " AND lce_stato = 'A'" & _
               " AND lce_codcopesup = " & NTSCInt(stredCodcope) & " AND lce_codcope <> " & NTSCInt(stredCodcope)

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)
      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Returns every avlavp row, in any state, that the given operator has on one phase.
  ''' </summary>
  Public Overridable Function EseguiGetAvlavp2(ByVal strDitta As String, ByVal strTipork As String, _
    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""

    Try

      sSQL = "SELECT *" & _
             " FROM avlavp" & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = " & CStrSQL(strTipork) & _
             " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) & _
             " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & _
             " AND lce_orfase = " & nFase & " AND lce_codcope = " & NTSCInt(stredCodcope)

      ds = OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False


  End Function


  ''' <summary>
  ''' Closes one avlavp row by lce_progr: stop time becomes Now and state 'C', and the quantity
  ''' strings are parsed with NTSCDec before formatting with CDblSQL. Unlike CompletaRiga, it does
  ''' not touch lce_qtaresi, lce_modmat or lce_causosp.
  ''' </summary>
  Public Overridable Function EseguiUpdateAvlavp(ByVal strDitta As String, ByVal dTempo As Decimal, _
 ByVal strFlevas As String, ByVal stredQtaBuona As String, ByVal strlbQtaTotale As String, _
 ByVal stredQtaScartata As String, ByVal dTempesees As Decimal, ByVal stredNote As String, ByVal lProgr As Integer) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "UPDATE avlavp SET" & _
               " lce_stop = " & CDataOraSQL(Now) & _
               ", lce_tempese = " & CDblSQL(dTempo) & _
               ", lce_flevas = " & CStrSQL(strFlevas) & _
               ", lce_qtaesdav = " & CDblSQL(NTSCDec(stredQtaBuona)) & _
               ", lce_qtaes = " & CDblSQL(NTSCDec(strlbQtaTotale)) & _
               ", lce_qtascart = " & CDblSQL(NTSCDec(stredQtaScartata)) & _
               ", lce_tempesees = " & CDblSQL(NTSCDec(dTempesees)) & _
               ", lce_stato = 'C', " & _
               " lce_note = " & CStrSQL(stredNote) & " " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_progr = " & lProgr

      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Inserts an already-closed progress row in a single statement, with state 'C', start and stop
  ''' both Now, and lce_tempese taken from stredTempoImpiegato. Descriptive and code fields come
  ''' from dtrTmp, which must carry the columns ApriAttivit or LeggiAttivitGetMovord select.
  ''' </summary>
  Public Overridable Function EseguiInsertAvlavp(ByVal strDitta As String, ByVal lNum As Integer, ByVal stredIdRiga As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByVal dtrTmp As DataRow, _
 ByVal stredTempoImpiegato As String, ByVal strFlevas As String, ByVal stredQtaBuona As String, _
 ByVal strlbQtaTotale As String, ByVal stredQtaScartata As String, ByVal stredCodcope As String, _
 ByVal strFlfinale As String, ByVal strlbDescodcope As String) As Boolean
    Dim strSQL As String = ""
    Dim strFields As String = ""

    Try

      strFields = "codditt, lce_progr, lce_tipork, lce_anno, lce_serie, lce_numdoc, lce_riga, lce_rigaa, " & _
                  "lce_barcode, lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, lce_codart, " & _
                  "lce_codlavo, lce_flattrezz, lce_start, lce_stop, lce_tempese, lce_tempesees, lce_flevas, " & _
                  "lce_codcent, lce_qtaesdav, lce_qtaes, lce_qtascart, lce_commeca, lce_subcommeca, lce_note, " & _
                  "lce_unlav, lce_codcope, lce_stato, lce_flfinale, lce_desart, lce_deslavo, lce_descomm, " & _
                  "lce_descope, lce_descent, lce_qtavers, lce_tempvers, lce_dessubc, lce_ump, lce_qtaresi"

      ' VALUES must follow strFields one for one. The literals 'T', 0, ' ', 0, 0, 0 fill
      ' lce_tipork through lce_rigaa, and lce_progr is the caller-supplied lNum.
      strSQL = "INSERT INTO avlavp (" & strFields & ")" & _
         " VALUES (" & CStrSQL(strDitta) & _
         ", " & lNum & _
         ", 'T', 0, ' ', 0, 0, 0, " & CStrSQL(stredIdRiga) & ", " & _
         CStrSQL(strTipork) & ", " & nAnno & ", " & CStrSQL(strSerie) & ", " & _
         lNumord & ", " & lRiga & ", " & nFase & ", " & _
         CStrSQL(NTSCStr(dtrTmp("mo_codart"))) & ", " & NTSCStr(dtrTmp("at_codlavo")) & ","

      ' Same setup-flag rule as in InserisciRiga, with the times read with NTSCDec.
      If NTSCDec(dtrTmp("at_tempattpr")) <> 0 And NTSCDec(dtrTmp("at_tempesepr")) = 0 Then
        strSQL = strSQL & " 'S', "
      ElseIf NTSCDec(dtrTmp("at_tempattpr")) = 0 And NTSCDec(dtrTmp("at_tempesepr")) <> 0 Then
        strSQL = strSQL & " 'N', "
      Else
        strSQL = strSQL & " 'N', "
      End If

      ' After the setup flag come start and stop (both Now), lce_tempese, lce_tempesees 0,
      ' lce_flevas, then the centre and quantities. at_codlavo, as_codcent, mo_commeca and
      ' as_unlav are concatenated without CStrSQL, so they must hold numeric text. The two zeros
      ' fill lce_qtavers and lce_tempvers.
      strSQL = strSQL & CDataOraSQL(Now) & ", " & CDataOraSQL(Now) & ", " _
                      & CDblSQL(NTSCDec(stredTempoImpiegato)) & ", 0, " _
                      & CStrSQL(strFlevas) & ", " & NTSCStr(dtrTmp("as_codcent")) & ", " _
                      & CDblSQL(NTSCDec(stredQtaBuona)) & ", " & CDblSQL(NTSCDec(strlbQtaTotale)) _
                      & ", " & CDblSQL(NTSCDec(stredQtaScartata)) & ", " & NTSCStr(dtrTmp("mo_commeca")) & ", " _
                      & CStrSQL(NTSCStr(dtrTmp("mo_subcommeca"))) & ", " & CStrSQL(NTSCStr(dtrTmp("mo_note"))) & ", " _
                      & NTSCStr(dtrTmp("as_unlav")) & ", " & NTSCInt(stredCodcope) & ", 'C', " & CStrSQL(strFlfinale) & ", " _
                      & CStrSQL(NTSCStr(dtrTmp("ar_descr"))) & ", " & CStrSQL(NTSCStr(dtrTmp("tb_deslavo"))) & ", " _
                      & CStrSQL(NTSCStr(dtrTmp("co_descr1"))) & ", " & CStrSQL(Trim(strlbDescodcope)) & ", " _
                      & CStrSQL(NTSCStr(dtrTmp("tb_descent"))) & ", " & "0, 0, " & CStrSQL(NTSCStr(dtrTmp("sco_descr"))) & ", " _
                      & CStrSQL(NTSCStr(dtrTmp("mo_ump"))) & ", "
      ' lce_qtaresi is the phase residual at_qtapr minus at_qtaes; for example 100 planned and 30
      ' done stores 70.
      strSQL = strSQL & CDblSQL(NTSCDec(dtrTmp("at_qtapr")) - NTSCDec(dtrTmp("at_qtaes"))) & ")"


      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Convenience overload that passes 0 as nCodcent. The main overload then compares 0 with the
  ''' row's as_codcent to decide whether to look up the centre description.
  ''' </summary>
  Public Overridable Function InserisciRiga(ByVal strDitta As String, ByVal dtrTmp As DataRow, _
                                            ByVal lNum As Integer, ByVal stredIdRiga As String, _
                                            ByVal strTipork As String, ByVal nAnno As Integer, _
                                            ByVal strSerie As String, ByVal lNumord As Integer, _
                                            ByVal lRiga As Integer, ByVal nFase As Integer, _
                                            ByVal stredCodcope As String, ByVal strFlfinale As String, _
                                            ByVal strlbDescodcope As String, ByVal stredCodcopeSupp As String, _
                                            ByRef lMainProgr As Integer) As Boolean
    Try
      Return Me.InserisciRiga(strDitta, dtrTmp, lNum, stredIdRiga, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, stredCodcope, strFlfinale, strlbDescodcope, stredCodcopeSupp, lMainProgr, 0)
    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Opens a new progress row in state 'A' for one phase and links it into an operator's group.
  ''' lMainProgr carries the group's main lce_progr between successive calls: pass 0 for the first
  ''' row, and the method hands back lNum so later calls store it as lce_progrgrup.
  ''' </summary>
  Public Overridable Function InserisciRiga(ByVal strDitta As String, ByVal dtrTmp As DataRow, _
  ByVal lNum As Integer, ByVal stredIdRiga As String, ByVal strTipork As String, ByVal nAnno As Integer, _
  ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, _
  ByVal stredCodcope As String, ByVal strFlfinale As String, ByVal strlbDescodcope As String, _
  ByVal stredCodcopeSupp As String, ByRef lMainProgr As Integer, ByVal nCodcent As Integer) As Boolean
    Dim strSQL As String = ""
    Dim strFields As String = ""
    Dim dSomma As Decimal = 0
    Dim dsTmp As DataSet = Nothing
    Dim sValCAMPO As String = ""

    Try

      Dim tmpObj As Object = Nothing
      Dim tmpArrayList As New ArrayList(New Object() {strDitta, dtrTmp, lNum, stredIdRiga, strTipork, _
                                                      nAnno, strSerie, lNumord, lRiga, nFase, stredCodcope, _
                                                      strFlfinale, strlbDescodcope, stredCodcopeSupp, lMainProgr, nCodcent})
      ' If CheckInvokeCustomFunction takes over, its result is returned and lMainProgr is read
      ' back from position 14 of the argument list, so a custom handler can set the group number
      ' the same way.
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, tmpArrayList, tmpObj) Then
        lMainProgr = NTSCInt(tmpArrayList(14))
        Return CBool(tmpObj)
      End If

      ' When the RigheCompletateInQtaGriglia setting is non-zero, dSomma receives quantity already
      ' recorded on the phase (see QtaTotfaseprecSumGetAvlavp). Otherwise dSomma stays 0 and the
      ' full residual is proposed.
      If CBool(GetSettingBus("BSDBAVEX", "OPZIONI", ".", "RigheCompletateInQtaGriglia", "0", ".", "0")) Then
        Me.QtaTotfaseprecSumGetAvlavp(strDitta, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, dsTmp)
        If Not dsTmp Is Nothing Then
          If dsTmp.Tables("AVLAVP").Rows.Count > 0 Then
            dSomma = NTSCDec(dsTmp.Tables("AVLAVP").Rows(0).Item("Somma"))
          End If
        End If
      End If

      strFields = "codditt, lce_progr, lce_tipork, lce_anno, lce_serie, lce_numdoc, lce_riga, lce_rigaa, " & _
                  "lce_barcode, lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, lce_codart, " & _
                  "lce_codlavo, lce_flattrezz, lce_start, lce_stop, lce_tempese, lce_tempesees, lce_flevas, " & _
                  "lce_codcent, lce_qtaesdav, lce_qtaes, lce_qtascart, lce_commeca, lce_subcommeca, lce_note, " & _
                  "lce_unlav, lce_codcope, lce_stato, lce_flfinale, lce_desart, lce_deslavo, lce_descomm, " & _
                  "lce_descope, lce_descent, lce_qtavers, lce_tempvers, lce_dessubc, lce_ump, lce_qtaresi, " & _
                  "lce_modmat, lce_causosp, lce_codcopesup, lce_progrgrup "

      With dtrTmp
        ' Defaults the centre description to the row's tb_descent, which belongs to as_codcent.
        sValCAMPO = NTSCStr(.Item("tb_descent"))
        ' When the requested centre nCodcent differs from the phase's as_codcent, ValCodiceDb
        ' looks up TABCENT for nCodcent and its description replaces sValCAMPO, so lce_descent
        ' matches the centre actually stored.
        If nCodcent <> NTSCInt(.Item("as_codcent")) Then
          Me.ValCodiceDb(NTSCStr(nCodcent), strDitta, "TABCENT", "N", sValCAMPO, Nothing, "", "", "")
        End If

        'creazione SQL e inserimento
        strSQL = "INSERT INTO avlavp (" & strFields & ")" & _
           " VALUES (" & CStrSQL(strDitta) & _
           ", " & lNum & _
           ", 'T', 0, ' ', 0, 0, 0, " & CStrSQL(stredIdRiga) & ", " & _
           CStrSQL(strTipork) & ", " & nAnno & ", " & CStrSQL(strSerie) & ", " & _
           lNumord & ", " & lRiga & ", " & nFase & ", " & _
           CStrSQL(NTSCStr(.Item("mo_codart"))) & ", " & NTSCStr(.Item("at_codlavo")) & ","

        ' The setup flag lce_flattrezz is 'S' only when the phase has setup time and no execution
        ' time. For example, at_tempattpr 2 with at_tempesepr 0 gives 'S', and any other
        ' combination gives 'N'.
        If NTSCDec(.Item("at_tempattpr")) <> 0 And NTSCDec(.Item("at_tempesepr")) = 0 Then
          strSQL = strSQL & " 'S', "
        ElseIf NTSCDec(.Item("at_tempattpr")) = 0 And NTSCDec(.Item("at_tempesepr")) <> 0 Then
          strSQL = strSQL & " 'N', "
        Else
          strSQL = strSQL & " 'N', "
        End If

        ' The row starts now with a NULL stop and zero times, lce_flevas 'C' and centre nCodcent.
        ' lce_qtaesdav and lce_qtaes both get the residual: with at_qtapr 100, at_qtaes 30 and
        ' dSomma 20 each stores 50.
        strSQL = strSQL & CDataOraSQL(Now) & ", NULL, 0, 0," _
                        & " 'C', " & nCodcent & ", " _
                        & CDblSQL(NTSCDec(.Item("at_qtapr")) - NTSCDec(.Item("at_qtaes")) - dSomma) & ", " _
                        & CDblSQL(NTSCDec(.Item("at_qtapr")) - NTSCDec(.Item("at_qtaes")) - dSomma) & ", " _
                        & "0, " & NTSCStr(.Item("mo_commeca")) & ", " _
                        & CStrSQL(NTSCStr(.Item("mo_subcommeca"))) & ", " & CStrSQL(NTSCStr(.Item("mo_note"))) & ", " _
                        & NTSCStr(.Item("as_unlav")) & ", " & NTSCInt(stredCodcope) & ", 'A', " & CStrSQL(strFlfinale) & ", " _
                        & CStrSQL(NTSCStr(.Item("ar_descr"))) & ", " & CStrSQL(NTSCStr(.Item("tb_deslavo"))) & ", " _
                        & CStrSQL(NTSCStr(.Item("co_descr1"))) & ", " & CStrSQL(Trim(strlbDescodcope)) & ", " _
                        & CStrSQL(sValCAMPO) & ", " _
                        & "0, 0, " & CStrSQL(NTSCStr(.Item("sco_descr"))) & ", " _
                        & CStrSQL(NTSCStr(.Item("mo_ump"))) & ", "

        ' lce_qtaresi receives the same residual (50 in the example above).
        strSQL = strSQL & CDblSQL(NTSCDec(.Item("at_qtapr")) - NTSCDec(.Item("at_qtaes")) - dSomma)
        ' lce_modmat 'N' and lce_causosp 0. lce_codcopesup is the support operator, and
        ' lce_progrgrup is lMainProgr as it stood before the next step, so the first row of a
        ' group stores 0.
        strSQL = strSQL & ", 'N', 0, " & NTSCInt(stredCodcopeSupp) & ", " & lMainProgr & ")"
      End With

      'Fixed bug #2460
      If lMainProgr = 0 Then lMainProgr = lNum
      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      'ADDED PER FIX #3278
      'verifica esistenza "capo"
      strSQL = "SELECT avlavp.lce_progr FROM avlavp" & _
               " INNER JOIN avlavp AS avlavpFiglie ON " & _
               " avlavp.codditt = avlavpFiglie.codditt AND avlavp.lce_progr = avlavpFiglie.lce_progrgrup" & _
               " WHERE avlavp.codditt = " & CStrSQL(strDitta) & " AND avlavpFiglie.lce_progrgrup <> 0 " & _
               " AND avlavp.lce_ortipo = 'H' " & _
               " AND avlavp.lce_oranno = " & nAnno & " AND avlavp.lce_orserie = " & CStrSQL(strSerie) & _
               " AND avlavp.lce_ornum = " & lNumord & " AND avlavp.lce_orriga = " & lRiga & _
               " AND avlavp.lce_orfase = " & nFase & " AND avlavp.lce_codcope = " & CLN__STD.NTSCInt(stredCodcope) & _
               " GROUP BY avlavp.lce_progr"
      dsTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      'SE ESISTE ALTRO RECORD GIÀ INSERITO CON LCE_PROGRGRUP = ALLORA GLI CAMBIO TUTTI I PROGRGRUP CON QUELLO MAIN.
      If dsTmp.Tables("AVLAVP").Rows.Count <> 0 Then
        ' All children of the first head found are repointed to the new row's lce_progr (lNum).
        ' There is no ORDER BY, so with several heads the one chosen is whichever the database
        ' returns first.
        strSQL = "UPDATE avlavp SET lce_progrgrup = " & lNum & " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_progrgrup = " & NTSCStr(dsTmp.Tables("AVLAVP").Rows(0).Item("lce_progr"))
        Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)
      End If

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Loads the order row, phase, resource, article, job, centre and work descriptions for one phase
  ''' that is still open (at_flevas 'C') into ds.Tables("MOVORD"). For type 'H' it can also work out
  ''' whether this is the last phase; for any other type it replaces the result with a single
  ''' placeholder row.
  ''' </summary>
  Public Overridable Function ApriAttivit(ByVal strDitta As String, ByVal strTipork As String, _
               ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, _
               ByVal nFase As Integer, ByVal bLeggiFlfinale As Boolean, ByRef strFlfinale As String, ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""
    Dim strCausale As String = ""
    Dim dsTmp As DataSet = Nothing
    Dim dtr As DataRow
    Try


      strSQL = "SELECT movord.mo_codart, movord.mo_commeca, movord.mo_subcommeca," _
             & " movord.mo_note, movord.mo_ump, attivit.at_tipork, attivit.at_anno, attivit.at_serie," _
             & " attivit.at_numord, attivit.at_riga, attivit.at_fase, attivit.at_codlavo, attivit.at_qtapr," _
             & " attivit.at_qtaes, attivit.at_tempattpr, attivit.at_tempesepr, assris.as_codcent," _
             & " assris.as_unlav, artico.ar_descr, tabcent.tb_descent, tablavo.tb_deslavo, commess.co_descr1," _
             & " subcomm.sco_descr" _
             & " FROM ((((((movord INNER JOIN attivit ON movord.codditt = attivit.codditt AND movord.mo_tipork = attivit.at_tipork" _
             & " AND movord.mo_anno = attivit.at_anno AND movord.mo_serie = attivit.at_serie" _
             & " AND movord.mo_numord = attivit.at_numord AND movord.mo_riga = attivit.at_riga)" _
             & " INNER JOIN assris ON attivit.codditt = assris.codditt AND attivit.at_tipork = assris.as_tipork" _
             & " AND attivit.at_anno = assris.as_anno AND attivit.at_serie = assris.as_serie" _
             & " AND attivit.at_numord = assris.as_numord AND attivit.at_riga = assris.as_riga" _
             & " AND attivit.at_fase = assris.as_fase)" _
             & " LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart)" _
             & " LEFT JOIN commess ON movord.mo_commeca = commess.co_comme AND movord.codditt = commess.codditt)" _
             & " LEFT JOIN tabcent ON assris.as_codcent = tabcent.tb_codcent AND assris.codditt = tabcent.codditt)" _
             & " LEFT JOIN tablavo ON attivit.at_codlavo = tablavo.tb_codlavo AND attivit.codditt = tablavo.codditt)" _
             & " LEFT JOIN subcomm ON movord.codditt = subcomm.codditt AND movord.mo_commeca = subcomm.sco_commeca" _
             & " AND movord.mo_subcommeca = subcomm.sco_subcommeca" _
             & " WHERE attivit.codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & " AND at_anno = " _
             & nAnno & " AND at_serie = " & CStrSQL(strSerie) _
             & " AND at_numord = " & lNumord & " AND at_riga = " & lRiga & " AND at_fase = " & nFase _
             & " AND at_flevas = 'C' ORDER BY attivit.codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVORD", Nothing, Nothing)


      ' The join query above runs for every type, but only type 'H' keeps its result.
      If strTipork = "H" Then

        If ds.Tables("MOVORD").Rows.Count > 0 And bLeggiFlfinale Then

          ' Only when a row was found and bLeggiFlfinale is set: the highest at_fase on the order
          ' line decides the final-phase flag. If either condition is false, strFlfinale keeps the
          ' caller's value.
          strSQL = "SELECT Max(at_fase) As FaseFinale FROM attivit" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & _
                  " AND at_anno = " & nAnno & " AND at_serie = " & CStrSQL(strSerie) & _
                  " AND at_numord = " & lNumord & " AND at_riga = " & lRiga

          dsTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

          ' Phases are compared as text after NTSCStr. For example, phases 10, 20 and 30 with
          ' at_fase 30 set "S", and at_fase 20 sets "N".
          If NTSCStr(ds.Tables("MOVORD").Rows(0).Item("at_fase")) = NTSCStr(dsTmp.Tables("ATTIVIT").Rows(0).Item("FaseFinale")) Then
            strFlfinale = "S"
          Else
            strFlfinale = "N"
          End If

        End If

      Else

        ' For types other than 'H' the query result is discarded and a single synthetic row takes
        ' its place. That row keeps the same columns, so callers such as EseguiInsertAvlavp and
        ' InserisciRiga can read dtrTmp without checking the type.
        ds.Tables("MOVORD").Clear()

        ' Adding an empty value array creates a row with default column values, which the
        ' following lines overwrite. at_riga is set to 0 rather than lRiga.
        ds.Tables("MOVORD").Rows.Add(New Object() {})
        dtr = ds.Tables("MOVORD").Rows(0)

        dtr.Item("mo_codart") = " "
        dtr.Item("mo_commeca") = 0
        dtr.Item("mo_subcommeca") = " "
        dtr.Item("mo_note") = " "
        dtr.Item("mo_ump") = " "

        dtr.Item("at_tipork") = strTipork
        dtr.Item("at_anno") = nAnno
        dtr.Item("at_serie") = strSerie
        dtr.Item("at_numord") = lNumord
        dtr.Item("at_riga") = 0
        dtr.Item("at_fase") = nFase
        dtr.Item("at_codlavo") = 0
        dtr.Item("at_qtapr") = 0
        dtr.Item("at_qtaes") = 0
        dtr.Item("at_tempattpr") = 0
        dtr.Item("at_tempesepr") = 0
        dtr.Item("as_codcent") = 0
        dtr.Item("as_unlav") = 0
        dtr.Item("ar_descr") = " "
        dtr.Item("tb_descent") = " "
        dtr.Item("tb_deslavo") = " "
        dtr.Item("co_descr1") = " "
        dtr.Item("sco_descr") = " "
        dtr = Nothing
        ' Non-'H' work is always treated as a final phase.
        strFlfinale = "S"

      End If

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Reads state, start and stop of one avlavp row. The caller passes these as strings to
  ''' AnnullaUltimoComandoGetAttivit, which uses them to choose between deleting the row and
  ''' reopening it.
  ''' </summary>
  Public Overridable Function AnnullaUltimoComandoGetAvlavp(ByVal strDitta As String, ByVal lLastProgr As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try


      strSQL = "SELECT lce_stato, lce_start, lce_stop FROM avlavp" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_progr = " & lLastProgr

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)


      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Undoes the last command on row lLastProgr. A row still open ('A'), or one whose start equals
  ''' its stop, is deleted. Otherwise the row is reset to open with the phase residual as its
  ''' quantity, and that residual is returned in dQtaTemp.
  ''' </summary>
  Public Overridable Function AnnullaUltimoComandoGetAttivit(ByVal strDitta As String, ByVal lLastProgr As Integer, _
                ByVal strStato As String, ByVal strStart As String, ByVal strStop As String, _
                ByRef dQtaTemp As Decimal) As Boolean

    Dim strSQL As String = ""
    Dim ds As DataSet = Nothing

    Try


      ' strStart and strStop are compared as strings, so they must come in the same format, as
      ' from the same DataRow.
      If strStato = "A" Or strStart = strStop Then

        strSQL = "DELETE FROM avlavp" & _
                 " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_progr = " & lLastProgr
      Else

        strSQL = "SELECT at_qtapr, at_qtaes" & _
         " FROM attivit INNER JOIN avlavp" & _
         " ON  attivit.codditt = avlavp.codditt AND attivit.at_tipork = avlavp.lce_ortipo " & _
         " AND attivit.at_anno = avlavp.lce_oranno AND attivit.at_serie = avlavp.lce_orserie " & _
         " AND attivit.at_numord = avlavp.lce_ornum AND attivit.at_riga = avlavp.lce_orriga " & _
         " AND attivit.at_fase = avlavp.lce_orfase " & _
         " WHERE attivit.codditt = " & CStrSQL(strDitta) & " AND lce_progr = " & lLastProgr

        ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)


        ' Residual is at_qtapr minus at_qtaes of the phase joined through the row's order keys;
        ' for example 100 planned and 40 done gives 60. If the join finds no phase row, Rows(0)
        ' fails and the error comes back as NTSException.
        dQtaTemp = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtapr")) - NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtaes"))

        ' Reopening clears the stop time and both times, sets lce_flevas 'C' and state 'A', puts
        ' the residual in both quantity columns, and blanks the scrap quantity and note.
        strSQL = "UPDATE avlavp" & _
          " SET lce_stop = NULL," & _
              " lce_tempese = 0, lce_tempesees = 0, lce_flevas = 'C'," & _
              " lce_qtaesdav = " & CDblSQL(dQtaTemp) & ", lce_qtaes = " & CDblSQL(dQtaTemp) & "," & _
              " lce_qtascart = 0, lce_stato = 'A', " & _
              " lce_note = '' " & _
          " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_progr = " & lLastProgr

      End If

      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)


      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Builds the selection grid for type 'H' phases filtered by ranges of centre, work code, phase,
  ''' delivery date and order number. The text inputs are converted with NTSCInt or CDataSQL before
  ''' use. The result goes to ds.Tables("TTATTZOOM").
  ''' </summary>
  Public Overridable Function TtatGetData(ByVal strDitta As String, ByVal lIITTatt As Integer, ByVal stredCodcentini As String, ByVal stredCodcentfin As String, _
ByVal stredCodlavoini As String, ByVal stredCodlavofin As String, ByVal stredFaseini As String, ByVal stredFasefin As String, _
ByVal stredDatconsini As String, ByVal stredDatconsfin As String, ByVal stredCodartini As String, _
ByVal bopTipo0 As Boolean, ByVal stredAnno As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, _
ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try

      ' lIITTatt is written as a literal value in the second column. td_conto is aliased
      ' at_suolprogr and anagra.an_descr1 at_note, and the '' AS xx_ columns are empty
      ' placeholders filled later by the caller.
      strSQL = " SELECT attivit.codditt, " & lIITTatt & _
               ", at_riga, at_fase, at_coddb, at_codlavo, as_codcent, '' as xx_codcent, at_tempattpr, " & _
               "       at_tempesepr, at_tempattees, at_tempesees, at_flevas, at_dtminima, " & _
               "       at_tipork, at_anno, at_serie, at_numord, at_riga as at_suriga, at_sufase, " & _
               "       at_relazsuc, at_qtapr, at_qtaes, at_datcons, at_terzista, td_conto as at_suolprogr, an_descr1 as at_note, at_prior, " & _
               "        '' as xx_coddb, '' as xx_codlavo, '' as xx_tempattpr, '' as xx_tempesepr, at_idproj, '' as xx_idproj " & _
               " FROM attivit  " & _
               " INNER JOIN testord ON attivit.codditt = testord.codditt AND " & _
               "                       attivit.at_tipork = testord.td_tipork AND attivit.at_anno = testord.td_anno AND " & _
               "                       attivit.at_serie = testord.td_serie AND attivit.at_numord = testord.td_numord  " & _
               " INNER JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto  " & _
               " INNER JOIN assris ON attivit.codditt = assris.codditt AND attivit.at_riga = assris.as_riga AND " & _
               "                       attivit.at_tipork = assris.as_tipork AND attivit.at_anno = assris.as_anno AND " & _
               "                       attivit.at_serie = assris.as_serie AND attivit.at_numord = assris.as_numord AND " & _
               "                       attivit.at_fase = assris.as_fase " & _
               " WHERE as_codcent BETWEEN " & NTSCInt(stredCodcentini) & " AND " & NTSCInt(stredCodcentfin) & _
               "   AND at_codlavo BETWEEN " & NTSCInt(stredCodlavoini) & " AND " & NTSCInt(stredCodlavofin) & _
               "   AND at_fase BETWEEN " & NTSCInt(stredFaseini) & " AND " & NTSCInt(stredFasefin) & _
               "   AND at_datcons BETWEEN " & CDataSQL(stredDatconsini) & " AND " & CDataSQL(stredDatconsfin) & _
             NTSCStr(IIf(Trim(stredCodartini) <> "", " AND at_coddb LIKE " & CStrSQL(stredCodartini), " "))

      ' bopTipo0 keeps phases whose at_terzista is 'N' or 'I'; otherwise only phases with any
      ' other value are kept.
      If bopTipo0 Then
        strSQL = strSQL & " AND (at_terzista  = 'N' OR at_terzista = 'I') "
      Else
        strSQL = strSQL & " AND at_terzista  <> 'N' AND at_terzista <> 'I' "
      End If

      ' A year of "0" (after Trim) and an empty series add no filter. Phases with at_anno not
      ' above 1900 or with at_flevas 'S' are always excluded.
      strSQL = strSQL & " AND attivit.codditt = " & CStrSQL(strDitta) & _
                        " AND at_tipork = 'H'" & _
                        NTSCStr(IIf(Trim(stredAnno) <> "0", " AND at_anno = " & NTSCInt(stredAnno), " ")) & _
                        IIf(stredSerie <> "", " AND at_serie = " & CStrSQL(stredSerie), "").ToString & _
                        " AND at_numord between " & NTSCInt(stredNumordini) & " AND " & NTSCInt(stredNumordfin) & _
                        " AND at_anno > 1900 AND at_flevas <> 'S'"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "TTATTZOOM", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Existence check with the same ranges as TtatGetData but stricter on state: TOP 1 over open
  ''' phases (at_flevas 'C') of type 'H' joined to their order row. An empty result means the
  ''' selection matches nothing.
  ''' </summary>
  Public Overridable Function TtatCheckSelection(ByVal strDitta As String, ByVal lIITTatt As Integer, ByVal stredCodcentini As String, ByVal stredCodcentfin As String, _
    ByVal stredCodlavoini As String, ByVal stredCodlavofin As String, ByVal stredFaseini As String, ByVal stredFasefin As String, _
    ByVal stredDatconsini As String, ByVal stredDatconsfin As String, ByVal stredCodartini As String, _
    ByVal bopTipo0 As Boolean, ByVal stredAnno As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, _
    ByVal bopTipo1 As Boolean, ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try


      strSQL = "SELECT TOP 1 attivit.at_tipork" & _
               " FROM (attivit LEFT JOIN assris ON (attivit.codditt = assris.codditt) " & _
               "AND (attivit.at_fase = assris.as_fase) AND (attivit.at_riga = assris.as_riga) " & _
               "AND (attivit.at_numord = assris.as_numord) AND (attivit.at_serie = assris.as_serie) " & _
               "AND (attivit.at_anno = assris.as_anno) AND (attivit.at_tipork = assris.as_tipork)) " & _
               "INNER JOIN movord ON (attivit.codditt = movord.codditt) AND (attivit.at_riga = movord.mo_riga) " & _
               "AND (attivit.at_numord = movord.mo_numord) AND (attivit.at_serie = movord.mo_serie) AND " & _
               "(attivit.at_anno = movord.mo_anno) AND (attivit.at_tipork = movord.mo_tipork) " & _
               "WHERE attivit.codditt = " & CStrSQL(strDitta) & " AND at_tipork = 'H'"


      If stredSerie <> "" Then
        strSQL = strSQL & " AND at_serie = " & CStrSQL(stredSerie)
      End If

      ' A year that converts to 0 through NTSCInt adds no year filter.
      If CLN__STD.NTSCInt(stredAnno) <> 0 Then
        strSQL = strSQL & " AND at_anno = " & CLN__STD.NTSCInt(stredAnno)
      End If


      strSQL = strSQL & " AND at_numord BETWEEN " & CLN__STD.NTSCInt(stredNumordini) & " AND " & CLN__STD.NTSCInt(stredNumordfin)


      ' The centre filter is added only when the range is not exactly 0 to 999. Because of the
      ' LEFT JOIN to assris, phases without a resource row pass when no centre filter is added.
      If CLN__STD.NTSCInt(stredCodcentini) <> 0 Or CLN__STD.NTSCInt(stredCodcentfin) <> 999 Then
        strSQL = strSQL & " AND as_codcent BETWEEN " & CLN__STD.NTSCInt(stredCodcentini) & " AND " & CLN__STD.NTSCInt(stredCodcentfin)
      End If

      strSQL = strSQL & " AND at_fase BETWEEN " & CLN__STD.NTSCInt(stredFaseini) & " AND " & CLN__STD.NTSCInt(stredFasefin) & _
             NTSCStr(IIf(Trim(stredCodartini) <> "", " AND mo_codart like " & CStrSQL(Trim(stredCodartini)) & " ", "")) & _
             " AND at_flevas = 'C' " & _
             " AND at_codlavo BETWEEN " & CLN__STD.NTSCInt(stredCodlavoini) & " AND " & CLN__STD.NTSCInt(stredCodlavofin) & _
             " AND at_datcons BETWEEN " & CLN__STD.CDataSQL(stredDatconsini) & " AND " & CLN__STD.CDataSQL(stredDatconsfin)

      ' bopTipo0 and bopTipo1 each add their own terzista condition independently; with both
      ' false, no terzista filter is added at all.
      If bopTipo0 Then strSQL = strSQL & " AND (at_terzista = 'N' OR at_terzista = 'I')"

      If bopTipo1 Then strSQL = strSQL & " AND (at_terzista = 'S' OR at_terzista = 'E')"

      strSQL = strSQL & " ORDER BY at_tipork, at_anno, at_serie, at_numord, at_riga"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function


  ''' <summary>
  ''' TOP 1 over closed ('C') avlavp rows of the company: an empty table means no closed row
  ''' remains.
  ''' </summary>
  Public Overridable Function AfterDelete(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""

    Try

      sSQL = "SELECT TOP 1 lce_progr" & _
             " FROM avlavp" & _
             " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_stato = 'C'"


      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Open ('A') rows of one operator that are not children of a group (lce_progrgrup 0), so each
  ''' started group appears once through its main row.
  ''' </summary>
  Public Overridable Function AvviaLavorazioniMultipleGetAvlavp(ByVal strDitta As String, ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean

    Dim sSQL As String = ""

    Try


      'Fixed #4185, aggiunta di lce_progrgrup uguale a 0 alla query
      sSQL = "SELECT * FROM avlavp WHERE lce_codcope = " & NTSCInt(stredCodcope) _
             & " AND lce_stato = 'A' AND  codditt = " & CStrSQL(strDitta) _
             & " AND lce_progrgrup = 0"


      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Reads the assris resource rows for an 'H' phase only while that phase is still open (at_flevas
  ''' 'C'). The table is named "ATTIVIT" although it holds assris columns.
  ''' </summary>
  Public Overridable Function AvviaLavorazioniMultipleGetAttivit(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, _
      ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean

    Dim sSQL As String = ""

    Try


      sSQL = "SELECT assris.* FROM attivit" _
             & " INNER JOIN assris ON" _
             & " attivit.codditt = assris.codditt AND" _
             & " attivit.at_tipork = assris.as_tipork AND" _
             & " attivit.at_anno = assris.as_anno AND" _
             & " attivit.at_serie = assris.as_serie AND" _
             & " attivit.at_numord = assris.as_numord AND" _
             & " attivit.at_riga = assris.as_riga AND" _
             & " attivit.at_fase = assris.as_fase" _
             & " WHERE assris.codditt = " & CStrSQL(strDitta) _
             & " AND as_tipork = 'H'" & _
             " AND as_anno = " & nAnno & _
             " AND as_serie = " & CStrSQL(strSerie) _
             & " AND as_numord = " & lNumord _
             & " AND as_riga = " & lRiga _
             & " AND as_fase = " & nFase _
             & " AND at_flevas = 'C'"


      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' All open rows on one barcode, for every operator and whether or not they belong to a group.
  ''' </summary>
  Public Overridable Function AvviaLavorazioniMultipleGetAvlavp2(ByVal strDitta As String, ByVal strBarcode As String, ByRef ds As DataSet) As Boolean

    Dim sSQL As String = ""

    Try

      sSQL = "SELECT *" _
             & " FROM avlavp" _
             & " WHERE codditt = " & CStrSQL(strDitta) _
             & " AND lce_stato = 'A' AND lce_barcode = " & CStrSQL(strBarcode)

      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Reads the whole attivit row of one phase. When dbConn is given the read goes through that
  ''' connection, so it runs inside the caller's open transaction, as CompletaRigaMultipla needs.
  ''' </summary>
  Public Overridable Function CalcolaTempoPrevistoGetAttivit(ByVal strDitta As String, ByVal strTipo As String, _
         ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, _
         ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean

    Dim sSQL As String = ""

    Try


      sSQL = "SELECT attivit.* FROM attivit " _
           & " WHERE codditt = " & CStrSQL(strDitta) & _
           " AND at_tipork = " & CStrSQL(strTipo) & _
           " AND at_anno = " & nAnno & _
           " AND at_serie = " & CStrSQL(strSerie) & _
           " AND at_numord = " & lNumord & _
           " AND at_riga = " & lRiga & _
           " AND at_fase = " & nFase

      If dbConn Is Nothing Then
        ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)
      Else
        ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, dbConn)
      End If

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Returns quantity, time, start and state of the other progress rows on the same phase in states
  ''' 'C', 'S' or 'A', excluding row lProgr itself. CalcolaTempoPrevisto uses this to subtract work
  ''' already done or in progress.
  ''' </summary>
  Public Overridable Function CalcolaTempoPrevisto2(ByVal strDitta As String, ByVal strTipo As String, _
         ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, _
         ByVal lProgr As Integer, ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean

    Dim sSQL As String = ""

    Try


      sSQL = "SELECT lce_qtaes, lce_tempese, lce_start, lce_stato" & _
        " FROM avlavp" & _
        " WHERE codditt = " & CStrSQL(strDitta) & _
        " AND lce_ortipo = " & CStrSQL(strTipo) & _
        " AND lce_oranno = " & nAnno & _
        " AND lce_orserie = " & CStrSQL(strSerie) & _
        " AND lce_ornum = " & lNumord & _
        " AND lce_orriga = " & lRiga & _
        " AND lce_orfase = " & nFase & _
        " AND (lce_stato = 'C' OR " & _
              "lce_stato = 'S' OR " & _
              "lce_stato = 'A') " & _
        " AND lce_progr <> " & lProgr

      If dbConn Is Nothing Then
        ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)
      Else
        ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, dbConn)
      End If

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' TOP 1 child of the group headed by lProgr. The lce_progrgrup &lt;&gt; 0 condition keeps a zero
  ''' lProgr from matching every row that is not in a group.
  ''' </summary>
  Public Overridable Function CheckCentro2(ByVal strDitta As String, ByVal lProgr As Integer, ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT top 1 * FROM avlavp WHERE codditt = " & CStrSQL(strDitta) _
               & " AND lce_progrgrup <> 0 AND lce_progrgrup = " & lProgr

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Short form, which does not include suspended rows.
  ''' </summary>
  Public Overridable Function CheckCodcopeSupp(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal stredCodcopeSupp As String, _
    ByRef ds As DataSet) As Boolean

    Try
      Return Me.CheckCodcopeSupp(strDitta, stredIdRiga, stredCodcopeSupp, ds, False)
    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Looks for rows on a barcode owned by the support operator where lce_codcopesup equals
  ''' lce_codcope, meaning the operator is recorded as their own support. bAnchesospese widens the
  ''' match from open ('A') rows to suspended ('S') rows as well.
  ''' </summary>
  Public Overridable Function CheckCodcopeSupp(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal stredCodcopeSupp As String, _
    ByRef ds As DataSet, ByVal bAnchesospese As Boolean) As Boolean
    Dim strSQL As String = ""
    Dim strSelSosp As String = ""

    Try

      Dim tmpObj As Object = Nothing
      Dim tmpArrayList As New ArrayList(New Object() {strDitta, stredIdRiga, stredCodcopeSupp, ds, bAnchesospese})
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, tmpArrayList, tmpObj) Then
        ' A custom handler returns its DataSet through position 3 of the argument list, which is
        ' copied back into ds.
        ds = CType(tmpArrayList(3), DataSet)
        Return CBool(tmpObj)
      End If

      If bAnchesospese Then
        strSelSosp = " AND (lce_stato = 'A' Or lce_stato = 'S')"
      Else
        strSelSosp = " AND lce_stato = 'A' "
      End If


      strSQL = " SELECT * from avlavp " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_barcode = " & CStrSQL(stredIdRiga) & _
               " AND lce_codcope = " & NTSCInt(stredCodcopeSupp) & _
               " AND lce_codcopesup = lce_codcope " & strSelSosp


      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)
      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function


  Public Overridable Function CheckIdriga(ByVal strDitta As String, ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean

    Try
      Return Me.CheckIdriga(strDitta, stredCodcope, ds, False)
    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Groups open, ungrouped rows by barcode with a count (NREC) and the lowest lce_descope and
  ''' lce_codcope. Normally this covers only stredCodcope's rows; with bNoPiuAttivitaSuStessoIdRiga
  ''' set, the operator filter is dropped so every operator's open rows are counted.
  ''' </summary>
  Public Overridable Function CheckIdriga(ByVal strDitta As String, ByVal stredCodcope As String, ByRef ds As DataSet, _
    ByVal bNoPiuAttivitaSuStessoIdRiga As Boolean) As Boolean
    Dim strSQL As String = ""

    Try

      Dim tmpObj As Object = Nothing
      Dim tmpArrayList As New ArrayList(New Object() {strDitta, stredCodcope, ds, bNoPiuAttivitaSuStessoIdRiga})
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, tmpArrayList, tmpObj) Then
        ds = CType(tmpArrayList(2), DataSet)
        Return CBool(tmpObj)
      End If

      strSQL = "SELECT lce_barcode, COUNT(lce_barcode) AS NREC, MIN(lce_descope) AS utente, MIN(lce_codcope) AS operat" & _
               " FROM avlavp" & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_stato = 'A' AND lce_progrgrup = 0" & _
               IIf(Not bNoPiuAttivitaSuStessoIdRiga, " AND lce_codcope = " & NTSCInt(stredCodcope), "").ToString & _
               " GROUP BY lce_barcode"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)
      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Operator and support operator of the open, ungrouped rows on a barcode, used to tell who is
  ''' working on it.
  ''' </summary>
  Public Overridable Function CheckIdriga2(ByVal strDitta As String, ByVal strBarcode As String, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""

    Try

      sSQL = "SELECT lce_codcope, lce_codcopesup" & _
             " FROM avlavp" & _
             " WHERE lce_barcode = " & CStrSQL(strBarcode) & " AND lce_stato = 'A' AND  lce_progrgrup = 0 AND codditt = " & CStrSQL(strDitta)

      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' TOP 1 open row on a barcode belonging to any operator other than stredCodcope. A non-empty
  ''' table means someone else is working on it.
  ''' </summary>
  Public Overridable Function CheckIdriga3(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT top 1 * FROM avlavp" _
               & " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_barcode = " & CStrSQL(stredIdRiga) _
               & " AND lce_stato = 'A' AND lce_codcope <> " & NTSCInt(stredCodcope)

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Like CheckIdriga3 but suspended ('S') rows count too, so a paused job by another operator is
  ''' also reported.
  ''' </summary>
  Public Overridable Function VerificaLavorazioneSuAltroOperatore(ByVal strDitta As String, ByVal stredIdRiga As String, _
 ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT TOP 1 * FROM avlavp " _
               & " WHERE codditt = " & CStrSQL(strDitta) _
               & "   AND lce_barcode = " & CStrSQL(stredIdRiga) _
               & "   AND lce_stato IN ('A', 'S') " _
               & "   AND lce_codcope <> " & NTSCInt(stredCodcope)

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Returns the answer directly: True when stredCodcope has an open or suspended row on the
  ''' barcode. TOP 1 1 fetches a constant, so only the presence of a row matters.
  ''' </summary>
  Public Overridable Function VerificaLavorazioneMiaInCorso(ByVal strDitta As String, ByVal stredIdRiga As String, _
 ByVal stredCodcope As String) As Boolean

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT TOP 1 1 FROM avlavp " _
               & " WHERE codditt = " & CStrSQL(strDitta) _
               & "   AND lce_barcode = " & CStrSQL(stredIdRiga) _
               & "   AND lce_stato IN ('A', 'S') " _
               & "   AND lce_codcope = " & NTSCInt(stredCodcope)

      Return Me.OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing).Rows.Count > 0

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function


  ' /// <summary>
  ' /// Funzione che esegue le query per l'avanzamento produzione.
  ' /// </summary>
  ' /// <param name="strDitta">Codditt della ditta</param>
  ' /// <param name="dTempo">Tempo eseguito uguale al Tempo di lavorazione</param>
  ' /// <param name="strFlevas">Se ha la faccia verde (S)</param>
  ' /// <param name="stredQtaBuona">QtaBuona</param>
  ' /// <param name="stredQtaTotale">QtaTotale</param>
  ' /// <param name="stredQtaScartata">QtaScartate</param>
  ' /// <param name="dTempesees">Tempo speso tra start e stop</param>
  ' /// <param name="strSerie">Che serie è la lavorazione</param>
  ' /// <param name="bopAzione1">Azione si o no</param>
  ' /// <param name="stredNote">Note</param>
  ' /// <param name="dQtaResidua">Quantià Residua</param>
  ' /// <param name="bckModicaMat">Dove modificato Materiale</param>
  ' /// <param name="strcbCausSospSelectedIndex">Causale sospensione</param>
  ' /// <param name="lProgr">Lprogr di AVLAVP</param>
  ' /// <param name="bopAzione2">Azione si o no</param>
  ' /// <param name="dTempoPrevisto">Tempo Previsto</param>
  ' /// <param name="dtStart">Quando è partita la lavorazione</param>
  ' /// <param name="nAnno">Anno lavorazione</param>
  ' /// <param name="lNumord">NumOrd lavorazione</param>
  ' /// <param name="lRiga">Riga lavorazione</param>
  ' /// <param name="nFase">Fase lavorazione</param>
  ' /// <param name="btmTimer">Se in Timer Mode</param>
  ' /// <param name="nTolleranza">Tolleranza se presente</param>
  ' /// <returns>True se non va in errore</returns>
  Public Overridable Function CompletaRiga(ByVal strDitta As String, ByVal dTempo As Decimal, _
         ByVal strFlevas As String, ByVal stredQtaBuona As String, ByVal stredQtaTotale As String, _
         ByVal stredQtaScartata As String, ByVal dTempesees As Decimal, ByVal strSerie As String, _
         ByVal bopAzione1 As Boolean, ByVal stredNote As String, ByVal dQtaResidua As Decimal, _
         ByVal bckModicaMat As Boolean, ByVal strcbCausSospSelectedIndex As String, ByVal lProgr As Integer, _
         ByVal bopAzione2 As Boolean, ByRef dTempoPrevisto As Decimal, ByRef dtStart As Date, _
         ByVal nAnno As Integer, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, _
         ByVal btmTimer As Boolean, ByVal nTolleranza As Integer) As Boolean

    ' CompletaRiga owns the connection and transaction: ApriDB opens the connection and ApriTrans
    ' starts the transaction, and every statement below, including those of CompletaRigaMultipla,
    ' goes through dbConn so the close and the group split commit or roll back together.
    Dim dbConn As DbConnection = Nothing
    Dim strSQL As String = ""

    Try


      dbConn = Me.ApriDB(DBTIPO.DBAZI)
      Me.ApriTrans(dbConn)

      'SOLO SE MI TROVO NELLE LAVORAZIONI DI DIBA
      strSQL = "UPDATE avlavp SET " & _
               "lce_stop = " & CDataOraSQL(Now) & ", " & _
               "lce_tempese = " & CDblSQL(dTempo) & ", " & _
               "lce_flevas = " & CStrSQL(strFlevas) & ", " & _
               "lce_qtaesdav = " & CDblSQL(NTSCDec(stredQtaBuona)) & ", " & _
               "lce_qtaes = " & CDblSQL(NTSCDec(stredQtaTotale)) & ", " & _
               "lce_qtascart = " & CDblSQL(NTSCDec(stredQtaScartata)) & ", " & _
               "lce_tempesees = " & CDblSQL(NTSCDec(dTempesees)) & ", " & _
               "lce_stato = '" & NTSCStr(IIf(strSerie = "Z", "V", NTSCStr(IIf(bopAzione1, "S", "C")))) & "', " & _
               "lce_note = " & CStrSQL(stredNote) & ", " & _
               " lce_qtaresi = " & CDblSQL(dQtaResidua) & ", " & _
               " lce_modmat = '" & NTSCStr(IIf(bckModicaMat, "S", "N")) & "', " & _
               "lce_causosp = " & NTSCInt(strcbCausSospSelectedIndex) & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_progr = " & lProgr

      ' The UPDATE above sets lce_stato 'V' for series "Z" whatever bopAzione1 holds, else 'S'
      ' when bopAzione1 is set and 'C' otherwise. It also stores the residual, the material flag
      ' as 'S'/'N' and the suspension cause converted with NTSCInt.
      Me.Execute(strSQL, DBTIPO.DBAZI, dbConn)

      ' Only with bopAzione2 are the group's other rows completed in the same transaction.
      ' Otherwise the Finally block ends the still-open transaction through ChiudiTrans.
      If bopAzione2 Then

        If Me.CompletaRigaMultipla(strDitta, dTempo, dTempoPrevisto, _
                                    dtStart, dbConn, lProgr, stredNote, _
                                    strcbCausSospSelectedIndex, nAnno, strSerie, lNumord, lRiga, nFase, _
                                    btmTimer, nTolleranza) Then
          ' Success ends the transaction with ChiudiTrans and closes the connection. A False
          ' result from CompletaRigaMultipla rolls back, so the main row's update is undone as
          ' well.
          Me.ChiudiTrans()
          dbConn.Close()
        Else
          If Me.IsInTrans Then
            Me.AnnullaTrans()
          End If
          dbConn.Close()
          Return False
        End If

      End If

      Return True

    Catch objEx As Exception
      ' On an exception the transaction is rolled back first, so the Finally block finds no
      ' transaction left to close, and the error is rethrown with the last SQL built.
      If Me.IsInTrans Then
        Me.AnnullaTrans()
      End If
      If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    Finally
      ' Finally runs on every path: it ends any transaction still open and closes the connection
      ' if it is still open.
      If Me.IsInTrans Then Me.ChiudiTrans()
      If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Loads the children of group lProgr. The dbConn branch lets CompletaRigaMultipla read them
  ''' inside CompletaRiga's transaction.
  ''' </summary>
  Public Overridable Function CompletaRigaMultiplaGetAvlavp(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dbConn As DbConnection, ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try


      strSQL = "SELECT * FROM avlavp" _
               & " WHERE codditt = " & CStrSQL(strDitta) _
               & " AND lce_progrgrup <> 0" _
               & " AND lce_progrgrup = " & lProgr

      If dbConn Is Nothing Then
        ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Else
        ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, dbConn)
      End If


      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Other open ('A') rows on the same 'H' order line, across all phases, excluding row lProgr. A
  ''' non-empty table means the line still has work in progress.
  ''' </summary>
  Public Overridable Function TestVersabileEx(ByVal strDitta As String, ByVal nanno1 As Integer, ByVal strSerie1 As String, _
                                              ByVal lNumord1 As Integer, ByVal lRiga1 As Integer, ByVal lProgr As Integer, _
                                              ByRef ds As DataSet) As Boolean

    Dim strSQL As String = ""

    Try


      strSQL = "SELECT * FROM avlavp" _
               & " WHERE codditt = " & CStrSQL(strDitta) _
               & " AND  lce_stato = 'A'" _
               & " AND  lce_ortipo = 'H'" _
               & " AND  lce_oranno = " & nanno1 _
               & " AND  lce_orserie = " & CStrSQL(strSerie1) _
               & " AND  lce_ornum = " & lNumord1 _
               & " AND  lce_orriga = " & lRiga1 _
               & " AND  lce_progr <> " & lProgr

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' TOP 1 child of group strProgr that is neither closed ('C') nor in state 'V', meaning the group
  ''' still has live members.
  ''' </summary>
  Public Overridable Function CambiaSupportoGetAvlavp(ByVal strDitta As String, ByVal strProgr As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try


      strSQL = "SELECT top 1 * FROM avlavp" _
               & " WHERE codditt = " & CStrSQL(strDitta) _
               & " AND lce_progrgrup = " & NTSCInt(strProgr) _
               & " AND lce_stato <> 'C' AND lce_stato <> 'V'"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Row strProgr itself, unless it is in state 'V' or 'S'. The key is formatted with CDblSQL here,
  ''' not NTSCInt as elsewhere.
  ''' </summary>
  Public Overridable Function CambiaSupportoGetAvlavp2(ByVal strDitta As String, ByVal strProgr As String, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""

    Try

      sSQL = "SELECT *" & _
             " FROM avlavp" & _
             " WHERE codditt = " & CStrSQL(strDitta) & _
             " AND lce_progr = " & CDblSQL(strProgr) & _
             " AND lce_stato <> 'V' AND lce_stato <> 'S'"

      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Sets the support operator of a single row, keyed by lce_progr converted with NTSCInt.
  ''' </summary>
  Public Overridable Function CambiaSupportoExecute(ByVal strDitta As String, ByVal strProgr As String, ByVal strCodcope As String) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "UPDATE avlavp SET " & _
               "lce_codcopesup = " & NTSCInt(strCodcope) & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_progr = " & NTSCInt(strProgr)


      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ' /// <summary>
  ' /// Permette di completare tutte le lavorazioni compresse dentro ad un multiplo se ne stop esplicito
  ' /// </summary>
  ' /// <param name="strDitta">Ditta della lavorazione</param>
  ' /// <param name="dTempoDaRip">Tempo ripartito</param>
  ' /// <param name="dTempoPrevisto">Tempo Previsto</param>
  ' /// <param name="dtStart">Quando è partita la lavorazione</param>
  ' /// <param name="dbConn">Connessione</param>
  ' /// <param name="lProgr">Lprogr lavorazione</param>
  ' /// <param name="stredNote">Note</param>
  ' /// <param name="strcbCausSospSelectedIndex">Causale Sospensione</param>
  ' /// <returns>True se non va in errore</returns>
  Public Overridable Function CompletaRigaMultipla(ByVal strDitta As String, ByVal dTempoDaRip As Decimal, _
         ByVal dTempoPrevisto As Decimal, ByVal dtStart As Date, ByRef dbConn As DbConnection, ByVal lProgr As Integer, _
         ByVal stredNote As String, ByVal strcbCausSospSelectedIndex As String, ByVal nAnno As Integer, _
         ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, _
         ByVal btmTimer As Boolean, ByVal nTolleranza As Integer) As Boolean


    ' Splits the time recorded on main row lProgr across the group children, in proportion to each
    ' row's weight. The main row's weight is dTempoPrevisto and each child's comes from
    ' CalcolaTempoPrevistoOrd. It then chains the children's start and stop times one after
    ' another from dtStart and closes them. Every statement runs on dbConn, inside the caller's
    ' transaction.
    Dim ds As DataSet = Nothing
    Dim dt As DataSet = Nothing
    Dim dTempoEffettivo As Decimal
    Dim dTempoEseguito As Decimal()
    Dim dTempoDaRip60 As Decimal
    Dim dTempoRestante As Decimal
    Dim dTempoDaRipNew As Decimal
    Dim dDisimpegnoTotale As Decimal
    Dim tTimeStart As Date
    Dim tTimeStop As Date
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim lNumProx As Integer
    Dim strFieldsAvlavp As String = "codditt, lce_progr, lce_tipork, lce_anno, lce_serie, lce_numdoc," & _
                                    " lce_riga, lce_rigaa, lce_barcode, lce_ortipo, lce_oranno, lce_orserie," & _
                                    " lce_ornum, lce_orriga, lce_orfase, lce_codart, lce_codlavo, lce_flattrezz," & _
                                    " lce_start, lce_stop, lce_tempese, lce_tempesees, lce_flevas, lce_codcent," & _
                                    " lce_qtaesdav, lce_qtaes, lce_qtascart, lce_commeca, lce_subcommeca, lce_note," & _
                                    " lce_unlav, lce_codcope, lce_stato, lce_flfinale, lce_desart, lce_deslavo," & _
                                    " lce_descomm, lce_descope, lce_descent, lce_qtavers, lce_tempvers, lce_dessubc," & _
                                    " lce_ump, lce_qtaresi, lce_modmat, lce_causosp, lce_codcopesup, lce_progrgrup "
    Dim strSQL As String = ""

    Try

      ' A False result from the reading step is passed straight back, so CompletaRiga rolls back.
      If Me.CompletaRigaMultiplaGetAvlavp(strDitta, lProgr, dbConn, ds) = False Then
        Return False
      End If

      ' A group with no children leaves nothing to split and counts as success.
      If ds.Tables("AVLAVP").Rows.Count = 0 Then
        Return True
      End If

      ' The time to split and every weight go through ConvOra60Ora100 before the proportion, and
      ' each share goes back through ConvOra100Ora60 afterwards.
      dTempoDaRip60 = ConvOra60Ora100(dTempoDaRip, Me.oApp.NDecSuTempiDiba) 'TempoDaRip
      dTempoEffettivo = 0
      'mettendo sull'array il record che stai facendo ti ricavi il tempo eseguito e tutto lo metti sull'array
      ReDim dTempoEseguito(ds.Tables("AVLAVP").Rows.Count + 1)
      j = 1
      ' dTempoEseguito has indexes 0 to Count+1: index 1 holds the main row's weight and indexes 2
      ' onward the children in ds order, with index 0 unused. dTempoEffettivo is the sum of all
      ' the weights.
      dTempoEseguito(j) = ConvOra60Ora100(dTempoPrevisto, Me.oApp.NDecSuTempiDiba) 'dtPrev
      dTempoEffettivo = dTempoEffettivo + dTempoEseguito(j)
      For i = 0 To ds.Tables("AVLAVP").Rows.Count - 1
        With ds.Tables("AVLAVP").Rows(i)
          j = j + 1
          ' Each child's weight is its phase's planned time from CalcolaTempoPrevistoOrd, setup or
          ' execution time depending on its lce_flattrezz. With btmTimer False that method returns
          ' 0, so every weight except the main row's is 0.
          dTempoRestante = Me.CalcolaTempoPrevistoOrd(NTSCInt(.Item("lce_progr")), "H", _
                                                   NTSCInt(.Item("lce_oranno")), NTSCStr(.Item("lce_orserie")), _
                                                   NTSCInt(.Item("lce_ornum")), NTSCInt(.Item("lce_orriga")), _
                                                   NTSCInt(.Item("lce_orfase")), NTSCStr(.Item("lce_flattrezz")), _
                                                   btmTimer, nTolleranza, strDitta, dbConn)
          dTempoEseguito(j) = ConvOra60Ora100(dTempoRestante, Me.oApp.NDecSuTempiDiba) 'dtPrev
          dTempoEffettivo = dTempoEffettivo + dTempoEseguito(j)
        End With
      Next

      'prima riga
      j = 1 'cioè il primo che ho fatto ora
      tTimeStart = dtStart
      ' With a zero total weight, no share can be computed and the main row keeps the stop and
      ' time CompletaRiga gave it, so the children start from dtStart.
      If dTempoEffettivo <> 0 Then
        ' Share = total × weight / total weight. For example, 3 to split with weights 1, 1 and 1
        ' gives 1 per row before ArrDbl and ConvOra100Ora60.
        dTempoDaRipNew = ArrDbl((dTempoDaRip60 / dTempoEffettivo) * dTempoEseguito(j), 4)
        dTempoDaRipNew = ConvOra100Ora60(dTempoDaRipNew)

        ' A zero share is raised to 0.0001, so no row is given a zero time.
        If dTempoDaRipNew = 0 Then dTempoDaRipNew = NTSCDec(0.0001)

        dTempoRestante = ConvertiTempoinSecondi(dTempoDaRipNew) 'secondi

        ' The main row keeps its start and gets dtStart plus its share as stop, and that stop
        ' becomes the next row's start.
        tTimeStop = DateAdd("s", CType(dTempoRestante, Double), dtStart) 'parte dal l'inizio se l'avanzamento a singolo
        tTimeStart = tTimeStop

        strSQL = "UPDATE avlavp " & _
                 " SET lce_stop = " & CDataOraSQL(tTimeStop) & _
                 ", lce_tempese = " & CDblSQL(dTempoDaRipNew) & _
                 "  WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND lce_progr = " & lProgr


        'per la prima ho messo il tempo reale dell'avanzamento quindi non ho bisogno di riempire il campo lce_start 

        Me.Execute(strSQL, DBTIPO.DBAZI, dbConn)
      End If


      ' The second pass walks the children in the same order as the first, so j lines up with the
      ' weights stored at indexes 2 onward.
      For i = 0 To ds.Tables("AVLAVP").Rows.Count - 1

        With ds.Tables("AVLAVP").Rows(i)


          j = j + 1

          ' When the total weight is 0, dTempoDaRipNew keeps the value of the previous row,
          ' starting from 0 and thus 0.0001.
          If dTempoEffettivo <> 0 Then
            'formula da fare per ogni avlavp trovato
            dTempoDaRipNew = ArrDbl((dTempoDaRip60 / dTempoEffettivo) * dTempoEseguito(j), 4)
            dTempoDaRipNew = ConvOra100Ora60(dTempoDaRipNew)
          End If

          If dTempoDaRipNew = 0 Then dTempoDaRipNew = NTSCDec(0.0001)

          dTempoRestante = ConvertiTempoinSecondi(dTempoDaRipNew) 'secondi

          ' Each child runs from the previous stop for its share of seconds, so the rows sit back
          ' to back: with shares of 1 each, the children follow the main row in consecutive
          ' intervals.
          tTimeStop = DateAdd("s", CType(dTempoRestante, Double), tTimeStart)

          'Calcola il disimpegno
          dDisimpegnoTotale = Me.CalcolaDisimpegno(NTSCInt(.Item("lce_oranno")), NTSCStr(.Item("lce_orserie")), _
                                                   NTSCInt(.Item("lce_ornum")), NTSCInt(.Item("lce_orriga")), _
                                                   NTSCInt(.Item("lce_orfase")), NTSCDec(.Item("lce_qtaes")), _
                                                   NTSCStr(.Item("lce_flattrezz")), strDitta, dbConn)

          ' Each child is closed as 'V' for series "Z" or 'C' otherwise. The UPDATE also sets
          ' lce_flevas 'S', residual 0, material flag 'N', the caller's note and cause,
          ' lce_tempesees from CalcolaDisimpegno, and lce_progrgrup 0, which takes the row out of
          ' the group.
          strSQL = "UPDATE avlavp SET " & _
                   "lce_stop = " & CDataOraSQL(tTimeStop) & ", " & _
                   "lce_start = " & CDataOraSQL(tTimeStart) & ", " & _
                   "lce_tempese = " & CDblSQL(dTempoDaRipNew) & ", " & _
                   "lce_tempesees = " & CDblSQL(NTSCDec(dDisimpegnoTotale)) & ", " & _
                   "lce_stato = '" & NTSCStr(IIf(NTSCStr(.Item("lce_orserie")) = "Z", "V", "C")) & "', " & _
                   "lce_note = " & CStrSQL(stredNote) & ", " & _
                   " lce_flevas = 'S', " & _
                   " lce_qtaresi = 0, " & _
                   " lce_modmat = 'N'," & _
                   " lce_progrgrup = 0, " & _
                   " lce_causosp = " & NTSCInt(strcbCausSospSelectedIndex) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND lce_progr = " & NTSCStr(.Item("lce_progr"))

          Me.Execute(strSQL, DBTIPO.DBAZI, dbConn)

          tTimeStart = tTimeStop

        End With

      Next


      'A questo punto ho dovrò richiamare tutti gli avlavp che stanno in stato S, completare con il tempo cioè DAtaFINE = Datastart + tempo Ripartito
      strSQL = "SELECT * FROM avlavp WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_progr <> " & lProgr & _
               " AND lce_progrgrup = 0 AND lce_ortipo = 'H'" & _
               " AND lce_oranno = " & nAnno & _
               " AND lce_orserie = " & CStrSQL(strSerie) & _
               " AND lce_ornum = " & lNumord & _
               " AND lce_orriga = " & lRiga & _
               " AND lce_orfase = " & nFase & _
               " AND lce_stato = 'S'"

      ' Reads the suspended ('S'), ungrouped rows on the same 'H' phase other than the main row,
      ' through dbConn so the child updates above are visible.
      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, dbConn)

      ' For each suspended row, its own recorded lce_tempese is split with the same weights: index
      ' 1 sizes the suspended row itself and indexes 2 onward size new rows copied from each
      ' child.
      j = 0
      For k = 0 To dt.Tables("AVLAVP").Rows.Count - 1
        j = 1
        ' The amount to split is now the suspended row's own lce_tempese, converted, replacing the
        ' main row's time.
        dTempoDaRip60 = ConvOra60Ora100(NTSCDec(dt.Tables("AVLAVP").Rows(k).Item("lce_tempese")), Me.oApp.NDecSuTempiDiba)
        If dTempoEffettivo <> 0 Then
          dTempoDaRipNew = ArrDbl((dTempoDaRip60 / dTempoEffettivo) * dTempoEseguito(j), 4)
          dTempoDaRipNew = ConvOra100Ora60(dTempoDaRipNew)
        End If

        If dTempoDaRipNew = 0 Then dTempoDaRipNew = NTSCDec(0.0001)

        dTempoRestante = ConvertiTempoinSecondi(dTempoDaRipNew) 'secondi

        ' The suspended row's stop is its LCE_START, passed as text, plus its share. Its quantity
        ' is then zeroed, and the copies that follow start at that stop.
        tTimeStop = DateAdd("s", CType(dTempoRestante, Double), NTSCStr(dt.Tables("AVLAVP").Rows(k).Item("LCE_START")))
        tTimeStart = tTimeStop

        'l'inizio e la fine all'interno sono uguali al tTimeStart

        strSQL = "UPDATE avlavp " & _
                 " SET lce_stop = " & CDataOraSQL(tTimeStop) & _
                 ", lce_tempese = " & CDblSQL(dTempoDaRipNew) & _
                 ",  lce_qtaes = 0 " & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND lce_progr = " & NTSCStr(dt.Tables("AVLAVP").Rows(k).Item("lce_progr"))
        Me.Execute(strSQL, DBTIPO.DBAZI, dbConn)

        'Inserisco ulteriori avanzamenti
        For i = 0 To ds.Tables("AVLAVP").Rows.Count - 1

          ' For each child, one new suspended row is added after the previous one, with the same
          ' proportion as in the first split.
          j = j + 1

          If dTempoEffettivo <> 0 Then
            'formula da fare
            dTempoDaRipNew = ArrDbl((dTempoDaRip60 / dTempoEffettivo) * dTempoEseguito(j), 4)
            dTempoDaRipNew = ConvOra100Ora60(dTempoDaRipNew)
          End If

          If dTempoDaRipNew = 0 Then dTempoDaRipNew = NTSCDec(0.0001)

          dTempoRestante = ConvertiTempoinSecondi(dTempoDaRipNew) 'secondi

          tTimeStop = DateAdd("s", CType(dTempoRestante, Double), tTimeStart)

          'preso il massimo numero di avlavp 
          lNumProx = Me.LegNuma(strDitta, "AV", "", 0, True, dbConn)
          ' A new lce_progr is read with LegNuma and registered with AggNuma on dbConn, so
          ' numbering is part of the same transaction.
          lNumProx = Me.AggNuma(strDitta, "AV", "", 0, lNumProx, False, True, "", dbConn)

          With ds.Tables("AVLAVP").Rows(i)

            ' INSERT…SELECT copies the child row, which by now is already updated, so
            ' lce_tempesees, note, cause and lce_progrgrup 0 come from the values just written.
            ' The copy gets the new progr, the chained start and stop, state 'S', lce_flevas 'C',
            ' zero quantities, "A.M." before the work description, and lce_qtaresi taken from the
            ' child's lce_qtaes.
            strSQL = "INSERT INTO avlavp (" & strFieldsAvlavp & ")" & _
             " SELECT codditt, " & lNumProx & ", lce_tipork, lce_anno, lce_serie, lce_numdoc, " & _
              "lce_riga, lce_rigaa, " & CStrSQL(NTSCStr(.Item("lce_barcode"))) & ", lce_ortipo, " & _
              NTSCStr(.Item("lce_oranno")) & ", " & CStrSQL(NTSCStr(.Item("lce_orserie"))) & ", " & NTSCStr(.Item("lce_ornum")) & ", " & NTSCStr(.Item("lce_orriga")) & ", " & NTSCStr(.Item("lce_orfase")) & ", " & _
              CStrSQL(NTSCStr(.Item("lce_codart"))) & ", " & NTSCStr(.Item("lce_codlavo")) & ", " & CStrSQL(NTSCStr(.Item("lce_flattrezz"))) & ", " & CDataOraSQL(tTimeStart) & ", " & CDataOraSQL(tTimeStop) & ", " & _
              CDblSQL(dTempoDaRipNew) & ", lce_tempesees, 'C', " & NTSCStr(.Item("lce_codcent")) & ", 0, 0, 0, " & _
              NTSCStr(.Item("lce_commeca")) & ", " & CStrSQL(NTSCStr(.Item("lce_subcommeca"))) & ", lce_note, " & NTSCStr(.Item("lce_unlav")) & _
              ", lce_codcope, 'S', " & CStrSQL(NTSCStr(.Item("lce_flfinale"))) & ", " & CStrSQL(NTSCStr(.Item("lce_desart"))) & ", " & _
              CStrSQL("A.M." & NTSCStr(.Item("lce_deslavo"))) & ", " & CStrSQL(.Item("lce_descomm")) & ", " & CStrSQL(NTSCStr(.Item("lce_descope"))) & ", " & CStrSQL(NTSCStr(.Item("lce_descent"))) & ", lce_qtavers, lce_tempvers, " & CStrSQL(.Item("lce_dessubc")) & ", " & _
              CStrSQL(NTSCStr(.Item("lce_ump"))) & ", " & _
              "lce_qtaes, lce_modmat, lce_causosp, lce_codcopesup, lce_progrgrup " & _
              " FROM avlavp" & _
              " WHERE codditt = " & CStrSQL(strDitta) & _
              " AND lce_progr = " & NTSCStr(.Item("lce_progr"))

          End With

          Me.Execute(strSQL, DBTIPO.DBAZI, dbConn)

          ' The next copy starts where this one stopped. tTimeStart is reset from each suspended
          ' row's own start on the next outer pass.
          tTimeStart = tTimeStop

        Next

      Next

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ' /// <summary>
  ' /// Funzione per il calcolo del tempo previsto, ma solo il pezzo di disimpegno.
  ' /// </summary>
  ' /// <param name="nAnnoOr">Anno movord</param>
  ' /// <param name="strSerieOr">Serie movord</param>
  ' /// <param name="lNumOr">NumOrd movord</param>
  ' /// <param name="lRigaOr">Riga movord</param>
  ' /// <param name="nFaseOr">Fase movord</param>
  ' /// <param name="dQtaEvasa">QtaEvasa</param>
  ' /// <param name="strAttrezzaggio">Flag Attrezzaggio</param>
  ' /// <param name="dbConn">Connessione con DB</param>
  ' /// <returns>Quanto va disimpegnato la lavorazione</returns>
  Public Overridable Function CalcolaDisimpegno(ByVal nAnnoOr As Integer, ByVal strSerieOr As String, _
                                                ByVal lNumOr As Integer, _
                                                ByVal lRigaOr As Integer, _
                                                ByVal nFaseOr As Integer, _
                                                ByVal dQtaEvasa As Decimal, _
                                                ByVal strAttrezzaggio As String, _
                                                ByVal strDitta As String, _
                                                Optional ByRef dbConn As DbConnection = Nothing) As Decimal


    ' Returns how much planned time the evasa quantity uses up: phase time (setup if
    ' strAttrezzaggio is "S", else execution) × dQtaEvasa ÷ at_qtapr, converted through
    ' ConvOra60Ora100 and back with ConvOra100Ora60.
    Dim ds As DataSet = Nothing
    Dim dDisimpegno As Decimal
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT at_tempattpr, at_tempesepr, at_qtapr" & _
               " FROM attivit " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND at_tipork = 'H'" & _
               " AND at_anno = " & nAnnoOr & _
               " AND at_serie = " & CStrSQL(strSerieOr) & _
               " AND at_numord = " & lNumOr & _
               " AND at_riga = " & lRigaOr & _
               " AND at_fase = " & nFaseOr


      If dbConn Is Nothing Then
        ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)
      Else
        ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, dbConn)
      End If

      ' A phase that cannot be found uses up nothing.
      If ds.Tables("ATTIVIT").Rows.Count = 0 Then
        Return 0
      End If

      If strAttrezzaggio = "S" Then
        dDisimpegno = ConvOra60Ora100(NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_tempattpr")), Me.oApp.NDecSuTempiDiba)
      Else
        dDisimpegno = ConvOra60Ora100(NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_tempesepr")), Me.oApp.NDecSuTempiDiba)
      End If

      ' For example, a converted phase time of 2, at_qtapr 100 and dQtaEvasa 25 give 0.5, rounded
      ' to 4 decimals. A zero at_qtapr makes the Decimal division throw, and the error is rethrown
      ' as NTSException.
      dDisimpegno = Math.Round((dDisimpegno / NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtapr"))) * dQtaEvasa, 4)
      dDisimpegno = ConvOra100Ora60(dDisimpegno)

      ' Negative results are clamped to 0.
      If dDisimpegno < 0 Then dDisimpegno = 0

      Return dDisimpegno

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ' /// <summary>
  ' /// Funzione per il calcolo del tempo previsto
  ' /// </summary>
  ' /// <param name="lProgr">LProgr dell'AVLAVP</param>
  ' /// <param name="strTipo">Tipo movord</param>
  ' /// <param name="nAnno">Anno movord</param>
  ' /// <param name="strSerie">Serie movord</param>
  ' /// <param name="lNumord">NumOrd movord</param>
  ' /// <param name="lRiga">Riga movord</param>
  ' /// <param name="nFase">Fase movord</param>
  ' /// <param name="strAttrezzaggio">Attrezzaggio</param>
  ' /// <param name="bAddTolleranza">Se aggiunge o no alla Tolleranza</param>
  ' /// <param name="btmTimer">Come sta facendo avanzamento</param>
  ' /// <param name="nTolleranza">Quanto di tolleranza</param>
  ' /// <param name="strDitta">Codditt</param>
  ' /// <param name="dbConn">Connessione con DB</param>
  ' /// <returns>Il tempo previsto</returns>
  Public Overridable Function CalcolaTempoPrevisto(ByVal lProgr As Integer, ByVal strTipo As String, ByVal nAnno As Integer, _
                                                   ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, _
                                                   ByVal nFase As Integer, ByVal strAttrezzaggio As String, ByVal bAddTolleranza As Boolean, _
                                                   ByVal btmTimer As Boolean, ByVal nTolleranza As Integer, ByVal strDitta As String, _
                                                   ByRef dbConn As DbConnection) As Decimal

    ' Estimates the time still needed on a phase: planned time × quantity still to do ÷ planned
    ' quantity, less suspended time already booked and hours elapsed on open rows, plus an
    ' optional tolerance percentage. Other rows are read through CalcolaTempoPrevisto2, which
    ' skips row lProgr.
    Dim dQtaAvan As Decimal
    Dim dtr As DataRow
    Dim ds As DataSet = Nothing
    Dim dQtaApplica As Decimal
    Dim dDisimpegnoApplica As Decimal
    Dim dTempoPrevistoApplica As Decimal
    Dim dTempoPrevisto As Decimal
    Dim dTempoPrev As Decimal
    Dim dSecondi As Decimal
    Dim i As Integer
    Dim strSQL As String = ""

    Try

      dTempoPrevisto = 0
      dQtaAvan = 0
      dTempoPrev = 0
      dTempoPrevistoApplica = 0

      ' Without timer mode the method leaves early and returns the Decimal default 0.
      If Not btmTimer Then Exit Function

      Me.CalcolaTempoPrevistoGetAttivit(strDitta, strTipo, nAnno, strSerie, lNumord, lRiga, nFase, ds, dbConn)

      ' Quantity to do starts as at_qtapr − at_qtaes, and the planned time is setup or execution
      ' depending on strAttrezzaggio. If the phase is missing, dQtaApplica stays 0 and the base
      ' estimate becomes 0.
      If ds.Tables("ATTIVIT").Rows.Count > 0 Then
        'Qta da Produrre
        dQtaAvan = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtapr")) - NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtaes"))
        dQtaApplica = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtapr"))

        'Tempo Previsto per la prossima fase
        If strAttrezzaggio = "S" Then
          dTempoPrevistoApplica = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_tempattpr"))
        Else
          dTempoPrevistoApplica = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_tempesepr"))
        End If

      End If

      ' ds is reassigned here, and from now on only its "AVLAVP" table is read.
      Me.CalcolaTempoPrevisto2(strDitta, strTipo, nAnno, strSerie, lNumord, lRiga, nFase, lProgr, ds, dbConn)

      For i = 0 To ds.Tables("AVLAVP").Rows.Count - 1

        dtr = ds.Tables("AVLAVP").Rows(i)

        ' Closed rows reduce the quantity still to do by their lce_qtaes.
        If NTSCStr(dtr.Item("lce_stato")) = "C" Then
          dQtaAvan = dQtaAvan - NTSCDec(dtr.Item("lce_qtaes"))
        End If

        ' Suspended rows add their converted lce_tempese to the time to subtract.
        If NTSCStr(dtr.Item("lce_stato")) = "S" Then
          dDisimpegnoApplica = dDisimpegnoApplica + ConvOra60Ora100(NTSCDec(dtr.Item("lce_tempese")), Me.oApp.NDecSuTempiDiba)
        End If

        If NTSCStr(dtr.Item("lce_stato")) = "A" Then
          ' Open rows add the hours since their start up to now; for example, 5400 seconds becomes
          ' 1.5.
          dSecondi = DateDiff("s", NTSCDate(dtr.Item("LCE_START")), NTSCDate(Now))
          dSecondi = dSecondi / 60 / 60
          If dSecondi <> 0 Then
            dTempoPrev = dTempoPrev + dSecondi
          End If
        End If

        dtr = Nothing

      Next

      If dQtaApplica <> 0 Then
        ' For example, planned time 10, planned quantity 100 and 60 still to do give 6.
        dTempoPrevisto = ArrDbl((dTempoPrevistoApplica / dQtaApplica) * dQtaAvan, 4)
      Else
        dTempoPrevisto = 0
      End If

      ' Continuing the example, subtracting 1 of suspended time and 0.5 elapsed leaves 4.5.
      dTempoPrevisto = dTempoPrevisto - dDisimpegnoApplica - dTempoPrev

      'aggiungiamo la tolleranza
      If Not nTolleranza = 0 And bAddTolleranza Then
        ' The tolerance applies only when bAddTolleranza is set and nTolleranza is non-zero; 10
        ' percent turns 4.5 into 4.95.
        dTempoPrevisto = ArrDbl(dTempoPrevisto + ((dTempoPrevisto * nTolleranza) / 100), 4)
      End If

      ' A negative estimate becomes 0. Otherwise the value goes through ConvOra100Ora60, which the
      ' zero branch skips.
      If dTempoPrevisto < 0 Then dTempoPrevisto = 0 Else dTempoPrevisto = ConvOra100Ora60(dTempoPrevisto)

      Return dTempoPrevisto

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ' /// <summary>
  ' /// Funzione per il calcolo del tempo previsto
  ' /// </summary>
  ' /// <param name="lProgr">LProgr dell'AVLAVP</param>
  ' /// <param name="strTipo">Tipo movord</param>
  ' /// <param name="nAnno">Anno movord</param>
  ' /// <param name="strSerie">Serie movord</param>
  ' /// <param name="lNumord">NumOrd movord</param>
  ' /// <param name="lRiga">Riga movord</param>
  ' /// <param name="nFase">Fase movord</param>
  ' /// <param name="strAttrezzaggio">Attrezzaggio</param>
  ' /// <param name="btmTimer">Come sta facendo avanzamento</param>
  ' /// <param name="nTolleranza">Quanto di tolleranza</param>
  ' /// <param name="strDitta">Codditt</param>
  ' /// <param name="dbConn">Connessione con DB</param>
  ' /// <returns>Il tempo previsto</returns>
  Public Overridable Function CalcolaTempoPrevistoOrd(ByVal lProgr As Integer, ByVal strTipo As String, ByVal nAnno As Integer, _
                                                      ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, _
                                                      ByVal nFase As Integer, ByVal strAttrezzaggio As String, _
                                                      ByVal btmTimer As Boolean, ByVal nTolleranza As Integer, ByVal strDitta As String, _
                                                      ByRef dbConn As DbConnection) As Decimal


    ' Simpler estimate used as a weight by CompletaRigaMultipla: just the phase's planned setup or
    ' execution time, taken whole without any quantity or elapsed-time adjustment.
    Dim dQtaAvan As Decimal
    Dim dTempoPrevisto As Decimal
    Dim dTempoPrevistoApplica As Decimal
    Dim dSecondi As Decimal
    Dim ds As DataSet = Nothing
    Dim strSQL As String = ""

    Try

      dTempoPrevisto = 0
      dSecondi = 0
      dTempoPrevistoApplica = 0

      ' With btmTimer False the method returns 0, which makes the row's weight 0 in
      ' CompletaRigaMultipla.
      If Not btmTimer Then Exit Function

      Me.CalcolaTempoPrevistoGetAttivit(strDitta, strTipo, nAnno, strSerie, lNumord, lRiga, nFase, ds, dbConn)

      If ds.Tables("ATTIVIT").Rows.Count > 0 Then
        'Qta da Produrre
        dQtaAvan = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtapr"))

        'Tempo Previsto per la prossima fase
        If strAttrezzaggio = "S" Then
          dTempoPrevistoApplica = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_tempattpr"))
        Else
          dTempoPrevistoApplica = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_tempesepr"))
        End If

      End If

      ' A missing phase leaves the planned time at 0, which passes through ConvOra100Ora60. Only a
      ' negative value is forced to 0.
      If dTempoPrevistoApplica < 0 Then dTempoPrevisto = 0 Else dTempoPrevisto = ConvOra100Ora60(dTempoPrevistoApplica)

      Return dTempoPrevisto

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Latest stop time among the closed ('C' or 'V') rows on a barcode: TOP 1 after ordering
  ''' lce_stop descending. RiassegnaOperaioSupportoExecute uses it as strLastStop.
  ''' </summary>
  Public Overridable Function RiassegnaOperaioSupportoGetAvlavp(ByVal strDitta As String, ByVal stredIdRiga As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT top 1 lce_stop FROM avlavp" _
             & " WHERE codditt = " & CStrSQL(strDitta) _
             & " AND lce_barcode = " & CStrSQL(stredIdRiga) _
             & " AND (lce_stato = 'C' OR lce_stato = 'V')" _
             & " ORDER BY lce_stop DESC"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  Public Overridable Function RiassegnaOperaioSupportoExecute(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByVal strLastStop As String) As Boolean
    Dim strSQL As String = ""

    Try

      'record con fine sospensione prima della chiusura della produzione (o del versato) la metto ugualmente dentro perchè deve
      'partecipare al conteggio dei tempi (fix #4254)
      strSQL = "UPDATE avlavp SET lce_codcopesup = lce_codcope " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_barcode = " & CStrSQL(stredIdRiga) & _
               " AND lce_stato = 'S'" & _
               " AND lce_codcope = " & NTSCInt(stredCodcope) & _
               " AND lce_stop > " & CDataOraSQL(strLastStop)

      ' Only suspended rows stopped after strLastStop are touched. This first pass sets each of
      ' stredCodcope's own rows to have itself as support.
      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      strSQL = "UPDATE avlavp SET " & _
               "lce_codcopesup = " & NTSCInt(stredCodcope) & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_barcode = " & CStrSQL(stredIdRiga) & _
               " AND lce_stato = 'S' AND lce_codcope <> " & NTSCInt(stredCodcope) & _
               " AND lce_stop > " & CDataOraSQL(strLastStop)

      ' The second pass covers the other operators' suspended rows in the same window. Together,
      ' the two updates leave every such row with lce_codcopesup equal to stredCodcope.
      Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Same joined read as ApriAttivit without the placeholder logic. The open-phase filter
  ''' (at_flevas 'C') is skipped only when bIdro is set and the series is "Z", so such phases are
  ''' found even when no longer open.
  ''' </summary>
  Public Overridable Function LeggiAttivitGetMovord(ByVal strDitta As String, ByVal strTipork As String, _
        ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet, _
        ByVal bIdro As Boolean) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT movord.mo_codart, movord.mo_commeca, movord.mo_subcommeca," & _
               " movord.mo_note, movord.mo_ump, attivit.at_tipork, attivit.at_anno, attivit.at_serie," & _
               " attivit.at_numord, attivit.at_riga, attivit.at_fase, attivit.at_codlavo, attivit.at_qtapr," & _
               " attivit.at_qtaes, attivit.at_tempattpr, attivit.at_tempesepr, assris.as_codcent," & _
               " assris.as_unlav, artico.ar_descr, tabcent.tb_descent, tablavo.tb_deslavo, commess.co_descr1," & _
               " subcomm.sco_descr" & _
               " FROM ((((((movord INNER JOIN attivit ON movord.codditt = attivit.codditt AND movord.mo_tipork = attivit.at_tipork" & _
               " AND movord.mo_anno = attivit.at_anno AND movord.mo_serie = attivit.at_serie" & _
               " AND movord.mo_numord = attivit.at_numord AND movord.mo_riga = attivit.at_riga)" & _
               " INNER JOIN assris ON attivit.codditt = assris.codditt AND attivit.at_tipork = assris.as_tipork" & _
               " AND attivit.at_anno = assris.as_anno AND attivit.at_serie = assris.as_serie" & _
               " AND attivit.at_numord = assris.as_numord AND attivit.at_riga = assris.as_riga" & _
               " AND attivit.at_fase = assris.as_fase)" & _
               " LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart)" & _
               " LEFT JOIN commess ON movord.mo_commeca = commess.co_comme AND movord.codditt = commess.codditt)" & _
               " LEFT JOIN tabcent ON assris.as_codcent = tabcent.tb_codcent AND assris.codditt = tabcent.codditt)" & _
               " LEFT JOIN tablavo ON attivit.at_codlavo = tablavo.tb_codlavo AND attivit.codditt = tablavo.codditt)" & _
               " LEFT JOIN subcomm ON movord.codditt = subcomm.codditt AND movord.mo_commeca = subcomm.sco_commeca" & _
               " AND movord.mo_subcommeca = subcomm.sco_subcommeca" & _
               " WHERE attivit.codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & " AND at_anno = " & nAnno & " AND at_serie = " & CStrSQL(strSerie) & _
               " AND at_numord = " & lNumord & " AND at_riga = " & lRiga & " AND at_fase = " & nFase
      If bIdro Then
        If strSerie <> "Z" Then
          strSQL = strSQL & " AND at_flevas = 'C'"
        End If
      Else
        strSQL = strSQL & " AND at_flevas = 'C'"
      End If

      strSQL = strSQL & " ORDER BY attivit.codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVORD", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  Public Overridable Function LeggiAttivitGetAvlavp(ByVal strDitta As String, ByVal strTipork As String, _
  ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT lce_stato, lce_qtaes, lce_flevas, lce_codcope, lce_codcopesup, lce_flfinale, lce_progr, lce_progrgrup" & _
               " FROM avlavp" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND lce_ortipo = " & CStrSQL(strTipork) & _
               " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) & _
               " AND lce_ornum = " & lNumord & " AND lce_orriga = " & lRiga & " AND lce_orfase = " & nFase & _
               " AND lce_stato <> 'V'"

      'fix premuto pulsante conferma righe selezionate resettando var tempo, impedendo lo start della prima riga selezionata
      'non deve cercare le lavorazioni già versate, stato <> "V"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Removes progress recorded on one row. A type other than 'H' deletes the row, while an 'H' row
  ''' is reopened as 'A' with the phase residual, and that residual is returned in dQtaTemp. All
  ''' keys arrive as strings and are converted with NTSCInt.
  ''' </summary>
  Public Overridable Function Cancella(ByVal strDitta As String, ByVal strOrtipo As String, ByVal strOranno As String, _
  ByVal strOrserie As String, ByVal strOrnum As String, ByVal strOrriga As String, ByVal strOrfase As String, _
  ByRef dQtaTemp As Decimal, ByVal strProgr As String) As Boolean


    Dim strSQL As String = ""
    Dim ds As DataSet = Nothing

    Try

      If Not strOrtipo = "H" Then
        strSQL = "DELETE FROM avlavp " & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 "   AND lce_progr = " & NTSCInt(strProgr)


        Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)
      Else

        strSQL = "SELECT at_qtapr, at_qtaes FROM attivit WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND at_tipork = " & CStrSQL(strOrtipo) & _
                 " AND at_anno = " & NTSCInt(strOranno) & _
                 " AND at_serie = " & CStrSQL(strOrserie) & _
                 " AND at_numord = " & NTSCInt(strOrnum) & _
                 " AND at_riga = " & NTSCInt(strOrriga) & _
                 " AND at_fase = " & NTSCInt(strOrfase)

        ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

        ' For example, at_qtapr 100 and at_qtaes 40 give 60. With no matching phase, Rows(0) fails
        ' and the error is rethrown.
        dQtaTemp = NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtapr")) - NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("at_qtaes"))

        ' Beyond what AnnullaUltimoComandoGetAttivit resets, this also clears the material flag to
        ' 'N' and the suspension cause to 0.
        strSQL = "UPDATE avlavp" & _
                 " SET lce_stop = NULL," & _
                     " lce_tempese = 0, lce_tempesees = 0, lce_flevas = 'C'," & _
                     " lce_qtaesdav = " & CDblSQL(dQtaTemp) & ", lce_qtaes = " & CDblSQL(dQtaTemp) & "," & _
                     " lce_qtascart = 0, lce_stato = 'A', " & _
                     " lce_modmat = 'N', " & _
                     " lce_causosp = 0, " & _
                     " lce_note = '' " & _
                 " WHERE lce_progr = " & NTSCInt(strProgr) & _
                 "   AND codditt = " & CStrSQL(strDitta)

        Me.Execute(strSQL, DBTIPO.DBAZI, Nothing)

      End If

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Reads planned quantity and planned execution time of one phase.
  ''' </summary>
  Public Overridable Function SetStatoGetAttivit(ByVal strDitta As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT at_qtapr, at_tempesepr FROM attivit" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND at_tipork = " & CStrSQL(strTipork) & _
               " AND at_anno = " & nAnno & " AND at_serie = " & CStrSQL(strSerie) & _
               " AND at_numord = " & lNumord & " AND at_riga = " & lRiga & " AND at_fase = " & nFase


      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ATTIVIT", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Returns rows of type 'Y' whose mo_rigaor points to line lRiga, with no artpro stock (ap_esist
  ''' zero or below) for an article flagged ar_stainv 'S'. A non-empty table lists such rows.
  ''' </summary>
  Public Overridable Function TestVersabile(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT ap_esist" _
               & " FROM (movord INNER JOIN artpro" _
               & " ON movord.codditt = artpro.codditt AND movord.mo_codart = artpro.ap_codart " _
               & " AND movord.mo_fase = artpro.ap_fase AND artpro.ap_magaz = movord.mo_magaz) " _
               & " INNER JOIN artico" _
               & " ON artpro.codditt = artico.codditt AND artpro.ap_codart = artico.ar_codart" _
               & " WHERE movord.codditt = " & CStrSQL(strDitta) _
               & " AND ap_esist <= 0 AND ar_stainv = 'S'" _
               & " AND mo_tipork = 'Y' AND mo_anno = " & nAnno _
               & " AND mo_serie = " & CStrSQL(strSerie) & " AND mo_numord = " & lNumord _
               & " AND mo_rigaor = " & lRiga

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVORD", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  Public Overridable Function TestVersabile2(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal strTipork As String, _
 ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      ' A row with lce_modmat 'S' qualifies in two ways: open or suspended on this barcode, or
      ' closed or suspended on an earlier phase (lce_orfase < nFase) of the same order, on any
      ' line.
      strSQL = "SELECT lce_modmat FROM AVLAVP" _
      & " WHERE codditt = " & CStrSQL(strDitta) _
      & " AND lce_modmat = 'S' AND ((lce_barcode = " & CStrSQL(stredIdRiga) _
      & " AND (lce_stato = 'A' OR lce_stato = 'S')) OR ((lce_stato = 'C' OR lce_stato = 'S') AND lce_ortipo = " & CStrSQL(strTipork) _
      & " AND lce_oranno = " & nAnno & " AND lce_orserie = " & CStrSQL(strSerie) _
      & " AND lce_ornum = " & lNumord _
      & " AND lce_orfase < " & nFase _
      & "))"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Full avlavp row by lce_progr alone, with no company filter. The result is placed in a table
  ''' named "MOVORD".
  ''' </summary>
  Public Overridable Function RiempiColonneUnbound(ByVal lProgr As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT * FROM avlavp" _
               & " WHERE lce_progr = " & lProgr


      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVORD", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Delivery date of one order line, read from movord.
  ''' </summary>
  Public Overridable Function RiempiColonneUnbound2(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT mo_datcons FROM movord" & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND mo_tipork = " & CStrSQL(strTipo) & _
               " AND mo_anno = " & nAnno & _
               " AND mo_serie = " & CStrSQL(strSerie) & _
               " AND mo_numord = " & lNumord & _
               " AND mo_riga = " & lRiga

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVORD", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Centre of the open row this operator has on a barcode. There is no company filter.
  ''' </summary>
  Public Overridable Function CentroGetAvlavp(ByVal stredCodcope As String, ByVal stredIdRiga As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT lce_codcent FROM avlavp" & _
               " WHERE lce_stato = 'A' AND lce_codcope = " & NTSCInt(stredCodcope) & _
               " AND lce_barcode = " & CStrSQL(stredIdRiga)

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Barcodes of the operator's open, ungrouped rows, again across all companies.
  ''' </summary>
  Public Overridable Function IdRigaGetAvlavp(ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean
    Dim sSQL As String = ""

    Try
      'Fixed #4185, aggiunta di lce_progrgrup uguale a 0 alla query
      sSQL = "SELECT lce_barcode" & _
             " FROM avlavp" & _
             " WHERE lce_stato = 'A' AND lce_codcope = " & NTSCInt(stredCodcope) & _
             " AND lce_progrgrup = 0"

      ds = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Same query as CheckCentro2: TOP 1 child of group lProgr.
  ''' </summary>
  Public Overridable Function AzioneGetAvlavp(ByVal strDitta As String, ByVal lProgr As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT top 1 * FROM avlavp WHERE codditt = " & CStrSQL(strDitta) _
                      & " AND lce_progrgrup <> 0 AND lce_progrgrup = " & lProgr


      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Builds, without running it, the SELECT for the progress grid and returns it in strQyerySelect.
  ''' The strSQL passed to GestError on error stays empty. ConsideraDataConsegna supplies the
  ''' delivery-date column and its join, and the date, operator, order, line, phase, series and
  ''' duration ranges become WHERE conditions.
  ''' </summary>
  Public Overridable Function CaricaQuery(ByVal strDitta As String, ByVal bVersato As Boolean, ByRef strQyerySelect As String, ByVal stredOpeda As String, ByVal stredOpea As String, _
                                           ByVal stredDtchiusda As String, ByVal stredDtchiusa As String, _
                                           ByVal stredDtordda As String, ByVal stredDtorda As String, _
                                           ByVal stredNumordda As String, ByVal stredNumorda As String, _
                                           ByVal stredRigada As String, ByVal stredRigaa As String, ByVal stredFaseda As String, _
                                           ByVal stredFasea As String, ByVal stredSerie As String, ByVal stredDurata As String) As Boolean

    Dim strSQL As String = ""
    Dim strDatCons As String = ""
    Dim strJoinMovord As String = ""
    Dim strJoinTestord As String = ""
    Dim strWhereTestord As String = ""

    Try
      ' The testord join and order-date filter are added only when the range is narrower than
      ' 1900-01-01 to 2099-12-31, so the full default range skips the join.
      If CLN__STD.NTSCDate(stredDtordda) <= New Date(1900, 1, 1) AndAlso CLN__STD.NTSCDate(stredDtorda) >= New Date(2099, 12, 31) Then

      Else
        strJoinTestord = " INNER JOIN testord ON avlavp.codditt = testord.codditt " & _
                         " AND avlavp.lce_ortipo = testord.td_tipork" & _
                         " AND avlavp.lce_oranno = testord.td_anno" & _
                         " AND avlavp.lce_orserie = testord.td_serie" & _
                         " AND avlavp.lce_ornum = testord.td_numord "
        strWhereTestord = " AND td_datord >= " & CDataSQL(stredDtordda) & " AND td_datord <= " & CDataSQL(stredDtorda)

      End If

      Me.ConsideraDataConsegna(strDatCons, strJoinMovord)

      ' With bVersato, only 'V' rows are listed, and the closure-date, duration and series
      ' conditions are always applied, even for an empty series.
      If bVersato Then
        strQyerySelect = "SELECT avlavp.*, '' as xx_tempvers, '' as xx_causosp, " & _
                          strDatCons & " AS xx_codcopesup " & _
                          "FROM avlavp " & strJoinTestord & strJoinMovord & _
                         " WHERE avlavp.codditt = " & CStrSQL(strDitta) & _
                         " AND lce_stato = 'V' " & _
                         " AND lce_codcope >= " & NTSCInt(stredOpeda) & _
                         " AND lce_codcope <= " & NTSCInt(stredOpea) & _
                         " AND lce_stop >= " & CDataSQL(stredDtchiusda) & _
                         " AND lce_stop <= " & CDataSQL(stredDtchiusa) & _
                         strWhereTestord & _
                         " AND lce_ornum >= " & NTSCInt(stredNumordda) & _
                         " AND lce_ornum <= " & NTSCInt(stredNumorda) & _
                         " AND lce_orriga >= " & NTSCInt(stredRigada) & _
                         " AND lce_orriga <= " & NTSCInt(stredRigaa) & _
                         " AND lce_orfase >= " & NTSCInt(stredFaseda) & _
                         " AND lce_orfase <= " & NTSCInt(stredFasea) & _
                         " AND lce_orserie = " & CStrSQL(stredSerie) & _
                         " AND lce_tempese >= " & CDblSQL(stredDurata) & _
                         " ORDER BY avlavp.codditt, lce_progr "

      Else
        strQyerySelect = "SELECT avlavp.*, '' as xx_tempvers, '' as xx_causosp, " & _
                           strDatCons & " AS xx_codcopesup " & _
                            "FROM avlavp " & strJoinTestord & strJoinMovord & _
                            " WHERE avlavp.codditt = " & CStrSQL(strDitta) & _
                            " AND lce_codcope >= " & NTSCInt(stredOpeda) & _
                            " AND lce_codcope <= " & NTSCInt(stredOpea) & _
                            strWhereTestord & _
                            " AND lce_ornum >= " & NTSCInt(stredNumordda) & _
                            " AND lce_ornum <= " & NTSCInt(stredNumorda) & _
                            " AND lce_orriga >= " & NTSCInt(stredRigada) & _
                            " AND lce_orriga <= " & NTSCInt(stredRigaa) & _
                            " AND lce_orfase >= " & NTSCInt(stredFaseda) & _
                            " AND lce_orfase <= " & NTSCInt(stredFasea)

        ' Without bVersato there is no state filter. Closure date and minimum duration are added
        ' only when either bound differs from the 01/01/1900 and 31/12/2099 defaults.
        If CLN__STD.NTSCDate(stredDtchiusa) <> CLN__STD.NTSCDate("31/12/2099") Or CLN__STD.NTSCDate(stredDtchiusda) <> CLN__STD.NTSCDate("01/01/1900") Then
          strQyerySelect = strQyerySelect & " AND lce_stop >= " & CDataSQL(stredDtchiusda) & _
                           " AND lce_stop <= " & CDataSQL(stredDtchiusa) & _
                           " AND lce_tempese >= " & CDblSQL(stredDurata)
        End If

        ' A blank series means all series.
        If Not Trim(stredSerie) = "" Then
          strQyerySelect = strQyerySelect & " AND lce_orserie = " & CStrSQL(stredSerie)
        End If
      End If
      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Full row by company and lce_progr into a DataTable, which is empty when the number does not
  ''' exist.
  ''' </summary>
  Public Overridable Function SelezionaRiga(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT * FROM avlavp " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_progr = " & lProgr

      dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Chooses how CaricaQuery gets the delivery date. By default it takes mo_datcons through an
  ''' INNER JOIN to movord, which also drops avlavp rows with no matching order line. When the
  ''' NonCaricareDataConsegna setting is non-zero, it uses a typed NULL and no join.
  ''' </summary>
  Public Overridable Sub ConsideraDataConsegna(ByRef strDatCons As String, ByRef strJoinMovord As String)

    Try


      If CLN__STD.NTSCInt(Me.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "NonCaricareDataConsegna", "0", ".", "0")) = 0 Then
        strDatCons = "mo_datcons"
        strJoinMovord = "INNER JOIN movord ON avlavp.codditt = movord.codditt " & _
                        " AND avlavp.lce_ortipo = movord.mo_tipork AND avlavp.lce_oranno = movord.mo_anno AND avlavp.lce_orserie = movord.mo_serie AND avlavp.lce_ornum = movord.mo_numord AND avlavp.lce_orriga = movord.mo_riga "
      Else
        ' The typed NULL keeps the column's date type in the result even without the join.
        strDatCons = "CAST(NULL AS DATETIME)"
        strJoinMovord = ""
      End If

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
    End Try

  End Sub

  '/// <summary>
  '/// Permette di cercare gli avanzamento per l'id ma non dell'operatore in questione
  '/// </summary>
  '/// <param name="strDitta">Ditta corrente</param>
  '/// <param name="dtrRiga">Riga corrente</param>
  Public Overridable Function CercaAvanzamenti(ByVal strDitta As String, ByVal dtrRiga As DataRow, ByRef bIncorso As Boolean) As Boolean

    Dim dtAvanz As New DataTable
    Dim sSQL As String = ""

    Try

      ' Counts other operators' open or suspended rows on the same barcode where those operators
      ' are their own support.
      sSQL = " SELECT Count(*) as Totale FROM avlavp " & _
             " WHERE codditt = " & CStrSQL(strDitta) & _
             " AND lce_barcode = " & CStrSQL(dtrRiga.Item("lce_barcode")) & _
             " AND lce_codcope <> " & CLN__STD.NTSCInt(dtrRiga.Item("lce_codcope")) & _
             " AND lce_codcope = lce_codcopesup " & _
             " AND lce_stato IN ('A', 'S')"

      dtAvanz = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

      If dtAvanz.Rows.Count > 0 Then
        ' bIncorso is only ever set to True and never reset, so the caller must initialise it to
        ' False.
        If CLN__STD.NTSCInt(dtAvanz.Rows(0).Item("Totale")) > 0 Then bIncorso = True
      End If

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, sSQL, oApp.InfoError, "", False))
    End Try

  End Function


  ''' <summary>
  ''' The operator's open rows on a barcode, all columns.
  ''' </summary>
  Public Overridable Function GetAvlavp(ByVal strDitta As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT * FROM avlavp WHERE codditt = " & CStrSQL(strDitta) & _
               " AND lce_stato = 'A' AND lce_codcope = " & NTSCInt(stredCodcope) & _
               " AND lce_barcode = " & CStrSQL(stredIdRiga)

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      Return True

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Checks whether the document described by oDoc exists: TOP 1 1 over testmag filtered by
  ''' oDoc.GeneraWhere.
  ''' </summary>
  Public Overridable Function VerificaDocumentoOrdineEsistente(ByVal oDoc As NTSDoc) As Boolean
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT TOP 1 1 FROM testmag " & _
               " WHERE " & oDoc.GeneraWhere()

      Select Case oDoc.strTipoRk
        ' For these types the whole statement text is rewritten, including the WHERE from
        ' GeneraWhere. For example, "tm_numdoc" becomes "td_numdoc" and then "td_numord", and
        ' testmag becomes testord.
        Case "Q", "O", "R", "X"
          'fix #4303, per gli ordini client terzista da emettere e ordini fornitori terzisti da emettere
          strSQL = strSQL.Replace("testmag", "testord").Replace("tm_", "td_").Replace("numdoc", "numord")
      End Select

      Return Me.OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing).Rows.Count > 0

    Catch objEx As Exception
      Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

End Class
