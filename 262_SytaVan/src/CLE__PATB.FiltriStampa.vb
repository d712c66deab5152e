Option Strict Off
Option Explicit On

''' <summary>067 (FRM__SPAF): the print format's row handed to the customer / article zoom for its filters, and the format's filters on the additional customer data ("§" separated).</summary>
Partial Public Class CLE__PATB
  Public rFiltriAnagra As DataRow = Nothing
  Public rFiltriArtico As DataRow = Nothing
  Public strCin As String = ""
End Class
