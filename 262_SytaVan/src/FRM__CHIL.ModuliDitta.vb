''' <summary>
''' CanExecuteDitt, which the screens that run over several companies (220 FRMCGLIQI) ask before
''' each company: CLE__APP.CanExecute on this window's module masks, then the same masks against
''' the modules of the company strDitta (CLE__MENU.ModuliDittaDitt ...). bMsg shows the refusal.
''' </summary>
Partial Public Class FRM__CHIL
  Public Overridable Function CanExecuteDitt(ByVal strDitta As String, ByVal bMsg As Boolean) As Boolean
    Dim strErr As String = ""
    Dim lMod, lModExt, lModSup, lModSupExt As Integer
    Dim bOk As Boolean = oApp.CanExecute(Me, Me.GetType.Name, strErr, lMod, lModExt, lModSup, lModSupExt)
    If bOk AndAlso strErr = "" AndAlso Not (lMod = &H3FFFFFFF OrElse lModExt = &H3FFFFFFF OrElse lModSup = &H3FFFFFFF OrElse lModSupExt = &H3FFFFFFF) Then
      If (oMenu.ModuliDittaDitt(strDitta) And lMod) = 0 AndAlso (oMenu.ModuliExtDittaDitt(strDitta) And lModExt) = 0 AndAlso
         (oMenu.ModuliSupDittaDitt(strDitta) And lModSup) = 0 AndAlso (oMenu.ModuliSupExtDittaDitt(strDitta) And lModSupExt) = 0 Then
        bOk = False
        strErr = "Il programma '" & Me.GetType.Name & "' non è eseguibile per la ditta '" & strDitta & "': non fa parte dei moduli acquistati dalla ditta"
      End If
    End If
    If Not bOk AndAlso bMsg Then oApp.MsgBoxErr(strErr)
    Return bOk
  End Function
End Class
