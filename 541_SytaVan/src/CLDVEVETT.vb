Imports System.Data
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the carriers' transport charges (spetrasp): per company, carrier (st_codvett)
''' and transport mode (st_codport) the brackets by weight or value of the charge to the customer.
''' </summary>
Public Class CLDVEVETT
  Inherits SytaVan.CLD__BASE

  ''' <summary>
  ''' Fills dsOut with the transport charges of the carrier nCodvett, in a table named SPETRASP,
  ''' with the descriptions of transport mode and carrier as xx_desport and xx_desvett.
  ''' </summary>
  Public Overridable Function LeggiSprt(ByVal strDitta As String, ByVal nCodvett As Integer, ByRef dsOut As DataSet) As Boolean
    Try
      Dim dtt As DataTable = OpenRecordsetPar("SELECT spetrasp.*, tabport.tb_desport AS xx_desport, tabvett.tb_desvett AS xx_desvett" & _
                                              " FROM spetrasp" & _
                                              " LEFT JOIN tabport ON spetrasp.codditt = tabport.codditt AND spetrasp.st_codport = tabport.tb_codport" & _
                                              " LEFT JOIN tabvett ON spetrasp.codditt = tabvett.codditt AND spetrasp.st_codvett = tabvett.tb_codvett" & _
                                              " WHERE spetrasp.codditt = @p0 AND spetrasp.st_codvett = @p1" & _
                                              " ORDER BY spetrasp.st_codport", CLE__APP.DBTIPO.DBAZI, strDitta, nCodvett)
      dtt.TableName = "SPETRASP"
      If dsOut Is Nothing Then dsOut = New DataSet
      If dsOut.Tables.Contains("SPETRASP") Then dsOut.Tables.Remove("SPETRASP")
      dsOut.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>Writes the added, changed and deleted rows of dttSprt to spetrasp.</summary>
  Public Overridable Function ScriviSprt(ByVal strDitta As String, ByRef dttSprt As DataTable) As Boolean
    Try
      For Each dtr As DataRow In dttSprt.Rows
        Select Case dtr.RowState
          Case DataRowState.Deleted
            ExecutePar("DELETE FROM spetrasp WHERE codditt = @p0 AND st_codvett = @p1 AND st_codport = @p2", CLE__APP.DBTIPO.DBAZI, _
                       strDitta, NTSCInt(dtr("st_codvett", DataRowVersion.Original)), NTSCInt(dtr("st_codport", DataRowVersion.Original)))
          Case DataRowState.Modified
            ExecutePar("UPDATE spetrasp SET " & GetQueryUpdate(dttSprt, dtr, "st_") & " WHERE codditt = @p0 AND st_codvett = @p1 AND st_codport = @p2", CLE__APP.DBTIPO.DBAZI, _
                       strDitta, NTSCInt(dtr("st_codvett", DataRowVersion.Original)), NTSCInt(dtr("st_codport", DataRowVersion.Original)))
          Case DataRowState.Added
            Execute("INSERT INTO spetrasp " & GetQueryInsertField(dttSprt, "st_") & " VALUES " & GetQueryInsertValue(dttSprt, dtr, "st_"))
        End Select
      Next
      dttSprt.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function
End Class
