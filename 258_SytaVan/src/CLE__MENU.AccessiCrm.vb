Option Strict Off
Option Explicit On

Partial Public Class CLE__MENU
  ''' <summary>Bits of the company's extension modules (ModuliExtDittaDitt) that the windows test by name: Crm the CRM module (as the CRM entities' ModuliExt).</summary>
  Public Enum EnMExt As Integer
    Crm = 32
  End Enum

  ''' <summary>The operator logged in may see CRM activity lCodCract (bAccmod: may change it too), CLD__MENU.CercaAccessiCrmDaCract.</summary>
  Public Overridable Function CercaAccessiCrmDaCract(ByVal strDitta As String, ByVal lCodCract As Integer, Optional ByRef bAccmod As Boolean = False) As Boolean
    Return oCldMenu.CercaAccessiCrmDaCract(strDitta, lCodCract, bAccmod)
  End Function

  ''' <summary>The operator logged in may see CRM opportunity lOpportun (bAccmod: may change it too), CLD__MENU.CercaAccessiCrmDaOpportun.</summary>
  Public Overridable Function CercaAccessiCrmDaOpportun(ByVal strDitta As String, ByVal lOpportun As Integer, Optional ByRef bAccmod As Boolean = False) As Boolean
    Return oCldMenu.CercaAccessiCrmDaOpportun(strDitta, lOpportun, bAccmod)
  End Function
End Class
