Option Strict Off
Option Explicit On

''' <summary>
''' The head's hooks of the expenses, the exchange rate, the amount collected and the payment code, as the sibling
''' documents 132 CLECRGSOF and 181 CLEPABOLL write them: in a document in a foreign currency (et_valuta) each expense
''' (collection et_speinc, transport et_speacc, packing et_speimb) keeps its twin in the currency ("...v") at the rate
''' et_cambio; a new rate takes the rows' prices and the expenses from their currency amounts again; a payment code
''' brings its payment discount and collection expenses (tabpaga); the totals follow.
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>
  ''' The twin of an expense typed in the head, in a foreign-currency document: the company's amount typed gives the
  ''' currency one (CLD__BASE.ConvImpEur), the currency amount typed the company's (ConvImpValuta), at the rate et_cambio.
  ''' The twin is written without its own hooks, so that one edit never converts back; a head without the twin (the
  ''' orders keep collection expenses in the company's currency only) has none.
  ''' </summary>
  Protected Function ConvertiSpesaGemella(ByVal e As DataColumnChangeEventArgs, ByVal strGemella As String, ByVal bDaValuta As Boolean) As Boolean
    Try
      With e.Row
        If NTSCInt(!et_valuta) = 0 OrElse Not .Table.Columns.Contains(strGemella) Then Return True
        Dim dImporto As Decimal
        If bDaValuta Then
          dImporto = oCldDocu.ConvImpValuta(strDittaCorrente, False, NTSCDec(e.ProposedValue), NTSCInt(!et_valuta), NTSCDate(!et_datdoc), NTSCDec(!et_cambio), False)
        Else
          dImporto = oCldDocu.ConvImpEur(False, NTSCDec(e.ProposedValue), NTSCInt(!et_valuta), NTSCDate(!et_datdoc), NTSCDec(!et_cambio))
        End If
        nInSetFields += 1
        Try
          e.Row(strGemella) = dImporto
        Finally
          nInSetFields -= 1
        End Try
      End With
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_TESTA_et_speacc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ConvertiSpesaGemella(e, "et_speaccv", False)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speaccv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ConvertiSpesaGemella(e, "et_speacc", True)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speimb(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ConvertiSpesaGemella(e, "et_speimbv", False)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speimbv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ConvertiSpesaGemella(e, "et_speimb", True)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speinc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ConvertiSpesaGemella(e, "et_speincv", False)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speincv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ConvertiSpesaGemella(e, "et_speinc", True)
  End Function

  ''' <summary>The collection expenses only feed the totals (132); the heir checks them against et_flspinc first.</summary>
  Public Overridable Function AfterColUpdate_TESTA_et_speinc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return CalcolaTotali()
  End Function

  ''' <summary>
  ''' A new exchange rate (132): in a foreign-currency document every row's price comes again from its currency price
  ''' (ec_prezvalc) and its value follows; with a rate the expenses and stamps come from their currency amounts (the
  ''' collection ones when not zero, the others when positive; those the head keeps in the currency), without one the
  ''' currency amounts are cleared; then the totals.
  ''' </summary>
  Public Overridable Function AfterColUpdate_TESTA_et_cambio(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Try
      Dim dtrT As DataRow = e.Row
      nInSetFields += 1
      Try
        If NTSCInt(dtrT!et_valuta) <> 0 Then
          For Each dtrEC As DataRow In dttEC.Rows
            If dtrEC.RowState = DataRowState.Deleted Then Continue For
            dtrEC!ec_prezzo = oCldDocu.ConvImpValuta(strDittaCorrente, True, NTSCDec(dtrEC!ec_prezvalc), NTSCInt(dtrT!et_valuta), NTSCDate(dtrT!et_datdoc), NTSCDec(dtrT!et_cambio), False)
            SettaValoriRiga(dtrEC)
          Next
        End If
        For Each strCol As String In New String() {"et_speinc", "et_speimb", "et_bolli", "et_speacc"}
          If Not dtrT.Table.Columns.Contains(strCol & "v") Then Continue For
          Dim dValuta As Decimal = NTSCDec(dtrT(strCol & "v"))
          If NTSCDec(dtrT!et_cambio) = 0 Then
            If dValuta <> 0 Then dtrT(strCol & "v") = 0
          ElseIf dValuta > 0 OrElse (strCol = "et_speinc" AndAlso dValuta <> 0) Then
            dtrT(strCol) = oCldDocu.ConvImpValuta(strDittaCorrente, False, dValuta, NTSCInt(dtrT!et_valuta), NTSCDate(dtrT!et_datdoc), NTSCDec(dtrT!et_cambio), False)
          End If
        Next
      Finally
        nInSetFields -= 1
      End Try
      Return CalcolaTotali()
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The amount collected: the totals again (181); the heir warns first when a cash payment computes it.</summary>
  Public Overridable Function AfterColUpdate_TESTA_et_pagato(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return CalcolaTotali()
  End Function

  ''' <summary>
  ''' A new payment code (132, 181): its payment discount (tabpaga tb_scopaga) and, when the document charges them
  ''' (et_flspinc "S"), its collection expenses (tb_speinca, through their hooks: the heir's checks, the currency twin),
  ''' else none; the due dates follow the new code again (bModifCastScad off) and the totals are made again.
  ''' </summary>
  Public Overridable Function AfterColUpdate_TESTA_et_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim dtt As New DataTable
    Try
      If NTSCInt(e.Row!et_codpaga) <> 0 Then ocldBase.ValCodiceDb(NTSCInt(e.Row!et_codpaga).ToString, strDittaCorrente, "TABPAGA", "N", "", dtt, "", "", "")
      If dtt.Rows.Count > 0 Then
        e.Row!et_scopag = NTSCDec(dtt.Rows(0)!tb_scopaga)
        e.Row!et_speinc = If(NTSCStr(e.Row!et_flspinc) = "S", NTSCDec(dtt.Rows(0)!tb_speinca), 0D)
      End If
      bModifCastScad = False
      Return CalcolaTotali()
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
