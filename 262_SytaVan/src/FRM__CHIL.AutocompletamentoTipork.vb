Partial Public Class FRM__CHIL
  ''' <summary>The document type (tipork) the autocompletion of the window's code fields is for.</summary>
  Public Property NTSGetDataAutocompletamentoTipork As String = ""
End Class
