Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the service call entry (183): the calls (nnchiam) that the selection dialog
''' FRMCSSELC looks up by their ID.
''' </summary>
Public Class CLDCSICHI
  Inherits CLD__BASE

  ''' <summary>The call of ID lCodchia of the company into the table NNCHIAM of ds (no row when there is none).</summary>
  Public Overridable Function GetNnchiam(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef ds As DataSet) As Boolean
    Try
      Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM nnchiam WHERE codditt = @p0 AND op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodchia)
      dtt.TableName = "NNCHIAM"
      ds = New DataSet
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function
End Class
