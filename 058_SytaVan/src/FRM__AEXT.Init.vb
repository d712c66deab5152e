Option Strict Off
Imports SytaVan.CLN__STD

Partial Public Class FRM__AEXT
  Inherits FRM__CHIL

  ''' <summary>
  ''' The Init that RunChild calls: keeps the menu, the application, the
  ''' call parameters and the company, builds the window and creates the entity CLE__AEXT (BE__AEXT)
  ''' on TABAEXT, whose messages reach GestisciEventiEntity.
  ''' </summary>
  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If

    InitializeComponent()
    Me.MinimumSize = Me.Size

    Dim sErr As String = "", oCleGen As Object = Nothing
    If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__AEXT", "BE__AEXT", oCleGen, sErr, False, "", "") = False Then
      oApp.MsgBoxErr(oApp.Tr(Me, 138000000000000101, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
      Return False
    End If
    oCleAext = CType(oCleGen, CLE__AEXT)

    bRemoting = Menu.Remoting("BN__AEXT", strRemoteServer, strRemotePort)
    AddHandler oCleAext.RemoteEvent, AddressOf GestisciEventiEntity
    If Not oCleAext.Init(oApp, NTSScript, oMenu.oCleComm, "TABAEXT", bRemoting, strRemoteServer, strRemotePort) Then Return False

    Return True
  End Function
End Class
