Option Strict Off
Option Explicit On

''' <summary>
''' The totals of the document: the VAT lines of the head's castelletto (et_codiva_n, et_imponib_n,
''' et_imposta_n, up to 8 codes), the goods total (et_totmerce), the expenses of the foot and the
''' document total (et_totdoc), computed by the common entity's CalcolaDoc.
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
  ''' Computes the totals through the common calculation (267 CLELBMENU.CalcolaDoc, as 132 CLECRGSOF does): the rows by
  ''' VAT code less the head's discounts and payment discount (et_scont1, et_scont2, et_scopag), the expenses, the stamp
  ''' duty (with et_flboll "S"), in lire/euro and in currency. The head takes the VAT lines, expenses, stamp duty and
  ''' totals (the columns it has); the window gets them by the event "AggTotali.", the caller in oTestata.
  ''' </summary>
  Public Overridable Function CalcolaTotali(Optional ByRef oTestata As CLELBMENU.OutTestata = Nothing) As Boolean
    Dim strMsg As String = ""
    Try
      If bNoCalcolaTotali OrElse dttET Is Nothing OrElse dttET.Rows.Count = 0 OrElse dttEC Is Nothing Then Return True
      Dim dtrT As DataRow = dttET.Rows(0)
      oTestata = New CLELBMENU.OutTestata
      ' The rows are not committed first (as 132 does): the save reads their states; CalcolaDoc leaves out the deleted.
      Dim oCorpo(dttEC.Rows.Count) As CLELBMENU.OutCorpo
      Dim oclPar As New CLELBMENU.Parametri
      With oclPar
        .strNomProg = "BSVEBOLL"
        .bNew = bNew
        .bDocEmesso = bDocEmesso
        .bCalcolaBolli = (NTSCStr(dtrT!et_flboll) = "S")
        .bCalcolaColli = bCalcolaColli
        .bCalcolaColliPesiSuDocAperti = bCalcolaColliPesiSuDocAperti
        .bCalcolaPesoLordo = bCalcolaPesoLordo
        .bCalcolaPesoNetto = bCalcolaPesoNetto
        .bCalcPesi = True
        .strCalcolaSpeseTrasp = strCalcolaSpeseTrasp
        .nCodese = NTSCInt(dtrT!et_codese)
        .nPeacIva15 = nPeacIva15
        .nPeveIva15 = nPeveIva15
        ' The rates of VAT included by the document's date, as 132 takes them.
        Dim dtDoc As Date = NTSCDate(dtrT!et_datdoc)
        .nPeacIvainc = If(dtDoc < NTSCDate(strPeacIvaInc3Fine), nPeacIvaInc3, If(dtDoc < NTSCDate(strPeacIvaInc2Fine), nPeacIvaInc2, nPeacIvainc))
        .nPeveIvaInc = If(dtDoc < NTSCDate(strPeveIvaInc3Fine), nPeveIvaInc3, If(dtDoc < NTSCDate(strPeveIvaInc2Fine), nPeveIvaInc2, nPeveIvaInc))
        .bDeterminaBolliSuOperazEsenti = bDeterminaBolliSuOperazEsenti
      End With
      If Not CType(oCleComm, CLELBMENU).CalcolaDoc(strDittaCorrente, oclPar, dtrT, dttETC, dttEC, oTestata, oCorpo, strMsg) Then Return False
      If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
      nInSetFields += 1
      Try
        With oTestata
          For Each o As Object() In New Object()() {New Object() {"et_speinc", .dSpeinc}, New Object() {"et_speincv", .dSpeincv}, New Object() {"et_speacc", .dSpeacc},
                                                    New Object() {"et_speaccv", .dSpeaccv}, New Object() {"et_bolli", .dBolli}, New Object() {"et_bolliv", .dBolliv},
                                                    New Object() {"et_totlordo", .dTotlordo}, New Object() {"et_totlordov", .dTotlordov}, New Object() {"et_totmerce", .dTotMerce},
                                                    New Object() {"et_totmercev", .dTotmercev}, New Object() {"et_totomag", .dTotomag}, New Object() {"et_totomagv", .dTotomagv},
                                                    New Object() {"et_totdoc", .dTotdoc}, New Object() {"et_totdocv", .dTotdocv}, New Object() {"et_abbuono", .dAbbuono},
                                                    New Object() {"et_abbuonov", .dAbbuonov}}
            If dttET.Columns.Contains(CStr(o(0))) Then dtrT(CStr(o(0))) = o(1)
          Next
          For i As Integer = 1 To 8
            If Not dttET.Columns.Contains("et_codiva_" & i) Then Exit For
            dtrT("et_codiva_" & i) = .nCodiva(i - 1)
            dtrT("et_imponib_" & i) = .dImponib(i - 1)
            dtrT("et_imposta_" & i) = .dImposta(i - 1)
            If dttET.Columns.Contains("et_imponibv_" & i) Then dtrT("et_imponibv_" & i) = .dImponibv(i - 1) : dtrT("et_impostav_" & i) = .dImpostav(i - 1)
          Next
          ' The window's totals, in the order its handler reads them (the last, the withholding's base).
          ThrowRemoteEvent(New NTSEventArgs("AggTotali.:" & .dTotSpese.ToString & "§" & .dTotSpesev.ToString & "§" & .dTotImpon.ToString & "§" & .dTotImponv.ToString & "§" &
                                            .dTotIva.ToString & "§" & .dTotIvav.ToString & "§" & (.dTotdoc - .dTotomag).ToString & "§" & (.dTotdocv - .dTotomagv).ToString & "§" &
                                            .dRimanenza.ToString & "§" & .dRimanenzav.ToString & "§" & .dBaseRit.ToString, ""))
        End With
      Finally
        nInSetFields -= 1
      End Try
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
