Option Strict Off
Option Explicit On

''' <summary>
''' The common entity (BELBMENU) that CLE__MENU creates once and the forms hand to their entities'
''' Init as oCleLbmenu (their oCleComm): the shared business calculations (payment instalments,
''' unit-of-measure conversions, prices and discounts, accounting locks ...) on CLDLBMENU. Its
''' members stand in partial files beside this one. Messages go out through RemoteEvent.
''' </summary>
Partial Public Class CLELBMENU
  Inherits CLE__BASN

  Public Sub New()
    strNomeDal = "BDLBMENU"
  End Sub

  ''' <summary>The data class (CLDLBMENU) made by Init.</summary>
  Public ReadOnly Property oCldLbme() As CLDLBMENU
    Get
      Return CType(ocldBase, CLDLBMENU)
    End Get
  End Property

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    ' The common entity is its own oCleComm: its members may call one another through it.
    If oCleComm Is Nothing Then oCleComm = Me
    If App IsNot Nothing AndAlso App.Ditta IsNot Nothing Then strDittaCorrente = App.Ditta
    Return True
  End Function

  ''' <summary>
  ''' What CalcolaScad works on: the payment code, the reference date and the amounts (document
  ''' total, VAT, expenses, in lire/euro and currency), and the instalments it gives back (due
  ''' dates and amounts), indexed from 1 by instalment.
  ''' </summary>
  Public Class ParamCalcScad
    Public nCodpaga As Integer = 0
    Public strDatrif As String = ""
    Public dTotfat As Decimal = 0
    Public dTotfatval As Decimal = 0
    Public dIva As Decimal = 0
    Public dIvaval As Decimal = 0
    Public dSpese As Decimal = 0
    Public dSpeseval As Decimal = 0
    Public strDatsca(MaxRate) As String
    Public dImpsca(MaxRate) As Decimal
    Public dImpscaval(MaxRate) As Decimal
    ''' <summary>The highest instalment index the arrays hold from the start.</summary>
    Public Const MaxRate As Integer = 120
  End Class

  ''' <summary>
  ''' The document header totals that CalcolaDoc gives back: VAT lines (8, from index 0),
  ''' counterpart accounts (20, from index 0), expenses, totals in lire/euro and currency (...v),
  ''' and the withholding figures of the professional's invoices (dEd...).
  ''' </summary>
  Public Class OutTestata
    Public nCodiva(7) As Integer
    Public dImponib(7) As Decimal
    Public dImposta(7) As Decimal
    Public dImponibv(7) As Decimal
    Public dImpostav(7) As Decimal
    Public nCcontr(19) As Integer
    Public dImpocont(19) As Decimal
    Public dImpcontv(19) As Decimal
    Public dTotimpocontr As Decimal = 0
    Public dTotimporighe As Decimal = 0
    Public dDiffDA As Decimal = 0
    Public dDiffIva As Decimal = 0
    Public dSpeinc As Decimal = 0
    Public dSpeincv As Decimal = 0
    Public dSpeacc As Decimal = 0
    Public dSpeaccv As Decimal = 0
    Public dBolli As Decimal = 0
    Public dBolliv As Decimal = 0
    Public dTotSpese As Decimal = 0
    Public dTotSpesev As Decimal = 0
    Public dTotlordo As Decimal = 0
    Public dTotlordov As Decimal = 0
    Public dTotMerce As Decimal = 0
    Public dTotmercev As Decimal = 0
    Public dTotomag As Decimal = 0
    Public dTotomagv As Decimal = 0
    Public dTotImpon As Decimal = 0
    Public dTotImponv As Decimal = 0
    Public dTotIva As Decimal = 0
    Public dTotIvav As Decimal = 0
    Public dTotdoc As Decimal = 0
    Public dTotdocv As Decimal = 0
    Public dAbbuono As Decimal = 0
    Public dAbbuonov As Decimal = 0
    Public dPagato As Decimal = 0
    Public dRimanenza As Decimal = 0
    Public dRimanenzav As Decimal = 0
    Public dTotquant As Decimal = 0
    Public dBaseRit As Decimal = 0
    Public dBaseCascom As Decimal = 0
    Public dEdSpegen As Decimal = 0
    Public dEdNonsoggiva As Decimal = 0
    Public dEdNonsogg As Decimal = 0
    Public dEdRitenut As Decimal = 0
    Public dEdCompens As Decimal = 0
    Public dEdTotaccscal As Decimal = 0
    Public dEdTotdapagare As Decimal = 0
  End Class

  ''' <summary>What CalcolaDoc gives back per body row: its taxable value, VAT code and VAT.</summary>
  Public Class OutCorpo
    Public nRiga As Integer = 0
    Public nCodiva As Integer = 0
    Public dValore As Decimal = 0
    Public dValorev As Decimal = 0
    Public dImposta As Decimal = 0
    Public dImpostav As Decimal = 0
  End Class

  ''' <summary>How CalcolaDoc is to compute a document (the program, what to compute, the VAT codes).</summary>
  Public Class Parametri
    Public strNomProg As String = ""
    Public bNew As Boolean = False
    Public bDocEmesso As Boolean = False
    Public bCalcolaBolli As Boolean = False
    Public bCalcolaColli As Boolean = False
    Public bCalcolaColliPesiSuDocAperti As Boolean = False
    Public bCalcolaPesoLordo As Boolean = False
    Public bCalcolaPesoNetto As Boolean = False
    Public bCalcPesi As Boolean = False
    Public bNonCalcolaProvvig As Boolean = False
    Public bSbloccaIva As Boolean = False
    Public bSegueFatt As Boolean = False
    Public strCalcolaSpeseTrasp As String = ""
    Public bUsaVettore1perCalcoloSpeseTrasp As Boolean = False
    Public nGestScostAcconti As Integer = 0
    Public dImpoScostAcconti As Decimal = 0
    Public nCodese As Integer = 0
    Public nPeacIva15 As Integer = 0
    Public nPeacIvainc As Integer = 0
    Public nPeveIva15 As Integer = 0
    Public nPeveIvaInc As Integer = 0
    Public bDeterminaBolliSuOperazEsenti As Boolean = False
    Public bIncassoTotalePagContanti As Boolean = False
    Public nCodivacascom As Integer = 0
    Public nCodivaspegen As Integer = 0
  End Class
End Class
