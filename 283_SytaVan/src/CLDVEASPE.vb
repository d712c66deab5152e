Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the table of the goods' appearance codes (TABASPE), under CLEVEASPE (108):
''' reads the company's codes. Writing and code checks are CLD__BASE's.
''' </summary>
Public Class CLDVEASPE
    Inherits CLD__BASE

    ''' <summary>Fills dsOut with the codes of strDitta, ordered by code, in a table named TABASPE.</summary>
    Public Overridable Function LeggiTabAspe(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM tabaspe WHERE codditt = @p0 ORDER BY tb_codaspe", CLE__APP.DBTIPO.DBAZI, strDitta)
            dtt.TableName = "TABASPE"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
