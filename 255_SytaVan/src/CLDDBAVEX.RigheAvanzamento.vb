Option Strict Off
Option Explicit On

' GetData, which the production progress entity (part 077 CLEDBAVEX.Apri) calls to load the grid.
Partial Public Class CLDDBAVEX

  ''' <summary>
  ''' Loads the progress rows (AVLAVP) of company strDitta into ds, table "AVLAVP", with the
  ''' unbound columns the screen fills. With btlbVisVersato and a posted-records query
  ''' (strSQLrecordVersati, built by CaricaQuery) that query is run as it is; otherwise the rows
  ''' not yet posted (state other than 'V'), without the suspended ones ('S') unless
  ''' bVisualizzaSospensioni, limited to the work centres of strElencoCentri ("10,20") when it is
  ''' given, in lce_progr order. nRuoloOperatore limits nothing here (the screen disables what a
  ''' role can't do).
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal strElencoCentri As String, ByVal bVisualizzaSospensioni As Boolean, _
                                      ByVal btlbVisVersato As Boolean, ByVal strSQLrecordVersati As String, ByVal nRuoloOperatore As Integer, _
                                      ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      If btlbVisVersato AndAlso NTSCStr(strSQLrecordVersati).Trim <> "" Then
        strSQL = strSQLrecordVersati
        ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)
        Return True
      End If

      Dim strDatCons As String = ""
      Dim strJoinMovord As String = ""
      Me.ConsideraDataConsegna(strDatCons, strJoinMovord)
      ' A progress row whose order line is gone still shows (with no delivery date).
      strJoinMovord = strJoinMovord.Replace("INNER JOIN movord", "LEFT JOIN movord")

      strSQL = "SELECT avlavp.*, '' as xx_tempvers, '' as xx_codcopesup, '' as xx_causosp, " & strDatCons & " AS xx_datcons " & _
               "FROM avlavp " & strJoinMovord & _
               " WHERE avlavp.codditt = @p0 AND lce_stato <> 'V'"
      If Not bVisualizzaSospensioni Then strSQL &= " AND lce_stato <> 'S'"
      Dim lstCentri As New List(Of String)
      Dim lstPar As New List(Of Object) From {strDitta}
      For Each strCentro As String In NTSCStr(strElencoCentri).Split(","c)
        If strCentro.Trim <> "" Then lstCentri.Add("@p" & lstPar.Count) : lstPar.Add(NTSCInt(strCentro.Trim))
      Next
      If lstCentri.Count > 0 Then strSQL &= " AND lce_codcent IN (" & String.Join(", ", lstCentri) & ")"
      strSQL &= " ORDER BY avlavp.codditt, lce_progr"

      Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, lstPar.ToArray)
      dtt.TableName = "AVLAVP"
      ds = New DataSet
      ds.Tables.Add(dtt)
      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

End Class
