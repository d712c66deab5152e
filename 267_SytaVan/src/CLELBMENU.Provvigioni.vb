Option Strict Off
Option Explicit On

''' <summary>
''' The old commission search in the form the service contracts entity (137, CLECSGSCO.SettaProvv)
''' calls it: the commission dProvv of agent nCodage for article strCodart (class nClprar) sold to
''' lConto (class nClpran) on dtDatdoc, through CercaCondCommerciali with bCalcolaProvvigioni only.
''' </summary>
Partial Public Class CLELBMENU
  ''' <summary>Whether the programs use the old commission search (CercaProvv) instead of CercaCondCommerciali.</summary>
  Public bUsaVecchiaCercaProvvigioni As Boolean = False

  Public Overridable Function CercaProvv(ByVal strDitta As String, ByVal strCodart As String, ByVal lConto As Integer, ByVal nClprar As Integer,
                                         ByVal nClpran As Integer, ByVal strTipoval As String, ByVal bConspromo As Boolean, ByVal nCodtpro As Integer,
                                         ByVal dtDatdoc As Date, ByVal nCodage As Integer, ByVal dSconto1 As Decimal, ByVal dSconto2 As Decimal,
                                         ByVal dSconto3 As Decimal, ByVal dSconto4 As Decimal, ByVal dSconto5 As Decimal, ByVal dSconto6 As Decimal,
                                         ByVal lDestdiv As Integer, ByVal nFase As Integer, ByVal dPrezzo As Decimal, ByVal strUnmis As String,
                                         ByVal dQuant As Decimal, ByRef dProvv As Decimal, ByVal strPrzNet As String, ByVal nCodlavo As Integer,
                                         ByVal nListino As Integer, ByVal strCodcas As String) As Boolean
    If nCodage = 0 Then Return False
    Dim oCond As New NTSCondCommerciali
    oCond.bCalcolaProvvigioni = True
    With oCond.Input
      .strDitta = strDitta : .strCodart = strCodart : .lConto = lConto : .nClprar = nClprar : .nClpran = nClpran
      .strTipoval = strTipoval : .bConspromo = bConspromo : .nCodpromo = nCodtpro : .dtDatdoc = dtDatdoc : .nCodage1 = nCodage
      .dSconto1 = dSconto1 : .dSconto2 = dSconto2 : .dSconto3 = dSconto3 : .dSconto4 = dSconto4 : .dSconto5 = dSconto5 : .dSconto6 = dSconto6
      .lDestdiv = lDestdiv : .nFase = nFase : .dPrezzo = dPrezzo : .strUnmis = NTSCStr(strUnmis) : .dQuant = dQuant
      .strPrzNet = NTSCStr(strPrzNet) : .nCodlavo = nCodlavo : .nListino = nListino
    End With
    If Not CercaCondCommerciali(oCond) Then Return False
    dProvv = oCond.OutputProvvAgente1.dProvv
    Return dProvv <> 0
  End Function
End Class
