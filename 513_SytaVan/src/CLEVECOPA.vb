Option Strict Off
Option Explicit On

''' <summary>
''' The customer's particular conditions taken from a document line (BEVECOPA), on CLDVECOPA: the
''' documents and orders hand it one line (InitEx: account, destination, currency, date, article,
''' phase, price, discounts ...) and Elabora keeps its price as the customer's special price and
''' its discounts as the customer's discounts, valid from the document's date. A condition already
''' there with other values is changed after the user agrees (MSG_YESNO), unless
''' nNoMsgConfermaAggCond is 1.
''' </summary>
Public Class CLEVECOPA
  Inherits CLE__BASN

  Public oCldVecopa As CLDVECOPA
  ''' <summary>1: change conditions already there without asking.</summary>
  Public nNoMsgConfermaAggCond As Integer = 0
  ''' <summary>The line handed by InitEx.</summary>
  Public dttCond As DataTable

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDVECOPA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldVecopa = CType(ocldBase, CLDVECOPA)
    If strDittaCorrente = "" Then strDittaCorrente = App.Ditta
    Return True
  End Function

  ''' <summary>Takes the document line whose conditions Elabora keeps (its first row).</summary>
  Public Overridable Function InitEx(ByVal dttLinea As DataTable) As Boolean
    dttCond = dttLinea
    Return True
  End Function

  Private Function Conferma(ByVal strMsg As String) As Boolean
    If nNoMsgConfermaAggCond = 1 Then Return True
    Dim e As New NTSEventArgs("MSG_YESNO", strMsg)
    ThrowRemoteEvent(e)
    Return e.RetValue = "YES"
  End Function

  ''' <summary>The first row (latest first) valid from a date not after dtData.</summary>
  Private Function PrimaValida(ByVal dtt As DataTable, ByVal strCampo As String, ByVal dtData As Date) As DataRow
    For Each dtr As DataRow In dtt.Rows
      If NTSCDate(dtr(strCampo)) <= dtData Then Return dtr
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Keeps the conditions of the line given to InitEx. False, with a message, when there is no
  ''' line, or it has no account or no article.
  ''' </summary>
  Public Overridable Function Elabora() As Boolean
    Try
      If dttCond Is Nothing OrElse dttCond.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134013000000000001, "Nessuna riga di cui salvare le condizioni particolari.")))
        Return False
      End If
      Dim dtr As DataRow = dttCond.Rows(0)
      Dim lConto As Integer = NTSCInt(dtr("conto"))
      Dim strCodart As String = NTSCStr(dtr("codart"))
      If lConto = 0 OrElse strCodart.Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134013000000000002, "Condizioni particolari non salvate: cliente o articolo non indicato.")))
        Return False
      End If
      Dim lCoddest As Integer = NTSCInt(dtr("coddest"))
      Dim nValuta As Integer = NTSCInt(dtr("valuta"))
      Dim nFase As Integer = NTSCInt(dtr("fase"))
      Dim nCodlavo As Integer = If(dttCond.Columns.Contains("codlavo"), NTSCInt(dtr("codlavo")), 0)
      Dim nCodtpro As Integer = If(dttCond.Columns.Contains("codtpro"), NTSCInt(dtr("codtpro")), 0)
      Dim dtData As Date = NTSCDate(dtr("datdoc"))
      Dim strUnmis As String = NTSCStr(dtr("ump"))
      Dim strDes As String = "|" & strCodart & "| (cliente |" & lConto & "|)"

      ' The price: of the currency when the document is in one, else the company's.
      Dim dPrezzo As Decimal = If(nValuta <> 0, NTSCDec(dtr("prezvalc")), NTSCDec(dtr("prezzo")))
      Dim dttLc As DataTable = oCldVecopa.LeggiPrezzoCliente(strDittaCorrente, lConto, lCoddest, strCodart, nFase, nValuta, nCodlavo, nCodtpro)
      Dim dtrLc As DataRow = PrimaValida(dttLc, "lc_datagg", dtData)
      If dPrezzo <> 0 AndAlso (dtrLc Is Nothing OrElse NTSCDec(dtrLc("lc_prezzo")) <> dPrezzo) Then
        If dtrLc Is Nothing OrElse Conferma(oApp.Tr(Me, 134013000000000003, "Aggiornare il prezzo particolare dell'articolo " & strDes & " da |" &
                                                    NTSCDec(dtrLc("lc_prezzo")).ToString & "| a |" & dPrezzo.ToString & "|?")) Then
          oCldVecopa.ScriviPrezzoCliente(strDittaCorrente, lConto, lCoddest, strCodart, nFase, nValuta, nCodlavo, nCodtpro, dtData, dPrezzo,
                                         If(NTSCStr(dtr("prznet")) = "", "N", NTSCStr(dtr("prznet"))), NTSCInt(dtr("perqta")), strUnmis)
        End If
      End If

      Dim arSconti(5) As Decimal
      For i As Integer = 0 To 5
        arSconti(i) = NTSCDec(dtr("scont" & (i + 1).ToString))
      Next
      Dim dttSo As DataTable = oCldVecopa.LeggiScontiCliente(strDittaCorrente, lConto, lCoddest, strCodart, nFase, nCodtpro)
      Dim dtrSo As DataRow = PrimaValida(dttSo, "so_datagg", dtData)
      Dim bUguali As Boolean = dtrSo IsNot Nothing
      For i As Integer = 0 To 5
        If bUguali AndAlso NTSCDec(dtrSo("so_scont" & (i + 1).ToString)) <> arSconti(i) Then bUguali = False
      Next
      If Not bUguali AndAlso (dtrSo IsNot Nothing OrElse arSconti.Any(Function(d) d <> 0)) Then
        If dtrSo Is Nothing OrElse Conferma(oApp.Tr(Me, 134013000000000004, "Aggiornare gli sconti particolari dell'articolo " & strDes & "?")) Then
          oCldVecopa.ScriviScontiCliente(strDittaCorrente, lConto, lCoddest, strCodart, nFase, nCodtpro, dtData, arSconti, strUnmis)
        End If
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
