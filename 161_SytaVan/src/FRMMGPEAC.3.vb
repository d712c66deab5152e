' Prepares the form for use by recording the menu, application and call parameters, choosing the
' company database and building the controls, then loading and initializing the business entity;
' it returns False if loading or entity initialization fails.
Imports BE__CZOO.CZOO
Imports BE__MENU.MENU
Imports BE__FRWK.FRWK
Imports BE__BASN.BASN

Imports System.Windows.Forms
Imports Microsoft.Win32
Imports BE__BASN
Imports BE__CZOO
Imports System.Drawing

Imports BEMGPEAC
Imports BNMGPEAC


Partial Public Class FRMMGPEAC
    Inherits FRM__CHIL


    Public WithEvents tlbTipiBF As NTSBarMenuItem
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            'Questa deve puntare al Db della ditta rispetto alla quale
            'verra` istanziata l'entity
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Taken after InitializeComponent, so the form cannot shrink below its designed size.
        MinimumSize = Size

        Dim strErrore As String = "" : Dim oEnt As Object = Nothing
        ' On failure, strErrore carries the reason shown in the translated message.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGPEAC", "BEMGPEAC", oEnt, strErrore) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128437380912758983, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Return False
        End If
        oClePeac = CType(oEnt, CLEMGPEAC)
        ' Fills strRemoteServer and strRemotePort, which are passed on to the entity's Init.
        bRemoting = Menu.Remoting("BNMGPEAC", strRemoteServer, strRemotePort)
        ' Attached before Init, so any RemoteEvent raised during initialization reaches
        ' GestisciEventiEntity.
        AddHandler oClePeac.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oClePeac.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
        Return True

    End Function

End Class
