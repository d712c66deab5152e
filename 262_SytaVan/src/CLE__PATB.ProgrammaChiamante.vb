Partial Public Class CLE__PATB
  ''' <summary>The program that opens the zoom when it asks for a special layout ("BNDKKONS": the document type to make is chosen in the zoom).</summary>
  Public strTipoBil As String = ""
End Class
