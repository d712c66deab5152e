Option Strict Off
Option Explicit On

''' <summary>
''' The company of a program. This start opens one company (the /D: database's, or /C:), so a
''' program's company switch has no other company to go to.
''' </summary>
Partial Public Class CLE__MENU
    ''' <summary>
    ''' The company the program works on: strDitta, else the one of its parameters, else the start's.
    ''' bCambioVisibile and bCambioAbilitato say whether the program shows its company switch: not
    ''' here, where there is one company.
    ''' </summary>
    Public Overridable Function CambioDitta(ByVal oCallParams As Object, ByVal strDitta As String, ByVal strNomProg As String, ByVal strPar As String, _
                                            ByVal lModuli As Integer, ByVal lModuliExt As Integer, ByVal lModuliSup As Integer, ByVal lModuliSupExt As Integer, _
                                            ByVal lModuliPtn As Integer, ByVal lModuliPtnExt As Integer, ByRef bCambioVisibile As Boolean, ByRef bCambioAbilitato As Boolean) As String
        bCambioVisibile = False
        bCambioAbilitato = False
        If NTSCStr(strDitta) <> "" Then Return strDitta
        If oCallParams IsNot Nothing AndAlso NTSCStr(oCallParams.Ditta) <> "" Then Return oCallParams.Ditta
        Return oApp_P.Ditta
    End Function

    ''' <summary>The program's caption with its company after it, once.</summary>
    Public Overridable Function SetCaptionDitt(ByVal strDitta As String, ByVal strCaption As String) As String
        Dim strSuffisso As String = " - " & strDitta
        If NTSCStr(strCaption).EndsWith(strSuffisso) Then Return strCaption
        Return NTSCStr(strCaption) & strSuffisso
    End Function
End Class
