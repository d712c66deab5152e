Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>Whether the programs use the old price search (CercaPrezzo) instead of CercaCondCommerciali.</summary>
  Public bUsaVecchiaCercaPrezzo As Boolean = False
  ''' <summary>Whether the programs use the old discount search (CercaSconti) instead of CercaCondCommerciali.</summary>
  Public bUsaVecchiaCercaSconti As Boolean = False

  ''' <summary>
  ''' The commercial conditions of a document row: with bCalcolaPrezzo the price (listini), with
  ''' bCalcolaSconti the six discounts (sconti), with bCalcolaProvvigioni the two agents'
  ''' commissions (perprov), each the most specific row valid on the document date for the
  ''' quantity: of the promotion first (with bConspromo), then of the customer and its
  ''' destination, the phase, the processing, the latest date, the highest quantity step.
  ''' A net price (strPrzNet "S") takes no discounts. Results in the Output members.
  ''' </summary>
  Public Overridable Function CercaCondCommerciali(ByRef oCond As NTSCondCommerciali) As Boolean
    Try
      oCond.SvuotaOutput()
      With oCond.Input
        If .strDitta = "" Then .strDitta = strDittaCorrente
        If oCond.bCalcolaPrezzo Then CercaCondPrezzo(oCond)
        If oCond.bCalcolaSconti Then
          If .strPrzNet = "S" OrElse (oCond.bCalcolaPrezzo AndAlso oCond.OutputPrezzo.strPrzNet = "S") Then
            ' net price: no discounts
          Else
            CercaCondSconti(oCond)
          End If
        End If
        If oCond.bCalcolaProvvigioni Then
          CercaCondProvv(oCond, .nCodage1, oCond.OutputProvvAgente1)
          CercaCondProvv(oCond, .nCodage2, oCond.OutputProvvAgente2)
        End If
      End With
      Return True
    Catch ex As Exception
      oCond.OutputPrezzo.strErr = ex.Message
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Whether a row of a promotion nCodtproRiga fits the request (none without bConspromo; any or nCodpromo with it).</summary>
  Protected Overridable Function PromoValida(ByVal nCodtproRiga As Integer, ByVal oIn As NTSCondCommerciali.InputCond) As Boolean
    If nCodtproRiga = 0 Then Return True
    If Not oIn.bConspromo Then Return False
    Return oIn.nCodpromo = 0 OrElse oIn.nCodpromo = nCodtproRiga
  End Function

  ''' <summary>Whether a quantity step daquant..aquant (0 no upper bound) holds dQuant.</summary>
  Protected Shared Function QuantInScaglione(ByVal dDaquant As Decimal, ByVal dAquant As Decimal, ByVal dQuant As Decimal) As Boolean
    Return dQuant >= dDaquant AndAlso (dAquant = 0 OrElse dQuant <= dAquant)
  End Function

  ''' <summary>The first row of dtt (after strOrdine) that passes fFiltro, Nothing when none.</summary>
  Protected Shared Function PrimaRiga(ByVal dtt As DataTable, ByVal fFiltro As Func(Of DataRow, Boolean), ByVal fChiave As Func(Of DataRow, String)) As DataRow
    Dim dtrBest As DataRow = Nothing
    Dim strBest As String = Nothing
    For Each dtr As DataRow In dtt.Rows
      If Not fFiltro(dtr) Then Continue For
      Dim strKey As String = fChiave(dtr)
      If strBest Is Nothing OrElse String.CompareOrdinal(strKey, strBest) > 0 Then
        strBest = strKey
        dtrBest = dtr
      End If
    Next
    Return dtrBest
  End Function

  ''' <summary>A key that sorts the more specific row higher: the flags in order, then the date and the quantity step.</summary>
  Protected Shared Function Chiave(ByVal oData As Object, ByVal dDaquant As Decimal, ByVal ParamArray bFlags() As Boolean) As String
    Dim sb As New System.Text.StringBuilder
    For Each b As Boolean In bFlags
      sb.Append(If(b, "1", "0"))
    Next
    sb.Append(If(IsDBNull(oData) OrElse oData Is Nothing, "00000000", NTSCDate(oData).ToString("yyyyMMdd")))
    sb.Append(dDaquant.ToString("000000000000000.000000", Globalization.CultureInfo.InvariantCulture))
    Return sb.ToString
  End Function

  Protected Overridable Sub CercaCondPrezzo(ByRef oCond As NTSCondCommerciali)
    Dim oIn As NTSCondCommerciali.InputCond = oCond.Input
    Dim dtt As DataTable = oCldLbme.LeggiListini(oIn.strDitta, oIn.strCodart, oIn.dtDatdoc)
    Dim fBase As Func(Of DataRow, Boolean) =
      Function(r) NTSCInt(r!lc_listino) = oIn.nListino AndAlso NTSCInt(r!lc_codvalu) = oIn.nCodvalu AndAlso
                  (NTSCInt(r!lc_fase) = 0 OrElse NTSCInt(r!lc_fase) = oIn.nFase) AndAlso
                  (NTSCInt(r!lc_codlavo) = 0 OrElse NTSCInt(r!lc_codlavo) = oIn.nCodlavo) AndAlso
                  QuantInScaglione(NTSCDec(r!lc_daquant), NTSCDec(r!lc_aquant), oIn.dQuant) AndAlso
                  If(oIn.bPrezziPerUnmis, NTSCStr(r!lc_unmis).Trim.ToUpper = oIn.strUnmis.Trim.ToUpper,
                     NTSCStr(r!lc_unmis).Trim = "" OrElse NTSCStr(r!lc_unmis).Trim.ToUpper = oIn.strUmp.Trim.ToUpper)
    Dim fChiave As Func(Of DataRow, String) =
      Function(r) Chiave(r!lc_datagg, NTSCDec(r!lc_daquant), NTSCInt(r!lc_codtpro) <> 0, NTSCInt(r!lc_conto) <> 0, NTSCInt(r!lc_coddest) <> 0,
                         NTSCInt(r!lc_fase) <> 0, NTSCInt(r!lc_codlavo) <> 0)
    Dim dtr As DataRow = PrimaRiga(dtt,
      Function(r) fBase(r) AndAlso PromoValida(NTSCInt(r!lc_codtpro), oIn) AndAlso
                  (NTSCInt(r!lc_conto) = 0 OrElse NTSCInt(r!lc_conto) = oIn.lConto) AndAlso
                  (NTSCInt(r!lc_coddest) = 0 OrElse NTSCInt(r!lc_coddest) = oIn.lDestdiv), fChiave)
    With oCond.OutputPrezzo
      .strTipoval = oIn.strTipoval
      If dtr IsNot Nothing Then
        .dPrezzo = NTSCDec(dtr!lc_prezzo)
        If oIn.dDivisorePrezzo <> 0 Then .dPrezzo = .dPrezzo / oIn.dDivisorePrezzo
        .strPrzNet = If(NTSCStr(dtr!lc_netto).Trim = "", "N", NTSCStr(dtr!lc_netto).Trim)
        .nPerqta = NTSCInt(dtr!lc_perqta)
        .nCodpromo = NTSCInt(dtr!lc_codtpro)
        If Not IsDBNull(dtr!lc_datagg) Then .dtDatAgg = NTSCDate(dtr!lc_datagg)
      End If
      ' The list price: the plain list's, of no customer and no promotion.
      If Not oIn.bNoPrelist Then
        Dim dtrList As DataRow = PrimaRiga(dtt, Function(r) fBase(r) AndAlso NTSCInt(r!lc_codtpro) = 0 AndAlso NTSCInt(r!lc_conto) = 0 AndAlso NTSCInt(r!lc_coddest) = 0, fChiave)
        If dtrList IsNot Nothing Then
          .dPrelist = NTSCDec(dtrList!lc_prezzo)
          If oIn.dDivisorePrezzo <> 0 Then .dPrelist = .dPrelist / oIn.dDivisorePrezzo
        End If
      End If
    End With
  End Sub

  Protected Overridable Sub CercaCondSconti(ByRef oCond As NTSCondCommerciali)
    Dim oIn As NTSCondCommerciali.InputCond = oCond.Input
    Dim dtt As DataTable = oCldLbme.LeggiSconti(oIn.strDitta, oIn.strCodart, oIn.dtDatdoc)
    Dim dtr As DataRow = PrimaRiga(dtt,
      Function(r) (NTSCInt(r!so_clscar) = 0 OrElse NTSCInt(r!so_clscar) = oIn.nClscar) AndAlso
                  (NTSCInt(r!so_conto) = 0 OrElse NTSCInt(r!so_conto) = oIn.lConto) AndAlso
                  (NTSCInt(r!so_clscan) = 0 OrElse NTSCInt(r!so_clscan) = oIn.nClscan) AndAlso
                  (NTSCInt(r!so_coddest) = 0 OrElse NTSCInt(r!so_coddest) = oIn.lDestdiv) AndAlso
                  (NTSCInt(r!so_fase) = 0 OrElse NTSCInt(r!so_fase) = oIn.nFase) AndAlso
                  (NTSCStr(r!so_unmis).Trim = "" OrElse NTSCStr(r!so_unmis).Trim.ToUpper = oIn.strUnmis.Trim.ToUpper) AndAlso
                  PromoValida(NTSCInt(r!so_codtpro), oIn) AndAlso
                  QuantInScaglione(NTSCDec(r!so_daquant), NTSCDec(r!so_aquant), oIn.dQuant),
      Function(r) Chiave(r!so_datagg, NTSCDec(r!so_daquant), NTSCInt(r!so_codtpro) <> 0, NTSCStr(r!so_codart).Trim <> "", NTSCInt(r!so_conto) <> 0,
                         NTSCInt(r!so_coddest) <> 0, NTSCInt(r!so_clscar) <> 0, NTSCInt(r!so_clscan) <> 0, NTSCInt(r!so_fase) <> 0))
    If dtr Is Nothing Then Exit Sub
    With oCond.OutputSconti
      .dSconto1 = NTSCDec(dtr!so_scont1)
      .dSconto2 = NTSCDec(dtr!so_scont2)
      .dSconto3 = NTSCDec(dtr!so_scont3)
      .dSconto4 = NTSCDec(dtr!so_scont4)
      .dSconto5 = NTSCDec(dtr!so_scont5)
      .dSconto6 = NTSCDec(dtr!so_scont6)
      .nPerqta = If(NTSCDec(dtr!so_daquant) <> 0 OrElse NTSCDec(dtr!so_aquant) <> 0, 1, 0)
    End With
  End Sub

  Protected Overridable Sub CercaCondProvv(ByRef oCond As NTSCondCommerciali, ByVal nCodage As Integer, ByVal oOut As NTSCondCommerciali.OutProvv)
    If nCodage = 0 Then Exit Sub
    Dim oIn As NTSCondCommerciali.InputCond = oCond.Input
    Dim dtt As DataTable = oCldLbme.LeggiPerprov(oIn.strDitta, oIn.strCodart, oIn.dtDatdoc)
    Dim dtr As DataRow = PrimaRiga(dtt,
      Function(r) (NTSCInt(r!per_codcage) = 0 OrElse NTSCInt(r!per_codcage) = nCodage) AndAlso
                  (NTSCInt(r!per_clprar) = 0 OrElse NTSCInt(r!per_clprar) = oIn.nClprar) AndAlso
                  (NTSCInt(r!per_conto) = 0 OrElse NTSCInt(r!per_conto) = oIn.lConto) AndAlso
                  (NTSCInt(r!per_clpran) = 0 OrElse NTSCInt(r!per_clpran) = oIn.nClpran) AndAlso
                  (NTSCInt(r!per_coddest) = 0 OrElse NTSCInt(r!per_coddest) = oIn.lDestdiv) AndAlso
                  (NTSCStr(r!per_unmis).Trim = "" OrElse NTSCStr(r!per_unmis).Trim.ToUpper = oIn.strUnmis.Trim.ToUpper) AndAlso
                  PromoValida(NTSCInt(r!per_codtpro), oIn),
      Function(r) Chiave(r!per_datagg, 0D, NTSCInt(r!per_codcage) <> 0, NTSCInt(r!per_codtpro) <> 0, NTSCStr(r!per_codart).Trim <> "",
                         NTSCInt(r!per_conto) <> 0, NTSCInt(r!per_coddest) <> 0, NTSCInt(r!per_clprar) <> 0, NTSCInt(r!per_clpran) <> 0))
    If dtr Is Nothing Then Exit Sub
    oOut.dProvv = NTSCDec(dtr!per_provv)
    oOut.dVprovv = NTSCDec(dtr!per_vprovv)
  End Sub

  ''' <summary>
  ''' The old price search (CercaCondCommerciali with bCalcolaPrezzo only): the price dPrezzo and
  ''' list price dPrelist of article strCodart in list nListino for the customer lConto (0 none),
  ''' the unit strUnmis ("" the main one), phase, promotion nCodtpro, destination, date, currency
  ''' and quantity; nCodtproOut the promotion found, strPrzNet "S" a net price, nPerqta the
  ''' quantity steps. False when there's no price.
  ''' </summary>
  Public Overridable Function CercaPrezzo(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer,
                                          ByVal nListino As Integer, ByVal strUnmis As String, ByVal nFase As Integer, ByVal strTipoval As String,
                                          ByVal bConspromo As Boolean, ByVal nCodtpro As Integer, ByVal lDestdiv As Integer, ByVal dtDatdoc As Date,
                                          ByVal nCodvalu As Integer, ByVal dQuant As Decimal, ByRef dPrezzo As Decimal, ByRef dPrelist As Decimal,
                                          ByRef nCodtproOut As Integer, ByRef strPrzNet As String, ByRef nPerqta As Integer, ByRef dMoltip As Decimal,
                                          ByRef dQuantIva As Decimal, ByRef dSconto1 As Decimal, ByRef strCodartAlter As String, ByRef strCodmarc As String,
                                          Optional ByVal strCodcas As String = " ", Optional ByVal oDbConn As Object = Nothing,
                                          Optional ByVal dtDatAgg As Date = Nothing) As Boolean
    Dim oCond As New NTSCondCommerciali
    oCond.bCalcolaPrezzo = True
    With oCond.Input
      .strDitta = strDitta : .strCodart = strCodart : .nCodlavo = nCodlavo : .lConto = lConto : .nListino = nListino
      .bPrezziPerUnmis = NTSCStr(strUnmis).Trim <> "" : .strUnmis = NTSCStr(strUnmis) : .nFase = nFase : .strTipoval = strTipoval
      .bConspromo = bConspromo : .nCodpromo = nCodtpro : .lDestdiv = lDestdiv : .dtDatdoc = dtDatdoc : .nCodvalu = nCodvalu : .dQuant = dQuant
    End With
    If Not CercaCondCommerciali(oCond) Then Return False
    With oCond.OutputPrezzo
      dPrezzo = .dPrezzo
      dPrelist = .dPrelist
      nCodtproOut = .nCodpromo
      strPrzNet = If(.strPrzNet = "", strPrzNet, .strPrzNet)
      nPerqta = .nPerqta
      dMoltip = 1
      Return .dPrezzo <> 0
    End With
  End Function

  ''' <summary>
  ''' The old discount search (CercaCondCommerciali with bCalcolaSconti only): the six discounts of
  ''' article strCodart (article class nClscar) for customer lConto (class nClscan) on dtDatdoc for
  ''' dQuant; nPerqta 1 when they go by quantity. False when none is found or the price is net.
  ''' </summary>
  Public Overridable Function CercaSconti(ByVal strDitta As String, ByVal strCodart As String, ByVal lConto As Integer, ByVal nClscar As Integer,
                                          ByVal nClscan As Integer, ByVal strTipoval As String, ByVal bConspromo As Boolean, ByVal nCodtpro As Integer,
                                          ByVal dtDatdoc As Date, ByVal dQuant As Decimal, ByRef dSconto1 As Decimal, ByRef dSconto2 As Decimal,
                                          ByRef dSconto3 As Decimal, ByRef dSconto4 As Decimal, ByRef dSconto5 As Decimal, ByRef dSconto6 As Decimal,
                                          ByRef nCodtproOut As Integer, ByVal strPrzNet As String, ByVal dtDatini As Date, ByVal dtDatfin As Date,
                                          ByRef nPerqta As Integer, ByVal nFase As Integer, ByVal dQuantMax As Decimal, ByVal strUnmis As String,
                                          ByVal strCodcas As String, ByVal nListino As Integer) As Boolean
    Dim oCond As New NTSCondCommerciali
    oCond.bCalcolaSconti = True
    With oCond.Input
      .strDitta = strDitta : .strCodart = strCodart : .lConto = lConto : .nClscar = nClscar : .nClscan = nClscan : .strTipoval = strTipoval
      .bConspromo = bConspromo : .nCodpromo = nCodtpro : .dtDatdoc = dtDatdoc : .dQuant = dQuant : .strPrzNet = NTSCStr(strPrzNet)
      .nFase = nFase : .strUnmis = NTSCStr(strUnmis) : .nListino = nListino
    End With
    If Not CercaCondCommerciali(oCond) Then Return False
    With oCond.OutputSconti
      If .dSconto1 = 0 AndAlso .dSconto2 = 0 AndAlso .dSconto3 = 0 AndAlso .dSconto4 = 0 AndAlso .dSconto5 = 0 AndAlso .dSconto6 = 0 Then Return False
      dSconto1 = .dSconto1 : dSconto2 = .dSconto2 : dSconto3 = .dSconto3
      dSconto4 = .dSconto4 : dSconto5 = .dSconto5 : dSconto6 = .dSconto6
      nPerqta = .nPerqta
      nCodtproOut = nCodtpro
      Return True
    End With
  End Function
End Class
