Option Strict Off
Option Explicit On

''' <summary>062 (FRM__GESF): the CRM operator and his accesses.</summary>
Partial Public Class CLE__MENU
  ''' <summary>
  ''' Whether the operator is a CRM operator of company strDitta (a crmop row of his); gives back
  ''' whether he is a CRM administrator (cop_amm "S") and what he may see and change of the accounts
  ''' (cop_accvis, cop_accmod) and of the records (cop_regvis, cop_regmod).
  ''' </summary>
  Public Overridable Function IsCrmUser(ByVal strDitta As String, Optional ByRef bAmm As Boolean = False, _
                                        Optional ByRef strAccvis As String = "", Optional ByRef strAccmod As String = "", _
                                        Optional ByRef strRegvis As String = "", Optional ByRef strRegmod As String = "") As Boolean
    Dim ds As DataSet = Nothing
    oCldMenu.LegTabeCrmop(strDitta, oApp_P.User.Nome, ds)
    If ds Is Nothing OrElse ds.Tables("CRMOP").Rows.Count = 0 Then Return False
    With ds.Tables("CRMOP").Rows(0)
      bAmm = (CLN__STD.NTSCStr(!cop_amm) = "S")
      strAccvis = CLN__STD.NTSCStr(!cop_accvis)
      strAccmod = CLN__STD.NTSCStr(!cop_accmod)
      strRegvis = CLN__STD.NTSCStr(!cop_regvis)
      strRegmod = CLN__STD.NTSCStr(!cop_regmod)
    End With
    Return True
  End Function

  ''' <summary>The CRM accesses of operator strOpnome in company strDitta (acccrm: the operators whose records he reaches, opcr_crmvis/opcr_crmmod).</summary>
  Public Overridable Function GetAccCrm(ByVal strDitta As String, ByVal strOpnome As String, ByRef dttOut As DataTable) As Boolean
    Return oCldMenu.GetAccCrm(strDitta, strOpnome, dttOut)
  End Function
End Class
