' Posts one document's accounting registration in a single database transaction. First it removes
' any scadenze, effetti and earlier registrations being replaced, and may advance document and
' protocol numbering. Then it inserts the prepared rows of dttPN, dttMO, dttCa2 or dttCA and
' dttSC, and marks the document header in testpar or testmag as posted. Optional branches add a
' reversing registration for stanziamenti, a Profes copy, a closing-flag update and a custom hook
' inside the transaction. Plain Return False paths before the commit leave the rollback to
' Finally, and a second hook runs only after the commit.
#If CustomFunction Then
Imports System.Reflection
#End If

Partial Public Class CLDVEPNFA
  Inherits CLD__BASE

  ''' <summary>
  ''' Returns True only after the transaction is committed. The ByRef tables are passed in already
  ''' filled. dttScadRielab loses the rows it deletes or reinserts, and with CustomFunction the
  ''' override may replace any ByRef argument. strErr is cleared at the start and is set for
  ''' numbering and scaden failures, but several False returns leave it empty. Unexpected exceptions
  ''' are rethrown as NTSException.
  ''' </summary>
  Public Overridable Function CreaRegistrazione(ByVal strDitta As String, _
                                                ByRef dttPN As DataTable, _
                                                ByRef dttMO As DataTable, _
                                                ByRef dttSC As DataTable, _
                                                ByRef dttCA As DataTable, _
                                                ByVal strDatreg As String, _
                                                ByRef dtrTm As DataRow, _
                                                ByVal strInt As String, _
                                                ByVal strDatregfOld As String, _
                                                ByVal lNumregfOld As Integer, _
                                                ByVal strDatreginOld As String, _
                                                ByVal lNumreginOld As Integer, _
                                                ByVal strDatregomOld As String, _
                                                ByVal lNumregomOld As Integer, _
                                                ByVal bGestStanziamenti As Boolean, _
                                                ByVal lContOld As Integer, _
                                                ByVal nAnnoOld As Integer, _
                                                ByVal strSerieOld As String, _
                                                ByVal lNumdocOld As Integer, _
                                                ByVal bStornaStanziamenti As Boolean, _
                                                ByVal lNumregStanziamenti As Integer, _
                                                ByVal nCauststanz As Integer, _
                                                ByVal strCausaleStornoStanz As String, _
                                                ByRef strErr As String, _
                                                ByVal nAnnoDoc As Integer, _
                                                ByVal strAlfdoc As String, _
                                                ByVal lNumdoc As Integer, _
                                                ByVal bAggProtP As Boolean, _
                                                ByVal strAlfdocP As String, _
                                                ByVal lNumdocP As Integer, _
                                                ByVal bAggProtP2 As Boolean, _
                                                ByVal strAlfdocP2 As String, _
                                                ByVal lNumdocP2 As Integer, _
                                                ByVal strTipoNumerazVendPerAcqIntra As String, _
                                                ByRef dttCa2 As DataTable, _
                                                ByVal bCa2 As Boolean, _
                                                ByRef dttTmOrig As DataTable, _
                                                ByVal bProfes As Boolean, _
                                                ByVal strFattRevCharge As String, _
                                                ByRef dttScadRielab As DataTable, _
                                                ByVal bGiroEffettiNoChisCli As Boolean, _
                                                ByVal lContoEff As Integer, _
                                                ByVal bModDII As Boolean, _
                                                ByVal bCollegaMG_DI As Boolean, _
                                                ByRef dsCove As DataSet, _
                                                ByVal nAggControp As Integer, _
                                                ByVal bRevChargeNumdocDaPartita As Boolean) As Boolean

    ' Declared outside the Try so the Catch can pass the last statement built to GestError; it
    ' always holds whatever SQL was being run when an exception occurred.
    Dim strSQL As String = ""
    Dim strCmd As String = ""
    Dim nRiga As Integer = 0
    Dim dbErp As System.Data.Common.DbConnection = Nothing
    ' Holds prinot rows with a VAT register number; only the first one is used to find the
    ' counterpart account in the bModDII branch.
    Dim dtrsRegFa() As DataRow
    ' Captured from the header before anything is posted and passed unchanged to
    ' CreaRegistrazione_Profes.
    Dim lNumFinale As Integer = 0
    Dim lBolli As Integer = 0
    ' These two tables are created up front so that the Clear calls in Finally never meet Nothing,
    ' even when the stanziamenti branch never runs.
    Dim dttTestmagRef As New DataTable
    Dim dttPrianaRef As New DataTable
    Dim dttAna As New DataTable
    ' Stays 0 unless bCa2 is True. It is handed to ScriviPriana2DaTestmag and released again in
    ' Finally.
    Dim lIdInstrp As Integer = 0
    Dim strWhere As String = ""
    ' True when the header lives in testpar instead of testmag; this picks the table of the header
    ' UPDATE and gates the Profes copy.
    Dim bTestpar As Boolean = False
    Dim aFrasiSplit() As String = Nothing
    ' Created lazily, only when dttCa2 contains rows of type 'T' that need grouping.
    Dim ogGa As CLEGROUPBY = Nothing
    Dim dttPriano As DataTable = Nothing

    ' Set from pn_contocf of the first prinot row that has a VAT register number.
    Dim lcontoForn As Integer = 0

    ' Both stay 0 unless a row with pn_nregiva is found, and the closing-flag update runs only
    ' when both are non-zero.
    Dim nAnnoFv As Integer = 0
    Dim nNumregFv As Integer = 0
    Dim dttAna1 As New DataTable
    Dim strvarioTipoAna As String = ""

    Try
#If CustomFunction Then
      ' The array order must match the method's parameter order, because the copy-back below reads
      ' fixed indices: 1 to 4 for the four tables, 6 for dtrTm, 23 for strErr, 34 for dttCa2, 36
      ' for dttTmOrig, 39 for dttScadRielab and 44 for dsCove.
      Dim objCustom As Object = Nothing
      Dim aArgomenti As New ArrayList(New Object() {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, _
                                                    bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, _
                                                    bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff, bModDII, bCollegaMG_DI, dsCove, _
                                                    nAggControp, _
                                                    bRevChargeNumdocDaPartita})

      ' When the check returns True, the custom result replaces the whole standard body. Only the
      ' ByRef arguments are copied back from the array, so the override can change them in place
      ' in aArgomenti.
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, aArgomenti, objCustom) Then
        dttPN = aArgomenti(1)
        dttMO = aArgomenti(2)
        dttSC = aArgomenti(3)
        dttCA = aArgomenti(4)
        dtrTm = aArgomenti(6)
        strErr = CLN__STD.NTSCStr(aArgomenti(23))
        dttCa2 = aArgomenti(34)
        dttTmOrig = aArgomenti(36)
        dttScadRielab = aArgomenti(39)
        dsCove = aArgomenti(44)
        Return objCustom
      End If
#End If

      ' Cleared here so that a later non-empty value can only come from this call's numbering or
      ' insert steps.
      strErr = ""

      ' Header types "1" to "5" are stored in testpar; every other type, "K" or "L" for example,
      ' goes to testmag.
      Select Case CLN__STD.NTSCStr(dtrTm("tm_tipork"))
        Case "1", "2", "3", "4", "5"
          bTestpar = True
        Case Else
          bTestpar = False
      End Select

      If bCa2 = True Then
        ' The instance id is taken only for priana2 processing and must be reset in Finally,
        ' whatever path the method leaves by.
        lIdInstrp = GetTblInstId("TTKEYS")
      End If
      ' Read before any registration is removed or rewritten, so they reflect the header as it
      ' arrived.
      lBolli = CLN__STD.NTSCInt(dtrTm("tm_numregef"))
      lNumFinale = CLN__STD.NTSCInt(dtrTm("tm_numrgin"))

      ' Every Execute, OpenRecordset and helper below receives dbErp, so all of their writes join
      ' this one transaction.
      dbErp = ApriDB()
      ApriTrans(dbErp)

      'Eliminazione scadenze
      If Not dttScadRielab Is Nothing AndAlso dttScadRielab.Columns.Contains("xx_operaz") Then
        ' xx_operaz is a semicolon list. For "DEL;CG;x;7" with xx_tipo "EFF", DeleteRegEmissEff
        ' receives "x" and 7. Rows of "DEL;SC;" split into three parts, fail the "CG" test, and
        ' are left for the next loop.
        Dim dtrs() As DataRow = dttScadRielab.Select("xx_operaz like 'DEL;%'")
        Dim dtrTemp As DataRow
        For Each dtrTemp In dtrs
          aFrasiSplit = CLN__STD.NTSCStr(dtrTemp("xx_operaz")).Split(";")
          If aFrasiSplit(0) = "DEL" And aFrasiSplit(1) = "CG" And CLN__STD.NTSCStr(dtrTemp("xx_tipo")) = "EFF" Then
            If Not DeleteRegEmissEff(strDitta, aFrasiSplit(2), CLN__STD.NTSCInt(aFrasiSplit(3)), strInt, _
                                     bGiroEffettiNoChisCli, lContoEff, dbErp) Then
              ' Returning here skips the commit; the open transaction is rolled back in Finally.
              Return False
            Else
              ' The row is only marked Deleted. AcceptChanges below removes it for good, so it
              ' cannot match the reinsert filter later on.
              dtrTemp.Delete()
            End If
          End If
        Next
        dttScadRielab.AcceptChanges()

        'O PER DIFFERIMENTO IVA O IN CASO DI DOC IN int-, SE PRESENTI, ELIMINO LE SCADENZE FATTURA (STAESSO CAMPO int
        ' DI QUELLA DI SALDO).
        Dim dtrs1() As DataRow = dttScadRielab.Select("(xx_operaz = 'DEL;SC;' AND xx_mantieni = 'N') OR xx_tipo = 'INC' OR xx_tipo = 'OMA'")
        ' Matches scadenze to remove: "DEL;SC;" rows not flagged to keep, plus every row of type
        ' INC or OMA, whatever its xx_operaz. Each is deleted from scaden by its full rata key
        ' within integrativa strInt.
        Dim dtrTemp1 As DataRow
        For Each dtrTemp1 In dtrs1
          strSQL = "DELETE FROM scaden " & _
                   " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND sc_conto = " & dtrTemp1("sc_conto").ToString & _
                   " AND sc_annpar = " & dtrTemp1("sc_annpar").ToString & _
                   " AND sc_alfpar = " & CLN__STD.CStrSQL(dtrTemp1("sc_alfpar").ToString) & _
                   " AND sc_numpar = " & dtrTemp1("sc_numpar").ToString & _
                   " AND sc_numrata = " & dtrTemp1("sc_numrata").ToString & _
                   " AND sc_integr = " & CLN__STD.CStrSQL(strInt)
          Execute(strSQL, , dbErp)
          dtrTemp1.Delete()
        Next
        ' Afterwards dttScadRielab holds only rows still to be reinserted or ignored; the reinsert
        ' step after the scaden updates picks those with xx_mantieni 'S' or xx_operaz 'SALD'.
        dttScadRielab.AcceptChanges()
      End If

      ' A previous registration counts only when both its number and its date are set. For
      ' example, lNumregfOld = 12 with an empty strDatregfOld does not trigger removal on its own.
      If (lNumregfOld <> 0 And strDatregfOld <> "") Or
         (lNumreginOld <> 0 And strDatreginOld <> "") Or
         (lNumregomOld <> 0 And strDatregomOld <> "") Then

        ' The old registrations are removed before the new rows are inserted, so the new numbers
        ' can reuse slots without key clashes. A False result aborts the post, with the rollback
        ' left to Finally.
        If Not CancellaRegistrazione(strDitta, _
                                     strInt, _
                                     strDatregfOld, _
                                     lNumregfOld, _
                                     strDatreginOld, _
                                     lNumreginOld, _
                                     strDatregomOld, _
                                     lNumregomOld, _
                                     bGestStanziamenti, _
                                     dtrTm("tm_tipork").ToString, _
                                     CLN__STD.NTSCInt(dtrTm("tm_anno")), _
                                     dtrTm("tm_serie").ToString, _
                                     CLN__STD.NTSCInt(dtrTm("tm_numdoc")), _
                                     lContOld, _
                                     nAnnoOld, _
                                     strSerieOld, _
                                     lNumdocOld, _
                                     dbErp, _
                                     dtrTm, _
                                     bCa2, _
                                     bProfes, _
                                     bModDII, _
                                     bCollegaMG_DI) Then
          Return False
        End If

      End If

      ' With xx_raggr "S" this header stands for several original headers in dttTmOrig that share
      ' its xx_dtttm value, and each original's earlier registrations must be removed too.
      If CLN__STD.NTSCStr(dtrTm("xx_raggr")) = "S" Then
        For Each dtrTestPeso As DataRow In dttTmOrig.Select("xx_dtttm = " & CLN__STD.NTSCInt(dtrTm("xx_dtttm")).ToString)
          If (CLN__STD.NTSCInt(dtrTestPeso("tm_numregef")) <> 0 And CLN__STD.NTSCStr(dtrTestPeso("tm_datregef")) <> "") Or
             (CLN__STD.NTSCInt(dtrTestPeso("tm_numrgin")) <> 0 And CLN__STD.NTSCStr(dtrTestPeso("tm_datregin")) <> "") Or
             (CLN__STD.NTSCInt(dtrTestPeso("tm_numregom")) <> 0 And CLN__STD.NTSCStr(dtrTestPeso("tm_datregom")) <> "") Then

            ' For the grouped originals the previous-document arguments are -1, 0, "" and 0, while
            ' the current document keys still come from dtrTm.
            If Not CancellaRegistrazione(strDitta,
                                         strInt,
                                         CLN__STD.NTSCStr(dtrTestPeso("tm_datregef")),
                                         CLN__STD.NTSCInt(dtrTestPeso("tm_numregef")),
                                         CLN__STD.NTSCStr(dtrTestPeso("tm_datregin")),
                                         CLN__STD.NTSCInt(dtrTestPeso("tm_numrgin")),
                                         CLN__STD.NTSCStr(dtrTestPeso("tm_datregom")),
                                         CLN__STD.NTSCInt(dtrTestPeso("tm_numregom")),
                                         bGestStanziamenti,
                                         dtrTm("tm_tipork").ToString,
                                         CLN__STD.NTSCInt(dtrTm("tm_anno")),
                                         dtrTm("tm_serie").ToString,
                                         CLN__STD.NTSCInt(dtrTm("tm_numdoc")),
                                         -1,
                                         0,
                                         "",
                                         0,
                                         dbErp,
                                         dtrTm,
                                         bCa2,
                                         bProfes,
                                         bModDII,
                                         bCollegaMG_DI) Then
              Return False
            End If
          End If

          ' The originals get the new registration numbers in memory only. In the database, the
          ' header UPDATE below writes dtrTm's values to every grouped row through its OR-ed WHERE
          ' clause.
          dtrTestPeso("tm_flcont") = "S"
          dtrTestPeso("tm_datregef") = dtrTm("tm_datregef")
          dtrTestPeso("tm_numregef") = dtrTm("tm_numregef")
          dtrTestPeso("tm_numprot") = dtrTm("tm_numprot")
          dtrTestPeso("tm_nregiva") = dtrTm("tm_nregiva")
          dtrTestPeso("tm_numdoc2") = 0
          dtrTestPeso("tm_numpro2") = 0
          dtrTestPeso("tm_datregin") = dtrTm("tm_datregin")
          dtrTestPeso("tm_numrgin") = dtrTm("tm_numrgin")
          dtrTestPeso("tm_datregom") = dtrTm("tm_datregom")
          dtrTestPeso("tm_numregom") = dtrTm("tm_numregom")
          dtrTestPeso("tm_ultagg") = dtrTm("tm_ultagg")
        Next
      End If

      'Legge e aggiorna la numerazione solo se il numeratore fattura è previsto
      If (dtrTm("tm_tipork").ToString = "K" Or dtrTm("tm_tipork").ToString = "L" Or dtrTm("tm_tipork").ToString = "J" Or dtrTm("tm_tipork").ToString = "(") _
        AndAlso (CLN__STD.NTSCInt(dtrTm("tm_codntra")) <> 0 Or strFattRevCharge <> "N") Then
        ' In both empty branches the document number is left alone: the invoice was posted before,
        ' or it is reverse charge and takes its number from the partita. Only the Else branch
        ' advances the counter.
        If lNumregfOld <> 0 And strDatregfOld <> "" Then
          'Verifico se la fattura era stata contabilizzata

        ElseIf bRevChargeNumdocDaPartita And CLN__STD.NTSCInt(dtrTm("tm_numpar")) <> 0 Then
          'Verifico se il movimento è fattura reverse charge che ha già un numero fattura della partita

        Else
          ' nRiga is used only as a scratch holder here; it is reused as a loop index and a
          ' progressive further down.
          nRiga = AggNuma(strDitta, strTipoNumerazVendPerAcqIntra, strAlfdoc, nAnnoDoc, lNumdoc, True, True, strErr, dbErp)
          If strErr <> "" Then
            If CLN__STD.NTSCStr(dtrTm("tm_flcont")) = "S" And lNumdoc <> 0 Then
              strErr = "" 'EX MOV MAGAZZINO CONTABILIZZATO PER IL QUALE E' STATA ANCORA CONFERMATA LA PRIMA NOTA: NUMERAZIONI AGGIORNATE IN CASO DI DOCUMENTO NON ANCORA NUMERATO
            Else
              ' Any other numbering error aborts the post, and the translated suffix is appended
              ' to the message AggNuma returned.
              strErr &= oApp.Tr(Me, 129467251365742188, " - documento non contabilizzato")
              Return False
            End If
          End If
        End If

      End If


      If bAggProtP Then
        ' Protocol counter type "P" is keyed by series strAlfdocP and by the year of strDatreg, so
        ' a strDatreg in 2024 updates that year's counter.
        AggNuma(strDitta, "P", strAlfdocP, CLN__STD.NTSCDate(strDatreg).Year, lNumdocP, True, True, strErr, dbErp)
        If strErr <> "" Then
          strErr &= oApp.Tr(Me, 129467251586542969, " - documento non contabilizzato")
          Return False
        End If
      End If

      If bAggProtP2 Then
        ' Same as the first protocol update, for the second series; a failure here also rolls back
        ' the earlier counter changes, since both share the transaction.
        AggNuma(strDitta, "P", strAlfdocP2, CLN__STD.NTSCDate(strDatreg).Year, lNumdocP2, True, True, strErr, dbErp)
        If strErr <> "" Then
          strErr &= oApp.Tr(Me, 129467251647900391, " - documento non contabilizzato")
          Return False
        End If
      End If

      '------------------------------------------------------------------------
      'Inserimento PRINOT
      strSQL = "INSERT INTO prinot " & GetQueryInsertField(dttPN, "pn_")
      ' The column list is built once from dttPN, and a values clause is generated per row. Every
      ' row is inserted whatever its RowState.
      For nRiga = 0 To dttPN.Rows.Count - 1
        strCmd = GetQueryInsertValue(dttPN, dttPN.Rows(nRiga), "pn_")
        Execute(strSQL & " VALUES " & strCmd, , dbErp)
      Next

      'aggiorno la tabella principale di contabilità dalla prinot
      ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", , dttAna)

      ' When ac_gprincomp is "S", bussp_aggprincomp runs once per group of consecutive rows
      ' sharing pn_datreg and pn_numreg. Rows (d,5),(d,5),(d,6) give two calls, for 5 and 6, while
      ' the order 5,6,5 would give three calls.
      If dttAna.Rows.Count > 0 Then
        If CLN__STD.NTSCStr(dttAna.Rows(0)("ac_gprincomp")) = "S" Then
          For nRiga = 0 To dttPN.Rows.Count - 1
            If nRiga = 0 Then
              strSQL = "bussp_aggprincomp " & CLN__STD.CStrSQL(strDitta) & ", " & _
                       CLN__STD.CDataSQL(CLN__STD.NTSCDate(dttPN.Rows(0)("pn_datreg"))) & ", " & _
                       dttPN.Rows(0)("pn_numreg").ToString & ", " & _
                       TrovaNdec(0)
              ' The first row always opens a new registration, so it is compared to nothing.
              Execute(strSQL, , dbErp)
            ElseIf CLN__STD.NTSCDate(dttPN.Rows(nRiga)("pn_datreg")) <> CLN__STD.NTSCDate(dttPN.Rows(nRiga - 1)("pn_datreg")) Or _
                   CLN__STD.NTSCInt(dttPN.Rows(nRiga)("pn_numreg")) <> CLN__STD.NTSCInt(dttPN.Rows(nRiga - 1)("pn_numreg")) Then
              'cambio di data registrazione o numero registrazione
              strSQL = "bussp_aggprincomp " & CLN__STD.CStrSQL(strDitta) & ", " & _
                       CLN__STD.CDataSQL(CLN__STD.NTSCDate(dttPN.Rows(nRiga)("pn_datreg"))) & ", " & _
                       dttPN.Rows(nRiga)("pn_numreg").ToString & ", " & _
                       TrovaNdec(0)
              ' Called only when date or number differs from the previous row, so rows of one
              ' registration must be adjacent to be processed once.
              Execute(strSQL, , dbErp)
            End If


          Next
        End If
      End If

      '------------------------------------------------------------------------
      'Inserimento MOVIVA
      strSQL = "INSERT INTO moviva " & GetQueryInsertField(dttMO, "mi_")
      ' VAT rows are inserted the same way as prinot, one INSERT per row of dttMO.
      For nRiga = 0 To dttMO.Rows.Count - 1
        strCmd = GetQueryInsertValue(dttMO, dttMO.Rows(nRiga), "mi_")
        Execute(strSQL & " VALUES " & strCmd, , dbErp)
      Next

      '------------------------------------------------------------------------
      ' Inserimento PRIANA o PRIANA2:
      ' Inseriamo i movimenti analitici.
      '
      If bCa2 = True Then
        ' Cerco il primo e l'ultimo numero di progressivo analitico usato.
        '
        Dim nFirstProgrScriptca2 As Integer = 0
        Dim nLastProgrScriptca2 As Integer = 0

        If dttCa2.Rows.Count > 0 Then
          ' The lowest and highest pa2_progr are found by sorting. For progressives 40, 38 and 41
          ' they are 38 and 41, and with no rows both stay 0 when passed to bussp_aggpria2comp.
          nFirstProgrScriptca2 = CLN__STD.NTSCInt(dttCa2.Select("", "pa2_progr ASC")(0)("pa2_progr"))
          nLastProgrScriptca2 = CLN__STD.NTSCInt(dttCa2.Select("", "pa2_progr DESC")(0)("pa2_progr"))
        End If

        ' The priana2 rows are inserted before grouping, so ScriviPriana2DaTestmag runs with them
        ' already in the database.
        strSQL = "INSERT INTO priana2 " & GetQueryInsertField(dttCa2, "pa2_")
        For nRiga = 0 To dttCa2.Rows.Count - 1
          strCmd = GetQueryInsertValue(dttCa2, dttCa2.Rows(nRiga), "pa2_")
          Execute(strSQL & " VALUES " & strCmd, , dbErp)
        Next

        ' Only rows that point back to a document of type 'T' need the per-document call below;
        ' other row types skip the grouping entirely.
        If dttCa2.Select("pa2_mmtipork = 'T'").Length > 0 Then
          If ogGa Is Nothing Then ogGa = New CLEGROUPBY
          If dttPriano Is Nothing Then dttPriano = New DataTable
          dttPriano.Clear()
          ' Groups by document key so each document is handled once, however many analytic lines
          ' it has. A grouping failure returns False without setting strErr.
          If ogGa.NTSGroupBy(dttCa2, dttPriano, _
                             "pa2_mmtipork, pa2_mmanno, pa2_mmserie, pa2_mmnumdoc, pa2_datdoc", _
                             "pa2_mmtipork = 'T'", _
                             "pa2_mmtipork, pa2_mmanno, pa2_mmserie, pa2_mmnumdoc, pa2_datdoc") = False Then
            Return False
          End If

          ' MEMO DATI DOCUMENTI COINVOLTI NEl PESO PER AGGIORNARE IL MOVIMENTO FATTURATO PRI != R
          '
          For Each dtrDocPeso As DataRow In dttPriano.Rows
            ' lIdInstrp, taken at the start when bCa2 is True, is passed along with each distinct
            ' document key.
            ScriviPriana2DaTestmag(CLN__STD.NTSCStr(strDitta), _
                                   CLN__STD.NTSCStr(dtrDocPeso("pa2_mmtipork")), _
                                   CLN__STD.NTSCInt(dtrDocPeso("pa2_mmanno")), _
                                   CLN__STD.NTSCStr(dtrDocPeso("pa2_mmserie")), _
                                   CLN__STD.NTSCInt(dtrDocPeso("pa2_mmnumdoc")), _
                                   CLN__STD.NTSCStr(dtrDocPeso("pa2_datdoc")), _
                                   dbErp, _
                                   lIdInstrp, True)
          Next
          ' Emptied after use so the reused table carries no rows into later steps.
          dttPriano.Clear()
        End If

        ' Runs once for the whole progressive range just inserted, after all priana2 rows and the
        ' per-document calls.
        strSQL = "bussp_aggpria2comp " & CLN__STD.CStrSQL(strDitta) & ", " & _
                                         nFirstProgrScriptca2.ToString & ", " & _
                                         nLastProgrScriptca2.ToString & ", " & _
                                         TrovaNdec(0)
        Execute(strSQL, , dbErp)
      Else
        ' Without bCa2 the analytic rows go to priana from dttCA instead, with no grouping and no
        ' progressive-range call.
        strSQL = "INSERT INTO priana " & GetQueryInsertField(dttCA, "pa_")
        For nRiga = 0 To dttCA.Rows.Count - 1
          strCmd = GetQueryInsertValue(dttCA, dttCA.Rows(nRiga), "pa_")
          Execute(strSQL & " VALUES " & strCmd, , dbErp)
        Next
      End If
      '------------------------------------------------------------------------
      'Inserimento SCADEN
      strSQL = "INSERT INTO scaden " & GetQueryInsertField(dttSC, "sc_")
      Dim dtrScad As DataRow
      ' Only rows in Added state are inserted; modified rows are handled by the UPDATE loop next,
      ' and Unchanged rows are not written.
      For Each dtrScad In dttSC.Select("", "", DataViewRowState.Added)
        strCmd = GetQueryInsertValue(dttSC, dtrScad, "sc_")
        Try
          ' Any insert exception, typically a rata that already exists, becomes a message naming
          ' the key, and the method returns False; the rollback is left to Finally.
          Execute(strSQL & " VALUES " & strCmd, , dbErp)
        Catch ex As Exception
          strErr = oApp.Tr(Me, 128369099426798000, "Attenzione. Effetto non generato: esiste già scadenza |" & dtrScad("sc_conto").ToString & "| anno part. |" & dtrScad("sc_annpar").ToString & "| alfa part. |'" & dtrScad("sc_alfpar").ToString & "'| n.part. |" & dtrScad("sc_numpar").ToString & "| integrativa |'" & dtrScad("sc_integr").ToString & "'| rata = |" & dtrScad("sc_numrata").ToString & "| ")
          Return False
        End Try
      Next
      '----------------------------------
      'Qui devo aggiornare le scadenze riemesse
      For Each dtrTemp1 As DataRow In dttSC.Select("", "", DataViewRowState.ModifiedCurrent)
        ' The WHERE clause uses the current values of the row's key columns and its own codditt
        ' and sc_integr, not strDitta and strInt.
        strSQL = "UPDATE scaden SET " & GetQueryUpdate(dttSC, dtrTemp1, "sc_")
        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(dtrTemp1("codditt")) & _
                          " AND sc_conto = " & dtrTemp1("sc_conto").ToString & _
                          " AND sc_annpar = " & dtrTemp1("sc_annpar").ToString & _
                          " AND sc_alfpar = " & CLN__STD.CStrSQL(dtrTemp1("sc_alfpar")) & _
                          " AND sc_numpar = " & dtrTemp1("sc_numpar").ToString & _
                          " AND sc_numrata = " & dtrTemp1("sc_numrata").ToString & _
                          " AND sc_integr = " & CLN__STD.CStrSQL(dtrTemp1("sc_integr"))
        Try
          Execute(strSQL, , dbErp)
        Catch ex As Exception
          ' The message ends with the database error text, unlike the insert failure above, which
          ' reports only the key.
          strErr = oApp.Tr(Me, 129203721195451406, "Attenzione. scadenza non aggiornata: |" & dtrTemp1("sc_conto").ToString & "| anno part. |" & dtrTemp1("sc_annpar").ToString & "| alfa part. |'" & dtrTemp1("sc_alfpar").ToString & "'| n.part. |" & dtrTemp1("sc_numpar").ToString & "| integrativa |'" & dtrTemp1("sc_integr").ToString & "'| rata = |" & dtrTemp1("sc_numrata").ToString & "|: ") & ex.Message
          Return False
        End Try
      Next

      '------------------------------------------------------------------------
      'Nel caso di giro effetti reinserisco le scadenze create in scadenz
      If Not dttScadRielab Is Nothing AndAlso dttScadRielab.Columns.Contains("xx_operaz") Then
        ' This runs after the scaden inserts and updates, and it reuses one column list taken from
        ' dttScadRielab with the "sc_" prefix.
        strSQL = "INSERT INTO scaden " & GetQueryInsertField(dttScadRielab, "sc_")
        'Reinserisco le scadenze modificate, nuove e saldo finale+interessi
        For Each dtrTemp As DataRow In dttScadRielab.Select("xx_mantieni = 'S' OR xx_operaz = 'SALD'")
          strCmd = GetQueryInsertValue(dttScadRielab, dtrTemp, "sc_")
          Execute(strSQL & " VALUES " & strCmd, , dbErp)
          ' Each reinserted row is removed from dttScadRielab, so after AcceptChanges the caller
          ' sees only rows that were neither deleted nor reinserted.
          dtrTemp.Delete()
        Next
        dttScadRielab.AcceptChanges()
      End If

      '------------------------------------------------------------------------
      'Aggiornamento TESTMAG / TESTPAR
      strSQL = "UPDATE " & IIf(bTestpar, "testpar", "testmag").ToString & " SET" & _
               " tm_flcont = 'S', " & _
               " tm_datregef = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregef"))) & ", " & _
               " tm_numregef = " & dtrTm("tm_numregef").ToString & ", " & _
               " tm_numprot = " & dtrTm("tm_numprot").ToString & ", " & _
               " tm_nregiva = " & dtrTm("tm_nregiva").ToString & ", "

      ' Only testmag headers carry the second document and protocol numbers and the om
      ' registration; testpar headers get just the shared columns.
      If Not bTestpar Then
        strSQL = strSQL & " tm_numdoc2 = " & dtrTm("tm_numdoc2").ToString & ", " & _
                          " tm_numpro2 = " & dtrTm("tm_numpro2").ToString & ", " & _
                          " tm_alfpro = " & CLN__STD.CStrSQL(dtrTm("tm_alfpro")) & ", "

        ' A zero tm_numregom clears both columns, writing null and 0, instead of storing a date
        ' paired with number 0.
        If CLN__STD.NTSCInt(dtrTm("tm_numregom")) <> 0 Then
          strSQL = strSQL & " tm_datregom = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregom"))) & ", " & _
                            " tm_numregom = " & dtrTm("tm_numregom").ToString & ", "
        Else
          strSQL = strSQL & " tm_datregom = null, tm_numregom = 0, "
        End If
      End If
      ' Applies to both header tables: with tm_numrgin = 0 the date is nulled together with the
      ' number.
      If CLN__STD.NTSCInt(dtrTm("tm_numrgin")) <> 0 Then
        strSQL = strSQL & " tm_datregin = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregin"))) & ", " & _
                          " tm_numrgin = " & dtrTm("tm_numrgin").ToString & ", "
      Else
        strSQL = strSQL & " tm_datregin = null, tm_numrgin = 0, "
      End If

      ' tm_ultagg is the last SET item, so it carries no trailing comma; every earlier fragment
      ' ends with ", ".
      strSQL = strSQL & _
               " tm_ultagg = " & CLN__STD.CDataOraSQL(CLN__STD.NTSCDate(dtrTm("tm_ultagg"))) & _
               " WHERE codditt = " & CLN__STD.CStrSQL(dtrTm("codditt"))

      ' For grouped headers the WHERE clause matches every original by its four key fields, so all
      ' of them are marked as posted in a single statement.
      If CLN__STD.NTSCStr(dtrTm("xx_raggr")) = "S" Then
        ' INCONTRO PER ESTRAZIONE DI UN DOCUMENTO FATTURABILE

        For Each dtrTestPeso As DataRow In dttTmOrig.Select("xx_dtttm = " & CLN__STD.NTSCInt(dtrTm("xx_dtttm")).ToString)
          strWhere &= " (tm_tipork = " & CLN__STD.CStrSQL(dtrTestPeso("tm_tipork")) & _
                      " AND tm_anno = " & CLN__STD.NTSCInt(dtrTestPeso("tm_anno")).ToString & _
                      " AND tm_serie = " & CLN__STD.CStrSQL(dtrTestPeso("tm_serie")) & _
                      " AND tm_numdoc = " & CLN__STD.NTSCInt(dtrTestPeso("tm_numdoc")).ToString & ") OR "
        Next
        If strWhere.Length > 0 Then
          ' Drops the final " OR ", exactly four characters. For two originals, "(A) OR (B) OR "
          ' becomes "(A) OR (B)".
          strWhere = strWhere.Substring(0, strWhere.Length - 4)
        End If
        strSQL = strSQL & " AND (" & strWhere & ")"
      Else
        ' For a single header the match is on its own tipork, anno, serie and numdoc under its
        ' codditt.
        strSQL = strSQL & " AND tm_tipork = " & CLN__STD.CStrSQL(dtrTm("tm_tipork")) & _
                  " AND tm_anno = " & dtrTm("tm_anno").ToString & _
                  " AND tm_serie = " & CLN__STD.CStrSQL(dtrTm("tm_serie")) & _
                  " AND tm_numdoc = " & dtrTm("tm_numdoc").ToString
      End If
      Execute(strSQL, , dbErp)
      ' Every header type except "3" calls InvalidaLiqIVA for strDatreg.
      If Not CLN__STD.NTSCStr(dtrTm("tm_tipork")) = "3" Then
        InvalidaLiqIVA(strDitta, strDatreg, dbErp)
      End If

      'Inserisco registrazione per gli stanziamenti
      If bStornaStanziamenti Then

        ' VERIFICO SE CI SONO ANCORA DA STORNARE
        strSQL = "SELECT tm_fleleff, tm_datregef, tm_numregef, tm_tipork, tm_anno, tm_serie, tm_numdoc " & _
                 " FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " AND tm_tiporkfat = " & CLN__STD.CStrSQL(dtrTm("tm_tipork")) & _
                 " AND tm_annfat = " & dtrTm("tm_anno").ToString & _
                 " AND tm_alffat = " & CLN__STD.CStrSQL(dtrTm("tm_serie")) & _
                 " AND tm_numfat = " & dtrTm("tm_numdoc").ToString & _
                 " AND tm_fleleff = 'S' AND tm_numregef <> 0"

        ' Finds testmag rows whose fattura fields point to this document, with tm_fleleff 'S' and
        ' a non-zero tm_numregef. Each of these already has a registration whose entries are now
        ' reversed.
        dttTestmagRef = OpenRecordset(strSQL, , dbErp)

        ' Every referenced registration is copied into the same lNumregStanziamenti, so the
        ' reversal of several headers ends up in one registration.
        For Each dtrTestmagRef As DataRow In dttTestmagRef.Rows

          '----------------------------
          ' INSERISCO NUOVA REGISTRAZIONE lNumregStanziamenti USANDO QUELLA LEGATA AL DDT PER GLI STORNI
          strSQL = "INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_partite, " & _
                                       " pn_darave, pn_importo, pn_dare, pn_avere, pn_datdoc, pn_alfdoc, pn_numdoc, pn_annpar, pn_alfpar, " & _
                                       " pn_numpar, pn_descr, pn_scadenz, pn_escomp, pn_controp, pn_fllg, pn_flri, pn_flst, " & _
                                       " pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, pn_indetr, pn_numpro, " & _
                                       " pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, pn_impval, pn_dareval, pn_avereval, " & _
                                       " pn_codccos, pn_ultdesc, pn_cambio, pn_integr, pn_dtcomiva, pn_dtvaluta, pn_datini, " & _
                                       " pn_datfin, pn_ultagg, pn_opnome, pn_spunta, pn_chiusecb, pn_dtcomplaf, pn_csriga, " & _
                                       " pn_movincp, pn_movcron, pn_descauc, pn_codstsa, pn_codagr, pn_flcee, pn_flrsm1, " & _
                                       " pn_flrsm2, pn_rivend, pn_mista, pn_codforf, pn_topagr, pn_contodef, pn_alfpro, pn_tipmovr, " & _
                                       " pn_tipmovc, pn_ieddatregr, pn_iednumregr, pn_iedrigaregr, pn_rigaiva) "
          ' Each copied row is the mirror of the original. The sign is swapped, importo and impval
          ' are negated, and dare and avere are exchanged with their valuta fields; a row D 100
          ' becomes A -100. Causale, the four date fields and pn_descauc come from the parameters,
          ' and pn_escomp and pn_integr come from the first dttPN row, which must therefore exist.
          strSQL &= " SELECT codditt, " & CLN__STD.CDataSQL(strDatreg) & ", " & lNumregStanziamenti.ToString & ", " & _
                            " pn_riga, pn_conto, " & nCauststanz.ToString & ", pn_partite, " & _
                            " CASE WHEN pn_darave = 'D' THEN 'A' ELSE 'D' END, " & _
                            " pn_importo * -1, pn_avere, pn_dare, pn_datdoc, pn_alfdoc, pn_numdoc, pn_annpar, pn_alfpar, " & _
                            " pn_numpar, pn_descr, pn_scadenz, " & dttPN.Rows(0)("pn_escomp").ToString & ", pn_controp, pn_fllg, pn_flri, pn_flst, " & _
                            " pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, pn_indetr, pn_numpro, " & _
                            " pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, pn_impval * -1, pn_avereval, pn_dareval, " & _
                            " pn_codccos, pn_ultdesc, pn_cambio, pn_integr, " & CLN__STD.CDataSQL(strDatreg) & ", " & CLN__STD.CDataSQL(strDatreg) & ", " & CLN__STD.CDataSQL(strDatreg) & ", " & CLN__STD.CDataSQL(strDatreg) & ", " & _
                            " pn_ultagg, pn_opnome, pn_spunta, pn_chiusecb, pn_dtcomplaf, pn_csriga, " & _
                            " pn_movincp, pn_movcron, " & CLN__STD.CStrSQL(strCausaleStornoStanz) & ", pn_codstsa, pn_codagr, pn_flcee, pn_flrsm1, " & _
                            " pn_flrsm2, pn_rivend, pn_mista, pn_codforf, pn_topagr, pn_contodef, pn_alfpro, pn_tipmovr, " & _
                            " pn_tipmovc, pn_ieddatregr, pn_iednumregr, pn_iedrigaregr, pn_rigaiva " & _
                     " FROM prinot WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND pn_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTestmagRef("tm_datregef"))) & _
                     " AND pn_numreg = " & dtrTestmagRef("tm_numregef").ToString & _
                     " AND pn_integr = " & CLN__STD.CStrSQL(dttPN.Rows(0)("pn_integr"))
          Execute(strSQL, , dbErp)

          '----------------------------
          ' INSERISCO NUOVA REGISTRAZIONE ANALITICA CON lNumregStanziamenti
          strSQL = "SELECT pa_progr FROM priana WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND pa_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTestmagRef("tm_datregef"))) & _
                   " AND pa_numreg = " & dtrTestmagRef("tm_numregef").ToString & _
                   " AND pa_integr = " & CLN__STD.CStrSQL(dttPN.Rows(0)("pn_integr"))
          ' The analytic lines of the referenced registration are selected by its own date and
          ' number under the integrativa of the first dttPN row.
          dttPrianaRef = OpenRecordset(strSQL, , dbErp)
          For Each dtrPriano As DataRow In dttPrianaRef.Rows
            ' Each copied analytic line needs a fresh progressive: it is read from counter "PA"
            ' and then written back through AggNuma.
            nRiga = LegNuma(strDitta, "PA", " ", 0, True)
            nRiga = AggNuma(strDitta, "PA", " ", 0, nRiga, True, True, strErr, dbErp)

            strSQL = "INSERT INTO priana (codditt, pa_progr, pa_escomp, pa_conto, pa_codcena, pa_codcfam, pa_commeca, " & _
                                         " pa_subcommeca, pa_unmis, pa_quant, pa_darave, pa_importo, pa_impval, pa_impolist, pa_importoda, " & _
                                         " pa_impvalda, pa_impolistda, pa_controp, pa_codvalu, pa_cambio, pa_origine, pa_mmtipork, pa_mmanno, " & _
                                         " pa_mmserie, pa_mmnumdoc, pa_datdoc, pa_numdoc, pa_alfdoc, pa_datreg, pa_numreg, pa_riga, pa_note, " & _
                                         " pa_codart, pa_desart, pa_codcope, pa_codlavo, pa_daore, pa_aore, pa_lotto, pa_mastro, pa_datini, " & _
                                         " pa_datfin, pa_integr, pa_quantda, pa_contocg, pa_livrib, pa_codcenaorig, pa_contoorig, pa_tipore, " & _
                                         " pa_pmtaskid, pa_pmsalcon, pa_pmqtadis, pa_pmvaldis) "
            ' The analytic copy reverses the sign as well. pa_importo, pa_impval and pa_impolist
            ' are negated while the "da" amounts are kept, and date, number, pa_datini and
            ' pa_datfin take the stanziamenti values.
            strSQL &= "SELECT codditt, " & nRiga.ToString & ", " & dttPN.Rows(0)("pn_escomp").ToString & ", pa_conto, pa_codcena, pa_codcfam, pa_commeca, " & _
                                        " pa_subcommeca, pa_unmis, pa_quant, " & _
                                        " CASE WHEN pa_darave = 'D' THEN 'A' ELSE 'D' END, " & _
                                        " pa_importo * -1, pa_impval * -1, pa_impolist * -1, pa_importoda, " & _
                                        " pa_impvalda, pa_impolistda, pa_controp, pa_codvalu, pa_cambio, pa_origine, pa_mmtipork, pa_mmanno, " & _
                                        " pa_mmserie, pa_mmnumdoc, pa_datdoc, pa_numdoc, pa_alfdoc, " & CLN__STD.CDataSQL(strDatreg) & ", " & CLN__STD.NTSCInt(lNumregStanziamenti).ToString & ", pa_riga, pa_note, " & _
                                        " pa_codart, pa_desart, pa_codcope, pa_codlavo, pa_daore, pa_aore, pa_lotto, pa_mastro, " & CLN__STD.CDataSQL(strDatreg) & " , " & CLN__STD.CDataSQL(strDatreg) & ", pa_integr, pa_quantda, pa_contocg, pa_livrib, pa_codcenaorig, pa_contoorig, pa_tipore, " & _
                                        " pa_pmtaskid, pa_pmsalcon, pa_pmqtadis, pa_pmvaldis " & _
                                        " FROM priana WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND pa_progr = " & dtrPriano("pa_progr").ToString
            Execute(strSQL, , dbErp)
          Next
        Next

        ' The same company flag as for the main rows decides whether totals are recomputed, once,
        ' for the new stanziamenti registration.
        If dttAna.Rows.Count > 0 Then
          If CLN__STD.NTSCStr(dttAna.Rows(0)("ac_gprincomp")) = "S" Then
            strSQL = "bussp_aggprincomp " & CLN__STD.CStrSQL(strDitta) & ", " & _
                     CLN__STD.CDataSQL(CLN__STD.NTSCDate(strDatreg)) & ", " & _
                     lNumregStanziamenti.ToString & ", " & _
                     TrovaNdec(0)
            Execute(strSQL, , dbErp)
          End If
        End If

        '----------------------------
        ' STAMPO NUOVO NUMREG STORNO STANZ.
        strSQL = "UPDATE testmag SET " & _
                 " tm_flelvuo = 'S', " & _
                 " tm_datregin = " & CLN__STD.CDataSQL(strDatreg) & ", " & _
                 " tm_numrgin = " & lNumregStanziamenti.ToString & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " AND tm_tipork = " & CLN__STD.CStrSQL(dtrTm("tm_tipork")) & _
                 " AND tm_anno = " & dtrTm("tm_anno").ToString & _
                 " AND tm_serie = " & CLN__STD.CStrSQL(dtrTm("tm_serie")) & _
                 " AND tm_numdoc = " & dtrTm("tm_numdoc").ToString

        ' This runs after the general header UPDATE and targets testmag even for testpar types.
        ' Its tm_datregin and tm_numrgin therefore replace what was written there, pointing at the
        ' stanziamenti registration.
        Execute(strSQL, , dbErp)

      End If

      If bTestpar Then
        ' The Profes copy is made only for testpar headers. It receives lBolli and lNumFinale as
        ' captured at the start, and a failure is rolled back here explicitly.
        If bProfes Then
          'CREO LA REGISTRAZIONE ESATTAMENTE IDENTICA IN PROFES 
          If Not CreaRegistrazione_Profes(strDitta, strDatreg, lBolli, lNumFinale, dtrTm, strInt, strErr, dbErp, dsCove, nAggControp) Then
            If IsInTrans Then AnnullaTrans()
            Return False
          End If
        End If

      End If
      ' Needs both flags. The counterpart account comes from the first prinot row with a VAT
      ' register number, and its an_tipo is passed to GestisciFlagChiusura.
      If bModDII And bCollegaMG_DI Then
        'se ha una scrittura con numero fattura cerco le info  del codice CF inserito
        dtrsRegFa = dttPN.Select("pn_nregiva <> 0")
        If dtrsRegFa.Length > 0 Then
          lcontoForn = CLN__STD.NTSCInt(dtrsRegFa(0)("pn_contocf"))
          ' cerco il tipo pers. per eventualment gestire il flag DTS DTE
          ValCodiceDb(CLN__STD.NTSCStr(lcontoForn), strDitta, "ANAGRA", "N", , dttAna1)
          strvarioTipoAna = CLN__STD.NTSCStr(dttAna1.Rows(0)("an_tipo"))
          nAnnoFv = CLN__STD.NTSCInt(dtrTm("tm_dianno"))
          nNumregFv = CLN__STD.NTSCInt(dtrTm("tm_dinumero"))
        End If

        If nAnnoFv <> 0 And nNumregFv <> 0 Then
          ' The year and number passed come from the first dttPN row. nAnnoFv and nNumregFv, taken
          ' from the header, only decide whether the call happens.
          If Not GestisciFlagChiusura("I", strDitta, strvarioTipoAna, CLN__STD.NTSCInt(dttPN.Rows(0)("pn_dianno")), CLN__STD.NTSCInt(dttPN.Rows(0)("pn_dinumero")), dbErp) Then
            If IsInTrans Then AnnullaTrans()
            Return False

          End If
        End If
      End If


      ' The custom hook runs inside the transaction with dbErp, so its writes are committed or
      ' rolled back together with the posting.
      If Not CreaRegistrazione_pers(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
                        strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, _
                        bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, _
                        strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, _
                        bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dbErp) Then
        If IsInTrans Then AnnullaTrans()
        Return False
      End If

      ' After the commit the connection is closed, so Finally finds it closed and skips the
      ' rollback.
      ChiudiTrans()
      dbErp.Close()

      ' Runs after the commit without a connection of this method. Its result is ignored, so
      ' nothing it does can undo the posting.
      CreaRegistrazione_PersAfterTrans(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
                        strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, _
                        bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, _
                        strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, _
                        bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, _
                        strTipoNumerazVendPerAcqIntra)

      Return True

    Catch ex As Exception

      ' The original exception is wrapped with the last SQL text; the transaction is rolled back
      ' first so nothing partial remains.
      If IsInTrans Then
        AnnullaTrans()
      End If
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

    Finally
      ' Handles every early Return False that left the transaction open. An open connection in a
      ' transaction at this point means the post did not reach the commit.
      If Not dbErp Is Nothing AndAlso (dbErp.State = ConnectionState.Open) Then
        If IsInTrans() Then
          AnnullaTrans()
        End If
        dbErp.Close()
      End If

      dbErp = Nothing

      ' Errors while releasing the instance id are swallowed, so they cannot hide the method's own
      ' result or exception.
      Try
        If bCa2 = True Then
          ResetTblInstId("TTKEYS", , lIdInstrp)
        End If
      Catch

      End Try

      ' Emptied whether or not they were filled; both were created at declaration, so they are
      ' never Nothing here.
      dttTestmagRef.Clear()

      dttPrianaRef.Clear()
    End Try

  End Function

End Class
