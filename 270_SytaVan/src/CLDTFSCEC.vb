Option Strict Off
Option Explicit On

''' <summary>
''' The data class of the extra-accounting due dates (150, CLETFSCEC): the table SCADENEC of the
''' company and the expected date of collection/payment of a due date.
''' </summary>
Public Class CLDTFSCEC
  Inherits CLD__BASE

  ''' <summary>
  ''' Loads into ds.Tables("SCADENEC") (made when missing, its extra columns kept) the due dates of
  ''' company strDitta kept with the internal journal flag strPnint (sc_integr; all with blank)
  ''' that meet strWhere (a filter on scadenec, with or without WHERE), by progressive.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal strPnint As String, ByVal strWhere As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = "SELECT * FROM scadenec WHERE codditt = @p0"
    If NTSCStr(strPnint).Trim <> "" Then strSQL &= " AND sc_integr = @p1"
    TraduciWhere(strWhere, strSQL)
    strSQL &= " ORDER BY sc_progr"
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPnint).Trim)
    dtt.TableName = "SCADENEC"
    If ds Is Nothing Then ds = New DataSet
    If Not ds.Tables.Contains("SCADENEC") Then
      ds.Tables.Add(dtt)
    Else
      ds.Tables("SCADENEC").Clear()
      ds.Tables("SCADENEC").Merge(dtt, False, MissingSchemaAction.Ignore)
    End If
    ds.Tables("SCADENEC").AcceptChanges()
    Return True
  End Function

  ''' <summary>
  ''' The date a due date is expected to be collected ("D") or paid ("A"): the due date itself, and
  ''' when it falls on a Saturday or Sunday the Monday after.
  ''' </summary>
  Public Overridable Function GetDataPrevistaIncPag(ByVal strDitta As String, ByVal strSegno As String, ByVal lConto As Integer,
                                                    ByVal nCodstpg As Integer, ByVal dtDatsca As Date) As Date
    Dim dt As Date = dtDatsca.Date
    If dt.DayOfWeek = DayOfWeek.Saturday Then dt = dt.AddDays(2)
    If dt.DayOfWeek = DayOfWeek.Sunday Then dt = dt.AddDays(1)
    Return dt
  End Function
End Class
