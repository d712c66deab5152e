Partial Public Class CLE__PATB
  ''' <summary>The code the zoom is narrowed to (the aggregation code whose values ZOOMTABDICV lists).</summary>
  Public strCodice As String = ""
End Class
