' Builds and checks the analytical-accounting split of a general-ledger posting row.
' CompilaDaAnacent reads the distribution rows for the row's account through oCldIedf.GetAnacent,
' validates each target account and its budgets, and appends one row per target to the caller's
' table, splitting the amount by percentage and drawing a new progressive number for each;
' GetMastroAnagCa supplies each row's mastro. ControllaDateCompentenzaSeUgualiFraCgCa compares the
' posting row's competence dates with the split rows already held in dsShared, picking the table
' by the bCa and bCa2 flags. Every method routes exceptions through GestError, which either throws
' or raises a remote event depending on GestErrorCallThrow.
Imports SytaVan.CLN__STD
Imports System.Math
Imports System.Data.Common

Partial Public Class CLETXIEDF
    Inherits CLE__BASE

    Public Overridable Function ControllaDateCompentenzaSeUgualiFraCgCa(ByRef dtrPrinot As DataRow) As Boolean
      Try
        ' Only rows with a non-blank xx_flci are compared; any other row passes at once.
        If NTSCStr(dtrPrinot!xx_flci).Trim <> "" Then
          Select Case NTSCStr(dtrPrinot!xx_accperi).ToUpper
            ' Rows whose xx_accperi is N or V are accepted without comparing dates.
            Case "N", "V"
              Return True
          End Select

          ' bCa is tested first, so when both flags are set only PRIANAFULL is compared.
          If bCa Then
            For Each dtrT As DataRow In dsShared.Tables("PRIANAFULL").Select("pa_datreg = " & CDataSQL(NTSCDate(dtrPrinot!pn_datreg)) & _
                                                                             " AND pa_numreg = " & NTSCInt(dtrPrinot!pn_numreg) & _
                                                                             " AND pa_riga = " & NTSCInt(dtrPrinot!pn_riga))
              ' Dates are compared by their string forms. A single split row with a different
              ' start or end date fails the check, while a posting with no matching split rows
              ' passes.
              If NTSCStr(dtrPrinot!pn_datini) <> NTSCStr(dtrT!pa_datini) Or NTSCStr(dtrPrinot!pn_datfin) <> NTSCStr(dtrT!pa_datfin) Then
                Return False
              End If
            Next
          ElseIf bCa2 Then
            For Each dtrT2 As DataRow In dsShared.Tables("PRIANA2FULL").Select("pa2_datreg = " & CDataSQL(NTSCDate(dtrPrinot!pn_datreg)) & _
                                                                               " AND pa2_numreg = " & NTSCInt(dtrPrinot!pn_numreg) & _
                                                                               " AND pa2_riga = " & NTSCInt(dtrPrinot!pn_riga))
              If NTSCStr(dtrPrinot!pn_datini) <> NTSCStr(dtrT2!pa2_datini) Or NTSCStr(dtrPrinot!pn_datfin) <> NTSCStr(dtrT2!pa2_datfin) Then
                Return False
              End If
            Next
          End If
        End If

        Return True

      Catch ex As Exception
        ' When the error goes to the remote event instead of being thrown, the function reaches
        ' its end without a Return and so yields False, the Boolean default.
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try
    End Function

    ''' <summary>
    ''' Returns False when the account has no distribution rows or when any lookup, budget check or
    ''' numbering step fails. Rows appended to dttPriana by earlier iterations stay there.
    ''' </summary>
    Public Overridable Function CompilaDaAnacent(ByRef dtrPrinot As DataRow, ByRef dttPriana As DataTable) As Boolean
      Dim dttAnacent As New DataTable
      Dim dttTmp As New DataTable
      Dim i As Integer = 0
      Dim nRighe As Integer = 0
      Dim lConto As Integer = 0
      Dim dImporto As Decimal = 0
      Dim dImpval As Decimal = 0
      Dim dImportoda As Decimal = 0
      Dim dImpvalda As Decimal = 0
      Dim dTotImpval As Decimal = 0
      Dim dTotImporto As Decimal = 0
      Dim strDarave As String = "A"
      Dim dImportoOrig As Decimal = 0
      Dim dImpvalOrig As Decimal = 0
      Dim bTestBudget As Boolean
      Dim lProgr As Integer
      Dim strDescr As String
      Try
        If Not oCldIedf.GetAnacent(strDittaCorrente, NTSCInt(dtrPrinot!pn_conto), dttAnacent) Then Return False
        If dttAnacent.Rows.Count = 0 Then Return False

        ' A nonzero pn_dare makes the posting a debit (D); otherwise pn_avere is used as a credit
        ' (A). The currency amount is taken only when pn_codvalu is nonzero and otherwise stays 0.
        If NTSCDec(dtrPrinot!pn_dare) <> 0 Then
          dImportoOrig = NTSCDec(dtrPrinot!pn_dare)
          If NTSCInt(dtrPrinot!pn_codvalu) <> 0 Then dImpvalOrig = NTSCDec(dtrPrinot!pn_dareval) Else dImpvalOrig = 0
          strDarave = "D"
        Else
          dImportoOrig = NTSCDec(dtrPrinot!pn_avere)
          If NTSCInt(dtrPrinot!pn_codvalu) <> 0 Then dImpvalOrig = NTSCDec(dtrPrinot!pn_avereval) Else dImpvalOrig = 0
          strDarave = "A"
        End If

        nRighe = dttAnacent.Rows.Count
        For i = 0 To dttAnacent.Rows.Count - 1
          nRighe += 1
          lConto = NTSCInt(dttAnacent.Rows(i)!anc_contoca)
          ' dttTmp receives the ANAGCA record of the target account. Its ac_flci, ac_descr1 and
          ' ac_accperi drive the budget checks, the description and the date shift below.
          If Not oCldIedf.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGCA", "N", "", dttTmp, "", "", "") Then Return False
          If dttTmp.Rows.Count = 0 Then Return False

          bTestBudget = True
          bTestBudget = CBool(oCldIedf.GetSettingBus("OPZIONI", ".", ".", "TestBudget", "-1", " ", "-1"))
          ' On each target, budget existence is checked for the cost centre. The family is also
          ' checked when ac_flci is 3 or 4, and the automatic order nCommessaAutoCA when ac_flci
          ' is 2 or 4.
          If bTestBudget Then
            If Not oCldIedf.EsisteBudget(strDittaCorrente, "E", lConto, NTSCInt(dttAnacent.Rows(i)!anc_codcena), " ", 0, " ", NTSCInt(dtrPrinot!pn_escomp), bTestBudget) Then Return False
            If dttTmp.Rows(0)!ac_flci.ToString = "3" Or dttTmp.Rows(0)!ac_flci.ToString = "4" Then
              If Not oCldIedf.EsisteBudget(strDittaCorrente, "L", lConto, 0, NTSCStr(dttAnacent.Rows(i)!anc_codcfam), 0, " ", NTSCInt(dtrPrinot!pn_escomp), bTestBudget) Then Return False
            End If
            If dttTmp.Rows(0)!ac_flci.ToString = "2" Or dttTmp.Rows(0)!ac_flci.ToString = "4" Then
              If Not oCldIedf.EsisteBudget(strDittaCorrente, "C", lConto, 0, " ", nCommessaAutoCA, " ", NTSCInt(dtrPrinot!pn_escomp), bTestBudget) Then Return False
            End If
          End If

          ' Every row but the last gets its percentage of the original amount, and the last row
          ' takes whatever remains, so the parts add up to the original despite rounding. For
          ' example, with two decimals, 10.00 split 33/33/34 gives 3.30, 3.30 and 10.00 - 6.60 =
          ' 3.40. A last row with zero percent gets nothing.
          If i = dttAnacent.Rows.Count - 1 Then
            If NTSCDec(dttAnacent.Rows(i)!anc_perc) <> 0 Then
              dImportoda = dImportoOrig - dTotImporto
              dImpvalda = dImpvalOrig - dTotImpval
            Else
              dImportoda = 0
              dImpvalda = 0
            End If
          Else
            dImportoda = ArrDbl(dImportoOrig * NTSCDec(dttAnacent.Rows(i)!anc_perc) / 100, oCldIedf.TrovaNdec(0))
            dImpvalda = ArrDbl(dImpvalOrig * NTSCDec(dttAnacent.Rows(i)!anc_perc) / 100, oCldIedf.TrovaNdec(NTSCInt(dtrPrinot!pn_codvalu)))
          End If

          ' Credit amounts are stored negated in pa_importo and pa_impval, while the da fields and
          ' the running totals keep the unsigned value.
          If strDarave = "A" Then
            dImporto = dImportoda * -1
            dImpval = dImpvalda * -1
          Else
            dImporto = dImportoda
            dImpval = dImpvalda
          End If

          dTotImpval += dImpvalda
          dTotImporto += dImportoda

          dttPriana.Rows.Add(dttPriana.NewRow())
          With dttPriana.Rows(dttPriana.Rows.Count - 1)
            !codditt = strDittaCorrente
            lProgr = 0
            ' The progressive is read and then advanced through the PA numbering. A zero result
            ' aborts the whole split.
            lProgr = oCldIedf.LegNuma(strDittaCorrente, "PA", " ", 0, True)
            lProgr = oCldIedf.AggNuma(strDittaCorrente, "PA", " ", 0, lProgr, True, True, "", Nothing)
            If lProgr = 0 Then Return False
            !pa_progr = lProgr
            !pa_escomp = dtrPrinot!pn_escomp
            !pa_contocg = dtrPrinot!pn_conto
            !pa_riga = dtrPrinot!pn_riga
            !pa_conto = lConto
            !xx_conto = dttTmp.Rows(0)!ac_descr1
            !pa_mastro = GetMastroAnagCa(NTSCInt(lConto))
            !pa_codcena = dttAnacent.Rows(i)!anc_codcena
            !pa_codcfam = dttAnacent.Rows(i)!anc_codcfam
            strDescr = ""
            ' Description fields are filled only when their lookup succeeds; otherwise they are
            ' left unset.
            If oCldIedf.ValCodiceDb(NTSCStr(dttAnacent.Rows(i)!anc_codcena), strDittaCorrente, "TABCENA", "N", strDescr, Nothing, "", "", "") Then !xx_codcena = strDescr
            strDescr = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dttAnacent.Rows(i)!anc_codcfam), strDittaCorrente, "TABCFAM", "S", strDescr, Nothing, "", "", "") Then !xx_codcfam = strDescr
            !pa_commeca = 0
            ' The order is set only for accounts with ac_flci 2 or 4, and only when
            ' nCommessaAutoCA validates in COMMESS; otherwise pa_commeca stays 0.
            If dttTmp.Rows(0)!ac_flci.ToString = "2" Or dttTmp.Rows(0)!ac_flci.ToString = "4" Then
              strDescr = ""
              If oCldIedf.ValCodiceDb(NTSCStr(nCommessaAutoCA), strDittaCorrente, "COMMESS", "N", strDescr, Nothing, "", "", "") Then
                !pa_commeca = nCommessaAutoCA
                !xx_commeca = strDescr
              End If
            End If
            !pa_subcommeca = " "
            !pa_quant = 0
            !pa_darave = strDarave
            !pa_importo = dImporto
            !pa_impval = dImpval
            !pa_impolist = 0
            !pa_importoda = dImportoda
            !pa_impvalda = dImpvalda
            !pa_impolistda = 0
            !pa_controp = dtrPrinot!pn_controp
            strDescr = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrPrinot!pn_controp), strDittaCorrente, "ANAGRA", "N", strDescr, Nothing, "", "", "") Then !xx_controp = strDescr
            !pa_codvalu = dtrPrinot!pn_codvalu
            !pa_cambio = dtrPrinot!pn_cambio
            !pa_datini = dtrPrinot!pn_datini
            !pa_datfin = dtrPrinot!pn_datfin
            ' For accounts with ac_accperi S, a one-day competence period is widened by moving the
            ' end date one day later, so equal start and end dates D become D to D+1.
            If NTSCDate(!pa_datini) = NTSCDate(!pa_datfin) And NTSCStr(dttTmp.Rows(0)!ac_accperi) = "S" Then !pa_datfin = DateAdd("d", 1, NTSCDate(!pa_datfin))
            !pa_quantda = 0
            !pa_contocg = dtrPrinot!pn_conto
            !pa_livrib = 0
            !pa_codcenaorig = 0
            !pa_pmtaskid = 0
            !pa_pmsalcon = "C"
            !pa_pmqtadis = 0
            !pa_pmvaldis = 0
            !xx_pmqtadisda = 0
            !xx_pmvaldisda = 0
            !xx_pmqtares = 0
            !xx_pmvalres = 0
            !xx_pmqtarim = 0
            !xx_pmvalrim = 0
            !xx_prevgrup = "N"
            !xx_gestcost = "1"
            !pa_datreg = dtrPrinot!pn_datreg
            !pa_numreg = dtrPrinot!pn_numreg
          End With
        Next

        Return True

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try
    End Function

    ''' <summary>
    ''' Looks up the analytical account in ANAGCA and returns the ac_codmaca of its first record. It
    ''' returns 0 when the lookup fails or when an error is reported through the remote event.
    ''' </summary>
    Public Overridable Function GetMastroAnagCa(ByVal lConto As Integer) As Integer
      Dim dttTmp As New DataTable
      Try
        If oCldIedf.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGCA", "N", "", dttTmp, "", "", "") Then
          Return NTSCInt(dttTmp.Rows(0)!ac_codmaca)
        End If
        Return 0

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
        Return 0
      Finally
        ' Finally runs after both returns and after errors, so the lookup table is released each
        ' time.
        dttTmp.Clear()
        dttTmp.Dispose()
      End Try
    End Function
End Class
