Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>
  ''' Splits a document into the instalments of its payment terms nCodpaga (tabpaga) and gives back
  ''' their count; from index 1 strDatsca the due dates, dImpsca/dImpscaval the amounts (lire/euro,
  ''' currency) and nTippaga the payment types. 0, with strErr, when the terms are missing or give
  ''' more instalments than nTippaga holds.
  ''' Amounts: with the particular conditions (tb_flcondp = "S", at most 6 instalments) each one is
  ''' tb_quota_n % of its base tb_base_n (T total, I VAT, S VAT + expenses, M goods, N goods +
  ''' expenses, R what the previous ones left); otherwise the total is split evenly, after the
  ''' first-instalment exception tb_prirata (1 the first is the VAT alone, 2 VAT + expenses alone,
  ''' 3 the VAT on the first, 4 VAT + expenses on the first). What rounding leaves goes to the last.
  ''' Dates: from strDatrif (the fixed date tb_datafdec when tb_decpaga is 6), the days of the
  ''' instalment (tb_gioiniz, tb_gioiniz2, then every tb_gioperi; tb_giorni_n with the particular
  ''' conditions; multiples of 30 count as months), to the end of the month for tb_decpaga 2 (and 5
  ''' but for the first), then the fixed day, the excluded months (the customer's lConto, else the
  ''' terms'; tb_shiftm = "S" moves the following instalments too) and the art. 62/2012 limit
  ''' (tb_ggcalend A/B: 30/60 days from the end of the month of strDatrif).
  ''' </summary>
  Public Overridable Function CalcolaScad(ByVal strDitta As String, ByVal nCodpaga As Integer, ByVal strDatrif As String,
                                          ByVal dTotfat As Decimal, ByVal dTotfatval As Decimal,
                                          ByVal dIva As Decimal, ByVal dIvaval As Decimal,
                                          ByVal dSpese As Decimal, ByVal dSpeseval As Decimal,
                                          ByRef strDatsca() As String, ByRef dImpsca() As Decimal, ByRef dImpscaval() As Decimal,
                                          ByRef nTippaga() As Integer, ByRef strErr As String,
                                          ByVal nValuta As Integer, ByVal lConto As Integer) As Integer
    Dim dttPaga As DataTable = Nothing
    Dim dttAnagra As DataTable = Nothing
    Dim k As Integer
    Try
      strErr = ""
      dttPaga = oCldLbme.LeggiTabpaga(nCodpaga)
      If dttPaga.Rows.Count = 0 Then
        strErr = oApp.Tr(Me, 130100000000267001, "Codice pagamento |" & nCodpaga.ToString & "| inesistente: scadenze non calcolate.")
        Return 0
      End If
      Dim r As DataRow = dttPaga.Rows(0)
      Dim bCondp As Boolean = NTSCStr(r("tb_flcondp")) = "S"
      Dim nDecpaga As Integer = NTSCInt(r("tb_decpaga"))
      Dim nRate As Integer = Math.Max(NTSCInt(r("tb_numrate")), 1)
      If bCondp Then nRate = Math.Min(nRate, 6)

      Dim nMaxRate As Integer = If(nTippaga Is Nothing, 0, nTippaga.GetUpperBound(0))
      If nRate > nMaxRate Then
        strErr = oApp.Tr(Me, 130100000000267002, "Il pagamento |" & nCodpaga.ToString & "| prevede |" & nRate.ToString &
                         "| rate: il documento ne può ricevere al massimo |" & nMaxRate.ToString & "|.")
        Return 0
      End If

      ' --- amounts
      Dim nDec As Integer = ocldBase.TrovaNdec(0)
      Dim nDecVal As Integer = ocldBase.TrovaNdec(nValuta)
      Dim dRata(nRate) As Decimal
      Dim dRataVal(nRate) As Decimal
      If bCondp Then
        Dim dResto As Decimal = dTotfat
        Dim dRestoVal As Decimal = dTotfatval
        For k = 1 To nRate
          Dim dQuota As Decimal = NTSCDec(r("tb_quota_" & k.ToString))
          Dim strBase As String = NTSCStr(r("tb_base_" & k.ToString)).Trim
          dRata(k) = Math.Round(BaseQuota(strBase, dTotfat, dIva, dSpese, dResto) * dQuota / 100D, nDec, MidpointRounding.AwayFromZero)
          dRataVal(k) = Math.Round(BaseQuota(strBase, dTotfatval, dIvaval, dSpeseval, dRestoVal) * dQuota / 100D, nDecVal, MidpointRounding.AwayFromZero)
          dResto -= dRata(k)
          dRestoVal -= dRataVal(k)
        Next
        dRata(nRate) += dResto
        dRataVal(nRate) += dRestoVal
      Else
        Dim dFisso As Decimal = 0, dFissoVal As Decimal = 0
        Dim nDa As Integer = 1
        Select Case NTSCInt(r("tb_prirata"))
          Case 1 : dFisso = dIva : dFissoVal = dIvaval : If nRate > 1 Then nDa = 2
          Case 2 : dFisso = dIva + dSpese : dFissoVal = dIvaval + dSpeseval : If nRate > 1 Then nDa = 2
          Case 3 : dFisso = dIva : dFissoVal = dIvaval
          Case 4 : dFisso = dIva + dSpese : dFissoVal = dIvaval + dSpeseval
        End Select
        Ripartisci(dTotfat - dFisso, nDa, nRate, nDec, dRata)
        Ripartisci(dTotfatval - dFissoVal, nDa, nRate, nDecVal, dRataVal)
        dRata(1) += dFisso
        dRataVal(1) += dFissoVal
      End If

      ' --- dates
      Dim dtRif As Date = NTSCDate(strDatrif)
      If nDecpaga = 6 AndAlso Not IsDBNull(r("tb_datafdec")) Then dtRif = NTSCDate(r("tb_datafdec"))
      Dim nGiofiss As Integer = NTSCInt(r("tb_giofiss"))
      Dim nMese1 As Integer = NTSCInt(r("tb_mesees1"))
      Dim nMese2 As Integer = NTSCInt(r("tb_mesees2"))
      If lConto <> 0 Then
        dttAnagra = oCldLbme.LeggiAnagraScad(strDitta, lConto)
        If dttAnagra.Rows.Count > 0 Then
          With dttAnagra.Rows(0)
            If NTSCInt(!an_mesees1) <> 0 OrElse NTSCInt(!an_mesees2) <> 0 Then
              nMese1 = NTSCInt(!an_mesees1)
              nMese2 = NTSCInt(!an_mesees2)
            End If
            If NTSCInt(!an_giofiss) <> 0 Then nGiofiss = NTSCInt(!an_giofiss)
          End With
        End If
      End If
      Dim bShift As Boolean = NTSCStr(r("tb_shiftm")) = "S"
      Dim dtLimite As Date = Date.MaxValue
      Select Case NTSCStr(r("tb_ggcalend")).Trim
        Case "A" : dtLimite = FineMese(NTSCDate(strDatrif)).AddDays(30)
        Case "B" : dtLimite = FineMese(NTSCDate(strDatrif)).AddDays(60)
      End Select

      If strDatsca Is Nothing OrElse strDatsca.GetUpperBound(0) < nRate Then ReDim Preserve strDatsca(nRate)
      If dImpsca Is Nothing OrElse dImpsca.GetUpperBound(0) < nRate Then ReDim Preserve dImpsca(nRate)
      If dImpscaval Is Nothing OrElse dImpscaval.GetUpperBound(0) < nRate Then ReDim Preserve dImpscaval(nRate)

      Dim nGiorni As Integer = 0
      Dim nSpostati As Integer = 0
      For k = 1 To nRate
        If bCondp Then
          nGiorni = NTSCInt(r("tb_giorni_" & k.ToString))
        ElseIf k = 1 Then
          nGiorni = NTSCInt(r("tb_gioiniz"))
        ElseIf k = 2 AndAlso NTSCInt(r("tb_gioiniz2")) <> 0 Then
          nGiorni = NTSCInt(r("tb_gioiniz2"))
        Else
          nGiorni += NTSCInt(r("tb_gioperi"))
        End If
        Dim bFineMese As Boolean = nDecpaga = 2 OrElse (nDecpaga = 5 AndAlso k > 1)
        Dim dtSca As Date = DataRata(dtRif, nGiorni, nSpostati, bFineMese, nGiofiss)
        ' An instalment falling in an excluded month goes on by a month (and the following ones
        ' with it when tb_shiftm is set).
        Dim nMesi As Integer = 0
        While nMesi < 12 AndAlso (dtSca.Month = nMese1 OrElse dtSca.Month = nMese2)
          nMesi += 1
          dtSca = DataRata(dtRif, nGiorni, nSpostati + nMesi, bFineMese, nGiofiss)
        End While
        If bShift Then nSpostati += nMesi
        If dtSca > dtLimite Then dtSca = dtLimite

        strDatsca(k) = dtSca.ToShortDateString
        dImpsca(k) = dRata(k)
        dImpscaval(k) = dRataVal(k)
        nTippaga(k) = If(bCondp AndAlso NTSCInt(r("tb_tipp_" & k.ToString)) <> 0, NTSCInt(r("tb_tipp_" & k.ToString)), NTSCInt(r("tb_tippaga")))
      Next
      ' Slots past the last instalment are cleared, for callers that hand the same arrays again.
      For k = nRate + 1 To strDatsca.GetUpperBound(0) : strDatsca(k) = "" : Next
      For k = nRate + 1 To dImpsca.GetUpperBound(0) : dImpsca(k) = 0 : Next
      For k = nRate + 1 To dImpscaval.GetUpperBound(0) : dImpscaval(k) = 0 : Next
      For k = nRate + 1 To nTippaga.GetUpperBound(0) : nTippaga(k) = 0 : Next
      Return nRate
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return 0
    End Try
  End Function

  ''' <summary>The base of an instalment of the particular conditions (tb_base_n).</summary>
  Protected Overridable Function BaseQuota(ByVal strBase As String, ByVal dTotale As Decimal, ByVal dIva As Decimal, ByVal dSpese As Decimal, ByVal dResto As Decimal) As Decimal
    Select Case strBase
      Case "I" : Return dIva
      Case "S" : Return dIva + dSpese
      Case "M" : Return dTotale - dIva - dSpese
      Case "N" : Return dTotale - dIva
      Case "R" : Return dResto
      Case Else : Return dTotale
    End Select
  End Function

  ''' <summary>Splits dImporto evenly over instalments nDa..nA (rounded), the last taking the rest.</summary>
  Protected Overridable Sub Ripartisci(ByVal dImporto As Decimal, ByVal nDa As Integer, ByVal nA As Integer, ByVal nDec As Integer, ByRef dRata() As Decimal)
    Dim dQuota As Decimal = Math.Round(dImporto / (nA - nDa + 1), nDec, MidpointRounding.AwayFromZero)
    For k As Integer = nDa To nA - 1
      dRata(k) = dQuota
      dImporto -= dQuota
    Next
    dRata(nA) = dImporto
  End Sub

  ''' <summary>
  ''' The due date nGiorni after dtRif (multiples of 30 as months) moved on by nMesiIn months, at
  ''' the end of its month with bFineMese, then to the fixed day nGiofiss (of the next month when
  ''' the date is past it).
  ''' </summary>
  Protected Overridable Function DataRata(ByVal dtRif As Date, ByVal nGiorni As Integer, ByVal nMesiIn As Integer, ByVal bFineMese As Boolean, ByVal nGiofiss As Integer) As Date
    Dim dt As Date
    If nGiorni Mod 30 = 0 Then dt = dtRif.AddMonths(nGiorni \ 30 + nMesiIn) Else dt = dtRif.AddDays(nGiorni).AddMonths(nMesiIn)
    If bFineMese Then dt = FineMese(dt)
    If nGiofiss > 0 Then
      If dt.Day > nGiofiss Then dt = New Date(dt.Year, dt.Month, 1).AddMonths(1)
      dt = New Date(dt.Year, dt.Month, Math.Min(nGiofiss, Date.DaysInMonth(dt.Year, dt.Month)))
    End If
    Return dt
  End Function

  Protected Shared Function FineMese(ByVal dt As Date) As Date
    Return New Date(dt.Year, dt.Month, Date.DaysInMonth(dt.Year, dt.Month))
  End Function
End Class
