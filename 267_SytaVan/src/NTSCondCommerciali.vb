Option Strict Off
Option Explicit On

''' <summary>
''' The commercial-conditions request that the entities fill and hand to CLELBMENU.CercaCondCommerciali:
''' what to look up (price, discounts, agents' commissions), the article/customer/document data
''' (Input) and the results (OutputPrezzo, OutputSconti, OutputProvvAgente1/2).
''' The entities create it through NTSIstanziaDll("BN__STD.NTSCondCommerciali"), which finds the
''' heir SytaVan.CLN__STD.NTSCondCommerciali in BN__STD.NTSCondCommerciali.dll (part 268).
''' </summary>
Public Class NTSCondCommerciali
  Public bCalcolaPrezzo As Boolean = False
  Public bCalcolaSconti As Boolean = False
  Public bCalcolaProvvigioni As Boolean = False
  Public Input As New InputCond
  Public OutputPrezzo As New OutPrezzo
  Public OutputSconti As New OutSconti
  Public OutputProvvAgente1 As New OutProvv
  Public OutputProvvAgente2 As New OutProvv

  Public Class InputCond
    Public strDitta As String = ""
    Public strTipoRk As String = ""
    Public strCodart As String = ""
    Public nFase As Integer = 0
    Public dColli As Decimal = 0
    Public dQuant As Decimal = 0
    Public strUnmis As String = ""
    Public strUmp As String = ""
    Public bPrezziPerUnmis As Boolean = False
    Public bConsideraPrezziUnmis As Boolean = False
    ''' <summary>"P" the document's price (in lire/euro or currency by nCodvalu), "V" the currency's.</summary>
    Public strTipoval As String = "P"
    Public bConspromo As Boolean = True
    Public nCodpromo As Integer = 0
    Public dtDatdoc As Date = Date.Today
    Public nCodvalu As Integer = 0
    Public bNoPrelist As Boolean = False
    Public bGestionePrezzi As Boolean = False
    Public nListino As Integer = 0
    Public strPrzNet As String = ""
    Public lConto As Integer = 0
    Public lDestdiv As Integer = 0
    Public nClscar As Integer = 0
    Public nClscan As Integer = 0
    Public nClprar As Integer = 0
    Public nClpran As Integer = 0
    Public nCodage1 As Integer = 0
    Public nCodage2 As Integer = 0
    Public nCodlavo As Integer = 0
    Public dPrezzo As Decimal = 0
    Public dSconto1 As Decimal = 0
    Public dSconto2 As Decimal = 0
    Public dSconto3 As Decimal = 0
    Public dSconto4 As Decimal = 0
    Public dSconto5 As Decimal = 0
    Public dSconto6 As Decimal = 0
    ''' <summary>What the price found is divided by (a contract's periods per year); 1 leaves it.</summary>
    Public dDivisorePrezzo As Decimal = 1
  End Class

  Public Class OutPrezzo
    Public dPrezzo As Decimal = 0
    Public dPrelist As Decimal = 0
    Public dtDatAgg As Date = Nothing
    Public nCodpromo As Integer = 0
    ''' <summary>0 no quantity scale, 1 by quantity, 2 by packages.</summary>
    Public nPerqta As Integer = 0
    Public strPrzNet As String = ""
    Public strTipoval As String = ""
    Public strErr As String = ""
  End Class

  Public Class OutSconti
    Public dSconto1 As Decimal = 0
    Public dSconto2 As Decimal = 0
    Public dSconto3 As Decimal = 0
    Public dSconto4 As Decimal = 0
    Public dSconto5 As Decimal = 0
    Public dSconto6 As Decimal = 0
    Public nPerqta As Integer = 0
  End Class

  Public Class OutProvv
    Public dProvv As Decimal = 0
    Public dVprovv As Decimal = 0
  End Class

  ''' <summary>Clears the results of the last lookup, keeping the request.</summary>
  Public Sub SvuotaOutput()
    OutputPrezzo = New OutPrezzo
    OutputSconti = New OutSconti
    OutputProvvAgente1 = New OutProvv
    OutputProvvAgente2 = New OutProvv
  End Sub

  ''' <summary>Clears request and results, for a new lookup.</summary>
  Public Sub SvuotaDati()
    bCalcolaPrezzo = False
    bCalcolaSconti = False
    bCalcolaProvvigioni = False
    Input = New InputCond
    SvuotaOutput()
  End Sub
End Class
