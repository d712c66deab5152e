Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>Members the stock handheld entities (055 CLERMPICK, 235 CLERMRICM) call on the document entity.</summary>
Partial Public Class CLEMGDOCU
  ''' <summary>
  ''' Checks the location strUbicaz of warehouse lMaga. With bTrascoBarcode a location barcode
  ''' (au_barcode) is first turned into its code. True when the location exists in anaubic; with
  ''' bConFigli also when it is a parent location, given by its leading levels (zone 2, shelf 2,
  ''' position 3, floor 3, cell 2 characters, '-' for any) and having child locations: strUbicaz
  ''' becomes the one child, or the pattern filled to 12 characters with '-' when there are several
  ''' (all dashes: any location of the warehouse). False when it doesn't exist.
  ''' </summary>
  Public Overridable Function TrascodificaUbicazione(ByVal lMaga As Integer, ByRef strUbicaz As String, ByVal bConFigli As Boolean, ByVal bTrascoBarcode As Boolean) As Boolean
    Try
      Dim dttTmp As DataTable = Nothing
      ' The entities that create this one (055, 235) give it no company: the program's then.
      Dim strDitta As String = If(strDittaCorrente <> "", strDittaCorrente, oApp.Ditta)
      If NTSCStr(strUbicaz).Trim = "" Then Return False
      If bTrascoBarcode Then
        oCldDocu.TrascoUbicaz(strDitta, strUbicaz, lMaga, dttTmp)
        If dttTmp.Rows.Count > 0 Then strUbicaz = NTSCStr(dttTmp.Rows(0)!au_ubicaz)
      End If
      oCldDocu.ValUbicaz(strDitta, strUbicaz, lMaga, dttTmp)
      If dttTmp.Rows.Count > 0 Then Return True
      If Not bConFigli OrElse strUbicaz.Length > 12 Then Return False

      Dim strPattern As String = strUbicaz.PadRight(12, "-"c)
      If strPattern.Trim("-"c) = "" Then
        strUbicaz = strPattern
        Return True
      End If
      oCldDocu.FigliUbicazione(strDitta, strPattern.Substring(0, 2), strPattern.Substring(2, 2), strPattern.Substring(4, 3),
                               strPattern.Substring(7, 3), strPattern.Substring(10, 2), lMaga, dttTmp)
      If dttTmp.Rows.Count = 0 Then Return False
      strUbicaz = If(dttTmp.Rows.Count = 1, NTSCStr(dttTmp.Rows(0)!au_ubicaz), strPattern)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
