' Prepares the form for use by keeping the caller's menu, application and parameters, choosing the
' company code, building the controls, then loading, wiring and initializing its business entity;
' it returns False if the entity cannot be created or initialized.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CL
Imports System.Data.OleDb
Imports System.Data.SqlClient


Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    'Variabile che contiene i parametri passati al programma dalla procedura di chiamata       

    'INIZIALIZZAZIONE form 
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
        Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty company argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Runs after InitializeComponent, so the designer size becomes the minimum size.
        Me.MinimumSize = Me.Size
        Dim sErrorMsg As String = ""
        Dim oEntity As Object = Nothing
        ' If loading fails, the error is shown and Init returns False before oCleStaa is assigned.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSSTAA", "BECSSTAA", oEntity, sErrorMsg, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128496233436616000, _
                                   "ERRORE in fase di creazione Entity:" + vbCrLf + "|" + sErrorMsg + "|"))
            Return False
        End If
        oCleStaa = CType(oEntity, CLECSSTAA)

        ' Fills strRemoteServer and strRemotePort, which the entity's Init receives below.
        bRemoting = Menu.Remoting("BNCSSTAA", strRemoteServer, strRemotePort)
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleStaa.Init(oApp, oScript, oMenu.oCleComm, "MOVMAG", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function

End Class
