' Form setup that stores the menu, application and call parameters, picks the company, builds the
' controls and then creates and initialises the payment entity, returning False if the entity
' cannot be created or initialised.
Partial Public Class FRM__PAGA_F
    Inherits FRM__CHIL

#Region " Init"
    '-----------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        Call InitializeComponent()

        ' Set after InitializeComponent, so the designed size becomes the smallest size the form
        ' allows.
        MinimumSize = Size

        Dim strBEntError As String = ""
        Dim oBEnt As Object = Nothing

        If Not (NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__PAGA", "BE__PAGA", oBEnt, strBEntError)) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strBEntError & "|"))
            Return False
        End If
        oClePaga = CType(oBEnt, CLE__PAGA)

        ' The remoting flag, server and port are passed to the entity's Init below.
        bRemoting = Menu.Remoting("BN__PAGA", strRemoteServer, strRemotePort)

        ' The handler is attached before the entity's Init, so events raised during initialisation
        ' reach the form.
        AddHandler DirectCast(oClePaga, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
        If Not oClePaga.Init(oApp, NTSScript, oMenu.oCleComm, "TABPAGA", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If

        Return True
    End Function

#End Region

End Class
