Option Strict Off
Option Explicit On

''' <summary>
''' Reads the CRM activities (cract) of a lead and/or a person of its organization for the activity
''' history panel (NTSXXCRON), with the descriptions of type (tabtaco), lead, person and opportunity.
''' </summary>
Public Class CLDXXCRON
  Inherits CLD__BASE

  ''' <summary>
  ''' The activities of company strDitta whose effective date (ca_dataes, or ca_dataprev when
  ''' ca_dataes is not set: null or 1 January 1900) falls between dtDa and dtA, of lead lLead
  ''' (0 = any) and person lOrganig (0 = any).
  ''' </summary>
  Public Overridable Function GetAttivita(ByVal strDitta As String, ByVal lLead As Integer, ByVal lOrganig As Integer, _
                                          ByVal dtDa As Date, ByVal dtA As Date) As DataTable
    Dim strDataEff As String = "(CASE WHEN cract.ca_dataes IS NULL OR cract.ca_dataes = @p1 THEN cract.ca_dataprev ELSE cract.ca_dataes END)"
    Dim strSQL As String = "SELECT cract.codditt, cract.ca_codcrac, cract.ca_dataes, cract.ca_dataprev, cract.ca_oraes, " & _
      " cract.ca_codtaco, tabtaco.tb_destaco, tabtaco.tb_tipolc, cract.ca_oggetto, cract.ca_codlead, leads.le_descr1 AS xx_lead, " & _
      " cract.ca_organig, organig.og_descont AS xx_organig, cract.ca_note, cract.ca_luogo, cract.ca_codoppo, " & _
      " opportun.op_oggetto AS xx_codoppo, cract.ca_tdanno, cract.ca_tdserie, cract.ca_tdnumord, cract.ca_tdvers, " & _
      " cract.ca_opnomeinc, cract.ca_persona, cract.ca_altrep, cract.ca_status, " & strDataEff & " AS xx_dataeff " & _
      " FROM cract " & _
      " LEFT JOIN tabtaco ON tabtaco.codditt = cract.codditt AND tabtaco.tb_codtaco = cract.ca_codtaco " & _
      " LEFT JOIN leads ON leads.codditt = cract.codditt AND leads.le_codlead = cract.ca_codlead " & _
      " LEFT JOIN organig ON organig.codditt = cract.codditt AND organig.og_progr = cract.ca_organig " & _
      " LEFT JOIN opportun ON opportun.codditt = cract.codditt AND opportun.op_codoppo = cract.ca_codoppo " & _
      " WHERE cract.codditt = @p0 " & _
      " AND " & strDataEff & " >= @p2 AND " & strDataEff & " <= @p3 "
    If lLead <> 0 Then strSQL &= " AND cract.ca_codlead = @p4 "
    If lOrganig <> 0 Then strSQL &= " AND cract.ca_organig = @p5 "
    strSQL &= " ORDER BY xx_dataeff, cract.ca_codcrac"
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBPRC, strDitta, New Date(1900, 1, 1), dtDa.Date, dtA.Date.AddDays(1).AddSeconds(-1), lLead, lOrganig)
  End Function
End Class
