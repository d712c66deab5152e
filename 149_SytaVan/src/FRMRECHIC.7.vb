' Initializes the form: stores the menu, its application and the call parameters, sets
' DittaCorrente, builds the controls, then loads the BNRECHIC/BERECHIC entity by name, attaches
' its remote-event handler and initializes it, returning False at the first failure.
Option Strict Off
Option Explicit On

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        ' oApp comes from the menu, so Menu must already be set before anything below uses oApp.
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's own Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        Me.GctlTipoDoc = ""

        Dim objEntity As Object
        Dim strMsgErrore As String
        Call Me.InitializeComponent()
        ' Set after InitializeComponent, so the designed size becomes the smallest size allowed.
        Me.MinimumSize = Me.Size

        strMsgErrore = ""
        objEntity = Nothing
        ' On failure strMsgErrore holds the reason, which is shown before Init returns False.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRECHIC", "BERECHIC", _
                                       objEntity, strMsgErrore, False) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129476792583921723, "ERRORE in fase di creazione Entity:" & vbCrLf & strMsgErrore))
            Return False
        End If

        'Istanzio l'oggetto entity che gestisce i dati
        Me.oCleChic = CType(objEntity, CLERECHIC)

        'gestione della connessione remota
        Me.bRemoting = Menu.Remoting("BNRECHIC", Me.strRemoteServer, Me.strRemotePort)

        'Gestione della comunicazione con tutti gli eventi provenienti dall'entity
        AddHandler oCleChic.RemoteEvent, AddressOf GestisciEventiEntity

        'Inizializzo l'entity e connetto la form con l'entity (parte server)
        If Not oCleChic.Init(oApp, oScript, oMenu.oCleComm, "TABMAGA", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function

End Class
