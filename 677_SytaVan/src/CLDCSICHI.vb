Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the service call entry (183): the calls (nnchiam) that FRMCSICHI writes and its
''' selection dialog FRMCSSELC looks up by their ID. On the call management's data class
''' (CLDCSGCHI, 019), whose lookups of leads, serial numbers and settings the entry shares.
''' </summary>
Public Class CLDCSICHI
  Inherits CLDCSGCHI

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

  ''' <summary>
  ''' The call lCodchia for the entry window into the table NNCHIAM of ds: its columns and the
  ''' descriptions beside the codes (xx_), as the window binds them; no row when there is none.
  ''' </summary>
  Public Overridable Function ApriNnchiam(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef ds As DataSet) As Boolean
    Try
      Dim dtt As DataTable = OpenRecordsetPar("SELECT nnchiam.*, le_descr1 AS xx_codlead, ar_descr AS xx_codart, tb_desperv AS xx_codperv, tb_destchi AS xx_codtchi," &
                                              " tb_desmsos AS xx_codmsos, o1.og_descont AS xx_opinc, o2.og_descont AS xx_opresp, o3.og_descont AS xx_respcl," &
                                              " o4.og_descont AS xx_opricc, nnchiam.op_orachia AS xx_orachia" &
                                              " FROM nnchiam" &
                                              " LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead" &
                                              " LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart" &
                                              " LEFT JOIN tabperv ON nnchiam.codditt = tabperv.codditt AND nnchiam.op_codperv = tabperv.tb_codperv" &
                                              " LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi" &
                                              " LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos" &
                                              " LEFT JOIN organig o1 ON nnchiam.codditt = o1.codditt AND nnchiam.op_opinc = o1.og_progr" &
                                              " LEFT JOIN organig o2 ON nnchiam.codditt = o2.codditt AND nnchiam.op_opresp = o2.og_progr" &
                                              " LEFT JOIN organig o3 ON nnchiam.codditt = o3.codditt AND nnchiam.op_respcl = o3.og_progr" &
                                              " LEFT JOIN organig o4 ON nnchiam.codditt = o4.codditt AND nnchiam.op_opricc = o4.og_progr" &
                                              " WHERE nnchiam.codditt = @p0 AND nnchiam.op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodchia)
      dtt.TableName = "NNCHIAM"
      For Each dc As DataColumn In dtt.Columns
        dc.ReadOnly = False
      Next
      ds = New DataSet
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>
  ''' Writes the call of row dtr: a new one (bNew) inserted, else its columns (codditt and op_) updated.
  ''' </summary>
  Public Overridable Function SalvaNnchiam(ByVal strDitta As String, ByVal dtr As DataRow, ByVal bNew As Boolean) As Boolean
    Dim strSQL As String = ""
    Try
      Dim dtt As DataTable = dtr.Table
      Dim lstVal As New List(Of Object)
      If bNew Then
        strSQL = "INSERT INTO nnchiam " & GetQueryInsertPar(dtt, dtr, "op_", lstVal)
      Else
        lstVal.Add(strDitta) : lstVal.Add(NTSCInt(dtr!op_codchia))
        strSQL = "UPDATE nnchiam SET " & GetQueryUpdatePar(dtt, dtr, "op_", lstVal) & " WHERE codditt = @p0 AND op_codchia = @p1"
      End If
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>Deletes the call lCodchia.</summary>
  Public Overridable Function CancellaNnchiam(ByVal strDitta As String, ByVal lCodchia As Integer) As Boolean
    Try
      ExecutePar("DELETE FROM nnchiam WHERE codditt = @p0 AND op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodchia)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>The rows of strTabella (tabtchi, tabpecs, attprevc ...) where strCampo = value (of the company when strDitta is given) into table strNome of ds.</summary>
  Public Overridable Function GetRighe(ByVal strDitta As String, ByVal strTabella As String, ByVal strCampo As String, ByVal oVal As Object, ByVal strNome As String, ByRef ds As DataSet) As Boolean
    Try
      Dim dtt As DataTable
      If strDitta <> "" Then
        dtt = OpenRecordsetPar("SELECT * FROM " & strTabella & " WHERE codditt = @p0 AND " & strCampo & " = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, oVal)
      Else
        dtt = OpenRecordsetPar("SELECT * FROM " & strTabella & " WHERE " & strCampo & " = @p0", CLE__APP.DBTIPO.DBAZI, oVal)
      End If
      dtt.TableName = strNome
      ds = New DataSet
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function
End Class
