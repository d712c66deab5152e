Option Strict Off
Option Explicit On

''' <summary>
''' The totals of the document: the rows' values by VAT code into the head's castelletto
''' (et_codiva_n, et_imponib_n, et_imposta_n, up to 8 codes), the goods total (et_totmerce), the
''' expenses of the foot and the document total (et_totdoc).
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>The rate of VAT code nCodiva (tabciva.tb_aliq), 0 when unknown.</summary>
  Public Overridable Function AliquotaIva(ByVal nCodiva As Integer) As Decimal
    Dim dtt As New DataTable
    If nCodiva = 0 Then Return 0
    If Not ocldBase.ValCodiceDb(nCodiva.ToString, strDittaCorrente, "TABCIVA", "N", "", dtt, "", "", "") Then Return 0
    If dtt.Rows.Count = 0 OrElse Not dtt.Columns.Contains("tb_aliq") Then Return 0
    Return NTSCDec(dtt.Rows(0)!tb_aliq)
  End Function

  ''' <summary>Takes the VAT out of dImporto (VAT included) at the rate of nCodiva: the taxable part in dImponib.</summary>
  Public Overridable Function Scorporo(ByVal dImporto As Object, ByVal nCodiva As Object, ByRef dImponib As Object, Optional ByVal nDec As Object = 2, Optional ByVal p5 As Object = Nothing) As Boolean
    Dim dAliq As Decimal = AliquotaIva(NTSCInt(nCodiva))
    Dim n As Integer = NTSCInt(nDec)
    If n <= 0 Then n = 2
    dImponib = Math.Round(NTSCDec(dImporto) * 100 / (100 + dAliq), n, MidpointRounding.AwayFromZero)
    Return True
  End Function

  ''' <summary>The price to print of the rows (xx_przbol): the row price when the grid has that column.</summary>
  Public Overridable Function SetXx_Przbol(ByVal nRow As Object) As Boolean
    If dttEC Is Nothing OrElse Not dttEC.Columns.Contains("xx_przbol") Then Return True
    For Each dtr As DataRow In dttEC.Rows
      If dtr.RowState <> DataRowState.Deleted Then dtr!xx_przbol = dtr!ec_prezzo
    Next
    Return True
  End Function

  ''' <summary>
  ''' Computes the totals into the head: goods (et_totmerce), the castelletto by VAT code, the
  ''' expenses (et_speinc, et_speimb, et_spetra, et_speacc, taxed at the first code) and the total
  ''' with VAT (et_totdoc). structTestata is not used.
  ''' </summary>
  Public Overridable Function CalcolaTotali(Optional ByVal structTestata As Object = Nothing) As Boolean
    Try
      If bNoCalcolaTotali OrElse dttET Is Nothing OrElse dttET.Rows.Count = 0 OrElse dttEC Is Nothing Then Return True
      Dim dtrT As DataRow = dttET.Rows(0)
      Dim dicImp As New Dictionary(Of Integer, Decimal)
      Dim lstCod As New List(Of Integer)
      Dim dMerce As Decimal = 0
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        Dim dVal As Decimal = NTSCDec(dtr!ec_valore)
        Dim nCod As Integer = NTSCInt(dtr!ec_codiva)
        dMerce += dVal
        If Not dicImp.ContainsKey(nCod) Then dicImp(nCod) = 0 : lstCod.Add(nCod)
        dicImp(nCod) += dVal
      Next
      Dim dSpese As Decimal = 0
      For Each strCol As String In New String() {"et_speinc", "et_speimb", "et_spetra", "et_speacc"}
        If dttET.Columns.Contains(strCol) Then dSpese += NTSCDec(dtrT(strCol))
      Next
      If dSpese <> 0 Then
        Dim nCodSpese As Integer = If(lstCod.Count > 0, lstCod(0), 0)
        If Not dicImp.ContainsKey(nCodSpese) Then dicImp(nCodSpese) = 0 : lstCod.Add(nCodSpese)
        dicImp(nCodSpese) += dSpese
      End If
      Dim dIva As Decimal = 0
      nInSetFields += 1
      Try
        For i As Integer = 1 To 8
          If Not dttET.Columns.Contains("et_codiva_" & i) Then Exit For
          If i <= lstCod.Count Then
            Dim dImposta As Decimal = Math.Round(dicImp(lstCod(i - 1)) * AliquotaIva(lstCod(i - 1)) / 100, 2, MidpointRounding.AwayFromZero)
            dtrT("et_codiva_" & i) = lstCod(i - 1)
            dtrT("et_imponib_" & i) = dicImp(lstCod(i - 1))
            dtrT("et_imposta_" & i) = dImposta
            dIva += dImposta
          Else
            dtrT("et_codiva_" & i) = 0
            dtrT("et_imponib_" & i) = 0
            dtrT("et_imposta_" & i) = 0
          End If
        Next
        dtrT!et_totmerce = dMerce
        dtrT!et_totdoc = dMerce + dSpese + dIva
      Finally
        nInSetFields -= 1
      End Try
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
