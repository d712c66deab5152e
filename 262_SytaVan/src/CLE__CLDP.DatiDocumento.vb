Option Strict Off
Option Explicit On

Partial Public Class CLE__CLDP
  ''' <summary>
  ''' The named values the sales document forms (141 FRMVEBOLL and its dialogs) hand to the programs
  ''' and zooms they open, and read back: the document or account, article, warehouse, job, bank
  ''' and register values their callers fill in. CANCELZOOM: True when the zoom was left without a
  ''' choice.
  ''' </summary>
  Public CANCELZOOM As Boolean = False
  Public bAbilitaMultiSelezione As Boolean = False
  Public bFlag1 As Boolean = False
  Public bLiv2 As Boolean = False
  Public bStanziamenti As Boolean = False
  Public bTipoProposto As Boolean = False
  Public bVisGriglia As Boolean = False
  Public dCambio As Decimal = 0
  Public dImporto As Decimal = 0
  Public lCommessa As Integer = 0
  Public lContoCF As Integer = 0
  Public lInstid As Integer = 0
  Public lNumpar As Integer = 0
  Public lNumreg As Integer = 0
  Public lPreNum As Integer = 0
  Public nAbi As Integer = 0
  Public nAnno As Integer = 0
  Public nAnnpar As Integer = 0
  Public nCab As Integer = 0
  Public nCodTipoRicl As Integer = 0
  Public nEscomp As Integer = 0
  Public nFase As Integer = 0
  Public nListino As Integer = 0
  Public nMagaz As Integer = 0
  Public nMastro As Integer = 0
  Public nTipologia As Integer = 0
  Public nValuta As Integer = 0
  Public strAlfpar As String = ""
  Public strBanc1 As String = ""
  Public strBanc2 As String = ""
  Public strCin As String = ""
  Public strCodPdc As String = ""
  Public strCodart As String = ""
  Public strCodartAcc As String = ""
  Public strCodice As String = ""
  Public strDatreg As String = ""
  Public strTipoArticolo As String = ""
End Class
