Option Strict Off
Option Explicit On

''' <summary>
''' What the credit check of an account (CLECGDCST, form FRMCGDCST) is asked: the account, the
''' fiscal year and date it is made at, which checks to run, the document being entered (its
''' amount today and its key when it is already saved), whether to block the account and whether
''' to show messages; bClienteBloccatoOut tells the caller that the check blocked the account.
''' </summary>
Public Class CLE__DCST
  Public lConto As Integer = 0
  Public nEscomp As Integer = 0
  Public strData As String = ""
  Public bControllaFido As Boolean = False
  Public bControllaInsoluti As Boolean = False
  Public bStatPagamenti As Boolean = False
  ''' <summary>The rows of the document being entered.</summary>
  Public dttMotrans As DataTable = Nothing
  ''' <summary>The total of the document being entered.</summary>
  Public dImpOdierno As Decimal = 0
  ''' <summary>True when the document (strTipork, nAnno, strSerie, lNumdoc) is already saved.</summary>
  Public bOpendoc As Boolean = False
  Public strTipork As String = ""
  Public nAnno As Integer = 0
  Public strSerie As String = ""
  Public lNumdoc As Integer = 0
  Public bBlocca As Boolean = False
  Public bVisForm As Boolean = False
  Public bVismess As Boolean = False
  Public bClienteBloccatoOut As Boolean = False
End Class
