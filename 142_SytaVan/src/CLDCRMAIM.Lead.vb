Option Strict Off
Option Explicit On

''' <summary>What the mass mailings entity (233, CLECRMAIM) calls on its data class beside CLDCRMAIM.vb.</summary>
Partial Public Class CLDCRMAIM

    ''' <summary>
    ''' The lead that stands for account lConto (destination lCoddest) of type strTipo (C customer),
    ''' 0 when there is none or the company has no CRM (bit 32 of the extended modules).
    ''' </summary>
    Public Overridable Function CercaLeadDaConto(ByVal strDitta As String, ByVal strTipo As String, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                 ByVal lModuliDitta As Integer, ByVal lModuliExtDitta As Integer, ByVal lModuliSupDitta As Integer) As Integer
        If (lModuliExtDitta And 32) = 0 OrElse lConto = 0 Then Return 0
        Dim dtt As DataTable = OpenRecordsetPar("SELECT le_codlead FROM leads WHERE codditt = @p0 AND le_conto = @p1 AND le_coddest = @p2 ORDER BY le_codlead", _
                                                CLE__APP.DBTIPO.DBAZI, strDitta, lConto, lCoddest)
        If dtt.Rows.Count = 0 Then Return 0
        Return CLN__STD.NTSCInt(dtt.Rows(0)!le_codlead)
    End Function
End Class
