''' <summary>What the dialogs of BNRECORE share.</summary>
Friend Module RECORE
  ''' <summary>The retail base entity (BERECORE) of dialog frm, its messages the dialog's; Nothing, with a message, when it can't be made.</summary>
  Friend Function EntityRecore(ByVal frm As FRM__CHIL) As CLERECORE
    Dim obj As Object = Nothing, strErr As String = ""
    If Not NTSIstanziaDll(frm.oApp.ServerDir, frm.oApp.NetDir, "BNRECORE", "BERECORE", obj, strErr) Then
      frm.oApp.MsgBoxErr(frm.oApp.Tr(frm, 128182574024687500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return Nothing
    End If
    Dim oCle As CLERECORE = CType(obj, CLERECORE)
    AddHandler oCle.RemoteEvent, AddressOf frm.GestisciEventiEntity
    If Not oCle.Init(frm.oApp, frm.NTSScript, frm.oMenu.oCleComm, "", False, "", "") Then Return Nothing
    oCle.strDittaCorrente = frm.DittaCorrente
    Return oCle
  End Function
End Module
