' Prepares a child form for use: Init stores the caller's menu, application and parameters,
' chooses the Ditta value, builds the controls, then creates the BNCGLIQI/BECGLIQI entity and
' initializes it. Init returns False if creating or initializing the entity fails. The read-only
' properties pass stored module values through unchanged.
Imports SytaVan.CLN__STD
Imports SytaVan.CLCV__VARS
Imports SytaVan.CLN__SQL


Partial Public Class FRMCGLIQI
    Inherits FRM__CHIL

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach directly to these controls' events.
    ''' </summary>
    Public WithEvents tlbEstromissioni As SytaVan.NTSBarMenuItem
    Public WithEvents tlbLiquidazioni As SytaVan.NTSBarMenuItem
    Public WithEvents ckIvaDiGruppo As SytaVan.NTSCheckBox
    Public WithEvents lbTipostampa As SytaVan.NTSLabel
    Public WithEvents cbTipostampa As SytaVan.NTSComboBox
    Public WithEvents lbPeriodo As SytaVan.NTSLabel
    Public WithEvents fmNumerazioni As SytaVan.NTSGroupBox
    Public WithEvents optIntestazione2 As SytaVan.NTSRadioButton
    Public WithEvents optIntestazione1 As SytaVan.NTSRadioButton
    Public WithEvents optIntestazione0 As SytaVan.NTSRadioButton
    Public WithEvents pnMain As SytaVan.NTSPanel
    Public WithEvents lbPeriodicita As SytaVan.NTSLabel
    Public WithEvents cbPeriodicita As SytaVan.NTSComboBox
    Public WithEvents lbStatus As SytaVan.NTSLabel
    Public WithEvents cbPeriodoT As SytaVan.NTSComboBox
    Public WithEvents ckIvaCassaRilevatutto As SytaVan.NTSCheckBox
    Public WithEvents tlbPersCg As SytaVan.NTSBarMenuItem


#Region " Const.vb "

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean

        'Settaggio dell'Applicazione chiamante e della ditta di lavoro
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument (the default) falls back to oApp.Ditta, so callers pass one only
        ' to override it.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Read right after InitializeComponent, so the designer size becomes the smallest size the
        ' form can be shrunk to.
        MinimumSize = Me.Size

        Dim strErrore As String = ""
        Dim objTemp As Object = Nothing
        ' objTemp receives the created entity, and strErrore receives the text appended to the
        ' error message if creation fails.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCGLIQI", "BECGLIQI", objTemp, strErrore) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128165397524480832, "ERRORE in fase di creazione Entity:" & vbCrLf & strErrore))
            Return False
        End If
        oCleLiqi = objTemp
        ' The Remoting call fills bRemoting, strRemoteServer and strRemotePort, which are then
        ' passed on to the entity's Init.
        bRemoting = Menu.Remoting("BNCGLIQI", strRemoteServer, strRemotePort)

        ' Attached before oCleLiqi.Init, so any RemoteEvent raised during initialization already
        ' reaches GestisciEventiEntity.
        AddHandler oCleLiqi.RemoteEvent, AddressOf GestisciEventiEntity
        ' A failed entity Init returns False without showing a message here, unlike the creation
        ' failure above.
        If Not oCleLiqi.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If

        Return True
    End Function


#End Region

    ''' <summary>
    ''' Each property only returns its matching _P field, so none can be set through this class's
    ''' public surface.
    ''' </summary>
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

End Class
