Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>A column of a row, 0/"" when the table has no such column.</summary>
  Protected Shared Function Col(ByVal dtr As DataRow, ByVal strCol As String) As Object
    If dtr Is Nothing OrElse Not dtr.Table.Columns.Contains(strCol) Then Return Nothing
    Return dtr(strCol)
  End Function

  ''' <summary>
  ''' The totals of a document: header dtrET, body dttEC (rows not deleted; dttETC, the header's
  ''' extra table, isn't read). The goods are the rows' values (ec_valore, ec_valorev), less the
  ''' header discounts (et_scont1, et_scont2, et_scopag), split by VAT code (ec_codiva); the
  ''' expenses (et_speinc, et_speacc, et_speimb) and the professional's general expenses
  ''' (et_perspegen % with et_flspegen "S", on oclPar.nCodivaspegen) and fund contribution (the
  ''' amount et_cascom with et_flcascom "S", on oclPar.nCodivacascom) join the VAT code with the
  ''' largest taxable; the VAT is the code's rate (tabciva.tb_aliq) on its taxable. The stamp duty
  ''' (with bCalcolaBolli) is that of the stamp settings (tabbotr.tb_impboes), due when the taxable of
  ''' their exempt VAT codes (tb_codesb_1..8) passes their least amount (tb_impftes), else the
  ''' header's stays. The withholding (et_perrite %) is on the fees plus general expenses. Results in
  ''' oTestata (8 VAT lines from index 0, 20 counterparts) and oCorpo (one per body row).
  ''' </summary>
  Public Overridable Function CalcolaDoc(ByVal strDitta As String, ByRef oclPar As Parametri, ByVal dtrET As DataRow, ByVal dttETC As DataTable,
                                         ByVal dttEC As DataTable, ByRef oTestata As OutTestata, ByRef oCorpo() As OutCorpo, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      If oTestata Is Nothing Then oTestata = New OutTestata
      If oclPar Is Nothing Then oclPar = New Parametri
      Dim nValuta As Integer = NTSCInt(Col(dtrET, "et_valuta"))
      Dim nDec As Integer = ocldBase.TrovaNdec(0)
      Dim nDecV As Integer = ocldBase.TrovaNdec(nValuta)
      Dim lstCod As New List(Of Integer)
      Dim dLordo As New Dictionary(Of Integer, Decimal)
      Dim dLordoV As New Dictionary(Of Integer, Decimal)
      Dim lstContr As New List(Of Integer)
      Dim dContr As New Dictionary(Of Integer, Decimal)
      Dim dContrV As New Dictionary(Of Integer, Decimal)
      Dim nRiga As Integer = 0

      ' --- body
      With oTestata
        If dttEC IsNot Nothing Then
          If oCorpo Is Nothing OrElse oCorpo.GetUpperBound(0) < dttEC.Rows.Count Then ReDim Preserve oCorpo(dttEC.Rows.Count)
          For Each dtr As DataRow In dttEC.Rows
            If dtr.RowState = DataRowState.Deleted Then Continue For
            Dim nCodiva As Integer = NTSCInt(Col(dtr, "ec_codiva"))
            Dim dVal As Decimal = NTSCDec(Col(dtr, "ec_valore"))
            Dim dValV As Decimal = If(nValuta <> 0, NTSCDec(Col(dtr, "ec_valorev")), 0D)
            If Not dLordo.ContainsKey(nCodiva) Then lstCod.Add(nCodiva) : dLordo(nCodiva) = 0 : dLordoV(nCodiva) = 0
            dLordo(nCodiva) += dVal
            dLordoV(nCodiva) += dValV
            Dim nContr As Integer = NTSCInt(Col(dtr, "ec_controp"))
            If Not dContr.ContainsKey(nContr) Then lstContr.Add(nContr) : dContr(nContr) = 0 : dContrV(nContr) = 0
            dContr(nContr) += dVal
            dContrV(nContr) += dValV
            .dTotlordo += dVal
            .dTotlordov += dValV
            .dTotquant += NTSCDec(Col(dtr, "ec_quant"))
            oCorpo(nRiga) = New OutCorpo With {.nRiga = NTSCInt(Col(dtr, "ec_riga")), .nCodiva = nCodiva, .dValore = dVal, .dValorev = dValV}
            nRiga += 1
          Next
        End If

        ' --- header discounts on the goods, the rounding on the largest code
        Dim dFatt As Decimal = (1D - NTSCDec(Col(dtrET, "et_scont1")) / 100D) * (1D - NTSCDec(Col(dtrET, "et_scont2")) / 100D) *
                               (1D - NTSCDec(Col(dtrET, "et_scopag")) / 100D)
        .dTotMerce = Math.Round(.dTotlordo * dFatt, nDec, MidpointRounding.AwayFromZero)
        .dTotmercev = Math.Round(.dTotlordov * dFatt, nDecV, MidpointRounding.AwayFromZero)
        Dim dImp As New Dictionary(Of Integer, Decimal)
        Dim dImpV As New Dictionary(Of Integer, Decimal)
        Dim nMagg As Integer = 0
        Dim bMagg As Boolean = False
        For Each nCod As Integer In lstCod
          dImp(nCod) = Math.Round(dLordo(nCod) * dFatt, nDec, MidpointRounding.AwayFromZero)
          dImpV(nCod) = Math.Round(dLordoV(nCod) * dFatt, nDecV, MidpointRounding.AwayFromZero)
          If Not bMagg OrElse Math.Abs(dImp(nCod)) > Math.Abs(dImp(nMagg)) Then nMagg = nCod : bMagg = True
        Next
        If bMagg Then
          Dim dSomma As Decimal = 0, dSommaV As Decimal = 0
          For Each nCod As Integer In lstCod : dSomma += dImp(nCod) : dSommaV += dImpV(nCod) : Next
          dImp(nMagg) += .dTotMerce - dSomma
          dImpV(nMagg) += .dTotmercev - dSommaV
        End If
        .dAbbuono = NTSCDec(Col(dtrET, "et_abbuono"))
        .dAbbuonov = NTSCDec(Col(dtrET, "et_abbuonov"))
        .dPagato = NTSCDec(Col(dtrET, "et_pagato"))
        .dTotomag = NTSCDec(Col(dtrET, "et_totomag"))
        .dTotomagv = NTSCDec(Col(dtrET, "et_totomagv"))

        ' --- the professional's general expenses and fund contribution
        .dEdCompens = .dTotMerce
        If NTSCStr(Col(dtrET, "et_flspegen")) = "S" Then
          .dEdSpegen = Math.Round(.dTotMerce * NTSCDec(Col(dtrET, "et_perspegen")) / 100D, nDec, MidpointRounding.AwayFromZero)
          AggiungiImponibile(lstCod, dImp, dImpV, If(oclPar.nCodivaspegen <> 0, oclPar.nCodivaspegen, nMagg), .dEdSpegen, 0D)
        End If
        .dBaseCascom = .dEdCompens + .dEdSpegen
        If NTSCStr(Col(dtrET, "et_flcascom")) = "S" AndAlso NTSCDec(Col(dtrET, "et_cascom")) <> 0 Then
          AggiungiImponibile(lstCod, dImp, dImpV, If(oclPar.nCodivacascom <> 0, oclPar.nCodivacascom, nMagg), NTSCDec(Col(dtrET, "et_cascom")), 0D)
        End If
        .dBaseRit = .dEdCompens + .dEdSpegen
        .dEdRitenut = Math.Round(.dBaseRit * NTSCDec(Col(dtrET, "et_perrite")) / 100D, nDec, MidpointRounding.AwayFromZero)
        .dEdNonsogg = NTSCDec(Col(dtrET, "et_nonsogg"))
        .dEdNonsoggiva = NTSCDec(Col(dtrET, "et_nonsoggiva"))
        .dEdTotaccscal = NTSCDec(Col(dtrET, "et_totaccscal"))

        ' --- expenses on the largest code
        .dSpeinc = NTSCDec(Col(dtrET, "et_speinc")) : .dSpeincv = NTSCDec(Col(dtrET, "et_speincv"))
        .dSpeacc = NTSCDec(Col(dtrET, "et_speacc")) : .dSpeaccv = NTSCDec(Col(dtrET, "et_speaccv"))
        Dim dSpeimb As Decimal = NTSCDec(Col(dtrET, "et_speimb")), dSpeimbv As Decimal = NTSCDec(Col(dtrET, "et_speimbv"))
        AggiungiImponibile(lstCod, dImp, dImpV, nMagg, .dSpeinc + .dSpeacc + dSpeimb, .dSpeincv + .dSpeaccv + dSpeimbv)

        ' --- VAT lines
        If lstCod.Count > 8 Then
          strMsg = oApp.Tr(Me, 130100000000267010, "Il documento ha più di 8 codici IVA: sono considerati i primi 8.")
        End If
        Dim dEsente As Decimal = 0
        Dim dttBotr As DataTable = ocldBase.OpenRecordset("SELECT * FROM tabbotr")
        Dim lstEsenti As New List(Of Integer)
        For j As Integer = 1 To 8
          If dttBotr.Rows.Count > 0 Then lstEsenti.Add(NTSCInt(dttBotr.Rows(0)("tb_codesb_" & j)))
        Next
        For i As Integer = 0 To Math.Min(lstCod.Count, 8) - 1
          Dim nCod As Integer = lstCod(i)
          Dim dAliq As Decimal = oCldLbme.LeggiAliquotaIva(nCod)
          .nCodiva(i) = nCod
          .dImponib(i) = dImp(nCod)
          .dImponibv(i) = dImpV(nCod)
          .dImposta(i) = Math.Round(dImp(nCod) * dAliq / 100D, nDec, MidpointRounding.AwayFromZero)
          .dImpostav(i) = Math.Round(dImpV(nCod) * dAliq / 100D, nDecV, MidpointRounding.AwayFromZero)
          If nCod <> 0 AndAlso lstEsenti.Contains(nCod) Then dEsente += dImp(nCod)
          .dTotImpon += .dImponib(i) : .dTotImponv += .dImponibv(i)
          .dTotIva += .dImposta(i) : .dTotIvav += .dImpostav(i)
        Next

        ' --- stamp duty
        .dBolli = NTSCDec(Col(dtrET, "et_bolli")) : .dBolliv = NTSCDec(Col(dtrET, "et_bolliv"))
        If oclPar.bCalcolaBolli Then
          .dBolli = If(dttBotr.Rows.Count > 0 AndAlso dEsente > NTSCDec(dttBotr.Rows(0)("tb_impftes")), NTSCDec(dttBotr.Rows(0)("tb_impboes")), 0D)
          .dBolliv = 0
        End If
        .dTotSpese = .dSpeinc + .dSpeacc + dSpeimb + .dBolli
        .dTotSpesev = .dSpeincv + .dSpeaccv + dSpeimbv + .dBolliv

        ' --- totals
        .dTotdoc = .dTotImpon + .dTotIva + .dBolli
        .dTotdocv = .dTotImponv + .dTotIvav + .dBolliv
        .dRimanenza = .dTotdoc - .dPagato - .dAbbuono
        .dRimanenzav = .dTotdocv - .dAbbuonov
        .dEdTotdapagare = .dTotdoc - .dEdRitenut - .dPagato

        ' --- counterparts (20)
        For i As Integer = 0 To Math.Min(lstContr.Count, 20) - 1
          .nCcontr(i) = lstContr(i)
          .dImpocont(i) = Math.Round(dContr(lstContr(i)) * dFatt, nDec, MidpointRounding.AwayFromZero)
          .dImpcontv(i) = Math.Round(dContrV(lstContr(i)) * dFatt, nDecV, MidpointRounding.AwayFromZero)
          .dTotimpocontr += .dImpocont(i)
        Next
        .dTotimporighe = .dTotMerce
      End With
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private Shared Sub AggiungiImponibile(ByVal lstCod As List(Of Integer), ByVal dImp As Dictionary(Of Integer, Decimal), ByVal dImpV As Dictionary(Of Integer, Decimal),
                                        ByVal nCod As Integer, ByVal dImporto As Decimal, ByVal dImportoV As Decimal)
    If dImporto = 0 AndAlso dImportoV = 0 Then Exit Sub
    If Not dImp.ContainsKey(nCod) Then lstCod.Add(nCod) : dImp(nCod) = 0 : dImpV(nCod) = 0
    dImp(nCod) += dImporto
    dImpV(nCod) += dImportoV
  End Sub
End Class
