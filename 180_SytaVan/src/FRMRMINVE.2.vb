' Init prepares the inventory form: it binds the menu, application and call parameters, picks the
' company, chooses a vertical or horizontal layout from a setting or the device type, and enlarges
' fonts on smartphones. It then loads the BNRMINVE entity by name, casts it to CLERMINVE,
' subscribes to its remote events and initialises it. The form is usable only when Init returns
' True. The Moduli properties give read-only access to their backing fields.
Imports SytaVan.CLN__STD

Partial Public Class FRMRMINVE
    Inherits FRM__CHIL

#Region "Variabili"
#End Region

#Region "Controlli"
    Public WithEvents lbDispo As SytaVan.NTSLabel
    Public WithEvents lbEsist As SytaVan.NTSLabel
    Public WithEvents lbDesart As SytaVan.NTSLabel
    Public WithEvents cmdFullScreen As SytaVan.NTSButton
    Public WithEvents pnImage As SytaVan.NTSPanel
    Public WithEvents imFullScreen As SytaVan.NTSPictureBox
    Public WithEvents imArtico As SytaVan.NTSPictureBox
    Public WithEvents pnImgArti As SytaVan.NTSPanel
    Public WithEvents lbInfoArt As SytaVan.NTSLabel
    Public WithEvents ckGenera As SytaVan.NTSCheckBox
    Public WithEvents lbBarcode As SytaVan.NTSLabel
    Public WithEvents lbUbicart As SytaVan.NTSLabel
    Public WithEvents lbEsistArt As SytaVan.NTSLabel
    Public WithEvents lbInfo As SytaVan.NTSLabel
    Public WithEvents lbDettaglioArtico As SytaVan.NTSLabel
    Public WithEvents lbOperatori As SytaVan.NTSLabel
    Public WithEvents pnNew As SytaVan.NTSPanel
#End Region

#Region "Init"

    ''' <summary>
    ''' Returns False if the entity cannot be created, after showing the error, or if the entity's
    ''' own Init fails. Otherwise it returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim strErro As String
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta means the application's current company is used.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        ' The multiplier is set before the layout is built and is used later for font scaling. For
        ' example, a 9pt grid font becomes 22.5pt.
        If CLN__STD.IsBis AndAlso oApp.SO_IS_SMARTPHONE Then dMoltiplicatoreInterfaccia = 2.5

        ' "V" and "O" force a layout. Any other value, including the blank default, lets the
        ' device type decide. The chosen letter is then written back, so later code sees only V or
        ' O.
        strVersoSchermo = oMenu.GetSettingBus("OPZIONI", ".", ".", "LogisticaVersoSchermo", " ", ".", " ")
        Select Case strVersoSchermo
            Case "V"
                InitializeComponent()
            Case "O"
                InitializeComponentOrizzontale()
            Case Else
                If oApp.SO_IS_SMARTPHONE Then
                    InitializeComponentOrizzontale()
                    strVersoSchermo = "O"
                Else
                    InitializeComponent()
                    strVersoSchermo = "V"
                End If
        End Select
        ' Scaling has to come after the InitializeComponent calls, because the grids exist only
        ' once the layout is built.
        If CLN__STD.IsBis AndAlso oApp.SO_IS_SMARTPHONE Then
            bTouchModeManual = True
            AdeguaFontSmartphone(Me)

            ' Font objects are immutable, so each one is replaced with a new Font at the scaled
            ' size.
            With Me.grvInve.Appearance
                .Row.Font = New Font(.Row.Font.FontFamily, .Row.Font.Size * CSng(dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * CSng(dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With
            With Me.grvInfo.Appearance
                .Row.Font = New Font(.Row.Font.FontFamily, .Row.Font.Size * CSng(dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * CSng(dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With
            With Me.grvApri.Appearance
                .Row.Font = New Font(.Row.Font.FontFamily, .Row.Font.Size * CSng(dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * CSng(dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With
        End If

        'Istanziamento della CLERMINVE
        strErro = ""
        Dim oggEntity As Object = Nothing
        ' On failure, strErro holds the reason, which is then shown between pipe characters.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRMINVE", "BERMINVE", oggEntity, strErro) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErro & "|"))
            Return False
        End If

        oCleInve = CType(oggEntity, CLERMINVE)
        ' The remoting flag, server and port must be known before oCleInve.Init, which receives
        ' them. The handler is attached first, so events raised during Init are also handled.
        bRemoting = Menu.Remoting("BNRMINVE", strRemoteServer, strRemotePort)
        AddHandler oCleInve.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleInve.Init(oApp, NTSScript, oMenu.oCleComm, "LISTSAR", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If

        Return True
    End Function

#End Region

#Region "Moduli"


    ''' <summary>
    ''' Each Moduli property returns its matching _P field unchanged and has no setter.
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
#End Region

End Class
