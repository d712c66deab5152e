' Gets the form ready: stores the menu, application and call parameters, picks the company, builds
' the controls, then creates, hooks up and initialises the entity. Init returns False if the
' entity cannot be created or initialised.
Imports SytaVan.CLN__STD
Imports System.Math

Partial Public Class FRMMGELAR

    Inherits FRM__CHIL

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param


        ' An empty Ditta falls back to the application's company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""
        InitializeComponent()
        ' This must follow InitializeComponent so Size already holds the designed size.
        MinimumSize = Size


        Dim sDummyErr As String = ""
        Dim oTmpEntity As Object = Nothing
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir,
                          "BNMGELAR", "BEMGELAR",
                          oTmpEntity, sDummyErr, False, "", "") = False Then
            ' The text placed in sDummyErr is shown between bars.
            oApp.MsgBoxErr(oApp.Tr(Me, 128050437330625000, _
                           "ERRORE in fase di creazione Entity:" & vbCrLf & _
                           "|" & sDummyErr & "|"))
            Return False
        End If
        oCleElar = oTmpEntity


        ' The remoting flag, server and port are set here because Init below receives them.
        bRemoting = Menu.Remoting("BNMGELAR", strRemoteServer, strRemotePort)
        AddHandler oCleElar.RemoteEvent, AddressOf GestisciEventiEntity

        If Not oCleElar.Init(oApp, NTSScript, oMenu.oCleComm, _
                             "tabanaz", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If
        ' The run reads and writes the lists of the form's company.
        oCleElar.strDittaCorrente = DittaCorrente


        Return True
    End Function

End Class
