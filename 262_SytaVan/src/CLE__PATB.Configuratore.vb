Partial Public Class CLE__PATB
  ''' <summary>The section of the product configurator's scripts a zoom of them shows (152: "1" code, "2" description, "3" final check, "E" start, "H" post-creation, "4" casella check, "D" price).</summary>
  Public strTipoSezione As String = ""
End Class
