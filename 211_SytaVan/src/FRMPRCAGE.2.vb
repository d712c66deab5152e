' Partial form class that holds the form's edit boxes, labels and toolbar buttons as WithEvents
' fields, plus the Init routine that binds the form to its business entity. Init stores the menu,
' application, call parameters and company, builds the layout, loads the entity from the BNPRCAGE
' library, checks whether it runs remotely, subscribes to its RemoteEvent and then initializes it
' against TABCAGE. Any failure makes Init return False, and the caller should then not show the
' form.
Imports System.Data.SqlClient

Partial Public Class FRMPRCAGE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Declaring the controls WithEvents lets handlers written with Handles clauses bind to their
    ''' events, and rebinds them whenever a field is reassigned.
    ''' </summary>
    Public WithEvents edTb_codsup As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_perprra As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_codforn As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_descage As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_codcage As SytaVan.NTSTextBoxNum
    Public WithEvents lbCalcolo As SytaVan.NTSLabel
    Public WithEvents lbDecor As SytaVan.NTSLabel
    Public WithEvents lbNominativo As SytaVan.NTSLabel
    Public WithEvents lbCodsup As SytaVan.NTSLabel
    Public WithEvents lbMod As SytaVan.NTSLabel
    Public WithEvents lbPerc As SytaVan.NTSLabel
    Public WithEvents lbCodanag As SytaVan.NTSLabel
    Public WithEvents lbCodcage As SytaVan.NTSLabel
    Public WithEvents lbImpon As SytaVan.NTSLabel
    Public WithEvents lbInca As SytaVan.NTSLabel
    Public WithEvents lbIntegra As SytaVan.NTSLabel
    Public WithEvents lbInden As SytaVan.NTSLabel
    Public WithEvents lbEnasaditt As SytaVan.NTSLabel
    Public WithEvents lbProvv As SytaVan.NTSLabel
    Public WithEvents lbEnasa As SytaVan.NTSLabel
    Public WithEvents lbUltaggpro As SytaVan.NTSLabel
    Public WithEvents edTb_minrecu As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_incapro As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_casspro As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_enagpro As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_endtpro As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_propro As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_fatpro As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_datpro As SytaVan.NTSTextBoxData
    Public WithEvents edTb_incaper As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_cassper As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_enagper As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_endtper As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_proper As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_fatper As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_datper As SytaVan.NTSTextBoxData
    Public WithEvents lbImpper As SytaVan.NTSLabel
    Public WithEvents lbIncaper As SytaVan.NTSLabel
    Public WithEvents lbIndeper As SytaVan.NTSLabel
    Public WithEvents lbEnasadittper As SytaVan.NTSLabel
    Public WithEvents lbProvper As SytaVan.NTSLabel
    Public WithEvents lbEnasaPer As SytaVan.NTSLabel
    Public WithEvents lbUltaggper As SytaVan.NTSLabel
    Public WithEvents lbDatfin As SytaVan.NTSLabel
    Public WithEvents lbDatini As SytaVan.NTSLabel
    Public WithEvents lbInde As SytaVan.NTSLabel
    Public WithEvents lbCodtabena As SytaVan.NTSLabel
    Public WithEvents lbCodcauinca As SytaVan.NTSLabel
    Public WithEvents edTb_codcaui As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_codtben As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_perinca As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_datiniz As SytaVan.NTSTextBoxData
    Public WithEvents edTb_datfin As SytaVan.NTSTextBoxData
    Public WithEvents lbDestabena As SytaVan.NTSLabel
    Public WithEvents lbDescausa As SytaVan.NTSLabel
    ''' <summary>
    ''' Record navigation buttons: first, previous, next and last.
    ''' </summary>
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbAzzpro As NTSBarButtonItem
    Public WithEvents tlbAzzper As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbContratti As NTSBarButtonItem
    ''' <summary>
    ''' Unlike the NTSTextBox and NTSLabel fields above, this control is typed NTSXXPROV.
    ''' </summary>
    Public WithEvents ceProvv As SytaVan.NTSXXPROV

#Region " Costruttore "
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's company, so Init(menu, param) works on
        ' oApp.Ditta.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""

        InitializeComponent()

        ' This runs after InitializeComponent, so it captures the designed size; the user cannot
        ' shrink the form below its layout. Before that call, Size would still hold the default
        ' form size.
        Me.MinimumSize = Me.Size

        'Istanzia Entity associata a questa form
        Dim sMsgErr As String = ""
        Dim oEntity As Object = Nothing
        ' On failure sMsgErr is shown between pipe characters inside a translated message, and
        ' Init returns False before any entity is assigned.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNPRCAGE", "BEPRCAGE", oEntity, sMsgErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128626743371406250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sMsgErr & "|"))
            Return False
        End If
        ' CType throws InvalidCastException if the loaded object is not a CLEPRCAGE.
        oCleCage = CType(oEntity, CLEPRCAGE)

        ' The result of the BNPRCAGE remoting check goes to bRemoting, and the same server and
        ' port variables are then passed to the entity's Init.
        bRemoting = Menu.Remoting("BNPRCAGE", strRemoteServer, strRemotePort)

        ' The handler is attached before oCleCage.Init, so events raised during entity
        ' initialization already reach GestisciEventiEntity.
        AddHandler oCleCage.RemoteEvent, AddressOf GestisciEventiEntity

        ' When the entity's Init fails, no message is shown here, and the RemoteEvent handler
        ' stays attached.
        If Not oCleCage.Init(oApp, oScript, oMenu.oCleComm, "TABCAGE", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If

        ' True only when the entity was created, cast and initialized.
        Return True
    End Function

#End Region

End Class
