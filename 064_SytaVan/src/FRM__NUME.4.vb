' Prepares the form: stores the menu, application and call parameters, picks the company, builds
' the controls, then creates and initialises the BN__NUME entity, returning False if either entity
' step fails.
Imports System.Windows.Forms
Imports System.Drawing
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLS__LOG

Partial Public Class FRM__NUME
	Inherits FRM__CHIL

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'Passa l'istanza del menù
        oMenu = Menu

        'Passa al gestore dei dati l'istanza dell'applicazione
        oApp = oMenu.App
        oCallParams = Param

        'Setta la ditta corrente
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        'Richiama la InitializeComponent generata in automatico dal Visual studio
        InitializeComponent()

        ' Set after InitializeComponent, so the designed size becomes the smallest the form can
        ' shrink to.
        Me.MinimumSize = Size
        Dim strErrore As String = ""
        Dim oCleNum As Object = Nothing
        ' On failure the error text is shown and the form stops before any handler is attached.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__NUME", "BE__NUME", oCleNum, strErrore, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128328672233059763, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Return False
        End If
        oCleNume = CType(oCleNum, CLE__NUME)

        bRemoting = Menu.Remoting("BN__NUME", strRemoteServer, strRemotePort)
        ' Attached before Init, so entity events raised from then on reach GestisciEventiEntity.
        AddHandler oCleNume.RemoteEvent, AddressOf Me.GestisciEventiEntity

        If oCleNume.Init( _
          oApp, _
          NTSScript, _
          oMenu.oCleComm, _
          "", _
         bRemoting, _
          strRemoteServer, _
          strRemotePort) = False Then Return False

        Return True
    End Function
End Class
