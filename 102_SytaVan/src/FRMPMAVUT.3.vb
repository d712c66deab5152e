' Sets up the form's working state and its business entity, and exposes six read-only module
' values, each returning its matching _P field. Init stores the menu, application and call
' parameters, chooses the company, builds the controls, then loads the entity by name. It then
' decides between local and remote execution, subscribes to the entity's events and initializes
' the entity. Init returns False if loading or initializing the entity fails.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Partial Public Class FRMPMAVUT
    Inherits SytaVan.FRM__CHIL

    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    Public Function Init(ByRef Menu As SytaVan.CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's own company, so Init(menu, param) works
        ' on oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' Size is read after InitializeComponent, so the form cannot shrink below its designed
        ' layout.
        MinimumSize = Size

        Dim StrErr As String = ""
        Dim iRic As Object = Nothing

        'crea istanza dell'entita base con le personalizzazioni
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNPMAVUT", "BEPMAVUT", iRic, StrErr, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128565280057686734, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & StrErr & "|"))
            Init = False
            Exit Function
        End If
        oCleAvut = iRic

        'verifica se il modulo va' eseguito in locale o remoto
        bRemoting = Menu.Remoting("BNPMAVUT", strRemoteServer, strRemotePort)

        ' The handler is attached before oCleAvut.Init, so events raised during initialization
        ' already reach GestisciEventiEntity.
        AddHandler oCleAvut.RemoteEvent, AddressOf GestisciEventiEntity

        If oCleAvut.Init(oApp, oScript, oMenu.oCleComm, "TTPRIANAX", bRemoting, strRemoteServer, strRemotePort) = False Then Init = False : Exit Function

        Init = True

    End Function

End Class
