Option Strict Off
Option Explicit On

''' <summary>
''' The company of a program, and its change: the companies are those of the database (tabanaz).
''' </summary>
Partial Public Class CLE__MENU
    ''' <summary>
    ''' The company the program works on. Given one (strDitta, as the windows call it on loading) it
    ''' stays; given none (the window's "Cambio ditta") the operator picks one in the zoom of the
    ''' companies (FRM__HLDI), which is taken only when the program's modules (lModuli ..., as
    ''' CLE__APP.CanExecute checks them) are among the new company's: "" when none is picked or the
    ''' program is not allowed for it. bCambioVisibile and bCambioAbilitato say whether the program
    ''' shows its company switch: when the database has more than one company.
    ''' </summary>
    Public Overridable Function CambioDitta(ByVal oCallParams As Object, ByVal strDitta As String, ByVal strNomProg As String, ByVal strPar As String, _
                                            ByVal lModuli As Integer, ByVal lModuliExt As Integer, ByVal lModuliSup As Integer, ByVal lModuliSupExt As Integer, _
                                            ByVal lModuliPtn As Integer, ByVal lModuliPtnExt As Integer, ByRef bCambioVisibile As Boolean, ByRef bCambioAbilitato As Boolean) As String
        Dim oCld As New CLD__BASE
        oCld.Init(oApp_P)
        bCambioVisibile = oCld.OpenRecordset("SELECT codditt FROM tabanaz").Rows.Count > 1
        bCambioAbilitato = bCambioVisibile
        If NTSCStr(strDitta) <> "" Then Return strDitta

        Dim oPar As Object = NuovoCldp("")
        If Not RunZoomNet("SytaVan", "FRM__HLDI", "", "BN__HLDI", oApp_P.Tr(Me, 125800000000000001, "Cambio ditta"), oApp_P.Ditta, oPar) Then Return ""
        Dim strNuova As String = NTSCStr(oPar.Ditta).Trim
        If strNuova = "" Then Return ""
        Const TUTTI As Integer = &H3FFFFFFF
        If Not (lModuli = TUTTI OrElse lModuliExt = TUTTI OrElse lModuliSup = TUTTI OrElse lModuliSupExt = TUTTI OrElse lModuliPtn = TUTTI OrElse lModuliPtnExt = TUTTI) Then
            If Not ((ModuliDittaDitt(strNuova) And lModuli) <> 0 OrElse (ModuliExtDittaDitt(strNuova) And lModuliExt) <> 0 _
                    OrElse (ModuliSupDittaDitt(strNuova) And lModuliSup) <> 0 OrElse (ModuliSupExtDittaDitt(strNuova) And lModuliSupExt) <> 0 _
                    OrElse (oApp_P.ActKey.ModuliPtnAzienda And lModuliPtn) <> 0 OrElse (oApp_P.ActKey.ModuliPtnExtAzienda And lModuliPtnExt) <> 0) Then
                oApp_P.MsgBoxErr(oApp_P.Tr(Me, 125800000000000002, "Il programma '|" & strNomProg & "|' non è eseguibile per la ditta '|" & strNuova & _
                                           "|' in quanto non fa parte di almeno uno dei moduli acquistati"))
                Return ""
            End If
        End If
        Return strNuova
    End Function

    ''' <summary>The program's caption with its company after it, once.</summary>
    Public Overridable Function SetCaptionDitt(ByVal strDitta As String, ByVal strCaption As String) As String
        Dim strSuffisso As String = " - " & strDitta
        If NTSCStr(strCaption).EndsWith(strSuffisso) Then Return strCaption
        Return NTSCStr(strCaption) & strSuffisso
    End Function
End Class
