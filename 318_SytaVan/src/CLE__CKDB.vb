Public Class CLE__CKDB
  Inherits CLE__BASN
  Public Sub CaricaDataset(ByRef ds As DataSet)
  End Sub
  Public Function EseguiControlli(ByVal b As Boolean) As Boolean
  End Function
End Class
