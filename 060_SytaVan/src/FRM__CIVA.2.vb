Imports SytaVan.CLN__STD

Partial Public Class FRM__CIVA
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazioni"
#End Region

#Region " Windows Form Designer generated code "
#End Region

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Salvo l'oggetto Menu nella variabile del modulo
        'per poterla usare anche nelle altre routine
        'senza doverle passare ogni volta
        Me.oMenu = Menu
        Me.oApp = oMenu.App

        'Recupero l'eventuale collection di parametri
        'passati con l'apertura da menu
        oCallParams = Param

        'Recupero la Ditta corrente
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        InitializeComponent()

        ' Runs after InitializeComponent, so the designer size becomes the smallest size the
        ' window can be shrunk to.
        Me.MinimumSize = Me.Size

        'Istanzia l'entity
        Dim sErr As String = "", oCleGen As Object = Nothing
        ' If the load fails, the error text is shown between pipes and Init returns False with
        ' oCleCiva left unset.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__CIVA", "BE__CIVA", oCleGen, sErr, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128182574024687500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
            Return False
        Else
            oCleCiva = oCleGen
        End If

        ' Remoting fills strRemoteServer and strRemotePort, which the entity Init below needs.
        bRemoting = Menu.Remoting("BN__CIVA", strRemoteServer, strRemotePort)
        ' The handler is attached before Init so that any RemoteEvent raised while the entity
        ' initialises reaches GestisciEventiEntity.
        AddHandler oCleCiva.RemoteEvent, AddressOf GestisciEventiEntity
        ' A False from the entity Init makes the whole window initialisation fail.
        If Not oCleCiva.Init(oApp, NTSScript, oMenu.oCleComm, "TABCIVA", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function


End Class
