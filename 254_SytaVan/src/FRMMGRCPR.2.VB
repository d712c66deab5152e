Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__STD
Imports SytaVan.CLN__STR

Partial Public Class FRMMGRCPR
    Inherits FRM__CHIL

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        Dim ErrData As String, objEntity As Object

        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        MinimumSize = Size

        ErrData = ""
        objEntity = Nothing
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir _
                              , "BNMGRCPR", "BEMGRCPR" _
                              , objEntity, ErrData _
                              , False, "", "" _
                              ) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128578134131901506, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrData & "|"))
            Return False
        End If
        oCleRcpr = CType(objEntity, CLEMGRCPR) '-> oggetto Entity

        'INTERCETTAZIONE degli Eventi dell'Entity
        AddHandler oCleRcpr.RemoteEvent, AddressOf GestisciEventiEntity

        'Decidere se caricare il componente in Locale o Remoto
        bRemoting = Menu.Remoting("BNMGRCPR", strRemoteServer, strRemotePort)
        '
        ' inizializza l'oggetto
        ' (passandogli eventualmente cosa deve fare per default
        '  se non gli è indicata espressamente l'azione da eseguire nella Connect)
        '
        If Not oCleRcpr.Init(oApp, oScript, oMenu.oCleComm, "" _
                            , bRemoting, strRemoteServer, strRemotePort _
                            ) Then
            Return False
        End If

        Return True
    End Function

End Class
