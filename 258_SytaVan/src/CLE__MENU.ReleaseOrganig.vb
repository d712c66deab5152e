Option Strict Off
Option Explicit On

''' <summary>175 (FRMMGSCHC): the program's release and the CRM organisation of the operator.</summary>
Partial Public Class CLE__MENU
  ''' <summary>The release of the company database (rel_maior, rel_minor, rel_pers of the 'Business' row of release).</summary>
  Public Overridable Function GetBusRelease(ByRef dttOut As DataTable) As Boolean
    dttOut = oCldMenu.OpenRecordsetPar("SELECT rel_maior, rel_minor, rel_pers FROM release WHERE UPPER(rel_sw) = 'BUSINESS'", _
                                       CLE__APP.DBTIPO.DBAZI)
    Return True
  End Function

  ''' <summary>The organisation (organig og_progr) the operator is the head of in company strDitta; 0 when none.</summary>
  Public Overridable Function RitornaCodorgaDaOpnome(ByVal strDitta As String, Optional ByRef nCodcageorganig As Integer = 0, _
                                                     Optional ByVal strUserNome As String = "") As Integer
    Return oCldMenu.RitornaCodorgaDaOpnome(strDitta, nCodcageorganig, strUserNome)
  End Function
End Class
