''' <summary>Members of CLN__STD that 261 (the grid's new-item row) and 665 (CLEPRCAGE's new agent) name.</summary>
Partial Public Class CLN__STD
  ''' <summary>
  ''' Whether dtr, a row started with the values aValori, is still new with nothing typed or set in it since: as the real
  ''' grid's new-item row, such a row is no row of its table.
  ''' </summary>
  Public Shared Function NTSRigaNuovaIntatta(ByVal dtr As DataRow, ByVal aValori As Object()) As Boolean
    Return dtr IsNot Nothing AndAlso dtr.RowState = DataRowState.Added AndAlso dtr.ItemArray.SequenceEqual(aValori)
  End Function
End Class
