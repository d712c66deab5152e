Option Strict Off
Option Explicit On

''' <summary>
''' The call parameters a program receives (RunChild's oParam, Init's Param): a command in
''' strParam ("APRI;code", "NUOV;" ...), the calling program (strNomProg) and company, and general
''' purpose values, five of each kind, that caller and program agree on and that the program may
''' fill in for the caller to read back.
''' </summary>
Partial Public Class CLE__CLDP
  Public strParam As String = ""
  Public strNomProg As String = ""
  Public Ditta As String = ""
  Public bAddNew As Boolean = False
  Public strOpen As String = ""
  Public oParam As Object = Nothing

  Public strPar1 As String = ""
  Public strPar2 As String = ""
  Public strPar3 As String = ""
  Public strPar4 As String = ""
  Public strPar5 As String = ""

  Public dPar1 As Decimal = 0
  Public dPar2 As Decimal = 0
  Public dPar3 As Decimal = 0
  Public dPar4 As Decimal = 0
  Public dPar5 As Decimal = 0

  Public bPar1 As Boolean = False
  Public bPar2 As Boolean = False
  Public bPar3 As Boolean = False
  Public bPar4 As Boolean = False
  Public bPar5 As Boolean = False

  Public ctlPar1 As Object = Nothing
  Public ctlPar2 As Object = Nothing
  Public ctlPar3 As Object = Nothing
  Public ctlPar4 As Object = Nothing
  Public ctlPar5 As Object = Nothing
End Class
