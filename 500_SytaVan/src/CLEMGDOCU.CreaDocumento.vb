Option Strict Off
Option Explicit On

''' <summary>Members the contract invoicing run (215 CLECSFACA) calls on the document entity.</summary>
Partial Public Class CLEMGDOCU
  ''' <summary>The CRM module and CRM operator flags the callers set off before building documents.</summary>
  Public bModuloCRM As Boolean = False
  Public bIsCRMUser As Boolean = False

  ''' <summary>A new document with no model (the callers that build documents by code).</summary>
  Public Overridable Function NuovoDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Return NuovoDocumento(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, "")
  End Function
End Class
