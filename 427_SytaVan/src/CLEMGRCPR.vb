Imports System.Data
Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the price recalculation window FRMMGRCPR, opened from a document row: from the base
''' (purchase) price of the row and the article's markup or margin it computes the new prices of
''' the eight sale lists, beside the ones in force at the document date, and writes the prices
''' confirmed for a quantity band from an effective date.
''' </summary>
Public Class CLEMGRCPR
  Inherits CLE__BASE

  Public oCldRcpr As CLDMGRCPR

  ''' <summary>What the calling document passes: supplier, currency, phase, quantity, base price, article, date, unit, net price flag.</summary>
  Public lContoIn As Integer = 0
  Public nValutaIn As Integer = 0
  Public nFaseIn As Integer = 0
  Public dQuantIn As Decimal = 0
  Public dPrezzoBase As Decimal = 0
  Public strCodartIn As String = ""
  Public dtDatordIn As Date
  Public strUnmisIn As String = ""
  Public strFlprznetIn As String = ""
  ''' <summary>The article (ar_codart, ar_descr, ar_unmis, ar_perqta, ar_flricmar, ar_ricar1, ar_ricar2).</summary>
  Public dttArtico As New DataTable
  Public dPerqta As Decimal = 0
  Public strUnmis As String = ""

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                                 ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, _
                                 ByVal strRemotePort As String) As Boolean
    If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDMGRCPR"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldRcpr = CType(Me.ocldBase, CLDMGRCPR)
    Return True
  End Function

  ''' <summary>The unit of the prices: the document row's, else the article's.</summary>
  Public Overridable Function UnitaMisura() As String
    If strUnmisIn.Trim <> "" Then Return strUnmisIn
    If dttArtico.Rows.Count > 0 Then Return NTSCStr(dttArtico.Rows(0)!ar_unmis)
    Return strUnmis
  End Function

  ''' <summary>The document date, today when the caller gave none.</summary>
  Public Overridable Function DataRiferimento() As Date
    If dtDatordIn.Year <= 1900 Then dtDatordIn = Today
    Return dtDatordIn
  End Function

  ''' <summary>
  ''' Reads the article (when bLeggiArtico) and what the window starts from: the article's last
  ''' cost (dMin), the quantity band of its list 1 price, the lists that have a price in force
  ''' (strItemsListini: their prices follow the first of them in the same ratio) and those prices.
  ''' False (and a message) when the article does not exist.
  ''' </summary>
  Public Overridable Function InizializzaCampi(ByVal strDitta As String, ByVal strCodart As String, ByVal bLeggiArtico As Boolean, ByRef dttArt As DataTable,
                                               ByRef strItemsListini As String, ByRef dMin As Decimal, ByRef dQuantIni As Decimal, ByRef dQuantFin As Decimal,
                                               ByRef dPrezzoNew() As Decimal, ByRef dPrezzoOld() As Decimal, ByRef dtDataOld() As Date) As Boolean
    Try
      strDittaCorrente = strDitta
      If bLeggiArtico Then
        If Not oCldRcpr.LeggiArtico(strDitta, strCodart, dttArt) Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130600000000000011, "Articolo |" & strCodart & "| inesistente: non è possibile ricalcolare i prezzi")))
          Return False
        End If
        dttArtico = dttArt
      End If
      oCldRcpr.RitornaAltriDati(strDitta, strCodart, nValutaIn, DataRiferimento(), dQuantIn, UnitaMisura(), nFaseIn, dMin, dQuantIni, dQuantFin)
      LeggiPrezziInVigore(strDitta, strCodart, dPrezzoOld, dtDataOld)
      strItemsListini = ""
      For i As Integer = 1 To 8
        dPrezzoNew(i) = 0
        If dPrezzoOld(i) <> 0 Then strItemsListini &= IIf(strItemsListini = "", "", ", ").ToString & i.ToString
      Next
      If strItemsListini = "" Then strItemsListini = "1"
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      Return False
    End Try
  End Function

  ''' <summary>The prices of lists 1 to 8 in force at the document date for its quantity, with the dates they date from.</summary>
  Public Overridable Sub LeggiPrezziInVigore(ByVal strDitta As String, ByVal strCodart As String, ByRef dPrezzoOld() As Decimal, ByRef dtDataOld() As Date)
    For i As Integer = 1 To 8
      oCldRcpr.RitornaDatiListino(strDitta, strCodart, i, nValutaIn, DataRiferimento(), dQuantIn, UnitaMisura(), nFaseIn, dPrezzoOld(i), dtDataOld(i))
    Next
  End Sub

  ''' <summary>
  ''' The base price with the two percentages: chained markups when the article works on markup
  ''' (ar_flricmar "R"), else a margin on the selling price (base / (1 - (p1 + p2) / 100)), which
  ''' needs the two to stay under 100.
  ''' </summary>
  Public Overridable Function PrezzoRicaricato(ByVal dBase As Decimal, ByVal strFlricmar As String, ByVal dPerc1 As Decimal, ByVal dPerc2 As Decimal) As Decimal
    If strFlricmar = "R" Then Return dBase * (100 + dPerc1) / 100 * (100 + dPerc2) / 100
    If dPerc1 + dPerc2 >= 100 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130600000000000012, "Nel caso di 'margine' le percentuali non possono essere superiori o uguali a 100 (articolo |" & strCodartIn & "|) !")))
      Return dBase
    End If
    Return dBase / ((100 - dPerc1 - dPerc2) / 100)
  End Function

  ''' <summary>d rounded to the nearest multiple of dArrot (0 leaves it as it is).</summary>
  Public Overridable Function Arrotonda(ByVal d As Decimal, ByVal dArrot As Decimal) As Decimal
    If dArrot = 0 Then Return d
    Return NTSCDec(ArrDbl(d / dArrot, 0)) * dArrot
  End Function

  ''' <summary>
  ''' The new prices of the lists from dPrezzoBase: the first list with a price in force gets the
  ''' recalculated price, the others keep their ratio to it (a list without a price stays 0); with
  ''' no price in force list 1 gets it. Each is rounded to dArrot. The prices in force come back too.
  ''' </summary>
  Public Overridable Function Esegui(ByVal strDitta As String, ByVal strCodart As String, ByVal dttArt As DataTable, ByVal dPerc1 As Decimal, ByVal dPerc2 As Decimal,
                                     ByVal dArrot As Decimal, ByRef dPrezzoNew() As Decimal, ByRef dPrezzoOld() As Decimal, ByRef dtDataOld() As Date) As Boolean
    Try
      strDittaCorrente = strDitta
      LeggiPrezziInVigore(strDitta, strCodart, dPrezzoOld, dtDataOld)
      Dim dCalc As Decimal = PrezzoRicaricato(dPrezzoBase, NTSCStr(dttArt.Rows(0)!ar_flricmar), dPerc1, dPerc2)
      Dim nRif As Integer = 0
      For i As Integer = 1 To 8
        If nRif = 0 AndAlso dPrezzoOld(i) <> 0 Then nRif = i
      Next
      For i As Integer = 1 To 8
        If nRif = 0 Then
          dPrezzoNew(i) = If(i = 1, Arrotonda(dCalc, dArrot), 0D)
        ElseIf dPrezzoOld(i) = 0 Then
          dPrezzoNew(i) = 0
        Else
          dPrezzoNew(i) = Arrotonda(dCalc * dPrezzoOld(i) / dPrezzoOld(nRif), dArrot)
        End If
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Writes the prices dPrezzoNew (lists 1 to 8; 0 leaves a list alone) for the quantity band
  ''' dQuantIni - dQuantFin from dtEffetto. False (and a message) when the band is reversed.
  ''' </summary>
  Public Overridable Function AggiornaPrezzi(ByVal strDitta As String, ByVal dttArt As DataTable, ByVal dQuantIni As Decimal, ByVal dQuantFin As Decimal,
                                             ByVal dtEffetto As Date, ByVal dPrezzoNew() As Decimal) As Boolean
    Try
      If dQuantIni > dQuantFin Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130600000000000013, "Attenzione! La quantità iniziale |" & dQuantIni.ToString & "| non può superare la quantità finale |" & dQuantFin.ToString & "|: prezzi non aggiornati.")))
        Return False
      End If
      Dim strCodart As String = NTSCStr(dttArt.Rows(0)!ar_codart)
      For i As Integer = 1 To 8
        If dPrezzoNew(i) <> 0 Then
          oCldRcpr.ScriviPrezzoListino(strDitta, strCodart, i, nValutaIn, UnitaMisura(), nFaseIn, dQuantIni, dQuantFin, dtEffetto, dPrezzoNew(i),
                                       IIf(dPerqta = 0, 1D, dPerqta), IIf(strFlprznetIn = "S", "S", "N").ToString)
        End If
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      Return False
    End Try
  End Function
End Class
