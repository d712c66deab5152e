Option Strict Off
Option Explicit On

''' <summary>
''' The key of a warehouse document handed between the document entities and their data classes
''' (type, year, series, number), e.g. a picking note that the lines of a sales document refer to.
''' </summary>
Public Class DTOMGDOCU_Documento
  Public strTipork As String = ""
  Public nAnno As Integer = 0
  Public strSerie As String = ""
  Public nNum As Integer = 0
End Class
