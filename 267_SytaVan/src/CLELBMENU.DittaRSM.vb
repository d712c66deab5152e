Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU
  ''' <summary>The company strDitta invoices from San Marino (RSM): the key's RSM module bit, as CLEVEBOLL's bModRSM reads it.</summary>
  Public Overridable Function FE_IsDittaRSM(ByVal strDitta As String) As Boolean
    Return (ModuliDittaDitt(strDitta) And 33554432) <> 0
  End Function
End Class
