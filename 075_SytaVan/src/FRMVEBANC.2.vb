' Partial form class that creates its business entity at start-up, hooks that entity's remote
' events and reacts to them. Init records the menu, app and call parameters, builds the designer
' controls, loads the entity from the "BNVEBANC"/"BEVEBANC" library, casts it to CLEVEBANC,
' subscribes GestisciEventiEntity and then initialises the entity. Once subscribed,
' GestisciEventiEntity runs for events the entity raises and recolours the AbiCab field on
' request.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBANC
    Inherits SytaVan.FRM__CHIL

    '*-------------------------------------

    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCambioDitta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCondizioni As SytaVan.NTSBarButtonItem
    Public WithEvents tlbTassi As SytaVan.NTSBarButtonItem
    Public WithEvents fmIbanItalia As SytaVan.NTSGroupBox
    Public WithEvents edTb_cin As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_prefiban As SytaVan.NTSLabel
    Public WithEvents edTb_prefiban As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_tiporapdf As SytaVan.NTSLabel
    Public WithEvents edTb_tiporapdf As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_codbdoc As SytaVan.NTSLabel
    Public WithEvents edTb_codbdoc As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_saldoanticipaz As SytaVan.NTSLabel
    Public WithEvents edTb_saldoanticipaz As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_conanticip As SytaVan.NTSLabel
    Public WithEvents edTb_conanticip As SytaVan.NTSTextBoxNum
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents lbXx_conanticip As SytaVan.NTSLabel
    Public WithEvents lbXx_conbanc As SytaVan.NTSLabel
    Public WithEvents tsBancPage0 As SytaVan.NTSTabPage
    Public WithEvents edTb_codcuc As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_codcuc As SytaVan.NTSLabel
    Public WithEvents lbTb_swift As SytaVan.NTSLabel
    Public WithEvents edTb_swift As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_rididcred As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_rididcred As SytaVan.NTSLabel
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem

    ''' <summary>
    ''' Runs the base handling first, then dispatches on TipoEvento; any event type other than
    ''' "AggiornaColoreAbiCab" is ignored.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        ' Events for which IsMyThrowRemoteEvent returns False are dropped before the base handler
        ' sees them.
        If Not IsMyThrowRemoteEvent() Then Exit Sub
        MyBase.GestisciEventiEntity(sender, e)
        Try
            Select Case e.TipoEvento

                Case "AggiornaColoreAbiCab"
                    ColoraCampoAbiCab()

                Case Else

            End Select
        Catch ex As Exception
            ' Errors are logged and shown through GestError rather than rethrown to the entity
            ' that raised the event.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '----------------------------------------------------------------
        oMenu = Menu : oApp = oMenu.App : oCallParams = Param

        ' An empty Ditta means the application's current Ditta is used.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        InitializeComponent()

        ' Set after InitializeComponent, so the designer size becomes the smallest size the form
        ' can be shrunk to.
        MinimumSize = Size

        Dim strErr As String : strErr = "" : Dim oBanc As Object = Nothing
        ' On failure the user sees strErr and Init returns False, leaving oCleBanc unassigned.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBANC", "BEVEBANC", oBanc, strErr) = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128171550173281250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            'gestione errore 
            Return False
        End If
        oCleBanc = CType(oBanc, CLEVEBANC)

        bRemoting = Menu.Remoting("BNVEBANC", strRemoteServer, strRemotePort)

        '-- agganciamento evento centralizzato
        AddHandler CType(oCleBanc, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

        ' The handler is attached before this call, so events raised during the entity's own Init
        ' already reach GestisciEventiEntity.
        If oCleBanc.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then Return False

        Return True
    End Function

End Class
