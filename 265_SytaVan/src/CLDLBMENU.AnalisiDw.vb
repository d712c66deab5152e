Option Strict Off
Option Explicit On

''' <summary>
''' What CLELBMENU reads for the data-warehouse analyses (part 139, CLEDWQVDA): the scenarios
''' (tabscen), their dimensions (tabdime), the saved analyses (tabdwim) and their detail and
''' history tables, the extra-field captions (tabaext), and the analysis query itself.
''' </summary>
Partial Public Class CLDLBMENU

  ''' <summary>The scenarios, by code.</summary>
  Public Overridable Function LeggiTabscen() As DataTable
    Return OpenRecordsetPar("SELECT * FROM tabscen ORDER BY tb_codscen", CLE__APP.DBTIPO.DBAZI)
  End Function

  ''' <summary>The dimensions and facts of scenario nScenario (all scenarios when 0), by code.</summary>
  Public Overridable Function LeggiTabdime(ByVal nScenario As Integer) As DataTable
    If nScenario = 0 Then Return OpenRecordsetPar("SELECT * FROM tabdime ORDER BY tb_scenario, tb_coddimd", CLE__APP.DBTIPO.DBAZI)
    Return OpenRecordsetPar("SELECT * FROM tabdime WHERE tb_scenario = @p0 ORDER BY tb_coddimd", CLE__APP.DBTIPO.DBAZI, nScenario)
  End Function

  ''' <summary>The analysis lCoddwim of the company, only when of scenario nScenario if bFiltraScenario.</summary>
  Public Overridable Function LeggiTabdwim(ByVal strDitta As String, ByVal lCoddwim As Integer, ByVal nScenario As Integer, ByVal bFiltraScenario As Boolean) As DataTable
    If bFiltraScenario Then
      Return OpenRecordsetPar("SELECT * FROM tabdwim WHERE codditt = @p0 AND tb_coddwim = @p1 AND tb_dwscenario = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, nScenario)
    End If
    Return OpenRecordsetPar("SELECT * FROM tabdwim WHERE codditt = @p0 AND tb_coddwim = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
  End Function

  ''' <summary>
  ''' The rows of analysis lCoddwim in a table of the analysis (strTabella, its code column
  ''' strColCod), of the snapshot strDataora when strColDataora is given (history tables), ordered
  ''' by strOrderBy. Table and column names are the callers' constants.
  ''' </summary>
  Public Overridable Function LeggiDwAnalisi(ByVal strTabella As String, ByVal strColCod As String, ByVal strDitta As String, ByVal lCoddwim As Integer,
                                             ByVal strColDataora As String, ByVal strDataora As String, ByVal strOrderBy As String) As DataTable
    Dim strSQL As String = "SELECT * FROM " & strTabella & " WHERE codditt = @p0 AND " & strColCod & " = @p1"
    If strColDataora <> "" Then
      strSQL &= " AND " & strColDataora & " = @p2"
      Return OpenRecordsetPar(strSQL & " ORDER BY " & strOrderBy, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim, strDataora)
    End If
    Return OpenRecordsetPar(strSQL & " ORDER BY " & strOrderBy, CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
  End Function

  ''' <summary>The dashboards of the company (all analyses when lCoddwim is 0).</summary>
  Public Overridable Function LeggiDwcrus(ByVal strDitta As String, ByVal lCoddwim As Integer) As DataTable
    If lCoddwim = 0 Then Return OpenRecordsetPar("SELECT * FROM dwcrus WHERE codditt = @p0 ORDER BY dd_coddwim, dd_progr", CLE__APP.DBTIPO.DBAZI, strDitta)
    Return OpenRecordsetPar("SELECT * FROM dwcrus WHERE codditt = @p0 AND dd_coddwim = @p1 ORDER BY dd_progr", CLE__APP.DBTIPO.DBAZI, strDitta, lCoddwim)
  End Function

  ''' <summary>The extra-field captions of the company for record type strTipo (C, F, A ...).</summary>
  Public Overridable Function LeggiTabaext(ByVal strDitta As String, ByVal strTipo As String) As DataTable
    Return OpenRecordsetPar("SELECT * FROM tabaext WHERE codditt = @p0 AND tb_tipork = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strTipo)
  End Function

  ''' <summary>An analysis query built by CLELBMENU.CreaQuery: @p0 the company, @p1 the scenario.</summary>
  Public Overridable Function LeggiQueryDw(ByVal strSQL As String, ByVal strDitta As String, ByVal nScenario As Integer) As DataTable
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nScenario)
  End Function
End Class
