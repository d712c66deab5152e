Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

Partial Public Class CLERMPICK
  ''' <summary>The value of tag strTipo (Articolo, Lotto, Quantita ...) in the decoded EAN 128 barcode; "" when the barcode hasn't it.</summary>
  Public Overridable Function TrovaArticoloEAN128_RitornaDato(ByVal dttDatiBarcode As DataTable, ByVal strTipo As String) As String
    Dim drs() As DataRow = dttDatiBarcode.Select("tipo = " & CStrSQL(strTipo))
    If drs.Length > 0 Then Return NTSCStr(drs(0)("valore"))
    Return ""
  End Function
End Class
