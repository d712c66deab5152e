Option Strict Off
Option Explicit On

''' <summary>
''' The parameters a form passes to a zoom (NTSZOOM.ZoomStrIn, FRM__CHIL.SetFastZoom): what to
''' list (strTipo, nTipologia, strTipoArticolo, strCodPdc ...), the values that narrow it (account,
''' warehouse, article, year, job ...), whether the grid view is shown and the type is proposed;
''' the zoom gives back strOut (and CANCELZOOM when the operator cancelled it).
''' </summary>
Partial Public Class CLE__PATB
  Public strTipo As String = ""
  Public strDescr As String = ""
  Public strOut As String = ""
  Public oParam As Object = Nothing
  Public bVisGriglia As Boolean = False
  Public bTipoProposto As Boolean = False
  Public CANCELZOOM As Boolean = False

  Public nTipologia As Integer = 0
  Public strTipoArticolo As String = ""
  Public strCodPdc As String = ""
  Public lContoCF As Integer = 0
  Public nMastro As Integer = 0
  Public nMagaz As Integer = 0
  Public strCodart As String = ""
  Public strCodartAcc As String = ""
  Public nListino As Integer = 0
  Public lCommessa As Integer = 0
  Public nFase As Integer = 0
  Public nAnno As Integer = 0
  Public nEscomp As Integer = 0
  Public strAlfpar As String = ""
  Public lNumpar As Integer = 0
  Public lNumreg As Integer = 0
  Public strDatreg As String = ""
  Public strIntegr As String = ""
  Public dImporto As Decimal = 0
  Public nValuta As Integer = 0
  Public nAbi As Integer = 0
  Public nCab As Integer = 0
  Public strBanc1 As String = ""
  Public strBanc2 As String = ""
  Public bFlag1 As Boolean = False
  Public bLiv2 As Boolean = False
  Public bStanziamenti As Boolean = False

  Public Ditta As String = ""
  Public strNomProg As String = ""
  Public strParam As String = ""
  Public strPar1 As String = ""
  Public strPar2 As String = ""
  Public bPar1 As Boolean = False
  Public dPar1 As Decimal = 0
  Public ctlPar1 As Object = Nothing
  Public ctlPar2 As Object = Nothing
End Class
